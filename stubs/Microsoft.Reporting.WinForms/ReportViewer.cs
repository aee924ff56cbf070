// Stand-in for Microsoft's Report Viewer control (Microsoft.Reporting.WinForms). A LocalReport here
// holds what the program hands to it: the report file, its data sources and parameter values. It
// draws no layout. Render gives that data as text (comma separated); rendering pages for the
// printer ("Image"/EMF with a stream callback) writes the text to a file in the print folder
// instead and yields no pages. ReportViewer shows the parameters and the rows of each data source
// in grids. Parameters a report declares are read from its .rdlc file when there is one.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Configuration;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Xml.Linq;

namespace Microsoft.Reporting.WinForms
{
    /// <summary>
    /// A ReportViewer owns one LocalReport, which Reset replaces with a fresh one. The LocalReport
    /// keeps parameter values in a dictionary keyed by name without regard to case, so a later
    /// value for the same name replaces an earlier one. Data sources are turned into a DataTable by
    /// ToTable each time they are read. That table comes from a DataTable, a DataView, a DataSet
    /// (its DataMember table, else its first table), a data reader, a BindingSource's list, or any
    /// other sequence through the properties of its first non-null item. ToText builds on
    /// GetParameters and those tables, and both Render paths use it. The viewer's Refresh, Print
    /// and Export buttons and ShowReport read the same report, so nothing is cached between calls.
    /// </summary>
    public enum ProcessingMode { Local = 0, Remote = 1 }
    public enum ZoomMode { FullPage = 0, PageWidth = 1, Percent = 2 }
    public enum DisplayMode { Normal = 0, PrintLayout = 1 }
    public enum Severity { Warning = 0, Error = 1 }

    public delegate Stream CreateStreamCallback(string name, string extension, Encoding encoding, string mimeType, bool willSeek);

    public sealed class Warning
    {
        internal Warning(string code, string message) { Code = code; Message = message; Severity = Severity.Warning; }
        public string Code { get; private set; }
        public string Message { get; private set; }
        public string ObjectName { get; internal set; }
        public string ObjectType { get; internal set; }
        public Severity Severity { get; private set; }
    }

    public class ReportDataSource
    {
        public ReportDataSource() { Name = ""; }
        public ReportDataSource(string name) { Name = name; }
        public ReportDataSource(string name, object dataSourceValue) { Name = name; Value = dataSourceValue; }
        public ReportDataSource(string name, DataTable dataSourceValue) { Name = name; Value = dataSourceValue; }
        public string Name { get; set; }
        public object Value { get; set; }
        public string DataMember { get; set; }

        /// <summary>The rows of this data source as they are now.</summary>
        internal DataTable ToTable()
        {
            object v = Value;
            if (v is BindingSource)
            {
                var bs = (BindingSource)v;
                v = bs.List;
            }
            if (v is DataTable) return (DataTable)v;
            if (v is DataView) return ((DataView)v).ToTable();
            if (v is DataSet)
            {
                var ds = (DataSet)v;
                if (!string.IsNullOrEmpty(DataMember) && ds.Tables.Contains(DataMember)) return ds.Tables[DataMember];
                return ds.Tables.Count > 0 ? ds.Tables[0] : null;
            }
            if (v is IDataReader) { var t = new DataTable(); t.Load((IDataReader)v); return t; }
            if (v is System.Collections.IEnumerable && !(v is string))
            {
                var t = new DataTable(Name);
                PropertyDescriptorCollection props = null;
                foreach (var item in (System.Collections.IEnumerable)v)
                {
                    if (item == null) continue;
                    if (item is DataRowView)
                    {
                        var drv = (DataRowView)item;
                        if (t.Columns.Count == 0) t = drv.Row.Table.Clone();
                        t.ImportRow(drv.Row);
                        continue;
                    }
                    if (props == null)
                    {
                        props = TypeDescriptor.GetProperties(item);
                        foreach (PropertyDescriptor p in props)
                            t.Columns.Add(p.Name, Nullable.GetUnderlyingType(p.PropertyType) ?? p.PropertyType);
                    }
                    var row = t.NewRow();
                    foreach (PropertyDescriptor p in props) row[p.Name] = p.GetValue(item) ?? DBNull.Value;
                    t.Rows.Add(row);
                }
                return t;
            }
            return null;
        }
    }

    public sealed class ReportDataSourceCollection : Collection<ReportDataSource>
    {
        public ReportDataSource this[string name]
        {
            get { return this.FirstOrDefault(d => string.Equals(d.Name, name, StringComparison.OrdinalIgnoreCase)); }
        }
    }

    public class ReportParameter
    {
        public ReportParameter() { Values = new System.Collections.Specialized.StringCollection(); Visible = true; }
        public ReportParameter(string name) : this() { Name = name; }
        public ReportParameter(string name, string value) : this(name) { Values.Add(value); }
        public ReportParameter(string name, string value, bool visible) : this(name, value) { Visible = visible; }
        public ReportParameter(string name, string[] values) : this(name) { if (values != null) Values.AddRange(values); }
        public ReportParameter(string name, string[] values, bool visible) : this(name, values) { Visible = visible; }
        public string Name { get; set; }
        public System.Collections.Specialized.StringCollection Values { get; private set; }
        public bool Visible { get; set; }
    }

    public enum ParameterDataType { String = 0, Boolean = 1, DateTime = 2, Integer = 3, Float = 4 }

    public sealed class ReportParameterInfo
    {
        internal ReportParameterInfo(string name) { Name = name; Values = new List<string>(); Prompt = ""; Visible = true; }
        public string Name { get; private set; }
        public string Prompt { get; internal set; }
        public ParameterDataType DataType { get; internal set; }
        public bool Nullable { get; internal set; }
        public bool AllowBlank { get; internal set; }
        public bool MultiValue { get; internal set; }
        public bool Visible { get; internal set; }
        public IList<string> Values { get; internal set; }
    }

    public sealed class ReportParameterInfoCollection : ReadOnlyCollection<ReportParameterInfo>
    {
        internal ReportParameterInfoCollection(IList<ReportParameterInfo> list) : base(list) { }
        public ReportParameterInfo this[string name]
        {
            get { return this.FirstOrDefault(p => string.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase)); }
        }
    }

    public class LocalReport
    {
        readonly Dictionary<string, ReportParameter> values = new Dictionary<string, ReportParameter>(StringComparer.OrdinalIgnoreCase);
        string reportPath = "";

        public LocalReport()
        {
            DataSources = new ReportDataSourceCollection();
            ReportEmbeddedResource = "";
            DisplayName = "";
        }

        public ReportDataSourceCollection DataSources { get; private set; }
        public bool EnableExternalImages { get; set; }
        public bool EnableHyperlinks { get; set; }
        public string ReportEmbeddedResource { get; set; }
        public string DisplayName { get; set; }

        public string ReportPath
        {
            get { return reportPath; }
            set { reportPath = NormalizePath(value); }
        }

        /// <summary>The report's name as shown and used for file names.</summary>
        internal string Title
        {
            get
            {
                if (!string.IsNullOrEmpty(DisplayName)) return DisplayName;
                if (!string.IsNullOrEmpty(reportPath)) return Path.GetFileNameWithoutExtension(reportPath);
                if (!string.IsNullOrEmpty(ReportEmbeddedResource)) return ReportEmbeddedResource;
                return "Report";
            }
        }

        /// <summary>The parameters the .rdlc declares (with the values set so far); without a file, those set so far.</summary>
        public ReportParameterInfoCollection GetParameters()
        {
            var list = new List<ReportParameterInfo>();
            foreach (string name in DeclaredParameters())
            {
                var info = new ReportParameterInfo(name);
                ReportParameter p;
                if (values.TryGetValue(name, out p)) info.Values = p.Values.Cast<string>().ToList();
                list.Add(info);
            }
            foreach (var p in values.Values)
            {
                if (list.Any(i => string.Equals(i.Name, p.Name, StringComparison.OrdinalIgnoreCase))) continue;
                var info = new ReportParameterInfo(p.Name);
                info.Values = p.Values.Cast<string>().ToList();
                list.Add(info);
            }
            return new ReportParameterInfoCollection(list);
        }

        IEnumerable<string> DeclaredParameters()
        {
            if (string.IsNullOrEmpty(reportPath) || !File.Exists(reportPath)) yield break;
            XDocument doc;
            try { doc = XDocument.Load(reportPath); }
            catch (Exception) { yield break; }
            foreach (var e in doc.Descendants().Where(x => x.Name.LocalName == "ReportParameter"))
            {
                var a = e.Attribute("Name");
                if (a != null) yield return a.Value;
            }
        }

        /// <summary>
        /// In Report Viewer, setting a parameter the report definition does not declare raises an
        /// error. This stub keeps any name it is given and skips only null entries and null names.
        /// </summary>
        public void SetParameters(IEnumerable<ReportParameter> parameters)
        {
            if (parameters == null) return;
            foreach (var p in parameters) if (p != null && p.Name != null) values[p.Name] = p;
        }

        public void SetParameters(ReportParameter parameter)
        {
            SetParameters(new[] { parameter });
        }

        /// <summary>
        /// The body is empty in this stub. In Report Viewer, Refresh makes the report process its
        /// data again. Here nothing needs it, because ToText and ShowReport read the data sources
        /// afresh on every call.
        /// </summary>
        public void Refresh() { }

        public byte[] Render(string format)
        {
            string mimeType, encoding, extension;
            string[] streams;
            Warning[] warnings;
            return Render(format, null, out mimeType, out encoding, out extension, out streams, out warnings);
        }

        public byte[] Render(string format, string deviceInfo)
        {
            string mimeType, encoding, extension;
            string[] streams;
            Warning[] warnings;
            return Render(format, deviceInfo, out mimeType, out encoding, out extension, out streams, out warnings);
        }

        /// <summary>The report as text (UTF-8), whatever the format asked for.</summary>
        public byte[] Render(string format, string deviceInfo, out string mimeType, out string encoding, out string fileNameExtension, out string[] streams, out Warning[] warnings)
        {
            mimeType = "text/plain";
            encoding = "utf-8";
            fileNameExtension = "txt";
            streams = new string[0];
            warnings = new[] { new Warning("StandIn", "Rendered as text by the report stand-in; format " + format + " was asked for.") };
            return new UTF8Encoding(false).GetBytes("Format: " + format + Environment.NewLine + ToText());
        }

        /// <summary>
        /// Page rendering, which the program uses for printing: no page can be drawn here, so the
        /// report goes as text to a new file in the print folder and no page stream is made.
        /// </summary>
        public void Render(string format, string deviceInfo, CreateStreamCallback createStream, out Warning[] warnings)
        {
            string folder = PrintFolder();
            Directory.CreateDirectory(folder);
            string file = Path.Combine(folder, Title + "-" + DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") + ".txt");
            var sb = new StringBuilder();
            sb.AppendLine("Format: " + format);
            if (!string.IsNullOrEmpty(deviceInfo)) sb.AppendLine("Device: " + deviceInfo);
            sb.Append(ToText());
            File.WriteAllText(file, sb.ToString(), new UTF8Encoding(false));
            LastPrintFile = file;
            warnings = new[] { new Warning("StandIn", "Written as text to " + file + "; no pages were drawn.") };
        }

        /// <summary>Full path of the last text file written for the printer (empty before the first).</summary>
        public string LastPrintFile { get; private set; }

        public string ToText()
        {
            var w = new StringBuilder();
            w.AppendLine("Report: " + Title);
            if (!string.IsNullOrEmpty(reportPath)) w.AppendLine("File: " + reportPath);
            w.AppendLine("[Parameters]");
            foreach (var p in GetParameters()) w.AppendLine(Csv(p.Name) + "," + Csv(string.Join("; ", p.Values)));
            foreach (var ds in DataSources)
            {
                DataTable t = ds.ToTable();
                w.AppendLine("[Data source " + ds.Name + "] " + (t == null ? "no data" : t.Rows.Count + " rows"));
                if (t == null) continue;
                w.AppendLine(string.Join(",", t.Columns.Cast<DataColumn>().Select(c => Csv(c.ColumnName))));
                foreach (DataRow r in t.Rows)
                {
                    if (r.RowState == DataRowState.Deleted) continue;
                    w.AppendLine(string.Join(",", t.Columns.Cast<DataColumn>().Select(c => Csv(Value(r[c])))));
                }
            }
            return w.ToString();
        }

        /// <summary>
        /// Where printing writes: the ZENBEVEL_PRINT_DIR environment variable, else the PrintFolder
        /// application setting, else zenbevel-print in the temporary folder.
        /// </summary>
        internal static string PrintFolder()
        {
            string dir = Environment.GetEnvironmentVariable("ZENBEVEL_PRINT_DIR");
            if (string.IsNullOrEmpty(dir))
            {
                try { dir = ConfigurationManager.AppSettings["PrintFolder"]; } catch (Exception) { dir = null; }
            }
            if (string.IsNullOrEmpty(dir)) dir = Path.Combine(Path.GetTempPath(), "zenbevel-print");
            return dir;
        }

        static string NormalizePath(string path)
        {
            if (string.IsNullOrEmpty(path) || Path.DirectorySeparatorChar == '\\') return path ?? "";
            string p = path.Replace('\\', '/');
            while (p.Contains("//")) p = p.Replace("//", "/");
            return p;
        }

        internal static string Value(object v)
        {
            if (v == null || v is DBNull) return "";
            if (v is DateTime) return ((DateTime)v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture);
            if (v is byte[]) return "(" + ((byte[])v).Length + " bytes)";
            return Convert.ToString(v, CultureInfo.InvariantCulture);
        }

        static string Csv(string s)
        {
            if (s == null) return "";
            if (s.IndexOfAny(new[] { ',', '"', '\n', '\r' }) < 0) return s;
            return "\"" + s.Replace("\"", "\"\"") + "\"";
        }
    }

    public class ReportViewer : UserControl
    {
        readonly ToolStrip toolBar = new ToolStrip();
        readonly ToolStripButton btnPrint = new ToolStripButton("Print");
        readonly ToolStripButton btnExport = new ToolStripButton("Export");
        readonly ToolStripButton btnRefresh = new ToolStripButton("Refresh");
        readonly ToolStripLabel lblStatus = new ToolStripLabel("");
        readonly SplitContainer split = new SplitContainer();
        readonly DataGridView gridParameters = new DataGridView();
        readonly TabControl tabData = new TabControl();

        public ReportViewer()
        {
            LocalReport = new LocalReport();
            ProcessingMode = ProcessingMode.Local;
            ZoomMode = ZoomMode.Percent;
            ZoomPercent = 100;
            btnPrint.Name = "btnPrint";
            btnExport.Name = "btnExport";
            btnRefresh.Name = "btnRefresh";
            toolBar.Items.AddRange(new ToolStripItem[] { btnPrint, btnExport, btnRefresh, new ToolStripSeparator(), lblStatus });
            toolBar.Dock = DockStyle.Top;
            btnPrint.Click += (s, e) => PrintToFolder();
            btnExport.Click += (s, e) => ExportDialog();
            btnRefresh.Click += (s, e) => RefreshReport();
            gridParameters.Dock = DockStyle.Fill;
            gridParameters.ReadOnly = true;
            gridParameters.AllowUserToAddRows = false;
            gridParameters.RowHeadersVisible = false;
            gridParameters.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill;
            tabData.Dock = DockStyle.Fill;
            split.Dock = DockStyle.Fill;
            split.Orientation = Orientation.Horizontal;
            split.Panel1.Controls.Add(gridParameters);
            split.Panel2.Controls.Add(tabData);
            Controls.Add(split);
            Controls.Add(toolBar);
            Size = new Size(400, 300);
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public LocalReport LocalReport { get; private set; }
        public ProcessingMode ProcessingMode { get; set; }
        public ZoomMode ZoomMode { get; set; }
        public int ZoomPercent { get; set; }
        public DisplayMode DisplayMode { get; private set; }
        public bool ShowToolBar { get { return toolBar.Visible; } set { toolBar.Visible = value; } }
        public bool ShowPrintButton { get { return btnPrint.Visible; } set { btnPrint.Visible = value; } }
        public bool ShowExportButton { get { return btnExport.Visible; } set { btnExport.Visible = value; } }
        public bool ShowRefreshButton { get { return btnRefresh.Visible; } set { btnRefresh.Visible = value; } }
        public bool ShowParameterPrompts { get; set; }
        public bool ShowDocumentMapButton { get; set; }
        public bool ShowFindControls { get; set; }
        public bool ShowZoomControl { get; set; }
        public bool ShowStopButton { get; set; }
        public bool ShowBackButton { get; set; }
        public bool ShowPageNavigationControls { get; set; }
        public bool ShowContextMenu { get; set; }
        public bool ShowCredentialPrompts { get; set; }
        public bool DocumentMapCollapsed { get; set; }

        /// <summary>The status text last shown (for example where a print went).</summary>
        [Browsable(false)]
        public string StatusText { get { return lblStatus.Text; } }

        /// <summary>
        /// This stub only stores the mode. In Report Viewer, PrintLayout switches the view to a
        /// print preview of the pages.
        /// </summary>
        public void SetDisplayMode(DisplayMode mode) { DisplayMode = mode; }

        public void Reset()
        {
            LocalReport = new LocalReport();
            ShowReport();
        }

        public void RefreshReport() { ShowReport(); }

        /// <summary>
        /// In Report Viewer this opens the print dialog and returns the user's choice. This stub
        /// shows no dialog, writes the report text to the print folder straight away and always
        /// returns OK.
        /// </summary>
        public DialogResult PrintDialog()
        {
            PrintToFolder();
            return DialogResult.OK;
        }

        void PrintToFolder()
        {
            Warning[] warnings;
            LocalReport.Render("Image", null, (n, e, enc, m, s) => null, out warnings);
            lblStatus.Text = "Printed to " + LocalReport.LastPrintFile;
        }

        void ExportDialog()
        {
            using (var dlg = new SaveFileDialog())
            {
                dlg.Filter = "Text (*.txt)|*.txt|All files (*.*)|*.*";
                dlg.FileName = LocalReport.Title + ".txt";
                if (dlg.ShowDialog(this) != DialogResult.OK) return;
                File.WriteAllBytes(dlg.FileName, LocalReport.Render("Text"));
                lblStatus.Text = "Exported to " + dlg.FileName;
            }
        }

        void ShowReport()
        {
            var parameters = new DataTable("Parameters");
            parameters.Columns.Add("Parameter");
            parameters.Columns.Add("Value");
            foreach (var p in LocalReport.GetParameters()) parameters.Rows.Add(p.Name, string.Join("; ", p.Values));
            gridParameters.DataSource = parameters;
            tabData.TabPages.Clear();
            foreach (var ds in LocalReport.DataSources)
            {
                var page = new TabPage(ds.Name);
                DataTable t = ds.ToTable();
                if (t == null) page.Controls.Add(new Label { Dock = DockStyle.Fill, Text = "No data" });
                else page.Controls.Add(new DataGridView { Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false, DataSource = t });
                tabData.TabPages.Add(page);
            }
            lblStatus.Text = LocalReport.Title;
        }
    }
}
