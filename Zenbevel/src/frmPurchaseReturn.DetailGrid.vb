' Handles the detail side of a purchase-return screen. It loads the return selected in the list
' grid grdAllRecords into the header controls and the item grid grdDtlRecords. Products can be
' added one by one from uiCtrlProductCode, or a whole purchase invoice's lines can be loaded at
' once. Each load path rebinds grdDtlRecords, calls RetrieveStructure and then
' ApplyDetailGridSettings, which indexes columns by DtlGridEnum position and copies the grid's
' Total sum into txtReturnAmount. Form fields such as intPkId, invoice_id, Mode and PrevRetDate
' are set here, and the button handlers route each action by comparing the sender's Name.
Imports Utility
Imports Janus.Windows.GridEX
Imports Microsoft.Reporting.WinForms
Imports DAL
Partial Public Class frmPurchaseReturn
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface

#Region "Search Grid records"


    ''' <summary>
    ''' Copies the current list row into the header controls and reloads that return's detail lines.
    ''' Condition "ButtonClick" is the only value that lets it run while tab index 1 is selected;
    ''' the navigation and Cancel handlers call it with no argument.
    ''' </summary>
    Private Sub ShowDetail(Optional ByVal Condition As String = "")
        'Part of search records
        Try
            ' Exit sub for the 0 records
            If grdAllRecords.RowCount = 0 Then

                ' With no rows in the list there is nothing to show, so the controls are reset
                ' through ReSetControls and nothing is loaded.
                ReSetControls("")
                Exit Sub

            End If

            ' While tab index 1 is selected, every call that does not pass "ButtonClick" leaves
            ' the controls as they are.
            If TabPurchaseReturn.SelectedIndex = 1 And Condition <> "ButtonClick" Then Exit Sub


            'If Row contains the Invoice distribution total then top off row
            If grdAllRecords.GetRow.RowType = RowType.TotalRow Then grdAllRecords.Row = grdAllRecords.Row - 1


            ' Columns of the list row: 0 key, 1 return no., 2 return date, 4 return amount, 5
            ' invoice id (the note the report prints), 6 batch no., 7 invoice no., 8 invoice
            ' date, 9 invoice batch no., 10 invoice amount, 11 supplier, 12 comments.
            intPkId = IIf(IsDBNull(grdAllRecords.GetValue(0).ToString), 0, Convert.ToInt32(grdAllRecords.GetValue(0).ToString))
            ' Val returns 0 for empty or non-numeric text, so a blank invoice id cell gives
            ' invoice_id 0 instead of raising an error.
            invoice_id = Val("" & grdAllRecords.GetValue(5))
            ' Changing the supplier selection raises cboSupplier_SelectedIndexChanged, which
            ' refills cboPurchaseInv with that supplier's invoices.
            cboSupplier.SelectedValue = IIf(IsDBNull(grdAllRecords.GetValue(11).ToString), "", grdAllRecords.GetValue(11))
            txtBatchNo.Text = IIf(IsDBNull(grdAllRecords.GetValue(6).ToString), "", grdAllRecords.GetValue(6).ToString)
            ' The invoice date is assigned only when the cell has text, so an empty date leaves
            ' dtpDate at its previous value; dtpDate is also a key for RetrieveRecord below.
            If IsDBNull(grdAllRecords.GetValue(8).ToString) = False Then
                If grdAllRecords.GetValue(8).ToString <> "" Then
                    dtpDate.Value = grdAllRecords.GetValue(8).ToString
                End If
            End If

            dtpReturnDate.Value = IIf(IsDBNull(grdAllRecords.GetValue(2).ToString), "", grdAllRecords.GetValue(2).ToString)
            ' PrevRetDate holds the return date as it was loaded, before the user can change
            ' dtpReturnDate.
            PrevRetDate = dtpReturnDate.Value

            txtComments.Text = IIf(IsDBNull(grdAllRecords.GetValue(12).ToString), "", grdAllRecords.GetValue(12).ToString)
            txtInvoiceNo.Text = IIf(IsDBNull(grdAllRecords.GetValue(7).ToString), "", grdAllRecords.GetValue(7).ToString)
            ' Val then rounding to two places, e.g. "1234.567" shows as 1234.57 and a blank cell
            ' as 0.
            txtInvoiceAmount.Text = Math.Round(Val((IIf(IsDBNull(grdAllRecords.GetValue(10).ToString), "", grdAllRecords.GetValue(10).ToString))), 2)
            txtPurchaseReturnNo.Text = IIf(IsDBNull(grdAllRecords.GetValue(1).ToString), "", grdAllRecords.GetValue(1).ToString)
            ' Math.Abs shows the return amount as positive even when it is stored negative, e.g.
            ' -250.5 displays as 250.5.
            txtReturnAmount.Text = Math.Abs(Val(IIf(IsDBNull(grdAllRecords.GetValue(4).ToString), "", grdAllRecords.GetValue(4).ToString)))
            txtInvBatchNo.Text = IIf(IsDBNull(grdAllRecords.GetValue(9).ToString), "", grdAllRecords.GetValue(9).ToString)

            ' Clears the product entry so a stale code is not added to the return just loaded.
            uiCtrlProductCode.ProductCode = String.Empty
            uiCtrlProductCode.Text = String.Empty



            'Detail section
            Dim dtRecord As DataTable = New PurchaseReturnDAL().RetrieveRecord(gObjUserInfo.ShopInfo.ShopID, Val(txtBatchNo.Text), dtpDate.Value)
            ' The detail lines are fetched by shop, the return batch number and the invoice date
            ' just placed in the controls, not by intPkId.
            grdDtlRecords.DataSource = dtRecord
            ' RetrieveStructure rebuilds the columns from the new table so the DtlGridEnum
            ' positions match before the settings are applied.
            grdDtlRecords.RetrieveStructure()
            ' List column 13 chooses the mode: False gives Edit and any other value gives
            ' FillDetail.
            Mode = IIf(grdAllRecords.GetValue(13) = False, EnumDataMode.Edit, EnumDataMode.FillDetail) 'Put grid on edit mode
            btnReportNew.Enabled = True
            ' Besides formatting, this refreshes txtReturnAmount from the new total row.
            ApplyDetailGridSettings()

            If grdDtlRecords.RecordCount > 0 Then
                ' Security rules for the chosen mode are applied only when the return has at least
                ' one detail line.
                ApplySecurity(Mode, "")
            End If


Open_Error:
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Walks every detail row from the first and returns True as soon as a ReturnRate is zero; Val
    ''' also counts a blank rate as 0. It returns False when all rates are non-zero or the grid is
    ''' empty, and on an exception the message is shown and the result keeps its default False.
    ''' </summary>
    Private Function ZeroRate() As Boolean
        Try
            If grdDtlRecords.RecordCount > 0 Then grdDtlRecords.MoveFirst()

            ' Each pass moves the current row, so the grid ends on the zero-rate row or past the
            ' last row.
            For RecordCount As Integer = 0 To grdDtlRecords.RecordCount - 1
                If Val(grdDtlRecords.GetValue(DtlGridEnum.ReturnRate)) = 0.0 Then
                    ZeroRate = True
                    Exit Function
                End If
                grdDtlRecords.MoveNext()
            Next
            ZeroRate = False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Function


#End Region


#Region "Detail Grid relate Function"

    'Fetch Detail records
    Public Sub GetDetailRecords()
        ' 6 is the value of a Yes answer, so when the duplicate prompt is switched off an existing
        ' line's quantity is increased without asking.
        Dim intResponse As Integer = 6
        Dim dtbDetail As DataTable
        Try

            'Check Whether the same product exists or not
            If grdDtlRecords.RecordCount > 0 Then grdDtlRecords.MoveFirst()

            For Count As Integer = 0 To grdDtlRecords.RecordCount - 1
                ' Column 1 is ProductItemID; a product already in the grid is matched by its item
                ' id.
                If Me.uiCtrlProductCode.ProductItemID = CInt(grdDtlRecords.GetValue(1).ToString) Then
                    If CBool(GetSystemConfigurationValue("IsShowMessageonduplicateEntry")) Then
                        ' The answer is stored in intResponse and compared with vbYes below; a No
                        ' answer adds nothing.
                        intResponse = MessageBox.Show(GetMessageString("gMsgPrdAlreadyExistsGRN") & grdDtlRecords.GetValue(DtlGridEnum.Quantity) & "," & GetMessageString("gMsgAddMoreQty"), GetMessageString("gMsgConfirmation"), MessageBoxButtons.YesNo)
                    End If
                    If intResponse = vbYes Then
                        ' Adds the scanned quantity, or 1 when it is 0 or less: an existing 3 with
                        ' Qty 0 becomes 4, and with Qty 2 becomes 5.
                        grdDtlRecords.SetValue(DtlGridEnum.Quantity, grdDtlRecords.GetValue(DtlGridEnum.Quantity) + IIf(Me.uiCtrlProductCode.Qty > 0, Me.uiCtrlProductCode.Qty, 1))
                        ' Total is recomputed from the new quantity, e.g. 5 × 12.5 gives 62.5.
                        grdDtlRecords.SetValue(DtlGridEnum.Total, grdDtlRecords.GetValue(DtlGridEnum.Quantity) * grdDtlRecords.GetValue(DtlGridEnum.ReturnRate))
                        grdDtlRecords.Refresh()

                        ' The text of the total row's Total cell is used, so it carries the grid's
                        ' amount format.
                        txtReturnAmount.Text = grdDtlRecords.GetTotalRow.Cells(DtlGridEnum.Total).Text

                    End If
                    ' For a duplicate product, whether the answer is Yes or No, no new row is
                    ' fetched.
                    Exit Sub

                End If
                grdDtlRecords.MoveNext()
            Next

            ' The product control's code, item, product, size and combination values, together
            ' with the invoice date and shop, select the row to add.
            dtbDetail = New PurchaseReturnDAL().GetDetail(uiCtrlProductCode.Text, uiCtrlProductCode.ProductItemID, uiCtrlProductCode.ProductID, uiCtrlProductCode.SizeCode, uiCtrlProductCode.CombinitionCode, dtpDate.Value, gObjUserInfo.ShopInfo.ShopID, 0, "")

            ' For any language other than English (US), each fetched row's Delete text is replaced
            ' with the dictionary entry for btnGridDelete in gstrSystemLanguage; English keeps the
            ' text from the query.
            If gstrSystemLanguage <> EnumLanguagConstants.ENGL_US.ToString Then
                Dim drView As DataView
                If dtbDetail.Rows.Count > 0 Then
                    drView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.dtDictionary.ToString), DataTable), "[Control Type] = 'DataDictionary' AND [Control Name] ='btnGridDelete'", "")
                    For Each dtRow As DataRow In dtbDetail.Rows
                        dtRow.Item("Delete") = drView(0).Item(gstrSystemLanguage).ToString
                    Next

                End If
            End If

            ' Only outside PO mode does the first fetched row take the scanned quantity and its
            ' total, e.g. Qty 4 at rate 10 gives Total 40.
            If dtbDetail.Rows.Count > 0 And blnFromPO = False Then
                'Fill quantity automatically
                dtbDetail.Rows(0).Item(DtlGridEnum.Quantity) = uiCtrlProductCode.Qty
                dtbDetail.Rows(0).Item(DtlGridEnum.Total) = uiCtrlProductCode.Qty * dtbDetail.Rows(0).Item(DtlGridEnum.ReturnRate)

            End If

            Dim dtbTemp As New DataTable
            ' The first product binds the fetched table directly as the grid's source.
            If grdDtlRecords.RowCount = 0 Then ' Bind the product for the first time
                grdDtlRecords.DataSource = dtbDetail

            ElseIf dtbDetail.Rows.Count = 0 Then 'return for the no grid updation

                ' When nothing was found the grid and its structure are left unchanged.
                Exit Sub
            Else

                ' ImportRow copies only the first fetched row into the table already bound, and
                ' rebinding makes the grid show the added line.
                dtbTemp = grdDtlRecords.DataSource
                dtbTemp.ImportRow(dtbDetail.Rows(0))
                grdDtlRecords.DataSource = dtbTemp
            End If

            ' Rebuilding the structure and settings also refreshes txtReturnAmount with the new
            ' total.
            grdDtlRecords.RetrieveStructure()
            ApplyDetailGridSettings()

            ' Moves to the last row so the line just appended becomes current.
            If grdDtlRecords.RecordCount > 1 Then grdDtlRecords.MoveLast()

GetDetailRecordsError:
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    'Shows the detail records according to the table selection
    Public Sub GetDetailRecordsByInvoice()
        'Fetch Detail record according to invoice number input
        'Invoice no. or Batch no. will be input from user interface.
        'If invoice no. is provided then use GetInvoiceInfo to fetch batch no. and then fetch detail records which is also implemeted in GetDetailRecordsByInvoice
        'If Batch no. is provided just use fetch detail records which is also implemeted in GetDetailRecordsByInvoice


        Dim dtbDetail As New DataTable
        Dim drView As DataView 'Added for language
        Dim dtRow As DataRow
        Try
            ' Fills txtInvBatchNo from the chosen invoice first; if the combo shows the
            ' placeholder or no invoice is found, the batch number already in the box is used.
            GetInvoiceInfo()
            'Clear the data grid structure to load product columns
            grdDtlRecords.ClearStructure()

            ' Loads every line of the invoice batch and replaces the grid contents, whereas
            ' GetDetailRecords appends one product at a time.
            dtbDetail = New PurchaseReturnDAL().GetDetail(Val(txtInvBatchNo.Text), gObjUserInfo.ShopInfo.ShopID)

            ' Uses the same Delete-text translation as GetDetailRecords for languages other than
            ' English (US).
            If gstrSystemLanguage <> EnumLanguagConstants.ENGL_US.ToString Then

                If dtbDetail.Rows.Count > 0 Then
                    drView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.dtDictionary.ToString), DataTable), "[Control Type] = 'DataDictionary' AND [Control Name] ='btnGridDelete'", "")
                    For Each dtRow In dtbDetail.Rows
                        dtRow.Item("Delete") = drView(0).Item(gstrSystemLanguage).ToString
                    Next

                End If
            End If


            grdDtlRecords.DataSource = dtbDetail
            'Set structure for assigning attributes
            grdDtlRecords.RetrieveStructure()

            ApplyDetailGridSettings()

            ' Moves to the last line when there is more than one, as the single-product path does.
            If grdDtlRecords.RecordCount > 1 Then grdDtlRecords.MoveLast()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Looks up the invoice chosen in cboPurchaseInv for the selected supplier and copies its id,
    ''' number, amount, batch number and date into the form.
    ''' </summary>
    Public Sub GetInvoiceInfo()
        Dim dtInvoiceInfo As New DataTable
        Try
            ' The placeholder text means no invoice has been chosen, so the form is left as it is.
            If Trim(cboPurchaseInv.Text) = gstrComboZeroIndexString Then
                Exit Sub
            End If
            dtInvoiceInfo = PurchaseReturnDAL.GetInvoiceDetail(Trim(cboPurchaseInv.Text), CInt(cboSupplier.SelectedValue))

            ' When no invoice matches, a message is shown and every invoice field keeps its
            ' earlier value.
            If dtInvoiceInfo.Rows.Count = 0 Then
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Exit Sub
            End If

            ' Only the first returned row is used.
            invoice_id = CInt(dtInvoiceInfo.Rows(0).Item("invoice_id"))

            txtInvoiceNo.Text = Trim(cboPurchaseInv.Text)
            txtInvoiceAmount.Text = dtInvoiceInfo.Rows(0).Item("invoice_amount")
            txtInvBatchNo.Text = dtInvoiceInfo.Rows(0).Item("batch_no")
            dtpDate.Value = dtInvoiceInfo.Rows(0).Item("invoice_date")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Rebuilds the column layout of grdDtlRecords after every rebind, because RetrieveStructure
    ''' recreates the columns with default settings.
    ''' </summary>
    Public Sub ApplyDetailGridSettings(Optional ByVal Condition As String = "")
        '***********************************************************************************************
        'Apply Grid Setting for Detail Grid
        'Called Location
        'While After AssignValues or FillGrid Settings 
        '***********************************************************************************************
        Try

            Dim i As Integer

            ' Every column is hidden and its format cleared first, so only the columns listed
            ' below are shown and any other column from the query stays hidden.
            For i = 0 To grdDtlRecords.RootTable.Columns.Count - 1
                grdDtlRecords.RootTable.Columns(i).FormatString = ""
                grdDtlRecords.RootTable.Columns(i).Visible = False
            Next


            grdDtlRecords.RootTable.Columns(DtlGridEnum.ProductDescription).Visible = True

            ' ShopName follows chkProductDetail, and BatchNo and MRP follow it only when
            ' product_code_only is exactly "False".
            grdDtlRecords.RootTable.Columns(DtlGridEnum.ShopName).Visible = chkProductDetail.Checked
            If GetSystemConfigurationValue("product_code_only") = "False" Then
                grdDtlRecords.RootTable.Columns(DtlGridEnum.BatchNo).Visible = chkProductDetail.Checked
                grdDtlRecords.RootTable.Columns(DtlGridEnum.MRP).Visible = chkProductDetail.Checked
            End If
            grdDtlRecords.RootTable.Columns(DtlGridEnum.Quantity).Visible = True
            ' gintQtyRound sets the decimals: with 2 the format is "###,###,##0.00", so 1234.5
            ' shows as 1,234.50; with 0 no decimals are shown.
            grdDtlRecords.RootTable.Columns(DtlGridEnum.Quantity).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdDtlRecords.RootTable.Columns(DtlGridEnum.Quantity).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))

            grdDtlRecords.RootTable.Columns(DtlGridEnum.Amount).Visible = True
            grdDtlRecords.RootTable.Columns(DtlGridEnum.Amount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdDtlRecords.RootTable.Columns(DtlGridEnum.Amount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

            grdDtlRecords.RootTable.Columns(DtlGridEnum.ReturnRate).Visible = True
            grdDtlRecords.RootTable.Columns(DtlGridEnum.ReturnRate).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdDtlRecords.RootTable.Columns(DtlGridEnum.ReturnRate).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

            grdDtlRecords.RootTable.Columns(DtlGridEnum.Total).Visible = True
            grdDtlRecords.RootTable.Columns(DtlGridEnum.Total).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdDtlRecords.RootTable.Columns(DtlGridEnum.Total).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

            grdDtlRecords.RootTable.Columns(DtlGridEnum.ExpiryDate).Visible = True
            grdDtlRecords.RootTable.Columns(DtlGridEnum.Remove).Visible = True
            ' Item weight is shown only when EnableShowItemsweight is exactly "True".
            grdDtlRecords.RootTable.Columns(DtlGridEnum.ItemWeight).Visible = IIf(GetSystemConfigurationValue("EnableShowItemsweight") = "True", True, False)

            grdDtlRecords.RootTable.Columns(DtlGridEnum.ProductDescription).Width = 130
            grdDtlRecords.RootTable.Columns(DtlGridEnum.ShopName).Width = 220
            grdDtlRecords.RootTable.Columns(DtlGridEnum.BatchNo).Width = 60
            grdDtlRecords.RootTable.Columns(DtlGridEnum.MRP).Width = 75
            grdDtlRecords.RootTable.Columns(DtlGridEnum.Amount).Width = 75
            grdDtlRecords.RootTable.Columns(DtlGridEnum.ReturnRate).Width = 75
            grdDtlRecords.RootTable.Columns(DtlGridEnum.Quantity).Width = 75
            grdDtlRecords.RootTable.Columns(DtlGridEnum.Total).Width = 90
            grdDtlRecords.RootTable.Columns(DtlGridEnum.ExpiryDate).Width = 150
            grdDtlRecords.RootTable.Columns(DtlGridEnum.Remove).Width = 75

            ' set Grid column ReadOnly property
            For i = 0 To grdDtlRecords.RootTable.Columns.Count - 1
                ' Every column is made non-selectable; then only Quantity, ExpiryDate, ReturnRate
                ' and Remove, plus Amount when blnEditablePrice is set, are made selectable again.
                grdDtlRecords.RootTable.Columns(i).Selectable = False
            Next

            grdDtlRecords.RootTable.Columns(DtlGridEnum.Quantity).Selectable = True
            grdDtlRecords.RootTable.Columns(DtlGridEnum.ExpiryDate).Selectable = True
            grdDtlRecords.RootTable.Columns(DtlGridEnum.ReturnRate).Selectable = True
            grdDtlRecords.RootTable.Columns(DtlGridEnum.ReturnRate).CellStyle.BackColor = gobjRequiredFieldtBKColor
            If blnEditablePrice = True Then
                grdDtlRecords.RootTable.Columns(DtlGridEnum.Amount).Selectable = True
                grdDtlRecords.RootTable.Columns(DtlGridEnum.Amount).CellStyle.BackColor = gobjRequiredFieldtBKColor
            End If
            grdDtlRecords.RootTable.Columns(DtlGridEnum.Quantity).CellStyle.BackColor = gobjRequiredFieldtBKColor
            grdDtlRecords.RootTable.Columns(DtlGridEnum.ExpiryDate).CellStyle.BackColor = gobjRequiredFieldtBKColor
            grdDtlRecords.RootTable.Columns(DtlGridEnum.Remove).Selectable = True
            grdDtlRecords.RootTable.Columns(DtlGridEnum.Remove).ButtonStyle = ButtonStyle.AlwaysButton

            ' Summing Total and Quantity produces the total row that txtReturnAmount and the other
            ' methods read.
            grdDtlRecords.RootTable.Columns(DtlGridEnum.Total).AggregateFunction = AggregateFunction.Sum
            grdDtlRecords.RootTable.Columns(DtlGridEnum.Quantity).AggregateFunction = AggregateFunction.Sum

            txtReturnAmount.Text = grdDtlRecords.GetTotalRow.Cells(DtlGridEnum.Total).Text
            grdDtlRecords.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor

            ' Captions are applied last, after the columns exist with their final settings.
            ApplyGridCaptions(Me.Name, "grddtlRecords", grdDtlRecords, "")

ApplyDetailGridSettingsError:

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region


#Region "Detail Grid related Events"

    ''' <summary>
    ''' Each product the product control supplies is added as a line or added onto an existing
    ''' line's quantity. Focus then moves to chkHoldProduct unless chkKeepFocus is checked.
    ''' </summary>
    Private Sub uiCtrlProductCode_GetProduct(ByVal sender As uiCtrlProductCode) Handles uiCtrlProductCode.GetProduct

        Try
            GetDetailRecords()
            If chkKeepFocus.Checked = False Then
                chkHoldProduct.Focus()


            End If
ProductGotError:

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub grdDtlRecords_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdDtlRecords.CellUpdated
        Try
            ' Whichever cell was edited, the current row's Total is recomputed as Quantity ×
            ' ReturnRate, e.g. 3 × 20 gives 60.
            grdDtlRecords.SetValue(DtlGridEnum.Total, grdDtlRecords.GetValue(DtlGridEnum.Quantity) * grdDtlRecords.GetValue(DtlGridEnum.ReturnRate))
            grdDtlRecords.Refresh()
            ' UpdateData commits the edit to the bound table before the total row is read.
            grdDtlRecords.UpdateData()
            txtReturnAmount.Text = grdDtlRecords.GetTotalRow.Cells(DtlGridEnum.Total).Text
UpdateError:

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same visibility rule as ApplyDetailGridSettings without rebuilding the grid;
    ''' when product_code_only is not "False", BatchNo and MRP are hidden explicitly.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        Try
            grdDtlRecords.RootTable.Columns(DtlGridEnum.ShopName).Visible = chkProductDetail.Checked
            If GetSystemConfigurationValue("product_code_only") = "False" Then
                grdDtlRecords.RootTable.Columns(DtlGridEnum.BatchNo).Visible = chkProductDetail.Checked
                grdDtlRecords.RootTable.Columns(DtlGridEnum.MRP).Visible = chkProductDetail.Checked
            Else
                grdDtlRecords.RootTable.Columns(DtlGridEnum.BatchNo).Visible = False
                grdDtlRecords.RootTable.Columns(DtlGridEnum.MRP).Visible = False
            End If

CheckedChangedGotError:
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


#End Region


#Region "Combo Box Related Events"

    Private Sub cboSupplierRecords_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSupplierRecords.SelectedIndexChanged
        Try
            ' The list is reloaded for the new supplier only while tab index 1 is selected.
            If TabPurchaseReturn.SelectedIndex = 1 Then GetAllRecords("") ' Get the Supplier Record the supplier ComboBox


SelectedIndexChangeGotError:

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region


#Region "Save , Update, Delete related events"

    ''' <summary>
    ''' One handler serves six buttons and picks the action by the sender's Name. The Finally block
    ''' clears mobjModel after every click, whether the action succeeds or fails.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnUpdate.Click, btnNew.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Dim objButtonClick As Button
        Try

            objButtonClick = CType(sender, Button)

            If objButtonClick.Name = btnNew.Name Then
                ReSetControls("")
            ElseIf objButtonClick.Name = btnSave.Name Then
                Save("")
            ElseIf objButtonClick.Name = btnUpdate.Name Then
                Update("")
            ElseIf objButtonClick.Name = btnDelete.Name Then
                Delete("")
            ElseIf objButtonClick.Name = btnCancel.Name Then
                ' Cancel reloads the list and redisplays the current row; because no "ButtonClick"
                ' is passed, the detail is not reloaded while tab index 1 is selected.
                GetAllRecords("")
                ShowDetail()
            ElseIf objButtonClick.Name = btnExit.Name Then
                Me.Close()
            End If

SaveClickError:

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            mobjModel = Nothing
        End Try
    End Sub

#End Region


#Region "First, Next , Previous, Last Button Event"


    ''' <summary>
    ''' Navigation moves the list row; Previous stops at row 0 and Next stops at the last row, and
    ''' ShowDetail then loads the row that is current.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click, btnNext.Click, btnLast.Click, btnFirst.Click
        Try
            Dim objButtonClick As Button

            'Check Grid Records
            If grdAllRecords.RowCount = 0 Then Exit Sub

            objButtonClick = CType(sender, Button)

            If objButtonClick.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf objButtonClick.Name = btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then grdAllRecords.Row -= 1
            ElseIf objButtonClick.Name = btnNext.Name Then
                If grdAllRecords.Row < grdAllRecords.RowCount - 1 Then grdAllRecords.Row += 1
            ElseIf objButtonClick.Name = btnLast.Name Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If

            ShowDetail()


FirstClickevent:

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Each supplier change reloads that supplier's invoices into cboPurchaseInv with a placeholder
    ''' row at the top.
    ''' </summary>
    Private Sub cboSupplier_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSupplier.SelectedIndexChanged
        Dim dtInvoice As DataTable
        Dim dr As DataRow

        Try
            'Fill the supplier's purchase invoices
            dtInvoice = New PurchaseReturnDAL().GetInvoices(CInt(cboSupplier.SelectedValue), gObjUserInfo.ShopInfo.ShopID, "")
            cboPurchaseInv.ValueMember = "invoice_id"
            cboPurchaseInv.DisplayMember = "invoice_no"

            dr = dtInvoice.NewRow

            'Add blank row at top
            dr.Item("invoice_id") = 0
            dr.Item("invoice_no") = gstrComboZeroIndexString
            ' The placeholder row has invoice_id 0 and is inserted at position 0, so it is listed
            ' first.
            dtInvoice.Rows.InsertAt(dr, 0)

            'Set data source
            cboPurchaseInv.DataSource = dtInvoice
            ApplyMultiComboCaptions(Me.Name, cboPurchaseInv.Name, cboPurchaseInv)

            ' Selecting the placeholder by its text means GetInvoiceInfo treats the new supplier
            ' as having no invoice chosen.
            cboPurchaseInv.Text = gstrComboZeroIndexString
SupplierChangeError:

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The columns of the detail grid in the order PurchaseReturnDAL.GetDetail and RetrieveRecord
    ''' return them, under the names the screen uses (product name, size and colour are the detail
    ''' columns that chkProductDetail shows).
    ''' </summary>
    Private Enum DtlGridEnum
        ''' <summary>
        ''' Members count up from 0 and are used as column indexes in GetValue, SetValue and
        ''' DataRow.Item; for example ReturnRate is 8, Quantity 9 and Total 10.
        ''' </summary>
        TransactionDate
        ''' <summary>
        ''' ProductItemID is position 1, the column GetDetailRecords reads with GetValue(1) to find
        ''' duplicates.
        ''' </summary>
        ProductItemID
        ProductID
        ProductDescription
        ShopName
        BatchNo
        MRP
        Amount
        ReturnRate
        Quantity
        Total
        SizeID
        ColorID
        Comments
        ProductNumber
        SizeCode
        ColorCode
        CostType
        IsUserDefine
        ItemWeight
        ''' <summary>
        ''' Remove is displayed as a button in every row.
        ''' </summary>
        Remove
        ProductBatchNo
        ''' <summary>
        ''' ExpiryDate is position 22, the last column, and it can be edited.
        ''' </summary>
        ExpiryDate
    End Enum

End Class
