using System;
namespace Utility {
	// Enums of the Utility module that the files use and Utility.cs does not hold. Their values
	// follow the numbers the database and the DAL use (see each).
	public partial class Utility {
		// tblSecurityGroup.group_type: 1 sees every shop, 2 the shops given to its group,
		// 3 only the user's own shop. The files name these under several names.
		public enum EnumGroupType {
			Admin = 1,
			Administrator = 1,
			AdministratorGroupUser = 1,
			administrators = 1,
			SuperGroup = 1,
			System_Admin = 1,
			Head_Office = 1,
			HeadOffice = 1,
			HOUser = 1,
			CorporateUser = 1,
			Corp_User = 1,
			Primary = 1,
			WareHouse = 1,
			SalesAdministrator = 1,
			Regional_Office = 2,
			Region_User = 2,
			Business_Admin = 2,
			Manager = 2,
			Sale = 2,
			Secondry = 2,
			PriceLevel = 2,
			Shop = 3,
			ShopUser = 3,
			Shop_User = 3,
			Outlet_User = 3,
			User = 3,
			VendorUser = 3,
			AdminGroupType,
			ShopUsersType,
			NormalGroupType
		}

		// The same group types under the names the receivable and payable report uses: super
		// administrators (group type 1) and administrators (2) see every shop, managers (3, shop users)
		// their own.
		public enum enmGroupType {
			Administrator = 2,
			SuperAdministrator = 1,
			Manager = 3
		}

		// The same group types as EnumGroupType, under the names some screens use.
		public enum GroupType {
			All = 1,
			SYSTEM = 1,
			Group = 2,
			HeadOfficeInvoiceAuthority = 2,
			ShopUser = 3
		}

		// The same group types under the names other screens use; FieldAuditor is no group
		// type of tblSecurityGroup, so no user is one.
		public enum UserGroupType {
			Admin = 1,
			GrpAdmin = 2,
			Shop = 3,
			FieldAuditor = 4
		}

		public enum EnumUserGroupType {
			HOAdminGroup = 1,
			HOUserGroup = 2,
			Shop = 3
		}

		public enum Enum_UserGroupType {
			SystemUser = 1,
			Admin = 2,
			Shop = 3
		}

		// The same group types under the names the stock transfer screens use: Admin sees every
		// shop, PowerAdmin the shops given to its group, OtherGroups only the user's own shop.
		public enum GroupTypes {
			Admin = 1,
			PowerAdmin = 2,
			OtherGroups = 3
		}

		public enum EnumUserGroupBehavior {
			Administrator = 1,
			OrcanationOwner = 2,
			OrganizationInventoryOfficer = 3
		}

		// The style sheet names ApplyStyleSheet is given: help screens pass 40.
		public enum EnumStaticForms {
			HelpForm = 40
		}

		public enum EnumControlsForStyleSheet {
			Form
		}

		// The names the stock transfer screens give ApplyStyleSheet for a project screen.
		public static class StyleSheetConstants {
			public const string ProjectForms = "ProjectForms";
			public const string Form = "Form";
		}

		// The group type as the stock transfer screens pass it (see STROneToManyDAL).
		public enum UserTypeEnum {
			Admin = 1,
			Supplier = 2,
			Service = 3
		}

		// tblPaymentType ids: 1 cash, 2 credit card, 3 bank cheque.
		public enum PaymentType {
			Cash = 1,
			CreditCard = 2,
			BankChecque = 3
		}

		// CustomerANDVendorAccounts.Action: 1 save, 2 update, 3 delete.
		public enum DatabaseAction {
			Save = 1,
			Update = 2,
			Delete = 3
		}

		public enum DataAction {
			Add = 1,
			Update = 2,
			Delete = 3
		}

		public enum EnumAction {
			Save = 1,
			Edit = 2,
			Delete = 3
		}

		// CustomerANDVendorAccounts.TransactionMode: 1 cash, 2 bank/accrual.
		public enum EnumModeOfPayment {
			Cash = 1,
			Bank = 2
		}

		public enum TransactionMode {
			Cash = 1,
			Accural = 2
		}

		// tblShopMessages.message_status: 0 unread, 1 read; All asks for both.
		public enum EnumShopMessageStatus {
			UnRead = 0,
			Read = 1,
			All = 2
		}

		// Settings of tblRCMSConfiguration read through HashtableConfigurationFieldsInt.
		public enum EnumSystemConfigurationFieldsInt {
			CardFeeLevel
		}

		// The configuration name (tblRCMSConfiguration.config_name) of a setting.
		public static string HashtableConfigurationFieldsInt(EnumSystemConfigurationFieldsInt Field) {
			return Enum.GetName(typeof(EnumSystemConfigurationFieldsInt), Field);
		}
	}
}
