// Stand-in for the Jet OLE DB 4.0 provider reading an Excel workbook (System.Data.OleDb's
// OleDbConnection, OleDbDataAdapter and OleDbSchemaGuid with "Provider=Microsoft.Jet.OLEDB.4.0;
// Data Source=FILE;Extended Properties="Excel 8.0;HDR=Yes;IMEX=1;""). Mono's System.Data.OleDb is
// not implemented, so the loader screens import this namespace instead. Only what they call is
// here: the worksheets as tables (schema rowset "Tables", names "Sheet1$" in name order, as Jet
// lists them) and "SELECT [DISTINCT] * FROM [Sheet1$]" filled into a DataTable or DataSet.
// The workbook (.xls or .xlsx) is read with ExcelDataReader; with HDR=Yes the first row names the
// columns (F1, F2, ... where a heading is empty); a column holds numbers (Double) or dates when the
// first eight rows hold only those, else text, as Jet's type guessing with IMEX=1 gives.
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using ExcelDataReader;

namespace Microsoft.Jet.OLEDB {

    public static class OleDbSchemaGuid {
        public static readonly Guid Tables = new Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d");
    }

    public class OleDbConnection : IDisposable {

        private readonly DbConnectionStringBuilder builder;
        private DataSet workbook;

        public OleDbConnection(string connectionString) {
            builder = new DbConnectionStringBuilder { ConnectionString = connectionString };
            ConnectionString = connectionString;
        }

        public string ConnectionString { get; set; }

        public ConnectionState State {
            get { return workbook == null ? ConnectionState.Closed : ConnectionState.Open; }
        }

        /// <summary>Opens the workbook named by Data Source; Jet adds the .xls extension when the name has none.</summary>
        public void Open() {
            string path = Get("Data Source");
            if (!File.Exists(path)) {
                foreach (string ext in new[] { ".xls", ".xlsx" }) {
                    if (File.Exists(path + ext)) { path += ext; break; }
                }
            }
            if (!File.Exists(path))
                throw new InvalidOperationException("The Microsoft Jet database engine could not find the object '" + path + "'.");
            bool header = Get("Extended Properties").IndexOf("HDR=No", StringComparison.OrdinalIgnoreCase) < 0;
            using (FileStream stream = File.Open(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            using (IExcelDataReader reader = ExcelReaderFactory.CreateReader(stream)) {
                var ds = new DataSet();
                do {
                    ds.Tables.Add(ReadSheet(reader, header));
                } while (reader.NextResult());
                workbook = ds;
            }
        }

        public void Close() {
            workbook = null;
        }

        public void Dispose() {
            Close();
        }

        /// <summary>The "Tables" schema rowset: one row a worksheet (TABLE_NAME "Name$", TABLE_TYPE "TABLE").</summary>
        public DataTable GetOleDbSchemaTable(Guid schema, object[] restrictions) {
            EnsureOpen();
            if (schema != OleDbSchemaGuid.Tables)
                throw new NotSupportedException("Only the Tables schema rowset is supported.");
            var dt = new DataTable("Tables");
            dt.Columns.Add("TABLE_CATALOG", typeof(string));
            dt.Columns.Add("TABLE_SCHEMA", typeof(string));
            dt.Columns.Add("TABLE_NAME", typeof(string));
            dt.Columns.Add("TABLE_TYPE", typeof(string));
            foreach (string name in workbook.Tables.Cast<DataTable>().Select(t => t.TableName + "$").OrderBy(n => n, StringComparer.OrdinalIgnoreCase))
                dt.Rows.Add(null, null, name, "TABLE");
            return dt;
        }

        internal DataTable Select(string sql) {
            EnsureOpen();
            Match m = Regex.Match(sql, @"^\s*SELECT\s+(DISTINCT\s+)?\*\s+FROM\s+\[([^\]]+)\]\s*$", RegexOptions.IgnoreCase);
            if (!m.Success)
                throw new NotSupportedException("Only SELECT [DISTINCT] * FROM [Sheet$] is supported: " + sql);
            string name = m.Groups[2].Value.TrimEnd('$');
            DataTable sheet = workbook.Tables.Cast<DataTable>().FirstOrDefault(t => string.Equals(t.TableName, name, StringComparison.OrdinalIgnoreCase));
            if (sheet == null)
                throw new InvalidOperationException("The Microsoft Jet database engine could not find the object '" + m.Groups[2].Value + "'.");
            return m.Groups[1].Success ? sheet.DefaultView.ToTable(true) : sheet.Copy();
        }

        private void EnsureOpen() {
            if (workbook == null)
                throw new InvalidOperationException("The connection is closed.");
        }

        private string Get(string key) {
            object value;
            return builder.TryGetValue(key, out value) ? Convert.ToString(value) : "";
        }

        private static DataTable ReadSheet(IExcelDataReader reader, bool header) {
            var rows = new List<object[]>();
            while (reader.Read()) {
                var values = new object[reader.FieldCount];
                for (int i = 0; i < values.Length; i++)
                    values[i] = reader.GetValue(i);
                rows.Add(values);
            }
            int width = rows.Count == 0 ? 0 : rows.Max(r => Array.FindLastIndex(r, v => !IsEmpty(v)) + 1);
            object[] names = header && rows.Count > 0 ? rows[0] : new object[0];
            List<object[]> data = header && rows.Count > 0 ? rows.Skip(1).ToList() : rows;
            data = data.Take(data.FindLastIndex(r => r.Any(v => !IsEmpty(v))) + 1).ToList();

            var dt = new DataTable(reader.Name);
            for (int c = 0; c < width; c++) {
                string name = c < names.Length && !IsEmpty(names[c]) ? Convert.ToString(names[c], CultureInfo.InvariantCulture).Trim() : "F" + (c + 1);
                while (dt.Columns.Contains(name)) name += "1";
                dt.Columns.Add(name, GuessType(data, c));
            }
            foreach (object[] r in data) {
                DataRow row = dt.NewRow();
                for (int c = 0; c < width; c++) {
                    object v = c < r.Length ? r[c] : null;
                    if (IsEmpty(v)) continue;
                    Type t = dt.Columns[c].DataType;
                    row[c] = t == typeof(string) ? Text(v) : Convert.ChangeType(v, t, CultureInfo.InvariantCulture);
                }
                dt.Rows.Add(row);
            }
            return dt;
        }

        private static Type GuessType(List<object[]> data, int column) {
            List<object> sample = data.Take(8).Select(r => column < r.Length ? r[column] : null).Where(v => !IsEmpty(v)).ToList();
            if (sample.Count > 0 && sample.All(v => v is double || v is int || v is decimal)) return typeof(double);
            if (sample.Count > 0 && sample.All(v => v is DateTime)) return typeof(DateTime);
            if (sample.Count > 0 && sample.All(v => v is bool)) return typeof(bool);
            return typeof(string);
        }

        private static string Text(object v) {
            if (v is DateTime) return ((DateTime)v).ToString("d", CultureInfo.CurrentCulture);
            return Convert.ToString(v, CultureInfo.CurrentCulture);
        }

        private static bool IsEmpty(object v) {
            return v == null || v is DBNull || (v is string && ((string)v).Length == 0);
        }
    }

    public class OleDbDataAdapter : IDisposable {

        private readonly string selectCommandText;
        private readonly OleDbConnection connection;

        public OleDbDataAdapter(string selectCommandText, OleDbConnection selectConnection) {
            this.selectCommandText = selectCommandText;
            connection = selectConnection;
        }

        /// <summary>Adds the selected rows to the table (its columns come from the sheet where it has none).</summary>
        public int Fill(DataTable dataTable) {
            DataTable result = connection.Select(selectCommandText);
            dataTable.Merge(result, false, MissingSchemaAction.Add);
            return result.Rows.Count;
        }

        /// <summary>Fills the table "Table" of the data set, as a data adapter names its first result.</summary>
        public int Fill(DataSet dataSet) {
            DataTable table = dataSet.Tables.Contains("Table") ? dataSet.Tables["Table"] : dataSet.Tables.Add("Table");
            return Fill(table);
        }

        public void Dispose() {
        }
    }
}
