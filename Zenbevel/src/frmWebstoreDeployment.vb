' Runs a folder of database scripts in the order given by an XML list and shows the outcome of
' each script in a grid. The list is loaded into the grid from a DataSet. Each file is first
' checked for existence in the chosen folder, and the scripts run only if every file is present.
' Each script's text is then sent to DALReports.ExecuteQuery. Grid columns are shared by position
' across the checking, executing and link-click code: column 0 holds the file name, 1 the check
' status, 2 the run status and 3 the detail message.
Imports Janus.Windows.GridEX
Imports DAL.DALUtilities
Imports DAL

Public Class frmWebstoreDeployment
    Implements IGeneral


    ''' <summary>
    ''' Cancelling the event keeps the current keyboard input language whenever a switch is
    ''' requested while this form is active.
    ''' </summary>
    Private Sub frmWebstoreDeployment_InputLanguageChanging(ByVal sender As System.Object, ByVal e As System.Windows.Forms.InputLanguageChangingEventArgs) Handles Me.InputLanguageChanging
        e.Cancel = True
    End Sub

    Private Sub frmWebstoreDeployment_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Each shortcut acts only while its button is enabled. This blocks Ctrl+U during a run,
        ' because Update disables btnUpdate until it finishes.
        If e.Control And e.KeyCode = Keys.X Then

            If btnExit.Enabled = True Then
                Dim ega As New EventArgs
                btnExit_Click(btnExit, ega)
            End If

        ElseIf e.Control And e.KeyCode = Keys.U Then
            If btnUpdate.Enabled = True Then
                Update()
            End If

        End If

    End Sub

    Private Sub frmWebstoreDeployment_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' These record-navigation and editing buttons are disabled because this form only deploys
        ' scripts and has no records to browse or edit.
        btnFirst.Enabled = False
        btnPrevious.Enabled = False
        btnNext.Enabled = False
        btnLast.Enabled = False
        btnNew.Enabled = False
        btnSave.Enabled = False
        btnDelete.Enabled = False
        btnCancel.Enabled = False
        btnUpdate.Visible = True
        ' The grid stays hidden until the first run, because Bind only fills it inside Update.
        grdEmail.Visible = False
        btnUpdate.Focus()


        TextBox1.Text = "E:\vss\zenbevelnew\Zenbevel New\Zenbevel\bin\webstore Scripts"
    End Sub

    Private Sub frmWebstoreDeployment_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Forcing the Maximized state on every resize means any attempt to restore or shrink the
        ' window snaps it back to full size.
        Me.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim fold As New FolderBrowserDialog
        Dim result As DialogResult
        ' Rooting the dialog at the desktop lets the user browse the whole machine. A cancelled
        ' dialog leaves the current folder text unchanged.
        fold.RootFolder = System.Environment.SpecialFolder.Desktop
        fold.ShowNewFolderButton = False
        result = fold.ShowDialog()
        If result = DialogResult.OK Then
            TextBox1.Text = fold.SelectedPath
        End If
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click

        Update()

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub grdEmail_LinkClicked(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdEmail.LinkClicked

        ' Rows whose check or run failed show their column-3 detail as an error. Rows that were
        ' never checked or run, with column 1 or 2 still empty, show nothing. All other rows show
        ' the detail as information.
        If grdEmail.CurrentRow.Cells(2).Text = "Error" Or grdEmail.CurrentRow.Cells(1).Text = "Not Found." Then
            ShowErrorMessage(grdEmail.CurrentRow.Cells(3).Text)
            Exit Sub
        End If
        If grdEmail.CurrentRow.Cells(2).Text = "" Or grdEmail.CurrentRow.Cells(1).Text = "" Then Exit Sub
        ShowInformationMessage(grdEmail.CurrentRow.Cells(3).Text)

    End Sub

    Private Sub Bind()
        Try
            Dim ds As New DataSet
            ' The relative path is resolved against the process's current directory. Each element
            ' named File in the XML becomes a row of the "File" table bound below, so the row
            ' order is the run order. Rebinding on every run starts with fresh, empty status
            ' cells.
            ds.ReadXml("..\..\Utilities\Webstore\webstoreDeploymentScriptsList.xml")
            With grdEmail
                .DataSource = ds
                .DataMember = "File"
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


#Region " Check Files Avaibility "


    ' This function check the availability of the files before executing 

    Private Function VarifyFiles() As Boolean
        Try
            grpProgress.Visible = True
            ' One progress step per grid row. The guarded increment below keeps Value from passing
            ' Maximum.
            ProgressBar1.Maximum = grdEmail.GetRows.Length
            grpProgress.Text = "Checking Files..."
            grpProgress.BringToFront()
            grpProgress.Visible = True

            Dim FileName As String = ""
            Dim FileStatus As Boolean = True
            Dim Row As GridEXRow
            Dim FileExist As Boolean
            ' Every row is checked rather than stopping at the first miss, so all missing files
            ' are marked together. MoveTo makes the grid's current row follow the progress.
            For Each Row In grdEmail.GetRows
                grdEmail.MoveTo(Row)
                Row.BeginEdit()
                ' The path is the trimmed folder, a backslash and the trimmed file name. For
                ' example, folder "C:\s " and name "a.sql" give "C:\s\a.sql".
                FileName = TextBox1.Text.Trim & "\" & Row.Cells(0).Text.Trim
                FileExist = System.IO.File.Exists(FileName)
                If FileExist Then
                    Row.Cells(1).Value = "Varified"
                    Row.Cells(3).Value = "File is available"
                Else
                    Row.Cells(1).Value = "Not Found."
                    Row.Cells(3).Value = "File does not exist in this folder."
                    FileStatus = False
                End If
                Row.EndEdit()

                If ProgressBar1.Maximum > ProgressBar1.Value Then
                    ProgressBar1.Value = ProgressBar1.Value + 1
                End If
                ' DoEvents lets the grid and progress bar repaint during the loop. It also
                ' processes other pending input.
                Application.DoEvents()
            Next
            grpProgress.Visible = False
            grpProgress.SendToBack()
            ' Resetting to 0 matters because Update reuses the same progress bar for the execution
            ' pass right after this check.
            ProgressBar1.Value = 0
            grdEmail.MoveFirst()
            Return FileStatus

        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "IGeneral Implementation"

    ''' <summary>
    ''' Apart from Update, the members in this region have empty bodies. The Boolean functions among
    ''' them therefore return False.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub


    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

        ' Disabling the button, and re-enabling it in Finally, prevents a second run from starting
        ' during a run, including one started through DoEvents. The button comes back even if Bind
        ' or VarifyFiles throws.
        btnUpdate.Enabled = False
        Try
            Bind()

            grdEmail.Visible = True

            ' No script runs unless every listed file exists, so a missing file cannot leave the
            ' database partly updated.
            If VarifyFiles() Then

                Dim DALWestore As New DALReports
                ProgressBar1.Maximum = grdEmail.GetRows.Length
                grpProgress.Text = "Executing Scripts..."
                grpProgress.BringToFront()
                grpProgress.Visible = True
                Label1.Text = "Executing"
                Dim strFullPath As String
                Dim strQuery As String
                Dim AllExecuted As Boolean = True
                Dim Row As GridEXRow
                For Each Row In grdEmail.GetRows
                    strFullPath = TextBox1.Text.Trim & "\" & Row.Cells(0).Text.Trim
                    Label2.Text = Row.Cells(0).Text
                    Dim grFile As New System.IO.FileInfo(strFullPath)
                    ' The whole file is read as one query string, so each script is sent in a
                    ' single ExecuteQuery call.
                    Using reader As System.IO.StreamReader = grFile.OpenText
                        strQuery = reader.ReadToEnd
                    End Using
                    Row.BeginEdit()
                    Try
                        If DALWestore.ExecuteQuery(strQuery, "", Nothing) Then
                            Row.Cells(2).Value = "Complete"
                            Row.Cells(3).Value = "Executed successfully"
                        Else
                            AllExecuted = False
                        End If
                    Catch ex As Exception
                        AllExecuted = False
                        Row.Cells(2).Value = "Error"
                        Row.Cells(3).Value = ex.Message.ToString
                        grdEmail.MoveTo(Row)
                        ShowErrorMessage("Click on the error link to view error detail")
                        Row.EndEdit()
                        btnUpdate.Enabled = True
                        Exit For
                    End Try
                    Row.EndEdit()
                    grdEmail.MoveTo(Row)

                    If ProgressBar1.Maximum > ProgressBar1.Value Then
                        ProgressBar1.Value = ProgressBar1.Value + 1
                    End If
                    Application.DoEvents()
                Next
                grpProgress.Visible = False
                grpProgress.SendToBack()
                ProgressBar1.Value = 0
                Label1.Text = ""
                Label2.Text = ""
                grdEmail.MoveFirst()

                ' For example, with three scripts where the second returns False, the first and
                ' third still run, and the user sees the "Not all scripts" message.
                If AllExecuted Then
                    ShowInformationMessage("Database updated successfully.")
                Else
                    ShowErrorMessage("Not all scripts executed successfully.")
                End If
            Else

                ShowErrorMessage("Some files not found please make sure the availability.")
            End If
        Finally
            btnUpdate.Enabled = True
        End Try

    End Function

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons

    End Sub

#End Region

End Class
