// Stand-in for CrystalDecisions.CrystalReports.Engine (Crystal Reports runtime). A ReportDocument
// here holds what the program hands to a report: its file name, data (SetDataSource), parameter
// and formula values, logon settings and print/export settings. It draws no layout: "printing"
// and "exporting" write that data as text (see ReportText). A report file may be a stand-in
// definition (see StandInDefinition) naming the tables/procedure the report reads; those are then
// read through the report's logon when the report is shown, printed or exported.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using CrystalDecisions.Shared;

namespace CrystalDecisions.CrystalReports.Engine
{
    public class ReportDocument : Component
    {
        string fileName = "";
        string name = "";
        bool loaded;
        internal StandInDefinition Definition;
        internal ReportDocument Parent;
        internal ConnectionInfo DocumentLogon = new ConnectionInfo();
        bool dataFetched;

        public ReportDocument()
        {
            Database = new Database(this);
            DataDefinition = new DataDefinition(this);
            ReportDefinition = new ReportDefinition(this);
            Subreports = new Subreports(this);
            PrintOptions = new PrintOptions();
            ExportOptions = new ExportOptions();
            DataSourceConnections = new DataSourceConnections(this);
        }

        public Database Database { get; private set; }
        public DataDefinition DataDefinition { get; private set; }
        public ReportDefinition ReportDefinition { get; private set; }
        public Subreports Subreports { get; private set; }
        public PrintOptions PrintOptions { get; private set; }
        public ExportOptions ExportOptions { get; private set; }
        public DataSourceConnections DataSourceConnections { get; private set; }

        public string FileName { get { return fileName; } }
        public bool IsLoaded { get { return loaded || this is ReportClass; } }
        public bool IsSubreport { get { return Parent != null; } }
        public virtual string Name
        {
            get { return name != "" ? name : Path.GetFileName(fileName); }
            internal set { name = value ?? ""; }
        }

        public string RecordSelectionFormula
        {
            get { return DataDefinition.RecordSelectionFormula; }
            set { DataDefinition.RecordSelectionFormula = value; }
        }

        /// <summary>Full path of the last text file PrintToPrinter wrote (empty before the first print).</summary>
        public string LastPrintFile { get; private set; }

        public virtual void Load(string filename)
        {
            fileName = StandInDefinition.NormalizePath(filename);
            loaded = true;
            dataFetched = false;
            Definition = StandInDefinition.TryRead(fileName);
            if (Definition != null)
            {
                foreach (var t in Definition.Tables)
                    Database.Tables.GetOrAdd(t.Name).Source = t;
                foreach (var s in Definition.Subreports)
                    Subreports.GetOrAdd(s);
            }
        }

        /// <summary>The second argument (open method) changes nothing in the stand-in.</summary>
        public virtual void Load(string filename, object openMethod)
        {
            Load(filename);
        }

        public virtual void SetDataSource(object dataSource)
        {
            if (dataSource is DataSet)
            {
                foreach (DataTable t in ((DataSet)dataSource).Tables)
                    Database.Tables.GetOrAdd(t.TableName).SetDataSource(t);
                return;
            }
            var table = DataFrom.Table(dataSource);
            if (table == null) return;
            Table target = Database.Tables.Find(table.TableName);
            if (target == null && Database.Tables.Count > 0) target = Database.Tables[0];
            if (target == null) target = Database.Tables.GetOrAdd(string.IsNullOrEmpty(table.TableName) ? "Table1" : table.TableName);
            target.SetDataSource(table);
        }

        public virtual void SetDatabaseLogon(string user, string password)
        {
            DocumentLogon.UserID = user;
            DocumentLogon.Password = password;
            dataFetched = false;
        }

        public virtual void SetDatabaseLogon(string user, string password, string server, string database)
        {
            SetDatabaseLogon(user, password, server, database, false);
        }

        public virtual void SetDatabaseLogon(string user, string password, string server, string database, bool ignoreCase)
        {
            DocumentLogon.UserID = user;
            DocumentLogon.Password = password;
            DocumentLogon.ServerName = server;
            DocumentLogon.DatabaseName = database;
            dataFetched = false;
        }

        public virtual void SetParameterValue(string name, object val)
        {
            // Any name is accepted here: an unknown one quietly makes a new parameter field
            // holding the value. Crystal Reports rejects, with an exception, a parameter name the
            // report does not define.
            DataDefinition.ParameterFields[name].SetValue(val);
            dataFetched = false;
        }

        public virtual void SetParameterValue(string name, object val, string subreport)
        {
            if (string.IsNullOrEmpty(subreport)) SetParameterValue(name, val);
            else OpenSubreport(subreport).SetParameterValue(name, val);
        }

        public virtual void SetParameterValue(int index, object val)
        {
            DataDefinition.ParameterFields[index].SetValue(val);
            dataFetched = false;
        }

        public virtual ReportDocument OpenSubreport(string subreportName)
        {
            return Subreports.GetOrAdd(subreportName);
        }

        public virtual void Refresh()
        {
            dataFetched = false;
            foreach (Table t in Database.Tables) t.ClearFetched();
            foreach (ReportDocument s in Subreports) s.Refresh();
        }

        public virtual void Close()
        {
            // This stub only clears the loaded flag. Tables, handed data, parameter values and
            // logon stay, and PrintToPrinter and the exports still work afterwards. Crystal
            // Reports' Close unloads the report and releases its resources.
            loaded = false;
        }

        /// <summary>"Prints" the report: its data and parameter values go, as text, to a new file in the print folder.</summary>
        public virtual void PrintToPrinter(int nCopies, bool collated, int startPageN, int endPageN)
        {
            // No printer is used here. The copy count, collation and page range are only written
            // as words in one text file, written once. Crystal Reports sends that many copies of
            // those pages to the printer.
            string folder = ReportText.PrintFolder();
            Directory.CreateDirectory(folder);
            string baseName = Path.GetFileNameWithoutExtension(Name);
            if (string.IsNullOrEmpty(baseName)) baseName = GetType().Name;
            string file = Path.Combine(folder, baseName + "-" + DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") + ".txt");
            using (var w = new StreamWriter(file, false, System.Text.Encoding.UTF8))
            {
                w.WriteLine("Printer: " + (string.IsNullOrEmpty(PrintOptions.PrinterName) ? "(default)" : PrintOptions.PrinterName));
                w.WriteLine("Copies: " + nCopies + (collated ? " collated" : "") +
                            ((startPageN != 0 || endPageN != 0) ? ", pages " + startPageN + "-" + endPageN : ", all pages"));
                w.WriteLine("Paper: " + PrintOptions.PaperSize + " " + PrintOptions.PaperOrientation +
                            ", margins L" + PrintOptions.PageMargins.leftMargin + " T" + PrintOptions.PageMargins.topMargin +
                            " R" + PrintOptions.PageMargins.rightMargin + " B" + PrintOptions.PageMargins.bottomMargin);
                ReportText.Write(this, w);
            }
            LastPrintFile = file;
        }

        public virtual void ExportToDisk(ExportFormatType formatType, string fileName)
        {
            string dir = Path.GetDirectoryName(Path.GetFullPath(fileName));
            if (!string.IsNullOrEmpty(dir)) Directory.CreateDirectory(dir);
            // The file is UTF-8 text whatever formatType is and whatever extension fileName has,
            // so a name ending in .pdf or .xls still gets text. Crystal Reports writes a document
            // in the chosen format.
            using (var w = new StreamWriter(fileName, false, System.Text.Encoding.UTF8))
            {
                w.WriteLine("Format: " + formatType + " (written as text by the report stand-in)");
                ReportText.Write(this, w);
            }
        }

        public virtual Stream ExportToStream(ExportFormatType formatType)
        {
            // The caller gets a MemoryStream of UTF-8 text without a byte order mark, rewound to
            // position 0. Crystal Reports returns a document in formatType.
            var ms = new MemoryStream();
            var w = new StreamWriter(ms, new System.Text.UTF8Encoding(false));
            w.WriteLine("Format: " + formatType + " (written as text by the report stand-in)");
            ReportText.Write(this, w);
            w.Flush();
            ms.Position = 0;
            return ms;
        }

        public virtual void Export()
        {
            Export(ExportOptions);
        }

        public virtual void Export(ExportOptions options)
        {
            var disk = options == null ? null : options.ExportDestinationOptions as DiskFileDestinationOptions;
            if (disk == null || string.IsNullOrEmpty(disk.DiskFileName))
                throw new InvalidOperationException("No export file name is set.");
            ExportToDisk(options.ExportFormatType, disk.DiskFileName);
        }

        /// <summary>Reads the tables that a stand-in definition names and that were given no data.</summary>
        internal void EnsureData()
        {
            if (dataFetched) return;
            foreach (Table t in Database.Tables) t.Fetch();
            dataFetched = true;
        }

        internal ConnectionInfo EffectiveLogon(Table table)
        {
            var candidates = new List<ConnectionInfo>();
            if (table != null && table.LogOnInfo != null) candidates.Add(table.LogOnInfo.ConnectionInfo);
            candidates.Add(DocumentLogon);
            candidates.Add(DataSourceConnections.First.Info);
            if (Parent != null) candidates.Add(Parent.EffectiveLogon(null));
            var result = new ConnectionInfo();
            foreach (var c in candidates)
            {
                if (c == null) continue;
                if (result.ServerName == "" && !string.IsNullOrEmpty(c.ServerName)) result.ServerName = c.ServerName;
                if (result.DatabaseName == "" && !string.IsNullOrEmpty(c.DatabaseName)) result.DatabaseName = c.DatabaseName;
                if (result.UserID == "" && !string.IsNullOrEmpty(c.UserID)) result.UserID = c.UserID;
                if (result.Password == "" && !string.IsNullOrEmpty(c.Password)) result.Password = c.Password;
                if (c.IntegratedSecurity) result.IntegratedSecurity = true;
            }
            return result;
        }
    }

    /// <summary>Base of the program's typed report classes (crpt.../rpt...): a report with no layout of its own.</summary>
    public class ReportClass : ReportDocument
    {
        string resourceName = "";
        public virtual string ResourceName { get { return resourceName; } set { resourceName = value ?? ""; } }
        public virtual bool NewGenerator { get; set; }
        public virtual string FullResourceName { get { return ResourceName; } set { } }
        public override string Name { get { return ResourceName; } }
    }

    public class Database
    {
        internal Database(ReportDocument owner) { Tables = new Tables(owner); }
        public Tables Tables { get; private set; }
    }

    public class Tables : IEnumerable
    {
        readonly ReportDocument owner;
        readonly List<Table> items = new List<Table>();
        internal Tables(ReportDocument owner) { this.owner = owner; }
        public int Count { get { return items.Count; } }
        public Table this[int index] { get { return items[index]; } }
        public Table this[string name]
        {
            get
            {
                var t = Find(name);
                if (t == null) throw new ArgumentException("The report has no table named '" + name + "'.");
                return t;
            }
        }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
        internal Table Find(string name)
        {
            return items.Find(t => string.Equals(t.Name, name, StringComparison.OrdinalIgnoreCase));
        }
        internal Table GetOrAdd(string name)
        {
            var t = Find(name);
            if (t == null) { t = new Table(owner, name); items.Add(t); }
            return t;
        }
    }

    public class Table
    {
        readonly ReportDocument owner;
        DataTable given;
        DataTable fetched;
        internal StandInTable Source;
        internal string FetchError;

        internal Table(ReportDocument owner, string name)
        {
            this.owner = owner;
            Name = name;
            Location = name;
            LogOnInfo = new TableLogOnInfo { TableName = name };
        }

        public string Name { get; private set; }
        public string Location { get; set; }
        public TableLogOnInfo LogOnInfo { get; private set; }

        public void ApplyLogOnInfo(TableLogOnInfo logonInfo)
        {
            if (logonInfo == null) return;
            LogOnInfo = new TableLogOnInfo
            {
                TableName = Name,
                ReportName = logonInfo.ReportName,
                ConnectionInfo = logonInfo.ConnectionInfo == null ? new ConnectionInfo() : logonInfo.ConnectionInfo.Copy()
            };
            fetched = null;
        }

        public bool TestConnectivity()
        {
            string cs = owner.EffectiveLogon(this).ToConnectionString();
            if (cs == "") return false;
            try { using (var c = new SqlConnection(cs)) { c.Open(); } return true; }
            catch (Exception) { return false; }
        }

        public void SetDataSource(object dataSource)
        {
            given = DataFrom.Table(dataSource);
            fetched = null;
        }

        /// <summary>The rows the report shows for this table: the data handed to it, else what was read for it.</summary>
        internal DataTable Data { get { return given ?? fetched; } }

        internal void ClearFetched() { fetched = null; FetchError = null; }

        internal void Fetch()
        {
            if (given != null || fetched != null || Source == null) return;
            FetchError = null;
            string cs = owner.EffectiveLogon(this).ToConnectionString();
            if (cs == "") { FetchError = "no logon information"; return; }
            try
            {
                using (var con = new SqlConnection(cs))
                using (var cmd = Source.BuildCommand(owner.DataDefinition.ParameterFields))
                {
                    cmd.Connection = con;
                    var t = new DataTable(Name);
                    using (var da = new SqlDataAdapter(cmd)) da.Fill(t);
                    fetched = t;
                }
            }
            catch (Exception ex)
            {
                FetchError = ex.Message;
            }
        }
    }

    public class DataDefinition
    {
        internal DataDefinition(ReportDocument owner)
        {
            ParameterFields = new ParameterFieldDefinitions(owner);
            FormulaFields = new FormulaFieldDefinitions();
            RecordSelectionFormula = "";
            GroupSelectionFormula = "";
        }
        public ParameterFieldDefinitions ParameterFields { get; private set; }
        public FormulaFieldDefinitions FormulaFields { get; private set; }
        public string RecordSelectionFormula { get; set; }
        public string GroupSelectionFormula { get; set; }
    }

    /// <summary>
    /// The report's parameter fields. With no layout to declare them, a field is made the first time
    /// it is asked for, by name or by position.
    /// </summary>
    public class ParameterFieldDefinitions : IEnumerable
    {
        readonly ReportDocument owner;
        readonly List<ParameterFieldDefinition> items = new List<ParameterFieldDefinition>();
        internal ParameterFieldDefinitions(ReportDocument owner) { this.owner = owner; }
        public int Count { get { return items.Count; } }
        public ParameterFieldDefinition this[int index]
        {
            get
            {
                while (items.Count <= index) items.Add(new ParameterFieldDefinition(owner, "Parameter" + (items.Count + 1)));
                return items[index];
            }
        }
        public ParameterFieldDefinition this[string name]
        {
            get
            {
                var p = items.Find(x => string.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase));
                if (p == null) { p = new ParameterFieldDefinition(owner, name); items.Add(p); }
                return p;
            }
        }
        public ParameterFieldDefinition this[string name, string subreportName]
        {
            get { return string.IsNullOrEmpty(subreportName) ? this[name] : owner.OpenSubreport(subreportName).DataDefinition.ParameterFields[name]; }
        }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
    }

    public class ParameterFieldDefinition : IParameterField
    {
        readonly ReportDocument owner;
        internal ParameterFieldDefinition(ReportDocument owner, string name)
        {
            this.owner = owner;
            Name = name;
            CurrentValues = new ParameterValues();
            DefaultValues = new ParameterValues();
        }
        public string Name { get; private set; }
        public string ParameterFieldName { get { return Name; } }
        public string FormulaName { get { return "{?" + Name + "}"; } }
        public string ReportName { get { return owner.IsSubreport ? owner.Name : ""; } }
        public ParameterValues CurrentValues { get; private set; }
        public ParameterValues DefaultValues { get; private set; }
        public bool HasCurrentValue { get { return CurrentValues.Count > 0; } }

        /// <summary>Takes a copy of the values as they are now.</summary>
        public void ApplyCurrentValues(ParameterValues currentValues)
        {
            CurrentValues = currentValues == null ? new ParameterValues() : currentValues.Snapshot();
        }

        public void ApplyDefaultValues(ParameterValues defaultValues)
        {
            DefaultValues = defaultValues == null ? new ParameterValues() : defaultValues.Snapshot();
        }

        internal void SetValue(object val)
        {
            var values = new ParameterValues();
            if (val is ParameterValues) values = ((ParameterValues)val).Snapshot();
            else if (val is ParameterValue) values.Add(((ParameterValue)val).CloneValue());
            else if (val is Array && !(val is byte[])) foreach (var v in (Array)val) values.AddValue(v);
            else values.AddValue(val);
            CurrentValues = values;
        }

        /// <summary>The value handed to a database query for this parameter.</summary>
        internal object QueryValue
        {
            get
            {
                if (CurrentValues.Count == 0) return DBNull.Value;
                var d = CurrentValues[CurrentValues.Count - 1] as ParameterDiscreteValue;
                return d == null || d.Value == null ? DBNull.Value : d.Value;
            }
        }
    }

    public class FormulaFieldDefinitions : IEnumerable
    {
        readonly List<FormulaFieldDefinition> items = new List<FormulaFieldDefinition>();
        public int Count { get { return items.Count; } }
        public FormulaFieldDefinition this[int index]
        {
            get
            {
                while (items.Count <= index) items.Add(new FormulaFieldDefinition("Formula" + (items.Count + 1)));
                return items[index];
            }
        }
        public FormulaFieldDefinition this[string name]
        {
            get
            {
                var f = items.Find(x => string.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase));
                if (f == null) { f = new FormulaFieldDefinition(name); items.Add(f); }
                return f;
            }
        }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
    }

    public class FormulaFieldDefinition
    {
        internal FormulaFieldDefinition(string name) { Name = name; Text = ""; }
        public string Name { get; private set; }
        public string FormulaName { get { return "{@" + Name + "}"; } }
        public string Text { get; set; }
    }

    public class ReportDefinition
    {
        internal ReportDefinition(ReportDocument owner)
        {
            Sections = new Sections();
            ReportObjects = new ReportObjects(Sections);
        }
        public Sections Sections { get; private set; }
        public ReportObjects ReportObjects { get; private set; }
    }

    /// <summary>The report's sections. With no layout, a section is made the first time it is asked for.</summary>
    public class Sections : IEnumerable
    {
        readonly List<Section> items = new List<Section>();
        public int Count { get { return items.Count; } }
        public Section this[int index]
        {
            get
            {
                while (items.Count <= index) items.Add(new Section("Section" + (items.Count + 1)));
                return items[index];
            }
        }
        public Section this[string name]
        {
            get
            {
                var s = items.Find(x => string.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase));
                if (s == null) { s = new Section(name); items.Add(s); }
                return s;
            }
        }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
        internal IEnumerable<Section> All { get { return items; } }
    }

    public class Section
    {
        internal Section(string name)
        {
            Name = name;
            ReportObjects = new ReportObjects(this);
            SectionFormat = new SectionFormat();
        }
        public string Name { get; private set; }
        public int Height { get; set; }
        public ReportObjects ReportObjects { get; private set; }
        public SectionFormat SectionFormat { get; private set; }
    }

    public class SectionFormat
    {
        public bool EnableSuppress { get; set; }
        public bool EnableKeepTogether { get; set; }
        public bool EnableNewPageAfter { get; set; }
        public bool EnableNewPageBefore { get; set; }
        public System.Drawing.Color BackgroundColor { get; set; }
    }

    /// <summary>
    /// Objects of a section (or of the whole report). An object asked for by a name no layout gave
    /// is made then, as a text object.
    /// </summary>
    public class ReportObjects : IEnumerable
    {
        readonly Section section;
        readonly Sections allSections;
        readonly List<ReportObject> items = new List<ReportObject>();
        internal ReportObjects(Section section) { this.section = section; }
        internal ReportObjects(Sections sections) { allSections = sections; }

        List<ReportObject> List
        {
            get
            {
                if (allSections == null) return items;
                var all = new List<ReportObject>();
                foreach (var s in allSections.All) all.AddRange(s.ReportObjects.items);
                return all;
            }
        }
        public int Count { get { return List.Count; } }
        public ReportObject this[int index] { get { return List[index]; } }
        public ReportObject this[string name]
        {
            get
            {
                var o = List.Find(x => string.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase));
                if (o == null)
                {
                    // Crystal Reports finds only objects its layout defines. Here an unknown name
                    // makes and keeps a TextObject, so casting the result to FieldObject,
                    // PictureObject or another kind throws InvalidCastException.
                    o = new TextObject(name);
                    var target = section ?? allSections[0];
                    target.ReportObjects.items.Add(o);
                }
                return o;
            }
        }
        public IEnumerator GetEnumerator() { return List.GetEnumerator(); }
        internal void AddSubreport(ReportObject o) { items.Add(o); }
    }

    public class ObjectFormat
    {
        public bool EnableSuppress { get; set; }
        public bool EnableCanGrow { get; set; }
        public bool EnableKeepTogether { get; set; }
        public string CssClass { get; set; }
    }

    public abstract class ReportObject
    {
        protected ReportObject(string name, ReportObjectKind kind) { Name = name; Kind = kind; ObjectFormat = new ObjectFormat(); }
        public string Name { get; private set; }
        public ReportObjectKind Kind { get; private set; }
        public ObjectFormat ObjectFormat { get; private set; }
        public int Left { get; set; }
        public int Top { get; set; }
        public int Width { get; set; }
        public int Height { get; set; }
    }

    public class TextObject : ReportObject
    {
        internal TextObject(string name) : base(name, ReportObjectKind.TextObject) { Text = ""; }
        public string Text { get; set; }
        public System.Drawing.Color Color { get; set; }
        public System.Drawing.Font Font { get; private set; }
        public void ApplyFont(System.Drawing.Font font) { Font = font; }
    }

    public class FieldObject : ReportObject
    {
        internal FieldObject(string name) : base(name, ReportObjectKind.FieldObject) { }
        public object DataSource { get; set; }
        public System.Drawing.Color Color { get; set; }
    }

    public class PictureObject : ReportObject
    {
        internal PictureObject(string name) : base(name, ReportObjectKind.PictureObject) { }
    }

    public class BoxObject : ReportObject
    {
        internal BoxObject(string name) : base(name, ReportObjectKind.BoxObject) { }
    }

    public class LineObject : ReportObject
    {
        internal LineObject(string name) : base(name, ReportObjectKind.LineObject) { }
    }

    public class SubreportObject : ReportObject
    {
        readonly ReportDocument owner;
        internal SubreportObject(ReportDocument owner, string name) : base(name, ReportObjectKind.SubreportObject)
        {
            this.owner = owner;
            SubreportName = name;
        }
        public string SubreportName { get; private set; }
        public ReportDocument OpenSubreport(string subreportName) { return owner.OpenSubreport(subreportName); }
    }

    /// <summary>The report's subreports: those its stand-in definition names, and those the program opens by name.</summary>
    public class Subreports : IEnumerable
    {
        readonly ReportDocument owner;
        readonly List<ReportDocument> items = new List<ReportDocument>();
        internal Subreports(ReportDocument owner) { this.owner = owner; }
        public int Count { get { return items.Count; } }
        public ReportDocument this[int index] { get { return items[index]; } }
        public ReportDocument this[string name] { get { return GetOrAdd(name); } }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }

        internal ReportDocument GetOrAdd(string name)
        {
            var s = items.Find(x => string.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase));
            if (s != null) return s;
            s = new ReportDocument();
            s.Parent = owner;
            s.Name = name;
            if (owner.Definition != null)
            {
                foreach (var t in owner.Definition.TablesOf(name))
                    s.Database.Tables.GetOrAdd(t.Name).Source = t;
            }
            items.Add(s);
            // Each subreport sits in a subreport object of its own section, as the program's loops expect.
            owner.ReportDefinition.Sections["Subreport " + name].ReportObjects.AddSubreport(new SubreportObject(owner, name));
            return s;
        }
    }

    public class PrintOptions
    {
        public PrintOptions() { PrinterName = ""; }
        public string PrinterName { get; set; }
        public PaperSize PaperSize { get; set; }
        public PaperOrientation PaperOrientation { get; set; }
        public PageMargins PageMargins { get; private set; }
        public int PageContentHeight { get; set; }
        public int PageContentWidth { get; set; }
        public void ApplyPageMargins(PageMargins margins) { PageMargins = margins; }
    }

    public class DataSourceConnections : IEnumerable
    {
        readonly ReportDocument owner;
        readonly List<ReportConnection> items = new List<ReportConnection>();
        internal DataSourceConnections(ReportDocument owner) { this.owner = owner; }
        public int Count { get { return Math.Max(1, items.Count); } }
        public IConnectionInfo this[int index]
        {
            get
            {
                while (items.Count <= index) items.Add(new ReportConnection(owner));
                return items[index];
            }
        }
        internal ReportConnection First { get { return (ReportConnection)this[0]; } }
        public IEnumerator GetEnumerator() { var _ = this[0]; return items.GetEnumerator(); }
    }

    /// <summary>A report's database connection: where its tables are read from.</summary>
    public class ReportConnection : IConnectionInfo
    {
        readonly ReportDocument owner;
        internal ConnectionInfo Info = new ConnectionInfo();
        internal ReportConnection(ReportDocument owner) { this.owner = owner; }
        public string ServerName { get { return Info.ServerName; } }
        public string DatabaseName { get { return Info.DatabaseName; } }
        public string UserID { get { return Info.UserID; } }
        public string Password { get { return Info.Password; } }

        public void SetConnection(string server, string database, bool useIntegratedSecurity)
        {
            Info.ServerName = server ?? "";
            Info.DatabaseName = database ?? "";
            Info.IntegratedSecurity = useIntegratedSecurity;
            owner.Refresh();
        }

        public void SetConnection(string server, string database, string user, string password)
        {
            Info.ServerName = server ?? "";
            Info.DatabaseName = database ?? "";
            Info.UserID = user ?? "";
            Info.Password = password ?? "";
            Info.IntegratedSecurity = false;
            owner.Refresh();
        }

        public void SetLogon(string user, string password)
        {
            Info.UserID = user ?? "";
            Info.Password = password ?? "";
            owner.Refresh();
        }
    }

    static class DataFrom
    {
        /// <summary>A DataTable for what the program hands over as a report's data.</summary>
        internal static DataTable Table(object source)
        {
            if (source == null) return null;
            if (source is DataTable) return (DataTable)source;
            if (source is DataView) return ((DataView)source).ToTable();
            if (source is DataSet) return ((DataSet)source).Tables.Count > 0 ? ((DataSet)source).Tables[0] : null;
            if (source is IDataReader)
            {
                var t = new DataTable();
                t.Load((IDataReader)source);
                return t;
            }
            if (source is IEnumerable && !(source is string))
            {
                var t = new DataTable();
                PropertyDescriptorCollection props = null;
                foreach (var item in (IEnumerable)source)
                {
                    if (item == null) continue;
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
}
