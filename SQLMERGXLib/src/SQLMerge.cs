namespace SQLMERGXLib {

    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The interface the program declares its merge control as (`WithEvents x As SQLMerge`): the
    /// control's methods and its Status event. `New SQLMerge()` makes the class named by CoClass;
    /// with no COM server here that is the stand-in agent, SQLMergeAgent.
    /// </summary>
    [ComImport()]
    [Guid("904BC742-BDDB-4365-A902-C75DC5EC4786")]
    [CoClass(typeof(SQLMergeAgent))]
    public interface SQLMerge : ISQLMerge, _SQLMergeEvents_Event {
    }

    /// <summary>
    /// The Status event of the merge control as a .NET event; on a COM object it is joined to the
    /// connection point by _SQLMergeEvents_EventProvider.
    /// </summary>
    [ComEventInterface(typeof(_SQLMergeEvents), typeof(_SQLMergeEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface _SQLMergeEvents_Event {

        event _SQLMergeEvents_StatusEventHandler Status;
    }

    internal sealed partial class _SQLMergeEvents_EventProvider {

        event _SQLMergeEvents_StatusEventHandler _SQLMergeEvents_Event.Status {
            add { this.add_Status(value); }
            remove { this.remove_Status(value); }
        }

        /// <summary>
        /// Disconnects every sink still advised and releases the connection point; Dispose calls it.
        /// </summary>
#pragma warning disable CS0465
        private void Finalize() {
#pragma warning restore CS0465
            System.Threading.Monitor.Enter(this);
            try {
                if (this.m_ConnectionPoint != null) {
                    if (this.m_aEventSinkHelpers != null) {
                        foreach (_SQLMergeEvents_SinkHelper sinkHelper in this.m_aEventSinkHelpers) {
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        }
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
    }

    public partial class SQLMergeClass {

        public virtual extern event _SQLMergeEvents_StatusEventHandler Status;
    }
}
