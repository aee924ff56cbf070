<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uiCtrlScreenLock
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uiCtrlScreenLock))
        Me.btnLockScreen = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)

        Me.SuspendLayout()
        '
        'btnLockScreen
        '
        Me.btnLockScreen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnLockScreen.ImageIndex = 0
        Me.btnLockScreen.ImageList = Me.ImageList1
        Me.btnLockScreen.Location = New System.Drawing.Point(0, 0)
        Me.btnLockScreen.Name = "btnLockScreen"
        Me.btnLockScreen.Size = New System.Drawing.Size(32, 32)
        Me.btnLockScreen.TabIndex = 55
        Me.btnLockScreen.Tag = "HideText"
        Me.btnLockScreen.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "LockScreen.ico")


        'uiCtrlScreenLock
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnLockScreen)
        Me.Name = "uiCtrlScreenLock"
        Me.Size = New System.Drawing.Size(32, 32)

        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnLockScreen As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class
