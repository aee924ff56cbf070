#Region " Imports "
Imports System.Data.SqlClient
Imports System.IO.Directory
Imports System.Security.Cryptography
Imports Microsoft.ReportingServices
Imports System.Net.Mail
Imports Utility.Configuration
Imports Model.Configuration
Imports DAL.Configuration
Imports Model
Imports DAL
Imports Utility.Utility
Imports Utility.Validations
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.Common
Imports CrystalDecisions.Shared
Imports System.ComponentModel
Imports System.IO.Ports
Imports SMSUtility
Imports Janus.Windows.GridEX
Imports LsUserControls.CommonValidations
#End Region

Partial Public Class frmPurchaseReturnMatrix
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface
#Region "Variable Declaration"

#End Region
#Region "Form level variable declaration"
#End Region
#Region "Controls"
#End Region
#Region "Events"
    ''' <summary>
    ''' Runs when the button cell of a detail row is clicked and removes that row. In Edit mode it
    ''' first records the row's stored id for deletion. If the row is the only one, the grid is
    ''' rebuilt empty instead of deleted. Either way the return amount is recalculated afterwards.
    ''' </summary>
    Private Sub grdDtlRecords_ColumnButtonClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdDtlRecords.ColumnButtonClick
        Try
            ' Clears every field of the product selector so a product chosen earlier is not
            ' carried into the next entry.
            uiCtrlProductCode.ProductCode = String.Empty
            uiCtrlProductCode.Text = String.Empty
            uiCtrlProductCode.ProductID = 0
            uiCtrlProductCode.SizeID = 0
            uiCtrlProductCode.CombinitionID = 0
            uiCtrlProductCode.ProductItemID = 0

            ' Ids build up as a comma-prefixed list. For example, removing rows with ids 12 and
            ' then 15 gives ",12,15". This happens only in Edit mode, where rows come from a saved
            ' record.
            If Mode = EnumDataMode.Edit Then
                strDeletedIds = strDeletedIds + "," & grdDtlRecords.GetValue(1).ToString
            End If
            ' Deleting must be allowed on the grid before the Delete call below can remove the
            ' current row.
            grdDtlRecords.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
            ' With one record left, the grid is unbound and reloaded through GetDetailRecords(0,
            ' 0, ""), and the invoice amount text is cleared.
            If grdDtlRecords.RecordCount = 1 Then

                grdDtlRecords.DataSource = Nothing
                GetDetailRecords(0, 0, "")
                txtInvoiceAmount.Text = String.Empty
            Else
                ' The DeletingRecords handler is detached around this delete so it does not run
                ' for a removal the code itself starts. It is attached again right after.
                RemoveHandler grdDtlRecords.DeletingRecords, AddressOf grdDtlRecords_DeletingRecords
                grdDtlRecords.Delete()
                AddHandler grdDtlRecords.DeletingRecords, AddressOf grdDtlRecords_DeletingRecords
            End If

            ' Runs after both branches, so the return amount always reflects the rows that remain.
            CalcInvAmt()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Runs when the product selector reports a chosen product. It checks that the product,
    ''' combination and size exist under the selected line items with an open price, and then loads
    ''' detail records.
    ''' </summary>
    Private Sub uiCtrlProductCode_GetProduct(ByVal sender As uiCtrlProductCode) Handles uiCtrlProductCode.GetProduct
        Try
            ' The ValueChanged handler is detached while the invoice combo is reset to its
            ' zero-index text, so the reset does not trigger that handler. It is attached again
            ' afterwards.
            RemoveHandler cboPurchaseInv.ValueChanged, AddressOf cboPurchaseInv_ValueChanged
            cboPurchaseInv.Text = gstrComboZeroIndexString
            AddHandler cboPurchaseInv.ValueChanged, AddressOf cboPurchaseInv_ValueChanged
            Dim dr As DataRow
            Dim strSql As String
            ' Joins products, items, combinations, sizes and prices. The price row must have a
            ' null end_date. Single quotes in the combination name and size code are doubled. The
            ' line item value goes straight into the IN list. Only whether a row comes back
            ' matters here.
            strSql = " SELECT     tblDefSizes.field_code  " & _
                            "     FROM         tblDefProducts INNER JOIN  " & _
                            " tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN " & _
                            " tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id " & _
                            " INNER JOIN  " & _
                            " tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN                      tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id" & _
                            " WHERE     (tblDefProducts.product_id ='" & Me.uiCtrlProductCode.ProductID & "')" & _
                            " AND (tblDefProducts.line_item_id IN (" & cboLineItem.SelectedValue & ")" & _
                             ")" & _
                            " AND (tblDefCombinitions.field_name = '" & uiCtrlProductCode.CombinitionName.Replace("'", "''") & "') AND (tblDefProductPrice.end_date is Null ) And " & _
                            " (tblDefSizes.field_Code = '" & Replace(Me.uiCtrlProductCode.SizeCode, "'", "''") & "') "

            Dim objDal As New DAL.DALReports
            dr = objDal.ReturnDataRow(strSql, Nothing)
            ' No matching row means the size is not available for this product, so the user is
            ' told and nothing is loaded.
            If dr Is Nothing Then
                ShowInformationMessage(GetMessageString("gMsgSizeNotExisitsValidation"))
                Exit Sub
            End If

            GetDetailRecords(0, 0, "")
            ' When keep-focus is checked, focus is left where it is; otherwise it moves to the
            ' hold checkbox.
            If Not chkKeepFocus.Checked Then chkHoldProduct.Focus()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Has no Handles clause, so it runs only where it is attached with AddHandler.
    ''' </summary>
    Private Sub txtLoadingExpense_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        CalcInvAmt()
    End Sub
    ''' <summary>
    ''' Walks every detail record from the first one and sets columns 11 and 23 to 0. Column 11 is
    ''' the one ZeroRate tests. Like the handler above, it has no Handles clause.
    ''' </summary>
    Private Sub btnRates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim i As Integer
            grdDtlRecords.MoveFirst()
            For i = 0 To grdDtlRecords.RecordCount - 1
                grdDtlRecords.SetValue(11, 0)
                grdDtlRecords.SetValue(23, 0)
                grdDtlRecords.Refresh()
                grdDtlRecords.MoveNext()
            Next
        Catch exp As Exception
            ShowErrorMessage(exp.Message)
        End Try
    End Sub
    ''' <summary>
    ''' One handler serves six buttons and picks the action by comparing the sender's Name. The
    ''' Finally block clears mobjModel after every action, including failed ones, so no model filled
    ''' by one action carries into the next.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnExit.Click, _
            btnCancel.Click, _
            btnDelete.Click, _
            btnSave.Click, _
            btnNew.Click, _
            btnUpdate.Click
        Try
            Dim Button As Button = CType(sender, Button)
            If Button.Name = btnNew.Name Then
                ReSetControls("")
            ElseIf Button.Name = btnSave.Name Then
                Save("")
            ElseIf Button.Name = btnUpdate.Name Then
                Update("")
            ElseIf Button.Name = btnDelete.Name Then
                Delete("")
            ElseIf Button.Name = btnCancel.Name Then
                ' Cancel discards edits by reloading the currently selected list record.
                ShowDetail("")
            ElseIf Button.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            mobjModel = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' The tab is switched to 0 first because ShowDetail returns early while tab 1 is selected,
    ''' unless its condition is "ButtonClick".
    ''' </summary>
    Private Sub grdAllRecords_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdAllRecords.DoubleClick
        Try
            TabGRN.SelectedIndex = 0
            ShowDetail("")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub cboSupplierRecords_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSupplierRecords.SelectedIndexChanged
        Try
            ' The list is reloaded only while the list tab (index 1) is showing.
            If TabGRN.SelectedIndex = 1 Then
                GetAllRecords("")
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opening tab 1 puts the form in Edit mode and applies security. It then binds the supplier
    ''' filter to a copy of the cached supplier table, so the binding does not touch the shared
    ''' cached table.
    ''' </summary>
    Private Sub TabGRN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabGRN.Click
        Try
            If TabGRN.SelectedIndex = 1 Then
                Mode = EnumDataMode.Edit
                ApplySecurity(Mode, "")
                Dim dtSupplier As DataTable = CType(gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.Suppliers.ToString), DataTable).Copy

                cboSupplierRecords.DisplayMember = "Supplier Name"
                cboSupplierRecords.ValueMember = "Supplier ID"
                cboSupplierRecords.DataSource = dtSupplier

                Dim acSupplierName As New AutoCompleteStringCollection
                Dim dr As DataRow
                For Each dr In dtSupplier.Rows
                    ' Rows with Supplier ID 0 are kept in the drop-down but left out of the
                    ' autocomplete list.
                    If dr("Supplier ID") <> 0 Then
                        acSupplierName.Add(dr("Supplier Name"))
                    End If
                Next
                cboSupplierRecords.AutoCompleteCustomSource = acSupplierName
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub chkLastClosing_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLastClosing.CheckedChanged
        Try
            GetAllRecords("")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub btnReportNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportNew.Click
        Try
            ' Printing needs at least one detail row. The model is filled from the form before the
            ' print call.
            If grdDtlRecords.RowCount <= 0 Then
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Exit Sub
            End If
            FillModel("")
            ' Call to print purchase return
            PurchaseReturnDAL.proPurchasePrint(mobjModel, IIf(chkPrintPrice.Checked, 1, 0), gObjUserInfo.POSCode)
            FunAddReportNewPramaters()
            Dim rptViewer As New rptViewer()
            rptViewer.Text = Me.Text
            rptViewer.Show()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub btnReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReport.Click
        Try
            ' Same guard as above. This path fills the model and sets report parameters without
            ' the DAL print call.
            If grdDtlRecords.RowCount <= 0 Then
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Exit Sub
            End If
            FillModel("")
            FunAddReportPramaters()
            Dim rptViewer As New rptViewer()
            rptViewer.Text = Me.Text
            rptViewer.Show()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub chkHoldProduct_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHoldProduct.CheckedChanged
        Try
            uiCtrlProductCode.AllowHold = chkHoldProduct.Checked
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub chkKeepFocus_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKeepFocus.CheckedChanged
        Try
            ' Focus moves to the product selector before its KeepFocus flag is updated.
            If chkKeepFocus.Checked Then uiCtrlProductCode.Focus()
            uiCtrlProductCode.KeepFocus = chkKeepFocus.Checked
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Has no Handles clause. Any text that does not exactly match an item resets the combo to its
    ''' first entry.
    ''' </summary>
    Private Sub cboSupplier_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            If cboSupplier.FindStringExact(cboSupplier.Text) < 0 Then
                cboSupplier.SelectedIndex = 0
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rebinds cboSupplierRecords from a fresh copy of the cached suppliers. The autocomplete list
    ''' built here is assigned to cboSupplier, not to cboSupplierRecords.
    ''' </summary>
    Private Sub UiCtrlAddSupplier1_SupplierAdded(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim dtSupplier As DataTable = CType(gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.Suppliers.ToString), DataTable).Copy
            cboSupplierRecords.DisplayMember = "Supplier Name"
            cboSupplierRecords.ValueMember = "Supplier ID"
            cboSupplierRecords.DataSource = dtSupplier

            Dim acSupplierName As New AutoCompleteStringCollection
            Dim dr As DataRow
            For Each dr In dtSupplier.Rows
                If dr("Supplier ID") <> 0 Then
                    acSupplierName.Add(dr("Supplier Name"))
                End If
            Next
            cboSupplier.AutoCompleteCustomSource = acSupplierName

            ' Selects the first supplier when the list has any entries.
            If cboSupplierRecords.Items.Count > 0 Then
                cboSupplierRecords.SelectedIndex = 0
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Procedures"
    ''' <summary>
    ''' Copies the selected list row into the header controls. It then loads that batch's detail
    ''' rows and pivots them into a matrix: one row per Product and Color pair, one Double column
    ''' per size of the line item, plus Total Quantity and Total Amount.
    ''' </summary>
    Private Sub ShowDetail(Optional ByVal Condition As String = "")
        Try
            Dim strSql As String

            Dim dc As DataColumn
            Dim dcQty As DataColumn

            Dim odtDispatchMaster As DataTable
            Dim dtSprints As DataTable

            Dim i As Integer

            Dim takeNew As Boolean

            Dim dr As DataRow
            Dim drTemp As DataRow
            Dim drTemp2 As DataRow

            ' An empty list resets the form. On the list tab only the "ButtonClick" condition is
            ' allowed through.
            If grdAllRecords.RowCount = 0 Then
                ReSetControls("")
                Exit Sub
            ElseIf TabGRN.SelectedIndex = 1 And Not Condition = "ButtonClick" Then
                Exit Sub
            End If

            ' If the new-record row is current, the code steps back one row so the GetValue calls
            ' read a real record.
            If Me.grdAllRecords.GetRow.RowType = RowType.NewRecord Then
                Me.grdAllRecords.Row = Me.grdAllRecords.Row - 1
            End If

            ' Column positions in the list grid are: 0 key, 1 return no, 2 return date, 4 return
            ' amount, 6 batch, 7 invoice no, 8 date, 9 invoice batch, 10 invoice amount, 11
            ' supplier, 12 comments.
            intPkId = IIf(IsDBNull(grdAllRecords.GetValue(0).ToString), 0, Convert.ToInt32(grdAllRecords.GetValue(0).ToString))
            cboSupplier.SelectedValue = IIf(IsDBNull(grdAllRecords.GetValue(11).ToString), "", grdAllRecords.GetValue(11))
            txtBatchNo.Text = IIf(IsDBNull(grdAllRecords.GetValue(6)), "", grdAllRecords.GetValue(6).ToString)
            dtpDate.Value = IIf(IsDBNull(grdAllRecords.GetValue(8)), Now, grdAllRecords.GetValue(8).ToString)
            dtpReturnDate.Value = IIf(IsDBNull(grdAllRecords.GetValue(2)), Now, grdAllRecords.GetValue(2).ToString)
            ' PrevRetDate keeps the return date as it was loaded.
            PrevRetDate = dtpReturnDate.Value
            txtComments.Text = IIf(IsDBNull(grdAllRecords.GetValue(12).ToString), "", grdAllRecords.GetValue(12).ToString)
            txtInvoiceNo.Text = IIf(IsDBNull(grdAllRecords.GetValue(7).ToString), "", grdAllRecords.GetValue(7).ToString)
            ' Val reads the leading number and the result is rounded to 2 places. For example,
            ' 1234.567 becomes 1234.57.
            txtInvoiceAmount.Text = Math.Round(Val(IIf(IsDBNull(grdAllRecords.GetValue(10).ToString), "", grdAllRecords.GetValue(10).ToString)), 2)
            txtPurchaseReturnNo.Text = IIf(IsDBNull(grdAllRecords.GetValue(1)), "", grdAllRecords.GetValue(1).ToString)
            ' The return amount is shown without its sign. For example, -500 shows as 500.
            txtReturnAmount.Text = Math.Abs(Val(IIf(IsDBNull(grdAllRecords.GetValue(4).ToString), "", grdAllRecords.GetValue(4).ToString)))
            txtInvBatchNo.Text = IIf(IsDBNull(grdAllRecords.GetValue(9).ToString), "", grdAllRecords.GetValue(9).ToString)

            uiCtrlProductCode.ProductCode = String.Empty
            uiCtrlProductCode.Text = String.Empty

            ' Detail rows are fetched by shop and batch number. Val turns a non-numeric batch text
            ' into 0.
            odtDispatchMaster = New DAL.PurchaseReturnDAL().RetrieveRecord_Matrix(gObjUserInfo.ShopInfo.ShopID, Val(txtBatchNo.Text), True)
            Dim strProducts As String = String.Empty
            ' Builds a comma-prefixed id list, then drops the first character. For example, ids 5
            ' and 9 give ", 5, 9", which becomes " 5, 9".
            For i = 0 To odtDispatchMaster.Rows.Count - 1
                strProducts = strProducts & ", " & odtDispatchMaster.Rows(i)("product_id")
            Next
            If strProducts.Length > 0 Then strProducts = strProducts.Remove(0, 1)
            strSql = "Select Count(Distinct(line_item_id)) AS LineItemCount from tbldefProducts where product_id in (" & strProducts & ")"
            Dim dtCheck As DataTable
            dtCheck = New DAL.GRNDAL().GetLineItemCount(strProducts)
            ' Two or more rows back from the line item check means the record cannot be opened
            ' here, so the form is reset. Otherwise the first row's LineItem selects the line
            ' item.
            If dtCheck.Rows.Count >= 2 Then
                ShowInformationMessage(GetMessageString("gMsgPReturnCantOpen"))
                ReSetControls("")
                Exit Sub
            End If
            If dtCheck IsNot Nothing AndAlso dtCheck.Rows.Count <> 0 Then
                cboLineItem.SelectedValue = dtCheck.Rows(0)("LineItem")
            End If
            ' In Edit mode the line item is locked, because the size columns below depend on it.
            If Mode = EnumDataMode.Edit Then
                cboLineItem.Enabled = False
            End If


            ' Clone copies the schema without rows. dtSprints becomes the pivoted table.
            dtSprints = odtDispatchMaster.Clone
            dtSprints.Clear()

            ' Sizes of the selected line item are read in sort_order, then by code. Each size
            ' becomes a Double column named after it. The column is added to both tables only if
            ' that name is not already present.
            strSql = "SELECT size_id, field_Code as size, line_item_id " & _
            " From tblDefSizes " & _
            " Where (line_item_id in (" & cboLineItem.SelectedValue & ")) " & _
            " Order By tblDefSizes.sort_order, " & _
            " tblDefSizes.field_code asc"

            Dim objDT As New DALReports
            dtCheck = objDT.GetDataTable(strSql)
            For Each dr In dtCheck.Rows
                dc = New DataColumn(dr("Size"), GetType(System.Double))
                dcQty = New DataColumn(dr("Size"), GetType(System.Double))
                If Not odtDispatchMaster.Columns.Contains(dc.ColumnName) Then
                    odtDispatchMaster.Columns.Add(dc)
                End If
                If Not dtSprints.Columns.Contains(dcQty.ColumnName) Then
                    dtSprints.Columns.Add(dcQty)
                End If
            Next
            ' The totals are added after the size columns in the same order on both tables, so the
            ' column positions match for the ItemArray copy below. Total Amount ends up as the
            ' last column, which is the one CalcInvAmt sums.
            dtSprints.Columns.Add("Total Quantity", GetType(System.Double))
            dtSprints.Columns.Add("Total Amount", GetType(System.Double))
            odtDispatchMaster.Columns.Add("Total Quantity", GetType(System.Double))
            odtDispatchMaster.Columns.Add("Total Amount", GetType(System.Double))
            Dim dcParentPk(1) As DataColumn
            Dim pkeyMaster(1) As String

            ' The key is Product plus Color, so Rows.Find returns the matrix row for a detail
            ' line.
            dcParentPk(0) = dtSprints.Columns("Product")
            dcParentPk(1) = dtSprints.Columns("Color")
            dtSprints.PrimaryKey = dcParentPk

            For i = 0 To odtDispatchMaster.Rows.Count - 1
                ' The integer count is treated as a Boolean. When the table is empty the test is
                ' False, so the first detail row always goes to the new-row branch.
                If dtSprints.Rows.Count Then
                    pkeyMaster(0) = odtDispatchMaster.Rows(i)("Product")
                    pkeyMaster(1) = odtDispatchMaster.Rows(i)("Color")
                    takeNew = False

                    drTemp = dtSprints.Rows.Find(pkeyMaster)
                    If drTemp IsNot Nothing Then
                        ' The size cell receives Pack Qty, the quantity accumulates, and the
                        ' amount is recomputed as Rate times the total. For example, with Rate 200
                        ' and lines of 2 and then 3, the quantity becomes 5 and the amount 1000.
                        drTemp.Item(odtDispatchMaster.Rows(i)("Size")) = odtDispatchMaster.Rows(i)("Pack Qty")
                        drTemp("Total Quantity") = drTemp("Total Quantity") + odtDispatchMaster.Rows(i)("Pack Qty")
                        drTemp("Total Amount") = IIf(IsDBNull(drTemp("Rate")), 0, drTemp("Rate")) * drTemp("Total Quantity")
                        takeNew = True
                    End If
                End If

                ' A new matrix row copies every value of the detail row. It then sets its own size
                ' cell and starts its totals from that line's Pack Qty.
                If Not takeNew Then
                    drTemp2 = dtSprints.NewRow
                    drTemp2.ItemArray = odtDispatchMaster.Rows(i).ItemArray
                    dtSprints.Rows.Add(drTemp2)
                    pkeyMaster(0) = odtDispatchMaster.Rows(i)("Product")
                    pkeyMaster(1) = odtDispatchMaster.Rows(i)("Color")

                    drTemp = dtSprints.Rows.Find(pkeyMaster)
                    If drTemp IsNot Nothing Then
                        drTemp.Item(odtDispatchMaster.Rows(i)("Size")) = odtDispatchMaster.Rows(i)("Pack Qty")
                        drTemp("Total Quantity") = odtDispatchMaster.Rows(i)("Pack Qty")
                        drTemp("Total Amount") = IIf(IsDBNull(drTemp("Rate")), 0, drTemp("Rate")) * drTemp("Total Quantity")
                    End If
                End If
            Next
            ' The grid structure is rebuilt because the set of size columns changes with the line
            ' item.
            grdDtlRecords.ClearStructure()
            grdDtlRecords.DataSource = dtSprints
            grdDtlRecords.RetrieveStructure()

            Mode = EnumDataMode.Edit
            ApplyDetailGridSettings("")


            ' Security is applied again only when the matrix has records.
            If grdDtlRecords.RecordCount > 0 Then
                ApplySecurity(Mode, "")
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Starts at the first record and returns True at the first one whose column 11 reads as 0
    ''' through Val, which also covers empty or non-numeric text. Otherwise it returns False. If an
    ''' exception occurs, the error is shown and the function returns the Boolean default, False.
    ''' </summary>
    Private Function ZeroRate() As Boolean
        Try
            Dim intcount As Integer
            If grdDtlRecords.RecordCount > 0 Then
                grdDtlRecords.MoveFirst()
            End If
            For intcount = 0 To grdDtlRecords.RecordCount
                If Val(grdDtlRecords.GetValue(11)) = 0 Then
                    Return True
                Else
                    grdDtlRecords.MoveNext()
                End If
            Next
            Return False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    Private Sub CalcInvAmt()
        Try
            If grdDtlRecords.RowCount > 0 Then
                ' Sums the grid's last root-table column with GetTotal. The return amount is blank
                ' when there are no rows.
                txtReturnAmount.Text = Val(grdDtlRecords.GetTotal(grdDtlRecords.RootTable.Columns(grdDtlRecords.RootTable.Columns.Count - 1), AggregateFunction.Sum))
            Else
                txtReturnAmount.Text = ""
            End If
        Catch exp As Exception
            ShowErrorMessage(exp.Message)
        End Try
    End Sub
#End Region
End Class
