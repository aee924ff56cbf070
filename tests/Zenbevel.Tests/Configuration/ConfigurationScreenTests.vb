Imports System.Reflection
Imports System.Windows.Forms
Imports DAL

' The system configuration screen (frmSystemConfiguration) and the validation utility
' (frmValidations) through their own code, signed in as the administrator with the lists the sign-in
' loads; their message boxes are answered Yes.
Public Class ConfigurationScreenTests

    <Fact>
    Public Sub UpdateSavesTheSettingsOfTheShownTab()
        SignIn()
        ' The old value is read straight from tblRCMSConfiguration so the Finally block can put it
        ' back.
        Dim strOld As String = ConfigValue("HO_Number")
        Dim strNew As String = Unique("HO-")
        Dim frmConfig As New Zenbevel.frmSystemConfiguration
        Try
            frmConfig.Show()
            ' DoEvents lets the form's load and first paint run before the box is changed, so the
            ' edit is not overwritten by the screen's own fill.
            Application.DoEvents()
            Ctl(Of TextBox)(frmConfig, "txtHONumber").Text = strNew
            ' The company tab holds no GL integration box: the first update of the screen saves it.
            frmConfig.Update()
            ' Checked twice: the table row, and then GetSystemConfigurationValue, which shows the
            ' saved value also reached the configuration the program reads.
            Assert.Equal(strNew, ConfigValue("HO_Number"))
            Assert.Equal(strNew, Utility.Utility.GetSystemConfigurationValue("HO_Number"))
        Finally
            frmConfig.Dispose()
            ' UpdateRCMSKey restores the key whether or not the asserts passed.
            Call New SystemConfigurationDAL().UpdateRCMSKey("HO_Number", strOld)
        End Try
    End Sub

    ''' <summary>
    ''' An empty STR auto-process setting, as the validation utility inserts a missing key, shows
    ''' its box unticked, and the screen opens with the other settings shown.
    ''' </summary>
    <Fact>
    Public Sub EmptySTRAutoProcessSettingShowsUnticked()
        Dim strOld As String = ConfigValue("STR_Auto_Process")
        ' The empty value is written before SignIn, so the lists SignIn loads already hold the
        ' empty setting.
        Call New SystemConfigurationDAL().UpdateRCMSKey("STR_Auto_Process", "")
        SignIn()
        Dim frmConfig As New Zenbevel.frmSystemConfiguration
        Try
            frmConfig.Show()
            Application.DoEvents()
            Assert.False(Ctl(Of CheckBox)(frmConfig, "chkSTRAutoProcess").Checked)
            ' The caption box matching Invoice_Caption shows the screen went on loading past the
            ' empty setting.
            Assert.Equal(ConfigValue("Invoice_Caption"), Ctl(Of TextBox)(frmConfig, "txtCaption").Text)
        Finally
            frmConfig.Dispose()
            Call New SystemConfigurationDAL().UpdateRCMSKey("STR_Auto_Process", strOld)
            ' Reloads the configuration list after the restore, so later tests do not find the
            ' empty value still cached.
            Zenbevel.ModUtlGlobalFunctions.AddSystemConfigurationListToHashTable()
        End Try
    End Sub

    ''' <summary>
    ''' Deleting a toolbar row moves the rows below it up one slot, and their icons with them: the
    ''' update saves the second button, now the first, with its own icon.
    ''' </summary>
    <Fact>
    Public Sub DeletedToolbarRowTakesItsIconAlong()
        SignIn()
        Dim objDAL As New ToolBarCustomizationDAL
        Dim lstButtons As New List(Of Model.ToolBarCustomization)
        ' Two buttons for group 3 at indices 1 and 2: red first, blue second. Each tooltip carries
        ' its colour's name, so the surviving row can be identified.
        For Each objColour As Drawing.Color In {Drawing.Color.Red, Drawing.Color.Blue}
            Dim objButton As New Model.ToolBarCustomization
            objButton.Group = New Model.SecurityGroup
            objButton.Group.GroupID = 3
            objButton.ButtonIndex = lstButtons.Count + 1
            objButton.Caption = ""
            objButton.ToolTip = objColour.Name
            objButton.LinkScreenName = If(lstButtons.Count = 0, "frmDefShop", "frmSystemConfiguration")
            objButton.Status = True
            objButton.SortOrder = objButton.ButtonIndex
            ' All three resources are disposed by one Using. ToArray copies the bytes out before
            ' the stream goes.
            Using bmpIcon As New Drawing.Bitmap(16, 16), g As Drawing.Graphics = Drawing.Graphics.FromImage(bmpIcon), msIcon As New IO.MemoryStream
                g.Clear(objColour)
                ' JPEG is lossy, which is why the pixel check later takes a range rather than
                ' exactly Color.Blue.
                bmpIcon.Save(msIcon, Drawing.Imaging.ImageFormat.Jpeg)
                objButton.Image = msIcon.ToArray()
            End Using
            objButton.ActivityLog = New Model.ActivityLog
            Logged(objButton.ActivityLog, "Toolbar Customization")
            lstButtons.Add(objButton)
        Next
        Assert.True(objDAL.Add(lstButtons))
        Dim frmToolbar As New Zenbevel.frmToolbarCustomization
        Try
            frmToolbar.Show()
            Application.DoEvents()
            ' Choosing group 3 loads that group's buttons into grdAllRecords.
            Ctl(Of ComboBox)(frmToolbar, "ddlGroups").SelectedValue = 3
            Dim grdButtons As Janus.Windows.GridEX.GridEX = Ctl(Of Janus.Windows.GridEX.GridEX)(frmToolbar, "grdAllRecords")
            ' Row 0 becomes current, so the delete button acts on the red button.
            grdButtons.Row = 0
            ' The Delete cell's button of the first row (column 10).
            frmToolbar.GetType().GetMethod("grdAllRecords_ColumnButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frmToolbar, New Object() {grdButtons, New Janus.Windows.GridEX.ColumnActionEventArgs(grdButtons.RootTable.Columns(10))})
            frmToolbar.Update()
            Dim dtSaved As DataTable = objDAL.GetAllRecords(3)
            Assert.Single(dtSaved.Rows)
            ' One row is left and it is the blue one, so the shift moved the second button into
            ' the first slot.
            Assert.Equal("Blue", dtSaved.Rows(0)("ToolTip").ToString())
            Using msSaved As New IO.MemoryStream(CType(dtSaved.Rows(0)("Image"), Byte())), bmpSaved As New Drawing.Bitmap(msSaved)
                ' The centre pixel of the 16×16 icon: strong blue and little red mark the blue
                ' icon, not the red one.
                Dim objPixel As Drawing.Color = bmpSaved.GetPixel(8, 8)
                Assert.True(objPixel.B > 200 AndAlso objPixel.R < 50, objPixel.ToString())
            End Using
        Finally
            frmToolbar.Dispose()
            ' Removes group 3's buttons. The last three arguments match what Logged put in each
            ' button's activity log.
            objDAL.Delete(3, -1, "Toolbar Customization", 1)
        End Try
    End Sub

    <Fact>
    Public Sub ValidationFindsAndInsertsAMissingConfigurationKey()
        SignIn()
        ' A key of the reference list (ZenbevelObjects\RCMSKeys.xml) that the program never reads.
        Dim strKey As String = "Customer_Display_Message"
        Dim objDAL As New DALReports
        ' The key is removed so the validation screen has exactly one missing key to find.
        objDAL.GetDataTable("DELETE FROM tblRCMSConfiguration WHERE config_name = 'Customer_Display_Message'")
        Dim frmCheck As New Zenbevel.frmValidations
        Try
            frmCheck.Show()
            Application.DoEvents()
            ' More than 100 listed tables shows the screen loaded its reference list.
            Assert.True(Ctl(Of ListBox)(frmCheck, "lstAllTables").Items.Count > 100)
            Click(frmCheck, "btnFindMissingObjects_Click")
            ' The test database is expected to hold every listed table.
            Assert.Equal(0, Ctl(Of ListBox)(frmCheck, "lstMissingTables").Items.Count)

            Click(frmCheck, "btnValidateData_Click")
            Dim lstMissing As ListBox = Ctl(Of ListBox)(frmCheck, "lstRCMSConfigMissingValues")
            Assert.Equal(1, lstMissing.Items.Count)
            ' The item shows the key's number in brackets before its name; the cleanup below
            ' passes the same number to InsertRCMSKeys.
            Assert.Equal("[178] " & strKey, lstMissing.GetItemText(lstMissing.Items(0)))

            Click(frmCheck, "btnInsertMissingRCMSKeys_Click")
            ' Exactly one row: the key was inserted once, not twice.
            Assert.Equal(1, objDAL.GetDataTable("SELECT config_no FROM tblRCMSConfiguration WHERE config_name = 'Customer_Display_Message'").Rows.Count)
        Finally
            frmCheck.Dispose()
            ' The key is re-inserted only if the screen's insert did not happen, so other tests
            ' never find it missing and it is never duplicated.
            If objDAL.GetDataTable("SELECT config_no FROM tblRCMSConfiguration WHERE config_name = 'Customer_Display_Message'").Rows.Count = 0 Then
                Call New ValidationsDAL().InsertRCMSKeys("178", strKey, "")
            End If
        End Try
    End Sub

    <Fact>
    Public Sub HiddenTickOfAProductScreenPartIsSaved()
        SignIn()
        Dim frmCustomize As New Zenbevel.frmCustomizeformControls
        Dim objDAL As New DALReports
        Try
            frmCustomize.Show()
            Application.DoEvents()
            Dim grdParts As Janus.Windows.GridEX.GridEX = Ctl(Of Janus.Windows.GridEX.GridEX)(frmCustomize, "grdAllRecords")
            ' The grid must accept edits for the Hidden tick to stand for a user's change.
            Assert.Equal(Janus.Windows.GridEX.InheritableBoolean.True, grdParts.AllowEdit)
            Dim dtParts As DataTable = CType(grdParts.DataSource, DataTable)
            ' The tick is set on the bound DataTable itself, which is what Save then reads.
            dtParts.Select("ControlName = 'lblSupplier'")(0)("Hidden") = True
            frmCustomize.Save()
            Assert.Equal(1, objDAL.GetDataTable("SELECT ControlName FROM tblDefScreenCustomization WHERE ControlName = 'lblSupplier' AND Hidden = 1").Rows.Count)
        Finally
            frmCustomize.Dispose()
            ' Clears Hidden on every lblSupplier row, whatever the test left.
            objDAL.GetDataTable("UPDATE tblDefScreenCustomization SET Hidden = 0 WHERE ControlName = 'lblSupplier'")
        End Try
    End Sub

    <Fact>
    Public Sub LanguageScriptListsTheControlsInsideAFormsPanels()
        ' The script goes to LangScript beside the program (here the test runner).
        IO.Directory.CreateDirectory(IO.Path.Combine(Application.StartupPath, "LangScript"))
        ' The script file is named after the form, so a unique form name gives this test a file of
        ' its own.
        Dim strName As String = Unique("frmLang")
        Dim frmOpen As New Form With {.Name = strName, .Text = "Lang Test"}
        Dim pnlInner As New Panel With {.Name = "pnlInner"}
        pnlInner.Controls.Add(New Label With {.Name = "lblInner", .Text = "Inner caption"})
        frmOpen.Controls.Add(pnlInner)
        Dim frmScript As New Zenbevel.frmLangScript
        Try
            ' Shown so the form is open when the script button runs.
            frmOpen.Show()
            Click(frmScript, "Button1_Click")
            Dim strScript As String = IO.File.ReadAllText(IO.Path.Combine(Application.StartupPath, "LangScript", strName & ".txt"))
            ' The label sits inside a panel, so a match shows nested controls are reached.
            Assert.Contains("GetFormID_LangScript('" & strName & "') AND ControlType='Label' and ControlName='lblInner'", strScript)
            Assert.Contains("N'Inner caption'", strScript)
        Finally
            frmOpen.Dispose()
            frmScript.Dispose()
            IO.File.Delete(IO.Path.Combine(Application.StartupPath, "LangScript", strName & ".txt"))
        End Try
    End Sub

    ''' <summary>
    ''' Signs in as admin with the lists the program loads. MessageBoxes.Start comes last, so each
    ''' test records only the boxes shown after sign-in.
    ''' </summary>
    Friend Shared Sub SignIn()
        LoadConfiguration()
        Zenbevel.ModUtlGlobalFunctions.SetVariablesBeforeLogin()
        Zenbevel.ModUtlGlobalFunctions.gObjUserInfo = New SecurityUserDAL().FindValidUser("admin", "admin")
        Zenbevel.ModUtlGlobalFunctions.AddUserFormListToHashTable()
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Zenbevel.ModConfigurationLists.AddConfigurationListsToHashTable()
        MessageBoxes.Start()
    End Sub

    Private Shared Function ConfigValue(ByVal strName As String) As String
        ' Rows(0) requires the key to exist; a missing key raises an error rather than returning
        ' an empty string.
        Return New DALReports().GetDataTable("SELECT config_value FROM tblRCMSConfiguration WHERE config_name = '" & strName & "'").Rows(0)(0).ToString()
    End Function

    Friend Shared Sub Click(ByVal frm As Form, ByVal strHandler As String)
        ' Calls a non-public handler with the form as sender. DoEvents afterwards lets queued
        ' window messages run before the caller's asserts.
        frm.GetType().GetMethod(strHandler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, New Object() {frm, EventArgs.Empty})
        Application.DoEvents()
    End Sub

End Class
