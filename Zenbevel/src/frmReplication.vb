' Lets an operator connect to a SQL Server instance and run one merge replication pass from a
' Windows form. Loading fills the server, database, publisher and publication boxes from app
' settings, a configuration table and the current shop, and prepares the sa password. Connect
' test-opens a connection built from config, with the typed server name and credentials put in its
' place, then starts a stopwatch driven by Timer1; only then is the replication frame enabled.
' Starting replication drives the merge control on the UI thread while its status callback updates
' the progress bar and status line.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports SQLMERGXLib
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Configuration
Imports DAL


Public Class frmReplication
    Private oSQLClient As Server
    ''' <summary>
    ''' Declared WithEvents but wired by AddHandler in cmdStartReplication_Click; a new instance is
    ''' created for each run.
    ''' </summary>
    Private WithEvents SQLMerge As SQLMERGXLib.SQLMerge
    Private bConnected As Boolean
    Private Reset As Boolean
    Private IsReplactionStarted As Boolean
    Private Const SQLUSERID As String = "sa"
    Private SQLPASSWORD As String
    ''' <summary>
    ''' Base time for the stopwatch; Timer1_Tick shows the time elapsed since this moment.
    ''' </summary>
    Dim startTime As DateTime

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
        ' cmdStartReplication_Click has no Handles clause, so this is its only wiring; adding a
        ' Handles clause as well would run replication twice per click.
        AddHandler cmdStartReplication.Click, AddressOf cmdStartReplication_Click
    End Sub

    Private Sub cmdConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConnect.Click
        Try
            ' The button caption is the connect/disconnect state: "Connect" tries a connection,
            ' and "Disconnect" only resets the form.
            If cmdConnect.Text = "Connect" Then
                cmdConnect.Enabled = False
                SetMsg(GetMessageString("gMsgConnectToServer") & " '" & txtServerName.Text & "'")
                Dim strSQLServerName As String = txtServerName.Text
                Me.Cursor = Cursors.WaitCursor
                ' ConnectToServer catches its own errors and returns False, so a failed attempt
                ' leaves the caption as "Connect" and re-enables the button below.
                bConnected = ConnectToServer(strSQLServerName, SQLUSERID, SQLPASSWORD)
                If bConnected = True Then
                    lblConnect.ForeColor = Color.Green
                    lblStopWatch.ForeColor = Color.Green
                    lblConnect.Text = "Connected"

                    Timer1.Enabled = True
                    ' When Reset is set, the flag is cleared and the stopwatch stays stopped;
                    ' otherwise timing restarts from now.
                    If Reset = True Then
                        Reset = False
                        Timer1.Stop()
                    Else
                        startTime = Date.Now
                        Timer1.Start()
                    End If
                    FrameReplication.Enabled = True
                    SetMsg("Done")
                    cmdConnect.Text = "Disconnect"
                End If
                cmdConnect.Enabled = True
                Me.Cursor = Cursors.Default
            ElseIf cmdConnect.Text = "Disconnect" Then
                ' Only the UI and stopwatch go back to the disconnected state; oSQLClient is not
                ' touched here.
                If bConnected = True Then
                    'Stop The Stop watch
                    Reset = False
                    Timer1.Stop()
                    Timer1.Enabled = False

                    lblConnect.ForeColor = Color.Red
                    lblStopWatch.ForeColor = Color.Red
                    lblConnect.Text = "Not Connected"

                    cmdConnect.Enabled = True
                    cmdConnect.Text = "Connect"
                    FrameReplication.Enabled = False
                End If
            End If
        Catch Ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(Ex.Message, MsgBoxStyle.Critical, "Error")
            SetMsg(GetMessageString("gMsgTransFailed"))
        End Try
    End Sub
    '----------------------------------------
    Private Function ConnectToServer(ByVal strServerName As String, ByVal strUserName As String, ByVal strpassword As String, Optional ByVal blnWindowsAuth As Boolean = False) As Boolean
        Dim cn As SqlConnection
        Dim sClientConString As String
        Try
            ' The connection is built from the parameters, with the database taken from app
            ' settings. It is opened once, so True means the server could be reached.
            sClientConString = GetClientConnectionString()
            Dim csb As New SqlConnectionStringBuilder(sClientConString)
            ' The data source and credentials from config are replaced, so only the other
            ' settings, such as the catalog, come from GetClientConnectionString.
            csb.DataSource = strServerName
            If blnWindowsAuth Then
                csb.IntegratedSecurity = True
            Else
                csb.UserID = strUserName
                csb.Password = strpassword
            End If
            cn = New SqlConnection(csb.ConnectionString)
            cn.Open()
            cn.Close()
            ' The SMO Server is kept in oSQLClient and wraps the connection that was just opened
            ' and closed.
            oSQLClient = New Server(New ServerConnection(cn))
        Catch Ex As Exception
            ConnectToServer = False
            MsgBox(Ex.Message, MsgBoxStyle.Critical, "Error")
            Exit Function
        End Try
        Return True
    End Function
    '----------------------------------------
    Private Function GetClientConnectionString() As String
        ' A missing key makes Item return Nothing, and ToString then throws; no Try guards this
        ' method.
        Dim strUserName As String = ConfigurationManager.AppSettings.Item("StrUserName").ToString()
        Dim strPassword As String = ConfigurationManager.AppSettings.Item("StrPassword").ToString()
        Dim strDBServerName As String = ConfigurationManager.AppSettings.Item("StrDBServerName").ToString()
        Dim strDBName As String = ConfigurationManager.AppSettings.Item("strDBName").ToString()
        Dim sClientConString As String

        ' A stored user name is decrypted unless it contains "sa", so a plain "sa" is used as it
        ' stands. The password just below follows the same rule with its own marker text.
        If Not strUserName.Contains(SQLUSERID) Then
            strUserName = Utility.Utility.SymmetricEncryption.Decrypt(strUserName, "f")
        End If

        If Not strPassword.Contains("selrotor") Then
            strPassword = Utility.Utility.SymmetricEncryption.Decrypt(strPassword, "f")
        End If

        sClientConString = "Data Source=" & strDBServerName & _
                  ";Initial Catalog=" & strDBName & ";Persist Security Info=True" & ";User ID=" & strUserName & ";Password=" & strPassword & ""
        GetClientConnectionString = sClientConString
    End Function

    Private Sub frmReplication_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtServerName.Text = ConfigurationManager.AppSettings.Item("StrDBServerName").ToString()
        txtDatabaseName.Text = ConfigurationManager.AppSettings.Item("StrDBName").ToString()
        ' GetPublisherName returns Nothing when there is no row or the query fails, which leaves
        ' the box empty and makes a replication attempt show a validation message.
        txtPublisher.Text = GetPublisherName()
        txtPublicationName.Text = gObjUserInfo.ShopInfo.ShopName
        ' Held for the Connect button, which always signs in as SQLUSERID with this password.
        SQLPASSWORD = ConfigurationManager.AppSettings.Item("StrPassword").ToString()

        If Not SQLPASSWORD.Contains("selrotor") Then
            SQLPASSWORD = Utility.Utility.SymmetricEncryption.Decrypt(SQLPASSWORD, "f")
        End If

        lblServer.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Bold, GraphicsUnit.Point)
        lblConnect.Font = New Font("Microsoft Sans Serif", 18, FontStyle.Bold, GraphicsUnit.Point)
        lblStopWatch.Font = New Font("Microsoft Sans Serif", 18, FontStyle.Bold, GraphicsUnit.Point)
        cmdStartReplication.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Bold, GraphicsUnit.Point)
        lblStatus.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Bold, GraphicsUnit.Point)


    End Sub

    Private Function GetPublisherName() As String
        Try
            Dim sqlStr As String = "SELECT config_value From tblRCMSConfiguration WHERE (config_name = 'PublisherName')"
            ' Only the first row is read; returning inside the Using still disposes the reader.
            Using dbReader As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sqlStr, Nothing)
                If dbReader.HasRows Then
                    dbReader.Read()
                    Return dbReader.Item("config_value").ToString().Trim()
                End If
            End Using
        Catch ex As Exception
            Call ShowErrorMessage(ex.Message)
        End Try
        Return Nothing
    End Function


    '--------------------------------------------------
    Private Sub SetMsg(ByVal Msg As String)
        lblStatus.Text = "Status : " & Msg
        ' Refresh repaints at once, so the message shows even while the UI thread is busy with
        ' long work.
        lblStatus.Refresh()
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim timeDifference As TimeSpan
        Dim currentTime As DateTime = Date.Now
        timeDifference = currentTime.Subtract(startTime)

        ' For example, 1 h 2 min 3.045 s shows as "01:02:03.045". Only the Hours component is
        ' used, so whole days are dropped.
        lblStopWatch.Text = Format(timeDifference.Hours, "00") & ":" & _
                 Format(timeDifference.Minutes, "00") & ":" & _
                 Format(timeDifference.Seconds, "00") & "." & _
                 Format(timeDifference.Milliseconds, "000")
    End Sub


    Private Function SQLMerge_Status(ByVal message As String, ByVal percent As Integer) As STATUS_RETURN_CODE
        'Show progress
        ProgressBar.Value = percent
        SetMsg(message)
        ' Run blocks the UI thread, so this is what lets the form repaint between status reports.
        ' It can also process clicks, which is why the buttons are disabled before the run starts.
        Application.DoEvents()
        Return 0
    End Function

    ''' <summary>
    ''' Runs the merge agent once for this database's subscription: Initialize, Run and Terminate,
    ''' with each step of the agent shown through SQLMerge_Status. Publisher and publication must
    ''' both be filled, as on the data synchronization screen.
    ''' </summary>
    Private Sub cmdStartReplication_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Only the publisher text is trimmed here; a publication name made of spaces alone
            ' still passes.
            If Trim(txtPublisher.Text) <> "" And txtPublicationName.Text <> "" Then
                IsReplactionStarted = True
                ProgressBar.Value = 0
                ProgressBar.Visible = True
                SetMsg(GetMessageString("gMsgStartMergReplInfo"))
                cmdStartReplication.Enabled = False
                cmdConnect.Enabled = False

                ' A new agent object is made for each run and the handler is attached before
                ' Initialize, so status from every step reaches the form.
                SQLMerge = New SQLMerge()
                AddHandler SQLMerge.Status, AddressOf SQLMerge_Status
                SQLMerge.Initialize()
                SQLMerge.Run()
                SQLMerge.Terminate()

                IsReplactionStarted = False
                cmdStartReplication.Enabled = True
                cmdConnect.Enabled = True
                ProgressBar.Value = 0
                ProgressBar.Visible = False
                MsgBox(GetMessageString("gMsgReplicationCompConfirm"), MsgBoxStyle.Information)
            Else
                If txtPublisher.Text = "" And txtPublicationName.Text = "" Then
                    SetMsg(GetMessageString("gMsgPublisherAndPublicationValidation"))
                ElseIf txtPublisher.Text = "" Then
                    SetMsg(GetMessageString("gMsgPublisherNameValidation"))
                ElseIf txtPublicationName.Text = "" Then
                    SetMsg(GetMessageString("gMsgPublicationNameNotFound"))
                End If
            End If
        Catch ex As Exception
            ' This undoes what the start of the run did, so the form can be used again after a
            ' failed run.
            IsReplactionStarted = False
            SetMsg(ex.Message & " - " & GetMessageString("gMsgSQLRepFailureConfirm"))
            ProgressBar.Value = 0
            ProgressBar.Visible = False
            cmdStartReplication.Enabled = True
            cmdConnect.Enabled = True
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
End Class
