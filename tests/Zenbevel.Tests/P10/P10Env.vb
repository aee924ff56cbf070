Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Windows.Forms
Imports DAL

' What the P10 (database administration) tests share: the signed-in administrator, the screens'
' controls (Friend to the program), the message boxes a screen shows (noted and answered Yes), and
' reads and writes of the test database or of another database on the same server.
Friend NotInheritable Class P10Env

    Friend Shared ReadOnly Messages As New List(Of String)
    Private Shared tmrAnswer As Timer

    Friend Shared Sub SignIn()
        Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.GetSystemConfigurationList.ToString) = New SystemConfigurationDAL().GetAll()
        Zenbevel.ModUtlGlobalFunctions.SetVariablesBeforeLogin()
        Zenbevel.ModUtlGlobalFunctions.gObjUserInfo = New SecurityUserDAL().FindValidUser("admin", "admin")
        Zenbevel.ModUtlGlobalFunctions.AddUserFormListToHashTable()
        Messages.Clear()
        If tmrAnswer Is Nothing Then
            ' Message boxes are modal: their loop runs this timer. Other test classes answer boxes
            ' with timers of their own, so a box is noted by a message filter, which sees the loop's
            ' messages before any timer runs, and closed here only when no other answerer has closed
            ' it a while later.
            Application.AddMessageFilter(New MessageNoter)
            tmrAnswer = New Timer With {.Interval = 100}
            AddHandler tmrAnswer.Tick, AddressOf AnswerMessages
            tmrAnswer.Start()
        End If
    End Sub

    Private Class MessageNoter
        Implements IMessageFilter
        Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            NoteMessages()
            Return False
        End Function
    End Class

    Private Shared ReadOnly dicNoted As New Dictionary(Of Form, Date)

    Private Shared Sub NoteMessages()
        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If frmOpen.GetType().Name.Contains("MessageBox") AndAlso Not dicNoted.ContainsKey(frmOpen) Then
                dicNoted(frmOpen) = Date.Now
                Dim fldText As FieldInfo = frmOpen.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Messages.Add(If(fldText Is Nothing, frmOpen.Text, CStr(fldText.GetValue(frmOpen))))
            End If
        Next
    End Sub

    Private Shared Sub AnswerMessages(ByVal sender As Object, ByVal e As EventArgs)
        NoteMessages()
        For Each frmOpen As Form In dicNoted.Keys.ToList()
            If frmOpen.IsDisposed OrElse Not Application.OpenForms.Cast(Of Form)().Contains(frmOpen) Then
                dicNoted.Remove(frmOpen)
            ElseIf (Date.Now - dicNoted(frmOpen)).TotalMilliseconds > 250 Then
                frmOpen.DialogResult = DialogResult.Yes
                frmOpen.Close()
            End If
        Next
    End Sub

    ''' <summary>A control of the screen by its designer name.</summary>
    Friend Shared Function Ctl(Of T)(ByVal frm As Form, ByVal strName As String) As T
        Return CType(frm.GetType().GetProperty(strName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(frm, Nothing), T)
    End Function

    ''' <summary>The text of the language message strKey, as the screens show it.</summary>
    Friend Shared Function Message(ByVal strKey As String) As String
        Return Zenbevel.ModUtlGlobalFunctions.GetMessageString(strKey)
    End Function

    Friend Shared Function Unique(ByVal strPrefix As String) As String
        Return strPrefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    Friend Shared Function Scalar(ByVal strSql As String, ByVal ParamArray objParams() As SqlParameter) As Object
        Return SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSql, objParams)
    End Function

    ''' <summary>The connection string of another database of the test server.</summary>
    Friend Shared Function ConnectionTo(ByVal strDatabase As String) As String
        Dim objBuilder As New SqlConnectionStringBuilder(SQLHelper.CON_STR)
        objBuilder.InitialCatalog = strDatabase
        Return objBuilder.ToString
    End Function

    Friend Shared Function ScalarIn(ByVal strDatabase As String, ByVal strSql As String) As Object
        Return SQLHelper.ExecuteScaler(ConnectionTo(strDatabase), CommandType.Text, strSql)
    End Function

End Class
