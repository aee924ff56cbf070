<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmail))
        Me.tabEmail = New System.Windows.Forms.TabControl
        Me.TabPgEmail = New System.Windows.Forms.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.optActive = New System.Windows.Forms.RadioButton
        Me.optExpired = New System.Windows.Forms.RadioButton
        Me.optTerminated = New System.Windows.Forms.RadioButton
        Me.optAll = New System.Windows.Forms.RadioButton
        Me.lstShop = New Zenbevel.uiListControl
        Me.lstArea = New Zenbevel.uiListControl
        Me.lstCities = New Zenbevel.uiListControl
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar
        Me.grdHelp = New Janus.Windows.GridEX.GridEX
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.txtFile = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtSubject = New System.Windows.Forms.TextBox
        Me.btnSendSMS = New System.Windows.Forms.Button
        Me.btnSendEMail = New System.Windows.Forms.Button
        Me.btnOutlookEditor = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtMessageBody = New System.Windows.Forms.RichTextBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.OpenToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.PrintToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.CutToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.CopyToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.PasteToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.txtCustomerName = New System.Windows.Forms.TextBox
        Me.btnLoadMobileFile = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnLoadEmailFile = New System.Windows.Forms.Button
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
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog
        Me.btnHelp = New System.Windows.Forms.Button
        Me.tabEmail.SuspendLayout()
        Me.TabPgEmail.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.grdHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabEmail
        '
        Me.tabEmail.Controls.Add(Me.TabPgEmail)
        Me.tabEmail.Location = New System.Drawing.Point(0, 2)
        Me.tabEmail.Margin = New System.Windows.Forms.Padding(0)
        Me.tabEmail.Name = "tabEmail"
        Me.tabEmail.Padding = New System.Drawing.Point(0, 0)
        Me.tabEmail.SelectedIndex = 0
        Me.tabEmail.Size = New System.Drawing.Size(1028, 556)
        Me.tabEmail.TabIndex = 1
        Me.tabEmail.TabStop = False
        '
        'TabPgEmail
        '
        Me.TabPgEmail.Controls.Add(Me.GroupBox4)
        Me.TabPgEmail.Controls.Add(Me.UiCtrlGridBar1)
        Me.TabPgEmail.Controls.Add(Me.Label1)
        Me.TabPgEmail.Controls.Add(Me.GroupBox3)
        Me.TabPgEmail.Controls.Add(Me.GroupBox2)
        Me.TabPgEmail.Controls.Add(Me.btnSendSMS)
        Me.TabPgEmail.Controls.Add(Me.btnSendEMail)
        Me.TabPgEmail.Controls.Add(Me.btnOutlookEditor)
        Me.TabPgEmail.Controls.Add(Me.GroupBox1)
        Me.TabPgEmail.Controls.Add(Me.ComboBox1)
        Me.TabPgEmail.Controls.Add(Me.grdHelp)
        Me.TabPgEmail.Controls.Add(Me.txtCustomerName)
        Me.TabPgEmail.Location = New System.Drawing.Point(4, 22)
        Me.TabPgEmail.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgEmail.Name = "TabPgEmail"
        Me.TabPgEmail.Size = New System.Drawing.Size(1020, 530)
        Me.TabPgEmail.TabIndex = 0
        Me.TabPgEmail.Text = "Message"
        Me.TabPgEmail.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.GroupBox5)
        Me.GroupBox4.Controls.Add(Me.lstShop)
        Me.GroupBox4.Controls.Add(Me.lstArea)
        Me.GroupBox4.Controls.Add(Me.lstCities)
        Me.GroupBox4.Location = New System.Drawing.Point(5, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(1003, 170)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Filter Customers"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.optActive)
        Me.GroupBox5.Controls.Add(Me.optExpired)
        Me.GroupBox5.Controls.Add(Me.optTerminated)
        Me.GroupBox5.Controls.Add(Me.optAll)
        Me.GroupBox5.Location = New System.Drawing.Point(487, 19)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(104, 118)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        '
        'optActive
        '
        Me.optActive.AutoSize = True
        Me.optActive.Location = New System.Drawing.Point(15, 88)
        Me.optActive.Name = "optActive"
        Me.optActive.Size = New System.Drawing.Size(55, 17)
        Me.optActive.TabIndex = 7
        Me.optActive.TabStop = True
        Me.optActive.Text = "Active"
        Me.optActive.UseVisualStyleBackColor = True
        '
        'optExpired
        '
        Me.optExpired.AutoSize = True
        Me.optExpired.Location = New System.Drawing.Point(15, 65)
        Me.optExpired.Name = "optExpired"
        Me.optExpired.Size = New System.Drawing.Size(60, 17)
        Me.optExpired.TabIndex = 6
        Me.optExpired.TabStop = True
        Me.optExpired.Text = "Expired"
        Me.optExpired.UseVisualStyleBackColor = True
        '
        'optTerminated
        '
        Me.optTerminated.AutoSize = True
        Me.optTerminated.Location = New System.Drawing.Point(15, 42)
        Me.optTerminated.Name = "optTerminated"
        Me.optTerminated.Size = New System.Drawing.Size(78, 17)
        Me.optTerminated.TabIndex = 5
        Me.optTerminated.TabStop = True
        Me.optTerminated.Text = "Terminated"
        Me.optTerminated.UseVisualStyleBackColor = True
        '
        'optAll
        '
        Me.optAll.AutoSize = True
        Me.optAll.Location = New System.Drawing.Point(15, 19)
        Me.optAll.Name = "optAll"
        Me.optAll.Size = New System.Drawing.Size(36, 17)
        Me.optAll.TabIndex = 4
        Me.optAll.TabStop = True
        Me.optAll.Text = "All"
        Me.optAll.UseVisualStyleBackColor = True
        '
        'lstShop
        '
        Me.lstShop.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstShop.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstShop.BackColor = System.Drawing.Color.Transparent
        Me.lstShop.disableWhenChecked = False
        Me.lstShop.HeadingLabelName = Nothing
        Me.lstShop.HeadingText = "Shops"
        Me.lstShop.Location = New System.Drawing.Point(322, 15)
        Me.lstShop.Name = "lstShop"
        Me.lstShop.ShopOwnerID = Nothing
        Me.lstShop.ShowAddNewButton = False
        Me.lstShop.ShowInverse = True
        Me.lstShop.ShowMagnifierButton = True
        Me.lstShop.ShowNoCheck = False
        Me.lstShop.ShowResetAllButton = True
        Me.lstShop.ShowSelectall = True
        Me.lstShop.Size = New System.Drawing.Size(151, 149)
        Me.lstShop.TabIndex = 2
        Me.lstShop.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ShopSearchHelp
        '
        'lstArea
        '
        Me.lstArea.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstArea.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstArea.BackColor = System.Drawing.Color.Transparent
        Me.lstArea.disableWhenChecked = False
        Me.lstArea.HeadingLabelName = Nothing
        Me.lstArea.HeadingText = "Areas"
        Me.lstArea.Location = New System.Drawing.Point(165, 15)
        Me.lstArea.Name = "lstArea"
        Me.lstArea.ShopOwnerID = Nothing
        Me.lstArea.ShowAddNewButton = False
        Me.lstArea.ShowInverse = True
        Me.lstArea.ShowMagnifierButton = False
        Me.lstArea.ShowNoCheck = False
        Me.lstArea.ShowResetAllButton = False
        Me.lstArea.ShowSelectall = True
        Me.lstArea.Size = New System.Drawing.Size(151, 149)
        Me.lstArea.TabIndex = 1
        Me.lstArea.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'lstCities
        '
        Me.lstCities.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstCities.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstCities.BackColor = System.Drawing.Color.Transparent
        Me.lstCities.disableWhenChecked = False
        Me.lstCities.HeadingLabelName = Nothing
        Me.lstCities.HeadingText = "Cities"
        Me.lstCities.Location = New System.Drawing.Point(8, 15)
        Me.lstCities.Name = "lstCities"
        Me.lstCities.ShopOwnerID = Nothing
        Me.lstCities.ShowAddNewButton = False
        Me.lstCities.ShowInverse = True
        Me.lstCities.ShowMagnifierButton = False
        Me.lstCities.ShowNoCheck = False
        Me.lstCities.ShowResetAllButton = False
        Me.lstCities.ShowSelectall = True
        Me.lstCities.Size = New System.Drawing.Size(151, 149)
        Me.lstCities.TabIndex = 0
        Me.lstCities.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(523, 179)
        Me.UiCtrlGridBar1.MyGrid = Me.grdHelp
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(487, 25)
        Me.UiCtrlGridBar1.TabIndex = 8
        '
        'grdHelp
        '
        Me.grdHelp.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout4.LayoutString")
        Me.grdHelp.DesignTimeLayout = GridEXLayout1
        Me.grdHelp.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Border
        Me.grdHelp.EmptyRows = True
        Me.grdHelp.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
        Me.grdHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdHelp.GroupByBoxVisible = False
        Me.grdHelp.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdHelp.Location = New System.Drawing.Point(11, 208)
        Me.grdHelp.Name = "grdHelp"
        Me.grdHelp.RecordNavigator = True
        Me.grdHelp.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        Me.grdHelp.Size = New System.Drawing.Size(997, 188)
        Me.grdHelp.TabIndex = 2
        Me.grdHelp.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigatesAcrossGroups
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(776, 384)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 7
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnBrowse)
        Me.GroupBox3.Controls.Add(Me.txtFile)
        Me.GroupBox3.Location = New System.Drawing.Point(779, 400)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(235, 42)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Attach File"
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(207, 14)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(25, 23)
        Me.btnBrowse.TabIndex = 0
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'txtFile
        '
        Me.txtFile.Location = New System.Drawing.Point(3, 16)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.ReadOnly = True
        Me.txtFile.Size = New System.Drawing.Size(198, 20)
        Me.txtFile.TabIndex = 0
        Me.txtFile.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtSubject)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 400)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(762, 42)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Subject"
        '
        'txtSubject
        '
        Me.txtSubject.Location = New System.Drawing.Point(3, 16)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(756, 20)
        Me.txtSubject.TabIndex = 0
        '
        'btnSendSMS
        '
        Me.btnSendSMS.Location = New System.Drawing.Point(776, 503)
        Me.btnSendSMS.Name = "btnSendSMS"
        Me.btnSendSMS.Size = New System.Drawing.Size(232, 22)
        Me.btnSendSMS.TabIndex = 6
        Me.btnSendSMS.Text = "Send as Mobile SMS >>>>>>"
        Me.btnSendSMS.UseVisualStyleBackColor = True
        '
        'btnSendEMail
        '
        Me.btnSendEMail.Location = New System.Drawing.Point(776, 476)
        Me.btnSendEMail.Name = "btnSendEMail"
        Me.btnSendEMail.Size = New System.Drawing.Size(232, 22)
        Me.btnSendEMail.TabIndex = 5
        Me.btnSendEMail.Text = "Send as E Mail >>>>>>"
        Me.btnSendEMail.UseVisualStyleBackColor = True
        '
        'btnOutlookEditor
        '
        Me.btnOutlookEditor.Location = New System.Drawing.Point(776, 448)
        Me.btnOutlookEditor.Name = "btnOutlookEditor"
        Me.btnOutlookEditor.Size = New System.Drawing.Size(232, 24)
        Me.btnOutlookEditor.TabIndex = 6
        Me.btnOutlookEditor.TabStop = False
        Me.btnOutlookEditor.Text = "Open in Outlook E-Mail Editor >>>>>>"
        Me.btnOutlookEditor.UseVisualStyleBackColor = True
        Me.btnOutlookEditor.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtMessageBody)
        Me.GroupBox1.Controls.Add(Me.ToolStrip1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 445)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(762, 79)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Message"
        '
        'txtMessageBody
        '
        Me.txtMessageBody.Location = New System.Drawing.Point(3, 14)
        Me.txtMessageBody.Name = "txtMessageBody"
        Me.txtMessageBody.Size = New System.Drawing.Size(756, 59)
        Me.txtMessageBody.TabIndex = 0
        Me.txtMessageBody.Text = ""
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.OpenToolStripButton, Me.SaveToolStripButton, Me.PrintToolStripButton, Me.toolStripSeparator, Me.CutToolStripButton, Me.CopyToolStripButton, Me.PasteToolStripButton, Me.toolStripSeparator1, Me.HelpToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 16)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(756, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        Me.ToolStrip1.Visible = False
        '
        'NewToolStripButton
        '
        Me.NewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NewToolStripButton.Image = CType(resources.GetObject("NewToolStripButton.Image"), System.Drawing.Image)
        Me.NewToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.NewToolStripButton.Text = "&New"
        '
        'OpenToolStripButton
        '
        Me.OpenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenToolStripButton.Image = CType(resources.GetObject("OpenToolStripButton.Image"), System.Drawing.Image)
        Me.OpenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenToolStripButton.Name = "OpenToolStripButton"
        Me.OpenToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.OpenToolStripButton.Text = "&Open"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveToolStripButton.Image = CType(resources.GetObject("SaveToolStripButton.Image"), System.Drawing.Image)
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SaveToolStripButton.Text = "&Save"
        '
        'PrintToolStripButton
        '
        Me.PrintToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintToolStripButton.Image = CType(resources.GetObject("PrintToolStripButton.Image"), System.Drawing.Image)
        Me.PrintToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintToolStripButton.Name = "PrintToolStripButton"
        Me.PrintToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PrintToolStripButton.Text = "&Print"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'CutToolStripButton
        '
        Me.CutToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CutToolStripButton.Image = CType(resources.GetObject("CutToolStripButton.Image"), System.Drawing.Image)
        Me.CutToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CutToolStripButton.Name = "CutToolStripButton"
        Me.CutToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.CutToolStripButton.Text = "C&ut"
        '
        'CopyToolStripButton
        '
        Me.CopyToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CopyToolStripButton.Image = CType(resources.GetObject("CopyToolStripButton.Image"), System.Drawing.Image)
        Me.CopyToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CopyToolStripButton.Name = "CopyToolStripButton"
        Me.CopyToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.CopyToolStripButton.Text = "&Copy"
        '
        'PasteToolStripButton
        '
        Me.PasteToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PasteToolStripButton.Image = CType(resources.GetObject("PasteToolStripButton.Image"), System.Drawing.Image)
        Me.PasteToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PasteToolStripButton.Name = "PasteToolStripButton"
        Me.PasteToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PasteToolStripButton.Text = "&Paste"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.HelpToolStripButton.Text = "He&lp"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"All", "Customers", "Vendors"})
        Me.ComboBox1.Location = New System.Drawing.Point(13, 183)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(151, 21)
        Me.ComboBox1.TabIndex = 0
        Me.ComboBox1.TabStop = False
        '
        'txtCustomerName
        '
        Me.txtCustomerName.Location = New System.Drawing.Point(170, 183)
        Me.txtCustomerName.MaxLength = 100
        Me.txtCustomerName.Name = "txtCustomerName"
        Me.txtCustomerName.Size = New System.Drawing.Size(347, 20)
        Me.txtCustomerName.TabIndex = 1
        '
        'btnLoadMobileFile
        '
        Me.btnLoadMobileFile.Location = New System.Drawing.Point(619, 3)
        Me.btnLoadMobileFile.Name = "btnLoadMobileFile"
        Me.btnLoadMobileFile.Size = New System.Drawing.Size(161, 44)
        Me.btnLoadMobileFile.TabIndex = 3
        Me.btnLoadMobileFile.Text = "Load Mobile Numbers"
        Me.btnLoadMobileFile.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnLoadEmailFile)
        Me.Panel1.Controls.Add(Me.btnLoadMobileFile)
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
        Me.Panel1.TabIndex = 12
        '
        'btnLoadEmailFile
        '
        Me.btnLoadEmailFile.Location = New System.Drawing.Point(786, 3)
        Me.btnLoadEmailFile.Name = "btnLoadEmailFile"
        Me.btnLoadEmailFile.Size = New System.Drawing.Size(161, 44)
        Me.btnLoadEmailFile.TabIndex = 3
        Me.btnLoadEmailFile.Text = "Load Email Adresses"
        Me.btnLoadEmailFile.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(965, 0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 1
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
        Me.btnCancel.TabIndex = 0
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
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.FileName = "OpenFileDialog1"
        '
        'btnHelp
        '
        Me.btnHelp.BackgroundImage = My.Resources.Resources.Help
        Me.btnHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnHelp.Location = New System.Drawing.Point(997, -1)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(23, 23)
        Me.btnHelp.TabIndex = 13
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'frmEmail
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1030, 746)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.tabEmail)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEmail"
        Me.Text = "Send a Message"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tabEmail.ResumeLayout(False)
        Me.TabPgEmail.ResumeLayout(False)
        Me.TabPgEmail.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.grdHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabEmail As System.Windows.Forms.TabControl
    Friend WithEvents TabPgEmail As System.Windows.Forms.TabPage
    Friend WithEvents txtCustomerName As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents grdHelp As Janus.Windows.GridEX.GridEX
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtMessageBody As System.Windows.Forms.RichTextBox
    Friend WithEvents btnSendEMail As System.Windows.Forms.Button
    Friend WithEvents btnOutlookEditor As System.Windows.Forms.Button
    Friend WithEvents btnSendSMS As System.Windows.Forms.Button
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
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CutToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CopyToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PasteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFile As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lstShop As Zenbevel.uiListControl
    Friend WithEvents lstArea As Zenbevel.uiListControl
    Friend WithEvents lstCities As Zenbevel.uiListControl
    Friend WithEvents btnLoadMobileFile As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnLoadEmailFile As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents optActive As System.Windows.Forms.RadioButton
    Friend WithEvents optExpired As System.Windows.Forms.RadioButton
    Friend WithEvents optTerminated As System.Windows.Forms.RadioButton
    Friend WithEvents optAll As System.Windows.Forms.RadioButton

End Class
