// Stand-in for the Janus GridEX rows and cells (GridEXRow, GridEXCell), written from how the
// program's files use them: a row wraps one item of the bound list (a DataRowView for a
// DataTable or DataView) or the total row; a cell reads and writes that item's value.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;

namespace Janus.Windows.GridEX
{
    /// <summary>What the grid keeps about one record beyond its data: the check mark, values of
    /// unbound columns, texts and styles set by the program while loading/formatting rows.</summary>
    internal class RowState
    {
        public bool Checked;
        public bool Loaded;
        public Dictionary<GridEXColumn, object> Unbound;
        public Dictionary<GridEXColumn, string> Texts;
        public Dictionary<GridEXColumn, GridEXFormatStyle> Styles;
        public GridEXFormatStyle RowStyle;

        public void ResetLook()
        {
            Loaded = false;
            Texts = null;
            Styles = null;
            RowStyle = null;
        }
    }

    public class GridEXRow
    {
        internal readonly GridEX Grid;
        internal object Item;
        readonly GridEXTable table;
        readonly RowType rowType;
        int position;
        GridEXCellCollection cells;

        internal GridEXRow(GridEX grid, GridEXTable table, object item, int position, RowType rowType)
        {
            Grid = grid; this.table = table; Item = item; this.position = position; this.rowType = rowType;
        }

        public RowType RowType => rowType;
        public GridEXTable Table => table;
        public GridEX GridEX => Grid;

        /// <summary>The bound list item: a DataRowView for a DataTable/DataView source.</summary>
        public object DataRow => rowType == RowType.NewRecord ? Grid.PendingNewItem : Item;

        /// <summary>Position of the row in the grid (the NewRecord row is -1).</summary>
        public int Position => rowType == RowType.Record ? Grid.PositionOf(Item, position) : -1;
        internal int PositionHint => position;
        public int RowIndex => Position;

        public GridEXCellCollection Cells => cells ?? (cells = new GridEXCellCollection(this));

        internal object EffectiveItem => rowType == RowType.NewRecord ? Grid.PendingNewItem : Item;

        internal RowState State => rowType == RowType.TotalRow ? Grid.TotalState : Grid.StateOf(EffectiveItem, rowType == RowType.Record || EffectiveItem != null);

        public bool IsChecked
        {
            get
            {
                if (rowType != RowType.Record && rowType != RowType.NewRecord) return false;
                return Grid.GetChecked(EffectiveItem);
            }
            set
            {
                if (rowType != RowType.Record) return;
                Grid.SetChecked(Item, value);
            }
        }

        public bool Selected
        {
            get => Grid.IsRowSelected(this);
            set => Grid.SelectRow(this, value);
        }

        /// <summary>The row's own format style (set while loading or formatting rows).</summary>
        public GridEXFormatStyle RowStyle
        {
            get
            {
                var st = State;
                if (st == null) return null;
                return st.RowStyle ?? (st.RowStyle = new GridEXFormatStyle());
            }
            set
            {
                var st = State;
                if (st != null) { st.RowStyle = value; Grid.InvalidateRow(this); }
            }
        }

        public void BeginEdit()
        {
            if (EffectiveItem is DataRowView drv) drv.BeginEdit();
            else if (EffectiveItem is IEditableObject eo) eo.BeginEdit();
        }

        public void EndEdit()
        {
            object it = EffectiveItem;
            if (it is DataRowView drv)
            {
                if (drv.IsNew && rowType == RowType.NewRecord) return;
                if (drv.IsEdit) drv.EndEdit();
            }
            else if (it is IEditableObject eo && rowType != RowType.NewRecord) eo.EndEdit();
            Grid.InvalidateRow(this);
        }

        public void CancelEdit()
        {
            if (EffectiveItem is DataRowView drv) { if (drv.IsEdit) drv.CancelEdit(); }
            else if (EffectiveItem is IEditableObject eo) eo.CancelEdit();
        }

        /// <summary>Deletes the record from the bound list.</summary>
        public void Delete()
        {
            if (rowType == RowType.Record) Grid.DeleteItems(new[] { Item }, false);
        }

        public override string ToString() => rowType + " " + Position;
    }

    public class GridEXCellCollection : IEnumerable<GridEXCell>, IEnumerable
    {
        readonly GridEXRow row;
        readonly Dictionary<GridEXColumn, GridEXCell> made = new Dictionary<GridEXColumn, GridEXCell>();
        internal GridEXCellCollection(GridEXRow row) { this.row = row; }

        public int Count => row.Table?.Columns.Count ?? 0;

        public GridEXCell this[int index] => Get(row.Table.Columns[index]);

        public GridEXCell this[string key]
        {
            get
            {
                var col = row.Table.Columns.Find(key);
                if (col == null) throw new ArgumentException("No column with key '" + key + "'.", nameof(key));
                return Get(col);
            }
        }

        public GridEXCell this[GridEXColumn column] => Get(column);

        GridEXCell Get(GridEXColumn col)
        {
            if (!made.TryGetValue(col, out var c)) made[col] = c = new GridEXCell(row, col);
            return c;
        }

        public IEnumerator<GridEXCell> GetEnumerator()
        {
            foreach (GridEXColumn col in row.Table.Columns) yield return Get(col);
        }
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    public class GridEXCell
    {
        readonly GridEXRow row;
        readonly GridEXColumn column;
        internal GridEXCell(GridEXRow row, GridEXColumn column) { this.row = row; this.column = column; }

        public GridEXRow Row => row;
        public GridEXColumn Column => column;

        /// <summary>The stored value (the total for the total row).</summary>
        public object Value
        {
            get
            {
                if (row.RowType == RowType.TotalRow) return row.Grid.GetTotal(column, column.AggregateFunction);
                return row.Grid.GetCellValue(row.EffectiveItem, column);
            }
            set
            {
                if (row.RowType == RowType.TotalRow) return;
                object it = row.EffectiveItem;
                if (it == null && row.RowType == RowType.NewRecord) it = row.Grid.StartPendingNew();
                row.Grid.SetCellValue(it, column, value);
                row.Grid.InvalidateRow(row);
            }
        }

        /// <summary>The text shown: a text set by the program, else the value as formatted by the
        /// column (value list, FormatString). Setting it changes only what is shown.</summary>
        public string Text
        {
            get
            {
                if (row.RowType == RowType.TotalRow) return row.Grid.TotalText(column);
                row.Grid.EnsureLoaded(row);
                var st = row.State;
                if (st?.Texts != null && st.Texts.TryGetValue(column, out string t)) return t;
                return row.Grid.FormatValue(column, Value, false);
            }
            set
            {
                var st = row.State;
                if (st == null) return;
                if (st.Texts == null) st.Texts = new Dictionary<GridEXColumn, string>();
                st.Texts[column] = value ?? "";
                if (row.RowType == RowType.TotalRow) row.Grid.InvalidateTotalBar();
                else row.Grid.InvalidateRow(row);
            }
        }

        public GridEXFormatStyle FormatStyle
        {
            get
            {
                var st = row.State;
                if (st == null) return null;
                if (st.Styles == null) st.Styles = new Dictionary<GridEXColumn, GridEXFormatStyle>();
                if (!st.Styles.TryGetValue(column, out var fs)) st.Styles[column] = fs = new GridEXFormatStyle();
                return fs;
            }
            set
            {
                var st = row.State;
                if (st == null) return;
                if (st.Styles == null) st.Styles = new Dictionary<GridEXColumn, GridEXFormatStyle>();
                st.Styles[column] = value;
                if (row.RowType == RowType.TotalRow) row.Grid.InvalidateTotalBar();
                else row.Grid.InvalidateRow(row);
            }
        }

        public override string ToString() => Text;
    }
}

namespace Janus.Windows.GridEX
{
    /// <summary>A selected row of the grid.</summary>
    public class GridEXSelectedItem
    {
        readonly GridEXRow row;
        internal GridEXSelectedItem(GridEXRow row) { this.row = row; }
        public GridEXRow GetRow() => row;
        public int Position => row.Position;
        public RowType RowType => row.RowType;
    }

    public class GridEXSelectedItemCollection : System.Collections.ObjectModel.ReadOnlyCollection<GridEXSelectedItem>
    {
        internal GridEXSelectedItemCollection(IList<GridEXSelectedItem> items) : base(items) { }
    }
}
