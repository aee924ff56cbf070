// Stand-in for the Janus GridEX grid control (Janus.Windows.GridEX.v3), which no registry serves.
// Written from how the program's files call it: a UserControl around a WinForms DataGridView
// (run in virtual mode, so the grid itself decides the row order, the new-record row, unbound and
// check columns), bound to a DataTable, DataView, DataSet + DataMember or any list; the RootTable
// columns come from the designer's layout string or from the data; edits go straight to the bound
// items; a total row under the grid shows the columns' aggregates.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace Janus.Windows.GridEX
{
    [ToolboxItem(true)]
    public class GridEX : UserControl, ISupportInitialize
    {
        internal readonly InnerGrid Grid;
        readonly TotalBar totalBar;
        readonly FilterBar filterBar;
        readonly DataGridView detailGrid;      // rows of the first child table (a relation of the data) for the current row
        readonly Splitter detailSplitter;
        internal readonly Dictionary<GridEXColumn, string> FilterTexts = new Dictionary<GridEXColumn, string>();

        object dataSource;
        string dataMember = "";
        IList list;
        IBindingList bindingList;
        PropertyDescriptorCollection props;

        GridEXTable root;
        bool rootAuto;                 // root built from the data, not from a layout or RetrieveStructure
        GridEXLayout designTimeLayout;

        List<object> order = new List<object>();   // records in display order
        bool orderDirty;
        object pendingNew;             // item being added through the new-record row
        object curItem;                // key (KeyOf) of the current record; null on the new-record row or when empty
        Dictionary<object, int> posIndex = new Dictionary<object, int>(RefEq.Instance);   // key -> position in order
        bool onNewRow;
        int suppress;                  // >0 while the grid rebuilds: DataGridView events are ignored
        internal int InGridEvent;      // >0 while a DataGridView event runs
        bool raisingLoad;
        bool syncPosted;
        bool totalsDirty = true;
        readonly Dictionary<object, RowState> states = new Dictionary<object, RowState>(RefEq.Instance);
        internal readonly RowState TotalState = new RowState();
        readonly Dictionary<GridEXColumn, object> totals = new Dictionary<GridEXColumn, object>();

        public GridEX()
        {
            Grid = new InnerGrid(this);
            totalBar = new TotalBar(this) { Dock = DockStyle.Bottom, Visible = false };
            Controls.Add(Grid);
            Controls.Add(totalBar);
            filterBar = new FilterBar(this) { Dock = DockStyle.Top, Visible = false };
            Controls.Add(filterBar);
            detailGrid = new DataGridView
            {
                Dock = DockStyle.Bottom, Height = 150, Visible = false, ReadOnly = true, AutoGenerateColumns = true,
                AllowUserToAddRows = false, AllowUserToDeleteRows = false, RowHeadersVisible = false,
                SelectionMode = DataGridViewSelectionMode.FullRowSelect, BackgroundColor = SystemColors.Window
            };
            detailGrid.DataBindingComplete += (s, e) => ApplyDetailColumns();
            detailGrid.DataError += (s, e) => e.ThrowException = false;
            detailSplitter = new Splitter { Dock = DockStyle.Bottom, Visible = false, Height = 4 };
            Controls.Add(detailSplitter);
            Controls.Add(detailGrid);
            Grid.Dock = DockStyle.Fill;
            base.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            Size = new Size(300, 200);
            ApplyGridSettings();
        }

        // ------------------------------------------------------------------ settings

        InheritableBoolean allowEdit, allowAddNew, allowDelete, rowHeaders, columnHeaders, totalRow;
        SelectionMode selectionMode;
        TabKeyBehavior? tabKeyBehavior;    // unset: Tab moves from cell to cell
        EnterKeyBehavior? enterKeyBehavior;
        ScrollBars scrollBars;
        EditMode editMode;
        bool automaticSort = true;

        public InheritableBoolean AllowEdit { get => allowEdit; set { allowEdit = value; ApplyGridSettings(); } }
        public InheritableBoolean AllowAddNew { get => allowAddNew; set { allowAddNew = value; SyncGrid(); } }
        public InheritableBoolean AllowDelete { get => allowDelete; set => allowDelete = value; }
        public InheritableBoolean RowHeaders { get => rowHeaders; set { rowHeaders = value; ApplyGridSettings(); } }
        public InheritableBoolean ColumnHeaders { get => columnHeaders; set { columnHeaders = value; ApplyGridSettings(); } }
        public InheritableBoolean TotalRow { get => totalRow; set { totalRow = value; ApplyGridSettings(); } }
        public SelectionMode SelectionMode { get => selectionMode; set { selectionMode = value; ApplyGridSettings(); } }
        public TabKeyBehavior TabKeyBehavior { get => tabKeyBehavior ?? TabKeyBehavior.NextCell; set { tabKeyBehavior = value; ApplyGridSettings(); } }
        public EnterKeyBehavior EnterKeyBehavior { get => enterKeyBehavior ?? EnterKeyBehavior.None; set => enterKeyBehavior = value; }
        internal EnterKeyBehavior? EnterKeyBehaviorSet => enterKeyBehavior;
        public ScrollBars ScrollBars { get => scrollBars; set { scrollBars = value; ApplyGridSettings(); } }
        public EditMode EditMode { get => editMode; set { editMode = value; ApplyGridSettings(); } }
        public bool AutomaticSort { get => automaticSort; set { automaticSort = value; ApplyColumns(); } }
        public UpdateMode UpdateMode { get; set; }
        public int FrozenColumns { get => frozen; set { frozen = value; ApplyColumns(); } }
        int frozen;

        bool IsAllowEdit => allowEdit != InheritableBoolean.False && editMode != EditMode.EditOff;
        bool IsAllowDelete => allowDelete == InheritableBoolean.True;
        bool IsAllowAddNew => allowAddNew == InheritableBoolean.True && bindingList != null && bindingList.AllowNew;
        bool IsTotalRow => root != null && root.TotalRow != InheritableBoolean.Default ? root.TotalRow == InheritableBoolean.True : totalRow == InheritableBoolean.True;

        // Settings that only change the look; kept so the designer files can set them.
        public HideSelection HideSelection { get; set; }
        /// <summary>
        /// The value is only kept. No group-by box is shown here, even though the default is true.
        /// GridEX shows a box above the column headers when this is true, and columns dragged into
        /// it group the rows.
        /// </summary>
        public bool GroupByBoxVisible { get; set; } = true;
        public GridEXEditorsControlStyle EditorsControlStyle { get; } = new GridEXEditorsControlStyle();
        public GridEXEditorsControlStyle ControlStyle { get; } = new GridEXEditorsControlStyle();
        public bool EmptyRows { get; set; }
        public bool RecordNavigator { get; set; }
        public VisualStyle VisualStyle { get; set; }
        /// <summary>Automatic shows a row of boxes over the columns; the rows shown are those whose
        /// text contains what is typed in each box.</summary>
        public FilterMode FilterMode
        {
            get => filterMode;
            set { filterMode = value; filterBar.Visible = value == FilterMode.Automatic; filterBar.Arrange(); }
        }
        FilterMode filterMode;
        public string FilterRowInfoText { get; set; } = "";
        public GroupTotals GroupTotals { get; set; }
        public GroupMode GroupMode { get; set; }
        public InheritableBoolean HideColumnsWhenGrouped { get; set; }
        public string GroupPrefix { get; set; } = "";
        public int GroupIndent { get; set; }
        public GridLineStyle GridLineStyle { get; set; }
        public Color GridLineColor { get => Grid.GridColor; set => Grid.GridColor = value; }
        public bool AlternatingColors
        {
            get => alternating;
            set { alternating = value; Grid.AlternatingRowsDefaultCellStyle.BackColor = value ? Color.FromArgb(240, 245, 250) : Color.Empty; }
        }
        bool alternating;
        public AlphaMode DefaultBackColorAlphaMode { get; set; }
        public FlatStyle FlatStyle { get; set; }
        public bool ShowErrors { get; set; } = true;
        public bool ShowEmptyFields { get; set; }
        /// <summary>
        /// The value is only kept, and the inner DataGridView leaves AllowUserToOrderColumns at its
        /// default of false. So in this stub the user cannot drag column headers to reorder them,
        /// even with the default of true. GridEX lets the user move columns by dragging when this
        /// is true.
        /// </summary>
        public bool AllowColumnDrag { get; set; } = true;
        public bool AllowRemoveColumns { get; set; }
        public bool AllowCardSizing { get; set; }
        public bool CardHeaders { get; set; } = true;
        public InheritableBoolean ExpandableGroups { get; set; }
        public bool ColumnAutoResize
        {
            get => Grid.AutoSizeColumnsMode == DataGridViewAutoSizeColumnsMode.Fill;
            set => Grid.AutoSizeColumnsMode = value ? DataGridViewAutoSizeColumnsMode.Fill : DataGridViewAutoSizeColumnsMode.None;
        }
        public CellSelectionMode CellSelectionMode { get; set; }
        public CellLayoutMode CellLayoutMode { get; set; }
        public bool AutoEdit { get; set; }
        public new BorderStyle BorderStyle
        {
            get => borderStyle;
            // The chosen style is only stored. The control's own border is set back to FixedSingle
            // whatever value comes in, so every style looks the same in this stub. GridEX draws
            // the border that the style names.
            set { borderStyle = value; base.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle; }
        }
        BorderStyle borderStyle;
        public GridEXFormatStyle TotalRowFormatStyle { get; set; } = new GridEXFormatStyle();
        public GridEXFormatStyle PreviewRowFormatStyle { get; set; } = new GridEXFormatStyle();
        public GridEXFormatStyle SelectedFormatStyle { get; set; } = new GridEXFormatStyle();
        public GridEXFormatStyle HeaderFormatStyle { get; set; } = new GridEXFormatStyle();
        public GridEXFormatStyle RowFormatStyle { get; set; } = new GridEXFormatStyle();
        public GridEXFormatStyle AlternatingRowFormatStyle { get; set; } = new GridEXFormatStyle();
        public GridEXFormatStyle FocusCellFormatStyle { get; set; } = new GridEXFormatStyle();

        internal void ApplyGridSettings()
        {
            Grid.ReadOnly = false;
            Grid.RowHeadersVisible = rowHeaders == InheritableBoolean.True;
            Grid.ColumnHeadersVisible = columnHeaders != InheritableBoolean.False;
            Grid.MultiSelect = selectionMode == SelectionMode.MultipleSelection;
            Grid.StandardTab = tabKeyBehavior == TabKeyBehavior.ControlNavigation || tabKeyBehavior == TabKeyBehavior.NextControl ||
                               tabKeyBehavior == TabKeyBehavior.ControlToControl || tabKeyBehavior == TabKeyBehavior.ControlSelection ||
                               tabKeyBehavior == TabKeyBehavior.Control || tabKeyBehavior == TabKeyBehavior.ControlNavigatesAcrossGroups;
            switch (scrollBars)
            {
                case ScrollBars.None: Grid.ScrollBars = System.Windows.Forms.ScrollBars.None; break;
                case ScrollBars.Vertical: Grid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical; break;
                default: Grid.ScrollBars = System.Windows.Forms.ScrollBars.Both; break;
            }
            totalBar.Visible = IsTotalRow;
            ApplyRowHeight();
            ApplyColumns();
        }

        internal void ApplyRowHeight()
        {
            int h = root != null && root.RowHeight > 0 ? root.RowHeight : 0;
            if (h > 0)
            {
                Grid.RowTemplate.Height = h;
                foreach (DataGridViewRow r in Grid.Rows) r.Height = h;
            }
        }

        // ------------------------------------------------------------------ layout

        /// <summary>The layout the designer set; its columns become the RootTable.</summary>
        public GridEXLayout DesignTimeLayout
        {
            get => designTimeLayout;
            set
            {
                designTimeLayout = value;
                if (value == null) return;
                var t = value.BuildRootTable(this, out bool hasColumns);
                if (t != null && (hasColumns || root == null)) SetRoot(t, false);
            }
        }

        public GridEXTable RootTable
        {
            get => root;
            set => SetRoot(value, false);
        }

        void SetRoot(GridEXTable t, bool auto)
        {
            if (t != null) t.Grid = this;
            root = t;
            rootAuto = auto;
            totalBar.Visible = IsTotalRow;
            OnStructureChanged();
            ApplyRowHeight();
        }

        /// <summary>Builds the RootTable's columns from the data source's fields (and child tables
        /// from its relations).</summary>
        public void RetrieveStructure()
        {
            RetrieveStructure(true);
        }

        /// <summary>As RetrieveStructure(); with false only the root table's columns are built (no
        /// child tables from the relations).</summary>
        public void RetrieveStructure(bool retrieveAllTables)
        {
            var t = BuildFromData();
            if (!retrieveAllTables) t.ChildTables.Clear();
            ApplyDesignLayout(t);
            SetRoot(t, false);
        }

        /// <summary>The design-time layout's column settings go to the data's columns of the same key;
        /// layout columns the data lacks (unbound ones) are added.</summary>
        void ApplyDesignLayout(GridEXTable t)
        {
            if (designTimeLayout == null) return;
            foreach (var kv in designTimeLayout.ColumnSettings())
            {
                var col = t.Columns.Find(kv.Key);
                if (col == null)
                {
                    col = new GridEXColumn(kv.Key) { Bound = false, DataMember = "" };
                    t.Columns.AddQuiet(col);
                }
                GridEXLayout.Apply(col, kv.Value);
            }
        }

        public void ClearStructure()
        {
            SetRoot(null, false);
        }

        GridEXTable BuildFromData()
        {
            var t = new GridEXTable(this) { Key = TableKey(), DataMember = dataMember ?? "" };
            if (props == null) return t;
            foreach (PropertyDescriptor pd in props)
            {
                if (typeof(IBindingList).IsAssignableFrom(pd.PropertyType))
                {
                    var child = new GridEXTable(this) { Key = pd.Name, DataMember = pd.Name, ParentTable = t };
                    foreach (PropertyDescriptor cpd in ListBindingHelper.GetListItemProperties(list, new[] { pd }))
                        if (!typeof(IBindingList).IsAssignableFrom(cpd.PropertyType))
                            child.Columns.AddQuiet(ColumnFor(cpd));
                    t.ChildTables.AddTable(child);
                    continue;
                }
                t.Columns.AddQuiet(ColumnFor(pd));
            }
            return t;
        }

        static GridEXColumn ColumnFor(PropertyDescriptor pd)
        {
            var c = new GridEXColumn(pd.Name);
            c.Caption = string.IsNullOrEmpty(pd.DisplayName) ? pd.Name : pd.DisplayName;
            c.Type = pd.PropertyType;
            if (Util.IsNumericType(pd.PropertyType)) c.TextAlignment = TextAlignment.Far;
            if (pd.PropertyType == typeof(bool)) c.EditType = EditType.CheckBox;
            return c;
        }

        string TableKey()
        {
            if (!string.IsNullOrEmpty(dataMember)) return dataMember;
            if (dataSource is DataTable dt) return dt.TableName;
            if (dataSource is DataView dv && dv.Table != null) return dv.Table.TableName;
            return "";
        }

        // ------------------------------------------------------------------ binding

        [DefaultValue(null)]
        public object DataSource
        {
            get => dataSource;
            set => Bind(value, dataMember);
        }

        [DefaultValue("")]
        public string DataMember
        {
            get => dataMember;
            set => Bind(dataSource, value ?? "");
        }

        public void SetDataBinding(object dataSource, string dataMember)
        {
            Bind(dataSource, dataMember ?? "");
        }

        void Bind(object ds, string member)
        {
            if (ds != null && ReferenceEquals(ds, dataSource) && (member ?? "") == dataMember && list != null)
            {
                // the same source again: its rows are read anew, the layout and check marks stay
                if (root == null || root.Columns.Count == 0) SetRoot(BuildFromData(), true);
                Refetch();
                return;
            }
            Grid.CancelEditQuiet();
            if (bindingList != null) bindingList.ListChanged -= OnListChanged;
            dataSource = ds;
            dataMember = member ?? "";
            list = null; bindingList = null; props = null;
            pendingNew = null;
            states.Clear();
            if (ds != null)
            {
                try { list = ListBindingHelper.GetList(ds, dataMember) as IList; }
                catch (ArgumentException) { list = null; }
                if (list == null && ds is IEnumerable en && !(ds is string))
                    list = en.Cast<object>().ToList();
                if (list != null)
                {
                    props = ListBindingHelper.GetListItemProperties(list);
                    bindingList = list as IBindingList;
                    if (bindingList != null) bindingList.ListChanged += OnListChanged;
                }
            }
            object before = curItem;
            curItem = null; onNewRow = false;
            orderDirty = true;
            if (list != null && NeedsStructure()) SetRoot(BuildFromData(), true);
            EnsureOrder();
            curItem = order.Count > 0 ? KeyOf(order[0]) : null;
            InvalidateTotals();
            SyncGrid();
            if (curItem != null) RaiseSelectionChanged();
            else if (before != null) UpdateDetail();
        }

        bool NeedsStructure()
        {
            if (root == null || root.Columns.Count == 0) return true;
            if (!rootAuto || props == null) return false;
            // A structure built from an earlier source is rebuilt when the new source's fields differ.
            var names = new HashSet<string>(props.Cast<PropertyDescriptor>().Where(p => !typeof(IBindingList).IsAssignableFrom(p.PropertyType)).Select(p => p.Name), StringComparer.OrdinalIgnoreCase);
            if (names.Count != root.Columns.Count) return true;
            return root.Columns.Any(c => !names.Contains(c.DataMember));
        }

        void OnListChanged(object sender, ListChangedEventArgs e)
        {
            if (raisingLoad) return;
            if (e.ListChangedType == ListChangedType.ItemChanged && e.NewIndex >= 0 && e.NewIndex < list.Count)
            {
                object it = list[e.NewIndex];
                if (states.TryGetValue(KeyOf(it), out var st)) st.ResetLook();
                int p = IndexOfItem(it);
                InvalidateTotals();
                if (p >= 0 && p < Grid.RowCount && suppress == 0) Grid.InvalidateRow(p);
                if (root != null && (root.Groups.Count > 0 || root.SortKeys.Count > 0 || root.Filter != null)) { orderDirty = true; SyncGrid(); }
                return;
            }
            if (e.ListChangedType == ListChangedType.PropertyDescriptorAdded || e.ListChangedType == ListChangedType.PropertyDescriptorDeleted ||
                e.ListChangedType == ListChangedType.PropertyDescriptorChanged)
            {
                props = ListBindingHelper.GetListItemProperties(list);
            }
            if (pendingNew != null && !IsPendingIn(pendingNew)) pendingNew = null;
            orderDirty = true;
            InvalidateTotals();
            SyncGrid();
        }

        bool IsPendingIn(object item)
        {
            if (item is DataRowView drv) return drv.IsNew;
            return list != null && list.Contains(item);
        }

        /// <summary>Re-reads the rows from the data source (after the program changed the data).</summary>
        public void Refetch()
        {
            if (bindingList == null && dataSource != null && !(dataSource is IBindingList))
            {
                Bind(dataSource, dataMember);
                return;
            }
            foreach (var st in states.Values) st.ResetLook();
            orderDirty = true;
            InvalidateTotals();
            SyncGrid();
        }

        public override void Refresh()
        {
            foreach (var st in states.Values) st.Loaded = false;
            base.Refresh();
            Grid.Invalidate();
            totalBar.Invalidate();
        }

        // ------------------------------------------------------------------ row order

        void EnsureOrder()
        {
            if (!orderDirty) return;
            orderDirty = false;
            var items = new List<object>();
            if (list != null)
            {
                foreach (object it in list)
                {
                    if (it is DataRowView drv && drv.IsNew) continue;
                    items.Add(it);
                }
            }
            if (root != null)
            {
                if (FilterTexts.Count > 0)
                {
                    var f = FilterTexts.Where(kv => kv.Key.OwnerTable == root && !string.IsNullOrEmpty(kv.Value)).ToList();
                    if (f.Count > 0)
                        items = items.Where(it => f.All(kv => FormatValue(kv.Key, GetCellValue(it, kv.Key), false)
                            .IndexOf(kv.Value, StringComparison.CurrentCultureIgnoreCase) >= 0)).ToList();
                }
                if (root.Filter != null)
                    items = items.Where(it => root.Filter.Matches(new GridEXRow(this, root, it, -1, RowType.Record))).ToList();
                var keys = new List<KeyValuePair<GridEXColumn, SortOrder>>();
                // Groups here only add sort keys ahead of SortKeys, so the rows of one group end
                // up next to each other. No group header, footer or totals rows are made, and
                // GroupMode, GroupPrefix, GroupIndent and GroupTotals are only kept. GridEX itself
                // shows a header row above each group of rows.
                foreach (var g in root.Groups.Items) if (g.Column != null) keys.Add(new KeyValuePair<GridEXColumn, SortOrder>(g.Column, g.SortOrder));
                foreach (var k in root.SortKeys.Items) if (k.Column != null) keys.Add(new KeyValuePair<GridEXColumn, SortOrder>(k.Column, k.SortOrder));
                if (keys.Count > 0)
                {
                    var idx = new Dictionary<object, int>(RefEq.Instance);
                    for (int i = 0; i < items.Count; i++) idx[items[i]] = i;
                    items.Sort((a, b) =>
                    {
                        foreach (var k in keys)
                        {
                            int c = Util.CompareValues(GetCellValue(a, k.Key), GetCellValue(b, k.Key));
                            if (c != 0) return k.Value == SortOrder.Descending ? -c : c;
                        }
                        return idx[a].CompareTo(idx[b]);
                    });
                }
            }
            order = items;
            posIndex = new Dictionary<object, int>(RefEq.Instance);
            for (int i = 0; i < order.Count; i++) posIndex[KeyOf(order[i])] = i;
            if (curItem != null && !posIndex.ContainsKey(curItem))
            {
                curItem = null;
            }
        }

        internal void OnRowOrderChanged()
        {
            orderDirty = true;
            SyncGrid();
            SortKeysChanged?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>What identifies a list item across list resets: its DataRow for a DataRowView.</summary>
        internal static object KeyOf(object item) => item is DataRowView drv ? drv.Row : item;

        /// <summary>Position of an item (or item key) in the display order, or -1.</summary>
        internal int IndexOfItem(object itemOrKey)
        {
            if (itemOrKey == null) return -1;
            EnsureOrder();
            return posIndex.TryGetValue(KeyOf(itemOrKey), out int p) ? p : -1;
        }

        object CurrentItem
        {
            get { int p = IndexOfItem(curItem); return p >= 0 ? order[p] : null; }
        }

        internal int PositionOf(object item, int fallback)
        {
            EnsureOrder();
            if (fallback >= 0 && fallback < order.Count && ReferenceEquals(KeyOf(order[fallback]), KeyOf(item))) return fallback;
            int p = IndexOfItem(item);
            return p >= 0 ? p : fallback;
        }

        // ------------------------------------------------------------------ DataGridView sync

        /// <summary>Brings the DataGridView's rows and current cell in line with the records. Inside a
        /// DataGridView event this is posted to run after it.</summary>
        internal void SyncGrid()
        {
            if (InGridEvent > 0)
            {
                if (!syncPosted && IsHandleCreated)
                {
                    syncPosted = true;
                    BeginInvoke((MethodInvoker)(() => { syncPosted = false; SyncGrid(); }));
                }
                return;
            }
            EnsureOrder();
            suppress++;
            try
            {
                Grid.CancelEditQuiet();
                int want = order.Count + (IsAllowAddNew ? 1 : 0);
                if (Grid.ColumnCount == 0) want = 0;
                if (Grid.RowCount != want)
                {
                    if (want == 0) Grid.Rows.Clear();
                    else Grid.RowCount = want;
                }
                PlaceCurrentCell();
                Grid.Invalidate();
            }
            catch (InvalidOperationException)
            {
                // the DataGridView refused the change now (re-entrant call); try again after the event
                if (IsHandleCreated && !syncPosted)
                {
                    syncPosted = true;
                    BeginInvoke((MethodInvoker)(() => { syncPosted = false; SyncGrid(); }));
                }
            }
            finally { suppress--; }
            RaiseLoadingRows();
            totalBar.Invalidate();
            if (root != null && root.ChildTables.Count > 0) UpdateDetail();
        }

        void PlaceCurrentCell()
        {
            if (Grid.ColumnCount == 0 || Grid.RowCount == 0) return;
            int r = onNewRow && IsAllowAddNew ? order.Count : IndexOfItem(curItem);
            if (r < 0)
            {
                if (order.Count > 0) { curItem = KeyOf(order[0]); r = 0; }
                else if (IsAllowAddNew) { r = 0; onNewRow = true; }
                else return;
            }
            int c = Grid.CurrentCellAddress.X;
            if (c < 0 || c >= Grid.ColumnCount || !Grid.Columns[c].Visible) c = FirstVisibleColumn();
            if (c < 0) return;
            if (Grid.CurrentCellAddress.Y == r && Grid.CurrentCellAddress.X == c) return;
            Grid.CurrentCell = Grid.Rows[r].Cells[c];

            if (!Grid.MultiSelect || Grid.SelectedRows.Count <= 1)
            {
                Grid.ClearSelection();
                Grid.Rows[r].Selected = true;
            }
        }

        /// <summary>The leftmost visible column (by display order), or -1.</summary>
        int FirstVisibleColumn()
        {
            DataGridViewColumn best = null;
            foreach (DataGridViewColumn gc in Grid.Columns)
                if (gc.Visible && (best == null || gc.DisplayIndex < best.DisplayIndex)) best = gc;
            return best?.Index ?? -1;
        }

        /// <summary>The next visible column to the right (by display order), or null.</summary>
        DataGridViewColumn NextVisibleColumn(DataGridViewColumn from)
        {
            DataGridViewColumn best = null;
            foreach (DataGridViewColumn gc in Grid.Columns)
                if (gc.Visible && gc.DisplayIndex > from.DisplayIndex && (best == null || gc.DisplayIndex < best.DisplayIndex)) best = gc;
            return best;
        }

        internal void OnStructureChanged()
        {
            FilterTexts.Clear();
            BuildGridColumns();
            InvalidateTotals();
            orderDirty = true;
            SyncGrid();
        }

        internal void OnColumnChanged(GridEXColumn col, bool kindChanged)
        {
            var gc = GridColumnOf(col);
            if (gc == null) { OnStructureChanged(); return; }
            if (kindChanged)
            {
                Kind k = KindOf(col);
                if (KindOfGridColumn(gc) != GridKind(k))
                {
                    // replace this one column; the rows stay
                    suppress++;
                    try
                    {
                        Grid.CancelEditQuiet();
                        int at = gc.Index, display = gc.DisplayIndex;
                        var ng = MakeGridColumn(col);
                        ng.Tag = col;
                        if (Grid.CurrentCellAddress.X == at) Grid.CurrentCell = null;
                        Grid.Columns.RemoveAt(at);
                        Grid.Columns.Insert(at, ng);
                        gc = ng;
                    }
                    catch (InvalidOperationException) { }
                    finally { suppress--; }
                    ApplyColumns();
                    SyncGrid();
                }
                else gc.ValueType = k == Kind.Check ? typeof(bool) : ValueTypeOf(col);
                InvalidateTotals();
            }
            ApplyColumn(col, gc);
            Grid.InvalidateColumn(gc.Index);
            totalBar.Invalidate();
            filterBar.Arrange();
        }

        static Kind KindOfGridColumn(DataGridViewColumn gc)
        {
            if (gc is DataGridViewCheckBoxColumn) return Kind.Check;
            if (gc is DataGridViewButtonColumn) return Kind.Button;
            return Kind.Text;
        }

        /// <summary>The DataGridView column kind used for a column kind: value-list columns are text
        /// columns whose drop-down is the grid's own (see ShowDropDown).</summary>
        static Kind GridKind(Kind k) => k == Kind.Combo ? Kind.Text : k;

        DataGridViewColumn GridColumnOf(GridEXColumn col)
        {
            foreach (DataGridViewColumn gc in Grid.Columns) if (gc.Tag == col) return gc;
            return null;
        }

        internal GridEXColumn ColumnOf(int gridColumnIndex)
        {
            if (gridColumnIndex < 0 || gridColumnIndex >= Grid.ColumnCount) return null;
            return Grid.Columns[gridColumnIndex].Tag as GridEXColumn;
        }

        enum Kind { Text, Check, Combo, Button }

        Kind KindOf(GridEXColumn c)
        {
            if (c.IsButton || c.IsLink) return Kind.Button;
            if (c.IsCheck)
            {
                // a check box shows the value as true/false (numbers: non-zero; text: "True") and
                // writes it back in the field's own type
                Type t = ValueTypeOf(c);
                if (c.ActAsSelector || t == typeof(bool) || t == typeof(object) || t == typeof(string) || Util.IsNumericType(t) || !c.Bound) return Kind.Check;
            }
            if (c.ValueListIfAny != null && (c.EditType == EditType.DropDownList || c.EditType == EditType.Combo || c.HasValueList))
                return Kind.Combo;
            return Kind.Text;
        }

        void BuildGridColumns()
        {
            suppress++;
            try
            {
                Grid.CancelEditQuiet();
                Grid.Rows.Clear();
                Grid.Columns.Clear();
                if (root == null) return;
                foreach (var c in root.Columns)
                {
                    DataGridViewColumn gc = MakeGridColumn(c);
                    gc.Tag = c;
                    Grid.Columns.Add(gc);
                }
                ApplyColumns();
            }
            finally { suppress--; }
            SyncGrid();
        }

        DataGridViewColumn MakeGridColumn(GridEXColumn c)
        {
            switch (KindOf(c))
            {
                case Kind.Check:
                    return new DataGridViewCheckBoxColumn { ThreeState = c.CheckBoxTriState, ValueType = typeof(bool) };
                case Kind.Button:
                    return new DataGridViewButtonColumn { FlatStyle = System.Windows.Forms.FlatStyle.Standard };
                default:
                    return new DataGridViewTextBoxColumn { ValueType = ValueTypeOf(c) };
            }
        }

        /// <summary>An entry of a value-list drop-down (value converted to the column's type).</summary>
        internal class ComboItem
        {
            public ComboItem(object value, string text) { Value = value; Text = text; }
            public object Value { get; }
            public string Text { get; }
            public override string ToString() => Text;
        }

        Type ValueTypeOf(GridEXColumn c)
        {
            if (c.ActAsSelector) return typeof(bool);
            PropertyDescriptor pd = PropOf(c);
            if (pd != null) return Nullable.GetUnderlyingType(pd.PropertyType) ?? pd.PropertyType;
            if (c.HasType) return c.Type;
            return typeof(object);
        }

        void ApplyColumns()
        {
            if (root == null) return;
            suppress++;
            try
            {
                var ordered = root.Columns.InDisplayOrder();
                foreach (DataGridViewColumn gc in Grid.Columns)
                {
                    if (gc.Tag is GridEXColumn c) ApplyColumn(c, gc);
                }
                for (int i = 0; i < ordered.Count; i++)
                {
                    var gc = GridColumnOf(ordered[i]);
                    if (gc != null && gc.DisplayIndex != i) gc.DisplayIndex = i;
                }
                int n = 0;
                foreach (var c in ordered)
                {
                    var gc = GridColumnOf(c);
                    if (gc == null) continue;
                    bool fr = c.Visible && n < frozen;
                    if (gc.Frozen != fr) gc.Frozen = fr;
                    if (c.Visible) n++;
                }
            }
            finally { suppress--; }
            filterBar.Arrange();
        }

        void ApplyColumn(GridEXColumn c, DataGridViewColumn gc)
        {
            gc.HeaderText = c.Caption;
            gc.Name = c.Key;
            if (gc.Visible != c.Visible)
            {
                if (!c.Visible && Grid.CurrentCellAddress.X == gc.Index)
                {
                    // move the current cell off the column before hiding it, without scrolling it into
                    // view: Mono's scrolling counts the hidden columns, so hiding a row of columns one
                    // by one left the grid scrolled past the columns shown again
                    int r = Grid.CurrentCellAddress.Y;
                    DataGridViewColumn other = null;
                    foreach (DataGridViewColumn o in Grid.Columns)
                        if (o != gc && o.Visible && (other == null || o.DisplayIndex < other.DisplayIndex)) other = o;
                    suppress++;
                    try { if (other != null && r >= 0) Grid.MoveCurrentCellQuiet(other.Index, r); else Grid.CurrentCell = null; }
                    catch (InvalidOperationException) { }
                    finally { suppress--; }
                }
                try { gc.Visible = c.Visible; }
                catch (InvalidOperationException) { /* the current cell's column; hidden later */ }
            }
            int w = Math.Max(c.Width, 5);
            if (gc.Width != w) gc.Width = w;
            gc.ReadOnly = !IsEditable(c) || KindOf(c) == Kind.Check;
            gc.SortMode = automaticSort && c.AllowSort ? DataGridViewColumnSortMode.Programmatic : DataGridViewColumnSortMode.NotSortable;
            gc.DefaultCellStyle.Alignment = Align(c.TextAlignment);
            gc.HeaderCell.Style.Alignment = Align(c.HeaderAlignment);
            gc.DefaultCellStyle.NullValue = KindOf(c) == Kind.Check ? (object)false : "";
            if (c.CellStyle != null)
            {
                gc.DefaultCellStyle.BackColor = c.CellStyle.BackColor;
                gc.DefaultCellStyle.ForeColor = c.CellStyle.ForeColor;
            }
            if (gc is DataGridViewTextBoxColumn tb) tb.MaxInputLength = c.MaxLength > 0 ? c.MaxLength : 32767;
            if (gc is DataGridViewButtonColumn bc)
            {
                bc.Text = c.ButtonText;
                bc.UseColumnTextForButtonValue = false;
            }
        }

        /// <summary>Whether the user may change the column's cells.</summary>
        bool IsEditable(GridEXColumn c)
        {
            if (c.ActAsSelector) return true;
            return IsAllowEdit && c.EditType != EditType.NoEdit && c.Selectable && !c.IsButton && !c.IsLink &&
                   !(c.Bound && (PropOf(c)?.IsReadOnly ?? false));
        }

        static DataGridViewContentAlignment Align(TextAlignment a)
        {
            switch (a)
            {
                case TextAlignment.Far: return DataGridViewContentAlignment.MiddleRight;
                case TextAlignment.Center: return DataGridViewContentAlignment.MiddleCenter;
                default: return DataGridViewContentAlignment.MiddleLeft;
            }
        }

        internal void AutoSizeColumn(GridEXColumn c)
        {
            var gc = GridColumnOf(c);
            if (gc == null) return;
            Grid.AutoResizeColumn(gc.Index, DataGridViewAutoSizeColumnMode.AllCells);
            c.Width = gc.Width;
        }

        // ------------------------------------------------------------------ values

        internal PropertyDescriptor PropOf(GridEXColumn c)
        {
            if (props == null || c == null || !c.Bound || c.ActAsSelector && !HasProp(c)) return null;
            string name = string.IsNullOrEmpty(c.DataMember) ? c.Key : c.DataMember;
            return props.Find(name, true);
        }

        bool HasProp(GridEXColumn c)
        {
            string name = string.IsNullOrEmpty(c.DataMember) ? c.Key : c.DataMember;
            return props != null && props.Find(name, true) != null;
        }

        internal RowState StateOf(object item, bool create)
        {
            if (item == null) return null;
            object key = item is DataRowView drv ? drv.Row : item;
            if (!states.TryGetValue(key, out var st) && create) states[key] = st = new RowState();
            return st;
        }

        internal object GetCellValue(object item, GridEXColumn c)
        {
            if (item == null || c == null) return null;
            if (c.ActAsSelector && !HasProp(c)) return GetChecked(item);
            var pd = PropOf(c);
            if (pd != null)
            {
                try { return pd.GetValue(item); }
                catch (Exception ex) when (ex is RowNotInTableException || ex is DeletedRowInaccessibleException) { return null; }
            }
            var st = StateOf(item, false);
            if (st?.Unbound != null && st.Unbound.TryGetValue(c, out object v)) return v;
            return c.DefaultValue;
        }

        internal void SetCellValue(object item, GridEXColumn c, object value)
        {
            if (item == null || c == null) return;
            if (c.ActAsSelector && !HasProp(c)) { SetChecked(item, ToBool(value)); return; }
            StateOf(item, false)?.Texts?.Remove(c); // a text set by the program gives way to the new value
            var pd = PropOf(c);
            if (pd != null)
            {
                pd.SetValue(item, ConvertForProperty(value, pd.PropertyType));
                InvalidateTotals();
                return;
            }
            var st = StateOf(item, true);
            if (st.Unbound == null) st.Unbound = new Dictionary<GridEXColumn, object>();
            st.Unbound[c] = value;
            InvalidateTotals();
        }

        static object ConvertForProperty(object value, Type t)
        {
            if (value == null || value == DBNull.Value) return DBNull.Value;
            Type u = Nullable.GetUnderlyingType(t) ?? t;
            if (u.IsInstanceOfType(value) || u == typeof(object)) return value;
            object conv = ConvertTo(value, u);
            return conv ?? DBNull.Value;
        }

        internal static object ConvertTo(object value, Type t)
        {
            if (value == null || value == DBNull.Value || t == null || t == typeof(object)) return value;
            if (t.IsInstanceOfType(value)) return value;
            string s = value as string;
            if (s != null && s.Trim().Length == 0 && t != typeof(string)) return null;
            try
            {
                if (t == typeof(bool))
                {
                    if (s != null)
                    {
                        if (bool.TryParse(s, out bool b)) return b;
                        if (decimal.TryParse(s, out decimal d)) return d != 0;
                        return null;
                    }
                    return Convert.ToDecimal(value) != 0;
                }
                if (Util.IsNumericType(t) && s != null)
                {
                    decimal d = decimal.Parse(s, NumberStyles.Any, CultureInfo.CurrentCulture);
                    return Convert.ChangeType(d, t, CultureInfo.CurrentCulture);
                }
                if (t == typeof(DateTime) && s != null) return DateTime.Parse(s, CultureInfo.CurrentCulture);
                if (t == typeof(Guid)) return new Guid(value.ToString());
                if (t.IsEnum) return Enum.Parse(t, value.ToString(), true);
                return Convert.ChangeType(value, t, CultureInfo.CurrentCulture);
            }
            catch (Exception ex) when (ex is FormatException || ex is InvalidCastException || ex is OverflowException || ex is ArgumentException)
            {
                throw new FormatException("'" + value + "' is not a valid " + t.Name + " value.", ex);
            }
        }

        static bool ToBool(object v)
        {
            if (v == null || v == DBNull.Value) return false;
            if (v is bool b) return b;
            if (v is CheckState cs) return cs == CheckState.Checked;
            var o = ConvertTo(v, typeof(bool));
            return o is bool ob && ob;
        }

        internal bool GetChecked(object item)
        {
            if (item == null) return false;
            var sel = SelectorColumn();
            if (sel != null && HasProp(sel)) return ToBool(PropOf(sel).GetValue(item));
            return StateOf(item, false)?.Checked ?? false;
        }

        internal void SetChecked(object item, bool value)
        {
            if (item == null) return;
            var sel = SelectorColumn();
            if (sel != null && HasProp(sel)) { PropOf(sel).SetValue(item, value); return; }
            StateOf(item, true).Checked = value;
            if (raisingLoad) return;
            int p = IndexOfItem(item);
            if (p >= 0 && p < Grid.RowCount && suppress == 0) Grid.InvalidateRow(p);
        }

        GridEXColumn SelectorColumn()
        {
            if (root == null) return null;
            foreach (var c in root.Columns) if (c.ActAsSelector) return c;
            return null;
        }

        /// <summary>The text a column shows for a value: value-list text, else the value formatted
        /// with the column's FormatString (or TotalFormatString for totals).</summary>
        internal string FormatValue(GridEXColumn c, object value, bool total)
        {
            if (value == null || value == DBNull.Value) return "";
            if (!total)
            {
                var vl = c.ValueListIfAny;
                if (vl != null)
                {
                    var it = vl.Find(value);
                    if (it != null) return it.Text;
                }
            }
            string fmt = total && !string.IsNullOrEmpty(c.TotalFormatString) ? c.TotalFormatString : c.FormatString;
            if (!string.IsNullOrEmpty(fmt) && value is IFormattable f)
            {
                try { return f.ToString(fmt, CultureInfo.CurrentCulture); }
                catch (FormatException) { }
            }
            if (value is DateTime d && string.IsNullOrEmpty(fmt)) return d.TimeOfDay == TimeSpan.Zero ? d.ToShortDateString() : d.ToString(CultureInfo.CurrentCulture);
            return Convert.ToString(value, CultureInfo.CurrentCulture);
        }

        // ------------------------------------------------------------------ rows

        internal GridEXRow MakeRow(int position)
        {
            EnsureOrder();
            if (root == null) return null;
            if (position == -1 || (position == order.Count && IsAllowAddNew))
                return IsAllowAddNew ? new GridEXRow(this, root, null, -1, RowType.NewRecord) : null;
            if (position < 0 || position >= order.Count) return null;
            return new GridEXRow(this, root, order[position], position, RowType.Record);
        }

        /// <summary>The current row (a record, or the new-record row), or Nothing when there is none.</summary>
        public GridEXRow GetRow()
        {
            EnsureOrder();
            if (onNewRow && IsAllowAddNew) return MakeRow(-1);
            if (curItem == null && order.Count > 0) curItem = KeyOf(order[0]);
            if (curItem == null) return IsAllowAddNew ? MakeRow(-1) : null;
            return MakeRow(IndexOfItem(curItem));
        }

        /// <summary>The row at a position (-1 = the new-record row).</summary>
        public GridEXRow GetRow(int position) => MakeRow(position);

        /// <summary>The row showing a given DataRowView, DataRow or list item.</summary>
        public GridEXRow GetRow(object dataRow)
        {
            if (dataRow is int i) return MakeRow(i);
            EnsureOrder();
            for (int p = 0; p < order.Count; p++)
            {
                object it = order[p];
                if (ReferenceEquals(it, dataRow) || (it is DataRowView drv && (ReferenceEquals(drv.Row, dataRow) ||
                    dataRow is DataRowView other && ReferenceEquals(drv.Row, other.Row))))
                    return MakeRow(p);
            }
            return null;
        }

        public GridEXRow CurrentRow
        {
            get => GetRow();
            set { if (value != null) Row = value.Position; }
        }

        public GridEXRow[] GetRows()
        {
            EnsureOrder();
            var r = new GridEXRow[order.Count];
            for (int p = 0; p < order.Count; p++) r[p] = MakeRow(p);
            return r;
        }

        public GridEXRow[] GetDataRows() => GetRows();

        public GridEXRow[] GetCheckedRows()
        {
            EnsureOrder();
            var r = new List<GridEXRow>();
            for (int p = 0; p < order.Count; p++) if (GetChecked(order[p])) r.Add(MakeRow(p));
            return r.ToArray();
        }

        /// <summary>The selected rows (the current row when the grid selects one row at a time).</summary>
        public GridEXSelectedItemCollection SelectedItems
        {
            get
            {
                EnsureOrder();
                var items = new List<GridEXSelectedItem>();
                if (Grid.MultiSelect && Grid.SelectedRows.Count > 0)
                {
                    var rows = Grid.SelectedRows.Cast<DataGridViewRow>().Select(r => r.Index).Where(i => i >= 0 && i < order.Count).OrderBy(i => i);
                    foreach (int i in rows) items.Add(new GridEXSelectedItem(MakeRow(i)));
                }
                else
                {
                    var r = GetRow();
                    if (r != null) items.Add(new GridEXSelectedItem(r));
                }
                return new GridEXSelectedItemCollection(items);
            }
        }

        /// <summary>Removes the filter applied to the rows.</summary>
        public void RemoveFilters()
        {
            FilterTexts.Clear();
            filterBar.ClearTexts();
            root?.RemoveFilter();
            orderDirty = true;
            SyncGrid();
        }

        internal void SetFilterText(GridEXColumn c, string text)
        {
            FilterTexts[c] = text ?? "";
            orderDirty = true;
            InvalidateTotals();
            SyncGrid();
            RaiseSelectionChanged();
        }

        public void CheckAllRecords() => SetAllChecked(true);
        public void UnCheckAllRecords() => SetAllChecked(false);

        void SetAllChecked(bool value)
        {
            EnsureOrder();
            foreach (var it in order.ToList()) SetChecked(it, value);
            Grid.Invalidate();
        }

        public int RowCount { get { EnsureOrder(); return order.Count; } }
        public int RecordCount { get { EnsureOrder(); return order.Count; } }

        /// <summary>Position of the current row; -1 on the new-record row or when there are no rows.
        /// Setting it moves the current row.</summary>
        public int Row
        {
            get
            {
                EnsureOrder();
                if (onNewRow) return -1;
                if (curItem == null) return order.Count > 0 ? 0 : -1;
                return IndexOfItem(curItem);
            }
            set => MoveTo(value);
        }

        /// <summary>Index (in RootTable.Columns) of the current column.</summary>
        public int Col
        {
            get => ColumnOf(Grid.CurrentCellAddress.X)?.Index ?? (root != null && root.Columns.Count > 0 ? 0 : -1);
            set
            {
                if (root == null || value < 0 || value >= root.Columns.Count) return;
                SetCurrentColumn(root.Columns[value]);
            }
        }

        public GridEXColumn CurrentColumn
        {
            get => ColumnOf(Grid.CurrentCellAddress.X);
            set { if (value != null) SetCurrentColumn(value); }
        }

        void SetCurrentColumn(GridEXColumn c)
        {
            var gc = GridColumnOf(c);
            if (gc == null || !gc.Visible) return;
            RunOutsideGridEvent(() =>
            {
                int r = Grid.CurrentCellAddress.Y;
                if (r < 0 || r >= Grid.RowCount) return;
                suppress++;
                try { Grid.CurrentCell = Grid.Rows[r].Cells[gc.Index]; }
                finally { suppress--; }
            });
        }

        public void MoveFirst() => MoveTo(0);
        public void MoveLast() { EnsureOrder(); MoveTo(order.Count - 1); }
        public void MoveNext() { int r = Row; if (r < RowCount - 1) MoveTo(r + 1); }
        public void MovePrevious() { int r = Row; if (r > 0) MoveTo(r - 1); }
        public void MoveTo(GridEXRow row) { if (row != null) MoveTo(row.Position); }

        public void MoveTo(int position)
        {
            EnsureOrder();
            object before = curItem; bool beforeNew = onNewRow;
            if (position == -1 && IsAllowAddNew)
            {
                onNewRow = true;
            }
            else if (position >= 0 && position < order.Count)
            {
                onNewRow = false;
                curItem = KeyOf(order[position]);
            }
            else return;
            RunOutsideGridEvent(() => { suppress++; try { PlaceCurrentCell(); } catch (InvalidOperationException) { } finally { suppress--; } });
            if (before != curItem || beforeNew != onNewRow) RaiseSelectionChanged();
        }

        void RunOutsideGridEvent(Action a)
        {
            if (InGridEvent > 0 && IsHandleCreated) BeginInvoke((MethodInvoker)(() => a()));
            else a();
        }

        // ------------------------------------------------------------------ current-row values

        public object GetValue(int columnIndex) => GetValue(root?.Columns[columnIndex]);
        public object GetValue(string columnKey) => GetValue(FindColumn(columnKey));

        public object GetValue(GridEXColumn column)
        {
            var row = GetRow();
            if (row == null || column == null) return null;
            return row.Cells[column].Value;
        }

        public void SetValue(int columnIndex, object value) => SetValue(root?.Columns[columnIndex], value);
        public void SetValue(string columnKey, object value) => SetValue(FindColumn(columnKey), value);

        public void SetValue(GridEXColumn column, object value)
        {
            var row = GetRow();
            if (row == null || column == null) return;
            row.Cells[column].Value = value;
        }

        GridEXColumn FindColumn(string key)
        {
            var c = root?.Columns.Find(key);
            if (c == null) throw new ArgumentException("No column with key '" + key + "'.", nameof(key));
            return c;
        }

        /// <summary>Ends the cell edit and writes the current row's changes to the data source (a
        /// row typed into the new-record row is added).</summary>
        public bool UpdateData()
        {
            CommitPendingCheck();
            if (dropDown != null && dropDown.Visible) CloseDropDown(true);
            // a CellUpdated handler calling UpdateData runs inside the grid's own commit of the cell
            if (Grid.IsCurrentCellInEditMode && !pushingValue)
            {
                InGridEvent++;
                try { if (!Grid.EndEdit()) return false; }
                finally { InGridEvent--; }
            }
            if (onNewRow && pendingNew != null) return CommitPendingNew();
            if (CurrentItem is DataRowView drv && drv.IsEdit) drv.EndEdit();
            return true;
        }

        // ------------------------------------------------------------------ new record

        internal object PendingNewItem => pendingNew;

        internal void CommitNewOnLeave()
        {
            if (onNewRow && pendingNew != null) UpdateData();
        }

        internal object StartPendingNew()
        {
            if (pendingNew != null) return pendingNew;
            if (bindingList == null || !bindingList.AllowNew) return null;
            raisingLoad = true;
            try { pendingNew = bindingList.AddNew(); }
            finally { raisingLoad = false; }
            orderDirty = true;
            return pendingNew;
        }

        /// <summary>Adds the record typed into the new-record row (AddingRecord may cancel).</summary>
        internal bool CommitPendingNew()
        {
            if (pendingNew == null) return true;
            var e = new CancelEventArgs();
            AddingRecord?.Invoke(this, e);
            if (e.Cancel) return false;
            object added = pendingNew;
            pendingNew = null;
            rowModified = false;
            if (added is IEditableObject eo) eo.EndEdit();
            if (bindingList is ICancelAddNew can && list != null)
            {
                int i = list.IndexOf(added);
                if (i >= 0) can.EndNew(i);
            }
            orderDirty = true;
            EnsureOrder();
            if (IndexOfItem(added) >= 0) { curItem = KeyOf(added); onNewRow = false; }
            InvalidateTotals();
            RecordAdded?.Invoke(this, EventArgs.Empty);
            SyncGrid();
            return true;
        }

        internal void CancelPendingNew()
        {
            if (pendingNew == null) return;
            object it = pendingNew;
            pendingNew = null;
            if (it is IEditableObject eo) eo.CancelEdit();
            else if (bindingList is ICancelAddNew can && list != null)
            {
                int i = list.IndexOf(it);
                if (i >= 0) can.CancelNew(i);
            }
            orderDirty = true;
            SyncGrid();
        }

        // ------------------------------------------------------------------ delete

        /// <summary>Deletes the selected records (the current one when none is selected).</summary>
        public void Delete()
        {
            EnsureOrder();
            var items = new List<object>();
            if (Grid.MultiSelect)
                foreach (DataGridViewRow r in Grid.SelectedRows)
                    if (r.Index >= 0 && r.Index < order.Count) items.Add(order[r.Index]);
            if (items.Count == 0)
            {
                if (onNewRow) { CancelPendingNew(); return; }
                if (CurrentItem != null) items.Add(CurrentItem);
            }
            if (items.Count > 0) DeleteItems(items, true);
        }

        internal void DeleteItems(IList<object> items, bool raise)
        {
            if (raise)
            {
                var e = new CancelEventArgs();
                DeletingRecords?.Invoke(this, e);
                if (e.Cancel) return;
            }
            EnsureOrder();
            int p = IndexOfItem(curItem);
            Grid.CancelEditQuiet();
            foreach (object it in items)
            {
                if (it is DataRowView drv) drv.Delete();
                else if (list != null && !list.IsReadOnly && !list.IsFixedSize) list.Remove(it);
                states.Remove(it is DataRowView d2 ? d2.Row : it);
            }
            orderDirty = true;
            EnsureOrder();
            if (IndexOfItem(curItem) < 0)
                curItem = order.Count == 0 ? null : KeyOf(order[Math.Max(0, Math.Min(p, order.Count - 1))]);
            InvalidateTotals();
            SyncGrid();
            if (raise) RecordsDeleted?.Invoke(this, EventArgs.Empty);
            RaiseSelectionChanged();
        }

        // ------------------------------------------------------------------ totals

        /// <summary>The aggregate of a column over the records (Sum, Average, Count, Max).</summary>
        public object GetTotal(GridEXColumn column, AggregateFunction aggregateFunction)
        {
            if (column == null) return null;
            EnsureOrder();
            decimal sum = 0; int n = 0; object max = null; int count = 0;
            foreach (var it in order)
            {
                object v = GetCellValue(it, column);
                count++;
                if (aggregateFunction == AggregateFunction.Max)
                {
                    if (!Util.IsNull(v) && (max == null || Util.CompareValues(v, max) > 0)) max = v;
                    continue;
                }
                decimal? d = Util.ToDecimal(v);
                if (d.HasValue) { sum += d.Value; n++; }
            }
            switch (aggregateFunction)
            {
                case AggregateFunction.Sum: return sum;
                case AggregateFunction.Average: return n == 0 ? 0m : sum / n;
                case AggregateFunction.Count: return count;
                case AggregateFunction.Max: return max;
                default: return null;
            }
        }

        /// <summary>The total row (its cells hold the columns' totals).</summary>
        public GridEXRow GetTotalRow()
        {
            EnsureTotals();
            return root == null ? null : new GridEXRow(this, root, null, -1, RowType.TotalRow);
        }

        internal void InvalidateTotals()
        {
            totalsDirty = true;
            totalBar.Invalidate();
        }

        internal void InvalidateTotalBar() => totalBar.Invalidate();

        void EnsureTotals()
        {
            if (!totalsDirty || root == null) return;
            totalsDirty = false;
            totals.Clear();
            TotalState.ResetLook();
            foreach (var c in root.Columns)
                if (c.AggregateFunction != AggregateFunction.None) totals[c] = GetTotal(c, c.AggregateFunction);
            var row = new GridEXRow(this, root, null, -1, RowType.TotalRow);
            if (LoadingRow != null || FormattingRow != null)
            {
                raisingLoad = true;
                try
                {
                    LoadingRow?.Invoke(this, new RowLoadEventArgs(row));
                    FormattingRow?.Invoke(this, new RowLoadEventArgs(row));
                }
                finally { raisingLoad = false; }
            }
        }

        internal string TotalText(GridEXColumn c)
        {
            EnsureTotals();
            if (TotalState.Texts != null && TotalState.Texts.TryGetValue(c, out string t)) return t;
            if (!totals.TryGetValue(c, out object v)) return "";
            return FormatValue(c, v, true);
        }

        // ------------------------------------------------------------------ loading / formatting rows

        void RaiseLoadingRows()
        {
            if (LoadingRow == null || raisingLoad || root == null) return;
            bool any = false;
            for (int p = 0; p < order.Count; p++)
            {
                var st = StateOf(order[p], true);
                if (!st.Loaded) { EnsureLoaded(new GridEXRow(this, root, order[p], p, RowType.Record)); any = true; }
            }
            if (any && suppress == 0) Grid.Invalidate();
        }

        internal void EnsureLoaded(GridEXRow row)
        {
            if (row.RowType != RowType.Record || LoadingRow == null || raisingLoad) return;
            var st = StateOf(row.Item, true);
            if (st.Loaded) return;
            st.Loaded = true;
            raisingLoad = true;
            try { LoadingRow?.Invoke(this, new RowLoadEventArgs(row)); }
            finally { raisingLoad = false; }
        }

        internal void OnRowPrePaint(int r)
        {
            if (root == null || r < 0) return;
            EnsureOrder();
            if (r >= order.Count) return;
            var row = new GridEXRow(this, root, order[r], r, RowType.Record);
            EnsureLoaded(row);
            if (FormattingRow != null && !raisingLoad)
            {
                raisingLoad = true;
                try { FormattingRow(this, new RowLoadEventArgs(row)); }
                finally { raisingLoad = false; }
            }
        }

        internal void InvalidateRow(GridEXRow row)
        {
            if (suppress > 0 || raisingLoad) return;
            int p = row.RowType == RowType.NewRecord ? order.Count : PositionOf(row.Item, row.PositionHint);
            if (p >= 0 && p < Grid.RowCount) Grid.InvalidateRow(p);
        }

        internal void InvalidateRows() { if (suppress == 0) Grid.Invalidate(); }

        internal bool IsRowSelected(GridEXRow row)
        {
            int p = row.Position;
            return p >= 0 && p < Grid.RowCount && Grid.Rows[p].Selected;
        }

        internal void SelectRow(GridEXRow row, bool value)
        {
            int p = row.Position;
            if (p >= 0 && p < Grid.RowCount) Grid.Rows[p].Selected = value;
        }

        // ------------------------------------------------------------------ DataGridView events (called by InnerGrid)

        internal void OnCellValueNeeded(DataGridViewCellValueEventArgs e)
        {
            var c = ColumnOf(e.ColumnIndex);
            if (c == null) return;
            EnsureOrder();
            object item = e.RowIndex < order.Count ? order[e.RowIndex] : (e.RowIndex == order.Count ? pendingNew : null);
            if (item == null) { e.Value = KindOf(c) == Kind.Check ? (object)false : null; return; }
            object v = GetCellValue(item, c);
            switch (KindOf(c))
            {
                case Kind.Check: e.Value = ToBool(v); break;
                case Kind.Button: e.Value = !string.IsNullOrEmpty(c.ButtonText) ? c.ButtonText : FormatValue(c, v, false); break;
                default: e.Value = v; break;
            }
        }

        static object ConvertQuiet(object v, Type t)
        {
            try { return ConvertTo(v, t); } catch (FormatException) { return v; }
        }

        internal void OnCellFormatting(DataGridViewCellFormattingEventArgs e)
        {
            var c = ColumnOf(e.ColumnIndex);
            if (c == null || e.RowIndex < 0) return;
            EnsureOrder();
            bool isRecord = e.RowIndex < order.Count;
            object item = isRecord ? order[e.RowIndex] : pendingNew;
            RowState st = isRecord ? StateOf(item, false) : null;
            Kind k = KindOf(c);
            if (k == Kind.Text || k == Kind.Combo)
            {
                if (st?.Texts != null && st.Texts.TryGetValue(c, out string t)) { e.Value = t; e.FormattingApplied = true; }
                else if (item != null)
                {
                    object v = GetCellValue(item, c);
                    e.Value = FormatValue(c, v, false);
                    e.FormattingApplied = true;
                }
            }
            else if (k == Kind.Button && st?.Texts != null && st.Texts.TryGetValue(c, out string bt))
            {
                e.Value = bt; e.FormattingApplied = true;
            }
            // styles: column, format conditions, row style, cell style
            var styles = new List<GridEXFormatStyle> { c.CellStyle };
            if (alternating && isRecord && e.RowIndex % 2 == 1) styles.Add(AlternatingRowFormatStyle);
            if (root != null && isRecord)
            {
                var row = new GridEXRow(this, root, item, e.RowIndex, RowType.Record);
                foreach (var fc in root.FormatConditions.Items)
                    if (fc.Enabled && (fc.TargetColumn == null || fc.TargetColumn == c) && fc.Matches(row)) styles.Add(fc.FormatStyle);
            }
            if (st?.RowStyle != null) styles.Add(st.RowStyle);
            if (st?.Styles != null && st.Styles.TryGetValue(c, out var cs)) styles.Add(cs);
            bool fontSet = false;
            foreach (var s in styles)
            {
                if (s == null) continue;
                if (!s.BackColor.IsEmpty && s.BackColor.A > 0) e.CellStyle.BackColor = s.BackColor;
                if (!s.ForeColor.IsEmpty) e.CellStyle.ForeColor = s.ForeColor;
                if (s.HasFontChange) { e.CellStyle.Font = s.MakeFont(e.CellStyle.Font ?? Grid.Font); fontSet = true; }
                if (s.TextAlignment.HasValue) e.CellStyle.Alignment = Align(s.TextAlignment.Value);
            }
            // a row grows to the tallest font its cells are given, so the text is not clipped away
            if (fontSet && e.CellStyle.Font != null && Grid.Rows[e.RowIndex].Height < e.CellStyle.Font.Height + 6)
                Grid.Rows[e.RowIndex].Height = e.CellStyle.Font.Height + 6;
        }

        internal void OnCellParsing(DataGridViewCellParsingEventArgs e)
        {
            var c = ColumnOf(e.ColumnIndex);
            if (c == null) return;
            Kind k = KindOf(c);
            if (k != Kind.Text) return;
            Type t = ValueTypeOf(c);
            if (e.Value is string s)
            {
                // a date shown with the column's FormatString reads back with that format
                if (t == typeof(DateTime) && !string.IsNullOrEmpty(c.FormatString)
                    && DateTime.TryParseExact(s, c.FormatString, CultureInfo.CurrentCulture, DateTimeStyles.None, out DateTime dt))
                {
                    e.Value = dt;
                    e.ParsingApplied = true;
                    return;
                }
                try
                {
                    object v = ConvertTo(s, t);
                    e.Value = v ?? (PropOf(c) != null ? (object)DBNull.Value : null);
                    e.ParsingApplied = true;
                }
                catch (FormatException)
                {
                    // left to the DataGridView, which reports the bad value through DataError
                }
            }
        }

        internal void OnCellValuePushed(DataGridViewCellValueEventArgs e)
        {
            var c = ColumnOf(e.ColumnIndex);
            if (c == null) return;
            EnsureOrder();
            object item;
            if (e.RowIndex < order.Count) item = order[e.RowIndex];
            else
            {
                item = StartPendingNew();
                onNewRow = true;
            }
            if (item == null) return;
            object value = e.Value;
            if (value is ComboItem ci) value = ci.Value;
            pushingValue = true;
            try { if (!PushValue(item, c, value)) Grid.InvalidateCell(e.ColumnIndex, e.RowIndex); }
            finally { pushingValue = false; }
        }

        bool pushingValue;

        bool rowModified;

        internal void OnCurrentCellChanged()
        {
            int r = Grid.CurrentCellAddress.Y;
            int prev = lastGridRow;
            lastGridRow = r;
            if (suppress > 0) return;
            EnsureOrder();
            if (prev >= 0 && prev != r && !LeftRow(onNewRow)) return;
            if (r < 0) return;
            object before = curItem; bool beforeNew = onNewRow;
            if (r < order.Count) { curItem = KeyOf(order[r]); onNewRow = false; }
            else onNewRow = true;
            if (before != curItem || beforeNew != onNewRow) RaiseSelectionChanged();
        }

        /// <summary>The user left a row: a record typed into the new-record row is added (when
        /// AddingRecord cancels, the grid goes back to the new-record row); a changed record raises
        /// RecordUpdated. Returns false when the grid went back.</summary>
        bool LeftRow(bool wasNewRow)
        {
            if (wasNewRow && pendingNew != null)
            {
                if (!CommitPendingNew()) { RunOutsideGridEvent(() => MoveTo(-1)); return false; }
                return true;
            }
            if (rowModified)
            {
                rowModified = false;
                if (CurrentItem is DataRowView drv && drv.IsEdit) drv.EndEdit();
                RecordUpdated?.Invoke(this, EventArgs.Empty);
            }
            return true;
        }

        int lastGridRow = -1;

        internal void OnCancelRowEdit()
        {
            if (pendingNew != null) CancelPendingNew();
        }

        internal void OnCellBeginEdit(DataGridViewCellCancelEventArgs e)
        {
            var c = ColumnOf(e.ColumnIndex);
            if (c == null) return;
            EnsureOrder();
            object item = e.RowIndex < order.Count ? order[e.RowIndex] : pendingNew;
            var ee = new EditingCellEventArgs(c, GetCellValue(item, c));
            EditingCell?.Invoke(this, ee);
            if (ee.Cancel) { e.Cancel = true; return; }
            if (KindOf(c) == Kind.Combo)
            {
                e.Cancel = true;
                int col = e.ColumnIndex, row = e.RowIndex;
                RunOutsideGridEvent(() => ShowDropDown(col, row));
            }
        }

        internal void OnCellEndEdit(DataGridViewCellEventArgs e) { }

        internal void OnCurrentCellDirty()
        {
            var c = ColumnOf(Grid.CurrentCellAddress.X);
            if (c == null || !Grid.IsCurrentCellDirty) return;
            CellValueChanged?.Invoke(this, new ColumnActionEventArgs(c));
        }

        // ---- check cells: toggled by a click or Space; CellValueChanged sees the old value, the
        // new one is written after it (or by UpdateData inside the handler).

        object pendingCheckItem;
        GridEXColumn pendingCheckColumn;
        bool pendingCheckValue;

        internal void ToggleCheck(int columnIndex, int rowIndex)
        {
            var c = ColumnOf(columnIndex);
            if (c == null || KindOf(c) != Kind.Check || !IsEditable(c) || rowIndex < 0) return;
            EnsureOrder();
            object item;
            if (rowIndex < order.Count) item = order[rowIndex];
            else { item = StartPendingNew(); onNewRow = true; }
            if (item == null) return;
            pendingCheckItem = item;
            pendingCheckColumn = c;
            pendingCheckValue = !ToBool(GetCellValue(item, c));
            CellValueChanged?.Invoke(this, new ColumnActionEventArgs(c));
            CommitPendingCheck();
            if (rowIndex < Grid.RowCount) Grid.InvalidateRow(rowIndex);
        }

        bool CommitPendingCheck()
        {
            if (pendingCheckItem == null) return true;
            object item = pendingCheckItem;
            var c = pendingCheckColumn;
            pendingCheckItem = null;
            pendingCheckColumn = null;
            return PushValue(item, c, pendingCheckValue);
        }

        /// <summary>Writes a value the user entered: UpdatingCell (may change or cancel it), the
        /// write, CellUpdated.</summary>
        bool PushValue(object item, GridEXColumn c, object value)
        {
            if (c.ActAsSelector && !HasProp(c))
            {
                SetChecked(item, ToBool(value));
                return true;
            }
            if (KindOf(c) == Kind.Check && PropOf(c)?.PropertyType is Type pt && (Nullable.GetUnderlyingType(pt) ?? pt) != typeof(bool))
                value = ConvertQuiet(ToBool(value), Nullable.GetUnderlyingType(pt) ?? pt);
            object initial = GetCellValue(item, c);
            var ue = new UpdatingCellEventArgs(c, initial, value);
            UpdatingCell?.Invoke(this, ue);
            if (ue.Cancel) { InvalidateRows(); return false; }
            try { SetCellValue(item, c, ue.Value); }
            catch (Exception ex) when (ex is FormatException || ex is ArgumentException || ex is InvalidCastException || ex is ConstraintException || ex is NoNullAllowedException)
            {
                if (ShowErrors) MessageBox.Show(ex.Message, "Invalid value", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return false;
            }
            rowModified = true;
            CellUpdated?.Invoke(this, new ColumnActionEventArgs(c));
            if (UpdateMode == UpdateMode.CellUpdate && item is DataRowView drv && drv.IsEdit && !drv.IsNew) drv.EndEdit();
            return true;
        }

        // ---- value-list cells: a drop-down over the cell, filled after the DropDown event.

        ComboBox dropDown;
        GridEXColumn dropDownColumn;
        int dropDownRow = -1;
        bool dropDownPicked;

        internal void ShowDropDown(int columnIndex, int rowIndex)
        {
            var c = ColumnOf(columnIndex);
            if (c == null || rowIndex < 0 || rowIndex >= Grid.RowCount || !IsEditable(c)) return;
            if (dropDown != null && dropDown.Visible && dropDownColumn == c && dropDownRow == rowIndex) return;
            if (dropDown == null)
            {
                dropDown = new ComboBox { Visible = false, IntegralHeight = true, DisplayMember = "Text" };
                dropDown.SelectionChangeCommitted += (s, e) => dropDownPicked = true;
                dropDown.DropDownClosed += (s, e) => { if (dropDownPicked) CloseDropDown(true); };
                dropDown.Leave += (s, e) => CloseDropDown(dropDownPicked || dropDown.DropDownStyle == ComboBoxStyle.DropDown);
                dropDown.KeyDown += (s, e) =>
                {
                    if (e.KeyCode == Keys.Escape) { e.Handled = true; CloseDropDown(false); Grid.Focus(); }
                    else if (e.KeyCode == Keys.Enter || e.KeyCode == Keys.Tab) { e.Handled = true; CloseDropDown(true); Grid.Focus(); }
                };
                Grid.Controls.Add(dropDown);
            }
            CloseDropDown(false);
            if (rowIndex < order.Count) { curItem = KeyOf(order[rowIndex]); onNewRow = false; }
            else onNewRow = true;
            dropDownColumn = c;
            dropDownRow = rowIndex;
            dropDownPicked = false;
            DropDown?.Invoke(this, new ColumnActionEventArgs(c));
            object item = rowIndex < order.Count ? order[rowIndex] : pendingNew;
            object value = item == null ? null : GetCellValue(item, c);
            dropDown.DropDownStyle = c.EditType == EditType.Combo ? ComboBoxStyle.DropDown : ComboBoxStyle.DropDownList;
            dropDown.Items.Clear();
            int sel = -1;
            foreach (GridEXValueListItem it in c.ValueList)
            {
                int i = dropDown.Items.Add(new ComboItem(it.Value, it.Text));
                if (sel < 0 && GridEXValueList.SameValue(it.Value, value)) sel = i;
            }
            dropDown.SelectedIndex = sel;
            if (sel < 0 && dropDown.DropDownStyle == ComboBoxStyle.DropDown) dropDown.Text = Convert.ToString(value);
            Rectangle r = Grid.GetCellDisplayRectangle(columnIndex, rowIndex, false);
            dropDown.SetBounds(r.X, r.Y, Math.Max(r.Width, 60), r.Height);
            dropDown.Font = Grid.Font;
            dropDown.Visible = true;
            dropDown.BringToFront();
            dropDown.Focus();
            dropDown.DroppedDown = true;
        }

        void CloseDropDown(bool commit)
        {
            if (dropDown == null || !dropDown.Visible || dropDownColumn == null) return;
            var c = dropDownColumn;
            int row = dropDownRow;
            dropDownColumn = null;
            dropDownRow = -1;
            bool picked = false;
            if (commit)
            {
                object value = null; bool has = false;
                if (dropDown.SelectedItem is ComboItem ci) { value = ci.Value; has = true; }
                else if (dropDown.DropDownStyle == ComboBoxStyle.DropDown && dropDown.Text.Length > 0) { value = dropDown.Text; has = true; }
                if (has)
                {
                    EnsureOrder();
                    object item = row < order.Count ? order[row] : StartPendingNew();
                    if (item != null)
                    {
                        value = ConvertQuiet(value, ValueTypeOf(c));
                        picked = PushValue(item, c, value);
                    }
                }
            }
            dropDown.Visible = false;
            if (row >= 0 && row < Grid.RowCount) Grid.InvalidateRow(row);
            DropDownHide?.Invoke(this, new DropDownHideEventArgs(c, picked));
        }

        internal void OnCellMouseClick(DataGridViewCellMouseEventArgs e)
        {
            if (e.RowIndex < 0 || e.ColumnIndex < 0 || e.Button != MouseButtons.Left) return;
            var c = ColumnOf(e.ColumnIndex);
            if (c == null) return;
            Kind k = KindOf(c);
            if (k == Kind.Check) ToggleCheck(e.ColumnIndex, e.RowIndex);
            else if (k == Kind.Combo && IsEditable(c))
            {
                int col = e.ColumnIndex, row = e.RowIndex;
                RunOutsideGridEvent(() => ShowDropDown(col, row));
            }
        }

        internal void OnCellContentClick(DataGridViewCellEventArgs e)
        {
            var c = ColumnOf(e.ColumnIndex);
            if (c == null || e.RowIndex < 0) return;
            EnsureOrder();
            if (e.RowIndex < order.Count) { curItem = KeyOf(order[e.RowIndex]); onNewRow = false; }
            if (c.IsButton) ColumnButtonClick?.Invoke(this, new ColumnActionEventArgs(c));
            else if (c.IsLink) LinkClicked?.Invoke(this, new ColumnActionEventArgs(c));
        }

        internal void OnCellDoubleClick(DataGridViewCellEventArgs e)
        {
            if (e.RowIndex < 0) return;
            var row = MakeRow(e.RowIndex);
            if (row != null) RowDoubleClick?.Invoke(this, new RowActionEventArgs(row));
        }

        internal void OnHeaderClick(DataGridViewCellMouseEventArgs e)
        {
            var c = ColumnOf(e.ColumnIndex);
            if (c == null || root == null || !automaticSort || !c.AllowSort || e.Button != MouseButtons.Left) return;
            SortOrder so = SortOrder.Ascending;
            foreach (var k in root.SortKeys.Items) if (k.Column == c && k.SortOrder == SortOrder.Ascending) so = SortOrder.Descending;
            var keys = root.SortKeys;
            keys.Clear();
            keys.Add(new GridEXSortKey(c, so));
            var gc = GridColumnOf(c);
            foreach (DataGridViewColumn other in Grid.Columns) other.HeaderCell.SortGlyphDirection = System.Windows.Forms.SortOrder.None;
            if (gc != null) gc.HeaderCell.SortGlyphDirection = so == SortOrder.Ascending ? System.Windows.Forms.SortOrder.Ascending : System.Windows.Forms.SortOrder.Descending;
        }

        internal bool OnGridKey(Keys keyData)
        {
            if ((keyData & Keys.KeyCode) == Keys.Delete && keyData == Keys.Delete && !Grid.IsCurrentCellInEditMode && IsAllowDelete && !onNewRow && curItem != null)
            {
                Delete();
                return true;
            }
            if (keyData == Keys.Space && !Grid.IsCurrentCellInEditMode && KindOf(ColumnOf(Grid.CurrentCellAddress.X) ?? new GridEXColumn()) == Kind.Check)
            {
                ToggleCheck(Grid.CurrentCellAddress.X, Grid.CurrentCellAddress.Y);
                return true;
            }
            if ((keyData & Keys.KeyCode) == Keys.Escape && onNewRow && pendingNew != null && !Grid.IsCurrentCellInEditMode)
            {
                CancelPendingNew();
                return true;
            }
            return false;
        }

        /// <summary>Enter in the grid, after the program's KeyDown handlers: what EnterKeyBehavior says.</summary>
        internal void DoEnter()
        {
            if (onNewRow && pendingNew != null)
            {
                if (!CommitPendingNew()) return;
                MoveTo(-1);
                return;
            }
            switch (enterKeyBehavior)
            {
                case EnterKeyBehavior.None:
                    return;
                case EnterKeyBehavior.NextControl:
                case EnterKeyBehavior.ControlEnter:
                    (FindForm() ?? (Control)Parent)?.SelectNextControl(this, true, true, true, true);
                    return;
                case EnterKeyBehavior.MoveToNewRecord:
                    MoveTo(-1);
                    return;
                case EnterKeyBehavior.NextCell:
                case EnterKeyBehavior.MoveToNextColumn:
                    NextCell();
                    return;
                default:
                    int r = Grid.CurrentCellAddress.Y;
                    if (r >= 0 && r + 1 < Grid.RowCount) MoveTo(r + 1 < order.Count ? r + 1 : -1);
                    return;
            }
        }

        void NextCell()
        {
            int r = Grid.CurrentCellAddress.Y, x = Grid.CurrentCellAddress.X;
            if (r < 0 || x < 0) return;
            var next = NextVisibleColumn(Grid.Columns[x]);
            if (next != null) { Grid.CurrentCell = Grid.Rows[r].Cells[next.Index]; return; }
            if (r + 1 < Grid.RowCount)
            {
                int first = FirstVisibleColumn();
                MoveTo(r + 1 < order.Count ? r + 1 : -1);
                if (first >= 0 && Grid.CurrentCellAddress.Y >= 0) Grid.CurrentCell = Grid.Rows[Grid.CurrentCellAddress.Y].Cells[first];
            }
        }

        internal void OnGridColumnResized(DataGridViewColumn gc)
        {
            if (suppress == 0 && gc.Tag is GridEXColumn c && c.Width != gc.Width)
            {
                suppress++;
                try { c.Width = gc.Width; }
                finally { suppress--; }
            }
            totalBar.Invalidate();
            filterBar.Arrange();
        }

        internal void OnGridScrolled() { totalBar.Invalidate(); filterBar.Arrange(); }

        void RaiseSelectionChanged()
        {
            UpdateDetail();
            SelectionChanged?.Invoke(this, EventArgs.Empty);
        }

        // ------------------------------------------------------------------ child table rows

        /// <summary>When the data has a relation (RootTable.ChildTables), the current row's child rows
        /// are shown in a list under the grid, with the child table's column settings.</summary>
        internal void UpdateDetail()
        {
            // Only the first child table is shown, and only for the current record. Its rows go to
            // a separate read-only DataGridView docked under the grid, which is hidden when the
            // data has no field of that name. GridEX itself shows child rows nested under their
            // parent rows inside the same grid.
            GridEXTable child = root != null && root.ChildTables.Count > 0 ? root.ChildTables[0] : null;
            bool show = child != null && props != null && props.Find(child.DataMember, true) != null;
            if (detailGrid.Visible != show) { detailGrid.Visible = show; detailSplitter.Visible = show; }
            if (!show) { if (detailGrid.DataSource != null) detailGrid.DataSource = null; return; }
            object item = onNewRow ? null : CurrentItem;
            object rows = null;
            if (item != null)
            {
                try { rows = props.Find(child.DataMember, true).GetValue(item); }
                catch (Exception ex) when (ex is RowNotInTableException || ex is DeletedRowInaccessibleException || ex is ArgumentException) { rows = null; }
            }
            if (!ReferenceEquals(detailGrid.DataSource, rows)) detailGrid.DataSource = rows;
            ApplyDetailColumns();
        }

        void ApplyDetailColumns()
        {
            GridEXTable child = root != null && root.ChildTables.Count > 0 ? root.ChildTables[0] : null;
            if (child == null) return;
            foreach (DataGridViewColumn gc in detailGrid.Columns)
            {
                var c = child.Columns.Find(gc.DataPropertyName);
                if (c == null) continue;
                gc.HeaderText = c.Caption;
                gc.Visible = c.Visible;
                gc.Width = Math.Max(c.Width, 5);
                gc.DefaultCellStyle.Format = c.FormatString;
                gc.DefaultCellStyle.Alignment = Align(c.TextAlignment);
            }
        }

        // ------------------------------------------------------------------ focus and forwarded input events

        public new bool Focus()
        {
            base.Focus();
            return Grid.Focus();
        }

        protected override void OnGotFocus(EventArgs e)
        {
            base.OnGotFocus(e);
            if (!Grid.Focused) Grid.Focus();
        }

        internal void RaiseKeyDown(KeyEventArgs e) => OnKeyDown(e);
        internal void RaiseKeyUp(KeyEventArgs e) => OnKeyUp(e);
        internal void RaiseKeyPress(KeyPressEventArgs e) => OnKeyPress(e);
        internal void RaiseDoubleClick(EventArgs e) => OnDoubleClick(e);
        internal void RaiseClick(EventArgs e) => OnClick(e);
        internal void RaiseGotFocus(EventArgs e) => OnGotFocusForward(e);
        internal void RaiseMouse(MouseEventArgs e, int kind)
        {
            var p = PointToClient(Grid.PointToScreen(e.Location));
            var me = new MouseEventArgs(e.Button, e.Clicks, p.X, p.Y, e.Delta);
            if (kind == 0) OnMouseDown(me); else if (kind == 1) OnMouseUp(me); else OnMouseMove(me);
        }

        void OnGotFocusForward(EventArgs e) => base.OnGotFocus(e);

        // ------------------------------------------------------------------ ISupportInitialize

        public void BeginInit() { }
        public void EndInit() { ApplyGridSettings(); }

        // ------------------------------------------------------------------ events

        public event EventHandler SelectionChanged;
        public event UpdatingCellEventHandler UpdatingCell;
        public event ColumnActionEventHandler CellUpdated;
        public event ColumnActionEventHandler CellValueChanged;
        public event ColumnActionEventHandler ColumnButtonClick;
        public event ColumnActionEventHandler LinkClicked;
        public event ColumnActionEventHandler DropDown;
        public event DropDownHideEventHandler DropDownHide;
        public event RowLoadEventHandler LoadingRow;
        public event RowLoadEventHandler FormattingRow;
        public event RowActionEventHandler RowDoubleClick;
        public event EditingCellEventHandler EditingCell;
        public event CancelEventHandler AddingRecord;
        public event EventHandler RecordAdded;
        public event EventHandler RecordUpdated;
        public event CancelEventHandler DeletingRecords;
        public event EventHandler RecordsDeleted;
        public event EventHandler SortKeysChanged;

        /// <summary>Compares list items by reference (DataRowViews are keyed by their DataRow).</summary>
        internal sealed class RefEq : IEqualityComparer<object>
        {
            public static readonly RefEq Instance = new RefEq();
            public new bool Equals(object a, object b) => ReferenceEquals(a, b);
            public int GetHashCode(object o) => RuntimeHelpers.GetHashCode(o);
        }
    }

    /// <summary>The DataGridView inside GridEX: passes its events to the GridEX.</summary>
    internal class InnerGrid : DataGridView
    {
        readonly GridEX owner;

        internal InnerGrid(GridEX owner)
        {
            this.owner = owner;
            VirtualMode = true;
            AutoGenerateColumns = false;
            AllowUserToAddRows = false;
            AllowUserToDeleteRows = false;
            AllowUserToResizeRows = false;
            SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2;
            RowHeadersWidth = 24;
            BackgroundColor = SystemColors.Window;
            BorderStyle = System.Windows.Forms.BorderStyle.None;
            DefaultCellStyle.NullValue = "";
        }

        /// <summary>Makes the cell current without scrolling it into view.</summary>
        internal void MoveCurrentCellQuiet(int column, int row) => SetCurrentCellAddressCore(column, row, true, false, false);

        internal void CancelEditQuiet()
        {
            if (!IsCurrentCellInEditMode) return;
            owner.InGridEvent++;
            try { CancelEdit(); EndEdit(); }
            catch (InvalidOperationException) { }
            finally { owner.InGridEvent--; }
        }

        void Guard(Action a)
        {
            owner.InGridEvent++;
            try { a(); }
            finally { owner.InGridEvent--; }
        }

        protected override void OnCellValueNeeded(DataGridViewCellValueEventArgs e) { owner.OnCellValueNeeded(e); base.OnCellValueNeeded(e); }
        protected override void OnCellValuePushed(DataGridViewCellValueEventArgs e) { Guard(() => owner.OnCellValuePushed(e)); base.OnCellValuePushed(e); }
        protected override void OnCellFormatting(DataGridViewCellFormattingEventArgs e) { owner.OnCellFormatting(e); base.OnCellFormatting(e); }
        protected override void OnCellParsing(DataGridViewCellParsingEventArgs e) { owner.OnCellParsing(e); base.OnCellParsing(e); }
        protected override void OnCurrentCellChanged(EventArgs e) { base.OnCurrentCellChanged(e); Guard(owner.OnCurrentCellChanged); }
        protected override void OnCancelRowEdit(QuestionEventArgs e) { Guard(owner.OnCancelRowEdit); base.OnCancelRowEdit(e); }
        // Focus leaving the grid adds the record typed into the new-record row, as GridEX does
        // (UpdateOnLeave, on by default); the DataGridView would drop it.
        protected override void OnLeave(EventArgs e) { owner.CommitNewOnLeave(); base.OnLeave(e); }
        protected override void OnCellBeginEdit(DataGridViewCellCancelEventArgs e) { Guard(() => owner.OnCellBeginEdit(e)); base.OnCellBeginEdit(e); }
        protected override void OnCellEndEdit(DataGridViewCellEventArgs e) { base.OnCellEndEdit(e); Guard(() => owner.OnCellEndEdit(e)); }
        protected override void OnCurrentCellDirtyStateChanged(EventArgs e) { base.OnCurrentCellDirtyStateChanged(e); Guard(owner.OnCurrentCellDirty); }
        protected override void OnCellMouseClick(DataGridViewCellMouseEventArgs e) { base.OnCellMouseClick(e); Guard(() => owner.OnCellMouseClick(e)); }
        protected override void OnCellContentClick(DataGridViewCellEventArgs e) { base.OnCellContentClick(e); Guard(() => owner.OnCellContentClick(e)); }
        protected override void OnCellDoubleClick(DataGridViewCellEventArgs e) { base.OnCellDoubleClick(e); Guard(() => owner.OnCellDoubleClick(e)); }
        protected override void OnColumnHeaderMouseClick(DataGridViewCellMouseEventArgs e) { base.OnColumnHeaderMouseClick(e); owner.OnHeaderClick(e); }
        protected override void OnRowPrePaint(DataGridViewRowPrePaintEventArgs e) { owner.OnRowPrePaint(e.RowIndex); base.OnRowPrePaint(e); }

        protected override void OnDataError(bool displayErrorDialogIfNoHandler, DataGridViewDataErrorEventArgs e)
        {
            e.ThrowException = false;
            if ((e.Context & DataGridViewDataErrorContexts.Parsing) != 0 || (e.Context & DataGridViewDataErrorContexts.Commit) != 0)
            {
                if (owner.ShowErrors && e.Exception != null)
                    MessageBox.Show(e.Exception.Message, "Invalid value", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                e.Cancel = false;
                try { CancelEdit(); } catch (InvalidOperationException) { }
            }
        }

        protected override void OnColumnWidthChanged(DataGridViewColumnEventArgs e)
        {
            base.OnColumnWidthChanged(e);
            owner.OnGridColumnResized(e.Column);
        }

        protected override void OnScroll(ScrollEventArgs e)
        {
            base.OnScroll(e);
            owner.OnGridScrolled();
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            RaiseDown(e, false);
            if (e.Handled) return;
            if (owner.OnGridKey(e.KeyData)) { e.Handled = true; return; }
            base.OnKeyDown(e);
        }

        protected override void OnKeyUp(KeyEventArgs e) { RaiseUp(e); if (!e.Handled) base.OnKeyUp(e); }

        // Keys typed into a cell editor reach the grid's KeyDown/KeyPress/KeyUp handlers too.
        readonly HashSet<Control> hookedEditors = new HashSet<Control>();
        protected override void OnEditingControlShowing(DataGridViewEditingControlShowingEventArgs e)
        {
            base.OnEditingControlShowing(e);
            var ctl = e.Control;
            if (ctl == null || !hookedEditors.Add(ctl)) return;
            ctl.KeyDown += (s, ke) => RaiseDown(ke, true);
            ctl.KeyPress += (s, ke) => RaisePress(ke, true);
            ctl.KeyUp += (s, ke) => RaiseUp(ke);
        }

        // The key that starts an edit can reach both the grid and the new editor; it is raised once
        // (a repeat from the same control, before the key-up, is raised again).
        Keys? lastDown;
        char? lastPress;
        bool lastDownFromEditor, lastPressFromEditor;

        void RaiseDown(KeyEventArgs e, bool fromEditor)
        {
            if (lastDown == e.KeyData && lastDownFromEditor != fromEditor) return;
            lastDown = e.KeyData;
            lastDownFromEditor = fromEditor;
            owner.RaiseKeyDown(e);
        }

        void RaisePress(KeyPressEventArgs e, bool fromEditor)
        {
            if (lastPress == e.KeyChar && lastPressFromEditor != fromEditor) return;
            lastPress = e.KeyChar;
            lastPressFromEditor = fromEditor;
            owner.RaiseKeyPress(e);
        }

        void RaiseUp(KeyEventArgs e)
        {
            lastDown = null;
            lastPress = null;
            owner.RaiseKeyUp(e);
        }
        protected override void OnKeyPress(KeyPressEventArgs e) { RaisePress(e, false); if (!e.Handled) base.OnKeyPress(e); }
        protected override void OnDoubleClick(EventArgs e) { base.OnDoubleClick(e); owner.RaiseDoubleClick(e); }
        protected override void OnClick(EventArgs e) { base.OnClick(e); owner.RaiseClick(e); }
        protected override void OnGotFocus(EventArgs e) { base.OnGotFocus(e); owner.RaiseGotFocus(e); }
        protected override void OnMouseDown(MouseEventArgs e) { base.OnMouseDown(e); owner.RaiseMouse(e, 0); }
        protected override void OnMouseUp(MouseEventArgs e) { base.OnMouseUp(e); owner.RaiseMouse(e, 1); }

        /// <summary>Enter goes to the program's KeyDown handlers first, then does what the grid's
        /// EnterKeyBehavior says (by default: next row).</summary>
        protected override bool ProcessDialogKey(Keys keyData)
        {
            if ((keyData & Keys.KeyCode) == Keys.Enter && (keyData & (Keys.Control | Keys.Alt)) == 0)
            {
                if (IsCurrentCellInEditMode)
                {
                    bool ok;
                    owner.InGridEvent++;
                    try { ok = EndEdit(); }
                    finally { owner.InGridEvent--; }
                    if (!ok) return true;
                }
                var ke = new KeyEventArgs(keyData);
                owner.RaiseKeyDown(ke);
                if (!ke.Handled) owner.DoEnter();
                return true;
            }
            if (keyData == Keys.Escape && owner.OnGridKey(keyData)) return true;
            return base.ProcessDialogKey(keyData);
        }

        protected override bool ProcessDataGridViewKey(KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Enter && !e.Control && !e.Alt)
            {
                owner.DoEnter();
                return true;
            }
            return base.ProcessDataGridViewKey(e);
        }
    }

    /// <summary>The filter row over the grid: a box over each shown column.</summary>
    internal class FilterBar : Control
    {
        readonly GridEX owner;
        readonly Dictionary<GridEXColumn, TextBox> boxes = new Dictionary<GridEXColumn, TextBox>();
        bool clearing;

        internal FilterBar(GridEX owner)
        {
            this.owner = owner;
            Height = 22;
            BackColor = SystemColors.Control;
        }

        internal void ClearTexts()
        {
            clearing = true;
            try { foreach (var b in boxes.Values) b.Text = ""; }
            finally { clearing = false; }
        }

        /// <summary>Places a box over each shown column (called when columns move, resize or scroll).</summary>
        internal void Arrange()
        {
            if (!Visible) return;
            var g = owner.Grid;
            var seen = new HashSet<GridEXColumn>();
            foreach (DataGridViewColumn gc in g.Columns)
            {
                if (!(gc.Tag is GridEXColumn c)) continue;
                seen.Add(c);
                if (!boxes.TryGetValue(c, out var tb))
                {
                    tb = new TextBox { BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle };
                    var col = c;
                    tb.TextChanged += (s, e) => { if (!clearing) owner.SetFilterText(col, ((TextBox)s).Text); };
                    boxes[c] = tb;
                    Controls.Add(tb);
                }
                Rectangle r = gc.Visible ? g.GetColumnDisplayRectangle(gc.Index, false) : Rectangle.Empty;
                if (r.Width <= 0) { tb.Visible = false; continue; }
                tb.SetBounds(r.X, 1, r.Width, Height - 2);
                tb.Visible = true;
            }
            foreach (var c in boxes.Keys.Where(k => !seen.Contains(k)).ToList())
            {
                Controls.Remove(boxes[c]);
                boxes[c].Dispose();
                boxes.Remove(c);
            }
        }

        protected override void OnVisibleChanged(EventArgs e) { base.OnVisibleChanged(e); Arrange(); }
        protected override void OnResize(EventArgs e) { base.OnResize(e); Arrange(); }
    }

    /// <summary>The total row under the grid: each column's total (or the text the program set),
    /// drawn under that column.</summary>
    internal class TotalBar : Control
    {
        readonly GridEX owner;
        internal TotalBar(GridEX owner)
        {
            this.owner = owner;
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.ResizeRedraw, true);
            Height = 20;
            BackColor = SystemColors.Control;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = owner.Grid;
            var root = owner.RootTable;
            if (root == null) return;
            var style = root.TotalRowFormatStyle != null && (!root.TotalRowFormatStyle.BackColor.IsEmpty || !root.TotalRowFormatStyle.ForeColor.IsEmpty || root.TotalRowFormatStyle.HasFontChange)
                ? root.TotalRowFormatStyle : owner.TotalRowFormatStyle;
            Color back = style != null && !style.BackColor.IsEmpty ? style.BackColor : BackColor;
            Color fore = style != null && !style.ForeColor.IsEmpty ? style.ForeColor : SystemColors.ControlText;
            using (var b = new SolidBrush(back)) e.Graphics.FillRectangle(b, ClientRectangle);
            using (var pen = new Pen(SystemColors.ControlDark)) e.Graphics.DrawLine(pen, 0, 0, Width, 0);
            Font font = style != null && style.HasFontChange ? style.MakeFont(g.Font) : new Font(g.Font, FontStyle.Bold);
            foreach (DataGridViewColumn gc in g.Columns)
            {
                if (!gc.Visible || !(gc.Tag is GridEXColumn c)) continue;
                Rectangle r = g.GetColumnDisplayRectangle(gc.Index, false);
                if (r.Width <= 0) continue;
                string text = owner.TotalText(c);
                if (string.IsNullOrEmpty(text)) continue;
                var cell = new Rectangle(r.X + 2, 2, r.Width - 4, Height - 4);
                TextFormatFlags f = TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis | TextFormatFlags.SingleLine;
                if (c.TextAlignment == TextAlignment.Far) f |= TextFormatFlags.Right;
                else if (c.TextAlignment == TextAlignment.Center) f |= TextFormatFlags.HorizontalCenter;
                Color fc = fore;
                if (owner.TotalState.Styles != null && owner.TotalState.Styles.TryGetValue(c, out var cs) && cs != null && !cs.ForeColor.IsEmpty) fc = cs.ForeColor;
                TextRenderer.DrawText(e.Graphics, text, font, cell, fc, f);
            }
        }
    }
}
