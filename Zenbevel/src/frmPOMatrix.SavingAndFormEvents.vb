' Builds and runs the purchase order matrix screen: it lists existing orders in grdAll, lets the
' user pick line items, products, shops and a vendor, and expands the chosen products into a
' size-by-color grid in grdResults for entering quantities. GetAllRecords assembles a filtered,
' grouped SQL query and rebinds the order list; IsValidate checks the selection or grid, fills
' mobjModels or mobjModel and runs the DAL checks, and Save and Update then send those same models
' to PurchaseOrderDAL. Filter handlers are detached during load and reattached by ReSetControls,
' so setting up the filters does not trigger reloads. btnMoveNext_Click turns the product rows
' into one row per product and color, with a Double column for each size.
Option Explicit On
Imports Utility.Utility
Imports DAL
Imports Utility
Imports Janus.Windows.GridEX
Imports C1.Win.C1TrueDBGrid

Partial Public Class frmPOMatrix
    Inherits System.Windows.Forms.Form
    Implements IGeneral


#Region "Constants and Data Members"

#End Region

#Region " Methods "

    'Add brackets with names for search on grid
    'Giving bracket began issue after load
    'getallrecords when form load
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            Dim objDt As DataTable
            Dim strSearchString As String

            ' The select list ends with a trailing comma because the User Type column is appended
            ' next; gstrSystemLanguage picks which cbotableCollection column supplies the status
            ' text.
            strSearchString = "SELECT   tblPurchaseOrders.po_id AS po_id, '[ ' + tblDefShops.shop_code + ' ] ' + tblDefShops.shop_name As Shop , " & _
            " tblPurchaseOrders.po_date as [PO Date], tblPurchaseOrders.po_no AS [PO Number], tblPurchaseOrders.po_ref_no, tblPurchaseOrders.supplier_id," & _
                " tblDefSuppliers.field_name AS [Vendor Name], tblPurchaseOrders.Delivery_Date as [Delivery], SUM(tblPurchaseOrderDetail.po_qty) AS [Order Qty]," & _
                " SUM(tblPurchaseOrderDetail.po_qty * tblPurchaseOrderDetail.Product_Unit_Price) AS [Order Value], tblPurchaseOrders.po_inv_level, tblPurchaseOrders.status  ," & _
                " cbotableCollection." & gstrSystemLanguage & " as [PO Status],  ' Change PO Status ' AS ChangePOStatus, tblPurchaseOrders.Shop_ID, tblPurchaseOrders.Destination_Address,"


            ' With DatalogEntery off, an empty constant keeps the User Type column in the result
            ' without needing a GROUP BY entry.
            If DatalogEntery = False Then
                strSearchString = strSearchString + " '' as [User Type]"
            Else
                strSearchString = strSearchString + " tblPurchaseOrders.UserType [User Type]"
            End If

            strSearchString = strSearchString + " FROM tblPurchaseOrders INNER JOIN tblDefSuppliers ON tblPurchaseOrders.supplier_id = tblDefSuppliers.supplier_id" & _
            " INNER JOIN tblPurchaseOrderDetail ON tblPurchaseOrders.po_id = tblPurchaseOrderDetail.po_id INNER JOIN     tblDefShops ON tblPurchaseOrders.shop_id = tblDefShops.shop_id" & _
            " inner join cbotablecollection on  cbotablecollection.cboID = tblPurchaseOrders.status   Where  tblPurchaseOrders.po_type ='PurchaseSS' and" & _
            " cbotablecollection.cbotableName = 'cboPOStatus' "

            ' Checking View All skips both the date and supplier filters and lists every
            ' PurchaseSS order.
            If chkViewAll.Checked = False Then

                If chkAllDates.Checked = False Then
                    ' The po_date is cut to its date part before comparing, so an order placed
                    ' late on the end date still matches the inclusive upper bound.
                    strSearchString += " and convert(datetime, convert( varchar ,  left(tblPurchaseOrders.po_date,11) , 102),102) >='" & dtpFirst.Value.ToString("yyyy-MM-dd") & "' and convert(datetime, convert( varchar ,  left(tblPurchaseOrders.po_date,11) , 102),102)<='" & dtpEnd.Value.ToString("yyyy-MM-dd") & "'"
                End If
                ' Index 0 of cmbSupplier means no supplier filter.
                If cmbSupplier.SelectedIndex <> 0 Then
                    strSearchString += " and tblPurchaseOrders.supplier_id='" & cmbSupplier.SelectedValue & "'"
                End If
            End If

            ' Every non-aggregated select column must appear here. Order Qty and Order Value are
            ' summed over the detail lines: lines of 5 at 10 and 3 at 20 give 8 and 110.
            strSearchString += " GROUP BY tblPurchaseOrders.po_id, tblPurchaseOrders.po_date, tblPurchaseOrders.po_no, tblPurchaseOrders.po_ref_no, tblPurchaseOrders.supplier_id, tblDefSuppliers.field_name ," & _
                     " tblPurchaseOrders.Delivery_Date, tblPurchaseOrders.po_inv_level, tblPurchaseOrders.Status ," & _
                     "   '[ ' + tblDefShops.shop_code + ' ] ' + tblDefShops.shop_name, tblPurchaseOrders.Shop_ID, tblPurchaseOrders.Destination_Address, " & _
                     " cbotableCollection." & gstrSystemLanguage

            ' UserType is grouped only when it is selected, keeping the GROUP BY in step with the
            ' select list built above.
            If DatalogEntery = True Then
                strSearchString = strSearchString + " , tblPurchaseOrders.UserType"
            End If

            strSearchString = strSearchString + " ORDER BY  tblPurchaseOrders.po_id Desc "

            Dim objDAL As New DALReports
            objDt = objDAL.GetDataTable(strSearchString)

            ' Clearing the source and structure before rebinding makes RetrieveStructure
            ' regenerate the columns from the new table rather than keep the old layout.
            grdAll.DataSource = Nothing
            grdAll.ClearStructure()
            grdAll.DataSource = objDt
            grdAll.RetrieveStructure()

            ApplyGridSettings(grdAll.Name)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    'Validate the data on the form
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            ' When called from btnMoveNext the Condition matches here, so only the selection
            ' checks run and the Mode passed in is not examined.
            If Condition = btnMoveNext.Name Then
                If lstLineItems.SelectedItems.Count = 0 Then
                    ShowErrorMessage(GetMessageString("gMsgLineItemValidation"))
                    lstLineItems.Focus()
                    Return (False)
                End If

                If lstCodes.ListItem.SelectedItems.Count = 0 Then
                    ShowErrorMessage(GetMessageString("gMsgProductCodeValidation"))
                    lstCodes.Focus()
                    Return (False)
                End If

                If lstShops.ListItem.SelectedItems.Count = 0 Then
                    ShowErrorMessage(GetMessageString("gMsgShopSelectionValidation"))
                    lstShops.Focus()
                    Return (False)
                End If
                ' Index 0 of cmbVendors means no vendor has been chosen.
                If cmbVendors.SelectedIndex = 0 Then
                    ShowErrorMessage(GetMessageString("gMsgVendorValidation"))
                    cmbVendors.Focus()
                    Return (False)
                End If
            ElseIf Mode = EnumDataMode.Update Or Mode = EnumDataMode.Save Then
                If grdResults.RowCount = 0 Then
                    ShowErrorMessage(GetMessageString("gMsgNoValidRecInGridValidation"))
                    Return False
                End If

                ' Summing the Total column of the matrix blocks saving an order whose quantities
                ' add up to zero or less.
                If grdResults.GetTotal(grdResults.RootTable.Columns("Total"), AggregateFunction.Sum) <= 0 Then
                    ShowErrorMessage(GetMessageString("gMsgItemwithOrderQty"))
                    Return False
                End If


                ' Only the issue date is cut to midnight, so a delivery on the same day passes: an
                ' issue at 14:00 on a day becomes midnight, which is not later than a delivery at
                ' 09:00 that day.
                If dtpIssueDate.Value.Date > dtpDeliveryDate.Value Then
                    ShowInformationMessage(GetMessageString("gMsgDeliveryDtMustGrtThenOrdDt"))
                    dtpDeliveryDate.Focus()
                    Return False
                End If

                If Mode = EnumDataMode.Save Then


                    ' FillModel populates mobjModels here, and Save later passes that same
                    ' collection to Add, so Save depends on this validation running first.
                    FillModel("")

                    Dim objSaveVal As New DAL.PurchaseOrderDAL
                    objSaveVal.IsValidateForSave(mobjModels(0))
                    ' Zero prices and zero quantities only prompt; answering No stops the save,
                    ' while Yes lets validation continue.
                    If ZeroRate() = True Then
                        Dim dg As DialogResult
                        dg = ShowConfirmationMessage(GetMessageString("gMsgProductZeroPrice"), MessageBoxDefaultButton.Button1)
                        If dg = DialogResult.No Then
                            Return False
                        End If
                    End If


                    If CheckZeroQty() = True Then
                        Dim dg As DialogResult
                        dg = ShowConfirmationMessage(GetMessageString("gMsgPOProductZeroQty"), MessageBoxDefaultButton.Button1)
                        If dg = DialogResult.No Then
                            Return False
                        End If
                    End If
                ElseIf Mode = EnumDataMode.Update Then

                    ' Cell 11 of the order list is the status column (po_id is 0, status is 11 in
                    ' the select list); status 2 blocks both update and delete.
                    If grdAll.GetRow.Cells(11).Value = 2 Then
                        ShowErrorMessage(GetMessageString("gMsgUpdatePOValidation"))
                        Return (False)
                    End If

                    ' FillModelforUpdate loads mobjModel, which Update then passes to
                    ' UpdatePoMtrix.
                    FillModelforUpdate()
                    Dim objValuesOrdValGreaterDisCheck As New DAL.PurchaseOrderDAL
                    objValuesOrdValGreaterDisCheck.isValidateForUpdate(mobjModel)

                    If ZeroRate() = True Then
                        Dim dg As DialogResult
                        dg = ShowConfirmationMessage(GetMessageString("gMsgProductZeroPrice"), MessageBoxDefaultButton.Button1)
                        If dg = DialogResult.No Then
                            Return False
                        End If
                    End If

                    If CheckZeroQty() = True Then
                        Dim dg As DialogResult
                        dg = ShowConfirmationMessage(GetMessageString("gMsgPOProductZeroQty"), MessageBoxDefaultButton.Button1)
                        If dg = DialogResult.No Then
                            Return False
                        End If
                    End If

                End If

            ElseIf Mode = EnumDataMode.Delete Then
                If grdAll.GetRow.Cells(11).Value = 2 Then
                    ShowErrorMessage(GetMessageString("gMsgUpdatePOValidation"))
                    Return (False)
                End If

                FillModelforUpdate()
                Dim obj As New DAL.PurchaseOrderDAL
                obj.IsValidateForDelete(mobjModel)
            End If

            Return (True)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    'Clear All Controls
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        ' Restores the form to a new-order state, defaulting both dates to the server date rather
        ' than the local clock.
        Try
            cmbVendors.SelectedIndex = 0
            txtPoNo.Text = String.Empty
            txtRefNo.Text = String.Empty
            dtpDeliveryDate.Value = DAL.CBOCollectionDAL.GetServerDateTime()
            dtpIssueDate.Value = DAL.CBOCollectionDAL.GetServerDateTime()
            grpPONo.Visible = False
            grpAddProduct.Enabled = True
            lstLineItems.Focus()
            ApplySecurity(EnumDataMode.New, "")
            grdResults.DataSource = Nothing
            ' Each handler is removed before it is added, so repeated resets leave exactly one
            ' subscription per event instead of stacking duplicates that would fire several times.
            RemoveHandler grdAll.SelectionChanged, AddressOf grdAll_SelectionChanged
            RemoveHandler cmbSupplier.SelectedIndexChanged, AddressOf cmbSupplier_SelectedIndexChanged
            RemoveHandler chkAllDates.CheckedChanged, AddressOf chkAllDates_CheckedChanged
            RemoveHandler dtpFirst.ValueChanged, AddressOf dtpFirst_ValueChanged
            RemoveHandler chkViewAll.CheckedChanged, AddressOf chkViewAll_CheckedChanged
            AddHandler grdAll.SelectionChanged, AddressOf grdAll_SelectionChanged
            AddHandler cmbSupplier.SelectedIndexChanged, AddressOf cmbSupplier_SelectedIndexChanged
            AddHandler chkAllDates.CheckedChanged, AddressOf chkAllDates_CheckedChanged
            AddHandler dtpFirst.ValueChanged, AddressOf dtpFirst_ValueChanged
            AddHandler chkViewAll.CheckedChanged, AddressOf chkViewAll_CheckedChanged
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    'Add New record into database table
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        ' Returns True only after the DAL Add succeeds; any other path leaves the function's
        ' default False.
        Try

            If IsValidate(EnumDataMode.Save, "") Then                                               'Validate form
                Dim dgResult As DialogResult = DialogResult.Yes
                ' The confirmation prompt is optional; without it the default Yes proceeds
                ' straight to the insert.
                If gblnShowSaveConfirmationMessages Then
                    dgResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                If dgResult = Windows.Forms.DialogResult.Yes Then
                    Dim objDA As New DAL.PurchaseOrderDAL
                    Dim blnStatus As Boolean = objDA.Add(mobjModels)
                    If blnStatus = True Then

                        ' The order list is reloaded and the selection handler is run with no
                        ' sender, so the detail view reflects the newly saved order.
                        GetAllRecords("")
                        grdAll_SelectionChanged(Nothing, Nothing)
                        Save = True
                    End If
                End If
            End If
        Catch ex As Exception
            ' A duplicate-name error is shown here and swallowed; every other error is rethrown
            ' for the calling button handler to display.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                txtRefNo.Focus()
            Else
                txtRefNo.Focus()
                Throw ex
            End If

        End Try
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

        btnPrintCR.ImageList = gobjMyBigImageListForOperationBar
        btnPrintCR.ImageKey = "Print"

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Only New and Update change the navigation buttons; any other mode leaves their state as it
    ''' was.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try

            If Mode = EnumDataMode.New Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Update Then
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
    ''' Returns True only when UpdatePoMtrix succeeds; the confirmation prompt uses the same setting
    ''' as Save.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            If IsValidate(EnumDataMode.Update, "") Then                                             'Validate form
                Dim dgResult As DialogResult = DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    dgResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                End If
                If dgResult = Windows.Forms.DialogResult.Yes Then
                    Dim objDA As New DAL.PurchaseOrderDAL
                    Dim blnStatus As Boolean = objDA.UpdatePoMtrix(mobjModel)
                    If blnStatus = True Then
                        If gblnShowAfterUpdateMessages Then
                            ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                        End If
                        GetAllRecords("")
                        grdAll_SelectionChanged(Nothing, Nothing)
                        Update = True
                    End If
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function


#End Region

    ''' <summary>
    ''' Runs each time the form is activated, calling SetShopComboOnMDI with False.
    ''' </summary>
    Private Sub frmPOMatrix_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Load order matters: handlers are detached before the combos and date filters are filled so
    ''' those changes do not fire reloads, GetAllRecords loads the list once, and ReSetControls
    ''' reattaches the handlers last.
    ''' </summary>
    Private Sub frmPOMatrix_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            ' Rate editing is enabled only when the security control list contains an
            ' EditableRatePOM entry.
            EditablePOM = IIf(mobjControlList("EditableRatePOM") Is Nothing, False, True)

            SetButtonImages()
            RemoveHandler grdAll.SelectionChanged, AddressOf grdAll_SelectionChanged
            RemoveHandler cmbSupplier.SelectedIndexChanged, AddressOf cmbSupplier_SelectedIndexChanged
            RemoveHandler chkAllDates.CheckedChanged, AddressOf chkAllDates_CheckedChanged
            RemoveHandler dtpFirst.ValueChanged, AddressOf dtpFirst_ValueChanged
            RemoveHandler chkViewAll.CheckedChanged, AddressOf chkViewAll_CheckedChanged
            FillCombos("")
            ' The default date filter covers the month up to the server's current date.
            dtpFirst.Value = DAL.CBOCollectionDAL.GetServerDateTime.AddMonths(-1)
            dtpEnd.Value = DAL.CBOCollectionDAL.GetServerDateTime
            GetAllRecords("")
            ReSetControls("")

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the product list for the chosen line item and limits the product lookup to that same
    ''' line item.
    ''' </summary>
    Private Sub lstLineItems_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstLineItems.SelectedIndexChanged

        Try
            ' Only products with a non-zero status are offered, and the selected line item value
            ' is placed directly in the IN list.
            Dim strSearchString As String = " SELECT DISTINCT '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name as [Product_number], tblDefProducts.product_id" & _
            " FROM tblDefProducts INNER JOIN tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id " & _
            " WHERE (tblDefProducts.status <> 0 and tblDefLineItems.line_item_id in (" & lstLineItems.SelectedValue & "))" & _
            " ORDER BY '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name"

            Dim objDt As DataTable
            Dim objDAL As New DALReports
            objDt = objDAL.GetDataTable(strSearchString)

            lstCodes.ListItem.DisplayMember = "Product_number"
            lstCodes.ListItem.ValueMember = "product_id"
            lstCodes.ListItem.DataSource = objDt
            lstCodes.ListItem.HorizontalScrollbar = True

            txtProduct.WhereCriteria = String.Format("[Line Item ID] in ({0})", lstLineItems.SelectedValue)


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' One handler serves six buttons and dispatches on the clicked button's name; errors from
    ''' Save, Update and Delete are displayed here.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnSave.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnExit.Click

        Try
            Dim btnActiveButton As Button
            btnActiveButton = CType(sender, Button)
            If btnActiveButton.Name = btnNew.Name Then
                ReSetControls("")
            ElseIf btnActiveButton.Name = btnSave.Name Then
                Save("")
            ElseIf btnActiveButton.Name = btnUpdate.Name Then

                ' Update and Delete do nothing when the list is empty or the new-record row is
                ' selected, since there is no saved order to act on.
                If grdAll.RecordCount = 0 Then Exit Sub
                If grdAll.GetRow.RowType = Janus.Windows.GridEX.RowType.NewRecord Then Exit Sub

                Update("")
            ElseIf btnActiveButton.Name = btnDelete.Name Then
                If grdAll.RecordCount = 0 Then Exit Sub
                If grdAll.GetRow.RowType = Janus.Windows.GridEX.RowType.NewRecord Then Exit Sub
                Delete("")
            ElseIf btnActiveButton.Name = btnCancel.Name Then
                ' Cancel reloads the selected order's details and returns to the transactions tab.
                If grdAll.RecordCount > 0 Then
                    grdAll_SelectionChanged(sender, e)
                    TabPOMatrix.SelectedTab = TabPgTransactions
                End If
            ElseIf btnActiveButton.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Opens an attribute help form for the selected line item and, when it returns OK, replaces
    ''' the product list with products matching its filter.
    ''' </summary>
    Private Sub lstCodes_Magnifire(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCodes.Magnifire
        Try
            If Not lstLineItems.SelectedItems.Count > 0 Then Exit Sub
            Dim strHelpWhereClause As String
            Dim objfrmHelp As New frmAttributeSelectionHelp(lstLineItems.SelectedValue)
            ApplyStyleSheet(objfrmHelp, 40, "Form")

            If objfrmHelp.ShowDialog() = Windows.Forms.DialogResult.OK Then
                strHelpWhereClause = objfrmHelp.WhereClause

                ' WhereClause is placed directly after the select list, so it must supply the FROM
                ' and WHERE parts of the query itself.
                Dim strSearchString As String = " SELECT DISTINCT '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name as [Product_number], tblDefProducts.product_id" & _
                                                strHelpWhereClause & _
                                               " ORDER BY '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name"

                Dim objDt As DataTable
                Dim objDAL As New DALReports
                objDt = objDAL.GetDataTable(strSearchString)
                lstCodes.ListItem.DisplayMember = "Product_number"
                lstCodes.ListItem.ValueMember = "product_id"
                lstCodes.ListItem.DataSource = objDt

            End If
            ' The help form is disposed whether the dialog returned OK or not.
            objfrmHelp.Dispose()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshing the product list simply repeats the line item lookup, discarding any filter
    ''' applied through the help form.
    ''' </summary>
    Private Sub lstCodes_OnRefresh(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCodes.OnRefresh
        Try
            lstLineItems_SelectedIndexChanged(sender, e)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the entry matrix: it loads the sizes of the selected line items, loads every
    ''' current-priced product item, keeps one row per product and color with a default rate, and
    ''' adds a Double column per size plus Total and Delete.
    ''' </summary>
    Private Sub btnMoveNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveNext.Click

        Dim objPrgBar As Utility.frmProgressBar_Dynamic
        Try

            ' Because the Condition is btnMoveNext's name, only the line item, product, shop and
            ' vendor selection checks run.
            If Not IsValidate(EnumDataMode.Delete, btnMoveNext.Name.ToString) Then Exit Sub


            Dim strQuery As String = "SELECT size_id, field_Code as size, line_item_id  From tblDefSizes " & _
                " Where (line_item_id in (" & lstLineItems.SelectedValue & ")) " & _
                " Order By tblDefSizes.sort_order,  tblDefSizes.field_code asc"

            Dim objDalReports As New DALReports
            Dim objExtra_Cols_dtTemp As DataTable = objDalReports.GetDataTable(strQuery)
            If objExtra_Cols_dtTemp Is Nothing Then Exit Sub


            ' Rate starts as zero rounded to gintAmountRound decimals and is overwritten below;
            ' only price rows with no end date are joined.
            strQuery = "SELECT  tblProductItem.Product_Item_ID,tblDefProducts.Product_number AS [Product Code], " & _
            "  tblDefProducts.item_name AS [Product Name], tblDefSizes.field_Code as ProductSize, tblDefCombinitions.field_Name + '  [ ' + tblDefCombinitions.field_code + ' ]' AS Color," & _
            "tblDefProducts.Pur_Con_factor as Factor, cboDiscountTypes.field_name as Unit, (tblDefProducts.Sale_Tax / 100) AS ST, isnUll(tblDefProducts.Other_Code,0) as Other_Code, tblDefProductPrice.product_price as [ProductPrice] ," & _
            " Convert(numeric(9," & gintAmountRound & "),round(0.00," & gintAmountRound & ")) as [Rate] " & _
            " , tblDefCombinitions.field_code as [CombinationCode], " & _
                " '" & Replace(cmbVendors.Text, "'", "''") & "' as [Vendor Name]  " & _
                " FROM  tblDefProducts " & _
                " Left Outer JOIN    cboDiscountTypes ON tblDefProducts.Pur_Con_Unit = cboDiscountTypes.discount_type_id INNER JOIN " & _
                "  tblProductItem ON    " & _
                " tblDefProducts.product_id = tblProductItem.Product_ID " & _
                "  INNER JOIN" & _
                "   tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id    " & _
                "   INNER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id " & _
                " inner join  tblDefCombinitions on tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID " & _
                " WHERE  (tblproductitem.Product_ID IN (" & lstCodes.SelectedIDs & ")) And (tblDefProductPrice.end_date Is Null) " & _
                " Order By  tblDefProducts.Product_number desc,tblDefCombinitions.field_Name + '  [ ' + tblDefCombinitions.field_code + ' ]' desc ," & _
                "  tblDefSizes.field_code desc"
            objDalReports = New DALReports
            Dim objExtra_Cols_dtData As DataTable = objDalReports.GetDataTable(strQuery)
            If objExtra_Cols_dtData Is Nothing Then Exit Sub

            ' Clone copies only the schema, so the copy starts empty and is filled row by row
            ' below.
            Dim objExtra_Cols_dtDataCopy = objExtra_Cols_dtData.Clone

            ' The key on Product Code and CombinationCode lets one row stand for every size of a
            ' product in a given color.
            Dim pk(1) As DataColumn
            pk(0) = objExtra_Cols_dtDataCopy.Columns("Product Code")
            pk(1) = objExtra_Cols_dtDataCopy.Columns("CombinationCode")

            objExtra_Cols_dtDataCopy.Constraints.Add("PKs", pk, True)

            objPrgBar = ShowProgressBar_Dynamic(Me.Name, objExtra_Cols_dtData.Rows.Count, "Loading Records.....")

            ' Each product item row is one size of a product and color; the first row met for a
            ' key is imported and later sizes with the same key are skipped.
            For Each objRow As DataRow In objExtra_Cols_dtData.Rows
                Dim strObj(1) As String
                Application.DoEvents()
                Application.DoEvents()
                objPrgBar.PB.Value += 1
                ' Index 1 is Product Code and index 11 is CombinationCode, matching the primary
                ' key order.
                strObj(0) = objRow(1)
                strObj(1) = objRow(11)
                Dim objBarCodeData = objExtra_Cols_dtDataCopy.Rows.Find(strObj)

                If objBarCodeData Is Nothing Then
                    Dim objRowLastRate As DataRow
                    objDalReports = New DALReports
                    ' The default rate is the unit price from the most recent order detail for
                    ' this product item, chosen by the highest po_detail_id.
                    objRowLastRate = objDalReports.ReturnDataRow("SELECT TOP 1 Convert(numeric(12," & gintAmountRound & "),round(Product_Unit_Price," & gintAmountRound & ")) as Product_Unit_Price   FROM         tblPurchaseOrderDetail " & _
                                                            "WHERE     (Product_Item_ID = " & objRow(0) & ")" & _
                                                            " " & _
                                                            " ORDER BY po_detail_id DESC", Nothing)
                    If Not objRowLastRate Is Nothing Then
                        ' Index 10 is the Rate column.
                        objRow(10) = objRowLastRate(0)
                    Else
                        objDalReports = New DALReports
                        ' Without order history the rate falls back to the average cost times the
                        ' purchase conversion factor: a cost of 10 with factor 12 gives 120, while
                        ' a null or zero factor leaves 10.
                        objRowLastRate = objDalReports.ReturnDataRow("SELECT Convert(numeric(12, " & gintAmountRound & "), round (case when (Pur_Con_factor is null or Pur_Con_Factor = 0) then isNull(Avg_Cost_Price, 0) else  isNull(Avg_Cost_Price, 0) * Pur_Con_Factor  end ," & gintAmountRound & ")) as Avg_Cost_Price " & _
                                                 "FROM tblProductItem inner Join tbldefproducts on tbldefproducts.Product_ID = tblProductItem.Product_ID " & _
                                                 "WHERE (Product_Item_ID = " & objRow(0) & ")", Nothing)
                        objRow(10) = objRowLastRate(0)
                    End If
                    objExtra_Cols_dtDataCopy.ImportRow(objRow)
                End If
            Next

            Dim dColumn As DataColumn

            ' Sizes shared by several selected line items produce only one column, because a name
            ' already present is skipped.
            For Each objRow As DataRow In objExtra_Cols_dtTemp.Rows
                dColumn = New DataColumn(objRow("Size"), GetType(System.Double))
                If Not objExtra_Cols_dtDataCopy.Columns.Contains(dColumn.ColumnName) Then
                    objExtra_Cols_dtDataCopy.Columns.Add(dColumn)
                End If
            Next

            objExtra_Cols_dtDataCopy.Columns.Add("Total", GetType(System.Double))
            objExtra_Cols_dtDataCopy.Columns.Add("Delete", GetType(System.String))

            objPrgBar.Dispose()
            Application.DoEvents()
            Application.DoEvents()

            grdResults.DataSource = objExtra_Cols_dtDataCopy
            grdResults.RetrieveStructure()

            ' The Selecting handler is detached while the tab is changed in code, so the switch to
            ' the result tab does not run TabPOMatrix_Selecting.
            RemoveHandler TabPOMatrix.Selecting, AddressOf TabPOMatrix_Selecting

            TabPOMatrix.SelectedTab = TabpgResult

            AddHandler TabPOMatrix.Selecting, AddressOf TabPOMatrix_Selecting

            ApplyGridSettings(grdResults.Name)
            ' Deletion is enabled after ApplyGridSettings, so this setting is the last one applied
            ' to the result grid.
            grdResults.AllowDelete = InheritableBoolean.True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
            ' The progress bar is disposed here as well, because an error may occur after it was
            ' shown but before the normal dispose.
            If objPrgBar IsNot Nothing Then objPrgBar.Dispose()
        End Try
    End Sub 'btnMoveNext_Click
#Region " Functions "
#Region "Is Validate"

#End Region
#End Region

End Class
