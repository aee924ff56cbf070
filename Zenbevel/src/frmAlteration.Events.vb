' Event handlers that drive an order and alteration entry form: loading records into a grid,
' showing the selected row in the editing controls, dispatching toolbar buttons and Ctrl
' shortcuts, searching, and closing orders. Load sets the shop filter in StrGeneralCond, fills the
' grid through GetAllRecords, and then calls grdAllRecords_SelectionChanged directly. That handler
' copies the grid columns into the controls, works out the payment figures, sets intPKID and
' intSaleID for GetDetail, and decides which closing buttons are enabled. Save, Update, Delete and
' CloseOrder share mobjModel, which the button handler clears after every click. The grid must be
' filled before the selection handler runs, because that handler reads fixed column positions from
' the current row.
#Region "Import Namespaces"
Imports System.ComponentModel
Imports Model
Imports DAL
Imports Utility.Utility
#End Region

Partial Public Class frmAlteration
    Inherits System.Windows.Forms.Form
    Implements IGeneral


    Private Sub frmCustomerPayment_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The security control list is fetched once per load; ApplySecurity later decides
            ' which of these controls are enabled.
            mobjControlList = GetFormSecurityControls(EnumProjectForms.frmCustomerAlteration.ToString())
            ' This shop-only condition is kept in a field because CloseOrder reloads the grid with
            ' it, which replaces any search filter the user had applied.
            StrGeneralCond = " Where tblShopOrderAlteration.shop_id=" & gObjUserInfo.ShopInfo.ShopID & ""
            FillCombos("")
            
            ' The form starts in New mode and is switched to Update mode by the selection handler
            ' once a record exists.
            ApplySecurity(EnumDataMode.New_, "")
            StrStatus = "Open"
            GetAllRecords(StrGeneralCond)
            ' The selection handler is called by hand here because it has no Handles clause;
            ' Activated only attaches it after Load finishes.
            grdAllRecords_SelectionChanged(Nothing, Nothing)
            grpTechDtl.Text = "Technical Detail"
            ' Product code entry is enabled only when both SKU configuration values are present
            ' and nonzero; if either is missing or "0", the field stays disabled.
            If GetSystemConfigurationValue("Customer_Alteration_SKUID") Is Nothing Or GetSystemConfigurationValue("Customer_Alteration_SKUID") = "0" Or _
                (GetSystemConfigurationValue("Customer_Order_SKUID") Is Nothing Or GetSystemConfigurationValue("Customer_Order_SKUID") = "0") Then
                txtProductCode.Enabled = False
            Else
                txtProductCode.Enabled = True
            End If

            SetConfigurationBaseSetting()


            ' Whether the customer code control enforces membership security follows the
            ' "IsMembershipSecurity" configuration value, compared as the text "True".
            If IIf(GetSystemConfigurationValue("IsMembershipSecurity") = "True", True, False) = True Then
                UiCtrlCustomerCode1.EnableSecurity = True
            Else
                UiCtrlCustomerCode1.EnableSecurity = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Activated fires each time the form regains focus, so the handler is removed before it is
    ''' added again. This keeps exactly one subscription, because removing a handler that is not
    ''' attached has no effect.
    ''' </summary>
    Private Sub frmCustomerPayment_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        RemoveHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
    End Sub

    ''' <summary>
    ''' Six buttons share one handler, which picks the action by comparing control names.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnNew.Click, btnSave.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click
        Try
            Dim btn As Button
            btn = CType(sender, Button)

            If btn.Name = btnNew.Name Then

                ReSetControls("")
                StrStatus = "Open"
                ' New returns the user to the first tab, the same tab that a grid double-click
                ' opens for a record.
                If TabOrderSearch.SelectedIndex = 1 Then
                    TabOrderSearch.SelectTab(0)
                End If
            ElseIf btn.Name = btnSave.Name Then
                Save("")
            ElseIf btn.Name = btnUpdate.Name Then
                Update("")
            ElseIf btn.Name = btnDelete.Name Then
                Delete("")
            ElseIf btn.Name = btnCancel.Name Then
                grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf btn.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' mobjModel is cleared after every button, so each Save, Update or Delete must build
            ' the model again from the controls.
            mobjModel = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The navigation buttons move grdAllRecords.Row, and the grid's SelectionChanged event then
    ''' loads that row. Any exception is swallowed without a message.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Try
            Dim btn As Button
            btn = CType(sender, Button)

            If btn.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf btn.Name = btnPrevious.Name Then
                ' Previous stops at row 0. For example, Row 3 becomes 2, and Row 0 stays 0.
                If grdAllRecords.Row > 0 Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            ElseIf btn.Name = btnNext.Name Then
                ' Next only moves when a row is current; a Row of -1, meaning no selection, is
                ' left unchanged.
                If grdAllRecords.Row >= 0 Then
                    grdAllRecords.Row = grdAllRecords.Row + 1
                End If
            ElseIf btn.Name = btnLast.Name Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If

        Catch ex As Exception

        Finally

        End Try
    End Sub

    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim objCustomerAlteration As CustomerAlteration

        Try
            ' An empty grid clears the form instead of reading columns from a row that does not
            ' exist.
            If grdAllRecords.RowCount = 0 Then
                ReSetControls("")
                Exit Sub
            End If
            ' When the totals row is selected, the selection steps back to the row above and
            ' nothing is loaded from the totals row.
            If grdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                grdAllRecords.Row = grdAllRecords.Row - 1
                Exit Sub
            End If
            ' The alteration group is locked while an existing record is displayed.
            grpAlteration.Enabled = False


            Dim ar() As String
            ' Column 7 holds the customer as "code,name". For example, "C001,Ali" splits into code
            ' C001 and name Ali. A value without a comma is taken as the name with a blank code,
            ' and any parts after the second are ignored.
            Dim customerName As String = grdAllRecords.GetValue(7).ToString
            Dim delimiter As Char() = {","c}

            ar = customerName.Split(delimiter)


            intPKID = grdAllRecords.GetValue(0).ToString()
            intShopID = gObjUserInfo.ShopInfo.ShopID
            ' The sale ID is reset before the lookup so that the previous record's value is not
            ' kept if the lookup fails.
            intSaleID = 0
            intSaleID = GetSaleID(intPKID, intShopID)
            strSaleID = GetSaleIDString(intPKID, intShopID)
            txtRefNo.Text = grdAllRecords.GetValue(2).ToString()


            If ar.Length > 1 Then
                UiCtrlCustomerCode1.Text = ar(0)
                txtCustomer.Text = ar(1)
            Else
                UiCtrlCustomerCode1.Text = ""
                txtCustomer.Text = ar(0)
            End If

            txtAddress.Text = grdAllRecords.GetValue(8).ToString()
            txtPhone.Text = grdAllRecords.GetValue(9).ToString()
            txtDescription.Text = grdAllRecords.GetValue(14).ToString()

            txtAddress.Text = grdAllRecords.GetValue(8).ToString()

            ' A null order date falls back to the server's current date, and DBTransDate is given
            ' the same value so that later code sees the date that was displayed.
            If IsDBNull(grdAllRecords.GetValue(4)) Then
                dtpOrderDate.Value = Convert.ToDateTime(CBOCollectionDAL.GetServerDateTime.Date)
                DBTransDate = Convert.ToDateTime(CBOCollectionDAL.GetServerDateTime.Date)
            Else
                dtpOrderDate.Value = Convert.ToDateTime(grdAllRecords.GetValue(4).ToString())
                DBTransDate = Convert.ToDateTime(grdAllRecords.GetValue(4).ToString())
            End If


            ' When the try date does not parse, the picker is unchecked and holds only the server
            ' date as a placeholder, so the checkbox records that no try date exists.
            If Not IsDate(grdAllRecords.GetValue(5).ToString()) Then
                dtpTryDate.Value = CBOCollectionDAL.GetServerDateTime.Date
                dtpTryDate.Checked = False
            Else
                dtpTryDate.Value = CType(grdAllRecords.GetValue(5).ToString(), Date)
                dtpTryDate.Checked = True
            End If


            If IsDBNull(grdAllRecords.GetValue(6)) Then
                dtpDeliveryDate.Value = Convert.ToDateTime(CBOCollectionDAL.GetServerDateTime.Date)
            Else
                dtpDeliveryDate.Value = Convert.ToDateTime(grdAllRecords.GetValue(6).ToString())
            End If

            ' The order type in column 12 is compared with the OrderType enum names; a value
            ' matching neither leaves both options unchecked.
            optNewOrder.Checked = IIf(CStr(grdAllRecords.GetValue(12).ToString) = OrderType.Order.ToString, True, False)




            optAlteration.Checked = IIf(CStr(grdAllRecords.GetValue(12).ToString) = OrderType.Alteration.ToString, True, False)


            ' A null card ID in column 17 selects item 0 in the card list.
            If IsDBNull(grdAllRecords.GetValue(17)) Then
                cboCreditCard.SelectedValue = 0
            Else
                cboCreditCard.SelectedValue = CInt(grdAllRecords.GetValue(17))
            End If
            txtTotal.Text = grdAllRecords.GetValue(10).ToString
            txtAdvance.Text = grdAllRecords.GetValue(11).ToString

            ' The new receipt is the total minus the advance and column 15, rounded to
            ' gintAmountRound. For example, a total of 1000, an advance of 300 and 200 in column
            ' 15 give 500.
            txtNewReceipt.Text = Math.Round((Val(txtTotal.Text) - (Val(txtAdvance.Text) + Val(IIf(IsDBNull(grdAllRecords.GetValue(15).ToString), 0, grdAllRecords.GetValue(15).ToString())))), gintAmountRound)
            txtClosingTotal.Text = Math.Round(CDbl(grdAllRecords.GetValue(10).ToString), gintAmountRound)
            ' The closing advance adds column 15 to the advance (300 + 200 = 500), and the closing
            ' balance subtracts it from the closing total (1000 - 500 = 500).
            txtClosingAdvance.Text = Math.Round(Val(IIf(IsDBNull(grdAllRecords.GetValue(11).ToString), 0, grdAllRecords.GetValue(11).ToString)) + Val(IIf(IsDBNull(grdAllRecords.GetValue(15).ToString), 0, grdAllRecords.GetValue(15).ToString)), gintAmountRound)
            txtClosingBalance.Text = Math.Round(Val(txtClosingTotal.Text) - Val(txtClosingAdvance.Text), gintAmountRound)
            ' The payment mode text in column 16 must be exactly "Cash" or "Credit Card"; any
            ' other value leaves both options unchecked.
            optCash.Checked = IIf(CStr(grdAllRecords.GetValue(16).ToString) = "Cash", True, False)
            optCreditCard.Checked = IIf(CStr(grdAllRecords.GetValue(16).ToString) = "Credit Card", True, False)

            ' optCreditCard_CheckedChanged sets the card list to 0 whenever the card option is
            ' cleared, which can happen while the options above are toggled. The card from column
            ' 17 is therefore assigned again once the option ends up checked.
            If (optCreditCard.Checked = True) Then
                cboCreditCard.Enabled = True
                cboCreditCard.SelectedValue = CInt(grdAllRecords.GetValue(17))
            End If

            optClosingCash.Checked = IIf(CStr(grdAllRecords.GetValue(18).ToString) = "Cash", True, False)
            optClosingCreditCard.Checked = IIf(CStr(grdAllRecords.GetValue(18).ToString) = "Credit Card", True, False)
            If IsDBNull(grdAllRecords.GetValue(19)) Then
                ddlClosingPayMode.SelectedValue = 0
            Else
                ddlClosingPayMode.SelectedValue = CInt(grdAllRecords.GetValue(19))
            End If
            ' Balance update starts disabled and is only enabled in the branch below, when closing
            ' is allowed.
            btnBalanceUpdate.Enabled = False

            ' For user groups of type 1 or 2, when the decrypted "Version" configuration value is
            ' not 1, the close, balance update and time barred actions are all turned off.
            If (gObjUserInfo.GroupInfo.GroupType = 2 Or gObjUserInfo.GroupInfo.GroupType = 1) AndAlso _
             SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") <> 1 Then
                btnClose.Enabled = False

                btnBalanceUpdate.Enabled = False
                btnTimeBarred.Enabled = False
            Else
                ' Close is enabled only when columns 20 and 22 are both empty.
                If (IsDBNull(grdAllRecords.GetValue(20).ToString) Or grdAllRecords.GetValue(20).ToString.Length = 0) AndAlso (IsDBNull(grdAllRecords.GetValue(22).ToString) Or grdAllRecords.GetValue(22).ToString.Length = 0) Then
                    btnClose.Enabled = True
                Else
                    btnClose.Enabled = False
                End If
                If btnClose.Enabled = True Then
                    ' Balance update is offered only when the order can be closed and a receipt
                    ' amount is still due.
                    btnBalanceUpdate.Enabled = IIf(Val(txtNewReceipt.Text) = 0, False, True)
                End If

                If (IsDBNull(grdAllRecords.GetValue(20).ToString) Or grdAllRecords.GetValue(20).ToString.Length = 0) AndAlso (IsDBNull(grdAllRecords.GetValue(22).ToString) Or grdAllRecords.GetValue(22).ToString.Length = 0) Then
                    ' Time barred uses the same test on columns 20 and 22 as Close.
                    btnTimeBarred.Enabled = True
                Else
                    btnTimeBarred.Enabled = False
                End If
            End If

            ' The detail lines are loaded with the key, sale and shop IDs resolved above, so this
            ' call must follow those lookups.
            GetDetail(intPKID, intSaleID, intShopID)

            ' Update security is applied first so that BalanceAct below can override it once a
            ' balance act exists for this order.
            ApplySecurity(EnumDataMode.Update, 0)
            ' Pending detail deletions are cleared so that IDs removed from the previous record
            ' are not applied to this one.
            ListOfDeletedIDs = String.Empty
            ' A record with no closing payment mode defaults to cash, with the closing pay mode
            ' list disabled.
            If Not optClosingCash.Checked And Not optClosingCreditCard.Checked Then
                optClosingCash.Checked = True
                ddlClosingPayMode.Enabled = False
            End If
            If New CustomerAlterationDAL().IsBalanceActPerformed(gObjUserInfo.ShopInfo.ShopID, intPKID) = True Then
                ApplySecurity(EnumDataMode.BalanceAct, "")
            End If
            ' Totals are recalculated after GetDetail has filled the detail lines.
            ReCalc_TotalPrice()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            objCustomerAlteration = Nothing
        End Try
    End Sub


    Private Sub txtName_Validating(ByVal sender As Object, ByVal e As CancelEventArgs)
    End Sub

    ''' <summary>
    ''' Each Ctrl shortcut runs the same action as its button, but only while that button is
    ''' enabled, so the shortcuts follow the same security state. Ctrl+N only resets the controls;
    ''' unlike the New button, it does not set StrStatus or switch tabs.
    ''' </summary>
    Private Sub frmCustomerPayment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled Then
                    Save("")
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled Then
                    Update("")
                End If
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled Then
                    Delete("")
                End If
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled Then
                    ReSetControls("")
                End If
            ElseIf e.Control And e.KeyCode = Keys.E Then
                If btnCancel.Enabled Then
                    grdAllRecords_SelectionChanged(Nothing, Nothing)
                End If
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub grdAllRecords_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAllRecords.DoubleClick
        Try
            ' The first tab is shown before the row is reloaded into its controls.
            TabOrderSearch.SelectTab(0)
            grdAllRecords_SelectionChanged(Nothing, Nothing)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim criteria As String

        ' The criteria start with "Where 1=1" so that every later condition can be appended with a
        ' leading AND.
        criteria = " Where 1=1 "
        ' With "show open orders" unchecked, all filters apply. When it is checked, only the phone
        ' and name filters apply, together with a condition limiting results to open orders whose
        ' total equals the advance received.
        If chkShowOpenOrder.Checked = False Then
            If optSearchAlteration.Checked = True Then
                criteria = criteria & " AND ref_type = '" & "Alteration" & "'"
            ElseIf optSearchNewOrder.Checked = True Then
                criteria = criteria & " AND ref_type = '" & "Order" & "'"
            End If
            If txtSearchPhone.Text.Length > 0 Then
                ' Single quotes in the typed text are doubled before it is placed inside the SQL
                ' literal, and a trailing % makes the filter match values that start with the
                ' text.
                criteria = criteria & " AND customer_contact_no Like '" & Replace(txtSearchPhone.Text, "'", "''", 1, -1, CompareMethod.Text) & "%'"
            End If
            If txtSearchCustomer.Text.Length > 0 Then
                criteria = criteria & " AND customer_name Like '" & Replace(txtSearchCustomer.Text, "'", "''", 1, -1, CompareMethod.Text) & "%'"
            End If
            ' Both range boxes produce a Between filter; for example, 10 and 20 give "ref_No
            ' Between 10 and 20". The first box alone gives an equality test, and Val turns
            ' non-numeric text into 0.
            If txtRange1.Text.Length > 0 And txtRange2.Text.Length > 0 Then
                criteria = criteria & " AND ref_No Between " & Val(txtRange1.Text) & " and " & Val(txtRange2.Text)
            ElseIf txtRange1.Text.Length > 0 Then
                criteria = criteria & " AND ref_No = " & Val(txtRange1.Text)
            End If

            ' The date filter applies to whichever date column is selected: order date, try date
            ' or delivery date. Both ends are formatted as dd/MMM/yyyy.
            If optSearchAllDates.Checked = False Then
                If optSearchOrderDates.Checked = True Then
                    If IsDate(dtpSearchStartDate.Value.Date) And IsDate(dtpSearchEndDate.Value.Date) Then
                        criteria = criteria & " AND REPLACE(CONVERT(VARCHAR(11),order_date, 106),' ', '/') Between Convert(DateTime,'" & Format(dtpSearchStartDate.Value.Date, "dd/MMM/yyyy") & "', 108) and CONVERT(DATETIME,'" & Format(dtpSearchEndDate.Value.Date, "dd/MMM/yyyy") & "', 108)"
                    End If
                ElseIf optTryDates.Checked = True Then
                    If IsDate(dtpSearchStartDate.Value.Date) And IsDate(dtpSearchEndDate.Value.Date) Then
                        criteria = criteria & " AND REPLACE(CONVERT(VARCHAR(11),Try_date, 106),' ', '/') Between Convert(DateTime,'" & Format(dtpSearchStartDate.Value.Date, "dd/MMM/yyyy") & "', 108) and CONVERT(DATETIME,'" & Format(dtpSearchEndDate.Value.Date, "dd/MMM/yyyy") & "', 108)"
                    End If
                ElseIf optDeliveryDates.Checked = True Then
                    If IsDate(dtpSearchStartDate.Value.Date) And IsDate(dtpSearchEndDate.Value.Date) Then
                        criteria = criteria & " AND REPLACE(CONVERT(VARCHAR(11),delivery_date, 106),' ', '/') Between Convert(DateTime,'" & Format(dtpSearchStartDate.Value.Date, "dd/MMM/yyyy") & "', 108) and CONVERT(DATETIME,'" & Format(dtpSearchEndDate.Value.Date, "dd/MMM/yyyy") & "', 108)"
                    End If
                End If
            End If

            ' The status list maps to conditions: "Closed" checks clear_at_shop_date, "Time
            ' Barred" checks time_barred_date, and "Open" checks the Status column; any other text
            ' adds no status filter.
            If ddlSearchStatus.Text = "Closed" Then
                criteria = criteria & " AND clear_at_shop_date IS Not NULL "
            ElseIf ddlSearchStatus.Text = "Time Barred" Then
                criteria = criteria & " AND time_barred_date IS Not NULL "
            ElseIf ddlSearchStatus.Text = "Open" Then
                criteria = criteria & " AND Status  ='Open' "
            End If

            criteria = criteria & " AND tblShopOrderAlteration.Shop_Id=" & gObjUserInfo.ShopInfo.ShopID & ""
            ' ORDER BY is appended to the criteria, so GetAllRecords receives the sort as part of
            ' the same string, newest IDs first.
            criteria = criteria & " ORDER BY tblShopOrderAlteration.order_altration_id Desc"
        Else
            If txtSearchPhone.Text.Length > 0 Then
                criteria = criteria & " AND customer_contact_no Like '" & Replace(txtSearchPhone.Text, "'", "''", 1, -1, CompareMethod.Text) & "%'"
            End If
            If txtSearchCustomer.Text.Length > 0 Then
                criteria = criteria & " AND customer_name Like '" & Replace(txtSearchCustomer.Text, "'", "''", 1, -1, CompareMethod.Text) & "%'"
            End If
            criteria = criteria & " AND tblShopOrderAlteration.Shop_Id=" & gObjUserInfo.ShopInfo.ShopID & ""
            criteria = criteria & " AND (tblShopOrderAlteration.total_amount-tblShopOrderAlteration.advance_received)=0 and tblShopOrderAlteration.status='open' "
            criteria = criteria & " ORDER BY tblShopOrderAlteration.order_altration_id Desc"
        End If

        GetAllRecords(criteria)
        ' An empty result shows a message, and the grid is left empty.
        If grdAllRecords.RecordCount = 0 Then
            ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
        End If
    End Sub

    Private Sub CloseOrder()
        Try
            If Not IsDate(dtpClosingDate.Value) Then
                ShowErrorMessage(GetMessageString("gMsgValidClosingDate"))
                dtpClosingDate.Focus()
            ElseIf Val(txtNewReceipt.Text) > 0 And btnBalanceUpdate.Enabled = True Then
                ShowErrorMessage(GetMessageString("gMsgDueBalanceValidation"))
                btnBalanceUpdate.Focus()
                Exit Sub
            End If
            ' Closing fills mobjModel using FillModelForBalance with argument 1 before passing it
            ' to CloseOrder.
            FillModelForBalance(1)

            ' After a successful close, the grid is reloaded with the shop-only condition and the
            ' current row is shown again, so the updated close buttons appear.
            If New DAL.CustomerAlterationDAL().CloseOrder(mobjModel) Then
                GetAllRecords(StrGeneralCond)
                grdAllRecords_SelectionChanged(Nothing, Nothing)
            End If
        Catch ex As Exception
            ' Exceptions are rethrown so that the caller shows them.
            Throw ex
        End Try
    End Sub

    Private Sub optCreditCard_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optCreditCard.CheckedChanged
        Try
            ' Clearing the card option resets the card to 0 and locks the list; the selection
            ' handler depends on this when it reassigns the card.
            If optCreditCard.Checked = False Then
                cboCreditCard.SelectedValue = 0
                cboCreditCard.Enabled = False
            Else
                cboCreditCard.Enabled = True
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub grdDetailEntry_AddingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles grdDetailEntry.AddingRecord
        Try
            ' The text "Delete" is written into column 16 of every new detail row.
            grdDetailEntry.SetValue(16, "Delete")
            ' The new row is rejected unless columns 4, 5 and 6 all hold a value; if any is
            ' Nothing or empty, the add is cancelled.
            If grdDetailEntry.GetValue(4) Is Nothing OrElse grdDetailEntry.GetValue(4).ToString() = "" OrElse _
            grdDetailEntry.GetValue(5) Is Nothing OrElse grdDetailEntry.GetValue(5).ToString() = "" OrElse _
            grdDetailEntry.GetValue(6) Is Nothing OrElse grdDetailEntry.GetValue(6).ToString() = "" Then
                e.Cancel = True
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
