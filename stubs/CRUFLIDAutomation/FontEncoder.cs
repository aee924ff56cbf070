// Stand-in for the outside CRUFLIDAutomation library (barcode font encoder). The invoice viewer
// passes the text Code128 returns to its report, where a Code 128 barcode font draws it: the
// data in code set B between the start and stop symbols, with the check symbol before the stop.
// Symbol values map to font characters as the common Code 128 fonts lay them out: value 0 as
// character 194, 1 to 94 as the character 32 higher, 95 to 106 as the character 100 higher.
using System.Text;

namespace CRUFLIDAutomation {
	public class FontEncoder {
		private const int StartB = 104;
		private const int Stop = 106;

		public string Code128(string DataToEncode) {
			string data = DataToEncode ?? "";
			var sb = new StringBuilder();
			sb.Append(Symbol(StartB));
			int check = StartB;
			int pos = 1;
			foreach (char c in data) {
				if (c < 32 || c > 126) continue;   // code set B holds the printable ASCII characters
				int value = c - 32;
				sb.Append(Symbol(value));
				check += value * pos;
				pos++;
			}
			sb.Append(Symbol(check % 103));
			sb.Append(Symbol(Stop));
			return sb.ToString();
		}

		private static char Symbol(int value) {
			if (value == 0) return (char)194;
			if (value < 95) return (char)(value + 32);
			return (char)(value + 100);
		}
	}
}
