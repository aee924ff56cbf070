''' <summary>
''' Builds and displays a member report from criteria chosen on the form: membership group, discount
''' percentage, shop, city and area, join-date range, status, member number, and an optional sales
''' period with a net-amount range. On load the form fills the pick lists and wires the
''' report-template control. The generate button runs IsValidate and then ShowResult, which
''' assembles the SQL text, runs it through DALReports, binds the grid and calls ApplyGridSettings.
''' All three read the same state: the check boxes and each list's uichkNot flag, where unchecked
''' means the criterion is applied. ApplySecurity depends on mobjControlList, which the Load handler
''' fills first.
''' </summary>
Public Class frmMemberReport
    Implements IGeneral, IReportsInterface

#Region "Variables/Objects"

#Region "Objects"

#End Region

#Region "Constants"


#End Region

#Region "Variables"

    ''' <summary>
    ''' Security entries for this form, keyed by control name and filled by GetFormSecurityControls
    ''' in the Load handler. ApplySecurity turns export or print off when its key is absent, so the
    ''' Load handler must set this before it calls ApplySecurity.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Member-side SQL built by ShowResult. When the sales option is off it is the whole query;
    ''' otherwise it becomes the CustomerInfo derived table of the final join.
    ''' </summary>
    Private strQry As String = String.Empty
    Private strShopIDs As String = String.Empty
    Private strPercent As String = String.Empty
    ''' <summary>
    ''' ShowResult resets this to False on every run. RadioButton1_CheckedChanged changes column
    ''' visibility only while it is True.
    ''' </summary>
    Private BlnSpreadSheet As Boolean
    Private strProductItemID As Integer
#End Region

#End Region

#Region "Properties"


#End Region

#Region "Methods"

    ''' <summary>
    ''' Positions of grid columns used by ApplyGridSettings, taken from declaration order:
    ''' CustomerId is 0, JoinDate 3, Group 4, DiscPercent 5, ShopName 6, City 7, Area 8, Status 9,
    ''' SalesQty 10 and Adjustment 17. These indexes must line up with the column order of
    ''' grdAllRecords.RootTable, or the wrong columns get shown or hidden.
    ''' </summary>
    Private Enum EnumGridDetail
        CustomerId = 0
        CustomerNo
        Name
        JoinDate
        [Group]
        DiscPercent
        ShopName
        City
        Area
        Status
        SalesQty
        Value
        RetQty
        RetValue
        Disc
        CustDisc
        MktDisc
        Adjustment
        NetSales

    End Enum

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            ' Clearing the data source first means the display and value members change while
            ' nothing is bound. The shop table is attached only after the members name its "Shop"
            ' and "Shop ID" columns.
            lstShopInfo.ListItem.DataSource = Nothing
            lstShopInfo.ListItem.DisplayMember = "Shop"
            lstShopInfo.ListItem.ValueMember = "Shop ID"

            lstShopInfo.ListItem.DataSource = (New DAL.AtsInventorySnapshotDal).GetShops(gObjUserInfo)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

        Try
            ' Each criterion's columns are shown only when that criterion is active, which matches
            ' ShowResult adding those columns to its SELECT list. CustomerId, CustomerNo, Name and
            ' NetSales are never toggled here.
            With grdAllRecords.RootTable
                If chkMember.Checked = True Then
                    .Columns(CInt(EnumGridDetail.JoinDate)).Visible = True
                Else
                    .Columns(CInt(EnumGridDetail.JoinDate)).Visible = False
                End If
                ' For the list controls the test is inverted: uichkNot unchecked means the
                ' criterion is in use, so the column is made visible.
                If lstGroups.uichkNot.Checked = False Then
                    .Columns(CInt(EnumGridDetail.Group)).Visible = True
                Else
                    .Columns(CInt(EnumGridDetail.Group)).Visible = False
                End If
                If lstPercent.uichkNot.Checked = False Then
                    .Columns(CInt(EnumGridDetail.DiscPercent)).Visible = True
                Else
                    .Columns(CInt(EnumGridDetail.DiscPercent)).Visible = False
                End If
                If lstShopInfo.uichkNot.Checked = False Then
                    .Columns(CInt(EnumGridDetail.ShopName)).Visible = True
                Else
                    .Columns(CInt(EnumGridDetail.ShopName)).Visible = False
                End If
                ' City and Area are toggled together because ShowResult adds both columns in one
                ' step when the city criterion is active.
                If lstCity.uichkNot.Checked = False Then
                    .Columns(CInt(EnumGridDetail.City)).Visible = True
                    .Columns(CInt(EnumGridDetail.Area)).Visible = True

                Else
                    .Columns(CInt(EnumGridDetail.City)).Visible = False
                    .Columns(CInt(EnumGridDetail.Area)).Visible = False
                End If
                If chkStatus.Checked = True Then
                    .Columns(CInt(EnumGridDetail.Status)).Visible = True
                Else
                    .Columns(CInt(EnumGridDetail.Status)).Visible = False
                End If
                ' All eight sales columns depend on the one sales check box, since they come from
                ' the sales subquery that is joined in only when it is ticked.
                If chkSaleDate.Checked = True Then
                    .Columns(CInt(EnumGridDetail.SalesQty)).Visible = True
                    .Columns(CInt(EnumGridDetail.Value)).Visible = True
                    .Columns(CInt(EnumGridDetail.RetQty)).Visible = True
                    .Columns(CInt(EnumGridDetail.RetValue)).Visible = True
                    .Columns(CInt(EnumGridDetail.Disc)).Visible = True
                    .Columns(CInt(EnumGridDetail.CustDisc)).Visible = True
                    .Columns(CInt(EnumGridDetail.MktDisc)).Visible = True
                    .Columns(CInt(EnumGridDetail.Adjustment)).Visible = True
                Else
                    .Columns(CInt(EnumGridDetail.SalesQty)).Visible = False
                    .Columns(CInt(EnumGridDetail.Value)).Visible = False
                    .Columns(CInt(EnumGridDetail.RetQty)).Visible = False
                    .Columns(CInt(EnumGridDetail.RetValue)).Visible = False
                    .Columns(CInt(EnumGridDetail.Disc)).Visible = False
                    .Columns(CInt(EnumGridDetail.CustDisc)).Visible = False
                    .Columns(CInt(EnumGridDetail.MktDisc)).Visible = False
                    .Columns(CInt(EnumGridDetail.Adjustment)).Visible = False
                End If

            End With

            ' Captions are applied after visibility, using the form name and grid name as the
            ' lookup key.
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Only the AddNew, Delete and Update modes change the navigation buttons. Any other mode
    ''' leaves them as they were.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = Utility.Utility.EnumDataMode.AddNew Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            ElseIf mode = Utility.Utility.EnumDataMode.Delete Then
                Me.btnFirst.Enabled = True
                Me.btnPrevious.Enabled = True
                Me.btnNext.Enabled = True
                Me.btnLast.Enabled = True
            ElseIf mode = Utility.Utility.EnumDataMode.Update Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    ''' <summary>
    ''' Whatever mode is passed, every editing button is disabled and the navigation buttons go
    ''' through the Update path, which disables them too. The result is a read-only report screen
    ''' where only the grid, export and print stay usable.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            Me.btnNew.Enabled = False
            Me.btnSave.Enabled = False
            Me.btnUpdate.Enabled = False
            Me.btnDelete.Enabled = False
            Me.btnCancel.Enabled = False
            ' Passing Update here is what turns First, Previous, Next and Last off.
            SetNavigationButtons(Utility.Utility.EnumDataMode.Update)
            Me.grdAllRecords.Enabled = True
            ' A lookup on mobjControlList returns Nothing for a name with no security entry, and
            ' that is what disables export. Printing is handled the same way just below.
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
    ''' Mode and Condition are not read. Checks run in on-screen order and stop at the first
    ''' failure, putting focus on that control, so the user is led to one problem at a time.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            ' A list counts as active when its uichkNot box is unchecked. An active list with no
            ' selected items would produce an empty "in ()" condition in ShowResult, so at least
            ' one item is required.
            If lstGroups.uichkNot.Checked = False Then
                If lstGroups.ListItem.SelectedItems.Count = 0 Then
                    ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                    lstGroups.ListItem.Focus()
                    Return False
                End If
            End If
            If lstCity.uichkNot.Checked = False Then
                If lstCity.ListItem.SelectedItems.Count = 0 Then
                    ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                    lstCity.ListItem.Focus()
                    Return False
                End If
            End If
            If lstPercent.uichkNot.Checked = False Then
                If lstPercent.ListItem.SelectedItems.Count = 0 Then
                    ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                    lstPercent.ListItem.Focus()
                    Return False
                End If
            End If
            If lstShopInfo.uichkNot.Checked = False Then
                If lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                    ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                    lstShopInfo.ListItem.Focus()
                    Return False
                End If
            End If
            ' Only emptiness is checked here. ShowResult later converts the text with CLng, so
            ' non-numeric text raises an exception there, and that exception reaches the button
            ' handler's message box.
            If chkMemberCode.Checked = True Then
                If txtMemberCode.Text.Trim.Length <= 0 Then
                    ShowValidationMessage(GetMessageString("gMsgCustomerCodeValidation"))
                    txtMemberCode.Focus()
                    Return False
                End If
            End If
            ' At least one of Active or Applied is required. If both are ticked, ShowResult adds
            ' no status condition at all.
            If chkStatus.Checked = True Then
                If chkApplied.Checked = False AndAlso chkActive.Checked = False Then
                    ShowValidationMessage(GetMessageString("gMsgStatusSelectionValidation"))
                    Return False
                End If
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

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function

    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters

    End Sub

    ''' <summary>
    ''' Loads the group, city and discount-percentage lists from their definition tables. Each query
    ''' returns the display text in column 0 and the ID in column 1. The value and display members
    ''' are set from those column names before binding, so SelectedIDs later yields the IDs that
    ''' ShowResult puts into its "in (...)" conditions.
    ''' </summary>
    Private Sub FillAllLists()
        Try

            Dim strqueryG As String = ""
            Dim strQueryC As String = ""
            Dim strQueryP As String = ""
            Dim dtG As DataTable = Nothing
            Dim dtC As DataTable = Nothing
            Dim dtP As DataTable = Nothing

            ' Groups are ordered by sort_order and then by name, so the list follows the
            ' configured order.
            strqueryG = "SELECT field_name, group_id " & _
                        " FROM tblDefmembershipgroups order by sort_order, field_name"
            Dim objDALGroup As New DALReports
            dtG = objDALGroup.GetDataTable(strqueryG)

            ' Column names are read from the returned table rather than hard-coded, so they match
            ' whatever names the query returns.
            lstGroups.ListItem.ValueMember = dtG.Columns(1).ColumnName.ToString
            lstGroups.ListItem.DisplayMember = dtG.Columns(0).ColumnName.ToString
            lstGroups.ListItem.DataSource = dtG


            strQueryC = "SELECT tblDefcities.field_name, tblDefcities.city_id" & _
                        " FROM tblDefcities ORDER BY tblDefcities.sort_order, tblDefcities.field_code"
            Dim objDALCity As New DALReports

            dtC = objDALCity.GetDataTable(strQueryC)

            lstCity.ListItem.ValueMember = dtC.Columns(1).ColumnName.ToString
            lstCity.ListItem.DisplayMember = dtC.Columns(0).ColumnName.ToString
            lstCity.ListItem.DataSource = dtC

            ' Discount percentages are shown as the list text, while member_type_id is the value
            ' that ShowResult filters on.
            strQueryP = "SELECT tblDefmembertypes.discount_percentage, tblDefmembertypes.member_type_id" & _
                        " FROM tblDefmembertypes ORDER BY discount_percentage"
            Dim objDALMemberTypes As New DALReports
            dtP = objDALMemberTypes.GetDataTable(strQueryP)

            lstPercent.ListItem.ValueMember = dtP.Columns(1).ColumnName.ToString
            lstPercent.ListItem.DisplayMember = dtP.Columns(0).ColumnName.ToString
            lstPercent.ListItem.DataSource = dtP

        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Runs the report in three stages. First it builds a member query from the active criteria. If
    ''' sales are requested, it builds a per-member sales aggregate and inner-joins the two on
    ''' member and shop. Finally it binds the result and applies column visibility. The progress bar
    ''' is ended on every exit path, including the error path, which then rethrows to the caller.
    ''' </summary>
    Private Sub ShowResult()
        ' The DoEvents calls scattered through this method let the progress bar and form repaint
        ' while the query is built and run on the UI thread.
        ShowProgressBar("", Me)
        Application.DoEvents()


        BlnSpreadSheet = False
        Try

            Dim dtRecord As New DataTable
            Dim dtRecordSale As New DataTable
            Dim DTRecordMember As New DataTable
            Dim intCount As Integer = 0
            Dim strWhere As String = ""
            Dim strSaleWhere As String = ""
            Dim strSaleException As String = ""
            Dim strSaleHaving As String = ""
            Dim strSaleAmount As String
            Dim strFinalSaleQuery As String = ""
            Dim strDateFormat As String

            strDateFormat = "yyyy-MM-dd"

            Application.DoEvents()
            ' Despite its name, this variable first holds the member SELECT list. member_id and
            ' shop_id are always selected because the sales join further down matches on them.
            strSaleWhere = "select member_id, tblMemberInfo.member_no, tblMemberInfo.member_name, tblMemberInfo.shop_id"
            intCount = intCount + 2
            ' Each active criterion appends its display column to the SELECT list and its
            ' condition to strWhere. The "If strWhere <> ''" lines add the joining "and" only
            ' after the first condition.
            If chkMember.Checked = True Then
                strSaleWhere &= ", start_date "
                If strWhere <> "" Then strWhere = strWhere & " and "
                ' The join-date range is inclusive at both ends and uses only the date parts of
                ' the two pickers.
                strWhere = strWhere & " tblMemberInfo.start_date>='" & Me.dtpMemberFromDate.Value.Date.ToString("dd/MMM/yyyy") & "' and " & _
                "tblMemberInfo.start_date<='" & dtpMemberToDate.Value.Date.ToString("dd/MMM/yyyy") & "' "
            End If

            Application.DoEvents()
            ' lstGroups.SelectedIDs is placed inside "in (...)". IsValidate has already made sure
            ' that at least one item is selected.
            If lstGroups.uichkNot.Checked = False Then
                strSaleWhere &= ", tblDefMembershipGroups.field_name AS [Group]"
                If strWhere <> "" Then strWhere = strWhere & " and"
                strWhere = strWhere & " tblDefMembershipGroups.group_id in (" & lstGroups.SelectedIDs & ")"
            End If

            Application.DoEvents()
            If lstPercent.uichkNot.Checked = False Then
                strSaleWhere &= ", tblDefMemberTypes.discount_percentage as [Discount_Percent]"
                If strWhere <> "" Then strWhere = strWhere & " and"
                strWhere = strWhere & " tblDefMemberTypes.member_type_id in (" & lstPercent.SelectedIDs & ")"
                intCount = intCount + 1
            End If
            ' The shop criterion only adds the shop name column here. Filtering by shop happens in
            ' the sales subquery, so with the sales option off, shop selection does not narrow the
            ' rows.
            If lstShopInfo.uichkNot.Checked = False Then
                strSaleWhere &= ", tblDefShops.shop_name  "
            End If

            Application.DoEvents()
            If lstCity.uichkNot.Checked = False Then
                strSaleWhere &= ", tblDefCities.field_name AS City, tblDefCityAreas.field_name AS Area"
                If strWhere <> "" Then strWhere = strWhere & " and"
                ' When areas are selected, both city and area must match. With no area selected,
                ' which is the state lstCity_SelectedIndexChaned leaves when no city is chosen,
                ' only the city condition applies.
                If lstArea.ListItem.SelectedItems.Count > 0 Then
                    strWhere = strWhere & " tblDefCities.city_id in (" & lstCity.SelectedIDs & ") and " & _
                    "tblDefCityAreas.City_Area_ID in (" & lstArea.SelectedIDs & ")"
                Else
                    strWhere = strWhere & " tblDefCities.city_id in (" & lstCity.SelectedIDs & ")"
                End If
            End If
            Application.DoEvents()
            If chkStatus.Checked = True Then
                strSaleWhere &= ",  tblMemberInfo.status"
                ' A condition is added only when exactly one of Active or Applied is ticked. When
                ' both are ticked, rows of every status are returned.
                If chkActive.Checked = True And chkApplied.Checked = False Then
                    If strWhere <> "" Then strWhere = strWhere & " and"
                    strWhere = strWhere & " tblmemberinfo.status='Active'"
                ElseIf chkActive.Checked = False And chkApplied.Checked = True Then
                    If strWhere <> "" Then strWhere = strWhere & " and"
                    strWhere = strWhere & " tblmemberinfo.status='Applied'"
                End If
                intCount = intCount + 1
            End If
            Application.DoEvents()
            If chkMemberCode.Checked = True Then
                If strWhere <> "" Then strWhere = strWhere & " and"
                ' The member number is compared as a number without quotes, after CLng converts
                ' the text.
                strWhere = strWhere & " tblmemberinfo.member_no =" & CLng(txtMemberCode.Text)
            End If
            Application.DoEvents()
            ' Groups, member types and shops are inner-joined, so members without a matching row
            ' there are excluded. Cities and areas are outer-joined, so a member with no city
            ' still appears with empty City and Area. The area join also requires the area to
            ' belong to the member's city.
            strQry = strSaleWhere & " FROM tblMemberInfo INNER JOIN tblDefMembershipGroups" & _
                        " ON tblMemberInfo.group_id = tblDefMembershipGroups.group_id INNER JOIN" & _
                        " tblDefMemberTypes ON tblMemberInfo.member_type_id = tblDefMemberTypes.member_type_id" & _
                        " INNER JOIN tblDefShops ON tblMemberInfo.shop_id = tblDefShops.shop_id LEFT OUTER" & _
                        " JOIN tblDefCities ON tblMemberInfo.city_ID = tblDefCities.city_id LEFT OUTER JOIN" & _
                        " tblDefCityAreas ON tblMemberInfo.City_Area_ID = tblDefCityAreas.City_Area_ID" & _
                        " AND tblDefCities.city_id = tblDefcityareas.city_id"
            ' The WHERE keyword is added only when at least one condition exists, so with no
            ' criteria the query returns every member the joins allow.
            If strWhere <> "" Then strWhere = " where " & strWhere
            strQry = strQry & strWhere
            Application.DoEvents()

            ' The sales part is a two-level aggregate. The inner query sums line items per sale
            ' member and member shop within the date range and shops. The outer query sums those
            ' rows again per MemberShopId and member_id, applies isnull to quantities and amounts,
            ' and carries the optional HAVING filter on net sales.
            If chkSaleDate.Checked = True Then
                ' The amount range is applied only when both bounds are non-zero and the lower
                ' bound does not exceed the upper. Val returns 0 for blank or non-numeric text, so
                ' a single bound on its own is ignored.
                If Val(txtSale1.Text) <> 0 And Val(txtSale2.Text) <> 0 Then
                    If Val(txtSale1.Text) <= Val(txtSale2.Text) Then
                        ' Net amount means sales plus returns, minus product, member and market
                        ' discounts, plus adjustments. Returns are added because they are summed
                        ' from negative quantities. Example: sales 1000, returns -100, discounts
                        ' 50, 20 and 10, adjustment 5 gives 1000 - 100 - 50 - 20 - 10 + 5 = 825,
                        ' which passes a 500 to 1000 range.
                        strSaleAmount = "(isnull(SUM(sales.salesamount),0))+isnull(SUM(sales.returnamount),0)-sum(sales.Discount)-sum(sales.Mem_Discount)-sum(sales.mark_discount)+sum(sales.adjustment_amount)"
                        strSaleHaving = " having " & _
                                                strSaleAmount & ">=" & _
                                                Val(txtSale1.Text) & " and " & _
                                                strSaleAmount & "<=" & _
                                                Val(txtSale2.Text)
                    End If
                End If
                ' If the From date is later than the To date, no date condition is built and sales
                ' from every date are aggregated.
                If Me.dtpSaleDateFrom.Value.Date <= Me.dtpSaleDateTo.Value.Date Then
                    If strSaleException <> "" Then strSaleException = strSaleException & " AND"
                    ' Style 120 renders the sale date as yyyy-MM-dd hh:mi:ss, and LEFT(..., 10)
                    ' keeps the date part. Because the picker values are formatted the same
                    ' fixed-width, year-first way, comparing the strings orders them like dates
                    ' and makes the range inclusive of whole days.
                    strSaleException = strSaleException & " (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) >='" & Format(Me.dtpSaleDateFrom.Value, strDateFormat.ToString) & "'"
                    strSaleException = strSaleException & " AND LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) <='" & Format(Me.dtpSaleDateTo.Value, strDateFormat) & "')"

                End If

                ' The WHERE keyword is added only when a date condition exists.
                If strSaleException <> "" Then strSaleException = " Where " & strSaleException
                Application.DoEvents()
                ' The outer SELECT re-aggregates the per-sale-member rows of the inner "sales"
                ' derived table and renames the columns the grid shows: TotalSalesQty,
                ' TotalSalesAmount, ReturnQty, ReturnAmount and the three discount totals.
                strSaleWhere = "SELECT Sales.memberShopID,sales.member_id, isnull(SUM(sales.salesqty),0) AS TotalSalesQty, isnull(SUM(sales.salesamount),0) AS TotalSalesAmount, isnull(SUM(sales.returnqty),0) AS ReturnQty, isnull(SUM(sales.returnamount),0) AS ReturnAmount, sum(sales.Discount) as discount, sum(sales.Mem_Discount) as memdiscount, sum(sales.mark_discount) as mark_discount, sum(sales.adjustment_amount) as adjDiscount From ("

                Application.DoEvents()
                strSaleWhere = strSaleWhere & " SELECT     tblSales.memberShopID,tblSales.member_id,"
                ' Lines with a positive quantity count as sales. For other lines the CASE yields
                ' NULL, which SUM skips, so a member with no sales gets NULL here and the outer
                ' isnull turns it into 0.
                strSaleWhere = strSaleWhere & "SUM(CASE WHEN isnull(tblsaleslineitems.qty, 0) > 0 THEN (isnull(tblsaleslineitems.qty, 0) ) END )AS SalesQty,"
                strSaleWhere = strSaleWhere & "    SUM(CASE WHEN isnull(tblsaleslineitems.qty, 0) > 0 THEN (isnull(tblsaleslineitems.qty, 0) * tblsaleslineitems.unit_price ) END ) AS SalesAmount,"

                Application.DoEvents()
                Application.DoEvents()
                ' Lines with a negative quantity count as returns, so ReturnQty and ReturnAmount
                ' come out negative or NULL.
                strSaleWhere = strSaleWhere & " SUM(CASE WHEN isnull(tblsaleslineitems.qty, 0) < 0 THEN (isnull(tblsaleslineitems.qty, 0) ) END )AS ReturnQty,"
                strSaleWhere = strSaleWhere & "     SUM(CASE WHEN isnull(tblsaleslineitems.qty, 0) < 0 THEN (isnull(tblsaleslineitems.qty, 0) * tblsaleslineitems.unit_price ) END ) AS ReturnAmount,"
                ' Product and member discounts are stored per unit and multiplied by quantity.
                ' Market and adjustment discounts are summed as stored.
                strSaleWhere = strSaleWhere & "     SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) AS discount,"
                strSaleWhere = strSaleWhere & "     SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)) AS Mem_Discount,"
                strSaleWhere = strSaleWhere & "     SUM(tblSalesLineItems.product_adj_Discount) AS adjustment_amount, SUM(tblSalesLineItems.product_mkt_Discount) AS mark_discount"
                strSaleWhere = strSaleWhere & " FROM         tblSalesLineItems INNER JOIN"
                strSaleWhere = strSaleWhere & "     tblSales ON tblSalesLineItems.sale_id = tblSales.sale_id AND tblSalesLineItems.shop_id = tblSales.shop_id INNER JOIN"

                strSaleWhere = strSaleWhere & "     tblDefShops ON tblSales.shop_id = tblDefShops.shop_id"

                ' Shop IDs are added when any shop is selected, and a member-number condition is
                ' added only when that check box is ticked and the text box has text. Val is used
                ' here, while the member query uses CLng. The inner query is then grouped by
                ' member shop and member and named "sales".
                strSaleWhere = strSaleWhere & strSaleException & IIf(lstShopInfo.SelectedIDs = "", "", " AND " & "(tblDefShops.shop_id IN (" & lstShopInfo.SelectedIDs & "))") & IIf(txtMemberCode.Text.Length <= 0 Or chkMemberCode.Checked = False, "", " AND (tblSales.member_no = " & Val(Me.txtMemberCode.Text) & ")") & "  Group by tblSales.memberShopID,tblSales.member_id ) sales"

                ' The outer grouping uses the same keys as the inner one and yields one row per
                ' member and member shop.
                strSaleWhere = strSaleWhere & " group by sales.MemberShopId, sales.member_id"
                strSaleWhere = strSaleWhere & strSaleHaving

            End If

            If chkSaleDate.Checked = True Then
                ' The comma join with the WHERE clause works as an inner join. Only members who
                ' have sales rows matching the shop, date and amount filters are returned, matched
                ' on both member_id and shop_id.
                strFinalSaleQuery = "select * from ( " & strQry & " ) CustomerInfo, ( " & strSaleWhere & " ) Sales where Customerinfo.member_id= Sales.member_id  AND CustomerInfo.shop_id = Sales.memberShopID "
            Else
                ' Without the sales option, the member query is used as it is, and members are
                ' listed whether or not they have sales.
                strFinalSaleQuery = strQry
            End If

            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()

            Dim ObjDal As New DALReports
            ' The whole report comes back in a single DataTable from one query.
            dtRecord = ObjDal.GetDataTable(strFinalSaleQuery)

            ' The grid is unbound before the new table is attached, so it lets go of the previous
            ' result first.
            grdAllRecords.DataSource = Nothing
            Application.DoEvents()
            Application.DoEvents()


            grdAllRecords.DataSource = dtRecord
            ' When rows come back, the form switches to the result tab and then applies column
            ' visibility to the freshly bound columns. An empty result shows a message and stays
            ' on the criteria tab.
            If grdAllRecords.RecordCount > 0 Then
                Me.TabCategoryWiseSalesReport.SelectTab(TabPgResult)
                Me.Cursor = Cursors.Default
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                ApplyGridSettings()
                EndProgressBar(Me)

            Else

                EndProgressBar(Me)
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Me.Cursor = Cursors.Default

            End If

        Catch ex As Exception
            ' On failure the progress bar and cursor are restored before the exception is passed
            ' up, where btnGenerateReport_Click shows its message.
            EndProgressBar(Me)
            Me.Cursor = Cursors.Default
            Throw ex
        End Try
    End Sub

#Region "Form Events"
    ''' <summary>
    ''' The order of steps matters here. The list flags are set and the check-box handlers are
    ''' called so the group boxes match their boxes. The lists are filled, and the shop list is
    ''' configured. The template control is wired to this form. mobjControlList is loaded before
    ''' ApplySecurity, which runs last.
    ''' </summary>
    Private Sub frmSalePersonWiseSalesReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' All list criteria start as active, meaning their uichkNot box is unchecked, before
            ' the discount-percentage list is switched off further down.
            lstGroups.uichkNot.Checked = False
            lstCity.uichkNot.Checked = False
            lstArea.uichkNot.Checked = False

            lstShopInfo.uichkNot.Checked = False

            lstPercent.uichkNot.Checked = False
            mobjControlList = GetFormSecurityControls(Me.Name)

            ' The handlers are called directly with Nothing as the event args, which enables or
            ' disables each group box to match its check box. The CheckedChanged event does not
            ' fire at startup unless the value changes.
            chkMember_CheckedChanged(Me, Nothing)

            chkMemberCode_CheckedChanged(Me, Nothing)
            chkSaleDate_CheckedChanged(Me, Nothing)
            chkStatus_CheckedChanged(Me, Nothing)

            ' Discount percentage starts excluded, so by default neither IsValidate nor ShowResult
            ' applies it.
            lstPercent.uichkNot.Checked = True
            FillAllLists()

            ' ConfigureControl runs both before and after the help-form and button properties are
            ' set, so the control is set up again with those settings in place.
            lstShopInfo.ConfigureControl()
            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.ShowResetAllButton = True
            lstShopInfo.ConfigureControl()

            ' The template control gets the form, the shop list and the member date pickers. Its
            ' SelectIndexChange event comes back to UiCtrlReportTemplate1_SelectIndexChange below.
            UiCtrlReportTemplate1.Form = Me
            UiCtrlReportTemplate1.ShopList = lstShopInfo
            UiCtrlReportTemplate1.StartDateTimePicker = Me.dtpMemberFromDate
            UiCtrlReportTemplate1.EndDateTimePicker = Me.dtpMemberToDate
            UiCtrlReportTemplate1.ConfigureControl()

            SetConfigurationBaseSetting()



            GetAllRecords()

            ' ApplySecurity ignores the mode it is given and puts the form into its read-only
            ' report state.
            ApplySecurity(Utility.Utility.EnumDataMode.AddNew)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs each time the form becomes active and calls SetShopComboOnMDI with False.
    ''' </summary>
    Private Sub frmSalePersonWiseSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all six toolbar buttons and picks the action by comparing the sender's
    ''' Name. Cancel does nothing, and Exit closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click, btnSave.Click, btnNew.Click, btnDelete.Click, btnExit.Click, btnCancel.Click
        Try
            Dim btnTemp As Button
            btnTemp = CType(sender, Button)

            If btnTemp.Name = btnNew.Name Then
                ReSetControls()

            ElseIf btnTemp.Name = btnSave.Name Then
                Save()
            ElseIf btnTemp.Name = btnUpdate.Name Then
                Update()
            ElseIf btnTemp.Name = btnDelete.Name Then
                Delete()
            ElseIf btnTemp.Name = btnCancel.Name Then
            ElseIf btnTemp.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
        End Try
    End Sub


    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLast.Click, btnPrevious.Click, btnNext.Click, btnFirst.Click
    End Sub

    ''' <summary>
    ''' Ctrl+X closes the form, but only while the Exit button is enabled.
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

    Private Sub frmSalePersonWiseSalesReport_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub
#End Region

#Region "Control Events"

    ''' <summary>
    ''' The report runs only when validation passes. Any exception from ShowResult ends up in the
    ''' message box here.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            If IsValidate(Utility.Utility.EnumDataMode.DropDown) Then
                ShowResult()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnRptPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As Zenbevel.IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        Try
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Refills the area list with the areas of every selected city. When the selection becomes
    ''' empty the area list is unbound, so ShowResult then filters on city alone.
    ''' </summary>
    Private Sub lstCity_SelectedIndexChaned(ByVal sender As Object, ByVal e As Zenbevel.IndexEventArgs) Handles lstCity.SelectedIndexChaned
        Try
            Dim objlistcontrol As uiListControl
            objlistcontrol = CType(sender, uiListControl)

            Select Case objlistcontrol.Name
                Case Me.lstCity.Name
                    If objlistcontrol.ListItem.SelectedItems.Count > 0 Then
                        Dim strqueryArea As String = ""
                        Dim dtArea As DataTable = Nothing

                        ' Areas are filtered with the same SelectedIDs string the report uses, so
                        ' the area choices always belong to the selected cities.
                        strqueryArea = "SELECT tblDefCityAreas.field_name, tblDefCityAreas.City_Area_ID " & _
                                       " FROM tblDefCityAreas INNER JOIN tblDefCities ON" & _
                                       " tblDefCityAreas.City_ID = tblDefCities.city_id" & _
                                       " Where (tblDefCityAreas.City_ID in (" & lstCity.SelectedIDs & "))"

                        Dim objDALArea As New DALReports
                        dtArea = objDALArea.GetDataTable(strqueryArea)

                        ' Unbinding before the display and value members are changed means the new
                        ' area table is attached only after its columns are named.
                        lstArea.ListItem.DataSource = Nothing
                        lstArea.ListItem.ValueMember = dtArea.Columns(1).ColumnName.ToString
                        lstArea.ListItem.DisplayMember = dtArea.Columns(0).ColumnName.ToString
                        lstArea.ListItem.DataSource = dtArea
                    Else
                        lstArea.ListItem.DataSource = Nothing
                    End If
            End Select
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub lstLineItems_SelectedIndexChaned(ByVal sender As Object, ByVal e As Zenbevel.IndexEventArgs) Handles lstGroups.SelectedIndexChaned
    End Sub

    ''' <summary>
    ''' While BlnSpreadSheet is True, the grid columns from index 4 onward are shown when the last
    ''' three characters of their caption equal the radio button's text. The text "All" shows every
    ''' one of them. Example: with text "Qty", a caption ending in "Qty" is shown and other captions
    ''' are hidden. Captions shorter than three characters make Substring throw.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tempString As String = CType(sender, RadioButton).Text
        If Not BlnSpreadSheet = True Then
            Exit Sub
        Else

            For cnt As Integer = 4 To grdAllRecords.RootTable.Columns.Count - 1

                If grdAllRecords.RootTable.Columns(cnt).Caption.Substring(grdAllRecords.RootTable.Columns(cnt).Caption.Length - 3) = tempString Or tempString = "All" Then
                    grdAllRecords.RootTable.Columns(cnt).Visible = True
                Else
                    grdAllRecords.RootTable.Columns(cnt).Visible = False
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Enables the join-date pickers only while the join-date criterion is ticked.
    ''' </summary>
    Private Sub chkMember_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMember.CheckedChanged
        Me.grpMember.Enabled = chkMember.Checked
    End Sub

    Private Sub chkSaleDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSaleDate.CheckedChanged
        Me.grpSales.Enabled = chkSaleDate.Checked
    End Sub
    ''' <summary>
    ''' Unticking the status criterion also clears Active and Applied, so a later tick starts with
    ''' neither box checked. IsValidate then requires the user to choose at least one.
    ''' </summary>
    Private Sub chkStatus_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStatus.CheckedChanged
        Me.grpStatus.Enabled = chkStatus.Checked
        If Not chkStatus.Checked Then
            chkActive.Checked = False
            chkApplied.Checked = False
        End If
    End Sub
    Private Sub chkMemberCode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMemberCode.CheckedChanged
        Me.grpMemberCode.Enabled = chkMemberCode.Checked
    End Sub


#End Region

#End Region

    ''' <summary>
    ''' Template index 0 resets every criterion to its default. Any other index restores the saved
    ''' criteria from tbl. Setting the check boxes fires their CheckedChanged handlers, which enable
    ''' or disable the matching group boxes.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If Me.UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                chkMember.Checked = False
                ' Default date ranges run from one year before the server's current date and time
                ' up to that moment, for both the join-date and sale-date pickers.
                Me.dtpMemberFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.AddYears(-1)
                Me.dtpMemberToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime
                chkSaleDate.Checked = False
                Me.dtpSaleDateFrom.Value = DAL.CBOCollectionDAL.GetServerDateTime.AddYears(-1)
                Me.dtpSaleDateTo.Value = DAL.CBOCollectionDAL.GetServerDateTime
                Me.txtSale1.Text = String.Empty
                Me.txtSale2.Text = String.Empty
                chkStatus.Checked = False
                chkActive.Checked = False
                chkApplied.Checked = False
                chkMemberCode.Checked = False
                txtMemberCode.Text = String.Empty
                Me.lstPercent.DeSelect()
                Me.lstGroups.DeSelect()
                Me.lstCity.DeSelect()
                ' The shop list is reset by selecting its first item.
                Me.lstShopInfo.ListItem.SelectedIndex = 0
            Else
                ' Each value is looked up with Rows.Find using the control's name, so tbl needs a
                ' primary key on that name column. A name with no row makes Find return Nothing
                ' and indexing it throws, and the catch below then shows the error. Values are
                ' converted implicitly to Boolean, Date or String.
                chkMember.Checked = tbl.Rows.Find(chkMember.Name)("Key_Values")
                chkSaleDate.Checked = tbl.Rows.Find(chkSaleDate.Name)("Key_Values")
                Me.dtpSaleDateFrom.Value = tbl.Rows.Find(dtpSaleDateFrom.Name)("Key_Values")
                Me.dtpSaleDateTo.Value = tbl.Rows.Find(dtpSaleDateTo.Name)("Key_Values")
                Me.txtSale1.Text = tbl.Rows.Find(txtSale1.Name)("Key_Values")
                Me.txtSale2.Text = tbl.Rows.Find(txtSale2.Name)("Key_Values")
                chkStatus.Checked = tbl.Rows.Find(chkStatus.Name)("Key_Values")
                chkActive.Checked = tbl.Rows.Find(chkActive.Name)("Key_Values")
                chkApplied.Checked = tbl.Rows.Find(chkApplied.Name)("Key_Values")
                chkMemberCode.Checked = tbl.Rows.Find(chkMemberCode.Name)("Key_Values")
                txtMemberCode.Text = tbl.Rows.Find(txtMemberCode.Name)("Key_Values")
                ' Saved list selections are stored as ID strings and applied through
                ' SelectItemsByIDs. Areas are restored after cities, so the city selection is in
                ' place before the area IDs are applied.
                Me.lstPercent.SelectItemsByIDs(tbl.Rows.Find(lstPercent.Name)("Key_Values"))
                Me.lstGroups.SelectItemsByIDs(tbl.Rows.Find(lstGroups.Name)("Key_Values"))
                Me.lstCity.SelectItemsByIDs(tbl.Rows.Find(lstCity.Name)("Key_Values"))
                Me.lstArea.SelectItemsByIDs(tbl.Rows.Find(lstArea.Name)("Key_Values"))
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
