Imports System.Reflection
Imports System.Windows.Forms

' The start of the program through the login screen's own code: frmLogin's start (licence check,
' the common settings it reads), then the login button with demo/demo, which opens the main window.
Public Class LoginScreenTests

    <Fact>
    Public Sub DemoLogsInAndTheMainWindowOpens()
        MessageBoxes.Start()
        ' No licence is registered: the registration dialog opens and is left as the trial button leaves it.
        Dim tmrTrial As New Timer With {.Interval = 100}
        AddHandler tmrTrial.Tick, Sub()
                                      For Each frmOpen As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                          If TypeOf frmOpen Is Zenbevel.frmRegisterProduct Then frmOpen.Close()
                                      Next
                                  End Sub
        tmrTrial.Start()
        Dim frmStart As New Zenbevel.frmLogin
        tmrTrial.Stop()
        ' The start shows no box: its replication check reads the common settings row.
        Assert.Empty(MessageBoxes.Seen)
        Assert.False(Zenbevel.frmLogin.IsReplicationDone())

        Ctl(Of TextBox)(frmStart, "txtLoginID").Text = "demo"
        Ctl(Of TextBox)(frmStart, "txtLoginPassword").Text = "demo"
        Dim btnLogin As Label = Ctl(Of Label)(frmStart, "btnLogin")
        GetType(Zenbevel.frmLogin).GetMethod("Label1_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frmStart, New Object() {btnLogin, EventArgs.Empty})
        Application.DoEvents()

        Dim frmMain As Zenbevel.MDIParent1 = Application.OpenForms.OfType(Of Zenbevel.MDIParent1)().Single()
        Try
            Assert.Empty(MessageBoxes.Seen)
            Assert.Equal("demo", Zenbevel.ModUtlGlobalFunctions.gObjUserInfo.LoginID, ignoreCase:=True)
            Assert.True(frmMain.Visible)
            Assert.False(frmStart.Visible)
            Assert.False(Ctl(Of ToolStripMenuItem)(frmMain, "mnuReplication").Enabled)

            ' A welcome shortcut opens its screen, which fills itself from the lists the login loaded.
            Dim frmStartPage As Zenbevel.frmWelcome = frmMain.MdiChildren.OfType(Of Zenbevel.frmWelcome)().Single()
            GetType(Zenbevel.frmWelcome).GetMethod("pnl_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frmStartPage, New Object() {Ctl(Of Panel)(frmStartPage, "pnlProductBarcodes"), EventArgs.Empty})
            Application.DoEvents()
            Assert.Single(frmMain.MdiChildren.OfType(Of Zenbevel.frmProductBarcodes)())
            Assert.Empty(MessageBoxes.Seen)
        Finally
            ' Closing the main window ends the program (Application.Exit), so it is put away unclosed.
            frmMain.Hide()
            frmMain.Dispose()
            frmStart.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The screen lock of an administrator's session (group type 1) unlocked by the head office user
    ''' ho (group type 2): the session goes on with ho's own group type.
    ''' </summary>
    <Fact>
    Public Sub ScreenLockUnlockedByAnotherUserKeepsThatUsersGroupType()
        PointOfSaleData.LoadConfiguration()
        Dim objLocked As Model.SecurityUser = Zenbevel.ModUtlGlobalFunctions.gObjUserInfo
        Zenbevel.ModUtlGlobalFunctions.gObjUserInfo = New DAL.SecurityUserDAL().FindValidUser("admin", "admin")
        Try
            Using frmLock As New Zenbevel.frmScreenLock
                Ctl(Of TextBox)(frmLock, "txtLoginID").Text = "ho"
                Ctl(Of TextBox)(frmLock, "txtLoginPassword").Text = "ho"
                Assert.True(CBool(GetType(Zenbevel.frmScreenLock).GetMethod("LoginUser", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frmLock, Nothing)))
                CType(GetType(Zenbevel.frmScreenLock).GetField("frmLayer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frmLock), Form).Dispose()
            End Using
            Assert.Equal("ho", Zenbevel.ModUtlGlobalFunctions.gObjUserInfo.LoginID)
            Assert.Equal(2, CInt(Zenbevel.ModUtlGlobalFunctions.gObjUserInfo.GroupInfo.GroupType))
        Finally
            Zenbevel.ModUtlGlobalFunctions.gObjUserInfo = objLocked
        End Try
    End Sub

End Class
