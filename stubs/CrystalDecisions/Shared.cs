// Stand-in for CrystalDecisions.Shared (Crystal Reports runtime): parameter values, logon and
// connection settings, export settings and the small enums the program names. Plain data holders
// written from the program's calls.
using System;
using System.Collections;
using System.Collections.Generic;

namespace CrystalDecisions.Shared
{
    public abstract class ParameterValue
    {
        public abstract ParameterValue CloneValue();
        public abstract string DisplayText { get; }
    }

    public class ParameterDiscreteValue : ParameterValue
    {
        public object Value { get; set; }
        public string Description { get; set; }
        public override ParameterValue CloneValue() { return new ParameterDiscreteValue { Value = Value, Description = Description }; }
        public override string DisplayText { get { return TextOf.Value(Value); } }
    }

    public class ParameterRangeValue : ParameterValue
    {
        public object StartValue { get; set; }
        public object EndValue { get; set; }
        public override ParameterValue CloneValue() { return new ParameterRangeValue { StartValue = StartValue, EndValue = EndValue }; }
        public override string DisplayText { get { return TextOf.Value(StartValue) + " .. " + TextOf.Value(EndValue); } }
    }

    public class ParameterValues : IEnumerable
    {
        readonly List<ParameterValue> items = new List<ParameterValue>();
        public int Count { get { return items.Count; } }
        public ParameterValue this[int index] { get { return items[index]; } }
        public void Add(ParameterValue value) { items.Add(value); }
        public void AddValue(object value) { items.Add(new ParameterDiscreteValue { Value = value }); }
        public void Clear() { items.Clear(); }
        public bool IsNoValue { get { return items.Count == 0; } }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }

        /// <summary>A copy holding copies of the values as they are now (callers reuse one value object).</summary>
        public ParameterValues Snapshot()
        {
            // Snapshot and DisplayText are this stub's own members; the library's ParameterValues
            // collection has neither, so calls to them work only with the stub.
            var copy = new ParameterValues();
            foreach (var v in items) copy.items.Add(v == null ? null : v.CloneValue());
            return copy;
        }

        /// <summary>The text shown for a parameter: its last value (a discrete parameter holds one).</summary>
        public string DisplayText
        {
            get { return items.Count == 0 || items[items.Count - 1] == null ? "" : items[items.Count - 1].DisplayText; }
        }
    }

    public interface IParameterField
    {
        string Name { get; }
        string ParameterFieldName { get; }
        string ReportName { get; }
        ParameterValues CurrentValues { get; }
    }

    public class ParameterField : IParameterField
    {
        public ParameterField() { CurrentValues = new ParameterValues(); DefaultValues = new ParameterValues(); ReportName = ""; }
        public string Name { get { return ParameterFieldName; } set { ParameterFieldName = value; } }
        public string ParameterFieldName { get; set; }
        public string ReportName { get; set; }
        public string PromptText { get; set; }
        public ParameterValues CurrentValues { get; set; }
        public ParameterValues DefaultValues { get; set; }
    }

    public class ParameterFields : IEnumerable
    {
        readonly List<ParameterField> items = new List<ParameterField>();
        public int Count { get { return items.Count; } }
        public ParameterField this[int index] { get { return items[index]; } }
        public ParameterField this[string name]
        {
            get { return items.Find(p => string.Equals(p.ParameterFieldName, name, StringComparison.OrdinalIgnoreCase)); }
        }
        public void Add(ParameterField field) { items.Add(field); }
        public void Clear() { items.Clear(); }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
    }

    public class ConnectionInfo
    {
        public ConnectionInfo() { ServerName = ""; DatabaseName = ""; UserID = ""; Password = ""; }
        public string ServerName { get; set; }
        public string DatabaseName { get; set; }
        public string UserID { get; set; }
        public string Password { get; set; }
        public bool IntegratedSecurity { get; set; }
        public bool AllowCustomConnection { get; set; }

        public ConnectionInfo Copy()
        {
            return new ConnectionInfo { ServerName = ServerName, DatabaseName = DatabaseName, UserID = UserID, Password = Password, IntegratedSecurity = IntegratedSecurity };
        }

        /// <summary>SqlClient connection string for these settings (empty when no server is set).</summary>
        public string ToConnectionString()
        {
            // ToConnectionString is a member of this stub only; the library's ConnectionInfo has
            // no such method, so calls to it work only with the stub.
            if (string.IsNullOrEmpty(ServerName)) return "";
            var b = new System.Data.SqlClient.SqlConnectionStringBuilder();
            b.DataSource = ServerName;
            if (!string.IsNullOrEmpty(DatabaseName)) b.InitialCatalog = DatabaseName;
            if (IntegratedSecurity) b.IntegratedSecurity = true;
            else { b.UserID = UserID ?? ""; b.Password = Password ?? ""; }
            return b.ConnectionString;
        }
    }

    public class TableLogOnInfo
    {
        public TableLogOnInfo() { ConnectionInfo = new ConnectionInfo(); TableName = ""; ReportName = ""; }
        public ConnectionInfo ConnectionInfo { get; set; }
        public string TableName { get; set; }
        public string ReportName { get; set; }
    }

    public class TableLogOnInfos : IEnumerable
    {
        readonly List<TableLogOnInfo> items = new List<TableLogOnInfo>();
        public int Count { get { return items.Count; } }
        public TableLogOnInfo this[int index] { get { return items[index]; } }
        public void Add(TableLogOnInfo info) { items.Add(info); }
        public void Clear() { items.Clear(); }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
    }

    public interface IConnectionInfo
    {
        string ServerName { get; }
        string DatabaseName { get; }
        string UserID { get; }
        string Password { get; }
        void SetConnection(string server, string database, bool useIntegratedSecurity);
        void SetConnection(string server, string database, string user, string password);
        void SetLogon(string user, string password);
    }

    public enum ExportFormatType
    {
        NoFormat = 0, CrystalReport = 1, RichText = 2, WordForWindows = 3, Excel = 4, PortableDocFormat = 5,
        HTML32 = 6, HTML40 = 7, ExcelRecord = 8, Text = 9, CharacterSeparatedValues = 10, TabSeperatedText = 11,
        EditableRTF = 12, Xml = 13, RPTR = 14, ExcelWorkbook = 15
    }

    public enum ExportDestinationType { NoDestination = 0, DiskFile = 1, ExchangeFolder = 2, MicrosoftMail = 3 }

    public interface IExportFormatOptions { }

    public class DiskFileDestinationOptions
    {
        public string DiskFileName { get; set; }
    }

    public class ExportOptions
    {
        public ExportFormatType ExportFormatType { get; set; }
        public ExportDestinationType ExportDestinationType { get; set; }
        public object ExportDestinationOptions { get; set; }
        public object DestinationOptions { get { return ExportDestinationOptions; } set { ExportDestinationOptions = value; } }
        public IExportFormatOptions ExportFormatOptions { get; set; }
        public IExportFormatOptions FormatOptions { get { return ExportFormatOptions; } set { ExportFormatOptions = value; } }
    }

    public enum ReportObjectKind
    {
        FieldObject = 1, TextObject = 2, LineObject = 3, BoxObject = 4, SubreportObject = 5, CrossTabObject = 6,
        BlobFieldObject = 7, ChartObject = 8, MapObject = 9, OlapGridObject = 10, PictureObject = 11, FieldHeadingObject = 12
    }

    public enum PaperOrientation { DefaultPaperOrientation = 0, Portrait = 1, Landscape = 2 }

    /// <summary>
    /// This stub lists only five sizes, while the library's PaperSize has many more members,
    /// numbered after the Windows paper codes as these five are.
    /// </summary>
    public enum PaperSize { DefaultPaperSize = 0, PaperLetter = 1, PaperLegal = 5, PaperA4 = 9, PaperA5 = 11 }

    public struct PageMargins
    {
        public PageMargins(int leftMargin, int topMargin, int rightMargin, int bottomMargin)
        { this.leftMargin = leftMargin; this.topMargin = topMargin; this.rightMargin = rightMargin; this.bottomMargin = bottomMargin; }
        public int leftMargin;
        public int topMargin;
        public int rightMargin;
        public int bottomMargin;
    }

    /// <summary>A viewer's request (used by cached reports to build their cache key).</summary>
    public class RequestContext
    {
        public string ReportPath { get; set; }
    }

    static class TextOf
    {
        internal static string Value(object v)
        {
            if (v == null || v is DBNull) return "";
            if (v is DateTime) return ((DateTime)v).ToString("yyyy-MM-dd HH:mm:ss");
            return Convert.ToString(v, System.Globalization.CultureInfo.InvariantCulture);
        }
    }
}
