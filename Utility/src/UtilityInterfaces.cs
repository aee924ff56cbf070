namespace Utility {
	// Interfaces the screens implement, held by the Utility module so that the files reach them
	// as IGeneral, Utility.IGeneral and Utility.Utility.IGeneral.
	public partial class Utility {
		// What every data entry screen does: fill its lists and grid, check, save, update and
		// delete its model, and set its buttons, grid and security for a data mode.
		public interface IGeneral {
			void FillCombos(string Condition = "");
			bool IsValidate(EnumDataMode DataMode = EnumDataMode.View, string Condition = "");
			void GetAllRecords(string Condition = "");
			bool Save(string Condition = "");
			void ReSetControls(string Condition = "");
			void FillModel(string Condition = "");
			bool Update(string Condition = "");
			void ApplySecurity(EnumDataMode DataMode, string Condition = "");
			void ApplyGridSettings(string Condition = "");
			bool Delete(string Condition = "");
			void SetNavigationButtons(EnumDataMode DataMode, string Condition = "");
			void SetButtonImages();
			void SetConfigurationBaseSetting();
		}

		// What every report screen does: hand its criteria text and its parameters to the report.
		public interface IReportsInterface {
			string FunAddReportCriteria();
			void FunAddReportPramaters();
		}

		// The data entry members under the name one screen uses.
		public interface ICommon {
			void FillCombos(string Condition = "");
			bool IsValidate(EnumDataMode DataMode = EnumDataMode.READ, string Condition = "");
			void GetAllRecords(string Condition = "");
			bool Save(string Condition = "");
			void ReSetControls(string Condition = "");
			void FillModel(string Condition = "");
			bool Update(string Condition = "");
			void ApplySecurity(EnumDataMode DataMode, string Condition = "");
			void ApplyGridSettings(string Condition = "");
			bool Delete(string Condition = "");
			void SetNavigationButtons(EnumDataMode DataMode, string Condition = "");
			void SetButtonImages();
		}
	}
}
