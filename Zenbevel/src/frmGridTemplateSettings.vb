' Lets the user save the grid's current layout as a template, clear all saved templates, or delete
' chosen ones for one grid on one form. When "delete specific" is chosen, the list is filled from
' layout files in GridLayouts named by group ID, grid name and form name. The text after "$" in
' each file name is a template ID, which is looked up in tblReportTemplateMain to get its name. On
' OK, the checked names are mapped back to IDs for deletion. The two-argument constructor sets the
' grid and form name that both handlers read.
Imports DAL
Public Class frmGridTemplateSettings

    Private _MyGrid As Janus.Windows.GridEX.GridEX
    Private _FormName As String

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub New(ByVal grd As Janus.Windows.GridEX.GridEX, ByVal frmName As String)

        Me.New()
        _MyGrid = grd
        _FormName = frmName

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If optSave.Checked = True Then
            'Save
            Call saveGridTemplatete(_MyGrid, _FormName, "")
        ElseIf optClearAll.Checked = True Then
            'Clear All
            Call deleteGridTemplates(_MyGrid.Name, _FormName)
        ElseIf optDeleteSpecific.Checked = True Then
            'Clear Specific
            Dim delDefault As Boolean = False
            Dim SPEC_IDs As String = ""
            For Each items As Object In lstColumns.CheckedItems
                ' "Default" stands for the layout file without a template suffix, not a database
                ' row, so it is deleted apart from the named templates.
                If items.ToString <> "Default" Then
                    SPEC_IDs += "'" & items.ToString.Replace("'", "''") & "',"
                Else
                    delDefault = True
                End If
            Next
            If delDefault = True Then
                Call deleteDefault(_MyGrid.Name, _FormName, "", False)
                lstColumns.Items.Remove("Default")
            End If
            ' If only Default was checked, or nothing was checked, the message is shown and the
            ' form closes without querying the database.
            If SPEC_IDs = "" Then
                ShowValidationMessage(GetMessageString("gMSGSpecificTemplatesDeleted"))
                Me.Close()
                Exit Sub
            End If
            ' Drops the trailing comma, e.g. "'A','B'," becomes "'A','B'".
            SPEC_IDs = SPEC_IDs.Substring(0, Len(SPEC_IDs) - 1)

            ' Names are matched only within this form's REPORT_REFERENCE.
            Dim SqlStr As String = "Select TEMPLATE_MAIN_ID From tblReportTemplateMain Where TEMPLATE_NAME In (" & SPEC_IDs & ") AND REPORT_REFERENCE = '" & _FormName.Replace("'", "''") & "'"
            Dim db As New DALReports
            Dim dt As DataTable = db.GetDataTable(SqlStr)
            Dim newIDs As String = ""
            For Each row As DataRow In dt.Rows
                ' Joins the IDs with commas, e.g. rows with IDs 5 and 9 give "5,9".
                newIDs += IIf(newIDs = "", "", ",") & row("TEMPLATE_MAIN_ID").ToString
            Next
            Call deleteSpecific(_MyGrid.Name, _FormName, newIDs)

            ShowValidationMessage(GetMessageString("gMSGSpecificTemplatesDeleted"))
        End If
        Me.Close()
    End Sub

    Private Sub optDeleteSpecific_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDeleteSpecific.CheckedChanged
        If optDeleteSpecific.Checked = True Then
            lstColumns.Items.Clear()
            Me.Width = 370
            Me.Height = 354
            Dim SPEC_IDs As String = ""
            Dim SpecificFiles() As String
            ' The pattern matches files named GroupID_Grid_Form$ followed by any suffix.
            SpecificFiles = IO.Directory.GetFiles(Application.StartupPath & "\GridLayouts\", gObjUserInfo.GroupInfo.GroupID & "_" & _MyGrid.Name & "_" & _FormName & "$" & "*")
            For i As Integer = 0 To SpecificFiles.Length - 1
                ' Element 1 of the split is the text after the first "$", e.g. a path ending
                ' "3_grd_frm$12" gives "12", which is quoted as a template ID.
                SPEC_IDs += "'" & Split(SpecificFiles(i), "$", , CompareMethod.Binary)(1).ToString.Replace("'", "''") & "',"
            Next
            ' The same name with no "$" suffix is the default layout.
            If IO.File.Exists(Application.StartupPath & "\GridLayouts\" & gObjUserInfo.GroupInfo.GroupID & "_" & _MyGrid.Name & "_" & _FormName) Then
                lstColumns.Items.Add("Default")
            End If

            If SPEC_IDs <> "" Then
                Dim SqlStr As String = "Select TEMPLATE_NAME, TEMPLATE_MAIN_ID From tblReportTemplateMain Where TEMPLATE_MAIN_ID In (" & SPEC_IDs.Substring(0, Len(SPEC_IDs) - 1) & ")"
                Dim db As New DALReports
                Dim dt As DataTable = db.GetDataTable(SqlStr)
                For Each row As DataRow In dt.Rows
                    lstColumns.Items.Add(row("TEMPLATE_NAME").ToString)
                Next
            End If
        Else
            ' The dialog shrinks when the template list is not needed.
            Me.Width = 163
            Me.Height = 152
        End If
    End Sub

    Private Sub frmGridTemplateSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Use the toolbar as source of images list for the menu icon
        Try
            ' Any failure while setting the icon is ignored, so the form still opens.
            Me.Icon = System.Drawing.Icon.FromHandle(CType(gobjMyImageListForOperationBar.Images.Item("Zenbevel2"), System.Drawing.Bitmap).GetHicon)
        Catch exc As Exception
            'catching all the exceptions
        End Try
    End Sub
End Class
