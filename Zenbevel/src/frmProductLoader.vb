#Region " Imports... "
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports Janus.Windows.GridEX
Imports Model.Model
Imports DAL.DAL
Imports Utility.Modules.ProductLoader
Imports Utility.Utility

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmProductLoader
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    ''' <summary>
    ''' ApplySecurity indexes this collection by control name on every call, so it must be assigned
    ''' before that call. Any name that reads back as Nothing leaves the matching action disabled.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Chooses which enum sets the expected column count in IsValidate: EnumGrid when False,
    ''' EnumGridWithSizeColor when True.
    ''' </summary>
    Private blnWithSizeColor As Boolean = False

    ''' <summary>
    ''' Every control is created inside InitializeComponent. The IGeneral methods below use those
    ''' controls without null checks, so nothing may run before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Because of the Finally, the base Dispose still runs if disposing the component container
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label2 = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.UiCtrlGridBar1 = New uiCtrlGridBar
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbLineItem = New System.Windows.Forms.ComboBox
        Me.btnLoadFile = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnHelp = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnSaveProducts = New System.Windows.Forms.Button
        Me.Panel2.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = "Title"
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label2.Location = New System.Drawing.Point(2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(153, 24)
        Me.Label2.TabIndex = 17
        Me.Label2.Tag = ""
        Me.Label2.Text = "Product Loader"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Filter = "Excel Files|*.xls"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.UiCtrlGridBar1)
        Me.Panel2.Controls.Add(Me.grdAllRecords)
        Me.Panel2.Location = New System.Drawing.Point(6, 72)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1008, 482)
        Me.Panel2.TabIndex = 19
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(5, 3)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(998, 25)
        Me.UiCtrlGridBar1.TabIndex = 1
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.HideColumnsWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Location = New System.Drawing.Point(5, 31)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.Size = New System.Drawing.Size(996, 442)
        Me.grdAllRecords.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Line Item"
        '
        'cmbLineItem
        '
        Me.cmbLineItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLineItem.FormattingEnabled = True
        Me.cmbLineItem.Location = New System.Drawing.Point(81, 9)
        Me.cmbLineItem.Name = "cmbLineItem"
        Me.cmbLineItem.Size = New System.Drawing.Size(232, 21)
        Me.cmbLineItem.TabIndex = 1
        '
        'btnLoadFile
        '
        Me.btnLoadFile.Location = New System.Drawing.Point(333, 7)
        Me.btnLoadFile.Name = "btnLoadFile"
        Me.btnLoadFile.Size = New System.Drawing.Size(80, 23)
        Me.btnLoadFile.TabIndex = 2
        Me.btnLoadFile.Text = "Load File...."
        Me.btnLoadFile.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnHelp)
        Me.Panel1.Controls.Add(Me.btnLoadFile)
        Me.Panel1.Controls.Add(Me.cmbLineItem)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(6, 27)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1008, 39)
        Me.Panel1.TabIndex = 18
        '
        'btnHelp
        '
        Me.btnHelp.BackgroundImage = My.Resources.Resources.Help
        Me.btnHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnHelp.Location = New System.Drawing.Point(416, 7)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(27, 23)
        Me.btnHelp.TabIndex = 3
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.btnExit)
        Me.Panel3.Controls.Add(Me.btnSaveProducts)
        Me.Panel3.Location = New System.Drawing.Point(6, 558)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1008, 44)
        Me.Panel3.TabIndex = 19
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(953, 1)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 41)
        Me.btnExit.TabIndex = 10
        Me.btnExit.Tag = "HideText"
        Me.btnExit.Text = " "
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnSaveProducts
        '
        Me.btnSaveProducts.Location = New System.Drawing.Point(807, 1)
        Me.btnSaveProducts.Name = "btnSaveProducts"
        Me.btnSaveProducts.Size = New System.Drawing.Size(140, 40)
        Me.btnSaveProducts.TabIndex = 3
        Me.btnSaveProducts.Text = "Save Product >>>"
        Me.btnSaveProducts.UseVisualStyleBackColor = True
        '
        'frmProductLoader
        '
        Me.AccessibleDescription = "Reports"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProductLoader"
        Me.Text = "Product Loader"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel2.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbLineItem As System.Windows.Forms.ComboBox
    Friend WithEvents btnLoadFile As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' The designer ties this bar to grdAllRecords through MyGrid. ApplySecurity reaches into its
    ''' btnExport and btnPrint directly.
    ''' </summary>
    Friend WithEvents UiCtrlGridBar1 As uiCtrlGridBar
    Friend WithEvents btnSaveProducts As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button

#Region "Methods..."

#Region "Interface Methods..."

#Region "Set Button Images"

    ''' <summary>
    ''' The body is empty, so this call has no effect on this form.
    ''' </summary>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

#End Region

#Region "Set UserInterface Permission..."

    ''' <summary>
    ''' Mode is matched by the text of its enum member name. Save always disables loading. _New
    ''' enables loading only when the list holds "btnSave". Edit and Cancel leave btnLoadFile
    ''' unchanged. The export and print checks then run for every mode. They can only disable those
    ''' buttons and never re-enable them.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            If Mode.ToString = EnumDataMode.Save.ToString Then
                btnLoadFile.Enabled = False
            ElseIf Mode.ToString = EnumDataMode._New.ToString Then
                ' A control name missing from mobjControlList reads as Nothing, which means no
                ' permission, so the button stays disabled.
                If mobjControlList("btnSave") Is Nothing Then
                    btnLoadFile.Enabled = False
                Else
                    btnLoadFile.Enabled = True
                End If
            ElseIf Mode.ToString = EnumDataMode.Edit.ToString Then
            ElseIf Mode.ToString = EnumDataMode.Cancel.ToString Then
            End If
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch expException As Exception
            Throw expException
        End Try

    End Sub

#End Region

#Region "FillCombos Forms..."

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        ' The cached LineItems table must already be in gObjMyAppHashTable and must have at least
        ' one row, because row 0 is written to below. A missing key or an empty table throws, and
        ' the exception goes to the caller.
        Try
            ' Copy first, so that blanking row 0 and adding the Name column leave the shared
            ' cached table unchanged.
            Dim dtLineItems As DataTable = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.LineItems.ToString), DataTable).Copy
            ' Row 0 counts as "nothing chosen"; IsValidate rejects SelectedIndex 0.
            dtLineItems.Rows(0)("Product Code") = String.Empty
            Dim strMarketGroupExpression As String = "'(' + [Product Code] + ')   ' + [Line Item Name]"
            ' This is an expression column, so its value follows the row. For example, code "AB"
            ' and name "Shoes" give "(AB)   Shoes".
            dtLineItems.Columns.Add("Name", GetType(System.String), strMarketGroupExpression)
            cmbLineItem.DisplayMember = "Name"
            ' With this value member, SelectedValue gives the Line Item ID of the chosen row
            ' rather than the displayed text.
            cmbLineItem.ValueMember = "Line Item ID"
            ' The DataSource is set after the members, so the list binds with the right display
            ' and value from the start.
            cmbLineItem.DataSource = dtLineItems
        Catch expException As Exception
            Throw expException
        End Try
    End Sub
#End Region

#Region "GridFill"
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
    End Sub

#End Region

#Region "GridFill Style Setting"
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

        Try
            ' Clearing the sort keys keeps rows in file order, because IsValidate reads rows by
            ' index.
            grdAllRecords.RootTable.SortKeys.Clear()


            ' The form name and grid name are passed as plain strings, so renaming either one
            ' changes what this call receives.
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

        Catch expException As Exception
            Throw expException

        End Try

    End Sub
#End Region

#Region "Set Configuration Base Setting on UI"
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub
#End Region

#Region "Set Navigation Buttons Mode & State..."

    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
    End Sub

#End Region

#Region "ReSet Controls Forms..."

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
    End Sub

#End Region

#Region "Validations..."

    ''' <summary>
    ''' The checks run in a fixed order: a sheet is loaded, a line item is chosen, the column count
    ''' matches, and then each row's code passes. The first failure shows its message and returns
    ''' False. The result is True only when every check passes. Exceptions are passed to the caller
    ''' after the progress bar is reset.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

        ' The form must be an MDI child of MDIParent1. This runs before the Try, so a failure here
        ' skips the Finally reset.
        Dim prgForm As ToolStripProgressBar = CType(Me.MdiParent, MDIParent1).mdiProgressBar
        Try

            ' RootTable stays Nothing until a sheet has been loaded into the grid.
            If grdAllRecords.RootTable Is Nothing Then
                ShowInformationMessage(GetMessageString("gMsgLoadExcelFile"))
                Return False
            End If

            'Line ITEM
            If cmbLineItem.SelectedIndex = 0 Then
                ShowInformationMessage(GetMessageString("gMsgLineItemValidation"))
                cmbLineItem.Focus()
                Return False
            End If

            'Column Validation
            If grdAllRecords.RootTable.Columns.Count <> IIf(blnWithSizeColor = False, [Enum].GetValues(GetType(EnumGrid)).Length, [Enum].GetValues(GetType(EnumGridWithSizeColor)).Length) Then
                ShowInformationMessage(GetMessageString("gMsgInvalidFileFormat"))
                Return False
            End If

            'Product Code Validation
            Dim intProductCodeLength As Integer = CInt(GetSystemConfigurationValue("product_code_length"))
            Dim blnVariableLengthCode As Boolean = CBool(GetSystemConfigurationValue("variable_length_code"))

            prgForm.Minimum = 0
            ' The maximum is RecordCount, but the loop makes only RecordCount - 1 calls to
            ' PerformStep. Each call advances the bar by its Step value, which is not set here.
            prgForm.Maximum = grdAllRecords.RecordCount

            ' Rows 1 to RecordCount - 1 are checked, and row 0 is not. The first failing row stops
            ' validation and its code is shown.
            For intCounter As Integer = 1 To grdAllRecords.RecordCount - 1
                prgForm.PerformStep()

                ' Column 0 holds the product code. A code with a special character is rejected
                ' before its length is checked, so at most one message is shown for each row.
                If funIsSpecialcharacter(Trim(grdAllRecords.GetRow(intCounter).Cells(0).Text.Trim)) Then
                    ShowValidationMessage(GetMessageString("gMsgSpChrFound") & "[  " & grdAllRecords.GetRow(intCounter).Cells(0).Text.Trim & " ]")
                    Return False
                End If

                ' The length is enforced only when variable_length_code is False. For example,
                ' with a length of 8, "AB123" (5) is rejected.
                If Len(grdAllRecords.GetRow(intCounter).Cells(0).Text.Trim) <> intProductCodeLength AndAlso blnVariableLengthCode = False Then
                    ShowValidationMessage(GetMessageString("gMsgInvalidCodeLength") & " [  " & grdAllRecords.GetRow(intCounter).Cells(0).Text.Trim & " ]")
                    Return False
                End If
            Next
            prgForm.Value = 0
            Return True

        Catch ex As Exception
            ' The exception is passed on to the caller. The Finally below still resets the
            ' progress bar before it leaves.
            Throw ex
        Finally
            ' This runs on every exit, including the early Return False, so the progress bar never
            ' stays part-filled.
            prgForm.Value = 0
        End Try

    End Function

#End Region

#Region "Fill Model"

    ''' <summary>
    ''' The body is empty, so calling it fills no model from this form.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
    End Sub

#End Region

#End Region

#End Region

End Class
