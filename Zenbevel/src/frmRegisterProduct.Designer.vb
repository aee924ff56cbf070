<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegisterProduct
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
        Me.lblInformation = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblEdition = New System.Windows.Forms.Label()
        Me.txtEdition = New System.Windows.Forms.TextBox()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.txtVersion = New System.Windows.Forms.TextBox()
        Me.lblServerName = New System.Windows.Forms.Label()
        Me.txtServerName = New System.Windows.Forms.TextBox()
        Me.lblComputerName = New System.Windows.Forms.Label()
        Me.txtComputerName = New System.Windows.Forms.TextBox()
        Me.lblMACAddress = New System.Windows.Forms.Label()
        Me.txtMACAddress = New System.Windows.Forms.TextBox()
        Me.lblMotherboardID = New System.Windows.Forms.Label()
        Me.txtMotherboardID = New System.Windows.Forms.TextBox()
        Me.lblLicenseKey = New System.Windows.Forms.Label()
        Me.txtLicenseKey = New System.Windows.Forms.TextBox()
        Me.btnRegister = New System.Windows.Forms.Button()
        Me.btnTrial = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblInformation
        '
        Me.lblInformation.Location = New System.Drawing.Point(12, 12)
        Me.lblInformation.Name = "lblInformation"
        Me.lblInformation.Size = New System.Drawing.Size(432, 60)
        Me.lblInformation.TabIndex = 0
        Me.lblInformation.Text = "Zenbevel is not registered for this computer and runs as a trial version. Give the deta" & _
            "ils below to your vendor to obtain a licence key, then enter the key and press Register."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblEdition)
        Me.GroupBox1.Controls.Add(Me.txtEdition)
        Me.GroupBox1.Controls.Add(Me.lblVersion)
        Me.GroupBox1.Controls.Add(Me.txtVersion)
        Me.GroupBox1.Controls.Add(Me.lblServerName)
        Me.GroupBox1.Controls.Add(Me.txtServerName)
        Me.GroupBox1.Controls.Add(Me.lblComputerName)
        Me.GroupBox1.Controls.Add(Me.txtComputerName)
        Me.GroupBox1.Controls.Add(Me.lblMACAddress)
        Me.GroupBox1.Controls.Add(Me.txtMACAddress)
        Me.GroupBox1.Controls.Add(Me.lblMotherboardID)
        Me.GroupBox1.Controls.Add(Me.txtMotherboardID)
        Me.GroupBox1.Controls.Add(Me.lblLicenseKey)
        Me.GroupBox1.Controls.Add(Me.txtLicenseKey)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 80)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(432, 230)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Registration"
        '
        'lblEdition
        '
        Me.lblEdition.AutoSize = True
        Me.lblEdition.Location = New System.Drawing.Point(12, 23)
        Me.lblEdition.Name = "lblEdition"
        Me.lblEdition.Size = New System.Drawing.Size(100, 13)
        Me.lblEdition.TabIndex = 0
        Me.lblEdition.Text = "Edition:"
        '
        'txtEdition
        '
        Me.txtEdition.Location = New System.Drawing.Point(120, 20)
        Me.txtEdition.Name = "txtEdition"
        Me.txtEdition.ReadOnly = True
        Me.txtEdition.Size = New System.Drawing.Size(300, 20)
        Me.txtEdition.TabIndex = 1
        Me.txtEdition.TabStop = False
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(12, 51)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(100, 13)
        Me.lblVersion.TabIndex = 0
        Me.lblVersion.Text = "Version:"
        '
        'txtVersion
        '
        Me.txtVersion.Location = New System.Drawing.Point(120, 48)
        Me.txtVersion.Name = "txtVersion"
        Me.txtVersion.ReadOnly = True
        Me.txtVersion.Size = New System.Drawing.Size(300, 20)
        Me.txtVersion.TabIndex = 1
        Me.txtVersion.TabStop = False
        '
        'lblServerName
        '
        Me.lblServerName.AutoSize = True
        Me.lblServerName.Location = New System.Drawing.Point(12, 79)
        Me.lblServerName.Name = "lblServerName"
        Me.lblServerName.Size = New System.Drawing.Size(100, 13)
        Me.lblServerName.TabIndex = 0
        Me.lblServerName.Text = "Database Server:"
        '
        'txtServerName
        '
        Me.txtServerName.Location = New System.Drawing.Point(120, 76)
        Me.txtServerName.Name = "txtServerName"
        Me.txtServerName.ReadOnly = True
        Me.txtServerName.Size = New System.Drawing.Size(300, 20)
        Me.txtServerName.TabIndex = 1
        Me.txtServerName.TabStop = False
        '
        'lblComputerName
        '
        Me.lblComputerName.AutoSize = True
        Me.lblComputerName.Location = New System.Drawing.Point(12, 107)
        Me.lblComputerName.Name = "lblComputerName"
        Me.lblComputerName.Size = New System.Drawing.Size(100, 13)
        Me.lblComputerName.TabIndex = 0
        Me.lblComputerName.Text = "Computer Name:"
        '
        'txtComputerName
        '
        Me.txtComputerName.Location = New System.Drawing.Point(120, 104)
        Me.txtComputerName.Name = "txtComputerName"
        Me.txtComputerName.ReadOnly = True
        Me.txtComputerName.Size = New System.Drawing.Size(300, 20)
        Me.txtComputerName.TabIndex = 1
        Me.txtComputerName.TabStop = False
        '
        'lblMACAddress
        '
        Me.lblMACAddress.AutoSize = True
        Me.lblMACAddress.Location = New System.Drawing.Point(12, 135)
        Me.lblMACAddress.Name = "lblMACAddress"
        Me.lblMACAddress.Size = New System.Drawing.Size(100, 13)
        Me.lblMACAddress.TabIndex = 0
        Me.lblMACAddress.Text = "MAC Address:"
        '
        'txtMACAddress
        '
        Me.txtMACAddress.Location = New System.Drawing.Point(120, 132)
        Me.txtMACAddress.Name = "txtMACAddress"
        Me.txtMACAddress.ReadOnly = True
        Me.txtMACAddress.Size = New System.Drawing.Size(300, 20)
        Me.txtMACAddress.TabIndex = 1
        Me.txtMACAddress.TabStop = False
        '
        'lblMotherboardID
        '
        Me.lblMotherboardID.AutoSize = True
        Me.lblMotherboardID.Location = New System.Drawing.Point(12, 163)
        Me.lblMotherboardID.Name = "lblMotherboardID"
        Me.lblMotherboardID.Size = New System.Drawing.Size(100, 13)
        Me.lblMotherboardID.TabIndex = 0
        Me.lblMotherboardID.Text = "Motherboard ID:"
        '
        'txtMotherboardID
        '
        Me.txtMotherboardID.Location = New System.Drawing.Point(120, 160)
        Me.txtMotherboardID.Name = "txtMotherboardID"
        Me.txtMotherboardID.ReadOnly = True
        Me.txtMotherboardID.Size = New System.Drawing.Size(300, 20)
        Me.txtMotherboardID.TabIndex = 1
        Me.txtMotherboardID.TabStop = False
        '
        'lblLicenseKey
        '
        Me.lblLicenseKey.AutoSize = True
        Me.lblLicenseKey.Location = New System.Drawing.Point(12, 201)
        Me.lblLicenseKey.Name = "lblLicenseKey"
        Me.lblLicenseKey.Size = New System.Drawing.Size(100, 13)
        Me.lblLicenseKey.TabIndex = 0
        Me.lblLicenseKey.Text = "Licence Key:"
        '
        'txtLicenseKey
        '
        Me.txtLicenseKey.Location = New System.Drawing.Point(120, 198)
        Me.txtLicenseKey.Name = "txtLicenseKey"
        Me.txtLicenseKey.Size = New System.Drawing.Size(300, 20)
        Me.txtLicenseKey.TabIndex = 1
        '
        'btnRegister
        '
        Me.btnRegister.Location = New System.Drawing.Point(288, 318)
        Me.btnRegister.Name = "btnRegister"
        Me.btnRegister.Size = New System.Drawing.Size(75, 23)
        Me.btnRegister.TabIndex = 2
        Me.btnRegister.Text = "&Register"
        Me.btnRegister.UseVisualStyleBackColor = True
        '
        'btnTrial
        '
        Me.btnTrial.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnTrial.Location = New System.Drawing.Point(369, 318)
        Me.btnTrial.Name = "btnTrial"
        Me.btnTrial.Size = New System.Drawing.Size(75, 23)
        Me.btnTrial.TabIndex = 3
        Me.btnTrial.Text = "&Trial"
        Me.btnTrial.UseVisualStyleBackColor = True
        '
        'frmRegisterProduct
        '
        Me.AcceptButton = Me.btnRegister
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnTrial
        Me.ClientSize = New System.Drawing.Size(456, 353)
        Me.Controls.Add(Me.btnTrial)
        Me.Controls.Add(Me.btnRegister)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblInformation)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegisterProduct"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Register Zenbevel"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblInformation As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblEdition As System.Windows.Forms.Label
    Friend WithEvents txtEdition As System.Windows.Forms.TextBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents txtVersion As System.Windows.Forms.TextBox
    Friend WithEvents lblServerName As System.Windows.Forms.Label
    Friend WithEvents txtServerName As System.Windows.Forms.TextBox
    Friend WithEvents lblComputerName As System.Windows.Forms.Label
    Friend WithEvents txtComputerName As System.Windows.Forms.TextBox
    Friend WithEvents lblMACAddress As System.Windows.Forms.Label
    Friend WithEvents txtMACAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblMotherboardID As System.Windows.Forms.Label
    Friend WithEvents txtMotherboardID As System.Windows.Forms.TextBox
    Friend WithEvents lblLicenseKey As System.Windows.Forms.Label
    Friend WithEvents txtLicenseKey As System.Windows.Forms.TextBox
    Friend WithEvents btnRegister As System.Windows.Forms.Button
    Friend WithEvents btnTrial As System.Windows.Forms.Button
End Class
