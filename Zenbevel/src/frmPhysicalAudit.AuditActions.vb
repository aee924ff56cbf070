' Handlers for a physical stock audit form. They fill the All Records grid with products for the
' buying codes checked in grdLineItems. The system quantity in column 5 is refreshed from closing
' stock loaded for the audit date into dt_SP_Stock. Difference (column 7), amount (column 10) and
' the Add/Update flag (column 16) are recomputed whenever physical quantity (column 6) changes by
' editing, copying, scanning or session quantities. dt_SP_Stock is shared state: the date
' Validating handler fills it, and a product not yet in the grid can only be added by product code
' once it exists. Other actions pass the grid's bound DataTable to PhysicalAuditDAL to build the
' inventory difference tab or reindex the shop.
Imports Utility.Utility
Imports DAL

Partial Public Class frmPhysicalAudit
    Inherits System.Windows.Forms.Form
    Implements IGeneral


#Region "Fill products based on selected buying code(s)..."

    ''' <summary>
    ''' Collects the checked buying codes, asks to confirm, loads the matching products for the
    ''' user's shop into grdAllRecords, then runs the audit date Validating handler so system
    ''' quantities match closing stock for the chosen date.
    ''' </summary>
    Private Sub btnFillAllProducts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFillAllProducts.Click
        Try
            Dim strSearchCriteria As String = String.Empty
            'first get all seleted Buying codes and create search criteria string...
            For Each grdRow As Janus.Windows.GridEX.GridEXRow In grdLineItems.GetRows()
                If grdRow.IsChecked = True Then
                    ' The first checked code is added without a comma and later ones with one, so
                    ' codes A and B give "A,B".
                    strSearchCriteria = strSearchCriteria & IIf(strSearchCriteria.Length = 0, grdRow.Cells(1).Value, "," & grdRow.Cells(1).Value)
                End If
            Next
            ' With no checked line item the grid is left as it was and nothing is loaded.
            If strSearchCriteria.Trim.Length = 0 Then
                ShowValidationMessage(GetMessageString("gMsgLineItemValidation"))
                Exit Sub
            End If
            'After inputs from line item collected...get confirm message
            Dim dlgResult As DialogResult = Windows.Forms.DialogResult.Yes
            ' When confirmations are switched off dlgResult stays Yes, so the grid is filled
            ' without asking.
            If gblnShowSaveConfirmationMessages = True Then
                dlgResult = ShowConfirmationMessage(GetMessageString("gMsgAssPrdGrdPopulate"), MessageBoxDefaultButton.Button1)
            End If
            If dlgResult = Windows.Forms.DialogResult.Yes Then
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                ' The old structure is cleared before rebinding so columns from an earlier load do
                ' not linger.
                grdAllRecords.ClearStructure()
                Dim dtAllRecords As New DataTable
                dtAllRecords = New PhysicalAuditDAL().GetAllProducts(strSearchCriteria, gObjUserInfo.ShopInfo.ShopID)
                'if no records found inform user to check buying codes and try again...
                If dtAllRecords.Rows.Count = 0 Then
                    ' The empty table is still bound so no rows from a previous load remain; the
                    ' Exit Sub inside Try still runs Finally, which restores the cursor.
                    ShowInformationMessage(GetMessageString("gMsgNoPrdFoundatSelectedShop"))
                    'blank grid...
                    grdAllRecords.DataSource = dtAllRecords
                    grdAllRecords.RetrieveStructure()
                    Exit Sub
                End If
                grdAllRecords.DataSource = dtAllRecords
                grdAllRecords.RetrieveStructure()

                ' Grid settings are applied after RetrieveStructure so they act on the columns
                ' just generated; the Validating handler then overwrites system quantities with
                ' closing stock for the selected date.
                ApplyGridSettings("All Records")

                'Bind SP_STock to datatable
                dtPhysicalAuditDate_Validating(dtPhysicalAuditDate, Nothing)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Runs on every path, including the early exit, so the wait cursor never stays set.
            Me.Cursor = System.Windows.Forms.Cursors.Arrow
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Sets blnImplementPhysicalAudit only while Save("") runs. Finally clears it even when Save
    ''' throws, so it does not stay set for later calls.
    ''' </summary>
    Private Sub btnImplementAudit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImplementAudit.Click
        Try
            'First Capture Physical data
            blnImplementPhysicalAudit = True
            Save("")

        Catch ex As Exception
            ' Failures here are shown as validation messages rather than error messages.
            ShowValidationMessage(ex.Message)
        Finally
            blnImplementPhysicalAudit = False
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the derived cells of the current row after a cell edit. Column 5 is system
    ''' quantity, 6 physical, 7 difference, 9 price, 10 amount, 15 marks an existing stored record
    ''' and 16 holds the Add or Update action.
    ''' </summary>
    Private Sub grdAllRecords_CellUpdated( _
        ByVal sender As Object, _
        ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs _
    ) Handles grdAllRecords.CellUpdated
        Try
            '*********************************************************************************
            'Program Control Flow:
            '(1)Calculate Inventory difference
            '(2)Calculate new total cost price
            '(3)Decide problem(add/update Physical Audit/session detail);
            '   update if product already exists in Physical_audit/session detail table
            '*********************************************************************************
            Dim decInvDiff As Double
            Dim decInvQty As Double

            '(1)Calculate Inventory difference
            If IsDBNull(grdAllRecords.GetValue(6)) Then
                ' A null physical quantity gives a difference of 0. A null system quantity makes
                ' the difference equal the physical count. Otherwise physical minus system, so
                ' system 5 and physical 8 give 3.
                decInvQty = 0
            ElseIf IsDBNull(grdAllRecords.GetValue(5)) Then
                decInvQty = CDbl(grdAllRecords.GetValue(6))
            Else
                decInvQty = CDbl(grdAllRecords.GetValue(6)) - CDbl(grdAllRecords.GetValue(5))
            End If

            If Not IsDBNull(grdAllRecords.GetValue(6)) Then
                ' The difference is stored as formatted text rounded to gintQtyRound places, so
                ' 1234.5 with two places becomes "1,234.50".
                grdAllRecords.SetValue(7, Format(System.Math.Round(decInvQty, gintQtyRound), "###,###,##0." & New String("0"c, gintQtyRound)))
            Else
                ' A null physical quantity still writes a formatted zero, so the difference column
                ' never stays null after an edit.
                grdAllRecords.SetValue(7, Format(System.Math.Round(0D, gintQtyRound), "###,###,##0." & New String("0"c, gintQtyRound)))
            End If
            '(2)Calculate new total cost price
            decInvDiff = System.Math.Round(decInvQty, gintQtyRound) * Val(grdAllRecords.GetValue(9))

            ' The amount is the rounded difference times Val of the price in column 9, so a
            ' difference of 3 at price 20 gives 60, shown as "60.00" with two amount places.
            grdAllRecords.SetValue(10, Format(System.Math.Round(decInvDiff, gintAmountRound), "###,###,##0." & New String("0"c, gintAmountRound)))

            '(3)Decide problem(add/update Physical Audit/session detail);

            If grdAllRecords.GetValue(15) <> "0" Then
                ' Column 15 other than "0" means the product is already stored for the audit or
                ' session, so the row is marked Update; "0" marks a new row as Add.
                grdAllRecords.SetValue(16, "Update")
            Else
                grdAllRecords.SetValue(16, "Add")
            End If

        Catch ex As Exception
            ' Errors are shown without undoing cells already set above.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads dt_SP_Stock with closing stock for the user's shop on the picked date behind a
    ''' four-step progress bar. If the grid has rows, each row's system quantity is replaced with
    ''' ClosingStock where it differs and the difference is recomputed. The fill handler also calls
    ''' this with Nothing for e, so it must not use the event args.
    ''' </summary>
    Private Sub dtPhysicalAuditDate_Validating( _
        ByVal sender As Object, _
        ByVal e As System.ComponentModel.CancelEventArgs _
    ) Handles dtPhysicalAuditDate.Validating
        ' Counts the rows whose system quantity gets replaced.
        Dim intCounter As Integer = 0
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Dim objProgress As Utility.frmProgressBar_Dynamic
            ' The bar is created with four steps, matching the four increments below.
            objProgress = Utility.Utility.ShowProgressBar_Dynamic("frmPhysicalAudit", 4, "Loading system inventory")
            Try
                ' Exit stays disabled while stock loads and is re-enabled in the inner Finally.
                ' DoEvents lets the bar repaint between steps.
                btnExit.Enabled = False
                Application.DoEvents()
                objProgress.PB.Value += 1
                ' Holds the second step on screen for one second before the stock query runs.
                System.Threading.Thread.Sleep(1000)
                Application.DoEvents()
                objProgress.PB.Value += 1
                ' dt_SP_Stock is replaced on every validation, so any key constraint on the
                ' earlier table is gone and is added again below.
                dt_SP_Stock = New DAL.PhysicalAuditDAL().GetClosingStockByDate_SP_Stock(gObjUserInfo.ShopInfo.ShopID, Me.dtPhysicalAuditDate.Value)
                Application.DoEvents()
                objProgress.PB.Value += 1
                Application.DoEvents()
                objProgress.PB.Value += 1
            Catch ex As Exception
                ' Rethrows to the outer handler; the inner Finally still closes the bar and
                ' re-enables Exit first.
                Throw ex
            Finally
                objProgress.Close()
                btnExit.Enabled = True
            End Try

            ' With an empty grid only the stock table is loaded. Product code entry later uses it
            ' to add rows.
            If grdAllRecords.RowCount = 0 Then
                Exit Sub
            End If
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Dim dTableAllRecords As System.Data.DataTable
            dTableAllRecords = CType(grdAllRecords.DataSource, System.Data.DataTable)
            ' Commits pending row states of the bound table before system quantities are
            ' overwritten.
            dTableAllRecords.AcceptChanges()

            ' Rows.Find needs a primary key. The unique constraint with isPrimaryKey True makes
            ' column 0 the key, added once per loaded table. Duplicate IDs in column 0 make Add
            ' throw, which the outer handler shows as the generic message.
            If dt_SP_Stock.Constraints.Count = 0 Then
                Dim uk As UniqueConstraint
                uk = New UniqueConstraint("PKItemID", dt_SP_Stock.Columns(0), True)
                dt_SP_Stock.Constraints.Add(uk)
            End If

            Dim row As DataRow
            Dim row1 As DataRow
            For Each row1 In dTableAllRecords.Rows
                ' Rows whose product_item_id has no stock entry keep their current system
                ' quantity.
                row = dt_SP_Stock.Rows.Find(row1("product_item_id"))
                If Not row Is Nothing Then
                    ' With system 5, closing stock 7 and physical 8, the row becomes system 7 and
                    ' difference 1. The difference is written as a number here, not as the
                    ' formatted text CellUpdated writes.
                    If row1(5) <> row("ClosingStock") Then 'check with system inventory column value(5)
                        row1(5) = row("ClosingStock")
                        row1(7) = row1(6) - row1(5)
                        intCounter += 1
                    End If
                End If
            Next

            ' Rebinding and Refetch make the grid show the overwritten values, and the settings
            ' are applied again.
            grdAllRecords.DataSource = dTableAllRecords
            grdAllRecords.Refetch()
            ApplyGridSettings("All Records")
        Catch ex As Exception
            ' Exceptions from System.Data, such as a constraint violation, show a generic message;
            ' others show their own text.
            If ex.Source = "System.Data" Then
                ShowErrorMessage(GetMessageString("gstrMsgUnexpectedError"))
            Else
                ShowErrorMessage(ex.Message)
            End If
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Arrow
        End Try
    End Sub

#Region "inventory difference tab features..."
    ''' <summary>
    ''' Builds the checked buying code list, then switches to tab 1. DisplayPhysicalInvDifference
    ''' receives the shop, the codes and the grid's bound table, and its dataset fills the
    ''' difference grid plus two lists: products not in the shop and products not in the physical
    ''' audit.
    ''' </summary>
    Private Sub btnInvDifference_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInvDifference.Click
        Dim strProductsToBalance As String = ""
        For Each grdRow As Janus.Windows.GridEX.GridEXRow In grdLineItems.GetRows()
            If grdRow.IsChecked = True Then
                ' Codes are joined with comma and space here, so A and B give "A, B", unlike the
                ' plain comma used when filling products. An empty list is not rejected.
                If strProductsToBalance.Length = 0 Then
                    strProductsToBalance = grdRow.Cells(1).Value
                Else
                    strProductsToBalance = strProductsToBalance & ", " & grdRow.Cells(1).Value
                End If
            End If
        Next
        ' An empty All Records grid stops the action before any flag or tab changes.
        If grdAllRecords.RowCount = 0 Then
            ShowErrorMessage(GetMessageString("gMsgNoValidRecInGridValidation"))
            Exit Sub
        End If

        ' Set before the load, so it stays set even when the load below fails.
        blnInvDiffClicked = True
        TabPhysicalAudit.SelectedIndex = 1
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Try
            Dim dTable As New DataTable
            Dim dSet As New DataSet
            dTable = CType(grdAllRecords.DataSource, DataTable)

            ' The DAL gets the bound table itself, including any edits not yet saved.
            dSet = New DAL.PhysicalAuditDAL().DisplayPhysicalInvDifference(gObjUserInfo.ShopInfo.ShopID, strProductsToBalance, dTable)
            grdInvDifference.DataSource = dSet.Tables("Inv_Difference")
            grdInvDifference.RetrieveStructure()
            Dim dRow As DataRow
            lstViewNotInShops.Items.Clear()
            For Each dRow In dSet.Tables("Not_In_Shop").Rows
                ' Each entry uses the product item ID as the item key and the product code as the
                ' visible text, with no image key.
                lstViewNotInShops.Items.Add(CType(dRow("Product_Item_Id"), String), CType(dRow("Product Code"), String), "")
            Next
            ' The counts come from the lists just filled, so an empty result shows "Products: 0".
            lblTotalNotInShop.Text = "Products: " & lstViewNotInShops.Items.Count
            lstViewNotInPhy.Items.Clear()
            Dim listViewItem As Windows.Forms.ListViewItem
            For Each dRow In dSet.Tables("Not_In_PhyAudit").Rows
                Dim strArr(0) As String
                strArr(0) = CType(dRow("Product Code"), String)
                listViewItem = New ListViewItem(strArr)
                lstViewNotInPhy.Items.Add(listViewItem)
            Next
            lblTotalNotInPhysical.Text = "Products: " & lstViewNotInPhy.Items.Count
            ApplyGridSettings("Inventory Difference")

            ApplySecurity(EnumDataMode.View, "")

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Arrow
        End Try

    End Sub
#End Region


    ''' <summary>
    ''' Opens a new search form as a maximized, sizable child of this form's MDI parent. It does so
    ''' only when an open form shares MDIParent1's name; otherwise the created form is never shown.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim frmPhysicalChildSearch As New frmPhysicalAuditSearch
        For Each frm As Form In Application.OpenForms
            If frm.Name = MDIParent1.Name Then
                frmPhysicalChildSearch.TopLevel = False
                frmPhysicalChildSearch.MdiParent = Me.MdiParent
                Application.DoEvents()
                ApplyStyleSheet(frmPhysicalChildSearch, frmPhysicalChildSearch.Name, "Form")
                frmPhysicalChildSearch.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
                frmPhysicalChildSearch.WindowState = System.Windows.Forms.FormWindowState.Maximized
                frmPhysicalChildSearch.Show()
                Exit For
            End If
        Next

    End Sub

#Region "Reindex Shop Code..."

    ''' <summary>
    ''' Clears the password, hides the reindex panel and removes the Enter and Escape bindings set
    ''' when it was opened.
    ''' </summary>
    Private Sub btnCancelReIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelReIndex.Click
        txtPassword.Text = ""
        grpBoxReIndex.Visible = False
        Me.AcceptButton = Nothing
        Me.CancelButton = Nothing
    End Sub

    ''' <summary>
    ''' Shows the reindex panel and binds Enter to reindex and Escape to cancel while it is open.
    ''' </summary>
    Private Sub btnShopReindex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShopReindex.Click
        Me.grpBoxReIndex.Visible = True
        txtPassword.Focus()
        Me.AcceptButton = btnReIndex
        Me.CancelButton = btnCancelReIndex
    End Sub

    Private Sub btnReIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReIndex.Click
        Try
            ' An exact, case-sensitive match with the ReindexPassword setting is required. On a
            ' mismatch the panel stays open with the typed text kept.
            If Not String.Equals(txtPassword.Text, System.Configuration.ConfigurationManager.AppSettings("ReindexPassword")) Then
                ShowErrorMessage(GetMessageString("gMsgInvalidPasswordTryAgain"))
                Exit Sub
            End If
            ' The password is checked first, so an empty grid is reported only after a correct
            ' password, and the panel stays open.
            If grdAllRecords.RecordCount = 0 Then
                ShowInformationMessage(GetMessageString("gMsgPhAuditReindex"))
                Exit Sub
            End If
            Dim dTable As New DataTable
            dTable = CType(grdAllRecords.DataSource, DataTable)
            ' The grid's bound table is sent for the user's shop. The confirmation follows
            ' whenever the call returns without throwing, whatever Boolean it returns.
            Dim blnSuccess As Boolean = New PhysicalAuditDAL().ReIndexShop(dTable, gObjUserInfo.ShopInfo.ShopID)
            ShowInformationMessage(GetMessageString("gMsgShopInvUpdatedConfirm"))

            'now hide the groupbox
            grpBoxReIndex.Visible = False
            txtPassword.Text = String.Empty
            'make the focus unselected when the reindexing shop inventory is complete
            Me.AcceptButton = Nothing
            Me.CancelButton = Nothing
        Catch ex As Exception
            ' On failure the panel, password text and key bindings stay as they were, so the user
            ' can retry.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' As each record row loads, looks up its product item ID (cell 12) in the table bound to
    ''' grdDaySummaryReport. If blnResetPhysicalQty is set, matching rows get a pink physical
    ''' quantity cell. If blnHighlightCell is set, matching rows turn purple and their physical
    ''' quantity is zeroed. Both flags can apply to the same row.
    ''' </summary>
    Private Sub grdAllRecords_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdAllRecords.LoadingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then

                If blnResetPhysicalQty = True Then


                    Dim BGBlue As New Janus.Windows.GridEX.GridEXFormatStyle
                    Dim dtRowChanged As DataRow

                    BGBlue.BackColor = Color.Pink
                    Dim dTableAllRecords As System.Data.DataTable
                    dTableAllRecords = CType(grdDaySummaryReport.DataSource, System.Data.DataTable)

                    ' The day summary table gets column 0 as primary key on first use so Rows.Find
                    ' can work. Later rows reuse it.
                    If dTableAllRecords.Constraints.Count = 0 Then
                        Dim uk As UniqueConstraint
                        uk = New UniqueConstraint("PKItemID", dTableAllRecords.Columns(0), True)
                        dTableAllRecords.Constraints.Add(uk)
                    End If

                    ' Rows whose product is not in the day summary are left unstyled.
                    dtRowChanged = dTableAllRecords.Rows.Find(e.Row.Cells(12).Value)

                    If Not dtRowChanged Is Nothing Then
                        e.Row.Cells(6).FormatStyle = BGBlue
                    End If
                End If
                If blnHighlightCell = True Then


                    Dim BGBlue As New Janus.Windows.GridEX.GridEXFormatStyle
                    Dim dtRowChanged As DataRow
                    BGBlue.BackColor = Color.MediumPurple
                    Dim dTableAllRecords As System.Data.DataTable
                    dTableAllRecords = CType(grdDaySummaryReport.DataSource, System.Data.DataTable)

                    If dTableAllRecords.Constraints.Count = 0 Then
                        Dim uk As UniqueConstraint
                        uk = New UniqueConstraint("PKItemID", dTableAllRecords.Columns(0), True)
                        dTableAllRecords.Constraints.Add(uk)
                    End If

                    dtRowChanged = dTableAllRecords.Rows.Find(e.Row.Cells(12).Value)
                    If Not dtRowChanged Is Nothing Then
                        ' Runs on each load of the row. Physical becomes 0 and the difference
                        ' becomes minus the system quantity, so system 5 gives -5. Amount and
                        ' action cells are not touched here.
                        e.Row.RowStyle = BGBlue
                        e.Row.BeginEdit()
                        e.Row.Cells(6).Value = 0
                        e.Row.Cells(7).Value = Val(e.Row.Cells(6).Value) - Val(e.Row.Cells(5).Value)
                        e.Row.EndEdit()
                    End If
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#Region "New Session Search Screen..."

    ''' <summary>
    ''' Opens a session form as a child of the open form named like MDIParent1. The style sheet is
    ''' applied with the text "55" where the search handler passes the form's name.
    ''' </summary>
    Private Sub btnNewSession_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frmPhysicalSession As New frmPhysicalAuditSession
        For Each frm As Form In Application.OpenForms
            If frm.Name = MDIParent1.Name Then
                frmPhysicalSession.MdiParent = frm
                Application.DoEvents()
                ApplyStyleSheet(frmPhysicalSession, CStr(55), "Form")
                frmPhysicalSession.Show()
                Exit For
            End If
        Next
    End Sub

#End Region

    Private Sub btnDaySummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDaySummary.Click
        'make the day summary tab selected
        Try
            ' Index 2 is the day summary tab.
            Me.TabPhysicalAudit.SelectedIndex = 2
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#Region "Copy system quantity to physical quantity..."
    ''' <summary>
    ''' For each row with a nonzero system quantity, sets physical equal to system, making the
    ''' difference 0, and marks the row Add or Update from column 15. System 5 gives physical 5 and
    ''' difference 0. The amount column is not recomputed.
    ''' </summary>
    Private Sub btnCopyQuantity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyQuantity.Click
        Try

            If grdAllRecords.RecordCount = 0 Then
                ShowErrorMessage(GetMessageString("gMsgNoValidRecInGridValidation"))
                Exit Sub
            End If

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Dim dTable As New DataTable

            dTable = CType(Me.grdAllRecords.DataSource, DataTable)
            For Each dTableRow As DataRow In dTable.Rows

                ' DBNull converts to an empty string and Val gives 0 for it, so null or zero
                ' system quantities are skipped and their physical quantity is kept.
                If Val(dTableRow(5).ToString) = 0 Then
                    Continue For
                Else
                    dTableRow(6) = Val(dTableRow(5).ToString) 'Physical qty
                    dTableRow(7) = Val(dTableRow(6).ToString) - Val(dTableRow(5).ToString) 'difference
                    If dTableRow(15) <> "0" Then
                        dTableRow(16) = "Update"
                    Else
                        dTableRow(16) = "Add"
                    End If

                End If
            Next
            ' Refetch makes the grid show the values changed directly in the table.
            Me.grdAllRecords.Refetch()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Arrow
        End Try

    End Sub
#End Region


#Region "New Implementation on input of product code for physical inventory"

    ''' <summary>
    ''' Handles a product entered in the product code control. If the grid already has its item ID
    ''' in column 12, physical quantity grows by dblSessionQty, or by one outside session mode.
    ''' Otherwise a new row is built from the first matching dt_SP_Stock row. Either way
    ''' dblSessionQty is reset to 0 once applied.
    ''' </summary>
    Private Sub UiCtrlProductCode1_GetProduct(ByVal sender As Zenbevel.uiCtrlProductCode) Handles UiCtrlProductCode1.GetProduct
        Try
            Dim dTableAllRecords As New DataTable
            Dim dTableSPStock As New DataTable

            'According to the derived session quantity change the Physical Qty of the already (Physcal_audut table)maintained in the grid.
            dTableAllRecords = CType(Me.grdAllRecords.DataSource, DataTable)

            'Following code is written because after Updating Record through Reset session button
            'the datatable was getting the updated row...So accept change is called...
            dTableAllRecords.AcceptChanges()

            'Set Physical quantity increment to session quentity for updated product
            'And also increment to one for newly entered product
            For Each dTableRow As DataRow In dTableAllRecords.Rows
                ' Column 12 is converted with CDbl; a non-numeric value throws and is reported by
                ' the Catch.
                If CDbl(dTableRow(12).ToString) = UiCtrlProductCode1.ProductItemID Then

                    If Me.dblSessionQty <> 0 Then
                        ' A pending session quantity is added to the count, so physical 3 plus
                        ' session 2 gives 5.
                        dTableRow(6) = Val(dTableRow(6)) + Me.dblSessionQty
                    Else
                        If Not UiCtrlProductCode1.UsingForSessions Then
                            ' In session mode with no session quantity the count is left
                            ' unchanged, and only the derived columns below are recomputed.
                            dTableRow(EnumGridPhyInvChecks.PhysicalInventory) += 1
                        End If
                    End If
                    If dTableRow(15) <> "0" Then
                        dTableRow(16) = "Update"
                    Else
                        dTableRow(16) = "Add"
                    End If

                    'update Inventory Difference
                    dTableRow(7) = Val(dTableRow(6)) - Val(dTableRow(5))

                    'update Inventory Difference Amount
                    dTableRow(10) = Val(dTableRow(9)) * Val(dTableRow(7))
                    ' Difference and amount are now numbers, so difference 2 at price 20 gives 40.
                    ' The session quantity is cleared so it applies to one product only, and Exit
                    ' Sub skips adding a new row.
                    chkProductDetail_CheckedChanged(Me.chkProductDetail, Nothing)
                    Me.dblSessionQty = 0
                    Exit Sub
                End If
            Next

            'If no data is present in SP_STOCK table then Stop the search and go back to physical audit and call
            'SP_STOCK form. Moreover load the detail of selected product from SP_STOCK table
            If IsNothing(dt_SP_Stock) Then
                ' Without loaded stock no row can be built. The Load Inventory button is shown and
                ' dblSessionQty is left as it is.
                btnFirstLoad.Visible = True
                ShowInformationMessage("Please click on 'Load Inventory' button to prepare inventory")
                Exit Sub
            End If


            '****************************************************************************************
            'Load the stock info and zero sold items and sold with stock for the selected product
            '****************************************************************************************
            If Not IsNothing(dt_SP_Stock) Then

                ' The ID is quoted as text in the filter. If no stock row matches, nothing is
                ' added, but the product detail handler below still runs.
                Dim drArr() As DataRow = dt_SP_Stock.Select("Product_item_id ='" & UiCtrlProductCode1.ProductItemID & "'")
                If drArr.Length > 0 Then
                    ' A fresh row holds the column defaults, so cell 6 is normally null and the
                    ' first branch of each check below applies.
                    Dim drTemp As DataRow = dTableAllRecords.NewRow
                    drTemp(0) = drArr(0)("Product_Item_ID")
                    drTemp(1) = drArr(0)("ProductCode")
                    drTemp(2) = drArr(0)("Item_Name")
                    drTemp(3) = drArr(0)("SizeName")
                    drTemp(4) = drArr(0)("ColorName")
                    drTemp(5) = drArr(0)("ClosingStock") 'system qty
                    ' A session quantity becomes the count. A scan outside session mode counts 1.
                    ' Session mode without a quantity gives Val of an empty string, 0.
                    If Me.dblSessionQty <> 0 Then
                        If IsDBNull(drTemp(6)) Then
                            drTemp(6) = Me.dblSessionQty
                        Else
                            drTemp(6) = Val(drTemp(6)) + Me.dblSessionQty
                        End If

                    Else
                        If Not UiCtrlProductCode1.UsingForSessions Then 'physical inv
                            If IsDBNull(drTemp(6)) Then
                                drTemp(6) = 1
                            Else
                                drTemp(6) = Val(drTemp(6)) + 1
                            End If
                        Else
                            drTemp(6) = Val("" & drTemp(6))
                        End If
                    End If

                    ' The difference and amount use the counted quantity. Physical 1, closing 5
                    ' and price 20 give a difference of -4 and an amount of -80.
                    drTemp(7) = CDbl(drTemp(6)) - drArr(0)("ClosingStock")
                    ' New rows are tagged "PhyInv Wastage" and flagged Add, with "0" in columns
                    ' 14, 15 and 17, since nothing is stored for them yet.
                    drTemp(8) = "PhyInv Wastage"
                    drTemp(9) = drArr(0)("Price")

                    drTemp(10) = drArr(0)("Price") * (CDbl(drTemp(6)) - drArr(0)("ClosingStock"))
                    drTemp(11) = ""
                    drTemp(12) = drArr(0)("Product_Item_ID")
                    drTemp(13) = drArr(0)("Product_Number")
                    drTemp(14) = "0"
                    drTemp(15) = "0"
                    drTemp(16) = "Add"
                    drTemp(17) = "0"
                    ' Cleared before the row is added so the quantity is not applied to the next
                    ' product.
                    Me.dblSessionQty = 0

                    'Add record in datatable which would be shown on the grid
                    dTableAllRecords.Rows.Add(drTemp)
                    Application.DoEvents()
                    ' The structure is regenerated after the row is added, and the grid settings
                    ' are applied again on the new columns.
                    Me.grdAllRecords.RetrieveStructure()
                    ApplyGridSettings("All Records")
                End If
            End If

            ' Runs when a new row was added or when the stock lookup found no match.
            chkProductDetail_CheckedChanged(Me.chkProductDetail, Nothing)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Checks every line item row.
    ''' </summary>
    Private Sub btnAllLineItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllLineItems.Click
        Dim grdRow As Janus.Windows.GridEX.GridEXRow
        For Each grdRow In grdLineItems.GetRows
            grdRow.IsChecked = True
        Next
    End Sub

    ''' <summary>
    ''' Flips each row's check, so checked rows become unchecked and the rest become checked.
    ''' </summary>
    Private Sub btnInvertLineItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInvertLineItems.Click
        Dim grdRow As Janus.Windows.GridEX.GridEXRow
        For Each grdRow In grdLineItems.GetRows
            grdRow.IsChecked = Not grdRow.IsChecked
        Next
    End Sub


End Class
