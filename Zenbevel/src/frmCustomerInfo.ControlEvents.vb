' Event handlers and helpers behind the customer form: numeric text boxes, reference and
' customer-number lookups, search shortcuts, tab switching and membership-fee totals. The handlers
' share the form-level mobjModel, the blnMemberCodeChanged flag and the grdAllRecords grid, which
' GetAllRecords fills before ViewSelectedRecord or ApplySecurity act on it. Most handlers catch
' any exception and show its message through ShowErrorMessage. funNewMemberSecurityCode uses
' funSecureRandom to build a short random code, and funFilterReserveText escapes quotes for text
' placed in SQL.
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Utility
Imports System.Text

Partial Public Class frmCustomerInfo
    Inherits System.Windows.Forms.Form

#Region "IGeneral Functions"

    ''' <summary>
    ''' Members count up from 0 in declaration order, so CustomerID is 0 and GLAccountNo is 40;
    ''' inserting or reordering a member shifts every later value.
    ''' </summary>
    Private Enum EnumGridCustomer
        CustomerID
        CustomerNumber
        CustomerNo
        ShopCode
        CustomerName
        SpouseName
        ShopId
        CustomerRefNo
        FeeExemption
        CustomerTypeId
        Startdate
        ExpiryDate
        CustomerOccupation
        SpouseOccupation
        HouseAddress
        BlockAddress
        StreetAddress
        CityId
        CityAreaId
        country
        CountryEmail
        PhoneRes
        PhoneOff
        PhoneMobile
        Status
        MailingStatus
        GroupId
        CardDuplicateNo
        Comments
        CustomerDob
        CustomerAnni
        NICNo
        Gender
        EndDate
        CustomerSecurityCode
        CreditLimit
        AllowCredit
        CustAddress
        CustomerRedemptionSopID
        GLAccountNo
    End Enum

    ''' <summary>
    ''' Used as tab indexes: SelectTab takes them and they are compared with TabPageIndex and
    ''' SelectedIndex, so their order must match the tab order of TabCustomer.
    ''' </summary>
    Private Enum EnumTabPages
        pgCustomerDef
        pgCustomerView
    End Enum

#Region "Functions"

#Region "New Member Security Code"

    ''' <summary>
    ''' Builds a two-character code where each character is a digit or a capital letter, picked
    ''' 50/50. For example, lng = 2 and funSecureRandom(26) = 3 give Chr(68) = "D". lng is always 1
    ''' or 2, so one Case always runs.
    ''' </summary>
    Public Function funNewMemberSecurityCode() As String
        Dim strSecurityCode As String = ""
        Dim lng As Integer
        Dim bln As Object = Nothing
        Dim intCounter As Integer

        For intCounter = 1 To 2
            lng = funSecureRandom(2) + 1

            Select Case lng
                Case Is = "1"
                    ' Chr(48..57) gives "0" to "9".
                    bln = Chr(funSecureRandom(10) + 48)
                Case Is = "2"
                    ' Chr(65..90) gives "A" to "Z".
                    bln = Chr(funSecureRandom(26) + 65)
            End Select

            strSecurityCode = strSecurityCode + bln
        Next
        Return strSecurityCode
    End Function

    ''' <summary>
    ''' Fills four random bytes, reads them as an unsigned 32-bit value and takes it modulo intMax,
    ''' giving 0 to intMax - 1. For example, 1000 Mod 26 = 12. An intMax of 0 makes the Mod throw.
    ''' </summary>
    Private Shared Function funSecureRandom(ByVal intMax As Integer) As Integer
        Dim bytData(3) As Byte
        Using objRng As New System.Security.Cryptography.RNGCryptoServiceProvider()
            objRng.GetBytes(bytData)
        End Using
        Return CInt(BitConverter.ToUInt32(bytData, 0) Mod CUInt(intMax))
    End Function
#End Region

    ''' <summary>
    ''' CType turns the id string into an Integer. Text that is not a number throws, and the
    ''' exception is rethrown to the caller.
    ''' </summary>
    Private Function GETID_From_COA(ByVal CustomerId As String) As Integer
        Try
            Dim objDAL As New DAL.CustomerDAL()
            Return objDAL.GetCOAID(CType(CustomerId, Integer))
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Selects the default customer type from the data layer and disables the combo, so the user
    ''' cannot pick another type.
    ''' </summary>
    Private Sub SET_DefaultCustomerType()
        Try
            Dim objDAL As New DAL.CustomerDAL()
            Dim CustomerTypeid As Integer
            CustomerTypeid = objDAL.GetDefaultTypeID()
            cboCustomerType.SelectedValue = CustomerTypeid
            cboCustomerType.Enabled = False

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Doubles every single quote so the text can sit inside a quoted SQL literal. For example,
    ''' O'Neil becomes O''Neil. Count -1 means all matches are replaced.
    ''' </summary>
    Private Function funFilterReserveText(ByVal Txt As String) As String
        Return Replace(Txt, "'", "''", 1, -1, CompareMethod.Text)
    End Function

#End Region

    Private Sub txtCustomerDisc_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomerDisc.Validated
        If txtCustomerDisc.Text <> String.Empty Then
            If IsNumeric(txtCustomerDisc.Text) AndAlso IsNumeric(txtMembershipFee.Text) Then
                ' Total = fee - (shop discount + customer discount), e.g. 500 - (50 + 25) = 425.
                ' Val turns an empty shop discount into 0; the total is only worked out when
                ' the fee box holds a number.
                txtTotalPayable.Text = CType(txtMembershipFee.Text, Double) - (Val(txtShopDisc.Text) + Val(txtCustomerDisc.Text))
            End If
        End If

    End Sub

    Private Sub optDuplicateCard_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDuplicateCard.CheckedChanged
        Try

            ' Checking the box locks the invoice and fee-payment groups. Unchecking it only clears
            ' the flag and leaves those groups disabled.
            If optDuplicateCard.Checked = True Then
                grpCustomerInvoice.Enabled = False
                grpMembershipFeePayment.Enabled = False
                FillModel(1)

                'Set values of master controls
                txtCustomerNo.Text = mobjModel.MemberNo
                txtStatus.Text = "Applied"

                ' Set only while the option is checked, and reset as soon as it is unchecked.
                blnMemberCodeChanged = True
            Else
                blnMemberCodeChanged = False
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub chkOnlyShopCustomer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOnlyShopCustomer.CheckedChanged
        Dim strCriteria As String = ""
        If chkOnlyShopCustomer.Checked Then
            ' Filters the grid to customers of the logged-in user's shop. Unchecking the box
            ' reruns the normal search instead.
            GetAllRecords(" where tblMemberInfo.Shop_id=" & gObjUserInfo.ShopInfo.ShopID)
        Else
            btnSearch_Click(Nothing, Nothing)
        End If

    End Sub

    Private Sub grdAllRecords_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAllRecords.DoubleClick
        Try
            ' Switches to the definition tab before the selected grid row is shown there.
            TabCustomer.SelectTab(EnumTabPages.pgCustomerDef)
            ViewSelectedRecord(Nothing, Nothing)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub txtCustomerRefNo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomerRefNo.Validated
        Try
            If txtCustomerRefNo.Text <> String.Empty Then
                If IsNumeric(txtCustomerRefNo.Text) Then
                    mobjModel = New Model.Customer()
                    ' CInt runs before the whole-number test and rounds. For example, "12.5"
                    ' becomes 12, then the test below sees 12.5 <> 12 and clears the boxes. A
                    ' value too large for Integer throws and the exception message is shown.
                    mobjModel.MemberRefNo = CInt(txtCustomerRefNo.Text.Trim)
                    Dim objDAL As New DAL.CustomerDAL()
                    ' Both a whole number and a found reference are required. Otherwise the
                    ' reference number, name and phone are cleared and a message is shown.
                    If CDbl(txtCustomerRefNo.Text) = Int(CDbl(txtCustomerRefNo.Text)) AndAlso objDAL.GetReferencesInfo(mobjModel) Then
                        txtRefName.Text = mobjModel.CustomerRefName
                        txtRefPhone.Text = mobjModel.RefPhoneRes
                    Else
                        txtCustomerRefNo.Text = String.Empty
                        txtRefName.Text = String.Empty
                        txtRefPhone.Text = String.Empty
                        ShowErrorMessage(GetMessageString("gMsgRefNotExisitsValidation"))
                    End If

                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Runs on every path, so mobjModel is always Nothing after this handler, even when the
            ' lookup succeeds.
            mobjModel = Nothing
        End Try
    End Sub

    Private Sub chkDates_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDates.CheckedChanged
        Try
            EnableDisableDates()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub txtCreditLimit_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCreditLimit.TextChanged
        Try
            ' Clears the whole box as soon as the text stops being numeric. For example, typing
            ' "12a" empties it, and so does a leading "-" typed on its own.
            If IsNumeric(txtCreditLimit.Text.Trim) = False Then
                txtCreditLimit.Text = ""
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub txtCustomerDisc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomerDisc.TextChanged
        Try
            If IsNumeric(txtCustomerDisc.Text.Trim) = False Then
                txtCustomerDisc.Text = ""
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub txtSearchCustomerName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearchCustomerName.KeyPress
        Try
            ' Enter in any of the search inputs below runs the search. The key event args are
            ' passed as both sender and args.
            If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
                btnSearch_Click(e, e)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub txtSearchSpouseName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearchSpouseName.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            btnSearch_Click(e, e)
        End If
    End Sub


    Private Sub txtSearchPhoneRes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearchPhoneRes.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            btnSearch_Click(e, e)
        End If
    End Sub


    Private Sub txtSearchPhoneOff_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearchPhoneOff.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            btnSearch_Click(e, e)
        End If
    End Sub


    Private Sub txtSearchMobilePhone_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearchMobilePhone.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            btnSearch_Click(e, e)
        End If
    End Sub


    Private Sub chkOnlyShopCustomer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkOnlyShopCustomer.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            btnSearch_Click(e, e)
        End If
    End Sub


    Private Sub dtpSearchStartDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpSearchStartDate.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            btnSearch_Click(e, e)
        End If
    End Sub


    Private Sub dtpSearchEndDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpSearchEndDate.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            btnSearch_Click(e, e)
        End If
    End Sub

    Private Sub optNone_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optNone.CheckedChanged
        Try
            Dim dvCityArea As DataView
            ' The fee is read from a DataTable cached in the application hash table. Reading
            ' through the view's Table uses the underlying rows, so the first row is taken. An
            ' empty table throws and its message is shown.
            dvCityArea = Utility.GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.MembershipFee.ToString), DataTable), "", "")
            txtMembershipFee.Text = dvCityArea.Table.Rows(0).Item("MemberShip Fee").ToString
            ' With no discount option chosen, the total payable equals the fee.
            txtTotalPayable.Text = txtMembershipFee.Text
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub TabCustomer_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabCustomer.Selected

        Try
            ' The view tab applies Find-mode security, and any other tab resets the controls.
            ' Exceptions here are swallowed without a message.
            If e.TabPageIndex = EnumTabPages.pgCustomerView Then
                ApplySecurity(EnumDataMode.Find, "")
            Else
                ReSetControls("")
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtCustomerNo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomerNo.Validated
        Dim strCriteria As String
        Dim intCustomerNo As Integer
        Dim txtCustomerNoWithZero As String
        Try
            If txtCustomerNo.Text.Trim.Length > 0 Then
                ' Val reads the leading number and Format pads it to six digits. For example,
                ' "12ab" becomes "000012", and "abc" becomes "000000".
                intCustomerNo = Val(txtCustomerNo.Text)
                txtCustomerNoWithZero = Convert.ToString(Format(intCustomerNo, "000000"))
                txtCustomerNo.Text = txtCustomerNoWithZero
                strCriteria = " tblMemberInfo.Member_no='" & txtCustomerNo.Text & "'"
                ' strCriteria is never empty at this point, so the AND branch always runs and
                ' yields " where  tblMemberInfo.Member_no='000012' AND tblMemberInfo.shop_id=5"
                ' for shop 5.
                If strCriteria.Trim.Length > 0 Then
                    strCriteria = strCriteria & " AND tblMemberInfo.shop_id=" & gObjUserInfo.ShopInfo.ShopID
                Else
                    strCriteria = strCriteria & " tblMemberInfo.shop_id=" & gObjUserInfo.ShopInfo.ShopID
                End If
                If strCriteria.Trim.Length > 0 Then
                    strCriteria = " where " & strCriteria
                End If
                GetAllRecords(strCriteria)
                'View the record if there is only 1 record
                If grdAllRecords.RecordCount = 1 Then
                    ViewSelectedRecord(Nothing, Nothing)
                    ApplySecurity(EnumDataMode.View, "")
                Else
                    GetAllRecords(strCriteria)
                    ReSetControls("")
                    If TabCustomer.SelectedIndex = EnumTabPages.pgCustomerView Then
                        TabCustomer.SelectTab(EnumTabPages.pgCustomerDef)
                    End If
                End If

            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Does nothing, so rows keep the grid's default formatting.
    ''' </summary>
    Private Sub grdAllRecords_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdAllRecords.FormattingRow

    End Sub

    ''' <summary>
    ''' Empties the opening-balance box whenever its text is not numeric, as the credit-limit and
    ''' discount boxes do.
    ''' </summary>
    Private Sub txtCustOpeningBalance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If IsNumeric(txtCustOpeningBalance.Text.Trim) = False Then
                txtCustOpeningBalance.Text = ""
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub grpCustomerBasicInfo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grpCustomerBasicInfo.Enter

    End Sub

#End Region

End Class
