// Stand-in for the Janus GridEX table and column model (GridEXTable, GridEXColumn and their
// collections), written from how the program's files use them.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;

namespace Janus.Windows.GridEX
{
    /// <summary>The columns, groups, sort keys and filters of one level of the grid. RootTable is
    /// the level the grid shows; ChildTables hold the levels of the data's relations.</summary>
    public class GridEXTable
    {
        internal GridEX Grid;
        internal GridEXTable ParentTable;
        internal GridEXFilterCondition Filter;

        internal GridEXTable(GridEX grid)
        {
            Grid = grid;
            Columns = new GridEXColumnCollection(this);
            Groups = new GridEXGroupCollection(this);
            SortKeys = new GridEXSortKeyCollection(this);
            FormatConditions = new GridEXFormatConditionCollection(this);
            ChildTables = new GridEXTableCollection();
            ColumnSets = new GridEXColumnSetCollection();
        }

        public GridEX GridEX => Grid;
        public GridEXColumnCollection Columns { get; }
        public GridEXGroupCollection Groups { get; }
        public GridEXSortKeyCollection SortKeys { get; }
        public GridEXFormatConditionCollection FormatConditions { get; }
        public GridEXTableCollection ChildTables { get; }
        public GridEXColumnSetCollection ColumnSets { get; }
        public GridEXTable Parent => ParentTable;
        public string Key { get; set; } = "";
        public string DataMember { get; set; } = "";
        public string Caption { get; set; } = "";
        public int ColumnSetRowCount { get; set; }
        public int ColumnSetHeaderLines { get; set; }
        public GridEXFormatStyle TableHeaderFormatStyle { get; } = new GridEXFormatStyle();
        public InheritableBoolean TableHeader { get; set; }
        public InheritableBoolean AllowEdit { get; set; }
        public GridLineStyle GridLineStyle { get; set; }
        public int HeaderLines { get; set; } = 1;
        public GroupTotals GroupTotals { get; set; }
        public InheritableBoolean HideColumnsWhenGrouped { get; set; }
        public CellLayoutMode CellLayoutMode { get; set; }
        public GridEXFormatStyle TotalRowFormatStyle { get; set; } = new GridEXFormatStyle();

        /// <summary>Shows the total row for this table (Default: as the grid says).</summary>
        public InheritableBoolean TotalRow
        {
            get => totalRow;
            set { totalRow = value; if (Grid != null && Grid.RootTable == this) Grid.ApplyGridSettings(); }
        }
        InheritableBoolean totalRow;

        /// <summary>Height of the rows, in pixels (0 = the grid's default).</summary>
        public int RowHeight
        {
            get => rowHeight;
            set { rowHeight = value; if (Grid != null && Grid.RootTable == this) Grid.ApplyRowHeight(); }
        }
        int rowHeight;

        /// <summary>Shows only the rows that meet the condition.</summary>
        public void ApplyFilter(GridEXFilterCondition condition)
        {
            Filter = condition;
            OnOrderChanged();
        }

        public void RemoveFilter()
        {
            Filter = null;
            OnOrderChanged();
        }

        internal void OnOrderChanged()
        {
            if (Grid != null && Grid.RootTable == this) Grid.OnRowOrderChanged();
        }

        internal void OnColumnChanged(GridEXColumn col, bool kindChanged)
        {
            if (Grid != null && Grid.RootTable == this) Grid.OnColumnChanged(col, kindChanged);
            else if (Grid != null && ParentTable != null) Grid.UpdateDetail();
        }

        internal void OnColumnsChanged()
        {
            if (Grid != null && Grid.RootTable == this) Grid.OnStructureChanged();
        }
    }

    public class GridEXTableCollection : CollectionBase
    {
        public GridEXTable this[int index] => (GridEXTable)List[index];
        public GridEXTable this[string key]
        {
            get
            {
                foreach (GridEXTable t in InnerList)
                    if (string.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase)) return t;
                return null;
            }
        }
        internal void AddTable(GridEXTable t) { InnerList.Add(t); }
    }

    /// <summary>A column of the grid: where its value comes from (DataMember, or kept by the grid
    /// when unbound), how it is shown and edited, and its total.</summary>
    public class GridEXColumn
    {
        internal GridEXTable OwnerTable;
        internal int Order = -1;          // display order (Position)
        string caption, key, dataMember, formatString = "", totalFormatString = "", buttonText = "";
        bool visible = true, selectable = true, bound = true, actAsSelector, allowSort = true;
        int width = 100;
        EditType editType = EditType.TextBox;
        ColumnType columnType = ColumnType.Text;
        ButtonStyle buttonStyle = ButtonStyle.NoButton;
        TextAlignment textAlignment = TextAlignment.Near;
        AggregateFunction aggregate = AggregateFunction.None;
        bool hasValueList;
        GridEXValueList valueList;

        public GridEXColumn() { }
        public GridEXColumn(string key) { this.key = key; dataMember = key; caption = key; }
        public GridEXColumn(string key, ColumnType columnType)
            : this(key) { this.columnType = columnType; }

        internal void Changed(bool kind = false) { OwnerTable?.OnColumnChanged(this, kind); }

        public GridEX GridEX => OwnerTable?.Grid;
        public GridEXTable Table => OwnerTable;
        public int Index => OwnerTable == null ? -1 : OwnerTable.Columns.IndexOf(this);

        public string Key { get => key ?? ""; set => key = value; }
        public string DataMember { get => dataMember ?? ""; set { dataMember = value; Changed(true); } }
        public string Caption { get => caption ?? Key; set { caption = value; Changed(); } }
        public bool Visible { get => visible; set { if (visible != value) { visible = value; Changed(); } } }
        public int Width { get => width; set { width = value; Changed(); } }
        public string FormatString { get => formatString; set { formatString = value ?? ""; Changed(); } }
        public string TotalFormatString { get => totalFormatString; set { totalFormatString = value ?? ""; Grid?.InvalidateTotals(); } }
        public AggregateFunction AggregateFunction { get => aggregate; set { aggregate = value; Grid?.InvalidateTotals(); } }
        public TextAlignment TextAlignment { get => textAlignment; set { textAlignment = value; Changed(); } }
        public TextAlignment HeaderAlignment { get => headerAlignment; set { headerAlignment = value; Changed(); } }
        TextAlignment headerAlignment = TextAlignment.Near;
        public EditType EditType { get => editType; set { editType = value; Changed(true); } }
        public ColumnType ColumnType { get => columnType; set { columnType = value; Changed(true); } }
        public ButtonStyle ButtonStyle { get => buttonStyle; set { buttonStyle = value; Changed(true); } }
        public string ButtonText { get => buttonText; set { buttonText = value ?? ""; Changed(); } }
        public CellButtonDisplayMode ButtonDisplayMode { get; set; }
        public bool Selectable { get => selectable; set { selectable = value; Changed(); } }
        public int MaxLength { get => maxLength; set { maxLength = value; Changed(); } }
        int maxLength;
        public bool Bound { get => bound; set { bound = value; Changed(true); } }
        public ColumnBoundMode BoundMode
        {
            get => bound ? ColumnBoundMode.Bound : ColumnBoundMode.Unbound;
            set => Bound = value == ColumnBoundMode.Bound;
        }
        public bool ActAsSelector { get => actAsSelector; set { actAsSelector = value; Changed(true); } }
        public bool AllowSort { get => allowSort; set { allowSort = value; Changed(); } }
        public InheritableBoolean HideWhenGrouped { get; set; }
        public FilterEditType FilterEditType { get; set; }
        public string InputMask { get; set; } = "";
        public bool CheckBoxTriState { get; set; }
        public object Tag { get; set; }
        public object DefaultValue { get; set; }
        public Type Type { get => type ?? typeof(string); set { type = value; Changed(true); } }
        Type type;
        internal bool HasType => type != null;

        public GridEXFormatStyle CellStyle
        {
            get => cellStyle;
            set { cellStyle = value ?? new GridEXFormatStyle(); Grid?.InvalidateRows(); }
        }
        GridEXFormatStyle cellStyle = new GridEXFormatStyle();
        public GridEXFormatStyle HeaderStyle { get; set; } = new GridEXFormatStyle();

        /// <summary>True when the column translates its values through ValueList.</summary>
        public bool HasValueList
        {
            get => hasValueList;
            set { hasValueList = value; if (value) EnsureValueList(); Changed(true); }
        }

        public GridEXValueList ValueList
        {
            get { EnsureValueList(); return valueList; }
        }

        void EnsureValueList()
        {
            if (valueList != null) return;
            valueList = new GridEXValueList();
            valueList.Changed += (s, e) => { hasValueList = true; Changed(true); };
        }

        internal GridEXValueList ValueListIfAny => hasValueList && valueList != null && valueList.Count > 0 ? valueList : null;

        /// <summary>Display order among the columns (0 = leftmost).</summary>
        public int Position
        {
            get => Order < 0 ? Index : Order;
            set { OwnerTable?.Columns.MoveTo(this, value); }
        }

        /// <summary>Widens or narrows the column to fit its caption and the shown values.</summary>
        public void AutoSize() { Grid?.AutoSizeColumn(this); }

        public override string ToString() => Key;

        GridEX Grid => OwnerTable?.Grid;

        internal bool IsCheck =>
            actAsSelector || editType == EditType.CheckBox || columnType == ColumnType.CheckBox;

        internal bool IsButton => buttonStyle != ButtonStyle.NoButton;

        internal bool IsLink => columnType == ColumnType.Button && buttonStyle == ButtonStyle.NoButton;
    }

    /// <summary>The columns of a table, found by position (Columns(0)), by key (Columns("Key")) or
    /// by column.</summary>
    public class GridEXColumnCollection : IEnumerable<GridEXColumn>, IEnumerable
    {
        readonly GridEXTable table;
        readonly List<GridEXColumn> list = new List<GridEXColumn>();
        internal GridEXColumnCollection(GridEXTable table) { this.table = table; }

        public int Count => list.Count;

        public GridEXColumn this[int index] => index >= 0 && index < list.Count ? list[index] : throw new ArgumentOutOfRangeException(nameof(index), "No column at index " + index + ".");

        public GridEXColumn this[string key] => Find(key);

        public GridEXColumn this[GridEXColumn column] => column;

        internal GridEXColumn Find(string key)
        {
            if (key == null) return null;
            foreach (var c in list) if (c.Key == key) return c;
            foreach (var c in list) if (string.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase)) return c;
            return null;
        }

        public bool Contains(string key) => Find(key) != null;
        public bool Contains(GridEXColumn column) => list.Contains(column);
        public int IndexOf(GridEXColumn column) => list.IndexOf(column);

        public GridEXColumn Add(string key) => Add(new GridEXColumn(key));
        public GridEXColumn Add(string key, ColumnType columnType) => Add(new GridEXColumn(key, columnType));
        public GridEXColumn Add(string key, ColumnType columnType, EditType editType)
        {
            var c = new GridEXColumn(key, columnType);
            c.EditType = editType;
            return Add(c);
        }

        public GridEXColumn Add(GridEXColumn column)
        {
            column.OwnerTable = table;
            if (string.IsNullOrEmpty(column.Key)) column.Key = "Column" + list.Count;
            list.Add(column);
            table.OnColumnsChanged();
            return column;
        }

        internal void AddQuiet(GridEXColumn column)
        {
            column.OwnerTable = table;
            list.Add(column);
        }

        public void Remove(GridEXColumn column)
        {
            if (list.Remove(column)) { column.OwnerTable = null; table.OnColumnsChanged(); }
        }

        public void Clear()
        {
            foreach (var c in list) c.OwnerTable = null;
            list.Clear();
            table.OnColumnsChanged();
        }

        internal void MoveTo(GridEXColumn column, int position)
        {
            var ordered = InDisplayOrder();
            ordered.Remove(column);
            position = Math.Max(0, Math.Min(position, ordered.Count));
            ordered.Insert(position, column);
            for (int i = 0; i < ordered.Count; i++) ordered[i].Order = i;
            table.OnColumnChanged(column, false);
        }

        internal List<GridEXColumn> InDisplayOrder()
        {
            var ordered = new List<GridEXColumn>(list);
            ordered.Sort((a, b) => a.Position != b.Position ? a.Position.CompareTo(b.Position) : list.IndexOf(a).CompareTo(list.IndexOf(b)));
            return ordered;
        }

        public IEnumerator<GridEXColumn> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }
}
