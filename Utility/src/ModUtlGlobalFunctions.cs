using System;
using System.Collections.Specialized;
using System.Data;
using System.Data.SqlClient;
using System.Configuration;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using Janus.Windows.GridEX;
using Janus.Windows.GridEX.EditControls;
using Microsoft.VisualBasic.CompilerServices;
namespace Utility {
	// The screens' common functions: messages, the wait indicator, language texts, rights.
	[StandardModule]
	public sealed class ModUtlGlobalFunctions {
		private const string Caption = "Zenbevel";

		public static void ShowErrorMessage(string strMessage) {
			MessageBox.Show(strMessage, Caption, MessageBoxButtons.OK, MessageBoxIcon.Error);
		}

		public static void ShowValidationMessage(string strMessage) {
			MessageBox.Show(strMessage, Caption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
		}

		public static DialogResult ShowInformationMessage(string strMessage) {
			return MessageBox.Show(strMessage, Caption, MessageBoxButtons.OK, MessageBoxIcon.Information);
		}

		// Asks Yes/No; DefaultButton says which answer Enter gives.
		public static DialogResult ShowConfirmationMessage(string strMessage, MessageBoxDefaultButton DefaultButton = MessageBoxDefaultButton.Button1) {
			return MessageBox.Show(strMessage, Caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, DefaultButton);
		}

		// The text of a message (tblLanguageBasedControls, ControlType UIMessage, ControlName = the
		// key) in the active language, else in English; the key itself when the message is unknown.
		public static string GetMessageString(string strKey) {
			DataTable dt = Utility.gObjMyAppHashTable[Utility.EnumHashTableKeyConstants.GetLanguageBasedControlList.ToString()] as DataTable;
			if (dt == null) {
				AddLanguageBasedControlList();
				dt = Utility.gObjMyAppHashTable[Utility.EnumHashTableKeyConstants.GetLanguageBasedControlList.ToString()] as DataTable;
			}
			if (dt != null) {
				DataView dv = Utility.GetFilterDataFromDataTable(dt, "[Control Type] = 'UIMessage' AND [Control Name] = '" + (strKey ?? "").Replace("'", "''") + "'");
				if (dv.Count > 0) {
					string strText = LanguageText(dv[0]);
					if (strText != "") return strText;
				}
			}
			return strKey;
		}

		// The column of tblLanguageBasedControls that holds the active language.
		private static string LanguageColumn(DataTable dt) {
			string strLanguage = string.IsNullOrEmpty(Utility.gstrSystemLanguage) ? Utility.gstrInputLanguage : Utility.gstrSystemLanguage;
			if (!string.IsNullOrEmpty(strLanguage)) {
				foreach (DataColumn dc in dt.Columns) {
					if (string.Equals(dc.ColumnName, strLanguage, StringComparison.OrdinalIgnoreCase)) return dc.ColumnName;
				}
			}
			return "ENGL_US";
		}

		// The keys under which the screens read the language texts back (each screen filters them
		// by [Form Name], [Control Type] and [Control Name] and reads the column of the active
		// language): one table under all of them.
		private static readonly Utility.EnumHashTableKeyConstants[] LanguageListKeys = {
			Utility.EnumHashTableKeyConstants.GetLanguageBasedControlList,
			Utility.EnumHashTableKeyConstants.DataDictionary,
			Utility.EnumHashTableKeyConstants.gHashDataDictionary,
			Utility.EnumHashTableKeyConstants.AppControl,
			Utility.EnumHashTableKeyConstants.DLLFORMLANGUAGE,
			Utility.EnumHashTableKeyConstants.MessagesMaster,
			Utility.EnumHashTableKeyConstants.MainLanguage,
			Utility.EnumHashTableKeyConstants.DictionaryControls,
			Utility.EnumHashTableKeyConstants.DDorderingOrder,
			Utility.EnumHashTableKeyConstants.MyAppTable_ControlDescription,
			Utility.EnumHashTableKeyConstants.ControlLanguageText,
			Utility.EnumHashTableKeyConstants.LanguageTranslations,
			Utility.EnumHashTableKeyConstants.dtDictionary,
			Utility.EnumHashTableKeyConstants.eDataDictionaryConstant,
			Utility.EnumHashTableKeyConstants.DataDictionaryFilteredTable,
			Utility.EnumHashTableKeyConstants.DictionaryHashTable,
			Utility.EnumHashTableKeyConstants.FormControlCaption,
			Utility.EnumHashTableKeyConstants.ControlList,
			Utility.EnumHashTableKeyConstants.FrameControlList,
			Utility.EnumHashTableKeyConstants.All
		};

		// Loads the language texts of the screens and messages (tblLanguageBasedControls, with the
		// screen's name from tblSecurityForm) into the program's hash table.
		public static void AddLanguageBasedControlList() {
			DataTable dt = new DataTable(Utility.EnumHashTableKeyConstants.GetLanguageBasedControlList.ToString());
			const string strSQL = "SELECT l.FormID AS [Form ID], f.Form_Name_New AS [Form Name], l.ControlType AS [Control Type], " +
				"l.ControlName AS [Control Name], l.ENGL_US AS ENGL_US, l.Urdu_PK AS URDU_PK, l.Arabic_UAE AS ARABIC_UAE " +
				"FROM tblLanguageBasedControls l LEFT OUTER JOIN tblSecurityForm f ON l.FormID = f.FORM_ID";
			using (SqlDataAdapter da = new SqlDataAdapter(strSQL, ModUtlVariables.gstrConnectionString)) {
				da.Fill(dt);
			}
			foreach (Utility.EnumHashTableKeyConstants key in LanguageListKeys)
				Utility.gObjMyAppHashTable[key.ToString()] = dt;
		}

		// The text of a language row in the active language, else in English; "" when both are empty.
		private static string LanguageText(DataRowView drv) {
			string strColumn = LanguageColumn(drv.Row.Table);
			string strText = drv[strColumn] == DBNull.Value ? "" : drv[strColumn].ToString();
			if (strText == "" && strColumn != "ENGL_US" && drv.Row.Table.Columns.Contains("ENGL_US"))
				strText = drv["ENGL_US"] == DBNull.Value ? "" : drv["ENGL_US"].ToString();
			return strText;
		}

		// The language rows of the screen strFormName whose control name starts with strPrefix,
		// and meet strCondition (a further row filter) when given.
		private static DataView LanguageRows(string strFormName, string strPrefix, string strCondition) {
			DataTable dt = Utility.gObjMyAppHashTable[Utility.EnumHashTableKeyConstants.GetLanguageBasedControlList.ToString()] as DataTable;
			if (dt == null) return null;
			string strFilter = "[Form Name] = '" + (strFormName ?? "").Replace("'", "''") + "' AND [Control Name] LIKE '" +
				(strPrefix ?? "").Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]") + "*'";
			if (!string.IsNullOrEmpty(strCondition)) strFilter += " AND (" + strCondition + ")";
			return Utility.GetFilterDataFromDataTable(dt, strFilter);
		}

		// The column key a language row names after its control's name (grdX.Key, grdX_Key or grdXKey).
		private static string ColumnKey(string strControlName, string strPrefix) {
			string strKey = strControlName.Substring(strPrefix.Length);
			if (strKey.StartsWith(".") || strKey.StartsWith("_")) strKey = strKey.Substring(1);
			return strKey;
		}

		// Gives the columns of the grid strGridName of the screen strFormName their captions in the
		// active language, from the language rows named after the grid and the column key. Columns
		// without a row, or with an empty text, keep their captions.
		public static void ApplyGridCaptions(string strFormName, string strGridName, GridEX objGrid, string strCondition = "") {
			if (objGrid == null || objGrid.RootTable == null) return;
			ApplyColumnCaptions(strFormName, strGridName, objGrid.RootTable.Columns, strCondition);
		}

		// The same for the drop-down list of a multi-column combo box.
		public static void ApplyMultiComboCaptions(string strFormName, string strComboName, MultiColumnCombo objCombo, string strCondition = "") {
			if (objCombo == null || objCombo.DropDownList == null) return;
			ApplyColumnCaptions(strFormName, strComboName, objCombo.DropDownList.Columns, strCondition);
		}

		private static void ApplyColumnCaptions(string strFormName, string strControlName, GridEXColumnCollection colColumns, string strCondition) {
			if (colColumns.Count == 0) return;
			DataView dv = LanguageRows(strFormName, strControlName, strCondition);
			if (dv == null) return;
			foreach (DataRowView drv in dv) {
				string strKey = ColumnKey(drv["Control Name"].ToString(), strControlName ?? "");
				if (strKey == "" || !colColumns.Contains(strKey)) continue;
				string strText = LanguageText(drv);
				if (strText != "") colColumns[strKey].Caption = strText;
			}
		}

		// The wait indicator shown while a screen works: a small window with the text and a
		// running bar over the screen (or the screen centre), and the wait cursor.
		private static frmProgressBar_Dynamic mobjWaitForm;

		public static void ShowProgressBar(string strText, Control objForm) {
			EndProgressBar(objForm);
			mobjWaitForm = new frmProgressBar_Dynamic(100, strText);
			mobjWaitForm.PB.Style = ProgressBarStyle.Marquee;
			mobjWaitForm.TopMost = true;
			mobjWaitForm.ShowInTaskbar = false;
			if (objForm != null && objForm.Visible) {
				mobjWaitForm.StartPosition = FormStartPosition.Manual;
				Rectangle r = objForm.RectangleToScreen(objForm.ClientRectangle);
				mobjWaitForm.Location = new Point(r.Left + (r.Width - mobjWaitForm.Width) / 2, r.Top + (r.Height - mobjWaitForm.Height) / 2);
				objForm.Cursor = Cursors.WaitCursor;
			} else {
				mobjWaitForm.StartPosition = FormStartPosition.CenterScreen;
			}
			Cursor.Current = Cursors.WaitCursor;
			mobjWaitForm.Show();
			mobjWaitForm.Refresh();
		}

		public static void EndProgressBar(Control objForm) {
			if (mobjWaitForm != null) {
				mobjWaitForm.Close();
				mobjWaitForm.Dispose();
				mobjWaitForm = null;
			}
			if (objForm != null) objForm.Cursor = Cursors.Default;
			Cursor.Current = Cursors.Default;
		}

		// The controls of the screen strFormName that the signed-in user has rights on (control
		// name and caption), from the user's rights loaded at sign-in (SecurityControlRights).
		public static NameValueCollection GetFormSecurityControls(string strFormName) {
			NameValueCollection col = new NameValueCollection();
			DataTable dt = Utility.gObjMyAppHashTable[Utility.EnumHashTableKeyConstants.SecurityControlRights.ToString()] as DataTable;
			if (dt == null) return col;
			DataView dv = Utility.GetFilterDataFromDataTable(dt, "[Form Name] = '" + (strFormName ?? "").Replace("'", "''") + "'");
			foreach (DataRowView drv in dv) {
				col.Add(drv["Control Name"].ToString(), drv["Control Caption"].ToString());
			}
			return col;
		}

		// Whether the signed-in user has a right on the screen strFormName; with blnShowMessage the
		// user is told when not.
		public static bool CanUserViewThisForm(string strFormName, bool blnShowMessage = false) {
			bool blnAllowed = GetFormSecurityControls(strFormName).Count > 0;
			if (!blnAllowed && blnShowMessage) ShowValidationMessage(ModUtlVariables.gstrMsgRightToViewOption);
			return blnAllowed;
		}

		// Lays the screen out for the signed-in user's language (right to left or not).
		public static void ApplyStyleSheet(Form objForm, string strFormName, string strType = "Form") {
			if (objForm == null) return;
			objForm.RightToLeft = ModUtlVariables.gEnumIsRightToLeft;
			objForm.RightToLeftLayout = ModUtlVariables.gEnumIsRightToLeft == RightToLeft.Yes;
		}

		// Loads the operation bars' images from the Images folder beside the program, each under
		// its file name without extension.
		public static void SetMyImageList() {
			ModUtlVariables.gobjMyImageListForOperationBar.Images.Clear();
			ModUtlVariables.gobjMyBigImageListForOperationBar.Images.Clear();
			ModUtlVariables.gobjMyBigImageListForOperationBar.ImageSize = new Size(32, 32);
			string strFolder = Path.Combine(Application.StartupPath, "Images");
			if (!Directory.Exists(strFolder)) return;
			foreach (string strFile in Directory.GetFiles(strFolder)) {
				Image img;
				try {
					if (strFile.EndsWith(".ico", StringComparison.OrdinalIgnoreCase)) {
						using (Icon ico = new Icon(strFile)) img = ico.ToBitmap();
					} else {
						img = Image.FromFile(strFile);
					}
				} catch (Exception) {
					continue;
				}
				string strKey = Path.GetFileNameWithoutExtension(strFile);
				ModUtlVariables.gobjMyImageListForOperationBar.Images.Add(strKey, img);
				ModUtlVariables.gobjMyBigImageListForOperationBar.Images.Add(strKey, img);
			}
		}
	}
}
