<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShopAccountClosing
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Me.TabAccountClosing = New System.Windows.Forms.TabControl()
        Me.TabPgAccountClosing = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX()
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dtClosingDate = New System.Windows.Forms.DateTimePicker()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.txtCashDifference = New System.Windows.Forms.TextBox()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.txtCashInHand = New System.Windows.Forms.TextBox()
        Me.lblCashDifference = New System.Windows.Forms.Label()
        Me.txtClosingBalance = New System.Windows.Forms.TextBox()
        Me.lblCashInHand = New System.Windows.Forms.Label()
        Me.lblClosingDate = New System.Windows.Forms.Label()
        Me.lblClosingBal = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnFirst = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnLast = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.TabAccountClosing.SuspendLayout()
        Me.TabPgAccountClosing.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabAccountClosing
        '
        Me.TabAccountClosing.Controls.Add(Me.TabPgAccountClosing)
        Me.TabAccountClosing.Location = New System.Drawing.Point(0, 0)
        Me.TabAccountClosing.Margin = New System.Windows.Forms.Padding(0)
        Me.TabAccountClosing.Name = "TabAccountClosing"
        Me.TabAccountClosing.Padding = New System.Drawing.Point(0, 0)
        Me.TabAccountClosing.SelectedIndex = 0
        Me.TabAccountClosing.Size = New System.Drawing.Size(1028, 551)
        Me.TabAccountClosing.TabIndex = 7
        '
        'TabPgAccountClosing
        '
        Me.TabPgAccountClosing.Controls.Add(Me.GroupBox2)
        Me.TabPgAccountClosing.Controls.Add(Me.GroupBox1)
        Me.TabPgAccountClosing.Location = New System.Drawing.Point(4, 22)
        Me.TabPgAccountClosing.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgAccountClosing.Name = "TabPgAccountClosing"
        Me.TabPgAccountClosing.Size = New System.Drawing.Size(1020, 525)
        Me.TabPgAccountClosing.TabIndex = 0
        Me.TabPgAccountClosing.Text = "TabPage1"
        Me.TabPgAccountClosing.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(9, 196)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(996, 327)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 44)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(986, 277)
        Me.grdAllRecords.TabIndex = 4
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(4, 13)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(987, 25)
        Me.UiCtrlGridBar1.TabIndex = 6
        Me.UiCtrlGridBar1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dtClosingDate)
        Me.GroupBox1.Controls.Add(Me.txtComments)
        Me.GroupBox1.Controls.Add(Me.txtCashDifference)
        Me.GroupBox1.Controls.Add(Me.lblComments)
        Me.GroupBox1.Controls.Add(Me.txtCashInHand)
        Me.GroupBox1.Controls.Add(Me.lblCashDifference)
        Me.GroupBox1.Controls.Add(Me.txtClosingBalance)
        Me.GroupBox1.Controls.Add(Me.lblCashInHand)
        Me.GroupBox1.Controls.Add(Me.lblClosingDate)
        Me.GroupBox1.Controls.Add(Me.lblClosingBal)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(996, 184)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'dtClosingDate
        '
        Me.dtClosingDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtClosingDate.Location = New System.Drawing.Point(107, 13)
        Me.dtClosingDate.Name = "dtClosingDate"
        Me.dtClosingDate.Size = New System.Drawing.Size(142, 20)
        Me.dtClosingDate.TabIndex = 1
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(107, 137)
        Me.txtComments.MaxLength = 50
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtComments.Size = New System.Drawing.Size(142, 38)
        Me.txtComments.TabIndex = 5
        '
        'txtCashDifference
        '
        Me.txtCashDifference.Location = New System.Drawing.Point(107, 106)
        Me.txtCashDifference.MaxLength = 12
        Me.txtCashDifference.Name = "txtCashDifference"
        Me.txtCashDifference.Size = New System.Drawing.Size(142, 20)
        Me.txtCashDifference.TabIndex = 4
        Me.txtCashDifference.Tag = "ReadOnly"
        '
        'lblComments
        '
        Me.lblComments.Location = New System.Drawing.Point(8, 137)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(90, 15)
        Me.lblComments.TabIndex = 13
        Me.lblComments.Text = "Comments"
        '
        'txtCashInHand
        '
        Me.txtCashInHand.Location = New System.Drawing.Point(107, 75)
        Me.txtCashInHand.MaxLength = 12
        Me.txtCashInHand.Name = "txtCashInHand"
        Me.txtCashInHand.Size = New System.Drawing.Size(142, 20)
        Me.txtCashInHand.TabIndex = 3
        '
        'lblCashDifference
        '
        Me.lblCashDifference.Location = New System.Drawing.Point(8, 109)
        Me.lblCashDifference.Name = "lblCashDifference"
        Me.lblCashDifference.Size = New System.Drawing.Size(90, 15)
        Me.lblCashDifference.TabIndex = 15
        Me.lblCashDifference.Text = "Cash Difference"
        '
        'txtClosingBalance
        '
        Me.txtClosingBalance.Location = New System.Drawing.Point(107, 44)
        Me.txtClosingBalance.MaxLength = 12
        Me.txtClosingBalance.Name = "txtClosingBalance"
        Me.txtClosingBalance.Size = New System.Drawing.Size(142, 20)
        Me.txtClosingBalance.TabIndex = 2
        Me.txtClosingBalance.Tag = "ReadOnly"
        '
        'lblCashInHand
        '
        Me.lblCashInHand.Location = New System.Drawing.Point(8, 78)
        Me.lblCashInHand.Name = "lblCashInHand"
        Me.lblCashInHand.Size = New System.Drawing.Size(90, 15)
        Me.lblCashInHand.TabIndex = 17
        Me.lblCashInHand.Text = "Cash In Hand"
        '
        'lblClosingDate
        '
        Me.lblClosingDate.Location = New System.Drawing.Point(8, 16)
        Me.lblClosingDate.Name = "lblClosingDate"
        Me.lblClosingDate.Size = New System.Drawing.Size(93, 15)
        Me.lblClosingDate.TabIndex = 19
        Me.lblClosingDate.Text = "Closing Date"
        '
        'lblClosingBal
        '
        Me.lblClosingBal.Location = New System.Drawing.Point(8, 47)
        Me.lblClosingBal.Name = "lblClosingBal"
        Me.lblClosingBal.Size = New System.Drawing.Size(100, 15)
        Me.lblClosingBal.TabIndex = 13
        Me.lblClosingBal.Text = "Closing Balance"
        '
        'Panel1
        '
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
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 50)
        Me.Panel1.TabIndex = 8
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(965, 0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 9
        Me.btnExit.Tag = "HideText"
        Me.btnExit.Text = " "
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnFirst
        '
        Me.btnFirst.Location = New System.Drawing.Point(12, 0)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(48, 48)
        Me.btnFirst.TabIndex = 0
        Me.btnFirst.Tag = "HideText"
        Me.btnFirst.Text = " "
        Me.btnFirst.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(565, 0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(48, 48)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Tag = "HideText"
        Me.btnCancel.Text = " "
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(66, 0)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(48, 48)
        Me.btnPrevious.TabIndex = 1
        Me.btnPrevious.Tag = "HideText"
        Me.btnPrevious.Text = " "
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(511, 0)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(48, 48)
        Me.btnDelete.TabIndex = 7
        Me.btnDelete.Tag = "HideText"
        Me.btnDelete.Text = " "
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(120, 0)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 48)
        Me.btnNext.TabIndex = 2
        Me.btnNext.Tag = "HideText"
        Me.btnNext.Text = " "
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(457, 0)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(48, 48)
        Me.btnUpdate.TabIndex = 6
        Me.btnUpdate.Tag = "HideText"
        Me.btnUpdate.Text = " "
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        Me.btnLast.Location = New System.Drawing.Point(174, 0)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(48, 48)
        Me.btnLast.TabIndex = 3
        Me.btnLast.Tag = "HideText"
        Me.btnLast.Text = " "
        Me.btnLast.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(403, 0)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 48)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Tag = "HideText"
        Me.btnSave.Text = " "
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(349, 0)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(48, 48)
        Me.btnNew.TabIndex = 4
        Me.btnNew.Tag = "HideText"
        Me.btnNew.Text = " "
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'frmShopAccountClosing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1026, 742)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabAccountClosing)
        Me.KeyPreview = True
        Me.Name = "frmShopAccountClosing"
        Me.Text = "Shop Account Closing"
        Me.TabAccountClosing.ResumeLayout(False)
        Me.TabPgAccountClosing.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabAccountClosing As System.Windows.Forms.TabControl
    Friend WithEvents TabPgAccountClosing As System.Windows.Forms.TabPage
    Friend WithEvents txtClosingBalance As System.Windows.Forms.TextBox
    Friend WithEvents lblClosingDate As System.Windows.Forms.Label
    Friend WithEvents txtCashInHand As System.Windows.Forms.TextBox
    Friend WithEvents lblCashInHand As System.Windows.Forms.Label
    Friend WithEvents txtCashDifference As System.Windows.Forms.TextBox
    Friend WithEvents lblCashDifference As System.Windows.Forms.Label
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblClosingBal As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents dtClosingDate As System.Windows.Forms.DateTimePicker
End Class
