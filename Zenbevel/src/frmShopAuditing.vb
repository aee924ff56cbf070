' Builds a stock audit for each shop and product item. ShowResult assembles one SQL query that
' totals production, stock in and stock out for the chosen shops and products. It then fills the
' shop inventory and difference figures in memory and binds the rows to grdAllRecords, grouped by
' shop and product name. The print button copies the shop and product item of the current grid row
' into intShopID and intProductItemID, which must be set before any table builder runs, because
' each builder splices them into its SQL. Each builder opens its own connection and transaction
' and drops and recreates one fixed-name database table with SELECT INTO. If its batch fails, it
' shows the message, rolls back and lets the caller go on. FunAddReportPramaters then puts the
' report path, rights flags and data table into gObjMyAppHashTable, the viewer form opens, and
' chkApplyDate decides whether the queries add date ranges from the two pickers.
Imports Janus.Windows.GridEX
Imports DAL
Imports Utility.Utility
Imports System.Data.SqlClient

Public Class frmShopAuditing
    Implements IGeneral, IReportsInterface

    ''' <summary>
    ''' Positional indexes of the grid columns. The grid takes its columns from the query result in
    ''' ShowResult's SELECT order, which is why ProductCode is 3 and PorductName is 4 even though
    ''' they are declared the other way round. ApplyGridSettings, the sum settings and Button1_Click
    ''' reach columns through these values. The Balance and Diff loop uses the same positions as the
    ''' literals 6 to 11, so any change to the select list must move the enum, the loop and the SQL
    ''' together.
    ''' </summary>
    Private Enum EnumGridDetail
        product_item_id = 0
        Shop_id = 1
        Shop_Name = 2
        PorductName = 4
        ProductCode = 3
        Colors = 5
        Production = 6
        STockIn = 7
        STockOut = 8
        Balance = 9
        SystemInv = 10
        Diff = 11
    End Enum
    ''' <summary>
    ''' Security list loaded in the Load handler. ApplySecurity and FunAddReportPramaters only test
    ''' whether a key such as btnPrint or btnExport is present, so both must run after Load has
    ''' filled it; before that, the field is Nothing.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    Dim strQry As String = String.Empty
    Dim strShopIDs As String = String.Empty
    ''' <summary>
    ''' The detail-table procedures bound their date columns with this format, which writes the
    ''' month as a three-letter name. The sale date is compared as yyyy-mm-dd text, so its bounds are
    ''' written "yyyy-MM-dd", the format ShowResult uses for all of its bounds.
    ''' </summary>
    Dim pbDateFormat As String = "yyyy-MMM-dd"
    ''' <summary>
    ''' Handed to the report as gReportDataTable by FunAddReportPramaters. Like the other rs tables,
    ''' it starts as an empty DataTable created with the form.
    ''' </summary>
    Dim rsShopAndProducts As DataTable = New DataTable
    Dim rsStockIn_Production As DataTable = New DataTable
    Dim rsStockIn As DataTable = New DataTable
    Dim rsStockIn_StrReceived As DataTable = New DataTable
    Dim rsStockIn_SaleReturns As DataTable = New DataTable
    Dim rsStockIn_WastagePlus As DataTable = New DataTable
    Dim rsStockIn_AdjustmentPlus As DataTable = New DataTable

    Dim rsStockOut_StrDispatched As DataTable = New DataTable
    Dim rsStockOut_Sales As DataTable = New DataTable
    Dim rsStockOut_WastageMinus As DataTable = New DataTable
    Dim rsStockOut_AdjustmentMinus As DataTable = New DataTable
    Dim rsStockOut As DataTable = New DataTable

    Dim rsStockBal As DataTable = New DataTable
    ''' <summary>
    ''' Shared SQL buffer for every table builder. Each builder overwrites it from scratch, starting
    ''' with its drop statement, so batches never mix. ShowResult declares its own local strSQL,
    ''' which hides this field inside that method.
    ''' </summary>
    Dim strSQL As String
    ''' <summary>
    ''' Shop and product item of the grid row chosen for printing, set by Button1_Click. Every
    ''' builder concatenates them into its WHERE clause as single values, so they must hold the
    ''' wanted pair before the builders run. A product item of 0 is turned away before any builder
    ''' starts.
    ''' </summary>
    Dim intShopID As Integer
    Dim intProductItemID As Integer

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        btnPrint.ImageList = gobjMyImageListForOperationBar
        btnPrint.ImageKey = "Print"
    End Sub

    ''' <summary>
    ''' Clears DataSource first so the display and value members are set before the new list is
    ''' bound. The list that GetShops returns must carry columns named Shop and Shop ID. Errors are
    ''' thrown on to the caller.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            lstShopInfo.ListItem.DataSource = Nothing
            lstShopInfo.ListItem.DisplayMember = "Shop"
            lstShopInfo.ListItem.ValueMember = "Shop ID"
            lstShopInfo.ListItem.DataSource = New DAL.AtsInventorySnapshotDal().GetShops(gObjUserInfo)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Formats, captions and groups grdAllRecords after ShowResult has rebuilt its columns, and
    ''' only when rows came back. Errors are shown rather than thrown, so a failure here leaves the
    ''' grid bound but only partly formatted.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Dim stcGroup As GridEXGroup
        Dim stcGroup1 As GridEXGroup
        Dim stcGroup2 As GridEXGroup
        Dim tmpArr() As String
        Try
            grdAllRecords.RootTable.Columns(EnumGridDetail.product_item_id).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridDetail.Shop_id).Visible = False
            ' Quantity columns get a number pattern with gintQtyRound decimals, for cell text and
            ' for group total text alike. A value of 0 gives ###,###,##0, and 2 gives
            ' ###,###,##0.00.
            grdAllRecords.RootTable.Columns(EnumGridDetail.Production).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Production).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.STockIn).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.STockIn).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.STockOut).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.STockOut).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.SystemInv).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.SystemInv).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Balance).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Balance).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Diff).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Diff).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Colors).Caption = "Combination"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Production).Caption = "Production"
            grdAllRecords.RootTable.Columns(EnumGridDetail.STockIn).Caption = "Stock In"
            grdAllRecords.RootTable.Columns(EnumGridDetail.STockOut).Caption = "Total Stock Out"
            grdAllRecords.RootTable.Columns(EnumGridDetail.SystemInv).Caption = "System Inventory"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Balance).Caption = "Shop Inventory"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Diff).Caption = "Difference"

            ' Groups are cleared here and again in each branch below, so groups from an earlier
            ' run do not pile up on top of the new ones.
            grdAllRecords.RootTable.Groups.Clear()
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

            ' gstrSelectedAttribute is a comma-separated list of column names. Each name becomes a
            ' group level ahead of the shop and product groups, in list order, and its column is
            ' hidden while grouped; for Season,Fabric the tree runs Season, Fabric, shop, product
            ' name. Names are split on the comma alone, so a space after a comma stays part of the
            ' next name, and each name must match a grid column.
            If Len(gstrSelectedAttribute) > 0 Then
                grdAllRecords.RootTable.Groups.Clear()
                tmpArr = gstrSelectedAttribute.Split(",")

                For iCnt As Integer = 0 To tmpArr.Length - 1
                    stcGroup1 = New GridEXGroup(grdAllRecords.RootTable.Columns(tmpArr(iCnt).ToString))
                    stcGroup1.GroupPrefix = String.Empty
                    grdAllRecords.RootTable.Groups.Add(stcGroup1)
                    grdAllRecords.RootTable.Columns(tmpArr(iCnt).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
                Next
            Else
                grdAllRecords.RootTable.Groups.Clear()
            End If


            ' The shop and product name groups are always added after any attribute groups, so
            ' detail rows sit under shop and then product. HideWhenGrouped keeps those two names
            ' out of the detail rows.
            stcGroup = New GridEXGroup(grdAllRecords.RootTable.Columns(EnumGridDetail.Shop_Name))
            stcGroup.GroupPrefix = String.Empty
            grdAllRecords.RootTable.Groups.Add(stcGroup)
            grdAllRecords.RootTable.Columns(EnumGridDetail.Shop_Name).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
            stcGroup2 = New GridEXGroup(grdAllRecords.RootTable.Columns(EnumGridDetail.PorductName))
            stcGroup2.GroupPrefix = String.Empty
            grdAllRecords.RootTable.Groups.Add(stcGroup2)
            grdAllRecords.RootTable.Columns(EnumGridDetail.PorductName).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True

            grdAllRecords.RootTable.Columns(EnumGridDetail.Shop_Name).Caption = "Shop"
            grdAllRecords.RootTable.Columns(EnumGridDetail.PorductName).Caption = "Product Name"

            ' When product_code_only is TRUE, ProductCode holds only the product number and the
            ' Colors column is hidden. The column still exists and still holds the combination
            ' code.
            If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
                grdAllRecords.RootTable.Columns(EnumGridDetail.Colors).Visible = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' With Product_Detail set to 1 the shop picker is hidden. Both branches still select the first
    ''' shop, so a shop is selected before the user touches the list, and IsValidate's shop check
    ''' passes by default. Load calls this after lstShopInfo.ConfigureControl.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            If GetSystemConfigurationValue("Product_Detail") = "1" Then
                grpShopInfo.Visible = False
                lstShopInfo.ListItem.SelectedIndex = 0
            Else
                grpShopInfo.Visible = True
                lstShopInfo.ListItem.SelectedIndex = 0
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Only EDIT enables the record navigation buttons; NEW and BROWSE both disable them.
    ''' ApplySecurity always passes BROWSE, so on this form they stay off.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = Utility.Utility.EnumDataMode.NEW Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = Utility.Utility.EnumDataMode.EDIT Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = Utility.Utility.EnumDataMode.BROWSE Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    ''' <summary>
    ''' Save, Update and Delete have empty bodies, so every editing button is turned off whatever
    ''' Mode is passed. Export and print on the grid bar are switched off only when their keys are
    ''' absent from mobjControlList; a key that is present leaves the button as the designer set it.
    ''' Errors are thrown on to Load.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(Utility.Utility.EnumDataMode.BROWSE)


            grdAllRecords.Enabled = True
            If mobjControlList.Item("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList.Item("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Exit Function leaves the default Boolean False as the result. A missing product selection
    ''' only moves focus to the product list, with no message. A missing shop also shows the
    ''' value-required message. btnGenerateReport_Click stops on False, and other exceptions are
    ''' thrown on to it.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ctrlProductSelection.lstLineItems.ListItem.Focus()
                Exit Function
            End If
            If lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstShopInfo.ListItem.Focus()
                Exit Function
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function

    ''' <summary>
    ''' Fills one Hashtable for the report template handler. It holds the .rpt path; PrintRights and
    ''' ExportRights as the text True or False, taken from the security list; and the data table. It
    ''' rebuilds the ShopAndProducts table first, so intShopID and intProductItemID must already be
    ''' set when it is called.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Dim ObjParam As Hashtable = New Hashtable
        ObjParam.Add("ReportPath", "\Audit Reports\rptShopAuditing.rpt")

        If mobjControlList.Item("btnPrint") Is Nothing Then
            ObjParam.Add("PrintRights", "False")
        Else
            ObjParam.Add("PrintRights", "True")
        End If
        If mobjControlList.Item("btnExport") Is Nothing Then
            ObjParam.Add("ExportRights", "False")
        Else
            ObjParam.Add("ExportRights", "True")
        End If
        funSetShopAndProducts()
        gReportDataTable = rsShopAndProducts
        ObjParam.Add("DataTable", gReportDataTable)
        ' Hashtable.Add throws ArgumentException when the key is already present. The entry under
        ' ReportTemplate_btnGenerateReport_Click must therefore be removed by whoever consumes it
        ' before the next print.
        gObjMyAppHashTable.Add(EnumHashTableKeyConstants.ReportTemplate_btnGenerateReport_Click, ObjParam)
    End Sub

    ''' <summary>
    ''' Builds the audit grid from one query and fills the two computed columns. Exceptions are
    ''' thrown on to btnGenerateReport_Click, which shows them.
    ''' </summary>
    Private Sub ShowResult()
        Dim tmpTable As DataTable
        Dim strSQL As String
        Dim dtFrom As DateTime
        Dim dtTo As DateTime
        Try

            ' Only the date parts are kept, so the range covers whole days from the From date to
            ' the To date, and the text test on sale dates below matches these bounds.
            dtFrom = dtpFromDate.Value.Date
            dtTo = dtpToDate.Value.Date
            ' When checked, the attribute dialog runs modally and is disposed before any SQL is
            ' built, so whatever it leaves in gstrSelectedAttribute is in place for the merge and
            ' grouping below.
            If chkProductGroup.Checked Then
                Dim mFrmDisplayAttribute As frmAttributeSelection = New frmAttributeSelection
                mFrmDisplayAttribute.ShowInTaskbar = False
                ApplyStyleSheet(mFrmDisplayAttribute, Me.Name, "Form")
                mFrmDisplayAttribute.ShowDialog()
                mFrmDisplayAttribute.Dispose()
            Else
                ' When unchecked, the attribute list is cleared, so grouping or merging chosen in
                ' an earlier run does not carry into this one.
                gstrSelectedAttribute = ""
            End If

            '----- start calculate stock balance---------
            ShowProgressBar("", Me)
            ' Application.DoEvents pumps the window message queue so the progress bar and form
            ' repaint during the long build and query. It also lets user input, such as another
            ' click on Generate, run in the middle of this method.
            Application.DoEvents()
            ' Both branches compute StockIn as received quantity, minus the summed qty of return
            ' lines, plus WastagePlus and AdjustmentPlus. WastageMinus and AdjustmentMinus are
            ' negative or absent and are subtracted, as StockBalance does, so their size adds to
            ' StockOut. For example, dispatched 10, sold 20 and WastageMinus -5 give a StockOut of 35.
            If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
                ' product_code_only branch: ProductCode is the bare product number. Production
                ' stays its own column and is added to StockIn only in the row loop below. Balance
                ' and Diff are 0.00 placeholders, so the result table has numeric columns at
                ' positions 9 and 11 for the loop to overwrite.
                strSQL = "SELECT tblShopProductInventory.Product_Item_ID, tblShopProductInventory.shop_id, tblDefShops.shop_name, " & _
                        " tblDefProducts.Product_number AS ProductCode,tblDefProducts.item_name AS ProductName, " & _
                        "tblDefCombinitions.field_code AS Colors, ISNULL(Production.Production, 0) as Production , " & _
                        "ISNULL(StrReceive.StrReceivedQty, 0) - ISNULL(TotReturns.TotReturns, 0) + ISNULL(WastagePlus.WastagePlus, 0) + ISNULL(AdjustmentPlus.AdjustmentPlus, 0) AS StockIn, " & _
                        "ISNULL(StrDispatched.StrDispatchedQty, 0) + ISNULL(TotSales.TotSales, 0) - ISNULL(WastageMinus.WastageMinus, 0) - ISNULL(AdjustmentMinus.AdjustmentMinus, 0) AS StockOut, " & _
                        "0.00 AS Balance, tblShopProductInventory.quantity AS SystemInv, 0.00 AS Diff "
            Else
                ' Otherwise ProductCode joins product number, size code and combination code with
                ' hyphens; P10, M and RD give P10-M-RD. The rest of the select list is the same as
                ' in the other branch.
                strSQL = "SELECT tblShopProductInventory.Product_Item_ID, tblShopProductInventory.shop_id, tblDefShops.shop_name, " & _
              "tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS ProductCode,tblDefProducts.item_name AS ProductName, " & _
              "tblDefCombinitions.field_code AS Colors, ISNULL(Production.Production, 0) AS Production, ISNULL(StrReceive.StrReceivedQty, 0) -  ISNULL(TotReturns.TotReturns, 0) + ISNULL(WastagePlus.WastagePlus, 0) + ISNULL(AdjustmentPlus.AdjustmentPlus, 0) AS StockIn, " & _
              "ISNULL(StrDispatched.StrDispatchedQty, 0) + ISNULL(TotSales.TotSales, 0) - ISNULL(WastageMinus.WastageMinus, 0) - ISNULL(AdjustmentMinus.AdjustmentMinus, 0) AS StockOut, " & _
              "0.00 AS Balance, tblShopProductInventory.quantity AS SystemInv, 0.00 AS Diff "
            End If

            Application.DoEvents()
            ' Production sums transfer_quantity for each product item and shop. It is the only
            ' derived table with no fixed predicate, so its date test brings its own WHERE, while
            ' the later ones append with AND.
            strSQL = strSQL & " FROM (SELECT Product_Item_ID, shop_id, SUM(transfer_quantity) AS Production " & _
                      "FROM tblProductionInventory "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " WHERE (transaction_date BETWEEN '" & Format(dtFrom, "yyyy-MM-dd") & "' AND '" & Format(dtTo, "yyyy-MM-dd") & "') "
            End If
            ' Production is the left side of a RIGHT OUTER JOIN whose ON clause comes only at the
            ' end of the FROM, after StrReceive, so every shop inventory row survives whether or
            ' not it had production. The nested join of tblDefShops to tblShopProductInventory
            ' closes with its own ON before the product item match. Missing sums become 0 through
            ' ISNULL in the select list.
            strSQL = strSQL & " GROUP BY Product_Item_ID, shop_id) Production RIGHT OUTER JOIN " & _
                            "tblDefCombinitions INNER JOIN tblProductItem ON tblDefCombinitions.Combinition_id = tblProductItem.Combinition_ID " & _
                           "INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id " & _
                           "INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefShops INNER JOIN " & _
                           "tblShopProductInventory ON tblDefShops.shop_id = tblShopProductInventory.shop_id ON " & _
                           "tblProductItem.Product_Item_ID = tblShopProductInventory.Product_Item_ID LEFT OUTER JOIN "

            ' StrDispatched sums net dispatched quantity for each product item and sending shop.
            ' ISNULL inside the SUM counts a NULL line as 0.
            strSQL = strSQL & " (SELECT tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id, SUM(isnull(tblStrItems.net_dispatch_qty,0)) AS StrDispatchedQty" & _
                              " FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id "
            Application.DoEvents()
            strSQL = strSQL & " "
            ' Dispatched, Inventory Update and Inventory Adjusted all count as stock that has left
            ' the sending shop. Transfers in any other dispatch status add nothing to StockOut.
            strSQL = strSQL & " WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') "
            Application.DoEvents()
            '---- if checkbox is checked----
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (tblStrs.dispatch_date BETWEEN '" & Format(dtFrom, "yyyy-MM-dd") & "' AND '" & Format(dtTo, "yyyy-MM-dd") & "') "
            End If

            ' TotSales sums the quantity of non-return sale lines for each item and shop. Lines
            ' are matched to headers on both sale_id and shop_id, so the same sale id in two shops
            ' stays separate.
            strSQL = strSQL & " GROUP BY tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id) StrDispatched ON " & _
                          " tblShopProductInventory.shop_id = StrDispatched.dispatch_shop_id AND " & _
                          "tblShopProductInventory.Product_Item_ID = StrDispatched.Product_Item_ID LEFT OUTER JOIN " & _
                           "(SELECT     tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id, SUM(tblSalesLineItems.qty) AS TotSales " & _
                           "FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id" & _
                           " WHERE (tblSalesLineItems.is_return_item = 0) "
            If chkApplyDate.Checked = True Then
                ' CONVERT style 120 yields yyyy-mm-dd hh:mi:ss, and LEFT 10 keeps only the date
                ' text. That text is compared with yyyy-MM-dd bounds, so a sale at any hour of the
                ' To day falls inside the range.
                strSQL = strSQL & " AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(dtFrom, "yyyy-MM-dd") & "' AND '" & Format(dtTo, "yyyy-MM-dd") & "') "
            End If
            Application.DoEvents()
            ' WastageMinus takes only closed physical checks, and within them only lines whose
            ' system quantity is above the counted one. Because the filter runs per line before
            ' summing, lines where the count exceeds the system quantity never offset a shortfall
            ' here; they go to WastagePlus instead.
            strSQL = strSQL & " GROUP BY tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id) TotSales " & _
                              "ON tblShopProductInventory.shop_id = TotSales.shop_id AND " & _
                              "tblShopProductInventory.Product_Item_ID = TotSales.Product_Item_ID LEFT OUTER JOIN " & _
                              "(  " & _
                               " SELECT     tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id, " & _
                                " - SUM (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity) AS WastageMinus" & _
                                "  FROM         tblPhysicalInventoryItems INNER JOIN " & _
                                " tblPhysicalInventoryChecks ON tblPhysicalInventoryItems.pcheck_id = tblPhysicalInventoryChecks.pcheck_id AND tblPhysicalInventoryItems.shop_id = tblPhysicalInventoryChecks.shop_id" & _
                                "  Where (tblPhysicalInventoryChecks.status = 'Close') AND " & _
                               "                       (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity > 0)"
            Application.DoEvents()
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND  (tblPhysicalInventoryChecks.check_date BETWEEN '" & Format(dtFrom, "yyyy-MM-dd") & "' AND '" & Format(dtTo, "yyyy-MM-dd") & "')"
            End If

            strSQL = strSQL & "  Group by tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id"
            Application.DoEvents()
            ' AdjustmentMinus sums str_Shop_Adj for each item and dispatch shop over transfers in
            ' Inventory Adjusted status, and keeps the group only when the total is negative. The
            ' sign test runs on the sum: lines of -6 and +4 give AdjustmentMinus -2 and no
            ' AdjustmentPlus row, so StockOut grows by 2.
            strSQL = strSQL & " ) WastageMinus ON tblShopProductInventory.shop_id = WastageMinus.Shop_id AND " & _
                            "tblShopProductInventory.Product_Item_ID = WastageMinus.Product_Item_ID LEFT OUTER JOIN (SELECT tblStrItems.Product_Item_ID, " & _
                            "tblStrs.dispatch_shop_id, SUM(tblStrItemAdjustment.str_Shop_Adj) AS AdjustmentMinus "
            strSQL = strSQL & " FROM tblStrItemAdjustment INNER JOIN tblStrItems ON tblStrItemAdjustment.str_item_id = tblStrItems.str_item_id " & _
                              "AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND " & _
                             "tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID INNER JOIN " & _
                             "tblStrs ON tblStrItems.str_id = tblStrs.str_id WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (tblStrs.dispatch_date BETWEEN '" & Format(dtFrom, "yyyy-MM-dd") & "' AND '" & Format(dtTo, "yyyy-MM-dd") & "') "
            End If
            Application.DoEvents()
            ' AdjustmentPlus is the same sum, kept only when positive, and it is also matched on
            ' the dispatch shop. A group that sums to exactly 0 appears in neither table and
            ' changes nothing.
            strSQL = strSQL & " GROUP BY tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id HAVING SUM(tblStrItemAdjustment.str_Shop_Adj) < 0) AdjustmentMinus ON " & _
            "tblShopProductInventory.shop_id = AdjustmentMinus.dispatch_shop_id AND tblShopProductInventory.Product_Item_ID = AdjustmentMinus.Product_Item_ID" & _
            " LEFT OUTER JOIN (SELECT tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id, SUM(tblStrItemAdjustment.str_Shop_Adj) AS AdjustmentPlus "
            strSQL = strSQL & " FROM tblStrItemAdjustment INNER JOIN tblStrItems ON tblStrItemAdjustment.str_item_id = tblStrItems.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID " & _
                              "AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (tblStrs.dispatch_date BETWEEN '" & Format(dtFrom, "yyyy-MM-dd") & "' AND '" & Format(dtTo, "yyyy-MM-dd") & "') "
            End If
            Application.DoEvents()
            strSQL = strSQL & " GROUP BY tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id HAVING SUM(tblStrItemAdjustment.str_Shop_Adj) > 0) AdjustmentPlus ON " & _
            "tblShopProductInventory.Product_Item_ID = AdjustmentPlus.Product_Item_ID AND "
            strSQL = strSQL & " tblShopProductInventory.shop_id = AdjustmentPlus.dispatch_shop_id LEFT OUTER JOIN ( "
            ' WastagePlus takes closed-check lines where the counted quantity is above the system
            ' one. Negating the sum makes it positive, so system 7 against physical 10 gives 3,
            ' which is added to StockIn.
            strSQL = strSQL & " SELECT     tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id, " & _
                               " - SUM (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity) AS WastagePlus" & _
                               "  FROM         tblPhysicalInventoryItems INNER JOIN " & _
                               " tblPhysicalInventoryChecks ON tblPhysicalInventoryItems.pcheck_id = tblPhysicalInventoryChecks.pcheck_id AND tblPhysicalInventoryItems.shop_id = tblPhysicalInventoryChecks.shop_id" & _
                               "  Where (tblPhysicalInventoryChecks.status = 'Close') AND " & _
                              "                       (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity < 0)"
            Application.DoEvents()
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND  (tblPhysicalInventoryChecks.check_date BETWEEN '" & Format(dtFrom, "yyyy-MM-dd") & "' AND '" & Format(dtTo, "yyyy-MM-dd") & "')"
            End If

            strSQL = strSQL & "  Group by tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id"
            ' TotReturns sums qty of the lines flagged as returns, for each item and shop, with
            ' the same text date test as sales. StockIn subtracts it, so a return total of -2
            ' raises StockIn by 2, and a positive total lowers it.
            strSQL = strSQL & "  ) WastagePlus ON tblShopProductInventory.Product_Item_ID = WastagePlus.Product_Item_ID AND tblShopProductInventory.shop_id = WastagePlus.Shop_id LEFT OUTER JOIN" & _
                              " (SELECT tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id, SUM(tblSalesLineItems.qty) AS TotReturns FROM tblSalesLineItems INNER JOIN" & _
                              " tblSales ON tblSalesLineItems.sale_id = tblSales.sale_id AND tblSalesLineItems.shop_id = tblSales.shop_id WHERE (tblSalesLineItems.is_return_item <> 0) "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(dtFrom, "yyyy-MM-dd") & "' AND '" & Format(dtTo, "yyyy-MM-dd") & "')"
            End If
            Application.DoEvents()
            strSQL = strSQL & " GROUP BY tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id) TotReturns "
            strSQL = strSQL & " ON tblShopProductInventory.Product_Item_ID = TotReturns.Product_Item_ID AND tblShopProductInventory.shop_id = TotReturns.shop_id LEFT OUTER JOIN "
            ' StrReceive sums receive_quantity of transfers in Received status for each item and
            ' receiving shop, tested on receive_date. One transfer therefore counts out of the
            ' sending shop through StrDispatched and into the receiving shop here.
            strSQL = strSQL & " (SELECT tblStrItems.Product_Item_ID, tblStrs.receive_shop_id, SUM(tblStrItems.receive_quantity) AS StrReceivedQty" & _
                              " FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id WHERE (tblStrs.receive_status = 'Received') "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (tblStrs.receive_date BETWEEN '" & Format(dtFrom, "yyyy-MM-dd") & "' AND '" & Format(dtTo, "yyyy-MM-dd") & "')"
            End If

            ' This ON closes the RIGHT OUTER JOIN opened after Production. The INNER JOIN to
            ' tblDefLineItems then keeps only items whose product has a line item.
            strSQL = strSQL & " GROUP BY tblStrItems.Product_Item_ID, tblStrs.receive_shop_id) StrReceive ON " & _
                                 " tblShopProductInventory.Product_Item_ID = StrReceive.Product_Item_ID AND tblShopProductInventory.shop_id = StrReceive.receive_shop_id " & _
                                 "ON  Production.shop_id = tblShopProductInventory.shop_id AND Production.Product_Item_ID = tblShopProductInventory.Product_Item_ID INNER JOIN " & _
                                 "tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id "

            ' The INNER JOIN to tblDefProductPrice keeps only product items that have a price row,
            ' and gives one output row for each matching price row.
            strSQL = strSQL & " INNER JOIN dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id "

            ' SelectedIDs is spliced into an IN list, so it must hold at least one id; IsValidate
            ' checks the selection count for this. Products with status 0 are left out.
            strSQL = strSQL & " WHERE tblShopProductInventory.shop_id IN (" & lstShopInfo.SelectedIDs & ")" & _
                             " AND (tblDefProducts.status <> 0)"
            ' The product control's WhereString is appended as is after and, so it must be a
            ' complete condition over the joined tables. An empty string adds nothing.
            If ctrlProductSelection.WhereString.Length > 0 Then
                strSQL = strSQL & " and " & ctrlProductSelection.WhereString
            End If

            ' Sorts shop, product, size and combination in turn, each by its sort_order first and
            ' then by its code.
            strSQL = strSQL & " ORDER BY tblDefShops.sort_order, tblDefShops.shop_code, tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefSizes.sort_order, tblDefSizes.field_code, tblDefCombinitions.sort_order, tblDefCombinitions.field_code "

            Application.DoEvents()
            Application.DoEvents()

            Dim dalReports As DALReports = New DALReports()
            ' The grid is unbound right after the query, before tmpTable may be replaced by the
            ' merged table.
            tmpTable = dalReports.GetDataTable(strSQL)
            grdAllRecords.DataSource = Nothing
            If Len(gstrSelectedAttribute) > 0 Then
                ' MergeProductAttribute receives the table, the key column Product_Item_ID and the
                ' attribute list. Its result replaces tmpTable, so the grid and the loop below
                ' both see the merged table.
                tmpTable = MergeProductAttribute(tmpTable, "Product_Item_ID", gstrSelectedAttribute)
            End If

            Application.DoEvents()
            Application.DoEvents()
            grdAllRecords.DataSource = tmpTable

            Dim dtRow As DataRow
            ' Fills the placeholder columns by position: Balance(9) = StockIn(7) + Production(6) -
            ' StockOut(8), and Diff(11) = Balance - SystemInv(10). With StockIn 50, Production 20
            ' and StockOut 35, Balance is 35. A SystemInv of 30 then gives a Diff of 5, meaning
            ' the shop figure is above the system one.
            For Each dtRow In tmpTable.Rows
                Application.DoEvents()
                dtRow(9) = Val(dtRow(7) + Val(dtRow(6)) - Val(dtRow(8)))
                dtRow(11) = Val(dtRow(9)) - Val(dtRow(10))
            Next
            Application.DoEvents()
            ' RetrieveStructure rebuilds the grid's columns from tmpTable, which discards earlier
            ' column settings. The sums and ApplyGridSettings therefore have to come after it.
            grdAllRecords.RetrieveStructure()
            Application.DoEvents()
            ' Group and total rows sum stock in, stock out, system inventory, shop inventory and
            ' difference. Production gets a total format in ApplyGridSettings but no aggregate
            ' here.
            grdAllRecords.RootTable.Columns(EnumGridDetail.STockIn).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.STockOut).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.SystemInv).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.Balance).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.Diff).AggregateFunction = AggregateFunction.Sum
            ' With rows, the grid settings are applied and the result tab is shown. With none,
            ' only the not-found message appears. Both paths end the progress bar and reset the
            ' cursor.
            If grdAllRecords.RecordCount > 0 Then
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                ApplyGridSettings()
                EndProgressBar(Me)
                TabCategoryWiseSalesReport.SelectTab(TabPgResult)

                Me.Cursor = Cursors.Default
            Else
                EndProgressBar(Me)
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Me.Cursor = Cursors.Default
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the database table StockBalance with StockIn and StockOut for the one shop and
    ''' product item in intShopID and intProductItemID. Unlike ShowResult, StockIn here already
    ''' includes Production. Every source except sales and returns bounds its dates with
    ''' pbDateFormat.
    ''' </summary>
    Private Sub StockBalance()

        ' Each builder opens its own connection and transaction. Open and BeginTransaction sit
        ' before the Try, so a connection failure goes straight to Button1_Click. A failure in the
        ' batch is shown and rolled back, and the next builder still runs.
        Dim cn As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        Dim tran As SqlTransaction
        cn.Open()
        tran = cn.BeginTransaction()
        Dim dtFrom, dtTo As DateTime
        Dim count As Long
        Try
            dtFrom = dtpFromDate.Value.Date
            dtTo = dtpToDate.Value.Date

            '----- start calculate stock balance---------
            strSQL = "    if exists(select * from sysobjects where name = 'StockBalance' and xtype in ('U')) drop table StockBalance"
            ' The batch first drops any existing StockBalance user table (xtype U), then recreates
            ' it with SELECT INTO from this select list, so the table's columns are exactly these
            ' two figures plus the item id. Drop and create share one transaction, so a failed
            ' create rolls back to the previous table.
            strSQL = strSQL & " SELECT tblShopProductInventory.Product_Item_ID , ISNULL(Production.Production, 0) + ISNULL(StrReceive.StrReceivedQty, 0) - ISNULL(TotReturns.TotReturns, 0) + ISNULL(WastagePlus.WastagePlus, 0) + ISNULL(AdjustmentPlus.AdjustmentPlus, 0) AS StockIn, ISNULL(StrDispatched.StrDispatchedQty, 0) + ISNULL(TotSales.TotSales, 0)  - ISNULL(WastageMinus.WastageMinus, 0) - ISNULL(AdjustmentMinus.AdjustmentMinus, 0) AS StockOut"
            strSQL = strSQL & " into StockBalance " & " FROM (SELECT Product_Item_ID, shop_id, SUM(transfer_quantity) AS Production " & _
                              " FROM tblProductionInventory "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " WHERE (transaction_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "') "
            End If
            strSQL = strSQL & " GROUP BY Product_Item_ID, shop_id) Production RIGHT OUTER JOIN  " & _
                           " tblDefCombinitions INNER JOIN tblProductItem ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID " & _
                           " INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id  " & _
                           " INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefShops INNER JOIN  " & _
                           " tblShopProductInventory ON tblDefShops.shop_id = tblShopProductInventory.shop_id ON  " & _
                           " tblProductItem.Product_Item_ID = tblShopProductInventory.Product_Item_ID LEFT OUTER JOIN "

            ' ISNULL is not inside this SUM, but SUM skips NULL lines anyway, and ISNULL in the
            ' select list turns a missing group into 0.
            strSQL = strSQL & " (SELECT tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id, SUM(tblStrItems.net_dispatch_qty) AS StrDispatchedQty" & _
                              " FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id  "
            '---- if checkbox is checked----
            If chkApplyDate.Checked = True Then
            End If
            strSQL = strSQL & " WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (tblStrs.dispatch_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "') "
            End If
            strSQL = strSQL & " GROUP BY tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id) StrDispatched ON " & _
                          " tblShopProductInventory.shop_id = StrDispatched.dispatch_shop_id AND " & _
                          " tblShopProductInventory.Product_Item_ID = StrDispatched.Product_Item_ID LEFT OUTER JOIN " & _
                           "(SELECT     tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id, SUM(tblSalesLineItems.qty) AS TotSales " & _
                           " FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id" & _
                           " WHERE (tblSalesLineItems.is_return_item = 0) "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(dtFrom, "yyyy-MM-dd") & "' AND '" & Format(dtTo, "yyyy-MM-dd") & "') "
            End If
            strSQL = strSQL & " GROUP BY tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id) TotSales " & _
                              " ON tblShopProductInventory.shop_id = TotSales.shop_id AND " & _
                              " tblShopProductInventory.Product_Item_ID = TotSales.Product_Item_ID LEFT OUTER JOIN (" & _
                               " SELECT     tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id, " & _
                                "- SUM (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity) AS WastageMinus" & _
                                "  FROM         tblPhysicalInventoryItems INNER JOIN " & _
                                " tblPhysicalInventoryChecks ON tblPhysicalInventoryItems.pcheck_id = tblPhysicalInventoryChecks.pcheck_id AND tblPhysicalInventoryItems.shop_id = tblPhysicalInventoryChecks.shop_id" & _
                                 " Where (tblPhysicalInventoryChecks.status = 'Close') AND " & _
                               "                       (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity > 0)"
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND  (tblPhysicalInventoryChecks.check_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "')"
            End If
            strSQL = strSQL & "  Group by tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id"
            strSQL = strSQL & " ) WastageMinus ON tblShopProductInventory.shop_id = WastageMinus.Shop_id AND " & _
                            " tblShopProductInventory.Product_Item_ID = WastageMinus.Product_Item_ID LEFT OUTER JOIN (SELECT tblStrItems.Product_Item_ID, " & _
                            " tblStrs.dispatch_shop_id, SUM(tblStrItemAdjustment.str_Shop_Adj) AS AdjustmentMinus "
            strSQL = strSQL & " FROM tblStrItemAdjustment INNER JOIN tblStrItems ON tblStrItemAdjustment.str_item_id = tblStrItems.str_item_id " & _
                              " AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND " & _
                             " tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID INNER JOIN " & _
                             "  tblStrs ON tblStrItems.str_id = tblStrs.str_id WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (tblStrs.dispatch_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "') "
            End If
            strSQL = strSQL & " GROUP BY tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id HAVING SUM(tblStrItemAdjustment.str_Shop_Adj) < 0) AdjustmentMinus ON " & _
            " tblShopProductInventory.shop_id = AdjustmentMinus.dispatch_shop_id AND tblShopProductInventory.Product_Item_ID = AdjustmentMinus.Product_Item_ID" & _
            " LEFT OUTER JOIN (SELECT tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id, SUM(tblStrItemAdjustment.str_Shop_Adj) AS AdjustmentPlus "
            strSQL = strSQL & " FROM tblStrItemAdjustment INNER JOIN tblStrItems ON tblStrItemAdjustment.str_item_id = tblStrItems.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID " & _
                              "AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (tblStrs.dispatch_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "') "
            End If
            strSQL = strSQL & " GROUP BY tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id HAVING SUM(tblStrItemAdjustment.str_Shop_Adj) > 0) AdjustmentPlus ON " & _
            "tblShopProductInventory.Product_Item_ID = AdjustmentPlus.Product_Item_ID AND "
            strSQL = strSQL & " tblShopProductInventory.shop_id = AdjustmentPlus.dispatch_shop_id LEFT OUTER JOIN ("
            strSQL = strSQL & "  SELECT     tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id, " & _
                               "- SUM (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity) AS WastagePlus" & _
                               "   FROM         tblPhysicalInventoryItems INNER JOIN " & _
                               " tblPhysicalInventoryChecks ON tblPhysicalInventoryItems.pcheck_id = tblPhysicalInventoryChecks.pcheck_id AND tblPhysicalInventoryItems.shop_id = tblPhysicalInventoryChecks.shop_id" & _
                               "   Where (tblPhysicalInventoryChecks.status = 'Close') AND " & _
                              "                       (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity < 0)"
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & "  AND  (tblPhysicalInventoryChecks.check_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "')"
            End If
            strSQL = strSQL & "  Group by tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id"
            strSQL = strSQL & "  ) WastagePlus ON tblShopProductInventory.Product_Item_ID = WastagePlus.Product_Item_ID AND tblShopProductInventory.shop_id = WastagePlus.Shop_id LEFT OUTER JOIN" & _
                              " (SELECT tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id, SUM(tblSalesLineItems.qty) AS TotReturns FROM tblSalesLineItems INNER JOIN" & _
                              " tblSales ON tblSalesLineItems.sale_id = tblSales.sale_id AND tblSalesLineItems.shop_id = tblSales.shop_id WHERE (tblSalesLineItems.is_return_item <> 0) "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(dtFrom, "yyyy-MM-dd") & "' AND '" & Format(dtTo, "yyyy-MM-dd") & "')"
            End If
            strSQL = strSQL & " GROUP BY tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id) TotReturns "
            strSQL = strSQL & " ON tblShopProductInventory.Product_Item_ID = TotReturns.Product_Item_ID AND tblShopProductInventory.shop_id = TotReturns.shop_id LEFT OUTER JOIN "
            strSQL = strSQL & " (SELECT tblStrItems.Product_Item_ID, tblStrs.receive_shop_id, SUM(tblStrItems.receive_quantity) AS StrReceivedQty" & _
                              " FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id WHERE (tblStrs.receive_status = 'Received') "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (tblStrs.receive_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "')"
            End If
            strSQL = strSQL & " GROUP BY tblStrItems.Product_Item_ID, tblStrs.receive_shop_id) StrReceive ON  " & _
                                 " tblShopProductInventory.Product_Item_ID = StrReceive.Product_Item_ID AND tblShopProductInventory.shop_id = StrReceive.receive_shop_id " & _
                                 " ON  Production.shop_id = tblShopProductInventory.shop_id AND Production.Product_Item_ID = tblShopProductInventory.Product_Item_ID INNER JOIN " & _
                                 " tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id "
            ' The pair enters through IN lists of one value each, so the table gets one row for
            ' each inventory row of that shop and product item that passes the joins.
            strSQL = strSQL & " WHERE (tblShopProductInventory.Product_Item_ID IN (" & intProductItemID & ")) AND (tblShopProductInventory.shop_id In (" & intShopID & "))"

            count = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL)

            ' Commit keeps the new table; it stays in the database after this connection closes.
            tran.Commit()

        Catch ex As Exception
            MsgBox(ex.Message)
            tran.Rollback()
        End Try

        ' Close runs after either commit or rollback, because the Catch does not throw again.
        cn.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds TotalStockOut with only the StockOut figure for the chosen pair, using the same
    ''' formula as ShowResult. The query keeps nearly the whole join set of StockBalance. Each
    ''' derived table is grouped per item and shop, so the extra LEFT joins add no rows, and only
    ''' the select list differs.
    ''' </summary>
    Private Sub TotalStockOut()   'StockOut

        Dim cn As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        Dim tran As SqlTransaction
        cn.Open()
        tran = cn.BeginTransaction()
        Dim dtFrom, dtTo As DateTime
        Dim count As Long
        Try
            dtFrom = dtpFromDate.Value.Date
            dtTo = dtpToDate.Value.Date

            ' Same drop-then-SELECT INTO batch, so any old TotalStockOut table is replaced on each
            ' print.
            strSQL = "    if exists(select * from sysobjects where name = 'TotalStockOut' and xtype in ('U')) drop table TotalStockOut"
            strSQL = strSQL & " SELECT tblShopProductInventory.Product_Item_ID , ISNULL(StrDispatched.StrDispatchedQty, 0) + ISNULL(TotSales.TotSales, 0)  - ISNULL(WastageMinus.WastageMinus, 0) - ISNULL(AdjustmentMinus.AdjustmentMinus, 0) AS StockOut"
            strSQL = strSQL & " into TotalStockOut " & " FROM (SELECT Product_Item_ID, shop_id, SUM(transfer_quantity) AS Production " & _
                              " FROM tblProductionInventory "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " WHERE (transaction_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "') "
            End If
            strSQL = strSQL & " GROUP BY Product_Item_ID, shop_id) Production RIGHT OUTER JOIN  " & _
                           " tblDefCombinitions INNER JOIN tblProductItem ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID " & _
                           " INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id  " & _
                           " INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefShops INNER JOIN  " & _
                           " tblShopProductInventory ON tblDefShops.shop_id = tblShopProductInventory.shop_id ON  " & _
                           " tblProductItem.Product_Item_ID = tblShopProductInventory.Product_Item_ID LEFT OUTER JOIN "

            strSQL = strSQL & " (SELECT tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id, SUM(tblStrItems.net_dispatch_qty) AS StrDispatchedQty" & _
                              " FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id  "
            '---- if checkbox is checked----
            If chkApplyDate.Checked = True Then
            End If
            strSQL = strSQL & " WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (tblStrs.dispatch_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "') "
            End If
            strSQL = strSQL & " GROUP BY tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id) StrDispatched ON " & _
                          " tblShopProductInventory.shop_id = StrDispatched.dispatch_shop_id AND " & _
                          " tblShopProductInventory.Product_Item_ID = StrDispatched.Product_Item_ID LEFT OUTER JOIN " & _
                           "(SELECT     tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id, SUM(tblSalesLineItems.qty) AS TotSales " & _
                           " FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id" & _
                           " WHERE (tblSalesLineItems.is_return_item = 0) "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(dtFrom, "yyyy-MM-dd") & "' AND '" & Format(dtTo, "yyyy-MM-dd") & "') "
            End If
            strSQL = strSQL & " GROUP BY tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id) TotSales " & _
                              " ON tblShopProductInventory.shop_id = TotSales.shop_id AND " & _
                              " tblShopProductInventory.Product_Item_ID = TotSales.Product_Item_ID LEFT OUTER JOIN (" & _
                               " SELECT     tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id, " & _
                                "- SUM (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity) AS WastageMinus" & _
                                "  FROM         tblPhysicalInventoryItems INNER JOIN " & _
                                " tblPhysicalInventoryChecks ON tblPhysicalInventoryItems.pcheck_id = tblPhysicalInventoryChecks.pcheck_id AND tblPhysicalInventoryItems.shop_id = tblPhysicalInventoryChecks.shop_id" & _
                                 " Where (tblPhysicalInventoryChecks.status = 'Close') AND " & _
                               "                       (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity > 0)"
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND  (tblPhysicalInventoryChecks.check_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "')"
            End If
            strSQL = strSQL & "  Group by tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id"
            strSQL = strSQL & " ) WastageMinus ON tblShopProductInventory.shop_id = WastageMinus.Shop_id AND " & _
                            " tblShopProductInventory.Product_Item_ID = WastageMinus.Product_Item_ID LEFT OUTER JOIN (SELECT tblStrItems.Product_Item_ID, " & _
                            " tblStrs.dispatch_shop_id, SUM(tblStrItemAdjustment.str_Shop_Adj) AS AdjustmentMinus "
            strSQL = strSQL & " FROM tblStrItemAdjustment INNER JOIN tblStrItems ON tblStrItemAdjustment.str_item_id = tblStrItems.str_item_id " & _
                              " AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND " & _
                             " tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID INNER JOIN " & _
                             "  tblStrs ON tblStrItems.str_id = tblStrs.str_id WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (tblStrs.dispatch_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "') "
            End If
            strSQL = strSQL & " GROUP BY tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id HAVING SUM(tblStrItemAdjustment.str_Shop_Adj) < 0) AdjustmentMinus ON " & _
            " tblShopProductInventory.shop_id = AdjustmentMinus.dispatch_shop_id AND tblShopProductInventory.Product_Item_ID = AdjustmentMinus.Product_Item_ID" & _
            " LEFT OUTER JOIN (SELECT tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id, SUM(tblStrItemAdjustment.str_Shop_Adj) AS AdjustmentPlus "
            strSQL = strSQL & " FROM tblStrItemAdjustment INNER JOIN tblStrItems ON tblStrItemAdjustment.str_item_id = tblStrItems.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID " & _
                              "AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (tblStrs.dispatch_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "') "
            End If
            strSQL = strSQL & " GROUP BY tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id HAVING SUM(tblStrItemAdjustment.str_Shop_Adj) > 0) AdjustmentPlus ON " & _
            "tblShopProductInventory.Product_Item_ID = AdjustmentPlus.Product_Item_ID AND "
            ' TotReturns and StrReceive are joined here but not selected. Being grouped per item
            ' and shop, each matches at most one row, so there is still one row per inventory row
            ' of the pair.
            strSQL = strSQL & " tblShopProductInventory.shop_id = AdjustmentPlus.dispatch_shop_id LEFT OUTER JOIN  " & _
                              " (SELECT tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id, SUM(tblSalesLineItems.qty) AS TotReturns FROM tblSalesLineItems INNER JOIN" & _
                              " tblSales ON tblSalesLineItems.sale_id = tblSales.sale_id AND tblSalesLineItems.shop_id = tblSales.shop_id WHERE (tblSalesLineItems.is_return_item <> 0) "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(dtFrom, "yyyy-MM-dd") & "' AND '" & Format(dtTo, "yyyy-MM-dd") & "')"
            End If

            strSQL = strSQL & " GROUP BY tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id) TotReturns "
            strSQL = strSQL & " ON tblShopProductInventory.Product_Item_ID = TotReturns.Product_Item_ID AND tblShopProductInventory.shop_id = TotReturns.shop_id LEFT OUTER JOIN "
            strSQL = strSQL & " (SELECT tblStrItems.Product_Item_ID, tblStrs.receive_shop_id, SUM(tblStrItems.receive_quantity) AS StrReceivedQty" & _
                              " FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id WHERE (tblStrs.receive_status = 'Received') "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (tblStrs.receive_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "')"
            End If
            strSQL = strSQL & " GROUP BY tblStrItems.Product_Item_ID, tblStrs.receive_shop_id) StrReceive ON  " & _
                                 " tblShopProductInventory.Product_Item_ID = StrReceive.Product_Item_ID AND tblShopProductInventory.shop_id = StrReceive.receive_shop_id " & _
                                 " ON  Production.shop_id = tblShopProductInventory.shop_id AND Production.Product_Item_ID = tblShopProductInventory.Product_Item_ID INNER JOIN " & _
                                 " tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id "
            strSQL = strSQL & " WHERE (tblShopProductInventory.Product_Item_ID IN (" & intProductItemID & ")) AND (tblShopProductInventory.shop_id In (" & intShopID & "))"
            count = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL)

            tran.Commit()

        Catch ex As Exception
            MsgBox(ex.Message)
            tran.Rollback()
        End Try

        cn.Close()
    End Sub

    ''' <summary>
    ''' Detail rows behind AdjustmentMinus: one row for each negative adjustment line of the pair,
    ''' with master transfer id and transfer number. The sign is tested per line, while the totals
    ''' test the summed group. Lines of -6 and +4 therefore give a detail row of -6 here but a total
    ''' of -2 in TotalStockOut.
    ''' </summary>
    Private Sub StockOut_AdjustmentMinus()

        Dim cn As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        Dim tran As SqlTransaction
        Dim count As Long
        cn.Open()
        tran = cn.BeginTransaction()
        Dim dtFrom, dtTo As Date
        Try
            dtFrom = dtpFromDate.Value.Date
            dtTo = dtpToDate.Value.Date

            strSQL = "    if exists(select * from sysobjects where name = 'StockOut_AdjustmentMinus' and xtype in ('U')) drop table StockOut_AdjustmentMinus"
            ' Unlike the totals, the product item is matched with = on the bare id, and the date,
            ' shop, sign and status tests are appended after it with AND.
            strSQL = strSQL & " SELECT tblStrItems.Product_Item_ID, " & _
                              " tblStrs.dispatch_shop_id, tblStrs.str_master_id AS MasterSTR, tblStrs.str_number, tblStrItemAdjustment.str_Shop_Adj AS AdjustmentMinus into StockOut_AdjustmentMinus  FROM tblStrItemAdjustment INNER JOIN " & _
                             " tblStrItems ON tblStrItemAdjustment.str_item_id = tblStrItems.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND " & _
                             " tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id WHERE tblStrItems.Product_Item_ID = " & _
                              intProductItemID
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (tblStrs.dispatch_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "')"
            End If
            strSQL = strSQL & " AND tblStrs.dispatch_shop_id = " & intShopID & " AND tblStrItemAdjustment.str_Shop_Adj < 0 AND tblStrs.dispatch_status = 'Inventory Adjusted'"

            count = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL)

            tran.Commit()

        Catch ex As Exception
            MsgBox(ex.Message)
            tran.Rollback()
        End Try

        cn.Close()
    End Sub

    ''' <summary>
    ''' Detail rows behind WastageMinus for the pair: every closed-check line where the system
    ''' quantity is above the counted one, each with its check_date.
    ''' </summary>
    Private Sub StockOut_WastageMinus() 'Don't delete
        Dim cn As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        Dim tran As SqlTransaction
        Dim count As Long
        cn.Open()
        tran = cn.BeginTransaction()
        Dim dtFrom, dtTo As Date
        Try
            dtFrom = dtpFromDate.Value.Date
            dtTo = dtpToDate.Value.Date

            strSQL = "    if exists(select * from sysobjects where name = 'StockOut_WastageMinus' and xtype in ('U')) drop table StockOut_WastageMinus"
            ' Wastage_code and Wastage_name are the constant text PhyInv Wastage, so every row is
            ' labelled alike. Qty is the negated shortfall of a single line, not a sum: system 10
            ' against physical 7 gives -3.
            strSQL = strSQL & " SELECT     tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id, " & _
                                    "'PhyInv Wastage' AS Wastage_code, 'PhyInv Wastage' AS Wastage_name, " & _
                                     "- (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity) AS Qty, tblPhysicalInventoryChecks.check_date  into StockOut_WastageMinus" & _
                                    " FROM         tblPhysicalInventoryItems INNER JOIN " & _
                                    " tblPhysicalInventoryChecks ON tblPhysicalInventoryItems.pcheck_id = tblPhysicalInventoryChecks.pcheck_id AND tblPhysicalInventoryItems.shop_id = tblPhysicalInventoryChecks.shop_id " & _
                                   " WHERE     (tblPhysicalInventoryItems.Product_Item_ID = " & intProductItemID & ") AND (tblPhysicalInventoryChecks.shop_id =  " & intShopID & ") AND (tblPhysicalInventoryChecks.status = 'Close') AND " & _
                                                           "   (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity > 0)"
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (tblPhysicalInventoryChecks.check_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "')"
            End If

            count = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL)

            tran.Commit()

        Catch ex As Exception
            MsgBox(ex.Message)
            tran.Rollback()
        End Try

        cn.Close()
    End Sub

    ''' <summary>
    ''' Detail rows behind TotSales: one row per non-return sale line of the pair. The sale date is
    ''' Dated, the sale id is InvoiceNo and the line quantity is Sale_qty. Failures are reported
    ''' through ShowErrorMessage rather than MsgBox, then rolled back.
    ''' </summary>
    Private Sub StockOut_Sales()

        Dim cn As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        Dim tran As SqlTransaction
        Dim count As Long
        cn.Open()
        tran = cn.BeginTransaction()
        Dim dtFrom, dtTo As Date
        Try
            dtFrom = dtpFromDate.Value.Date
            dtTo = dtpToDate.Value.Date

            strSQL = "    if exists(select * from sysobjects where name = 'STockOut_Sales' and xtype in ('U')) drop table StockOut_Sales"
            ' Dated keeps the full date and time, while the range test below compares only the
            ' date text. Rows are ordered by sale date.
            strSQL = strSQL & " SELECT tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id, tblSales.sale_date AS Dated, " & _
                              "tblSalesLineItems.sale_id AS InvoiceNo, tblSalesLineItems.qty AS Sale_qty into StockOut_Sales " & _
                              " FROM tblSalesLineItems INNER JOIN tblSales ON tblSalesLineItems.sale_id = tblSales.sale_id AND tblSalesLineItems.shop_id = tblSales.shop_id WHERE" & _
                             " tblSalesLineItems.is_return_item = 0 AND tblSalesLineItems.Product_Item_ID = " & intProductItemID
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(dtFrom, "yyyy-MM-dd") & "' AND '" & Format(dtTo, "yyyy-MM-dd") & "') "
            End If
            strSQL = strSQL & " AND tblSalesLineItems.shop_id = " & intShopID & " ORDER BY tblSales.sale_date"

            count = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL)

            tran.Commit()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
            tran.Rollback()
        End Try

        cn.Close()
    End Sub

    ''' <summary>
    ''' Detail rows behind StrDispatched for the pair: one row per transfer line sent from intShopID
    ''' in any of the three dispatched statuses, with dispatch date, master and transfer numbers,
    ''' and str_status. net_dispatch_qty appears twice, as StrDispatchedQty and
    ''' OrigionalDispatchedQty.
    ''' </summary>
    Private Sub StockOut_StrDispatched()

        Dim cn As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        Dim tran As SqlTransaction
        Dim count As Long
        cn.Open()
        tran = cn.BeginTransaction()
        Dim dtFrom, dtTo As Date
        Try
            dtFrom = dtpFromDate.Value.Date
            dtTo = dtpToDate.Value.Date

            strSQL = "    if exists(select * from sysobjects where name = 'StockOut_StrDispatched' and xtype in ('U')) drop table StockOut_StrDispatched"
            strSQL = strSQL & " SELECT tblStrItems.Product_Item_ID,  tblStrs.dispatch_shop_id, " & _
                               " tblStrs.dispatch_date, tblStrs.str_master_id AS MasterStr, tblStrs.str_number, " & _
                                " tblStrItems.net_dispatch_qty AS StrDispatchedQty, " & _
                               " tblStrs.str_status, tblStrItems.net_dispatch_qty AS OrigionalDispatchedQty" & _
                               " into StockOut_StrDispatched FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id " & _
                               "WHERE tblStrItems.Product_Item_ID = " & intProductItemID
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (tblStrs.dispatch_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "') "
            End If
            ' The shop filter is on dispatch_shop_id, so these are transfers out of the shop, and
            ' the status list matches the one in the totals. Rows are ordered by dispatch date,
            ' master id and transfer number.
            strSQL = strSQL & " AND tblStrs.dispatch_shop_id = " & intShopID & " AND (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Adjusted' OR tblStrs.dispatch_status = 'Inventory Update') ORDER BY tblStrs.dispatch_date, tblStrs.str_master_id, tblStrs.str_number"
            'NOTE: Added net_dispatch_qty as StrDispatchedQty in query above to avoid message for StrDispatchedQty not found in stock out report
            count = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL)

            tran.Commit()

        Catch ex As Exception
            MsgBox(ex.Message)
            tran.Rollback()
        End Try

        cn.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds TotalStockIn with StockIn = Production + StrReceivedQty - TotReturns + WastagePlus
    ''' + AdjustmentPlus for the pair. Production 20, received 30, returns 0, WastagePlus 3 and no
    ''' adjustments give 53.
    ''' </summary>
    Private Sub TotalStockIn()
        Dim cn As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        Dim tran As SqlTransaction
        Dim count As Long
        cn.Open()
        tran = cn.BeginTransaction()
        Dim dtFrom, dtTo As DateTime

        Try
            dtFrom = dtpFromDate.Value.Date
            dtTo = dtpToDate.Value.Date

            strSQL = "    if exists(select * from sysobjects where name = 'TotalStockIn' and xtype in ('U')) drop table TotalStockIn"
            strSQL = strSQL & " SELECT tblShopProductInventory.Product_Item_ID , ISNULL(Production.Production, 0) + ISNULL(StrReceive.StrReceivedQty, 0) - ISNULL(TotReturns.TotReturns, 0) + ISNULL(WastagePlus.WastagePlus, 0) + ISNULL(AdjustmentPlus.AdjustmentPlus, 0) AS StockIn"
            strSQL = strSQL & " into TotalStockIn " & " FROM (SELECT Product_Item_ID, shop_id, SUM(transfer_quantity) AS Production " & _
                              " FROM tblProductionInventory "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " WHERE (transaction_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "') "
            End If
            strSQL = strSQL & " GROUP BY Product_Item_ID, shop_id) Production RIGHT OUTER JOIN  " & _
                           " tblDefCombinitions INNER JOIN tblProductItem ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID " & _
                           " INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id  " & _
                           " INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefShops INNER JOIN  " & _
                           " tblShopProductInventory ON tblDefShops.shop_id = tblShopProductInventory.shop_id ON  " & _
                           " tblProductItem.Product_Item_ID = tblShopProductInventory.Product_Item_ID LEFT OUTER JOIN "

            strSQL = strSQL & " (SELECT tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id, SUM(tblStrItems.net_dispatch_qty) AS StrDispatchedQty" & _
                              " FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id  "
            '---- if checkbox is checked----
            If chkApplyDate.Checked = True Then
            End If
            strSQL = strSQL & " WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (tblStrs.dispatch_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "') "
            End If
            strSQL = strSQL & " GROUP BY tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id) StrDispatched ON " & _
                          " tblShopProductInventory.shop_id = StrDispatched.dispatch_shop_id AND " & _
                          " tblShopProductInventory.Product_Item_ID = StrDispatched.Product_Item_ID LEFT OUTER JOIN " & _
                           "(SELECT     tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id, SUM(tblSalesLineItems.qty) AS TotSales " & _
                           " FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id" & _
                           " WHERE (tblSalesLineItems.is_return_item = 0) "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(dtFrom, "yyyy-MM-dd") & "' AND '" & Format(dtTo, "yyyy-MM-dd") & "') "
            End If
            ' WastageMinus is not joined here, and StockIn does not use it. StrDispatched,
            ' TotSales and AdjustmentMinus are joined but not selected; each is grouped per item
            ' and shop, so none of them adds rows.
            strSQL = strSQL & " GROUP BY tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id) TotSales " & _
                              " ON tblShopProductInventory.shop_id = TotSales.shop_id AND " & _
                              " tblShopProductInventory.Product_Item_ID = TotSales.Product_Item_ID  " & _
                               "  LEFT OUTER JOIN (SELECT tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id, SUM(tblStrItemAdjustment.str_Shop_Adj) AS AdjustmentMinus "
            strSQL = strSQL & " FROM tblStrItemAdjustment INNER JOIN tblStrItems ON tblStrItemAdjustment.str_item_id = tblStrItems.str_item_id " & _
                              " AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND " & _
                             " tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID INNER JOIN " & _
                             "  tblStrs ON tblStrItems.str_id = tblStrs.str_id WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (tblStrs.dispatch_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "') "
            End If
            strSQL = strSQL & " GROUP BY tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id HAVING SUM(tblStrItemAdjustment.str_Shop_Adj) < 0) AdjustmentMinus ON " & _
            " tblShopProductInventory.shop_id = AdjustmentMinus.dispatch_shop_id AND tblShopProductInventory.Product_Item_ID = AdjustmentMinus.Product_Item_ID" & _
            " LEFT OUTER JOIN (SELECT tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id, SUM(tblStrItemAdjustment.str_Shop_Adj) AS AdjustmentPlus "
            strSQL = strSQL & " FROM tblStrItemAdjustment INNER JOIN tblStrItems ON tblStrItemAdjustment.str_item_id = tblStrItems.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID " & _
                              "AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (tblStrs.dispatch_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "') "
            End If
            strSQL = strSQL & " GROUP BY tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id HAVING SUM(tblStrItemAdjustment.str_Shop_Adj) > 0) AdjustmentPlus ON " & _
            "tblShopProductInventory.Product_Item_ID = AdjustmentPlus.Product_Item_ID AND "
            strSQL = strSQL & " tblShopProductInventory.shop_id = AdjustmentPlus.dispatch_shop_id LEFT OUTER JOIN ("
            strSQL = strSQL & "  SELECT     tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id, " & _
                               "- SUM (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity) AS WastagePlus" & _
                               "   FROM         tblPhysicalInventoryItems INNER JOIN " & _
                               " tblPhysicalInventoryChecks ON tblPhysicalInventoryItems.pcheck_id = tblPhysicalInventoryChecks.pcheck_id AND tblPhysicalInventoryItems.shop_id = tblPhysicalInventoryChecks.shop_id" & _
                               "   Where (tblPhysicalInventoryChecks.status = 'Close') AND " & _
                              "                       (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity < 0)"
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & "  AND  (tblPhysicalInventoryChecks.check_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "')"
            End If
            strSQL = strSQL & "  Group by tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id"
            strSQL = strSQL & "  ) WastagePlus ON tblShopProductInventory.Product_Item_ID = WastagePlus.Product_Item_ID AND tblShopProductInventory.shop_id = WastagePlus.Shop_id LEFT OUTER JOIN" & _
                              " (SELECT tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id, SUM(tblSalesLineItems.qty) AS TotReturns FROM tblSalesLineItems INNER JOIN" & _
                              " tblSales ON tblSalesLineItems.sale_id = tblSales.sale_id AND tblSalesLineItems.shop_id = tblSales.shop_id WHERE (tblSalesLineItems.is_return_item <> 0) "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(dtFrom, "yyyy-MM-dd") & "' AND '" & Format(dtTo, "yyyy-MM-dd") & "')"
            End If

            strSQL = strSQL & " GROUP BY tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id) TotReturns "
            strSQL = strSQL & " ON tblShopProductInventory.Product_Item_ID = TotReturns.Product_Item_ID AND tblShopProductInventory.shop_id = TotReturns.shop_id LEFT OUTER JOIN "
            strSQL = strSQL & " (SELECT tblStrItems.Product_Item_ID, tblStrs.receive_shop_id, SUM(tblStrItems.receive_quantity) AS StrReceivedQty" & _
                              " FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id WHERE (tblStrs.receive_status = 'Received') "
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (tblStrs.receive_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "')"
            End If
            strSQL = strSQL & " GROUP BY tblStrItems.Product_Item_ID, tblStrs.receive_shop_id) StrReceive ON  " & _
                                 " tblShopProductInventory.Product_Item_ID = StrReceive.Product_Item_ID AND tblShopProductInventory.shop_id = StrReceive.receive_shop_id " & _
                                 " ON  Production.shop_id = tblShopProductInventory.shop_id AND Production.Product_Item_ID = tblShopProductInventory.Product_Item_ID INNER JOIN " & _
                                 " tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id "

            strSQL = strSQL & " WHERE (tblShopProductInventory.Product_Item_ID IN (" & intProductItemID & ")) AND (tblShopProductInventory.shop_id In (" & intShopID & "))"

            count = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL)
            tran.Commit()

        Catch ex As Exception
            MsgBox(ex.Message)
            tran.Rollback()
        End Try

        cn.Close()
    End Sub

    ''' <summary>
    ''' Detail rows behind AdjustmentPlus: each positive adjustment line on transfers in Inventory
    ''' Adjusted status whose dispatch shop is intShopID. The sign is tested on each line, not on
    ''' the group sum, so lines of +6 and -4 give a detail row of 6, while the totals show an
    ''' AdjustmentPlus of 2.
    ''' </summary>
    Private Sub StockIn_AdjustmentPlus()

        Dim cn As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        Dim tran As SqlTransaction
        Dim count As Long
        cn.Open()
        tran = cn.BeginTransaction()
        Dim dtFrom, dtTo As Date

        Try

            dtFrom = dtpFromDate.Value.Date
            dtTo = dtpToDate.Value.Date

            strSQL = "    if exists(select * from sysobjects where name = 'StockIn_AdjustmentPlus' and xtype in ('U')) drop table StockIn_AdjustmentPlus"
            strSQL = strSQL & " SELECT tblStrItems.Product_Item_ID, " & _
                              " tblStrs.dispatch_shop_id, tblStrs.str_master_id AS MasterSTR, tblStrs.str_number, tblStrItemAdjustment.str_Shop_Adj AS AdjustmentPlus into StockIn_AdjustmentPlus  FROM tblStrItemAdjustment INNER JOIN " & _
                             " tblStrItems ON tblStrItemAdjustment.str_item_id = tblStrItems.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND " & _
                             " tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id WHERE tblStrItems.Product_Item_ID = " & _
                              intProductItemID
            ' The date range here is tested on receive_date, with pbDateFormat bounds.
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (tblStrs.receive_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "')"
            End If
            strSQL = strSQL & " AND tblStrs.dispatch_shop_id = " & intShopID & " AND tblStrItemAdjustment.str_Shop_Adj > 0 AND tblStrs.dispatch_status = 'Inventory Adjusted'"
            count = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL)

            tran.Commit()

        Catch ex As Exception
            MsgBox(ex.Message)
            tran.Rollback()
        End Try

        cn.Close()
    End Sub
    ''' <summary>
    ''' Detail rows behind WastagePlus: closed-check lines where the counted quantity is above the
    ''' system one. Each row holds the negated difference as WastagePlus, so system 7 against
    ''' physical 10 gives 3. Rows carry the same fixed code and name as the wastage-out table; the
    ''' table name and the sign tell them apart, and this column is named WastagePlus where that
    ''' table uses Qty.
    ''' </summary>
    Private Sub StockIn_WastagePlus()   'Don't delete this
        Dim cn As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        Dim tran As SqlTransaction
        Dim count As Long
        cn.Open()
        tran = cn.BeginTransaction()
        Dim dtFrom, dtTo As Date

        Try
            dtFrom = dtpFromDate.Value.Date
            dtTo = dtpToDate.Value.Date

            strSQL = "    if exists(select * from sysobjects where name = 'StockIn_WastagePlus' and xtype in ('U')) drop table StockIn_WastagePlus"
            strSQL = strSQL & " SELECT     tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id, " & _
                                   "'PhyInv Wastage' AS Wastage_code, 'PhyInv Wastage' AS Wastage_name, " & _
                                     "- (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity) AS WastagePlus, tblPhysicalInventoryChecks.check_date  into StockIn_WastagePlus" & _
                                    " FROM         tblPhysicalInventoryItems INNER JOIN " & _
                                    " tblPhysicalInventoryChecks ON tblPhysicalInventoryItems.pcheck_id = tblPhysicalInventoryChecks.pcheck_id AND tblPhysicalInventoryItems.shop_id = tblPhysicalInventoryChecks.shop_id " & _
                                   " WHERE     (tblPhysicalInventoryItems.Product_Item_ID = " & intProductItemID & ") AND (tblPhysicalInventoryChecks.shop_id =  " & intShopID & ") AND (tblPhysicalInventoryChecks.status = 'Close') AND " & _
                                                           "   (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity < 0)"
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (tblPhysicalInventoryChecks.check_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "')"
            End If

            count = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL)

            tran.Commit()

        Catch ex As Exception
            MsgBox(ex.Message)
            tran.Rollback()
        End Try

        cn.Close()
    End Sub

    ''' <summary>
    ''' Detail rows behind TotReturns: the return lines of the pair, with qty times -1 as
    ''' Return_qty. The totals subtract TotReturns from StockIn, so after this sign flip each line
    ''' shows the amount it moves StockIn by; a line stored as -2 shows 2. Rows are ordered by sale
    ''' date.
    ''' </summary>
    Private Sub StockIn_SaleReturn()

        Dim cn As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        Dim tran As SqlTransaction
        Dim count As Long
        cn.Open()
        tran = cn.BeginTransaction()
        Dim dtFrom, dtTo As Date
        Try
            dtFrom = dtpFromDate.Value.Date
            dtTo = dtpToDate.Value.Date

            strSQL = "    if exists(select * from sysobjects where name = 'StockIn_SaleReturn' and xtype in ('U')) drop table StockIn_SaleReturn"
            strSQL = strSQL & " SELECT tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id, tblSales.sale_date AS Dated, " & _
                              "tblSalesLineItems.sale_id AS InvoiceNo, tblSalesLineItems.qty * -1 AS Return_qty into StockIn_SaleReturn" & _
                              " FROM tblSalesLineItems INNER JOIN tblSales ON tblSalesLineItems.sale_id = tblSales.sale_id AND tblSalesLineItems.shop_id = tblSales.shop_id WHERE" & _
                             " tblSalesLineItems.is_return_item <> 0 AND tblSalesLineItems.Product_Item_ID = " & intProductItemID
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(dtFrom, "yyyy-MM-dd") & "' AND '" & Format(dtTo, "yyyy-MM-dd") & "')"
            End If
            strSQL = strSQL & " AND tblSalesLineItems.shop_id = " & intShopID & " ORDER BY tblSales.sale_date"
            count = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL)

            tran.Commit()

        Catch ex As Exception
            MsgBox(ex.Message)
            tran.Rollback()
        End Try

        cn.Close()
    End Sub

    ''' <summary>
    ''' Detail rows behind StrReceive: each transfer line in Received status with its receive date,
    ''' master and transfer numbers, received quantity and str_status.
    ''' </summary>
    Private Sub StockIn_StrReceived()

        Dim cn As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        Dim tran As SqlTransaction
        Dim count As Long
        cn.Open()
        tran = cn.BeginTransaction()
        Dim dtFrom, dtTo As Date
        Try
            dtFrom = dtpFromDate.Value.Date
            dtTo = dtpToDate.Value.Date

            strSQL = "    if exists(select * from sysobjects where name = 'StockIn_StrReceived' and xtype in ('U')) drop table StockIn_StrReceived"
            strSQL = strSQL & " SELECT tblStrItems.Product_Item_ID,  tblStrs.receive_shop_id, " & _
                               " tblStrs.receive_date, tblStrs.str_master_id AS MasterStr, tblStrs.str_number, " & _
                               " tblStrItems.receive_quantity AS StrReceivedQty, " & _
                               " tblStrs.str_status into StockIn_StrReceived" & _
                               " FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id " & _
                              " WHERE tblStrs.receive_status = 'Received' AND tblStrItems.Product_Item_ID = " & intProductItemID
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (tblStrs.receive_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "')"
            End If
            ' Matched on receive_shop_id, so these are transfers into the shop, the other side of
            ' StockOut_StrDispatched. Rows are ordered by receive date, master id and transfer
            ' number.
            strSQL = strSQL & " AND tblStrs.receive_shop_id = " & intShopID & " ORDER BY tblStrs.receive_date, tblStrs.str_master_id, tblStrs.str_number"
            count = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL)

            tran.Commit()
        Catch ex As Exception
            MsgBox(ex.Message)
            tran.Rollback()
        End Try

        cn.Close()
    End Sub

    ''' <summary>
    ''' Detail rows behind Production: every tblProductionInventory row of the pair with transaction
    ''' date, batch number, transferred quantity as Production, and comments, ordered by date and
    ''' batch. The rows land in the StockIn_Production table.
    ''' </summary>
    Private Function StockIn_Production() As DataTable
        Dim cn As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        Dim tran As SqlTransaction
        Dim count As Long
        cn.Open()
        tran = cn.BeginTransaction()
        Dim dtFrom, dtTo As Date

        Try
            dtFrom = dtpFromDate.Value.Date
            dtTo = dtpToDate.Value.Date

            strSQL = "    if exists(select * from sysobjects where name = 'StockIn_Production' and xtype in ('U')) drop table StockIn_Production"
            strSQL = strSQL & " SELECT Product_Item_ID, shop_id, transaction_date, " & _
                               " Batch_No, transfer_quantity AS Production, comments into StockIn_Production" & _
                               " FROM tblProductionInventory WHERE Product_Item_ID = " & intProductItemID
            If chkApplyDate.Checked = True Then
                strSQL = strSQL & " AND (transaction_date BETWEEN '" & Format(dtFrom, pbDateFormat) & "' AND '" & Format(dtTo, pbDateFormat) & "')"
            End If
            strSQL = strSQL & " AND shop_id = " & intShopID & " ORDER BY transaction_date, Batch_No"
            count = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL)

            tran.Commit()

        Catch ex As Exception
            MsgBox(ex.Message)
            tran.Rollback()
        End Try

        cn.Close()
    End Function

    ''' <summary>
    ''' Rebuilds ShopAndProducts with the descriptive fields of the chosen pair. These are shop code
    ''' and name, a BarCode, product name, size code, and the combination code twice, as
    ''' ProductCombinitinoCode and ColorCode. BarCode follows the same rule as ProductCode in
    ''' ShowResult. There is no date filter, so the table describes the pair whatever chkApplyDate
    ''' says.
    ''' </summary>
    Private Function funSetShopAndProducts() As Boolean
        Dim cn As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        Dim tran As SqlTransaction
        Dim count As Long
        cn.Open()
        tran = cn.BeginTransaction()
        Dim dtFrom, dtTo As DateTime

        Try
            dtFrom = dtpFromDate.Value.Date
            dtTo = dtpToDate.Value.Date
            funSetShopAndProducts = True
            strSQL = "    if exists(select * from sysobjects where name = 'ShopAndProducts' and xtype in ('U')) drop table ShopAndProducts"
            ' UCase here, like ToUpper in ShowResult, makes the setting test ignore case, so true
            ' and TRUE both choose the bare product number as BarCode.
            If UCase(GetSystemConfigurationValue("product_code_only")) = "TRUE" Then
                strSQL = strSQL & " SELECT tblShopProductInventory.Product_Item_ID, " & _
                                           "tblShopProductInventory.shop_id, tblDefShops.shop_code, tblDefShops.shop_name, tblDefProducts.Product_number As BarCode, " & _
                                           "tblDefProducts.item_name AS ProductName, tblDefSizes.field_code AS SizeCode, " & _
                                           "tblDefCombinitions.field_code AS ProductCombinitinoCode, tblDefCombinitions.field_code AS ColorCode " & _
                                           "into ShopAndProducts " & _
                                           "FROM tblDefShops INNER JOIN tblShopProductInventory ON tblDefShops.shop_id = tblShopProductInventory.shop_id " & _
                                           "INNER JOIN tblProductItem ON tblShopProductInventory.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " & _
                                           "tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " & _
                                           "tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " & _
                                           "tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id " & _
                                           " WHERE tblShopProductInventory.shop_id = " & intShopID & _
                                           " AND tblShopProductInventory.Product_Item_ID = " & intProductItemID & _
                                           " ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, " & _
                                           "tblDefSizes.sort_order, tblDefSizes.field_code, " & _
                                           " tblDefCombinitions.sort_order, tblDefCombinitions.field_code"
            Else
                ' Otherwise BarCode joins number, size and combination with hyphens, as in
                ' P10-M-RD. Both branches use the same join path and the same single-pair WHERE.
                strSQL = strSQL & "  SELECT tblShopProductInventory.Product_Item_ID, " & _
                                         "tblShopProductInventory.shop_id, tblDefShops.shop_code, tblDefShops.shop_name, tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code As BarCode, " & _
                                         "tblDefProducts.item_name AS ProductName, tblDefSizes.field_code AS SizeCode, " & _
                                         "tblDefCombinitions.field_code AS ProductCombinitinoCode, tblDefCombinitions.field_code AS ColorCode " & _
                                         "into ShopAndProducts " & _
                                         "FROM tblDefShops INNER JOIN tblShopProductInventory ON tblDefShops.shop_id = tblShopProductInventory.shop_id " & _
                                         "INNER JOIN tblProductItem ON tblShopProductInventory.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " & _
                                         "tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " & _
                                         "tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " & _
                                         "tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id " & _
                                         " WHERE tblShopProductInventory.shop_id = " & intShopID & _
                                         " AND tblShopProductInventory.Product_Item_ID = " & intProductItemID & _
                                         " ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, " & _
                                         "tblDefSizes.sort_order, tblDefSizes.field_code, " & _
                                         "tblDefCombinitions.sort_order, tblDefCombinitions.field_code"
            End If
            count = SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL)

            tran.Commit()

        Catch ex As Exception
            MsgBox(ex.Message)
            tran.Rollback()
        End Try

        cn.Close()
    End Function

    ''' <summary>
    ''' Sets up the form in a fixed order. The security list is read first, because ApplySecurity at
    ''' the end depends on it. The shop list is configured before SetConfigurationBaseSetting
    ''' selects its first entry. Errors anywhere in the sequence are shown and stop the rest of the
    ''' setup.
    ''' </summary>
    Private Sub frmSalePersonWiseSalesReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' GetFormSecurityControls supplies the control names the user may use; a key that is
            ' missing later turns print or export off.
            mobjControlList = GetFormSecurityControls(Me.Name)
            ctrlProductSelection.ConfigureControl()
            ' The From date starts one year before its initial value, so the default range spans a
            ' year ending at the To date.
            dtpFromDate.Value = dtpFromDate.Value.AddYears(-1)
            ' Called directly so the pickers' enabled state matches the checkbox's starting state;
            ' CheckedChanged fires only when the value changes.
            Call chkApplyDate_CheckedChanged(Me, Nothing)

            SetButtonImages()
            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ConfigureControl()
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.ShowResetAllButton = True

            ' The report template control receives the form, shop list, product control and both
            ' pickers before its ConfigureControl runs. Its SelectIndexChange event is handled at
            ' the end of this class.
            UiCtrlReportTemplate1.Form = Me
            UiCtrlReportTemplate1.ShopList = lstShopInfo
            UiCtrlReportTemplate1.Control = ctrlProductSelection
            UiCtrlReportTemplate1.StartDateTimePicker = dtpFromDate
            UiCtrlReportTemplate1.EndDateTimePicker = dtpToDate
            UiCtrlReportTemplate1.ConfigureControl()
            ' SetConfigurationBaseSetting must follow lstShopInfo.ConfigureControl, because it
            ' sets SelectedIndex 0 on that list. ApplySecurity runs last, with BROWSE.
            SetConfigurationBaseSetting()
            ApplySecurity(Utility.Utility.EnumDataMode.BROWSE)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub frmSalePersonWiseSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler closes the form for Exit and for every editing button. ApplySecurity keeps the
    ''' editing buttons disabled, so in practice only Exit reaches it.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnCancel.Click, btnDelete.Click, btnUpdate.Click, btnSave.Click, btnNew.Click
        Me.Close()
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click

    End Sub

    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Ctrl+X closes the form, but only while the Exit button is enabled. And works here on
            ' two Booleans and evaluates both sides.
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmSalePersonWiseSalesReport_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub

    ''' <summary>
    ''' A validation failure ends here, either silently or with the message IsValidate chose.
    ''' Anything ShowResult throws, database errors included, is shown here.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGenerateReport.Click
        Try
            If Not IsValidate() Then Exit Sub
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As System.Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        Try
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' When the date range is off, the pickers are disabled and every date predicate is skipped, so
    ''' the queries cover all recorded history.
    ''' </summary>
    Private Sub chkApplyDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkApplyDate.CheckedChanged
        dtpFromDate.Enabled = chkApplyDate.Checked
        dtpToDate.Enabled = chkApplyDate.Checked
    End Sub

    ''' <summary>
    ''' Print path: takes the shop and product item from the current grid row, and rebuilds every
    ''' summary and detail table for that pair. It then registers the report parameters and opens
    ''' ShopAuditingViewer with this form's title. Exceptions that escape the builders are not
    ''' caught here.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' A cell that holds Nothing converts to 0, so a current row without a product item id
        ' reaches the check below with 0.
        intShopID = grdAllRecords.GetRow.Cells(EnumGridDetail.Shop_id).Value
        intProductItemID = grdAllRecords.GetRow.Cells(EnumGridDetail.product_item_id).Value

        ' A product item of 0 stops here with a message, before any table is dropped or rebuilt.
        If intProductItemID = 0 Then
            ShowValidationMessage(GetMessageString("gMsgSelectPrdValidation"))
            Exit Sub
        End If
        ' The builders read only the source tables, never one another's output, so their order
        ' does not change the data; they simply all run before the viewer opens. A builder whose
        ' batch fails shows its message, and the sequence goes on.
        StockBalance()

        TotalStockOut()
        StockOut_AdjustmentMinus()
        StockOut_WastageMinus()
        StockOut_Sales()
        StockOut_StrDispatched()

        TotalStockIn()
        StockIn_AdjustmentPlus()
        StockIn_WastagePlus()
        StockIn_SaleReturn()
        StockIn_StrReceived()
        StockIn_Production()

        ' Runs after the builders, so the hashtable entry is added once the tables have been
        ' rebuilt. It also rebuilds ShopAndProducts, which funSetShopAndProducts below builds once
        ' more from the same pair.
        FunAddReportPramaters()
        Dim objfrm As ShopAuditingViewer = New ShopAuditingViewer
        funSetShopAndProducts()
        objfrm.Text = Me.Text
        objfrm.Show()

    End Sub

    ''' <summary>
    ''' Index 0 resets the criteria: the date range is turned off, To is set to the server's current
    ''' time and From to a year before it. Any other template restores the checkbox from tbl,
    ''' looking it up by the checkbox's control name.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                chkApplyDate.Checked = False
                ' Both picker values come from CBOCollectionDAL.GetServerDateTime, so the default
                ' range follows the server clock rather than the local one.
                dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.AddYears(-1)
                dtpToDate.Value = CBOCollectionDAL.GetServerDateTime
            Else
                ' Rows.Find needs tbl to have a primary key containing that name; a missing row
                ' gives Nothing, and the exception that follows is shown. Key_Values converts
                ' implicitly to Boolean. Setting Checked fires CheckedChanged, which enables or
                ' disables the pickers to match.
                chkApplyDate.Checked = tbl.Rows.Find(chkApplyDate.Name).Item("Key_Values")
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
