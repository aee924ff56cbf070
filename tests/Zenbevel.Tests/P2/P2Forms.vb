Imports System.Reflection
Imports System.Windows.Forms
Imports DAL

' What the P2 screen tests share: the signed-in administrator with the lists the sign-in loads, the
' screens' controls (Friend to the program) and the messages a screen shows, answered and kept.
Friend NotInheritable Class P2Forms

    Friend Shared ReadOnly Messages As New List(Of String)
    Private Shared tmrAnswer As Timer

    Friend Shared Sub SignIn()
        P2Data.LoadConfiguration()
        Zenbevel.ModUtlGlobalFunctions.SetVariablesBeforeLogin()
        Zenbevel.ModUtlGlobalFunctions.gObjUserInfo = New SecurityUserDAL().FindValidUser("admin", "admin")
        Zenbevel.ModUtlGlobalFunctions.AddUserFormListToHashTable()
        For Each strList As String In New String() {"AddLineItemListToHashTable", "AddCategoryListToHashTable", "AddProductListToHashTable", "AddSKUListToHashTable", "AddTemplateListToHashTable"}
            GetType(Zenbevel.ModUtlGlobalFunctions).GetMethod(strList).Invoke(Nothing, Nothing)
        Next
        Utility.ModUtlVariables.gblnShowSaveConfirmationMessages = False
        Messages.Clear()
        If tmrAnswer Is Nothing Then
            ' Message boxes are modal: their loop runs this timer, which notes and closes them.
            tmrAnswer = New Timer With {.Interval = 100}
            AddHandler tmrAnswer.Tick, AddressOf AnswerMessages
            tmrAnswer.Start()
        End If
    End Sub

    Private Shared Sub AnswerMessages(ByVal sender As Object, ByVal e As EventArgs)
        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If frmOpen.GetType().Name.Contains("MessageBox") Then
                Dim fldText As FieldInfo = frmOpen.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Messages.Add(If(fldText Is Nothing, frmOpen.Text, CStr(fldText.GetValue(frmOpen))))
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
