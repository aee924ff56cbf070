' Event handlers for a purchase-order matrix form, where each product and colour combination is
' one row of grdResults and each size is one quantity column after the fixed columns counted by
' EnumResultsGrid. Quantities arrive by typing into cells, which are checked against the database
' and summed into Total, or by scanning a product, which adds or increments a row. Filter controls
' and the status button on grdAll all refresh through GetAllRecords(""). Selecting a grdAll row
' loads it through ShowRecord. FillModelforUpdate later turns the grid back into a PurchaseOrder
' model with one detail per non-zero size cell.
Imports Utility

Partial Public Class frmPOMatrix
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    Private Sub grdAll_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdResults.LoadingRow
        Try
            ' Group headers, totals and other non-record rows keep their own text.
            If e.Row.RowType <> Janus.Windows.GridEX.RowType.Record Then
                Exit Sub
            End If
            Dim i As Integer
            ' Only the size columns after the fixed columns are reformatted, with gintQtyRound
            ' decimals, no leading zero, no parentheses and digit grouping, so with 2 decimals
            ' "0.5" shows as ".50".
            For i = [Enum].GetNames(GetType(EnumResultsGrid)).Length To e.Row.Cells.Count - 1
                If e.Row.Cells(i).Text = String.Empty Then Continue For
                e.Row.Cells(i).Text = FormatNumber(e.Row.Cells(i).Text, gintQtyRound, TriState.False, TriState.False, TriState.True)
            Next
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub grdResults_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles grdResults.UpdatingCell
        Dim dr As DataRow
        Dim strSql As String
        Dim dblTemp As Double
        Dim i As Integer
        Try
            ' Indexes at or past the count of EnumResultsGrid values are size-quantity columns.
            ' Column 9 is handled by the ElseIf below.
            If e.Column.Index >= [Enum].GetValues(GetType(EnumResultsGrid)).Length Then
                If IsNumeric(e.Value) AndAlso e.Value.ToString.Trim <> String.Empty Then
                    i = 0
                Else
                    i = 1
                End If

                ' Blank or non-numeric text, text longer than 6 characters or a negative number
                ' puts the cell back to its value before the edit; for example "1234567" is 7
                ' characters long and is undone.
                If i = 1 Or e.Value.ToString.Length > 6 Or Val(e.Value.ToString) < 0 Then
                    e.Value = e.InitialValue
                Else
                    e.Value = e.Value
                End If
                'Check for SizeCode Existance in Database
                strSql = " SELECT     tblDefSizes.field_code" _
                                & "       FROM         tblDefProducts INNER JOIN   tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID" _
                                & " INNER JOIN  tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id " _
                                & " INNER JOIN   tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id" _
                                & " INNER JOIN                      tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id" _
                                & " WHERE     (tblDefProducts.Product_number ='" & Replace(e.Column.GridEX.GetRow.Cells(1).Value.ToString, "'", "''") _
                                & "') AND (tblDefProducts.line_item_id IN (" & lstLineItems.SelectedValue _
                                & ")) AND (tblDefCombinitions.field_Name + ' [ ' +tblDefCombinitions.field_code + ' ]' = '" & Replace(e.Column.GridEX.GetRow.Cells(4).Value.ToString.Replace("  ", " ").Trim, "'", "''") _
                                & "') AND (tblDefProductPrice.end_date is Null ) And " _
                                & " (tblDefSizes.field_Code = '" & Replace(e.Column.Caption, "'", "''") & "') "

                Dim dalReports As New DALReports
                dr = dalReports.ReturnDataRow(strSql, Nothing)
                If dr Is Nothing Then
                    ShowErrorMessage(GetMessageString("gMsgSizeorPriceValidation"))
                    e.Value = e.InitialValue
                End If

                ' After an edit, focus moves to the next column, or to the next row when the
                ' edited column is the last one.
                If e.Column.Index <= grdResults.RootTable.Columns.Count - 2 Then
                    e.Column.GridEX.CurrentColumn = grdResults.RootTable.Columns(e.Column.Index + 1)
                Else
                    grdResults.Row = grdResults.Row + 1
                End If
                ' Total is rebuilt from scratch instead of adjusted, so repeated edits of one cell
                ' cannot accumulate.
                grdResults.GetRow.Cells("Total").Value = 0

                ' The edited cell still holds its old value while UpdatingCell runs, so the
                ' pending e.Value is used for that column and the stored values for the others;
                ' the loop stops before the last column.
                For i = [Enum].GetValues(GetType(EnumResultsGrid)).Length To grdResults.RootTable.Columns.Count - 2
                    If i = e.Column.Index Then
                        dblTemp += Val(e.Value.ToString)
                    Else
                        dblTemp += Val(grdResults.GetRow.Cells(i).Value.ToString)
                    End If
                Next
                grdResults.GetRow.Cells("Total").Value = dblTemp
            ElseIf e.Column.Index = 9 Then
                If IsNumeric(e.Value) AndAlso e.Value.ToString.Trim <> String.Empty Then
                    i = 0
                Else
                    i = 1
                End If

                If i = 1 Or e.Value.ToString.Length > 9 Or Val(e.Value.ToString) < 0 Then
                    e.Value = e.InitialValue
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkShowProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowProductDetail.CheckedChanged
        Try
            If grdResults.RecordCount = 0 Then Exit Sub
            ' Column 2 is the product name column filled in UiCtrlProductCode1_GetProduct.
            grdResults.RootTable.Columns(2).Visible = chkShowProductDetail.Checked
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs for each product read by txtProduct, and adds one unit of the scanned size to the
    ''' matching grid row.
    ''' </summary>
    Private Sub UiCtrlProductCode1_GetProduct(ByVal sender As uiCtrlProductCode) Handles txtProduct.GetProduct
        Try
            Dim dr As DataRow
            Dim objDt As DataTable = CType(grdResults.DataSource, DataTable)
            ' Rows.Find with two values needs the DataTable's primary key to be product number
            ' then combination code, in that order. Only the part before the first "-" is used, so
            ' "ABC-12" searches for "ABC".
            Dim strKey(1) As String
            strKey(0) = sender.ProductCode.Split("-"c)(0)
            strKey(1) = sender.CombinitionCode
            dr = objDt.Rows.Find(strKey)
            If Not dr Is Nothing Then
                ' A size code from the control is used directly as the column name, so each size
                ' needs a column of the same name.
                dr(sender.SizeCode) = Val(dr(sender.SizeCode).ToString) + 1
                dr("Total") = Val(dr("Total").ToString) + 1
                grdResults.Refetch()
            Else
                ' A new row starts with a quantity of 1 for the scanned size and a Total of 1.
                dr = objDt.NewRow
                dr(0) = sender.ProductItemID
                dr(1) = sender.ProductCode.Split("-"c)(0)
                dr(2) = sender.ProductName
                dr(4) = sender.CombinitionName & " [ " & sender.CombinitionCode & " ] "
                dr(11) = sender.CombinitionCode
                dr(9) = sender.Price
                Dim dalReports As New DALReports
                Dim drTemp As DataRow
                ' The unit cost comes from the most recent purchase order line for this product
                ' item (highest po_detail_id), rounded to gintAmountRound decimals.
                drTemp = dalReports.ReturnDataRow("SELECT TOP 1 Convert(numeric(12," & gintAmountRound & "), round(Product_Unit_Price," & gintAmountRound & ")) as Product_Unit_Price FROM tblPurchaseOrderDetail" & _
                                        " WHERE (Product_Item_ID = " & sender.ProductItemID & ")  ORDER BY po_detail_id DESC", Nothing)
                If Not drTemp Is Nothing Then
                    dr(10) = drTemp(0)
                Else
                    ' With no earlier purchase line, the item's average cost price is used.
                    dalReports = New DALReports
                    drTemp = dalReports.ReturnDataRow("SELECT Convert(numeric(12," & gintAmountRound & "), round(Avg_Cost_Price ," & gintAmountRound & ")) as Avg_Cost_Price FROM tblProductItem" & _
                                            " WHERE (Product_Item_ID = " & sender.ProductItemID & ")  ", Nothing)
                    dr(10) = drTemp(0)
                End If

                dr(sender.SizeCode) = 1
                dr(8) = sender.OtherCode
                Try
                    ' Column 12 is copied from the first existing row; when the table has no rows
                    ' yet the error is ignored and the column stays unset.
                    dr(12) = objDt.Rows(0).Item(12).ToString
                Catch ex As Exception

                End Try
                dr("Total") = 1
                objDt.Rows.Add(dr)
                grdResults.Refetch()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkAllDates_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllDates.CheckedChanged
        Try
            ' The date handlers are taken off while the pickers change state and put back before
            ' the single refresh below.
            RemoveHandler dtpFirst.ValueChanged, AddressOf dtpFirst_ValueChanged
            RemoveHandler dtpEnd.ValueChanged, AddressOf dtpFirst_ValueChanged
            dtpEnd.Enabled = Not chkAllDates.Checked
            dtpFirst.Enabled = Not chkAllDates.Checked
            AddHandler dtpFirst.ValueChanged, AddressOf dtpFirst_ValueChanged
            AddHandler dtpEnd.ValueChanged, AddressOf dtpFirst_ValueChanged
            GetAllRecords("")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub cmbSupplier_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSupplier.SelectedIndexChanged
        GetAllRecords("")
    End Sub

    Private Sub chkViewAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkViewAll.CheckedChanged
        grpAllDates.Enabled = Not chkViewAll.Checked
        GetAllRecords("")
    End Sub

    ''' <summary>
    ''' One handler serves both date pickers; any change to the date range reloads the list.
    ''' </summary>
    Private Sub dtpFirst_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFirst.ValueChanged, dtpEnd.ValueChanged
        GetAllRecords("")
    End Sub

    Private Sub grdAll_ColumnButtonClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdAll.ColumnButtonClick
        Try
            ' Column 13 is the status button. A status of 1 in cell 11 is sent as 2 and any other
            ' value as 1, so repeated clicks switch between the two. Cell 0 gives the order id and
            ' cell 16 is passed along as text.
            If e.Column.Index = 13 Then
                Dim objPODAL As New DAL.PurchaseOrderDAL
                Dim strStatus As Object = IIf(CDbl(e.Column.GridEX.GetRow.Cells(11).Text) = 1, 2, 1)
                objPODAL.ChangePOStatus(CInt(e.Column.GridEX.GetRow.Cells(0).Value), CStr(strStatus), gObjUserInfo.ShopInfo.ShopID, grdAll.GetRow.Cells(16).Text.ToString)
                ' The list is reloaded before the message so the new status shows at once.
                GetAllRecords("")
                ShowInformationMessage(GetMessageString("gMsgPOStatusChanged"))
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnHideShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHideShow.Click
        Try
            Dim i As Integer
            ' The button caption stores the current mode. "Hide 0" hides each size column whose
            ' sum over the grid is zero, and the other caption shows every size column again.
            If btnHideShow.Text = "Hide 0" Then
                For i = [Enum].GetValues(GetType(EnumResultsGrid)).Length To grdResults.RootTable.Columns.Count - 2
                    If grdResults.GetTotal(grdResults.RootTable.Columns(i), Janus.Windows.GridEX.AggregateFunction.Sum) = 0 Then
                        grdResults.RootTable.Columns(i).Visible = False
                    End If
                Next
                btnHideShow.Text = "Show 0"
            Else
                For i = [Enum].GetValues(GetType(EnumResultsGrid)).Length To grdResults.RootTable.Columns.Count - 2
                    grdResults.RootTable.Columns(i).Visible = True
                Next
                btnHideShow.Text = "Hide 0"
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new model from the header controls and the selected grdAll row, replacing any
    ''' earlier model. Errors are passed on to the caller instead of being shown here.
    ''' </summary>
    Private Sub FillModelforUpdate()
        Try
            mobjModel = New Model.PurchaseOrder
            Dim time As DateTime
            time = DAL.CBOCollectionDAL.GetServerDateTime()

            With mobjModel
                .po_no = CInt(txtPoNo.Text)
                .po_id = CInt(grdAll.GetRow.Cells(0).Value)
                ' The date comes from the issue-date picker and the time of day from the server
                ' clock, formatted as hh:mm:ss tt.
                .po_date = CStr(dtpIssueDate.Value.Date) & " " & Format(time, "hh:mm:ss tt")
                .supplier_id = CInt(grdAll.GetRow.Cells(5).Value)
                .status = grdAll.GetRow.Cells(11).Value
                .Delivery_Date = dtpDeliveryDate.Value.Date
                .Destination_address = CStr(grdAll.GetRow.Cells(15).Value)
                .po_ref_no = txtRefNo.Text
                .comments = String.Empty
                .shop_id = CInt(grdAll.GetRow.Cells(14).Value)
                .ActivityLog.ShopID = .shop_id
                .ActivityLog.ScreenTitle = Me.Text
                .ActivityLog.LogGroup = "Purchase"
                .ActivityLog.UserID = gObjUserInfo.UserID
                ' Users in a shop group are recorded as "Shop" and all others as "HO".
                .UserType = IIf(gObjUserInfo.GroupInfo.GroupType = EnumUserGroupType.Shop, "Shop", "HO")
                Dim dc As Janus.Windows.GridEX.GridEXCell
                For Each dcr As Janus.Windows.GridEX.GridEXRow In Me.grdResults.GetRows()
                    ' Rows with a Total of zero or less are skipped entirely.
                    If Val(dcr.Cells("Total").Value.ToString) > 0 Then
                        For Each dc In dcr.Cells
                            ' Fixed columns and the column at Cells.Count - 2 are not treated as
                            ' sizes.
                            If dc.Column.Index < [Enum].GetValues(GetType(EnumResultsGrid)).Length Or dc.Column.Index = dcr.Cells.Count - 2 Then Continue For
                            ' Each positive size cell becomes its own detail line, so a row with
                            ' S=2, M=0 and L=3 adds two details with quantities 2 and 3.
                            If Val(dc.Value.ToString) > 0 Then
                                Dim strSql As String
                                Dim iProductItemID As Integer
                                ' The product item id is found from the row's product number (text
                                ' before "-"), its combination code in cell 11 and the column
                                ' caption as size code.
                                strSql = "SELECT     tblProductItem.product_item_id" _
                        & "       FROM         tblDefProducts INNER JOIN   tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID" _
                        & " INNER JOIN  tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id " _
                        & " INNER JOIN   tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id" _
                        & " INNER JOIN                      tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id" _
                        & " WHERE     (tblDefProducts.Product_number ='" & Replace(dcr.Cells(1).Value.ToString.Split("-"c)(0), "'", "''") & "')" _
                        & "  AND tblDefCombinitions.field_code = '" & Replace(dcr.Cells(11).Value.ToString, "'", "''") & "' and (tblDefSizes.field_Code = '" & Replace(dc.Column.Caption, "'", "''") & "')"
                                Dim dalReports As New DALReports
                                iProductItemID = dalReports.ReturnDataRow(strSql, Nothing)(0)

                                ' A new detail object is created for every cell, so each entry
                                ' added to PurchaseOrderDetail is a separate instance.
                                .PODetail = New Model.PurchaseOrderDetail
                                .PODetail.product_item_id = iProductItemID
                                .PODetail.po_qty = Val(dc.Value.ToString)
                                .PODetail.Comments = ""
                                .PODetail.Product_Unit_Price = Val(dcr.Cells(10).Value.ToString)
                                .PODetail.Purchase_Unit = dcr.Cells(6).Text.ToString
                                .PODetail.Purchase_factor = Val(dcr.Cells(5).Value.ToString)
                                ' Sale tax and net unit rate are always sent as 0.
                                .PODetail.SaleTax = 0
                                .PODetail.Net_Unit_Rate = 0
                                .PODetail.Product_Retail_Price = Val(dcr.Cells(9).Text.ToString)
                                .PODetail.Supplier_Article_code = dcr.Cells(8).Value.ToString
                                .PODetail.shop_id = .shop_id
                                .PurchaseOrderDetail.Add(.PODetail)
                            End If
                        Next
                    End If
                Next

            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub grdAll_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAll.SelectionChanged
        Try
            ' With no orders listed, the result grid is cleared and the form is put into
            ' new-record mode.
            If grdAll.RecordCount = 0 Then
                grdResults.DataSource = Nothing
                ApplySecurity(EnumDataMode.New, "")
                Exit Sub
            End If
            ' Selecting a group or other non-record row leaves the current display unchanged.
            If grdAll.GetRow.RowType <> Janus.Windows.GridEX.RowType.Record Then Exit Sub
            ShowRecord()
        Catch ex As Exception
            ShowErrorMessage(ex.ToString)
        End Try
    End Sub

    Private Sub TabPOMatrix_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabPOMatrix.Selecting
        Try

            ' While btnNew is enabled the Criteria tab cannot be opened.
            If btnNew.Enabled Then
                If e.TabPage Is TabPgCriteria Then
                    e.Cancel = True
                End If
            ElseIf Not btnNew.Enabled And e.TabPage Is TabpgResult Or e.TabPage Is TabPgTransactions Then
                e.Cancel = True
            End If
            ' Moving the selection in grdAll while on Transactions does not reload the record; the
            ' handler is attached again when any other tab is chosen.
            If e.TabPage Is TabPgTransactions Then
                RemoveHandler grdAll.SelectionChanged, AddressOf grdAll_SelectionChanged
            Else
                AddHandler grdAll.SelectionChanged, AddressOf grdAll_SelectionChanged
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

End Class
