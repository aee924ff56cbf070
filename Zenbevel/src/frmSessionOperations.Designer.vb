<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSessionOperations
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
        Me.tabSessions = New System.Windows.Forms.TabControl()
        Me.tpViewAllSessions = New System.Windows.Forms.TabPage()
        Me.tpMergeSessions = New System.Windows.Forms.TabPage()
        Me.tpOpenMergedSessions = New System.Windows.Forms.TabPage()
        Me.grdSessions = New Janus.Windows.GridEX.GridEX()
        Me.btnOpenSession = New System.Windows.Forms.Button()
        Me.btnMerge = New System.Windows.Forms.Button()
        Me.btnOpenMerged = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.tabSessions.SuspendLayout()
        CType(Me.grdSessions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabSessions
        '
        Me.tabSessions.Controls.Add(Me.tpViewAllSessions)
        Me.tabSessions.Controls.Add(Me.tpMergeSessions)
        Me.tabSessions.Controls.Add(Me.tpOpenMergedSessions)
        Me.tabSessions.Location = New System.Drawing.Point(8, 8)
        Me.tabSessions.Name = "tabSessions"
        Me.tabSessions.SelectedIndex = 0
        Me.tabSessions.Size = New System.Drawing.Size(476, 24)
        Me.tabSessions.TabIndex = 0
        '
        'tpViewAllSessions
        '
        Me.tpViewAllSessions.Location = New System.Drawing.Point(4, 22)
        Me.tpViewAllSessions.Name = "tpViewAllSessions"
        Me.tpViewAllSessions.Size = New System.Drawing.Size(468, 0)
        Me.tpViewAllSessions.TabIndex = 0
        Me.tpViewAllSessions.Text = "View All Sessions"
        Me.tpViewAllSessions.UseVisualStyleBackColor = True
        '
        'tpMergeSessions
        '
        Me.tpMergeSessions.Location = New System.Drawing.Point(4, 22)
        Me.tpMergeSessions.Name = "tpMergeSessions"
        Me.tpMergeSessions.Size = New System.Drawing.Size(468, 0)
        Me.tpMergeSessions.TabIndex = 1
        Me.tpMergeSessions.Text = "Merge Sessions"
        Me.tpMergeSessions.UseVisualStyleBackColor = True
        '
        'tpOpenMergedSessions
        '
        Me.tpOpenMergedSessions.Location = New System.Drawing.Point(4, 22)
        Me.tpOpenMergedSessions.Name = "tpOpenMergedSessions"
        Me.tpOpenMergedSessions.Size = New System.Drawing.Size(468, 0)
        Me.tpOpenMergedSessions.TabIndex = 2
        Me.tpOpenMergedSessions.Text = "Open Merged Sessions"
        Me.tpOpenMergedSessions.UseVisualStyleBackColor = True
        '
        'grdSessions
        '
        Me.grdSessions.GroupByBoxVisible = False
        Me.grdSessions.Location = New System.Drawing.Point(8, 36)
        Me.grdSessions.Name = "grdSessions"
        Me.grdSessions.Size = New System.Drawing.Size(476, 230)
        Me.grdSessions.TabIndex = 1
        '
        'btnOpenSession
        '
        Me.btnOpenSession.Location = New System.Drawing.Point(8, 272)
        Me.btnOpenSession.Name = "btnOpenSession"
        Me.btnOpenSession.Size = New System.Drawing.Size(110, 27)
        Me.btnOpenSession.TabIndex = 2
        Me.btnOpenSession.Text = "Open Session"
        Me.btnOpenSession.UseVisualStyleBackColor = True
        '
        'btnMerge
        '
        Me.btnMerge.Location = New System.Drawing.Point(8, 272)
        Me.btnMerge.Name = "btnMerge"
        Me.btnMerge.Size = New System.Drawing.Size(110, 27)
        Me.btnMerge.TabIndex = 3
        Me.btnMerge.Text = "Merge"
        Me.btnMerge.UseVisualStyleBackColor = True
        '
        'btnOpenMerged
        '
        Me.btnOpenMerged.Location = New System.Drawing.Point(8, 272)
        Me.btnOpenMerged.Name = "btnOpenMerged"
        Me.btnOpenMerged.Size = New System.Drawing.Size(110, 27)
        Me.btnOpenMerged.TabIndex = 4
        Me.btnOpenMerged.Text = "Open"
        Me.btnOpenMerged.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(394, 272)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(90, 27)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmSessionOperations
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(492, 307)
        Me.Controls.Add(Me.tabSessions)
        Me.Controls.Add(Me.grdSessions)
        Me.Controls.Add(Me.btnOpenSession)
        Me.Controls.Add(Me.btnMerge)
        Me.Controls.Add(Me.btnOpenMerged)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "frmSessionOperations"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sessions"
        Me.tabSessions.ResumeLayout(False)
        CType(Me.grdSessions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabSessions As System.Windows.Forms.TabControl
    Friend WithEvents tpViewAllSessions As System.Windows.Forms.TabPage
    Friend WithEvents tpMergeSessions As System.Windows.Forms.TabPage
    Friend WithEvents tpOpenMergedSessions As System.Windows.Forms.TabPage
    Friend WithEvents grdSessions As Janus.Windows.GridEX.GridEX
    Friend WithEvents btnOpenSession As System.Windows.Forms.Button
    Friend WithEvents btnMerge As System.Windows.Forms.Button
    Friend WithEvents btnOpenMerged As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
