' Handles product scanning and the other screen events of the sale and return form. When a product
' code is validated, GetProduct works out a quantity that is negative in return mode and checks
' stock for sales. It then either adds the quantity to a matching grid row or builds a new row in
' mobjDTSaleItems with its price, pack conversion, VAT and discount. Grid edits are recalculated
' through UpdateItemCalculations, and most handlers end with GetNetTotalValue so the totals follow
' each change. The navigation buttons step mIntMoveOnRow through mobjDTSales and load that sale,
' and the hold buttons save, update or delete the held sale according to mintPkHoldingId.
Option Strict Off
Option Explicit On

Imports DAL
Imports Utility.Utility

Partial Public Class frmSaleAndReturn
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Class Level Declarations"

#End Region

#Region "Database Call"

#Region "SKU Scanning Related Events"

    ''' <summary>
    ''' Runs after txtProductCode has validated a code and loaded its product fields. The row built
    ''' here reads those fields (ProductItemID, Price, VatValue, CostPrice and the rest), so they
    ''' must still be set until the control is cleared near the end.
    ''' </summary>
    Private Sub txtProductCode_GetProduct(ByVal sender As Zenbevel.uiCtrlProductCode) Handles txtProductCode.GetProduct
        Try
            ' ===================================================================================================
            ' Purpose of this sub is to set values in the grid related to product. 
            ' This sub is fired by the GetProduct event which is called when product code is validated and
            ' product information is retrieved in txtProductCode
            ' ===================================================================================================
            Dim dblQty, dblUnitPrice As Double
            ' intDiscountID is handed to GetSKUDiscountValue, and whatever it holds after that
            ' call is stored as the row's Discount Id.
            Dim intDiscountID As Integer
            ' Qty
            dblQty = 0
            dblUnitPrice = 0

            ' The quantity comes from the product control when one of the with-quantity help keys
            ' was used or the barcode is a weight barcode. Any other scan takes the quantity from
            ' txtProductQty.
            If txtProductCode.WhichKeyPressed = txtProductCode.SKUShopWiseHelpKeyWithQty Or txtProductCode.WhichKeyPressed = txtProductCode.SKUHelpKeyWithPackQty Or txtProductCode.ScanningMode = uiCtrlProductCode.BarCodeStyles.WeightBarCode Then
                dblQty = Math.Round(txtProductCode.Qty, gintQtyRound)
            Else

                ' A blank, zero or non-numeric quantity box counts as 1. For example "2.5" with
                ' gintQtyRound 2 gives 2.5, and "" gives 1.
                dblQty = Math.Round(CDbl(IIf(Val(txtProductQty.Text.Trim) = 0, 1, Val(txtProductQty.Text.Trim))), gintQtyRound)
            End If

            ' A red btnReturn marks return mode, where a positive quantity is negated, so 3
            ' becomes -3 and an already negative quantity keeps its sign. The quantity box is then
            ' reset to -1 in return mode or 1 for a sale, ready for the next scan.
            If btnReturn.BackColor = Color.Red Then
                If dblQty > 0 Then
                    dblQty = Math.Round(dblQty * -1, gintQtyRound)
                End If
                txtProductQty.Text = -1
            Else
                txtProductQty.Text = 1
            End If

            ' Stock is checked only for sales. When checkStock returns False nothing is added,
            ' though GetNetTotalValue in the Finally block still runs.
            If btnReturn.BackColor <> Color.Red Then
                If Not checkStock(txtProductCode.ProductItemID, dblQty) Then
                    Exit Sub
                End If
            End If

            'Set Current Row Values
            If Distinct_items_in_Sales AndAlso txtProductCode.ScanningMode = uiCtrlProductCode.BarCodeStyles.StandardBarCode Then
                ' With distinct items on and a standard barcode, a row that already holds the same
                ' Product Item ID takes the new quantity instead of a second row being added.
                Dim dtSale As DataTable
                dtSale = grdSaleReturn.DataSource
                Dim dv As DataView
                dv = GetFilterDataFromDataTable(dtSale, "[Product Item ID] = " & txtProductCode.ProductItemID, "")
                'If no product exist than add the product but if product exist than check for any
                'change in unit used and the unit used now in grid according to the system value
                'or mode
                If dv.Count > 0 And txtProductCode.IsUserDefine = False Then
                    ' The merge adds the signed quantity to the first match, so 2 plus a return of
                    ' -1 gives 1. It also adds that row's unit VAT times the quantity to txtVAT.
                    ' User-defined-price products never merge, so each keeps its own row and
                    ' price.
                    dv(0).Item("Qty") = Math.Round(Val(dv(0).Item("Qty")) + Val(dblQty), gintQtyRound)
                    txtVAT.Text = Format(Math.Round(Val(txtVAT.Text) + (dv(0).Item("VAT") * Val(dblQty)), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                    ' AcceptChanges commits the edit, then Refetch and MoveTo show and select the
                    ' merged row, and Exit Sub skips the new-row path.
                    dv.Table.AcceptChanges()
                    grdSaleReturn.Refetch()
                    grdSaleReturn.MoveTo(grdSaleReturn.GetRow(dv(0)).RowIndex)
                    Exit Sub
                End If
            End If

            'This code will be executed if product doesnot exist in grid if Distinct item is enabled.
            'Else if distinct item is disabled than each prducts added to the grid
            Dim drRowToAdd As DataRow
            ' The new row takes its schema from mobjDTSaleItems and copies its identity, name, VAT
            ' and cost fields from the product control.
            drRowToAdd = mobjDTSaleItems.NewRow()
            drRowToAdd.Item("Product Code") = txtProductCode.ProductCode
            drRowToAdd.Item("Sale Line Item ID") = 0
            drRowToAdd.Item("Line Item") = txtProductCode.LineItemID
            drRowToAdd.Item("Product Item ID") = txtProductCode.ProductItemID
            drRowToAdd.Item("Product Code") = txtProductCode.ProductCode
            drRowToAdd.Item("Product Name") = txtProductCode.ProductName
            drRowToAdd.Item("Batch No") = ""
            drRowToAdd.Item("Qty") = dblQty
            drRowToAdd.Item("VAT") = Math.Round(txtProductCode.VatValue, gintAmountRound)
            drRowToAdd.Item("VATType") = txtProductCode.VatType
            drRowToAdd.Item("VatRatio") = txtProductCode.VAT
            drRowToAdd.Item("Customer Disc") = Math.Round(0, gintAmountRound)
            drRowToAdd.Item("AvgCost") = Math.Round(txtProductCode.CostPrice, gintAmountRound)
            ' User-defined-price products open frmUserPrice modally to enter a price and quantity.
            ' For a sale, stock is checked again against the entered quantity, and a failed check
            ' drops the row.
            If txtProductCode.IsUserDefine Then
                Dim frm As New frmUserPrice
                frm.ShowInTaskbar = False
                frm.BackColor = Me.BackColor
                frm.ShowDialog()
                If btnReturn.BackColor <> Color.Red AndAlso Not checkStock(txtProductCode.ProductItemID, frm.Qty) Then
                    frm.Dispose()
                    frm = Nothing
                    Exit Sub
                End If
                drRowToAdd.Item("Rate") = Math.Round(frm.SalePrice, gintAmountRound)
                ' A dialog quantity of 0 keeps the scanned dblQty. Otherwise the entered quantity
                ' is used and negated in return mode, so 4 becomes -4.
                drRowToAdd.Item("Qty") = CDbl(IIf(Val(frm.Qty) = 0, dblQty, IIf(btnReturn.BackColor = Color.Red, Val(frm.Qty) * -1, Val(frm.Qty))))
                frm.Dispose()
                frm = Nothing
            Else
                'txtRate = Scanned Price From SKU Table
                drRowToAdd.Item("Rate") = Math.Round(txtProductCode.Price, gintAmountRound)
                ' The rate starts from the scanned price. Methodology 3 replaces it with the price
                ' for txtCustomer's customer type, and methodology 2 with the shop's rate at the
                ' sale date and time. Both keep the scanned price when the lookup returns 0.
                If RetailPriceMethodology = 3 Then
                    Dim SKURate As Double = CustomerDAL.GetCustomerTypeBasedSKUPrice(txtCustomer.CustomerTypeID, drRowToAdd.Item("Product Item ID"))
                    If Not SKURate = 0 Then
                        drRowToAdd.Item("Rate") = Math.Round(SKURate, gintAmountRound)
                    End If
                ElseIf RetailPriceMethodology = 2 Then
                    Dim SKURate As Double
                    ' The sale date and time are joined as text in the "dd/MMM/yyyy" and "hh:m tt"
                    ' formats and parsed back with CDate, so the lookup time carries hours and
                    ' minutes only.
                    SKURate = Math.Round(SaleAndReturnDAL.GetSKURate(drRowToAdd.Item("Product Item ID"), CDate(Format(dtSaleDate.Value.Date, "dd/MMM/yyyy") & " " & Format(dtSaleTime.Value, "hh:m tt")), ModUtlVariables.gObjUserInfo.ShopInfo.ShopID), gintAmountRound)
                    If Not SKURate = 0 Then
                        drRowToAdd.Item("Rate") = Math.Round(SKURate, gintAmountRound)
                    End If
                ElseIf dtSaleDate.Value.Date <> ServerDate.Date Then
                    ' With neither methodology, a sale dated other than the server date reads the
                    ' rate for that date with shop 0, and a same-day sale keeps the scanned price.
                    drRowToAdd.Item("Rate") = Math.Round(SaleAndReturnDAL.GetSKURate(drRowToAdd.Item("Product Item ID"), CDate(Format(dtSaleDate.Value.Date, "dd/MMM/yyyy") & " " & Format(dtSaleTime.Value, "hh:m tt")), 0), gintAmountRound)
                Else
                    drRowToAdd.Item("Rate") = Math.Round(txtProductCode.Price, gintAmountRound)
                End If
            End If

            ' dblSingleUnitQty is the quantity in single units, used for VAT and the discount lookup;
            ' it equals the row quantity unless pack mode scales it.
            Dim dblSingleUnitQty As Double = 0
            dblSingleUnitQty = Val(drRowToAdd.Item("Qty"))
            ' A DefaultSalesUnit of 0 sets Con_Factor to 0 and leaves Unit unset. Any other value
            ' loads the item's conversion factor and marks the row Single, and a value of 2
            ' switches it to Pack when column 8 of the row is non-zero.
            If Val(DefaultSalesUnit.ToString) = 0 Then
                drRowToAdd.Item("Con_Factor") = 0
            Else
                drRowToAdd.Item("Con_Factor") = SaleAndReturnDAL.GetConFactor(txtProductCode.ProductItemID)
                drRowToAdd.Item("Unit") = "Single"
                If Val(DefaultSalesUnit.ToString) = 2 Then
                    If Val(drRowToAdd.Item(8)) <> 0 Then
                        drRowToAdd.Item("Unit") = "Pack"
                        drRowToAdd.Item("Rate") = Math.Round(drRowToAdd.Item("Rate") * drRowToAdd.Item("Con_Factor"), gintAmountRound)
                        ' In pack mode the rate and dblSingleUnitQty are scaled to single units.
                        ' Example: Con_Factor 12, rate 10, qty 2 gives rate 120 and dblSingleUnitQty 24.
                        dblSingleUnitQty = dblSingleUnitQty * drRowToAdd.Item("Con_Factor")
                    End If
                End If
            End If
            ' Adds unit VAT times the single-unit quantity to the running VAT box, so return rows
            ' lower it. The format string shows gintAmountRound decimals, for example
            ' "###,###,##0.00" for 2.
            txtVAT.Text = Format(Math.Round(Val(txtVAT.Text) + (drRowToAdd.Item("VAT") * Val(dblSingleUnitQty)), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            If DiscountExist Then
                ' The discount lookup uses the shop, the item, the sale date and time, the final
                ' rate, the single-unit quantity and the chkCPDiscount setting.
                drRowToAdd.Item("Unit Discount") = Math.Round(SaleAndReturnDAL.GetSKUDiscountValue(ModUtlVariables.gObjUserInfo.ShopInfo.ShopID, drRowToAdd.Item("Product Item ID"), CDate(Format(dtSaleDate.Value.Date, "dd/MMM/yyyy") & " " & Format(dtSaleTime.Value, "hh:m tt")), drRowToAdd.Item("Rate"), dblSingleUnitQty, intDiscountID, chkCPDiscount.Checked), gintAmountRound)
                drRowToAdd.Item("Discount Id") = intDiscountID
            Else
                drRowToAdd.Item("Unit Discount") = 0
            End If
            ' dblUnitPrice is the line amount, rate times quantity less the Discount column. It is
            ' used only for the customer display text below.
            dblUnitPrice = Math.Round(Val(drRowToAdd.Item("Rate")) * Val(drRowToAdd.Item("Qty")) - Val(drRowToAdd.Item("Discount").ToString), gintAmountRound)
            ' After the row is added, the grid is rebound and MoveLast selects the new line.
            mobjDTSaleItems.Rows.Add(drRowToAdd)
            'Attach Data
            grdSaleReturn.DataSource = mobjDTSaleItems
            grdSaleReturn.Refetch()
            grdSaleReturn.MoveLast()

            Try
                ' The old image is disposed before it is replaced so that its file handle is
                ' released. Any failure while loading the picture, such as a missing file, leaves
                ' the box empty.
                If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
                If chkShowPicture.Checked = True Then
                    Dim picPath As String
                    Dim img As Image
                    picPath = Application.StartupPath & "\" & SaleAndReturnDAL.funGetPicPath(txtProductCode.ProductItemID)
                    img = Image.FromFile(picPath)
                    PictureBox1.Image = img
                Else
                    PictureBox1.Image = Nothing
                End If
            Catch ex As Exception
                PictureBox1.Image = Nothing
            End Try

            Try
                ' Fits the product name and the rounded line amount into 20 characters. An amount
                ' of 150 gives "  150", which is 5 characters, so a 9-character name gets 6 spaces
                ' and a 30-character name is cut to 15. The net total follows after "~", sent to
                ' the OPOS or Pol display. Display errors are swallowed so they cannot stop the
                ' scan.
                If IsCustomerDisplay = True Then
                    Dim strProductName As String = ""
                    FirstString = "  " & Math.Round(dblUnitPrice, 0).ToString
                    If txtProductCode.ProductName.Length + FirstString.Length < 20 Then
                        strProductName = txtProductCode.ProductName.ToString & New String(" ", 20 - (txtProductCode.ProductName.Length + FirstString.Length))
                    Else
                        strProductName = txtProductCode.ProductName.ToString.Substring(0, 20 - FirstString.Length)
                    End If
                    FirstString = strProductName & FirstString

                    'Append total amount
                    If blnOPOSEnabledDisplay = True Then
                        OPOSDisplay(FirstString & "~Total:  " & Math.Round(Val(txtNetTotal.Text.Replace(",", "").ToString), 0), 2)
                    Else
                        PolDisplay(FirstString & "~Total:  " & Math.Round(Val(txtNetTotal.Text.Replace(",", "").ToString), 0), 2)
                    End If
                End If
            Catch ex As Exception
            End Try

            ' Clears the code for the next scan. Focus goes to the quantity box, fully selected
            ' for overtyping, when IsEnableQty is set, and otherwise back to the code box.
            txtProductCode.Text = ""

            If IsEnableQty Then
                txtProductQty.Focus()
                txtProductQty.SelectionStart = 0
                txtProductQty.SelectionLength = txtProductQty.Text.Length
                txtProductQty.SelectAll()
            Else
                txtProductCode.Focus()
                txtProductCode.txtProductCode.SelectionStart = 0
            End If
        Catch ex As Exception
            ' Errors go back to whoever raised GetProduct. The Finally block recalculates the
            ' totals on every exit, including each early Exit Sub above.
            Throw ex
        Finally
            GetNetTotalValue()
        End Try
    End Sub

    Private Sub grdSaleReturn_AddingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles grdSaleReturn.AddingRecord
    End Sub

    ''' <summary>
    ''' Any edited column except 6 is recalculated, with True passed when column 14 changed. When
    ''' ProductDiscountMode is not "Value", an entry in column 14 is a percentage. It is committed
    ''' and turned into an amount as cell 9 times percent over 100, so 200 with 10 gives 20, and the
    ''' row is recalculated again.
    ''' </summary>
    Private Sub grdSaleReturn_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdSaleReturn.CellUpdated
        Try
            If e.Column.Index <> 6 Then
                UpdateItemCalculations(grdSaleReturn.GetRow, e.Column.Index, IIf(e.Column.Index = 14, True, False))
            End If
            If GetSystemConfigurationValue("ProductDiscountMode") <> "Value" Then
                If grdSaleReturn.Col = 14 Then
                    grdSaleReturn.UpdateData()
                    Dim grRow As Janus.Windows.GridEX.GridEXRow
                    grRow = grdSaleReturn.GetRow
                    grRow.BeginEdit()
                    Dim dblDiscountPercent As Double = 0
                    dblDiscountPercent = Val(grRow.Cells(14).Text)
                    grRow.Cells(14).Value = grRow.Cells(9).Value * (dblDiscountPercent / 100)
                    grRow.EndEdit()
                    UpdateItemCalculations(grdSaleReturn.GetRow, 14, False)
                End If
            End If
            GetNetTotalValue()

        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
        End Try
    End Sub

#End Region
#End Region

    ''' <summary>
    ''' F1 opens frmAdjustmentPercentage with the net gross total. A non-zero AdjustmentAmount
    ''' replaces the text, while 0 keeps the current text with its commas stripped, and either is
    ''' reformatted to gintAmountRound decimals. Totals are recalculated on every key press, not
    ''' only F1.
    ''' </summary>
    Private Sub txtAdjustment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAdjustment.KeyDown
        Try
            If e.KeyCode = Keys.F1 Then
                Dim AdjustmentPercentage As Double
                Dim objfrmAdjustmentPercentage As New frmAdjustmentPercentage
                objfrmAdjustmentPercentage.ShowInTaskbar = False
                ApplyStyleSheet(objfrmAdjustmentPercentage, objfrmAdjustmentPercentage.Name, "Form")
                objfrmAdjustmentPercentage.dblNetGrossTotal = txtNetGrossTotal.Text
                objfrmAdjustmentPercentage.ShowDialog()
                AdjustmentPercentage = objfrmAdjustmentPercentage.AdjustmentAmount
                txtAdjustment.Text = Format(Math.Round(Val(IIf(AdjustmentPercentage = 0, txtAdjustment.Text.Replace(",", ""), AdjustmentPercentage)), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                objfrmAdjustmentPercentage = Nothing
                txtAdjustment.Focus()
                txtAdjustment.SelectAll()
            End If
            GetNetTotalValue()
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Recalculates the totals on every change to the adjustment and shows a negative adjustment in
    ''' red.
    ''' </summary>
    Private Sub txtAdjustment_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdjustment.TextChanged
        Try
            GetNetTotalValue()
            If Val(txtAdjustment.Text) < 0 Then
                txtAdjustment.ForeColor = Color.Red
            Else
                txtAdjustment.ForeColor = Color.Black
            End If
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Serves all four navigation buttons, with the sender's name choosing the move. mIntMoveOnRow
    ''' stays within 0 to Count-1, and Previous at the first row or Next at the last returns without
    ''' reloading. A missing or empty mobjDTSales resets the form.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnLast.Click, btnNext.Click, btnPrevious.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            If IsNothing(mobjDTSales) Then
                ReSetControls("")
                Exit Sub
            Else
                If mobjDTSales.Rows.Count = 0 Then
                    ReSetControls("")
                    Exit Sub
                End If
            End If

            Dim btnTemp As Button
            Dim drSales As DataRow
            btnTemp = CType(sender, Button)
            If Not IsNothing(btnTemp) Then
                If btnTemp.Name = btnFirst.Name Then
                    mIntMoveOnRow = 0
                ElseIf btnTemp.Name = btnPrevious.Name Then
                    If mIntMoveOnRow > 0 Then
                        mIntMoveOnRow = mIntMoveOnRow - 1
                    Else
                        Exit Sub
                    End If
                ElseIf btnTemp.Name = btnNext.Name Then
                    If (mIntMoveOnRow >= 0) AndAlso (mIntMoveOnRow < (mobjDTSales.Rows.Count - 1)) Then
                        mIntMoveOnRow = mIntMoveOnRow + 1
                    Else
                        Exit Sub
                    End If
                ElseIf btnTemp.Name = btnLast.Name Then
                    mIntMoveOnRow = mobjDTSales.Rows.Count - 1
                End If
            End If
            ' On the search tab only the grid row moves. Otherwise the sale is found by the first
            ' cell of the current row. Rows.Find needs a primary key, which the UniqueConstraint
            ' created with isPrimaryKey True supplies on column 0 of mobjDTSales.
            If TabSaleAndReturn.SelectedTab.Name = TabPgSearch.Name Then
                GridEX1.Row = mIntMoveOnRow
            Else
                GridEX1.Row = mIntMoveOnRow
                Dim dtGrid As DataTable
                dtGrid = GridEX1.DataSource
                If dtGrid.Constraints.Count = 0 Then
                    Dim unq As UniqueConstraint
                    unq = New UniqueConstraint("UK", CType(mobjDTSales.Columns(0), DataColumn), True)
                    mobjDTSales.Constraints.Add(unq)
                End If
                drSales = dtGrid.Rows.Find(GridEX1.GetRow.Cells(0).Text)
                ShowSalesMasterInfo(drSales, "")
                ' A sale opens in Edit mode; one with an External RefID also has New enabled
                ' after it.
                If IsDBNull(drSales.Item("External RefID")) Then
                    ApplySecurity(EnumDataMode.Edit, "")
                Else

                    ApplySecurity(EnumDataMode.Edit, "")
                    btnNew.Enabled = True
                End If
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Total rows are left untouched. Record rows get column 16 reformatted to the amount decimals,
    ''' a 1-based row number in column 0, and the column 17 caption taken from dvForDeleteButon in
    ''' the gstrSystemLanguage column, with "Delete" as the fallback.
    ''' </summary>
    Private Sub grdSaleReturn_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdSaleReturn.FormattingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                Exit Sub
            ElseIf e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                e.Row.Cells(16).Text = Format(Val(e.Row.Cells(16).Text.Replace(",", "")), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                e.Row.Cells(0).Text = e.Row.RowIndex + 1
                If dvForDeleteButon.Count > 0 Then
                    e.Row.Cells(17).Text = dvForDeleteButon(0)(gstrSystemLanguage).ToString
                Else
                    e.Row.Cells(17).Text = "Delete"
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The employee name is shown only for a positive EmployeeID, and the box is cleared otherwise.
    ''' </summary>
    Private Sub txtEmployeeCode_GetEmployee(ByVal sender As Zenbevel.uiCtrlEmployeeCode) Handles txtEmployeeCode.GetEmployee
        Try
            If txtEmployeeCode.EmployeeID > 0 Then
                txtEmployeeName.Text = txtEmployeeCode.EmployeeName
            Else
                txtEmployeeName.Text = ""
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Strips commas and rounds the quantity to gintQtyRound decimals, so "1,234.5" with 2 becomes
    ''' "1234.50". The numeric check uses the text as captured before that reformatting. Non-blank
    ''' text that is not numeric cancels validation, which keeps focus on the box, shows a message
    ''' and resets the quantity to 1.
    ''' </summary>
    Private Sub txtProductQty_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtProductQty.Validating
        Try
            Dim strQty As String = txtProductQty.Text.Replace(",", "")
            txtProductQty.Text = Format(Math.Round(Val(strQty), gintQtyRound), IIf(gintQtyRound = 0, "", "########0." & New String("0", gintQtyRound)))
            If strQty.Trim <> "" AndAlso Not IsNumeric(strQty) Then
                e.Cancel = True
                ShowErrorMessage(GetMessageString("gMsgQtyNumericValidation"))
                txtProductQty.Text = 1
                Exit Sub
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub chkHold_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHold.CheckedChanged
        Try
            ' The product control's AllowHold setting follows the hold checkbox.
            txtProductCode.AllowHold = chkHold.Checked
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The cancel button deletes the held record. Hold saves a new record when mintPkHoldingId is 0
    ''' and updates the existing one otherwise. A failed save or update exits before the refresh, so
    ''' the entered sale stays on screen. Both paths then reload the held list and reset the form.
    ''' </summary>
    Private Sub btnHold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHold.Click, btnIHCancel.Click
        Try
            Dim btnTemp As Button
            btnTemp = CType(sender, Button)
            If btnTemp.Name = btnIHCancel.Name Then
                Delete("For Holding")
                GetAllRecords("For Holding")
            ElseIf btnTemp.Name = btnHold.Name Then
                If mintPkHoldingId = 0 Then
                    If Save("For Holding") = False Then
                        Exit Sub
                    End If
                Else
                    If Update("For Holding") = False Then
                        Exit Sub
                    End If
                End If
            End If
            GetAllRecords("For Holding")
            ReSetControls("")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
