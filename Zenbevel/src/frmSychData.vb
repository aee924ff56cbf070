' Drives a form that connects to the configured database server and then runs a queued data
' exchange between this shop and a head-office server that it reaches as a linked server. Load
' fills the server, database, publisher and publication boxes from app settings and a
' configuration table. Connect builds the server object, starts a stopwatch timer and enables the
' replication frame, and Disconnect disables that frame again. Start Replication tests the linked
' server, then calls send and receive stored procedures in a fixed order, each one only if the
' previous call returned a non-null first cell. Status text goes through SetMsg so it repaints
' while the UI thread is busy.
Imports System.Data.SqlClient
Imports Utility
Imports SQLMERGXLib
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Configuration
Imports DAL

Public Class frmSychData

    ''' <summary>
    ''' Server object built by ConnectToServer over the DAL connection string; it is replaced on
    ''' each successful connect.
    ''' </summary>
    Private oSQLClient As Server
    ''' <summary>
    ''' Set by the connect branch; the Disconnect branch resets the display only when it is True.
    ''' </summary>
    Private bConnected As Boolean
    Private Reset As Boolean
    Private IsReplactionStarted As Boolean

    Private Const SQLUSERID As String = "sa"
    ''' <summary>
    ''' Filled in Load from app settings, decrypted unless it already holds a plain-text marker,
    ''' then passed to ConnectToServer.
    ''' </summary>
    Private SQLPASSWORD As String


    'Connect/Disconnect to a given server
    Private Sub cmdConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConnect.Click

        Try

            ' The button caption doubles as the connection state, "Connect" when disconnected and
            ' "Disconnect" when connected, so both branches must keep setting it.
            If cmdConnect.Text = "Connect" Then

                'Set the disabled state to the disconnect button
                cmdConnect.Enabled = False

                SetMsg(GetMessageString("gMsgConnectToServer") & " '" & txtServerName.Text & "'")

                'Get the given serverName
                Dim strServerName As String = txtServerName.Text

                Me.Cursor = Cursors.WaitCursor

                'call ConnectToServer method to establish a connection
                bConnected = ConnectToServer(strServerName, SQLUSERID, SQLPASSWORD)

                'Change the connect button text to disconnect and enable it
                If bConnected Then

                    lblConnect.ForeColor = Color.Green
                    lblStopWatch.ForeColor = Color.Green
                    lblConnect.Text = "Connected"

                    Timer1.Enabled = True

                    ' When Reset is set, the flag is cleared and the stopwatch stays stopped;
                    ' otherwise startTime is taken now, so Timer1_Tick shows the time since this
                    ' connect.
                    If Reset Then
                        Reset = False
                        Timer1.Stop()
                    Else
                        startTime = DateTime.Now
                        Timer1.Start()
                    End If

                    ' Replication can be started only while this frame is enabled, that is, while
                    ' connected.
                    FrameReplication.Enabled = True
                    SetMsg("Done")
                    cmdConnect.Text = "Disconnect"

                End If

                cmdConnect.Enabled = True

                Me.Cursor = Cursors.Default

            ElseIf cmdConnect.Text = "Disconnect" Then

                ' Disconnect resets only the labels, timer and replication frame; oSQLClient keeps
                ' the object from the last connect.
                If bConnected Then

                    'Disconnect from the server and set the connect button's text to "Connect"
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

        Catch ex As Exception
            ' Restores the cursor here because an exception skips the normal reset in the connect
            ' branch.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            SetMsg(GetMessageString("gMsgTransFailed"))
        End Try


    End Sub

    'This method simulates a connection to a server passing in the server name
    Private Function ConnectToServer(ByVal strServerName As String, ByVal strUserName As String, ByVal strpassword As String, Optional ByVal blnWindowsAuth As Boolean = False) As Boolean

        Try
            ' The result is True whenever constructing these objects does not throw; any exception
            ' is shown in a message box and gives False.
            Dim oDBConn As New SqlClient.SqlConnection(DAL.SQLHelper.CON_STR)
            oSQLClient = New Server(New ServerConnection(oDBConn))


        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Return False

        End Try

        Return True

    End Function


    Private Function GetClientConnectionString() As String
        Dim Constr As String
        Dim Uid As String = ConfigurationManager.AppSettings("StrUserName").ToString
        Dim Pwd As String = ConfigurationManager.AppSettings("StrPassword").ToString
        Dim Server As String = ConfigurationManager.AppSettings("StrDBServerName").ToString
        Dim DBName As String = ConfigurationManager.AppSettings("strDBName").ToString

        'decrypt username and password key
        If Not Uid.Contains(SQLUSERID) Then
            Uid = Utility.Utility.SymmetricEncryption.Decrypt(Uid, "f")
        End If
        If Not Pwd.Contains("selrotor") Then
            Pwd = Utility.Utility.SymmetricEncryption.Decrypt(Pwd, "f")
        End If

        Constr = "Data Source=" + Server + ";Initial Catalog=" + DBName + ";Persist Security Info=True;User ID=" + Uid + ";Password=" + Pwd + ""
        Return Constr
    End Function

    Private Sub frmSychData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' All four boxes must be filled here, because Start Replication refuses to run while the
        ' publisher or publication box is empty.
        txtServerName.Text = ConfigurationManager.AppSettings("StrDBServerName").ToString
        txtDatabaseName.Text = ConfigurationManager.AppSettings("StrDBName").ToString
        txtPublisher.Text = GetPublisherName()
        txtPublicationName.Text = gObjUserInfo.ShopInfo.ShopName
        SQLPASSWORD = ConfigurationManager.AppSettings("StrPassword").ToString
        ' A stored value that already contains the marker is treated as plain text; any other
        ' value is decrypted.
        If Not SQLPASSWORD.Contains("selrotor") Then
            SQLPASSWORD = Utility.Utility.SymmetricEncryption.Decrypt(SQLPASSWORD, "f")
        End If

        'Set the font to all control in all group
        lblServer.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Bold, GraphicsUnit.Point)
        lblConnect.Font = New Font("Microsoft Sans Serif", 18.0!, FontStyle.Bold, GraphicsUnit.Point)
        lblStopWatch.Font = New Font("Microsoft Sans Serif", 18.0!, FontStyle.Bold, GraphicsUnit.Point)
        cmdStartReplication.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Bold, GraphicsUnit.Point)
        lblStatus.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Bold, GraphicsUnit.Point)
    End Sub

    Private Function GetPublisherName() As String
        Dim reader As SqlDataReader
        Dim strQuery As String = "SELECT config_value From tblRCMSConfiguration WHERE (config_name = 'PublisherName')"
        Try
            ' Only the first matching row is read. With no row, or after an error, the function
            ' returns Nothing, which the TextBox shows as empty, so Start Replication takes its
            ' validation branch.
            reader = SqlHelper.ExecuteReader(SqlHelper.CON_STR, CommandType.Text, strQuery, Nothing)
            If reader.HasRows Then
                reader.Read()
                GetPublisherName = reader.Item("config_value").ToString.Trim
            End If
            reader.Close()
            reader = Nothing
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    Private Sub SetMsg(ByVal Msg As String)
        lblStatus.Text = "Status : " + Msg
        ' Refresh repaints at once, since the replication steps block the UI thread and the label
        ' would otherwise not update until they finish.
        lblStatus.Refresh()
    End Sub

    Private startTime As DateTime
    ''' <summary>
    ''' Shows the time since startTime as hh:mm:ss.fff; for example, 1 h 2 min 3.045 s gives
    ''' "01:02:03.045". Only the Hours component is used, so whole days are not shown.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim nowTime As DateTime = DateTime.Now
        Dim span As TimeSpan = nowTime.Subtract(startTime)
        lblStopWatch.Text = Format(span.Hours, "00") & ":" & Format(span.Minutes, "00") & ":" & Format(span.Seconds, "00") & "." & Format(span.Milliseconds, "000")
    End Sub

    Private Sub cmdStartReplication_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStartReplication.Click

        Try
            'validate publisher and publication name
            If Trim(txtPublisher.Text) <> "" And txtPublicationName.Text <> "" Then
                'start replication
                Dim m_strIsHOConnected As String = "True"
                Dim m_oDataRow As DataRow
                Dim m_strSql As String
                ' sp_testlinkedserver gives 0 when the linked server answers. If it fails, the
                ' T-SQL catch selects @ret, which is still NULL, so the row below holds DBNull and
                ' the run switches to local-only processing.
                m_strSql = " declare @ret int  begin try  exec @ret = sp_testlinkedserver N'" + txtPublisher.Text.Replace("'", "''") + "'  select @ret end try begin catch       select @ret  end catch "
                Dim oDALReports As New DAL.DALReports
                m_oDataRow = oDALReports.ReturnDataRow(m_strSql, Nothing)
                If IsDBNull(m_oDataRow(0)) OrElse m_oDataRow(0) <> 0 Then

                    ShowInformationMessage("Head office is not connected with your location,only local processing will be done")
                    m_strIsHOConnected = "False"
                End If
                ' Both buttons stay disabled until the run ends or fails, so a run cannot be
                ' restarted or the connection dropped midway.
                ProgressBar.Value = 0
                ProgressBar.Visible = True
                SetMsg(GetMessageString("gMsgStartMergReplInfo"))
                cmdStartReplication.Enabled = False
                cmdConnect.Enabled = False
                Dim m_ShopInfo As DataRow
                Dim objDAL As New DAL.DALReports()
                ' Takes the shop of the security user whose shop_id is non-zero; column 0 is the
                ' id, placed in the SQL unquoted, and column 1 is the name, placed as a quoted
                ' literal.
                m_ShopInfo = objDAL.ReturnDataRow("SELECT shop_id, shop_name FROM tblDefShops WHERE  Shop_id=(select Shop_ID from tblsecurityuser where isnull(shop_id,0)<>0)", Nothing)
                Dim maxRecord As Integer = 5000
                Try
                    ' Val gives 0 for text that does not start with a number, so "abc" yields a
                    ' limit of 0. Only a thrown error, such as CInt overflowing on a value like
                    ' 1e10, falls back to 5000.
                    maxRecord = CInt(Val(Utility.Utility.GetSystemConfigurationValue("Total Send Record Per Queue")))
                Catch ex As Exception
                    maxRecord = 5000
                End Try
                If m_strIsHOConnected = "True" Then
                    ' Calls the head-office procedure through a four-part linked-server name.
                    ' Brackets are escaped by doubling ] and string literals by doubling single
                    ' quotes.
                    m_strSql = " exec [" & txtPublisher.Text.Replace("]", "]]") & "].[" & txtDatabaseName.Text.Replace("]", "]]") & "].dbo.SP_SendQueue_FromHO " & m_ShopInfo(0) & " ,'" & m_ShopInfo(1).ToString.Replace("'", "''") & "', '" & txtPublisher.Text.Replace("'", "''") & "', " & maxRecord
                    Dim oDT As DataTable
                    oDT = (New DAL.DALReports).GetDataTable(m_strSql, Nothing, CommandType.Text)
                    ' Each later step runs only if the previous call's first cell is not null. An
                    ' empty result makes Rows(0) throw, which ends the chain in the outer catch.
                    If IsDBNull(oDT.Rows(0)(0)) = False Then
                        ' Each 15-second pause blocks the UI thread, so a full head-office run
                        ' waits at least 45 seconds in total.
                        Call Threading.Thread.Sleep(15000)
                        m_strSql = " exec sp_ReceiveQueue_AtShop N'" & txtPublisher.Text.Replace("'", "''") & "','" & m_strIsHOConnected & "' "
                        Dim objDALReport As New DALReports()
                        oDT = objDALReport.GetDataTable(m_strSql)
                        If IsDBNull(oDT.Rows(0)(0)) = False Then
                            Call Threading.Thread.Sleep(15000)
                            m_strSql = " exec SP_SendQueue_FromShop " & m_ShopInfo(0) & " ,'" & m_ShopInfo(1).ToString.Replace("'", "''") & "', '" & txtPublisher.Text.Replace("'", "''") & "', " & maxRecord
                            Dim objDALReports1 As New DALReports()
                            oDT = objDALReports1.GetDataTable(m_strSql)
                            If IsDBNull(oDT.Rows(0)(0)) = False Then
                                Call Threading.Thread.Sleep(15000)

                                ' Last step of the connected order: head office sends, the shop
                                ' receives, the shop sends, and head office receives.
                                m_strSql = " exec [" & txtPublisher.Text.Replace("]", "]]") & "].[" & txtDatabaseName.Text.Replace("]", "]]") & "].dbo.SP_ReceiveQueue_AtHO " & m_ShopInfo(0) & " ,'" & m_ShopInfo(1).ToString.Replace("'", "''") & "','" & m_strIsHOConnected & "' "
                                Dim objDALReports2 As New DALReports()
                                oDT = objDALReports2.GetDataTable(m_strSql)
                            End If
                        End If
                    End If
                Else
                    ' Without head office, only the shop-side receive and send run, with "False"
                    ' passed as the connected flag.
                    m_strSql = " exec sp_ReceiveQueue_AtShop N'" & txtPublisher.Text.Replace("'", "''") & "','" & m_strIsHOConnected & "' "
                    Dim objDALRep2 As New DALReports()
                    Dim oDT As DataTable = objDALRep2.GetDataTable(m_strSql)
                    If IsDBNull(oDT.Rows(0)(0)) = False Then
                        Call Threading.Thread.Sleep(15000)
                        m_strSql = " exec SP_SendQueue_FromShop " & m_ShopInfo(0) & " ,'" & m_ShopInfo(1).ToString.Replace("'", "''") & "', '" & txtPublisher.Text.Replace("'", "''") & "', " & maxRecord
                        Dim objDALRep3 As New DALReports()
                        oDT = objDALRep3.GetDataTable(m_strSql)
                        If IsDBNull(oDT.Rows(0)(0)) = False Then
                        End If
                    End If
                End If

                ' Restores the controls that were disabled at the start of the run.
                cmdStartReplication.Enabled = True
                cmdConnect.Enabled = True
                ProgressBar.Value = 0
                ProgressBar.Visible = False
                MsgBox(GetMessageString("gMsgReplicationCompConfirm"), MsgBoxStyle.Information)

            Else
                'find out whether both publisher and publications are null
                If txtPublisher.Text = "" And txtPublicationName.Text = "" Then
                    SetMsg(GetMessageString("gMsgPublisherAndPublicationValidation"))

                    'find out whether only publisher name is null
                ElseIf txtPublisher.Text = "" Then
                    SetMsg(GetMessageString("gMsgPublisherNameValidation"))

                    'find out whether only publication name is null
                ElseIf txtPublicationName.Text = "" Then
                    SetMsg(GetMessageString("gMsgPublicationNameNotFound"))

                End If
            End If

        Catch SQLEx As Exception
            ' Any failure in the run, including a missing result row, shows its message in the
            ' status line and re-enables both buttons so the user can retry.
            SetMsg(SQLEx.Message & " - " & GetMessageString("gMsgSQLRepFailureConfirm"))
            ProgressBar.Value = 0
            ProgressBar.Visible = False
            cmdStartReplication.Enabled = True
            cmdConnect.Enabled = True
        End Try

    End Sub

    Private Function SQLMerge_Status(ByVal message As String, ByVal percent As Integer) As STATUS_RETURN_CODE
        ProgressBar.Value = percent
        SetMsg(message)
        System.Windows.Forms.Application.DoEvents()
        Return CType(0, STATUS_RETURN_CODE)
    End Function

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

End Class
