<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSendEmail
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
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSendEmail))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnSendMail = New System.Windows.Forms.Button()
        Me.txtMessageBody = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSubject = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtEmailTo = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lnkUsers = New System.Windows.Forms.LinkLabel()
        Me.lnkVendors = New System.Windows.Forms.LinkLabel()
        Me.lnkCustomer = New System.Windows.Forms.LinkLabel()
        Me.grpSelection = New System.Windows.Forms.GroupBox()
        Me.grdEmail = New Janus.Windows.GridEX.GridEX()
        Me.btnSubmit = New System.Windows.Forms.Button()
        Me.cancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpSelection.SuspendLayout()
        CType(Me.grdEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnCancel)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.btnSendMail)
        Me.GroupBox1.Controls.Add(Me.txtMessageBody)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtSubject)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtEmailTo)
        Me.GroupBox1.Location = New System.Drawing.Point(114, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(313, 254)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "E-Mail Options"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(232, 224)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 107)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Message:"
        '
        'btnSendMail
        '
        Me.btnSendMail.Location = New System.Drawing.Point(151, 224)
        Me.btnSendMail.Name = "btnSendMail"
        Me.btnSendMail.Size = New System.Drawing.Size(75, 23)
        Me.btnSendMail.TabIndex = 6
        Me.btnSendMail.Text = "&Send Mail"
        Me.btnSendMail.UseVisualStyleBackColor = True
        '
        'txtMessageBody
        '
        Me.txtMessageBody.Location = New System.Drawing.Point(67, 104)
        Me.txtMessageBody.Multiline = True
        Me.txtMessageBody.Name = "txtMessageBody"
        Me.txtMessageBody.Size = New System.Drawing.Size(240, 114)
        Me.txtMessageBody.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 81)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Subject:"
        '
        'txtSubject
        '
        Me.txtSubject.Location = New System.Drawing.Point(67, 78)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(240, 20)
        Me.txtSubject.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "E-Mail To:"
        '
        'txtEmailTo
        '
        Me.txtEmailTo.Location = New System.Drawing.Point(67, 20)
        Me.txtEmailTo.Multiline = True
        Me.txtEmailTo.Name = "txtEmailTo"
        Me.txtEmailTo.Size = New System.Drawing.Size(240, 52)
        Me.txtEmailTo.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lnkUsers)
        Me.GroupBox2.Controls.Add(Me.lnkVendors)
        Me.GroupBox2.Controls.Add(Me.lnkCustomer)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(101, 254)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Select for E-Mail"
        '
        'lnkUsers
        '
        Me.lnkUsers.AutoSize = True
        Me.lnkUsers.Location = New System.Drawing.Point(9, 91)
        Me.lnkUsers.Name = "lnkUsers"
        Me.lnkUsers.Size = New System.Drawing.Size(34, 13)
        Me.lnkUsers.TabIndex = 2
        Me.lnkUsers.TabStop = True
        Me.lnkUsers.Text = "Users"
        '
        'lnkVendors
        '
        Me.lnkVendors.AutoSize = True
        Me.lnkVendors.Location = New System.Drawing.Point(6, 59)
        Me.lnkVendors.Name = "lnkVendors"
        Me.lnkVendors.Size = New System.Drawing.Size(46, 13)
        Me.lnkVendors.TabIndex = 1
        Me.lnkVendors.TabStop = True
        Me.lnkVendors.Text = "Vendors"
        '
        'lnkCustomer
        '
        Me.lnkCustomer.AutoSize = True
        Me.lnkCustomer.Location = New System.Drawing.Point(6, 29)
        Me.lnkCustomer.Name = "lnkCustomer"
        Me.lnkCustomer.Size = New System.Drawing.Size(56, 13)
        Me.lnkCustomer.TabIndex = 0
        Me.lnkCustomer.TabStop = True
        Me.lnkCustomer.Text = "Customers"
        '
        'grpSelection
        '
        Me.grpSelection.Controls.Add(Me.cancel)
        Me.grpSelection.Controls.Add(Me.grdEmail)
        Me.grpSelection.Controls.Add(Me.btnSubmit)
        Me.grpSelection.Location = New System.Drawing.Point(7, 12)
        Me.grpSelection.Name = "grpSelection"
        Me.grpSelection.Size = New System.Drawing.Size(420, 254)
        Me.grpSelection.TabIndex = 8
        Me.grpSelection.TabStop = False
        Me.grpSelection.Text = "Select for E-Mail"
        Me.grpSelection.Visible = False
        '
        'grdEmail
        '
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.grdEmail.DesignTimeLayout = GridEXLayout1
        Me.grdEmail.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdEmail.EmptyRows = True
        Me.grdEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdEmail.GroupByBoxVisible = False
        Me.grdEmail.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdEmail.Location = New System.Drawing.Point(12, 19)
        Me.grdEmail.Name = "grdEmail"
        Me.grdEmail.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdEmail.Size = New System.Drawing.Size(399, 199)
        Me.grdEmail.TabIndex = 10
        Me.grdEmail.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.grdEmail.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'btnSubmit
        '
        Me.btnSubmit.Location = New System.Drawing.Point(336, 225)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(75, 23)
        Me.btnSubmit.TabIndex = 11
        Me.btnSubmit.Text = "Submit"
        Me.btnSubmit.UseVisualStyleBackColor = True
        '
        'cancel
        '
        Me.cancel.Location = New System.Drawing.Point(255, 224)
        Me.cancel.Name = "cancel"
        Me.cancel.Size = New System.Drawing.Size(75, 23)
        Me.cancel.TabIndex = 12
        Me.cancel.Text = "Cancel"
        Me.cancel.UseVisualStyleBackColor = True
        '
        'frmSendEmail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(430, 274)
        Me.Controls.Add(Me.grpSelection)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSendEmail"
        Me.ShowInTaskbar = False
        Me.Text = "E-Mail"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpSelection.ResumeLayout(False)
        CType(Me.grdEmail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnSendMail As System.Windows.Forms.Button
    Friend WithEvents txtMessageBody As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtEmailTo As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lnkUsers As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkVendors As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkCustomer As System.Windows.Forms.LinkLabel
    Friend WithEvents grpSelection As System.Windows.Forms.GroupBox
    Friend WithEvents grdEmail As Janus.Windows.GridEX.GridEX
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents cancel As System.Windows.Forms.Button
End Class
