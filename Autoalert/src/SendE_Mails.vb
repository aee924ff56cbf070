' Runs as a tray-resident Windows Forms window that drives two jobs through data-access objects:
' sending queued alert messages and generating report alerts into a temp folder under the startup
' path. Load sets up the event log, starts the report-generation timer only when reports are not
' yet generated, and prunes temp files whose base name has no matching alert message id. The send
' timer and the send button share one path that stops the send timer and disables the button
' before calling SendLogMessages, then restores both, so sends cannot overlap. Each outcome is
' shown as a balloon tip and prepended to an in-memory activity log that a menu item displays.
Imports System.IO
Imports System.Text
Imports DAL

Public Class SendE_Mails
    Dim Alrtdal As ReportAlertsDal = New ReportAlertsDal
    Dim GenReport As GenerateReportAlertsDal = New GenerateReportAlertsDal

    ''' <summary>
    ''' Newest-first text written only by ShowBalloonMessage and read only when the activity log
    ''' window is built.
    ''' </summary>
    Dim ActivityLog As StringBuilder = New StringBuilder

    ''' <summary>
    ''' Closing by the user only hides the form and cancels, so the process stays alive in the tray;
    ''' only the Exit menu item or a system shutdown or logoff ends it.
    ''' </summary>
    Private Sub SendE_Mails_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        Me.WindowState = FormWindowState.Minimized
        Me.Visible = False
        e.Cancel = True

    End Sub

    ''' <summary>
    ''' Decryption happens here, before Load, so the DAL calls made in Load already see a usable
    ''' connection string; the "Data Source" check keeps an already plain string from being
    ''' decrypted a second time.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.WindowState = FormWindowState.Minimized
        ' CON_STR as Form1 writes it (and Zenbevel's login copies it here) is encrypted; decrypted
        ' once as Zenbevel's login does, so the DAL connects.
        If Not DAL.SQLHelper.CON_STR.Contains("Data Source") Then DAL.SQLHelper.CON_STR = Utility.Utility.SymmetricEncryption.Decrypt(DAL.SQLHelper.CON_STR, "f")


    End Sub

    Private Sub SendE_Mails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Visible = False


        Try
            Me.WindowState = FormWindowState.Minimized
            Me.Visible = False

            ' A failure here, such as lacking rights to create the source, jumps to the outer
            ' Catch and skips both the timer start and the temp cleanup below.
            If Not EventLog.SourceExists("CandelSendMessagesLog") Then
                EventLog.CreateEventSource("CandelSendMessagesLog", "ZenbevelLog")
            End If
            EventLog1.Source = "CandelSendMessagesLog"
            EventLog1.Log = "ZenbevelLog"

            ' When reports are already generated, the report timer stays off and only the send
            ' timer can run.
            If Not Alrtdal.IsReportsGenerated Then
                TimerGenerateReports.Enabled = True
            End If

            Try

                ' GetFiles throws when the temp folder does not exist; the inner Catch swallows
                ' that and Load simply ends.
                Dim files() As String = Directory.GetFiles(Application.StartupPath & "\temp")
                If files.Length > 0 Then

                    Dim DCAlertMessages As DataTable = New DALReports().GetDataTable("select * from tblAlertMessages", Nothing, CommandType.Text)
                    ' With no alert messages left, every temp file is orphaned, so the whole
                    ' folder is removed recursively and any error is ignored.
                    If DCAlertMessages.Rows.Count = 0 Then

                        Try
                            Directory.Delete(Application.StartupPath & "\temp", True)
                        Catch ex As Exception

                        End Try
                    Else

                        ' Marking the first column as primary key is what lets Rows.Find look rows
                        ' up by id; without a key Find throws.
                        DCAlertMessages.Constraints.Add(New UniqueConstraint("id", DCAlertMessages.Columns(0), True))

                        For Each filePath As String In files
                            Try

                                Dim arr() As String = filePath.Split("\")
                                ' For a path ending in "42.pdf" the last segment is split at the
                                ' first dot and "42" is looked up; with no such id the file is
                                ' deleted.
                                If DCAlertMessages.Rows.Find((arr(arr.Length - 1)).Split(".")(0)) Is Nothing Then
                                    File.Delete(Application.StartupPath & "\temp\" & arr(arr.Length - 1))

                                End If


                            Catch ex As Exception

                            End Try
                        Next


                    End If
                End If

            Catch ex As Exception

            End Try


        Catch ex As Exception

            ShowBalloonMessage(ex.Message, System.Windows.Forms.ToolTipIcon.Error)

        End Try

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Stopping the timer first keeps a tick from starting a second send while this one runs.
        timerSendMessages.Enabled = False
        timerSendMessages.Stop()

        Button1.Enabled = False

        Dim list As List(Of String) = New List(Of String)


        Try
            ' SendLogMessages fills the list: item 0 is shown as info text and, when two items
            ' come back, item 1 is error text. A False result shows and logs nothing.
            If Alrtdal.SendLogMessages(list, "") Then
                EventLog1.WriteEntry("Messages sent successfully")

                ' An empty list makes list(0) throw; this Catch swallows it so the send still
                ' counts as logged.
                Try
                    If (list(0)).Length > 0 Then
                        ShowBalloonMessage(list(0), ToolTipIcon.Info)

                    End If
                Catch ex As Exception

                End Try
                If list.Count = 2 Then

                    ' The pause matches the 500 ms balloon timeout used in ShowBalloonMessage,
                    ' giving the info balloon that time before the error balloon replaces it.
                    System.Threading.Thread.Sleep(500)
                    If (list(1)).Length > 0 Then
                        ' Throwing routes the returned error text into the Catch, where it is
                        ' logged and shown as an error.
                        Throw New Exception(list(1))
                    End If

                End If
            End If

        Catch ex As Exception
            EventLog1.WriteEntry("Server response while sending message: " & ex.Message)
            ShowBalloonMessage(ex.Message, System.Windows.Forms.ToolTipIcon.Error)

        Finally
            timerSendMessages.Enabled = True
            timerSendMessages.Start()

            Button1.Enabled = True
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Try
            ' Also invoked directly by TimerGenerateReports_Tick; errors are caught here, so that
            ' caller's Catch never sees them. The returned text is logged and shown as info.
            Dim response As String = GenReport.AutoGnerateAlerts(Application.StartupPath & "\Temp")

            EventLog1.WriteEntry(response)
            ShowBalloonMessage(response, System.Windows.Forms.ToolTipIcon.Info)


        Catch ex As Exception
            EventLog1.WriteEntry("Server response while sending message: " & ex.Message)

            ShowBalloonMessage(ex.Message, System.Windows.Forms.ToolTipIcon.Error)


        Finally


        End Try
    End Sub


    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Me.Visible = True
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub ShowReportEngineToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowReportEngineToolStripMenuItem.Click

        Me.Visible = True
        Me.WindowState = FormWindowState.Normal

        ' Places the window at the top right corner of the primary screen.
        Me.StartPosition = FormStartPosition.Manual
        Dim pt As Point = New Point
        pt.X = Screen.PrimaryScreen.Bounds.Width - Me.Width
        pt.Y = 0
        Me.Location = pt

    End Sub

    ''' <summary>
    ''' End stops the process at once without running FormClosing, so the hide-and-cancel handler
    ''' cannot intercept it.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        End

    End Sub

    ''' <summary>
    ''' Timer and button are re-enabled in the Finally block whether sending succeeds, returns
    ''' False or fails.
    ''' </summary>
    Private Sub timerSendMessages_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerSendMessages.Tick
        ' Same sequence as Button1_Click but without the pause before raising the returned error
        ' text.
        timerSendMessages.Enabled = False
        timerSendMessages.Stop()

        Button1.Enabled = False
        Dim list As List(Of String) = New List(Of String)


        Try
            If Alrtdal.SendLogMessages(list, "") Then
                EventLog1.WriteEntry("Messages sent successfully")

                Try
                    If (list(0)).Length > 0 Then
                        ShowBalloonMessage(list(0), ToolTipIcon.Info)

                    End If
                Catch ex As Exception

                End Try
                If list.Count = 2 Then

                    If (list(1)).Length > 0 Then

                        Throw New Exception(list(1))

                    End If

                End If

                timerSendMessages.Enabled = True
                timerSendMessages.Start()

                Button1.Enabled = True
            End If


        Catch ex As Exception

            ' Uses a different log prefix from the button path, which tells manual and timed
            ' failures apart in the event log.
            EventLog1.WriteEntry("An error occured while sending message: " + ex.Message)
            ShowBalloonMessage(ex.Message, System.Windows.Forms.ToolTipIcon.Error)

        Finally
            timerSendMessages.Enabled = True
            timerSendMessages.Start()

            Button1.Enabled = True


        End Try


    End Sub
    Public Sub ShowBalloonMessage(ByVal message As String, _
    ByVal Type As System.Windows.Forms.ToolTipIcon)
        NotifyIcon1.BalloonTipIcon = Type
        NotifyIcon1.BalloonTipText = message
        NotifyIcon1.BalloonTipTitle = "Selrotor Technologies"

        NotifyIcon1.ShowBalloonTip(500)
        ' Both inserts go to index 0, so the separator ends up after the newest "time: message"
        ' line and the newest entry stays on top.
        ActivityLog.Insert(0, vbCrLf & "......" & vbCrLf)
        ActivityLog.Insert(0, Date.Now & ": " & message)

    End Sub

    Private Sub TimerGenerateReports_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerGenerateReports.Tick

        Try
            ' The title shows the tick time without zero padding, for example "Send EMails9:5:3"
            ' at 09:05:03.
            Me.Text = "Send EMails" & Date.Now.Hour & ":" & Date.Now.Minute & ":" & Date.Now.Second

            ' The timer keeps polling until generation is due; after that it disables itself, and
            ' nothing in this class turns it back on, so generation runs at most once per process.
            If Not Alrtdal.IsTimeToGenerateReports Then Exit Sub

            TimerGenerateReports.Enabled = False
            TimerGenerateReports.Stop()

            timerSendMessages.Enabled = False
            timerSendMessages.Stop()

            Button1.Enabled = False
            Button2.Enabled = False

            ' Button2_Click does not read its event arguments, so passing Nothing is harmless.
            Button2_Click(Me, Nothing)

        Catch ex As Exception
            ShowBalloonMessage(ex.Message, System.Windows.Forms.ToolTipIcon.Error)

        Finally
            ' Finally restores sending and both buttons whether or not generation succeeded.
            Button2.Enabled = True

            timerSendMessages.Enabled = True
            timerSendMessages.Start()

            Button1.Enabled = True

        End Try

    End Sub

    Private Sub ShowActivityLogToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowActivityLogToolStripMenuItem.Click
        Try

            ' Closing any existing activity window keeps a single copy open; Exit For stops
            ' enumerating OpenForms right after the collection changes.
            For Each frm As Form In Application.OpenForms
                If frm.Name = "frmActivity" Then
                    frm.Close()
                    Exit For
                End If
            Next

            Dim frmActivity As Form = New Form
            frmActivity.Name = "frmActivity"
            frmActivity.ShowInTaskbar = False
            frmActivity.FormBorderStyle = FormBorderStyle.FixedToolWindow
            Dim frmSize As Size
            frmSize.Width = Me.Width
            frmSize.Height = 600
            frmActivity.Size = frmSize
            frmActivity.StartPosition = FormStartPosition.Manual
            Dim pt As Point = New Point
            pt.X = Screen.PrimaryScreen.Bounds.Width - frmActivity.Size.Width
            ' The window gets the main form's width and sits just below it at the right edge of
            ' the primary screen.
            pt.Y = Me.Height
            frmActivity.Location = pt

            Dim txtLog As RichTextBox = New RichTextBox
            txtLog.Multiline = True
            txtLog.Dock = DockStyle.Fill
            ' The text is a snapshot taken when the window opens; later messages appear only when
            ' the window is opened again.
            txtLog.Text = ActivityLog.ToString()

            frmActivity.Controls.Add(txtLog)
            frmActivity.Text = "Report Engine Activity Log"
            frmActivity.Show()
        Catch ex As Exception

        End Try

    End Sub
End Class
