// Part of the Crystal Reports runtime stand-in (CrystalDecisions.*): the stand-in's own report
// file format and its text output.
//
// A report file in the stand-in's format names only the data a report reads, no layout:
//
//   # Crystal stand-in report definition
//   table Supplier Ledger = SELECT * FROM vwvendorLedger
//   table Invoice = exec spSalesInvoiceNew
//   subreport ReportHeader.rpt
//   table Company = SELECT ... WHERE shop_id = {?ShopId}
//
// "table NAME = SELECT ..." reads that query ({?Param} stands for the value of report parameter
// Param, sent as a query parameter); "table NAME = exec PROC" calls the stored procedure with the
// report's parameters whose names start with @. Lines that begin with white space continue the
// previous one. A "subreport NAME" line starts the tables of that subreport. Any other file (a real
// .rpt, or none at all) gives a report with no tables of its own: it shows the data and parameter
// values the program hands to it.
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Data;
using System.Data.SqlClient;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using CrystalDecisions.CrystalReports.Engine;
using CrystalDecisions.Shared;

namespace CrystalDecisions
{
    internal class StandInTable
    {
        internal string Name;
        internal string Subreport = "";
        internal string Sql = "";
        internal string Procedure = "";

        internal SqlCommand BuildCommand(ParameterFieldDefinitions parameters)
        {
            var cmd = new SqlCommand();
            if (Procedure != "")
            {
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.CommandText = Procedure;
                foreach (ParameterFieldDefinition p in parameters)
                    if (p.Name.StartsWith("@")) cmd.Parameters.AddWithValue(p.Name, p.QueryValue);
                return cmd;
            }
            int n = 0;
            cmd.CommandType = CommandType.Text;
            cmd.CommandText = Regex.Replace(Sql, @"\{\?([^}]+)\}", m =>
            {
                string pname = "@p" + n++;
                cmd.Parameters.AddWithValue(pname, parameters[m.Groups[1].Value].QueryValue);
                return pname;
            });
            return cmd;
        }
    }

    internal class StandInDefinition
    {
        internal readonly List<StandInTable> Tables = new List<StandInTable>();
        internal readonly List<string> Subreports = new List<string>();
        readonly List<StandInTable> subTables = new List<StandInTable>();

        internal IEnumerable<StandInTable> TablesOf(string subreport)
        {
            return subTables.Where(t => string.Equals(t.Subreport, subreport, StringComparison.OrdinalIgnoreCase));
        }

        /// <summary>The program joins report paths with backslashes; this makes one the file system here takes.</summary>
        internal static string NormalizePath(string path)
        {
            if (string.IsNullOrEmpty(path)) return "";
            if (Path.DirectorySeparatorChar == '\\') return path;
            string p = path.Replace('\\', '/');
            while (p.Contains("//")) p = p.Replace("//", "/");
            if (File.Exists(p)) return p;
            // Match each part of the path without regard to case.
            string[] parts = p.Split('/');
            string current = p.StartsWith("/") ? "/" : ".";
            for (int i = 0; i < parts.Length; i++)
            {
                if (parts[i] == "" || parts[i] == ".") continue;
                string next = Path.Combine(current, parts[i]);
                if (!File.Exists(next) && !Directory.Exists(next) && Directory.Exists(current))
                {
                    string match = Directory.EnumerateFileSystemEntries(current)
                        .FirstOrDefault(e => string.Equals(Path.GetFileName(e), parts[i], StringComparison.OrdinalIgnoreCase));
                    if (match == null) return p;
                    next = match;
                }
                current = next;
            }
            return current;
        }

        internal static StandInDefinition TryRead(string path)
        {
            if (string.IsNullOrEmpty(path) || !File.Exists(path)) return null;
            byte[] head = new byte[4];
            using (var f = File.OpenRead(path)) f.Read(head, 0, 4);
            if (head[0] == 0xD0 && head[1] == 0xCF && head[2] == 0x11 && head[3] == 0xE0) return null; // a real .rpt
            var def = new StandInDefinition();
            string subreport = "";
            var lines = new List<string>();
            foreach (string raw in File.ReadAllLines(path))
            {
                if (raw.Trim() == "" || raw.TrimStart().StartsWith("#")) continue;
                if ((raw.StartsWith(" ") || raw.StartsWith("\t")) && lines.Count > 0) lines[lines.Count - 1] += " " + raw.Trim();
                else lines.Add(raw.Trim());
            }
            foreach (string line in lines)
            {
                if (line.StartsWith("subreport ", StringComparison.OrdinalIgnoreCase))
                {
                    subreport = line.Substring(10).Trim();
                    def.Subreports.Add(subreport);
                    continue;
                }
                if (!line.StartsWith("table ", StringComparison.OrdinalIgnoreCase)) continue;
                int eq = line.IndexOf('=');
                if (eq < 0) continue;
                var t = new StandInTable { Name = line.Substring(6, eq - 6).Trim(), Subreport = subreport };
                string source = line.Substring(eq + 1).Trim();
                if (source.StartsWith("exec ", StringComparison.OrdinalIgnoreCase)) t.Procedure = source.Substring(5).Trim();
                else t.Sql = source;
                if (subreport == "") def.Tables.Add(t); else def.subTables.Add(t);
            }
            return def;
        }
    }

    /// <summary>The text a report "prints" or "exports": its parameters, formulas and the rows of each table, comma separated.</summary>
    public static class ReportText
    {
        /// <summary>
        /// Where PrintToPrinter writes: the ZENBEVEL_PRINT_DIR environment variable, else the
        /// PrintFolder application setting, else zenbevel-print in the temporary folder.
        /// </summary>
        public static string PrintFolder()
        {
            string dir = Environment.GetEnvironmentVariable("ZENBEVEL_PRINT_DIR");
            if (string.IsNullOrEmpty(dir))
            {
                try { dir = ConfigurationManager.AppSettings["PrintFolder"]; } catch (Exception) { dir = null; }
            }
            if (string.IsNullOrEmpty(dir)) dir = Path.Combine(Path.GetTempPath(), "zenbevel-print");
            return dir;
        }

        public static string ToText(ReportDocument report)
        {
            var sw = new StringWriter(CultureInfo.InvariantCulture);
            Write(report, sw);
            return sw.ToString();
        }

        public static void Write(ReportDocument report, TextWriter w)
        {
            w.WriteLine("Report: " + report.Name);
            if (report.FileName != "") w.WriteLine("File: " + report.FileName);
            WriteBody(report, w);
            foreach (ReportDocument sub in report.Subreports)
            {
                w.WriteLine();
                w.WriteLine("Subreport: " + sub.Name);
                WriteBody(sub, w);
            }
        }

        static void WriteBody(ReportDocument report, TextWriter w)
        {
            report.EnsureData();
            if (!string.IsNullOrEmpty(report.RecordSelectionFormula))
                w.WriteLine("Selection: " + report.RecordSelectionFormula);
            w.WriteLine("[Parameters]");
            foreach (ParameterFieldDefinition p in report.DataDefinition.ParameterFields)
                w.WriteLine(Csv(p.Name) + "," + Csv(p.CurrentValues.DisplayText));
            if (report.DataDefinition.FormulaFields.Count > 0)
            {
                w.WriteLine("[Formulas]");
                foreach (FormulaFieldDefinition f in report.DataDefinition.FormulaFields)
                    w.WriteLine(Csv(f.Name) + "," + Csv(f.Text));
            }
            foreach (var o in TextObjects(report))
                w.WriteLine("[Text " + o.Name + "] " + o.Text);
            foreach (Table t in report.Database.Tables)
            {
                DataTable data = t.Data;
                w.WriteLine("[Table " + t.Name + "] " + (data == null ? "no data" + (t.FetchError == null ? "" : ": " + t.FetchError) : data.Rows.Count + " rows"));
                if (data == null) continue;
                w.WriteLine(string.Join(",", data.Columns.Cast<DataColumn>().Select(c => Csv(c.ColumnName))));
                foreach (DataRow r in data.Rows)
                {
                    if (r.RowState == DataRowState.Deleted) continue;
                    w.WriteLine(string.Join(",", data.Columns.Cast<DataColumn>().Select(c => Csv(Value(r[c])))));
                }
            }
        }

        internal static IEnumerable<TextObject> TextObjects(ReportDocument report)
        {
            foreach (Section s in report.ReportDefinition.Sections)
                foreach (ReportObject o in s.ReportObjects)
                    if (o is TextObject && ((TextObject)o).Text != "") yield return (TextObject)o;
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
}
