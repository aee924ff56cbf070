<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductDefinationKeysHelp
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
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox1.Location = New System.Drawing.Point(0, 0)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox1.Size = New System.Drawing.Size(440, 362)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = "Ctrl + N" & vbTab & "New product" & vbCrLf & _
            "Ctrl + S" & vbTab & "Save" & vbCrLf & _
            "Ctrl + U" & vbTab & "Update" & vbCrLf & _
            "Ctrl + D" & vbTab & "Delete" & vbCrLf & _
            "Ctrl + E" & vbTab & "Cancel (reload the selected product)" & vbCrLf & _
            "Ctrl + X" & vbTab & "Exit" & vbCrLf & vbCrLf & _
            "Product code:" & vbCrLf & _
            "F1" & vbTab & "Product list of the line item" & vbCrLf & _
            "F2" & vbTab & "Next product number from the line item's code template" & vbCrLf & _
            "F3" & vbTab & "Product list of all line items" & vbCrLf & vbCrLf & _
            "Category, sub category, product group, the attribute lists," & vbCrLf & _
            "calendar season and supplier:" & vbCrLf & _
            "F1" & vbTab & "Pick list" & vbCrLf & _
            "F2" & vbTab & "Add a new entry (not for the supplier)" & vbCrLf & vbCrLf & _
            "Assembly: F1 in the item boxes opens the item list." & vbCrLf & _
            "Esc closes this help."
        '
        'frmProductDefinationKeysHelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(440, 362)
        Me.Controls.Add(Me.TextBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.KeyPreview = True
        Me.Name = "frmProductDefinationKeysHelp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Help Document"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
End Class
