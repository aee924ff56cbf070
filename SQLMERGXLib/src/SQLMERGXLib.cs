/*
 * Declares managed bindings for a COM merge-replication component. They cover a creatable class
 * whose methods are runtime-dispatched COM calls, the dual interfaces it and its collections
 * expose, the enums their members take, and the plumbing that turns the component's Status
 * callback into a .NET delegate. Adding a Status handler finds the event connection point on first
 * use, advises one new sink helper per handler and keeps it in a list. Each callback then flows
 * from COM into that sink's Status method and on to the stored delegate, whose return code goes
 * back to the component. Removing the last handler releases the connection point, so the next add
 * starts over.
 */
namespace SQLMERGXLib {

    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// COM-visible sink advised on the connection point; it implements _SQLMergeEvents so the
    /// component can call Status on it, and it forwards each call to the one delegate it holds.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _SQLMergeEvents_SinkHelper : _SQLMergeEvents {

        /// <summary>
        /// Assigned by add_Status only after Advise succeeds; while it is null, Status answers
        /// SUCCESS on its own.
        /// </summary>
        public _SQLMergeEvents_StatusEventHandler m_StatusDelegate;

        /// <summary>
        /// Cookie returned by IConnectionPoint.Advise for this sink; remove_Status hands it to
        /// Unadvise to detach exactly this sink.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Returns whatever the handler returns, so a handler answering CANCEL passes that value
        /// straight back to the calling component.
        /// </summary>
        public STATUS_RETURN_CODE Status(string message, int percent) {
            if (m_StatusDelegate != null) {
                return m_StatusDelegate(message, percent);
            }

            return STATUS_RETURN_CODE.SUCCESS;
        }

        /// <summary>
        /// Internal, so sinks are created only inside this assembly, with no handler and a zero
        /// cookie until add_Status fills both.
        /// </summary>
        internal _SQLMergeEvents_SinkHelper() {
            m_dwCookie = 0;
            m_StatusDelegate = null;
        }
    }

    internal sealed partial class _SQLMergeEvents_EventProvider : _SQLMergeEvents_Event, IDisposable {

        /// <summary>
        /// Set once by the constructor and kept for every later Init, so the connection point can
        /// be looked up again after a full release.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// One entry per advised sink in advise order; null before the first add and again after
        /// the last remove.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// Null means not connected; add_Status tests this to decide whether Init must run first.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Looks up the connection point for the interface ID below and starts an empty sink list;
        /// called only under the lock in add_Status.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint = null;
            // Interface ID passed to FindConnectionPoint, built from raw bytes in the Guid(byte[])
            // field order.
            Guid eventsIid = new Guid(new Byte[] { 
            0xb1, 0x26, 0x2c, 0x1, 0xcc, 0xae, 0x4f, 0x4e, 
            0x8e, 0xd2, 0x3c, 0x17, 0x29, 0x66, 0xa4, 0xf});
            this.m_ConnectionPointContainer.FindConnectionPoint(ref eventsIid, out connectionPoint);
            this.m_ConnectionPoint = connectionPoint;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Each call advises a separate sink, so adding the same delegate twice yields two sinks
        /// and two callbacks per event, and needs two removes.
        /// </summary>
        public void add_Status(_SQLMergeEvents_StatusEventHandler handler) {
            // Locks on the provider itself, so add and remove never interleave while the list and
            // connection point change.
            System.Threading.Monitor.Enter(this);
            try {
                if (this.m_ConnectionPoint == null) {
                    this.Init();
                }

                _SQLMergeEvents_SinkHelper sinkHelper = new _SQLMergeEvents_SinkHelper();
                int cookie = 0;
                // Advise comes first; if it throws, the sink is neither given the handler nor
                // stored in the list, and nothing needs undoing.
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_StatusDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Detaches only the first sink whose delegate equals the handler; an unknown handler, or a
        /// call before any add, changes nothing.
        /// </summary>
        public void remove_Status(_SQLMergeEvents_StatusEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if (this.m_aEventSinkHelpers != null) {
                    // Count is read before removal, so count <= 1 means the list held just this
                    // sink and is now empty.
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++) {
                        _SQLMergeEvents_SinkHelper sinkHelper = ((_SQLMergeEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        // Delegate Equals compares target and method, so a new delegate built from
                        // the same instance method still matches.
                        if (sinkHelper.m_StatusDelegate != null && sinkHelper.m_StatusDelegate.Equals(handler)) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // Releasing the connection point and nulling both fields brings the
                            // provider back to its first-use state; the next add_Status runs Init
                            // again.
                            if (count <= 1) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }

                            // Stops after one removal, which also keeps the loop from reading past
                            // the list that RemoveAt just shortened.
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The cast queries the object for IConnectionPointContainer and throws if it lacks it; the
        /// connection point itself is looked up only on the first add_Status.
        /// </summary>
        public _SQLMergeEvents_EventProvider(object connectionPointContainer) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(connectionPointContainer));
        }

        /// <summary>
        /// Runs the class's Finalize directly, then suppresses finalization so the garbage
        /// collector does not run it a second time.
        /// </summary>
        public void Dispose() {
            this.Finalize();
            System.GC.SuppressFinalize(this);
        }
    }

    public enum DATASOURCE_TYPE {

        SQL_SERVER = 0,

        ODBC_DSN = 1,

        JET4_DATABASE = 2,

        OLEDB_DATASOURCE = 3,

        EXCHANGE = 4,

        ORACLE = 5,

        DB2_UNIVERSAL = 6,

        SQL_SERVER_CE = 7,

        XML_DATASOURCE = 8,
    }

    /// <summary>
    /// Passed to AddSubscription to choose how the subscription database is obtained.
    /// </summary>
    public enum DBADDOPTION {

        EXISTING_DATABASE = 0,

        CREATE_DATABASE = 1,

        ATTACH_DATABASE = 2,

        ATTACH_SUBSCRIPTION = 3,

        REGISTER_SUBSCRIPTION = 4,
    }

    /// <summary>
    /// Passed to DropSubscription; its 0 member is also the enum's default value.
    /// </summary>
    public enum DBDROPOPTION {

        LEAVE_DATABASE = 0,

        DROP_DATABASE = 1,

        UNREGISTER_SUBSCRIPTION = 2,
    }

    /// <summary>
    /// Read through ISQLReplError.SourceType and passed as a 4-byte integer to AddReplError; 0 is
    /// the default, INVALID_SOURCE_TYPE.
    /// </summary>
    public enum ERRORSOURCE_TYPE {

        INVALID_SOURCE_TYPE = 0,

        SQL_COMMAND = 1,

        REPL_CONTROL = 2,

        OPERATING_SYSTEM = 3,

        ODBC_API = 4,

        SQLSERVER_ENGINE = 5,

        NET_LIBRARY = 6,

        SQLDMO = 7,

        MERGE_PROVIDER = 8,

        MERGE_PROCESS = 9,

        REPL_TRANSPORT = 10,

        REPL_SSCE = 11,

        REPL_OCI = 12,

        REPL_OLEDB = 13,
    }

    /// <summary>
    /// No member is 0, so default(EXCHANGE_TYPE) names nothing; BIDIRECTIONAL is 3, numerically
    /// UPLOAD (1) plus DOWNLOAD (2).
    /// </summary>
    public enum EXCHANGE_TYPE {

        UPLOAD = 1,

        DOWNLOAD = 2,

        BIDIRECTIONAL = 3,
    }

    public enum FILE_TRANSFER_TYPE {

        FILETRANSFERUNC = 0,

        FILETRANSFERFTP = 1,
    }

    /// <summary>
    /// CopySubscription defaults to CREATE_NEW_FILE (0) when the caller leaves this argument out.
    /// </summary>
    public enum FILECREATE_OPTION {

        CREATE_NEW_FILE = 0,

        OVERWRITE_EXISTING_FILE = 1,
    }

    /// <summary>
    /// Each property uses the same DispId for get and set, and strings travel as BSTRs in both
    /// directions.
    /// </summary>
    [Guid("0A98450D-04A9-11D3-A8FB-00C04F9FC436")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface IAlternateSyncPartner {

        [DispId(1)]
        string FriendlyName {

            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(1)]
            get;

            [param: In()]
            [param: MarshalAs(UnmanagedType.BStr)]
            [DispId(1)]
            set;
        }

        [DispId(2)]
        string Distributor {

            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(2)]
            get;

            [param: In()]
            [param: MarshalAs(UnmanagedType.BStr)]
            [DispId(2)]
            set;
        }

        [DispId(3)]
        string Publication {

            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(3)]
            get;

            [param: In()]
            [param: MarshalAs(UnmanagedType.BStr)]
            [DispId(3)]
            set;
        }

        [DispId(4)]
        string PublisherDatabase {

            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(4)]
            get;

            [param: In()]
            [param: MarshalAs(UnmanagedType.BStr)]
            [DispId(4)]
            set;
        }

        [DispId(5)]
        string Publisher {

            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(5)]
            get;

            [param: In()]
            [param: MarshalAs(UnmanagedType.BStr)]
            [DispId(5)]
            set;
        }
    }

    /// <summary>
    /// The collection can be used in foreach: the inherited GetEnumerator is redeclared to use the
    /// COM enumerator below.
    /// </summary>
    [Guid("0A98450F-04A9-11D3-A8FB-00C04F9FC436")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface IAlternateSyncPartners : System.Collections.IEnumerable {

        /// <summary>
        /// DispId 0 marks the default member; the index is sent as a VARIANT, so late-bound callers
        /// may pass a number or another key type.
        /// </summary>
        [DispId(0)]
        IAlternateSyncPartner this[[In()]
        [MarshalAs(UnmanagedType.Struct)]
        object varIndex] {

            [return: MarshalAs(UnmanagedType.Interface)]
            [DispId(0)]
            [TypeLibFunc(TypeLibFuncFlags.FHidden)]
            get;
        }

        [DispId(1)]
        int Count {

            [DispId(1)]
            get;
        }

        [DispId(3)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void Add([In()]
        [MarshalAs(UnmanagedType.Interface)]
        IAlternateSyncPartner pPartner);

        [DispId(4)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void Clear();

        /// <summary>
        /// DispId -4 is the standard new-enum member; the custom marshaler wraps the returned
        /// IEnumVARIANT as a .NET IEnumerator.
        /// </summary>
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, V" +
            "ersion=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        [DispId(-4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        new System.Collections.IEnumerator GetEnumerator();
    }

    /// <summary>
    /// Every DispId here matches the one on the same member of SQLMergeClass, so calls through
    /// either resolve to the same dispatch slot.
    /// </summary>
    [Guid("904BC742-BDDB-4365-A902-C75DC5EC4786")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface ISQLMerge {

        [DispId(35)]
        void Initialize();

        [DispId(36)]
        void AddSubscription(
            [In()] DBADDOPTION DBADDOPTION,
            [In()] SUBSCRIPTION_HOST SubscriptionHost);

        [DispId(37)]
        void DropSubscription([In()] DBDROPOPTION DBDROPOPTION);

        [DispId(38)]
        void Run();

        [DispId(39)]
        void Terminate();

        /// <summary>
        /// Leaving the argument out sends false.
        /// </summary>
        [DispId(40)]
        void ReinitializeSubscription([In()] bool bUploadBeforeReinit = false);

        [DispId(52)]
        void CopySubscription(
            [In()]
            [MarshalAs(UnmanagedType.BStr)] string bstrSubscriptionFileName,
            [In()] FILECREATE_OPTION FileCreateOption = FILECREATE_OPTION.CREATE_NEW_FILE);

        [DispId(62)]
        bool IsSnapshotRequired();

        [DispId(72)]
        void ProcessMessagesAtPublisher();

        [DispId(73)]
        void ProcessMessagesAtSubscriber();

        [DispId(76)]
        void EnableTraceflag([In()] int lTraceflag);

        [DispId(77)]
        void ClearTraceflag([In()] int lTraceflag);

        [DispId(78)]
        void ClearAllTraceflags();
    }

    /// <summary>
    /// Describes one error entry; ErrorNumber is numeric, and ErrorNumberString carries a text form
    /// beside it.
    /// </summary>
    [Guid("CFA5923D-FEB8-414E-A4F3-0869BA78495A")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface ISQLReplError {

        [DispId(1)]
        string Description {

            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(1)]
            get;

            [param: In()]
            [param: MarshalAs(UnmanagedType.BStr)]
            [DispId(1)]
            set;
        }

        [DispId(2)]
        string Source {

            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(2)]
            get;

            [param: In()]
            [param: MarshalAs(UnmanagedType.BStr)]
            [DispId(2)]
            set;
        }

        [DispId(3)]
        int ErrorNumber {

            [DispId(3)]
            get;

            [param: In()]
            [DispId(3)]
            set;
        }

        [DispId(4)]
        ERRORSOURCE_TYPE SourceType {

            [DispId(4)]
            get;

            [param: In()]
            [DispId(4)]
            set;
        }

        [DispId(5)]
        string ErrorNumberString {

            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(5)]
            get;

            [param: In()]
            [param: MarshalAs(UnmanagedType.BStr)]
            [DispId(5)]
            set;
        }
    }

    [Guid("C1DBB920-C68A-464D-9024-6762ADBEDBBE")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface ISQLReplErrors : System.Collections.IEnumerable {

        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, V" +
            "ersion=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        [DispId(-4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        new System.Collections.IEnumerator GetEnumerator();

        [DispId(1)]
        int Count {

            [return: MarshalAs(UnmanagedType.I4)]
            [DispId(1)]
            get;
        }

        /// <summary>
        /// The enum argument is marshaled as I4, so its numeric value goes across unchanged.
        /// </summary>
        [DispId(2)]
        void AddReplError(
            [In()]
            [MarshalAs(UnmanagedType.BStr)] string bstrDescription,
            [In()]
            [MarshalAs(UnmanagedType.BStr)] string bstrSource,
            [In()]
            [MarshalAs(UnmanagedType.I4)] int lErrorNumber,
            [In()]
            [MarshalAs(UnmanagedType.I4)] ERRORSOURCE_TYPE ErrorSourceType,
            [In()]
            [MarshalAs(UnmanagedType.BStr)] string bstrErrorNumberString);

        [DispId(3)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        void ClearErrors();

        /// <summary>
        /// Indexed through a VARIANT, like the partner collection, and hidden from type-library
        /// browsers.
        /// </summary>
        [DispId(0)]
        ISQLReplError this[[In()]
        [MarshalAs(UnmanagedType.Struct)]
        object varIndex] {

            [return: MarshalAs(UnmanagedType.Interface)]
            [DispId(0)]
            [TypeLibFunc(TypeLibFuncFlags.FHidden)]
            get;
        }

        [DispId(4)]
        void Add([In()]
        [MarshalAs(UnmanagedType.Interface)]
        ISQLReplError pISQLReplError);
    }

    public enum NETWORK_TYPE {

        DEFAULT_NETWORK = 0,

        TCPIP_SOCKETS = 1,

        MULTI_PROTOCOL = 2,
    }

    /// <summary>
    /// BASIC_AUTHENTICATION and DB_AUTHENTICATION share 0, so a stored 0 cannot show which name was
    /// used, and ToString may return either one.
    /// </summary>
    public enum SECURITY_TYPE {

        BASIC_AUTHENTICATION = 0,

        DB_AUTHENTICATION = 0,

        NT_AUTHENTICATION = 1,
    }

    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("1E6ADC03-1A05-4DF0-B627-3DAE0F6DA188")]
    [ComSourceInterfaces("SQLMERGXLib._SQLMergeEvents\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport()]
    public partial class SQLMergeClass : ISQLMerge, SQLMerge, _SQLMergeEvents_Event {

        /// <summary>
        /// Instances are COM objects; each extern method is InternalCall, so the runtime routes it
        /// to the component by the given DispId. The class names _SQLMergeEvents as its event
        /// source, which is how Status events reach the event provider above.
        /// </summary>
        [DispId(35)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Initialize();

        [DispId(36)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void AddSubscription(
            [In()] DBADDOPTION DBADDOPTION,
            [In()] SUBSCRIPTION_HOST SubscriptionHost);

        [DispId(37)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void DropSubscription([In()] DBDROPOPTION DBDROPOPTION);

        [DispId(38)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Run();

        [DispId(39)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void Terminate();

        [DispId(40)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ReinitializeSubscription([In()] bool bUploadBeforeReinit = false);

        [DispId(52)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void CopySubscription(
            [In()]
            [MarshalAs(UnmanagedType.BStr)] string bstrSubscriptionFileName,
            [In()] FILECREATE_OPTION FileCreateOption = FILECREATE_OPTION.CREATE_NEW_FILE);

        [DispId(62)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool IsSnapshotRequired();

        [DispId(72)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ProcessMessagesAtPublisher();

        [DispId(73)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ProcessMessagesAtSubscriber();

        [DispId(76)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void EnableTraceflag([In()] int lTraceflag);

        [DispId(77)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ClearTraceflag([In()] int lTraceflag);

        [DispId(78)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void ClearAllTraceflags();
    }

    /// <summary>
    /// Status return values: SUCCESS (0) is also what a sink with no handler returns, and CANCEL is
    /// 1.
    /// </summary>
    public enum STATUS_RETURN_CODE {

        SUCCESS = 0,

        CANCEL = 1,
    }

    public enum SUBSCRIPTION_HOST {

        NONE = 0,

        SYNC_MANAGER = 1,
    }

    /// <summary>
    /// No member is 0, so default(SUBSCRIPTION_PRIORITY_TYPE) names nothing.
    /// </summary>
    public enum SUBSCRIPTION_PRIORITY_TYPE {

        GLOBAL_PRIORITY = 1,

        LOCAL_PRIORITY = 2,
    }

    public enum SUBSCRIPTION_TYPE {

        PUSH = 0,

        PULL = 1,

        ANONYMOUS = 2,

        LIGHTWEIGHT = 3,
    }

    /// <summary>
    /// No member is 0, so default(SYNCHRONIZATION_TYPE) names nothing.
    /// </summary>
    public enum SYNCHRONIZATION_TYPE {

        AUTOMATIC = 1,

        NOSYNC = 2,
    }

    /// <summary>
    /// 0 means no validation; the other members combine a fast or full row count with an ordinary
    /// or binary checksum, or no checksum.
    /// </summary>
    public enum VALIDATE_TYPE {

        NO_VALIDATION = 0,

        ROWCOUNT_ONLY = 1,

        ROWCOUNT_AND_CHECKSUM = 2,

        FAST_ROWCOUNT_ONLY = 3,

        FAST_ROWCOUNT_AND_CHECKSUM = 4,

        ROWCOUNT_AND_BINARYCHECKSUM = 5,

        FAST_ROWCOUNT_AND_BINARYCHECKSUM = 6,
    }

    /// <summary>
    /// Dispatch-only source interface: callbacks arrive through IDispatch by DispId, which is why
    /// the sink helper implements it.
    /// </summary>
    [ComConversionLoss()]
    [Guid("012C26B1-AECC-4E4F-8ED2-3C172966A40F")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface _SQLMergeEvents {

        /// <summary>
        /// PreserveSig keeps the declared return type as the raw value instead of turning a failure
        /// code into an exception.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        STATUS_RETURN_CODE Status(
            [In()]
            [MarshalAs(UnmanagedType.BStr)] string Message,
            [In()]
            [MarshalAs(UnmanagedType.I4)] int Percent);
    }

    /// <summary>
    /// Same signature and marshaling as _SQLMergeEvents.Status, so a sink can pass its arguments
    /// straight through and return the result.
    /// </summary>
    [ComVisible(false)]
    public delegate STATUS_RETURN_CODE _SQLMergeEvents_StatusEventHandler(
        [In()]
        [MarshalAs(UnmanagedType.BStr)] string Message,
        [In()]
        [MarshalAs(UnmanagedType.I4)] int Percent);
}
