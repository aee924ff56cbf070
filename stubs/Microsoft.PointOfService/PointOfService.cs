// Stand-in for POS for .NET (Microsoft.PointOfService), the point-of-sale device library.
// There are no devices here: each device the program opens (POS printer, line display, cash
// drawer) is a plain stand-in that appends what it is sent to a text file, one per device,
// <folder>/<DeviceType>-<logical name>.txt. The folder is the environment variable ZB_DEVICE_OUT,
// else zenbevel-devices in the temporary folder. Only the members that the program calls are here.
using System;
using System.ComponentModel;
using System.IO;
using System.Text;

namespace Microsoft.PointOfService {

    /// <summary>The names of the device types that PosExplorer.GetDevice takes.</summary>
    public static class DeviceType {
        public const string CashDrawer = "CashDrawer";
        public const string LineDisplay = "LineDisplay";
        public const string PosPrinter = "PosPrinter";
    }

    public enum ControlState {
        Closed = 1,
        Idle = 2,
    }

    public enum PrinterStation {
        Receipt = 2,
    }

    /// <summary>Describes one device: its type and the logical name it was asked for by.</summary>
    public class DeviceInfo {

        internal DeviceInfo(string type, string logicalName) {
            Type = type;
            ServiceObjectName = logicalName;
        }

        public string Type { get; private set; }

        public string ServiceObjectName { get; private set; }
    }

    /// <summary>An error reported by a device, such as a call on a device that is not open.</summary>
    public class PosControlException : Exception {
        public PosControlException(string message) : base(message) {
        }
    }

    public sealed class PosExplorer {

        private readonly ISynchronizeInvoke synchronizingObject;

        public PosExplorer(ISynchronizeInvoke synchronizingObject) {
            this.synchronizingObject = synchronizingObject;
        }

        /// <summary>
        /// The device of the given type and logical name. Every device asked for is there: its
        /// output goes to its own file.
        /// </summary>
        public DeviceInfo GetDevice(string type, string logicalName) {
            if (type != DeviceType.CashDrawer && type != DeviceType.LineDisplay && type != DeviceType.PosPrinter) {
                return null;
            }
            return new DeviceInfo(type, logicalName);
        }

        /// <summary>The device object for a DeviceInfo, closed until Open is called.</summary>
        public PosDevice CreateInstance(DeviceInfo device) {
            if (device == null) {
                throw new ArgumentNullException("device");
            }
            switch (device.Type) {
                case DeviceType.CashDrawer:
                    return new CashDrawer(device);
                case DeviceType.LineDisplay:
                    return new LineDisplay(device);
                default:
                    return new PosPrinter(device);
            }
        }
    }

    /// <summary>
    /// What every device has: open, claim (exclusive use), enable, release, close. A device takes
    /// data only when it is open, claimed and enabled.
    /// </summary>
    public abstract class PosDevice {

        private readonly DeviceInfo info;
        private ControlState state = ControlState.Closed;
        private bool claimed;
        private bool deviceEnabled;

        internal PosDevice(DeviceInfo info) {
            this.info = info;
        }

        public ControlState State {
            get { return state; }
        }

        public bool Claimed {
            get { return claimed; }
        }

        public bool DeviceEnabled {
            get { return deviceEnabled; }
            set {
                if (state == ControlState.Closed) {
                    throw new PosControlException("The device " + info.ServiceObjectName + " is not open.");
                }
                if (value && !claimed) {
                    throw new PosControlException("The device " + info.ServiceObjectName + " is not claimed.");
                }
                deviceEnabled = value;
            }
        }

        public void Open() {
            if (state != ControlState.Closed) {
                throw new PosControlException("The device " + info.ServiceObjectName + " is already open.");
            }
            state = ControlState.Idle;
        }

        /// <summary>Takes the device for exclusive use; the stand-in is never held by another program.</summary>
        public void Claim(int timeout) {
            if (state == ControlState.Closed) {
                throw new PosControlException("The device " + info.ServiceObjectName + " is not open.");
            }
            claimed = true;
        }

        public void Release() {
            if (state == ControlState.Closed) {
                throw new PosControlException("The device " + info.ServiceObjectName + " is not open.");
            }
            if (!claimed) {
                throw new PosControlException("The device " + info.ServiceObjectName + " is not claimed.");
            }
            deviceEnabled = false;
            claimed = false;
        }

        public void Close() {
            if (state == ControlState.Closed) {
                throw new PosControlException("The device " + info.ServiceObjectName + " is not open.");
            }
            deviceEnabled = false;
            claimed = false;
            state = ControlState.Closed;
        }

        /// <summary>Appends text to this device's file, once the device is ready to take it.</summary>
        internal void Write(string text) {
            if (state == ControlState.Closed) {
                throw new PosControlException("The device " + info.ServiceObjectName + " is not open.");
            }
            if (!claimed) {
                throw new PosControlException("The device " + info.ServiceObjectName + " is not claimed.");
            }
            if (!deviceEnabled) {
                throw new PosControlException("The device " + info.ServiceObjectName + " is not enabled.");
            }
            string folder = Environment.GetEnvironmentVariable("ZB_DEVICE_OUT");
            if (string.IsNullOrEmpty(folder)) {
                folder = Path.Combine(Path.GetTempPath(), "zenbevel-devices");
            }
            Directory.CreateDirectory(folder);
            string name = info.Type + "-" + info.ServiceObjectName;
            foreach (char bad in Path.GetInvalidFileNameChars()) {
                name = name.Replace(bad, '_');
            }
            File.AppendAllText(Path.Combine(folder, name.Replace('\\', '_') + ".txt"), text, new UTF8Encoding(false));
        }
    }

    /// <summary>Receipt printer: printed text goes to the file as it is, a paper cut as a marked line.</summary>
    public class PosPrinter : PosDevice {

        internal PosPrinter(DeviceInfo info) : base(info) {
        }

        public void PrintNormal(PrinterStation station, string data) {
            Write(data);
        }

        /// <summary>Cuts the paper; percentage is how far across (100 is a full cut).</summary>
        public void CutPaper(int percentage) {
            Write(Environment.NewLine + "----- cut " + percentage + "% -----" + Environment.NewLine);
        }
    }

    /// <summary>Customer (pole) display: each text shown is one line of the file.</summary>
    public class LineDisplay : PosDevice {

        internal LineDisplay(DeviceInfo info) : base(info) {
        }

        public void DisplayText(string data) {
            Write(data + Environment.NewLine);
        }
    }

    /// <summary>Cash drawer: each opening is a dated line of the file.</summary>
    public class CashDrawer : PosDevice {

        internal CashDrawer(DeviceInfo info) : base(info) {
        }

        public void OpenDrawer() {
            Write(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + " drawer opened" + Environment.NewLine);
        }
    }
}
