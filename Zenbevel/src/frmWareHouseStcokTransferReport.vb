' Builds a report of dispatched stock transfers with one row for each dispatch shop and product
' item, over a chosen date range and set of shops. ShowResult checks the inputs and can open an
' attribute dialog. It then builds a SQL query as text, runs it through DALReports, can merge
' attribute columns into the result, and binds the table to grdAllRecords. ApplyGridSettings then
' hides, formats, totals and groups the columns. The global gstrSelectedAttribute carries the
' attribute choice into both the merge and the grid grouping. ShowResult clears it when the
' product group box is unchecked. The IGeneral members keep the form in a read-only report mode.
Imports System.Text
Imports Utility.ModGlobalFunctions
Imports Utility.ModUtlGlobalFunctions
Imports Utility.ModUtlMessages
Imports Utility.ModUtlResources
Imports Utility.Utility
Imports Utility.ModUtlVariables
Imports DAL.CBOCollectionDAL

Public Class frmWareHouseStcokTransferReport
    Implements IGeneral

    ''' <summary>
    ''' Positions of the columns in the order the query's SELECT list returns them.
    ''' ApplyGridSettings indexes grid columns by these values after RetrieveStructure, so any
    ''' change to the order of the SELECT list must be matched here.
    ''' </summary>
    Private Enum EnumGrid
        ShopID
        Shop
        ItemID
        ProductCode
        Qty
        CostValue
        RetailValue
        GrossMargin
    End Enum

    ''' <summary>
    ''' Security map of control names for this form, loaded in Load. ApplySecurity reads it, so it
    ''' must be loaded before ApplySecurity runs, or the lookup there fails on Nothing.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection
#Region "Interface Functions"
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            ' Any failure is rethrown to Load, which shows it as a message.
            lstShopInfo.ConfigureControl()

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try

            ' The ID columns are keys that the user does not need to see. ItemID is still used by
            ' the attribute merge.
            grdAllRecords.RootTable.Columns(EnumGrid.ShopID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGrid.ItemID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGrid.ShopID).FormatString = String.Empty
            grdAllRecords.RootTable.Columns(EnumGrid.ItemID).FormatString = String.Empty
            ' Decimal places come from the global rounding setting. For example, gintQtyRound 2
            ' gives "###,###,##0.00", so 1234.5 shows as 1,234.50, and 0 gives no decimal part.
            ' The amount columns use the same scheme with gintAmountRound. TotalFormatString
            ' formats the footer totals.
            grdAllRecords.RootTable.Columns(EnumGrid.Qty).FormatString = IIf(Utility.Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, Utility.Utility.gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGrid.Qty).TotalFormatString = IIf(Utility.Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, Utility.Utility.gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGrid.CostValue).FormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, Utility.Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.CostValue).TotalFormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, Utility.Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.GrossMargin).FormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, Utility.Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.GrossMargin).TotalFormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, Utility.Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.RetailValue).FormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, Utility.Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.RetailValue).TotalFormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, Utility.Utility.gintAmountRound))

            ' The Sum aggregates produce the footer totals that the TotalFormatString settings
            ' above format.
            grdAllRecords.RootTable.Columns(EnumGrid.CostValue).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGrid.GrossMargin).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGrid.RetailValue).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGrid.Qty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGrid.CostValue).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(EnumGrid.GrossMargin).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(EnumGrid.RetailValue).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(EnumGrid.Qty).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far

            ' gstrSelectedAttribute is a comma-separated list of column names, and each name
            ' becomes one grouping level in list order. Each name is used as a column key, so it
            ' must match a column in the bound table after the merge.
            If (Len(gstrSelectedAttribute) > 0) Then
                ' Groups are cleared first so that running the report again does not add the same
                ' groups twice.
                grdAllRecords.RootTable.Groups.Clear()
                Dim lstrVariables() As String = gstrSelectedAttribute.Split(","c)
                For IntCounter As Integer = 0 To lstrVariables.Length - 1
                    Dim gdng As New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(lstrVariables(IntCounter).ToString))
                    gdng.GroupPrefix = String.Empty
                    grdAllRecords.RootTable.Groups.Add(gdng)
                    ' A grouped column is hidden because its value already appears in the group
                    ' header. The empty GroupPrefix leaves only that value in the header.
                    grdAllRecords.RootTable.Columns(lstrVariables(IntCounter).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
                Next
            Else
                grdAllRecords.RootTable.Groups.Clear()
            End If
            ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")
            ' Users without cost rights lose Gross Margin as well as Cost Value, because the
            ' margin is retail minus cost and, shown next to Retail Value, would reveal the cost.
            If gObjUserInfo.IsCostUser = False Then
                grdAllRecords.RootTable.Columns(EnumGrid.CostValue).Visible = False
                grdAllRecords.RootTable.Columns(EnumGrid.GrossMargin).Visible = False
            End If
        Catch ex As Exception
            ' Errors are shown here rather than rethrown, so ShowResult still sets the title and
            ' closes the progress bar.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        ' Both branches select the first list entry. When Product_Detail is "1" the list is
        ' hidden, but SelectedIDs still returns a value for the query's shop filter.
        If GetSystemConfigurationValue("Product_Detail") = "1" Then
            lstShopInfo.Visible = False
            lstShopInfo.ListItem.SelectedIndex = 0
            Exit Sub
        Else
            lstShopInfo.Visible = True
            lstShopInfo.ListItem.SelectedIndex = 0
        End If
    End Sub
    Public Sub SetNavigationButtons(ByVal mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try

            ' Only Edit enables the navigation buttons. Blank and New disable them, and any other
            ' mode leaves them unchanged.
            If mode = EnumDataMode.Blank Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = EnumDataMode.New Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            ' Both dates take the server's date rather than the local clock, so after a reset the
            ' report covers just that one day.
            dtpFrom.Value = GetServerDateTime.Date
            dtpEnd.Value = GetServerDateTime.Date
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' Data-entry buttons are disabled whatever Mode is passed, and navigation is forced
            ' into its disabled New state.
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.New, "")
            grdAllRecords.Enabled = True


            ' Export and print stay enabled only when their names appear in the form's security
            ' map.
            If mobjControlList("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            ' An empty shop selection is not rejected. The first list entry is selected instead,
            ' so the IN list in the query is not left empty.
            If lstShopInfo.SelectedIDs.Length = 0 Then

                lstShopInfo.ListItem.SelectedIndex = 0
            End If
            ' Equal dates pass and give a one-day report. A From date of the 10th with an End date
            ' of the 9th is rejected.
            If dtpFrom.Value > dtpEnd.Value Then
                ShowValidationMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFrom.Focus()
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex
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

#End Region

    ''' <summary>
    ''' Runs the report: validate, choose attributes, build and run the query, merge attributes,
    ''' bind, then format the grid. Exceptions go to the calling event handler after the progress
    ''' bar is closed.
    ''' </summary>
    Private Sub ShowResult()
        Try
            If IsValidate(EnumDataMode.New, "") = False Then Exit Sub
            ' The dialog is modal and is disposed once it closes. Its choice is read later through
            ' gstrSelectedAttribute, not from the form itself.
            If chkProductGroup.Checked Then
                Dim gAttrSel As New frmAttributeSelection
                gAttrSel.ShowInTaskbar = False
                ApplyStyleSheet(gAttrSel, Me.Name, "Form")
                gAttrSel.ShowDialog()
                gAttrSel.Dispose()
            Else
                gstrSelectedAttribute = ""
            End If

            ' The DoEvents calls let the progress bar and form repaint while this UI thread builds
            ' and runs the query.
            ShowProgressBar("", Me)
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            Dim strQueryBuilder As New StringBuilder
            ' The first three output columns are ShopID, Shop and Product_Item_ID, matching the
            ' first three EnumGrid values.
            strQueryBuilder.AppendLine("SELECT     dbo.tblStrs.dispatch_shop_id AS ShopID, '(' +  tbldefshops.shop_code + ')   ' + tbldefshops.shop_name as Shop,   dbo.tblStrItems.Product_Item_ID,")
            Application.DoEvents()

            ' The product code is either the bare product number or number-size-combination, for
            ' example P1, M and RED giving "P1-M-RED". The same choice is repeated in the GROUP BY
            ' below, and both places must stay identical. The ToUpper call makes "true" match as
            ' well.
            If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then

                strQueryBuilder.AppendLine(" tblDefProducts.Product_number  AS [Product Code] , ")

            Else

                strQueryBuilder.AppendLine(" tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tbldefCombinitions.field_code AS [Product Code], ")

            End If


            Application.DoEvents()
            ' Qty is net: the dispatched quantity minus the quantity sent onward by child
            ' transfers. For example, 100 dispatched with 30 forwarded gives 70. The cost and
            ' retail values use the full dispatched quantity, not the net Qty.
            strQueryBuilder.AppendLine("  ISNULL(SUM(dbo.tblStrItems.dispatch_quantity), 0) ")
            strQueryBuilder.AppendLine("- ISNULL(SUM(ChildStrs.ChildStrQty), 0) AS Qty , ")
            strQueryBuilder.AppendLine("sum(tblstritems.dispatch_quantity * tblstritems.cost_price) as [Cost Value] , sum(tblstritems.dispatch_quantity * tblstritems.product_price) as [Retail Value] , ")
            ' Margin is retail minus cost. Cost 800 with retail 1000 gives 200, and cost 1200
            ' with retail 1000 gives -200.
            strQueryBuilder.AppendLine(" isnull(sum(tblstritems.dispatch_quantity * tblstritems.product_price) -  sum(tblstritems.dispatch_quantity * tblstritems.cost_price), 0) as [Gross Margin]")
            Application.DoEvents()
            ' Inner joins drop any transfer item with no matching product, size, combination or
            ' shop row. This holds even when only the product number is shown.
            strQueryBuilder.AppendLine("FROM         dbo.tblStrs INNER JOIN")
            strQueryBuilder.AppendLine("dbo.tblStrItems ON dbo.tblStrs.str_id = dbo.tblStrItems.str_id INNER JOIN")
            strQueryBuilder.AppendLine("dbo.tblProductItem ON dbo.tblStrItems.Product_Item_ID = dbo.tblProductItem.Product_Item_ID INNER JOIN")
            strQueryBuilder.AppendLine("dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id inner join")
            Application.DoEvents()
            strQueryBuilder.AppendLine(" dbo.tblDefsizes on dbo.tblProductItem.Size_ID  = tblDefsizes.Size_ID inner join")
            strQueryBuilder.AppendLine(" dbo.tbldefCombinitions on dbo.tblProductItem.combinition_ID  = tbldefCombinitions.combinition_ID inner join")
            ' The left outer join keeps items that have no onward transfer. Their ChildStrQty is
            ' null, and ISNULL turns it into 0.
            strQueryBuilder.AppendLine("tbldefshops on tbldefshops.shop_id = tblstrs.dispatch_shop_id  LEFT OUTER JOIN")
            ' Onward transfers are found through tblStrChain. Here str_id is the parent transfer
            ' and next_str_id is the child transfer. Child quantities are summed per parent
            ' and item, then matched back on parent transfer and item.
            strQueryBuilder.AppendLine("(SELECT         dbo.tblStrChain.str_id AS ParentStrID, dbo.tblStrItems.Product_Item_ID, ")
            Application.DoEvents()
            strQueryBuilder.AppendLine("SUM(dbo.tblStrItems.dispatch_quantity) AS ChildStrQty")
            strQueryBuilder.AppendLine("FROM          dbo.tblStrItems INNER JOIN")
            strQueryBuilder.AppendLine("dbo.tblStrs ON dbo.tblStrItems.str_id = dbo.tblStrs.str_id Inner join")
            strQueryBuilder.AppendLine("dbo.tblStrChain ON dbo.tblStrs.str_id = dbo.tblStrChain.next_str_id INNER JOIN")
            strQueryBuilder.AppendLine("dbo.tblProductItem ON dbo.tblStrItems.Product_Item_ID = dbo.tblProductItem.Product_Item_ID INNER JOIN")
            strQueryBuilder.AppendLine("dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id")
            Application.DoEvents()
            ' Child transfers count only when their own status is Dispatched. They are not
            ' filtered by date or shop.
            strQueryBuilder.AppendLine("WHERE      (dbo.tblStrs.dispatch_status = 'Dispatched')                      ")
            strQueryBuilder.AppendLine("GROUP BY dbo.tblStrChain.str_id, dbo.tblStrItems.Product_Item_ID) ChildStrs ON ")
            strQueryBuilder.AppendLine("dbo.tblStrItems.str_id = ChildStrs.ParentStrID And dbo.tblStrItems.Product_Item_ID = ChildStrs.Product_Item_ID")
            ' BETWEEN includes both bounds. The dates are passed as yyyy.MM.dd text and converted
            ' on the server.
            strQueryBuilder.AppendLine("WHERE     (dbo.tblStrs.dispatch_status = 'Dispatched') AND (dbo.tblStrs.dispatch_date BETWEEN CONVERT(DATETIME, '" & dtpFrom.Value.Date.ToString("yyyy.MM.dd", System.Globalization.CultureInfo.InvariantCulture) & "' , 102) ")
            ' The selected shop IDs are inserted as a comma-separated list inside IN, so the list
            ' must not be empty.
            strQueryBuilder.AppendLine("AND CONVERT(DATETIME, '" & dtpEnd.Value.Date.ToString("yyyy.MM.dd", System.Globalization.CultureInfo.InvariantCulture) & "' , 102)) AND (dbo.tblStrs.dispatch_shop_id in (" & lstShopInfo.SelectedIDs & "))")
            Application.DoEvents()
            ' Grouping by shop ID, item and both display expressions gives one row for each shop
            ' and item.
            strQueryBuilder.AppendLine("GROUP BY dbo.tblStrs.dispatch_shop_id, dbo.tblStrItems.Product_Item_ID, '(' +  tbldefshops.shop_code + ')   ' + tbldefshops.shop_name , ")
            If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then

                strQueryBuilder.AppendLine(" tblDefProducts.Product_number  ")

            Else

                strQueryBuilder.AppendLine(" tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tbldefCombinitions.field_code  ")

            End If
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()


            Dim objDALReports As New DALReports
            Dim dtbl As DataTable = objDALReports.GetDataTable(strQueryBuilder.ToString)
            ' The merge adds the chosen attribute columns, matched on Product_Item_ID, so grouping
            ' can use them.
            If Len(ModUtlVariables.gstrSelectedAttribute) > 0 Then
                Application.DoEvents()
                dtbl = ModUtlGlobalFunctions.MergeProductAttribute(dtbl, "Product_Item_ID", ModUtlVariables.gstrSelectedAttribute)
            End If
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            grdAllRecords.DataSource = dtbl
            ' RetrieveStructure rebuilds the grid's columns from the table. ApplyGridSettings must
            ' run after it, because it indexes those new columns by position.
            grdAllRecords.RetrieveStructure()
            Application.DoEvents()
            ApplyGridSettings()
            UiCtrlGridBar1.txtGridTitle.Text = "Warehouse Stock Transfer Report Dated ( " & dtpFrom.Value.ToString("dd/MMM/yyyy") & "  to  " & dtpEnd.Value.ToString("dd/MMM/yyyy") & " ) "
            ' The progress bar is closed on both the success and the error path, and the cursor is
            ' always restored in Finally.
            EndProgressBar(Me)
        Catch ex As Exception
            EndProgressBar(Me)
            Throw ex
        Finally

            Me.Cursor = Cursors.Default
        End Try
    End Sub

#Region "Form Events"
    ''' <summary>
    ''' The security map is loaded first because ApplySecurity reads it.
    ''' </summary>
    Private Sub frmShopSalesReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            GetAllRecords()
            FillCombos()
            ApplySecurity(EnumDataMode.New)
            UiCtrlReportTemplate1.ConfigureControl()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' This runs on every activation of the form, not only when it first loads.
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every data-entry button, and Exit, simply closes this report form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click, btnExit.Click,
                                                                                            btnDelete.Click, btnUpdate.Click, btnSave.Click, btnNew.Click
        Me.Close()
    End Sub
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast.Click, btnFirst.Click, btnPrevious.Click, btnNext.Click

    End Sub

    ''' <summary>
    ''' Ctrl+X closes the form only when the Exit button is enabled.
    ''' </summary>
    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then Me.Close()

            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            ShowResult()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub ddlSortOn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            ShowResult()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub dtpFromDate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            ShowResult()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The Fill button is the event handler shown here that runs the report.
    ''' </summary>
    Private Sub btnFill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFill.Click
        Try

            ShowResult()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only a Nothing template table resets the dates. Any other table is ignored here.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If tbl Is Nothing Then
                ReSetControls()

            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

End Class
