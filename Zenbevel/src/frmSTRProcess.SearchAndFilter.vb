' Builds and runs the stock transfer record search behind the form's filter panel.
' ApplyUserBasedSettings sets default filters and enables controls by user group. Both the
' date-range check box and the Search button end in btnSearch_Click, which validates the filters
' and calls FillSTRGrid to build one SQL statement from blnIsHOAccount, the signed-in user's shop
' and the filter controls. After a search that returns records it loads the linked STR list and
' related objects, then sets the retail/cost display options. State is shared through form fields
' (blnIsFormLoadMode, blnIsFormLoading, BlnFirstTime) and the global gObjUserInfo, and the
' adjustment button moves the selected record into the adjustment tab.
#Region " Imports "

Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports Janus.Windows.GridEX
#End Region

Partial Public Class frmSTRProcess
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Implements IReportsInterface


#Region "Global Declarations "
#End Region


#Region "Stock Transfer Record Selection & Filter Panel"
    ''' <summary>
    ''' Builds one SELECT over tblStrs with per-STR quantity and value totals and passes it to
    ''' GetAllRecords; errors go back to the caller. StrID defaults to 0, and 0 means no
    ''' single-record restriction. The query's shape depends on the account: head-office accounts
    ''' can filter by any status, by both shops and by STR number range, while other accounts see
    ''' only STRs dispatched from, or received at, their own shop, depending on which filter option
    ''' is checked.
    ''' </summary>
    Private Sub FillSTRGrid(Optional ByVal StrID As Single = 0)
        Dim StrSQL As String = ""
        Try
            ' The grid is unbound before the query is built, so a failure while building the query
            ' leaves it empty rather than showing the previous results.
            grdAllRecords.DataSource = Nothing
            ' Head-office branch. The derived table Qty sums tblStrItems per str_id: order,
            ' dispatch and receive quantities, plus each quantity times product_price or
            ' cost_price, with a missing price counted as 0. For example, 4 dispatched at price
            ' 2.5 plus 6 at no price gives a Dispatch_Value of 10.
            If blnIsHOAccount Then
                ' The [Delivery Media] column expression is whatever text
                ' Utility.gstrInputLanguage holds at run time. For the status filter, index 0 of
                ' ddlSTRStatusFilter selects every record whose status is not an empty string, and
                ' any other index matches the selected text exactly, with apostrophes doubled to
                ' keep the literal intact.
                StrSQL = " SELECT tblStrs.str_id [STR ID], tblStrs.str_master_id [Master STR ID], tblStrs.str_number [STR Number], Qty.Order_Qty [Order Qty], Qty.Dispatch_Qty AS [Dispatch Qty], " & _
                        " Qty.Dispatch_Value [Dispatch Value], Qty.Dispatch_Cost_Value [Dispatch Cost Value], Qty.Receive_Qty AS [Receive Qty], Qty.Receive_Value AS [Receive Value], Qty.Receive_Cost_Value AS [Receive CostValue], tblStrs.issue_date as [Issue Date], tblStrs.dispatch_date [Dispatch Date], tblStrs.dispatch_shop_id [Dispatch Shop ID], tblDefShops.shop_name AS [Dispatched From], tblStrs.dispatch_status [Dispatch status], TblSecurityUser1.User_name AS [Dispatched By], tblStrs.receive_date [receive date], " & _
                        " tblStrs.receive_shop_id [Receive shop ID], tblDefShops1.shop_name AS [Received on], tblStrs.receive_status [Receive Status], TblSecurityUser2.User_name AS [Received By], " & _
                        " tblStrs.str_status as [Str Status], tblStrs.str_mode [Str Mode], tblStrs.Dispatch_Delivery_Media AS [Dispatch Mode], TblSecurityUser.User_name as [User Name],  " & _
                        " tblStrs.Ref_No AS [Ref No], tblStrs.Comments as [Comments], " & Utility.gstrInputLanguage & " [Delivery Media]  " & _
                        " FROM tblStrs INNER JOIN " & _
                        " TblSecurityUser ON tblStrs.issue_user_id = TblSecurityUser.User_id INNER JOIN " & _
                        " tblDefShops ON tblStrs.dispatch_shop_id = tblDefShops.shop_id INNER JOIN " & _
                        " tblDefShops tblDefShops1 ON tblStrs.receive_shop_id = tblDefShops1.shop_id LEFT OUTER JOIN  " & _
                        " dbo.cboTableCollection ON dbo.tblStrs.delivery_media = dbo.cboTableCollection.CboID LEFT OUTER JOIN " & _
                        " (SELECT str_id, SUM(str_quantity) AS Order_Qty, SUM(dispatch_quantity) AS Dispatch_Qty, " & _
                        " SUM(dispatch_quantity * ISNULL(product_price, 0)) AS Dispatch_Value, SUM(dispatch_quantity * ISNULL(cost_price, 0)) AS Dispatch_Cost_Value, " & _
                        " SUM(receive_quantity) AS Receive_Qty, SUM(receive_quantity * ISNULL(product_price, 0)) AS Receive_Value, SUM(receive_quantity * ISNULL(cost_price, 0)) AS Receive_Cost_Value " & _
                        " From tblStrItems WHERE str_id IN (SELECT str_id From tblStrs WHERE  " & _
                        "(" & IIf(ddlSTRStatusFilter.SelectedIndex = 0, " tblStrs.str_status <> '' ", " tblStrs.str_status = '" & ddlSTRStatusFilter.Text.Replace("'", "''") & "'") & " )"
                ' The date clause inside the subquery only narrows which STRs get totals. Because
                ' Qty is LEFT JOINed, the same clause must be repeated in the outer WHERE to
                ' narrow the rows returned. The pickers are formatted as year-month-day with the
                ' time dropped, and BETWEEN includes both ends. If no date option is checked, no
                ' date clause is added.
                If chkIsDateRangeForFilter.Checked = True Then
                    If optReceive.Checked = True Then
                        StrSQL &= " AND tblStrs.receive_date BETWEEN '" & dtpStartDate.Value.ToString("yyyy-MM-dd") & "' AND '" & dtpEndDate.Value.ToString("yyyy-MM-dd") & "' "
                    ElseIf optDispatch.Checked = True Then
                        StrSQL &= " AND tblStrs.dispatch_date BETWEEN '" & dtpStartDate.Value.ToString("yyyy-MM-dd") & "' AND '" & dtpEndDate.Value.ToString("yyyy-MM-dd") & "'"
                    ElseIf optIssue.Checked = True Then
                        StrSQL &= " AND tblStrs.issue_date BETWEEN '" & dtpStartDate.Value.ToString("yyyy-MM-dd") & "' AND '" & dtpEndDate.Value.ToString("yyyy-MM-dd") & "'"
                    End If
                End If
                ' Closes the IN subquery and the derived table, then joins the dispatching and
                ' receiving users by LEFT JOIN so STRs not yet dispatched or received still
                ' appear. The outer WHERE repeats the status filter.
                StrSQL &= "   ) " & _
                        " GROUP BY str_id) Qty ON tblStrs.str_id = Qty.str_id LEFT OUTER JOIN " & _
                        " TblSecurityUser TblSecurityUser1 ON tblStrs.dispatch_user_id = TblSecurityUser1.User_id LEFT OUTER JOIN " & _
                        " TblSecurityUser TblSecurityUser2 ON tblStrs.receive_user_id = TblSecurityUser2.User_id " & _
                        " WHERE (" & IIf(ddlSTRStatusFilter.SelectedIndex = 0, " tblStrs.str_status <> '' ", " tblStrs.str_status = '" & ddlSTRStatusFilter.Text.Replace("'", "''") & "'") & " )"
                ' Index 0 of both shop lists means all shops, so a shop clause is added only for a
                ' later entry. SelectedValue is inserted as an unquoted number.
                If ddlDispatchShopFilter.SelectedIndex > 0 Then
                    StrSQL &= " AND (tblStrs.dispatch_shop_id = " & ddlDispatchShopFilter.SelectedValue.ToString & ")"
                End If
                If ddlReceiveShopFilter.SelectedIndex > 0 Then
                    StrSQL &= " AND (tblStrs.receive_shop_id = " & ddlReceiveShopFilter.SelectedValue.ToString & ")"
                End If
                If chkIsDateRangeForFilter.Checked = True Then
                    If optReceive.Checked = True Then
                        StrSQL &= " AND tblStrs.receive_date BETWEEN '" & dtpStartDate.Value.ToString("yyyy-MM-dd") & "' AND '" & dtpEndDate.Value.ToString("yyyy-MM-dd") & "' "
                    ElseIf optDispatch.Checked = True Then
                        StrSQL &= " AND tblStrs.dispatch_date BETWEEN '" & dtpStartDate.Value.ToString("yyyy-MM-dd") & "' AND '" & dtpEndDate.Value.ToString("yyyy-MM-dd") & "'"
                    ElseIf optIssue.Checked = True Then
                        StrSQL &= " AND tblStrs.issue_date BETWEEN '" & dtpStartDate.Value.ToString("yyyy-MM-dd") & "' AND '" & dtpEndDate.Value.ToString("yyyy-MM-dd") & "'"
                    End If
                End If
                ' The master STR number range applies only when its check box is ticked and the
                ' From box has text. The To box's trimmed text is used as given, and both bounds
                ' are compared as quoted literals.
                If chkISSTRNo.Checked Then
                    If txtMasterSTRNoFrom.Text <> String.Empty Then
                        StrSQL &= " AND tblStrs.str_master_id Between '" & txtMasterSTRNoFrom.Text.Trim.Replace("'", "''") & "' AND '" & txtMasterSTRNoTo.Text.Trim.Replace("'", "''") & "'"
                    End If
                End If
                ' For Single, Nothing compares as 0, so this adds the clause only when an ID was
                ' passed. For example, FillSTRGrid(57) appends " AND tblStrs.Str_ID = 57".
                If StrID <> Nothing Then StrSQL &= " AND tblStrs.Str_ID = " & StrID
                ' Filtering on CboTableName in the outer WHERE drops any STR whose delivery_media
                ' has no cboTableCollection row under that table name, even though the join itself
                ' is a LEFT JOIN. Newest master numbers come first, then newest STR numbers within
                ' each master.
                StrSQL &= " AND (dbo.cboTableCollection.CboTableName = N'cboDeliveryMedia') ORDER BY tblStrs.str_master_id DESC, tblStrs.str_number DESC "

            ElseIf Not blnIsHOAccount And optDispatchFilter.Checked Then
                ' Dispatch view for branch accounts: both the subquery and the outer query are
                ' fixed to the user's own shop as dispatcher and to dispatch_status equal to the
                ' selected text. Index 0 has no special meaning here, and no shop or STR-number
                ' filters apply.
                StrSQL = " SELECT tblStrs.str_id [STR ID], tblStrs.str_master_id [Master STR ID], tblStrs.str_number [STR Number], Qty.Order_Qty [Order Qty], Qty.Dispatch_Qty AS [Dispatch Qty], " & _
                        " Qty.Dispatch_Value [Dispatch Value], Qty.Dispatch_Cost_Value [Dispatch Cost Value], Qty.Receive_Qty AS [Receive Qty], Qty.Receive_Value AS [Receive Value], Qty.Receive_Cost_Value AS [Receive CostValue], tblStrs.issue_date as [Issue Date], tblStrs.dispatch_date [Dispatch Date], tblStrs.dispatch_shop_id [Dispatch Shop ID], tblDefShops.shop_name AS [Dispatched From], tblStrs.dispatch_status [Dispatch status], TblSecurityUser1.User_name AS [Dispatched By], tblStrs.receive_date [receive date], " & _
                        " tblStrs.receive_shop_id [Receive shop ID], tblDefShops1.shop_name AS [Received on], tblStrs.receive_status [Receive Status], TblSecurityUser2.User_name AS [Received By], " & _
                        " tblStrs.str_status as [Str Status], tblStrs.str_mode [Str Mode], tblStrs.Dispatch_Delivery_Media AS [Dispatch Mode], TblSecurityUser.User_name as [User Name],  " & _
                        " tblStrs.Ref_No AS [Ref No], tblStrs.Comments as [Comments], " & Utility.gstrInputLanguage & _
                        " [Delivery Media] " & _
                        " FROM tblStrs INNER JOIN " & _
                        " TblSecurityUser ON tblStrs.issue_user_id = TblSecurityUser.User_id INNER JOIN " & _
                        " tblDefShops ON tblStrs.dispatch_shop_id = tblDefShops.shop_id INNER JOIN " & _
                        " tblDefShops tblDefShops1 ON tblStrs.receive_shop_id = tblDefShops1.shop_id LEFT OUTER JOIN  " & _
                        " dbo.cboTableCollection ON dbo.tblStrs.delivery_media = dbo.cboTableCollection.CboID LEFT OUTER JOIN " & _
                        " (SELECT str_id, SUM(str_quantity) AS Order_Qty, SUM(dispatch_quantity) AS Dispatch_Qty, " & _
                        " SUM(dispatch_quantity * ISNULL(product_price, 0)) AS Dispatch_Value, SUM(dispatch_quantity * ISNULL(cost_price, 0)) AS Dispatch_Cost_Value, " & _
                        " SUM(receive_quantity) AS Receive_Qty, SUM(receive_quantity * ISNULL(product_price, 0)) AS Receive_Value, SUM(receive_quantity * ISNULL(cost_price, 0)) AS Receive_Cost_Value " & _
                        " From tblStrItems WHERE str_id IN (SELECT str_id From tblStrs WHERE  " & _
                        "(tblStrs.dispatch_shop_id = " & gObjUserInfo.ShopInfo.ShopID & ") AND (tblStrs.dispatch_status = '" & ddlSTRStatusFilter.Text.Replace("'", "''") & "') "
                ' Same date narrowing as in the head-office branch, applied first to the totals
                ' subquery and then again, below, to the outer rows.
                If chkIsDateRangeForFilter.Checked = True Then
                    If optReceive.Checked = True Then
                        StrSQL &= " AND tblStrs.receive_date BETWEEN '" & dtpStartDate.Value.ToString("yyyy-MM-dd") & "' AND '" & dtpEndDate.Value.ToString("yyyy-MM-dd") & "' "
                    ElseIf optDispatch.Checked = True Then
                        StrSQL &= " AND tblStrs.dispatch_date BETWEEN '" & dtpStartDate.Value.ToString("yyyy-MM-dd") & "' AND '" & dtpEndDate.Value.ToString("yyyy-MM-dd") & "'"
                    ElseIf optIssue.Checked = True Then
                        StrSQL &= " AND tblStrs.issue_date BETWEEN '" & dtpStartDate.Value.ToString("yyyy-MM-dd") & "' AND '" & dtpEndDate.Value.ToString("yyyy-MM-dd") & "'"
                    End If
                End If
                ' The outer WHERE repeats the shop and dispatch status conditions, because the
                ' LEFT JOINed totals alone would not limit which STRs are listed.
                StrSQL &= "   )" & _
                      " GROUP BY str_id) Qty ON tblStrs.str_id = Qty.str_id LEFT OUTER JOIN  " & _
                      " TblSecurityUser TblSecurityUser1 ON tblStrs.dispatch_user_id = TblSecurityUser1.User_id LEFT OUTER JOIN " & _
                      " TblSecurityUser TblSecurityUser2 ON tblStrs.receive_user_id = TblSecurityUser2.User_id " & _
                      " WHERE tblStrs.dispatch_shop_id = " & gObjUserInfo.ShopInfo.ShopID & " and (tblStrs.dispatch_status = '" & ddlSTRStatusFilter.Text.Replace("'", "''") & "')"
                If chkIsDateRangeForFilter.Checked = True Then
                    If optReceive.Checked = True Then
                        StrSQL &= " AND tblStrs.receive_date BETWEEN '" & dtpStartDate.Value.ToString("yyyy-MM-dd") & "' AND '" & dtpEndDate.Value.ToString("yyyy-MM-dd") & "' "
                    ElseIf optDispatch.Checked = True Then
                        StrSQL &= " AND tblStrs.dispatch_date BETWEEN '" & dtpStartDate.Value.ToString("yyyy-MM-dd") & "' AND '" & dtpEndDate.Value.ToString("yyyy-MM-dd") & "'"
                    ElseIf optIssue.Checked = True Then
                        StrSQL &= " AND tblStrs.issue_date BETWEEN '" & dtpStartDate.Value.ToString("yyyy-MM-dd") & "' AND '" & dtpEndDate.Value.ToString("yyyy-MM-dd") & "'"
                    End If
                End If
                ' Same single-record and delivery-media rules as the head-office branch, with the
                ' same ordering.
                If StrID <> Nothing Then StrSQL &= " AND tblStrs.Str_ID = " & StrID
                StrSQL &= " AND (dbo.cboTableCollection.CboTableName = N'cboDeliveryMedia') ORDER BY tblStrs.str_master_id DESC, tblStrs.str_number DESC"
            ElseIf Not blnIsHOAccount And OptReceiveFilter.Checked Then

                ' Receive view for branch accounts: mirrors the dispatch view but matches the
                ' user's shop as receiver and compares the selected text with receive_status.
                StrSQL = " SELECT tblStrs.str_id [STR ID], tblStrs.str_master_id [Master STR ID], tblStrs.str_number [STR Number], Qty.Order_Qty [Order Qty], Qty.Dispatch_Qty AS [Dispatch Qty], " & _
                      " Qty.Dispatch_Value [Dispatch Value], Qty.Dispatch_Cost_Value [Dispatch Cost Value], Qty.Receive_Qty AS [Receive Qty], Qty.Receive_Value AS [Receive Value], Qty.Receive_Cost_Value AS [Receive CostValue], tblStrs.issue_date as [Issue Date], tblStrs.dispatch_date [Dispatch Date], tblStrs.dispatch_shop_id [Dispatch Shop ID], tblDefShops.shop_name AS [Dispatched From], tblStrs.dispatch_status [Dispatch status], TblSecurityUser1.User_name AS [Dispatched By], tblStrs.receive_date [receive date], " & _
                      " tblStrs.receive_shop_id [Receive shop ID], tblDefShops1.shop_name AS [Received on], tblStrs.receive_status [Receive Status], TblSecurityUser2.User_name AS [Received By], " & _
                      " tblStrs.str_status as [Str Status], tblStrs.str_mode [Str Mode], tblStrs.Dispatch_Delivery_Media AS [Dispatch Mode], TblSecurityUser.User_name as [User Name],  " & _
                      " tblStrs.Ref_No AS [Ref No], tblStrs.Comments as [Comments], " & Utility.gstrInputLanguage & _
                      " [Delivery Media]  " & _
                      " FROM tblStrs INNER JOIN " & _
                      " TblSecurityUser ON tblStrs.issue_user_id = TblSecurityUser.User_id INNER JOIN " & _
                      " tblDefShops ON tblStrs.dispatch_shop_id = tblDefShops.shop_id INNER JOIN " & _
                      " tblDefShops tblDefShops1 ON tblStrs.receive_shop_id = tblDefShops1.shop_id LEFT OUTER JOIN  " & _
                      " dbo.cboTableCollection ON dbo.tblStrs.delivery_media = dbo.cboTableCollection.CboID LEFT OUTER JOIN " & _
                      " (SELECT str_id, SUM(str_quantity) AS Order_Qty, SUM(dispatch_quantity) AS Dispatch_Qty, " & _
                      " SUM(dispatch_quantity * ISNULL(product_price, 0)) AS Dispatch_Value, SUM(dispatch_quantity * ISNULL(cost_price, 0)) AS Dispatch_Cost_Value, " & _
                      " SUM(receive_quantity) AS Receive_Qty, SUM(receive_quantity * ISNULL(product_price, 0)) AS Receive_Value, SUM(receive_quantity * ISNULL(cost_price, 0)) AS Receive_Cost_Value " & _
                      " From tblStrItems WHERE str_id IN (SELECT str_id From tblStrs WHERE (tblStrs.receive_shop_id = " & gObjUserInfo.ShopInfo.ShopID & ") AND (tblStrs.receive_status = '" & ddlSTRStatusFilter.Text.Replace("'", "''") & "')"
                If chkIsDateRangeForFilter.Checked = True Then
                    If optReceive.Checked = True Then
                        StrSQL &= " AND tblStrs.receive_date BETWEEN '" & dtpStartDate.Value.ToString("yyyy-MM-dd") & "' AND '" & dtpEndDate.Value.ToString("yyyy-MM-dd") & "' "
                    ElseIf optDispatch.Checked = True Then
                        StrSQL &= " AND tblStrs.dispatch_date BETWEEN '" & dtpStartDate.Value.ToString("yyyy-MM-dd") & "' AND '" & dtpEndDate.Value.ToString("yyyy-MM-dd") & "'"
                    ElseIf optIssue.Checked = True Then
                        StrSQL &= " AND tblStrs.issue_date BETWEEN '" & dtpStartDate.Value.ToString("yyyy-MM-dd") & "' AND '" & dtpEndDate.Value.ToString("yyyy-MM-dd") & "'"
                    End If
                End If
                ' The outer WHERE repeats the receiving shop and receive status so that only STRs
                ' inbound to this shop are listed.
                StrSQL &= "   ) " & _
                      " GROUP BY str_id) Qty ON tblStrs.str_id = Qty.str_id LEFT OUTER JOIN " & _
                      " TblSecurityUser TblSecurityUser1 ON tblStrs.dispatch_user_id = TblSecurityUser1.User_id LEFT OUTER JOIN " & _
                      " TblSecurityUser TblSecurityUser2 ON tblStrs.receive_user_id = TblSecurityUser2.User_id " & _
                      " WHERE tblStrs.receive_shop_id = " & gObjUserInfo.ShopInfo.ShopID & " and (tblStrs.receive_status = '" & ddlSTRStatusFilter.Text.Replace("'", "''") & "') "
                If chkIsDateRangeForFilter.Checked = True Then
                    If optReceive.Checked = True Then
                        StrSQL &= " AND tblStrs.receive_date BETWEEN '" & dtpStartDate.Value.ToString("yyyy-MM-dd") & "' AND '" & dtpEndDate.Value.ToString("yyyy-MM-dd") & "' "
                    ElseIf optDispatch.Checked = True Then
                        StrSQL &= " AND tblStrs.dispatch_date BETWEEN '" & dtpStartDate.Value.ToString("yyyy-MM-dd") & "' AND '" & dtpEndDate.Value.ToString("yyyy-MM-dd") & "'"
                    ElseIf optIssue.Checked = True Then
                        StrSQL &= " AND tblStrs.issue_date BETWEEN '" & dtpStartDate.Value.ToString("yyyy-MM-dd") & "' AND '" & dtpEndDate.Value.ToString("yyyy-MM-dd") & "'"
                    End If
                End If
                If StrID <> Nothing Then StrSQL &= " AND tblStrs.Str_ID = " & StrID
                StrSQL &= " AND (dbo.cboTableCollection.CboTableName = N'cboDeliveryMedia') " & _
                        " ORDER BY tblStrs.str_master_id DESC, tblStrs.str_number DESC "

            End If
            ' GetAllRecords receives the completed statement. The grid's column order follows the
            ' SELECT list, which btnShowAdjsutment_Click relies on when it reads columns by index.
            GetAllRecords(StrSQL)
        Catch ex As Exception
            ' Errors are rethrown so that callers such as btnSearch_Click report them.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Resets the filter panel to its defaults for the signed-in user. Errors are shown as messages
    ''' and not thrown.
    ''' </summary>
    Private Sub ApplyUserBasedSettings()
        Try
            lstSTRChain.MultiSelect = False
            chkISSTRNo.Checked = False
            ' The handlers are called directly because setting Checked raises CheckedChanged only
            ' when the value actually changes. Calling them directly applies the enabled state
            ' even when the box already held that value.
            chkISSTRNo_CheckedChanged(Nothing, Nothing)
            chkIsDateRangeForFilter.Checked = True
            ' The date-range handler also starts a search. The pickers are set only after it runs,
            ' so a search started here uses the earlier picker values unless blnIsFormLoadMode
            ' makes btnSearch_Click return at once.
            chkIsDateRangeForFilter_CheckedChanged(Nothing, Nothing)
            ' The default range is the server's date minus 7 days through the server's date. For
            ' example, if the server date is the 10th, the range is the 3rd to the 10th, eight
            ' days inclusive under BETWEEN.
            dtpStartDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date.AddDays(-7)
            dtpEndDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date
            ' Head-office user and admin groups get the STR number filter but not the activity
            ' type group; every other group gets the reverse.
            If (gObjUserInfo.GroupInfo.GroupType = EnumUserGroupType.HOUserGroup Or gObjUserInfo.GroupInfo.GroupType = EnumUserGroupType.HOAdminGroup) Then
                chkISSTRNo.Enabled = True
                grpActivityType.Enabled = False
            Else
                chkISSTRNo.Enabled = False
                grpActivityType.Enabled = True
            End If
            optProductName.Checked = True
            ' The retail/cost value options are shown only to users flagged as cost users.
            If (gObjUserInfo.IsCostUser = True) Then
                grpShowValues.Visible = True
            Else
                grpShowValues.Visible = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs a search unless the form is in load mode. When validation passes and rows come back, it
    ''' loads the linked STR list and related objects and applies the value display options. The
    ''' navigation buttons are refreshed even when validation fails.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            If blnIsFormLoadMode = True Then Return
            If ISValidSearch() = True Then
                ' blnIsFormLoading stays True while the grid is refilled, so code that checks the
                ' flag can ignore changes made during the refill.
                blnIsFormLoading = True
                FillSTRGrid()
                blnIsFormLoading = False
                If grdAllRecords.RecordCount > 0 Then
                    If blnIsFormLoading = False Then
                        FillLinkedSTRsListBox()
                        FillOjects()
                        ' Non-cost users are forced to retail values, and the retail handler is
                        ' called directly because checking an option that is already checked
                        ' raises no event. Cost users keep their current choice, and the three
                        ' option handlers are called in the order retail, cost, both.
                        If gObjUserInfo.IsCostUser = False Then
                            frmReportRetailCostFrame.Visible = False
                            grpShowValues.Visible = False

                            optRetail.Checked = True
                            optRetail_CheckedChanged(Nothing, Nothing)
                        Else
                            optRetail_CheckedChanged(Nothing, Nothing)
                            optCost_CheckedChanged(Nothing, Nothing)
                            optBothRC_CheckedChanged(Nothing, Nothing)
                        End If
                    End If
                End If
            End If
            ' Navigation follows the grid's current row count, whether or not this click ran a new
            ' search.
            If grdAllRecords.RowCount > 0 Then
                btnFirst.Enabled = True
                btnNext.Enabled = True
                btnPrevious.Enabled = True
                btnLast.Enabled = True
            Else
                btnFirst.Enabled = False
                btnNext.Enabled = False
                btnPrevious.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Enables the date option buttons and pickers only while the range filter is on. FillSTRGrid
    ''' reads this same check box, so turning it off removes every date clause.
    ''' </summary>
    Private Sub chkIsDateRangeForFilter_CheckedChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles chkIsDateRangeForFilter.CheckedChanged
        Try
            If chkIsDateRangeForFilter.Checked = True Then
                optReceive.Enabled = True
                optDispatch.Enabled = True
                optIssue.Enabled = True
                dtpStartDate.Enabled = True
                dtpEndDate.Enabled = True
                ' Turning the range on always resets it to issue date, whichever option was
                ' checked before.
                optIssue.Checked = True
            Else
                optReceive.Enabled = False
                optDispatch.Enabled = False
                optIssue.Enabled = False
                dtpStartDate.Enabled = False
                dtpEndDate.Enabled = False
            End If

            ' Every change to the check box reruns the search immediately, subject to the
            ' load-mode and validation checks in btnSearch_Click.
            btnSearch_Click(Nothing, Nothing)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the adjustment tab for the selected STR when its status marks it as an adjustment or
    ''' inventory update. Otherwise it shows an informational message instead.
    ''' </summary>
    Private Sub btnShowAdjsutment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowAdjsutment.Click
        Try
            If grdAllRecords.RowCount > 0 Then
                ' GetValue reads the current row by column index. If the grid keeps the query's
                ' column order, index 21 is [Str Status] and 14 is [Dispatch status], so
                ' reordering the SELECT list changes which values are tested.
                If grdAllRecords.GetValue(21).ToString = "Adjustment" Or grdAllRecords.GetValue(14).ToString = "Inventory Adjusted" Or grdAllRecords.GetValue(21).ToString = "Inventory Update" Or grdAllRecords.GetValue(14).ToString = "Inventory Update" Then
                    AdjusmentViewerGrid()
                    If grdAdjustmentViewer.RowCount > 0 Then
                        ' The Selecting handler is detached for the programmatic switch to the tab
                        ' at index 3 so that TabSTRProcess_Selecting does not run, and it is
                        ' reattached straight after.
                        RemoveHandler TabSTRProcess.Selecting, AddressOf TabSTRProcess_Selecting
                        TabSTRProcess.SelectTab(3)
                        AddHandler TabSTRProcess.Selecting, AddressOf TabSTRProcess_Selecting
                        ' BlnFirstTime is flipped rather than set, so its value after a jump
                        ' depends on its value before.
                        BlnFirstTime = Not BlnFirstTime
                    End If
                Else
                    ' Both messages come from GetMessageString by key, so their wording is kept
                    ' outside this code.
                    ShowInformationMessage(GetMessageString("gMsgSTRNoAdjDataValidation"))
                End If
            Else
                ShowInformationMessage(GetMessageString("gMsgNoDataFoundInGrid"))
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region " Windows Designer "
#End Region

End Class
