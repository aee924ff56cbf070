<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uiCtrlSessions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uiCtrlSessions))
        Me.btnViewSessions = New System.Windows.Forms.Button()
        Me.btnMergeAllSessions = New System.Windows.Forms.Button()
        Me.btnOpenMergedSessions = New System.Windows.Forms.Button()
        Me.btnNewSession = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnViewSessions
        '
        Me.btnViewSessions.Image = CType(resources.GetObject("btnViewSessions.Image"), System.Drawing.Image)
        Me.btnViewSessions.Location = New System.Drawing.Point(42, 1)
        Me.btnViewSessions.Name = "btnViewSessions"
        Me.btnViewSessions.Size = New System.Drawing.Size(30, 27)
        Me.btnViewSessions.TabIndex = 38
        Me.btnViewSessions.Tag = "Hide Text"
        Me.btnViewSessions.UseVisualStyleBackColor = True
        '
        'btnMergeAllSessions
        '
        Me.btnMergeAllSessions.Image = CType(resources.GetObject("btnMergeAllSessions.Image"), System.Drawing.Image)
        Me.btnMergeAllSessions.Location = New System.Drawing.Point(78, 1)
        Me.btnMergeAllSessions.Name = "btnMergeAllSessions"
        Me.btnMergeAllSessions.Size = New System.Drawing.Size(30, 27)
        Me.btnMergeAllSessions.TabIndex = 37
        Me.btnMergeAllSessions.Tag = "Hide Text"
        Me.btnMergeAllSessions.UseVisualStyleBackColor = True
        '
        'btnOpenMergedSessions
        '
        Me.btnOpenMergedSessions.Image = CType(resources.GetObject("btnOpenMergedSessions.Image"), System.Drawing.Image)
        Me.btnOpenMergedSessions.Location = New System.Drawing.Point(114, 1)
        Me.btnOpenMergedSessions.Name = "btnOpenMergedSessions"
        Me.btnOpenMergedSessions.Size = New System.Drawing.Size(30, 27)
        Me.btnOpenMergedSessions.TabIndex = 36
        Me.btnOpenMergedSessions.Tag = "Hide Text"
        Me.btnOpenMergedSessions.UseVisualStyleBackColor = True
        '
        'btnNewSession
        '
        Me.btnNewSession.Image = CType(resources.GetObject("btnNewSession.Image"), System.Drawing.Image)
        Me.btnNewSession.Location = New System.Drawing.Point(6, 1)
        Me.btnNewSession.Name = "btnNewSession"
        Me.btnNewSession.Size = New System.Drawing.Size(30, 27)
        Me.btnNewSession.TabIndex = 35
        Me.btnNewSession.Tag = "Hide Text"
        Me.btnNewSession.UseVisualStyleBackColor = True
        '
        'uiCtrlSessions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnViewSessions)
        Me.Controls.Add(Me.btnMergeAllSessions)
        Me.Controls.Add(Me.btnOpenMergedSessions)
        Me.Controls.Add(Me.btnNewSession)
        Me.Name = "uiCtrlSessions"
        Me.Size = New System.Drawing.Size(154, 29)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnViewSessions As System.Windows.Forms.Button
    Friend WithEvents btnMergeAllSessions As System.Windows.Forms.Button
    Friend WithEvents btnOpenMergedSessions As System.Windows.Forms.Button
    Friend WithEvents btnNewSession As System.Windows.Forms.Button

End Class
