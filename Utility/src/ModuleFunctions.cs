using Microsoft.VisualBasic.CompilerServices;
namespace Utility {
	// The module some screens name for the signed-in user (Utility.ModuleFunctions.gObjUserInfo):
	// the same user as ModUtlVariables.gObjUserInfo.
	[StandardModule]
	public sealed class ModuleFunctions {
		public static object gObjUserInfo {
			get { return ModUtlVariables.gObjUserInfo; }
			set { ModUtlVariables.gObjUserInfo = value; }
		}
	}
}
