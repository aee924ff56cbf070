<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShopSelectionHelp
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
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPgSelection = New System.Windows.Forms.TabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.chkReplicatedShop = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lstOwnerShop = New Zenbevel.uiListControl
        Me.lstType = New Zenbevel.uiListControl
        Me.lstGroup = New Zenbevel.uiListControl
        Me.lstCity = New Zenbevel.uiListControl
        Me.TabPgResult = New System.Windows.Forms.TabPage
        Me.grdResultBar = New Zenbevel.uiCtrlGridBar
        Me.grdResult = New Janus.Windows.GridEX.GridEX
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.btnExecute = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.TabPgSelection.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPgResult.SuspendLayout()
        CType(Me.grdResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPgSelection)
        Me.TabControl1.Controls.Add(Me.TabPgResult)
        Me.TabControl1.Location = New System.Drawing.Point(2, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(646, 324)
        Me.TabControl1.TabIndex = 0
        '
        'TabPgSelection
        '
        Me.TabPgSelection.Controls.Add(Me.Panel2)
        Me.TabPgSelection.Controls.Add(Me.Panel1)
        Me.TabPgSelection.Location = New System.Drawing.Point(4, 22)
        Me.TabPgSelection.Name = "TabPgSelection"
        Me.TabPgSelection.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgSelection.Size = New System.Drawing.Size(638, 298)
        Me.TabPgSelection.TabIndex = 0
        Me.TabPgSelection.Text = "Selection"
        Me.TabPgSelection.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.chkReplicatedShop)
        Me.Panel2.Location = New System.Drawing.Point(6, 263)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(625, 31)
        Me.Panel2.TabIndex = 1
        '
        'chkReplicatedShop
        '
        Me.chkReplicatedShop.AutoSize = True
        Me.chkReplicatedShop.Location = New System.Drawing.Point(4, 6)
        Me.chkReplicatedShop.Name = "chkReplicatedShop"
        Me.chkReplicatedShop.Size = New System.Drawing.Size(105, 17)
        Me.chkReplicatedShop.TabIndex = 0
        Me.chkReplicatedShop.Text = "Replicated Shop"
        Me.chkReplicatedShop.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lstOwnerShop)
        Me.Panel1.Controls.Add(Me.lstType)
        Me.Panel1.Controls.Add(Me.lstGroup)
        Me.Panel1.Controls.Add(Me.lstCity)
        Me.Panel1.Location = New System.Drawing.Point(6, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(626, 253)
        Me.Panel1.TabIndex = 0
        '
        'lstOwnerShop
        '
        Me.lstOwnerShop.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstOwnerShop.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstOwnerShop.BackColor = System.Drawing.Color.Transparent
        Me.lstOwnerShop.disableWhenChecked = False
        Me.lstOwnerShop.HeadingLabelName = Nothing
        Me.lstOwnerShop.HeadingText = "Owner Ship"
        Me.lstOwnerShop.Location = New System.Drawing.Point(471, 3)
        Me.lstOwnerShop.Name = "lstOwnerShop"
        Me.lstOwnerShop.ShopOwnerID = Nothing
        Me.lstOwnerShop.ShowAddNewButton = False
        Me.lstOwnerShop.ShowInverse = True
        Me.lstOwnerShop.ShowMagnifierButton = False
        Me.lstOwnerShop.ShowNoCheck = True
        Me.lstOwnerShop.ShowResetAllButton = False
        Me.lstOwnerShop.ShowSelectall = True
        Me.lstOwnerShop.Size = New System.Drawing.Size(150, 245)
        Me.lstOwnerShop.TabIndex = 3
        Me.lstOwnerShop.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstType
        '
        Me.lstType.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstType.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstType.BackColor = System.Drawing.Color.Transparent
        Me.lstType.disableWhenChecked = False
        Me.lstType.HeadingLabelName = Nothing
        Me.lstType.HeadingText = "Type"
        Me.lstType.Location = New System.Drawing.Point(316, 3)
        Me.lstType.Name = "lstType"
        Me.lstType.ShopOwnerID = Nothing
        Me.lstType.ShowAddNewButton = False
        Me.lstType.ShowInverse = True
        Me.lstType.ShowMagnifierButton = False
        Me.lstType.ShowNoCheck = True
        Me.lstType.ShowResetAllButton = False
        Me.lstType.ShowSelectall = True
        Me.lstType.Size = New System.Drawing.Size(150, 245)
        Me.lstType.TabIndex = 2
        Me.lstType.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstGroup
        '
        Me.lstGroup.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstGroup.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstGroup.BackColor = System.Drawing.Color.Transparent
        Me.lstGroup.disableWhenChecked = False
        Me.lstGroup.HeadingLabelName = Nothing
        Me.lstGroup.HeadingText = "Group"
        Me.lstGroup.Location = New System.Drawing.Point(160, 3)
        Me.lstGroup.Name = "lstGroup"
        Me.lstGroup.ShopOwnerID = Nothing
        Me.lstGroup.ShowAddNewButton = False
        Me.lstGroup.ShowInverse = True
        Me.lstGroup.ShowMagnifierButton = False
        Me.lstGroup.ShowNoCheck = True
        Me.lstGroup.ShowResetAllButton = False
        Me.lstGroup.ShowSelectall = True
        Me.lstGroup.Size = New System.Drawing.Size(150, 245)
        Me.lstGroup.TabIndex = 1
        Me.lstGroup.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstCity
        '
        Me.lstCity.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstCity.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstCity.BackColor = System.Drawing.Color.Transparent
        Me.lstCity.disableWhenChecked = False
        Me.lstCity.HeadingLabelName = Nothing
        Me.lstCity.HeadingText = "City"
        Me.lstCity.Location = New System.Drawing.Point(4, 3)
        Me.lstCity.Name = "lstCity"
        Me.lstCity.ShopOwnerID = Nothing
        Me.lstCity.ShowAddNewButton = False
        Me.lstCity.ShowInverse = True
        Me.lstCity.ShowMagnifierButton = False
        Me.lstCity.ShowNoCheck = True
        Me.lstCity.ShowResetAllButton = False
        Me.lstCity.ShowSelectall = True
        Me.lstCity.Size = New System.Drawing.Size(150, 245)
        Me.lstCity.TabIndex = 0
        Me.lstCity.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'TabPgResult
        '
        Me.TabPgResult.Controls.Add(Me.grdResultBar)
        Me.TabPgResult.Controls.Add(Me.grdResult)
        Me.TabPgResult.Location = New System.Drawing.Point(4, 22)
        Me.TabPgResult.Name = "TabPgResult"
        Me.TabPgResult.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgResult.Size = New System.Drawing.Size(638, 298)
        Me.TabPgResult.TabIndex = 1
        Me.TabPgResult.Text = "Result"
        Me.TabPgResult.UseVisualStyleBackColor = True
        '
        'grdResultBar
        '
        Me.grdResultBar.Location = New System.Drawing.Point(3, 3)
        Me.grdResultBar.MyGrid = Me.grdResult
        Me.grdResultBar.Name = "grdResultBar"
        Me.grdResultBar.Size = New System.Drawing.Size(632, 25)
        Me.grdResultBar.TabIndex = 2
        '
        'grdResult
        '
        Me.grdResult.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdResult.AlternatingColors = True
        Me.grdResult.GroupByBoxVisible = False
        Me.grdResult.Location = New System.Drawing.Point(4, 32)
        Me.grdResult.Name = "grdResult"
        Me.grdResult.RecordNavigator = True
        Me.grdResult.Size = New System.Drawing.Size(631, 260)
        Me.grdResult.TabIndex = 1
        Me.grdResult.VisualStyle = Janus.Windows.GridEX.VisualStyle.VS2005
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.SystemColors.Control
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.btnExecute)
        Me.Panel7.Controls.Add(Me.btnExit)
        Me.Panel7.Location = New System.Drawing.Point(2, 329)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(642, 55)
        Me.Panel7.TabIndex = 16
        '
        'btnExecute
        '
        Me.btnExecute.Location = New System.Drawing.Point(3, 2)
        Me.btnExecute.Name = "btnExecute"
        Me.btnExecute.Size = New System.Drawing.Size(48, 48)
        Me.btnExecute.TabIndex = 74
        Me.btnExecute.Tag = "HideText"
        Me.btnExecute.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnExit.Location = New System.Drawing.Point(589, 3)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 75
        Me.btnExit.Tag = "HideText"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'frmShopSelectionHelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(649, 390)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmShopSelectionHelp"
        Me.Text = "Shop Selection Help"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPgSelection.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.TabPgResult.ResumeLayout(False)
        CType(Me.grdResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPgSelection As System.Windows.Forms.TabPage
    Friend WithEvents TabPgResult As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lstCity As Zenbevel.uiListControl
    Friend WithEvents lstOwnerShop As Zenbevel.uiListControl
    Friend WithEvents lstType As Zenbevel.uiListControl
    Friend WithEvents lstGroup As Zenbevel.uiListControl
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkReplicatedShop As System.Windows.Forms.CheckBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents btnExecute As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents grdResult As Janus.Windows.GridEX.GridEX
    Friend WithEvents grdResultBar As Zenbevel.uiCtrlGridBar
End Class
