<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPhysicalAuditReversal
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
        Me.TabPhysicalAuditReversal = New System.Windows.Forms.TabControl
        Me.TabPgPhyAuditReversal = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grpBoxSearchCriteria = New System.Windows.Forms.GroupBox
        Me.grpBoxInvDetail = New System.Windows.Forms.GroupBox
        Me.dtLastPhysicalDate = New System.Windows.Forms.DateTimePicker
        Me.lblLastPhysicalDate = New System.Windows.Forms.Label
        Me.lblDifference = New System.Windows.Forms.Label
        Me.lblPhysicalInventory = New System.Windows.Forms.Label
        Me.txtDifference = New System.Windows.Forms.TextBox
        Me.txtPhysicalInventory = New System.Windows.Forms.TextBox
        Me.txtSystemInventory = New System.Windows.Forms.TextBox
        Me.lblSystemInv = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnFirst = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.btnLast = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnNew = New System.Windows.Forms.Button
        Me.TabPhysicalAuditReversal.SuspendLayout()
        Me.TabPgPhyAuditReversal.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.grpBoxSearchCriteria.SuspendLayout()
        Me.grpBoxInvDetail.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabPhysicalAuditReversal
        '
        Me.TabPhysicalAuditReversal.Controls.Add(Me.TabPgPhyAuditReversal)
        Me.TabPhysicalAuditReversal.Location = New System.Drawing.Point(1, 0)
        Me.TabPhysicalAuditReversal.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPhysicalAuditReversal.Name = "TabPhysicalAuditReversal"
        Me.TabPhysicalAuditReversal.Padding = New System.Drawing.Point(0, 0)
        Me.TabPhysicalAuditReversal.SelectedIndex = 0
        Me.TabPhysicalAuditReversal.Size = New System.Drawing.Size(1028, 557)
        Me.TabPhysicalAuditReversal.TabIndex = 2
        '
        'TabPgPhyAuditReversal
        '
        Me.TabPgPhyAuditReversal.Controls.Add(Me.GroupBox2)
        Me.TabPgPhyAuditReversal.Controls.Add(Me.GroupBox1)
        Me.TabPgPhyAuditReversal.Location = New System.Drawing.Point(4, 22)
        Me.TabPgPhyAuditReversal.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgPhyAuditReversal.Name = "TabPgPhyAuditReversal"
        Me.TabPgPhyAuditReversal.Size = New System.Drawing.Size(1020, 531)
        Me.TabPgPhyAuditReversal.TabIndex = 0
        Me.TabPgPhyAuditReversal.Text = "Physical Audit Reversal"
        Me.TabPgPhyAuditReversal.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(9, 209)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(996, 309)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.AutomaticSort = False
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 44)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(986, 259)
        Me.grdAllRecords.TabIndex = 4
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(4, 10)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(987, 25)
        Me.UiCtrlGridBar1.TabIndex = 3
        Me.UiCtrlGridBar1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grpBoxSearchCriteria)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(996, 200)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'grpBoxSearchCriteria
        '
        Me.grpBoxSearchCriteria.Controls.Add(Me.grpBoxInvDetail)
        Me.grpBoxSearchCriteria.Location = New System.Drawing.Point(6, 11)
        Me.grpBoxSearchCriteria.Name = "grpBoxSearchCriteria"
        Me.grpBoxSearchCriteria.Size = New System.Drawing.Size(984, 178)
        Me.grpBoxSearchCriteria.TabIndex = 3
        Me.grpBoxSearchCriteria.TabStop = False
        Me.grpBoxSearchCriteria.Text = "Latest Physical Audit Detail"
        '
        'grpBoxInvDetail
        '
        Me.grpBoxInvDetail.Controls.Add(Me.dtLastPhysicalDate)
        Me.grpBoxInvDetail.Controls.Add(Me.lblLastPhysicalDate)
        Me.grpBoxInvDetail.Controls.Add(Me.lblDifference)
        Me.grpBoxInvDetail.Controls.Add(Me.lblPhysicalInventory)
        Me.grpBoxInvDetail.Controls.Add(Me.txtDifference)
        Me.grpBoxInvDetail.Controls.Add(Me.txtPhysicalInventory)
        Me.grpBoxInvDetail.Controls.Add(Me.txtSystemInventory)
        Me.grpBoxInvDetail.Controls.Add(Me.lblSystemInv)
        Me.grpBoxInvDetail.Location = New System.Drawing.Point(6, 19)
        Me.grpBoxInvDetail.Name = "grpBoxInvDetail"
        Me.grpBoxInvDetail.Size = New System.Drawing.Size(509, 150)
        Me.grpBoxInvDetail.TabIndex = 0
        Me.grpBoxInvDetail.TabStop = False
        Me.grpBoxInvDetail.Text = "Inventory Detail"
        '
        'dtLastPhysicalDate
        '
        Me.dtLastPhysicalDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtLastPhysicalDate.Location = New System.Drawing.Point(378, 15)
        Me.dtLastPhysicalDate.Name = "dtLastPhysicalDate"
        Me.dtLastPhysicalDate.Size = New System.Drawing.Size(112, 20)
        Me.dtLastPhysicalDate.TabIndex = 15
        '
        'lblLastPhysicalDate
        '
        Me.lblLastPhysicalDate.Location = New System.Drawing.Point(275, 18)
        Me.lblLastPhysicalDate.Name = "lblLastPhysicalDate"
        Me.lblLastPhysicalDate.Size = New System.Drawing.Size(100, 15)
        Me.lblLastPhysicalDate.TabIndex = 14
        Me.lblLastPhysicalDate.Text = "Last Physical Date"
        '
        'lblDifference
        '
        Me.lblDifference.Location = New System.Drawing.Point(5, 118)
        Me.lblDifference.Name = "lblDifference"
        Me.lblDifference.Size = New System.Drawing.Size(100, 15)
        Me.lblDifference.TabIndex = 13
        Me.lblDifference.Text = "Difference"
        '
        'lblPhysicalInventory
        '
        Me.lblPhysicalInventory.Location = New System.Drawing.Point(5, 87)
        Me.lblPhysicalInventory.Name = "lblPhysicalInventory"
        Me.lblPhysicalInventory.Size = New System.Drawing.Size(100, 15)
        Me.lblPhysicalInventory.TabIndex = 12
        Me.lblPhysicalInventory.Text = "Physical Inventory"
        '
        'txtDifference
        '
        Me.txtDifference.Location = New System.Drawing.Point(111, 115)
        Me.txtDifference.MaxLength = 5
        Me.txtDifference.Name = "txtDifference"
        Me.txtDifference.Size = New System.Drawing.Size(132, 20)
        Me.txtDifference.TabIndex = 11
        Me.txtDifference.Tag = "ReadOnly"
        Me.txtDifference.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPhysicalInventory
        '
        Me.txtPhysicalInventory.Location = New System.Drawing.Point(111, 84)
        Me.txtPhysicalInventory.MaxLength = 50
        Me.txtPhysicalInventory.Name = "txtPhysicalInventory"
        Me.txtPhysicalInventory.Size = New System.Drawing.Size(132, 20)
        Me.txtPhysicalInventory.TabIndex = 10
        Me.txtPhysicalInventory.Tag = "ReadOnly"
        Me.txtPhysicalInventory.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSystemInventory
        '
        Me.txtSystemInventory.Location = New System.Drawing.Point(111, 52)
        Me.txtSystemInventory.MaxLength = 50
        Me.txtSystemInventory.Name = "txtSystemInventory"
        Me.txtSystemInventory.Size = New System.Drawing.Size(132, 20)
        Me.txtSystemInventory.TabIndex = 9
        Me.txtSystemInventory.Tag = "ReadOnly"
        Me.txtSystemInventory.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSystemInv
        '
        Me.lblSystemInv.Location = New System.Drawing.Point(4, 55)
        Me.lblSystemInv.Name = "lblSystemInv"
        Me.lblSystemInv.Size = New System.Drawing.Size(100, 15)
        Me.lblSystemInv.TabIndex = 8
        Me.lblSystemInv.Text = "System Inventory"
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
        Me.Panel1.TabIndex = 6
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
        'frmPhysicalAuditReversal
        '
        Me.AccessibleDescription = "True"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabPhysicalAuditReversal)
        Me.Name = "frmPhysicalAuditReversal"
        Me.Text = "Physical Audit Reversal"
        Me.TabPhysicalAuditReversal.ResumeLayout(False)
        Me.TabPgPhyAuditReversal.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.grpBoxSearchCriteria.ResumeLayout(False)
        Me.grpBoxInvDetail.ResumeLayout(False)
        Me.grpBoxInvDetail.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabPhysicalAuditReversal As System.Windows.Forms.TabControl
    Friend WithEvents TabPgPhyAuditReversal As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpBoxSearchCriteria As System.Windows.Forms.GroupBox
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
    Friend WithEvents grpBoxInvDetail As System.Windows.Forms.GroupBox
    Friend WithEvents lblDifference As System.Windows.Forms.Label
    Friend WithEvents lblPhysicalInventory As System.Windows.Forms.Label
    Friend WithEvents txtDifference As System.Windows.Forms.TextBox
    Friend WithEvents txtPhysicalInventory As System.Windows.Forms.TextBox
    Friend WithEvents txtSystemInventory As System.Windows.Forms.TextBox
    Friend WithEvents lblSystemInv As System.Windows.Forms.Label
    Friend WithEvents dtLastPhysicalDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblLastPhysicalDate As System.Windows.Forms.Label
End Class
