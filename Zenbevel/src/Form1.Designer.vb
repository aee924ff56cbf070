<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.lstSalePersonInfo = New Zenbevel.uiListControl
        Me.btnGenerateReport = New System.Windows.Forms.Button
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.optSummaryReport = New System.Windows.Forms.RadioButton
        Me.optDetailReport = New System.Windows.Forms.RadioButton
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.optSalesReturn = New System.Windows.Forms.RadioButton
        Me.optReturn = New System.Windows.Forms.RadioButton
        Me.optSales = New System.Windows.Forms.RadioButton
        Me.grpShopInfo = New System.Windows.Forms.GroupBox
        Me.lstShopInfo = New Zenbevel.uiListControl
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.chkRountDiscount = New System.Windows.Forms.CheckBox
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.txtCustomerCode = New Zenbevel.uiCtrlCustomerCode
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.dtpToDate = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.dtpFromDate = New System.Windows.Forms.DateTimePicker
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ctrlProductSelection = New Zenbevel.uiCtrlReportCriteria
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.UiListControl1 = New Zenbevel.uiListControl
        Me.Button1 = New System.Windows.Forms.Button
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.UiListControl2 = New Zenbevel.uiListControl
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.UiCtrlCustomerCode1 = New Zenbevel.uiCtrlCustomerCode
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.Label3 = New System.Windows.Forms.Label
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.UiCtrlReportCriteria1 = New Zenbevel.uiCtrlReportCriteria
        Me.GroupBox18 = New System.Windows.Forms.GroupBox
        Me.UiListControl3 = New Zenbevel.uiListControl
        Me.Button2 = New System.Windows.Forms.Button
        Me.GroupBox19 = New System.Windows.Forms.GroupBox
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.RadioButton7 = New System.Windows.Forms.RadioButton
        Me.GroupBox20 = New System.Windows.Forms.GroupBox
        Me.RadioButton8 = New System.Windows.Forms.RadioButton
        Me.RadioButton9 = New System.Windows.Forms.RadioButton
        Me.RadioButton10 = New System.Windows.Forms.RadioButton
        Me.GroupBox21 = New System.Windows.Forms.GroupBox
        Me.UiListControl4 = New Zenbevel.uiListControl
        Me.GroupBox22 = New System.Windows.Forms.GroupBox
        Me.GroupBox23 = New System.Windows.Forms.GroupBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.GroupBox24 = New System.Windows.Forms.GroupBox
        Me.UiCtrlCustomerCode2 = New Zenbevel.uiCtrlCustomerCode
        Me.GroupBox25 = New System.Windows.Forms.GroupBox
        Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.DateTimePicker4 = New System.Windows.Forms.DateTimePicker
        Me.GroupBox26 = New System.Windows.Forms.GroupBox
        Me.UiCtrlReportCriteria2 = New Zenbevel.uiCtrlReportCriteria
        Me.TabCategoryWiseSalesReport = New System.Windows.Forms.TabControl
        Me.TabPgCriteria = New System.Windows.Forms.TabPage
        Me.GroupBox27 = New System.Windows.Forms.GroupBox
        Me.UiListControl5 = New Zenbevel.uiListControl
        Me.Button3 = New System.Windows.Forms.Button
        Me.GroupBox28 = New System.Windows.Forms.GroupBox
        Me.RadioButton11 = New System.Windows.Forms.RadioButton
        Me.RadioButton12 = New System.Windows.Forms.RadioButton
        Me.GroupBox29 = New System.Windows.Forms.GroupBox
        Me.RadioButton13 = New System.Windows.Forms.RadioButton
        Me.RadioButton14 = New System.Windows.Forms.RadioButton
        Me.RadioButton15 = New System.Windows.Forms.RadioButton
        Me.GroupBox30 = New System.Windows.Forms.GroupBox
        Me.UiListControl6 = New Zenbevel.uiListControl
        Me.GroupBox31 = New System.Windows.Forms.GroupBox
        Me.GroupBox32 = New System.Windows.Forms.GroupBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.GroupBox33 = New System.Windows.Forms.GroupBox
        Me.UiCtrlCustomerCode3 = New Zenbevel.uiCtrlCustomerCode
        Me.GroupBox34 = New System.Windows.Forms.GroupBox
        Me.DateTimePicker5 = New System.Windows.Forms.DateTimePicker
        Me.Label5 = New System.Windows.Forms.Label
        Me.DateTimePicker6 = New System.Windows.Forms.DateTimePicker
        Me.GroupBox35 = New System.Windows.Forms.GroupBox
        Me.UiCtrlReportCriteria3 = New Zenbevel.uiCtrlReportCriteria
        Me.TabPgResult = New System.Windows.Forms.TabPage
        Me.GroupBox36 = New System.Windows.Forms.GroupBox
        Me.grdAllRecords = New Janus.Windows.GridEX.GridEX
        Me.GroupBox37 = New System.Windows.Forms.GroupBox
        Me.chkCustomerDiscount = New System.Windows.Forms.CheckBox
        Me.chkDiscount = New System.Windows.Forms.CheckBox
        Me.chkAdjDiscount = New System.Windows.Forms.CheckBox
        Me.chkMktDiscount = New System.Windows.Forms.CheckBox
        Me.chkProductDetail = New System.Windows.Forms.CheckBox
        Me.UiCtrlGridBar1 = New Zenbevel.uiCtrlGridBar
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.grpShopInfo.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        Me.GroupBox22.SuspendLayout()
        Me.GroupBox23.SuspendLayout()
        Me.GroupBox24.SuspendLayout()
        Me.GroupBox25.SuspendLayout()
        Me.GroupBox26.SuspendLayout()
        Me.TabCategoryWiseSalesReport.SuspendLayout()
        Me.TabPgCriteria.SuspendLayout()
        Me.GroupBox27.SuspendLayout()
        Me.GroupBox28.SuspendLayout()
        Me.GroupBox29.SuspendLayout()
        Me.GroupBox30.SuspendLayout()
        Me.GroupBox31.SuspendLayout()
        Me.GroupBox32.SuspendLayout()
        Me.GroupBox33.SuspendLayout()
        Me.GroupBox34.SuspendLayout()
        Me.GroupBox35.SuspendLayout()
        Me.TabPgResult.SuspendLayout()
        Me.GroupBox36.SuspendLayout()
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox37.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(276, 24)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "C-11 Sales Man Commission"
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox5.Controls.Add(Me.lstSalePersonInfo)
        Me.GroupBox5.Location = New System.Drawing.Point(777, 228)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(237, 227)
        Me.GroupBox5.TabIndex = 2
        Me.GroupBox5.TabStop = False
        '
        'lstSalePersonInfo
        '
        Me.lstSalePersonInfo.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstSalePersonInfo.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstSalePersonInfo.BackColor = System.Drawing.Color.Transparent
        Me.lstSalePersonInfo.disableWhenChecked = False
        Me.lstSalePersonInfo.HeadingLabelName = Nothing
        Me.lstSalePersonInfo.HeadingText = "Sales Person Info"
        Me.lstSalePersonInfo.Location = New System.Drawing.Point(5, 9)
        Me.lstSalePersonInfo.Name = "lstSalePersonInfo"
        Me.lstSalePersonInfo.ShopOwnerID = Nothing
        Me.lstSalePersonInfo.ShowAddNewButton = False
        Me.lstSalePersonInfo.ShowInverse = True
        Me.lstSalePersonInfo.ShowMagnifierButton = False
        Me.lstSalePersonInfo.ShowNoCheck = False
        Me.lstSalePersonInfo.ShowResetAllButton = False
        Me.lstSalePersonInfo.ShowSelectall = True
        Me.lstSalePersonInfo.Size = New System.Drawing.Size(225, 212)
        Me.lstSalePersonInfo.TabIndex = 1
        Me.lstSalePersonInfo.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'btnGenerateReport
        '
        Me.btnGenerateReport.Location = New System.Drawing.Point(776, 461)
        Me.btnGenerateReport.Name = "btnGenerateReport"
        Me.btnGenerateReport.Size = New System.Drawing.Size(233, 39)
        Me.btnGenerateReport.TabIndex = 5
        Me.btnGenerateReport.Text = "Generate Report >>>>>>"
        Me.btnGenerateReport.UseVisualStyleBackColor = True
        '
        'GroupBox13
        '
        Me.GroupBox13.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox13.Controls.Add(Me.optSummaryReport)
        Me.GroupBox13.Controls.Add(Me.optDetailReport)
        Me.GroupBox13.Location = New System.Drawing.Point(413, 462)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(357, 38)
        Me.GroupBox13.TabIndex = 4
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "View Option"
        '
        'optSummaryReport
        '
        Me.optSummaryReport.Location = New System.Drawing.Point(205, 11)
        Me.optSummaryReport.Name = "optSummaryReport"
        Me.optSummaryReport.Size = New System.Drawing.Size(128, 24)
        Me.optSummaryReport.TabIndex = 1
        Me.optSummaryReport.Text = "Summary Report"
        Me.optSummaryReport.UseVisualStyleBackColor = True
        '
        'optDetailReport
        '
        Me.optDetailReport.Checked = True
        Me.optDetailReport.Location = New System.Drawing.Point(26, 15)
        Me.optDetailReport.Name = "optDetailReport"
        Me.optDetailReport.Size = New System.Drawing.Size(136, 18)
        Me.optDetailReport.TabIndex = 0
        Me.optDetailReport.TabStop = True
        Me.optDetailReport.Text = "Detail Report"
        Me.optDetailReport.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox12.Controls.Add(Me.optSalesReturn)
        Me.GroupBox12.Controls.Add(Me.optReturn)
        Me.GroupBox12.Controls.Add(Me.optSales)
        Me.GroupBox12.Location = New System.Drawing.Point(5, 462)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(404, 38)
        Me.GroupBox12.TabIndex = 3
        Me.GroupBox12.TabStop = False
        '
        'optSalesReturn
        '
        Me.optSalesReturn.Checked = True
        Me.optSalesReturn.Location = New System.Drawing.Point(6, 11)
        Me.optSalesReturn.Name = "optSalesReturn"
        Me.optSalesReturn.Size = New System.Drawing.Size(118, 24)
        Me.optSalesReturn.TabIndex = 0
        Me.optSalesReturn.TabStop = True
        Me.optSalesReturn.Text = "Sales &&  Return"
        Me.optSalesReturn.UseVisualStyleBackColor = True
        '
        'optReturn
        '
        Me.optReturn.Location = New System.Drawing.Point(281, 11)
        Me.optReturn.Name = "optReturn"
        Me.optReturn.Size = New System.Drawing.Size(112, 24)
        Me.optReturn.TabIndex = 2
        Me.optReturn.Text = "Returns Only"
        Me.optReturn.UseVisualStyleBackColor = True
        '
        'optSales
        '
        Me.optSales.Location = New System.Drawing.Point(147, 11)
        Me.optSales.Name = "optSales"
        Me.optSales.Size = New System.Drawing.Size(112, 24)
        Me.optSales.TabIndex = 1
        Me.optSales.Text = "Sales Only"
        Me.optSales.UseVisualStyleBackColor = True
        '
        'grpShopInfo
        '
        Me.grpShopInfo.BackColor = System.Drawing.SystemColors.Control
        Me.grpShopInfo.Controls.Add(Me.lstShopInfo)
        Me.grpShopInfo.Location = New System.Drawing.Point(776, 6)
        Me.grpShopInfo.Name = "grpShopInfo"
        Me.grpShopInfo.Size = New System.Drawing.Size(237, 216)
        Me.grpShopInfo.TabIndex = 1
        Me.grpShopInfo.TabStop = False
        '
        'lstShopInfo
        '
        Me.lstShopInfo.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.lstShopInfo.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.lstShopInfo.BackColor = System.Drawing.Color.Transparent
        Me.lstShopInfo.disableWhenChecked = False
        Me.lstShopInfo.HeadingLabelName = Nothing
        Me.lstShopInfo.HeadingText = "Shop Info"
        Me.lstShopInfo.Location = New System.Drawing.Point(6, 8)
        Me.lstShopInfo.Name = "lstShopInfo"
        Me.lstShopInfo.ShopOwnerID = Nothing
        Me.lstShopInfo.ShowAddNewButton = False
        Me.lstShopInfo.ShowInverse = True
        Me.lstShopInfo.ShowMagnifierButton = True
        Me.lstShopInfo.ShowNoCheck = False
        Me.lstShopInfo.ShowResetAllButton = True
        Me.lstShopInfo.ShowSelectall = True
        Me.lstShopInfo.Size = New System.Drawing.Size(225, 201)
        Me.lstShopInfo.TabIndex = 0
        Me.lstShopInfo.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ShopSearchHelp
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.GroupBox7)
        Me.GroupBox3.Controls.Add(Me.GroupBox9)
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Location = New System.Drawing.Point(5, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(765, 64)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox7.Controls.Add(Me.chkRountDiscount)
        Me.GroupBox7.Location = New System.Drawing.Point(528, 13)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(92, 39)
        Me.GroupBox7.TabIndex = 5
        Me.GroupBox7.TabStop = False
        '
        'chkRountDiscount
        '
        Me.chkRountDiscount.Location = New System.Drawing.Point(5, 16)
        Me.chkRountDiscount.Name = "chkRountDiscount"
        Me.chkRountDiscount.Size = New System.Drawing.Size(81, 17)
        Me.chkRountDiscount.TabIndex = 0
        Me.chkRountDiscount.Text = "Rnd Dis"
        Me.chkRountDiscount.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox9.Controls.Add(Me.txtCustomerCode)
        Me.GroupBox9.Location = New System.Drawing.Point(263, 9)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(259, 43)
        Me.GroupBox9.TabIndex = 2
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Customer No"
        '
        'txtCustomerCode
        '
        Me.txtCustomerCode.CustomerCreditLimit = CType(0, Long)
        Me.txtCustomerCode.CustomerID = 0
        Me.txtCustomerCode.CustomerName = Nothing
        Me.txtCustomerCode.CustomerTypeID = 0
        Me.txtCustomerCode.DiscountPercentage = 0
        Me.txtCustomerCode.EnableSecurity = False
        Me.txtCustomerCode.FilterByShopID = 0
        Me.txtCustomerCode.HaveEndDate = False
        Me.txtCustomerCode.HelpKeyPressed = False
        Me.txtCustomerCode.isCreditAllow = False
        Me.txtCustomerCode.IsShopUser = False
        Me.txtCustomerCode.Location = New System.Drawing.Point(7, 17)
        Me.txtCustomerCode.MobilePhone = Nothing
        Me.txtCustomerCode.Name = "txtCustomerCode"
        Me.txtCustomerCode.ScanningMode = Zenbevel.uiCtrlCustomerCode.CardsFromat.OldCards
        Me.txtCustomerCode.SelectedCustomerShopID = 0
        Me.txtCustomerCode.ShowAddCustomer = False
        Me.txtCustomerCode.ShowOnlyCreditCustomers = False
        Me.txtCustomerCode.Size = New System.Drawing.Size(246, 20)
        Me.txtCustomerCode.TabIndex = 0
        Me.txtCustomerCode.Tag = Nothing
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox4.Controls.Add(Me.dtpToDate)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.dtpFromDate)
        Me.GroupBox4.Location = New System.Drawing.Point(9, 9)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(248, 43)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Date Range"
        '
        'dtpToDate
        '
        Me.dtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.dtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpToDate.Location = New System.Drawing.Point(124, 17)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(118, 20)
        Me.dtpToDate.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(105, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(13, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "_"
        '
        'dtpFromDate
        '
        Me.dtpFromDate.CustomFormat = "dd/MMM/yyyy"
        Me.dtpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFromDate.Location = New System.Drawing.Point(6, 17)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(96, 20)
        Me.dtpFromDate.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ctrlProductSelection)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(5, 76)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(767, 380)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'ctrlProductSelection
        '
        Me.ctrlProductSelection.BackColor = System.Drawing.Color.Transparent
        Me.ctrlProductSelection.Location = New System.Drawing.Point(6, 19)
        Me.ctrlProductSelection.Name = "ctrlProductSelection"
        Me.ctrlProductSelection.Size = New System.Drawing.Size(752, 355)
        Me.ctrlProductSelection.TabIndex = 0
        Me.ctrlProductSelection.WhereString = " AND tblDefProductPrice.end_date Is Null" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.UiListControl1)
        Me.GroupBox2.Location = New System.Drawing.Point(777, 228)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(237, 227)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'UiListControl1
        '
        Me.UiListControl1.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.UiListControl1.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.UiListControl1.BackColor = System.Drawing.Color.Transparent
        Me.UiListControl1.disableWhenChecked = False
        Me.UiListControl1.HeadingLabelName = Nothing
        Me.UiListControl1.HeadingText = "Sales Person Info"
        Me.UiListControl1.Location = New System.Drawing.Point(5, 9)
        Me.UiListControl1.Name = "UiListControl1"
        Me.UiListControl1.ShopOwnerID = Nothing
        Me.UiListControl1.ShowAddNewButton = False
        Me.UiListControl1.ShowInverse = True
        Me.UiListControl1.ShowMagnifierButton = False
        Me.UiListControl1.ShowNoCheck = False
        Me.UiListControl1.ShowResetAllButton = False
        Me.UiListControl1.ShowSelectall = True
        Me.UiListControl1.Size = New System.Drawing.Size(225, 212)
        Me.UiListControl1.TabIndex = 1
        Me.UiListControl1.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(776, 461)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(233, 39)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Generate Report >>>>>>"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox6.Controls.Add(Me.RadioButton1)
        Me.GroupBox6.Controls.Add(Me.RadioButton2)
        Me.GroupBox6.Location = New System.Drawing.Point(413, 462)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(357, 38)
        Me.GroupBox6.TabIndex = 4
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "View Option"
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(205, 11)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(128, 24)
        Me.RadioButton1.TabIndex = 1
        Me.RadioButton1.Text = "Summary Report"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.Checked = True
        Me.RadioButton2.Location = New System.Drawing.Point(26, 15)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(136, 18)
        Me.RadioButton2.TabIndex = 0
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Detail Report"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox8.Controls.Add(Me.RadioButton3)
        Me.GroupBox8.Controls.Add(Me.RadioButton4)
        Me.GroupBox8.Controls.Add(Me.RadioButton5)
        Me.GroupBox8.Location = New System.Drawing.Point(5, 462)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(404, 38)
        Me.GroupBox8.TabIndex = 3
        Me.GroupBox8.TabStop = False
        '
        'RadioButton3
        '
        Me.RadioButton3.Checked = True
        Me.RadioButton3.Location = New System.Drawing.Point(6, 11)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(118, 24)
        Me.RadioButton3.TabIndex = 0
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "Sales &&  Return"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.Location = New System.Drawing.Point(281, 11)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(112, 24)
        Me.RadioButton4.TabIndex = 2
        Me.RadioButton4.Text = "Returns Only"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.Location = New System.Drawing.Point(147, 11)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(112, 24)
        Me.RadioButton5.TabIndex = 1
        Me.RadioButton5.Text = "Sales Only"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox10.Controls.Add(Me.UiListControl2)
        Me.GroupBox10.Location = New System.Drawing.Point(776, 6)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(237, 216)
        Me.GroupBox10.TabIndex = 1
        Me.GroupBox10.TabStop = False
        '
        'UiListControl2
        '
        Me.UiListControl2.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.UiListControl2.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.UiListControl2.BackColor = System.Drawing.Color.Transparent
        Me.UiListControl2.disableWhenChecked = False
        Me.UiListControl2.HeadingLabelName = Nothing
        Me.UiListControl2.HeadingText = "Shop Info"
        Me.UiListControl2.Location = New System.Drawing.Point(6, 8)
        Me.UiListControl2.Name = "UiListControl2"
        Me.UiListControl2.ShopOwnerID = Nothing
        Me.UiListControl2.ShowAddNewButton = False
        Me.UiListControl2.ShowInverse = True
        Me.UiListControl2.ShowMagnifierButton = True
        Me.UiListControl2.ShowNoCheck = False
        Me.UiListControl2.ShowResetAllButton = True
        Me.UiListControl2.ShowSelectall = True
        Me.UiListControl2.Size = New System.Drawing.Size(225, 201)
        Me.UiListControl2.TabIndex = 0
        Me.UiListControl2.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ShopSearchHelp
        '
        'GroupBox11
        '
        Me.GroupBox11.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox11.Controls.Add(Me.GroupBox14)
        Me.GroupBox11.Controls.Add(Me.GroupBox15)
        Me.GroupBox11.Controls.Add(Me.GroupBox16)
        Me.GroupBox11.Location = New System.Drawing.Point(5, 6)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(765, 64)
        Me.GroupBox11.TabIndex = 0
        Me.GroupBox11.TabStop = False
        '
        'GroupBox14
        '
        Me.GroupBox14.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox14.Controls.Add(Me.CheckBox1)
        Me.GroupBox14.Location = New System.Drawing.Point(528, 13)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(92, 39)
        Me.GroupBox14.TabIndex = 5
        Me.GroupBox14.TabStop = False
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(5, 16)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(81, 17)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "Rnd Dis"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'GroupBox15
        '
        Me.GroupBox15.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox15.Controls.Add(Me.UiCtrlCustomerCode1)
        Me.GroupBox15.Location = New System.Drawing.Point(263, 9)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(259, 43)
        Me.GroupBox15.TabIndex = 2
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Customer No"
        '
        'UiCtrlCustomerCode1
        '
        Me.UiCtrlCustomerCode1.CustomerCreditLimit = CType(0, Long)
        Me.UiCtrlCustomerCode1.CustomerID = 0
        Me.UiCtrlCustomerCode1.CustomerName = Nothing
        Me.UiCtrlCustomerCode1.CustomerTypeID = 0
        Me.UiCtrlCustomerCode1.DiscountPercentage = 0
        Me.UiCtrlCustomerCode1.EnableSecurity = False
        Me.UiCtrlCustomerCode1.FilterByShopID = 0
        Me.UiCtrlCustomerCode1.HaveEndDate = False
        Me.UiCtrlCustomerCode1.HelpKeyPressed = False
        Me.UiCtrlCustomerCode1.isCreditAllow = False
        Me.UiCtrlCustomerCode1.IsShopUser = False
        Me.UiCtrlCustomerCode1.Location = New System.Drawing.Point(7, 17)
        Me.UiCtrlCustomerCode1.MobilePhone = Nothing
        Me.UiCtrlCustomerCode1.Name = "UiCtrlCustomerCode1"
        Me.UiCtrlCustomerCode1.ScanningMode = Zenbevel.uiCtrlCustomerCode.CardsFromat.OldCards
        Me.UiCtrlCustomerCode1.SelectedCustomerShopID = 0
        Me.UiCtrlCustomerCode1.ShowAddCustomer = False
        Me.UiCtrlCustomerCode1.ShowOnlyCreditCustomers = False
        Me.UiCtrlCustomerCode1.Size = New System.Drawing.Size(246, 20)
        Me.UiCtrlCustomerCode1.TabIndex = 0
        Me.UiCtrlCustomerCode1.Tag = Nothing
        '
        'GroupBox16
        '
        Me.GroupBox16.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox16.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox16.Controls.Add(Me.Label3)
        Me.GroupBox16.Controls.Add(Me.DateTimePicker2)
        Me.GroupBox16.Location = New System.Drawing.Point(9, 9)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(248, 43)
        Me.GroupBox16.TabIndex = 0
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Date Range"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CustomFormat = "dd/MMM/yyyy"
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(124, 17)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(118, 20)
        Me.DateTimePicker1.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(105, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "_"
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.CustomFormat = "dd/MMM/yyyy"
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker2.Location = New System.Drawing.Point(6, 17)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(96, 20)
        Me.DateTimePicker2.TabIndex = 0
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.UiCtrlReportCriteria1)
        Me.GroupBox17.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox17.Location = New System.Drawing.Point(5, 76)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(767, 380)
        Me.GroupBox17.TabIndex = 2
        Me.GroupBox17.TabStop = False
        '
        'UiCtrlReportCriteria1
        '
        Me.UiCtrlReportCriteria1.BackColor = System.Drawing.Color.Transparent
        Me.UiCtrlReportCriteria1.Location = New System.Drawing.Point(6, 19)
        Me.UiCtrlReportCriteria1.Name = "UiCtrlReportCriteria1"
        Me.UiCtrlReportCriteria1.Size = New System.Drawing.Size(752, 355)
        Me.UiCtrlReportCriteria1.TabIndex = 0
        Me.UiCtrlReportCriteria1.WhereString = " AND tblDefProductPrice.end_date Is Null" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'GroupBox18
        '
        Me.GroupBox18.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox18.Controls.Add(Me.UiListControl3)
        Me.GroupBox18.Location = New System.Drawing.Point(777, 228)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(237, 227)
        Me.GroupBox18.TabIndex = 2
        Me.GroupBox18.TabStop = False
        '
        'UiListControl3
        '
        Me.UiListControl3.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.UiListControl3.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.UiListControl3.BackColor = System.Drawing.Color.Transparent
        Me.UiListControl3.disableWhenChecked = False
        Me.UiListControl3.HeadingLabelName = Nothing
        Me.UiListControl3.HeadingText = "Sales Person Info"
        Me.UiListControl3.Location = New System.Drawing.Point(5, 9)
        Me.UiListControl3.Name = "UiListControl3"
        Me.UiListControl3.ShopOwnerID = Nothing
        Me.UiListControl3.ShowAddNewButton = False
        Me.UiListControl3.ShowInverse = True
        Me.UiListControl3.ShowMagnifierButton = False
        Me.UiListControl3.ShowNoCheck = False
        Me.UiListControl3.ShowResetAllButton = False
        Me.UiListControl3.ShowSelectall = True
        Me.UiListControl3.Size = New System.Drawing.Size(225, 212)
        Me.UiListControl3.TabIndex = 1
        Me.UiListControl3.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(776, 461)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(233, 39)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "Generate Report >>>>>>"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'GroupBox19
        '
        Me.GroupBox19.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox19.Controls.Add(Me.RadioButton6)
        Me.GroupBox19.Controls.Add(Me.RadioButton7)
        Me.GroupBox19.Location = New System.Drawing.Point(413, 462)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(357, 38)
        Me.GroupBox19.TabIndex = 4
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "View Option"
        '
        'RadioButton6
        '
        Me.RadioButton6.Location = New System.Drawing.Point(205, 11)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(128, 24)
        Me.RadioButton6.TabIndex = 1
        Me.RadioButton6.Text = "Summary Report"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        Me.RadioButton7.Checked = True
        Me.RadioButton7.Location = New System.Drawing.Point(26, 15)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(136, 18)
        Me.RadioButton7.TabIndex = 0
        Me.RadioButton7.TabStop = True
        Me.RadioButton7.Text = "Detail Report"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'GroupBox20
        '
        Me.GroupBox20.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox20.Controls.Add(Me.RadioButton8)
        Me.GroupBox20.Controls.Add(Me.RadioButton9)
        Me.GroupBox20.Controls.Add(Me.RadioButton10)
        Me.GroupBox20.Location = New System.Drawing.Point(5, 462)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(404, 38)
        Me.GroupBox20.TabIndex = 3
        Me.GroupBox20.TabStop = False
        '
        'RadioButton8
        '
        Me.RadioButton8.Checked = True
        Me.RadioButton8.Location = New System.Drawing.Point(6, 11)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(118, 24)
        Me.RadioButton8.TabIndex = 0
        Me.RadioButton8.TabStop = True
        Me.RadioButton8.Text = "Sales &&  Return"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'RadioButton9
        '
        Me.RadioButton9.Location = New System.Drawing.Point(281, 11)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(112, 24)
        Me.RadioButton9.TabIndex = 2
        Me.RadioButton9.Text = "Returns Only"
        Me.RadioButton9.UseVisualStyleBackColor = True
        '
        'RadioButton10
        '
        Me.RadioButton10.Location = New System.Drawing.Point(147, 11)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(112, 24)
        Me.RadioButton10.TabIndex = 1
        Me.RadioButton10.Text = "Sales Only"
        Me.RadioButton10.UseVisualStyleBackColor = True
        '
        'GroupBox21
        '
        Me.GroupBox21.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox21.Controls.Add(Me.UiListControl4)
        Me.GroupBox21.Location = New System.Drawing.Point(776, 6)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(237, 216)
        Me.GroupBox21.TabIndex = 1
        Me.GroupBox21.TabStop = False
        '
        'UiListControl4
        '
        Me.UiListControl4.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.UiListControl4.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.UiListControl4.BackColor = System.Drawing.Color.Transparent
        Me.UiListControl4.disableWhenChecked = False
        Me.UiListControl4.HeadingLabelName = Nothing
        Me.UiListControl4.HeadingText = "Shop Info"
        Me.UiListControl4.Location = New System.Drawing.Point(6, 8)
        Me.UiListControl4.Name = "UiListControl4"
        Me.UiListControl4.ShopOwnerID = Nothing
        Me.UiListControl4.ShowAddNewButton = False
        Me.UiListControl4.ShowInverse = True
        Me.UiListControl4.ShowMagnifierButton = True
        Me.UiListControl4.ShowNoCheck = False
        Me.UiListControl4.ShowResetAllButton = True
        Me.UiListControl4.ShowSelectall = True
        Me.UiListControl4.Size = New System.Drawing.Size(225, 201)
        Me.UiListControl4.TabIndex = 0
        Me.UiListControl4.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ShopSearchHelp
        '
        'GroupBox22
        '
        Me.GroupBox22.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox22.Controls.Add(Me.GroupBox23)
        Me.GroupBox22.Controls.Add(Me.GroupBox24)
        Me.GroupBox22.Controls.Add(Me.GroupBox25)
        Me.GroupBox22.Location = New System.Drawing.Point(5, 6)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(765, 64)
        Me.GroupBox22.TabIndex = 0
        Me.GroupBox22.TabStop = False
        '
        'GroupBox23
        '
        Me.GroupBox23.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox23.Controls.Add(Me.CheckBox2)
        Me.GroupBox23.Location = New System.Drawing.Point(528, 13)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(92, 39)
        Me.GroupBox23.TabIndex = 5
        Me.GroupBox23.TabStop = False
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(5, 16)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(81, 17)
        Me.CheckBox2.TabIndex = 0
        Me.CheckBox2.Text = "Rnd Dis"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'GroupBox24
        '
        Me.GroupBox24.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox24.Controls.Add(Me.UiCtrlCustomerCode2)
        Me.GroupBox24.Location = New System.Drawing.Point(263, 9)
        Me.GroupBox24.Name = "GroupBox24"
        Me.GroupBox24.Size = New System.Drawing.Size(259, 43)
        Me.GroupBox24.TabIndex = 2
        Me.GroupBox24.TabStop = False
        Me.GroupBox24.Text = "Customer No"
        '
        'UiCtrlCustomerCode2
        '
        Me.UiCtrlCustomerCode2.CustomerCreditLimit = CType(0, Long)
        Me.UiCtrlCustomerCode2.CustomerID = 0
        Me.UiCtrlCustomerCode2.CustomerName = Nothing
        Me.UiCtrlCustomerCode2.CustomerTypeID = 0
        Me.UiCtrlCustomerCode2.DiscountPercentage = 0
        Me.UiCtrlCustomerCode2.EnableSecurity = False
        Me.UiCtrlCustomerCode2.FilterByShopID = 0
        Me.UiCtrlCustomerCode2.HaveEndDate = False
        Me.UiCtrlCustomerCode2.HelpKeyPressed = False
        Me.UiCtrlCustomerCode2.isCreditAllow = False
        Me.UiCtrlCustomerCode2.IsShopUser = False
        Me.UiCtrlCustomerCode2.Location = New System.Drawing.Point(7, 17)
        Me.UiCtrlCustomerCode2.MobilePhone = Nothing
        Me.UiCtrlCustomerCode2.Name = "UiCtrlCustomerCode2"
        Me.UiCtrlCustomerCode2.ScanningMode = Zenbevel.uiCtrlCustomerCode.CardsFromat.OldCards
        Me.UiCtrlCustomerCode2.SelectedCustomerShopID = 0
        Me.UiCtrlCustomerCode2.ShowAddCustomer = False
        Me.UiCtrlCustomerCode2.ShowOnlyCreditCustomers = False
        Me.UiCtrlCustomerCode2.Size = New System.Drawing.Size(246, 20)
        Me.UiCtrlCustomerCode2.TabIndex = 0
        Me.UiCtrlCustomerCode2.Tag = Nothing
        '
        'GroupBox25
        '
        Me.GroupBox25.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox25.Controls.Add(Me.DateTimePicker3)
        Me.GroupBox25.Controls.Add(Me.Label4)
        Me.GroupBox25.Controls.Add(Me.DateTimePicker4)
        Me.GroupBox25.Location = New System.Drawing.Point(9, 9)
        Me.GroupBox25.Name = "GroupBox25"
        Me.GroupBox25.Size = New System.Drawing.Size(248, 43)
        Me.GroupBox25.TabIndex = 0
        Me.GroupBox25.TabStop = False
        Me.GroupBox25.Text = "Date Range"
        '
        'DateTimePicker3
        '
        Me.DateTimePicker3.CustomFormat = "dd/MMM/yyyy"
        Me.DateTimePicker3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker3.Location = New System.Drawing.Point(124, 17)
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.DateTimePicker3.Size = New System.Drawing.Size(118, 20)
        Me.DateTimePicker3.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(105, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "_"
        '
        'DateTimePicker4
        '
        Me.DateTimePicker4.CustomFormat = "dd/MMM/yyyy"
        Me.DateTimePicker4.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker4.Location = New System.Drawing.Point(6, 17)
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.Size = New System.Drawing.Size(96, 20)
        Me.DateTimePicker4.TabIndex = 0
        '
        'GroupBox26
        '
        Me.GroupBox26.Controls.Add(Me.UiCtrlReportCriteria2)
        Me.GroupBox26.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox26.Location = New System.Drawing.Point(5, 76)
        Me.GroupBox26.Name = "GroupBox26"
        Me.GroupBox26.Size = New System.Drawing.Size(767, 380)
        Me.GroupBox26.TabIndex = 2
        Me.GroupBox26.TabStop = False
        '
        'UiCtrlReportCriteria2
        '
        Me.UiCtrlReportCriteria2.BackColor = System.Drawing.Color.Transparent
        Me.UiCtrlReportCriteria2.Location = New System.Drawing.Point(6, 19)
        Me.UiCtrlReportCriteria2.Name = "UiCtrlReportCriteria2"
        Me.UiCtrlReportCriteria2.Size = New System.Drawing.Size(752, 355)
        Me.UiCtrlReportCriteria2.TabIndex = 0
        Me.UiCtrlReportCriteria2.WhereString = " AND tblDefProductPrice.end_date Is Null" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'TabCategoryWiseSalesReport
        '
        Me.TabCategoryWiseSalesReport.Controls.Add(Me.TabPgCriteria)
        Me.TabCategoryWiseSalesReport.Controls.Add(Me.TabPgResult)
        Me.TabCategoryWiseSalesReport.Location = New System.Drawing.Point(4, 24)
        Me.TabCategoryWiseSalesReport.Margin = New System.Windows.Forms.Padding(0)
        Me.TabCategoryWiseSalesReport.Name = "TabCategoryWiseSalesReport"
        Me.TabCategoryWiseSalesReport.Padding = New System.Drawing.Point(0, 0)
        Me.TabCategoryWiseSalesReport.SelectedIndex = 0
        Me.TabCategoryWiseSalesReport.Size = New System.Drawing.Size(1028, 529)
        Me.TabCategoryWiseSalesReport.TabIndex = 17
        '
        'TabPgCriteria
        '
        Me.TabPgCriteria.Controls.Add(Me.GroupBox27)
        Me.TabPgCriteria.Controls.Add(Me.Button3)
        Me.TabPgCriteria.Controls.Add(Me.GroupBox28)
        Me.TabPgCriteria.Controls.Add(Me.GroupBox29)
        Me.TabPgCriteria.Controls.Add(Me.GroupBox30)
        Me.TabPgCriteria.Controls.Add(Me.GroupBox31)
        Me.TabPgCriteria.Controls.Add(Me.GroupBox35)
        Me.TabPgCriteria.Location = New System.Drawing.Point(4, 22)
        Me.TabPgCriteria.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgCriteria.Name = "TabPgCriteria"
        Me.TabPgCriteria.Size = New System.Drawing.Size(1020, 503)
        Me.TabPgCriteria.TabIndex = 0
        Me.TabPgCriteria.Text = "Criteria"
        Me.TabPgCriteria.UseVisualStyleBackColor = True
        '
        'GroupBox27
        '
        Me.GroupBox27.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox27.Controls.Add(Me.UiListControl5)
        Me.GroupBox27.Location = New System.Drawing.Point(777, 228)
        Me.GroupBox27.Name = "GroupBox27"
        Me.GroupBox27.Size = New System.Drawing.Size(237, 227)
        Me.GroupBox27.TabIndex = 2
        Me.GroupBox27.TabStop = False
        '
        'UiListControl5
        '
        Me.UiListControl5.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.UiListControl5.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.UiListControl5.BackColor = System.Drawing.Color.Transparent
        Me.UiListControl5.disableWhenChecked = False
        Me.UiListControl5.HeadingLabelName = Nothing
        Me.UiListControl5.HeadingText = "Sales Person Info"
        Me.UiListControl5.Location = New System.Drawing.Point(5, 9)
        Me.UiListControl5.Name = "UiListControl5"
        Me.UiListControl5.ShopOwnerID = Nothing
        Me.UiListControl5.ShowAddNewButton = False
        Me.UiListControl5.ShowInverse = True
        Me.UiListControl5.ShowMagnifierButton = False
        Me.UiListControl5.ShowNoCheck = False
        Me.UiListControl5.ShowResetAllButton = False
        Me.UiListControl5.ShowSelectall = True
        Me.UiListControl5.Size = New System.Drawing.Size(225, 212)
        Me.UiListControl5.TabIndex = 1
        Me.UiListControl5.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ProductSearchHelp
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(776, 461)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(233, 39)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "Generate Report >>>>>>"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'GroupBox28
        '
        Me.GroupBox28.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox28.Controls.Add(Me.RadioButton11)
        Me.GroupBox28.Controls.Add(Me.RadioButton12)
        Me.GroupBox28.Location = New System.Drawing.Point(413, 462)
        Me.GroupBox28.Name = "GroupBox28"
        Me.GroupBox28.Size = New System.Drawing.Size(357, 38)
        Me.GroupBox28.TabIndex = 4
        Me.GroupBox28.TabStop = False
        Me.GroupBox28.Text = "View Option"
        '
        'RadioButton11
        '
        Me.RadioButton11.Location = New System.Drawing.Point(205, 11)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.Size = New System.Drawing.Size(128, 24)
        Me.RadioButton11.TabIndex = 1
        Me.RadioButton11.Text = "Summary Report"
        Me.RadioButton11.UseVisualStyleBackColor = True
        '
        'RadioButton12
        '
        Me.RadioButton12.Checked = True
        Me.RadioButton12.Location = New System.Drawing.Point(26, 15)
        Me.RadioButton12.Name = "RadioButton12"
        Me.RadioButton12.Size = New System.Drawing.Size(136, 18)
        Me.RadioButton12.TabIndex = 0
        Me.RadioButton12.TabStop = True
        Me.RadioButton12.Text = "Detail Report"
        Me.RadioButton12.UseVisualStyleBackColor = True
        '
        'GroupBox29
        '
        Me.GroupBox29.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox29.Controls.Add(Me.RadioButton13)
        Me.GroupBox29.Controls.Add(Me.RadioButton14)
        Me.GroupBox29.Controls.Add(Me.RadioButton15)
        Me.GroupBox29.Location = New System.Drawing.Point(5, 462)
        Me.GroupBox29.Name = "GroupBox29"
        Me.GroupBox29.Size = New System.Drawing.Size(404, 38)
        Me.GroupBox29.TabIndex = 3
        Me.GroupBox29.TabStop = False
        '
        'RadioButton13
        '
        Me.RadioButton13.Checked = True
        Me.RadioButton13.Location = New System.Drawing.Point(6, 11)
        Me.RadioButton13.Name = "RadioButton13"
        Me.RadioButton13.Size = New System.Drawing.Size(118, 24)
        Me.RadioButton13.TabIndex = 0
        Me.RadioButton13.TabStop = True
        Me.RadioButton13.Text = "Sales &&  Return"
        Me.RadioButton13.UseVisualStyleBackColor = True
        '
        'RadioButton14
        '
        Me.RadioButton14.Location = New System.Drawing.Point(281, 11)
        Me.RadioButton14.Name = "RadioButton14"
        Me.RadioButton14.Size = New System.Drawing.Size(112, 24)
        Me.RadioButton14.TabIndex = 2
        Me.RadioButton14.Text = "Returns Only"
        Me.RadioButton14.UseVisualStyleBackColor = True
        '
        'RadioButton15
        '
        Me.RadioButton15.Location = New System.Drawing.Point(147, 11)
        Me.RadioButton15.Name = "RadioButton15"
        Me.RadioButton15.Size = New System.Drawing.Size(112, 24)
        Me.RadioButton15.TabIndex = 1
        Me.RadioButton15.Text = "Sales Only"
        Me.RadioButton15.UseVisualStyleBackColor = True
        '
        'GroupBox30
        '
        Me.GroupBox30.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox30.Controls.Add(Me.UiListControl6)
        Me.GroupBox30.Location = New System.Drawing.Point(776, 6)
        Me.GroupBox30.Name = "GroupBox30"
        Me.GroupBox30.Size = New System.Drawing.Size(237, 216)
        Me.GroupBox30.TabIndex = 1
        Me.GroupBox30.TabStop = False
        '
        'UiListControl6
        '
        Me.UiListControl6.AddWhichConfiguration = CType(9999, Utility.Utility.EnumProjectForms)
        Me.UiListControl6.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.UiListControl6.BackColor = System.Drawing.Color.Transparent
        Me.UiListControl6.disableWhenChecked = False
        Me.UiListControl6.HeadingLabelName = Nothing
        Me.UiListControl6.HeadingText = "Shop Info"
        Me.UiListControl6.Location = New System.Drawing.Point(6, 8)
        Me.UiListControl6.Name = "UiListControl6"
        Me.UiListControl6.ShopOwnerID = Nothing
        Me.UiListControl6.ShowAddNewButton = False
        Me.UiListControl6.ShowInverse = True
        Me.UiListControl6.ShowMagnifierButton = True
        Me.UiListControl6.ShowNoCheck = False
        Me.UiListControl6.ShowResetAllButton = True
        Me.UiListControl6.ShowSelectall = True
        Me.UiListControl6.Size = New System.Drawing.Size(225, 201)
        Me.UiListControl6.TabIndex = 0
        Me.UiListControl6.WhichHelp = Zenbevel.uiListControl.enumWhichHelpForm._ShopSearchHelp
        '
        'GroupBox31
        '
        Me.GroupBox31.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox31.Controls.Add(Me.GroupBox32)
        Me.GroupBox31.Controls.Add(Me.GroupBox33)
        Me.GroupBox31.Controls.Add(Me.GroupBox34)
        Me.GroupBox31.Location = New System.Drawing.Point(5, 6)
        Me.GroupBox31.Name = "GroupBox31"
        Me.GroupBox31.Size = New System.Drawing.Size(765, 64)
        Me.GroupBox31.TabIndex = 0
        Me.GroupBox31.TabStop = False
        '
        'GroupBox32
        '
        Me.GroupBox32.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox32.Controls.Add(Me.CheckBox3)
        Me.GroupBox32.Location = New System.Drawing.Point(528, 13)
        Me.GroupBox32.Name = "GroupBox32"
        Me.GroupBox32.Size = New System.Drawing.Size(92, 39)
        Me.GroupBox32.TabIndex = 5
        Me.GroupBox32.TabStop = False
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(5, 16)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(81, 17)
        Me.CheckBox3.TabIndex = 0
        Me.CheckBox3.Text = "Rnd Dis"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'GroupBox33
        '
        Me.GroupBox33.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox33.Controls.Add(Me.UiCtrlCustomerCode3)
        Me.GroupBox33.Location = New System.Drawing.Point(263, 9)
        Me.GroupBox33.Name = "GroupBox33"
        Me.GroupBox33.Size = New System.Drawing.Size(259, 43)
        Me.GroupBox33.TabIndex = 2
        Me.GroupBox33.TabStop = False
        Me.GroupBox33.Text = "Customer No"
        '
        'UiCtrlCustomerCode3
        '
        Me.UiCtrlCustomerCode3.CustomerCreditLimit = CType(0, Long)
        Me.UiCtrlCustomerCode3.CustomerID = 0
        Me.UiCtrlCustomerCode3.CustomerName = Nothing
        Me.UiCtrlCustomerCode3.CustomerTypeID = 0
        Me.UiCtrlCustomerCode3.DiscountPercentage = 0
        Me.UiCtrlCustomerCode3.EnableSecurity = False
        Me.UiCtrlCustomerCode3.FilterByShopID = 0
        Me.UiCtrlCustomerCode3.HaveEndDate = False
        Me.UiCtrlCustomerCode3.HelpKeyPressed = False
        Me.UiCtrlCustomerCode3.isCreditAllow = False
        Me.UiCtrlCustomerCode3.IsShopUser = False
        Me.UiCtrlCustomerCode3.Location = New System.Drawing.Point(7, 17)
        Me.UiCtrlCustomerCode3.MobilePhone = Nothing
        Me.UiCtrlCustomerCode3.Name = "UiCtrlCustomerCode3"
        Me.UiCtrlCustomerCode3.ScanningMode = Zenbevel.uiCtrlCustomerCode.CardsFromat.OldCards
        Me.UiCtrlCustomerCode3.SelectedCustomerShopID = 0
        Me.UiCtrlCustomerCode3.ShowAddCustomer = False
        Me.UiCtrlCustomerCode3.ShowOnlyCreditCustomers = False
        Me.UiCtrlCustomerCode3.Size = New System.Drawing.Size(246, 20)
        Me.UiCtrlCustomerCode3.TabIndex = 0
        Me.UiCtrlCustomerCode3.Tag = Nothing
        '
        'GroupBox34
        '
        Me.GroupBox34.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox34.Controls.Add(Me.DateTimePicker5)
        Me.GroupBox34.Controls.Add(Me.Label5)
        Me.GroupBox34.Controls.Add(Me.DateTimePicker6)
        Me.GroupBox34.Location = New System.Drawing.Point(9, 9)
        Me.GroupBox34.Name = "GroupBox34"
        Me.GroupBox34.Size = New System.Drawing.Size(248, 43)
        Me.GroupBox34.TabIndex = 0
        Me.GroupBox34.TabStop = False
        Me.GroupBox34.Text = "Date Range"
        '
        'DateTimePicker5
        '
        Me.DateTimePicker5.CustomFormat = "dd/MMM/yyyy"
        Me.DateTimePicker5.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker5.Location = New System.Drawing.Point(124, 17)
        Me.DateTimePicker5.Name = "DateTimePicker5"
        Me.DateTimePicker5.Size = New System.Drawing.Size(118, 20)
        Me.DateTimePicker5.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(105, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "_"
        '
        'DateTimePicker6
        '
        Me.DateTimePicker6.CustomFormat = "dd/MMM/yyyy"
        Me.DateTimePicker6.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker6.Location = New System.Drawing.Point(6, 17)
        Me.DateTimePicker6.Name = "DateTimePicker6"
        Me.DateTimePicker6.Size = New System.Drawing.Size(96, 20)
        Me.DateTimePicker6.TabIndex = 0
        '
        'GroupBox35
        '
        Me.GroupBox35.Controls.Add(Me.UiCtrlReportCriteria3)
        Me.GroupBox35.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox35.Location = New System.Drawing.Point(5, 76)
        Me.GroupBox35.Name = "GroupBox35"
        Me.GroupBox35.Size = New System.Drawing.Size(767, 380)
        Me.GroupBox35.TabIndex = 2
        Me.GroupBox35.TabStop = False
        '
        'UiCtrlReportCriteria3
        '
        Me.UiCtrlReportCriteria3.BackColor = System.Drawing.Color.Transparent
        Me.UiCtrlReportCriteria3.Location = New System.Drawing.Point(6, 19)
        Me.UiCtrlReportCriteria3.Name = "UiCtrlReportCriteria3"
        Me.UiCtrlReportCriteria3.Size = New System.Drawing.Size(752, 355)
        Me.UiCtrlReportCriteria3.TabIndex = 0
        Me.UiCtrlReportCriteria3.WhereString = " AND tblDefProductPrice.end_date Is Null" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'TabPgResult
        '
        Me.TabPgResult.Controls.Add(Me.GroupBox36)
        Me.TabPgResult.Location = New System.Drawing.Point(4, 22)
        Me.TabPgResult.Name = "TabPgResult"
        Me.TabPgResult.Size = New System.Drawing.Size(1020, 503)
        Me.TabPgResult.TabIndex = 1
        Me.TabPgResult.Text = "Result"
        Me.TabPgResult.UseVisualStyleBackColor = True
        '
        'GroupBox36
        '
        Me.GroupBox36.Controls.Add(Me.grdAllRecords)
        Me.GroupBox36.Controls.Add(Me.GroupBox37)
        Me.GroupBox36.Controls.Add(Me.chkProductDetail)
        Me.GroupBox36.Controls.Add(Me.UiCtrlGridBar1)
        Me.GroupBox36.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox36.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox36.Name = "GroupBox36"
        Me.GroupBox36.Size = New System.Drawing.Size(1011, 529)
        Me.GroupBox36.TabIndex = 0
        Me.GroupBox36.TabStop = False
        '
        'grdAllRecords
        '
        Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.grdAllRecords.DesignTimeLayout = GridEXLayout1
        Me.grdAllRecords.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdAllRecords.EmptyRows = True
        Me.grdAllRecords.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAllRecords.GroupByBoxVisible = False
        Me.grdAllRecords.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdAllRecords.Location = New System.Drawing.Point(6, 53)
        Me.grdAllRecords.Name = "grdAllRecords"
        Me.grdAllRecords.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdAllRecords.Size = New System.Drawing.Size(999, 447)
        Me.grdAllRecords.TabIndex = 3
        Me.grdAllRecords.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'GroupBox37
        '
        Me.GroupBox37.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox37.Controls.Add(Me.chkCustomerDiscount)
        Me.GroupBox37.Controls.Add(Me.chkDiscount)
        Me.GroupBox37.Controls.Add(Me.chkAdjDiscount)
        Me.GroupBox37.Controls.Add(Me.chkMktDiscount)
        Me.GroupBox37.Location = New System.Drawing.Point(6, 13)
        Me.GroupBox37.Name = "GroupBox37"
        Me.GroupBox37.Size = New System.Drawing.Size(379, 34)
        Me.GroupBox37.TabIndex = 0
        Me.GroupBox37.TabStop = False
        Me.GroupBox37.Text = "Options To View"
        '
        'chkCustomerDiscount
        '
        Me.chkCustomerDiscount.Location = New System.Drawing.Point(286, 15)
        Me.chkCustomerDiscount.Name = "chkCustomerDiscount"
        Me.chkCustomerDiscount.Size = New System.Drawing.Size(87, 18)
        Me.chkCustomerDiscount.TabIndex = 3
        Me.chkCustomerDiscount.Text = "Cust Dis"
        Me.chkCustomerDiscount.UseVisualStyleBackColor = True
        '
        'chkDiscount
        '
        Me.chkDiscount.Location = New System.Drawing.Point(210, 15)
        Me.chkDiscount.Name = "chkDiscount"
        Me.chkDiscount.Size = New System.Drawing.Size(67, 18)
        Me.chkDiscount.TabIndex = 2
        Me.chkDiscount.Text = "Dis"
        Me.chkDiscount.UseVisualStyleBackColor = True
        '
        'chkAdjDiscount
        '
        Me.chkAdjDiscount.Location = New System.Drawing.Point(114, 15)
        Me.chkAdjDiscount.Name = "chkAdjDiscount"
        Me.chkAdjDiscount.Size = New System.Drawing.Size(86, 18)
        Me.chkAdjDiscount.TabIndex = 1
        Me.chkAdjDiscount.Text = "Adj Dis"
        Me.chkAdjDiscount.UseVisualStyleBackColor = True
        '
        'chkMktDiscount
        '
        Me.chkMktDiscount.Location = New System.Drawing.Point(6, 15)
        Me.chkMktDiscount.Name = "chkMktDiscount"
        Me.chkMktDiscount.Size = New System.Drawing.Size(101, 17)
        Me.chkMktDiscount.TabIndex = 0
        Me.chkMktDiscount.Text = "Mkt Dis"
        Me.chkMktDiscount.UseVisualStyleBackColor = True
        '
        'chkProductDetail
        '
        Me.chkProductDetail.Location = New System.Drawing.Point(877, 28)
        Me.chkProductDetail.Name = "chkProductDetail"
        Me.chkProductDetail.Size = New System.Drawing.Size(119, 18)
        Me.chkProductDetail.TabIndex = 2
        Me.chkProductDetail.Text = "Product Detail"
        Me.chkProductDetail.UseVisualStyleBackColor = True
        '
        'UiCtrlGridBar1
        '
        Me.UiCtrlGridBar1.Location = New System.Drawing.Point(391, 19)
        Me.UiCtrlGridBar1.MyGrid = Me.grdAllRecords
        Me.UiCtrlGridBar1.Name = "UiCtrlGridBar1"
        Me.UiCtrlGridBar1.Size = New System.Drawing.Size(480, 28)
        Me.UiCtrlGridBar1.TabIndex = 1
        Me.UiCtrlGridBar1.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.Controls.Add(Me.TabCategoryWiseSalesReport)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Form1"
        Me.Text = "Sales Man Commission"
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.grpShopInfo.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox20.ResumeLayout(False)
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox22.ResumeLayout(False)
        Me.GroupBox23.ResumeLayout(False)
        Me.GroupBox24.ResumeLayout(False)
        Me.GroupBox25.ResumeLayout(False)
        Me.GroupBox25.PerformLayout()
        Me.GroupBox26.ResumeLayout(False)
        Me.TabCategoryWiseSalesReport.ResumeLayout(False)
        Me.TabPgCriteria.ResumeLayout(False)
        Me.GroupBox27.ResumeLayout(False)
        Me.GroupBox28.ResumeLayout(False)
        Me.GroupBox29.ResumeLayout(False)
        Me.GroupBox30.ResumeLayout(False)
        Me.GroupBox31.ResumeLayout(False)
        Me.GroupBox32.ResumeLayout(False)
        Me.GroupBox33.ResumeLayout(False)
        Me.GroupBox34.ResumeLayout(False)
        Me.GroupBox34.PerformLayout()
        Me.GroupBox35.ResumeLayout(False)
        Me.TabPgResult.ResumeLayout(False)
        Me.GroupBox36.ResumeLayout(False)
        CType(Me.grdAllRecords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox37.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents lstSalePersonInfo As Zenbevel.uiListControl
    Friend WithEvents btnGenerateReport As System.Windows.Forms.Button
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents optSummaryReport As System.Windows.Forms.RadioButton
    Friend WithEvents optDetailReport As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents optSalesReturn As System.Windows.Forms.RadioButton
    Friend WithEvents optReturn As System.Windows.Forms.RadioButton
    Friend WithEvents optSales As System.Windows.Forms.RadioButton
    Friend WithEvents grpShopInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lstShopInfo As Zenbevel.uiListControl
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents chkRountDiscount As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCustomerCode As Zenbevel.uiCtrlCustomerCode
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents dtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ctrlProductSelection As Zenbevel.uiCtrlReportCriteria
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents UiListControl1 As Zenbevel.uiListControl
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents UiListControl2 As Zenbevel.uiListControl
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents UiCtrlCustomerCode1 As Zenbevel.uiCtrlCustomerCode
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents UiCtrlReportCriteria1 As Zenbevel.uiCtrlReportCriteria
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents UiListControl3 As Zenbevel.uiListControl
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox20 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox21 As System.Windows.Forms.GroupBox
    Friend WithEvents UiListControl4 As Zenbevel.uiListControl
    Friend WithEvents GroupBox22 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox23 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox24 As System.Windows.Forms.GroupBox
    Friend WithEvents UiCtrlCustomerCode2 As Zenbevel.uiCtrlCustomerCode
    Friend WithEvents GroupBox25 As System.Windows.Forms.GroupBox
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox26 As System.Windows.Forms.GroupBox
    Friend WithEvents UiCtrlReportCriteria2 As Zenbevel.uiCtrlReportCriteria
    Friend WithEvents TabCategoryWiseSalesReport As System.Windows.Forms.TabControl
    Friend WithEvents TabPgCriteria As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox27 As System.Windows.Forms.GroupBox
    Friend WithEvents UiListControl5 As Zenbevel.uiListControl
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GroupBox28 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton11 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton12 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox29 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton13 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton14 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton15 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox30 As System.Windows.Forms.GroupBox
    Friend WithEvents UiListControl6 As Zenbevel.uiListControl
    Friend WithEvents GroupBox31 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox32 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox33 As System.Windows.Forms.GroupBox
    Friend WithEvents UiCtrlCustomerCode3 As Zenbevel.uiCtrlCustomerCode
    Friend WithEvents GroupBox34 As System.Windows.Forms.GroupBox
    Friend WithEvents DateTimePicker5 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker6 As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox35 As System.Windows.Forms.GroupBox
    Friend WithEvents UiCtrlReportCriteria3 As Zenbevel.uiCtrlReportCriteria
    Friend WithEvents TabPgResult As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox36 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents GroupBox37 As System.Windows.Forms.GroupBox
    Friend WithEvents chkCustomerDiscount As System.Windows.Forms.CheckBox
    Friend WithEvents chkDiscount As System.Windows.Forms.CheckBox
    Friend WithEvents chkAdjDiscount As System.Windows.Forms.CheckBox
    Friend WithEvents chkMktDiscount As System.Windows.Forms.CheckBox
    Friend WithEvents chkProductDetail As System.Windows.Forms.CheckBox
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
End Class
