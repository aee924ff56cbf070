' Lets the user enter SQL Server credentials, check that they open a connection, and save them as
' an application configuration file. Button5 only runs the connection test through isConnected.
' Button4 runs the same test and then shows the save dialog, after asking for confirmation if the
' test failed. The file is written only when the dialog's FileOk event calls
' WriteConnectionString. If that write fails, FileOk cancels, so the dialog stays open for another
' path.
Imports System.IO
Imports System.Text

Public Class Form1


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Proposes the local SQL Express named instance, e.g. a machine named PC1 gives
        ' "PC1\SQLExpress".
        txtServerName.Text = Environment.MachineName & "\SQLExpress"
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' The connection string is assembled from the text boxes, with every field trimmed except
        ' the password, e.g. user " sa " becomes "User ID=sa".
        If Me.isConnected("Password=" & txtPass.Text & ";Persist Security Info=True;User ID=" & txtUserName.Text.Trim & ";Initial Catalog=" & txtDBName.Text.Trim & ";Data Source=" & txtServerName.Text.Trim & "") Then
            MsgBox("Test Connection Succeeded")
        Else
            MsgBox("Connection Failed")
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when Open succeeds. Any exception, such as a bad server name or a login
    ''' failure, shows its own message box and returns False, so the caller's failure message
    ''' follows as a second box.
    ''' </summary>
    Public Function isConnected(ByVal ConnectionString As String) As Boolean
        Try
            Dim SqlCon As New SqlClient.SqlConnection()
            SqlCon.ConnectionString = ConnectionString
            SqlCon.Open()
            SqlCon.Close()
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        ' Sets the suggested file name before either branch can show the dialog. It keeps whatever
        ' folder the dialog last used.
        SaveFileDialog1.FileName = "zenbevel.exe.config"
        If Not Me.isConnected("Password=" & txtPass.Text & ";Persist Security Info=True;User ID=" & txtUserName.Text.Trim & ";Initial Catalog=" & txtDBName.Text.Trim & ";Data Source=" & txtServerName.Text.Trim & "") Then
            ' Answering Yes shows the dialog anyway. Answering No skips it, so nothing is written.
            If MsgBox("Connection with current information is not succeeded" & vbCr & "Do you still want to write the file?", MsgBoxStyle.YesNo, "Selrotor Technologies") = MsgBoxResult.Yes Then
                SaveFileDialog1.ShowDialog()
            End If
        Else
            SaveFileDialog1.ShowDialog()

        End If

    End Sub

    ''' <summary>
    ''' FileOk fires only after the user confirms a path, and is the single place where the file
    ''' gets written.
    ''' </summary>
    Private Sub SaveFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SaveFileDialog1.FileOk
        If WriteConnectionString(SaveFileDialog1.FileName.ToString) Then
            MsgBox("File writen successfully")
        Else
            ' Cancelling FileOk keeps the dialog open, so a failed write lets the user pick
            ' another location instead of closing silently.
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Builds the whole configuration document as text by plain concatenation and returns whether
    ''' it reached the disk. The caller relies on False to keep the dialog open.
    ''' </summary>
    Private Function WriteConnectionString(ByVal FilePath As String) As Boolean
        Dim strXMl As New StringBuilder
        ' The connection string, user name and password are each passed through Encrypt with the
        ' same second argument. The server name and database name below are stored as plain text.
        Dim strConn As String = Utility.Utility.SymmetricEncryption.Encrypt("Password=" & txtPass.Text & ";Persist Security Info=True;User ID=" & txtUserName.Text & ";Initial Catalog=" & txtDBName.Text & ";Data Source=" & txtServerName.Text & "", "f")
        strXMl.AppendLine("<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "utf-8" & Chr(34) & " ?>")
        strXMl.AppendLine("<configuration>")
        strXMl.AppendLine(Chr(9) & "<connectionStrings>")
        ' The connection string is stored under the name CON_STR in connectionStrings. Its
        ' credentials are repeated as separate appSettings keys.
        strXMl.AppendLine("    <add connectionString=" & Chr(34) & strConn & Chr(34) & " name=" & Chr(34) & "CON_STR" & Chr(34) & "/>")
        strXMl.AppendLine("  </connectionStrings>")
        strXMl.AppendLine("  <appSettings>")
        strXMl.AppendLine("    <add key=" & Chr(34) & "StrUserName" & Chr(34) & "  value=" & Chr(34) & Utility.Utility.SymmetricEncryption.Encrypt(txtUserName.Text, "f") & Chr(34) & "/>")
        strXMl.AppendLine("    <add key=" & Chr(34) & "StrPassword" & Chr(34) & " value=" & Chr(34) & Utility.Utility.SymmetricEncryption.Encrypt(txtPass.Text, "f") & Chr(34) & "/>")
        strXMl.AppendLine("    <add key=" & Chr(34) & "StrDBServerName" & Chr(34) & " value=" & Chr(34) & txtServerName.Text & Chr(34) & "/>")
        strXMl.AppendLine("    <add key=" & Chr(34) & "StrDBName" & Chr(34) & " value=" & Chr(34) & txtDBName.Text & Chr(34) & "/>")
        strXMl.AppendLine("    <add key=" & Chr(34) & "ReportPath" & Chr(34) & " value=" & Chr(34) & "\Zenbevel New\Zenbevel New\Zenbevel\Reports" & Chr(34) & "/>")
        strXMl.AppendLine("    <add key=" & Chr(34) & "ReindexPassword" & Chr(34) & " value=" & Chr(34) & "&lt;reindex-password&gt;" & Chr(34) & "/>")
        strXMl.AppendLine("")
        strXMl.AppendLine("  </appSettings>" & Chr(9))
        ' From here the text is a fixed logging section that sends My.Application.Log output to a
        ' file listener. It does not depend on any form field.
        strXMl.AppendLine("    <system.diagnostics>")
        strXMl.AppendLine("        <sources>")
        strXMl.AppendLine("            <!-- This section defines the logging configuration for My.Application.Log -->")
        strXMl.AppendLine("            <source name=" & Chr(34) & "DefaultSource" & Chr(34) & " switchName=" & Chr(34) & "DefaultSwitch" & Chr(34) & ">")
        strXMl.AppendLine("                <listeners>")
        strXMl.AppendLine("                    <add name=" & Chr(34) & "FileLog" & Chr(34) & "/>")
        strXMl.AppendLine("                    <!-- Uncomment the below section to write to the Application Event Log -->")
        strXMl.AppendLine("                    <!--<add name=" & Chr(34) & "EventLog" & Chr(34) & "/>-->")
        strXMl.AppendLine("                </listeners>")
        strXMl.AppendLine("            </source>")
        strXMl.AppendLine("        </sources>")
        strXMl.AppendLine("        <switches>")
        strXMl.AppendLine("            <add name=" & Chr(34) & "DefaultSwitch" & Chr(34) & " value=" & Chr(34) & "Information" & Chr(34) & " />")
        strXMl.AppendLine("        </switches>")
        strXMl.AppendLine("        <sharedListeners>")
        strXMl.AppendLine("            <add name=" & Chr(34) & "FileLog" & Chr(34))
        strXMl.AppendLine("        type = " & Chr(34) & "Microsoft.VisualBasic.Logging.FileLogTraceListener, Microsoft.VisualBasic, Version=8.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a, processorArchitecture=MSIL" & Chr(34))
        strXMl.AppendLine("                 initializeData=" & Chr(34) & "FileLogWriter" & Chr(34) & "/>")
        strXMl.AppendLine("            <!-- Uncomment the below section and replace APPLICATION_NAME with the name of your application to write to the Application Event Log -->")
        strXMl.AppendLine("            <!--<add name=" & Chr(34) & "EventLog" & Chr(34) & " type=" & Chr(34) & "System.Diagnostics.EventLogTraceListener" & Chr(34) & " initializeData=" & Chr(34) & "APPLICATION_NAME" & Chr(34) & "/> -->")
        strXMl.AppendLine("        </sharedListeners>")
        strXMl.AppendLine("    </system.diagnostics>")
        strXMl.AppendLine("</configuration>")
        Try
            ' This StreamWriter constructor overwrites an existing file and writes UTF-8 by
            ' default, which matches the encoding declared in the XML header.
            Dim s As New StreamWriter(FilePath)
            s.Write(strXMl.ToString)
            s.AutoFlush = True
            ' Close flushes whatever text is still buffered, so the file is complete once it
            ' returns.
            s.Close()
            Return True
        Catch ex As Exception
            ' Any I/O failure, such as a denied or invalid path, is reported here. Returning False
            ' then makes FileOk cancel.
            MsgBox("In Writing connection string: " & ex.Message)
            Return False
        End Try

    End Function
End Class
