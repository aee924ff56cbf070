// Stand-in for Janus GridEX layouts (GridEXLayout). The designer files hand the grid an XML
// layout string: <GridEXLayoutData><RootTable> ... </RootTable></GridEXLayoutData>. This reads
// from it the table settings and the columns (<Columns Collection="true"><Column0 ID="Key">
// <Caption>..</Caption><DataMember>..</DataMember><Width>..</Width> ...), each child element
// naming a column property; elements this stand-in has no property for are skipped.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.Reflection;
using System.Xml;

namespace Janus.Windows.GridEX
{
    public class GridEXLayout
    {
        public GridEXLayout() { }
        public string LayoutString { get; set; }
        public string Key { get; set; }
        public string Description { get; set; }

        /// <summary>Builds the root table the layout describes (null when it names no columns and
        /// no settings), for the given grid.</summary>
        internal GridEXTable BuildRootTable(GridEX grid, out bool hasColumns)
        {
            hasColumns = false;
            if (string.IsNullOrWhiteSpace(LayoutString)) return null;
            var doc = new XmlDocument();
            try { doc.LoadXml(LayoutString); }
            catch (XmlException) { return null; }
            XmlElement rootEl = doc.DocumentElement?["RootTable"];
            if (rootEl == null) return null;
            var table = new GridEXTable(grid);
            foreach (XmlNode n in rootEl.ChildNodes)
            {
                if (!(n is XmlElement el)) continue;
                if (el.Name == "Columns")
                {
                    foreach (XmlNode cn in el.ChildNodes)
                    {
                        if (!(cn is XmlElement ce)) continue;
                        var col = new GridEXColumn(ce.GetAttribute("ID"));
                        int position = -1;
                        foreach (XmlNode pn in ce.ChildNodes)
                        {
                            if (!(pn is XmlElement pe)) continue;
                            if (pe.Name == "Position") { int.TryParse(pe.InnerText, out position); continue; }
                            if (pe.Name == "Type") { var t = Type.GetType(pe.InnerText, false); if (t != null) col.Type = t; continue; }
                            SetProperty(col, pe.Name, pe.InnerText);
                        }
                        if (col.Caption == null) col.Caption = col.Key;
                        table.Columns.AddQuiet(col);
                        if (position >= 0) col.Order = position;
                        hasColumns = true;
                    }
                }
                else if (el.Name == "Key" || el.Name == "Caption" || el.Name == "DataMember" ||
                         el.Name == "AllowEdit" || el.Name == "GridLineStyle")
                {
                    SetProperty(table, el.Name, el.InnerText);
                }
            }
            return table;
        }

        /// <summary>The settings the layout gives each column: key, then (property, text) pairs.</summary>
        internal List<KeyValuePair<string, List<KeyValuePair<string, string>>>> ColumnSettings()
        {
            var result = new List<KeyValuePair<string, List<KeyValuePair<string, string>>>>();
            if (string.IsNullOrWhiteSpace(LayoutString)) return result;
            var doc = new XmlDocument();
            try { doc.LoadXml(LayoutString); }
            catch (XmlException) { return result; }
            XmlElement cols = doc.DocumentElement?["RootTable"]?["Columns"];
            if (cols == null) return result;
            foreach (XmlNode cn in cols.ChildNodes)
            {
                if (!(cn is XmlElement ce)) continue;
                var settings = new List<KeyValuePair<string, string>>();
                foreach (XmlNode pn in ce.ChildNodes)
                    if (pn is XmlElement pe) settings.Add(new KeyValuePair<string, string>(pe.Name, pe.InnerText));
                result.Add(new KeyValuePair<string, List<KeyValuePair<string, string>>>(ce.GetAttribute("ID"), settings));
            }
            return result;
        }

        /// <summary>Gives a column the layout's settings for it.</summary>
        internal static void Apply(GridEXColumn col, List<KeyValuePair<string, string>> settings)
        {
            foreach (var kv in settings)
            {
                if (kv.Key == "Position") { if (int.TryParse(kv.Value, out int p)) col.Order = p; continue; }
                if (kv.Key == "Type" || kv.Key == "Key") continue;
                SetProperty(col, kv.Key, kv.Value);
            }
        }

        static void SetProperty(object target, string name, string text)
        {
            PropertyInfo p = target.GetType().GetProperty(name, BindingFlags.Public | BindingFlags.Instance);
            if (p == null || !p.CanWrite) return;
            try
            {
                Type t = Nullable.GetUnderlyingType(p.PropertyType) ?? p.PropertyType;
                object v;
                if (t.IsEnum) v = Enum.Parse(t, text, true);
                else if (t == typeof(string)) v = text;
                else if (t == typeof(bool)) v = bool.Parse(text);
                else if (t == typeof(object)) v = text;
                else v = TypeDescriptor.GetConverter(t).ConvertFromString(null, CultureInfo.InvariantCulture, text);
                p.SetValue(target, v, null);
            }
            catch (Exception ex) when (ex is FormatException || ex is ArgumentException || ex is NotSupportedException || ex is TargetInvocationException)
            {
                // a setting this stand-in cannot read is left at its default
            }
        }
    }
}
