using System.Configuration;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;
namespace Utility {
	// The program's global variables, as the screens read them (ModUtlVariables.X or unqualified).
	[StandardModule]
	public sealed class ModUtlVariables {
		// The program's connection string, read from the config file (connection string CON_STR,
		// else the appSetting CON_STR). DAL's SQLHelper.CON_STR reads and writes this one, so the
		// form the login screen decrypts serves every part.
		public static string gstrConnectionString = ReadConnectionString();

		private static string ReadConnectionString() {
			ConnectionStringSettings cs = ConfigurationManager.ConnectionStrings["CON_STR"];
			if (cs != null && cs.ConnectionString != null) return cs.ConnectionString;
			return ConfigurationManager.AppSettings["CON_STR"] ?? string.Empty;
		}

		// The signed-in user (Model.SecurityUser, set by the login screen). Held as Object because
		// the Utility part sits below the Model part; the screens reach its members late-bound.
		public static object gObjUserInfo;

		// The text of the first, empty entry of the drop-down lists.
		public static string gstrComboZeroIndexString = "<Select>";

		// Back colour of the input fields a screen requires.
		public static Color gobjRequiredFieldtBKColor = Color.LightYellow;

		// Whether a save asks first, and whether an update is confirmed after it is done.
		public static bool gblnShowSaveConfirmationMessages = true;
		public static bool gblnShowAfterUpdateMessages = true;

		// The product attributes chosen for the product help screens: a comma separated list of
		// column names.
		public static string gstrSelectedAttribute = "";

		// Images of the screens' operation bars, keyed by file name (see SetMyImageList).
		public static ImageList gobjMyImageListForOperationBar = new ImageList();
		public static ImageList gobjMyBigImageListForOperationBar = new ImageList();

		// The folder of the report layouts (set at sign-in under the program's folder).
		public static string gstrReportPath = "";

		// Whether F5 refreshes the stock on the sale screen.
		public static bool RefreshStockOnF5 = false;

		// Right to left layout of the signed-in user's language.
		public static RightToLeft gEnumIsRightToLeft = RightToLeft.No;

		// Message shown when the user has no right to open a screen.
		public static string gstrMsgRightToViewOption = "You do not have the right to view this option.";

		// The language script the screens' script tools build (frmLangScript, frmSTRBeforeGeneration):
		// one guarded insert of tblLanguageBasedControls a control; set to Nothing once written.
		public static System.Text.StringBuilder strLangSQL;
	}
}
