// Stand-in for ComponentOne's True DBGrid (C1.Win.C1TrueDBGrid), which no registry serves.
// Written from how the program's files call it: a WinForms DataGridView bound to a DataTable,
// with C1-style column access (Columns(i).CellValue(row), Columns(i).Value on the current Row),
// display columns of the first split (visible, width, merging of repeated values), value items
// shown as radio buttons in the cell, and the design-time settings the designer files set.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;

namespace C1.Win.C1TrueDBGrid
{
    /// <summary>
    /// True DBGrid's PresentationEnum also offers list and check-box presentations, but this stub
    /// has only Normal and RadioButton.
    /// </summary>
    public enum PresentationEnum { Normal = 0, RadioButton }
    /// <summary>
    /// True DBGrid's ColumnMergeEnum also has Free, but this stub has only None and Restricted.
    /// </summary>
    public enum ColumnMergeEnum { None = 0, Restricted }

    [ToolboxItem(true)]
    public class C1TrueDBGrid : DataGridView
    {
        readonly Dictionary<string, ValueItems> valueItems = new Dictionary<string, ValueItems>(StringComparer.OrdinalIgnoreCase);
        readonly Dictionary<string, ColumnMergeEnum> merges = new Dictionary<string, ColumnMergeEnum>(StringComparer.OrdinalIgnoreCase);
        // display settings by data field, given again to columns the DataGridView regenerates
        internal readonly Dictionary<string, bool> Visibility = new Dictionary<string, bool>(StringComparer.OrdinalIgnoreCase);
        internal readonly Dictionary<string, int> Widths = new Dictionary<string, int>(StringComparer.OrdinalIgnoreCase);
        readonly C1SplitCollection splits;
        int rowHeight;

        public C1TrueDBGrid()
        {
            AutoGenerateColumns = true;
            AllowUserToAddRows = false;
            AllowUserToDeleteRows = false;
            SelectionMode = DataGridViewSelectionMode.CellSelect;
            BackgroundColor = SystemColors.Window;
            splits = new C1SplitCollection(this);
        }

        // ---------------------------------------------------------------- design-time settings (look only)
        public string GroupByCaption { get; set; } = "";
        public List<Image> Images { get; } = new List<Image>();
        public C1PreviewInfo PreviewInfo { get; } = new C1PreviewInfo();
        public C1PrintInfo PrintInfo { get; } = new C1PrintInfo();
        /// <summary>The designer's serialized layout; this stand-in lays the grid out from the data.</summary>
        public string PropBag { get; set; } = "";

        /// <summary>Height of every row, in pixels.</summary>
        public int RowHeight
        {
            get => rowHeight > 0 ? rowHeight : RowTemplate.Height;
            set
            {
                rowHeight = value;
                RowTemplate.Height = value;
                foreach (DataGridViewRow r in Rows) r.Height = value;
            }
        }

        public C1SplitCollection Splits => splits;

        /// <summary>The data columns (in the data source's order).</summary>
        public new C1DataColumnCollection Columns => new C1DataColumnCollection(this);

        internal DataGridViewColumnCollection GridColumns => base.Columns;

        /// <summary>Position of the current row. Setting it moves the current row.</summary>
        public int Row
        {
            get
            {
                var cm = Manager;
                if (cm != null) return cm.Position;
                return CurrentCellAddress.Y;
            }
            set
            {
                var cm = Manager;
                if (cm != null && value >= 0 && value < cm.Count) cm.Position = value;
                else if (value >= 0 && value < RowCount && CurrentCellAddress.X >= 0) CurrentCell = this[CurrentCellAddress.X, value];
            }
        }

        internal CurrencyManager Manager
        {
            get
            {
                if (DataSource == null || BindingContext == null) return null;
                try { return BindingContext[DataSource, DataMember] as CurrencyManager; }
                catch (ArgumentException) { return null; }
            }
        }

        /// <summary>The bound list item at a row position.</summary>
        internal object ItemAt(int row)
        {
            var cm = Manager;
            if (cm != null) return row >= 0 && row < cm.Count ? cm.List[row] : null;
            return row >= 0 && row < Rows.Count ? Rows[row].DataBoundItem : null;
        }

        internal PropertyDescriptor PropOf(DataGridViewColumn gc)
        {
            var cm = Manager;
            if (cm == null || gc == null || string.IsNullOrEmpty(gc.DataPropertyName)) return null;
            return cm.GetItemProperties().Find(gc.DataPropertyName, true);
        }

        internal ValueItems ValueItemsOf(DataGridViewColumn gc)
        {
            string key = gc.DataPropertyName ?? gc.Name;
            if (!valueItems.TryGetValue(key, out var vi)) valueItems[key] = vi = new ValueItems(this);
            return vi;
        }

        internal ColumnMergeEnum MergeOf(DataGridViewColumn gc)
        {
            return merges.TryGetValue(gc.DataPropertyName ?? gc.Name, out var m) ? m : ColumnMergeEnum.None;
        }

        internal void SetMerge(DataGridViewColumn gc, ColumnMergeEnum m)
        {
            merges[gc.DataPropertyName ?? gc.Name] = m;
            Invalidate();
        }

        ValueItems RadioItems(int columnIndex)
        {
            if (columnIndex < 0 || columnIndex >= base.Columns.Count) return null;
            var gc = base.Columns[columnIndex];
            if (!valueItems.TryGetValue(gc.DataPropertyName ?? gc.Name, out var vi)) return null;
            return vi.Presentation == PresentationEnum.RadioButton && vi.Values.Count > 0 ? vi : null;
        }

        protected override void OnColumnAdded(DataGridViewColumnEventArgs e)
        {
            base.OnColumnAdded(e);
            string key = e.Column.DataPropertyName ?? e.Column.Name;
            if (key == null) return;
            if (Visibility.TryGetValue(key, out bool v)) e.Column.Visible = v;
            if (Widths.TryGetValue(key, out int w)) e.Column.Width = w;
            if (RadioItems(e.Column.Index) != null) e.Column.ReadOnly = true;
        }

        protected override void OnDataBindingComplete(DataGridViewBindingCompleteEventArgs e)
        {
            base.OnDataBindingComplete(e);
            if (rowHeight > 0) foreach (DataGridViewRow r in Rows) r.Height = rowHeight;
            foreach (DataGridViewColumn gc in base.Columns)
                if (RadioItems(gc.Index) != null) gc.ReadOnly = true;
        }

        protected override void OnCellFormatting(DataGridViewCellFormattingEventArgs e)
        {
            base.OnCellFormatting(e);
            if (e.RowIndex < 0 || e.ColumnIndex < 0) return;
            var gc = base.Columns[e.ColumnIndex];
            // Merged columns show a value only where it differs from the row above.
            if (MergeOf(gc) == ColumnMergeEnum.Restricted && e.RowIndex > 0)
            {
                // Restricted merging here compares only this column's value with the row above and
                // blanks the repeated text, leaving each cell drawn on its own. True DBGrid's
                // Restricted merge also needs the columns to its left to merge, and it draws each
                // run as one cell.
                object above = this[e.ColumnIndex, e.RowIndex - 1].Value;
                object here = this[e.ColumnIndex, e.RowIndex].Value;
                if (Equals(above, here)) { e.Value = ""; e.FormattingApplied = true; return; }
            }
            if (valueItems.TryGetValue(gc.DataPropertyName ?? gc.Name, out var vi) && vi.Translate && vi.Presentation != PresentationEnum.RadioButton)
            {
                var it = vi.Find(e.Value);
                if (it != null) { e.Value = it.DisplayValue?.ToString() ?? ""; e.FormattingApplied = true; }
            }
        }

        /// <summary>Value items with RadioButton presentation: one radio button per item, stacked.</summary>
        protected override void OnCellPainting(DataGridViewCellPaintingEventArgs e)
        {
            base.OnCellPainting(e);
            if (e.Handled || e.RowIndex < 0) return;
            var vi = RadioItems(e.ColumnIndex);
            if (vi == null) return;
            e.PaintBackground(e.CellBounds, (e.State & DataGridViewElementStates.Selected) != 0);
            object value = this[e.ColumnIndex, e.RowIndex].Value;
            var boxes = RadioBoxes(e.CellBounds, vi.Values.Count);
            for (int i = 0; i < vi.Values.Count; i++)
            {
                var it = vi.Values[i];
                Rectangle r = boxes[i];
                bool on = ValueItems.Same(it.Value, value);
                var glyph = new Rectangle(r.X + 2, r.Y + (r.Height - 11) / 2, 11, 11);
                e.Graphics.DrawEllipse(SystemPens.ControlDarkDark, glyph);
                if (on) e.Graphics.FillEllipse(SystemBrushes.ControlText, Rectangle.Inflate(glyph, -3, -3));
                string text = (vi.Translate ? it.DisplayValue : it.Value)?.ToString() ?? "";
                var tr = new Rectangle(glyph.Right + 2, r.Y, Math.Max(0, r.Right - glyph.Right - 2), r.Height);
                TextRenderer.DrawText(e.Graphics, text, e.CellStyle.Font ?? Font, tr, e.CellStyle.ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.EndEllipsis);
            }
            e.Paint(e.CellBounds, DataGridViewPaintParts.Border);
            e.Handled = true;
        }

        static Rectangle[] RadioBoxes(Rectangle cell, int n)
        {
            var r = new Rectangle[n];
            int h = Math.Max(1, (cell.Height - 2) / Math.Max(1, n));
            for (int i = 0; i < n; i++) r[i] = new Rectangle(cell.X + 1, cell.Y + 1 + i * h, cell.Width - 2, h);
            return r;
        }

        protected override void OnCellMouseClick(DataGridViewCellMouseEventArgs e)
        {
            base.OnCellMouseClick(e);
            if (e.RowIndex < 0 || e.Button != MouseButtons.Left) return;
            var vi = RadioItems(e.ColumnIndex);
            if (vi == null) return;
            Rectangle cell = GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, false);
            var boxes = RadioBoxes(new Rectangle(0, 0, cell.Width, cell.Height), vi.Values.Count);
            for (int i = 0; i < boxes.Length; i++)
            {
                if (!boxes[i].Contains(e.Location)) continue;
                SetCellValue(e.ColumnIndex, e.RowIndex, vi.Values[i].Value);
                InvalidateCell(e.ColumnIndex, e.RowIndex);
                return;
            }
        }

        /// <summary>Writes a value to the bound item of a row (what the cell shows).</summary>
        internal void SetCellValue(int columnIndex, int row, object value)
        {
            var gc = base.Columns[columnIndex];
            var pd = PropOf(gc);
            object item = ItemAt(row);
            if (pd != null && item != null)
            {
                if (value == null) value = DBNull.Value;
                pd.SetValue(item, value);
                if (item is DataRowView drv && drv.IsEdit) drv.EndEdit();
            }
            else if (row >= 0 && row < Rows.Count) this[columnIndex, row].Value = value;
            InvalidateRow(row);
        }

        internal object GetCellValue(int columnIndex, int row)
        {
            var gc = base.Columns[columnIndex];
            var pd = PropOf(gc);
            object item = ItemAt(row);
            if (pd != null && item != null) return pd.GetValue(item);
            return row >= 0 && row < Rows.Count ? this[columnIndex, row].Value : null;
        }

        protected override void OnDataError(bool displayErrorDialogIfNoHandler, DataGridViewDataErrorEventArgs e)
        {
            e.ThrowException = false;
            base.OnDataError(false, e);
        }
    }

    /// <summary>A data column: its value in any row, and in the current row.</summary>
    public class C1DataColumn
    {
        readonly C1TrueDBGrid grid;
        readonly DataGridViewColumn gc;
        internal C1DataColumn(C1TrueDBGrid grid, DataGridViewColumn gc) { this.grid = grid; this.gc = gc; }

        public string Caption { get => gc.HeaderText; set => gc.HeaderText = value; }
        public string DataField => gc.DataPropertyName;
        public ValueItems ValueItems => grid.ValueItemsOf(gc);

        /// <summary>The value of this column in the given row.</summary>
        public object CellValue(int row) => grid.GetCellValue(gc.Index, row);

        /// <summary>The value of this column in the current row.</summary>
        public object Value
        {
            get => grid.GetCellValue(gc.Index, grid.Row);
            set => grid.SetCellValue(gc.Index, grid.Row, value);
        }

        public string Text => Convert.ToString(Value);
    }

    public class C1DataColumnCollection : IEnumerable
    {
        readonly C1TrueDBGrid grid;
        internal C1DataColumnCollection(C1TrueDBGrid grid) { this.grid = grid; }
        public int Count => grid.GridColumns.Count;
        public C1DataColumn this[int index] => new C1DataColumn(grid, grid.GridColumns[index]);
        public C1DataColumn this[string name]
        {
            get
            {
                foreach (DataGridViewColumn gc in grid.GridColumns)
                    if (string.Equals(gc.DataPropertyName, name, StringComparison.OrdinalIgnoreCase) || string.Equals(gc.Name, name, StringComparison.OrdinalIgnoreCase))
                        return new C1DataColumn(grid, gc);
                return null;
            }
        }
        public IEnumerator GetEnumerator()
        {
            foreach (DataGridViewColumn gc in grid.GridColumns) yield return new C1DataColumn(grid, gc);
        }
    }

    /// <summary>The items a column's values are chosen from, and how they are shown.</summary>
    public class ValueItems
    {
        readonly C1TrueDBGrid grid;
        PresentationEnum presentation;
        internal ValueItems(C1TrueDBGrid grid) { this.grid = grid; Values = new ValueItemCollection(grid); }

        public PresentationEnum Presentation
        {
            get => presentation;
            set
            {
                presentation = value;
                foreach (DataGridViewColumn gc in grid.GridColumns)
                    if (grid.ValueItemsOf(gc) == this) gc.ReadOnly = value == PresentationEnum.RadioButton;
                grid.Invalidate();
            }
        }

        /// <summary>Show each item's DisplayValue instead of its stored Value.</summary>
        public bool Translate { get; set; }

        /// <summary>Only the items' values may be entered.</summary>
        public bool Validate { get; set; }

        public ValueItemCollection Values { get; }

        internal ValueItem Find(object v)
        {
            foreach (ValueItem it in Values) if (Same(it.Value, v)) return it;
            return null;
        }

        internal static bool Same(object a, object b)
        {
            if (a == null || a == DBNull.Value) return b == null || b == DBNull.Value;
            if (b == null || b == DBNull.Value) return false;
            return a.Equals(b) || string.Equals(a.ToString(), b.ToString(), StringComparison.OrdinalIgnoreCase);
        }
    }

    public class ValueItem
    {
        public ValueItem() { }
        public ValueItem(object value, object displayValue) { Value = value; DisplayValue = displayValue; }
        public object Value { get; set; }
        public object DisplayValue { get; set; }
    }

    public class ValueItemCollection : CollectionBase
    {
        readonly C1TrueDBGrid grid;
        internal ValueItemCollection(C1TrueDBGrid grid) { this.grid = grid; }
        public ValueItem this[int index] => (ValueItem)List[index];
        public int Add(ValueItem item) { int i = List.Add(item); grid.Invalidate(); return i; }
    }

    /// <summary>A split (a view of the columns). Only the first split exists here.</summary>
    public class C1Split
    {
        readonly C1TrueDBGrid grid;
        bool alternating;
        internal C1Split(C1TrueDBGrid grid)
        {
            this.grid = grid;
            EvenRowStyle = new C1Style(ApplyStyles);
        }

        public C1DisplayColumnCollection DisplayColumns => new C1DisplayColumnCollection(grid);

        /// <summary>Rows alternate between the normal style and EvenRowStyle.</summary>
        public bool AlternatingRowStyle
        {
            get => alternating;
            set { alternating = value; ApplyStyles(); }
        }

        public C1Style EvenRowStyle { get; }

        void ApplyStyles()
        {
            grid.AlternatingRowsDefaultCellStyle.BackColor = alternating ? EvenRowStyle.BackColor : Color.Empty;
            if (alternating && !EvenRowStyle.ForeColor.IsEmpty) grid.AlternatingRowsDefaultCellStyle.ForeColor = EvenRowStyle.ForeColor;
        }
    }

    public class C1SplitCollection
    {
        readonly C1Split first;
        internal C1SplitCollection(C1TrueDBGrid grid) { first = new C1Split(grid); }
        public int Count => 1;
        /// <summary>
        /// Only index 0 exists in this stub, and any other index throws
        /// ArgumentOutOfRangeException. True DBGrid can hold several splits made in the designer or
        /// at run time.
        /// </summary>
        public C1Split this[int index] => index == 0 ? first : throw new ArgumentOutOfRangeException(nameof(index));
    }

    /// <summary>How a column is shown in a split.</summary>
    public class C1DisplayColumn
    {
        readonly C1TrueDBGrid grid;
        readonly DataGridViewColumn gc;
        internal C1DisplayColumn(C1TrueDBGrid grid, DataGridViewColumn gc) { this.grid = grid; this.gc = gc; }
        public bool Visible
        {
            get => gc.Visible;
            set { grid.Visibility[gc.DataPropertyName ?? gc.Name] = value; gc.Visible = value; }
        }
        public int Width
        {
            get => gc.Width;
            set { grid.Widths[gc.DataPropertyName ?? gc.Name] = Math.Max(value, 5); gc.Width = Math.Max(value, 5); }
        }
        public ColumnMergeEnum Merge { get => grid.MergeOf(gc); set => grid.SetMerge(gc, value); }
        public C1DataColumn DataColumn => new C1DataColumn(grid, gc);
    }

    public class C1DisplayColumnCollection : IEnumerable
    {
        readonly C1TrueDBGrid grid;
        internal C1DisplayColumnCollection(C1TrueDBGrid grid) { this.grid = grid; }
        public int Count => grid.GridColumns.Count;
        public C1DisplayColumn this[int index] => new C1DisplayColumn(grid, grid.GridColumns[index]);
        public IEnumerator GetEnumerator()
        {
            foreach (DataGridViewColumn gc in grid.GridColumns) yield return new C1DisplayColumn(grid, gc);
        }
    }

    public class C1Style
    {
        readonly Action changed;
        Color back = Color.Empty, fore = Color.Empty;
        internal C1Style(Action changed) { this.changed = changed; }
        public Color BackColor { get => back; set { back = value; changed?.Invoke(); } }
        public Color ForeColor { get => fore; set { fore = value; changed?.Invoke(); } }
    }

    /// <summary>Print-preview settings (kept; this stand-in does not print).</summary>
    public class C1PreviewInfo
    {
        public Point Location { get; set; }
        public Size Size { get; set; }
        public double ZoomFactor { get; set; } = 100;
    }

    /// <summary>Print settings (kept; this stand-in does not print).</summary>
    public class C1PrintInfo
    {
        public PageSettings PageSettings { get; set; }
    }
}
