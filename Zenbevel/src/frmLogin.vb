' Prepares the database, configuration and license state before anyone signs in, then
' authenticates the user and opens the main MDI window. The constructor does the start-up work in
' a fixed order. It makes the connection string plain and probes the server, then loads the
' configuration hash table, because every later GetSystemConfigurationValue read depends on it. It
' then runs the encryption passes, sets the language, checks the license for the replication role,
' and applies schema scripts when the database is older than the application. Clicking login runs
' LoginUser, which fills gObjUserInfo, and then NextBlock, which decides by replication role
' whether that user may reach the MDI form. IsReplicationDone and IsPublisher are shared. They
' read global state: the cached database table and the server's database list.
#Region "Imports Statements"

Imports System.Configuration
Imports System.Data.SqlClient
Imports DAL
Imports Utility.Utility

#End Region

''' <summary>
''' Creating this form can end the whole process through End, for an unreachable server, an
''' incompatible version or a declined schema warning, so constructing it is a start-up step rather
''' than a plain dialog.
''' </summary>
Public Class frmLogin

#Region "Constructor"

    ''' <summary>
    ''' Everything sits in one outer Try. An exception not handled inside goes to the final Catch,
    ''' which shows the message and skips every remaining step, including making the form visible.
    ''' </summary>
    Public Sub New()

        Try
            ' This call is required by the Windows Form Designer.
            InitializeComponent()

            'Code region added on 23-March-2011 for replication error found in query analyser 
            Dim strCon As String
            strCon = SQLHelper.CON_STR
            ' A stored string without "Data Source" is treated as encrypted. It is decrypted once
            ' and written back to SQLHelper.CON_STR, so later checks see plain text and never
            ' decrypt it twice.
            If Not strCon.Contains("Data Source") Then
                strCon = SymmetricEncryption.Decrypt(strCon, "f")
                SQLHelper.CON_STR = strCon
            End If

            ' This connection only tests reachability and is disposed in Finally. Only a
            ' SqlException with that exact ErrorCode ends the process; any other SqlException is
            ' swallowed and start-up continues.
            Dim objSqlConnection As New SqlConnection(SQLHelper.CON_STR)
            Try
                objSqlConnection.Open()
            Catch ex As SqlException
                If ex.ErrorCode = -2146232060 Then
                    MessageBox.Show("An error has occurred while establishing connection " & vbCrLf & " with the server", "Zenbevel", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    End 'if Exception found then quit the application
                End If

            Finally
                objSqlConnection.Dispose()
                objSqlConnection = Nothing
            End Try


            'Initialize My appplication HashTable when form is loaded.
            AddSystemConfigurationListToHashTable()
            Try

                ' The pharmacy layout applies when BussinessType matches "Pharmacy" regardless of
                ' case. It swaps the background and moves the fields and buttons. Any error is
                ' ignored, so the default layout stays.
                If GetSystemConfigurationValue("BussinessType").ToUpper = "Pharmacy".ToUpper Then

                    Me.Panel1.BackgroundImage = My.Resources.login_bg_ph
                    Me.lblLoginID.Location = New System.Drawing.Point(15, 178)

                    Me.lblLoginID.ForeColor = Color.Black

                    Me.txtLoginID.Location = New System.Drawing.Point(75, 175)
                    Me.txtLoginID.Width = 100
                    Me.txtLoginID.Height = 27

                    Me.lblPassword.Location = New System.Drawing.Point(15, 210)

                    Me.lblPassword.ForeColor = Color.Black
                    Me.lblPassword.Width = 60
                    Me.txtLoginPassword.Location = New System.Drawing.Point(75, 205)
                    Me.txtLoginPassword.Width = 100
                    Me.txtLoginPassword.Height = 27

                    Me.btnLogin.Location = New System.Drawing.Point(97, 230)
                    Me.btnLogin.ImageKey = "Button_OK.PNG"

                    btnEnd.Location = New System.Drawing.Point(140, 230)
                    btnEnd.ImageKey = "Button_Cancel.PNG"

                    Me.lblVersion.Location = New System.Drawing.Point(200, 240)
                    Me.lblVersion.ForeColor = Color.Brown
                    Me.lblVersion.Font = New Font(Me.lblVersion.Font, FontStyle.Bold)

                End If

            Catch ex As Exception

            End Try

            ' After each encryption pass, a non-blank gLogPath appends four lines to UpdateLog in
            ' the startup folder: a heading, the text, a separator and the server date.
            Dim gLogPath As String = ""
            Dim LogFile As String = "UpdateLog"
            'Start region added to encrypt unencrypted columns in configuration tables
            Try
                ' Failures in either pass are swallowed. The logging sits in Finally, so it runs
                ' whether or not the pass threw.
                ChangeEncryption(gLogPath)
            Catch ex As Exception
            Finally

                If gLogPath.Trim <> "" Then

                    Call UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & LogFile, "Encryption Log: ", "6019")
                    Call UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & LogFile, gLogPath, "6019")
                    Call UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & LogFile, "===============================================================", "6019")
                    Call UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & LogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", "6019")
                End If
            End Try
            'End region
            'Start region added to encrypt unencrypted columns in configuration tables
            Try
                ChangeGLEncryption(gLogPath)
            Catch ex As Exception
            Finally

                If gLogPath.Trim <> "" Then

                    Call UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & LogFile, "Encryption Log: ", "6019")
                    Call UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & LogFile, gLogPath, "6019")
                    Call UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & LogFile, "===============================================================", "6019")
                    Call UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & LogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", "6019")
                End If
            End Try
            'End region
            AddMushroomCommonListToHashTable()
            'Let this function must be written before the following funciton otherwise application can not find the user language 
            SetVariablesBeforeLogin()

            ' The input language set by SetVariablesBeforeLogin is parsed case-insensitively. A
            ' name that is not in EnumLanguagConstants throws into the outer Catch, and the rest
            ' of start-up is skipped.
            SetActiveLanguage([Enum].Parse(GetType(EnumLanguagConstants), gstrInputLanguage, True))

            'Configure the path where the database reside.
            'As its on the same machine therefore servername = machine name
            Dim strCompServerName As String = ConfigurationManager.AppSettings("StrDBServerName")
            ' Missing keys leave these shared mail settings as Nothing.
            SmtpServer = ConfigurationManager.AppSettings("SmtpServer")
            MailSender = ConfigurationManager.AppSettings("MailSender")
            PopPassword = ConfigurationManager.AppSettings("PopPassword")


            'Start test if replication is done  
            Dim BigDbVersion, BigAppVersion, XVersionsDelta() As Double

            ' The license check depends on the role. On a replicated publisher, or on an install
            ' without replication, a failed validation marks the session as trial and shows the
            ' registration dialog modally. A replicated subscriber skips validation and is set to
            ' non-trial.
            If IsReplicationDone() Then
                'Start  if it is Publisher 
                If IsPublisher(ConfigurationManager.AppSettings("StrDBServerName").ToString) Then
                    If (New DAL.RegisterProductDAL).ValidateZenbevelLicense(strCompServerName) = False Then
                        IsTrialVersion = True
                        Dim ObjRegister As New frmRegisterProduct
                        ObjRegister.StartPosition = FormStartPosition.CenterScreen
                        ApplyStyleSheet(ObjRegister, ObjRegister.Name, "Form")
                        ObjRegister.ShowDialog()

                    End If
                Else : IsTrialVersion = False
                End If
                'If it is publisher, he may not need to have Demo serial in system. As subscribers contains these information.

            Else
                If (New DAL.RegisterProductDAL).ValidateZenbevelLicense(strCompServerName) = False Then
                    IsTrialVersion = True
                    Dim ObjRegister As New frmRegisterProduct
                    ObjRegister.StartPosition = FormStartPosition.CenterScreen
                    ApplyStyleSheet(ObjRegister, ObjRegister.Name, "Form")
                    ObjRegister.ShowDialog()
                Else : IsTrialVersion = False
                End If
            End If


            '===================================================================================================
            BigAppVersion = Trim(Application.ProductVersion).Replace(".", "")
            BigDbVersion = Val(GetSystemConfigurationValue("Schema_Version"))

            Try
                ' When the inner exception reads "Version Not Compatible", the form closes and the
                ' process ends. Any other failure leaves XVersionsDelta unassigned for the next
                ' block.
                XVersionsDelta = GetVersionsDelta(BigDbVersion, BigAppVersion)
            Catch ex As Exception
                If ex.InnerException.ToString = "System.Exception: Version Not Compatible" Then
                    ShowErrorMessage(ex.Message)
                    Me.Close()
                    End
                End If
            End Try


            Try
                ' Scripts run only when the delta array has at least two elements. Each element
                ' except the last goes to funVersionUpdate, and the loop stops at the first update
                ' that returns False. For example, {5, 6, 7} runs the updates for 5 and then 6.
                If UBound(XVersionsDelta) > 0 Then
                    System.Windows.Forms.Application.DoEvents()

                    Dim strDBVERSION As String = SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")
                    ' A replicated subscriber never runs the scripts. Exit Try jumps to Finally,
                    ' which still closes the progress bar.
                    If IsReplicationDone And Not (IsPublisher(ConfigurationManager.AppSettings("StrDBServerName").ToString)) Then
                        Exit Try

                    End If

                    'If it is publisher, he may not need to have Demo serial in system. As subscribers contains these information.
                    ShowProgressBar("Please Wait, It may take a few minutes.", Nothing)

                    System.Windows.Forms.Application.DoEvents()
                    Try

                        Dim intScriptCount As Integer
                        For intScriptCount = LBound(XVersionsDelta) To UBound(XVersionsDelta) - 1

                            If Not funVersionUpdate(XVersionsDelta(intScriptCount)) Then Exit For
                            System.Windows.Forms.Application.DoEvents()

                        Next

                    Catch ex As Exception
                        ' "No Maintanance Agreement" gets a fixed message; any other failure shows
                        ' its own text. In either case the remaining scripts are abandoned and
                        ' start-up carries on.
                        If ex.Message = "No Maintanance Agreement" Then
                            ShowErrorMessage("Release Can't be updated,Contact Selrotor for Services Agreement")
                        Else
                            ShowErrorMessage(ex.Message)
                        End If

                    End Try
                    EndProgressBar(Nothing)
                    System.Windows.Forms.Application.DoEvents()

                End If
            Catch ex As Exception

                ShowErrorMessage(ex.Message)

            Finally
                ' Finally closes the progress bar on every path, including the Exit Try and
                ' exception paths.
                EndProgressBar(Me)
                System.Windows.Forms.Application.DoEvents()
            End Try
            ' The configuration is reloaded so that Schema_Version reflects any scripts just
            ' applied.
            AddSystemConfigurationListToHashTable()

            ' If the application is still newer than the schema, the user is asked whether to
            ' continue, and No ends the process.
            BigDbVersion = Val(GetSystemConfigurationValue("Schema_Version"))
            If BigAppVersion > BigDbVersion Then
                If ShowConfirmationMessage(GetMessageString("gMsgSchemaVerError"), MessageBoxDefaultButton.Button2) = DialogResult.No Then End
            End If

            ''========================================================================================================
            'End of Synchronization code.
            ApplyStyleSheet(Me, Me.Name, "Form")
            Me.Visible = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Form Level Methods"

    ''' <summary>
    ''' Returns True only when FindValidUser returns without throwing; it never returns False. On a
    ''' failure it moves focus to the field named by the exception message, then rethrows so the
    ''' caller's Catch shows the text.
    ''' </summary>
    Private Function LoginUser() As Boolean
        '=============================================================================================
        'This function is responsible to set user enterted ID and password in to the gObjUserInfo
        'object.
        '=============================================================================================
        Dim objSecurityUserBLL As DAL.SecurityUserDAL
        Try
            objSecurityUserBLL = New DAL.SecurityUserDAL
            Dim strLoginID As String = txtLoginID.Text
            Dim strLoginPassword As String = txtLoginPassword.Text
            gObjUserInfo = objSecurityUserBLL.FindValidUser(strLoginID, strLoginPassword)
            Return True

        Catch ex As Exception
            If ex.Message = "Login ID not found." Then
                txtLoginID.Focus()
            ElseIf ex.Message = "Invalid Password." Then
                txtLoginPassword.Focus()
            End If
            Throw ex
        Finally
            objSecurityUserBLL = Nothing
        End Try

    End Function

    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Applies to subscriber logins. The configuration, inventory and security menus are disabled.
    ''' The supplier menu is shown only when IsEnblePurchaseAtReplicatedShop converts to True, and a
    ''' blank value counts as False. A value that cannot convert throws into the Catch before the
    ''' supplier and security menus are touched.
    ''' </summary>
    Private Sub DiableHeadOfficeControls(ByVal objForm As MDIParent1)
        '=============================================================================================
        'This function is responsible to disable head office user including license security inventory
        'and configuration 
        '=============================================================================================
        Try

            objForm.mnuConfiguration.Enabled = False
            objForm.mnuInventoryMgmt.Enabled = False

            Dim blnLock As Boolean
            If GetSystemConfigurationValue("IsEnblePurchaseAtReplicatedShop") <> "" Then
                blnLock = GetSystemConfigurationValue("IsEnblePurchaseAtReplicatedShop")
            Else
                blnLock = False
            End If
            If blnLock Then
                objForm.mnuSupplier.Visible = True
            Else
                objForm.mnuSupplier.Visible = False
            End If
            objForm.mnuSecurityToolStrip.Enabled = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' A server counts as a publisher when a database named distribution exists behind CON_STR. On
    ''' an error the message is shown and the function falls through to VB's default return of
    ''' False.
    ''' </summary>
    Public Shared Function IsPublisher(Optional ByVal ServerName As String = ".") As Boolean
        Try
            Dim SqlStr As String = "select name from master..sysdatabases where name='distribution'"
            Dim strDistributionDBName As String
            strDistributionDBName = CType(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, SqlStr, Nothing), String)

            ' A Nothing result also compares equal to "" in VB string comparison, so it also gives
            ' False.
            If strDistributionDBName <> "" Then
                Return True
            Else : Return False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Function

    ''' <summary>
    ''' Depends on gObjMyAppHashTable already holding DBHashTable. The first row's "replication
    ''' status" decides the result, and an empty table or any error returns the default False.
    ''' </summary>
    Public Shared Function IsReplicationDone() As Boolean

        Dim DBHashTable As New DataTable

        Try

            DBHashTable = (CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.DBHashTable.ToString), DataTable))
            If DBHashTable.Rows.Count > 0 Then
                Return CBool(DBHashTable.Rows(0).Item("replication status"))
            End If


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        Finally
            DBHashTable = Nothing

        End Try

    End Function

    ''' <summary>
    ''' One handler serves both buttons, and they are told apart by the sender's name. Login is
    ''' disabled during an attempt and re-enabled in Finally on every path, which also stops KeyDown
    ''' from starting a second attempt in the meantime.
    ''' </summary>
    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLogin.Click, btnEnd.Click
        Dim objLabel As Label = CType(sender, Label)
        Try

            If objLabel.Name = btnLogin.Name Then

                objLabel.Enabled = False

                If LoginUser() Then

                    Me.StatusStrip1.Visible = True
                    'Set some variable values after the user has logged in.
                    SetVariablesAfterLogin()

                    ' The user's own language and right-to-left setting replace the input language
                    ' chosen before login.
                    gstrSystemLanguage = gObjUserInfo.SystemLanguage.ToString
                    SetActiveLanguage([Enum].Parse(GetType(EnumLanguagConstants), gstrSystemLanguage, True))
                    ' IsRightToLeft becomes a string that IIf's condition converts back to
                    ' Boolean, so "True" selects RightToLeft.Yes.
                    gEnumIsRightToLeft = IIf(gObjUserInfo.IsRightToLeft.ToString, RightToLeft.Yes, RightToLeft.No)

                    SetMyImageList()
                    gstrReportPath = Application.StartupPath & "\Reports"

                    System.Windows.Forms.Application.DoEvents()
                    Dim POSVersion As String = SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")
                    ' Only edition "1" checks terminal licenses. The allowed count is decrypted
                    ' from POS_License, or is 1 when that value is blank. A failed check
                    ' downgrades the session to trial but still calls NextBlock, so the user still
                    ' gets in.
                    If POSVersion = "1" Then
                        Dim ObjLicense As New DAL.RegisterNewClientDAL

                        Dim NoOfLicenses As Integer

                        If GetSystemConfigurationValue("POS_License") = "" Then
                            NoOfLicenses = 1
                        Else
                            NoOfLicenses = SymmetricEncryption.Decrypt(GetSystemConfigurationValue("POS_License"), "f")
                        End If
                        Dim blnNoOfPOS As Boolean = ObjLicense.ValidateNoOfLicenses(NoOfLicenses)
                        If blnNoOfPOS = False Then
                            ShowValidationMessage(GetMessageString("gstrMsgTerminalLicense"))
                            IsTrialVersion = True
                            NextBlock()
                            Exit Sub
                        End If

                    End If

                    NextBlock()
                End If

            ElseIf objLabel.Name = btnEnd.Name Then
                End
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            objLabel.Enabled = True

        End Try

    End Sub

    Private Sub frmLogin_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        txtLoginID.Focus()
    End Sub

    Private Sub frmLogin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Enter and Escape act only while the login button is enabled, meaning no attempt is
            ' running. Any error is ignored.
            If e.KeyCode = Keys.Enter And btnLogin.Enabled Then
                Label1_Click(btnLogin, New System.EventArgs())
            ElseIf e.KeyCode = Keys.Escape And btnLogin.Enabled Then
                Label1_Click(btnEnd, New System.EventArgs())
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmLogin_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Try

        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmLogin_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
    End Sub

    Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The icon beside the program (under Mono a relative path with a backslash is not found).
            ' If loading fails, the default icon stays.
            Me.Icon = System.Drawing.Icon.FromHandle(CType(Image.FromFile(IO.Path.Combine(Application.StartupPath, "Images", "Zenbevel2.ico")), Bitmap).GetHicon)
        Catch ex As Exception
        End Try
        ' A decrypted Version of 1 picks the personal text, 2 picks the professional text, and
        ' anything else picks the enterprise text. The four-part assembly version follows it.
        Me.lblVersion.Text = IIf(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = 1, gStrMsgPersonalEdition, IIf(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = 2, gStrMsgProfessionalEdition, gStrMsgEnterPriseEdition)) & " " & My.Application.Info.Version.ToString(4)

        If GetSystemConfigurationValue("BussinessType").ToUpper = "Pharmacy".ToUpper Then
            Me.lblVersion.Font = New System.Drawing.Font(Me.lblVersion.Font.FontFamily, 7, FontStyle.Regular, GraphicsUnit.Point)
        Else
            Me.lblVersion.Font = New System.Drawing.Font(Me.lblVersion.Font.FontFamily, 15, FontStyle.Bold, GraphicsUnit.Point)
        End If
        ' Trial sessions get the demo credentials filled in.
        If IsTrialVersion Then
            Me.txtLoginID.Text = "demo"
            Me.txtLoginPassword.Text = "demo"
        End If
    End Sub

    ''' <summary>
    ''' Builds the MDI form and decides whether this user may open it. A subscriber gets restricted
    ''' menus and is refused without a shop name. On a publisher, a user whose shop is flagged as
    ''' replicated is refused. A refusal drops the form and returns with login still showing.
    ''' </summary>
    Private Sub NextBlock()
        Dim MDIForm As MDIParent1 = New MDIParent1

        'Call the fucntion to get the current computer 
        AddComputerListToHashTable()
        MDIForm.SetMenusAsPerVersion()
        ApplyStyleSheet(MDIForm, CType(1, String), "Form")

        If IsReplicationDone() Then
            If Not IsPublisher(ConfigurationManager.AppSettings("StrDBServerName").ToString) Then
                DiableHeadOfficeControls(MDIForm)
                If gObjUserInfo.ShopInfo.ShopName = "" Then
                    ShowErrorMessage(GetMessageString("gMsgHOUserValiadtion"))
                    txtLoginID.Focus()
                    MDIForm = Nothing
                    Exit Sub
                Else
                    ' On a subscriber, gblnIsReplicatedShop mirrors the replication menu's enabled
                    ' state at this point.
                    If MDIForm.mnuReplication.Enabled = True Then
                        gblnIsReplicatedShop = True
                    Else
                        gblnIsReplicatedShop = False
                    End If
                End If

            Else
                gblnISPublisher = True
                Dim dr As SqlDataReader
                Dim _strsql As String
                _strsql = "select IsReplecatedShop from tblDefShops where shop_id = @ShopID"
                ' This parameterized lookup finds the user's shop. When no row comes back,
                ' gblnIsReplicatedShop keeps whatever value it had before.
                dr = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, _strsql, New SqlParameter() {New SqlParameter("@ShopID", gObjUserInfo.ShopInfo.ShopID)})
                If dr.HasRows Then
                    dr.Read()
                    gblnIsReplicatedShop = dr("IsReplecatedShop")
                    If gblnIsReplicatedShop = True Then
                        ShowErrorMessage(GetMessageString("gMsgReplUserValidation"))
                        txtLoginID.Focus()
                        dr.Close()
                        dr = Nothing

                        MDIForm = Nothing
                        Exit Sub
                    End If
                End If
                dr.Close()
                dr = Nothing
                MDIForm.mnuReplication.Enabled = False
            End If
        Else
            MDIForm.mnuReplication.Enabled = False
        End If

        ' Reached only when the user is accepted. The hash table is filled, the MDI form is shown,
        ' the credentials are cleared and the login form is hidden rather than closed.
        FillApplicationHashTable()
        'After login is successful then hide the user control.
        MDIForm.Show()
        txtLoginID.Text = ""
        txtLoginPassword.Text = ""
        Me.StatusStrip1.Visible = False
        Me.Visible = False
        Try
            ' If Autoalert.exe exists but has no config file, it gets a copy of the main config.
            ' It is then started minimized without waiting. Any failure here is ignored, because
            ' login has already succeeded.
            If System.IO.File.Exists(Application.StartupPath & "\Autoalert.exe") Then
                If Not System.IO.File.Exists(Application.StartupPath & "\Autoalert.exe.config") Then
                    System.IO.File.Copy(Application.StartupPath & "\Zenbevel.exe.config", Application.StartupPath & "\Autoalert.exe.config")
                End If
                Dim strPath As String
                ' Joined with the system's separator: under Mono a backslash in the started path leaves
                ' Autoalert with the wrong folder, where it can't find its DAL.
                strPath = System.IO.Path.Combine(Application.StartupPath, "Autoalert.exe")
                Dim st As Double
                st = Shell(strPath, AppWinStyle.MinimizedFocus, False, -1)
            End If
        Catch ex As Exception

        End Try

    End Sub

#End Region

End Class
