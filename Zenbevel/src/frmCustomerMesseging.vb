' A WinForms screen for choosing message recipients in a checkable grid and sending them an email
' or an SMS. Recipients come either from a database query (vendors plus customers, narrowed by
' status and name) or from an Excel or CSV file that replaces the grid's data source. The send
' buttons first collect the checked rows' addresses into StrEMails or StrMobile, then call
' IsValidate, which reads those fields. Build must therefore run before validation: both fields
' hold Nothing until their first build. The file loaders share OpenFileDialog2, whose FileName the
' Excel and CSV readers read after the dialog closes.
Imports Microsoft.Jet.OLEDB
Imports System.IO
Imports System.Text.RegularExpressions
Imports Utility.Utility

Public Class frmCustomerMesseging
    Implements IGeneral

    ''' <summary>
    ''' Filled once at load from GetFormSecurityControls. ApplySecurity treats a button name missing
    ''' from this collection as no permission for that button.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    Private StrEMails As String
    ''' <summary>
    ''' Checked mobile cell texts joined with "; ", in the same way as StrEMails. BuildMobile
    ''' rebuilds it; IsValidate and the SMS dialog read it.
    ''' </summary>
    Private StrMobile As String
    Private strTotalRecords As String = String.Empty
    ''' <summary>
    ''' The last unfiltered query result from GetRecords. The customer-name filter is applied to
    ''' this table in memory, not in SQL.
    ''' </summary>
    Dim Dt As DataTable

#Region "Enums"
    ''' <summary>
    ''' Positions used with GridEXRow.Cells. Because CustomerName starts at 1, EMail is 4 and Mobile
    ''' is 5; these must match the grid's column layout for BuildEmail and BuildMobile to read the
    ''' right cells.
    ''' </summary>
    Public Enum EnumGridHelp
        CustomerName = 1
        CustomerNo
        ContactType
        EMail
        Mobile
        Address
    End Enum
#End Region

    ''' <summary>
    ''' The security list is loaded first because ApplySecurity reads it at the end. The Outlook
    ''' button is always shown, but it stays disabled if ApplySecurity turned it off.
    ''' </summary>
    Private Sub frmCustomerMesseging_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        mobjControlList = GetFormSecurityControls(Me.Name)
        SetButtonImages()
        FillCombos()
        GetRecords()
        ReSetControls()
        ApplySecurity(EnumDataMode.Load)
        btnOutlookEditor.Visible = True
    End Sub

#Region "Apply Grid Setting private sub start here"
    ''' <summary>
    ''' Called after every change of grid data source: in GetRecords and in both file readers.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Apply Security - right now it's enable and disable buttons, but later on we'll can make it more modular"
    ''' <summary>
    ''' Record buttons are always off here and Cancel is always on; the Mode argument is not read.
    ''' Any failure, such as a missing security list, is rethrown to the caller.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            Me.btnNew.Enabled = False
            Me.btnSave.Enabled = False
            Me.btnUpdate.Enabled = False
            Me.btnDelete.Enabled = False
            Me.btnCancel.Enabled = True
            ' Load mode turns all four navigation buttons off.
            Call SetNavigationButtons(EnumDataMode.Load)

            If mobjControlList("btnExport") Is Nothing Then
            End If
            If mobjControlList("btnOutlookEditor") Is Nothing Then
                Me.btnOutlookEditor.Enabled = False
            End If
            If mobjControlList("btnSendEMail") Is Nothing Then
                Me.btnSendEMail.Enabled = False
            End If
            If mobjControlList("btnSendSMS") Is Nothing Then
                Me.btnSendSMS.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Delete Records - put delete sp at Data Layer and Call from Here"
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function
#End Region

#Region "Fill Combos - used to fill small combos used at form - not a good approach for big tables"
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            ' Shop list setup is delegated to the control itself, then cleared so no shop starts
            ' selected.
            lstShop.ConfigureControl()
            lstShop.DeSelect()
            lstCities.ListItem.DisplayMember = "City Name"
            lstCities.ListItem.ValueMember = "City ID"
            ' A copy is taken so that removing the placeholder row does not change the shared
            ' cached city table. The copy must hold at least one row, because Rows(0) is read
            ' without a count check.
            Dim TempTable As DataTable = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.CITIES_LIST.ToString), DataTable).Copy()
            ' The first row is dropped only when it is the combo placeholder text, leaving real
            ' cities only.
            If TempTable.Rows(0)("City Name") = gstrComboZeroIndexString Then TempTable.Rows.RemoveAt(0)
            lstCities.ListItem.DataSource = TempTable
            lstCities.DeSelect()


        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Fill Model - used to populate model"
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub
#End Region

#Region "GetAllRecords- get all records without applying any filteration."
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub
#End Region

#Region "Validate Form validations - check for validity of data put by user to optimise from user fillings"
    ''' <summary>
    ''' A Condition of "Mobile" runs the SMS checks; any other value, including the default, runs
    ''' the email checks. Checks stop at the first failure, focus the offending control and return
    ''' False.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If Condition = "Mobile" Then

                ' StrMobile must already be built; when no checked row yielded a valid number,
                ' focus goes to the name filter box.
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
                ' The limit applies to trimmed text: 161 characters fail and 160 pass, so
                ' surrounding spaces do not count.
                If txtMessageBody.Text.Trim.Length > 160 Then
                    ShowValidationMessage(GetMessageString("gMsgLenSMSCntBeGreater"))
                    txtMessageBody.Focus()
                    Return False
                End If



                Return True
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

                ' An attachment is optional; only a non-empty path is checked for existence.
                If txtFile.Text.Trim.Length > 0 Then
                    If Not File.Exists(txtFile.Text.Trim) Then
                        ShowValidationMessage("Attachment file not found.")
                        txtFile.Focus()
                        Return False
                    End If
                End If

                Return True

            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "Resets the data on the form back to it's original state"
    ''' <summary>
    ''' Clears the message fields and filters but leaves grid check marks and the built recipient
    ''' strings as they are. The grid is not re-queried, so clearing the name box does not widen the
    ''' list until GetRecords runs again.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            Me.txtFile.Text = String.Empty
            Me.txtSubject.Text = String.Empty
            Me.txtMessageBody.Text = Nothing
            Me.txtPurchaseFrom.Text = String.Empty
            Me.txtPurchaseTo.Text = String.Empty
            Me.dtpPurchaseFrom.Value = Date.Now
            Me.dtpPurchaseTo.Value = Date.Now
            Me.txtCustomerName.Text = String.Empty

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Save Records -Add information table and call its sp to add record in database."
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function
#End Region

#Region "Set Button images"
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub
#End Region

#Region "Setting Configuration Base Settings"
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub
#End Region

#Region "set Navigation Buttons"
    ''' <summary>
    ''' BOF and Load both turn all four buttons off and Current turns them on; any other mode leaves
    ''' them unchanged.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.BOF Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Current Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.Load Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Update records -update information from table and call its sp to update record in database."
    Public Overloads Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function
#End Region


#Region "Property Procedures"
    Private _FilterByShopID As Integer
    Public Property FilterByShopID() As Integer
        Get
            Return _FilterByShopID
        End Get
        Set(ByVal value As Integer)
            _FilterByShopID = value
        End Set
    End Property

    Private _ShowOnlyCreditCustomers As Boolean
    Public Property ShowOnlyCreditCustomers() As Boolean
        Get
            Return _ShowOnlyCreditCustomers
        End Get
        Set(ByVal value As Boolean)
            _ShowOnlyCreditCustomers = value
        End Set
    End Property


#End Region


#Region "Build Mobile String from Receipents"
    ''' <summary>
    ''' For each checked row, the Mobile cell text is stripped of dots and spaces and its first
    ''' character is dropped. The rest must be ten digits in 3-3-4 form. Example: "0123 4567890"
    ''' becomes "01234567890", then "1234567890", which matches, so the original text is appended.
    ''' "N/A" becomes "/A" and is skipped.
    ''' </summary>
    Public Sub BuildMobile()

        StrMobile = String.Empty

        For Each Row As Janus.Windows.GridEX.GridEXRow In grdHelp.GetCheckedRows()

            Dim strMobileNo As String = Row.Cells(EnumGridHelp.Mobile).Text
            strMobileNo = Replace(Replace(strMobileNo, ".", ""), " ", "")
            strMobileNo = Mid(strMobileNo, 2)

            If Regex.IsMatch(strMobileNo, "^\(?\d{3}\)?[\s\-]?\d{3}\-?\d{4}$") Then
                ' The untouched cell text is appended, not the cleaned form that was tested.
                StrMobile = StrMobile & Row.Cells(EnumGridHelp.Mobile).Text & "; "
            Else
                Continue For
            End If

        Next

    End Sub
#End Region

#Region "Build Email String from Receipents"
    Public Sub BuildEmail()

        StrEMails = String.Empty

        For Each Row As Janus.Windows.GridEX.GridEXRow In grdHelp.GetCheckedRows()


            ' "N/A", which the query substitutes for a missing customer email, has no @ and is
            ' skipped.
            If Regex.IsMatch(Row.Cells(EnumGridHelp.EMail).Text, "^([\w-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([\w-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$") Then

                StrEMails = StrEMails & Row.Cells(EnumGridHelp.EMail).Text & "; "

            Else
                Continue For
            End If

        Next

    End Sub
#End Region

#Region "Get Records"
    ''' <summary>
    ''' The query is a UNION of suppliers and members. Column names come from the first SELECT, so
    ''' customer rows also appear under [Contact Name], [E Mail] and so on. Vendors get Shop, City
    ''' and Area IDs of 0. UNION also drops exactly duplicated rows.
    ''' </summary>
    Public Sub GetRecords(Optional ByVal Condition As String = "")
        Try
            Dim sBuilder As New System.Text.StringBuilder
            sBuilder.AppendLine(" select tbldefsuppliers.field_name as [Contact Name], tbldefsuppliers.field_code as [Contact Code], 'Vendors' as [Contact Type], tblDefSuppliers.EMail as [E Mail], isnull(tblDefSuppliers.mobile, 'N/A') as [Mobile], isnull(tblDefSuppliers.address,'N/A') as [Address], 0 as [Shop ID] , 0 as [City ID] , 0 as [Area ID] from tblDefSuppliers ")

            sBuilder.AppendLine(" union ")

            sBuilder.AppendLine(" select tblMemberInfo.member_name, convert(varchar, member_no), 'Customers' as Type, isnull(tblMemberInfo.email, 'N/A') ,isnull(tblMemberInfo.phone_Mobile, 'N/A'), isnull(tblMemberInfo.Cust_Address, 'N/A') , Shop_ID as [Shop ID] , City_ID as [City ID] , City_Area_ID as [Area ID] from tblMemberInfo ")
            ' In SQL this WHERE belongs only to the second SELECT, so the status filters below
            ' narrow customers while vendors always stay in the list.
            sBuilder.AppendLine("Where 1 = 1 ")

            ' Expired means expiry before now, terminated means an end date is set, and active
            ' means a future expiry with no end date. With optAll checked, no condition is added.
            If optExpired.Checked Then
                If sBuilder.ToString.Trim.Length > 0 Then
                    sBuilder.AppendLine(" and tblMemberInfo.expiry_date < GETDATE() ")
                End If
            End If
            If optTerminated.Checked Then
                If sBuilder.ToString.Trim.Length > 0 Then
                    sBuilder.AppendLine(" and tblMemberInfo.end_date IS Not NULL ")
                End If
            End If
            If optActive.Checked Then
                If sBuilder.ToString.Trim.Length > 0 Then
                    sBuilder.AppendLine(" and tblMemberInfo.expiry_date > GETDATE() AND tblMemberInfo.end_date IS NULL ")
                End If
            End If

            ' The raw result is kept in Dt so the name filter can be applied without another
            ' database call.
            Dt = New DALReports().GetDataTable(sBuilder.ToString)
            Dt.TableName = "DTable"
            Dim sBuilder1 As New System.Text.StringBuilder
            ' The builder starts with a single space, so the Trim check below sees it as empty and
            ' no leading "and" is written before the first condition.
            sBuilder1.AppendLine(" ")

            If txtCustomerName.Text.Trim.Length > 0 Then
                If sBuilder1.ToString.Trim.Length > 0 Then
                    sBuilder1.AppendLine(" and ")
                End If
                ' Single quotes are doubled for the filter expression: "O'Neil" becomes "[Contact
                ' Name] like '%O''Neil%'".
                sBuilder1.AppendLine(" [Contact Name] like '%" & txtCustomerName.Text.Trim.Replace("'", "''") & "%' ")
            End If

            grdHelp.DataSource = Nothing
            grdHelp.DataSource = GetFilterDataFromDataTable(Dt, sBuilder1.ToString, "")

            ApplyGridSettings()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' One handler serves six buttons, told apart by name. New and Cancel both reset the form and
    ''' Exit closes it; Save, Update and Delete take no action here.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click, btnUpdate.Click, btnDelete.Click, btnSave.Click, btnNew.Click, btnExit.Click
        Try
            Dim thisControl As Button = sender

            If thisControl.Name = btnNew.Name Then
                ReSetControls()
            ElseIf thisControl.Name = btnCancel.Name Then
                ReSetControls()
            ElseIf thisControl.Name = btnExit.Name Then
                Me.Close()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only data rows are accepted, not group or total rows. The chosen GridEXRow is handed back
    ''' through Tag before the form closes.
    ''' </summary>
    Private Sub grdHelp_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If grdHelp.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
            Me.Tag = grdHelp.GetRow
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Escape closes with Tag set to Nothing, meaning no choice. Enter stores the current row
    ''' without the row-type check that double-click makes.
    ''' </summary>
    Private Sub grdHelp_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Escape Then
            Me.Tag = Nothing
            Me.Close()
        ElseIf e.KeyCode = Keys.Enter Then
            Me.Tag = grdHelp.GetRow
            Me.Close()
        End If
    End Sub

    Private Sub grdHelp_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Selecting the total row moves the grid back to its last row, keeping the current row
            ' a data row.
            If grdHelp.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow AndAlso grdHelp.RowCount > 0 Then
                If grdHelp.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then grdHelp.MoveLast()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#Region "Send Mail"
    Private Sub btnSendEMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendEMail.Click
        Try
            ' BuildEmail has to run first because IsValidate reads StrEMails.
            BuildEmail()
            If Not IsValidate() Then Exit Sub
            Dim rslt As DialogResult = DialogResult.Yes
            ' The initial Yes is overwritten by the user's answer; only Yes sends.
            rslt = ShowConfirmationMessage(GetMessageString("gMsgAssuranceSendEmail"), MessageBoxDefaultButton.Button1)
            If rslt = Windows.Forms.DialogResult.Yes Then
                ' The joined list goes out in one call. An empty attachment path is passed when
                ' txtFile is blank.
                SendMail(MailSender, "", StrEMails, txtSubject.Text, txtMessageBody.Text, IIf(txtFile.Text.Trim.Length > 0, txtFile.Text.Trim, ""), False)
                ShowInformationMessage(GetMessageString("gMsgEmailSentSucc"))
                ' Fields reset only when SendMail returns without throwing; on an exception the
                ' message is shown and the typed text is kept.
                ReSetControls()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region "Send Outlook"
    Private Sub btnOutlookEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutlookEditor.Click
        Try
            Dim objReportAlerts As New DAL.ReportAlertsDal()
            ' Sending is handed entirely to the data layer; the grid selection and message fields
            ' on this form are not passed. A notice is shown only when the call returns True.
            If objReportAlerts.SendLogMessages(Nothing, "") Then
                ShowInformationMessage("Message Sending Complete")
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Browse Button Click"
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        ' The name is cleared so the dialog opens without the previous choice. The picked path is
        ' handled in the FileOk handler.
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.ShowDialog()
    End Sub
#End Region

#Region "Open File Dialog1 File Ok"
    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        Try
            ' Only a path that exists at confirm time is copied into txtFile; otherwise the box is
            ' cleared.
            If File.Exists(OpenFileDialog1.FileName) Then
                txtFile.Text = OpenFileDialog1.FileName
            Else
                txtFile.Text = String.Empty
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "SMS"
    Private Sub btnSendSMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendSMS.Click
        Try

            ' BuildMobile has to run before IsValidate for the same reason as the email path. The
            ' 0 passed as Mode is not read by the check.
            BuildMobile()

            If IsValidate(0, "Mobile") = False Then Exit Sub

            ' Sending happens inside this modal dialog, which gets the joined numbers and the
            ' trimmed body. Unlike email, the form is not reset afterwards.
            Dim objSMSProgressBar As New SMSProgressBar
            objSMSProgressBar.Str_MobileNos = StrMobile
            objSMSProgressBar.str_MessageText = txtMessageBody.Text.Trim
            ApplyStyleSheet(objSMSProgressBar, objSMSProgressBar.Name, "Form")
            objSMSProgressBar.ShowDialog()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

#End Region

#Region "Message Body Text Change"

    Private Sub txtMessageBody_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMessageBody.TextChanged
        ' The count shown is the untrimmed length, so it can read higher than the 160-character
        ' check that IsValidate applies.
        Label1.Text = "Message Length: " & txtMessageBody.Text.Length
    End Sub
#End Region

#Region "List Control Selected Index Changed Event"

    Private Sub lstCities_SelectedIndexChaned(ByVal sender As System.Object, ByVal e As IndexEventArgs) Handles lstCities.SelectedIndexChaned
        Try
            ' SelectedIDs is a comma-joined ID list; with no city picked, the area list is
            ' emptied.
            If lstCities.SelectedIDs = String.Empty Then
                lstArea.ListItem.DataSource = Nothing
            Else
                lstArea.ListItem.DisplayMember = "Area Name"
                lstArea.ListItem.ValueMember = "Area ID"
                ' The selected IDs go straight into an IN filter: "3,7" gives "[City ID] in
                ' (3,7)". The cached areas table is copied before filtering.
                Dim TempTable As DataTable = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.AREAS_LIST.ToString), DataTable).Copy, "[City ID] in (" & lstCities.SelectedIDs & ")", "").ToTable
                ' Unlike the city list, this checks the count first, so a city with no areas
                ' yields an empty list and no error.
                If TempTable.Rows.Count > 0 Then
                    If TempTable.Rows(0)("Area Name") = gstrComboZeroIndexString Then
                        TempTable.Rows.RemoveAt(0)
                    End If
                End If
                lstArea.ListItem.DataSource = TempTable
                lstArea.DeSelect()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub lstArea_SelectedIndexChaned(ByVal sender As System.Object, ByVal e As IndexEventArgs) Handles lstArea.SelectedIndexChaned, lstShop.SelectedIndexChaned
    End Sub

#End Region

#Region "Load Mobile File to Grid"
    Private Sub btnLoadFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadMobileFile.Click

        Try

            OpenFileDialog2.DefaultExt = ".xls"

            OpenFileDialog2.Filter = "Excel Files|*.xls|Text Files (*.CSV,*.txt)|*.CSV;*.txt"

            OpenFileDialog2.FileName = ""


            If OpenFileDialog2.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' FilterIndex is 1-based and follows the Filter string: 1 is Excel and 2 is CSV or
                ' text.
                If OpenFileDialog2.FilterIndex = 1 Then

                    proReadExcelFile("Mobile")
                Else
                    proReadCSVFile("Mobile")
                End If

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
#End Region

#Region "Load Email File to Grid"
    Private Sub btnLoadEmailFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadEmailFile.Click
        Try
            OpenFileDialog2.DefaultExt = ".xls"

            OpenFileDialog2.Filter = "Excel Files|*.xls|Text Files (*.CSV,*.txt)|*.CSV;*.txt"

            OpenFileDialog2.FileName = ""


            If OpenFileDialog2.ShowDialog() = Windows.Forms.DialogResult.OK Then

                If OpenFileDialog2.FilterIndex = 1 Then

                    ' The Excel reader takes "Email" and renames its first column to "E Mail",
                    ' while the CSV reader uses "E Mail" directly as its column name, so both give
                    ' the same column.
                    proReadExcelFile("Email")
                Else
                    proReadCSVFile("E Mail")
                End If

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "Read Excel File for Products Details"
    ''' <summary>
    ''' Reads the first worksheet of an .xls file through the Jet 4.0 provider. HDR=Yes makes the
    ''' first row the header, and IMEX=1 reads mixed columns as text. The first column is renamed to
    ''' "E Mail" or "Mobile", and the table replaces the grid's data source.
    ''' </summary>
    Public Sub proReadExcelFile(Optional ByVal Condition As String = "Mobile")

        Dim objOLEDBConn As OleDbConnection

        Try
            Dim strConnName As String = String.Empty

            Dim objOLEDBAdp As OleDbDataAdapter

            Dim objOLEDBSchemaTable As DataTable

            Dim objDtMain As DataTable

            Dim strFileName As String = String.Empty

            Dim strWorksheet As String = String.Empty

            Me.Cursor = Cursors.WaitCursor

            strFileName = OpenFileDialog2.FileName

            If InStr(1, strFileName, ".", CompareMethod.Text) Then

                ' The path is cut at its first dot anywhere, so "C:\lists\phones.xls" becomes
                ' "C:\lists\phones". Only this check copy is cut; OpenFileDialog2.FileName stays whole.
                strFileName = Mid(strFileName, 1, InStr(1, strFileName, ".", CompareMethod.Text) - 1)

            End If


            ' Exit Sub inside Try still runs Finally, so the cursor is restored even on this early
            ' return.
            If Trim(strFileName) = "" Or Trim(strFileName) = "*" Then

                Exit Sub

            End If

            ' The full path is restored, because the connection needs the real file name with its
            ' extension.
            strFileName = OpenFileDialog2.FileName

            strConnName = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFileName & ";" & "Extended Properties=" & Chr(34) & "Excel 8.0;" & "HDR=Yes;" & "IMEX=1;" & Chr(34)

            objOLEDBConn = New OleDbConnection(strConnName)

            objOLEDBConn.Open()

            ' The restriction array keeps only entries of type TABLE, which for Excel are the
            ' sheets and named ranges.
            objOLEDBSchemaTable = objOLEDBConn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})

            ' The first entry in the provider's order is used. A workbook with none throws here
            ' and goes to the catch path.
            strWorksheet = objOLEDBSchemaTable.Rows(0)("TABLE_NAME").ToString

            ' DISTINCT drops duplicate rows, so a number listed twice in the sheet appears once in
            ' the grid.
            objOLEDBAdp = New OleDbDataAdapter("SELECT DISTINCT *  FROM [" & strWorksheet & "]", objOLEDBConn)


            objDtMain = New DataTable("Product")

            objOLEDBAdp.Fill(objDtMain)

            If Condition = "Email" Then
                ' Only the first column is renamed; any other columns stay under their sheet
                ' header names.
                objDtMain.Columns(0).ColumnName = "E Mail"
            Else
                objDtMain.Columns(0).ColumnName = "Mobile"
            End If

            grdHelp.DataSource = objDtMain

            ApplyGridSettings()


        Catch ex As Exception

            ShowErrorMessage(GetMessageString("gMsgInvalidSourceFileFormat"))
            ' After a read failure, the loader's dialog for the same kind of file opens again.
            If Condition = "Email" Then
                ' The reopened loader runs inside this Catch, so Finally closes the connection
                ' only after that nested load returns.
                btnLoadEmailFile_Click(Nothing, Nothing)
            Else
                btnLoadFile_Click(Nothing, Nothing)
            End If
        Finally

            Me.Cursor = Cursors.Default
            If Not objOLEDBConn Is Nothing Then objOLEDBConn.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Reads a text file line by line, skipping the first line as the header, and keeps the text
    ''' before the first comma of each line. Condition becomes the single column's name. Unlike the
    ''' Excel reader, duplicates are kept and a failure does not reopen the dialog.
    ''' </summary>
    Public Sub proReadCSVFile(Optional ByVal Condition As String = "Mobile")
        Try

            Dim strArray() As String = System.IO.File.ReadAllLines(OpenFileDialog2.FileName)

            Dim arrSplitString() As String

            Dim objDtMain As DataTable

            Dim drProduct As DataRow

            Me.Cursor = Cursors.WaitCursor

            objDtMain = New DataTable("Product")

            objDtMain.Columns.Add(Condition)

            ' Starting at 1 skips the header. An empty or header-only file binds an empty table.
            For intCount As Integer = 1 To strArray.Length - 1

                ' DoEvents keeps the form repainting while a long file is read.
                Application.DoEvents()

                ' "0123 4567890,extra" yields "0123 4567890"; anything after the first comma is
                ' ignored.
                arrSplitString = strArray(intCount).Split(New Char() {","})

                ' Lines whose first field is empty, such as blank lines or ",x", add no row.
                If Not arrSplitString(0).ToString = "," And Not arrSplitString(0).ToString = String.Empty Then
                    drProduct = objDtMain.NewRow()
                    drProduct(Condition) = arrSplitString(0).ToString
                    objDtMain.Rows.Add(drProduct)
                End If

                Application.DoEvents()
            Next

            grdHelp.DataSource = objDtMain

            ApplyGridSettings()

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ShowErrorMessage(ex.Message)

        End Try

    End Sub

#End Region

#Region "Radio Button All Check Change Event"

    ''' <summary>
    ''' All four status options share this handler. RadioButton raises CheckedChanged for both the
    ''' button being cleared and the one being set, so one switch runs the query twice. Check marks
    ''' in the grid are lost on each rebind.
    ''' </summary>
    Private Sub optAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAll.CheckedChanged, optTerminated.CheckedChanged, optExpired.CheckedChanged, optActive.CheckedChanged
        Try
            GetRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Help Button Click"
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click

        Dim objHelpDescriber As New System.Text.StringBuilder

        objHelpDescriber.AppendLine("At the First row of file, must define header (e.g Mobile # or E Mail).")

        objHelpDescriber.AppendLine("From the second row, define mobile numbers or EMail Addresses.")

        objHelpDescriber.AppendLine("Per row one mobile number or EMail Address.")

        ' The help text pops up just below the button.
        Help.ShowPopup(btnHelp, objHelpDescriber.ToString, btnHelp.PointToScreen(New Point(0, btnHelp.Height)))
    End Sub
#End Region

#Region "Form Key Down event to apply Keyboard Shortcuts"
    Private Sub frmCustomerMesseging_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try

            ' Each shortcut acts only when its button is enabled. ApplySecurity turns Save,
            ' Update, Delete and New off at load, so those four keys stay inert unless something
            ' enables the buttons later.
            If e.Control And e.KeyCode = Keys.S Then  'ctr+s to Save record 
                If btnSave.Enabled = True Then
                    Me.Save()
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then  'ctrl+U to Update record 
                If btnUpdate.Enabled = True Then
                    Me.Update()
                End If
            ElseIf e.Control And e.KeyCode = Keys.D Then  'ctrl+D to Delete record 
                If btnDelete.Enabled = True Then
                    Me.Delete()
                End If
            ElseIf e.Control And e.KeyCode = Keys.N Then  'ctrl+N to add new record 
                If btnNew.Enabled = True Then
                    Me.ReSetControls()
                End If
            ElseIf e.Control And e.KeyCode = Keys.E Then
            ElseIf e.Control And e.KeyCode = Keys.X Then  'ctrl+X to Exit() form 
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

End Class
