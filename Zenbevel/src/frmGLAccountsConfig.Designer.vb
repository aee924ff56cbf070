<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGLAccountsConfig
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
        Dim grdSupplierM_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim grdCustomerM_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.tabMapping = New System.Windows.Forms.TabControl()
        Me.TabPgSupplier = New System.Windows.Forms.TabPage()
        Me.grpSupplier = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optAllSupp = New System.Windows.Forms.RadioButton()
        Me.optMappedAccSupp = New System.Windows.Forms.RadioButton()
        Me.optUnMappedAccSupp = New System.Windows.Forms.RadioButton()
        Me.txtCustomerName = New System.Windows.Forms.TextBox()
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar()
        Me.grdSupplierM = New Janus.Windows.GridEX.GridEX()
        Me.btnSaveSuppMapping = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tabpgCustomer = New System.Windows.Forms.TabPage()
        Me.grpCustomer = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.optAllCustomers = New System.Windows.Forms.RadioButton()
        Me.optMappedCustomers = New System.Windows.Forms.RadioButton()
        Me.optUnMappedCustomers = New System.Windows.Forms.RadioButton()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.UiCtrlGridBar2 = New Zenbevel.uiCtrlGridBar()
        Me.grdCustomerM = New Janus.Windows.GridEX.GridEX()
        Me.btnSaveCusMapping = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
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
        Me.tabMapping.SuspendLayout()
        Me.TabPgSupplier.SuspendLayout()
        Me.grpSupplier.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdSupplierM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpgCustomer.SuspendLayout()
        Me.grpCustomer.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.grdCustomerM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMapping
        '
        Me.tabMapping.Controls.Add(Me.TabPgSupplier)
        Me.tabMapping.Controls.Add(Me.tabpgCustomer)
        Me.tabMapping.Location = New System.Drawing.Point(0, 1)
        Me.tabMapping.Margin = New System.Windows.Forms.Padding(0)
        Me.tabMapping.Name = "tabMapping"
        Me.tabMapping.Padding = New System.Drawing.Point(0, 0)
        Me.tabMapping.SelectedIndex = 0
        Me.tabMapping.Size = New System.Drawing.Size(1028, 552)
        Me.tabMapping.TabIndex = 2
        Me.tabMapping.TabStop = False
        '
        'TabPgSupplier
        '
        Me.TabPgSupplier.Controls.Add(Me.grpSupplier)
        Me.TabPgSupplier.Location = New System.Drawing.Point(4, 22)
        Me.TabPgSupplier.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgSupplier.Name = "TabPgSupplier"
        Me.TabPgSupplier.Size = New System.Drawing.Size(1020, 526)
        Me.TabPgSupplier.TabIndex = 0
        Me.TabPgSupplier.Text = "Supplier Mapping"
        Me.TabPgSupplier.UseVisualStyleBackColor = True
        '
        'grpSupplier
        '
        Me.grpSupplier.Controls.Add(Me.GroupBox1)
        Me.grpSupplier.Controls.Add(Me.txtCustomerName)
        Me.grpSupplier.Controls.Add(Me.UiCtrlGridBar1)
        Me.grpSupplier.Controls.Add(Me.grdSupplierM)
        Me.grpSupplier.Controls.Add(Me.btnSaveSuppMapping)
        Me.grpSupplier.Controls.Add(Me.Label1)
        Me.grpSupplier.Location = New System.Drawing.Point(5, 5)
        Me.grpSupplier.Name = "grpSupplier"
        Me.grpSupplier.Size = New System.Drawing.Size(1009, 515)
        Me.grpSupplier.TabIndex = 9
        Me.grpSupplier.TabStop = False
        Me.grpSupplier.Text = "Supplier"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optAllSupp)
        Me.GroupBox1.Controls.Add(Me.optMappedAccSupp)
        Me.GroupBox1.Controls.Add(Me.optUnMappedAccSupp)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 14)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(386, 34)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        '
        'optAllSupp
        '
        Me.optAllSupp.AutoSize = True
        Me.optAllSupp.Location = New System.Drawing.Point(11, 12)
        Me.optAllSupp.Name = "optAllSupp"
        Me.optAllSupp.Size = New System.Drawing.Size(36, 17)
        Me.optAllSupp.TabIndex = 2
        Me.optAllSupp.TabStop = True
        Me.optAllSupp.Text = "All"
        Me.optAllSupp.UseVisualStyleBackColor = True
        '
        'optMappedAccSupp
        '
        Me.optMappedAccSupp.AutoSize = True
        Me.optMappedAccSupp.Location = New System.Drawing.Point(94, 12)
        Me.optMappedAccSupp.Name = "optMappedAccSupp"
        Me.optMappedAccSupp.Size = New System.Drawing.Size(112, 17)
        Me.optMappedAccSupp.TabIndex = 1
        Me.optMappedAccSupp.TabStop = True
        Me.optMappedAccSupp.Text = "Mapped Accounts"
        Me.optMappedAccSupp.UseVisualStyleBackColor = True
        '
        'optUnMappedAccSupp
        '
        Me.optUnMappedAccSupp.AutoSize = True
        Me.optUnMappedAccSupp.Location = New System.Drawing.Point(253, 12)
        Me.optUnMappedAccSupp.Name = "optUnMappedAccSupp"
        Me.optUnMappedAccSupp.Size = New System.Drawing.Size(126, 17)
        Me.optUnMappedAccSupp.TabIndex = 0
        Me.optUnMappedAccSupp.TabStop = True
        Me.optUnMappedAccSupp.Text = "UnMapped Accounts"
        Me.optUnMappedAccSupp.UseVisualStyleBackColor = True
        '
        'txtCustomerName
        '
        Me.txtCustomerName.Location = New System.Drawing.Point(7, 54)
        Me.txtCustomerName.MaxLength = 100
        Me.txtCustomerName.Name = "txtCustomerName"
        Me.txtCustomerName.Size = New System.Drawing.Size(385, 20)
        Me.txtCustomerName.TabIndex = 1
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(396, 50)
        Me.UiCtrlGridBar1.MyGrid = Me.grdSupplierM
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(481, 25)
        Me.UiCtrlGridBar1.TabIndex = 8
        '
        'grdSupplierM
        '
        Me.grdSupplierM.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[Default]
        grdSupplierM_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><AllowEdit>True</AllowEdit><GridLineStyle>Solid</G" & _
            "ridLineStyle><GroupCondition ID="""" /></RootTable></GridEXLayoutData>"
        Me.grdSupplierM.DesignTimeLayout = grdSupplierM_DesignTimeLayout
        Me.grdSupplierM.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdSupplierM.EmptyRows = True
        Me.grdSupplierM.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextControl
        Me.grdSupplierM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdSupplierM.GroupByBoxVisible = False
        Me.grdSupplierM.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdSupplierM.Location = New System.Drawing.Point(6, 80)
        Me.grdSupplierM.Name = "grdSupplierM"
        Me.grdSupplierM.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdSupplierM.Size = New System.Drawing.Size(871, 395)
        Me.grdSupplierM.TabIndex = 2
        Me.grdSupplierM.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextControl
        '
        'btnSaveSuppMapping
        '
        Me.btnSaveSuppMapping.Location = New System.Drawing.Point(754, 481)
        Me.btnSaveSuppMapping.Name = "btnSaveSuppMapping"
        Me.btnSaveSuppMapping.Size = New System.Drawing.Size(123, 29)
        Me.btnSaveSuppMapping.TabIndex = 6
        Me.btnSaveSuppMapping.TabStop = False
        Me.btnSaveSuppMapping.Text = "Save Mapping"
        Me.btnSaveSuppMapping.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(771, 256)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 7
        '
        'tabpgCustomer
        '
        Me.tabpgCustomer.Controls.Add(Me.grpCustomer)
        Me.tabpgCustomer.Location = New System.Drawing.Point(4, 22)
        Me.tabpgCustomer.Name = "tabpgCustomer"
        Me.tabpgCustomer.Size = New System.Drawing.Size(1020, 526)
        Me.tabpgCustomer.TabIndex = 1
        Me.tabpgCustomer.Text = "Customer Mapping"
        Me.tabpgCustomer.UseVisualStyleBackColor = True
        '
        'grpCustomer
        '
        Me.grpCustomer.Controls.Add(Me.GroupBox3)
        Me.grpCustomer.Controls.Add(Me.TextBox1)
        Me.grpCustomer.Controls.Add(Me.UiCtrlGridBar2)
        Me.grpCustomer.Controls.Add(Me.grdCustomerM)
        Me.grpCustomer.Controls.Add(Me.btnSaveCusMapping)
        Me.grpCustomer.Controls.Add(Me.Label2)
        Me.grpCustomer.Location = New System.Drawing.Point(6, 5)
        Me.grpCustomer.Name = "grpCustomer"
        Me.grpCustomer.Size = New System.Drawing.Size(1009, 516)
        Me.grpCustomer.TabIndex = 10
        Me.grpCustomer.TabStop = False
        Me.grpCustomer.Text = "Customer"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.optAllCustomers)
        Me.GroupBox3.Controls.Add(Me.optMappedCustomers)
        Me.GroupBox3.Controls.Add(Me.optUnMappedCustomers)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(385, 34)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        '
        'optAllCustomers
        '
        Me.optAllCustomers.AutoSize = True
        Me.optAllCustomers.Location = New System.Drawing.Point(12, 13)
        Me.optAllCustomers.Name = "optAllCustomers"
        Me.optAllCustomers.Size = New System.Drawing.Size(36, 17)
        Me.optAllCustomers.TabIndex = 2
        Me.optAllCustomers.TabStop = True
        Me.optAllCustomers.Text = "All"
        Me.optAllCustomers.UseVisualStyleBackColor = True
        '
        'optMappedCustomers
        '
        Me.optMappedCustomers.AutoSize = True
        Me.optMappedCustomers.Location = New System.Drawing.Point(93, 13)
        Me.optMappedCustomers.Name = "optMappedCustomers"
        Me.optMappedCustomers.Size = New System.Drawing.Size(112, 17)
        Me.optMappedCustomers.TabIndex = 1
        Me.optMappedCustomers.TabStop = True
        Me.optMappedCustomers.Text = "Mapped Accounts"
        Me.optMappedCustomers.UseVisualStyleBackColor = True
        '
        'optUnMappedCustomers
        '
        Me.optUnMappedCustomers.AutoSize = True
        Me.optUnMappedCustomers.Location = New System.Drawing.Point(250, 13)
        Me.optUnMappedCustomers.Name = "optUnMappedCustomers"
        Me.optUnMappedCustomers.Size = New System.Drawing.Size(126, 17)
        Me.optUnMappedCustomers.TabIndex = 0
        Me.optUnMappedCustomers.TabStop = True
        Me.optUnMappedCustomers.Text = "UnMapped Accounts"
        Me.optUnMappedCustomers.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(6, 54)
        Me.TextBox1.MaxLength = 100
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(385, 20)
        Me.TextBox1.TabIndex = 1
        '
        'UiCtrlGridBar2
        '
        Me.UiCtrlGridBar2.Location = New System.Drawing.Point(393, 50)
        Me.UiCtrlGridBar2.MyGrid = Me.grdCustomerM
        Me.UiCtrlGridBar2.Name = "UiCtrlGridBar2"
        Me.UiCtrlGridBar2.Size = New System.Drawing.Size(485, 26)
        Me.UiCtrlGridBar2.TabIndex = 8
        '
        'grdCustomerM
        '
        Me.grdCustomerM.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[Default]
        grdCustomerM_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><AllowEdit>True</AllowEdit><GridLineStyle>Solid</G" & _
            "ridLineStyle><GroupCondition ID="""" /></RootTable></GridEXLayoutData>"
        Me.grdCustomerM.DesignTimeLayout = grdCustomerM_DesignTimeLayout
        Me.grdCustomerM.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdCustomerM.EmptyRows = True
        Me.grdCustomerM.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextControl
        Me.grdCustomerM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdCustomerM.GroupByBoxVisible = False
        Me.grdCustomerM.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdCustomerM.Location = New System.Drawing.Point(6, 80)
        Me.grdCustomerM.Name = "grdCustomerM"
        Me.grdCustomerM.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdCustomerM.Size = New System.Drawing.Size(871, 394)
        Me.grdCustomerM.TabIndex = 2
        Me.grdCustomerM.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextControl
        '
        'btnSaveCusMapping
        '
        Me.btnSaveCusMapping.Location = New System.Drawing.Point(754, 481)
        Me.btnSaveCusMapping.Name = "btnSaveCusMapping"
        Me.btnSaveCusMapping.Size = New System.Drawing.Size(123, 29)
        Me.btnSaveCusMapping.TabIndex = 6
        Me.btnSaveCusMapping.TabStop = False
        Me.btnSaveCusMapping.Text = "Save Mapping"
        Me.btnSaveCusMapping.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(771, 256)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(0, 13)
        Me.Label2.TabIndex = 7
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
        Me.Panel1.TabIndex = 11
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(965, 0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Tag = "HideText"
        Me.btnExit.Text = " "
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnFirst
        '
        Me.btnFirst.Location = New System.Drawing.Point(12, 0)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(48, 48)
        Me.btnFirst.TabIndex = 9
        Me.btnFirst.TabStop = False
        Me.btnFirst.Tag = "HideText"
        Me.btnFirst.Text = " "
        Me.btnFirst.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(565, 0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(48, 48)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Tag = "HideText"
        Me.btnCancel.Text = " "
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(66, 0)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(48, 48)
        Me.btnPrevious.TabIndex = 8
        Me.btnPrevious.TabStop = False
        Me.btnPrevious.Tag = "HideText"
        Me.btnPrevious.Text = " "
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(511, 0)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(48, 48)
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.Tag = "HideText"
        Me.btnDelete.Text = " "
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(120, 0)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 48)
        Me.btnNext.TabIndex = 7
        Me.btnNext.TabStop = False
        Me.btnNext.Tag = "HideText"
        Me.btnNext.Text = " "
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(457, 0)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(48, 48)
        Me.btnUpdate.TabIndex = 1
        Me.btnUpdate.Tag = "HideText"
        Me.btnUpdate.Text = " "
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        Me.btnLast.Location = New System.Drawing.Point(174, 0)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(48, 48)
        Me.btnLast.TabIndex = 6
        Me.btnLast.TabStop = False
        Me.btnLast.Tag = "HideText"
        Me.btnLast.Text = " "
        Me.btnLast.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(403, 0)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 48)
        Me.btnSave.TabIndex = 0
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
        'frmGLAccountsConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.tabMapping)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGLAccountsConfig"
        Me.Text = "GL Accounts Configuration"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tabMapping.ResumeLayout(False)
        Me.TabPgSupplier.ResumeLayout(False)
        Me.grpSupplier.ResumeLayout(False)
        Me.grpSupplier.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.grdSupplierM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpgCustomer.ResumeLayout(False)
        Me.grpCustomer.ResumeLayout(False)
        Me.grpCustomer.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.grdCustomerM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabMapping As System.Windows.Forms.TabControl
    Friend WithEvents TabPgSupplier As System.Windows.Forms.TabPage
    Friend WithEvents grpSupplier As System.Windows.Forms.GroupBox
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents grdSupplierM As Janus.Windows.GridEX.GridEX
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSaveSuppMapping As System.Windows.Forms.Button
    Friend WithEvents txtCustomerName As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optAllSupp As System.Windows.Forms.RadioButton
    Friend WithEvents optMappedAccSupp As System.Windows.Forms.RadioButton
    Friend WithEvents optUnMappedAccSupp As System.Windows.Forms.RadioButton
    Friend WithEvents tabpgCustomer As System.Windows.Forms.TabPage
    Friend WithEvents grpCustomer As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents optAllCustomers As System.Windows.Forms.RadioButton
    Friend WithEvents optMappedCustomers As System.Windows.Forms.RadioButton
    Friend WithEvents optUnMappedCustomers As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents UiCtrlGridBar2 As Zenbevel.uiCtrlGridBar
    Friend WithEvents grdCustomerM As Janus.Windows.GridEX.GridEX
    Friend WithEvents btnSaveCusMapping As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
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
End Class
