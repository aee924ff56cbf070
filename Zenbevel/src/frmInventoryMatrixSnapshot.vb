' Builds a per-shop inventory matrix report. For one selected line item and a set of shops it
' reads rows from a closing-balance stored procedure and summed stock per product item, pivots
' each size into its own quantity, retail and cost columns, and shows one grid row per product
' code and colour. The Generate button drives ShowResult, which queries, joins the two result
' sets, calls AddSizes to pivot, binds the grid and calls ApplyGridSettings. ApplyGridSettings
' formats, totals and hides columns by position and caption, and rebuilds the Total Qty and Total
' Value expression columns; the option and checkbox handlers call it again after each change. The
' column positions it uses depend on intColCount, the member count of EnumGridDetail and the
' comma-separated attribute list in gstrSelectedAttribute, which ShowResult sets before the first
' ApplyGridSettings call.
Imports DAL
Imports Utility.Utility
Imports System.Text
Imports Janus.Windows.GridEX

Public Class frmInventoryMatrixSnapshot
    Implements IGeneral

#Region "Declarations"
    ''' <summary>
    ''' Names of the controls this user may use on the form, loaded once in the Load handler;
    ''' ApplySecurity disables Export and Print when their names are absent.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    Dim strQry As String = String.Empty
    ''' <summary>
    ''' Number of columns produced by AddSizes after Product_Item_ID is dropped, not counting
    ''' attribute columns merged later; ApplyGridSettings uses it as the end of its size-column
    ''' loops. For two sizes it is 11 + 2 * 5 + 2 = 23.
    ''' </summary>
    Dim intColCount As Integer
    Dim dtReport As DataTable
    ''' <summary>
    ''' Only the member count (11) is used: it is the index of the first size column, because the
    ''' fixed columns built in ShowResult, minus Product_Item_ID, are these eleven in this order.
    ''' Adding or removing a member shifts every size loop in the form.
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
#End Region

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    ''' <summary>
    ''' Sets the shop list up as a shop search list with magnifier and reset-all buttons, configures
    ''' it, then hands it to proEnableShops; Condition is not used. Exceptions are rethrown to the
    ''' Load handler, which shows them.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

        Try
            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.ShowResetAllButton = True
            lstShopInfo.ConfigureControl()
            Call ModUtlGlobalFunctions.proEnableShops(lstShopInfo)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Re-applies column formatting, totals, visibility, grouping and the two total expressions to
    ''' whatever table is bound to the grid. It works by column index, so it needs the layout
    ''' AddSizes builds: 11 fixed columns, five columns per size, Total Qty, Total Value, with the
    ''' last attribute-count columns treated as attribute columns. It runs after every bind and from
    ''' each option handler, so a repeated pass must give the same result; errors are shown, not
    ''' rethrown.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try

            ' Columns 4, 6 and 10 are Quantity, Value and Closing Inventory; they get sums
            ' although they are hidden further down.
            grdAllRecords.RootTable.Columns(4).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(6).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(10).AggregateFunction = AggregateFunction.Sum

            grdAllRecords.RootTable.Columns(3).Caption = "Color"
            ' With gintQtyRound = 2 the pattern is "###,###,##0.00"; with 0 it is "###,###,##0"
            ' and shows no decimals. The same pattern goes to the total row through
            ' TotalFormatString.
            grdAllRecords.RootTable.Columns(4).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(4).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(10).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(10).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(6).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(6).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            ' AddSizes fills only code, name, colour and Product_Item_ID in its output rows, so
            ' the other fixed columns are blank and are hidden; of the fixed columns only Product
            ' Code, Colour and, per chkProductDetail further down, Product Name stay visible.
            grdAllRecords.RootTable.Columns(10).Visible = False

            grdAllRecords.RootTable.Columns(7).Visible = False
            grdAllRecords.RootTable.Columns(8).Visible = False
            grdAllRecords.RootTable.Columns(9).Visible = False
            grdAllRecords.RootTable.Columns(4).Visible = False
            grdAllRecords.RootTable.Columns(5).Visible = False
            grdAllRecords.RootTable.Columns(6).Visible = False
            grdAllRecords.RootTable.Columns(2).Visible = False
            Dim strListItems() As String
            Dim intCount, intLengthOfAttributes As Integer
            ' The number of names in gstrSelectedAttribute is the number of trailing grid columns
            ' that are attribute columns; an empty list gives 0. The same counting appears in
            ' chkHideZero_CheckedChanged.
            If Len(gstrSelectedAttribute) > 0 Then
                strListItems = gstrSelectedAttribute.Split(",")
            End If
            If strListItems Is Nothing Then
                intLengthOfAttributes = 0
            Else
                strListItems = gstrSelectedAttribute.Split(",")
                intLengthOfAttributes = strListItems.Length
            End If

            ' First pass over every column from the first size column to intColCount - 1: with two
            ' sizes that is indexes 11 to 22, the ten size columns plus Total Qty and Total Value.
            ' All get quantity formatting and a Sum total here; the second loop then overrides
            ' formatting and totals of the price and value columns.
            For intCount = System.Enum.GetValues(GetType(EnumGridDetail)).Length To intColCount - 1
                grdAllRecords.RootTable.Columns(intCount).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(intCount).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(intCount).AggregateFunction = AggregateFunction.Sum


                grdAllRecords.RootTable.Columns(intCount).TextAlignment = TextAlignment.Far
                ' Captions start as the DataTable column names, such as "MR-Price" for size M, and
                ' are cut to a bare label without the size. The ColumnName is unchanged, so the
                ' expressions built below, which use ColumnName, still find the columns; on later
                ' calls the caption no longer ends in the old suffix, so the rename happens once.
                If Strings.Right(grdAllRecords.RootTable.Columns(intCount).Caption, 7) = "R-Price" Then
                    grdAllRecords.RootTable.Columns(intCount).Caption = "R. Price"
                End If
                If Strings.Right(grdAllRecords.RootTable.Columns(intCount).Caption, 7) = "R-Value" Then
                    grdAllRecords.RootTable.Columns(intCount).Caption = "R. Val"
                End If
                If Strings.Right(grdAllRecords.RootTable.Columns(intCount).Caption, 10) = "Cost-Price" Then
                    grdAllRecords.RootTable.Columns(intCount).Caption = "Cst. Price"
                End If
                If Strings.Right(grdAllRecords.RootTable.Columns(intCount).Caption, 10) = "Cost-Value" Then
                    grdAllRecords.RootTable.Columns(intCount).Caption = "Cst. Value"
                End If

                ' Price and value columns show only when chkShowPrice is on, and then only the
                ' retail pair or the cost pair according to the option buttons; with the box off,
                ' or with neither option checked, all four kinds stay hidden. Size quantity
                ' columns are not touched here.
                If chkShowPrice.Checked Then
                    If optRetail.Checked Then
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "Cst. Price" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = False
                        End If
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "Cst. Value" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = False
                        End If

                        If grdAllRecords.RootTable.Columns(intCount).Caption = "R. Price" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = True
                        End If
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "R. Val" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = True
                        End If
                    ElseIf optCost.Checked Then
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "Cst. Price" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = True
                        End If
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "Cst. Value" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = True
                        End If

                        If grdAllRecords.RootTable.Columns(intCount).Caption = "R. Price" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = False
                        End If
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "R. Val" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = False
                        End If
                    Else
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "Cst. Price" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = False
                        End If
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "Cst. Value" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = False
                        End If

                        If grdAllRecords.RootTable.Columns(intCount).Caption = "R. Price" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = False
                        End If
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "R. Val" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = False
                        End If
                    End If
                Else

                    If grdAllRecords.RootTable.Columns(intCount).Caption = "Cst. Price" Then
                        grdAllRecords.RootTable.Columns(intCount).Visible = False
                    End If

                    If grdAllRecords.RootTable.Columns(intCount).Caption = "Cst. Value" Then
                        grdAllRecords.RootTable.Columns(intCount).Visible = False
                    End If

                    If grdAllRecords.RootTable.Columns(intCount).Caption = "R. Price" Then
                        grdAllRecords.RootTable.Columns(intCount).Visible = False
                    End If

                    If grdAllRecords.RootTable.Columns(intCount).Caption = "R. Val" Then
                        grdAllRecords.RootTable.Columns(intCount).Visible = False
                    End If
                End If
            Next
            ' Second pass walks one block of five at a time, starting at each size's R-Price
            ' column. With two sizes and no attributes it visits 12, 17 and 22: at 12 it sets
            ' amount formatting on 12 to 15, turns totals off for R-Price (12) and Cost-Price (14)
            ' and sets Sum on Cost-Value (15). At 22 it reaches Total Value and turns its total
            ' off; later lines set Sum back.
            For intCount = System.Enum.GetValues(GetType(EnumGridDetail)).Length + 1 To intColCount - (1 + intLengthOfAttributes) Step 5

                grdAllRecords.RootTable.Columns(intCount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(intCount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(intCount).AggregateFunction = AggregateFunction.None
                grdAllRecords.RootTable.Columns(intCount).TextAlignment = TextAlignment.Far

                ' When intCount is the Total Value column the +1 to +3 offsets can run past the
                ' last grid column; the exception raised then is caught here and the loop moves on
                ' to its next step.
                Try

                    grdAllRecords.RootTable.Columns(intCount + 1).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(intCount + 1).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(intCount + 1).TextAlignment = TextAlignment.Far
                    grdAllRecords.RootTable.Columns(intCount + 2).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(intCount + 2).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(intCount + 2).AggregateFunction = AggregateFunction.None
                    grdAllRecords.RootTable.Columns(intCount + 2).TextAlignment = TextAlignment.Far
                    grdAllRecords.RootTable.Columns(intCount + 3).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(intCount + 3).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(intCount + 3).TextAlignment = TextAlignment.Far
                    grdAllRecords.RootTable.Columns(intCount + 3).AggregateFunction = AggregateFunction.Sum
                Catch ex As Exception

                End Try

            Next
            ' The last two grid columns get amount and quantity formats; with no attributes these
            ' are Total Value and Total Qty.
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 2).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 2).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            Dim strTtlQtyExp As String = String.Empty
            Dim strTtlPriceExp As String = String.Empty
            ' The grid's DataSource is the DataTable bound in ShowResult, so expressions set on
            ' its columns are computed by ADO.NET for every row and the grid shows the results.
            Dim tblMain = CType(grdAllRecords.DataSource, DataTable)
            ' Steps through the size quantity columns only. With sizes S and M the table has 23
            ' columns, so the loop runs 11 to 20 step 5, visiting 11 (S) and 16 (M), and builds
            ' "isnull([S],0) + isnull([M],0)". isnull is needed because AddSizes leaves a size
            ' cell DBNull when a product has no row for that size, which would make the sum null.
            For intCount = System.Enum.GetValues(GetType(EnumGridDetail)).Length To tblMain.Columns.Count - 3 - intLengthOfAttributes Step 5
                If strTtlQtyExp.Length = 0 Then
                    strTtlQtyExp = "isnull([" & tblMain.Columns(intCount).ColumnName & "],0)"
                Else
                    strTtlQtyExp = strTtlQtyExp + " + isnull([" & tblMain.Columns(intCount).ColumnName & "],0)"
                End If
            Next
            ' Assigning an Expression turns Total Qty into a computed, read-only column; the
            ' formula is rebuilt and replaced on every call.
            tblMain.Columns("Total Qty").Expression = strTtlQtyExp
            grdAllRecords.RootTable.Columns("Total Qty").FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns("Total Qty").TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns("Total Qty").AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns("Total Qty").TextAlignment = TextAlignment.Far
            ' Same size blocks, but picks the value column inside each block: offset +2 is R-Value
            ' and +4 is Cost-Value. With sizes S and M and retail chosen the formula is
            ' "isnull([SR-Value],0) + isnull([MR-Value],0)"; with cost it uses SCost-Value and
            ' MCost-Value. With neither option checked the formula stays empty.
            For intCount = System.Enum.GetValues(GetType(EnumGridDetail)).Length To tblMain.Columns.Count - 3 - intLengthOfAttributes Step 5
                If optRetail.Checked Then
                    If strTtlPriceExp.Length = 0 Then
                        strTtlPriceExp = "isnull([" & tblMain.Columns(intCount + 2).ColumnName & "],0)"
                    Else
                        strTtlPriceExp = strTtlPriceExp + " + isnull([" & tblMain.Columns(intCount + 2).ColumnName & "],0)"
                    End If
                ElseIf optCost.Checked Then
                    If strTtlPriceExp.Length = 0 Then
                        strTtlPriceExp = "isnull([" & tblMain.Columns(intCount + 4).ColumnName & "],0)"
                    Else
                        strTtlPriceExp = strTtlPriceExp + " + isnull([" & tblMain.Columns(intCount + 4).ColumnName & "],0)"
                    End If
                End If
            Next
            ' Counting back past the attribute columns, Count - 1 - intLengthOfAttributes is Total
            ' Value; with two sizes and no attributes that is index 22.
            tblMain.Columns(tblMain.Columns.Count - 1 - intLengthOfAttributes).Expression = strTtlPriceExp
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1 - intLengthOfAttributes).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1 - intLengthOfAttributes).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1 - intLengthOfAttributes).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1 - intLengthOfAttributes).TextAlignment = TextAlignment.Far
            ' The caption follows the cost option, matching which value columns the expression
            ' above summed.
            If optCost.Checked Then
                grdAllRecords.RootTable.Columns("Total Value").Caption = "Total Cost Value"
            Else
                grdAllRecords.RootTable.Columns("Total Value").Caption = "Total Retail Value"
            End If
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1 - intLengthOfAttributes).TextAlignment = TextAlignment.Far
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 2 - intLengthOfAttributes).TextAlignment = TextAlignment.Far
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1 - intLengthOfAttributes).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 2 - intLengthOfAttributes).AggregateFunction = AggregateFunction.Sum
            ' Product Name visibility follows chkProductDetail on every pass, so the checkbox
            ' setting wins over any earlier change.
            grdAllRecords.RootTable.Columns(1).Visible = chkProductDetail.Checked

            ' Each selected attribute name must be a grid column; rows are grouped by them in list
            ' order, with no prefix on the group row, and the grouping columns are hidden. Groups
            ' are cleared first so that repeated calls do not stack the same groups.
            If Len(gstrSelectedAttribute) > 0 Then
                grdAllRecords.RootTable.Groups.Clear()
                Dim strGroupItems() As String = gstrSelectedAttribute.Split(",")
                For intCount = 0 To strGroupItems.Length - 1
                    Dim grp As Janus.Windows.GridEX.GridEXGroup = New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(strGroupItems(intCount).ToString()))
                    grp.GroupPrefix = String.Empty
                    grdAllRecords.RootTable.Groups.Add(grp)
                    grdAllRecords.RootTable.Columns(strGroupItems(intCount).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
                Next
            Else
                grdAllRecords.RootTable.Groups.Clear()
            End If
            For intColumnIndex As Integer = 0 To grdAllRecords.RootTable.Columns.Count - 1
                Dim blnVisible As Boolean = grdAllRecords.RootTable.Columns(intColumnIndex).Visible
            Next
            ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the Product_Detail setting, compared case-insensitively with TRUE, into
    ''' chkProductDetail, and hides the cost option for non-cost users. The cost option is also
    ''' forced off for them in chkShowPrice_CheckedChanged and in template loading.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try

            ' ''Product Detail

            If Utility.Utility.GetSystemConfigurationValue("Product_Detail").ToUpper = "TRUE" Then
                chkProductDetail.Checked = True
            Else
                chkProductDetail.Checked = False

            End If
            If gObjUserInfo.IsCostUser = False Then
                optCost.Visible = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' New and ReadOnly disable all four navigation buttons and Edit enables them; any other mode
    ''' leaves them as they are. Condition is ignored.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.[New] Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = EnumDataMode.[ReadOnly] Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Only hide-zero is reset; if it was checked, its CheckedChanged handler runs and restores the
    ''' hidden columns when the grid has rows.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        chkHideZero.Checked = False
    End Sub

    ''' <summary>
    ''' Data-entry buttons are disabled and navigation set read-only whatever Mode is passed; the
    ''' grid stays enabled for browsing.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try

            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.[ReadOnly])
            grdAllRecords.Enabled = True
            ' mobjControlList must already be filled; the Load handler calls this method after
            ' GetFormSecurityControls. A missing entry disables the grid bar's Export or Print
            ' button.
            If mobjControlList.Item("btnExport") Is Nothing Then
                UiCtrlGridBar.btnExport.Enabled = False
            End If
            If mobjControlList.Item("btnPrint") Is Nothing Then
                UiCtrlGridBar.btnPrint.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' A line item and at least one shop must be selected, checked in that order; the first missing
    ''' one gets the required-value message and the focus, and the method returns False. Mode and
    ''' Condition are not used.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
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
            Throw ex
        End Try
    End Function

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
    End Sub

    ''' <summary>
    ''' Save, Update and Delete have no body and so return the default False; the buttons that would
    ''' reach them are disabled and only close the form.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    ''' <summary>
    ''' Runs the whole report: validates, optionally asks for grouping attributes, queries closing
    ''' rows and summed inventory, joins them by Product_Item_ID into a flat table, pivots sizes
    ''' with AddSizes, optionally merges attribute columns, binds the grid and applies the settings.
    ''' Exceptions end the progress bar, restore the cursor and are rethrown to the Generate click
    ''' handler, which shows them.
    ''' </summary>
    Private Sub ShowResult()
        Try


            Dim strMain As StringBuilder
            strMain = New StringBuilder
            Dim objclsBLLReports As DALReports
            Dim strQuery As String = ""
            objclsBLLReports = New DALReports
            ' Validation runs before the wait cursor and progress bar, so a failed check leaves no
            ' UI state to undo.
            If Not IsValidate() Then
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor

            Dim dtResult As New DataTable
            Dim dtProductDetail As New DataTable
            ' When grouping is wanted the attribute selection dialog is shown modally; otherwise
            ' gstrSelectedAttribute is emptied, so no attribute columns are merged and later code
            ' counts zero attribute columns. The variable is global and read again by the
            ' handlers, so it must describe the bound table.
            If chkProductGroup.Checked Then
                Dim oSel As New frmAttributeSelection
                oSel.ShowInTaskbar = False
                ApplyStyleSheet(oSel, Me.Name, "Form")
                oSel.ShowDialog()
                oSel.Dispose()
            Else
                gstrSelectedAttribute = ""
            End If
            ' Hide-zero is cleared before new data is bound; if it was on, its handler runs now
            ' against the grid still showing the previous result.
            chkHideZero.Checked = False
            ShowProgressBar("", Me)
            ' DoEvents lets the form and progress bar process pending messages between the long
            ' database calls.
            Application.DoEvents()
            Application.DoEvents()
            ' The stored procedure receives the To date as yyyy-MM-dd, the selected shop IDs as
            ' one string, the number of selected shops and 'All'. Its result needs a unique
            ' Product_Item_ID column plus Product_Number, Size and Comb columns, which are read
            ' below.
            strQuery = "Exec sp_Get_ItemClosingBalance_MultipleShops '" & Format(dtpToDate.Value, "yyyy-MM-dd") & "', '" & lstShopInfo.SelectedIDs & "'," & lstShopInfo.ListItem.SelectedItems.Count & ", 'All'"
            Dim dtShopClosing As DataTable = objclsBLLReports.GetDataTable(strQuery)
            Application.DoEvents()
            Application.DoEvents()
            strQuery = Nothing

            ' Sums quantity, retail value, cost value, the price-minus-average-cost difference and
            ' closing inventory per product item across the selected shops. Rounding to 2 places
            ' happens per inventory row before the SUM. Price and Cost Price are grouping keys
            ' too, so an item joined to two different prices yields two rows.
            strQuery = "SELECT TOP 100 PERCENT tblDefProducts.item_name AS [Product Name],SUM(tblShopProductInventory.quantity) AS Quantity,tblDefProductPrice.product_price AS Price," & _
                        "SUM(ROUND(tblShopProductInventory.quantity * tblDefProductPrice.product_price, 2)) AS [Value]," & _
                        "ISNULL(tblProductItem.Avg_Cost_Price,0) AS [Cost Price],SUM(ROUND(tblShopProductInventory.quantity * ISNULL(tblProductItem.Avg_Cost_Price,0), 2)) AS [Cost Value]," & _
                        "SUM(ROUND(tblShopProductInventory.quantity * tblDefProductPrice.product_price, 2) - ROUND(tblShopProductInventory.quantity * tblDefProducts.Average_cost, 2)) AS Difference," & _
                        "SUM(dbo.tblShopProductInventory.closing_inv) AS ClosingInv," & _
                        "tblProductItem.Product_Item_ID " & _
                        " FROM tblDefProducts INNER JOIN " & _
                        " tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN " & _
                        " tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN " & _
                        " tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " & _
                        " tblShopProductInventory ON tblProductItem.Product_Item_ID = tblShopProductInventory.Product_Item_ID INNER JOIN " & _
                        " tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id INNER JOIN " & _
                        " tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id"
            ' The query has no WHERE clause, so the product filter and the shop filter are added
            ' with AND to the ON condition of the last inner join; for inner joins this filters
            ' rows the same way a WHERE would.
            strQuery += String.Format(" AND {0} ", ctrlProductSelection.WhereString)

            strQuery += " And (tblShopProductInventory.shop_id in (" & lstShopInfo.SelectedIDs & ")) "
            Application.DoEvents()
            Application.DoEvents()
            ' View filter: 0 (or nothing selected) keeps all rows, 1 non-zero, 2 zero, 3 negative
            ' and 4 positive quantities. The test is on each shop's inventory row before summing,
            ' so with shops holding 5 and -5 of an item, choice 1 keeps both and the report shows
            ' 0.
            Select Case cmbView.SelectedIndex
                Case -1, 0
                Case 1
                    strQuery += " And (tblShopProductInventory.quantity <> 0)"
                Case 2
                    strQuery += " And(tblShopProductInventory.quantity =0)"
                Case 3
                    strQuery += " And (tblShopProductInventory.quantity  <0)"
                Case 4
                    strQuery += " And (tblShopProductInventory.quantity > 0)"
            End Select

            ' Grouping includes size code, colour name and code, price and average cost, so one
            ' result row stands for one product item at one price and cost.
            strQuery += " Group BY tblDefProducts.Product_number,tblDefProducts.item_name,tblDefSizes.field_code,tblDefProductPrice.product_price,ISNULL(tblProductItem.Avg_Cost_Price,0),tblDefCombinitions.field_Name,tblDefCombinitions.field_code , tblProductItem.Product_Item_ID"
            ' Descending product number and combination code keep rows of one product together,
            ' which AddSizes relies on when it merges consecutive rows of the same code and
            ' colour.
            strQuery += " ORDER BY tblDefProducts.Product_number DESC,tblDefCombinitions.field_code DESC"
            If dtProductDetail.Rows.Count > 0 Then dtProductDetail.Rows.Clear()
            Application.DoEvents()
            Application.DoEvents()
            dtProductDetail = objclsBLLReports.GetDataTable(strQuery)
            Dim dtTemp As New DataTable
            Dim dcTemp As DataColumn

            ' The first eleven columns follow the order of EnumGridDetail; Product_Item_ID is
            ' twelfth and is removed again after pivoting and attribute merging.
            dcTemp = New DataColumn("Product Code", GetType(System.String))
            dtTemp.Columns.Add(dcTemp)
            Dim dcTemp2 As DataColumn = New DataColumn("Product Name", GetType(System.String))
            dtTemp.Columns.Add(dcTemp2)
            Dim dcTemp5 As DataColumn = New DataColumn("Size", GetType(System.String))
            dtTemp.Columns.Add(dcTemp5)

            Dim dcTemp4 As DataColumn = New DataColumn("Colour", GetType(System.String))
            dtTemp.Columns.Add(dcTemp4)
            Dim dcTemp7 As DataColumn = New DataColumn("Quantity", GetType(Double))
            dtTemp.Columns.Add(dcTemp7)

            Dim dcTempPrice As DataColumn = New DataColumn("Price", GetType(Double))
            dtTemp.Columns.Add(dcTempPrice)

            Dim dcTempValue As DataColumn = New DataColumn("Value", GetType(Double))
            dtTemp.Columns.Add(dcTempValue)

            Dim dcTempCstPrice As DataColumn = New DataColumn("Cost Price", GetType(Double))
            dtTemp.Columns.Add(dcTempCstPrice)

            Dim dcTempCstValue As DataColumn = New DataColumn("Cost Value", GetType(Double))
            dtTemp.Columns.Add(dcTempCstValue)

            Dim dcTempDiff As DataColumn = New DataColumn("Difference", GetType(Double))
            dtTemp.Columns.Add(dcTempDiff)

            Dim dcTempClsInv As DataColumn = New DataColumn("Closing Inventory", GetType(Double))
            dtTemp.Columns.Add(dcTempClsInv)

            Dim dcTemp9 As DataColumn = New DataColumn("Product_Item_ID", GetType(Int32))
            dtTemp.Columns.Add(dcTemp9)
            Dim constraint As UniqueConstraint
            ' Making Product_Item_ID the primary key of the closing table lets Rows.Find look
            ' items up; adding it throws if the procedure returned the same item twice.
            constraint = New UniqueConstraint("Product_Item_ID", dtShopClosing.Columns("Product_Item_ID"), True)
            dtShopClosing.Constraints.Add(constraint)
            ' Only product items that also appear in the closing result are kept; others are
            ' dropped without notice. Code, size and colour come from the closing row, name and
            ' figures from the inventory query.
            For Each drProduct As DataRow In dtProductDetail.Rows
                Dim drShopClosing As DataRow = dtShopClosing.Rows.Find(drProduct.Item("Product_Item_ID"))
                If Not drShopClosing Is Nothing Then
                    Dim dr1 As DataRow
                    dr1 = dtTemp.NewRow
                    dr1("Product Code") = drShopClosing.Item("Product_Number")
                    dr1("Product Name") = drProduct.Item("Product Name")
                    dr1("Size") = drShopClosing.Item("Size")
                    dr1("Colour") = drShopClosing.Item("Comb")
                    dr1("Quantity") = drProduct.Item("Quantity")
                    dr1("Price") = drProduct.Item("Price")
                    dr1("Value") = drProduct.Item("Value")
                    dr1("Cost Price") = drProduct.Item("Cost Price")
                    dr1("Cost Value") = drProduct.Item("Cost Value")
                    dr1("Difference") = drProduct.Item("Difference")
                    dr1("Closing Inventory") = drProduct.Item("ClosingInv")
                    dr1("Product_Item_id") = drProduct.Item("Product_Item_id")
                    dtTemp.Rows.Add(dr1)
                End If
            Next

            If Not dtTemp Is Nothing Then
                If dtTemp.Rows.Count > 0 Then
                    Application.DoEvents()
                    Application.DoEvents()
                    ' intColCount is taken from the pivoted table before attribute columns are
                    ' merged, then reduced by one for the removed Product_Item_ID;
                    ' ApplyGridSettings depends on it excluding attribute columns.
                    dtTemp = AddSizes(dtTemp)
                    intColCount = dtTemp.Columns.Count
                    If Len(gstrSelectedAttribute) > 0 Then
                        ' MergeProductAttribute receives the key column name and the
                        ' comma-separated attribute list; Product_Item_ID is still present at this
                        ' point and is removed only afterwards.
                        dtTemp = MergeProductAttribute(dtTemp, "Product_Item_ID", gstrSelectedAttribute)
                        Application.DoEvents()
                    End If
                    dtTemp.Columns.Remove("Product_Item_ID")
                    intColCount = intColCount - 1
                    Application.DoEvents()
                    Application.DoEvents()
                    ' RetrieveStructure rebuilds the grid columns from the new table; it must come
                    ' before ApplyGridSettings, which addresses these columns by index and name.
                    grdAllRecords.DataSource = dtTemp
                    grdAllRecords.RetrieveStructure()
                    TabShopInventoryMatrix.SelectTab(TabPgResult)

                    Me.Cursor = Cursors.Default
                    ' Price display is reset to hidden retail for each new result. Changing these
                    ' can raise their CheckedChanged handlers, which run ApplyGridSettings on the
                    ' new grid because it now has rows; the explicit call below covers the case
                    ' where no value changed.
                    chkShowPrice.Checked = False
                    optRetail.Checked = True
                    optCost.Checked = False
                    Application.DoEvents()
                    Application.DoEvents()
                    ApplyGridSettings()
                    UiCtrlGridBar.txtGridTitle.Text = "Shop Inventory Matrix Report"
                    EndProgressBar(Me)
                Else
                    EndProgressBar(Me)
                    ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    Me.Cursor = Cursors.Default
                End If
            End If
        Catch ex As Exception
            ' Progress bar and cursor are restored here because the caller only shows the message.
            EndProgressBar(Me)
            Me.Cursor = Cursors.Default
            Throw ex

        End Try
    End Sub
    ''' <summary>
    ''' Pivots the flat one-row-per-item table into one row per product code and colour, with five
    ''' columns per size of the selected line item. Sizes come from tblDefSizes in sort order, so
    ''' every size gets columns even when a product has stock in only some of them. Only consecutive
    ''' input rows merge, so the row order of ShowResult's query decides which rows combine.
    ''' </summary>
    Private Function AddSizes(ByVal dtMain As DataTable) As DataTable
        Try
            Dim dtTemp As DataTable
            Dim dr As DataRow
            Dim strProductCode As String
            Dim strColor As String
            dtTemp = dtMain.Clone
            Dim objClsReport As DALReports
            Dim strAllSize As String
            ' Size codes become DataColumn names, so they must be unique and every Size value in
            ' dtMain must be one of them.
            strAllSize = "SELECT tblDefSizes.size_id,field_code As Size " & _
                            "FROM tblDefSizes  " & _
                            " Where (line_item_id in (" & ctrlProductSelection.lstLineItems.SelectedIDs & ")) ORDER BY tblDefSizes.sort_order, tblDefSizes.field_code"
            objClsReport = New DALReports
            Dim dtSize As DataTable = objClsReport.GetDataTable(strAllSize)
            Dim constraint As UniqueConstraint
            ' Column 1 is Size; making it a unique primary key makes a duplicate size code fail
            ' here, before any column is added.
            constraint = New UniqueConstraint("Size", dtSize.Columns(1), True)
            dtSize.Constraints.Add(constraint)
            If Not dtSize Is Nothing Then
                Dim dcGoogol As DataColumn
                Dim dcGoogol2 As DataColumn
                Dim dcGoogol3 As DataColumn
                Dim dcGoogol4 As DataColumn
                Dim dcGoogol5 As DataColumn

                ' The five columns per size are added in the order quantity, R-Price, R-Value,
                ' Cost-Price, Cost-Value; ApplyGridSettings and its total expressions depend on
                ' this order through the offsets +1 to +4. With sizes S and M the new columns are
                ' S, SR-Price, SR-Value, SCost-Price, SCost-Value, M, MR-Price and so on.
                For intCount As Integer = 0 To dtSize.Rows.Count - 1
                    ' Size quantity columns are Double, so a fractional quantity keeps its
                    ' decimal part.
                    dcGoogol5 = New DataColumn(dtSize.Rows(intCount).Item("Size"), GetType(System.Double))
                    dcGoogol2 = New DataColumn(dtSize.Rows(intCount).Item("Size") & "R-Price", GetType(System.Double))
                    dcGoogol3 = New DataColumn(dtSize.Rows(intCount).Item("Size") & "R-Value", GetType(System.Double))
                    dcGoogol = New DataColumn(dtSize.Rows(intCount).Item("Size") & "Cost-Price", GetType(System.Double))
                    dcGoogol4 = New DataColumn(dtSize.Rows(intCount).Item("Size") & "Cost-Value", GetType(System.Double))
                    dtTemp.Columns.Add(dcGoogol5)
                    dtTemp.Columns.Add(dcGoogol2)
                    dtTemp.Columns.Add(dcGoogol3)
                    dtTemp.Columns.Add(dcGoogol)
                    dtTemp.Columns.Add(dcGoogol4)
                Next
                ' Total Qty and Total Value stay empty here; ApplyGridSettings turns them into
                ' expression columns.
                Dim dcGoogol6 As DataColumn = New DataColumn("Total Qty", GetType(System.Double))
                dtTemp.Columns.Add(dcGoogol6)
                Dim dcGoogol7 As DataColumn = New DataColumn("Total Value", GetType(System.Double))
                dtTemp.Columns.Add(dcGoogol7)
                ' dr is the output row being filled and strProductCode and strColor hold its key.
                ' Example: input rows (P1, Red, S, 3), (P1, Red, M, 5), (P2, Blue, S, 2) give a
                ' P1/Red row with S = 3 and M = 5, and a P2/Blue row with S = 2 and M left DBNull.
                For intCount As Integer = 0 To dtMain.Rows.Count - 1
                    If strProductCode = dtMain.Rows(intCount).Item("Product Code") And strColor = dtMain.Rows(intCount).Item("Colour") Then
                        dr.Item("Product Code") = dtMain.Rows(intCount).Item("Product Code")
                        dr.Item("Colour") = dtMain.Rows(intCount).Item("Colour")
                        dr.Item("Product Name") = dtMain.Rows(intCount).Item("Product Name")
                        dr.Item("Product_Item_ID") = dtMain.Rows(intCount).Item("Product_Item_ID")
                        ' If one product and colour has two input rows of the same size, these
                        ' assignments overwrite the earlier values instead of adding them;
                        ' Product_Item_ID is overwritten as well, so a merged row keeps the ID of
                        ' its last input row. A Size with no matching column makes the indexer
                        ' throw, and the error is rethrown to ShowResult.
                        dr.Item(dtMain.Rows(intCount).Item("Size")) = Val(dtMain.Rows(intCount).Item("Quantity").ToString & "")
                        dr.Item(dtMain.Rows(intCount).Item("Size") & "R-Price") = dtMain.Rows(intCount).Item("Price")
                        dr.Item(dtMain.Rows(intCount).Item("Size") & "R-Value") = dtMain.Rows(intCount).Item("Value")
                        dr.Item(dtMain.Rows(intCount).Item("Size") & "Cost-Price") = dtMain.Rows(intCount).Item("Cost Price")
                        dr.Item(dtMain.Rows(intCount).Item("Size") & "Cost-Value") = dtMain.Rows(intCount).Item("Cost Value")
                    Else
                        ' A new key starts a new output row; it is added to the table at once and
                        ' filled further by the merge branch on later iterations.
                        dr = dtTemp.NewRow
                        dr.Item("Product Code") = dtMain.Rows(intCount).Item("Product Code")
                        dr.Item("Product Name") = dtMain.Rows(intCount).Item("Product Name")
                        dr.Item("Colour") = dtMain.Rows(intCount).Item("Colour")
                        dr.Item("Product_Item_ID") = dtMain.Rows(intCount).Item("Product_Item_ID")
                        dr.Item(dtMain.Rows(intCount).Item("Size")) = dtMain.Rows(intCount).Item("Quantity")
                        dr.Item(dtMain.Rows(intCount).Item("Size") & "R-Price") = dtMain.Rows(intCount).Item("Price")
                        dr.Item(dtMain.Rows(intCount).Item("Size") & "R-Value") = dtMain.Rows(intCount).Item("Value")
                        dr.Item(dtMain.Rows(intCount).Item("Size") & "Cost-Price") = dtMain.Rows(intCount).Item("Cost Price")
                        dr.Item(dtMain.Rows(intCount).Item("Size") & "Cost-Value") = dtMain.Rows(intCount).Item("Cost Value")
                        dtTemp.Rows.Add(dr)
                        strProductCode = dtMain.Rows(intCount).Item("Product Code")
                        strColor = dtMain.Rows(intCount).Item("Colour")


                    End If
                Next
                Return dtTemp
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Sub frmShopInventoryMatrix_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopInventoryMatrix_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' KeyPreview lets the form's KeyDown handler see Ctrl+X before the focused control
            ' does.
            Me.KeyPreview = True
            ' Security entries are looked up under frmShopInventoryMatrix, not under this form's
            ' own name.
            mobjControlList = GetFormSecurityControls("frmShopInventoryMatrix")
            ctrlProductSelection.ConfigureControl()
            FillCombos()
            ' Select-all and inverse are hidden and single selection is set, so only one line item
            ' can be chosen.
            ctrlProductSelection.lstLineItems.btnSelectAll.Visible = False
            ctrlProductSelection.lstLineItems.btnInverse.Visible = False
            ctrlProductSelection.lstLineItems.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One
            cmbView.SelectedIndex = 0
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.[ReadOnly], "")
            ' The report template control is given the form, shop list and product selection
            ' control before being configured; choosing a template raises SelectIndexChange,
            ' handled at the end of this class.
            UiCtrlReportTemplate.Form = Me
            UiCtrlReportTemplate.ShopList = lstShopInfo
            UiCtrlReportTemplate.Control = ctrlProductSelection
            UiCtrlReportTemplate.ConfigureControl()
            ReSetControls()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopInventoryMatrix_Keydown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+X closes the form, but only while the Exit button is enabled.
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then
                    Me.Close()
                End If
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' All six toolbar buttons close the form; apart from Exit they are disabled by ApplySecurity.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click, btnExit.Click, btnNew.Click, btnSave.Click, btnUpdate.Click, btnDelete.Click
        Me.Close()
    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        ' Column 1 exists only after a result has been bound, hence the row-count guard;
        ' ApplyGridSettings applies the same rule on each pass.
        If grdAllRecords.RowCount > 0 Then
            grdAllRecords.RootTable.Columns(1).Visible = chkProductDetail.Checked
        End If
    End Sub

    ''' <summary>
    ''' Hides or restores size columns whose total is zero. Hidden columns are marked with Tag "H"
    ''' so that unchecking shows only those columns again. The loop stops two columns before the
    ''' attribute columns, so Total Qty and Total Value are never hidden; with two sizes it covers
    ''' 11 to 20.
    ''' </summary>
    Private Sub chkHideZero_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHideZero.CheckedChanged
        Try
            If grdAllRecords.RowCount > 0 Then
                Dim dtSource As DataTable
                dtSource = grdAllRecords.DataSource
                Dim strListItems() As String
                Dim intLengthOfAttributes As Integer

                If Len(gstrSelectedAttribute) > 0 Then
                    strListItems = gstrSelectedAttribute.Split(",")
                End If
                If strListItems Is Nothing Then
                    intLengthOfAttributes = 0
                Else
                    strListItems = gstrSelectedAttribute.Split(",")
                    intLengthOfAttributes = strListItems.Length
                End If
                If chkHideZero.Checked Then
                    Dim dtSourceClone As DataTable = dtSource.Clone
                    Dim strAdvQuery As String = ""
                    For i As Integer = System.Enum.GetValues(GetType(EnumGridDetail)).Length To grdAllRecords.RootTable.Columns.Count - 3 - intLengthOfAttributes
                        If Not (grdAllRecords.RootTable.Columns(i).Type.ToString = "System.String" Or grdAllRecords.RootTable.Columns(i).Type.ToString = "System.DateTime") Then
                            ' The test reads the grid's total row, so only columns carrying a
                            ' total qualify; R-Price and Cost-Price columns have no total and are
                            ' never hidden here. A quantity column with entries 4 and -4 totals 0
                            ' and is hidden.
                            If grdAllRecords.RootTable.Columns(i).AggregateFunction <> AggregateFunction.None AndAlso grdAllRecords.GetTotalRow.Cells(i).Value = 0 Then
                                grdAllRecords.RootTable.Columns(i).Visible = False
                                grdAllRecords.RootTable.Columns(i).Tag = "H"
                            End If
                        End If
                    Next
                Else
                    For i As Integer = System.Enum.GetValues(GetType(EnumGridDetail)).Length To grdAllRecords.RootTable.Columns.Count - 3 - intLengthOfAttributes
                        If Not (grdAllRecords.RootTable.Columns(i).Type.ToString = "System.String" Or grdAllRecords.RootTable.Columns(i).Type.ToString = "System.DateTime") Then
                            If grdAllRecords.RootTable.Columns(i).Tag = "H" Then
                                grdAllRecords.RootTable.Columns(i).Visible = True
                            End If
                        End If
                    Next
                End If
                ' ApplyGridSettings runs afterwards and re-applies price visibility by caption, so
                ' the show-price setting takes precedence over hide-zero for the retail and cost
                ' value columns.
                ApplyGridSettings()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the price and value columns of the chosen pricing, then reapplies all
    ''' settings. Non-cost users are forced to retail first, so cost columns stay hidden for them.
    ''' </summary>
    Private Sub chkShowPrice_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowPrice.CheckedChanged
        Try
            If grdAllRecords.RowCount > 0 Then
                If Not gObjUserInfo.IsCostUser Then
                    optCost.Checked = False
                    optRetail.Checked = True
                End If

                ' Columns are matched by caption, so the loop changes only the four price and
                ' value column kinds.
                For intCount As Integer = System.Enum.GetValues(GetType(EnumGridDetail)).Length To grdAllRecords.RootTable.Columns.Count - 3
                    If optRetail.Checked Then
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "R. Price" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = chkShowPrice.Checked
                        End If
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "R. Val" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = chkShowPrice.Checked
                        End If
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "Cst. Price" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = False
                        End If
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "Cst. Value" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = False
                        End If
                    ElseIf optCost.Checked Then
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "R. Price" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = False
                        End If
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "R. Val" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = False
                        End If
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "Cst. Price" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = chkShowPrice.Checked
                        End If
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "Cst. Value" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = chkShowPrice.Checked
                        End If
                    Else
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "R. Price" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = False
                        End If
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "R. Val" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = False
                        End If
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "Cst. Price" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = False
                        End If
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "Cst. Value" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = False
                        End If
                    End If
                Next
                ApplyGridSettings()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Switching to retail shows the retail price and value columns only when show-price is on; the
    ''' Total Value caption and, through ApplyGridSettings, its formula follow the new option.
    ''' </summary>
    Private Sub optRetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRetail.CheckedChanged
        Try
            If grdAllRecords.RowCount > 0 Then
                If chkShowPrice.Checked Then
                    For intCount As Integer = System.Enum.GetValues(GetType(EnumGridDetail)).Length To grdAllRecords.RootTable.Columns.Count - 3
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "R. Price" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = True
                        End If
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "R. Val" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = True
                        End If
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "Cst. Price" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = False
                        End If
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "Cst. Value" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = False
                        End If
                    Next
                End If
                If optCost.Checked Then
                    grdAllRecords.RootTable.Columns("Total Value").Caption = "Total Cost Value"
                Else
                    grdAllRecords.RootTable.Columns("Total Value").Caption = "Total Retail Value"
                End If
                ApplyGridSettings()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of optRetail_CheckedChanged for cost. When the two options flip together both
    ''' handlers can run, and each ends with a full ApplyGridSettings pass.
    ''' </summary>
    Private Sub optCost_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCost.CheckedChanged
        Try
            If grdAllRecords.RowCount > 0 Then
                If chkShowPrice.Checked Then
                    For intCount As Integer = System.Enum.GetValues(GetType(EnumGridDetail)).Length To grdAllRecords.RootTable.Columns.Count - 3
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "R. Price" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = False
                        End If
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "R. Val" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = False
                        End If
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "Cst. Price" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = True
                        End If
                        If grdAllRecords.RootTable.Columns(intCount).Caption = "Cst. Value" Then
                            grdAllRecords.RootTable.Columns(intCount).Visible = True
                        End If
                    Next
                End If
                If optCost.Checked Then
                    grdAllRecords.RootTable.Columns("Total Value").Caption = "Total Cost Value"
                Else
                    grdAllRecords.RootTable.Columns("Total Value").Caption = "Total Retail Value"
                End If
                ApplyGridSettings("")
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads a saved report template into the option controls. Index 0 restores defaults; any other
    ''' index reads each control's saved value from tbl by control name. Setting each control raises
    ''' its own handler, so a grid with rows is updated along the way.
    ''' </summary>
    Private Sub UiCtrlReportTemplate_SelectIndexChange(ByVal tbl As DataTable) Handles UiCtrlReportTemplate.SelectIndexChange
        Try
            If UiCtrlReportTemplate.cmbTemplate.SelectedIndex = 0 Then
                ' Convert.ToBoolean accepts only true or false text, in any case, and throws on
                ' other values, which ends here with an error message.
                chkProductDetail.Checked = IIf(Convert.ToBoolean(GetSystemConfigurationValue("Product_Detail")) = True, True, False)
                chkShowPrice.Checked = False
                optRetail.Checked = True
                optCost.Checked = False
                chkHideZero.Checked = False
                cmbView.SelectedIndex = 0
            Else
                ' Rows.Find needs tbl to have a primary key on control names; a name with no saved
                ' row gives Nothing, the indexer then throws, and the remaining settings are
                ' skipped after the error message.
                chkProductDetail.Checked = tbl.Rows.Find(chkProductDetail.Name)("Key_Values")
                chkShowPrice.Checked = tbl.Rows.Find(chkShowPrice.Name)("Key_Values")
                ' Retail is forced on and cost forced off for non-cost users, whatever the
                ' template saved.
                optRetail.Checked = CBool(tbl.Rows.Find(optRetail.Name)("Key_Values")) OrElse Not gObjUserInfo.IsCostUser
                optCost.Checked = CBool(tbl.Rows.Find(optCost.Name)("Key_Values")) AndAlso gObjUserInfo.IsCostUser
                chkHideZero.Checked = tbl.Rows.Find(chkHideZero.Name)("Key_Values")
                ' The view choice is restored by its text rather than by its index.
                cmbView.Text = tbl.Rows.Find(cmbView.Name)("Key_Values")
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
