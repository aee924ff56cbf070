' Loads the selected customer row into the edit controls, builds the customer search filter, and
' handles keyboard shortcuts, card renewal, city-to-area filtering and credit toggles for the
' customer form. ViewSelectedRecord reads grdAllRecords by column position and sets the shared
' intPKID and intpbShopID. The opening-balance lookup and GetMembershipCardDuplicateNo read those
' fields later, so a row must be viewed first. btnSearch_Click joins each filled search field into
' one WHERE clause and passes it to GetAllRecords before switching security to Find mode.
' optRenewCard_CheckedChanged fills mobjModel and sets blnMemberCodeChanged, which the renewal
' path shares.
Imports Model
Imports DAL
Imports SMSUtility
Imports Utility
Partial Public Class frmCustomerInfo
    Inherits System.Windows.Forms.Form

#Region "Old Code"

    ''' <summary>
    ''' Copies the current grid row into the edit controls by fixed column ordinal, then applies
    ''' Edit-mode security. Ctrl+E also calls it with Nothing arguments to discard edits and re-read
    ''' the row.
    ''' </summary>
    Private Sub ViewSelectedRecord(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim objCustomerPayment As CustomerPayment
        Const mdbIntValueZero As Integer = 0
        Const mstrStringEmpty As String = ""
        Try
            ' With an empty grid there is no row to read, so the form is reset and no GetValue
            ' call runs.
            If (grdAllRecords.RowCount = 0) Then
                Me.ReSetControls(mstrStringEmpty)
                Exit Sub
            End If
            ' Column 0 is the record key. It is kept in intPKID, which the opening-balance lookup,
            ' the duplicate-number lookup and the credit checkbox handler all use.
            Me.intPKID = IIf(IsDBNull(grdAllRecords.GetValue(0)), mdbIntValueZero, Convert.ToInt32(grdAllRecords.GetValue(0).ToString()))
            Me.intPKID = CInt(grdAllRecords.GetValue(0).ToString())
            Me.lblShopCode.Text = grdAllRecords.GetValue(3).ToString()
            txtCustomerName.Text = grdAllRecords.GetValue(4).ToString()
            txtCustomerName.Text = grdAllRecords.GetValue(4).ToString()

            ' VB gives And higher precedence than Or, so this reads: group type 2, or (group type
            ' 1 and the decrypted "Version" setting is not 1). GetMembershipCardDuplicateNo
            ' repeats the same test.
            If CType(gObjUserInfo.GroupInfo.GroupType, Integer) = 2 Or CType(gObjUserInfo.GroupInfo.GroupType, Integer) = 1 And Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("Version"), "f") <> 1 Then
                ' Keeps the row's own shop (column 6) so the duplicate-number lookup uses the
                ' record's shop instead of the user's shop.
                intpbShopID = grdAllRecords.GetValue(6).ToString
            End If
            txtCustomerOccupation.Text = grdAllRecords.GetValue(12).ToString()
            'Due to real time card renewal, user can insert new record at POS that's why Getting Duplication check flag on the bases of selected record 
            Dim strDuplicationNo As String = grdAllRecords.GetValue(7).ToString()
            ' A value of "0" in column 7 means there is no reference, so all three reference
            ' fields are cleared.
            If strDuplicationNo = "0" Then
                txtCustomerRefNo.Text = String.Empty
                txtRefName.Text = String.Empty
                txtRefPhone.Text = String.Empty
            Else
                txtCustomerRefNo.Text = grdAllRecords.GetValue(7).ToString()

            End If

            ' Only a nonzero numeric reference triggers the validation handler, called directly,
            ' to fill the reference details. Text such as "0" or "abc" skips it.
            If txtCustomerRefNo.Text.Length > 0 Then
                If IsNumeric(txtCustomerRefNo.Text) AndAlso Val(txtCustomerRefNo.Text) <> 0 Then
                    Me.txtCustomerRefNo_Validated(Nothing, Nothing)
                End If
            End If

            txtAddress.Text = grdAllRecords.GetValue(14).ToString()
            ' Left-pads the customer number to six digits, so "42" becomes "000042". A value
            ' longer than six characters gives a negative pad count, which throws and lands in the
            ' Catch.
            Me.txtCustomerNo.Text = New String("0"c, 6 - grdAllRecords.GetValue(2).ToString.Length) & grdAllRecords.GetValue(2).ToString()
            ' A null type or group selects the combo's placeholder entry instead of a real value.
            cboCustomerType.SelectedValue = IIf(IsDBNull(grdAllRecords.GetValue(9)), ModUtlVariables.gstrComboZeroIndexString, grdAllRecords.GetValue(9))
            cboCustomerGroup.SelectedValue = IIf(IsDBNull(grdAllRecords.GetValue(26)), ModUtlVariables.gstrComboZeroIndexString, grdAllRecords.GetValue(26))
            ' The GL account is filled only when the decrypted integration setting converts to
            ' True.
            If Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("integrated_with_gl"), "f") Then
                txtGLAccount.Text = IIf(IsDBNull(grdAllRecords.GetValue(39)), "", grdAllRecords.GetValue(39).ToString())
            End If
            ' The row stores the GL account ID. It is looked up in the cached chart of accounts
            ' and replaced by its account code, and the control's validating routine then runs to
            ' show the matching account. Label15 is cleared only when the filter returns no view
            ' at all.
            If txtGLAccount.Visible = True AndAlso txtGLAccount.Text.Trim.Length > 0 Then
                Dim dtview1 As DataView = Utility.Utility.GetFilterDataFromDataTable(Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.ChartOfAccounts.ToString), "[GL Account ID] = " & txtGLAccount.Text.Trim, "")
                If Not dtview1 Is Nothing Then
                    If dtview1.Count <> 0 Then
                        txtGLAccount.Text = dtview1(0).Item("Account Code").ToString()
                        txtGLAccount.txtACName_Validating(Nothing, Nothing)
                    End If
                Else
                    Label15.Text = String.Empty
                End If

            End If

            txtStatus.Text = IIf(IsDBNull(grdAllRecords.GetValue(24)), "", grdAllRecords.GetValue(24).ToString())

            MskCustomerNIC.Text = IIf(IsDBNull(grdAllRecords.GetValue(31)), "", grdAllRecords.GetValue(31).ToString())
            ' Missing start or expiry dates fall back to the server's current date, not the client
            ' clock.
            If IsDBNull(grdAllRecords.GetValue(10)) Then
                Me.dtpStartDate.Value = Convert.ToDateTime(CBOCollectionDAL.GetServerDateTime.Date)
            Else
                Me.dtpStartDate.Value = Convert.ToDateTime(grdAllRecords.GetValue(10).ToString)
            End If
            If IsDBNull(grdAllRecords.GetValue(11)) Then
                Me.dtpExpiryDate.Value = Convert.ToDateTime(CBOCollectionDAL.GetServerDateTime.Date)
            Else
                Me.dtpExpiryDate.Value = Convert.ToDateTime(grdAllRecords.GetValue(11).ToString)
            End If
            ' For date of birth, anniversary and end date, any text that is not a date leaves the
            ' picker at the server date and unchecked, so the checkbox marks whether a real value
            ' exists.
            If Not IsDate(grdAllRecords.GetValue(29).ToString) Then
                Me.dtpDOB.Value = CBOCollectionDAL.GetServerDateTime.Date
                Me.dtpDOB.Checked = False
            Else
                Me.dtpDOB.Value = CDate(grdAllRecords.GetValue(29).ToString)
                Me.dtpDOB.Checked = True
            End If
            If Not IsDate(grdAllRecords.GetValue(30).ToString) Then
                Me.dtpAnniversary.Value = CBOCollectionDAL.GetServerDateTime.Date
                Me.dtpAnniversary.Checked = False
            Else
                Me.dtpAnniversary.Value = CDate(grdAllRecords.GetValue(30).ToString)
                Me.dtpAnniversary.Checked = True
            End If
            If Not IsDate(grdAllRecords.GetValue(33).ToString) Then
                Me.dtpEndDate.Value = CBOCollectionDAL.GetServerDateTime.Date
                Me.dtpEndDate.Checked = False
            Else
                Me.dtpEndDate.Value = CDate(grdAllRecords.GetValue(33).ToString)
                Me.dtpEndDate.Checked = True
            End If
            cboCity.SelectedValue = IIf(IsDBNull(grdAllRecords.GetValue(17)), 0, grdAllRecords.GetValue(17))
            cboArea.SelectedValue = IIf(IsDBNull(grdAllRecords.GetValue(18)), 0, grdAllRecords.GetValue(18))
            txtAddress.Text = IIf(IsDBNull(grdAllRecords.GetValue(37)), 0, grdAllRecords.GetValue(37).ToString)

            txtPhoneOffice.Text = IIf(IsDBNull(grdAllRecords.GetValue(22)), "", grdAllRecords.GetValue(22).ToString)
            txtPhoneRes.Text = IIf(IsDBNull(grdAllRecords.GetValue(21)), "", grdAllRecords.GetValue(21).ToString)
            txtMobilePhone.Text = IIf(IsDBNull(grdAllRecords.GetValue(23)), "", grdAllRecords.GetValue(23).ToString)
            txtFax.Text = IIf(IsDBNull(grdAllRecords.GetValue(15)), "", grdAllRecords.GetValue(15).ToString)
            txtEmail.Text = IIf(IsDBNull(grdAllRecords.GetValue(20)), "", grdAllRecords.GetValue(20).ToString)
            ' An empty or null gender maps to 0, the exact text "Male" maps to 1, and any other
            ' text maps to 2.
            If IsDBNull(grdAllRecords.GetValue(32)) Or grdAllRecords.GetValue(32).ToString() = String.Empty Then
                cboGender.SelectedValue = 0
            Else
                cboGender.SelectedValue = IIf(grdAllRecords.GetValue(32).ToString() = "Male", 1, 2)

            End If
            ' The spouse name is loaded only when this setting is the literal string "False".
            If Utility.Utility.GetSystemConfigurationValue("IsEnableMemberInfoNew") = "False" Then
                txtSpouseName.Text = IIf(IsDBNull(grdAllRecords.GetValue(5)), "", grdAllRecords.GetValue(5).ToString)
            End If
            ' The checkbox is set only when the value parses to 1. "1" checks it, while "Y" gives
            ' Val 0 and leaves it unchecked.
            Me.ChkMailingStatus.Checked = IIf(Val(grdAllRecords.GetValue(25).ToString) = 1, True, False)
            ' The credit flag is matched without regard to case, so "True" and "TRUE" both check
            ' the box.
            chkAllowCredit.Checked = IIf(grdAllRecords.GetValue(36).ToString.ToUpper() = "TRUE", True, False)
            Me.txtCreditLimit.Text = IIf(IsDBNull(grdAllRecords.GetValue(35).ToString), "", grdAllRecords.GetValue(35).ToString)
            ' Selecting optNone clears any renewal choice left over from the previous record.
            optNone.Checked = True
            Me.txtComments.Text = IIf(IsDBNull(grdAllRecords.GetValue(28).ToString), " ", grdAllRecords.GetValue(28).ToString)
            ' Opening balance and date are fetched by key and the row's shop, so intPKID must
            ' already hold this row's key.
            Me.txtCustOpeningBalance.Text = CustomerDAL.GetOpeningBalance(Me.intPKID, CInt(grdAllRecords.GetValue(6).ToString))
            dtpOpening.Value = CustomerDAL.GetOpeningDate(Me.intPKID, CInt(grdAllRecords.GetValue(6).ToString))
            strCustSecurityCode = IIf(IsDBNull(grdAllRecords.GetValue(34)), "", grdAllRecords.GetValue(34).ToString)
            ApplySecurity(Utility.Utility.EnumDataMode.Edit, 0)


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            objCustomerPayment = Nothing
        End Try

    End Sub
    Private Sub txtName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub
    ''' <summary>
    ''' Each Ctrl shortcut acts only while its matching button is enabled, so the keyboard can never
    ''' do more than the buttons allow in the current mode.
    ''' </summary>
    Private Sub frmCustomerPayment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then
                If Me.btnSave.Enabled Then
                    Me.Save("")
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If Me.btnUpdate.Enabled Then Me.Update("")
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If Me.btnDelete.Enabled Then
                    Me.Delete("")
                End If
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If Me.btnNew.Enabled Then
                    Me.ReSetControls("")
                End If
            ElseIf e.Control And e.KeyCode = Keys.E Then
                If Me.btnCancel.Enabled Then
                    Me.ViewSelectedRecord(Nothing, Nothing)
                End If
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If Me.btnExit.Enabled Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub UiCtrlCustomerCode_GetCustomer(ByVal sender As uiCtrlCustomerCode)
        Dim objCustomerPayment As CustomerPayment
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            objCustomerPayment = Nothing
        End Try
    End Sub
    Private Sub cboPaymentType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Builds a SQL filter from each non-empty search box as a contains-style LIKE, joined with
    ''' AND. Single quotes are doubled so names such as O'Neil stay inside the literal.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim strWhereCondition As String = ""
        If Trim(txtSearchCustomerName.Text).ToString <> String.Empty Then
            If Trim(strWhereCondition) = "" Then
                strWhereCondition = strWhereCondition & " tblMemberInfo.member_name like '%" & txtSearchCustomerName.Text.Replace("'", "''") & "%'"
            ElseIf Trim(strWhereCondition) <> "" Then
                strWhereCondition = strWhereCondition & " AND tblMemberInfo.member_name like '%" & txtSearchCustomerName.Text.Replace("'", "''") & "%'"
            End If
        End If
        If Trim(txtSearchSpouseName.Text).ToString <> String.Empty Then
            If Trim(strWhereCondition) = "" Then
                strWhereCondition = strWhereCondition & "tblMemberInfo.Spouse_name like '%" & txtSearchSpouseName.Text.Replace("'", "''") & "%'"
            ElseIf Trim(strWhereCondition) <> "" Then
                strWhereCondition = strWhereCondition & " AND tblMemberInfo.Spouse_name like '%" & txtSearchSpouseName.Text.Replace("'", "''") & "%'"
            End If
        End If
        If Trim(txtSearchCustAdd.Text).ToString <> String.Empty Then
            If Trim(strWhereCondition) = "" Then
                strWhereCondition = strWhereCondition & "tblMemberInfo.Cust_address like '%" & txtSearchCustAdd.Text.Replace("'", "''") & "%'"
            ElseIf Trim(strWhereCondition) <> "" Then
                strWhereCondition = strWhereCondition & " AND tblMemberInfo.Cust_address like '%" & txtSearchCustAdd.Text.Replace("'", "''") & "%'"
            End If
        End If
        If Trim(txtSearchPhoneRes.Text).ToString <> String.Empty Then
            If Trim(strWhereCondition) = "" Then
                strWhereCondition = strWhereCondition & "tblMemberInfo.phone_Res like '%" & txtSearchPhoneRes.Text.Replace("'", "''") & "%'"
            ElseIf Trim(strWhereCondition) <> "" Then
                strWhereCondition = strWhereCondition & " AND tblMemberInfo.phone_Res like '%" & txtSearchPhoneRes.Text.Replace("'", "''") & "%'"
            End If
        End If
        If Trim(txtSearchPhoneOff.Text).ToString <> String.Empty Then
            If Trim(strWhereCondition) = "" Then
                strWhereCondition = strWhereCondition & "tblMemberInfo.phone_Off like '%" & txtSearchPhoneOff.Text.Replace("'", "''") & "%'"
            ElseIf Trim(strWhereCondition) <> "" Then
                strWhereCondition = strWhereCondition & " AND tblMemberInfo.phone_Off like '%" & txtSearchPhoneOff.Text.Replace("'", "''") & "%'"
            End If
        End If
        If Trim(txtSearchMobilePhone.Text).ToString <> String.Empty Then
            If Trim(strWhereCondition) = "" Then
                strWhereCondition = strWhereCondition & "tblMemberInfo.phone_Mobile like '%" & txtSearchMobilePhone.Text.Replace("'", "''") & "%'"
            ElseIf Trim(strWhereCondition) <> "" Then
                strWhereCondition = strWhereCondition & " AND tblMemberInfo.phone_Mobile like '%" & txtSearchMobilePhone.Text.Replace("'", "''") & "%'"
            End If
        End If
        ' When the date filter is checked, records must start on or after the From date and expire
        ' on or before the To date. Dates are sent as yyyy/MM/dd text.
        If chkDates.Checked Then
            If Trim(strWhereCondition) = "" Then
                strWhereCondition = strWhereCondition & "tblMemberInfo.start_date >='" & Me.dtpSearchStartDate.Value.ToString("yyyy/MM/dd") & "' and tblMemberInfo.expiry_date<='" & dtpSearchEndDate.Value.ToString("yyyy/MM/dd") & "'"
            ElseIf Trim(strWhereCondition) <> "" Then
                strWhereCondition = strWhereCondition & "AND (tblMemberInfo.start_date >='" & Me.dtpSearchStartDate.Value.ToString("yyyy/MM/dd") & "' and tblMemberInfo.expiry_date<='" & dtpSearchEndDate.Value.ToString("yyyy/MM/dd") & "')"
            End If
        End If

        ' The shop restriction here is optional and only counts while the checkbox is enabled.
        If chkOnlyShopCustomer.Enabled AndAlso chkOnlyShopCustomer.Checked Then
            If Trim(strWhereCondition) = "" Then
                strWhereCondition = strWhereCondition & " tblMemberInfo.shop_id=" & ModUtlVariables.gObjUserInfo.ShopInfo.ShopID
            Else
                strWhereCondition = strWhereCondition & " and tblMemberInfo.shop_id=" & ModUtlVariables.gObjUserInfo.ShopInfo.ShopID
            End If
        End If
        ' Users whose group type is neither 1 nor 2 are always limited to their own shop, whatever
        ' the checkbox shows.
        If ModUtlVariables.gObjUserInfo.GroupInfo.GroupType <> 2 And ModUtlVariables.gObjUserInfo.GroupInfo.GroupType <> 1 Then
            If Trim(strWhereCondition) = "" Then
                strWhereCondition = strWhereCondition & " tblMemberInfo.shop_id=" & ModUtlVariables.gObjUserInfo.ShopInfo.ShopID
            Else
                strWhereCondition = strWhereCondition & " and tblMemberInfo.shop_id=" & ModUtlVariables.gObjUserInfo.ShopInfo.ShopID
            End If
        End If

        ' The WHERE keyword is added only when at least one condition exists. With no conditions,
        ' GetAllRecords receives an empty string.
        If strWhereCondition.Trim.Length > 0 Then strWhereCondition = " where " & strWhereCondition
        GetAllRecords(strWhereCondition)
        ' Security switches to Find mode after the grid reloads.
        ApplySecurity(Utility.Utility.EnumDataMode.Find, "")
    End Sub
    ''' <summary>
    ''' Checking renewal fills the model, shows its member number and starts the new period at the
    ''' server date. When GetMemberFeeInfo returns True, the model's end date and renewal fee are
    ''' shown.
    ''' </summary>
    Private Sub optRenewCard_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRenewCard.CheckedChanged
        If optRenewCard.Checked Then
            grpMembershipFeePayment.Enabled = True
            grpCustomerInvoice.Enabled = True
        End If
        Try
            If optRenewCard.Checked Then
                FillModel(1)
                grpCustomerInvoice.Enabled = True
                grpMembershipFeePayment.Enabled = True
                txtCustomerNo.Text = mobjModel.MemberNo
                dtpStartDate.Value = CBOCollectionDAL.GetServerDateTime.Date
                Dim mObjSmsdal As New CustomerDAL
                If mObjSmsdal.GetMemberFeeInfo(mobjModel) Then
                    dtpEndDate.Value = mobjModel.EndDate
                    txtMembershipFee.Text = mobjModel.RenewFee
                    txtTotalPayable.Text = txtMembershipFee.Text
                End If

                txtShopDisc.Text = 0
                ' Payable is the fee minus both discounts. For example, a fee of 500, a shop
                ' discount of 0 and a customer discount of 50 give 450.
                txtTotalPayable.Text = Val(txtMembershipFee.Text) - (Val(txtShopDisc.Text) + Val(txtCustomerDisc.Text))
                txtStatus.Text = "Applied"
                ' Status becomes "Applied" and blnMemberCodeChanged marks a pending renewal for
                ' the rest of the form.
                blnMemberCodeChanged = True
                txtCustomerDisc.Enabled = True
            Else
                ' Unchecking renewal locks the fee fields, zeroes the shop discount and clears the
                ' pending-renewal flag.
                txtMembershipFee.Enabled = False
                txtShopDisc.Enabled = False
                txtCustomerDisc.Enabled = False
                txtTotalPayable.Enabled = False
                grpMembershipFeePayment.Enabled = False
                txtShopDisc.Text = 0
                blnMemberCodeChanged = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub
    Private Sub cboCity_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCity.SelectedIndexChanged
        Try
            ' Index 0 is the placeholder. A real city filters areas to that city, and "[Area
            ' id]=0" keeps the placeholder row in the list.
            If cboCity.SelectedIndex > 0 Then
                Me.FillAreaDropDown(" [city id]=" & cboCity.SelectedValue & " OR [Area id]=0")

            Else
                ' Choosing the city placeholder resets the area back to its placeholder.
                Me.cboArea.SelectedIndex = 0
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkAllowCredit_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowCredit.CheckedChanged
        If chkAllowCredit.Checked Then
            txtCreditLimit.Enabled = True
            ' The opening balance and date can be entered only for a new customer (intPKID is 0).
            ' Unchecking disables all three credit fields.
            If Me.intPKID = 0 Then
                Me.txtCustOpeningBalance.Enabled = True
                Me.dtpOpening.Enabled = True
            End If
        Else
            txtCreditLimit.Enabled = False
            txtCustOpeningBalance.Enabled = False
            dtpOpening.Enabled = False
        End If
    End Sub
    Private Sub optCreditPayment_CheckedChanged(sender As Object, e As EventArgs) Handles optCreditPayment.CheckedChanged
        ' The card type is editable only while credit payment is chosen.
        If optCreditPayment.Checked Then
            cboCardType.Enabled = True
        Else
            cboCardType.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Gets the next customer number for the logged-in user's shop and pads it to six digits, so 57
    ''' becomes "000057". Errors go back to the caller.
    ''' </summary>
    Private Sub GetNextNo()
        Try
            Dim mobjcustomerSMSDAL As New CustomerDAL
            Dim intNextNo As Integer
            Dim strNextNo As String
            intNextNo = mobjcustomerSMSDAL.GetNextNo(ModUtlVariables.gObjUserInfo.ShopInfo.ShopID)
            strNextNo = Convert.ToString(Format(intNextNo, "000000"))
            Me.txtCustomerNo.Text = strNextNo
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same group and version test as ViewSelectedRecord. Matching users check duplicates
    ''' against the viewed row's shop (intpbShopID), and all others use their own shop. Both paths
    ''' pass the current number and key so the DAL can tell this record apart from others.
    ''' </summary>
    Private Function GetMembershipCardDuplicateNo() As Integer
        Try
            Dim mObjCustomerDAL As New CustomerDAL
            If CType(gObjUserInfo.GroupInfo.GroupType, Integer) = 2 Or CType(gObjUserInfo.GroupInfo.GroupType, Integer) = 1 And Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("Version"), "f") <> 1 Then
                Return mObjCustomerDAL.GetDuplicateNo(intpbShopID, Me.txtCustomerNo.Text, Me.intPKID)
            Else
                Return mObjCustomerDAL.GetDuplicateNo(ModUtlVariables.gObjUserInfo.ShopInfo.ShopID, Me.txtCustomerNo.Text, Me.intPKID)

            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region
End Class
