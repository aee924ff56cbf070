// Stand-in for the enumerations of Janus GridEX (Janus.Windows.GridEX.v3). Only the members that
// the program's files name are here; the values are this stand-in's own.
namespace Janus.Windows.GridEX
{
    public enum InheritableBoolean { Default = 0, True = 1, False = 2 }

    /// <summary>Tri-state flag of the format styles. True/False carry the values of
    /// Microsoft.VisualBasic.TriState, so files that import both namespaces keep working.</summary>
    public enum TriState { False = 0, True = -1 }

    public enum AggregateFunction { None = 0, Count, Sum, Average, Max }

    public enum TextAlignment { Near = 0, Center, Far }

    public enum ButtonAppearance { Default = 0, Regular, Border, Picture, ComboBoxButton }

    public enum HideSelection { Highlight = 0, HighlightInactive, HighlightActive, WithoutFocus, False }

    public enum TabKeyBehavior
    {
        ControlNavigation = 0, NextCell, NextControl, ColumnNavigation, NextCellWithinRowWrap,
        ControlToControl, ControlSelection, Control, ControlNavigatesAcrossGroups, MoveBetweenCells,
        NextCellOnly, NextColumn, None
    }

    public enum EnterKeyBehavior { None = 0, NextCell, NextControl, MoveToNextColumn, MoveToNewRecord, ControlEnter }

    public enum EditType { TextBox = 0, NoEdit, CheckBox, DropDownList, Combo, CalendarCombo }

    public enum ColumnType { Text = 0, CheckBox, Button }

    /// <summary>Cell buttons. Every style other than NoButton shows a clickable button.</summary>
    public enum ButtonStyle
    {
        NoButton = 0, ButtonCell = 1, EllipsisButton = 2, ImageAndButtonIfActive = 3, ImageAndText = 4,
        TextButton = 5, Button = 6, AlwaysButton = 7, ExpandButton = 8, ImageOnly = 9, TransparentAlways = 10
    }

    public enum CellButtonDisplayMode { Default = 0, MouseOver, FocusedRowAndSelectedCell, CellHover }

    public enum RowType
    {
        Record = 0, NewRecord = 1, NewRow = 1, TotalRow = 2, GroupHeader = 3, GroupFooter = 4,
        GroupTotals = 5, FilterRow = 6, ColHeader = 7
    }

    public enum FilterEditType { Default = 0, Combo }
    public enum FilterMode { None = 0, Automatic }
    public enum GroupTotals { Default = 0, Always, ExpandedGroup, VisibleGroups }
    public enum GroupMode { Default = 0, Collapsed }
    public enum VisualStyle { Standard = 0, Office2003, Office2007, VS2005 }
    public enum SortOrder { Ascending = 0, Descending }
    public enum GridLineStyle { Default = 0, Solid }
    public enum UpdateMode { RowUpdate = 0, CellUpdate }
    public enum SelectionMode { SingleSelection = 0, MultipleSelection }
    public enum ScrollBars { Automatic = 0, Both, Vertical, None }
    public enum ColumnBoundMode { Unbound = 0, Bound }
    public enum AlphaMode { Disabled = 0, Enable, Gradient, LCD, RgbSourceOver, System, Transparent }
    public enum ConditionOperator { Equal = 0, GreaterThan }
    public enum ComboStyle { DropDown = 0, DropDownList }
    public enum CellSelectionMode { Default = 0, SingleCell }
    public enum CellLayoutMode { Default = 0, UseColumns }
    public enum EditMode { EditOn = 0, EditOff }
    public enum BorderStyle { Default = 0, Flat }
}
