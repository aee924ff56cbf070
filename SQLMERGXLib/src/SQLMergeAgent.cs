// Stand-in for the SQL Server merge replication agent (the SQLMerge COM control), a server that
// commands other machines. There is no COM server and no second SQL Server here, so this class
// replicates nothing: it keeps the control's order of calls (Initialize, Run, Terminate, ...),
// reports each step through the Status event as the control does, and finishes with no data
// changed. A Status handler that answers CANCEL stops Run as it stops the real merge.
namespace SQLMERGXLib {

    using System;
    using System.Collections.Generic;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None)]
    public class SQLMergeAgent : SQLMerge {

        private bool initialized;
        private bool reinitializeRequested;
        private readonly List<int> traceflags = new List<int>();

        public event _SQLMergeEvents_StatusEventHandler Status;

        public void Initialize() {
            if (initialized) {
                throw new COMException("The merge control is already initialized.");
            }
            initialized = true;
            Report("Initializing", 0);
        }

        public void AddSubscription(DBADDOPTION DBADDOPTION, SUBSCRIPTION_HOST SubscriptionHost) {
            Report("Subscription registered (" + DBADDOPTION + ")", 100);
        }

        public void DropSubscription(DBDROPOPTION DBDROPOPTION) {
            Report("Subscription dropped (" + DBDROPOPTION + ")", 100);
        }

        /// <summary>
        /// Goes through the steps of a merge, each reported by Status with its percentage; no
        /// rows are sent or received.
        /// </summary>
        public void Run() {
            RequireInitialized();
            string[] steps = {
                "Connecting to Publisher",
                "Connecting to Subscriber",
                reinitializeRequested ? "Reinitializing subscription" : "Retrieving subscription information",
                "Uploading data changes to the Publisher",
                "Downloading data changes to the Subscriber",
            };
            for (int i = 0; i < steps.Length; i++) {
                if (!Report(steps[i], i * 100 / steps.Length)) {
                    throw new COMException("The merge process was cancelled.");
                }
            }
            reinitializeRequested = false;
            Report("No data needed to be merged.", 100);
        }

        public void Terminate() {
            RequireInitialized();
            initialized = false;
            Report("Merge process terminated", 100);
        }

        /// <summary>Marks the subscription to be made again from the snapshot at the next Run.</summary>
        public void ReinitializeSubscription(bool bUploadBeforeReinit = false) {
            reinitializeRequested = true;
            Report("Subscription marked for reinitialization", 100);
        }

        public void CopySubscription(string bstrSubscriptionFileName, FILECREATE_OPTION FileCreateOption = FILECREATE_OPTION.CREATE_NEW_FILE) {
            throw new COMException("Copying a subscription database is not available: no subscription exists here.");
        }

        /// <summary>No snapshot is ever waiting to be applied here.</summary>
        public bool IsSnapshotRequired() {
            return false;
        }

        public void ProcessMessagesAtPublisher() {
            RequireInitialized();
            Report("No messages at the Publisher", 100);
        }

        public void ProcessMessagesAtSubscriber() {
            RequireInitialized();
            Report("No messages at the Subscriber", 100);
        }

        public void EnableTraceflag(int lTraceflag) {
            if (!traceflags.Contains(lTraceflag)) {
                traceflags.Add(lTraceflag);
            }
        }

        public void ClearTraceflag(int lTraceflag) {
            traceflags.Remove(lTraceflag);
        }

        public void ClearAllTraceflags() {
            traceflags.Clear();
        }

        private void RequireInitialized() {
            if (!initialized) {
                throw new COMException("The merge control is not initialized: call Initialize first.");
            }
        }

        /// <summary>Raises Status; false when a handler answered CANCEL.</summary>
        private bool Report(string message, int percent) {
            _SQLMergeEvents_StatusEventHandler handler = Status;
            if (handler == null) {
                return true;
            }
            bool goOn = true;
            foreach (_SQLMergeEvents_StatusEventHandler one in handler.GetInvocationList()) {
                if (one(message, percent) == STATUS_RETURN_CODE.CANCEL) {
                    goOn = false;
                }
            }
            return goOn;
        }
    }
}
