Imports System.Text
Imports Utility
Imports DAL

''' <summary>
''' Report form that lists current retail price, average cost, profit percentage and price
''' difference for the products the user picks. The user picks products through two lists: line
''' items first, then products within them. Results can optionally be grouped by product attributes
''' chosen in a dialog.
''' </summary>
Public Class rptProductPriceWithProfitMargin
    Implements IGeneral

    ''' <summary>
    ''' Security list for this form, loaded first in the Load handler. ApplySecurity looks buttons
    ''' up in it by name, so it must be filled before ApplySecurity runs.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Column positions as ShowResult's SELECT returns them: Product Number, Item Name, Cost Price,
    ''' Retail Price, Profit(%), Difference, Product_ID. ApplyGridSettings reads grid columns by
    ''' these numbers, so reordering the SELECT list needs the same reorder here.
    ''' </summary>
    Private Enum EnumGrid
        ProductNumber
        ItemName
        CostPrice
        RetailPrice
        Profit
        Difference
        ProductID
    End Enum
    ''' <summary>
    ''' Class-level builder that lstProducts_Magnifire replaces with a new one on each search.
    ''' ShowResult declares a local of the same name, which hides this one there.
    ''' </summary>
    Private strQry As StringBuilder

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub


    'Purpose :To filss the combo base on the criteria given
    'Should be called in the load event on the form after setting the control list base
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

        Try
            Dim tblTempTable As DataTable

            ' Copy gives a separate table, so adding the Name column and removing the first row
            ' below leave the globally cached line-item table unchanged.
            tblTempTable = gObjMyAppHashTable(EnumHashTableKeyConstants.LineItems.ToString()).Copy

            ' Expression column computed by the DataTable. For example, code A12 and name Shirts
            ' give "(A12)   Shirts", with three spaces before the name.
            tblTempTable.Columns.Add("Name", GetType(String), "'(' + [Product Code] + ')   ' + [Line Item Name]")

            ' Drops the placeholder row when the first row carries gstrComboZeroIndexString, so it
            ' cannot be picked. Rows(0) is read without a count check, so an empty table throws;
            ' the Catch passes that on to the Load handler, which shows the message.
            If tblTempTable.Rows(0)("Line Item Name") = gstrComboZeroIndexString Then
                tblTempTable.Rows.RemoveAt(0)
            End If

            Dim ObjDvFill As DataView
            ObjDvFill = tblTempTable.DefaultView
            ' The view sorts by the table's Sort Order column first and breaks ties by the
            ' composed display name.
            ObjDvFill.Sort = "[Sort Order], Name"

            ' The sorted view is bound rather than the table, so the list follows that order. Line
            ' Item ID is the value member, and SelectedIDs later builds the product query's IN
            ' list from it.
            With Me.lstLineItems
                .ListItem.DisplayMember = tblTempTable.Columns("Name").ColumnName
                .ListItem.ValueMember = tblTempTable.Columns("Line Item ID").ColumnName
                .ListItem.DataSource = ObjDvFill
            End With
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    'Purpose : Get & set the grid setting as per the Grid name defined in the Function calle inside this function at the bottom
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            Dim grdGroup As Janus.Windows.GridEX.GridEXGroup

            ' Hides whatever grid column sits at the ProductID position and clears its format
            ' string.
            grdAllRecords.RootTable.Columns(EnumGrid.ProductID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGrid.ProductID).FormatString = String.Empty

            ' When gintAmountRound is 0 the format is "###,###,##0", so 1234.56 shows as 1,235.
            ' When it is 2 the format becomes "###,###,##0.00", showing 1,234.56.
            ' TotalFormatString gives the total row the same format.
            grdAllRecords.RootTable.Columns(EnumGrid.CostPrice).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.CostPrice).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.CostPrice).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far


            grdAllRecords.RootTable.Columns(EnumGrid.Profit).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.Profit).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.Profit).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            ' The Profit total row shows the mean of the row percentages rather than their sum.
            ' For example, rows of 20 and 40 give 30.
            grdAllRecords.RootTable.Columns(EnumGrid.Profit).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Average

            grdAllRecords.RootTable.Columns(EnumGrid.RetailPrice).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.RetailPrice).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.RetailPrice).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far

            grdAllRecords.RootTable.Columns(EnumGrid.Difference).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.Difference).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.Difference).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            ' Difference is averaged the same way, so differences of 50 and 30 total as 40.
            grdAllRecords.RootTable.Columns(EnumGrid.Difference).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Average


            ' gstrSelectedAttribute is a comma-separated list of grid column names, and each name
            ' becomes one grouping level in list order. For example, "A,B" groups by A and then by
            ' B within A. Each grouped column is hidden, and its group header has no prefix text.
            If Len(gstrSelectedAttribute) > 0 Then
                grdAllRecords.RootTable.Groups.Clear()
                Dim strAttributes() As String = gstrSelectedAttribute.Split(","c)
                For IndX As Integer = 0 To strAttributes.Length - 1
                    grdGroup = New Janus.Windows.GridEX.GridEXGroup(Me.grdAllRecords.RootTable.Columns(strAttributes(IndX).ToString))
                    grdGroup.GroupPrefix = String.Empty
                    grdAllRecords.RootTable.Groups.Add(grdGroup)
                    Me.grdAllRecords.RootTable.Columns(strAttributes(IndX).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
                Next
            Else
                ' Clears groups left over from an earlier run that used attributes.
                grdAllRecords.RootTable.Groups.Clear()
            End If


            ' Captions are applied last, after the columns have been rebuilt and formatted.
            ApplyGridCaptions(Me.Name, "grdAllRecords", Me.grdAllRecords, "")

        Catch ex As Exception
            ' Errors are shown here and not passed on, so ShowResult still sets the title and
            ' closes the progress bar.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub


    'Purpose :To Set the navigation button Enabled and Disabled as per the data mode defined
    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try

            ' Add and View both disable the four navigation buttons, and Edit enables them. Any
            ' other mode leaves them as they are.
            If mode = EnumDataMode.Add Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True

            ElseIf mode = EnumDataMode.View Then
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


    'Purpose : To apply the security on the controls which are on the controllist got the perticular form basedon the Control list define on form and rolls to the user
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            'To identify which all the controls are avilable for the user on perticular form and set the 
            'security acess accordingly
            btnNew.Enabled = False : btnSave.Enabled = False : btnUpdate.Enabled = False : btnDelete.Enabled = False
            btnCancel.Enabled = False
            ' This form only ever passes View, so navigation stays disabled.
            SetNavigationButtons(EnumDataMode.View)

            Me.grdAllRecords.Enabled = True
            ' A button name missing from the security list disables that button. A name that is
            ' present leaves the button in its designed state, because nothing here enables it.
            If mobjControlList("btnExport") Is Nothing Then
                Me.UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    'Purpose : Validation on the form.
    'Returuns true if every thing goes well else will return false
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            ' Only a product selection is required. Line items are not checked, but the product
            ' list is filled only from line items or from the search dialog.
            If lstProducts.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstProducts.ListItem.Focus()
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


    ''' <summary>
    ''' Runs the report. The order is: validate, choose attributes, run the query, optionally merge
    ''' attributes, bind, rebuild the grid structure, then format.
    ''' </summary>
    Private Sub ShowResult()
        Try
            Dim strQry As New StringBuilder

            ' Stops before any dialog or progress bar when no product is selected.
            If IsValidate() = False Then
                Exit Sub
            End If

            ' A ticked box shows the modal attribute dialog, and gstrSelectedAttribute is read
            ' after it closes. An unticked box clears the value, so both the merge and the
            ' grouping are skipped.
            If chkAttribute.Checked Then
                Dim frm As New frmAttributeSelection
                frm.ShowInTaskbar = False
                ApplyStyleSheet(frm, Me.Name, "Form")
                frm.ShowDialog()
                frm.Dispose()
            Else
                gstrSelectedAttribute = ""
            End If

            ' DoEvents lets the progress bar and wait cursor paint before the query blocks the UI
            ' thread.
            ShowProgressBar("", Me)
            Application.DoEvents()

            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            Application.DoEvents()

            ' Joins products to their items and to item prices. DISTINCT removes rows that are
            ' identical in every selected column.
            strQry.AppendLine(" SELECT     DISTINCT tblDefProducts.Product_number [Product Number], tblDefProducts.item_name [Item Name], tblProductItem.Avg_Cost_Price [Cost Price], tblDefProductPrice.product_price [Retail Price],")
            ' Profit(%) is (retail - cost) * 100 / retail, rounded to 2 places, with nulls read as
            ' 0. For example, retail 200 and cost 150 give 50 * 100 / 200 = 25.00. A retail price
            ' of 0 or null divides by 1 instead, so cost 30 gives -3000.
            strQry.AppendLine(" ROUND((ISNULL(tblDefProductPrice.product_price, 0) - ISNULL(tblProductItem.Avg_Cost_Price, 0)) ")
            strQry.AppendLine(" * 100 / CASE WHEN ISNULL(tblDefProductPrice.product_price, 0) = 0 THEN 1 ELSE ISNULL(tblDefProductPrice.product_price, 0) END, 2) AS [Profit(%)], ")
            ' Difference is retail minus cost, for example 200 - 150 = 50. Product_ID is kept as
            ' the key column for the attribute merge.
            strQry.AppendLine(" ISNULL(tblDefProductPrice.product_price, 0) - ISNULL(tblProductItem.Avg_Cost_Price, 0) AS [Difference],tblDefProducts.Product_Id as Product_ID ")
            strQry.AppendLine(" FROM         tblDefProducts INNER JOIN")
            strQry.AppendLine(" tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN")
            strQry.AppendLine(" tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id")
            ' A null end_date keeps only each item's current price rows. SelectedIDs is placed
            ' straight into the IN list, and IsValidate has already ensured at least one product
            ' is selected.
            strQry.AppendLine(" Where (tblDefProductPrice.end_date Is Null) and tblDefProducts.product_id IN (" & lstProducts.SelectedIDs & ")")

            Application.DoEvents()
            Application.DoEvents()

            Dim DtgrdAllRecords As DataTable = New ShopSalesReportDAL().GetRecords(strQry.ToString)

            ' Unbinds the grid before the table is possibly replaced by the merge.
            grdAllRecords.DataSource = Nothing

            If Len(gstrSelectedAttribute) > 0 Then
                Application.DoEvents()
                Application.DoEvents()
                ' Passes the table, its key column name and the attribute list to
                ' MergeProductBasedAttribute, and the returned table replaces it. The key column
                ' is then dropped. Without attributes, Product_ID stays in the table.
                DtgrdAllRecords = MergeProductBasedAttribute(DtgrdAllRecords, "Product_ID", gstrSelectedAttribute)
                DtgrdAllRecords.Columns.Remove("Product_ID")
            End If
            Application.DoEvents()
            Application.DoEvents()
            grdAllRecords.DataSource = DtgrdAllRecords
            ' RetrieveStructure rebuilds the grid columns from the new table. It must come before
            ' ApplyGridSettings, which reads columns by position and by name.
            grdAllRecords.RetrieveStructure()
            Application.DoEvents()
            ApplyGridSettings()

            UiCtrlGridBar1.txtGridTitle.Text = "Product Price With Profit Margin Report"

            ' The progress bar is closed here on success and in the Catch on failure. The cursor
            ' is restored in Finally on both paths.
            EndProgressBar(Me)

        Catch ex As Exception
            EndProgressBar(Me)
            ' Passed on to btnGenerateReport_Click, which shows the message.
            Throw ex
        Finally

            Me.Cursor = Cursors.Default

        End Try
    End Sub
    ''' <summary>
    ''' The order matters: the security list is loaded before ApplySecurity reads it, and the
    ''' line-item list is filled before the template control is configured.
    ''' </summary>
    Private Sub frmShopSalesReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)


            FillCombos()
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.View)

            Me.UiCtrlReportTemplate1.ConfigureControl()
            ' Turns on the grid's automatic filter row.
            Me.grdAllRecords.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Runs each time the form is activated, passing False to SetShopComboOnMDI.
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every data-edit button and Exit only close the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, _
                                                                                                  btnCancel.Click, _
                                                                                                  btnUpdate.Click, _
                                                                                                  btnDelete.Click, _
                                                                                                  btnNew.Click, _
                                                                                                  btnExit.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Navigation clicks do nothing, and ApplySecurity keeps these buttons disabled.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, _
                                                                                               btnPrevious.Click, _
                                                                                               btnNext.Click, _
                                                                                               btnLast.Click

    End Sub

    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+X closes the form only while Exit is enabled. The comparison binds tighter than
            ' And, so this reads as Control And (KeyCode = X).
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then Me.Close()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves both lists. Only a line-item change matches a Case, so a product change
    ''' falls through and does nothing.
    ''' </summary>
    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstLineItems.SelectedIndexChaned, lstProducts.SelectedIndexChaned
        Try
            Dim lstDDL As uiListControl = CType(sender, uiListControl)
            Select Case lstDDL.Name

                Case lstLineItems.Name

                    If lstDDL.ListItem.SelectedIndex >= 0 Then

                        ' Lists active products (status = 1) in the chosen line items, shown as
                        ' "(number)   name" and sorted by that text. The inner join to
                        ' tblProductItem keeps only products that have items, and DISTINCT
                        ' collapses the repeats it causes. The left join does not filter rows.
                        Dim strQry As String = " SELECT DISTINCT '(' + tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name AS Product_number, tblDefProducts.product_id " & _
                                                               "FROM         tblDefProducts INNER JOIN " & _
                                                               " tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id " & _
                                                               "Inner JOIN tblProductItem ON tblDefProducts.Product_ID = tblProductItem.Product_ID " & _
                                                               "left outer join tblDefCombinitions on  tbldefCombinitions.combinition_id = tblProductItem.Combinition_ID " & _
                                                               "WHERE (tblDefProducts.status=1 and tblDefLineItems.line_item_id in (" & e.IDs & ")) " & _
                                                               "ORDER BY '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name"

                        Dim tblEmployees As DataTable = New ShopSalesReportDAL().GetRecords(strQry)
                        ' The product list is unbound first. If the query returns no rows it stays
                        ' empty, and IsValidate then blocks the report.
                        lstProducts.ListItem.DataSource = Nothing

                        If Not tblEmployees Is Nothing AndAlso tblEmployees.Rows.Count > 0 Then
                            With Me.lstProducts
                                .ListItem.DisplayMember = tblEmployees.Columns("Product_number").ColumnName
                                .ListItem.ValueMember = tblEmployees.Columns("product_id").ColumnName
                                .ListItem.DataSource = tblEmployees
                                ' Binding leaves no product preselected.
                                .ListItem.SelectedIndex = -1
                            End With
                        End If

                    End If
            End Select

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub lstProducts_Magnifire(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstProducts.Magnifire
        Try
            ' The search dialog opens only when at least one line item is selected, and it
            ' receives those line-item IDs.
            If lstLineItems.ListItem.SelectedItems.Count <= 0 Then Exit Sub

            Dim frm As frmAttributeSelectionHelp = New frmAttributeSelectionHelp(Me.lstLineItems.SelectedIDs)
            ApplyStyleSheet(frm, uiListControl.enumWhichHelpForm._ProductSearchHelp, "Form")

            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                strQry = New StringBuilder
                strQry.AppendLine("SELECT DISTINCT '(' + tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name AS Product_number, tblDefProducts.product_id")
                strQry.AppendLine(" FROM tblDefProducts ")

                ' The price table is joined only when a price bound is entered, because only the
                ' price filters below refer to it.
                If Not (frm.PriceFrom = String.Empty) Or Not (frm.PriceTo = String.Empty) Then
                    strQry.AppendLine(" Inner join tblDefProductPrice on tbldefProducts.Product_ID = tbldefproductPrice.Product_ID")
                End If

                ' "1 = 1" lets every optional filter below begin with AND.
                strQry.AppendLine("Where 1 = 1 ")

                If frm.CategoryIDs.Trim <> String.Empty Then
                    ' The dialog's matching NotIn text is placed between the column and the ID
                    ' list, so the dialog sets the operator used with each list.
                    strQry.AppendLine(" AND tblDefProducts.category_ID " & frm.CategoryNotIn & "  (" + frm.CategoryIDs.Trim + ")")
                End If

                If frm.SubCategoryIDs.Trim <> String.Empty Then
                    strQry.AppendLine(" AND  tblDefProducts.subcategory_id " & frm.SubCategoryNotIn & "  (" + frm.SubCategoryIDs.Trim + ")")
                End If

                If frm.ProductVar4IDs.Trim <> String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Gender " & frm.ProductVar4NotIn & " (" + frm.ProductVar4IDs.Trim + ")")
                End If

                If frm.ProductVar3IDs.Trim <> String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.product_life_type " & frm.ProductVar3NotIn & " (" + frm.ProductVar3IDs.Trim + ")")
                End If

                If frm.ProductGroupIDs.Trim <> String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.product_group_id " & frm.ProductGroupNotIn & " (" + frm.ProductGroupIDs.Trim + ")")
                End If

                If frm.ProductVar1IDs.Trim <> String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.age_groups_id " & frm.ProductVar1NotIn & " (" + frm.ProductVar1IDs.Trim + ")")
                End If

                If frm.ProductVar5IDs.Trim <> String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Value_Addition_By_ID " & frm.ProductVar5NotIn & " (" + frm.ProductVar5IDs.Trim + ")")
                End If

                If frm.ProductVar2IDs.Trim <> String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Packaging_code_id " & frm.ProductVar2NotIn & " (" + frm.ProductVar2IDs.Trim + ")")
                End If

                If frm.CalSeasonIDs.Trim <> String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.calendar_season_id " & frm.CalSeasonNotIn & " (" + frm.CalSeasonIDs.Trim + ")")
                End If

                If frm.SupplierIDs.Trim <> String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.supplier_id " & frm.SupplierNotIn & " (" + frm.SupplierIDs.Trim + ")")
                End If

                If frm.DesignIDs.Trim <> String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Basic_designed  " & frm.SelectedDesignNotIn & " (" + frm.DesignIDs.Trim + ")")
                End If

                If frm.AcquireTypeIDs.Trim <> String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.acquire_type " & frm.AcquireTypeNotIn & " (" + frm.AcquireTypeIDs.Trim + ")")
                End If

                If frm.PurchaseTypeIDs.Trim <> String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Purchase_type " & frm.PurchaseTypeNotIn & " (" + frm.PurchaseTypeIDs.Trim + ")")
                End If

                If frm.ManufacturerIDs.Trim <> String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Manufacture_type " & frm.ManufacturerNotIn & " (" + frm.ManufacturerIDs.Trim + ")")
                End If

                If frm.CreationDateFrom.Trim <> String.Empty Then
                    ' Single quotes in the date are doubled before it is placed inside the quoted
                    ' literal.
                    strQry.AppendLine(" AND tblDefProducts.Creation_date >= ' " + Replace(frm.CreationDateFrom.Trim, "'", "''") + "'")
                End If

                If frm.CreationDateTo.Trim <> String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Creation_date <= ' " & Replace(frm.CreationDateTo.Trim(), "'", "''") & "'")
                End If

                If frm.Pieces.Trim <> String.Empty Then
                    ' CLng turns the pieces text into a number. Text that is not a number throws
                    ' InvalidCastException, which the Catch below shows.
                    strQry.AppendLine(" AND tblDefProducts.Number_of_Pieces =  " + CLng(frm.Pieces.Trim).ToString() + "")
                End If

                ' The flag records that a price bound was used, so the filter applies only to
                ' current price rows (null end_date).
                Dim i As Integer = 0
                If frm.PriceFrom.Trim <> String.Empty Then
                    strQry.AppendLine(" AND tblDefProductPrice.product_price  >=  '" + Replace(frm.PriceFrom.Trim, "'", "''") + "'")
                    i = 1
                End If

                If frm.PriceTo.Trim <> String.Empty Then
                    strQry.AppendLine(" AND tblDefProductPrice.product_price  <=  '" + Replace(frm.PriceTo.Trim, "'", "''") + "'")
                    i = 1
                End If

                If i = 1 Then
                    strQry.AppendLine(" AND tblDefProductPrice.end_date Is Null")
                End If

                ' "Activated" matches any non-zero status and "Deactivated" matches status 0. Any
                ' other non-empty text adds no status filter.
                If frm.ProductStatus.Trim <> String.Empty Then
                    If frm.ProductStatus = "Activated" Then
                        strQry.AppendLine(" AND tblDefProducts.status  <> 0 ")
                    ElseIf frm.ProductStatus = "Deactivated" Then
                        strQry.AppendLine(" AND tblDefProducts.status  = 0 ")
                    End If
                End If

                ' The search result replaces the product list in the same way as the line-item
                ' handler.
                Dim tblEmployees As DataTable = New ShopSalesReportDAL().GetRecords(strQry.ToString)
                lstProducts.ListItem.DataSource = Nothing

                If Not tblEmployees Is Nothing AndAlso tblEmployees.Rows.Count > 0 Then
                    With Me.lstProducts
                        .ListItem.DisplayMember = tblEmployees.Columns("Product_number").ColumnName
                        .ListItem.ValueMember = tblEmployees.Columns("product_id").ColumnName
                        .ListItem.DataSource = tblEmployees
                        .ListItem.SelectedIndex = -1
                    End With
                End If

            End If
            ' Disposes the dialog whichever button closed it.
            frm.Dispose()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub lstProducts_OnRefresh(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstProducts.OnRefresh
        Try
            ' Re-runs the line-item product query by calling the selection handler directly with
            ' the current line-item IDs.
            lstShopInfo_SelectedIndexChaned(Me.lstLineItems, New IndexEventArgs(Me.lstLineItems.SelectedIDs))
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            ' Template index 0 clears the line-item selection and selects the first line item.
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                Me.lstLineItems.DeSelect()
                Me.lstLineItems.ListItem.SelectedIndex = 0
                Exit Sub
            End If
            ' Finds tbl rows by the list control's name, so tbl needs a primary key on that
            ' column. Key_Values holds the IDs to restore, and line items are restored before
            ' products.
            Me.lstLineItems.SelectItemsByIDs(tbl.Rows.Find(Me.lstLineItems.Name)("Key_Values"))
            Me.lstProducts.SelectItemsByIDs(tbl.Rows.Find(Me.lstProducts.Name)("Key_Values"))
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
