<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmValidations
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmValidations))
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabPgDatabaseValidations = New System.Windows.Forms.TabPage()
        Me.grpBoxFunctions = New System.Windows.Forms.GroupBox()
        Me.lblMissingFunctionsCount = New System.Windows.Forms.Label()
        Me.lblDBFunctionsCount = New System.Windows.Forms.Label()
        Me.lblAllFunctionsCount = New System.Windows.Forms.Label()
        Me.lblMissingFunctions = New System.Windows.Forms.Label()
        Me.lblAllFunctions = New System.Windows.Forms.Label()
        Me.lstMissingFunctions = New System.Windows.Forms.ListBox()
        Me.lstAllFunctions = New System.Windows.Forms.ListBox()
        Me.lblFunctionsInDB = New System.Windows.Forms.Label()
        Me.lstDBFunctions = New System.Windows.Forms.ListBox()
        Me.grpBoxSP = New System.Windows.Forms.GroupBox()
        Me.lblMissingSPsCount = New System.Windows.Forms.Label()
        Me.lblDBSPsCount = New System.Windows.Forms.Label()
        Me.lblAllSPsCount = New System.Windows.Forms.Label()
        Me.lblMissingSPs = New System.Windows.Forms.Label()
        Me.lblAllSPs = New System.Windows.Forms.Label()
        Me.lstMissingSPs = New System.Windows.Forms.ListBox()
        Me.lstAllSPs = New System.Windows.Forms.ListBox()
        Me.lblSPInDB = New System.Windows.Forms.Label()
        Me.lstDBSPs = New System.Windows.Forms.ListBox()
        Me.grpBoxViews = New System.Windows.Forms.GroupBox()
        Me.lblMissingViewsCount = New System.Windows.Forms.Label()
        Me.lblDBViewsCount = New System.Windows.Forms.Label()
        Me.lblAllViewsCount = New System.Windows.Forms.Label()
        Me.lblMissingViews = New System.Windows.Forms.Label()
        Me.lblAllViews = New System.Windows.Forms.Label()
        Me.lstMissingViews = New System.Windows.Forms.ListBox()
        Me.lstAllViews = New System.Windows.Forms.ListBox()
        Me.lblViewsInDB = New System.Windows.Forms.Label()
        Me.lstDBViews = New System.Windows.Forms.ListBox()
        Me.grpBoxTables = New System.Windows.Forms.GroupBox()
        Me.lblMissingTablesCount = New System.Windows.Forms.Label()
        Me.lblDBTablesCount = New System.Windows.Forms.Label()
        Me.lblAllTablesCount = New System.Windows.Forms.Label()
        Me.lblMissingTables = New System.Windows.Forms.Label()
        Me.lblAllTables = New System.Windows.Forms.Label()
        Me.lstMissingTables = New System.Windows.Forms.ListBox()
        Me.lstAllTables = New System.Windows.Forms.ListBox()
        Me.lblTablesInDB = New System.Windows.Forms.Label()
        Me.lstDBTables = New System.Windows.Forms.ListBox()
        Me.tabPgDataValidations = New System.Windows.Forms.TabPage()
        Me.btnInsertMissingTableNames = New System.Windows.Forms.Button()
        Me.btnInsertMissingRCMSKeys = New System.Windows.Forms.Button()
        Me.btnValidateData = New System.Windows.Forms.Button()
        Me.grpBoxForms = New System.Windows.Forms.GroupBox()
        Me.lblMissingFormsCount = New System.Windows.Forms.Label()
        Me.lblDBFormsCount = New System.Windows.Forms.Label()
        Me.lblAllFormsCount = New System.Windows.Forms.Label()
        Me.lblMissingFormNames = New System.Windows.Forms.Label()
        Me.lblAllFormNames = New System.Windows.Forms.Label()
        Me.lstMissingFormNames = New System.Windows.Forms.ListBox()
        Me.lstAllFormNames = New System.Windows.Forms.ListBox()
        Me.lblDBFormNames = New System.Windows.Forms.Label()
        Me.lstDBFormNames = New System.Windows.Forms.ListBox()
        Me.grpBoxRCMSConfig = New System.Windows.Forms.GroupBox()
        Me.lblRCMSConfigMissingValuesCount = New System.Windows.Forms.Label()
        Me.lblRCMSConfigDBValuesCount = New System.Windows.Forms.Label()
        Me.lblRCMSConfigAllValuesCount = New System.Windows.Forms.Label()
        Me.lblRCMSConfigMissingValues = New System.Windows.Forms.Label()
        Me.lblRCMSConfigAllValues = New System.Windows.Forms.Label()
        Me.lstRCMSConfigMissingValues = New System.Windows.Forms.ListBox()
        Me.lstRCMSConfigAllValues = New System.Windows.Forms.ListBox()
        Me.lblRCMSConfigDBValues = New System.Windows.Forms.Label()
        Me.lstRCMSConfigDBValues = New System.Windows.Forms.ListBox()
        Me.statusBar = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnFindMissingObjects = New System.Windows.Forms.Button()
        Me.btnGetData = New System.Windows.Forms.Button()
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pbDBBackup = New System.Windows.Forms.PictureBox()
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
        Me.tabMain.SuspendLayout()
        Me.tabPgDatabaseValidations.SuspendLayout()
        Me.grpBoxFunctions.SuspendLayout()
        Me.grpBoxSP.SuspendLayout()
        Me.grpBoxViews.SuspendLayout()
        Me.grpBoxTables.SuspendLayout()
        Me.tabPgDataValidations.SuspendLayout()
        Me.grpBoxForms.SuspendLayout()
        Me.grpBoxRCMSConfig.SuspendLayout()
        Me.statusBar.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        CType(Me.pbDBBackup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tabPgDatabaseValidations)
        Me.tabMain.Controls.Add(Me.tabPgDataValidations)
        Me.tabMain.Location = New System.Drawing.Point(0, 76)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(1028, 479)
        Me.tabMain.TabIndex = 2
        '
        'tabPgDatabaseValidations
        '
        Me.tabPgDatabaseValidations.Controls.Add(Me.grpBoxFunctions)
        Me.tabPgDatabaseValidations.Controls.Add(Me.grpBoxSP)
        Me.tabPgDatabaseValidations.Controls.Add(Me.grpBoxViews)
        Me.tabPgDatabaseValidations.Controls.Add(Me.grpBoxTables)
        Me.tabPgDatabaseValidations.Location = New System.Drawing.Point(4, 22)
        Me.tabPgDatabaseValidations.Name = "tabPgDatabaseValidations"
        Me.tabPgDatabaseValidations.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPgDatabaseValidations.Size = New System.Drawing.Size(1020, 453)
        Me.tabPgDatabaseValidations.TabIndex = 0
        Me.tabPgDatabaseValidations.Text = "Database Validations"
        Me.tabPgDatabaseValidations.UseVisualStyleBackColor = True
        '
        'grpBoxFunctions
        '
        Me.grpBoxFunctions.Controls.Add(Me.lblMissingFunctionsCount)
        Me.grpBoxFunctions.Controls.Add(Me.lblDBFunctionsCount)
        Me.grpBoxFunctions.Controls.Add(Me.lblAllFunctionsCount)
        Me.grpBoxFunctions.Controls.Add(Me.lblMissingFunctions)
        Me.grpBoxFunctions.Controls.Add(Me.lblAllFunctions)
        Me.grpBoxFunctions.Controls.Add(Me.lstMissingFunctions)
        Me.grpBoxFunctions.Controls.Add(Me.lstAllFunctions)
        Me.grpBoxFunctions.Controls.Add(Me.lblFunctionsInDB)
        Me.grpBoxFunctions.Controls.Add(Me.lstDBFunctions)
        Me.grpBoxFunctions.Location = New System.Drawing.Point(513, 228)
        Me.grpBoxFunctions.Name = "grpBoxFunctions"
        Me.grpBoxFunctions.Size = New System.Drawing.Size(500, 219)
        Me.grpBoxFunctions.TabIndex = 3
        Me.grpBoxFunctions.TabStop = False
        Me.grpBoxFunctions.Text = "Functions"
        '
        'lblMissingFunctionsCount
        '
        Me.lblMissingFunctionsCount.AutoSize = True
        Me.lblMissingFunctionsCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMissingFunctionsCount.ForeColor = System.Drawing.Color.Red
        Me.lblMissingFunctionsCount.Location = New System.Drawing.Point(336, 198)
        Me.lblMissingFunctionsCount.Name = "lblMissingFunctionsCount"
        Me.lblMissingFunctionsCount.Size = New System.Drawing.Size(55, 15)
        Me.lblMissingFunctionsCount.TabIndex = 9
        Me.lblMissingFunctionsCount.Text = "Total: 0"
        '
        'lblDBFunctionsCount
        '
        Me.lblDBFunctionsCount.AutoSize = True
        Me.lblDBFunctionsCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDBFunctionsCount.ForeColor = System.Drawing.Color.Green
        Me.lblDBFunctionsCount.Location = New System.Drawing.Point(175, 198)
        Me.lblDBFunctionsCount.Name = "lblDBFunctionsCount"
        Me.lblDBFunctionsCount.Size = New System.Drawing.Size(55, 15)
        Me.lblDBFunctionsCount.TabIndex = 8
        Me.lblDBFunctionsCount.Text = "Total: 0"
        '
        'lblAllFunctionsCount
        '
        Me.lblAllFunctionsCount.AutoSize = True
        Me.lblAllFunctionsCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAllFunctionsCount.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblAllFunctionsCount.Location = New System.Drawing.Point(15, 198)
        Me.lblAllFunctionsCount.Name = "lblAllFunctionsCount"
        Me.lblAllFunctionsCount.Size = New System.Drawing.Size(55, 15)
        Me.lblAllFunctionsCount.TabIndex = 7
        Me.lblAllFunctionsCount.Text = "Total: 0"
        '
        'lblMissingFunctions
        '
        Me.lblMissingFunctions.AutoSize = True
        Me.lblMissingFunctions.ForeColor = System.Drawing.Color.Red
        Me.lblMissingFunctions.Location = New System.Drawing.Point(330, 16)
        Me.lblMissingFunctions.Name = "lblMissingFunctions"
        Me.lblMissingFunctions.Size = New System.Drawing.Size(91, 13)
        Me.lblMissingFunctions.TabIndex = 4
        Me.lblMissingFunctions.Text = "Missing Functions"
        '
        'lblAllFunctions
        '
        Me.lblAllFunctions.AutoSize = True
        Me.lblAllFunctions.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblAllFunctions.Location = New System.Drawing.Point(8, 15)
        Me.lblAllFunctions.Name = "lblAllFunctions"
        Me.lblAllFunctions.Size = New System.Drawing.Size(67, 13)
        Me.lblAllFunctions.TabIndex = 0
        Me.lblAllFunctions.Text = "All Functions"
        '
        'lstMissingFunctions
        '
        Me.lstMissingFunctions.FormattingEnabled = True
        Me.lstMissingFunctions.Location = New System.Drawing.Point(333, 33)
        Me.lstMissingFunctions.Name = "lstMissingFunctions"
        Me.lstMissingFunctions.ScrollAlwaysVisible = True
        Me.lstMissingFunctions.Size = New System.Drawing.Size(152, 160)
        Me.lstMissingFunctions.TabIndex = 5
        '
        'lstAllFunctions
        '
        Me.lstAllFunctions.FormattingEnabled = True
        Me.lstAllFunctions.Location = New System.Drawing.Point(9, 32)
        Me.lstAllFunctions.Name = "lstAllFunctions"
        Me.lstAllFunctions.ScrollAlwaysVisible = True
        Me.lstAllFunctions.Size = New System.Drawing.Size(152, 160)
        Me.lstAllFunctions.TabIndex = 1
        '
        'lblFunctionsInDB
        '
        Me.lblFunctionsInDB.AutoSize = True
        Me.lblFunctionsInDB.ForeColor = System.Drawing.Color.Green
        Me.lblFunctionsInDB.Location = New System.Drawing.Point(169, 15)
        Me.lblFunctionsInDB.Name = "lblFunctionsInDB"
        Me.lblFunctionsInDB.Size = New System.Drawing.Size(65, 13)
        Me.lblFunctionsInDB.TabIndex = 2
        Me.lblFunctionsInDB.Text = "In Database"
        '
        'lstDBFunctions
        '
        Me.lstDBFunctions.FormattingEnabled = True
        Me.lstDBFunctions.Location = New System.Drawing.Point(172, 33)
        Me.lstDBFunctions.Name = "lstDBFunctions"
        Me.lstDBFunctions.ScrollAlwaysVisible = True
        Me.lstDBFunctions.Size = New System.Drawing.Size(152, 160)
        Me.lstDBFunctions.TabIndex = 3
        '
        'grpBoxSP
        '
        Me.grpBoxSP.Controls.Add(Me.lblMissingSPsCount)
        Me.grpBoxSP.Controls.Add(Me.lblDBSPsCount)
        Me.grpBoxSP.Controls.Add(Me.lblAllSPsCount)
        Me.grpBoxSP.Controls.Add(Me.lblMissingSPs)
        Me.grpBoxSP.Controls.Add(Me.lblAllSPs)
        Me.grpBoxSP.Controls.Add(Me.lstMissingSPs)
        Me.grpBoxSP.Controls.Add(Me.lstAllSPs)
        Me.grpBoxSP.Controls.Add(Me.lblSPInDB)
        Me.grpBoxSP.Controls.Add(Me.lstDBSPs)
        Me.grpBoxSP.Location = New System.Drawing.Point(9, 228)
        Me.grpBoxSP.Name = "grpBoxSP"
        Me.grpBoxSP.Size = New System.Drawing.Size(498, 219)
        Me.grpBoxSP.TabIndex = 2
        Me.grpBoxSP.TabStop = False
        Me.grpBoxSP.Text = "Stored Procedures"
        '
        'lblMissingSPsCount
        '
        Me.lblMissingSPsCount.AutoSize = True
        Me.lblMissingSPsCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMissingSPsCount.ForeColor = System.Drawing.Color.Red
        Me.lblMissingSPsCount.Location = New System.Drawing.Point(326, 198)
        Me.lblMissingSPsCount.Name = "lblMissingSPsCount"
        Me.lblMissingSPsCount.Size = New System.Drawing.Size(55, 15)
        Me.lblMissingSPsCount.TabIndex = 9
        Me.lblMissingSPsCount.Text = "Total: 0"
        '
        'lblDBSPsCount
        '
        Me.lblDBSPsCount.AutoSize = True
        Me.lblDBSPsCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDBSPsCount.ForeColor = System.Drawing.Color.Green
        Me.lblDBSPsCount.Location = New System.Drawing.Point(168, 198)
        Me.lblDBSPsCount.Name = "lblDBSPsCount"
        Me.lblDBSPsCount.Size = New System.Drawing.Size(55, 15)
        Me.lblDBSPsCount.TabIndex = 8
        Me.lblDBSPsCount.Text = "Total: 0"
        '
        'lblAllSPsCount
        '
        Me.lblAllSPsCount.AutoSize = True
        Me.lblAllSPsCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAllSPsCount.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblAllSPsCount.Location = New System.Drawing.Point(12, 198)
        Me.lblAllSPsCount.Name = "lblAllSPsCount"
        Me.lblAllSPsCount.Size = New System.Drawing.Size(55, 15)
        Me.lblAllSPsCount.TabIndex = 7
        Me.lblAllSPsCount.Text = "Total: 0"
        '
        'lblMissingSPs
        '
        Me.lblMissingSPs.AutoSize = True
        Me.lblMissingSPs.ForeColor = System.Drawing.Color.Red
        Me.lblMissingSPs.Location = New System.Drawing.Point(325, 15)
        Me.lblMissingSPs.Name = "lblMissingSPs"
        Me.lblMissingSPs.Size = New System.Drawing.Size(64, 13)
        Me.lblMissingSPs.TabIndex = 4
        Me.lblMissingSPs.Text = "Missing SPs"
        '
        'lblAllSPs
        '
        Me.lblAllSPs.AutoSize = True
        Me.lblAllSPs.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblAllSPs.Location = New System.Drawing.Point(9, 15)
        Me.lblAllSPs.Name = "lblAllSPs"
        Me.lblAllSPs.Size = New System.Drawing.Size(40, 13)
        Me.lblAllSPs.TabIndex = 0
        Me.lblAllSPs.Text = "All SPs"
        '
        'lstMissingSPs
        '
        Me.lstMissingSPs.FormattingEnabled = True
        Me.lstMissingSPs.Location = New System.Drawing.Point(328, 32)
        Me.lstMissingSPs.Name = "lstMissingSPs"
        Me.lstMissingSPs.ScrollAlwaysVisible = True
        Me.lstMissingSPs.Size = New System.Drawing.Size(152, 160)
        Me.lstMissingSPs.TabIndex = 5
        '
        'lstAllSPs
        '
        Me.lstAllSPs.FormattingEnabled = True
        Me.lstAllSPs.Location = New System.Drawing.Point(10, 32)
        Me.lstAllSPs.Name = "lstAllSPs"
        Me.lstAllSPs.ScrollAlwaysVisible = True
        Me.lstAllSPs.Size = New System.Drawing.Size(152, 160)
        Me.lstAllSPs.TabIndex = 1
        '
        'lblSPInDB
        '
        Me.lblSPInDB.AutoSize = True
        Me.lblSPInDB.ForeColor = System.Drawing.Color.Green
        Me.lblSPInDB.Location = New System.Drawing.Point(168, 16)
        Me.lblSPInDB.Name = "lblSPInDB"
        Me.lblSPInDB.Size = New System.Drawing.Size(65, 13)
        Me.lblSPInDB.TabIndex = 2
        Me.lblSPInDB.Text = "In Database"
        '
        'lstDBSPs
        '
        Me.lstDBSPs.FormattingEnabled = True
        Me.lstDBSPs.Location = New System.Drawing.Point(168, 32)
        Me.lstDBSPs.Name = "lstDBSPs"
        Me.lstDBSPs.ScrollAlwaysVisible = True
        Me.lstDBSPs.Size = New System.Drawing.Size(152, 160)
        Me.lstDBSPs.TabIndex = 3
        '
        'grpBoxViews
        '
        Me.grpBoxViews.Controls.Add(Me.lblMissingViewsCount)
        Me.grpBoxViews.Controls.Add(Me.lblDBViewsCount)
        Me.grpBoxViews.Controls.Add(Me.lblAllViewsCount)
        Me.grpBoxViews.Controls.Add(Me.lblMissingViews)
        Me.grpBoxViews.Controls.Add(Me.lblAllViews)
        Me.grpBoxViews.Controls.Add(Me.lstMissingViews)
        Me.grpBoxViews.Controls.Add(Me.lstAllViews)
        Me.grpBoxViews.Controls.Add(Me.lblViewsInDB)
        Me.grpBoxViews.Controls.Add(Me.lstDBViews)
        Me.grpBoxViews.Location = New System.Drawing.Point(512, 7)
        Me.grpBoxViews.Name = "grpBoxViews"
        Me.grpBoxViews.Size = New System.Drawing.Size(500, 216)
        Me.grpBoxViews.TabIndex = 1
        Me.grpBoxViews.TabStop = False
        Me.grpBoxViews.Text = "Views"
        '
        'lblMissingViewsCount
        '
        Me.lblMissingViewsCount.AutoSize = True
        Me.lblMissingViewsCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMissingViewsCount.ForeColor = System.Drawing.Color.Red
        Me.lblMissingViewsCount.Location = New System.Drawing.Point(334, 197)
        Me.lblMissingViewsCount.Name = "lblMissingViewsCount"
        Me.lblMissingViewsCount.Size = New System.Drawing.Size(55, 15)
        Me.lblMissingViewsCount.TabIndex = 9
        Me.lblMissingViewsCount.Text = "Total: 0"
        '
        'lblDBViewsCount
        '
        Me.lblDBViewsCount.AutoSize = True
        Me.lblDBViewsCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDBViewsCount.ForeColor = System.Drawing.Color.Green
        Me.lblDBViewsCount.Location = New System.Drawing.Point(176, 197)
        Me.lblDBViewsCount.Name = "lblDBViewsCount"
        Me.lblDBViewsCount.Size = New System.Drawing.Size(55, 15)
        Me.lblDBViewsCount.TabIndex = 8
        Me.lblDBViewsCount.Text = "Total: 0"
        '
        'lblAllViewsCount
        '
        Me.lblAllViewsCount.AutoSize = True
        Me.lblAllViewsCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAllViewsCount.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblAllViewsCount.Location = New System.Drawing.Point(12, 197)
        Me.lblAllViewsCount.Name = "lblAllViewsCount"
        Me.lblAllViewsCount.Size = New System.Drawing.Size(55, 15)
        Me.lblAllViewsCount.TabIndex = 7
        Me.lblAllViewsCount.Text = "Total: 0"
        '
        'lblMissingViews
        '
        Me.lblMissingViews.AutoSize = True
        Me.lblMissingViews.ForeColor = System.Drawing.Color.Red
        Me.lblMissingViews.Location = New System.Drawing.Point(330, 15)
        Me.lblMissingViews.Name = "lblMissingViews"
        Me.lblMissingViews.Size = New System.Drawing.Size(73, 13)
        Me.lblMissingViews.TabIndex = 4
        Me.lblMissingViews.Text = "Missing Views"
        '
        'lblAllViews
        '
        Me.lblAllViews.AutoSize = True
        Me.lblAllViews.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblAllViews.Location = New System.Drawing.Point(8, 15)
        Me.lblAllViews.Name = "lblAllViews"
        Me.lblAllViews.Size = New System.Drawing.Size(49, 13)
        Me.lblAllViews.TabIndex = 0
        Me.lblAllViews.Text = "All Views"
        '
        'lstMissingViews
        '
        Me.lstMissingViews.FormattingEnabled = True
        Me.lstMissingViews.Location = New System.Drawing.Point(333, 32)
        Me.lstMissingViews.Name = "lstMissingViews"
        Me.lstMissingViews.ScrollAlwaysVisible = True
        Me.lstMissingViews.Size = New System.Drawing.Size(152, 160)
        Me.lstMissingViews.TabIndex = 5
        '
        'lstAllViews
        '
        Me.lstAllViews.FormattingEnabled = True
        Me.lstAllViews.Location = New System.Drawing.Point(9, 32)
        Me.lstAllViews.Name = "lstAllViews"
        Me.lstAllViews.ScrollAlwaysVisible = True
        Me.lstAllViews.Size = New System.Drawing.Size(152, 160)
        Me.lstAllViews.TabIndex = 1
        '
        'lblViewsInDB
        '
        Me.lblViewsInDB.AutoSize = True
        Me.lblViewsInDB.ForeColor = System.Drawing.Color.Green
        Me.lblViewsInDB.Location = New System.Drawing.Point(172, 16)
        Me.lblViewsInDB.Name = "lblViewsInDB"
        Me.lblViewsInDB.Size = New System.Drawing.Size(65, 13)
        Me.lblViewsInDB.TabIndex = 2
        Me.lblViewsInDB.Text = "In Database"
        '
        'lstDBViews
        '
        Me.lstDBViews.FormattingEnabled = True
        Me.lstDBViews.Location = New System.Drawing.Point(172, 32)
        Me.lstDBViews.Name = "lstDBViews"
        Me.lstDBViews.ScrollAlwaysVisible = True
        Me.lstDBViews.Size = New System.Drawing.Size(152, 160)
        Me.lstDBViews.TabIndex = 3
        '
        'grpBoxTables
        '
        Me.grpBoxTables.Controls.Add(Me.lblMissingTablesCount)
        Me.grpBoxTables.Controls.Add(Me.lblDBTablesCount)
        Me.grpBoxTables.Controls.Add(Me.lblAllTablesCount)
        Me.grpBoxTables.Controls.Add(Me.lblMissingTables)
        Me.grpBoxTables.Controls.Add(Me.lblAllTables)
        Me.grpBoxTables.Controls.Add(Me.lstMissingTables)
        Me.grpBoxTables.Controls.Add(Me.lstAllTables)
        Me.grpBoxTables.Controls.Add(Me.lblTablesInDB)
        Me.grpBoxTables.Controls.Add(Me.lstDBTables)
        Me.grpBoxTables.Location = New System.Drawing.Point(8, 7)
        Me.grpBoxTables.Name = "grpBoxTables"
        Me.grpBoxTables.Size = New System.Drawing.Size(498, 216)
        Me.grpBoxTables.TabIndex = 0
        Me.grpBoxTables.TabStop = False
        Me.grpBoxTables.Text = "Tables"
        '
        'lblMissingTablesCount
        '
        Me.lblMissingTablesCount.AutoSize = True
        Me.lblMissingTablesCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMissingTablesCount.ForeColor = System.Drawing.Color.Red
        Me.lblMissingTablesCount.Location = New System.Drawing.Point(327, 197)
        Me.lblMissingTablesCount.Name = "lblMissingTablesCount"
        Me.lblMissingTablesCount.Size = New System.Drawing.Size(55, 15)
        Me.lblMissingTablesCount.TabIndex = 8
        Me.lblMissingTablesCount.Text = "Total: 0"
        '
        'lblDBTablesCount
        '
        Me.lblDBTablesCount.AutoSize = True
        Me.lblDBTablesCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDBTablesCount.ForeColor = System.Drawing.Color.Green
        Me.lblDBTablesCount.Location = New System.Drawing.Point(166, 197)
        Me.lblDBTablesCount.Name = "lblDBTablesCount"
        Me.lblDBTablesCount.Size = New System.Drawing.Size(55, 15)
        Me.lblDBTablesCount.TabIndex = 7
        Me.lblDBTablesCount.Text = "Total: 0"
        '
        'lblAllTablesCount
        '
        Me.lblAllTablesCount.AutoSize = True
        Me.lblAllTablesCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAllTablesCount.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblAllTablesCount.Location = New System.Drawing.Point(9, 197)
        Me.lblAllTablesCount.Name = "lblAllTablesCount"
        Me.lblAllTablesCount.Size = New System.Drawing.Size(55, 15)
        Me.lblAllTablesCount.TabIndex = 6
        Me.lblAllTablesCount.Text = "Total: 0"
        '
        'lblMissingTables
        '
        Me.lblMissingTables.AutoSize = True
        Me.lblMissingTables.ForeColor = System.Drawing.Color.Red
        Me.lblMissingTables.Location = New System.Drawing.Point(326, 16)
        Me.lblMissingTables.Name = "lblMissingTables"
        Me.lblMissingTables.Size = New System.Drawing.Size(77, 13)
        Me.lblMissingTables.TabIndex = 5
        Me.lblMissingTables.Text = "Missing Tables"
        '
        'lblAllTables
        '
        Me.lblAllTables.AutoSize = True
        Me.lblAllTables.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblAllTables.Location = New System.Drawing.Point(7, 15)
        Me.lblAllTables.Name = "lblAllTables"
        Me.lblAllTables.Size = New System.Drawing.Size(53, 13)
        Me.lblAllTables.TabIndex = 1
        Me.lblAllTables.Text = "All Tables"
        '
        'lstMissingTables
        '
        Me.lstMissingTables.FormattingEnabled = True
        Me.lstMissingTables.Location = New System.Drawing.Point(329, 33)
        Me.lstMissingTables.Name = "lstMissingTables"
        Me.lstMissingTables.ScrollAlwaysVisible = True
        Me.lstMissingTables.Size = New System.Drawing.Size(152, 160)
        Me.lstMissingTables.TabIndex = 5
        '
        'lstAllTables
        '
        Me.lstAllTables.FormattingEnabled = True
        Me.lstAllTables.Location = New System.Drawing.Point(8, 32)
        Me.lstAllTables.Name = "lstAllTables"
        Me.lstAllTables.ScrollAlwaysVisible = True
        Me.lstAllTables.Size = New System.Drawing.Size(152, 160)
        Me.lstAllTables.TabIndex = 2
        '
        'lblTablesInDB
        '
        Me.lblTablesInDB.AutoSize = True
        Me.lblTablesInDB.ForeColor = System.Drawing.Color.Green
        Me.lblTablesInDB.Location = New System.Drawing.Point(166, 16)
        Me.lblTablesInDB.Name = "lblTablesInDB"
        Me.lblTablesInDB.Size = New System.Drawing.Size(65, 13)
        Me.lblTablesInDB.TabIndex = 3
        Me.lblTablesInDB.Text = "In Database"
        '
        'lstDBTables
        '
        Me.lstDBTables.FormattingEnabled = True
        Me.lstDBTables.Location = New System.Drawing.Point(166, 32)
        Me.lstDBTables.Name = "lstDBTables"
        Me.lstDBTables.ScrollAlwaysVisible = True
        Me.lstDBTables.Size = New System.Drawing.Size(152, 160)
        Me.lstDBTables.TabIndex = 4
        '
        'tabPgDataValidations
        '
        Me.tabPgDataValidations.Controls.Add(Me.btnInsertMissingTableNames)
        Me.tabPgDataValidations.Controls.Add(Me.btnInsertMissingRCMSKeys)
        Me.tabPgDataValidations.Controls.Add(Me.btnValidateData)
        Me.tabPgDataValidations.Controls.Add(Me.grpBoxForms)
        Me.tabPgDataValidations.Controls.Add(Me.grpBoxRCMSConfig)
        Me.tabPgDataValidations.Location = New System.Drawing.Point(4, 22)
        Me.tabPgDataValidations.Name = "tabPgDataValidations"
        Me.tabPgDataValidations.Size = New System.Drawing.Size(1020, 453)
        Me.tabPgDataValidations.TabIndex = 2
        Me.tabPgDataValidations.Text = "Data Validations"
        Me.tabPgDataValidations.UseVisualStyleBackColor = True
        '
        'btnInsertMissingTableNames
        '
        Me.btnInsertMissingTableNames.Location = New System.Drawing.Point(857, 427)
        Me.btnInsertMissingTableNames.Name = "btnInsertMissingTableNames"
        Me.btnInsertMissingTableNames.Size = New System.Drawing.Size(154, 23)
        Me.btnInsertMissingTableNames.TabIndex = 5
        Me.btnInsertMissingTableNames.Text = "Insert Missing Forms"
        Me.btnInsertMissingTableNames.UseVisualStyleBackColor = True
        '
        'btnInsertMissingRCMSKeys
        '
        Me.btnInsertMissingRCMSKeys.Location = New System.Drawing.Point(697, 427)
        Me.btnInsertMissingRCMSKeys.Name = "btnInsertMissingRCMSKeys"
        Me.btnInsertMissingRCMSKeys.Size = New System.Drawing.Size(154, 23)
        Me.btnInsertMissingRCMSKeys.TabIndex = 4
        Me.btnInsertMissingRCMSKeys.Text = "Insert Missing RCMS Keys"
        Me.btnInsertMissingRCMSKeys.UseVisualStyleBackColor = True
        '
        'btnValidateData
        '
        Me.btnValidateData.Location = New System.Drawing.Point(597, 427)
        Me.btnValidateData.Name = "btnValidateData"
        Me.btnValidateData.Size = New System.Drawing.Size(94, 23)
        Me.btnValidateData.TabIndex = 3
        Me.btnValidateData.Text = "Validate Data"
        Me.btnValidateData.UseVisualStyleBackColor = True
        '
        'grpBoxForms
        '
        Me.grpBoxForms.Controls.Add(Me.lblMissingFormsCount)
        Me.grpBoxForms.Controls.Add(Me.lblDBFormsCount)
        Me.grpBoxForms.Controls.Add(Me.lblAllFormsCount)
        Me.grpBoxForms.Controls.Add(Me.lblMissingFormNames)
        Me.grpBoxForms.Controls.Add(Me.lblAllFormNames)
        Me.grpBoxForms.Controls.Add(Me.lstMissingFormNames)
        Me.grpBoxForms.Controls.Add(Me.lstAllFormNames)
        Me.grpBoxForms.Controls.Add(Me.lblDBFormNames)
        Me.grpBoxForms.Controls.Add(Me.lstDBFormNames)
        Me.grpBoxForms.Location = New System.Drawing.Point(513, 2)
        Me.grpBoxForms.Name = "grpBoxForms"
        Me.grpBoxForms.Size = New System.Drawing.Size(498, 419)
        Me.grpBoxForms.TabIndex = 2
        Me.grpBoxForms.TabStop = False
        Me.grpBoxForms.Text = "Forms Validation"
        '
        'lblMissingFormsCount
        '
        Me.lblMissingFormsCount.AutoSize = True
        Me.lblMissingFormsCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMissingFormsCount.ForeColor = System.Drawing.Color.Red
        Me.lblMissingFormsCount.Location = New System.Drawing.Point(327, 397)
        Me.lblMissingFormsCount.Name = "lblMissingFormsCount"
        Me.lblMissingFormsCount.Size = New System.Drawing.Size(55, 15)
        Me.lblMissingFormsCount.TabIndex = 8
        Me.lblMissingFormsCount.Text = "Total: 0"
        '
        'lblDBFormsCount
        '
        Me.lblDBFormsCount.AutoSize = True
        Me.lblDBFormsCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDBFormsCount.ForeColor = System.Drawing.Color.Green
        Me.lblDBFormsCount.Location = New System.Drawing.Point(166, 397)
        Me.lblDBFormsCount.Name = "lblDBFormsCount"
        Me.lblDBFormsCount.Size = New System.Drawing.Size(55, 15)
        Me.lblDBFormsCount.TabIndex = 7
        Me.lblDBFormsCount.Text = "Total: 0"
        '
        'lblAllFormsCount
        '
        Me.lblAllFormsCount.AutoSize = True
        Me.lblAllFormsCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAllFormsCount.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblAllFormsCount.Location = New System.Drawing.Point(9, 397)
        Me.lblAllFormsCount.Name = "lblAllFormsCount"
        Me.lblAllFormsCount.Size = New System.Drawing.Size(55, 15)
        Me.lblAllFormsCount.TabIndex = 6
        Me.lblAllFormsCount.Text = "Total: 0"
        '
        'lblMissingFormNames
        '
        Me.lblMissingFormNames.AutoSize = True
        Me.lblMissingFormNames.ForeColor = System.Drawing.Color.Red
        Me.lblMissingFormNames.Location = New System.Drawing.Point(326, 16)
        Me.lblMissingFormNames.Name = "lblMissingFormNames"
        Me.lblMissingFormNames.Size = New System.Drawing.Size(104, 13)
        Me.lblMissingFormNames.TabIndex = 5
        Me.lblMissingFormNames.Text = "Missing Form Names"
        '
        'lblAllFormNames
        '
        Me.lblAllFormNames.AutoSize = True
        Me.lblAllFormNames.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblAllFormNames.Location = New System.Drawing.Point(7, 15)
        Me.lblAllFormNames.Name = "lblAllFormNames"
        Me.lblAllFormNames.Size = New System.Drawing.Size(49, 13)
        Me.lblAllFormNames.TabIndex = 1
        Me.lblAllFormNames.Text = "All Forms"
        '
        'lstMissingFormNames
        '
        Me.lstMissingFormNames.FormattingEnabled = True
        Me.lstMissingFormNames.Location = New System.Drawing.Point(329, 33)
        Me.lstMissingFormNames.Name = "lstMissingFormNames"
        Me.lstMissingFormNames.ScrollAlwaysVisible = True
        Me.lstMissingFormNames.Size = New System.Drawing.Size(152, 355)
        Me.lstMissingFormNames.TabIndex = 5
        '
        'lstAllFormNames
        '
        Me.lstAllFormNames.FormattingEnabled = True
        Me.lstAllFormNames.Location = New System.Drawing.Point(8, 32)
        Me.lstAllFormNames.Name = "lstAllFormNames"
        Me.lstAllFormNames.ScrollAlwaysVisible = True
        Me.lstAllFormNames.Size = New System.Drawing.Size(152, 355)
        Me.lstAllFormNames.TabIndex = 2
        '
        'lblDBFormNames
        '
        Me.lblDBFormNames.AutoSize = True
        Me.lblDBFormNames.ForeColor = System.Drawing.Color.Green
        Me.lblDBFormNames.Location = New System.Drawing.Point(166, 16)
        Me.lblDBFormNames.Name = "lblDBFormNames"
        Me.lblDBFormNames.Size = New System.Drawing.Size(96, 13)
        Me.lblDBFormNames.TabIndex = 3
        Me.lblDBFormNames.Text = "Forms In Database"
        '
        'lstDBFormNames
        '
        Me.lstDBFormNames.FormattingEnabled = True
        Me.lstDBFormNames.Location = New System.Drawing.Point(166, 32)
        Me.lstDBFormNames.Name = "lstDBFormNames"
        Me.lstDBFormNames.ScrollAlwaysVisible = True
        Me.lstDBFormNames.Size = New System.Drawing.Size(152, 355)
        Me.lstDBFormNames.TabIndex = 4
        '
        'grpBoxRCMSConfig
        '
        Me.grpBoxRCMSConfig.Controls.Add(Me.lblRCMSConfigMissingValuesCount)
        Me.grpBoxRCMSConfig.Controls.Add(Me.lblRCMSConfigDBValuesCount)
        Me.grpBoxRCMSConfig.Controls.Add(Me.lblRCMSConfigAllValuesCount)
        Me.grpBoxRCMSConfig.Controls.Add(Me.lblRCMSConfigMissingValues)
        Me.grpBoxRCMSConfig.Controls.Add(Me.lblRCMSConfigAllValues)
        Me.grpBoxRCMSConfig.Controls.Add(Me.lstRCMSConfigMissingValues)
        Me.grpBoxRCMSConfig.Controls.Add(Me.lstRCMSConfigAllValues)
        Me.grpBoxRCMSConfig.Controls.Add(Me.lblRCMSConfigDBValues)
        Me.grpBoxRCMSConfig.Controls.Add(Me.lstRCMSConfigDBValues)
        Me.grpBoxRCMSConfig.Location = New System.Drawing.Point(8, 3)
        Me.grpBoxRCMSConfig.Name = "grpBoxRCMSConfig"
        Me.grpBoxRCMSConfig.Size = New System.Drawing.Size(498, 418)
        Me.grpBoxRCMSConfig.TabIndex = 1
        Me.grpBoxRCMSConfig.TabStop = False
        Me.grpBoxRCMSConfig.Text = "RCMS Configuration"
        '
        'lblRCMSConfigMissingValuesCount
        '
        Me.lblRCMSConfigMissingValuesCount.AutoSize = True
        Me.lblRCMSConfigMissingValuesCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRCMSConfigMissingValuesCount.ForeColor = System.Drawing.Color.Red
        Me.lblRCMSConfigMissingValuesCount.Location = New System.Drawing.Point(327, 397)
        Me.lblRCMSConfigMissingValuesCount.Name = "lblRCMSConfigMissingValuesCount"
        Me.lblRCMSConfigMissingValuesCount.Size = New System.Drawing.Size(55, 15)
        Me.lblRCMSConfigMissingValuesCount.TabIndex = 8
        Me.lblRCMSConfigMissingValuesCount.Text = "Total: 0"
        '
        'lblRCMSConfigDBValuesCount
        '
        Me.lblRCMSConfigDBValuesCount.AutoSize = True
        Me.lblRCMSConfigDBValuesCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRCMSConfigDBValuesCount.ForeColor = System.Drawing.Color.Green
        Me.lblRCMSConfigDBValuesCount.Location = New System.Drawing.Point(166, 397)
        Me.lblRCMSConfigDBValuesCount.Name = "lblRCMSConfigDBValuesCount"
        Me.lblRCMSConfigDBValuesCount.Size = New System.Drawing.Size(55, 15)
        Me.lblRCMSConfigDBValuesCount.TabIndex = 7
        Me.lblRCMSConfigDBValuesCount.Text = "Total: 0"
        '
        'lblRCMSConfigAllValuesCount
        '
        Me.lblRCMSConfigAllValuesCount.AutoSize = True
        Me.lblRCMSConfigAllValuesCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRCMSConfigAllValuesCount.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblRCMSConfigAllValuesCount.Location = New System.Drawing.Point(9, 397)
        Me.lblRCMSConfigAllValuesCount.Name = "lblRCMSConfigAllValuesCount"
        Me.lblRCMSConfigAllValuesCount.Size = New System.Drawing.Size(55, 15)
        Me.lblRCMSConfigAllValuesCount.TabIndex = 6
        Me.lblRCMSConfigAllValuesCount.Text = "Total: 0"
        '
        'lblRCMSConfigMissingValues
        '
        Me.lblRCMSConfigMissingValues.AutoSize = True
        Me.lblRCMSConfigMissingValues.ForeColor = System.Drawing.Color.Red
        Me.lblRCMSConfigMissingValues.Location = New System.Drawing.Point(326, 16)
        Me.lblRCMSConfigMissingValues.Name = "lblRCMSConfigMissingValues"
        Me.lblRCMSConfigMissingValues.Size = New System.Drawing.Size(77, 13)
        Me.lblRCMSConfigMissingValues.TabIndex = 5
        Me.lblRCMSConfigMissingValues.Text = "Missing Values"
        '
        'lblRCMSConfigAllValues
        '
        Me.lblRCMSConfigAllValues.AutoSize = True
        Me.lblRCMSConfigAllValues.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblRCMSConfigAllValues.Location = New System.Drawing.Point(7, 15)
        Me.lblRCMSConfigAllValues.Name = "lblRCMSConfigAllValues"
        Me.lblRCMSConfigAllValues.Size = New System.Drawing.Size(53, 13)
        Me.lblRCMSConfigAllValues.TabIndex = 1
        Me.lblRCMSConfigAllValues.Text = "All Values"
        '
        'lstRCMSConfigMissingValues
        '
        Me.lstRCMSConfigMissingValues.FormattingEnabled = True
        Me.lstRCMSConfigMissingValues.Location = New System.Drawing.Point(329, 33)
        Me.lstRCMSConfigMissingValues.Name = "lstRCMSConfigMissingValues"
        Me.lstRCMSConfigMissingValues.ScrollAlwaysVisible = True
        Me.lstRCMSConfigMissingValues.Size = New System.Drawing.Size(152, 355)
        Me.lstRCMSConfigMissingValues.TabIndex = 5
        '
        'lstRCMSConfigAllValues
        '
        Me.lstRCMSConfigAllValues.FormattingEnabled = True
        Me.lstRCMSConfigAllValues.Location = New System.Drawing.Point(8, 32)
        Me.lstRCMSConfigAllValues.Name = "lstRCMSConfigAllValues"
        Me.lstRCMSConfigAllValues.ScrollAlwaysVisible = True
        Me.lstRCMSConfigAllValues.Size = New System.Drawing.Size(152, 355)
        Me.lstRCMSConfigAllValues.TabIndex = 2
        '
        'lblRCMSConfigDBValues
        '
        Me.lblRCMSConfigDBValues.AutoSize = True
        Me.lblRCMSConfigDBValues.ForeColor = System.Drawing.Color.Green
        Me.lblRCMSConfigDBValues.Location = New System.Drawing.Point(166, 16)
        Me.lblRCMSConfigDBValues.Name = "lblRCMSConfigDBValues"
        Me.lblRCMSConfigDBValues.Size = New System.Drawing.Size(65, 13)
        Me.lblRCMSConfigDBValues.TabIndex = 3
        Me.lblRCMSConfigDBValues.Text = "In Database"
        '
        'lstRCMSConfigDBValues
        '
        Me.lstRCMSConfigDBValues.FormattingEnabled = True
        Me.lstRCMSConfigDBValues.Location = New System.Drawing.Point(166, 32)
        Me.lstRCMSConfigDBValues.Name = "lstRCMSConfigDBValues"
        Me.lstRCMSConfigDBValues.ScrollAlwaysVisible = True
        Me.lstRCMSConfigDBValues.Size = New System.Drawing.Size(152, 355)
        Me.lstRCMSConfigDBValues.TabIndex = 4
        '
        'statusBar
        '
        Me.statusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.statusBar.Location = New System.Drawing.Point(0, 705)
        Me.statusBar.Name = "statusBar"
        Me.statusBar.Size = New System.Drawing.Size(1028, 22)
        Me.statusBar.TabIndex = 3
        Me.statusBar.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(111, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'btnFindMissingObjects
        '
        Me.btnFindMissingObjects.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFindMissingObjects.ForeColor = System.Drawing.Color.Red
        Me.btnFindMissingObjects.Location = New System.Drawing.Point(886, 72)
        Me.btnFindMissingObjects.Name = "btnFindMissingObjects"
        Me.btnFindMissingObjects.Size = New System.Drawing.Size(137, 23)
        Me.btnFindMissingObjects.TabIndex = 12
        Me.btnFindMissingObjects.Text = "Find Missing Objects"
        Me.btnFindMissingObjects.UseVisualStyleBackColor = True
        '
        'btnGetData
        '
        Me.btnGetData.Location = New System.Drawing.Point(761, 72)
        Me.btnGetData.Name = "btnGetData"
        Me.btnGetData.Size = New System.Drawing.Size(122, 23)
        Me.btnGetData.TabIndex = 11
        Me.btnGetData.Text = "Get Database Objects"
        Me.btnGetData.UseVisualStyleBackColor = True
        Me.btnGetData.Visible = False
        '
        'pnlHeader
        '
        Me.pnlHeader.BackColor = System.Drawing.Color.White
        Me.pnlHeader.Controls.Add(Me.lblDescription)
        Me.pnlHeader.Controls.Add(Me.lblTitle)
        Me.pnlHeader.Controls.Add(Me.pbDBBackup)
        Me.pnlHeader.Location = New System.Drawing.Point(-1, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(1028, 70)
        Me.pnlHeader.TabIndex = 13
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Location = New System.Drawing.Point(67, 26)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(164, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "Utility updated till Zenbevel 6.0.6.3"
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.Desktop
        Me.lblTitle.Location = New System.Drawing.Point(67, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(206, 16)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Zenbevel Schema Validation"
        '
        'pbDBBackup
        '
        Me.pbDBBackup.Image = CType(resources.GetObject("pbDBBackup.Image"), System.Drawing.Image)
        Me.pbDBBackup.Location = New System.Drawing.Point(12, 12)
        Me.pbDBBackup.Name = "pbDBBackup"
        Me.pbDBBackup.Size = New System.Drawing.Size(49, 50)
        Me.pbDBBackup.TabIndex = 0
        Me.pbDBBackup.TabStop = False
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
        Me.Panel1.Location = New System.Drawing.Point(0, 554)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 50)
        Me.Panel1.TabIndex = 14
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
        'frmValidations
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 727)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlHeader)
        Me.Controls.Add(Me.btnFindMissingObjects)
        Me.Controls.Add(Me.btnGetData)
        Me.Controls.Add(Me.statusBar)
        Me.Controls.Add(Me.tabMain)
        Me.Name = "frmValidations"
        Me.Text = "Validate Zenbevel"
        Me.tabMain.ResumeLayout(False)
        Me.tabPgDatabaseValidations.ResumeLayout(False)
        Me.grpBoxFunctions.ResumeLayout(False)
        Me.grpBoxFunctions.PerformLayout()
        Me.grpBoxSP.ResumeLayout(False)
        Me.grpBoxSP.PerformLayout()
        Me.grpBoxViews.ResumeLayout(False)
        Me.grpBoxViews.PerformLayout()
        Me.grpBoxTables.ResumeLayout(False)
        Me.grpBoxTables.PerformLayout()
        Me.tabPgDataValidations.ResumeLayout(False)
        Me.grpBoxForms.ResumeLayout(False)
        Me.grpBoxForms.PerformLayout()
        Me.grpBoxRCMSConfig.ResumeLayout(False)
        Me.grpBoxRCMSConfig.PerformLayout()
        Me.statusBar.ResumeLayout(False)
        Me.statusBar.PerformLayout()
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        CType(Me.pbDBBackup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tabPgDatabaseValidations As System.Windows.Forms.TabPage
    Friend WithEvents grpBoxTables As System.Windows.Forms.GroupBox
    Friend WithEvents lstMissingTables As System.Windows.Forms.ListBox
    Friend WithEvents lstAllTables As System.Windows.Forms.ListBox
    Friend WithEvents lblTablesInDB As System.Windows.Forms.Label
    Friend WithEvents lstDBTables As System.Windows.Forms.ListBox
    Friend WithEvents grpBoxViews As System.Windows.Forms.GroupBox
    Friend WithEvents lblMissingViews As System.Windows.Forms.Label
    Friend WithEvents lblAllViews As System.Windows.Forms.Label
    Friend WithEvents lstMissingViews As System.Windows.Forms.ListBox
    Friend WithEvents lstAllViews As System.Windows.Forms.ListBox
    Friend WithEvents lblViewsInDB As System.Windows.Forms.Label
    Friend WithEvents lstDBViews As System.Windows.Forms.ListBox
    Friend WithEvents lblMissingTables As System.Windows.Forms.Label
    Friend WithEvents lblAllTables As System.Windows.Forms.Label
    Friend WithEvents grpBoxFunctions As System.Windows.Forms.GroupBox
    Friend WithEvents lblMissingFunctions As System.Windows.Forms.Label
    Friend WithEvents lblAllFunctions As System.Windows.Forms.Label
    Friend WithEvents lstMissingFunctions As System.Windows.Forms.ListBox
    Friend WithEvents lstAllFunctions As System.Windows.Forms.ListBox
    Friend WithEvents lblFunctionsInDB As System.Windows.Forms.Label
    Friend WithEvents lstDBFunctions As System.Windows.Forms.ListBox
    Friend WithEvents grpBoxSP As System.Windows.Forms.GroupBox
    Friend WithEvents lblMissingSPs As System.Windows.Forms.Label
    Friend WithEvents lblAllSPs As System.Windows.Forms.Label
    Friend WithEvents lstMissingSPs As System.Windows.Forms.ListBox
    Friend WithEvents lstAllSPs As System.Windows.Forms.ListBox
    Friend WithEvents lblSPInDB As System.Windows.Forms.Label
    Friend WithEvents lstDBSPs As System.Windows.Forms.ListBox
    Friend WithEvents statusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblAllFunctionsCount As System.Windows.Forms.Label
    Friend WithEvents lblAllSPsCount As System.Windows.Forms.Label
    Friend WithEvents lblAllViewsCount As System.Windows.Forms.Label
    Friend WithEvents lblAllTablesCount As System.Windows.Forms.Label
    Friend WithEvents lblDBViewsCount As System.Windows.Forms.Label
    Friend WithEvents lblDBTablesCount As System.Windows.Forms.Label
    Friend WithEvents lblDBFunctionsCount As System.Windows.Forms.Label
    Friend WithEvents lblDBSPsCount As System.Windows.Forms.Label
    Friend WithEvents lblMissingFunctionsCount As System.Windows.Forms.Label
    Friend WithEvents lblMissingSPsCount As System.Windows.Forms.Label
    Friend WithEvents lblMissingViewsCount As System.Windows.Forms.Label
    Friend WithEvents lblMissingTablesCount As System.Windows.Forms.Label
    Friend WithEvents tabPgDataValidations As System.Windows.Forms.TabPage
    Friend WithEvents grpBoxRCMSConfig As System.Windows.Forms.GroupBox
    Friend WithEvents lblRCMSConfigMissingValuesCount As System.Windows.Forms.Label
    Friend WithEvents lblRCMSConfigDBValuesCount As System.Windows.Forms.Label
    Friend WithEvents lblRCMSConfigAllValuesCount As System.Windows.Forms.Label
    Friend WithEvents lblRCMSConfigMissingValues As System.Windows.Forms.Label
    Friend WithEvents lblRCMSConfigAllValues As System.Windows.Forms.Label
    Friend WithEvents lstRCMSConfigMissingValues As System.Windows.Forms.ListBox
    Friend WithEvents lstRCMSConfigAllValues As System.Windows.Forms.ListBox
    Friend WithEvents lblRCMSConfigDBValues As System.Windows.Forms.Label
    Friend WithEvents lstRCMSConfigDBValues As System.Windows.Forms.ListBox
    Friend WithEvents grpBoxForms As System.Windows.Forms.GroupBox
    Friend WithEvents lblMissingFormsCount As System.Windows.Forms.Label
    Friend WithEvents lblDBFormsCount As System.Windows.Forms.Label
    Friend WithEvents lblAllFormsCount As System.Windows.Forms.Label
    Friend WithEvents lblMissingFormNames As System.Windows.Forms.Label
    Friend WithEvents lblAllFormNames As System.Windows.Forms.Label
    Friend WithEvents lstMissingFormNames As System.Windows.Forms.ListBox
    Friend WithEvents lstAllFormNames As System.Windows.Forms.ListBox
    Friend WithEvents lblDBFormNames As System.Windows.Forms.Label
    Friend WithEvents lstDBFormNames As System.Windows.Forms.ListBox
    Friend WithEvents btnValidateData As System.Windows.Forms.Button
    Friend WithEvents btnInsertMissingRCMSKeys As System.Windows.Forms.Button
    Friend WithEvents btnInsertMissingTableNames As System.Windows.Forms.Button
    Friend WithEvents btnFindMissingObjects As System.Windows.Forms.Button
    Friend WithEvents btnGetData As System.Windows.Forms.Button
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pbDBBackup As System.Windows.Forms.PictureBox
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
