' Lets the user compose an email, pick recipients from a grid of suppliers, members and security
' users, and send it through the shared Utility mail helper. Clicking one of the three links calls
' GetRecords, which loads all contacts, filters them to one type, binds them to grdEmail and shows
' the selection panel. Submit copies the checked rows' valid addresses into the To box, and Send
' Mail validates the fields, asks for confirmation and then sends. Most IGeneral members are
' empty; ReSetControls1 is the interface's ReSetControls, while the public ReSetControls is what
' the handlers call to clear the form.
Imports System.Text
Imports Utility
Imports Utility.Utility
Public Class frmSendEmail
    Implements IGeneral
    Dim txtFilepath As String = ""
    ''' <summary>
    ''' Ordinals match the column order of the query in GetRecords: selected flag, name, type, then
    ''' email.
    ''' </summary>
    Private Enum EnumGridEmail
        Selected = 0
        CustomerName = 1
        CustomerType = 2
        EmailAddress = 3
    End Enum
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Call ReSetControls()
    End Sub

    Public Sub ReSetControls(Optional ByVal Condition As String = "")
        Try
            txtEmailTo.Text = String.Empty
            txtSubject.Text = String.Empty
            txtMessageBody.Text = Nothing
            grpSelection.Visible = False

        Catch ex As Exception
            Call ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplyGridSettings
        Try

            ' Column settings are reapplied after every rebind because each call to GetRecords
            ' sets a new data source.
            grdEmail.RootTable.Columns(EnumGridEmail.Selected).Width = 20
            grdEmail.RootTable.Columns(EnumGridEmail.CustomerName).FormatString = ""
            grdEmail.RootTable.Columns(EnumGridEmail.CustomerName).Width = 150
            grdEmail.RootTable.Columns(EnumGridEmail.CustomerName).EditType = Janus.Windows.GridEX.EditType.NoEdit
            ' Contact type stays in the data for filtering but is hidden, since each list shows
            ' only one type.
            grdEmail.RootTable.Columns(EnumGridEmail.CustomerType).Visible = False
            grdEmail.RootTable.Columns(EnumGridEmail.EmailAddress).FormatString = ""
            grdEmail.RootTable.Columns(EnumGridEmail.EmailAddress).Width = 170
            grdEmail.RootTable.Columns(EnumGridEmail.EmailAddress).EditType = Janus.Windows.GridEX.EditType.NoEdit

            Call ApplyGridCaptions(Me.Name, "grdAllRecords", grdEmail, "")

        Catch ex As Exception
            Call ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplySecurity

    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillCombos

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.IGeneral.GetAllRecords

    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.IsValidate
        Try
            ' Checks run in order and the first failure returns False, so only one message appears
            ' at a time; the four field checks focus the failing box, the sender check does not. A
            ' body of 161 trimmed characters fails the second check, and 160 passes.
            If txtMessageBody.Text.Trim.Length <= 0 Then
                Call ShowValidationMessage(GetMessageString("gMsgMessageDescValidation"))
                txtMessageBody.Focus()
                Return False
            ElseIf txtMessageBody.Text.Trim.Length > 160 Then
                Call ShowValidationMessage(GetMessageString("gMsgLenSMSCntBeGreater"))
                txtMessageBody.Focus()
                Return False
            ElseIf txtEmailTo.Text.Trim.Length <= 0 Then
                Call ShowValidationMessage(GetMessageString("gMsgEmailvalidation"))
                txtEmailTo.Focus()
                Return False
            ElseIf txtSubject.Text.Trim.Length <= 0 Then
                Call ShowValidationMessage(GetMessageString("gMsgSubjectvalidation"))
                txtSubject.Focus()
                Return False
            ElseIf Utility.Utility.MailSender = "" Then
                Call ShowValidationMessage(GetMessageString("gMessageMailSender"))
                Return False
            Else
                Return True
            End If
        Catch ex As Exception

        End Try

    End Function

    Sub ReSetControls1(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements Utility.IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements Utility.IGeneral.SetConfigurationBaseSetting
    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.SetNavigationButtons

    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Update

    End Function

    Sub GetRecords(Optional ByVal Condition As Integer = 0)
        Try


            Dim strQuery As New System.Text.StringBuilder

            ' UNION drops duplicate rows across the three sets, and the column names come from
            ' this first select, so the 'Type' aliases below are ignored. Missing emails become
            ' 'N/A', which Submit later skips.
            strQuery.AppendLine(" select Convert(bit,0) as selected, tbldefsuppliers.field_name as [Contact Name], 'Vendors' as [Contact Type], isnull(tblDefSuppliers.EMail, 'N/A') as [E Mail] from tblDefSuppliers ")
            strQuery.AppendLine(" union ")
            strQuery.AppendLine(" select Convert(bit,0),tblMemberInfo.member_name, 'Customers' as Type , isnull(tblMemberInfo.email, 'N/A') from tblMemberInfo ")
            strQuery.AppendLine(" union ")
            strQuery.AppendLine(" Select Convert(bit,0),TblSecurityUser.User_name, 'Users' as Type, isnull(TblSecurityUser.User_EMAIL,'N/A') from TblSecurityUser ")
            ' This WHERE binds only to the last select, on security users.
            strQuery.AppendLine("Where 1 = 1 ")
            Dim objDal As New DAL.DALReports

            Dim objDt As DataTable = objDal.GetDataTable(strQuery.ToString)
            objDt.TableName = "DTable"

            Dim strFilter As New StringBuilder

            strFilter.AppendLine(" ")
            ' Values 0, 1 and 2 match the Customers, Vendors and Users links; any other value
            ' leaves the filter holding only whitespace.
            If Condition = 0 Then
                strFilter.AppendLine(" [Contact Type] = 'Customers'  ")
            ElseIf Condition = 1 Then
                strFilter.AppendLine(" [Contact Type] = 'Vendors'  ")
            ElseIf Condition = 2 Then
                strFilter.AppendLine(" [Contact Type] = 'Users' ")
            End If

            ' The source is cleared before rebinding, and ApplyGridSettings then runs against the
            ' columns of the new source.
            grdEmail.DataSource = Nothing
            grdEmail.DataSource = GetFilterDataFromDataTable(objDt, strFilter.ToString, "")
            Call ApplyGridSettings()
            ' The selection panel is only shown when the filter returns rows; otherwise it keeps
            ' its current visibility.
            If grdEmail.RecordCount > 0 Then
                grpSelection.Visible = True
            End If

        Catch ex As Exception
            Call ShowErrorMessage(ex.Message)

        End Try

    End Sub

    Private Sub lnkCustomer_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCustomer.LinkClicked
        Try

            Call GetRecords(0)

        Catch ex As Exception
            Call ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub lnkVendors_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkVendors.LinkClicked
        Try

            Call GetRecords(1)

        Catch ex As Exception
            Call ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub lnkUsers_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkUsers.LinkClicked
        Try

            Call GetRecords(2)

        Catch ex As Exception

            Call ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click

        Try
            Dim dt As DataTable = (CType(grdEmail.DataSource, DataView)).ToTable("Email")

            Dim email As String

            If Not grdEmail Is Nothing Then
                Dim gr As Janus.Windows.GridEX.GridEXRow
                ' Only checked rows are read; blank and 'N/A' cells are skipped before the pattern
                ' test.
                For Each gr In grdEmail.GetCheckedRows()
                    If (gr.Cells(EnumGridEmail.EmailAddress).Text <> "" AndAlso gr.Cells(EnumGridEmail.EmailAddress).Text <> "N/A") Then
                        If System.Text.RegularExpressions.Regex.IsMatch(gr.Cells(EnumGridEmail.EmailAddress).Text, "^([\w-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([\w-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$") Then
                            ' email starts as Nothing, which VB concatenation treats as empty, so
                            ' the first address gets no leading separator.
                            email += gr.Cells(EnumGridEmail.EmailAddress).Text + ";"
                        End If
                    End If
                Next
                txtEmailTo.Text = email + txtEmailTo.Text
            End If
            grpSelection.Visible = False
        Catch ex As Exception
            Call ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub frmSendEmail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Window setup failures are swallowed here so the reset in the second Try still runs.
        Try
            SetZenbevelIcon(Me)
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.CancelButton = Me.btnCancel
        Catch ex As Exception

        End Try
        Try
            Call ReSetControls()
        Catch ex As Exception
            Call ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub btnSendMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendMail.Click

        Try

            ' The path is cleared before the IIf below, so no file is attached.
            txtFilepath = ""
            ' Validation runs before the confirmation prompt, so the user is never asked to
            ' confirm a message that would be rejected.
            If Not IsValidate() Then Return
            Dim result As DialogResult = DialogResult.Yes
            result = ShowConfirmationMessage(GetMessageString("gMsgAssuranceSendEmail"), MessageBoxDefaultButton.Button1)
            If result = DialogResult.Yes Then
                ' The To box text is passed as typed, including the semicolon-separated list built
                ' by Submit.
                Utility.Utility.SendMail(Utility.Utility.MailSender, "", txtEmailTo.Text, txtSubject.Text, txtMessageBody.Text, IIf(txtFilepath.Length > 0, txtFilepath, ""), False)
                Call ShowInformationMessage(GetMessageString("gMsgEmailSentSucc"))
                ' The form closes right after the success message, and its fields are then
                ' cleared.
                Me.Close()
                Call ReSetControls()
            End If

        Catch ex As Exception
            Call ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancel.Click
        ' Hides the picker without touching the To box, so checked rows are discarded unless
        ' Submit was pressed first.
        grpSelection.Visible = False
    End Sub
End Class
