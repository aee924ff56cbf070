' Lets a user bulk-edit the attributes of the products under one line item in an editable grid and
' write the changed rows back in one call. On load the form reads its security control list and
' fills the grid's lookup lists from tables cached in gObjMyAppHashTable. Choosing a line item
' rebuilds the lookups tied to that line item and calls GetAllRecords, which binds the product
' table from ProductDAL and then reapplies grid settings and button states. Update runs
' IsValidate, whose last step, FillModel, turns the table's pending changes into objProductlist,
' then hands that list and blnAssortmentEnabled to ProductDAL before reloading. The button and
' shortcut handlers reset objProductlist to Nothing when they finish, so each Update builds it
' again from the current changes.
Imports System.ComponentModel
Imports Utility.Utility
Imports Model
Imports DAL
Imports Janus.Windows.GridEX

''' <summary>
''' Implements IGeneral; the shared button handler and the Ctrl-key shortcuts call its Save, Update,
''' Delete and ReSetControls members by name.
''' </summary>
Public Class frmUpdateProductInformation : Implements IGeneral

#Region "Enum"
    ''' <summary>
    ''' Each member's position is used as a grid column index: the code passes these values to
    ''' Columns(...) and compares them with e.Column.Index. The order must therefore match the
    ''' column order of the table that ProductDAL.GetAllProductsAttributes returns. Inserting or
    ''' moving a member shifts every later column.
    ''' </summary>
    Private Enum EnumGridProduct
        ProductID
        LineItemID
        ProductCode
        ProductName
        CategoryID
        SubCategoryID
        Gender
        CalendarSeasonID
        ProductGroupID
        AgeGroupsID
        NoOfPieces
        CreationDate
        BasicDesignedID
        Status
        AverageCost
        RetialPrice
        ProductLifeTypeID
        ManufactureTypeID
        PurchaseTypeID
        AcquireTypeID
        SupplierID
        PackagingCodeID
        ValueAdditionByID
        TechnicalDetails
        Sort
        CostType
        IsUserDefined
        OtherCode
        PurchaseConversionUnitID
        PurchaseConversionFactor
        TaxAtRetailPrice
        SalesTax
        BarcodePrint
        VAT
        VATType
        ProductitemId
    End Enum

#End Region

#Region "Private Variables"

    ''' <summary>
    ''' Security list for this form from GetFormSecurityControls, filled on Load. ApplySecurity
    ''' treats a missing btnExport or btnPrint key as no right to that grid-bar button, so the list
    ''' must exist before GetAllRecords runs.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection
    Private blnManualSelectionFromLineItem As Boolean = True
    ''' <summary>
    ''' True when the selected line item's "With Size color" value is true. GetAllRecords sets it,
    ''' both ProductDAL calls receive it, and ApplyGridSettings hides the Average Cost and Retail
    ''' Price columns while it is set.
    ''' </summary>
    Dim blnAssortmentEnabled As Boolean
    ''' <summary>
    ''' Product that FillModel is currently filling; it is added to objProductlist, and the click
    ''' and key handlers clear both together.
    ''' </summary>
    Dim objProduct As Model.Product
    ''' <summary>
    ''' Products built by FillModel from the changed grid rows and sent by Update. Nothing means no
    ''' pending changes were found, and the click and key handlers reset it to Nothing when they
    ''' finish.
    ''' </summary>
    Dim objProductlist As List(Of Model.Product)
    ''' <summary>
    ''' Holds the purchase conversion factor of the row FillModel is reading, rounded to DiscRound
    ''' places before it is copied to the model as a Double.
    ''' </summary>
    Private dblPuchConFact As Decimal = 0.0
    ''' <summary>
    ''' Decimal places for the purchase conversion factor, fixed at 2 and separate from
    ''' gintAmountRound, which governs the amount columns.
    ''' </summary>
    Private DiscRound As Integer = 2
#End Region

#Region "IGeneral Methods"

    ''' <summary>
    ''' Configures the bound columns by enum index, so it must run after GrdAllRecords.DataSource is
    ''' set. GetAllRecords calls it after every reload because each new table brings new columns. ID
    ''' columns are hidden, lookup columns get drop-down editors and combo filters, and amount
    ''' columns get a format and length derived from gintAmountRound.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ProductitemId).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ProductitemId).Visible = False
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ProductID).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ProductID).Visible = False
            ' Product code, design type, creation date and status are set read-only here; their
            ' filters still offer a combo.
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ProductCode).EditType = Janus.Windows.GridEX.EditType.NoEdit
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ProductCode).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ProductName).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            GrdAllRecords.RootTable.Columns(EnumGridProduct.LineItemID).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.LineItemID).Visible = False
            GrdAllRecords.RootTable.Columns(EnumGridProduct.CategoryID).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.CategoryID).EditType = Janus.Windows.GridEX.EditType.DropDownList
            GrdAllRecords.RootTable.Columns(EnumGridProduct.CategoryID).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            GrdAllRecords.RootTable.Columns(EnumGridProduct.SubCategoryID).EditType = Janus.Windows.GridEX.EditType.DropDownList
            GrdAllRecords.RootTable.Columns(EnumGridProduct.SubCategoryID).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            GrdAllRecords.RootTable.Columns(EnumGridProduct.BasicDesignedID).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.BasicDesignedID).EditType = Janus.Windows.GridEX.EditType.NoEdit
            GrdAllRecords.RootTable.Columns(EnumGridProduct.BasicDesignedID).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            ' Fixed value list maps the stored code 1 to Basic and 2 to Assembly. Clearing first
            ' keeps repeated reloads from adding the two entries again.
            GrdAllRecords.RootTable.Columns(EnumGridProduct.BasicDesignedID).HasValueList = True
            GrdAllRecords.RootTable.Columns(EnumGridProduct.BasicDesignedID).ValueList.Clear()
            GrdAllRecords.RootTable.Columns(EnumGridProduct.BasicDesignedID).ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem("1", "Basic"))
            GrdAllRecords.RootTable.Columns(EnumGridProduct.BasicDesignedID).ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem("2", "Assembly"))
            GrdAllRecords.RootTable.Columns(EnumGridProduct.PurchaseConversionUnitID).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.PurchaseConversionUnitID).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            GrdAllRecords.RootTable.Columns(EnumGridProduct.PurchaseConversionUnitID).EditType = Janus.Windows.GridEX.EditType.DropDownList
            GrdAllRecords.RootTable.Columns(EnumGridProduct.CalendarSeasonID).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.CalendarSeasonID).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            GrdAllRecords.RootTable.Columns(EnumGridProduct.CalendarSeasonID).EditType = Janus.Windows.GridEX.EditType.DropDownList
            GrdAllRecords.RootTable.Columns(EnumGridProduct.SupplierID).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.SupplierID).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            GrdAllRecords.RootTable.Columns(EnumGridProduct.SupplierID).EditType = Janus.Windows.GridEX.EditType.DropDownList
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ValueAdditionByID).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ValueAdditionByID).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ValueAdditionByID).EditType = Janus.Windows.GridEX.EditType.DropDownList
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ProductGroupID).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ProductGroupID).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ProductGroupID).EditType = Janus.Windows.GridEX.EditType.DropDownList
            GrdAllRecords.RootTable.Columns(EnumGridProduct.SupplierID).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.AgeGroupsID).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.AgeGroupsID).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            GrdAllRecords.RootTable.Columns(EnumGridProduct.AgeGroupsID).EditType = Janus.Windows.GridEX.EditType.DropDownList
            GrdAllRecords.RootTable.Columns(EnumGridProduct.CreationDate).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            GrdAllRecords.RootTable.Columns(EnumGridProduct.CreationDate).EditType = Janus.Windows.GridEX.EditType.NoEdit
            GrdAllRecords.RootTable.Columns(EnumGridProduct.SubCategoryID).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.Gender).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.Gender).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            GrdAllRecords.RootTable.Columns(EnumGridProduct.Gender).EditType = Janus.Windows.GridEX.EditType.DropDownList
            GrdAllRecords.RootTable.Columns(EnumGridProduct.PackagingCodeID).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.AcquireTypeID).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.AcquireTypeID).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            GrdAllRecords.RootTable.Columns(EnumGridProduct.AcquireTypeID).EditType = Janus.Windows.GridEX.EditType.DropDownList
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ManufactureTypeID).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ManufactureTypeID).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ManufactureTypeID).EditType = Janus.Windows.GridEX.EditType.DropDownList
            GrdAllRecords.RootTable.Columns(EnumGridProduct.PurchaseTypeID).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.PurchaseTypeID).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            GrdAllRecords.RootTable.Columns(EnumGridProduct.PurchaseTypeID).EditType = Janus.Windows.GridEX.EditType.DropDownList
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ProductLifeTypeID).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ProductLifeTypeID).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ProductLifeTypeID).EditType = Janus.Windows.GridEX.EditType.DropDownList
            GrdAllRecords.RootTable.Columns(EnumGridProduct.PackagingCodeID).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            GrdAllRecords.RootTable.Columns(EnumGridProduct.PackagingCodeID).EditType = Janus.Windows.GridEX.EditType.DropDownList
            GrdAllRecords.RootTable.Columns(EnumGridProduct.Sort).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.Sort).Visible = True
            GrdAllRecords.RootTable.Columns(EnumGridProduct.CostType).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.CostType).Visible = False
            GrdAllRecords.RootTable.Columns(EnumGridProduct.NoOfPieces).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.NoOfPieces).Visible = False
            GrdAllRecords.RootTable.Columns(EnumGridProduct.BasicDesignedID).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.Status).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.Status).EditType = Janus.Windows.GridEX.EditType.NoEdit
            ' Status is stored as 0 or 1 and shown as DeActive or Active. As above, Clear lets the
            ' list be rebuilt on each reload without duplicates.
            GrdAllRecords.RootTable.Columns(EnumGridProduct.Status).HasValueList = True
            GrdAllRecords.RootTable.Columns(EnumGridProduct.Status).ValueList.Clear()
            GrdAllRecords.RootTable.Columns(EnumGridProduct.Status).ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem("0", "DeActive"))
            GrdAllRecords.RootTable.Columns(EnumGridProduct.Status).ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem("1", "Active"))
            GrdAllRecords.RootTable.Columns(EnumGridProduct.Status).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            GrdAllRecords.RootTable.Columns(EnumGridProduct.AverageCost).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.RetialPrice).FormatString = ""
            ' With size-color assortment the cost and price columns are hidden; otherwise they are
            ' shown again, because the flag can change whenever another line item is chosen.
            If blnAssortmentEnabled Then
                GrdAllRecords.RootTable.Columns(EnumGridProduct.AverageCost).Visible = False
                GrdAllRecords.RootTable.Columns(EnumGridProduct.RetialPrice).Visible = False
            Else
                GrdAllRecords.RootTable.Columns(EnumGridProduct.AverageCost).Visible = True
                GrdAllRecords.RootTable.Columns(EnumGridProduct.RetialPrice).Visible = True
            End If
            ' The format is derived by formatting zero with a pattern built from gintAmountRound.
            ' With 2, the pattern "###,###,##0.00" turns 0 into "0.00", which becomes the format
            ' string and shows two decimals; with 0 the result is "0".
            GrdAllRecords.RootTable.Columns(EnumGridProduct.AverageCost).FormatString = Format(Math.Round(0D, gintAmountRound), CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))))
            GrdAllRecords.RootTable.Columns(EnumGridProduct.RetialPrice).FormatString = Format(Math.Round(0D, gintAmountRound), CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))))
            ' Edit length allows eight characters plus one per decimal place, e.g. 10 when
            ' gintAmountRound is 2.
            GrdAllRecords.RootTable.Columns(EnumGridProduct.AverageCost).MaxLength = 8 + gintAmountRound
            GrdAllRecords.RootTable.Columns(EnumGridProduct.RetialPrice).MaxLength = 8 + gintAmountRound
            GrdAllRecords.RootTable.Columns(EnumGridProduct.PurchaseConversionFactor).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.PurchaseConversionFactor).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            GrdAllRecords.RootTable.Columns(EnumGridProduct.PurchaseConversionUnitID).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.VATType).FormatString = ""
            GrdAllRecords.RootTable.Columns(EnumGridProduct.VATType).EditType = Janus.Windows.GridEX.EditType.DropDownList
            GrdAllRecords.RootTable.Columns(EnumGridProduct.VATType).FilterEditType = Janus.Windows.GridEX.FilterEditType.Combo
            ' Sales Tax and VAT use the same rounding-based format and length as the cost and
            ' price columns.
            GrdAllRecords.RootTable.Columns(EnumGridProduct.SalesTax).FormatString = Format(Math.Round(0D, gintAmountRound), CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))))
            GrdAllRecords.RootTable.Columns(EnumGridProduct.SalesTax).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            GrdAllRecords.RootTable.Columns(EnumGridProduct.VAT).FormatString = Format(Math.Round(0D, gintAmountRound), CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))))
            GrdAllRecords.RootTable.Columns(EnumGridProduct.SalesTax).MaxLength = 8 + gintAmountRound
            GrdAllRecords.RootTable.Columns(EnumGridProduct.VAT).MaxLength = 8 + gintAmountRound
            GrdAllRecords.RootTable.Columns(EnumGridProduct.VAT).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            GrdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.Default
            ' Captions come first from the stored captions for this form and grid. Five attribute
            ' columns then take their names from system configuration instead.
            ApplyGridCaptions(Me.Name, "grdAllRecords", GrdAllRecords, "")
            GrdAllRecords.RootTable.Columns(EnumGridProduct.AgeGroupsID).Caption = GetSystemConfigurationValue("Age Group")
            GrdAllRecords.RootTable.Columns(EnumGridProduct.PackagingCodeID).Caption = GetSystemConfigurationValue("Packaging Type")
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ProductLifeTypeID).Caption = GetSystemConfigurationValue("Life Type")
            GrdAllRecords.RootTable.Columns(EnumGridProduct.Gender).Caption = GetSystemConfigurationValue("Product Gender")
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ValueAdditionByID).Caption = GetSystemConfigurationValue("Value Addition")
            ' A configured caption of exactly "Not in Use" turns the attribute off, so its column
            ' is hidden. Each check reads the caption just assigned above, so these checks must
            ' stay after the assignments.
            If GrdAllRecords.RootTable.Columns(EnumGridProduct.AgeGroupsID).Caption = "Not in Use" Then
                GrdAllRecords.RootTable.Columns(EnumGridProduct.AgeGroupsID).Visible = False
            End If
            If GrdAllRecords.RootTable.Columns(EnumGridProduct.PackagingCodeID).Caption = "Not in Use" Then
                GrdAllRecords.RootTable.Columns(EnumGridProduct.PackagingCodeID).Visible = False
            End If
            If GrdAllRecords.RootTable.Columns(EnumGridProduct.ProductLifeTypeID).Caption = "Not in Use" Then
                GrdAllRecords.RootTable.Columns(EnumGridProduct.ProductLifeTypeID).Visible = False
            End If
            If GrdAllRecords.RootTable.Columns(EnumGridProduct.Gender).Caption = "Not in Use" Then
                GrdAllRecords.RootTable.Columns(EnumGridProduct.Gender).Visible = False
            End If
            If GrdAllRecords.RootTable.Columns(EnumGridProduct.ValueAdditionByID).Caption = "Not in Use" Then
                GrdAllRecords.RootTable.Columns(EnumGridProduct.ValueAdditionByID).Visible = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only Edit mode changes the buttons: Update is the one action button left enabled, navigation
    ''' is disabled and the grid stays editable. Other modes leave these buttons as they are.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            If Mode.ToString = EnumDataMode.Edit.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = True
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(EnumDataMode.Edit, "")
                GrdAllRecords.Enabled = True
            End If
            ' The export and print checks run in every mode. A key missing from the security list
            ' disables the grid bar's button; a present key leaves it unchanged.
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar2.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar2.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            ' Rethrown so that the caller's handler, such as the one in GetAllRecords, shows the
            ' message.
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function

    ''' <summary>
    ''' Fills the lookup lists that do not depend on the line item from tables cached in
    ''' gObjMyAppHashTable; Load runs it once. Each table is copied before its DefaultView is bound,
    ''' so the grid's lists do not use the cached table's own view.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            'Purchase Unit
            GrdAllRecords.RootTable.Columns(EnumGridProduct.PurchaseConversionUnitID).HasValueList = True
            ' A purchase unit ID in the grid shows a name only if it matches a "Unit ID" in the
            ' cached unit table; unmatched IDs have no name to display.
            GrdAllRecords.RootTable.Columns(EnumGridProduct.PurchaseConversionUnitID).ValueList.PopulateValueList(CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.HashUnit.ToString), DataTable).Copy.DefaultView, "Unit ID", "Unit Name")
            'Calendar Season
            GrdAllRecords.RootTable.Columns(EnumGridProduct.CalendarSeasonID).HasValueList = True
            GrdAllRecords.RootTable.Columns(EnumGridProduct.CalendarSeasonID).ValueList.PopulateValueList(CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.HashCalendarSeason.ToString), DataTable).Copy.DefaultView, "Calendar Season ID", "Calendar Season Name")
            'Supplier
            GrdAllRecords.RootTable.Columns(EnumGridProduct.SupplierID).HasValueList = True
            GrdAllRecords.RootTable.Columns(EnumGridProduct.SupplierID).ValueList.PopulateValueList(CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.HashSupplier.ToString), DataTable).Copy.DefaultView, "Supplier ID", "Supplier Name")
            'Value Addition
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ValueAdditionByID).HasValueList = True
            ' The display column name is the configured attribute name plus " Name". The cached
            ' table must therefore have a column with that exact name, or the list has no text to
            ' show.
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ValueAdditionByID).ValueList.PopulateValueList(CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.HashProductVariable5.ToString), DataTable).Copy.DefaultView, "ProductVariable5 ID", GetSystemConfigurationValue("Value Addition") & " Name")
            'Gender
            GrdAllRecords.RootTable.Columns(EnumGridProduct.Gender).HasValueList = True
            GrdAllRecords.RootTable.Columns(EnumGridProduct.Gender).ValueList.PopulateValueList(CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.HashProductVariable4.ToString), DataTable).Copy.DefaultView, "ProductVariable4 ID", GetSystemConfigurationValue("Product Gender") & " Name")
            'Acquire Type
            GrdAllRecords.RootTable.Columns(EnumGridProduct.AcquireTypeID).HasValueList = True
            GrdAllRecords.RootTable.Columns(EnumGridProduct.AcquireTypeID).ValueList.PopulateValueList(CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.HashAcquireType.ToString), DataTable).Copy.DefaultView, "Acquire Type ID", "Acquire Type Name")
            'Manufacturer
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ManufactureTypeID).HasValueList = True
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ManufactureTypeID).ValueList.PopulateValueList(CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.HashManufacturer.ToString), DataTable).Copy.DefaultView, "Manufacturer ID", "Manufacturer Name")
            'Purchase Type
            GrdAllRecords.RootTable.Columns(EnumGridProduct.PurchaseTypeID).HasValueList = True
            GrdAllRecords.RootTable.Columns(EnumGridProduct.PurchaseTypeID).ValueList.PopulateValueList(CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.HashPurchaseType.ToString), DataTable).Copy.DefaultView, "Purchase Type ID", "Purchase Type Name")
            'Life Type
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ProductLifeTypeID).HasValueList = True
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ProductLifeTypeID).ValueList.PopulateValueList(CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.HashProductVariable3.ToString), DataTable).Copy.DefaultView, "ProductVariable3 ID", GetSystemConfigurationValue("Life Type") & " Name")
            'VAT Type
            GrdAllRecords.RootTable.Columns(EnumGridProduct.VATType).HasValueList = True
            ' VAT Type has a fixed list, 1 = Value and 2 = Percentage, which matches how FillModel
            ' turns the stored code into text.
            GrdAllRecords.RootTable.Columns(EnumGridProduct.VATType).ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem("1", "Value"))
            GrdAllRecords.RootTable.Columns(EnumGridProduct.VATType).ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem("2", "Percentage"))
            'Line Item
            Dim dtbAllData As DataTable = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.HashLineItem.ToString), DataTable).Copy
            ' The line item with ID 0 is filtered out, so only real line items can be chosen. Once
            ' the list is bound, selection changes run ddlLineItem_SelectedIndexChanged, which
            ' loads the grid.
            Dim dtvAllData As DataView = GetFilterDataFromDataTable(dtbAllData, "[Line Item ID]<> 0", "")
            ddlLineItem.DisplayMember = "Line Item Name"
            ddlLineItem.ValueMember = "Line Item ID"
            ddlLineItem.DataSource = dtvAllData
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Turns each row with pending changes in the grid's table into a Model.Product in
    ''' objProductlist. GetChanges returns Nothing when no row changed since the table was bound.
    ''' The method then exits with objProductlist untouched, and Update reads that as nothing to
    ''' save.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Dim dtbChanges As DataTable
        Dim i As Integer
        Try
            dtbChanges = CType(GrdAllRecords.DataSource, DataTable).GetChanges
            If dtbChanges Is Nothing Then
                Exit Sub
            End If
            If dtbChanges.Rows.Count > 0 Then
                objProductlist = New List(Of Model.Product)
                For i = 0 To dtbChanges.Rows.Count - 1
                    objProduct = New Model.Product
                    With objProduct
                        If .ProductID = 0 Then
                            ' product_id is converted with CInt on its text, so a blank ID raises
                            ' an error, which the Catch below reports.
                            .ProductID = CInt(dtbChanges.Rows(i)("product_id").ToString)
                        End If
                        .ItemName = dtbChanges.Rows(i)("Product Name").ToString
                        .ProductCode = dtbChanges.Rows(i)("Product Code").ToString
                        .ProductNumber = dtbChanges.Rows(i)("Product Code").ToString
                        .OtherCode = dtbChanges.Rows(i)("Other Code").ToString
                        ' Val reads the leading number of the text and gives 0 for a blank cell,
                        ' so an unset lookup is stored as ID 0.
                        .SortOrder = CInt(Val(dtbChanges.Rows(i)("Sort").ToString))
                        .CalendarSeasonID = CInt(Val(dtbChanges.Rows(i)("Calendar_Season_id").ToString))
                        .CategoryID = CInt(Val(dtbChanges.Rows(i)("category_id").ToString))
                        .SubCategoryID = CInt(Val(dtbChanges.Rows(i)("subcategory_id").ToString))
                        .ProductGroupID = CInt(Val(dtbChanges.Rows(i)("Product_group_id").ToString))
                        .AgeGroupsID = CInt(Val(dtbChanges.Rows(i)("Age_groups_id").ToString))
                        .PackagingCodeId = CInt(Val(dtbChanges.Rows(i)("Packaging_code_id").ToString))
                        .ProductLifeType = CInt(Val(dtbChanges.Rows(i)("Product_life_type").ToString))
                        .Gender = CInt(Val(dtbChanges.Rows(i)("Gender").ToString))
                        .ValueAdditionByID = CInt(Val(dtbChanges.Rows(i)("value_addition_by_Id").ToString))
                        .SupplierID = CInt(Val(dtbChanges.Rows(i)("supplier_id").ToString))
                        .AcquireType = CInt(Val(dtbChanges.Rows(i)("acquiretypeID").ToString))
                        .PurchaseType = CInt(Val(dtbChanges.Rows(i)("PurchasetypeID").ToString))
                        .ManufactureType = CInt(Val(dtbChanges.Rows(i)("ManufactureTypeID").ToString))
                        .PurConUnit = CInt(Val(dtbChanges.Rows(i)("Purchase Unit ID").ToString))
                        ' A blank value gives 0; otherwise the text is rounded to DiscRound
                        ' places, e.g. "12.3456" becomes 12.35.
                        dblPuchConFact = CDec(IIf(dtbChanges.Rows(i)("Purchase Con.").ToString = String.Empty, 0.0, Math.Round(Val(dtbChanges.Rows(i)("Purchase Con.").ToString), DiscRound)))
                        .PurConFactor = Convert.ToDouble(dblPuchConFact)
                        .SaleTax = Val(dtbChanges.Rows(i)("Sales Tax").ToString)
                        ' Only the exact text "True" counts as true; blank or any other text
                        ' stores False. User Defined and No Barcode below follow the same rule.
                        .TaxAtRetailPrice = CBool(IIf(dtbChanges.Rows(i)("Tax At Retail Price").ToString = "True", 1, 0))
                        .VAT = Val(dtbChanges.Rows(i)("VAT").ToString)
                        ' Code "1" becomes "Value"; every other code, blank included, becomes
                        ' "Percentage".
                        .VATType = CStr(IIf(dtbChanges.Rows(i)("VAT Type").ToString = "1", "Value", "Percentage"))
                        ' Text that does not parse leaves the cost or price at 0, because TryParse
                        ' writes 0 when it fails.
                        Double.TryParse(dtbChanges.Rows(i)("Average Cost").ToString, .AverageCost)
                        Double.TryParse(dtbChanges.Rows(i)("Retial Price").ToString, .Price)
                        .CostType = 1
                        .TechnicalDetails = dtbChanges.Rows(i)("Technical Details").ToString
                        .IsUserDefine = CBool(IIf(dtbChanges.Rows(i)("User Defined").ToString = "True", 1, 0))
                        .BarcodePrint = CBool(IIf(dtbChanges.Rows(i)("No Barcode").ToString = "True", 1, 0))
                        .ProductItemId = CInt(Val(dtbChanges.Rows(i)("Product_Item_ID").ToString))
                        .ActivityLog.ShopID = -1
                        .ActivityLog.ScreenTitle = "Product Definition"
                        .ActivityLog.LogGroup = "Configuration"
                        .ActivityLog.UserID = gObjUserInfo.UserID
                    End With
                    objProductlist.Add(objProduct)
                Next
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid for the line item selected in ddlLineItem. It reads that item's "With Size
    ''' color" flag, asks ProductDAL for the item's product table with the flag, and binds it. Grid
    ''' settings and then Edit-mode buttons are applied after binding, because the settings need the
    ''' new columns. The fresh table has no pending changes, so unsaved edits are discarded.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            Dim drvLineItem As DataRowView
            Dim dtbProducts As DataTable
            Dim objProductDAL As New ProductDAL
            dtbProducts = New DataTable
            ' SelectedItem is a DataRowView because FillCombos binds ddlLineItem to a DataView.
            drvLineItem = CType(ddlLineItem.SelectedItem, DataRowView)
            ' CBool throws if the value is DBNull; the Catch below then reports it and the grid
            ' keeps its previous data.
            blnAssortmentEnabled = CBool(drvLineItem("With Size color"))
            dtbProducts = objProductDAL.GetAllProductsAttributes(ddlLineItem.SelectedValue.ToString, blnAssortmentEnabled)
            GrdAllRecords.DataSource = dtbProducts
            ApplyGridSettings()
            ApplySecurity(EnumDataMode.Edit)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks, in this order, that the grid has rows, that no row has an empty product name, and,
    ''' when the UniqueProductName setting is true, that no changed row shares its name with another
    ''' row. FillModel is called only after all checks pass, so objProductlist is built from data
    ''' that passed them. Exceptions go back to the caller.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Dim strUniqueProductName As String
        Dim dtbChanges As DataTable
        Dim dtbAllData As DataTable
        Dim intCurrentRow As Integer
        Dim i As Integer
        Dim drRows() As DataRow
        Try
            strUniqueProductName = GetSystemConfigurationValue("UniqueProductName")
            If GrdAllRecords.RowCount = 0 Then
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Return False
            End If
            ' checkProductName also moves the grid cursor, leaving it on the first row with an
            ' empty name.
            If checkProductName() Then
                ShowValidationMessage(GetMessageString("gMsgPrdNameReqValidation"))
                Return False
            End If
            ' An empty setting skips the uniqueness check; otherwise CBool parses the text, so a
            ' value that is not a boolean throws and goes to the caller.
            If strUniqueProductName <> String.Empty AndAlso CBool(GetSystemConfigurationValue("UniqueProductName")) Then
                dtbChanges = CType(GrdAllRecords.DataSource, DataTable).GetChanges
                dtbAllData = CType(GrdAllRecords.DataSource, DataTable)
                intCurrentRow = GrdAllRecords.Row
                If dtbChanges IsNot Nothing Then
                    For i = 0 To dtbChanges.Rows.Count - 1
                        ' Each changed row's name is searched for in the whole table, which
                        ' includes that row itself, so more than one match means a duplicate.
                        ' Single quotes are doubled for the filter, e.g. O'Neil becomes 'O''Neil'.
                        ' Matching follows the table's CaseSensitive setting.
                        drRows = dtbAllData.Select("[Product Name] = '" & dtbChanges.Rows(i)("Product Name").ToString.Replace("'", "''") & "'")
                        If drRows.Length > 1 Then
                            ShowValidationMessage(GetMessageString("gMsgDuplicatePrdNameValidation"))
                            Return False
                        End If
                    Next
                End If
            End If
            FillModel()
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub

    ''' <summary>
    ''' New and Edit both disable all four record navigation buttons; any other mode leaves them
    ''' unchanged.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.[New] Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Edit Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            If IsValidate(EnumDataMode.Edit) Then
                ' IsValidate filled objProductlist through FillModel; a list that is still Nothing
                ' means no row changed, so the user is told and nothing is sent.
                If objProductlist Is Nothing Then
                    ShowInformationMessage(GetMessageString("gMsgRecordChanged"))
                    Exit Function
                End If
                Dim dlgResult As DialogResult = DialogResult.Yes
                ' The prompt appears only when gblnShowSaveConfirmationMessages is set; otherwise
                ' the answer counts as Yes.
                If gblnShowSaveConfirmationMessages Then
                    dlgResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                End If
                ' The update runs only on Yes, and the reload happens only when ProductDAL reports
                ' success. The reload clears the change tracking that FillModel relied on. On
                ' failure the grid keeps its edits, so they can be sent again.
                If dlgResult = DialogResult.Yes AndAlso (New ProductDAL).UpdateProductInformation(objProductlist, blnAssortmentEnabled) Then
                    GetAllRecords()
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Form Property and Methods"

    ''' <summary>
    ''' Reads the security list first because ApplySecurity needs it, then fills the lookups.
    ''' Binding ddlLineItem in FillCombos is what leads to the first grid load.
    ''' </summary>
    Private Sub frmUpdateProductInformation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            mobjControlList = GetFormSecurityControls(Me.Name)
            SetButtonImages()
            FillCombos() 'Fill All Combos and set value list against grid
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the value lists that depend on the chosen line item, then reloads the grid. Each
    ''' filter keeps the ID 0 row plus the rows of this line item; for line item 5 the category
    ''' filter reads "[Category ID] = 0 OR [Line Item ID] = 5".
    ''' </summary>
    Private Sub ddlLineItem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlLineItem.SelectedIndexChanged
        Try
            Application.DoEvents()
            'Variable Defination for following combos used to fill according to the LineItem ID
            Dim dtbAllData As DataTable
            Dim dtvAllData As DataView

            ' Categoroy Name
            dtbAllData = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.HashLineItemWise.ToString), DataTable).Copy
            'Created another view object because defined for internal purpose
            dtvAllData = GetFilterDataFromDataTable(dtbAllData, "[Category ID] = 0 OR [Line Item ID] = " & ddlLineItem.SelectedValue, "")
            GrdAllRecords.RootTable.Columns(EnumGridProduct.CategoryID).HasValueList = True
            GrdAllRecords.RootTable.Columns(EnumGridProduct.CategoryID).ValueList.PopulateValueList(dtvAllData, "Category ID", "Category Name")
            'Product Group 
            dtbAllData = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.HashProductGroupWiseLineitem.ToString), DataTable).Copy
            dtvAllData = GetFilterDataFromDataTable(dtbAllData, "[Product Group ID] = 0 OR [Line Item ID] = " & ddlLineItem.SelectedValue, "")
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ProductGroupID).HasValueList = True
            GrdAllRecords.RootTable.Columns(EnumGridProduct.ProductGroupID).ValueList.PopulateValueList(dtvAllData, "Product Group ID", "Product Group Name")
            ''Packaging  Type
            dtbAllData = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.HashProductVariable2WiseLineitem.ToString), DataTable).Copy
            dtvAllData = GetFilterDataFromDataTable(dtbAllData, "[ProductVariable2 ID] = 0 OR [Line Item ID] = " & ddlLineItem.SelectedValue, "")
            GrdAllRecords.RootTable.Columns(EnumGridProduct.PackagingCodeID).HasValueList = True
            GrdAllRecords.RootTable.Columns(EnumGridProduct.PackagingCodeID).ValueList.PopulateValueList(dtvAllData, "ProductVariable2 ID", GetSystemConfigurationValue("Packaging Type") & " Name")

            'Age Group
            dtbAllData = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.HashProductVariable1WiseLineitem.ToString), DataTable).Copy
            dtvAllData = GetFilterDataFromDataTable(dtbAllData, "[ProductVariable1 ID] = 0 OR [Line Item ID] = " & ddlLineItem.SelectedValue, "")
            GrdAllRecords.RootTable.Columns(EnumGridProduct.AgeGroupsID).HasValueList = True
            GrdAllRecords.RootTable.Columns(EnumGridProduct.AgeGroupsID).ValueList.PopulateValueList(dtvAllData, "ProductVariable1 ID", GetSystemConfigurationValue("Age Group") & " Name")

            'SubCategory
            GrdAllRecords.RootTable.Columns(EnumGridProduct.SubCategoryID).HasValueList = True
            ' Sub-categories get the full list here, so every row's stored value can show a name.
            ' GrdAllRecords_DropDown narrows the list to the current row's category when the
            ' editor opens.
            GrdAllRecords.RootTable.Columns(EnumGridProduct.SubCategoryID).ValueList.PopulateValueList(CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.HashSubCategory.ToString), DataTable).DefaultView, "SubCategory ID", "SubCategory Name")

            'Get All Records of Selected LineItem
            GetAllRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
        End Try
    End Sub

#End Region

#Region "Private Properties and Methods"

#End Region

#Region "Methods"

    ''' <summary>
    ''' When the sub-category editor opens, its list is limited to the current row's category plus
    ''' the ID 0 entry; category 3 gives "[Category ID] = 3 Or [SubCategory ID] = 0". The list
    ''' belongs to the whole column, so it stays filtered until the next drop-down or line-item
    ''' change.
    ''' </summary>
    Private Sub GrdAllRecords_DropDown(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GrdAllRecords.DropDown
        Try
            If e.Column.Key = "subcategory_id" Then
                If IsDBNull(GrdAllRecords.GetRow.Cells(EnumGridProduct.CategoryID).Value) = True = "True" Then
                    Exit Sub
                Else
                    Dim dtvAllData As DataView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.HashSubCategory.ToString), DataTable), "[Category ID] = " & GrdAllRecords.GetValue(EnumGridProduct.CategoryID).ToString & " Or [SubCategory ID] =  0", "")
                    GrdAllRecords.RootTable.Columns(EnumGridProduct.SubCategoryID).HasValueList = True
                    GrdAllRecords.RootTable.Columns(EnumGridProduct.SubCategoryID).ValueList.PopulateValueList(dtvAllData, "SubCategory ID", "SubCategory Name")
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves six buttons and dispatches on the sender's Name; Cancel has no action.
    ''' The Finally block clears objProduct and objProductlist after every click, so a later Update
    ''' always rebuilds the list from the table's current changes.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnNew.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Try
            Dim btn As Button = DirectCast(sender, Button)
            If btn.Name = btnNew.Name Then
                ReSetControls()
            ElseIf btn.Name = btnSave.Name Then
                Save()
            ElseIf btn.Name = btnUpdate.Name Then
                Update()
            ElseIf btn.Name = btnDelete.Name Then
                Delete()
            ElseIf btn.Name = btnCancel.Name Then
            ElseIf btn.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            objProduct = Nothing
            objProductlist = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Screens edits to the four amount columns. A non-numeric entry, or one with more than one
    ''' decimal point, reverts to the value the cell had before the edit, and a kept value is
    ''' rounded. Edits to other columns leave the handler after the first test, unchanged.
    ''' </summary>
    Private Sub GrdAllRecords_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles GrdAllRecords.UpdatingCell
        Dim i As Short
        Dim intCount As Short
        Dim strValues As String
        Try


            If e.Column.Index = EnumGridProduct.AverageCost Or _
               e.Column.Index = EnumGridProduct.RetialPrice Or _
               e.Column.Index = EnumGridProduct.SalesTax Or _
                e.Column.Index = EnumGridProduct.VAT Then
                ' Input_ForGridCell is called with 7 before the numeric check and again with 15 in
                ' the Select below. IsNumeric then rejects text such as "12a" and restores the
                ' initial value.
                Input_ForGridCell(e, True, 7)
                If Not IsNumeric(e.Value) Then
                    e.Value = e.InitialValue
                    Exit Sub
                End If
            End If
            ' This dot count runs only for the amount columns; other columns keep the value as
            ' entered. An amount containing two or more "." characters reverts to its previous
            ' value.
            If Not (e.Column.Index = EnumGridProduct.AverageCost Or _
               e.Column.Index = EnumGridProduct.RetialPrice Or _
               e.Column.Index = EnumGridProduct.SalesTax Or _
                e.Column.Index = EnumGridProduct.VAT) Then
                Exit Sub
            End If
            strValues = e.Value.ToString
            intCount = 0
            For i = 1 To strValues.Length
                If Mid(strValues, i, 1).ToString = "." Then
                    intCount = intCount + 1
                End If
            Next
            If e.Value.ToString = "." Then
                e.Value = e.InitialValue
            End If
            If intCount > 1 Then
                e.Value = e.InitialValue
                Exit Sub
            End If

            ' Each amount is rounded to gintAmountRound places with Math.Round's default to-even
            ' rule, e.g. 7.456 becomes 7.46 when gintAmountRound is 2.
            Select Case e.Column.Index
                Case EnumGridProduct.AverageCost
                    Input_ForGridCell(e, True, 15)
                    e.Value = Math.Round(CDbl(e.Value), gintAmountRound)
                Case EnumGridProduct.RetialPrice
                    Input_ForGridCell(e, True, 15)
                    e.Value = Math.Round(CDbl(e.Value), gintAmountRound)
                Case EnumGridProduct.SalesTax
                    Input_ForGridCell(e, True, 15)
                    e.Value = Math.Round(CDbl(e.Value), gintAmountRound)
                Case EnumGridProduct.VAT
                    Input_ForGridCell(e, True, 15)
                    e.Value = Math.Round(CDbl(e.Value), gintAmountRound)
            End Select
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Walks the grid from the first row with MoveFirst and MoveNext and returns True at the first
    ''' row whose Product Name is empty, leaving the cursor there. It returns False when every name
    ''' is filled. It also returns False when any error occurs, because the empty Catch swallows the
    ''' error and no value is assigned.
    ''' </summary>
    Private Function checkProductName() As Boolean
        Try
            If GrdAllRecords.RecordCount > 0 Then GrdAllRecords.MoveFirst()
            For i As Integer = 0 To GrdAllRecords.RowCount - 1
                If GrdAllRecords.GetValue(EnumGridProduct.ProductName).ToString = "" Then
                    Return True
                End If
                GrdAllRecords.MoveNext()
            Next
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Ctrl+S, Ctrl+U, Ctrl+D, Ctrl+N and Ctrl+X mirror the buttons, but each acts only when the
    ''' matching button is enabled, so the Edit-mode states set by ApplySecurity govern the keys
    ''' too. In VB = binds tighter than And, so each test reads e.Control And (e.KeyCode = key).
    ''' Like the button handler, it clears objProduct and objProductlist in Finally.
    ''' </summary>
    Private Sub frmUpdateProductInformation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    Save()
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then
                    Update()
                End If
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then
                    Delete()
                End If
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then
                    ReSetControls()
                End If
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            objProduct = Nothing
            objProductlist = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Fills the current column downward with the current cell's value, from the current row to the
    ''' last record. With the cursor on row 3 of 10 in the Supplier column, rows 3 to 9 get row 3's
    ''' supplier. Nothing happens on an empty table, in column 0, on a group header, or in the
    ''' Product Code, Product Name or Sub-Category columns. A copied name would make every filled
    ''' row a duplicate for IsValidate.
    ''' </summary>
    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        Dim intCol As Integer
        Dim objVal As Object
        Dim i As Integer

        Try
            If CType(Me.GrdAllRecords.DataSource, DataTable).Rows.Count > 0 Then
                If GrdAllRecords.Col > 0 Then
                    If GrdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.GroupHeader Or GrdAllRecords.Col = EnumGridProduct.ProductCode Or GrdAllRecords.Col = EnumGridProduct.ProductName Or GrdAllRecords.Col = EnumGridProduct.SubCategoryID Then
                        Exit Sub
                    End If
                    intCol = GrdAllRecords.Col
                    ' With no current row (-1) the copy starts at row 0. The value is read once
                    ' before the loop, so every target row gets the same value.
                    i = IIf(GrdAllRecords.Row = -1, 0, GrdAllRecords.Row)
                    objVal = GrdAllRecords.GetRow.Cells(intCol).Value
                    For i = i To GrdAllRecords.RecordCount - 1
                        GrdAllRecords.Row = i
                        ' Row is set first because SetValue writes to the grid's current row.
                        GrdAllRecords.SetValue(intCol, objVal)
                    Next
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region
End Class
