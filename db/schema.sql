-- Zenbevel database: tables, views, functions and procedures that the program's SQL names.
-- T-SQL in GO batches, as run on SQL Server (here through the SQL Server stand-in in stubs/SqlServer:
--   dotnet <SqlServer.dll> --script db/schema.sql --database Zenbevel).
-- Column types follow how the code writes and reads each column (model property types, SqlDbTypes,
-- reader conversions); keys the code reads back with IDENT_CURRENT/@@IDENTITY are IDENTITY columns.
-- The start-up rows are in db/seed.sql.


CREATE TABLE [dbo].[cboBudgetPeriod] (
    [budget_period_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [field_code] nvarchar(100) NULL,
    [sort_order] int NULL,
    [comments] nvarchar(max) NULL,
    [read_only] nvarchar(50) NULL
)
GO

CREATE TABLE [dbo].[cboDeliveryMedia] (
    [Delivery_Media_ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [sort_order] int NULL
)
GO

CREATE TABLE [dbo].[cboDiscountTypes] (
    [discount_type_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [field_code] nvarchar(100) NULL,
    [sort_order] int NULL,
    [comments] nvarchar(max) NULL,
    [readonly] nvarchar(50) NULL
)
GO

CREATE TABLE [dbo].[cboProductAcquireType] (
    [Product_Acquire_Type_ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [field_code] nvarchar(100) NULL,
    [sort_order] int NULL,
    [comments] nvarchar(max) NULL,
    [readonly] nvarchar(50) NULL
)
GO

CREATE TABLE [dbo].[cboProductGender] (
    [Product_Gender_ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [field_code] nvarchar(100) NULL,
    [sort_order] int NULL,
    [comments] nvarchar(max) NULL,
    [readonly] nvarchar(50) NULL
)
GO

CREATE TABLE [dbo].[cboProductLifeType] (
    [Product_Life_Type_ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [field_code] nvarchar(100) NULL,
    [sort_order] int NULL,
    [comments] nvarchar(max) NULL,
    [readonly] nvarchar(50) NULL
)
GO

CREATE TABLE [dbo].[cboProductManufacturedBy] (
    [Product_Manufactured_By_Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL
)
GO

CREATE TABLE [dbo].[cboProductPurchaseType] (
    [Product_Purchase_Type_ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL
)
GO

CREATE TABLE [dbo].[cboSTRStatus] (
    [STRStatus_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [Group_Type] nvarchar(50) NULL,
    [sort_order] int NULL
)
GO

CREATE TABLE [dbo].[cboTableCollection] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [cboID] int NULL,
    [cboTableName] nvarchar(100) NULL,
    [sortorder] int NULL,
    [comments] nvarchar(max) NULL,
    [readonly] nvarchar(50) NULL,
    [ENGL_US] nvarchar(250) NULL,
    [URDU_PK] nvarchar(250) NULL,
    [ARABIC_UAE] nvarchar(250) NULL
)
GO

CREATE TABLE [dbo].[tblAccountShopBAB] (
    [account_shop_BAB_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [account_id] int NULL,
    [Accumulative_balance] decimal(18,2) NULL DEFAULT (0),
    [budget] decimal(18,2) NULL,
    [Comments] nvarchar(max) NULL,
    [Account_Balance] decimal(18,2) NULL
)
GO

CREATE TABLE [dbo].[tblAccountTransactions] (
    [account_record_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [account_id] int NULL,
    [amount] decimal(18,2) NULL,
    [transaction_date] datetime NULL,
    [transaction_time] datetime NULL,
    [pos_code] nvarchar(100) NULL,
    [credit_for] nvarchar(100) NULL,
    [Comments] nvarchar(max) NULL,
    [isCreditSales] bit NULL,
    [sale_id] int NULL,
    [Entity_id] int NULL,
    [cc_commission] decimal(18,2) NULL,
    [Transaction_Entity] nvarchar(250) NULL,
    [customer_order_id] int NULL,
    [erf_id] int NULL
)
GO

CREATE TABLE [dbo].[tblActivityLog] (
    [log_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NOT NULL,
    [form_caption] varchar(250) NULL,
    [form_action] varchar(250) NULL,
    [user_id] int NULL,
    [action_date] datetime NULL,
    [log_ref] varchar(250) NULL,
    [ref_type] varchar(250) NULL,
    [log_group] varchar(250) NULL,
    [rowguid] uniqueidentifier NOT NULL DEFAULT (newid())
)
GO

CREATE TABLE [dbo].[tblAdvanceOrder] (
    [order_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [order_status] int NULL,
    [member_id] int NULL,
    [order_date] datetime NULL,
    [order_ref_no] nvarchar(100) NULL,
    [order_no] int NULL,
    [due_date] datetime NULL,
    [order_Comment] nvarchar(max) NULL,
    [transaction_time] datetime NULL
)
GO

CREATE TABLE [dbo].[tblAdvanceOrderDetail] (
    [order_detail_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [order_id] int NULL,
    [shop_id] int NULL,
    [qty] decimal(18,2) NULL,
    [unit_price] decimal(18,2) NULL,
    [product_Item_ID] int NULL
)
GO

CREATE TABLE [dbo].[tblAlertMessages] (
    [Message_Log_ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Message_To] nvarchar(max) NULL,
    [Message_Title] nvarchar(250) NULL,
    [Message_Body] nvarchar(max) NULL,
    [Message_Type] nvarchar(250) NULL,
    [Attachment_Path] nvarchar(max) NULL
)
GO

CREATE TABLE [dbo].[tblAlertsMaster] (
    [Alert_Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Daily] bit NULL,
    [Weekly] bit NULL,
    [Monthly] bit NULL,
    [Alert_Name] nvarchar(250) NULL,
    [user_list] nvarchar(max) NULL,
    [report_template_list] nvarchar(max) NULL,
    [alert_type] nvarchar(50) NULL,
    [creation_date] datetime NULL
)
GO

CREATE TABLE [dbo].[tblBarcodePrinterTemplate] (
    [bpID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [bpDesc] nvarchar(250) NULL,
    [bpColumn] int NULL,
    [bpMaxLength] int NULL,
    [bpPrinter] nvarchar(250) NULL,
    [bpPrinterPort] nvarchar(250) NULL,
    [bpLabelWidth] int NULL,
    [bpLabelHeight] int NULL,
    [bpBarType] int NULL,
    [bpXDistance] int NULL,
    [bpBarX] int NULL,
    [bpBarY] int NULL,
    [bpBarHeight] int NULL,
    [bpBarReadable] nvarchar(10) NULL,
    [bpBarRotation] int NULL,
    [bpBarNarrow] int NULL,
    [bpBarWide] int NULL
)
GO

CREATE TABLE [dbo].[tblBarcodePrinterTemplateDetail] (
    [bpDetailID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [bpLabelField] nvarchar(250) NULL,
    [bpID] int NULL,
    [bpPrintOnLabel] bit NULL,
    [bpXPosition] int NULL,
    [bpYPosition] int NULL,
    [bpFont] nvarchar(250) NULL,
    [bpFontWidth] int NULL,
    [bpFontHeight] int NULL,
    [bpRotation] int NULL,
    [bpFieldWidth] int NULL,
    [bpFieldHeight] int NULL,
    [bpFieldLength] int NULL,
    [bpPrefix] nvarchar(250) NULL
)
GO

CREATE TABLE [dbo].[tblBatchIntro] (
    [Batch_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Batch_No] nvarchar(100) NULL,
    [Shop_Description] nvarchar(max) NULL,
    [Weight] decimal(18,2) NULL,
    [Quantity] decimal(18,2) NULL,
    [Batch_Date] datetime NULL,
    [GRN_No] nvarchar(100) NULL,
    [Remarks] nvarchar(max) NULL
)
GO

CREATE TABLE [dbo].[tblBulkImportData] (
    [Table_name] nvarchar(250) NULL,
    [TblPk_ID] int NULL,
    [Import_date] datetime NULL
)
GO

CREATE TABLE [dbo].[tblCampaignMembers] (
    [member_type_id] int NULL,
    [member_id] int NULL,
    [Date] datetime NULL,
    [shop_id] int NULL,
    [Creation_date] datetime NULL,
    [Modification_date] datetime NULL
)
GO

CREATE TABLE [dbo].[tblCardDispatchCategory] (
    [id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Name] nvarchar(250) NULL,
    [Remarks] nvarchar(max) NULL
)
GO

CREATE TABLE [dbo].[tblComputerList] (
    [computer_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [computer_name] nvarchar(100) NULL,
    [POS_Code] nvarchar(50) NULL,
    [ISHeadOfficeComputer] bit NULL,
    [computer_Type] nvarchar(50) NULL,
    [InvoiceType] nvarchar(50) NULL,
    [InvoicePrinterName] nvarchar(250) NULL,
    [TopMargin] decimal(18,2) NULL,
    [BottomMargin] decimal(18,2) NULL,
    [LeftMargin] decimal(18,2) NULL,
    [RightMargin] decimal(18,2) NULL,
    [InvoiceHeight] int NULL,
    [InvoiceWidth] int NULL,
    [NP_Till] bit NULL,
    [PortInfo] nvarchar(max) NULL,
    [License] nvarchar(250) NULL,
    [ID] int NULL
)
GO

CREATE TABLE [dbo].[tblConflictPrevention] (
    [product_price_id] int NULL,
    [product_item_id] int NULL,
    [product_size_id] int NULL,
    [Product_combinition_id] int NULL
)
GO

CREATE TABLE [dbo].[tblCustomToolbar] (
    [Pk_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [group_id] int NULL,
    [button_index] int NULL,
    [Link_screen_name] nvarchar(250) NULL,
    [Caption] nvarchar(250) NULL,
    [ToolTip] nvarchar(250) NULL,
    [Status] bit NULL,
    [ButtonImage] image NULL,
    [Width] int NULL,
    [Height] int NULL,
    [sort_order] int NULL
)
GO

CREATE TABLE [dbo].[tblDashBoardConfiguration] (
    [Dash_Board_Key] nvarchar(250) NULL,
    [Dash_Board_Value] nvarchar(250) NULL,
    [Sort_Order] int NULL
)
GO

CREATE TABLE [dbo].[TblDATALOG] (
    [time_stamp] datetime NULL,
    [sql_type] nvarchar(10) NULL,
    [table_name] nvarchar(50) NULL,
    [sql_statement] nvarchar(max) NULL,
    [user_id] int NULL,
    [Shop_ids] nvarchar(max) NULL
)
GO

CREATE TABLE [dbo].[tblDefAccountHeads] (
    [account_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [account_type] nvarchar(50) NULL,
    [field_code] nvarchar(100) NULL,
    [sort_order] int NULL,
    [comments] nvarchar(max) NULL,
    [ReadOnly] nvarchar(50) NULL,
    [entity_id] int NULL,
    [credit_for] nvarchar(250) NULL,
    [shop_id] int NULL
)
GO

CREATE TABLE [dbo].[tblDefAgeGroups] (
    [age_group_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [line_item_id] int NULL,
    [field_code] nvarchar(100) NULL,
    [comments] nvarchar(max) NULL,
    [sort_order] int NULL,
    [readonly] nvarchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblDefCalendarSeasons] (
    [calendar_season_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [field_code] nvarchar(100) NULL,
    [start_season] nvarchar(250) NULL,
    [end_season] nvarchar(250) NULL,
    [sort_order] int NULL,
    [comments] nvarchar(max) NULL,
    [readonly] nvarchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblDefCategory] (
    [category_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [line_item_id] int NULL,
    [field_code] nvarchar(100) NULL,
    [sort_order] int NULL,
    [comments] nvarchar(max) NULL,
    [readonly] nvarchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblDefCities] (
    [city_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [sort_order] int NULL,
    [field_code] nvarchar(100) NULL,
    [comments] nvarchar(max) NULL,
    [readonly] nvarchar(50) NULL,
    [City_Preference] nvarchar(100) NULL
)
GO

CREATE TABLE [dbo].[tblDefCityAreas] (
    [City_Area_ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [city_id] int NULL,
    [field_code] nvarchar(100) NULL,
    [sort_order] int NULL,
    [comments] nvarchar(max) NULL,
    [readonly] nvarchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblDefCombinitions] (
    [combinition_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_code] nvarchar(100) NULL,
    [field_name] nvarchar(250) NULL,
    [sort_order] int NULL,
    [line_item_id] int NULL,
    [readonly] nvarchar(50) NULL,
    [comments] nvarchar(max) NULL,
    [code] nvarchar(100) NULL,
    [name] nvarchar(250) NULL
)
GO

CREATE TABLE [dbo].[tblDefCreditCards] (
    [credit_card_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [field_code] nvarchar(100) NULL,
    [sort_order] int NULL,
    [comments] nvarchar(max) NULL,
    [readonly] nvarchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblDefDefects] (
    [defect_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [field_code] nvarchar(100) NULL,
    [line_item_id] int NULL,
    [sort_order] int NULL,
    [comments] nvarchar(max) NULL,
    [readonly] nvarchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblDefDiscountProducts] (
    [discount_product_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Product_Item_ID] int NULL,
    [discount_id] int NULL,
    [discount] decimal(18,2) NULL,
    [discount_type] nvarchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblDefDiscounts] (
    [discount_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [discount_end_date] datetime NULL,
    [discount_start_date] datetime NULL,
    [discount_type] nvarchar(50) NULL,
    [discount] decimal(18,2) NULL,
    [which_products] nvarchar(max) NULL,
    [which_shops] nvarchar(max) NULL,
    [discount_name] nvarchar(250) NULL,
    [charged_to] int NULL,
    [discount_duration] int NULL,
    [mkt_applicable_for] nvarchar(50) NULL,
    [discount_code] nvarchar(100) NULL,
    [sort_order] int NULL,
    [discount_category] nvarchar(50) NULL,
    [discount_start_time] datetime NULL,
    [discount_end_time] datetime NULL,
    [Is_All_Time] bit NULL,
    [Is_All_Days] bit NULL,
    [Days_of_Weeks] nvarchar(max) NULL,
    [comments] nvarchar(max) NULL,
    [readonly] nvarchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblDefDiscountShops] (
    [discount_shop_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [discount_id] int NULL,
    [shop_id] int NULL
)
GO

CREATE TABLE [dbo].[tblDefEmployeeType] (
    [employee_type_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [field_code] nvarchar(100) NULL,
    [sort_order] int NULL,
    [comments] nvarchar(max) NULL,
    [readonly] nvarchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblDefGroupPolicy] (
    [Group_policyID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [member_type_id] int NULL,
    [Switch_after_points] decimal(18,2) NULL,
    [Policy_Name] nvarchar(250) NULL,
    [Cash_Discount] decimal(18,2) NULL,
    [Points] decimal(18,2) NULL,
    [SwitchTo] nvarchar(250) NULL,
    [One_point_equal] decimal(18,2) NULL,
    [Min_pointOf_Redemption] decimal(18,2) NULL,
    [Nearto_Expire] decimal(18,2) NULL
)
GO

CREATE TABLE [dbo].[tblDefLineItems] (
    [line_item_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [product_code] nvarchar(50) NULL,
    [sort_order] int NULL,
    [field_name] nvarchar(250) NULL,
    [IsAssortmentEnabled] bit NULL,
    [comments] nvarchar(max) NULL,
    [gl_acc_LineItem] int NULL,
    [field_code] nvarchar(100) NULL,
    [readonly] nvarchar(50) NULL,
    [integrated_with_gl] bit NULL
)
GO

CREATE TABLE [dbo].[tblDefLocations] (
    [location_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [parent_location_id] int NULL,
    [shop_id] int NULL,
    [field_name] nvarchar(250) NULL,
    [field_code] nvarchar(100) NULL,
    [sort_order] int NULL,
    [comments] nvarchar(max) NULL
)
GO

CREATE TABLE [dbo].[tblDefMemberCardRenewal] (
    [shop_id] int NULL,
    [Prev_card_status_id] int NULL,
    [PrevCard_id] int NULL,
    [Renewal_Date] datetime NULL,
    [Remarks] nvarchar(max) NULL,
    [Creation_date] datetime NULL,
    [Modification_date] datetime NULL,
    [member_id] int NULL,
    [Customer_id] int NULL
)
GO

CREATE TABLE [dbo].[tblDefMembershipGroups] (
    [group_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [field_code] nvarchar(100) NULL,
    [sort_order] int NULL,
    [comments] nvarchar(max) NULL,
    [readonly] nvarchar(50) NULL,
    [group_discount] decimal(18,2) NULL
)
GO

CREATE TABLE [dbo].[tblDefMemberTypes] (
    [member_type_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [percentage_code] nvarchar(50) NULL,
    [discount_percentage] decimal(18,2) NULL,
    [field_name] nvarchar(250) NULL,
    [comments] nvarchar(max) NULL,
    [field_code] nvarchar(100) NULL,
    [sort_order] int NULL,
    [default_type] bit NULL,
    [EarningPointsPercentage] decimal(18,2) NULL,
    [readonly] nvarchar(50) NULL,
    [IsActive] bit NULL,
    [TypeCategoryID] int NULL
)
GO

CREATE TABLE [dbo].[tblDefPackagingCodes] (
    [Packaging_Code_Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [line_item_id] int NULL,
    [field_code] nvarchar(100) NULL,
    [sort_order] int NULL,
    [comments] nvarchar(max) NULL,
    [readonly] nvarchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblDefProdInvTemplateDetails] (
    [template_name] nvarchar(250) NULL,
    [shop_id] int NULL,
    [min_level] decimal(18,2) NULL,
    [opt_level] decimal(18,2) NULL,
    [max_level] decimal(18,2) NULL,
    [reorder_level] decimal(18,2) NULL
)
GO

CREATE TABLE [dbo].[tblDefProductAssembly] (
    [Product_Assembly_ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Product_Item_ID_Assembly] int NULL,
    [Product_Item_ID_Part] int NULL,
    [Quantity] decimal(18,2) NULL,
    [Start_Date] datetime NULL
)
GO

CREATE TABLE [dbo].[tblDefProductCombinitions] (
    [product_combinition_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [product_id] int NULL
)
GO

CREATE TABLE [dbo].[tblDefProductGroups] (
    [product_group_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [line_item_id] int NULL,
    [field_code] nvarchar(100) NULL,
    [sort_order] int NULL,
    [comments] nvarchar(max) NULL,
    [readonly] nvarchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblDefProductInvLevelNBlock] (
    [product_inventory_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [Product_Item_ID] int NULL,
    [min_level] decimal(18,2) NULL,
    [max_level] decimal(18,2) NULL,
    [opt_level] decimal(18,2) NULL,
    [Reorder_Point] decimal(18,2) NULL
)
GO

CREATE TABLE [dbo].[tblDefProductPrice] (
    [product_price_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [product_item_id] int NULL,
    [product_price] decimal(18,2) NULL,
    [end_date] datetime NULL,
    [start_date] datetime NULL,
    [readonly] nvarchar(50) NULL,
    [Product_ID] int NULL
)
GO

CREATE TABLE [dbo].[tblDefProductPriceCustomerBased] (
    [customer_product_price_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Price] decimal(18,2) NULL,
    [customer_id] int NULL,
    [Item_id] int NULL,
    [Last_updated] datetime NULL,
    [shop_id] int NULL
)
GO

CREATE TABLE [dbo].[tblDefProductPriceShopBased] (
    [Shop_product_price_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Shop_id] int NULL,
    [Price] decimal(18,2) NULL,
    [Item_Id] int NULL,
    [Last_updated] datetime NULL
)
GO

CREATE TABLE [dbo].[tblDefProducts] (
    [product_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Product_number] nvarchar(100) NULL,
    [item_name] nvarchar(250) NULL,
    [line_item_id] int NULL,
    [status] int NULL,
    [sort_order] int NULL,
    [Product_code] nvarchar(100) NULL,
    [category_id] int NULL,
    [Product_group_id] int NULL,
    [subcategory_id] int NULL,
    [Cost_Type] int NULL,
    [supplier_id] int NULL,
    [Gender] int NULL,
    [product_life_type] int NULL,
    [Pur_Con_factor] decimal(18,2) NULL,
    [calendar_season_id] int NULL,
    [Packaging_code_id] int NULL,
    [Purchase_type] int NULL,
    [Technical_details] nvarchar(max) NULL,
    [Value_addition_by_ID] int NULL,
    [Age_groups_id] int NULL,
    [vat] decimal(18,2) NULL,
    [Barcode_Print] bit NULL,
    [IsUserDefine] bit NULL,
    [Basic_designed] int NULL,
    [Average_cost] decimal(18,2) NULL,
    [Manufacture_type] int NULL,
    [Creation_Date] datetime NULL,
    [Pur_Con_Unit] int NULL,
    [Other_Code] nvarchar(100) NULL,
    [Acquire_type] int NULL,
    [Product_Pic] nvarchar(500) NULL,
    [Sale_Tax] decimal(18,2) NULL,
    [vat_type] nvarchar(50) NULL,
    [number_of_pieces] int NULL,
    [Tax_At_Retail_Price] bit NULL,
    [Product_Thumbnail] nvarchar(500) NULL,
    [IsDefault] bit NULL,
    [mem_discount_criteria] nvarchar(50) NULL,
    [custom_discount] int NULL
)
GO

CREATE TABLE [dbo].[tblDefProductsDefaultValues] (
    [Product_Default_Value_ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [line_item_id] int NULL,
    [category_id] int NULL,
    [Gender] int NULL,
    [Average_cost] decimal(18,2) NULL,
    [product_life_type] int NULL,
    [calendar_season_id] int NULL,
    [Technical_details] nvarchar(max) NULL,
    [supplier_id] int NULL,
    [Basic_designed] int NULL,
    [Value_addition_by_ID] int NULL,
    [Product_group_id] int NULL,
    [Acquire_type] int NULL,
    [Manufacture_type] int NULL,
    [Purchase_type] int NULL,
    [Packaging_code_id] int NULL,
    [Age_groups_id] int NULL,
    [status] int NULL,
    [Creation_Date] datetime NULL,
    [subcategory_id] int NULL,
    [Barcode_Print] bit NULL,
    [Cost_type] int NULL,
    [sort_order] int NULL,
    [custom_discount] decimal(18,2) NULL,
    [number_of_pieces] int NULL
)
GO

CREATE TABLE [dbo].[tblDefProductValueAdditionBy] (
    [Value_Addition_By_ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_code] nvarchar(100) NULL,
    [field_name] nvarchar(250) NULL,
    [sort_order] int NULL,
    [comments] nvarchar(max) NULL,
    [readonly] nvarchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblDefScreenCustomization] (
    [ControlName] nvarchar(250) NULL,
    [ControlCaption] nvarchar(250) NULL,
    [FormID] int NULL,
    [Hidden] bit NULL,
    [SortOrder] int NULL
)
GO

CREATE TABLE [dbo].[tblDefSeasons] (
    [season_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [top_season] nvarchar(250) NULL,
    [field_name] nvarchar(250) NULL,
    [field_code] nvarchar(100) NULL,
    [sort_order] int NULL,
    [comments] nvarchar(max) NULL,
    [readonly] nvarchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblDefShopCommissionSharing] (
    [shop_commision_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [discount_id] int NULL,
    [discount_percentage] decimal(18,2) NULL,
    [start_date] datetime NULL,
    [End_Date] datetime NULL,
    [comments] nvarchar(max) NULL
)
GO

CREATE TABLE [dbo].[tblDefShopCreditCards] (
    [shop_credit_card_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [credit_card_id] int NULL,
    [shop_id] int NULL,
    [credit_card_commission] decimal(18,2) NULL,
    [comments] nvarchar(max) NULL,
    [sort_order] int NULL,
    [readonly] nvarchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblDefShopEmployees] (
    [shop_employee_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [field_Code] nvarchar(100) NULL,
    [shop_id] int NULL,
    [employee_type_id] int NULL,
    [readonly] nvarchar(50) NULL,
    [salary] decimal(18,2) NULL,
    [end_date] datetime NULL,
    [IsSalesperson] int NULL,
    [start_date] datetime NULL,
    [sort_order] int NULL
)
GO

CREATE TABLE [dbo].[tblDefShopExpenseSharing] (
    [account_id] int NULL,
    [shop_id] int NULL,
    [sharing_percentage] decimal(18,2) NULL,
    [start_date] datetime NULL
)
GO

CREATE TABLE [dbo].[tblDefShopGroups] (
    [shop_group_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [field_code] nvarchar(100) NULL,
    [sort_order] int NULL,
    [comments] nvarchar(max) NULL,
    [readonly] nvarchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblDefShopOpenBalance] (
    [shop_open_balance_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [transaction_time] datetime NULL,
    [closing_balance] decimal(18,2) NULL,
    [dated] datetime NULL,
    [Cash_difference] decimal(18,2) NULL,
    [Frenchise_Closing_PayableTo_HO] decimal(18,2) NULL,
    [Daily_Transaction_Closed] bit NULL,
    [sdr_ref_id] int NULL,
    [opening_balance] decimal(18,2) NULL,
    [Comments] nvarchar(max) NULL,
    [Physical_Cash] decimal(18,2) NULL,
    [Cash_Submitted] decimal(18,2) NULL,
    [System_Cash] decimal(18,2) NULL,
    [voucher_list_new] nvarchar(max) NULL
)
GO

CREATE TABLE [dbo].[tblDefShopPriorityTemplate] (
    [shop_priority_template_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [template_name] nvarchar(250) NULL,
    [shop_id] int NULL,
    [shop_priority] int NULL
)
GO

CREATE TABLE [dbo].[tblDefShops] (
    [shop_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_code] nvarchar(50) NULL,
    [shop_name] nvarchar(250) NULL,
    [shop_group_id] int NULL,
    [sort_order] int NULL,
    [ShopMembershipCode] nvarchar(100) NULL,
    [STN_no] nvarchar(100) NULL,
    [NTN_no] nvarchar(100) NULL,
    [address] nvarchar(max) NULL,
    [phone1] nvarchar(100) NULL,
    [ownership] int NULL,
    [print_NTN] bit NULL,
    [IsReplecatedShop] bit NULL DEFAULT (0),
    [Print_STN] bit NULL,
    [STPercentage] decimal(18,2) NULL,
    [ITPercentage] decimal(18,2) NULL,
    [city_id] int NULL,
    [shop_type] int NULL,
    [gl_acc_cash_in_hand] int NULL,
    [shop_priority] int NULL,
    [shop_email] nvarchar(250) NULL,
    [phone2] nvarchar(100) NULL,
    [comments] nvarchar(max) NULL,
    [STApplicable] bit NULL,
    [gl_acc_sale] int NULL,
    [gl_acc_cr_card_rec] int NULL,
    [last_membership_no] int NULL,
    [opening_date] datetime NULL,
    [gl_acc_expense] int NULL,
    [gl_acc_COGS] int NULL,
    [membership_from] int NULL,
    [membership_to] int NULL,
    [new_item_in_str_dispatch] bit NULL,
    [closing_Date] datetime NULL,
    [member_fee_exemption] bit NULL,
    [fee_exempt_sdate] datetime NULL,
    [fee_exempt_edate] datetime NULL,
    [last_Invoice] int NULL,
    [physical_audit_implement] bit NULL,
    [isWholeSales] bit NULL,
    [IsMembershipSecurity] bit NULL,
    [isInvoiceHolding] bit NULL,
    [gl_acc_phy_audit_expense] int NULL,
    [gl_shop_code] nvarchar(100) NULL
)
GO

CREATE TABLE [dbo].[tblDefShopSeasons] (
    [shop_season_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [season_id] int NULL,
    [shop_id] int NULL,
    [sort_order] int NULL,
    [readonly] nvarchar(50) NULL,
    [comments] nvarchar(max) NULL,
    [start_date_day] int NULL,
    [start_date_month] int NULL,
    [end_date_day] int NULL,
    [end_date_month] int NULL
)
GO

CREATE TABLE [dbo].[tblDefSizes] (
    [size_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_code] nvarchar(100) NULL,
    [field_name] nvarchar(250) NULL,
    [sort_order] int NULL,
    [line_item_id] int NULL,
    [readonly] nvarchar(50) NULL,
    [comments] nvarchar(max) NULL
)
GO

CREATE TABLE [dbo].[tblDefSTRTemplate] (
    [str_template_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [line_item_id] int NULL,
    [comments] nvarchar(max) NULL
)
GO

CREATE TABLE [dbo].[tblDefSTRTemplateDetails] (
    [shop_id] int NULL,
    [size_id] int NULL,
    [str_template_id] int NULL,
    [quantity] decimal(18,2) NULL
)
GO

CREATE TABLE [dbo].[tblDefSuppliers] (
    [supplier_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [field_code] nvarchar(100) NULL,
    [mobile] nvarchar(100) NULL,
    [address] nvarchar(max) NULL,
    [Contact_Person] nvarchar(250) NULL,
    [Supplier_NTN] nvarchar(100) NULL,
    [phone1] nvarchar(100) NULL,
    [EMail] nvarchar(250) NULL,
    [gl_acc_supplier] int NULL,
    [sort_order] int NULL,
    [comments] nvarchar(max) NULL,
    [phone2] nvarchar(100) NULL,
    [fax] nvarchar(100) NULL,
    [READONLY] nvarchar(50) NULL,
    [supplier_City] nvarchar(250) NULL
)
GO

CREATE TABLE [dbo].[tblDefTemplate] (
    [Template_Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_code] nvarchar(100) NULL,
    [line_item_id] int NULL,
    [field_name] nvarchar(250) NULL,
    [sort_order] int NULL
)
GO

CREATE TABLE [dbo].[tblDefTouchGroupProduct] (
    [Touch_Group_ID] int NULL,
    [TouchProduct_Name] nvarchar(250) NULL,
    [Touch_Product_order] int NULL,
    [TouchProduct_Item_ID] int NULL
)
GO

CREATE TABLE [dbo].[tblDefTouchGroups] (
    [Touch_Group_ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Touch_Group_Name] nvarchar(250) NULL,
    [Touch_Group_Order] int NULL
)
GO

CREATE TABLE [dbo].[tblDefWastages] (
    [wastage_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [field_name] nvarchar(250) NULL,
    [Field_Code] nvarchar(100) NULL
)
GO

CREATE TABLE [dbo].[tblDispatchManagment] (
    [Dispatch_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Batch_id] int NULL,
    [Gate_pass_no] nvarchar(100) NULL,
    [Quantity] decimal(18,2) NULL,
    [Date] datetime NULL,
    [Trans_Type_id] int NULL,
    [Remarks] nvarchar(max) NULL
)
GO

CREATE TABLE [dbo].[tblDispatchOrder] (
    [dispatch_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [dispatch_date] datetime NULL,
    [order_id] int NULL,
    [dispatch_ref_no] nvarchar(100) NULL,
    [dispatch_status] int NULL,
    [dispatch_no] int NULL,
    [member_id] int NULL,
    [dispatch_Comment] nvarchar(max) NULL
)
GO

CREATE TABLE [dbo].[tblDispatchOrderDetail] (
    [dispatch_detail_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [dispatch_id] int NULL,
    [qty] decimal(18,2) NULL,
    [unit_price] decimal(18,2) NULL,
    [product_Item_ID] int NULL
)
GO

CREATE TABLE [dbo].[tblEmployeeAttendance] (
    [Employee_Attendance_ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Employee_ID] int NULL,
    [Shop_ID] int NULL,
    [Attendance_Date] datetime NULL,
    [Time_OUT] datetime NULL,
    [Time_IN] datetime NULL,
    [Status] int NULL,
    [Comments] nvarchar(max) NULL
)
GO

CREATE TABLE [dbo].[tblExchangeRequestItems] (
    [erf_item_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [erf_id] int NULL,
    [product_item_id] int NULL,
    [disp_to_ho_date] datetime NULL,
    [recv_at_ho_date] datetime NULL,
    [decision_at_ho_date] datetime NULL,
    [send_to_shop_date] datetime NULL,
    [verify_at_ho_date] datetime NULL,
    [recv_at_shop_from_ho_date] datetime NULL,
    [close_at_shop_date] datetime NULL,
    [time_barred_date] datetime NULL,
    [Customer_comm] nvarchar(250) NULL,
    [Member_Percentage] decimal(18,2) NULL,
    [Pay_AT_shop_date] datetime NULL,
    [pay_at_shop_comm] nvarchar(250) NULL,
    [ho_decision] nvarchar(250) NULL,
    [decision_at_ho_comm] nvarchar(250) NULL,
    [Close_at_shop_comm] nvarchar(250) NULL,
    [time_barred_comm] nvarchar(250) NULL,
    [verify_at_ho_comm] nvarchar(250) NULL,
    [Current_Price] decimal(18,2) NULL,
    [Discount] decimal(18,2) NULL
)
GO

CREATE TABLE [dbo].[tblExchangeRequests] (
    [erf_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [issue_date] datetime NULL,
    [member_id] int NULL,
    [erf_no] nvarchar(100) NULL,
    [Comments] nvarchar(max) NULL,
    [Sale_ID] int NULL,
    [Machine] nvarchar(50) NULL,
    [Hand] nvarchar(50) NULL,
    [Dry_Clean] nvarchar(50) NULL,
    [Bleached] nvarchar(50) NULL,
    [Rubbed] nvarchar(50) NULL,
    [Tumbler] nvarchar(50) NULL,
    [Sun] nvarchar(50) NULL,
    [Shade] nvarchar(50) NULL,
    [Dryer] nvarchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblGlCOAMainSubSub] (
    [main_sub_sub_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [sub_sub_code] nvarchar(100) NULL,
    [main_sub_id] int NULL,
    [sub_sub_title] nvarchar(250) NULL
)
GO

CREATE TABLE [dbo].[tblGlCOAMainSubSubDetail] (
    [coa_detail_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [detail_code] nvarchar(100) NULL,
    [detail_title] nvarchar(250) NULL,
    [main_sub_sub_id] int NULL,
    [end_date] datetime NULL
)
GO

CREATE TABLE [dbo].[tblGlConfiguration] (
    [config_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [config_name] nvarchar(250) NULL,
    [config_value] nvarchar(max) NULL,
    [config_no] int NULL
)
GO

CREATE TABLE [dbo].[tblGlDefFinancialYear] (
    [financial_year_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [start_date] datetime NULL,
    [end_date] datetime NULL
)
GO

CREATE TABLE [dbo].[tblGlDefFinancialYearstatus] (
    [status] nvarchar(250) NULL,
    [financial_year_id] int NULL,
    [location_id] int NULL
)
GO

CREATE TABLE [dbo].[tblGlDefLocation] (
    [location_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [location_code] nvarchar(100) NULL,
    [sort_order] int NULL
)
GO

CREATE TABLE [dbo].[tblGlDefVoucherType] (
    [voucher_type_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [voucher_type] nvarchar(250) NULL
)
GO

CREATE TABLE [dbo].[tblGlVoucher] (
    [voucher_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [finiancial_year_id] int NULL,
    [location_id] int NULL,
    [voucher_no] nvarchar(100) NULL,
    [voucher_date] datetime NULL,
    [shop_id] int NULL,
    [voucher_code] nvarchar(100) NULL,
    [voucher_type_id] int NULL,
    [voucher_month] nvarchar(10) NULL,
    [paid_to] nvarchar(250) NULL,
    [coa_detail_id] int NULL,
    [due_date] datetime NULL,
    [shop_code] nvarchar(100) NULL,
    [cheque_no] nvarchar(100) NULL,
    [cheque_date] datetime NULL,
    [post] nvarchar(250) NULL,
    [other_voucher] nvarchar(250) NULL,
    [Source] nvarchar(250) NULL
)
GO

CREATE TABLE [dbo].[tblGlVoucherDetail] (
    [voucher_detail_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [voucher_id] int NULL,
    [coa_detail_id] int NULL,
    [location_id] int NULL,
    [comments] nvarchar(max) NULL,
    [debit_amount] decimal(18,2) NULL,
    [credit_amount] decimal(18,2) NULL,
    [shop_id] int NULL,
    [cost_center_id] int NULL,
    [sp_refrence] nvarchar(100) NULL,
    [direction] int NULL
)
GO

CREATE TABLE [dbo].[tblGRNPosting] (
    [GRN_CostPosting_ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Posting_Date] datetime NULL,
    [Posting_Timestamp] datetime NULL,
    [UserName] nvarchar(250) NULL
)
GO

CREATE TABLE [dbo].[tblLanguageBasedControls] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [FormID] int NULL,
    [ControlType] nvarchar(50) NULL,
    [Urdu_PK] nvarchar(max) NULL,
    [Arabic_UAE] nvarchar(max) NULL,
    [ControlName] nvarchar(250) NULL,
    [ENGL_US] nvarchar(max) NULL
)
GO

CREATE TABLE [dbo].[tblMemberCardStatus] (
    [ID] int NULL,
    [Description] nvarchar(max) NULL
)
GO

CREATE TABLE [dbo].[tblMemberClosing] (
    [member_closing_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [member_id] int NULL,
    [closing_date] datetime NULL,
    [closing_balance] decimal(18,2) NULL,
    [shop_id] int NULL,
    [transcation_time] datetime NULL,
    [comments] nvarchar(max) NULL
)
GO

CREATE TABLE [dbo].[tblMemberInfo] (
    [member_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [member_no] int NULL,
    [shop_id] int NULL,
    [member_name] nvarchar(250) NULL,
    [card_duplicate_no] int NULL,
    [member_type_id] int NULL,
    [Member_Security_Code] nvarchar(100) NULL,
    [end_date] datetime NULL,
    [expiry_date] datetime NULL,
    [phone_Res] nvarchar(100) NULL,
    [status] nvarchar(50) NULL,
    [gl_acc_member] int NULL,
    [City_Area_ID] int NULL,
    [phone_Mobile] nvarchar(100) NULL,
    [credit_limit] decimal(18,2) NULL,
    [allow_credit] bit NULL,
    [start_date] datetime NULL,
    [group_id] int NULL,
    [mailing_status] int NULL,
    [phone_Off] nvarchar(100) NULL,
    [block_address] nvarchar(max) NULL,
    [country] nvarchar(250) NULL,
    [email] nvarchar(250) NULL,
    [nic_no] nvarchar(100) NULL,
    [member_ref_no] int NULL,
    [fee_exemption] bit NULL,
    [spouse_name] nvarchar(250) NULL,
    [City_ID] int NULL,
    [gender] nvarchar(50) NULL,
    [spouse_occupation] nvarchar(250) NULL,
    [house_address] nvarchar(max) NULL,
    [member_dob] datetime NULL,
    [member_anni] datetime NULL,
    [member_occupation] nvarchar(250) NULL,
    [street_address] nvarchar(max) NULL,
    [cust_Address] nvarchar(max) NULL,
    [comments] nvarchar(max) NULL,
    [family_code] nvarchar(100) NULL,
    [alternate_card_no] nvarchar(100) NULL,
    [member_redemption_shop_id] int NULL
)
GO

CREATE TABLE [dbo].[tblMemberPointsEarnings] (
    [points_earning_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [member_id] int NULL,
    [shop_id] int NULL,
    [sale_id] int NULL,
    [earned_points] decimal(18,2) NULL,
    [earning_date] datetime NULL
)
GO

CREATE TABLE [dbo].[tblMemberReceipts] (
    [pk_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [transaction_type] nvarchar(250) NULL,
    [shop_id] int NULL,
    [member_id] int NULL,
    [member_receipt_id] int NULL,
    [amount] decimal(18,2) NULL,
    [receipt_no] nvarchar(100) NULL,
    [payment_type_id] int NULL,
    [transaction_time] datetime NULL,
    [transaction_date] datetime NULL,
    [MemberShop_ID] int NULL,
    [comments] nvarchar(max) NULL,
    [bank_name] nvarchar(250) NULL,
    [cheque_no] nvarchar(100) NULL,
    [pos_code] nvarchar(100) NULL,
    [CreditCard_ID] int NULL
)
GO

CREATE TABLE [dbo].[tblMushroomCommon] (
    [mushroom_common_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [membership_fee] decimal(18,2) NULL,
    [renewal_fee] decimal(18,2) NULL,
    [membership_card_expiry] nvarchar(250) NULL,
    [Membership_Signature] image NULL,
    [expiry_service] nvarchar(250) NULL,
    [psr_expiry] nvarchar(250) NULL,
    [shop_priority_date] datetime NULL,
    [shop_priority_validity] nvarchar(250) NULL,
    [membership_duration] int NULL,
    [LM] int NULL,
    [TM] int NULL,
    [label_type] int NULL,
    [production_product_detail] nvarchar(250) NULL,
    [STR_product_name_report] nvarchar(250) NULL,
    [replication_status] int NULL
)
GO

CREATE TABLE [dbo].[tblPaymentType] (
    [payment_type_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [payment_type] nvarchar(250) NULL
)
GO

CREATE TABLE [dbo].[tblPhysicalInventoryChecks] (
    [pcheck_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [check_date] datetime NULL,
    [status] nvarchar(50) NULL,
    [user_id] int NULL
)
GO

CREATE TABLE [dbo].[tblPhysicalInventoryItems] (
    [pcheck_items_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [Physical_Quantity] decimal(18,2) NULL,
    [Product_Item_ID] int NULL,
    [System_Quantity] decimal(18,2) NULL,
    [pcheck_id] int NULL,
    [cost_price] decimal(18,2) NULL,
    [Product_price] decimal(18,2) NULL,
    [comments] nvarchar(max) NULL,
    [charged_to] nvarchar(250) NULL,
    [Display_Item] bit NULL,
    [Other_Discount_id] int NULL,
    [Other_Discount_amount] decimal(18,2) NULL,
    [mem_Discount_amount] decimal(18,2) NULL
)
GO

CREATE TABLE [dbo].[tblPosCashFlowReport] (
    [POS_Cash_Flow_ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Shop_ID] int NULL,
    [SDR_ID] int NULL,
    [SDR_Date] datetime NULL,
    [POS_name] nvarchar(250) NULL,
    [Updated_On] datetime NULL,
    [Pos_Msg] nvarchar(max) NULL,
    [Physical_Cash_5000] decimal(18,2) NULL,
    [Physical_Cash_1000] decimal(18,2) NULL,
    [Physical_Cash_500] decimal(18,2) NULL,
    [Physical_Cash_100] decimal(18,2) NULL,
    [Physical_Cash_50] decimal(18,2) NULL,
    [Physical_Cash_10] decimal(18,2) NULL,
    [Physical_Cash_Other] decimal(18,2) NULL,
    [shift_name] nvarchar(250) NULL,
    [Physical_Cash_5] decimal(18,2) NULL,
    [Submitted_Cash] decimal(18,2) NULL,
    [User_Name] nvarchar(250) NULL,
    [Physical_Cash_20] decimal(18,2) NULL,
    [Transaction_Time] datetime NULL,
    [Checked] bit NULL,
    [Checked_Date] datetime NULL,
    [Dated] datetime NULL
)
GO

CREATE TABLE [dbo].[tblPosOpeningBalance] (
    [Pos_open_balance_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Dated] datetime NULL,
    [Pos_name] nvarchar(250) NULL,
    [shop_id] int NULL,
    [closing_balance] decimal(18,2) NULL,
    [Pos_Ref_no] int NULL,
    [Physical_Cash] decimal(18,2) NULL,
    [Cash_Difference] decimal(18,2) NULL,
    [Opening_Balance] decimal(18,2) NULL,
    [System_cash] decimal(18,2) NULL,
    [comments] nvarchar(max) NULL,
    [transaction_time] datetime NULL
)
GO

CREATE TABLE [dbo].[tblProductionInventory] (
    [production_inventory_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [Product_Item_ID] int NULL,
    [transfer_quantity] decimal(18,2) NULL,
    [transaction_date] datetime NULL,
    [batch_type] nvarchar(50) NULL,
    [Batch_No] int NULL,
    [Product_Unit_Price] decimal(18,2) NULL,
    [Product_Discount_amount] decimal(18,2) NULL,
    [Purchase_qty] decimal(18,2) NULL,
    [Sale_Tax_Amount] decimal(18,2) NULL,
    [Gross_Unit_Price] decimal(18,2) NULL,
    [price] decimal(18,2) NULL,
    [WeightedAvgCost] decimal(18,2) NULL,
    [comments] nvarchar(max) NULL,
    [expiry_date] datetime NULL,
    [Purchase_factor] decimal(18,2) NULL,
    [pro_Weight] decimal(18,2) NULL,
    [Product_Sampling] decimal(18,2) NULL,
    [Product_scheme] decimal(18,2) NULL,
    [product_ref_no] nvarchar(100) NULL,
    [Product_distcount] decimal(18,2) NULL,
    [product_batch_no] nvarchar(100) NULL,
    [Purchase_Unit] nvarchar(250) NULL,
    [Tax_At_Retail_Price] bit NULL,
    [Sale_Tax] decimal(18,2) NULL,
    [Total_Expanse_PerUnit] decimal(18,2) NULL
)
GO

CREATE TABLE [dbo].[tblProductItem] (
    [Product_Item_ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Product_ID] int NULL,
    [Size_ID] int NULL,
    [Combinition_ID] int NULL,
    [Avg_Cost_Price] decimal(18,2) NULL,
    [CustomerSKUCode] nvarchar(100) NULL,
    [Product_Combinition_ID] int NULL
)
GO

CREATE TABLE [dbo].[tblProductsBlocked] (
    [Shop_ID] int NOT NULL,
    [Product_Item_ID] int NOT NULL,
    PRIMARY KEY ([Shop_ID], [Product_Item_ID])
)
GO

CREATE TABLE [dbo].[tblPurchaseOrderDetail] (
    [po_detail_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [po_id] int NULL,
    [product_item_id] int NULL,
    [Product_Unit_Price] decimal(18,2) NULL,
    [shop_id] int NULL,
    [po_qty] decimal(18,2) NULL,
    [SaleTax] decimal(18,2) NULL,
    [Net_Unit_Rate] decimal(18,2) NULL,
    [UserType] nvarchar(50) NULL,
    [Comments] nvarchar(max) NULL,
    [Purchase_Unit] nvarchar(250) NULL,
    [Purchase_factor] decimal(18,2) NULL,
    [Product_Retail_Price] decimal(18,2) NULL,
    [Supplier_Article_code] nvarchar(100) NULL
)
GO

CREATE TABLE [dbo].[tblPurchaseOrders] (
    [po_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [supplier_id] int NULL,
    [status] int NULL,
    [po_date] datetime NULL,
    [po_ref_no] nvarchar(100) NULL,
    [po_no] int NULL,
    [po_inv_level] nvarchar(50) NULL,
    [UserType] nvarchar(50) NULL,
    [Delivery_Date] datetime NULL,
    [po_type] nvarchar(50) NULL,
    [comments] nvarchar(max) NULL,
    [Destination_address] nvarchar(max) NULL,
    [Payment_Terms] nvarchar(250) NULL
)
GO

CREATE TABLE [dbo].[tblRCMSConfiguration] (
    [config_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [config_name] nvarchar(100) NULL,
    [config_value] nvarchar(max) NULL,
    [config_no] int NULL
)
GO

CREATE TABLE [dbo].[tblReportTemplateDetail] (
    [TEMPLATE_MAIN_ID] int NULL,
    [KEY_NAME] nvarchar(250) NULL,
    [KEY_VALUES] nvarchar(250) NULL
)
GO

CREATE TABLE [dbo].[tblReportTemplateMain] (
    [TEMPLATE_MAIN_ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [REPORT_REFERENCE] nvarchar(100) NULL,
    [TEMPLATE_NAME] nvarchar(250) NULL,
    [DEFAULT_FLAG] bit NULL,
    [DATE_TYPE_RANGE_FLAG_FROM] bit NULL,
    [RELATIVE_DAYS_FROM] int NULL,
    [FROM_DATE] datetime NULL,
    [DATE_TYPE_RANGE_FLAG_TO] bit NULL,
    [RELATIVE_DAYS_TO] int NULL,
    [TO_DATE] datetime NULL,
    [REPORT_TITLE_NAME] nvarchar(250) NULL,
    [BASIC_ADVANCE_QUERY_TYPE_FLAG] bit NULL,
    [ADVANCE_QUERY] nvarchar(max) NULL,
    [ADVANCE_COMMENTS] nvarchar(max) NULL,
    [LINE_ITEM] nvarchar(250) NULL,
    [CATEGORY] nvarchar(250) NULL,
    [GROUPS] nvarchar(250) NULL,
    [SHOPS] nvarchar(max) NULL,
    [SALESPERSON] nvarchar(250) NULL,
    [PRODUCT_BASE_ATTRIBUTE_1] nvarchar(250) NULL,
    [PRODUCT_BASE_ATTRIBUTE_2] nvarchar(250) NULL,
    [From_Product_code] nvarchar(100) NULL,
    [To_Product_Code] nvarchar(100) NULL
)
GO

CREATE TABLE [dbo].[tblRptControlDrugs] (
    [Date] datetime NULL,
    [Invoice No] char(10) NULL,
    [Qty] decimal(10,0) NULL,
    [Comments] char(250) NULL,
    [Invoice Type] char(15) NULL
)
GO

CREATE TABLE [dbo].[tblSales] (
    [invoice_no] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [sale_date] datetime NULL,
    [sale_id] int NULL,
    [credit_card_id] int NULL,
    [isMixSale] bit NULL,
    [member_id] int NULL,
    [isCreditSale] bit NULL,
    [pos_code] nvarchar(100) NULL,
    [NT_amount] decimal(18,2) NULL,
    [adjustment_amount] decimal(18,2) NULL,
    [memberShopID] int NULL,
    [Mark_Discount] decimal(18,2) NULL,
    [adjustment_comments] nvarchar(max) NULL,
    [employee_id] int NULL,
    [vat] decimal(18,2) NULL,
    [cust_cash] decimal(18,2) NULL,
    [cust_bal] decimal(18,2) NULL,
    [Card_amt] decimal(18,2) NULL,
    [GT_amount] decimal(18,2) NULL,
    [Cash_amt] decimal(18,2) NULL,
    [cust_name] nvarchar(250) NULL,
    [invoice_Type] nvarchar(50) NULL,
    [User_id] int NULL,
    [sale_ref_no] nvarchar(100) NULL,
    [external_ref_type] nvarchar(100) NULL,
    [external_ref_id] nvarchar(100) NULL,
    [member_no] nvarchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblSalesHolding] (
    [sale_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [credit_card_id] int NULL,
    [Cust_name] nvarchar(250) NULL,
    [sale_date] datetime NULL,
    [GT_amount] decimal(18,2) NULL,
    [adjustment_amount] decimal(18,2) NULL,
    [NT_amount] decimal(18,2) NULL,
    [isCreditSale] bit NULL,
    [vat] decimal(18,2) NULL,
    [memberShopID] int NULL,
    [member_id] int NULL,
    [employee_id] int NULL,
    [invoice_no] int NULL,
    [Mark_Discount] decimal(18,2) NULL,
    [adjustment_comments] nvarchar(max) NULL,
    [invoice_Type] nvarchar(50) NULL,
    [User_id] int NULL,
    [pos_Code] nvarchar(100) NULL,
    [sale_ref_no] nvarchar(100) NULL
)
GO

CREATE TABLE [dbo].[tblSalesLineItems] (
    [sale_line_item_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [qty] decimal(18,2) NULL,
    [shop_id] int NULL,
    [Product_Item_ID] int NULL,
    [sale_id] int NULL,
    [product_discount_amount] decimal(18,2) NULL,
    [mem_discount_amount] decimal(18,2) NULL,
    [Unit_price] decimal(18,2) NULL,
    [product_mkt_Discount] decimal(18,2) NULL,
    [product_adj_Discount] decimal(18,2) NULL,
    [is_return_item] bit NULL,
    [avg_Cost] decimal(18,2) NULL,
    [pro_weight] decimal(18,2) NULL,
    [pro_vat] decimal(18,2) NULL,
    [discount_id] int NULL,
    [Taged_Price] decimal(18,2) NULL,
    [product_batch_no] nvarchar(100) NULL,
    [CustomerDiscount] decimal(18,2) NULL,
    [MarketingDiscount] decimal(18,2) NULL,
    [Adjustment] decimal(18,2) NULL
)
GO

CREATE TABLE [dbo].[tblSalesLineItemsHolding] (
    [pro_weight] decimal(18,2) NULL,
    [sale_id] int NULL,
    [qty] decimal(18,2) NULL,
    [Unit_price] decimal(18,2) NULL,
    [product_discount_amount] decimal(18,2) NULL,
    [shop_id] int NULL,
    [pro_vat] decimal(18,2) NULL,
    [Product_Item_ID] int NULL,
    [product_batch_no] nvarchar(100) NULL,
    [avg_cost] decimal(18,2) NULL,
    [mem_discount_amount] decimal(18,2) NULL,
    [CustomerDiscount] decimal(18,2) NULL,
    [discount_ID] int NULL,
    [is_return_item] bit NULL
)
GO

CREATE TABLE [dbo].[tblSalesLineItemsNPTill] (
    [sale_line_item_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [qty] decimal(18,2) NULL,
    [sale_id] int NULL,
    [shop_id] int NULL,
    [pro_weight] decimal(18,2) NULL,
    [product_discount_amount] decimal(18,2) NULL,
    [product_adj_Discount] decimal(18,2) NULL,
    [mem_discount_amount] decimal(18,2) NULL,
    [Unit_price] decimal(18,2) NULL,
    [Product_Item_ID] int NULL,
    [pro_vat] decimal(18,2) NULL,
    [CustomerDiscount] decimal(18,2) NULL,
    [MarketingDiscount] decimal(18,2) NULL,
    [Adjustment] decimal(18,2) NULL,
    [product_batch_no] nvarchar(100) NULL,
    [avg_cost] decimal(18,2) NULL,
    [product_mkt_Discount] decimal(18,2) NULL,
    [discount_id] int NULL,
    [is_return_item] bit NULL
)
GO

CREATE TABLE [dbo].[tblSalesNPTill] (
    [invoice_no] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [sale_id] int NULL,
    [shop_id] int NULL,
    [credit_card_id] int NULL,
    [isCreditSale] bit NULL,
    [sale_date] datetime NULL,
    [cust_cash] decimal(18,2) NULL,
    [cust_bal] decimal(18,2) NULL,
    [GT_amount] decimal(18,2) NULL,
    [NT_amount] decimal(18,2) NULL,
    [adjustment_amount] decimal(18,2) NULL,
    [vat] decimal(18,2) NULL,
    [adjustment_comments] nvarchar(max) NULL,
    [Mark_Discount] decimal(18,2) NULL,
    [isMixSale] bit NULL,
    [Cash_amt] decimal(18,2) NULL,
    [Card_amt] decimal(18,2) NULL,
    [member_id] int NULL,
    [employee_id] int NULL,
    [pos_code] nvarchar(100) NULL,
    [invoice_Type] nvarchar(50) NULL,
    [memberShopID] int NULL,
    [IsScanned] bit NULL,
    [Cust_name] nvarchar(250) NULL,
    [User_id] int NULL,
    [sale_ref_no] nvarchar(100) NULL
)
GO

CREATE TABLE [dbo].[tblSalesReport] (
    [shopname] nvarchar(250) NULL,
    [Sales] decimal(18,2) NULL,
    [StartDate] datetime NULL,
    [EndDate] datetime NULL,
    [Month] nvarchar(50) NULL
)
GO

CREATE TABLE [dbo].[tblSalesTransferHistory] (
    [transferDate] datetime NULL,
    [ShopId] int NULL,
    [SalesId] int NULL,
    [SourceDB] nvarchar(250) NULL,
    [DestinationDB] nvarchar(250) NULL
)
GO

CREATE TABLE [dbo].[tblSecurityControlRight] (
    [RightsID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [GroupID] int NULL,
    [ControlID] int NULL
)
GO

CREATE TABLE [dbo].[tblSecurityForm] (
    [FORM_ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [FORM_LABEL] nvarchar(250) NULL,
    [Form_Name_New] nvarchar(250) NULL,
    [FORM_CATEGORY] nvarchar(100) NULL,
    [IsInUse] bit NULL,
    [SortOrder] int NULL,
    [FORM_NAME] nvarchar(250) NULL,
    [EmailAlertsON] bit NULL
)
GO

CREATE TABLE [dbo].[tblSecurityFormControl] (
    [ControlID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [FormID] int NULL,
    [ControlCaption] nvarchar(250) NULL,
    [ControlName] nvarchar(250) NULL
)
GO

CREATE TABLE [dbo].[tblSecurityGroup] (
    [GROUP_ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [GROUP_TYPE] int NULL,
    [IsSelectedShop] bit NULL,
    [group_name] nvarchar(250) NULL,
    [SHOP_ID] int NULL,
    [GROUP_COMMENTS] nvarchar(max) NULL
)
GO

CREATE TABLE [dbo].[tblSecurityGroupShops] (
    [Region_Group_Id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Group_Id] int NULL,
    [Shop_Id] int NULL
)
GO

CREATE TABLE [dbo].[TblSecurityUser] (
    [User_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [User_name] nvarchar(250) NULL,
    [group_id] int NULL,
    [user_log_id] nvarchar(100) NULL,
    [Shop_id] int NULL,
    [USER_EMAIL] nvarchar(250) NULL,
    [USER_COMMENTS] nvarchar(max) NULL,
    [end_date] datetime NULL,
    [isCostUser] bit NULL,
    [SystemLanguage] nvarchar(50) NULL,
    [IsRightToLeft] bit NULL,
    [ApplyAdjustment] bit NULL,
    [ApplyOpenAdjustment] bit NULL,
    [User_log_Password] nvarchar(500) NULL,
    [IsWebUser] bit NULL,
    [RestrictPOSCustomerEntry] bit NULL,
    [RestrictPOSProductEntry] bit NULL,
    [AllowPOSDiscountEditing] bit NULL,
    [AllowPOSPriceEditing] bit NULL
)
GO

CREATE TABLE [dbo].[tblShopConfiguration] (
    [config_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Config_Name] nvarchar(100) NULL,
    [Config_Value] nvarchar(max) NULL,
    [shop_id] int NULL,
    [config_no] int NULL
)
GO

CREATE TABLE [dbo].[tblShopDailyReport] (
    [SDR_ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Shop_ID] int NULL,
    [SDR_Date] datetime NULL,
    [Physical_Cash_5] decimal(18,2) NULL,
    [Updated_On] datetime NULL,
    [Franchise_Msg] nvarchar(max) NULL,
    [shift_name] nvarchar(250) NULL,
    [Franchise_Paid_To_HO] decimal(18,2) NULL,
    [Transaction_Time] datetime NULL,
    [Physical_Cash_5000] decimal(18,2) NULL,
    [Physical_Cash_1000] decimal(18,2) NULL,
    [Physical_Cash_500] decimal(18,2) NULL,
    [Physical_Cash_100] decimal(18,2) NULL,
    [Physical_Cash_50] decimal(18,2) NULL,
    [Physical_Cash_10] decimal(18,2) NULL,
    [Physical_Cash_Other] decimal(18,2) NULL,
    [Checked] bit NULL,
    [Checked_Date] datetime NULL
)
GO

CREATE TABLE [dbo].[tblShopMessages] (
    [Message_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [message_date] datetime NULL,
    [message_status] int NULL,
    [message_from] int NULL,
    [message_content] nvarchar(max) NULL,
    [message_to] int NULL
)
GO

CREATE TABLE [dbo].[tblShopOrderAlteration] (
    [order_altration_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [Credit_Card_id_forAdvance] int NULL,
    [Credit_Card_id_forBalance] int NULL,
    [advance_received] decimal(18,2) NULL,
    [order_date] datetime NULL,
    [order_no] int NULL,
    [delivery_date] datetime NULL,
    [customer_name] nvarchar(250) NULL,
    [customer_address] nvarchar(max) NULL,
    [customer_contact_no] nvarchar(100) NULL,
    [total_amount] decimal(18,2) NULL,
    [ref_type] nvarchar(50) NULL,
    [comments] nvarchar(max) NULL,
    [ref_no] int NULL,
    [status] nvarchar(250) NULL,
    [balance_amount] decimal(18,2) NULL,
    [PaymentMode_forBalance] nvarchar(50) NULL,
    [employee_id] int NULL,
    [PaymentMode_forAdvance] nvarchar(50) NULL,
    [Try_date] datetime NULL,
    [disp_to_ho_date] datetime NULL,
    [recv_at_ho_date] datetime NULL,
    [send_to_shop_date] datetime NULL,
    [recv_at_shop_from_ho_date] datetime NULL,
    [clear_at_shop_date] datetime NULL,
    [clear_at_shop_comments] nvarchar(max) NULL,
    [time_barred_date] datetime NULL,
    [time_barred_comments] nvarchar(max) NULL
)
GO

CREATE TABLE [dbo].[tblShopOrderDetail] (
    [order_altration_detail_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [order_altration_id] int NULL,
    [item_name] nvarchar(250) NULL,
    [qty] decimal(18,2) NULL,
    [unit_price] decimal(18,2) NULL,
    [garment] nvarchar(250) NULL,
    [fabric] nvarchar(250) NULL,
    [occasion] nvarchar(250) NULL,
    [embroidery] nvarchar(250) NULL,
    [instructions] nvarchar(max) NULL
)
GO

CREATE TABLE [dbo].[tblShopProductInventory] (
    [shop_inventory_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [Product_Item_ID] int NULL,
    [quantity] decimal(18,2) NULL,
    [closing_inv] decimal(18,2) NULL
)
GO

CREATE TABLE [dbo].[tblShopProductopeningInventory] (
    [product_item_id] int NULL
)
GO

CREATE TABLE [dbo].[tblShopStockAudit] (
    [shop_stock_audit_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [shop_stock_audit_date] datetime NULL,
    [comments] nvarchar(max) NULL,
    [shop_stock_audit_no] int NULL,
    [pos_code] nvarchar(100) NULL
)
GO

CREATE TABLE [dbo].[tblShopStockAuditDetail] (
    [shop_stock_audit_detail_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_stock_audit_id] int NULL,
    [shop_id] int NULL,
    [total_qty] decimal(18,2) NULL,
    [unit_price] decimal(18,2) NULL,
    [system_qty] decimal(18,2) NULL,
    [inv1] decimal(18,2) NULL,
    [inv2] decimal(18,2) NULL,
    [inv3] decimal(18,2) NULL,
    [inv4] decimal(18,2) NULL,
    [product_item_id] int NULL
)
GO

CREATE TABLE [dbo].[tblShopWastage] (
    [product_item_id] int NULL,
    [shop_id] int NULL,
    [wastage_id] int NULL,
    [qty] decimal(18,2) NULL,
    [quantity] decimal(18,2) NULL
)
GO

CREATE TABLE [dbo].[tblShopWastageDetails] (
    [Wastage_Detail_ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Dated] datetime NULL,
    [Shop_ID] int NOT NULL,
    [wastage_id] int NOT NULL,
    [Qty] decimal(12,2) NULL,
    [Product_Item_ID] int NOT NULL,
    [Comments] varchar(250) NULL,
    [rowguid] uniqueidentifier NOT NULL DEFAULT (newid())
)
GO

CREATE TABLE [dbo].[tblSQLLog] (
    [pk_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [time_stamp] datetime NULL,
    [sql_type] varchar(50) NULL,
    [table_name] varchar(100) NULL,
    [sql_statement] varchar(max) NULL,
    [shop_id] int NULL,
    [user_id] int NULL
)
GO

CREATE TABLE [dbo].[tblSSB_ErrorLog] (
    [ErrMsg] nvarchar(max) NULL,
    [TimeStamp] datetime NULL,
    [MessageBody] nvarchar(max) NULL,
    [ConversationHandler] nvarchar(250) NULL
)
GO

CREATE TABLE [dbo].[tblStrChain] (
    [str_chain_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [str_id] int NULL,
    [next_str_id] int NULL
)
GO

CREATE TABLE [dbo].[tblStrItemAdjustment] (
    [str_item_adj_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [str_Shop_Adj] decimal(18,2) NULL,
    [str_item_id] int NULL,
    [Dispatch_Shop_ID] int NULL,
    [Receive_Shop_ID] int NULL,
    [str_loss] decimal(18,2) NULL,
    [str_swapped] decimal(18,2) NULL,
    [str_access] decimal(18,2) NULL,
    [str_new] decimal(18,2) NULL,
    [str_total] decimal(18,2) NULL
)
GO

CREATE TABLE [dbo].[tblStrItems] (
    [str_item_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Product_Item_ID] int NULL,
    [str_id] int NULL,
    [dispatch_quantity] decimal(18,2) NULL,
    [receive_quantity] decimal(18,2) NULL,
    [Receive_Shop_ID] int NULL,
    [Dispatch_Shop_ID] int NULL,
    [str_quantity] decimal(18,2) NULL,
    [product_price] decimal(18,2) NULL,
    [net_dispatch_qty] decimal(18,2) NULL,
    [carton_no] nvarchar(50) NULL,
    [cost_price] decimal(18,2) NULL
)
GO

CREATE TABLE [dbo].[tblStrMaster] (
    [str_master_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [str_date] datetime NULL,
    [str_name] nvarchar(250) NULL,
    [src_dest_shop_id] int NULL,
    [transfer_mode] nvarchar(250) NULL,
    [Include_Ordered_Qty] bit NULL
)
GO

CREATE TABLE [dbo].[tblStrMasterProductData] (
    [str_productdata_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [str_master_id] int NULL,
    [product_item_id] int NULL,
    [source_product_balance] decimal(10,0) NULL,
    [rowguid] uniqueidentifier NOT NULL DEFAULT (newid())
)
GO

CREATE TABLE [dbo].[tblStrMasterProductShopData] (
    [str_productshop_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [shop_balance] decimal(10,0) NULL,
    [order_quantity] decimal(10,0) NULL,
    [str_productdata_id] int NULL DEFAULT (IDENT_CURRENT('tblStrMasterProductData')),
    [rowguid] uniqueidentifier NOT NULL DEFAULT (newid())
)
GO

CREATE TABLE [dbo].[tblStrMasterShopData] (
    [str_shopdata_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [str_master_id] int NULL,
    [shop_id] int NULL,
    [delivery_media] varchar(50) NULL,
    [comments] varchar(250) NULL,
    [rowguid] uniqueidentifier NOT NULL DEFAULT (newid())
)
GO

CREATE TABLE [dbo].[tblStrs] (
    [str_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [dispatch_shop_id] int NULL,
    [dispatch_status] nvarchar(50) NULL,
    [receive_shop_id] int NULL,
    [dispatch_date] datetime NULL,
    [receive_status] nvarchar(50) NULL,
    [receive_date] datetime NULL,
    [str_number] nvarchar(50) NULL,
    [str_master_id] int NULL,
    [str_status] nvarchar(50) NULL,
    [issue_date] datetime NULL,
    [Ref_No] nvarchar(100) NULL,
    [delivery_media] nvarchar(50) NULL,
    [Dispatch_Delivery_Media] nvarchar(50) NULL,
    [comments] nvarchar(max) NULL,
    [issue_user_id] int NULL,
    [str_mode] nvarchar(50) NULL,
    [dispatch_user_id] int NULL,
    [receive_user_id] int NULL
)
GO

CREATE TABLE [dbo].[tblSuppConsignmentAccount] (
    [transaction_id] int NULL,
    [transaction_type] nvarchar(250) NULL
)
GO

CREATE TABLE [dbo].[tblSupplierAccounts] (
    [supp_account_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [transaction_type] nvarchar(50) NULL,
    [transaction_id] int NULL,
    [tranaction_date] datetime NULL,
    [supplier_id] int NULL,
    [amount] decimal(18,2) NULL,
    [shop_id] int NULL,
    [cheque_bounce_status] int NULL DEFAULT (0)
)
GO

CREATE TABLE [dbo].[tblSupplierClosingBalance] (
    [closing_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [supplier_id] int NULL,
    [closing_date] datetime NULL,
    [closing_balance] decimal(18,2) NULL,
    [user_id] int NULL,
    [comments] nvarchar(max) NULL
)
GO

CREATE TABLE [dbo].[tblSupplierInvoice] (
    [invoice_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [invoice_date] datetime NULL,
    [supplier_id] int NULL,
    [shop_id] int NULL,
    [invoice_no] nvarchar(100) NULL,
    [batch_no] int NULL,
    [invoice_amount] decimal(18,2) NULL,
    [adjustment_amount] decimal(18,2) NULL,
    [payment_mode] nvarchar(50) NULL,
    [po_id] int NULL,
    [sales_tax] decimal(18,2) NULL,
    [bill_date] datetime NULL,
    [due_date] datetime NULL,
    [bill_no] nvarchar(100) NULL,
    [GRN_Comment] nvarchar(max) NULL,
    [LoadingExp] decimal(18,2) NULL,
    [FreightExp] decimal(18,2) NULL,
    [OtherExp] decimal(18,2) NULL,
    [transaction_time] datetime NULL,
    [IsAssembly] bit NULL,
    [voucher_id1] int NULL,
    [voucher_id2] int NULL,
    [location_id] int NULL
)
GO

CREATE TABLE [dbo].[tblSupplierPayments] (
    [supplier_payment_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [supplier_id] int NULL,
    [shop_id] int NULL,
    [payment_type_id] int NULL,
    [comments] nvarchar(max) NULL,
    [invoice_id] int NULL,
    [bank_name] nvarchar(250) NULL,
    [cheque_no] nvarchar(100) NULL
)
GO

CREATE TABLE [dbo].[tblSupplierProductPrices] (
    [supplier_id] int NULL
)
GO

CREATE TABLE [dbo].[tblSupplierReceipt] (
    [supplier_id] int NULL
)
GO

CREATE TABLE [dbo].[tblSuppPaymentType] (
    [payment_type_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [payment_type] nvarchar(250) NULL
)
GO

CREATE TABLE [dbo].[tblSuppPurchaseReturn] (
    [return_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [supplier_id] int NULL,
    [return_batchno] nvarchar(100) NULL,
    [return_date] datetime NULL,
    [return_no] nvarchar(100) NULL,
    [invoice_id] int NULL,
    [comments] nvarchar(max) NULL,
    [IsAssembly] bit NULL,
    [voucher_id] int NULL,
    [location_id] int NULL
)
GO

CREATE TABLE [dbo].[tblTempInvoice] (
    [Invoice_Number] nvarchar(100) NULL,
    [Invoice_date] datetime NULL,
    [Party_Code] nvarchar(100) NULL,
    [Party_Name] nvarchar(250) NULL,
    [Party_address] nvarchar(max) NULL,
    [Other_Code] nvarchar(100) NULL,
    [Article] nvarchar(250) NULL,
    [Color_Name] nvarchar(250) NULL,
    [s1_Name] nvarchar(250) NULL,
    [S1] decimal(18,2) NULL,
    [S2_Name] nvarchar(250) NULL,
    [S2] decimal(18,2) NULL,
    [S3_Name] nvarchar(250) NULL,
    [S3] decimal(18,2) NULL,
    [S4_Name] nvarchar(250) NULL,
    [S4] decimal(18,2) NULL,
    [S5_Name] nvarchar(250) NULL,
    [S5] decimal(18,2) NULL,
    [S6_Name] nvarchar(250) NULL,
    [S6] decimal(18,2) NULL,
    [S7_Name] nvarchar(250) NULL,
    [S7] decimal(18,2) NULL,
    [S8_Name] nvarchar(250) NULL,
    [S8] decimal(18,2) NULL,
    [S9_Name] nvarchar(250) NULL,
    [S9] decimal(18,2) NULL,
    [QtyTotal] decimal(18,2) NULL,
    [Rate] decimal(18,2) NULL,
    [Price] decimal(18,2) NULL,
    [Discount_Amount] decimal(18,2) NULL,
    [Discount] decimal(18,2) NULL,
    [Prod_Discount_Amount] decimal(18,2) NULL,
    [Mrk_Discount_Amount] decimal(18,2) NULL,
    [Adj_Discount_Amount] decimal(18,2) NULL,
    [Company] nvarchar(250) NULL,
    [Company_address] nvarchar(max) NULL,
    [Invoice_caption] nvarchar(250) NULL,
    [Commnet] nvarchar(max) NULL,
    [VAT] decimal(18,2) NULL
)
GO

CREATE TABLE [dbo].[tblTemplateProductBarcode] (
    [template_product_barcode_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [is_active] bit NULL,
    [rpt_file_name] nvarchar(250) NULL,
    [image_name] nvarchar(max) NULL,
    [barcode_name] nvarchar(100) NULL,
    [with_size_color] bit NULL,
    [left_margin] decimal(18,2) NULL,
    [top_margin] decimal(18,2) NULL,
    [no_of_rows] int NULL,
    [max_product_code] int NULL,
    [default_left_margin] decimal(18,2) NULL,
    [default_right_margin] decimal(18,2) NULL,
    [no_of_columns] int NULL
)
GO

CREATE TABLE [dbo].[tblTempPO] (
    [Po_Number] nvarchar(100) NULL,
    [PO_date] datetime NULL,
    [Delivery_date] datetime NULL,
    [Destination_address] nvarchar(max) NULL,
    [Supplier_Code] nvarchar(100) NULL,
    [Supplier_Name] nvarchar(250) NULL,
    [Supplier_NTN] nvarchar(100) NULL,
    [Contact_Person] nvarchar(250) NULL,
    [Supplier_address] nvarchar(max) NULL,
    [Contact_No] nvarchar(100) NULL,
    [Design] nvarchar(250) NULL,
    [Article_Code] nvarchar(100) NULL,
    [Color_Name] nvarchar(250) NULL,
    [Article_FP] decimal(18,2) NULL,
    [Article_BP] decimal(18,2) NULL,
    [s1_Name] nvarchar(250) NULL,
    [S1] decimal(18,2) NULL,
    [S2_Name] nvarchar(250) NULL,
    [S2] decimal(18,2) NULL,
    [S3_Name] nvarchar(250) NULL,
    [S3] decimal(18,2) NULL,
    [S4_Name] nvarchar(250) NULL,
    [S4] decimal(18,2) NULL,
    [S5_Name] nvarchar(250) NULL,
    [S5] decimal(18,2) NULL,
    [S6_Name] nvarchar(250) NULL,
    [S6] decimal(18,2) NULL,
    [S7_Name] nvarchar(250) NULL,
    [S7] decimal(18,2) NULL,
    [S8_Name] nvarchar(250) NULL,
    [S8] decimal(18,2) NULL,
    [S9_Name] nvarchar(250) NULL,
    [S9] decimal(18,2) NULL,
    [S10_Name] nvarchar(250) NULL,
    [S10] decimal(18,2) NULL,
    [S11_Name] nvarchar(250) NULL,
    [S11] decimal(18,2) NULL,
    [S12_Name] nvarchar(250) NULL,
    [S12] decimal(18,2) NULL,
    [S13_Name] nvarchar(250) NULL,
    [S13] decimal(18,2) NULL,
    [S14_Name] nvarchar(250) NULL,
    [S14] decimal(18,2) NULL,
    [S15_Name] nvarchar(250) NULL,
    [S15] decimal(18,2) NULL,
    [QtyTotal] decimal(18,2) NULL,
    [Payment_Terms] nvarchar(250) NULL,
    [Supplier_Article] nvarchar(250) NULL,
    [Product_Retail_Price] decimal(18,2) NULL,
    [IsShowPrice] bit NULL,
    [po_ref_no] nvarchar(100) NULL,
    [Pos_Code] nvarchar(100) NULL
)
GO

CREATE TABLE [dbo].[tblTempPOPic] (
    [Product_Code] nvarchar(100) NULL,
    [Pos_Code] nvarchar(100) NULL,
    [Product_Pic] image NULL
)
GO

CREATE TABLE [dbo].[tblTempPurchase] (
    [grn_Number] nvarchar(100) NULL,
    [PO_date] datetime NULL,
    [grn_date] datetime NULL,
    [Supplier_Code] nvarchar(100) NULL,
    [Supplier_Name] nvarchar(250) NULL,
    [Supplier_NTN] nvarchar(100) NULL,
    [Contact_Person] nvarchar(250) NULL,
    [Supplier_address] nvarchar(max) NULL,
    [Contact_No] nvarchar(100) NULL,
    [Article_Code] nvarchar(100) NULL,
    [Color_Name] nvarchar(250) NULL,
    [Article_BP] decimal(18,2) NULL,
    [s1_Name] nvarchar(250) NULL,
    [S1] decimal(18,2) NULL,
    [S2_Name] nvarchar(250) NULL,
    [S2] decimal(18,2) NULL,
    [S3_Name] nvarchar(250) NULL,
    [S3] decimal(18,2) NULL,
    [S4_Name] nvarchar(250) NULL,
    [S4] decimal(18,2) NULL,
    [S5_Name] nvarchar(250) NULL,
    [S5] decimal(18,2) NULL,
    [S6_Name] nvarchar(250) NULL,
    [S6] decimal(18,2) NULL,
    [S7_Name] nvarchar(250) NULL,
    [S7] decimal(18,2) NULL,
    [S8_Name] nvarchar(250) NULL,
    [S8] decimal(18,2) NULL,
    [S9_Name] nvarchar(250) NULL,
    [S9] decimal(18,2) NULL,
    [S10_Name] nvarchar(250) NULL,
    [S10] decimal(18,2) NULL,
    [S11_Name] nvarchar(250) NULL,
    [S11] decimal(18,2) NULL,
    [S12_Name] nvarchar(250) NULL,
    [S12] decimal(18,2) NULL,
    [S13_Name] nvarchar(250) NULL,
    [S13] decimal(18,2) NULL,
    [S14_Name] nvarchar(250) NULL,
    [S14] decimal(18,2) NULL,
    [S15_Name] nvarchar(250) NULL,
    [S15] decimal(18,2) NULL,
    [QtyTotal] decimal(18,2) NULL,
    [Supplier_Article] nvarchar(250) NULL,
    [Product_Retail_Price] decimal(18,2) NULL,
    [IsShowPrice] bit NULL,
    [po_ref_no] nvarchar(100) NULL,
    [Pos_code] nvarchar(100) NULL,
    [Po_No] nvarchar(100) NULL,
    [GRN_Comment] nvarchar(max) NULL,
    [GRN_Batch] nvarchar(100) NULL,
    [Product_Discount] decimal(18,2) NULL,
    [Product_Sales_Tax] decimal(18,2) NULL
)
GO

CREATE TABLE [dbo].[tblTempReturnMatrix] (
    [grn_Number] nvarchar(100) NULL,
    [PO_date] datetime NULL,
    [grn_date] datetime NULL,
    [Supplier_Code] nvarchar(100) NULL,
    [Supplier_Name] nvarchar(250) NULL,
    [Supplier_NTN] nvarchar(100) NULL,
    [Contact_Person] nvarchar(250) NULL,
    [Supplier_address] nvarchar(max) NULL,
    [Contact_No] nvarchar(100) NULL,
    [Article_Code] nvarchar(100) NULL,
    [Color_Name] nvarchar(250) NULL,
    [Article_BP] decimal(18,2) NULL,
    [s1_Name] nvarchar(250) NULL,
    [S1] decimal(18,2) NULL,
    [S2_Name] nvarchar(250) NULL,
    [S2] decimal(18,2) NULL,
    [S3_Name] nvarchar(250) NULL,
    [S3] decimal(18,2) NULL,
    [S4_Name] nvarchar(250) NULL,
    [S4] decimal(18,2) NULL,
    [S5_Name] nvarchar(250) NULL,
    [S5] decimal(18,2) NULL,
    [S6_Name] nvarchar(250) NULL,
    [S6] decimal(18,2) NULL,
    [S7_Name] nvarchar(250) NULL,
    [S7] decimal(18,2) NULL,
    [S8_Name] nvarchar(250) NULL,
    [S8] decimal(18,2) NULL,
    [S9_Name] nvarchar(250) NULL,
    [S9] decimal(18,2) NULL,
    [S10_Name] nvarchar(250) NULL,
    [S10] decimal(18,2) NULL,
    [S11_Name] nvarchar(250) NULL,
    [S11] decimal(18,2) NULL,
    [S12_Name] nvarchar(250) NULL,
    [S12] decimal(18,2) NULL,
    [S13_Name] nvarchar(250) NULL,
    [S13] decimal(18,2) NULL,
    [S14_Name] nvarchar(250) NULL,
    [S14] decimal(18,2) NULL,
    [S15_Name] nvarchar(250) NULL,
    [S15] decimal(18,2) NULL,
    [QtyTotal] decimal(18,2) NULL,
    [Supplier_Article] nvarchar(250) NULL,
    [Product_Retail_Price] decimal(18,2) NULL,
    [IsShowPrice] bit NULL,
    [po_ref_no] nvarchar(100) NULL,
    [Pos_code] nvarchar(100) NULL,
    [Po_No] nvarchar(100) NULL,
    [GRN_Comment] nvarchar(max) NULL,
    [GRN_Batch] nvarchar(100) NULL,
    [Product_Discount] decimal(18,2) NULL,
    [Product_Sales_Tax] decimal(18,2) NULL
)
GO

CREATE TABLE [dbo].[tblTempSalesTrendAnalysis] (
    [mYear] int NULL,
    [mMonth] nvarchar(250) NULL,
    [Rev] decimal(18,2) NULL
)
GO

CREATE TABLE [dbo].[tblTempSelection] (
    [SelectedNo] nvarchar(100) NULL,
    [SelectedID] bigint NULL,
    [shop_id] int NULL
)
GO

CREATE TABLE [dbo].[tblTempSTRInvoice] (
    [str_Number] nvarchar(100) NULL,
    [Article] nvarchar(250) NULL,
    [Color_Name] nvarchar(250) NULL,
    [s1_Name] nvarchar(250) NULL,
    [S1] decimal(18,2) NULL,
    [S2_Name] nvarchar(250) NULL,
    [S2] decimal(18,2) NULL,
    [S3_Name] nvarchar(250) NULL,
    [S3] decimal(18,2) NULL,
    [S4_Name] nvarchar(250) NULL,
    [S4] decimal(18,2) NULL,
    [S5_Name] nvarchar(250) NULL,
    [S5] decimal(18,2) NULL,
    [S6_Name] nvarchar(250) NULL,
    [S6] decimal(18,2) NULL,
    [S7_Name] nvarchar(250) NULL,
    [S7] decimal(18,2) NULL,
    [S8_Name] nvarchar(250) NULL,
    [S8] decimal(18,2) NULL,
    [S9_Name] nvarchar(250) NULL,
    [S9] decimal(18,2) NULL,
    [S10_Name] nvarchar(250) NULL,
    [S10] decimal(18,2) NULL,
    [S11_Name] nvarchar(250) NULL,
    [S11] decimal(18,2) NULL,
    [S12_Name] nvarchar(250) NULL,
    [S12] decimal(18,2) NULL,
    [S13_Name] nvarchar(250) NULL,
    [S13] decimal(18,2) NULL,
    [S14_Name] nvarchar(250) NULL,
    [S14] decimal(18,2) NULL,
    [S15_Name] nvarchar(250) NULL,
    [S15] decimal(18,2) NULL,
    [S16_Name] nvarchar(250) NULL,
    [S16] decimal(18,2) NULL,
    [QtyTotal] decimal(18,2) NULL,
    [Price] decimal(18,2) NULL,
    [Discount] decimal(18,2) NULL
)
GO

CREATE TABLE [dbo].[tbltmpPosReport] (
    [ShopID] int NULL,
    [Shop] nvarchar(300) NULL,
    [SDR_Date] nvarchar(30) NULL,
    [Pos_Msg] nvarchar(max) NULL,
    [Physical_Cash_5000] decimal(18,2) NULL,
    [Physical_Cash_1000] decimal(18,2) NULL,
    [Physical_Cash_500] decimal(18,2) NULL,
    [Physical_Cash_100] decimal(18,2) NULL,
    [Physical_Cash_50] decimal(18,2) NULL,
    [Physical_Cash_10] decimal(18,2) NULL,
    [Physical_Cash_5] decimal(18,2) NULL,
    [Physical_Cash_Other] decimal(18,2) NULL,
    [Checked] bit NULL,
    [Checked_Date] nvarchar(30) NULL,
    [POS_name] nvarchar(100) NULL,
    [User_Name] nvarchar(250) NULL,
    [Submitted_Cash] decimal(18,2) NULL,
    [shift_name] nvarchar(250) NULL,
    [Opening_Balance] decimal(18,2) NULL,
    [Physical_Cash] decimal(18,2) NULL,
    [Cash_Difference] decimal(18,2) NULL,
    [closing_balance] decimal(18,2) NULL,
    [CashSales] nvarchar(50) NULL,
    [CashReturn] nvarchar(50) NULL,
    [CashProdDist] nvarchar(50) NULL,
    [MarketDist] nvarchar(50) NULL,
    [CreditSales] nvarchar(50) NULL,
    [CreditReturn] nvarchar(50) NULL,
    [CProdDist] nvarchar(50) NULL,
    [CMarketDist] nvarchar(50) NULL,
    [Exp] decimal(18,2) NULL,
    [Vendor] decimal(18,2) NULL,
    [CustomerCash] decimal(18,2) NULL,
    [CustomerCredit] decimal(18,2) NULL
)
GO

CREATE TABLE [dbo].[tblTransType] (
    [Trans_type_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Trans_name] nvarchar(250) NULL
)
GO

CREATE TABLE [dbo].[tblVendorAccountLedgerwithDebitCredit] (
    [Balance] float NULL,
    [Vendor_id] int NULL,
    [Vendor_no] nvarchar(50) NULL,
    [Vendor_name] nvarchar(50) NULL,
    [voucher_date] datetime NULL,
    [voucher_type] nvarchar(20) NULL,
    [Reference] nvarchar(50) NULL,
    [Payment_mode] nvarchar(20) NULL,
    [comment] nvarchar(250) NULL,
    [debit_amount] float NULL,
    [credit_amount] float NULL
)
GO

CREATE TABLE [dbo].[tblWarehouseTransfer] (
    [warehouse_transfer_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [warehouse_transfer_date] datetime NULL,
    [comments] nvarchar(max) NULL,
    [warehouse_transfer_no] int NULL
)
GO

CREATE TABLE [dbo].[tblWarehouseTransferDetail] (
    [warehouse_transfer_detail_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [shop_id] int NULL,
    [product_item_id] int NULL,
    [warehouse_transfer_id] int NULL,
    [transfer_Qty] decimal(18,2) NULL,
    [unit_price] decimal(18,2) NULL,
    [warehouse_inventory] decimal(18,2) NULL,
    [shop_inventory] decimal(18,2) NULL
)
GO

CREATE TABLE [dbo].[TmpLabels] (
    [pk_id] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Company] nvarchar(250) NULL,
    [prod_code] nvarchar(100) NULL,
    [prod_name] nvarchar(250) NULL,
    [prod_size] nvarchar(100) NULL,
    [prod_color] nvarchar(100) NULL,
    [prod_price] nvarchar(50) NULL,
    [prod_atbs1] nvarchar(250) NULL,
    [prod_atbs2] nvarchar(250) NULL,
    [prod_atbs3] nvarchar(250) NULL,
    [prod_atbs4] nvarchar(250) NULL,
    [prod_atbs5] nvarchar(250) NULL,
    [prod_atbs6] nvarchar(250) NULL,
    [discount] nvarchar(50) NULL,
    [Previos_Price] nvarchar(50) NULL,
    [batch_no] nvarchar(100) NULL,
    [supplier_id] int NULL
)
GO

-- ===================================================================== views
-- The daily closing and POS cash flow screens drop these views and create them again for the
-- shift they report (DROP VIEW without a check), so each exists from the start with the columns
-- the screens give it, empty until the first rebuild.

CREATE VIEW vwExpense AS
SELECT tblDefAccountHeads.field_name, ABS(SUM(tblAccountTransactions.amount)) AS TotAmount
FROM tblAccountTransactions INNER JOIN tblDefAccountHeads ON tblAccountTransactions.account_id = tblDefAccountHeads.account_id
WHERE 1 = 0
GROUP BY tblDefAccountHeads.field_name
GO

CREATE VIEW vwPosCash AS
SELECT tblPosCashFlowReport.shift_name, A.Dated AS Closing_Time, A.Opening_Balance, A.System_cash, A.Physical_Cash,
       A.Cash_Difference, A.closing_balance, CONVERT(decimal(18, 2), 0) AS CurrentAmount
FROM tblPosOpeningBalance A INNER JOIN tblPosCashFlowReport ON A.Pos_Ref_no = tblPosCashFlowReport.SDR_ID
WHERE 1 = 0
GO

CREATE VIEW vwPosCashFlowMaster AS
SELECT '[ ' + tblDefShops.shop_code + ' ]  ' + tblDefShops.shop_name AS Shop, CONVERT(varchar, tblShopDailyReport.Updated_On, 100) AS SDR_Date,
       0 AS Pos_Msg, tblShopDailyReport.Physical_Cash_5000, tblShopDailyReport.Physical_Cash_1000, tblShopDailyReport.Physical_Cash_500,
       tblShopDailyReport.Physical_Cash_100, tblShopDailyReport.Physical_Cash_50, tblShopDailyReport.Physical_Cash_10,
       tblShopDailyReport.Physical_Cash_5, tblShopDailyReport.Physical_Cash_Other, tblShopDailyReport.Checked, tblShopDailyReport.Checked_Date,
       CONVERT(nvarchar(250), '') AS UserName, CONVERT(varchar(50), '0') AS Submitted_Cash, tblShopDailyReport.shift_name,
       CONVERT(decimal(18, 2), 0) AS Opening_Balance, CONVERT(decimal(18, 2), 0) AS Physical_Cash, CONVERT(decimal(18, 2), 0) AS Cash_Difference,
       CONVERT(decimal(18, 2), 0) AS closing_balance, CONVERT(decimal(18, 2), 0) AS CashSales, CONVERT(decimal(18, 2), 0) AS CashMembeFee,
       CONVERT(decimal(18, 2), 0) AS CreditSales, CONVERT(decimal(18, 2), 0) AS CMembeFee, CONVERT(decimal(18, 2), 0) AS CcCommission,
       CONVERT(decimal(18, 2), 0) AS CcOpeningBalance, CONVERT(decimal(18, 2), 0) AS CcClosingBalance, CONVERT(decimal(18, 2), 0) AS CcCheckRecDep,
       CONVERT(decimal(18, 2), 0) AS FromHo, CONVERT(decimal(18, 2), 0) AS FromBank, CONVERT(decimal(18, 2), 0) AS FromOther,
       CONVERT(decimal(18, 2), 0) AS ToHo, CONVERT(decimal(18, 2), 0) AS ToBank, CONVERT(decimal(18, 2), 0) AS ToOther,
       CONVERT(decimal(18, 2), 0) AS NetVender, CONVERT(decimal(18, 2), 0) AS NetCustomer, CONVERT(decimal(18, 2), 0) AS NetExpense
FROM tblShopDailyReport INNER JOIN tblDefShops ON tblShopDailyReport.Shop_ID = tblDefShops.shop_id
WHERE 1 = 0
GO

CREATE VIEW vwShiftInv AS
SELECT CONVERT(nvarchar(250), '') AS ShiftName, CONVERT(nvarchar(250), '') AS ShiftUser, CONVERT(varchar(30), '') AS ShiftDate,
       tblDefProducts.Product_number AS ProductCode, tblDefProducts.item_name AS ProductName, SUM(ISNULL(tblSalesLineItems.qty, 0)) AS Qty,
       tblSalesLineItems.Unit_price
FROM tblSalesLineItems INNER JOIN tblProductItem ON tblProductItem.Product_Item_ID = tblSalesLineItems.Product_Item_ID
     INNER JOIN tblDefProducts ON tblDefProducts.product_id = tblProductItem.Product_ID
WHERE 1 = 0
GROUP BY tblDefProducts.Product_number, tblDefProducts.item_name, tblSalesLineItems.Unit_price
GO

-- C-65 Invoice Reports drops these two and creates them again for the dates, shops and customer it
-- reports (DROP VIEW without a check), the same way.
CREATE VIEW vewInvoiceDetails AS
SELECT tblDefProducts.item_name, tblSalesLineItems.qty, tblSalesLineItems.Unit_price, tblSales.sale_id, tblSales.sale_date,
       tblSales.shop_id, tblDefProductValueAdditionBy.Field_Name, tblMemberInfo.member_name, tblSales.member_id, tblSales.adjustment_comments
FROM tblSales AS tblSales INNER JOIN
     tblSalesLineItems AS tblSalesLineItems ON tblSales.shop_id = tblSalesLineItems.shop_id AND tblSales.sale_id = tblSalesLineItems.sale_id LEFT OUTER JOIN
     tblMemberInfo AS tblMemberInfo ON tblSales.shop_id = tblMemberInfo.shop_id AND tblSales.member_id = tblMemberInfo.member_id AND tblSales.shop_id = tblMemberInfo.shop_id INNER JOIN
     tblProductItem AS tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN
     tblDefProducts AS tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id LEFT OUTER JOIN
     tblDefProductValueAdditionBy AS tblDefProductValueAdditionBy ON tblDefProducts.Value_addition_by_ID = tblDefProductValueAdditionBy.Value_Addition_By_ID
WHERE 1 = 0
GO

CREATE VIEW vewDeliveryChallan AS
SELECT tblDefProducts.item_name, tblSalesLineItems.qty, tblSales.sale_id, tblSales.sale_date,
       tblSales.shop_id, tblDefProductValueAdditionBy.Field_Name, tblMemberInfo.member_name, tblSales.member_id, tblSales.adjustment_comments
FROM tblSales AS tblSales INNER JOIN
     tblSalesLineItems AS tblSalesLineItems ON tblSales.shop_id = tblSalesLineItems.shop_id AND tblSales.sale_id = tblSalesLineItems.sale_id INNER JOIN
     tblProductItem AS tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN
     tblDefProducts AS tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id LEFT OUTER JOIN
     tblMemberInfo AS tblMemberInfo ON tblSales.member_id = tblMemberInfo.member_id AND tblSales.shop_id = tblMemberInfo.shop_id LEFT OUTER JOIN
     tblDefProductValueAdditionBy AS tblDefProductValueAdditionBy ON tblDefProducts.Value_addition_by_ID = tblDefProductValueAdditionBy.Value_Addition_By_ID
WHERE 1 = 0
GO

-- SKUs whose product name is used by more than one product (the duplicate products screen).
CREATE VIEW vw_tmpDuplicates AS
SELECT tblProductItem.Product_Item_ID AS product_item_id, tblDefProducts.item_name, tblDefProducts.Product_number,
       tblProductItem.Product_ID, tblProductItem.Size_ID, tblProductItem.Combinition_ID
FROM tblProductItem INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id
WHERE tblDefProducts.item_name IN (SELECT item_name FROM tblDefProducts GROUP BY item_name HAVING COUNT(*) > 1)
GO

-- The supplier ledger report alters these two for the supplier and dates it prints; they exist from
-- the start with the same columns.
CREATE VIEW dbo.vwvendorLedger AS
SELECT Vendor_id, Vendor_no, Vendor_name, voucher_date, voucher_type, Reference, Payment_mode, comment, debit_amount, credit_amount, Balance,
       (SELECT MAX(config_value) FROM tblRCMSConfiguration WHERE config_name = 'Invoice_Company_Name') AS COMPANYNAME,
       (SELECT MAX(config_value) FROM tblRCMSConfiguration WHERE config_name = 'company_address') AS ADDRESS
FROM dbo.tblVendorAccountLedgerwithDebitCredit
GO

CREATE VIEW dbo.vwOpeningBalanceVendor AS
SELECT CONVERT(float, 0) AS Opening, tblDefSuppliers.supplier_id AS Vendor_id
FROM tblDefSuppliers
GO

-- ===================================================================== functions

-- Form id by the form's name, as the language scripts and security read it.
CREATE FUNCTION dbo.GetFormID (@FormName nvarchar(250))
RETURNS int
AS
BEGIN
    DECLARE @FormID int
    SELECT @FormID = MIN(FORM_ID) FROM tblSecurityForm WHERE Form_Name_New = @FormName OR FORM_NAME = @FormName
    RETURN ISNULL(@FormID, 9999)
END
GO

-- The pieces of a delimited string as rows (items), empty pieces left out: the customer types' line
-- item discounts are kept in their comments as "lineItemId,discount|lineItemId,discount".
CREATE FUNCTION dbo.Split2 (@String nvarchar(max), @Delimiter nvarchar(10))
RETURNS @Items TABLE (items nvarchar(max))
AS
BEGIN
    DECLARE @Index int
    DECLARE @Item nvarchar(max)
    SET @String = ISNULL(@String, '')
    WHILE LEN(@String) > 0
    BEGIN
        SET @Index = CHARINDEX(@Delimiter, @String)
        IF @Index = 0
        BEGIN
            SET @Item = @String
            SET @String = ''
        END
        ELSE
        BEGIN
            SET @Item = LEFT(@String, @Index - 1)
            SET @String = SUBSTRING(@String, @Index + LEN(@Delimiter), LEN(@String))
        END
        IF LEN(@Item) > 0 INSERT INTO @Items (items) VALUES (@Item)
    END
    RETURN
END
GO

-- Same lookup for the language translator's scripts; NULL when the form is unknown (the callers
-- ISNULL it to 9999, the id for all forms).
CREATE FUNCTION dbo.GetFormID_LangScript (@FormName nvarchar(250))
RETURNS int
AS
BEGIN
    DECLARE @FormID int
    SELECT @FormID = MIN(FORM_ID) FROM tblSecurityForm WHERE Form_Name_New = @FormName OR FORM_NAME = @FormName
    RETURN @FormID
END
GO

-- Name of a GL account (chart of accounts detail) from its id as stored in a configuration value.
CREATE FUNCTION dbo.GetGLAccountName (@AccountID nvarchar(100))
RETURNS nvarchar(300)
AS
BEGIN
    DECLARE @Name nvarchar(300)
    SELECT @Name = '(' + ISNULL(detail_code, '') + ') ' + ISNULL(detail_title, '')
    FROM tblGlCOAMainSubSubDetail
    WHERE CONVERT(nvarchar(100), coa_detail_id) = LTRIM(RTRIM(@AccountID))
    RETURN ISNULL(@Name, '')
END
GO

-- Stock movements of one shop up to a moment, by SKU: receipts (GRN and production lines with a
-- positive quantity, STRs received) minus issues (purchase returns and other negative production
-- lines, STRs dispatched, sales net of returns, audit shortfalls), as the movement reports count them.
CREATE FUNCTION dbo.StockMovements (@ToDate datetime, @ShopId int)
RETURNS TABLE
AS
RETURN (
    SELECT Product_Item_ID, transfer_quantity AS Qty
    FROM tblProductionInventory
    WHERE shop_id = @ShopId AND transaction_date <= @ToDate
    UNION ALL
    SELECT tblStrItems.Product_Item_ID, ISNULL(tblStrItems.receive_quantity, 0)
    FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id
    WHERE tblStrs.receive_shop_id = @ShopId AND tblStrs.receive_status = 'Received' AND tblStrs.receive_date <= @ToDate
    UNION ALL
    SELECT tblStrItems.Product_Item_ID, -ISNULL(tblStrItems.Net_Dispatch_qty, 0)
    FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id
    WHERE tblStrs.dispatch_shop_id = @ShopId
      AND tblStrs.dispatch_status IN ('Dispatched', 'Inventory Update', 'Inventory Adjusted')
      AND tblStrs.dispatch_date <= @ToDate
    UNION ALL
    SELECT tblSalesLineItems.Product_Item_ID, -ISNULL(tblSalesLineItems.qty, 0)
    FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id
    WHERE tblSales.shop_id = @ShopId AND tblSales.sale_date <= @ToDate
    UNION ALL
    SELECT tblPhysicalInventoryItems.Product_Item_ID,
           ISNULL(tblPhysicalInventoryItems.Physical_Quantity, 0) - ISNULL(tblPhysicalInventoryItems.System_Quantity, 0)
    FROM tblPhysicalInventoryItems INNER JOIN tblPhysicalInventoryChecks
         ON tblPhysicalInventoryItems.pcheck_id = tblPhysicalInventoryChecks.pcheck_id
        AND tblPhysicalInventoryItems.shop_id = tblPhysicalInventoryChecks.shop_id
    WHERE tblPhysicalInventoryChecks.shop_id = @ShopId AND tblPhysicalInventoryChecks.status = 'Close'
      AND tblPhysicalInventoryChecks.check_date <= @ToDate
)
GO

-- Closing stock of one shop at a moment, one row per SKU that moved.
CREATE FUNCTION dbo.Stock (@ToDate datetime, @ShopId int)
RETURNS TABLE
AS
RETURN (
    SELECT Product_Item_ID, SUM(Qty) AS closingstock
    FROM dbo.StockMovements(@ToDate, @ShopId)
    GROUP BY Product_Item_ID
)
GO

-- ===================================================================== procedures
-- Criteria that callers pass as SQL text (@StrCriteria, a WHERE fragment naming tblProductItem,
-- tblDefProducts, tblDefProductPrice ...) are applied with EXEC of the built statement, as the
-- callers expect; 'Nothing' or an empty text means no criteria.

-- Closing stock of a shop at a moment with the SKU's code, name, size, colour, price, the product's
-- attributes (named as the attribute selection names them) and cost, in the column order the
-- inventory snapshot's grid reads by position (frmAtsInventorySnapshot.EnumGridDetail), then the keys.
CREATE PROCEDURE dbo.sp_stock
    @todate datetime,
    @ShopId int,
    @StrCriteria nvarchar(4000) = ''
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @sql nvarchar(max)
    SET @sql = N'SELECT '
        + N'tblDefProducts.Product_number + ''-'' + tblDefSizes.field_code + ''-'' + tblDefCombinitions.field_code AS ProductCode, '
        + N'tblDefProducts.item_name, tblDefSizes.field_name AS SizeName, tblDefCombinitions.field_name AS ColorName, '
        + N'ISNULL(Stock.closingstock, 0) AS closingstock, ISNULL(tblDefProductPrice.product_price, 0) AS price, '
        + N'ISNULL(Stock.closingstock, 0) * ISNULL(tblDefProductPrice.product_price, 0) AS Amount, '
        + N'tblDefLineItems.field_name AS [Line Item], cboProductGender.field_name AS Gender, cboProductLifeType.field_name AS [Life Type], '
        + N'tblDefCalendarSeasons.field_name AS [Calender Season], tblDefCategory.field_name AS Category, tblDefDefects.field_name AS [Sub Category], '
        + N'tblDefProductValueAdditionBy.field_name AS [Value Addition], tblDefPackagingCodes.field_name AS [Packaging Code], tblDefAgeGroups.field_name AS [Age Group], '
        + N'tblDefProductGroups.field_name AS [Product Group], cboProductAcquireType.field_name AS [Acquire Type], cboProductManufacturedBy.field_name AS [Manufacture Type], '
        + N'cboProductPurchaseType.field_name AS [Purchase Type], cboCostType.ENGL_US AS [Cost Type], '
        + N'ISNULL(tblProductItem.Avg_Cost_Price, 0) AS CostRate, ISNULL(Stock.closingstock, 0) * ISNULL(tblProductItem.Avg_Cost_Price, 0) AS CostValue, '
        + N'tblProductItem.Product_Item_ID, tblDefProducts.Product_number, tblDefProducts.Product_code AS product_code '
        + N'FROM tblProductItem INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id '
        + N'INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id '
        + N'INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id '
        + N'LEFT OUTER JOIN tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id '
        + N'LEFT OUTER JOIN tblDefCategory ON tblDefProducts.category_id = tblDefCategory.category_id '
        + N'LEFT OUTER JOIN tblDefDefects ON tblDefProducts.subcategory_id = tblDefDefects.defect_id '
        + N'LEFT OUTER JOIN tblDefProductGroups ON tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id '
        + N'LEFT OUTER JOIN cboProductGender ON tblDefProducts.Gender = cboProductGender.Product_Gender_ID '
        + N'LEFT OUTER JOIN cboProductLifeType ON tblDefProducts.product_life_type = cboProductLifeType.Product_Life_Type_ID '
        + N'LEFT OUTER JOIN tblDefCalendarSeasons ON tblDefProducts.calendar_season_id = tblDefCalendarSeasons.calendar_season_id '
        + N'LEFT OUTER JOIN tblDefProductValueAdditionBy ON tblDefProducts.Value_addition_by_ID = tblDefProductValueAdditionBy.Value_Addition_By_ID '
        + N'LEFT OUTER JOIN tblDefAgeGroups ON tblDefProducts.Age_groups_id = tblDefAgeGroups.age_group_id '
        + N'LEFT OUTER JOIN tblDefPackagingCodes ON tblDefProducts.Packaging_code_id = tblDefPackagingCodes.packaging_code_id '
        + N'LEFT OUTER JOIN cboProductPurchaseType ON CASE WHEN (tblDefProducts.Purchase_type = '''') THEN NULL ELSE tblDefProducts.Purchase_type END = cboProductPurchaseType.Product_Purchase_Type_ID '
        + N'LEFT OUTER JOIN cboProductManufacturedBy ON tblDefProducts.Manufacture_type = cboProductManufacturedBy.Product_Manufactured_By_Id '
        + N'LEFT OUTER JOIN cboProductAcquireType ON CASE WHEN (tblDefProducts.Acquire_type = '''') THEN NULL ELSE tblDefProducts.Acquire_type END = cboProductAcquireType.Product_Acquire_Type_ID '
        + N'LEFT OUTER JOIN cboTableCollection cboCostType ON tblDefProducts.Cost_Type = cboCostType.cboID AND cboCostType.cboTableName = ''cboCostType'' '
        + N'LEFT OUTER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id '
        + N'LEFT OUTER JOIN dbo.Stock(''' + CONVERT(nvarchar(30), @todate, 121) + N''', ' + CONVERT(nvarchar(20), @ShopId) + N') AS Stock '
        + N'ON tblProductItem.Product_Item_ID = Stock.Product_Item_ID '
    IF ISNULL(LTRIM(RTRIM(@StrCriteria)), '') NOT IN ('', 'Nothing')
        SET @sql = @sql + N'WHERE ' + @StrCriteria + N' '
    SET @sql = @sql + N'ORDER BY tblDefProducts.Product_number, tblDefSizes.sort_order, tblDefCombinitions.sort_order'
    EXEC (@sql)
END
GO

CREATE PROCEDURE dbo.sp_stock_new
    @todate datetime,
    @ShopId int,
    @StrCriteria nvarchar(4000) = ''
AS
BEGIN
    EXEC dbo.sp_stock @todate, @ShopId, @StrCriteria
END
GO

CREATE PROCEDURE dbo.sp_stock_for_PhysicalAudit
    @todate datetime,
    @ShopId int,
    @StrCriteria nvarchar(4000) = ''
AS
BEGIN
    EXEC dbo.sp_stock @todate, @ShopId, @StrCriteria
END
GO

-- Closing stock by SKU at the end of a day for a list of shops ('1,2,3'), with the SKU's product, size code and
-- colour, and its value at the SKU's current retail price: one row per SKU and shop (ShopID, and the shop's code
-- as Shop_Name, as the sales and stock report names its shop columns), or with @ItemType 'AllShops' one row per
-- SKU for the shops together (the sales analysis report's stock by size).
CREATE PROCEDURE dbo.SP_Get_ItemClosingBalance_MultipleShops
    @ToDate datetime,
    @ShopIDs varchar(4000),
    @ShopCount int,
    @ItemType varchar(50) = 'All'
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @EndOfDay datetime
    SET @EndOfDay = DATEADD(ss, -1, DATEADD(dd, 1, CONVERT(datetime, CONVERT(varchar(10), @ToDate, 120), 120)))
    SELECT Stock.Product_Item_ID, tblDefShops.shop_id AS ShopID, tblDefShops.shop_code AS Shop_Name, Stock.closingstock AS ClosingQty,
        Stock.closingstock * ISNULL(tblDefProductPrice.product_price, 0) AS ClosingValue, tblProductItem.Product_ID,
        tblDefProducts.Product_number AS Product_Number, tblDefSizes.field_code AS Size, tblDefCombinitions.field_name AS Comb
    INTO #Closing
    FROM tblDefShops CROSS APPLY dbo.Stock(@EndOfDay, tblDefShops.shop_id) AS Stock
    INNER JOIN tblProductItem ON tblProductItem.Product_Item_ID = Stock.Product_Item_ID
    INNER JOIN tblDefProducts ON tblDefProducts.product_id = tblProductItem.Product_ID
    INNER JOIN tblDefSizes ON tblDefSizes.size_id = tblProductItem.Size_ID
    INNER JOIN tblDefCombinitions ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID
    LEFT OUTER JOIN tblDefProductPrice ON tblDefProductPrice.product_item_id = Stock.Product_Item_ID AND tblDefProductPrice.end_date IS NULL
    WHERE ',' + REPLACE(@ShopIDs, ' ', '') + ',' LIKE '%,' + CONVERT(varchar(20), tblDefShops.shop_id) + ',%'
    IF @ItemType = 'AllShops'
        SELECT Product_Item_ID, SUM(ClosingQty) AS ClosingQty, SUM(ClosingValue) AS ClosingValue, Product_ID, Product_Number, Size, Comb
        FROM #Closing GROUP BY Product_Item_ID, Product_ID, Product_Number, Size, Comb
    ELSE
        SELECT * FROM #Closing
END
GO

-- Closing quantity by SKU for a list of shops, with the SKU's product and prices.
CREATE PROCEDURE dbo.SP_Get_Item_MultipleShops
    @ToDate datetime,
    @ShopIDs varchar(4000),
    @ShopCount int,
    @ItemType varchar(50) = 'All'
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @EndOfDay datetime
    SET @EndOfDay = DATEADD(ss, -1, DATEADD(dd, 1, CONVERT(datetime, CONVERT(varchar(10), @ToDate, 120), 120)))
    SELECT Stock.Product_Item_ID, tblProductItem.Product_ID, SUM(Stock.closingstock) AS ClosingQty,
           MAX(ISNULL(tblProductItem.Avg_Cost_Price, 0)) AS CostPrice
    FROM tblDefShops CROSS APPLY dbo.Stock(@EndOfDay, tblDefShops.shop_id) AS Stock
         INNER JOIN tblProductItem ON Stock.Product_Item_ID = tblProductItem.Product_Item_ID
    WHERE ',' + REPLACE(@ShopIDs, ' ', '') + ',' LIKE '%,' + CONVERT(varchar(20), tblDefShops.shop_id) + ',%'
    GROUP BY Stock.Product_Item_ID, tblProductItem.Product_ID
END
GO

-- Stock value by product at a day's end for the GMROI report.
CREATE PROCEDURE dbo.SPStockForGMROI
    @ToDate datetime,
    @ShopIDs varchar(4000),
    @ShopCount int,
    @GroupBy varchar(50) = 'Product'
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @EndOfDay datetime
    SET @EndOfDay = DATEADD(ss, -1, DATEADD(dd, 1, CONVERT(datetime, CONVERT(varchar(10), @ToDate, 120), 120)))
    SELECT tblProductItem.Product_ID, SUM(Stock.closingstock) AS ClosingQty,
           SUM(Stock.closingstock * ISNULL(tblProductItem.Avg_Cost_Price, 0)) AS ClosingValue,
           SUM(Stock.closingstock * ISNULL(tblProductItem.Avg_Cost_Price, 0)) AS AvgInvTemp
    FROM tblDefShops CROSS APPLY dbo.Stock(@EndOfDay, tblDefShops.shop_id) AS Stock
         INNER JOIN tblProductItem ON Stock.Product_Item_ID = tblProductItem.Product_Item_ID
    WHERE ',' + REPLACE(@ShopIDs, ' ', '') + ',' LIKE '%,' + CONVERT(varchar(20), tblDefShops.shop_id) + ',%'
    GROUP BY tblProductItem.Product_ID
END
GO

-- Purchase orders still in transit: ordered quantity against what the GRNs of the order received.
CREATE PROCEDURE dbo.Sp_PoIntransit
    @SummaryOption varchar(50),
    @ShopId int,
    @StrCriteria nvarchar(4000) = 'Nothing'
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @sql nvarchar(max)
    DECLARE @lines nvarchar(max)
    -- One row a line of the shop's open orders: what was ordered and what the notes made from the
    -- order received; @StrCriteria (the report criteria, on tblDefProducts and the current
    -- tblDefProductPrice) narrows the products.
    SET @lines = N'SELECT tblPurchaseOrders.po_no AS PoRef, tblProductItem.Product_Item_ID, '
        + N'tblDefProducts.Product_number + ''-'' + tblDefSizes.field_code + ''-'' + tblDefCombinitions.field_code AS ProductCode, '
        + N'tblDefProducts.Product_number AS ProductNo, tblDefProducts.item_name AS ProductName, '
        + N'tblDefCombinitions.field_name AS Colour, tblDefSizes.field_name AS Size, '
        + N'ISNULL(tblPurchaseOrderDetail.Product_Unit_Price, 0) AS Rate, ISNULL(tblPurchaseOrderDetail.po_qty, 0) AS OrderQty, '
        + N'ISNULL(Recv.ReceivedQty, 0) AS ReceiveQty '
        + N'FROM tblPurchaseOrders INNER JOIN tblPurchaseOrderDetail ON tblPurchaseOrders.po_id = tblPurchaseOrderDetail.po_id '
        + N'INNER JOIN tblProductItem ON tblPurchaseOrderDetail.product_item_id = tblProductItem.Product_Item_ID '
        + N'INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id '
        + N'INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id '
        + N'INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id '
        + N'LEFT OUTER JOIN tblDefProductPrice ON tblDefProductPrice.Product_Item_ID = tblProductItem.Product_Item_ID '
        + N'LEFT OUTER JOIN (SELECT tblSupplierInvoice.po_id, tblProductionInventory.Product_Item_ID, SUM(tblProductionInventory.transfer_quantity) AS ReceivedQty '
        + N'FROM tblSupplierInvoice INNER JOIN tblProductionInventory ON tblSupplierInvoice.batch_no = tblProductionInventory.Batch_No '
        + N'AND tblSupplierInvoice.shop_id = tblProductionInventory.shop_id WHERE tblProductionInventory.batch_type = ''Purchase'' '
        + N'GROUP BY tblSupplierInvoice.po_id, tblProductionInventory.Product_Item_ID) Recv '
        + N'ON Recv.po_id = tblPurchaseOrders.po_id AND Recv.Product_Item_ID = tblPurchaseOrderDetail.product_item_id '
        + N'WHERE tblPurchaseOrders.status = 1 AND tblPurchaseOrders.shop_id = ' + CONVERT(nvarchar(20), @ShopId) + N' '
    IF ISNULL(LTRIM(RTRIM(@StrCriteria)), '') NOT IN ('', 'Nothing')
        SET @lines = @lines + N'AND ' + @StrCriteria + N' '
    -- The columns in the order frmPoIntransit reads them for each summary: its key, the order
    -- (PO Ref), the rate, the quantity still in transit, its value, ordered and received.
    IF @SummaryOption = 'Color'
        SET @sql = N'SELECT Colour AS field_name, PoRef AS [PO Ref], MAX(Rate) AS Rate, SUM(OrderQty - ReceiveQty) AS [Po InTransit], '
            + N'SUM((OrderQty - ReceiveQty) * Rate) AS Amount, SUM(OrderQty) AS [Order Qty], SUM(ReceiveQty) AS [Receive Qty] '
            + N'FROM (' + @lines + N') T GROUP BY Colour, PoRef ORDER BY Colour, PoRef'
    ELSE IF @SummaryOption = 'Size'
        SET @sql = N'SELECT Size, PoRef AS [PO Ref], MAX(Rate) AS Rate, SUM(OrderQty - ReceiveQty) AS [Po InTransit], '
            + N'SUM((OrderQty - ReceiveQty) * Rate) AS Amount, SUM(OrderQty) AS [Order Qty], SUM(ReceiveQty) AS [Receive Qty] '
            + N'FROM (' + @lines + N') T GROUP BY Size, PoRef ORDER BY Size, PoRef'
    ELSE IF @SummaryOption = 'ProductNo'
        SET @sql = N'SELECT ProductNo AS [Product Code], PoRef AS [PO Ref], MAX(Rate) AS Rate, SUM(OrderQty - ReceiveQty) AS [Po InTransit], '
            + N'SUM((OrderQty - ReceiveQty) * Rate) AS Amount, SUM(OrderQty) AS [Order Qty], SUM(ReceiveQty) AS [Receive Qty] '
            + N'FROM (' + @lines + N') T GROUP BY ProductNo, PoRef ORDER BY ProductNo, PoRef'
    ELSE
        SET @sql = N'SELECT Product_Item_ID, ProductCode AS [Product Code], ProductName AS [Product Name], Colour, Size, PoRef AS [PO Ref], '
            + N'Rate, OrderQty - ReceiveQty AS [Po InTransit], (OrderQty - ReceiveQty) * Rate AS Amount, OrderQty AS [Order Qty], ReceiveQty AS [Receive Qty] '
            + N'FROM (' + @lines + N') T ORDER BY PoRef, ProductCode'
    EXEC (@sql)
END
GO

-- A shop's day (the day after @todate's day), in the column order the daily reconciliation screen
-- (frmATSDailyWiseReconciliation) reads by position: the shop, then for opening stock, production
-- (goods received), STRs received, STRs dispatched, sales, sales returns and closing stock each the
-- quantity, its value at average cost and its value at the current retail price, of the items that
-- @StrCriteria (the product selection's WHERE fragment) picks.
CREATE PROCEDURE dbo.SP_DailyReconciliation
    @todate datetime,
    @ShopId int,
    @StrCriteria nvarchar(4000) = ''
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @DayStart datetime, @DayEnd datetime, @sql nvarchar(max), @s nvarchar(30), @e nvarchar(30), @o nvarchar(30), @shop nvarchar(20)
    SET @DayStart = DATEADD(dd, 1, CONVERT(datetime, CONVERT(varchar(10), @todate, 120), 120))
    SET @DayEnd = DATEADD(ss, -1, DATEADD(dd, 1, @DayStart))
    SET @s = CONVERT(nvarchar(30), @DayStart, 121)
    SET @e = CONVERT(nvarchar(30), @DayEnd, 121)
    SET @o = CONVERT(nvarchar(30), DATEADD(ss, -1, @DayStart), 121)
    SET @shop = CONVERT(nvarchar(20), @ShopId)
    SET @sql = N'SELECT tblDefShops.shop_id AS [Shop ID], ''('' + tblDefShops.shop_code + '') '' + tblDefShops.shop_name AS Shop, '
        + N'SUM(ISNULL(Op.closingstock, 0)) AS [Opening], SUM(ISNULL(Op.closingstock, 0) * ISNULL(tblProductItem.Avg_Cost_Price, 0)) AS [Opening Cost], SUM(ISNULL(Op.closingstock, 0) * ISNULL(tblDefProductPrice.product_price, 0)) AS [Opening Retail], '
        + N'SUM(ISNULL(Prod.Qty, 0)) AS [Production], SUM(ISNULL(Prod.Qty, 0) * ISNULL(tblProductItem.Avg_Cost_Price, 0)) AS [Production Cost], SUM(ISNULL(Prod.Qty, 0) * ISNULL(tblDefProductPrice.product_price, 0)) AS [Production Retail], '
        + N'SUM(ISNULL(Rcv.Qty, 0)) AS [Stock In], SUM(ISNULL(Rcv.Qty, 0) * ISNULL(tblProductItem.Avg_Cost_Price, 0)) AS [Stock In Cost], SUM(ISNULL(Rcv.Qty, 0) * ISNULL(tblDefProductPrice.product_price, 0)) AS [Stock In Retail], '
        + N'SUM(ISNULL(Disp.Qty, 0)) AS [Stock Out], SUM(ISNULL(Disp.Qty, 0) * ISNULL(tblProductItem.Avg_Cost_Price, 0)) AS [Stock Out Cost], SUM(ISNULL(Disp.Qty, 0) * ISNULL(tblDefProductPrice.product_price, 0)) AS [Stock Out Retail], '
        + N'SUM(ISNULL(Sal.Qty, 0)) AS [Sales], SUM(ISNULL(Sal.Qty, 0) * ISNULL(tblProductItem.Avg_Cost_Price, 0)) AS [Sales Cost], SUM(ISNULL(Sal.Qty, 0) * ISNULL(tblDefProductPrice.product_price, 0)) AS [Sales Retail], '
        + N'SUM(ISNULL(Ret.Qty, 0)) AS [Sales Return], SUM(ISNULL(Ret.Qty, 0) * ISNULL(tblProductItem.Avg_Cost_Price, 0)) AS [Sales Return Cost], SUM(ISNULL(Ret.Qty, 0) * ISNULL(tblDefProductPrice.product_price, 0)) AS [Sales Return Retail], '
        + N'SUM(ISNULL(Cl.closingstock, 0)) AS [Closing], SUM(ISNULL(Cl.closingstock, 0) * ISNULL(tblProductItem.Avg_Cost_Price, 0)) AS [Closing Cost], SUM(ISNULL(Cl.closingstock, 0) * ISNULL(tblDefProductPrice.product_price, 0)) AS [Closing Retail] '
        + N'FROM tblDefShops CROSS JOIN tblProductItem INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id '
        + N'INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id '
        + N'INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id '
        + N'LEFT OUTER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id AND tblDefProductPrice.end_date IS NULL '
        + N'LEFT OUTER JOIN dbo.Stock(''' + @o + N''', ' + @shop + N') AS Op ON Op.Product_Item_ID = tblProductItem.Product_Item_ID '
        + N'LEFT OUTER JOIN dbo.Stock(''' + @e + N''', ' + @shop + N') AS Cl ON Cl.Product_Item_ID = tblProductItem.Product_Item_ID '
        + N'LEFT OUTER JOIN (SELECT Product_Item_ID, SUM(transfer_quantity) AS Qty FROM tblProductionInventory WHERE shop_id = ' + @shop
        + N' AND transaction_date BETWEEN ''' + @s + N''' AND ''' + @e + N''' GROUP BY Product_Item_ID) AS Prod ON Prod.Product_Item_ID = tblProductItem.Product_Item_ID '
        + N'LEFT OUTER JOIN (SELECT tblStrItems.product_item_id, SUM(tblStrItems.receive_quantity) AS Qty FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id '
        + N'WHERE tblStrs.receive_shop_id = ' + @shop + N' AND tblStrs.receive_status = ''Received'' AND tblStrs.receive_date BETWEEN ''' + @s + N''' AND ''' + @e + N''' '
        + N'GROUP BY tblStrItems.product_item_id) AS Rcv ON Rcv.product_item_id = tblProductItem.Product_Item_ID '
        + N'LEFT OUTER JOIN (SELECT tblStrItems.product_item_id, SUM(tblStrItems.Net_Dispatch_qty) AS Qty FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id '
        + N'WHERE tblStrs.dispatch_shop_id = ' + @shop + N' AND tblStrs.dispatch_status IN (''Dispatched'', ''Inventory Update'', ''Inventory Adjusted'') AND tblStrs.dispatch_date BETWEEN ''' + @s + N''' AND ''' + @e + N''' '
        + N'GROUP BY tblStrItems.product_item_id) AS Disp ON Disp.product_item_id = tblProductItem.Product_Item_ID '
        + N'LEFT OUTER JOIN (SELECT tblSalesLineItems.Product_Item_ID, SUM(tblSalesLineItems.qty) AS Qty FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id '
        + N'AND tblSales.shop_id = tblSalesLineItems.shop_id WHERE tblSales.shop_id = ' + @shop + N' AND tblSalesLineItems.qty > 0 AND tblSales.sale_date BETWEEN ''' + @s + N''' AND ''' + @e + N''' '
        + N'GROUP BY tblSalesLineItems.Product_Item_ID) AS Sal ON Sal.Product_Item_ID = tblProductItem.Product_Item_ID '
        + N'LEFT OUTER JOIN (SELECT tblSalesLineItems.Product_Item_ID, -SUM(tblSalesLineItems.qty) AS Qty FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id '
        + N'AND tblSales.shop_id = tblSalesLineItems.shop_id WHERE tblSales.shop_id = ' + @shop + N' AND tblSalesLineItems.qty < 0 AND tblSales.sale_date BETWEEN ''' + @s + N''' AND ''' + @e + N''' '
        + N'GROUP BY tblSalesLineItems.Product_Item_ID) AS Ret ON Ret.Product_Item_ID = tblProductItem.Product_Item_ID '
        + N'WHERE tblDefShops.shop_id = ' + @shop + N' '
    IF ISNULL(LTRIM(RTRIM(@StrCriteria)), '') NOT IN ('', 'Nothing')
        SET @sql = @sql + N'AND ' + @StrCriteria + N' '
    SET @sql = @sql + N'GROUP BY tblDefShops.shop_id, tblDefShops.shop_code, tblDefShops.shop_name'
    EXEC (@sql)
END
GO

-- Items whose batches expire after a date, with the stock of those batches (the expiry report takes
-- it off the closing stock, leaving the stock of the batches that expire by then).
CREATE PROCEDURE dbo.spGetUpperExpiryItem
    @ExpiryDate datetime,
    @ShopIDs varchar(4000),
    @ItemCriteria nvarchar(4000) = ''
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @sql nvarchar(max)
    SET @sql = N'SELECT tblProductionInventory.shop_id AS [Shop ID], tblProductItem.Product_Item_ID, '
        + N'tblDefProducts.Product_number + ''-'' + tblDefSizes.field_code + ''-'' + tblDefCombinitions.field_code AS ProductCode, '
        + N'tblDefProducts.item_name, tblProductionInventory.product_batch_no AS BatchNo, MIN(tblProductionInventory.expiry_date) AS ExpiryDate, '
        + N'SUM(tblProductionInventory.transfer_quantity) AS Qty '
        + N'FROM tblProductionInventory INNER JOIN tblProductItem ON tblProductionInventory.Product_Item_ID = tblProductItem.Product_Item_ID '
        + N'INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id '
        + N'INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id '
        + N'INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id '
        + N'LEFT OUTER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id AND tblDefProductPrice.end_date IS NULL '
        + N'WHERE tblProductionInventory.expiry_date > ''' + CONVERT(nvarchar(30), @ExpiryDate, 121) + N''' '
        + N'AND '','' + ''' + REPLACE(REPLACE(@ShopIDs, ' ', ''), '''', '') + N''' + '','' LIKE ''%,'' + CONVERT(varchar(20), tblProductionInventory.shop_id) + '',%'' '
        + ISNULL(@ItemCriteria, N'') + N' '
        + N'GROUP BY tblProductionInventory.shop_id, tblProductItem.Product_Item_ID, tblDefProducts.Product_number, tblDefSizes.field_code, '
        + N'tblDefCombinitions.field_code, tblDefProducts.item_name, tblProductionInventory.product_batch_no '
        + N'HAVING SUM(tblProductionInventory.transfer_quantity) > 0'
    EXEC (@sql)
END
GO

-- Transactions of a shop dated after the given day (sales, GRNs, STRs): the post dated entries
-- screen (frmPostDatedEnteries) passes the shop and its from date; without them, every shop after
-- the server's today.
CREATE PROCEDURE dbo.spFutureDateTransactions
    @ShopID int = NULL,
    @FromDate datetime = NULL
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @Today datetime
    SET @Today = DATEADD(dd, 1, CONVERT(datetime, CONVERT(varchar(10), ISNULL(@FromDate, GETDATE()), 120), 120))
    SELECT 'Sale' AS [Transaction], shop_id AS [Shop ID], CONVERT(varchar(50), sale_id) AS [Reference], sale_date AS [Date] FROM tblSales WHERE sale_date >= @Today AND (@ShopID IS NULL OR shop_id = @ShopID)
    UNION ALL
    SELECT 'Purchase', shop_id, invoice_no, invoice_date FROM tblSupplierInvoice WHERE invoice_date >= @Today AND (@ShopID IS NULL OR shop_id = @ShopID)
    UNION ALL
    SELECT 'STR Dispatch', dispatch_shop_id, str_number, dispatch_date FROM tblStrs WHERE dispatch_date >= @Today AND (@ShopID IS NULL OR dispatch_shop_id = @ShopID)
    UNION ALL
    SELECT 'STR Receive', receive_shop_id, str_number, receive_date FROM tblStrs WHERE receive_date >= @Today AND (@ShopID IS NULL OR receive_shop_id = @ShopID)
END
GO

-- Invoice lines of POS sales (@Flag 1: the sales in @SalesIds of the shops in @ShopIds, comma lists)
-- with the invoice settings the invoice report prints.
CREATE PROCEDURE dbo.spSalesInvoiceNew
    @Flag int,
    @SalesIds nvarchar(1000),
    @ShopIds nvarchar(1000)
AS
BEGIN
    SET NOCOUNT ON
    SELECT tblSales.sale_id, tblSales.GT_amount, tblSales.Mark_Discount, tblSales.NT_amount, tblSales.adjustment_amount, tblSales.sale_date,
        tblDefProducts.item_name, tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS Product_code,
        tblSalesLineItems.qty, tblSalesLineItems.product_discount_amount, tblSalesLineItems.mem_discount_amount, tblSales.pos_code,
        tblDefShops.address AS Address, tblDefShops.phone1, tblMemberInfo.member_no, tblMemberInfo.member_name,
        (SELECT MAX(config_value) FROM tblRCMSConfiguration WHERE config_name = 'Invoice_Caption') AS Invoice_Caption,
        (SELECT MAX(config_value) FROM tblRCMSConfiguration WHERE config_name = 'Invoice_Company_Name') AS Invoice_Company_Name,
        (SELECT MAX(config_value) FROM tblRCMSConfiguration WHERE config_name = 'Invoice_Product_Name') AS Invoice_Product_Name,
        CONVERT(varchar(20), tblSales.sale_id) AS Print_Inv_No,
        (SELECT MAX(config_value) FROM tblRCMSConfiguration WHERE config_name = 'Invoice_Footer_1') AS Footer_1,
        (SELECT MAX(config_value) FROM tblRCMSConfiguration WHERE config_name = 'Invoice_Footer_2') AS Footer_2,
        CASE WHEN tblSales.isCreditSale = 1 THEN 'Credit' WHEN tblSales.isMixSale = 1 THEN 'Mixed' WHEN tblSales.credit_card_id IS NOT NULL THEN 'Credit Card' ELSE 'Cash' END AS MOP,
        tblDefShops.STN_no, tblDefShops.NTN_no, tblDefShops.Print_STN, tblDefShops.print_NTN, tblDefShopEmployees.field_name AS SalePerson,
        tblSales.cust_cash, tblSales.cust_bal, tblSales.adjustment_comments AS Comments, tblSales.cust_name AS Cust_name,
        tblDefProducts.Technical_details AS Technicaldetails, CONVERT(nvarchar(250), '') AS Designer,
        (SELECT MAX(config_value) FROM tblRCMSConfiguration WHERE config_name = 'ShowInvoiceHeader') AS Print_Invoice_Header,
        (SELECT MAX(config_value) FROM tblRCMSConfiguration WHERE config_name = 'ShowProductCode_OnInvoice') AS Print_Product_Code,
        (SELECT MAX(config_value) FROM tblRCMSConfiguration WHERE config_name = 'Rounding_Factor') AS Round_Factor,
        (SELECT MAX(config_value) FROM tblRCMSConfiguration WHERE config_name = 'isEnableDecimalPoint') AS Enable_Decimal,
        (SELECT MAX(config_value) FROM tblRCMSConfiguration WHERE config_name = 'ShowLogoOnInvoice') AS ShowInvoiceLogo,
        tblSalesLineItems.pro_vat, tblSalesLineItems.Unit_price AS Unit_Price, CONVERT(decimal(18, 2), 0) AS Amount_rounding,
        tblSalesLineItems.product_batch_no AS Batch_No
    FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id
        INNER JOIN tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID
        INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id
        INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id
        INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id
        INNER JOIN tblDefShops ON tblSales.shop_id = tblDefShops.shop_id
        LEFT OUTER JOIN tblMemberInfo ON tblSales.member_id = tblMemberInfo.member_id
        LEFT OUTER JOIN tblDefShopEmployees ON tblSales.employee_id = tblDefShopEmployees.shop_employee_id
    WHERE ',' + REPLACE(@SalesIds, ' ', '') + ',' LIKE '%,' + CONVERT(varchar(20), tblSales.sale_id) + ',%'
      AND ',' + REPLACE(@ShopIds, ' ', '') + ',' LIKE '%,' + CONVERT(varchar(20), tblSales.shop_id) + ',%'
    ORDER BY tblSales.sale_id, tblSalesLineItems.sale_line_item_id
END
GO

-- The same invoice lines for bills of the non-payment till.
CREATE PROCEDURE dbo.spBillInvoiceNew
    @Flag int,
    @SalesIds nvarchar(1000),
    @ShopIds nvarchar(1000)
AS
BEGIN
    SET NOCOUNT ON
    SELECT tblSalesNPTill.sale_id, tblSalesNPTill.GT_amount, tblSalesNPTill.Mark_Discount, tblSalesNPTill.NT_amount, tblSalesNPTill.adjustment_amount,
        tblSalesNPTill.sale_date, tblDefProducts.item_name,
        tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS Product_code,
        tblSalesLineItemsNPTill.qty, tblSalesLineItemsNPTill.product_discount_amount, tblSalesLineItemsNPTill.mem_discount_amount, tblSalesNPTill.pos_code,
        tblDefShops.address AS Address, tblDefShops.phone1, tblMemberInfo.member_no, tblMemberInfo.member_name,
        (SELECT MAX(config_value) FROM tblRCMSConfiguration WHERE config_name = 'Invoice_Caption') AS Invoice_Caption,
        (SELECT MAX(config_value) FROM tblRCMSConfiguration WHERE config_name = 'Invoice_Company_Name') AS Invoice_Company_Name,
        (SELECT MAX(config_value) FROM tblRCMSConfiguration WHERE config_name = 'Invoice_Product_Name') AS Invoice_Product_Name,
        CONVERT(varchar(20), tblSalesNPTill.sale_id) AS Print_Inv_No,
        (SELECT MAX(config_value) FROM tblRCMSConfiguration WHERE config_name = 'Invoice_Footer_1') AS Footer_1,
        (SELECT MAX(config_value) FROM tblRCMSConfiguration WHERE config_name = 'Invoice_Footer_2') AS Footer_2,
        CASE WHEN tblSalesNPTill.isCreditSale = 1 THEN 'Credit' WHEN tblSalesNPTill.isMixSale = 1 THEN 'Mixed' WHEN tblSalesNPTill.credit_card_id IS NOT NULL THEN 'Credit Card' ELSE 'Cash' END AS MOP,
        tblDefShops.STN_no, tblDefShops.NTN_no, tblDefShops.Print_STN, tblDefShops.print_NTN, tblDefShopEmployees.field_name AS SalePerson,
        tblSalesNPTill.cust_cash, tblSalesNPTill.cust_bal, tblSalesNPTill.adjustment_comments AS Comments, tblSalesNPTill.Cust_name,
        tblDefProducts.Technical_details AS Technicaldetails, CONVERT(nvarchar(250), '') AS Designer,
        (SELECT MAX(config_value) FROM tblRCMSConfiguration WHERE config_name = 'ShowInvoiceHeader') AS Print_Invoice_Header,
        (SELECT MAX(config_value) FROM tblRCMSConfiguration WHERE config_name = 'ShowProductCode_OnInvoice') AS Print_Product_Code,
        (SELECT MAX(config_value) FROM tblRCMSConfiguration WHERE config_name = 'Rounding_Factor') AS Round_Factor,
        (SELECT MAX(config_value) FROM tblRCMSConfiguration WHERE config_name = 'isEnableDecimalPoint') AS Enable_Decimal,
        tblSalesLineItemsNPTill.Unit_price AS Unit_Price, tblSalesLineItemsNPTill.pro_vat, CONVERT(decimal(18, 2), 0) AS Amount_rounding,
        tblSalesLineItemsNPTill.product_batch_no AS Batch_No
    FROM tblSalesNPTill INNER JOIN tblSalesLineItemsNPTill ON tblSalesNPTill.sale_id = tblSalesLineItemsNPTill.sale_id
            AND tblSalesNPTill.shop_id = tblSalesLineItemsNPTill.shop_id
        INNER JOIN tblProductItem ON tblSalesLineItemsNPTill.Product_Item_ID = tblProductItem.Product_Item_ID
        INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id
        INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id
        INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id
        INNER JOIN tblDefShops ON tblSalesNPTill.shop_id = tblDefShops.shop_id
        LEFT OUTER JOIN tblMemberInfo ON tblSalesNPTill.member_id = tblMemberInfo.member_id
        LEFT OUTER JOIN tblDefShopEmployees ON tblSalesNPTill.employee_id = tblDefShopEmployees.shop_employee_id
    WHERE ',' + REPLACE(@SalesIds, ' ', '') + ',' LIKE '%,' + CONVERT(varchar(20), tblSalesNPTill.sale_id) + ',%'
      AND ',' + REPLACE(@ShopIds, ' ', '') + ',' LIKE '%,' + CONVERT(varchar(20), tblSalesNPTill.shop_id) + ',%'
    ORDER BY tblSalesNPTill.sale_id, tblSalesLineItemsNPTill.sale_line_item_id
END
GO

-- Members' letters, mailing labels and discount coupons, as the letters screen asks for them: @Flag 0
-- the members of the cities in @CityIds, 1 of the shops in @ShopIds, 3 of both, 2 all; of those, the
-- members the screen ticked (their numbers in tblTempSelection) when it ticked any; members whose
-- mail is not blocked.
CREATE PROCEDURE dbo.spMembershipMailingLabel
    @Flag int,
    @CityIds nvarchar(1000),
    @ShopIds nvarchar(1000)
AS
BEGIN
    SET NOCOUNT ON
    SELECT tblMemberInfo.member_id, tblMemberInfo.member_no,
        RIGHT('000' + tblDefShops.ShopMembershipCode, 3) + '-' + RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) + '-'
            + CONVERT(varchar(2), tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2) AS customer_no,
        tblMemberInfo.member_name, tblMemberInfo.house_address, tblMemberInfo.street_address,
        tblMemberInfo.block_address, tblMemberInfo.cust_Address, tblDefCityAreas.field_name AS Area, tblDefCities.field_name AS City,
        tblMemberInfo.country, tblMemberInfo.phone_Mobile, tblDefShops.shop_name, tblDefMemberTypes.discount_percentage
    FROM tblMemberInfo LEFT OUTER JOIN tblDefCities ON tblMemberInfo.City_ID = tblDefCities.city_id
        LEFT OUTER JOIN tblDefCityAreas ON tblMemberInfo.City_Area_ID = tblDefCityAreas.City_Area_ID
        LEFT OUTER JOIN tblDefShops ON tblMemberInfo.shop_id = tblDefShops.shop_id
        LEFT OUTER JOIN tblDefMemberTypes ON tblMemberInfo.member_type_id = tblDefMemberTypes.member_type_id
    WHERE ISNULL(tblMemberInfo.mailing_status, 1) <> 0
      AND (@Flag NOT IN (0, 3) OR ',' + REPLACE(ISNULL(@CityIds, ''), ' ', '') + ',' LIKE '%,' + CONVERT(varchar(20), tblMemberInfo.City_ID) + ',%')
      AND (@Flag NOT IN (1, 3) OR ',' + REPLACE(ISNULL(@ShopIds, ''), ' ', '') + ',' LIKE '%,' + CONVERT(varchar(20), tblMemberInfo.shop_id) + ',%')
      AND (NOT EXISTS (SELECT * FROM tblTempSelection)
        OR RIGHT('000' + tblDefShops.ShopMembershipCode, 3) + '-' + RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) + '-'
            + CONVERT(varchar(2), tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2)
            IN (SELECT SelectedNo FROM tblTempSelection))
    ORDER BY tblMemberInfo.member_name
END
GO

-- Shop side of the queued synchronisation with head office (the data sync screen). Messages go
-- through no broker here: sending reports how many data log rows of the shop wait to be sent (at
-- most @MaxRecord), receiving reports that nothing arrived; both answer with a non-NULL first cell so
-- the screen goes on with its next step.
CREATE PROCEDURE dbo.SP_SendQueue_FromShop
    @ShopId int,
    @ShopName nvarchar(250),
    @Publisher nvarchar(250),
    @MaxRecord int
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @Waiting int
    SELECT @Waiting = COUNT(*) FROM TblDATALOG
    WHERE ',' + ISNULL(Shop_ids, '') + ',' LIKE '%,' + CONVERT(varchar(20), @ShopId) + ',%'
    IF @Waiting > @MaxRecord SET @Waiting = @MaxRecord
    SELECT @Waiting AS [Queued Records]
END
GO

CREATE PROCEDURE dbo.sp_ReceiveQueue_AtShop
    @Publisher nvarchar(250),
    @IsHOConnected varchar(10)
AS
BEGIN
    SET NOCOUNT ON
    SELECT 0 AS [Received Records]
END
GO

-- Head office side of the same synchronisation, which the shop runs on head office through the
-- publisher's linked server: sending reports, as the shop side does, how many data log rows wait
-- for the shop (at most @MaxRecord), receiving reports that nothing arrived.
CREATE PROCEDURE dbo.SP_SendQueue_FromHO
    @ShopId int,
    @ShopName nvarchar(250),
    @Publisher nvarchar(250),
    @MaxRecord int
AS
BEGIN
    SET NOCOUNT ON
    EXEC dbo.SP_SendQueue_FromShop @ShopId, @ShopName, @Publisher, @MaxRecord
END
GO

CREATE PROCEDURE dbo.SP_ReceiveQueue_AtHO
    @ShopId int,
    @ShopName nvarchar(250),
    @IsHOConnected varchar(10)
AS
BEGIN
    SET NOCOUNT ON
    SELECT 0 AS [Received Records]
END
GO
