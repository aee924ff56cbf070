' Builds a one-to-many stock transfer request: the user picks a source shop, destination shops,
' line items, products, sizes and combinations, then types per-size quantities for each
' destination shop into a grid or loads them from a saved template. FillShopGrid lays the grid out
' as three shop columns followed by pairs of a visible quantity column and a hidden size-ID
' column, then Total, and ApplyGridSettings, DisplaySTRTemplate and Merge_STRQty all index into
' that pairing. On Step, the selection is validated, matching product items are read into
' dtProductHelp, Merge_STRQty adds per-shop quantity and balance columns from the grid and
' data-layer stock queries, and the result opens in frmSTRBeforeGeneration. dtDestShop and
' dtProductHelp are form-level state replaced by those calls, so the grid must exist before a
' template is applied or the step runs.
Imports Janus.Windows.GridEX
Imports System.Data.SqlClient
Imports Utility

''' <summary>
''' Form implementing IGeneral; only the grid, combo, validation, model and navigation members do
''' work, while Save, Update, Delete, ApplySecurity and the other empty members return defaults.
''' </summary>
Public Class frmSTROneToMany
    Implements IGeneral

#Region "Variables"
    'to fill the sourceshop ,destShopcombo 
    Private dtShop As DataTable
    'to store destination shop records
    Private dtDestShop As DataTable
    'to store size color code for the combination selected
    'and desh whether combination in stock
    Private dtProductHelp As New DataTable
    ''' <summary>
    ''' Rebuilt from scratch by FillModel each time the step button runs.
    ''' </summary>
    Private objModel As Model.STROneToOne

    ''' <summary>
    ''' Filled once on load from GetFormSecurityControls for this form's name.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection
#End Region

#Region "Implemented Methods"
    ''' <summary>
    ''' Expects FillShopGrid's layout: 0 shop name, 1 shop id, 2 shop code, then pairs of a "C-"
    ''' quantity column and a size-ID column, then Total. Hides the code and size-ID columns,
    ''' formats and sums the quantity columns, and for zero or one selected line item makes Total a
    ''' computed sum of the quantity columns.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        grdShops.AllowEdit = InheritableBoolean.[True]
        grdShops.RootTable.Columns(0).EditType = EditType.NoEdit
        Dim i As Integer
        Dim j As Integer
        ' Steps over even indexes: index 2 is shop code and each later even index is a size-ID
        ' column, so those are hidden while the odd column after each gets width, sum and number
        ' format.
        For i = 2 To grdShops.RootTable.Columns.Count - 2 Step 2
            grdShops.RootTable.Columns(i).Visible = False
            ' With FillShopGrid's layouts the column count is even and i is even, so this test
            ' holds on every pass and Total, the last odd column, also gets width and sum.
            If i <> grdShops.RootTable.Columns.Count - 1 Then
                grdShops.RootTable.Columns(i + 1).Width = 40
                grdShops.RootTable.Columns(i + 1).AggregateFunction = AggregateFunction.Sum
            End If
            ' Format keeps as many decimals as gintQtyRound; with 2 it becomes "###,###,##0.00",
            ' with 0 no decimal part.
            grdShops.RootTable.Columns(i + 1).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
        Next
        If grdShops.RootTable.Columns.Count = 3 Then
            grdShops.RootTable.Columns(1).Visible = False
        Else
            ' Total is computed from the quantity columns when one line item is chosen, so it is
            ' summed in the footer and locked against editing.
            grdShops.RootTable.Columns("Total").AggregateFunction = AggregateFunction.Sum
            grdShops.RootTable.Columns("Total").FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdShops.RootTable.Columns("Total").TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdShops.RootTable.Columns("Total").TextAlignment = TextAlignment.Far
            grdShops.RootTable.Columns("Total").EditType = Janus.Windows.GridEX.EditType.NoEdit
        End If
        grdShops.RootTable.Columns(0).Caption = "Shop"
        ' Shop id stays in the data for Rows.Find and the transfer step but is never shown.
        grdShops.RootTable.Columns(1).Visible = False
        grdShops.RootTable.Columns(0).Width = 200

        ' With several line items the grid has no size columns, so Total stays a plain column
        ' without an expression.
        If lstLineItems.ListItem.SelectedItems.Count < 2 Then
            Dim Expstr As String = String.Empty
            If grdShops.RootTable.Columns.Count > 3 Then

                ' Collects every quantity column except Total. Example with sizes S and M: 8
                ' columns, j runs 2, 4, 6; j=6 is skipped as Count-2, so Total becomes
                ' "isnull([C-S],0) + isnull([C-M],0)".
                For j = 2 To grdShops.RootTable.Columns.Count - 2 Step 2

                    If j <> grdShops.RootTable.Columns.Count - 2 Then

                        If Expstr.Length = 0 Then
                            Expstr = "isnull([" & grdShops.RootTable.Columns(j + 1).Key & "],0)"
                        Else
                            Expstr = Expstr & " + isnull([" & grdShops.RootTable.Columns(j + 1).Key & "],0)"
                        End If
                        grdShops.RootTable.Columns(j + 1).AggregateFunction = AggregateFunction.Sum
                        grdShops.RootTable.Columns(j + 1).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                        grdShops.RootTable.Columns(j + 1).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                        grdShops.RootTable.Columns(j + 1).TextAlignment = TextAlignment.Far
                        grdShops.RootTable.Columns("Total").EditType = Janus.Windows.GridEX.EditType.NoEdit
                    End If
                Next
            End If


            ' The expression is set on the bound DataTable, so Total recalculates as quantities
            ' are typed; with no size columns Expstr is empty and Total is a plain column again.
            CType(grdShops.DataSource, DataTable).Columns("Total").Expression = Expstr
        End If
        ' Captions are applied last so they override the hard-coded "Shop" caption and settings
        ' above.
        ApplyGridCaptions(Me.Name, "grdShops", grdShops, "")
    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    ''' <summary>
    ''' Binds the line-item list and the source and destination shop controls from cached tables in
    ''' gObjMyAppHashTable; admin and power-admin users see every shop as source, other groups only
    ''' their own shop, and other group types get no shop binding here.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            'Line Items Combo
            Dim strWhereClause As String = ""
            Dim dtTemp As DataTable
            Dim dv As DataView
            ' Works on a copy so the added Name column and the removed placeholder row do not
            ' change the cached table.
            dtTemp = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.LineItemData.ToString), DataTable).Copy()
            ' Display text such as "(P01)   Shirts", built as a column expression from product
            ' code and line item name.
            dtTemp.Columns.Add("Name", GetType(System.String), "'(' + [Product Code] + ')   ' + [Line Item Name]")
            ' The cached table may start with the combo placeholder row; it is dropped so it can't
            ' be picked as a line item.
            If dtTemp.Rows(0).Item("Line Item Name") = gstrComboZeroIndexString Then
                dtTemp.Rows.RemoveAt(0)
            End If

            dv = dtTemp.DefaultView
            ' Sorting the view keeps the configured sort order first and breaks ties by display
            ' name.
            dv.Sort = "[Sort Order], Name"

            lstLineItems.ListItem.DisplayMember = dtTemp.Columns("Name").ColumnName
            lstLineItems.ListItem.ValueMember = dtTemp.Columns("Line Item ID").ColumnName
            lstLineItems.ListItem.DataSource = dv

            ' Selecting the first line item gives the form a starting selection; with no line
            ' items the user is told and the form closes.
            If lstLineItems.ListItem.Items.Count > 0 Then lstLineItems.ListItem.SelectedIndex = 0 Else MessageBox.Show(GetMessageString("gMsgNoLineItemDefined")) : Me.Close()
            'Get All shop data (With Full permissions)
            If gObjUserInfo.GroupInfo.GroupType = GroupTypes.Admin Or gObjUserInfo.GroupInfo.GroupType = GroupTypes.PowerAdmin Then
                'For Source Shop
                dtShop = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.Shops.ToString), DataTable).Copy()
                cboSourceShop.DataSource = dtShop
                cboSourceShop.DisplayMember = "Shop"
                cboSourceShop.ValueMember = "Shop ID"
                'For Destination Shop
                lstDestShops.ListItem.DataSource = Nothing
                lstDestShops.ListItem.DisplayMember = "Shop"
                lstDestShops.ListItem.ValueMember = "Shop ID"

                ' The destination list uses its own copy with the placeholder removed and starts
                ' with nothing selected, unlike the source combo bound to dtShop.
                dtTemp = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.Shops.ToString), DataTable).Copy()
                If dtTemp.Rows(0).Item("Shop") = gstrComboZeroIndexString Then dtTemp.Rows.RemoveAt(0)
                lstDestShops.ListItem.DataSource = dtTemp
                lstDestShops.ListItem.SelectedIndex = -1
            ElseIf gObjUserInfo.GroupInfo.GroupType = GroupTypes.OtherGroups Then

                dtShop = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.Shops.ToString), DataTable).Copy()
                ' Other groups get a view filtered to the logged-in user's shop, so that shop is
                ' the only source choice.
                Dim drDStTemp As DataView = Utility.GetFilterDataFromDataTable(dtShop, "[Shop ID] = " & gObjUserInfo.ShopInfo.ShopID, "")
                cboSourceShop.DataSource = drDStTemp
                cboSourceShop.DisplayMember = "Shop"
                cboSourceShop.ValueMember = "Shop ID"
                'For Destination Shop
                lstDestShops.ListItem.DataSource = Nothing
                lstDestShops.ListItem.DisplayMember = "Shop"
                lstDestShops.ListItem.ValueMember = "Shop ID"

                dtTemp = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.Shops.ToString), DataTable).Copy()
                If dtTemp.Rows(0).Item("Shop") = gstrComboZeroIndexString Then dtTemp.Rows.RemoveAt(0)
                lstDestShops.ListItem.DataSource = dtTemp
                lstDestShops.ListItem.SelectedIndex = -1

            End If
        Catch ex As Exception
            ' Passed on to the caller; the load handler catches it and shows the message.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Captures source shop, the product item picked in the product-code control and the
    ''' include-source-quantity flag into a new objModel.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        objModel = New Model.STROneToOne
        objModel.FromShopID = cboSourceShop.SelectedValue
        objModel.Product_Item_ID = uiCtrlProductCode.ProductItemID

        objModel.Inc_SourceQty = chkIncludeSourceQty.Checked

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, which shows a message and focuses the
    ''' offending control: source shop, destination shops, product codes, sizes, combinations, then
    ''' grid rows.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        ' Index 0 counts as no selection. Unlike the destination list, the source list is bound
        ' without dropping a leading placeholder row. For other groups the list holds only their
        ' own shop, so index 0 is a real selection there.
        If cboSourceShop.SelectedIndex < 0 OrElse (cboSourceShop.SelectedIndex = 0 AndAlso gObjUserInfo.GroupInfo.GroupType <> GroupTypes.OtherGroups) Then
            ShowInformationMessage(GetMessageString("gMsgSourceShopValidation"))
            cboSourceShop.Focus()
            Return False
        ElseIf lstDestShops.ListItem.SelectedIndex = -1 Then
            ShowInformationMessage(GetMessageString("gMsgDestShopValidation"))
            lstDestShops.Focus()
            Return False
        ElseIf lstCodes.ListItem.SelectedIndex = -1 Then
            ShowInformationMessage(GetMessageString("gMsgProductCodeValidation"))
            lstCodes.Focus()
            Return False
        ElseIf lstSizes.ListItem.SelectedIndex = -1 Then
            ShowInformationMessage(GetMessageString("gMsgProductSizeValidation"))
            lstSizes.Focus()
            Return False
        ElseIf lstCodes.ListItem.SelectedIndex > 0 And lstCombinitions.ListItem.SelectedIndex = -1 Then
            ShowInformationMessage(GetMessageString("gMsgProductCombValidation"))
            lstCombinitions.Focus()
            Return False
        ElseIf grdShops.RowCount <= 0 Then
            ShowInformationMessage(GetMessageString("gMsgNoProductSelected"))
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Re-enables the line-item list that a chosen template locks, selects the first line item and
    ''' returns the template combo to its first entry, the placeholder row when templates are
    ''' loaded.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        lstLineItems.Enabled = True
        lstLineItems.ListItem.SelectedIndex = 0
        If cboTemplate.Items.Count > 0 Then
            cboTemplate.SelectedIndex = 0
        End If
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Disables every record button whatever Mode is; with them disabled the shortcut handler's
    ''' Enabled checks also block Save, Update, Delete and New, leaving Exit usable.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        btnFirst.Enabled = False
        btnPrevious.Enabled = False
        btnNext.Enabled = False
        btnLast.Enabled = False
        btnSave.Enabled = False
        btnDelete.Enabled = False
        btnUpdate.Enabled = False
        btnNew.Enabled = False
        btnCancel.Enabled = False
    End Sub

    Public Overloads Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

#End Region

#Region "Functions"

    ''' <summary>
    ''' Reads the shops shown as grid rows, choosing the query by the user's group type, and returns
    ''' them in a table named after the Shops hash key with columns shop_name, shop_id and shop_code
    ''' in that order, which ApplyGridSettings relies on.
    ''' </summary>
    Private Function GetGridShops() As DataTable
        Dim dt As DataTable
        Dim strSQL As String
        Dim sqlDA As SqlDataAdapter

        ' Other groups get only the shop assigned to the current user's security record.
        If gObjUserInfo.GroupInfo.GroupType = GroupTypes.OtherGroups Then
            strSQL = "SELECT  c.shop_name  ,  c.shop_id , c.shop_code " & _
                   " FROM tblSecurityGroup a INNER JOIN" & _
                   " TblSecurityUser b ON a.GROUP_ID = b.GROUP_ID INNER JOIN" & _
                   " tblDefShops c ON b.Shop_id = c.shop_id INNER JOIN" & _
                   " tblDefShopGroups d ON c.shop_group_id = d.shop_group_id INNER JOIN" & _
                   " tblDefShopGroups tblDefShopGroups1 ON c.shop_group_id = tblDefShopGroups1.shop_group_id" & _
                   " WHERE (b.User_id = @UserID) order by  c.sort_order, c.shop_Name"
        ElseIf gObjUserInfo.GroupInfo.GroupType = GroupTypes.Admin Then
            ' Admins get every shop that has a matching shop group.
            strSQL = "SELECT a.shop_name  , a.shop_id  , a.shop_code " & _
                   " FROM  tblDefShops a , tblDefShopGroups b" & _
                   " WHERE a.shop_group_id = b.shop_group_id " & _
                   " Order by  a.sort_order, a.shop_Name"
        ElseIf gObjUserInfo.GroupInfo.GroupType = GroupTypes.PowerAdmin Then
            ' Power admins get the shops linked to their own security group through
            ' tblSecurityGroupShops.
            strSQL = "SELECT  tblDefShops.shop_name, " & _
                        " tblDefShops.shop_id, " & _
                        " tblDefShops.shop_code " & _
                    " FROM         tblDefShops  INNER JOIN" & _
                                 " tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id INNER JOIN" & _
                                 " tblSecurityGroupShops ON tblDefShops.shop_id = tblSecurityGroupShops.Shop_Id INNER JOIN" & _
                                 " tblSecurityGroup ON tblSecurityGroupShops.Group_Id = tblSecurityGroup.GROUP_ID " & _
                    " WHERE     (tblSecurityGroup.GROUP_ID = " & _
                                                    " (SELECT     TblSecurityUser.group_id  " & _
                                                         " From TblSecurityUser " & _
                                                         " WHERE      User_id = @UserID)) ORDER BY tblDefShops.sort_order,  tblDefShops.shop_name"
        Else
            ' Any other group type gets every shop with a shop group.
            strSQL = "SELECT  a.shop_name, a.shop_id, a.shop_code " & _
                     "  FROM tblDefShops a INNER JOIN tblDefShopGroups ON " & _
                     " a.shop_group_id = tblDefShopGroups.shop_group_id " & _
                     "ORDER BY a.sort_order, a.Shop_Name"
        End If


        sqlDA = New SqlDataAdapter(strSQL, DAL.SQLHelper.CON_STR)
        ' The parameter is added in every case; only the other-groups and power-admin queries
        ' refer to @UserID.
        sqlDA.SelectCommand.Parameters.AddWithValue("@UserID", If(CStr(gObjUserInfo.UserID), ""))
        dt = New DataTable(EnumHashTableKeyConstants.Shops.ToString)

        sqlDA.Fill(dt)

        Return dt
    End Function

    ''' <summary>
    ''' Rebuilds dtDestShop from GetGridShops and rebinds the grid. With exactly one line item it
    ''' adds a quantity column and a size-ID column per size of that line item plus Total; otherwise
    ''' only Total follows the shop columns.
    ''' </summary>
    Private Sub FillShopGrid(ByVal LineItem_Count As Integer)

        Dim NewCol As DataColumn
        Dim strSQL As String
        Dim dtwhere As DataTable
        dtDestShop = New DataTable

        If LineItem_Count = 1 Then
            Dim CQty As DataColumn
            'code for single lineitem
            dtDestShop = GetGridShops()
            ' Val turns an empty selected value into 0, so with no line item selected the query
            ' returns no sizes and only Total is added.
            strSQL = "select field_name, size_id,field_code from tblDefSizes" & _
            " where line_item_id  = " & Val(lstLineItems.ListItem.SelectedValue & "") & _
            "  Order by sort_order, field_name asc"
            Dim objTemplate As New DALReports
            dtwhere = objTemplate.GetDataTable(strSQL)
            For i As Integer = 0 To dtwhere.Rows.Count - 1
                ' Quantity column named "C-" plus the size code, e.g. "C-M", placed directly
                ' before a column named by the size id, e.g. "17"; DisplaySTRTemplate and
                ' Merge_STRQty find each quantity column by this adjacency.
                CQty = New DataColumn("C-" & dtwhere.Rows(i).Item("Field_Code"), GetType(System.Int32))
                NewCol = New DataColumn(dtwhere.Rows(i).Item("Size_ID"), GetType(System.Int32))
                dtDestShop.Columns.Add(CQty)
                dtDestShop.Columns.Add(NewCol)
            Next
            ' Total is Double while size quantities are Int32, so its summed expression is not
            ' limited to integers.
            Dim Totcolumn As New DataColumn("Total", GetType(System.Double))
            dtDestShop.Columns.Add(Totcolumn)
        Else
            'code for Multiple selected Lineitem
            dtDestShop = GetGridShops()
            Dim Totcolumn As New DataColumn("Total", GetType(System.Double))
            dtDestShop.Columns.Add(Totcolumn)
        End If

        'creates primary key constraint
        Dim uniqueKey As New UniqueConstraint("Shop_ID", dtDestShop.Columns("Shop_ID"), True)

        ' Making shop id the primary key lets Rows.Find look rows up by shop id; "Shop_ID"
        ' resolves to the query's shop_id because DataTable column lookup falls back to
        ' case-insensitive matching.
        dtDestShop.Constraints.Add(uniqueKey)

        ' Clearing the source and structure first makes RetrieveStructure generate columns from
        ' the new table instead of keeping the old layout.
        grdShops.DataSource = Nothing
        grdShops.ClearStructure()
        grdShops.DataSource = dtDestShop
        grdShops.RetrieveStructure()
        ApplyGridSettings()
    End Sub
    ''' <summary>
    ''' Writes the chosen template's per-shop, per-size quantities into the current grid table; it
    ''' does not rebuild the grid, so it relies on the single-line-item layout already being
    ''' present.
    ''' </summary>
    Private Sub DisplaySTRTemplate()
        Dim dt As DataTable
        Dim strSQL As String
        ' Any exception ends the fill and is reported. Quantities already written stay in the grid.
        Try
            strSQL = "SELECT m.field_name, m.line_item_id, m.comments, d.shop_id, d.size_id, convert(int,d.quantity) as Quantity, sizes.field_code as Size "
            strSQL = strSQL & " FROM tblDefStrTemplate m Inner join tblDefStrTemplateDetails d on m.str_template_id = d.str_template_id "
            strSQL = strSQL & " Inner join tbldefShops shops on d.shop_id = shops.shop_id inner join tbldefSizes Sizes On  d.size_id = sizes.size_id  "
            strSQL = strSQL & " Where m.str_template_id ='" & cboTemplate.SelectedValue & "'"
            strSQL = strSQL & " order by shops.sort_order, shops.shop_name asc , sizes.sort_order, sizes.field_name asc"


            Dim objTemplate As New DALReports
            dt = objTemplate.GetDataTable(strSQL)
            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1

                Dim DestShopRow As DataRow
                ' Template shops absent from the grid, for example filtered out by the destination
                ' selection, are skipped.
                DestShopRow = dtDestShop.Rows.Find(dt.Rows(i).Item("Shop_ID"))
                If DestShopRow IsNot Nothing Then

                    ' The size-ID column is found by name and the quantity column sits just before
                    ' it: size id 17 at index 6 puts the quantity in index 5, "C-M". A size with
                    ' no column gives IndexOf -1 and index -2, which throws and stops the fill.
                    DestShopRow(dtDestShop.Columns.IndexOf(dt.Rows(i).Item("size_id").ToString) - 1) = dt.Rows(i).Item("quantity")
                End If
            Next


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns one row per matching product item for the selected products, sizes and, when chosen,
    ''' combinations, limited to products with non-zero status and a price row whose end date is
    ''' null; this table becomes dtProductHelp.
    ''' </summary>
    Private Function Validate_SelectionCriteria() As DataTable
        Dim dt As DataTable
        ' SelectedIDs are inlined as comma lists; when no combination is selected the "And 1=1"
        ' branch leaves combinations unfiltered.
        Dim strSQL As String = "SELECT '' as [Sr No], tblDefProducts.Product_Pic, tblDefProducts.Product_number PrdCode, tblDefProducts.Item_Name as PrdName, " & _
                    " tblProductItem.Product_Item_ID as PrdItemID, tblProductItem.Combinition_ID as ColorID," & _
                    " tblDefSizes.field_code AS SizeCode, tblDefSizes.field_name AS SizeName, " & _
                    " tblDefCombinitions.field_code AS ColorCode, tblDefCombinitions.field_name AS ColorName, " & _
                    " tblProductItem.Size_ID as SizeID" & _
                    " FROM tblDefCombinitions INNER JOIN" & _
                    " tblDefSizes INNER JOIN" & _
                    " tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID  ON" & _
                    " tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID RIGHT OUTER JOIN" & _
                    " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id  " & _
                    " INNER JOIN tblDefProductPrice ON        tblDefProductPrice.product_item_id = tblProductItem.product_item_id " & _
                    " WHERE tblProductItem.Product_ID IN ( " & lstCodes.SelectedIDs & " ) " & _
                    " And (tblDefProducts.Status <> 0) And (tblDefProductPrice.end_date Is Null) AND tblProductItem.Size_ID IN (" & lstSizes.SelectedIDs & ") " & _
                    " " & IIf(Len(lstCombinitions.SelectedIDs()) > 0, " AND tblProductItem.Combinition_ID IN (" & lstCombinitions.SelectedIDs() & ")", " And 1=1") & "   " & _
                    " ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefCombinitions.sort_order, tblDefCombinitions.field_code, tblDefSizes.sort_order, tblDefSizes.field_name "

        Dim objTemplate As New DALReports
        dt = objTemplate.GetDataTable(strSQL)


        If dt.Rows.Count > 0 Then
            For counter As Integer = 0 To dt.Rows.Count - 1
                ' Fills the blank [Sr No] column with a 1-based row number in query order.
                dt.Rows(counter).Item(0) = (counter + 1)
            Next
        End If
        Return dt
    End Function

    ''' <summary>
    ''' Builds a table of the shops selected in the destination list with id, code and name;
    ''' Merge_STRQty turns each code into quantity columns and it is passed to
    ''' frmSTRBeforeGeneration.
    ''' </summary>
    Private Function CreateDestinationShop() As DataTable
        Dim drNewRow As DataRow
        Dim dt As New DataTable
        'Creates columns for datatable
        Dim NewCol As DataColumn
        If dt.Columns.Count <= 0 Then
            Dim ShopId_Col As New DataColumn("ShopID", GetType(System.Int32))
            dt.Columns.Add(ShopId_Col)
            Dim ShopCode_Col As New DataColumn("ShopCode", GetType(System.String))
            dt.Columns.Add(ShopCode_Col)
            NewCol = New DataColumn("ShopName", GetType(System.String))
            dt.Columns.Add(NewCol)
        End If

        'creates primary key constraint
        Dim uniqueKey As New UniqueConstraint("ShopCode", dt.Columns("ShopCode"), True)
        ' ShopCode becomes the primary key, so two selected shops with the same code make Rows.Add
        ' throw.
        dt.Constraints.Add(uniqueKey)
        Dim drv As DataRowView
        For Each objItem As Object In lstDestShops.ListItem.SelectedItems
            drNewRow = dt.NewRow()
            drv = CType(objItem, DataRowView)
            drNewRow("ShopID") = drv.Item("Shop ID")
            drNewRow("ShopName") = drv.Item("Shop")
            ' The code is taken from the first column of the bound shop row, not by column name.
            drNewRow("ShopCode") = drv.Item(0)
            dt.Rows.Add(drNewRow)
        Next

        Return dt
    End Function

    ''' <summary>
    ''' Extends dtProductHelp with "Source Qty", a quantity and a "-Prev Bal" column per destination
    ''' shop code, "Total Order Qty" and "Src.Bal Qty", then fills the per-shop quantities from the
    ''' grid and the balances from STROneToOneDAL. Returns the same dtProductHelp instance it
    ''' changed.
    ''' </summary>
    Private Function Merge_STRQty(ByVal dtDestShopCount As DataTable) As DataTable
        Dim NewColumn As New DataColumn 'for source qty
        Dim columnctr As Integer

        NewColumn.DataType = System.Type.GetType("System.Double")
        ' Each Contains check keeps a repeated call or a repeated shop code from adding a column
        ' whose name already exists, which DataColumnCollection rejects.
        If dtProductHelp.Columns.Contains("Source Qty") = False Then
            NewColumn.ColumnName = "Source Qty"
            dtProductHelp.Columns.Add(NewColumn)

        End If
        For columnctr = 0 To dtDestShopCount.Rows.Count - 1
            Dim NewColumnType As New DataColumn
            NewColumnType.DataType = System.Type.GetType("System.Int32")
            Dim Qty_ColumnSTR, Qty_ColumnSTR_Prepending_bal As New DataColumn 'for STR quantity
            Qty_ColumnSTR.DataType = System.Type.GetType("System.Double")
            Qty_ColumnSTR_Prepending_bal.DataType = System.Type.GetType("System.Double")
            ' Example: destination code "B" adds columns "B" and "B-Prev Bal".
            If dtProductHelp.Columns.Contains(dtDestShopCount.Rows(columnctr).Item("ShopCode").ToString) = False Then
                Qty_ColumnSTR.ColumnName = dtDestShopCount.Rows(columnctr).Item("ShopCode").ToString
                dtProductHelp.Columns.Add(Qty_ColumnSTR)
            End If
            If dtProductHelp.Columns.Contains(dtDestShopCount.Rows(columnctr).Item("ShopCode").ToString & "-Prev Bal") = False Then
                Qty_ColumnSTR_Prepending_bal.ColumnName = dtDestShopCount.Rows(columnctr).Item("ShopCode").ToString & "-Prev Bal"
                dtProductHelp.Columns.Add(Qty_ColumnSTR_Prepending_bal)
            End If
        Next

        Dim Qty_ColumnSTR_Total_order, Qty_ColumnSTR_SrcBal As New DataColumn 'for STR quantity
        Qty_ColumnSTR_Total_order.DataType = System.Type.GetType("System.Double")
        Qty_ColumnSTR_SrcBal.DataType = System.Type.GetType("System.Double")
        Qty_ColumnSTR_Total_order.ColumnName = "Total Order Qty"
        Qty_ColumnSTR_SrcBal.ColumnName = "Src.Bal Qty"
        ' These two columns are only created here; nothing in this method writes to them.
        If dtProductHelp.Columns.Contains("Total Order Qty") = False Then
            dtProductHelp.Columns.Add(Qty_ColumnSTR_Total_order)
        End If
        If dtProductHelp.Columns.Contains("Src.Bal Qty") = False Then
            dtProductHelp.Columns.Add(Qty_ColumnSTR_SrcBal)
        End If
        Dim ObjSTROneToOneDal As New DAL.STROneToOneDAL
        ' Progress maximum is the number of grid rows and advances once per row; DoEvents lets the
        ' bar repaint during the data-layer calls.
        Dim PBar As frmProgressBar_Dynamic = CType(ShowProgressBar_Dynamic(Me.Name, dtDestShop.Rows.Count, "Moving to Step 2"), frmProgressBar_Dynamic)
        For rowsctr As Integer = 0 To dtDestShop.Rows.Count - 1
            Application.DoEvents()
            Application.DoEvents()
            PBar.PB.Value += 1
            ' Walks the quantity columns; colsctr+1 is the size-ID column named by FillShopGrid.
            ' With several line items the grid has only Total after the shop columns, so this loop
            ' doesn't run.
            For colsctr As Integer = 3 To dtDestShop.Columns.Count - 2 Step 2
                Dim RowsFound() As DataRow
                ' The size-ID column's caption equals its name, the size id, so this picks every
                ' product-item row of that size, e.g. "SizeID=17".
                RowsFound = dtProductHelp.Select("SizeID=" & dtDestShop.Columns(colsctr + 1).Caption & "")
                If RowsFound.Length = 0 Then
                Else
                    Dim G_QtySTR As Double = 0
                    Dim C_QtySTR As Double = 0
                    For Each foundrow As DataRow In RowsFound
                        ' Grid shops that aren't among the selected destination shops have no
                        ' column and are skipped.
                        If dtProductHelp.Columns.Contains(dtDestShop.Rows(rowsctr).Item("Shop_Code")) Then
                            Dim objSTR As New Model.STROneToOne

                            objSTR.FromShopID = cboSourceShop.SelectedValue
                            objSTR.Product_Item_ID = foundrow.Item("PrdItemID")

                            objSTR.Inc_SourceQty = chkIncludeSourceQty.Checked
                            objSTR.ToShopID = dtDestShop.Rows(rowsctr).Item("Shop_ID")

                            'Test the source qty condition
                            If chkIncludeSourceQty.Checked = True Then
                                C_QtySTR = ObjSTROneToOneDal.SingleShopOrderedQty(objSTR)
                            Else
                                C_QtySTR = ObjSTROneToOneDal.GetShopProductQtyCrnt(objSTR, "")
                            End If

                            ' Written once per grid shop for the same product row, so the value
                            ' from the last grid shop processed is what remains.
                            foundrow("Source Qty") = C_QtySTR
                            foundrow(dtDestShop.Rows(rowsctr).Item("Shop_Code") & "-Prev Bal") = ObjSTROneToOneDal.GetShopProductQtyInProcess(objSTR)


                            ' A non-positive source quantity forces the shop's requested quantity
                            ' to 0; otherwise it copies the grid value. Example: grid C-M = 5 for
                            ' shop B gives B = 5 when source is 3, and 0 when source is 0.
                            If C_QtySTR <= 0 Then
                                foundrow.Item(dtDestShop.Rows(rowsctr).Item("Shop_Code")) = 0
                            Else
                                foundrow.Item(dtDestShop.Rows(rowsctr).Item("Shop_Code")) = dtDestShop.Rows(rowsctr).Item(colsctr)
                            End If
                        End If
                    Next
                End If
            Next
        Next
        PBar.Dispose()
        Application.DoEvents()
        Application.DoEvents()

        Return dtProductHelp

    End Function

    ''' <summary>
    ''' When product_code_only is TRUE, selects every size and combination and hides both lists so
    ''' the user chooses only product codes and validation still passes; otherwise both lists are
    ''' shown.
    ''' </summary>
    Private Sub ShowHideSizeColor()
        If GetSystemConfigurationValue("product_code_only").ToUpper() = "TRUE" Then
            lstSizes.SelectAll()
            lstCombinitions.SelectAll()
            lstSizes.Visible = False
            lstCombinitions.Visible = False
        Else
            lstSizes.Visible = True
            lstCombinitions.Visible = True
        End If

    End Sub
#End Region

#Region "Events"
    Private Sub lstLineItems_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLineItems.Load

    End Sub
    ''' <summary>
    ''' Refreshes everything that depends on the line-item selection: the template combo, the grid
    ''' layout, and the product-code, size and combination lists.
    ''' </summary>
    Private Sub lstLineItems_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstLineItems.SelectedIndexChaned
        If lstLineItems.ListItem.SelectedItems.Count = 1 Then
            ' Templates belong to a single line item, so they are offered only when exactly one is
            ' selected.
            Dim sqlStr As String = "select field_name , STR_Template_id from tblDefSTRTemplate where line_item_id in (" & lstLineItems.SelectedIDs & ")"
            Dim objDAl As New DALReports
            Dim dt As DataTable = objDAl.GetDataTable(sqlStr)
            Dim drComboZeroIndex As DataRow
            ' Placeholder row with id 0 at the top, so index 0 in cboTemplate means no template.
            drComboZeroIndex = dt.NewRow()
            drComboZeroIndex("STR_Template_id") = 0
            drComboZeroIndex("field_name") = gstrComboZeroIndexString
            dt.Rows.InsertAt(drComboZeroIndex, 0)
            cboTemplate.DataSource = dt
            cboTemplate.DisplayMember = "field_name"
            cboTemplate.ValueMember = "STR_Template_id"
        Else
            cboTemplate.DataSource = Nothing

        End If
        ' Grid layout depends on how many line items are selected: size columns for one, only
        ' Total otherwise.
        FillShopGrid(lstLineItems.ListItem.SelectedItems.Count)


        Try
            Dim strsql As String
            Dim dt As DataTable
            ' An empty selection falls back to 0 so the IN list stays valid SQL.
            strsql = " SELECT DISTINCT '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name as [Product_number], tblDefProducts.product_id" & _
                     " FROM tblDefProducts INNER JOIN tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id " & _
                     " WHERE (tblDefProducts.status <> 0 and tblDefLineItems.line_item_id in (" & IIf(lstLineItems.SelectedIDs = "", 0, lstLineItems.SelectedIDs) & "))" & _
                     " ORDER BY '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name"

            Dim objDAl As New DALReports
            dt = objDAl.GetDataTable(strsql)

            lstCodes.ListItem.DisplayMember = "Product_number"
            lstCodes.ListItem.ValueMember = "product_id"
            lstCodes.ListItem.DataSource = dt

            ' Size labels combine line item code, size code and size name, so sizes from different
            ' line items stay distinguishable.
            strsql = "SELECT     '(' + tblDefLineItems.product_code + ')   ' + '(' + tblDefSizes.field_code + ')   ' + tblDefSizes.field_name AS Sizes, tblDefSizes.size_id" & _
                    " FROM         tblDefSizes INNER JOIN" & _
                    "               tblDefLineItems ON tblDefSizes.line_item_id = tblDefLineItems.line_item_id" & _
                    " WHERE     (tblDefLineItems.line_item_id IN (" & IIf(lstLineItems.SelectedIDs = "", 0, lstLineItems.SelectedIDs) & ")) ORDER BY" & _
                    "  tblDefLineItems.sort_order," & _
                    "  tblDefLineItems.field_name," & _
                    "  tblDefSizes.sort_order," & _
                    "  tblDefSizes.field_name"


            objDAl = New DALReports
            dt = objDAl.GetDataTable(strsql)

            lstSizes.ListItem.DisplayMember = "Sizes"
            lstSizes.ListItem.ValueMember = "size_id"
            lstSizes.ListItem.DataSource = dt

            strsql = " select '(' + tblDefLineItems.product_code + ')   ' + '(' + tblDefCombinitions.field_code + ')   ' + tblDefCombinitions.field_name AS field_name, tblDefCombinitions.combinition_id" & _
                     " FROM         tblDefCombinitions INNER JOIN tblDefLineItems ON" & _
                     " tblDefCombinitions.line_item_id = tblDefLineItems.line_item_id where (tblDefCombinitions.line_item_id in (" & IIf(lstLineItems.SelectedIDs = "", 0, lstLineItems.SelectedIDs) & ")) ORDER BY tblDefLineItems.sort_order, tblDefCombinitions.sort_order, tblDefCombinitions.field_name"

            objDAl = New DALReports
            dt = objDAl.GetDataTable(strsql)
            ' Source is cleared before the members change so the list rebinds with the new
            ' members.
            lstCombinitions.ListItem.DataSource = Nothing
            lstCombinitions.ListItem.DisplayMember = "field_name"
            lstCombinitions.ListItem.ValueMember = "combinition_id"
            lstCombinitions.ListItem.DataSource = dt

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmSTROneToMany_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try

            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Ctrl shortcuts mirror the buttons and run only when the matching button is enabled; Ctrl+E
    ''' does nothing. KeyPreview, set on load, lets the form see keys before child controls.
    ''' </summary>
    Private Sub frmSTROneToMany_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled Then Save()
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled Then Update()
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled Then Delete()
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled Then ReSetControls()
            ElseIf e.Control And e.KeyCode = Keys.E Then
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Load order matters: combos must be bound before ShowHideSizeColor and the navigation and
    ''' security setup that follow.
    ''' </summary>
    Private Sub frmSTROneToMany_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            mobjControlList = GetFormSecurityControls(Me.Name) 'Get all controls with security actions assoicated on this form

            'Fill Combos/Grids
            FillCombos()
            'Show/Hide '

            ShowHideSizeColor()
            'Set Navigation Buttons
            SetNavigationButtons(Utility.EnumDataMode.New) 'Restrict unwanted user interaction

            ' When the decrypted "Version" setting equals "2", only one destination shop can be
            ' selected and Select All is hidden; otherwise multiple selection is allowed.
            If Utility.SymmetricEncryption.Decrypt(Utility.GetSystemConfigurationValue("Version"), "f") = "2" Then

                lstDestShops.btnSelectAll.Visible = False
                lstDestShops.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One
            Else
                lstDestShops.btnSelectAll.Visible = True
                lstDestShops.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
            End If
            'Apply Security
            ApplySecurity(Utility.EnumDataMode.New)
            KeyPreview = True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub frmSTROneToMany_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    ''' <summary>
    ''' One handler serves six buttons and dispatches on the sender's name; New and Cancel both
    ''' reset the controls.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnExit.Click, btnNew.Click
        Try
            Dim ctlName = CType(sender, System.Windows.Forms.Button)
            If ctlName.Name = btnNew.Name Then : ReSetControls()
            ElseIf ctlName.Name = btnSave.Name Then : Save()
            ElseIf ctlName.Name = btnUpdate.Name Then : Update()
            ElseIf ctlName.Name = btnDelete.Name Then : Delete()
            ElseIf ctlName.Name = btnCancel.Name Then : ReSetControls()
            ElseIf ctlName.Name = btnExit.Name Then : Me.Close()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' After a source shop is picked, the destination list is rebound to all shops except that one,
    ''' without the placeholder row and with nothing selected.
    ''' </summary>
    Private Sub cboSourceShop_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSourceShop.DropDownClosed
        dtShop = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.Shops.ToString), DataTable).Copy()
        If dtShop.Rows(0).Item("Shop") = gstrComboZeroIndexString Then dtShop.Rows.RemoveAt(0)
        Dim dv As DataView = Utility.GetFilterDataFromDataTable(dtShop, "[Shop ID] not in (" & cboSourceShop.SelectedValue & ")", "")
        lstDestShops.ListItem.DataSource = dv
        lstDestShops.ListItem.DisplayMember = "Shop"
        lstDestShops.ListItem.ValueMember = "Shop ID"
        lstDestShops.ListItem.SelectedIndex = -1
    End Sub

    Private Sub cboSourceShop_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboSourceShop.KeyDown
    End Sub

    ''' <summary>
    ''' Pressing Down changes the source selection without opening the drop-down, so the destination
    ''' list is rebuilt the same way here.
    ''' </summary>
    Private Sub cboSourceShop_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboSourceShop.KeyUp
        If e.KeyCode = Keys.Down Then

            dtShop = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.Shops.ToString), DataTable).Copy()
            If dtShop.Rows(0).Item("Shop") = gstrComboZeroIndexString Then dtShop.Rows.RemoveAt(0)
            Dim dv As DataView = Utility.GetFilterDataFromDataTable(dtShop, "[Shop ID] not in (" & cboSourceShop.SelectedValue & ")", "")
            lstDestShops.ListItem.DataSource = dv
            lstDestShops.ListItem.DisplayMember = "Shop"
            lstDestShops.ListItem.ValueMember = "Shop ID"
            lstDestShops.ListItem.SelectedIndex = -1

        End If
    End Sub

    Private Sub cboSourceShop_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSourceShop.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Opens the attribute search dialog for the selected line items and, on OK, reloads the
    ''' product-code list from its filter; nothing happens when no line item is selected.
    ''' </summary>
    Private Sub lstCodes_Magnifire(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCodes.Magnifire
        Try
            If lstLineItems.ListItem.SelectedItems.Count <= 0 Then Return

            Using objfrmSearch As New frmAttributeSelectionHelp(lstLineItems.SelectedIDs)

                Dim strsql As String
                Dim dt As DataTable

                'To apply stylesheet on form
                ApplyStyleSheet(objfrmSearch, "40", "Form")

                If objfrmSearch.ShowDialog() = DialogResult.OK Then
                    ' WhereClause is appended right after the select list, so it has to supply the
                    ' FROM and WHERE parts itself.
                    strsql = " SELECT DISTINCT '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name as [Product_number], tblDefProducts.product_id" & objfrmSearch.WhereClause & _
                                " ORDER BY '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name"

                    Dim objDALTemp As New DALReports
                    dt = objDALTemp.GetDataTable(strsql)

                    lstCodes.ListItem.DisplayMember = "Product_number"
                    lstCodes.ListItem.ValueMember = "product_id"
                    lstCodes.ListItem.DataSource = dt

                End If
            End Using

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the product-code list with the same query used when the line-item selection changes,
    ''' dropping any filter applied through the search dialog.
    ''' </summary>
    Private Sub lstCodes_OnRefresh(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCodes.OnRefresh
        Try
            Dim strsql As String
            Dim dt As DataTable
            strsql = " SELECT DISTINCT '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name as [Product_number], tblDefProducts.product_id" & _
                     " FROM tblDefProducts INNER JOIN tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id " & _
                     " WHERE (tblDefProducts.status <> 0 and tblDefLineItems.line_item_id in (" & IIf(lstLineItems.SelectedIDs = "", 0, lstLineItems.SelectedIDs) & "))" & _
                     " ORDER BY '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name"

            Dim objDAl As New DALReports
            dt = objDAl.GetDataTable(strsql)

            lstCodes.ListItem.DisplayMember = "Product_number"
            lstCodes.ListItem.ValueMember = "product_id"
            lstCodes.ListItem.DataSource = dt

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A real template fills the grid and locks the line-item list, since the template's size
    ''' columns belong to that one line item. The placeholder rebuilds an empty single-line-item
    ''' grid and unlocks the list.
    ''' </summary>
    Private Sub cboTemplate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTemplate.SelectedIndexChanged
        If cboTemplate.SelectedIndex > 0 Then
            DisplaySTRTemplate()
            lstLineItems.Enabled = False
            ApplyGridSettings()
        Else
            FillShopGrid(1)
            lstLineItems.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid and keeps only the rows of the selected destination shops, so any
    ''' quantities already typed are lost.
    ''' </summary>
    Private Sub btnUpdateGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateGrid.Click
        If Len(lstDestShops.SelectedIDs) = 0 Then
            MessageBox.Show(GetMessageString("gMsgSelectDistinationShop"))
            Exit Sub
        End If
        Dim strTemp As String = lstDestShops.SelectedIDs
        Dim NewDT As DataTable
        Dim ShopIDArr() As String
        Dim ShopId As Int32
        Dim chrArr() As Char = New Char(0) {}
        chrArr(0) = ","
        ShopIDArr = strTemp.Split(chrArr)
        ' Cloned before FillShopGrid replaces dtDestShop, so NewDT keeps the previous layout and
        ' its shop-id key; ImportRow copies values by matching column names.
        NewDT = dtDestShop.Clone
        Dim drShop As DataRow
        FillShopGrid(lstLineItems.ListItem.SelectedItems.Count)
        ' SelectedIDs is a comma list such as "3,7"; rows are imported in that order, and ids
        ' missing from the grid are skipped.
        For Each ItemShopId As String In ShopIDArr


            ShopId = CInt(ItemShopId)

            drShop = dtDestShop.Rows.Find(ShopId)
            If drShop IsNot Nothing Then
                NewDT.ImportRow(drShop)
            End If
        Next

        ' The filtered table replaces dtDestShop, so DisplaySTRTemplate and Merge_STRQty see only
        ' these shops afterwards.
        dtDestShop = NewDT
        grdShops.DataSource = dtDestShop
        grdShops.RetrieveStructure()
        ApplyGridSettings()
    End Sub

    ''' <summary>
    ''' Restores every shop row and reapplies the chosen template, undoing the destination filter
    ''' and typed quantities.
    ''' </summary>
    Private Sub btnResetShops_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetShops.Click
        FillShopGrid(lstLineItems.ListItem.SelectedItems.Count)
        If cboTemplate.SelectedIndex > 0 Then DisplaySTRTemplate()
    End Sub


    ''' <summary>
    ''' Validates, gathers matching product items, merges grid quantities and stock balances, and
    ''' opens frmSTRBeforeGeneration as a maximized MDI child with the product table, destination
    ''' shops and source shop.
    ''' </summary>
    Private Sub btnStep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStep.Click
        If IsValidate() = True Then
            'to check lineitem setting before everything
            If GetSystemConfigurationValue("product_code_only").ToUpper() = "TRUE" Then
                lstSizes.SelectAll()
                lstCombinitions.SelectAll()
            End If

            ' Replaces dtProductHelp with a fresh query result, so Merge_STRQty starts from a
            ' table without the per-shop columns.
            dtProductHelp = Validate_SelectionCriteria()
            If dtProductHelp.Rows.Count <= 0 Then
                ShowErrorMessage(GetMessageString("gMsgSTRRecNotExisitValidation"))
                Exit Sub
            Else

                Dim objSTRDAL As New DAL.STROneToOneDAL
                Dim drview As DataRowView
                FillModel()
                Dim dtDestShopCount = CreateDestinationShop()
                ' Lets pending UI messages run before the long merge with its per-row data-layer
                ' calls.
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Dim dtMergeProductInfoStockInfo As DataTable = Merge_STRQty(dtDestShopCount)
                Dim ObjShop As New Model.Shop
                ' Source shop details come from the combo's bound row, which must have "Shop ID",
                ' "Shop" and "Shop Code" columns.
                drview = CType(cboSourceShop.SelectedItem, DataRowView)
                ObjShop.ShopID = drview.Item("Shop ID").ToString
                ObjShop.ShopName = drview.Item("Shop").ToString
                ObjShop.ShopCode = drview.Item("Shop Code").ToString
                ObjShop.IncludeSourceQty = IIf(chkIncludeSourceQty.Checked = True, "True", "False")
                ObjShop.STRMode = "OneToMany"
                Dim frmMDIParent As MDIParent1
                ' Finds the open MDI parent by form name to host the next form.
                For Each MDIFRM As Form In Application.OpenForms
                    If MDIFRM.Name = My.Forms.MDIParent1.Name Then
                        frmMDIParent = MDIFRM
                    End If

                Next
                ' When the next-step form is already open it is only brought forward, and the data
                ' just merged is not passed to it.
                For Each frm As Form In Application.OpenForms
                    If frm.Name = My.Forms.frmSTRBeforeGeneration.Name Then
                        frm.BringToFront()
                        Exit Sub
                    End If
                Next
                Dim objfrmSTRBeforeGeneration As New frmSTRBeforeGeneration(dtProductHelp, _
                dtDestShopCount, ObjShop)
                ApplyStyleSheet(objfrmSTRBeforeGeneration, "frmSTRBeforeGeneration", "Form")
                objfrmSTRBeforeGeneration.ControlBox = True
                objfrmSTRBeforeGeneration.FormBorderStyle = FormBorderStyle.Sizable
                objfrmSTRBeforeGeneration.MaximizeBox = True
                objfrmSTRBeforeGeneration.WindowState = FormWindowState.Maximized
                objfrmSTRBeforeGeneration.MdiParent = frmMDIParent
                ' The Load handler is detached during Show and the load routine is then called
                ' directly after Show and DoEvents, so it runs once the form is visible and
                ' parented.
                RemoveHandler objfrmSTRBeforeGeneration.Load, AddressOf objfrmSTRBeforeGeneration.frmSTRBeforeGeneration_Load
                objfrmSTRBeforeGeneration.Show()
                Application.DoEvents()
                AddHandler objfrmSTRBeforeGeneration.Load, AddressOf objfrmSTRBeforeGeneration.frmSTRBeforeGeneration_Load
                objfrmSTRBeforeGeneration.frmSTRBeforeGeneration_Load(Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Puts the product, size and combination picked in the product-code control into the three
    ''' lists; each value is set while the list is in single-selection mode, and multi-selection is
    ''' turned back on afterwards.
    ''' </summary>
    Private Sub UiCtrlProductCode_GetProduct(ByVal sender As uiCtrlProductCode) Handles uiCtrlProductCode.GetProduct
        Try

            lstCodes.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One
            lstCodes.ListItem.SelectedValue = sender.ProductID

            lstCodes.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended

            lstSizes.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One
            lstSizes.ListItem.SelectedValue = sender.SizeID

            lstSizes.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended

            lstCombinitions.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One
            lstCombinitions.ListItem.SelectedValue = sender.CombinitionID

            lstCombinitions.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

#End Region

End Class
