Imports DAL
Imports System.Text
Imports Utility.Utility
''' <summary>
''' Report form that builds a sales-by-sales-person query from the filter controls, runs it through
''' ShopSalesReportDAL, binds the result to grdAllRecords and works out net sales for each row as
''' the grid loads it. The form never edits data, so most IGeneral members are empty or only toggle
''' buttons. The working path is the Load handler, then btnGenerateReport_Click calling ShowResult,
''' then grdAllRecords_LoadingRow for each row.
''' </summary>
Public Class rptSalePersonWiseSaleReport
    Implements IGeneral

    ''' <summary>
    ''' Names of the controls this form's security entry allows. The Load handler fills it before
    ''' ApplySecurity reads it. When btnExport or btnPrint is absent, the NameValueCollection
    ''' returns Nothing and that grid-bar button is disabled.
    ''' </summary>
    Dim mobjControlList As Specialized.NameValueCollection
    Dim strQry As String = String.Empty
    ''' <summary>
    ''' Each ordinal indexes grdAllRecords.RootTable.Columns directly, so member order must match
    ''' the grid's column order. The first fourteen members follow the detail query's select list in
    ''' order. NetSales has no query column; grdAllRecords_LoadingRow fills its text.
    ''' </summary>
    Private Enum EnumGridDetail
        Shop
        SalesPerson
        SaleDate
        Invoice
        ProductCode
        ProductName
        Size
        Colour
        Quantity
        Sales
        Discount
        CustDiscount
        MktDiscount
        AdjDiscount
        NetSales
    End Enum
#Region "Functions"

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    ''' <summary>
    ''' Validates the filters, then picks the detail or summary SELECT and appends the WHERE
    ''' filters, the date range and GROUP BY/ORDER BY. It then runs the query and binds the table.
    ''' Column visibility and Bound flags are set before binding, so the grid maps only the fields
    ''' the chosen query returns. Exceptions reset the cursor and progress bar and then propagate to
    ''' btnGenerateReport_Click, which shows the message.
    ''' </summary>
    Private Sub ShowResult()
        Dim sb As New Text.StringBuilder
        Try
            ' When validation fails, IsValidate has already shown a message and focused the
            ' control at fault, so nothing else on the form changes.
            If IsValidate() = False Then Exit Sub

            Cursor = Cursors.WaitCursor
            ShowProgressBar("", Me)

            ' The DoEvents calls here and below let the form repaint the wait cursor and progress
            ' bar while the query is built and run on the UI thread.
            Application.DoEvents()
            Application.DoEvents()

            ' Detail mode returns one row per sales line item, so the product, size, colour, date
            ' and invoice columns are shown and bound.
            If optDetailReport.Checked = True Then
                grdAllRecords.RootTable.Columns(EnumGridDetail.ProductCode).Visible = True
                grdAllRecords.RootTable.Columns(EnumGridDetail.ProductCode).Bound = True
                grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = True
                grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Bound = True
                grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = True
                grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Bound = True


                grdAllRecords.RootTable.Columns(EnumGridDetail.ProductCode).Visible = True
                grdAllRecords.RootTable.Columns(EnumGridDetail.ProductCode).Bound = True
                grdAllRecords.RootTable.Columns(EnumGridDetail.ProductName).Visible = True
                grdAllRecords.RootTable.Columns(EnumGridDetail.ProductName).Bound = True
                grdAllRecords.RootTable.Columns(EnumGridDetail.SaleDate).Visible = True
                grdAllRecords.RootTable.Columns(EnumGridDetail.SaleDate).Bound = True
                grdAllRecords.RootTable.Columns(EnumGridDetail.Invoice).Visible = True
                grdAllRecords.RootTable.Columns(EnumGridDetail.Invoice).Bound = True

                Application.DoEvents()
                ' The product detail checkbox applies only to detail rows. It is ticked and
                ' enabled here and forced off in summary mode.
                chkProductDetail.Checked = True
                chkProductDetail.Enabled = True
                Application.DoEvents()
                ' When product_code_only is TRUE in any letter case, Product Code is the bare
                ' product number. Otherwise it joins number, size code and colour code with
                ' hyphens; for example, product P1 in size M and colour RD gives "P1-M-RD".
                If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
                    sb.AppendLine("select tblDefShops.shop_name as Shop,  tblDefShopEmployees.field_name AS [Sales Person] , tblsales.sale_date as Date,tblsales.sale_id as Invoice, tblDefProducts.Product_number AS [Product Code],")
                Else
                    sb.AppendLine("select tblDefShops.shop_name as Shop, tblDefShopEmployees.field_name AS [Sales Person] ,tblsales.sale_date as Date ,tblsales.sale_id as Invoice, tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code], ")

                End If

                Application.DoEvents()
                sb.AppendLine("tbldefproducts.item_name as [Product Name], tbldefsizes.field_name as Size, tbldefcombinitions.field_name as Colour,")

                ' Sales is unit_price times qty, and the product and member discounts are also
                ' multiplied by qty. Market and adjustment discounts are taken as stored, without
                ' that multiplication. Example: qty 3 at 100 with a product discount of 5 gives
                ' Sales 300 and Discount 15.
                sb.AppendLine(" isnull(tblsaleslineitems.qty,0) as Quantity, isnull((tblsaleslineitems.unit_price*tblsaleslineitems.qty),0) as Sales, ")
                sb.AppendLine(" isnull(tblsaleslineitems.product_discount_amount,0)* isnull(tblsaleslineitems.qty,0) as Discount, ")
                sb.AppendLine(" isnull(tblsaleslineitems.mem_discount_amount,0)* isnull(tblsaleslineitems.qty,0) as [Member Discount], isnull(tblSalesLineItems.product_mkt_Discount,0) as [Mkt Discount], isnull(tblSalesLineItems.product_adj_Discount,0) as [Adj Discount]")
                Application.DoEvents()
                sb.AppendLine("From tblsales")
                sb.AppendLine("INNER JOIN tblsaleslineitems ON ")
                sb.AppendLine("tblsales.sale_id = tblsaleslineitems.sale_id")
                sb.AppendLine("INNER JOIN tblDefShops ON")
                sb.AppendLine("tbldefshops.shop_id = tblsales.shop_id")
                ' A line item joins only when its own shop matches the sale header's shop as well
                ' as the shop row.
                sb.AppendLine("and tbldefshops.shop_id = tblsaleslineitems.shop_id")
                sb.AppendLine("INNER JOIN tblproductitem on")
                Application.DoEvents()
                sb.AppendLine("tblproductitem.product_item_id = tblsaleslineitems.product_item_id")
                sb.AppendLine("INNER JOIN tbldefsizes ON")
                sb.AppendLine("tbldefsizes.size_id = tblproductitem.size_id")
                sb.AppendLine("INNER JOIN tbldefproducts on")
                sb.AppendLine("tblDefProducts.Product_ID = tblproductitem.Product_ID")
                sb.AppendLine("INNER JOIN tbldefCombinitions ON")
                sb.AppendLine("tbldefcombinitions.combinition_ID = tblproductitem.combinition_ID")
                sb.AppendLine("INNER JOIN tbldeflineitems on")
                sb.AppendLine("tbldeflineitems.line_item_id = tblDefProducts.line_item_id INNER JOIN      tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id")
                ' The employee table is left-joined, so a sale whose employee_id has no matching
                ' row for that shop still appears, with a null Sales Person. Every other join is
                ' inner, including the rule that the size's line item must equal the product's
                ' line item. A line item that is missing any of those rows drops out.
                sb.AppendLine("and tbldeflineitems.line_item_id = tbldefsizes.line_item_id LEFT OUTER JOIN      tblDefShopEmployees ON tblSales.shop_id = tblDefShopEmployees.shop_id AND tblSales.employee_id = tblDefShopEmployees.shop_employee_id")
            ElseIf optSummaryReport.Checked = True Then

                ' Summary mode returns one row per shop and sales person. Every per-line column is
                ' hidden and unbound, and the product detail checkbox is cleared and disabled.
                Application.DoEvents()
                chkProductDetail.Checked = False
                chkProductDetail.Enabled = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.ProductName).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.ProductName).Bound = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.ProductCode).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.ProductCode).Bound = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.SaleDate).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.SaleDate).Bound = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.Invoice).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.Invoice).Bound = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Bound = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Bound = False

                sb.AppendLine("select tblDefShops.shop_name as Shop,  tblDefShopEmployees.field_name AS [Sales Person] ,")
                Application.DoEvents()
                ' Uses the same amount formulas as the detail query, but summed; the outer isnull
                ' turns a null SUM into 0.
                sb.AppendLine(" sum(isnull(tblsaleslineitems.qty,0)) as Quantity, sum(isnull((tblsaleslineitems.unit_price*tblsaleslineitems.qty),0)) as Sales, ")
                sb.AppendLine(" isnull(SUM(isnull(tblsaleslineitems.product_discount_amount,0)* isnull(tblsaleslineitems.qty,0)),0) as Discount,  ")
                sb.AppendLine(" isnull(sum(isnull(tblsaleslineitems.mem_discount_amount,0)* isnull(tblsaleslineitems.qty,0)),0) as [Member Discount],")
                sb.AppendLine(" isnull(sum(isnull(tblSalesLineItems.product_mkt_Discount,0)),0) as [Mkt Discount], ")
                sb.AppendLine(" isnull(sum(isnull(tblSalesLineItems.product_adj_Discount,0)),0) as [Adj Discount] ")
                Application.DoEvents()
                sb.AppendLine("From tblsales")
                sb.AppendLine("INNER JOIN tblsaleslineitems ON ")
                sb.AppendLine("tblsales.sale_id = tblsaleslineitems.sale_id")
                sb.AppendLine("INNER JOIN tblDefShops ON")
                sb.AppendLine("tbldefshops.shop_id = tblsales.shop_id")
                Application.DoEvents()
                sb.AppendLine("and tbldefshops.shop_id = tblsaleslineitems.shop_id")
                sb.AppendLine("INNER JOIN tblproductitem on")
                sb.AppendLine("tblproductitem.product_item_id = tblsaleslineitems.product_item_id")
                sb.AppendLine("INNER JOIN tbldefsizes ON")
                sb.AppendLine("tbldefsizes.size_id = tblproductitem.size_id")
                sb.AppendLine("INNER JOIN tbldefproducts on")
                Application.DoEvents()
                sb.AppendLine("tblDefProducts.Product_ID = tblproductitem.Product_ID")
                sb.AppendLine("INNER JOIN tbldefcombinitions ON")
                sb.AppendLine("tbldefcombinitions.combinition_ID = tblproductitem.combinition_ID")
                sb.AppendLine("INNER JOIN tbldeflineitems on")
                sb.AppendLine("tbldeflineitems.line_item_id = tblDefProducts.line_item_id INNER JOIN      tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id")
                sb.AppendLine("and tbldeflineitems.line_item_id = tbldefsizes.line_item_id LEFT OUTER JOIN    tblDefShopEmployees ON tblSales.shop_id = tblDefShopEmployees.shop_id AND tblSales.employee_id = tblDefShopEmployees.shop_employee_id")


            End If
            ' "1=1" lets every later filter start with AND, whether or not the optional filters
            ' before it were added.
            sb.AppendLine(" Where 1=1 ")


            ' SelectedIDs is a comma-separated ID list placed inside IN (...). An empty string
            ' adds no shop filter.
            If lstShopInfo.SelectedIDs <> String.Empty Then
                sb.AppendLine(" AND tblsales.shop_id IN(" & lstShopInfo.SelectedIDs & ")")
            End If
            ' Keeps only price rows with no end date, so each product item joins to its open price
            ' row.
            sb.AppendLine(" AND tblDefProductPrice.End_date Is Null")
            If lstSalePersonInfo.SelectedIDs <> String.Empty Then
                sb.AppendLine(" AND tblsales.employee_id IN ( " & lstSalePersonInfo.SelectedIDs & " )")
            End If
            ' Sales keeps quantities of zero or more and Return keeps negative quantities. When
            ' neither option is checked, both are included.
            If optSales.Checked = True Then
                sb.AppendLine(" AND tblsaleslineitems.qty >= 0")
            ElseIf optReturn.Checked = True Then
                sb.AppendLine(" AND tblsaleslineitems.qty < 0")
            End If
            ' WhereString is appended after AND as it stands, so the product selection control
            ' must supply a complete predicate.
            sb.AppendLine(" AND " & ctrlProductSelection.WhereString)
            Application.DoEvents()
            ' The customer filter applies only when a customer code is typed; the ID comes from
            ' the control's CustomerID.
            If txtCustomerCode.txtCustomerCode.Text <> String.Empty Then
                If sb.Length = 0 Then
                    sb.AppendLine("tblsales.member_ID =" & txtCustomerCode.CustomerID & "")
                Else
                    sb.AppendLine(" And tblsales.member_ID =" & txtCustomerCode.CustomerID & "")
                End If
            End If

            Application.DoEvents()

            If sb.Length = 0 Then
                If optSummaryReport.Checked = True Then
                    sb.AppendLine("group by tblDefShops.shop_name, tblDefShopEmployees.field_name")
                    sb.AppendLine(" Order by tbldefshops.shop_name,tblDefShopEmployees.field_name ")
                Else
                    sb.AppendLine(" Order by tbldefshops.shop_name,tblDefShopEmployees.field_name ,tblsales.sale_id,LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10)")
                End If
            Else
                ' Style 120 renders the sale date as yyyy-mm-dd hh:mi:ss, and LEFT(...,10) keeps
                ' the date part. Comparing it as a string with the pickers' yyyy-MM-dd text orders
                ' the same way as the dates. Both ends are inclusive, and the time of day is
                ' ignored.
                sb.AppendLine(" And  LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10)" & " <= '" & dtpToDate.Value.Date.ToString("yyyy-MM-dd") & "' And Left(CONVERT(VarChar, tblSales.Sale_date, 120), 10)" & " >= '" & dtpFromDate.Value.Date.ToString("yyyy-MM-dd") & "'")

                If optSummaryReport.Checked = True Then
                    ' Summary rows group by shop name and employee name, the only columns in that
                    ' select list that are not aggregated.
                    sb.AppendLine("group by tblDefShops.shop_name, tblDefShopEmployees.field_name")
                    sb.AppendLine(" Order by tbldefshops.shop_name,tblDefShopEmployees.field_name ")
                Else
                    ' Detail rows sort by shop, then sales person, then invoice number.
                    sb.AppendLine(" Order by tbldefshops.shop_name,tblDefShopEmployees.field_name ,tblsales.sale_id,LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10)")
                End If

            End If
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            ' GetRecords runs the finished SQL text and returns the result table.
            Dim objDt As DataTable = New ShopSalesReportDAL().GetRecords(sb.ToString)
            ' DataSource is cleared first, so the grid drops the previous result before the new
            ' table is bound.
            grdAllRecords.DataSource = Nothing
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            grdAllRecords.DataSource = objDt
            If objDt IsNot Nothing Then
                ' With no rows, the user gets the no-records message and stays on the filter tab.
                ' Otherwise the result tab is selected.
                If objDt.Rows.Count > 0 Then
                    TabCategoryWiseSalesReport.SelectTab(TabPgResult)
                    Cursor = Cursors.Default
                    Application.DoEvents()
                    ' ApplyGridSettings hides the product and discount columns, so the checkbox
                    ' handler calls below must come after it to restore each column to its
                    ' checkbox's state. Passing Nothing for e works because the handler reads only
                    ' the sender.
                    ApplyGridSettings()
                    Application.DoEvents()
                    Application.DoEvents()
                    Application.DoEvents()
                    chkProductDetail_CheckedChanged(chkDiscount, Nothing)
                    chkProductDetail_CheckedChanged(chkAdjDiscount, Nothing)
                    chkProductDetail_CheckedChanged(chkMktDiscount, Nothing)
                    chkProductDetail_CheckedChanged(chkCustomerDiscount, Nothing)
                    chkProductDetail_CheckedChanged(chkProductDetail, Nothing)
                    ' The grid title shows both picker dates in dd/MMM/yyyy form.
                    UiCtrlGridBar1.txtGridTitle.Text = String.Format("Sales Person Performace Report Dated ( {0} To {1} )", dtpFromDate.Value.ToString("dd/MMM/yyyy"), dtpToDate.Value.ToString("dd/MMM/yyyy"))
                    EndProgressBar(Me)
                Else
                    EndProgressBar(Me)
                    ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    Cursor = Cursors.Default
                End If
            End If
        Catch ex As Exception
            ' Cleanup runs before the rethrow, so a failed query does not leave the wait cursor
            ' and progress bar on screen.
            EndProgressBar(Me)
            Cursor = Cursors.Default
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Only the shop list is configured here. The sales person list is filled when shops are
    ''' selected, in lstShopInfo_SelectedIndexChaned.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try

            lstShopInfo.ConfigureControl()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
    End Sub

    ''' <summary>
    ''' Applies the stored captions for this form's grid and hides the optional columns so the
    ''' checkboxes can reveal them. It also sets Sum on Quantity, Sales and NetSales for the total
    ''' and group footer rows. Errors here are shown rather than rethrown, so a failure here does
    ''' not abort ShowResult.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")
            grdAllRecords.RootTable.Columns(EnumGridDetail.ProductName).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridDetail.CustDiscount).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridDetail.MktDiscount).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridDetail.Discount).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridDetail.AdjDiscount).Visible = False

            grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.NetSales).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            ' The product detail default comes from the Product_Detail configuration value.
            chkProductDetail.Checked = GetSystemConfigurationValue("Product_Detail")
            ' When the decrypted Version value equals "1", the shop filter box is hidden. In both
            ' branches the first shop entry is selected, so IsValidate still finds a shop selected
            ' even when the box is hidden.
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = "1" Then
                grpShopInfo.Visible = False
                lstShopInfo.ListItem.SelectedIndex = 0
            Else
                grpShopInfo.Visible = True
                lstShopInfo.ListItem.SelectedIndex = 0
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' AddNew and None disable all four navigation buttons and Update enables them; any other mode
    ''' leaves them unchanged.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.AddNew Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.Update Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = EnumDataMode.None Then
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
    End Sub

    ''' <summary>
    ''' Every data-entry button is disabled and navigation is turned off whatever Mode is passed,
    ''' while the grid stays usable. Export and print are disabled only when the security list lacks
    ''' them; otherwise their state is left alone.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False

            SetNavigationButtons(EnumDataMode.None)
            grdAllRecords.Enabled = True
            If mobjControlList.Item("btnExport") Is Nothing Then
                Me.UiCtrlGridBar1.btnExport.Enabled = False
            End If

            If mobjControlList.Item("btnPrint") Is Nothing Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure: product line items, then shops, then
    ''' sales persons, then the date range. A failure shows a message, focuses the control and
    ''' returns False. Mode and Condition are not read.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                ctrlProductSelection.lstLineItems.ListItem.Focus()
                Return False
            End If
            If lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstShopInfo.ListItem.Focus()
                Return False
            End If

            If lstSalePersonInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstSalePersonInfo.ListItem.Focus()
                Return False
            End If

            ' The From date, with its time dropped, may equal the To date; only a later From date
            ' fails.
            If dtpFromDate.Value.Date > dtpToDate.Value Then
                ShowErrorMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFromDate.Focus()
                Return False
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
    End Sub

    ''' <summary>
    ''' Save, Update and Delete have no body, so each returns False, the Boolean default.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function

#End Region

#Region "Events"

    ''' <summary>
    ''' Order matters here. The security list must load before ApplySecurity reads it. FillCombos
    ''' must fill the shop list before SetConfigurationBaseSetting selects its first entry.
    ''' </summary>
    Private Sub frmSalePersonWiseSalesReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)
            ctrlProductSelection.ConfigureControl()

            FillCombos()

            ' The default range runs from 365 days before the server's current date up to the
            ' server's current date, so it does not depend on the client clock.
            dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime().AddDays(-365)
            dtpToDate.Value = CBOCollectionDAL.GetServerDateTime().Date
            SetConfigurationBaseSetting()

            ApplySecurity(EnumDataMode.None)
            UiCtrlReportTemplate1.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmSalePersonWiseSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every data-entry button closes the form, and ApplySecurity keeps all of them except Exit
    ''' disabled.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnCancel.Click, btnDelete.Click, btnUpdate.Click, btnSave.Click, btnNew.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The navigation buttons have no action, and SetNavigationButtons keeps them disabled on this
    ''' form.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click, btnFirst.Click, btnNext.Click, btnLast.Click

    End Sub

    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Try
            ' Ctrl+X closes the form, but only while the Exit button is enabled.
            If e.Control And e.KeyCode = Keys.X Then
                If (Me.btnExit.Enabled = True) Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub frmSalePersonWiseSalesReport_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize

    End Sub

    ''' <summary>
    ''' Handles the Click event of the btnGenerateReport control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Refills the sales person list whenever the shop selection changes. A change in the sales
    ''' person list itself also reaches the Select but matches no case.
    ''' </summary>
    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned, lstSalePersonInfo.SelectedIndexChaned
        Try
            Dim objTmp As uiListControl
            objTmp = CType(sender, uiListControl)
            Select Case objTmp.Name
                Case lstShopInfo.Name
                    ' With no shop selected, the sales person list is emptied, which then fails
                    ' IsValidate.
                    If e.IDs = String.Empty Then
                        lstSalePersonInfo.ListItem.DataSource = Nothing
                        Exit Sub
                    End If
                    ' The filter runs against a copy of the cached employee table. It keeps
                    ' current sales persons of the selected shops: Is Sales Person equal to '1'
                    ' and no End Date.
                    Dim objDcmn As DataView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.EMPLOYEE_INFO.ToString), DataTable).Copy, "[Shop ID] IN ( " & e.IDs & " ) AND  [Is Sales Person] = '1' AND [End Date] IS NULL", "")
                    If Not objDcmn Is Nothing AndAlso objDcmn.Count <> 0 Then
                        ' A leading placeholder entry equal to gstrComboZeroIndexString is
                        ' removed, so it cannot be picked as a sales person.
                        If objDcmn(0)("Shop Employee Name") = gstrComboZeroIndexString Then
                            objDcmn.Table.Rows.RemoveAt(0)
                        End If
                        ' DataSource is cleared before the display and value members are set and
                        ' the list is rebound, so the new members apply to the new rows.
                        lstSalePersonInfo.ListItem.DataSource = Nothing
                        lstSalePersonInfo.ListItem.DisplayMember = "Shop Employee Name"
                        lstSalePersonInfo.ListItem.ValueMember = "Shop Employee ID"
                        lstSalePersonInfo.ListItem.DataSource = objDcmn
                        ' The first sales person is preselected, so the sales person check in
                        ' IsValidate passes without a manual pick.
                        If lstSalePersonInfo.ListItem.Items.Count > 0 Then
                            lstSalePersonInfo.ListItem.SelectedIndex = 0
                        End If
                    Else
                        lstSalePersonInfo.ListItem.DataSource = Nothing
                    End If
            End Select

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the four discount checkboxes and the product detail checkbox; the sender's name
    ''' decides which grid column to show or hide. ShowResult also calls it directly with e as
    ''' Nothing, which works because e is never read.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged, chkAdjDiscount.CheckedChanged, chkDiscount.CheckedChanged, chkCustomerDiscount.CheckedChanged, chkMktDiscount.CheckedChanged
        Try

            Dim objTmp As CheckBox
            objTmp = CType(sender, CheckBox)
            Select Case objTmp.Name
                Case chkProductDetail.Name
                    grdAllRecords.RootTable.Columns(EnumGridDetail.ProductName).Visible = objTmp.Checked
                    ' Size and Colour follow the checkbox only when product_code_only is exactly
                    ' "False"; this comparison is case-sensitive.
                    If GetSystemConfigurationValue("product_code_only") = "False" Then
                        grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = objTmp.Checked
                        grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = objTmp.Checked
                    End If

                Case chkMktDiscount.Name
                    grdAllRecords.RootTable.Columns(EnumGridDetail.MktDiscount).Visible = objTmp.Checked
                Case chkAdjDiscount.Name
                    grdAllRecords.RootTable.Columns(EnumGridDetail.AdjDiscount).Visible = objTmp.Checked
                Case chkDiscount.Name
                    grdAllRecords.RootTable.Columns(EnumGridDetail.Discount).Visible = objTmp.Checked
                Case chkCustomerDiscount.Name
                    grdAllRecords.RootTable.Columns(EnumGridDetail.CustDiscount).Visible = objTmp.Checked
            End Select

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Formats each row as the grid loads it and writes NetSales, which neither query returns.
    ''' Total rows, group footers and records get the same treatment; other row types are left
    ''' untouched.
    ''' </summary>
    Private Sub grdAllRecords_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdAllRecords.LoadingRow
        Try

            ' Both values are locals recomputed for each row; nothing accumulates across rows.
            Dim GrandGross, GrandGrossSalesTotal As Double
            If e.Row.RowType = Janus.Windows.GridEX.RowType.TotalRow Then


                ' With rounding on, each discount is rounded to a whole number using banker's
                ' rounding before formatting. For example, 12.5 becomes 12 and 13.5 becomes 14;
                ' with gintAmountRound of 2, they show as "12.00" and "14.00".
                If chkRountDiscount.Checked = True Then
                    e.Row.Cells(EnumGridDetail.CustDiscount).Text = FormatNumber(Math.Round(e.Row.Cells(EnumGridDetail.CustDiscount).Value, MidpointRounding.ToEven), gintAmountRound)
                    e.Row.Cells(EnumGridDetail.MktDiscount).Text = FormatNumber(Math.Round(e.Row.Cells(EnumGridDetail.MktDiscount).Value, MidpointRounding.ToEven), gintAmountRound)
                    e.Row.Cells(EnumGridDetail.AdjDiscount).Text = FormatNumber(Math.Round(e.Row.Cells(EnumGridDetail.AdjDiscount).Value, MidpointRounding.ToEven), gintAmountRound)
                    e.Row.Cells(EnumGridDetail.Discount).Text = FormatNumber(Math.Round(e.Row.Cells(EnumGridDetail.Discount).Value, MidpointRounding.ToEven), gintAmountRound)
                Else
                    e.Row.Cells(EnumGridDetail.CustDiscount).Text = FormatNumber(e.Row.Cells(EnumGridDetail.CustDiscount).Value, gintAmountRound)
                    e.Row.Cells(EnumGridDetail.MktDiscount).Text = FormatNumber(e.Row.Cells(EnumGridDetail.MktDiscount).Value, gintAmountRound)
                    e.Row.Cells(EnumGridDetail.AdjDiscount).Text = FormatNumber(e.Row.Cells(EnumGridDetail.AdjDiscount).Value, gintAmountRound)
                    e.Row.Cells(EnumGridDetail.Discount).Text = FormatNumber(e.Row.Cells(EnumGridDetail.Discount).Value, gintAmountRound)

                End If
                ' Net sales equals Sales plus Adj Discount, minus the sum of Discount, Member
                ' Discount and Mkt Discount, with DBNull counted as 0. It is computed from the
                ' cell values, so the rounding above changes only the displayed discounts and not
                ' NetSales. Example: Sales 1000, Adj 20, Discount 50, Member 30 and Mkt 10 give
                ' 1020 - 90 = 930.
                GrandGross = (IIf(IsDBNull(e.Row.Cells(EnumGridDetail.Sales).Value), 0, e.Row.Cells(EnumGridDetail.Sales).Value) + IIf(IsDBNull(e.Row.Cells(EnumGridDetail.AdjDiscount).Value), 0, e.Row.Cells(EnumGridDetail.AdjDiscount).Value)) - (IIf(IsDBNull(e.Row.Cells(EnumGridDetail.Discount).Value), 0, e.Row.Cells(EnumGridDetail.Discount).Value) + IIf(IsDBNull(e.Row.Cells(EnumGridDetail.CustDiscount).Value), 0, e.Row.Cells(EnumGridDetail.CustDiscount).Value) + IIf(IsDBNull(e.Row.Cells(EnumGridDetail.MktDiscount).Value), 0, e.Row.Cells(EnumGridDetail.MktDiscount).Value))
                e.Row.Cells(EnumGridDetail.NetSales).Text = CStr(GrandGross)
                ' After CStr, NetSales is formatted with the same gintAmountRound decimals as the
                ' other amounts.
                e.Row.Cells(EnumGridDetail.NetSales).Text = FormatNumber(e.Row.Cells(EnumGridDetail.NetSales).Text, gintAmountRound)

                e.Row.Cells(EnumGridDetail.Sales).Text = FormatNumber(e.Row.Cells(EnumGridDetail.Sales).Text, gintAmountRound)

                ' Quantities use gintQtyRound rather than the amount precision.
                e.Row.Cells(EnumGridDetail.Quantity).Text = FormatNumber(e.Row.Cells(EnumGridDetail.Quantity).Text, gintQtyRound)

            ElseIf e.Row.RowType = Janus.Windows.GridEX.RowType.GroupFooter Then

                ' Group footers get the same rounding choice, net sales formula and formatting as
                ' the total row.
                If chkRountDiscount.Checked = True Then
                    e.Row.Cells(EnumGridDetail.CustDiscount).Text = FormatNumber(Math.Round(e.Row.Cells(EnumGridDetail.CustDiscount).Value, MidpointRounding.ToEven), gintAmountRound)
                    e.Row.Cells(EnumGridDetail.MktDiscount).Text = FormatNumber(Math.Round(e.Row.Cells(EnumGridDetail.MktDiscount).Value, MidpointRounding.ToEven), gintAmountRound)
                    e.Row.Cells(EnumGridDetail.AdjDiscount).Text = FormatNumber(Math.Round(e.Row.Cells(EnumGridDetail.AdjDiscount).Value, MidpointRounding.ToEven), gintAmountRound)
                    e.Row.Cells(EnumGridDetail.Discount).Text = FormatNumber(Math.Round(e.Row.Cells(EnumGridDetail.Discount).Value, MidpointRounding.ToEven), gintAmountRound)
                Else
                    e.Row.Cells(EnumGridDetail.CustDiscount).Text = FormatNumber(e.Row.Cells(EnumGridDetail.CustDiscount).Text, gintAmountRound)
                    e.Row.Cells(EnumGridDetail.MktDiscount).Text = FormatNumber(e.Row.Cells(EnumGridDetail.MktDiscount).Text, gintAmountRound)
                    e.Row.Cells(EnumGridDetail.AdjDiscount).Text = FormatNumber(e.Row.Cells(EnumGridDetail.AdjDiscount).Text, gintAmountRound)
                    e.Row.Cells(EnumGridDetail.Discount).Text = FormatNumber(e.Row.Cells(EnumGridDetail.Discount).Text, gintAmountRound)
                End If
                GrandGross = (IIf(IsDBNull(e.Row.Cells(EnumGridDetail.Sales).Value), 0, e.Row.Cells(EnumGridDetail.Sales).Value) + IIf(IsDBNull(e.Row.Cells(EnumGridDetail.AdjDiscount).Value), 0, e.Row.Cells(EnumGridDetail.AdjDiscount).Value)) - (IIf(IsDBNull(e.Row.Cells(EnumGridDetail.Discount).Value), 0, e.Row.Cells(EnumGridDetail.Discount).Value) + IIf(IsDBNull(e.Row.Cells(EnumGridDetail.CustDiscount).Value), 0, e.Row.Cells(EnumGridDetail.CustDiscount).Value) + IIf(IsDBNull(e.Row.Cells(EnumGridDetail.MktDiscount).Value), 0, e.Row.Cells(EnumGridDetail.MktDiscount).Value))
                e.Row.Cells(EnumGridDetail.NetSales).Text = CStr(GrandGross)
                e.Row.Cells(EnumGridDetail.NetSales).Text = FormatNumber(Val(e.Row.Cells(EnumGridDetail.NetSales).Text), gintAmountRound)
                e.Row.Cells(EnumGridDetail.Sales).Text = FormatNumber(Val(e.Row.Cells(EnumGridDetail.Sales).Text), gintAmountRound)

                e.Row.Cells(EnumGridDetail.Quantity).Text = FormatNumber(Val(e.Row.Cells(EnumGridDetail.Quantity).Text), gintQtyRound)

            ElseIf e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then

                ' Record rows follow the same rules, applied per line item in detail mode or per
                ' shop and sales person in summary mode.
                If chkRountDiscount.Checked = True Then
                    e.Row.Cells(EnumGridDetail.CustDiscount).Text = FormatNumber(Math.Round(e.Row.Cells(EnumGridDetail.CustDiscount).Value, MidpointRounding.ToEven), gintAmountRound)
                    e.Row.Cells(EnumGridDetail.MktDiscount).Text = FormatNumber(Math.Round(e.Row.Cells(EnumGridDetail.MktDiscount).Value, MidpointRounding.ToEven), gintAmountRound)
                    e.Row.Cells(EnumGridDetail.AdjDiscount).Text = FormatNumber(Math.Round(e.Row.Cells(EnumGridDetail.AdjDiscount).Value, MidpointRounding.ToEven), gintAmountRound)
                    e.Row.Cells(EnumGridDetail.Discount).Text = FormatNumber(Math.Round(e.Row.Cells(EnumGridDetail.Discount).Value, MidpointRounding.ToEven), gintAmountRound)
                Else
                    e.Row.Cells(EnumGridDetail.CustDiscount).Text = FormatNumber(e.Row.Cells(EnumGridDetail.CustDiscount).Text, gintAmountRound)
                    e.Row.Cells(EnumGridDetail.MktDiscount).Text = FormatNumber(e.Row.Cells(EnumGridDetail.MktDiscount).Text, gintAmountRound)
                    e.Row.Cells(EnumGridDetail.AdjDiscount).Text = FormatNumber(e.Row.Cells(EnumGridDetail.AdjDiscount).Text, gintAmountRound)
                    e.Row.Cells(EnumGridDetail.Discount).Text = FormatNumber(e.Row.Cells(EnumGridDetail.Discount).Text, gintAmountRound)


                End If
                ' Uses the same net formula as the totals, applied to this row's own values with
                ' DBNull as 0.
                GrandGrossSalesTotal = (IIf(IsDBNull(e.Row.Cells(EnumGridDetail.Sales).Value), 0, e.Row.Cells(EnumGridDetail.Sales).Value) + IIf(IsDBNull(e.Row.Cells(EnumGridDetail.AdjDiscount).Value), 0, e.Row.Cells(EnumGridDetail.AdjDiscount).Value)) - (IIf(IsDBNull(e.Row.Cells(EnumGridDetail.Discount).Value), 0, e.Row.Cells(EnumGridDetail.Discount).Value) + IIf(IsDBNull(e.Row.Cells(EnumGridDetail.CustDiscount).Value), 0, e.Row.Cells(EnumGridDetail.CustDiscount).Value) + IIf(IsDBNull(e.Row.Cells(EnumGridDetail.MktDiscount).Value), 0, e.Row.Cells(EnumGridDetail.MktDiscount).Value))
                e.Row.Cells(EnumGridDetail.NetSales).Text = CStr(GrandGrossSalesTotal)
                e.Row.Cells(EnumGridDetail.NetSales).Text = FormatNumber(Val(e.Row.Cells(EnumGridDetail.NetSales).Text), gintAmountRound)
                e.Row.Cells(EnumGridDetail.Sales).Text = FormatNumber(Val(e.Row.Cells(EnumGridDetail.Sales).Value), gintAmountRound)
                e.Row.Cells(EnumGridDetail.Quantity).Text = FormatNumber(Val(e.Row.Cells(EnumGridDetail.Quantity).Text), gintQtyRound)
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Template index 0 restores the defaults. Any other index loads saved values from tbl, which
    ''' holds one row per control, keyed by control name, with the value in Key_Values. Rows.Find
    ''' needs tbl to have a primary key. If a control's row is missing, Find returns Nothing and the
    ''' following Item call throws. The remaining controls then keep their old values, and the error
    ''' is shown.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                Me.txtCustomerCode.txtCustomerCode.Text = String.Empty
                Me.chkMktDiscount.Checked = False
                Me.chkAdjDiscount.Checked = False
                Me.chkDiscount.Checked = False
                Me.chkCustomerDiscount.Checked = False
                Me.optSalesReturn.Checked = True
                Me.optDetailReport.Checked = True
                Me.chkRountDiscount.Checked = False
                ' The product detail default comes from Product_Detail, as in
                ' SetConfigurationBaseSetting.
                Me.chkProductDetail.Checked = IIf(Convert.ToBoolean(GetSystemConfigurationValue("Product_Detail")), True, False)
                ' Uses the same default range as at load: 365 days before the server date up to
                ' the server's current date.
                dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime().AddDays(-365)
                dtpToDate.Value = CBOCollectionDAL.GetServerDateTime().Date
            Else
                Me.txtCustomerCode.txtCustomerCode.Text = tbl.Rows.Find(Me.txtCustomerCode.Name).Item("Key_Values")
                Me.chkRountDiscount.Checked = tbl.Rows.Find(Me.chkRountDiscount.Name).Item("Key_Values")
                Me.optSalesReturn.Checked = tbl.Rows.Find(Me.optSalesReturn.Name).Item("Key_Values")
                Me.optSales.Checked = tbl.Rows.Find(Me.optSales.Name).Item("Key_Values")
                Me.optReturn.Checked = tbl.Rows.Find(Me.optReturn.Name).Item("Key_Values")
                Me.optDetailReport.Checked = tbl.Rows.Find(Me.optDetailReport.Name).Item("Key_Values")
                Me.optSummaryReport.Checked = tbl.Rows.Find(Me.optSummaryReport.Name).Item("Key_Values")
                Me.chkMktDiscount.Checked = tbl.Rows.Find(Me.chkMktDiscount.Name).Item("Key_Values")
                Me.chkAdjDiscount.Checked = tbl.Rows.Find(Me.chkAdjDiscount.Name).Item("Key_Values")
                Me.chkDiscount.Checked = tbl.Rows.Find(Me.chkDiscount.Name).Item("Key_Values")
                Me.chkCustomerDiscount.Checked = tbl.Rows.Find(Me.chkCustomerDiscount.Name).Item("Key_Values")
                Me.chkProductDetail.Checked = tbl.Rows.Find(Me.chkProductDetail.Name).Item("Key_Values")
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub
#End Region


End Class
