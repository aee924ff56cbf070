' Handles two groups of events on the product definition form: the add buttons beside each
' attribute list, and the radio buttons that choose how VAT, sales tax and average cost are
' entered. Each add button first checks that the user may view the matching definition form, then
' opens a frmAddConfigValue dialog set up with a title, a target table and a parent ID. When the
' dialog returns OK, the cached list in gObjMyAppHashTable is rebuilt, filtered into a DataView
' and rebound to its combo, so the new value shows up without reloading the form. The radio
' handler resets the related text box to zero or to the current grid row's margin, formatted to
' gintAmountRound decimals, and adjusts MaxLength and the label.
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports Microsoft.ReportingServices.RdlExpressions.ExpressionHostObjectModel
Imports System.Globalization
Imports System.Math
Imports Utility
Imports Utility.SMSGlobalFunctions

#Region "Class"
Partial Public Class frmDefProduct
    Inherits System.Windows.Forms.Form


#Region " Configuration Controls Code "

    'Handles Add Config Button Click
    'Shows Ad Config Value form
    Private Sub AddConfigValue(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddCalSeason.Click, btnAddCategory.Click, btnAddSubCategory.Click, btnAddProdGroup.Click, btnAddProdVar1.Click, btnAddProdVar2.Click, btnAddSize.Click, btnAddCombination.Click, btnAddProdVar3.Click, btnAddProdVar4.Click, btnAddProdVar5.Click, btnAddLineItem.Click, btnAddTemplate.Click
        ' One handler serves all thirteen add buttons, and the button's Name picks the branch, so
        ' a button whose Name matches no Case falls through the Select Case and the click does
        ' nothing.
        Try
            ' The implicit cast of sender holds because only Button Click events are wired to this
            ' handler.
            Dim lobjButton As Button = sender
            Dim lobjAddConfigValue As New frmAddConfigValue()
            ' This variable receives copies of cached tables, so later edits such as the Rows(0)
            ' change never reach the shared cache in gObjMyAppHashTable.
            Dim ldtbLineItemList As New DataTable
            Dim dvwProductAttributeList As DataView
            Dim lblnCanUserViewOption As Boolean

            Select Case lobjButton.Name
                Case "btnAddLineItem"
                    lobjAddConfigValue.FormTitle = "Add Line Item"
                    ' LineItemID 0 is passed for lists that are not scoped to a line item;
                    ' branches for scoped lists pass the selected parent ID instead.
                    lobjAddConfigValue.TableName = "tblDefLineItems"
                    lobjAddConfigValue.LineItemID = 0
                    ' The permission check runs before ShowDialog, so a user without view rights
                    ' on the matching definition form gets gstrMsgRightToViewOption and the dialog
                    ' never opens; every branch repeats this order.
                    lblnCanUserViewOption = CanUserViewThisForm(frmDefLineItem.Name, True)
                    If lblnCanUserViewOption = False Then
                        Call ShowValidationMessage(gstrMsgRightToViewOption)
                        Exit Sub
                    End If
                    ' The dialog is styled using the definition form's Name and the "Form"
                    ' argument, so each add dialog matches the screen for the table it writes to.
                    ApplyStyleSheet(lobjAddConfigValue, frmDefLineItem.Name, "Form")

                    If lobjAddConfigValue.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        AddLineItemListToHashTable()
                        AddSizeListToHashTable()
                        AddCombinitionListToHashTable()
                        ' The cached table is copied before filtering, so the DataView bound to
                        ' ddlLineItem is not built on the shared cache.
                        ldtbLineItemList = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.LineItemList.ToString), DataTable).Copy()
                        ' The filter drops the row whose Line Item ID is 0; for example, rows with
                        ' IDs 0, 3 and 7 leave only 3 and 7 in the combo.
                        dvwProductAttributeList = GetFilterDataFromDataTable(ldtbLineItemList, "[Line Item ID]<> 0", "")

                        ' DisplayMember and ValueMember are set before DataSource, so the combo
                        ' binds once with the right columns; every combo below follows the same
                        ' order.
                        ddlLineItem.DisplayMember = "Line Item Name"
                        ddlLineItem.ValueMember = "Line Item ID"
                        ddlLineItem.DataSource = dvwProductAttributeList

                        ddlLineItem.Focus()
                    End If
                Case "btnAddTemplate"
                    lobjAddConfigValue.FormTitle = "Add Product Template"
                    lobjAddConfigValue.TableName = "tblDefTemplate"
                    ' The template is tied to the line item currently selected, so
                    ' ddlLineItem.SelectedValue must already hold a line item ID when this button
                    ' is clicked.
                    lobjAddConfigValue.LineItemID = ddlLineItem.SelectedValue
                    lblnCanUserViewOption = CanUserViewThisForm(frmDefTemplate.Name, True)
                    If lblnCanUserViewOption = False Then
                        Call ShowValidationMessage(gstrMsgRightToViewOption)
                        Exit Sub
                    End If
                    ApplyStyleSheet(lobjAddConfigValue, frmDefTemplate.Name, "Form")

                    If lobjAddConfigValue.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    End If
                Case "btnAddCalSeason"
                    lobjAddConfigValue.FormTitle = "Add Calendar Season"
                    lobjAddConfigValue.TableName = "tblDefCalendarSeasons"
                    lobjAddConfigValue.LineItemID = 0
                    lblnCanUserViewOption = CanUserViewThisForm(frmDefCalendarSeason.Name, True)
                    If lblnCanUserViewOption = False Then
                        Call ShowValidationMessage(gstrMsgRightToViewOption)
                        Exit Sub
                    End If
                    ApplyStyleSheet(lobjAddConfigValue, frmDefCalendarSeason.Name, "Form")

                    If lobjAddConfigValue.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        AddCalendarSeasonListToHashTable()
                        ' The empty filter keeps every row; here the cached table is filtered
                        ' directly, without the copy taken in the line item branch.
                        dvwProductAttributeList = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.CalendarSeasonList.ToString), "", "")
                        ddlCalSeason.DisplayMember = "Calendar Season Name"
                        ddlCalSeason.ValueMember = "Calendar Season ID"
                        ddlCalSeason.DataSource = dvwProductAttributeList
                        ddlCalSeason.Focus()
                    End If
                Case "btnAddProdVar4"
                    ' The caption comes from system configuration, so it follows whatever label
                    ' the installation gives this attribute; for example, a configured value of
                    ' Gender gives "Add Gender".
                    lobjAddConfigValue.FormTitle = "Add " & GetSystemConfigurationValue("Product Gender")
                    lobjAddConfigValue.TableName = "cboProductGender"
                    lobjAddConfigValue.LineItemID = 0
                    lblnCanUserViewOption = CanUserViewThisForm(frmDefProductVariable4.Name, True)
                    If lblnCanUserViewOption = False Then
                        Call ShowValidationMessage(gstrMsgRightToViewOption)
                        Exit Sub
                    End If
                    ApplyStyleSheet(lobjAddConfigValue, frmDefProductVariable4.Name, "Form")
                    ' Text is assigned after ApplyStyleSheet, so this configured caption is the
                    ' one left on the dialog whatever the styling set before it.
                    lobjAddConfigValue.Text = "Add " & GetSystemConfigurationValue("Product Gender")
                    If lobjAddConfigValue.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        AddProductVariable4ListToHashTable()
                        dvwProductAttributeList = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.ProductGenderList.ToString), "", "")
                        ' The display column name is built from the same configured label plus "
                        ' Name", so the cached table must contain a column with exactly that name,
                        ' while ValueMember stays a fixed column name.
                        ddlProductVariable4.DisplayMember = GetSystemConfigurationValue("Product Gender") & " Name"
                        ddlProductVariable4.ValueMember = "ProductVariable4 ID"
                        ddlProductVariable4.DataSource = dvwProductAttributeList
                        ddlProductVariable4.Focus()
                    End If
                Case "btnAddProdVar5"
                    lobjAddConfigValue.FormTitle = "Add " & GetSystemConfigurationValue("Value Addition")
                    lobjAddConfigValue.TableName = "tblDefProductValueAdditionBy"
                    lobjAddConfigValue.LineItemID = 0
                    lblnCanUserViewOption = CanUserViewThisForm(frmDefProductVariable5.Name, True)
                    If lblnCanUserViewOption = False Then
                        Call ShowValidationMessage(gstrMsgRightToViewOption)
                        Exit Sub
                    End If
                    ApplyStyleSheet(lobjAddConfigValue, frmDefProductVariable5.Name, "Form")
                    lobjAddConfigValue.Text = "Add " & GetSystemConfigurationValue("Value Addition")
                    If lobjAddConfigValue.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        AddProductVariable5ListToHashTable()
                        ' This branch copies the cached table before filtering, unlike the other
                        ' variable 3 and 4 branches.
                        dvwProductAttributeList = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.ProductValueAdditionByList.ToString), DataTable).Copy(), "", "")
                        ddlProductVariable5.DisplayMember = GetSystemConfigurationValue("Value Addition") & " Name"
                        ddlProductVariable5.ValueMember = "ProductVariable5 ID"
                        ddlProductVariable5.DataSource = dvwProductAttributeList
                        ddlProductVariable5.Focus()
                    End If
                Case "btnAddProdVar3"
                    lobjAddConfigValue.FormTitle = "Add " & GetSystemConfigurationValue("Life Type")
                    lobjAddConfigValue.TableName = "cboProductLifeType"
                    lobjAddConfigValue.LineItemID = 0
                    lblnCanUserViewOption = CanUserViewThisForm(frmDefProdcutVariable3.Name, True)
                    If lblnCanUserViewOption = False Then
                        Call ShowValidationMessage(gstrMsgRightToViewOption)
                        Exit Sub
                    End If
                    ApplyStyleSheet(lobjAddConfigValue, frmDefProdcutVariable3.Name, "Form")
                    lobjAddConfigValue.Text = "Add " & GetSystemConfigurationValue("Life Type")
                    If lobjAddConfigValue.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        AddProductVariable3ListToHashTable()
                        dvwProductAttributeList = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.ProductLifeTypeList.ToString), "", "")
                        ddlProductVariable3.DisplayMember = GetSystemConfigurationValue("Life Type") & " Name"
                        ddlProductVariable3.ValueMember = "ProductVariable3 ID"
                        ddlProductVariable3.DataSource = dvwProductAttributeList
                        ddlProductVariable3.Focus()
                    End If
                Case "btnAddCategory"
                    lobjAddConfigValue.FormTitle = "Add Category"
                    lobjAddConfigValue.TableName = "tblDefCategory"
                    ' The new category is scoped to the selected line item through LineItemID.
                    lobjAddConfigValue.LineItemID = ddlLineItem.SelectedValue
                    lblnCanUserViewOption = CanUserViewThisForm(frmDefCategory.Name, True)
                    If lblnCanUserViewOption = False Then
                        Call ShowValidationMessage(gstrMsgRightToViewOption)
                        Exit Sub
                    End If
                    ApplyStyleSheet(lobjAddConfigValue, frmDefCategory.Name, "Form")
                    If lobjAddConfigValue.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        AddCategoryListToHashTable()
                        ldtbLineItemList = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.MappedLineItemAndCategoryList.ToString), DataTable).Copy()
                        ' Row 0 of the copy takes the selected line item ID so it passes the
                        ' filter below and stays first in the combo; with SelectedValue 4 the
                        ' expression becomes [Line Item ID] = 4, and row 0 plus the categories
                        ' mapped to line item 4 remain. An empty mapped table makes Rows(0) throw,
                        ' and the Catch reports it.
                        ldtbLineItemList.Rows(0).Item("Line Item ID") = ddlLineItem.SelectedValue
                        ' SelectedValue is concatenated unquoted into the filter expression, so it
                        ' must be numeric for the expression to parse.
                        dvwProductAttributeList = GetFilterDataFromDataTable(ldtbLineItemList, "[Line Item ID] = " & ddlLineItem.SelectedValue, "")
                        ddlCategory.DisplayMember = "Category Name"
                        ddlCategory.ValueMember = "Category ID"
                        ddlCategory.DataSource = dvwProductAttributeList
                        ddlCategory.Focus()

                    End If
                Case "btnAddSubCategory"
                    ' Index 0 is taken to mean that no category is chosen, and the dialog stays
                    ' closed until a real category is picked.
                    If ddlCategory.SelectedIndex = 0 Then
                        Call ShowValidationMessage(GetMessageString("gMsgSelectCategory"))
                        Exit Sub
                    End If
                    lobjAddConfigValue.FormTitle = "Add Sub Category"
                    lobjAddConfigValue.TableName = "tblDefDefects"
                    ' LineItemID carries the selected category ID here, not a line item ID.
                    lobjAddConfigValue.LineItemID = ddlCategory.SelectedValue
                    lblnCanUserViewOption = CanUserViewThisForm(frmDefSubCategory.Name, True)
                    If lblnCanUserViewOption = False Then
                        Call ShowValidationMessage(gstrMsgRightToViewOption)
                        Exit Sub
                    End If
                    ApplyStyleSheet(lobjAddConfigValue, frmDefSubCategory.Name, "Form")
                    If lobjAddConfigValue.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        AddSubCategoryListToHashTable()
                        ' Keeps the sub categories of the selected category plus the row with
                        ' SubCategory ID 0; with category 5 the expression is [Category ID] = 5 Or
                        ' [SubCategory ID] =  0. This filter runs on the cached table itself, not
                        ' on a copy.
                        dvwProductAttributeList = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.SubCategoryList.ToString), "[Category ID] = " & ddlCategory.SelectedValue & " Or [SubCategory ID] =  0", "")
                        ddlSubCategory.DisplayMember = "SubCategory Name"
                        ddlSubCategory.ValueMember = "SubCategory ID"
                        ddlSubCategory.DataSource = dvwProductAttributeList
                        ddlSubCategory.Focus()
                    End If
                Case "btnAddProdGroup"
                    lobjAddConfigValue.FormTitle = "Add Product Group"
                    lobjAddConfigValue.TableName = "tblDefProductGroups"
                    ' Product groups, both configured product variables 1 and 2, sizes and
                    ' combinations are all scoped to the selected line item, like categories.
                    lobjAddConfigValue.LineItemID = ddlLineItem.SelectedValue
                    lblnCanUserViewOption = CanUserViewThisForm(frmDefProductGroups.Name, True)
                    If lblnCanUserViewOption = False Then
                        Call ShowValidationMessage(gstrMsgRightToViewOption)
                        Exit Sub
                    End If
                    ApplyStyleSheet(lobjAddConfigValue, frmDefProductGroups.Name, "Form")

                    If lobjAddConfigValue.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        AddProductGroupListToHashTable()
                        ldtbLineItemList = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.MappedLineItemAndProductGroupList.ToString), DataTable).Copy()
                        ' Same step as in the category branch: row 0 of the copy takes the
                        ' selected line item ID so that it survives the line item filter.
                        ldtbLineItemList.Rows(0).Item("Line Item ID") = ddlLineItem.SelectedValue
                        dvwProductAttributeList = GetFilterDataFromDataTable(ldtbLineItemList, "[Line Item ID] = " & ddlLineItem.SelectedValue, "")
                        ddlProductGroup.DisplayMember = "Product Group Name"
                        ddlProductGroup.ValueMember = "Product Group ID"
                        ddlProductGroup.DataSource = dvwProductAttributeList
                        ddlProductGroup.Focus()
                    End If
                Case "btnAddProdVar1"
                    lobjAddConfigValue.FormTitle = "Add " & GetSystemConfigurationValue("Age Group")
                    lobjAddConfigValue.TableName = "tblDefAgeGroups"
                    lobjAddConfigValue.LineItemID = ddlLineItem.SelectedValue
                    lblnCanUserViewOption = CanUserViewThisForm(frmProductVariable1.Name, True)
                    If lblnCanUserViewOption = False Then
                        Call ShowValidationMessage(gstrMsgRightToViewOption)
                        Exit Sub
                    End If
                    ApplyStyleSheet(lobjAddConfigValue, frmProductVariable1.Name, "Form")
                    lobjAddConfigValue.Text = "Add " & GetSystemConfigurationValue("Age Group")
                    If lobjAddConfigValue.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        AddProductVariable1ListToHashTable()
                        ldtbLineItemList = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.MappedLineItemAndAgeGroupList.ToString), DataTable).Copy()
                        ' Row 0 is rewritten on the copy only, so the cached age group list keeps
                        ' its own value in that row.
                        ldtbLineItemList.Rows(0).Item("Line Item ID") = ddlLineItem.SelectedValue
                        dvwProductAttributeList = GetFilterDataFromDataTable(ldtbLineItemList, "[Line Item ID] = " & ddlLineItem.SelectedValue, "")
                        ddlProductVariable1.DisplayMember = GetSystemConfigurationValue("Age Group") & " Name"
                        ddlProductVariable1.ValueMember = "ProductVariable1 ID"
                        ddlProductVariable1.DataSource = dvwProductAttributeList
                        ddlProductVariable1.Focus()
                    End If
                Case "btnAddProdVar2"
                    lobjAddConfigValue.FormTitle = "Add " & GetSystemConfigurationValue("Packaging Type")
                    lobjAddConfigValue.TableName = "tblDefPackagingCodes"
                    lobjAddConfigValue.LineItemID = ddlLineItem.SelectedValue
                    lblnCanUserViewOption = CanUserViewThisForm(frmDefProductVariable2.Name, True)
                    If lblnCanUserViewOption = False Then
                        Call ShowValidationMessage(gstrMsgRightToViewOption)
                        Exit Sub
                    End If
                    ApplyStyleSheet(lobjAddConfigValue, frmDefProductVariable2.Name, "Form")
                    lobjAddConfigValue.Text = "Add " & GetSystemConfigurationValue("Packaging Type")
                    If lobjAddConfigValue.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        AddProductVariable2ListToHashTable()
                        ldtbLineItemList = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.MappedLineItemAndPackagingCodeList.ToString), DataTable).Copy()
                        ' As above, the row 0 rewrite must come before filtering, or that row
                        ' would drop out unless it already matched the selected line item.
                        ldtbLineItemList.Rows(0).Item("Line Item ID") = ddlLineItem.SelectedValue
                        dvwProductAttributeList = GetFilterDataFromDataTable(ldtbLineItemList, "[Line Item ID] = " & ddlLineItem.SelectedValue, "")
                        ddlProductVariable2.DisplayMember = GetSystemConfigurationValue("Packaging Type") & " Name"
                        ddlProductVariable2.ValueMember = "ProductVariable2 ID"
                        ddlProductVariable2.DataSource = dvwProductAttributeList
                        ddlProductVariable2.Focus()
                    End If
                Case "btnAddSize"
                    lobjAddConfigValue.FormTitle = "Add Size"
                    lobjAddConfigValue.TableName = "tblDefSizes"
                    lobjAddConfigValue.LineItemID = ddlLineItem.SelectedValue
                    lblnCanUserViewOption = CanUserViewThisForm(frmDefSizes.Name, True)
                    If lblnCanUserViewOption = False Then
                        Call ShowValidationMessage(gstrMsgRightToViewOption)
                        Exit Sub
                    End If
                    ApplyStyleSheet(lobjAddConfigValue, frmDefSizes.Name, "Form")
                    If lobjAddConfigValue.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        AddSizeListToHashTable()
                        ' Instead of rebinding here, the size list is refreshed through
                        ' FillCombos("Size"), and focus moves to grdSizes rather than to a combo.
                        FillCombos("Size")
                        grdSizes.Focus()
                    End If
                Case "btnAddCombination"
                    lobjAddConfigValue.FormTitle = "Add Combination"
                    lobjAddConfigValue.TableName = "tblDefCombinitions"
                    lobjAddConfigValue.LineItemID = ddlLineItem.SelectedValue
                    lblnCanUserViewOption = CanUserViewThisForm(frmDefCombinitions.Name, True)
                    If lblnCanUserViewOption = False Then
                        Call ShowValidationMessage(gstrMsgRightToViewOption)
                        Exit Sub
                    End If
                    ApplyStyleSheet(lobjAddConfigValue, frmDefCombinitions.Name, "Form")
                    If lobjAddConfigValue.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        AddCombinitionListToHashTable()
                        ' Combinations are refreshed the same way as sizes, through FillCombos,
                        ' with focus on grdCombinations.
                        FillCombos("Combination")
                        grdCombinations.Focus()
                    End If
            End Select

        Catch ex As Exception
            ' Any exception in a branch, such as Rows(0) on an empty cached table, is shown
            ' through ShowErrorMessage with its message, and the click ends there.
            Call ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region
#Region "IGeneral Implementation"

#Region "Radio Button Control Code"

    ''' <summary>
    ''' Shared by six radio buttons. Checked is never read, so a button's branch runs both when it
    ''' gains and when it loses the check, and both runs reset its text box.
    ''' </summary>
    Private Sub optVATPercentage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optVATPercentage.CheckedChanged, optVATValue.CheckedChanged, optSTatRetailPrice.CheckedChanged, optSTatPurchasePrice.CheckedChanged, optPercentageCost.CheckedChanged, optFixedCost.CheckedChanged

        ' Handles Radio Buttons Check Changed and manages string and numeral input accordingly.
        Dim lobjRadioButton As RadioButton
        Try
            lobjRadioButton = sender
            If lobjRadioButton.Name = "optSTatPurchasePrice" Or lobjRadioButton.Name = "optSTatRetailPrice" Then
                ' Either sales tax basis resets txtSalesTax to zero in the amount format: with
                ' gintAmountRound 0 the mask is ###,###,##0 and shows 0; with 2 it is
                ' ###,###,##0.00 and shows 0.00.
                txtSalesTax.Text = Format(Math.Round(0, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0")))
            ElseIf lobjRadioButton.Name = "optVATPercentage" Then
                ' Percentage entry allows 7 characters and value entry 8, so switching the VAT
                ' basis changes the length limit as well as clearing the old figure.
                txtVAT.MaxLength = 7
                txtVAT.Text = Format(Math.Round(0, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0")))
            ElseIf lobjRadioButton.Name = "optVATValue" Then
                txtVAT.MaxLength = 8
                txtVAT.Text = Format(Math.Round(0, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0")))
            ElseIf lobjRadioButton.Name = "optFixedCost" And GrdAllRecords.RowCount > 0 Then
                txtAvgCost.MaxLength = 8
                lblAverageCost.Text = "Average Cost"
                ' The current row's ProductMargin is shown only when it is non-null, non-zero and
                ' AverageCostPercentageFlag is 1, which pairs flag 1 with fixed cost; any other
                ' case shows a formatted zero.
                If IIf(IsDBNull(GrdAllRecords.GetRow.Cells.Item(DefProductColumns.ProductMargin).Value), 0, GrdAllRecords.GetRow.Cells.Item(DefProductColumns.ProductMargin).Value) <> 0 And GrdAllRecords.GetRow.Cells.Item(DefProductColumns.AverageCostPercentageFlag).Value = 1 Then
                    txtAvgCost.Text = Format(Math.Round(GrdAllRecords.GetRow.Cells.Item(DefProductColumns.ProductMargin).Value, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0")))
                Else
                    txtAvgCost.Text = Format(Math.Round(0, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0")))
                End If
            ElseIf lobjRadioButton.Name = "optPercentageCost" And GrdAllRecords.RowCount > 0 Then
                ' Flag 2 pairs with percentage cost, so a margin stored under the fixed cost flag
                ' is not carried over as a percentage.
                If IIf(IsDBNull(GrdAllRecords.GetRow.Cells.Item(DefProductColumns.ProductMargin).Value), 0, GrdAllRecords.GetRow.Cells.Item(DefProductColumns.ProductMargin).Value) <> 0 And GrdAllRecords.GetRow.Cells.Item(DefProductColumns.AverageCostPercentageFlag).Value = 2 Then
                    txtAvgCost.Text = Format(Math.Round(GrdAllRecords.GetRow.Cells.Item(DefProductColumns.ProductMargin).Value, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0")))
                Else
                    txtAvgCost.Text = Format(Math.Round(0, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0")))
                End If
                ' Margins above 99 are cleared: a margin of 150 with gintAmountRound 2 formats as
                ' 150.00, Val gives 150, and the box resets to 0, while 25.5 shows as 25.50 and
                ' stays.
                If (Val(txtAvgCost.Text) > 99) Then
                    txtAvgCost.Text = "0"
                End If
                ' Only this branch enables txtAvgCost; the fixed cost branch changes MaxLength and
                ' the label but leaves Enabled as it was.
                txtAvgCost.MaxLength = 7
                lblAverageCost.Text = "Profit Margin"
                txtAvgCost.Enabled = True
            End If

        Catch ex As Exception
            ' Any exception while reading the grid row or formatting is shown as a message, and
            ' the text boxes keep whatever was set before it.
            Call ShowErrorMessage(ex.Message)
        End Try

    End Sub

#End Region

#End Region
End Class
#End Region
