// Stand-in for the outside SMSUtility library, which sends SMS through a GSM modem on a serial
// port. Here there is no modem: each message is recorded, one line a message, in the file
// sms-outbox.txt beside the program (or the file the ZB_SMS_OUTBOX environment variable names),
// with the time, the port it would have gone through, the number and the text.
using System;
using System.IO;

namespace SMSUtility {
	public class ClassSMS {
		private static readonly object _lock = new object();

		public static string OutboxPath {
			get {
				string p = Environment.GetEnvironmentVariable("ZB_SMS_OUTBOX");
				if (string.IsNullOrEmpty(p)) p = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sms-outbox.txt");
				return p;
			}
		}

		public void SendSMS(string MobileNo, string Message, string PortName) {
			string line = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "\t" + PortName + "\t" + MobileNo + "\t" +
				(Message ?? "").Replace("\r", " ").Replace("\n", " ") + Environment.NewLine;
			lock (_lock) {
				File.AppendAllText(OutboxPath, line);
			}
		}
	}
}
