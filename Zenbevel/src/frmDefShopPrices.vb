' Lets a user set a price for every product in every selected shop through an editable grid that
' has one price column per shop, then saves each grid cell as a shop-based price record. Generate
' builds the grid: it loads the products, adds a Double column named after each selected shop
' code, and fills rows from prices already stored. The product-selection panel, the product code
' box and ApplyPrice then replace, add or overwrite rows. Columns 0 to 7 hold fixed product fields
' and every column from index 8 on is a shop column, and ApplyGridSettings, FillModel, ApplyPrice
' and the row builders all find columns by these positions. Save runs IsValidate, which calls
' FillModel to turn the grid into model objects, then passes that list to ShopbasedPriceDAL.Add.
' DTProducts is shared by the grid-building methods and has to be the table the grid is bound to
' whenever rows are added in code.
Imports Utility
Imports DAL
Imports Janus.Windows.GridEX
Public Class frmDefShopPrices
    Implements IGeneral
    ''' <summary>
    ''' Names of the controls this user may use on the form, loaded on Load by
    ''' GetFormSecurityControls; a missing key disables the matching button in ApplySecurity.
    ''' </summary>
    Dim mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Price records built by FillModel during IsValidate and sent to the DAL by Save;
    ''' btnSave_Click sets it to Nothing after every click, so each save rebuilds it.
    ''' </summary>
    Dim mobjModel As List(Of Model.ShopBasedProductPrice)
    Dim intPkId As Integer
    ''' <summary>
    ''' Product table with one extra Double column per selected shop, rebuilt by PoulateGrid and
    ''' extended by txtProductCode_GetProduct.
    ''' </summary>
    Dim DTProducts As DataTable
    ''' <summary>
    ''' These values are compared with cboActions.SelectedIndex, not with the action IDs, so they
    ''' only line up if the filtered action rows come in this order.
    ''' </summary>
    Public Enum EnumCboActions
        SelectVal = 0
        Per_Of_RetailPrice = 1
        Flate_Increament = 2
        Flate_Decreament = 3
    End Enum

#Region "Enums"

    ''' <summary>
    ''' Lists the grid's fixed columns in position order; the code elsewhere indexes by the same
    ''' positions (2 item ID, 3 code, 4 name, 5 retail price, 7 last update), with shop columns
    ''' starting at 8.
    ''' </summary>
    Private Enum EnumGridShopbasedPrice
        ShopBasedPriceID = 0
        ShopID
        ProductID
        ProductCode
        ProductName
        RetailPrice
        Price
        Lastupdate
    End Enum

#End Region

#Region "Interface Functions"
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub
    ''' <summary>
    ''' Binds the action combo to the cached Actions table from the global hash table. Errors are
    ''' shown to the user instead of being rethrown.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

        Try
            ' Rows whose Action ID is 2 are filtered out, which leaves the positions that
            ' ApplyPrice reads through SelectedIndex.
            Dim dvActions As DataView = Utility.GetFilterDataFromDataTable(CType(gObjMyAppHashTable(Utility.EnumHashTableKeyConstants.Actions.ToString), DataTable), "[Action ID]<>2", "")
            cboActions.ValueMember = "Action ID"
            cboActions.DisplayMember = "Action Name"
            cboActions.DataSource = dvActions
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' New disables all four navigation buttons and Edit enables them; any other mode leaves them
    ''' as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.New Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Returns the form to its starting state: no action chosen, empty value and price boxes, no
    ''' grid data and the product panel hidden. Clearing the grid's DataSource makes the product
    ''' code box, the product panel and Generate Price refuse to work until Generate is run again.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            intPkId = 0
            ' Index 0 is SelectVal, so btnGeneratePrice_Click asks for an action until the user
            ' picks one.
            cboActions.SelectedIndex = 0
            txtValue.Text = String.Empty
            txtPrice.Text = String.Empty
            lstShopInfo.ConfigureControl()
            lstShopInfo.Refresh()
            grdAllRecords.DataSource = Nothing
            grpProductSelection.Visible = False
            ' Button state is always reset as for a new entry, whatever mode the form was in.
            ApplySecurity(EnumDataMode.New)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Sets the button state for data entry: Update, Delete and Cancel are off and New is on, while
    ''' Save, Export and Print depend on the permission list in mobjControlList. Mode is not read.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnCancel.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnNew.Enabled = True
            ' A missing btnSave entry in the permission list disables saving, both from the button
            ' and from Ctrl+S in the KeyDown handler.
            If mobjControlList("btnSave") Is Nothing Then
                btnSave.Enabled = False
            Else
                btnSave.Enabled = True
            End If

            'Enable the grid
            grdAllRecords.Enabled = True

            ' Export and Print are only ever disabled here, never enabled, so they keep whatever
            ' state they had when permitted.
            If mobjControlList("btnExport") Is Nothing Then
                Me.UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' In New mode an empty grid fails validation with a message. Every call that passes builds the
    ''' save model as a side effect.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If Mode = Utility.EnumDataMode.New Then
                If grdAllRecords.RecordCount <= 0 Then
                    ShowInformationMessage(GetMessageString("gMsgArticlePriceValidation"))
                    txtProductCode.Focus()
                    Return False
                End If
            End If

            ' Save depends on this call: mobjModel holds the grid's current values only after
            ' IsValidate returns True.
            FillModel()
            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Flattens the grid into one ShopBasedProductPrice per product row and per shop column. For
    ''' example, 3 products priced in 2 shops give 6 records. The shop comes from the column caption
    ''' and the item from column 2.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Dim intcounter As Integer

        Try
            ShowProgressBar(GetMessageString("gMsgReadyForSaveInfo"), Me)
            Application.DoEvents()

            'Create new collection
            mobjModel = New List(Of Model.ShopBasedProductPrice)

            Dim dtGrid As DataTable
            dtGrid = CType(grdAllRecords.DataSource, DataTable)
            ' AcceptChanges commits pending row edits to the table before it is read; FillModel
            ' does not use row states.
            dtGrid.AcceptChanges()
            Application.DoEvents()

            For Each drGrid As DataRow In dtGrid.Rows
                Application.DoEvents()
                ' Shop price columns start at position 8 of the grid's root table, after the eight
                ' fixed product columns.
                For intcounter = 8 To grdAllRecords.RootTable.Columns.Count - 1
                    Dim objShopbasedPrice As New Model.ShopBasedProductPrice
                    Application.DoEvents()

                    With objShopbasedPrice
                        ' GetShopID looks up the caption among the selected shop items and returns
                        ' 0 when no selected shop matches.
                        .ShopID = GetShopID(grdAllRecords.RootTable.Columns(intcounter).Caption.ToString)
                        .SKUItemID = CInt(drGrid(2))
                        ' A blank cell saves as 0: a DBNull price gives "" from ToString and so 0,
                        ' while "45" gives 45.0.
                        .Price = CDbl(IIf(drGrid(intcounter).ToString = String.Empty, 0, drGrid(intcounter).ToString))
                        .LastUpdate = Date.Now()


                        'Prepare Log Message
                        .ActivityLog.ShopID = -1
                        .ActivityLog.ScreenTitle = TabPgShopPrices.Text
                        .ActivityLog.LogGroup = "Configuration -> Misc"
                        .ActivityLog.UserID = gObjUserInfo.UserID

                    End With
                    Application.DoEvents()
                    mobjModel.Add(objShopbasedPrice)

                Next
            Next
        Catch ex As Exception
            Throw ex

        Finally
            EndProgressBar(Me)
        End Try
    End Sub

    ''' <summary>
    ''' Runs in order: validation (which builds mobjModel), optional confirmation, DAL insert, then
    ''' a form reset. Duplicate name or code messages from the DAL are shown; other exceptions go up
    ''' to the caller.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

        Try
            If IsValidate(Utility.EnumDataMode.New) Then

                ' Without the confirmation setting the answer counts as Yes and the save goes
                ' ahead with no prompt.
                Dim dr = Windows.Forms.DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    dr = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                If dr = Windows.Forms.DialogResult.Yes Then
                    Dim objDAL As New DAL.ShopbasedPriceDAL
                    ShowProgressBar(GetMessageString("gMsgSavingRecInfo"), Me)
                    Application.DoEvents()
                    Application.DoEvents()
                    Application.DoEvents()

                    ' The form is reset only when Add returns True; on False the grid keeps its
                    ' data and no message comes from this method.
                    If objDAL.Add(mobjModel) Then
                        Application.DoEvents()
                        ReSetControls()
                        Application.DoEvents()
                    End If
                End If
            End If
        Catch ex As Exception

            'duplicate code/name
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
            Else
                Throw ex
            End If

        Finally
            ' This also runs when validation fails or the user answers No, so EndProgressBar may
            ' be called without a progress bar having been shown here.
            EndProgressBar(Me)
        End Try
    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

#End Region

#Region "Inits"
    ''' <summary>
    ''' Rebuilds the grid for the shops chosen in lstShopInfo. It loads the products, adds a price
    ''' column per shop code, binds the grid, then adds one row per item that already has prices in
    ''' those shops, with each shop column filled from the stored price. With no shop selected it
    ''' shows a message and stops before the progress bar appears.
    ''' </summary>
    Private Sub PoulateGrid()
        Dim strWhereClause As String = String.Empty
        Dim WhereShops As String = String.Empty
        Try
            If lstShopInfo.SelectedIDs.Trim = String.Empty Then
                ShowErrorMessage(GetMessageString("gMsgShopSelection_ShopPrice"))
                lstShopInfo.Focus()
                Exit Sub
            End If
            ShowProgressBar(GetMessageString("gMsgLoadingDataInfo"), Me)
            DTProducts = New DataTable
            Application.DoEvents()
            ''Make the newcolumn header : Shops
            DTProducts = New ShopbasedPriceDAL().GetProducts("")
            Application.DoEvents()
            Dim intCounter As Integer
            Dim dtcDummyID As DataColumn
            Dim dtcDummyDouble As DataColumn
            Dim dtc As DataColumn
            Dim dtValidShop As DataTable

            ' ListOFSelectedShop throws when two selected shops share a shop code, which ends the
            ' method before the grid changes.
            dtValidShop = ListOFSelectedShop()
            For intCounter = 0 To dtValidShop.Rows.Count - 1
                Application.DoEvents()
                'Prepare the columns
                dtcDummyID = New DataColumn
                dtcDummyID.DataType = GetType(Integer)

                dtcDummyDouble = New DataColumn
                dtcDummyDouble.DataType = GetType(Double)

                dtc = New DataColumn
                dtc.DataType = GetType(Double)

                'Add The column in Table
                If Not DTProducts.Columns.Contains(dtValidShop.Rows(intCounter)("ShopCode").ToString) Then
                    dtcDummyDouble.ColumnName = dtValidShop.Rows(intCounter)("ShopCode").ToString
                    DTProducts.Columns.Add(dtcDummyDouble) 'add columns for later reference
                End If
            Next
            'Set the datasource on grid
            grdAllRecords.DataSource = DTProducts
            ' The grid is bound once here so its root table has the shop columns; the price-copy
            ' loop below uses that structure to find the shop columns by caption.
            grdAllRecords.RetrieveStructure()
            Application.DoEvents()
            ApplyGridSettings()
            'make the where clause for existing prices

            Dim objItem As DataRowView
            ' Builds a comma-separated list of the selected shop IDs; for example, shops 3 and 7
            ' give "3,7".
            For Each objItem In Me.lstShopInfo.ListItem.SelectedItems
                Application.DoEvents()
                If WhereShops.Trim.Length = 0 Then
                    WhereShops &= objItem("Shop ID").ToString
                Else
                    WhereShops &= "," & objItem("Shop ID").ToString
                End If
            Next

            If WhereShops.Trim.Length > 0 Then
                strWhereClause = "  Where dbo.tblDefProductPriceShopBased.Shop_id in (" & WhereShops & ") "
            End If

            Dim dtPrices As New DataTable
            Application.DoEvents()
            dtPrices = New ShopbasedPriceDAL().LoadExistingArticlesPrices(strWhereClause)
            'Check all the existing prices are now set to the grid
            If dtPrices.Rows.Count > 0 Then
                Dim dr As DataRow
                Dim intPrevID As Integer = 0
                Dim Prevkey As Integer = 0
                For Each dr In dtPrices.Rows
                    'set existing value
                    Application.DoEvents()
                    ' Only a change of item ID from one row to the next starts a new grid row, so
                    ' several price rows for one item collapse into one grid row when they come in
                    ' item order. For example, items 17, 17, 23 give rows for 17 and 23; a 17
                    ' after 23 would add a second row for 17.
                    If CDbl(dr(2).ToString) <> intPrevID Then
                        Dim rw As DataRow

                        rw = DTProducts.NewRow

                        ' Copies item ID, name, code, last update and retail price by position, so
                        ' dtPrices must use the same column order as DTProducts.
                        rw(2) = dr(2)
                        rw(4) = dr(4)
                        rw(3) = dr(3)
                        rw(7) = dr(7)
                        rw(5) = dr(5)
                        Dim dtShops As DataTable
                        dtShops = New DataTable
                        strWhereClause = " WHERE     (dbo.tblDefProductPriceShopBased.Item_id = " & dr(2) & "  )"
                        ' Fetches every shop price stored for this one item, so the query runs
                        ' once per distinct item.
                        dtShops = New ShopbasedPriceDAL().LoadShopsbasedPrices(strWhereClause)

                        Dim dc As GridEXColumn


                        ' Uses the grid column's Index as the DataTable column index, which holds
                        ' because the grid structure was just retrieved from DTProducts. Only
                        ' columns whose caption equals a stored shop code receive a price.
                        For Each dc In grdAllRecords.RootTable.Columns
                            For Each drShop As DataRow In dtShops.Rows
                                If drShop("Shop Code").ToString = dc.Caption.ToString Then rw(dc.Index) = drShop("Price")
                            Next
                        Next
                        intPrevID = CInt(dr(2).ToString)
                        Prevkey = CInt(dr(1).ToString)
                        DTProducts.Rows.Add(rw)
                    End If
                Next
            End If
            ' Rebinding and reapplying settings shows the added rows with the same column layout
            ' and formats.
            grdAllRecords.DataSource = DTProducts
            grdAllRecords.RetrieveStructure()
            Application.DoEvents()
            ApplyGridSettings()
            Exit Sub

        Catch ex As Exception
            Throw ex
        Finally
            EndProgressBar(Me)
        End Try

    End Sub


    ''' <summary>
    ''' Fills the grid from the filter in ctrlProductSelection. It adds one row per matching
    ''' product, with every shop column set to the default price box, then adds rows for matching
    ''' items that already have stored prices in the selected shops. Errors are shown here and not
    ''' passed to the caller.
    ''' </summary>
    Private Sub AppendProductListToGrid(Optional ByVal WhereClause As String = "")
        Dim strWhereClause As String = String.Empty
        Dim WhereShops As String = String.Empty
        Dim strNotInClause As String = String.Empty
        Try
            Dim objDAL As New ShopbasedPriceDAL
            ShowProgressBar(GetMessageString("gMsgLoadingPrdInfo"), Me)
            Application.DoEvents()
            strWhereClause = ctrlProductSelection.WhereString
            strNotInClause = ""
            'create not in clause
            Dim rwSty As GridEXRow
            ' Collects the item IDs already in the grid so the product query leaves them out; when
            ' btnProductExecute has just cleared the rows this list stays empty.
            For Each rwSty In grdAllRecords.GetRows
                Application.DoEvents()
                strNotInClause &= IIf(strNotInClause.Length > 0, "," & rwSty.Cells(2).Value.ToString, rwSty.Cells(2).Value.ToString)
            Next
            If strNotInClause.Length > 0 Then
                strWhereClause &= " AND dbo.tblProductItem.Product_Item_ID NOT IN (" & strNotInClause & ")"
            End If

            '***** purpose is to add articles
            '***** which are now defined in SKU Screen so just putting them in this screen
            Dim dtGrid As DataTable
            Dim dr As DataRow
            dtGrid = New DataTable
            ' dtGrid is the table already bound to the grid, so the rows added below go into the
            ' bound table.
            dtGrid = CType(grdAllRecords.DataSource, DataTable)
            dtGrid.AcceptChanges()
            Application.DoEvents()
            Dim dtSelectedProduct As DataTable
            dtSelectedProduct = New DAL.ShopbasedPriceDAL().LoadSelectedProducts(strWhereClause)

            Dim intCounter As Integer
            For intCounter = 0 To dtSelectedProduct.Rows.Count - 1
                Application.DoEvents()
                dr = dtGrid.NewRow
                dr("Item ID") = dtSelectedProduct.Rows(intCounter)("Item Id").ToString()
                dr("Product Code") = dtSelectedProduct.Rows(intCounter)("Product Code").ToString()
                dr("Product Name") = dtSelectedProduct.Rows(intCounter)("Product Name").ToString()

                ' Products with a non-zero stored price keep its Last Update date; the rest show
                ' the current time.
                If Val(dtSelectedProduct.Rows(intCounter)("Price").ToString) <> 0 Then
                    dr("Last Update") = dtSelectedProduct.Rows(intCounter)("Last Update")
                Else
                    dr("Last Update") = Date.Now()
                End If

                objDAL = New ShopbasedPriceDAL

                ' The retail price is read separately for each product, giving one DAL call per
                ' added row.
                dr("RPrice") = objDAL.GetProductRetailPrice(dtSelectedProduct.Rows(intCounter)("Item Id").ToString())

                For intColumnCount As Integer = 8 To dr.Table.Columns.Count - 1
                    ' Every shop column gets the default price box value, or 0 when the box is
                    ' empty; for example, "12.5" sets each shop's price to 12.5.
                    dr(intColumnCount) = IIf(txtPrice.Text.Trim.Length <= 0, 0, txtPrice.Text)
                Next
                dtGrid.Rows.Add(dr)
            Next
            dtGrid.AcceptChanges()
            grdAllRecords.DataSource = dtGrid
            grdAllRecords.Refetch()
            Application.DoEvents()
            ApplyGridSettings()
            Application.DoEvents()

            'loading newly added articles/prices for selected shops 
            Dim objItem As DataRowView
            For Each objItem In Me.lstShopInfo.ListItem.SelectedItems
                Application.DoEvents()
                If WhereShops.Trim.Length = 0 Then
                    WhereShops &= objItem("Shop ID").ToString
                Else
                    WhereShops &= "," & objItem("Shop ID").ToString
                End If
            Next

            If WhereShops.Trim.Length > 0 Then
                ' The price query keeps the shop filter and the product filter but drops the exact
                ' text "AND tblDefProductPrice.end_date Is Null"; String.Replace is
                ' case-sensitive, so any other spelling of that text stays in the filter.
                WhereShops = "  Where dbo.tblDefProductPriceShopBased.Shop_id in (" & WhereShops & ") And " & strWhereClause.Replace(("AND tblDefProductPrice.end_date Is Null"), "")
            End If

            Dim dtPrices As New DataTable
            dtPrices = New ShopbasedPriceDAL().LoadExistingArticlesPrices(WhereShops)
            If dtPrices.Rows.Count > 0 Then

                Dim intPrevID As Integer = 0
                Dim Prevkey As Integer = 0
                For Each dr In dtPrices.Rows
                    'set existing value
                    Application.DoEvents()

                    ' Same grouping as in PoulateGrid: a new row starts only when the item ID
                    ' differs from the one before, with positional copying of the fixed columns.
                    If CDbl(dr(2).ToString) <> intPrevID Then

                        Dim rw As DataRow

                        rw = dtGrid.NewRow

                        rw(2) = dr(2)
                        rw(4) = dr(4)
                        rw(3) = dr(3)
                        rw(7) = dr(7)
                        rw(5) = dr(5)


                        Dim dtShops As DataTable
                        dtShops = New DataTable
                        WhereShops = " WHERE     (dbo.tblDefProductPriceShopBased.Item_id = " & dr(2) & "  )"
                        dtShops = New ShopbasedPriceDAL().LoadShopsbasedPrices(WhereShops)

                        Dim dc As GridEXColumn


                        For Each dc In grdAllRecords.RootTable.Columns
                            For Each drShop As DataRow In dtShops.Rows
                                If drShop("Shop Code").ToString = dc.Caption.ToString Then rw(dc.Index) = drShop("Price")
                            Next
                        Next

                        intPrevID = CInt(dr(2).ToString)
                        Prevkey = CInt(dr(1).ToString)
                        dtGrid.Rows.Add(rw)
                    End If
                Next
            End If
            ' Refetch makes the grid show the rows added to its bound table without rebinding it.
            dtGrid.AcceptChanges()
            grdAllRecords.Refetch()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            EndProgressBar(Me)
        End Try
    End Sub

    ''' <summary>
    ''' Maps a shop-code caption back to a Shop ID by scanning the selected shop items. When no item
    ''' matches, the function ends without a Return and so yields 0.
    ''' </summary>
    Private Function GetShopID(ByVal ShopCode As String) As Integer
        Try
            For Each objItem As DataRowView In Me.lstShopInfo.ListItem.SelectedItems
                ' Column 0 of a shop item is the value ListOFSelectedShop stores as ShopCode, so
                ' captions made from that code find their shop here.
                If objItem(0).ToString = ShopCode Then
                    Return CType(objItem.Item("Shop ID"), Integer)
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Copies the selected shop items into a new three-column table (ShopID, ShopCode, ShopName)
    ''' that PoulateGrid uses to name the price columns.
    ''' </summary>
    Private Function ListOFSelectedShop() As DataTable
        Try
            Dim dr As DataRow
            Dim dtSelectedShops As New DataTable
            Dim dcShopID As DataColumn
            Dim dcShopCode As DataColumn
            Dim dcShopName As DataColumn
            Dim dcUniqueConstraint As UniqueConstraint

            If dtSelectedShops.Columns.Count <= 0 Then
                dcShopID = New DataColumn("ShopID", GetType(Integer))
                dtSelectedShops.Columns.Add(dcShopID)
                dcShopCode = New DataColumn("ShopCode", GetType(String))
                dtSelectedShops.Columns.Add(dcShopCode)
                dcShopName = New DataColumn("ShopName", GetType(String))
                dtSelectedShops.Columns.Add(dcShopName)
            End If

            ' The unique primary-key constraint on ShopCode makes Rows.Add throw a
            ' ConstraintException when two selected shops share a code, so no two price columns
            ' can get the same name.
            dcUniqueConstraint = New UniqueConstraint("ShopCode", dtSelectedShops.Columns("ShopCode"), True)

            dtSelectedShops.Constraints.Add(dcUniqueConstraint)

            For Each objItem As DataRowView In Me.lstShopInfo.ListItem.SelectedItems
                dr = dtSelectedShops.NewRow
                With objItem
                    dr("ShopID") = .Item("Shop ID")
                    dr("ShopName") = .Item("Shop")
                    dr("ShopCode") = .Item(0)
                End With
                dtSelectedShops.Rows.Add(dr)
            Next

            Return dtSelectedShops
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Binds the shop list to a copy of the cached Shop table, so removing rows does not change the
    ''' shared cache.
    ''' </summary>
    Private Sub PopulateShopList()
        Try
            Dim dtShops As DataTable = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Shop.ToString), DataTable).Copy

            lstShopInfo.ListItem.DataSource = Nothing

            lstShopInfo.ListItem.DisplayMember = "Shop"
            lstShopInfo.ListItem.ValueMember = "Shop ID"
            Dim dtDistinct As DataTable = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Shop.ToString), DataTable).Copy
            ' Drops the leading placeholder row used by combos, so it cannot be selected as a
            ' shop; an empty Shop table makes Rows(0) throw, and the Load handler shows that
            ' error.
            If dtDistinct.Rows(0)("Shop") = gstrComboZeroIndexString Then

                dtDistinct.Rows.RemoveAt(0)
            End If
            lstShopInfo.ListItem.DataSource = dtDistinct
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the grid by column position: fixed columns 3, 4 and 7 are read-only, IDs and column
    ''' 6 are hidden, and shop columns from 8 on are narrow, right-aligned and formatted with
    ''' gintAmountRound decimals. It has to run again after every rebind or Refetch that rebuilds
    ''' the columns.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try

            grdAllRecords.AllowEdit = InheritableBoolean.True

            ' Retail price (5) and the shop columns stay editable; ApplyPrice reads column 5 as it
            ' stands.
            grdAllRecords.RootTable.Columns(3).EditType = EditType.NoEdit
            grdAllRecords.RootTable.Columns(4).EditType = EditType.NoEdit
            grdAllRecords.RootTable.Columns(7).EditType = EditType.NoEdit
            ' The number of decimals follows gintAmountRound: 2 gives "###,###,##0.00" and 0 gives
            ' "###,###,##0".
            grdAllRecords.RootTable.Columns(5).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0" & "." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(5).TextAlignment = TextAlignment.Far

            grdAllRecords.RootTable.Columns(2).Visible = False
            grdAllRecords.RootTable.Columns(0).Visible = False
            grdAllRecords.RootTable.Columns(1).Visible = False
            grdAllRecords.RootTable.Columns(6).Visible = False

            grdAllRecords.RootTable.Columns(3).Width = 110
            grdAllRecords.RootTable.Columns(4).Width = 200
            grdAllRecords.RootTable.Columns(7).Width = 80
            grdAllRecords.RootTable.Columns(5).Width = 80

            Dim dc As GridEXColumn
            For Each dc In grdAllRecords.RootTable.Columns
                ' Only the shop columns have index 8 or more, so these settings never touch the
                ' fixed product columns.
                If dc.Index >= 8 Then
                    grdAllRecords.RootTable.Columns(dc.Index).Width = 45
                    ' MaxLength 8 limits how many characters can be typed into a shop price cell.
                    grdAllRecords.RootTable.Columns(dc.Index).MaxLength = 8
                    grdAllRecords.RootTable.Columns(dc.Index).TextAlignment = TextAlignment.Far
                    grdAllRecords.RootTable.Columns(dc.Index).HeaderAlignment = TextAlignment.Far
                    grdAllRecords.RootTable.Columns(dc.Index).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0" & "." & New String("0"c, gintAmountRound))
                End If
            Next
            ' Clearing sort keys keeps the grid in table order.
            grdAllRecords.RootTable.SortKeys.Clear()


            ' A count on the product code column shows the number of product rows in the totals.
            grdAllRecords.RootTable.Columns(3).AggregateFunction = AggregateFunction.Count

            ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Overwrites every shop price in every row from that row's retail price (column 5) and the
    ''' number in txtValue, using the action chosen in cboActions, rounded to gintAmountRound
    ''' decimals. Prices typed into shop cells are replaced.
    ''' </summary>
    Private Sub ApplyPrice()
        Dim intCounter As Integer

        Try

            ShowProgressBar(GetMessageString("gMsgReadyForSaveInfo"), Me)

            Application.DoEvents()

            ' The case is chosen by the combo's position, so the filtered action list must follow
            ' EnumCboActions order.
            Select Case cboActions.SelectedIndex
                Case EnumCboActions.Per_Of_RetailPrice
                    Dim dtGrid As DataTable
                    dtGrid = CType(grdAllRecords.DataSource, DataTable)
                    dtGrid.AcceptChanges()
                    Application.DoEvents()
                    For Each drGrid As DataRow In dtGrid.Rows
                        Application.DoEvents()
                        For intCounter = 8 To grdAllRecords.RootTable.Columns.Count - 1
                            ' Percentage of retail: retail 250 with value 80 gives 250 * 80 / 100
                            ' = 200 in each shop column. A blank retail price makes CDbl throw,
                            ' and btnGeneratePrice_Click shows the error.
                            drGrid(intCounter) = Math.Round(CDbl(drGrid(5).ToString) * CDbl(txtValue.Text) / 100, gintAmountRound)
                        Next
                    Next
                    dtGrid.AcceptChanges()
                    grdAllRecords.DataSource = dtGrid
                    grdAllRecords.Refetch()
                    ApplyGridSettings()
                Case EnumCboActions.Flate_Increament
                    Dim dtGrid As DataTable
                    dtGrid = CType(grdAllRecords.DataSource, DataTable)
                    dtGrid.AcceptChanges()
                    Application.DoEvents()
                    For Each drGrid As DataRow In dtGrid.Rows
                        Application.DoEvents()
                        For intCounter = 8 To grdAllRecords.RootTable.Columns.Count - 1
                            ' Flat increase on retail, not on the current shop price: retail 250
                            ' with value 15 gives 265.
                            drGrid(intCounter) = Math.Round(CDbl(drGrid(5).ToString) + CDbl(txtValue.Text), gintAmountRound)
                        Next
                    Next
                    dtGrid.AcceptChanges()
                    grdAllRecords.DataSource = dtGrid
                    grdAllRecords.Refetch()
                    ApplyGridSettings()
                Case EnumCboActions.Flate_Decreament
                    Dim dtGrid As DataTable
                    dtGrid = CType(grdAllRecords.DataSource, DataTable)
                    dtGrid.AcceptChanges()
                    Application.DoEvents()
                    For Each drGrid As DataRow In dtGrid.Rows
                        Application.DoEvents()
                        For intCounter = 8 To grdAllRecords.RootTable.Columns.Count - 1
                            ' Flat decrease on retail: retail 250 with value 15 gives 235; the
                            ' result can go below zero because nothing bounds it.
                            drGrid(intCounter) = Math.Round((CDbl(drGrid(5).ToString) - CDbl(txtValue.Text)), gintAmountRound)
                        Next
                    Next
                    dtGrid.AcceptChanges()
                    grdAllRecords.DataSource = dtGrid
                    grdAllRecords.Refetch()
                    ApplyGridSettings()
                ' Only reached with index 0 or an unknown position; btnGeneratePrice_Click already
                ' blocks index 0 before calling.
                Case Else
                    ShowInformationMessage(GetMessageString("gMsgActionRequired"))
                    cboActions.Focus()
            End Select

            ApplyGridSettings("AllRecords")
        Catch ex As Exception
            Throw ex

        Finally
            EndProgressBar(Me)
        End Try
    End Sub


#End Region



#Region "Form Events"

    ''' <summary>
    ''' Startup order: permissions first, because ReSetControls calls ApplySecurity, which reads
    ''' mobjControlList; then the shop list, product filter and action combo, then the reset that
    ''' runs ApplySecurity.
    ''' </summary>
    Private Sub frmDefShopBasedArticlesPrice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)

            PopulateShopList()
            ctrlProductSelection.ConfigureControl()
            FillCombos()
            ReSetControls()
            Me.grpProductSelection.BackColor = Color.Gray
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmDefShopBasedArticlesPrice_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated

        ' Removing before adding keeps a single subscription, even though Activated fires each
        ' time the form regains focus.
        RemoveHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged

    End Sub

    ''' <summary>
    ''' One handler for all action buttons, routed by button name; Update, Delete and Cancel do
    ''' nothing here.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, _
    btnNew.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Dim objButton As Button
        Try
            objButton = CType(sender, Button)
            If objButton.Name = btnNew.Name Then
                ReSetControls()
            ElseIf objButton.Name = btnSave.Name Then
                Save()
            ElseIf objButton.Name = btnUpdate.Name Then
            ElseIf objButton.Name = btnDelete.Name Then
            ElseIf objButton.Name = btnCancel.Name Then
            ElseIf objButton.Name = btnExit.Name Then
                Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Clearing the model after every click means a later save always gets a list freshly
            ' built by IsValidate.
            mobjModel = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Moves the grid's current row; Next only checks that a row is current and does not check the
    ''' upper end. Any exception raised here is caught and dropped without a message.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnNext.Click, btnLast.Click, btnPrevious.Click
        Dim objButton As Button
        Try
            objButton = CType(sender, Button)
            If objButton.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf objButton.Name = btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            ElseIf objButton.Name = btnNext.Name Then
                If grdAllRecords.Row >= 0 Then
                    grdAllRecords.Row = grdAllRecords.Row + 1
                End If
            ElseIf objButton.Name = btnLast.Name Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts run the same actions as the buttons, and only while the matching button
    ''' is enabled, so permissions also apply to shortcuts.
    ''' </summary>
    Private Sub frmDefShopBasedArticlesPrice_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then Save()

            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then Update()

            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then Delete()

            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then ReSetControls()

            ElseIf e.Control And e.KeyCode = Keys.E Then
                ' Ctrl+E calls the selection handler, whose body is empty.
                If btnCancel.Enabled = True Then grdAllRecords_SelectionChanged(Nothing, Nothing)

            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Any text that IsNumeric rejects is wiped, so a lone "-" typed before the digits empties the
    ''' box.
    ''' </summary>
    Private Sub txtPrice_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPrice.TextChanged
        Try
            If IsNumeric(txtPrice.Text.Trim()) = False Then
                txtPrice.Text = ""
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub btnProductCancel_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProductCancel.Click
        Try
            grpProductSelection.Visible = False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Unbinds the grid and removes its columns; DTProducts keeps its data until the next Generate.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Try
            grdAllRecords.DataSource = Nothing
            grdAllRecords.ClearStructure()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the product chosen in the product code box as a new row, with the retail price loaded
    ''' and each shop column set to the default price box value, unless the item is already in the
    ''' grid. Generate has to have bound the grid first.
    ''' </summary>
    Private Sub txtProductCode_GetProduct(ByVal sender As uiCtrlProductCode) Handles txtProductCode.GetProduct
        Try
            If grdAllRecords.DataSource Is Nothing Then
                ShowInformationMessage(GetMessageString("gMsgShopSelection_B4Print"))
                Exit Sub
            End If
            If grdAllRecords.RecordCount > 0 Then


                Dim dtTemp As DataTable = CType(grdAllRecords.DataSource, DataTable)

                ' Find needs a primary key, so column 2 (item ID) is made the table's only
                ' constraint and primary key; any duplicate item IDs already in the table would
                ' make this Add throw.
                If dtTemp.Columns(2).Unique = False Then
                    Dim InstUniqueConstraint As UniqueConstraint = New UniqueConstraint("UK", dtTemp.Columns(2), True)
                    dtTemp.Constraints.Clear()
                    dtTemp.Constraints.Add(InstUniqueConstraint)
                End If
                Dim dr As DataRow 'Declare new data row
                ' Looks the item ID up through the primary key set just above.
                dr = dtTemp.Rows.Find(txtProductCode.ProductItemID) 'find respective object
                If dr IsNot Nothing Then
                    ShowInformationMessage(GetMessageString("gMsgSKUAreadyExist"))
                    Exit Sub
                End If

            End If
            Dim intCounter As Integer
            Dim drow As DataRow

            ' The row goes into DTProducts, which has to be the table currently bound to the grid
            ' for the duplicate check above to cover it.
            drow = DTProducts.NewRow

            drow("Item ID") = txtProductCode.ProductItemID
            drow("Product Code") = txtProductCode.ProductCode
            drow("Product Name") = txtProductCode.ProductName
            drow("Last update") = Date.Now()
            Dim objdal As New ShopbasedPriceDAL
            drow("RPrice") = objdal.GetProductRetailPrice(CStr(txtProductCode.ProductItemID))
            ' Same default as in AppendProductListToGrid: the price box value, or 0 when it is
            ' empty.
            For intCounter = 8 To drow.Table.Columns.Count - 1
                drow(intCounter) = IIf(txtPrice.Text.Trim.Length <= 0, 0, txtPrice.Text)
            Next
            DTProducts.Rows.Add(drow)
            grdAllRecords.DataSource = DTProducts
            grdAllRecords.Refetch()
            ApplyGridSettings()
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' The product panel opens only after Generate has bound a table, because
    ''' btnProductExecute_Click clears and refills that table.
    ''' </summary>
    Private Sub btnLoadSelectedProduct_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLoadSelectedProduct.Click
        Try
            If grdAllRecords.DataSource Is Nothing Then
                ShowInformationMessage(GetMessageString("gMsgShopSelection_B4Print"))
                Exit Sub
            End If
            grpProductSelection.Visible = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnProductCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            grpProductSelection.Visible = False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the grid rows with the products that match the panel's filter. Nothing happens when
    ''' all five filter lists are empty.
    ''' </summary>
    Private Sub btnProductExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProductExecute.Click
        Try
            grpProductSelection.Visible = False
            If (ctrlProductSelection.lstCategory.SelectedItems.Trim = String.Empty Or ctrlProductSelection.lstCategory.SelectedItems.Trim = "") AndAlso _
                (ctrlProductSelection.lstLineItems.SelectedItems.Trim = String.Empty Or ctrlProductSelection.lstLineItems.SelectedItems.Trim = "") AndAlso _
                (ctrlProductSelection.lstProductGroup.SelectedItems.Trim = String.Empty Or ctrlProductSelection.lstProductGroup.SelectedItems.Trim = "") AndAlso _
                (ctrlProductSelection.lstProductVar1.SelectedItems.Trim = String.Empty Or ctrlProductSelection.lstProductVar1.SelectedItems.Trim = "") AndAlso _
                (ctrlProductSelection.lstProductVar4.SelectedItems.Trim = String.Empty Or ctrlProductSelection.lstProductVar4.SelectedItems.Trim = "") Then
                Exit Sub
            End If
            Dim dt As DataTable
            'to empty the data table before appending new
            dt = CType(grdAllRecords.DataSource, DataTable)
            ' The shop columns are kept and only the rows are removed, so the selection replaces
            ' the current list instead of adding to it.
            dt.Rows.Clear()
            grdAllRecords.DataSource = dt
            AppendProductListToGrid()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerate.Click
        Try
            PoulateGrid()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Checks for a bound grid, a value and a chosen action before ApplyPrice changes every shop
    ''' price.
    ''' </summary>
    Private Sub btnGeneratePrice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGeneratePrice.Click
        Try
            If Me.grdAllRecords.DataSource Is Nothing Then
                ShowInformationMessage(GetMessageString("gMsgShopSelection_B4Print"))
                Exit Sub
            End If
            If txtValue.Text.Trim = "" Or txtValue.Text.Trim = String.Empty Then
                ShowInformationMessage(GetMessageString("gMsgValueRequired"))
                txtValue.Focus()
                Exit Sub
            End If
            ' SelectVal is position 0, the state ReSetControls leaves the combo in.
            If cboActions.SelectedIndex = EnumCboActions.SelectVal Then
                ShowInformationMessage(GetMessageString("gMsgActionRequired"))
                cboActions.Focus()
                Exit Sub
            End If
            ApplyPrice()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same numeric guard as the price box; a box emptied here is rejected by
    ''' btnGeneratePrice_Click.
    ''' </summary>
    Private Sub txtValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValue.TextChanged
        If IsNumeric(txtValue.Text.Trim()) = False Then
            txtValue.Text = ""
        End If
    End Sub
#End Region
End Class
