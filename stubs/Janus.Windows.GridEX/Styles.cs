// Stand-in for the Janus GridEX format styles, value lists, filter/format conditions, group and
// sort keys (Janus.Windows.GridEX.v3), written from how the program's files use them.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.GridEX
{
    /// <summary>Colours and font flags for a cell, a row, a column or the total row. Unset values
    /// (Color.Empty, no flag) leave the grid's own look.</summary>
    public class GridEXFormatStyle
    {
        public Color BackColor { get; set; } = Color.Empty;
        public Color ForeColor { get; set; } = Color.Empty;
        public Color BackColorGradient { get; set; } = Color.Empty;
        public TriState? FontBold { get; set; }
        public TriState? FontStrikeout { get; set; }
        public TriState? FontItalic { get; set; }
        public TriState? FontUnderline { get; set; }
        public float FontSize { get; set; }
        public string FontName { get; set; }
        public TextAlignment? TextAlignment { get; set; }
        public string Key { get; set; }
        public AlphaMode BackColorAlphaMode { get; set; }
        public Font Font { get; set; }

        /// <summary>Clears every setting of the style.</summary>
        public void Reset()
        {
            BackColor = ForeColor = BackColorGradient = Color.Empty;
            FontBold = FontStrikeout = FontItalic = FontUnderline = null;
            FontSize = 0; FontName = null; TextAlignment = null; Font = null;
        }

        public GridEXFormatStyle() { }
        public GridEXFormatStyle(string key) { Key = key; }

        internal bool HasFontChange => Font != null ||
            FontBold.HasValue || FontStrikeout.HasValue || FontItalic.HasValue || FontUnderline.HasValue ||
            FontSize > 0 || !string.IsNullOrEmpty(FontName);

        internal Font MakeFont(Font baseFont)
        {
            if (!HasFontChange) return baseFont;
            if (Font != null) baseFont = Font;
            if (baseFont == null) return null;
            FontStyle st = baseFont.Style;
            st = Flag(st, FontStyle.Bold, FontBold);
            st = Flag(st, FontStyle.Strikeout, FontStrikeout);
            st = Flag(st, FontStyle.Italic, FontItalic);
            st = Flag(st, FontStyle.Underline, FontUnderline);
            return new Font(string.IsNullOrEmpty(FontName) ? baseFont.FontFamily.Name : FontName,
                FontSize > 0 ? FontSize : baseFont.Size, st);
        }

        static FontStyle Flag(FontStyle st, FontStyle f, TriState? v)
        {
            if (!v.HasValue) return st;
            return v.Value == TriState.True ? st | f : st & ~f;
        }
    }

    /// <summary>One entry of a column's value list: the stored value and the text shown for it.</summary>
    public class GridEXValueListItem
    {
        public GridEXValueListItem() { }
        public GridEXValueListItem(object value, string text) { Value = value; Text = text; }
        public object Value { get; set; }
        public string Text { get; set; }
        public override string ToString() => Text;
    }

    /// <summary>The value list of a column: translates stored values to shown text and feeds the
    /// drop-down editor.</summary>
    public class GridEXValueList : CollectionBase
    {
        internal event EventHandler Changed;

        public GridEXValueListItem this[int index] => (GridEXValueListItem)List[index];

        public int Add(GridEXValueListItem item) { int i = List.Add(item); OnChanged(); return i; }
        public GridEXValueListItem Add(object value, string text)
        {
            var it = new GridEXValueListItem(value, text);
            Add(it);
            return it;
        }

        /// <summary>Replaces the items with one per row of the list (a DataView, DataTable or
        /// other bindable list): value from valueMember, text from displayMember.</summary>
        public void PopulateValueList(object dataSource, string valueMember, string displayMember)
        {
            InnerList.Clear();
            IList list = ListBindingHelper.GetList(dataSource) as IList;
            if (list != null && list.Count > 0)
            {
                PropertyDescriptorCollection props = ListBindingHelper.GetListItemProperties(list);
                PropertyDescriptor pv = props.Find(valueMember, true);
                PropertyDescriptor pt = props.Find(displayMember, true);
                foreach (object item in list)
                {
                    object v = pv != null ? pv.GetValue(item) : item;
                    object t = pt != null ? pt.GetValue(item) : v;
                    InnerList.Add(new GridEXValueListItem(v, t == null || t == DBNull.Value ? "" : t.ToString()));
                }
            }
            OnChanged();
        }

        protected override void OnClearComplete() { OnChanged(); }
        protected override void OnRemoveComplete(int index, object value) { OnChanged(); }
        void OnChanged() { Changed?.Invoke(this, EventArgs.Empty); }

        /// <summary>The item whose value equals v (compared as text when the types differ).</summary>
        internal GridEXValueListItem Find(object v)
        {
            if (v == null || v == DBNull.Value) return null;
            foreach (GridEXValueListItem it in InnerList)
                if (SameValue(it.Value, v)) return it;
            return null;
        }

        internal static bool SameValue(object a, object b)
        {
            if (a == null || a == DBNull.Value) return b == null || b == DBNull.Value;
            if (b == null || b == DBNull.Value) return false;
            if (a.Equals(b)) return true;
            if (Util.IsNumber(a) && Util.IsNumber(b))
                return Convert.ToDecimal(a) == Convert.ToDecimal(b);
            return string.Equals(a.ToString(), b.ToString(), StringComparison.OrdinalIgnoreCase);
        }
    }

    /// <summary>A condition on one column's value, used to filter rows or pick a format style.</summary>
    public class GridEXFilterCondition
    {
        public GridEXFilterCondition() { }
        public GridEXFilterCondition(GridEXColumn column, ConditionOperator conditionOperator, object value1)
        {
            Column = column; ConditionOperator = conditionOperator; Value1 = value1;
        }
        public GridEXColumn Column { get; set; }
        public ConditionOperator ConditionOperator { get; set; }
        public object Value1 { get; set; }

        internal bool Matches(GridEXRow row)
        {
            if (Column == null || row == null) return true;
            return Util.Compare(row.Cells[Column.Index].Value, Value1, ConditionOperator);
        }
    }

    /// <summary>A format style applied to the rows whose column value meets the condition.</summary>
    public class GridEXFormatCondition : GridEXFilterCondition
    {
        public GridEXFormatCondition() { }
        public GridEXFormatCondition(GridEXColumn column, ConditionOperator conditionOperator, object value1)
            : base(column, conditionOperator, value1) { }
        public GridEXFormatStyle FormatStyle { get; set; } = new GridEXFormatStyle();
        public GridEXColumn TargetColumn { get; set; }
        public bool Enabled { get; set; } = true;
    }

    public class GridEXFormatConditionCollection : CollectionBase
    {
        readonly GridEXTable table;
        internal GridEXFormatConditionCollection(GridEXTable table) { this.table = table; }
        public GridEXFormatCondition this[int index] => (GridEXFormatCondition)List[index];
        public int Add(GridEXFormatCondition condition) { int i = List.Add(condition); table.Grid?.InvalidateRows(); return i; }
        internal IEnumerable<GridEXFormatCondition> Items { get { foreach (GridEXFormatCondition c in InnerList) yield return c; } }
    }

    /// <summary>Groups rows by a column. This stand-in orders the rows by the group columns (ahead
    /// of the sort keys); it draws no group header rows.</summary>
    public class GridEXGroup
    {
        public GridEXGroup() { }
        public GridEXGroup(GridEXColumn column) { Column = column; }
        public GridEXGroup(GridEXColumn column, SortOrder sortOrder) { Column = column; SortOrder = sortOrder; }
        public GridEXColumn Column { get; set; }
        public SortOrder SortOrder { get; set; }
        public string GroupPrefix { get; set; } = "";
        public bool Expanded { get; private set; } = true;
        public void Expand() { Expanded = true; }
        public void Collapse() { Expanded = false; }
    }

    public class GridEXGroupCollection : CollectionBase
    {
        readonly GridEXTable table;
        internal GridEXGroupCollection(GridEXTable table) { this.table = table; }
        public GridEXGroup this[int index] => (GridEXGroup)List[index];
        public int Add(GridEXGroup group) { int i = List.Add(group); table.OnOrderChanged(); return i; }
        public void AddRange(GridEXGroup[] groups) { foreach (var g in groups) List.Add(g); table.OnOrderChanged(); }
        public void Remove(GridEXGroup group) { List.Remove(group); }
        protected override void OnClearComplete() { table.OnOrderChanged(); }
        protected override void OnRemoveComplete(int index, object value) { table.OnOrderChanged(); }
        internal IEnumerable<GridEXGroup> Items { get { foreach (GridEXGroup g in InnerList) yield return g; } }
    }

    public class GridEXSortKey
    {
        public GridEXSortKey() { }
        public GridEXSortKey(GridEXColumn column) { Column = column; }
        public GridEXSortKey(GridEXColumn column, SortOrder sortOrder) { Column = column; SortOrder = sortOrder; }
        public GridEXColumn Column { get; set; }
        public SortOrder SortOrder { get; set; }
    }

    public class GridEXSortKeyCollection : CollectionBase
    {
        readonly GridEXTable table;
        internal GridEXSortKeyCollection(GridEXTable table) { this.table = table; }
        public GridEXSortKey this[int index] => (GridEXSortKey)List[index];
        public int Add(GridEXSortKey key) { int i = List.Add(key); table.OnOrderChanged(); return i; }
        public void AddRange(GridEXSortKey[] keys) { foreach (var k in keys) List.Add(k); table.OnOrderChanged(); }
        public void Remove(GridEXSortKey key) { List.Remove(key); }
        protected override void OnClearComplete() { table.OnOrderChanged(); }
        protected override void OnRemoveComplete(int index, object value) { table.OnOrderChanged(); }
        internal IEnumerable<GridEXSortKey> Items { get { foreach (GridEXSortKey k in InnerList) yield return k; } }
    }

    /// <summary>A header band over several columns. Kept as settings; the grid shows plain columns.</summary>
    public class GridEXColumnSet
    {
        readonly List<GridEXColumn> cols = new List<GridEXColumn>();
        public string Caption { get; set; }
        public string Key { get; set; }
        public int ColumnCount { get; set; }
        public int Width { get; set; }
        public GridEXFormatStyle HeaderStyle { get; set; } = new GridEXFormatStyle();
        public TextAlignment HeaderAlignment { get; set; }
        /// <summary>
        /// This stub ignores the row and col arguments, as it does row in the overloads below, and
        /// only keeps the column in a list. In Janus GridEX they place the column at that row and
        /// column of the set's layout.
        /// </summary>
        public void Add(GridEXColumn column, int row, int col) { cols.Add(column); }
        public void Add(GridEXColumn column, int row) { cols.Add(column); }
        public void Add(GridEXColumn column) { cols.Add(column); }
    }

    public class GridEXColumnSetCollection : CollectionBase
    {
        public GridEXColumnSet this[int index] => (GridEXColumnSet)List[index];
        public GridEXColumnSet Add() { var s = new GridEXColumnSet(); List.Add(s); return s; }
        public int Add(GridEXColumnSet set) { return List.Add(set); }
    }

    /// <summary>Look of the grid's cell editors (kept; no effect on the stand-in's editors).</summary>
    public class GridEXEditorsControlStyle
    {
        public ButtonAppearance ButtonAppearance { get; set; }
    }

    internal static class Util
    {
        internal static bool IsNumber(object o) =>
            o is byte || o is sbyte || o is short || o is ushort || o is int || o is uint || o is long ||
            o is ulong || o is float || o is double || o is decimal;

        internal static bool IsNumericType(Type t)
        {
            t = Nullable.GetUnderlyingType(t) ?? t;
            switch (Type.GetTypeCode(t))
            {
                case TypeCode.Byte: case TypeCode.SByte: case TypeCode.Int16: case TypeCode.UInt16:
                case TypeCode.Int32: case TypeCode.UInt32: case TypeCode.Int64: case TypeCode.UInt64:
                case TypeCode.Single: case TypeCode.Double: case TypeCode.Decimal:
                    return true;
            }
            return false;
        }

        internal static bool IsNull(object o) => o == null || o == DBNull.Value;

        /// <summary>Orders two cell values: nulls first, numbers and dates by value, else as text.</summary>
        internal static int CompareValues(object a, object b)
        {
            bool na = IsNull(a), nb = IsNull(b);
            if (na || nb) return na == nb ? 0 : (na ? -1 : 1);
            if (IsNumber(a) && IsNumber(b)) return Convert.ToDecimal(a).CompareTo(Convert.ToDecimal(b));
            if (a.GetType() == b.GetType() && a is IComparable ca) return ca.CompareTo(b);
            return string.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCultureIgnoreCase);
        }

        internal static bool Compare(object value, object operand, ConditionOperator op)
        {
            if (op == ConditionOperator.Equal) return GridEXValueList.SameValue(value, operand);
            if (IsNull(value) || IsNull(operand)) return false;
            object v = value, o = operand;
            if (IsNumber(v) && !IsNumber(o) && decimal.TryParse(o.ToString(), out decimal d)) o = d;
            // Every ConditionOperator other than Equal reaches this line and is tested as
            // greater-than, unlike Janus GridEX, which evaluates each operator by its own meaning.
            // A string operand next to a number is parsed first, so a cell value of 12 against "9"
            // becomes 12 against 9m and gives true.
            return CompareValues(v, o) > 0;
        }

        /// <summary>The number a value stands for, or null when it is empty or not numeric.</summary>
        internal static decimal? ToDecimal(object o)
        {
            if (IsNull(o)) return null;
            if (IsNumber(o))
            {
                try { return Convert.ToDecimal(o); } catch (OverflowException) { return null; }
            }
            if (o is bool b) return b ? 1 : 0;
            if (decimal.TryParse(o.ToString(), System.Globalization.NumberStyles.Any,
                System.Globalization.CultureInfo.CurrentCulture, out decimal d)) return d;
            return null;
        }
    }
}
