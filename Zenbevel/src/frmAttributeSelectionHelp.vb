' Shows a dialog where the user narrows the products of the line items passed to the constructor,
' using fourteen attribute lists plus date, pieces, price and status controls, and then builds and
' runs a SQL query over them. The shared selection handler records each list's chosen IDs in
' fields. ShowResult clears the query-builder strings and lets SetDefaultFields and ProSetFields_2
' append select columns, tables, filter conditions and join conditions through SetTables,
' SetWhere, proSetWhere and SetRelation. It then joins them into one statement for ProductDAL and
' shows the rows in the grid. On exit the query runs if it has not yet, then FillOtherProperties
' and FilSearchCriteria copy the remaining choices and a readable summary into read-only
' properties for the caller.
Imports DAL
Imports System.Text
Imports Utility.Utility

Public Class frmAttributeSelectionHelp

    ''' <summary>
    ''' ID lists of the current choice in each attribute list, copied from e.IDs by the shared
    ''' selection handler and later placed between the parentheses after IN in the query; each stays
    ''' empty until its list raises a change.
    ''' </summary>
    Private _CategoryIDs As String = String.Empty
    Private _SubCategoryIDs As String = String.Empty
    Private _ProductGroupIDs As String = String.Empty
    Private _ProductVar1IDs As String = String.Empty
    Private _ProductVar2IDs As String = String.Empty
    Private _ProductVar3IDs As String = String.Empty
    Private _ProductVar4IDs As String = String.Empty
    Private _ProductVar5IDs As String = String.Empty
    Private _PurchaseTypeIDs As String = String.Empty
    Private _SupplierIDs As String = String.Empty
    Private _AcquireTypeIDs As String = String.Empty
    Private _ManufacturerIDs As String = String.Empty
    Private _DesignIDs As String = String.Empty
    Private _CalSeasonIDs As String = String.Empty
    ''' <summary>
    ''' These six fields hold the date range, status, pieces and price texts, and only
    ''' FillOtherProperties fills them, so they stay empty until the exit button runs.
    ''' </summary>
    Private _CreationDateFrom As String = String.Empty
    Private _ProductStatus As String = String.Empty
    Private _Pieces As String = String.Empty
    Private _PriceFrom As String = String.Empty
    Private _PriceTo As String = String.Empty
    Private _CreationDateTo As String = String.Empty
    ''' <summary>
    ''' Readable multi-line summary of the choices, built by FilSearchCriteria on exit.
    ''' </summary>
    Private _SearchCriteria As String = String.Empty

    ''' <summary>
    ''' Each holds "Not In" when its list's ShowNoCheck is set and "In" otherwise;
    ''' FillOtherProperties fills them for the caller to read.
    ''' </summary>
    Private _CategoryNotIn As String = String.Empty
    Private _SubCategoryNotIn As String = String.Empty
    Private _CalSeasonNotIn As String = String.Empty
    Private _SelectedDesignsNotIn As String = String.Empty
    Private _ManufacturerNotIn As String = String.Empty
    Private _AcquireTypeNotIn As String = String.Empty
    Private _SupplierNotIn As String = String.Empty
    Private _PurchaseTypeNotIn As String = String.Empty
    Private _ProductVar5NotIn As String = String.Empty
    Private _ProductVar4NotIn As String = String.Empty
    Private _ProductVar3NotIn As String = String.Empty
    Private _ProductVar2NotIn As String = String.Empty
    Private _ProductVar1NotIn As String = String.Empty
    Private _ProductGroupNotIn As String = String.Empty

    ''' <summary>
    ''' Line item ID list from the constructor; it filters the first four lists and is the one
    ''' condition that every query gets.
    ''' </summary>
    Private _LineItemIDs As String = String.Empty
    ''' <summary>
    ''' FROM and WHERE part of the last query without the select list, set by ShowResult.
    ''' </summary>
    Private _WhereClause As String = String.Empty

    ''' <summary>
    ''' Query-builder state: select list, FROM list, filter conditions and join conditions, each a
    ''' plain string that the Set helpers append to; ShowResult clears these four before each build.
    ''' </summary>
    Private pvFields As String = String.Empty
    Private pvTables As String = String.Empty
    Private pvCriteriaConditions As String = String.Empty
    Private strSQL As String = String.Empty
    Private pvJoinConditions As String = String.Empty
    Private pvOrderByFields As String = String.Empty
    Private pbSelectedProducts As String = String.Empty
    Private pvIsAnySelectionMade As Boolean = False
    Private pbTempCriteriaConditions As String
    ''' <summary>
    ''' Becomes True once ShowResult finishes, so the exit button does not run the query again.
    ''' </summary>
    Private IsExecuted As Boolean = False

    Public ReadOnly Property WhereClause() As String
        Get
            Return _WhereClause
        End Get
    End Property
    Public ReadOnly Property LineItemIDs() As String
        Get
            Return _LineItemIDs
        End Get
    End Property
    Public ReadOnly Property ProductGroupNotIn() As String
        Get
            Return _ProductGroupNotIn
        End Get
    End Property
    Public ReadOnly Property ProductVar5NotIn() As String
        Get
            Return _ProductVar5NotIn
        End Get
    End Property
    Public ReadOnly Property ProductVar4NotIn() As String
        Get
            Return _ProductVar4NotIn
        End Get
    End Property
    Public ReadOnly Property ProductVar3NotIn() As String
        Get
            Return _ProductVar3NotIn
        End Get
    End Property
    Public ReadOnly Property ProductVar2NotIn() As String
        Get
            Return _ProductVar2NotIn
        End Get
    End Property
    Public ReadOnly Property ProductVar1NotIn() As String
        Get
            Return _ProductVar1NotIn
        End Get
    End Property
    Public ReadOnly Property PurchaseTypeNotIn() As String
        Get
            Return _PurchaseTypeNotIn
        End Get
    End Property
    Public ReadOnly Property SupplierNotIn() As String
        Get
            Return _SupplierNotIn
        End Get
    End Property
    Public ReadOnly Property AcquireTypeNotIn() As String
        Get
            Return _AcquireTypeNotIn
        End Get
    End Property
    Public ReadOnly Property ManufacturerNotIn() As String
        Get
            Return _ManufacturerNotIn
        End Get
    End Property
    Public ReadOnly Property SelectedDesignNotIn() As String
        Get
            Return _SelectedDesignsNotIn
        End Get
    End Property
    Public ReadOnly Property CalSeasonNotIn() As String
        Get
            Return _CalSeasonNotIn
        End Get
    End Property
    Public ReadOnly Property SubCategoryNotIn() As String
        Get
            Return _SubCategoryNotIn
        End Get
    End Property
    Public ReadOnly Property CategoryNotIn() As String
        Get
            Return _CategoryNotIn
        End Get
    End Property

    Public ReadOnly Property SearchCriteria() As String
        Get
            Return _SearchCriteria
        End Get
    End Property

    ''' <summary>
    ''' Declared without As, so this property is typed Object; it still returns the string held in
    ''' _CreationDateTo.
    ''' </summary>
    Public ReadOnly Property CreationDateTo()
        Get
            Return _CreationDateTo
        End Get
    End Property
    Public ReadOnly Property PriceTo() As String
        Get
            Return _PriceTo
        End Get
    End Property
    Public ReadOnly Property PriceFrom() As String
        Get
            Return _PriceFrom
        End Get
    End Property
    Public ReadOnly Property Pieces() As String
        Get
            Return _Pieces
        End Get
    End Property
    Public ReadOnly Property ProductStatus() As String
        Get
            Return _ProductStatus
        End Get
    End Property
    Public ReadOnly Property CreationDateFrom() As String
        Get
            Return _CreationDateFrom
        End Get
    End Property
    Public ReadOnly Property CalSeasonIDs() As String
        Get
            Return _CalSeasonIDs
        End Get
    End Property
    Public ReadOnly Property DesignIDs() As String
        Get
            Return _DesignIDs
        End Get
    End Property
    Public ReadOnly Property ManufacturerIDs() As String
        Get
            Return _ManufacturerIDs
        End Get
    End Property
    Public ReadOnly Property AcquireTypeIDs() As String
        Get
            Return _AcquireTypeIDs
        End Get
    End Property
    Public ReadOnly Property SupplierIDs() As String
        Get
            Return _SupplierIDs
        End Get
    End Property
    Public ReadOnly Property PurchaseTypeIDs() As String
        Get
            Return _PurchaseTypeIDs
        End Get
    End Property
    Public ReadOnly Property ProductVar5IDs() As String
        Get
            Return _ProductVar5IDs
        End Get
    End Property
    Public ReadOnly Property ProductVar4IDs() As String
        Get
            Return _ProductVar4IDs
        End Get
    End Property
    Public ReadOnly Property ProductVar3IDs() As String
        Get
            Return _ProductVar3IDs
        End Get
    End Property
    Public ReadOnly Property ProductVar2IDs() As String
        Get
            Return _ProductVar2IDs
        End Get
    End Property
    Public ReadOnly Property ProductVar1IDs() As String
        Get
            Return _ProductVar1IDs
        End Get
    End Property
    Public ReadOnly Property ProductGroupIDs() As String
        Get
            Return _ProductGroupIDs
        End Get
    End Property
    Public ReadOnly Property SubCategoryIDs() As String
        Get
            Return _SubCategoryIDs
        End Get
    End Property
    Public ReadOnly Property CategoryIDs() As String
        Get
            Return _CategoryIDs
        End Get
    End Property

    ''' <summary>
    ''' Binds the category, product group and first two product-variable lists to cached tables
    ''' restricted to the given line items, while the Load handler binds the other lists without
    ''' that restriction. Ids must be text usable inside an IN (...) filter, such as 3,5.
    ''' </summary>
    Sub New(ByVal Ids As String)
        InitializeComponent()
        ' Stored before the Try, so LineItemIDs is set even when a lookup below throws.
        _LineItemIDs = Ids
        Try
            ' Copy gives a private table, so removing the placeholder row below leaves the table
            ' cached in gObjMyAppHashTable untouched. A key absent from the hashtable yields
            ' Nothing, Copy then throws, and the Catch reports it.
            Dim dt As DataTable = DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants._HighPriorityCategoryForAllWithCheck.ToString), DataTable).Copy
            ' Only the first row is checked: if it holds the combo placeholder text, it is dropped
            ' so it cannot be picked. An empty table makes Rows(0) throw, which ends the binding
            ' at that point.
            If dt.Rows(0).Item("Category Name") = gstrComboZeroIndexString Then dt.Rows.RemoveAt(0)
            lstCategory.ListItem.DataSource = Nothing
            ' Keeps the rows whose Line Item ID is in Ids; with Ids 3,5 the filter reads [Line
            ' Item ID] in (3,5).
            Dim dv As DataView = GetFilterDataFromDataTable(dt, " [Line Item ID] in (" + Ids + ")", "")
            ' With no matching rows the list stays unbound, because its DataSource was set to
            ' Nothing just above.
            If dv IsNot Nothing AndAlso dv.Count > 0 Then
                lstCategory.ListItem.DisplayMember = dv.Table.Columns("Category Name").ColumnName
                lstCategory.ListItem.ValueMember = dv.Table.Columns("Category ID").ColumnName
                lstCategory.ListItem.DataSource = dv
                ' No row is preselected, so nothing counts as chosen until the user acts.
                lstCategory.ListItem.SelectedIndex = -1
                ' Subcategories are bound later, from the category choice, in the selection
                ' handler.
                lstSubCategory.ListItem.DataSource = Nothing
            End If


            ' Product groups use the same copy, placeholder removal and line-item filter as
            ' categories.
            dt = DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants._HighPriorityProductGroupsForAllWithoutZero.ToString), DataTable).Copy
            If dt.Rows(0).Item("Product Group Name") = gstrComboZeroIndexString Then dt.Rows.RemoveAt(0)
            lstProductGroup.ListItem.DataSource = Nothing
            dv = GetFilterDataFromDataTable(dt, " [Line Item ID] in (" + Ids + ")", "")
            If dv IsNot Nothing AndAlso dv.Count <> 0 Then
                lstProductGroup.ListItem.DisplayMember = dv.Table.Columns("Product Group Name").ColumnName
                lstProductGroup.ListItem.ValueMember = dv.Table.Columns("Product Group ID").ColumnName
                lstProductGroup.ListItem.DataSource = dv
                lstProductGroup.ListItem.SelectedIndex = -1
            End If

            dt = DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants._HighPriorityAgeGroupsForAll.ToString), DataTable).Copy
            ' The name column is the configured label plus " Name"; a label L means the cached
            ' table must have a column called L Name, or the lookup throws into the Catch.
            If dt.Rows(0).Item(GetSystemConfigurationValue("Age Group") + " Name") = gstrComboZeroIndexString Then dt.Rows.RemoveAt(0)
            lstProductVar1.ListItem.DataSource = Nothing
            dv = GetFilterDataFromDataTable(dt, " [Line Item ID] in (" + Ids + ")", "")
            If dv IsNot Nothing AndAlso dv.Count <> 0 Then
                lstProductVar1.ListItem.DisplayMember = dv.Table.Columns(GetSystemConfigurationValue("Age Group") + " Name").ColumnName
                lstProductVar1.ListItem.ValueMember = dv.Table.Columns("ProductVariable1 ID").ColumnName
                lstProductVar1.ListItem.DataSource = dv
                lstProductVar1.ListItem.SelectedIndex = -1
            End If

            dt = DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants._HighPriorityPackagingCodesForAll.ToString), DataTable).Copy
            If dt.Rows(0).Item(GetSystemConfigurationValue("Packaging Type") + " Name") = gstrComboZeroIndexString Then dt.Rows.RemoveAt(0)
            lstProductVar2.ListItem.DataSource = Nothing
            dv = GetFilterDataFromDataTable(dt, " [Line Item ID] in (" + Ids + ")", "")
            If dv IsNot Nothing AndAlso dv.Count <> 0 Then
                lstProductVar2.ListItem.DisplayMember = dv.Table.Columns(GetSystemConfigurationValue("Packaging Type") + " Name").ColumnName
                lstProductVar2.ListItem.ValueMember = dv.Table.Columns("ProductVariable2 ID").ColumnName
                lstProductVar2.ListItem.DataSource = dv
                lstProductVar2.ListItem.SelectedIndex = -1
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Switches to the advanced tab, labels the five product-variable lists from system
    ''' configuration, then binds the remaining lists to full cached tables with no line-item
    ''' filter. Each table is copied and stripped of a leading placeholder row, as in the
    ''' constructor.
    ''' </summary>
    Private Sub frmAttributeSelectionHelp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            TabAttributeHelp.SelectedTab = TabPgAdvance

            ' These headings also become column aliases in the query and headings in the summary,
            ' so the results carry the configured names.
            lstProductVar1.HeadingText = GetSystemConfigurationValue("Age Group")
            lstProductVar2.HeadingText = GetSystemConfigurationValue("Packaging Type")
            lstProductVar3.HeadingText = GetSystemConfigurationValue("Life Type")
            lstProductVar4.HeadingText = GetSystemConfigurationValue("Product Gender")
            lstProductVar5.HeadingText = GetSystemConfigurationValue("Value Addition")

            Dim dt As DataTable = DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants._HighPriorityProductLifeTypeForAll.ToString), DataTable).Copy
            If dt.Rows(0).Item(GetSystemConfigurationValue("Life Type") + " Name") = gstrComboZeroIndexString Then dt.Rows.RemoveAt(0)
            lstProductVar3.ListItem.DisplayMember = dt.Columns(GetSystemConfigurationValue("Life Type") + " Name").ColumnName
            lstProductVar3.ListItem.ValueMember = dt.Columns("ProductVariable3 ID").ColumnName
            ' Clearing the source first makes the list bind afresh to the new copy.
            lstProductVar3.ListItem.DataSource = Nothing
            lstProductVar3.ListItem.DataSource = dt
            lstProductVar3.ListItem.SelectedIndex = -1

            dt = DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants._HighPriorityProductGenderForAll.ToString), DataTable).Copy
            If dt.Rows(0).Item(GetSystemConfigurationValue("Product Gender") + " Name") = gstrComboZeroIndexString Then dt.Rows.RemoveAt(0)
            lstProductVar4.ListItem.DisplayMember = dt.Columns(GetSystemConfigurationValue("Product Gender") + " Name").ColumnName
            lstProductVar4.ListItem.ValueMember = dt.Columns("ProductVariable4 ID").ColumnName
            lstProductVar4.ListItem.DataSource = Nothing
            lstProductVar4.ListItem.DataSource = dt
            lstProductVar4.ListItem.SelectedIndex = -1

            dt = DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants._HighPriorityValueAddedByForAll.ToString), DataTable).Copy
            If dt.Rows(0).Item(GetSystemConfigurationValue("Value Addition") + " Name") = gstrComboZeroIndexString Then dt.Rows.RemoveAt(0)
            lstProductVar5.ListItem.DisplayMember = dt.Columns(GetSystemConfigurationValue("Value Addition") + " Name").ColumnName
            lstProductVar5.ListItem.ValueMember = dt.Columns("ProductVariable5 ID").ColumnName
            lstProductVar5.ListItem.DataSource = Nothing
            lstProductVar5.ListItem.DataSource = dt
            lstProductVar5.ListItem.SelectedIndex = -1

            dt = DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants._HighPrioritySupplierForAll.ToString), DataTable).Copy
            If dt.Rows(0).Item("Supplier Name") = gstrComboZeroIndexString Then dt.Rows.RemoveAt(0)
            lstSupplier.ListItem.DisplayMember = dt.Columns("Supplier Name").ColumnName
            lstSupplier.ListItem.ValueMember = dt.Columns("Supplier ID").ColumnName
            lstSupplier.ListItem.DataSource = Nothing
            lstSupplier.ListItem.DataSource = dt
            lstSupplier.ListItem.SelectedIndex = -1

            dt = DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants._HighPriorityCalendarSeasonForAll.ToString), DataTable).Copy
            If dt.Rows(0).Item("Calendar Season Name") = gstrComboZeroIndexString Then dt.Rows.RemoveAt(0)
            lstCalSeason.ListItem.DisplayMember = dt.Columns("Calendar Season Name").ColumnName
            lstCalSeason.ListItem.ValueMember = dt.Columns("Calendar Season ID").ColumnName
            lstCalSeason.ListItem.DataSource = Nothing
            lstCalSeason.ListItem.DataSource = dt
            lstCalSeason.ListItem.SelectedIndex = -1

            dt = DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants._HighPriorityPurchaseTypeForAll.ToString), DataTable).Copy
            If dt.Rows(0).Item("Purchase Type Name") = gstrComboZeroIndexString Then dt.Rows.RemoveAt(0)
            lstPurchaseType.ListItem.DisplayMember = dt.Columns("Purchase Type Name").ColumnName
            lstPurchaseType.ListItem.ValueMember = dt.Columns("Purchase Type ID").ColumnName
            lstPurchaseType.ListItem.DataSource = Nothing
            lstPurchaseType.ListItem.DataSource = dt
            lstPurchaseType.ListItem.SelectedIndex = -1

            dt = DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants._HighPriorityAcquireTypeForAll.ToString), DataTable).Copy
            If dt.Rows(0).Item("Acquire Type Name") = gstrComboZeroIndexString Then dt.Rows.RemoveAt(0)
            lstAcquireType.ListItem.DisplayMember = dt.Columns("Acquire Type Name").ColumnName
            lstAcquireType.ListItem.ValueMember = dt.Columns("Acquire Type ID").ColumnName
            lstAcquireType.ListItem.DataSource = Nothing
            lstAcquireType.ListItem.DataSource = dt
            lstAcquireType.ListItem.SelectedIndex = -1

            dt = DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants._HighPriorityManufacturedByForAll.ToString), DataTable).Copy
            If dt.Rows(0).Item("Manufacturer Name") = gstrComboZeroIndexString Then dt.Rows.RemoveAt(0)
            lstManufacturer.ListItem.DisplayMember = dt.Columns("Manufacturer Name").ColumnName
            lstManufacturer.ListItem.ValueMember = dt.Columns("Manufacturer ID").ColumnName
            lstManufacturer.ListItem.DataSource = Nothing
            lstManufacturer.ListItem.DataSource = dt
            lstManufacturer.ListItem.SelectedIndex = -1

            dt = DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants._LowPriorityAllDesign.ToString), DataTable).Copy
            If dt.Rows(0).Item("Design Name") = gstrComboZeroIndexString Then dt.Rows.RemoveAt(0)
            ' Design is bound straight to the copied table, without first clearing the source.
            lstDesign.ListItem.ValueMember = "Design ID"
            lstDesign.ListItem.DisplayMember = "Design Name"
            lstDesign.ListItem.DataSource = dt
            lstDesign.ListItem.SelectedIndex = -1
            SetButtonImages()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' One handler serves all fourteen lists: it tells them apart by the sender's Name and copies
    ''' e.IDs into the matching field, which ProSetFields_2 later reads for most lists. A category
    ''' change also rebuilds the subcategory list.
    ''' </summary>
    Private Sub lstCategory_SelectedIndexChaned(ByVal sender As System.Object, ByVal e As Zenbevel.IndexEventArgs) Handles lstDesign.SelectedIndexChaned, lstManufacturer.SelectedIndexChaned, lstAcquireType.SelectedIndexChaned, lstCalSeason.SelectedIndexChaned, lstSupplier.SelectedIndexChaned, lstPurchaseType.SelectedIndexChaned, lstProductVar5.SelectedIndexChaned, lstProductVar4.SelectedIndexChaned, lstProductVar3.SelectedIndexChaned, lstProductVar2.SelectedIndexChaned, lstProductVar1.SelectedIndexChaned, lstSubCategory.SelectedIndexChaned, lstProductGroup.SelectedIndexChaned, lstCategory.SelectedIndexChaned
        Try
            ' The sender is assigned to uiListControl with no check, so only those list controls
            ' may be wired to this handler.
            Dim Lst As uiListControl = sender
            Select Case Lst.Name
                Case lstCategory.Name
                    Dim dtSubCategory As DataTable = DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants._HighPrioritySubCategoryForAllWithCheck.ToString), DataTable).Copy
                    If dtSubCategory.Rows(0).Item("SubCategory Name") = gstrComboZeroIndexString Then dtSubCategory.Rows.RemoveAt(0)
                    lstSubCategory.ListItem.DataSource = Nothing
                    ' With no category chosen the filter becomes [Category ID] in (0), which keeps
                    ' only subcategories whose Category ID is 0; with 2,4 chosen it keeps the
                    ' subcategories of those two categories.
                    Dim dv As DataView = GetFilterDataFromDataTable(dtSubCategory, " [Category ID] in (" + IIf(e.IDs.Length > 0, e.IDs, "0") + ")", "")
                    If dv IsNot Nothing AndAlso dv.Count > 0 Then
                        lstSubCategory.ListItem.DisplayMember = dv.Table.Columns("SubCategory Name").ColumnName
                        lstSubCategory.ListItem.ValueMember = dv.Table.Columns("SubCategory ID").ColumnName
                        lstSubCategory.ListItem.DataSource = dv
                        lstSubCategory.ListItem.SelectedIndex = -1
                    End If
                    ' Each case ends with Exit Sub, so only the first list whose Name matches is
                    ' handled.
                    _CategoryIDs = e.IDs
                    Exit Sub
                Case lstSubCategory.Name
                    _SubCategoryIDs = e.IDs
                    Exit Sub
                Case lstProductGroup.Name
                    _ProductGroupIDs = e.IDs
                    Exit Sub
                Case lstProductVar1.Name
                    _ProductVar1IDs = e.IDs
                    Exit Sub
                Case lstProductVar2.Name
                    _ProductVar2IDs = e.IDs
                    Exit Sub
                Case lstProductVar3.Name
                    _ProductVar3IDs = e.IDs
                    Exit Sub
                Case lstProductVar4.Name
                    _ProductVar4IDs = e.IDs
                    Exit Sub
                Case lstProductVar5.Name
                    _ProductVar5IDs = e.IDs
                    Exit Sub
                Case lstSupplier.Name
                    _SupplierIDs = e.IDs
                    Exit Sub
                Case lstCalSeason.Name
                    _CalSeasonIDs = e.IDs
                    Exit Sub
                Case lstPurchaseType.Name
                    _PurchaseTypeIDs = e.IDs
                    Exit Sub
                Case lstAcquireType.Name
                    _AcquireTypeIDs = e.IDs
                    Exit Sub
                Case lstManufacturer.Name
                    _ManufacturerIDs = e.IDs
                    Exit Sub
                Case lstDesign.Name
                    _DesignIDs = e.IDs
                    Exit Sub

            End Select
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Copies the non-list controls and each list's ShowNoCheck flag into the backing fields behind
    ''' the public properties. It must run before FilSearchCriteria, which reads CreationDateFrom,
    ''' ProductStatus, Pieces and the prices through those properties. Errors are rethrown to the
    ''' exit handler.
    ''' </summary>
    Private Sub FillOtherProperties()
        Try
            ' With the date box unchecked both dates become empty, and FilSearchCriteria then
            ' leaves them out of the summary.
            _CreationDateFrom = IIf(chkDateCreation.Checked, dtpFromDate.Text, String.Empty)
            _CreationDateTo = IIf(chkDateCreation.Checked, dtpToDate.Text, String.Empty)
            ' The first checked radio wins, in the order activated, deactivated, all; its caption
            ' becomes the status text, and with none checked the status is empty.
            _ProductStatus = IIf(rdbActivated.Checked, rdbActivated.Text, IIf(rdbDeactivated.Checked, rdbDeactivated.Text, IIf(rdbAll.Checked, rdbAll.Text, "")))
            ' The emptiness test trims the text, but the stored value is the untrimmed text.
            _Pieces = IIf(txtPieces.Text.Trim <> String.Empty, txtPieces.Text, "")
            _PriceFrom = IIf(txtFromPrice.Text <> String.Empty, txtFromPrice.Text, "")
            _PriceTo = IIf(txtToPrice.Text <> String.Empty, txtToPrice.Text, "")

            ' ShowNoCheck True maps to "Not In", and anything else maps to "In".
            _CategoryNotIn = IIf(lstCategory.ShowNoCheck, "Not In", "In")
            _SubCategoryNotIn = IIf(lstSubCategory.ShowNoCheck, "Not In", "In")
            _ProductVar1NotIn = IIf(lstProductVar1.ShowNoCheck, "Not In", "In")
            _ProductVar2NotIn = IIf(lstProductVar2.ShowNoCheck, "Not In", "In")
            _ProductVar3NotIn = IIf(lstProductVar3.ShowNoCheck, "Not In", "In")
            _ProductVar4NotIn = IIf(lstProductVar4.ShowNoCheck, "Not In", "In")
            _ProductVar5NotIn = IIf(lstProductVar5.ShowNoCheck, "Not In", "In")
            _ProductGroupNotIn = IIf(lstProductGroup.ShowNoCheck, "Not In", "In")
            _ManufacturerNotIn = IIf(lstManufacturer.ShowNoCheck, "Not In", "In")
            _CalSeasonNotIn = IIf(lstCalSeason.ShowNoCheck, "Not In", "In")
            _PurchaseTypeNotIn = IIf(lstPurchaseType.ShowNoCheck, "Not In", "In")
            _AcquireTypeNotIn = IIf(lstAcquireType.ShowNoCheck, "Not In", "In")
            _SelectedDesignsNotIn = IIf(lstDesign.ShowNoCheck, "Not In", "In")
            _SupplierNotIn = IIf(lstSupplier.ShowNoCheck, "Not In", "In")
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Builds the readable summary in SearchCriteria. Each list with a selection adds a heading
    ''' line, the list's SelectedItems text and a blank line; quoted lines for date, status, pieces
    ''' and prices follow. Lists are read from the controls directly, and the other values come from
    ''' the properties FillOtherProperties has just set, so empty values add nothing.
    ''' </summary>
    Private Sub FilSearchCriteria()
        Try

            Dim strCriteria As New StringBuilder
            If lstCategory.SelectedItems.Length > 0 Then
                strCriteria.AppendLine("Selected Categories")
                strCriteria.AppendLine(lstCategory.SelectedItems)
                strCriteria.AppendLine()
            End If
            If lstSubCategory.SelectedItems.Length > 0 Then
                strCriteria.AppendLine("Selected Sub-Categories")
                strCriteria.AppendLine(lstSubCategory.SelectedItems)
                strCriteria.AppendLine()
            End If
            If lstProductGroup.SelectedItems.Length > 0 Then
                strCriteria.AppendLine("Selected Product Groups")
                strCriteria.AppendLine(lstProductGroup.SelectedItems)
                strCriteria.AppendLine()
            End If
            If lstProductVar1.SelectedItems.Length > 0 Then
                strCriteria.AppendLine("Selected" + lstProductVar1.HeadingText)
                strCriteria.AppendLine(lstProductVar1.SelectedItems)
                strCriteria.AppendLine()
            End If
            If lstProductVar2.SelectedItems.Length > 0 Then
                strCriteria.AppendLine("Selected" + lstProductVar2.HeadingText)
                strCriteria.AppendLine(lstProductVar2.SelectedItems)
                strCriteria.AppendLine()
            End If
            If lstProductVar3.SelectedItems.Length > 0 Then
                strCriteria.AppendLine("Selected" + lstProductVar3.HeadingText)
                strCriteria.AppendLine(lstProductVar3.SelectedItems)
                strCriteria.AppendLine()
            End If
            If lstProductVar4.SelectedItems.Length > 0 Then
                strCriteria.AppendLine("Selected" + lstProductVar4.HeadingText)
                strCriteria.AppendLine(lstProductVar4.SelectedItems)
                strCriteria.AppendLine()
            End If
            If lstProductVar5.SelectedItems.Length > 0 Then
                strCriteria.AppendLine("Selected" + lstProductVar5.HeadingText)
                strCriteria.AppendLine(lstProductVar5.SelectedItems)
                strCriteria.AppendLine()
            End If
            If lstPurchaseType.SelectedItems.Length > 0 Then
                strCriteria.AppendLine("Selected Purchase Types")
                strCriteria.AppendLine(lstPurchaseType.SelectedItems)
                strCriteria.AppendLine()
            End If
            If lstSupplier.SelectedItems.Length > 0 Then
                strCriteria.AppendLine("Selected Suppliers")
                strCriteria.AppendLine(lstSupplier.SelectedItems)
                strCriteria.AppendLine()
            End If
            If lstAcquireType.SelectedItems.Length > 0 Then
                strCriteria.AppendLine("Selected Acquire Types")
                strCriteria.AppendLine(lstAcquireType.SelectedItems)
                strCriteria.AppendLine()
            End If
            If lstManufacturer.SelectedItems.Length > 0 Then
                strCriteria.AppendLine("Selected Manufactures")
                strCriteria.AppendLine(lstManufacturer.SelectedItems)
                strCriteria.AppendLine()
            End If
            If lstDesign.SelectedItems.Length > 0 Then
                strCriteria.AppendLine("Selected Designs")
                strCriteria.AppendLine(lstDesign.SelectedItems)
                strCriteria.AppendLine()
            End If

            If lstCalSeason.SelectedItems.Length > 0 Then
                strCriteria.AppendLine("Selected Calendar Seasons")
                strCriteria.AppendLine(lstCalSeason.SelectedItems)
                strCriteria.AppendLine()
            End If
            ' Dates appear only when the date box was checked, since FillOtherProperties leaves
            ' them empty otherwise.
            If CreationDateFrom <> String.Empty Then
                strCriteria.AppendLine("Creation Date From")
                strCriteria.AppendLine("'" + CreationDateFrom + "'")
                strCriteria.AppendLine()
            End If
            If CreationDateTo <> String.Empty Then
                strCriteria.AppendLine("Creation Date To")
                strCriteria.AppendLine("'" + CreationDateTo + "'")
                strCriteria.AppendLine()
            End If
            If ProductStatus <> String.Empty Then
                strCriteria.AppendLine("Selected Product Status")
                strCriteria.AppendLine("'" + ProductStatus + "'")
                strCriteria.AppendLine()
            End If
            ' A blank pieces or price value, or one of 0, is left out: Pieces 0 adds nothing,
            ' while Pieces 12 adds the line '12'.
            If Pieces.Trim <> String.Empty AndAlso Pieces <> "0" Then
                strCriteria.AppendLine("Nnumber of Pieces")
                strCriteria.AppendLine("'" + Pieces + "'")
                strCriteria.AppendLine()
            End If
            If PriceFrom.Trim <> String.Empty AndAlso PriceFrom <> "0" Then
                strCriteria.AppendLine("From Price")
                strCriteria.AppendLine("'" + PriceFrom + "'")
                strCriteria.AppendLine()
            End If
            If PriceTo.Trim <> String.Empty AndAlso PriceTo <> "0" Then
                strCriteria.AppendLine("To Price")
                strCriteria.AppendLine("'" + PriceTo + "'")
                strCriteria.AppendLine()
            End If
            _SearchCriteria = strCriteria.ToString
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Errors from ShowResult are shown here in a message rather than passed on.
    ''' </summary>
    Private Sub btnExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecute.Click
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the whole query on each call. It clears the builder strings, adds the line-item
    ''' base through SetDefaultFields, and adds each attribute's column, table, filter and join
    ''' through ProSetFields_2. It then joins them, runs the statement through ProductDAL and shows
    ''' the rows in grdResult. Errors are rethrown to the button handlers, which show them.
    ''' </summary>
    Private Sub ShowResult()
        Try
            pvFields = ""
            pvTables = ""
            pvCriteriaConditions = ""
            pvJoinConditions = ""

            ' SetDefaultFields must come first: it replaces pvFields outright, and ProSetFields_2
            ' starts every column it adds with a comma, so it relies on the default list already
            ' being there.
            SetDefaultFields()

            ProSetFields_2()

            ' WHERE (1 = 1) lets the optional criteria begin with AND, and each join condition
            ' already starts with a line break and AND. With line items 3,5 and nothing else
            ' chosen, the text reads Select <defaults> FROM tblDefProducts, tblDefLineItems WHERE
            ' (1 = 1) AND tblDefLineItems.line_item_id IN (3,5) AND tblDefProducts.line_item_id =
            ' tblDefLineItems.line_item_id.
            strSQL = " Select " & pvFields & " FROM " & pvTables & " WHERE (1 = 1) " & _
            IIf(pvCriteriaConditions.Trim.Length > 0, "AND " & pvCriteriaConditions, " ") & pvJoinConditions


            ' Same FROM and WHERE text as the statement but without the select list, kept for
            ' WhereClause.
            _WhereClause = " From " & pvTables & " Where (1=1) " & IIf(pvCriteriaConditions.Trim.Length > 0, "AND " & pvCriteriaConditions, " ") & pvJoinConditions
            ' The DAL runs the finished statement text; this form only builds it.
            Dim dt As DataTable = New ProductDAL().GetProductsByAttributeSelection(strSQL)
            grdResult.DataSource = dt
            ' RetrieveStructure rebuilds the grid columns from the new table, and
            ' ApplyGridSettings then walks those columns, so this order matters.
            grdResult.RetrieveStructure()
            ApplyGridSettings()
            ' Print and export are shown only when rows came back.
            If grdResult.RowCount > 0 Then
                grdResultBar.btnPrint.Visible = True
                grdResultBar.btnExport.Visible = True
            Else
                grdResultBar.btnPrint.Visible = False
                grdResultBar.btnExport.Visible = False
            End If
            TabAttributeHelp.SelectedTab = TabPgResult
            ' Set only after the grid is filled, so a run that throws leaves the flag unchanged.
            IsExecuted = True
            ' Resets the grid font to regular style, keeping its current family and size.
            Dim f As New Drawing.Font(grdResult.Font.FontFamily, grdResult.Font.Size, FontStyle.Regular)
            grdResult.Font = f
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Starts every query with the line item name, product number and product name columns, the
    ''' tblDefProducts and tblDefLineItems tables, the filter on LineItemIDs and the join between
    ''' the two tables.
    ''' </summary>
    Private Sub SetDefaultFields()
        pvFields = ""
        ' Add default fields for base table productMst
        pvFields = "tblDefLineItems.field_name as ""Line Item"", " & _
                    " tblDefProducts.Product_Number AS ""Product No"", " & _
                    "tblDefProducts.item_name AS ""Product Name"" "
        pvOrderByFields = ""


        pvOrderByFields = "tblDefLineItems.field_name " & _
                    ", tblDefProducts.item_name "
        ' tblDefProducts is added first, so it heads the FROM list, and the attribute joins refer
        ' to it.
        SetTables("tblDefProducts")
        SetTables("tblDefLineItems")
        ' LineItemIDs is placed between the parentheses as it is, so an empty value gives IN ()
        ' and the constructor's Ids must hold at least one ID.
        SetWhere("tblDefLineItems", "line_item_id", "IN", "(" + LineItemIDs + ")")
        pbSelectedProducts = pbSelectedProducts + "[LINE ITEM in (" + LineItemIDs + ")] "
        SetRelation("tblDefProducts", "line_item_id", "tblDefLineItems", "line_item_id")
    End Sub
    ''' <summary>
    ''' Appends a table to the FROM list unless its name already occurs there. The test is a
    ''' case-insensitive substring search: with pvTables tblDefProducts, tblDefLineItems, a call for
    ''' tblDefProducts adds nothing, and a name contained in one already listed also counts as
    ''' present.
    ''' </summary>
    Private Sub SetTables(ByVal tblName As String)
        Dim newTable = tblName
        Dim existingTables = pvTables

        'Checking if Fields Set Before or Not !
        If pvTables = "" Then
            pvTables = tblName
        Else
            ' InStr returns 0 when the text is not found, so a result below 1 means the table is
            ' absent.
            If InStr(1, existingTables, newTable, CompareMethod.Text) < 1 Then
                pvTables = pvTables & ", " & tblName
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds one condition to pvCriteriaConditions, joined to earlier ones by a line break and AND.
    ''' The first condition gets no prefix, because ShowResult supplies the AND after (1 = 1).
    ''' </summary>
    Private Sub SetWhere(ByVal tableName As String, ByVal FieldName As String, ByVal FieldOperator As String, ByVal FieldValue As String)
        ' Appending fieldName and Value in Criteria Conditions ..............
        If pvCriteriaConditions = "" Then
            pvCriteriaConditions = tableName & "." & FieldName & " " & FieldOperator & " " & FieldValue
        Else
            'Appending again in criteria conditions if it is
            pvCriteriaConditions = pvCriteriaConditions & vbCrLf & " AND " & tableName & "." & FieldName & " " & FieldOperator & " " & FieldValue
        End If
    End Sub

    ''' <summary>
    ''' Adds an equality join to pvJoinConditions. Even the first entry starts with a line break and
    ''' AND, because ShowResult appends this text after the criteria with no joiner of its own. For
    ''' example, the supplier call adds AND tblDefProducts.supplier_id =
    ''' tblDefSuppliers.supplier_id.
    ''' </summary>
    Private Sub SetRelation(ByVal Table1 As String, ByVal Table1Field As String, ByVal Table2 As String, ByVal Table2Field As String)
        If pvJoinConditions = "" Then
            pvJoinConditions = vbCrLf & " AND " & Table1 & "." & Table1Field & " = " & Table2 & "." & Table2Field
        Else
            'Appending again in criteria conditions if it is
            pvJoinConditions = pvJoinConditions & vbCrLf & " AND " & Table1 & "." & Table1Field & " = " & Table2 & "." & Table2Field
        End If
    End Sub

    ''' <summary>
    ''' Adds, for each attribute, a display column, its table and join, and an IN filter on
    ''' tblDefProducts, then the date, pieces, price and status conditions. For most lists the
    ''' column and join are added when any item is chosen, but the filter only when some and not all
    ''' are chosen. Design, acquire type, purchase type and manufacturer filter whenever their IDs
    ''' are present, and their lookup is a cbotablecollection alias restricted by CboTableName.
    ''' </summary>
    Private Sub ProSetFields_2()
        Dim strAcquireByIds As String
        Dim strDesignIds As String
        Dim strProductVar5Ids As String
        Dim strPurchaseTypeIds As String
        Dim strSupplierIds As String
        Dim strProductVar1Ids As String
        Dim strProductVar2Ids As String
        Dim strProductVar3Ids As String
        Dim strProductVar4Ids As String
        Dim strProductGroupIds As String
        Dim strSubCategoryIds As String
        Dim strCalendarSeasonIds As String
        ' symbol holds the category ID filter; later blocks test it only to pick the intMod value.
        Dim symbol As String = ""
        Dim strAcquireBy As String
        Dim strDesign As String
        Dim strProductVar5 As String
        Dim strPurchaseType As String
        Dim strSupplier As String
        Dim strManufacturedBy As String
        Dim strProductVar1 As String
        Dim strProductVar2 As String
        Dim strProductVar3 As String
        Dim strProductVar4 As String
        Dim strProductGroup As String
        Dim strSubCategory As String
        Dim strCategory As String
        Dim strCalendarSeason As String
        '=========================================
        'if Category is selected 
        If lstCategory.ListItem.SelectedItems.Count > 0 And lstCategory.ListItem.SelectedItems.Count < lstCategory.ListItem.Items.Count Then
            symbol = CategoryIDs
            strCategory = lstCategory.SelectedItems
        End If
        'Getting all fields from table tblDefCategory
        If lstCategory.ListItem.SelectedItems.Count > 0 And lstCategory.ListItem.SelectedItems.Count <= lstCategory.ListItem.Items.Count Then
            pvFields = pvFields & ", tblDefCategory.field_name as ""Category Name"""
            SetTables("tblDefCategory")
            SetRelation("tblDefProducts", "category_ID", "tblDefCategory", "category_ID")
        End If
        ' Trim of an unset string gives an empty string, so a variable that was never assigned
        ' skips its filter; the same holds for the other uninitialised ID variables below.
        If Trim(symbol) <> "" Then
            proSetWhere("tblDefProducts", "category_ID", "IN", "(" & symbol & ")", 2)
        End If
        '=========================================
        'if SubCategory is selected 
        If lstSubCategory.ListItem.SelectedItems.Count > 0 And lstSubCategory.ListItem.SelectedItems.Count < lstSubCategory.ListItem.Items.Count Then
            strSubCategoryIds = SubCategoryIDs
            strSubCategory = lstSubCategory.SelectedItems
        End If
        'Getting all fields from table tblDefDefects
        If lstSubCategory.ListItem.SelectedItems.Count > 0 And lstSubCategory.ListItem.SelectedItems.Count <= lstSubCategory.ListItem.Items.Count Then
            ' Subcategory rows come from tblDefDefects, joined on tblDefProducts.subcategory_id =
            ' tblDefDefects.defect_id.
            pvFields = pvFields & ", tblDefDefects.field_name as ""SubCategory"""
            SetTables("tblDefDefects")
            SetRelation("tblDefProducts", "subcategory_id", "tblDefDefects", "defect_id")
        End If
        If Trim(strSubCategoryIds) <> "" Then
            proSetWhere("tblDefProducts", "subcategory_id", "IN", "(" & strSubCategoryIds & ")", 0)
        End If
        '=========================================
        'if ProductVar4 is selected 
        strProductVar4Ids = ""
        strProductVar4 = ""
        If lstProductVar4.ListItem.SelectedItems.Count > 0 And lstProductVar4.ListItem.SelectedItems.Count < lstProductVar4.ListItem.Items.Count Then
            strProductVar4Ids = ProductVar4IDs
            strProductVar4 = lstProductVar4.SelectedItems
        End If
        'Getting all fields from table cboProductGender
        If lstProductVar4.ListItem.SelectedItems.Count > 0 And lstProductVar4.ListItem.SelectedItems.Count <= lstProductVar4.ListItem.Items.Count Then
            ' The column alias is the list heading in double quotes, so the result grid shows the
            ' configured name.
            pvFields = pvFields + ", cboProductGender.field_name as " + """" + lstProductVar4.HeadingText + """"
            SetTables("cboProductGender")
            SetRelation("tblDefProducts", "Gender", "cboProductGender", "Product_Gender_ID")
        End If
        If Trim(strProductVar4Ids) <> "" Then
            If Trim(symbol) <> "" Then
                proSetWhere("tblDefProducts", "Gender", "IN", "(" & strProductVar4Ids & ")", 0)
            Else
                proSetWhere("tblDefProducts", "Gender", "IN", "(" & strProductVar4Ids & ")", 2)
            End If
        End If

        '=========================================
        'if ProductVar3 is selected 
        strProductVar3Ids = ""
        strProductVar3 = ""
        If lstProductVar3.ListItem.SelectedItems.Count > 0 And lstProductVar3.ListItem.SelectedItems.Count < lstProductVar3.ListItem.Items.Count Then
            ' Here, and again for ProductVar5, the IDs are read from the control's SelectedIDs
            ' rather than from the field kept by the selection handler.
            strProductVar3Ids = lstProductVar3.SelectedIDs
            strProductVar3 = lstProductVar3.SelectedItems
        End If
        'Getting all fields from table cboProductLifeType
        If lstProductVar3.ListItem.SelectedItems.Count > 0 And lstProductVar3.ListItem.SelectedItems.Count <= lstProductVar3.ListItem.Items.Count Then
            pvFields = pvFields + ", cboProductLifeType.field_name as " + """" + lstProductVar3.HeadingText + """"
            SetTables("cboProductLifeType")
            SetRelation("tblDefProducts", "product_life_type", "cboProductLifeType", "Product_Life_Type_ID")
        End If
        If Trim(strProductVar3Ids) <> "" Then
            If Trim(symbol) <> "" Then
                proSetWhere("tblDefProducts", "product_life_type", "IN", "(" & strProductVar3Ids & ")", 0)
            Else
                proSetWhere("tblDefProducts", "product_life_type", "IN", "(" & strProductVar3Ids & ")", 2)
            End If
        End If

        '=========================================
        'if ProductGroup is selected 
        If lstProductGroup.ListItem.SelectedItems.Count > 0 And lstProductGroup.ListItem.SelectedItems.Count < lstProductGroup.ListItem.Items.Count Then
            strProductGroupIds = ProductGroupIDs
            strProductGroup = lstProductGroup.SelectedItems
        End If
        'Getting all fields from table tblDefProductGroups
        If lstProductGroup.ListItem.SelectedItems.Count > 0 And lstProductGroup.ListItem.SelectedItems.Count <= lstProductGroup.ListItem.Items.Count Then
            pvFields = pvFields & ", tblDefProductGroups.field_name as ""Product Group"""
            SetTables("tblDefProductGroups")
            SetRelation("tblDefProducts", "product_group_id", "tblDefProductGroups", "product_group_id")
        End If
        ' Whether strProductVar4Ids is set only chooses between intMod 0 and 2, and proSetWhere
        ' joins both with AND.
        If Trim(strProductGroupIds) <> "" Then
            If Trim(strProductVar4Ids) <> "" Then
                proSetWhere("tblDefProducts", "product_group_id", "IN", "(" & strProductGroupIds & ")", 0)
            Else
                proSetWhere("tblDefProducts", "product_group_id", "IN", "(" & strProductGroupIds & ")", 2)
            End If
        End If

        '=========================================
        'if ProductVar1 is selected 
        If lstProductVar1.ListItem.SelectedItems.Count > 0 And lstProductVar1.ListItem.SelectedItems.Count < lstProductVar1.ListItem.Items.Count Then
            strProductVar1Ids = ProductVar1IDs
            strProductVar1 = lstProductVar1.SelectedItems
        End If
        'Getting all fields from table tblDefAgeGroups
        If lstProductVar1.ListItem.SelectedItems.Count > 0 And lstProductVar1.ListItem.SelectedItems.Count <= lstProductVar1.ListItem.Items.Count Then
            ' From here on the alias is wrapped in square brackets rather than double quotes.
            pvFields = pvFields & ", tblDefAgeGroups.field_name as [" + lstProductVar1.HeadingText + "]"
            SetTables("tblDefAgeGroups")
            SetRelation("tblDefProducts", "age_groups_id", "tblDefAgeGroups", "age_group_id")
        End If
        If Trim(strProductVar1Ids) <> "" Then
            If Trim(strProductGroupIds) <> "" Then
                proSetWhere("tblDefProducts", "age_groups_id", "IN", "(" & strProductVar1Ids & ")", 0)
            Else
                proSetWhere("tblDefProducts", "age_groups_id", "IN", "(" & strProductVar1Ids & ")", 2)
            End If
        End If

        '=========================================
        'if ProductVar5 is selected 
        strProductVar5 = ""
        strProductVar5Ids = ""
        If lstProductVar5.ListItem.SelectedItems.Count > 0 And lstProductVar5.ListItem.SelectedItems.Count < lstProductVar5.ListItem.Items.Count Then
            strProductVar5Ids = lstProductVar5.SelectedIDs
            strProductVar5 = lstProductVar5.SelectedItems
        End If
        'Getting all fields from table tblDefProductValueAdditionBy
        If lstProductVar5.ListItem.SelectedItems.Count > 0 And lstProductVar5.ListItem.SelectedItems.Count <= lstProductVar5.ListItem.Items.Count Then
            pvFields = pvFields + ", tblDefProductValueAdditionBy.field_name as [" + lstProductVar5.HeadingText + "]"
            SetTables("tblDefProductValueAdditionBy")
            SetRelation("tblDefProducts", "Value_Addition_By_ID", "tblDefProductValueAdditionBy", "Value_Addition_By_ID")
        End If
        If Trim(strProductVar5Ids) <> "" Then
            If Trim(symbol) <> "" Then
                proSetWhere("tblDefProducts", "Value_Addition_By_ID", "IN", "(" & strProductVar5Ids & ")", 0)
            Else
                proSetWhere("tblDefProducts", "Value_Addition_By_ID", "IN", "(" & strProductVar5Ids & ")", 2)
            End If
        End If

        '=========================================
        'if ProductVar2 is selected 
        If lstProductVar2.ListItem.SelectedItems.Count > 0 And lstProductVar2.ListItem.SelectedItems.Count < lstProductVar2.ListItem.Items.Count Then
            strProductVar2Ids = ProductVar2IDs
            strProductVar2 = lstProductVar2.SelectedItems
        End If
        'Getting all fields from tblDefPackagingCodes
        If lstProductVar2.ListItem.SelectedItems.Count > 0 And lstProductVar2.ListItem.SelectedItems.Count <= lstProductVar2.ListItem.Items.Count Then
            pvFields = pvFields + ", tblDefPackagingCodes.field_name as [" + lstProductVar2.HeadingText + "]"
            SetTables("tblDefPackagingCodes")
            SetRelation("tblDefProducts", "Packaging_code_id", "tblDefPackagingCodes", "Packaging_code_id")
        End If
        If Trim(strProductVar2Ids) <> "" Then proSetWhere("tblDefProducts", "Packaging_code_id", "IN", "(" & strProductVar2Ids & ")", 0)
        '=========================================
        'if Calendar Season is selected 
        strCalendarSeasonIds = ""
        If lstCalSeason.ListItem.SelectedItems.Count > 0 And lstCalSeason.ListItem.SelectedItems.Count < lstCalSeason.ListItem.Items.Count Then
            strCalendarSeasonIds = CalSeasonIDs
            strCalendarSeason = lstCalSeason.SelectedItems
        End If
        'Getting all fields from table tblDefCalendarSeasons
        If lstCalSeason.ListItem.SelectedItems.Count > 0 And lstCalSeason.ListItem.SelectedItems.Count <= lstCalSeason.ListItem.Items.Count Then
            pvFields = pvFields + ", tblDefCalendarSeasons.field_name as [" + lstCalSeason.HeadingText + "]"
            SetTables("tblDefCalendarSeasons")
            SetRelation("tblDefProducts", "calendar_season_id", "tblDefCalendarSeasons", "calendar_season_id")
        End If
        If Trim(strCalendarSeasonIds) <> "" Then proSetWhere("tblDefProducts", "calendar_season_id", "IN", "(" & strCalendarSeasonIds & ")", 0)
        '=========================================
        'if Supplier is selected 
        strSupplierIds = ""
        If lstSupplier.ListItem.SelectedItems.Count > 0 And lstSupplier.ListItem.SelectedItems.Count < lstSupplier.ListItem.Items.Count Then
            strSupplierIds = SupplierIDs
            strSupplier = lstSupplier.SelectedItems
        End If
        'Getting all fields from table tblDefSuppliers
        If lstSupplier.ListItem.SelectedItems.Count > 0 And lstSupplier.ListItem.SelectedItems.Count <= lstSupplier.ListItem.Items.Count Then
            pvFields = pvFields + ", tblDefSuppliers.field_name as [" + lstSupplier.HeadingText + "]"
            SetTables("tblDefSuppliers")
            SetRelation("tblDefProducts", "supplier_id", "tblDefSuppliers", "supplier_id")
        End If
        If Trim(strSupplierIds) <> "" Then proSetWhere("tblDefProducts", "supplier_id", "IN", "(" & strSupplierIds & ")", 0)
        '=========================================
        'if Design is selected 
        strDesignIds = String.Empty
        strDesign = ""
        ' Both tests here use <=, so choosing every design still filters by DesignIDs.
        If lstDesign.ListItem.SelectedItems.Count > 0 And lstDesign.ListItem.SelectedItems.Count <= lstDesign.ListItem.Items.Count Then
            strDesign = lstDesign.SelectedItems
            strDesignIds = DesignIDs
        End If
        'Getting all fields from table cbotablecollection as d
        If lstDesign.ListItem.SelectedItems.Count > 0 And lstDesign.ListItem.SelectedItems.Count <= lstDesign.ListItem.Items.Count Then
            ' The column is the one named by gstrSystemLanguage in alias d of cbotablecollection.
            ' That alias enters the FROM list only when the block below runs, so the two must stay
            ' in step.
            pvFields = pvFields & ", d." & gstrSystemLanguage & " as [" + lstDesign.HeadingText + "]"
        End If

        ' Adds alias d, limits it to rows whose CboTableName is 'cboDesign', and joins its CboID
        ' to Basic_designed; the acquire, purchase and manufacturer blocks follow the same pattern
        ' with aliases a, p and m.
        If Trim(strDesignIds) <> "" Then
            proSetWhere("d", "CboTableName", "=", "'cboDesign'", 0)
            proSetWhere("tblDefProducts", "Basic_designed", "IN", "(" & strDesignIds & ")", 0)
            SetTables("cbotablecollection d")
            SetRelation("tblDefProducts", "Basic_designed", "d", "CboID")
        End If
        '=========================================
        'if Acquire Type is selected 
        strAcquireByIds = ""
        strAcquireBy = ""
        If lstAcquireType.ListItem.SelectedItems.Count > 0 And lstAcquireType.ListItem.SelectedItems.Count <= lstAcquireType.ListItem.Items.Count Then
            strAcquireByIds = AcquireTypeIDs
            strAcquireBy = lstAcquireType.SelectedItems
        End If
        'Getting all fields from table cbotablecollection as a
        If lstAcquireType.ListItem.SelectedItems.Count > 0 And lstAcquireType.ListItem.SelectedItems.Count <= lstAcquireType.ListItem.Items.Count Then
            pvFields = pvFields & ", a." & gstrSystemLanguage & " as [" + lstAcquireType.HeadingText + "]"
        End If

        If Trim(strAcquireByIds) <> "" Then
            proSetWhere("a", "CboTableName", "=", "'cboProductAcquireType'", 0)

            proSetWhere("tblDefProducts", "acquire_type", "IN", "(" & strAcquireByIds & ")", 0)
            SetTables("cbotablecollection a")
            SetRelation("tblDefProducts", "acquire_type", "a", "CboID")
        End If
        '=========================================
        'if Purchase Type is selected 
        strPurchaseTypeIds = ""
        strPurchaseType = ""
        If lstPurchaseType.ListItem.SelectedItems.Count > 0 And lstPurchaseType.ListItem.SelectedItems.Count <= lstPurchaseType.ListItem.Items.Count Then
            strPurchaseType = lstPurchaseType.SelectedItems
            strPurchaseTypeIds = PurchaseTypeIDs
        End If
        'Getting all fields from table cbotablecollection as p
        If lstPurchaseType.ListItem.SelectedItems.Count > 0 And lstPurchaseType.ListItem.SelectedItems.Count <= lstPurchaseType.ListItem.Items.Count Then
            pvFields = pvFields & ", p." & gstrSystemLanguage & " as [" + lstPurchaseType.HeadingText + "]"
        End If

        If Trim(strPurchaseTypeIds) <> "" Then

            proSetWhere("p", "CboTableName", "=", "'CboProductPurchaseType'", 0)

            proSetWhere("tblDefProducts", "Purchase_type", "IN", "(" & strPurchaseTypeIds & ")", 0)
            SetTables("cbotablecollection p ")
            SetRelation("tblDefProducts", "Purchase_type", "p", "CboID")

        End If

        '=========================================
        'if Manufacturer is selected 
        strManufacturedBy = ""
        If lstManufacturer.ListItem.SelectedItems.Count > 0 And lstManufacturer.ListItem.SelectedItems.Count <= lstManufacturer.ListItem.Items.Count Then
            strManufacturedBy = lstManufacturer.SelectedItems

        End If
        'Getting all fields from table cbotablecollection as m
        If lstManufacturer.ListItem.SelectedItems.Count > 0 And lstManufacturer.ListItem.SelectedItems.Count <= lstManufacturer.ListItem.Items.Count Then

            pvFields = pvFields & ", m." & gstrSystemLanguage & " as [" + lstManufacturer.HeadingText + "]"

        End If

        ' The filter depends only on ManufacturerIDs, not on the list's selection counts.
        If Trim(ManufacturerIDs) <> "" Then
            proSetWhere("m", "CboTableName", "=", "'cboProductManufacturedBy'", 0)
            proSetWhere("tblDefProducts", "Manufacture_type", "IN", "(" & ManufacturerIDs & ")", 0)
            SetTables("cbotablecollection m")
            SetRelation("tblDefProducts", "Manufacture_type", "m", "CboID")


        End If

        '=========================================
        If grpDateCreation.Enabled = True Then
            pvIsAnySelectionMade = True
            pvFields = pvFields + ", tblDefProducts.Creation_date as ""Creation Date"""

            ' The dates are sent as yyyyMMdd with the invariant culture, so the text sent to the
            ' database does not depend on the machine's date settings.
            ' BETWEEN includes both ends.
            proSetWhere("tblDefProducts", "Creation_date", " Between ", "'" + dtpFromDate.Value.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture) + "' AND '" + dtpToDate.Value.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture) + "'", 0)
        End If

        ' Val reads leading digits and skips spaces, so 12 or 12 pcs both give 12, and non-numeric
        ' text gives 0, which skips the filter; the number is written with the invariant culture.
        If Val(txtPieces.Text) > 0 Then
            pvFields = pvFields + ", tblDefProducts.Number_of_Pieces as ""No of Pieces"""
            proSetWhere("tblDefProducts", "Number_of_Pieces", " = ", Val(txtPieces.Text).ToString(Globalization.CultureInfo.InvariantCulture), 0)
        End If

        ' IsDBNull of a text box's text is False, so this reduces to checking that the from price
        ' is numeric and above 0. If the to price is not numeric, it is set equal to the from
        ' price, so a from price of 250 with an empty to price filters on BETWEEN '250' and '250'.
        If IIf(IsDBNull(txtFromPrice.Text), False, IsNumeric(txtFromPrice.Text)) AndAlso Val(txtFromPrice.Text) > 0 Then
            If Not IIf(IsDBNull(txtToPrice.Text), False, IsNumeric(txtToPrice.Text)) Then
                txtToPrice.Text = txtFromPrice.Text
                pvIsAnySelectionMade = True
            End If
            pvFields = pvFields + ", tblDefProductPrice.product_price as ""Price"""
            ' Prices are reached through tblProductItem into tblDefProductPrice, and end_date IS
            ' NULL keeps only price rows that have no end date.
            SetTables("tblProductitem")
            SetTables("tblDefProductPrice")
            SetRelation("tblProductItem", "Product_item_id", "tblDefProductPrice", "Product_item_id")
            SetRelation("tblDefProducts", "Product_id", "tblProductItem", "Product_id")
            proSetWhere("tblDefProductPrice", "end_date", " IS ", " NULL", 0)
            proSetWhere("tblDefProductPrice", "product_price", " Between", "'" & Val(txtFromPrice.Text) & "' and '" & Val(txtToPrice.Text) & "'", 0)
        End If

        ' Activated keeps status other than 0 and deactivated keeps status 0; with All checked,
        ' neither the filter nor the Active column is added.
        If rdbActivated.Checked = True Or rdbDeactivated.Checked = True Then
            If rdbActivated.Checked = True Then
                proSetWhere("tblDefProducts", "status", " <> ", CStr(0), 0)
            ElseIf rdbDeactivated.Checked = True Then
                proSetWhere("tblDefProducts", "status", " = ", CStr(0), 0)
            End If
            pvFields = pvFields + ", tblDefProducts.Status as ""Active"""
        End If

        pbTempCriteriaConditions = pvCriteriaConditions
    End Sub
    ''' <summary>
    ''' Like SetWhere, but intMod 1 joins the new condition with OR instead of AND. Every call in
    ''' this class passes 0 or 2, so all conditions end up joined with AND, and the first condition
    ''' never gets a prefix.
    ''' </summary>
    Private Sub proSetWhere(ByVal tableName As String, ByVal FieldName As String, ByVal FieldOperator As String, ByVal FieldValue As String, Optional ByVal intMod As Integer = 0)
        ' Appending fieldName and Value in Criteria Conditions ..............
        If pvCriteriaConditions = "" Then
            pvCriteriaConditions = tableName & "." & FieldName & " " & FieldOperator & " " & FieldValue
        ElseIf intMod = 1 Then
            pvCriteriaConditions = pvCriteriaConditions & vbCrLf & " OR " & tableName & "." & FieldName & " " & FieldOperator & " " & FieldValue
        Else
            'Appending again in criteria conditions if it is
            pvCriteriaConditions = pvCriteriaConditions & vbCrLf & " AND " & tableName & "." & FieldName & " " & FieldOperator & " " & FieldValue
        End If
    End Sub
    ''' <summary>
    ''' btnExit has DialogResult OK, so the form closes with OK after this handler unless an error
    ''' occurs, in which case the form stays open. The query is run
    ''' here if Execute was never pressed, so WhereClause is filled.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            If Not IsExecuted Then ShowResult()
            ' FillOtherProperties must come before FilSearchCriteria, which reads the properties
            ' it fills.
            FillOtherProperties()
            FilSearchCriteria()
        Catch ex As Exception
            Me.DialogResult = Windows.Forms.DialogResult.None
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' ProSetFields_2 checks the group's Enabled state, not the checkbox itself, to add the date
    ''' filter.
    ''' </summary>
    Private Sub chkDateCreation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDateCreation.CheckedChanged
        If chkDateCreation.CheckState = CheckState.Checked Then
            grpDateCreation.Enabled = True
        Else
            grpDateCreation.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
#Region " Standard Useful Functions "

    'Apply grid settings for this grid like captions, number formatting etc.
    Private Sub ApplyGridSettings()

        Try
            'Clear number formatting of all columns
            Dim objColumn As Janus.Windows.GridEX.GridEXColumn
            ' Clears every column's format string, so values appear as the query returned them.
            For Each objColumn In grdResult.RootTable.Columns
                objColumn.FormatString = String.Empty
            Next

            ' Captions are then applied by ApplyGridCaptions, keyed by this form's name and the
            ' grid's name.
            ApplyGridCaptions(Me.Name, grdResult.Name, grdResult, "")

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub SetButtonImages()
        Try
            ' Takes the execute button's image from the shared operation-bar image list under the
            ' key Eexecute.
            btnExecute.ImageList = gobjMyImageListForOperationBar
            btnExecute.ImageKey = "Eexecute"
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class
