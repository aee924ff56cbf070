<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomerType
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
        Dim grdLoadCustomers_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustomerType))
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.lblName = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnFirst = New System.Windows.Forms.Button()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnLast = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.lblDiscountPercentage = New System.Windows.Forms.Label()
        Me.TabPgCustomerType = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.UiCtrlGridBar2 = New uiCtrlGridBar()
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.grdLoadCustomers = New Janus.Windows.GridEX.GridEX()
        Me.btnLoadCustomers = New System.Windows.Forms.Button()
        Me.btnClearGrid = New System.Windows.Forms.Button()
        Me.chkActive = New System.Windows.Forms.CheckBox()
        Me.cmbType = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grdDiscount = New Janus.Windows.GridEX.GridEX()
        Me.chkDefault = New System.Windows.Forms.CheckBox()
        Me.lblPercentageCode = New System.Windows.Forms.Label()
        Me.lblPoints = New System.Windows.Forms.Label()
        Me.lblSortOrder = New System.Windows.Forms.Label()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.txtPercentageCode = New System.Windows.Forms.TextBox()
        Me.txtPoints = New System.Windows.Forms.TextBox()
        Me.txtSortOrder = New System.Windows.Forms.TextBox()
        Me.txtDiscountPercentage = New System.Windows.Forms.TextBox()
        Me.txtCode = New System.Windows.Forms.TextBox()
        Me.TabCustomerType = New System.Windows.Forms.TabControl()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1.SuspendLayout()
        Me.TabPgCustomerType.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.grdLoadCustomers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdDiscount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabCustomerType.SuspendLayout()
        Me.SuspendLayout()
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
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(8, 37)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(111, 15)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Customer Type Name"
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
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(125, 39)
        Me.txtName.MaxLength = 50
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(212, 20)
        Me.txtName.TabIndex = 0
        Me.txtName.Tag = "IsRequired"
        '
        'lblComments
        '
        Me.lblComments.Location = New System.Drawing.Point(8, 117)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(100, 15)
        Me.lblComments.TabIndex = 8
        Me.lblComments.Text = "Comments"
        '
        'lblDiscountPercentage
        '
        Me.lblDiscountPercentage.Location = New System.Drawing.Point(350, 22)
        Me.lblDiscountPercentage.Name = "lblDiscountPercentage"
        Me.lblDiscountPercentage.Size = New System.Drawing.Size(55, 15)
        Me.lblDiscountPercentage.TabIndex = 7
        Me.lblDiscountPercentage.Text = "Discount%"
        '
        'TabPgCustomerType
        '
        Me.TabPgCustomerType.Controls.Add(Me.GroupBox2)
        Me.TabPgCustomerType.Controls.Add(Me.GroupBox1)
        Me.TabPgCustomerType.Location = New System.Drawing.Point(4, 22)
        Me.TabPgCustomerType.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgCustomerType.Name = "TabPgCustomerType"
        Me.TabPgCustomerType.Size = New System.Drawing.Size(1020, 535)
        Me.TabPgCustomerType.TabIndex = 0
        Me.TabPgCustomerType.Text = "Customer Type"
        Me.TabPgCustomerType.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.UiCtrlGridBar2)
        Me.GroupBox2.Controls.Add(Me.grdAllRecords)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(9, 243)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(996, 287)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        '
        'UiCtrlGridBar2
        '
        Me.UiCtrlGridBar2.Location = New System.Drawing.Point(6, 9)
        Me.UiCtrlGridBar2.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar2.Name = "UiCtrlGridBar2"
        Me.UiCtrlGridBar2.Size = New System.Drawing.Size(983, 25)
        Me.UiCtrlGridBar2.TabIndex = 5
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(3, 40)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(986, 242)
        Me.grdAllRecords.TabIndex = 4
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextControl
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.chkActive)
        Me.GroupBox1.Controls.Add(Me.cmbType)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.grdDiscount)
        Me.GroupBox1.Controls.Add(Me.chkDefault)
        Me.GroupBox1.Controls.Add(Me.lblComments)
        Me.GroupBox1.Controls.Add(Me.lblPercentageCode)
        Me.GroupBox1.Controls.Add(Me.lblPoints)
        Me.GroupBox1.Controls.Add(Me.lblSortOrder)
        Me.GroupBox1.Controls.Add(Me.lblDiscountPercentage)
        Me.GroupBox1.Controls.Add(Me.lblCode)
        Me.GroupBox1.Controls.Add(Me.txtComments)
        Me.GroupBox1.Controls.Add(Me.txtPercentageCode)
        Me.GroupBox1.Controls.Add(Me.txtPoints)
        Me.GroupBox1.Controls.Add(Me.txtSortOrder)
        Me.GroupBox1.Controls.Add(Me.txtDiscountPercentage)
        Me.GroupBox1.Controls.Add(Me.txtCode)
        Me.GroupBox1.Controls.Add(Me.txtName)
        Me.GroupBox1.Controls.Add(Me.lblName)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(996, 234)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.grdLoadCustomers)
        Me.GroupBox3.Controls.Add(Me.btnLoadCustomers)
        Me.GroupBox3.Controls.Add(Me.btnClearGrid)
        Me.GroupBox3.Location = New System.Drawing.Point(653, 11)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(336, 220)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Load Customers"
        '
        'grdLoadCustomers
        '
        Me.grdLoadCustomers.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        grdLoadCustomers_DesignTimeLayout.LayoutString = resources.GetString("grdLoadCustomers_DesignTimeLayout.LayoutString")
        Me.grdLoadCustomers.DesignTimeLayout = grdLoadCustomers_DesignTimeLayout
        Me.grdLoadCustomers.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdLoadCustomers.EmptyRows = True
        Me.grdLoadCustomers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdLoadCustomers.GroupByBoxVisible = False
        Me.grdLoadCustomers.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdLoadCustomers.Location = New System.Drawing.Point(6, 47)
        Me.grdLoadCustomers.Name = "grdLoadCustomers"
        Me.grdLoadCustomers.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdLoadCustomers.Size = New System.Drawing.Size(324, 167)
        Me.grdLoadCustomers.TabIndex = 6
        Me.grdLoadCustomers.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextControl
        Me.grdLoadCustomers.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'btnLoadCustomers
        '
        Me.btnLoadCustomers.Location = New System.Drawing.Point(6, 18)
        Me.btnLoadCustomers.Name = "btnLoadCustomers"
        Me.btnLoadCustomers.Size = New System.Drawing.Size(103, 23)
        Me.btnLoadCustomers.TabIndex = 14
        Me.btnLoadCustomers.Text = "Load Customers"
        Me.btnLoadCustomers.UseVisualStyleBackColor = True
        '
        'btnClearGrid
        '
        Me.btnClearGrid.Location = New System.Drawing.Point(115, 18)
        Me.btnClearGrid.Name = "btnClearGrid"
        Me.btnClearGrid.Size = New System.Drawing.Size(75, 23)
        Me.btnClearGrid.TabIndex = 15
        Me.btnClearGrid.Text = "Clear Grid"
        Me.btnClearGrid.UseVisualStyleBackColor = True
        '
        'chkActive
        '
        Me.chkActive.AutoSize = True
        Me.chkActive.Checked = True
        Me.chkActive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkActive.Location = New System.Drawing.Point(534, 22)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Size = New System.Drawing.Size(56, 17)
        Me.chkActive.TabIndex = 12
        Me.chkActive.Text = "Active"
        Me.chkActive.UseVisualStyleBackColor = True
        '
        'cmbType
        '
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Location = New System.Drawing.Point(125, 13)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(212, 21)
        Me.cmbType.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 15)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Category Type"
        '
        'grdDiscount
        '
        Me.grdDiscount.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdDiscount.EmptyRows = True
        Me.grdDiscount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdDiscount.GroupByBoxVisible = False
        Me.grdDiscount.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdDiscount.Location = New System.Drawing.Point(342, 122)
        Me.grdDiscount.Name = "grdDiscount"
        Me.grdDiscount.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdDiscount.Size = New System.Drawing.Size(306, 109)
        Me.grdDiscount.TabIndex = 9
        Me.grdDiscount.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextControl
        Me.grdDiscount.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'chkDefault
        '
        Me.chkDefault.AutoSize = True
        Me.chkDefault.Location = New System.Drawing.Point(425, 99)
        Me.chkDefault.Name = "chkDefault"
        Me.chkDefault.Size = New System.Drawing.Size(181, 17)
        Me.chkDefault.TabIndex = 7
        Me.chkDefault.Text = "Make this default Customer Type"
        Me.chkDefault.UseVisualStyleBackColor = True
        '
        'lblPercentageCode
        '
        Me.lblPercentageCode.Location = New System.Drawing.Point(8, 91)
        Me.lblPercentageCode.Name = "lblPercentageCode"
        Me.lblPercentageCode.Size = New System.Drawing.Size(100, 15)
        Me.lblPercentageCode.TabIndex = 7
        Me.lblPercentageCode.Text = "Percentage Code"
        '
        'lblPoints
        '
        Me.lblPoints.Location = New System.Drawing.Point(350, 74)
        Me.lblPoints.Name = "lblPoints"
        Me.lblPoints.Size = New System.Drawing.Size(55, 15)
        Me.lblPoints.TabIndex = 7
        Me.lblPoints.Text = "Points%"
        '
        'lblSortOrder
        '
        Me.lblSortOrder.Location = New System.Drawing.Point(350, 48)
        Me.lblSortOrder.Name = "lblSortOrder"
        Me.lblSortOrder.Size = New System.Drawing.Size(55, 18)
        Me.lblSortOrder.TabIndex = 7
        Me.lblSortOrder.Text = "Sort Order"
        '
        'lblCode
        '
        Me.lblCode.Location = New System.Drawing.Point(8, 62)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(111, 18)
        Me.lblCode.TabIndex = 6
        Me.lblCode.Text = "Customer Type Code"
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(125, 116)
        Me.txtComments.MaxLength = 250
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(212, 86)
        Me.txtComments.TabIndex = 3
        '
        'txtPercentageCode
        '
        Me.txtPercentageCode.Location = New System.Drawing.Point(125, 91)
        Me.txtPercentageCode.MaxLength = 2
        Me.txtPercentageCode.Name = "txtPercentageCode"
        Me.txtPercentageCode.Size = New System.Drawing.Size(103, 20)
        Me.txtPercentageCode.TabIndex = 2
        Me.txtPercentageCode.Tag = "IsRequired"
        '
        'txtPoints
        '
        Me.txtPoints.Location = New System.Drawing.Point(425, 71)
        Me.txtPoints.MaxLength = 5
        Me.txtPoints.Name = "txtPoints"
        Me.txtPoints.Size = New System.Drawing.Size(103, 20)
        Me.txtPoints.TabIndex = 6
        '
        'txtSortOrder
        '
        Me.txtSortOrder.Location = New System.Drawing.Point(425, 45)
        Me.txtSortOrder.MaxLength = 5
        Me.txtSortOrder.Name = "txtSortOrder"
        Me.txtSortOrder.Size = New System.Drawing.Size(103, 20)
        Me.txtSortOrder.TabIndex = 5
        '
        'txtDiscountPercentage
        '
        Me.txtDiscountPercentage.Location = New System.Drawing.Point(425, 16)
        Me.txtDiscountPercentage.MaxLength = 5
        Me.txtDiscountPercentage.Name = "txtDiscountPercentage"
        Me.txtDiscountPercentage.Size = New System.Drawing.Size(103, 20)
        Me.txtDiscountPercentage.TabIndex = 4
        Me.txtDiscountPercentage.Tag = ""
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(125, 65)
        Me.txtCode.MaxLength = 50
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(212, 20)
        Me.txtCode.TabIndex = 1
        Me.txtCode.Tag = "IsRequired"
        '
        'TabCustomerType
        '
        Me.TabCustomerType.Controls.Add(Me.TabPgCustomerType)
        Me.TabCustomerType.Location = New System.Drawing.Point(0, -1)
        Me.TabCustomerType.Margin = New System.Windows.Forms.Padding(0)
        Me.TabCustomerType.Name = "TabCustomerType"
        Me.TabCustomerType.Padding = New System.Drawing.Point(0, 0)
        Me.TabCustomerType.SelectedIndex = 0
        Me.TabCustomerType.Size = New System.Drawing.Size(1028, 561)
        Me.TabCustomerType.TabIndex = 5
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmCustomerType
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1028, 746)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabCustomerType)
        Me.KeyPreview = True
        Me.Name = "frmCustomerType"
        Me.Text = "Customer Types"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.TabPgCustomerType.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.grdLoadCustomers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdDiscount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabCustomerType.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents lblDiscountPercentage As System.Windows.Forms.Label
    Friend WithEvents TabPgCustomerType As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As uiCtrlGridBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents txtDiscountPercentage As System.Windows.Forms.TextBox
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents TabCustomerType As System.Windows.Forms.TabControl
    Friend WithEvents chkDefault As System.Windows.Forms.CheckBox
    Friend WithEvents lblPercentageCode As System.Windows.Forms.Label
    Friend WithEvents lblPoints As System.Windows.Forms.Label
    Friend WithEvents lblSortOrder As System.Windows.Forms.Label
    Friend WithEvents txtPercentageCode As System.Windows.Forms.TextBox
    Friend WithEvents txtPoints As System.Windows.Forms.TextBox
    Friend WithEvents txtSortOrder As System.Windows.Forms.TextBox
    Friend WithEvents grdDiscount As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar2 As uiCtrlGridBar
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnLoadCustomers As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnClearGrid As System.Windows.Forms.Button
    Friend WithEvents chkActive As System.Windows.Forms.CheckBox
    Friend WithEvents grdLoadCustomers As Janus.Windows.GridEX.GridEX
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog

End Class
