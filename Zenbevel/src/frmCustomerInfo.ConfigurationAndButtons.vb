' Configures the customer form from system configuration and the user's group type, then ties its
' command and navigation buttons to the record operations. On load the form fills combos, resolves
' the shop membership code, resets controls, applies New-mode security and then
' SetConfigurationBaseSetting, which can change the mode and which controls are available. For
' groups 1 and 2 with a Version other than 1, load also fills the grid and shows the current
' record. Button handlers dispatch on the sender's Name. Navigation and Update both move the
' current row of grdAllRecords and then rely on ViewSelectedRecord to display it.
#Region "Imports"

Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports Utility.Utility.GlobalConstants.CommonMessages
Imports Utility.ModCommonMessages
Imports Janus.Windows.GridEX
Imports Utility.Utility

#End Region

Partial Public Class frmCustomerInfo
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Methods"

#Region "C1: Configuration based Setting"

    ''' <summary>
    ''' Runs after the load handler has applied New mode, so the ApplySecurity calls here replace
    ''' that mode. SET_DefaultCustomerType runs last, after all control states are set, and only for
    ''' users outside groups 1 and 2.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try

            ' The GL integration flag is stored encrypted. CBool on the decrypted text decides
            ' whether the GL account box and its label are shown at all.
            If CBool(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f")) = True Then
                txtGLAccount.Visible = True
                lblGLAcc.Visible = True
            Else
                txtGLAccount.Visible = False
                lblGLAcc.Visible = False
            End If

            ' Enabled is only changed when GL integration is on. When GL accounts are
            ' auto-created, manual entry is disabled. With integration off, the controls are
            ' already hidden and their Enabled state is left as it was.
            If CBool(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f")) = True Then
                If Convert.ToBoolean(GetSystemConfigurationValue("IsAutoCreateCusSuppinGL")) = True Then
                    txtGLAccount.Enabled = False
                    lblGLAcc.Enabled = False
                Else
                    txtGLAccount.Enabled = True
                    lblGLAcc.Enabled = True
                End If
            End If

            If gObjUserInfo.GroupInfo.GroupType = 2 Or gObjUserInfo.GroupInfo.GroupType = 1 Then
                grpCustomerContact.Visible = True
            ElseIf Convert.ToBoolean(IIf(GetSystemConfigurationValue("VisibleCustomerPersonalInfo").ToString = "", False, GetSystemConfigurationValue("VisibleCustomerPersonalInfo").ToString).ToString) Then
                grpCustomerContact.Visible = True
            Else : grpCustomerContact.Visible = False
            End If

            If gObjUserInfo.GroupInfo.GroupType = 2 Or gObjUserInfo.GroupInfo.GroupType = 1 Then
                ' When Version is not 1, groups 1 and 2 open in Find (browse) mode and all other
                ' users in New mode.
                If CDbl(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")) <> 1 Then
                    ApplySecurity(Utility.EnumDataMode.Find, "")
                Else
                    ApplySecurity(Utility.EnumDataMode.New, "")
                End If
            Else
                ApplySecurity(Utility.EnumDataMode.New, "")
            End If

            ' The credit checkbox is always cleared here. The customer-module flag only decides
            ' whether the user may tick it.
            If Convert.ToBoolean(GetSystemConfigurationValue("IsEnableCustomerModule").ToString()) = True Then
                chkAllowCredit.Enabled = True
                chkAllowCredit.Checked = False
            Else
                chkAllowCredit.Enabled = False
                chkAllowCredit.Checked = False
            End If

            ' With a Version other than 1, groups 1 and 2 may issue duplicate cards and edit the
            ' end date but may not renew. Group 3 gets the reverse, and other groups keep the
            ' designer state. With Version 1, all three controls are enabled for every user.
            If CDbl(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")) <> 1 Then
                If gObjUserInfo.GroupInfo.GroupType = 2 Or gObjUserInfo.GroupInfo.GroupType = 1 Then
                    optDuplicateCard.Enabled = True
                    optRenewCard.Enabled = False
                    dtpEndDate.Enabled = True
                ElseIf (gObjUserInfo.GroupInfo.GroupType = 3) Then
                    optDuplicateCard.Enabled = False
                    optRenewCard.Enabled = True
                    dtpEndDate.Enabled = False
                End If
            Else
                optDuplicateCard.Enabled = True
                optRenewCard.Enabled = True
                dtpEndDate.Enabled = True
            End If

            If Not (gObjUserInfo.GroupInfo.GroupType = 2 Or gObjUserInfo.GroupInfo.GroupType = 1) Then
                SET_DefaultCustomerType()
            End If


        Catch ex As Exception
            ' Rethrowing with Throw ex restarts the stack trace here. The load handler that calls
            ' this method shows only ex.Message.
            Throw ex
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Only New and Edit change the buttons. Any other mode, such as Find, leaves them as they
    ''' were. Condition is not read.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons

        Try
            If Mode = Utility.EnumDataMode.New Then

                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            ElseIf Mode = Utility.EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True

            End If

        Catch ex As Exception
            Throw ex

        End Try

    End Sub
#End Region

#Region "C:  Configuration based member variables"

#End Region

#Region "C:  Configuration based private functions"

    ''' <summary>
    ''' Binds cboArea to the cached area table filtered by WhereClause. An empty clause yields every
    ''' row. ValueMember and DisplayMember name the Area ID and Area Name columns before the view is
    ''' attached.
    ''' </summary>
    Private Sub FillAreaDropDown(Optional ByVal WhereClause As String = "")
        Try
            Dim objtable As DataView
            objtable = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.AreaInfo.ToString), WhereClause, "")
            cboArea.ValueMember = "Area ID"
            cboArea.DisplayMember = "Area Name"
            cboArea.DataSource = objtable
        Catch ex As Exception : Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns False only when GL integration and auto-creation are both on and
    ''' CustomerSubSubAccHead is Nothing or empty. Every other combination returns True. A
    ''' configuration value that cannot be converted raises an exception to the caller instead.
    ''' </summary>
    Private Function IsValidForIntegration() As Boolean

        Try
            If CBool(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f")) = True Then   'If the system is integrated with gl
                If Convert.ToBoolean(GetSystemConfigurationValue("IsAutoCreateCusSuppinGL")) = True Then 'If auto creatation 
                    If GetSystemConfigurationValue("CustomerSubSubAccHead") Is Nothing Or GetSystemConfigurationValue("CustomerSubSubAccHead") = "" Then
                        Return False
                    End If
                End If
            End If
            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Form Level Errors"

    Private Sub frmCustomerPayment_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

#End Region

#Region "Form Events"

    ''' <summary>
    ''' The order matters: combos and the shop code are set before ReSetControls, and New mode is
    ''' applied before SetConfigurationBaseSetting can override it. Any error is shown as a message
    ''' rather than aborting the form.
    ''' </summary>
    Private Sub frmCustomerPayment_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)

            ' Compares against the literal text True, so any other value keeps the full member
            ' layout. When it matches, the hidden groups' space is reclaimed by moving GroupBox1
            ' and by moving the phone and mobile search fields up into the spouse-name row.
            If GetSystemConfigurationValue("IsEnableMemberInfoNew") = "True" Then
                lblAnniversary.Visible = False
                lblDOB.Visible = False
                dtpAnniversary.Visible = False
                dtpDOB.Visible = False
                grpGenderInformation.Visible = False
                grpDuplicate_Renewal.Visible = False
                grpMembershipFeePayment.Visible = False
                grpCustomerInvoice.Visible = False
                GroupBox1.Location = New Point(265, 115)
                lblSearchSpouseName.Visible = False
                txtSearchSpouseName.Visible = False
                lblSearchPhoneRes.Location = New Point(10, 74)
                txtSearchPhoneRes.Location = New Point(118, 71)
                lblSeacrhPhoneOff.Location = New Point(10, 100)
                txtSearchPhoneOff.Location = New Point(118, 97)
                lblSearchMobile.Location = New Point(10, 126)
                txtSearchMobilePhone.Location = New Point(118, 123)
            End If
            txtGLAccount.AccountNameLabel = Label15
            Dim objView As DataView
            FillCombos("")

            ' The filter is built by concatenating the numeric ShopID. If no row matches, ShopCode
            ' keeps whatever value it already had, and that value is still written to lblShopCode.
            objView = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.ShopInfo.ToString), "[Shop ID] = " & gObjUserInfo.ShopInfo.ShopID, "")
            If objView IsNot Nothing Then
                If objView.Count <> 0 Then
                    ShopCode = objView.Item(0)("Shop Membership Code").ToString()
                End If
            End If
            lblShopCode.Text = ShopCode

            GetNextNo()
            ReSetControls("")

            ' New mode is applied first; SetConfigurationBaseSetting below may then switch groups
            ' 1 and 2 to Find mode.
            ApplySecurity(Utility.EnumDataMode.New, "")
            SetConfigurationBaseSetting()
            ' Invoked directly with the load's own arguments, so the renew-card handler's logic
            ' runs once for the initial state.
            optRenewCard_CheckedChanged(sender, e)
            txtCustomerDisc.Enabled = True
            grpMembershipFeePayment.Enabled = True

            ' For groups 1 and 2 with a Version other than 1, the form opens for browsing: the
            ' grid is filled, the first tab is selected and then the current row is displayed.
            If gObjUserInfo.GroupInfo.GroupType = 2 Or gObjUserInfo.GroupInfo.GroupType = 1 Then
                If CDbl(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")) <> 1 Then
                    grpCustomerInvoice.Enabled = True
                    grpMembershipFeePayment.Enabled = True
                    GetAllRecords("")
                    TabCustomer.SelectTab(0)
                End If
            End If
            If gObjUserInfo.GroupInfo.GroupType = 2 Or gObjUserInfo.GroupInfo.GroupType = 1 Then
                If CDbl(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")) <> 1 Then
                    ViewSelectedRecord(Nothing, Nothing)
                End If
            End If
            grpCreditInfo.Text = String.Empty

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub frmCustomerPayment_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

#Region "Command Button Click Events Handlers"

    ''' <summary>
    ''' One handler serves six buttons and dispatches on the sender's Name. mobjModel is cleared in
    ''' Finally after every click, so no model carries over from one click to the next.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnUpdate.Click, btnCancel.Click, btnDelete.Click, btnExit.Click, btnNew.Click

        Try

            Dim objButton As Button = CType(sender, Button)
            If objButton.Name = btnNew.Name Then
                ReSetControls("")
                If TabCustomer.SelectedIndex = 1 Then
                    TabCustomer.SelectTab(0)
                End If
            ElseIf objButton.Name = btnSave.Name Then
                Save("")
            ElseIf objButton.Name = btnUpdate.Name Then
                Update("")
                ' Edit mode is reapplied after Update even when validation fails or the user
                ' declines the prompt.
                ApplySecurity(EnumDataMode.Edit, 0)
            ElseIf objButton.Name = btnDelete.Name Then
                Delete("")
            ElseIf objButton.Name = btnCancel.Name Then
                If Not (gObjUserInfo.GroupInfo.GroupType = 2) Or Not (gObjUserInfo.GroupInfo.GroupType = 1) Then
                    btnSearch_Click(Nothing, Nothing)
                End If
                ' The current grid row is reloaded into the controls and the fee group is
                ' re-enabled.
                ViewSelectedRecord(Nothing, Nothing)
                grpMembershipFeePayment.Enabled = True
            ElseIf objButton.Name = btnExit.Name Then
                Me.Close()
            End If

            ' With no card option chosen, the fee fields stay read-only after every action except
            ' Exit, which has already closed the form.
            If objButton.Name <> btnExit.Name Then
                If optNone.Checked = True Then
                    txtMembershipFee.Enabled = False
                    txtShopDisc.Enabled = False
                    txtTotalPayable.Enabled = False
                    txtCustomerDisc.Enabled = True
                End If
            End If
        Catch ex As Exception

            ShowErrorMessage(ex.Message)

        Finally : mobjModel = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Moves the grid's current row and then displays it. Exceptions are swallowed here, so a
    ''' failed move or display produces no message.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast.Click, btnNext.Click, btnPrevious.Click, btnFirst.Click
        Try
            Dim objButton As Button = CType(sender, Button)
            If objButton.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf objButton.Name = btnPrevious.Name Then
                ' Previous stops at row 0. With RowCount 10, Last sets Row to 9, and First always
                ' goes to 0.
                If grdAllRecords.Row > 0 Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            ElseIf objButton.Name = btnNext.Name Then
                If grdAllRecords.Row >= 0 Then
                    grdAllRecords.Row = grdAllRecords.Row + 1
                End If
            ElseIf objButton.Name = btnLast.Name Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If
            ViewSelectedRecord(Nothing, Nothing)
        Catch ex As Exception

        End Try
    End Sub
#End Region

#End Region

    ''' <summary>
    ''' Validates in edit mode, asks for confirmation and saves mobjModel through CustomerDAL. On
    ''' success it refreshes the cached lists and the grid, then reselects and displays the saved
    ''' member.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        ' Starts as Yes but is always replaced by the prompt's answer before it is tested.
        Dim blnUpdate As DialogResult = Windows.Forms.DialogResult.Yes

        Try
            If IsValidate(Utility.Utility.EnumDataMode.IsEdit, "") = True Then

                'confirmation message if user want to save
                blnUpdate = ModUtlGlobalFunctions.ShowConfirmationMessage(ModUtlGlobalFunctions.GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)

                If blnUpdate = Windows.Forms.DialogResult.Yes Then
                    ' When the DAL reports failure, nothing below runs, so the grid and the caches
                    ' stay unchanged.
                    If (New DAL.CustomerDAL).Update(mobjModel) = True Then

                        If CBool(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f")) = True Then
                            If Convert.ToBoolean(GetSystemConfigurationValue("IsAutoCreateCusSuppinGL")) = True Then
                                AddGLAccountListToHashTable()
                            End If
                        End If

                        'this try catch block for prograss bar
                        Try
                            ' Errors while refreshing the collections are shown, not rethrown, and
                            ' the progress bar is closed in Finally, so the grid reload below
                            ' still runs. DoEvents lets the progress bar repaint between the slow
                            ' steps.
                            ShowProgressBar("Refreshing Customer's collection", Me)
                            Application.DoEvents()
                            If CBool(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f")) = True Then
                                If Convert.ToBoolean(GetSystemConfigurationValue("IsAutoCreateCusSuppinGL")) = True Then
                                    AddGLAccountListToHashTable()
                                End If
                            End If
                            Application.DoEvents()
                            ' The customer collection is rebuilt only when chkRefreshColl is
                            ' ticked. IsMembershipSecurity, compared as the literal text True,
                            ' selects the variant that includes security codes.
                            If chkRefreshColl.Checked = True Then
                                If IIf(GetSystemConfigurationValue("IsMembershipSecurity") = "True", True, False) = True Then
                                    ModUtlGlobalFunctions.AddCustomerListWithSecurityCodeToHashTable()
                                Else
                                    ModUtlGlobalFunctions.AddCustomerListToHashTableForH02()
                                End If
                            End If
                        Catch ex As Exception
                            ShowErrorMessage(ex.Message)
                        Finally
                            EndProgressBar(Nothing)
                        End Try
                        GetAllRecords("")

                        AddCustomerListToHashTable()

                        ' Finds the updated member by comparing the first grid column with
                        ' MemberID, so ViewSelectedRecord shows that member. If no row matches,
                        ' the row left current by GetAllRecords is displayed.
                        For i As Integer = 0 To (grdAllRecords.RowCount - 1)
                            If grdAllRecords.GetRow(i).Cells(0).Value = mobjModel.MemberID Then
                                grdAllRecords.Row = i
                                Exit For
                            End If
                        Next i

                        ViewSelectedRecord(Nothing, Nothing)

                        'If Setting of Show Messages After Update is Enable
                        If gblnShowAfterUpdateMessages = True Then ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gstrMsgAfterUpdate"))

                    End If
                End If
            End If

        Catch ex As Exception

            ' Duplicate-name and duplicate-code errors are recognised by comparing the message
            ' text with the stored message strings, and are shown to the user. Any other error is
            ' rethrown to the button handler, which shows its message.
            If ex.Message = ModUtlGlobalFunctions.GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)

            ElseIf ex.Message = ModUtlGlobalFunctions.GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)

            Else
                Throw ex
            End If

        End Try

    End Function

#End Region

End Class
