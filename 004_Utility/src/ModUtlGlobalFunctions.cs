using System;
using System.Collections.Specialized;
using System.Data;
using System.Data.SqlClient;
using System.Configuration;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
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

		public static void ShowInformationMessage(string strMessage) {
			MessageBox.Show(strMessage, Caption, MessageBoxButtons.OK, MessageBoxIcon.Information);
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
				DataView dv = Utility.GetFilterDataFromDataTable(dt, "ControlType = 'UIMessage' AND ControlName = '" + (strKey ?? "").Replace("'", "''") + "'");
				if (dv.Count > 0) {
					string strColumn = LanguageColumn(dt);
					string strText = dv[0][strColumn] == DBNull.Value ? "" : dv[0][strColumn].ToString();
					if (strText == "" && strColumn != "ENGL_US" && dt.Columns.Contains("ENGL_US"))
						strText = dv[0]["ENGL_US"] == DBNull.Value ? "" : dv[0]["ENGL_US"].ToString();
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

		// Loads the language texts of the screens and messages (tblLanguageBasedControls) into the
		// program's hash table.
		public static void AddLanguageBasedControlList() {
			DataTable dt = new DataTable(Utility.EnumHashTableKeyConstants.GetLanguageBasedControlList.ToString());
			using (SqlDataAdapter da = new SqlDataAdapter("SELECT FormID, ControlType, ControlName, ENGL_US, Urdu_PK, Arabic_UAE FROM tblLanguageBasedControls", ConnectionString())) {
				da.Fill(dt);
			}
			Utility.gObjMyAppHashTable[Utility.EnumHashTableKeyConstants.GetLanguageBasedControlList.ToString()] = dt;
		}

		// The program's connection string: the DAL's SQLHelper.CON_STR (which the login screen
		// may have decrypted), else the config file's CON_STR.
		private static string ConnectionString() {
			Type t = Type.GetType("DAL.SQLHelper, DAL");
			if (t != null) {
				FieldInfo f = t.GetField("CON_STR", BindingFlags.Public | BindingFlags.Static);
				if (f != null && f.GetValue(null) != null) return (string)f.GetValue(null);
			}
			ConnectionStringSettings cs = ConfigurationManager.ConnectionStrings["CON_STR"];
			return cs == null ? ConfigurationManager.AppSettings["CON_STR"] : cs.ConnectionString;
		}

		// The wait indicator shown while a screen works: a small window with the text and a
		// running bar over the screen (or the screen centre), and the wait cursor.
		private static frmProgressBar_Dynamic mobjWaitForm;

		public static void ShowProgressBar(string strText, Form objForm) {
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

		public static void EndProgressBar(Form objForm) {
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
