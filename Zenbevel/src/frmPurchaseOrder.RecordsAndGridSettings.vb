' Fills the purchase-order form's supplier combos, loads saved purchase orders and per-product
' detail lines into two Janus GridEX grids, and formats those grids. GetAllRecords builds a
' condition string from the date pickers, the supplier filter and the current shop, fetches rows
' through PurchaseOrderDAL, rebinds the list grid, then calls ApplyGridSettings, which addresses
' columns by position. GetDetailRecords either raises the quantity of a product already in the
' detail grid or fetches a detail row for the product in uiCtrlProductCode and appends it before
' reapplying the detail settings. Mode and the Enabled state of btnSave and btnNew decide which
' column layout and which quantity column are used, so they must be set before these methods run.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports Utility.Utility
Imports Dal

Partial Public Class frmPurchaseOrder
    Inherits System.Windows.Forms.Form

#Region "Setting Function Of button"
    ''' <summary>
    ''' Print buttons take their images from the large operation-bar list and the search-panel
    ''' buttons from the small one, each picked by key name.
    ''' </summary>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        btnPrintPO.ImageList = gobjMyBigImageListForOperationBar
        btnPrintPO.ImageKey = "Print"
        Me.btnPrintPONew.ImageList = gobjMyBigImageListForOperationBar
        Me.btnPrintPONew.ImageKey = "Print"
        Me.btnCriteriaLoader.ImageList = gobjMyImageListForOperationBar
        Me.btnCriteriaLoader.ImageKey = "OpenPopUP"
        Me.btnExecute.ImageList = gobjMyImageListForOperationBar
        Me.btnExecute.ImageKey = "Eexecute"
        Me.btnCancelSearch.ImageList = gobjMyImageListForOperationBar
        Me.btnCancelSearch.ImageKey = "Exit"
        Me.rptPONew.ImageList = gobjMyBigImageListForOperationBar
        rptPONew.ImageKey = "Print"

    End Sub

#End Region
#Region "Fill Combo"

    ''' <summary>
    ''' Each supplier combo gets a placeholder row with ID 0 at index 0, so SelectedIndex 0 means no
    ''' supplier is chosen; GetAllRecords relies on this by filtering only when SelectedIndex is
    ''' above 0.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Dim dtblSupplier As DataTable
        Dim drowSupplier As DataRow
        Dim dtblSupplierRecords As DataTable
        Dim drowSupplierRecords As DataRow
        dtblSupplier = New DAL.SupplierDAL().GetAll("")
        drowSupplier = dtblSupplier.NewRow
        drowSupplier("Supplier ID") = 0
        drowSupplier("Supplier Name") = gstrComboZeroIndexString
        dtblSupplier.Rows.InsertAt(drowSupplier, 0)
        cboSupplier.DisplayMember = "Supplier Name"
        cboSupplier.ValueMember = "Supplier ID"
        ' DisplayMember and ValueMember are set before DataSource so the binding uses the named
        ' columns as soon as the data is attached.
        cboSupplier.DataSource = dtblSupplier

        'Set values in AutoCompleteCustomSource of cboSupplier

        Dim objAutoCompleteStringCollection As New AutoCompleteStringCollection
        ' The placeholder row is skipped by its ID of 0, so the zero-index text is never offered
        ' as an autocomplete suggestion.
        For Each drowPhysicalCount As DataRow In dtblSupplier.Rows
            If drowPhysicalCount("Supplier ID") <> 0 Then
                objAutoCompleteStringCollection.Add(drowPhysicalCount("Supplier Name"))
            End If

        Next
        cboSupplier.AutoCompleteCustomSource = objAutoCompleteStringCollection
        ' A second table is fetched instead of reusing dtblSupplier; binding both combos to one
        ' table would give them a shared current position, so choosing a supplier in one would
        ' move the other.
        dtblSupplierRecords = New DAL.SupplierDAL().GetAll("")
        drowSupplierRecords = dtblSupplierRecords.NewRow
        drowSupplierRecords("Supplier ID") = 0
        drowSupplierRecords("Supplier Name") = gstrComboZeroIndexString
        dtblSupplierRecords.Rows.InsertAt(drowSupplierRecords, 0)
        cboSupplierRecords.DisplayMember = "Supplier Name"
        cboSupplierRecords.ValueMember = "Supplier ID"
        cboSupplierRecords.DataSource = dtblSupplierRecords

    End Sub

#End Region
#Region "Select Functions"

    ''' <summary>
    ''' The condition is a chain of fragments, each beginning with "and", that is handed whole to
    ''' PurchaseOrderDAL.GetAll.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Dim objPurchaseOrderDAL As New DAL.PurchaseOrderDAL
        Dim dtblPurchaseOrders As DataTable
        Dim strCondition As String = ""
        Try
            If chkViewAll.Checked = False Then

                ' The date range applies only when both pickers are checked, and it spans whole
                ' days, from 12:00:00 AM on the start date to 11:59:59 PM on the last date, with
                ' dates written as yyyy-MM-dd.
                If dtpStartDate.Checked And dtpLastDate.Checked Then
                    strCondition = "and tblPurchaseOrders.po_date >= '" & dtpStartDate.Value.Date.ToString("yyyy-MM-dd") & " 12:00:00 AM' and tblPurchaseOrders.po_date <= '" & dtpLastDate.Value.Date.ToString("yyyy-MM-dd") & " 11:59:59 PM'"
                End If
                ' Index 0 is the placeholder row added in FillCombos, so it adds no supplier
                ' filter.
                If cboSupplierRecords.SelectedIndex > 0 Then
                    strCondition = strCondition & "and tblPurchaseOrders.supplier_id = " & cboSupplierRecords.SelectedValue & " "
                End If


            End If
            ' The shop filter is appended outside the chkViewAll check, so even View All lists
            ' only orders of the logged-in user's shop.
            strCondition = strCondition & "and tblPurchaseOrders.Shop_id = " & gObjUserInfo.ShopInfo.ShopID & ""

            dtblPurchaseOrders = objPurchaseOrderDAL.GetAll(strCondition)

            grdAllRecords.DataSource = dtblPurchaseOrders
            ' RetrieveStructure rebuilds the grid columns from the new table, so ApplyGridSettings
            ' has to run after it because it sets columns by index.
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()




        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub GetDetailRecords(Optional ByVal Condition As String = "")
        Dim intShopID As Integer
        Dim strPOType As String
        Dim objPurchaseOrderDAL As New DAL.PurchaseOrderDAL
        Dim dtblPurchaseOrderDetail As DataTable
        Dim dtblPurchaseOrderDetailNew As New DataTable
        Try

            ' Scans the current detail rows for the product in uiCtrlProductCode; MoveFirst resets
            ' the current row because the loop advances with MoveNext rather than by index alone.
            If grdDtlRecords.RecordCount > 0 Then grdDtlRecords.MoveFirst()
            Dim ctr As Integer
            For ctr = 0 To (grdDtlRecords.RecordCount - 1)

                ' Rows of the two excluded RowType values are passed over without being compared.
                If grdDtlRecords.GetRow(ctr).RowType <> CType(2, Janus.Windows.GridEX.RowType) And grdDtlRecords.GetRow(ctr).RowType <> CType(3, Janus.Windows.GridEX.RowType) Then
                    grdDtlRecords.Row = ctr
                    ' Column positions depend on Mode: edit mode reads EnumDtlGridUpdateMode
                    ' positions, any other mode reads EnumDtlGridPO positions.
                    If Me.uiCtrlProductCode.ProductItemID = CInt(grdDtlRecords.GetValue(IIf(Mode = EnumDataMode.Edit, EnumDtlGridUpdateMode.ProductItemID, EnumDtlGridPO.ProductItemID)).ToString) Then
                        ' A repeated product only adds to its quantity, then the method exits
                        ' without fetching. With an existing quantity of 4, a Qty of 3 gives 7,
                        ' and a Qty of 0 gives 5 because a non-positive Qty counts as 1.
                        grdDtlRecords.SetValue(IIf(Mode = EnumDataMode.Edit, EnumDtlGridUpdateMode.POQty, EnumDtlGridPO.OrderQty), grdDtlRecords.GetValue(IIf(Mode = EnumDataMode.Edit, EnumDtlGridUpdateMode.POQty, EnumDtlGridPO.OrderQty)) + IIf(Me.uiCtrlProductCode.Qty > 0, Me.uiCtrlProductCode.Qty, 1))
                        grdDtlRecords.Refresh()
                        Exit Sub
                    Else
                        grdDtlRecords.MoveNext()
                    End If
                End If
            Next

            ' The first checked option in the order optimal, max, min, sale picks the type string;
            ' with none checked it is "None".
            strPOType = IIf(rdoOptimal.Checked, "opt_level", IIf(rdoMax.Checked, "max_level", IIf(rdoMin.Checked, "min_level", IIf(rdo_Sale.Checked, "Sale", "None"))))
            intShopID = gObjUserInfo.ShopInfo.ShopID

            ' The form-level fromdate, todate and Shopids values are passed through unchanged
            ' alongside the shop and product.
            dtblPurchaseOrderDetail = objPurchaseOrderDAL.GetDetail(intShopID, Me.uiCtrlProductCode.ProductItemID, strPOType, fromdate, todate, "", Shopids, False)

            If dtblPurchaseOrderDetail.Rows.Count > 0 Then
                ' When the product was chosen with the quantity help key, column 13 of the fetched
                ' row takes the entered Qty.
                If Me.uiCtrlProductCode.WhichKeyPressed = Me.uiCtrlProductCode.SKUShopWiseHelpKeyWithQty Then
                    dtblPurchaseOrderDetail.Rows(0).Item(13) = Me.uiCtrlProductCode.Qty
                End If
            End If


            ' For the first product of a new order, the fetched table is bound directly; otherwise
            ' its first row is merged into the table already bound to the grid.
            If btnSave.Enabled = True AndAlso grdDtlRecords.RecordCount = 0 Then

                grdDtlRecords.DataSource = dtblPurchaseOrderDetail
            Else
                'Else part for if stmt ( btnSave.Enabled = True )
                dtblPurchaseOrderDetailNew = grdDtlRecords.DataSource
                If dtblPurchaseOrderDetail.Rows.Count > 0 Then

                    dtblPurchaseOrderDetailNew.ImportRow((dtblPurchaseOrderDetail.Rows(0)))
                    ' The appended row starts at quantity 0; the column is "PO Qty" while btnNew
                    ' is enabled and "Order Qty" otherwise.
                    If btnNew.Enabled = True Then
                        dtblPurchaseOrderDetailNew.Rows(dtblPurchaseOrderDetailNew.Rows.Count - 1)("PO Qty") = 0
                    Else
                        dtblPurchaseOrderDetailNew.Rows(dtblPurchaseOrderDetailNew.Rows.Count - 1)("Order Qty") = 0
                    End If
                End If
                ' ImportRow copies only values whose column names already exist in the bound
                ' table, so in edit mode the fetched columns at positions 8, 16, 7, 17 and 18 are
                ' added by name and type when missing, then copied into the last row, the one just
                ' imported.
                If Mode = EnumDataMode.[Edit] Then

                    If Not dtblPurchaseOrderDetailNew.Columns.Contains(dtblPurchaseOrderDetail.Columns(8).ColumnName) Then
                        dtblPurchaseOrderDetailNew.Columns.Add(New DataColumn(dtblPurchaseOrderDetail.Columns(8).ColumnName, dtblPurchaseOrderDetail.Columns(8).DataType))
                    End If
                    dtblPurchaseOrderDetailNew.Rows(dtblPurchaseOrderDetailNew.Rows.Count - 1)(dtblPurchaseOrderDetail.Columns(8).ColumnName) = dtblPurchaseOrderDetail.Rows(0)(dtblPurchaseOrderDetail.Columns(8).ColumnName)

                    If Not dtblPurchaseOrderDetailNew.Columns.Contains(dtblPurchaseOrderDetail.Columns(16).ColumnName) Then
                        dtblPurchaseOrderDetailNew.Columns.Add(New DataColumn(dtblPurchaseOrderDetail.Columns(16).ColumnName, dtblPurchaseOrderDetail.Columns(16).DataType))
                    End If
                    dtblPurchaseOrderDetailNew.Rows(dtblPurchaseOrderDetailNew.Rows.Count - 1)(dtblPurchaseOrderDetail.Columns(16).ColumnName) = dtblPurchaseOrderDetail.Rows(0)(dtblPurchaseOrderDetail.Columns(16).ColumnName)
                    If Not dtblPurchaseOrderDetailNew.Columns.Contains(dtblPurchaseOrderDetail.Columns(7).ColumnName) Then
                        dtblPurchaseOrderDetailNew.Columns.Add(New DataColumn(dtblPurchaseOrderDetail.Columns(7).ColumnName, dtblPurchaseOrderDetail.Columns(7).DataType))
                    End If
                    dtblPurchaseOrderDetailNew.Rows(dtblPurchaseOrderDetailNew.Rows.Count - 1)(dtblPurchaseOrderDetail.Columns(7).ColumnName) = dtblPurchaseOrderDetail.Rows(0)(dtblPurchaseOrderDetail.Columns(7).ColumnName)
                    If Not dtblPurchaseOrderDetailNew.Columns.Contains(dtblPurchaseOrderDetail.Columns(17).ColumnName) Then
                        dtblPurchaseOrderDetailNew.Columns.Add(New DataColumn(dtblPurchaseOrderDetail.Columns(17).ColumnName, dtblPurchaseOrderDetail.Columns(17).DataType))
                    End If
                    dtblPurchaseOrderDetailNew.Rows(dtblPurchaseOrderDetailNew.Rows.Count - 1)(dtblPurchaseOrderDetail.Columns(17).ColumnName) = dtblPurchaseOrderDetail.Rows(0)(dtblPurchaseOrderDetail.Columns(17).ColumnName)

                    If Not dtblPurchaseOrderDetailNew.Columns.Contains(dtblPurchaseOrderDetail.Columns(18).ColumnName) Then
                        dtblPurchaseOrderDetailNew.Columns.Add(New DataColumn(dtblPurchaseOrderDetail.Columns(18).ColumnName, dtblPurchaseOrderDetail.Columns(18).DataType))
                    End If
                    dtblPurchaseOrderDetailNew.Rows(dtblPurchaseOrderDetailNew.Rows.Count - 1)(dtblPurchaseOrderDetail.Columns(18).ColumnName) = dtblPurchaseOrderDetail.Rows(0)(dtblPurchaseOrderDetail.Columns(18).ColumnName)

                End If

                grdDtlRecords.DataSource = dtblPurchaseOrderDetailNew
            End If
            ' The columns are rebuilt after rebinding so that ApplyDetailGridSettings works on the
            ' current layout.
            grdDtlRecords.RetrieveStructure()

            ApplyDetailGridSettings()
            ' Moving to the last row makes the newly appended product the current row.
            If grdDtlRecords.RecordCount > 1 Then grdDtlRecords.MoveLast()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Captions are applied first; every later setting is by column index and follows the column
    ''' order of the PurchaseOrderDAL.GetAll result, so reordering that result changes which columns
    ''' are hidden, sized or formatted.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Dim booValue As Boolean

        Try
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
            grdAllRecords.RootTable.Columns(1).Visible = False

            grdAllRecords.RootTable.Columns(5).Visible = False
            grdAllRecords.RootTable.Columns(12).Visible = False

            grdAllRecords.RootTable.Columns(0).Width = 180

            grdAllRecords.RootTable.Columns(2).Width = 100

            grdAllRecords.RootTable.Columns(3).Width = 60
            grdAllRecords.RootTable.Columns(3).FormatString = ""

            grdAllRecords.RootTable.Columns(2).FormatString = gstrDisplayDateFormat & " hh:mm:ss tt"

            grdAllRecords.RootTable.Columns(4).Width = 60
            grdAllRecords.RootTable.Columns(4).FormatString = ""

            grdAllRecords.RootTable.Columns(6).Width = 180

            grdAllRecords.RootTable.Columns(7).Width = 90

            grdAllRecords.RootTable.Columns(8).Width = 60
            ' The number of decimals comes from gintQtyRound: with 2 the format is
            ' "###,###,##0.00", so 1234.5 shows as 1,234.50, and with 0 no decimal part is shown.
            grdAllRecords.RootTable.Columns(8).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & (New String("0"c, gintQtyRound)))
            grdAllRecords.RootTable.Columns(8).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & (New String("0"c, gintQtyRound)))


            grdAllRecords.RootTable.Columns(9).Width = 80
            ' The same pattern uses gintAmountRound for the amount column and its total.
            grdAllRecords.RootTable.Columns(9).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & (New String("0"c, gintAmountRound)))
            grdAllRecords.RootTable.Columns(9).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & (New String("0"c, gintAmountRound)))


            grdAllRecords.RootTable.Columns(10).Width = 60

            grdAllRecords.RootTable.Columns(11).Width = 90


            ' The total row is switched on and colored with the required-field background so it
            ' stands out from the data rows.
            grdAllRecords.TotalRow = CType(2, Janus.Windows.GridEX.InheritableBoolean)
            grdAllRecords.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor
            ' Column 13 becomes a button cell with an empty caption, and column 14 is moved to
            ' position 13 beside it.
            grdAllRecords.RootTable.Columns(13).ButtonStyle = CType(5, Janus.Windows.GridEX.ButtonStyle)
            grdAllRecords.RootTable.Columns(13).ButtonDisplayMode = CType(3, Janus.Windows.GridEX.CellButtonDisplayMode)
            grdAllRecords.RootTable.Columns(13).Caption = String.Empty
            grdAllRecords.RootTable.Columns(14).Position = 13

            ' If reading or converting the DataLogEntery setting fails, the error is swallowed and
            ' booValue stays False, which hides column 14.
            Try
                booValue = Convert.ToBoolean(GetSystemConfigurationValue("DataLogEntery"))
            Catch ex As Exception
            End Try
            If booValue = False Then
                grdAllRecords.RootTable.Columns(14).Visible = False
            Else
                grdAllRecords.RootTable.Columns(14).Visible = True
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

#End Region
#Region "Functions for configuration"

    ''' <summary>
    ''' The stored "Version" setting is decrypted and converted to a number, and btnAddProduct is
    ''' shown only when it equals 1; if decryption or CDbl throws, the message is shown and the
    ''' button keeps its current visibility.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            If CDbl(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")) = 1 Then
                btnAddProduct.Visible = True

            Else
                Me.btnAddProduct.Visible = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

#End Region
#Region "Set Navigation button "
    ''' <summary>
    ''' List mode disables the four navigation buttons and Edit mode enables them; any other mode
    ''' leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            Select Case mode
                Case EnumDataMode.List
                    btnFirst.Enabled = False
                    btnPrevious.Enabled = False
                    btnNext.Enabled = False
                    btnLast.Enabled = False
                Case EnumDataMode.Edit
                    btnFirst.Enabled = True
                    btnPrevious.Enabled = True
                    btnNext.Enabled = True
                    btnLast.Enabled = True
            End Select
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region


End Class
