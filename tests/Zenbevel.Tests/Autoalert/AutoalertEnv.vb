Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Windows.Forms
Imports DAL

' What the Autoalert tests share: the screens' controls and handlers (Friend/Private to the second
' program), the message boxes they show (noted and answered Yes), rows of the test database and the
' local SMTP sink with the folder it stores each mail in.
Friend NotInheritable Class AutoalertEnv

    Friend Shared ReadOnly Property Messages As List(Of String)
        Get
            Return MessageBoxes.Seen
        End Get
    End Property

    ''' <summary>Calls the screen's event handler strName as its control would.</summary>
    Friend Shared Sub Raise(ByVal frm As Form, ByVal strName As String, ByVal e As EventArgs)
        frm.GetType().GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, New Object() {frm, e})
    End Sub

    Friend Shared Function Scalar(ByVal strSql As String, ByVal ParamArray objParams() As SqlParameter) As Object
        Return SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSql, objParams)
    End Function

    ''' <summary>The checkout's root (the folder holding stubs/SmtpSink).</summary>
    Friend Shared Function Root() As String
        Dim strDir As String = AppDomain.CurrentDomain.BaseDirectory
        Do While strDir IsNot Nothing AndAlso Not File.Exists(Path.Combine(strDir, "stubs", "SmtpSink", "run"))
            strDir = Path.GetDirectoryName(strDir.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return strDir
    End Function

    ''' <summary>The folder the sink stores mail in ($ZB_MAIL_DIR, else .data/mail of the checkout).</summary>
    Friend Shared Function MailDir() As String
        Dim strDir As String = Environment.GetEnvironmentVariable("ZB_MAIL_DIR")
        If String.IsNullOrEmpty(strDir) Then strDir = Path.Combine(Root(), ".data", "mail")
        Return strDir
    End Function

    ''' <summary>Starts the SMTP sink (stubs/SmtpSink/run) on 127.0.0.1:2525 unless it is listening.</summary>
    Friend Shared Sub StartMailSink()
        If Listening() Then Return
        Dim objInfo As New ProcessStartInfo(Path.Combine(Root(), "stubs", "SmtpSink", "run"))
        objInfo.UseShellExecute = False
        objInfo.EnvironmentVariables("ZB_MAIL_DIR") = MailDir()
        Process.Start(objInfo)
        For i As Integer = 1 To 100
            If Listening() Then Return
            Threading.Thread.Sleep(100)
        Next
    End Sub

    Private Shared Function Listening() As Boolean
        Try
            Using objClient As New TcpClient("127.0.0.1", 2525)
                Return True
            End Using
        Catch ex As SocketException
            Return False
        End Try
    End Function

End Class
