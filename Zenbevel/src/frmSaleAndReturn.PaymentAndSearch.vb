' Drives the sale-and-return form's held-invoice navigation, payment-mode switching, cash and
' balance arithmetic, and the invoice search tab. Holding navigation can first auto-save the
' current grid to holding, reload mobjDTSalesHoldings, and then move an index over that table
' before showing the chosen row. Payment radio buttons relabel the cash and balance labels from
' the translation table in gObjMyAppHashTable and then call txtCash_TextChanged so the balance
' matches the new mode. The search and sale pages are swapped in and out of TabSaleAndReturn. The
' grid row picked on the search page is kept in mIntMoveOnRow and handed to btnFirst_Click.
Imports Model
Imports System.Data.SqlClient
Imports DAL
Imports Utility.CryptorEngine
Imports Utility.Constants
Imports Utility
Imports Janus.Windows.GridEX
Imports C1.Win.C1TrueDBGrid
Imports System.ComponentModel


Partial Public Class frmSaleAndReturn
    Inherits System.Windows.Forms.Form
    Implements IGeneral
#Region " Methods "


    ''' <summary>
    ''' All four holding-navigation buttons share this handler, and the sender's Name picks the
    ''' move. When AutoHolding is "True", btnUpdate is disabled and the grid has rows, the current
    ''' invoice is first written to holding. It is inserted when mintPkHoldingId is 0 and updated
    ''' otherwise. The holdings table is then reloaded so the saved hold is included before moving.
    ''' </summary>
    Private Sub btnIHFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIHLast.Click, btnIHNext.Click, btnIHPrevious.Click, btnIHFirst.Click
        Try
            If GetSystemConfigurationValue("AutoHolding") = "True" Then
                If btnUpdate.Enabled = False Then
                    If grdSaleReturn.RecordCount > 0 Then
                        FillModel()
                        Dim objTran As New DAL.SaleAndReturnDAL
                        If mintPkHoldingId = 0 Then
                            Dim strComments As String
                            strComments = mobjModel.Comments
                            ' The note is appended to the existing comments rather than replacing
                            ' them, so earlier text is kept.
                            strComments = strComments + " Invoice was automatically held due to navigation button pressed"
                            mobjModel.Comments = strComments
                            objTran.AddToHold(mobjModel, EnumActions.Ins)
                        Else
                            objTran.AddToHold(mobjModel, EnumActions.Upd)
                        End If
                        Me.GetAllRecords("For Holding")
                    End If
                End If
            End If
            ' The form is cleared before a held row is loaded. With no holdings left it stays
            ' cleared, Cancel is disabled, and nothing is shown.
            ReSetControls()
            If mobjDTSalesHoldings.Rows.Count = 0 Then
                btnIHCancel.Enabled = False
                Exit Sub
            End If
            Dim drAssign As DataRow
            Dim btnClick As Button
            btnClick = CType(sender, Button)
            Select Case btnClick.Name
                Case btnIHFirst.Name
                    ' The index runs backwards: "First" is the last table row and "Last" is row 0,
                    ' so Next decrements and Previous increments. With 5 holdings, First gives
                    ' index 4.
                    mIntMoveOnRowForHolding = mobjDTSalesHoldings.Rows.Count - 1
                    ' Cancel and Hold are enabled only when mobjControlList has an entry under
                    ' their names. Each branch below repeats this check.
                    If mobjControlList("btnIHCancel") Is Nothing Then
                        btnIHCancel.Enabled = False
                    Else
                        btnIHCancel.Enabled = True
                    End If
                    If mobjControlList("btnHold") Is Nothing Then
                        btnHold.Enabled = False
                    Else
                        btnHold.Enabled = True
                    End If
                Case btnIHNext.Name
                    ' Next stops at row 0 instead of wrapping.
                    If mIntMoveOnRowForHolding > 0 Then
                        mIntMoveOnRowForHolding = mIntMoveOnRowForHolding - 1
                    End If
                    If mobjControlList("btnIHCancel") Is Nothing Then
                        btnIHCancel.Enabled = False
                    Else
                        btnIHCancel.Enabled = True
                    End If
                    If mobjControlList("btnHold") Is Nothing Then
                        btnHold.Enabled = False
                    Else
                        btnHold.Enabled = True
                    End If
                Case btnIHPrevious.Name
                    ' Previous stops at the last row instead of wrapping.
                    If mIntMoveOnRowForHolding < mobjDTSalesHoldings.Rows.Count - 1 Then
                        mIntMoveOnRowForHolding = mIntMoveOnRowForHolding + 1
                    End If
                    If mobjControlList("btnIHCancel") Is Nothing Then
                        btnIHCancel.Enabled = False
                    Else
                        btnIHCancel.Enabled = True
                    End If
                    If mobjControlList("btnHold") Is Nothing Then
                        btnHold.Enabled = False
                    Else
                        btnHold.Enabled = True
                    End If
                Case btnIHLast.Name
                    mIntMoveOnRowForHolding = 0
                    If mobjControlList("btnIHCancel") Is Nothing Then
                        btnIHCancel.Enabled = False
                    Else
                        btnIHCancel.Enabled = True
                    End If
                    If mobjControlList("btnHold") Is Nothing Then
                        btnHold.Enabled = False
                    Else
                        btnHold.Enabled = True
                    End If
            End Select
            ' This clamp keeps a stored index inside the table after the holdings were reloaded
            ' with fewer rows. For example, index 4 with only 3 rows becomes 2.
            If mIntMoveOnRowForHolding < 0 Then
                mIntMoveOnRowForHolding = 0
            End If
            If mIntMoveOnRowForHolding > mobjDTSalesHoldings.Rows.Count - 1 Then
                mIntMoveOnRowForHolding = mobjDTSalesHoldings.Rows.Count - 1
            End If
            drAssign = mobjDTSalesHoldings.Rows(mIntMoveOnRowForHolding)
            ' The caption counts from the "First" end. With 5 rows, index 4 shows "[ 1 / 5]" and
            ' index 0 shows "[ 5 / 5]".
            Me.grpInvoiceHolding.Text = mstrHoldingFrameCaption + "[ " + CStr(mobjDTSalesHoldings.Rows.Count - mIntMoveOnRowForHolding) + " / " + CStr(mobjDTSalesHoldings.Rows.Count) + "]"
            ShowSalesMasterInfo(drAssign, "For Holding")
            ' The net total is recomputed for the held invoice just loaded, and focus returns to
            ' the pressed button.
            GetNetTotalValue()
            btnClick.Focus()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Checked is never tested, so the branch follows the sender whether that button gained or lost
    ''' the check. Each branch relabels the cash and balance labels and sets which inputs are usable
    ''' for that payment mode.
    ''' </summary>
    Private Sub optCash_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCreditCard.CheckedChanged, optCashCredit.CheckedChanged, optCredit.CheckedChanged, optCash.CheckedChanged
        Try
            Dim dvTranslated As DataView
            Dim btnClick As RadioButton
            btnClick = CType(sender, RadioButton)
            ' Any card selection is reset to the first entry and the list is disabled. Only the
            ' card and split branches re-enable it.
            If Me.ddlCreditCard.SelectedIndex <> -1 Then
                Me.ddlCreditCard.SelectedIndex = 0
                Me.ddlCreditCard.Enabled = False
            End If
            txtCash.Enabled = True
            If btnClick.Name = optCash.Name Then
                ' Translations are found by filtering on form name, control type Label and control
                ' name. The text is read from the column named by gstrSystemLanguage. If nothing
                ' matches, the label keeps its current text.
                dvTranslated = GetFilterDataFromDataTable(DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants.LanguageTranslations.ToString), DataTable), _
                       "[Form Name] = '" + Me.Name + "' AND [Control Type] = 'Label' AND [Control Name] = '" & lblCash.Name & "'")
                If dvTranslated.Count > 0 Then
                   lblCash.Text = (CStr(dvTranslated.Item(0)(dvTranslated.Table.Columns.Item(gstrSystemLanguage).ColumnName)))
                End If

                dvTranslated = GetFilterDataFromDataTable(DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants.LanguageTranslations.ToString), DataTable), _
                               "[Form Name] = '" + Me.Name + "' AND [Control Type] = 'Label' AND [Control Name] = '" & lblBalance.Name & "'")
                If dvTranslated.Count > 0 Then
                    lblBalance.Text = (CStr(dvTranslated.Item(0)(dvTranslated.Table.Columns.Item(gstrSystemLanguage).ColumnName)))
                End If

            ElseIf btnClick.Name = optCreditCard.Name Then
                dvTranslated = GetFilterDataFromDataTable(DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants.LanguageTranslations.ToString), DataTable), _
                      "[Form Name] = '" + Me.Name + "' AND [Control Type] = 'Label' AND [Control Name] = '" & lblCash.Name & "'")
                If dvTranslated.Count > 0 Then
                    lblCash.Text = (CStr(dvTranslated.Item(0)(dvTranslated.Table.Columns.Item(gstrSystemLanguage).ColumnName)))
                End If

                dvTranslated = GetFilterDataFromDataTable(DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants.LanguageTranslations.ToString), DataTable), _
                               "[Form Name] = '" + Me.Name + "' AND [Control Type] = 'Label' AND [Control Name] = '" & lblBalance.Name & "'")
                If dvTranslated.Count > 0 Then
                    lblBalance.Text = (CStr(dvTranslated.Item(0)(dvTranslated.Table.Columns.Item(gstrSystemLanguage).ColumnName)))
                End If
                Me.ddlCreditCard.Enabled = True
                ' The second entry is preselected only when the list has at least two items.
                If Me.ddlCreditCard.Items.Count > 1 Then
                Me.ddlCreditCard.SelectedIndex = 1
                End If

                ' In card mode cash is zeroed and locked. The assignment raises
                ' txtCash_TextChanged at once.
                txtCash.Enabled = False
                txtCash.Text = 0
            ElseIf btnClick.Name = optCredit.Name Then
                dvTranslated = GetFilterDataFromDataTable(DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants.LanguageTranslations.ToString), DataTable), _
                       "[Form Name] = '" + Me.Name + "' AND [Control Type] = 'Label' AND [Control Name] = '" & lblCash.Name & "'")
                If dvTranslated.Count > 0 Then
                    lblCash.Text = (CStr(dvTranslated.Item(0)(dvTranslated.Table.Columns.Item(gstrSystemLanguage).ColumnName)))
                End If

                dvTranslated = GetFilterDataFromDataTable(DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants.LanguageTranslations.ToString), DataTable), _
                               "[Form Name] = '" + Me.Name + "' AND [Control Type] = 'Label' AND [Control Name] = '" & lblBalance.Name & "'")
                If dvTranslated.Count > 0 Then
                    lblBalance.Text = (CStr(dvTranslated.Item(0)(dvTranslated.Table.Columns.Item(gstrSystemLanguage).ColumnName)))
                End If
                ' Credit mode locks cash but leaves its value as it was.
                txtCash.Enabled = False
            ElseIf btnClick.Name = optCashCredit.Name Then
                dvTranslated = GetFilterDataFromDataTable(DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants.LanguageTranslations.ToString), DataTable), _
                                    "[Form Name] = '" + Me.Name + "' AND [Control Type] = 'Label' AND [Control Name] = '" & lblCash.Name & "'")
                If dvTranslated.Count > 0 Then
                    lblCash.Text = (CStr(dvTranslated.Item(0)(dvTranslated.Table.Columns.Item(gstrSystemLanguage).ColumnName)))
                End If
                ' In split mode the balance label uses the lblCreditCard translation. There,
                ' txtCash_TextChanged fills txtBalance with the absolute gap between cash and net
                ' total.
                dvTranslated = GetFilterDataFromDataTable(DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants.LanguageTranslations.ToString), DataTable), _
                     "[Form Name] = '" + Me.Name + "' AND [Control Type] = 'Label' AND [Control Name] = 'lblCreditCard'")
                If dvTranslated.Count > 0 Then
                    lblBalance.Text = (CStr(dvTranslated.Item(0)(dvTranslated.Table.Columns.Item(gstrSystemLanguage).ColumnName)))
                End If
                Me.ddlCreditCard.Enabled = True
                If Me.ddlCreditCard.Items.Count > 1 Then
                    Me.ddlCreditCard.SelectedIndex = 1
                End If
                ' The pattern adds gintAmountRound zeros after the point. With 2 it is
                ' "###,###,##0.00", so zero shows as "0.00"; with 0 it shows as "0".
                txtCash.Text = Format(Math.Round(0, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                txtBalance.Text = Format(Math.Round(0, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
            End If
            ' The balance is recomputed under the newly selected mode.
            txtCash_TextChanged(txtCash, Nothing)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Non-numeric text is replaced by a formatted zero, and that assignment raises this handler
    ''' again with numeric text. Zero or negative cash zeroes both boxes and selects the text, so
    ''' typing replaces it. Otherwise balance = rounded cash − rounded net total. For example, cash
    ''' 1,000 and net 850.50 give 149.50 in blue.
    ''' </summary>
    Private Sub txtCash_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCash.TextChanged
        Try
            If Not IsNumeric(txtCash.Text.Trim) Then
                txtCash.Text = Format(Math.Round(0, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
            End If
            ' Commas are stripped first because Val stops reading at the first comma.
            If Val(txtCash.Text.Replace(",", "")) <= 0 Then
                txtCash.Text = Format(Math.Round(0, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                txtBalance.Text = Format(Math.Round(0, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                txtCash.SelectAll()
            Else
                Dim dblBalance As Double
                dblBalance = System.Math.Round(Val(txtCash.Text.Replace(",", "")), gintAmountRound) - System.Math.Round(Val(txtNetTotal.Text.Replace(",", "")), gintAmountRound)
                ' Split mode shows the gap without its sign. Cash 300 against net 850.50 gives
                ' -550.50, displayed as 550.50.
                If optCashCredit.Checked Then
                    txtBalance.Text = Format(Math.Abs(dblBalance), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                Else
                    txtBalance.Text = Format(dblBalance, IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                End If

                ' Val reads the sign before any comma, so the colour follows the sign of the
                ' displayed balance. Red means the cash falls short. In split mode the value is
                ' never negative, so it is never red.
                If Val(txtBalance.Text) < 0 Then
                    txtBalance.ForeColor = Color.Red
                Else
                    txtBalance.ForeColor = Color.Blue
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkMarketDiscount_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMarketDiscount.CheckedChanged
        Try
            ' The flag is True only while GetNetTotalValue runs, so that method can tell it was
            ' triggered by the checkbox.
            mblnClickedFromCheckedBox = True
            GetNetTotalValue()
            mblnClickedFromCheckedBox = False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

	''' <summary>
	''' Each product of the entered STR is placed in the product-code and quantity boxes, and
	''' product validation runs for it as if it had been typed. The rows are processed in the order
	''' the DAL returns them. An empty STR number only clears the code box.
	''' </summary>
	Private Sub txtSTRNo_GetSTR(ByVal sender As uiCtrlSTRCode) Handles txtSTRNo.GetSTR
        Try
            ' The wait cursor is restored in Finally, even when the lookup fails.
            Cursor = Cursors.WaitCursor
            Dim dtStrProducts As DataTable
            If Me.txtSTRNo.STRNo = "" Then
                txtSTRNo.txtSTRCode.Text = ""
            Else
                dtStrProducts = SaleAndReturnDAL.funGetStrProducts(Me.txtSTRNo.STRNo, gObjUserInfo.ShopInfo.ShopID)
                If dtStrProducts.Rows.Count > 0 Then
                    For Each drSTR As DataRow In dtStrProducts.Rows
                        txtProductCode.txtProductCode.Text = drSTR.Item("Product Code")
                        ' With gintQtyRound at 0 the format string is empty, so the quantity gets
                        ' default number text.
                        txtProductQty.Text = Format(Math.Round(drSTR.Item("Qty"), gintQtyRound), IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0"c, gintQtyRound)))
                        txtProductCode.txtProductCode_Validating(sender, Nothing)
                    Next
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The company name from configuration is drawn on every paint, in blue at (10,10). The font is
    ''' created and disposed inside each paint.
    ''' </summary>
    Private Sub picTitle_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picTitle.Paint
        Try
            Using objfont As New Font("Arial", 25, FontStyle.Bold)
                e.Graphics.DrawString(GetSystemConfigurationValue("Invoice_Company_Name"), objfont, Brushes.Blue, 10, 10)
            End Using
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Search results are reloaded and the navigation buttons are put into Navigate mode.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            GetAllRecords("Search")
            SetNavigationButtons(EnumDataMode.Navigate)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a search row swaps the search page for the sale page and loads that row
    ''' through btnFirst_Click. Errors here are swallowed without a message.
    ''' </summary>
    Private Sub GridEX1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.DoubleClick
        Try
            If (GridEX1.RowCount = 0) Then
                Exit Sub
            End If
            ' This local shadows the form field of the same name. Its value is copied to the field
            ' at the assignment to Me.mIntMoveOnRow.
            Dim mIntMoveOnRow As Integer = 0
            If GridEX1.RowCount > 0 Then mIntMoveOnRow = Me.GridEX1.Row
            If TabSaleAndReturn.Contains(TabPgSearch) Then
                TabSaleAndReturn.TabPages.Remove(TabPgSearch)
            End If
            TabSaleAndReturn.TabPages.Add(TabPgSaleAndReturn)
            TabSaleAndReturn.SelectTab(TabPgSaleAndReturn.Name)
            ' The field must be set before btnFirst_Click runs, because the row chosen is passed
            ' only through it.
            Me.mIntMoveOnRow = mIntMoveOnRow
            btnFirst_Click(Nothing, Nothing)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only one of the two pages is kept in the tab control, so the sale page is removed before the
    ''' search page is added. The touch, loader and notes tools are hidden while searching.
    ''' </summary>
    Private Sub btnSearchInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchInvoice.Click
        Try
            If TabSaleAndReturn.Contains(TabPgSaleAndReturn) Then
                TabSaleAndReturn.TabPages.Remove(TabPgSaleAndReturn)
            End If
            TabSaleAndReturn.TabPages.Add(TabPgSearch)
            Me.TabSaleAndReturn.SelectTab(Me.TabPgSearch.Name)
            lnkLoader.Visible = False
            lnkSaveGridStructure.Visible = False
            btnTouchScreen.Visible = False
            pnlNumPad.Visible = False
            pnlNotes.Visible = False
            txtSearchInvoiceNo.Focus()
            ' Existing results are kept, and the last chosen row is reselected. A search is run
            ' only when the grid is empty.
            If Me.GridEX1.RowCount > 0 Then
                Me.GridEX1.Row = mIntMoveOnRow
            Else
                GetAllRecords("Search")
                SetNavigationButtons(EnumDataMode.Navigate)
            End If
            ' Security is applied in View mode because the search page is read-only browsing.
            ApplySecurity(EnumDataMode.View)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The grid's own total-row text is replaced with rounded, formatted sums of column 13 (amount
    ''' rounding) and column 28 (quantity rounding). For example, 1234.567 with 2 decimals shows
    ''' "1,234.57". Errors are ignored.
    ''' </summary>
    Private Sub GridEX1_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX1.FormattingRow
        Try
            If e.Row.RowType = RowType.TotalRow Then
                Dim dblTotal As Double = 0
                dblTotal = System.Math.Round(Val(GridEX1.GetTotal(GridEX1.RootTable.Columns(13), AggregateFunction.Sum)), gintAmountRound)
                GridEX1.GetTotalRow.Cells(13).Text = Format(Math.Round(dblTotal, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                Dim dblQtyTotal As Double = 0
                dblQtyTotal = System.Math.Round(Val(GridEX1.GetTotal(GridEX1.RootTable.Columns(28), AggregateFunction.Sum)), gintQtyRound)
                GridEX1.GetTotalRow.Cells(28).Text = Format(Math.Round(dblQtyTotal, gintQtyRound), IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound)))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The current row is tracked for the double-click and return-to-search handlers. If selection
    ''' lands on the total row, it is moved back one row so a record stays selected.
    ''' </summary>
    Private Sub GridEX1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.SelectionChanged
        If Me.GridEX1.RowCount > 0 Then
            mIntMoveOnRow = Me.GridEX1.Row
        Else
            mIntMoveOnRow = 0
        End If
        If Me.GridEX1.RecordCount > 0 Then
            If Me.GridEX1.GetRow.RowType = RowType.TotalRow Then
                Me.GridEX1.Row = Me.GridEX1.Row - 1
                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' On leaving the box, cash is rounded and reformatted. In split mode, positive cash must be
    ''' strictly below net total: with net 850.50, a cash of 850.50 is rejected and 850.49 passes.
    ''' Cancelling the event keeps focus in the box.
    ''' </summary>
    Private Sub txtCash_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCash.Validating
        Try
            txtCash.Text = Format(Math.Round(Val(txtCash.Text.Replace(",", "")), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
            If optCashCredit.Checked Then
                If Val(txtCash.Text.Replace(",", "").ToString) > 0 Then
                    If Val(txtCash.Text.Replace(",", "").ToString) >= Val(txtNetTotal.Text.Replace(",", "").ToString) Then
                        MsgBox("Split Invoice Amount (Cash) must be less than Net Total.")
                        e.Cancel = True
                        txtCash.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The link in column 17 deletes the row and commits it. Any other link toggles cell 7 between
    ''' "Single" and "Pack" and scales cell 9 by cell 8. For example, 10 with a factor of 12 becomes
    ''' 120 on Pack and 10 again on Single.
    ''' </summary>
    Private Sub grdSaleReturn_LinkClicked(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdSaleReturn.LinkClicked
        Try
            If grdSaleReturn.RowCount > 0 AndAlso grdSaleReturn.GetRow.RowType = RowType.Record Then
                If e.Column.Index = 17 Then
                    grdSaleReturn.Delete()
                    grdSaleReturn.Update()
                    grdSaleReturn.Refetch()
                    Exit Sub
                Else
                    If grdSaleReturn.GetRow.Cells(7).Value.ToString = "Single" Then
                        grdSaleReturn.GetRow.Cells(7).Value = "Pack"
                        ' The scaling is skipped when cell 8 is zero, which avoids dividing by
                        ' zero on the way back to Single.
                        If Val(grdSaleReturn.GetRow.Cells(8).Value) <> 0 Then
                            grdSaleReturn.GetRow.Cells(9).Value = grdSaleReturn.GetRow.Cells(9).Value * grdSaleReturn.GetRow.Cells(8).Value
                        End If
                    Else
                        grdSaleReturn.GetRow.Cells(7).Value = "Single"
                        If Val(grdSaleReturn.GetRow.Cells(8).Value) <> 0 Then
                            grdSaleReturn.GetRow.Cells(9).Value = grdSaleReturn.GetRow.Cells(9).Value / grdSaleReturn.GetRow.Cells(8).Value
                        End If
                    End If
                    ' The edit is committed before the item and net-total recalculations read the
                    ' row.
                    grdSaleReturn.UpdateData()
                    UpdateItemCalculations(grdSaleReturn.GetRow, e.Column.Index)
                    GetNetTotalValue()
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Non-numeric input is cleared rather than rejected, so validation never cancels and focus can
    ''' still move on.
    ''' </summary>
    Private Sub txtSearchInvoiceNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSearchInvoiceNo.Validating
        Try
            If Not IsNumeric(txtSearchInvoiceNo.Text.Trim) Then
                txtSearchInvoiceNo.Text = ""
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

End Class
