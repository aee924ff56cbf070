' Lets the user block or unblock product items at chosen shops, and shows the blocked items in two
' grids, one by product and one by shop. Picking a line item fills the product, size and
' combination lists. Save runs IsValidate, which calls FillModels to turn the selected products,
' sizes, combinations and shops into a BlockProducts model, then passes that model to
' BlockProductsDAL.Add and reloads the grids and buttons. The model is state shared between
' validation and saving, and each button click discards it, so every save rebuilds it.
' GetAllRecords builds its SQL from the selected IDs and binds the active tab's grid, which also
' becomes the grid bar's target for export and print.
Imports System.Data.SqlClient
Imports Utility
Imports Model
Imports DAL
Imports Janus.Windows.GridEX
Imports SMSUtility
Imports SMSUtility.ModuleSMSFunctions

Public Class frmBlockProducts
    Implements IGeneral

#Region "Messages"

#End Region

#Region "Constants"

    ''' <summary>
    ''' Names of the controls the current user may use on this form, loaded in Load; a key that
    ''' returns Nothing keeps that button disabled in ApplySecurity.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Built by FillModels during validation and read by Save; the button click handler sets it
    ''' back to Nothing after every click.
    ''' </summary>
    Dim mobjModel As Model.BlockProducts
    Const SECURITY_BUTTON_SAVE As String = "btnSave"
    Const SECURITY_BUTTON_UPDATE As String = "btnUpdate"
    Const SECURITY_BUTTON_DELETE As String = "btnDelete"
    Const SECURITY_BUTTON_EXPORT As String = "btnExport"
    Const SECURITY_BUTTON_PRINT As String = "btnPrint"


#End Region

#Region "Class Specific Variables"
    Dim intPkId As Integer
    ''' <summary>
    ''' Comma-separated product item IDs from the last FillModels run, e.g. matched rows 12, 15 and
    ''' 20 give "12,15,20".
    ''' </summary>
    Dim strItemsIds As String = String.Empty
#End Region

    ''' <summary>
    ''' Both grids always get a total row, but only the grid whose name matches Condition becomes
    ''' editable and gets its captions, so an empty Condition changes the totals alone.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            grdProductWise.TotalRow = InheritableBoolean.True
            grdShopWise.TotalRow = InheritableBoolean.True
            If Condition = grdProductWise.Name Then
                grdProductWise.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
                ApplyGridCaptions(Me.Name, "grdProductWise", grdProductWise, "")
            ElseIf Condition = grdShopWise.Name Then
                grdShopWise.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
                ApplyGridCaptions(Me.Name, "grdShopWise", grdShopWise, "")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Enables the record buttons for the given mode, then turns off export and print on the grid
    ''' bar when the security list lacks them.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' Modes are compared by their enum names, not by value.
            If Mode.ToString = Utility.EnumDataMode.View.ToString Then

                Me.btnNew.Enabled = False
                Me.btnSave.Enabled = False

                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False

                Me.btnCancel.Enabled = False
                ' View mode passes Edit so the navigation buttons stay enabled while every record
                ' button is off.
                SetNavigationButtons(EnumDataMode.Edit)

            ElseIf Mode.ToString = Utility.EnumDataMode.Save.ToString Then

                Me.btnNew.Enabled = False
                ' Save is enabled only when the user's security list contains the save button's
                ' name.
                If mobjControlList(SECURITY_BUTTON_SAVE) Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If

                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False

                Me.btnCancel.Enabled = False
                SetNavigationButtons(Mode)

            ElseIf Mode.ToString = Utility.EnumDataMode.Edit.ToString Then

                Me.btnNew.Enabled = False
                Me.btnSave.Enabled = False
                If mobjControlList(SECURITY_BUTTON_UPDATE) Is Nothing Then
                    Me.btnUpdate.Enabled = False
                Else
                    Me.btnUpdate.Enabled = True
                End If

                If mobjControlList(SECURITY_BUTTON_DELETE) Is Nothing Then
                    btnDelete.Enabled = False
                Else
                    btnDelete.Enabled = True
                End If

                Me.btnCancel.Enabled = False
                SetNavigationButtons(Mode)

            ElseIf Mode.ToString = Utility.EnumDataMode.DeleteMode.ToString Then
                Me.btnNew.Enabled = True
                Me.btnSave.Enabled = False

                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False

                Me.btnCancel.Enabled = False
                SetNavigationButtons(Mode)

            End If

            ' Export and print are only ever turned off here, never on, so when permitted they
            ' keep whatever state the grid bar already had.
            If mobjControlList(SECURITY_BUTTON_EXPORT) Is Nothing Then
                Me.UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList(SECURITY_BUTTON_PRINT) Is Nothing Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
            End If


            ' This runs after every mode branch, so Delete ends up disabled whatever the Mode or
            ' the security list says.
            btnDelete.Enabled = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function

    ''' <summary>
    ''' Fills the line item list from a copy of the cached project line items, so the added column
    ''' and the removed row leave the shared cached table unchanged.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

        Try
            Dim dtbTemp As DataTable
            Dim dtvTemp As DataView

            dtbTemp = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.ProjectProductLineItems.ToString), DataTable).Copy


            ' Computed column that joins code and name, e.g. code "AB" and line item "Shoes" give
            ' "(AB)   Shoes" with three spaces.
            dtbTemp.Columns.Add("Name", GetType(System.String), "'(' + [Product Code] + ')   ' + [Line Item Name]")
            ' The cached table can start with the combo placeholder row; it is dropped so it
            ' cannot be chosen as a line item.
            If dtbTemp.Rows(0).Item("Line Item Name") = gstrComboZeroIndexString Then
                dtbTemp.Rows.RemoveAt(0)
            End If

            dtvTemp = dtbTemp.DefaultView
            ' The view is bound instead of the table so the sort applies: sort order first, then
            ' the built name.
            dtvTemp.Sort = "[Sort Order], Name"

            'Line Item
            lstLineItems.DisplayMember = dtbTemp.Columns("Name").ColumnName
            lstLineItems.ValueMember = dtbTemp.Columns("Line Item ID").ColumnName
            lstLineItems.DataSource = dtvTemp
            ' Selecting the first entry raises SelectedIndexChanged, which loads the product, size
            ' and combination lists before Load calls GetAllRecords.
            If lstLineItems.Items.Count > 0 Then
                lstLineItems.SelectedIndex = 0
            End If
            lstShops.ConfigureControl()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

        Try


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Builds mobjModel from the selected lists and returns True; it returns False, after showing a
    ''' message, when no product item matches the selection.
    ''' </summary>
    Public Function FillModels() As Boolean

        Try
            Dim dt As DataTable
            Dim dtRecords As DataView
            Dim objDal As New DAL.ProductDAL
            dt = objDal.GetProductHelpList(EnumProductHelpFor.NotApplicableProduct, Nothing, 0, "")
            dtRecords = dt.DefaultView


            ' Each SelectedIDs value is a comma-separated list placed in an IN filter, so products
            ' "4,9", size "2" and combinations "1,3" keep every item whose product, size and
            ' combination are all in those sets.
            dtRecords.RowFilter = " [Product ID] in (" & lstCodes.SelectedIDs & ") AND " & _
                                       " [Size ID] In (" & lstSizes.SelectedIDs & ") AND [Combinition ID] IN (" & lstCombinitions.SelectedIDs & ")"
            ' An empty match shows the size-not-existing message and returns False, which makes
            ' IsValidate fail too.
            If dtRecords.Count = 0 Then
                ShowErrorMessage(GetMessageString("gMsgSizeNotExisitsValidation"))
                Return False
            End If
            ' A fresh model and a reset ID string on each run keep items and shops from an earlier
            ' call out of this one.
            mobjModel = New Model.BlockProducts
            mobjModel.ItemIds = New List(Of ProductItem)
            strItemsIds = String.Empty
            ' Each matching item goes into the model both as a ProductItem and as part of the
            ' comma-separated string, in the same row order.
            For index As Integer = 0 To dtRecords.Count - 1
                Dim mObjProductItem As New Model.ProductItem
                mObjProductItem.ProductItemID = dtRecords(index)("Product Item ID")
                mobjModel.ItemIds.Add(mObjProductItem)
                If strItemsIds.Length = 0 Then
                    strItemsIds = dtRecords(index)("Product Item ID")
                Else
                    strItemsIds = strItemsIds & "," & dtRecords(index)("Product Item ID")
                End If
            Next
            mobjModel.CommaSeparatedItems = strItemsIds
            mobjModel.Shops = New List(Of Shop)
            ' Each selected shop ID becomes a Shop, e.g. "3,7" gives two shops; IsValidate has
            ' already required at least one selected shop before this runs.
            For Each strShop As String In lstShops.SelectedIDs.Split(","c)
                Dim MobjShop As New Model.Shop
                MobjShop.ShopID = CInt(strShop)
                mobjModel.Shops.Add(MobjShop)
            Next
            mobjModel.CommasSeparatedShops = lstShops.SelectedIDs
            mobjModel.ActivityLog.ShopID = -1
            mobjModel.ActivityLog.ScreenTitle = Me.TabPgBlockProducts.Text
            mobjModel.ActivityLog.LogGroup = "Inventory Mgmt"
            mobjModel.ActivityLog.UserID = gObjUserInfo.UserID
            mobjModel.BlockProducts = Me.chkBlock.Checked
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Reloads only the grid of the selected tab from the blocked-products table, and does nothing
    ''' when that tab's driving list has no selection.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            ' With the product_code_only setting the user picks products alone, so every size and
            ' combination is selected to cover all of their items.
            If Convert.ToBoolean(GetSystemConfigurationValue("product_code_only")) Then
                lstSizes.SelectAll()
                lstCombinitions.SelectAll()
            End If
            Dim strSQL As String = String.Empty
            If Me.TabResults.SelectedTab Is Me.TabPgProductWise Then
                If lstCodes.ListItem.SelectedItems.Count > 0 Then
                    ' A selected product with no size selected shows a message and leaves the grid
                    ' unchanged.
                    If lstSizes.SelectedIDs.Length = 0 Then
                        ShowErrorMessage(GetMessageString("gMsgSizeReqValidation"))
                        lstSizes.ListItem.Focus()
                        Exit Sub
                    End If
                    ' Blocked rows are joined to product, size and shop, and combinations are
                    ' left-joined and shown as an empty Colour when missing. The combination
                    ' filter is added only when some combinations are selected; when it is, items
                    ' without a combination drop out because their joined ID is NULL.
                    strSQL = " SELECT tblDefProducts.item_name" & " " & " as [Product Name], tblDefProducts.Product_number as [Product No.], " & _
                            "tblDefSizes.field_code" & " " & "AS [Size] , " & _
                            "isnull(tblDefCombinitions.field_code,'') AS Colour, '(' + tblDefShops.shop_code + ')   ' + tblDefShops.shop_name AS Shop" & _
                            " FROM         tblProductsBlocked INNER JOIN " & _
                            " tblProductItem ON tblProductsBlocked.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " & _
                            " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " & _
                            " tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " & _
                            " tblDefShops ON tblProductsBlocked.Shop_ID = tblDefShops.shop_id LEFT OUTER JOIN " & _
                            " tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id " & _
                            " WHERE tblProductItem.Product_ID IN (" & lstCodes.SelectedIDs & ")" _
                            & " AND tblProductItem.Size_ID IN (" & _
                            lstSizes.SelectedIDs & ")" & IIf(lstCombinitions.SelectedIDs.Length = 0, "", " AND tblDefCombinitions.Combinition_ID IN (" & lstCombinitions.SelectedIDs & ")") & " ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefSizes.sort_order, tblDefSizes.field_code," & _
                              " tblDefCombinitions.sort_order , tblDefCombinitions.field_code"
                    ' RetrieveStructure rebuilds the columns from the new table before captions
                    ' and totals are applied, and the grid bar is then pointed at this grid for
                    ' export and print.
                    grdProductWise.DataSource = New DALReports().GetDataTable(strSQL)
                    grdProductWise.RetrieveStructure()
                    ApplyGridSettings(grdProductWise.Name)
                    Me.UiCtrlGridBar1.MyGrid = grdProductWise
                End If
            Else
                ' The shop-wise view filters by shop only, listing every blocked item of the
                ' selected shops, ordered by shop, then product, size and combination.
                If lstShops.ListItem.SelectedItems.Count > 0 Then
                    strSQL = "SELECT '(' + tblDefShops.shop_code + ')   ' + tblDefShops.shop_name AS Shop, tblDefProducts.item_name AS [Product Name], tblDefProducts.Product_number as [Product No.], tblDefSizes.field_code  as [Size]," & _
                    " isnull(tblDefCombinitions.field_code,'') AS Colour  FROM         tblProductsBlocked INNER JOIN" & _
                        " tblProductItem ON tblProductsBlocked.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " & _
                        " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " & _
                        " tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " & _
                        " tblDefShops ON tblProductsBlocked.Shop_ID = tblDefShops.shop_id LEFT OUTER JOIN " & _
                        " tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id " & _
                              " WHERE tblProductsBlocked.Shop_ID IN (" & lstShops.SelectedIDs & ") ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ')   ' + tblDefShops.shop_name, tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefSizes.sort_order , tblDefSizes.field_code, tblDefCombinitions.sort_order, tblDefCombinitions.field_code"
                    grdShopWise.DataSource = New DALReports().GetDataTable(strSQL)
                    grdShopWise.RetrieveStructure()
                    ApplyGridSettings(grdShopWise.Name)
                    Me.UiCtrlGridBar1.MyGrid = grdShopWise
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Checks the lists in a fixed order, stops at the first empty one and focuses it; Return
    ''' Nothing yields False in a Boolean function. When every check passes it builds the model, so
    ''' a True result also means mobjModel is ready for Save.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

        Try

            If lstLineItems.SelectedItems.Count = 0 Then
                ShowErrorMessage(GetMessageString("gMsgNoLineItemsSelected"))
                lstLineItems.Focus()
                Return Nothing
            ElseIf lstCodes.ListItem.SelectedItems.Count = 0 Then
                ShowErrorMessage(GetMessageString("gMsgNoProductSelected"))
                lstCodes.ListItem.Focus()
                Return Nothing
            ElseIf lstSizes.ListItem.SelectedItems.Count = 0 Then
                ShowErrorMessage(GetMessageString("gMsgNoSizeSelected"))
                lstSizes.ListItem.Focus()
                Return Nothing
            ElseIf lstCodes.ListItem.SelectedItems.Count > 0 AndAlso lstCombinitions.ListItem.SelectedItems.Count = 0 Then
                ShowErrorMessage(GetMessageString("gMsgSelectProCombination"))
                lstCombinitions.ListItem.Focus()
                Return Nothing
            ElseIf lstShops.ListItem.SelectedItems.Count = 0 Then
                ShowErrorMessage(GetMessageString("gMsgShopSelectionValidation"))
                lstShops.ListItem.Focus()
                Return Nothing
            Else
                ' Repeats the product_code_only select-all so the model covers every size and
                ' combination of the chosen products.
                If Convert.ToBoolean(GetSystemConfigurationValue("product_code_only")) Then
                    lstSizes.SelectAll()
                    lstCombinitions.SelectAll()
                End If
                If FillModels() = False Then
                    IsValidate = False
                Else
                    IsValidate = True
                End If

            End If
        Catch ex As Exception
            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' Returns the buttons to the Save state and points the grid bar at the visible tab's grid; the
    ''' list selections are left as they are.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            ApplySecurity(EnumDataMode.Save)
            If Me.TabResults.SelectedTab Is Me.TabPgProductWise Then

                UiCtrlGridBar1.MyGrid = grdProductWise
            Else
                UiCtrlGridBar1.MyGrid = grdShopWise
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Validation builds mobjModel first. The user is asked to confirm only when confirmation
    ''' messages are on; otherwise the answer counts as Yes. After a successful add, both the grid
    ''' and the buttons are refreshed.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If IsValidate(EnumDataMode.Save) Then

                Dim result As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    result = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                If result = Windows.Forms.DialogResult.Yes Then
                    Dim objDal As New DAL.BlockProductsDAL

                    If objDal.Add(mobjModel) = True Then
                        Save = True

                        Me.GetAllRecords()
                        Me.ReSetControls()

                    End If
                End If
            End If

        Catch ex As Exception
            ' Duplicate-name and duplicate-code errors are recognised by their message text and
            ' shown to the user, and Save returns False; any other error goes on to the caller.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
            Else
                Throw ex
            End If

        End Try
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub

    ''' <summary>
    ''' Only Save and Edit change the navigation buttons; any other mode leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try


            If Mode = EnumDataMode.Save Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Edit Then
                Me.btnFirst.Enabled = True
                Me.btnPrevious.Enabled = True
                Me.btnNext.Enabled = True
                Me.btnLast.Enabled = True

            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
    End Function

    Private Sub frmBlockProducts_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmSetProductStatus_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    ''' <summary>
    ''' Security controls must load first because ReSetControls calls ApplySecurity, which reads
    ''' them, and FillCombos must come before GetAllRecords so the lists already hold items.
    ''' </summary>
    Private Sub frmSetProductStatus_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)

            FillCombos()
            Me.GetAllRecords()

            Me.ReSetControls()


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' One handler serves all the record buttons and picks the action by the sender's name.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnNew.Click, btnUpdate.Click, btnCancel.Click, btnDelete.Click, btnExit.Click
        Try
            Dim btn As Button = sender
            If btn.Name = btnNew.Name Then
                Me.ReSetControls()
            ElseIf btn.Name = btnSave.Name Then
                Me.Save()
            ElseIf btn.Name = btnUpdate.Name Then
                Me.Update()
            ElseIf btn.Name = btnDelete.Name Then
                Me.Delete()
            ElseIf btn.Name = btnCancel.Name Then
            ElseIf btn.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' The model is cleared after every button click, so Save always relies on IsValidate
            ' to rebuild it.
            mobjModel = Nothing
        End Try
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Try
            Dim btn As Button = sender
            If btn.Name = btnFirst.Name Then
            ElseIf btn.Name = btnPrevious.Name Then
            ElseIf btn.Name = btnNext.Name Then
            ElseIf btn.Name = btnLast.Name Then
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' In each test, = binds tighter than And, so each test means Control is held and the key
    ''' matches. Each shortcut runs only while its button is enabled, so the shortcuts follow the
    ''' same security state as the buttons.
    ''' </summary>
    Private Sub frmSetProductStatus_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then
                If Me.btnSave.Enabled = True Then
                    Me.Save()
                End If

            ElseIf e.Control And e.KeyCode = Keys.U Then
                If Me.btnUpdate.Enabled = True Then
                    Me.Update()
                End If

            ElseIf e.Control And e.KeyCode = Keys.D Then
                If Me.btnDelete.Enabled = True Then
                    Me.Delete()
                End If

            ElseIf e.Control And e.KeyCode = Keys.N Then
                If Me.btnNew.Enabled = True Then
                    ReSetControls()
                End If

            ElseIf e.Control And e.KeyCode = Keys.E Then

            ElseIf e.Control And e.KeyCode = Keys.X Then
                If Me.btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Reloads the product, size and combination lists for the chosen line item and limits the
    ''' product code control to that line item; products with status 0 are left out.
    ''' </summary>
    Private Sub lstLineItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLineItems.SelectedIndexChanged
        Try
            Dim objDAL As New DALReports
            Dim dt As DataTable

            Dim strSQL As String = " SELECT DISTINCT '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name" & " " & "as [Product_number], tblDefProducts.product_id" & " " & _
                "FROM tblDefProducts INNER JOIN tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id " & " " & _
                "WHERE (tblDefProducts.status <> 0 and tblDefLineItems.line_item_id in (" & lstLineItems.SelectedValue & "))" & _
                 " ORDER BY '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name"
            dt = objDAL.GetDataTable(strSQL)

            lstCodes.ListItem.DisplayMember = "Product_number"
            lstCodes.ListItem.ValueMember = "product_id"
            lstCodes.ListItem.DataSource = dt

            ' Captions carry the line item code and then the size code and name, e.g. codes "AB"
            ' and "M" with name "Medium" give "(AB)   (M)   Medium".
            strSQL = "SELECT     '(' + tblDefLineItems.product_code + ')   ' + '(" & _
            "' + tblDefSizes.field_code + ')   ' + tblDefSizes.field_name AS Sizes" & _
            ", tblDefSizes.size_id" & _
                " FROM         tblDefSizes INNER JOIN" & _
                              "                       tblDefLineItems ON tblDefSizes.line_item_id = tblDefLineItems.line_item_id" & _
                              " WHERE     (tblDefLineItems.line_item_id IN (" & lstLineItems.SelectedValue & ")) ORDER BY tblDefLineItems.sort_order, tblDefLineItems.field_name, tblDefSizes.sort_order, tblDefSizes.field_name"
            objDAL = New DALReports
            dt = objDAL.GetDataTable(strSQL)

            lstSizes.ListItem.DisplayMember = "Sizes"
            lstSizes.ListItem.ValueMember = "size_id"
            lstSizes.ListItem.DataSource = dt

            strSQL = " select '(' + tblDefLineItems.product_code + ')   ' + '(" & _
            "' + tblDefCombinitions.field_code + ')   ' + tblDefCombinitions.field_name AS field_name, tblDefCombinitions.combinition_id" & _
            " FROM         tblDefCombinitions INNER JOIN tblDefLineItems ON tblDefCombinitions.line_item_id = tblDefLineItems.line_item_id" & _
            " where (tblDefCombinitions.line_item_id in (" & lstLineItems.SelectedValue & "))" & _
              " ORDER BY tblDefLineItems.sort_order, tblDefCombinitions.sort_order, tblDefCombinitions.field_name"
            objDAL = New DALReports
            dt = objDAL.GetDataTable(strSQL)
            ' The data source is cleared first so the new display and value members are not
            ' applied against the previous table.
            lstCombinitions.ListItem.DataSource = Nothing
            lstCombinitions.ListItem.DisplayMember = "field_name"
            lstCombinitions.ListItem.ValueMember = "combinition_id"
            lstCombinitions.ListItem.DataSource = dt

            UiCtrlProductCode1.WhereCriteria = String.Format("[Line Item ID] in ({0})", lstLineItems.SelectedValue)


        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' A tab change reloads only after full validation, so every list, shops included, must have a
    ''' selection, even though each tab's query uses only some of them.
    ''' </summary>
    Private Sub TabResults_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabResults.SelectedIndexChanged
        Try
            If Me.IsValidate(EnumDataMode.Save) = True Then
                Me.GetAllRecords()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the same validate-then-reload path as a tab change; when validation fails the grid
    ''' keeps its rows.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Try
            If Me.IsValidate(EnumDataMode.Save) = True Then
                Me.GetAllRecords()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Selects the product, size and combination returned by the product code control. Each list is
    ''' switched to single selection just for the assignment and then back to extended
    ''' multi-selection, so the user can add more items afterwards.
    ''' </summary>
    Private Sub UiCtrlProductCode1_GetProduct(ByVal sender As Zenbevel.uiCtrlProductCode) Handles UiCtrlProductCode1.GetProduct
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

    ''' <summary>
    ''' Opens the attribute help form for the current line item and, on OK, reloads the products
    ''' with the help form's WhereClause. That clause is appended straight after the column list, so
    ''' it must supply its own FROM and WHERE parts; the Using block disposes the form after the
    ''' clause is read.
    ''' </summary>
    Private Sub lstCodes_Magnifire(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCodes.Magnifire
        Try
            If lstLineItems.SelectedItems.Count > 0 Then
                Using HelpForm As New frmAttributeSelectionHelp(lstLineItems.SelectedValue)
                    ApplyStyleSheet(HelpForm, CStr(40), "Form")
                    If HelpForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Dim strSQL As String = " SELECT DISTINCT '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name" & " " & "as [Product_number], tblDefProducts.product_id" & _
                        HelpForm.WhereClause & _
                         " ORDER BY '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name"
                        Dim objDAL As New DALReports
                        Dim dt As DataTable
                        dt = objDAL.GetDataTable(strSQL)

                        lstCodes.ListItem.DisplayMember = "Product_number"
                        lstCodes.ListItem.ValueMember = "product_id"
                        lstCodes.ListItem.DataSource = dt
                    End If
                End Using
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the product list with the same query as a line item change, which replaces any
    ''' narrowing made through the help form.
    ''' </summary>
    Private Sub lstCodes_OnRefresh(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCodes.OnRefresh
        Try
            Dim objDAL As New DALReports
            Dim dt As DataTable

            Dim strSQL As String = " SELECT DISTINCT '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name" & " " & "as [Product_number], tblDefProducts.product_id" & " " & _
                "FROM tblDefProducts INNER JOIN tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id " & " " & _
                "WHERE (tblDefProducts.status <> 0 and tblDefLineItems.line_item_id in (" & lstLineItems.SelectedValue & "))" & _
                 " ORDER BY '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name"
            dt = objDAL.GetDataTable(strSQL)
            lstCodes.ListItem.DisplayMember = "Product_number"
            lstCodes.ListItem.ValueMember = "product_id"
            lstCodes.ListItem.DataSource = dt

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


End Class
