' Shows one product item in one shop: its ten latest purchase receipts, its ten latest sales, and
' a read-only panel of the product's master data, current price, stock on hand and stock levels.
' The caller sets ItemID, ShopID and optionally SupplierID and CustomerID before the form loads,
' and Load reads them to run GetAllRecords three times: with the purchase grid's name, with the
' sales grid's name, and with "Product". Each grid load binds a fresh DataTable, rebuilds the
' columns, then calls ApplyGridSettings and the detail checkbox handler, both of which address
' columns by position, so the SELECT column order and the enums must stay in step. The radio
' buttons rerun one grid's query to switch between all rows and rows for the given supplier or
' customer.
Imports System.Text
Imports Utility

Public Class frmProductPurchaseHistory
    Implements IGeneral
    ''' <summary>
    ''' Product item whose history is shown and which filters every query. It has no initializer, so
    ''' it stays 0 unless set before Load.
    ''' </summary>
    Private _ItemID As Integer
    ''' <summary>
    ''' Shop filter for the purchase, sales, stock and stock level queries. The product master query
    ''' does not use it.
    ''' </summary>
    Private _ShopID As Integer = 0
    ''' <summary>
    ''' Supplier for the supplier-specific purchase filter. A value of 0 means none was given, and
    ''' Load then disables the purchase filter panel.
    ''' </summary>
    Private _SupplierID As Integer = 0
    ''' <summary>
    ''' Customer (member) for the customer-specific sales filter. A value of 0 makes Load disable
    ''' the sales filter panel.
    ''' </summary>
    Private _CustomerID As Integer = 0
    ''' <summary>
    ''' These setters only store the value. Load reads the fields, so the caller must set them
    ''' before showing the form.
    ''' </summary>
    Public WriteOnly Property ItemID() As Integer
        Set(ByVal value As Integer)
            _ItemID = value
        End Set
    End Property
    Public WriteOnly Property ShopID() As Integer
        Set(ByVal value As Integer)
            _ShopID = value
        End Set
    End Property
    Public WriteOnly Property SupplierID() As Integer
        Set(ByVal value As Integer)
            _SupplierID = value
        End Set
    End Property
    Public WriteOnly Property CustomerID() As Integer
        Set(ByVal value As Integer)
            _CustomerID = value
        End Set
    End Property

#Region "IGeneral Interface Implementation"

    ''' <summary>
    ''' Loads Grid Settings From Database For The given Grid.
    ''' <para>Caption,Visibility,Position, Width Etc.</para>
    ''' </summary>
    ''' <param name="Condition"></param>
    ''' <remarks></remarks>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try

            ' Condition picks the grid to format, and any other value does nothing. Columns are
            ' indexed by enum ordinal, which equals their position in the matching SELECT, so
            ' reordering a query means reordering its enum.
            Select Case Condition
                Case grdPurchase.Name
                    ' The assortment flag stays in the data because
                    ' chkProductDetail_CheckedChanged reads it, but users never see it.
                    grdPurchase.RootTable.Columns(EnumGrid.isAssortment).Visible = False
                    ' With gintQtyRound = 2 the format is "###,###,##0.00", and with 0 it is
                    ' "###,###,##0". The total format gives the summed footer the same number of
                    ' decimals.
                    grdPurchase.RootTable.Columns(EnumGrid.Qty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintQtyRound, "0"))
                    grdPurchase.RootTable.Columns(EnumGrid.Qty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintQtyRound, "0"))
                    ' An empty format string leaves the batch number as plain text.
                    grdPurchase.RootTable.Columns(EnumGrid.BatchNo).FormatString = String.Empty

                    ' The quantity column footer shows the sum of the listed rows, at most ten.
                    grdPurchase.RootTable.Columns(EnumGrid.Qty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    grdPurchase.RootTable.Columns(EnumGrid.Rate).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0"))
                    UiCtrlGridBar1.txtGridTitle.Text = "Product Purchase History"

                    ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, grdPurchase.Name, grdPurchase, "")

                Case grdSales.Name
                    grdSales.RootTable.Columns(EnumGridSales.isAssortment).Visible = False
                    grdSales.RootTable.Columns(EnumGridSales.Qty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintQtyRound, "0"))
                    grdSales.RootTable.Columns(EnumGridSales.Qty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintQtyRound, "0"))
                    ' EnumGrid.BatchNo has ordinal 5, which in the sales grid is the Invoice
                    ' column.
                    grdSales.RootTable.Columns(EnumGrid.BatchNo).FormatString = String.Empty
                    grdSales.RootTable.Columns(EnumGridSales.Qty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    ' Prices follow the amount rounding setting (gintAmountRound), not the
                    ' quantity one.
                    grdSales.RootTable.Columns(EnumGridSales.Price).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0"))
                    GridBarSales.txtGridTitle.Text = "Product Sales History"
                    ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, grdSales.Name, grdSales, "")
            End Select


        Catch ex As Exception
            ' The exception is rethrown, so callers such as Load report it.
            Throw (ex)
        End Try
    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
    End Sub

    ''' <summary>
    ''' Not Implemented for this form. This is  a history.
    ''' </summary>
    ''' <param name="Condition"></param>
    ''' <remarks></remarks>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try

        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try

        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill Grid With Data Against Given Condition
    ''' </summary>
    ''' <param name="Condition"></param>
    ''' <remarks></remarks>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            ' Condition is the purchase grid's name, the sales grid's name or "Product". Any other
            ' value leaves everything unchanged.
            Dim sender As String = Condition
            Dim strSQL As New StringBuilder
            Select Case sender
                Case Me.grdPurchase.Name
                    'Purchases
                    strSQL.AppendLine(" SELECT     TOP (10) CASE WHEN (tbldeflineitems.isassortmentenabled = 1) ")
                    strSQL.AppendLine(" THEN tblDefProducts.Product_code + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code ELSE tblDefProducts.Product_code END AS [Product Code], ")
                    strSQL.AppendLine(" tblDefProducts.item_name AS [Product Name], tblDefCombinitions.field_name AS Color, tblDefSizes.field_name AS Size,  ")
                    ' This column order matches EnumGrid, and the last column (index 9) is the
                    ' assortment flag.
                    strSQL.AppendLine(" tblDefSuppliers.field_name AS Supplier, tblSupplierInvoice.batch_no as [Batch No], tblSupplierInvoice.invoice_date AS [GRN Date], tblProductionInventory.Purchase_qty AS Qty,  ")
                    strSQL.AppendLine(" tblProductionInventory.Gross_Unit_Price AS Rate, tbldeflineitems.isassortmentenabled ")
                    strSQL.AppendLine(" FROM         tblSupplierInvoice INNER JOIN ")
                    ' Inventory rows match an invoice only when shop and batch number are both
                    ' equal.
                    strSQL.AppendLine("   tblProductionInventory ON tblSupplierInvoice.shop_id = tblProductionInventory.shop_id AND  ")
                    strSQL.AppendLine(" tblSupplierInvoice.batch_no = tblProductionInventory.Batch_No INNER JOIN ")
                    strSQL.AppendLine(" tblProductItem ON tblProductionInventory.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN ")
                    strSQL.AppendLine(" tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN ")
                    strSQL.AppendLine(" tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id INNER JOIN ")
                    strSQL.AppendLine(" tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN ")
                    strSQL.AppendLine(" tblDefSuppliers ON tblSupplierInvoice.supplier_id = tblDefSuppliers.supplier_id INNER JOIN ")
                    strSQL.AppendLine(" tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id ")
                    ' The integer IDs are concatenated into the SQL text, so the query always
                    ' filters on the current field values.
                    strSQL.AppendLine(" WHERE     (tblProductionInventory.Product_Item_ID = " & Me._ItemID & " and tblProductionInventory.Shop_id = " & Me._ShopID & ") ")
                    ' Only inventory rows of batch type 'Purchase' count as purchases.
                    strSQL.AppendLine(" AND  tblProductionInventory.batch_Type = 'Purchase'")
                    ' The supplier condition is added only while the supplier-specific option is
                    ' checked. Otherwise rows from every supplier are listed.
                    If optCustomerSpecific.Checked = True Then
                        strSQL.AppendLine(" and tblDefSuppliers.Supplier_ID = " & _SupplierID)
                    End If
                    strSQL.AppendLine("ORDER BY [GRN Date] DESC ")

                    ' RetrieveStructure rebuilds the columns from the new table, which drops
                    ' earlier formatting, so ApplyGridSettings has to run after every load.
                    Me.grdPurchase.DataSource = New DAL.DALReports().GetDataTable(strSQL.ToString(), Nothing, CommandType.Text)
                    Me.grdPurchase.RetrieveStructure()
                    Me.ApplyGridSettings(Me.grdPurchase.Name)
                    ' The handler is called directly, with the checkbox as sender, so the Name,
                    ' Colour and Size visibility is reapplied to the rebuilt columns. It never
                    ' reads e, so Nothing is passed.
                    chkProductDetail_CheckedChanged(Me.chkProductDetail, Nothing)
                Case Me.grdSales.Name
                    'Sales
                    strSQL = New StringBuilder
                    ' The sales code is built from Product_number, while the purchase code uses
                    ' Product_code. The hyphenated size and colour parts appear only for
                    ' assortment-enabled line items.
                    strSQL.AppendLine(" Select top 10 case when(tblDefLineItems.isAssortmentEnabled = 1) then  tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tbldefCombinitions.field_code else tblDefProducts.Product_number  end AS [Product Code], ")
                    strSQL.AppendLine(" tbldefproducts.item_name as [Product Name],  ")
                    strSQL.AppendLine(" tbldefCombinitions.field_name as Color, ")
                    strSQL.AppendLine(" tbldefsizes.field_name as Size,  ")
                    strSQL.AppendLine(" member_name as Customer,")
                    strSQL.AppendLine(" tblsales.sale_id as Invoice , ")
                    strSQL.AppendLine(" tblsales.sale_date  as Date, ")
                    ' A missing quantity shows as 0.
                    strSQL.AppendLine(" isnull(tblsaleslineitems.qty,0) as Quantity, ")
                    ' Division binds tighter than subtraction, so only the adjustment discount is
                    ' divided by quantity. For example, unit price 100, product discount 10,
                    ' member discount 5, market discount 0, adjustment 6, quantity 3 and VAT 2
                    ' give 100 - 10 - 5 - 0 + 2 + 2 = 89. A null quantity divides by 1.
                    strSQL.AppendLine(" isnull(tblsaleslineitems.unit_price,0) - isnull(product_discount_amount,0) - isnull(mem_discount_amount,0) - ")
                    strSQL.AppendLine(" isnull(product_mkt_discount,0) +  isnull(product_adj_discount,0) /isnull(tblsaleslineitems.qty,1)  + isnull(pro_vat,0) as [Price], ")
                    strSQL.AppendLine("     tblDefLineItems.isAssortmentEnabled ")
                    strSQL.AppendLine(" FROM         tblDefProducts INNER JOIN ")
                    strSQL.AppendLine(" tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN ")
                    ' Sales are joined to their line items on both sale ID and shop ID, then to
                    ' the product item. That nested block links to tblDefProducts through the ON
                    ' clause that follows.
                    strSQL.AppendLine(" tblSales INNER JOIN ")
                    strSQL.AppendLine(" tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id  INNER JOIN ")
                    strSQL.AppendLine(" tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID ON  ")
                    strSQL.AppendLine(" tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN ")
                    strSQL.AppendLine(" tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN ")
                    ' The member join is outer, so sales without a matching member still appear,
                    ' with an empty Customer.
                    strSQL.AppendLine(" tblDefCombinitions ON tblProductItem.combinition_id = tblDefCombinitions.combinition_id left outer join ")
                    strSQL.AppendLine(" tblmemberInfo on tblsales.member_id = tblmemberInfo.member_Id ")
                    ' Shop is taken from the sale header and item from the line item, so only this
                    ' item's lines in this shop are listed.
                    strSQL.AppendLine("     Where(tblsales.shop_id = " & Me._ShopID & " And tblSalesLineItems.Product_Item_ID =  " & Me._ItemID & ") ")
                    ' The customer condition is added only while the customer-specific sales
                    ' option is checked.
                    If optCustomerSales.Checked Then
                        strSQL.AppendLine(" and tblSales.member_ID = " & _CustomerID)
                    End If
                    strSQL.AppendLine(" Order By tblsales.sale_Date desc ")

                    Me.grdSales.DataSource = New DAL.DALReports().GetDataTable(strSQL.ToString(), Nothing, CommandType.Text)
                    Me.grdSales.RetrieveStructure()
                    Me.ApplyGridSettings(Me.grdSales.Name)
                    chkProductDetail_CheckedChanged(Me.chkSalesProductDetail, Nothing)
                ' "Product" fills the text boxes of the detail panel instead of a grid.
                Case "Product"

                    Dim strsql2 As String

                    ' Five column aliases come from configuration values, and the same keys read
                    ' them back from the row below, so both must use the same lookup. Lookup texts
                    ' come from cboTableCollection, filtered by CboTableName, with the column
                    ' named by gstrSystemLanguage giving the current language. Left joins keep the
                    ' product when an attribute is unset. Item, size and colour use inner joins,
                    ' so all three must exist.
                    strsql2 = "SELECT  case when ( tblDefLineItems.isassortmentEnabled = 1) then tblDefProducts.Product_code + '-' + tblDefSizes.field_code + '-' + tbldefCombinitions.field_code " & _
                " else tblDefProducts.Product_code end  AS [Product Code]," & _
                " tblDefProducts.item_name AS [Product Name]," & _
                " tblDefCategory.field_code AS Category," & _
                " tblDefDefects.field_name AS SubCategory ," & _
                "cboProductGender.field_name AS [" & Utility.GetSystemConfigurationValue("Product Gender") & "]," & _
                " tblDefCalendarSeasons.field_code AS Season," & _
                " tblDefProductGroups.field_name AS [Product Group]," & _
                " tblDefAgeGroups.field_name AS [" & Utility.GetSystemConfigurationValue("Age Group") & "]," & _
                " tblDefProducts.number_of_pieces AS Pieces," & _
                " tblDefProducts.Creation_Date AS [Creation Date]," & _
                " cboDesignType.Design ," & _
                " case when (tblDefProducts.status = 1) then 'Yes' else 'No' end  AS Active," & _
                " tblProductItem.Avg_Cost_Price AS [Average Cost], cboProductLifeType.field_name AS [" & Utility.GetSystemConfigurationValue("Life Type") & "]," & _
                " cboPurchaseType.[Purchase Type], cboManufactureType.[Manufacture Type] ," & _
                " cboAcquire.[Acquire Type], tblDefSuppliers.field_name AS Supplier, tblDefPackagingCodes.field_name AS [" & Utility.GetSystemConfigurationValue("Packaging Type") & "]," & _
                " tblDefProductValueAdditionBy.Field_Name AS [" & Utility.GetSystemConfigurationValue("Value Addition") & "]," & _
                " tblDefProducts.Technical_details AS [Technical Details]," & _
                " tblDefProducts.sort_order AS [Sort Order], cboCostType.[Cost Type],IsUserDefine as [Is User Define],Other_Code as [Other Code] ,  cboDiscountTypes.field_name" & _
                " AS Unit, tblDefProducts.Pur_Con_factor as [Pur Con Factor] ," & _
                "tblDefProducts.Sale_Tax as [Sale Tax],Tax_At_Retail_Price, ISNULL(tblDefProducts.Barcode_Print, 0) as [Barcode Print], tblDefProducts.Product_ID as [Product ID], " & _
                "tblDefLineItems.Field_name as LineItem, tblDefSizes.Field_Name as [Size] , tbldefcombinitions.field_name as Color, tblDefLineItems.isassortmentEnabled " & _
                " FROM tblDefProducts INNER JOIN" & _
                " tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id" & _
                " LEFT OUTER JOIN " & _
                "tblDefProductValueAdditionBy ON " & _
                "tblDefProducts.Value_addition_by_ID = tblDefProductValueAdditionBy.Value_Addition_By_ID" & _
                " LEFT OUTER JOIN " & _
                "tblDefCategory ON tblDefProducts.category_id = tblDefCategory.category_id LEFT OUTER JOIN" & _
                " tblDefProductGroups ON" & _
                " tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id " & _
                "LEFT  " & _
                "OUTER JOIN tblDefPackagingCodes " & _
                "ON tblDefProducts.Packaging_code_id = tblDefPackagingCodes.Packaging_code_id" & _
                " LEFT OUTER JOIN" & _
                " tblDefAgeGroups ON " & _
                "tblDefProducts.Age_groups_id = tblDefAgeGroups.age_group_id" & _
                " LEFT OUTER JOIN" & _
                " tblDefSuppliers ON tblDefProducts.supplier_id = tblDefSuppliers.supplier_id " & _
                "LEFT OUTER JOIN " & _
                "tblDefCalendarSeasons ON tblDefProducts.calendar_season_id = tblDefCalendarSeasons.calendar_season_id " & _
                "LEFT OUTER JOIN " & _
                "tblDefDefects ON  tblDefProducts.subcategory_id = tblDefDefects.defect_id LEFT OUTER JOIN   " & _
                " cboDiscountTypes ON tblDefProducts.Pur_Con_Unit = cboDiscountTypes.discount_type_id " & _
                " left outer join cboProductGender  on tblDefProducts.Gender = cboProductGender.Product_Gender_ID" & _
                " left outer join cboProductLifeType " & _
                " on tblDefProducts.product_life_type = cboProductLifeType.Product_Life_Type_ID" & _
                " left outer join   " & _
                     " (SELECT     CboID, [" & gstrSystemLanguage & "] AS [Manufacture Type]  " & _
                     "        FROM          dbo.cboTableCollection AS cboManuType " & _
                     "       WHERE      (CboTableName = 'cboProductManufacturedBy')) AS cboManufactureType ON  " & _
                     " dbo.tblDefProducts.Manufacture_type = cboManufactureType.CboID " & _
                     " left outer join  " & _
                     " (SELECT     CboID, [" & gstrSystemLanguage & "] AS [Acquire Type]        FROM          dbo.cboTableCollection AS cboAcq " & _
                      "       WHERE      (CboTableName = 'cboProductAcquireType')) AS cboAcquire ON " & _
                      "dbo.tblDefProducts.Acquire_type = cboAcquire.CboID  " & _
                      " left outer join   " & _
                     " (SELECT     CboID, [" & gstrSystemLanguage & "] AS [Purchase Type]        FROM          dbo.cboTableCollection AS cboPurType " & _
                      "       WHERE      (CboTableName = 'cboProductPurchaseType')) AS cboPurchaseType ON  " & _
                      " dbo.tblDefProducts.Purchase_type = cboPurchaseType.CboID  " & _
                      " left outer join   " & _
                     " (SELECT     CboID, [" & gstrSystemLanguage & "] AS [Cost Type]        FROM          dbo.cboTableCollection AS cboCost " & _
                      "       WHERE      (CboTableName = 'cboCostType')) AS cboCostType ON dbo.tblDefProducts.Cost_Type = cboCostType.CboID" & _
                      " left outer join   " & _
                     " (SELECT     CboID, [" & gstrSystemLanguage & "] AS [Design]        FROM          dbo.cboTableCollection AS cboDesign " & _
                      "       WHERE      (CboTableName = 'cboDesign')) AS cboDesignType ON dbo.tblDefProducts.Basic_Designed = cboDesignType.CboID " & _
                      "inner join tblProductItem on tblProductItem.Product_iD = tbldefproducts.Product_ID " & _
                      " inner join tblDefSizes on tblDefSizes.Size_ID = tblProductItem.Size_ID" & _
                      " inner join tblDefCombinitions" & _
                      " on tblDefCombinitions.Combinition_Id = tblproductItem.Combinition_ID " & _
                      " WHERE tblProductItem.Product_Item_ID =  " & Me._ItemID & _
                      "  ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefProducts.item_name"

                    Dim dt As DataTable
                    ' The query filters on one product item, so only the first row is read.
                    dt = New DAL.DALReports().GetDataTable(strsql2, Nothing, CommandType.Text)
                    ' When no row comes back, the panel keeps whatever it showed before.
                    If dt.Rows.Count > 0 Then
                        ' Columns read through ToString show DBNull as empty text. LineItem, Name,
                        ' Code, Creation Date, Size and Color are assigned through implicit
                        ' conversion instead.
                        Me.txtLineItem.Text = dt.Rows(0).Item("LineItem")
                        Me.txtName.Text = dt.Rows(0).Item("Product Name")
                        Me.txtCode.Text = dt.Rows(0).Item("Product Code")
                        Me.txtCategory.Text = dt.Rows(0).Item("Category").ToString()
                        Me.txtSubCate.Text = dt.Rows(0).Item("SubCategory").ToString()
                        Me.txtPGroup.Text = dt.Rows(0).Item("Product Group").ToString()
                        ' This reads a column whose name is the configured label, matching the
                        ' alias built into the query.
                        Me.txtvar1.Text = dt.Rows(0).Item(Utility.GetSystemConfigurationValue("Product Gender")).ToString()
                        Me.txtvar2.Text = dt.Rows(0).Item(Utility.GetSystemConfigurationValue("Age Group")).ToString()
                        Me.txtCalSeason.Text = dt.Rows(0).Item("Season").ToString()
                        Me.txtVar3.Text = dt.Rows(0).Item(Utility.GetSystemConfigurationValue("Life Type")).ToString()
                        Me.txtVar4.Text = dt.Rows(0).Item(Utility.GetSystemConfigurationValue("Packaging Type")).ToString()
                        Me.txtVar5.Text = dt.Rows(0).Item(Utility.GetSystemConfigurationValue("Value Addition")).ToString()
                        ' FormatNumber uses gintAmountRound decimals, no leading zero and digit
                        ' grouping. With 2 decimals, 1234.5 gives "1,234.50" and 0.5 gives ".50".
                        Me.txtAvgCost.Text = FormatNumber(dt.Rows(0).Item("Average Cost"), gintAmountRound, False, False, True)

                        Me.txtCreationDate.Text = dt.Rows(0).Item("Creation Date")
                        Me.txtSupplier.Text = dt.Rows(0).Item("Supplier").ToString()
                        Me.txtTechDetails.Text = dt.Rows(0).Item("Technical Details").ToString()
                        ' The query wraps Barcode_Print in ISNULL(..., 0), so a value is always
                        ' present to convert to Boolean.
                        Me.chkNoBarcodePrint.Checked = dt.Rows(0).Item("Barcode Print")
                        ' Val turns the text into a number, so an empty or null value gives 0 and
                        ' an unchecked box.
                        Me.chkUserDefined.Checked = Val(dt.Rows(0).Item("Is User Define").ToString())

                        txtSize.Text = dt.Rows(0)("Size")
                        txtColor.Text = dt.Rows(0)("Color")

                        Me.txtFactor.Text = dt.Rows(0).Item("Pur Con Factor").ToString()
                        Me.txtUnit.Text = dt.Rows(0).Item("Unit").ToString()

                        ' The assortment panel is visible only when the product's line item has
                        ' assortment enabled.
                        Me.pnlAssortment.Visible = dt.Rows(0).Item("isassortmentEnabled")

                        Dim strQuery As String
                        Dim dr As DataRow
                        ' The current price is the price row with no end date. If no row comes
                        ' back, 0 is shown.
                        strQuery = " select isnull(Product_price,0) from tbldefproductPrice where Product_Item_ID = " & Me._ItemID & " And end_Date Is null"
                        dr = New DAL.DALReports().ReturnDataRow(strQuery, Nothing)
                        If dr Is Nothing Then
                            txtPrice.Text = 0
                        Else
                            txtPrice.Text = FormatNumber(dr(0), gintAmountRound, False, False, True)
                        End If

                        ' This is stock on hand for this item in this shop. With no row it shows
                        ' 0.
                        strQuery = "select quantity from tblshopProductInventory where Product_Item_ID  = " & Me._ItemID & "  and shop_id = " & Me._ShopID
                        dr = New DAL.DALReports().ReturnDataRow(strQuery, Nothing)
                        If dr Is Nothing Then
                            txtQty.Text = 0
                        Else
                            txtQty.Text = FormatNumber(dr(0), gintQtyRound, False, False, True)
                        End If

                        ' Minimum, optimal and maximum levels are read by position 0, 1 and 2.
                        ' Nulls become 0 in SQL, and a missing row sets all three boxes to 0.
                        strQuery = "select isnull(min_Level,0) as min, isnull(opt_level,0) as opt, isnull(Max_level,0) as max from tblDefProductInvLevelNBlock where Product_Item_ID  = " & Me._ItemID & "  and shop_id = " & Me._ShopID
                        dr = New DAL.DALReports().ReturnDataRow(strQuery, Nothing)
                        If dr Is Nothing Then
                            txtMinimum.Text = 0
                            txtOptimal.Text = 0
                            txtMaximum.Text = 0
                        Else
                            txtMinimum.Text = FormatNumber(dr(0), gintQtyRound, False, False, True)
                            txtOptimal.Text = FormatNumber(dr(1), gintQtyRound, False, False, True)
                            txtMaximum.Text = FormatNumber(dr(2), gintQtyRound, False, False, True)
                        End If
                    End If
            End Select
        Catch ex As Exception
            ' The exception is rethrown so Load's handler shows the message.
            Throw ex
        End Try
    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
    End Function


    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    ''' <summary>
    ''' Not Implemented for this form
    ''' </summary>
    ''' <param name="Condition"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
    End Function


    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    ''' <summary>
    ''' Both detail checkboxes start from the same "Product_Detail" setting, converted implicitly to
    ''' Boolean. Checking them fires chkProductDetail_CheckedChanged, which exits at once because
    ''' the grids are still empty. Any failure is ignored and the designer states remain.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try

            chkProductDetail.Checked = Utility.GetSystemConfigurationValue("Product_Detail")
            chkSalesProductDetail.Checked = Utility.GetSystemConfigurationValue("Product_Detail")
        Catch ex As Exception

        End Try
    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons

    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

#End Region

#Region "Enums"

    ''' <summary>
    ''' Ordinals 0 to 9 equal the column positions of the purchase query. Date is bracketed because
    ''' it is a keyword.
    ''' </summary>
    Public Enum EnumGrid
        Code
        Name
        Color
        Size
        Supplier
        BatchNo
        [Date]
        Qty
        Rate
        isAssortment
    End Enum

    Public Enum EnumGridProductInfo
        Code
        Name
        Size
        Color
    End Enum

    ''' <summary>
    ''' Ordinals 0 to 9 equal the column positions of the sales query, with isAssortment last at 9.
    ''' </summary>
    Public Enum EnumGridSales
        Code
        Name
        Color
        Size
        Customer
        InvoiceNo
        [Date]
        Qty
        Price
        isAssortment
    End Enum

#End Region
    ''' <summary>
    ''' This is wired to KeyUp despite its name. Pressing Escape closes the form.
    ''' </summary>
    Private Sub frmProductPurchaseHistory_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: configuration first, then the three loads, then labels, panels and radio
    ''' handlers.
    ''' </summary>
    Private Sub frmProductPurchaseHistory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' A failure to set the icon is swallowed so it cannot stop the form from loading.
            Try
                SetZenbevelIcon(Me)
            Catch ex As Exception
            End Try

            ' Checkbox states have to be in place before the grid loads, because each load applies
            ' column visibility from them.
            SetConfigurationBaseSetting()
            GetAllRecords(grdPurchase.Name)
            GetAllRecords(grdSales.Name)
            GetAllRecords("Product")

            ' The labels use the same configuration keys as the aliases of the product query, so
            ' each label names the value beside it.
            lblProductVariable1.Text = Utility.GetSystemConfigurationValue("Product Gender")
            lblProductVariable2.Text = Utility.GetSystemConfigurationValue("Age Group")
            lblProductVariable3.Text = Utility.GetSystemConfigurationValue("Life Type")
            lblProductVariable4.Text = Utility.GetSystemConfigurationValue("Packaging Type")
            lblProductVariable5.Text = Utility.GetSystemConfigurationValue("Value Addition")
            ' A filter panel is usable only when the caller supplied the matching supplier or
            ' customer ID.
            pnlPurchase.Enabled = IIf(_SupplierID = 0, False, True)
            pnlSales.Enabled = IIf(_CustomerID = 0, False, True)

            ' The handlers are attached only after the first loads, so radio states set during
            ' Load do not trigger extra queries. Both buttons of each pair share one handler.
            AddHandler optAllPurchases.CheckedChanged, AddressOf optAllPurchases_CheckedChanged
            AddHandler optCustomerSpecific.CheckedChanged, AddressOf optAllPurchases_CheckedChanged
            AddHandler optAllSales.CheckedChanged, AddressOf optAllSales_CheckedChanged
            AddHandler optCustomerSales.CheckedChanged, AddressOf optAllSales_CheckedChanged

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Both detail checkboxes share this handler, and GetAllRecords also calls it directly; sender
    ''' decides which grid it acts on. Indexes 1, 2, 3 and 9 are Name, Color, Size and the
    ''' assortment flag, as the enums define.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged, chkSalesProductDetail.CheckedChanged
        Try
            Dim obj As CheckBox
            obj = sender

            If obj.Name = chkProductDetail.Name Then

                ' An empty grid has no row 0 to read, so the current visibility is left unchanged.
                If grdPurchase.RecordCount = 0 Then
                    Exit Sub
                End If

                grdPurchase.RootTable.Columns(1).Visible = chkProductDetail.Checked
                If chkProductDetail.Checked Then
                    ' Every row belongs to the same product item, so the first row's flag holds
                    ' for the whole grid. With detail checked and the flag False, Name shows while
                    ' Color and Size stay hidden.
                    If Convert.ToBoolean(Me.grdPurchase.GetRow(0).Cells(9).Text) Then
                        Me.grdPurchase.RootTable.Columns(2).Visible = True
                        Me.grdPurchase.RootTable.Columns(3).Visible = True
                    Else
                        Me.grdPurchase.RootTable.Columns(2).Visible = False
                        Me.grdPurchase.RootTable.Columns(3).Visible = False
                    End If
                Else
                    Me.grdPurchase.RootTable.Columns(2).Visible = False
                    Me.grdPurchase.RootTable.Columns(3).Visible = False
                End If

            ElseIf obj.Name = chkSalesProductDetail.Name Then


                If grdSales.RecordCount = 0 Then
                    Exit Sub
                End If

                ' This follows the same rules as the purchase grid, using the sales checkbox.
                grdSales.RootTable.Columns(1).Visible = chkSalesProductDetail.Checked
                If chkSalesProductDetail.Checked Then
                    If Convert.ToBoolean(Me.grdSales.GetRow(0).Cells(9).Text) Then
                        Me.grdSales.RootTable.Columns(2).Visible = True
                        Me.grdSales.RootTable.Columns(3).Visible = True
                    Else
                        Me.grdSales.RootTable.Columns(2).Visible = False
                        Me.grdSales.RootTable.Columns(3).Visible = False
                    End If
                Else
                    Me.grdSales.RootTable.Columns(2).Visible = False
                    Me.grdSales.RootTable.Columns(3).Visible = False
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Switching options raises CheckedChanged on both buttons. The Checked test limits it to one
    ''' query, from the newly checked button.
    ''' </summary>
    Private Sub optAllPurchases_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If CType(sender, RadioButton).Checked Then
            GetAllRecords(grdPurchase.Name)
        End If
    End Sub
    ''' <summary>
    ''' This follows the same pattern for the sales grid, so a switch reruns the sales query once.
    ''' </summary>
    Private Sub optAllSales_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If CType(sender, RadioButton).Checked Then
            GetAllRecords(grdSales.Name)
        End If
    End Sub

End Class
