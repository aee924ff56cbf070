Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.ApplicationServices

' The program's start (My.MyApplication's Startup, raised by Zenbevel.exe before the login screen):
' an error that no handler of a screen catches shows the program's error box and the program goes
' on, as Windows Forms does on Windows; without the start's handler Mono ends the program.
Public Class ProgramStartTests

    <Fact>
    Public Sub AnErrorNoHandlerCatchesShowsTheErrorBoxAndTheProgramGoesOn()
        MessageBoxes.Start()
        ' The start's handler stays on Application for the process: the test runner's are put back after.
        Dim fldHandlers As FieldInfo = GetType(Application).GetField("ThreadException", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim objRunnerHandlers As Object = fldHandlers.GetValue(Nothing)
        Dim typApp As Type = GetType(Zenbevel.frmLogin).Assembly.GetType("Zenbevel.My.MyApplication")
        Dim objApp As Object = Activator.CreateInstance(typApp, True)
        Dim frmScreen As New Form
        Dim txtBox As New TextBox
        ' A screen's box whose handler fails as the screen closes (Mono validates every box then).
        AddHandler txtBox.Validated, Sub(sender, e) Throw New InvalidOperationException("Width box error")
        frmScreen.Controls.Add(txtBox)
        Try
            typApp.GetMethod("OnStartup", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(objApp, New Object() {New StartupEventArgs(New ReadOnlyCollection(Of String)(New String() {}))})
            frmScreen.Show()
            frmScreen.Close()
            Application.DoEvents()
            Assert.Equal(New String() {"Width box error"}, MessageBoxes.Seen.ToArray())
            ' The error only cancels the close, as on Windows: the screen and the program go on.
            Assert.False(frmScreen.IsDisposed)
            Assert.True(frmScreen.Visible)
        Finally
            fldHandlers.SetValue(Nothing, objRunnerHandlers)
            frmScreen.Dispose()
        End Try
    End Sub

End Class
