' Lets the user set per-customer-type prices for products in an editable grid and save them
' through CustomerbasedPriceDAL. Generate builds the grid table from the product list plus one
' Double price column per selected customer type, then fills rows from prices already stored for
' those types. After that, products can be added one at a time through the product code control,
' or in bulk through the product selection filters. ApplyPrice can overwrite every price column
' from the retail price and an entered value. Save turns every price cell into one
' CustomerBasedProductPrice and hands the whole list to the DAL. The fixed columns follow the
' EnumGridCustomerbasedPrices positions 0 to 7, so price columns start at index 8 and each is tied
' to a customer type through its caption.
#Region "   Imports"
Imports DAL
Imports Model
Imports System
Imports System.Data
Imports System.Windows.Forms
Imports Utility
Imports System.Collections.Specialized
#End Region

''' <summary>
''' State shared between the methods: DTProducts is the table bound to the grid after Generate,
''' mobjModel holds the list that FillModel builds for one Save, and mobjControlList holds the
''' security entries read when the form loads.
''' </summary>
Public Class frmDefCustomerPrices
    Implements IGeneral

#Region "   Enums"
    ''' <summary>
    ''' Meanings of the action list entries. ApplyPrice branches on cboActions.SelectedIndex using
    ''' the same numbers 1 to 3, and btnGeneratePrice_Click treats index 0 as no action chosen.
    ''' </summary>
    Public Enum EnumCboActions
        SelectVal = 0
        Per_Of_RetailPrice = 1
        Flate_Increament = 2
        Flate_Decreament = 3

    End Enum
#End Region

#Region "   Enums"
    ''' <summary>
    ''' Column positions of the fixed part of the grid table. Code indexes columns by these values
    ''' and also by literals: 2 is the product ID, 5 the retail price, 7 the last update, and 8
    ''' (Lastupdate + 1) the first price column. The table returned by GetProducts must therefore
    ''' have this column order.
    ''' </summary>
    Private Enum EnumGridCustomerbasedPrices
        CustomerBasedPriceID
        CustomerID
        ProductID
        ProductCode
        ProductName
        RetailPrice
        Price
        Lastupdate
    End Enum
#End Region

#Region "   Variables"
    ''' <summary>
    ''' Security entries for this form, keyed by control name. A missing key disables the matching
    ''' button in ApplySecurity.
    ''' </summary>
    Dim mobjControlList As NameValueCollection
    ''' <summary>
    ''' Built by FillModel during validation and consumed by Save. The button handler's Finally sets
    ''' it back to Nothing after every click.
    ''' </summary>
    Private mobjModel As List(Of CustomerBasedProductPrice)
    Dim intPkId As Integer
    ''' <summary>
    ''' Table built by PoulateGrid and bound to the grid. txtProductCode_GetProduct adds rows to it
    ''' directly, so it must be the grid's current source when that runs.
    ''' </summary>
    Dim DTProducts As DataTable
#End Region

#Region "   SetButtonImages"
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub
#End Region

#Region "   FillCombos"
    ''' <summary>
    ''' Binds the action list to a view of the cached actions table held in the global hash table,
    ''' leaving out the row whose Action ID is 2. Errors are shown rather than rethrown, so Load
    ''' goes on to ReSetControls.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim dview As DataView
            dview = GetFilterDataFromDataTable(DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants.DTActions.ToString), DataTable), "[Action ID]<>2", "")
            cboActions.ValueMember = "Action ID"
            cboActions.DisplayMember = "Action Name"
            cboActions.DataSource = dview

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "   GetAllRecords"
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "   SetConfigurationBaseSetting"
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub
#End Region

#Region "   SetNavigationButtons"
    ''' <summary>
    ''' Only NewRec and EditRec change the four navigation buttons; any other mode leaves them as
    ''' they were.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.NewRec Then
                btnFirst.Enabled = False : btnPrevious.Enabled = False
                btnNext.Enabled = False : btnLast.Enabled = False
            ElseIf mode = EnumDataMode.EditRec Then
                btnFirst.Enabled = True : btnPrevious.Enabled = True
                btnNext.Enabled = True : btnLast.Enabled = True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "   ReSetControls"
    ''' <summary>
    ''' Returns the form to its starting state: no grid data, empty value boxes, the first action
    ''' entry selected, and the product panel hidden. Load, the New button and a successful Save all
    ''' call it.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            intPkId = 0
            ' This needs the action list to be bound already, which is why Load calls FillCombos
            ' before ReSetControls.
            cboActions.SelectedIndex = 0
            txtValue.Text = String.Empty
            txtPrice.Text = String.Empty
            lstCustomers.ConfigureControl()
            lstCustomers.Refresh()
            ' With the grid unbound, adding a product code, loading selected products and
            ' generating prices each refuse to run until Generate is pressed again.
            grdAllRecords.DataSource = Nothing
            grpProductSelection.Visible = False
            ApplySecurity(EnumDataMode.NewRec, String.Empty)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "   ApplySecurity"
    ''' <summary>
    ''' Puts the buttons in the state for entering new prices: Cancel, Update and Delete off, New
    ''' on, and Save on only when the security list has an entry for it.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnCancel.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnNew.Enabled = True

            If mobjControlList("btnSave") Is Nothing Then
                btnSave.Enabled = False
            Else
                btnSave.Enabled = True
            End If
            grdAllRecords.Enabled = True
            ' Export and Print are only ever switched off here, never on. When the security list
            ' contains them, they keep whatever state they already had.
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "   IsValidate"
    ''' <summary>
    ''' In NewRec mode an empty grid stops the save with a message. When validation passes, this
    ''' method also builds mobjModel through FillModel, so Save depends on this call coming first.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = Utility.EnumDataMode.View, Optional ByVal condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If Mode = EnumDataMode.NewRec Then
                If grdAllRecords.RecordCount <= 0 Then
                    ShowInformationMessage("At least one Article's Price must be defined")
                    txtProductCode.Focus()
                    Return False
                End If
            End If
            FillModel()
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "   FillModel"
    ''' <summary>
    ''' Creates one CustomerBasedProductPrice for every grid row and every price column. For
    ''' example, 3 product rows and 2 selected customer types (columns 8 and 9) give 6 models. Each
    ''' model gets the product ID, the customer type found by the column caption, the price, the
    ''' current time and activity log details.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            Dim intCount As Integer
            Dim dtgrid As DataTable
            Dim objModel As CustomerBasedProductPrice
            Dim dRow As DataRow
            ShowProgressBar("Ready for Save,Please Wait.......", Me)
            mobjModel = New List(Of CustomerBasedProductPrice)
            dtgrid = grdAllRecords.DataSource
            ' Ends any pending row edits, so the loop reads the values currently shown in the
            ' cells.
            dtgrid.AcceptChanges()
            Application.DoEvents()
            For Each dRow In dtgrid.Rows
                Application.DoEvents()
                ' The loop walks grid columns from 8 but reads table cells by the same index. This
                ' relies on the grid columns keeping the table's column order.
                For intCount = 8 To grdAllRecords.RootTable.Columns.Count - 1
                    objModel = New CustomerBasedProductPrice
                    With objModel
                        ' If no selected customer type matches the caption, GetCustomerID returns
                        ' 0.
                        .CustomerID = GetCustomerID(grdAllRecords.RootTable.Columns(intCount).Caption.ToString())
                        .SKUItemID = dRow(EnumGridCustomerbasedPrices.ProductID)
                        ' An empty cell, including DBNull whose ToString is empty, is saved as 0.
                        ' Any other text is converted to Double, which throws if it is not a
                        ' number.
                        .Price = CType(IIf(dRow(intCount).ToString() = String.Empty, 0, dRow(intCount).ToString()), Double)
                        .LastUpdate = Date.Now
                        .ActivityLog.ShopID = -1
                        .ActivityLog.ScreenTitle = TabPgShopPrices.Text
                        .ActivityLog.LogGroup = "Configuration -> Misc"
                        .ActivityLog.UserID = gObjUserInfo.UserID
                    End With
                    mobjModel.Add(objModel)
                Next
            Next
        Catch ex As Exception
            Throw ex
        Finally
            ' The progress bar is closed whether or not building the list fails.
            EndProgressBar(Me)
        End Try
    End Sub

#End Region

#Region "   Save"
    ''' <summary>
    ''' Validates and builds the model list, and asks for confirmation when the global setting
    ''' requires it. It then sends the whole list to the DAL in one Add call. Duplicate name or code
    ''' errors are shown to the user; any other error goes back to the caller.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If Not IsValidate(EnumDataMode.NewRec, "") Then Exit Function
            Dim Ret As DialogResult

            If gblnShowSaveConfirmationMessages = True Then
                Ret = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
            Else
                Ret = DialogResult.Yes
            End If

            ' An answer other than Yes leaves the grid untouched, so the user can keep editing.
            If Ret = DialogResult.Yes Then
                ShowProgressBar("Saving Records,Please Wait.......", Me)
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Dim objDal As New CustomerbasedPriceDAL()
                ' Only a True result from Add clears the form. A False result keeps the grid so
                ' the user can try again.
                If objDal.Add(mobjModel) Then
                    Application.DoEvents()
                    ReSetControls()
                    Application.DoEvents()
                End If
            End If
        Catch ex As Exception
            ' Errors are told apart by comparing the message text with the stored message strings.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
            Else
                Throw ex
            End If
        Finally
            EndProgressBar(Me)
        End Try
    End Function
#End Region

#Region "   Update"
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function
#End Region

#Region "   Delete"
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function
#End Region

#Region "   PoulateGrid"
    ''' <summary>
    ''' Builds the grid for the selected customer types. It loads the product table and appends one
    ''' Double column per selected type, named after that type. It then binds and formats the grid
    ''' and adds one row for each product that already has stored prices for any of those types.
    ''' </summary>
    Private Sub PoulateGrid()
        Dim strCustomersID As String = String.Empty
        Dim strWhereClauses As String = String.Empty
        Try
            ' Stops with a message when no customer type is selected.
            If lstCustomers.SelectedIDs.Trim = String.Empty Then
                ShowInformationMessage("Please select at least one Customer's Type from avaliable list of Customer's Types")
                lstCustomers.Focus()
                Exit Sub
            End If
            Dim dRow As DataRow
            Dim DTGridStructure As DataTable
            Dim dataColum As DataColumn
            Dim dataColumtoSTR As DataColumn
            Dim dataColumFloat As DataColumn
            Dim i As Integer
            ShowProgressBar("Loading Data,Please Wait.......", Me)
            Application.DoEvents()
            DTProducts = New DataTable
            ' DTProducts is replaced on every Generate, so rows added earlier are dropped.
            DTProducts = (New CustomerbasedPriceDAL).GetProducts("")
            Application.DoEvents()
            ' ListOFSelectedCustomers throws if two selected types share a name, which ends
            ' Generate with an error message.
            DTGridStructure = ListOFSelectedCustomers()
            For i = 0 To DTGridStructure.Rows.Count - 1
                Application.DoEvents()
                dataColum = New DataColumn
                dataColum.DataType = GetType(Integer)
                dataColumFloat = New DataColumn
                dataColumFloat.DataType = GetType(Double)
                dataColumtoSTR = New DataColumn
                dataColumtoSTR.DataType = GetType(Double)
                ' A column is added only when the table has no column of that name yet. This
                ' avoids the exception that Columns.Add raises for a duplicate name.
                If Not DTProducts.Columns.Contains(DTGridStructure.Rows(i).Item("CustomerName").ToString) Then
                    dataColumFloat.ColumnName = DTGridStructure.Rows(i).Item("CustomerName").ToString
                    DTProducts.Columns.Add(dataColumFloat)
                End If
            Next
            ' The grid is bound and formatted before prices are loaded, because the price loop
            ' below walks grdAllRecords.RootTable.Columns to place each value.
            grdAllRecords.DataSource = DTProducts
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
            Application.DoEvents()
            ' Builds a comma-separated list of the selected type IDs for an IN clause. For
            ' example, IDs 3 and 7 give "3,7".
            For Each dataRow As Object In lstCustomers.ListItem.SelectedItems
                Application.DoEvents()
                Dim dview As DataRowView
                dview = CType(dataRow, DataRowView)
                If strCustomersID.Trim.Length = 0 Then
                    strCustomersID &= dview("Customer Type ID").ToString
                Else
                    strCustomersID &= "," & dview("Customer Type ID").ToString
                End If
            Next
            If strCustomersID.Trim.Length > 0 Then
                ' Only prices for the selected types whose end date is unset are loaded.
                strWhereClauses = "  Where dbo.tblDefProductPriceCustomerBased.Customer_Id in (" & strCustomersID & ") " _
             & "AND (tblDefProductPrice.end_date IS NULL) "
            End If

            Dim DTGridResults As New DataTable
            Application.DoEvents()
            DTGridResults = New CustomerbasedPriceDAL().LoadExistingArticlesPrices(strWhereClauses)
            Application.DoEvents()
            ' The result rows are taken as grouped by product ID in column 2. A grid row is
            ' created only when the ID differs from the previous row's, so IDs 12, 12, 15 give
            ' grid rows for 12 and 15. A product that reappears later, not next to its earlier
            ' rows, gets a second row.
            If DTGridResults.Rows.Count > 0 Then
                Dim PrevProduct As Integer = 0
                Dim PrevCategory As Integer = 0
                For Each drPriceRow As DataRow In DTGridResults.Rows
                    Application.DoEvents()
                    ' The ID is compared as a Double against PrevProduct, which starts at 0, so
                    ' the first result row always opens a row.
                    If CType(drPriceRow.Item(2).ToString, Double) <> PrevProduct Then
                        dRow = DTProducts.NewRow()
                        dRow.Item(2) = drPriceRow.Item(2) 'productID 
                        dRow.Item(4) = drPriceRow.Item(4) 'product name 
                        dRow.Item(3) = drPriceRow.Item(3) 'productcode
                        dRow.Item(7) = drPriceRow.Item(7)
                        dRow.Item(5) = drPriceRow.Item(5) 'product retail price 
                        Dim DtCustomersPrices As New DataTable
                        ' For each product, a second query fetches all its customer-based prices,
                        ' one row per stored price.
                        strWhereClauses = " WHERE     (dbo.tblDefProductPriceCustomerBased.Item_id = " & drPriceRow.Item(2) & " " _
                                        & " )"
                        DtCustomersPrices = New CustomerbasedPriceDAL().LoadCustomerbasedPrices(strWhereClauses)
                        ' A price goes into the grid column whose caption equals the price row's
                        ' Member Code. It is written by the grid column index, which must match
                        ' the table column of the same position.
                        For Each dataColumn As Janus.Windows.GridEX.GridEXColumn In grdAllRecords.RootTable.Columns
                            For Each dataPriceRow As DataRow In DtCustomersPrices.Rows
                                If dataPriceRow.Item("Member Code").ToString() = dataColumn.Caption.ToString Then
                                    dRow.Item(dataColumn.Index) = dataPriceRow.Item("Price")
                                End If
                            Next
                        Next
                        PrevProduct = drPriceRow.Item(2).ToString()
                        PrevCategory = drPriceRow.Item(1).ToString()
                        DTProducts.Rows.Add(dRow)
                    Else
                    End If
                Next
            End If
            ' Rebinding after the rows are added refreshes the grid, and the formatting is applied
            ' again.
            grdAllRecords.DataSource = DTProducts
            grdAllRecords.RetrieveStructure()
            Application.DoEvents()
            ApplyGridSettings()
        Catch ex As Exception
            Throw ex
        Finally
            EndProgressBar(Me)
        End Try
    End Sub
#End Region

#Region "   Selected Customers List"

    ''' <summary>
    ''' List of Selected Customers from Avaiable List of Customers
    ''' </summary>
    Private Function ListOFSelectedCustomers() As DataTable
        ' Returns a table of the selected customer types with ID, code and name, one row for each
        ' selected list item.
        Try
            Dim dtSelectedCustomers As New DataTable
            Dim drNewRow As DataRow
            Dim ucConstraint As UniqueConstraint
            Dim dcCustomerID, dcCustomerCode, dcCustomerName As DataColumn
            ' The table was just created, so this branch always runs and adds the three columns.
            If dtSelectedCustomers.Columns.Count <= 0 Then
                dcCustomerID = New DataColumn("CustomerID", GetType(Integer))
                dtSelectedCustomers.Columns.Add(dcCustomerID)
                dcCustomerCode = New DataColumn("CustomerCode", GetType(String))
                dtSelectedCustomers.Columns.Add(dcCustomerCode)
                dcCustomerName = New DataColumn("CustomerName", GetType(String))
                dtSelectedCustomers.Columns.Add(dcCustomerName)
            End If
            ' The constraint makes CustomerName unique and the primary key, so Rows.Add throws
            ' when two selected types have the same name.
            ucConstraint = New UniqueConstraint("CustomerName", dtSelectedCustomers.Columns("CustomerName"), True)
            dtSelectedCustomers.Constraints.Add(ucConstraint)
            For Each Dataview As Object In lstCustomers.ListItem.SelectedItems
                drNewRow = dtSelectedCustomers.NewRow
                Dim dview As DataRowView
                dview = CType(Dataview, DataRowView)
                drNewRow.Item("CustomerID") = dview("Customer Type ID")
                drNewRow.Item("CustomerName") = dview("Customer Type Name")
                drNewRow.Item("CustomerCode") = dview("Customer Type Code")
                dtSelectedCustomers.Rows.Add(drNewRow)
            Next
            Return dtSelectedCustomers
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "   PopulateCustomersList"
    ''' <summary>
    ''' Binds the customer type list to a view over a copy of the cached customer types table,
    ''' leaving out the row whose ID is 0, and then clears the selection.
    ''' </summary>
    Private Sub PopulateCustomersList()
        Try
            Dim dview As DataView
            dview = GetFilterDataFromDataTable(DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants.DTCustomerTypes.ToString), DataTable).Copy(), "[Customer Type ID]<> 0", "")
            lstCustomers.ListItem.DisplayMember = dview.Table.Columns("Customer Type Name").ColumnName
            lstCustomers.ListItem.ValueMember = dview.Table.Columns("Customer Type ID").ColumnName
            lstCustomers.ListItem.DataSource = dview
            lstCustomers.ListItem.SelectedIndex = -1
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "   ApplyGridSettings"
    ''' <summary>
    ''' Formats the bound grid. Everything is editable except code, name and last update. Internal
    ''' ID columns and the Price column are hidden. Every column from index 8 on is right-aligned,
    ''' 110 wide, limited to 8 characters and shown in the amount format. Every method that rebinds
    ''' or refetches the grid calls this afterwards.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            Dim clm As Janus.Windows.GridEX.GridEXColumn
            grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
            grdAllRecords.RootTable.Columns(EnumGridCustomerbasedPrices.ProductCode).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridCustomerbasedPrices.ProductName).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridCustomerbasedPrices.Lastupdate).EditType = Janus.Windows.GridEX.EditType.NoEdit
            ' Decimals follow gintAmountRound. With 0 the format is ###,###,##0; with 2 it is
            ' ###,###,##0.00, so 1234.5 shows as 1,234.50.
            grdAllRecords.RootTable.Columns(EnumGridCustomerbasedPrices.RetailPrice).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            'Hide Uneeded Columns 
            grdAllRecords.RootTable.Columns(EnumGridCustomerbasedPrices.ProductID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridCustomerbasedPrices.CustomerBasedPriceID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridCustomerbasedPrices.CustomerID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridCustomerbasedPrices.Price).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridCustomerbasedPrices.ProductCode).Width = 110
            grdAllRecords.RootTable.Columns(EnumGridCustomerbasedPrices.ProductName).Width = 200
            grdAllRecords.RootTable.Columns(EnumGridCustomerbasedPrices.Lastupdate).Width = 80
            grdAllRecords.RootTable.Columns(EnumGridCustomerbasedPrices.RetailPrice).Width = 80
            For Each clm In grdAllRecords.RootTable.Columns
                ' Lastupdate + 1 is 8, the first customer-type price column.
                If clm.Index >= EnumGridCustomerbasedPrices.Lastupdate + 1 Then
                    grdAllRecords.RootTable.Columns(clm.Index).Width = 110
                    ' MaxLength 8 limits how many characters a price cell accepts while it is
                    ' being edited.
                    grdAllRecords.RootTable.Columns(clm.Index).MaxLength = 8
                    grdAllRecords.RootTable.Columns(clm.Index).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    grdAllRecords.RootTable.Columns(clm.Index).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    grdAllRecords.RootTable.Columns(clm.Index).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
                End If
            Next
            ' Any sort left from an earlier binding is removed, so rows appear in table order.
            grdAllRecords.RootTable.SortKeys.Clear()
            grdAllRecords.RootTable.HeaderLines = 2
            ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Append Grids Records"
    ''' <summary>
    ''' Adds the products matching the product selection filter to the grid table, with every price
    ''' cell preset from txtPrice or 0. It then writes any stored prices of the selected customer
    ''' types over those rows. Errors are shown here rather than rethrown.
    ''' </summary>
    Private Sub AppendProductListToGrid(Optional ByVal WhereClause As String = "")
        Dim strWhereClauses As String = String.Empty
        Dim strExcludedItemsWhereClauses As String = String.Empty
        Try
            ShowProgressBar("Loading Selecetd Products", Me)
            Application.DoEvents()
            Dim dRow As DataRow
            Dim dtGrids As DataTable
            Dim dtAppendingTable As DataTable
            strWhereClauses = ctrlProductSelection.WhereString
            strExcludedItemsWhereClauses = ""
            ' Products already in the grid are left out through a NOT IN list of their column 2
            ' values.
            For Each grdRow As Janus.Windows.GridEX.GridEXRow In grdAllRecords.GetRows()
                Application.DoEvents()
                strExcludedItemsWhereClauses = IIf(strExcludedItemsWhereClauses.Length > 0, strExcludedItemsWhereClauses & "," & grdRow.Cells(2).Value.ToString, grdRow.Cells(2).Value.ToString)
            Next
            If strExcludedItemsWhereClauses.Length > 0 Then
                ' For example, a filter F with grid IDs 5 and 9 becomes "F AND
                ' dbo.tblProductItem.Product_Item_ID NOT IN (5,9)".
                strWhereClauses = strWhereClauses & " AND dbo.tblProductItem.Product_Item_ID NOT IN (" & strExcludedItemsWhereClauses & ")"
            End If
            dtGrids = New DataTable
            Application.DoEvents()
            ' dtGrids is the grid's own table, which is DTProducts after Generate, so rows added
            ' here also appear in DTProducts.
            dtGrids = grdAllRecords.DataSource
            dtGrids.AcceptChanges()
            Application.DoEvents()
            dtAppendingTable = New CustomerbasedPriceDAL().LoadSelectedProducts(strWhereClauses)
            For i As Integer = 0 To dtAppendingTable.Rows.Count - 1
                Application.DoEvents()
                dRow = dtGrids.NewRow
                dRow("Item ID") = dtAppendingTable.Rows(i)("Item Id").ToString
                dRow("Product Code") = dtAppendingTable.Rows(i)("Product Code").ToString
                dRow("Product Name") = dtAppendingTable.Rows(i)("Product Name").ToString
                ' A product with a non-zero price keeps its stored Last Update; otherwise the
                ' current time is used. Val returns 0 for text that does not start with a number.
                If Val(dtAppendingTable.Rows(i)("Price").ToString) <> 0 Then
                    dRow("Last Update") = dtAppendingTable.Rows(i)("Last Update")
                Else
                    dRow("Last Update") = Date.Now
                End If
                Dim ObjShop As New ShopbasedPriceDAL
                ' The retail price comes from the shop price DAL, with one call for each product.
                dRow("RPrice") = ObjShop.GetProductRetailPrice(dtAppendingTable.Rows(i)("Item Id").ToString)
                For intColIndex As Integer = EnumGridCustomerbasedPrices.Lastupdate + 1 To dRow.Table.Columns.Count - 1
                    ' txtPrice_TextChanged clears non-numeric text, so each price cell gets either
                    ' that number or 0 when the box is empty.
                    dRow(intColIndex) = IIf(txtPrice.Text.Trim.Length <= 0, 0, txtPrice.Text)
                Next
                dtGrids.Rows.Add(dRow)
            Next
            dtGrids.AcceptChanges()
            grdAllRecords.DataSource = dtGrids
            grdAllRecords.Refetch()
            ApplyGridSettings()
            Application.DoEvents()
            Dim StrCustomersID As String = String.Empty
            Dim strWhereClause As String = String.Empty
            Dim dtCustomerPricesmember As DataTable
            For Each dataRow As Object In lstCustomers.ListItem.SelectedItems
                Application.DoEvents()
                Dim dview As DataRowView
                dview = CType(dataRow, DataRowView)
                If StrCustomersID.Trim.Length = 0 Then
                    StrCustomersID &= dview.Item("Customer Type ID").ToString
                Else
                    StrCustomersID &= "," & dview.Item("Customer Type ID").ToString
                End If
            Next
            If StrCustomersID.Trim.Length > 0 Then
                ' The product filter, including its exclusion list, is joined after the customer
                ' condition, so only stored prices of these products are loaded. With no selected
                ' types the clause stays empty.
                strWhereClause = "  Where dbo.tblDefProductPriceCustomerBased.Customer_Id in (" & StrCustomersID & ") " _
                & "AND (tblDefProductPrice.end_date IS NULL) And " & strWhereClauses
            End If
            dtCustomerPricesmember = New CustomerbasedPriceDAL().LoadExistingArticlesPrices(strWhereClause)
            Application.DoEvents()
            If dtCustomerPricesmember.Rows.Count > 0 Then
                Dim PrevProduct As Integer = 0
                Dim PrevCategory As Integer = 0
                '------ Load Grid with Customer Base Price
                For Each DRowPrice As DataRow In dtCustomerPricesmember.Rows
                    Application.DoEvents()
                    ' Grouping works as in PoulateGrid: only the first of consecutive result rows
                    ' for one product ID is used.
                    If CType(DRowPrice.Item(2).ToString, Double) <> PrevProduct Then
                        'New Product, or the row already added above for this product
                        dRow = Nothing
                        ' Looks for the grid row with the same product ID, so stored prices update
                        ' the row added above instead of creating a second one. If several rows
                        ' match, the last one is used.
                        For Each drGridRow As DataRow In dtGrids.Rows
                            If drGridRow.Item(2).ToString = DRowPrice.Item(2).ToString Then dRow = drGridRow
                        Next
                        If dRow Is Nothing Then dRow = dtGrids.NewRow
                        dRow.Item(2) = DRowPrice.Item(2) 'productID 
                        dRow.Item(4) = DRowPrice.Item(4) 'product name 
                        dRow.Item(3) = DRowPrice.Item(3) 'productcode
                        dRow.Item(7) = DRowPrice.Item(7)
                        dRow.Item(5) = DRowPrice.Item(5) 'product retail price 
                        Dim DtCustomersPrices As New DataTable
                        strWhereClause = " WHERE     (dbo.tblDefProductPriceCustomerBased.Item_id = " & DRowPrice.Item(2) & " " _
                            & " )"
                        DtCustomersPrices = New CustomerbasedPriceDAL().LoadCustomerbasedPrices(strWhereClause)
                        For Each dataColumn As Janus.Windows.GridEX.GridEXColumn In grdAllRecords.RootTable.Columns
                            For Each dataPriceRow As DataRow In DtCustomersPrices.Rows
                                If dataPriceRow.Item("Member Code").ToString() = dataColumn.Caption.ToString Then
                                    dRow.Item(dataColumn.Index) = dataPriceRow.Item("Price")
                                End If
                            Next
                        Next
                        PrevProduct = DRowPrice.Item(2).ToString
                        PrevCategory = DRowPrice.Item(1).ToString
                        ' A row found in the table is already attached. Only a row made by NewRow
                        ' is Detached and still needs adding.
                        If dRow.RowState = DataRowState.Detached Then dtGrids.Rows.Add(dRow)
                    Else
                        'GroupHeader
                    End If
                Next
            End If
            dtGrids.AcceptChanges()
            grdAllRecords.Refetch()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            EndProgressBar(Me)
        End Try
    End Sub

#End Region

#Region "   Get Actual price "
    ''' <summary>
    ''' Scans the selected customer types for one whose second view column equals the given text and
    ''' returns its Customer Type ID. If none matches, the function ends without a Return and yields
    ''' 0, the Integer default.
    ''' </summary>
    Private Function GetCustomerID(ByVal CustomerDisplayName As String) As Integer
        Try
            For Each dataRow As Object In lstCustomers.ListItem.SelectedItems
                Dim dview As DataRowView
                dview = CType(dataRow, DataRowView)
                If dview(1).ToString = CustomerDisplayName Then
                    Return dview.Item("Customer Type ID")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "   Apply Me Generate Me "

    ''' <summary>
    ''' Overwrites every price column (index 8 on) of every row. Each value comes from the retail
    ''' price in column 5 and the number in txtValue, rounded to gintAmountRound decimals. The
    ''' branch follows the position in cboActions, not the bound Action ID value.
    ''' </summary>
    Private Sub ApplyPrice()
        Try
            Dim intCount As Integer
            Dim dtgrid As DataTable
            Dim dRow, dRowDT2, dRowDT3 As DataRow
            ShowProgressBar(GetMessageString("gMsgReadyForSaveInfo"), Me)
            Application.DoEvents()
            Select Case cboActions.SelectedIndex
                Case 1
                    '% Of retail price
                    dtgrid = grdAllRecords.DataSource
                    dtgrid.AcceptChanges()
                    Application.DoEvents()
                    For Each dRow In dtgrid.Rows
                        Application.DoEvents()
                        For intCount = 8 To grdAllRecords.RootTable.Columns.Count - 1
                            ' Percent of retail: with retail 200, value 15 and 2 decimals, the
                            ' result is 200 * 15 / 100 = 30.00.
                            dRow(intCount) = Math.Round(((dRow(5).ToString * CType(txtValue.Text, Double)) / 100), gintAmountRound)
                        Next
                    Next
                    dtgrid.AcceptChanges()
                    grdAllRecords.DataSource = dtgrid
                    grdAllRecords.Refetch()
                    ApplyGridSettings()
                Case 2 'Flat Increment 
                    dtgrid = grdAllRecords.DataSource
                    dtgrid.AcceptChanges()
                    Application.DoEvents()
                    For Each dRowDT2 In dtgrid.Rows
                        Application.DoEvents()
                        For intCount = 8 To grdAllRecords.RootTable.Columns.Count - 1
                            ' Flat increment: the retail text is converted to Double before the
                            ' value is added, so retail 200 plus 15 gives 215.
                            dRowDT2(intCount) = Math.Round(dRowDT2(5).ToString + CType(txtValue.Text, Double), gintAmountRound)
                        Next
                    Next
                    dtgrid.AcceptChanges()
                    grdAllRecords.DataSource = dtgrid
                    grdAllRecords.Refetch()
                    ApplyGridSettings()
                Case 3 'Flat Decrement 
                    dtgrid = grdAllRecords.DataSource
                    dtgrid.AcceptChanges()
                    Application.DoEvents()
                    For Each dRowDT3 In dtgrid.Rows
                        Application.DoEvents()
                        For intCount = 8 To grdAllRecords.RootTable.Columns.Count - 1
                            ' Flat decrement: retail 200 minus 15 gives 185, rounded like the
                            ' other cases.
                            dRowDT3(intCount) = Math.Round(dRowDT3(5).ToString - CType(txtValue.Text, Double), gintAmountRound)
                        Next
                    Next
                    dtgrid.AcceptChanges()
                    grdAllRecords.DataSource = dtgrid
                    grdAllRecords.Refetch()
                    ApplyGridSettings()
                Case Else
                    ShowInformationMessage(GetMessageString("gMsgActionRequired"))
                    cboActions.Focus()
            End Select
            ' Formatting runs once more on every path, including when no action was chosen.
            ApplyGridSettings("AllRecords")
        Catch ex As Exception
            Throw ex
        Finally
            EndProgressBar(Me)
        End Try
    End Sub

#End Region

#Region "   frmDefCustomerBasedArticlesPrice_Load"
    Private Sub frmDefCustomerBasedArticlesPrice_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The security entries are read first, because ReSetControls calls ApplySecurity,
            ' which reads them.
            mobjControlList = GetFormSecurityControls(Me.Name)
            PopulateCustomersList()
            ctrlProductSelection.ConfigureControl()
            ' The action list is bound before ReSetControls sets its SelectedIndex to 0.
            FillCombos()
            ReSetControls()
            grpProductSelection.BackColor = Color.Gray
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "   frmDefCustomerBasedArticlesPrice_Activated"
    Private Sub frmDefCustomerBasedArticlesPrice_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Removing before adding keeps exactly one SelectionChanged subscription, however many
        ' times the form is activated.
        RemoveHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
    End Sub
#End Region

#Region "   Security & Navigation Buttons"

#Region "   btnSave_Click"
    ''' <summary>
    ''' One handler serves the record buttons, told apart by the sender's Name. Update, Delete and
    ''' Cancel have no action here.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnUpdate.Click, btnNew.Click, btnExit.Click, btnDelete.Click, btnCancel.Click
        Try
            Dim btnSender As Button = CType(sender, Button)
            If btnSender.Name = btnNew.Name Then
                ReSetControls()
            ElseIf btnSender.Name = btnSave.Name Then
                Save()
            ElseIf btnSender.Name = btnUpdate.Name Then
            ElseIf btnSender.Name = btnDelete.Name Then
            ElseIf btnSender.Name = btnCancel.Name Then
            ElseIf btnSender.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' The model list is dropped after every click, so each Save builds it again through
            ' IsValidate.
            mobjModel = Nothing
        End Try
    End Sub
#End Region

#Region "   btnFirst_Click"
    ''' <summary>
    ''' Moves the grid's current row. Previous stops at row 0, Next steps only from a valid row, and
    ''' any exception raised while moving is caught and dropped without a message.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Try
            Dim btnSender As Button = CType(sender, Button)
            If btnSender.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf btnSender.Name = btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then
                    grdAllRecords.Row -= 1
                End If
            ElseIf btnSender.Name = btnNext.Name Then
                If grdAllRecords.Row >= 0 Then
                    grdAllRecords.Row += 1
                End If
            ElseIf btnSender.Name = btnLast.Name Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If
        Catch ex As Exception
        Finally
        End Try
    End Sub
#End Region

#Region "   grdAllRecords_SelectionChanged"
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
#End Region

#Region "   frmDefCustomerBasedArticlesPrice_KeyDown"
    ''' <summary>
    ''' Ctrl shortcuts run the same actions as the buttons, but only while the matching button is
    ''' enabled, so the button states set by ApplySecurity also govern the keys.
    ''' </summary>
    Private Sub frmDefCustomerBasedArticlesPrice_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' = binds tighter than And, so each test reads as e.Control And (e.KeyCode = key).
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then Save()
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then Update()
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then Delete()
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then ReSetControls()
            ElseIf e.Control And e.KeyCode = Keys.E Then
                If btnCancel.Enabled = True Then grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If (btnExit.Enabled = True) Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#End Region

#Region "   txtPrice_TextChanged"
    Private Sub txtPrice_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrice.TextChanged
        Try
            ' Non-numeric text is cleared, so any code reading txtPrice finds it either empty or a
            ' number.
            If IsNumeric(txtPrice.Text.Trim) = False Then
                txtPrice.Text = ""
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "   btnProductCancel_Click_1"
    Private Sub btnProductCancel_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProductCancel.Click
        Try
            grpProductSelection.Visible = False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "   btnClear_Click"
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Try
            ' Unbinding and clearing the structure hides the data. The add and generate-price
            ' actions then ask for Generate again.
            grdAllRecords.DataSource = Nothing
            grdAllRecords.ClearStructure()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "   btnGenerate_Click"
    Private Sub btnGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerate.Click
        Try
            PoulateGrid()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "   txtProductCode_GetProduct"
    ''' <summary>
    ''' Adds one product chosen through the product code control. It refuses when the grid is
    ''' unbound or the product is already in the grid. The new row gets the retail price from the
    ''' shop price DAL and every price column preset from txtPrice or 0.
    ''' </summary>
    Private Sub txtProductCode_GetProduct(ByVal sender As uiCtrlProductCode) Handles txtProductCode.GetProduct
        Dim drNewRow As DataRow, drExisting As DataRow
        Dim dtGrids As DataTable
        Dim UKConstraint As UniqueConstraint
        Dim i As Integer
        Try
            If grdAllRecords.DataSource Is Nothing Then
                ShowInformationMessage("Please first select Customer's Types and press Generate button")
                Exit Sub
            End If
            If grdAllRecords.RecordCount > 0 Then
                dtGrids = grdAllRecords.DataSource
                ' Rows.Find needs a primary key, so column 2 (product ID) is made the key.
                ' Existing constraints are cleared first so this becomes the table's only primary
                ' key. Adding it throws if the table already holds duplicate IDs.
                If dtGrids.Columns(2).Unique = False Then
                    UKConstraint = New UniqueConstraint("UK", dtGrids.Columns(2), True)
                    dtGrids.Constraints.Clear()
                    dtGrids.Constraints.Add(UKConstraint)
                End If
                drExisting = dtGrids.Rows.Find(txtProductCode.ProductItemID)
                If Not drExisting Is Nothing Then
                    ShowInformationMessage("SKU Already exist,Duplicate Entry is not allowed")
                    Exit Sub
                End If
            End If
            ' The row goes into DTProducts and the grid is rebound to it. After Generate this is
            ' the same table that was checked for duplicates above.
            drNewRow = DTProducts.NewRow
            With Me
                drNewRow.Item("Item ID") = .txtProductCode.ProductItemID
                drNewRow.Item("Product Code") = .txtProductCode.ProductCode
                drNewRow.Item("Product Name") = .txtProductCode.ProductName
                drNewRow.Item("Last update") = Date.Now
                Dim ObjShop As New ShopbasedPriceDAL
                drNewRow("RPrice") = ObjShop.GetProductRetailPrice(Me.txtProductCode.ProductItemID)
                For i = 8 To drNewRow.Table.Columns.Count - 1
                    drNewRow.Item(i) = IIf(txtPrice.Text.Trim.Length <= 0, 0, txtPrice.Text)
                Next
            End With
            DTProducts.Rows.Add(drNewRow)
            grdAllRecords.DataSource = DTProducts
            grdAllRecords.Refetch()
            ApplyGridSettings()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "   btnLoadSelectedProduct_Click"
    Private Sub btnLoadSelectedProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadSelectedProduct.Click
        Try
            If grdAllRecords.DataSource Is Nothing Then
                ShowInformationMessage("Please first select Customer's Types and press Generate button")
                Exit Sub
            End If
            grpProductSelection.Visible = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
        End Try
    End Sub
#End Region

#Region "   btnProductCancel_Click"
    Private Sub btnProductCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            grpProductSelection.Visible = False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "   btnProductExecute_Click"
    Private Sub btnProductExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProductExecute.Click
        Try
            grpProductSelection.Visible = False
            ' Runs only when at least one of the five filter lists has a selection. In that case
            ' all current grid rows are removed and replaced by AppendProductListToGrid; otherwise
            ' the grid is left as it was.
            If (ctrlProductSelection.lstCategory.SelectedItems.Trim = String.Empty Or ctrlProductSelection.lstCategory.SelectedItems.Trim = "") AndAlso _
                (ctrlProductSelection.lstLineItems.SelectedItems.Trim = String.Empty Or ctrlProductSelection.lstLineItems.SelectedItems.Trim = "") AndAlso _
               (ctrlProductSelection.lstProductGroup.SelectedItems.Trim = String.Empty Or ctrlProductSelection.lstProductGroup.SelectedItems.Trim = "") AndAlso _
               (ctrlProductSelection.lstProductVar1.SelectedItems.Trim = String.Empty Or ctrlProductSelection.lstProductVar1.SelectedItems.Trim = "") AndAlso _
               (ctrlProductSelection.lstProductVar4.SelectedItems.Trim = String.Empty Or ctrlProductSelection.lstProductVar4.SelectedItems.Trim = "") Then
            Else
                Dim dtGridTable As DataTable
                dtGridTable = grdAllRecords.DataSource
                dtGridTable.Rows.Clear()
                grdAllRecords.DataSource = dtGridTable
                AppendProductListToGrid()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

    Private Sub txtValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValue.TextChanged
        ' Same rule as txtPrice: non-numeric text is cleared, so the CType on txtValue in
        ' ApplyPrice gets a number.
        If IsNumeric(txtValue.Text.Trim) = False Then
            txtValue.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Checks that the grid is bound, a value is entered, and an action other than the first list
    ''' entry is chosen before calling ApplyPrice.
    ''' </summary>
    Private Sub btnGeneratePrice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGeneratePrice.Click
        Try
            If grdAllRecords.DataSource Is Nothing Then
                ShowInformationMessage(GetMessageString("gMsgShopSelection_B4Print"))
                Exit Sub
            End If
            If txtValue.Text.Trim = "" Or txtValue.Text.Trim = String.Empty Then
                ShowInformationMessage(GetMessageString("gMsgValueRequired"))
                txtValue.Focus()
                Exit Sub
            ElseIf cboActions.SelectedIndex = 0 Then
                ShowInformationMessage(GetMessageString("gMsgActionRequired"))
                cboActions.Focus()
                Exit Sub
            End If
            ApplyPrice()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
