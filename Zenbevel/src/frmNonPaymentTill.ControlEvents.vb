' Event handlers for a till form that browses saved sales and edits sale or return lines in
' grdSaleReturn. Navigation buttons, the search grid GridEX1 and its selection handler all share
' mIntMoveOnRow as the index into mobjDTSales, and switching to the entry tab loads the record at
' that index. Line edits, unit toggles, discount changes and deletions go through
' UpdateItemCalculations and GetNetTotalValue to refresh amounts. Return mode is held both in
' mblnIsReturnON and in btnReturn's red back colour, which UpdateItemCalculations reads. Every
' amount and quantity shown is rounded and formatted using gintAmountRound and gintQtyRound.
Imports DAL.NonPaymentTillDAL
Imports System.Data.SqlClient
Imports Utility.Utility
Imports Model.NonPaymentTill
Imports DAL.DALHelper
Imports System.ComponentModel
Imports System.Drawing.Text


Partial Public Class frmNonPaymentTill
    Inherits System.Windows.Forms.Form
    Implements IGeneral


    ''' <summary>
    ''' One handler for all four navigation buttons: it moves mIntMoveOnRow within mobjDTSales, then
    ''' moves the search grid to that row or loads the matching record into the entry tab.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, _
        btnNext.Click, btnLast.Click

        Me.Cursor = Cursors.WaitCursor

        Try
            ' With no table or no rows there is nothing to move to, so the controls are cleared;
            ' Exit Sub inside Try still runs Finally, so the cursor is restored.
            If IsNothing(mobjDTSales) Then
                ReSetControls("")
                Exit Sub
            End If

            If mobjDTSales.Rows.Count = 0 Then
                ReSetControls("")
                Exit Sub
            End If

            Dim btnCurrentButton As Button
            Dim dtrCurrent As DataRow

            btnCurrentButton = DirectCast(sender, Button)
            ' GridEX1_DoubleClick calls this with sender Nothing, so no branch runs and the index
            ' its caller already set is kept.
            If IsNothing(btnCurrentButton) = False Then
                If btnCurrentButton.Name = btnFirst.Name Then  ' this is first button click
                    Me.mIntMoveOnRow = 0
                ElseIf btnCurrentButton.Name = btnPrevious.Name Then ' this is previous button click
                    ' Previous at row 0 leaves without redisplaying anything.
                    If mIntMoveOnRow > 0 Then
                        Me.mIntMoveOnRow -= 1
                    Else
                        Exit Sub
                    End If
                ElseIf btnCurrentButton.Name = btnNext.Name Then ' this is next button click
                    ' Next stops at the last row: with 5 rows, index 3 becomes 4, while index 4
                    ' exits unchanged.
                    If Me.mIntMoveOnRow >= 0 AndAlso mIntMoveOnRow < (Me.mobjDTSales.Rows.Count - 1) Then
                        mIntMoveOnRow += 1
                    Else
                        Exit Sub
                    End If
                ElseIf btnCurrentButton.Name = btnLast.Name Then ' this is last button click
                    ' Last goes to Count - 1, so 5 rows gives index 4.
                    Me.mIntMoveOnRow = (Me.mobjDTSales.Rows.Count - 1)
                End If
            End If

            ' On the search tab only the grid row moves; on the entry tab the selected grid row's
            ' first cell gives the key of the record to show.
            If TabSaleAndReturn.SelectedTab.Name = Me.TabPgSearch.Name Then
                Me.GridEX1.Row = mIntMoveOnRow
            Else
                Me.GridEX1.Row = mIntMoveOnRow

                Dim dt As DataTable = DirectCast(GridEX1.DataSource, DataTable)
                ' Rows.Find needs a primary key, so when the grid's table has no constraints a
                ' UniqueConstraint flagged as primary key is put on column 0 of mobjDTSales.
                If dt.Constraints.Count = 0 Then
                    mobjDTSales.Constraints.Add(New UniqueConstraint("UK", mobjDTSales.Columns(0), True))
                End If
                dtrCurrent = dt.Rows.Find(GridEX1.GetRow.Cells(0).Text)

                ' After the record is loaded, security is applied in View mode so edit buttons
                ' follow the viewed record.
                ShowSalesMasterInfo(dtrCurrent, "")
                ApplySecurity(Utility.EnumDataMode.View, "")  ' Implemented Security Blocks
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Formats the sale grid: the group footer feeds the net total box, while each record row gets
    ''' a formatted amount, a serial number and a delete-link caption.
    ''' </summary>
    Private Sub grdSaleReturn_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdSaleReturn.FormattingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.GroupFooter Then
                'GetNetTotalValue From Here to Avoid twice Calling
                Me.txtNetTotal.Text = Format(Math.Round(Val(e.Row.Cells(14).Text.Replace(",", "")), gintAmountRound), IIf(gintAmountRound = 0, _
                "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            ElseIf e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                ' Commas are removed before Val, since Val stops at a comma: Val("1,234.5") gives
                ' 1, but "1234.5" with gintAmountRound 2 formats to "1,234.50".
                e.Row.Cells(14).Text = Format(Val(e.Row.Cells(14).Text.Replace(",", "")), IIf(gintAmountRound = 0, _
                "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                ' Column 0 shows the 1-based position, so the first record shows 1.
                e.Row.Cells(0).Text = e.Row.RowIndex + 1

                ' The caption comes from the first row of dvForDeleteButon, in the column named by
                ' gstrSystemLanguage; any failure here is ignored so the rest of the row still
                ' formats.
                Try
                    If dvForDeleteButon.Count > 0 Then
                        e.Row.Cells(15).Text = dvForDeleteButon.Item(0).Item(gstrSystemLanguage).ToString
                    Else
                        e.Row.Cells(15).Text = "Delete"
                    End If
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' The name box follows the employee control: a positive EmployeeID shows its name, anything
    ''' else clears it.
    ''' </summary>
    Private Sub txtEmployeeCode_GetEmployee(ByVal sender As Zenbevel.uiCtrlEmployeeCode) Handles txtEmployeeCode.GetEmployee
        Try

            If Me.txtEmployeeCode.EmployeeID > 0 Then
                Me.txtEmployeeName.Text = Me.txtEmployeeCode.EmployeeName
            Else
                Me.txtEmployeeName.Text = ""
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A non-numeric quantity cancels leaving the box, shows a message and falls back to 1; every
    ''' value is then rounded to gintQtyRound places, for example "3" with 2 places becomes "3.00".
    ''' </summary>
    Private Sub txtProductQty_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtProductQty.Validating
        Try
            If Not IsNumeric(txtProductQty.Text) Then
                e.Cancel = True
                ShowErrorMessage(GetMessageString("gMsgQtyNumericValidation"))
                txtProductQty.Text = 1
            End If
            'RoundOff Quantity & Show it
            txtProductQty.Text = Format(Math.Round(Val(txtProductQty.Text.Replace(",", "")), gintQtyRound), IIf(gintQtyRound = 0, _
            "", "########0." & New String("0", gintQtyRound)))

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Passes the hold choice on to the product code control through its AllowHold property.
    ''' </summary>
    Private Sub chkHold_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHold.CheckedChanged
        Try
            txtProductCode.AllowHold = Me.chkHold.Checked
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Draws the company name from system configuration on every paint; the font is disposed by
    ''' Using each time.
    ''' </summary>
    Private Sub picTitle_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picTitle.Paint
        Try
            Using titleFont As New Font("Arial", 25, FontStyle.Bold)
                e.Graphics.DrawString(GetSystemConfigurationValue("Invoice_Company_Name"), titleFont, System.Drawing.Brushes.Blue, 10, 10)
            End Using
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the search results, then sets the navigation buttons for View mode.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            Call GetAllRecords("Search")

            Call SetNavigationButtons((Utility.EnumDataMode.View), "")

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the double-clicked search row on the entry tab by storing its index and then reusing
    ''' the navigation handler.
    ''' </summary>
    Private Sub GridEX1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.DoubleClick
        Try
            If Me.GridEX1.RowCount = 0 Then Exit Sub

            Dim intCurrentRow As Int32 = 0
            If GridEX1.RowCount > 0 Then intCurrentRow = GridEX1.Row

            ' [Don't change lines order of if block in following block]
            If Me.TabSaleAndReturn.Contains(Me.TabPgSearch) = True Then
                ' The search page is removed before the entry page is added so only one of the two
                ' pages is present, and SelectTab works only once the page is in the collection.
                Me.TabSaleAndReturn.TabPages.Remove(Me.TabPgSearch)
            End If
            Me.TabSaleAndReturn.TabPages.Add(Me.TabPgSaleAndReturn)
            Me.TabSaleAndReturn.SelectTab(Me.TabPgSaleAndReturn.Name)

            Me.mIntMoveOnRow = intCurrentRow
            ' Sender Nothing makes the handler skip the button checks, so the stored mIntMoveOnRow
            ' is the row that gets shown.
            btnFirst_Click(Nothing, Nothing)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns to the search tab, hides the entry-only links and buttons, and either reselects the
    ''' last viewed row or runs a fresh search.
    ''' </summary>
    Private Sub btnSearchInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchInvoice.Click
        Try
            ' [Don't change lines order of if block in following block]
            If Me.TabSaleAndReturn.Contains(Me.TabPgSaleAndReturn) = True Then
                Me.TabSaleAndReturn.TabPages.Remove(Me.TabPgSaleAndReturn)
            End If
            Me.TabSaleAndReturn.TabPages.Add(Me.TabPgSearch)
            Me.TabSaleAndReturn.SelectTab(Me.TabPgSearch.Name)
            Me.lnkLoader.Visible = False
            Me.lnkSaveGridStructure.Visible = False
            Me.btnTouchScreen.Visible = False
            Me.txtSearchInvoiceNo.Focus()

            ' Existing results are kept and the grid returns to the row last navigated to, so a
            ' new query runs only when the grid is empty.
            If Me.GridEX1.RowCount > 0 Then
                Me.GridEX1.Row = mIntMoveOnRow
            Else
                Call GetAllRecords("Search")
                Call SetNavigationButtons((Utility.EnumDataMode.View), "")
            End If

            ' Search mode is read-only, so security is applied with EnumDataMode.ReadOnly.
            ApplySecurity(EnumDataMode.ReadOnly, "")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes totals into the footer row: column 13 sums amounts and column 28 sums quantities,
    ''' each rounded to its own setting.
    ''' </summary>
    Private Sub GridEX1_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX1.FormattingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.GroupFooter Then
                'GridEX1.GetTotals() not working here, it leads to collapse of the group
                Dim dblNetValue As Double = 0.0
                ' For example sums of 10.125 and 5 with gintAmountRound 2 give 15.12, since
                ' Math.Round rounds halves to even, shown as "15.12".
                dblNetValue = Math.Round(Val(GridEX1.GetTotal(GridEX1.RootTable.Columns(13), Janus.Windows.GridEX.AggregateFunction.Sum)), gintAmountRound)
                Me.GridEX1.GetTotalRow.Cells(13).Text = Format(Math.Round(dblNetValue, gintAmountRound), IIf(gintAmountRound = 0, _
                "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))


                Dim dblQty As Double = 0.0
                dblQty = Math.Round(Val(GridEX1.GetTotal(GridEX1.RootTable.Columns(28), Janus.Windows.GridEX.AggregateFunction.Sum)), gintQtyRound)
                Me.GridEX1.GetTotalRow.Cells(28).Text = Format(Math.Round(dblQty, gintQtyRound), IIf(gintQtyRound = 0, _
                "###,###,##0", "###,###,##0." & New String("0", gintQtyRound)))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Keeps mIntMoveOnRow on the selected grid row, so navigation and reopening continue from the
    ''' row the user clicked; an empty grid resets it to 0.
    ''' </summary>
    Private Sub GridEX1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.SelectionChanged
        If Me.GridEX1.RowCount > 0 Then
            Me.mIntMoveOnRow = Me.GridEX1.Row()
        Else
            Me.mIntMoveOnRow = 0

        End If
    End Sub


    ''' <summary>
    ''' Column 15 is the delete link; any other link toggles the unit in cell 7 between Single and
    ''' Pack and rescales the unit price in cell 9 by the pack size in cell 8.
    ''' </summary>
    Private Sub grdSaleReturn_LinkClicked(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdSaleReturn.LinkClicked
        Try
            If grdSaleReturn.RowCount > 0 AndAlso grdSaleReturn.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                If e.Column.Index = 15 Then
                    grdSaleReturn.Delete()
                    CType(grdSaleReturn, Control).Update()
                    Me.grdSaleReturn.Refetch()
                Else
                    ' Price 10 with 12 in cell 8 becomes 120 as Pack and returns to 10 as Single;
                    ' a cell 8 value of 0 leaves the price unchanged, which also avoids dividing
                    ' by zero.
                    If grdSaleReturn.GetRow.Cells(7).Value.ToString = "Single" Then
                        grdSaleReturn.GetRow.Cells(7).Value = "Pack"

                        If Val(grdSaleReturn.GetRow.Cells(8).Value) <> 0 Then   'For PackPerCarton
                            grdSaleReturn.GetRow.Cells(9).Value = grdSaleReturn.GetRow.Cells(9).Value * grdSaleReturn.GetRow.Cells(8).Value
                        End If
                    Else
                        grdSaleReturn.GetRow.Cells(7).Value = "Single"
                        If Val(grdSaleReturn.GetRow.Cells(8).Value) <> 0 Then   'For PackPerCarton
                            grdSaleReturn.GetRow.Cells(9).Value = grdSaleReturn.GetRow.Cells(9).Value / grdSaleReturn.GetRow.Cells(8).Value
                        End If
                    End If
                    ' The grid edit is committed first so the recalculation reads the new unit and
                    ' price; the column index passed is never 12 here, so the discount is looked
                    ' up again.
                    Me.grdSaleReturn.UpdateData()

                    Call UpdateItemCalculations(grdSaleReturn.GetRow, e.Column.Index)
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A non-numeric invoice number is blanked without cancelling, so focus still moves on.
    ''' </summary>
    Private Sub txtSearchInvoiceNo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSearchInvoiceNo.Validating
        Try
            If IsNumeric(txtSearchInvoiceNo.Text.Trim) = False Then
                txtSearchInvoiceNo.Text = ""
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' After a deletion an empty grid shows a zero net total, the total is recomputed, and a cursor
    ''' left on the group footer is moved to the last record.
    ''' </summary>
    Private Sub grdSaleReturn_RecordsDeleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSaleReturn.RecordsDeleted
        Try
            If Me.grdSaleReturn.RowCount = 0 Then txtNetTotal.Text = Format(Math.Round(0, gintAmountRound), IIf(gintAmountRound = 0, _
            "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            GetNetTotalValue()
            If Me.grdSaleReturn.RowCount > 0 Then
                If grdSaleReturn.GetRow.RowType = Janus.Windows.GridEX.RowType.GroupFooter Then
                    Me.grdSaleReturn.MoveLast()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Toggles return mode; red means on and turns the quantity negative, light blue means off and
    ''' turns it positive.
    ''' </summary>
    Private Sub btnReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReturn.Click
        Try



            If Not mblnIsReturnON Then
                Me.btnReturn.BackColor = Color.Red
                mblnIsReturnON = True
                ' Abs before negating means repeated presses never double-negate: 3 or -3 both
                ' become -3.00 when gintQtyRound is 2.
                Me.txtProductQty.Text = Format(Math.Round((Math.Abs(Val(txtProductQty.Text.Replace(",", "")))) * -1, gintQtyRound), IIf(gintQtyRound = 0, _
                "", "###,###,##0." & New String("0", gintQtyRound)))

            Else
                Me.btnReturn.BackColor = Color.LightBlue

                mblnIsReturnON = False


                Me.txtProductQty.Text = Format(Math.Round((Math.Abs(Val(txtProductQty.Text.Replace(",", "")))), gintQtyRound), IIf(gintQtyRound = 0, _
                "", "###,###,##0." & New String("0", gintQtyRound)))
            End If

            txtProductCode.txtProductCode.Focus()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so nothing calls it from this form's events here.
    ''' </summary>
    Private Sub txtProductQty_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Enter jumps to Save when it is enabled, otherwise to Update when that is enabled.
    ''' </summary>
    Private Sub txtNetTotal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNetTotal.KeyDown
        Try
            If e.KeyCode = System.Windows.Forms.Keys.Enter Then
                If btnSave.Enabled = True Then
                    btnSave.Focus()
                ElseIf btnUpdate.Enabled = True Then
                    btnUpdate.Focus()
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A negative total is shown in red; Val reads "-1,234.00" as -1, which is still negative, so
    ''' the colour is right even with separators.
    ''' </summary>
    Private Sub txtNetTotal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNetTotal.TextChanged
        Try
            If Val(txtNetTotal.Text) >= 0 Then
                txtNetTotal.ForeColor = Color.Black
            Else
                txtNetTotal.ForeColor = Color.Red
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The CP discount flag is passed into each discount lookup, so every row is recalculated; the
    ''' grid's current row is moved to each row because UpdateItemCalculations reads pack data from
    ''' grdSaleReturn.GetRow.
    ''' </summary>
    Private Sub chkCPDiscount_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCPDiscount.CheckedChanged
        Dim currRow As Janus.Windows.GridEX.GridEXRow
        Try
            For Each currRow In grdSaleReturn.GetRows
                Me.grdSaleReturn.Row = currRow.RowIndex
                Call UpdateItemCalculations(currRow, 0)
            Next
            Call GetNetTotalValue()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Recalculates one line: it reads product id (cell 3), unit price (9), quantity (11) and
    ''' discount (12), reformats the quantity, looks up the discount, stores new_scheme_id in cell
    ''' 2, then refreshes the net total.
    ''' </summary>
    Private Sub UpdateItemCalculations(ByVal CurrentRow As Janus.Windows.GridEX.GridEXRow, ByVal ColumnIndexBeingUpdted As Int32, Optional ByVal UnitDiscountByPack As Boolean = False)
        Dim new_scheme_id As Int32
        Try
            Dim intProductID As Int32 = CurrentRow.Cells(3).Value
            Dim dblProductUnitPrice As Double = CurrentRow.Cells(9).Value
            Dim dblProductQty As Double = Val(CurrentRow.Cells(11).Text.Replace(",", ""))
            Dim dblProductDiscount As Double = CurrentRow.Cells(12).Value

            CurrentRow.BeginEdit()

            ' 1. Update UnitPrice
            CurrentRow.Cells(9).Value = dblProductUnitPrice


            ' 2. Update Product Quantity
            If btnReturn.BackColor = Color.Red Then
                ' In return mode the quantity is rounded before formatting; otherwise the format
                ' string alone sets the decimals shown.
                CurrentRow.Cells(11).Value = Format(Math.Round(dblProductQty, gintQtyRound), IIf(gintQtyRound = 0, _
                "########0", "########0." & New String("0", gintQtyRound)))
            Else
                CurrentRow.Cells(11).Value = Format(dblProductQty, IIf(gintQtyRound = 0, "########0", "########0." & New String("0", gintQtyRound)))
            End If

            ' 3. Calculate Item Discount
            Dim dblProductQty1 As Double = dblProductQty
            ' Unless UnitDiscountByPack is set, a Pack line is converted to single units for the
            ' lookup, so 2 packs of 12 query the discount for 24.
            If UnitDiscountByPack = False AndAlso grdSaleReturn.GetRow.Cells(7).Value.ToString <> "Single" AndAlso Val(grdSaleReturn.GetRow.Cells(8).Value) <> 0 Then
                dblProductQty1 = dblProductQty1 * Val(grdSaleReturn.GetRow.Cells(8).Value)
            End If

            '   3.1 Get the Discount value 

            CurrentRow.Cells(12).Value = Format(Math.Round(GetSKUDiscountValue(gObjUserInfo.ShopInfo.ShopID, _
                                                                                    intProductID, _
                                                                                    dtSaleDate.Value, _
                                                                                    dblProductUnitPrice, _
                                                                                    dblProductQty1, new_scheme_id, chkCPDiscount.Checked), gintAmountRound), IIf(gintAmountRound = 0, _
                                                                                    "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))

            ' Incase user is updating discount value by himself
            If ColumnIndexBeingUpdted = 12 Then
                ' When the user typed the discount, the value read at entry replaces the looked-up
                ' one.
                CurrentRow.Cells(12).Value = dblProductDiscount
            End If


            CurrentRow.Cells(2).Value = new_scheme_id
            ' EndEdit commits the cell changes before the net total is recomputed from the grid.
            CurrentRow.EndEdit()

            Call GetNetTotalValue()

        Catch ex As Exception
            ' Rethrown so the calling handler shows the message.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Shared Enter handler: before the form counts as loaded it may steer focus to the quantity
    ''' box, using IsEnableQty 1 to select its text and 2 to only focus it; afterwards it selects
    ''' the text of whichever box was entered.
    ''' </summary>
    Private Sub txtEmployeeCode_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles txtProductQty.Enter, txtNetTotal.Enter, txtEmployeeCode.Enter, txtEmployeeName.Enter, txtPOSInvoiceNo.Enter, txtComments.Enter

        Try
            If blnIsFormLoaded = False Then
                blnIsFormLoaded = False
                ' This redirection runs only while the salesperson group is disabled; a
                ' non-numeric IsEnableQty throws and the empty Catch ignores it.
                If grpSalePerson.Enabled = False Then ' Incase of different Sales
                    If CType(GetSystemConfigurationValue("IsEnableQty"), Double) = 1 Then
                        Me.txtProductQty.Focus()
                        Me.txtProductQty.SelectionStart = 0
                        Me.txtProductQty.SelectionLength = Me.txtProductQty.Text.Length
                        Me.txtProductQty.SelectAll()
                    ElseIf CType(GetSystemConfigurationValue("IsEnableQty"), Double) = 2 Then
                        Me.txtProductQty.Focus()
                    End If

                End If
            Else
                If TypeOf sender Is uiCtrlEmployeeCode Then
                    DirectCast(sender, uiCtrlEmployeeCode).txtEmployeeCode.SelectAll()
                ElseIf TypeOf sender Is TextBox Then
                    DirectCast(sender, TextBox).SelectAll()
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Handles only Tab, Enter and the keypad plus key, giving a fast entry loop: plus in the
    ''' product code jumps to quantity, Enter in quantity returns to product code, and Enter in
    ''' employee code goes to product code.
    ''' </summary>
    Private Sub txtEmployeeCode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles txtProductQty.KeyDown, txtEmployeeCode.KeyDown

        Try
            ' And evaluates all three tests, so any other key leaves at once.
            If e.KeyCode <> System.Windows.Forms.Keys.Tab And e.KeyCode <> System.Windows.Forms.Keys.Enter And e.KeyCode <> System.Windows.Forms.Keys.Add Then
                Exit Sub
            End If
            If TypeOf sender Is uiCtrlCustomerCode Then
                Exit Sub
            ElseIf TypeOf sender Is MaskedTextBox Then
                ' Ctrl+Enter in the product code box does nothing further here.
                If DirectCast(sender, MaskedTextBox).Name = txtProductCode.txtProductCode.Name Then
                    If e.KeyCode = System.Windows.Forms.Keys.Add Then
                        Me.txtProductQty.Focus()
                    ElseIf e.Control = True And e.KeyCode = System.Windows.Forms.Keys.Enter Then
                        Exit Sub
                    End If
                End If
            ElseIf TypeOf sender Is TextBox Then
                If CType(sender, TextBox).Name = txtProductQty.Name Then
                    If e.KeyCode = System.Windows.Forms.Keys.Enter Then
                        txtProductCode.txtProductCode.Focus()
                        txtProductCode.txtProductCode.SelectAll()
                    End If
                ElseIf CType(sender, TextBox).Name = Me.txtEmployeeCode.txtEmployeeCode.Name Then
                    If e.KeyCode = System.Windows.Forms.Keys.Enter Then
                        txtProductCode.Focus()
                    End If
                End If
                ' DoEvents lets the focus change take effect before the key event finishes.
                Application.DoEvents()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Empty and without a Handles clause.
    ''' </summary>
    Private Sub txtCustomer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub

    ''' <summary>
    ''' Routes product code keys through the shared key handler, which recognises the inner
    ''' MaskedTextBox by name.
    ''' </summary>
    Private Sub txtProductCode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProductCode.KeyDown
        Call txtEmployeeCode_KeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' With Show Picture ticked, loads the selected product's image from a path under the
    ''' application folder; the old image is disposed only after the swap so the box never holds a
    ''' disposed image.
    ''' </summary>
    Private Sub grdSaleReturn_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSaleReturn.SelectionChanged
        Try
            If chkShowPicture.Checked = True Then
                Dim img As Image
                Dim strPicTureName As String
                strPicTureName = Application.StartupPath & "\" & funGetPicPath(CInt(grdSaleReturn.GetRow.Cells(3).Value))
                img = Image.FromFile(strPicTureName)
                Dim oldImg As Image = PictureBox1.Image
                PictureBox1.Image = img
                If oldImg IsNot Nothing Then oldImg.Dispose()
            Else
                PictureBox1.Image = Nothing
            End If
        Catch ex As Exception
            ' A missing file or unreadable image simply clears the picture.
            PictureBox1.Image = Nothing
        End Try
    End Sub

End Class
