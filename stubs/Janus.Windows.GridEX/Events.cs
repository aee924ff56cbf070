// Stand-in for the event arguments and handlers of Janus GridEX (Janus.Windows.GridEX.v3), with
// the members the program's handlers read.
using System;
using System.ComponentModel;

namespace Janus.Windows.GridEX
{
    public delegate void ColumnActionEventHandler(object sender, ColumnActionEventArgs e);
    public delegate void UpdatingCellEventHandler(object sender, UpdatingCellEventArgs e);
    public delegate void RowLoadEventHandler(object sender, RowLoadEventArgs e);
    public delegate void RowActionEventHandler(object sender, RowActionEventArgs e);
    public delegate void EditingCellEventHandler(object sender, EditingCellEventArgs e);
    public delegate void DropDownHideEventHandler(object sender, DropDownHideEventArgs e);

    /// <summary>An action on a column: cell updated, value changed, button or link clicked.</summary>
    public class ColumnActionEventArgs : EventArgs
    {
        public ColumnActionEventArgs(GridEXColumn column) { Column = column; }
        public GridEXColumn Column { get; }
    }

    /// <summary>A cell is about to take a new value. Value can be changed; Cancel keeps the old one.</summary>
    public class UpdatingCellEventArgs : CancelEventArgs
    {
        public UpdatingCellEventArgs(GridEXColumn column, object initialValue, object value)
        {
            Column = column; InitialValue = initialValue; Value = value;
        }
        public GridEXColumn Column { get; }
        public object InitialValue { get; }
        public object Value { get; set; }
    }

    /// <summary>A cell is about to be edited; Cancel keeps it read-only this time.</summary>
    public class EditingCellEventArgs : CancelEventArgs
    {
        public EditingCellEventArgs(GridEXColumn column, object value) { Column = column; Value = value; }
        public GridEXColumn Column { get; }
        public object Value { get; }
    }

    /// <summary>A row being loaded or formatted for display.</summary>
    public class RowLoadEventArgs : EventArgs
    {
        public RowLoadEventArgs(GridEXRow row) { Row = row; }
        public GridEXRow Row { get; }
    }

    public class RowActionEventArgs : EventArgs
    {
        public RowActionEventArgs(GridEXRow row) { Row = row; }
        public GridEXRow Row { get; }
    }

    /// <summary>A cell's drop-down closed; ValueSelected tells whether an entry was picked.</summary>
    public class DropDownHideEventArgs : EventArgs
    {
        public DropDownHideEventArgs(GridEXColumn column, bool valueSelected) { Column = column; ValueSelected = valueSelected; }
        public GridEXColumn Column { get; }
        public bool ValueSelected { get; }
    }
}
