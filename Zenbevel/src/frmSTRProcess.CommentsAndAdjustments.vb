' Handles the comment, adjustment and dispatch/receipt work on a selected STR in the process form.
' Each action starts from the current row of grdAllRecords, whose cells are read by position: 0
' for the STR ID, 2 for the number, 21 for the status and 26 for the comment. Edits in
' grdSTRAdjustment update running totals in the same row through UpdatingCell and btnSetShop.
' btnSetShop also adds lines to the ObjNewSTRGridControl table, which SettingNewSTRGrid must
' create first. The shared flag blnIsFormLoading stops selection handlers from refilling dependent
' controls while grdAllRecords is being reloaded.
Imports System.Data.SqlClient


Partial Public Class frmSTRProcess
    Inherits System.Windows.Forms.Form


#Region "Global Declarations"

#End Region

    ''' <summary>
    ''' Checks the STR number range only when chkISSTRNo is ticked. If an exception occurs, the
    ''' message is shown and the function ends without a Return, so it gives the Boolean default,
    ''' False.
    ''' </summary>
    Private Function ISValidSearch() As Boolean
        Try
            If chkISSTRNo.Checked = True Then
                ' A lone From number becomes a one-number range: From "120" with an empty To sets
                ' To to "120", and the check below passes.
                If txtMasterSTRNoFrom.Text <> String.Empty And txtMasterSTRNoTo.Text = String.Empty Then
                    txtMasterSTRNoTo.Text = txtMasterSTRNoFrom.Text
                End If
                If txtMasterSTRNoFrom.Text <> String.Empty Then
                    ' Val turns non-numeric text into 0, so a To of "abc" against a From of "5"
                    ' compares 0 < 5 and the search is rejected.
                    If Val(txtMasterSTRNoTo.Text) < Val(txtMasterSTRNoFrom.Text) Then
                        ShowErrorMessage(GetMessageString("gMsgSTRFromNoMustBeGrtThnToNo"))
                        Return False
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Loads the adjustment lines of the STR in the current grdAllRecords row into
    ''' grdAdjustmentViewer. Any exception is rethrown for the caller to report.
    ''' </summary>
    Private Sub AdjusmentViewerGrid()

        Dim strAll As String = ""
        Try
            ' The two queries differ only in the Product column and the sort. The first joins
            ' product number, size code and combination code into a value such as "P1-S-C". The
            ' second uses the product number alone, so the sizes and combinations of one product
            ' share a code.
            If Not blnProductCodeOnly Then
                ' CLng on cell 0 throws if the cell is not numeric, which stops the load before
                ' any query runs. Adjusted Qty is always selected as the constant 0.
                strAll = "SELECT tblStrItemAdjustment.str_item_adj_id [STR Item Adj ID], tblStrItemAdjustment.str_item_id [STR Item ID], tblStrItems.Product_Item_ID [Product Item ID], tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product], tblDefProducts.item_name AS [Product Name], tblStrItems.dispatch_quantity [Dispatch Quantity], tblStrItems.receive_quantity [Receive Quantity], tblStrItemAdjustment.str_swapped [STR Swapped], tblStrItemAdjustment.str_loss [STR Loss], tblStrItemAdjustment.str_access [STR Access], tblStrItemAdjustment.str_new [STR New], tblStrItemAdjustment.str_total [STR Total], 0 AS [Adjusted Qty], tblStrItemAdjustment.str_Shop_Adj AS [Shop Adj] FROM tblStrItemAdjustment INNER JOIN tblStrItems ON tblStrItemAdjustment.str_item_id = tblStrItems.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND tblStrItemAdjustment.Receive_Shop_ID = tblStrItems.Receive_Shop_ID INNER JOIN tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id  INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id  WHERE tblStrItems.str_id = " & CLng(grdAllRecords.GetValue(0)).ToString() & " ORDER BY tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code"
            Else
                strAll = "SELECT tblStrItemAdjustment.str_item_adj_id [STR Item Adj ID], tblStrItemAdjustment.str_item_id [STR Item ID], tblStrItems.Product_Item_ID [Product Item ID], tblDefProducts.Product_number AS [Product], tblDefProducts.item_name AS [Product Name], tblStrItems.dispatch_quantity [Dispatch Quantity], tblStrItems.receive_quantity [Receive Quantity], tblStrItemAdjustment.str_swapped [STR Swapped], tblStrItemAdjustment.str_loss [STR Loss], tblStrItemAdjustment.str_access [STR Access], tblStrItemAdjustment.str_new [STR New], tblStrItemAdjustment.str_total [STR Total], 0 AS [Adjusted Qty], tblStrItemAdjustment.str_Shop_Adj AS [Shop Adj] FROM tblStrItemAdjustment INNER JOIN tblStrItems ON tblStrItemAdjustment.str_item_id = tblStrItems.str_item_id AND tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND tblStrItemAdjustment.Receive_Shop_ID = tblStrItems.Receive_Shop_ID INNER JOIN tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id  INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id  WHERE tblStrItems.str_id = " & CLng(grdAllRecords.GetValue(0)).ToString() & " ORDER BY tblDefProducts.Product_number "
            End If

            Dim dt As DataTable = (New DAL.STRProcessDAL()).GetAllAdjustment(strAll)

            grdAdjustmentViewer.DataSource = dt
            ' RetrieveStructure rebuilds the grid columns from the new table before the settings
            ' are applied to them.
            grdAdjustmentViewer.RetrieveStructure()
            ApplyAdjustmentViewerGridSettings("")

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when the selected STR's status cell (21) reads "Close". Rows with any other status
    ''' ignore the button without a message.
    ''' </summary>
    Private Sub btnComments_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnComments.Click
        If grdAllRecords.RowCount > 0 Then
            If grdAllRecords.GetValue(21).ToString = "Close" Then
                Try
                    If grdAllRecords.RowCount <= 0 Then        'Check if atleast one record is available 
                        ShowInformationMessage(GetMessageString("gMsgNoSTRSelectedForPrinting"))
                        Return
                    Else
                        UpdateComments()
                        ' The flag is raised around FillSTRGrid so that
                        ' grdAllRecords_SelectionChanged1 does not refill the linked list and
                        ' objects for each row change during the reload. Both are refilled once,
                        ' just below, after the flag is cleared.
                        blnIsFormLoading = True
                        FillSTRGrid(0)
                        blnIsFormLoading = False
                        If grdAllRecords.RecordCount > 0 Then
                            If Not blnIsFormLoading Then
                                FillLinkedSTRsListBox()
                                FillOjects()
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ShowErrorMessage(ex.Message)
                End Try

            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks for a new comment, with the current comment from cell 26 as the default, and saves it
    ''' against the STR ID in cell 0.
    ''' </summary>
    Private Sub UpdateComments()
        Try
            Dim strComment As String = ""
            strComment = InputBox("Enter Comments for STR No" & grdAllRecords.GetValue(2).ToString, "Comments for STR", grdAllRecords.GetValue(26).ToString)
            ' InputBox returns an empty string when the user cancels, so cancelling and entering
            ' nothing look the same. In both cases, and for text over 250 characters, nothing is
            ' saved and no message is shown.
            If strComment = "" Or strComment.ToString.Length > 250 Then
                Exit Sub
            Else
                mobjModel = New Model.STRProcess
                With mobjModel
                    .STRID = grdAllRecords.GetValue(0).ToString
                    .StrComments = strComment
                End With
                ' The text box is updated after the DAL call returns. The returned Boolean is not
                ' checked.
                Dim blnUpdate As Boolean = (New DAL.STRProcessDAL).UpdateComments(mobjModel)
                txtComments.Text = strComment
                strComment = ""
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds lstSTRChain from the chain rows the DAL returns for the STR. The model's STRID is
    ''' taken from cell 1 of the current row.
    ''' </summary>
    Private Sub FillLinkedSTRsListBox()
        Try
            mobjModel = New Model.STRProcess
            With mobjModel
                If grdAllRecords.GetValue(0) IsNot Nothing Then   ' checking the value of grdAllRecords.GetValue(0) to avoid null valued column in gridex
                    .STRID = grdAllRecords.GetValue(1).ToString    ' we are retrieving the value of the column (GridEX) by index as the column cannot be accessed by name
                End If

            End With

            ' The list is cleared before the query, so an exception from the DAL leaves it empty
            ' instead of showing the previous STR's chain.
            lstSTRChain.Items.Clear()
            Dim dt As DataTable = (New DAL.STRProcessDAL).GetSTRChainList(mobjModel)
            For Each dr As DataRow In dt.Rows
                ' Each entry takes its value from "Next Str ID" and its display text from "STR
                ' Number". The third argument is an empty string.
                lstSTRChain.Items.Add(CStr(dr.Item("Next Str ID")), CStr(dr.Item("STR Number")), "")
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Sets each record's cell 7 to its cell 5 quantity and cell 8 to that quantity times the cell
    ''' 12 factor. For example, 4 and 25.5 give 4 and 102. After this, no row meets the
    ''' red-highlight test in LoadingRow while grpDispatch is enabled.
    ''' </summary>
    Private Sub btnDispatchCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDispatchCopy.Click
        Try
            For intCount As Int16 = 0 To (grdDispatchReceipt.RecordCount - 1) Step 1
                grdDispatchReceipt.GetRow(intCount).BeginEdit()
                grdDispatchReceipt.GetRow(intCount).Cells(7).Value = Val(grdDispatchReceipt.GetRow(intCount).Cells(5).Value.ToString)
                grdDispatchReceipt.GetRow(intCount).Cells(8).Value = Val(grdDispatchReceipt.GetRow(intCount).Cells(5).Value.ToString) * Val(grdDispatchReceipt.GetRow(intCount).Cells(12).Value.ToString)
                grdDispatchReceipt.GetRow(intCount).EndEdit()
            Next
            ' Refetch reloads the rows, so LoadingRow runs again and recolours them from the new
            ' values.
            grdDispatchReceipt.Refetch()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub grdDispatchReceipt_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdDispatchReceipt.CellUpdated

    End Sub

    ''' <summary>
    ''' Marks quantity mismatches in red as each record row loads. While grpDispatch is enabled,
    ''' cells 7 and 8 turn red when cell 7 differs from cell 5. Otherwise, cells 9 and 10 turn red
    ''' when cell 9 differs from cell 7.
    ''' </summary>
    Private Sub grdDispatchReceipt_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdDispatchReceipt.LoadingRow
        Try
            If Me.grpDispatch.Enabled = True Then
                If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                    If Val(e.Row.Cells(7).Text) <> Val(e.Row.Cells(5).Text) Then
                        Dim fs As New Janus.Windows.GridEX.GridEXFormatStyle
                        fs.ForeColor = Color.Red
                        e.Row.Cells(7).FormatStyle = fs
                        e.Row.Cells(8).FormatStyle = fs
                    End If
                End If
            Else
                If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                    If Val(e.Row.Cells(7).Text) <> Val(e.Row.Cells(9).Text) Then
                        Dim fs As New Janus.Windows.GridEX.GridEXFormatStyle
                        fs.ForeColor = Color.Red
                        e.Row.Cells(9).FormatStyle = fs
                        e.Row.Cells(10).FormatStyle = fs
                    End If
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub grdAllRecords_SelectionChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAllRecords.SelectionChanged
        If grdAllRecords.RecordCount = 0 Then Exit Sub
        ' A total row cannot be the working row. The selection is moved up one row, and the
        ' handler returns without refilling anything.
        If grdAllRecords.GetRow().RowType = Janus.Windows.GridEX.RowType.TotalRow Then
            grdAllRecords.Row = grdAllRecords.Row - 1
            Exit Sub
        End If

        If grdAllRecords.RecordCount > 0 Then
            If Not blnIsFormLoading Then
                If grdAllRecords.GetRow().RowType <> Janus.Windows.GridEX.RowType.TotalRow Then
                    FillLinkedSTRsListBox()
                    FillOjects()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' EditType is set on the whole column, not the single cell, so the editable columns are
    ''' recomputed on each selection change from the current row's cells 5 and 6.
    ''' </summary>
    Public Sub EnabelDisableAdjustmentCols()
        ' Blank cells in the total row and the current row are set to "0" first so that the CDbl
        ' calls below do not fail on empty text.
        If grdSTRAdjustment.GetTotalRow().Cells(6).Text.Trim = "" Then grdSTRAdjustment.GetTotalRow().Cells(6).Text = "0"
        If grdSTRAdjustment.GetTotalRow().Cells(5).Text.Trim = "" Then grdSTRAdjustment.GetTotalRow().Cells(5).Text = "0"
        If grdSTRAdjustment.GetRow().Cells(5).Text.Trim = "" Then grdSTRAdjustment.GetRow().Cells(5).Text = "0"
        If grdSTRAdjustment.GetRow().Cells(6).Text.Trim = "" Then grdSTRAdjustment.GetRow().Cells(6).Text = "0"
        ' When the column totals of cells 6 and 5 are equal but this row's values differ, cell 7's
        ' column is made editable.
        If CDbl(grdSTRAdjustment.GetTotalRow().Cells(6).Text) = CDbl(grdSTRAdjustment.GetTotalRow().Cells(5).Text) Then
            If CDbl(grdSTRAdjustment.GetRow().Cells(6).Text) <> CDbl(grdSTRAdjustment.GetRow().Cells(5).Text) Then
                grdSTRAdjustment.GetRow().Cells(7).Column.EditType = Janus.Windows.GridEX.EditType.TextBox
            End If
        End If
        ' Cell 5 above cell 6 (for example 10 and 7) opens columns 7 through 10. Cell 5 below cell
        ' 6 opens only 7 and 9. Equal values open only 7.
        If CDbl(grdSTRAdjustment.GetRow().Cells(5).Text) > CDbl(grdSTRAdjustment.GetRow().Cells(6).Text) Then
            grdSTRAdjustment.GetRow().Cells(8).Column.EditType = Janus.Windows.GridEX.EditType.TextBox
            grdSTRAdjustment.GetRow().Cells(9).Column.EditType = Janus.Windows.GridEX.EditType.TextBox
            grdSTRAdjustment.GetRow().Cells(10).Column.EditType = Janus.Windows.GridEX.EditType.TextBox
            grdSTRAdjustment.GetRow().Cells(7).Column.EditType = Janus.Windows.GridEX.EditType.TextBox
        ElseIf CDbl(grdSTRAdjustment.GetRow().Cells(5).Text) < CDbl(grdSTRAdjustment.GetRow().Cells(6).Text) Then
            grdSTRAdjustment.GetRow().Cells(8).Column.EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdSTRAdjustment.GetRow().Cells(9).Column.EditType = Janus.Windows.GridEX.EditType.TextBox
            grdSTRAdjustment.GetRow().Cells(10).Column.EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdSTRAdjustment.GetRow().Cells(7).Column.EditType = Janus.Windows.GridEX.EditType.TextBox
        Else
            grdSTRAdjustment.GetRow().Cells(8).Column.EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdSTRAdjustment.GetRow().Cells(9).Column.EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdSTRAdjustment.GetRow().Cells(10).Column.EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdSTRAdjustment.GetRow().Cells(7).Column.EditType = Janus.Windows.GridEX.EditType.TextBox
        End If

    End Sub

    Private Sub grdSTRAdjustment_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSTRAdjustment.SelectionChanged
        EnabelDisableAdjustmentCols()
    End Sub

    ''' <summary>
    ''' Recalculates the row's derived cells while an edit is being committed. The cell being edited
    ''' still holds its old value, so e.Value stands in for that cell in each formula.
    ''' </summary>
    Private Sub grdSTRAdjustment_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles grdSTRAdjustment.UpdatingCell
        If e.Column.Index = 9 Then
            ' Edit Access
            grdSTRAdjustment.GetRow().Cells(12).Value = Val(grdSTRAdjustment.GetRow().Cells(5).Value.ToString) + Val(grdSTRAdjustment.GetRow().Cells(7).Value.ToString) - Val(grdSTRAdjustment.GetRow().Cells(8).Value.ToString) + Val(e.Value.ToString) - Val(grdSTRAdjustment.GetRow().Cells(11).Value.ToString)
            grdSTRAdjustment.GetRow().Cells(13).Value = (Val(grdSTRAdjustment.GetRow().Cells(7).Value.ToString) + Val(e.Value.ToString)) * -1
        ElseIf e.Column.Index = 8 Then
            ' Edit Loss
            grdSTRAdjustment.GetRow().Cells(12).Value = Val(grdSTRAdjustment.GetRow().Cells(5).Value.ToString) + Val(grdSTRAdjustment.GetRow().Cells(7).Value.ToString) - Val(e.Value.ToString) + Val(grdSTRAdjustment.GetRow().Cells(9).Value.ToString) - Val(grdSTRAdjustment.GetRow().Cells(11).Value.ToString)
        ElseIf e.Column.Index = 7 Then
            ' Edit Swapped
            grdSTRAdjustment.GetRow().Cells(12).Value = Val(grdSTRAdjustment.GetRow().Cells(5).Value.ToString) + Val(e.Value.ToString) - Val(grdSTRAdjustment.GetRow().Cells(8).Value.ToString) + Val(grdSTRAdjustment.GetRow().Cells(9).Value.ToString) - Val(grdSTRAdjustment.GetRow().Cells(11).Value.ToString)
            ' A loss edit leaves cell 13 unchanged because cell 13 depends only on swapped and
            ' access.
            grdSTRAdjustment.GetRow().Cells(13).Value = (Val(e.Value.ToString) + Val(grdSTRAdjustment.GetRow().Cells(9).Value.ToString)) * -1
        ElseIf e.Column.Index = 10 Then
            ' Edit New
            If Val(e.Value.ToString) + Val(grdSTRAdjustment.GetRow().Cells(11).Value.ToString) > Val(grdSTRAdjustment.GetRow().Cells(5).Value.ToString) - Val(grdSTRAdjustment.GetRow().Cells(6).Value.ToString) Then
                e.Value = 0
                ShowValidationMessage(GetMessageString("gMsgNoMoreSTRQty"))
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies each record's cell 7 into cell 9 and sets cell 10 to that value times cell 12.
    ''' </summary>
    Private Sub btnReceivedCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReceivedCopy.Click
        Try
            For intCount As Int16 = 0 To (grdDispatchReceipt.RecordCount - 1) Step 1
                grdDispatchReceipt.GetRow(intCount).BeginEdit()
                grdDispatchReceipt.GetRow(intCount).Cells(9).Value = Val(grdDispatchReceipt.GetRow(intCount).Cells(7).Value.ToString)
                ' Cell 9 is read back after being set in the same edit, so cell 10 uses the value
                ' just copied.
                grdDispatchReceipt.GetRow(intCount).Cells(10).Value = Val(grdDispatchReceipt.GetRow(intCount).Cells(9).Value.ToString) * Val(grdDispatchReceipt.GetRow(intCount).Cells(12).Value.ToString)
                grdDispatchReceipt.GetRow(intCount).EndEdit()
            Next
            grdDispatchReceipt.Refetch()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' When TabPgSTRViewer is the control's SelectedTab as this event runs, BlnFirstTime is toggled
    ''' and security is reapplied. In every other case the tab change is cancelled.
    ''' </summary>
    Private Sub TabSTRProcess_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabSTRProcess.Selecting
        If (TabSTRProcess.SelectedTab Is TabPgSTRViewer) Then
            Me.BlnFirstTime = Not (Me.BlnFirstTime)
            ApplySecurity(Utility.Utility.EnumDataMode.Undefined, "")
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Defines the columns of the new-STR table and the carton table, binds each to its grid, then
    ''' applies the grid settings. Calling it a second time on the same tables throws, because
    ''' DataTable.Columns.Add rejects a name that already exists.
    ''' </summary>
    Public Sub SettingNewSTRGrid()
        ObjNewSTRGridControl.Columns.Add("ProductItemID", GetType(System.String))
        ObjNewSTRGridControl.Columns.Add("ProductCode", GetType(System.String))
        ObjNewSTRGridControl.Columns.Add("ProductName", GetType(System.String))
        ObjNewSTRGridControl.Columns.Add("DispatchQuantity", GetType(System.Double))
        ObjNewSTRGridControl.Columns.Add("DispatchShop", GetType(System.String))
        ObjNewSTRGridControl.Columns.Add("DispatchShopID", GetType(System.Double))
        ObjNewSTRGridControl.Columns.Add("ReceiveShopID", GetType(System.Double))
        ObjNewSTRGridControl.Columns.Add("ReceiveShop", GetType(System.String))
        ObjNewSTRGridControl.Columns.Add("DeliveryMode", GetType(System.String))

        grdNewSTR.DataSource = ObjNewSTRGridControl
        grdNewSTR.RetrieveStructure()

        ' Every carton column, including Count and Quantity, is typed as String.
        ObjDataTableCartoons.Columns.Add("ProductItemID", GetType(System.String))
        ObjDataTableCartoons.Columns.Add("Count", GetType(System.String))
        ObjDataTableCartoons.Columns.Add("Quantity", GetType(System.String))
        ObjDataTableCartoons.Columns.Add("Total", GetType(System.String))
        ObjDataTableCartoons.Columns.Add("Delete", GetType(System.String))

        grdCartoons.DataSource = ObjDataTableCartoons
        grdCartoons.RetrieveStructure()
        ApplyNesSTRGridSetting()
    End Sub

    ''' <summary>
    ''' Adds the current adjustment row's new quantity (cell 10) as a line for the shop chosen in
    ''' lstReceivingShops. It then moves that quantity into the row's running total in cell 11.
    ''' </summary>
    Private Sub btnSetShop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSetShop.Click
        Dim objDAL As New DAL.STRProcessDAL
        Dim blnAdjustmentnofurthernewatshop As Boolean = objDAL.CheckNewSTRsAllowedInAdjustment(CInt(grdAllRecords.GetRow().Cells(0).Value))
        ' A false result shows a message and adds no line.
        If blnAdjustmentnofurthernewatshop = False Then
            ShowInformationMessage(GetMessageString("gMsgSTRFurtherNotAllowed"))
            Exit Sub
        End If

        ' The quantity must be positive and, together with cell 11, must stay within c5 − c6. This
        ' is the same limit UpdatingCell applies when the New column is edited.
        If Val(grdSTRAdjustment.GetRow().Cells(10).Value.ToString) <= 0 Then
            ShowValidationMessage(GetMessageString("gMsgSTRQuantityValidation"))
            Exit Sub
        ElseIf Val(grdSTRAdjustment.GetRow().Cells(10).Value.ToString) + Val(grdSTRAdjustment.GetRow().Cells(11).Value.ToString) > Val(grdSTRAdjustment.GetRow().Cells(5).Value.ToString) - Val(grdSTRAdjustment.GetRow().Cells(6).Value.ToString) Then
            ShowValidationMessage(GetMessageString("gMsgNoMoreSTRQty"))
            Exit Sub
        End If

        Dim dr As DataRow
        Dim intRowCount As Integer = 0

        ' Every grid row except the last is checked. A line is a duplicate when both its product
        ' item (cell 0) and its receiving shop ID (cell 6) match the current selection.
        For intRowCount = 0 To grdNewSTR.RowCount - 2

            If grdNewSTR.GetRow(intRowCount).Cells(0).Value.ToString = grdSTRAdjustment.GetRow().Cells(2).Value.ToString Then  'If value already exists
                If grdNewSTR.GetRow(intRowCount).Cells(6).Value.ToString = CType(lstReceivingShops.SelectedItem, DataRowView)("Shop ID").ToString Then
                    ShowValidationMessage(GetMessageString("gMsgProdExistsValidation"))
                    Exit Sub
                End If
            End If
        Next

        dr = ObjNewSTRGridControl.NewRow
        dr.Item("ProductItemID") = grdSTRAdjustment.GetRow().Cells(2).Value
        dr.Item("ProductCode") = grdSTRAdjustment.GetRow().Cells(3).Value

        dr.Item("ProductName") = grdSTRAdjustment.GetRow().Cells(4).Value
        dr.Item("DispatchQuantity") = grdSTRAdjustment.GetRow().Cells(10).Value

        ' Cells 12, 13 and 27 of the current STR row supply the dispatch shop ID, the shop name
        ' and the delivery mode.
        dr.Item("DispatchShop") = grdAllRecords.GetRow().Cells(13).Value
        dr.Item("DispatchShopID") = grdAllRecords.GetRow().Cells(12).Value
        dr.Item("ReceiveShopID") = lstReceivingShops.SelectedValue
        dr.Item("ReceiveShop") = lstReceivingShops.Text
        dr.Item("DeliveryMode") = grdAllRecords.GetRow().Cells(27).Text

        ObjNewSTRGridControl.Rows.Add(dr)
        grdNewSTR.DataSource = ObjNewSTRGridControl
        grdNewSTR.Refetch()
        ' The running total grows by the quantity just added: 2 + 3 gives 5. Cell 12 is then
        ' recomputed with the UpdatingCell formula. With c5=10, swapped 2, loss 1 and access 3, it
        ' is 10+2−1+3−5 = 9.
        grdSTRAdjustment.GetRow().Cells(11).Value = Val(grdSTRAdjustment.GetRow().Cells(11).Value.ToString) + Val(grdSTRAdjustment.GetRow().Cells(10).Value.ToString)
        grdSTRAdjustment.GetRow().Cells(12).Value = Val(grdSTRAdjustment.GetRow().Cells(5).Value.ToString) + Val(grdSTRAdjustment.GetRow().Cells(7).Value.ToString) - Val(grdSTRAdjustment.GetRow().Cells(8).Value.ToString) + Val(grdSTRAdjustment.GetRow().Cells(9).Value.ToString) - Val(grdSTRAdjustment.GetRow().Cells(11).Value.ToString)

    End Sub

End Class
