' Holds the purchase order form's grid and report enums and builds suggested order detail rows.
' GetPoDetail takes a table of product item IDs, keeps the matching product rows, then fills each
' row's store inventory, transfer and PO in-transit quantities, inventory level, unit rate and
' order quantity from separate lookups keyed on Product_Item_ID. The radio buttons pick the level
' column, whether sales figures are loaded, and how order quantity is worked out. The search
' button reloads all records only while the second tab is selected.
Option Explicit On

Imports Utility
Imports DAL

Partial Public Class frmPurchaseOrder
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Private Enumeration"

    ''' <summary>
    ''' Members take implicit values from 0 in declaration order, so inserting or reordering members
    ''' here or in the enums below shifts every later value.
    ''' </summary>
    Private Enum EnumAllGridPO
        Shop
        PoId
        PODate
        PONumber
        RefNo
        SupplierId
        SupplierName
        DeliveryDate
        OrderQty
        OrderValue
        InvLevel
        PoStatus
        Address
        ChangePOStatus
        UserType
    End Enum

    Private Enum EnumDtlGridPO
        ProductItemID
        ProductCode
        ProductName
        Size
        Color
        ProductRate
        SalesTax
        ProductNRate
        ProductUnit
        Inventorylevel
        StoreInventory
        InTransitQty
        StrInTransitQty
        OrderQty
        ProductType
        Comments
        PurchaseFactor
        SupplierCode
        ProductPrice
        Manufacturer
        Delete
    End Enum

    Private Enum EnumDtlGridUpdateMode
        PODetailID
        ProductItemID
        ProductCode
        ProductName
        Size
        Color
        ProductNo
        OtherCode
        ProductPrice
        UnitPrice
        POQty
        SupplierID
        Level
        SalesTax
        NetUnitRate
        Comments
        Manufacturer
        ProductUnit
        PurchaseFactor
        ProductNRate
        SupplierCode
        Delete
    End Enum

    Private Enum EnumReportToPrint
        POReport
        PONewReport
        POReportNewly
    End Enum

#End Region

#Region "private variable(s)"
    ''' <summary>
    ''' Shop filter passed to GetSaleQty when sales drive the order quantity.
    ''' </summary>
    Private Shopids As String = ""
#End Region

#Region "New Methods"
    ''' <summary>
    ''' Returns a new table with the product schema, holding one row for each product matched to an
    ''' ID in the first column of dt, enriched with stock, price and order figures.
    ''' </summary>
    Private Function GetPoDetail(ByVal dt As DataTable, ByVal isLoadProduct As Boolean) As DataTable
        Try
            Dim rowPOBL, rowSale, rows As DataRow
            Dim ShopId As Integer
            ' Optimal gives opt_level, otherwise Max gives max_level, and anything else falls back
            ' to min_level.
            Dim LevelColumn As String = IIf(rdoOptimal.Checked, "opt_level", IIf(rdoMax.Checked, "max_level", "min_level"))
            ShopId = gObjUserInfo.ShopInfo.ShopID
            Dim StoreInventDT, SaleQtyDT, InvLevelDT, OrderDT, PriceDT, STRIntransitDT As DataTable
            Dim NewOrderDetailDataTable, tblProduct As DataTable
            tblProduct = New DataTable
            Dim ds As New DataSet

            'In this Datatable, we Import Order Row which are present in Sold items table.
            NewOrderDetailDataTable = New DataTable
            If chk_Munfacturer.Checked = False Then
                tblProduct = New PurchaseOrderDAL().GetProductInformation(False)
            Else
                tblProduct = New PurchaseOrderDAL().GetProductInformation(True)
            End If

            ' A DataTable can belong to only one DataSet, so dt must not already sit in another
            ' DataSet or Add throws.
            ds.Tables.Add(dt)
            ds.Tables.Add(tblProduct)
            NewOrderDetailDataTable = tblProduct.Clone
            ' createConstraints is False, so IDs in dt with no product, or repeated IDs, do not
            ' raise constraint errors.
            Dim relationPurchase As DataRelation = ds.Relations.Add("Relation", dt.Columns(0), tblProduct.Columns("Product Item ID"), False)

            ' Each ID row imports its child product rows into the empty clone, so an ID listed
            ' twice in dt yields the product twice.
            For Each rowPOBL In ds.Tables(0).Rows
                For Each rowSale In rowPOBL.GetChildRows(relationPurchase)
                    NewOrderDetailDataTable.ImportRow(rowSale)
                Next
            Next
            ds.Relations.Remove("Relation")


            StoreInventDT = New PurchaseOrderDAL().GetStoreInventory(ShopId)
            STRIntransitDT = New PurchaseOrderDAL().GetSTRIntQTY
            InvLevelDT = New PurchaseOrderDAL().GetInventoryLevel(LevelColumn, ShopId)
            If rdo_Sale.Checked = True Then
                If isLoadProduct Then
                    ' When loading products, only the open-ended price filter is used; otherwise
                    ' the report criteria are used, but if they already contain that price clause,
                    ' only the clause is kept and the other criteria are dropped.
                    SaleQtyDT = New PurchaseOrderDAL().GetSaleQty("tblDefProductPrice.end_date Is Null", Shopids, Me.fromdate, Me.todate)
                Else
                    SaleQtyDT = New PurchaseOrderDAL().GetSaleQty(IIf(UiCtrlReportCriteria1.WhereString.Contains(" AND tblDefProductPrice.end_date Is Null"), "tblDefProductPrice.end_date Is Null", UiCtrlReportCriteria1.WhereString), _
                    Shopids, Me.fromdate, Me.todate)
                End If
            End If
            PriceDT = New PurchaseOrderDAL().GetWeightedProductPrice(ShopId)
            OrderDT = New PurchaseOrderDAL().GetPOInterQty(ShopId)
            If StoreInventDT IsNot Nothing Then
                ' The True argument makes Product_Item_ID a primary key so Rows.Find below can
                ' look it up; a lookup result with a repeated ID makes this throw.
                StoreInventDT.Constraints.Add("StoreInv", StoreInventDT.Columns("Product_Item_ID"), True)
            End If
            If STRIntransitDT IsNot Nothing Then
                STRIntransitDT.Constraints.Add("STRInt", STRIntransitDT.Columns("Product_Item_ID"), True)
            End If
            If InvLevelDT IsNot Nothing Then
                InvLevelDT.Constraints.Add("Invlevel", InvLevelDT.Columns("Product_Item_ID"), True)
            End If
            If SaleQtyDT IsNot Nothing Then
                SaleQtyDT.Constraints.Add("SaleQty", SaleQtyDT.Columns("Product_Item_ID"), True)
            End If
            If PriceDT IsNot Nothing Then
                PriceDT.Constraints.Add("Price", PriceDT.Columns("Product_Item_ID"), True)
            End If
            If OrderDT IsNot Nothing Then
                OrderDT.Constraints.Add("POInt", OrderDT.Columns("Product_Item_ID"), True)
            End If
            ' Each lookup copies its first column into the row, except the price lookup, which
            ' uses its second; a product missing from a lookup keeps whatever value the product
            ' table gave that column.
            For Each rowPOBL In NewOrderDetailDataTable.Rows
                '''''''''''''''''''''''''''''''''''''''get StrINTRANSIT''''''''''''''''''''''''''''''
                If STRIntransitDT IsNot Nothing Then
                    rows = STRIntransitDT.Rows.Find(rowPOBL("Product Item ID"))
                    If rows IsNot Nothing Then
                        rowPOBL("STR Intransit") = rows(0)
                    End If
                End If

                '''''''''''''''''''''''''''''get STOREINVENTORY'''''''''''''''''''''''''''''''''
                If StoreInventDT IsNot Nothing Then
                    rows = StoreInventDT.Rows.Find(rowPOBL("Product Item ID"))
                    If rows IsNot Nothing Then
                        rowPOBL("Shop Inv") = rows(0)
                    End If
                End If
                ''''''''''''''''''''''''''''''''''''''''''''get INVentorylevel'''''''''''''''''''''''''
                If InvLevelDT IsNot Nothing Then
                    rows = InvLevelDT.Rows.Find(rowPOBL("Product Item ID"))
                    If rows IsNot Nothing Then
                        rowPOBL("Inv Level") = rows(0)
                    End If
                End If

                '''''''''''''''''''''''''''''''''''''''''''''''''get UNITRATE''''''''''''''''''''''''''''''''''
                If PriceDT IsNot Nothing Then
                    rows = PriceDT.Rows.Find(rowPOBL("Product Item ID"))
                    If rows IsNot Nothing Then
                        ' A null weighted price becomes 0, and the net rate adds the sales tax
                        ' fraction, e.g. rate 100 with tax 0.17 gives 117.
                        rowPOBL("Unit Rate") = IIf(IsDBNull(rows(1)), 0, rows(1))
                        rowPOBL("ProductNRate") = IIf(IsDBNull(rows(1)), 0, rows(1)) * (1 + Val((rowPOBL("Sales Tax"))))
                    End If
                End If

                '''''''''''''''''''''''''''''''get POINTRANSIT'''''''''''''''''''''''''''''''''
                If OrderDT IsNot Nothing Then
                    rows = OrderDT.Rows.Find(rowPOBL("Product Item ID"))
                    If rows IsNot Nothing Then
                        rowPOBL("PO Intransit") = rows(0)
                    End If
                End If
                '''''''''''''''''''''''''''''""Order Qty '''''''''''''''''''''''''
                If rdo_Sale.Checked = True Then
                    If SaleQtyDT IsNot Nothing Then
                        rows = SaleQtyDT.Rows.Find(rowPOBL("Product Item ID"))
                        If rows IsNot Nothing Then
                            rowPOBL("Order Qty") = rows(0)
                        End If
                    End If
                ElseIf rdo_None.Checked = True Then
                    rowPOBL("Order Qty") = 0
                Else
                    ' For example, level 50, shop 10, PO in transit 15, transfer in transit 5
                    ' gives 50 - 30 = 20.
                    If (rowPOBL("Shop Inv") >= 0) Then
                        rowPOBL("Order Qty") = Val(rowPOBL("Inv Level")) - (Val((rowPOBL("Shop Inv"))) + Val(rowPOBL("PO Intransit")) + Val((rowPOBL("STR Intransit"))))
                        If (rowPOBL("Order Qty") < 0) Then
                            rowPOBL("Order Qty") = 0
                        End If
                    Else
                        ' With negative shop stock, PO in-transit is not subtracted: level 50,
                        ' shop -5, transfer 5 gives 50; any negative result is raised to 0.
                        rowPOBL("Order Qty") = Val(rowPOBL("Inv Level")) - (Val((rowPOBL("Shop Inv"))) + Val((rowPOBL("STR Intransit"))))
                        If (rowPOBL("Order Qty") < 0) Then
                            rowPOBL("Order Qty") = 0
                        End If
                    End If

                End If

            Next
            Return NewOrderDetailDataTable

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        Try
            ' Only the second tab (index 1) triggers a reload, with an empty argument; on other
            ' tabs the click does nothing.
            If TabPurchaseOrder.SelectedIndex = 1 Then
                Me.GetAllRecords("")
            End If
        Catch ex As Exception
            ' Any failure in the reload is shown as a message rather than passed on.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private isLoadProductEnable As Boolean = False
End Class
