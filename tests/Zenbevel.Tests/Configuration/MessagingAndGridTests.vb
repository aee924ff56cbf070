Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports DAL

' Sending SMS from the message screen (frmEmail, its progress dialog SMSProgressBar, the gateway's
' outbox file), and a grid's format and layout dialogs (frmFormatGridControl, frmGridTemplateSettings)
' as the grid bar opens them; signed in as the administrator, message boxes answered Yes.
Public Class MessagingAndGridTests

    <Fact>
    Public Sub SmsGoesToTheCheckedContactsWithAMobileNumber()
        ConfigurationScreenTests.SignIn()
        Dim strName As String = Unique("Sms Vendor ")
        ' GetTempFileName creates the empty file, so it exists even if nothing is sent. It is
        ' deleted in Finally.
        Dim strOutbox As String = IO.Path.GetTempFileName()
        ' Two vendors share the unique prefix: A has a full mobile number written with spaces, B
        ' one of only five digits.
        AddVendor(strName & " A", "0300 123 4567")
        AddVendor(strName & " B", "12345")
        ' Set on this process, so the gateway writes its sends to this test's file.
        Environment.SetEnvironmentVariable("ZB_SMS_OUTBOX", strOutbox)
        ' SMS is enabled in the table, and LoadConfiguration then refreshes the cached list the
        ' screen reads.
        Call New SystemConfigurationDAL().UpdateRCMSKey("IsEnableMobileSMS", "True")
        LoadConfiguration()
        Dim frmMessage As New Zenbevel.frmEmail
        ' The progress dialog is modal: it is closed once its pass has ended.
        Dim tmrClose As New Timer With {.Interval = 200}
        ' The timer runs on the UI thread, so its ticks still fire inside the modal dialog's
        ' message loop. ToArray copies OpenForms before any close changes it.
        AddHandler tmrClose.Tick, Sub()
                                      For Each frmOpen As Zenbevel.SMSProgressBar In Application.OpenForms.OfType(Of Zenbevel.SMSProgressBar)().ToArray()
                                          If frmOpen.Text = "Message sending complete" Then frmOpen.Close()
                                      Next
                                  End Sub
        Try
            frmMessage.Show()
            Application.DoEvents()
            Assert.True(Ctl(Of Button)(frmMessage, "btnSendSMS").Enabled)
            ' The name filter narrows the grid to this test's vendors, so CheckAllRecords checks
            ' only those.
            Ctl(Of TextBox)(frmMessage, "txtCustomerName").Text = strName
            Ctl(Of Janus.Windows.GridEX.GridEX)(frmMessage, "grdHelp").CheckAllRecords()
            Ctl(Of RichTextBox)(frmMessage, "txtMessageBody").Text = "Sale starts Friday"
            ' Started just before the click, because the click does not return until the modal
            ' dialog closes.
            tmrClose.Start()
            ConfigurationScreenTests.Click(frmMessage, "btnSendSMS_Click")
            ' The number without its spaces goes out through COM and the configured port; the
            ' number that is too short is left out.
            Dim strSent() As String = IO.File.ReadAllLines(strOutbox)
            Assert.Single(strSent)
            ' Fields are tab-separated: the number with its spaces removed, then the body.
            Assert.EndsWith(vbTab & "03001234567" & vbTab & "Sale starts Friday", strSent(0))
            ' The box counts one contact, so vendor B was skipped rather than failed.
            Assert.Contains("Message sent to 1 Contacts", MessageBoxes.Seen)
        Finally
            tmrClose.Dispose()
            frmMessage.Dispose()
            ' The Finally block clears the variable, switches SMS back off and reloads the list,
            ' so SmsButtonIsOffUntilSmsIsEnabled finds it off.
            Environment.SetEnvironmentVariable("ZB_SMS_OUTBOX", Nothing)
            Call New SystemConfigurationDAL().UpdateRCMSKey("IsEnableMobileSMS", "False")
            LoadConfiguration()
            IO.File.Delete(strOutbox)
        End Try
    End Sub

    <Fact>
    Public Sub SmsGoesOnceToANumberListedTwice()
        ConfigurationScreenTests.SignIn()
        Dim strName As String = Unique("Sms Twice ")
        Dim strOutbox As String = IO.Path.GetTempFileName()
        AddVendor(strName & " A", "0300 765 4321")
        ' Both vendors carry the identical number.
        AddVendor(strName & " B", "0300 765 4321")
        Environment.SetEnvironmentVariable("ZB_SMS_OUTBOX", strOutbox)
        Call New SystemConfigurationDAL().UpdateRCMSKey("IsEnableMobileSMS", "True")
        LoadConfiguration()
        Dim frmMessage As New Zenbevel.frmEmail
        Dim tmrClose As New Timer With {.Interval = 200}
        AddHandler tmrClose.Tick, Sub()
                                      For Each frmOpen As Zenbevel.SMSProgressBar In Application.OpenForms.OfType(Of Zenbevel.SMSProgressBar)().ToArray()
                                          If frmOpen.Text = "Message sending complete" Then frmOpen.Close()
                                      Next
                                  End Sub
        Try
            frmMessage.Show()
            Application.DoEvents()
            Ctl(Of TextBox)(frmMessage, "txtCustomerName").Text = strName
            Ctl(Of Janus.Windows.GridEX.GridEX)(frmMessage, "grdHelp").CheckAllRecords()
            Ctl(Of RichTextBox)(frmMessage, "txtMessageBody").Text = "Sale starts Friday"
            tmrClose.Start()
            ConfigurationScreenTests.Click(frmMessage, "btnSendSMS_Click")
            ' The two contacts share one number, which is texted once.
            Assert.Single(IO.File.ReadAllLines(strOutbox))
        Finally
            tmrClose.Dispose()
            frmMessage.Dispose()
            Environment.SetEnvironmentVariable("ZB_SMS_OUTBOX", Nothing)
            Call New SystemConfigurationDAL().UpdateRCMSKey("IsEnableMobileSMS", "False")
            LoadConfiguration()
            IO.File.Delete(strOutbox)
        End Try
    End Sub

    <Fact>
    Public Sub SmsButtonIsOffUntilSmsIsEnabled()
        ConfigurationScreenTests.SignIn()
        Dim frmMessage As New Zenbevel.frmEmail
        Try
            frmMessage.Show()
            Application.DoEvents()
            ' Relies on IsEnableMobileSMS being "False", as the SMS tests leave it.
            Assert.False(Ctl(Of Button)(frmMessage, "btnSendSMS").Enabled)
        Finally
            frmMessage.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub EmailTypedOnTheScreenIsSent()
        ConfigurationScreenTests.SignIn()
        AutoalertEnv.StartMailSink()
        ' The mail server as the login screen sets it.
        Dim strServer As String = Utility.Utility.SmtpServer
        ' The server comes from the test's app config; the old value is restored in Finally.
        Utility.Utility.SmtpServer = Configuration.ConfigurationManager.AppSettings("SmtpServer")
        Dim strSubject As String = Unique("Screen mail ")
        Try
            Using frm As New Zenbevel.frmSendEmail
                frm.Show()
                Ctl(Of TextBox)(frm, "txtEmailTo").Text = "buyer@example.com"
                Ctl(Of TextBox)(frm, "txtSubject").Text = strSubject
                Ctl(Of TextBox)(frm, "txtMessageBody").Text = "Sale starts Friday"
                ConfigurationScreenTests.Click(frm, "btnSendMail_Click")
            End Using
        Finally
            Utility.Utility.SmtpServer = strServer
        End Try
        ' No file is attached, so the mail goes out and reaches the sink.
        Assert.Contains(IO.Directory.GetFiles(AutoalertEnv.MailDir(), "*.eml"), Function(strFile) IO.File.ReadAllText(strFile).Contains(strSubject))
    End Sub

    <Fact>
    Public Sub FormatDialogRestylesEveryColumnWhenTheFirstIsCurrent()
        ConfigurationScreenTests.SignIn()
        Dim frmOwner As Form = GridScreen()
        Dim grdList As Janus.Windows.GridEX.GridEX = CType(frmOwner.Controls(0), Janus.Windows.GridEX.GridEX)
        Dim frmFormat As New Zenbevel.frmFormatGridControl(grdList, frmOwner.Name)
        Try
            frmFormat.Show()
            Application.DoEvents()
            Dim lstFonts As ListBox = Ctl(Of ListBox)(frmFormat, "lstFonts")
            ' The first font in the list; only size, style and colour are asserted.
            lstFonts.SelectedIndex = 0
            Ctl(Of ComboBox)(frmFormat, "lstSizes").SelectedItem = 12
            Ctl(Of ComboBox)(frmFormat, "cmbFontStyles").SelectedItem = "Bold"
            Ctl(Of ComboBox)(frmFormat, "lstForeColor").SelectedItem = Drawing.Color.Navy
            ' Button1 applies the chosen format.
            ConfigurationScreenTests.Click(frmFormat, "Button1_Click")
            ' Every column is checked, Contact and Mobile alike: with the first column current,
            ' the style reaches all of them.
            For Each objColumn As Janus.Windows.GridEX.GridEXColumn In grdList.RootTable.Columns
                Assert.Equal(12.0F, objColumn.CellStyle.Font.Size)
                Assert.True(objColumn.CellStyle.Font.Bold)
                Assert.Equal(Drawing.Color.Navy, objColumn.CellStyle.ForeColor)
            Next
        Finally
            frmFormat.Dispose()
            frmOwner.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub SavedGridLayoutIsListedAndDeleted()
        ConfigurationScreenTests.SignIn()
        Dim frmOwner As Form = GridScreen()
        Dim grdList As Janus.Windows.GridEX.GridEX = CType(frmOwner.Controls(0), Janus.Windows.GridEX.GridEX)
        ' The layout file the save should write: GroupID_gridName_formName under GridLayouts
        ' beside the program.
        Dim strFile As String = IO.Path.Combine(Application.StartupPath, "GridLayouts", Zenbevel.ModUtlGlobalFunctions.gObjUserInfo.GroupInfo.GroupID & "_" & grdList.Name & "_" & frmOwner.Name)
        Dim frmSave As New Zenbevel.frmGridTemplateSettings(grdList, frmOwner.Name)
        ' A second dialog, shown only after the save, so its list is built from the saved file.
        Dim frmDelete As New Zenbevel.frmGridTemplateSettings(grdList, frmOwner.Name)
        Try
            frmSave.Show()
            Ctl(Of RadioButton)(frmSave, "optSave").Checked = True
            ConfigurationScreenTests.Click(frmSave, "btnOk_Click")
            ' The file is layout text holding the grid's column caption.
            Assert.Contains("<Caption>Contact</Caption>", IO.File.ReadAllText(strFile))

            frmDelete.Show()
            Ctl(Of RadioButton)(frmDelete, "optDeleteSpecific").Checked = True
            Dim lstLayouts As CheckedListBox = Ctl(Of CheckedListBox)(frmDelete, "lstColumns")
            ' Exactly one saved layout, named "Default".
            Assert.Equal(New Object() {"Default"}, lstLayouts.Items.Cast(Of Object)().ToArray())
            lstLayouts.SetItemChecked(0, True)
            ConfigurationScreenTests.Click(frmDelete, "btnOk_Click")
            Assert.False(IO.File.Exists(strFile))
        Finally
            frmSave.Dispose()
            frmDelete.Dispose()
            frmOwner.Dispose()
            ' File.Delete raises no error for an absent file whose folder exists, so this cleanup
            ' works whether or not the delete succeeded.
            IO.File.Delete(strFile)
        End Try
    End Sub

    ''' <summary>A screen of its own name holding one bound grid, as the grid bar's dialogs receive it.</summary>
    Private Shared Function GridScreen() As Form
        Dim dtRows As New DataTable
        dtRows.Columns.Add("Contact")
        dtRows.Columns.Add("Mobile")
        dtRows.Rows.Add("A", "0300 123 4567")
        Dim grdList As New Janus.Windows.GridEX.GridEX With {.Name = "grdList"}
        Dim frmOwner As New Form With {.Name = Unique("frmGrid")}
        frmOwner.Controls.Add(grdList)
        ' The form is shown before binding. RetrieveStructure then builds the Contact and Mobile
        ' columns from the table, and DoEvents lets the grid finish laying them out.
        frmOwner.Show()
        grdList.DataSource = dtRows
        grdList.RetrieveStructure()
        Application.DoEvents()
        Return frmOwner
    End Function

    Private Shared Sub AddVendor(ByVal strName As String, ByVal strMobile As String)
        ' Vendors are inserted straight into tblDefSuppliers with a unique code; the message
        ' screen finds them by the name filter.
        SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, "INSERT INTO tblDefSuppliers (field_name, field_code, mobile) VALUES (@name, @code, @mobile)", _
            New SqlParameter() {New SqlParameter("@name", strName), New SqlParameter("@code", Unique("V")), New SqlParameter("@mobile", strMobile)})
    End Sub

End Class
