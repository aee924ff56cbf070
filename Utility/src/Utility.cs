/*
 * Holds process-wide state and helpers that the application's screens share. This includes static
 * settings, a Hashtable cache of lookup DataTables keyed by enum member names, and enums for
 * actions, data modes, forms, transactions and payments. The helpers filter tables, read
 * configuration values, send mail, open progress windows and collapse spaces.
 * GetSystemConfigurationValue and IsNonReplicatedShop need their DataTables already stored in
 * gObjMyAppHashTable under the name of an EnumHashTableKeyConstants member. There are four string
 * ciphers: ALP, which carries its random key inside its output; Clipper, a four-round chunk cipher
 * whose seed table InitCrypt must prepare first; CSP, which calls the Windows CryptoAPI between
 * EncryptionCSPConnect and EncryptionCSPDisconnect; and SymmetricEncryption, which wraps an
 * external encryption library. The ALP and CSP methods swallow errors and return null, while
 * Clipper and SymmetricEncryption let errors out.
 */
using EncryptionClassLibrary;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections;
using System.Data;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Net.Mail;
using System.Runtime.InteropServices;
using System.Windows.Forms;
namespace Utility {
	[StandardModule]
	public partial class Utility {
		/// <summary>
		/// Each static field holds one value shared by every screen and helper in the process, so a
		/// change made by one caller is seen by all the others.
		/// </summary>
		public static string gstrSystemLanguage;
		public static string gstrInputLanguage;
		public static bool gblnISPublisher;
		public static bool gblnIsReplicatedShop;
		public static bool gblnIsReplicationDone;
		public static DataTable gReportDataTable;
		public static int gintFirstWareHouseShopID = 0;
		/// <summary>
		/// Typed object rather than string, so a caller must convert it before using it as a
		/// format. The insertion format starts as year-month-day, while the display format has no
		/// initial value and stays null until assigned.
		/// </summary>
		public static object gstrDisplayDateFormat;
		public static object gstrInsertionDateFormat = "yyyy-MM-dd";
		// Save, Update and Delete are the actions. The other names the screens and the DAL use
		// share the value of the action they stand for: a new sale or hold (AddNew, NewAction, Add,
		// Ins = Save), a saved one changed (eUpdate, Edit, Upd = Update) or removed (eDelete, and
		// Refresh, which drops a hold, = Delete). Added, Updated and Deleted, which nothing uses,
		// keep values of their own.
		public enum EnumActions {
			Save = 1,
			Update = 2,
			Delete = 3,
			eUpdate = Update,
			eDelete = Delete,
			Edit = Update,
			AddNew = Save,
			Refresh = Delete,
			NewAction = Save,
			/// <summary>
			/// Added starts a new implicit run, so Updated is 5 and Deleted is 6. Several names
			/// share 1, 2 and 3, so Enum.ToString on those values may return any of the sharing
			/// names. A switch also cannot list two names of the same value as separate cases.
			/// </summary>
			Added = 4,
			Updated,
			Deleted,
			Add = Save,
			Ins = Save,
			Upd = Update
		}

		/// <summary>
		/// Keys for gObjMyAppHashTable. Callers turn a member into its name with Enum.GetName and
		/// use that string as the Hashtable key, so GetShopList yields the key "GetShopList".
		/// Renaming a member therefore changes the key, and a table stored under the old name is no
		/// longer found. Reordering only changes the numeric values, which run from 0 in declared
		/// order.
		/// </summary>
		public enum EnumHashTableKeyConstants {
			GetUserFormList,
			GetLineItemList,
			GetSizeList,
			GetCombinationList,
			GetCategoryList,
			GetSubCategoryList,
			GetProductGroupList,
			GetProductVariable1List,
			GetProductVariable2List,
			GetProductVariable3List,
			GetProductVariable4List,
			GetProductVariable5List,
			GetCityList,
			GetTouchScreenList,
			GetTouchProducts,
			GetAreaList,
			GetCreditCardList,
			GetEmployeeTypeList,
			GetSupplierList,
			GetCalendarSeasonList,
			GetAccountHeadList,
			GetCustomerTypeList,
			GetUnitList,
			GetShopList,
			GetShopEmployeeList,
			GetShopCreditCardList,
			GetShopPriorityList,
			GetShopTypeList,
			GetShopGroupList,
			GetShopEmployeeTypeList,
			GetCustomerGroupList,
			GetSystemConfigurationList,
			GetGLAccountList,
			GetGLThirdLevelAccountList,
			GetPaymentTypeList,
			GetLanguageBasedControlList,
			GetPOStatusList,
			GetDiscountTypeList,
			GetDiscountChargeToList,
			GetDiscountSharingList,
			GetSecurityGroupTypeList,
			GetSecurityGroupList,
			GetProductList,
			GetSKUList,
			GetSKUShopWiseList,
			GetProductAttributeList,
			GetProductBasedAttributeList,
			GetProductPurchaseTypeList,
			GetProductAcquireTypeList,
			GetProductManufecturedByList,
			GetInventoryLevelTemplateList,
			GetCustomerList,
			GetMemberShipGroupList,
			GetDeginList,
			GetCostTypeList,
			GetUserShopList,
			GetGenderList,
			GetComputerList,
			GetStrPrintOptionList,
			GetProductHelpScreenList,
			GetEntrySequenceList,
			GetShopAccountTypeList,
			GetProductCodeDataTypeList,
			GetMushroomCommonList,
			GetGLLocationList,
			GetDiscTypeList,
			GetChargeToList,
			SetReportParametersList,
			SetReportCriteria,
			ReportViewOption,
			GetUserList,
			GetSupplierPaymentTypeList,
			GetToolBarCustomizationList,
			GetOrderStatus,
			GetTemplate,
			GetCupPieceDiscountList,
			GetRetailPriceMethodologyList,
			AddProdPriceActions,
			GetScanningModesList,
			GetCustomerListWithSecurityCode,
			GetCustomerListForH02,
			GetMultipleLineItemDisCounts,
			GetReplicatedTablesList,
			CategoriesKey,
			AccountHead,
			AcquireType,
			Area,
			Categories,
			tblDefProducts,
			ProductCodeDataTypeList,
			ScanningMode,
			CostTypesList,
			POStatusList,
			DiscountTypeList,
			DiscountChargeTo,
			AddOrderStatusList,
			DiscountSharingList,
			SecurityGroupTypeList,
			GenderList,
			ComputerList,
			StrPrintOptionsList,
			ProductHelpScreenList,
			EntrySequenceList,
			ShopAccountTypeList,
			MushroomCommonlist,
			MemberShipGroupsList,
			GLLocationsList,
			PaymentTypeList,
			AddChargeToList,
			ProdPriceActionList,
			SupplierPaymentType,
			DesignList,
			tblDefCalendarSeasons,
			ModelHashTable,
			DTProductItems,
			DispalyAllCombinitions,
			CreditCards,
			List,
			Customer,
			MemberInfoHelpForH02,
			MemberInfoHelpWithSecurityCode,
			DV_CUSTOMER_GROUP,
			CustomerPayments,
			tblReceiptCustomer,
			HASH_SYS_GET_ALL_MEMBER_TYPE,
			HASH_SYS_GET_ALL_MEMBER_TYPE_LINE_ITEM_DISCOUNT,
			ProductPricing,
			AttributesBasedProduct,
			SystemConfiguration,
			Order,
			GatePassType,
			tblDefEmployeeType,
			tblGlCOAMainSubSubDetail,
			tblGlCOAMainSubSub,
			tblDefSuppliers,
			tblPO,
			AccountHeadsTable,
			LocalCentralShopLevelInventory_DtID,
			ProductItem,
			EnumAccountType,
			CannedSummary,
			DataTable,
			Data,
			ProductManufacturer,
			PrintInvoice,
			PrintVariables,
			HT_ReportParameters,
			SKUDetailTable,
			CutPieceDiscount,
			PaymentType,
			SizeDT,
			Product,
			ProductHelpList,
			EnumProductItem,
			ProductLevelsData,
			ProductGroups,
			ProductItems,
			ProductVariable1DALGetAll,
			ProductVariable2DALGetAll,
			ProductVariable3_ID,
			ProductVariable4_ID,
			ProductVariable5,
			tblLookups,
			tblSupplierInvoice,
			PurchaseType,
			GridList,
			GridMasterView,
			Result,
			KEY_DeliveryMedia,
			SALES_INVOICE,
			ReportParamHashTable,
			ReportOptionHashTable,
			ProductID,
			CutPieceDistAmt,
			EnumAreas,
			SecurityControlRights,
			SecurityUserShops,
			GridData,
			SHOP_OPENING_BALANCE,
			tbldefAccountTransactions,
			StockTrans,
			ShopCreditCard,
			AccountSchemes,
			DataTableName,
			TB_SALES_ORDER,
			HRMS,
			FrmSize,
			FrmDefect,
			KCompanyGetAllParams,
			tblRCMSConfiguration,
			htTemplate,
			tblDefSizes,
			htUnit,
			ReportViewCriteria,
			CrystalReportParam,
			ReportParameters,
			DataDictionary,
			ReportPath,
			CREDITCARDCLEANHASHTABLE,
			STATUSFORALTERATIONHASHTABLE,
			DLLFORMLANGUAGE,
			MyAppTable_ControlDescription,
			ShopList,
			HKReportSummaryCommon,
			rptPrmtrHashTable,
			ReportContents,
			ReportParameterFields,
			frmClockWiseSales,
			RptRecordNotFoundCriteria,
			AttributeCollection,
			_HighPriorityCategoryForAllWithCheck,
			_HighPriorityProductGroupsForAllWithoutZero,
			_HighPriorityAgeGroupsForAll,
			_HighPriorityPackagingCodesForAll,
			_HighPriorityProductLifeTypeForAll,
			_HighPriorityProductGenderForAll,
			_HighPriorityValueAddedByForAll,
			_HighPrioritySupplierForAll,
			_HighPriorityCalendarSeasonForAll,
			_HighPriorityPurchaseTypeForAll,
			_HighPriorityAcquireTypeForAll,
			_HighPriorityManufacturedByForAll,
			_LowPriorityAllDesign,
			_HighPrioritySubCategoryForAllWithCheck,
			mDtAllProducts,
			ProjectProductLineItems,
			MembershipType,
			eShops,
			ActionID,
			SlabActions,
			MessagesMaster,
			Filter_LineItems,
			Report_Pramaters,
			SpecialReportPram1Key,
			CBOProductItem,
			CBOCustomer,
			MainLanguage,
			MasterCustomers,
			gHashDataDictionary,
			CUSTOMER_TYPE,
			EnumCITY,
			Gender,
			MembershipFee,
			CREDIT_CARD,
			MemberShip_Group,
			AreaInfo,
			ShopInfo,
			ChartOfAccounts,
			CITIES_LIST,
			AREAS_LIST,
			ReportParams,
			ControlLanguageText,
			CrystalReportCriteria,
			LineItemList,
			DTCustomerTypes,
			DTActions,
			ShopInfo_HasTable,
			CustomerType_HashTable,
			ApplicationInfo_HasTable,
			DDorderingOrder,
			LineItem_DataSource,
			ProductCode_DataSource,
			frmPreviewList,
			frmPrintList,
			ProductGenderList,
			ProductValueAdditionByList,
			ProductLifeTypeList,
			MappedLineItemAndCategoryList,
			SubCategoryList,
			MappedLineItemAndProductGroupList,
			MappedLineItemAndAgeGroupList,
			MappedLineItemAndPackagingCodeList,
			CalendarSeasonList,
			Sizes,
			Combinations,
			SubCategory,
			Category,
			LineItems,
			CalendarSeason,
			ProductGender,
			ValueAddition,
			ProductGroup,
			LifeType,
			Supplier,
			Manufacturer,
			UnitsDozen,
			PackagingType,
			AgeGroup,
			ProductNames,
			ProductSizes,
			ProductCombinations,
			City,
			Priority,
			GroupName,
			ShopType,
			EmployeeType,
			Actions,
			Shop,
			ChargeTo,
			DiscountType,
			RetDiscTypeCBO,
			DictionaryControls,
			ProductList,
			ReportSubHashtable,
			Areas,
			Cities,
			ShopEmployee,
			FormControlCaption,
			kReportFileName,
			kPrintPageRange,
			lstSupplier,
			AllSuppliers,
			DataDictionaryFilteredTable,
			IN_REPORT,
			IN_PRINTSETUP,
			ItemsTable,
			ProductType,
			FrameControlList,
			DataTabelMasterProduct,
			DataTableMasterLineItems,
			DataTableMasterSize,
			DataTableMasterCombination,
			hst_ShopSetting,
			hst_CityAreaDetail,
			hst_Shop,
			hst_CustomerType,
			hst_CityArea,
			hst_Gender,
			hst_CustomerGroup,
			ReportParam,
			DBHashTable,
			ShopNameTable_HashTable,
			productSTRHelpTable_HashTable,
			LineItemTable_HashTable,
			usertable_HashTable,
			ReportDefAndPara,
			CityInfo,
			CrystalReport,
			ControlList,
			CriteriaList,
			HashTableParameter,
			ReportView,
			AllMasters,
			User_Shop,
			ReportCriteria,
			ReportHashTable,
			ProductLookUpTable,
			gFormName,
			HashPriceSetup,
			hshLineItems,
			hshShops,
			hshReportParam,
			hshReportOptions,
			Category_HashTable,
			CalenderSeason_HashTable,
			ProductGroup_HashTable,
			ProductVariable1_HashTable,
			ProductVariable2_HashTable,
			ProductVariable3_HashTable,
			ProductVariable4_HashTable,
			ProductVariable5_HashTable,
			SubCategory_HashTable,
			CostCenter_HashTable,
			Size,
			Combinition,
			gDtLineItem,
			HTK_DEF_PROD_ACTIONS,
			gEnumLineItems,
			eDataDictionaryConstant,
			PurchaseOrderReportKey,
			SuppliersKey,
			ProductPrice,
			ReportDataConst,
			BarCodeMarginsConst,
			dtDictionary,
			ReportValues,
			PrintOptions,
			ProctSizeSetReturn,
			Suppliers,
			PendingInvoiceLineItems,
			ReportRpt_TelecallerActivity,
			LineItemData,
			Shops,
			ReportHashTableKey,
			lstLineItems,
			lstFromShop,
			LineItem,
			ShopNameSTR,
			AppControl,
			DiscountProfileDetails,
			LanguageTranslations,
			gDTCustomers,
			HashTableReportViewOption,
			AllCreditCard,
			BasicSettingForms,
			EmpNames,
			CustomerDiscountValue,
			PublisherInfo,
			DtShopAccounts,
			ReportTemplate_btnGenerateReport_Click,
			ReportTitleValue,
			Key_ReportAdditionalCriteria,
			GetPOSCashFlowSummaryReport,
			allCitiesList,
			allShopGroupsList,
			allShopTypesList,
			All,
			ShopStockAudit,
			htLineItems,
			htSizes,
			htCombinitions,
			SupplierComboData,
			PaymentModeComboData,
			UserRightsComboData,
			HashTableRetailPriceMethodologyID,
			HashTableSupplierValues,
			HashTableValuesForScanningMode,
			HashTableStrPrintOptions,
			HashTableProductHelpScreenValues,
			HashTableEntrySequence,
			HashTableShopAccountTypeValues,
			HashTableProductCodedataTypeValues,
			ProductProgramStock,
			Locations,
			SecurityUserGroups,
			HashUnit,
			HashCalendarSeason,
			HashSupplier,
			HashProductVariable5,
			HashProductVariable4,
			HashAcquireType,
			HashManufacturer,
			HashPurchaseType,
			HashProductVariable3,
			HashLineItem,
			HashLineItemWise,
			HashProductGroupWiseLineitem,
			HashProductVariable2WiseLineitem,
			HashProductVariable1WiseLineitem,
			HashSubCategory,
			ReportPapameterHashTable,
			DictionaryHashTable,
			FromGroups,
			_tblDefLineItems,
			gRParam,
			PrintParameters,
			frmReportsHashKey,
			SizeTable,
			CustomerWiseSalesBasic,
			LineItemsTable,
			Report,
			EMPLOYEE_INFO,
			DefShopList,
			ReportsCollection,
			_reportsHashTable,
			SupplierList,
			CustomerTable,
			CustomerTable_Senatary,
			CustomerTablebyShopID,
			tblProductTemplate,
			tblAllProducts,
			tblAllSKU,
			gCategoryListHashKey,
			gProductGroupListHashKey,
			gAgeGroupListHashKey,
			gProductsListHashKey,
			gGenderListHashKey
		}

		//Forms Id(s) from Master(s)  - projectDb
		public enum EnumProjectForms {
			/// <summary>
			/// Every member carries an explicit value, running from 0 to 189 with ForAllForms apart
			/// at 9999, so a new form needs a number no member already holds. Names such as None,
			/// Null, NA, Undefined and NotDefined are separate values here, not aliases, so a
			/// comparison with one of them never matches another.
			/// </summary>
			frmLogin = 0,
			MDIMain = 1,
			frmDefProduct = 2,
			frmDefShops = 3,
			frmDefCities = 4,
			frmDefCityAreas = 5,
			frmDefCategory = 6,
			frmDefCreditCards = 7,
			frmDefAgeGroups = 8,
			frmDefPackagingCodes = 9,
			frmDefLineItems = 10,
			frmDefUnits = 11,
			frmDefSubCategory = 12,
			frmSetItemAvgCost = 13,
			frmChangeProductNo_Range = 14,
			frmSetProductStatus = 15,
			frmInventorySnapshot = 16,
			frmMonthlyShopSalesReport = 17,
			frmWeeklyShopSalesReport = 18,
			frmShopInventoryExceeding = 19,
			frmInventoryLevelTemplate = 20,
			frmProductInventoryLevelAndBlock = 21,
			frmPoIntransit = 22,
			frmGrdRptPoBalanc = 23,
			frmRptGRNReport = 24,
			frmRptGRNDateWiseReport = 25,
			frmRptInTransitStock = 26,
			frmShopAutding = 27,
			frmCrptProductAudit = 28,
			frmGrdRptBinCard = 29,
			frmTimeWiseShopSalesReport = 30,
			frmCrptMemberClubList = 31,
			frmMemberReport = 32,
			frmAtsDailyWiseReconciliation = 33,
			frmEmail = 34,
			frmDefMembershipTypes = 35,
			frmDefSizes = 36,
			frmDefCombinition = 37,
			frmSalesAndReturns = 38,
			frmToolbarCustomization = 39,
			frmAttributeSelectionHelp = 40,
			frmDefEmployeeType = 41,
			frmDefProductLifeType = 42,
			frmDefProductGroups = 43,
			frmDefCalendarSeasons = 44,
			frmDefProductGender = 45,
			frmDefCombinitions = 46,
			frmDefProductValueAdditionBy = 47,
			frmDefSuppliers = 48,
			frmProductsBlocked = 49,
			frmShopAccountingTransaction = 50,
			frmShopAccountClosing = 51,
			frmPhysicalAudit = 52,
			frmPhysicalAuditSearch = 53,
			frmPhysicalReversal = 54,
			frmPhysicalAuditSession = 55,
			frmDaySummaryReport = 56,
			frmPasswordChang = 57,
			frmSearchProduct = 58,
			frmDefProductCostPrice = 59,
			frmDefShopPriorityTemplate = 60,
			frmATSDailySalesReport = 61,
			frmDailySalesReport = 62,
			frmSalesTrendAnalysis = 63,
			frmProductLabelsNew = 64,
			frmRptProductPriceNotDefined = 65,
			frmDBBackup = 66,
			frmCutPieceDiscount = 67,
			frmPurchaseOrderNew = 68,
			frmSuppPurchaseReturn = 69,
			frmCustomerReceipt = 70,
			frmMemberClosing = 71,
			frmCustomerPayment = 72,
			frmSystemConfig = 73,
			frmGroup = 74,
			frmUser = 75,
			frmMembershipInfo = 76,
			frmFormManagement = 77,
			frmGroupShopsRight = 78,
			frmSalesReportNew = 79,
			frmMembershipCardPrinting = 80,
			frmSuppPurchaseAndReturn = 81,
			frmMemberAddressBlockage = 82,
			frmSalesReportWiseSalePerson = 83,
			frmDefMembershipCard = 84,
			frmCategoryShopSalesReport = 85,
			frmDayWiseSalesReport = 86,
			frmDiscounts = 87,
			frmShopsSalesPostionReport = 88,
			frmShopWiseSales = 89,
			frmSalesAnalysisReport = 90,
			frmProductAvgCostListing = 91,
			frmProductSpecificationReport = 92,
			frmShopClosingBalanceReport = 93,
			frmProductPriceChange = 94,
			frmRptSalesAndStock = 95,
			frmRptPriceList = 96,
			frmLedger = 97,
			frmSupplierLedger = 98,
			frmRptIncomeStatement = 99,
			frmRptBusinessWorth = 100,
			frmCrptReceivablePayable = 101,
			frmCrptMembershipJoining = 102,
			frmMemberSalesReport = 103,
			frmReplication = 104,
			frmCrptPurchaseAndReturnReport = 105,
			frmShopDayWiseMovement = 106,
			frmLog = 107,
			frmProductAvgCost = 108,
			frmRptAgeingReceivable = 109,
			frmRptAgeingPayable = 110,
			frmDailySalesPostionReport = 111,
			frmShopsCCBanksReport = 112,
			frmBDDateWiseReport = 113,
			frmShopMessages = 114,
			frmERF = 115,
			frmAtsMergArticleMovementNew = 116,
			frmCrptPosCashFlow = 117,
			frmCrptShopDailyReport = 118,
			frmShopExpenseReport = 119,
			frmShopWastages = 120,
			frmStrReportNew = 121,
			frmPurchaseOrderSpreadSheet = 122,
			frmStrMasterOneToOne = 123,
			frmSuppPayments = 124,
			frmSuppAccountClosing = 125,
			frmSTRMaster1 = 126,
			frmSTRManyToOne = 127,
			frmStrByInventoryLevel = 128,
			frmAtsFranchiseSalesReport = 129,
			frmSuppPurchaseSpreadSheet = 130,
			frmAtsFranchiseDayWiseSalesReport = 131,
			frmShopIntertransferReport = 132,
			frmSTRMasterView = 133,
			frmDefAccountHeads = 134,
			frmAcccountsJnLDisplay = 135,
			frmShopInventory = 136,
			frmShopInventoryAudit = 137,
			frmShopInventorySpeadSheet = 138,
			frmShopProductStockViewer = 139,
			frmAtsDailyWiseReconcilation = 140,
			frmCutSizeReport = 141,
			frmAlteration = 142,
			frmWareHouseStcokTransferReport = 143,
			frmProductRetailPriceChange = 144,
			frmProductAssemblyCreationDismantling = 145,
			frmLogShipping = 146,
			NSP = 147,
			ORDERALTERATION = 148,
			frmCustomerAlteration = 149,
			_none = 150,
			NotDefined = 151,
			frmClockWiseSales = 152,
			Null = 153,
			Transaction = 154,
			Unknown = 155,
			Margins = 156,
			frmCustomerInfo = 157,
			All = 158,
			frmMember = 159,
			FrmConfigurationWizard = 160,
			DayPlayerReport = 161,
			None = 162,
			Discount = 163,
			RatedID = 164,
			PreserveNone = 165,
			CBOFloat = 166,
			_9999 = 167,
			Sales_ViewAdjusments = 168,
			_ALL = 169,
			PhysicalAudit = 170,
			PhysicalAIduitSearch = 171,
			PhysicalAuditSession = 172,
			None01 = 173,
			frmSearchedProducts = 174,
			NA = 175,
			ProductAttribeSelection = 176,
			Configuration = 177,
			All_Forms = 178,
			_ShopSearch = 179,
			ProductSearch = 180,
			NODEFINED = 181,
			frmPatIllnessQnsHistoryReport = 182,
			_Items_Maintenance = 183,
			Undefined = 184,
			ProductsInformation = 185,
			NoConfigration = 186,
			All___ = 187,
			NO_SELECTION = 188,
			FORM_UNDEFINED = 189,
			ForAllForms = 9999
		}

		public enum EnumTransactionType {
			CustReceipt = 1,
			CustPayment = 2,
			Purchase = 3,
			Payment = 4,
			Return = 5,
			Production = 6,
			Receipts = 7,
			ConsigPayment = 8,
			ConsigReceipts = 9,
			/// <summary>
			/// From here the values are implicit and continue from ConsigReceipts: SUPPLIER_PAYMENT
			/// is 10, CustomerPayment 14, GRN 29 and SuppPayment 44. Inserting a member inside this
			/// run shifts the number of every later name. Look-alike names such as Purchase and
			/// TradeSupplierPurchase, GRN and GoodsReceiveNote, or Receipts and Receipt are all
			/// distinct values.
			/// </summary>
			SUPPLIER_PAYMENT,
			ConsignmentVendorReturn,
			ConsignmentVendorPurchase,
			BankCheque,
			CustomerPayment,
			CustomerReceipt,
			Customer,
			SupplierInvoice,
			GoodReceivedNote,
			Payable,
			Credit,
			Debit,
			Sale,
			TradeSupplierPurchase,
			PurchaseReturn,
			DR,
			CR,
			VendorPayment,
			VendorReturn,
			GRN,
			PruchaseReturn,
			Assembly,
			Stock,
			Receipt,
			Issue,
			GoodReceiveNote,
			GoodReceivedInvoice,
			Invoice,
			INWARD,
			GRN_ADD_MATRIX,
			AssemblyTransaction,
			GoodsReceiveNote,
			ProductReturn,
			PurchaseReturns,
			SuppPayment
		}

		// A customer's membership fee is paid in cash (cashPayment) or by card (CreditPayment);
		// CASH and CREDIT_CARD, the names the customer screens use, share their values.
		public enum EnumPaymentMode {
			cashPayment = 1,
			CreditPayment = 2,
			CASH = cashPayment,
			CREDIT_CARD = CreditPayment
		}

		public enum EnumLanguagConstants {
			ENGL_US = 1,
			URDU_PK = 2,
			ARABIC_UAE = 3,
			/// <summary>
			/// eng and English get 4 and 5, not the value of ENGL_US, so neither compares equal to
			/// ENGL_US.
			/// </summary>
			eng,
			English
		}

		// How a sale is paid: Cash, CreditCard, Credit (owed by the customer) or Mixed (cash and
		// card). CashCredit, the sale screen's mixed sale, and CashAndCC, the upload's, share Mixed's
		// value. Cash_Sale, CashSales and CreditSales are not made aliases of Cash and Credit: an
		// alias changes the name Cash.ToString and Credit.ToString give, which are compared with
		// stored payment_mode text, so their callers name Cash and Credit. The others keep values
		// of their own.
		public enum EnumSaleTransactionType {
			Cash = 1,
			CreditCard = 2,
			Credit = 3,
			Mixed = 4,
			CreditSale,
			CashSale,
			CreditCardSale,
			MixSale,
			ReceiptWithInvoice,
			eCreditSales,
			eCash,
			eCreditCardSales,
			eReturn,
			CrediNote,
			Credit_Sale,
			Mix_SALE,
			BalanceSale,
			Cash_Sale,
			CashSales,
			CreditSales,
			CashAndCC = Mixed,
			/// <summary>
			/// An implicit member takes the previous value plus one, and the alias CashAndCC just
			/// before this is 4. Without its number, Regular would be 5 and equal CreditSale.
			/// SaleAdjustment is set to 28 for the same reason after CashCredit. CreditBank, CR, CS
			/// and Purchase are 23 to 26, and no member holds 21 or 27.
			/// </summary>
			Regular = 22,
			CreditBank,
			CR,
			CS,
			Purchase,
			CashCredit = Mixed,
			SaleAdjustment = 28
		}

		public enum EnumProductHelpCallOn {
			None,
			Reports,
			Forms
		}

		/// <summary>
		/// Implicit values from 0 in declared order: LineItemID is 0, ProductCode 6 and
		/// ProductSorting 23, so moving or inserting a member renumbers every member after it.
		/// </summary>
		public enum EnumProductHelp {
			LineItemID,
			ProductItemID,
			ProductID,
			SizeID,
			CombinationID,
			ProductCombinitionID,
			ProductCode,
			ProductName,
			LineItemName,
			Size,
			SizeName,
			Combination,
			CombinationName,
			Price,
			CostPrice,
			Stock,
			VAT,
			OtherCode,
			IsUserDefine,
			CustomerSKUCode,
			CostType,
			VatValue,
			VatType,
			ProductSorting
		}

		/// <summary>
		/// The first six members are 0 to 5, and NotApplicableProduct shares 4, so Enum.ToString on
		/// 4 may give either name.
		/// </summary>
		public enum EnumProductHelpFor {
			ProductList,
			SKUList,
			SKUShopWiseList,
			ProductsDropDown,
			ProductsDropDownWithRetailPrice,
			ProductsDropDownWithRetailPriceandStock,
			// The SKU list the block screen filters by product, size and colour: the product help
			// list builds no other list of items, so it is the items' list with their retail price.
			NotApplicableProduct = ProductsDropDownWithRetailPrice
		}

		public enum EnumProductTemplateHelp {
			TemplateID,
			LineItemID,
			TemplateCode,
			TemplateName,
			SortOrder
		}

		// New, Edit, Disabled and ReadOnly are the first modes. The screens call a mode by many names:
		// the names at the end share the value of the mode they stand for. The others are modes or
		// states of their own (View browses, Save and Delete act, Search looks up; BOF, EOF, Current,
		// MoveNext... are navigation positions; Load, Paging, Filter... are states of single screens).
		public enum EnumDataMode {
			New,
			Edit,
			Disabled,
			ReadOnly,
			View,
			Save,
			Other,
			EOF,
			Current,
			Load,
			MoveFirst,
			Show,
			Populate,
			Delete,
			W,
			Default,
			Cancel,
			Close,
			Assign,
			AddModeClear,
			BeforeAdd,
			NavigationMode,
			Class,
			Unspecified,
			MoveLast,
			Filter,
			Paging,
			Data,
			BOF,
			MoveNext,
			BeforeView,
			BalanceAct,
			Report,
			MIDDLE,
			MoreRecords,
			Start,
			Search,
			SearchView,
			NotBlank,
			FillModel,
			Navigate,
			First,
			List,
			PopulateMode,
			Refresh,
			Lock,
			V,
			R,
			Goto,
			No,
			DropDown,
			OpeningForm,
			AtStart,
			AtMiddle,
			FormLoad,
			SelectPrint,
			GetAllRecord,
			Others,
			Dataload,
			BrowseData,
			Undo,
			Loading,
			CurrentPosition,
			SaveError,
			GotData,
			Initialize,
			Selection,
			fill,
			NavigateMode,
			EditModeClear,
			AfterDelete,
			BeforeEdit,
			AfterSave,
			AfterUpdate,
			BeforeNew,
			ActiveTextChanges,
			TextChanges,
			Unchanged,
			GoAfterUpdate,
			Normal,
			SoM,
			between_SoM_and_EoM,
			EoM,
			Found,
			INIT,
			MODE_PRINT,
			RecordLoad,
			Navigation,
			/// <summary>
			/// Every distinct member takes the previous value plus one, so an alias placed among
			/// them would restart the count and make the next distinct member equal an earlier
			/// mode. As listed, New is 0, Edit 1, Disabled 2, ReadOnly 3, View 4, Save 5, Delete 13
			/// and Search 36. Two names of one value, such as Update and Edit or Undefined and
			/// Save, cannot both be case labels in one switch.
			/// </summary>
			NewRecord = New,
			Clear = New,
			NewNotSaved = New,
			AddNew = New,
			New1 = New,
			Add = New,
			AddNewRecord = New,
			NewWithPrevious = New,
			NewMode = New,
			New_ = New,
			MODE_NEW = New,
			Adding = New,
			Insert = New,
			IsNew = New,
			OnNewMode = New,
			ClearMode = New,
			NewRec = New,
			_New = New,
			AddMode = New,
			WorkMode = New,
			GotToAddMode = New,
			Insertion = New,
			NEW_Exp = New,
			New_Mode = New,
			New_Rec = New,
			Fetch = Edit,
			ModeEdit = Edit,
			Update = Edit,
			Editing = Edit,
			IsEdit = Edit,
			EditRec = Edit,
			EditDetail = Edit,
			Message = Edit,
			EditDelete = Edit,
			EditMode = Edit,
			Edited = Edit,
			Updated = Edit,
			GoToUpdateMode = Edit,
			Updation = Edit,
			UpdateDataMode = Edit,
			Blank = Disabled,
			None = Disabled,
			NA = Disabled,
			NoRecord = Disabled,
			NoData = Disabled,
			EmptyList = Disabled,
			Disable = Disabled,
			View_NoRecord = Disabled,
			Empty = Disabled,
			Norecords = Disabled,
			NOANYDATA = Disabled,
			ReadOnly1 = ReadOnly,
			ReadOnlyMode = ReadOnly,
			LostFocus = ReadOnly,
			Retrieve = View,
			Browese = View,
			Browsing = View,
			Browse = View,
			IsView = View,
			READ = View,
			BrowseMode = View,
			SummaryView = View,
			BrowseOnly = View,
			Display = View,
			ViewRecord = View,
			NoMode = View,
			ListView = View,
			NavigationDisable = View,
			Dataview = View,
			FillDetail = View,
			ViewMode = View,
			Undefined = Save,
			Master = Save,
			SAVED = Save,
			DeleteMode = Delete,
			ModeDelete = Delete,
			Deleting = Delete,
			Deleted = Delete,
			Find = Search,
			FindMode = Search,
			SearchMode = Search
		}

		/// <summary>
		/// The cache the lookup helpers read. Its keys are EnumHashTableKeyConstants member names
		/// as strings, and the entries read here are DataTables. The Hashtable indexer gives null
		/// for a key never stored, so those tables must be loaded before
		/// GetSystemConfigurationValue or IsNonReplicatedShop runs.
		/// </summary>
		public static Hashtable gObjMyAppHashTable = new Hashtable();
		/// <summary>
		/// Mail settings that SendMail reads on every call. The server name must be longer than two
		/// characters, the Pop user name and password are the credentials given to the SMTP client,
		/// and PopSSL turns on its SSL.
		/// </summary>
		public static string SmtpServer = "mail.vendor.example";
		public static string MailSender = "sender@vendor.example";
		public static string PopUserName = "sender@vendor.example";
		public static string PopPassword = string.Empty;
		public static bool PopSSL = false;
		public static bool IsTrialVersion = false;
		public static bool IsGLTrialVersion = false;

		public static int gObjComputerID = 0;

		public static string strPOSLineItemIDs = "";
		public static int gintQtyRound = 2;
		public static int gintAmountRound = 2;

		public static string gstrMsgDuplicateName = "Name Already Exists";
		public static string gstrMsgDuplicateCode = "Code Already Exists";
		public static string gstrMsgDuplicateValue = "Value Already Exists";
		public static string gstrMsgDependentRecordExist = "Dependent Record Exists, therefore the record can not be deleted.";
		public static string gstrMsgDefaultType = "Only one Customer Type can be default";
		// Shown by the shop accounting transaction screen when no charge-to account is chosen.
		public static string gMsgAccountValidation = "Please check: Account.";
		// Shown by the product screen when no line item is chosen.
		public static string gMsgLineItemReqValidation = "Please check: Line item required.";
		// Fonts of the translated captions (labels) and of the entry controls (inputs) on the discount screen.
		public static Font gobjDefaultFontSettingForLables = new Font("Microsoft Sans Serif", 8.25F);
		public static Font gobjDefaultFontSettingForInput = new Font("Microsoft Sans Serif", 8.25F);
		public static string gstrDuplicateUserID;

		/// <summary>
		/// Settings for the CryptoAPI calls below, named as in its headers; each long is cast to
		/// int when passed. SERVICE_PROVIDER and PROV_RSA_FULL pick the provider that
		/// EncryptionCSPConnect opens. PP_NAME and PP_CONTAINER are the two properties
		/// GetCSPDetails reads, and CRYPT_NEWKEYSET asks for a new key container.
		/// </summary>
		private const string SERVICE_PROVIDER = "Microsoft Base Cryptographic Provider v1.0";
		private const long PROV_RSA_FULL = 1;
		private const long PP_NAME = 4;
		private const long PP_CONTAINER = 6;
		private const long CRYPT_NEWKEYSET = 8;
		private const long ALG_CLASS_DATA_ENCRYPT = 24576;
		private const long ALG_CLASS_HASH = 32768;
		private const long ALG_TYPE_ANY = 0;
		private const long ALG_TYPE_STREAM = 2048;
		private const long ALG_SID_RC4 = 1;
		private const long ALG_SID_MD5 = 3;
		/// <summary>
		/// Algorithm ids are built from class, type and sub-id: CALG_MD5 = 32768 + 0 + 3 = 32771
		/// and CALG_RC4 = 24576 + 2048 + 1 = 26625. ENCRYPT_ALGORITHM repeats CALG_RC4, so
		/// EncryptDecrypt derives an RC4 key from an MD5 hash.
		/// </summary>
		private const long CALG_MD5 = 32771;
		private const long CALG_RC4 = 26625;
		private const long ENCRYPT_ALGORITHM = 26625;
		/// <summary>
		/// Read only by EncryptNumber and DecryptNumber, which shift each of its eight characters
		/// by one decimal digit; both must read the same text for a number to come back.
		/// </summary>
		private const string ENCRYPT_NUMBERKEY = "16006833";
		/// <summary>
		/// Provider handle that EncryptionCSPConnect fills in through CryptAcquireContext, and that
		/// EncryptDecrypt and GetCSPDetails read. It is one static for the whole process, so
		/// connect, work and disconnect run as one sequence around it.
		/// </summary>
		private static long lngCryptProvider;
		/// <summary>
		/// InitCrypt sets this to the 256-entry seed table. The chunk methods cast it to string[]
		/// and index it with a translated byte, so InitCrypt must run before them.
		/// </summary>
		private static object avarSeedValues;
		/// <summary>
		/// lngSeedLevel for encryption and lngDecryptPointer for decryption choose the group of
		/// four key entries a Clipper chunk uses: level 0 uses entries 0 to 3, level 1 entries 4 to
		/// 7. A chunk decrypts back only when both hold the same value.
		/// </summary>
		private static long lngSeedLevel;
		private static long lngDecryptPointer;
		/// <summary>
		/// Length of the random key in ALP output. DecryptWithALP wraps its key position at this
		/// value while EncryptWithALP writes 8 directly, so the two match only while this stays 8.
		/// </summary>
		private const long lngALPKeyLength = 8;
		/// <summary>
		/// Name of the CryptoAPI key container; when it is empty, EncryptionCSPConnect fills in a
		/// fixed default before connecting.
		/// </summary>
		public static string strKeyContainer;
		/// <summary>
		/// 132 two-character entries that SetKey writes and the chunk methods read, four per chunk.
		/// </summary>
		private static string[] astrEncryptionKey = new string[132];

		/// <summary>
		/// Strings go through the ANSI entry points as VBByRefStr, which passes a writable copy and
		/// copies it back after the call. CryptEncrypt and CryptDecrypt depend on this, because
		/// they write their result into the same string they read. Handles are kept as long and
		/// wrapped in UIntPtr at each call.
		/// </summary>
		[DllImport("advapi32.dll", EntryPoint = "CryptAcquireContextA", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
		private static extern int CryptAcquireContext(ref long phProv, [MarshalAs(UnmanagedType.VBByRefStr)] ref string pszContainer, [MarshalAs(UnmanagedType.VBByRefStr)] ref string pszProvider, int dwProvType, int dwFlags);

		[DllImport("advapi32.dll", EntryPoint = "CryptGetProvParam", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
		private static extern int CryptGetProvParam(UIntPtr hProv, int dwParam, byte[] pbData, ref long pdwDataLen, int dwFlags);

		[DllImport("advapi32.dll", EntryPoint = "CryptCreateHash", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
		private static extern int CryptCreateHash(UIntPtr hProv, int Algid, UIntPtr hKey, int dwFlags, ref long phHash);

		[DllImport("advapi32.dll", EntryPoint = "CryptHashData", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
		private static extern int CryptHashData(UIntPtr hHash, [MarshalAs(UnmanagedType.VBByRefStr)] ref string pbData, int dwDataLen, int dwFlags);

		[DllImport("advapi32.dll", EntryPoint = "CryptDeriveKey", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
		private static extern int CryptDeriveKey(UIntPtr hProv, int Algid, UIntPtr hBaseData, int dwFlags, ref long phKey);

		[DllImport("advapi32.dll", EntryPoint = "CryptDestroyHash", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
		private static extern int CryptDestroyHash(UIntPtr hHash);

		[DllImport("advapi32.dll", EntryPoint = "CryptEncrypt", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
		private static extern int CryptEncrypt(UIntPtr hKey, UIntPtr hHash, int Final, int dwFlags, [MarshalAs(UnmanagedType.VBByRefStr)] ref string pbData, ref long pdwDataLen, int dwBufLen);

		[DllImport("advapi32.dll", EntryPoint = "CryptDestroyKey", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
		private static extern int CryptDestroyKey(UIntPtr hKey);

		[DllImport("advapi32.dll", EntryPoint = "CryptReleaseContext", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
		private static extern int CryptReleaseContext(UIntPtr hProv, int dwFlags);

		[DllImport("advapi32.dll", EntryPoint = "CryptDecrypt", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
		private static extern int CryptDecrypt(UIntPtr hKey, UIntPtr hHash, int Final, int dwFlags, [MarshalAs(UnmanagedType.VBByRefStr)] ref string pbData, ref long pdwDataLen);

		/// <summary>
		/// Saves the image as JPEG into a memory stream and returns the stream's buffer, or null
		/// for a null image. GetBuffer returns the whole internal array, whose length is the
		/// stream's capacity, so the array can be longer than the JPEG bytes written. Failures from
		/// Save are rethrown.
		/// </summary>
		public static byte[] ConvertImageToBinary(Image image) {
			try {
				if (!(image == null)) {
					MemoryStream writeStream = new MemoryStream();
					image.Save(writeStream, ImageFormat.Jpeg);

					return writeStream.GetBuffer();

				} else {
					return null;
				}

			} catch (Exception ex) {
				throw ex;
			}
		}

		/// <summary>
		/// Wraps the table in a new DataView with the given RowFilter expression and sort order;
		/// empty strings mean no filter and no sort. CurrentRows shows added, modified and
		/// unchanged rows in their current versions and leaves deleted rows out. The view sits on
		/// the live table, so later edits to it show through.
		/// </summary>
		public static DataView GetFilterDataFromDataTable(DataTable objDataTable, string RecordFilterCriteria = "", string Sort = "") {
			return new DataView(objDataTable, RecordFilterCriteria, Sort, DataViewRowState.CurrentRows);
		}

		/// <summary>
		/// Filters the table cached under GetSystemConfigurationList for the row whose
		/// [Configuration Name] equals Key, and returns that row's [Configuration Value] as text.
		/// With several matches the first row in the view wins. With none the result is an empty
		/// string, not null, so callers test for empty.
		/// </summary>
		public static string GetSystemConfigurationValue(string Key) {
			try {
				DataView dv = GetFilterDataFromDataTable((DataTable)(gObjMyAppHashTable[Enum.GetName(typeof(EnumHashTableKeyConstants), EnumHashTableKeyConstants.GetSystemConfigurationList)]), "[Configuration Name] = '" + Key + "'", "");
				if (dv != null && dv.Count > 0) {
					DataRowView dr = dv[0];
					return dr["Configuration Value"].ToString();
				} else {
					return string.Empty;
				}
			} catch (Exception ex) {
				throw ex;
			}
		}

		static public void SendMail(string strTo, string strCC, string strBCC, string strSubject, string strBody, string strAttachments, bool IS_HTMLFormat) {
			try {
				// A server name of two characters or fewer counts as not configured, and the
				// method stops before building any message.
				if (SmtpServer.Trim().Length <= 2) {
					throw new Exception("Problem found in SMTP Server configuration, please check if you have configured server properly");
				}

				MailMessage objMail = new MailMessage();
				objMail.From = new MailAddress(MailSender);


				if (strTo.Trim().Length > 5) {
					foreach (string Email in strTo.Split(';')) {
						if (Email.Trim().Length > 5)
							objMail.To.Add(new MailAddress(Email.Trim()));
					}
				}

				if (strCC.Trim().Length > 5) {
					foreach (string Email in strCC.Split(';')) {
						if (Email.Trim().Length > 5)
							objMail.CC.Add(new MailAddress(Email.Trim()));
					}
				}

				if (strBCC.Trim().Length > 5) {
					foreach (string Email in strBCC.Split(';')) {
						if (Email.Trim().Length > 5)
							objMail.Bcc.Add(new MailAddress(Email.Trim()));
					}
				}

				if (strAttachments.Trim().Length > 2) {
					foreach (string strFile in strAttachments.Split(';')) {
						if (strFile.Trim().Length > 2)
							objMail.Attachments.Add(new System.Net.Mail.Attachment(strFile.Trim()));
					}
				}

				objMail.Subject = strSubject;
				objMail.Body = strBody;
				objMail.IsBodyHtml = true;


				SmtpClient objSMTPClient = new SmtpClient(SmtpServer);
				objSMTPClient.EnableSsl = PopSSL;

				objSMTPClient.Credentials = new System.Net.NetworkCredential(PopUserName, PopPassword);
				objSMTPClient.Send(objMail);
				objMail.Attachments.Clear();

			} catch (SmtpFailedRecipientException ex) {
				// SmtpFailedRecipientException derives from SmtpException, so this handler has to
				// stay before the next one to be reached. Each handler replaces the error with a
				// plain Exception carrying display text and no inner exception.
				throw new Exception("The mail server says that there is no mailbox for one or more emails .");

			} catch (SmtpException ex) {
				throw new Exception("Could not send message: " + ex.GetBaseException().Message);

			} catch (InvalidOperationException ex) {
				// SmtpClient.Send raises InvalidOperationException when the message cannot be sent
				// as built. This includes a message left with no recipient at all because every
				// To, CC and BCC entry failed the length checks above.
				throw new Exception("Please provide a correct server name.");

			} catch (Exception ex) {
				throw ex;
			}
		}

		/// <summary>
		/// Returns true when the shop's IsReplecatedShop flag is false, and returns false for shop
		/// 0 without touching the cache. Otherwise it filters a copy of the table cached under
		/// GetShopList by [Shop ID] and reads the first match. Conversions.ToBoolean accepts both
		/// "True"/"False" and numeric text. An id with no row makes dv[0] throw, and that exception
		/// is rethrown.
		/// </summary>
		public static bool IsNonReplicatedShop(int ShopID) {
			try {
				if (ShopID == 0) {
					return false;
				} else {
					DataTable dt = ((DataTable)gObjMyAppHashTable[Enum.GetName(typeof(EnumHashTableKeyConstants), EnumHashTableKeyConstants.GetShopList)]).Copy();
					DataView dv = GetFilterDataFromDataTable(dt, "[Shop ID] = " + ShopID.ToString());
					if (!Conversions.ToBoolean(dv[0]["IsReplecatedShop"].ToString()))
						return true;
					else
						return false;
				}
			} catch (Exception ex) {
				throw ex;
			}
		}

		/// <summary>
		/// Collapses every run of spaces into one space and leaves single spaces, including leading
		/// and trailing ones, alone. Tabs and other whitespace are not touched. It copies the text
		/// and hands it to TrimOn, which calls back here until nothing changes: "a    b" becomes "a
		/// b", then "a b", and the third pass stops.
		/// </summary>
		public static string RemoveMultipleSpaces(string value) {

			string strResult;
			string strValue = new string(Conversions.ToCharArrayRankOne(value));
			// strResult is empty only when the input was empty, and then the IIf hands back the
			// input itself.
			strResult = TrimOn(ref strValue);

			//Checking Whether Length of the result is null or not
			return Conversions.ToString(Interaction.IIf(Strings.Len(strResult) == 0, value, strResult));
		}

		// Recursive Function 
		// Removes the double occurance and returns the new string value 
		private static string TrimOn(ref string value) {
			// Replace works left to right over pairs that do not overlap, so a run of n spaces
			// becomes ceil(n/2). Eight spaces take passes to 4, 2 and 1, so the depth grows with
			// the logarithm of the longest run. For empty text Replace gives null, whose Len is 0,
			// so the first pass ends it.
			string strNext = Strings.Replace(value, "  ", " ");


			// A dead end, both strings are equal
			// in length, return original string
			if (Strings.Len(value) == Strings.Len(strNext)) {
				return value;
			} else {
				return RemoveMultipleSpaces(strNext);
			}
		}

		/// <summary>
		/// Creates a frmProgressBar_Dynamic with TotalRows and txt, shows it without blocking and
		/// returns it; nothing here closes it. The parent is the first open form whose Name equals
		/// parent_Form; with no match the bar has no parent and is centred on screen. TopLevel is
		/// false so the bar can sit inside the parent as a child control.
		/// </summary>
		public static Form ShowProgressBar_Dynamic(string parent_Form, int TotalRows, string txt) {
			Form fP = default(Form);

			foreach (Form f in Application.OpenForms) {
				if ((f.Name == parent_Form)) {
					fP = f;
					break;
				}
			}


			frmProgressBar_Dynamic objfrmProgressBar = new frmProgressBar_Dynamic(TotalRows, txt);


			objfrmProgressBar.TopMost = true;
			objfrmProgressBar.TopLevel = false;


			if ((fP == null)) {
				objfrmProgressBar.StartPosition = FormStartPosition.CenterScreen;

			} else {

				objfrmProgressBar.Parent = fP;
				Point myPoint = new Point();
				// X comes from the parent's Height and Y from its Width. An 800 by 600 parent with
				// a 300 by 100 bar gives X = (600 - 100) / 2 = 250 and Y = (800 - 300) / 2 = 250.
				// For frmPhysicalAuditSession the same sizes give X = 30 and Y = 650.
				if (fP.Name == "frmPhysicalAuditSession") {
					myPoint.X = Convert.ToInt32((fP.Size.Height - objfrmProgressBar.Height) / 2.0 - 220);
					myPoint.Y = Convert.ToInt32((fP.Size.Width - objfrmProgressBar.Width) / 2.0 + 400);
				} else {
					myPoint.X = Convert.ToInt32((fP.Size.Height - objfrmProgressBar.Height) / 2.0);
					myPoint.Y = Convert.ToInt32((fP.Size.Width - objfrmProgressBar.Width) / 2.0);
				}
				objfrmProgressBar.Location = myPoint;
				objfrmProgressBar.StartPosition = FormStartPosition.CenterParent;
			}


			objfrmProgressBar.ShowInTaskbar = true;
			objfrmProgressBar.BringToFront();

			objfrmProgressBar.Show();
			return objfrmProgressBar;
		}

		/// <summary>
		/// Same lookup and placement as ShowProgressBar_Dynamic, including the
		/// frmPhysicalAuditSession offsets, but with a frmDualProgressBar. A layout change made in
		/// one method needs the same change here to keep the two alike.
		/// </summary>
		public static Form ShowDualProgressBar_Dynamic(string parent_Form, int TotalRows, string txt) {
			Form fP = default(Form);

			foreach (Form f in Application.OpenForms) {
				if ((f.Name == parent_Form)) {
					fP = f;
					break;
				}
			}


			frmDualProgressBar objfrmProgressBar = new frmDualProgressBar(TotalRows, txt);


			objfrmProgressBar.TopMost = true;
			objfrmProgressBar.TopLevel = false;


			if ((fP == null)) {
				objfrmProgressBar.StartPosition = FormStartPosition.CenterScreen;

			} else {

				objfrmProgressBar.Parent = fP;
				Point myPoint = new Point();
				if (fP.Name == "frmPhysicalAuditSession") {
					myPoint.X = Convert.ToInt32((fP.Size.Height - objfrmProgressBar.Height) / 2.0 - 220);
					myPoint.Y = Convert.ToInt32((fP.Size.Width - objfrmProgressBar.Width) / 2.0 + 400);
				} else {
					myPoint.X = Convert.ToInt32((fP.Size.Height - objfrmProgressBar.Height) / 2.0);
					myPoint.Y = Convert.ToInt32((fP.Size.Width - objfrmProgressBar.Width) / 2.0);
				}
				objfrmProgressBar.Location = myPoint;
				objfrmProgressBar.StartPosition = FormStartPosition.CenterParent;
			}


			objfrmProgressBar.ShowInTaskbar = true;
			objfrmProgressBar.BringToFront();

			objfrmProgressBar.Show();
			return objfrmProgressBar;
		}

		// Returns decrypted String
		public static string DecryptWithALP(string strData) {
			// Reverses EncryptWithALP. The first two characters are hex for the bit pattern, the
			// eight key characters sit at the two ends of the rest, and the remaining pairs of hex
			// digits are the encoded characters. Empty input gives null, and any exception is
			// swallowed and also leaves null.
			bool isInverted = false;
			string returnValue = default(string), randomKey = default(string), retVal = default(string);
			long asciiVal = 0;
			long bytepointer = 0;
			ProjectData.ClearProjectError();

			try {
				if (Strings.Len(strData) == 0)
					return returnValue;
				// DoubleToBinary drops leading zeros, so the bits are padded back to eight: a
				// prefix of "80" gives "10000000", and "05" gives "101" and then "00000101".
				string bitKey = Strings.Right(new string('0', 8) + DoubleToBinary(Conversions.ToLong("&H" + Strings.Left(strData, 2))), 8);

				strData = Strings.Right(strData, strData.Length - 2);

				// Takes the key characters off from position 8 down to 1. Bit 1 means the
				// character was put in front during encryption and now sits first; bit 0 means it
				// was put at the back and now sits last. Prepending each one as it is taken
				// rebuilds randomKey in order 1 to 8.
				bytepointer = 8;
				do {
					// to be set by encryption Key (index)
					if (Strings.Mid(bitKey, Convert.ToInt32(bytepointer), 1) == "1") {
						randomKey = Strings.Left(strData, 1) + randomKey;
						strData = Strings.Right(strData, strData.Length - 1);
					} else {
						randomKey = Strings.Right(strData, 1) + randomKey;
						strData = Strings.Left(strData, strData.Length - 1);
					}
					bytepointer = bytepointer - 1;
				} while (bytepointer >= 1);

				bytepointer = 0;
				while (Strings.Len(strData) > 0) {
					// Subtracts on the first character, adds on the second and so on, mirroring
					// the add-then-subtract of EncryptWithALP, with the key position cycling 1 to
					// 8.
					isInverted = !isInverted;
					bytepointer = bytepointer + 1; // add 1 to pointer position
					if (bytepointer > lngALPKeyLength)
						bytepointer = 1;
					;
					//Extract the next two bytes as hex into integer "asciiVal"
					asciiVal = Conversions.ToLong(Interaction.IIf(isInverted, Math.Round(Conversion.Val("&H" + Strings.Left(strData, 2)) - Strings.Asc(Strings.Mid(randomKey, Convert.ToInt32(bytepointer), 1))), Math.Round(Conversion.Val("&H" + Strings.Left(strData, 2)) + Strings.Asc(Strings.Mid(randomKey, Convert.ToInt32(bytepointer), 1)))));
					// Folds by 255 exactly as EncryptWithALP does. At a subtract position, an
					// encoded 15 with key code 70 gives 15 - 70 = -55 and then 200, the value that
					// was encrypted.
					if (asciiVal > 255) {
						asciiVal = asciiVal - 255;
					} else if (asciiVal < 0) {
						asciiVal = asciiVal + 255;
					}
					retVal = retVal + Strings.Chr((int)asciiVal);
					strData = Strings.Right(strData, strData.Length - 2);
				};

				returnValue = retVal;
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				ProjectData.ClearProjectError();
			}
			return returnValue;
		}

		// Returns decrypted String
		public static string DecryptWithCSP(string strData, string strCryptKey) {
			// Reverses EncryptWithCSP. DecryptNumber reads the number from the first eight
			// characters, and its decimal text is appended to strCryptKey to rebuild the key. The
			// text from character 9 is then run back through RC4 with that key. Any failure,
			// including a failed connection, is swallowed and gives null.
			string returnValue = default(string);
			string strEncryptionKey = default(string);
			long lngNumber = 0;
			ProjectData.ClearProjectError();

			try {
				if (EncryptionCSPConnect()) {
					//Decrypt number (First 8 bytes)
					lngNumber = DecryptNumber(Strings.Mid(strData, 1, 8));

					//Get decryption key
					strEncryptionKey = strCryptKey + Conversions.ToString(lngNumber);

					returnValue = EncryptDecrypt(Strings.Mid(strData, 9), strEncryptionKey, false);
					EncryptionCSPDisconnect();
				}
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				ProjectData.ClearProjectError();
			}

			return returnValue;
		}

		// Returns encrypted String
		public static string EncryptWithALP(string strData) {
			// Encrypts without a caller key. It draws a random key of eight hex digits and an
			// eight-bit pattern, shifts each character by a key character, and carries the key
			// inside the result. Output is two hex digits for the pattern, then the 2n hex digits
			// of the data with each key character placed before or after them by the pattern, so n
			// characters give 2n + 10. The same input encrypts differently on each call; empty
			// input gives null.
			bool isInverted = false;
			string returnValue = default(string), randomKey = default(string), bitKey = default(string), retVal = default(string);
			long asciiVal = 0;
			short totalOnes = 0;
			long bytepointer = 0;
			ProjectData.ClearProjectError();

			try {
				if (Strings.Len(strData) == 0)
					return returnValue;
				// Randomize seeds Rnd from the system timer. Int(16 * Rnd) is 0 to 15, written as
				// one hex digit, and Int(2 * Rnd) is 0 or 1.
				Microsoft.VisualBasic.VBMath.Randomize();
				for (bytepointer = 1; (bytepointer <= 8); bytepointer++) {// we require 8 bytes
					randomKey = randomKey + Strings.Trim(Conversion.Hex(Conversion.Int(16 * Microsoft.VisualBasic.VBMath.Rnd())));
					bitKey = bitKey + Strings.Trim(Conversions.ToString(Conversion.Int(2 * Microsoft.VisualBasic.VBMath.Rnd())));
				};

				bytepointer = 0;
				while (Strings.Len(strData) > 0) {
					// The first character is added to its key character, the second subtracted,
					// and so on, with the key position cycling 1 to 8. "A" (65) against key
					// character '3' (51) gives 116, written as "74".
					isInverted = !isInverted;
					bytepointer = bytepointer + 1; // add pointer position

					if (bytepointer > 8)
						bytepointer = 1;
					;
					//Extract the next two bytes as hex into integer "asciiVal"

					asciiVal = Conversions.ToLong(Interaction.IIf(isInverted, Strings.Asc(Strings.Left(strData, 1)) + Strings.Asc(Strings.Mid(randomKey, Convert.ToInt32(bytepointer), 1)), Strings.Asc(Strings.Left(strData, 1)) - Strings.Asc(Strings.Mid(randomKey, Convert.ToInt32(bytepointer), 1))));
					// Results are folded into range by 255, not 256: 200 + 70 = 270 becomes 15,
					// and a result below zero gets 255 added. DecryptWithALP folds the same way,
					// so the two must change together.
					if (asciiVal > 255) {
						asciiVal = asciiVal - 255;
					} else if (asciiVal < 0) {
						asciiVal = asciiVal + 255;
					}
					retVal = retVal + Strings.Right(new string('0', 2) + Conversion.Hex(asciiVal), 2);
					strData = Strings.Right(strData, strData.Length - 1);

				}

				// With pattern "10000000", key character 1 goes in front and characters 2 to 8
				// follow the data in order. In general each 1 bit prepends, so the last such
				// position ends up first.
				for (bytepointer = 1; (bytepointer <= 8); bytepointer++) {
					if (Strings.Mid(bitKey, Convert.ToInt32(bytepointer), 1) == "1") {
						retVal = Strings.Mid(randomKey, Convert.ToInt32(bytepointer), 1) + retVal;
					} else {
						retVal = retVal + Strings.Mid(randomKey, Convert.ToInt32(bytepointer), 1);
					}
				};

				// BinaryToDouble turns the pattern into its value, e.g. "10000000" into 128, which
				// leads the output as "80".
				returnValue = Strings.Right(new string('0', 2) + Conversion.Hex(BinaryToDouble(bitKey)), 2) + retVal;
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				ProjectData.ClearProjectError();
			}
			return returnValue;
		}

		// Returns encrypted string
		public static string EncryptWithClipper(string strData, string strCryptKey) {
			// Prepares the seed table and key from strCryptKey, then encrypts the text in
			// six-character chunks and joins them in order. The last chunk is padded with spaces
			// to six, so 8 characters make one full chunk and one chunk of 2 characters plus 4
			// spaces. Empty input gives null, and errors are not caught.
			string strCurrent = default(string);
			if (Strings.Len(strData) > 0) {
				InitCrypt(ref strCryptKey);
				while (Strings.Len(strData) != 0) {
					string strChunk = "";
					// Take 6 character chunk from string
					if (Strings.Len(strData) > 6) {
						strChunk = Strings.Left(strData, 6);
						strData = Strings.Right(strData, strData.Length - 6);
					} else {
						strChunk = Strings.Left(strData + Strings.Space(6), 6);
						strData = "";
					}
					// Append encrypted chunk to result string
					if (Strings.Len(strChunk) > 0) {
						strCurrent = strCurrent + PerformClipperEncryptionChunk(strChunk, ref astrEncryptionKey);
					}

				}
			}
			return strCurrent;
		}

		// Returns encrypted String
		public static string EncryptWithCSP(string strData, string strCryptKey) {
			// Counts n up from 1 until RC4, keyed with strCryptKey followed by n's decimal text,
			// yields no carriage return, line feed, NUL or tab. It returns EncryptNumber(n)
			// followed by that ciphertext, and the eight-character prefix lets DecryptWithCSP
			// rebuild the key. Reaching 99999999 raises an error, which the catch turns into a
			// null result like any other failure.
			long lngNumber = 0;
			string strEncryptionKey = default(string);
			string returnValue = default(string);
			ProjectData.ClearProjectError();

			try {
				if (EncryptionCSPConnect()) {
					//Find number that will cause encrypted text to not contain control characters
					do {
						lngNumber = lngNumber + 1;
						strEncryptionKey = strCryptKey + Conversions.ToString(lngNumber);
						string encryptedText = EncryptDecrypt(strData, strEncryptionKey, true);

						if (!((Strings.InStr(1, encryptedText, Constants.vbCr, Constants.vbBinaryCompare) > 0 | Strings.InStr(1, encryptedText, Constants.vbLf, Constants.vbBinaryCompare) > 0 | Strings.InStr(1, encryptedText, Constants.vbNullChar, Constants.vbBinaryCompare) > 0 | Strings.InStr(1, encryptedText, Constants.vbTab, Constants.vbBinaryCompare) > 0)))
							break;
						if ((lngNumber == 99999999)) {
							Information.Err().Raise(-2147220505, "EncryptWithCSP", "This Data cannot be successfully encrypted");
							return "";
						}
					} while (true);

					// RC4 with a freshly derived key is deterministic, so encrypting again with
					// the chosen key reproduces the text the loop checked.
					returnValue = EncryptNumber(lngNumber) + EncryptDecrypt(strData, strEncryptionKey, true);
					EncryptionCSPDisconnect();
				}
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				ProjectData.ClearProjectError();
			}



			return returnValue;
		}

		// Returns CSP details
		public static string GetCSPDetails() {
			// Connects, reads the provider's name and its key container name, and returns them as
			// up to two lines; a read that fails leaves its line out. Each read passes a length of
			// 1000 with a 1001-byte buffer, and CryptGetProvParam sets the length to the bytes it
			// wrote. There is no handler here, so a failed connection reaches the caller as an
			// exception.
			byte[] bytData = null;
			string returnValue = default(string);
			long lngDataLength = 0;
			long lngResult = 0;
			if ((EncryptionCSPConnect())) {
				if ((lngCryptProvider == 0)) {
					returnValue = "Not connected to CSP";
				} else {
					lngDataLength = 1000;
					bytData = new byte[Convert.ToInt32(lngDataLength) + 1];
					//CryptGetProvParam return False if error occured
					lngResult = CryptGetProvParam(new UIntPtr((ulong)lngCryptProvider), (int)PP_NAME, bytData, ref lngDataLength, 0);
					if ((lngResult != 0)) {
						returnValue = "Cryptographic Service Provider name: " + ByteToString(ref bytData, lngDataLength);
					}

					lngDataLength = 1000;
					bytData = new byte[Convert.ToInt32(lngDataLength) + 1];
					//CryptGetProvParam return False if error occured
					lngResult = CryptGetProvParam(new UIntPtr((ulong)lngCryptProvider), (int)PP_CONTAINER, bytData, ref lngDataLength, 0);
					if ((lngResult != 0)) {
						returnValue = returnValue + "\r\nKey Container name: " + ByteToString(ref bytData, lngDataLength);
					}

					EncryptionCSPDisconnect();
				}
			} else {
				returnValue = "Not connected to CSP";
			}
			return returnValue;
		}

		// Returns long
		private static long DecryptNumber(string strData) {
			// Undoes EncryptNumber. Each character minus the matching ENCRYPT_NUMBERKEY character
			// is one decimal digit, read most significant first. Text equal to the constant except
			// for a last character one code point higher gives 1.
			long returnValue = 0;
			long bytepointer = 0;
			for (bytepointer = 1; (bytepointer <= 8); bytepointer++) {
				returnValue = 10 * returnValue + (Strings.Asc(Strings.Mid(strData, Convert.ToInt32(bytepointer), 1)) - Strings.Asc(Strings.Mid(ENCRYPT_NUMBERKEY, Convert.ToInt32(bytepointer), 1)));
			}
			return returnValue;
		}

		// Returns encrypted/decrypted string
		// Pass same function the string to encrypt/decrypt and the cryptokey, Encrypt bool is true to encrypt, false to decrypt
		private static string EncryptDecrypt(string strData, string strCryptKey, bool Encrypt) {
			// Hashes strCryptKey with MD5, derives an RC4 key from the hash and runs the data
			// through it in place. RC4 is a stream cipher, so output length equals input length,
			// and encrypting and decrypting differ only in the call made. Each failing step raises
			// an error that leaves the method at once, and lngCryptProvider must be set by
			// EncryptionCSPConnect.
			string returnValue = default(string);
			long dataLength = 0, keyHandle = 0, hashHandle = default(long);
			if ((lngCryptProvider == 0)) {
				Information.Err().Raise(-2147220505, "EncryptDecrypt", "Not connected to CSP");
			} else {
				if ((CryptCreateHash(new UIntPtr((ulong)lngCryptProvider), (int)CALG_MD5, UIntPtr.Zero, 0, ref hashHandle) == 0)) {
					Information.Err().Raise(-2147220505, "EncryptDecrypt", "Error during CryptCreateHash.");
				}

				if ((CryptHashData(new UIntPtr((ulong)hashHandle), ref strCryptKey, Strings.Len(strCryptKey), 0) == 0)) {
					Information.Err().Raise(-2147220505, "EncryptDecrypt", "Error during CryptHashData.");
				}

				if ((CryptDeriveKey(new UIntPtr((ulong)lngCryptProvider), (int)ENCRYPT_ALGORITHM, new UIntPtr((ulong)hashHandle), 0, ref keyHandle) == 0)) {
					Information.Err().Raise(-2147220505, "EncryptDecrypt", "Error during CryptDeriveKey!");
				}

				//Copy string to RC4 encryption source & result
				string buffer = strData;
				//Determine size of source
				dataLength = Strings.Len(strData);
				if ((Encrypt)) {
					// Final is 1, so the whole text goes through in one call. The buffer size
					// passed equals the data length, which an RC4 result never exceeds.
					if ((CryptEncrypt(new UIntPtr((ulong)keyHandle), UIntPtr.Zero, 1, 0, ref buffer, ref dataLength, (int)dataLength) == 0)) {
						Information.Err().Raise(-2147220505, "EncryptDecrypt", "Error during CryptEncrypt.");
					}
				} else if ((CryptDecrypt(new UIntPtr((ulong)keyHandle), UIntPtr.Zero, 1, 0, ref buffer, ref dataLength) == 0)) {
					Information.Err().Raise(-2147220505, "EncryptDecrypt", "Error during CryptDecrypt.");
				}
				//Copy result
				returnValue = Strings.Mid(buffer, 1, Convert.ToInt32(dataLength));

				//Destroy key
				if (keyHandle != 0) {
					CryptDestroyKey(new UIntPtr((ulong)keyHandle));
				}
				//Destroy Hash
				if (hashHandle != 0) {
					CryptDestroyHash(new UIntPtr((ulong)hashHandle));
				}
			}
			//No error occured, return encrypted string
			return returnValue;
		}

		// Returns true if connected to encryption provider successfully, false if not
		private static bool EncryptionCSPConnect() {
			//If the keycontainer name is not set, then default to user profile
			if (Strings.Len(strKeyContainer) == 0) {
				strKeyContainer = "FastTrack";
			}

			// Creating a new container fails once one of that name exists, so the second call
			// opens the existing one; an error is raised only when both fail. Err().Raise throws,
			// so a failure reaches the caller as an exception rather than as false.
			string strProvider = SERVICE_PROVIDER;
			//First attempt to create a new key container
			if ((CryptAcquireContext(ref lngCryptProvider, ref strKeyContainer, ref strProvider, (int)PROV_RSA_FULL, (int)CRYPT_NEWKEYSET) == 0)) {
				//Didn't work, so now attempt to open the existing container. No flags.
				strProvider = SERVICE_PROVIDER;
				if ((CryptAcquireContext(ref lngCryptProvider, ref strKeyContainer, ref strProvider, (int)PROV_RSA_FULL, 0) == 0)) {
					Information.Err().Raise(-2147220505, "EncryptionCSPConnect", "Error during CryptAcquireContext for a new key container.\r\nA container with this name probably already exists.");
					return false;
				}
			}

			return true;
		}

		// Returns encrypted number
		private static string EncryptNumber(long lngData) {
			// Formats n as eight digits with leading zeros and adds each digit to the code of the
			// matching ENCRYPT_NUMBERKEY character. For n = 1 the first seven characters equal the
			// constant's and the eighth is one code point higher.
			string returnValue = default(string);
			long bytepointer = 0;
			string strData = Strings.Format(lngData, "00000000");
			for (bytepointer = 1; (bytepointer <= 8); bytepointer++) {
				returnValue = returnValue + Conversions.ToString(Strings.Chr((int)Math.Round(Strings.Asc(Strings.Mid(ENCRYPT_NUMBERKEY, (int)bytepointer, 1)) + Conversion.Val(Strings.Mid(strData, Convert.ToInt32(bytepointer), 1)))));
			}

			return returnValue;
		}

		// Disconnect encryption provider
		private static void EncryptionCSPDisconnect() {
			// The handle value stays in lngCryptProvider after the release until the next
			// EncryptionCSPConnect overwrites it.
			if (lngCryptProvider != 0) {
				CryptReleaseContext(new UIntPtr((ulong)lngCryptProvider), 0);
			}
		}


		// Initializes encryption key seed
		// it is required at least once before using any of the EncryptDecryptWithClipper functions
		private static void InitCrypt(ref string strEncryptionKey) {
			// Seed values to pick with certain key generated from the strEncryptionKey
			avarSeedValues = new string[256] { "A3", "D7", "09", "83", "F8", "48", "F6", "F4", "B3", "21", "15", "78", "99", "B1", "AF", "F9", "E7", "2D", "4D", "8A", "CE", "4C", "CA", "2E", "52", "95", "D9", "1E", "4E", "38", "44", "28", "0A", "DF", "02", "A0", "17", "F1", "60", "68", "12", "B7", "7A", "C3", "E9", "FA", "3D", "53", "96", "84", "6B", "BA", "F2", "63", "9A", "19", "7C", "AE", "E5", "F5", "F7", "16", "6A", "A2", "39", "B6", "7B", "0F", "C1", "93", "81", "1B", "EE", "B4", "1A", "EA", "D0", "91", "2F", "B8", "55", "B9", "DA", "85", "3F", "41", "BF", "E0", "5A", "58", "80", "5F", "66", "0B", "D8", "90", "35", "D5", "C0", "A7", "33", "06", "65", "69", "45", "00", "94", "56", "6D", "98", "9B", "76", "97", "FC", "B2", "C2", "B0", "FE", "DB", "20", "E1", "EB", "D6", "E4", "DD", "47", "4A", "1D", "42", "ED", "9E", "6E", "49", "3C", "CD", "43", "27", "D2", "07", "D4", "DE", "C7", "67", "18", "89", "CB", "30", "1F", "8D", "C6", "8F", "AA", "C8", "74", "DC", "C9", "5D", "5C", "31", "A4", "70", "88", "61", "2C", "9F", "0D", "2B", "87", "50", "82", "54", "64", "26", "7D", "03", "40", "34", "4B", "1C", "73", "D1", "C4", "FD", "3B", "CC", "FB", "7F", "AB", "E6", "3E", "5B", "A5", "AD", "04", "23", "9C", "14", "51", "22", "F0", "29", "79", "71", "7E", "FF", "8C", "0E", "E2", "0C", "EF", "BC", "72", "75", "6F", "37", "A1", "EC", "D3", "8E", "62", "8B", "86", "10", "E8", "08", "77", "11", "BE", "92", "4F", "24", "C5", "32", "36", "9D", "CF", "F3", "A6", "BB", "AC", "5E", "6C", "A9", "13", "57", "25", "B5", "E3", "BD", "A8", "3A", "01", "05", "59", "2A", "46" };

			// Each call rebuilds both the seed table and the key entries that the two chunk
			// methods read.
			SetKey(strEncryptionKey);
		}

		// Returns a 4 character decrypted chunk
		// strData is the chunk to be decrypted - must be 4 characters
		// strEncryptionKey is the key generated from the seed
		private static string PerformClipperDecryptionChunk(string strData, ref string[] strEncryptionKey) {
			// Runs the four rounds of PerformClipperEncryptionChunk backwards. From the two output
			// halves it rebuilds bytBytes[4], [3], [2] and [1] in turn, using key entries +3, +2,
			// +1 and +0 of the group at lngDecryptPointer. Each round only XORs with a value
			// computed from the other half, so the round function itself need not be reversible.
			string strSeed = default(string);
			string[] astrSeedValues = (string[])avarSeedValues;
			string[] bytBytes = new string[7];
			bytBytes[5] = Strings.Mid(strData, 1, 2);
			bytBytes[6] = Strings.Mid(strData, 3, 2);
			// Encryption set bytBytes[6] to the seed entry picked from bytBytes[5] and key +3,
			// XORed with bytBytes[4]. Computing that same seed entry and XORing it with
			// bytBytes[6] gives bytBytes[4] back.
			strSeed = astrSeedValues[checked((byte)Math.Round(PerformTranslation(PerformXOR(bytBytes[5], strEncryptionKey[4 * (int)lngDecryptPointer + 3]))))];
			bytBytes[4] = PerformXOR(strSeed, bytBytes[6]);
			strSeed = astrSeedValues[checked((byte)Math.Round(PerformTranslation(PerformXOR(bytBytes[4], strEncryptionKey[4 * (int)lngDecryptPointer + 2]))))];
			bytBytes[3] = PerformXOR(strSeed, bytBytes[5]);
			strSeed = astrSeedValues[checked((byte)Math.Round(PerformTranslation(PerformXOR(bytBytes[3], strEncryptionKey[4 * (int)lngDecryptPointer + 1]))))];
			bytBytes[2] = PerformXOR(strSeed, bytBytes[4]);
			strSeed = astrSeedValues[checked((byte)Math.Round(PerformTranslation(PerformXOR(bytBytes[2], strEncryptionKey[4 * (int)lngDecryptPointer]))))];
			bytBytes[1] = PerformXOR(strSeed, bytBytes[3]);

			return bytBytes[1] + bytBytes[2];
		}

		// Returns a 4 character encrypted chunk
		// strData is the chunk to be encrypted - must be 4 characters
		// strEncryptionKey is the key generated from the seed
		private static string PerformClipperEncryptionChunk(string strData, ref string[] strEncryptionKey) {
			// Splits the chunk into two halves of two characters and runs four rounds. Each new
			// half is the seed-table entry picked by PerformTranslation of the previous half XORed
			// with a key entry, then XORed with the half two places back. The rounds use entries 4
			// * lngSeedLevel + 0 to + 3 and return bytBytes[5] and bytBytes[6]. The checked cast
			// to byte throws OverflowException when a translated value exceeds 255.
			string[] astrSeedValues = (string[])avarSeedValues;
			string[] bytBytes = new string[7];
			bytBytes[1] = Strings.Mid(strData, 1, 2);
			bytBytes[2] = Strings.Mid(strData, 3, 2);
			bytBytes[3] = astrSeedValues[checked((byte)Math.Round(PerformTranslation(PerformXOR(bytBytes[2], strEncryptionKey[4 * (int)lngSeedLevel]))))];
			bytBytes[3] = PerformXOR(bytBytes[3], bytBytes[1]);
			bytBytes[4] = astrSeedValues[checked((byte)Math.Round(PerformTranslation(PerformXOR(bytBytes[3], strEncryptionKey[4 * (int)lngSeedLevel + 1]))))];
			bytBytes[4] = PerformXOR(bytBytes[4], bytBytes[2]);
			bytBytes[5] = astrSeedValues[checked((byte)Math.Round(PerformTranslation(PerformXOR(bytBytes[4], strEncryptionKey[4 * (int)lngSeedLevel + 2]))))];
			bytBytes[5] = PerformXOR(bytBytes[5], bytBytes[3]);
			bytBytes[6] = astrSeedValues[checked((byte)Math.Round(PerformTranslation(PerformXOR(bytBytes[5], strEncryptionKey[4 * (int)lngSeedLevel + 3]))))];
			bytBytes[6] = PerformXOR(bytBytes[6], bytBytes[4]);

			return bytBytes[5] + bytBytes[6];
		}

		// Returns translated value from string input byte value
		// byte value string input as 8 long characters string e.g. "00010100"(haven't casted in memory so upto 64bits)
		private static double PerformTranslation(string strData) {
			// Takes the last eight characters as hex digits, padded on the left with zeros, and
			// expands them into a 32-character bit string. It then adds 2^k mod 255 for every set
			// bit of weight k; the sum itself is not reduced. "05" gives 1 + 4 = 5 and "FF" gives
			// 255, and a bit of weight 8 adds 1 because 256 mod 255 = 1.
			double returnValue = 0;
			long lngCharValue = 0;
			long lngI = 0;
			long lngTemp = 0;
			long lngTimes = 0;
			long lngBase = 0;
			double dblValue = 0;
			string strPadArray = null;
			strData = Strings.Right(strData, 8);
			// Pad left characters to 8 length
			strPadArray = new string('0', 8 - Strings.Len(strData)) + strData;
			strData = "";
			// Get the arrays binary representation as a string
			for (lngI = 1; lngI <= 8; lngI++) {
				lngCharValue = Convert.ToInt64(Math.Round(Conversion.Val("&H" + Strings.Mid(strPadArray, Convert.ToInt32(lngI), 1))));
				for (lngTemp = 3; lngTemp >= 0; lngTemp += -1) {
					if ((lngCharValue & Convert.ToInt64(Math.Round(Math.Pow(2, (int)lngTemp)))) != 0) {
						strData = strData + "1";
					} else {
						strData = strData + "0";
					}
				}
			}

			returnValue = 0;
			// Perform algorithm to determine this 8 characters equivalent integer value
			for (lngTemp = Strings.Len(strData); lngTemp >= 1; lngTemp += -1) {
				if (Strings.Mid(strData, Convert.ToInt32(lngTemp), 1) == "1") {
					dblValue = 1;
					lngTimes = Strings.Len(strData) - lngTemp;
					lngBase = 2;
					while (lngTimes > 0) {
						// Squares the base while the exponent is even. For k = 8 the base goes 2,
						// 4, 16, then 256 mod 255 = 1 as the exponent halves to 1, and one
						// multiply gives 1. lngTimes / 2 is integer division, so the test holds
						// only for even exponents.
						while (lngTimes / 2.0 == lngTimes / 2) {
							lngBase = (lngBase * lngBase) % 255;
							lngTimes = Convert.ToInt64(Math.Round(lngTimes / 2.0));
						}
						dblValue = (lngBase * dblValue) % 255;
						lngTimes = lngTimes - 1;
					}
					returnValue = returnValue + dblValue;
				}
			}
			return returnValue;
		}

		// Returns a byte array(8 characters binary representation in string) exclusively or'ed as per their equivalent positions
		private static string PerformXOR(string strData, string strMask) {
			// XORs two strings of hex digits digit by digit, aligned at the right, and returns the
			// last eight digits. When one string is longer, its extra leading digits are copied
			// unchanged to the front. "1234" with mask "F" keeps "123" and adds 4 XOR F = B,
			// giving "123B"; "A3" with "0F" gives "AC".
			string ret = default(string);
			// Input strings are same length
			// always require that strData work length exceed or same size the mask
			long intI;
			long lngLengthDif = Strings.Len(strData) - Strings.Len(strMask);
			string strPrepend = default(string);
			if (lngLengthDif < 0) {
				strPrepend = Strings.Left(strMask, Convert.ToInt32(Math.Abs(lngLengthDif)));
				strMask = Strings.Mid(strMask, Convert.ToInt32(Math.Abs((double)lngLengthDif) + 1));
			} else if (lngLengthDif > 0) {
				strPrepend = Strings.Left(strData, Convert.ToInt32((long)Math.Abs((double)lngLengthDif)));
				strData = Strings.Mid(strData, Convert.ToInt32(lngLengthDif + 1));
			}

			for (intI = 1; intI <= Strings.Len(strData); intI++) {
				strPrepend = strPrepend + Conversion.Hex((long)Math.Round(Conversion.Val("&H" + Strings.Mid(strData, Convert.ToInt32(intI), 1))) ^ (long)Math.Round(Conversion.Val("&H" + Strings.Mid(strMask, Convert.ToInt32(intI), 1))));
			}

			ret = Strings.Right(strPrepend, 8);

			return ret;
		}

		// Sets/resets encryption key
		// Usually is called once only to reset the key with respect to an input key
		// A key is required for initialiation of the seed
		private static void SetKey(string strEncryptionKey) {
			// Copies the key's first twenty characters as ten two-character slices into each block
			// of ten entries, so entry i holds slice i mod 10. Key "ABCDEF" fills entries 0 to 2
			// with "AB", "CD" and "EF" and entries 3 to 9 with empty strings, since Mid past the
			// end returns "". Characters after the twentieth are not used.
			for (int intI = 0; intI <= 130; intI += 10) {
				if ((intI == 130)) {
					// intI increments by 10 but the array is 132 long so only two entries are set in the last iteration
					astrEncryptionKey[intI + 0] = Strings.Mid(strEncryptionKey, 1, 2);
					astrEncryptionKey[intI + 1] = Strings.Mid(strEncryptionKey, 3, 2);
				} else {
					astrEncryptionKey[intI + 0] = Strings.Mid(strEncryptionKey, 1, 2);
					astrEncryptionKey[intI + 1] = Strings.Mid(strEncryptionKey, 3, 2);
					astrEncryptionKey[intI + 2] = Strings.Mid(strEncryptionKey, 5, 2);
					astrEncryptionKey[intI + 3] = Strings.Mid(strEncryptionKey, 7, 2);
					astrEncryptionKey[intI + 4] = Strings.Mid(strEncryptionKey, 9, 2);
					astrEncryptionKey[intI + 5] = Strings.Mid(strEncryptionKey, 11, 2);
					astrEncryptionKey[intI + 6] = Strings.Mid(strEncryptionKey, 13, 2);
					astrEncryptionKey[intI + 7] = Strings.Mid(strEncryptionKey, 15, 2);
					astrEncryptionKey[intI + 8] = Strings.Mid(strEncryptionKey, 17, 2);
					astrEncryptionKey[intI + 9] = Strings.Mid(strEncryptionKey, 19, 2);
				}
			}
		}

		// Returns double
		private static double BinaryToDouble(string strData) {
			// Reads from the right, the last character being weight 1, and adds 2^position for
			// each "1"; any other character counts as 0. "1010" gives 2 + 8 = 10, and an empty
			// string gives 0.
			double returnValue = 0;
			double dblValue = 0;
			long bytepointer = 0;
			while (Strings.Len(strData) != 0) {
				dblValue = Conversions.ToDouble(Operators.AddObject(dblValue, Interaction.IIf(Operators.CompareString(Strings.Right(strData, 1), "1", false) == 0, Math.Pow(2, bytepointer), 0)));
				strData = Strings.Left(strData, Strings.Len(strData) - 1);
				bytepointer = bytepointer + 1;
			}
			returnValue = dblValue;
			return returnValue;
		}

		// Returns string
		private static string DoubleToBinary(double dblData) {
			// Builds the bits most significant first, testing upward while 2^position does not
			// exceed the value. 5 gives "101", 10 gives "1010" and 0 gives an empty string, which
			// is why DecryptWithALP pads to eight.
			string returnValue = default(string);
			long bytepointer = 0;
			string strData = "";
			for (bytepointer = 0; Math.Pow(2, bytepointer) <= dblData; bytepointer++) {
				// read until 2 power to byte position exceeds the dblData
				// read off the mask each iteration till
				strData = Conversions.ToString(Operators.AddObject(Interaction.IIf(((long)Math.Round(Math.Pow(2, (double)bytepointer)) & (long)Math.Round(dblData)) > 0, "1", "0"), strData));
			}
			returnValue = strData;
			return returnValue;
		}

		// Returns string
		private static string HexToString(string strData) {
			// Turns each pair of hex digits into the character with that code, so "41" gives "A";
			// an odd last digit is left out.
			string returnString = "";
			while (Strings.Len(strData) >= 2) {
				returnString = returnString + Conversions.ToString(Strings.Chr((int)Conversions.ToLong("&H" + Strings.Left(strData, 2))));
				strData = Strings.Right(strData, strData.Length - 2);
			}
			return returnString;
		}

		// Returns string
		private static string StringToHex(string strData) {
			// The reverse of HexToString: every character becomes two zero-padded hex digits, so
			// "A" gives "41" and n characters give 2n digits.
			string returnString = "";
			while (Strings.Len(strData) != 0) {
				returnString = returnString + Strings.Right(new string('0', 2) + Conversion.Hex(Strings.Asc(Strings.Left(strData, 1))), 2);
				strData = Strings.Right(strData, strData.Length - 1);
			}
			return returnString;
		}

		// Returns string
		private static string ByteToString(ref byte[] bytData, long lngDataLength) {
			// Converts indexes 0 through lngDataLength inclusive, so it reads lngDataLength + 1
			// bytes. GetCSPDetails allocates its buffers one byte larger than the length it
			// passes, which keeps that last index inside the array.
			long lngCount = 0;
			string ret = "";
			for (lngCount = Information.LBound(bytData, 1); (lngCount <= (Information.LBound(bytData, 1) + lngDataLength)); lngCount++) {
				ret = ret + Conversions.ToString(Strings.Chr(bytData[Convert.ToInt32(lngCount)]));
			}
			return ret;
		}

		#region "Enryption and Decryption 128 Bit"

		/// <summary>
		/// This a wrapper class to call and utilize the Encryption Class Library.
		/// </summary>
		/// <remarks>Help on the implementation can be found here: 
		/// http://www.codeproject.com/KB/cpp/black_magic_15.aspx
		/// </remarks>

		public class SymmetricEncryption {
			// The key the program encrypts its stored settings with.
			public const string mconEncryptionKey = "f";

			/// <summary>
			/// Encrypts strData with the library's Rijndael provider, keyed by strKey, and returns
			/// the result in its hex form, which is exactly what Decrypt reads back. Failures are
			/// rethrown.
			/// </summary>
			public static string Encrypt(string strData, string strKey) {
				try {
					Encryption.Symmetric objSymmetricEncryption = new Encryption.Symmetric(Encryption.Symmetric.Provider.Rijndael, true);
					Encryption.Data objData = new EncryptionClassLibrary.Encryption.Data(strData);
					Encryption.Data objKey = new EncryptionClassLibrary.Encryption.Data(strKey);
					Encryption.Data objEncryptedData = objSymmetricEncryption.Encrypt(objData, objKey);
					string strEncryptedData = objEncryptedData.Hex.ToString();

					return strEncryptedData;
				} catch (Exception ex) {
					throw ex;
				}
			}

			/// <summary>
			/// Puts the hex text on an empty Data object, decrypts it with strKey and returns the
			/// plain text. IndexOutOfRangeException and FormatException derive from
			/// SystemException, which derives from Exception, so the handlers run from narrow to
			/// wide. All four give the same fixed message about license information, so the
			/// original cause does not reach the caller.
			/// </summary>
			public static string Decrypt(string strEncryptedData, string strKey) {
				try {
					Encryption.Symmetric objSymmetricEncryption = new Encryption.Symmetric(Encryption.Symmetric.Provider.Rijndael, true);
					Encryption.Data objKey = new EncryptionClassLibrary.Encryption.Data(strKey);
					Encryption.Data objEncryptedData = new Encryption.Data();
					objEncryptedData.Hex = strEncryptedData;
					Encryption.Data objDecryptedData = objSymmetricEncryption.Decrypt(objEncryptedData, objKey);
					string strDecryptedData = objDecryptedData.ToString();

					return strDecryptedData;
				} catch (IndexOutOfRangeException ex1) {
					throw new Exception("License information is incorrect. Please contact the vendor support desk at 555-0100");
				} catch (FormatException ex2) {
					throw new Exception("License information is incorrect. Please contact the vendor support desk at 555-0100");
				} catch (SystemException ex3) {
					throw new Exception("License information is incorrect. Please contact the vendor support desk at 555-0100");
				} catch (Exception ex4) {
					throw new Exception("License information is incorrect. Please contact the vendor support desk at 555-0100");
				}
			}
		}

		#endregion
	}
}
