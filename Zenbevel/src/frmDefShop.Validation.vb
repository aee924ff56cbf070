' Validates the shop definition form before a save or delete, choosing its checks by the tab
' selected in TabShop. Each failed field check shows a message, moves focus to the offending
' control and leaves through Exit Function, so the preset False is returned. Once the field checks
' pass, FillModel runs and that tab's model goes to its DAL class for delete, save or update
' validation. On the account and credit card tabs, having no ticked row raises an exception
' instead of a message.
Imports System.Windows.Forms

Partial Public Class frmDefShop
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Variables"


#End Region

#Region "Declarations"

    ''' <summary>
    ''' Mode decides whether the field checks run at all: in View mode the shop and employee tabs
    ''' skip straight to FillModel. Condition only matters on those two tabs, where
    ''' "BackEndDeleteValidation" makes the DAL delete check supply the result. A selected index
    ''' outside 0 to 6 matches no branch and returns False.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

        ' Preset so that every Exit Function below reports failure without setting the result
        ' again.
        IsValidate = False
        Try
            ' Tabs 0 and 6 share the shop-level checks.
            If TabShop.SelectedIndex = 6 Or TabShop.SelectedIndex = 0 Then

                If Mode = Utility.Utility.EnumDataMode.Save Then
                    Dim intMAxShop As Integer
                    ' Val turns the decrypted configuration text into a number and gives 0 for
                    ' non-numeric text. With a value of "5", a grid holding 6 rows fails here
                    ' while 5 rows pass.
                    intMAxShop = Val(Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("Shop_License"), "f"))
                    If Me.GrdAllRecords.RowCount > intMAxShop Then
                        ShowValidationMessage(GetMessageString("gMsgShopLicReq"))
                        Exit Function
                    End If
                End If
                ' The ElseIf chain stops at the first failure, so only one message is shown and
                ' focus goes to the earliest invalid control.
                If Mode = Utility.Utility.EnumDataMode.Save Or Mode = Utility.Utility.EnumDataMode.ModeDelete Then

                    If Me.txtShopName.Text.Trim = String.Empty Then
                        ShowValidationMessage(GetMessageString("gstrMsgNameRequired"))
                        txtShopName.Focus()
                        Exit Function
                    ElseIf Me.txtShopCode.Text.Trim = String.Empty Then
                        ShowValidationMessage(GetMessageString("gstrMsgCodeRequired"))
                        txtShopCode.Focus()
                        Exit Function
                    ElseIf Me.ddlShopCity.SelectedIndex = 0 Then
                        ShowValidationMessage(GetMessageString("gstrMsgComboSelectionRequired"))
                        ddlShopCity.Focus()
                        Exit Function
                    ElseIf Me.ddlShopPriority.SelectedIndex = 0 Then
                        ShowValidationMessage(GetMessageString("gstrMsgComboSelectionRequired"))
                        ddlShopPriority.Focus()
                        Exit Function
                    ElseIf Me.ddlShopGroup.SelectedIndex = 0 Then
                        ShowValidationMessage(GetMessageString("gstrMsgComboSelectionRequired"))
                        ddlShopGroup.Focus()
                        Exit Function
                    ElseIf Me.ddlShopType.SelectedIndex = 0 Then
                        ShowValidationMessage(GetMessageString("gstrMsgComboSelectionRequired"))
                        ddlShopType.Focus()
                        Exit Function
                    ElseIf Me.txtShopSortOrder.Text.Trim <> String.Empty And IsNumeric(Me.txtShopSortOrder.Text.Trim) = False Then
                        ShowValidationMessage(GetMessageString("gstrMsgWrongInput"))
                        txtShopSortOrder.Focus()
                        Exit Function
                    ElseIf Me.txtShopMembershipCode.Text.Trim = String.Empty Then
                        ShowValidationMessage(GetMessageString("gstrMsgCodeRequired"))
                        txtShopMembershipCode.Focus()
                        Exit Function
                    ElseIf Me.txtShopMembershipCode.Text.Trim.Length < 3 Then
                        ShowValidationMessage(GetMessageString("gstrMsgWrongInput"))
                        txtShopMembershipCode.Focus()
                        Exit Function

                    ElseIf Me.txtShopSortOrder.Text.Trim = String.Empty Then
                        Me.txtShopSortOrder.Text = 0
                    End If
                    ' Val reads leading digits only, so "150" fails, "12abc" counts as 12 and
                    ' "abc" counts as 0, and both of those pass.
                    If Val(txtVATPercentage.Text.Trim) > 100 Then

                        ShowValidationMessage(GetMessageString("gMsgValueGr100Validation"))
                        txtVATPercentage.Focus()

                        Exit Function
                    End If
                End If
                ' FillModel runs before the DAL calls, which receive mobjShopModel.
                Me.FillModel("")
                ' The delete path returns the DAL's answer, while the save path continues to the
                ' Return True below.
                If Condition = "BackEndDeleteValidation" Then
                    Dim obShopDAL As New DAL.ShopDAL


                    Return obShopDAL.IsValidateForDelete(Me.mobjShopModel)
                Else
                    Dim obShopDAL As New DAL.ShopDAL
                    obShopDAL.IsValidateForSave(Me.mobjShopModel)
                End If
                Return True
            ElseIf TabShop.SelectedIndex = 1 Then

                ' Employee checks follow the same first-failure-exits pattern as the shop checks.
                If Mode = Utility.Utility.EnumDataMode.Save Or Mode = Utility.Utility.EnumDataMode.ModeDelete Then
                    If Me.txtShopEmployeeName.Text.Trim = String.Empty Then
                        ShowValidationMessage(GetMessageString("gstrMsgNameRequired"))
                        txtShopEmployeeName.Focus()
                        Exit Function
                    ElseIf Me.txtShopEmployeeCode.Text.Trim = String.Empty Then
                        ShowValidationMessage(GetMessageString("gstrMsgCodeRequired"))
                        txtShopEmployeeCode.Focus()
                        Exit Function
                    ElseIf Me.ddlEmployeeType.SelectedIndex = 0 Then
                        ShowValidationMessage(GetMessageString("gstrMsgComboSelectionRequired"))
                        ddlEmployeeType.Focus()
                        Exit Function
                    ElseIf Me.txtEmployeeSalary.Text.Trim <> String.Empty AndAlso IsNumeric(Me.txtEmployeeSalary.Text.Trim) = False Then
                        ShowValidationMessage(GetMessageString("gstrMsgWrongInput"))
                        txtEmployeeSalary.Focus()
                        Exit Function
                    ElseIf Me.dtpEmployeeStartDate.Checked = True And Me.dtpEmployeeEndDate.Checked = True Then
                        If Me.dtpEmployeeEndDate.Value < Me.dtpEmployeeStartDate.Value Then
                            ShowValidationMessage(GetMessageString("gMsgEndDateValidation"))
                            dtpEmployeeEndDate.Focus()
                            Exit Function
                        End If


                    End If
                    If Me.txtEmployeeSalary.Text.Trim = String.Empty Then
                        ' This is reached only when no earlier check exited, including the date
                        ' check.
                        Me.txtEmployeeSalary.Text = 0
                    End If
                    ' Index 0 of cmbUser counts as no user, so the mapping lookup runs only for a
                    ' real selection on a sales person.
                    If chkSetAsSalesPerson.Checked = True And cmbUser.SelectedIndex > 0 Then

                        ' Looks for another employee row, excluding the one being edited via
                        ' mintPkShopEmployeeID, that already uses the selected user.
                        Dim strSql As String = "Select * from tblDefShopEmployees Where readonly=" & cmbUser.SelectedValue & " And shop_employee_id <> " & mintPkShopEmployeeID
                        Dim objDalReport As New DALReports
                        Dim objDataTableMapping As DataRow = objDalReport.ReturnDataRow(strSql, Nothing)

                        ' Any returned row means the user is already mapped, and the method
                        ' returns False after an information message rather than a validation
                        ' message.
                        If Not objDataTableMapping Is Nothing Then

                            ShowInformationMessage(GetMessageString("gstrUserMapSalesperson"))
                            cmbUser.Focus()
                            Exit Function
                        End If
                    End If
                End If
                Me.FillModel("")
                If Condition = "BackEndDeleteValidation" Then
                    Dim obShopEmployeeDAL As New DAL.ShopEmployeeDAL

                    Return obShopEmployeeDAL.IsValidateForDelete(Me.mobjShopEmployeeModel)
                Else
                    Dim obShopEmployeeDAL As New DAL.ShopEmployeeDAL
                    obShopEmployeeDAL.IsValidateForSave(Me.mobjShopEmployeeModel)
                End If

                Return True

            ElseIf TabShop.SelectedIndex = 2 Then

                ' Pending grid edits are committed first so that a checkbox just toggled is seen
                ' in Cells(3).
                grdShopAccounts.UpdateData()

                Dim blnCheck As Boolean = False

                ' Column 3 holds the selection flag, and one ticked row is enough to continue.
                For Each GrdRow As Janus.Windows.GridEX.GridEXRow In grdShopAccounts.GetRows
                    If GrdRow.Cells(3).Value = True Then
                        blnCheck = True
                        Exit For
                    End If
                Next

                If blnCheck = False Then
                    ' This throws rather than showing a message, so the caller receives the text
                    ' through the exception.
                    Throw New Exception(GetMessageString("gMsgAcSeletion_ShopForm"))
                End If

                Me.FillModel("")
                Dim obJShopAccountDAL As New DAL.ShopAccountsDAL
                Return obJShopAccountDAL.IsValidateForUpdate(Me.mobjShopAccountModel)
            ElseIf TabShop.SelectedIndex = 4 Then
                ' The credit card tab repeats the account tab's pattern on its own grid, model and
                ' DAL class.
                grdShopCreditCards.UpdateData()

                Dim blnCheck As Boolean = False
                For Each GrdRow As Janus.Windows.GridEX.GridEXRow In grdShopCreditCards.GetRows
                    If GrdRow.Cells(3).Value = True Then
                        blnCheck = True
                        Exit For
                    End If
                Next

                If blnCheck = False Then
                    Throw New Exception(GetMessageString("gMsgCrCardSeletion"))
                End If

                Me.FillModel("")
                Dim objShopCreditCardDAL As New DAL.ShopCreditCardDAL
                Return objShopCreditCardDAL.IsValidateForUpdate(Me.mobjShopCreditCardModel)

            ElseIf TabShop.SelectedIndex = 3 Then
                ' Tabs 3 and 5 have no form checks, and only refresh the model before reporting
                ' success.
                Me.FillModel("")
                Return True
            ElseIf TabShop.SelectedIndex = 5 Then
                Me.FillModel("")
                Return True
            End If

        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

#End Region

End Class
