// Stand-in for the Janus GridEX edit controls (Janus.Windows.GridEX.EditControls), written from
// how the program's files use them: MultiColumnCombo is a combo box bound to a list, showing the
// list's visible columns side by side in its drop-down, with Value = the ValueMember of the
// chosen row.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.GridEX.EditControls
{
    [ToolboxItem(true)]
    public class MultiColumnCombo : ComboBox, ISupportInitialize
    {
        GridEXTable dropDownList;
        GridEXLayout layout;
        ComboStyle comboStyle;

        public MultiColumnCombo()
        {
            DrawMode = DrawMode.OwnerDrawFixed;
            DropDownStyle = ComboBoxStyle.DropDown;
        }

        /// <summary>The columns of the drop-down list (from the layout, else from the bound list).</summary>
        public GridEXTable DropDownList
        {
            get => dropDownList ?? (dropDownList = new GridEXTable(null));
        }

        public GridEXLayout DesignTimeLayout
        {
            get => layout;
            set
            {
                layout = value;
                if (value == null) return;
                var t = value.BuildRootTable(null, out bool hasColumns);
                if (t != null && hasColumns) dropDownList = t;
            }
        }

        public ComboStyle ComboStyle
        {
            get => comboStyle;
            set
            {
                comboStyle = value;
                DropDownStyle = value == ComboStyle.DropDownList ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown;
            }
        }

        public TextAlignment TextAlignment { get; set; }
        public Size AutoScrollMargin { get; set; }
        public Size AutoScrollMinSize { get; set; }
        public ButtonAppearance ButtonAppearance { get; set; }
        public VisualStyle VisualStyle { get; set; }

        /// <summary>The chosen row's ValueMember value (Nothing when no row is chosen). Setting it
        /// chooses the row with that value (an editable combo shows a value not in its list as text).</summary>
        public object Value
        {
            get
            {
                int i = MatchingIndex();
                if (i < 0) return null;
                return string.IsNullOrEmpty(ValueMember) ? Items[i] : FilterItemOnProperty(Items[i], ValueMember);
            }
            set
            {
                if (value == null || value == DBNull.Value) { SelectedIndex = -1; return; }
                for (int i = 0; i < Items.Count; i++)
                {
                    object v = string.IsNullOrEmpty(ValueMember) ? Items[i] : FilterItemOnProperty(Items[i], ValueMember);
                    if (GridEXValueList.SameValue(v, value)) { SelectedIndex = i; return; }
                }
                SelectedIndex = -1;
                // an editable combo shows a value that is not in its list as its text
                if (DropDownStyle == ComboBoxStyle.DropDown) Text = Convert.ToString(value);
            }
        }

        /// <summary>True when the text typed matches no row of the list.</summary>
        public bool NotInList => Text.Length > 0 && MatchingIndex() < 0;

        /// <summary>The chosen row: the selected one while its text is shown, else the row whose
        /// text equals the text typed.</summary>
        int MatchingIndex()
        {
            if (SelectedIndex >= 0 && SelectedIndex < Items.Count && GetItemText(Items[SelectedIndex]) == Text) return SelectedIndex;
            for (int i = 0; i < Items.Count; i++)
                if (string.Equals(GetItemText(Items[i]), Text, StringComparison.CurrentCultureIgnoreCase)) return i;
            return -1;
        }

        /// <summary>Raised when Value changes (a row is chosen, or the text no longer names one).</summary>
        public event EventHandler ValueChanged;
        object lastValue;

        void CheckValueChanged()
        {
            object v = Value;
            if (GridEXValueList.SameValue(v, lastValue)) return;
            lastValue = v;
            ValueChanged?.Invoke(this, EventArgs.Empty);
        }

        protected override void OnSelectedIndexChanged(EventArgs e) { base.OnSelectedIndexChanged(e); CheckValueChanged(); }

        /// <summary>A row picked from the list shows its text, also when it was already the selected
        /// row under other typed text (Mono keeps the text then).</summary>
        protected override void OnSelectionChangeCommitted(EventArgs e)
        {
            if (SelectedIndex >= 0 && SelectedIndex < Items.Count && Text != GetItemText(Items[SelectedIndex])) Text = GetItemText(Items[SelectedIndex]);
            base.OnSelectionChangeCommitted(e);
        }
        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); CheckValueChanged(); }

        protected override void OnDataSourceChanged(EventArgs e)
        {
            base.OnDataSourceChanged(e);
            BuildColumns();
        }

        /// <summary>Adds a drop-down column for each field of the bound list that the layout does
        /// not already name.</summary>
        void BuildColumns()
        {
            var t = DropDownList;
            if (DataSource == null) return;
            IList list = ListBindingHelper.GetList(DataSource) as IList;
            if (list == null) return;
            foreach (PropertyDescriptor pd in ListBindingHelper.GetListItemProperties(list))
            {
                if (typeof(IBindingList).IsAssignableFrom(pd.PropertyType)) continue;
                if (t.Columns.Contains(pd.Name)) continue;
                var c = new GridEXColumn(pd.Name) { Type = pd.PropertyType };
                t.Columns.AddQuiet(c);
            }
            int w = 0;
            foreach (GridEXColumn c in t.Columns) if (c.Visible) w += c.Width;
            DropDownWidth = Math.Max(Width, Math.Min(w, 800));
        }

        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            e.DrawBackground();
            if (e.Index < 0 || e.Index >= Items.Count) return;
            object item = Items[e.Index];
            Color fore = (e.State & DrawItemState.Selected) != 0 ? SystemColors.HighlightText : ForeColor;
            bool inEdit = (e.State & DrawItemState.ComboBoxEdit) != 0;
            if (inEdit || dropDownList == null || dropDownList.Columns.Count == 0)
            {
                TextRenderer.DrawText(e.Graphics, GetItemText(item), Font, e.Bounds, fore, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
                return;
            }
            int x = e.Bounds.X;
            foreach (GridEXColumn c in dropDownList.Columns.InDisplayOrder())
            {
                if (!c.Visible) continue;
                object v = FilterItemOnProperty(item, string.IsNullOrEmpty(c.DataMember) ? c.Key : c.DataMember);
                string s = v == null || v == DBNull.Value ? "" : (!string.IsNullOrEmpty(c.FormatString) && v is IFormattable f ? f.ToString(c.FormatString, null) : v.ToString());
                var r = new Rectangle(x, e.Bounds.Y, c.Width, e.Bounds.Height);
                TextRenderer.DrawText(e.Graphics, s, Font, r, fore, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.EndEllipsis);
                x += c.Width;
            }
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
