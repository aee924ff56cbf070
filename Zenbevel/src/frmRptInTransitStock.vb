Imports System.Data
Imports Utility.Utility
Imports System.Windows.Forms
Imports System.Drawing
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports Janus.Windows.GridEX
Public Class frmRptInTransitStock
    Implements IGeneral
    ''' <summary>
    ''' Filled in the Load handler from GetFormSecurityControls(Me.Name) before ApplySecurity runs.
    ''' ApplySecurity only tests whether the keys "btnExport" and "btnPrint" are present, so a
    ''' missing key disables that grid-bar button.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    Private strQry As String = String.Empty

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    ''' <summary>
    ''' Binds the shop list to the table from GetShops. The "Shop" and "Shop ID" member names must
    ''' match that table's column names. Errors are rethrown to the caller.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            ' The data source is cleared first so the new DisplayMember and ValueMember are
            ' applied when the table is bound again, not against the previous source.
            lstShopInfo.ListItem.DataSource = Nothing
            lstShopInfo.ListItem.DisplayMember = "Shop"
            lstShopInfo.ListItem.ValueMember = "Shop ID"
            lstShopInfo.ListItem.DataSource = New DAL.AtsShopInventoryExceedingDal().GetShops(gObjUserInfo)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
    End Sub

    ''' <summary>
    ''' Runs from ShowResult after a non-empty table is bound. Columns are addressed by
    ''' EnumGridDetail ordinal, so the grid's column positions must follow that enum's order.
    ''' Summary mode removes all grouping and hides product, size and colour. Detail mode shows them
    ''' and nests rows by shop, then by product code.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            If OptWithShopSummary.Checked = True Then
                grdAllRecords.RootTable.Groups.Clear()
                grdAllRecords.RootTable.Columns(EnumGridDetail.Shop).Visible = True
                grdAllRecords.RootTable.Columns(EnumGridDetail.ProductCode).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = False
            Else
                grdAllRecords.RootTable.Columns(EnumGridDetail.Shop).Visible = True
                grdAllRecords.RootTable.Columns(EnumGridDetail.ProductCode).Visible = True
                grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = True
                grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = True
                ' Set Gtoup 
                grdAllRecords.RootTable.Groups.Clear()
                ' The shop group is added before the product group, so shop is the outer level and
                ' product code the inner. An empty GroupPrefix makes each group header show only
                ' the value.
                Dim objGrp As New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(EnumGridDetail.Shop), Janus.Windows.GridEX.SortOrder.Ascending)
                objGrp.GroupPrefix = String.Empty
                grdAllRecords.RootTable.Groups.Add(objGrp)
                ' HideWhenGrouped stops the grouped value from repeating in every row beneath its
                ' group header.
                grdAllRecords.RootTable.Columns(EnumGridDetail.Shop).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
                Dim ShopgrdGroups As New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(EnumGridDetail.ProductCode), Janus.Windows.GridEX.SortOrder.Ascending)
                ShopgrdGroups.GroupPrefix = String.Empty
                grdAllRecords.RootTable.Groups.Add(ShopgrdGroups)
                grdAllRecords.RootTable.Columns(EnumGridDetail.ProductCode).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
            End If
            ' Value is summed in both the group rows and the total row, giving per-shop and
            ' per-product subtotals in detail mode.
            grdAllRecords.RootTable.Columns(EnumGridDetail.Value).AggregateFunction = AggregateFunction.Sum
            ' The decimal count comes from gintAmountRound. With 2, the pattern is
            ' "###,###,##0.00" and 1234.56 shows as "1,234.56". With 0, the pattern has no decimal
            ' part and the same number shows as "1,235".
            grdAllRecords.RootTable.Columns(EnumGridDetail.Value).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Value).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Value).TextAlignment = TextAlignment.Far
            grdAllRecords.RootTable.Columns(EnumGridDetail.Value).HeaderAlignment = TextAlignment.Far
            ' Quantity gets the same summing, formatting and right alignment, using gintQtyRound
            ' for its decimal places.
            grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).TextAlignment = TextAlignment.Far
            grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).HeaderAlignment = TextAlignment.Far
            ' Captions are looked up by form name and grid name. This runs after the column setup
            ' so the captions land on the configured columns.
            ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")
        Catch ex As Exception
            ' Errors are shown here rather than rethrown, so ShowResult still ends its progress
            ' bar normally.
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the "Product_Detail" setting. When it is "1" the shop group is hidden. Both branches
    ''' select the first shop, so IsValidate's shop check can still pass when the user cannot see
    ''' the list.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            If GetSystemConfigurationValue("Product_Detail") = "1" Then
                grpShopInfo.Visible = False
                lstShopInfo.ListItem.SelectedIndex = 0
            Else
                grpShopInfo.Visible = True
                lstShopInfo.ListItem.SelectedIndex = 0
            End If
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' BOF and Default disable all four navigation buttons, EOF enables them, and any other mode
    ''' leaves them unchanged. ApplySecurity always passes Default, so they stay off on this form.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.BOF Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.EOF Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = EnumDataMode.Default Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
    End Sub

    ''' <summary>
    ''' The Mode argument is ignored. Every data-entry button is disabled because the form only
    ''' produces a report. Export and print are only ever switched off here, never on, so when their
    ''' keys are present they keep their designer state.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.Default)
            grdAllRecords.Enabled = True
            ' The NameValueCollection indexer returns Nothing for an absent key, which is what
            ' marks the permission as not granted.
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' The product check runs before the shop check. The first empty list gets the message and the
    ''' focus, and False makes btnGenerateReport_Click stop before any query is built. Both lists
    ''' feed SQL fragments in ShowResult that need at least one selection.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gstrValueRequired"))
                ctrlProductSelection.lstLineItems.ListItem.Focus()
                Return False
            End If
            If lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gstrValueRequired"))
                lstShopInfo.ListItem.Focus()
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function

    ''' <summary>
    ''' Ordinal positions of the grid columns. Reordering the members changes which column each
    ''' setting in ApplyGridSettings touches.
    ''' </summary>
    Private Enum EnumGridDetail
        ProductCode
        Size
        Colour
        Quantity
        Value
        Shop
    End Enum

    ''' <summary>
    ''' Builds one of two SQL statements from the option buttons, loads the rows through GetRecords
    ''' and binds them. Grid settings and the result tab only apply when rows came back. The
    ''' progress bar is ended on every path, including before an exception is rethrown to the click
    ''' handler.
    ''' </summary>
    Private Sub ShowResult()
        Try
            ShowProgressBar("", Me)
            Application.DoEvents()
            Dim strQuery As String
            Dim dtRecord As DataTable
            ' Detail mode returns one row per shop, product, size and colour combination.
            If optWithShopDetail.Checked = True Then
                Application.DoEvents()
                strQuery = "SELECT   tblDefShops.shop_name AS Shop, tblDefProducts.Product_number AS Product_code , tblDefSizes.field_code AS Sizename, "
                strQuery += " tblDefCombinitions.field_code AS Colorname, SUM(ISNULL(tblStrItems.dispatch_quantity, 0)) AS Qty,"
                ' Value is dispatched quantity times the item's price, with nulls counted as 0.
                ' Lines of 3 at 10 and 2 with no price give Qty 5 and Value 30.
                strQuery += " SUM(ISNULL(tblStrItems.dispatch_quantity, 0) * ISNULL(tblStrItems.product_price,0)) AS [Value]"
                strQuery += " FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id INNER JOIN"
                Application.DoEvents()
                strQuery += " tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN"
                strQuery += " tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN"
                strQuery += " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN"
                strQuery += " tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN"
                strQuery += " tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN"
                Application.DoEvents()
                strQuery += " tblDefShops ON tblStrs.receive_shop_id = tblDefShops.shop_id"
                ' Only transfers already dispatched can be in transit.
                strQuery += " WHERE     (tblStrs.dispatch_status = 'Dispatched') "
                ' With the picker unchecked, stock in transit means transfers still 'Awaited' now.
                ' With it checked, the state is rebuilt as of that day: dispatched on or before
                ' it, and not received or received later. A transfer dispatched on day 3 and
                ' received on day 10 counts for day 5 (3 ≤ 5 and 10 > 5) but not for day 12.
                If dtpUptoDate.Checked = False Then
                    strQuery += "  AND (tblStrs.receive_status = 'Awaited') "
                Else
                    ' The yyyyMMdd invariant-culture text is an unseparated date literal that SQL
                    ' Server reads the same way under any language setting.
                    strQuery = strQuery + "  AND (tblStrs.dispatch_date <=  '" & dtpUptoDate.Value.Date.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "' ) "
                    strQuery = strQuery + " And (receive_date is null or receive_date > '" & dtpUptoDate.Value.Date.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "') "
                End If
                ' SelectedIDs is placed directly inside IN (...), so it must already be a list SQL
                ' accepts there. IsValidate requires a selected shop before this runs.
                strQuery = strQuery + " AND (tblStrs.receive_shop_id IN (" & lstShopInfo.SelectedIDs & ")) AND"
                ' Only the open price row (end_date null) of each item joins. The clause ends with
                ' AND, so WhereString must supply a complete condition; IsValidate requires a
                ' selected line item for that.
                strQuery += " (tblDefProductPrice.end_date IS NULL) AND " & vbCrLf
                strQuery = strQuery + ctrlProductSelection.WhereString & vbCrLf
                ' The sort_order columns appear in GROUP BY because SQL Server requires ORDER BY
                ' columns in an aggregate query to be grouped.
                strQuery += " GROUP BY tblDefShops.shop_name, tblDefProducts.Product_number, tblDefSizes.field_code, tblDefCombinitions.field_code,"
                Application.DoEvents()
                strQuery += " tblDefProductPrice.product_price, tblDefShops.sort_order, tblDefProducts.sort_order, tblDefSizes.sort_order,tblDefCombinitions.sort_order"
                strQuery += " ORDER BY tblDefShops.sort_order, tblDefShops.shop_name, tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefSizes.sort_order,"
                strQuery += " tblDefSizes.field_code, tblDefCombinitions.sort_order, tblDefCombinitions.field_code"
            Else
                Application.DoEvents()
                ' Summary mode keeps the same joins and filters, including the product, size and
                ' colour tables that WhereString may reference. Only the grouping is reduced, to
                ' one row per receiving shop, so each shop total covers the same rows the detail
                ' query would.
                strQuery = "SELECT   tblDefShops.shop_name AS Shop, SUM(ISNULL(tblStrItems.dispatch_quantity, 0)) AS Qty,"
                strQuery += " SUM(ISNULL(tblStrItems.dispatch_quantity, 0)* ISNULL(tblStrItems.product_price,0))  AS [Value]"
                strQuery += " FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id INNER JOIN"
                strQuery += " tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN"
                strQuery += " tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN"
                Application.DoEvents()
                strQuery += " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN"
                strQuery += " tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN"
                strQuery += " tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN"
                strQuery += " tblDefShops ON tblStrs.receive_shop_id = tblDefShops.shop_id"
                strQuery += " WHERE     (tblStrs.dispatch_status = 'Dispatched') "
                If dtpUptoDate.Checked = False Then
                    strQuery += "  AND (tblStrs.receive_status = 'Awaited') "
                Else
                    strQuery = strQuery + "  AND (tblStrs.dispatch_date <=  '" & dtpUptoDate.Value.Date.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "' ) "
                    strQuery = strQuery + " And (receive_date is null or receive_date > '" & dtpUptoDate.Value.Date.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "') "
                End If
                strQuery = strQuery + " AND (tblStrs.receive_shop_id IN (" & lstShopInfo.SelectedIDs & ")) AND"
                Application.DoEvents()
                strQuery += " (tblDefProductPrice.end_date IS NULL) AND " & vbCrLf
                strQuery = strQuery + ctrlProductSelection.WhereString & vbCrLf
                strQuery += " GROUP BY tblDefShops.shop_name, tblDefShops.sort_order "
                strQuery += " ORDER BY tblDefShops.sort_order, tblDefShops.shop_name "
            End If
            ' DoEvents lets the progress bar and form repaint before GetRecords blocks the UI
            ' thread.
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            dtRecord = New DAL.AtsShopInventoryExceedingDal().GetRecords(strQuery)
            ' The grid is unbound before the new table is attached, so no layout from the previous
            ' result is kept.
            grdAllRecords.DataSource = Nothing
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()

            grdAllRecords.DataSource = dtRecord
            ' With no rows, the grid stays bound to the empty table and a message replaces the
            ' result tab switch.
            If grdAllRecords.RecordCount > 0 Then
                TabCategoryWiseSalesReport.SelectTab(TabPgResult)
                Me.Cursor = Cursors.Default
                Application.DoEvents()
                ApplyGridSettings()
                EndProgressBar(Me)
            Else
                EndProgressBar(Me)
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            ' The progress bar is closed before rethrowing so it does not stay on screen after a
            ' failed query.
            EndProgressBar(Me)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The order here matters. The security list must exist before ApplySecurity. The shop list is
    ''' configured before it is handed to the report template. SetConfigurationBaseSetting then
    ''' selects the first shop. The template receives the form, the shop list, the product selector
    ''' and the date picker, and its SelectIndexChange event is handled below.
    ''' </summary>
    Private Sub frmSalePersonWiseSalesReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            ctrlProductSelection.ConfigureControl()
            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ConfigureControl()
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.ShowResetAllButton = True
            UiCtrlReportTemplate1.Form = Me
            UiCtrlReportTemplate1.ShopList = lstShopInfo
            UiCtrlReportTemplate1.Control = ctrlProductSelection
            UiCtrlReportTemplate1.EndDateTimePicker = dtpUptoDate
            UiCtrlReportTemplate1.ConfigureControl()
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.Default)
        Catch ex As System.Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmSalePersonWiseSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Runs on every activation, so the MDI shop combo is switched off whenever this form
            ' regains focus.
            SetShopComboOnMDI(False)
        Catch ex As System.Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Save, Cancel, Delete, New and Update are disabled by ApplySecurity, which leaves Exit as the
    ''' path that closes the form here.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnCancel.Click, btnDelete.Click, btnExit.Click, btnNew.Click, btnUpdate.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Navigation clicks do nothing, and SetNavigationButtons keeps these buttons disabled on this
    ''' form.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click, btnPrevious.Click, btnLast.Click, btnFirst.Click
    End Sub

    ''' <summary>
    ''' Ctrl+X closes the form only while Exit is enabled. A form's KeyDown only sees keys typed
    ''' into child controls when KeyPreview is on.
    ''' </summary>
    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then Me.Close()
            End If
        Catch ex As System.Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmSalePersonWiseSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub
    ''' <summary>
    ''' Validation runs first. Any exception rethrown by ShowResult ends up in the message shown
    ''' here.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            If Not IsValidate() Then Exit Sub
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkProductDetail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Template index 0 restores defaults: summary mode, date filter off, and the server's current
    ''' date. Any other template reads saved values from tbl by control name through Rows.Find,
    ''' which needs tbl's primary key on that name column. A missing row makes the indexing fail,
    ''' and the failure is caught and shown.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                OptWithShopSummary.Checked = True
                chkDate.Checked = False
                dtpUptoDate.Value = DAL.CBOCollectionDAL.GetServerDateTime
                Exit Sub
            End If
            ' Key_Values is converted implicitly to Boolean for the check and option controls and
            ' to a date for the picker.
            OptWithShopSummary.Checked = tbl.Rows.Find(OptWithShopSummary.Name)("Key_Values")
            optWithShopDetail.Checked = tbl.Rows.Find(optWithShopDetail.Name)("Key_Values")
            chkDate.Checked = tbl.Rows.Find(chkDate.Name)("Key_Values")
            dtpUptoDate.Value = tbl.Rows.Find(dtpUptoDate.Name)("Key_Values")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only the picker's Enabled state changes here. ShowResult reads dtpUptoDate.Checked to decide
    ''' whether the date filter applies.
    ''' </summary>
    Private Sub chkDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDate.CheckedChanged
        If chkDate.Checked Then
            dtpUptoDate.Enabled = True
        Else
            dtpUptoDate.Enabled = False
        End If
    End Sub
End Class
