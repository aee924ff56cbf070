<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHelpAddNewCustomer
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
        Me.grpCustomerBasicInfo = New System.Windows.Forms.GroupBox
        Me.cboCustomerGroup = New System.Windows.Forms.ComboBox
        Me.lblCustomerGrp = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblShopCode = New System.Windows.Forms.TextBox
        Me.txtCustomerName = New System.Windows.Forms.TextBox
        Me.dtpEndDate = New System.Windows.Forms.DateTimePicker
        Me.txtCustomerNo = New System.Windows.Forms.TextBox
        Me.lblEndDate = New System.Windows.Forms.Label
        Me.dtpStartDate = New System.Windows.Forms.DateTimePicker
        Me.lblExpiryDate = New System.Windows.Forms.Label
        Me.dtpExpiryDate = New System.Windows.Forms.DateTimePicker
        Me.lblStartDate = New System.Windows.Forms.Label
        Me.cboCustomerType = New System.Windows.Forms.ComboBox
        Me.lblCustomerType = New System.Windows.Forms.Label
        Me.lblCustomer = New System.Windows.Forms.Label
        Me.dtpAnniversary = New System.Windows.Forms.DateTimePicker
        Me.lblAnniversary = New System.Windows.Forms.Label
        Me.dtpDOB = New System.Windows.Forms.DateTimePicker
        Me.lblDOB = New System.Windows.Forms.Label
        Me.grpCustomerContact1 = New System.Windows.Forms.GroupBox
        Me.cboArea = New System.Windows.Forms.ComboBox
        Me.lblArea = New System.Windows.Forms.Label
        Me.lblAddress = New System.Windows.Forms.Label
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.cboCity = New System.Windows.Forms.ComboBox
        Me.lblCity = New System.Windows.Forms.Label
        Me.grpCustomerContact2 = New System.Windows.Forms.GroupBox
        Me.lblPhoneOffice = New System.Windows.Forms.Label
        Me.txtPhoneOffice = New System.Windows.Forms.TextBox
        Me.lblMobilePhone = New System.Windows.Forms.Label
        Me.txtMobilePhone = New System.Windows.Forms.TextBox
        Me.lblPhoneRes = New System.Windows.Forms.Label
        Me.txtPhoneRes = New System.Windows.Forms.TextBox
        Me.grpCustomerContact3 = New System.Windows.Forms.GroupBox
        Me.MskCustomerNIC = New System.Windows.Forms.MaskedTextBox
        Me.cboGender = New System.Windows.Forms.ComboBox
        Me.lblGender = New System.Windows.Forms.Label
        Me.lblCustomerNIC = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnNew = New System.Windows.Forms.Button
        Me.grpCustomerBasicInfo.SuspendLayout()
        Me.grpCustomerContact1.SuspendLayout()
        Me.grpCustomerContact2.SuspendLayout()
        Me.grpCustomerContact3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpCustomerBasicInfo
        '
        Me.grpCustomerBasicInfo.Controls.Add(Me.cboCustomerGroup)
        Me.grpCustomerBasicInfo.Controls.Add(Me.lblCustomerGrp)
        Me.grpCustomerBasicInfo.Controls.Add(Me.Label1)
        Me.grpCustomerBasicInfo.Controls.Add(Me.lblShopCode)
        Me.grpCustomerBasicInfo.Controls.Add(Me.txtCustomerName)
        Me.grpCustomerBasicInfo.Controls.Add(Me.dtpEndDate)
        Me.grpCustomerBasicInfo.Controls.Add(Me.txtCustomerNo)
        Me.grpCustomerBasicInfo.Controls.Add(Me.lblEndDate)
        Me.grpCustomerBasicInfo.Controls.Add(Me.dtpStartDate)
        Me.grpCustomerBasicInfo.Controls.Add(Me.lblExpiryDate)
        Me.grpCustomerBasicInfo.Controls.Add(Me.dtpExpiryDate)
        Me.grpCustomerBasicInfo.Controls.Add(Me.lblStartDate)
        Me.grpCustomerBasicInfo.Controls.Add(Me.cboCustomerType)
        Me.grpCustomerBasicInfo.Controls.Add(Me.lblCustomerType)
        Me.grpCustomerBasicInfo.Controls.Add(Me.lblCustomer)
        Me.grpCustomerBasicInfo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpCustomerBasicInfo.Location = New System.Drawing.Point(12, 4)
        Me.grpCustomerBasicInfo.Name = "grpCustomerBasicInfo"
        Me.grpCustomerBasicInfo.Size = New System.Drawing.Size(493, 119)
        Me.grpCustomerBasicInfo.TabIndex = 1
        Me.grpCustomerBasicInfo.TabStop = False
        '
        'cboCustomerGroup
        '
        Me.cboCustomerGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCustomerGroup.FormattingEnabled = True
        Me.cboCustomerGroup.Location = New System.Drawing.Point(80, 91)
        Me.cboCustomerGroup.Name = "cboCustomerGroup"
        Me.cboCustomerGroup.Size = New System.Drawing.Size(127, 21)
        Me.cboCustomerGroup.TabIndex = 8
        Me.cboCustomerGroup.Tag = "IsRequired"
        '
        'lblCustomerGrp
        '
        Me.lblCustomerGrp.Location = New System.Drawing.Point(7, 94)
        Me.lblCustomerGrp.Name = "lblCustomerGrp"
        Me.lblCustomerGrp.Size = New System.Drawing.Size(67, 15)
        Me.lblCustomerGrp.TabIndex = 7
        Me.lblCustomerGrp.Text = "Group"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 15)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Name"
        '
        'lblShopCode
        '
        Me.lblShopCode.Location = New System.Drawing.Point(81, 15)
        Me.lblShopCode.MaxLength = 15
        Me.lblShopCode.Name = "lblShopCode"
        Me.lblShopCode.ReadOnly = True
        Me.lblShopCode.Size = New System.Drawing.Size(41, 20)
        Me.lblShopCode.TabIndex = 1
        Me.lblShopCode.TabStop = False
        Me.lblShopCode.Tag = "IsRequired"
        '
        'txtCustomerName
        '
        Me.txtCustomerName.Location = New System.Drawing.Point(80, 42)
        Me.txtCustomerName.MaxLength = 50
        Me.txtCustomerName.Name = "txtCustomerName"
        Me.txtCustomerName.Size = New System.Drawing.Size(127, 20)
        Me.txtCustomerName.TabIndex = 4
        Me.txtCustomerName.Tag = "IsRequired"
        '
        'dtpEndDate
        '
        Me.dtpEndDate.Checked = False
        Me.dtpEndDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpEndDate.Enabled = False
        Me.dtpEndDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEndDate.Location = New System.Drawing.Point(384, 66)
        Me.dtpEndDate.Name = "dtpEndDate"
        Me.dtpEndDate.ShowCheckBox = True
        Me.dtpEndDate.Size = New System.Drawing.Size(100, 20)
        Me.dtpEndDate.TabIndex = 14
        '
        'txtCustomerNo
        '
        Me.txtCustomerNo.Location = New System.Drawing.Point(128, 15)
        Me.txtCustomerNo.MaxLength = 15
        Me.txtCustomerNo.Name = "txtCustomerNo"
        Me.txtCustomerNo.ReadOnly = True
        Me.txtCustomerNo.Size = New System.Drawing.Size(79, 20)
        Me.txtCustomerNo.TabIndex = 2
        Me.txtCustomerNo.TabStop = False
        Me.txtCustomerNo.Tag = "IsRequired"
        '
        'lblEndDate
        '
        Me.lblEndDate.Location = New System.Drawing.Point(302, 69)
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.Size = New System.Drawing.Size(75, 15)
        Me.lblEndDate.TabIndex = 13
        Me.lblEndDate.Text = "End Date"
        '
        'dtpStartDate
        '
        Me.dtpStartDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpStartDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStartDate.Location = New System.Drawing.Point(386, 15)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.Size = New System.Drawing.Size(98, 20)
        Me.dtpStartDate.TabIndex = 10
        Me.dtpStartDate.TabStop = False
        '
        'lblExpiryDate
        '
        Me.lblExpiryDate.Location = New System.Drawing.Point(302, 42)
        Me.lblExpiryDate.Name = "lblExpiryDate"
        Me.lblExpiryDate.Size = New System.Drawing.Size(77, 17)
        Me.lblExpiryDate.TabIndex = 11
        Me.lblExpiryDate.Text = "Expiry Date"
        '
        'dtpExpiryDate
        '
        Me.dtpExpiryDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpExpiryDate.Enabled = False
        Me.dtpExpiryDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpExpiryDate.Location = New System.Drawing.Point(386, 40)
        Me.dtpExpiryDate.Name = "dtpExpiryDate"
        Me.dtpExpiryDate.Size = New System.Drawing.Size(98, 20)
        Me.dtpExpiryDate.TabIndex = 12
        Me.dtpExpiryDate.TabStop = False
        '
        'lblStartDate
        '
        Me.lblStartDate.Location = New System.Drawing.Point(302, 17)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(74, 17)
        Me.lblStartDate.TabIndex = 9
        Me.lblStartDate.Text = "Start Date"
        '
        'cboCustomerType
        '
        Me.cboCustomerType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCustomerType.FormattingEnabled = True
        Me.cboCustomerType.Location = New System.Drawing.Point(80, 64)
        Me.cboCustomerType.Name = "cboCustomerType"
        Me.cboCustomerType.Size = New System.Drawing.Size(127, 21)
        Me.cboCustomerType.TabIndex = 6
        Me.cboCustomerType.Tag = "IsRequired"
        '
        'lblCustomerType
        '
        Me.lblCustomerType.Location = New System.Drawing.Point(4, 67)
        Me.lblCustomerType.Name = "lblCustomerType"
        Me.lblCustomerType.Size = New System.Drawing.Size(92, 15)
        Me.lblCustomerType.TabIndex = 5
        Me.lblCustomerType.Text = "Type"
        '
        'lblCustomer
        '
        Me.lblCustomer.Location = New System.Drawing.Point(4, 18)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(53, 15)
        Me.lblCustomer.TabIndex = 0
        Me.lblCustomer.Text = "No."
        '
        'dtpAnniversary
        '
        Me.dtpAnniversary.Checked = False
        Me.dtpAnniversary.CustomFormat = "dd/MM/yyyy"
        Me.dtpAnniversary.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpAnniversary.Location = New System.Drawing.Point(384, 12)
        Me.dtpAnniversary.Name = "dtpAnniversary"
        Me.dtpAnniversary.ShowCheckBox = True
        Me.dtpAnniversary.Size = New System.Drawing.Size(101, 20)
        Me.dtpAnniversary.TabIndex = 5
        '
        'lblAnniversary
        '
        Me.lblAnniversary.Location = New System.Drawing.Point(303, 12)
        Me.lblAnniversary.Name = "lblAnniversary"
        Me.lblAnniversary.Size = New System.Drawing.Size(75, 15)
        Me.lblAnniversary.TabIndex = 4
        Me.lblAnniversary.Text = "Anniversary"
        '
        'dtpDOB
        '
        Me.dtpDOB.Checked = False
        Me.dtpDOB.CustomFormat = "dd/MM/yyyy"
        Me.dtpDOB.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDOB.Location = New System.Drawing.Point(81, 10)
        Me.dtpDOB.Name = "dtpDOB"
        Me.dtpDOB.ShowCheckBox = True
        Me.dtpDOB.Size = New System.Drawing.Size(99, 20)
        Me.dtpDOB.TabIndex = 1
        '
        'lblDOB
        '
        Me.lblDOB.Location = New System.Drawing.Point(5, 12)
        Me.lblDOB.Name = "lblDOB"
        Me.lblDOB.Size = New System.Drawing.Size(63, 17)
        Me.lblDOB.TabIndex = 0
        Me.lblDOB.Text = "DOB"
        '
        'grpCustomerContact1
        '
        Me.grpCustomerContact1.Controls.Add(Me.cboArea)
        Me.grpCustomerContact1.Controls.Add(Me.lblArea)
        Me.grpCustomerContact1.Controls.Add(Me.lblAddress)
        Me.grpCustomerContact1.Controls.Add(Me.txtAddress)
        Me.grpCustomerContact1.Controls.Add(Me.cboCity)
        Me.grpCustomerContact1.Controls.Add(Me.lblCity)
        Me.grpCustomerContact1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpCustomerContact1.Location = New System.Drawing.Point(12, 120)
        Me.grpCustomerContact1.Name = "grpCustomerContact1"
        Me.grpCustomerContact1.Size = New System.Drawing.Size(494, 72)
        Me.grpCustomerContact1.TabIndex = 2
        Me.grpCustomerContact1.TabStop = False
        '
        'cboArea
        '
        Me.cboArea.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboArea.FormattingEnabled = True
        Me.cboArea.Location = New System.Drawing.Point(384, 37)
        Me.cboArea.Name = "cboArea"
        Me.cboArea.Size = New System.Drawing.Size(100, 21)
        Me.cboArea.TabIndex = 5
        Me.cboArea.Tag = "IsRequired"
        '
        'lblArea
        '
        Me.lblArea.Location = New System.Drawing.Point(302, 41)
        Me.lblArea.Name = "lblArea"
        Me.lblArea.Size = New System.Drawing.Size(68, 15)
        Me.lblArea.TabIndex = 4
        Me.lblArea.Text = "Area"
        '
        'lblAddress
        '
        Me.lblAddress.Location = New System.Drawing.Point(4, 15)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(49, 21)
        Me.lblAddress.TabIndex = 0
        Me.lblAddress.Text = "Address"
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(80, 14)
        Me.txtAddress.MaxLength = 250
        Me.txtAddress.Multiline = True
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(163, 55)
        Me.txtAddress.TabIndex = 1
        Me.txtAddress.Tag = ""
        '
        'cboCity
        '
        Me.cboCity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCity.FormattingEnabled = True
        Me.cboCity.Location = New System.Drawing.Point(384, 14)
        Me.cboCity.Name = "cboCity"
        Me.cboCity.Size = New System.Drawing.Size(100, 21)
        Me.cboCity.TabIndex = 3
        Me.cboCity.Tag = "IsRequired"
        '
        'lblCity
        '
        Me.lblCity.Location = New System.Drawing.Point(302, 18)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(74, 15)
        Me.lblCity.TabIndex = 2
        Me.lblCity.Text = "City"
        '
        'grpCustomerContact2
        '
        Me.grpCustomerContact2.Controls.Add(Me.lblPhoneOffice)
        Me.grpCustomerContact2.Controls.Add(Me.txtPhoneOffice)
        Me.grpCustomerContact2.Controls.Add(Me.lblMobilePhone)
        Me.grpCustomerContact2.Controls.Add(Me.txtMobilePhone)
        Me.grpCustomerContact2.Controls.Add(Me.lblPhoneRes)
        Me.grpCustomerContact2.Controls.Add(Me.txtPhoneRes)
        Me.grpCustomerContact2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpCustomerContact2.Location = New System.Drawing.Point(12, 190)
        Me.grpCustomerContact2.Name = "grpCustomerContact2"
        Me.grpCustomerContact2.Size = New System.Drawing.Size(494, 38)
        Me.grpCustomerContact2.TabIndex = 3
        Me.grpCustomerContact2.TabStop = False
        '
        'lblPhoneOffice
        '
        Me.lblPhoneOffice.Location = New System.Drawing.Point(187, 16)
        Me.lblPhoneOffice.Name = "lblPhoneOffice"
        Me.lblPhoneOffice.Size = New System.Drawing.Size(40, 15)
        Me.lblPhoneOffice.TabIndex = 2
        Me.lblPhoneOffice.Text = "Office"
        '
        'txtPhoneOffice
        '
        Me.txtPhoneOffice.Location = New System.Drawing.Point(230, 13)
        Me.txtPhoneOffice.MaxLength = 25
        Me.txtPhoneOffice.Name = "txtPhoneOffice"
        Me.txtPhoneOffice.Size = New System.Drawing.Size(87, 20)
        Me.txtPhoneOffice.TabIndex = 3
        Me.txtPhoneOffice.Tag = ""
        '
        'lblMobilePhone
        '
        Me.lblMobilePhone.Location = New System.Drawing.Point(335, 16)
        Me.lblMobilePhone.Name = "lblMobilePhone"
        Me.lblMobilePhone.Size = New System.Drawing.Size(45, 15)
        Me.lblMobilePhone.TabIndex = 4
        Me.lblMobilePhone.Text = "Mobile"
        '
        'txtMobilePhone
        '
        Me.txtMobilePhone.Location = New System.Drawing.Point(386, 13)
        Me.txtMobilePhone.MaxLength = 25
        Me.txtMobilePhone.Name = "txtMobilePhone"
        Me.txtMobilePhone.Size = New System.Drawing.Size(98, 20)
        Me.txtMobilePhone.TabIndex = 5
        Me.txtMobilePhone.Tag = ""
        '
        'lblPhoneRes
        '
        Me.lblPhoneRes.Location = New System.Drawing.Point(4, 16)
        Me.lblPhoneRes.Name = "lblPhoneRes"
        Me.lblPhoneRes.Size = New System.Drawing.Size(54, 15)
        Me.lblPhoneRes.TabIndex = 0
        Me.lblPhoneRes.Text = "Residence"
        '
        'txtPhoneRes
        '
        Me.txtPhoneRes.Location = New System.Drawing.Point(80, 13)
        Me.txtPhoneRes.MaxLength = 25
        Me.txtPhoneRes.Name = "txtPhoneRes"
        Me.txtPhoneRes.Size = New System.Drawing.Size(87, 20)
        Me.txtPhoneRes.TabIndex = 1
        Me.txtPhoneRes.Tag = ""
        '
        'grpCustomerContact3
        '
        Me.grpCustomerContact3.Controls.Add(Me.MskCustomerNIC)
        Me.grpCustomerContact3.Controls.Add(Me.dtpAnniversary)
        Me.grpCustomerContact3.Controls.Add(Me.cboGender)
        Me.grpCustomerContact3.Controls.Add(Me.lblGender)
        Me.grpCustomerContact3.Controls.Add(Me.lblCustomerNIC)
        Me.grpCustomerContact3.Controls.Add(Me.lblAnniversary)
        Me.grpCustomerContact3.Controls.Add(Me.lblDOB)
        Me.grpCustomerContact3.Controls.Add(Me.dtpDOB)
        Me.grpCustomerContact3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpCustomerContact3.Location = New System.Drawing.Point(12, 226)
        Me.grpCustomerContact3.Name = "grpCustomerContact3"
        Me.grpCustomerContact3.Size = New System.Drawing.Size(494, 64)
        Me.grpCustomerContact3.TabIndex = 4
        Me.grpCustomerContact3.TabStop = False
        '
        'MskCustomerNIC
        '
        Me.MskCustomerNIC.Location = New System.Drawing.Point(82, 38)
        Me.MskCustomerNIC.Mask = "#####-#######-#"
        Me.MskCustomerNIC.Name = "MskCustomerNIC"
        Me.MskCustomerNIC.Size = New System.Drawing.Size(115, 20)
        Me.MskCustomerNIC.TabIndex = 3
        '
        'cboGender
        '
        Me.cboGender.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGender.FormattingEnabled = True
        Me.cboGender.Location = New System.Drawing.Point(384, 35)
        Me.cboGender.Name = "cboGender"
        Me.cboGender.Size = New System.Drawing.Size(101, 21)
        Me.cboGender.TabIndex = 7
        Me.cboGender.Tag = ""
        '
        'lblGender
        '
        Me.lblGender.Location = New System.Drawing.Point(308, 38)
        Me.lblGender.Name = "lblGender"
        Me.lblGender.Size = New System.Drawing.Size(63, 15)
        Me.lblGender.TabIndex = 6
        Me.lblGender.Text = "Gender"
        '
        'lblCustomerNIC
        '
        Me.lblCustomerNIC.Location = New System.Drawing.Point(5, 41)
        Me.lblCustomerNIC.Name = "lblCustomerNIC"
        Me.lblCustomerNIC.Size = New System.Drawing.Size(84, 15)
        Me.lblCustomerNIC.TabIndex = 2
        Me.lblCustomerNIC.Text = "Customer N.I.C"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.btnNew)
        Me.Panel1.Location = New System.Drawing.Point(11, 296)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(495, 51)
        Me.Panel1.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(111, 1)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(48, 48)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Tag = "HideText"
        Me.btnCancel.Text = " "
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Visible = False
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(57, 1)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 48)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Tag = "HideText"
        Me.btnSave.Text = " "
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(3, 1)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(48, 48)
        Me.btnNew.TabIndex = 0
        Me.btnNew.Tag = "HideText"
        Me.btnNew.Text = " "
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'frmHelpAddNewCustomer
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gray
        Me.ClientSize = New System.Drawing.Size(509, 348)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.grpCustomerBasicInfo)
        Me.Controls.Add(Me.grpCustomerContact1)
        Me.Controls.Add(Me.grpCustomerContact2)
        Me.Controls.Add(Me.grpCustomerContact3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHelpAddNewCustomer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add New Customer"
        Me.grpCustomerBasicInfo.ResumeLayout(False)
        Me.grpCustomerBasicInfo.PerformLayout()
        Me.grpCustomerContact1.ResumeLayout(False)
        Me.grpCustomerContact1.PerformLayout()
        Me.grpCustomerContact2.ResumeLayout(False)
        Me.grpCustomerContact2.PerformLayout()
        Me.grpCustomerContact3.ResumeLayout(False)
        Me.grpCustomerContact3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpCustomerBasicInfo As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblShopCode As System.Windows.Forms.TextBox
    Friend WithEvents dtpAnniversary As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtCustomerName As System.Windows.Forms.TextBox
    Friend WithEvents txtCustomerNo As System.Windows.Forms.TextBox
    Friend WithEvents lblAnniversary As System.Windows.Forms.Label
    Friend WithEvents dtpStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblExpiryDate As System.Windows.Forms.Label
    Friend WithEvents dtpDOB As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpExpiryDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents lblDOB As System.Windows.Forms.Label
    Friend WithEvents cboCustomerType As System.Windows.Forms.ComboBox
    Friend WithEvents lblCustomerType As System.Windows.Forms.Label
    Friend WithEvents lblCustomer As System.Windows.Forms.Label
    Friend WithEvents grpCustomerContact1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboArea As System.Windows.Forms.ComboBox
    Friend WithEvents lblArea As System.Windows.Forms.Label
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents cboCity As System.Windows.Forms.ComboBox
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents grpCustomerContact2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPhoneOffice As System.Windows.Forms.Label
    Friend WithEvents txtPhoneOffice As System.Windows.Forms.TextBox
    Friend WithEvents lblMobilePhone As System.Windows.Forms.Label
    Friend WithEvents txtMobilePhone As System.Windows.Forms.TextBox
    Friend WithEvents lblPhoneRes As System.Windows.Forms.Label
    Friend WithEvents txtPhoneRes As System.Windows.Forms.TextBox
    Friend WithEvents cboGender As System.Windows.Forms.ComboBox
    Friend WithEvents lblGender As System.Windows.Forms.Label
    Friend WithEvents dtpEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblEndDate As System.Windows.Forms.Label
    Friend WithEvents grpCustomerContact3 As System.Windows.Forms.GroupBox
    Friend WithEvents MskCustomerNIC As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblCustomerNIC As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents cboCustomerGroup As System.Windows.Forms.ComboBox
    Friend WithEvents lblCustomerGrp As System.Windows.Forms.Label
End Class
