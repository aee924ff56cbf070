' Registers a new customer from a short form and hands back the new customer's ID. On load the
' form binds its combos from tables cached in gObjMyAppHashTable, then clears the inputs and
' fetches the next customer number. Saving runs IsValidate, which checks the inputs, builds
' mobjModel through FillModel and has CustomerDAL check it; CustomerDAL.Add then stores it. The
' three buttons and the keyboard shortcuts all go through btnNew_Click, which clears mobjModel
' after every click, so the model exists only for the length of one click.
Imports DAL
Imports Model
Imports Utility

Public Class frmHelpAddNewCustomer
    Implements IGeneral

#Region "Public Methods Impelementation"

    ''' <summary>
    ''' Holds 0 until a save succeeds, and ReSetControls sets it back to 0, so callers can read 0
    ''' through NewCustomerID as "no customer was added".
    ''' </summary>
    Private _NewCustomerID As Integer
    Public ReadOnly Property NewCustomerID() As Integer
        Get
            Return _NewCustomerID
        End Get
    End Property
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub
    ''' <summary>
    ''' Modes are compared by their enum names. View disables all three buttons. Save enables Save
    ''' only when the security list has a "btnSave" entry, and leaves New as it is. Update and
    ''' Delete enable only New. mobjControlList must already be loaded by the Load handler before
    ''' any call.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

        Try
            If Mode.ToString() = EnumDataMode.View.ToString() Then

                btnNew.Enabled = False
                btnSave.Enabled = False
                btnCancel.Enabled = False
            ElseIf Mode.ToString() = EnumDataMode.Save.ToString() Then
                If mobjControlList("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If

                btnCancel.Enabled = True
            ElseIf Mode.ToString() = EnumDataMode.Update.ToString() Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnCancel.Enabled = False

            ElseIf Mode.ToString() = EnumDataMode.Delete.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnCancel.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete


    End Function
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim dv As DataView
            ' The filter keeps the row with ID 0 plus the default types. With one default type
            ' there are 2 items, so index 1 is picked and the combo is locked. With only the ID 0
            ' row, the combo stays enabled and IsValidate rejects it, because its SelectedIndex is
            ' below 1.
            dv = GetFilterDataFromDataTable(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.hst_CustomerType.ToString()), " [Customer Type ID] = 0 OR [Default Type] = 1", "")
            cboCustomerType.ValueMember = "Customer Type ID"
            cboCustomerType.DisplayMember = "Customer Type Name"
            cboCustomerType.DataSource = dv
            If cboCustomerType.Items.Count > 1 Then
                cboCustomerType.SelectedIndex = 1
                cboCustomerType.Enabled = False
            End If

            ' Binding cboCity can raise cboCity_SelectedIndexChanged, which rebuilds cboArea for
            ' the selected city.
            dv = GetFilterDataFromDataTable(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.hst_CityArea.ToString()), "", "")
            cboCity.ValueMember = "City ID"
            cboCity.DisplayMember = "City Name"
            cboCity.DataSource = dv

            Dim objView As DataView
            objView = GetFilterDataFromDataTable(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.hst_Gender.ToString()), "", "")
            cboGender.ValueMember = "Gender ID"
            cboGender.DisplayMember = "Gender Title"
            cboGender.DataSource = objView


            Dim ObjCustomerGRPView As DataView
            ObjCustomerGRPView = GetFilterDataFromDataTable(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.hst_CustomerGroup.ToString()), "", "")
            cboCustomerGroup.ValueMember = "Member Ship Group ID"
            cboCustomerGroup.DisplayMember = "Member Ship Group Name"
            cboCustomerGroup.DataSource = ObjCustomerGRPView

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Builds a new Customer on every call from the current control values. Free text has each
    ''' single quote doubled, so O'Neil is stored as O''Neil. MemberNo comes from the padded number
    ''' text, so "000123" becomes 123.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            mobjModel = New Customer
            With mobjModel
                .MemberID = intPKID
                .MemberNo = CInt(txtCustomerNo.Text)

                .Shop.ShopID = gObjUserInfo.ShopInfo.ShopID
                .FeeExemption = EnumYesNoOptions.No
                .MemberTypeID = CInt(cboCustomerType.SelectedValue)
                .StartDate = dtpStartDate.Value
                .ExpiryDate = dtpExpiryDate.Value
                .MemberName = txtCustomerName.Text
                .SpouseOccupation = Nothing
                .HouseAddress = txtAddress.Text.Trim.Replace("'", "''")
                .CityArea.CityAreaID = CInt(cboArea.SelectedValue)
                .CityArea.CityID = CInt(cboCity.SelectedValue)
                .country = "Pakistan"
                .PhoneRes = txtPhoneRes.Text.Trim.Replace("'", "''")
                .PhoneOff = txtPhoneOffice.Text.Trim.Replace("'", "''")
                .PhoneMobile = txtMobilePhone.Text.Trim.Replace("'", "''")
                .CardDuplicateNO = GetMembershipCardDuplicateNo()
                .GroupID = CInt(cboCustomerGroup.SelectedValue)


                ' An unchecked date picker stores Date.MinValue rather than the picker's value.
                .MemberDOB = IIf(dtpDOB.Checked = False, Date.MinValue, dtpDOB.Value)
                .MemberAnni = IIf(dtpAnniversary.Checked = False, Date.MinValue, dtpAnniversary.Value)
                .NICNo = MskCustomerNIC.Text.Trim.Replace("'", "''")

                ' Gender ID 1 maps to "Male", any other positive ID maps to "Female", and 0 (no
                ' selection) leaves Gender as Nothing.
                If cboGender.SelectedValue > 0 Then
                    .Gender = IIf(cboGender.SelectedValue = 1, "Male", "Female")
                Else
                    .Gender = Nothing
                End If



                If dtpEndDate.Checked Then
                    .EndDate = dtpEndDate.Value
                Else
                    .EndDate = Nothing
                End If
                .AllowCredit = False
                .CreditCardID = 0
                .MemberSecurityCode = funNewMemberSecurityCode()
                .CreditLimit = 0
                .CustAddress = txtAddress.Text.Trim.Replace("'", "''")
                .MemberRedemptionShopID = 0
                Dim objDAl = New CustomerDAL
                ' The DAL fills the fee fields on the model in place. This call must come before
                ' the next two lines, which copy MmebershipFee into TotalPayable with no discount.
                objDAl.GetMemberFeeInfoForCustHelp(mobjModel)
                .MemberDiscount = 0
                .TotalPayable = .MmebershipFee

                .PaymentMode = EnumPaymentMode.Cash

                .DuplicateCard = False
                .ReNewCard = False
                .GlAccNumber = 0
                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                .ActivityLog.ScreenTitle = "Fast Customer Definition"
                .ActivityLog.LogGroup = "Definition"
                .ActivityLog.UserID = gObjUserInfo.UserID
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub
    ''' <summary>
    ''' For Save and Update, each check focuses the failing control and throws its message, so only
    ''' the first failure is reported. The end-date check instead shows its message itself and
    ''' returns False. Other modes skip all checks and return True.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Dim blnFlag As Boolean = False
        Try
            If Mode = EnumDataMode.Save Or Mode = EnumDataMode.Update Then
                If txtCustomerNo.Text.Trim = String.Empty Then
                    txtCustomerNo.Focus()
                    Throw New Exception(GetMessageString(EnumMessages.gstrMsgCodeRequired.ToString))
                End If
                If txtCustomerName.Text.Trim = String.Empty Then
                    txtCustomerName.Focus()
                    Throw New Exception(GetMessageString(EnumMessages.gstrMsgNameRequired.ToString))
                End If
                If cboCustomerType.SelectedIndex < 1 Then
                    cboCustomerType.Focus()
                    Throw New Exception(GetMessageString(EnumMessages.gstrMsgComboSelectionRequired.ToString))
                End If
                If cboCustomerGroup.SelectedIndex < 1 Then
                    cboCustomerGroup.Focus()
                    Throw New Exception(GetMessageString(EnumMessages.gMsgCustomerGroupValidation.ToString))
                End If
                If dtpStartDate.Text = String.Empty Then
                    dtpStartDate.Focus()
                    Throw New Exception(GetMessageString(EnumMessages.gstrMsgWrongInput.ToString))
                End If
                If dtpEndDate.Text = String.Empty Then
                    dtpEndDate.Focus()
                    Throw New Exception(GetMessageString(EnumMessages.gstrMsgWrongInput.ToString))
                End If

                ' Applies only when the end date is checked. For example, a start of 10 Jan with
                ' an end of 10 Jan or earlier fails, because the end must be strictly later.
                If dtpEndDate.Value <= dtpStartDate.Value AndAlso dtpEndDate.Checked Then
                    ShowValidationMessage(GetMessageString(EnumMessages.gMsgFrmDtMustLesThnToDt.ToString))
                    dtpStartDate.Focus()
                    Return False
                End If

                If CBOCollectionDAL.GetServerDateTime() <= dtpDOB.Value Then
                    dtpStartDate.Focus()
                    Throw New Exception(GetMessageString(EnumMessages.gMsgDOBCntGrtThnCDt.ToString))
                End If

                If CBOCollectionDAL.GetServerDateTime() <= dtpAnniversary.Value Then
                    dtpAnniversary.Focus()
                    Throw New Exception(GetMessageString(EnumMessages.gMsgAnniversaryValidation.ToString))
                End If
                ' The model is built only after every field check passes, because
                ' IsValidateForSave below needs the filled model.
                FillModel()
            End If


            If Mode = EnumDataMode.Save Then
                Dim objDAL As New CustomerDAL
                objDAL.IsValidateForSave(mobjModel)
            ElseIf Mode = EnumDataMode.Update Then

            End If

            Return True

        Catch ex As Exception
            ' The DAL's message about the join date is matched by its text so the start date can
            ' get the focus before the exception is passed on to the caller.
            If ex.Message.ToString = GetMessageString(EnumMessages.gMsgCustJoinDtSmallThnShopClDt.ToString) Then
                dtpStartDate.Focus()
            End If
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Puts the form back to a blank new record. The card expiry date comes from the first row of
    ''' the cached shop settings. The customer-type lock from FillCombos is applied again, and
    ''' GetNextNo then fills in the number. This relies on FillCombos having already bound the
    ''' combos it selects in.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            _NewCustomerID = 0
            mobjModel = New Customer
            Dim objSecUserModel As New SecurityUser
            Dim objDv As DataView = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.hst_ShopSetting.ToString), "", "")
            dtpExpiryDate.Value = CDate(objDv.Table.Rows(0).Item("Member Ship Card Expiry").ToString())
            intPKID = 0
            txtCustomerNo.Text = String.Empty
            If cboCustomerType.Items.Count > 1 Then cboCustomerType.SelectedIndex = 1 : cboCustomerType.Enabled = False
            dtpStartDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            txtCustomerName.Text = String.Empty
            txtAddress.Text = String.Empty
            cboArea.SelectedValue = 0
            cboCity.SelectedValue = 0
            txtPhoneRes.Text = String.Empty
            txtPhoneOffice.Text = String.Empty
            txtMobilePhone.Text = String.Empty

            cboCustomerGroup.SelectedValue = 0


            ' The optional dates start at the server time and are then unchecked below, so
            ' FillModel treats them as empty until the user ticks them.
            dtpDOB.Value = CBOCollectionDAL.GetServerDateTime()
            dtpAnniversary.Value = CBOCollectionDAL.GetServerDateTime()
            MskCustomerNIC.Text = String.Empty
            cboGender.SelectedValue = 0
            txtAddress.Text = String.Empty
            dtpEndDate.Value = CBOCollectionDAL.GetServerDateTime()
            dtpEndDate.Checked = False
            dtpAnniversary.Checked = False
            dtpDOB.Checked = False
            GetNextNo()

            ApplySecurity(EnumDataMode.Save)
            txtCustomerName.Focus()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when Add succeeds. Duplicate name or code errors are shown here and Save
    ''' returns False, leaving the form open. Any other error is passed on to btnNew_Click, which
    ''' displays it.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If IsValidate(EnumDataMode.Save) Then
                Dim objRes As DialogResult
                objRes = DialogResult.Yes
                If objRes = Windows.Forms.DialogResult.Yes Then
                    Dim objCustChargeDAL As New CustomerDAL
                    If objCustChargeDAL.Add(mobjModel) Then
                        ' The ID is read from the model after Add, so the value Add leaves in
                        ' MemberID becomes NewCustomerID.
                        _NewCustomerID = mobjModel.MemberID
                        Save = True
                    End If
                End If
            End If
        Catch ex As Exception
            If ex.Message = GetMessageString(EnumMessages.gstrMsgDuplicateName.ToString()) Then
                ShowErrorMessage(ex.Message)
            ElseIf ex.Message = GetMessageString(EnumMessages.gstrMsgDuplicateCode.ToString()) Then
                ShowErrorMessage(ex.Message)
            Else
                Throw ex
            End If

        End Try
    End Function
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons

    End Sub
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update


    End Function
#End Region

    Private Sub GetNextNo()
        Try
            Dim objCustDAL As New CustomerDAL
            Dim intNextNo As Integer = objCustDAL.GetNextNo(gObjUserInfo.ShopInfo.ShopID)
            ' Pads the number to at least six digits, so 42 becomes "000042". A number with more
            ' than six digits is kept whole.
            Dim strNextNo As String = Convert.ToString(Format(intNextNo, "000000"))
            txtCustomerNo.Text = strNextNo
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' WhereClause is passed as a DataView filter over the cached area table. An empty string keeps
    ''' all rows.
    ''' </summary>
    Private Sub FillAreaDropDown(Optional ByVal WhereClause As String = "")
        Try
            Dim dv As DataView = GetFilterDataFromDataTable(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.hst_CityAreaDetail.ToString()), WhereClause, "")
            cboArea.ValueMember = "Area ID"
            cboArea.DisplayMember = "Area Name"
            cboArea.DataSource = dv
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    Private Function GetMembershipCardDuplicateNo() As Integer
        Try
            Dim objCustDAL As New CustomerDAL
            ' The DAL is given the shop, the customer number from the text box and 0. The text box
            ' must hold a number, or CInt throws.
            Return objCustDAL.GetDuplicateNo(gObjUserInfo.ShopInfo.ShopID, CInt(txtCustomerNo.Text), 0)
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Builds a two-character code. For each character, one draw decides between a digit and an
    ''' uppercase letter, each with equal chance, and a second draw picks the character. For
    ''' example, 0.75 scaled by 26 gives 19, and 19 + 65 is "T"; 0.3 scaled by 10 gives 3, and 3 +
    ''' 48 is "3".
    ''' </summary>
    Public Function funNewMemberSecurityCode() As String
        Dim strCode As String = ""
        Dim intRandVal As Integer
        Dim strVal As Object
        Dim iCount As Integer
        For iCount = 1 To 2
            intRandVal = Int(2 * GetSecureRandomSingle() + 1)
            Select Case intRandVal
                Case "1"
                    strVal = Chr(Int(10 * GetSecureRandomSingle()) + 48)
                Case "2"
                    strVal = Chr(Int(26 * GetSecureRandomSingle()) + 65)
            End Select
            strCode = strCode + strVal
        Next
        Return strCode
    End Function
    ''' <summary>
    ''' Takes the top 24 bits of four random bytes and divides by 2^24, giving a value from 0 up to
    ''' (2^24 − 1)/2^24. The result stays below 1, so Int(26 * x) is at most 25 and Int(10 * x) is
    ''' at most 9.
    ''' </summary>
    Private Shared Function GetSecureRandomSingle() As Single
        Dim bytes(3) As Byte
        Using objRng As New System.Security.Cryptography.RNGCryptoServiceProvider
            objRng.GetBytes(bytes)
        End Using
        Return CSng((BitConverter.ToUInt32(bytes, 0) >> 8) / 16777216.0)
    End Function
    ''' <summary>
    ''' Security entries loaded in the Load handler for frmCustomerInfo; ApplySecurity looks up
    ''' "btnSave" here.
    ''' </summary>
    Dim mobjControlList As System.Collections.Specialized.NameValueCollection
    Private mobjModel As Customer
    ''' <summary>
    ''' Kept at 0 by ReSetControls, so FillModel always produces a model for a new record.
    ''' </summary>
    Private intPKID As Integer
    Public Sub New()
        InitializeComponent()

    End Sub

    Private blnMemberCodeChanged As Boolean = False
    ''' <summary>
    ''' Filled from column 2 of the current shop's row in the Load handler and shown in lblShopCode.
    ''' It stays Nothing if that row is missing.
    ''' </summary>
    Dim ShopCode As String
    ''' <summary>
    ''' Shortcuts call the shared click handler with the matching button as sender, because that
    ''' handler decides what to do from the sender's name. Ctrl+S and Ctrl+N act only when their
    ''' buttons are enabled; Escape always closes the form.
    ''' </summary>
    Private Sub frmHelpAddNewCustomer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled Then btnNew_Click(btnSave, e)
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled Then btnNew_Click(btnNew, e)
            ElseIf e.KeyCode = Keys.Escape Then
                btnNew_Click(btnCancel, e)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub frmHelpAddNewCustomer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Try
                ' A failure to load the icon is ignored so that it cannot stop the form from
                ' opening.
                Me.Icon = Icon.FromHandle(CType(gobjMyImageListForOperationBar.Images(EnumIcons.Zenbevel2.ToString), Bitmap).GetHicon)
            Catch ex As Exception
            End Try
            ' Rights come from the frmCustomerInfo screen's name, so this form follows that
            ' screen's security settings.
            mobjControlList = GetFormSecurityControls(frmCustomerInfo.Name.ToString)
            SetButtonImages()
            FillCombos()
            Dim dv As DataView = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.hst_Shop.ToString), "[Shop ID] = " & gObjUserInfo.ShopInfo.ShopID, "")
            If Not dv Is Nothing AndAlso dv.Count <> 0 Then
                ShopCode = dv(0).Item(2).ToString
            End If
            lblShopCode.Text = ShopCode
            ' Runs after FillCombos and the shop code lookup, so the reset can select in bound
            ' combos and then apply the Save-mode button rules.
            ReSetControls()
            SetConfigurationBaseSetting()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves New, Save and Cancel, telling them apart by the sender's name. Errors
    ''' from any branch are shown as messages. The Finally block clears mobjModel after every click,
    ''' including a failed save.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnSave.Click, btnCancel.Click

        Try
            Dim btn As Button = CType(sender, Button)
            If btn.Name = Me.btnNew.Name Then
                ReSetControls()
            ElseIf btn.Name = Me.btnSave.Name Then
                ' The form closes only after a successful save, so NewCustomerID is non-zero once
                ' the form has closed that way.
                If Save() Then
                    ShowInformationMessage(GetMessageString(EnumMessages.gMsgNewCustomerAdded.ToString))
                    Me.Close()
                End If
            ElseIf btn.Name = Me.btnCancel.Name Then
                Me.Close()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            mobjModel = Nothing
        End Try
    End Sub

    Private Sub cboCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCity.SelectedIndexChanged
        Try
            ' Keeps the ID 0 area row plus the chosen city's areas. For city 5 the filter is
            ' "[Area ID] = 0 OR [City ID] = 5".
            FillAreaDropDown("[Area ID] = 0 OR [City ID] = " & CInt(cboCity.SelectedValue))
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
