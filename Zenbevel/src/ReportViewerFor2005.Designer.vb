<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportViewerFor2005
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
        Me.components = New System.ComponentModel.Container()
        Dim ReportDataSource1 As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportViewerFor2005))
        Me.spSalesInvoiceNewBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ZenbevelEVNELIADataSet = New Zenbevel.ZenbevelEVNELIADataSet()
        Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.spSalesInvoiceNewTableAdapter = New Zenbevel.ZenbevelEVNELIADataSetTableAdapters.spSalesInvoiceNewTableAdapter()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.SpBillInvoiceNewTableAdapter = New Zenbevel.ZenbevelEVNELIADataSetTableAdapters.spBillInvoiceNewTableAdapter()
        Me.spBillInvoiceNewBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.PrintToolStripButton = New System.Windows.Forms.ToolStripButton()
        CType(Me.spSalesInvoiceNewBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZenbevelEVNELIADataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spBillInvoiceNewBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'spSalesInvoiceNewBindingSource
        '
        Me.spSalesInvoiceNewBindingSource.DataMember = "spSalesInvoiceNew"
        Me.spSalesInvoiceNewBindingSource.DataSource = Me.ZenbevelEVNELIADataSet
        '
        'ZenbevelEVNELIADataSet
        '
        Me.ZenbevelEVNELIADataSet.DataSetName = "ZenbevelEVNELIADataSet"
        Me.ZenbevelEVNELIADataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ReportViewer1
        '
        Me.ReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        ReportDataSource1.Name = "ZenbevelEVNELIADataSet_spSalesInvoiceNew"
        ReportDataSource1.Value = Me.spSalesInvoiceNewBindingSource
        Me.ReportViewer1.LocalReport.DataSources.Add(ReportDataSource1)
        Me.ReportViewer1.LocalReport.EnableExternalImages = True
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = ""
        Me.ReportViewer1.Location = New System.Drawing.Point(0, 0)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.Size = New System.Drawing.Size(333, 374)
        Me.ReportViewer1.TabIndex = 0
        '
        'spSalesInvoiceNewTableAdapter
        '
        Me.spSalesInvoiceNewTableAdapter.ClearBeforeFill = True
        '
        'SpBillInvoiceNewTableAdapter
        '
        Me.SpBillInvoiceNewTableAdapter.ClearBeforeFill = True
        '
        'spBillInvoiceNewBindingSource
        '
        Me.spBillInvoiceNewBindingSource.DataMember = "spBillInvoiceNew"
        Me.spBillInvoiceNewBindingSource.DataSource = Me.ZenbevelEVNELIADataSet
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 374)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(333, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'PrintToolStripButton
        '
        Me.PrintToolStripButton.Image = CType(resources.GetObject("PrintToolStripButton.Image"), System.Drawing.Image)
        Me.PrintToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintToolStripButton.Name = "PrintToolStripButton"
        Me.PrintToolStripButton.Size = New System.Drawing.Size(162, 22)
        Me.PrintToolStripButton.Text = "&Print Using Zenbevel Settings"
        '
        'ReportViewerFor2005
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(333, 399)
        Me.Controls.Add(Me.ReportViewer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.MinimizeBox = False
        Me.Name = "ReportViewerFor2005"
        Me.ShowInTaskbar = False
        Me.Text = "ReportViewer"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        CType(Me.spSalesInvoiceNewBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZenbevelEVNELIADataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spBillInvoiceNewBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents spSalesInvoiceNewBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ZenbevelEVNELIADataSet As Zenbevel.ZenbevelEVNELIADataSet
    Friend WithEvents spSalesInvoiceNewTableAdapter As Zenbevel.ZenbevelEVNELIADataSetTableAdapters.spSalesInvoiceNewTableAdapter
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents SpBillInvoiceNewTableAdapter As Zenbevel.ZenbevelEVNELIADataSetTableAdapters.spBillInvoiceNewTableAdapter
    Friend WithEvents spBillInvoiceNewBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents PrintToolStripButton As System.Windows.Forms.ToolStripButton
End Class
