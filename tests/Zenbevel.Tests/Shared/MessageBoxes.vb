Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms

' The one answerer of the program's message boxes for every test class: a background thread looks
' for open message boxes, notes each box's text once and closes it (answer Yes) on the box's own
' thread. A box is modal, so the test goes on only after its box is noted and closed; Seen holds
' the texts noted since the test (its SignIn) cleared it.
Friend NotInheritable Class MessageBoxes

    Private Shared ReadOnly objLock As New Object
    Private Shared thrAnswer As Thread
    Private Shared ReadOnly lstAnswered As New List(Of Form)

    ''' <summary>The texts of the boxes shown since the list was last cleared.</summary>
    Friend Shared ReadOnly Seen As New List(Of String)

    ''' <summary>Starts the answerer (once) and clears the texts seen so far.</summary>
    Friend Shared Sub Start()
        SyncLock objLock
            Seen.Clear()
            If thrAnswer Is Nothing Then
                thrAnswer = New Thread(AddressOf Answer) With {.IsBackground = True, .Name = "Message box answerer"}
                thrAnswer.Start()
            End If
        End SyncLock
    End Sub

    Private Shared Sub Answer()
        Do
            Thread.Sleep(50)
            Dim frmOpen() As Form
            Try
                frmOpen = Application.OpenForms.Cast(Of Form)().ToArray()
            Catch ex As Exception
                Continue Do
            End Try
            SyncLock objLock
                lstAnswered.RemoveAll(Function(frm) Array.IndexOf(frmOpen, frm) < 0)
                For Each frmBox As Form In frmOpen
                    If frmBox IsNot Nothing AndAlso frmBox.GetType().Name.Contains("MessageBox") AndAlso frmBox.IsHandleCreated AndAlso Not lstAnswered.Contains(frmBox) Then
                        lstAnswered.Add(frmBox)
                        Dim fldText As FieldInfo = frmBox.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        Seen.Add(If(fldText Is Nothing, frmBox.Text, CStr(fldText.GetValue(frmBox))))
                        Dim frmClose As Form = frmBox
                        Try
                            frmClose.BeginInvoke(New MethodInvoker(Sub()
                                                                       frmClose.DialogResult = DialogResult.Yes
                                                                       frmClose.Close()
                                                                   End Sub))
                        Catch ex As Exception
                            lstAnswered.Remove(frmBox)
                        End Try
                    End If
                Next
            End SyncLock
        Loop
    End Sub

End Class
