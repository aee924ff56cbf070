''' <summary>
''' Hosts a lock button that shows the screen-lock form as a modal dialog and disposes of it once
''' that dialog returns. When the control sits on a form, it then brings that form's MDI parent to
''' the front and raises GetLogIn so the host can react. FormName lets the host record which screen
''' the control is placed on.
''' </summary>
Public Class uiCtrlScreenLock
    Public Delegate Sub OnLogin()
    Public Event GetLogIn As OnLogin
    Public Enum EnumFormName
        Sales = 0
        GRN = 1
        GRNMatrix = 2
        PO = 3
        POMatrix = 4
        Purchase_Return = 5
        Purchase_Return_Matrix = 6
    End Enum
    Public Property FormName As EnumFormName

    Private Sub btnLockScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLockScreen.Click
        Try
            Dim frmLoc = New frmScreenLock
            frmLoc.ShowInTaskbar = False
            frmLoc.Visible = False
            ' Execution blocks here until the lock form closes, so the code below runs only after
            ' it is dismissed.
            frmLoc.ShowDialog()
            frmLoc.Close()
            frmLoc.Dispose()
            frmLoc = Nothing
            If Me.ParentForm Is Nothing Then
                Exit Sub
            Else
                Me.ParentForm.MdiParent.BringToFront()
                RaiseEvent GetLogIn()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub uiCtrlScreenLock_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
