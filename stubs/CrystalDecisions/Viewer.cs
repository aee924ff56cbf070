// Stand-in for CrystalDecisions.Windows.Forms.CrystalReportViewer (Crystal Reports runtime). It
// draws no report layout: it lists the report's parameter and formula values and shows the rows
// of each of its tables (and its subreports' tables) in a grid. Print writes the report as text to
// the print folder, Export writes it as text to a chosen file. The display switches (Show...,
// DisplayGroupTree, Zoom ...) are kept and change nothing else.
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using CrystalDecisions.CrystalReports.Engine;
using CrystalDecisions.Shared;

namespace CrystalDecisions.Windows.Forms
{
    public enum ToolPanelViewType { None = 0, GroupTree = 1, ParameterPanel = 2 }

    public class CrystalReportViewer : UserControl
    {
        readonly ToolStrip toolBar = new ToolStrip();
        readonly ToolStripButton btnPrint = new ToolStripButton("Print");
        readonly ToolStripButton btnExport = new ToolStripButton("Export");
        readonly ToolStripButton btnRefresh = new ToolStripButton("Refresh");
        readonly ToolStripLabel lblStatus = new ToolStripLabel("");
        readonly SplitContainer split = new SplitContainer();
        readonly DataGridView gridParameters = new DataGridView();
        readonly TabControl tabTables = new TabControl();
        object reportSource;
        ReportDocument document;

        public CrystalReportViewer()
        {
            btnPrint.Name = "btnPrint";
            btnExport.Name = "btnExport";
            btnRefresh.Name = "btnRefresh";
            lblStatus.Name = "lblStatus";
            toolBar.Items.AddRange(new ToolStripItem[] { btnPrint, btnExport, btnRefresh, new ToolStripSeparator(), lblStatus });
            toolBar.Dock = DockStyle.Top;
            btnPrint.Click += (s, e) => PrintReport();
            btnExport.Click += (s, e) => ExportReport();
            btnRefresh.Click += (s, e) => RefreshReport();

            gridParameters.Name = "gridParameters";
            gridParameters.Dock = DockStyle.Fill;
            gridParameters.ReadOnly = true;
            gridParameters.AllowUserToAddRows = false;
            gridParameters.AllowUserToDeleteRows = false;
            gridParameters.RowHeadersVisible = false;
            gridParameters.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill;
            tabTables.Name = "tabTables";
            tabTables.Dock = DockStyle.Fill;

            split.Dock = DockStyle.Fill;
            split.Orientation = Orientation.Horizontal;
            split.Panel1.Controls.Add(gridParameters);
            split.Panel2.Controls.Add(tabTables);

            Controls.Add(split);
            Controls.Add(toolBar);
            Size = new Size(400, 300);
            ShowPrintButton = true;
            ShowExportButton = true;
            ShowRefreshButton = true;
            ShowGroupTreeButton = true;
            ShowZoomButton = true;
            ShowTextSearchButton = true;
            ShowGotoPageButton = true;
            ShowPageNavigateButtons = true;
            ShowCloseButton = true;
            DisplayToolbar = true;
            DisplayStatusBar = true;
            EnableDrillDown = true;
            ActiveViewIndex = -1;
            SelectionFormula = "";
            ViewTimeSelectionFormula = "";
            ParameterFieldInfo = new ParameterFields();
            LogOnInfo = new TableLogOnInfos();
        }

        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            if (split.Height > 60 && split.SplitterDistance > split.Height / 2)
            {
                try { split.SplitterDistance = Math.Max(40, split.Height / 4); } catch (InvalidOperationException) { }
            }
        }

        /// <summary>A ReportDocument, the path of a report file, or a cached report (ICachedReport).</summary>
        [DefaultValue(null)]
        public object ReportSource
        {
            get { return reportSource; }
            set
            {
                reportSource = value;
                document = null;
                if (value is ReportDocument) document = (ReportDocument)value;
                else if (value is CrystalDecisions.ReportSource.ICachedReport) document = ((CrystalDecisions.ReportSource.ICachedReport)value).CreateReport();
                else if (value is string && (string)value != "")
                {
                    document = new ReportDocument();
                    document.Load((string)value);
                }
                ShowDocument();
            }
        }

        /// <summary>The report on show (Nothing when none is set).</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public ReportDocument ReportDocument { get { return document; } }

        public bool ShowPrintButton { get { return btnPrint.Visible; } set { btnPrint.Visible = value; } }
        public bool ShowExportButton { get { return btnExport.Visible; } set { btnExport.Visible = value; } }
        public bool ShowRefreshButton { get { return btnRefresh.Visible; } set { btnRefresh.Visible = value; } }
        public bool DisplayToolbar { get { return toolBar.Visible; } set { toolBar.Visible = value; } }
        /// <summary>
        /// These switches, like the ones below without a backing control, are only stored flags in
        /// this stub, while the real viewer shows or hides its toolbar buttons and panels with
        /// them.
        /// </summary>
        public bool ShowGroupTreeButton { get; set; }
        public bool ShowZoomButton { get; set; }
        public bool ShowTextSearchButton { get; set; }
        public bool ShowGotoPageButton { get; set; }
        public bool ShowPageNavigateButtons { get; set; }
        public bool ShowCloseButton { get; set; }
        public bool ShowParameterPanelButton { get; set; }
        public bool ShowLogo { get; set; }
        public bool DisplayGroupTree { get; set; }
        public bool DisplayStatusBar { get; set; }
        public bool DisplayBackgroundEdge { get; set; }
        public bool EnableDrillDown { get; set; }
        public bool EnableToolTips { get; set; }
        public bool ReuseParameterValuesOnRefresh { get; set; }
        public bool HasCrystalLogo { get; set; }
        public ToolPanelViewType ToolPanelView { get; set; }
        public int ActiveViewIndex { get; set; }
        public string SelectionFormula { get; set; }
        public string ViewTimeSelectionFormula { get; set; }
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public ParameterFields ParameterFieldInfo { get; set; }
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public TableLogOnInfos LogOnInfo { get; set; }

        /// <summary>Zoom factor (percent) as set; the grids are not scaled.</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int ZoomFactor { get; private set; }

        /// <summary>
        /// Zoom only records the level here, where the real viewer redraws the report page at the
        /// new magnification.
        /// </summary>
        public void Zoom(int zoomLevel) { ZoomFactor = zoomLevel; }

        /// <summary>The status text last shown (for example where a print went).</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public string StatusText { get { return lblStatus.Text; } }

        public void RefreshReport()
        {
            if (document != null) document.Refresh();
            ShowDocument();
        }

        /// <summary>
        /// Prints at once with no print dialog in this stub, while the real viewer opens a print
        /// dialog first.
        /// </summary>
        public void PrintReport()
        {
            if (document == null) return;
            document.PrintToPrinter(1, false, 0, 0);
            lblStatus.Text = "Printed to " + document.LastPrintFile;
        }

        /// <summary>
        /// Only plain text can be exported here, to a file picked in a save dialog, where the real
        /// viewer's export dialog offers a choice of formats.
        /// </summary>
        public void ExportReport()
        {
            if (document == null) return;
            using (var dlg = new SaveFileDialog())
            {
                dlg.Filter = "Text (*.txt)|*.txt|All files (*.*)|*.*";
                dlg.FileName = Path.GetFileNameWithoutExtension(document.Name) + ".txt";
                if (dlg.ShowDialog(this) != DialogResult.OK) return;
                document.ExportToDisk(ExportFormatType.Text, dlg.FileName);
                lblStatus.Text = "Exported to " + dlg.FileName;
            }
        }

        /// <summary>
        /// viewID is ignored, and the whole report is dropped by clearing ReportSource, while the
        /// real viewer closes just the given view.
        /// </summary>
        public void CloseView(object viewID) { ReportSource = null; }

        void ShowDocument()
        {
            var parameters = new DataTable("Parameters");
            parameters.Columns.Add("Report");
            parameters.Columns.Add("Parameter");
            parameters.Columns.Add("Value");
            tabTables.TabPages.Clear();
            lblStatus.Text = "";
            if (document == null)
            {
                gridParameters.DataSource = parameters;
                return;
            }
            if (!string.IsNullOrEmpty(SelectionFormula) && string.IsNullOrEmpty(document.RecordSelectionFormula))
                document.RecordSelectionFormula = SelectionFormula;
            foreach (ParameterField p in ParameterFieldInfo)
                if (p.CurrentValues.Count > 0) document.SetParameterValue(p.ParameterFieldName, p.CurrentValues);
            AddReport(document, parameters);
            foreach (ReportDocument sub in document.Subreports) AddReport(sub, parameters);
            gridParameters.DataSource = parameters;
            lblStatus.Text = document.Name;
        }

        void AddReport(ReportDocument report, DataTable parameters)
        {
            report.EnsureData();
            string name = report.IsSubreport ? report.Name : "";
            foreach (ParameterFieldDefinition p in report.DataDefinition.ParameterFields)
                parameters.Rows.Add(name, p.Name, p.CurrentValues.DisplayText);
            foreach (FormulaFieldDefinition f in report.DataDefinition.FormulaFields)
                parameters.Rows.Add(name, f.FormulaName, f.Text);
            foreach (var o in ReportText.TextObjects(report))
                parameters.Rows.Add(name, o.Name, o.Text);
            if (!string.IsNullOrEmpty(report.RecordSelectionFormula))
                parameters.Rows.Add(name, "(selection)", report.RecordSelectionFormula);
            foreach (Table t in report.Database.Tables)
            {
                var page = new TabPage((name == "" ? "" : name + ": ") + t.Name);
                DataTable data = t.Data;
                if (data == null)
                {
                    page.Controls.Add(new Label { Dock = DockStyle.Fill, Text = "No data" + (t.FetchError == null ? "" : ": " + t.FetchError) });
                }
                else
                {
                    var grid = new DataGridView
                    {
                        Dock = DockStyle.Fill,
                        ReadOnly = true,
                        AllowUserToAddRows = false,
                        AllowUserToDeleteRows = false,
                        DataSource = data
                    };
                    page.Controls.Add(grid);
                }
                tabTables.TabPages.Add(page);
            }
        }
    }
}
