Imports Utility.Utility

''' <summary>
''' Lets the user pick product filters on a Basic tab (line item, category, product group and two
''' product-variable lists) or on an Advanced tab (a help dialog). It turns the current picks into a
''' SQL WHERE fragment over tblDefProducts and tblDefProductPrice, exposed through WhereString.
''' Every event that changes a pick calls BuildWhereString, so WhereString always reflects the
''' current tab and selections.
''' </summary>
Public Class uiCtrlReportCriteria


#Region "Private Variables"


    ''' <summary>
    ''' Advanced-tab values, filled only by btnHelp_Click from frmAttributeSelectionHelp. The ID
    ''' fields are pasted straight into SQL IN (...) lists, so they are expected to hold
    ''' comma-separated IDs. String.Empty means no filter for that attribute.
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
    ''' The creation dates, status, pieces and price bounds are free text. BuildWhereString trims
    ''' them, doubles any single quotes and wraps them in quotes before adding them to the clause.
    ''' </summary>
    Private _CreationDateFrom As String = String.Empty
    Private _ProductStatus As String = String.Empty
    Private _Pieces As String = String.Empty
    Private _PriceFrom As String = String.Empty
    Private _PriceTo As String = String.Empty
    Private _CreationDateTo As String = String.Empty
    Private _SearchCriteria As String = String.Empty
    ''' <summary>
    ''' The NotIn values are copied from the dialog alongside the ID lists and exposed read-only.
    ''' BuildWhereString builds its clause without reading them.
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
    ''' Basic-tab ID lists, set from each list control's IndexEventArgs.IDs in
    ''' lstLineItems_SelectedIndexChaned. _BasicLineItemIDs also gates the Advanced help button.
    ''' </summary>
    Private _BasicCategoryIDs As String = String.Empty
    Private _BasicProductGroupIDs As String = String.Empty
    Private _BasicProductVar1IDs As String = String.Empty
    Private _BasicProductVar4IDs As String = String.Empty
    Private _BasicLineItemIDs As String = String.Empty

    ''' <summary>
    ''' The last WHERE fragment built by BuildWhereString.
    ''' </summary>
    Private _WhereString As String = String.Empty

#End Region

#Region "Public properties"

    Public ReadOnly Property BasicLineItemIDs() As String
        Get
            Return _BasicLineItemIDs
        End Get
    End Property

    Public ReadOnly Property BasicProductVar4IDs() As String
        Get
            Return _BasicProductVar4IDs
        End Get
    End Property

    Public ReadOnly Property BasicProductVar1IDs() As String
        Get
            Return _BasicProductVar1IDs
        End Get
    End Property

    Public ReadOnly Property BasicProductGroupIDs() As String
        Get
            Return _BasicProductGroupIDs
        End Get
    End Property

    Public ReadOnly Property BasicCategoryIDs() As String
        Get
            Return _BasicCategoryIDs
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
    ''' Declared without a type, so it returns Object. That is why callers and BuildWhereString pass
    ''' it through CStr.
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
    ''' The setter allows an outside value, but the next selection change, tab change or product
    ''' pick rebuilds the fragment and overwrites it.
    ''' </summary>
    Public Property WhereString() As String
        Get
            Return _WhereString
        End Get
        Set(ByVal value As String)
            _WhereString = value
        End Set
    End Property

#End Region


#Region "Built In Functions"

    ''' <summary>
    ''' Advanced-criteria flow: require at least one line item, show the attribute dialog scoped to
    ''' those line items, then copy every dialog value into the private fields and rebuild the WHERE
    ''' fragment.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdvanceHelp.Click
        Try
            ' The dialog is constructed from the selected line items, so with none selected the
            ' user is stopped with a validation message before any dialog is created.
            If _BasicLineItemIDs.Length <= 0 Then
                ShowValidationMessage(GetMessageString("gMsgLineItemValidation"))
                Exit Sub
            End If

            Dim frmSearch As New frmAttributeSelectionHelp(BasicLineItemIDs)
            Me.Cursor = Cursors.WaitCursor
            frmSearch.ShowInTaskbar = False
            ApplyStyleSheet(frmSearch, frmSearch.Name, "Form")
            ' The summary text comes from the dialog only on OK. On any other result the summary
            ' resets to the "No Selected Criteria" text. The field values below are copied in both
            ' cases.
            If frmSearch.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtComments.Text = frmSearch.SearchCriteria
            Else
                ClearCriteriaTextBox()
            End If

            ' All dialog properties must be read before frmSearch.Dispose() below. Reading the
            ' dialog after disposal would mean touching a disposed form.
            _CategoryIDs = frmSearch.CategoryIDs
            _SubCategoryIDs = frmSearch.SubCategoryIDs
            _ProductGroupIDs = frmSearch.ProductGroupIDs
            _ProductVar1IDs = frmSearch.ProductVar1IDs
            _ProductVar2IDs = frmSearch.ProductVar2IDs
            _ProductVar3IDs = frmSearch.ProductVar3IDs
            _ProductVar4IDs = frmSearch.ProductVar4IDs
            _ProductVar5IDs = frmSearch.ProductVar5IDs
            _PurchaseTypeIDs = frmSearch.PurchaseTypeIDs
            _SupplierIDs = frmSearch.SupplierIDs
            _AcquireTypeIDs = frmSearch.AcquireTypeIDs
            _ManufacturerIDs = frmSearch.ManufacturerIDs
            _DesignIDs = frmSearch.DesignIDs
            _CalSeasonIDs = frmSearch.CalSeasonIDs
            _CreationDateFrom = frmSearch.CreationDateFrom
            _ProductStatus = frmSearch.ProductStatus
            _Pieces = frmSearch.Pieces
            _PriceFrom = frmSearch.PriceFrom
            _PriceTo = frmSearch.PriceTo
            ' The dialog's CreationDateTo is converted with CStr to fit the String field, unlike
            ' the other values, which are assigned directly.
            _CreationDateTo = CStr(frmSearch.CreationDateTo)

            _CategoryNotIn = frmSearch.CategoryNotIn
            _SubCategoryNotIn = frmSearch.SubCategoryNotIn
            _CalSeasonNotIn = frmSearch.CalSeasonNotIn
            _SelectedDesignsNotIn = frmSearch.SelectedDesignNotIn
            _ManufacturerNotIn = frmSearch.ManufacturerNotIn
            _AcquireTypeNotIn = frmSearch.AcquireTypeNotIn
            _SupplierNotIn = frmSearch.SupplierNotIn
            _PurchaseTypeNotIn = frmSearch.PurchaseTypeNotIn
            _ProductVar5NotIn = frmSearch.ProductVar5NotIn
            _ProductVar4NotIn = frmSearch.ProductVar4NotIn
            _ProductVar3NotIn = frmSearch.ProductVar3NotIn
            _ProductVar2NotIn = frmSearch.ProductVar2NotIn
            _ProductVar1NotIn = frmSearch.ProductVar1NotIn
            _ProductGroupNotIn = frmSearch.ProductGroupNotIn
            frmSearch.Dispose()

            ' Rebuild only after every field has been refreshed. The ClearCriteriaTextBox call
            ' above rebuilt from the previous values.
            BuildWhereString()
            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves five lists, chosen by the sender's Name. Each list stores its selected
    ''' IDs into its Basic field. The line-item list also re-filters the category, product group and
    ''' ProductVar1 lists to the chosen line items.
    ''' </summary>
    Private Sub lstLineItems_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstLineItems.SelectedIndexChaned, lstCategory.SelectedIndexChaned, lstProductGroup.SelectedIndexChaned, lstProductVar1.SelectedIndexChaned, lstProductVar4.SelectedIndexChaned
        Try
            Dim LLineItem As uiListControl = CType(sender, uiListControl)

            Select Case LLineItem.Name
                Case lstLineItems.Name
                    ' SelectedIndex below zero means nothing is selected. In that case the three
                    ' dependent lists are simply unbound in the Else branch.
                    If LLineItem.ListItem.SelectedIndex >= 0 Then
                        ' The cached table is copied so that removing the placeholder row and
                        ' filtering do not alter the shared entry in gObjMyAppHashTable.
                        Dim TableCategory As DataTable = gObjMyAppHashTable(EnumHashTableKeyConstants.gCategoryListHashKey.ToString).Copy
                        ' Row 0 is dropped only when it is the combo placeholder
                        ' (gstrComboZeroIndexString), so it never shows up as a selectable
                        ' category.
                        If TableCategory.Rows(0)("Category Name") = gstrComboZeroIndexString Then
                            TableCategory.Rows.RemoveAt(0)
                        End If
                        ' Unbinding first means that if the filter returns no rows, or no view at
                        ' all, the list stays empty rather than showing categories of the previous
                        ' line items.
                        lstCategory.ListItem.DataSource = Nothing
                        ' e.IDs is inserted into a DataView row filter. With IDs "3,7" the filter
                        ' is " [Line Item ID] in (3,7)".
                        Dim ViewFilter As DataView = GetFilterDataFromDataTable(TableCategory, " [Line Item ID] in (" & e.IDs & ")", "")
                        If ViewFilter IsNot Nothing Then
                            If ViewFilter.Count <> 0 Then
                                lstCategory.ListItem.DisplayMember = ViewFilter.Table.Columns("Category Name").ColumnName
                                lstCategory.ListItem.ValueMember = ViewFilter.Table.Columns("Category ID").ColumnName
                                lstCategory.ListItem.DataSource = ViewFilter
                                ' Setting SelectedIndex to -1 right after binding keeps the first
                                ' row from being selected automatically. Otherwise a category
                                ' filter would apply without the user choosing one.
                                lstCategory.ListItem.SelectedIndex = -1
                            End If
                        End If

                        Dim objTableProductGroup As DataTable = gObjMyAppHashTable(EnumHashTableKeyConstants.gProductGroupListHashKey.ToString).Copy
                        If objTableProductGroup.Rows(0)("Product Group Name") = gstrComboZeroIndexString Then
                            objTableProductGroup.Rows.RemoveAt(0)
                        End If
                        lstProductGroup.ListItem.DataSource = Nothing
                        Dim vwFilter As DataView = GetFilterDataFromDataTable(objTableProductGroup, " [Line Item ID] in (" & e.IDs & ")", "")
                        If vwFilter IsNot Nothing Then
                            If vwFilter.Count <> 0 Then
                                lstProductGroup.ListItem.DisplayMember = vwFilter.Table.Columns("Product Group Name").ColumnName
                                lstProductGroup.ListItem.ValueMember = vwFilter.Table.Columns("Product Group ID").ColumnName
                                lstProductGroup.ListItem.DataSource = vwFilter
                                lstProductGroup.ListItem.SelectedIndex = -1
                            End If
                        End If

                        ' The age-group column name is built from configuration. If the setting
                        ' returns "Age Group", the column read is "Age Group Name". The same value
                        ' names the DisplayMember below.
                        Dim objTable As DataTable = gObjMyAppHashTable(EnumHashTableKeyConstants.gAgeGroupListHashKey.ToString).Copy
                        If objTable.Rows(0)(GetSystemConfigurationValue("Age Group") & " Name") = gstrComboZeroIndexString Then
                            objTable.Rows.RemoveAt(0)
                        End If
                        lstProductVar1.ListItem.DataSource = Nothing
                        Dim vw As DataView = GetFilterDataFromDataTable(objTable, " [Line Item ID] in (" & e.IDs & ")", "")
                        If vw IsNot Nothing Then
                            If vw.Count <> 0 Then
                                lstProductVar1.ListItem.DisplayMember = vw.Table.Columns(GetSystemConfigurationValue("Age Group") & " Name").ColumnName
                                lstProductVar1.ListItem.ValueMember = vw.Table.Columns("ProductVariable1 ID").ColumnName
                                lstProductVar1.ListItem.DataSource = vw
                                lstProductVar1.ListItem.SelectedIndex = -1
                            End If
                        End If
                    Else
                        lstProductVar1.ListItem.DataSource = Nothing
                        lstProductGroup.ListItem.DataSource = Nothing
                        lstCategory.ListItem.DataSource = Nothing
                    End If
                    ' Stored after the lists are rebound, whether the selection is empty or not.
                    ' BuildWhereString then emits or omits the line_item_id clause to match.
                    _BasicLineItemIDs = e.IDs
                Case lstCategory.Name
                    _BasicCategoryIDs = e.IDs
                Case lstProductGroup.Name
                    _BasicProductGroupIDs = e.IDs
                Case lstProductVar1.Name
                    _BasicProductVar1IDs = e.IDs
                Case lstProductVar4.Name
                    _BasicProductVar4IDs = e.IDs
            End Select
            ' Rebuilt after every selection change, whichever list raised it.
            BuildWhereString()


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reset the summary text and rebuild. ClearCriteriaTextBox does not clear the stored Advanced
    ''' fields, so they still apply whenever the Advanced tab is active.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        ClearCriteriaTextBox()
        BuildWhereString()
    End Sub
    Private Sub TabPgAdvance_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPgAdvance.Click
        ClearCriteriaTextBox()
        BuildWhereString()
    End Sub
    ''' <summary>
    ''' Public set-up that binds the line-item and ProductVar4 lists, sets list headings from
    ''' configuration and sets the product-code masks. Other handlers expect these lists to be bound
    ''' before they fire.
    ''' </summary>
    Public Sub ConfigureControl()
        Try
            Dim objTable As DataTable = gObjMyAppHashTable(EnumHashTableKeyConstants.gProductsListHashKey.ToString).Copy


            ' Computed display column joining code and name. Product Code "AB12" with Line Item
            ' Name "Shirts" gives "(AB12)   Shirts", with three spaces after the parenthesis.
            objTable.Columns.Add("Name", GetType(String), "'(' + [Product Code] + ')   ' + [Line Item Name]")

            ' The placeholder check reads row 0 of Line Item Name, which runs after the computed
            ' column is added. That column is an expression, so removing the row needs no further
            ' update.
            If objTable.Rows(0)("Line Item Name") = gstrComboZeroIndexString Then
                objTable.Rows.RemoveAt(0)
            End If


            Dim vw As DataView = objTable.DefaultView
            ' Sorting by Sort Order first keeps the configured order. Name only breaks ties.
            vw.Sort = "[Sort Order], Name"
            lstLineItems.ListItem.DisplayMember = objTable.Columns("Name").ColumnName
            lstLineItems.ListItem.ValueMember = objTable.Columns("Line Item ID").ColumnName
            lstLineItems.ListItem.DataSource = vw
            lstLineItems.ListItem.SelectedIndex = -1

            objTable = gObjMyAppHashTable(EnumHashTableKeyConstants.gGenderListHashKey.ToString).Copy
            If objTable.Rows(0)(GetSystemConfigurationValue("Product Gender") & " Name") = gstrComboZeroIndexString Then
                objTable.Rows.RemoveAt(0)
            End If
            lstProductVar4.ListItem.DataSource = Nothing
            lstProductVar4.ListItem.DisplayMember = objTable.Columns(GetSystemConfigurationValue("Product Gender") & " Name").ColumnName
            lstProductVar4.ListItem.ValueMember = objTable.Columns("ProductVariable4 ID").ColumnName
            ' Bound to the whole copied table rather than a filtered view, because this list does
            ' not depend on the line-item selection.
            lstProductVar4.ListItem.DataSource = objTable
            lstProductVar4.ListItem.SelectedIndex = -1

            lstProductVar1.HeadingText = GetSystemConfigurationValue("Age Group")
            lstProductVar4.HeadingText = GetSystemConfigurationValue("Product Gender")

            Dim blnProductCodeWithItemCode As Boolean = False
            ' Both range boxes get the same mask, with GetProductCodeMask passed False.
            txtProductTo.txtProductCode.Mask = GetProductCodeMask(blnProductCodeWithItemCode)
            txtProductFrom.txtProductCode.Mask = GetProductCodeMask(blnProductCodeWithItemCode)

            SetButtonImages()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Resets only the summary text and rebuilds. None of the stored criteria fields are cleared
    ''' here.
    ''' </summary>
    Private Sub ClearCriteriaTextBox()
        txtComments.Text = "No Selected Criteria"
        BuildWhereString()
    End Sub

#End Region


    ''' <summary>
    ''' Rebuilding on every tab change is required because BuildWhereString picks its Basic or
    ''' Advanced branch from the selected tab. Entering the Advanced tab also resets the summary
    ''' text.
    ''' </summary>
    Private Sub tbProductAttributes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbProductAttributes.SelectedIndexChanged
        Try
            If Me.tbProductAttributes.SelectedTab Is Me.TabPgAdvance Then
                ClearCriteriaTextBox()
            End If
            BuildWhereString()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

#Region " Build Where String"
    ''' <summary>
    ''' Builds the WHERE fragment in this order: the line-item clause, then the Basic or Advanced
    ''' clauses for the active tab, then the product-number range, then the open-price clause. Each
    ''' AppendLine adds a line break after its piece. With line items "3,7" and Basic category "12"
    ''' the result is " tblDefProducts.line_item_id IN (3,7)", "AND tblDefProducts.category_ID IN
    ''' (12)" and " AND tblDefProductPrice.end_date Is Null", each on its own line.
    ''' </summary>
    Private Sub BuildWhereString()
        Dim _SBWhere As New Text.StringBuilder
        ' The line-item filter is the only clause written without a leading AND, so it applies on
        ' both tabs.
        If BasicLineItemIDs <> "" Then
            _SBWhere.AppendLine(" tblDefProducts.line_item_id IN (" & BasicLineItemIDs & ")")
        End If

        If Me.tbProductAttributes.SelectedTab Is Me.TabPgBasic Then
            ' Basic clauses test the list's live selection count, not the stored ID string. IDs
            ' left over from before a list was rebound are therefore ignored while nothing is
            ' selected in it.
            If lstCategory.ListItem.SelectedItems.Count > 0 Then
                _SBWhere.AppendLine("AND tblDefProducts.category_ID IN (" & BasicCategoryIDs & ")")
            End If
            If lstProductVar4.ListItem.SelectedItems.Count > 0 Then
                _SBWhere.AppendLine("AND tblDefProducts.Gender IN (" & BasicProductVar4IDs & ")")
            End If
            If lstProductGroup.ListItem.SelectedItems.Count > 0 Then
                _SBWhere.AppendLine("AND tblDefProducts.product_group_id IN (" & BasicProductGroupIDs & ")")
            End If
            If lstProductVar1.ListItem.SelectedItems.Count > 0 Then
                _SBWhere.AppendLine("AND tblDefProducts.age_groups_id IN (" & BasicProductVar1IDs & ")")
            End If

        ElseIf Me.tbProductAttributes.SelectedTab Is Me.TabPgAdvance Then
            ' Each Advanced ID list is trimmed and used only when non-empty. The values go into IN
            ' (...) without quoting.
            If CategoryIDs.Trim <> String.Empty Then
                _SBWhere.AppendLine(" AND tblDefProducts.category_ID IN (" & CategoryIDs.Trim & ")")
            End If

            If SubCategoryIDs.Trim <> String.Empty Then
                _SBWhere.AppendLine(" AND  tblDefProducts.subcategory_id IN (" & SubCategoryIDs.Trim & ")")
            End If

            If ProductVar4IDs.Trim <> String.Empty Then
                _SBWhere.AppendLine(" AND tblDefProducts.Gender IN (" & ProductVar4IDs.Trim & ")")
            End If

            If ProductVar3IDs.Trim <> String.Empty Then
                _SBWhere.AppendLine(" AND tblDefProducts.product_life_type IN (" & ProductVar3IDs.Trim & ")")
            End If

            If ProductGroupIDs.Trim <> String.Empty Then
                _SBWhere.AppendLine(" AND tblDefProducts.product_group_id IN (" & ProductGroupIDs.Trim & ")")
            End If

            If ProductVar1IDs.Trim <> String.Empty Then
                _SBWhere.AppendLine(" AND tblDefProducts.age_groups_id IN (" & ProductVar1IDs.Trim & ")")
            End If
            If ProductVar5IDs.Trim <> String.Empty Then
                _SBWhere.AppendLine(" AND tblDefProducts.Value_Addition_By_ID IN (" & ProductVar5IDs.Trim & ")")
            End If

            If ProductVar2IDs.Trim <> String.Empty Then
                _SBWhere.AppendLine(" AND tblDefProducts.Packaging_code_id IN (" & ProductVar2IDs.Trim & ")")
            End If

            If CalSeasonIDs.Trim <> String.Empty Then
                _SBWhere.AppendLine(" AND tblDefProducts.calendar_season_id IN (" & CalSeasonIDs.Trim & ")")
            End If

            If SupplierIDs.Trim <> String.Empty Then
                _SBWhere.AppendLine(" AND tblDefProducts.supplier_id IN (" & SupplierIDs.Trim & ")")
            End If

            If DesignIDs.Trim <> String.Empty Then
                _SBWhere.AppendLine(" AND tblDefProducts.Basic_designed IN (" & DesignIDs.Trim & ")")
            End If

            If AcquireTypeIDs.Trim <> String.Empty Then
                _SBWhere.AppendLine(" AND tblDefProducts.acquire_type IN (" & AcquireTypeIDs.Trim & ")")
            End If

            If PurchaseTypeIDs.Trim <> String.Empty Then
                _SBWhere.AppendLine(" AND tblDefProducts.Purchase_type IN (" & PurchaseTypeIDs.Trim & ")")
            End If

            If ManufacturerIDs.Trim <> String.Empty Then
                _SBWhere.AppendLine(" AND tblDefProducts.Manufacture_type IN (" & ManufacturerIDs.Trim & ")")
            End If

            If CreationDateFrom.Trim <> String.Empty Then
                _SBWhere.AppendLine(" AND tblDefProducts.Creation_date >= ' " & CreationDateFrom.Trim.Replace("'", "''") & "'")
            End If

            If CreationDateTo.Trim <> String.Empty Then
                _SBWhere.AppendLine(" AND tblDefProducts.Creation_date <= ' " & CStr(CreationDateTo).Trim.Replace("'", "''") & "'")
            End If

            If Pieces.Trim <> String.Empty Then
                _SBWhere.AppendLine(" AND tblDefProducts.Number_of_Pieces =  '" & Pieces.Trim.Replace("'", "''") & "'")
            End If

            If PriceFrom.Trim <> String.Empty Then
                _SBWhere.AppendLine(" AND tblDefProductPrice.product_price  >=  '" & PriceFrom.Trim.Replace("'", "''") & "'")
            End If
            If PriceTo.Trim <> String.Empty Then
                _SBWhere.AppendLine(" AND tblDefProductPrice.product_price  <=  '" & PriceTo.Trim.Replace("'", "''") & "'")
            End If

            ' Only the exact strings "Activated" (status <> 0) and "Deactivated" (status = 0) add
            ' a clause. Any other non-empty status adds nothing.
            If ProductStatus.Trim <> String.Empty Then
                If ProductStatus = "Activated" Then
                    _SBWhere.AppendLine(" AND tblDefProducts.status  <> 0 ")
                ElseIf ProductStatus = "Deactivated" Then
                    _SBWhere.AppendLine(" AND tblDefProducts.status  = 0 ")
                End If
            End If
        End If

        ' The product-number range works on either tab. A builder length of 0 means this is the
        ' first clause, so the AND prefix is left off. Typed codes have single quotes doubled.
        If txtProductFrom.txtProductCode.Text.Trim() <> String.Empty Then
            If _SBWhere.Length = 0 Then
                _SBWhere.AppendLine("tblDefProducts.Product_number >=  '" & txtProductFrom.txtProductCode.Text.Trim.Replace("'", "''") & "'")
            Else
                _SBWhere.AppendLine(" AND  tblDefProducts.Product_number >=  '" & txtProductFrom.txtProductCode.Text.Trim.Replace("'", "''") & "'")
            End If
        End If

        If txtProductTo.txtProductCode.Text.Trim() <> String.Empty Then
            If _SBWhere.Length = 0 Then
                _SBWhere.AppendLine("tblDefProducts.Product_number <=  '" & txtProductTo.txtProductCode.Text.Trim.Replace("'", "''") & "'")
            Else
                _SBWhere.AppendLine(" AND  tblDefProducts.Product_number <=  '" & txtProductTo.txtProductCode.Text.Trim.Replace("'", "''") & "'")
            End If
        End If


        ' Always appended last, so that only price rows without an end date are matched.
        _SBWhere.AppendLine(" AND tblDefProductPrice.end_date Is Null")
        _WhereString = _SBWhere.ToString
    End Sub
#End Region

    Private Sub SetButtonImages()
        Try
        Catch ex As Exception
            Throw ex
        End Try

    End Sub


    ''' <summary>
    ''' Picking a From product copies it into the To box, so a single pick gives a one-product range
    ''' until the user changes To. The range is then rebuilt.
    ''' </summary>
    Private Sub txtProductFrom_GetProduct(ByVal sender As uiCtrlProductCode) Handles txtProductFrom.GetProduct
        Try
            Me.txtProductTo.ProductID = sender.ProductID
            Me.txtProductTo.ProductItemID = sender.ProductItemID
            Me.txtProductTo.txtProductCode.Text = sender.txtProductCode.Text
            Me.txtProductTo.Text = sender.txtProductCode.Text

            BuildWhereString()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' A To pick only needs a rebuild, since BuildWhereString reads the To box text directly.
    ''' </summary>
    Private Sub txtProductTo_GetProduct(ByVal sender As uiCtrlProductCode) Handles txtProductTo.GetProduct
        Try

            BuildWhereString()
        Catch ex As Exception

        End Try
    End Sub
End Class
