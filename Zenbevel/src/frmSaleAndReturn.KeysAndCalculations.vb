' Handles the sale-and-return screen's keyboard flow, return mode, per-row discount recalculation
' and the totals shown under the item grid. Grid events (delete, F11, F12, the CP discount
' checkbox) go through UpdateItemCalculations, which rewrites a row's quantity, discount and cell
' 2 and then calls GetNetTotalValue to refresh the totals. Several handlers share form state:
' mblnIsReturnON and the Return button colour, blnIsFormLoaded, FirstString for the customer
' display, and the grid's current row. UpdateItemCalculations reads pack data from
' grdSaleReturn.GetRow rather than from its row argument, so callers must make the target row
' current first. UpdateExpressions spreads the adjustment and marketing discount across rows
' through DataTable column expressions.
#Region "Namespaces"
Imports System.ComponentModel
Imports Utility.ModUtlGlobalFunctions
Imports Utility.Utility
Imports Utility.ModUtlGlobalVariables
Imports DataManager
Imports System.Data.SqlClient
Imports DTO
Imports DAL.DBConnection
Imports DAL.SaleAndReturnDAL
Imports MessageBoxManager

#End Region

Partial Public Class frmSaleAndReturn
    Inherits System.Windows.Forms.Form
    Implements IGeneral
#Region "Declaration"

#End Region


#Region "Delete Row Event"
    ''' <summary>
    ''' Runs after rows are removed. Once the grid is empty, gross total, customer discount and VAT
    ''' reset to zero in the amount format, e.g. "0.00" when gintAmountRound is 2. The net total is
    ''' then recomputed from the remaining rows.
    ''' </summary>
    Private Sub grdSaleReturn_RecordsDeleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSaleReturn.RecordsDeleted
        Try
            If grdSaleReturn.RowCount = 0 Then
                txtGrossTotal.Text = Format(System.Math.Round(0D, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                txtCustomerDiscount.Text = Format(System.Math.Round(0D, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                txtVAT.Text = Format(System.Math.Round(0D, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            End If
            GetNetTotalValue()

            If grdSaleReturn.RowCount > 0 AndAlso grdSaleReturn.GetRow.RowType = 4 Then
                grdSaleReturn.MoveLast()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Update VAT Before Delete"
    Private Sub grdSaleReturn_DeletingRecords(ByVal sender As Object, ByVal e As CancelEventArgs) Handles grdSaleReturn.DeletingRecords
        Try
            ' Runs before the delete, while the doomed row is still current, so its VAT share
            ' (cell 10 times the quantity in cell 13) can be read and subtracted. Example: VAT
            ' 150, cell 10 = 5, quantity 3 gives 135.
            txtVAT.Text = Format(System.Math.Round(Val(txtVAT.Text) - (grdSaleReturn.GetRow.Cells(10).Value * grdSaleReturn.GetRow.Cells(13).Value), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region "Return"
    ''' <summary>
    ''' Toggles return mode, using red and light blue as the visible state. UpdateItemCalculations
    ''' later tests that colour instead of the flag.
    ''' </summary>
    Private Sub btnReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReturn.Click
        Try
            If mblnIsReturnON = False Then

                Me.btnReturn.BackColor = System.Drawing.Color.Red
                mblnIsReturnON = True
                ' Abs then negate always yields a negative quantity, whatever sign the box held,
                ' e.g. "3" becomes "-3.00" with two quantity decimals. With gintQtyRound 0 the
                ' format string is empty, so Format falls back to general formatting.
                Me.txtProductQty.Text = Format(System.Math.Round(System.Math.Abs(Val(Me.txtProductQty.Text)) * -1, gintQtyRound), IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0", gintQtyRound)))

            Else
                Me.btnReturn.BackColor = System.Drawing.Color.LightBlue
                mblnIsReturnON = False
                ' Leaving return mode takes the absolute value, so "-3" goes back to "3".
                Me.txtProductQty.Text = Format(System.Math.Round(System.Math.Abs(Val(Me.txtProductQty.Text)), gintQtyRound), IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0", gintQtyRound)))
            End If
            Me.txtProductCode.txtProductCode.Focus()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Product Qty-Key Down Event"
    Private Sub txtProductQty_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try

        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Net Total-Key Down Event"
    Private Sub txtNetTotal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNetTotal.KeyDown
        Try
            ' Enter sends focus to Save when it is enabled, otherwise to Update if that is
            ' enabled.
            If e.KeyCode = Keys.Enter Then
                If btnSave.Enabled = True Then btnSave.Focus() _
                Else If btnUpdate.Enabled = True Then btnUpdate.Focus()
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Net Total-Text Changed"

    Private Sub txtNetTotal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNetTotal.TextChanged
        Try

            ' A negative net total, as a return produces, is shown in red.
            If Val(txtNetTotal.Text) >= 0 Then
                txtNetTotal.ForeColor = Color.Black
            Else
                txtNetTotal.ForeColor = Color.Red
            End If

            ' Text changes during form load only recolour the box and do not reach the customer
            ' display.
            If Not blnIsFormLoaded Then Exit Sub
            Try
                ' The configuration value is compared as text with "True".
                If GetSystemConfigurationValue("IsCustomerDisplay") = True.ToString Then
                    If blnOPOSEnabledDisplay = True Then
                        ' Commas are stripped before Val because Val stops at the first comma:
                        ' "1,250" would read as 1. The total is rounded to whole units for the
                        ' display.
                        OPOSDisplay(FirstString & "~Total:  " & Math.Round(Val(txtNetTotal.Text.Replace(",", "").ToString), 0), 2)
                    Else
                        PolDisplay(FirstString & "~Total:  " & Math.Round(Val(txtNetTotal.Text.Replace(",", "").ToString), 0), 2)
                    End If
                End If


            Catch ex As Exception

            End Try

        Catch ex As Exception

        End Try


    End Sub
#End Region

#Region "CP Discount-CheckChanged"
    Private Sub chkCPDiscount_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCPDiscount.CheckedChanged
        Try
            ' Recomputes every row's discount so the new checkbox state, passed on to
            ' GetSKUDiscountValue, takes effect. Each row is made current first because
            ' UpdateItemCalculations reads cells 7 and 8 from the current row.
            For Each Row As Janus.Windows.GridEX.GridEXRow In grdSaleReturn.GetRows()
                grdSaleReturn.Row = Row.RowIndex
                UpdateItemCalculations(Row, 0)
            Next
            GetNetTotalValue()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region
#Region "Update Item Calculations"
    Private Sub UpdateItemCalculations(ByVal CurrentRow As Janus.Windows.GridEX.GridEXRow, ByVal ColumnIndexBeingUpdted As Integer, Optional ByVal UnitDiscountByPack As Boolean = False)
        Dim Discount As Double
        Dim Qty As Double
        Dim SKUID As Integer
        Dim DiscPer As Integer
        Dim Rate As Double

        Try
            SKUID = CurrentRow.Cells(3).Value
            Rate = CurrentRow.Cells(9).Value
            ' Quantity is read from the cell text with thousands separators removed, so "1,200"
            ' reads as 1200, not 1.
            Qty = Val(CurrentRow.Cells(13).Text.Replace(",", ""))
            Discount = CurrentRow.Cells(14).Value

            CurrentRow.BeginEdit()

            CurrentRow.Cells(9).Value = Rate

            If btnReturn.BackColor = Color.Red Then
                ' Both branches write the quantity back in the same format, with no thousands
                ' separators, e.g. 2.5 becomes "2.50" with two decimals.
                CurrentRow.Cells(13).Value = Format(System.Math.Round(Qty, gintQtyRound), IIf(gintQtyRound = 0, "########0", "########0." & New String("0", gintQtyRound)))
            Else
                CurrentRow.Cells(13).Value = Format(System.Math.Round(Qty, gintQtyRound), IIf(gintQtyRound = 0, "########0", "########0." & New String("0", gintQtyRound)))
            End If

            ' dblTmpQty is the quantity passed to the discount lookup. It is converted to units
            ' for pack rows, while cell 13 keeps the entered quantity.
            Dim dblTmpQty As Double = Qty


            ' For non-"Single" rows with a nonzero pack size in cell 8, the quantity is scaled to
            ' units: 2 packs of 12 gives 24. Passing UnitDiscountByPack as True skips this.
            If Not UnitDiscountByPack Then
                If grdSaleReturn.GetRow.Cells(7).Value.ToString <> "Single" Then
                    If Val(Me.grdSaleReturn.GetRow.Cells(8).Value) <> 0 Then
                        dblTmpQty = dblTmpQty * Val(Me.grdSaleReturn.GetRow.Cells(8).Value)
                    End If
                End If
            End If


            If DiscountExist Then
                ' The sale date and time are joined into one string and parsed back with CDate.
                ' The "hh:m tt" pattern keeps hours, minutes and AM/PM but drops seconds. The
                ' discount returned is rounded to the amount precision.
                CurrentRow.Cells(14).Value = Math.Round(GetSKUDiscountValue(gObjUserInfo.ShopInfo.ShopID, SKUID, CDate(Format(dtSaleDate.Value.Date, "dd/MMM/yyyy") & " " & Format(dtSaleTime.Value, "hh:m tt")), Rate, dblTmpQty, DiscPer, chkCPDiscount.Checked), gintAmountRound)
                ' When the discount column itself is being edited, the value read on entry is put
                ' back, so a manual or F12 discount overrides the looked-up one.
                If ColumnIndexBeingUpdted = 14 Then
                    CurrentRow.Cells(14).Value = Discount
                End If
            End If


            ' Cell 2 receives DiscPer after the lookup call.
            CurrentRow.Cells(2).Value = DiscPer

            CurrentRow.EndEdit()
            GetNetTotalValue()


        Catch ex As Exception
            ' Rethrows so the calling event handler shows the error message.
            Throw ex
        End Try
    End Sub
#End Region
#Region "Expression"
    ''' <summary>
    ''' Rebuilds two column expressions that share an amount out across rows in proportion to each
    ''' row's Total. The result is divided by the row's quantity to give a per-unit figure.
    ''' </summary>
    Private Sub UpdateExpressions()
        Dim dtInventory As DataTable

        dtInventory = grdSaleReturn.DataSource
        Dim dblTotalSelectedSales As Double
        ' The sum of grid column 16 is the denominator. A zero sum is replaced by 1 so the
        ' generated expression never divides by zero.
        dblTotalSelectedSales = grdSaleReturn.GetTotal(grdSaleReturn.RootTable.Columns(16), Janus.Windows.GridEX.AggregateFunction.Sum)
        If dblTotalSelectedSales = 0 Then dblTotalSelectedSales = 1
        ' Example: Total 200, column sum 1000, adjustment 50, Qty 4 gives ((200/1000)*50)/4 = 2.5.
        ' A zero Qty is treated as 1.
        dtInventory.Columns(21).Expression = "(([Total]/" & dblTotalSelectedSales & ")*" & Val(txtAdjustment.Text.Replace(",", "")) & ")/iif([Qty]=0,1,[Qty])"
        ' With the marketing discount unchecked, column 22 becomes the constant "0".
        dtInventory.Columns(22).Expression = IIf(chkMarketDiscount.Checked, "(([Total]/" & dblTotalSelectedSales & ")*" & Val(txtMarketingDiscount.Text.Replace(",", "")) & ")/iif([Qty]=0,1,[Qty])", "0")

        ' Changes are committed to the table before the grid is refreshed from its data.
        dtInventory.AcceptChanges()
        grdSaleReturn.UpdateData()

    End Sub
#End Region

#Region "Adjustment-Validating Filter"
    Private Sub txtAdjustment_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtAdjustment.Validating
        Try
            ' If the adjustment fails validation, the text is left unformatted. Cancel is not set,
            ' so focus can still leave the box.
            If Not isValidAdjustment() Then Exit Sub
            ' The adjustment is reformatted in the amount format, e.g. 1234.5 becomes "1,234.50"
            ' with two decimals.
            txtAdjustment.Text = Format(System.Math.Round(Val(txtAdjustment.Text.Replace(",", "")), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Textbox Enter"
    Private Sub txtEmployeeCode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtComments.Enter, txtEmployeeName.Enter, txtPOSInvoiceNo.Enter, txtCustomerName.Enter,
     txtProductQty.Enter, txtGrossTotal.Enter, txtAdjustment.Enter, txtNetGrossTotal.Enter, txtCustomerDiscount.Enter, txtMarketingDiscount.Enter, txtNetTotal.Enter, txtBalance.Enter, txtCash.Enter,
     txtVAT.Enter, txtEmployeeCode.Enter, txtCreditLimit.Enter, txtSTRNo.Enter
        Try
            ' Before the form finishes loading, any of these boxes taking focus redirects it, as
            ' long as both the customer and salesperson groups are disabled. Setting 1 sends focus
            ' to the quantity box with its text selected; setting 2 sends it to the product code
            ' box.
            If Not blnIsFormLoaded Then
                blnIsFormLoaded = False
                If Not grpCustomerMember.Enabled And Not grpSalePerson.Enabled Then

                    If GetSystemConfigurationValue("IsEnableQty") = 1 Then
                        Me.txtProductQty.Focus()

                        Me.txtProductQty.SelectionStart = 0
                        Me.txtProductQty.SelectionLength = Me.txtProductQty.Text.Length
                        Me.txtProductQty.SelectAll()

                    ElseIf GetSystemConfigurationValue("IsEnableQty") = 2 Then
                        Me.txtProductCode.txtProductCode.Focus()

                        Me.txtProductCode.txtProductCode.SelectionStart = 0

                    End If

                End If

                Exit Sub
            End If
            Dim strName As String = ""
            ' For the employee code control, only its inner text box is selected.
            If TypeOf sender Is uiCtrlEmployeeCode Then
                CType(sender, uiCtrlEmployeeCode).txtEmployeeCode.SelectAll()
                Exit Sub
            End If
            If TypeOf sender Is TextBox Then
                Dim txtBox As TextBox
                txtBox = CType(sender, TextBox)
                strName = CType(sender, TextBox).Name
                If strName = Me.txtCash.Name Then
                    ' A cash box holding zero is prefilled with the net total. The customer
                    ' display is reset to show only the total.
                    If Val(txtCash.Text) = 0 Then txtCash.Text = txtNetTotal.Text

                    FirstString = "  "
                    If blnOPOSEnabledDisplay = True Then
                        OPOSDisplay(FirstString & "~Total:  " & Math.Round(Val(txtNetTotal.Text.Replace(",", "").ToString), 0), 2)
                    Else
                        PolDisplay(FirstString & "~Total:  " & Math.Round(Val(txtNetTotal.Text.Replace(",", "").ToString), 0), 2)
                    End If

                End If
                txtBox.SelectAll()
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region


#Region "Enter Key Event"
    Private Sub txtEmployeeCode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProductQty.KeyDown,
                                txtCustomer.KeyDown, txtEmployeeCode.KeyDown
        Try
            ' Only Tab, Enter and the numeric-keypad plus key are routed; all other keys return at
            ' once.
            If Not (e.KeyCode = Keys.Tab) And Not (e.KeyCode = Keys.Enter) And Not (e.KeyCode = Keys.Add) Then Exit Sub

            If TypeOf (sender) Is uiCtrlCustomerCode Then
                Exit Sub

            ElseIf TypeOf (sender) Is MaskedTextBox Then
                ' In the product code box, plus jumps to the quantity box and Ctrl+Enter jumps
                ' straight to cash. Senders are matched by control name.
                If CType(sender, MaskedTextBox).Name = Me.txtProductCode.txtProductCode.Name Then
                    If e.KeyCode = Keys.Add Then
                        Me.txtProductQty.Focus()
                        Exit Sub
                    ElseIf e.Control And e.KeyCode = Keys.Enter Then
                        txtCash.Focus()
                        txtCash.SelectAll()
                        Exit Sub
                    End If

                ElseIf CType(sender, MaskedTextBox).Name = Me.txtCustomer.txtCustomerCode.Name Then
                    If e.KeyCode = Keys.Enter Then
                        ' Enter on the customer code follows the same IsEnableQty choice of next
                        ' field as the grid's Enter key.
                        If GetSystemConfigurationValue("IsEnableQty") = 1 Then
                            Me.txtProductQty.Focus()
                            Me.txtProductQty.SelectAll()
                        ElseIf GetSystemConfigurationValue("IsEnableQty") = 2 Then
                            Me.txtProductCode.Focus()
                            Me.txtProductCode.txtProductCode.SelectAll()
                        End If
                    End If
                End If
            ElseIf TypeOf (sender) Is TextBox Then
                ' Enter in the quantity box moves on to product code entry.
                If CType(sender, TextBox).Name = Me.txtProductQty.Name Then
                    If e.KeyCode = Keys.Enter Then
                        Me.txtProductCode.txtProductCode.Focus()
                        Me.txtProductCode.txtProductCode.SelectAll()
                    End If
                ElseIf CType(sender, TextBox).Name = Me.txtEmployeeCode.txtEmployeeCode.Name Then
                    ' Enter on the employee code goes to the customer box when it is enabled,
                    ' otherwise to product code.
                    If e.KeyCode = Keys.Enter Then
                        If txtCustomer.Enabled Then
                            txtCustomer.Focus()
                        Else
                            txtProductCode.Focus()
                        End If
                    End If
                End If
                ' Lets pending focus and selection messages be processed before the handler
                ' returns.
                Application.DoEvents()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub txtCustomer_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub

    ''' <summary>
    ''' Product code keystrokes go through the shared routing in txtEmployeeCode_KeyDown.
    ''' </summary>
    Private Sub txtProductCode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProductCode.KeyDown
        txtEmployeeCode_KeyDown(sender, e)
    End Sub

#End Region

#Region "Grid-Selection Changed Event"
    Private Sub grdSaleReturn_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSaleReturn.SelectionChanged
        Try
            If chkShowPicture.Checked = True Then
                ' The picture path comes from the SKU id in cell 3 and is resolved under the
                ' application's startup folder.
                Dim filepath As String = Application.StartupPath & "\" & funGetPicPath(CType(grdSaleReturn.GetRow.Cells(3).Value, Integer))
                Dim ii As Image
                ii = Image.FromFile(filepath)
                Dim oldImage As Image = PictureBox1.Image
                PictureBox1.Image = ii
                ' The new image is assigned before the old one is disposed, so the box never shows
                ' a disposed image.
                If oldImage IsNot Nothing Then oldImage.Dispose()
            Else
                PictureBox1.Image = Nothing
            End If
        Catch ex As Exception
            ' Any load failure, such as a missing file, just clears the picture.
            PictureBox1.Image = Nothing
        End Try
    End Sub

#End Region

    Private Sub txtCash_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCash.KeyDown
        Try
            ' Enter or Tab in the cash box moves to Save, or to Update when Save is disabled.
            If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
                If Me.btnSave.Enabled Then
                    Me.btnSave.Focus()
                Else
                    Me.btnUpdate.Focus()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub grdSaleReturn_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdSaleReturn.KeyUp
        Try
            ' Enter in the grid sends focus back to the entry field chosen by IsEnableQty.
            If e.KeyCode = Keys.Enter Then
                If GetSystemConfigurationValue("IsEnableQty") = 1 Then
                    Me.txtProductQty.Focus()
                    Me.txtProductQty.SelectAll()
                    Exit Sub
                ElseIf GetSystemConfigurationValue("IsEnableQty") = 2 Then
                    Me.txtProductCode.Focus()
                    Me.txtProductCode.txtProductCode.SelectAll()
                    Exit Sub
                End If

            ElseIf e.KeyCode = Keys.F12 Then
                ' In value discount mode, F12 on column 14 treats the typed number as a percentage
                ' of the rate in cell 9. Rate 80 with 10 typed gives a discount of 8. Passing
                ' column 14 to UpdateItemCalculations keeps that value.
                If GetSystemConfigurationValue("ProductDiscountMode") = "Value" Then
                    If grdSaleReturn.Col = 14 Then
                        grdSaleReturn.UpdateData()
                        Dim CurrentRow As Janus.Windows.GridEX.GridEXRow = Me.grdSaleReturn.GetRow
                        CurrentRow.BeginEdit()
                        Dim dblDiscountValue As Double = 0
                        dblDiscountValue = Val(CurrentRow.Cells(14).Text)
                        CurrentRow.Cells(14).Value = CurrentRow.Cells(9).Value * (dblDiscountValue / 100)
                        CurrentRow.EndEdit()
                        grdSaleReturn.UpdateData()
                        UpdateItemCalculations(grdSaleReturn.GetRow, 14)
                        Exit Sub
                    End If
                End If
            ElseIf e.KeyCode = Keys.F11 Then
                ' F11 acts only on data rows. It toggles Single and Pack and scales the rate in
                ' cell 9 by the pack size in cell 8: rate 5 with pack 12 becomes 60, and switching
                ' back divides by 12. A zero pack size leaves the rate unchanged.
                If grdSaleReturn.GetRow.RowType <> Janus.Windows.GridEX.RowType.Record Then Exit Sub
                If grdSaleReturn.GetRow.Cells(7).Value.ToString = "Single" Then
                    grdSaleReturn.GetRow.Cells(7).Value = "Pack"
                    If Val(grdSaleReturn.GetRow.Cells(8).Value) <> 0 Then
                        grdSaleReturn.GetRow.Cells(9).Value = grdSaleReturn.GetRow.Cells(9).Value * grdSaleReturn.GetRow.Cells(8).Value
                    End If
                Else
                    grdSaleReturn.GetRow.Cells(7).Value = "Single"
                    If Val(grdSaleReturn.GetRow.Cells(8).Value) <> 0 Then
                        grdSaleReturn.GetRow.Cells(9).Value = grdSaleReturn.GetRow.Cells(9).Value / grdSaleReturn.GetRow.Cells(8).Value
                    End If

                End If
                ' The grid edit is committed before recalculating, so the discount lookup sees the
                ' new unit type and rate.
                grdSaleReturn.UpdateData()
                UpdateItemCalculations(grdSaleReturn.GetRow, 0)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
