' Implements the purchase-return form's side of the shared form and report contracts. It stages
' report and barcode-label settings in the application-wide hash table, lays out the record-list
' grid, and switches buttons for each data mode. It also turns the header fields and detail grid
' into a SuppPurchaseReturn model: FillModel builds the header and hands groups of detail rows to
' FillDetail, which adds inventory lines or collects deleted item ids. Delete validates the record
' on display, deletes it and reloads both grids while keeping the detail row position. Rights come
' from mobjControlList, where a missing entry for a button name counts as no right to that action.
Imports Utility.Utility
Imports System.Data.SqlClient
Partial Public Class frmPurchaseReturn
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface

#Region "Function to add parameters for Barcode to Hash Table"
    ''' <summary>
    ''' Stores two tables in gObjMyAppHashTable: report data (the label report path plus print and
    ''' export rights as the strings "True" or "False") and the page margins. Hashtable.Add throws
    ''' on a duplicate key, so a call made while earlier entries are still present fails at that
    ''' Add, and the Catch only shows the message.
    ''' </summary>
    Public Sub FunAddBarCodePramaters(ByVal isPrintPreview As Boolean, ByVal LeftMargin As Double, ByVal RightMargin As Double, ByVal TopMargin As Double)
        Try
            Dim myHashTable As New Hashtable
            Dim myHashMarginTable As New Hashtable
            myHashTable.Add("ReportPath", "\Purchase\rptZebraLabels.rpt")
            If mobjControlList.Item("btnPrint") Is Nothing Then
                myHashTable.Add("PrintRights", "False")
            Else
                myHashTable.Add("PrintRights", "True")
            End If

            If mobjControlList.Item("btnExport") Is Nothing Then
                myHashTable.Add("ExportRights", "False")
            Else
                myHashTable.Add("ExportRights", "True")
            End If
            ' The "Print Option" key marks direct printing. For example, with isPrintPreview True
            ' the margin table holds only the three margin entries, and that missing key means
            ' preview.
            If isPrintPreview = False Then
                myHashMarginTable.Add("Print Option", "P")
            End If
            myHashMarginTable.Add("Left Margin", LeftMargin)
            myHashMarginTable.Add("Right Margin", RightMargin)
            myHashMarginTable.Add("Top Margin", TopMargin)
            ' Report data is added before the margins, so if this Add throws, the margin table is
            ' never stored.
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.ReportDataConst, myHashTable)
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.BarCodeMarginsConst, myHashMarginTable)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Function to add parameters to Hash Table"
    ''' <summary>
    ''' Builds the parameter table for the purchase report. It takes the invoice id from the current
    ''' mobjModel, quantity rounding and the header and address flags, and reads the company name
    ''' and address from system configuration.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Try
            Dim myHashTable As New Hashtable
            ' The value is 0 when product_code_only equals "true" in any letter case. Any other
            ' value, including no value, gives 1.
            myHashTable.Add("@Flag", IIf(UCase(GetSystemConfigurationValue("product_code_only")) = "TRUE", 0, 1))
            ' mobjModel must already hold the return being reported, because its invoice_id is
            ' what gets passed.
            myHashTable.Add("@PoIds", mobjModel.invoice_id)
            myHashTable.Add("blnEnablePointInQty", gintQtyRound)
            myHashTable.Add("ReportPath", "\Purchase\crptPurchase.rpt")
            ' Convert.ToBoolean on a string accepts only "True" or "False" (any case). Other text
            ' throws FormatException, and the Catch then reports it, so the report data is never
            ' stored.
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Header").ToString()) = True Then
                myHashTable.Add("ShowHeader", True)
            Else
                myHashTable.Add("ShowHeader", False)
            End If
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Address").ToString()) = True Then
                myHashTable.Add("ShowAddress", True)
            Else
                myHashTable.Add("ShowAddress", False)
            End If
            myHashTable.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
            myHashTable.Add("StrCompanyAddress", GetSystemConfigurationValue("Company_Address"))
            If mobjControlList.Item("btnPrint") Is Nothing Then
                myHashTable.Add("PrintRights", "False")
            Else
                myHashTable.Add("PrintRights", "True")
            End If
            If mobjControlList.Item("btnExport") Is Nothing Then
                myHashTable.Add("ExportRights", "False")
            Else
                myHashTable.Add("ExportRights", "True")
            End If
            ' Same duplicate-key rule as the barcode parameters: an existing ReportDataConst entry
            ' makes this Add throw.
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.ReportDataConst, myHashTable)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


#End Region

#Region "Interface Members"

    ''' <summary>
    ''' Has no body, so callers receive Nothing as the criteria string.
    ''' </summary>
    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function

    ''' <summary>
    ''' First hides and unformats every column. It then applies the stored captions and shows a
    ''' fixed set of columns chosen by ordinal position, so this depends on the column order of the
    ''' bound data.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            For intCnt As Integer = 0 To grdAllRecords.RootTable.Columns.Count - 1
                grdAllRecords.RootTable.Columns(intCnt).FormatString = ""
                grdAllRecords.RootTable.Columns(intCnt).Visible = False
            Next

            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

            ' Column 8 shows a date only, while column 2 adds a 12-hour time with seconds.
            grdAllRecords.RootTable.Columns(8).FormatString = gstrDisplayDateFormat
            grdAllRecords.RootTable.Columns(2).FormatString = gstrDisplayDateFormat & " hh:mm:ss tt"
            ' With gintAmountRound = 2 the format is "###,###,##0.00", so 1234.5 shows as
            ' "1,234.50". With 0 there is no decimal part.
            grdAllRecords.RootTable.Columns(10).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(4).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(7).Visible = True
            grdAllRecords.RootTable.Columns(8).Visible = True
            grdAllRecords.RootTable.Columns(1).Visible = True
            grdAllRecords.RootTable.Columns(4).Visible = True
            grdAllRecords.RootTable.Columns(6).Visible = True
            grdAllRecords.RootTable.Columns(10).Visible = True
            grdAllRecords.RootTable.Columns(2).Visible = True
            grdAllRecords.RootTable.Columns(3).Visible = True
            ' Quantity column 3 uses gintQtyRound the same way, for both its cells and its total.
            grdAllRecords.RootTable.Columns(3).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(3).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(4).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            ' Turns on the total row and sums quantity column 3 and amount column 4, using the
            ' total formats set just above.
            grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
            grdAllRecords.RootTable.Columns(3).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(4).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(14).Visible = True
            ' Runs after captions and visibility, so every column, hidden or not, ends at width
            ' 100.
            For intCnt As Integer = 0 To grdAllRecords.RootTable.Columns.Count - 1
                grdAllRecords.RootTable.Columns(intCnt).Width = 100
            Next
            grdAllRecords.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Enables buttons by mode. View locks all editing. New_Rec disables the grid so the selection
    ''' cannot change during entry. Update enables update, delete and report according to rights.
    ''' Undo goes back to browsing. Modes are compared by enum name.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            If Mode.ToString = EnumDataMode.View.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                ' View mode sets the navigation buttons as if in Update mode, so browsing stays
                ' possible while editing is locked.
                SetNavigationButtons(EnumDataMode.Update, "")
                grdAllRecords.Enabled = True
            ElseIf Mode.ToString = EnumDataMode.New_Rec.ToString Then
                btnNew.Enabled = False
                ' Save is offered only when the user holds the btnSave right.
                If mobjControlList.Item("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                SetNavigationButtons(Mode, "")
                grdAllRecords.Enabled = False
                If mobjControlList.Item("btnPrint") Is Nothing Then
                    UiCtrlGridBar1.btnPrint.Enabled = False
                    UiCtrlGridBar2.btnPrint.Enabled = False
                Else
                    UiCtrlGridBar1.btnPrint.Enabled = True
                    UiCtrlGridBar2.btnPrint.Enabled = True
                End If
                If mobjControlList.Item("btnExport") Is Nothing Then
                    UiCtrlGridBar1.btnExport.Enabled = False
                    UiCtrlGridBar2.btnExport.Enabled = False
                Else
                    UiCtrlGridBar1.btnExport.Enabled = True
                    UiCtrlGridBar2.btnExport.Enabled = True
                End If
            ElseIf Mode.ToString = EnumDataMode.Update.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                If mobjControlList.Item("btnUpdate") Is Nothing Then
                    btnUpdate.Enabled = False
                Else
                    btnUpdate.Enabled = True
                End If
                If mobjControlList.Item("btnDelete") Is Nothing Then
                    btnDelete.Enabled = False
                Else
                    btnDelete.Enabled = True
                End If
                btnCancel.Enabled = False
                ' In Update mode the print right also controls btnReportNew, together with both
                ' grid bars.
                If mobjControlList.Item("btnPrint") Is Nothing Then
                    btnReportNew.Enabled = False

                    UiCtrlGridBar1.btnPrint.Enabled = False
                    UiCtrlGridBar2.btnPrint.Enabled = False
                Else
                    btnReportNew.Enabled = True
                    UiCtrlGridBar1.btnPrint.Enabled = True
                    UiCtrlGridBar2.btnPrint.Enabled = True
                End If
                If mobjControlList.Item("btnExport") Is Nothing Then
                    UiCtrlGridBar1.btnExport.Enabled = False
                    UiCtrlGridBar2.btnExport.Enabled = False
                Else
                    UiCtrlGridBar1.btnExport.Enabled = True
                    UiCtrlGridBar2.btnExport.Enabled = True
                End If

                SetNavigationButtons(Mode, "")
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()
            ElseIf Mode.ToString = EnumDataMode.Undo.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode, "")
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()
            End If
            ' Runs after every branch, so in View and Undo mode, which do not touch the grid bar,
            ' UiCtrlGridBar1 still loses print and export when the rights are missing.
            If mobjControlList.Item("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList.Item("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current return. It forces Update mode and reloads the detail if tab index 1 is
    ''' showing. It then runs the back-end delete validation and asks for confirmation with No as
    ''' the default button before DAL.PurchaseReturnDAL deletes mobjModel.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            Mode = EnumDataMode.Update
            If TabPurchaseReturn.SelectedIndex = 1 Then
                ShowDetail("ButtonClick")
            End If
            If IsValidate(EnumDataMode.Update, "BackEndDeleteValidation") = True Then
                Dim dlgResult As DialogResult = DialogResult.Yes
                dlgResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If dlgResult = DialogResult.Yes Then
                    If (New DAL.PurchaseReturnDAL().Deleted(mobjModel) = True) Then
                        Dim intPos As Integer = grdDtlRecords.Row
                        GetAllRecords("")
                        ShowDetail("")
                        ' Keeps the previous detail row index within the reloaded grid. For
                        ' example, position 5 with 4 remaining rows becomes 3. With 0 rows the
                        ' index becomes -1, and no row is set.
                        If intPos > grdDtlRecords.RowCount - 1 Then
                            intPos = grdDtlRecords.RowCount - 1
                        End If
                        If intPos >= 0 Then
                            grdDtlRecords.Row = intPos
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Loads suppliers into the entry combo and the record-filter combo. There is no Try block
    ''' here, so DAL errors reach the caller.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Dim dtrRow As DataRow
        Dim dtrRowDetailSup As DataRow
        Dim dtbTable As DataTable = (New DAL.SupplierDAL).GetAll("")

        'mention new row at 0 index
        dtrRow = dtbTable.NewRow
        dtrRow("Supplier ID") = 0
        dtrRow("Supplier Name") = gstrComboZeroIndexString
        dtbTable.Rows.InsertAt(dtrRow, 0)

        cboSupplier.DisplayMember = "Supplier Name"
        cboSupplier.ValueMember = "Supplier ID"
        cboSupplier.DataSource = dtbTable

        ' Each combo gets its own table. If both were bound to one DataTable they would share a
        ' CurrencyManager and change selection together.
        Dim dtbTableDetailSup As DataTable = (New DAL.SupplierDAL).GetAll("")
        dtrRowDetailSup = dtbTableDetailSup.NewRow
        dtrRowDetailSup("Supplier ID") = 0
        dtrRowDetailSup("Supplier Name") = gstrComboZeroIndexString
        dtbTableDetailSup.Rows.InsertAt(dtrRowDetailSup, 0)

        cboSupplierRecords.DisplayMember = "Supplier Name"
        cboSupplierRecords.ValueMember = "Supplier ID"
        cboSupplierRecords.DataSource = dtbTableDetailSup

    End Sub

    ''' <summary>
    ''' Rebuilds mobjModel from the form. Header values come from the controls, and detail rows from
    ''' the detail grid's DataTable, chosen by mode and by the GL integration settings.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Dim dtAddedTaxes As New DataTable
        Dim dtbModifiedRecords As New DataTable
        Dim dtbNewRecords As New DataTable
        Dim DateCombined As Date
        Try
            If GetSystemConfigurationValue("Shift_Type") = "1" Then
                DateCombined = dtpDate.Value.Date & " " & DAL.CBOCollectionDAL.GetServerDateTime.ToShortTimeString
            End If
            ' A new model on each call means detail lines from an earlier call are not carried
            ' over.
            mobjModel = New Model.SuppPurchaseReturn
            With mobjModel
                If Mode = EnumDataMode.New_Rec Then
                    .shop_id = gObjUserInfo.ShopInfo.ShopID
                End If
                ' New records get id 0 and a freshly issued batch number for this shop and the
                ' Return transaction type. Existing records keep intPkId and the batch number
                ' shown in the text box.
                .return_id = IIf(Mode = EnumDataMode.New_Rec, 0, intPkId)
                .invoice_id = invoice_id
                .return_batchno = IIf(Mode = EnumDataMode.New_Rec, DAL.CommonDAL.GetNextBatchNo(gObjUserInfo.ShopInfo.ShopID, EnumTransactionType.Return, Nothing), Trim(txtBatchNo.Text))
                .return_no = Trim(txtPurchaseReturnNo.Text)
                .return_date = dtpReturnDate.Value
                .prev_return_date = IIf(Mode = EnumDataMode.New_Rec, dtpReturnDate.Value.Date, PrevRetDate)
                Dim dbltempPurchaseRetAmnt As String = txtReturnAmount.Text
                ' TryParse leaves 0 when the text is not a number. The amount is then negated, so
                ' "150.75" is stored as -150.75.
                Double.TryParse(dbltempPurchaseRetAmnt, .return_amount)
                .return_amount = (.return_amount) * (-1)
                .shop_id = gObjUserInfo.ShopInfo.ShopID
                .supplier_id = CInt(cboSupplier.SelectedValue)
                .batch_type = EnumTransactionType.Return.ToString
                .comments = Trim(txtComments.Text)

                ' Drops the first character of strDeletedIds, so ",12,15" becomes "12,15".
                If Mode = EnumDataMode.Edit And strDeletedIds <> "" Then
                    .DeletedIDs = strDeletedIds.Remove(0, 1)
                End If

                ' The detail grid must be bound to a DataTable, otherwise DirectCast throws and
                ' the Catch reports the error.
                dtAddedTaxes = DirectCast(grdDtlRecords.DataSource, DataTable)

                ' For a new return, AcceptChanges marks every row Unchanged, and all rows are sent
                ' tagged "New".
                If Mode = EnumDataMode.New_Rec Then
                    dtAddedTaxes.AcceptChanges()
                    FillDetail(mobjModel, dtAddedTaxes, "New")
                Else
                    ' When the decrypted integrated_with_gl setting is "1" and
                    ' line_item_wise_integrated is "True", every row is sent again as Modified,
                    ' not only the changed ones.
                    If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" AndAlso GetSystemConfigurationValue("line_item_wise_integrated") = "True" Then
                        dtAddedTaxes.AcceptChanges()

                        FillDetail(mobjModel, dtAddedTaxes, "Modified")
                    Else
                        ' Otherwise only the changed rows are sent. GetChanges returns Nothing
                        ' when no row has that state, which is why the Nothing checks follow.
                        dtbModifiedRecords = dtAddedTaxes.GetChanges(DataRowState.Modified)
                        dtbNewRecords = dtAddedTaxes.GetChanges(DataRowState.Added)
                        If Not dtbModifiedRecords Is Nothing AndAlso dtbModifiedRecords.Rows.Count <> 0 Then
                            FillDetail(mobjModel, dtbModifiedRecords, "Modified")
                        End If
                        If Not dtbNewRecords Is Nothing AndAlso dtbNewRecords.Rows.Count <> 0 Then
                            FillDetail(mobjModel, dtbNewRecords, "Added")
                        End If
                        ' When no row was modified, the whole table is accepted and sent as
                        ' Modified.
                        If dtbModifiedRecords Is Nothing Then
                            dtAddedTaxes.AcceptChanges()
                            FillDetail(mobjModel, dtAddedTaxes, "Modified")
                        End If
                    End If
                End If


                ' Fills the activity log with the shop, the tab title as the screen name, the
                ' "Purchase" group and the current user.
                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                .ActivityLog.ScreenTitle = TabPgPurchaseReturn.Text
                .ActivityLog.LogGroup = "Purchase"
                .ActivityLog.UserID = gObjUserInfo.UserID
            End With
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Walks dtSet. With the "Modified" tag, a row whose Return Qty is 0 is not turned into a line;
    ''' its Product_Item_ID is added to the comma-separated DeletedIDs. Every other row becomes a
    ''' ProductionInventory line appended to lstProInventory.
    ''' </summary>
    Public Sub FillDetail(ByRef mObjModel As Model.SuppPurchaseReturn, ByVal dtSet As DataTable, ByVal RowState As String)
        Try
            Dim intCount As Integer
            With mObjModel
                For intCount = 0 To dtSet.Rows.Count - 1
                    ' A DBNull Return Qty is treated as 1 here, so an empty quantity never marks
                    ' the row as deleted.
                    If RowState = "Modified" AndAlso IIf(IsDBNull(dtSet.Rows(intCount)("Return Qty")) = True, 1, dtSet.Rows(intCount)("Return Qty")) = 0 Then
                        If mObjModel.DeletedIDs.Length = 0 Then
                            mObjModel.DeletedIDs = dtSet.Rows(intCount)("Product_Item_ID")
                        Else
                            ' Appends with a comma, so DeletedIDs "12" plus item 15 becomes
                            ' "12,15".
                            mObjModel.DeletedIDs = mObjModel.DeletedIDs & "," & dtSet.Rows(intCount)("Product_Item_ID")
                        End If
                    Else
                        .ProInv = New Model.ProductionInventory()

                        .ProInv.transaction_date = dtpReturnDate.Value
                        .ProInv.shop_id = gObjUserInfo.ShopInfo.ShopID

                        .ProInv.Product_Item_ID = Convert.ToInt32(dtSet.Rows(intCount)("Product_Item_ID"))
                        ' Val parses the cell text, the value is rounded to gintQtyRound places,
                        ' and then negated. For example, "2.456" with 2 places becomes -2.46, so
                        ' returns reduce stock.
                        .ProInv.transfer_quantity = Math.Round(Val((dtSet.Rows(intCount)("Return Qty"))), gintQtyRound) * (-1)
                        .ProInv.comments = dtSet.Rows(intCount)("Comments").ToString
                        .ProInv.Batch_No = .return_batchno
                        .ProInv.batch_type = EnumTransactionType.Return.ToString

                        ' The unit rate is rounded to amount precision. Ref no, expiry date and a
                        ' purchase factor of 1 are fixed for returns.
                        .ProInv.Product_Unit_Price = Math.Round(Val(dtSet.Rows(intCount)("Rate")), gintAmountRound)

                        .ProInv.product_ref_no = ""
                        .ProInv.expiry_date = Nothing
                        .ProInv.Purchase_factor = 1

                        ' A DBNull RPrice gives 0, and any other value is rounded to
                        ' gintAmountRound places.
                        .ProInv.price = Math.Round(IIf(IsDBNull(dtSet.Rows(intCount)("RPrice")) = True, 0, dtSet.Rows(intCount)("RPrice")), gintAmountRound)
                        ' The weight is read from column index 19 of the detail grid's current
                        ' row. DBNull gives 0, and other values are rounded to quantity precision.
                        If IsDBNull(grdDtlRecords.GetValue(19)) = True Then
                            .ProInv.pro_Weight = 0
                        Else
                            .ProInv.pro_Weight = (Math.Round(Val(grdDtlRecords.GetValue(19)), gintQtyRound))
                        End If

                        ' Carries the caller's tag ("New", "Modified" or "Added") on each line.
                        .ProInv.RowState = RowState
                        ' A new ProductionInventory is created for each row, so each list entry is
                        ' a separate object even though ProInv is reused as the holder.
                        .lstProInventory.Add(.ProInv)
                    End If

                Next
            End With
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

End Class
