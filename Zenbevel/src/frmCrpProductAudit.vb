' Builds a product audit report screen. Generate checks that products are picked and runs one
' query giving each matching product item its production, packing-room stock, shop stock,
' in-transit, sales and wastage quantities. It binds that result to grdAllRecords, optionally
' merged with product attributes and grouped by them. Print takes the product item of the current
' grid row and rebuilds a set of work tables for it inside one transaction, keeping their totals
' in form fields. It then packs those totals, the report path and the print/export rights into the
' shared report table and opens the viewer; mobjControlList, loaded on form load, decides those
' rights.
Imports Janus.Windows.GridEX
Imports System.Data.SqlClient
Imports DAL
Imports Utility

''' <summary>
''' The form plugs into the shared form contract IGeneral and the report contract IReportsInterface.
''' Only SetButtonImages, ApplyGridSettings, SetNavigationButtons, ApplySecurity, IsValidate and
''' FunAddReportPramaters do real work. The other members have empty bodies, so the three Boolean
''' functions return False and FunAddReportCriteria returns Nothing, the defaults VB gives a
''' Function that never assigns its result.
''' </summary>
Public Class frmCrpProductAudit
    Implements IGeneral
    Implements IReportsInterface

#Region "Customer Counter Sales Grid"
    ''' <summary>
    ''' Column ordinals of grdAllRecords after RetrieveStructure on the ShowResult query. They
    ''' follow its SELECT list: Product_Item_ID, ProductCode, TotProduction, PackingShopInv,
    ''' RetailShopInv, In_Transit_A, NetSales, NetWastage. That is why the values are not in
    ''' declaration order. If the SELECT list is reordered without updating these numbers, captions
    ''' land on the wrong columns and Print reads the wrong cell as the item id.
    ''' </summary>
    Private Enum EnumGridDetail
        product_item_id = 0
        PorductCode = 1
        RetailShopInv = 4
        InTransit = 5
        PackingShopInv = 3
        TotalProduction = 2
        NetWastage = 7
        NetSales = 6
    End Enum
#End Region


#Region "Variable Used For Management Status"
    ''' <summary>
    ''' Holds the names of the controls this user may use on this form, loaded from
    ''' GetFormSecurityControls in the Load handler. A name that is absent reads back as Nothing,
    ''' which ApplySecurity and FunAddReportPramaters treat as no right. It must be filled before
    ''' either of them runs, or the indexer call fails on a null collection.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
#End Region

#Region "Error Code Defined Here"
    Private strQry As String = String.Empty

    ''' <summary>
    ''' Takes the print button image from the shared operation-bar image list by its key; a key the
    ''' list does not contain leaves the button without an image.
    ''' </summary>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        btnPrint.ImageList = gobjMyImageListForOperationBar
        btnPrint.ImageKey = "Print"
    End Sub

    ''' <summary>
    ''' No combo boxes are filled here; the product list is prepared by
    ''' ctrlProductSelection.ConfigureControl in the Load handler instead.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try

        Catch ex As Exception

            Throw (ex)

        End Try
    End Sub
    ''' <summary>
    ''' Records are not loaded through this IGeneral entry point; ShowResult fills the grid when
    ''' Generate is clicked.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
    End Sub


    ''' <summary>
    ''' Formats, totals, captions and groups the grid columns. ShowResult calls it only after
    ''' binding the new table and calling RetrieveStructure, so the columns it addresses by index
    ''' already exist. The fixed indexes 2 to 7 rely on the query columns keeping their positions
    ''' after any attribute merge. Errors are shown here rather than thrown, so a formatting failure
    ''' leaves the data visible but unformatted.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            ' The number of decimals comes from the global quantity rounding setting. With
            ' gintQtyRound = 0 the mask is "###,###,##0" and 1234.5 is shown as 1,235. With
            ' gintQtyRound = 2 the mask becomes "###,###,##0.00" and the same value shows as
            ' 1,234.50. The same mask is used for the cell and for its footer total.
            grdAllRecords.RootTable.Columns(5).FormatString = CType(IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintQtyRound)), String)
            grdAllRecords.RootTable.Columns(5).TotalFormatString = CType(IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintQtyRound)), String)

            ' Columns 2 to 7 are the six quantity columns (TotalProduction, PackingShopInv,
            ' RetailShopInv, InTransit, NetSales, NetWastage). Columns 0 and 1 hold the item id
            ' and the code text and get no numeric mask.
            grdAllRecords.RootTable.Columns(6).FormatString = CType(IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintQtyRound)), String)
            grdAllRecords.RootTable.Columns(6).TotalFormatString = CType(IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintQtyRound)), String)


            grdAllRecords.RootTable.Columns(7).FormatString = CType(IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintQtyRound)), String)
            grdAllRecords.RootTable.Columns(7).TotalFormatString = CType(IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintQtyRound)), String)

            grdAllRecords.RootTable.Columns(3).FormatString = CType(IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintQtyRound)), String)
            grdAllRecords.RootTable.Columns(3).TotalFormatString = CType(IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintQtyRound)), String)

            grdAllRecords.RootTable.Columns(2).FormatString = CType(IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintQtyRound)), String)
            grdAllRecords.RootTable.Columns(2).TotalFormatString = CType(IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintQtyRound)), String)


            grdAllRecords.RootTable.Columns(4).FormatString = CType(IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintQtyRound)), String)
            grdAllRecords.RootTable.Columns(4).TotalFormatString = CType(IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.gintQtyRound)), String)


            ' Summing the six quantity columns gives the footer totals across all listed items;
            ' the totals use the TotalFormatString masks set above.
            grdAllRecords.RootTable.Columns(5).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(6).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(7).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(3).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(2).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(4).AggregateFunction = AggregateFunction.Sum

            ' The id column is hidden but must stay in the grid: the Print handler reads the
            ' selected item from this cell through EnumGridDetail.product_item_id.
            grdAllRecords.RootTable.Columns(EnumGridDetail.product_item_id).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridDetail.product_item_id).Caption = "Product Code"

            ' These captions replace the raw SQL aliases that RetrieveStructure gives the columns.
            ' The ProductCode column keeps its alias as its caption.
            grdAllRecords.RootTable.Columns(EnumGridDetail.InTransit).Caption = "In Transit"
            grdAllRecords.RootTable.Columns(EnumGridDetail.NetSales).Caption = "Net Sales"

            grdAllRecords.RootTable.Columns(EnumGridDetail.NetWastage).Caption = "Looses"
            grdAllRecords.RootTable.Columns(EnumGridDetail.PackingShopInv).Caption = "Packing Rooms Inv"
            grdAllRecords.RootTable.Columns(EnumGridDetail.RetailShopInv).Caption = "Shops Inv"
            grdAllRecords.RootTable.Columns(EnumGridDetail.TotalProduction).Caption = "Purchase/Production"

            ' Runs after the hard-coded captions, so any caption it applies for this form and grid
            ' replaces the ones set just above.
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
            ' gstrSelectedAttribute is a comma-separated list of column names; ShowResult clears
            ' it when grouping is not requested. Each name becomes one group level in list order.
            ' For example, "A,B" groups first by column A and then by column B within it. Each
            ' named column is hidden while grouped so its value shows only in the group header.
            If Len(gstrSelectedAttribute) > 0 Then
                Dim objGroup As GridEXGroup
                Dim q() As String = gstrSelectedAttribute.Split(","c)
                With grdAllRecords.RootTable.Groups
                    ' Clearing first stops groups from a previous Generate from stacking under the
                    ' new ones.
                    .Clear()
                    For i As Integer = 0 To q.Length - 1
                        objGroup = New GridEXGroup(grdAllRecords.RootTable.Columns(q(i).ToString))
                        ' An empty prefix keeps each group header to the group value alone,
                        ' without the column caption in front of it.
                        objGroup.GroupPrefix = String.Empty
                        grdAllRecords.RootTable.Groups.Add(objGroup)
                        ' HideWhenGrouped together with Visible = False keeps the grouping column
                        ' out of the detail rows.
                        grdAllRecords.RootTable.Columns(q(i).ToString).HideWhenGrouped = InheritableBoolean.True
                        grdAllRecords.RootTable.Columns(q(i).ToString).Visible = False
                    Next
                End With
            Else
                ' With no attributes chosen, old grouping from an earlier run is removed so the
                ' new result is shown flat.
                grdAllRecords.RootTable.Groups.Clear()
            End If
        Catch ex As Exception
            ' Errors are reported here instead of being re-thrown. ShowResult still ends its
            ' progress bar after this call returns.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' There are no configuration-dependent settings to apply at load time; the product_code_only
    ''' setting is read in the queries themselves.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try

        Catch ex As Exception

            Throw (ex)

        End Try
    End Sub

    ''' <summary>
    ''' Start and AddNew disable the four record-navigation buttons and Display enables them; any
    ''' other mode leaves their state unchanged. Their shared click handler is empty, so enabling
    ''' them has no visible effect.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.Start Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.Display Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = EnumDataMode.AddNew Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception

            Throw (ex)

        End Try
    End Sub

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
    End Sub

    ''' <summary>
    ''' Puts the form into its only working state whatever Mode is passed: the save-type buttons are
    ''' switched off and navigation is set through the AddNew branch. The grid stays usable. Load
    ''' calls it last, after mobjControlList is filled.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' These five buttons share a click handler that closes the form, so disabling them
            ' leaves Exit as the only one of that group that can reach it.
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.AddNew)

            grdAllRecords.Enabled = True
            ' The grid-bar export and print buttons are disabled when the user's control list
            ' lacks btnExport or btnPrint. FunAddReportPramaters passes the same two checks to the
            ' viewer as text flags.
            If mobjControlList("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False
        Catch ex As Exception

            Throw (ex)

        End Try
    End Sub

    ''' <summary>
    ''' Generate is refused unless at least one entry is selected in the product selection list. On
    ''' failure it shows the required-value message, focuses the list and returns False so
    ''' btnGenerateReport_Click stops before running the query. Mode and Condition are not
    ''' consulted.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                Me.ctrlProductSelection.lstLineItems.ListItem.Focus()
                Return False
            End If
            Return True
        Catch ex As Exception

            Throw (ex)

        End Try
    End Function

    ''' <summary>
    ''' FillModel, Save, Update and Delete exist for IGeneral only; nothing here writes records
    ''' through them.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
    End Sub
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
    End Function
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
    End Function
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function
    ''' <summary>
    ''' Has no body, so it returns Nothing; the report criteria are not built by this form.
    ''' </summary>
    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria


    End Function
    ''' <summary>
    ''' Bundles everything the report viewer needs into one Hashtable and stores it in the shared
    ''' application table under Report_Pramaters. The totals it reads are set by
    ''' InsertDataInTempTables, so this must run after that method succeeds, which is the order used
    ''' by the Print handler. Calling it first would hand over the totals of the previously printed
    ''' item, or zeros.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Dim HshOutPut As New Hashtable

        ' Report file path relative to the application's report location; the viewer loads this
        ' report.
        HshOutPut.Add("ReportPath", "\Audit Reports\rptProductAudit.rpt")
        ' Key names are what the report side reads, so they must not change even where they differ
        ' from the field names. For example, TotDisp goes out as "TotalDisp" and TotLossesRetail
        ' as "TotLossesRetails".
        HshOutPut.Add("TotProduction", TotProduction)
        HshOutPut.Add("TotalDisp", TotDisp)
        HshOutPut.Add("TotRec", TotRec)
        HshOutPut.Add("TotLosses", TotLosses)
        HshOutPut.Add("TotDispRetail", TotDispRetail)
        HshOutPut.Add("TotRecRetail", TotRecRetail)
        HshOutPut.Add("TotLossesRetails", TotLossesRetail)
        HshOutPut.Add("NetSales", NetSales)
        HshOutPut.Add("InTransit", InTransit)
        ' StrLosses carries the packing-shop physical-inventory total from the TmpLossesPacking
        ' section, not the TmpLosses total, which goes out as TotLosses.
        HshOutPut.Add("STRLosses", StrLosses)
        ' Rights are passed as the strings "True" and "False", not Booleans, and follow the same
        ' presence test on mobjControlList that ApplySecurity uses.
        If mobjControlList("btnPrint") Is Nothing Then
            HshOutPut.Add("PrintRights", "False")
        Else
            HshOutPut.Add("PrintRights", "True")
        End If
        If mobjControlList("btnExport") Is Nothing Then
            HshOutPut.Add("ExportRights", "False")
        Else
            HshOutPut.Add("ExportRights", "True")
        End If

        ' The viewer opened afterwards by the Print handler receives its parameters through this
        ' shared entry.
        gObjMyAppHashTable.Add(Utility.EnumHashTableKeyConstants.Report_Pramaters, HshOutPut)

    End Sub
#End Region

    ''' <summary>
    ''' Form-level work tables filled by the per-shop query helpers below. Each helper replaces its
    ''' own table on every call. rsShopAndProducts is written by both StockIn_Production and
    ''' funSetShopAndProducts, so whichever runs last wins.
    ''' </summary>
    Dim rsShopAndProducts As New DataTable
    Dim rsStockIn_Production As New DataTable
    Dim rsStockIn As New DataTable
    Dim rsStockIn_StrReceived As New DataTable
    Dim rsStockIn_SaleReturns As New DataTable
    Dim rsStockIn_WastagePlus As New DataTable
    Dim rsStockIn_AdjustmentPlus As New DataTable
    Dim rsStockOut_StrDispatched As New DataTable
    Dim rsStockOut_Sales As New DataTable
    Dim rsStockOut_WastageMinus As New DataTable
    Dim rsStockOut_AdjustmentMinus As New DataTable
    Dim rsStockOut As New DataTable
    Dim rsStockBal As New DataTable
    ''' <summary>
    ''' Shared SQL buffer for the helper methods. ShowResult and InsertDataInTempTables declare
    ''' their own local strSQL, so they leave this field untouched.
    ''' </summary>
    Dim strSQL As String
    Dim strShopIDs As String = String.Empty
    ''' <summary>
    ''' intShopID and intProductItemID are concatenated into the helper queries as bare numbers.
    ''' Both must hold the wanted shop and item before a helper is called.
    ''' </summary>
    Dim intShopID As Integer
    Dim intProductItemID As Integer
    ''' <summary>
    ''' Format pattern giving a four-digit year, two-digit month and two-digit day separated by
    ''' hyphens. In ShowResult and InsertDataInTempTables the result is wrapped in quotes. It has
    ''' the same shape as LEFT(CONVERT(varchar, sale_date, 120), 10), so the sale-date range
    ''' compares text of equal form, and a sale made late on the to-date still falls inside the
    ''' range.
    ''' </summary>
    Dim pbDateFormat As String = "yyyy-MM-dd"
    ''' <summary>
    ''' Report totals set by InsertDataInTempTables and read by FunAddReportPramaters. They are
    ''' Integers, so a fractional sum is rounded when stored. For example, 12.5 becomes 12 and 13.5
    ''' becomes 14, because VB rounds halves to the even number.
    ''' </summary>
    Dim TotProduction As Integer = 0
    Dim TotDisp As Integer = 0
    ''' <summary>
    ''' Adjustment part of the packing-shop dispatch total, kept separately so it can be subtracted
    ''' from the raw dispatched quantity.
    ''' </summary>
    Dim TotDiff As Integer = 0
    Dim TotRec As Integer = 0
    Dim TotLosses As Integer = 0
    Dim StrLosses As Integer = 0
    Dim TotDispRetail As Integer = 0
    ''' <summary>
    ''' Adjustment part of the retail dispatch total; unlike TotDiff it is added to the dispatched
    ''' quantity.
    ''' </summary>
    Dim TotDispDiffRetail As Integer = 0
    Dim TotRecRetail As Integer = 0
    Dim TotLossesRetail As Integer = 0
    Dim NetSales As Integer = 0
    Dim InTransit As Integer = 0
    ''' <summary>
    ''' Runs the main audit query and shows it. The flow is: read the date range, optionally ask for
    ''' grouping attributes, build one SQL statement from seven derived tables, fetch it through
    ''' DALReports, and merge attributes if any were chosen. It then binds the grid and either
    ''' formats it or reports that nothing was found. Any exception ends the progress bar and goes
    ''' back to btnGenerateReport_Click, which shows it.
    ''' </summary>
    Private Sub ShowResult()
        Try
            ' This local shadows the form-level rsShopAndProducts, so the grid data never replaces
            ' the table used by the per-shop helpers.
            Dim rsShopAndProducts As DataTable

            Dim strSQL As String
            Dim StrQuery As String
            ' .Date drops the time of day from the pickers, so the range is built from whole days.
            Dim FromDate, ToDate As Date
            FromDate = dtpFromDate.Value.Date
            ToDate = dtpToDate.Value.Date

            strSQL = String.Empty


            ' DoEvents calls throughout let the form repaint and the progress bar update while the
            ' long string is built and the query runs on the UI thread.
            System.Windows.Forms.Application.DoEvents()
            Dim frmData As frmAttributeSelection

            ' With grouping requested, the attribute dialog is shown modally and whatever it
            ' leaves in gstrSelectedAttribute drives the merge and grouping below. Unchecked, the
            ' list is cleared so neither step runs.
            If chkProductGroup.Checked = True Then
                frmData = New frmAttributeSelection
                frmData.ShowInTaskbar = False
                ApplyStyleSheet(frmData, Me.Name, "Form")
                frmData.ShowDialog()
                frmData.Dispose()
            Else
                gstrSelectedAttribute = ""
            End If
            ' Every path out of this method, including the Catch, calls EndProgressBar, so the bar
            ' does not stay on screen after a failure.
            ShowProgressBar("", Me)
            System.Windows.Forms.Application.DoEvents()
            ' The setting is compared as-is here, while funSetShopAndProducts and
            ' InsertDataInTempTables upper-case it first, so only the exact text "TRUE" picks the
            ' short code in this query.
            If GetSystemConfigurationValue("product_code_only") = "TRUE" Then
                strSQL = " tblDefProducts.Product_number  "
            Else
                ' Long product code: product number, size code and combination code joined by
                ' hyphens. For example, P1, S2 and C3 give "P1-S2-C3".
                strSQL = " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code "
            End If
            System.Windows.Forms.Application.DoEvents()

            ' Derived table E sums production transfers per product item.
            ' ctrlProductSelection.WhereString is pasted into every subquery of this statement. It
            ' can therefore only name columns of tblProductItem, tblDefProducts and
            ' tblDefProductPrice, the tables all of them join. Every subquery also skips items
            ' whose Combinition_id is NULL.
            StrQuery = "SELECT     TOP 100 PERCENT A.Product_Item_ID, A.ProductCode, ISNULL(E.TotProduction, 0) AS TotProduction," & _
                 "ISNULL(D.PackingShopInv, 0) AS PackingShopInv, " & _
                 " ISNULL(B.RetailShopInv, 0) AS RetailShopInv, ISNULL(C.In_Transit_A, 0) AS In_Transit_A, ISNULL(F.NetSales, 0) AS NetSales, " & _
                 " ISNULL(G.NetWastage, 0) AS NetWastage " & _
                " FROM         (SELECT     tblProductItem.Product_Item_ID, SUM(tblProductionInventory.transfer_quantity) AS TotProduction" & _
                "   FROM          tblProductItem INNER JOIN tblProductionInventory ON tblProductItem.Product_Item_ID = tblProductionInventory.Product_Item_ID " & _
                " INNER JOIN dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " & _
                " INNER JOIN dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id" & _
                " WHERE      " & ctrlProductSelection.WhereString & " " & _
                " AND  tblProductItem.Combinition_id IS NOT NULL "
            ' The date range is applied to production (E), sales (F) and in-transit (C) only. Shop
            ' stock (B, D) is current stock and wastage (G) is not filtered by date.
            If chkApplyDate.Checked Then
                StrQuery += " AND (tblProductionInventory.transaction_date BETWEEN '" & Format(FromDate, pbDateFormat) & "' AND '" & Format(ToDate, pbDateFormat) & "')"
            End If
            System.Windows.Forms.Application.DoEvents()
            ' Derived table F sums sales line quantities per item, joined to tblSales on both
            ' sale_id and shop_id, since a sale is identified by the pair.
            StrQuery += " GROUP BY tblProductItem.Product_Item_ID) E RIGHT OUTER JOIN  " & _
                  "(SELECT     tblSalesLineItems.Product_Item_ID, SUM(tblSalesLineItems.qty) AS NetSales " & _
                  "   FROM          tblSalesLineItems INNER JOIN tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID " & _
                  " INNER JOIN tblSales ON tblSalesLineItems.sale_id = tblSales.sale_id AND tblSalesLineItems.shop_id = tblSales.shop_id " & _
                   " INNER JOIN dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id" & _
                  " INNER JOIN dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " & _
                  "WHERE      " & ctrlProductSelection.WhereString & " " & _
                  " AND  tblProductItem.Combinition_id IS NOT NULL "
            ' The sale date is cut to its date text so it can be compared with the quoted range
            ' values.
            If chkApplyDate.Checked Then
                StrQuery += " AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(FromDate, pbDateFormat) & "' AND '" & Format(ToDate, pbDateFormat) & "')"
            End If
            System.Windows.Forms.Application.DoEvents()
            ' Derived table C sums net dispatched quantities on transfers that are dispatched but
            ' still awaiting receipt, giving the in-transit column.
            StrQuery += " GROUP BY tblSalesLineItems.Product_Item_ID) F RIGHT OUTER JOIN " & _
                " (SELECT     tblStrItems.Product_Item_ID, SUM(tblStrItems.net_dispatch_qty) AS In_Transit_A " & _
                " FROM          tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id INNER JOIN tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID" & _
                "  INNER JOIN dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " & _
                " INNER JOIN dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id" & _
                " WHERE      " & ctrlProductSelection.WhereString & " " & _
                " AND tblProductItem.Combinition_id IS NOT NULL AND  tblStrs.receive_status = 'Awaited' AND tblStrs.dispatch_status = 'Dispatched' "
            ' The in-transit range uses the transfer's issue_date, not its dispatch_date.
            If chkApplyDate.Checked Then
                StrQuery += " AND (tblStrs.issue_date BETWEEN '" & Format(FromDate, pbDateFormat) & "' AND '" & Format(ToDate, pbDateFormat) & "')"
            End If
            System.Windows.Forms.Application.DoEvents()
            ' Derived table A lists each item matching the selection with its display code. The
            ' others hang off it by outer joins: B sums stock in shops whose group is not 'Packing
            ' Shop', D sums stock in 'Packing Shop' shops, and G sums shop wastage. Every item in
            ' A yields a row even with no activity, and missing sums become 0 through the ISNULL
            ' calls in the outer SELECT. Rows are sorted by item id.
            StrQuery += " GROUP BY tblStrItems.Product_Item_ID) C RIGHT OUTER JOIN " & _
               "(SELECT     " & strSQL & "  AS ProductCode," & _
               " tblProductItem.Product_Item_Id " & _
                  "FROM          tblDefProducts LEFT OUTER JOIN tblDefCombinitions INNER JOIN " & _
                  "   tblDefSizes INNER JOIN tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID ON " & _
                  "tblDefCombinitions.Combinition_id = tblProductItem.Combinition_ID ON " & _
                  "tblDefProducts.product_id = tblProductItem.Product_ID  INNER JOIN dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id WHERE      " & ctrlProductSelection.WhereString & "  AND  tblProductItem.Combinition_id IS NOT NULL) A LEFT OUTER JOIN" & _
               "(SELECT     tblProductItem.Product_Item_ID, SUM(tblShopProductInventory.quantity) AS RetailShopInv " & _
               " FROM          tblDefShopGroups INNER JOIN tblDefShops ON tblDefShopGroups.shop_group_id = tblDefShops.shop_group_id " & _
               "INNER JOIN tblShopProductInventory ON tblDefShops.shop_id = tblShopProductInventory.shop_id " & _
               "INNER JOIN tblProductItem ON tblShopProductInventory.Product_Item_ID = tblProductItem.Product_Item_ID  " & _
                 " INNER JOIN dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id" & _
                  " INNER JOIN dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id WHERE      " & ctrlProductSelection.WhereString & " AND  tblProductItem.Combinition_id IS NOT NULL AND tblDefShopGroups.field_name <> 'Packing Shop' GROUP BY tblProductItem.Product_Item_ID) B ON " & _
                  " A.Product_Item_ID = B.Product_Item_ID ON  C.Product_Item_ID = A.Product_Item_ID " & _
                  "LEFT OUTER JOIN (SELECT     tblProductItem.Product_Item_ID, SUM(tblShopProductInventory.quantity) AS PackingShopInv  " & _
                  " FROM          tblDefShopGroups INNER JOIN tblDefShops ON tblDefShopGroups.shop_group_id = tblDefShops.shop_group_id " & _
               "INNER JOIN tblShopProductInventory ON tblDefShops.shop_id = tblShopProductInventory.shop_id INNER JOIN tblProductItem ON " & _
                 "  tblShopProductInventory.Product_Item_ID = tblProductItem.Product_Item_ID  " & _
                "  INNER JOIN dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id" & _
                  " INNER JOIN dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id" & _
               " WHERE      " & ctrlProductSelection.WhereString & " AND  tblProductItem.Combinition_id IS NOT NULL AND tblDefShopGroups.field_name = 'Packing Shop' GROUP BY tblProductItem.Product_Item_ID) D " & _
                  " ON A.Product_Item_ID = D.Product_Item_ID ON " & _
                  " F.Product_Item_ID = A.Product_Item_ID LEFT OUTER JOIN (SELECT     tblProductItem.Product_Item_ID, SUM(tblShopWastage.Qty) AS NetWastage" & _
                  " FROM          tblProductItem INNER JOIN tblShopWastage ON tblProductItem.Product_Item_ID = tblShopWastage.Product_Item_ID  " & _
                   " INNER JOIN dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id" & _
                  " INNER JOIN dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id" & _
                  " WHERE      " & ctrlProductSelection.WhereString & " AND  tblProductItem.Combinition_id IS NOT NULL " & _
                  " GROUP BY tblProductItem.Product_Item_ID) G ON " & _
                   " A.Product_Item_ID = G.Product_Item_ID ON E.Product_Item_ID = A.Product_Item_ID ORDER BY A.Product_Item_ID"


            System.Windows.Forms.Application.DoEvents()

            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()


            ' DALReports is used once per query; its connection handling is inside the data layer.
            Dim obj As New DALReports

            rsShopAndProducts = obj.GetDataTable(StrQuery)
            ' Unbinding before the merge and rebinding afterwards makes RetrieveStructure rebuild
            ' the columns from the new table, not from the previous run.
            grdAllRecords.DataSource = Nothing
            ' The merge gets the result table, the key column Product_Item_ID and the chosen
            ' attribute names. It returns the table the grid is bound to, which supplies the
            ' columns the grouping in ApplyGridSettings refers to by name.
            If Len(gstrSelectedAttribute) > 0 Then
                rsShopAndProducts = MergeProductAttribute(rsShopAndProducts, "Product_Item_ID", gstrSelectedAttribute)
            End If

            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
            grdAllRecords.DataSource = rsShopAndProducts
            System.Windows.Forms.Application.DoEvents()
            ' RetrieveStructure creates one grid column per table column in table order;
            ' EnumGridDetail and the fixed indexes in ApplyGridSettings depend on that order.
            grdAllRecords.RetrieveStructure()


            ' With rows, the results tab is brought forward and the grid formatted. With none, the
            ' grid stays bound to the empty table without formatting and the user gets the
            ' no-records message.
            If grdAllRecords.RecordCount > 0 Then
                TabCategoryWiseSalesReport.SelectTab(TabPgResult)
                Me.Cursor = Cursors.Default
                System.Windows.Forms.Application.DoEvents()
                ApplyGridSettings()
                EndProgressBar(Me)

            Else
                EndProgressBar(Me)
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))

                Me.Cursor = Cursors.Default
                Exit Sub
            End If

        Catch ex As Exception
            ' The progress bar is closed before re-throwing, since the caller only shows the
            ' message.
            EndProgressBar(Me)
            Throw (ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fetches stock in and stock out for one product item in one shop into rsStockBal. It starts
    ''' from tblShopProductInventory joined to the item definitions and left-joins nine subtotals,
    ''' each grouped by item and shop so the joins add no extra rows. intProductItemID and intShopID
    ''' must be set first. When chkApplyDate is checked, each dated subquery gets a BETWEEN
    ''' condition built from the two pickers.
    ''' </summary>
    Private Sub StockBalance()
        Dim FromDate, ToDate As Date

        FromDate = dtpFromDate.Value.Date
        ToDate = dtpToDate.Value.Date
        Dim StrQuery As String

        ' StockIn = production + transfers received − returns + physical-count surplus + positive
        ' adjustments. StockOut = transfers dispatched + sales − physical-count shortage −
        ' negative adjustments. Shortage and negative adjustments arrive as negative sums, so
        ' subtracting them adds their size to StockOut.
        StrQuery = "SELECT tblShopProductInventory.Product_Item_ID , ISNULL(Production.Production, 0) + ISNULL(StrReceive.StrReceivedQty, 0) " & _
         "- ISNULL(TotReturns.TotReturns, 0) + ISNULL(WastagePlus.WastagePlus, 0) + ISNULL(AdjustmentPlus.AdjustmentPlus, 0) " & _
         "AS StockIn, ISNULL(StrDispatched.StrDispatchedQty, 0) + ISNULL(TotSales.TotSales, 0) " & _
         " - ISNULL(WastageMinus.WastageMinus, 0) - ISNULL(AdjustmentMinus.AdjustmentMinus, 0) AS StockOut"

        ' Production per item and shop. It sits on the left of a RIGHT OUTER JOIN, so shop stock
        ' rows without production stay in the result.
        StrQuery += " FROM (SELECT Product_Item_ID, shop_id, SUM(transfer_quantity) AS Production " & _
        "FROM tblProductionInventory "

        If chkApplyDate.Checked Then
            StrQuery += " WHERE (transaction_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ") "
        End If

        ' The base rows are shop inventory records joined to item, product, size and combination
        ' definitions. An item missing any of these definitions drops out through the inner joins.
        StrQuery += " GROUP BY Product_Item_ID, shop_id) Production RIGHT OUTER JOIN " & _
        "tblDefCombinitions INNER JOIN tblProductItem ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID " & _
        "INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN tblDefSizes ON " & _
        "tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefShops INNER JOIN tblShopProductInventory ON tblDefShops.shop_id " & _
        "= tblShopProductInventory.shop_id ON tblProductItem.Product_Item_ID = tblShopProductInventory.Product_Item_ID " & _
        "LEFT OUTER JOIN "

        StrQuery += " (SELECT tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id, SUM(tblStrItems.net_dispatch_qty) " & _
        "AS StrDispatchedQty FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id " & _
         " "

        ' Dispatch counts transfers in any of the three statuses 'Dispatched', 'Inventory Update'
        ' and 'Inventory Adjusted'.
        StrQuery += " WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') "

        If chkApplyDate.Checked Then
            StrQuery += " AND (tblStrs.dispatch_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ") "
        End If

        ' Sales exclude return lines (is_return_item = 0); returns are summed separately in
        ' TotReturns.
        StrQuery += " GROUP BY tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id) StrDispatched ON " & _
        " tblShopProductInventory.shop_id = StrDispatched.dispatch_shop_id AND tblShopProductInventory.Product_Item_ID " & _
        "= StrDispatched.Product_Item_ID LEFT OUTER JOIN " & _
        "(SELECT     tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id, SUM(tblSalesLineItems.qty) AS TotSales " & _
        "FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND " & _
        "tblSales.shop_id = tblSalesLineItems.shop_id WHERE (tblSalesLineItems.is_return_item = 0) "

        If chkApplyDate.Checked Then
            StrQuery += " AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ") "
        End If

        StrQuery += " GROUP BY tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id) TotSales " & _
        "ON tblShopProductInventory.shop_id = TotSales.shop_id AND " & _
        "tblShopProductInventory.Product_Item_ID = TotSales.Product_Item_ID LEFT OUTER JOIN ("


        ' Shortage from closed physical counts: only lines where the system quantity exceeds the
        ' counted one are taken, and the sum is negated. For example, system 10 and counted 7 give
        ' 3, stored as −3, which adds 3 to StockOut.
        StrQuery += " SELECT     tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id, " & _
                 " - SUM (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity) AS WastageMinus"
        StrQuery += " FROM         tblPhysicalInventoryItems INNER JOIN  tblPhysicalInventoryChecks ON " & _
               " tblPhysicalInventoryItems.pcheck_id = tblPhysicalInventoryChecks.pcheck_id AND tblPhysicalInventoryItems.shop_id = tblPhysicalInventoryChecks.shop_id"
        StrQuery += " Where (tblPhysicalInventoryChecks.status = 'Close') AND  " & _
                     "     (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity > 0)"

        If chkApplyDate.Checked Then

            StrQuery += " AND  (tblPhysicalInventoryChecks.check_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ")"

        End If

        StrQuery += "  Group by tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id"

        ' HAVING keeps only item and shop pairs whose adjustments sum below zero, so
        ' AdjustmentMinus is negative and AdjustmentPlus below is positive.
        StrQuery += " ) WastageMinus ON tblShopProductInventory.shop_id = WastageMinus.Shop_id AND " & _
        "tblShopProductInventory.Product_Item_ID = WastageMinus.Product_Item_ID LEFT OUTER JOIN " & _
        "(SELECT tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id, SUM(tblStrItemAdjustment.str_Shop_Adj) " & _
        "AS AdjustmentMinus "
        StrQuery += " FROM tblStrItemAdjustment INNER JOIN tblStrItems ON tblStrItemAdjustment.str_item_id " & _
        "= tblStrItems.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID" & _
        " INNER JOIN tblStrs ON tblStrItems.str_id " & _
        "= tblStrs.str_id WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') "

        If chkApplyDate.Checked Then
            StrQuery += " AND (tblStrs.dispatch_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ") "
        End If

        StrQuery += " GROUP BY tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id " & _
        "HAVING SUM(tblStrItemAdjustment.str_Shop_Adj) < 0) AdjustmentMinus ON " & _
        "tblShopProductInventory.shop_id = AdjustmentMinus.dispatch_shop_id AND " & _
        "tblShopProductInventory.Product_Item_ID = AdjustmentMinus.Product_Item_ID LEFT OUTER JOIN " & _
        "(SELECT tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id, SUM(tblStrItemAdjustment.str_Shop_Adj) " & _
        "AS AdjustmentPlus "

        StrQuery += " FROM tblStrItemAdjustment INNER JOIN tblStrItems ON tblStrItemAdjustment.str_item_id " & _
        "= tblStrItems.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID " & _
        "INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') "

        If chkApplyDate.Checked Then
            StrQuery += " AND (tblStrs.dispatch_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ") "
        End If

        ' Positive adjustment totals from 'Inventory Adjusted' transfers, matched on the
        ' dispatching shop.
        StrQuery += " GROUP BY tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id HAVING SUM(tblStrItemAdjustment.str_Shop_Adj) > 0) " & _
        "AdjustmentPlus ON tblShopProductInventory.Product_Item_ID = AdjustmentPlus.Product_Item_ID AND  " & _
       " tblShopProductInventory.shop_id = AdjustmentPlus.dispatch_shop_id LEFT OUTER JOIN" & _
       " ("

        ' Surplus from closed counts, where the counted quantity exceeds the system one. For
        ' example, system 5 and counted 8 give −3, negated to +3, which adds 3 to StockIn.
        StrQuery += "  SELECT     tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id, " & _
                                  " - SUM (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity) AS WastagePlus"
        StrQuery += "   FROM         tblPhysicalInventoryItems INNER JOIN  tblPhysicalInventoryChecks ON " & _
        "tblPhysicalInventoryItems.pcheck_id = tblPhysicalInventoryChecks.pcheck_id AND tblPhysicalInventoryItems.shop_id = tblPhysicalInventoryChecks.shop_id"
        StrQuery += "   Where (tblPhysicalInventoryChecks.status = 'Close') AND  " & _
                     "     (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity < 0)"
        If chkApplyDate.Checked Then

            StrQuery += "  AND  (tblPhysicalInventoryChecks.check_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ")"

        End If

        StrQuery += "  Group by tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id"

        ' Return lines (is_return_item not 0) summed per item and shop. StockIn subtracts this
        ' sum, so returns add to StockIn when their quantities are stored negative, the sign
        ' StockIn_SaleReturn flips.
        StrQuery += "  ) WastagePlus ON tblShopProductInventory.Product_Item_ID = WastagePlus.Product_Item_ID " & _
        "AND tblShopProductInventory.shop_id = WastagePlus.Shop_id LEFT OUTER JOIN " & _
        "(SELECT tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id, SUM(tblSalesLineItems.qty) " & _
        "AS TotReturns FROM tblSalesLineItems INNER JOIN tblSales ON tblSalesLineItems.sale_id = tblSales.sale_id" & _
        " AND tblSalesLineItems.shop_id = tblSales.shop_id WHERE (tblSalesLineItems.is_return_item <> 0) "

        If chkApplyDate.Checked Then
            StrQuery += " AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ")"

        End If

        StrQuery += " GROUP BY tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id) TotReturns "

        StrQuery += " ON tblShopProductInventory.Product_Item_ID = TotReturns.Product_Item_ID AND " & _
        "tblShopProductInventory.shop_id = TotReturns.shop_id LEFT OUTER JOIN "

        ' Received transfers count toward the receiving shop, with the date taken from
        ' receive_date.
        StrQuery += " (SELECT tblStrItems.Product_Item_ID, tblStrs.receive_shop_id, SUM(tblStrItems.receive_quantity) " & _
        "AS StrReceivedQty FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id " & _
        "WHERE (tblStrs.receive_status = 'Received') "

        If chkApplyDate.Checked Then
            StrQuery += " AND (tblStrs.receive_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ")"
        End If

        ' Closes the RIGHT OUTER JOIN with Production on shop and item. The inner join to
        ' tblDefLineItems drops items whose product has no matching line item.
        StrQuery += " GROUP BY tblStrItems.Product_Item_ID, tblStrs.receive_shop_id) StrReceive ON " & _
        " tblShopProductInventory.Product_Item_ID = StrReceive.Product_Item_ID AND " & _
        "tblShopProductInventory.shop_id = StrReceive.receive_shop_id ON " & _
        " Production.shop_id = tblShopProductInventory.shop_id AND Production.Product_Item_ID = tblShopProductInventory.Product_Item_ID INNER JOIN tblDefLineItems " & _
                "ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id "

        ' IN lists hold a single value here, the current item and shop.
        StrQuery += " WHERE (tblShopProductInventory.Product_Item_ID IN (" & intProductItemID & ")) AND (tblShopProductInventory.shop_id In (" & intShopID & "))"

        Dim obj As New DAL.DALReports
        ' The result replaces rsStockBal; with no inventory record for the pair the table is
        ' empty.
        rsStockBal = obj.GetDataTable(StrQuery)
    End Sub

    ''' <summary>
    ''' Same join skeleton as StockBalance but returns only the StockOut column, into rsStockOut. It
    ''' builds its text in the shared strSQL field, so it overwrites whatever SQL another helper
    ''' left there.
    ''' </summary>
    Private Sub TotalStockOut()
        Dim FromDate, ToDate As Date

        FromDate = dtpFromDate.Value.Date
        ToDate = dtpToDate.Value.Date


        ' StockOut uses the same signs as StockBalance: dispatches plus sales, with shortage and
        ' negative adjustments subtracted as negative numbers.
        strSQL = "SELECT tblShopProductInventory.Product_Item_ID , ISNULL(StrDispatched.StrDispatchedQty, 0) + ISNULL(TotSales.TotSales, 0) " & _
         " - ISNULL(WastageMinus.WastageMinus, 0) - ISNULL(AdjustmentMinus.AdjustmentMinus, 0) AS StockOut"

        strSQL += " FROM (SELECT Product_Item_ID, shop_id, SUM(transfer_quantity) AS Production " & _
        "FROM tblProductionInventory "

        If chkApplyDate.Checked Then
            strSQL += " WHERE (transaction_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ") "
        End If

        strSQL += " GROUP BY Product_Item_ID, shop_id) Production RIGHT OUTER JOIN " & _
        "tblDefCombinitions INNER JOIN tblProductItem ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID " & _
        "INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN tblDefSizes ON " & _
        "tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefShops INNER JOIN tblShopProductInventory ON tblDefShops.shop_id " & _
        "= tblShopProductInventory.shop_id ON tblProductItem.Product_Item_ID = tblShopProductInventory.Product_Item_ID " & _
        "LEFT OUTER JOIN "

        strSQL += " (SELECT tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id, SUM(tblStrItems.net_dispatch_qty ) " & _
        "AS StrDispatchedQty FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id " & _
         " "

        strSQL += " WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') "

        If chkApplyDate.Checked Then
            strSQL += " AND (tblStrs.dispatch_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ") "
        End If

        strSQL += " GROUP BY tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id) StrDispatched ON " & _
        " tblShopProductInventory.shop_id = StrDispatched.dispatch_shop_id AND tblShopProductInventory.Product_Item_ID " & _
        "= StrDispatched.Product_Item_ID LEFT OUTER JOIN " & _
        "(SELECT     tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id, SUM(tblSalesLineItems.qty) AS TotSales " & _
        "FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND " & _
        "tblSales.shop_id = tblSalesLineItems.shop_id WHERE (tblSalesLineItems.is_return_item = 0) "

        If chkApplyDate.Checked Then
            strSQL += " AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ") "
        End If

        strSQL += " GROUP BY tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id) TotSales " & _
        "ON tblShopProductInventory.shop_id = TotSales.shop_id AND " & _
        "tblShopProductInventory.Product_Item_ID = TotSales.Product_Item_ID LEFT OUTER JOIN (  "

        strSQL += " SELECT     tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id, " & _
                 " - SUM (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity) AS WastageMinus"
        strSQL += " FROM         tblPhysicalInventoryItems INNER JOIN  tblPhysicalInventoryChecks ON " & _
               " tblPhysicalInventoryItems.pcheck_id = tblPhysicalInventoryChecks.pcheck_id AND tblPhysicalInventoryItems.shop_id = tblPhysicalInventoryChecks.shop_id"
        strSQL += " Where (tblPhysicalInventoryChecks.status = 'Close') AND  " & _
                     "     (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity > 0)"

        If chkApplyDate.Checked Then

            strSQL += " AND  (tblPhysicalInventoryChecks.check_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ")"

        End If

        strSQL += "  Group by tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id"

        strSQL += " ) WastageMinus ON tblShopProductInventory.shop_id = WastageMinus.Shop_id AND " & _
               "tblShopProductInventory.Product_Item_ID = WastageMinus.Product_Item_ID LEFT OUTER JOIN " & _
               "(SELECT tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id, SUM(tblStrItemAdjustment.str_Shop_Adj) " & _
               "AS AdjustmentMinus "
        strSQL += " FROM tblStrItemAdjustment INNER JOIN tblStrItems ON tblStrItemAdjustment.str_item_id " & _
        "= tblStrItems.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID" & _
        " INNER JOIN tblStrs ON tblStrItems.str_id " & _
        "= tblStrs.str_id WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') "

        If chkApplyDate.Checked Then
            strSQL += " AND (tblStrs.dispatch_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ") "
        End If

        strSQL += " GROUP BY tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id " & _
        "HAVING SUM(tblStrItemAdjustment.str_Shop_Adj) < 0) AdjustmentMinus ON " & _
        "tblShopProductInventory.shop_id = AdjustmentMinus.dispatch_shop_id AND " & _
        "tblShopProductInventory.Product_Item_ID = AdjustmentMinus.Product_Item_ID LEFT OUTER JOIN " & _
        "(SELECT tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id, SUM(tblStrItemAdjustment.str_Shop_Adj) " & _
        "AS AdjustmentPlus "

        strSQL += " FROM tblStrItemAdjustment INNER JOIN tblStrItems ON tblStrItemAdjustment.str_item_id " & _
        "= tblStrItems.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID " & _
        "INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') "

        If chkApplyDate.Checked Then
            strSQL += " AND (tblStrs.dispatch_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ") "
        End If

        strSQL += " GROUP BY tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id HAVING SUM(tblStrItemAdjustment.str_Shop_Adj) > 0) " & _
        "AdjustmentPlus ON tblShopProductInventory.Product_Item_ID = AdjustmentPlus.Product_Item_ID AND  " & _
       " tblShopProductInventory.shop_id = AdjustmentPlus.dispatch_shop_id LEFT OUTER JOIN   "


        strSQL += " (SELECT tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id, SUM(tblSalesLineItems.qty) " & _
        "AS TotReturns FROM tblSalesLineItems INNER JOIN tblSales ON tblSalesLineItems.sale_id = tblSales.sale_id" & _
        " AND tblSalesLineItems.shop_id = tblSales.shop_id WHERE (tblSalesLineItems.is_return_item <> 0) "

        If chkApplyDate.Checked Then
            strSQL += " AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ")"

        End If

        strSQL += " GROUP BY tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id) TotReturns "

        strSQL += " ON tblShopProductInventory.Product_Item_ID = TotReturns.Product_Item_ID AND " & _
        "tblShopProductInventory.shop_id = TotReturns.shop_id LEFT OUTER JOIN "

        strSQL += " (SELECT tblStrItems.Product_Item_ID, tblStrs.receive_shop_id, SUM(tblStrItems.receive_quantity) " & _
        "AS StrReceivedQty FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id " & _
        "WHERE (tblStrs.receive_status = 'Received') "

        If chkApplyDate.Checked Then
            strSQL += " AND (tblStrs.receive_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ")"
        End If

        strSQL += " GROUP BY tblStrItems.Product_Item_ID, tblStrs.receive_shop_id) StrReceive ON " & _
        " tblShopProductInventory.Product_Item_ID = StrReceive.Product_Item_ID AND " & _
        "tblShopProductInventory.shop_id = StrReceive.receive_shop_id ON " & _
        " Production.shop_id = tblShopProductInventory.shop_id AND Production.Product_Item_ID = tblShopProductInventory.Product_Item_ID INNER JOIN tblDefLineItems " & _
                "ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id "

        ' Limits the result to the current intProductItemID and intShopID, which must be set
        ' before the call.
        strSQL += " WHERE (tblShopProductInventory.Product_Item_ID IN (" & intProductItemID & ")) AND (tblShopProductInventory.shop_id In (" & intShopID & "))"

        Dim obj As New DAL.DALReports
        rsStockOut = obj.GetDataTable(strSQL)
    End Sub

    ''' <summary>
    ''' Lists each negative shop adjustment line for the item on transfers dispatched from the
    ''' current shop with status 'Inventory Adjusted', with master and transfer numbers, into
    ''' rsStockOut_AdjustmentMinus. The date range uses dispatch_date.
    ''' </summary>
    Private Sub StockOut_AdjustmentMinus()
        Dim FromDate, ToDate As Date

        FromDate = dtpFromDate.Value.Date
        ToDate = dtpToDate.Value.Date

        strSQL = "SELECT tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id, " & _
        "tblStrs.str_master_id AS MasterSTR, tblStrs.str_number, tblStrItemAdjustment.str_Shop_Adj AS AdjustmentMinus" & _
        " FROM tblStrItemAdjustment INNER JOIN tblStrItems ON tblStrItemAdjustment.str_item_id " & _
        "= tblStrItems.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID " & _
        "INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id WHERE " & _
        "tblStrItems.Product_Item_ID = " & intProductItemID

        If chkApplyDate.Checked Then
            strSQL += " AND (tblStrs.dispatch_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ")"
        End If

        ' The sign test keeps only negative adjustment lines; the matching positive lines are
        ' listed by StockIn_AdjustmentPlus.
        strSQL += " AND tblStrs.dispatch_shop_id = " & intShopID & _
        " AND tblStrItemAdjustment.str_Shop_Adj < 0 AND tblStrs.dispatch_status = 'Inventory Adjusted'"


        Dim obj As New DAL.DALReports
        rsStockOut_AdjustmentMinus = obj.GetDataTable(strSQL)
    End Sub

    ''' <summary>
    ''' Lists closed physical-count lines for the item and shop where the system quantity exceeds
    ''' the counted one, into rsStockOut_WastageMinus. The fixed code and name 'PhyInv Wastage'
    ''' label these rows, since they come from counts and not from a wastage entry.
    ''' </summary>
    Private Sub StockOut_WastageMinus()
        Dim FromDate, ToDate As Date

        FromDate = dtpFromDate.Value.Date
        ToDate = dtpToDate.Value.Date


        ' Qty is the negated difference, so a shortage of 3 shows as −3.
        strSQL = "SELECT     tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id, " & _
                 "'PhyInv Wastage' AS Wastage_code, " & _
                 "'PhyInv Wastage' AS Wastage_name, " & _
                 "- (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity) AS Qty, " & _
                 "tblPhysicalInventoryChecks.check_date  " & _
                 "FROM         tblPhysicalInventoryItems INNER JOIN  tblPhysicalInventoryChecks ON " & _
                 "tblPhysicalInventoryItems.pcheck_id = tblPhysicalInventoryChecks.pcheck_id AND tblPhysicalInventoryItems.shop_id = tblPhysicalInventoryChecks.shop_id  " & _
                 "WHERE     (tblPhysicalInventoryItems.Product_Item_ID = " & intProductItemID & ") AND (tblPhysicalInventoryChecks.shop_id =  " & intShopID & ") AND (tblPhysicalInventoryChecks.status = 'Close') AND  " & _
                 "     (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity > 0)"


        If chkApplyDate.Checked Then
            strSQL += " AND (tblPhysicalInventoryChecks.check_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ")"
        End If


        Dim obj As New DAL.DALReports
        rsStockOut_WastageMinus = obj.GetDataTable(strSQL)


    End Sub

    ''' <summary>
    ''' Lists each non-return sale line of the item in the current shop, with date and invoice
    ''' number, into rsStockOut_Sales, oldest first.
    ''' </summary>
    Private Sub StockOut_Sales()
        Dim FromDate, ToDate As Date

        FromDate = dtpFromDate.Value.Date
        ToDate = dtpToDate.Value.Date

        strSQL = "SELECT tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id, tblSales.sale_date AS Dated, " & _
        "tblSalesLineItems.sale_id AS InvoiceNo, tblSalesLineItems.qty AS Sale_qty" & _
        " FROM tblSalesLineItems INNER JOIN tblSales ON tblSalesLineItems.sale_id = tblSales.sale_id AND " & _
        "tblSalesLineItems.shop_id = tblSales.shop_id WHERE tblSalesLineItems.is_return_item = 0 AND tblSalesLineItems.Product_Item_ID = " & intProductItemID

        If chkApplyDate.Checked Then
            strSQL += " AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ") "
        End If

        ' The shop filter and ORDER BY are appended after the optional date condition, so they are
        ' added whether or not the range applies.
        strSQL += " AND tblSalesLineItems.shop_id = " & intShopID & " ORDER BY tblSales.sale_date"


        Dim obj As New DAL.DALReports
        rsStockOut_Sales = obj.GetDataTable(strSQL)
    End Sub

    ''' <summary>
    ''' Lists transfer lines of the item dispatched from the current shop in any of the three
    ''' dispatch statuses, into rsStockOut_StrDispatched. They are ordered by dispatch date, master
    ''' transfer and transfer number.
    ''' </summary>
    Private Sub StockOut_StrDispatched()
        Dim FromDate, ToDate As Date

        FromDate = dtpFromDate.Value.Date
        ToDate = dtpToDate.Value.Date

        ' Both the net dispatched quantity and the originally dispatched quantity are returned, so
        ' the two can be shown side by side.
        strSQL = "SELECT tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id, tblStrs.dispatch_date, " & _
        "tblStrs.str_master_id AS MasterStr, tblStrs.str_number, tblStrItems.net_dispatch_qty  AS StrDispatchedQty, " & _
        "tblStrs.str_status, tblStrItems.dispatch_quantity AS OrigionalDispatchedQty" & _
        " FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id WHERE" & _
        " tblStrItems.Product_Item_ID = " & intProductItemID

        If chkApplyDate.Checked Then
            strSQL += " AND (tblStrs.dispatch_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ") "
        End If

        strSQL += " AND tblStrs.dispatch_shop_id = " & intShopID & _
        " AND (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Adjusted' OR tblStrs.dispatch_status = 'Inventory Update') ORDER BY tblStrs.dispatch_date, tblStrs.str_master_id, tblStrs.str_number"

        Dim obj As New DAL.DALReports
        rsStockOut_StrDispatched = obj.GetDataTable(strSQL)
    End Sub

    ''' <summary>
    ''' Same join skeleton as StockBalance but returns only the StockIn column, into rsStockIn. It
    ''' still joins the dispatch, sales and negative-adjustment subtotals. Each is grouped on item
    ''' and shop, so these joins add no rows and feed no output column.
    ''' </summary>
    Private Sub TotalStockIn()
        Dim FromDate, ToDate As Date

        FromDate = dtpFromDate.Value.Date
        ToDate = dtpToDate.Value.Date
        Dim StrQuery As String


        ' StockIn adds production, receipts, surplus and positive adjustments, and subtracts
        ' returns.
        StrQuery = "SELECT tblShopProductInventory.Product_Item_ID , ISNULL(Production.Production, 0) + ISNULL(StrReceive.StrReceivedQty, 0) " & _
         "- ISNULL(TotReturns.TotReturns, 0) + ISNULL(WastagePlus.WastagePlus, 0) + ISNULL(AdjustmentPlus.AdjustmentPlus, 0) " & _
         "AS StockIn"

        StrQuery += " FROM (SELECT Product_Item_ID, shop_id, SUM(transfer_quantity) AS Production " & _
        "FROM tblProductionInventory "

        If chkApplyDate.Checked Then
            StrQuery += " WHERE (transaction_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ") "
        End If

        StrQuery += " GROUP BY Product_Item_ID, shop_id) Production RIGHT OUTER JOIN " & _
        "tblDefCombinitions INNER JOIN tblProductItem ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID " & _
        "INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN tblDefSizes ON " & _
        "tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefShops INNER JOIN tblShopProductInventory ON tblDefShops.shop_id " & _
        "= tblShopProductInventory.shop_id ON tblProductItem.Product_Item_ID = tblShopProductInventory.Product_Item_ID " & _
        "LEFT OUTER JOIN "

        StrQuery += " (SELECT tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id, SUM(tblStrItems.net_dispatch_qty) " & _
        "AS StrDispatchedQty FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id " & _
         " "

        StrQuery += " WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') "

        If chkApplyDate.Checked Then
            StrQuery += " AND (tblStrs.dispatch_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ") "
        End If

        StrQuery += " GROUP BY tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id) StrDispatched ON " & _
        " tblShopProductInventory.shop_id = StrDispatched.dispatch_shop_id AND tblShopProductInventory.Product_Item_ID " & _
        "= StrDispatched.Product_Item_ID LEFT OUTER JOIN " & _
        "(SELECT     tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id, SUM(tblSalesLineItems.qty) AS TotSales " & _
        "FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND " & _
        "tblSales.shop_id = tblSalesLineItems.shop_id WHERE (tblSalesLineItems.is_return_item = 0) "

        If chkApplyDate.Checked Then
            StrQuery += " AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ") "
        End If

        StrQuery += " GROUP BY tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id) TotSales " & _
        "ON tblShopProductInventory.shop_id = TotSales.shop_id AND " & _
        "tblShopProductInventory.Product_Item_ID = TotSales.Product_Item_ID " & _
       " "

        StrQuery += " LEFT OUTER JOIN (SELECT tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id, SUM(tblStrItemAdjustment.str_Shop_Adj) " & _
        "AS AdjustmentMinus "
        StrQuery += " FROM tblStrItemAdjustment INNER JOIN tblStrItems ON tblStrItemAdjustment.str_item_id " & _
        "= tblStrItems.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID" & _
        " INNER JOIN tblStrs ON tblStrItems.str_id " & _
        "= tblStrs.str_id WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') "

        If chkApplyDate.Checked Then
            StrQuery += " AND (tblStrs.dispatch_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ") "
        End If

        StrQuery += " GROUP BY tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id " & _
        "HAVING SUM(tblStrItemAdjustment.str_Shop_Adj) < 0) AdjustmentMinus ON " & _
        "tblShopProductInventory.shop_id = AdjustmentMinus.dispatch_shop_id AND " & _
        "tblShopProductInventory.Product_Item_ID = AdjustmentMinus.Product_Item_ID LEFT OUTER JOIN " & _
        "(SELECT tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id, SUM(tblStrItemAdjustment.str_Shop_Adj) " & _
        "AS AdjustmentPlus "

        StrQuery += " FROM tblStrItemAdjustment INNER JOIN tblStrItems ON tblStrItemAdjustment.str_item_id " & _
        "= tblStrItems.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID " & _
        "INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id WHERE (tblStrs.dispatch_status = 'Inventory Adjusted') "

        If chkApplyDate.Checked Then
            StrQuery += " AND (tblStrs.dispatch_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ") "
        End If

        StrQuery += " GROUP BY tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id HAVING SUM(tblStrItemAdjustment.str_Shop_Adj) > 0) " & _
        "AdjustmentPlus ON tblShopProductInventory.Product_Item_ID = AdjustmentPlus.Product_Item_ID AND  " & _
       " tblShopProductInventory.shop_id = AdjustmentPlus.dispatch_shop_id LEFT OUTER JOIN (  "

        StrQuery += "  SELECT     tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id, " & _
                                  " - SUM (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity) AS WastagePlus"
        StrQuery += "   FROM         tblPhysicalInventoryItems INNER JOIN  tblPhysicalInventoryChecks ON " & _
        "tblPhysicalInventoryItems.pcheck_id = tblPhysicalInventoryChecks.pcheck_id AND tblPhysicalInventoryItems.shop_id = tblPhysicalInventoryChecks.shop_id"
        StrQuery += "   Where (tblPhysicalInventoryChecks.status = 'Close') AND  " & _
                     "     (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity < 0)"
        If chkApplyDate.Checked Then

            StrQuery += "  AND  (tblPhysicalInventoryChecks.check_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ")"

        End If

        StrQuery += "  Group by tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id"
        StrQuery += "  ) WastagePlus ON tblShopProductInventory.Product_Item_ID = WastagePlus.Product_Item_ID " & _
        "AND tblShopProductInventory.shop_id = WastagePlus.Shop_id LEFT OUTER JOIN " & _
        "(SELECT tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id, SUM(tblSalesLineItems.qty) " & _
        "AS TotReturns FROM tblSalesLineItems INNER JOIN tblSales ON tblSalesLineItems.sale_id = tblSales.sale_id" & _
        " AND tblSalesLineItems.shop_id = tblSales.shop_id WHERE (tblSalesLineItems.is_return_item <> 0) "

        If chkApplyDate.Checked Then
            StrQuery += " AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ")"

        End If

        StrQuery += " GROUP BY tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id) TotReturns "

        StrQuery += " ON tblShopProductInventory.Product_Item_ID = TotReturns.Product_Item_ID AND " & _
        "tblShopProductInventory.shop_id = TotReturns.shop_id LEFT OUTER JOIN "

        StrQuery += " (SELECT tblStrItems.Product_Item_ID, tblStrs.receive_shop_id, SUM(tblStrItems.receive_quantity) " & _
        "AS StrReceivedQty FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id " & _
        "WHERE (tblStrs.receive_status = 'Received') "

        If chkApplyDate.Checked Then
            StrQuery += " AND (tblStrs.receive_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ")"
        End If

        StrQuery += " GROUP BY tblStrItems.Product_Item_ID, tblStrs.receive_shop_id) StrReceive ON " & _
        " tblShopProductInventory.Product_Item_ID = StrReceive.Product_Item_ID AND " & _
        "tblShopProductInventory.shop_id = StrReceive.receive_shop_id ON " & _
        " Production.shop_id = tblShopProductInventory.shop_id AND Production.Product_Item_ID = tblShopProductInventory.Product_Item_ID INNER JOIN tblDefLineItems " & _
                "ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id "

        ' The result is limited to the current item and shop set in the form fields.
        StrQuery += " WHERE (tblShopProductInventory.Product_Item_ID IN (" & intProductItemID & ")) AND (tblShopProductInventory.shop_id In (" & intShopID & "))"

        Dim obj As New DAL.DALReports
        rsStockIn = obj.GetDataTable(StrQuery)

    End Sub

    ''' <summary>
    ''' Lists each positive shop adjustment line for the item on 'Inventory Adjusted' transfers from
    ''' the current shop, into rsStockIn_AdjustmentPlus.
    ''' </summary>
    Private Sub StockIn_AdjustmentPlus()
        Dim FromDate, ToDate As Date

        FromDate = dtpFromDate.Value.Date
        ToDate = dtpToDate.Value.Date

        strSQL = "SELECT tblStrItems.Product_Item_ID, tblStrs.dispatch_shop_id, " & _
        "tblStrs.str_master_id AS MasterSTR, tblStrs.str_number, tblStrItemAdjustment.str_Shop_Adj AS AdjustmentPlus" & _
        " FROM tblStrItemAdjustment INNER JOIN tblStrItems ON tblStrItemAdjustment.str_item_id " & _
        "= tblStrItems.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID " & _
        "INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id WHERE " & _
        "tblStrItems.Product_Item_ID = " & intProductItemID

        ' This date range uses receive_date, while StockOut_AdjustmentMinus filters the same kind
        ' of lines by dispatch_date.
        If chkApplyDate.Checked Then
            strSQL += " AND (tblStrs.receive_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ")"
        End If

        strSQL += " AND tblStrs.dispatch_shop_id = " & intShopID & _
        " AND tblStrItemAdjustment.str_Shop_Adj > 0 AND tblStrs.dispatch_status = 'Inventory Adjusted'"


        Dim obj As New DAL.DALReports
        rsStockIn_AdjustmentPlus = obj.GetDataTable(strSQL)
    End Sub

    ''' <summary>
    ''' Lists closed physical-count lines for the item and shop where the counted quantity exceeds
    ''' the system one, into rsStockIn_WastagePlus.
    ''' </summary>
    Private Sub StockIn_WastagePlus()
        Dim FromDate, ToDate As Date

        FromDate = dtpFromDate.Value.Date
        ToDate = dtpToDate.Value.Date


        ' WastagePlus negates the negative difference. For example, system 4 and counted 6 give
        ' −2, listed as +2.
        strSQL = "SELECT     tblPhysicalInventoryItems.Product_Item_ID, tblPhysicalInventoryChecks.shop_id, " & _
                 "'PhyInv Wastage' AS Wastage_code, " & _
                 "'PhyInv Wastage' AS Wastage_name, " & _
                 "- (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity) AS WastagePlus, " & _
                 "tblPhysicalInventoryChecks.check_date  " & _
                 "FROM         tblPhysicalInventoryItems INNER JOIN  tblPhysicalInventoryChecks ON " & _
                 "tblPhysicalInventoryItems.pcheck_id = tblPhysicalInventoryChecks.pcheck_id AND tblPhysicalInventoryItems.shop_id = tblPhysicalInventoryChecks.shop_id  " & _
                 "WHERE     (tblPhysicalInventoryItems.Product_Item_ID = " & intProductItemID & ") AND (tblPhysicalInventoryChecks.shop_id =  " & intShopID & ") AND (tblPhysicalInventoryChecks.status = 'Close') AND  " & _
                 "     (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity < 0)"


        If chkApplyDate.Checked Then
            strSQL += " AND (tblPhysicalInventoryChecks.check_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ")"
        End If


        Dim obj As New DAL.DALReports
        rsStockIn_WastagePlus = obj.GetDataTable(strSQL)

    End Sub

    ''' <summary>
    ''' Lists return lines of the item in the current shop, oldest first, into
    ''' rsStockIn_SaleReturns.
    ''' </summary>
    Private Sub StockIn_SaleReturn()
        Dim FromDate, ToDate As Date

        FromDate = dtpFromDate.Value.Date
        ToDate = dtpToDate.Value.Date

        ' The quantity is multiplied by −1, so a return stored as −3 lists as 3.
        strSQL = "SELECT tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id, tblSales.sale_date AS Dated, " & _
        "tblSalesLineItems.sale_id AS InvoiceNo, tblSalesLineItems.qty * - 1 AS Return_qty" & _
        " FROM tblSalesLineItems INNER JOIN tblSales ON tblSalesLineItems.sale_id = tblSales.sale_id AND " & _
        "tblSalesLineItems.shop_id = tblSales.shop_id WHERE tblSalesLineItems.is_return_item <> 0 AND tblSalesLineItems.Product_Item_ID = " & intProductItemID

        If chkApplyDate.Checked Then
            strSQL += " AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ")"
        End If

        strSQL += " AND tblSalesLineItems.shop_id = " & intShopID & " ORDER BY tblSales.sale_date"


        Dim obj As New DAL.DALReports
        rsStockIn_SaleReturns = obj.GetDataTable(strSQL)
    End Sub

    ''' <summary>
    ''' Lists transfer lines of the item received into the current shop, into rsStockIn_StrReceived.
    ''' They are ordered by receive date, master transfer and transfer number.
    ''' </summary>
    Private Sub StockIn_StrReceived()
        Dim FromDate, ToDate As Date

        FromDate = dtpFromDate.Value.Date
        ToDate = dtpToDate.Value.Date

        strSQL = "SELECT tblStrItems.Product_Item_ID, tblStrs.receive_shop_id, tblStrs.receive_date, " & _
        "tblStrs.str_master_id AS MasterStr, tblStrs.str_number, tblStrItems.receive_quantity AS StrReceivedQty, " & _
        "tblStrs.str_status" & _
        " FROM tblStrItems INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id" & _
        " WHERE tblStrs.receive_status = 'Received' AND tblStrItems.Product_Item_ID = " & intProductItemID

        If chkApplyDate.Checked Then
            strSQL += " AND (tblStrs.receive_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ")"
        End If

        ' The receiving shop, not the dispatching one, is matched to intShopID here.
        strSQL += " AND tblStrs.receive_shop_id = " & intShopID & " ORDER BY tblStrs.receive_date, tblStrs.str_master_id, tblStrs.str_number"


        Dim obj As New DAL.DALReports
        rsStockIn_StrReceived = obj.GetDataTable(strSQL)
    End Sub

    ''' <summary>
    ''' Returns the production entries of the item in the current shop, by date and batch. The rows
    ''' are also left in the form-level rsShopAndProducts, replacing what funSetShopAndProducts
    ''' stored there.
    ''' </summary>
    Private Function StockIn_Production() As DataTable
        Dim FromDate, ToDate As Date

        FromDate = dtpFromDate.Value.Date
        ToDate = dtpToDate.Value.Date

        strSQL = "SELECT Product_Item_ID, shop_id, transaction_date, Batch_No, transfer_quantity AS Production, " & _
        "comments FROM tblProductionInventory WHERE Product_Item_ID = " & intProductItemID

        If chkApplyDate.Checked Then
            strSQL += " AND (transaction_date BETWEEN " & Format(FromDate, pbDateFormat) & " AND " & Format(ToDate, pbDateFormat) & ")"
        End If

        strSQL += " AND shop_id = " & intShopID & " ORDER BY transaction_date, Batch_No"

        Dim obj As New DAL.DALReports
        rsShopAndProducts = obj.GetDataTable(strSQL)
        Return rsShopAndProducts
    End Function

    ''' <summary>
    ''' Loads the header row for the current shop and item: shop code and name, bar code, product
    ''' name, size code and combination code, into rsShopAndProducts. The result is set to True at
    ''' the start and never changed, so it returns True unless the query throws, in which case the
    ''' exception reaches the caller.
    ''' </summary>
    Private Function funSetShopAndProducts() As Boolean
        Dim FromDate, ToDate As Date

        FromDate = dtpFromDate.Value.Date
        ToDate = dtpToDate.Value.Date
        funSetShopAndProducts = True


        ' The two branches differ only in how BarCode is built: the product number alone, or
        ' number-size-combination joined by hyphens.
        If UCase(GetSystemConfigurationValue("product_code_only")) = "TRUE" Then

            strSQL = "SELECT tblShopProductInventory.Product_Item_ID, tblShopProductInventory.shop_id, " & _
                         "tblDefShops.shop_code, tblDefShops.shop_name, tblDefProducts.Product_number As BarCode, " & _
                         "tblDefProducts.item_name AS ProductName, " & _
                         "tblDefSizes.field_code AS SizeCode, tblDefCombinitions.field_code AS ProductCombinitinoCode, " & _
                         "tblDefCombinitions.field_code AS ColorCode " & _
                         "FROM tblDefShops INNER JOIN tblShopProductInventory ON " & _
                         "tblDefShops.shop_id = tblShopProductInventory.shop_id " & _
                         "INNER JOIN tblProductItem ON tblShopProductInventory.Product_Item_ID = tblProductItem.Product_Item_ID " & _
                         "INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id " & _
                         "INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " & _
                         "INNER JOIN tblDefCombinitions ON " & _
                         "tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id  " & _
                         "WHERE tblShopProductInventory.shop_id = " & intShopID & _
                         " AND tblShopProductInventory.Product_Item_ID = " & intProductItemID & _
                         " ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefSizes.sort_order, tblDefSizes.field_code, tblDefCombinitions.sort_order, tblDefCombinitions.field_code"


        Else

            ' The combination code is selected twice, once as ProductCombinitinoCode and once as
            ' ColorCode, so readers of either column name get the same value.
            strSQL = "SELECT tblShopProductInventory.Product_Item_ID, tblShopProductInventory.shop_id, " & _
                         "tblDefShops.shop_code, tblDefShops.shop_name, " & _
                         "tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code As BarCode, " & _
                         "tblDefProducts.item_name AS ProductName, " & _
                         "tblDefSizes.field_code AS SizeCode, tblDefCombinitions.field_code AS ProductCombinitinoCode, " & _
                         "tblDefCombinitions.field_code AS ColorCode " & _
                         "FROM tblDefShops INNER JOIN tblShopProductInventory ON " & _
                         "tblDefShops.shop_id = tblShopProductInventory.shop_id " & _
                         "INNER JOIN tblProductItem ON tblShopProductInventory.Product_Item_ID = tblProductItem.Product_Item_ID " & _
                         "INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id " & _
                         "INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " & _
                         "INNER JOIN tblDefCombinitions ON " & _
                         "tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id  " & _
                         "WHERE tblShopProductInventory.shop_id = " & intShopID & _
                         " AND tblShopProductInventory.Product_Item_ID = " & intProductItemID & _
                         " ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefSizes.sort_order, tblDefSizes.field_code, tblDefCombinitions.sort_order, tblDefCombinitions.field_code"


        End If

        Dim obj As New DAL.DALReports
        rsShopAndProducts = obj.GetDataTable(strSQL)
    End Function

    ''' <summary>
    ''' Rebuilds the eight work tables that hold detail rows for the item in intProductItemID and
    ''' sets the matching totals. Everything runs in one transaction on one connection: if any step
    ''' fails, the transaction is rolled back and none of the tables is replaced. The tables are
    ''' left in place after commit.
    ''' </summary>
    Private Sub InsertDataInTempTables()
        ' These locals hold the single-row sums read back after each work table is created.
        Dim strSQL As String
        Dim rsTotProduction As DataRow
        Dim rsTotDispatch As DataRow
        Dim rsTotReceive As DataRow
        Dim rsTotLosses As DataRow
        Dim rsTotDispRetail As DataRow
        Dim rsTotReceiveRetail As DataRow
        Dim rsTotSales As DataRow
        Dim rsTotLossRetail As DataRow
        Dim rsTotIntransit As DataRow
        Dim rsTotLossPacking As DataRow
        Dim FromDate, ToDate As Date
        ' A dedicated connection carries the transaction; SQLHelper and DALReports are both handed
        ' Trans, so every statement below runs on it.
        Dim conn As New SqlConnection(SQLHelper.CON_STR)

        ' Open and BeginTransaction sit before the Try, so a failure here goes straight to the
        ' caller without the MsgBox or the Finally close.
        conn.Open()
        Dim Trans As SqlTransaction = conn.BeginTransaction

        Try
            FromDate = dtpFromDate.Value.Date
            ToDate = dtpToDate.Value.Date


            '----------------------
            ' Temp Prodcution Table
            '-------------------------

            strSQL = "    if exists(select * from sysobjects where name = " & _
"'TmpTotalProduction' and xtype in ('U')) drop table TmpTotalProduction "

            ' Each section sends one batch that drops the work table if it exists and recreates it
            ' with SELECT INTO. The product_code_only setting again decides whether ProductCode is
            ' the product number alone or the full hyphenated code.
            If UCase(GetSystemConfigurationValue("product_code_only")) = "TRUE" Then

                ' Production rows of the item across all shops. Supplier invoice and supplier name
                ' come from left joins on batch number and shop, so production without an invoice
                ' still appears with empty invoice fields.
                strSQL = strSQL & "SELECT tblDefProducts.item_name, tblDefProducts.Product_number AS ProductCode, " & _
                "tblProductionInventory.transaction_date, " & _
                "tblProductItem.Product_ID, tblProductItem.Size_ID, tblProductItem.Combinition_ID, " & _
                "tblDefShops.shop_code, tblProductionInventory.Batch_No, " & _
                "tblProductionInventory.transfer_quantity, " & _
                "tblProductionInventory.comments, tblSupplierInvoice.invoice_no, tblDefSuppliers.field_name into TmpTotalProduction" & _
               " FROM  tblProductionInventory INNER JOIN tblDefShops ON tblProductionInventory.shop_id = tblDefShops.shop_id INNER JOIN " & _
                "tblProductItem ON tblProductionInventory.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " & _
                "tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " & _
                "tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " & _
                       " tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id LEFT  OUTER JOIN  tblSupplierInvoice   " & _
                       " On tblSupplierInvoice.batch_no = tblProductionInventory.Batch_No And tblSupplierInvoice.shop_id = tblProductionInventory.shop_id Left OUTER JOIN   tblDefSuppliers  " & _
                      " ON tblSupplierInvoice.supplier_id = tblDefSuppliers.supplier_id  " & _
                        "WHERE (tblProductItem.Product_Item_ID = " & intProductItemID & ") "

                If chkApplyDate.Checked Then
                    strSQL = strSQL & " AND (tblProductionInventory.transaction_date BETWEEN '" & Format(FromDate, pbDateFormat) & "' AND '" & Format(ToDate, pbDateFormat) & "') "
                End If
                strSQL = strSQL & " ORDER BY tblProductionInventory.transaction_date"
            Else
                strSQL = strSQL & "SELECT tblDefProducts.item_name, tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS ProductCode, " & _
                "tblProductionInventory.transaction_date, " & _
                "tblProductItem.Product_ID, tblProductItem.Size_ID, tblProductItem.Combinition_ID, " & _
                "tblDefShops.shop_code, tblProductionInventory.Batch_No, " & _
                "tblProductionInventory.transfer_quantity, " & _
                "tblProductionInventory.comments,  tblSupplierInvoice.invoice_no, tblDefSuppliers.field_name into TmpTotalProduction" & _
               " FROM  tblProductionInventory INNER JOIN tblDefShops ON tblProductionInventory.shop_id = tblDefShops.shop_id INNER JOIN " & _
                "tblProductItem ON tblProductionInventory.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " & _
                "tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " & _
                "tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " & _
                       " tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id LEFT  OUTER JOIN  tblSupplierInvoice   " & _
                       " On tblSupplierInvoice.batch_no = tblProductionInventory.Batch_No And tblSupplierInvoice.shop_id = tblProductionInventory.shop_id Left OUTER JOIN   tblDefSuppliers  " & _
                      " ON tblSupplierInvoice.supplier_id = tblDefSuppliers.supplier_id  " & _
                        "WHERE (tblProductItem.Product_Item_ID = " & intProductItemID & ") "

                If chkApplyDate.Checked Then
                    strSQL = strSQL & " AND (tblProductionInventory.transaction_date BETWEEN '" & Format(FromDate, pbDateFormat) & "' AND '" & Format(ToDate, pbDateFormat) & "') "
                End If
                strSQL = strSQL & " ORDER BY tblProductionInventory.transaction_date"
            End If
            ' Creates TmpTotalProduction inside the transaction; nothing is visible to other
            ' connections until the Commit at the end.
            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQL)

            ' The sum is read back from the work table just created, not recomputed from the
            ' source tables, so the total matches the listed rows.
            strSQL = "Select Sum(isnull(transfer_quantity,0)) from TmpTotalProduction "
            Dim obj As New DALReports
            ' Reading through Trans keeps the query on the connection that created the table
            ' before commit; another connection would not see the uncommitted table.
            rsTotProduction = obj.ReturnDataRow(strSQL, Trans)

            If Not rsTotProduction Is Nothing Then

                ' An empty table gives a NULL sum, whose text is empty, and Val of empty text is
                ' 0, so TotProduction becomes 0 instead of failing.
                TotProduction = Val(rsTotProduction.Item(0).ToString)

            Else

                TotProduction = 0

            End If

            '-----------------------------
            'Dispatch Temp Table
            '-------------------------
            strSQL = "    if exists(select * from sysobjects where name = " & _
"'TmpDispatch' and xtype in ('U')) drop table TmpDispatch "

            ' Packing-shop dispatch lines: the dispatching shop must be in the 'Packing Shop'
            ' group and the dispatch status must be neither 'Awaited' nor 'In Process'. Adjustment
            ' rows are left-joined so lines without an adjustment keep a NULL str_Shop_Adj.
            If UCase(GetSystemConfigurationValue("product_code_only")) = "TRUE" Then
                strSQL = strSQL & "SELECT tblDefProducts.Product_number AS ProductCode, " & _
               "tblProductItem.Product_ID, tblProductItem.Size_ID, tblProductItem.Combinition_ID, " & _
               "tblStrs.dispatch_shop_id AS ShopID, tblDefShops.shop_code AS DispatchShop, " & _
               "tblDefShops1.shop_code AS ReceiveShop, " & _
               "tblStrs.str_master_id, tblStrs.str_number, ISNULL(tblStrItems.net_dispatch_qty, 0)  AS dispatch_quantity, " & _
               "tblStrItems.receive_quantity, tblStrs.str_status, tblStrs.dispatch_status, tblStrs.receive_status ," & _
               " tblStrItemAdjustment.str_Shop_Adj, tblStrs.dispatch_date, tblStrs.receive_date, tblStrItems.net_dispatch_qty AS OrigionalDispatched into TmpDispatch FROM tblStrItems INNER JOIN tblStrs ON " & _
               "tblStrItems.str_id = tblStrs.str_id INNER JOIN tblDefShops ON " & _
               "tblStrs.dispatch_shop_id = tblDefShops.shop_id INNER JOIN tblDefShopGroups ON " & _
               "tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id INNER JOIN " & _
               "tblDefShops tblDefShops1 ON " & _
               "tblStrs.receive_shop_id = tblDefShops1.shop_id INNER JOIN " & _
               "tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " & _
               "tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " & _
               "tblDefCombinitions ON " & _
               "tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN " & _
               "tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id  LEFT OUTER JOIN tblStrItemAdjustment ON " & _
               "tblStrItems.str_item_id = tblStrItemAdjustment.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID  " & _
               "WHERE (tblProductItem.Product_Item_ID = " & intProductItemID & ") "

                If chkApplyDate.Checked Then
                    strSQL = strSQL & " AND (tblStrs.dispatch_date BETWEEN '" & Format(FromDate, pbDateFormat) & "' AND '" & Format(ToDate, pbDateFormat) & "')"
                End If
                strSQL = strSQL & " AND (tblDefShopGroups.field_name = 'Packing Shop') AND (tblStrs.dispatch_status <> 'Awaited') AND (tblStrs.dispatch_status <> 'In Process') ORDER BY tblStrs.str_master_id, tblStrs.str_number"

            Else
                strSQL = strSQL & "SELECT tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS ProductCode, " & _
               "tblProductItem.Product_ID, tblProductItem.Size_ID, tblProductItem.Combinition_ID, " & _
               "tblStrs.dispatch_shop_id AS ShopID, tblDefShops.shop_code AS DispatchShop, " & _
               "tblDefShops1.shop_code AS ReceiveShop, " & _
               "tblStrs.str_master_id, tblStrs.str_number, ISNULL(tblStrItems.net_dispatch_qty, 0)  AS dispatch_quantity, " & _
               "tblStrItems.receive_quantity, tblStrs.str_status, tblStrs.dispatch_status, tblStrs.receive_status, tblStrItemAdjustment.str_Shop_Adj, tblStrs.dispatch_date, tblStrs.receive_date, tblStrItems.net_dispatch_qty AS OrigionalDispatched into TmpDispatch FROM tblStrItems INNER JOIN tblStrs ON " & _
               "tblStrItems.str_id = tblStrs.str_id INNER JOIN tblDefShops ON " & _
               "tblStrs.dispatch_shop_id = tblDefShops.shop_id INNER JOIN tblDefShopGroups ON " & _
               "tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id INNER JOIN " & _
               "tblDefShops tblDefShops1 ON " & _
               "tblStrs.receive_shop_id = tblDefShops1.shop_id INNER JOIN " & _
               "tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " & _
               "tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " & _
               "tblDefCombinitions ON " & _
               "tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN " & _
               "tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id  LEFT OUTER JOIN tblStrItemAdjustment ON " & _
               "tblStrItems.str_item_id = tblStrItemAdjustment.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID  " & _
               "WHERE (tblProductItem.Product_Item_ID = " & intProductItemID & ")"

                If chkApplyDate.Checked Then
                    strSQL = strSQL & " AND (tblStrs.dispatch_date BETWEEN '" & Format(FromDate, pbDateFormat) & "' AND '" & Format(ToDate, pbDateFormat) & "')"
                End If
                strSQL = strSQL & " AND (tblDefShopGroups.field_name = 'Packing Shop') AND (tblStrs.dispatch_status <> 'Awaited') AND (tblStrs.dispatch_status <> 'In Process') ORDER BY tblStrs.str_master_id, tblStrs.str_number"

            End If
            ' Creates TmpDispatch on the same transaction.
            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQL)


            ' The first sum takes the received quantity for 'Adjustment' transfers and the shop
            ' adjustment otherwise, with NULLs as 0; the second sums dispatched quantities.
            strSQL = "Select  Sum(case when (str_status='Adjustment') then isnull(receive_quantity,0) else isnull(str_Shop_Adj,0) end),Sum(isnull(dispatch_quantity,0)) from TmpDispatch "

            rsTotDispatch = obj.ReturnDataRow(strSQL, Trans)

            If Not rsTotDispatch Is Nothing Then
                ' TotDisp is the dispatched sum minus the adjustment part. For example, dispatches
                ' of 100 and 20, an 'Adjustment' line received as 15 and an adjustment of −2 give
                ' TotDiff = 13 and TotDisp = 120 − 13 = 107.
                TotDisp = Val(rsTotDispatch.Item(1).ToString)
                TotDiff = Val(rsTotDispatch.Item(0).ToString)
                TotDisp = TotDisp - TotDiff
            Else
                TotDisp = 0
                TotDiff = 0
            End If
            '-----------------------------
            'Receive Table
            '-------------------------
            strSQL = "    if exists(select * from sysobjects where name = " & _
"'TmpReceive' and xtype in ('U')) drop table TmpReceive "

            ' Receipts into packing shops: the receiving shop must be in the 'Packing Shop' group
            ' and the transfer must have receive status 'Received'.
            If UCase(GetSystemConfigurationValue("product_code_only")) = "TRUE" Then
                strSQL = strSQL & "SELECT tblDefProducts.Product_number AS ProductCode, " & _
                "tblProductItem.Product_id, tblProductItem.size_id, " & _
          "tblProductItem.Combinition_id, " & _
          "tblDefShops1.shop_code AS DispatchShop, " & _
          "tblDefShops.shop_code AS ReceiveShop, " & _
          "tblStrs.str_master_id, tblStrs.str_number, " & _
          "tblStrItems.net_dispatch_qty, tblStrItems.receive_quantity, " & _
          "tblStrs.str_status, tblStrs.dispatch_status" & _
          ", tblStrs.receive_status, tblStrs.dispatch_date, tblStrs.receive_date into TmpReceive FROM" & _
          " tblProductItem INNER JOIN" & _
          " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " & _
          "tblDefShopGroups INNER JOIN" & _
          "  tblDefShops ON tblDefShopGroups.shop_group_id = tblDefShops.shop_group_id INNER JOIN " & _
         " tblStrItems INNER JOIN " & _
        "tblStrs ON tblStrItems.str_id = tblStrs.str_id ON tblDefShops.shop_id = tblStrs.receive_shop_id " & _
       " INNER JOIN " & _
  "tblDefShops tblDefShops1 ON tblStrs.dispatch_shop_id = tblDefShops1.shop_id ON " & _
 "tblProductItem.Product_Item_ID = tblStrItems.Product_Item_ID INNER JOIN " & _
 "tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN" & _
 " tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id" & _
"  WHERE (tblDefShopGroups.field_name = 'Packing Shop') AND " & _
        "(tblStrs.receive_status = 'Received') AND (tblProductItem.Product_Item_ID = " & intProductItemID & ")"
                If chkApplyDate.Checked Then
                    strSQL = strSQL & " AND (tblStrs.receive_date BETWEEN '" & Format(FromDate, pbDateFormat) & "' AND '" & Format(ToDate, pbDateFormat) & "') "
                End If
                strSQL = strSQL & " ORDER BY tblStrs.str_master_id, tblStrs.str_number"
            Else
                strSQL = strSQL & "SELECT tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS ProductCode, " & _
                "tblProductItem.Product_id, tblProductItem.size_id, " & _
          "tblProductItem.Combinition_id, " & _
          "tblDefShops1.shop_code AS DispatchShop, " & _
          "tblDefShops.shop_code AS ReceiveShop, " & _
          "tblStrs.str_master_id, tblStrs.str_number, " & _
           "tblStrItems.net_dispatch_qty, tblStrItems.receive_quantity, " & _
          "tblStrs.str_status, tblStrs.dispatch_status" & _
          ", tblStrs.receive_status, tblStrs.dispatch_date, tblStrs.receive_date into TmpReceive FROM" & _
          " tblProductItem INNER JOIN" & _
          " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " & _
          "tblDefShopGroups INNER JOIN" & _
          "  tblDefShops ON tblDefShopGroups.shop_group_id = tblDefShops.shop_group_id INNER JOIN " & _
         " tblStrItems INNER JOIN " & _
        "tblStrs ON tblStrItems.str_id = tblStrs.str_id ON tblDefShops.shop_id = tblStrs.receive_shop_id " & _
       " INNER JOIN " & _
  "tblDefShops tblDefShops1 ON tblStrs.dispatch_shop_id = tblDefShops1.shop_id ON " & _
 "tblProductItem.Product_Item_ID = tblStrItems.Product_Item_ID INNER JOIN " & _
 "tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN" & _
 " tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id" & _
"  WHERE (tblDefShopGroups.field_name = 'Packing Shop') AND " & _
        "(tblStrs.receive_status = 'Received') AND (tblProductItem.Product_Item_ID = " & intProductItemID & ")"
                If chkApplyDate.Checked Then
                    strSQL = strSQL & " AND (tblStrs.receive_date BETWEEN '" & Format(FromDate, pbDateFormat) & "' AND '" & Format(ToDate, pbDateFormat) & "') "
                End If
                strSQL = strSQL & " ORDER BY tblStrs.str_master_id, tblStrs.str_number"

            End If
            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQL)

            ' TotRec sums received quantities only; net dispatched quantities are listed in the
            ' table but not totalled.
            strSQL = "Select Sum(isnull(receive_quantity,0)) from TmpReceive "

            rsTotReceive = obj.ReturnDataRow(strSQL, Trans)

            If Not rsTotReceive Is Nothing Then

                TotRec = Val(rsTotReceive.Item(0).ToString)

            Else

                TotRec = 0

            End If
            '----------------------------
            'Losses Table
            '----------------------------
            strSQL = "    if exists(select * from sysobjects where name = " & _
"'TmpLosses' and xtype in ('U')) drop table TmpLosses "
            ' Packing-shop count differences from closed checks, with the check matched on both
            ' pcheck_id and shop. Lines with no difference are excluded. Loss is the negated
            ' difference: system 10 and counted 7 give −3, and a surplus gives a positive Loss.
            If UCase(GetSystemConfigurationValue("product_code_only")) = "TRUE" Then
                strSQL = strSQL & "SELECT tblDefProducts.Product_number AS ProductCode, " & _
               "tblProductItem.Product_ID, tblProductItem.Size_ID, tblProductItem.Combinition_ID, " & _
               "tblDefShops.shop_code, " & _
               " 'PhyInv Wastage' AS WastageCode, tblPhysicalInventoryChecks.check_date, " & _
                " - (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity) AS Loss " & _
                " into TmpLosses FROM tblPhysicalInventoryItems INNER JOIN   " & _
               " tblDefShopGroups INNER JOIN tblDefShops ON tblDefShopGroups.shop_group_id = tblDefShops.shop_group_id ON  " & _
                " tblPhysicalInventoryItems.shop_id = tblDefShops.shop_id  INNER JOIN" & _
                " tblPhysicalInventoryChecks ON tblPhysicalInventoryItems.pcheck_id = tblPhysicalInventoryChecks.pcheck_id and tblPhysicalInventoryChecks.shop_id = tblDefShops.shop_id INNER JOIN  " & _
               " tblDefProducts INNER JOIN  tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN  " & _
                " tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id ON " & _
               "  tblPhysicalInventoryItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN  " & _
               "  tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " & _
               " " & _
               " WHERE tblDefShopGroups.field_name = 'Packing Shop' AND (tblProductItem.Product_Item_ID = " & intProductItemID & ") AND ((" & _
                " tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity ) <> 0) and tblPhysicalInventoryChecks.status='Close'"

                If chkApplyDate.Checked Then
                    strSQL = strSQL & " AND (tblPhysicalInventoryChecks.check_date BETWEEN '" & Format(FromDate, pbDateFormat) & "' AND '" & Format(ToDate, pbDateFormat) & "') "
                End If
                strSQL = strSQL & " ORDER BY WastageCode"
            Else
                strSQL = strSQL & "SELECT tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS ProductCode, " & _
                "tblProductItem.Product_ID, tblProductItem.Size_ID, tblProductItem.Combinition_ID, " & _
               "tblDefShops.shop_code, " & _
               " 'PhyInv Wastage' AS WastageCode, tblPhysicalInventoryChecks.check_date, " & _
                " -( tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity ) AS Loss " & _
                " into TmpLosses FROM tblPhysicalInventoryItems INNER JOIN   " & _
               " tblDefShopGroups INNER JOIN tblDefShops ON tblDefShopGroups.shop_group_id = tblDefShops.shop_group_id ON  " & _
                " tblPhysicalInventoryItems.shop_id = tblDefShops.shop_id  INNER JOIN" & _
                " tblPhysicalInventoryChecks ON tblPhysicalInventoryItems.pcheck_id = tblPhysicalInventoryChecks.pcheck_id  and tblPhysicalInventoryChecks.shop_id = tblDefShops.shop_id INNER JOIN  " & _
               " tblDefProducts INNER JOIN  tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN  " & _
                " tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id ON " & _
               "  tblPhysicalInventoryItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN  " & _
               "  tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " & _
               " " & _
               " WHERE tblDefShopGroups.field_name = 'Packing Shop' AND (tblProductItem.Product_Item_ID = " & intProductItemID & ") AND ((" & _
                " tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity ) <> 0)and tblPhysicalInventoryChecks.status='Close'"

                If chkApplyDate.Checked Then
                    strSQL = strSQL & " AND (tblPhysicalInventoryChecks.check_date BETWEEN '" & Format(FromDate, pbDateFormat) & "' AND '" & Format(ToDate, pbDateFormat) & "') "
                End If
                strSQL = strSQL & " ORDER BY WastageCode"

            End If
            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQL)

            ' TotLosses nets shortages against surpluses; −3 and +1 give −2.
            strSQL = "Select Sum(isnull(Loss,0)) from TmpLosses "
            rsTotLosses = obj.ReturnDataRow(strSQL, Trans)
            If Not rsTotLosses Is Nothing Then
                TotLosses = Val(rsTotLosses.Item(0).ToString)
            Else
                TotLosses = 0
            End If
            '------------------------------------------
            'Dispatch Retail SHops
            '----------------------------------------------
            strSQL = "    if exists(select * from sysobjects where name = " & _
"'TmpDispatchRetail' and xtype in ('U')) drop table TmpDispatchRetail "

            ' Retail dispatch lines: the same shape as TmpDispatch, but the dispatching shop must
            ' be in the 'Sales Shop' group.
            If UCase(GetSystemConfigurationValue("product_code_only")) = "TRUE" Then
                strSQL = strSQL & "SELECT tblDefProducts.Product_number AS ProductCode, " & _
               "tblProductItem.Product_ID, tblProductItem.Size_ID, tblProductItem.Combinition_ID, " & _
               "tblStrs.dispatch_shop_id AS ShopID, tblDefShops.shop_code AS DispatchShop, " & _
               "tblDefShops1.shop_code AS ReceiveShop, " & _
               "tblStrs.str_master_id, tblStrs.str_number, ISNULL(tblStrItems.net_dispatch_qty, 0)  AS dispatch_quantity, " & _
               "tblStrItems.receive_quantity, tblStrs.str_status, tblStrs.dispatch_status, tblStrs.receive_status, " & _
               " tblStrItemAdjustment.str_Shop_Adj, tblStrs.dispatch_date, tblStrs.receive_date, tblStrItems.net_dispatch_qty AS OrgDispatched into TmpDispatchRetail FROM tblStrItems INNER JOIN tblStrs ON " & _
               "tblStrItems.str_id = tblStrs.str_id INNER JOIN tblDefShops ON " & _
               "tblStrs.dispatch_shop_id = tblDefShops.shop_id INNER JOIN tblDefShopGroups ON " & _
               "tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id INNER JOIN " & _
               "tblDefShops tblDefShops1 ON " & _
               "tblStrs.receive_shop_id = tblDefShops1.shop_id INNER JOIN " & _
               "tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " & _
               "tblDefCombinitions ON " & _
               "tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN tblDefSizes ON " & _
               "tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " & _
               "tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id  LEFT OUTER JOIN tblStrItemAdjustment ON " & _
               "tblStrItems.str_item_id = tblStrItemAdjustment.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID " & _
               "WHERE (tblDefShopGroups.field_name = 'Sales Shop') AND " & _
               "(tblStrs.dispatch_status <> 'Awaited') AND (tblStrs.dispatch_status <> 'In Process') AND " & _
               "(tblProductItem.Product_Item_ID = " & intProductItemID & ")"

                If chkApplyDate.Checked Then
                    strSQL = strSQL & " AND (tblStrs.dispatch_date BETWEEN '" & Format(FromDate, pbDateFormat) & "' AND '" & Format(ToDate, pbDateFormat) & "')"
                End If
                strSQL = strSQL & " ORDER BY tblStrs.str_master_id, tblStrs.str_number"

            Else
                strSQL = strSQL & "SELECT tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS ProductCode, " & _
     "tblProductItem.Product_ID, tblProductItem.Size_ID, tblProductItem.Combinition_ID, " & _
     "tblStrs.dispatch_shop_id AS ShopID, tblDefShops.shop_code AS DispatchShop, " & _
     "tblDefShops1.shop_code AS ReceiveShop, " & _
     "tblStrs.str_master_id, tblStrs.str_number, ISNULL(tblStrItems.net_dispatch_qty, 0)  AS dispatch_quantity, " & _
     "tblStrItems.receive_quantity, tblStrs.str_status, tblStrs.dispatch_status, tblStrs.receive_status, " & _
     " tblStrItemAdjustment.str_Shop_Adj, tblStrs.dispatch_date, tblStrs.receive_date, tblStrItems.net_dispatch_qty AS OrgDispatched into TmpDispatchRetail FROM tblStrItems INNER JOIN tblStrs ON " & _
     "tblStrItems.str_id = tblStrs.str_id INNER JOIN tblDefShops ON " & _
     "tblStrs.dispatch_shop_id = tblDefShops.shop_id INNER JOIN tblDefShopGroups ON " & _
     "tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id INNER JOIN " & _
     "tblDefShops tblDefShops1 ON " & _
     "tblStrs.receive_shop_id = tblDefShops1.shop_id INNER JOIN " & _
     "tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " & _
     "tblDefCombinitions ON " & _
     "tblProductItem.Combinition_ID = tblDefCombinitions.Combinition_id INNER JOIN tblDefSizes ON " & _
     "tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " & _
     "tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id  LEFT OUTER JOIN tblStrItemAdjustment ON " & _
     "tblStrItems.str_item_id = tblStrItemAdjustment.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID " & _
     "WHERE (tblDefShopGroups.field_name = 'Sales Shop') AND " & _
     "(tblStrs.dispatch_status <> 'Awaited') AND (tblStrs.dispatch_status <> 'In Process') AND " & _
     "(tblProductItem.Product_Item_ID = " & intProductItemID & ")"

                If chkApplyDate.Checked Then
                    strSQL = strSQL & " AND (tblStrs.dispatch_date BETWEEN '" & Format(FromDate, pbDateFormat) & "' AND '" & Format(ToDate, pbDateFormat) & "')"
                End If
                strSQL = strSQL & " ORDER BY tblStrs.str_master_id, tblStrs.str_number"

            End If
            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQL)


            ' The same two sums as for packing dispatches, read from TmpDispatchRetail.
            strSQL = "Select  Sum(case when (str_status='Adjustment') then isnull(receive_quantity,0) else isnull(str_Shop_Adj,0) end),Sum(isnull(dispatch_quantity,0)) from TmpDispatchRetail "

            rsTotDispRetail = obj.ReturnDataRow(strSQL, Trans)

            If Not rsTotDispRetail Is Nothing Then
                TotDispRetail = Val(rsTotDispRetail.Item(1).ToString)
                TotDispDiffRetail = Val(rsTotDispRetail.Item(0).ToString)
                ' The adjustment part is added here, not subtracted. With the same numbers as the
                ' packing example, 120 and 13, TotDispRetail becomes 133.
                TotDispRetail = TotDispRetail + TotDispDiffRetail
            Else
                TotDispDiffRetail = 0
                TotDispRetail = 0
            End If

            '-----------------------------
            'Receive Retail Shops
            '----------------------------

            strSQL = "    if exists(select * from sysobjects where name = " & _
"'TmpReceiveRetail' and xtype in ('U')) drop table TmpReceiveRetail "
            ' Receipts into retail shops: the receiving shop must be in the 'Sales Shop' group and
            ' the receive status 'Received'.
            If UCase(GetSystemConfigurationValue("product_code_only")) = "TRUE" Then

                strSQL = strSQL & "SELECT tblDefProducts.Product_number AS ProductCode, " & _
       "tblProductItem.Product_ID, tblProductItem.Size_ID, tblProductItem.Combinition_ID, " & _
       "tblDefShops1.shop_code AS DispatchShop, " & _
       "tblDefShops.shop_code AS ReceiveShop, " & _
       "tblStrs.str_master_id, tblStrs.str_number, " & _
       "tblStrItems.net_dispatch_qty, tblStrItems.receive_quantity, " & _
       "tblStrs.str_status, tblStrs.dispatch_status, " & _
       "tblStrs.receive_status, tblStrs.dispatch_date, tblStrs.receive_date into TmpReceiveRetail" & _
       " FROM tblDefShopGroups INNER JOIN" & _
       " tblDefShops ON tblDefShopGroups.shop_group_id = tblDefShops.shop_group_id INNER JOIN " & _
       " tblStrItems INNER JOIN" & _
       " tblStrs ON tblStrItems.str_id = tblStrs.str_id ON tblDefShops.shop_id = tblStrs.receive_shop_id" & _
       " INNER JOIN  tblDefShops tblDefShops1 ON tblStrs.dispatch_shop_id = tblDefShops1.shop_id INNER JOIN " & _
       " tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " & _
       " tblDefCombinitions ON  tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN " & _
       " tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN" & _
       " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id" & _
       "  WHERE tblDefShopGroups.field_name = 'Sales Shop' AND (tblProductItem.Product_Item_ID = " & intProductItemID & ")"
                If chkApplyDate.Checked Then
                    strSQL = strSQL & " AND (tblStrs.receive_date BETWEEN '" & Format(FromDate, pbDateFormat) & "' AND '" & Format(ToDate, pbDateFormat) & "')"
                End If
                ' The status test is appended after the optional date range, so it applies either
                ' way.
                strSQL = strSQL & " AND tblStrs.receive_status = 'Received' ORDER BY tblStrs.str_master_id, tblStrs.str_number"

            Else

                strSQL = strSQL & "SELECT tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS ProductCode, " & _
"tblProductItem.Product_ID, tblProductItem.Size_ID, tblProductItem.Combinition_ID, " & _
"tblDefShops1.shop_code AS DispatchShop, " & _
"tblDefShops.shop_code AS ReceiveShop, " & _
"tblStrs.str_master_id, tblStrs.str_number, " & _
"tblStrItems.net_dispatch_qty, tblStrItems.receive_quantity, " & _
"tblStrs.str_status, tblStrs.dispatch_status, " & _
"tblStrs.receive_status, tblStrs.dispatch_date, tblStrs.receive_date into TmpReceiveRetail" & _
" FROM tblDefShopGroups INNER JOIN" & _
" tblDefShops ON tblDefShopGroups.shop_group_id = tblDefShops.shop_group_id INNER JOIN " & _
" tblStrItems INNER JOIN" & _
" tblStrs ON tblStrItems.str_id = tblStrs.str_id ON tblDefShops.shop_id = tblStrs.receive_shop_id" & _
" INNER JOIN  tblDefShops tblDefShops1 ON tblStrs.dispatch_shop_id = tblDefShops1.shop_id INNER JOIN " & _
" tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " & _
" tblDefCombinitions ON  tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN " & _
" tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN" & _
" tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id" & _
"  WHERE tblDefShopGroups.field_name = 'Sales Shop' AND (tblProductItem.Product_Item_ID = " & intProductItemID & ")"
                If chkApplyDate.Checked Then
                    strSQL = strSQL & " AND (tblStrs.receive_date BETWEEN '" & Format(FromDate, pbDateFormat) & "' AND '" & Format(ToDate, pbDateFormat) & "')"
                End If
                strSQL = strSQL & " AND tblStrs.receive_status = 'Received' ORDER BY tblStrs.str_master_id, tblStrs.str_number"


            End If
            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQL)

            strSQL = "Select Sum(isnull(receive_quantity,0)) from TmpReceiveRetail "

            rsTotReceiveRetail = obj.ReturnDataRow(strSQL, Trans)

            If Not rsTotReceiveRetail Is Nothing Then

                TotRecRetail = Val(rsTotReceiveRetail.Item(0).ToString)

            Else

                TotRecRetail = 0

            End If
            '-----------------------------
            'Total Sales
            '----------------------------

            strSQL = "    if exists(select * from sysobjects where name = " & _
"'TmpSales' and xtype in ('U')) drop table TmpSales "
            ' All sales lines of the item in every shop, with the member number when the sale's
            ' member_id and member_no match a member record. Return lines are not filtered out, so
            ' they enter NetSales with their stored sign.
            If UCase(GetSystemConfigurationValue("product_code_only")) = "TRUE" Then

                strSQL = strSQL & "SELECT tblDefProducts.Product_number AS ProductCode, " & _
        "tblProductItem.Product_ID, tblProductItem.Size_ID, tblProductItem.Combinition_ID, " & _
        "tblSales.sale_date, tblDefShops.shop_code, " & _
        "tblSalesLineItems.qty, tblMemberInfo.member_no, " & _
        "tblSales.sale_id into TmpSales FROM tblSales INNER JOIN " & _
        "tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND " & _
        "tblSales.shop_id = tblSalesLineItems.shop_id INNER JOIN " & _
        "tblDefShops ON tblSales.shop_id = tblDefShops.shop_id INNER JOIN " & _
        "tblProductItem ON tblSalesLineItems.Product_Item_ID = " & _
        "tblProductItem.Product_Item_ID INNER JOIN tblDefCombinitions ON " & _
        "tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN " & _
        "tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " & _
        "tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id LEFT OUTER JOIN " & _
        "tblMemberInfo ON tblSales.member_id = tblMemberInfo.member_id AND " & _
        "tblSales.member_no = tblMemberInfo.member_no " & _
                " WHERE (tblProductItem.Product_Item_ID = " & intProductItemID & ")"

                If chkApplyDate.Checked Then
                    strSQL = strSQL & " AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(FromDate, pbDateFormat) & "' AND '" & Format(ToDate, pbDateFormat) & "')"
                End If
                strSQL = strSQL & " ORDER BY tblSales.sale_date"
            Else
                strSQL = strSQL & "SELECT tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS ProductCode, " & _
"tblProductItem.Product_ID, tblProductItem.Size_ID, tblProductItem.Combinition_ID, " & _
"tblSales.sale_date, tblDefShops.shop_code, " & _
"tblSalesLineItems.qty, tblMemberInfo.member_no, " & _
"tblSales.sale_id into TmpSales FROM tblSales INNER JOIN " & _
"tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND " & _
"tblSales.shop_id = tblSalesLineItems.shop_id INNER JOIN " & _
"tblDefShops ON tblSales.shop_id = tblDefShops.shop_id INNER JOIN " & _
"tblProductItem ON tblSalesLineItems.Product_Item_ID = " & _
"tblProductItem.Product_Item_ID INNER JOIN tblDefCombinitions ON " & _
"tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN " & _
"tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " & _
"tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id LEFT OUTER JOIN " & _
"tblMemberInfo ON tblSales.member_id = tblMemberInfo.member_id AND " & _
"tblSales.member_no = tblMemberInfo.member_no " & _
        " WHERE (tblProductItem.Product_Item_ID = " & intProductItemID & ")"

                If chkApplyDate.Checked Then
                    strSQL = strSQL & " AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(FromDate, pbDateFormat) & "' AND '" & Format(ToDate, pbDateFormat) & "')"
                End If
                strSQL = strSQL & " ORDER BY tblSales.sale_date"

            End If
            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQL)


            ' NetSales is the plain sum of qty, so sales of 10 and a return stored as −2 give 8.
            strSQL = "Select Sum(isnull(qty,0)) from TmpSales "

            rsTotSales = obj.ReturnDataRow(strSQL, Trans)

            If Not rsTotSales Is Nothing Then
                NetSales = Val(rsTotSales.Item(0).ToString)
            Else
                NetSales = 0
            End If

            '-----------------------------
            ' Temp Retail Losses Table
            '-------------------------
            strSQL = "    if exists(select * from sysobjects where name = " & _
"'TmpLossesRetail' and xtype in ('U')) drop table TmpLossesRetail "


            ' Count differences in every shop outside the 'Packing Shop' group, from closed checks
            ' with a nonzero difference, signed as in TmpLosses.
            If UCase(GetSystemConfigurationValue("product_code_only")) = "TRUE" Then
                strSQL = strSQL & "SELECT tblDefProducts.Product_number AS ProductCode, " & _
               "tblProductItem.Product_ID, tblProductItem.Size_ID, tblProductItem.Combinition_ID, " & _
               "tblDefShops.shop_code, " & _
               " 'PhyInv Wastage' AS WastageCode, tblPhysicalInventoryChecks.check_date, " & _
                " - (tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity) AS Loss " & _
                " into TmpLossesRetail FROM tblPhysicalInventoryItems INNER JOIN   " & _
               " tblDefShopGroups INNER JOIN tblDefShops ON tblDefShopGroups.shop_group_id = tblDefShops.shop_group_id ON  " & _
                " tblPhysicalInventoryItems.shop_id = tblDefShops.shop_id  INNER JOIN" & _
                " tblPhysicalInventoryChecks ON tblPhysicalInventoryItems.pcheck_id = tblPhysicalInventoryChecks.pcheck_id and tblPhysicalInventoryChecks.shop_id = tblDefShops.shop_id INNER JOIN  " & _
               " tblDefProducts INNER JOIN  tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN  " & _
                " tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id ON " & _
               "  tblPhysicalInventoryItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN  " & _
               "  tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " & _
               " " & _
               " WHERE tblDefShopGroups.field_name <> 'Packing Shop' AND (tblProductItem.Product_Item_ID = " & intProductItemID & ") AND ((" & _
                " tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity ) <> 0) and tblPhysicalInventoryChecks.status='Close'"

                If chkApplyDate.Checked Then
                    strSQL = strSQL & " AND (tblPhysicalInventoryChecks.check_date BETWEEN '" & Format(FromDate, pbDateFormat) & "' AND '" & Format(ToDate, pbDateFormat) & "') "
                End If
                strSQL = strSQL & " ORDER BY WastageCode"
            Else
                strSQL = strSQL & "SELECT tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS ProductCode, " & _
               "tblProductItem.Product_ID, tblProductItem.Size_ID, tblProductItem.Combinition_ID, " & _
               "tblDefShops.shop_code, " & _
               " 'PhyInv Wastage' AS WastageCode, tblPhysicalInventoryChecks.check_date, " & _
                " -( tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity ) AS Loss " & _
                " into TmpLossesRetail FROM tblPhysicalInventoryItems INNER JOIN   " & _
               " tblDefShopGroups INNER JOIN tblDefShops ON tblDefShopGroups.shop_group_id = tblDefShops.shop_group_id ON  " & _
                " tblPhysicalInventoryItems.shop_id = tblDefShops.shop_id  INNER JOIN" & _
                " tblPhysicalInventoryChecks ON tblPhysicalInventoryItems.pcheck_id = tblPhysicalInventoryChecks.pcheck_id  and tblPhysicalInventoryChecks.shop_id = tblDefShops.shop_id INNER JOIN  " & _
               " tblDefProducts INNER JOIN  tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN  " & _
                " tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id ON " & _
               "  tblPhysicalInventoryItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN  " & _
               "  tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " & _
               " " & _
               " WHERE tblDefShopGroups.field_name <> 'Packing Shop' AND (tblProductItem.Product_Item_ID = " & intProductItemID & ") AND ((" & _
                " tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity ) <> 0)and tblPhysicalInventoryChecks.status='Close'"

                If chkApplyDate.Checked Then
                    strSQL = strSQL & " AND (tblPhysicalInventoryChecks.check_date BETWEEN '" & Format(FromDate, pbDateFormat) & "' AND '" & Format(ToDate, pbDateFormat) & "') "
                End If
                strSQL = strSQL & " ORDER BY WastageCode"
            End If
            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQL)

            strSQL = "Select Sum(isnull(Loss,0)) from TmpLossesRetail "
            rsTotLossRetail = obj.ReturnDataRow(strSQL, Trans)
            If Not rsTotLossRetail Is Nothing Then
                TotLossesRetail = Val(rsTotLossRetail.Item(0).ToString)
            Else
                TotLossesRetail = 0
            End If

            '-----------------------------
            ' Temp Intransit Table
            '-------------------------
            strSQL = "    if exists(select * from sysobjects where name = " & _
"'TmpIntransit' and xtype in ('U')) drop table TmpIntransit "
            ' One grouped row for the item: the net dispatched quantity of transfers that are
            ' 'Dispatched' but still 'Awaited' for receipt, across all shops. The range uses
            ' dispatch_date.
            If UCase(GetSystemConfigurationValue("product_code_only")) = "TRUE" Then
                strSQL = strSQL & "SELECT tblDefProducts.Product_number AS ProductCode, SUM(tblStrItems.net_dispatch_qty) " & _
                "AS In_Transit_A into TmpIntransit FROM tblStrs INNER JOIN tblStrItems ON " & _
                "tblStrs.str_id = tblStrItems.str_id INNER JOIN tblProductItem ON " & _
                "tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " & _
                "tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " & _
                "tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " & _
                "tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id " & _
                "WHERE tblStrs.receive_status = 'Awaited' AND tblStrs.dispatch_status = 'Dispatched' AND " & _
                "(tblProductItem.Product_Item_ID = " & intProductItemID & ")"

                If chkApplyDate.Checked Then
                    strSQL = strSQL & " AND (tblStrs.dispatch_date BETWEEN '" & Format(FromDate, pbDateFormat) & "' AND '" & Format(ToDate, pbDateFormat) & "')"
                End If
                ' Grouping on the product number alone in this branch means every size and
                ' combination sharing that number falls into one row; with one item id selected
                ' this gives a single row.
                strSQL = strSQL & " GROUP BY tblDefProducts.Product_number"
            Else

                strSQL = strSQL & "SELECT tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS ProductCode, SUM(tblStrItems.net_dispatch_qty) " & _
                "AS In_Transit_A into TmpIntransit FROM tblStrs INNER JOIN tblStrItems ON " & _
                "tblStrs.str_id = tblStrItems.str_id INNER JOIN tblProductItem ON " & _
                "tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " & _
                "tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " & _
                "tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " & _
                "tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id " & _
                "WHERE tblStrs.receive_status = 'Awaited' AND tblStrs.dispatch_status = 'Dispatched' AND " & _
                "(tblProductItem.Product_Item_ID = " & intProductItemID & ")"
                If chkApplyDate.Checked Then
                    strSQL = strSQL & " AND (tblStrs.dispatch_date BETWEEN '" & Format(FromDate, pbDateFormat) & "' AND '" & Format(ToDate, pbDateFormat) & "')"
                End If
                strSQL = strSQL & " GROUP BY tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code"
            End If
            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQL)
            ' InTransit sums the single grouped value; with no awaiting transfers the table is
            ' empty and the total becomes 0.
            strSQL = "Select Sum(isnull(In_Transit_A,0)) from TmpIntransit "
            rsTotIntransit = obj.ReturnDataRow(strSQL, Trans)
            If Not rsTotIntransit Is Nothing Then
                InTransit = Val(rsTotIntransit.Item(0).ToString)
            Else
                InTransit = 0
            End If

            '-----------------------------
            ' Temp TotLossesPacking 
            '-------------------------
            strSQL = "    if exists(select * from sysobjects where name = " & _
"'TmpLossesPacking' and xtype in ('U')) drop table TmpLossesPacking "

            ' Packing-shop count lines with the check matched on pcheck_id alone. Unlike
            ' TmpLosses, there is no closed-status test and no nonzero-difference test, so zero
            ' rows and open checks are included. Loss has the same sign as in TmpLosses.
            If UCase(GetSystemConfigurationValue("product_code_only")) = "TRUE" Then
                strSQL = strSQL & "SELECT tblDefProducts.Product_number AS ProductCode, " & _
             "tblProductItem.Product_ID, tblProductItem.Size_ID, tblProductItem.Combinition_ID, " & _
             "tblDefShops.shop_code, " & _
             " 'PhyInv Wastage' AS WastageCode, tblPhysicalInventoryChecks.check_date, " & _
              " -( tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity) AS Loss " & _
              " into TmpLossesPacking FROM tblPhysicalInventoryItems INNER JOIN   " & _
             " tblDefShopGroups INNER JOIN tblDefShops ON tblDefShopGroups.shop_group_id = tblDefShops.shop_group_id ON  " & _
             "tblPhysicalInventoryItems.shop_id = tblDefShops.shop_id " & _
             "INNER JOIN tblPhysicalInventoryChecks ON" & _
              " tblPhysicalInventoryItems.pcheck_id = tblPhysicalInventoryChecks.pcheck_id" & _
              " INNER JOIN  " & _
             " tblDefProducts INNER JOIN  tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN  " & _
              " tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id ON " & _
             "  tblPhysicalInventoryItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN  " & _
             "  tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " & _
             " " & _
             " WHERE tblDefShopGroups.field_name = 'Packing Shop' AND (tblProductItem.Product_Item_ID = " & intProductItemID & ")"


                If chkApplyDate.Checked Then
                    strSQL = strSQL & " AND (tblPhysicalInventoryChecks.check_date BETWEEN '" & Format(FromDate, pbDateFormat) & "' AND '" & Format(ToDate, pbDateFormat) & "')  "
                End If

                strSQL = strSQL & " ORDER BY WastageCode"
            Else

                strSQL = strSQL & "SELECT tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS ProductCode, " & _
             "tblProductItem.Product_ID, tblProductItem.Size_ID, tblProductItem.Combinition_ID, " & _
             "tblDefShops.shop_code, " & _
             " 'PhyInv Wastage' AS WastageCode, tblPhysicalInventoryChecks.check_date, " & _
              " -(tblPhysicalInventoryItems.System_Quantity - tblPhysicalInventoryItems.Physical_Quantity ) AS Loss " & _
              " into TmpLossesPacking FROM tblPhysicalInventoryItems INNER JOIN   " & _
             " tblDefShopGroups INNER JOIN tblDefShops ON tblDefShopGroups.shop_group_id = tblDefShops.shop_group_id ON  " & _
             "tblPhysicalInventoryItems.shop_id = tblDefShops.shop_id " & _
             "INNER JOIN tblPhysicalInventoryChecks ON" & _
              " tblPhysicalInventoryItems.pcheck_id = tblPhysicalInventoryChecks.pcheck_id" & _
              " INNER JOIN  " & _
             " tblDefProducts INNER JOIN  tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN  " & _
              " tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id ON " & _
             "  tblPhysicalInventoryItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN  " & _
             "  tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " & _
             " " & _
             " WHERE tblDefShopGroups.field_name = 'Packing Shop' AND (tblProductItem.Product_Item_ID = " & intProductItemID & ")"


                If chkApplyDate.Checked Then
                    strSQL = strSQL & " AND (tblPhysicalInventoryChecks.check_date BETWEEN '" & Format(FromDate, pbDateFormat) & "' AND '" & Format(ToDate, pbDateFormat) & "') "
                End If

                strSQL = strSQL & " ORDER BY WastageCode"

            End If
            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQL)

            ' This total goes to StrLosses, which the report receives as "STRLosses".
            strSQL = "Select Sum(isnull(Loss,0)) from TmpLossesPacking "
            rsTotLossPacking = obj.ReturnDataRow(strSQL, Trans)
            If Not rsTotLossPacking Is Nothing Then
                StrLosses = Val(rsTotLossPacking.Item(0).ToString)
            Else
                StrLosses = 0
            End If
            ' Committing makes all work tables and their contents visible to the report together.
            Trans.Commit()
        Catch ex As Exception
            ' The error is shown here and re-thrown, so the caller stops after a failure.
            MsgBox(ex.Message)
            ' Rolling back undoes every drop and create since BeginTransaction, so tables left
            ' from an earlier successful run stay as they were.
            Trans.Rollback()
            Throw
        Finally
            ' The connection is closed on both success and failure; the transaction is already
            ' committed or rolled back by then.
            conn.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Startup order matters: the security list is loaded first, the product selector is
    ''' configured, and the date range is prepared. The report template control is then wired to
    ''' this form, the selector and both pickers, and ApplySecurity runs last because it reads
    ''' mobjControlList.
    ''' </summary>
    Private Sub frmSalePersonWiseSalesReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            Me.ctrlProductSelection.ConfigureControl()
            ' The from-date moves one year back from whatever the picker held, giving a default
            ' one-year range ending at the to-date.
            dtpFromDate.Value = dtpFromDate.Value.AddYears(-1)
            ' Called directly so the pickers' Enabled state matches the checkbox from the start;
            ' the handler ignores its arguments.
            chkApplyDate_CheckedChanged(Me, Nothing)


            SetButtonImages()
            ' The template control is given both pickers so a chosen template can set the range;
            ' its index-0 choice is handled in UiCtrlReportTemplate1_SelectIndexChange.
            UiCtrlReportTemplate1.Form = Me
            UiCtrlReportTemplate1.Control = ctrlProductSelection
            UiCtrlReportTemplate1.StartDateTimePicker = dtpFromDate
            UiCtrlReportTemplate1.EndDateTimePicker = dtpToDate
            UiCtrlReportTemplate1.ConfigureControl()
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.AddNew)


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each time the form becomes active, the MDI shop combo is set with False, since this report
    ''' picks products, not a shop.
    ''' </summary>
    Private Sub frmSalePersonWiseSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Exit and five data-entry buttons share this handler and all close the form; ApplySecurity
    ''' keeps the five data-entry buttons disabled.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnSave.Click, btnCancel.Click, btnNew.Click, btnUpdate.Click, btnDelete.Click

        Me.Close()
    End Sub


    ''' <summary>
    ''' Navigation has no record set to move through on this report, so the clicks do nothing.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLast.Click, btnPrevious.Click, btnFirst.Click, btnNext.Click

    End Sub


    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' "=" binds tighter than And, so this reads as Control pressed And (key = X); Ctrl+X
            ' closes the form only while Exit is enabled.
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try


    End Sub

    Private Sub frmSalePersonWiseSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub


    ''' <summary>
    ''' Generate validates the product selection and then runs the audit query; any exception from
    ''' ShowResult is shown here.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            If IsValidate() = False Then Exit Sub
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Carries no Handles clause and has an empty body.
    ''' </summary>
    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As Zenbevel.IndexEventArgs)


    End Sub

    ''' <summary>
    ''' Carries no Handles clause and has an empty body.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' The pickers are usable only while the date filter is on; the queries read their values only
    ''' when chkApplyDate is checked.
    ''' </summary>
    Private Sub chkApplyDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkApplyDate.CheckedChanged
        dtpFromDate.Enabled = chkApplyDate.Checked
        dtpToDate.Enabled = chkApplyDate.Checked
    End Sub

    ''' <summary>
    ''' Prints the audit detail for the product item in the current grid row. Order: read the item
    ''' id, rebuild the work tables and totals, store report parameters, then open the viewer.
    ''' intShopID is not set here because InsertDataInTempTables filters by item only.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Dim frm As ShopAuditingViewer

        ' Without a current row there is no item to audit, for example before Generate has filled
        ' the grid.
        If grdAllRecords.GetRow Is Nothing Then
            ShowValidationMessage(GetMessageString("gMsgSelectPrdValidation"))
            Exit Sub
        End If

        ' The id comes from the hidden first column; ApplyGridSettings hides it but keeps it in
        ' the row.
        intProductItemID = grdAllRecords.GetRow.Cells(EnumGridDetail.product_item_id).Value

        ' An id of 0 is rejected with the same message as a missing row, so a row without a real
        ' item id goes no further.
        If Val(intProductItemID) = 0 Then
            ShowValidationMessage(GetMessageString("gMsgSelectPrdValidation"))
            Exit Sub
        End If

        ' InsertDataInTempTables has already shown its error and rolled back, so on failure this
        ' handler just stops without sending parameters or opening the viewer.
        Try
            Call InsertDataInTempTables()
        Catch ex As Exception
            Exit Sub
        End Try

        ' Must follow the table rebuild so the totals passed on belong to this item.
        FunAddReportPramaters()
        ' The viewer is shown without blocking and takes this form's title.
        frm = New ShopAuditingViewer()
        frm.Text = Me.Text
        frm.Show()
    End Sub

    ''' <summary>
    ''' Template index 0 resets the range to the last year by the server's clock, so the range does
    ''' not depend on the client's clock; other templates leave the pickers as the template control
    ''' set them.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.AddYears(-1)
                dtpToDate.Value = CBOCollectionDAL.GetServerDateTime
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
