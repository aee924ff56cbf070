''' <summary>
''' Sends one text message to a semicolon-separated list of mobile numbers over a serial port, one
''' number at a time, and shows each attempt's outcome in a grid bound to DtResults. Loading the
''' form enables Timer1, whose single tick runs the whole send loop, so the caller must set
''' Str_MobileNos and str_MessageText before the form loads. OK_Button toggles a stop flag that the
''' loop checks between numbers, and CurrentIndex lets a restarted run skip entries it has already
''' handled. After a run, Cancel_Button rebuilds the list from the grid's checked rows to send
''' again, and ComboBox1 filters the results by the Sent column.
''' </summary>
Public Class SMSProgressBar
    Dim smsCLS As New SMSUtility.ClassSMS
    Public Str_MobileNos As String = String.Empty
    Public str_MessageText As String = String.Empty
    Public MessageSent As Boolean = False
    Dim DtResults As New DataTable("Dtab")
    Dim FilterData As Boolean = False
    Private StopSending As Boolean = False
    Private Sending As Boolean = False
    Private StrMobile As String

    ''' <summary>
    ''' Position in the split number list where the next run resumes; Timer1_Tick advances it for
    ''' each entry it handles, and BuildMobile resets it to 0.
    ''' </summary>
    Private CurrentIndex As Integer = 0
    
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The button text doubles as the run state: any text other than "Start" means a run is
        ' active, so a click sets the flag that the loop checks before each number.
        If Not OK_Button.Text = "Start" Then
            StopSending = True
            OK_Button.Text = "Start"
        Else
            OK_Button.Text = "Stop"
            StopSending = False
            ' A new tick resumes at CurrentIndex rather than at the first number.
            Timer1.Enabled = True
            Me.Label1.Text = String.Empty
            Me.PictureBox1.Visible = True
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Ignored while the loop is running; otherwise it replaces the recipients with the valid
        ' checked rows, for example to retry failed numbers.
        If Sending Then Exit Sub
        FilterData = False
        BuildMobile()
        Str_MobileNos = String.Empty
        Str_MobileNos = StrMobile
        If Str_MobileNos.Trim.Length > 0 Then
            ' Clearing is needed because the loop skips any number already present in DtResults,
            ' so the reselected numbers would otherwise be skipped.
            DtResults.Clear()
            GridEX1.DataSource = Nothing
            Timer1.Enabled = True
            Me.Label1.Text = String.Empty
            Me.PictureBox1.Visible = True
            OK_Button.Enabled = True
            OK_Button.Text = "Stop"
        Else
            MsgBox("Select proper nos", MsgBoxStyle.Critical)
        End If
    End Sub

    Public Sub BuildMobile()
        StrMobile = String.Empty
        Dim gr As Janus.Windows.GridEX.GridEXRow
        For Each gr In GridEX1.GetCheckedRows
            Dim Str As String = gr.Cells("MobileNo").Text
            ' For example, "0 555 123 4567" becomes "05551234567", and dropping the first
            ' character leaves "5551234567", which matches the ten-digit pattern.
            Str = Replace(Replace(Str, ".", ""), " ", "")
            Str = Mid(Str, 2)
            If System.Text.RegularExpressions.Regex.IsMatch(Str, "^\(?\d{3}\)?[\s\-]?\d{3}\-?\d{4}$") Then
                ' The unmodified cell text is kept, and Timer1_Tick splits the list on the ";".
                StrMobile += gr.Cells("MobileNo").Text + "; "
            End If
        Next
        CurrentIndex = 0
    End Sub
    ''' <summary>
    ''' Columns are added by position (MobileNo 0, Status 1, Sent 2), matching the Item indexes used
    ''' in AddRowInDataTable and Timer1_Tick.
    ''' </summary>
    Public Sub SetupDataTable()
        Try
            Dim column1 As New DataColumn
            Dim column2 As New DataColumn
            Dim column3 As New DataColumn

            column3.ColumnName = "Sent"
            column1.ColumnName = "MobileNo"
            column2.ColumnName = "Status"

            DtResults.Columns.Add(column1)
            DtResults.Columns.Add(column2)
            DtResults.Columns.Add(column3)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub AddRowInDataTable(ByVal MobileNo As String, ByVal Status As String)
        Try
            Dim NewRow As DataRow

            NewRow = DtResults.NewRow()
            NewRow.Item(0) = MobileNo.Trim()
            NewRow.Item(1) = Status.Trim()
            ' The newest row goes to index 0, so Timer1_Tick updates the current attempt through
            ' Rows(0); DoEvents lets the grid repaint and a Stop click be handled during the loop.
            DtResults.Rows.InsertAt(NewRow, 0)
            GridEX1.UpdateData()
            Application.DoEvents()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub SMSProgressBar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' This starts the first send as soon as the form loads.
            Timer1.Enabled = True
            ComboBox1.SelectedIndex = 0
            SetupDataTable()
            GridEX1.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
            PictureBox1.Image = System.Drawing.Image.FromFile(IO.Path.Combine(Application.StartupPath, "Images", "loadingAnimation.gif"))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabling the timer makes each enabling run the loop only once, and Sending blocks
        ' Cancel_Button until the loop finishes.
        Timer1.Enabled = False
        Sending = True
        Try
            If Str_MobileNos.Trim.Length > 0 Then
                Dim Mobile_Nos As String() = Str_MobileNos.Split(";"c)
                Dim TotalSent As Integer = 0
                Dim TotalFailed As Integer = 0
                Dim currentNo As Integer = 0
                Dim SuccessMessgae As String
                Dim strmobile As String
                GridEX1.DataSource = DtResults
                For Each strmobile In Mobile_Nos
                    If StopSending Then
                        Exit For
                    End If
                    ' If "a; b; c; " was stopped after b, CurrentIndex is 2, so a restart skips a
                    ' and b and begins at c; CurrentIndex also advances past blank and duplicate
                    ' entries.
                    If currentNo >= CurrentIndex Then
                        ' Blank entries and numbers already in DtResults are skipped, so a number
                        ' that is listed twice is sent only once.
                        If strmobile.Trim.Length > 0 AndAlso Not Utility.Utility.GetFilterDataFromDataTable(DtResults, "MobileNo='" + strmobile.Trim + "'", "").Count > 0 Then
                            Try
                                AddRowInDataTable(strmobile, "Sending Message")
                                ' The port name is "COM" plus the configured MobilePort value; if
                                ' SendSMS throws, the row is marked failed and the loop carries
                                ' on.
                                smsCLS.SendSMS(strmobile.Trim.Replace("-", "").Replace(" ", "").Replace(".", ""), str_MessageText, "COM" + Utility.Utility.GetSystemConfigurationValue("MobilePort").ToString)
                                TotalSent += 1
                                DtResults.Rows(0).Item(1) = "Message Sent"
                                DtResults.Rows(0).Item(2) = "True"
                                GridEX1.Update()
                            Catch ex As Exception
                                DtResults.Rows(0).Item(1) = "Failed: " + ex.Message
                                DtResults.Rows(0).Item(2) = "False"
                                GridEX1.Update()
                                TotalFailed += 1
                            End Try
                        End If
                        CurrentIndex += 1
                    End If
                    currentNo += 1
                Next
                SuccessMessgae = "Message sent to " & TotalSent & " Contacts"
                If TotalFailed > 0 Then
                    SuccessMessgae += vbLf
                End If
                If TotalFailed > 0 Then
                    SuccessMessgae += "Message could not send to " & TotalFailed & " Contacts "
                End If
                PictureBox1.Visible = False
                MsgBox(SuccessMessgae, MsgBoxStyle.Information)
                Me.Text = "Message sending complete"
                Me.Label1.Text = SuccessMessgae
                ' This tells the caller whether at least one message went out in the last run.
                If TotalSent > 0 Then
                    MessageSent = True
                Else
                    MessageSent = False
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            MessageSent = False
        Finally
            GridEX1.Enabled = True
            Label1.Visible = True
            ' ComboBox1 filters only once a run has ended; the SelectedIndex set during Load
            ' therefore leaves the grid unfiltered.
            FilterData = True
            ' A run that completes disables OK_Button, leaving Cancel_Button to resend, while a
            ' stopped run keeps OK_Button enabled so Start can resume.
            If Not StopSending Then
                OK_Button.Enabled = False
            End If
            StopSending = False
            Sending = False
        End Try
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Try
            If FilterData Then
                Dim FilterString As String
                ' Index 0 shows all rows, 1 shows failures and 2 shows successes, by comparing the
                ' string stored in Sent.
                If ComboBox1.SelectedIndex = 0 Then
                    FilterString = String.Empty
                ElseIf ComboBox1.SelectedIndex = 1 Then
                    FilterString = " Sent='False'"
                Else
                    FilterString = " Sent='True'"
                End If
                GridEX1.DataSource = Utility.Utility.GetFilterDataFromDataTable(DtResults, FilterString, "")
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
       
    End Sub

    Private Sub GridEX1_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX1.LoadingRow
        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            ' Failed attempts get a red Status cell, while rows whose Sent value is still empty
            ' keep the default style.
            If e.Row.Cells("Sent").Text.ToString = "False" Then
                Dim f As New Janus.Windows.GridEX.GridEXFormatStyle
                f.BackColor = Color.Red
                e.Row.BeginEdit()
                e.Row.Cells("Status").FormatStyle = f
                e.Row.EndEdit()
            End If
        End If
    End Sub
End Class
