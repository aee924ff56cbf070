' Sets up the two Janus GridEX grids of the STR processing form: the grid of all STR records and
' the per-line dispatch/receipt grid. Each grid gets number and date formats, captions,
' visibility, column sums and back colours, then is handed to ApplyGridCaptions with the form and
' grid names. Decimal places in every quantity and amount format come from the shared gintQtyRound
' and gintAmountRound settings. The dispatch/receipt setup also decides which cells may be edited,
' from the account type, the selected filter option and the status in the current row of
' grdAllRecords.
Imports Janus.Windows.GridEX
Imports Utility

Partial Public Class frmSTRProcess
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface

#Region "Set Grid Captions"

    ''' <summary>
    ''' Formats the master STR grid by fixed column index, so the bound layout must have columns 0
    ''' to 27 in the same order; Condition is accepted for the interface but not read here. Quantity
    ''' columns are 3, 4 and 7, amount columns are 5, 6, 8 and 9, and dates are 10, 11 and 16.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

        Try

            ' An empty FormatString leaves text and ID columns to the grid's default display.
            grdAllRecords.RootTable.Columns(0).FormatString = ""
            grdAllRecords.RootTable.Columns(1).FormatString = ""
            grdAllRecords.RootTable.Columns(2).FormatString = ""
            ' With gintQtyRound = 2 the pattern is "###,###,##0.00", so 1234.5 shows as
            ' "1,234.50". With 0 the format is empty, so the grid's default display is used. IIf
            ' evaluates both branches, so New String runs even when the rounding is 0, and a
            ' negative rounding value would throw.
            grdAllRecords.RootTable.Columns(3).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(3).TotalFormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(4).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(4).TotalFormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0"c, gintQtyRound))
            ' Amounts differ from quantities when rounding is 0: they still get the grouped
            ' whole-number pattern "###,###,##0", so 1234.6 shows as "1,235". TotalFormatString
            ' applies the same pattern to the column's footer sum.
            grdAllRecords.RootTable.Columns(5).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(5).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(6).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(6).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(7).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(7).TotalFormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(8).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(8).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(9).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(9).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(21).FormatString = ""
            grdAllRecords.RootTable.Columns(24).FormatString = ""
            ' Issue, dispatch and receive dates use a day, abbreviated month and year pattern.
            grdAllRecords.RootTable.Columns(10).FormatString = "dd-MMM-yyy"
            grdAllRecords.RootTable.Columns(22).FormatString = ""
            grdAllRecords.RootTable.Columns(11).FormatString = "dd-MMM-yyy"
            grdAllRecords.RootTable.Columns(12).FormatString = ""
            grdAllRecords.RootTable.Columns(13).FormatString = ""
            grdAllRecords.RootTable.Columns(15).FormatString = ""
            grdAllRecords.RootTable.Columns(14).FormatString = ""
            grdAllRecords.RootTable.Columns(16).FormatString = "dd-MMM-yyy"
            grdAllRecords.RootTable.Columns(17).FormatString = ""
            grdAllRecords.RootTable.Columns(18).FormatString = ""
            grdAllRecords.RootTable.Columns(20).FormatString = ""
            grdAllRecords.RootTable.Columns(19).FormatString = ""
            grdAllRecords.RootTable.Columns(27).FormatString = ""
            grdAllRecords.RootTable.Columns(23).FormatString = ""
            grdAllRecords.RootTable.Columns(25).FormatString = ""
            grdAllRecords.RootTable.Columns(26).FormatString = ""

            ' Captions follow the layout: STR identity in 0 to 3, dispatch figures in 4 to 6,
            ' receive figures in 7 to 9, and then dates, shops, statuses and users. Column 14
            ' holds the dispatch status text that ApplyDispatchReceiptGridSetting reads from the
            ' current row.
            grdAllRecords.RootTable.Columns(0).Caption = "STR ID"
            grdAllRecords.RootTable.Columns(1).Caption = "Master STR"
            grdAllRecords.RootTable.Columns(2).Caption = "STR #"
            grdAllRecords.RootTable.Columns(3).Caption = "Ord. Qty"
            grdAllRecords.RootTable.Columns(4).Caption = "Disp. Qty"
            grdAllRecords.RootTable.Columns(5).Caption = "Disp. Value"
            grdAllRecords.RootTable.Columns(6).Caption = "Disp. CostValue"
            grdAllRecords.RootTable.Columns(7).Caption = "Rcvd. Qty"
            grdAllRecords.RootTable.Columns(8).Caption = "Rcvd. Value"
            grdAllRecords.RootTable.Columns(9).Caption = "Rcvd CostValue"
            grdAllRecords.RootTable.Columns(21).Caption = "STR Status"
            grdAllRecords.RootTable.Columns(24).Caption = "User Name"
            grdAllRecords.RootTable.Columns(10).Caption = "Issue Date"
            grdAllRecords.RootTable.Columns(22).Caption = "STR Mode"
            grdAllRecords.RootTable.Columns(11).Caption = "Dispatch Date"
            grdAllRecords.RootTable.Columns(12).Caption = "Disp. ShopID"
            grdAllRecords.RootTable.Columns(13).Caption = "Dispatch Shop"
            grdAllRecords.RootTable.Columns(15).Caption = "Dispatch By"
            grdAllRecords.RootTable.Columns(14).Caption = "Dispatch Status"
            grdAllRecords.RootTable.Columns(16).Caption = "Receive Date"
            grdAllRecords.RootTable.Columns(17).Caption = "Receive ShopID"
            grdAllRecords.RootTable.Columns(18).Caption = "Receive Shop "
            grdAllRecords.RootTable.Columns(20).Caption = "Receive By"
            grdAllRecords.RootTable.Columns(19).Caption = "Receive Status"
            grdAllRecords.RootTable.Columns(27).Caption = "Media"
            grdAllRecords.RootTable.Columns(23).Caption = "Dispatch Mode"
            grdAllRecords.RootTable.Columns(25).Caption = "Ref. #"
            grdAllRecords.RootTable.Columns(26).Caption = "Comments"

            ' The internal STR ID, the two mode columns and the two shop ID columns are hidden.
            ' They stay in the row, so code can still read their cells.
            grdAllRecords.RootTable.Columns(23).Visible = False
            grdAllRecords.RootTable.Columns(22).Visible = False
            grdAllRecords.RootTable.Columns(0).Visible = False ' STR ID
            grdAllRecords.RootTable.Columns(12).Visible = False
            grdAllRecords.RootTable.Columns(17).Visible = False

            ' Footer sums are kept only for the quantity and value columns. Their
            ' TotalFormatString above controls how each total is shown.
            grdAllRecords.RootTable.Columns(3).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(4).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(5).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(6).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(7).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(8).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(9).AggregateFunction = AggregateFunction.Sum

            ' Back colours group the columns into STR (identity, order qty, issue date, status,
            ' mode, user, ref, comments), dispatch (4 to 6, 11 to 15, 23) and receive (7 to 9, 16
            ' to 20, 27) blocks. This lets the user tell the stages apart.
            grdAllRecords.RootTable.Columns(0).CellStyle.BackColor = strSTRColumns
            grdAllRecords.RootTable.Columns(1).CellStyle.BackColor = strSTRColumns
            grdAllRecords.RootTable.Columns(2).CellStyle.BackColor = strSTRColumns
            grdAllRecords.RootTable.Columns(3).CellStyle.BackColor = strSTRColumns
            grdAllRecords.RootTable.Columns(4).CellStyle.BackColor = strColorDispatchColumns
            grdAllRecords.RootTable.Columns(5).CellStyle.BackColor = strColorDispatchColumns
            grdAllRecords.RootTable.Columns(6).CellStyle.BackColor = strColorDispatchColumns
            grdAllRecords.RootTable.Columns(7).CellStyle.BackColor = strColorReceiviedColumns
            grdAllRecords.RootTable.Columns(8).CellStyle.BackColor = strColorReceiviedColumns
            grdAllRecords.RootTable.Columns(9).CellStyle.BackColor = strColorReceiviedColumns
            grdAllRecords.RootTable.Columns(21).CellStyle.BackColor = strSTRColumns
            grdAllRecords.RootTable.Columns(24).CellStyle.BackColor = strSTRColumns
            grdAllRecords.RootTable.Columns(10).CellStyle.BackColor = strSTRColumns
            grdAllRecords.RootTable.Columns(22).CellStyle.BackColor = strSTRColumns
            grdAllRecords.RootTable.Columns(11).CellStyle.BackColor = strColorDispatchColumns
            grdAllRecords.RootTable.Columns(12).CellStyle.BackColor = strColorDispatchColumns
            grdAllRecords.RootTable.Columns(13).CellStyle.BackColor = strColorDispatchColumns
            grdAllRecords.RootTable.Columns(15).CellStyle.BackColor = strColorDispatchColumns
            grdAllRecords.RootTable.Columns(14).CellStyle.BackColor = strColorDispatchColumns
            grdAllRecords.RootTable.Columns(16).CellStyle.BackColor = strColorReceiviedColumns
            grdAllRecords.RootTable.Columns(17).CellStyle.BackColor = strColorReceiviedColumns
            grdAllRecords.RootTable.Columns(18).CellStyle.BackColor = strColorReceiviedColumns
            grdAllRecords.RootTable.Columns(20).CellStyle.BackColor = strColorReceiviedColumns
            grdAllRecords.RootTable.Columns(19).CellStyle.BackColor = strColorReceiviedColumns
            grdAllRecords.RootTable.Columns(27).CellStyle.BackColor = strColorReceiviedColumns
            grdAllRecords.RootTable.Columns(23).CellStyle.BackColor = strColorDispatchColumns
            grdAllRecords.RootTable.Columns(25).CellStyle.BackColor = strSTRColumns
            grdAllRecords.RootTable.Columns(26).CellStyle.BackColor = strSTRColumns

            grdAllRecords.GridLineColor = Color.Black
            grdAllRecords.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid

            ' Called after all local settings, so anything ApplyGridCaptions applies for this form
            ' and grid name comes last.
            ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")

        Catch ex As Exception
            ' Any failure, including a missing column index, is passed on to the caller.
            Throw ex
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Configures the line-item grid for dispatch or receipt entry. It reads the current row of
    ''' grdAllRecords, so that grid must be populated and positioned on an STR before this is
    ''' called. Editing is decided first; formats, captions, visibility, sums and colours are then
    ''' applied on every call, whichever branch ran.
    ''' </summary>
    Public Sub ApplyDispatchReceiptGridSetting()

        Try

            ' For an HO account the whole grid is read-only, and the per-column edit types below
            ' are left as they were.
            If blnIsHOAccount Then
                grdDispatchReceipt.AllowEdit = InheritableBoolean.False
            Else
                ' An STR whose dispatch status cell reads exactly "Dispatched" cannot be edited
                ' again while the dispatch filter is selected. With VB's And, both conditions are
                ' evaluated.
                If (grdAllRecords.GetRow.Cells(14).Text = "Dispatched" And optDispatchFilter.Checked) Then
                    grdDispatchReceipt.AllowEdit = InheritableBoolean.False
                Else
                    grdDispatchReceipt.AllowEdit = InheritableBoolean.True
                    ' The receive filter is tested before the dispatch filter, so if both were
                    ' checked the receive rules would win. If neither is checked, columns 6, 7 and
                    ' 9 keep their previous edit types.
                    If OptReceiveFilter.Checked Then
                        ' Receive Qty becomes editable only when the decrypted "Version" setting
                        ' is not 2 and "Block_Adjustment" is not the exact text "True". CDbl
                        ' throws if the decrypted value is not numeric, and that error goes to the
                        ' caller.
                        If (CDbl(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")) = 2) Or GetSystemConfigurationValue("Block_Adjustment") = "True" Then
                            ' STR adjustment is blocked through the system configuration value
                            grdDispatchReceipt.RootTable.Columns(9).EditType = EditType.NoEdit
                        Else
                            grdDispatchReceipt.RootTable.Columns(9).EditType = EditType.TextBox
                        End If
                        ' When receiving, the carton number and dispatch quantity are fixed, so
                        ' only Receive Qty can change.
                        grdDispatchReceipt.RootTable.Columns(6).EditType = EditType.NoEdit
                        grdDispatchReceipt.RootTable.Columns(7).EditType = EditType.NoEdit
                    Else
                        ' When dispatching, the carton number is always editable and the receive
                        ' quantity is locked. Dispatch Qty is locked only when
                        ' blnDisallowDispatchQty is set.
                        If optDispatchFilter.Checked Then
                            grdDispatchReceipt.RootTable.Columns(9).EditType = EditType.NoEdit
                            grdDispatchReceipt.RootTable.Columns(6).EditType = EditType.TextBox
                            If blnDisallowDispatchQty Then
                                grdDispatchReceipt.RootTable.Columns(7).EditType = EditType.NoEdit
                            Else
                                grdDispatchReceipt.RootTable.Columns(7).EditType = EditType.TextBox
                            End If
                        End If
                    End If

                    ' IDs, product code, existing and STR quantities, values and description are
                    ' locked in every editable case. This leaves at most columns 6, 7 and 9 open.
                    grdDispatchReceipt.RootTable.Columns(0).EditType = EditType.NoEdit
                    grdDispatchReceipt.RootTable.Columns(1).EditType = EditType.NoEdit
                    grdDispatchReceipt.RootTable.Columns(2).EditType = EditType.NoEdit
                    grdDispatchReceipt.RootTable.Columns(4).EditType = EditType.NoEdit
                    grdDispatchReceipt.RootTable.Columns(5).EditType = EditType.NoEdit
                    grdDispatchReceipt.RootTable.Columns(8).EditType = EditType.NoEdit
                    grdDispatchReceipt.RootTable.Columns(10).EditType = EditType.NoEdit
                    grdDispatchReceipt.RootTable.Columns(11).EditType = EditType.NoEdit
                    grdDispatchReceipt.RootTable.Columns(12).EditType = EditType.NoEdit
                End If
            End If

            ' The ID columns use "#", so integers show without grouping or decimals.
            grdDispatchReceipt.RootTable.Columns(0).FormatString = "#"
            grdDispatchReceipt.RootTable.Columns(1).FormatString = "#"
            ' Quantity columns (4, 5, 7, 9) use gintQtyRound and value columns (8, 10) use
            ' gintAmountRound, with the same patterns as the master grid.
            grdDispatchReceipt.RootTable.Columns(4).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0"c, gintQtyRound))
            grdDispatchReceipt.RootTable.Columns(5).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0"c, gintQtyRound))
            grdDispatchReceipt.RootTable.Columns(8).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdDispatchReceipt.RootTable.Columns(9).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0"c, gintQtyRound))
            grdDispatchReceipt.RootTable.Columns(10).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdDispatchReceipt.RootTable.Columns(11).FormatString = "#"
            grdDispatchReceipt.RootTable.Columns(7).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0"c, gintQtyRound))

            ' The line, product item and STR item IDs, the existing quantity and the description
            ' are hidden but remain readable from the row.
            grdDispatchReceipt.RootTable.Columns(0).Visible = False
            grdDispatchReceipt.RootTable.Columns(1).Visible = False
            grdDispatchReceipt.RootTable.Columns(11).Visible = False
            grdDispatchReceipt.RootTable.Columns(4).Visible = False
            grdDispatchReceipt.RootTable.Columns(12).Visible = False

            ' Captions map the line layout: 6 carton, 7 dispatch qty, 8 dispatch value, 9 receive
            ' qty and 10 receive value.
            grdDispatchReceipt.RootTable.Columns(6).Caption = "Carton Number"
            grdDispatchReceipt.RootTable.Columns(12).Caption = "Description"
            grdDispatchReceipt.RootTable.Columns(8).Caption = "Dispatch Value"
            grdDispatchReceipt.RootTable.Columns(7).Caption = "Dispatch Qty"
            grdDispatchReceipt.RootTable.Columns(4).Caption = "Existing Qty"
            grdDispatchReceipt.RootTable.Columns(0).Caption = "Line Item ID"
            grdDispatchReceipt.RootTable.Columns(2).Caption = "Product"
            grdDispatchReceipt.RootTable.Columns(1).Caption = "Product Item ID"
            grdDispatchReceipt.RootTable.Columns(3).Caption = "Product Name"
            grdDispatchReceipt.RootTable.Columns(10).Caption = "Receive Value"
            grdDispatchReceipt.RootTable.Columns(9).Caption = "Receive Qty"
            grdDispatchReceipt.RootTable.Columns(11).Caption = "STR Item ID"
            grdDispatchReceipt.RootTable.Columns(5).Caption = "STR Qty"

            ' Sums include the hidden Existing Qty column, so its total is computed even though
            ' the column is not shown.
            grdDispatchReceipt.RootTable.Columns(8).AggregateFunction = AggregateFunction.Sum
            grdDispatchReceipt.RootTable.Columns(7).AggregateFunction = AggregateFunction.Sum
            grdDispatchReceipt.RootTable.Columns(4).AggregateFunction = AggregateFunction.Sum
            grdDispatchReceipt.RootTable.Columns(10).AggregateFunction = AggregateFunction.Sum
            grdDispatchReceipt.RootTable.Columns(9).AggregateFunction = AggregateFunction.Sum
            grdDispatchReceipt.RootTable.Columns(5).AggregateFunction = AggregateFunction.Sum

            ' Footer totals reuse the rounding of their own column, with quantities on
            ' gintQtyRound and values on gintAmountRound.
            grdDispatchReceipt.RootTable.Columns(8).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdDispatchReceipt.RootTable.Columns(7).TotalFormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0"c, gintQtyRound))
            grdDispatchReceipt.RootTable.Columns(4).TotalFormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0"c, gintQtyRound))
            grdDispatchReceipt.RootTable.Columns(10).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdDispatchReceipt.RootTable.Columns(9).TotalFormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0"c, gintQtyRound))
            grdDispatchReceipt.RootTable.Columns(5).TotalFormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0"c, gintQtyRound))

            ' Colours match the master grid's blocks: carton, dispatch qty and value in the
            ' dispatch colour, receive qty and value in the receive colour, and the rest in the
            ' STR colour.
            grdDispatchReceipt.RootTable.Columns(6).CellStyle.BackColor = strColorDispatchColumns
            grdDispatchReceipt.RootTable.Columns(12).CellStyle.BackColor = strSTRColumns
            grdDispatchReceipt.RootTable.Columns(8).CellStyle.BackColor = strColorDispatchColumns
            grdDispatchReceipt.RootTable.Columns(7).CellStyle.BackColor = strColorDispatchColumns
            grdDispatchReceipt.RootTable.Columns(4).CellStyle.BackColor = strSTRColumns
            grdDispatchReceipt.RootTable.Columns(0).CellStyle.BackColor = strSTRColumns
            grdDispatchReceipt.RootTable.Columns(2).CellStyle.BackColor = strSTRColumns
            grdDispatchReceipt.RootTable.Columns(1).CellStyle.BackColor = strSTRColumns
            grdDispatchReceipt.RootTable.Columns(3).CellStyle.BackColor = strSTRColumns
            grdDispatchReceipt.RootTable.Columns(10).CellStyle.BackColor = strColorReceiviedColumns
            grdDispatchReceipt.RootTable.Columns(9).CellStyle.BackColor = strColorReceiviedColumns
            grdDispatchReceipt.RootTable.Columns(11).CellStyle.BackColor = strSTRColumns
            grdDispatchReceipt.RootTable.Columns(5).CellStyle.BackColor = strSTRColumns

            grdDispatchReceipt.GridLineColor = Color.Black
            grdDispatchReceipt.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid

            ' Applied last, after the edit rules and layout, for this grid's name on this form.
            ApplyGridCaptions(Me.Name, grdDispatchReceipt.Name, grdDispatchReceipt, "")

        Catch ex As Exception
            ' Errors, including a missing current row or column, propagate to the caller.
            Throw ex
        Finally
        End Try

    End Sub

#End Region

End Class
