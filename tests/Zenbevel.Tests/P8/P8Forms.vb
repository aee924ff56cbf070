Imports System.Reflection
Imports System.Windows.Forms
Imports DAL

' What the P8 screen tests share: the signed-in user as the login screen leaves it (working for the
' test's own shop), the screen's controls (Friend to the program) and the messages a screen shows,
' answered Yes and kept so a test can read them.
Friend NotInheritable Class P8Forms

    Friend Shared ReadOnly Messages As New List(Of String)
    Private Shared tmrAnswer As Timer

    ''' <summary>Signs in as the administrator for the shop, with the lists the sign-in loads.</summary>
    Friend Shared Sub SignIn(ByVal intShopID As Integer)
        P8Data.LoadConfiguration()
        Zenbevel.ModUtlGlobalFunctions.SetVariablesBeforeLogin()
        Dim objUser As Model.SecurityUser = New SecurityUserDAL().FindValidUser("admin", "admin")
        objUser.ShopInfo.ShopID = intShopID
        objUser.POSCode = "POS1"
        Zenbevel.ModUtlGlobalFunctions.gObjUserInfo = objUser
        Zenbevel.ModUtlGlobalFunctions.AddUserFormListToHashTable()
        Zenbevel.ModAccountHeadLists.AddAccountHeadListToHashTable()
        Utility.ModUtlVariables.gblnShowSaveConfirmationMessages = False
        Messages.Clear()
        If tmrAnswer Is Nothing Then
            ' Message boxes are modal: their loop runs this timer. Other test classes answer boxes
            ' with timers of their own, so a box is noted by a message filter, which sees the loop's
            ' messages before any timer runs, and closed here only when no other answerer has
            ' closed it a while later.
            Application.AddMessageFilter(New MessageNoter)
            tmrAnswer = New Timer With {.Interval = 100}
            AddHandler tmrAnswer.Tick, AddressOf AnswerMessages
            tmrAnswer.Start()
        End If
    End Sub

    Private Class MessageNoter
        Implements IMessageFilter
        Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            NoteMessages(Nothing, EventArgs.Empty)
            Return False
        End Function
    End Class

    Private Shared ReadOnly dicNoted As New Dictionary(Of Form, Date)

    Private Shared Sub NoteMessages(ByVal sender As Object, ByVal e As EventArgs)
        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If frmOpen.GetType().Name.Contains("MessageBox") AndAlso Not dicNoted.ContainsKey(frmOpen) Then
                dicNoted(frmOpen) = Date.Now
                Dim fldText As FieldInfo = frmOpen.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Messages.Add(If(fldText Is Nothing, frmOpen.Text, CStr(fldText.GetValue(frmOpen))))
            End If
        Next
    End Sub

    Private Shared Sub AnswerMessages(ByVal sender As Object, ByVal e As EventArgs)
        NoteMessages(sender, e)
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

End Class
