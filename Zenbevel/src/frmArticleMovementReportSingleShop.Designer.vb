Imports Zenbevel.DAL


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArticleMovementReportSingleShop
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArticleMovementReportSingleShop))
        Me.UitabControl = New System.Windows.Forms.TabControl
        Me.tabCriteria = New System.Windows.Forms.TabPage
        Me.btnGenerateButton = New System.Windows.Forms.Button
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.UilstShop = New Zenbevel.uiListControl
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.optSummary = New System.Windows.Forms.RadioButton
        Me.optProductDetail = New System.Windows.Forms.RadioButton
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.dtToDate = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.dtFromDate = New System.Windows.Forms.DateTimePicker
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.uiReportCriteria = New Zenbevel.uiCtrlReportCriteria
        Me.tabResult = New System.Windows.Forms.TabPage
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.optBothView = New System.Windows.Forms.RadioButton
        Me.optCost = New System.Windows.Forms.RadioButton
        Me.optRetail = New System.Windows.Forms.RadioButton
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.optBoth = New System.Windows.Forms.RadioButton
        Me.optAmount = New System.Windows.Forms.RadioButton
        Me.optQuantity = New System.Windows.Forms.RadioButton
        Me.UiCtrlGridBar2 = New Zenbevel.uiCtrlGridBar
        Me.UitabControl.SuspendLayout()
        Me.tabCriteria.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.tabResult.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox14.SuspendLayout()
        Me.SuspendLayout()
        '
        'UitabControl
        '
        Me.UitabControl.Controls.Add(Me.tabCriteria)
        Me.UitabControl.Controls.Add(Me.tabResult)
        Me.UitabControl.Location = New System.Drawing.Point(9, 9)
        Me.UitabControl.Margin = New System.Windows.Forms.Padding(0)
        Me.UitabControl.Name = "UitabControl"
        Me.UitabControl.Padding = New System.Drawing.Point(0, 0)
        Me.UitabControl.SelectedIndex = 0
        Me.UitabControl.Size = New System.Drawing.Size(1028, 529)
        Me.UitabControl.TabIndex = 12
        '
        'tabCriteria
        '
        Me.tabCriteria.Controls.Add(Me.btnGenerateButton)
        Me.tabCriteria.Controls.Add(Me.GroupBox5)
        Me.tabCriteria.Controls.Add(Me.GroupBox7)
        Me.tabCriteria.Controls.Add(Me.GroupBox10)
        Me.tabCriteria.Location = New System.Drawing.Point(4, 22)
        Me.tabCriteria.Margin = New System.Windows.Forms.Padding(0)
        Me.tabCriteria.Name = "tabCriteria"
        Me.tabCriteria.Size = New System.Drawing.Size(1020, 503)
        Me.tabCriteria.TabIndex = 0
        Me.tabCriteria.Text = "Criteria"
        Me.tabCriteria.UseVisualStyleBackColor = True
        '
        'btnGenerateButton
        '
        Me.btnGenerateButton.Location = New System.Drawing.Point(777, 461)
        Me.btnGenerateButton.Name = "btnGenerateButton"
        Me.btnGenerateButton.Size = New System.Drawing.Size(233, 39)
        Me.btnGenerateButton.TabIndex = 5
        Me.btnGenerateButton.Text = "Generate Report >>>>>>"
        Me.btnGenerateButton.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox5.Controls.Add(Me.UilstShop)
        Me.GroupBox5.Location = New System.Drawing.Point(776, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(237, 450)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        '
        'UilstShop
        '
        Me.UilstShop.AddWhichConfiguration = Utility.EnumProjectForms._none
        Me.UilstShop.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.UilstShop.BackColor = System.Drawing.Color.Transparent
        Me.UilstShop.HeadingLabelName = Nothing
        Me.UilstShop.HeadingText = "Shop Info"
        Me.UilstShop.Location = New System.Drawing.Point(6, 8)
        Me.UilstShop.Name = "UilstShop"
        Me.UilstShop.ShowAddNewButton = False
        Me.UilstShop.ShowMagnifierButton = False
        Me.UilstShop.ShowNoCheck = False
        Me.UilstShop.ShowResetAllButton = False
        Me.UilstShop.Size = New System.Drawing.Size(225, 428)
        Me.UilstShop.TabIndex = 0
        Me.UilstShop.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox7.Controls.Add(Me.GroupBox3)
        Me.GroupBox7.Controls.Add(Me.GroupBox9)
        Me.GroupBox7.Location = New System.Drawing.Point(5, 6)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(765, 64)
        Me.GroupBox7.TabIndex = 0
        Me.GroupBox7.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.optSummary)
        Me.GroupBox3.Controls.Add(Me.optProductDetail)
        Me.GroupBox3.Location = New System.Drawing.Point(265, 9)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(216, 45)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Report Type"
        '
        'optSummary
        '
        Me.optSummary.AutoSize = True
        Me.optSummary.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSummary.Location = New System.Drawing.Point(126, 19)
        Me.optSummary.Name = "optSummary"
        Me.optSummary.Size = New System.Drawing.Size(81, 17)
        Me.optSummary.TabIndex = 1
        Me.optSummary.Text = "Summary"
        Me.optSummary.UseVisualStyleBackColor = True
        '
        'optProductDetail
        '
        Me.optProductDetail.AutoSize = True
        Me.optProductDetail.Checked = True
        Me.optProductDetail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optProductDetail.Location = New System.Drawing.Point(15, 19)
        Me.optProductDetail.Name = "optProductDetail"
        Me.optProductDetail.Size = New System.Drawing.Size(105, 17)
        Me.optProductDetail.TabIndex = 0
        Me.optProductDetail.TabStop = True
        Me.optProductDetail.Text = "Product Detail"
        Me.optProductDetail.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox9.Controls.Add(Me.dtToDate)
        Me.GroupBox9.Controls.Add(Me.Label2)
        Me.GroupBox9.Controls.Add(Me.dtFromDate)
        Me.GroupBox9.Location = New System.Drawing.Point(9, 9)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(250, 43)
        Me.GroupBox9.TabIndex = 0
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Date Range"
        '
        'dtToDate
        '
        Me.dtToDate.CustomFormat = "dd/MMM/yyyy"
        Me.dtToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtToDate.Location = New System.Drawing.Point(123, 17)
        Me.dtToDate.Name = "dtToDate"
        Me.dtToDate.Size = New System.Drawing.Size(118, 20)
        Me.dtToDate.TabIndex = 2
        Me.dtToDate.Value = New Date(2009, 1, 6, 0, 0, 0, 0)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(106, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(13, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "_"
        '
        'dtFromDate
        '
        Me.dtFromDate.CustomFormat = "dd/MMM/yyyy"
        Me.dtFromDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtFromDate.Location = New System.Drawing.Point(6, 17)
        Me.dtFromDate.Name = "dtFromDate"
        Me.dtFromDate.Size = New System.Drawing.Size(96, 20)
        Me.dtFromDate.TabIndex = 0
        Me.dtFromDate.Value = New Date(2009, 1, 6, 0, 0, 0, 0)
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.uiReportCriteria)
        Me.GroupBox10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox10.Location = New System.Drawing.Point(5, 76)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(767, 424)
        Me.GroupBox10.TabIndex = 2
        Me.GroupBox10.TabStop = False
        '
        'uiReportCriteria
        '
        Me.uiReportCriteria.BackColor = System.Drawing.Color.Transparent
        Me.uiReportCriteria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiReportCriteria.Location = New System.Drawing.Point(6, 19)
        Me.uiReportCriteria.Name = "uiReportCriteria"
        Me.uiReportCriteria.Size = New System.Drawing.Size(752, 399)
        Me.uiReportCriteria.TabIndex = 0
        '
        'tabResult
        '
        Me.tabResult.Controls.Add(Me.GroupBox11)
        Me.tabResult.Location = New System.Drawing.Point(4, 22)
        Me.tabResult.Name = "tabResult"
        Me.tabResult.Size = New System.Drawing.Size(1020, 503)
        Me.tabResult.TabIndex = 1
        Me.tabResult.Text = "Result"
        Me.tabResult.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.GroupBox1)
        Me.GroupBox11.Controls.Add(Me.grdAllRecords)
        Me.GroupBox11.Controls.Add(Me.GroupBox14)
        Me.GroupBox11.Controls.Add(Me.UiCtrlGridBar2)
        Me.GroupBox11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox11.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(1011, 529)
        Me.GroupBox11.TabIndex = 0
        Me.GroupBox11.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.optBothView)
        Me.GroupBox1.Controls.Add(Me.optCost)
        Me.GroupBox1.Controls.Add(Me.optRetail)
        Me.GroupBox1.Location = New System.Drawing.Point(264, 53)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(216, 45)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "View Option"
        '
        'optBothView
        '
        Me.optBothView.AutoSize = True
        Me.optBothView.Checked = True
        Me.optBothView.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBothView.Location = New System.Drawing.Point(153, 19)
        Me.optBothView.Name = "optBothView"
        Me.optBothView.Size = New System.Drawing.Size(51, 17)
        Me.optBothView.TabIndex = 2
        Me.optBothView.TabStop = True
        Me.optBothView.Text = "Both"
        Me.optBothView.UseVisualStyleBackColor = True
        '
        'optCost
        '
        Me.optCost.AutoSize = True
        Me.optCost.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCost.Location = New System.Drawing.Point(87, 19)
        Me.optCost.Name = "optCost"
        Me.optCost.Size = New System.Drawing.Size(51, 17)
        Me.optCost.TabIndex = 1
        Me.optCost.Text = "Cost"
        Me.optCost.UseVisualStyleBackColor = True
        '
        'optRetail
        '
        Me.optRetail.AutoSize = True
        Me.optRetail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRetail.Location = New System.Drawing.Point(15, 19)
        Me.optRetail.Name = "optRetail"
        Me.optRetail.Size = New System.Drawing.Size(57, 17)
        Me.optRetail.TabIndex = 0
        Me.optRetail.Text = "Retail"
        Me.optRetail.UseVisualStyleBackColor = True
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.grdAllRecords.DesignTimeLayout = GridEXLayout1
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(5, 104)
        Me.grdAllRecords.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(1001, 385)
        Me.grdAllRecords.TabIndex = 4
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ColumnNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'GroupBox14
        '
        Me.GroupBox14.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox14.Controls.Add(Me.optBoth)
        Me.GroupBox14.Controls.Add(Me.optAmount)
        Me.GroupBox14.Controls.Add(Me.optQuantity)
        Me.GroupBox14.Location = New System.Drawing.Point(7, 53)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(251, 45)
        Me.GroupBox14.TabIndex = 0
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Report Detail"
        '
        'optBoth
        '
        Me.optBoth.AutoSize = True
        Me.optBoth.Checked = True
        Me.optBoth.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBoth.Location = New System.Drawing.Point(185, 19)
        Me.optBoth.Name = "optBoth"
        Me.optBoth.Size = New System.Drawing.Size(51, 17)
        Me.optBoth.TabIndex = 2
        Me.optBoth.TabStop = True
        Me.optBoth.Text = "Both"
        Me.optBoth.UseVisualStyleBackColor = True
        '
        'optAmount
        '
        Me.optAmount.AutoSize = True
        Me.optAmount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAmount.Location = New System.Drawing.Point(102, 19)
        Me.optAmount.Name = "optAmount"
        Me.optAmount.Size = New System.Drawing.Size(69, 17)
        Me.optAmount.TabIndex = 1
        Me.optAmount.Text = "Amount"
        Me.optAmount.UseVisualStyleBackColor = True
        '
        'optQuantity
        '
        Me.optQuantity.AutoSize = True
        Me.optQuantity.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optQuantity.Location = New System.Drawing.Point(15, 19)
        Me.optQuantity.Name = "optQuantity"
        Me.optQuantity.Size = New System.Drawing.Size(73, 17)
        Me.optQuantity.TabIndex = 0
        Me.optQuantity.Text = "Quantity"
        Me.optQuantity.UseVisualStyleBackColor = True
        '
        'UiCtrlGridBar2
        '
        Me.UiCtrlGridBar2.Location = New System.Drawing.Point(6, 19)
        Me.UiCtrlGridBar2.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar2.Name = "UiCtrlGridBar2"
        Me.UiCtrlGridBar2.Size = New System.Drawing.Size(998, 28)
        Me.UiCtrlGridBar2.TabIndex = 1
        Me.UiCtrlGridBar2.TabStop = False
        '
        'frmArticleMovementReportSingleShop
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1284, 801)
        Me.ControlBox = False
        Me.Controls.Add(Me.UitabControl)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmArticleMovementReportSingleShop"
        Me.Text = "E-17 Article Movement Report"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.UitabControl.ResumeLayout(False)
        Me.tabCriteria.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.tabResult.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UitabControl As System.Windows.Forms.TabControl
    Friend WithEvents tabCriteria As System.Windows.Forms.TabPage
    Friend WithEvents btnGenerateButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents UilstShop As Zenbevel.uiListControl
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents dtToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents uiReportCriteria As Zenbevel.uiCtrlReportCriteria
    Friend WithEvents tabResult As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents UiCtrlGridBar2 As Zenbevel.uiCtrlGridBar
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents optBoth As System.Windows.Forms.RadioButton
    Friend WithEvents optAmount As System.Windows.Forms.RadioButton
    Friend WithEvents optQuantity As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optBothView As System.Windows.Forms.RadioButton
    Friend WithEvents optCost As System.Windows.Forms.RadioButton
    Friend WithEvents optRetail As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents optSummary As System.Windows.Forms.RadioButton
    Friend WithEvents optProductDetail As System.Windows.Forms.RadioButton
End Class
