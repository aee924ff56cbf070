' Holds the column and tab ordinals for the physical audit form and the event handlers that act on
' its grids. The enum values double as grid column indexes and DataRow indexes, so each enum's
' order must match the column order of the table bound to its grid. btnFirstLoad fills the cached
' closing-stock table dt_SP_Stock. UiCtrlSessions1_GetUpdatedData then merges counted session
' quantities into the grdAllRecords table, and it does nothing until that cache exists. Other
' handlers gate tab changes, filter or check the grid, load products through the search loader and
' collect IDs of deleted rows in strDeletedIDs.
Imports Utility
Imports Utility.ModUtlGlobalEnums.ModuleName
Imports Utility.ModUtlGlobalEnums
Imports Utility.ModUtlGlobalConstants
Imports Utility.ModUtlGlobalFunctions
Imports Utility.ModuleFunctions
Imports Utility.ModuleMessagesAndNotification

Partial Public Class frmPhysicalAudit
    Inherits System.Windows.Forms.Form

    Implements IGeneral

#Region "Windows Variables & Constant"

    ''' <summary>
    ''' Compared with TabPhysicalAudit.SelectedIndex, so the order must follow the tab order: 0 is
    ''' the audit tab, 1 inventory difference, 2 day summary report.
    ''' </summary>
    Enum EnumTabPages
        PhyiscalAudit
        InventoryDifference
        DaySummaryReport
    End Enum

    ''' <summary>
    ''' Column positions from Selector = 0 to GLAccountTitle = 10.
    ''' </summary>
    Enum EnumGridLineItems
        Selector
        LineItemID
        LineItemName
        LineItemCode
        ProductCode
        SortOrder
        Comments
        IsReadOnly
        GLAccountID
        GLAccountCode
        GLAccountTitle
    End Enum

    ''' <summary>
    ''' Used both as a grdAllRecords column index and as a DataRow index into its DataTable, so the
    ''' table's column order must match. For example, PhysicalInventory is 6, QtyDifference 7,
    ''' PCheckItemsID 15 and ActionType 16.
    ''' </summary>
    Enum EnumGridPhyInvChecks
        ID
        ProductItemCode
        ProductName
        Size
        Colour
        SystemInventory
        PhysicalInventory
        QtyDifference
        ChargeTo
        Rate
        Amount
        Remarks
        ProductItemID
        ProductNo
        PCheckID
        PCheckItemsID
        ActionType
        Action
    End Enum

    ''' <summary>
    ''' Column positions from ProductId = 0 to Difference = 4.
    ''' </summary>
    Enum EnumGridInvDifference
        ProductId
        ProductName
        QtyDifference
        QtyShop
        Difference
    End Enum

    ''' <summary>
    ''' The trailing comments count from 1, but the enum starts at 0. ProductItemId is 0 and
    ''' NetSalesAmt is 23, so each column index is its comment number minus one.
    ''' </summary>
    Enum EnumGridDaySummaryReport

        ProductItemId       '1
        ProductNumber       '2
        ProductCode         '3
        ProductName         '4
        Size                '5
        Colour              '6
        Quantity            '7
        Amount              '8
        ProductPrice        '9 
        StockInQty          '10
        StockInAmt          '11
        StockOutQty         '12
        StockOutAmt         '13
        SaleQty             '14
        SaleAmt             '15
        ReturnQty           '16
        ReturnAmt           '17
        Discount            '18
        ProductionInQty     '19
        ProductionInAmt     '20
        ProductionOutQty    '21
        ProductionOutAmt    '22
        NetSalesQty         '23
        NetSalesAmt         '24

    End Enum

    ''' <summary>
    ''' Columns of grdAllRecords and its DataTable as FillModel and GetAllRecords read them, in the
    ''' order of PhysicalAuditDAL.GetExistingPhysicalInventory (the same as EnumGridPhyInvChecks);
    ''' PhysicalQuantityOld is the action type column that marks a row "Add" or "Update".
    ''' </summary>
    Enum EnumPhysicalAudit
        ID
        ProductCode
        ProductName
        Size
        Combination
        SystemQuantity
        PhysicalQuantity
        QtyDifference
        ChargedTo
        Rate
        Amount
        Comments
        ProductItemID
        ProductNumber
        PCheckID
        PCheckItems
        PhysicalQuantityOld
        Action
    End Enum

    ''' <summary>
    ''' Positions in grdAllRecords: the first row, and the physical quantity column that F9 jumps to.
    ''' </summary>
    Enum EnumGridView
        FirstRow = 0
        ''' <summary>
        ''' Resolves to 6, the same position as EnumGridPhyInvChecks.PhysicalInventory.
        ''' </summary>
        Quantity = EnumPhysicalAudit.PhysicalQuantity
    End Enum
#End Region

#Region "Forms Events"

    ''' <summary>
    ''' Cancelling e keeps the current tab. The checks use SelectedIndex rather than e.TabPageIndex.
    ''' </summary>
    Private Sub TabPhysicalAudit_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabPhysicalAudit.Selecting
        ' The inventory difference tab opens only after blnInvDiffClicked has been set True; this
        ' handler never sets it.
        If TabPhysicalAudit.SelectedIndex = EnumTabPages.InventoryDifference And blnInvDiffClicked = False Then
            e.Cancel = True
        End If
        ' Being on the audit tab clears blnInvDiffClicked, so the difference tab has to be
        ' unlocked again. Security is then reapplied for the record's current mode.
        If TabPhysicalAudit.SelectedIndex = EnumTabPages.PhyiscalAudit Then
            'As per task issue 246,239
            blnInvDiffClicked = False
            'As per Task no 3294
            If gObjUserInfo.GroupInfo.GroupType = enumGroupType.AdminGroupType And Utility.SymmetricEncryption.Decrypt(Utility.GetSystemConfigurationValue("Version"), "f") = "1" Then
                ' mPKID = 0 means no saved record, so controls are set for New; otherwise they are
                ' set for Update. An admin group whose decrypted setting is not "1" gets no
                ' ApplySecurity call here.
                If mPKID = 0 Then
                    ApplySecurity(EnumDataMode.[New], "")
                Else
                    ApplySecurity(EnumDataMode.Update, "")
                End If

            ElseIf gObjUserInfo.GroupInfo.GroupType = enumGroupType.NormalGroupType Or gObjUserInfo.GroupInfo.GroupType = enumGroupType.ShopUsersType Then
                If mPKID = 0 Then
                    ApplySecurity(EnumDataMode.[New], "")
                Else
                    ApplySecurity(EnumDataMode.Update, "")
                End If

            End If
        End If
        ' The day summary report needs at least one row in grdAllRecords. With none, a message
        ' asks the user to save the audit first and the switch is cancelled; otherwise controls
        ' switch to print mode.
        If TabPhysicalAudit.SelectedIndex = EnumTabPages.DaySummaryReport Then
            'Added on 11-01-2011 : As per task issue 246,239
            If grdAllRecords.RecordCount = 0 Then
                ShowValidationMessage(GetMessageString("gMsgSavePhysicalAudit"))
                e.Cancel = True
            Else
                ApplySecurity(EnumDataMode.SelectPrint, "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stops the selection from resting on the grid's blank new-record row by stepping back one
    ''' row. The RowCount guard avoids moving to row -1 on an empty grid.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAllRecords.SelectionChanged
        Try
            If grdAllRecords.RowCount > 0 Then
                If grdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.NewRecord Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the product name column with the check box. Size and Colour follow only when
    ''' product_code_only is false; otherwise their visibility is left as is. The session merge also
    ''' calls this directly with e = Nothing.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        Try
            grdAllRecords.RootTable.Columns(EnumGridPhyInvChecks.ProductName).Visible = chkProductDetail.Checked
            If Not CBool(Utility.GetSystemConfigurationValue("product_code_only")) Then
                grdAllRecords.RootTable.Columns(EnumGridPhyInvChecks.Size).Visible = chkProductDetail.Checked
                grdAllRecords.RootTable.Columns(EnumGridPhyInvChecks.Colour).Visible = chkProductDetail.Checked
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Index 0 means no filter and does nothing. Any other option on an empty grid only shows a
    ''' validation message.
    ''' </summary>
    Private Sub cboOptions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOptions.SelectedIndexChanged
        Try
            If cboOptions.SelectedIndex > 0 And grdAllRecords.RecordCount = 0 Then
                ShowValidationMessage(GetMessageString("gMsgNoValidRecInGridValidation"))
                Exit Sub
            End If
            If cboOptions.SelectedIndex = 0 Then
                Exit Sub
            End If
            Dim dt1 As New DataTable("SearchResults")
            Dim dv As DataView
            ' Works on a copy, so the table behind the grid is not changed by the filter. For a
            ' DataView source the copy is of the whole underlying table, not only the rows the
            ' view shows.
            If grdAllRecords.DataSource.GetType().Name = "DataTable" Then
                dt1 = CType(grdAllRecords.DataSource, DataTable).Copy
                dt1.TableName = "SearchResults"
            ElseIf grdAllRecords.DataSource.GetType().Name = "DataView" Then
                dt1 = CType(grdAllRecords.DataSource, DataView).Table.Copy
                dt1.TableName = "SearchResults"
            End If

            ' Filters use the grid's display column names. "Delete Empty Rows" drops a row only
            ' when both quantities are 0. "Show Difference Only" drops a row whose difference is
            ' 0, such as System Qty 5 with Physical Qty 5.
            If cboOptions.Text = "Delete Empty Rows" Then
                dv = Utility.GetFilterDataFromDataTable(dt1, "[System Qty] <> 0 or [Physical Qty] <> 0 ", "")
            ElseIf cboOptions.Text = "Show Difference Only" Then
                dv = Utility.GetFilterDataFromDataTable(dt1, "[Qty Difference] <> 0", "")
            End If
            ' The grid is rebound to the filtered copy, so a second filter applies to rows already
            ' narrowed. RetrieveStructure rebuilds the columns, which is why ApplyGridSettings
            ' must run again afterwards.
            grdAllRecords.DataSource = dv.ToTable
            grdAllRecords.Refetch()
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings("All Records")
            ' After rebinding, the current row may be the new-record row, so it is stepped back as
            ' in grdAllRecords_SelectionChanged.
            If grdAllRecords.RecordCount > 0 Then
                If grdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.NewRecord Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            End If


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Merges each row of the session's update table into the grdAllRecords table. Column 0 holds
    ''' the product code and "Quantity" holds the counted amount. A code found in dt_SP_Stock either
    ''' updates the matching grid rows or adds a new row. A code that is missing is written to
    ''' Session_FileException.txt, and nothing at all is merged while dt_SP_Stock is Nothing.
    ''' </summary>
    Private Sub UiCtrlSessions1_GetUpdatedData(ByVal sender As Zenbevel.uiCtrlSessions) Handles UiCtrlSessions1.GetUpdatedData
        Try
            ' strProdNotFound is set to Nothing after each file write, so it is recreated here for
            ' the next merge.
            If strProdNotFound Is Nothing Then strProdNotFound = New Text.StringBuilder
            Dim dt_Updates As DataTable = New DataTable
            dt_Updates = sender.TblUpdates
            If dt_Updates Is Nothing Then Exit Sub

            '27094 - fill the audit screen from the updated session table

            Dim dtGridRecord As New DataTable
            Dim dtSessionItems As DataTable = New DataTable
            dtGridRecord = grdAllRecords.DataSource
            ' Commits pending edits before the merge, so afterwards only rows changed or added in
            ' this pass carry a Modified or Added state.
            dtGridRecord.AcceptChanges()
            'THIS CODE ADDED On 27/05/2011 TO FIX "Input Array Is Of Wrong Format"
            For i As Integer = 0 To dt_Updates.Rows.Count - 1
                ' Val returns 0 for a blank or non-numeric quantity.
                dblSessionQty = Val(dt_Updates.Rows(i)("Quantity").ToString & "")

                UiCtrlProductCode1.UsingForSessions = True

                If Not IsNothing(dt_SP_Stock) Then
                    'Handling Quantity False Issue For Normal Products
                    If dt_Updates.Rows(i)(0).ToString.Contains("-") = False And Utility.GetSystemConfigurationValue("product_code_only") = False Then
                        dt_Updates.Rows(i)(0) = dt_Updates.Rows(i)(0) & "-999-999"
                    End If
                    Dim arrRow() As DataRow = dt_SP_Stock.Select("Productcode ='" & dt_Updates.Rows(i)(0) & "'")
                    If arrRow.Length > 0 Then
                        Dim arrNewRows() As DataRow = dtGridRecord.Select("[Product Code]='" & dt_Updates.Rows(i)(0) & "'")
                        'Task #27094 for repeating sessions in physical audit session screen
                        If arrNewRows.Length > 0 Then
                            For Each row As DataRow In arrNewRows
                                row(EnumGridPhyInvChecks.PhysicalInventory) = Val(row(EnumGridPhyInvChecks.PhysicalInventory)) + dblSessionQty
                                row(EnumGridPhyInvChecks.QtyDifference) = Val(row(EnumGridPhyInvChecks.PhysicalInventory)) - Val(row(EnumGridPhyInvChecks.SystemInventory))
                                row(EnumGridPhyInvChecks.Amount) = Val(row(EnumGridPhyInvChecks.Rate)) * row(EnumGridPhyInvChecks.QtyDifference)
                                If row(EnumGridPhyInvChecks.PCheckItemsID) <> "0" Then
                                    row(EnumGridPhyInvChecks.ActionType) = "Update"
                                Else
                                    row(EnumGridPhyInvChecks.ActionType) = "Add"
                                End If
                            Next
                            Continue For
                        Else
                            'Create a row for adding a product
                            With dtGridRecord
                                ' A new row takes its identity, name, size, colour, closing stock
                                ' and price from the first matching stock row.
                                Dim dtRow As DataRow = dtGridRecord.NewRow
                                dtRow(EnumGridPhyInvChecks.ID) = arrRow(0)("Product_Item_ID")
                                dtRow(EnumGridPhyInvChecks.ProductItemCode) = arrRow(0)("ProductCode")
                                dtRow(EnumGridPhyInvChecks.ProductName) = arrRow(0)("Item_Name")
                                dtRow(EnumGridPhyInvChecks.Size) = arrRow(0)("SizeName")
                                dtRow(EnumGridPhyInvChecks.Colour) = arrRow(0)("ColorName")
                                dtRow(EnumGridPhyInvChecks.SystemInventory) = arrRow(0)("ClosingStock")
                                'Task #27724 handling Null check error on conversion of string to double
                                If dblSessionQty <> 0 Then
                                    If IsDBNull(dtRow(EnumGridPhyInvChecks.PhysicalInventory)) Then
                                        dtRow(EnumGridPhyInvChecks.PhysicalInventory) = dblSessionQty
                                    Else
                                        dtRow(EnumGridPhyInvChecks.PhysicalInventory) = Val(dtRow(EnumGridPhyInvChecks.PhysicalInventory)) + dblSessionQty
                                    End If
                                Else
                                    If Not UiCtrlProductCode1.UsingForSessions Then
                                        If IsDBNull(dtRow(EnumGridPhyInvChecks.PhysicalInventory)) Then
                                            dtRow(EnumGridPhyInvChecks.PhysicalInventory) = 1
                                        Else
                                            dtRow(EnumGridPhyInvChecks.PhysicalInventory) = Val(dtRow(EnumGridPhyInvChecks.PhysicalInventory)) + 1
                                        End If
                                    Else
                                        dtRow(EnumGridPhyInvChecks.PhysicalInventory) = Val("" & dtRow(EnumGridPhyInvChecks.PhysicalInventory))
                                    End If
                                End If
                                ' The difference is counted minus closing stock. For example,
                                ' session 2 against closing stock 5 gives -3, and at price 10 the
                                ' amount is -30.
                                dtRow(EnumGridPhyInvChecks.QtyDifference) = dblSessionQty - arrRow(0)("ClosingStock")
                                dtRow(EnumGridPhyInvChecks.ChargeTo) = "PhyInv Wastage"
                                dtRow(EnumGridPhyInvChecks.Rate) = arrRow(0)("Price")
                                dtRow(EnumGridPhyInvChecks.Amount) = arrRow(0)("Price") * (dblSessionQty - arrRow(0)("ClosingStock"))
                                dtRow(EnumGridPhyInvChecks.Remarks) = ""
                                dtRow(EnumGridPhyInvChecks.ProductItemID) = arrRow(0)("Product_Item_ID")
                                dtRow(EnumGridPhyInvChecks.ProductNo) = arrRow(0)("Product_Number")
                                ' "0" in both check IDs marks a row that is not yet saved. The
                                ' merge of existing rows above relies on this to choose Add over
                                ' Update.
                                dtRow(EnumGridPhyInvChecks.PCheckID) = "0"
                                dtRow(EnumGridPhyInvChecks.PCheckItemsID) = "0"
                                dtRow(EnumGridPhyInvChecks.ActionType) = "Add"
                                dtRow(EnumGridPhyInvChecks.Action) = "0"
                                dblSessionQty = 0 'reset sessions variable quantity
                                UiCtrlProductCode1.UsingForSessions = False
                                dtGridRecord.Rows.Add(dtRow)
                                Application.DoEvents()
                            End With
                        End If
                    Else
                        strProdNotFound.AppendLine(dt_Updates.Rows(i)(0))
                    End If
                End If
                ' Reapplies the product detail column visibility after each update row.
                chkProductDetail_CheckedChanged(chkProductDetail, Nothing)
            Next
            dblSessionQty = 0
            UiCtrlProductCode1.UsingForSessions = False
            UiCtrlProductCode1.txtProductCode.Text = ""
            ' The session's message is shown once and then cleared on the sender, so the next
            ' merge does not repeat it.
            If sender.Action.Trim() <> "" Then
                ShowInformationMessage(sender.Action)
                sender.Action = ""
            End If

            ' Both branches open the writer with overwrite, so the file holds only codes missed in
            ' this merge, one per line.
            If strProdNotFound.ToString <> "" Then
                Dim objSW As IO.StreamWriter
                If IO.File.Exists(Application.StartupPath & "\Session_FileException.txt") = False Then
                    objSW = New IO.StreamWriter(Application.StartupPath & "\Session_FileException.txt")
                Else
                    objSW = New IO.StreamWriter(Application.StartupPath & "\Session_FileException.txt")
                    objSW.Write("")
                End If
                objSW.Write(strProdNotFound.ToString)
                objSW.AutoFlush = True
                strProdNotFound = Nothing
                objSW.Close()
            End If

            ' Rebinding and RetrieveStructure rebuild the grid columns, so ApplyGridSettings must
            ' follow to restore their layout.
            grdAllRecords.DataSource = dtGridRecord
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings("All Records")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Same as chkProductDetail_CheckedChanged, but for the day summary grid. An empty report
    ''' leaves the columns untouched.
    ''' </summary>
    Private Sub chkShowDetail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowDetail.CheckedChanged
        'As per Task no 3294
        If grdDaySummaryReport.RecordCount = 0 Then Exit Sub
        grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.ProductName).Visible = chkShowDetail.Checked
        If Not CBool(Utility.GetSystemConfigurationValue("product_code_only")) Then
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.Size).Visible = chkShowDetail.Checked
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.Colour).Visible = chkShowDetail.Checked
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all three radio buttons; the sender's Name picks which set of columns to
    ''' show. Both grids must have rows. Columns outside the seven quantity and seven amount pairs,
    ''' such as Quantity, Amount, ProductPrice and Discount, are never changed.
    ''' </summary>
    Private Sub optOnlyAmt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optOnlyAmt.Click, optOnlyQty.Click, optBoth.Click
        If grdAllRecords.RecordCount = 0 Then Exit Sub
        'As per Task no 3294
        If grdDaySummaryReport.RecordCount = 0 Then Exit Sub
        Dim optButton As System.Windows.Forms.RadioButton
        optButton = sender
        ' Amounts only: the seven quantity columns are hidden and their amount counterparts are
        ' shown.
        If optButton.Name = "optOnlyAmt" Then
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.StockInQty).Visible = False
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.StockOutQty).Visible = False
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.SaleQty).Visible = False
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.ReturnQty).Visible = False
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.ProductionInQty).Visible = False
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.ProductionOutQty).Visible = False
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.NetSalesQty).Visible = False


            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.StockInAmt).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.StockOutAmt).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.SaleAmt).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.ReturnAmt).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.ProductionInAmt).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.ProductionOutAmt).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.NetSalesAmt).Visible = True
        ElseIf optButton.Name = "optOnlyQty" Then
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.StockInQty).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.StockOutQty).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.SaleQty).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.ReturnQty).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.ProductionInQty).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.ProductionOutQty).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.NetSalesQty).Visible = True

            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.StockInAmt).Visible = False
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.StockOutAmt).Visible = False
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.SaleAmt).Visible = False
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.ReturnAmt).Visible = False
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.ProductionInAmt).Visible = False
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.ProductionOutAmt).Visible = False
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.NetSalesAmt).Visible = False
        ElseIf optButton.Name = "optBoth" Then
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.StockInQty).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.StockOutQty).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.SaleQty).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.ReturnQty).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.ProductionInQty).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.ProductionOutQty).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.NetSalesQty).Visible = True

            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.StockInAmt).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.StockOutAmt).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.SaleAmt).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.ReturnAmt).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.ProductionInAmt).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.ProductionOutAmt).Visible = True
            grdDaySummaryReport.RootTable.Columns(EnumGridDaySummaryReport.NetSalesAmt).Visible = True
        End If
    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try

            ' Rebuilds the day summary from the current audit data through the shared
            ' GetAllRecords loader.
            GetAllRecords("Day Summary Report")

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing until a day summary exists. It sets blnHighlightCell and refetches
    ''' grdAllRecords so the rows are processed again with the flag set; the flag is not reset here.
    ''' </summary>
    Private Sub btnHighlightProduct_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHighlightProduct.Click
        If grdDaySummaryReport.RecordCount = 0 Then Exit Sub
        blnHighlightCell = True
        grdAllRecords.Refetch()
        ShowInformationMessage(GetMessageString("gMsgRowsHighlighted"))
    End Sub

    ''' <summary>
    ''' Works like the highlight button, but through blnResetPhysicalQty; again, the flag stays set
    ''' after the refetch.
    ''' </summary>
    Private Sub btnResetPhysicalQty_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnResetPhysicalQty.Click
        If grdDaySummaryReport.RecordCount = 0 Then Exit Sub
        blnResetPhysicalQty = True
        grdAllRecords.Refetch()
        ShowInformationMessage(GetMessageString("gMsgPhyQtySetZero"))
    End Sub

    Private Sub grdAllRecords_RecordsDeleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAllRecords.RecordsDeleted
    End Sub

    ''' <summary>
    ''' Records the saved-item ID of the current row in strDeletedIDs as a comma-separated list. For
    ''' example, deleting items 12 and then 15 gives "12, 15". Only the current row is read, and an
    ''' unsaved row adds "0" like any other ID.
    ''' </summary>
    Private Sub grdAllRecords_DeletingRecords(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles grdAllRecords.DeletingRecords
        Try

            If grdAllRecords.GetRow.Cells(EnumGridPhyInvChecks.PCheckItemsID).Value IsNot Nothing Then
                If strDeletedIDs.Trim = "" Then
                    strDeletedIDs = grdAllRecords.GetRow.Cells(EnumGridPhyInvChecks.PCheckItemsID).Value
                Else
                    strDeletedIDs = strDeletedIDs & ", " & grdAllRecords.GetRow.Cells(EnumGridPhyInvChecks.PCheckItemsID).Value
                End If

            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the physical quantity cell is undone: a null value is replaced with the value the
    ''' cell had before the edit.
    ''' </summary>
    Private Sub grdAllRecords_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles grdAllRecords.UpdatingCell
        Try
            If e.Column.Index = EnumGridPhyInvChecks.PhysicalInventory Then
                If IsDBNull(e.Value) Then
                    e.Value = e.InitialValue
                End If

            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Locks the tabs and the main panel while the search loader is shown. btnExecute_Click, on
    ''' success, and btnCancelSearch_Click unlock them.
    ''' </summary>
    Private Sub btnCriteriaLoader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCriteriaLoader.Click
        Try
            TabPhysicalAudit.Enabled = False
            Panel1.Enabled = False
            Me.UiCtrlReportCriteria1.ConfigureControl()
            Me.grpSearchLoader.Visible = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecute.Click
        Dim objCursor As Object
        Dim dt_Temp As DataTable
        Dim objPhyDal As DAL.PhysicalAuditDAL
        Try
            ' At least one line item must be selected; otherwise focus returns to the list.
            If Me.UiCtrlReportCriteria1.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                UiCtrlReportCriteria1.lstLineItems.ListItem.Focus()
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            ' The grid is cleared before the query runs, so an empty result leaves it blank. In
            ' that case the loader stays open with the tabs and panel still locked.
            grdAllRecords.ClearStructure()
            dt_Temp = New DataTable
            objPhyDal = New DAL.PhysicalAuditDAL



            ' Loads the products that match the criteria's WHERE string for the user's shop.
            dt_Temp = objPhyDal.GetAllProductsFromSearchLoader(UiCtrlReportCriteria1.WhereString, gObjUserInfo.ShopInfo.ShopID)
            If dt_Temp.Rows.Count = 0 Then
                ShowInformationMessage(GetMessageString("gMsgNoPrdFoundatSelectedShop"))
                Exit Sub
            End If
            Me.grdAllRecords.DataSource = dt_Temp 'Task#201506046 Implement Closing Stock filteration
            grdAllRecords.RetrieveStructure()
            ' Runs the audit date validation again against the newly loaded rows, passing no event
            ' data.
            dtPhysicalAuditDate_Validating(dtPhysicalAuditDate, Nothing)
            'Added as per ticket no 22
            ApplyGridSettings("All Records")
            objCursor = Cursors.Arrow
            Me.grpSearchLoader.Visible = False
            TabPhysicalAudit.Enabled = True
            Panel1.Enabled = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Restores the cursor on every path, including the early exit and errors.
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

    Private Sub btnCancelSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelSearch.Click
        Try
            Me.grpSearchLoader.Visible = False
            TabPhysicalAudit.Enabled = True
            Panel1.Enabled = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reports each Product_Item_ID that occurs more than once in grdAllRecords. The grid rows are
    ''' compared against a snapshot copy of the same table.
    ''' </summary>
    Private Sub btnCheckSum_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCheckSum.Click
        Dim dtGridData As DataTable = grdAllRecords.DataSource
        ' Committing removes rows marked as deleted from the table. Without this, reading
        ' Product_Item_ID from such a row in the loop would throw.
        dtGridData.AcceptChanges()
        Dim dtGridRecord As DataTable = dtGridData.Copy()
        Dim ProgBar As frmProgressBar_Dynamic
        Dim intDuplicateCount As Integer = 0
        If dtGridData.Rows.Count > 0 Then
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
            ProgBar = ShowProgressBar_Dynamic(Me.Name, grdAllRecords.RowCount, "Applying CheckSum")
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
            Dim strDuplicateMsg As String = "Duplicate Record Found at "
            For i As Integer = 0 To dtGridData.Rows.Count - 1
                Dim intValue As Integer = 0
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()
                ProgBar.PB.Value = i
                ' Each row finds every copy row with the same ID; the first match is the row
                ' itself and later matches are duplicates. For example, ID 7 appearing three times
                ' adds " 7 " and counts 1 on the first pass. The next match finds " 7 " already in
                ' the message and exits. So intDuplicateCount counts distinct duplicated IDs, not
                ' extra rows.
                Dim arrRows() As DataRow = dtGridRecord.Select("Product_Item_ID =" & dtGridData.Rows(i)("Product_Item_ID"))
                Dim j As Integer = 0
                If arrRows.Length <> 0 Then
                    For Each row As DataRow In arrRows
                        If j > 0 Then
                            If strDuplicateMsg.Contains(" " & row("Product_Item_ID") & " ") Then
                                Exit For
                            End If
                            strDuplicateMsg = strDuplicateMsg & " " & row("Product_Item_ID") & " "
                            intDuplicateCount = intDuplicateCount + 1
                        End If
                        j = j + 1
                    Next
                End If
            Next
            ProgBar.Close()
            If intDuplicateCount = 0 Then
                MsgBox("No Duplicate Record Found", MsgBoxStyle.Information, "CheckSum Validation")
            Else
                MsgBox(strDuplicateMsg, MsgBoxStyle.Information, "CheckSum Validation")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Loads closing stock for the shop and audit date into dt_SP_Stock, the lookup that the
    ''' session merge depends on. The load happens only while the table is Nothing, so changing the
    ''' date later does not reload it here.
    ''' </summary>
    Private Sub btnFirstLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirstLoad.Click
        'MADE GLOBAL DATATABLE AND LOADED THE STOCK VALUES FOR SPEEDING OPERATIONS
        If IsNothing(dt_SP_Stock) Then
            Me.Cursor = Cursors.WaitCursor
            ' A four-step progress bar advanced by hand around the single database call. The Exit
            ' button is disabled until loading ends.
            Dim PB As frmProgressBar_Dynamic = ShowProgressBar_Dynamic("frmPhysicalAudit", 4, "Loading system inventory")
            Try
                btnExit.Enabled = False
                Application.DoEvents()
                PB.PB.Value += 1
                System.Threading.Thread.Sleep(1000)
                Application.DoEvents()
                PB.PB.Value += 1
                dt_SP_Stock = New DAL.PhysicalAuditDAL().GetClosingStockByDate_SP_Stock(gObjUserInfo.ShopInfo.ShopID, dtPhysicalAuditDate.Value)
                Application.DoEvents()
                PB.PB.Value += 1
                Application.DoEvents()
                PB.PB.Value += 1
            Catch ex As Exception
                Throw ex
            Finally
                PB.Close()
                btnExit.Enabled = True
                Me.Cursor = Cursors.Arrow
            End Try
        End If
        ' Hidden after a successful or already-done load, so the stock loads once per form.
        btnFirstLoad.Visible = False
    End Sub
End Class
