' Prints the selected stock transfer request (STR) and handles the STR list's filters,
' price-column toggles, cancellation, grid edits and session imports. The print handler builds one
' SQL query for the STR in grid row column 0 and stores the rows in ObjReportDataTable. It then
' sets strbtnControl to the clicked button's name and calls FunAddReportPramaters, which reads
' both of those to choose a report file and parameters. It places them in gObjMyAppHashTable
' before a report viewer is opened. Most filter controls just rerun btnSearch_Click, and session
' updates replay scanned product codes through the dispatch or receive product box.
Imports System.Data.SqlClient
Imports Utility.Utility
Partial Public Class frmSTRProcess
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Implements IReportsInterface

#Region "Declarations"

#End Region

#Region "General Report Criteria Declaration"

#End Region

#Region "Controls"
#End Region

    ''' <summary>
    ''' Serves three buttons. The sender's Name later decides which report layout is used, so the
    ''' query built here is the same for all three.
    ''' </summary>
    Private Sub btnSTRPrintPrice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSTRPrintPrice.Click, btnSTRPrintSS.Click, btnPrintSTR.Click
        If grdAllRecords.RowCount <= 0 Then
            ShowInformationMessage(GetMessageString("gMsgNoSTRSelectedForPrinting"))
            Exit Sub
        End If
        ' Cleared so the call to Print_Report below runs with no button name set; the real name is
        ' assigned only after the data table is filled.
        strbtnControl = ""
        ' Starting size count for the single-sheet layout choice in FunAddReportPramaters; at 8
        ' the ordinary layout is chosen, and only a value above 9 picks the 16-size one.
        rptSizeCount = 8
        Dim btnStrReport As Button = CType(sender, Button)
        Dim strQuery As String = ""
        Dim strQuery1 As String = ""
        Dim strWhereCluase As String = ""
        Dim strRptTitle As String = ""
        ' Each item line gives its own row, so two item lines with the same product, carton and
        ' quantities both print.
        strQuery = " SELECT " & _
                   "TOP 100 PERCENT " & _
                   "tblStrs.str_master_id, " & _
                   "tblStrs.str_number, " & _
                   "tblStrs.str_status, " & _
                   "TblSecurityUser3.User_name AS IssuedBy, " & _
                   "TblSecurityUser1.User_name AS DispatchedBy, " & _
                   "TblSecurityUser2.User_name AS ReceivedBy, " & _
                   "tblStrs.issue_date, " & _
                   "tblStrs.str_mode, " & _
                   " tblStrs.dispatch_date, " & _
                   "tblDefShops.shop_name AS DispatchShop, " & _
                   "tblStrs.dispatch_status, " & _
                   "tblStrs.receive_date, " & _
                   " tblDefShops1.shop_name AS ReceiveShop, "

        ' When the product_code_only setting is true, the code shown is the bare product number,
        ' e.g. "[ ABC ]". Otherwise size and combination codes are joined on, e.g. "[ ABC-M-RED
        ' ]". Convert.ToBoolean throws if the setting is not "True" or "False".
        If Convert.ToBoolean(Utility.Utility.GetSystemConfigurationValue("product_code_only").ToString()) Then
            ' Each option fills the same alias Product_number, so the report's sort and grouping
            ' do not depend on which option is picked. With none of the three checked, none of
            ' these columns are added.
            If optBoth.Checked Then
                strQuery = strQuery & " tblStrs.receive_status, tblStrs.delivery_media, tblStrs.Dispatch_Delivery_Media, tblStrs.Ref_No, tblStrs.comments, tblStrItems.carton_no, " & _
                                      "' [ ' + tblDefProducts.Product_number  + ' ]' +  '     ' + tblDefProducts.item_name  AS Product_number, tblDefCombinitions.field_name AS CombName, " & _
                                      "tblDefSizes.field_code AS SizeCode, tblDefCombinitions.field_code AS CombCode, tblStrItems.str_quantity, " & _
                                       " tblStrItems.dispatch_quantity,"
            ElseIf optProductName.Checked Then
                ' The name option puts item_name in Product_number and adds the product number as
                ' a separate Code column, so both are still available to the report.
                strQuery = strQuery & " tblStrs.receive_status, tblStrs.delivery_media, tblStrs.Dispatch_Delivery_Media, tblStrs.Ref_No, tblStrs.comments, tblStrItems.carton_no, " & _
                                      " tblDefProducts.item_name  AS Product_number, tblDefCombinitions.field_name AS CombName, tblDefProducts.Product_number as Code, " & _
                                      "tblDefSizes.field_code AS SizeCode, tblDefCombinitions.field_code AS CombCode, tblStrItems.str_quantity, " & _
                                       " tblStrItems.dispatch_quantity, "
            ElseIf optProductCode.Checked Then
                strQuery = strQuery & " tblStrs.receive_status, tblStrs.delivery_media, tblStrs.Dispatch_Delivery_Media, tblStrs.Ref_No, tblStrs.comments, tblStrItems.carton_no, " & _
                                      "' [ ' + tblDefProducts.Product_number + ' ]'  AS Product_number, tblDefCombinitions.field_name AS CombName, " & _
                                      " tblDefSizes.field_code AS SizeCode, tblDefCombinitions.field_code AS CombCode, tblStrItems.str_quantity, " & _
                                       " tblStrItems.dispatch_quantity, "
            End If
        Else
            If optBoth.Checked Then
                strQuery = strQuery & " tblStrs.receive_status, tblStrs.delivery_media, tblStrs.Dispatch_Delivery_Media, tblStrs.Ref_No, tblStrs.comments, tblStrItems.carton_no, " & _
                                      "' [ ' + tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code  + ' ]' + '    ' + tblDefProducts.item_name  AS Product_number, tblDefCombinitions.field_name AS CombName, " & _
                                      " tblDefSizes.field_code AS SizeCode, tblDefCombinitions.field_code AS CombCode, tblStrItems.str_quantity, " & _
                                       " tblStrItems.dispatch_quantity, "
            ElseIf optProductName.Checked Then
                ' Without product_code_only the name form also carries size code and combination
                ' name, e.g. "Shirt    M      Red".
                strQuery = strQuery & " tblStrs.receive_status, tblStrs.delivery_media, tblStrs.Dispatch_Delivery_Media, tblStrs.Ref_No, tblStrs.comments, tblStrItems.carton_no, " & _
                                      "tblDefProducts.item_name +  '    ' + tblDefSizes.field_code + '      ' + tblDefCombinitions.field_name  AS Product_number, tblDefCombinitions.field_name AS CombName, tblDefProducts.Product_number as Code, " & _
                                      "tblDefSizes.field_code AS SizeCode, tblDefCombinitions.field_code AS CombCode, tblStrItems.str_quantity, " & _
                                       " tblStrItems.dispatch_quantity, "
            ElseIf optProductCode.Checked Then
                strQuery = strQuery & " tblStrs.receive_status, tblStrs.delivery_media, tblStrs.Dispatch_Delivery_Media, tblStrs.Ref_No, tblStrs.comments, tblStrItems.carton_no, " & _
                                      "' [ ' + tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code  + ' ]'  AS Product_number, tblDefCombinitions.field_name AS CombName, " & _
                                      " tblDefSizes.field_code AS SizeCode, tblDefCombinitions.field_code AS CombCode, tblStrItems.str_quantity, " & _
                                       " tblStrItems.dispatch_quantity, "
            End If
        End If


        ' Both branches end up in a column named product_price, so the report reads one field
        ' whether cost or retail is shown. ISNULL turns a missing cost into 0.
        strQuery = strQuery & " tblStrItems.receive_quantity, " & _
                              IIf(optCostShow.Checked, "ISNULL(tblStrItems.cost_price, 0) AS product_price", "tblStrItems.product_price") & ", tblDefSizes.sort_order, " & _
                             "tblDefCombinitions.sort_order AS Expr1, " & _
                             "tblDefProducts.sort_order AS Expr2, " & _
                             "tblDefSizes.field_name AS Expr3,tblProductItem.CustomerSKUCode As SKUCode "

        ' The right outer joins keep tblStrs as the preserved side, so an STR with no item lines
        ' still returns one row with null item fields. Item lines whose product, size or
        ' combination has no match are dropped by the inner joins.
        strQuery += " FROM " & _
                    "tblDefShops RIGHT OUTER JOIN tblDefCombinitions INNER JOIN tblProductItem INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id " & _
                    "INNER JOIN tblStrItems ON tblProductItem.Product_Item_ID = tblStrItems.Product_Item_ID INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_id " & _
                    "RIGHT OUTER JOIN TblSecurityUser AS TblSecurityUser3 RIGHT OUTER JOIN tblStrs ON TblSecurityUser3.User_id = tblStrs.issue_user_id ON tblStrItems.str_id = tblStrs.str_id ON tblDefShops.shop_id = tblStrs.dispatch_shop_id " & _
                    "LEFT OUTER JOIN tblDefShops AS tblDefShops1 ON tblStrs.receive_shop_id = tblDefShops1.shop_id LEFT OUTER JOIN " & _
                    "TblSecurityUser AS TblSecurityUser2 ON tblStrs.receive_user_id = TblSecurityUser2.User_id LEFT OUTER JOIN " & _
                    "TblSecurityUser AS TblSecurityUser1 ON tblStrs.dispatch_user_id = TblSecurityUser1.User_id " & _
                    " Where (tblStrs.str_id = " + CLng(grdAllRecords.GetValue(0)).ToString + ") "


        ' Product_number here is the computed alias, so items sort by product sort order, then by
        ' the displayed text, then by combination and size order.
        strQuery += " ORDER BY tblDefProducts.sort_order, Product_number, tblDefCombinitions.sort_order, tblDefSizes.sort_order, tblDefSizes.field_name "

        ' Kept in a form field because FunAddReportPramaters reads the same rows for carton
        ' numbers and the data source.
        ObjReportDataTable = New DAL.STRProcessDAL().GetAll(strQuery)

        If btnStrReport.Name = "btnSTRPrintSS" Then
            Print_Report(False)
        End If
        ' Must be set before FunAddReportPramaters, which branches on this exact button name.
        strbtnControl = btnStrReport.Name
        ' Parameters are stored before the viewer is created and shown non-modally.
        FunAddReportPramaters()

        Dim objReportViewerNew As New rptViewer

        objReportViewerNew.Text = Me.Text
        objReportViewerNew.Show()
    End Sub

    ''' <summary>
    ''' Empty body, so the function returns Nothing.
    ''' </summary>
    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function

    ''' <summary>
    ''' Chooses the .rpt file and parameters from strbtnControl and form options, and stores them
    ''' under ReportHashTableKey. Hashtable.Add throws if that key is still present from an earlier
    ''' print.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Try
            Dim strCartons As String = ""
            Dim objHashTable As Hashtable = New Hashtable
            Dim objDispatchShopTable, objReceiveShopTable As DataTable
            Dim strstringquery As String

            ' Finds out if the current user's shop is this STR's dispatch shop. For example, an
            ' STR dispatched from shop 3 matches a user in shop 3 and returns one row.
            strstringquery = " select dispatch_shop_id from tblStrs where str_id = " & CLng(grdAllRecords.GetValue(0)).ToString & " and dispatch_shop_id = " & gObjUserInfo.ShopInfo.ShopID & " "
            Dim objreport As DALReports = New DALReports
            objDispatchShopTable = objreport.GetDataTable(strstringquery)
            BlnStrStatus = False

            If objDispatchShopTable.Rows.Count > 0 Then
                BlnStrStatus = True
            End If

            ' BlnStrStatus ends True only when the user's shop dispatched the STR and did not
            ' receive it. It stays False when the same shop is on both sides.
            strstringquery = " select receive_shop_id from tblStrs where str_id = " & CLng(grdAllRecords.GetValue(0)).ToString & " and receive_shop_id = " & gObjUserInfo.ShopInfo.ShopID & " "
            Dim objreport1 As DALReports = New DALReports
            objReceiveShopTable = objreport1.GetDataTable(strstringquery)

            ' Count is implicitly converted, so any nonzero row count counts as True.
            If objReceiveShopTable.Rows.Count Then
                BlnStrStatus = False
            End If


            ' Joins carton numbers with no separator, one per row; cartons "1", "1", "2" give
            ' "112", and a null carton adds nothing.
            For Count As Integer = 0 To ObjReportDataTable.Rows.Count - 1 Step 1
                strCartons &= ObjReportDataTable.Rows(Count)("carton_no").ToString()
            Next

            ' The print handler only sets btnSTRPrintPrice, btnSTRPrintSS or btnPrintSTR. The
            ' discount and SKU branches therefore respond to other values of strbtnControl.
            If strbtnControl = "btnSTRDiscount" Then
                objHashTable.Add("Cartons", strCartons)
                ' This branch and the single-sheet branch take price type from optCost, while the
                ' ordinary branch uses optCostShow.
                objHashTable.Add("PriceType", IIf(optCost.Checked, "Cost", "Retail"))
                objHashTable.Add("ProductQtyRound", Val(gintQtyRound))
                objHashTable.Add("blnEnablePointInQty", Val(gintQtyRound))
                objHashTable.Add("ReportPath", "\Inventory Reports\crptStDiscount.rpt")
            ElseIf strbtnControl <> "btnSTRPrintSS" Then
                objHashTable.Add("ProductQtyRound", Val(gintQtyRound))
                objHashTable.Add("PriceType", IIf(optCostShow.Checked, "Cost", "Retail"))
                objHashTable.Add("Cartons", strCartons)
                ' For btnPrintSTR the 3-inch checkbox picks the layout. Only the 3-inch report
                ' gets StrType, the shop check computed above.
                If strbtnControl = "btnPrintSTR" AndAlso chk_3inch.Checked = False Then
                    objHashTable.Add("ReportPath", "\Inventory Reports\crptSt.rpt")
                ElseIf strbtnControl = "btnPrintSTR" AndAlso chk_3inch.Checked = True Then
                    objHashTable.Add("StrType", BlnStrStatus)
                    objHashTable.Add("ReportPath", "\Inventory Reports\crptStr3inch.rpt")
                ElseIf strbtnControl = "btnSTRPrintSKU" Then
                    objHashTable.Add("ReportPath", "\Inventory Reports\crptStWithSKU.rpt")
                Else
                    objHashTable.Add("ReportPath", "\Inventory Reports\crptStrNew.rpt")
                End If
                ' The rows are also stored in gReportDataTable and passed as DataTable only in
                ' this branch.
                gReportDataTable = ObjReportDataTable
                objHashTable.Add("DataTable", gReportDataTable)
            Else
                objHashTable.Add("Cartons", strCartons)
                objHashTable.Add("PriceType", IIf(optCost.Checked, "Cost", "Retail"))
                objHashTable.Add("ProductQtyRound", Val(gintQtyRound))
                objHashTable.Add("blnEnablePointInQty", Val(gintQtyRound))
                ' With rptSizeCount at 8 from the print handler, crptStrSS.rpt is used unless the
                ' count exceeds 9.
                If rptSizeCount > 9 Then
                    objHashTable.Add("ReportPath", "\Inventory Reports\crptStrSS16.rpt")
                Else
                    objHashTable.Add("ReportPath", "\Inventory Reports\crptStrSS.rpt")
                End If
            End If
            ' Print and export rights are always granted for these reports.
            objHashTable.Add("PrintRights", "True")
            objHashTable.Add("ExportRights", "True")
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.ReportHashTableKey, objHashTable)
        Catch ex As Exception
            ' Errors are passed on to the caller; the print handler has no handler around this
            ' call, so they surface from the click.
            Throw ex
        End Try
    End Sub

    Private Sub txtMasterSTRNoFrom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMasterSTRNoFrom.KeyPress
        ' Accepts only digit keys and Backspace (character code 8); setting Handled drops any
        ' other key.
        If Not (IsNumeric(e.KeyChar) Or Asc(e.KeyChar) = 8) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtMasterSTRNoTo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMasterSTRNoTo.KeyPress
        If Not (IsNumeric(e.KeyChar) Or Asc(e.KeyChar) = 8) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Each filter change reruns the search at once with null sender and args, so btnSearch_Click
    ''' must not rely on them.
    ''' </summary>
    Private Sub ddlDispatchShopFilter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlDispatchShopFilter.SelectedIndexChanged
        btnSearch_Click(Nothing, Nothing)
    End Sub

    Private Sub ddlReceiveShopFilter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlReceiveShopFilter.SelectedIndexChanged
        btnSearch_Click(Nothing, Nothing)
    End Sub

    Private Sub ddlSTRStatusFilter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlSTRStatusFilter.SelectedIndexChanged
        btnSearch_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The grid is refreshed before the status list is rebuilt, so that search uses the status
    ''' choice as it was.
    ''' </summary>
    Private Sub optDispatchFilter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDispatchFilter.CheckedChanged
        btnSearch_Click(Nothing, Nothing)
        FillStatusList()
    End Sub

    Private Sub OptReceiveFilter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptReceiveFilter.CheckedChanged
        btnSearch_Click(Nothing, Nothing)
        FillStatusList()
    End Sub

    Private Sub dtpEndDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpEndDate.ValueChanged
        btnSearch_Click(Nothing, Nothing)
    End Sub

    Private Sub dtpStartDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpStartDate.ValueChanged
        btnSearch_Click(Nothing, Nothing)
    End Sub

    Private Sub optIssue_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optIssue.CheckedChanged
        btnSearch_Click(Nothing, Nothing)
    End Sub

    Private Sub optDispatch_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDispatch.CheckedChanged
        btnSearch_Click(Nothing, Nothing)
    End Sub

    Private Sub optReceive_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optReceive.CheckedChanged
        btnSearch_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Only the upper STR-number box triggers a search when focus leaves it.
    ''' </summary>
    Private Sub txtMasterSTRNoTo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMasterSTRNoTo.LostFocus
        btnSearch_Click(Nothing, Nothing)
    End Sub

    Private Sub optRetail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRetail.CheckedChanged
        ' Acts only for the option being checked; the event raised for the option being cleared
        ' changes nothing. Retail shows grid columns 5 and 8 and hides 6 and 9.
        If optRetail.Checked = True Then
            grdAllRecords.RootTable.Columns(6).Visible = False
            grdAllRecords.RootTable.Columns(9).Visible = False
            grdAllRecords.RootTable.Columns(5).Visible = True
            grdAllRecords.RootTable.Columns(8).Visible = True
        End If
    End Sub

    Private Sub optCost_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optCost.CheckedChanged
        ' Cost shows columns 6 and 9 and hides 5 and 8, the reverse of the retail option.
        If optCost.Checked = True Then
            grdAllRecords.RootTable.Columns(6).Visible = True
            grdAllRecords.RootTable.Columns(9).Visible = True
            grdAllRecords.RootTable.Columns(5).Visible = False
            grdAllRecords.RootTable.Columns(8).Visible = False
        End If
    End Sub

    Private Sub optBothRC_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optBothRC.CheckedChanged
        ' Shows both the retail and the cost pair of columns.
        If optBothRC.Checked = True Then
            grdAllRecords.RootTable.Columns(6).Visible = True
            grdAllRecords.RootTable.Columns(9).Visible = True
            grdAllRecords.RootTable.Columns(5).Visible = True
            grdAllRecords.RootTable.Columns(8).Visible = True
        End If
    End Sub

    Private Sub btnCancelSTR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelSTR.Click
        Try
            If Me.grdAllRecords.RowCount <= 0 Then
                ShowInformationMessage(GetMessageString("gMsgSTRSelectionValidation"))
                Exit Sub
            ElseIf Me.grdAllRecords.GetValue(14).ToString <> "Awaited" Then
                ShowInformationMessage(GetMessageString("gMsgSTRCannotCancel"))
                Exit Sub
            ElseIf MsgBox(GetMessageString("gMsgSTRCancelConfirmation") + Me.grdAllRecords.GetValue(2).ToString, MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, GetMessageString("gMsgSTRBeCareful")) = MsgBoxResult.Yes Then
                If MsgBox(GetMessageString("gMsgSTRCancelConfirmation1") + Me.grdAllRecords.GetValue(2).ToString, MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, GetMessageString("gMsgSTRCanceling")) = MsgBoxResult.Yes Then
                    mobjModel = New Model.STRProcess
                    With mobjModel
                        .STRID = Me.grdAllRecords.GetValue(0).ToString
                        ' The cancellation time comes from the server, not the local clock.
                        .DispatchedDate = DAL.CBOCollectionDAL.GetServerDateTime()
                    End With
                    Dim objDALSTRProcess As New DAL.STRProcessDAL()
                    objDALSTRProcess.CancelSTR(mobjModel)
                    ' The flag is raised while the grid refills and cleared right after.
                    blnIsFormLoading = True
                    FillSTRGrid(0)
                    blnIsFormLoading = False
                    ' The linked STR list and the other controls are refilled only when the
                    ' refreshed grid still has rows.
                    If Me.grdAllRecords.RecordCount > 0 Then
                        If Not blnIsFormLoading Then
                            FillLinkedSTRsListBox()
                            FillOjects()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure during cancellation or reload is shown as a message and not rethrown.
            Call ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub grdDispatchReceipt_RecordUpdated(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdDispatchReceipt.RecordUpdated

    End Sub

    Private Sub grdDispatchReceipt_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles grdDispatchReceipt.UpdatingCell
        ' Editing column 7 sets column 8 to the new value times column 12, e.g. 4 × 250 = 1000.
        ' Val yields 0 for text that is not a number.
        If e.Column.Index = 7 Then
            grdDispatchReceipt.GetRow.BeginEdit()
            grdDispatchReceipt.GetRow.Cells.Item(8).Value = Val(e.Value.ToString) * Val(Me.grdDispatchReceipt.GetRow.Cells(12).Value.ToString)
            grdDispatchReceipt.GetRow.EndEdit()
        End If
        ' Column 9 drives column 10 with the same multiplier from column 12.
        If e.Column.Index = 9 Then
            grdDispatchReceipt.GetRow.BeginEdit()
            grdDispatchReceipt.GetRow.Cells.Item(10).Value = Val(e.Value.ToString) * Val(Me.grdDispatchReceipt.GetRow.Cells(12).Value.ToString)
            grdDispatchReceipt.GetRow.EndEdit()
        End If
    End Sub

    Private Sub SessionControl_GetUpdatedData(ByVal sender As uiCtrlSessions) Handles SessionControl.GetUpdatedData
        ' The dispatch group is checked first, so when both groups are enabled the updates go to
        ' the dispatch product box.
        If Me.grpDispatch.Enabled Then
            Try
                Dim tableUpdates As DataTable = New DataTable
                tableUpdates = sender.TblUpdates
                ' A null update table exits before blnSession is set, so the flags are left
                ' unchanged.
                If tableUpdates Is Nothing Then
                    Exit Sub
                Else
                    blnSession = True
                    For Each dr As DataRow In tableUpdates.Rows
                        ' Prefixing "" turns a DBNull quantity into an empty string, so Val
                        ' returns 0 and does not throw.
                        dblSessionQty = Val("" & dr("Quantity"))
                        txtDispatchedProducts.Text = ""
                        txtDispatchedProducts.txtProductCode.Text = CType(dr("ProductCode"), String)
                        txtDispatchedProducts.UsingForSessions = True
                        ' Calls the box's validating handler directly, so each code is processed
                        ' as if it had been typed. dblSessionQty holds this row's quantity only
                        ' for that call.
                        txtDispatchedProducts.txtProductCode_Validating(txtDispatchedProducts.txtProductCode, Nothing)
                        dblSessionQty = 0
                        txtDispatchedProducts.txtProductCode.Text = ""
                        txtDispatchedProducts.UsingForSessions = False
                    Next
                    ' Resets the shared session state after the loop, so later manual entries do
                    ' not use a session quantity.
                    dblSessionQty = 0
                    txtDispatchedProducts.txtProductCode.Text = ""
                    blnSession = False
                End If
            Catch ex As Exception
                Call ShowErrorMessage(ex.Message)
            End Try
        ElseIf Me.grpReceive.Enabled Then
            Try
                Dim tableUpdates As DataTable = New DataTable
                tableUpdates = sender.TblUpdates
                If tableUpdates Is Nothing Then
                    Exit Sub
                Else
                    blnSession = True
                    For Each dr As DataRow In tableUpdates.Rows
                        ' Same replay as the dispatch branch, using the receive product box.
                        dblSessionQty = Val("" & dr("Quantity"))
                        txtReceiveProducts.Text = ""
                        txtReceiveProducts.txtProductCode.Text = CType(dr("ProductCode"), String)
                        txtReceiveProducts.UsingForSessions = True
                        txtReceiveProducts.txtProductCode_Validating(txtDispatchedProducts.txtProductCode, Nothing)
                        dblSessionQty = 0
                        txtReceiveProducts.txtProductCode.Text = ""
                        txtReceiveProducts.UsingForSessions = False
                    Next
                    dblSessionQty = 0
                    txtReceiveProducts.txtProductCode.Text = ""
                    blnSession = False
                End If
            Catch ex As Exception
                Call ShowErrorMessage(ex.Message)
            End Try
        End If
    End Sub

    Private Sub grpFilterGrid_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grpFilterGrid.Enter

    End Sub

End Class
