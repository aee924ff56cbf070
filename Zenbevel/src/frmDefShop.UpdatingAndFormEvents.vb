' Handles the shop definition form's edit actions and events, choosing by the selected page of
' TabShop which DAL class and model field to write. The pages cover the shop, employees, accounts,
' credit cards, discount sharing and line items. After a successful write the form reloads through
' GetAllRecords, then reselects the edited row, reapplies security or shows a message, depending
' on the tab. The buttons, the Ctrl shortcuts and tab switches all lead into the same Save,
' Update, Delete, ReSetControls and SelectionChanged calls. Tabs other than the first stay blocked
' until mblnIsAnyShopSelected is True, and the line items page exists only when the decrypted
' Version setting equals "3".
Partial Public Class frmDefShop
    Inherits System.Windows.Forms.Form
    Implements IGeneral


    ''' <summary>
    ''' Each branch follows the same sequence: IsValidate in EDIT mode, then the DAL update, then a
    ''' reload. When gblnShowSaveConfirmationMessages is set, a confirmation with the first button
    ''' as default comes before the update; otherwise the answer is preset to Yes. Nothing is
    ''' written when validation fails or the answer is anything but Yes. Condition is not read.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            If TabShop.SelectedIndex = 0 Then
                Try
                    If IsValidate(Utility.Utility.EnumDataMode.EDIT, "") Then
                        Dim objUserMessageResult As DialogResult = DialogResult.Yes
                        If gblnShowSaveConfirmationMessages Then
                            objUserMessageResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                        End If
                        If objUserMessageResult = Windows.Forms.DialogResult.Yes Then
                            ' Only a True result from the DAL leads to the reload and reselection;
                            ' on False the form is left as it was.
                            If New DAL.ShopDAL().Update(mobjShopModel) Then
                                Call GetAllRecords("")
                                'Set the selected recent update row
                                For i As Short = 0 To GrdAllRecords.RowCount - 1 Step 1
                                    ' GetAllRecords rebuilds the grid, so the saved shop is found
                                    ' again by comparing its ShopID with the first cell of each
                                    ' row. If no row matches, the current row stays where the
                                    ' reload put it.
                                    If GrdAllRecords.GetRow(i).Cells(0).Value = mobjShopModel.ShopID Then
                                        GrdAllRecords.Row = i
                                        Exit For
                                    End If
                                Next
                                ' The handler is called directly with Nothing for sender and e, so
                                ' the detail controls follow the reselected row. It must therefore
                                ' not depend on either argument.
                                Call grdAllRecords_SelectionChanged(Nothing, Nothing)
                                ' Unlike the employee branch, the shop branch ends by resetting
                                ' the controls and shows no after-update message.
                                Call ReSetControls("")
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' Duplicate name and duplicate code errors are recognised by comparing the
                    ' exception text with the strings from GetMessageString, shown, and the
                    ' matching textbox focused. Any other exception moves focus to the employee
                    ' name box and is rethrown to the caller.
                    If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                        Call ShowErrorMessage(ex.Message)
                        txtShopName.Focus()
                    ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                        Call ShowErrorMessage(ex.Message)
                        txtShopCode.Focus()
                    Else
                        txtShopEmployeeName.Focus()
                        Throw ex
                    End If
                End Try
            ElseIf TabShop.SelectedIndex = 1 Then
                Try
                    If IsValidate(Utility.Utility.EnumDataMode.EDIT, "") Then
                        Dim objUserMessageResult As DialogResult = DialogResult.Yes
                        If gblnShowSaveConfirmationMessages Then
                            objUserMessageResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                        End If
                        If objUserMessageResult = Windows.Forms.DialogResult.Yes Then
                            If New DAL.ShopEmployeeDAL().Update(mobjShopEmployeeModel) Then
                                Call GetAllRecords("")
                                'Set the selected recent update row
                                For i As Short = 0 To grdShopEmployees.RowCount - 1 Step 1
                                    ' Same reselection as the shop tab, matching ShopEmployeeID
                                    ' against the first cell of each employee grid row.
                                    If grdShopEmployees.GetRow(i).Cells(0).Value = mobjShopEmployeeModel.ShopEmployeeID Then
                                        grdShopEmployees.Row = i
                                        Exit For
                                    End If
                                Next
                                Call grdShopEmployees_SelectionChanged(Nothing, Nothing)
                                ' The employee details stay on screen after the update. The
                                ' after-update message appears only when
                                ' gblnShowAfterUpdateMessages is set.
                                If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                            End If
                        End If
                    End If
                Catch ex As Exception
                    If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                        Call ShowErrorMessage(ex.Message)
                        txtShopName.Focus()
                    ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                        Call ShowErrorMessage(ex.Message)
                        txtShopCode.Focus()
                    Else
                        txtShopEmployeeName.Focus()
                        Throw ex
                    End If
                End Try
            ElseIf TabShop.SelectedIndex = 2 Then
                Try
                    If IsValidate(Utility.Utility.EnumDataMode.EDIT, "") Then
                        Dim objUserMessageResult As DialogResult = DialogResult.Yes
                        If gblnShowSaveConfirmationMessages Then
                            objUserMessageResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                        End If
                        If objUserMessageResult = Windows.Forms.DialogResult.Yes Then
                            ' Accounts and credit card updates only reload and optionally confirm;
                            ' no grid row is reselected.
                            If New DAL.ShopAccountsDAL().Update(mobjShopAccountModel) Then
                                Call GetAllRecords("")
                                If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                            End If
                        End If
                    End If
                Catch ex As Exception
                    Throw ex
                End Try

            ElseIf TabShop.SelectedIndex = 4 Then

                Try
                    If IsValidate(Utility.Utility.EnumDataMode.EDIT, "") Then
                        Dim objUserMessageResult As DialogResult = DialogResult.Yes
                        If gblnShowSaveConfirmationMessages Then
                            objUserMessageResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                        End If
                        If objUserMessageResult = Windows.Forms.DialogResult.Yes Then
                            If New DAL.ShopCreditCardDAL().Update(mobjShopCreditCardModel) Then
                                Call GetAllRecords("")
                                If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                            End If
                        End If
                    End If
                Catch ex As Exception
                    Throw ex
                End Try

            ElseIf TabShop.SelectedIndex = 3 Then

                Try
                    If IsValidate(Utility.Utility.EnumDataMode.EDIT, "") Then
                        Dim objUserMessageResult As DialogResult = DialogResult.Yes
                        If gblnShowSaveConfirmationMessages Then
                            objUserMessageResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                        End If
                        If objUserMessageResult = Windows.Forms.DialogResult.Yes Then
                            If New DAL.ShopDiscountSharingDAL().Update(mobjShopDiscountSharingModel) Then
                                ' Reloads with the EDIT mode name as the condition string and
                                ' reapplies EDIT security for page 3, so the discount sharing tab
                                ' stays in edit state after saving.
                                Call GetAllRecords(Utility.Utility.EnumDataMode.EDIT.ToString)
                                Call ApplySecurity(Utility.Utility.EnumDataMode.EDIT, CStr(3))
                                If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                            End If
                        End If
                    End If
                Catch ex As Exception
                    Throw ex
                End Try
            ElseIf TabShop.SelectedTab Is TabPgShopLineItems Then
                Try
                    If IsValidate(Utility.Utility.EnumDataMode.EDIT, "") Then
                        Dim objUserMessageResult As DialogResult = DialogResult.Yes
                        If gblnShowSaveConfirmationMessages Then
                            objUserMessageResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                        End If
                        If objUserMessageResult = Windows.Forms.DialogResult.Yes Then
                            '**Save Line Items of Gl Accounts
                            If New DAL.ShopLineItemsDAL().Update(mintPkShopId, mstrLineItemsList, gObjUserInfo.UserID) Then
                                ' After a successful save, the list passed to the DAL is reset to
                                ' "0", so a later update sends that value instead of the items
                                ' just saved.
                                mstrLineItemsList = "0"
                                Call GetAllRecords("")
                                If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                            End If
                        End If
                    End If
                    Exit Try

                Catch ex As Exception
                    Throw ex
                End Try
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Only tabs 0, 1 and 3 have a delete path; on any other tab the call does nothing.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            If TabShop.SelectedIndex = 0 Then
                Try
                    ' Shop and employee deletes validate in DELETE mode with the
                    ' "BackEndDeleteValidation" condition. They always ask for confirmation,
                    ' whatever gblnShowSaveConfirmationMessages holds, with the second button as
                    ' the default.
                    If IsValidate(Utility.Utility.EnumDataMode.DELETE, "BackEndDeleteValidation") Then
                        Dim objUserMessageResult As DialogResult = DialogResult.Yes
                        objUserMessageResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                        If objUserMessageResult = Windows.Forms.DialogResult.Yes Then
                            If New DAL.ShopDAL().Deleted(mobjShopModel) Then
                                ' The row position is captured before the reload so the selection
                                ' can stay near the deleted row. Example: with 5 rows, deleting
                                ' the last (index 4) leaves 4 rows, so 4 exceeds RowCount - 1 = 3
                                ' and is clamped to 3.
                                Dim intCurrentRow As Integer = GrdAllRecords.Row
                                Call GetAllRecords("")

                                ' The selection handler runs before the saved position is
                                ' reapplied below.
                                Call grdAllRecords_SelectionChanged(Nothing, Nothing)

                                If intCurrentRow > GrdAllRecords.RowCount - 1 Then
                                    intCurrentRow = GrdAllRecords.RowCount - 1
                                End If

                                ' When the delete empties the grid, RowCount - 1 is -1 and no row
                                ' is assigned.
                                If intCurrentRow >= 0 Then
                                    GrdAllRecords.Row = intCurrentRow
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' Same error handling as the shop branch of Update.
                    If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                        Call ShowErrorMessage(ex.Message)
                        txtShopName.Focus()
                    ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                        Call ShowErrorMessage(ex.Message)
                        txtShopCode.Focus()
                    Else
                        txtShopEmployeeName.Focus()
                        Throw ex
                    End If
                End Try
            ElseIf TabShop.SelectedIndex = 1 Then
                Try
                    If IsValidate(Utility.Utility.EnumDataMode.DELETE, "BackEndDeleteValidation") Then
                        Dim objUserMessageResult As DialogResult = DialogResult.Yes
                        objUserMessageResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                        If objUserMessageResult = Windows.Forms.DialogResult.Yes Then
                            If New DAL.ShopEmployeeDAL().Deleted(mobjShopEmployeeModel) Then
                                ' Same capture-and-clamp of the row position as the shop branch,
                                ' applied to the employee grid.
                                Dim intCurrentRow As Integer = grdShopEmployees.Row
                                Call GetAllRecords("")
                                Call grdShopEmployees_SelectionChanged(Nothing, Nothing)
                                If intCurrentRow > grdShopEmployees.RowCount - 1 Then
                                    intCurrentRow = grdShopEmployees.RowCount - 1
                                End If

                                If intCurrentRow >= 0 Then
                                    grdShopEmployees.Row = intCurrentRow
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                    If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                        Call ShowErrorMessage(ex.Message)
                        txtShopName.Focus()
                    ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                        Call ShowErrorMessage(ex.Message)
                        txtShopCode.Focus()
                    Else
                        txtShopEmployeeName.Focus()
                        Throw ex
                    End If
                End Try
            ElseIf TabShop.SelectedIndex = 3 Then

                Try
                    ' The discount sharing delete validates in EDIT mode with no condition. It
                    ' asks for confirmation only when gblnShowSaveConfirmationMessages is set, as
                    ' the Update branches do.
                    If IsValidate(Utility.Utility.EnumDataMode.EDIT, "") Then
                        Dim objUserMessageResult As DialogResult = DialogResult.Yes
                        If gblnShowSaveConfirmationMessages Then
                            objUserMessageResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                        End If
                        If objUserMessageResult = Windows.Forms.DialogResult.Yes Then
                            If New DAL.ShopDiscountSharingDAL().Delete(mobjShopDiscountSharingModel) Then
                                ' After deleting, the tab is reloaded with the NEW mode name and
                                ' NEW security, where Update uses EDIT for both.
                                Call GetAllRecords(Utility.Utility.EnumDataMode.NEW.ToString)
                                Call ApplySecurity(Utility.Utility.EnumDataMode.NEW, CStr(3))
                                If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                            End If
                        End If
                    End If
                Catch ex As Exception
                    Throw ex
                End Try
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' One handler serves six buttons. The clicked one is found by comparing the sender's Name with
    ''' each button's Name, so sender must be one of these buttons. TabShop_SelectedIndexChanged
    ''' also calls it directly with btnNew or btnCancel.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnNew.Click, _
                                                                                           btnUpdate.Click, btnDelete.Click, _
                                                                                           btnCancel.Click, btnExit.Click

        Try
            Dim myButton As Button = CType(sender, Button)
            If (myButton.Name = btnNew.Name) Then
                Call ReSetControls("")
            ElseIf (myButton.Name = btnSave.Name) Then
                Call Save("")
            ElseIf (myButton.Name = btnUpdate.Name) Then
                Call Update("")
            ElseIf (myButton.Name = btnDelete.Name) Then
                Call Delete("")
            ElseIf myButton.Name = btnCancel.Name Then
                ' Cancel re-reads the details from the grid selection on tabs 0 and 1, and
                ' reapplies EDIT security on tabs 2, 4 and 5.
                If TabShop.SelectedIndex = 0 Then
                    Call grdAllRecords_SelectionChanged(Nothing, Nothing)
                ElseIf TabShop.SelectedIndex = 1 Then
                    Call grdShopEmployees_SelectionChanged(Nothing, Nothing)
                ElseIf TabShop.SelectedIndex = 2 Then
                    Call ApplySecurity(Utility.Utility.EnumDataMode.EDIT, CStr(2))
                ElseIf TabShop.SelectedIndex = 4 Then
                    Call ApplySecurity(Utility.Utility.EnumDataMode.EDIT, CStr(4))
                ElseIf TabShop.SelectedIndex = 3 Then
                    ' With optCompanyOwned checked, tab 3 reloads in NEW mode and applies DELETE
                    ' security. Otherwise it reloads in EDIT mode and applies DELETE security when
                    ' chkShowHistory is checked, EDIT security when it is not.
                    If optCompanyOwned.Checked Then
                        Call GetAllRecords(Utility.Utility.EnumDataMode.NEW.ToString)
                        Call ApplySecurity(Utility.Utility.EnumDataMode.DELETE, CStr(3))
                    Else
                        Call GetAllRecords(Utility.Utility.EnumDataMode.EDIT.ToString)
                        If chkShowHistory.Checked Then
                            Call ApplySecurity(Utility.Utility.EnumDataMode.DELETE, CStr(3))
                        Else
                            Call ApplySecurity(Utility.Utility.EnumDataMode.EDIT, CStr(3))
                        End If
                    End If
                ElseIf TabShop.SelectedIndex = 5 Then
                    Call ApplySecurity(Utility.Utility.EnumDataMode.EDIT, CStr(5))
                End If
            ElseIf (myButton.Name = btnExit.Name) Then
                Me.Close()
            End If
        Catch ex As Exception
            ' Exceptions rethrown from Update, Delete or Save reach the user here as a message
            ' instead of propagating further.
            Call ShowErrorMessage(ex.Message)
        Finally
            ' Runs after every button, whether the action succeeded or threw, and after each tab
            ' switch routed through this handler. So mobjShopModel is Nothing after each of them.
            mobjShopModel = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Navigation always moves GrdAllRecords, whichever tab is selected.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Try
            Dim myButton As Button = CType(sender, Button)
            If (myButton.Name = btnFirst.Name) Then
                GrdAllRecords.Row = 0
            ElseIf (myButton.Name = btnPrevious.Name) Then
                ' Previous stops at row 0.
                If GrdAllRecords.Row > 0 Then
                    GrdAllRecords.Row -= 1
                End If
            ElseIf (myButton.Name = btnNext.Name) Then
                ' Next moves only while a row is current (Row >= 0); Last jumps to RowCount - 1.
                If GrdAllRecords.Row >= 0 Then
                    GrdAllRecords.Row += 1
                End If
            ElseIf (myButton.Name = btnLast.Name) Then
                GrdAllRecords.Row = GrdAllRecords.RowCount - 1
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub chkSetAsSalesPerson_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSetAsSalesPerson.CheckedChanged

        ' The user combo is usable only while the sales person box is checked; Load starts it
        ' disabled.
        If (chkSetAsSalesPerson.Checked = True) Then
            cmbUser.Enabled = True
        Else
            cmbUser.Enabled = False
        End If

    End Sub

    Private Sub frmDefShop_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Removing before adding keeps exactly one subscription. RemoveHandler does nothing when
        ' the handler isn't attached, so repeated activations never stack duplicate calls.
        RemoveHandler GrdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        AddHandler GrdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
    End Sub

    Private Sub frmDefShop_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim str As String
            ' The Version setting is decrypted and compared with "3"; for any other value the line
            ' items page is removed from TabShop.
            str = Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("Version"), "f")
            If (str = "3") Then
            Else
                TabShop.TabPages.Remove(TabPgShopLineItems)
            End If
            cmbUser.Enabled = False
            ' The user list is loaded and the security controls are read before the configuration
            ' settings and the first tab are set.
            mdtUserList = (New DAL.SecurityUserDAL).GetUserListWithShopID()
            mobjControlList = GetFormSecurityControls(Me.Name)
            Call SetConfigurationBaseSetting()
            ' After the first tab is selected, the combos are filled before the records are loaded
            ' and the controls reset.
            Call TabShop.SelectTab(0)
            Call FillCombos("")
            Call GetAllRecords("")
            Call ReSetControls("")

            ' The GL checkbox is shown only when the decrypted integrated_with_gl setting equals
            ' "1".
            If Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                chkIntegratedWithGL.Visible = True
            Else
                chkIntegratedWithGL.Visible = False
            End If
        Catch ex As Exception
            Call ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmDefShop_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each Ctrl shortcut runs only when its button is enabled, so the keys follow the same
            ' state as the buttons. These calls bypass btnSave_Click, so mobjShopModel is not
            ' cleared afterwards.
            If (e.Control = True) And (e.KeyCode = Keys.S) Then
                'Save Record
                If btnSave.Enabled = True Then
                    Call Save("")
                End If
            ElseIf (e.Control = True) And (e.KeyCode = Keys.U) Then
                'Update Record
                If btnUpdate.Enabled = True Then
                    Call Update("")
                End If
            ElseIf (e.Control = True) And (e.KeyCode = Keys.D) Then
                'Delete Record
                If btnDelete.Enabled = True Then
                    Call Delete("")
                End If
            ElseIf (e.Control = True) And (e.KeyCode = Keys.N) Then
                'New Record
                If btnNew.Enabled = True Then
                    Call ReSetControls("")
                End If
            ElseIf (e.Control = True) And (e.KeyCode = Keys.E) Then
                'Cancel
                If btnCancel.Enabled = True Then
                    ' Ctrl+E always re-reads the shop grid selection, whatever tab is active,
                    ' unlike the Cancel button, which branches by tab.
                    Call grdAllRecords_SelectionChanged(Nothing, Nothing)
                End If
            ElseIf (e.Control = True) And (e.KeyCode = Keys.X) Then
                'Exit
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            Call ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub TabShop_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabShop.SelectedIndexChanged
        If TabShop.SelectedIndex = 0 Then
            ' Tab 0 refreshes from the shop grid, passing the grid itself as sender.
            Call grdAllRecords_SelectionChanged(GrdAllRecords, Nothing)
        ElseIf TabShop.SelectedIndex = 1 Then
            ' Tab 1 behaves like New, and tabs 2 to 5 like Cancel, reusing that button handler.
            Call btnSave_Click(btnNew, e)
        ElseIf TabShop.SelectedIndex = 2 Then
            Call btnSave_Click(btnCancel, e)
        ElseIf TabShop.SelectedIndex = 4 Then
            Call btnSave_Click(btnCancel, e)
        ElseIf TabShop.SelectedIndex = 3 Then
            Call btnSave_Click(btnCancel, e)
        ElseIf TabShop.SelectedTab Is TabPgAllShopList Then
            ' The all shop list has no edit path here, so it only applies DELETE-mode security.
            Call ApplySecurity(Utility.Utility.EnumDataMode.DELETE, CStr(6))
        ElseIf TabShop.SelectedIndex = 5 Then
            Call btnSave_Click(btnCancel, e)
        End If
    End Sub

    Private Sub TabShop_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabShop.Selecting

        ' Any page except index 0 is refused while mblnIsAnyShopSelected is False.
        If ((e.TabPageIndex = 1) Or (e.TabPageIndex = 2) Or (e.TabPageIndex = 3) Or (e.TabPageIndex = 4) Or (e.TabPageIndex = 6) Or (e.TabPageIndex = 5)) And mblnIsAnyShopSelected = False Then
            e.Cancel = True
        Else
            ' Selecting fires before the switch, so SelectedIndex still gives the tab being left.
            ' Leaving tab 0 or 6 reloads nothing; any other tab reloads its records, tab 3 with
            ' the EDIT mode name.
            If TabShop.SelectedIndex = 6 Then
            ElseIf TabShop.SelectedIndex = 0 Then
            Else
                If TabShop.SelectedIndex = 3 Then
                    Call GetAllRecords(Utility.Utility.EnumDataMode.EDIT.ToString)
                Else
                    Call GetAllRecords("")
                End If
            End If
        End If
    End Sub
End Class
