' Builds and edits the rows behind the form's transfer grids and corrects the dates of closed
' records. The shift button copies each shortfall in the adjustment grid into a new-transfer
' table. The two product-code events add scanned items to the dispatch/receipt table, either
' raising an existing row or adding a new one. When dispatch details are enabled, the dispatch
' pick opens the carton panel instead. Its Enter key and close button then write the carton total
' back, using the fields blnFound and ObjProductInfo that the pick left behind, so a pick must
' come before carton entry and close. The date buttons open, check and save new dispatch and
' receive dates.
Imports DAL
Imports System.Drawing.Color
Imports Janus.Windows.GridEX
Imports C1.Win.C1TrueDBGrid

Partial Public Class frmSTRProcess
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Implements IReportsInterface

#Region "Creating In Adjustment Tab"

    ''' <summary>
    ''' Refuses to start when the DAL check on the selected record's column 0 fails. It then
    ''' rebuilds the new-transfer table from the adjustment grid, adding one row per product whose
    ''' column 5 value exceeds its column 6 value. Rows where column 5 is not larger are left
    ''' untouched and produce no entry.
    ''' </summary>
    Private Sub btnShiftQuantity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShiftQuantity.Click

        Dim recSource As DataRow
        Dim intIndex As Integer
        Dim objSTR As New DAL.STRProcessDAL

        'Find the shop associated with this str to check for an existing ongoing number of counts'
        If Not objSTR.CheckNewSTRsAllowedInAdjustment(grdAllRecords.GetRow().Cells(0).Value) Then
            ShowInformationMessage(GetMessageString("gMsgSTRFurtherNotAllowed"))
            Exit Sub   'Shop is having open connections'
        End If


        Dim dtblDispatchReceipt As DataTable = grdNewSTR.DataSource

        If dtblDispatchReceipt IsNot Nothing Then
            dtblDispatchReceipt.Rows.Clear()
            grdNewSTR.Refetch()
        End If
        intIndex = 0
        ' Val on the cell text turns an empty or non-numeric cell into 0, so blank quantities
        ' count as zero in both the test and the arithmetic below.
        For intIndex = 0 To grdSTRAdjustment.RecordCount - 1
            'ON shift Button Press make sure that the dispatched quantity is greater than the receive quantity'

            If Val(grdSTRAdjustment.GetRow(intIndex).Cells(5).Value.ToString) > Val(grdSTRAdjustment.GetRow(intIndex).Cells(6).Value.ToString) Then

                grdSTRAdjustment.GetRow(intIndex).BeginEdit()
                ' Column 10 gets the shortfall, and column 11 is filled with the same number.
                grdSTRAdjustment.GetRow(intIndex).Cells(10).Value = (Val(grdSTRAdjustment.GetRow(intIndex).Cells(5).Value.ToString) - Val(grdSTRAdjustment.GetRow(intIndex).Cells(6).Value.ToString))
                grdSTRAdjustment.GetRow(intIndex).Cells(11).Value = Val(grdSTRAdjustment.GetRow(intIndex).Cells(10).Value.ToString)

                ' Column 12 is 5 + 7 − 8 + 9 − 11. For example, 10 in column 5 and 7 in column 6
                ' give 3 in columns 10 and 11. With 2, 1 and 0 in columns 7, 8 and 9, column 12
                ' becomes 10+2−1+0−3 = 8.
                grdSTRAdjustment.GetRow(intIndex).Cells(12).Value = Val(grdSTRAdjustment.GetRow(intIndex).Cells(5).Value.ToString) + Val(grdSTRAdjustment.GetRow(intIndex).Cells(7).Value.ToString) - Val(grdSTRAdjustment.GetRow(intIndex).Cells(8).Value.ToString) + Val(grdSTRAdjustment.GetRow(intIndex).Cells(9).Value.ToString) - Val(grdSTRAdjustment.GetRow(intIndex).Cells(11).Value.ToString)
                grdSTRAdjustment.GetRow(intIndex).EndEdit()

                ' The new row takes its dispatch quantity from column 10, so it carries exactly
                ' the shortfall computed above.
                recSource = ObjNewSTRGridControl.NewRow()
                'Adding Dispatch Information
                recSource("ProductItemID") = grdSTRAdjustment.GetRow(intIndex).Cells(2).Value
                recSource("ProductCode") = grdSTRAdjustment.GetRow(intIndex).Cells(3).Value
                recSource("ProductName") = grdSTRAdjustment.GetRow(intIndex).Cells(4).Value
                recSource("DispatchQuantity") = grdSTRAdjustment.GetRow(intIndex).Cells(10).Value

                ' The dispatching shop comes from the selected record in grdAllRecords, and the
                ' receiving shop from the list box selection. Every row in one click therefore
                ' shares the same pair of shops and the same delivery mode.
                recSource("DispatchShop") = grdAllRecords.GetRow().Cells(13).Value
                recSource("DispatchShopID") = grdAllRecords.GetRow().Cells(12).Value
                'Adding the receiving information
                recSource("ReceiveShopID") = lstReceivingShops.SelectedValue
                recSource("ReceiveShop") = lstReceivingShops.Text
                'Adding  The Delivery Mode'
                recSource("DeliveryMode") = grdAllRecords.GetRow().Cells(27).Text
                ObjNewSTRGridControl.Rows.Add(recSource)

            End If
        Next
        grdNewSTR.DataSource = ObjNewSTRGridControl
        grdNewSTR.Refetch()

        ApplyNesSTRGridSetting()

    End Sub


#End Region

#Region "Picking The Product Which Is Dispatched"

    ''' <summary>
    ''' Handles a product picked for dispatch. A row that already holds the product is raised in
    ''' place. A new product is accepted only if the dispatching shop's configuration allows it,
    ''' then it is added directly or handed to the carton panel.
    ''' </summary>
    Private Sub txtDispatchedProducts_GetProduct(ByVal sender As Zenbevel.uiCtrlProductCode) Handles txtDispatchedProducts.GetProduct
        Dim strQuery As String
        ' blnFound is a form field, not a local. btnCloseDialog_Click reads it later to decide
        ' between adding a row and updating the existing one.
        blnFound = False
        Dim dblProductQuantity As Double = 0
        Dim objSTR As New DAL.STRProcessDAL

        Dim dtblDispatchReceipt As DataTable = grdDispatchReceipt.DataSource

        Dim intIndex As Integer

        Dim recSource As DataRow


        Dim blnFind As Boolean = False
        For intIndex = 0 To dtblDispatchReceipt.Rows.Count - 1
            If (dtblDispatchReceipt.Rows(intIndex).Item("Product_Item_ID") = sender.ProductItemID) Then
                If (blnSession = True) Then
                    ' In a session the session quantity is added; otherwise one unit is added,
                    ' unless the control is in session mode, in which case the quantity stays as
                    ' it was. Example: quantity 3 at price 50 becomes 4 and a value of 200.
                    dtblDispatchReceipt.Rows(intIndex).Item("dispatch_quantity") = Val(dtblDispatchReceipt.Rows(intIndex).Item("dispatch_quantity").ToString) + dblSessionQty
                Else
                  If (txtDispatchedProducts.UsingForSessions = False) Then
                  dtblDispatchReceipt.Rows(intIndex).Item("dispatch_quantity") = Val(dtblDispatchReceipt.Rows(intIndex).Item("dispatch_quantity").ToString) + 1
                  End If
                End If
                dtblDispatchReceipt.Rows(intIndex).Item("Dispatched_Value") = sender.Price * Val(dtblDispatchReceipt.Rows(intIndex).Item("dispatch_quantity"))
                blnFound = True
                Exit For
            End If
        Next
        'Here we will check for new product in STR'
        If Not (blnFound) Then
            'Getting the current shop id.......
            strQuery = "Select config_value From tblShopConfiguration Where Shop_ID = " & grdAllRecords.GetRow().Cells(12).Value & " AND config_name = 'new_item_in_str_dispatch'"
            'Fill DataRow from Model'
            Dim drwConfig As Object = New DALReports().ReturnDataRow(strQuery, Nothing)
            ' A missing (null) setting is treated the same as False, so new products are rejected
            ' unless the shop has the setting stored as True.
            If Not IsDBNull(drwConfig("config_value")) Then
                'Means new item is NOT allowed in STR'
                If drwConfig("config_value") = False Then
                    ShowValidationMessage("New Products In STR Are Not Allowed .. ")
                    Exit Sub
                End If
            Else
                ShowValidationMessage("New Products In STR Are Not Allowed .. ")
                Exit Sub
            End If
        End If
        If blnFound Then
            'Means that the pick quantity will be incremented'
            If Convert.ToBoolean(Utility.Utility.GetSystemConfigurationValue("IsEnableDispatchdetails").ToString()) Then
                grpCartoonsDetail.Visible = True
                ObjProductInfo = sender
                Dim tblCartoonsTotal As DataTable = grdCartoons.DataSource
                'Merge Tables'
                ObjDataTableCartoonsFinal.Merge(tblCartoonsTotal)
                ''Reset grid First
                tblCartoonsTotal.Rows.Clear()
                ' The product id is joined into the filter text without quotes, so it is compared
                ' as a number.
                Dim RowsToProcess() As DataRow = ObjDataTableCartoonsFinal.Select("ProductItemID = " & sender.ProductItemID)
                Dim RowObject As DataRow
                For Each RowObject In RowsToProcess
                    tblCartoonsTotal.ImportRow(RowObject)
                    ObjDataTableCartoonsFinal.Rows.Remove(RowObject)
                Next
                grdCartoons.Refetch()
                txtCartoonsCount.Focus()

            Else
                grdDispatchReceipt.Refetch()
            End If
            Exit Sub
        End If



        ' For a new product in carton mode no dispatch row is added here. The grid is emptied for
        ' fresh carton entry, and btnCloseDialog_Click adds the row, because blnFound is still
        ' False.
        If Convert.ToBoolean(Utility.Utility.GetSystemConfigurationValue("IsEnableDispatchdetails").ToString()) Then
            grpCartoonsDetail.Visible = True
            ObjProductInfo = sender
            Dim tblCartoonsTotal As DataTable = grdCartoons.DataSource
            'Merge Tables'
            ObjDataTableCartoonsFinal.Merge(tblCartoonsTotal)
            ''Reset grid First
            tblCartoonsTotal.Rows.Clear()
            grdCartoons.Refetch()
            txtCartoonsCount.Focus()
            Exit Sub
        End If

        ' A new row starts at quantity 1, or at the session quantity in session mode, with its
        ' value set to price times that quantity. The receive columns start at zero.
        recSource = dtblDispatchReceipt.NewRow()

        recSource("line_item_id") = sender.LineItemID
        recSource("Product_Item_ID") = sender.ProductItemID
        recSource("Product") = sender.ProductCode
        recSource("Product_Name") = sender.ProductName
        recSource("Existing_Qty") = "0"
        recSource("str_quantity") = "0"

        recSource("carton_no") = ""
        recSource("dispatch_quantity") = IIf(txtDispatchedProducts.UsingForSessions = True, dblSessionQty, "1")
        recSource("Dispatched_Value") = IIf(txtDispatchedProducts.UsingForSessions = True, sender.Price * dblSessionQty, Val(sender.Price * 1))

        recSource("receive_quantity") = "0"
        recSource("Received_Value") = "0"
        recSource("str_item_id") = "0"
        recSource("Descr") = sender.Price

        dtblDispatchReceipt.Rows.Add(recSource)
        grdDispatchReceipt.Refetch()


    End Sub



#End Region

#Region "Picking The Product Which Is Received"
    ''' <summary>
    ''' Handles a product picked for receipt, raising receive_quantity on the matching row or adding
    ''' a row with zero dispatch. Unlike the dispatch pick, there is no shop configuration check and
    ''' no carton panel.
    ''' </summary>
    Private Sub txtReceiveProducts_GetProduct(ByVal sender As Zenbevel.uiCtrlProductCode) Handles txtReceiveProducts.GetProduct
        blnFound = False
        Dim dtblSTR As DataTable = grdDispatchReceipt.DataSource
        Dim intIndex As Integer

        Dim recSource As DataRow
        For intIndex = 0 To dtblSTR.Rows.Count - 1
            'Try to see if any product is present or not in grid already'
            If (dtblSTR.Rows(intIndex).Item("Product_Item_ID") = sender.ProductItemID) Then
                ' Here the session case is chosen by a non-zero dblSessionQty rather than by
                ' blnSession. Example: receive 2 plus a session quantity of 5 at price 10 gives 7
                ' and 70.
                If (dblSessionQty <> 0) Then
                    dtblSTR.Rows(intIndex).Item("receive_quantity") = Val(dtblSTR.Rows(intIndex).Item("receive_quantity").ToString) + dblSessionQty
                    dtblSTR.Rows(intIndex).Item("Received_Value") = sender.Price * Val(dtblSTR.Rows(intIndex).Item("receive_quantity"))
                Else
                  If (txtReceiveProducts.UsingForSessions = False) Then
                  'Increasing the received quantity .....
                  dtblSTR.Rows(intIndex).Item("receive_quantity") = Val(dtblSTR.Rows(intIndex).Item("receive_quantity").ToString) + 1
                  dtblSTR.Rows(intIndex).Item("Received_Value") = sender.Price * Val(dtblSTR.Rows(intIndex).Item("receive_quantity"))
                  End If

                End If
                blnFound = True
                Exit For
            End If
        Next
        ' Unknown products are always added on receipt, with dispatch quantity and value at 0 so
        ' the row shows only what was received.
        If Not blnFound Then
            recSource = dtblSTR.NewRow()
            'Row Detail'
            recSource("line_item_id") = sender.LineItemID
            recSource("Product_Item_ID") = sender.ProductItemID
            recSource("Product") = sender.ProductCode
            recSource("Product_Name") = sender.ProductName
            recSource("Existing_Qty") = "0"
            recSource("str_quantity") = "0"

            recSource("carton_no") = ""
            recSource("dispatch_quantity") = "0"
            recSource("Dispatched_Value") = "0"

            recSource("receive_quantity") = IIf(txtReceiveProducts.UsingForSessions = True, dblSessionQty, "1")
            recSource("Received_Value") = IIf(txtReceiveProducts.UsingForSessions = True, sender.Price * dblSessionQty, Val(sender.Price * 1))
            recSource("str_item_id") = "0"
            recSource("Descr") = sender.Price

            dtblSTR.Rows.Add(recSource)
            grdDispatchReceipt.Refetch()
        End If

    End Sub

#End Region

#Region "Cartoons Details"
    ''' <summary>
    ''' Pressing Enter (character code 13) adds one carton line for the product last picked into
    ''' ObjProductInfo, but only when both count and quantity are positive. Example: 4 cartons of 12
    ''' gives a total of 48. The boxes are then cleared and focus returns to the count for the next
    ''' line.
    ''' </summary>
    Private Sub txtCartoonsQuantity_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCartoonsQuantity.KeyPress
        Dim tblTmpCountsWithQuantity As DataTable
        Dim dtblNewRow As DataRow
        If Asc(e.KeyChar).ToString = "13" Then
            If Val(txtCartoonsQuantity.Text) > 0 AndAlso Val(txtCartoonsCount.Text) > 0 Then
                tblTmpCountsWithQuantity = grdCartoons.DataSource
                dtblNewRow = tblTmpCountsWithQuantity.NewRow
                dtblNewRow("ProductItemID") = ObjProductInfo.ProductItemID
                dtblNewRow("Count") = txtCartoonsCount.Text
                dtblNewRow("Quantity") = txtCartoonsQuantity.Text
                dtblNewRow("Total") = (Val(txtCartoonsCount.Text) * Val(txtCartoonsQuantity.Text))
                dtblNewRow("Delete") = ""
                tblTmpCountsWithQuantity.Rows.Add(dtblNewRow)
                grdCartoons.Refetch()
                txtCartoonsCount.Text = ""
                txtCartoonsQuantity.Text = ""
                txtCartoonsCount.Focus()
            End If
        End If
    End Sub

    Private Sub btnCloseDialog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCloseDialog.Click
        'Now before Closing the dialog...........the detail grid should be filled with the entered information
        grpCartoonsDetail.Visible = False
        Dim StrPattern As String = ""
        Dim dblCartoonsQty As Double = 0
        Dim intCartoonsIndex As Integer = 0
        Dim intCartoonsCount As Integer = 0
        Dim intRowIndex As Integer

        Dim tblTmpCountsWithQuantity As DataTable = grdCartoons.DataSource
        For intRowIndex = 0 To tblTmpCountsWithQuantity.Rows.Count - 1
            If Not (intRowIndex = 0) Then
                StrPattern = StrPattern & " + "
            End If
            intCartoonsCount = intCartoonsCount + Val(tblTmpCountsWithQuantity.Rows(intRowIndex).Item("Count").ToString)
            StrPattern = StrPattern & " " & tblTmpCountsWithQuantity.Rows(intRowIndex).Item("Count").ToString & " * " & tblTmpCountsWithQuantity.Rows(intRowIndex).Item("Quantity").ToString

            dblCartoonsQty = dblCartoonsQty + (Val(tblTmpCountsWithQuantity.Rows(intRowIndex).Item("Count").ToString) * Val(tblTmpCountsWithQuantity.Rows(intRowIndex).Item("Quantity").ToString))
        Next
        ' With no carton lines, or counts that sum to 0, the product defaults to one carton of one
        ' unit, so quantity 1.
        If intCartoonsCount = 0 Then
            intCartoonsCount = 1
            StrPattern = "1 * 1"
            dblCartoonsQty = 1
        End If

        Dim dtblDispatchReceipt As DataTable = grdDispatchReceipt.DataSource
        'Merge into Dispatch and Receipt Grid'
        Dim recSource As DataRow
        ' For a product not yet in the table (blnFound False from the pick), a row is added with
        ' the carton total as its dispatch quantity.
        If Not blnFound Then
            recSource = dtblDispatchReceipt.NewRow()
            'Row Detail'
            recSource("line_item_id") = ObjProductInfo.LineItemID
            recSource("Product_Item_ID") = ObjProductInfo.ProductItemID
            recSource("Product") = ObjProductInfo.ProductCode
            recSource("Product_Name") = ObjProductInfo.ProductName
            recSource("Existing_Qty") = "0"
            recSource("str_quantity") = "0"
            recSource("carton_no") = "Total Counts Are " & intCartoonsCount & " == " & StrPattern & " == "
            recSource("dispatch_quantity") = dblCartoonsQty
            recSource("Dispatched_Value") = Val(ObjProductInfo.Price * dblCartoonsQty)
            recSource("receive_quantity") = "0"
            recSource("Received_Value") = "0"
            recSource("str_item_id") = "0"

            dtblDispatchReceipt.Rows.Add(recSource)
            grdDispatchReceipt.Refetch()
        Else
            ' For an existing product the carton total overwrites dispatch_quantity rather than
            ' adding to it. This replaces the one-unit or session increment the pick had already
            ' applied.
            For intRowIndex = 0 To dtblDispatchReceipt.Rows.Count - 1
                If (dtblDispatchReceipt.Rows(intRowIndex).Item("Product_Item_ID") = ObjProductInfo.ProductItemID) Then
                    dtblDispatchReceipt.Rows(intRowIndex).Item("carton_no") = "Total Counts Are " & intCartoonsCount & " ( " & (StrPattern) & " ) "
                    dtblDispatchReceipt.Rows(intRowIndex).Item("dispatch_quantity") = dblCartoonsQty
                    dtblDispatchReceipt.Rows(intRowIndex).Item("Dispatched_Value") = Val(ObjProductInfo.Price * dblCartoonsQty)
                End If
            Next
        End If

    End Sub

#End Region

#Region "Dates Updations"
    ''' <summary>
    ''' Checks both proposed dates against each shop's latest closed physical inventory check before
    ''' saving. The dispatch side uses shop column 12 and saved date column 11; the receive side
    ''' uses shop column 17 and date column 16. A shop with no closed check imposes no limit. The
    ''' comparison is strict, so a date equal to the check date is accepted. Example: last check on
    ''' the 10th and new date on the 9th is rejected.
    ''' </summary>
    Private Sub uibtnDatesUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnDatesUpdates.Click
        Try
            Dim datMaxiPhysicalAuditDate As Date
            Dim strQuery As String = ""
            Dim objReports As DALReports
            objReports = New DALReports
            strQuery = " Select Max(check_date) as MaxiPhysicalAuditDate From tblPhysicalInventoryChecks Where shop_ID = " & grdAllRecords.GetValue(12) & " AND status = 'Close'"

            ' The query runs once for the null test and again to read the value.
            If IsDBNull(objReports.ReturnDataRow(strQuery, Nothing)(0)) Then
            Else
                datMaxiPhysicalAuditDate = CDate(objReports.ReturnDataRow(strQuery, Nothing)(0).ToString)
                If CDate(grdAllRecords.GetValue(11)) < datMaxiPhysicalAuditDate Then
                    ShowInformationMessage(GetMessageString("gMsg_Sav_Dis_Dt_Less_Phy_Audit_Dt"))
                    Exit Sub
                ElseIf uiDispatchDateToUpdate.Value.Date < datMaxiPhysicalAuditDate Then
                    ShowInformationMessage(GetMessageString("gMsg_Dis_Dt_MustBeGreater_Phy_Audit_Dt"))
                    Exit Sub
                End If
            End If
            strQuery = " Select Max(check_date) as MaxiPhysicalAuditDate From tblPhysicalInventoryChecks Where shop_ID = " & grdAllRecords.GetValue(17) & " AND status = 'Close'"
            If IsDBNull(objReports.ReturnDataRow(strQuery, Nothing)(0)) Then
            Else
                datMaxiPhysicalAuditDate = CDate(objReports.ReturnDataRow(strQuery, Nothing)(0).ToString)
                If CDate(grdAllRecords.GetValue(16)) < datMaxiPhysicalAuditDate Then
                    ShowInformationMessage(GetMessageString("gMsg_Sav_Rec_Dt_Less_Phy_Audit_Dt"))
                    Exit Sub
                ElseIf uiReceiveDateToUpdate.Value.Date < datMaxiPhysicalAuditDate Then
                    ShowInformationMessage(GetMessageString("gMsg_Rec_Dt_MustBeGreater_Phy_Audit_Dt"))
                    Exit Sub
                End If
            End If
            ' After saving, the grid is reloaded with blnIsFormLoading raised, so code that tests
            ' that flag can skip its work during the refill.
            grpDates.Visible = False
            UpdateDates()
            blnIsFormLoading = True
            FillSTRGrid(0)
            blnIsFormLoading = False
            If grdAllRecords.RecordCount > 0 Then
                ' blnIsFormLoading was set back to False just above, so this test passes here, and
                ' the linked list and objects are refilled whenever any record exists.
                If Not blnIsFormLoading Then
                    FillLinkedSTRsListBox()
                    FillOjects()
                End If
            End If
        Catch objExp As Exception
            ShowErrorMessage(objExp.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Sends the selected record's id (column 0) and the date part of both pickers to the DAL. Any
    ''' exception is rethrown to uibtnDatesUpdates_Click, whose handler shows the message.
    ''' </summary>
    Private Sub UpdateDates()

        Try
            mobjModel = New Model.STRProcess

            With mobjModel
                .STRID = grdAllRecords.GetValue(0).ToString
                .DispatchedDate = uiDispatchDateToUpdate.Value.Date
                .ReceiveDate = uiReceiveDateToUpdate.Value.Date
            End With

            Dim blnUpdated As Boolean = New DAL.STRProcessDAL().UpdateDates(mobjModel)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Opens the date panel only when a row exists and its column 21 status is "Close", filling the
    ''' pickers with the saved dispatch and receive dates. For records with any other status the
    ''' click does nothing.
    ''' </summary>
    Private Sub btnUpdateDates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateDates.Click

        If (grdAllRecords.RowCount <= 0) Then
            ShowInformationMessage(GetMessageString("gMsgNoSTRSelectedForPrinting"))
            Exit Sub
        End If

        If grdAllRecords.GetValue(21).ToString = "Close" Then
            grpDates.Visible = True
            grpDates.BringToFront()
            uiDispatchDateToUpdate.Value = CDate(grdAllRecords.GetValue(11).ToString)
            uiReceiveDateToUpdate.Value = CDate(grdAllRecords.GetValue(16).ToString)
        End If

    End Sub
#End Region


End Class
