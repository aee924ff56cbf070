' Builds and saves new customer records from this form. FillCombos binds the lookup dropdowns from
' tables cached in gObjMyAppHashTable, and ReSetControls fills in defaults for a blank entry. On
' save, Save calls IsValidate, which checks the fields in a fixed order, calls FillModel to copy
' the controls into the shared mobjModel, and then runs CustomerDAL's save checks. After
' CustomerDAL.Add succeeds, Save refreshes the caches and the grid, selects the new row, and
' resets the form. Users in group types 1 and 2 are treated as spanning all shops, while every
' other user is tied to gObjUserInfo.ShopInfo.ShopID.
Imports Utility.ModGlobalFunctions
Imports Utility.frmSecurity
Imports DAL
Imports Utility
Imports Utility.Utility
Imports System.Data.SqlClient

Partial Public Class frmCustomerInfo
    Inherits Form
    Implements IGeneral

    ''' <summary>
    ''' Each dropdown is bound to a DataView over a cached lookup table, using empty filter and sort
    ''' arguments, so every cached row is listed. ValueMember and DisplayMember are set before
    ''' DataSource so the named columns are already in place when the list is bound.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim dvCustometType As DataView
            dvCustometType = Utility.GetFilterDataFromDataTable(CType(Utility.gObjMyAppHashTable(Utility.EnumHashTableKeyConstants.CUSTOMER_TYPE.ToString()), DataTable), "", "")
            cboCustomerType.ValueMember = "Customer Type ID"
            cboCustomerType.DisplayMember = "Customer Type Name"
            cboCustomerType.DataSource = dvCustometType

            ''FILL AREA CONTROL
            FillAreaDropDown("")

            ''FILL CITY CONTROL
            Dim dvCity As DataView
            dvCity = Utility.GetFilterDataFromDataTable(CType(Utility.gObjMyAppHashTable(Utility.EnumHashTableKeyConstants.EnumCITY.ToString()), DataTable), "", "")
            cboCity.ValueMember = "City ID"
            cboCity.DisplayMember = "City Name"
            cboCity.DataSource = dvCity

            ''FILL GENDER DROP
            Dim dvGender As DataView
            dvGender = Utility.GetFilterDataFromDataTable(CType(Utility.gObjMyAppHashTable(Utility.EnumHashTableKeyConstants.Gender.ToString()), DataTable), "", "")
            cboGender.ValueMember = "Gender ID"
            cboGender.DisplayMember = "Gender Title"
            cboGender.DataSource = dvGender

            ''FILL CURRENCY TYPE "CREDIT CARD"
            Dim dvCreditCard As DataView
            dvCreditCard = Utility.GetFilterDataFromDataTable(CType(Utility.gObjMyAppHashTable(Utility.EnumHashTableKeyConstants.CREDIT_CARD.ToString()), DataTable), "", "")
            cboCardType.ValueMember = "Credit Card ID"
            cboCardType.DisplayMember = "Credit Card Name"
            cboCardType.DataSource = dvCreditCard

            ''FILL MEMBERSHIP GROUP
            Dim dvMemberGroup As DataView
            dvMemberGroup = Utility.GetFilterDataFromDataTable(CType(Utility.gObjMyAppHashTable(Utility.EnumHashTableKeyConstants.MemberShip_Group.ToString()), DataTable), "", "")
            cboCustomerGroup.ValueMember = "Member Ship Group ID"
            cboCustomerGroup.DisplayMember = "Member Ship Group Name"
            cboCustomerGroup.DataSource = dvMemberGroup

        Catch exp As Exception
            ' Errors are not handled here, so the caller sees any failure in reading the cache or
            ' binding.
            Throw exp
        End Try
    End Sub


    ''' <summary>
    ''' Condition is a string but is compared with the numbers 0 and 1, and IsValidate passes 0 for
    ''' a new record and 1 for an edit. Each call replaces mobjModel with a new Customer object, so
    ''' nothing from an earlier fill carries over.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            ' The server time is read once here, and its time of day is later attached to the
            ' start date chosen on the form.
            Dim dt As Date = CBOCollectionDAL.GetServerDateTime()
            mobjModel = New Model.Customer
            ' The total payable is recalculated before the model is filled, because TotalPayable
            ' is read back from this textbox further down. Val returns 0 for empty or non-numeric
            ' text. For example, a fee of 1000 with discounts of 100 and 50 gives 850.
            Me.txtTotalPayable.Text = CStr(Val(Me.txtMembershipFee.Text) - (Val(Me.txtShopDisc.Text) + Val(Me.txtCustomerDisc.Text)))
            With mobjModel
                .MemberID = intPKID
                .MemberNo = CInt(Me.txtCustomerNo.Text)
                ' Group types 1 and 2 use the shop held in intpbShopID, unless the decrypted
                ' Version setting equals 1. Every other user, and those groups when Version equals
                ' 1, gets their own shop.
                If (gObjUserInfo.GroupInfo.GroupType = 2 Or gObjUserInfo.GroupInfo.GroupType = 1) AndAlso Utility.SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") <> 1 Then
                    .Shop.ShopID = intpbShopID
                Else
                    .Shop.ShopID = gObjUserInfo.ShopInfo.ShopID
                End If
                ' An empty reference number is stored as 0, and IsValidate has already rejected
                ' any non-numeric text.
                .MemberRefNo = IIf(Me.txtCustomerRefNo.Text = String.Empty, 0, Val(Me.txtCustomerRefNo.Text))
                .FeeExemption = 0
                .MemberTypeID = CInt(Me.cboCustomerType.SelectedValue)
                ' The date chosen in the picker is joined with the server's time of day and
                ' formatted as "dd/MMM/yyyy hh:mm:ss tt". As a result, the stored start date
                ' carries the actual time of entry, not midnight.
                .StartDate = Format(CDate(Me.dtpStartDate.Value.Date & " " & Format(dt, "hh:mm:ss tt")), "dd/MMM/yyyy hh:mm:ss tt")
                .ExpiryDate = Me.dtpExpiryDate.Value
                .MemberName = funFilterReserveText(Me.txtCustomerName.Text)
                .MemberOccupation = funFilterReserveText(Me.txtCustomerOccupation.Text)
                .SpouseName = funFilterReserveText(Me.txtSpouseName.Text)
                .SpouseOccupation = Nothing
                .HouseAddress = funFilterReserveText(Me.txtAddress.Text)
                .BlockAddress = funFilterReserveText(Me.txtFax.Text)
                .StreetAddress = funFilterReserveText(Me.txtAddress.Text)

                .CityArea.CityAreaID = Me.cboArea.SelectedValue
                .CityArea.CityID = Me.cboCity.SelectedValue

                .country = "Pakistan"


                .Email = funFilterReserveText(Me.txtEmail.Text)
                .PhoneRes = funFilterReserveText(Me.txtPhoneRes.Text)
                .PhoneOff = funFilterReserveText(Me.txtPhoneOffice.Text)
                .PhoneMobile = funFilterReserveText(Me.txtMobilePhone.Text)
                .status = Me.txtStatus.Text
                ' PosCode is only set while the Save button is enabled. Otherwise the value in the
                ' new model is left as it is.
                If btnSave.Enabled = True Then
                    .PosCode = gObjUserInfo.POSCode
                End If
                If ChkMailingStatus.Checked = True Then
                    .MailingStatus = 1
                Else
                    .MailingStatus = 0
                End If
                .GroupID = Me.cboCustomerGroup.SelectedValue
                ' This branch runs only for an edit (Condition 1) with the duplicate-card option
                ' selected. It takes the next duplicate number, sets the status back to Applied,
                ' and moves the start date to today's server date while keeping the time of day
                ' from dt.
                If optDuplicateCard.Checked = True AndAlso Condition = 1 Then
                    .CardDuplicateNO = GetMembershipCardDuplicateNo() + 1
                    .status = "Applied"
                    Dim newdt As Date = CBOCollectionDAL.GetServerDateTime.Date
                    .StartDate = Format(CDate(newdt & " " & Format(dt, "hh:mm:ss tt")), "dd/MMM/yyyy hh:mm:ss tt")
                Else
                    .CardDuplicateNO = GetMembershipCardDuplicateNo()
                End If
                .Comments = funFilterReserveText(Me.txtComments.Text)
                ' When a date picker is unchecked, the model gets Nothing rather than the picker's
                ' value. The same rule applies to the anniversary and end dates below.
                If dtpDOB.Checked = True Then
                    .MemberDOB = dtpDOB.Value
                Else
                    .MemberDOB = Nothing
                End If

                If dtpAnniversary.Checked = True Then
                    .MemberAnni = dtpAnniversary.Value
                Else
                    .MemberAnni = Nothing
                End If
                .NICNo = funFilterReserveText(Me.MskCustomerNIC.Text)
                ' A gender ID of 1 maps to "Male" and any other positive ID maps to "Female". The
                ' placeholder ID of 0, or anything below it, leaves Gender as Nothing.
                If Me.cboGender.SelectedValue > 0 Then
                    .Gender = IIf(Me.cboGender.SelectedValue = 1, "Male", "Female")
                Else
                    .Gender = Nothing
                End If
                If dtpEndDate.Checked = True Then
                    .EndDate = dtpEndDate.Value
                Else
                    .EndDate = Nothing
                End If
                .AllowCredit = Me.chkAllowCredit.Checked
                .CreditCardID = Me.cboCardType.SelectedValue
                ' A new record (Condition 0) always gets a fresh security code, and so does an
                ' edit with the duplicate or renew option. A plain edit keeps the code held in
                ' strCustSecurityCode.
                If Condition = 0 Then
                    .MemberSecurityCode = funNewMemberSecurityCode()
                ElseIf Condition = 1 AndAlso (optDuplicateCard.Checked = True Or optRenewCard.Checked = True) Then
                    .MemberSecurityCode = funNewMemberSecurityCode()
                Else
                    .MemberSecurityCode = strCustSecurityCode
                End If
                .CreditLimit = IIf(Me.txtCreditLimit.Text = String.Empty, 0, Val(Me.txtCreditLimit.Text))
                .CustAddress = funFilterReserveText(Me.txtAddress.Text)
                .MemberRedemptionShopID = 0

                If Me.txtMembershipFee.Text = String.Empty Then
                    .MmebershipFee = 0.0
                Else
                    .MmebershipFee = Convert.ToDouble(Me.txtMembershipFee.Text)
                End If
                If Me.txtShopDisc.Text = String.Empty Then
                    .MemberDiscount = 0.0
                Else
                    .MemberDiscount = Convert.ToDouble(Me.txtShopDisc.Text)
                End If
                If Me.txtCustOpeningBalance.Text = String.Empty Then
                    .OpeningBalance = 0.0
                Else
                    .OpeningBalance = Convert.ToDouble(Me.txtCustOpeningBalance.Text)
                End If
                ' The opening balance date is fixed at 23:59 on the chosen day, whatever time the
                ' picker holds.
                .OpeningDate = New Date(Me.dtpOpening.Value.Year, Me.dtpOpening.Value.Month, Me.dtpOpening.Value.Day, 23, 59, 0)
                .TotalPayable = CDbl(IIf(Me.txtTotalPayable.Text = String.Empty, 0, Convert.ToDouble(Me.txtTotalPayable.Text)))
                ' If the cash option is selected, the payment mode is CASH. Otherwise it is
                ' CREDIT_CARD.
                .PaymentMode = IIf(optCashPayment.Checked = True, EnumPaymentMode.CASH, EnumPaymentMode.CREDIT_CARD)
                .DuplicateCard = optDuplicateCard.Checked
                .ReNewCard = optRenewCard.Checked
                ' The GL account ID is stored only when the decrypted integrated_with_gl setting
                ' is True. Otherwise it is stored as 0.
                If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f") = True Then
                    .GlAccNumber = txtGLAccount.GLAccountID
                Else
                    .GlAccNumber = 0
                End If
                ' For group types 1 and 2 the activity log records shop -1 instead of a real shop
                ' ID.
                If gObjUserInfo.GroupInfo.GroupType = 2 Or gObjUserInfo.GroupInfo.GroupType = 1 Then
                    .ActivityLog.ShopID = -1
                Else
                    .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                End If
                .ActivityLog.ScreenTitle = Me.TabPgCustomerInfo.Text
                .ActivityLog.LogGroup = "Shop Activities"
                .ActivityLog.UserID = gObjUserInfo.UserID
            End With
        Catch ex As Exception

            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' When no condition is given, users outside group types 1 and 2 only see customers from their
    ''' own shop. A condition passed by the caller is used exactly as given. RetrieveStructure
    ''' rebuilds the grid columns from the new table before the grid settings are applied.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try

            If Condition.Trim.Length < 1 Then
                If gObjUserInfo.GroupInfo.GroupType <> 2 AndAlso gObjUserInfo.GroupInfo.GroupType <> 1 Then
                    Condition = " Where tblMemberInfo.shop_id=" & gObjUserInfo.ShopInfo.ShopID
                End If
            End If


            Dim dt As DataTable = New DAL.CustomerDAL().GetAll(Condition, "")
            Me.grdAllRecords.DataSource = dt
            Me.grdAllRecords.RetrieveStructure()
            Call ApplyGridSettings("")
            AddCustomerListToHashTable()

        Catch exp As Exception
            Throw exp
        End Try
    End Sub

    ''' <summary>
    ''' The checks run in order, and the first one that fails shows its message, focuses the related
    ''' control and returns False. In View mode every check is skipped and the function returns
    ''' True. If all checks pass for a new record or an edit, FillModel is called, so mobjModel is
    ''' ready when this returns True.
    ''' </summary>
    Public Overloads Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Dim blnReturnValue As Boolean = False
        Dim objCommonDAL As New CommonDAL
        Try
            If Mode = EnumDataMode.IsNew Or Mode = EnumDataMode.IsEdit Then

                If txtCustomerNo.Text.Trim = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgCodeRequired"))
                    txtCustomerNo.Focus()
                    Return False
                ElseIf Utility.SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = 1 AndAlso IsValidForIntegration() = False Then
                    ShowValidationMessage(GetMessageString("gstrMsgCustomerMappingReq"))
                    btnExit.Focus()
                    Return False
                ElseIf Me.txtCustomerName.Text.Trim = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgNameRequired"))
                    txtCustomerName.Focus()
                    Return False
                ElseIf Me.txtCustomerRefNo.Text <> String.Empty AndAlso Not IsNumeric(Me.txtCustomerRefNo.Text) Then
                    ShowValidationMessage(GetMessageString("gMsgNumericValueReq"))
                    txtCustomerRefNo.Focus()
                    Return False
                ElseIf Me.cboCustomerType.SelectedIndex < 1 Then
                    ShowValidationMessage(GetMessageString("gMsgCustomerTypeValidation"))
                    cboCustomerType.Focus()
                    Return False
                ElseIf Me.cboCustomerGroup.SelectedIndex < 1 Then
                    ShowValidationMessage(GetMessageString("gMsgCustomerGroupValidation"))
                    cboCustomerGroup.Focus()
                    Return False
                ElseIf Me.txtCreditLimit.Text <> String.Empty AndAlso Not IsNumeric(Me.txtCreditLimit.Text) Then
                    ShowValidationMessage(GetMessageString("gMsgNumericValueReq"))
                    txtCreditLimit.Focus()
                    Return False
                ElseIf Me.dtpStartDate.Text = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgWrongInput")) ''"Invalid value")
                    dtpStartDate.Focus()
                    Return False
                ElseIf Me.dtpEndDate.Text = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgWrongInput")) ''"Invalid value")
                    dtpEndDate.Focus()
                    Return False
                ElseIf Date.Compare(Me.dtpEndDate.Value, Me.dtpStartDate.Value) <= 0 AndAlso Me.dtpEndDate.Checked = True Then
                    ShowValidationMessage(GetMessageString("gMsgEndDateValidation"))
                    dtpStartDate.Focus()
                    Return False
                ElseIf Date.Compare(CBOCollectionDAL.GetServerDateTime, Me.dtpDOB.Value) <= 0 Then
                    ShowValidationMessage(GetMessageString("gMsgDOBCntGrtThnCDt"))
                    dtpStartDate.Focus()
                    Return False
                ElseIf Date.Compare(CBOCollectionDAL.GetServerDateTime, Me.dtpAnniversary.Value) <= 0 Then
                    ShowValidationMessage(GetMessageString("gMsgAnniversaryDateValidation"))
                    dtpAnniversary.Focus()
                    Return False
                ElseIf SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f") = True And txtGLAccount.Tag = "IsRequired" AndAlso Not Convert.ToBoolean(GetSystemConfigurationValue("IsAutoCreateCusSuppinGL")) AndAlso txtGLAccount.txtACCode.Text.Trim = String.Empty Then
                    ShowValidationMessage(GetMessageString("gMsgGLAccountValidation"))
                    txtGLAccount.txtACCode.Focus()
                    Return False
                End If

                ' The mode passed to FillModel decides how the security code and duplicate card
                ' fields are filled.
                If Mode = EnumDataMode.IsNew Then

                    FillModel(0)
                    '' here if Mode = 0 means normally adding a new customer
                Else
                    FillModel(1)
                    '' if mode = 1 means edit.
                End If


            End If
            If Mode = EnumDataMode.IsNew Then
                ' The server-side save checks run only for new records. Their return value is not
                ' used here, so only an exception from them stops the save.
                Call New CustomerDAL().IsValidateForSave(mobjModel)
                Dim JD As Date = CBOCollectionDAL.GetServerDateTime
                ' This rebuilds the start date with the server's time of day, the same way
                ' FillModel does, for the transaction date check.
                JD = Format(CDate(Me.dtpStartDate.Value.Date & " " & Format(JD, "hh:mm:ss tt")), "dd/MMM/yyyy hh:mm:ss tt")
                If objCommonDAL.checkTransactionAllowedOrNot(gObjUserInfo.ShopInfo.ShopID, gObjUserInfo.POSCode, JD) = True Then
                End If
            ElseIf Mode = EnumDataMode.IsEdit Then

            End If
            Return True
        Catch ex As Exception

            ' If the error says the join date is earlier than the shop's closing date, focus moves
            ' to the start date picker before the error is rethrown.
            If ex.Message.ToString = GetMessageString("gMsgCustJoinDtSmallThnShopClDt") Then
                dtpStartDate.Focus()
            End If
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' When validation fails, a message and a focused control are not enough for Save to stop early
    ''' in every case, so Save relies on IsValidate returning False.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        ''''''''''' PROGRAM WILL COME HERE IN CASE OF ADDING A MEMBER TO POPULATE DEFAULTS
        Try
            Dim dv As DataView
            mobjModel = New Model.Customer
            Dim mobjModelUser As New Model.SecurityUser

            txtStatus.Text = "Applied"
            If gObjUserInfo.GroupInfo.GroupType = 2 Or gObjUserInfo.GroupInfo.GroupType = 1 Then
                chkOnlyShopCustomer.Enabled = True
            Else
                chkOnlyShopCustomer.Enabled = False
            End If
            ' Users outside group types 1 and 2 get the default customer type, while those groups
            ' start with the placeholder value 0.
            If Not (gObjUserInfo.GroupInfo.GroupType = 2 Or gObjUserInfo.GroupInfo.GroupType = 1) Then
                SET_DefaultCustomerType()
            Else
                cboCustomerType.SelectedValue = 0
            End If
            ' The default card expiry and membership fee come from the first row of the cached
            ' membership fee table, so an empty table makes Rows(0) throw.
            dv = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.MembershipFee.ToString()), DataTable), "", "")

            dtpExpiryDate.Value = CDate(dv.Table.Rows(0)("Member Ship Card Expiry").ToString)
            txtMembershipFee.Text = dv.Table.Rows(0)("MemberShip Fee").ToString
            txtTotalPayable.Text = Me.txtMembershipFee.Text
            grpCustomerInvoice.Enabled = True
            grpMembershipFeePayment.Enabled = True
            ' Setting intPKID to 0 makes the next FillModel build a model with MemberID 0, which
            ' marks it as a new member.
            intPKID = 0
            Me.txtCustomerNo.Text = String.Empty
            Me.txtCustomerRefNo.Text = String.Empty
            Me.dtpStartDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            Me.txtCustomerName.Text = String.Empty
            Me.txtCustomerOccupation.Text = String.Empty
            Me.txtSpouseName.Text = String.Empty
            Me.txtSpouseName.Text = String.Empty
            Me.txtAddress.Text = String.Empty
            Me.cboArea.SelectedValue = 0
            Me.cboCity.SelectedValue = 0
            Me.txtEmail.Text = String.Empty
            Me.txtPhoneRes.Text = String.Empty
            Me.txtPhoneOffice.Text = String.Empty
            Me.txtMobilePhone.Text = String.Empty
            txtStatus.Text = String.Empty
            Me.ChkMailingStatus.Checked = True
            Me.cboCustomerGroup.SelectedValue = 0
            Me.txtComments.Text = String.Empty
            Me.dtpDOB.Value = CBOCollectionDAL.GetServerDateTime()
            Me.dtpAnniversary.Value = CBOCollectionDAL.GetServerDateTime()
            Me.MskCustomerNIC.Text = String.Empty
            Me.cboGender.SelectedValue = 0
            Me.chkAllowCredit.Checked = False
            Me.cboCardType.SelectedValue = 0
            Me.txtCreditLimit.Text = String.Empty
            Me.txtAddress.Text = String.Empty
            optCashPayment.Checked = True
            optDuplicateCard.Checked = False
            optRenewCard.Checked = False
            Me.dtpEndDate.Value = CBOCollectionDAL.GetServerDateTime()
            Me.optNone.Checked = True
            ' The GL account text and its label are only cleared when GL integration is on and the
            ' box is not already empty.
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f") = True AndAlso txtGLAccount.Text.Trim.Length > 0 Then
                txtGLAccount.Text = String.Empty
                Label15.Text = String.Empty
            End If
            Me.txtCustOpeningBalance.Text = String.Empty
            Me.txtFax.Text = String.Empty
            cboCardType.Enabled = False
            chkDates.Checked = False
            dtpEndDate.Checked = False
            dtpAnniversary.Checked = False
            dtpDOB.Checked = False
            txtCustomerDisc.Enabled = True
            ' EnableDisableDates is called after all the date checkboxes have been cleared, so the
            ' controls that depend on them match the reset state.
            Call EnableDisableDates()

            ' The next customer number is filled in after txtCustomerNo has been cleared above.
            Call GetNextNo()
            Me.txtCustomerName.Focus()
            ' The opening balance date defaults to the day before the server date, and FillModel
            ' later sets its time to 23:59.
            Me.dtpOpening.Value = CBOCollectionDAL.GetServerDateTime.Date.AddDays(-1)
            Me.dtpSearchStartDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            Me.dtpSearchEndDate.Value = CBOCollectionDAL.GetServerDateTime.Date

            ' Security is applied last, in new mode, so the user's permissions take precedence
            ' over any control states set above.
            Call ApplySecurity(EnumDataMode.IsNew, 0)

        Catch exp As Exception

            Throw exp
        End Try
    End Sub
    ''' <summary>
    ''' The status is set to Applied before validation so that FillModel copies it into the model.
    ''' When confirmation messages are turned off, the answer is treated as Yes. Duplicate name and
    ''' duplicate code errors are shown to the user, and any other error is rethrown.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Dim result As DialogResult
        Try
            Me.txtStatus.Text = "Applied"
            If IsValidate(EnumDataMode.IsNew, "") Then
                result = DialogResult.Yes
                If gblnShowSaveConfirmationMessages = True Then
                    result = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If

                If result = DialogResult.Yes Then
                    If New CustomerDAL().Add(mobjModel) = True Then
                        Try
                            ShowProgressBar("Refreshing Customer's collection", Me)
                            ' DoEvents lets the progress bar repaint while the caches are rebuilt.
                            Application.DoEvents()
                            ' The GL account cache is reloaded only when integration is on and GL
                            ' accounts are created automatically, because only then can the save
                            ' have added a new account.
                            If Utility.SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f") = True AndAlso Convert.ToBoolean(GetSystemConfigurationValue("IsAutoCreateCusSuppinGL")) Then
                                AddGLAccountListToHashTable()
                            End If
                            Application.DoEvents()
                            ' The customer collection is refreshed only when the refresh box is
                            ' checked. The IsMembershipSecurity setting, compared as the text
                            ' "True", decides which variant is loaded.
                            If chkRefreshColl.Checked = True Then
                                If IIf(GetSystemConfigurationValue("IsMembershipSecurity") = "True", True, False) = True Then
                                    AddCustomerListWithSecurityCodeToHashTable()
                                Else
                                    AddCustomerListToHashTableForH02()
                                End If
                            End If
                        Catch ex As Exception
                            ' Errors while refreshing the caches are shown but not rethrown,
                            ' because the customer has already been saved. The Finally block
                            ' always closes the progress bar.
                            ShowErrorMessage(ex.Message)
                        Finally
                            EndProgressBar(Nothing)
                        End Try
                        GetAllRecords("")
                        AddCustomerListToHashTable()
                        ' The rows are scanned for the first one whose third cell (index 2)
                        ' matches the saved MemberNo, and that row is selected. If there is no
                        ' match, the grid's selection is left unchanged.
                        For i As Integer = 0 To Me.grdAllRecords.RowCount - 1
                            If Me.grdAllRecords.GetRow(i).Cells.Item(2).Value = mobjModel.MemberNo Then
                                Me.grdAllRecords.Row = i
                                Exit For
                            End If
                        Next
                        ' The selected record is displayed first, and then the form is reset for
                        ' the next entry.
                        ViewSelectedRecord(Nothing, Nothing)
                        ReSetControls("")

                    End If
                End If
            End If
        Catch ex As Exception
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
            Else
                Throw ex
            End If
        End Try
    End Function

End Class
