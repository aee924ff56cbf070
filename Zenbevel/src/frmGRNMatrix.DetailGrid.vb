' Builds and totals the matrix detail grid of a goods-received form. GetDetailRecords does one of
' two things with the scanned product: it adds the product's quantity to the size column of the
' matching grid row, or it fetches a new row from GRNDAL.GetDetail and appends it. In the second
' case it then rebuilds the columns through ApplyDetailGridSettings. That method hides all but a
' few fixed columns, formats the size columns that follow them, and ends by calling CalcInvAmt.
' CalcInvAmt takes the sum of the grid's last column as the invoice amount and derives sales tax
' and the total from the expense boxes. The navigation buttons move the record-list grid and
' reload its detail, and changing the line item empties the detail grid.
Option Explicit On
Imports Utility
Imports System.Data.OleDb
Imports System.Collections.Specialized
Imports DAL
Imports SMSUtility.Utility
Imports SMSUtility
Imports MessageBoxManager

Partial Public Class frmGRNMatrix
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface

    'Rate Edit GRNM

    Private Sub CalcInvAmt()
        Try
            ' The last grid column holds each row's amount, so its Sum aggregate is the invoice
            ' amount. With no rows the box is blanked, and Val reads the blank as 0 in the sums
            ' below.
            If grdDtlRecords.RowCount > 0 Then
                txtInvoiceAmount.Text = Val(grdDtlRecords.GetTotal(grdDtlRecords.RootTable.Columns(grdDtlRecords.RootTable.Columns.Count - 1), Janus.Windows.GridEX.AggregateFunction.Sum))
            Else
                txtInvoiceAmount.Text = ""
            End If
            ' Sales tax is charged on the invoice plus every expense and the adjustment. For
            ' example, invoice 1000, loading 50, freight 0, other 0 and adjustment -50 give a base
            ' of 1000; at 17 percent the tax is 170, rounded to gintAmountRound places.
            Dim Total As Double = Val(txtInvoiceAmount.Text) + Val(txtLoadingExpense.Text) + Val(txtFreightExpense.Text) + Val(txtOtherExpense.Text) + Val(txtAdjustmentAmount.Text)
            txtSalesTax.Text = Math.Round(Total * (Val(txtSalesTaxPercent.Text) / 100), gintAmountRound)
            Total = Total + Val(txtSalesTax.Text)
            ' The total is rebuilt from the text boxes using the tax as already rounded and shown,
            ' then rounded again; in the example above it is 1170.
            txtTotalAmount.Text = Math.Round(Val(txtInvoiceAmount.Text) + Val(txtLoadingExpense.Text) + Val(txtFreightExpense.Text) + Val(txtOtherExpense.Text) + Val(txtAdjustmentAmount.Text) + Val(txtSalesTax.Text), gintAmountRound)
        Catch ex As Exception
            ' Any exception is reported to the user, and the text boxes keep whatever values were
            ' set before it.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the product currently held in uiCtrlProductCode to the grid, taking the supplier, PO,
    ''' line item and date from the form's controls.
    ''' </summary>
    Public Sub GetDetailRecords(Optional ByVal PONo As Integer = 0, Optional ByVal SKU As Integer = 0, Optional ByVal Condition As String = "")
        ' 6 is the value of DialogResult.Yes, so when the duplicate-entry prompt is switched off
        ' the extra quantity is added as if the user had answered Yes.
        Dim st As Integer = 6
        Try
            ' A PO combo value that is not numeric, including no selection, counts as no PO (0).
            Dim PurchaseID As Integer = IIf(IsNumeric(cboPO.Value), cboPO.Value, 0)
            Dim intNoOfSKUs As Integer = 0
            ' With no SKUs for this shop, supplier and PO there is nothing to receive, so the PO
            ' text and grid are cleared and the method returns; a warning is shown only when a PO
            ' was chosen.
            intNoOfSKUs = (New GRNDAL).GetNoOfSKUs(gObjUserInfo.ShopInfo.ShopID, cboSupplier.SelectedValue, PurchaseID)
            If intNoOfSKUs <= 0 Then

                If Not PurchaseID = 0 Then
                    ShowInformationMessage(GetMessageString("gMsgPOClosedOrNotExist"))
                End If
                cboPO.Text = ""
                Me.grdDtlRecords.DataSource = Nothing
                Exit Sub
            End If
            ' When a real PO is selected (the combo text differs from the zero-index placeholder),
            ' the grid's column structure is cleared before the rows are scanned.
            If Me.cboPO.Text <> gstrComboZeroIndexString Then
                Me.grdDtlRecords.ClearStructure()
            End If
            ' Putting the cursor on the first record lets each MoveNext in the loop advance it in
            ' step with iCounter.
            If grdDtlRecords.RecordCount > 0 Then
                grdDtlRecords.MoveFirst()
            End If
            Dim iCounter As Integer
            ' The grid cursor reads the product ID and combination name while the update indexes
            ' the DataTable by iCounter, so grid row order must match DataTable row order.
            For iCounter = 0 To grdDtlRecords.RecordCount - 1
                ' A row matches only when both the product ID and the combination name equal the
                ' scanned product's. The first match is updated and the method returns without
                ' fetching a new row.
                If ((uiCtrlProductCode.ProductID = CDbl(grdDtlRecords.GetValue(EnumDtlGrid.ProductID).ToString)) And (uiCtrlProductCode.CombinitionName = grdDtlRecords.GetValue(EnumDtlGrid.CombinationName).ToString)) Then

                    Dim dtMatrixGrid As New DataTable
                    dtMatrixGrid = grdDtlRecords.DataSource

                    ' An empty size cell takes the scanned quantity, or 1 when that quantity is
                    ' zero or negative; for example, Qty 0 puts 1 in the cell.
                    If IsDBNull(dtMatrixGrid.Rows(iCounter)(uiCtrlProductCode.SizeCode)) Then
                        dtMatrixGrid.Rows(iCounter)(uiCtrlProductCode.SizeCode) = IIf(uiCtrlProductCode.Qty > 0, uiCtrlProductCode.Qty, 1)
                    Else
                        ' When configured, the user is asked whether to add to the existing
                        ' quantity. The answer is stored in st, and any answer but Yes leaves the
                        ' size cell unchanged.
                        If CBool(GetSystemConfigurationValue("IsShowMessageonduplicateEntry")) = True Then
                            st = MessageBox.Show(GetMessageString("gMsgPrdAlreadyExistsGRN") & " " & dtMatrixGrid.Rows(iCounter)(uiCtrlProductCode.SizeCode) & "," & GetMessageString("gMsgAddMoreQty"), GetMessageString("gMsgConfirmation"), MessageBoxButtons.YesNo)
                        End If
                        If st = DialogResult.Yes Then
                            ' Example: a cell holding 3, with Qty 2, becomes 5.
                            dtMatrixGrid.Rows(iCounter)(uiCtrlProductCode.SizeCode) = dtMatrixGrid.Rows(iCounter)(uiCtrlProductCode.SizeCode) + IIf(uiCtrlProductCode.Qty > 0, uiCtrlProductCode.Qty, 1)
                        End If
                    End If

                    ' Total Quantity grows by the scanned quantity (or 1), and Total Amount is
                    ' recomputed as Total Quantity times Rate; Total Quantity 5 at Rate 120 gives
                    ' 600.
                    dtMatrixGrid.Rows(iCounter)("Total Quantity") = dtMatrixGrid.Rows(iCounter)("Total Quantity") + IIf(uiCtrlProductCode.Qty > 0, uiCtrlProductCode.Qty, 1)
                    dtMatrixGrid.Rows(iCounter)("Total Amount") = dtMatrixGrid.Rows(iCounter)("Total Quantity") * dtMatrixGrid.Rows(iCounter)("Rate")

                    ' In Update mode ApplyDetailGridSettings hides a size column whose total is
                    ' zero, so the column is shown again now that it holds a quantity.
                    grdDtlRecords.RootTable.Columns(uiCtrlProductCode.SizeCode.ToString).Visible = True
                    grdDtlRecords.DataSource = dtMatrixGrid

                    grdDtlRecords.Refresh()
                    ' Rebinding and refreshing without RetrieveStructure keeps the current column
                    ' settings, and CalcInvAmt then picks up the new sum of the last column.
                    CalcInvAmt()

                    Exit Sub

                End If

                ' Keeps the grid cursor on the row that iCounter will index next.
                grdDtlRecords.MoveNext()

            Next


            'Add To Grid
            Dim dtDetail As DataTable = New GRNDAL().GetDetail(cboLineItem.SelectedValue, uiCtrlProductCode.ProductItemID, dtpDate.Value, intNoOfSKUs, gObjUserInfo.ShopInfo.ShopID, PurchaseID, "", uiCtrlProductCode.Qty)

            ' No grid row matched, so a row for the product was fetched above. With a PO, the
            ' line-item combo is switched to the product's type, found by filtering the cached
            ' ProductType table on the product ID of the first returned row.
            If PurchaseID <> 0 Then
                Dim dvMasterProduct As DataView = GetFilterDataFromDataTable(gObjMyAppHashTable.Item(Utility.EnumHashTableKeyConstants.ProductType.ToString), "[Product ID] = " & dtDetail.Rows(0)("product_id"), "")
                If dvMasterProduct.Count <> 0 Then
                    ' When this raises cboLineItem_SelectedIndexChanged, the grid's data source is
                    ' cleared, and the RowCount check below then binds dtDetail as a new table.
                    cboLineItem.SelectedValue = dvMasterProduct(0)(0)
                End If
            End If

            Dim dtDetail1 As New DataTable
            ' An empty grid takes the fetched table as it is. Otherwise only the table's first row
            ' is imported into the bound table, and an empty result leaves the grid as it was
            ' without reapplying the settings.
            If (grdDtlRecords.RowCount = 0) Then
                grdDtlRecords.ClearStructure()
                grdDtlRecords.DataSource = dtDetail
            Else
                If dtDetail.Rows.Count = 0 Then
                    Exit Sub
                End If
                dtDetail1 = grdDtlRecords.DataSource
                dtDetail1.ImportRow(dtDetail.Rows(0))
                grdDtlRecords.DataSource = dtDetail1

            End If


            ' The columns are regenerated from the data after each add, so ApplyDetailGridSettings
            ' must follow to hide, format and size them again.
            grdDtlRecords.RetrieveStructure()
            ApplyDetailGridSettings()

            ' The cursor ends on the last row, which is the newly imported row when rows were
            ' appended.
            If grdDtlRecords.RecordCount > 1 Then
                grdDtlRecords.MoveLast()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Starts from a blank state, with every column hidden, unformatted and not selectable, then
    ''' turns on only what is needed. Later steps override earlier ones, so their order matters.
    ''' </summary>
    Public Sub ApplyDetailGridSettings(Optional ByVal Condition As String = "")
        Try
            Dim iCtr As Integer
            For iCtr = 0 To grdDtlRecords.RootTable.Columns.Count - 1
                grdDtlRecords.RootTable.Columns(iCtr).Selectable = False
            Next iCtr
            For iCtr = 0 To grdDtlRecords.RootTable.Columns.Count - 1
                grdDtlRecords.RootTable.Columns(iCtr).FormatString = ""
                grdDtlRecords.RootTable.Columns(iCtr).Visible = False
            Next

            ' Of the fixed columns, only product code, combination name, price and total are
            ' always shown; the description follows chkProductDetail.
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.ProductCode).Visible = True
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.ProductDescription).Visible = chkProductDetail.Checked
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.CombinationName).Visible = True


            grdDtlRecords.RootTable.Columns(EnumDtlGrid.Price).Visible = True

            ' Amount formats get gintAmountRound decimal places: 2 gives ###,###,##0.00 and 0
            ' gives ###,###,##0. Quantity formats use gintQtyRound the same way.
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.Price).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.Price).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.Total).Visible = True


            grdDtlRecords.RootTable.Columns(EnumDtlGrid.Total).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.TotalQuantity).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.TotalQuantity).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.TotalCasePacks).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.TotalCasePacks).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))


            ' The received, pending and cost columns appear only when a PO is selected and
            ' chkPOHistory is checked; Cost is formatted with the quantity rounding.
            If Me.cboPO.Text <> gstrComboZeroIndexString Then

                grdDtlRecords.RootTable.Columns(EnumDtlGrid.ReceivedQuantity).Visible = Me.chkPOHistory.Checked
                grdDtlRecords.RootTable.Columns(EnumDtlGrid.ReceivedQuantity).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdDtlRecords.RootTable.Columns(EnumDtlGrid.ReceivedQuantity).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))

                grdDtlRecords.RootTable.Columns(EnumDtlGrid.PendingQuantity).Visible = Me.chkPOHistory.Checked
                grdDtlRecords.RootTable.Columns(EnumDtlGrid.PendingQuantity).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdDtlRecords.RootTable.Columns(EnumDtlGrid.PendingQuantity).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))

                grdDtlRecords.RootTable.Columns(EnumDtlGrid.Cost).Visible = Me.chkPOHistory.Checked
                grdDtlRecords.RootTable.Columns(EnumDtlGrid.Cost).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdDtlRecords.RootTable.Columns(EnumDtlGrid.Cost).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            Else

                grdDtlRecords.RootTable.Columns(EnumDtlGrid.ReceivedQuantity).Visible = False
                grdDtlRecords.RootTable.Columns(EnumDtlGrid.PendingQuantity).Visible = False
                grdDtlRecords.RootTable.Columns(EnumDtlGrid.Cost).Visible = False
            End If

            ' Columns past the fixed EnumDtlGrid members hold the sizes, followed by Total
            ' Quantity and Total Amount. With 38 members, that means every column from index 38 on
            ' is shown.
            For Each col As Janus.Windows.GridEX.GridEXColumn In grdDtlRecords.RootTable.Columns
                If col.Index > [Enum].GetValues(GetType(EnumDtlGrid)).Length - 1 Then
                    col.Visible = True
                    ' All but the last two extra columns are size columns and get the
                    ' required-field color and an edit slot; the last two only get right alignment
                    ' and the quantity format here.
                    If col.Index < grdDtlRecords.RootTable.Columns.Count - 2 Then
                        col.Selectable = True
                        col.CellStyle.BackColor = gobjRequiredFieldtBKColor
                        col.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                        col.FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                        col.TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                        If (Mode = EnumDataMode.Update) Then
                            ' In Update mode, a size column with a zero total stays hidden.
                            If grdDtlRecords.GetTotal(grdDtlRecords.RootTable.Columns(col.Index), Janus.Windows.GridEX.AggregateFunction.Sum) = 0 Then
                                grdDtlRecords.RootTable.Columns(col.Index).Visible = False
                            Else
                                ' With GRN posting on, a cost user who lacks the QtyToCostMatrix
                                ' control entry cannot type in a size column; any other user, and
                                ' every user when posting is off, gets a text box.
                                If GetSystemConfigurationValue("AllowGRNPosting") = "True" Then
                                    If gObjUserInfo.IsCostUser And mobjControlList.Item("QtyToCostMatrix") Is Nothing Then ' Check control list for qty to cost
                                        grdDtlRecords.RootTable.Columns(col.Index).EditType = Janus.Windows.GridEX.EditType.NoEdit
                                    ElseIf gObjUserInfo.IsCostUser And Not mobjControlList.Item("QtyToCostMatrix") Is Nothing Then
                                        grdDtlRecords.RootTable.Columns(col.Index).EditType = Janus.Windows.GridEX.EditType.TextBox
                                    Else
                                        grdDtlRecords.RootTable.Columns(col.Index).EditType = Janus.Windows.GridEX.EditType.TextBox
                                    End If
                                Else
                                    grdDtlRecords.RootTable.Columns(col.Index).EditType = Janus.Windows.GridEX.EditType.TextBox
                                End If

                            End If
                        End If
                    Else
                        col.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                        col.FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                        col.TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    End If
                End If
            Next
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.ProductCode).Width = 130
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.ProductDescription).Width = 220
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.CombinationName).Width = 75
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.Price).Width = 75
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.Total).Width = 75

            'CODE TO ALLOW COST EDITABLE FOR ALL USER
            If EditableRateGRNM = True Then
                ' EditableRateGRNM makes the row total selectable, and blnEditablePrice does the
                ' same for the price; otherwise both stay non-selectable from the first loop.
                grdDtlRecords.RootTable.Columns(EnumDtlGrid.Total).Selectable = True
                grdDtlRecords.RootTable.Columns(EnumDtlGrid.Total).CellStyle.BackColor = gobjRequiredFieldtBKColor
            End If
            If blnEditablePrice Then
                grdDtlRecords.RootTable.Columns(EnumDtlGrid.Price).Selectable = True
                grdDtlRecords.RootTable.Columns(EnumDtlGrid.Price).CellStyle.BackColor = gobjRequiredFieldtBKColor
            End If

            ' Total Quantity and Quantity Case Pack only get the required-field color; they stay
            ' non-selectable from the first loop.
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.TotalQuantity).CellStyle.BackColor = gobjRequiredFieldtBKColor
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.QuantityCasePack).CellStyle.BackColor = gobjRequiredFieldtBKColor
            ' The delete column is a button column and must be selectable for its button to be
            ' clicked.
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.delete).Selectable = True
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.delete).ButtonStyle = Janus.Windows.GridEX.ButtonStyle.Button


            For iCtr = 36 To grdDtlRecords.RootTable.Columns.Count - 1 ' 36 is set to initial index from where to start Sizes columns
                ' Every column from index 36 through the last gets a Sum aggregate, which
                ' CalcInvAmt relies on for the last column. Each also gets a length limit of 8
                ' plus the quantity decimals, so gintQtyRound 2 allows 10 characters.
                grdDtlRecords.RootTable.Columns(iCtr).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdDtlRecords.RootTable.Columns(iCtr).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdDtlRecords.RootTable.Columns(iCtr).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdDtlRecords.RootTable.Columns(iCtr).MaxLength = 8 + gintQtyRound
            Next iCtr

            ' Total allows 8 characters plus the amount decimals. The totals are then recalculated
            ' so the text boxes match the rebuilt grid.
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.Total).MaxLength = 8 + gintAmountRound
            CalcInvAmt()


            'For SKU Total Grid
            grdDtlRecords.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor


            ' Only a cost user without the QtyToCostMatrix control, with GRN posting on, may
            ' delete line items; the Price, Total and last columns are hidden only for non-cost
            ' users when posting is on.
            If GetSystemConfigurationValue("AllowGRNPosting") = "True" Then
                If gObjUserInfo.IsCostUser And mobjControlList.Item("QtyToCostMatrix") Is Nothing Then
                    grdDtlRecords.RootTable.Columns(EnumDtlGrid.Price).Visible = True
                    grdDtlRecords.RootTable.Columns(EnumDtlGrid.Total).Visible = True
                    grdDtlRecords.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True 'For Line Item Delete Button
                    grdDtlRecords.RootTable.Columns(grdDtlRecords.RootTable.Columns.Count - 1).Visible = True
                ElseIf gObjUserInfo.IsCostUser And Not mobjControlList.Item("QtyToCostMatrix") Is Nothing Then
                    grdDtlRecords.RootTable.Columns(EnumDtlGrid.Price).Visible = True
                    grdDtlRecords.RootTable.Columns(EnumDtlGrid.Total).Visible = True
                    grdDtlRecords.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False 'For Line Item Delete Button
                    grdDtlRecords.RootTable.Columns(grdDtlRecords.RootTable.Columns.Count - 1).Visible = True
                Else
                    grdDtlRecords.RootTable.Columns(EnumDtlGrid.Price).Visible = False
                    grdDtlRecords.RootTable.Columns(EnumDtlGrid.Total).Visible = False
                    grdDtlRecords.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False 'For Line Item Delete Button
                    grdDtlRecords.RootTable.Columns(grdDtlRecords.RootTable.Columns.Count - 1).Visible = False


                End If
            Else
                ' With posting off, every user sees prices, totals and the last column, but
                ' deleting line items through the grid stays off.
                grdDtlRecords.RootTable.Columns(EnumDtlGrid.Price).Visible = True
                grdDtlRecords.RootTable.Columns(EnumDtlGrid.Total).Visible = True
                grdDtlRecords.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False 'For Line Item Delete Button
                grdDtlRecords.RootTable.Columns(grdDtlRecords.RootTable.Columns.Count - 1).Visible = True

            End If

            ' The last column holds amounts, so it is given the amount rounding here. This
            ' replaces the quantity format the loop above gave it and must stay after that loop.
            grdDtlRecords.RootTable.Columns(grdDtlRecords.RootTable.Columns.Count - 1).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdDtlRecords.RootTable.Columns(grdDtlRecords.RootTable.Columns.Count - 1).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

            ' The delete button is moved to the far right and shown whatever AllowDelete is set
            ' to.
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.delete).Position = grdDtlRecords.RootTable.Columns.Count - 1
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.delete).Visible = True
            grdDtlRecords.RootTable.Columns(EnumDtlGrid.delete).ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.FocusedRowAndSelectedCell
            ' Captions are applied last, once every column has been regenerated and configured.
            ApplyGridCaptions(Me.Name, "grddtlRecords", grdDtlRecords, "")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' One handler serves all four navigation buttons, told apart by Name. Each button exits at
    ''' once when the record list is empty. Previous and Next stop at the first and last rows, and
    ''' ShowDetail reloads the detail even when the row did not move.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
                btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Try
            Dim btnObject As Button = CType(sender, Button)
            If btnObject.Name = btnFirst.Name Then
                If grdAllRecords.RecordCount = 0 Then Exit Sub
                grdAllRecords.Row = 0
            ElseIf btnObject.Name = btnPrevious.Name Then
                If grdAllRecords.RecordCount = 0 Then Exit Sub
                If grdAllRecords.Row > 0 Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            ElseIf btnObject.Name = btnNext.Name Then
                If grdAllRecords.RecordCount = 0 Then Exit Sub
                If grdAllRecords.Row < grdAllRecords.RowCount - 1 Then
                    grdAllRecords.Row = grdAllRecords.Row + 1
                End If
            ElseIf btnObject.Name = btnLast.Name Then
                If grdAllRecords.RecordCount = 0 Then Exit Sub
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If

            ShowDetail("")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub cboLineItem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLineItem.SelectedIndexChanged
        Try
            ' Changing the line item discards the detail rows, so the next GetDetailRecords call
            ' finds RowCount 0 and binds a new table from GRNDAL.GetDetail.
            grdDtlRecords.DataSource = Nothing
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The fixed columns of the detail grid, in the order GRNDAL.GetResultRow and
    ''' GRNDAL.RetrieveRecord return them; the size columns and the Total Quantity and Total Amount
    ''' columns follow them, so the member count is the index of the first size column.
    ''' </summary>
    Private Enum EnumDtlGrid
        ''' <summary>
        ''' The members are used as column indices by position, so reordering them changes which
        ''' grid column each one names.
        ''' </summary>
        TransactionDate
        ProductItemID
        ProductID
        ProductCode
        ProductDescription
        SizeName
        CombinationName
        Unit
        Price
        QuantityCasePack
        RPUnit
        Total
        DiscPercent
        DiscAmount
        STPercent
        STAmount
        NRate
        OtherCost
        NetCostPU
        Cost
        ReceivedQuantity
        PendingQuantity
        TotalCasePacks
        TotalAmount
        Sampling
        Scheme
        FOC
        TotalQuantity
        CostPrice
        UnitQty
        ProductBatchNo
        ExpiryDate
        Comments
        delete
        FOCQty
        ProductCostType
        TaxAtRetailPrice
        ''' <summary>
        ''' Count is a member too, so [Enum].GetValues returns 38 values and ApplyDetailGridSettings
        ''' treats the columns from index 38 on as size and total columns; adding a member moves
        ''' that boundary.
        ''' </summary>
        Count
    End Enum

End Class
