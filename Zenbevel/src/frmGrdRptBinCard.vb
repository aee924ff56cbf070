' Builds a bin card: a dated ledger of every stock movement for one product item at one shop, with
' a running quantity balance. On load, the shop list and the line item, product, size and
' combination lists are filled, mostly from cached master tables. Choosing a line item narrows the
' other lists, and choosing a product reloads its combinations from the database. Generating the
' report first checks the date range and runs IsValidate, which turns the four selections into one
' product item ID kept in intProductItemID. ShowResult then queries the movements, puts an
' opening-balance row from the inventory snapshot at the top and fills the running balance. The
' grid is then bound, formatted and colour-coded by activity.
#Region "Imports Directives"

Imports Utility.Utility
Imports System.Data.SqlClient
Imports Janus.Windows.GridEX

#End Region

''' <summary>
''' Implements the form contracts of IGeneral and IReportsInterface; many members are left empty
''' because this screen only reads and shows data.
''' </summary>
Public Class frmGrdRptBinCard : Implements IGeneral, IReportsInterface

#Region "Attributes"

    ''' <summary>
    ''' Holds the security control names for this form, loaded on Load; ApplySecurity reads it, so
    ''' it must be filled before ApplySecurity runs.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    Private strQry As String = String.Empty
    Private strShopIDs As String = String.Empty
    ''' <summary>
    ''' Gates the column filtering in the radio-button handler; ShowResult sets it to False each
    ''' time it rebuilds the grid.
    ''' </summary>
    Dim BlnSpreadSheet As Boolean
    ''' <summary>
    ''' Product item resolved by IsValidate and read by every sub-query in ShowResult; it is 0 when
    ''' no matching item was found.
    ''' </summary>
    Dim intProductItemID As Int32
    ''' <summary>
    ''' Ordinals follow the column order of the SELECT lists in ShowResult (SrNo, T_Date, Activity,
    ''' RefNo, Qty, RetailVal, CostVal, Tr_Type, Balance), so they index both the grid columns and
    ''' the DataRow items; reordering the query columns breaks both.
    ''' </summary>
    Private Enum EnumGridDetail

        SrNo = 0
        ToDate
        Activity
        RefNo
        Qty
        RetailVal
        CostVal
        Tr_Type
        Balance
    End Enum
#End Region

#Region "IGeneral Interface Methods"

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    ''' <summary>
    ''' Binds the shop list to the shops returned by the inventory snapshot DAL for the current
    ''' user.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

        Try

            ' Clearing the data source first lets the display and value members change without
            ' being applied to the old list.
            lstShopInfo.ListItem.DataSource = Nothing
            lstShopInfo.ListItem.DisplayMember = "Shop"
            lstShopInfo.ListItem.ValueMember = "Shop ID"
            lstShopInfo.ListItem.DataSource = New DAL.AtsInventorySnapshotDal().GetShops(gObjUserInfo)

        Catch ex As Exception

            Throw ex

        End Try

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Formats the grid after ShowResult has called RetrieveStructure, so the columns already exist
    ''' and the enum ordinals match them.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

        Try

            ' Value columns and the sort key start hidden; chkProductDetail later shows the two
            ' value columns again when it is checked.
            grdAllRecords.RootTable.Columns(EnumGridDetail.CostVal).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridDetail.RetailVal).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridDetail.Tr_Type).Visible = False

            grdAllRecords.RootTable.Columns(EnumGridDetail.Qty).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.CostVal).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.RetailVal).AggregateFunction = AggregateFunction.Sum

            grdAllRecords.RootTable.Columns(EnumGridDetail.Activity).Caption = "Activity"
            grdAllRecords.RootTable.Columns(EnumGridDetail.CostVal).Caption = "Cost Val"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Qty).Caption = "Qty"
            grdAllRecords.RootTable.Columns(EnumGridDetail.RefNo).Caption = "Ref No"
            grdAllRecords.RootTable.Columns(EnumGridDetail.RetailVal).Caption = "Retail Val"
            grdAllRecords.RootTable.Columns(EnumGridDetail.ToDate).Caption = "Date"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Tr_Type).Caption = "Tr Type"

            grdAllRecords.RootTable.Columns(EnumGridDetail.CostVal).TextAlignment = TextAlignment.Far
            grdAllRecords.RootTable.Columns(EnumGridDetail.RefNo).TextAlignment = TextAlignment.Near

            grdAllRecords.RootTable.Columns(EnumGridDetail.RetailVal).TextAlignment = TextAlignment.Far
            grdAllRecords.RootTable.Columns(EnumGridDetail.Balance).TextAlignment = TextAlignment.Far

            grdAllRecords.RootTable.Columns(EnumGridDetail.RefNo).FormatString = ""
            ' Builds the number format from the quantity rounding setting: with gintQtyRound = 2
            ' the string is "###,###,##0.00", and with 0 it is "###,###,##0" with no decimal part.
            grdAllRecords.RootTable.Columns(EnumGridDetail.Qty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0" & "." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Qty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0" & "." + New String("0", gintQtyRound))


            grdAllRecords.RootTable.Columns(EnumGridDetail.Balance).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0" & "." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Balance).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0" & "." + New String("0", gintQtyRound))

            ' Money columns use the same pattern but take their decimals from gintAmountRound.
            grdAllRecords.RootTable.Columns(EnumGridDetail.CostVal).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0" & "." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.CostVal).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0" & "." + New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.RetailVal).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0" & "." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.RetailVal).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0" & "." + New String("0", gintAmountRound))
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
            ' The totals row is turned off, so the Sum aggregates set above are not shown.
            grdAllRecords.TotalRow = InheritableBoolean.False
            grdAllRecords.RootTable.Columns(EnumGridDetail.Qty).AggregateFunction = AggregateFunction.Sum

        Catch ex As Exception

            ShowErrorMessage(ex.Message)

        End Try

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Enables the record navigation buttons only in Update mode; New and Cancel both disable them.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons

        Try

            If mode = EnumDataMode.[New] Then

                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            ElseIf mode = EnumDataMode.Update Then

                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True

            ElseIf mode = EnumDataMode.Cancel Then

                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            End If

            ' When the product_code_only setting is TRUE, the size and combination lists are
            ' hidden.
            If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
                lstCombination.Visible = False
                lstSize.Visible = False
            End If

        Catch ex As Exception

            Throw ex

        End Try

    End Sub

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
    End Sub

    ''' <summary>
    ''' Leaves only viewing enabled: every data-entry button is disabled, navigation is set to
    ''' Cancel mode, and export or print stays enabled only if its name is in this form's security
    ''' control list.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

        Try

            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.Cancel, "")
            grdAllRecords.Enabled = True
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If


        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Requires one selection in each of the line item, product, size, combination and shop lists,
    ''' and focuses the first empty one. It then looks up the product item for the chosen product,
    ''' size and combination and stores it in intProductItemID for ShowResult.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

        Try

            If lstLineItems.ListItem.SelectedItems.Count = 0 Then

                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstLineItems.ListItem.Focus()
                Return False

            End If
            If lstProduct.ListItem.SelectedItems.Count = 0 Then

                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstProduct.ListItem.Focus()
                Return False

            End If

            If lstSize.ListItem.SelectedItems.Count = 0 Then

                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstSize.ListItem.Focus()
                Return False

            End If

            If lstCombination.ListItem.SelectedItems.Count = 0 Then

                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstCombination.ListItem.Focus()
                Return False

            End If

            If lstShopInfo.ListItem.SelectedItems.Count = 0 Then

                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstShopInfo.ListItem.Focus()
                Return False

            End If

            ' SelectedIDs are placed straight into IN lists; the lists are set to single selection
            ' on Load, so normally each list holds one ID.
            Dim strProductItem As String = "SELECT tblProductItem.product_item_id AS product_item_id FROM tblProductItem " & _
                 " WHERE (tblProductItem.product_id IN (" & lstProduct.SelectedIDs & ")) AND (tblProductItem.size_id IN (" & lstSize.SelectedIDs & "))" & _
                 " AND (tblProductItem.Combinition_ID IN (" & lstCombination.SelectedIDs & ")) order by tblProductItem.product_item_id"

            ' Ordering by product_item_id makes the first row the lowest matching ID, and that ID
            ' is the one kept.
            Dim dtProduct As DataTable = New DAL.ProductInventoryLevelAndBlockDAL().GetRecords(strProductItem)

            If dtProduct.Rows.Count > 0 Then

                intProductItemID = dtProduct.Rows(0).Item(0).ToString

            Else
                ' No matching item resets the ID to 0 and fails validation, so ShowResult is not
                ' run.
                intProductItemID = 0
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))

                Return False

            End If

            Return True

        Catch ex As Exception

            Throw ex

        End Try


    End Function

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

        Try


        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update


    End Function

#End Region

#Region "IReportInterface Methods"

    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria
    End Function

    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters


    End Sub

#End Region

#Region "Form Specific Functions"

    ''' <summary>
    ''' Loads the product, line item, size and combination lists from copies of the cached master
    ''' tables, so the changes below never alter the shared cache.
    ''' </summary>
    Private Sub FillAllLists()

        Try


            Dim dtProduct As DataTable = Nothing
            Dim dtLineItems As DataTable = Nothing
            Dim dtSize As DataTable = Nothing
            Dim dtCombination As DataTable = Nothing

            dtProduct = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.DataTabelMasterProduct.ToString), DataTable).Copy
            dtLineItems = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.DataTableMasterLineItems.ToString), DataTable).Copy
            dtSize = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.DataTableMasterSize.ToString), DataTable).Copy
            dtCombination = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.DataTableMasterCombination.ToString), DataTable).Copy

            ' Adds a computed display column that joins the seventh and eighth product columns as
            ' "[value7]  value8".
            Dim strExpression As String = "'[' + [" & dtProduct.Columns(6).ColumnName & "] + ']  ' +[" & dtProduct.Columns(7).ColumnName & "]"
            dtProduct.Columns.Add("Expression", GetType(System.String), strExpression)
            ' Drops the first row when it is the combo placeholder text, so the placeholder cannot
            ' be picked as a real value; this assumes each table has at least one row.
            If dtLineItems.Rows(0).Item("Line Item Name") = gstrComboZeroIndexString Then
                dtLineItems.Rows.RemoveAt(0)
            End If

            If dtSize.Rows(0)(2) = gstrComboZeroIndexString Then
                dtSize.Rows.RemoveAt(0)
            End If

            If dtCombination.Rows(0)(2) = gstrComboZeroIndexString Then
                dtCombination.Rows.RemoveAt(0)
            End If

            ' Display and value members are set before DataSource, so each list binds once with
            ' the right members.
            lstProduct.ListItem.DisplayMember = dtProduct.Columns("Expression").ColumnName
            lstProduct.ListItem.ValueMember = dtProduct.Columns(2).ColumnName

            lstLineItems.ListItem.DisplayMember = dtLineItems.Columns("Line Item Name").ColumnName

            lstLineItems.ListItem.ValueMember = dtLineItems.Columns("Line Item ID").ColumnName

            lstSize.ListItem.DisplayMember = dtSize.Columns(3).ColumnName
            lstSize.ListItem.ValueMember = dtSize.Columns(0).ColumnName
            lstCombination.ListItem.DisplayMember = dtCombination.Columns(2).ColumnName
            lstCombination.ListItem.ValueMember = dtCombination.Columns(0).ColumnName
            '-----------All the List are filled from Hash Table start ------------------
            lstProduct.ListItem.DataSource = dtProduct
            lstLineItems.ListItem.DataSource = dtLineItems
            lstSize.ListItem.DataSource = dtSize
            lstCombination.ListItem.DataSource = dtCombination
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Builds one UNION ALL query of all movements for intProductItemID at the selected shop. It
    ''' then prepends the opening-stock row and fills the Balance column with the running total.
    ''' </summary>
    Private Sub ShowResult()

        ' The progress bar is closed in the outer Finally, so every exit path, including errors
        ' and the early Exit Sub calls, ends it.
        ShowProgressBar("", Me)
        BlnSpreadSheet = False
        Try

            Try
                ' DoEvents calls throughout let the window repaint and the progress bar move while
                ' the queries run on the UI thread.
                Application.DoEvents()
                Application.DoEvents()
                Dim strFromDate As String
                Dim datSDate As Date
                Dim strEDate As String
                If chkApplyDate.Checked Then
                    ' The start is the first second of the from-date and the end is 23:59:59 of
                    ' the to-date, so both whole days are included. datSDate is the day before the
                    ' start, and it is used for the opening-stock snapshot.
                    strFromDate = dtpFromDate.Value.Date.ToString("yyyy-MM-dd") & " 00:00:00"
                    datSDate = CType(dtpFromDate.Value.Date.AddDays(-1).ToString("yyyy-MM-dd") & " 00:00:00", Date)
                    strEDate = dtpToDate.Value.Date.ToString("yyyy-MM-dd") & " 23:59:59"
                Else
                    Application.DoEvents()
                    ' Without a date filter, the range starts at the configured business start
                    ' date and ends at the current server date.
                    strFromDate = CType(GetSystemConfigurationValue("BUSINESS_START_DATE"), Date).ToString("yyyy-MM-dd") & " 00:00:00"
                    datSDate = CType(GetSystemConfigurationValue("BUSINESS_START_DATE"), Date).AddDays(-1).ToString("yyyy-MM-dd") & " 00:00:00"
                    strEDate = DAL.CBOCollectionDAL.GetServerDateTime.ToString("yyyy-MM-dd") & " 23:59:59"
                End If
                Application.DoEvents()


                ' Each branch of the UNION ALL returns the same nine columns, and Tr_Type is a
                ' one-character text code; for rows on the same T_Date the final ORDER BY puts 1
                ' production, 2 STR-IN, 3 sales return, 4 sales, 5 STR-Out, 6 purchase return, 7
                ' physical wastage. Balance is a 0.0 placeholder filled in later.
                Dim strQuery As String = " SELECT     '' as SrNo, transaction_date as T_Date, batch_type AS Activity, Batch_No as RefNo, transfer_quantity as Qty, ISNULL(transfer_quantity, 0) * ISNULL(price, 0) AS RetailVal, ISNULL(transfer_quantity, 0) * ISNULL(Product_Unit_Price, 0) AS CostVal , '1' As Tr_Type, 0.0 as Balance "
                ' Positive transfer quantities are incoming production or purchase movements; the
                ' activity text is taken from batch_type.
                strQuery = strQuery & "    From tblProductionInventory where tblProductionInventory.product_item_id = " & intProductItemID _
                & "    and tblProductionInventory.transaction_date BETWEEN CONVERT(DATETIME, '" & strFromDate & "', 102) AND CONVERT(DATETIME, '" & strEDate & "', 102) and transfer_quantity > 0 and shop_id = " & lstShopInfo.SelectedIDs & ""

                strQuery = strQuery & vbCrLf & " union all" & vbCrLf
                Application.DoEvents()

                ' Negative transfer quantities become 'Purchase Return' rows; their Qty stays
                ' negative, and the balance loop takes its absolute value.
                strQuery = strQuery & "    SELECT    '' as SrNo,  transaction_date as T_Date, 'Purchase Return' AS Activity, Batch_No as RefNo, transfer_quantity as Qty, ISNULL(transfer_quantity, 0) * ISNULL(price, 0) AS RetailVal, ISNULL(transfer_quantity, 0) * ISNULL(Product_Unit_Price, 0) AS CostVal , '6' As Tr_Type, 0.0 as Balance "

                strQuery = strQuery & "    From tblProductionInventory where tblProductionInventory.product_item_id = " & intProductItemID _
                & "    and tblProductionInventory.transaction_date BETWEEN CONVERT(DATETIME, '" & strFromDate & "', 102) AND CONVERT(DATETIME, '" & strEDate & "', 102) and transfer_quantity < 0 and (shop_id = " & lstShopInfo.SelectedIDs & ")"

                Application.DoEvents()
                strQuery = strQuery & vbCrLf & " union all" & vbCrLf
                ' Sales dates are converted with style 102 and cut to 10 characters, so they carry
                ' only the date part and no time of day.
                strQuery = strQuery & " SELECT   '' as SrNo,  LefT(CONVERT(varchar, tblSales.sale_date, 102),10)  AS T_Date, 'Sales' AS Activity, tblSales.sale_id AS RefNo, tblSalesLineItems.qty,"
                strQuery = strQuery & "              tblSalesLineItems.qty * tblSalesLineItems.Unit_price AS RetailVal, tblSalesLineItems.qty * tblSalesLineItems.avg_Cost AS CostVal,"
                strQuery = strQuery & "              '4' AS Tr_Type, 0.0 as Balance"
                strQuery = strQuery & "   FROM         tblSales INNER JOIN"
                strQuery = strQuery & "               tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id"
                strQuery = strQuery & " Where (tblSalesLineItems.Qty > 0) and  tblSalesLineItems.product_item_id = " & intProductItemID _
                & "    and tblSales.sale_date BETWEEN CONVERT(DATETIME, '" & strFromDate & "', 102) AND CONVERT(DATETIME, '" & strEDate & "', 102) and (tblSalesLineItems.shop_id = " & lstShopInfo.SelectedIDs & ")"
                Application.DoEvents()


                strQuery = strQuery & vbCrLf & " union all" & vbCrLf
                ' Sales returns are sale lines with negative quantity; Qty is made positive with
                ' abs so the balance loop can add it. RetailVal and CostVal use the signed
                ' quantity.
                strQuery = strQuery & " SELECT   '' as SrNo,   LefT(CONVERT(varchar, tblSales.sale_date, 102),10) AS T_Date, 'Sales Return' AS Activity, tblSales.sale_id AS RefNo, abs(tblSalesLineItems.qty) as qty,"
                strQuery = strQuery & "              tblSalesLineItems.qty * tblSalesLineItems.Unit_price AS RetailVal, tblSalesLineItems.qty * tblSalesLineItems.avg_Cost AS CostVal,"
                strQuery = strQuery & "              '3' AS Tr_Type, 0.0 as Balance"
                strQuery = strQuery & "   FROM         tblSales INNER JOIN"
                strQuery = strQuery & "               tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id"
                strQuery = strQuery & " Where (tblSalesLineItems.Qty < 0) and  tblSalesLineItems.product_item_id = " & intProductItemID _
                & "    and tblSales.sale_date BETWEEN CONVERT(DATETIME, '" & strFromDate & "', 102) AND CONVERT(DATETIME, '" & strEDate & "', 102)and (tblSalesLineItems.shop_id = " & lstShopInfo.SelectedIDs & ")"

                Application.DoEvents()
                strQuery = strQuery & vbCrLf & " union all" & vbCrLf

                ' Wastage is system minus physical quantity from closed checks, and lines with a
                ' zero difference are left out. A count above the system figure gives a negative
                ' Qty.
                strQuery = strQuery & "  SELECT   '' as SrNo,   tblPhysicalInventoryChecks.check_date as T_Date, 'Physical Wastage' AS Activity, tblPhysicalInventoryChecks.pcheck_id AS RefNo,(dbo.tblPhysicalInventoryItems.System_Quantity - dbo.tblPhysicalInventoryItems.Physical_Quantity) AS Qty, (dbo.tblPhysicalInventoryItems.System_Quantity - dbo.tblPhysicalInventoryItems.Physical_Quantity) * isnull(product_price,0) AS RetailVal, (dbo.tblPhysicalInventoryItems.System_Quantity - dbo.tblPhysicalInventoryItems.Physical_Quantity) * isnull( tblPhysicalInventoryItems.cost_price,0) AS CostVal , '7' As Tr_Type, 0.0 as Balance   "
                strQuery = strQuery & " FROM         tblPhysicalInventoryChecks INNER JOIN tblPhysicalInventoryItems ON tblPhysicalInventoryChecks.pcheck_id = tblPhysicalInventoryItems.pcheck_id AND " & _
                        "        tblPhysicalInventoryChecks.shop_id = tblPhysicalInventoryItems.shop_id "

                strQuery = strQuery & " WHERE     tblPhysicalInventoryChecks.check_date BETWEEN CONVERT(DATETIME, '" & strFromDate & "', 102) AND CONVERT(DATETIME, '" & strEDate & "', 102) AND (tblPhysicalInventoryItems.product_item_id = " & intProductItemID & ") AND (dbo.tblPhysicalInventoryChecks.status = 'Close')  and (tblPhysicalInventoryChecks.shop_id = " & lstShopInfo.SelectedIDs & ") and (dbo.tblPhysicalInventoryItems.System_Quantity - dbo.tblPhysicalInventoryItems.Physical_Quantity) <> 0"
                strQuery = strQuery & vbCrLf & " union all" & vbCrLf
                Application.DoEvents()
                ' Incoming transfers count only once their status is 'Received', and they are
                ' matched on the receiving shop.
                strQuery = strQuery & " SELECT   '' as SrNo,   tblStrs.receive_date AS T_Date, 'STR-IN' AS Activity, tblStrs.str_number AS Refno, ISNULL(tblStrItems.receive_quantity, 0) AS Qty,"
                strQuery = strQuery & "                      ISNULL(tblStrItems.receive_quantity, 0) * ISNULL(tblStrItems.product_price, 0) AS RetialVal, ISNULL(tblStrItems.receive_quantity, 0)"
                strQuery = strQuery & "                      * ISNULL(tblStrItems.cost_price, 0) AS CostVal, '2' AS Tr_Type, 0.0 as Balance "
                strQuery = strQuery & "  FROM         tblStrItems INNER JOIN   tblStrs ON tblStrItems.str_id = tblStrs.str_id AND tblStrItems.Receive_Shop_ID = tblStrs.receive_shop_id"
                strQuery = strQuery & " WHERE     tblStrs.receive_date  BETWEEN CONVERT(DATETIME, '" & strFromDate & "', 102) AND CONVERT(DATETIME, '" & strEDate & "', 102) AND (tblStrItems.product_item_id = " & intProductItemID & ")   and (tblStrs.receive_shop_id = " & lstShopInfo.SelectedIDs & ") AND (tblStrs.receive_status = 'Received')"

                Application.DoEvents()
                Application.DoEvents()

                strQuery = strQuery & vbCrLf & " union all" & vbCrLf
                ' Outgoing transfers are matched on the dispatching shop, count under any of the
                ' three dispatched statuses, and skip rows whose net dispatch quantity is zero.
                strQuery = strQuery & "  SELECT    '' as SrNo,  tblStrs.dispatch_date AS T_Date, 'STR-Out' AS Activity, tblStrs.str_number AS Refno, ISNULL(tblStrItems.net_dispatch_qty, 0)"
                strQuery = strQuery & "               AS Qty, ISNULL(tblStrItems.net_dispatch_qty, 0)"
                strQuery = strQuery & "               * ISNULL(tblStrItems.product_price, 0) AS RetialVal,"
                strQuery = strQuery & "              (ISNULL(tblStrItems.net_dispatch_qty, 0))"
                strQuery = strQuery & "              * ISNULL(tblStrItems.cost_price, 0) AS CostVal, '5' AS Tr_Type, 0.0 as Balance "
                strQuery = strQuery & "  FROM         tblStrs INNER JOIN     tblStrItems ON tblStrs.str_id = tblStrItems.str_id LEFT OUTER JOIN"
                strQuery = strQuery & "                      tblStrItemAdjustment ON tblStrItems.str_item_id = tblStrItemAdjustment.str_item_id AND"
                strQuery = strQuery & "                      tblStrItems.Dispatch_Shop_ID = tblStrItemAdjustment.Dispatch_Shop_ID AND"
                strQuery = strQuery & "                      tblStrItems.Receive_Shop_ID = tblStrItemAdjustment.Receive_Shop_ID "
                strQuery = strQuery & " WHERE  tblStrs.dispatch_date  BETWEEN CONVERT(DATETIME, '" & strFromDate & "', 102) AND CONVERT(DATETIME, '" & strEDate & "', 102) AND (tblStrItems.product_item_id = " & intProductItemID & ")   and (tblStrs.dispatch_shop_id = " & lstShopInfo.SelectedIDs & ") and(    (tblStrs.dispatch_status = 'Dispatched') OR (tblStrs.dispatch_status = 'Inventory Update') OR (tblStrs.dispatch_status = 'Inventory Adjusted')) and ISNULL(tblStrItems.net_dispatch_qty, 0)<>0 "
                strQuery = strQuery & " ORDER BY T_Date, Tr_Type "

                Application.DoEvents()
                Application.DoEvents()
                Dim _ObjReports As New DALReports

                Dim _dt As DataTable = _ObjReports.GetDataTable(strQuery)
                grdAllRecords.DataSource = Nothing
                Application.DoEvents()
                Application.DoEvents()
                ' Reads the closing stock at the end of the day before the range starts, which
                ' becomes the opening balance; only the current price row (end_date Is Null) is
                ' used.
                Dim dt As DataTable = New DAL.AtsInventorySnapshotDal().GetRecords(datSDate & " 11:59:59 PM", lstShopInfo.SelectedIDs, " tblProductItem.Product_Item_ID=" & intProductItemID & "  AND tblDefProductPrice.end_date Is Null ", "Old", False)
                Dim OpenBal As Double = 0
                Application.DoEvents()
                If dt.Rows.Count > 0 Then
                    OpenBal = dt.Rows(0)("ClosingStock")

                    ' Puts the product code and item name in the grid title when the snapshot has
                    ' a row.
                    UiCtrlGridBar1.txtGridTitle.Text = String.Format("Bin Card Report: " & dt.Rows(0)("product_code") & " " & dt.Rows(0)("item_name"))
                End If
                ' Stops with a message only when there is both no opening stock and no movement;
                ' an item that has stock but no movement still gets its single opening row.
                If Val(OpenBal) = 0 And _dt.Rows.Count = 0 Then
                    EndProgressBar(Me)
                    ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    Cursor = Cursors.Default
                    Exit Sub
                End If
                Application.DoEvents()
                ' The opening row is built from the result table's own schema and inserted at
                ' index 0, so it is first in the running balance; its date is the range start
                ' text.
                Dim drNew As DataRow = _dt.NewRow
                drNew(EnumGridDetail.Activity) = "Opening Balance"

                drNew(EnumGridDetail.Balance) = 0
                drNew(EnumGridDetail.CostVal) = 0
                drNew(EnumGridDetail.Qty) = OpenBal
                drNew(EnumGridDetail.RetailVal) = 0
                drNew(EnumGridDetail.SrNo) = 1

                drNew(EnumGridDetail.ToDate) = strFromDate
                drNew(EnumGridDetail.Tr_Type) = 0

                _dt.Rows.InsertAt(drNew, 0)
                Dim Balance As Double = 0
                ' Numbers rows from 1 and keeps a running balance starting at 0. Opening 10 plus
                ' Sales 3 gives 7, STR-IN 5 gives 12, a Purchase Return of -4 (absolute value 4)
                ' gives 8, and Physical Wastage of 2 gives 6. Wastage of -1 would add 1.
                For i As Integer = 0 To _dt.Rows.Count - 1
                    Application.DoEvents()
                    _dt.Rows(i)(0) = i + 1
                    Select Case _dt.Rows(i).Item(2).ToString
                        ' Columns 0, 2, 4 and 8 are SrNo, Activity, Qty and Balance; outgoing
                        ' activity types subtract the absolute quantity whatever its sign.
                        Case "Purchase Return", "Sales", "STR-Out"
                            Balance = Balance - Math.Abs(Val(_dt.Rows(i).Item(4)))
                        Case "Physical Wastage"
                            ' Wastage keeps its sign, so a physical count above the system figure
                            ' raises the balance.
                            Balance = Balance - Val(_dt.Rows(i).Item(4))
                        ' Everything else adds Qty: the opening row, production and purchase rows,
                        ' STR-IN and sales returns.
                        Case Else
                            Balance = Balance + Val(_dt.Rows(i).Item(4))

                    End Select

                    _dt.Rows(i)(8) = Balance


                Next

                grdAllRecords.DataSource = _dt
                Application.DoEvents()
                Application.DoEvents()
                ' RetrieveStructure rebuilds the columns from the new table, so ApplyGridSettings
                ' must run after it to reapply formats and hidden columns.
                grdAllRecords.RetrieveStructure()


                If grdAllRecords.RecordCount > 0 Then

                    TabCategoryWiseSalesReport.SelectTab(TabPgResult)
                    Cursor = Cursors.Default
                    Application.DoEvents()
                    ApplyGridSettings()
                    EndProgressBar(Me)

                Else

                    EndProgressBar(Me)
                    ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    Cursor = Cursors.Default
                    Exit Sub

                End If


            Catch Ex As Exception

                Throw Ex

            End Try

        Finally

            EndProgressBar(Me)

        End Try

    End Sub

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Load order matters: the security list must be loaded before ApplySecurity, and the lists
    ''' must be filled before selection modes and the shop help control are configured.
    ''' </summary>
    Private Sub frmSalePersonWiseSalesReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            mobjControlList = GetFormSecurityControls(Me.Name)
            FillCombos()
            FillAllLists()
            SetConfigurationBaseSetting()

            ' Every list allows one selection, matching the single product item and single shop
            ' that IsValidate and ShowResult expect.
            lstShopInfo.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One

            lstProduct.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One

            lstLineItems.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One

            lstCombination.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One

            lstSize.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One

            lstLineItems.ShowSelectall = False

            lstSize.ShowSelectall = False

            lstCombination.ShowSelectall = False

            lstProduct.ShowSelectall = False

            lstShopInfo.ShowSelectall = False

            lstLineItems.ShowInverse = False

            lstSize.ShowInverse = False

            lstCombination.ShowInverse = False

            lstProduct.ShowInverse = False

            lstShopInfo.ShowInverse = False


            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ConfigureControl()
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.ShowResetAllButton = True

            ' Links the report template control to this form and its shop list; its selection
            ' changes arrive in UiCtrlReportTemplate1_SelectIndexChange.
            UiCtrlReportTemplate1.Form = Me
            UiCtrlReportTemplate1.ShopList = Me.lstShopInfo
            UiCtrlReportTemplate1.ConfigureControl()

            GetAllRecords()
            ApplySecurity(EnumDataMode.[New], "")
            ' Called directly so the date pickers' enabled state matches the checkbox at start-up.
            chkApplyDate_CheckedChanged(Me, Nothing)
        Catch ex As Exception

            ShowErrorMessage(ex.Message)

        End Try
    End Sub
    Private Sub frmSalePersonWiseSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        Try
            ' Passes False to SetShopComboOnMDI whenever this form becomes active.
            SetShopComboOnMDI(False)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' One handler for all the data-entry buttons, chosen by the sender's name; Cancel does
    ''' nothing, and Exit closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnCancel.Click, btnDelete.Click, btnUpdate.Click, btnSave.Click, btnNew.Click
        Try
            Dim objButton As Button = CType(sender, Button)

            If objButton.Name = btnNew.Name Then

                ReSetControls()

            ElseIf objButton.Name = btnSave.Name Then

                Save()

            ElseIf objButton.Name = btnUpdate.Name Then

                Update()

            ElseIf objButton.Name = btnDelete.Name Then

                Delete()

            ElseIf objButton.Name = btnCancel.Name Then

            ElseIf objButton.Name = btnExit.Name Then
                Me.Close()
            End If


        Catch ex As Exception

            ShowErrorMessage(ex.Message)

        Finally

        End Try
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click

    End Sub
    ''' <summary>
    ''' Ctrl+X closes the form, but only while the Exit button is enabled.
    ''' </summary>
    Private Sub frmDefCity_KeyDown(ByVal sender As System.Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Windows.Forms.Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                    Exit Sub
                End If
            End If

        Catch ex As Exception

            ShowErrorMessage(ex.Message)

        End Try
    End Sub
    Private Sub frmSalePersonWiseSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    ''' <summary>
    ''' Rejects a from-date after the to-date only when the date filter is on; without it the dates
    ''' are ignored.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click

        Try

            If chkApplyDate.Checked AndAlso dtpFromDate.Value > dtpToDate.Value Then
                ShowErrorMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                Exit Sub
            End If
            Panel2.Visible = False
            ' IsValidate sets intProductItemID, which ShowResult uses, so these two calls must
            ' stay in this order.
            If IsValidate(EnumDataMode.Edit) Then
                ShowResult()
                ' Reapplies the detail checkbox after ApplyGridSettings has hidden the value
                ' columns, so they show again if the box is checked.
                chkProductDetail_CheckedChanged(chkProductDetail, Nothing)
            End If
        Catch ex As Exception

            ShowErrorMessage(ex.Message)

        End Try
    End Sub

    Private Sub btnRptPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned

        Try


        Catch ex As Exception

            ShowErrorMessage(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Colours each data row by its Activity text; any activity not listed, such as Physical
    ''' Wastage or Purchase Return, gets white.
    ''' </summary>
    Private Sub grdAllRecords_LoadingRow(sender As Object, e As RowLoadEventArgs) Handles grdAllRecords.LoadingRow

        Try

            With e.Row

                'change the row style depending on row type
                If .RowType = RowType.Record Then
                    ' A new style object for each row keeps one row's colour from spreading to the
                    ' others.
                    .RowStyle = New GridEXFormatStyle()


                    If .Cells(EnumGridDetail.Activity).Value = "Sales" Then
                        .RowStyle.BackColor = Color.Aqua
                    ElseIf .Cells(EnumGridDetail.Activity).Value = "Purchase" Then
                        .RowStyle.BackColor = Color.Bisque
                    ElseIf .Cells(EnumGridDetail.Activity).Value = "STR-IN" Then
                        .RowStyle.BackColor = Color.LightGreen
                    ElseIf .Cells(EnumGridDetail.Activity).Value = "STR-Out" Then
                        .RowStyle.BackColor = Color.AliceBlue
                    ElseIf .Cells(EnumGridDetail.Activity).Value = "Sales Return" Then
                        .RowStyle.BackColor = Color.Silver
                    ElseIf .Cells(EnumGridDetail.Activity).Value = "Opening Balance" Then
                        .RowStyle.BackColor = Color.Pink
                    Else
                        .RowStyle.BackColor = Color.White
                    End If

                End If
            End With

        Catch ex As Exception

            ShowErrorMessage(ex.Message)

        End Try


    End Sub


    ''' <summary>
    ''' Shows or hides the retail and cost value columns with the checkbox; it exits when the grid
    ''' has no records, because the columns exist only after a result is bound.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(sender As Object, e As EventArgs) Handles chkProductDetail.CheckedChanged
        Dim chkCtrl As CheckBox
        Try

            If grdAllRecords.RecordCount <= 0 Then Exit Sub

            chkCtrl = CType(sender, CheckBox)
            Select Case chkCtrl.Name

                Case chkProductDetail.Name
                    grdAllRecords.RootTable.Columns(EnumGridDetail.RetailVal).Visible = chkCtrl.Checked
                    grdAllRecords.RootTable.Columns(EnumGridDetail.CostVal).Visible = chkCtrl.Checked


            End Select

        Catch ex As Exception

            ShowErrorMessage(ex.Message)

        End Try


    End Sub
    ''' <summary>
    ''' Rebuilds the product, size and combination lists from fresh copies of the cached tables,
    ''' keeping only rows whose line item id is among the selected line items.
    ''' </summary>
    Private Sub lstLineItems_SelectedIndexChaned(sender As Object, e As IndexEventArgs) Handles lstLineItems.SelectedIndexChaned

        Try

            Dim dtProduct As DataTable = Nothing
            Dim dtSize As DataTable = Nothing
            Dim dtCombination As DataTable = Nothing

            ' With no line item selected, 0 is used so the IN filter stays valid.
            Dim strLineItemID As String = IIf(lstLineItems.SelectedIDs.Trim.Length > 0, lstLineItems.SelectedIDs, 0)


            dtProduct = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.DataTabelMasterProduct.ToString), DataTable).Copy
            dtSize = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.DataTableMasterSize.ToString), DataTable).Copy
            dtCombination = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.DataTableMasterCombination.ToString), DataTable).Copy

            Dim strExpression As String = "'[' + [" & dtProduct.Columns(6).ColumnName & "] + ']  ' +[" & dtProduct.Columns(7).ColumnName & "]"
            dtProduct.Columns.Add("Expression", GetType(System.String), strExpression)


            ' Removes the placeholder first row as FillAllLists does; the product table has no
            ' such check here.
            If dtSize.Rows(0)(2) = gstrComboZeroIndexString Then
                dtSize.Rows.RemoveAt(0)
            End If

            If dtCombination.Rows(0)(2) = gstrComboZeroIndexString Then
                dtCombination.Rows.RemoveAt(0)
            End If

            lstProduct.ListItem.DisplayMember = dtProduct.Columns("Expression").ColumnName
            lstProduct.ListItem.ValueMember = dtProduct.Columns(2).ColumnName

            lstSize.ListItem.DisplayMember = dtSize.Columns(3).ColumnName
            lstSize.ListItem.ValueMember = dtSize.Columns(0).ColumnName
            lstCombination.ListItem.DisplayMember = dtCombination.Columns(2).ColumnName
            lstCombination.ListItem.ValueMember = dtCombination.Columns(0).ColumnName

            lstProduct.ListItem.DataSource = GetFilterDataFromDataTable(dtProduct, "[line item id] in (" & strLineItemID & ")", "")
            lstSize.ListItem.DataSource = GetFilterDataFromDataTable(dtSize, "[line item id] in (" & strLineItemID & ")", "")
            lstCombination.ListItem.DataSource = GetFilterDataFromDataTable(dtCombination, "[line item id] in (" & strLineItemID & ")", "")
        Catch ex As Exception

            ShowErrorMessage(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Reloads the combination list with only the combinations that occur in tblProductItem for the
    ''' selected product; nothing changes while no product is selected.
    ''' </summary>
    Private Sub lstProduct_SelectedIndexChaned(sender As Object, e As IndexEventArgs) Handles lstProduct.SelectedIndexChaned
        Try

            If lstProduct.SelectedIDs = "" Then Exit Sub
            Dim dtCombinations As DataTable = Nothing
            Dim strLineItemID As String = IIf(lstLineItems.SelectedIDs.Trim.Length > 0, lstLineItems.SelectedIDs, 0)

            Dim _objReports As New DALReports
            ' Combinations with no sort_order are sorted after all others through the 999999999
            ' value, and then by name.
            dtCombinations = _objReports.GetDataTable(" SELECT     combinition_id AS [Combinition ID], line_item_id AS [Line Item ID], field_name AS [Combinition Name], field_code AS [Combinition Code], sort_order AS [Sort Order], comments AS Comments, readonly AS [Read Only] " _
                             & " FROM tblDefCombinitions  where combinition_id in(select distinct(combinition_id) from tblProductItem where Product_ID IN (" & lstProduct.SelectedIDs & " ) ) ORDER BY Case when (sort_order is null) then 999999999 else sort_order end, [Combinition Name]").Copy

            lstCombination.ListItem.DisplayMember = dtCombinations.Columns(2).ColumnName
            lstCombination.ListItem.ValueMember = dtCombinations.Columns(0).ColumnName
            lstCombination.ListItem.DataSource = dtCombinations
        Catch ex As Exception

            ShowErrorMessage(ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Shared by the four option buttons; from the Qty column onward, shows only columns whose
    ''' caption ends in the option's text, or every column for "All". It does nothing unless
    ''' BlnSpreadSheet is True.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles optOpt.CheckedChanged, optAll.CheckedChanged, optMin.CheckedChanged, optMax.CheckedChanged
        Dim StrColmType As String = CType(sender, RadioButton).Text

        If BlnSpreadSheet = True Then
            For Col As Integer = EnumGridDetail.Qty To grdAllRecords.RootTable.Columns.Count - 1
                If grdAllRecords.RootTable.Columns(Col).Caption.Substring(grdAllRecords.RootTable.Columns(Col).Caption.Length - 3) = StrColmType Or StrColmType = "All" Then
                    grdAllRecords.RootTable.Columns(Col).Visible = True
                Else
                    grdAllRecords.RootTable.Columns(Col).Visible = False
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Template index 0 restores the defaults: no date filter, a range of one year up to the server
    ''' date, and the first line item and shop. Any other template restores saved selections by
    ''' control name from tbl.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(tbl As DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try

            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then

                chkApplyDate.Checked = False
                dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.AddYears(-1)
                dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime
                lstLineItems.DeSelect()
                lstLineItems.ListItem.SelectedIndex = 0

                lstShopInfo.ListItem.SelectedIndex = 0

            Else
                ' Rows.Find needs a primary key on tbl; each value is looked up by the control's
                ' Name.
                chkApplyDate.Checked = CType(tbl.Rows.Find(chkApplyDate.Name).Item("Key_Values"), Boolean)

                lstLineItems.SelectItemsByIDs(CType(tbl.Rows.Find(lstLineItems.Name).Item("Key_Values"), String))

                lstProduct.SelectItemsByIDs(CType(tbl.Rows.Find(lstProduct.Name).Item("Key_Values"), String))

                lstCombination.SelectItemsByIDs(CType(tbl.Rows.Find(lstCombination.Name).Item("Key_Values"), String))

                lstSize.SelectItemsByIDs(CType(tbl.Rows.Find(lstSize.Name).Item("Key_Values"), String))

            End If
        Catch ex As Exception

            ShowErrorMessage(ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' The date pickers are editable only while the date filter is on, matching how ShowResult
    ''' picks its range.
    ''' </summary>
    Private Sub chkApplyDate_CheckedChanged(sender As Object, e As EventArgs) Handles chkApplyDate.CheckedChanged

        dtpFromDate.Enabled = chkApplyDate.Checked
        dtpToDate.Enabled = chkApplyDate.Checked
    End Sub
#End Region

    ''' <summary>
    ''' Selects the line item, product, size and combination of the product found by the product
    ''' code control.
    ''' </summary>
    Private Sub UiCtrlProductCode1_GetProduct(sender As uiCtrlProductCode) Handles UiCtrlProductCode1.GetProduct
        Try

            Me.Cursor = Cursors.WaitCursor
            lstLineItems.DeSelect()
            lstProduct.DeSelect()
            lstSize.DeSelect()
            lstCombination.DeSelect()

            ' Single selection mode lets SelectedValue pick exactly the one matching entry after
            ' the lists were cleared.
            lstLineItems.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One
            lstProduct.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One
            lstSize.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One
            lstCombination.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One

            lstLineItems.ListItem.SelectedValue = UiCtrlProductCode1.LineItemID
            lstProduct.ListItem.SelectedValue = UiCtrlProductCode1.ProductID
            lstSize.ListItem.SelectedValue = UiCtrlProductCode1.SizeID
            lstCombination.ListItem.SelectedValue = UiCtrlProductCode1.CombinitionID

            ' Afterwards the lists switch to MultiSimple, which differs from the single selection
            ' set on Load.
            lstLineItems.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
            lstProduct.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
            lstSize.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
            lstCombination.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple


            Me.Cursor = Cursors.Arrow
        Catch ex As Exception

            ShowErrorMessage(ex.Message)

        Finally

            Me.Cursor = Cursors.Arrow

        End Try
    End Sub

End Class
