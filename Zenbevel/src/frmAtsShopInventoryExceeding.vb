Imports Utility.Utility

Public Class frmAtsShopInventoryExceeding
    Implements IGeneral

#Region "Form level variables"
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' This field is never read by ShowResult, which declares and builds its own local strQry that
    ''' hides this one.
    ''' </summary>
    Private strQry As String = String.Empty
    Private strShopIDs As String = String.Empty
    Dim AllowRowLoad As Boolean = False
#End Region
#Region "Interface Method"
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        'Purpose: Fills the Combos

        Try

            Me.lstShopInfo.ListItem.DataSource = Nothing
            Me.lstShopInfo.ListItem.DisplayMember = "Shop"
            Me.lstShopInfo.ListItem.ValueMember = "Shop ID"
            ' DisplayMember and ValueMember are set before the new DataSource, so the list binds
            ' to the "Shop" and "Shop ID" columns of the returned table from the start. Clearing
            ' DataSource first drops any earlier binding before the members change.
            Me.lstShopInfo.ListItem.DataSource = New DAL.AtsShopInventoryExceedingDal().GetShops(gObjUserInfo)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        'Purpose: Applies Gird Settings , Shows and Hides the Columns
        'Handles the exceptions
        Try
            ' Columns addressed through EnumGridDetail are picked by position, so each enum
            ' value's ordinal selects the column at that index in the bound table. For example,
            ' Diff (8) is the ninth column.
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.ProductName).Visible = False
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = False
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = False
            If Me.chkRetailValue.Checked = False Then
                Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Retail_value).Visible = False
            End If

            ' These columns are addressed by name, so each one must exist in the bound table. If
            ' any lookup fails, the Catch below shows the error as a message and the rest of the
            ' settings are skipped.
            Me.grdAllRecords.RootTable.Columns("Category").Visible = False
            Me.grdAllRecords.RootTable.Columns("Sub Category").Visible = False
            Me.grdAllRecords.RootTable.Columns("Product Group").Visible = False
            Me.grdAllRecords.RootTable.Columns("Age Group").Visible = False
            Me.grdAllRecords.RootTable.Columns("Packaging Code").Visible = False
            Me.grdAllRecords.RootTable.Columns("Calender Season").Visible = False
            Me.grdAllRecords.RootTable.Columns("Gender").Visible = False
            Me.grdAllRecords.RootTable.Columns("Value Addition").Visible = False
            Me.grdAllRecords.RootTable.Columns("Life Type").Visible = False
            Me.grdAllRecords.RootTable.Columns("Acquire Type").Visible = False
            Me.grdAllRecords.RootTable.Columns("Purchase Type").Visible = False
            Me.grdAllRecords.RootTable.Columns("Manufacture Type").Visible = False
            Me.grdAllRecords.RootTable.Columns("Cost Type").Visible = False
            Me.grdAllRecords.RootTable.Columns("Line Item").Visible = False
            Me.grdAllRecords.RootTable.Columns("Supplier").Visible = False


            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Diff).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            ' The number of decimal places follows gintQtyRound. When it is 0 the pattern is
            ' "###,###,##0"; when it is 2 the pattern is "###,###,##0.00", so 1234.5 displays as
            ' "1,234.50".
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Diff).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Diff).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Diff).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Diff).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far

            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Max).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Max).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Max).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))

            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Min).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Min).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Min).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))

            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Opt).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Opt).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Opt).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Opt).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Opt).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far

            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))

            ' Money columns take their decimal places from gintAmountRound rather than
            ' gintQtyRound, so amounts and quantities can be rounded differently.
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Retail_value).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Retail_value).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Retail_value).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Retail_value).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Retail_value).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far

            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Cost_Value).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Cost_Value).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Cost_Value).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Cost_Value).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Cost_Value).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far

            Me.grdAllRecords.RootTable.Groups.Clear()
            ' The shop grouping added here is later removed, because both branches of the
            ' attribute block below clear Groups. The grouping left in place at the end comes only
            ' from gstrSelectedAttribute.
            Dim groupshop As New Janus.Windows.GridEX.GridEXGroup(Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Shop))
            groupshop.GroupPrefix = String.Empty
            Me.grdAllRecords.RootTable.Groups.Add(groupshop)
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Shop).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
            AllowRowLoad = True
            ' Cost figures are shown only to cost users. Setting Checked also raises
            ' chkCostValue_CheckedChanged, which sets the same column visibility. For other users
            ' the checkbox is disabled, so they cannot switch the column back on.
            If gObjUserInfo.IsCostUser = True Then
                Me.chkCostValue.Checked = True
                Me.chkCostValue.Enabled = True
                Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Cost_Value).Visible = True
            Else
                Me.chkCostValue.Checked = False
                Me.chkCostValue.Enabled = False
                Me.grdAllRecords.RootTable.Columns(EnumGridDetail.Cost_Value).Visible = False
            End If

            ' gstrSelectedAttribute holds comma-separated column names, and each name becomes a
            ' nested group in the order given. For example, "Category,Gender" groups by Category
            ' and then by Gender inside it. The names are not trimmed, so they must match the
            ' column names exactly.
            If Len(gstrSelectedAttribute) > 0 Then
                Me.grdAllRecords.RootTable.Groups.Clear()
                Dim arrAttribute() As String = gstrSelectedAttribute.Split(",")
                Dim i As Integer
                For i = 0 To arrAttribute.Length - 1
                    Dim groupAttrName As New Janus.Windows.GridEX.GridEXGroup(Me.grdAllRecords.RootTable.Columns(arrAttribute(i).ToString))
                    groupAttrName.GroupPrefix = String.Empty
                    Me.grdAllRecords.RootTable.Groups.Add(groupAttrName)
                    Me.grdAllRecords.RootTable.Columns(arrAttribute(i).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True

                Next
            Else
                Me.grdAllRecords.RootTable.Groups.Clear()
            End If

            ' Captions are applied after the visibility and grouping changes, once the final
            ' column set is known.
            ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, Me.grdAllRecords.Name, grdAllRecords, "")

        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            ' CBool turns the configuration string "1" into True and "0" into False. When the
            ' value is "1" the shop group box is hidden. Both branches select the first shop in
            ' the list, so a shop is always preselected.
            Me.chkProductDetail.Checked = CBool(GetSystemConfigurationValue("Product_Detail"))
            If GetSystemConfigurationValue("Product_Detail") = "1" Then
                Me.grpShopInfo.Visible = False
                Me.lstShopInfo.ListItem.SelectedIndex = 0
            Else
                Me.grpShopInfo.Visible = True
                Me.lstShopInfo.ListItem.SelectedIndex = 0
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub SetNavigationButtons(ByVal mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        'Purpose: Enable / Disable the NavigationButtons on the basis of total and current records. 
        'Handles the exceptions
        Try
            ' Any mode other than these three leaves the navigation buttons as they are.
            If mode = EnumDataMode.NoRecord Then
                'If there is no records disable the Navigation Controls
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False

            ElseIf mode = EnumDataMode.MoreRecords Then
                'If there are more than one records
                Me.btnFirst.Enabled = True
                Me.btnPrevious.Enabled = True
                Me.btnNext.Enabled = True
                Me.btnLast.Enabled = True
            ElseIf mode = EnumDataMode.NewNotSaved Then
                'New record in process
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            End If
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        'Purpose: Applies security 
        'Handles the exceptions
        Try

            ' The edit buttons are disabled whatever Mode is passed in, and navigation is locked
            ' through the NewNotSaved branch of SetNavigationButtons.
            Me.btnNew.Enabled = False
            Me.btnSave.Enabled = False
            Me.btnUpdate.Enabled = False
            Me.btnDelete.Enabled = False
            Me.btnCancel.Enabled = False
            Me.SetNavigationButtons(EnumDataMode.NewNotSaved)
            Me.grdAllRecords.Enabled = True
            ' mobjControlList must already be loaded, which the Load handler does before it calls
            ' this method. Export and print are disabled when their names are missing from the
            ' form's security control list. This method never re-enables them.
            If mobjControlList("btnExport") Is Nothing Then
                Me.UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
            End If

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        'Purpose: Validates the Data
        'Handles the exceptions
        Try

            ' The product check runs before the shop check. The first empty list gets the focus
            ' and stops validation, so the user is shown one missing value at a time.
            If Me.ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gstrValueRequired"))
                ctrlProductSelection.lstLineItems.ListItem.Focus()
                Return False
            End If
            ' ShowResult puts lstShopInfo.SelectedIDs straight into SQL IN (...) lists, so at
            ' least one selected shop is needed to keep that SQL valid.
            If Me.lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gstrValueRequired"))
                Me.lstShopInfo.ListItem.Focus()
                Return False
            End If
            Return True
        Catch Ex As Exception
            Throw Ex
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
#Region "User Defined Methods"
    ''' <summary>
    ''' The ordinals of this enum are used as column positions in grdAllRecords, so reordering the
    ''' members changes which columns ApplyGridSettings and the checkbox handlers act on.
    ''' </summary>
    Private Enum EnumGridDetail
        ProductCode
        ProductName
        Size
        Colour
        Quantity
        Min
        Opt
        Max
        Diff
        Shop
        Cost_Value
        Retail_value
    End Enum

    Private Sub ShowResult()
        Try

            ' DoEvents calls throughout this method let pending window messages, such as progress
            ' bar painting, run while the query is built and executed on the UI thread.
            Application.DoEvents()
            Dim strProductCode As String
            Dim strQry As String
            Dim strcriteria As String
            ' strcriteria names the level column that stock is compared with. It defaults to
            ' Min_Level when neither Max nor Opt is chosen. The same name is reused in Diff,
            ' Cost_Value, Retail_Value, the operator filter and the GROUP BY.
            If Me.optMax.Checked = True Then
                strcriteria = "Max_Level"
            ElseIf Me.OptOpt.Checked = True Then
                strcriteria = "Opt_Level"
            Else
                strcriteria = "Min_Level"
            End If
            If Me.chkProductGroup.Checked Then
                ' When grouping by attributes is requested, the attribute selection dialog is
                ' shown modally before the query runs.
                Dim objChangeAttributeGrouping As New frmAttributeSelection
                objChangeAttributeGrouping.ShowInTaskbar = False
                ModUtlGlobalFunctions.ApplyStyleSheet(objChangeAttributeGrouping, Me.Name, "Form")
                objChangeAttributeGrouping.ShowDialog()
                objChangeAttributeGrouping.Dispose()

            Else

                ' Clearing the selection here means no attributes are merged into the result or
                ' used for grouping.
                gstrSelectedAttribute = ""
            End If
            ModUtlGlobalFunctions.ShowProgressBar("", Me)

            Application.DoEvents()
            Application.DoEvents()

            ' This expression appears in both SELECT and GROUP BY. With summing or
            ' product_code_only it is the product number alone. Otherwise it joins the product
            ' number, size code and combination code, so "A1", "S" and "BLK" give "A1-S-BLK".
            If chkSum.Checked = True Or GetSystemConfigurationValue("product_code_only") = "True" Then
                strProductCode = " tblDefProducts.Product_number "
            Else
                strProductCode = " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code "
            End If

            Application.DoEvents()

            strQry = "SELECT     TOP 100 PERCENT  " & strProductCode & " AS Product_Code,  dbo.tblDefProducts.item_name AS item_name, "

            ' The size and colour name columns are selected only when chkSum is unchecked. The
            ' GROUP BY further down adds their fields under the same condition; the two must
            ' change together or the query becomes invalid.
            If chkSum.Checked = False Then
                strQry = strQry & "dbo.tblDefSizes.field_name AS sizename, dbo.tblDefCombinitions.field_name AS Colorname,  "
            End If

            Application.DoEvents()


            ' ClosingStock is the stock on hand, plus in-transit quantity when chkIntransit is
            ' checked. This expression is not aggregated, so it is repeated in the GROUP BY.
            strQry = strQry & " isnull(tblShopProductInventory.quantity,0) " & IIf(chkIntransit.Checked = True, " + ISNULL(strData.IntransQty, 0)", "") & " AS ClosingSTock, sum(tblDefProductInvLevelNBlock.min_level) Min,  " & _
                "sum(tblDefProductInvLevelNBlock.opt_level) Opt, sum(tblDefProductInvLevelNBlock.max_level) Max, sum(ISNULL(tblShopProductInventory.quantity, 0)) "

            If chkIntransit.Checked = True Then
                strQry = strQry & " + sum(ISNULL(strData.IntransQty, 0)) "
            End If
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()

            ' Diff is stock (plus in-transit) minus the chosen level. For example, quantity 12,
            ' in-transit 3 and Max_Level 20 give Diff = -5.
            strQry = strQry & " - sum(tblDefProductInvLevelNBlock." & strcriteria & ") AS Diff, (Convert(Decimal, (sum(ISNULL(tblShopProductInventory.quantity, 0)) "
            If chkIntransit.Checked = True Then
                strQry = strQry & " + sum(ISNULL(strData.IntransQty, 0)) "
            End If
            ' Cost_Value is Diff multiplied by the average cost price. With Diff = -5 and a cost
            ' of 4, the value is -20. Retail_Value below does the same with the product price.
            strQry = strQry & " - sum(tblDefProductInvLevelNBlock." & strcriteria & ")) * (tblProductItem.Avg_cost_Price))) as Cost_Value, "

            strQry = strQry & "(Convert(Decimal, (sum(ISNULL(tblShopProductInventory.quantity, 0))"
            If chkIntransit.Checked = True Then
                strQry = strQry & " + sum(ISNULL(strData.IntransQty, 0)) "
            End If
            ' Inside the subqueries, levels and inventory are each summed per item over the
            ' selected shops. The LEFT joins keep items that have levels but no inventory row, and
            ' ISNULL treats their quantity as 0. The INNER joins drop items that have no price,
            ' size or combination row. The in-transit subquery sums dispatched quantities on
            ' transfers that are not closed and are still awaited at a selected shop.
            strQry = strQry & " -  sum(tblDefProductInvLevelNBlock." & strcriteria & "))* (tblDefProductPrice.Product_Price))) As Retail_Value,dbo.tblProductItem.Product_Item_ID FROM         (select Product_Item_ID,sum(min_level) as min_level,sum(opt_Level) as opt_level, sum(max_level) as max_level from tblDefProductInvLevelNBlock where shop_id IN (" & Me.lstShopInfo.SelectedIDs & ") group by Product_Item_ID ) tblDefProductInvLevelNBlock Left Outer JOIN " & _
              "(SELECT     product_item_id, SUM(Quantity) AS Quantity FROM tblShopProductInventory  where shop_id IN (" & Me.lstShopInfo.SelectedIDs & ") group by Product_Item_ID) tblShopProductInventory ON   tblDefProductInvLevelNBlock.Product_Item_ID = tblShopProductInventory.Product_Item_ID INNER JOIN " & _
              "dbo.tblProductItem ON tblDefProductInvLevelNBlock.Product_Item_ID = dbo.tblProductItem.Product_Item_ID INNER JOIN dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id  INNER JOIN " & _
              "dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id INNER JOIN " & _
              "dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id INNER JOIN dbo.tblDefCombinitions ON " & _
              " dbo.tblProductItem.Combinition_ID = dbo.tblDefCombinitions.Combinition_id LEFT OUTER JOIN (SELECT     TOP 100 PERCENT dbo.tblStrItems.Product_Item_ID, SUM(dbo.tblStrItems.dispatch_quantity) " & _
                                    "                             AS IntransQty       FROM          dbo.tblStrs INNER JOIN " & _
                                    "                             dbo.tblStrItems ON dbo.tblStrs.str_id = dbo.tblStrItems.str_id INNER JOIN " & _
                                    "                             dbo.tblProductItem ON dbo.tblStrItems.Product_Item_ID = dbo.tblProductItem.Product_Item_ID INNER JOIN " & _
                                    "                             dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id INNER JOIN " & _
                                    "                             dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id INNER JOIN " & _
                                    "                             dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id" & _
                                    "       WHERE      (dbo.tblStrs.str_status <> 'Close') AND (dbo.tblStrs.dispatch_status = 'Dispatched') " & _
                                    "                              AND (dbo.tblStrs.receive_status = 'Awaited') AND (dbo.tblStrs.receive_shop_id IN (" & Me.lstShopInfo.SelectedIDs & ")) and  " & ctrlProductSelection.WhereString & _
                    "       GROUP BY dbo.tblStrItems.Product_Item_ID" & _
                    "       ORDER BY dbo.tblStrItems.Product_Item_ID) strData ON  dbo.tblProductItem.Product_Item_ID = strData.Product_Item_ID WHERE      " & Me.ctrlProductSelection.WhereString & " "
            ' Index 0 means no comparison. Any other entry's text is inserted as the SQL operator
            ' between the raw inventory quantity and the level. This test is in WHERE, so an item
            ' with no inventory row has a NULL quantity and does not pass it.
            If Me.cmbOperator.SelectedIndex > 0 Then
                strQry = strQry & "and tblShopProductInventory.quantity " & Me.cmbOperator.Text & "tblDefProductInvLevelNBlock." & strcriteria & " "
            End If
            ' Product_Item_ID is in the grouping, and both subqueries are already one row per
            ' item, so each group is a single item. Every unaggregated SELECT expression (the
            ' prices, ClosingStock and the per-row Diff) must be listed here.
            strQry = strQry & " GROUP BY " & strProductCode & ", dbo.tblDefProducts.item_name,dbo.tblProductItem.Product_Item_ID,  "
            If chkSum.Checked = False Then
                strQry = strQry & " dbo.tblDefSizes.field_name, dbo.tblDefCombinitions.field_name, dbo.tblDefCombinitions.field_code, "
            End If
            Application.DoEvents()
            strQry = strQry & "tblDefProductPrice.Product_Price ,isnull(tblShopProductInventory.quantity,0)" & IIf(chkIntransit.Checked = True, " + ISNULL(strData.IntransQty, 0)", "") & ", " & "ISNULL(tblShopProductInventory.quantity, 0) "
            If chkIntransit.Checked = True Then
                strQry = strQry & " + ISNULL(strData.IntransQty, 0) "
            End If
            Application.DoEvents()
            strQry = strQry & "  - tblDefProductInvLevelNBlock." & strcriteria & ",   dbo.tblDefProducts.sort_order, dbo.tblDefProducts.Product_number, tblProductItem.Avg_cost_Price"
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            ' The previous result is unbound before the new table is attached, so the grid does
            ' not keep showing old rows.
            Dim dt As DataTable = New DAL.AtsShopInventoryExceedingDal().GetRecords(strQry)
            Me.grdAllRecords.DataSource = Nothing
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Me.grdAllRecords.DataSource = Nothing

            If Len(gstrSelectedAttribute) > 0 Then
                Application.DoEvents()
                ' Attribute columns are merged by matching Product_Item_ID, so this has to run
                ' before that column is removed below.
                dt = MergeProductAttribute(dt, "Product_Item_ID", gstrSelectedAttribute)
            End If

            ' Product_Item_ID is only needed for the merge and is dropped so it is not shown.
            ' Because it is the last queried column, removing it does not shift the positions of
            ' the earlier columns.
            dt.Columns.Remove("Product_Item_ID")
            Me.grdAllRecords.DataSource = dt
            If Me.grdAllRecords.RecordCount > 0 Then
                Me.TabCategoryWiseSalesReport.SelectTab(Me.TabPgResult)
                Me.Cursor = Cursors.Default
                Application.DoEvents()
                ApplyGridSettings()
                Application.DoEvents()
                ' The handler is called directly with chkProductDetail as the sender, because it
                ' casts the sender to a CheckBox and switches on its name. This reapplies the
                ' name, size and colour visibility after ApplyGridSettings has hidden those
                ' columns.
                chkProductDetail_CheckedChanged(Me.chkProductDetail, Nothing)
                ModUtlGlobalFunctions.EndProgressBar(Me)
            Else
                ' The progress bar is ended on the empty-result path as well, and again in the
                ' Catch before rethrowing, so it is closed on every exit path.
                ModUtlGlobalFunctions.EndProgressBar(Me)
                ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgRecordNoFoundValidatin"))
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.EndProgressBar(Me)
            Throw ex
        End Try
    End Sub

#End Region

#Region "Events"

    Private Sub frmSalePersonWiseSalesReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Index 0 of the operator combo means no stock-versus-level filter in ShowResult.
            Me.cmbOperator.SelectedIndex = 0
            ' The security control list is loaded here, before ApplySecurity reads it at the end
            ' of this handler.
            Me.mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)
            Me.ctrlProductSelection.ConfigureControl()
            Me.lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            Me.lstShopInfo.ConfigureControl()
            Me.lstShopInfo.ShowMagnifierButton = True
            Me.lstShopInfo.ShowResetAllButton = True

            Me.cmbOperator.AccessibleDescription = "Text"
            ' The report template is given this form, the shop list and the product selection
            ' control. This happens after both controls are configured and before the template
            ' configures itself.
            UiCtrlReportTemplate1.Form = Me
            Me.UiCtrlReportTemplate1.ShopList = Me.lstShopInfo
            Me.UiCtrlReportTemplate1.Control = Me.ctrlProductSelection
            Me.UiCtrlReportTemplate1.ConfigureControl()
            Me.SetConfigurationBaseSetting()
            Me.ApplySecurity(EnumDataMode.NewNotSaved)


        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try


    End Sub

    Private Sub frmSalePersonWiseSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            ' This runs on every activation, not just the first, so the MDI shop combo state is
            ' set again each time the form comes to the front.
            ModUtlGlobalFunctions.SetShopComboOnMDI(False)
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' This single handler serves Exit, Cancel, New, Save, Delete and Update, and any of them
    ''' simply closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnCancel.Click, btnNew.Click, btnSave.Click, btnDelete.Click, btnUpdate.Click
        Me.Close()

    End Sub
    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click



    End Sub
    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try

            ' In VB the = comparison binds tighter than And, so this means Control held together
            ' with the X key. The shortcut respects btnExit being disabled.
            If e.Control And e.KeyCode = Keys.X Then
                If Me.btnExit.Enabled Then
                    Me.Close()
                End If
            End If

        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub frmSalePersonWiseSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try

            ' Validation must pass before ShowResult runs, since the query relies on non-empty
            ' shop and product selections. Any exception that ShowResult rethrows is shown by the
            ' Catch below.
            If IsValidate() = False Then Exit Sub

            ShowResult()

        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        Try

        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkProductDetail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        Try
            Dim chk As CheckBox = CType(sender, CheckBox)
            Select Case chk.Name
                Case chkProductDetail.Name
                    ' The name, size and colour columns follow the checkbox state.
                    grdAllRecords.RootTable.Columns(EnumGridDetail.ProductName).Visible = chk.Checked
                    grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = chk.Checked
                    grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = chk.Checked
                    ' Here the configuration value is compared case-insensitively. When it is
                    ' true, the size and colour columns stay hidden even if product detail is
                    ' checked.
                    If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
                        grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = False
                        grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = False
                    End If

            End Select
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            ' Template index 0 restores the defaults: no operator filter, Min level, no
            ' in-transit, no summing, and product detail taken from configuration.
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                Me.cmbOperator.SelectedIndex = 0
                Me.OptMin.Checked = True
                Me.chkIntransit.Checked = False
                Me.chkSum.Checked = False
                Me.chkProductDetail.Checked = IIf(CBool(GetSystemConfigurationValue("Product_Detail")) = True, True, False)
            Else
                ' Each saved setting is looked up by control name with Rows.Find, so tbl needs a
                ' primary key on that name. A missing row returns Nothing, and the resulting error
                ' is shown by the Catch.
                Me.cmbOperator.Text = tbl.Rows.Find(Me.cmbOperator.Name).Item("Key_Values")
                Me.OptMin.Checked = tbl.Rows.Find(Me.OptMin.Name).Item("Key_Values")
                Me.OptOpt.Checked = tbl.Rows.Find(Me.OptOpt.Name).Item("Key_Values")
                Me.optMax.Checked = tbl.Rows.Find(Me.optMax.Name).Item("Key_Values")
                Me.chkIntransit.Checked = tbl.Rows.Find(Me.chkIntransit.Name).Item("Key_Values")
                Me.chkSum.Checked = tbl.Rows.Find(Me.chkSum.Name).Item("Key_Values")
                Me.chkProductDetail.Checked = tbl.Rows.Find(Me.chkProductDetail.Name).Item("Key_Values")
            End If

        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkCostValue_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCostValue.CheckedChanged
        ' This shows or hides the cost column to match the checkbox. ApplyGridSettings also sets
        ' this checkbox, so the handler runs during grid setup too.
        If chkCostValue.Checked = False Then
            grdAllRecords.RootTable.Columns(EnumGridDetail.Cost_Value).Visible = False
        Else
            grdAllRecords.RootTable.Columns(EnumGridDetail.Cost_Value).Visible = True
        End If
    End Sub

    Private Sub chkRetailValue_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRetailValue.CheckedChanged
        ' This shows or hides the retail column to match the checkbox. ApplyGridSettings hides the
        ' column at setup only when the checkbox is unchecked.
        If chkRetailValue.Checked = True Then
            grdAllRecords.RootTable.Columns(EnumGridDetail.Retail_value).Visible = True
        Else
            grdAllRecords.RootTable.Columns(EnumGridDetail.Retail_value).Visible = False
        End If
    End Sub

#End Region
End Class
