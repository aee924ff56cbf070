<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmToolbarCustomization
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmToolbarCustomization))
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.btnFirst = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Pic14 = New System.Windows.Forms.PictureBox()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnLast = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar()
        Me.TabToolbar = New System.Windows.Forms.TabControl()
        Me.TabPgBar = New System.Windows.Forms.TabPage()
        Me.Pic13 = New System.Windows.Forms.PictureBox()
        Me.Pic12 = New System.Windows.Forms.PictureBox()
        Me.Pic11 = New System.Windows.Forms.PictureBox()
        Me.Pic10 = New System.Windows.Forms.PictureBox()
        Me.Pic9 = New System.Windows.Forms.PictureBox()
        Me.Pic8 = New System.Windows.Forms.PictureBox()
        Me.Pic7 = New System.Windows.Forms.PictureBox()
        Me.Pic6 = New System.Windows.Forms.PictureBox()
        Me.Pic5 = New System.Windows.Forms.PictureBox()
        Me.Pic4 = New System.Windows.Forms.PictureBox()
        Me.Pic3 = New System.Windows.Forms.PictureBox()
        Me.Pic2 = New System.Windows.Forms.PictureBox()
        Me.Pic1 = New System.Windows.Forms.PictureBox()
        Me.Pic0 = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ddlGroups = New System.Windows.Forms.ComboBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ddlDestinationGroup = New System.Windows.Forms.ComboBox()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.Pic14, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabToolbar.SuspendLayout()
        Me.TabPgBar.SuspendLayout()
        CType(Me.Pic13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(511, 3)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(48, 48)
        Me.btnDelete.TabIndex = 7
        Me.btnDelete.Tag = "HideText"
        Me.btnDelete.Text = " "
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(457, 3)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(48, 48)
        Me.btnUpdate.TabIndex = 6
        Me.btnUpdate.Tag = "HideText"
        Me.btnUpdate.Text = " "
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(403, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 48)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Tag = "HideText"
        Me.btnSave.Text = " "
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(66, 3)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(48, 48)
        Me.btnPrevious.TabIndex = 1
        Me.btnPrevious.Tag = "HideText"
        Me.btnPrevious.Text = " "
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnFirst
        '
        Me.btnFirst.Location = New System.Drawing.Point(12, 3)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(48, 48)
        Me.btnFirst.TabIndex = 0
        Me.btnFirst.Tag = "HideText"
        Me.btnFirst.Text = " "
        Me.btnFirst.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Pic14)
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Controls.Add(Me.btnFirst)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnPrevious)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnNext)
        Me.Panel1.Controls.Add(Me.btnUpdate)
        Me.Panel1.Controls.Add(Me.btnLast)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.btnNew)
        Me.Panel1.Location = New System.Drawing.Point(0, 556)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 50)
        Me.Panel1.TabIndex = 1
        '
        'Pic14
        '
        Me.Pic14.Location = New System.Drawing.Point(675, 1)
        Me.Pic14.Name = "Pic14"
        Me.Pic14.Size = New System.Drawing.Size(48, 48)
        Me.Pic14.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic14.TabIndex = 16
        Me.Pic14.TabStop = False
        Me.Pic14.Visible = False
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(965, 3)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 9
        Me.btnExit.Tag = "HideText"
        Me.btnExit.Text = " "
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(565, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(48, 48)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Tag = "HideText"
        Me.btnCancel.Text = " "
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(120, 3)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 48)
        Me.btnNext.TabIndex = 2
        Me.btnNext.Tag = "HideText"
        Me.btnNext.Text = " "
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        Me.btnLast.Location = New System.Drawing.Point(174, 3)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(48, 48)
        Me.btnLast.TabIndex = 3
        Me.btnLast.Tag = "HideText"
        Me.btnLast.Text = " "
        Me.btnLast.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(349, 3)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(48, 48)
        Me.btnNew.TabIndex = 4
        Me.btnNew.Tag = "HideText"
        Me.btnNew.Text = " "
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(6, 56)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1011, 469)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'grdAllRecords
        '
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.grdAllRecords.DesignTimeLayout = GridEXLayout1
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.None
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightActive
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 40)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(1003, 427)
        Me.grdAllRecords.TabIndex = 1
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.None
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(1001, 25)
        Me.UiCtrlGridBar1.TabIndex = 0
        Me.UiCtrlGridBar1.TabStop = False
        '
        'TabToolbar
        '
        Me.TabToolbar.Controls.Add(Me.TabPgBar)
        Me.TabToolbar.Location = New System.Drawing.Point(0, 0)
        Me.TabToolbar.Margin = New System.Windows.Forms.Padding(0)
        Me.TabToolbar.Name = "TabToolbar"
        Me.TabToolbar.Padding = New System.Drawing.Point(0, 0)
        Me.TabToolbar.SelectedIndex = 0
        Me.TabToolbar.Size = New System.Drawing.Size(1028, 554)
        Me.TabToolbar.TabIndex = 0
        '
        'TabPgBar
        '
        Me.TabPgBar.Controls.Add(Me.GroupBox3)
        Me.TabPgBar.Controls.Add(Me.Pic13)
        Me.TabPgBar.Controls.Add(Me.Pic12)
        Me.TabPgBar.Controls.Add(Me.Pic11)
        Me.TabPgBar.Controls.Add(Me.Pic10)
        Me.TabPgBar.Controls.Add(Me.Pic9)
        Me.TabPgBar.Controls.Add(Me.Pic8)
        Me.TabPgBar.Controls.Add(Me.Pic7)
        Me.TabPgBar.Controls.Add(Me.Pic6)
        Me.TabPgBar.Controls.Add(Me.Pic5)
        Me.TabPgBar.Controls.Add(Me.Pic4)
        Me.TabPgBar.Controls.Add(Me.Pic3)
        Me.TabPgBar.Controls.Add(Me.Pic2)
        Me.TabPgBar.Controls.Add(Me.Pic1)
        Me.TabPgBar.Controls.Add(Me.Pic0)
        Me.TabPgBar.Controls.Add(Me.GroupBox1)
        Me.TabPgBar.Controls.Add(Me.GroupBox2)
        Me.TabPgBar.Location = New System.Drawing.Point(4, 22)
        Me.TabPgBar.Name = "TabPgBar"
        Me.TabPgBar.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgBar.Size = New System.Drawing.Size(1020, 528)
        Me.TabPgBar.TabIndex = 0
        Me.TabPgBar.Text = "Toolbar Customization"
        Me.TabPgBar.UseVisualStyleBackColor = True
        '
        'Pic13
        '
        Me.Pic13.Location = New System.Drawing.Point(970, 7)
        Me.Pic13.Name = "Pic13"
        Me.Pic13.Size = New System.Drawing.Size(48, 48)
        Me.Pic13.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic13.TabIndex = 15
        Me.Pic13.TabStop = False
        Me.Pic13.Visible = False
        '
        'Pic12
        '
        Me.Pic12.Location = New System.Drawing.Point(919, 6)
        Me.Pic12.Name = "Pic12"
        Me.Pic12.Size = New System.Drawing.Size(48, 48)
        Me.Pic12.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic12.TabIndex = 14
        Me.Pic12.TabStop = False
        Me.Pic12.Visible = False
        '
        'Pic11
        '
        Me.Pic11.Location = New System.Drawing.Point(866, 6)
        Me.Pic11.Name = "Pic11"
        Me.Pic11.Size = New System.Drawing.Size(48, 48)
        Me.Pic11.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic11.TabIndex = 13
        Me.Pic11.TabStop = False
        Me.Pic11.Visible = False
        '
        'Pic10
        '
        Me.Pic10.Location = New System.Drawing.Point(812, 6)
        Me.Pic10.Name = "Pic10"
        Me.Pic10.Size = New System.Drawing.Size(48, 48)
        Me.Pic10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic10.TabIndex = 12
        Me.Pic10.TabStop = False
        Me.Pic10.Visible = False
        '
        'Pic9
        '
        Me.Pic9.Location = New System.Drawing.Point(760, 6)
        Me.Pic9.Name = "Pic9"
        Me.Pic9.Size = New System.Drawing.Size(48, 48)
        Me.Pic9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic9.TabIndex = 11
        Me.Pic9.TabStop = False
        Me.Pic9.Visible = False
        '
        'Pic8
        '
        Me.Pic8.Location = New System.Drawing.Point(706, 7)
        Me.Pic8.Name = "Pic8"
        Me.Pic8.Size = New System.Drawing.Size(48, 48)
        Me.Pic8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic8.TabIndex = 10
        Me.Pic8.TabStop = False
        Me.Pic8.Visible = False
        '
        'Pic7
        '
        Me.Pic7.Location = New System.Drawing.Point(652, 6)
        Me.Pic7.Name = "Pic7"
        Me.Pic7.Size = New System.Drawing.Size(48, 48)
        Me.Pic7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic7.TabIndex = 9
        Me.Pic7.TabStop = False
        Me.Pic7.Visible = False
        '
        'Pic6
        '
        Me.Pic6.Location = New System.Drawing.Point(598, 6)
        Me.Pic6.Name = "Pic6"
        Me.Pic6.Size = New System.Drawing.Size(48, 48)
        Me.Pic6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic6.TabIndex = 8
        Me.Pic6.TabStop = False
        Me.Pic6.Visible = False
        '
        'Pic5
        '
        Me.Pic5.Location = New System.Drawing.Point(544, 6)
        Me.Pic5.Name = "Pic5"
        Me.Pic5.Size = New System.Drawing.Size(48, 48)
        Me.Pic5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic5.TabIndex = 7
        Me.Pic5.TabStop = False
        Me.Pic5.Visible = False
        '
        'Pic4
        '
        Me.Pic4.Location = New System.Drawing.Point(490, 6)
        Me.Pic4.Name = "Pic4"
        Me.Pic4.Size = New System.Drawing.Size(48, 48)
        Me.Pic4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic4.TabIndex = 6
        Me.Pic4.TabStop = False
        Me.Pic4.Visible = False
        '
        'Pic3
        '
        Me.Pic3.Location = New System.Drawing.Point(438, 6)
        Me.Pic3.Name = "Pic3"
        Me.Pic3.Size = New System.Drawing.Size(48, 48)
        Me.Pic3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic3.TabIndex = 5
        Me.Pic3.TabStop = False
        Me.Pic3.Visible = False
        '
        'Pic2
        '
        Me.Pic2.Location = New System.Drawing.Point(386, 6)
        Me.Pic2.Name = "Pic2"
        Me.Pic2.Size = New System.Drawing.Size(48, 48)
        Me.Pic2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic2.TabIndex = 4
        Me.Pic2.TabStop = False
        Me.Pic2.Visible = False
        '
        'Pic1
        '
        Me.Pic1.Location = New System.Drawing.Point(334, 7)
        Me.Pic1.Name = "Pic1"
        Me.Pic1.Size = New System.Drawing.Size(48, 48)
        Me.Pic1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic1.TabIndex = 3
        Me.Pic1.TabStop = False
        Me.Pic1.Visible = False
        '
        'Pic0
        '
        Me.Pic0.Location = New System.Drawing.Point(282, 7)
        Me.Pic0.Name = "Pic0"
        Me.Pic0.Size = New System.Drawing.Size(48, 48)
        Me.Pic0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic0.TabIndex = 2
        Me.Pic0.TabStop = False
        Me.Pic0.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.ddlGroups)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(270, 44)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "User Groups"
        '
        'ddlGroups
        '
        Me.ddlGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlGroups.FormattingEnabled = True
        Me.ddlGroups.Location = New System.Drawing.Point(7, 17)
        Me.ddlGroups.Name = "ddlGroups"
        Me.ddlGroups.Size = New System.Drawing.Size(257, 21)
        Me.ddlGroups.TabIndex = 0
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Filter = "Jpg Files|*.jpg"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.btnCopy)
        Me.GroupBox3.Controls.Add(Me.ddlDestinationGroup)
        Me.GroupBox3.Location = New System.Drawing.Point(285, 7)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(343, 44)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Copy settings to another group"
        '
        'ddlDestinationGroup
        '
        Me.ddlDestinationGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlDestinationGroup.FormattingEnabled = True
        Me.ddlDestinationGroup.Location = New System.Drawing.Point(7, 17)
        Me.ddlDestinationGroup.Name = "ddlDestinationGroup"
        Me.ddlDestinationGroup.Size = New System.Drawing.Size(246, 21)
        Me.ddlDestinationGroup.TabIndex = 0
        '
        'btnCopy
        '
        Me.btnCopy.Location = New System.Drawing.Point(259, 15)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(75, 23)
        Me.btnCopy.TabIndex = 1
        Me.btnCopy.Text = "Copy"
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'frmToolbarCustomization
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabToolbar)
        Me.KeyPreview = True
        Me.Name = "frmToolbarCustomization"
        Me.Text = "Toolbar Customization"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        CType(Me.Pic14, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabToolbar.ResumeLayout(False)
        Me.TabPgBar.ResumeLayout(False)
        CType(Me.Pic13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents TabToolbar As System.Windows.Forms.TabControl
    Friend WithEvents TabPgBar As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ddlGroups As System.Windows.Forms.ComboBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Pic0 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic13 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic12 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic11 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic10 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic9 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic8 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic7 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic6 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic5 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic4 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic3 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic2 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic1 As System.Windows.Forms.PictureBox
    Friend WithEvents Pic14 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ddlDestinationGroup As System.Windows.Forms.ComboBox
    Friend WithEvents btnCopy As System.Windows.Forms.Button
End Class
