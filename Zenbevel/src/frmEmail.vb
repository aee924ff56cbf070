' Lists vendor and customer contacts in a checkable grid, lets the user narrow them by contact
' type, name, city, area and shop, and sends one e-mail or SMS to the checked rows. GetRecords
' loads the combined contact query into the shared Dt table, then applies an in-memory row filter;
' most control events call it with "Filter Only", so only the filter is rebuilt and the database
' is not queried again. Before sending, BuildEmail or BuildMobile gathers the checked rows into
' StrEMails or StrMobile, and IsValidate must run after that because it reads those strings. A
' recipient list can also be loaded from an Excel sheet or a comma-separated text file into the
' same grid, replacing the contact view.
Imports System.Text.RegularExpressions
Imports System.Text
Imports System.IO
Imports System.Data.OleDb
Imports DAL
Imports Utility
''' <summary>
''' Implements the shared IGeneral form contract. Save, Update and Delete have empty bodies, so each
''' returns False, the language default for Boolean.
''' </summary>
Public Class frmEmail
    Implements IGeneral

#Region "Varibles"
    Dim SMSCls As New SMSUtility.ClassSMS
    ''' <summary>
    ''' Names of the controls the user is allowed to use, filled on load by GetFormSecurityControls.
    ''' ApplySecurity disables each send button whose name is absent here.
    ''' </summary>
    Dim mobjControlList As Collections.Specialized.NameValueCollection
    Dim strTotalRecords As String = String.Empty 'To diaplay Toatl no. of records.
    ''' <summary>
    ''' Full contact set from the last database query. Filter-only refreshes reuse it, and the event
    ''' handlers exit early while it is Nothing, so they cannot filter before the first load.
    ''' </summary>
    Dim Dt As DataTable
    Dim StrEMails As String
    ''' <summary>
    ''' Mobile numbers built by BuildMobile, in the same "; "-separated form, and handed unchanged
    ''' to the SMS progress dialog.
    ''' </summary>
    Private StrMobile As String
    ''' <summary>
    ''' Cell indexes that BuildEmail and BuildMobile use on grid rows. The values count from 1, so
    ''' EMail is cell 4 and Mobile is cell 5. They are tied to the grid's column layout, so
    ''' reordering the query columns changes which cell is read.
    ''' </summary>
    Enum EnumGridHelp
        CustomerName = 1
        CustomerNo
        ContactType
        EMail
        Mobile
        Address
    End Enum
#End Region

#Region "Public properties and Methods that map to the Interface."

    ''' <summary>
    ''' In a right-to-left layout the navigation icons are swapped end for end, so First shows the
    ''' Last arrow and Next shows the Previous arrow, and each arrow points the way the button moves
    ''' on screen.
    ''' </summary>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        Try
            If gEnumIsRightToLeft = RightToLeft.No Then
                Me.btnFirst.ImageList = gobjMyImageListForOperationBar
                Me.btnFirst.ImageKey = "First"
                Me.btnNext.ImageList = gobjMyImageListForOperationBar
                Me.btnNext.ImageKey = "Next"
                Me.btnPrevious.ImageList = gobjMyImageListForOperationBar
                Me.btnPrevious.ImageKey = "Previous"
                Me.btnLast.ImageList = gobjMyImageListForOperationBar
                Me.btnLast.ImageKey = "Last"
            Else
                Me.btnFirst.ImageList = gobjMyImageListForOperationBar
                Me.btnFirst.ImageKey = "Last"
                Me.btnNext.ImageList = gobjMyImageListForOperationBar
                Me.btnNext.ImageKey = "Previous"
                Me.btnPrevious.ImageList = gobjMyImageListForOperationBar
                Me.btnPrevious.ImageKey = "Next"
                Me.btnLast.ImageList = gobjMyImageListForOperationBar
                Me.btnLast.ImageKey = "First"
            End If
            Me.btnNew.ImageList = gobjMyImageListForOperationBar
            Me.btnNew.ImageKey = "New"
            Me.btnSave.ImageList = gobjMyImageListForOperationBar
            Me.btnSave.ImageKey = "Save"
            Me.btnUpdate.ImageList = gobjMyImageListForOperationBar
            Me.btnUpdate.ImageKey = "Update"
            Me.btnCancel.ImageList = gobjMyImageListForOperationBar
            Me.btnCancel.ImageKey = "Cancel"
            Me.btnDelete.ImageList = gobjMyImageListForOperationBar
            Me.btnDelete.ImageKey = "Delete"
            Me.btnExit.ImageList = gobjMyImageListForOperationBar
            Me.btnExit.ImageKey = "Exit"

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Binds the shop list and the city list. The cities table is a Copy of the cached application
    ''' table, so removing the placeholder row below leaves the shared cache unchanged.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try

            lstShop.ConfigureControl()
            lstShop.DeSelect()


            lstCities.ListItem.DisplayMember = "City Name"
            lstCities.ListItem.ValueMember = "City ID"
            Dim dtCities As DataTable = DirectCast(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.Cities.ToString()), DataTable).Copy()
            ' The cached table can begin with the combo placeholder row, which has no place in
            ' this multi-select list. If the table has no rows, Rows(0) throws and the Catch
            ' rethrows the exception.
            If dtCities.Rows(0).Item("City Name") = gstrComboZeroIndexString Then dtCities.Rows.RemoveAt(0)
            lstCities.ListItem.DataSource = dtCities
            lstCities.DeSelect()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loading is done by GetRecords; this interface member does nothing here.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
    End Sub

    ''' <summary>
    ''' Called after each grid rebind. Its Try block is empty, so these calls currently change
    ''' nothing.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Only mode R enables the four navigation buttons. V and W disable them, and any other mode
    ''' leaves them as they are. This form passes W from ApplySecurity, so navigation stays off.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = Utility.EnumDataMode.V Then
                btnFirst.Enabled = False 'If no record
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = Utility.EnumDataMode.R Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = Utility.EnumDataMode.W Then 'If no record
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Clears the message fields and the name filter, selects the first contact type, then
    ''' refilters the cached Dt without a new query. Changing the combo or the text can also fire
    ''' their change handlers, which filter as well once Dt is loaded.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            txtFile.Text = String.Empty
            txtSubject.Text = String.Empty
            txtMessageBody.Text = Nothing
            ComboBox1.SelectedIndex = 0
            txtCustomerName.Text = String.Empty
            GetRecords("Filter Only")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Turns off every record-editing button, leaves Cancel on, then disables each send button
    ''' whose name is missing from mobjControlList. The Mode argument is not read. mobjControlList
    ''' must be filled first, as the Load handler does.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = True
            SetNavigationButtons(Utility.EnumDataMode.W)
            Dim objControl As Object
            objControl = mobjControlList("btnExport")
            objControl = mobjControlList("btnOutlookEditor")
            If objControl Is Nothing Then btnOutlookEditor.Enabled = False

            objControl = mobjControlList("btnSendEMail")
            If objControl Is Nothing Then btnSendEMail.Enabled = False

            objControl = mobjControlList("btnSendSMS")
            If objControl Is Nothing Then btnSendSMS.Enabled = False

            objControl = mobjControlList("btnPrint")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' With Condition "Mobile" it checks the SMS fields; any other value checks the e-mail fields.
    ''' The matching Build method must run first, because StrMobile and StrEMails are Nothing until
    ''' first built, and calling Trim on Nothing throws.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If Condition = "Mobile" Then
                ' No checked row had a number that passed the pattern. Focus moves to the name
                ' filter so the user can look for contacts.
                If StrMobile.Trim.Length <= 0 Then
                    ShowValidationMessage(GetMessageString("gMsgMobNoValidation"))
                    txtCustomerName.Focus()
                    Return False
                End If
                If txtMessageBody.Text.Trim.Length <= 0 Then
                    ShowValidationMessage(GetMessageString("gMsgMessageDescValidation"))
                    txtMessageBody.Focus()
                    Return False
                End If
                ' The length is measured after trimming. A 160-character body passes and a
                ' 161-character body is refused.
                If txtMessageBody.Text.Trim.Length > 160 Then
                    ShowValidationMessage(GetMessageString("gMsgLenSMSCntBeGreater"))
                    txtMessageBody.Focus()
                    Return False
                End If

            Else
                If StrEMails.Trim.Length <= 0 Then
                    ShowValidationMessage(GetMessageString("gMsgEmailAddValidation"))
                    txtCustomerName.Focus()
                    Return False
                End If
                If txtSubject.Text.Trim.Length <= 0 Then
                    ShowValidationMessage(GetMessageString("gMsgSubjectValidatin"))
                    txtSubject.Focus()
                    Return False
                End If
                If txtMessageBody.Text.Trim.Length <= 0 Then
                    ShowValidationMessage(GetMessageString("gMsgMessageDescValidation"))
                    txtMessageBody.Focus()
                    Return False
                End If
                If txtFile.Text.Trim.Length > 0 Then
                    If File.Exists(txtFile.Text) = False Then
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function

    Private _FilterByShopID As Integer
    Public Property FilterByShopID() As Integer
        Get
            Return _FilterByShopID
        End Get
        Set(ByVal Value As Integer)
            _FilterByShopID = Value
        End Set
    End Property
    Private _ShowOnlyCreditCustomers As Boolean
    Public Property ShowOnlyCreditCustomers() As Boolean
        Get
            Return _ShowOnlyCreditCustomers
        End Get
        Set(ByVal Value As Boolean)
            _ShowOnlyCreditCustomers = Value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds StrMobile from the grid's checked rows. The number is normalised only for the
    ''' pattern test: dots and spaces are removed, then the first character is dropped. For example,
    ''' "0555 123 4567" becomes "5551234567", which matches ten digits. The original cell text is
    ''' what gets appended.
    ''' </summary>
    Public Sub BuildMobile()
        StrMobile = String.Empty
        For Each row As Janus.Windows.GridEX.GridEXRow In grdHelp.GetCheckedRows
            Dim StrSMS As String = row.Cells(EnumGridHelp.Mobile).Text
            StrSMS = Replace(Replace(StrSMS, ".", ""), " ", "")
            StrSMS = Mid(StrSMS, 2)
            If Regex.IsMatch(StrSMS, "^\(?\d{3}\)?[\s\-]?\d{3}\-?\d{4}$") Then
                StrMobile += row.Cells(EnumGridHelp.Mobile).Text & "; "
            End If
        Next
    End Sub

    Public Sub BuildEmail()
        StrEMails = String.Empty
        For Each row As Janus.Windows.GridEX.GridEXRow In grdHelp.GetCheckedRows
            If Regex.IsMatch(row.Cells(EnumGridHelp.EMail).Text, "^([\w-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([\w-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$") Then
                StrEMails += row.Cells(EnumGridHelp.EMail).Text & "; "
            End If
        Next
    End Sub

    ''' <summary>
    ''' Unless Condition is "Filter Only", queries vendors and customers together into Dt. In every
    ''' case it then builds a DataTable filter expression from the controls and binds the filtered
    ''' result. Filter-only calls need Dt to be loaded already, which the callers check.
    ''' </summary>
    Public Sub GetRecords(Optional ByVal Condition As String = "")

        Try

            If Condition <> "Filter Only" Then
                Dim str As New StringBuilder
                ' Vendor rows get 0 for shop, city and area ID, so the location filters below
                ' exclude them unless an ID of 0 is selected.
                str.AppendLine(" select tbldefsuppliers.field_name as [Contact Name], tbldefsuppliers.field_code as [Contact Code], 'Vendors' as [Contact Type], tblDefSuppliers.EMail as [E Mail], isnull(tblDefSuppliers.mobile, 'N/A') as [Mobile], isnull(tblDefSuppliers.address,'N/A') as [Address], 0 as [Shop ID] , 0 as [City ID] , 0 as [Area ID] from tblDefSuppliers ")
                ' UNION removes duplicate rows across both selects, so two identical contact rows
                ' appear only once.
                str.AppendLine(" union ")
                str.AppendLine(" select tblMemberInfo.member_name, convert(varchar, member_no), 'Customers' as Type, isnull(tblMemberInfo.email, 'N/A') ,isnull(tblMemberInfo.phone_Mobile, 'N/A'), isnull(tblMemberInfo.Cust_Address, 'N/A') , Shop_ID as [Shop ID] , City_ID as [City ID] , City_Area_ID as [Area ID] from tblMemberInfo ")

                ' This Where and the status conditions after it belong to the second select, so
                ' they narrow customers only. The 1 = 1 term lets each optional condition begin
                ' with and.
                str.AppendLine("Where 1 = 1 ")
                ' Each status option adds its own member-date condition. optAll adds none, so all
                ' customers are returned.
                If optExpired.Checked AndAlso str.ToString.Trim.Length > 0 Then str.AppendLine(" and tblMemberInfo.expiry_date < GETDATE() ")

                If optTerminated.Checked AndAlso str.ToString.Trim.Length > 0 Then str.AppendLine(" and tblMemberInfo.end_date IS Not NULL ")

                If optActive.Checked AndAlso str.ToString.Trim.Length > 0 Then
                    str.AppendLine(" and tblMemberInfo.expiry_date > GETDATE() AND tblMemberInfo.end_date IS NULL ")
                End If
                ' Replaces the cached contact set. Later filter-only calls work on this table
                ' until the next full query.
                Dt = New DALReports().GetDataTable(str.ToString)
                Dt.TableName = "DTable"
            End If


            ' Starts with a blank line, so the Trim length tests below read as empty until a real
            ' condition is added; that test decides whether an and is needed. For example, a
            ' selected type plus "al" typed gives the type condition, then and, then [Contact
            ' Name] like '%al%'.
            Dim StrFilter As New StringBuilder
            StrFilter.AppendLine(" ")
            ' Index 0 means no type restriction; otherwise the combo text must equal a Contact
            ' Type value in Dt. Quotes are doubled so that text containing an apostrophe stays a
            ' valid filter literal.
            If Me.ComboBox1.SelectedIndex > 0 Then
                StrFilter.AppendLine(" [Contact Type] = '" & ComboBox1.Text.Replace("'", "''") & "' ")
            End If
            If txtCustomerName.Text.Trim.Length > 0 Then
                If StrFilter.ToString.Trim.Length > 0 Then StrFilter.AppendLine(" and ")
                StrFilter.AppendLine(" [Contact Name] like '%" & txtCustomerName.Text.Trim.Replace("'", "''") & "%' ")
            End If
            ' Location filters apply only at combo index 1. SelectedIDs is inserted as written
            ' into the in list, so it must be a comma-separated ID list.
            If ComboBox1.SelectedIndex = 1 Then
                If lstCities.SelectedIDs <> String.Empty Then
                    If StrFilter.ToString.Trim.Length > 0 Then StrFilter.AppendLine(" and ")
                    StrFilter.AppendLine(" [City ID] in (" & lstCities.SelectedIDs & ")")
                End If
                If lstArea.SelectedIDs <> String.Empty Then
                    If StrFilter.ToString.Trim.Length > 0 Then StrFilter.AppendLine(" and ")
                    StrFilter.AppendLine(" [Area ID] in (" & lstArea.SelectedIDs & ")")
                End If
                If lstShop.SelectedIDs <> String.Empty Then
                    If StrFilter.ToString.Trim.Length > 0 Then StrFilter.AppendLine(" and ")
                    StrFilter.AppendLine(" [Shop ID] in (" & lstShop.SelectedIDs & ")")
                End If
            End If

            grdHelp.DataSource = Nothing
            grdHelp.DataSource = GetFilterDataFromDataTable(Dt, StrFilter.ToString, "")
            ApplyGridSettings()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Ctrl+N and Ctrl+E both reset the form, each only while its button is enabled. ApplySecurity
    ''' turns New off, so after load Ctrl+N does nothing. Ctrl+X closes the form while Exit is
    ''' enabled.
    ''' </summary>
    Private Sub frmEmail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            If e.Control And e.KeyCode = Keys.N Then

                If btnNew.Enabled = True Then
                    ReSetControls()
                End If

                Exit Sub
            End If
            If e.Control And e.KeyCode = Keys.E Then
                If btnCancel.Enabled = True Then
                    ReSetControls()
                End If
                Exit Sub
            End If
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
                Exit Sub
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. The security list is read before ApplySecurity uses it, and the lists
    ''' are filled before GetRecords reads their selections. Setting the combo index fires its
    ''' handler while Dt is still Nothing, so no filter runs. The configuration check can enable
    ''' SMS, but ApplySecurity can still disable it afterwards.
    ''' </summary>
    Private Sub frmCustomerHelp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Get Controls to Be disabled according to permission.
        mobjControlList = GetFormSecurityControls(Me.Name)

        FillCombos()
        Me.ComboBox1.SelectedIndex = 0

        txtCustomerName.Text = ""
        GetRecords()


        ' Any configured value other than the string "True" disables SMS sending.
        If Utility.GetSystemConfigurationValue("IsEnableMobileSMS") = "True" Then
            btnSendSMS.Enabled = True
        Else
            btnSendSMS.Enabled = False
        End If

        ApplySecurity(Utility.EnumDataMode.W)
        btnOutlookEditor.Visible = True
    End Sub

    ''' <summary>
    ''' One handler serves all operation buttons. Save, Delete and Update clicks match no case and
    ''' do nothing.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnNew.Click, _
    btnDelete.Click, btnCancel.Click, btnUpdate.Click, btnExit.Click

        Try
            Dim MyB As Button = CType(sender, Button)
            Select Case MyB.Name
                Case btnNew.Name
                    ReSetControls()
                Case btnCancel.Name
                    ReSetControls()
                Case btnExit.Name
                    Me.Close()
            End Select

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a data row leaves that row in Tag when the form closes. Clicks on other row
    ''' types, such as headers, are ignored.
    ''' </summary>
    Private Sub grdHelp_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdHelp.DoubleClick
        If grdHelp.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
            Me.Tag = grdHelp.GetRow
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Escape closes with Tag set to Nothing and Enter closes with the current row in Tag, so
    ''' Nothing in Tag means no row was chosen.
    ''' </summary>
    Private Sub grdHelp_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdHelp.KeyUp
        If e.KeyCode = Keys.Escape Then
            Me.Tag = Nothing
            Me.Close()
        ElseIf e.KeyCode = Keys.Enter Then
            Me.Tag = grdHelp.GetRow
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' When the selection lands on the grid's new-record row and the grid has rows, it moves to the
    ''' last row instead.
    ''' </summary>
    Private Sub grdHelp_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdHelp.SelectionChanged
        Try
            If grdHelp.GetRow.RowType = Janus.Windows.GridEX.RowType.NewRecord AndAlso grdHelp.RowCount > 0 Then
                If grdHelp.GetRow.RowType = Janus.Windows.GridEX.RowType.NewRecord Then
                    grdHelp.MoveLast()
                End If
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Any resize, including a restore, sets the window back to maximised. Once it is maximised,
    ''' the resulting second Resize changes nothing.
    ''' </summary>
    Private Sub frmEmail_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If Dt Is Nothing Then Exit Sub
        GetRecords("Filter Only")
    End Sub

    ''' <summary>
    ''' Refilters the cached contacts on each keystroke without a new query.
    ''' </summary>
    Private Sub txtCustomerName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCustomerName.TextChanged
        If Dt Is Nothing Then Exit Sub
        GetRecords("Filter Only")
    End Sub

    ''' <summary>
    ''' The address list is built before validation because IsValidate reads StrEMails. All
    ''' recipients go in one SendMail call, and the attachment path is passed only when one was
    ''' chosen. The form resets only if SendMail returns without throwing.
    ''' </summary>
    Private Sub btnSendEMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendEMail.Click
        Try
            BuildEmail()
            If IsValidate() Then
                Dim dr As System.Windows.Forms.DialogResult = DialogResult.Yes
                dr = ShowConfirmationMessage(GetMessageString("gMsgAssuranceSendEmail"), MessageBoxDefaultButton.Button1)
                If dr = Windows.Forms.DialogResult.Yes Then
                    SendMail(MailSender, "", StrEMails, txtSubject.Text, txtMessageBody.Text, IIf(txtFile.Text.Trim.Length > 0, txtFile.Text.Trim(), ""), False)
                    ShowInformationMessage(GetMessageString("gMsgEmailSentSucc"))
                    ReSetControls()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Calls SendLogMessages on ReportAlertsDal, with no link to the grid or the message fields.
    ''' The completion note appears only when that call returns True.
    ''' </summary>
    Private Sub btnOutlookEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutlookEditor.Click
        Try

            Dim objMsg As New DAL.ReportAlertsDal
            If objMsg.SendLogMessages(Nothing, "") = True Then
                ShowInformationMessage("Message Sending Complete")
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The previous name is cleared so the dialog opens blank. The chosen path is taken in the
    ''' FileOk handler, not here.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Me.OpenFileDialog1.FileName = ""
        Me.OpenFileDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' FileOk runs only when the user confirms a choice. A path that does not exist leaves the
    ''' attachment empty.
    ''' </summary>
    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        Try
            If IO.File.Exists(Me.OpenFileDialog1.FileName) = True Then
                txtFile.Text = Me.OpenFileDialog1.FileName
            Else
                txtFile.Text = String.Empty
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' StrMobile is built before validation for the same reason as in e-mail sending. The progress
    ''' dialog receives the "; "-separated numbers and the trimmed text and is shown modally. Unlike
    ''' e-mail sending, the fields are not reset afterwards.
    ''' </summary>
    Private Sub btnSendSMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendSMS.Click
        Try
            BuildMobile()
            If IsValidate(Utility.EnumDataMode.V, "Mobile") Then

                Dim intSMSCount As Integer = 0
                Dim iCounter As Integer = 0

                Dim objProgress As New SMSProgressBar
                objProgress.Str_MobileNos = StrMobile
                objProgress.str_MessageText = txtMessageBody.Text.Trim()
                ApplyStyleSheet(objProgress, objProgress.Name, "Form")
                objProgress.ShowDialog()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the untrimmed length, while IsValidate compares the trimmed length with 160, so
    ''' leading and trailing spaces count here but not in that check.
    ''' </summary>
    Private Sub txtMessageBody_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMessageBody.TextChanged
        Label1.Text = "Message Length: " & txtMessageBody.Text.Length
    End Sub

    ''' <summary>
    ''' Rebuilds the area list for the checked cities from a copy of the cached areas table, so the
    ''' shared cache stays unchanged.
    ''' </summary>
    Private Sub lstCities_SelectedIndexChaned(ByVal sender As Object, ByVal e As Zenbevel.IndexEventArgs) Handles lstCities.SelectedIndexChaned
        Try
            ' With no city checked, the area list is cleared and the grid is refiltered for customers only.
            If lstCities.SelectedIDs = String.Empty Then
                lstArea.ListItem.DataSource = Nothing
                If Me.ComboBox1.SelectedIndex = 1 AndAlso Not Dt Is Nothing Then GetRecords("Filter Only")
                Exit Sub
            End If
            lstArea.ListItem.DisplayMember = "Area Name"
            lstArea.ListItem.ValueMember = "Area ID"
            Dim dtAreas As DataTable = DirectCast(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.Areas.ToString()), DataTable).Copy()
            ' The city IDs go into the in list as written, so "3,7" gives [City ID] in (3,7).
            Dim dt3 As DataTable = GetFilterDataFromDataTable(dtAreas, "[City ID] in (" & lstCities.SelectedIDs & ")", "").ToTable()
            If dt3.Rows.Count > 0 Then
                ' The area placeholder is removed only when the filter left some rows, so an empty
                ' result does not reach Rows(0).
                If dt3.Rows(0).Item("Area Name") = gstrComboZeroIndexString Then dt3.Rows.RemoveAt(0)
            End If

            lstArea.ListItem.DataSource = dt3
            lstArea.DeSelect()
            ' After DeSelect, if no area is chosen and combo index 1 is selected, the grid is
            ' refiltered for the new city choice.
            If lstArea.SelectedIDs = String.Empty AndAlso Me.ComboBox1.SelectedIndex = 1 AndAlso Not Dt Is Nothing Then
                GetRecords("Filter Only")
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Serves both the area and shop lists. Their selections count only at combo index 1, so other
    ''' contact types skip the refilter.
    ''' </summary>
    Private Sub lstArea_SelectedIndexChaned(ByVal sender As Object, ByVal e As Zenbevel.IndexEventArgs) Handles lstArea.SelectedIndexChaned, lstShop.SelectedIndexChaned
        If Not Dt Is Nothing Then
            If Me.ComboBox1.SelectedIndex = 1 Then
                GetRecords("Filter Only")
            End If
        End If
    End Sub

    ''' <summary>
    ''' FilterIndex is 1-based, so 1 is the Excel entry of the filter string and any other value is
    ''' the text entry. "Mobile" becomes the name of the loaded column.
    ''' </summary>
    Private Sub btnLoadFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadMobileFile.Click
        Try
            Me.OpenFileDialog2.DefaultExt = ".xls"
            Me.OpenFileDialog2.Filter = "Excel Files|*.xls|Text Files (*.CSV,*.txt)|*.CSV;*.txt"
            Me.OpenFileDialog2.FileName = ""
            If Me.OpenFileDialog2.ShowDialog = Windows.Forms.DialogResult.OK Then
                If Me.OpenFileDialog2.FilterIndex = 1 Then ' EXCEL SHEET
                    proReadExcelFile("Mobile")
                Else
                    proReadCSVFile("Mobile")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Excel imports pass "Email" and text imports pass "E Mail". proReadExcelFile renames the
    ''' first column to "E Mail" for "Email", so both paths end with a column of that name.
    ''' </summary>
    Private Sub btnLoadEmailFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadEmailFile.Click
        Try
            Me.OpenFileDialog2.DefaultExt = ".xls"
            Me.OpenFileDialog2.Filter = "Excel Files|*.xls|Text Files (*.CSV,*.txt)|*.CSV;*.txt"
            Me.OpenFileDialog2.FileName = ""
            If Me.OpenFileDialog2.ShowDialog = Windows.Forms.DialogResult.OK Then
                If Me.OpenFileDialog2.FilterIndex = 1 Then ' EXCEL SHEET
                    proReadExcelFile("Email")
                Else
                    proReadCSVFile("E Mail")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the workbook through the OLE DB Excel provider, with the first row as headers and
    ''' mixed columns read as text. It binds the distinct rows of the first listed sheet to the grid
    ''' and renames the first column to E Mail or Mobile. This replaces the contact view, so later
    ''' sends read checked rows of the imported table.
    ''' </summary>
    Public Sub proReadExcelFile(Optional ByVal Condition As String = "Mobile")
        Dim myCon As OleDbConnection
        Try
            Dim StrConnection As String = String.Empty
            Dim FileName As String = String.Empty
            Dim lngRowsAffected As Long = 0
            lngRowsAffected = 0
            Me.Cursor = Cursors.WaitCursor

            ' Only a copy of the path is cut at its first dot for this check, e.g.
            ' "C:\lists\mobiles.xls" gives "C:\lists\mobiles"; OpenFileDialog2.FileName stays whole.
            FileName = Me.OpenFileDialog2.FileName
            If InStr(1, FileName, ".", CompareMethod.Text) <> 0 Then FileName = Mid(FileName, 1, InStr(1, FileName, ".", CompareMethod.Text) - 1)
            ' A path that is blank or "*" before its first dot skips the import. Otherwise the
            ' full dialog path is used.
            If Trim(FileName) = "" Or Trim(FileName) = "*" Then
            Else
                FileName = Me.OpenFileDialog2.FileName
                StrConnection = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FileName & ";Extended Properties=""Excel 8.0;HDR=Yes;IMEX=1;"""
                myCon = New OleDbConnection(StrConnection)
                myCon.Open()

                Dim schemaTable As DataTable = myCon.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
                ' The first table the provider lists is read. If there is none, Rows(0) throws and
                ' the Catch takes over.
                Dim fileE As String = schemaTable.Rows(0)("TABLE_NAME").ToString()
                Dim myDataA As OleDbDataAdapter
                ' DISTINCT drops duplicate rows, so a value listed twice appears once.
                myDataA = New OleDbDataAdapter("SELECT DISTINCT *  FROM [" & fileE & "]", myCon)
                Dim dtImportData As New DataTable("Product")
                myDataA.Fill(dtImportData)
                If Condition = "Email" Then
                    dtImportData.Columns(0).ColumnName = "E Mail"
                Else
                    dtImportData.Columns(0).ColumnName = "Mobile"
                End If
                grdHelp.DataSource = dtImportData
                ApplyGridSettings()
            End If
        Catch ex As Exception
            ShowErrorMessage(GetMessageString("gMsgInvalidSourceFileFormat"))
            ' Any failure shows the format message and then opens the load dialog for the same
            ' kind of file again.
            If Condition = "Email" Then
                btnLoadEmailFile_Click(Nothing, Nothing)
            Else
                btnLoadFile_Click(Nothing, Nothing)
            End If
        Finally
            Me.Cursor = Cursors.Default
            ' myCon is still Nothing if the failure came before the connection was created, which
            ' is why it is checked before closing.
            If Not myCon Is Nothing Then myCon.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads every line, skips the first as the header, and keeps the text before the first comma
    ''' of each later line as one row of a single column named by Condition. For example, the lines
    ''' "Mobile", "0555123,John" and ",x" give one row, 0555123. The third line is skipped because
    ''' its first field is empty. A header-only file gives an empty grid.
    ''' </summary>
    Public Sub proReadCSVFile(Optional ByVal Condition As String = "Mobile")
        Try
            Dim arrTxt As String()
            Dim arrSub As String()
            arrTxt = System.IO.File.ReadAllLines(Me.OpenFileDialog2.FileName)
            Me.Cursor = Cursors.WaitCursor
            Dim dtImportData As New DataTable("Product")
            Dim colStyle As New DataColumn(Condition, GetType(String))
            dtImportData.Columns.Add(Condition)
            Dim dr As DataRow
            Dim intCol As Integer
            For intCol = 1 To arrTxt.Length - 1
                ' Lets the form repaint during long files. Any input handled during these calls
                ' runs before the loop ends.
                Application.DoEvents()
                arrSub = arrTxt(intCol).Split(",")
                If Not arrSub(0).ToString = "," And Not arrSub(0).ToString = String.Empty Then
                    dr = dtImportData.NewRow()
                    dr(Condition) = arrSub(0).ToString ' First Column
                    dtImportData.Rows.Add(dr)
                End If
                Application.DoEvents()
            Next
            grdHelp.DataSource = dtImportData
            ApplyGridSettings()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The popup describes the layout both loaders expect: a header row, then one value per row in
    ''' the first column.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Dim strtxt As New StringBuilder
        strtxt.AppendLine("At the First row of file, must define header (e.g Mobile # or E Mail).")
        strtxt.AppendLine("From the second row, define mobile numbers or EMail Addresses.")
        strtxt.AppendLine("Per row one mobile number or EMail Address.")
        Help.ShowPopup(btnHelp, strtxt.ToString, btnHelp.PointToScreen(New System.Drawing.Point(0, btnHelp.Height)))
    End Sub

    ''' <summary>
    ''' Each status option runs a full query rather than a filter, because the status conditions are
    ''' part of the SQL text.
    ''' </summary>
    Private Sub optAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAll.CheckedChanged
        Try
            GetRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub optTerminated_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTerminated.CheckedChanged
        Try
            GetRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub optExpired_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optExpired.CheckedChanged
        Try
            GetRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub optActive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optActive.CheckedChanged
        Try
            GetRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
