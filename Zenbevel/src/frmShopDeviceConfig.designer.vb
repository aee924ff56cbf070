<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShopDeviceConfig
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
        Me.components = New System.ComponentModel.Container
        Me.TabShopDeviceConfig = New System.Windows.Forms.TabControl
        Me.TabPgShopDeviceConfig = New System.Windows.Forms.TabPage
        Me.cboPOS = New System.Windows.Forms.ComboBox
        Me.lblPOS = New System.Windows.Forms.Label
        Me.grpBoxCashDrawer = New System.Windows.Forms.GroupBox
        Me.chkDrawerOPOSSupported = New System.Windows.Forms.CheckBox
        Me.chkEnableCashDrawer = New System.Windows.Forms.CheckBox
        Me.lblDrawerOPOSSupported = New System.Windows.Forms.Label
        Me.cboCashDrawerPorts = New System.Windows.Forms.ComboBox
        Me.lblEnableCashDrawer = New System.Windows.Forms.Label
        Me.lblCashDrawerPort = New System.Windows.Forms.Label
        Me.txtDrawerName = New System.Windows.Forms.TextBox
        Me.grpBoxPoleDisplay = New System.Windows.Forms.GroupBox
        Me.cboParity = New System.Windows.Forms.ComboBox
        Me.lblParity = New System.Windows.Forms.Label
        Me.chkDisplayOPOSSupported = New System.Windows.Forms.CheckBox
        Me.chkEnablePoleDisplay = New System.Windows.Forms.CheckBox
        Me.lblDisplayOPOSSupported = New System.Windows.Forms.Label
        Me.cboPoleDisplayPorts = New System.Windows.Forms.ComboBox
        Me.lblEnablePoleDisplay = New System.Windows.Forms.Label
        Me.lblPoleDisplayPort = New System.Windows.Forms.Label
        Me.txtDisplayDeviceName = New System.Windows.Forms.TextBox
        Me.grpBoxScanner = New System.Windows.Forms.GroupBox
        Me.chkScannerOPOSSupported = New System.Windows.Forms.CheckBox
        Me.lblScannerOPOSSupported = New System.Windows.Forms.Label
        Me.chkEnableScannerCOMPort = New System.Windows.Forms.CheckBox
        Me.cboScannerPorts = New System.Windows.Forms.ComboBox
        Me.lblEnableScannerCOMPort = New System.Windows.Forms.Label
        Me.lblScannerCOMPort = New System.Windows.Forms.Label
        Me.txtScannerName = New System.Windows.Forms.TextBox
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
        Me.srlPrtScanner = New System.IO.Ports.SerialPort(Me.components)
        Me.TabShopDeviceConfig.SuspendLayout()
        Me.TabPgShopDeviceConfig.SuspendLayout()
        Me.grpBoxCashDrawer.SuspendLayout()
        Me.grpBoxPoleDisplay.SuspendLayout()
        Me.grpBoxScanner.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabShopDeviceConfig
        '
        Me.TabShopDeviceConfig.Controls.Add(Me.TabPgShopDeviceConfig)
        Me.TabShopDeviceConfig.Location = New System.Drawing.Point(0, 0)
        Me.TabShopDeviceConfig.Margin = New System.Windows.Forms.Padding(0)
        Me.TabShopDeviceConfig.Name = "TabShopDeviceConfig"
        Me.TabShopDeviceConfig.Padding = New System.Drawing.Point(0, 0)
        Me.TabShopDeviceConfig.SelectedIndex = 0
        Me.TabShopDeviceConfig.Size = New System.Drawing.Size(1028, 408)
        Me.TabShopDeviceConfig.TabIndex = 6
        '
        'TabPgShopDeviceConfig
        '
        Me.TabPgShopDeviceConfig.BackColor = System.Drawing.SystemColors.Control
        Me.TabPgShopDeviceConfig.Controls.Add(Me.cboPOS)
        Me.TabPgShopDeviceConfig.Controls.Add(Me.lblPOS)
        Me.TabPgShopDeviceConfig.Controls.Add(Me.grpBoxCashDrawer)
        Me.TabPgShopDeviceConfig.Controls.Add(Me.grpBoxPoleDisplay)
        Me.TabPgShopDeviceConfig.Controls.Add(Me.grpBoxScanner)
        Me.TabPgShopDeviceConfig.Location = New System.Drawing.Point(4, 22)
        Me.TabPgShopDeviceConfig.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPgShopDeviceConfig.Name = "TabPgShopDeviceConfig"
        Me.TabPgShopDeviceConfig.Size = New System.Drawing.Size(1020, 382)
        Me.TabPgShopDeviceConfig.TabIndex = 0
        Me.TabPgShopDeviceConfig.Text = "Shop Device Configuration"
        '
        'cboPOS
        '
        Me.cboPOS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPOS.FormattingEnabled = True
        Me.cboPOS.Location = New System.Drawing.Point(164, 9)
        Me.cboPOS.Name = "cboPOS"
        Me.cboPOS.Size = New System.Drawing.Size(212, 21)
        Me.cboPOS.TabIndex = 13
        '
        'lblPOS
        '
        Me.lblPOS.AutoSize = True
        Me.lblPOS.Location = New System.Drawing.Point(8, 13)
        Me.lblPOS.Name = "lblPOS"
        Me.lblPOS.Size = New System.Drawing.Size(29, 13)
        Me.lblPOS.TabIndex = 13
        Me.lblPOS.Text = "POS"
        '
        'grpBoxCashDrawer
        '
        Me.grpBoxCashDrawer.Controls.Add(Me.chkDrawerOPOSSupported)
        Me.grpBoxCashDrawer.Controls.Add(Me.chkEnableCashDrawer)
        Me.grpBoxCashDrawer.Controls.Add(Me.lblDrawerOPOSSupported)
        Me.grpBoxCashDrawer.Controls.Add(Me.cboCashDrawerPorts)
        Me.grpBoxCashDrawer.Controls.Add(Me.lblEnableCashDrawer)
        Me.grpBoxCashDrawer.Controls.Add(Me.lblCashDrawerPort)
        Me.grpBoxCashDrawer.Controls.Add(Me.txtDrawerName)
        Me.grpBoxCashDrawer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpBoxCashDrawer.Location = New System.Drawing.Point(3, 267)
        Me.grpBoxCashDrawer.Name = "grpBoxCashDrawer"
        Me.grpBoxCashDrawer.Size = New System.Drawing.Size(996, 111)
        Me.grpBoxCashDrawer.TabIndex = 12
        Me.grpBoxCashDrawer.TabStop = False
        Me.grpBoxCashDrawer.Text = "Cash Drawer Configuration"
        '
        'chkDrawerOPOSSupported
        '
        Me.chkDrawerOPOSSupported.AutoSize = True
        Me.chkDrawerOPOSSupported.Location = New System.Drawing.Point(161, 82)
        Me.chkDrawerOPOSSupported.Name = "chkDrawerOPOSSupported"
        Me.chkDrawerOPOSSupported.Size = New System.Drawing.Size(15, 14)
        Me.chkDrawerOPOSSupported.TabIndex = 16
        Me.chkDrawerOPOSSupported.UseVisualStyleBackColor = True
        '
        'chkEnableCashDrawer
        '
        Me.chkEnableCashDrawer.AutoSize = True
        Me.chkEnableCashDrawer.Location = New System.Drawing.Point(161, 21)
        Me.chkEnableCashDrawer.Name = "chkEnableCashDrawer"
        Me.chkEnableCashDrawer.Size = New System.Drawing.Size(15, 14)
        Me.chkEnableCashDrawer.TabIndex = 10
        Me.chkEnableCashDrawer.UseVisualStyleBackColor = True
        '
        'lblDrawerOPOSSupported
        '
        Me.lblDrawerOPOSSupported.Location = New System.Drawing.Point(8, 82)
        Me.lblDrawerOPOSSupported.Name = "lblDrawerOPOSSupported"
        Me.lblDrawerOPOSSupported.Size = New System.Drawing.Size(147, 15)
        Me.lblDrawerOPOSSupported.TabIndex = 15
        Me.lblDrawerOPOSSupported.Text = "OPOS Supported"
        '
        'cboCashDrawerPorts
        '
        Me.cboCashDrawerPorts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCashDrawerPorts.FormattingEnabled = True
        Me.cboCashDrawerPorts.Location = New System.Drawing.Point(161, 47)
        Me.cboCashDrawerPorts.Name = "cboCashDrawerPorts"
        Me.cboCashDrawerPorts.Size = New System.Drawing.Size(212, 21)
        Me.cboCashDrawerPorts.TabIndex = 1
        '
        'lblEnableCashDrawer
        '
        Me.lblEnableCashDrawer.Location = New System.Drawing.Point(8, 21)
        Me.lblEnableCashDrawer.Name = "lblEnableCashDrawer"
        Me.lblEnableCashDrawer.Size = New System.Drawing.Size(147, 15)
        Me.lblEnableCashDrawer.TabIndex = 9
        Me.lblEnableCashDrawer.Text = "Enable Cash Drawer"
        '
        'lblCashDrawerPort
        '
        Me.lblCashDrawerPort.Location = New System.Drawing.Point(8, 50)
        Me.lblCashDrawerPort.Name = "lblCashDrawerPort"
        Me.lblCashDrawerPort.Size = New System.Drawing.Size(100, 15)
        Me.lblCashDrawerPort.TabIndex = 0
        Me.lblCashDrawerPort.Text = "Cash Drawer Port"
        '
        'txtDrawerName
        '
        Me.txtDrawerName.Location = New System.Drawing.Point(163, 47)
        Me.txtDrawerName.Name = "txtDrawerName"
        Me.txtDrawerName.Size = New System.Drawing.Size(212, 20)
        Me.txtDrawerName.TabIndex = 17
        '
        'grpBoxPoleDisplay
        '
        Me.grpBoxPoleDisplay.Controls.Add(Me.cboParity)
        Me.grpBoxPoleDisplay.Controls.Add(Me.lblParity)
        Me.grpBoxPoleDisplay.Controls.Add(Me.chkDisplayOPOSSupported)
        Me.grpBoxPoleDisplay.Controls.Add(Me.chkEnablePoleDisplay)
        Me.grpBoxPoleDisplay.Controls.Add(Me.lblDisplayOPOSSupported)
        Me.grpBoxPoleDisplay.Controls.Add(Me.cboPoleDisplayPorts)
        Me.grpBoxPoleDisplay.Controls.Add(Me.lblEnablePoleDisplay)
        Me.grpBoxPoleDisplay.Controls.Add(Me.lblPoleDisplayPort)
        Me.grpBoxPoleDisplay.Controls.Add(Me.txtDisplayDeviceName)
        Me.grpBoxPoleDisplay.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpBoxPoleDisplay.Location = New System.Drawing.Point(3, 152)
        Me.grpBoxPoleDisplay.Name = "grpBoxPoleDisplay"
        Me.grpBoxPoleDisplay.Size = New System.Drawing.Size(996, 111)
        Me.grpBoxPoleDisplay.TabIndex = 11
        Me.grpBoxPoleDisplay.TabStop = False
        Me.grpBoxPoleDisplay.Text = "Customer Display Unit Configuration"
        '
        'cboParity
        '
        Me.cboParity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboParity.FormattingEnabled = True
        Me.cboParity.Items.AddRange(New Object() {"None", "Odd", "Even", "Mark", "Space"})
        Me.cboParity.Location = New System.Drawing.Point(476, 47)
        Me.cboParity.Name = "cboParity"
        Me.cboParity.Size = New System.Drawing.Size(121, 21)
        Me.cboParity.TabIndex = 17
        Me.cboParity.Visible = False
        '
        'lblParity
        '
        Me.lblParity.AutoSize = True
        Me.lblParity.Location = New System.Drawing.Point(411, 50)
        Me.lblParity.Name = "lblParity"
        Me.lblParity.Size = New System.Drawing.Size(33, 13)
        Me.lblParity.TabIndex = 16
        Me.lblParity.Text = "Parity"
        Me.lblParity.Visible = False
        '
        'chkDisplayOPOSSupported
        '
        Me.chkDisplayOPOSSupported.AutoSize = True
        Me.chkDisplayOPOSSupported.Location = New System.Drawing.Point(161, 81)
        Me.chkDisplayOPOSSupported.Name = "chkDisplayOPOSSupported"
        Me.chkDisplayOPOSSupported.Size = New System.Drawing.Size(15, 14)
        Me.chkDisplayOPOSSupported.TabIndex = 14
        Me.chkDisplayOPOSSupported.UseVisualStyleBackColor = True
        '
        'chkEnablePoleDisplay
        '
        Me.chkEnablePoleDisplay.AutoSize = True
        Me.chkEnablePoleDisplay.Location = New System.Drawing.Point(161, 21)
        Me.chkEnablePoleDisplay.Name = "chkEnablePoleDisplay"
        Me.chkEnablePoleDisplay.Size = New System.Drawing.Size(15, 14)
        Me.chkEnablePoleDisplay.TabIndex = 10
        Me.chkEnablePoleDisplay.UseVisualStyleBackColor = True
        '
        'lblDisplayOPOSSupported
        '
        Me.lblDisplayOPOSSupported.Location = New System.Drawing.Point(8, 81)
        Me.lblDisplayOPOSSupported.Name = "lblDisplayOPOSSupported"
        Me.lblDisplayOPOSSupported.Size = New System.Drawing.Size(147, 15)
        Me.lblDisplayOPOSSupported.TabIndex = 13
        Me.lblDisplayOPOSSupported.Text = "OPOS Supported"
        '
        'cboPoleDisplayPorts
        '
        Me.cboPoleDisplayPorts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPoleDisplayPorts.Enabled = False
        Me.cboPoleDisplayPorts.FormattingEnabled = True
        Me.cboPoleDisplayPorts.Location = New System.Drawing.Point(161, 47)
        Me.cboPoleDisplayPorts.Name = "cboPoleDisplayPorts"
        Me.cboPoleDisplayPorts.Size = New System.Drawing.Size(212, 21)
        Me.cboPoleDisplayPorts.TabIndex = 1
        '
        'lblEnablePoleDisplay
        '
        Me.lblEnablePoleDisplay.Location = New System.Drawing.Point(8, 21)
        Me.lblEnablePoleDisplay.Name = "lblEnablePoleDisplay"
        Me.lblEnablePoleDisplay.Size = New System.Drawing.Size(147, 15)
        Me.lblEnablePoleDisplay.TabIndex = 9
        Me.lblEnablePoleDisplay.Text = "Enable Customer Display Unit"
        '
        'lblPoleDisplayPort
        '
        Me.lblPoleDisplayPort.Location = New System.Drawing.Point(8, 50)
        Me.lblPoleDisplayPort.Name = "lblPoleDisplayPort"
        Me.lblPoleDisplayPort.Size = New System.Drawing.Size(144, 15)
        Me.lblPoleDisplayPort.TabIndex = 0
        Me.lblPoleDisplayPort.Text = "Customer Display Unit Port"
        '
        'txtDisplayDeviceName
        '
        Me.txtDisplayDeviceName.Location = New System.Drawing.Point(161, 47)
        Me.txtDisplayDeviceName.Name = "txtDisplayDeviceName"
        Me.txtDisplayDeviceName.Size = New System.Drawing.Size(212, 20)
        Me.txtDisplayDeviceName.TabIndex = 15
        '
        'grpBoxScanner
        '
        Me.grpBoxScanner.Controls.Add(Me.chkScannerOPOSSupported)
        Me.grpBoxScanner.Controls.Add(Me.lblScannerOPOSSupported)
        Me.grpBoxScanner.Controls.Add(Me.chkEnableScannerCOMPort)
        Me.grpBoxScanner.Controls.Add(Me.cboScannerPorts)
        Me.grpBoxScanner.Controls.Add(Me.lblEnableScannerCOMPort)
        Me.grpBoxScanner.Controls.Add(Me.lblScannerCOMPort)
        Me.grpBoxScanner.Controls.Add(Me.txtScannerName)
        Me.grpBoxScanner.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpBoxScanner.Location = New System.Drawing.Point(5, 36)
        Me.grpBoxScanner.Name = "grpBoxScanner"
        Me.grpBoxScanner.Size = New System.Drawing.Size(996, 111)
        Me.grpBoxScanner.TabIndex = 1
        Me.grpBoxScanner.TabStop = False
        Me.grpBoxScanner.Text = "Printer Configuration"
        '
        'chkScannerOPOSSupported
        '
        Me.chkScannerOPOSSupported.AutoSize = True
        Me.chkScannerOPOSSupported.Location = New System.Drawing.Point(161, 82)
        Me.chkScannerOPOSSupported.Name = "chkScannerOPOSSupported"
        Me.chkScannerOPOSSupported.Size = New System.Drawing.Size(15, 14)
        Me.chkScannerOPOSSupported.TabIndex = 12
        Me.chkScannerOPOSSupported.UseVisualStyleBackColor = True
        '
        'lblScannerOPOSSupported
        '
        Me.lblScannerOPOSSupported.Location = New System.Drawing.Point(8, 81)
        Me.lblScannerOPOSSupported.Name = "lblScannerOPOSSupported"
        Me.lblScannerOPOSSupported.Size = New System.Drawing.Size(147, 15)
        Me.lblScannerOPOSSupported.TabIndex = 11
        Me.lblScannerOPOSSupported.Text = "OPOS Supported"
        '
        'chkEnableScannerCOMPort
        '
        Me.chkEnableScannerCOMPort.AutoSize = True
        Me.chkEnableScannerCOMPort.Location = New System.Drawing.Point(161, 21)
        Me.chkEnableScannerCOMPort.Name = "chkEnableScannerCOMPort"
        Me.chkEnableScannerCOMPort.Size = New System.Drawing.Size(15, 14)
        Me.chkEnableScannerCOMPort.TabIndex = 10
        Me.chkEnableScannerCOMPort.UseVisualStyleBackColor = True
        '
        'cboScannerPorts
        '
        Me.cboScannerPorts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboScannerPorts.FormattingEnabled = True
        Me.cboScannerPorts.Location = New System.Drawing.Point(161, 47)
        Me.cboScannerPorts.Name = "cboScannerPorts"
        Me.cboScannerPorts.Size = New System.Drawing.Size(212, 21)
        Me.cboScannerPorts.TabIndex = 1
        '
        'lblEnableScannerCOMPort
        '
        Me.lblEnableScannerCOMPort.Location = New System.Drawing.Point(8, 21)
        Me.lblEnableScannerCOMPort.Name = "lblEnableScannerCOMPort"
        Me.lblEnableScannerCOMPort.Size = New System.Drawing.Size(147, 15)
        Me.lblEnableScannerCOMPort.TabIndex = 9
        Me.lblEnableScannerCOMPort.Text = "Enable Printer COM Port"
        '
        'lblScannerCOMPort
        '
        Me.lblScannerCOMPort.Location = New System.Drawing.Point(8, 50)
        Me.lblScannerCOMPort.Name = "lblScannerCOMPort"
        Me.lblScannerCOMPort.Size = New System.Drawing.Size(100, 15)
        Me.lblScannerCOMPort.TabIndex = 0
        Me.lblScannerCOMPort.Text = "Printer COM Port"
        '
        'txtScannerName
        '
        Me.txtScannerName.Location = New System.Drawing.Point(160, 47)
        Me.txtScannerName.Name = "txtScannerName"
        Me.txtScannerName.Size = New System.Drawing.Size(212, 20)
        Me.txtScannerName.TabIndex = 16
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
        Me.Panel1.Location = New System.Drawing.Point(0, 553)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 50)
        Me.Panel1.TabIndex = 7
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
        'frmShopDeviceConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(804, 578)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabShopDeviceConfig)
        Me.Name = "frmShopDeviceConfig"
        Me.Text = "Shop Device Configuration"
        Me.TabShopDeviceConfig.ResumeLayout(False)
        Me.TabPgShopDeviceConfig.ResumeLayout(False)
        Me.TabPgShopDeviceConfig.PerformLayout()
        Me.grpBoxCashDrawer.ResumeLayout(False)
        Me.grpBoxCashDrawer.PerformLayout()
        Me.grpBoxPoleDisplay.ResumeLayout(False)
        Me.grpBoxPoleDisplay.PerformLayout()
        Me.grpBoxScanner.ResumeLayout(False)
        Me.grpBoxScanner.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabShopDeviceConfig As System.Windows.Forms.TabControl
    Friend WithEvents TabPgShopDeviceConfig As System.Windows.Forms.TabPage
    Friend WithEvents grpBoxScanner As System.Windows.Forms.GroupBox
    Friend WithEvents cboScannerPorts As System.Windows.Forms.ComboBox
    Friend WithEvents lblEnableScannerCOMPort As System.Windows.Forms.Label
    Friend WithEvents lblScannerCOMPort As System.Windows.Forms.Label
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
    Friend WithEvents chkEnableScannerCOMPort As System.Windows.Forms.CheckBox
    Friend WithEvents grpBoxCashDrawer As System.Windows.Forms.GroupBox
    Friend WithEvents chkEnableCashDrawer As System.Windows.Forms.CheckBox
    Friend WithEvents cboCashDrawerPorts As System.Windows.Forms.ComboBox
    Friend WithEvents lblEnableCashDrawer As System.Windows.Forms.Label
    Friend WithEvents lblCashDrawerPort As System.Windows.Forms.Label
    Friend WithEvents grpBoxPoleDisplay As System.Windows.Forms.GroupBox
    Friend WithEvents chkEnablePoleDisplay As System.Windows.Forms.CheckBox
    Friend WithEvents cboPoleDisplayPorts As System.Windows.Forms.ComboBox
    Friend WithEvents lblEnablePoleDisplay As System.Windows.Forms.Label
    Friend WithEvents lblPoleDisplayPort As System.Windows.Forms.Label
    Friend WithEvents srlPrtScanner As System.IO.Ports.SerialPort
    Friend WithEvents chkDisplayOPOSSupported As System.Windows.Forms.CheckBox
    Friend WithEvents lblDisplayOPOSSupported As System.Windows.Forms.Label
    Friend WithEvents chkScannerOPOSSupported As System.Windows.Forms.CheckBox
    Friend WithEvents lblScannerOPOSSupported As System.Windows.Forms.Label
    Friend WithEvents chkDrawerOPOSSupported As System.Windows.Forms.CheckBox
    Friend WithEvents lblDrawerOPOSSupported As System.Windows.Forms.Label
    Friend WithEvents cboPOS As System.Windows.Forms.ComboBox
    Friend WithEvents lblPOS As System.Windows.Forms.Label
    Friend WithEvents txtDisplayDeviceName As System.Windows.Forms.TextBox
    Friend WithEvents txtDrawerName As System.Windows.Forms.TextBox
    Friend WithEvents txtScannerName As System.Windows.Forms.TextBox
    Friend WithEvents cboParity As System.Windows.Forms.ComboBox
    Friend WithEvents lblParity As System.Windows.Forms.Label
End Class
