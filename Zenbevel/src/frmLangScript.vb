' Generates T-SQL seed scripts for a translation table by walking the controls of every open form
' and recording their visible captions. Button1_Click goes through the open forms and has
' Create_Language_Script recurse through each control tree. Write_TextFile appends one guarded
' INSERT per caption to the strLangSQL builder, which is then written to that form's .txt file
' under LangScript and cleared. btnCompile_Click later joins all those .txt files into one
' CompileScript.sql. GetMenuName and GetMenuDropdown look up a menu item's name from its caption.
Imports System.Text
Imports System.IO
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls

Public Class frmLangScript
    ''' <summary>
    ''' Receives whatever the recursive scan returns; Button1_Click resets it to Nothing after each
    ''' form.
    ''' </summary>
    Dim dtLangScript As DataTable
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim _Form As Form
        Dim streamWriter As StreamWriter
        Dim frmName As String
        Dim Dt As DataTable

        ' The main MDI window and this tool form are skipped, so only forms the user has already
        ' opened get scripted.
        For Each _Form In Application.OpenForms()
            If Not TypeOf _Form Is MDIParent1 And Not TypeOf _Form Is frmLangScript Then
                frmName = _Form.Name

                ' The builder is set to Nothing after each form, so it is re-created here before
                ' the scan appends to it.
                If strLangSQL Is Nothing Then
                    strLangSQL = New StringBuilder
                End If

                ' Name and caption are joined with a hyphen because Create_Language_Script splits
                ' its second argument at the first hyphen, e.g. frmCustomer-Customer Entry.
                Dt = Create_Language_Script(_Form, _Form.Name & "-" & _Form.Text)

                If Not System.IO.File.Exists("\LangScript\" & frmName & ".txt") Then
                    ' A StreamWriter built from a path replaces any existing file, so a rerun
                    ' overwrites the form's script rather than appending to it.
                    streamWriter = New StreamWriter(Application.StartupPath & "\LangScript\" & frmName & ".txt")
                Else
                    streamWriter.Write("")
                End If

                streamWriter.Write(strLangSQL.ToString())
                streamWriter.AutoFlush = True
                ' Clearing the builder and dtLangScript keeps one form's statements out of the
                ' next form's file.
                strLangSQL = Nothing
                streamWriter.Close()
                dtLangScript = Nothing
            End If

        Next

    End Sub
    ''' <summary>
    ''' Recursively walks objCtrl's child controls and records one script entry per caption-bearing
    ''' control through Write_TextFile. Containers first get their own entry (tab pages, list
    ''' heading, group text, template button) and are then descended into under the same form key.
    ''' </summary>
    Private Function Create_Language_Script(ByVal objCtrl As Control, ByVal frmName As String) As DataTable
        Dim objCont As Control
        Dim frmTitle As String
        ' frmName must contain a hyphen. The text before the first hyphen becomes the form key and
        ' the rest the caption. With no hyphen, InStr returns 0 and Mid receives a length of -1,
        ' which raises an error.
        frmTitle = Mid(frmName, 1, InStr(frmName, "-") - 1)
        frmName = Mid(frmName, (InStr(frmName, "-") + 1), Len(frmName))
        Dim i As Integer
        If TypeOf objCtrl Is Form Then
            Write_TextFile(objCtrl.Name, "FormTitle", "FormTitle", objCtrl.Text)
        End If
        i = 0
        For Each objCont In objCtrl.Controls
            If TypeOf objCont Is Form Then
                ' A nested form changes the key for every entry after it in this loop, including
                ' the entries of later siblings, because frmTitle is not reset.
                frmTitle = objCont.Name
            End If
            If objCont.HasChildren Then    ' Control for Tab 
                If TypeOf objCont Is TabControl Then
                    Dim objTab As TabControl
                    objTab = objCont
                    Dim strName As String
                    Dim TABpage As TabPage
                    For Each TABpage In objTab.TabPages
                        strName = TABpage.Name
                        Write_TextFile(frmTitle, "Tab", objTab.Name & "." & strName, TABpage.Text)
                    Next
                ElseIf TypeOf objCont Is uiListControl Then
                    Dim objList As uiListControl
                    objList = CType(objCont, uiListControl)
                    Write_TextFile(frmTitle, "utlList", objList.Name & ".lblHeading", objList.lblHeading.Text)
                ElseIf TypeOf objCont Is GroupBox Then
                    If objCont.Text <> "" Then
                        Write_TextFile(frmTitle, "GroupBox", objCont.Name, objCont.Text)
                    End If
                ElseIf TypeOf objCont Is uiCtrlReportTemplate Then
                    Dim objRPt As uiCtrlReportTemplate
                    objRPt = CType(objCont, uiCtrlReportTemplate)
                    Write_TextFile(frmTitle, "utlReportTemplate", objRPt.Name & ".lblRptTemp", objRPt.btnManageTemplate.Text)
                End If
                ' Recursing with the key rejoined to the caption files every descendant under the
                ' same form. The container itself still falls through to the leaf checks below.
                dtLangScript = Create_Language_Script(objCont, frmTitle & "-" & frmName)

            End If


            If TypeOf objCont Is Label Then    ' Control for Labels 
                Dim objlbl As Label
                objlbl = CType(objCont, Label)
                Write_TextFile(frmTitle, "Label", objCont.Name, objCont.Text)
            ElseIf TypeOf objCont Is GridEX Then    ' Control for GridEX
                Dim objGrid As Janus.Windows.GridEX.GridEX
                Dim intj As Integer
                objGrid = CType(objCont, Janus.Windows.GridEX.GridEX)
                ' Columns are read only when a data source is bound. Each visible column is
                ' written as grid name dot column key with its caption as the value, e.g.
                ' grdItems.ItemCode.
                If Not objGrid.DataSource Is Nothing Then
                    For intj = 0 To objGrid.RootTable.Columns.Count - 1
                        If objGrid.RootTable.Columns(intj).Visible Then
                            Write_TextFile(frmTitle, "Grid", objGrid.Name & "." & objGrid.RootTable.Columns(intj).Key, objGrid.RootTable.Columns(intj).Caption)
                        End If
                    Next intj
                End If
            ElseIf TypeOf objCont Is MultiColumnCombo Then    ' Control for MultiColumnCombo
                Dim objCombo As Janus.Windows.GridEX.EditControls.MultiColumnCombo
                Dim intj As Integer
                objCombo = CType(objCont, Janus.Windows.GridEX.EditControls.MultiColumnCombo)
                ' Same rule as for the grid, applied to the drop-down list's columns.
                If Not objCombo.DataSource Is Nothing Then
                    For intj = 0 To objCombo.DropDownList.Columns.Count - 1
                        If objCombo.DropDownList.Columns(intj).Visible Then
                            Write_TextFile(frmTitle, "MultiColumnCombo", objCombo.Name & "." & objCombo.DropDownList.Columns(intj).Key, objCombo.DropDownList.Columns(intj).Caption)
                        End If
                    Next intj
                End If

            ElseIf TypeOf objCont Is Button Then    ' Control for Buttons
                Dim objButton As Button
                objButton = CType(objCont, Button)
                ' A button with blank text falls back to its name from the fourth character on, so
                ' btnSave gives Save.
                Write_TextFile(frmTitle, "CommandButtonToolTip", objButton.Name, IIf(objButton.Text.Trim = "", Mid(objButton.Name, 4, Len(objButton.Name)), objButton.Text))
            ElseIf TypeOf objCont Is CheckBox Then    ' Control for CheckBox
                Dim objCheck As CheckBox
                objCheck = CType(objCont, CheckBox)
                Write_TextFile(frmTitle, "CheckBox", objCheck.Name, objCheck.Text)
            ElseIf TypeOf objCont Is RadioButton Then    ' Control for RadioButton
                Dim objRadio As RadioButton
                objRadio = CType(objCont, RadioButton)
                Write_TextFile(frmTitle, "RadioButton", objRadio.Name, objRadio.Text)
            End If

            i += 1

        Next

        Return dtLangScript

    End Function
    ''' <summary>
    ''' Appends one T-SQL block that inserts a tblLanguageBasedControls row only when no row with
    ''' the same form, control type and control name exists. Running the script twice therefore adds
    ''' no duplicates.
    ''' </summary>
    Private Sub Write_TextFile(ByVal FormName As String, ByVal ControlType As String, ByVal ControlName As String, ByVal ControlValue As String)
        Dim frmid As String
        ' A control named Menu gets the literal FormID 9999 in the INSERT, while the existence
        ' check still resolves the form through dbo.GetFormID_LangScript.
        If ControlName = "Menu" Then
            frmid = "9999"
        Else
            frmid = "dbo.GetFormID_LangScript('" & FormName & "')"
        End If
        ' Only the caption has its single quotes doubled, so Owner's becomes N'Owner''s'. It is
        ' stored as a Unicode literal in ENGL_US, and Urdu_PK and Arabic_UAE are inserted as empty
        ' strings.
        strLangSQL.AppendLine("If not Exists(SELECT * FROM tblLanguageBasedControls WHERE FormID = dbo.GetFormID_LangScript('" & FormName & "') AND ControlType='" & ControlType & "' and ControlName='" & ControlName & "' ) " & vbCrLf & "  Begin " & vbCrLf & "  INSERT INTO [dbo].[tblLanguageBasedControls] ([FormID],[ControlType],[ControlName],[ENGL_US],[Urdu_PK],[Arabic_UAE]) " & vbCrLf & "  VALUES (" & frmid & ",'" & ControlType & "','" & ControlName & "',N'" & Replace(ControlValue, "'", "''") & "','', '')")
        strLangSQL.AppendLine("End")
        ' The extra blank line separates the blocks in the output file.
        strLangSQL.AppendLine(vbCrLf)
    End Sub
    Private Sub ExcelExport(ByVal dt As DataTable)

    End Sub
    ''' <summary>
    ''' Returns the Name of the first drop-down item of objMenuItem whose Text equals formID, or
    ''' Nothing if no item at this level matches.
    ''' </summary>
    Private Function GetMenuDropdown(ByVal objMenuItem As ToolStripMenuItem, ByVal formID As String) As String
        Dim MenuName As String
        ' Declared without a type, so Text, Name and HasDropDownItems are resolved at run time on
        ' each item.
        Dim ObjMenu
        Try
            For Each ObjMenu In objMenuItem.DropDownItems


                If TypeOf ObjMenu Is ToolStripDropDownItem Then
                    If ObjMenu.Text = formID Then
                        MenuName = ObjMenu.Name
                        Exit For
                    End If
                    If ObjMenu.HasDropDownItems Then

                        GetMenuDropdown(CType(ObjMenu, ToolStripMenuItem), formID)

                    End If

                End If
            Next
            Return MenuName
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Searches a newly constructed MDIParent1 rather than the open window. Only the first level
    ''' below each top-level menu is checked, skipping separators. Returns the matching item's Name,
    ''' or Nothing when no caption matches.
    ''' </summary>
    Function GetMenuName(ByVal formCaption As String) As String
        Dim objMenu As MDIParent1
        Dim objMenuItem As ToolStripMenuItem
        Dim i As Integer

        Try
            objMenu = New MDIParent1
            For Each objMenuItem In objMenu.MenuStrip.Items
                For i = 0 To objMenuItem.DropDownItems.Count - 1
                    If Not objMenuItem.DropDownItems(i).GetType() Is GetType(ToolStripSeparator) _
                    AndAlso objMenuItem.DropDownItems(i).Text = formCaption Then
                        Return objMenuItem.DropDownItems(i).Name
                    End If
                Next
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Sub btnCompile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompile.Click
        ReadDirectoryFiles(Application.StartupPath & "\LangScript", "*.txt")
    End Sub
    ''' <summary>
    ''' Concatenates every file in Directory that matches Extension, each followed by a line break,
    ''' into LangScript\CompileScript.sql under the startup path. Files are taken in whatever order
    ''' Directory.GetFiles returns, which is not guaranteed to be sorted.
    ''' </summary>
    Function ReadDirectoryFiles(ByVal Directory As String, Optional ByVal Extension As String = "*.txt", Optional ByVal Index As Integer = 1)
        Dim objStringBuilder As New StringBuilder()
        Dim objStream As TextWriter
        Dim objCol As New Collection
        Dim strArray() As String
        Dim strScript As String
        strArray = System.IO.Directory.GetFiles(Directory, Extension)
        For Each strScript In strArray
            Dim objStreamReader As StreamReader
            objStreamReader = New StreamReader(strScript)
            objStringBuilder.AppendLine(objStreamReader.ReadToEnd)
            objStreamReader.Close()
        Next
        If Not System.IO.File.Exists("\LangScript\CompileScript.sql") Then
            ' The output ends in .sql, so the *.txt pattern used by btnCompile_Click does not pick
            ' it up on the next compile, and an existing file is overwritten.
            objStream = New StreamWriter(Application.StartupPath & "\LangScript\CompileScript.sql")
        Else
            objStream.Write("")
        End If
        objStream.Write(objStringBuilder.ToString)
        objStringBuilder = Nothing
        objStream.Flush()
        objStream.Close()
    End Function

    Private Sub frmLangScript_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The icon comes from the shared image list. Any failure is swallowed, so the form
            ' still opens with its default icon.
            Me.Icon = Icon.FromHandle(CType(gobjMyImageListForOperationBar.Images.Item("Zenbevel2"), Drawing.Bitmap).GetHicon)
        Catch ex As Exception

        End Try
    End Sub
End Class
