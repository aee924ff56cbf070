' Builds a shop inventory report that pivots per-item stock rows into one row per product and
' colour, with a block of quantity, retail and cost columns for each size of the chosen line item,
' and shows it in a Janus GridEX grid. Generating the report runs ShowResult, which validates the
' selections, builds and runs the SQL, pivots the result with AddSizes, can merge product
' attributes, binds the table and calls ApplyGridSettings. ApplyGridSettings depends on the layout
' the pivot produces: eleven leading columns matching EnumGridDetail, then five columns per size,
' then Total Qty and Total Value, with the selected attribute count taken off the end using the
' shared gstrSelectedAttribute list. The price, cost, product-detail and hide-zero controls change
' column visibility and then re-run ApplyGridSettings, so that method must stay correct when
' called repeatedly on an already bound grid.
Imports Utility
Imports System
Imports System.Text
Imports Janus.Windows.GridEX
Imports System.Collections
Imports Model.Methods.clsFilters
''' <summary>
''' Report data lives only in the DataTable bound to grdAllRecords; ApplyGridSettings and
''' chkHideZero_CheckedChanged read it back through grdAllRecords.DataSource instead of keeping
''' their own copy.
''' </summary>
Public Class frmShopInventoryMatrix
    Implements IGeneral

    ''' <summary>
    ''' Security control names for this form, loaded in the Load handler before ApplySecurity runs;
    ''' a missing key means the matching grid-bar button stays disabled.
    ''' </summary>
    Dim mobjControlList As Collections.Specialized.NameValueCollection
    Dim strQry As String = String.Empty
    ''' <summary>
    ''' Column count of the pivoted table from AddSizes, less the removed Product_Item_ID column;
    ''' ApplyGridSettings uses it as the upper bound of its size-column loop, so it must be set
    ''' before that method runs on a new result.
    ''' </summary>
    Dim intColCount As Integer
    Dim dtReport As DataTable
    ''' <summary>
    ''' Positions of the fixed leading grid columns, in the order the query selects them
    ''' (Retail_Price is the query's Price, Closing_Inv its ClosingInv). The member count, 11, is
    ''' also the index where the first size block starts once Product_Item_ID has been removed.
    ''' </summary>
    Private Enum EnumGridDetail
        Product_Code
        Product_Name
        Size
        Colour
        Quantity
        Retail_Price
        Retail_Value
        Cost_Price
        Cost_Value
        Difference
        Closing_Inv
    End Enum




#Region "IGeneral Implementation"

    Public Sub SetButtonImages() Implements Utility.IGeneral.SetButtonImages

    End Sub

    ''' <summary>
    ''' Called once from the Load handler to set up the shop picker that IsValidate and the
    ''' inventory query both read.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillCombos
        Try

            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.ShowResetAllButton = True
            lstShopInfo.ConfigureControl()


            ' Runs only after ConfigureControl so it works on the fully configured shop list.
            ModUtlGlobalFunctions.proEnableShops(lstShopInfo)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.IGeneral.GetAllRecords
    End Sub
    ''' <summary>
    ''' Formats, totals, captions and shows or hides columns on the bound grid, and sets the Total
    ''' Qty and Total Value expressions on the underlying DataTable. Worked layout with two sizes S
    ''' and M and no attributes: columns 0-10 fixed, S at 11-15, M at 16-20, Total Qty at 21, Total
    ''' Value at 22, so 23 columns. Every step can be repeated without harm: renamed captions no
    ''' longer match the suffixes, expressions and groups are rebuilt from scratch.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplyGridSettings
        Try
            Dim dtData As DataTable
            Dim arrAttribute() As String
            Dim intStart As Integer
            Dim strRetailValue As String
            Dim strCostValue As String
            Dim intValueColIndex As Integer
            Dim intHideColumnStartAtColIndex As Integer
            Dim intColIndex As Integer
            Dim intCostValueColIndex As Integer
            Dim indexCnt As Integer
            Dim indexNum As Integer


            ' The fixed quantity and value columns are given totals and formats here even though
            ' the lines below hide them.
            grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.Retail_Value).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.Closing_Inv).AggregateFunction = AggregateFunction.Sum
            ' Quantity format from the global rounding setting: gintQtyRound 0 gives
            ' "###,###,##0", gintQtyRound 2 gives "###,###,##0.00". The same pattern with
            ' gintAmountRound is used for every money column.
            grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).FormatString = IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintQtyRound, "0"))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).TotalFormatString = IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintQtyRound, "0"))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Closing_Inv).FormatString = IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintQtyRound, "0"))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Closing_Inv).TotalFormatString = IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintQtyRound, "0"))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Retail_Value).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintAmountRound, "0"))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Retail_Value).TotalFormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintAmountRound, "0"))
            ' Hides every fixed column except Product_Code, Colour and Product_Name, whose
            ' visibility is set from chkProductDetail near the end.
            grdAllRecords.RootTable.Columns(EnumGridDetail.Closing_Inv).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridDetail.Cost_Price).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridDetail.Cost_Value).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridDetail.Difference).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridDetail.Retail_Price).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridDetail.Retail_Value).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = False

            ' indexNum is the number of selected attributes, for example 2 for "Brand,Season", and
            ' 0 when none are selected; every loop bound below subtracts it from the end of the
            ' column list.
            If Len(gstrSelectedAttribute) > 0 Then
                arrAttribute = gstrSelectedAttribute.Split(",")
            End If

            If arrAttribute Is Nothing Then
                indexNum = 0
            Else
                arrAttribute = gstrSelectedAttribute.Split(",")
                indexNum = arrAttribute.Length
            End If

            ' intStart is 11, the first quantity column of the first size block.
            intStart = [Enum].GetValues(GetType(EnumGridDetail)).Length
            ' With the two-size example this runs from 11 to 23 - 1 = 22, so it covers the size
            ' blocks and both total columns; all of them get quantity formatting and Sum here, and
            ' the later steps override the money and price columns.
            For intColIndex = intStart To intColCount - (1 + indexNum)
                grdAllRecords.RootTable.Columns(intColIndex).FormatString = IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintQtyRound, "0"))
                grdAllRecords.RootTable.Columns(intColIndex).TotalFormatString = IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintQtyRound, "0"))
                grdAllRecords.RootTable.Columns(intColIndex).AggregateFunction = AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(intColIndex).TextAlignment = TextAlignment.Far


                ' Column captions start out equal to the DataTable names, such as "SR-Price"; they
                ' are shortened to the same four captions for every size, and the option handlers
                ' later find price columns only by these exact shortened captions.
                If Strings.Right(grdAllRecords.RootTable.Columns(intColIndex).Caption, 7) = "R-Price" Then
                    grdAllRecords.RootTable.Columns(intColIndex).Caption = "R. Price"
                End If

                If Strings.Right(grdAllRecords.RootTable.Columns(intColIndex).Caption, 7) = "R-Value" Then
                    grdAllRecords.RootTable.Columns(intColIndex).Caption = "R. Val"
                End If


                If Strings.Right(grdAllRecords.RootTable.Columns(intColIndex).Caption, 10) = "Cost-Price" Then
                    grdAllRecords.RootTable.Columns(intColIndex).Caption = "Cst. Price"
                End If

                If Strings.Right(grdAllRecords.RootTable.Columns(intColIndex).Caption, 10) = "Cost-Value" Then
                    grdAllRecords.RootTable.Columns(intColIndex).Caption = "Cst. Value"
                End If
                If chkShowPrice.Checked = True Then

                    If optRetail.Checked = True Then
                        If Strings.Right(grdAllRecords.RootTable.Columns(intColIndex).Caption, 10) = "Cost-Price" Then
                            grdAllRecords.RootTable.Columns(intColIndex).Visible = False
                        End If
                        If Strings.Right(grdAllRecords.RootTable.Columns(intColIndex).Caption, 10) = "Cost-Value" Then
                            grdAllRecords.RootTable.Columns(intColIndex).Visible = False
                        End If

                        If Strings.Right(grdAllRecords.RootTable.Columns(intColIndex).Caption, 7) = "R-Price" Then
                            grdAllRecords.RootTable.Columns(intColIndex).Visible = True
                        End If
                        If Strings.Right(grdAllRecords.RootTable.Columns(intColIndex).Caption, 7) = "R-Value" Then
                            grdAllRecords.RootTable.Columns(intColIndex).Visible = True
                        End If
                    ElseIf optCost.Checked = True Then
                        If Strings.Right(grdAllRecords.RootTable.Columns(intColIndex).Caption, 10) = "Cost-Price" Then
                            grdAllRecords.RootTable.Columns(intColIndex).Visible = True
                        End If
                        If Strings.Right(grdAllRecords.RootTable.Columns(intColIndex).Caption, 10) = "Cost-Value" Then
                            grdAllRecords.RootTable.Columns(intColIndex).Visible = True
                        End If

                        If Strings.Right(grdAllRecords.RootTable.Columns(intColIndex).Caption, 7) = "R-Price" Then
                            grdAllRecords.RootTable.Columns(intColIndex).Visible = False
                        End If
                        If Strings.Right(grdAllRecords.RootTable.Columns(intColIndex).Caption, 7) = "R-Value" Then
                            grdAllRecords.RootTable.Columns(intColIndex).Visible = False
                        End If

                    Else
                        If Strings.Right(grdAllRecords.RootTable.Columns(intColIndex).Caption, 10) = "Cost-Price" Then
                            grdAllRecords.RootTable.Columns(intColIndex).Visible = False
                        End If
                        If Strings.Right(grdAllRecords.RootTable.Columns(intColIndex).Caption, 10) = "Cost-Value" Then
                            grdAllRecords.RootTable.Columns(intColIndex).Visible = False
                        End If

                        If Strings.Right(grdAllRecords.RootTable.Columns(intColIndex).Caption, 7) = "R-Price" Then
                            grdAllRecords.RootTable.Columns(intColIndex).Visible = False
                        End If
                        If Strings.Right(grdAllRecords.RootTable.Columns(intColIndex).Caption, 7) = "R-Value" Then
                            grdAllRecords.RootTable.Columns(intColIndex).Visible = False
                        End If
                    End If

                Else

                    ' With prices switched off, all four renamed price and value captions are
                    ' hidden, leaving only the per-size quantity columns visible in each block.
                    If grdAllRecords.RootTable.Columns(intColIndex).Caption = "Cst. Price" Then
                        grdAllRecords.RootTable.Columns(intColIndex).Visible = False
                    End If

                    If grdAllRecords.RootTable.Columns(intColIndex).Caption = "Cst. Value" Then
                        grdAllRecords.RootTable.Columns(intColIndex).Visible = False
                    End If

                    If grdAllRecords.RootTable.Columns(intColIndex).Caption = "R. Price" Then
                        grdAllRecords.RootTable.Columns(intColIndex).Visible = False
                    End If

                    If grdAllRecords.RootTable.Columns(intColIndex).Caption = "R. Val" Then
                        grdAllRecords.RootTable.Columns(intColIndex).Visible = False
                    End If
                End If
            Next

            ' Starts at 12, the R-Price column of the first block, and steps 5 to each block's
            ' R-Price; with the example it visits 12, 17 and 22, where 22 is Total Value.
            intValueColIndex = [Enum].GetValues(GetType(EnumGridDetail)).Length + 1
            For intColIndex = intValueColIndex To intColCount - (1 + indexNum) Step 5
                grdAllRecords.RootTable.Columns(intColIndex).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintAmountRound, "0"))
                grdAllRecords.RootTable.Columns(intColIndex).TotalFormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintAmountRound, "0"))
                ' Unit prices must not be summed, so R-Price (here) and Cost-Price (the +2 column)
                ' get no aggregate while R-Value and Cost-Value keep the Sum set by the first
                ' loop.
                grdAllRecords.RootTable.Columns(intColIndex).AggregateFunction = AggregateFunction.None

                ' When the step lands on Total Value, intColIndex + 1 is past the last column and
                ' the lookup throws; the empty catch lets the loop end without failing the whole
                ' method.
                Try

                    grdAllRecords.RootTable.Columns(intColIndex + 1).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintAmountRound, "0"))
                    grdAllRecords.RootTable.Columns(intColIndex + 1).TotalFormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintAmountRound, "0"))

                    grdAllRecords.RootTable.Columns(intColIndex + 2).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintAmountRound, "0"))
                    grdAllRecords.RootTable.Columns(intColIndex + 2).TotalFormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintAmountRound, "0"))
                    grdAllRecords.RootTable.Columns(intColIndex + 2).AggregateFunction = AggregateFunction.None

                    grdAllRecords.RootTable.Columns(intColIndex + 3).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintAmountRound, "0"))
                    grdAllRecords.RootTable.Columns(intColIndex + 3).TotalFormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintAmountRound, "0"))
                Catch ex As Exception

                End Try

            Next

            ' Re-applies formats to the last two columns after the step loop may have given Total
            ' Value quantity or price settings.
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintAmountRound, "0"))
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1).TotalFormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintAmountRound, "0"))
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 2).FormatString = IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintQtyRound, "0"))
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 2).TotalFormatString = IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintQtyRound, "0"))


            ' strRetailValue ends up as the Total Qty expression, not a retail value.
            strRetailValue = String.Empty
            strCostValue = String.Empty
            dtData = grdAllRecords.DataSource
            ' Visits each block's quantity column: with the example the bound is 23 - 3 = 20,
            ' giving 11 and 16, and the expression becomes "isnull([S],0) + isnull([M],0)".
            For indexCnt = [Enum].GetValues(GetType(EnumGridDetail)).Length To dtData.Columns.Count - (3 + indexNum) Step 5
                If strRetailValue.Length = 0 Then
                    strRetailValue = "isnull([" & dtData.Columns(indexCnt).ColumnName & "],0)"
                Else
                    strRetailValue = strRetailValue & " + " & "isnull([" & dtData.Columns(indexCnt).ColumnName & "],0)"
                End If
            Next


            ' The expression is set on the DataTable, so ADO.NET computes the total per row and
            ' IsNull keeps an empty size cell from making the sum null.
            dtData.Columns("Total Qty").Expression = strRetailValue
            grdAllRecords.RootTable.Columns("Total Qty").FormatString = IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintQtyRound, "0"))
            grdAllRecords.RootTable.Columns("Total Qty").TotalFormatString = IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintQtyRound, "0"))
            grdAllRecords.RootTable.Columns("Total Qty").AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns("Total Qty").TextAlignment = TextAlignment.Far

            ' Same stepping as above; retail takes the R-Value column (+2, e.g. 13 and 18) and
            ' cost takes the Cost-Value column (+4, e.g. 15 and 20).
            For indexCnt = [Enum].GetValues(GetType(EnumGridDetail)).Length To dtData.Columns.Count - (3 + indexNum) Step 5
                If optRetail.Checked = True Then
                    If strCostValue.Length = 0 Then
                        strCostValue = "isnull([" & dtData.Columns(indexCnt + 2).ColumnName & "],0)"
                    Else
                        strCostValue = strCostValue & " + " & "isnull([" & dtData.Columns(indexCnt + 2).ColumnName & "],0)"
                    End If
                ElseIf optCost.Checked = True Then
                    If strCostValue.Length = 0 Then
                        strCostValue = "isnull([" & dtData.Columns(indexCnt + 4).ColumnName & "],0)"
                    Else
                        strCostValue = strCostValue & " + " & "isnull([" & dtData.Columns(indexCnt + 4).ColumnName & "],0)"
                    End If

                End If
            Next
            ' Targets the column just before the attribute columns, which is Total Value; if
            ' neither option is checked strCostValue stays empty and so does the expression.
            dtData.Columns(dtData.Columns.Count - 1 - indexNum).Expression = strCostValue
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1 - indexNum).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintAmountRound, "0"))
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1 - indexNum).TotalFormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(Utility.gintAmountRound, "0"))
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1 - indexNum).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1 - indexNum).TextAlignment = TextAlignment.Far
            ' Caption is changed by name after the expression is set; "Total Value" here must
            ' match the column name created in AddSizes.
            If optCost.Checked = True Then
                grdAllRecords.RootTable.Columns("Total Value").Caption = "Total Cost Value"
            Else
                grdAllRecords.RootTable.Columns("Total Value").Caption = "Total Retail Value"
            End If

            ' Restores right alignment and Sum on the last two columns, undoing the aggregate None
            ' the step loop sets when it visits Total Value.
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1).TextAlignment = TextAlignment.Far
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 2).TextAlignment = TextAlignment.Far
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 2).AggregateFunction = AggregateFunction.Sum

            ' The product name column follows the checkbox each time settings are applied.
            grdAllRecords.RootTable.Columns(EnumGridDetail.Product_Name).Visible = chkProductDetail.Checked

            ' Groups are cleared and rebuilt on every call, one level per selected attribute in
            ' list order; each attribute name must match a grid column name.
            If Len(gstrSelectedAttribute) > 0 Then
                grdAllRecords.RootTable.Groups.Clear()
                Dim gridGroup As Janus.Windows.GridEX.GridEXGroup
                Dim arrGroupAttribute() As String
                arrGroupAttribute = gstrSelectedAttribute.Split(",")
                For intColIndex = 0 To arrGroupAttribute.Length - 1
                    gridGroup = New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(arrGroupAttribute(intColIndex).ToString))
                    gridGroup.GroupPrefix = String.Empty
                    grdAllRecords.RootTable.Groups.Add(gridGroup)
                    ' The grouped column is hidden so its value appears only in the group header
                    ' row.
                    grdAllRecords.RootTable.Columns(arrGroupAttribute(intColIndex).ToString).HideWhenGrouped = InheritableBoolean.[True]
                Next
            Else
                grdAllRecords.RootTable.Groups.Clear()
            End If

            For intColIndex = 0 To grdAllRecords.RootTable.Columns.Count - 1
                If grdAllRecords.RootTable.Columns(intColIndex).Visible = True Then
                End If
            Next

            ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords)


        Catch ex As Exception
            ' Errors are shown here instead of rethrown, so the CheckedChanged handlers that call
            ' this method carry on after a failure.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' A configuration value of "TRUE" (any case) leaves the product-detail box unchecked, any
    ''' other value checks it; non-cost users also lose the cost option.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements Utility.IGeneral.SetConfigurationBaseSetting
        Try
            If Utility.GetSystemConfigurationValue("Product_Detail").ToUpper = "TRUE" Then
                chkProductDetail.Checked = False
            Else
                chkProductDetail.Checked = True
            End If
            ' Hiding optCost is paired with chkShowPrice_CheckedChanged, which forces retail for
            ' the same users.
            If gObjUserInfo.IsCostUser = False Then
                optCost.Visible = False
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' BOF and Current disable all four navigation buttons and EOF enables them; any other mode
    ''' leaves them unchanged. This report form passes Current, so they stay disabled.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.SetNavigationButtons
        Try

            If mode = EnumDataMode.BOF Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False

            ElseIf mode = EnumDataMode.EOF Then
                Me.btnFirst.Enabled = True
                Me.btnPrevious.Enabled = True
                Me.btnNext.Enabled = True
                Me.btnLast.Enabled = True

            ElseIf mode = EnumDataMode.Current Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False

            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Unchecking hide-zero fires its handler, which restores any columns it had hidden if the grid
    ''' has rows.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ReSetControls
        chkHideZero.Checked = False
    End Sub
    ''' <summary>
    ''' Editing buttons are always disabled on this report form; only export and print depend on the
    ''' security list.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplySecurity
        Try

            Me.btnNew.Enabled = False
            Me.btnSave.Enabled = False
            Me.btnUpdate.Enabled = False
            Me.btnDelete.Enabled = False
            Me.btnCancel.Enabled = False

            Me.SetNavigationButtons(EnumDataMode.Current)
            Me.grdAllRecords.Enabled = True


            ' A NameValueCollection returns Nothing for an absent key, so a control not listed for
            ' this form disables its button.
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
    ''' Requires a selected line item and at least one selected shop; the first missing one gets the
    ''' message and focus, and the function returns False.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try


            ' A line item must be chosen because AddSizes builds its size columns from the
            ' selected line item.
            If Me.ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ModUtlGlobalFunctions.ShowValidationMessage(GetMessageString("gstrValueRequired"))
                Me.ctrlProductSelection.lstLineItems.ListItem.Focus()
                Return False
            End If


            If Me.lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ModUtlGlobalFunctions.ShowValidationMessage(GetMessageString("gstrValueRequired"))
                Me.lstShopInfo.ListItem.Focus()
                Return False
            End If


            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillModel
    End Sub
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Save
    End Function
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Update
    End Function
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Delete
    End Function
#End Region

#Region "Methods"

    ''' <summary>
    ''' Builds and runs the inventory query for the selected line item, shops and view filter,
    ''' pivots the result by size, binds it to the grid and applies grid settings. Validation
    ''' failure exits quietly; no rows shows a message; errors end the progress bar and are rethrown
    ''' to the click handler.
    ''' </summary>
    Private Sub ShowResult()
        Try
            'Part 1  : Declare Variables
            Dim dtTable As DataTable
            Dim objclsDALReports As DALReports
            Dim dtPRoducts As DataTable
            Dim strQry As String = ""
            Dim sBuffer As New StringBuilder
            'Part3   : Check validations
            objclsDALReports = New DALReports()
            ' IsValidate shows its own message, so this only stops the report.
            If Me.IsValidate() = False Then Exit Sub


            'Part4: Code

            Me.Cursor = Cursors.WaitCursor
            dtTable = New DataTable
            dtPRoducts = New DataTable

            ' When grouping by attributes is requested, a modal attribute dialog runs before the
            ' query; gstrSelectedAttribute is read afterwards by the merge and by
            ' ApplyGridSettings.
            If chkProductGroup.Checked Then

                Dim newAttributeDialog As New frmAttributeSelection
                newAttributeDialog.ShowInTaskbar = False
                ModUtlGlobalFunctions.ApplyStyleSheet(newAttributeDialog, Me.Name, "Form")
                newAttributeDialog.ShowDialog()
                newAttributeDialog.Dispose()

            Else
                ' Clearing the shared list makes every later step treat the report as having no
                ' attribute columns.
                gstrSelectedAttribute = ""
            End If
            ' Unchecking fires the hide-zero handler on the old grid first, so the new result
            ' starts with hide-zero off.
            chkHideZero.Checked = False
            ' DoEvents calls let the progress bar and cursor repaint while the long work runs on
            ' the UI thread.
            ShowProgressBar(, Me)
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()

            ' One row per product item, size and colour with summed shop quantities, retail price
            ' and value, average cost price and value, their difference and closing inventory.
            ' Product_Item_ID is selected only so attributes can be merged; it is removed before
            ' binding.
            strQry = " SELECT     TOP 100 PERCENT dbo.tblDefProducts.Product_number AS [Product Code], " _
                                 & "dbo.tblDefProducts.item_name AS [Product Name],  " _
                                 & " dbo.tblDefSizes.field_code AS [Size], tblDefCombinitions.field_Name + '  [ ' +tblDefCombinitions.field_code + ' ]'  AS Colour, " _
                                 & "SUM(dbo.tblShopProductInventory.quantity) AS Quantity, dbo.tblDefProductPrice.product_price AS Price,  " _
                                 & "SUM(ROUND(dbo.tblShopProductInventory.quantity * dbo.tblDefProductPrice.product_price, 2)) AS [Value], " _
                                 & "ISNULL(dbo.tblProductItem.Avg_Cost_Price,   0) AS [Cost Price], " _
                                 & "SUM(ROUND(dbo.tblShopProductInventory.quantity * " _
                                 & "ISNULL(dbo.tblProductItem.Avg_Cost_Price, 0), 2)) AS [Cost Value],   " _
                                 & "SUM(ROUND(dbo.tblShopProductInventory.quantity * " _
                                 & "dbo.tblDefProductPrice.product_price, 2) " _
                                 & " - ROUND(dbo.tblShopProductInventory.quantity * dbo.tblDefProducts.Average_cost, 2)) AS Difference, " _
                                 & "SUM(dbo.tblShopProductInventory.closing_inv)   AS ClosingInv   , tblProductItem.Product_Item_ID FROM         dbo.tblDefProducts " _
                                 & "INNER JOIN  " _
                                 & "dbo.tblDefLineItems ON dbo.tblDefProducts.line_item_id = dbo.tblDefLineItems.line_item_id " _
                                 & "INNER JOIN   " _
                                 & "dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID " _
                                 & "INNER JOIN  " _
                                 & "dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = " _
                                 & "dbo.tblDefSizes.size_id INNER JOIN   " _
                                 & "dbo.tblShopProductInventory ON " _
                                 & "dbo.tblProductItem.Product_Item_ID = dbo.tblShopProductInventory.Product_Item_ID INNER JOIN  " _
                                 & "dbo.tblDefProductPrice ON " _
                                 & "dbo.tblProductItem.Product_Item_ID = " _
                                 & "dbo.tblDefProductPrice.product_item_id INNER JOIN  " _
                                 & "dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_id = " _
                                 & "dbo.tblDefCombinitions.combinition_id"

            ' There is no WHERE clause: the product filter and the shop filter are appended to the
            ' ON condition of the last inner join, which filters rows the same way.
            strQry = strQry + String.Format(" AND {0} ", ctrlProductSelection.WhereString)
            ' SelectedIDs is placed directly into an IN list, so it must be a non-empty
            ' comma-separated ID list; IsValidate ensures at least one shop.
            strQry = strQry + " And (tblShopProductInventory.shop_id in (" + lstShopInfo.SelectedIDs + ")) "

            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()

            ' View filter on quantity: 0 or no selection adds nothing, 1 non-zero, 2 zero, 3
            ' negative, 4 positive.
            Select Case cmbView.SelectedIndex
                Case -1, 0
                Case 1
                    strQry = strQry & " And (tblShopProductInventory.quantity <> 0)"
                Case 2
                    strQry = strQry + " And(tblShopProductInventory.quantity =0)"
                Case 3
                    strQry = strQry + " And (tblShopProductInventory.quantity  <0)"
                Case 4
                    strQry = strQry + " And (tblShopProductInventory.quantity > 0)"
            End Select

            ' Price and average cost are grouping keys, so the same item in shops with different
            ' prices yields separate rows.
            strQry = strQry & " group by  dbo.tblDefProducts.Product_number, dbo.tblDefProducts.item_name, dbo.tblDefSizes.field_code, dbo.tblDefProductPrice.product_price, " _
                                & " ISNULL(dbo.tblProductItem.Avg_Cost_Price, 0), tblDefCombinitions.field_Name,tblDefCombinitions.field_code , tblProductItem.Product_Item_ID"

            ' AddSizes merges only consecutive rows with equal product code and colour, so rows of
            ' one product and colour must come out together.
            strQry = strQry & " ORDER BY dbo.tblDefProducts.Product_number DESC, dbo.tblDefCombinitions.field_code DESC"

            If dtTable.Rows.Count > 0 Then
                dtTable.Rows.Clear()
            End If
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
            dtTable = objclsDALReports.GetDataTable(strQry)
            If Not dtTable Is Nothing Then
                If dtTable.Rows.Count > 0 Then
                    System.Windows.Forms.Application.DoEvents()
                    System.Windows.Forms.Application.DoEvents()
                    System.Windows.Forms.Application.DoEvents()
                    System.Windows.Forms.Application.DoEvents()
                    System.Windows.Forms.Application.DoEvents()
                    System.Windows.Forms.Application.DoEvents()

                    dtTable = AddSizes(dtTable)
                    ' Counted before attribute columns are merged and before Product_Item_ID is
                    ' removed, hence the decrement below.
                    intColCount = dtTable.Columns.Count

                    If Len(gstrSelectedAttribute) > 0 Then
                        ' The merge is keyed on Product_Item_ID, so it must happen before that
                        ' column is dropped.
                        dtTable = ModUtlGlobalFunctions.MergeProductAttribute(dtTable, "Product_Item_ID", gstrSelectedAttribute)
                        System.Windows.Forms.Application.DoEvents()
                    End If

                    ' Dropping the ID column shifts the size blocks down to index 11, matching the
                    ' EnumGridDetail count that all column loops use as their start.
                    dtTable.Columns.Remove("Product_Item_ID")
                    intColCount = intColCount - 1

                    System.Windows.Forms.Application.DoEvents()
                    System.Windows.Forms.Application.DoEvents()
                    System.Windows.Forms.Application.DoEvents()
                    System.Windows.Forms.Application.DoEvents()

                    grdAllRecords.DataSource = dtTable


                    ' Rebuilds grid columns from the new table so captions start again as raw
                    ' column names for ApplyGridSettings to rename.
                    grdAllRecords.RetrieveStructure()

                    TabCategoryWiseSalesReport.SelectTab(TabPgResult)
                    Me.Cursor = Cursors.Default

                    ' These resets fire the CheckedChanged handlers, which re-run
                    ' ApplyGridSettings now that the grid has rows; the direct call below covers
                    ' the case where no value changed.
                    chkShowPrice.Checked = False
                    optRetail.Checked = True
                    optCost.Checked = False
                    System.Windows.Forms.Application.DoEvents()
                    System.Windows.Forms.Application.DoEvents()
                    ApplyGridSettings()

                    Me.UiCtrlGridBar1.txtGridTitle.Text = "Shop Inventory Matrix Report"

                    EndProgressBar(Me)
                Else
                    ' Every exit path ends the progress bar, including the empty result here and
                    ' the catch below.
                    EndProgressBar(Me)
                    ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    Me.Cursor = Cursors.Default
                End If
            End If
        Catch ex As Exception
            EndProgressBar(Me)
            Throw ex
        End Try
    End Sub

    Private Function AddValue_InDatatable(ByVal dtMain As DataTable) As DataTable

        Dim Newtbl As DataTable
    End Function

    ''' <summary>
    ''' Pivots the query rows into one row per product and colour: for each size of the selected
    ''' line item it adds a quantity column named by the size code and four money columns named by
    ''' that code plus a suffix, then the two total columns. Any input row whose Size is not among
    ''' the line item's sizes makes the column lookup throw.
    ''' </summary>
    Private Function AddSizes(ByVal dtMain As DataTable) As DataTable
        Dim Newtbl As DataTable
        Dim dtSizes As DataTable
        Dim dcSizeName As DataColumn
        Dim dcSizeIDPrice As DataColumn
        Dim dcSizeIDValue As DataColumn
        Dim dcSizeIDcostPrice As DataColumn
        Dim dcSizeIDcostValue As DataColumn
        Dim dcSizeID As DataColumn
        Dim dcSizeIDquantity As DataColumn
        Dim dcTotal As DataColumn
        Dim dcTotalValue As DataColumn
        Dim dr As DataRow
        Dim strItemCode As String
        Dim strItemType As String
        ' Clone copies the query's columns and types without rows, so the new table keeps the
        ' twelve query columns in front of the size columns.
        Newtbl = dtMain.Clone


        'Add Sizes ID coulmns
        Dim strQuery As String = "SELECT  tblDefSizes.size_id, field_code as size  From tblDefSizes   Where (line_item_id in (" & ctrlProductSelection.lstLineItems.SelectedIDs & "))" _
                                & "  ORDER BY tblDefSizes.sort_order, tblDefSizes.field_code"
        Dim objclsDalReports As New DALReports()

        ' The size query aliases field_code as "size"; the later lookups use "Size", which works
        ' because DataRow column name lookup ignores case when there is no conflict.
        dtSizes = objclsDalReports.GetDataTable(strQuery)
        ' Adding the constraint throws if two fetched sizes share a code; duplicate codes would
        ' otherwise fail at Columns.Add with a duplicate column name.
        Dim oUniqueConstraint As New UniqueConstraint("Size", dtSizes.Columns(1), True) 'To add new constraint 
        dtSizes.Constraints.Add(oUniqueConstraint) 'To avoid duplicate rows into table

        If dtSizes Is Nothing Then Exit Function
        'To Create Column Name
        For indexCnt As Integer = 0 To dtSizes.Rows.Count - 1
            ' For size code "M" the block is "M" (Int32 quantity), then "MR-Price", "MR-Value",
            ' "MCost-Price", "MCost-Value" (Double); sizes come in sort_order then code, which
            ' sets the left-to-right order in the grid.
            dcSizeID = New DataColumn(dtSizes.Rows(indexCnt)("Size"), GetType(Int32))
            dcSizeIDPrice = New DataColumn(dtSizes.Rows(indexCnt)("Size") & "R-Price", GetType(Double))
            dcSizeIDValue = New DataColumn(dtSizes.Rows(indexCnt)("Size") & "R-Value", GetType(Double))
            dcSizeIDcostPrice = New DataColumn(dtSizes.Rows(indexCnt)("Size") & "Cost-Price", GetType(Double))
            dcSizeIDcostValue = New DataColumn(dtSizes.Rows(indexCnt)("Size") & "Cost-Value", GetType(Double))
            Newtbl.Columns.Add(dcSizeID)
            Newtbl.Columns.Add(dcSizeIDPrice)
            Newtbl.Columns.Add(dcSizeIDValue)
            Newtbl.Columns.Add(dcSizeIDcostPrice)
            Newtbl.Columns.Add(dcSizeIDcostValue)
        Next
        ' The two totals are added last and stay empty here; ApplyGridSettings gives them
        ' expressions after binding.
        dcTotal = New DataColumn("Total Qty", GetType(Double))
        Newtbl.Columns.Add(dcTotal)

        dcTotalValue = New DataColumn("Total Value", GetType(Double))
        Newtbl.Columns.Add(dcTotalValue)

        ' Walks the query rows in order, keeping the current output row in dr between iterations.
        For cntNew As Integer = 0 To dtMain.Rows.Count - 1

            ' Same product code and colour as the previous row: fill this size's cells in the
            ' existing row. On the first row nothing has been remembered yet, so a new row is
            ' started.
            If strItemCode = dtMain.Rows(cntNew)("Product Code") And strItemType = dtMain.Rows(cntNew)("Colour") Then
                dr("Product Code") = dtMain.Rows(cntNew)("Product Code")
                dr("Colour") = dtMain.Rows(cntNew)("Colour")
                dr("Product Name") = dtMain.Rows(cntNew)("Product Name")
                ' The merged row keeps the Product_Item_ID of the last input row merged into it,
                ' and that ID is the one used by the attribute merge.
                dr("Product_Item_ID") = dtMain.Rows(cntNew)("Product_Item_ID")

                ' If two input rows of one product and colour have the same size (for example at
                ' different prices), the later row's values overwrite the earlier ones in that
                ' size's cells.
                dr.Item(dtMain.Rows(cntNew)("Size")) = Val(dtMain.Rows(cntNew)("Quantity").ToString & "")
                dr.Item(dtMain.Rows(cntNew)("Size") & "R-Price") = dtMain.Rows(cntNew)("Price")
                dr.Item(dtMain.Rows(cntNew)("Size") & "R-Value") = dtMain.Rows(cntNew)("Value")
                dr.Item(dtMain.Rows(cntNew)("Size") & "Cost-Price") = dtMain.Rows(cntNew)("Cost Price")
                dr.Item(dtMain.Rows(cntNew)("Size") & "Cost-Value") = dtMain.Rows(cntNew)("Cost Value")
            Else
                ' A new product or colour starts a fresh row; it is added to the table at once and
                ' then filled further through dr on following iterations.
                dr = Newtbl.NewRow()
                dr("Product Code") = dtMain.Rows(cntNew)("Product Code")
                dr("Product Name") = dtMain.Rows(cntNew)("Product Name")
                dr("Colour") = dtMain.Rows(cntNew)("Colour")
                dr("Product_Item_ID") = dtMain.Rows(cntNew)("Product_Item_ID")

                dr.Item(dtMain.Rows(cntNew)("Size")) = dtMain.Rows(cntNew)("Quantity")
                dr.Item(dtMain.Rows(cntNew)("Size") & "R-Price") = dtMain.Rows(cntNew)("Price")
                dr.Item(dtMain.Rows(cntNew)("Size") & "R-Value") = dtMain.Rows(cntNew)("Value")
                dr.Item(dtMain.Rows(cntNew)("Size") & "Cost-Price") = dtMain.Rows(cntNew)("Cost Price")
                dr.Item(dtMain.Rows(cntNew)("Size") & "Cost-Value") = dtMain.Rows(cntNew)("Cost Value")
                Newtbl.Rows.Add(dr)
            End If
            ' Remembered after each row so the next iteration can tell whether it continues the
            ' same product and colour.
            strItemCode = dtMain.Rows(cntNew)("Product Code")
            strItemType = dtMain.Rows(cntNew)("Colour")
        Next
        Return Newtbl
    End Function
#End Region

#Region "Control"

    ''' <summary>
    ''' Calls SetShopComboOnMDI with False each time this form becomes active.
    ''' </summary>
    Private Sub frmShopInventoryMatrix_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ModUtlGlobalFunctions.SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Order matters: the security list is loaded before ApplySecurity reads it, and the product
    ''' selection and shop list are configured before the report template control is given them.
    ''' </summary>
    Private Sub frmShopInventoryMatrix_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)
            Me.ctrlProductSelection.ConfigureControl()
            Me.FillCombos()
            ' Select-all and inverse are hidden and single selection is enforced, so exactly one
            ' line item's sizes define the columns.
            Me.ctrlProductSelection.lstLineItems.btnSelectAll.Visible = False
            Me.ctrlProductSelection.lstLineItems.btnInverse.Visible = False
            ctrlProductSelection.lstLineItems.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One
            ' Index 0 is the view with no quantity filter.
            cmbView.SelectedIndex = 0
            Me.SetConfigurationBaseSetting()
            Me.ApplySecurity(EnumDataMode.Current)

            ' The template control gets the form and its selection controls, then raises
            ' SelectIndexChange with saved settings.
            Me.UiCtrlReportTemplate1.Form = Me
            Me.UiCtrlReportTemplate1.ShopList = Me.lstShopInfo
            Me.UiCtrlReportTemplate1.Control = Me.ctrlProductSelection
            Me.UiCtrlReportTemplate1.ConfigureControl()
            Me.ReSetControls()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every one of these buttons just closes the form; they are disabled by ApplySecurity on this
    ''' report.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnCancel.Click, btnUpdate.Click, btnDelete.Click, btnNew.Click, btnExit.Click
        Me.Close()
    End Sub

    Private Sub frmShopInventoryMatrix_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+X closes the form, but only while the exit button is enabled.
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then Me.Close()
            End If


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub frmShopInventoryMatrix_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try

        Catch ex As Exception
        End Try
    End Sub


    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ' Errors rethrown by ShowResult are shown here.
            Me.ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Ignored until a report has rows; ApplyGridSettings applies the same setting after a new
    ''' report.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        If grdAllRecords.RowCount > 0 Then
            grdAllRecords.RootTable.Columns(EnumGridDetail.Product_Name).Visible = chkProductDetail.Checked
        End If
    End Sub

    ''' <summary>
    ''' Fires both when optRetail becomes checked and when it becomes unchecked, so switching
    ''' options runs this and optCost_CheckedChanged, each calling ApplyGridSettings.
    ''' </summary>
    Private Sub optRetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRetail.CheckedChanged
        Dim colIndex As Integer
        If grdAllRecords.RowCount > 0 Then

            If chkShowPrice.Checked Then
                ' The bound Count - 3 stops before Total Qty and Total Value, the last two columns
                ' when no attributes are merged.
                For colIndex = [Enum].GetValues(GetType(EnumGridDetail)).Length To grdAllRecords.RootTable.Columns.Count - 3
                    If grdAllRecords.RootTable.Columns(colIndex).Caption = "R. Price" Then
                        grdAllRecords.RootTable.Columns(colIndex).Visible = True
                    End If

                    If grdAllRecords.RootTable.Columns(colIndex).Caption = "R. Val" Then
                        grdAllRecords.RootTable.Columns(colIndex).Visible = True
                    End If

                    If grdAllRecords.RootTable.Columns(colIndex).Caption = "Cst. Price" Then
                        grdAllRecords.RootTable.Columns(colIndex).Visible = False
                    End If

                    If grdAllRecords.RootTable.Columns(colIndex).Caption = "Cst. Value" Then
                        grdAllRecords.RootTable.Columns(colIndex).Visible = False
                    End If

                Next
            End If

            ' The caption is set from optCost either way, so this handler gives the right caption
            ' whichever option changed.
            If optCost.Checked = True Then
                grdAllRecords.RootTable.Columns("Total Value").Caption = "Total Cost Value"
            Else
                grdAllRecords.RootTable.Columns("Total Value").Caption = "Total Retail Value"
            End If

            ApplyGridSettings()

        End If
    End Sub

    ''' <summary>
    ''' Mirror of optRetail_CheckedChanged: with prices shown, cost price and value columns become
    ''' visible and retail ones hidden.
    ''' </summary>
    Private Sub optCost_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCost.CheckedChanged
        Dim colIndex As Integer
        If grdAllRecords.RowCount > 0 Then

            If chkShowPrice.Checked = True Then

                For colIndex = [Enum].GetValues(GetType(EnumGridDetail)).Length To grdAllRecords.RootTable.Columns.Count - 3
                    If grdAllRecords.RootTable.Columns(colIndex).Caption = "R. Price" Then
                        grdAllRecords.RootTable.Columns(colIndex).Visible = False
                    End If

                    If grdAllRecords.RootTable.Columns(colIndex).Caption = "R. Val" Then
                        grdAllRecords.RootTable.Columns(colIndex).Visible = False
                    End If

                    If grdAllRecords.RootTable.Columns(colIndex).Caption = "Cst. Price" Then
                        grdAllRecords.RootTable.Columns(colIndex).Visible = True
                    End If

                    If grdAllRecords.RootTable.Columns(colIndex).Caption = "Cst. Value" Then
                        grdAllRecords.RootTable.Columns(colIndex).Visible = True
                    End If

                Next
            End If

            If optCost.Checked = True Then
                grdAllRecords.RootTable.Columns("Total Value").Caption = "Total Cost Value"
            Else
                grdAllRecords.RootTable.Columns("Total Value").Caption = "Total Retail Value"
            End If
            ApplyGridSettings()

        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the price and value columns for the selected option; with neither option
    ''' checked all four kinds stay hidden.
    ''' </summary>
    Private Sub chkShowPrice_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowPrice.CheckedChanged

        Dim colIndex As Integer
        If grdAllRecords.RowCount > 0 Then

            ' Users without cost rights are forced to retail here, which also fires the option
            ' handlers.
            If gObjUserInfo.IsCostUser = False Then
                optCost.Checked = False
                optRetail.Checked = True
            End If

            ' Matches only the shortened captions set by ApplyGridSettings, so this has effect
            ' only after settings have been applied to the current grid.
            For colIndex = [Enum].GetValues(GetType(EnumGridDetail)).Length To grdAllRecords.RootTable.Columns.Count - 3
                If optRetail.Checked = True Then
                    If grdAllRecords.RootTable.Columns(colIndex).Caption = "R. Price" Then
                        grdAllRecords.RootTable.Columns(colIndex).Visible = chkShowPrice.Checked
                    End If

                    If grdAllRecords.RootTable.Columns(colIndex).Caption = "R. Val" Then
                        grdAllRecords.RootTable.Columns(colIndex).Visible = chkShowPrice.Checked
                    End If

                    If grdAllRecords.RootTable.Columns(colIndex).Caption = "Cst. Price" Then
                        grdAllRecords.RootTable.Columns(colIndex).Visible = False
                    End If

                    If grdAllRecords.RootTable.Columns(colIndex).Caption = "Cst. Value" Then
                        grdAllRecords.RootTable.Columns(colIndex).Visible = False
                    End If

                ElseIf optCost.Checked = True Then

                    If grdAllRecords.RootTable.Columns(colIndex).Caption = "R. Price" Then
                        grdAllRecords.RootTable.Columns(colIndex).Visible = False
                    End If

                    If grdAllRecords.RootTable.Columns(colIndex).Caption = "R. Val" Then
                        grdAllRecords.RootTable.Columns(colIndex).Visible = False
                    End If


                    If grdAllRecords.RootTable.Columns(colIndex).Caption = "Cst. Price" Then
                        grdAllRecords.RootTable.Columns(colIndex).Visible = chkShowPrice.Checked
                    End If

                    If grdAllRecords.RootTable.Columns(colIndex).Caption = "Cst. Value" Then
                        grdAllRecords.RootTable.Columns(colIndex).Visible = chkShowPrice.Checked
                    End If
                Else
                    If grdAllRecords.RootTable.Columns(colIndex).Caption = "R. Price" Then
                        grdAllRecords.RootTable.Columns(colIndex).Visible = False
                    End If

                    If grdAllRecords.RootTable.Columns(colIndex).Caption = "R. Val" Then
                        grdAllRecords.RootTable.Columns(colIndex).Visible = False
                    End If

                    If grdAllRecords.RootTable.Columns(colIndex).Caption = "Cst. Price" Then
                        grdAllRecords.RootTable.Columns(colIndex).Visible = False
                    End If

                    If grdAllRecords.RootTable.Columns(colIndex).Caption = "Cst. Value" Then
                        grdAllRecords.RootTable.Columns(colIndex).Visible = False
                    End If
                End If
            Next

            ApplyGridSettings()

        End If
    End Sub

    ''' <summary>
    ''' Template 0 restores default control values; any other template copies saved values from tbl,
    ''' where each row is found by control name.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            ' Convert.ToBoolean accepts "True" or "False" in any case and throws on other text,
            ' which is caught and shown below.
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                chkProductDetail.Checked = IIf(Convert.ToBoolean(Utility.GetSystemConfigurationValue("Product_Detail")) = True, True, False)
                chkShowPrice.Checked = False
                optRetail.Checked = True
                optCost.Checked = False
                chkHideZero.Checked = False
                cmbView.SelectedIndex = 0
            Else
                ' Rows.Find needs a primary key on tbl and returns Nothing for a missing name,
                ' which makes the indexer throw; the catch shows that as an error.
                chkProductDetail.Checked = tbl.Rows.Find(chkProductDetail.Name)("Key_Values")
                chkShowPrice.Checked = tbl.Rows.Find(chkShowPrice.Name)("Key_Values")
                optRetail.Checked = tbl.Rows.Find(optRetail.Name)("Key_Values")
                optCost.Checked = tbl.Rows.Find(optCost.Name)("Key_Values")
                chkHideZero.Checked = tbl.Rows.Find(chkHideZero.Name)("Key_Values")
                cmbView.Text = tbl.Rows.Find(cmbView.Name)("Key_Values")
            End If


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checked hides numeric size columns whose grid total is 0 and marks them with Tag "H";
    ''' unchecked shows every marked column again. The range stops before the two total columns and
    ''' the attribute columns.
    ''' </summary>
    Private Sub chkHideZero_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHideZero.CheckedChanged
        Dim colIndex As Integer
        Dim dtTemp As DataTable
        Dim dtData As DataTable
        Dim arrAttribute() As String
        Dim indexNum As Integer
        If grdAllRecords.RowCount > 0 Then
            dtData = grdAllRecords.DataSource
            ' Same attribute count as in ApplyGridSettings, so both methods agree on where the
            ' size columns end.
            If Len(gstrSelectedAttribute) > 0 Then
                arrAttribute = gstrSelectedAttribute.Split(",")
            End If

            If arrAttribute Is Nothing Then
                indexNum = 0
            Else
                arrAttribute = gstrSelectedAttribute.Split(",")
                indexNum = arrAttribute.Length
            End If

            If chkHideZero.Checked Then
                dtTemp = dtData.Clone()
                Dim [structure] As String = ""
                For colIndex = [Enum].GetValues(GetType(EnumGridDetail)).Length To grdAllRecords.RootTable.Columns.Count - (3 + indexNum)
                    If grdAllRecords.RootTable.Columns(colIndex).Type.ToString <> "System.String" And grdAllRecords.RootTable.Columns(colIndex).Type.ToString <> "System.DateTime" Then
                        ' Uses the grid's total row, so a column counts as zero only when its
                        ' aggregate over all rows is 0.
                        If grdAllRecords.GetTotalRow().Cells(colIndex).Value = 0 Then
                            grdAllRecords.RootTable.Columns(colIndex).Visible = False
                            ' The tag is how the unchecked branch tells which columns this handler
                            ' hid from those hidden for other reasons.
                            grdAllRecords.RootTable.Columns(colIndex).Tag = "H"
                        End If
                    End If
                Next
            Else
                For colIndex = [Enum].GetValues(GetType(EnumGridDetail)).Length To grdAllRecords.RootTable.Columns.Count - (3 + indexNum)
                    If grdAllRecords.RootTable.Columns(colIndex).Type.ToString <> "System.String" And grdAllRecords.RootTable.Columns(colIndex).Type.ToString <> "System.DateTime" Then

                        ' The "H" tag is not cleared, so a column once hidden here is shown again
                        ' on every later uncheck while this grid structure lasts.
                        If grdAllRecords.RootTable.Columns(colIndex).Tag = "H" Then
                            grdAllRecords.RootTable.Columns(colIndex).Visible = True
                        End If

                    End If
                Next
            End If
            ' Re-applying settings can make price or value columns visible again, following the
            ' price options rather than the zero totals.
            ApplyGridSettings()
        End If
    End Sub

#End Region

End Class
