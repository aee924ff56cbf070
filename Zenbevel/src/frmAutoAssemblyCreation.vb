' Books assembled products into stock for the current shop from the quantities of assembly items
' sold in a chosen date range. The load button runs a sales query into the grid. The create button
' validates, asks for confirmation when that setting is on, and then calls FillModel. For each
' grid row with a positive quantity, FillModel builds two models: a purchase return that takes the
' components out of stock (FillDetail) and a supplier invoice that puts the finished assembly into
' stock (FillGRNDetail). Both are written together by one DAL Add call, and afterwards the grid is
' cleared.
Imports Utility
Imports Model
Imports DAL
Imports System.Data.SqlClient

Public Class frmAutoAssemblyCreation
    Implements IGeneral
    ''' <summary>
    ''' Names of the controls this user may use on this form, filled on Load; ApplySecurity disables
    ''' a button whose name is missing from it.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Recreated for each grid row in FillModel, so each row gets its own return and never adds to
    ''' the previous row's lines.
    ''' </summary>
    Dim mobjModelPR As SuppPurchaseReturn
    Dim mobjModelGRN As SupplierInvoice

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        ' Column indexes follow the query's column order in ShowResult and match EunmGrdall;
        ' column 0 is the item ID that FillModel reads but the user never sees.
        grdAllRecords.RootTable.Columns(0).FormatString = ""
        grdAllRecords.RootTable.Columns(0).Visible = False

        grdAllRecords.RootTable.Columns(1).Width = 120
        grdAllRecords.RootTable.Columns(1).FormatString = ""
        grdAllRecords.RootTable.Columns(2).Width = 120
        grdAllRecords.RootTable.Columns(2).FormatString = ""
        grdAllRecords.RootTable.Columns(1).EditType = Janus.Windows.GridEX.EditType.NoEdit
        grdAllRecords.RootTable.Columns(2).EditType = Janus.Windows.GridEX.EditType.NoEdit
        grdAllRecords.RootTable.Columns(3).Width = 60
        ' Quantity format follows gintQtyRound, e.g. 2 gives "###,###,##0.00" and 0 gives a
        ' whole-number format.
        grdAllRecords.RootTable.Columns(3).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, gintQtyRound))

        ' Captions are applied before the sum aggregate is set, and the footer total uses the same
        ' quantity format as the cells.
        ApplyGridCaptions(Me.Name, grdAllRecords.Name, Me.grdAllRecords, "")
        grdAllRecords.RootTable.Columns(3).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(3).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, gintQtyRound))

    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' Every action button starts disabled, and only btnCreate is turned back on below, so
            ' this form offers no New, Save, Update, Delete or Cancel.
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            btnCreate.Enabled = False
            Dim strfield_version As String
            ' The stored version value is decrypted before the comparison that decides whether the
            ' head office check below applies.
            strfield_version = Utility.SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")
            'Check If form is accesses from Head Office and Selected Shop is replicated or not
            If gObjUserInfo.ShopInfo.ShopID <> 0 AndAlso gObjUserInfo.GroupInfo.GroupType = 1 AndAlso strfield_version <> 1 Then 'Old logic working in HO connection  for "strField_Version =1"
                If IsNonReplicatedShop(gObjUserInfo.ShopInfo.ShopID) = False Then
                    btnCreate.Enabled = False
                End If
            End If
            'Set Command Button Security
            If mobjControlList("btnCreate") Is Nothing Then
                btnCreate.Enabled = False
            Else
                ' Create stays off for group types 1 and 2 unless the current shop is
                ' non-replicated; every other group type gets it once the control list grants it.
                If Not IsNonReplicatedShop(gObjUserInfo.ShopInfo.ShopID) And (gObjUserInfo.GroupInfo.GroupType = 1 Or gObjUserInfo.GroupInfo.GroupType = 2) Then
                    btnCreate.Enabled = False
                Else
                    btnCreate.Enabled = True
                End If

            End If
            ' Browse mode turns off all four record navigation buttons, since this form has no
            ' record to step through.
            SetNavigationButtons(EnumDataMode.Browse, "")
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
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Dim dtPro As New DataTable
        Dim dtData As DataTable
        Dim dtProgridData As New DataTable
        dtData = New DataTable
        Dim drowdataRow As DataRow
        Dim dgrow As Janus.Windows.GridEX.GridEXRow
        Dim lngPROID As Int32
        Dim drowGRNDetail As DataRow
        Dim ex As Exception
        ' The button states are saved here so the Finally block can restore them after the loop,
        ' whether it finishes or throws.
        Dim blnCreateEnabled As Boolean = btnCreate.Enabled
        Dim blnLoadEnabled As Boolean = btnloaditems.Enabled

        Try
            ' Both buttons stay disabled during the loop because the DoEvents calls below process
            ' clicks, and a second click could load or book rows again.
            btnCreate.Enabled = False
            btnloaditems.Enabled = False
            ShowProgressBar("", Me)
            Me.Cursor = Cursors.WaitCursor
            ' Group and total rows are skipped, and so are rows with a quantity of zero or less;
            ' each remaining row is written by its own Add call, so rows before a failing row stay
            ' booked.
            For Each dgrow In Me.grdAllRecords.GetRows
                If dgrow.RowType = Janus.Windows.GridEX.RowType.Record Then
                    If Val(dgrow.Cells(EunmGrdall.Quantity).Text) > 0 Then
                        System.Windows.Forms.Application.DoEvents()
                        mobjModelPR = New Model.SuppPurchaseReturn
                        With mobjModelPR
                            System.Windows.Forms.Application.DoEvents()
                            .shop_id = gObjUserInfo.ShopInfo.ShopID
                            .return_id = 0
                            .invoice_id = CStr(0)
                            .IsAssembly = True
                            ' The return takes the next Assembly batch number and an "AS" number
                            ' from the assembly sequence.
                            .return_batchno = CommonDAL.GetNextBatchNo(gObjUserInfo.ShopInfo.ShopID, EnumTransactionType.Assembly, Nothing)
                            .return_no = "AS" & DAL.CommonDAL.GetNextAssemblyInvoiceNo(gObjUserInfo.ShopInfo.ShopID)
                            .return_date = CBOCollectionDAL.GetServerDateTime
                            .prev_return_date = CBOCollectionDAL.GetServerDateTime.Date
                            .supplier_id = CInt(GetSystemConfigurationValue("AssemblySupplierID"))
                            .batch_type = EnumTransactionType.Assembly.ToString
                            .comments = String.Empty
                            System.Windows.Forms.Application.DoEvents()
                            ' LoadAssembly returns the component rows for the assembled item;
                            ' FillDetail reads column 0 as the component item ID and "Qty" as the
                            ' amount per assembly.
                            dtPro = New DAL.ProductAssemblyCreationDismantlingDAL().LoadAssembly(CType(dgrow.Cells(EunmGrdall.Productitemid).Text, Long))
                            If dtPro.Rows.Count > 0 Then
                                ' Each component row is stamped with the grid quantity so that
                                ' FillDetail can multiply it by the per-assembly amount.
                                dtPro.Columns.Add("GridQty", Type.GetType("System.Double"), "")
                                For Each drowdataRow In dtPro.Rows
                                    drowdataRow.Item("GridQty") = CStr(dgrow.Cells(EunmGrdall.Quantity).Text)
                                Next
                                FillDetail(mobjModelPR, dtPro, "New")
                            End If

                            .return_amount = CDbl(.CalculateReturnAmount)
                        End With
                        System.Windows.Forms.Application.DoEvents()
                        mobjModelGRN = New Model.SupplierInvoice()
                        With mobjModelGRN
                            System.Windows.Forms.Application.DoEvents()
                            .shop_id = gObjUserInfo.ShopInfo.ShopID
                            .invoice_id = CommonDAL.GetInvoiceID(CDbl(gObjUserInfo.ShopInfo.ShopID))
                            ' The receipt takes the next Stock batch number plus one and the next
                            ' assembly number plus one, so it does not get the same "AS" number as
                            ' the return built above; e.g. a next number of 17 gives "AS17" to the
                            ' return and "AS18" to the receipt.
                            .batch_no = CommonDAL.GetNextBatchNo(gObjUserInfo.ShopInfo.ShopID, EnumTransactionType.Stock, Nothing) + 1
                            .invoice_no = "AS" & DAL.CommonDAL.GetNextAssemblyInvoiceNo(gObjUserInfo.ShopInfo.ShopID) + 1
                            .invoice_date = CBOCollectionDAL.GetServerDateTime.Date
                            .prev_invoice_date = CBOCollectionDAL.GetServerDateTime.Date
                            .shop_id = gObjUserInfo.ShopInfo.ShopID
                            .supplier_id = CInt(GetSystemConfigurationValue("AssemblySupplierID"))
                            .payment_mode = EnumSaleTransactionType.Regular.ToString
                            .due_date = CBOCollectionDAL.GetServerDateTime.Date
                            .bill_no = String.Empty
                            .batch_type = EnumTransactionType.Stock.ToString
                            .bill_date = CBOCollectionDAL.GetServerDateTime.Date
                            .IsAssembly = True
                            .po_id = 0
                            .sales_tax = 0
                            .GRN_Comment = String.Empty
                            .transaction_time = CBOCollectionDAL.GetServerDateTime
                            .LoadingExp = 0
                            .FreightExp = 0
                            .OtherExp = 0
                            .pos_code = gObjUserInfo.POSCode
                            System.Windows.Forms.Application.DoEvents()
                            ' The same component table is loaded again because the first copy
                            ' already has a GridQty column, and adding that column a second time
                            ' would throw.
                            dtPro = New DAL.ProductAssemblyCreationDismantlingDAL().LoadAssembly(CType(dgrow.Cells(EunmGrdall.Productitemid).Text, Long))
                            If dtPro.Rows.Count > 0 Then
                                dtPro.Columns.Add("GridQty", Type.GetType("System.Double"), "")
                                For Each drowGRNDetail In dtPro.Rows
                                    drowGRNDetail.Item("GridQty") = CStr(dgrow.Cells(EunmGrdall.Quantity).Text)
                                Next
                                ' The assembled item's own ID is passed, since the receipt line is
                                ' for the finished product and not for its components.
                                lngPROID = Convert.ToInt32(dgrow.Cells(EunmGrdall.Productitemid).Text)
                                System.Windows.Forms.Application.DoEvents()
                                FillGRNDetail(mobjModelGRN, dtPro, "New", lngPROID)
                            End If

                            .invoice_amount = .CalculateInvoiceAmount
                            ' Sales tax and all three expenses are zero, so the total equals the
                            ' invoice amount.
                            .total_amount = .invoice_amount

                        End With
                        System.Windows.Forms.Application.DoEvents()
                        ' The adjustment is the signed gap between the receipt amount and the
                        ' return amount taken as positive. For example, invoice 500 against return
                        ' -450 gives -50, and invoice 400 against return -450 gives 50. When the
                        ' two are equal, no adjustment is assigned.
                        If mobjModelGRN.invoice_amount > (mobjModelPR.return_amount * (-1)) Then
                            mobjModelGRN.adjustment_amount = FormatNumber((mobjModelGRN.invoice_amount - (mobjModelPR.return_amount * (-1))) * (-1), gintAmountRound, TriState.False, TriState.True, TriState.UseDefault)
                        ElseIf mobjModelGRN.invoice_amount < (mobjModelPR.return_amount * (-1)) Then
                            mobjModelGRN.adjustment_amount = FormatNumber((mobjModelPR.return_amount * (-1)) - mobjModelGRN.invoice_amount, gintAmountRound, TriState.False, TriState.True, TriState.UseDefault)
                        End If
                        System.Windows.Forms.Application.DoEvents()
                        ' This tests the table loaded for the receipt: an item with no component
                        ' rows is not written at all, even though both models were built.
                        If dtPro.Rows.Count > 0 Then
                            System.Windows.Forms.Application.DoEvents()
                            Call (New DAL.ProductAssemblyCreationDismantlingDAL()).Add(mobjModelPR, mobjModelGRN)
                            System.Windows.Forms.Application.DoEvents()
                        End If

                    End If
                End If
                System.Windows.Forms.Application.DoEvents()
            Next
        Catch ex
            ' The error goes to the caller after the Finally has restored the buttons and closed
            ' the progress bar.
            Throw
        Finally
            btnCreate.Enabled = blnCreateEnabled
            btnloaditems.Enabled = blnLoadEnabled
            Me.Cursor = Cursors.Default
            EndProgressBar(Me)
        End Try
    End Sub
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            Dim ID As Integer
            Try
                ' A missing or non-numeric AssemblySupplierID makes CInt throw, and the catch
                ' below treats that the same as zero.
                ID = CInt(GetSystemConfigurationValue("AssemblySupplierID"))
                If ID = 0 Then
                    ShowValidationMessage(GetMessageString("gMsgAssemblySupplierValidation"))
                    Return False
                End If
            Catch ex As Exception
                ShowValidationMessage(GetMessageString("gMsgAssemblySupplierValidation"))
                Return False
            End Try

            ' The checks run in order (supplier, then grid rows, then shop), and only the first
            ' failure is shown.
            If grdAllRecords.RecordCount = 0 Then
                ShowValidationMessage(GetMessageString("gMsgAssemblyItemValidation"))
                Return False
            ElseIf gObjUserInfo.ShopInfo.ShopID = 0 Then
                ShowValidationMessage(GetMessageString("gMsgNoShopSelected"))
                ' The shop dropdown lives on the MDI parent, so that form is found among the open
                ' forms in order to give the dropdown focus.
                For Each objForm As Form In Application.OpenForms
                    If objForm.Name = MDIParent1.Name Then
                        CType(objForm, MDIParent1).ddlShop.Focus()

                    End If
                Next
                Return False

            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        ' Clearing the grid leaves RecordCount at zero, so IsValidate blocks another create until
        ' items are loaded again.
        grdAllRecords.DataSource = Nothing
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            ' Browse and View both disable navigation; any other mode leaves the buttons as they
            ' were.
            If Mode = EnumDataMode.Browse Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.View Then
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

    End Function

    ''' <summary>
    ''' Ctrl+S, U, D, N and X are mapped to form actions here, and Ctrl+E does nothing; KeyPreview,
    ''' set on Load, lets the form see these keys before its controls do.
    ''' </summary>
    Private Sub frmAutoAssemblyCreation_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            If e.Control = True And e.KeyCode = Keys.S Then
                If btnSave.Enabled = False Then
                    Save("")
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = False Then
                    MyBase.Update()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = False Then
                    Me.Delete("")
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then
                    Me.ReSetControls("")
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.E Then

            ElseIf e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmAutoAssemblyCreation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The control list must be filled before ApplySecurity, which reads it for each button
            ' it checks.
            Me.KeyPreview = True
            'Fill Controls Collection
            mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)
            'Set Current Mode
            ApplySecurity(EnumDataMode.Browse, "")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmAutoAssemblyCreation_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Each time the form is activated the MDI shop selector is shown, and if no shop is chosen
        ' the user is sent to it.
        SetShopComboOnMDI(True)
        If gObjUserInfo.ShopInfo.ShopID = 0 Then
            ShowValidationMessage(GetMessageString("gMsgNoShopSelected"))
            CType(Me.MdiParent, MDIParent1).ddlShop.Visible = True
            CType(Me.MdiParent, MDIParent1).ddlShop.Focus()
        End If
    End Sub
    Private Sub ShowResult()
        Try
            Dim QueryStr As String
            QueryStr = ""
            ' Sums quantities sold per assembly item in the current shop and date range. Only rows
            ' are kept whose product has basic_designed 2, whose price row has no end date, and
            ' whose item is listed as an assembly in tblDefProductAssembly.
            QueryStr += " Select distinct tblproductItem.Product_Item_ID , tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tbldefCombinitions.field_code AS [Product Code], "
            QueryStr += " tbldefproducts.item_name as [Product Name], "
            QueryStr += " Sum(isnull(tblsaleslineitems.qty,0)) as Quantity "
            QueryStr += " FROM         tblDefProducts INNER JOIN "
            QueryStr += " tblSales INNER JOIN"
            QueryStr += " tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id INNER JOIN "
            QueryStr += " tblDefShops ON tblSales.shop_id = tblDefShops.shop_id INNER JOIN "
            QueryStr += " tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID ON "
            QueryStr += " tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN "
            QueryStr += " tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN "
            QueryStr += " tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN "
            QueryStr += " tblDefCombinitions ON tblProductItem.combinition_id = tblDefCombinitions.combinition_id  "
            QueryStr += " Where(1 = 1) "
            QueryStr += " AND tblDefProductPrice.End_date Is Null "
            QueryStr += " AND  tblDefProducts.basic_designed =  2 "
            QueryStr += " AND tblSales.shop_id = " & gObjUserInfo.ShopInfo.ShopID & " "
            QueryStr += " AND tblProductItem.Product_Item_ID in (Select Product_Item_ID_Assembly from tblDefProductAssembly) "
            ' Sale dates are cut to yyyy-MM-dd text and compared as strings, so both ends of the
            ' range are inclusive whatever the time of day.
            QueryStr += " And  LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) <= '" & dtpToDate.Value.Date.ToString("yyyy-MM-dd") & _
                "' And Left(CONVERT(VarChar, tblSales.Sale_date, 120), 10) >= '" & dtpFromDate.Value.Date.ToString("yyyy-MM-dd") & "' "
            QueryStr += " Group by tblproductItem.Product_Item_ID,tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tbldefCombinitions.field_code,tbldefproducts.item_name "
            QueryStr += " Order By tblproductItem.Product_Item_ID "


            Dim dtReports As DataTable
            dtReports = (New DAL.DALReports).GetDataTable(QueryStr, Nothing, CommandType.Text)
            ' The grid is cleared first, so an empty result leaves no rows from an earlier load
            ' behind.
            Me.grdAllRecords.DataSource = Nothing
            If dtReports.Rows.Count > 0 Then
                Me.grdAllRecords.DataSource = dtReports
                ' The structure is rebuilt from the new table before ApplyGridSettings, because
                ' that method addresses the columns by position.
                Me.grdAllRecords.RetrieveStructure()
                Me.ApplyGridSettings("")
            Else
                ShowValidationMessage(GetMessageString("gMsgNoDataFound"))
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub btnloaditems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnloaditems.Click
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Positions of the columns returned by ShowResult's query; FillModel reads grid cells by these
    ''' indexes.
    ''' </summary>
    Public Enum EunmGrdall
        Productitemid = 0
        ProductCode = 1
        ProductName = 2
        Quantity = 3
    End Enum
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()

    End Sub
    ''' <summary>
    ''' Builds one negative inventory line per component row of dtSet. Errors are passed on to
    ''' the caller, so FillModel stops before writing an incomplete return.
    ''' </summary>
    Public Sub FillDetail(ByRef mObjModel As Model.SuppPurchaseReturn, ByVal dtSet As DataTable, ByVal RowState As String)
        Dim intCounter As Integer
        Dim dv As DataView
        Dim curPrice As Double
        Dim strQuery As String
        Dim exp As Exception
        Try
            With mObjModel
                For intCounter = 0 To dtSet.Rows.Count - 1

                    ' A new inventory object is created for each component, so every entry added
                    ' to lstProInventory is a separate line.
                    .ProInv = New Model.ProductionInventory
                    .ProInv.transaction_date = .return_date
                    .ProInv.shop_id = gObjUserInfo.ShopInfo.ShopID
                    .ProInv.Product_Item_ID = Convert.ToInt32(dtSet.Rows(intCounter).Item(0))
                    ' The line quantity is the per-assembly amount times the grid quantity,
                    ' rounded and made negative to take stock out; e.g. Qty 2 and GridQty 5 give
                    ' -10.
                    .ProInv.transfer_quantity = Math.Round(Val(dtSet.Rows(intCounter).Item("Qty")) * Val(dtSet.Rows(intCounter).Item("GridQty")), gintQtyRound) * (-1)

                    .ProInv.comments = String.Empty
                    .ProInv.Batch_No = .return_batchno

                    .ProInv.batch_type = EnumTransactionType.Assembly.ToString
                    ' Filters the cached all-products table in the application hashtable for this
                    ' component, to read its sale price further down.
                    dv = GetFilterDataFromDataTable(CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.mDtAllProducts.ToString), DataTable), "[Product Item ID] = " & .ProInv.Product_Item_ID, "")

                    strQuery = String.Empty
                    ' With weighted pricing on, ExecuteScaler returns the first row, which is the
                    ' price from the highest production_inventory_id among Stock and Assembly
                    ' entries for this item; no rows gives Nothing, which converts to 0.
                    If GetSystemConfigurationValue("is_weighted_price") Then
                        strQuery = "SELECT     MAX(ISNULL(Product_Unit_Price, 0)) AS Product_Unit_Price   " & _
                                     "FROM         tblProductionInventory " & _
                                     "WHERE     (Product_Item_ID = " & .ProInv.Product_Item_ID & ") AND (batch_type IN ('" & EnumTransactionType.Stock.ToString & "', '" & EnumTransactionType.Assembly.ToString & "')) " & _
                                    "GROUP BY production_inventory_id " & _
                                    "ORDER BY production_inventory_id DESC"
                        curPrice = CType(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strQuery, Nothing), Double)

                    End If
                    ' A price of zero, whether found or left because weighted pricing is off,
                    ' falls back to the item's average cost.
                    If curPrice = 0 Then
                        strQuery = "SELECT     Avg_Cost_Price  " & _
                        "FROM         tblProductItem " & _
                        "WHERE     (Product_Item_ID = " & .ProInv.Product_Item_ID & ")  "
                        curPrice = CType(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strQuery, Nothing), Double)

                    End If
                    .ProInv.Product_Unit_Price = Math.Round(curPrice, gintAmountRound)
                    '------------------------------------------------------
                    .ProInv.product_ref_no = ""
                    .ProInv.expiry_date = Nothing
                    .ProInv.Purchase_factor = 1
                    If dv.Count > 0 Then
                        ' A null cached price becomes 0; when the item is not in the cache, price
                        ' is not assigned.
                        .ProInv.price = Math.Round(IIf(IsDBNull(dv.Item(0)("Price")), 0, dv.Item(0)("Price")), gintAmountRound)
                    End If
                    .ProInv.pro_Weight = 0
                    .ProInv.RowState = RowState
                    .lstProInventory.Add(.ProInv)
                    ' Resetting here keeps the next component from reusing this price and skipping
                    ' the average cost fallback when weighted pricing is off.
                    curPrice = 0
                Next
            End With
        Catch exp
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Builds one receipt line for the finished assembly itself, not one per component. Errors are
    ''' passed on to the caller, so FillModel stops before writing a receipt without its line.
    ''' </summary>
    Public Sub FillGRNDetail(ByRef mObjModel As Model.SupplierInvoice, ByVal dtSet As DataTable, ByVal RowState As String, ByVal Productid As Integer)
        Dim intCounter As Integer
        Dim curPrice As Double
        Dim strQuery As String
        Dim dv As DataView
        Dim exp As Exception
        Try
            With mObjModel
                .ProInv = New Model.ProductionInventory
                ' Uses the server date without its time part, unlike the return lines, which take
                ' return_date together with its time.
                .ProInv.transaction_date = CBOCollectionDAL.GetServerDateTime.Date
                .ProInv.shop_id = gObjUserInfo.ShopInfo.ShopID
                .ProInv.Product_Item_ID = Productid
                ' intCounter is never assigned, so this reads row 0; FillModel wrote the same
                ' GridQty into every row, so any row gives the same quantity.
                .ProInv.transfer_quantity = Math.Round(Val(dtSet.Rows(intCounter).Item("GridQty")), gintQtyRound)
                .ProInv.comments = String.Empty
                .ProInv.Batch_No = .batch_no
                .ProInv.batch_type = EnumTransactionType.Stock.ToString

                strQuery = "SELECT     Avg_Cost_Price  " & _
                  "FROM         tblProductItem " & _
                  "WHERE     (Product_Item_ID = " & .ProInv.Product_Item_ID & ")  "
                ' The finished item is always priced at its stored average cost; the weighted
                ' price lookup used for the components is not applied here.
                curPrice = CType(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strQuery, Nothing), Double)
                .ProInv.Gross_Unit_Price = Math.Round(curPrice, gintAmountRound)

                .ProInv.product_ref_no = String.Empty
                .ProInv.Product_distcount = 0
                .ProInv.Product_Sampling = 0
                .ProInv.Product_scheme = 0
                ' The line's batch number matches the receipt's batch number, linking the line to
                ' the header.
                .ProInv.product_batch_no = .batch_no
                .ProInv.Purchase_qty = Math.Round(Val(dtSet.Rows(intCounter).Item("GridQty")), gintQtyRound)
                .ProInv.Purchase_Unit = String.Empty
                .ProInv.Purchase_factor = 1
                .ProInv.Sale_Tax = 0
                .ProInv.Product_Discount_amount = 0
                .ProInv.Sale_Tax_Amount = 0
                .ProInv.Tax_At_Retail_Price = 0

                dv = GetFilterDataFromDataTable(CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.mDtAllProducts.ToString), DataTable), "[Product Item ID] = " & .ProInv.Product_Item_ID, "")
                If dv.Count > 0 Then
                    .ProInv.price = Math.Round(IIf(IsDBNull(dv.Item(0)("Price")), 0, dv.Item(0)("Price")), gintAmountRound)
                End If
                ' N_Rate copies the sale price, so it is 0 when the cached price is null and keeps
                ' the object's own value when the item is not in the cache.
                .ProInv.N_Rate = .ProInv.price

                .ProInv.pro_Weight = 0
                .ProInv.RowState = RowState
                .lstProInventory.Add(.ProInv)
            End With

        Catch exp
            Throw
        End Try
    End Sub
    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click
        Dim Resp As DialogResult
        Try
            ' Browse mode is passed, but IsValidate runs the same checks in every mode.
            If IsValidate(EnumDataMode.Browse, "") Then
                ' With confirmation messages turned off, the answer counts as Yes and assembly
                ' creation goes ahead without a prompt.
                Resp = Windows.Forms.DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    Resp = ShowConfirmationMessage(GetMessageString("gMsgAssemblyCrConfir"), MessageBoxDefaultButton.Button1)
                End If
                If Resp = Windows.Forms.DialogResult.Yes Then
                    Try
                        FillModel("")
                        ShowValidationMessage(GetMessageString("gMessageAssemblyCreation"))
                    Finally
                        ' Clearing the grid stops a second click from booking the same rows
                        ' again, also those booked before an error stopped FillModel.
                        ReSetControls("")
                    End Try
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
