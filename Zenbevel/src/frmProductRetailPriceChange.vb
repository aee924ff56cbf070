' Loads the current open prices of products into a grid, works out a new price for each row, and
' saves those prices as new or updated price records. Clicking btnMoveNext runs ShowResult, which
' queries prices without an end date using the criteria control's filter and adds an empty "New
' Price" column; the product code box can append single products to the same table.
' btnGeneratePrice runs ApplyPrice, which fills New Price from the chosen action and value. Save
' or Update calls IsValidate, which calls FillModel to build mobjModel and strProductItemIDs from
' the table's changed rows. These are sent to the DAL, and the grid is then reloaded with only
' those items. Every rebind is followed by ApplyGridSettings so that visibility, formats and edit
' rules are applied again.
#Region " Imports "
Imports System.Text
Imports System.Windows.Forms
Imports System.Data
Imports Janus.Windows.GridEX
Imports Utility.Utility
#End Region

Public Class frmProductRetailPriceChange
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region " Constants"
    ''' <summary>
    ''' These values are compared directly with cboActions.SelectedIndex, so their order must match
    ''' the row order of the actions table bound in FillCombos; SelectVal (0) is the placeholder
    ''' entry meaning no action chosen.
    ''' </summary>
    Public Enum EnumCboActions
        SelectVal
        Per_Of_RetailPrice
        Per_Of_CostPrice
        Flate_Increament
        Flate_Decreament
    End Enum
    ''' <summary>
    ''' These are ordinal column positions, used both for grid columns and for DataRow items in
    ''' FillModel. They follow the SELECT order of the price queries (price id, item id, code, name,
    ''' date, existing price, cost), with New Price appended last, so changing the query's column
    ''' order shifts every index.
    ''' </summary>
    Private Enum EnumGrid
        ProductPriceID
        ProductItemID
        ProductCode
        ProductName
        ProductDate
        ProductPrice
        CostPrice
        NewPrice
    End Enum

#End Region

#Region " Configuration Functions "

    ''' <summary>
    ''' Sets the Images on the buttons
    ''' </summary>
    ''' <remarks>This function is used to set the images on the butttons
    ''' i.e the image of the save button.
    ''' </remarks>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    ''' <summary>
    ''' Loads the combo boxes
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Dim dv As DataView
        ' Takes the actions table from the global hash table and passes empty filter and sort
        ' arguments, so the combo receives the view the helper builds from them.
        dv = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.HTK_DEF_PROD_ACTIONS.ToString), DataTable), "", "")
        ' Value and display members are set before the DataSource so that the combo binds to these
        ' columns as soon as the list is attached.
        Me.cboActions.ValueMember = "Action ID"
        Me.cboActions.DisplayMember = "Action Name"
        Me.cboActions.DataSource = dv
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
    End Sub

    ''' <summary>
    '''  Applies grid settings & set captions of grid from resource files 
    ''' </summary>
    ''' <param name="Condition" type="String">
    '''     <para>
    '''      This optional parameter "Condition" in this function usage is used 
    '''      to define identification for columns hide/Visible condtion
    '''     </para>
    ''' </param>
    ''' <returns>Nothing</returns>
    ''' <remarks>The captions of the grid are managed from resource files
    '''     <example>
    '''         Call ApplyGridSettings("SelectedRecords")
    '''     </example>
    ''' </remarks>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            Dim objColumn As Janus.Windows.GridEX.GridEXColumn

            ' ProductItemID is hidden alongside the price ID.
            Me.grdAllRecords.RootTable.Columns(EnumGrid.ProductItemID).Visible = False
            ' The empty format string stops any number formatting on the hidden key columns.
            Me.grdAllRecords.RootTable.Columns(EnumGrid.ProductItemID).FormatString = String.Empty

            Me.grdAllRecords.RootTable.Columns(EnumGrid.ProductPriceID).Visible = False
            Me.grdAllRecords.RootTable.Columns(EnumGrid.ProductPriceID).FormatString = String.Empty

            ''Format the Grid
            Me.grdAllRecords.RootTable.Columns(EnumGrid.ProductPrice).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            Me.grdAllRecords.RootTable.Columns(EnumGrid.CostPrice).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            Me.grdAllRecords.RootTable.Columns(EnumGrid.ProductName).Width = 220
            
            ' Users without cost rights do not see the cost column; btnGeneratePrice separately
            ' blocks the cost-percentage action for them, so ApplyPrice never reads the hidden
            ' cost for such users.
            If Not gObjUserInfo.IsCostUser Then
                Me.grdAllRecords.RootTable.Columns(EnumGrid.CostPrice).Visible = False
            Else
                Me.grdAllRecords.RootTable.Columns(EnumGrid.CostPrice).TextAlignment = TextAlignment.Far
            End If

            ' Every column is locked first, and New Price is then reopened for typing; reversing
            ' these two steps would leave New Price read-only as well.
            For Each objColumn In Me.grdAllRecords.RootTable.Columns
                objColumn.EditType = EditType.NoEdit
            Next
           
            Me.grdAllRecords.RootTable.Columns(EnumGrid.NewPrice).EditType = EditType.TextBox
            Me.grdAllRecords.RootTable.Columns(EnumGrid.NewPrice).TextAlignment = TextAlignment.Far

            ' Captions are looked up by form name and grid name, so renaming the form or the grid
            ' changes which captions are found.
            ApplyGridCaptions(Me.Name, "grdAllRecords", Me.grdAllRecords, "")


            ' Load turns sorting off; it is switched on here, so sorting becomes available only
            ' once a result has been bound and these settings applied.
            Me.grdAllRecords.AutomaticSort = True

        Catch ex As Exception

            ' Errors are shown rather than rethrown, so the caller continues after a failed
            ' settings pass.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Sets the configurations of global bases entities
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Sets the state (enable/disable) of navigation buttons
    ''' </summary>
    ''' <param name="Mode">Mode identifies the state like save,New & Update</param>
    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
 
        Try
            
            ' New and Update disable all four navigation buttons and Save enables them; any other
            ' mode leaves them as they are.
            If mode = EnumDataMode.New Then

                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
           

            ElseIf mode = EnumDataMode.Save Then
                Me.btnFirst.Enabled = True
                Me.btnPrevious.Enabled = True
                Me.btnNext.Enabled = True
                Me.btnLast.Enabled = True
            
            ElseIf mode = EnumDataMode.Update Then

                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
    End Sub

    

    ''' <summary>
    ''' Applies security as per mode, User role & shop locking
    ''' </summary>
    ''' <param name="Mode">Mode to be applied (Save,New & Update)</param>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' Modes are compared by their names, which gives the same result as comparing the enum
            ' values.
            If Mode.ToString() = EnumDataMode.Update.ToString Then

                ' Update mode disables every command button but keeps the grid usable, so prices
                ' can still be edited.
                Me.btnNew.Enabled = False
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False

                Me.SetNavigationButtons(EnumDataMode.Update)
                Me.grdAllRecords.Enabled = True


            ElseIf Mode.ToString() = EnumDataMode.New.ToString() Then
                Me.btnNew.Enabled = False

                ' mobjControlList comes from GetFormSecurityControls in Load; btnSave is enabled
                ' only when the user's security list contains an entry for it. Ctrl+S also checks
                ' btnSave.Enabled.
                If mobjControlList.Item("btnSave") Is Nothing Then
                    Me.btnSave.Enabled = False
                Else
                    Me.btnSave.Enabled = True
                End If


                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False

                Me.SetNavigationButtons(Mode)

            ElseIf Mode.ToString() = EnumDataMode.Save.ToString() Then
                ' Save mode changes only btnSave here; the other command buttons keep their
                ' previous state.
                Me.btnSave.Enabled = False
                Me.SetNavigationButtons(Mode)
            ElseIf Mode.ToString() = EnumDataMode.Delete.ToString() Then
                Me.btnNew.Enabled = True
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False

                Me.SetNavigationButtons(Mode)
                Me.grdAllRecords.Enabled = True
            End If

            ' These checks run in every mode. When the security list has no entry for export or
            ' print, the grid bar's button is disabled, and this method never turns it back on.
            If mobjControlList.Item("btnExport") Is Nothing Then
                Me.UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList.Item("btnPrint") Is Nothing Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Validates the form
    ''' </summary>
    ''' <returns>True if sucessful false otherwise</returns>
    ''' <param name="Mode">Mode identifies the state like [New], [Save], [Delete] & [Update]</param>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Dim intCount As Integer = 0

        Try
            ' An empty grid is rejected with a message before any model is built.
            If grdAllRecords.RecordCount = 0 Then
                ShowValidationMessage(GetMessageString("gMsgNoValidRecInGridValidation"))
                Return False
            End If
            ' When the grid's COUNT total over New Price is zero, validation fails
            ' with no message to the user.
            If grdAllRecords.GetTotal(grdAllRecords.RootTable.Columns(EnumGrid.NewPrice), AggregateFunction.COUNT) = 0 Then
                Return False
            End If
            ' FillModel rebuilds mobjModel and strProductItemIDs; Save and Update later send the
            ' same list to the DAL and reuse the id list in their reload query, so validation must
            ' run before either DAL call.
            FillModel()

            Dim objProductPrice As Model.ProductPrice
            Dim objcolProductItems As New List(Of Model.ProductItem)
            ' This case is reached when the grid is loaded but no row has been changed since the
            ' table was filled, for example when no price was generated or typed; the method
            ' returns False without a message.
            If mobjModel.Count = 0 Then
                Return False
            End If

            ' objcolProductItems is created once, outside the loop, so the list grows with each
            ' entry. With three changed rows, the third ProductPrice carries all three items, and
            ' each earlier one refers to that same list.
            For Each objSetProductRetailPrice As Model.SetProductRetailPrice In mobjModel
                objProductPrice = New Model.ProductPrice

                objProductPrice.StartDate = objSetProductRetailPrice.StartDate


                Dim objProductItem As New Model.ProductItem
                objProductItem.ProductItemID = objSetProductRetailPrice.ProductItemID

                objcolProductItems.Add(objProductItem)

                objProductPrice.ProductItems = objcolProductItems

                ' IsValidate is called by Save with New and by Update with Save, so these map to
                ' the DAL actions "Save" and "Update". Any other mode leaves Action unset.
                If Mode = EnumDataMode.New Then
                    objProductPrice.Action = "Save"
                ElseIf Mode = EnumDataMode.Save Then
                    objProductPrice.Action = "Update"
                End If

                Dim objSetProduceRetailPriceDAL As New DAL.SetProduceRetailPriceDAL
                ' Each entry is checked by the DAL in turn; an exception from the check leaves
                ' through the Catch, and the click or key handler shows it as an error message.
                objSetProduceRetailPriceDAL.IsValidNewPrice(objProductPrice)
                intCount = intCount + 1
            Next

            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Fills the Model
    ''' </summary>
    ''' <remarks>This method fills the model list
    ''' from the changed rows of the grid</remarks>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try

            Dim objDataTable As DataTable
            Dim drRow As DataRow
            Dim objSetProductRetailPrice As Model.SetProductRetailPrice
            ' The model and the id list are reset on every call, so nothing from a previous save
            ' carries over into the next one.
            mobjModel = New List(Of Model.SetProductRetailPrice)
            strProductItemIDs = ""
            ' GetChanges returns only rows that were added or modified since the table was filled,
            ' or Nothing when there are none. The rows produced this way come from ApplyPrice,
            ' from typing in New Price, and from products added through txtProduct.
            objDataTable = CType(Me.grdAllRecords.DataSource, DataTable).GetChanges()
            If Not objDataTable Is Nothing Then
                For Each drRow In objDataTable.Rows

                    objSetProductRetailPrice = New Model.SetProductRetailPrice

                    With objSetProductRetailPrice

                        ' Values are read by EnumGrid position, which relies on the table's column
                        ' order matching the grid enum.
                        .PriceID = drRow.Item(EnumGrid.ProductPriceID)
                        ' A row whose New Price is null is sent with a price of 0. Other values
                        ' are rounded to gintAmountRound decimals; with 2, 12.3456 becomes 12.35.
                        If Not IsDBNull(drRow(EnumGrid.NewPrice)) Then


                            .Price = Math.Round(drRow(EnumGrid.NewPrice), gintAmountRound)
                        Else
                            .Price = 0
                        End If

                        .ProductItemID = drRow.Item(EnumGrid.ProductItemID)
                        ' Every entry takes the same start date, the date picker's value at the
                        ' time of saving.
                        .StartDate = Me.dtpDate.Value

                        ' Each entry gets its own activity log, stamped with the current shop, the
                        ' user, the form's title and the group "Utilities".
                        .ActivityLog = New Model.ActivityLog
                        With .ActivityLog
                            .ShopID = gObjUserInfo.ShopInfo.ShopID
                            .ScreenTitle = Me.Text
                            .LogGroup = "Utilities"
                            .UserID = gObjUserInfo.UserID
                        End With
                        mobjModel.Add(objSetProductRetailPrice)
                        ' Builds a list such as "5,9,12,". The trailing comma is trimmed
                        ' afterwards, giving "5,9,12", which Save and Update place inside their IN
                        ' (...) reload filter.
                        strProductItemIDs = strProductItemIDs & objSetProductRetailPrice.ProductItemID & ","
                    End With

                Next

            End If
            ' When no rows changed, the list stays an empty string.
            strProductItemIDs = strProductItemIDs.TrimEnd(","c)
        Catch ex As Exception
            Throw ex

        End Try
    End Sub

    ''' <summary>
    ''' Saves the record
    ''' </summary>
    ''' <remarks>This method first calls the Validate method
    ''' of the form, which fills the model property of the form.
    ''' After that it calls the Add method of the DAL class
    ''' and reloads the saved prices into the grid.</remarks>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

        Try

            ' Validation with New mode also fills mobjModel and strProductItemIDs, which the rest
            ' of this method depends on.
            If Me.IsValidate(EnumDataMode.New) Then


                Dim intResult As DialogResult
                ' The default is Yes, so when confirmation messages are switched off the save goes
                ' ahead without a prompt.
                intResult = System.Windows.Forms.DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    intResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If


                If intResult = DialogResult.Yes Then
                    Dim objSetProductRetailPriceDAL As New DAL.SetProduceRetailPriceDAL
                    ' The grid is reloaded only when the DAL reports success; otherwise it keeps
                    ' the user's generated prices.
                    If objSetProductRetailPriceDAL.Add(mobjModel) Then

                        '' Populate the record and with that record
                        'updating the DataGrid
                        Dim objDataTable As DataTable
                        Dim stbBusy As New StringBuilder

                        Me.Cursor = Cursors.WaitCursor

                        ' Reloads only the items just saved, limited to price rows without an end
                        ' date and ordered by start date, so the grid shows the prices now in
                        ' force for those items.
                        stbBusy.AppendLine(" SELECT  tblDefProductPrice.product_price_id,tblDefProductPrice.product_Item_id, ")
                        ' The product_code_only setting chooses between the bare product number
                        ' and number-size-combination codes joined with '-'.
                        stbBusy.AppendLine(IIf(CType(GetSystemConfigurationValue("product_code_only"), Boolean) = True, "  tblDefProducts.Product_number  AS [Product Code] ", " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code]") & " ,")
                        stbBusy.AppendLine(" tblDefProducts.item_name as [Name],tblDefProductPrice.start_date as [Price Date], tblDefProductPrice.product_price as [Existing Price], Isnull(tblProductItem.Avg_Cost_Price,0) as [Cost Price]")
                        stbBusy.AppendLine(" FROM tblDefProductPrice INNER JOIN ")
                        stbBusy.AppendLine(" tblProductItem ON tblDefProductPrice.product_item_id = tblProductItem.Product_Item_ID INNER JOIN ")
                        stbBusy.AppendLine(" tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN ")
                        stbBusy.AppendLine(" tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN ")
                        stbBusy.AppendLine(" tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id ")
                        stbBusy.AppendLine(" Where tbldefProductPrice.end_date is null ")
                        stbBusy.AppendLine(" AND tblProductItem.Product_Item_ID In (" & strProductItemIDs & ")")
                        stbBusy.AppendLine(" Order by tblDefProductPrice.start_date ")

                        Dim rptDAL As New DAL.ShopSalesReportDAL

                        objDataTable = rptDAL.GetRecords(stbBusy.ToString)

                        ' An empty New Price column is added so that the reloaded table has the
                        ' same shape as the one ShowResult builds.
                        objDataTable.Columns.Add("New Price", GetType(System.Double))

                        ' Clearing the DataSource before assigning the new table makes the grid
                        ' bind afresh; RetrieveStructure then rebuilds the columns, which is why
                        ' ApplyGridSettings has to run again afterwards.
                        Me.grdAllRecords.DataSource = Nothing
                        Me.grdAllRecords.DataSource = objDataTable
                        Me.grdAllRecords.RetrieveStructure()


                        Me.Cursor = Cursors.Default
                        ApplyGridSettings()
                        Me.ReSetControls()


                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Updates the record
    ''' </summary>
    ''' <remarks>This method first calls the Validate method
    ''' of the form, which fills the model property of the form.
    ''' After that it calls the update method of the DAL class
    ''' and reloads the updated prices into the grid.
    ''' </remarks>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

        Try
            ' Passing Save mode makes IsValidate tag each price with the "Update" action.
            If IsValidate(EnumDataMode.Save) Then
                Dim objSetProduceRetailPriceDAL As New DAL.SetProduceRetailPriceDAL
                Dim intResult As DialogResult
                intResult = System.Windows.Forms.DialogResult.Yes

                ' Unlike Save, this confirmation is always shown, whatever
                ' gblnShowSaveConfirmationMessages is set to.
                intResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)

                If intResult = DialogResult.Yes Then

                    ' The reload below repeats Save's query for the ids in strProductItemIDs.
                    If objSetProduceRetailPriceDAL.Update(mobjModel) Then

                        '' Populate the record and with that record
                        'updating the DataGrid
                        Dim objDataTable As DataTable
                        Dim stbBusy As New StringBuilder

                        Me.Cursor = Cursors.WaitCursor

                        stbBusy.AppendLine(" SELECT  tblDefProductPrice.product_price_id,tblDefProductPrice.product_Item_id, ")
                        stbBusy.AppendLine(IIf(CType(GetSystemConfigurationValue("product_code_only"), Boolean) = True, "  tblDefProducts.Product_number  AS [Product Code] ", " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code]") & " ,")
                        stbBusy.AppendLine(" tblDefProducts.item_name as [Name],tblDefProductPrice.start_date as [Price Date], tblDefProductPrice.product_price as [Existing Price], Isnull(tblProductItem.Avg_Cost_Price,0) as [Cost Price]")
                        stbBusy.AppendLine(" FROM tblDefProductPrice INNER JOIN ")
                        stbBusy.AppendLine(" tblProductItem ON tblDefProductPrice.product_item_id = tblProductItem.Product_Item_ID INNER JOIN ")
                        stbBusy.AppendLine(" tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN ")
                        stbBusy.AppendLine(" tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN ")
                        stbBusy.AppendLine(" tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id ")
                        stbBusy.AppendLine(" Where tbldefProductPrice.end_date is null ")
                        stbBusy.AppendLine(" AND tblProductItem.Product_Item_ID In (" & strProductItemIDs & ")")
                        stbBusy.AppendLine(" Order by tblDefProductPrice.start_date ")

                        Dim rptDAL As New DAL.ShopSalesReportDAL

                        objDataTable = rptDAL.GetRecords(stbBusy.ToString)

                        objDataTable.Columns.Add("New Price", GetType(System.Double))

                        Me.grdAllRecords.DataSource = Nothing
                        Me.grdAllRecords.DataSource = objDataTable
                        Me.grdAllRecords.RetrieveStructure()


                        Me.Cursor = Cursors.Default
                        ApplyGridSettings()
                        ' The after-update message depends on its own global flag; Save shows no
                        ' message after success.
                        If gblnShowAfterUpdateMessages Then
                            ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))

                        End If

                    End If

                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Deletes the record
    ''' </summary>
    ''' <remarks>Deleting is not used on this screen.</remarks>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function

#End Region

#Region " Enum "
    ''' <summary>
    ''' Holds the names of the controls this form's security grants, loaded in Load; ApplySecurity
    ''' disables a button when its name has no entry here.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    Private strQry As String = String.Empty
#End Region

#Region " Events "


    Private Sub ShowResult()
        Try
            '' Populate the record and with that record
            'updating the DataGrid
            Dim objDataTable As DataTable
            Dim stbBusy As New StringBuilder

            Me.Cursor = Cursors.WaitCursor

            ' Loads every open price (end_date null) that matches the report criteria, with the
            ' same columns as the Save and Update reload queries.
            stbBusy.AppendLine("SELECT  tblDefProductPrice.product_price_id,tblDefProductPrice.product_Item_id, ")
            stbBusy.AppendLine(IIf(CType(GetSystemConfigurationValue("product_code_only"), Boolean) = True, "  tblDefProducts.Product_number  AS [Product Code] ", " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code]") & " ,")
            stbBusy.AppendLine(" tblDefProducts.item_name as [Name],tblDefProductPrice.start_date as [Price Date], tblDefProductPrice.product_price as [Existing Price], Isnull(tblProductItem.Avg_Cost_Price,0) as [Cost Price]")
            stbBusy.AppendLine("FROM         tblDefProductPrice INNER JOIN")
            stbBusy.AppendLine("   tblProductItem ON tblDefProductPrice.product_item_id = tblProductItem.Product_Item_ID INNER JOIN")
            stbBusy.AppendLine("tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN")
            stbBusy.AppendLine("tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN")
            stbBusy.AppendLine("tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id")
            stbBusy.AppendLine("Where tbldefProductPrice.end_date is null ")
            ' When the criteria control builds no WHERE text, no extra filter is added and every
            ' open price is returned.
            stbBusy.AppendLine(IIf(UiCtrlReportCriteria1.WhereString.Length > 0, " AND " & Me.UiCtrlReportCriteria1.WhereString, ""))
            stbBusy.AppendLine(" Order by tblDefProductPrice.start_date ")

            Dim rptDAL As New DAL.ShopSalesReportDAL

            objDataTable = rptDAL.GetRecords(stbBusy.ToString)
            ' The empty New Price column becomes the eighth column, matching EnumGrid.NewPrice.
            objDataTable.Columns.Add("New Price", GetType(System.Double))


            Me.grdAllRecords.DataSource = Nothing
            Me.grdAllRecords.DataSource = objDataTable
            Me.grdAllRecords.RetrieveStructure()
            ' The form switches to the change-price tab and applies grid settings only when rows
            ' were found; otherwise it shows a no-records message and stays on the current tab.
            If Not objDataTable Is Nothing Then
                If objDataTable.Rows.Count > 0 Then
                    Me.TabPriceChange.SelectTab(TabPgChangePrice)

                    Me.Cursor = Cursors.Default
                    ApplyGridSettings()

                Else
                    ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    Me.Cursor = Cursors.Default
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub ApplyPrice()

        Try
            ' DoEvents lets the progress bar paint before the loops begin, and each row's DoEvents
            ' keeps the window responsive on large grids.
            ShowProgressBar("", Nothing)
            System.Windows.Forms.Application.DoEvents()
            ' SelectedIndex is matched against EnumCboActions, so the combo's row order decides
            ' which formula runs.
            Select Case cboActions.SelectedIndex
                Case EnumCboActions.Per_Of_RetailPrice
                    Dim objgridrow As Janus.Windows.GridEX.GridEXRow
                    For Each objgridrow In grdAllRecords.GetRows
                        System.Windows.Forms.Application.DoEvents()
                        ' Committing each cell through BeginEdit and EndEdit writes it to the
                        ' bound DataRow, marking the row modified so that FillModel's GetChanges
                        ' includes it.
                        objgridrow.BeginEdit()
                        ' The value is a percentage of the existing price, so 110 on a price of
                        ' 200 gives 200 * 110 / 100 = 220, and 90 gives 180. The string operands
                        ' are turned into numbers by Visual Basic's late-bound arithmetic.
                        objgridrow.Cells(EnumGrid.NewPrice).Value = Math.Round(objgridrow.Cells(EnumGrid.ProductPrice).Value.ToString * txtValue.Text / 100, gintAmountRound)
                        objgridrow.EndEdit()
                    Next
                Case EnumCboActions.Per_Of_CostPrice
                    Dim objgridrow As Janus.Windows.GridEX.GridEXRow
                    For Each objgridrow In grdAllRecords.GetRows
                        System.Windows.Forms.Application.DoEvents()
                        objgridrow.BeginEdit()
                        ' Same percentage rule applied to the cost price: a cost of 80 with a
                        ' value of 150 gives 120.
                        objgridrow.Cells(EnumGrid.NewPrice).Value = Math.Round(objgridrow.Cells(EnumGrid.CostPrice).Value.ToString * txtValue.Text / 100, gintAmountRound)
                        objgridrow.EndEdit()
                    Next
                Case EnumCboActions.Flate_Increament
                    Dim objgridrow As Janus.Windows.GridEX.GridEXRow
                    For Each objgridrow In grdAllRecords.GetRows
                        System.Windows.Forms.Application.DoEvents()
                        objgridrow.BeginEdit()
                        ' Flat increase: an existing price of 200 with a value of 15 gives 215.
                        objgridrow.Cells(EnumGrid.NewPrice).Value = Math.Round(CDbl(objgridrow.Cells(EnumGrid.ProductPrice).Value.ToString) + CDbl(txtValue.Text), gintAmountRound)
                        objgridrow.EndEdit()
                    Next
                Case EnumCboActions.Flate_Decreament
                    Dim objgridrow As Janus.Windows.GridEX.GridEXRow
                    For Each objgridrow In grdAllRecords.GetRows
                        System.Windows.Forms.Application.DoEvents()
                        objgridrow.BeginEdit()
                        ' Flat decrease: 200 minus 15 gives 185. A value larger than the price
                        ' gives a negative result, so 10 - 15 = -5.
                        objgridrow.Cells(EnumGrid.NewPrice).Value = Math.Round(objgridrow.Cells(EnumGrid.ProductPrice).Value.ToString - txtValue.Text, gintAmountRound)
                        objgridrow.EndEdit()
                    Next
                ' btnGeneratePrice already stops the placeholder choice, so this branch is reached
                ' only for an index outside the four actions.
                Case Else
                    ShowInformationMessage(GetMessageString("gMsgActionRequired"))
                    Me.cboActions.Focus()
            End Select
            ' Settings are applied again after the rows are edited.
            ApplyGridSettings("AllRecords")
        Catch ex As Exception
            Throw ex
        Finally
            ' The progress bar is closed even when a formula throws, for example on a non-numeric
            ' cell.
            EndProgressBar(Nothing)
        End Try
    End Sub

    Private Sub frmShopSalesReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The security list must be loaded before ApplySecurity, which reads it, and the
            ' combos must be filled before SelectVal can be selected by index.
            mobjControlList = GetFormSecurityControls(Me.Name)
            Me.FillCombos()
            Me.SetConfigurationBaseSetting()
            Me.ApplySecurity(EnumDataMode.New)
            Me.UiCtrlReportCriteria1.ConfigureControl()

            Me.cboActions.SelectedIndex = EnumCboActions.SelectVal
            Me.txtValue.Text = String.Empty

            ' Sorting stays off until the first result is bound; ApplyGridSettings switches it on.
            Me.grdAllRecords.AutomaticSort = False

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            SetShopComboOnMDI(False)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' One handler serves six buttons and picks the action by comparing the sender's name.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click, btnSave.Click, btnNew.Click, btnExit.Click, btnDelete.Click, btnCancel.Click
        Try
            Dim objButton As System.Windows.Forms.Button

            objButton = CType(sender, System.Windows.Forms.Button)
            If objButton.Name = Me.btnNew.Name Then
                ReSetControls()

            ElseIf objButton.Name = Me.btnSave.Name Then
                ' The rdbNew option decides whether the changed prices are inserted (Save) or
                ' applied as updates (Update).
                If rdbNew.Checked Then
                    Save()
                Else
                    Update()
                End If
            ElseIf objButton.Name = Me.btnUpdate.Name Then
            ElseIf objButton.Name = Me.btnDelete.Name Then
                Me.Delete()
            ElseIf objButton.Name = Me.btnCancel.Name Then
            ElseIf objButton.Name = Me.btnExit.Name Then
                Me.Close()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        Finally
            ' mobjModel is cleared after every button click, whatever the outcome, so a later save
            ' always rebuilds it through IsValidate.
            mobjModel = Nothing
        End Try
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click, btnNext.Click, btnLast.Click, btnFirst.Click


    End Sub


    Private Sub frmDefCity_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try


            ' Ctrl+X closes the form only when btnExit is enabled, and Ctrl+S saves only when
            ' btnSave is enabled, so the keys follow the same security state as the buttons. This
            ' path does not clear mobjModel afterwards.
            If e.Control And e.KeyCode = Keys.X Then
                If Me.btnExit.Enabled = True Then
                    Me.Close()
                End If

                '' Handle Ctrl+S For Saving 
            ElseIf e.Control And e.KeyCode = Keys.S Then
                If Me.btnSave.Enabled = True Then
                    If rdbNew.Checked Then
                        Save()

                    Else
                        Update()
                    End If
                End If

            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopSalesReport_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub
  
#End Region

    Private mobjModel As List(Of Model.SetProductRetailPrice)
    Private strProductItemIDs As String

    ''' <summary>
    ''' Resets the action and value so that old settings are not applied to the new result.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveNext.Click
        Try
            Me.cboActions.SelectedIndex = EnumCboActions.SelectVal
            Me.txtValue.Text = String.Empty
            ' When no line item is chosen, the first entry in the list is selected before the
            ' query runs, so the criteria control never runs without a line item.
            If Me.UiCtrlReportCriteria1.lstLineItems.SelectedIDs = String.Empty Then
                Me.UiCtrlReportCriteria1.lstLineItems.ListItem.SelectedIndex = 0
            End If
            ShowResult()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub txtProduct_GetProduct(ByVal sender As uiCtrlProductCode) Handles txtProduct.GetProduct
        Try
            Dim dtData As DataTable
            ' This assumes a DataTable is already bound, from ShowResult or a reload after saving.
            dtData = CType(Me.grdAllRecords.DataSource, DataTable)
            ' On first use a primary-key unique constraint is put on column 1 (product_Item_id),
            ' so adding the same item twice raises a constraint error instead of creating a
            ' duplicate row.
            If dtData.Constraints.Count = 0 Then
                Dim objUniconst As UniqueConstraint
                objUniconst = New UniqueConstraint("ItemID", dtData.Columns(1), True)
                dtData.Constraints.Add(objUniconst)

            End If
            ' A product already in the grid is only made the current row, and no query is run for
            ' it.
            If dtData.Select("Product_Item_ID=" & sender.ProductItemID).Length > 0 Then
                Me.grdAllRecords.Row = Me.grdAllRecords.GetRow(dtData.Select("Product_Item_ID=" & sender.ProductItemID)(0)).Position
                Return
            End If
            Try
                Dim dtRecord As DataTable
                Dim drData As DataRow
                Dim stbBusy As New StringBuilder

                Me.Cursor = Cursors.WaitCursor

                stbBusy.AppendLine(" SELECT  tblDefProductPrice.product_price_id,tblDefProductPrice.product_Item_id, ")
                stbBusy.AppendLine(IIf(CType(GetSystemConfigurationValue("product_code_only"), Boolean) = True, "  tblDefProducts.Product_number  AS [Product Code] ", " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code]") & " ,")
                stbBusy.AppendLine(" tblDefProducts.item_name as [Name],tblDefProductPrice.start_date as [Price Date], tblDefProductPrice.product_price as [Existing Price], Isnull(tblProductItem.Avg_Cost_Price,0) as [Cost Price]")
                stbBusy.AppendLine(" FROM tblDefProductPrice INNER JOIN ")
                stbBusy.AppendLine(" tblProductItem ON tblDefProductPrice.product_item_id = tblProductItem.Product_Item_ID INNER JOIN ")
                stbBusy.AppendLine(" tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN ")
                stbBusy.AppendLine(" tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN ")
                stbBusy.AppendLine(" tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id ")
                stbBusy.AppendLine(" Where tbldefProductPrice.end_date is null ")

                ' Fetches the open price row for this one item. If the item has no row without an
                ' end date, Rows(0) below throws and the exception is rethrown to the caller.
                stbBusy.AppendLine(" AND tblProductItem.Product_Item_ID = " & sender.ProductItemID & " ")

                stbBusy.AppendLine(" Order by tblDefProductPrice.start_date ")

                Dim rptDAL As New DAL.ShopSalesReportDAL

                dtRecord = rptDAL.GetRecords(stbBusy.ToString)

                dtRecord.Columns.Add("New Price", GetType(System.Double))

                ' The new row copies the query's first row column by column and sets New Price to
                ' 0. As an added row it is always picked up by GetChanges, so saving without
                ' generating a price sends a price of 0 for it.
                drData = dtData.NewRow

                drData("product_price_id") = dtRecord.Rows(0).Item("product_price_id").ToString
                drData("product_Item_id") = dtRecord.Rows(0).Item("product_Item_id").ToString
                drData("Product Code") = dtRecord.Rows(0).Item("Product Code").ToString
                drData("Name") = dtRecord.Rows(0).Item("Name").ToString
                drData("Price Date") = dtRecord.Rows(0).Item("Price Date").ToString
                drData("Existing Price") = dtRecord.Rows(0).Item("Existing Price").ToString
                drData("Cost Price") = dtRecord.Rows(0).Item("Cost Price").ToString
                drData("New Price") = 0
                dtData.Rows.Add(drData)

                Me.grdAllRecords.DataSource = dtData
                Me.grdAllRecords.RetrieveStructure()
                ApplyGridSettings()

                Me.Cursor = Cursors.Default

                ' Moves the grid to the row just added, found by its index in the table.
                Me.grdAllRecords.Row = dtData.Rows.IndexOf(dtData.Select("Product_Item_ID=" & sender.ProductItemID)(0))

            Catch ex As Exception
                Throw ex
            End Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub txtValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValue.TextChanged
        ' Any non-numeric text empties the box, so "12a" is cleared while "1.5" and "-5" stay. The
        ' empty string that results is not numeric either, and btnGeneratePrice reports it as a
        ' missing value.
        If Not IsNumeric(Me.txtValue.Text.Trim) Then
            Me.txtValue.Text = ""
        End If
    End Sub

    Private Sub btnGeneratePrice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGeneratePrice.Click
        Try
            ' The checks run in a fixed order: no bound data, then cost rights for the cost
            ' action, then a missing value, then the placeholder action. Only when all pass does
            ' ApplyPrice run.
            If Me.grdAllRecords.DataSource Is Nothing Then
                Exit Sub
            End If
            If cboActions.SelectedIndex = EnumCboActions.Per_Of_CostPrice Then
                If Not gObjUserInfo.IsCostUser Then
                    ShowInformationMessage(GetMessageString("gMsgCostUser"))
                Me.cboActions.Focus()
                Return
                End If
            End If
            If txtValue.Text.Trim = "" Or txtValue.Text.Trim = String.Empty Then
                ShowInformationMessage(GetMessageString("gMsgValueRequired"))
                txtValue.Focus()
                Exit Sub
            End If
            If cboActions.SelectedIndex = EnumCboActions.SelectVal Then
                ShowInformationMessage(GetMessageString("gMsgActionRequired"))
                Me.cboActions.Focus()
                Return
            Else
                ApplyPrice()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
        End Try
    End Sub
End Class
