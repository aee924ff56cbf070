Imports Janus.Windows.GridEX
Imports Utility.Utility
Imports DAL

''' <summary>
''' Builds a day-by-day stock movement report for one shop over a chosen date range and shows it in
''' a GridEX grid, with quantity, selling value and cost for each kind of movement. Clicking
''' Generate runs IsValidate and then ShowResult. ShowResult calls five query methods for per-day
''' receipts, dispatches, sales and returns, production transfers and closed physical checks, and
''' GetStockOpening for the balance before the range. It keys those results by date, writes one row
''' per day and carries each day's closing into the next day's opening. ApplyGridSettings and the
''' three check-box handlers then format the columns and show or hide them by position.
''' </summary>
Public Class rptShopDayWiseMovementA
    Implements IGeneral

    ''' <summary>
    ''' Security control names loaded in the Load handler. ApplySecurity looks up "btnExport" and
    ''' "btnPrint" here, so this must be filled before ApplySecurity runs, which is why Load fetches
    ''' it first. A name that is not in the collection returns Nothing, and the matching grid bar
    ''' button is disabled.
    ''' </summary>
    Dim mobjControlList As Collections.Specialized.NameValueCollection
    Dim strQry As String = String.Empty
    Dim strShopIDs As String = String.Empty
    Dim strSalePersonIDs As String = String.Empty

#Region "Interface Implementation"

    ''' <summary>
    ''' Grid column positions, in the same order as the columns ShowResult adds to its DataTable.
    ''' RetrieveStructure builds the grid columns in table order, so each member is a direct index
    ''' into RootTable.Columns. After Trans_Date the columns come in triples of quantity, value and
    ''' cost. Net_Sales, Discount and Net_Sales_Value sit at 16, 17 and 18, where the step-by-three
    ''' loops treat them as quantity, value and cost slots. Any member added or moved here needs a
    ''' matching column at the same position in ShowResult.
    ''' </summary>
    Private Enum EnumGridDetail
        Trans_Date = 0
        Opening_Balance
        Opening_Value
        Cost_Value
        Stock_In
        SI_Value
        SI_Cost
        Stock_Out
        SO_Value
        SO_Cost
        Sales
        Sales_Value
        Sales_Cost
        Sales_Return
        Sales_Return_Val
        Sales_Return_Cost
        Net_Sales
        Discount
        Net_Sales_Value
        Purchase_In
        Purchase_In_Val
        Purcahse_In_Cost
        Purchase_Out
        Purchase_Out_Val
        Purcahse_Out_Cost
        Physical
        Physical_Val
        Physical_Cost
        Closing
        Closing_Val
        Closing_Cost
    End Enum

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    ''' <summary>
    ''' Admin and Sale group users get every shop from the cached Shops table. Shop group users get
    ''' a view filtered to their own shop ID, so their combo holds a single entry. Any other group
    ''' type leaves the combo unbound. Each branch binds a Copy of the cached table, so the binding
    ''' and filtering done here leave the shared cached table as it was. The "Shop ID" value member
    ''' is what ShowResult later reads as the shop to report on.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim dtbItems As DataTable
            If gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Admin Or gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Sale Then
                dtbItems = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.Shops.ToString), DataTable).Copy
                cmbShop.DataSource = dtbItems
                cmbShop.DisplayMember = "Shop"
                cmbShop.ValueMember = "Shop ID"
            ElseIf gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Shop Then
                dtbItems = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.Shops.ToString), DataTable).Copy
                ' For shop 7 the filter text becomes "[Shop ID] = 7". The brackets are needed
                ' because the column name contains a space.
                Dim dvData As DataView = GetFilterDataFromDataTable(dtbItems, "[Shop ID] = " & gObjUserInfo.ShopInfo.ShopID, "")
                cmbShop.DataSource = dvData
                cmbShop.DisplayMember = "Shop"
                cmbShop.ValueMember = "Shop ID"
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Exit Sub

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Sets the caption and number format of each column through the EnumGridDetail indexes. It can
    ''' only work after RetrieveStructure has created the grid columns from the report table, and
    ''' ShowResult calls it at that point. Errors are shown rather than rethrown, so a failure
    ''' partway through can leave some columns formatted and others not.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try

            grdAllRecords.RootTable.Columns(EnumGridDetail.Trans_Date).Caption = "Date"

            grdAllRecords.RootTable.Columns(EnumGridDetail.Opening_Balance).Caption = "Op Balance"
            ' Quantity columns use gintQtyRound decimal places, while value and cost columns use
            ' gintAmountRound. With 2, the pattern is "###,###,##0.00" and 1234.5 displays as
            ' 1,234.50. With 0 the pattern has no decimal part, and 1234 displays as 1,234.
            ' TotalFormatString applies the same pattern to the footer total.
            grdAllRecords.RootTable.Columns(EnumGridDetail.Opening_Balance).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Opening_Balance).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Opening_Value).Caption = "Op Value"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Opening_Value).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Opening_Value).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Cost_Value).Caption = "Cost Value"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Cost_Value).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Cost_Value).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Stock_In).Caption = "Stock In"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Stock_In).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Stock_In).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.SI_Value).Caption = "SI Value"
            grdAllRecords.RootTable.Columns(EnumGridDetail.SI_Value).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.SI_Value).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

            ' Every cost column gets the exact caption "Cost Value". The loop further down picks
            ' cost columns by that caption and ties their visibility to IsCostUser, so a column
            ' given a different caption falls outside that rule.
            grdAllRecords.RootTable.Columns(EnumGridDetail.SI_Cost).Caption = "Cost Value"
            grdAllRecords.RootTable.Columns(EnumGridDetail.SI_Cost).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.SI_Cost).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Stock_Out).Caption = "Stock Out"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Stock_Out).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Stock_Out).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.SO_Value).Caption = "SO Value"
            grdAllRecords.RootTable.Columns(EnumGridDetail.SO_Value).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.SO_Value).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.SO_Cost).Caption = "Cost Value"
            grdAllRecords.RootTable.Columns(EnumGridDetail.SO_Cost).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.SO_Cost).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales).Caption = "Sales"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales_Value).Caption = "Sales Value"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales_Value).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales_Value).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales_Cost).Caption = "Cost Value"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales_Cost).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales_Cost).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales_Return).Caption = "Sales Ret"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales_Return).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales_Return).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales_Return_Val).Caption = "SR Value"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales_Return_Val).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales_Return_Val).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales_Return_Cost).Caption = "Cost Value"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales_Return_Cost).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Sales_Return_Cost).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Net_Sales).Caption = "Net Sales"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Net_Sales).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Net_Sales).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Discount).Caption = "Discount"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Discount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Discount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Net_Sales_Value).Caption = "Net Sale Value"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Net_Sales_Value).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Net_Sales_Value).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Purchase_In).Caption = "Pur In"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Purchase_In).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Purchase_In).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Purchase_In_Val).Caption = "Pur In Value"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Purchase_In_Val).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Purchase_In_Val).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Purcahse_In_Cost).Caption = "Cost Value"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Purcahse_In_Cost).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Purcahse_In_Cost).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Purchase_Out).Caption = "Pur Out"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Purchase_Out).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Purchase_Out).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Purchase_Out_Val).Caption = "Pur Out Value"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Purchase_Out_Val).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Purchase_Out_Val).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Purcahse_Out_Cost).Caption = "Cost Value"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Purcahse_Out_Cost).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Purcahse_Out_Cost).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Physical).Caption = "Physical"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Physical).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Physical).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Physical_Val).Caption = "Physical Value"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Physical_Val).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Physical_Val).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Physical_Cost).Caption = "Cost Value"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Physical_Cost).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Physical_Cost).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Closing).Caption = "Closing"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Closing).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Closing).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Closing_Val).Caption = "Closing Value"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Closing_Val).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Closing_Val).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Closing_Cost).Caption = "Cost Value"
            grdAllRecords.RootTable.Columns(EnumGridDetail.Closing_Cost).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Closing_Cost).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))


            ' Keeps the Date column in place while the user scrolls across the thirty figure
            ' columns.
            grdAllRecords.FrozenColumns = 1

            ' Column 0 gets no footer aggregate. The loop below matches the date column by its
            ' "Date" caption rather than by index, sets a Sum aggregate on every other column and
            ' right-aligns it. Each footer therefore adds that column over all days in the range,
            ' opening and closing balances included.
            grdAllRecords.RootTable.Columns(0).AggregateFunction = AggregateFunction.None

            For Each gxColumn As GridEXColumn In grdAllRecords.RootTable.Columns
                If Not gxColumn.Caption = "Date" Then
                    gxColumn.AggregateFunction = AggregateFunction.Sum
                    gxColumn.TextAlignment = TextAlignment.Far
                End If
            Next

            ' Visits indexes 3, 6, …, 30, which is the cost slot of each triple. Index 18
            ' (Net_Sales_Value) also falls on this path, but its caption is "Net Sale Value", so
            ' only real cost columns follow gObjUserInfo.IsCostUser.
            For i As Integer = 3 To grdAllRecords.RootTable.Columns.Count - 1 Step 3
                If grdAllRecords.RootTable.Columns(i).Caption = "Cost Value" Then
                    grdAllRecords.RootTable.Columns(i).Visible = gObjUserInfo.IsCostUser
                End If
            Next

            ' When the decrypted "Version" configuration value equals "1", the six stock-in and
            ' stock-out columns are hidden. The check-box handlers repeat this test after their
            ' loops because those loops would otherwise make the columns visible again.
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = "1" Then
                grdAllRecords.RootTable.Columns(EnumGridDetail.Stock_In).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.SI_Value).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.SI_Cost).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.Stock_Out).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.SO_Value).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.SO_Cost).Visible = False
            End If

            ' Called after all the captions above have been set, so anything it applies for this
            ' form and grid name takes effect over them.
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Compares the raw "Version" configuration value here, without the Decrypt call the grid
    ''' methods use. For any other value the first entry is selected and the user picks a shop. For
    ''' "1", index 1 is selected and the combo and its label are hidden, so the report runs for that
    ''' shop without a choice. Setting index 1 needs at least two entries in the list, and any
    ''' exception is rethrown to the Load handler.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            If Not GetSystemConfigurationValue("Version") = "1" Then
                cmbShop.SelectedIndex = 0
            Else
                cmbShop.SelectedIndex = 1
                cmbShop.Visible = False
                lblShop.Visible = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' New and Disabled disable the four navigation buttons, and Edit enables them. Any other mode
    ''' leaves them as they are. This form only calls it with Disabled, from ApplySecurity.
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
            ElseIf mode = EnumDataMode.Disabled Then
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
    ''' The form never edits records, so the record buttons are disabled whatever Mode is passed,
    ''' navigation is disabled and only the grid stays enabled. Export and print are left as they
    ''' are when their names appear in mobjControlList and are disabled when the names are absent.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.Disabled)
            grdAllRecords.Enabled = True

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

    ''' <summary>
    ''' Runs two checks in order. On the first failure it shows a message, moves focus to the
    ''' offending control and returns False, so btnGenerateReport_Click stops before ShowResult.
    ''' Equal from and to dates pass and produce a one-day report. At least one entry must be
    ''' selected in the criteria control's line item list; the queries then filter by that control's
    ''' WhereString.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If dtpFromDate.Value > dtpToDate.Value Then
                ShowValidationMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFromDate.Focus()
                Return False
            End If
            If UiCtrlReportCriteria1.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                UiCtrlReportCriteria1.lstLineItems.ListItem.Focus()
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


    Private Sub ShowResult()
        Try
            ' With more than one shop in the list, index 0 or no selection (-1) is refused, so a
            ' shop from index 1 on must be chosen. A list with exactly one entry, as Shop group
            ' users get, passes at index 0.
            If cmbShop.Items.Count > 1 AndAlso cmbShop.SelectedIndex < 1 Then
                ShowErrorMessage(GetMessageString("gMsgShopSelectionValidation"))
                cmbShop.Focus()
                Exit Sub
            End If

            ' The DoEvents calls throughout this method let the form repaint and keep the progress
            ' bar moving between the long queries. Everything runs on the UI thread, so any
            ' pending user input is also handled at those points.
            ShowProgressBar("", Me)
            Application.DoEvents()
            Dim dtStockOpening As DataTable
            Dim dtStockIn As DataTable
            Dim dtStockOut As DataTable
            Dim dtSalesAndReturn As DataTable
            Dim dtProduction As DataTable
            Dim dtPhysical As DataTable
            ' The "Shop ID" value bound in FillCombos. It is passed as ShopID to every query
            ' method and placed straight into their SQL text.
            Dim intShopID As Integer = CType(cmbShop.SelectedValue, Integer)
            ' Stays empty, so the "If Len(Criteria) > 0" branches in the query methods add
            ' nothing. All product filtering comes from UiCtrlReportCriteria1.WhereString, which
            ' each query appends itself.
            Dim strCriteria As String = ""
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            ' Formatting to "yyyy-MM-dd" and converting back with CDate drops the time of day from
            ' the picker values, so each query works on whole days. The date text is built from
            ' the picker values each time, and every call passes the same two dates.
            dtStockOpening = GetStockOpening(intShopID, CDate(Format(dtpFromDate.Value, "yyyy-MM-dd")), CDate(Format(dtpToDate.Value, "yyyy-MM-dd")), strCriteria)
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            dtStockIn = GetStockIn(intShopID, CDate(Format(dtpFromDate.Value, "yyyy-MM-dd")), CDate(Format(dtpToDate.Value, "yyyy-MM-dd")), strCriteria)
            ' A UniqueConstraint created with isPrimaryKey True makes receive_date the table's
            ' primary key, and Rows.Find in the day loop needs that key. Adding it throws if two
            ' rows share a date. GetStockIn groups by shop and day under a single shop filter,
            ' which keeps the dates distinct, and the same holds for the tables below.
            Dim cnxStockIn As New UniqueConstraint("StockInDate", dtStockIn.Columns("receive_date"), True)
            dtStockIn.Constraints.Add(cnxStockIn)
            Application.DoEvents()
            dtStockOut = GetStockOut(intShopID, CDate(Format(dtpFromDate.Value, "yyyy-MM-dd")), CDate(Format(dtpToDate.Value, "yyyy-MM-dd")), strCriteria)
            Dim cnxStockOut As New UniqueConstraint("StockOutDate", dtStockOut.Columns("dispatch_date"), True)
            dtStockOut.Constraints.Add(cnxStockOut)
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            dtSalesAndReturn = GetSalesAndReturn(intShopID, CDate(Format(dtpFromDate.Value, "yyyy-MM-dd")), CDate(Format(dtpToDate.Value, "yyyy-MM-dd")), strCriteria)
            ' The sale_date key is text in "yyyy-MM-dd" form (SQL style 120 cut to ten
            ' characters). That matches the string the day loop passes to Find, so the lookup
            ' compares equal text.
            Dim cnxSales As New UniqueConstraint("SaleDate", dtSalesAndReturn.Columns("sale_date"), True)
            dtSalesAndReturn.Constraints.Add(cnxSales)
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            dtProduction = GetProduction(intShopID, CDate(Format(dtpFromDate.Value, "yyyy-MM-dd")), CDate(Format(dtpToDate.Value, "yyyy-MM-dd")), strCriteria)
            ' transaction_date here is text in SQL style 105, day-month-year with dashes. That is
            ' why the day loop looks up production with "dd-MM-yyyy" while the other tables use
            ' "yyyy-MM-dd".
            Dim cnxProduction As New UniqueConstraint("ProductionDate", dtProduction.Columns("transaction_date"), True)
            dtProduction.Constraints.Add(cnxProduction)
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            dtPhysical = GetPhysical(intShopID, CDate(Format(dtpFromDate.Value, "yyyy-MM-dd")), CDate(Format(dtpToDate.Value, "yyyy-MM-dd")), strCriteria)
            Dim cnxPhysical As New UniqueConstraint("PhysicalDate", dtPhysical.Columns("check_date"), True)
            dtPhysical.Constraints.Add(cnxPhysical)

            ' iCount is the number of days between the two dates, and the loop below runs from 0
            ' to iCount inclusive. A range from day D to day D+2 gives iCount 2 and rows for D,
            ' D+1 and D+2. IsValidate has already refused a from date later than the to date.
            Dim dtDate As DateTime = CType(Format(dtpFromDate.Value, "yyyy-MM-dd"), System.DateTime)
            Dim dteTo As Object = Format(dtpToDate.Value, "yyyy-MM-dd")
            Dim iCount As Integer = CInt(DateDiff(DateInterval.Day, dtDate, CDate(dteTo)))

            Dim dtbShop As New DataTable
            If dtbShop.Columns.Count > 0 Then dtbShop.Columns.Clear()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            ' The order in which columns are added sets their grid positions and must match
            ' EnumGridDetail. The figure columns are typed Double, so text assigned later is
            ' converted to a number as it is stored. Columns that receive nothing on a given day
            ' stay DBNull and show as empty cells.
            Dim colDate As New DataColumn("Date", GetType(System.DateTime))
            dtbShop.Columns.Add(colDate)

            Dim colOpBal As New DataColumn("OPBal", GetType(System.Double))
            dtbShop.Columns.Add(colOpBal)
            Dim colOPValue As New DataColumn("OPValue", GetType(System.Double))
            dtbShop.Columns.Add(colOPValue)
            Dim colOPCost As New DataColumn("OPCost", GetType(System.Double))
            dtbShop.Columns.Add(colOPCost)

            Dim colStockIN As New DataColumn("StockIN", GetType(System.Double))
            dtbShop.Columns.Add(colStockIN)
            Dim colStockINValue As New DataColumn("StockInValue", GetType(System.Double))
            dtbShop.Columns.Add(colStockINValue)
            Dim colStockINCost As New DataColumn("StockInCost", GetType(System.Double))
            dtbShop.Columns.Add(colStockINCost)
            Application.DoEvents()
            Application.DoEvents()
            Dim colStockOut As New DataColumn("StockOut", GetType(System.Double))
            dtbShop.Columns.Add(colStockOut)
            Dim colStockOutValue As New DataColumn("StockOutValue", GetType(System.Double))
            dtbShop.Columns.Add(colStockOutValue)
            Dim colStockOutCost As New DataColumn("StockOutCost", GetType(System.Double))
            dtbShop.Columns.Add(colStockOutCost)
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Dim colSales As New DataColumn("Sales", GetType(System.Double))
            dtbShop.Columns.Add(colSales)
            Dim colSalesValue As New DataColumn("SalesValue", GetType(System.Double))
            dtbShop.Columns.Add(colSalesValue)
            Dim colSalesCost As New DataColumn("SalesCost", GetType(System.Double))
            dtbShop.Columns.Add(colSalesCost)
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Dim colSalesReturn As New DataColumn("SalesReturn", GetType(System.Double))
            dtbShop.Columns.Add(colSalesReturn)
            Dim colSalesRetValue As New DataColumn("SalesRetValue", GetType(System.Double))
            dtbShop.Columns.Add(colSalesRetValue)
            Dim colSalesRetCost As New DataColumn("SalesRetCost", GetType(System.Double))
            dtbShop.Columns.Add(colSalesRetCost)
            Application.DoEvents()
            Application.DoEvents()
            Dim colNetSales As New DataColumn("NetSales", GetType(System.Double))
            dtbShop.Columns.Add(colNetSales)
            Dim colDiscount As New DataColumn("Discount", GetType(System.Double))
            dtbShop.Columns.Add(colDiscount)
            Dim colNetSalesValue As New DataColumn("NetSalesVal", GetType(System.Double))
            dtbShop.Columns.Add(colNetSalesValue)
            Application.DoEvents()
            Dim colPurchaseIN As New DataColumn("PurchaseIN", GetType(System.Double))
            dtbShop.Columns.Add(colPurchaseIN)
            Dim colPurchaseINValue As New DataColumn("PurchaseInValue", GetType(System.Double))
            dtbShop.Columns.Add(colPurchaseINValue)
            Dim colPurchaseINCost As New DataColumn("PurchaseINCost", GetType(System.Double))
            dtbShop.Columns.Add(colPurchaseINCost)
            Application.DoEvents()
            Dim colPurchaseOut As New DataColumn("PurchaseOut", GetType(System.Double))
            dtbShop.Columns.Add(colPurchaseOut)
            Dim colPurchaseOutValue As New DataColumn("PurchaseOutValue", GetType(System.Double))
            dtbShop.Columns.Add(colPurchaseOutValue)
            Dim colPurchaseOutCost As New DataColumn("PurchaseOutCost", GetType(System.Double))
            dtbShop.Columns.Add(colPurchaseOutCost)
            Application.DoEvents()
            Dim colPhysical As New DataColumn("Physical", GetType(System.Double))
            dtbShop.Columns.Add(colPhysical)
            Dim colPhysicalValue As New DataColumn("PhysicalValue", GetType(System.Double))
            dtbShop.Columns.Add(colPhysicalValue)
            Dim colPhysicalCost As New DataColumn("PhysicalCost", GetType(System.Double))
            dtbShop.Columns.Add(colPhysicalCost)
            Application.DoEvents()
            Dim colClosing As New DataColumn("Closing", GetType(System.Double))
            dtbShop.Columns.Add(colClosing)
            Dim colClosingValue As New DataColumn("ClosingValue", GetType(System.Double))
            dtbShop.Columns.Add(colClosingValue)
            Dim colClosingCost As New DataColumn("ClosingCost", GetType(System.Double))
            dtbShop.Columns.Add(colClosingCost)
            Application.DoEvents()

            Dim i As Integer = 0
            ' One iteration per day. The running figures are declared inside the loop with New
            ' Double, so they restart at zero each day. Any movement type with no row for that
            ' date contributes nothing to the closing formula.
            For i = 0 To iCount
                Dim drowShop As DataRow = dtbShop.NewRow
                dtbShop.Rows.Add(drowShop)
                Dim intOpeningQty As New Double
                Dim intStockIN As New Double
                Dim intStockOUT As New Double
                Dim dblDiscount As New Double
                Dim intSaleQty As New Double
                Dim intRetQty As New Double

                Dim intPurINQty As New Double
                Dim intPurOutQty As New Double

                Dim intOPValue As New Double
                Dim intStockINValue As New Double
                Dim intStockOUTValue As New Double
                Dim intSaleQtyValue As New Double
                Dim intRetQtyValue As New Double

                Dim intPurINQtyValue As New Double
                Dim intPurOutQtyValue As New Double

                Dim intOPCost As New Double
                Dim intStockINCost As New Double
                Dim intStockOUTCost As New Double
                Dim intSaleCost As New Double
                Dim intRetCost As New Double
                Dim intPurINCost As New Double
                Dim intPurOutCost As New Double

                Dim intPhysical As New Double
                Dim intPhysicalValue As New Double
                Dim intPhysicalCost As New Double
                Application.DoEvents()
                ' The row date is the from date plus i days. dtCounter is formatted to date-only
                ' text for every lookup below, so any time part left on the picker value does not
                ' affect the match.
                dtbShop.Rows(i).Item("Date") = DateAdd(DateInterval.Day, i, Me.dtpFromDate.Value)

                Dim dtCounter As DateTime = CDate(dtbShop.Rows(i).Item("Date"))

                ' From the second day on, the opening balances are the previous row's closings,
                ' written at the end of the previous iteration, so they are never DBNull here.
                ' "OpBal" and "OpValue" differ in case from the defined "OPBal" and "OPValue".
                ' Column lookup by name falls back to case-insensitive matching, so they reach the
                ' same columns.
                If i > 0 Then
                    dtbShop.Rows(i)("OpBal") = dtbShop.Rows(i - 1)("Closing")
                    dtbShop.Rows(i)("OpValue") = dtbShop.Rows(i - 1)("ClosingValue")
                    dtbShop.Rows(i)("OpCost") = dtbShop.Rows(i - 1)("ClosingCost")

                    intOpeningQty = dtbShop.Rows(i - 1)("Closing")
                    intOPValue = CType(dtbShop.Rows(i - 1)("ClosingValue"), Double)
                    intOPCost = CType(dtbShop.Rows(i - 1)("ClosingCost"), Double)
                End If
                Application.DoEvents()
                ' The first day takes its opening from the single aggregate row returned by
                ' GetStockOpening. Val(value & "") turns a null sum, such as when no items match,
                ' into 0 rather than throwing. If that query returns no row, the three opening
                ' columns are set to 0 and the running figures keep their zero start.
                If i = 0 Then
                    If dtStockOpening.Rows.Count > 0 Then
                        dtbShop.Rows(i).Item("OpBal") = Val(dtStockOpening.Rows(0).Item("Opening") & "")
                        intOpeningQty = Val(dtStockOpening.Rows(0).Item("Opening") & "")
                        dtbShop.Rows(i).Item("OpValue") = Val(dtStockOpening.Rows(0).Item("OpeningAmt") & "")
                        intOPValue = Val(dtStockOpening.Rows(0).Item("OpeningAmt") & "")
                        dtbShop.Rows(i).Item("OpCost") = Val(dtStockOpening.Rows(0).Item("OpeningbAmt") & "")
                        intOPCost = Val(dtStockOpening.Rows(0).Item("OpeningbAmt") & "")
                    Else
                        dtbShop.Rows(i).Item("OpBal") = 0
                        dtbShop.Rows(i).Item("OpValue") = 0
                        dtbShop.Rows(i).Item("OpCost") = 0
                    End If
                End If

                ' Find converts the date text to the DateTime key type of receive_date. A day with
                ' no receipts returns Nothing, so the three stock-in columns stay empty and their
                ' running figures stay at zero.
                Dim drwStockIn As DataRow = dtStockIn.Rows.Find(Format(dtCounter, "yyyy-MM-dd"))
                If Not drwStockIn Is Nothing Then
                    Application.DoEvents()
                    ' Each figure is written as text and converted to Double by the column. The
                    ' same text is parsed again with CType for the running figure used in the
                    ' closing formula. Both conversions follow the current culture's number
                    ' format.
                    dtbShop.Rows(i).Item("StockIN") = drwStockIn.Item("StockInQty").ToString
                    intStockIN = CType(drwStockIn.Item("StockInQty").ToString, Double)
                    dtbShop.Rows(i).Item("StockINValue") = drwStockIn.Item("TotalAmount").ToString
                    intStockINValue = CType(drwStockIn.Item("TotalAmount").ToString, Double)
                    dtbShop.Rows(i).Item("StockINCost") = drwStockIn.Item("TotalbAmount").ToString
                    intStockINCost = CType(drwStockIn.Item("TotalbAmount").ToString, Double)
                End If

                Dim drwStockOut As DataRow = dtStockOut.Rows.Find(Format(dtCounter, "yyyy-MM-dd"))
                If Not drwStockOut Is Nothing Then
                    Application.DoEvents()
                    ' The source column names are case-insensitive here too. "STockOutqty" matches
                    ' the STockOutqty alias that GetStockOut returns.
                    dtbShop.Rows(i).Item("StockOut") = drwStockOut.Item("STockOutqty").ToString
                    intStockOUT = CType(drwStockOut.Item("STockOutqty").ToString, Double)
                    dtbShop.Rows(i).Item("StockOutValue") = drwStockOut.Item("TotalAmount").ToString
                    intStockOUTValue = CType(drwStockOut.Item("TotalAmount").ToString, Double)
                    dtbShop.Rows(i).Item("StockOutCost") = drwStockOut.Item("TotalbAmount").ToString
                    intStockOUTCost = CType(drwStockOut.Item("TotalbAmount").ToString, Double)
                End If

                Dim drwSales As DataRow = dtSalesAndReturn.Rows.Find(Format(dtCounter, "yyyy-MM-dd"))
                If Not drwSales Is Nothing Then
                    Application.DoEvents()
                    dtbShop.Rows(i).Item("Sales") = drwSales.Item("SalesQty").ToString
                    intSaleQty = CType(drwSales.Item("SalesQty").ToString, Double)
                    dtbShop.Rows(i).Item("SalesValue") = drwSales.Item("SalesAmount").ToString
                    intSaleQtyValue = CType(drwSales.Item("SalesAmount").ToString, Double)
                    dtbShop.Rows(i).Item("SalesCost") = drwSales.Item("SalesbAmount").ToString
                    intSaleCost = CType(drwSales.Item("SalesbAmount").ToString, Double)


                    ' The day's discount comes from the same sales row and is subtracted only in
                    ' the net sales value below. The closing figures do not use it.
                    dtbShop.Rows(i).Item("Discount") = drwSales.Item("Discount").ToString
                    dblDiscount = CType(drwSales.Item("Discount").ToString, Double)
                    Application.DoEvents()

                    ' Returns arrive as negative numbers because GetSalesAndReturn sums only lines
                    ' with qty below zero. The grid shows the absolute value, while the running
                    ' figure keeps the sign. The formulas below apply Math.Abs again, so either
                    ' sign gives the same result. For example, ReturnQty -3 is shown as 3, kept as
                    ' -3 and added back to closing as 3.
                    dtbShop.Rows(i).Item("SalesReturn") = Math.Abs(CType(drwSales.Item("ReturnQty").ToString, Double))
                    intRetQty = CType(drwSales.Item("ReturnQty").ToString, Double)
                    dtbShop.Rows(i).Item("SalesRetValue") = Math.Abs(CType(drwSales.Item("ReturnAmount").ToString, Double))
                    intRetQtyValue = CType(drwSales.Item("ReturnAmount").ToString, Double)
                    dtbShop.Rows(i).Item("SalesRetCost") = Math.Abs(CType(drwSales.Item("ReturnbAmount").ToString, Double))
                    intRetCost = CType(drwSales.Item("ReturnbAmount").ToString, Double)
                End If
                Application.DoEvents()

                ' Net sales is sales minus the absolute returns. For example, Sales 30 with
                ' ReturnQty -3 gives 27. Net sales value also subtracts the discount, so
                ' SalesAmount 3000, ReturnAmount -300 and Discount 50 give 3000 - 300 - 50 = 2650.
                ' Both are written every day, so days without sales show 0 rather than an empty
                ' cell.
                dtbShop.Rows(i).Item("NetSales") = intSaleQty - (Math.Abs(intRetQty))
                dtbShop.Rows(i).Item("NetSalesVal") = intSaleQtyValue - (Math.Abs(intRetQtyValue)) - dblDiscount

                ' The date is formatted day-first to match the style 105 text key of the
                ' production table. A "yyyy-MM-dd" string here would never match, and production
                ' would silently show as zero.
                Dim drwPurchase As DataRow = dtProduction.Rows.Find(Format(dtCounter, "dd-MM-yyyy"))
                If Not drwPurchase Is Nothing Then
                    Application.DoEvents()
                    ' The PurchaseIN figures come from positive production transfers (the SI
                    ' columns) and the PurchaseOut figures from negative ones (the SO columns).
                    ' GetProduction has already made both positive, so the closing formula adds
                    ' the first and subtracts the second.
                    dtbShop.Rows(i).Item("PurchaseIN") = drwPurchase.Item("SIQty").ToString
                    intPurINQty = CType(drwPurchase.Item("SIQty").ToString, Double)

                    dtbShop.Rows(i).Item("PurchaseINValue") = drwPurchase.Item("SIAmt").ToString
                    intPurINQtyValue = CType(drwPurchase.Item("SIAmt").ToString, Double)

                    dtbShop.Rows(i).Item("PurchaseINCost") = drwPurchase.Item("SIbAmt").ToString
                    intPurINCost = CType(drwPurchase.Item("SIbAmt").ToString, Double)

                    Application.DoEvents()
                    dtbShop.Rows(i).Item("PurchaseOut") = drwPurchase.Item("SOQty").ToString
                    intPurOutQty = CType(drwPurchase.Item("SOQty").ToString, Double)

                    dtbShop.Rows(i).Item("PurchaseOutValue") = drwPurchase.Item("SOAmt").ToString
                    intPurOutQtyValue = CType(drwPurchase.Item("SOAmt").ToString, Double)

                    dtbShop.Rows(i).Item("PurchaseOutCost") = drwPurchase.Item("SObAmt").ToString
                    intPurOutCost = CType(drwPurchase.Item("SObAmt").ToString, Double)
                End If

                ' Physical is the sum of system minus counted quantity from closed checks on that
                ' day. A positive value, a shortfall, lowers the closing balance. A negative
                ' value, a surplus, raises it, because the formula subtracts it.
                Dim drwPhysical As DataRow = dtPhysical.Rows.Find(Format(dtCounter, "yyyy-MM-dd"))
                If Not drwPhysical Is Nothing Then
                    Application.DoEvents()
                    dtbShop.Rows(i).Item("Physical") = drwPhysical.Item("PhysicalQty").ToString
                    intPhysical = CType(drwPhysical.Item("PhysicalQty").ToString, Double)
                    dtbShop.Rows(i).Item("PhysicalValue") = drwPhysical.Item("PhyAmt").ToString
                    intPhysicalValue = CType(drwPhysical.Item("PhyAmt").ToString, Double)

                    dtbShop.Rows(i).Item("PhysicalCost") = drwPhysical.Item("PhybAmt").ToString
                    intPhysicalCost = CType(drwPhysical.Item("PhybAmt").ToString, Double)
                End If
                Application.DoEvents()
                ' Closing = opening + stock in + returns + production in - (physical difference +
                ' stock out + sales + production out). For example, 100 + 20 + 3 + 5 - (2 + 10 +
                ' 30 + 0) = 86, and 86 becomes the next day's opening balance.
                dtbShop.Rows(i).Item("Closing") = intOpeningQty + intStockIN + (Math.Abs(intRetQty)) + intPurINQty - (intPhysical + intStockOUT + intSaleQty + intPurOutQty)
                ' Value and cost use the same shape with their own amounts. Each is carried
                ' separately into the next day's OPValue and OPCost. Discount does not enter
                ' either sum.
                dtbShop.Rows(i).Item("ClosingValue") = intOPValue + intStockINValue + (Math.Abs(intRetQtyValue)) + intPurINQtyValue - (intPhysicalValue + intStockOUTValue + intSaleQtyValue + intPurOutQtyValue)
                dtbShop.Rows(i).Item("ClosingCost") = intOPCost + intStockINCost + (Math.Abs(intRetCost)) + intPurINCost - (intPhysicalCost + intStockOUTCost + intSaleCost + intPurOutCost)
            Next

            ' Clearing the data source and calling RetrieveStructure throws away the previous grid
            ' columns and builds new ones from dtbShop. Column settings therefore do not survive
            ' between runs, and ApplyGridSettings has to be called again afterwards.
            grdAllRecords.DataSource = Nothing
            Application.DoEvents()
            Application.DoEvents()
            grdAllRecords.DataSource = dtbShop
            Application.DoEvents()
            grdAllRecords.RetrieveStructure()

            If dtbShop.Rows.Count > 0 Then
                Application.DoEvents()
                Me.Cursor = Cursors.Default
                Application.DoEvents()
                ApplyGridSettings("")

                ' The grid bar title shows the report code and the selected range, with the dates
                ' formatted as day/month-name/year.
                Me.UiCtrlGridBar1.txtGridTitle.Text = String.Format("E-06  Shop Day Wise Movement Report Dated ( {0} To {1} )", dtpFromDate.Value.ToString("dd/MMM/yyyy"), dtpToDate.Value.ToString("dd/MMM/yyyy"))
                EndProgressBar(Me)
                'Show Second Tab
                TabDayWiseSalesReport.SelectedTab = tabpgResults

                ' Cost users get the cost check box shown and ticked, and everyone else gets it
                ' hidden and cleared. Changing Checked raises CheckedChanged, so
                ' chkCost_CheckedChanged immediately shows or hides the cost column group.
                If gObjUserInfo.IsCostUser = True Then
                    chkCost.Visible = True
                    chkCost.Checked = True
                Else
                    chkCost.Visible = False
                    chkCost.Checked = False
                End If
                ' Setting Checked raises CheckedChanged only when the state actually changes. If a
                ' box was already ticked from an earlier run, no handler runs, and the visibility
                ' set by ApplyGridSettings stays in effect.
                chkValue.Checked = True
                chkQuantity.Checked = True
            Else
                EndProgressBar(Me)
                ' Reached only when the day loop produced no rows, in which case the grid stays
                ' bound to the empty table.
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

        Catch ex As Exception
            ' Closes the progress bar before rethrowing, so a failed query does not leave it on
            ' screen. btnGenerateReport_Click catches the exception and shows its message.
            EndProgressBar(Me)
            Throw ex
        End Try

    End Sub

    Private Function BuildCriteria() As String
        Return strQry

    End Function

    ''' <summary>
    ''' Returns one row with the shop's opening quantity (Opening), selling value (OpeningAmt) and
    ''' cost (OpeningbAmt) as they stood before dtFromDate. It finds a starting point, which is
    ''' either the last closed physical check or the business start date, and sums movements from
    ''' there to the day before the report. It then values the resulting quantities at the current
    ''' price and the latest purchase rate.
    ''' </summary>
    Private Function GetStockOpening(ByVal ShopID As Integer, ByVal dtFromDate As DateTime, ByVal ToDate As DateTime, ByVal Criteria As String) As DataTable
        Dim dtbStockOpening As New DataTable
        ' The last day counted into the opening balance. Every movement window in this method ends
        ' here, so the first report day itself is left to ShowResult.
        Dim dtePreviousDate As DateTime = DateAdd(DateInterval.Day, -1, dtFromDate)
        Dim objDalReports As New DALReports
        Dim strSQLQuery As String

        Dim strProductPrice As String
        ' Subquery giving, for each item, the price row with the highest product_price_id among
        ' rows starting on or before the from date. In other words, it is the latest price in
        ' effect on the first report day, and the outer query uses it to compute OpeningAmt.
        strProductPrice = " SELECT     isnull(product_price,0) as product_price , product_item_id"
        strProductPrice += "    From dbo.tblDefProductPrice"
        strProductPrice += " WHERE     (product_price_id IN"
        strProductPrice += "                      ((SELECT     MAX(product_price_id) AS Expr1"
        strProductPrice += "                          From tblDefProductPrice"
        strProductPrice += "                          WHERE     (start_date <= '" & Format(dtFromDate, "yyyy-MM-dd") & "')"
        strProductPrice += "                          GROUP BY product_item_id)))"

        Dim strRate As String
        ' Subquery giving, for each item, the WeightedAvgCost from Purchase batches tied to that
        ' item's latest supplier invoice dated up to the day before the report. Amounts are summed
        ' per item and ISNULL makes items without such an invoice 0. The outer query uses this
        ' rate to compute OpeningbAmt.
        strRate = " SELECT     dbo.tblProductItem.Product_Item_ID, SUM(ISNULL(Production.Rate, 0)) AS Rate"
        strRate += "  FROM         dbo.tblProductItem LEFT OUTER JOIN"
        strRate += "    (SELECT  dbo.tblProductionInventory.Product_Item_ID,  Isnull(dbo.tblProductionInventory.WeightedAvgCost,0) as Rate"
        strRate += "  FROM         dbo.tblSupplierInvoice INNER JOIN dbo.tblProductionInventory ON dbo.tblSupplierInvoice.shop_id = dbo.tblProductionInventory.shop_id AND "
        strRate += "  dbo.tblSupplierInvoice.batch_no = dbo.tblProductionInventory.Batch_No inner join ((SELECT max(dbo.tblSupplierInvoice.invoice_id) InvID, "
        strRate += "    dbo.tblProductionInventory.Product_Item_ID FROM         dbo.tblSupplierInvoice INNER JOIN dbo.tblProductionInventory ON dbo.tblSupplierInvoice.shop_id = dbo.tblProductionInventory.shop_id AND "
        strRate += "    dbo.tblSupplierInvoice.batch_no = dbo.tblProductionInventory.Batch_No Where convert(datetime , left(dbo.tblSupplierInvoice.invoice_date , 11)) <= '" & Format(DateAdd(DateInterval.Day, -1, dtFromDate), "yyyy-MM-dd") & "' "
        strRate += "    GROUP BY dbo.tblProductionInventory.Product_Item_ID)) LatestInv on LatestInv.product_item_id = dbo.tblProductionInventory.Product_Item_ID and latestinv.InvID=dbo.tblSupplierInvoice.invoice_id "
        strRate += "    Where convert(datetime , left(dbo.tblSupplierInvoice.invoice_date , 11)) <= '" & Format(DateAdd(DateInterval.Day, -1, dtFromDate), "yyyy-MM-dd") & "' and tblProductionInventory.batch_type = 'Purchase'"
        strRate += "     "
        strRate += "      ) Production ON dbo.tblProductItem.Product_Item_ID = Production.Product_Item_ID inner join tbldefProducts  on tbldefProducts.Product_ID = tblProductItem.Product_ID inner join tbldefProductPrice on tblDefProductPrice.Product_Item_ID = tblProductItem.Product_Item_ID  Where " & UiCtrlReportCriteria1.WhereString & " GROUP BY dbo.tblProductItem.Product_Item_ID"

        ' Finds the latest closed physical check strictly before the from date. MAX always returns
        ' one row, holding a null value when no such check exists, so the IsDBNull test below
        ' decides which branch runs.
        strSQLQuery = "select max(convert(datetime ,  left(check_date , 11))) from tblPhysicalInventoryChecks where shop_id=" & ShopID & " and convert(datetime ,  left(check_date , 11)) < '" & Format(dtFromDate, "yyyy-MM-dd") & "' and Status = 'Close'"
        Dim dtCheckDate As DataRow = objDalReports.ReturnDataRow(strSQLQuery, Nothing)
        Dim TempToDate As Date
        If IsDBNull(dtCheckDate.Item(0)) Then
            ' With no closed check, counting starts from the configured business start date, and
            ' no physical base quantity is added.
            strSQLQuery = "SELECT config_value From tblRCMSConfiguration WHERE (config_name = 'BUSINESS_START_DATE')"
            dtCheckDate = objDalReports.ReturnDataRow(strSQLQuery, Nothing)
            If Not dtCheckDate Is Nothing Then
                TempToDate = CDate(dtCheckDate.Item(0).ToString)
                ' Per item: production + stock in - stock out - sales + returns, counted from the
                ' start date through dtePreviousDate. The returns subquery multiplies its negative
                ' quantities and amounts by -1, so SaleReturns is added as a positive number.
                strSQLQuery = "SELECT tblShopProductInventory.Product_Item_ID,    SUM(ISNULL(Production.Production, 0) + ISNULL(SI.STockIn, 0) - ISNULL(SO.STockOut, 0)" & _
                "  - ISNULL(S.Sales, 0) + ISNULL(R.SaleReturns, 0)) AS ClosingStock, " & _
                "             SUM(ISNULL(Production.ProductionAmt, 0)) + SUM(ISNULL(SI.StockInAmt, 0)) - SUM(ISNULL(SO.StockOutAmt, 0)) " & _
                "            - SUM(ISNULL(S.SalesAmt, 0)) + SUM(ISNULL(R.SalesRAmt, 0)) " & _
                "            AS OpeningAmt, " & _
                "             SUM(ISNULL(Production.ProductionbAmt, 0)) + SUM(ISNULL(SI.StockInbAmt, 0)) - SUM(ISNULL(SO.StockOutbAmt, 0)) " & _
                "            - SUM(ISNULL(S.SalesbAmt, 0)) + SUM(ISNULL(R.SalesRbAmt, 0)) " & _
                "            AS OpeningbAmt"
                strSQLQuery = strSQLQuery & " FROM tblShopProductInventory LEFT OUTER JOIN " & _
                "(SELECT tblStrs.receive_shop_id AS ShopID , tblStrItems.Product_Item_ID , SUM(tblStrItems.receive_quantity) AS STockIn , " & _
                "  SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.product_price, 0)) AS STockInAmt, " & _
                "      SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.cost_price, 0)) As STockInbAmt FROM tblStrs INNER JOIN tblStrItems " & _
                "ON tblStrs.str_id = tblStrItems.str_id WHERE (CONVERT(datetime, LEFT(dbo.tblStrs.receive_date, 11)) BETWEEN CONVERT (DATETIME , '" & Format(TempToDate, "yyyy-MM-dd") & "' , 102) AND CONVERT (DATETIME , '" & Format(dtePreviousDate, "yyyy-MM-dd") & "' , 102)) AND (tblStrs.receive_status = 'Received')" & _
                " GROUP BY tblStrs.receive_shop_id , tblStrItems.Product_Item_ID HAVING (tblStrs.receive_shop_id = " & ShopID & ")) SI " & _
                "ON tblShopProductInventory.shop_id = SI.ShopID AND tblShopProductInventory.Product_Item_ID = SI.Product_Item_ID LEFT OUTER JOIN " & _
                " (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, ISNULL(SUM(tblStrItems.net_dispatch_qty), 0) " & _
                " AS STockOut, " & _
                "                     SUM(ISNULL(dbo.tblStrItems.net_dispatch_qty, 0) " & _
                "     * ISNULL(dbo.tblStrItems.product_price, 0)) AS StockOutAmt, SUM(ISNULL(dbo.tblStrItems.net_dispatch_qty, 0) " & _
                "           * ISNULL(dbo.tblStrItems.cost_price, 0)) AS StockOutbAmt FROM tblStrs INNER JOIN tblStrItems " & _
                "ON tblStrs.str_id = tblStrItems.str_id  " & _
                " WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') AND " & _
                "(tblStrs.dispatch_date BETWEEN CONVERT (DATETIME , '" & Format(TempToDate, "yyyy-MM-dd") & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & Format(dtePreviousDate, "yyyy-MM-dd") & " 00:00:00' , 102))" & _
                " GROUP BY tblStrs.dispatch_shop_id , tblStrItems.Product_Item_ID HAVING (tblStrs.dispatch_shop_id = " & ShopID & ")) SO " & _
                "ON tblShopProductInventory.Product_Item_ID = SO.Product_Item_ID AND tblShopProductInventory.shop_id = SO.ShopID LEFT OUTER JOIN " & _
                "(SELECT tblSales.shop_id AS ShopID , tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) AS Sales ,SUM(tblSalesLineItems.qty * tblsaleslineitems.unit_price) AS SalesAmt " & _
                ",SUM(tblSalesLineItems.qty * tblsaleslineitems.avg_Cost) AS SalesbAmt FROM tblSales INNER JOIN tblSalesLineItems " & _
                "ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id WHERE (tblSalesLineItems.is_return_item = 0) and " & _
                "(convert(datetime ,  left(tblSales.sale_date , 11)) BETWEEN '" & Format(TempToDate, "yyyy-MM-dd") & "'  AND '" & Format(dtePreviousDate, "yyyy-MM-dd") & "' )  " & _
                " GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID HAVING (tblSales.shop_id = " & ShopID & ")) S " & _
                "ON tblShopProductInventory.Product_Item_ID = S.Product_Item_ID AND tblShopProductInventory.shop_id = S.ShopID " & _
                "LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID , tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) * - 1 AS SaleReturns" & _
                ", SUM(tblSalesLineItems.qty * tblsaleslineitems.unit_price) * - 1 AS SalesRAmt" & _
                ",SUM(tblSalesLineItems.qty * tblsaleslineitems.avg_Cost) * - 1 AS SalesRbAmt FROM tblSales INNER JOIN tblSalesLineItems " & _
                "ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id WHERE (convert(datetime ,  left(tblSales.sale_date , 11)) BETWEEN '" & Format(TempToDate, "yyyy-MM-dd") & "'  AND '" & Format(dtePreviousDate, "yyyy-MM-dd") & "' ) AND (tblSalesLineItems.is_return_item <> 0) " & _
                "GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID HAVING (tblSales.shop_id = " & ShopID & ")) R" & _
                " ON tblShopProductInventory.Product_Item_ID = R.Product_Item_ID AND tblShopProductInventory.shop_id = R.ShopID " & _
                "LEFT OUTER JOIN (SELECT shop_id AS ShopID , Product_Item_ID , SUM(transfer_quantity) AS Production , SUM(transfer_quantity * price) AS ProductionAmt " & _
                ", SUM(transfer_quantity * Product_unit_price) AS ProductionbAmt " & _
                "FROM tblProductionInventory WHERE (CONVERT(datetime, LEFT(transaction_date, 11)) BETWEEN CONVERT (DATETIME , '" & Format(TempToDate, "yyyy-MM-dd") & "' , 102) AND CONVERT (DATETIME , '" & Format(dtePreviousDate, "yyyy-MM-dd") & "' , 102)) " & _
                "GROUP BY shop_id , Product_Item_ID HAVING (shop_id = " & ShopID & ")) Production ON tblShopProductInventory.shop_id = Production.ShopID AND tblShopProductInventory.Product_Item_ID = Production.Product_Item_ID inner join tblProductItem " & _
                "  on tblProductItem.Product_Item_ID = tblShopProductInventory.Product_Item_ID inner join tblDefProducts on tblDefProducts.Product_ID = tblProductItem.Product_ID inner join tblDefProductPrice on  tblDefProductPrice.Product_Item_ID = tblProductItem.Product_Item_ID  WHERE tblShopProductInventory.shop_id = " & ShopID & " and " & UiCtrlReportCriteria1.WhereString & " Group By tblShopProductInventory.Product_Item_ID"
            End If
        Else
            ' A closed check exists, so counting starts on the day after it. The check's own
            ' counted quantities form the base. For example, with the report starting on day D and
            ' the last closed check on D-5, movements from D-4 through D-1 are added to that
            ' count.
            TempToDate = CDate(dtCheckDate.Item(0).ToString)
            TempToDate = DateAdd(DateInterval.Day, 1, TempToDate)
            TempToDate = CDate(Format(TempToDate, "yyyy-MM-dd"))
            ' Uses the same movement sums as the other branch plus Physical_Quantity from the
            ' check. The WHERE clause at the end restricts the check join to a closed check dated
            ' TempToDate minus one day, which is the check day itself.
            strSQLQuery = "SELECT tblShopProductInventory.Product_Item_ID, SUM(ISNULL(dbo.tblPhysicalInventoryItems.Physical_Quantity, 0)) " & _
                "  + SUM(ISNULL(Production.Production, 0)) + SUM(ISNULL(SI.STockIn, 0)) - SUM(ISNULL(SO.STockOut, 0))  " & _
                "  - SUM(ISNULL(S.Sales, 0)) + SUM(ISNULL(R.SaleReturns, 0)) AS ClosingStock, " & _
                "               SUM(ISNULL(dbo.tblPhysicalInventoryItems.Physical_Quantity, 0) * ISNULL(dbo.tblPhysicalInventoryItems.Product_price, 0)) + SUM(DISTINCT ISNULL(Production.ProductionAmt, 0)) + SUM(DISTINCT ISNULL(SI.StockInAmt, 0)) - SUM(DISTINCT ISNULL(SO.StockOutAmt, 0)) " & _
                "            - SUM(ISNULL(S.SalesAmt, 0)) + SUM(ISNULL(R.SalesRAmt, 0))" & _
                "            AS OpeningAmt, " & _
                "             SUM(ISNULL(dbo.tblPhysicalInventoryItems.Physical_Quantity, 0) * ISNULL(dbo.tblPhysicalInventoryItems.cost_price, 0)) + SUM(DISTINCT ISNULL(Production.ProductionbAmt, 0)) + SUM(DISTINCT ISNULL(SI.StockInbAmt, 0)) - SUM(DISTINCT ISNULL(SO.StockOutbAmt, 0)) " & _
                "            - SUM(ISNULL(S.SalesbAmt, 0)) + SUM(ISNULL(R.SalesRbAmt, 0))" & _
                "            AS OpeningbAmt"
            strSQLQuery = strSQLQuery & " FROM         tblShopProductInventory " & _
                " LEFT OUTER JOIN                       tblPhysicalInventoryChecks ON tblShopProductInventory.shop_id = tblPhysicalInventoryChecks.shop_id LEFT OUTER JOIN" & _
                "   tblPhysicalInventoryItems ON tblShopProductInventory.shop_id = tblPhysicalInventoryItems.shop_id AND" & _
                "   tblPhysicalInventoryChecks.pcheck_id = tblPhysicalInventoryItems.pcheck_id AND" & _
                "   tblPhysicalInventoryChecks.shop_id = tblPhysicalInventoryItems.shop_id AND" & _
                "   tblShopProductInventory.product_item_id = tblPhysicalInventoryItems.product_item_id  " & _
                "                    LEFT OUTER JOIN " & _
                " (SELECT tblStrs.receive_shop_id AS ShopID , tblStrItems.Product_Item_ID , SUM(tblStrItems.receive_quantity) AS STockIn , " & _
                "  SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.product_price, 0)) AS STockInAmt, " & _
                "      SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.cost_price, 0)) As STockInbAmt FROM tblStrs INNER JOIN tblStrItems " & _
                "ON tblStrs.str_id = tblStrItems.str_id WHERE (tblStrs.receive_date BETWEEN CONVERT (DATETIME , '" & Format(TempToDate, "yyyy-MM-dd") & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & Format(dtePreviousDate, "yyyy-MM-dd") & " 00:00:00' , 102)) AND (tblStrs.receive_status = 'Received')" & _
                " GROUP BY tblStrs.receive_shop_id , tblStrItems.Product_Item_ID HAVING (tblStrs.receive_shop_id = " & ShopID & ")) SI " & _
                "ON tblShopProductInventory.shop_id = SI.ShopID AND tblShopProductInventory.Product_Item_ID = SI.Product_Item_ID LEFT OUTER JOIN " & _
                " (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, ISNULL(SUM(tblStrItems.net_dispatch_qty), 0) " & _
                " AS STockOut                    " & _
                ",  SUM(ISNULL(dbo.tblStrItems.net_dispatch_qty, 0) " & _
                "      *  ISNULL(dbo.tblStrItems.product_price, 0)) AS StockOutAmt, SUM(ISNULL(dbo.tblStrItems.net_dispatch_qty, 0)" & _
                "      * ISNULL(dbo.tblStrItems.cost_price, 0)) AS StockOutbAmt FROM tblStrs INNER JOIN tblStrItems " & _
                "ON tblStrs.str_id = tblStrItems.str_id  " & _
                "WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') AND " & _
                "(tblStrs.dispatch_date BETWEEN CONVERT (DATETIME , '" & Format(TempToDate, "yyyy-MM-dd") & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & Format(dtePreviousDate, "yyyy-MM-dd") & " 00:00:00' , 102))" & _
                " GROUP BY tblStrs.dispatch_shop_id , tblStrItems.Product_Item_ID HAVING (tblStrs.dispatch_shop_id = " & ShopID & ")) SO " & _
                "ON tblShopProductInventory.Product_Item_ID = SO.Product_Item_ID AND tblShopProductInventory.shop_id = SO.ShopID LEFT OUTER JOIN " & _
                "(SELECT tblSales.shop_id AS ShopID , tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) AS Sales ,SUM(tblSalesLineItems.qty * tblsaleslineitems.unit_price) AS SalesAmt " & _
                ",SUM(tblSalesLineItems.qty * tblsaleslineitems.avg_Cost) AS SalesbAmt FROM tblSales INNER JOIN tblSalesLineItems " & _
                "ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id WHERE (tblSalesLineItems.is_return_item = 0) and " & _
                "(convert(datetime ,  left(tblSales.sale_date , 11)) BETWEEN '" & Format(TempToDate, "yyyy-MM-dd") & "'  AND '" & Format(dtePreviousDate, "yyyy-MM-dd") & "' )  " & _
                " GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID HAVING (tblSales.shop_id = " & ShopID & ")) S " & _
                "ON tblShopProductInventory.Product_Item_ID = S.Product_Item_ID AND tblShopProductInventory.shop_id = S.ShopID " & _
                "LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID , tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) * - 1 AS SaleReturns" & _
                ", SUM(tblSalesLineItems.qty * tblsaleslineitems.unit_price) * - 1 AS SalesRAmt" & _
                ",SUM(tblSalesLineItems.qty * tblsaleslineitems.avg_Cost) * - 1 AS SalesRbAmt FROM tblSales INNER JOIN tblSalesLineItems " & _
                "ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id WHERE (convert(datetime ,  left(tblSales.sale_date , 11)) BETWEEN '" & Format(TempToDate, "yyyy-MM-dd") & "'  AND '" & Format(dtePreviousDate, "yyyy-MM-dd") & "' ) AND (tblSalesLineItems.is_return_item <> 0) " & _
                "GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID HAVING (tblSales.shop_id = " & ShopID & ")) R" & _
                " ON tblShopProductInventory.Product_Item_ID = R.Product_Item_ID AND tblShopProductInventory.shop_id = R.ShopID " & _
                "LEFT OUTER JOIN (SELECT shop_id AS ShopID , Product_Item_ID , SUM(transfer_quantity) AS Production , SUM(transfer_quantity * price) AS ProductionAmt " & _
                ", SUM(transfer_quantity * Product_unit_price) AS ProductionbAmt " & _
                "FROM tblProductionInventory WHERE (convert(varchar,transaction_date, 111) BETWEEN CONVERT (DATETIME , '" & Format(TempToDate, "yyyy-MM-dd") & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & Format(dtePreviousDate, "yyyy-MM-dd") & " 00:00:00' , 102)) " & _
                "GROUP BY shop_id , Product_Item_ID HAVING (shop_id = " & ShopID & ")) Production ON tblShopProductInventory.shop_id = Production.ShopID AND tblShopProductInventory.Product_Item_ID = Production.Product_Item_ID inner join tblProductItem " & _
                "  on tblProductItem.Product_Item_ID = tblShopProductInventory.Product_Item_ID inner join tblDefProducts on tblDefProducts.Product_ID = tblProductItem.Product_ID inner join tblDefProductPrice on  tblDefProductPrice.Product_Item_ID = tblProductItem.Product_Item_ID  WHERE tblShopProductInventory.shop_id= " & ShopID & " and " & UiCtrlReportCriteria1.WhereString & " AND (convert(datetime ,  left(tblPhysicalInventoryChecks.check_date , 11)) = '" & Format(DateAdd(DateInterval.Day, -1, TempToDate), "yyyy-MM-dd") & "') AND (dbo.tblPhysicalInventoryChecks.status = 'Close') Group By tblShopProductInventory.Product_Item_ID "
        End If
        ' Wraps the per-item query as A and values each item's ClosingStock with
        ' PriceActicle.product_price and RateActicle.Rate. It then sums everything into the single
        ' row that ShowResult reads. Only A.ClosingStock is taken from the inner query, so the
        ' inner OpeningAmt and OpeningbAmt columns are not used. For example, an item with 10
        ' units, price 50 and rate 30 adds 10, 500 and 300.
        strSQLQuery = "select  " & ShopID & " as Shop_id, SUM(b.ClosingStock) as Opening,SUM(b.OpeningAmt) as OpeningAmt,SUM(b.OpeningbAmt) as OpeningbAmt From ( " & _
                      "select A.Product_Item_ID ,A.ClosingStock" & _
                      " ,A.ClosingStock * PriceActicle.product_price As OpeningAmt" & _
                      ",A.ClosingStock * RateActicle.Rate As OpeningbAmt " & _
                      " From ( " & strSQLQuery & _
                    ") A Left outer JOIN    ( " & strProductPrice & ") PriceActicle ON A.Product_Item_ID = PriceActicle.product_item_id " & _
                    " left outer JOIN    ( " & strRate & ") RateActicle ON A.Product_Item_ID = RateActicle.Product_Item_ID)b  "
        Application.DoEvents()
        If dtbStockOpening.Rows.Count > 0 Then dtbStockOpening.Rows.Clear()
        dtbStockOpening = objDalReports.GetDataTable(strSQLQuery)
        Return dtbStockOpening
    End Function

    ''' <summary>
    ''' Returns one row per day with received transfers into the shop (status Received), grouped by
    ''' shop and by receive date with the time stripped. It gives quantity, quantity × product price
    ''' and quantity × cost price, with null cost treated as 0. Days without receipts have no row.
    ''' </summary>
    Private Function GetStockIn(ByVal ShopID As Integer, ByVal dtFromDate As DateTime, ByVal ToDate As DateTime, ByVal Criteria As String) As DataTable
        Dim dtbStockIn As New DataTable
        Dim dtePreviousDate As DateTime = DateAdd(DateInterval.Day, -1, dtFromDate)
        Dim objDalReports As New DALReports
        ' UiCtrlReportCriteria1.WhereString is appended after "and" in this query and in each
        ' query below. It must therefore be a complete SQL condition over the joined product
        ' tables, including tblDefProducts and tblDefProductPrice.
        Dim strSQLQuery As String = " SELECT     TOP 100 PERCENT dbo.tblStrs.Receive_Shop_ID, CONVERT(datetime, LEFT(dbo.tblStrs.receive_date, 11)) receive_date, SUM(ISNULL(dbo.tblStrItems.receive_quantity, 0)) AS StockInQty," & _
                                    "                    SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.product_price, 0)) AS TotalAmount," & _
                                    "                    SUM(IsNull(dbo.tblStrItems.receive_quantity * isnull(dbo.tblStrItems.cost_price,0), 0)) As TotalbAmount" & _
                                    "  FROM         dbo.tblStrItems INNER JOIN" & _
                                    "                    dbo.tblStrs ON dbo.tblStrItems.str_id = dbo.tblStrs.str_id INNER JOIN" & _
                                    "                    dbo.tblProductItem ON dbo.tblStrItems.Product_Item_ID = dbo.tblProductItem.Product_Item_ID" & _
                                    " INNER JOIN dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id " & _
                                    " INNER JOIN dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id" & _
                                    "  Where  (tblStrs.receive_shop_id = " & ShopID & ") AND (tblStrs.receive_status = 'Received') AND (CONVERT(datetime, LEFT(dbo.tblStrs.receive_date, 11)) BETWEEN CONVERT (DATETIME , '" & Format(dtFromDate, "yyyy-MM-dd") & "' , 102) AND CONVERT (DATETIME , '" & Format(ToDate, "yyyy-MM-dd") & "' , 102)) and " & UiCtrlReportCriteria1.WhereString

        If Len(Criteria) > 0 Then
            strSQLQuery = strSQLQuery & "  " & Criteria
        End If
        ' GROUP BY and ORDER BY are appended after the optional criteria, so any criteria text
        ' must be further WHERE conditions. The grouped date column keeps the alias receive_date,
        ' which ShowResult makes the primary key.
        strSQLQuery = strSQLQuery & "      GROUP BY dbo.tblStrs.Receive_Shop_ID, CONVERT(datetime, LEFT(dbo.tblStrs.receive_date, 11))" & _
                                     "  ORDER BY dbo.tblStrs.Receive_Shop_ID, CONVERT(datetime, LEFT(dbo.tblStrs.receive_date, 11))"
        If dtbStockIn.Rows.Count > 0 Then dtbStockIn.Rows.Clear()
        dtbStockIn = objDalReports.GetDataTable(strSQLQuery)
        Return dtbStockIn
    End Function

    ''' <summary>
    ''' Returns one row per day with dispatches from the shop whose status is Dispatched, Inventory
    ''' Update or Inventory Adjusted. It uses the net dispatch quantity, with null quantity or price
    ''' treated as 0 before multiplying. It gives quantity, quantity × product price and quantity ×
    ''' cost price.
    ''' </summary>
    Private Function GetStockOut(ByVal ShopID As Integer, ByVal dtFromDate As DateTime, ByVal ToDate As DateTime, ByVal Criteria As String) As DataTable
        Dim dtbStockOut As New DataTable
        Dim dtePreviousDate As DateTime = DateAdd(DateInterval.Day, -1, dtFromDate)
        Dim objDalReports As New DALReports
        ' The inner join to tblDefCombinitions drops dispatched items that have no matching
        ' combination row. The left join to tblStrItemAdjustment keeps items whether or not they
        ' have an adjustment.
        Dim strSQLQuery As String = " SELECT     TOP 100 PERCENT dbo.tblStrs.Dispatch_Shop_ID, CONVERT(datetime, LEFT(dbo.tblStrs.dispatch_date, 11)) dispatch_date, SUM(ISNULL(dbo.tblStrItems.Net_Dispatch_qty, 0))" & _
                                    "                AS STockOutqty," & _
                                    "               SUM(ISNULL(dbo.tblStrItems.Net_Dispatch_qty, 0) " & _
                                    "                * ISNULL(dbo.tblStrItems.product_price, 0)) AS TotalAmount," & _
                                    "               SUM(ISNULL(dbo.tblStrItems.Net_Dispatch_qty, 0) " & _
                                    "                * ISNULL(dbo.tblStrItems.cost_price, 0)) AS TotalbAmount" & _
                                    " FROM         dbo.tblStrs INNER JOIN" & _
                                    "                dbo.tblStrItems ON dbo.tblStrs.str_id = dbo.tblStrItems.str_id INNER JOIN" & _
                                    "                 dbo.tblProductItem ON dbo.tblStrItems.Product_Item_ID = dbo.tblProductItem.Product_Item_ID LEFT OUTER JOIN" & _
                                    "                 dbo.tblStrItemAdjustment ON dbo.tblStrItems.str_item_id = dbo.tblStrItemAdjustment.str_item_id AND" & _
                                    "                 dbo.tblStrItems.Dispatch_Shop_ID = dbo.tblStrItemAdjustment.Dispatch_Shop_ID AND" & _
                                    "                 dbo.tblStrItems.Receive_Shop_ID = dbo.tblStrItemAdjustment.Receive_Shop_ID INNER JOIN" & _
                                    "                 dbo.tblDefCombinitions ON" & _
                                    "                 dbo.tblProductItem.Combinition_ID = dbo.tblDefCombinitions.combinition_id " & _
                                    " INNER JOIN dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id " & _
                                    " INNER JOIN dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id" & _
                                    " WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') AND (tblStrs.dispatch_shop_id = " & ShopID & ") " & _
                                    " AND (tblStrs.dispatch_date BETWEEN '" & Format(dtFromDate, "yyyy-MM-dd") & "' AND '" & Format(ToDate, "yyyy-MM-dd") & "') " & _
                                    " and " & UiCtrlReportCriteria1.WhereString
        If Len(Criteria) > 0 Then
            strSQLQuery = strSQLQuery & "  " & Criteria
        End If
        strSQLQuery = strSQLQuery & " GROUP BY dbo.tblStrs.Dispatch_Shop_ID, CONVERT(datetime, LEFT(dbo.tblStrs.dispatch_date, 11))" & _
                                    " ORDER BY dbo.tblStrs.Dispatch_Shop_ID, CONVERT(datetime, LEFT(dbo.tblStrs.dispatch_date, 11))"
        If dtbStockOut.Rows.Count > 0 Then dtbStockOut.Rows.Clear()
        dtbStockOut = objDalReports.GetDataTable(strSQLQuery)
        Return dtbStockOut
    End Function

    ''' <summary>
    ''' Returns one row per day for the shop, keyed by sale_date as "yyyy-MM-dd" text. Line items
    ''' are split by the sign of qty: negative quantities sum into the Return columns (which stay
    ''' negative) and positive ones into the Sales columns. Unit price gives the values and avg_Cost
    ''' the costs. Each sum is wrapped in ISNULL, so a day with only sales reports 0 returns.
    ''' </summary>
    Private Function GetSalesAndReturn(ByVal ShopID As Integer, ByVal dtFromDate As DateTime, ByVal ToDate As DateTime, ByVal Criteria As String) As DataTable
        Dim dtbSalesAndReturn As New DataTable
        Dim dtePreviousDate As DateTime = DateAdd(DateInterval.Day, -1, dtFromDate)
        Dim objDalReports As New DALReports
        ' Discount = product discount × qty + member discount × qty + market discount + adjustment
        ' discount × -1. For example, 5 × 2 + 1 × 2 + 3 - 4 = 11.
        Dim strSQLQuery As String = "  SELECT     LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) AS sale_date, tblSales.shop_id, Isnull(SUM(CASE WHEN isnull(tblsaleslineitems.qty, 0)" & _
                                    "                              < 0 THEN isnull(tblsaleslineitems.qty, 0) END),0) AS ReturnQty, Isnull(SUM(CASE WHEN isnull(tblsaleslineitems.qty, 0)" & _
                                    "                              < 0 THEN (tblsaleslineitems.qty * tblsaleslineitems.unit_price) END),0) AS ReturnAmount, isnull(SUM(CASE WHEN isnull(tblsaleslineitems.qty, 0)" & _
                                    "                              < 0 THEN (tblsaleslineitems.qty * tblsaleslineitems.avg_Cost) END),0) AS ReturnbAmount, isnull(SUM(CASE WHEN isnull(tblsaleslineitems.qty, 0)" & _
                                    "                              > 0 THEN isnull(tblsaleslineitems.qty, 0) END),0) AS SalesQty, isnull(SUM(CASE WHEN isnull(tblsaleslineitems.qty, 0)" & _
                                    "                              > 0 THEN (tblsaleslineitems.qty * tblsaleslineitems.unit_price) END) ,0)AS SalesAmount, isnull(SUM(CASE WHEN isnull(tblsaleslineitems.qty, 0)" & _
                                    "                              > 0 THEN (tblsaleslineitems.qty * tblsaleslineitems.avg_Cost) END),0) AS SalesbAmount, isnull(SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0)" & _
                                    "                              * ISNULL(tblSalesLineItems.qty, 0)) + SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0))" & _
                                    "                              + SUM(ISNULL(tblsaleslineitems.product_mkt_Discount, 0) ) + SUM((ISNULL(tblsaleslineitems.product_adj_Discount, 0)" & _
                                    "                              *-1)) ,0)AS Discount" & _
                                    "            FROM         tblSalesLineItems INNER JOIN" & _
                                    "                                 tblSales ON tblSalesLineItems.sale_id = tblSales.sale_id AND tblSalesLineItems.shop_id = tblSales.shop_id INNER JOIN" & _
                                    "                                 tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID" & _
                                    " INNER JOIN dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id " & _
                                    " INNER JOIN dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id" & _
                                    "  WHERE     (tblSales.shop_id = " & ShopID & ") AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(dtFromDate, "yyyy-MM-dd") & "' AND '" & Format(ToDate, "yyyy-MM-dd") & "') and " & UiCtrlReportCriteria1.WhereString

        If Len(Criteria) > 0 Then
            strSQLQuery = strSQLQuery & "  " & Criteria
        End If
        strSQLQuery = strSQLQuery & "  GROUP BY tblSales.shop_id, LEFT(CONVERT(varchar, sale_date, 120), 10)" & _
                                    "   ORDER BY tblSales.shop_id, LEFT(CONVERT(varchar, sale_date, 120), 10)"

        If dtbSalesAndReturn.Rows.Count > 0 Then dtbSalesAndReturn.Rows.Clear()
        dtbSalesAndReturn = objDalReports.GetDataTable(strSQLQuery)
        Return dtbSalesAndReturn

    End Function

    ''' <summary>
    ''' Returns one row per day of production transfers for the shop. Negative transfer quantities
    ''' become positive stock-out figures and positive ones become stock-in figures. Price gives the
    ''' values and Product_Unit_Price the costs. Rows are grouped and keyed by style 105 date text,
    ''' which is why ShowResult looks them up day-first.
    ''' </summary>
    Private Function GetProduction(ByVal ShopID As Integer, ByVal dtFromDate As DateTime, ByVal ToDate As DateTime, ByVal Criteria As String) As DataTable
        Dim dtbProduction As New DataTable
        Dim dtePreviousDate As DateTime = DateAdd(DateInterval.Day, -1, dtFromDate)
        Dim objDalReports As New DALReports
        ' The outer query reads from a derived table that is closed by ") Production" on the GROUP
        ' BY line. Any criteria text is appended inside it, before that closing parenthesis.
        Dim strSQLQuery As String = "   SELECT     TOP 100 PERCENT shop_id,  CONVERT(varchar, transaction_date, 105) AS transaction_date, SUM(ISNULL(StockOut, 0)) AS SOQty, SUM(ISNULL(StockOutAmount, 0)) AS SOAmt,SUM(ISNULL(StockOutbAmount, 0)) AS SObAmt, SUM(ISNULL(StockIn," & _
                                    "                0)) AS SIQty, SUM(ISNULL(StockInAmount, 0)) AS SIAmt,SUM(ISNULL(StockInbAmount, 0)) AS SIbAmt" & _
                                    "  FROM         (SELECT     dbo.tblProductionInventory.shop_id, dbo.tblProductionInventory.transaction_date," & _
                                    "                                             CASE WHEN tblProductionInventory.transfer_quantity < 0 THEN abs(isnull(tblProductionInventory.transfer_quantity, 0)) END AS StockOut," & _
                                    "                                             CASE WHEN tblProductionInventory.transfer_quantity < 0 THEN abs(isnull(tblProductionInventory.transfer_quantity * dbo.tblProductionInventory.Price," & _
                                    "                                              0)) END AS StockOutAmount," & _
                                    "                                            CASE WHEN tblProductionInventory.transfer_quantity < 0 THEN abs(isnull(tblProductionInventory.transfer_quantity * dbo.tblProductionInventory.Product_Unit_Price," & _
                                    "                                             0)) END AS StockOutbAmount," & _
                                    "                                            CASE WHEN tblProductionInventory.transfer_quantity > 0 THEN isnull(tblProductionInventory.transfer_quantity, 0) END AS StockIn," & _
                                    "                                           CASE WHEN tblProductionInventory.transfer_quantity > 0 THEN isnull(tblProductionInventory.transfer_quantity * dbo.tblProductionInventory.Price," & _
                                    "                                            0) END AS StockInAmount," & _
                                    "                                           CASE WHEN tblProductionInventory.transfer_quantity > 0 THEN isnull(tblProductionInventory.transfer_quantity * dbo.tblProductionInventory.Product_Unit_Price," & _
                                    "                                            0) END AS StockInbAmount" & _
                                    "                   FROM          dbo.tblProductItem INNER JOIN" & _
                                    "                                          dbo.tblProductionInventory ON dbo.tblProductItem.Product_Item_ID = dbo.tblProductionInventory.Product_Item_ID " & _
                                    " INNER JOIN dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " & _
                                    " INNER JOIN dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id " & _
                                    "  WHERE (CONVERT(varchar, dbo.tblProductionInventory.transaction_date, 111) between '" & Format(dtFromDate, "yyyy\/MM\/dd") & "' and '" & Format(ToDate, "yyyy\/MM\/dd") & "') AND (tblProductionInventory.shop_id =" & ShopID & ")  and " & UiCtrlReportCriteria1.WhereString
        If Len(Criteria) > 0 Then
            strSQLQuery = strSQLQuery & "  " & Criteria
        End If
        strSQLQuery = strSQLQuery & " )  Production GROUP BY shop_id,  CONVERT(varchar, transaction_date, 105) ORDER BY shop_id,  CONVERT(varchar, transaction_date, 105)"
        If dtbProduction.Rows.Count > 0 Then dtbProduction.Rows.Clear()
        dtbProduction = objDalReports.GetDataTable(strSQLQuery)
        Return dtbProduction
    End Function

    ''' <summary>
    ''' Returns one row per day with closed physical checks for the shop in the range. It gives
    ''' system minus counted quantity, and that difference multiplied by product price and by cost
    ''' price. A positive result means fewer items were counted than the system held.
    ''' </summary>
    Private Function GetPhysical(ByVal ShopID As Integer, ByVal dtFromDate As DateTime, ByVal ToDate As DateTime, ByVal Criteria As String) As DataTable
        Dim dtbPhysical As New DataTable
        Dim objDalReports As New DALReports
        Dim strSQLQuery As String
        strSQLQuery = " SELECT TOP 100 PERCENT dbo.tblPhysicalInventoryChecks.shop_id, convert(datetime ,  left(dbo.tblPhysicalInventoryChecks.check_date , 11)) as check_date, SUM(dbo.tblPhysicalInventoryItems.System_Quantity - dbo.tblPhysicalInventoryItems.Physical_Quantity) AS PhysicalQty, SUM((dbo.tblPhysicalInventoryItems.System_Quantity - dbo.tblPhysicalInventoryItems.Physical_Quantity)  * dbo.tblPhysicalInventoryItems.Product_price) AS PhyAmt, SUM((dbo.tblPhysicalInventoryItems.System_Quantity - dbo.tblPhysicalInventoryItems.Physical_Quantity) * dbo.tblPhysicalInventoryItems.cost_price) AS PhybAmt FROM dbo.tblProductItem INNER JOIN dbo.tblPhysicalInventoryItems ON dbo.tblProductItem.Product_Item_ID = dbo.tblPhysicalInventoryItems.Product_Item_ID INNER JOIN  dbo.tblPhysicalInventoryChecks ON dbo.tblPhysicalInventoryItems.pcheck_id = dbo.tblPhysicalInventoryChecks.pcheck_id AND dbo.tblPhysicalInventoryItems.shop_id = dbo.tblPhysicalInventoryChecks.shop_id  INNER JOIN dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id  INNER JOIN dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id  WHERE (CONVERT(datetime, LEFT(dbo.tblPhysicalInventoryChecks.check_date, 11)) between '" & Format(dtFromDate, "yyyy-MM-dd") & "' and '" & Format(ToDate, "yyyy-MM-dd") & "') AND (dbo.tblPhysicalInventoryChecks.shop_id In (" & ShopID & ")) and ( tblPhysicalInventoryChecks.Status = 'Close')  and " & UiCtrlReportCriteria1.WhereString
        If Len(Criteria) > 0 Then
            strSQLQuery = strSQLQuery & "  " & Criteria
        End If
        strSQLQuery = strSQLQuery & " GROUP BY dbo.tblPhysicalInventoryChecks.shop_id, convert(datetime ,  left(dbo.tblPhysicalInventoryChecks.check_date , 11)) ORDER BY dbo.tblPhysicalInventoryChecks.shop_id, convert(datetime ,  left(dbo.tblPhysicalInventoryChecks.check_date , 11)) "
        If dtbPhysical.Rows.Count > 0 Then dtbPhysical.Rows.Clear()
        dtbPhysical = objDalReports.GetDataTable(strSQLQuery)
        Return dtbPhysical

    End Function


    Private Sub rptShopDayWiseMovement_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Loads the security list before ApplySecurity, which reads it. FillCombos must also
            ' come before SetConfigurationBaseSetting, because that method sets SelectedIndex on
            ' the filled combo.
            mobjControlList = GetFormSecurityControls(Me.Name)
            FillCombos()
            UiCtrlReportCriteria1.ConfigureControl()

            ' Both pickers start on the server's date rather than the local clock, giving a
            ' one-day range by default.
            dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.Disabled)

            UiCtrlReportTemplate1.ConfigureControl()
            ' Hides the cost check box from users without cost rights before any report is run.
            chkCost.Visible = gObjUserInfo.IsCostUser

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnCancel.Click, btnNew.Click, btnDelete.Click, btnUpdate.Click, btnExit.Click
        ' All the record buttons, along with Exit, share this handler, and each one simply closes
        ' the form.
        Me.Close()
    End Sub

    Private Sub rptSalesAndStock_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+X closes the form, but only while the Exit button is enabled.
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub rptSalesAndStock_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ' Validation runs first, so ShowResult only starts with an ordered date range and at
            ' least one selected line item. Errors from either method are shown here.
            If IsValidate() = False Then Exit Sub
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try

            ' A Nothing table resets the dates to the server's date and selects the first shop
            ' entry.
            If tbl Is Nothing Then
                dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.Date
                dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date

                cmbShop.SelectedIndex = 0

                Exit Sub
            End If
            ' Finds the template row whose primary key equals the combo's control name and applies
            ' its Key_Values as the shop ID. If no such row exists, Find returns Nothing, and the
            ' resulting error is shown by the Catch.
            cmbShop.SelectedValue = CInt(tbl.Rows.Find(cmbShop.Name)("Key_Values"))

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkQuantity_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkQuantity.CheckedChanged
        ' The grid has columns only after a report has run, so this handler and the two below do
        ' nothing before then.
        If grdAllRecords.RecordCount > 0 Then
            ' Visits indexes 1, 4, …, 28, which are the quantity slots, including Opening_Balance,
            ' Net_Sales and Closing. Stock_In and Stock_Out are hidden again afterwards under the
            ' same decrypted "Version" rule used in ApplyGridSettings.
            For i As Integer = 1 To grdAllRecords.RootTable.Columns.Count - 1 Step 3
                grdAllRecords.RootTable.Columns(i).Visible = chkQuantity.Checked
            Next
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = "1" Then
                grdAllRecords.RootTable.Columns(EnumGridDetail.Stock_In).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.Stock_Out).Visible = False
            End If
        End If
    End Sub

    Private Sub chkValue_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkValue.CheckedChanged
        If grdAllRecords.RecordCount > 0 Then
            ' Visits indexes 2, 5, …, 29, which are the value slots; Discount, at 17, falls on
            ' this path. Net_Sales_Value, at 18, sits in a cost slot, so it is set to follow
            ' chkValue separately.
            For i As Integer = 2 To grdAllRecords.RootTable.Columns.Count - 1 Step 3
                grdAllRecords.RootTable.Columns(i).Visible = chkValue.Checked
            Next
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = "1" Then
                grdAllRecords.RootTable.Columns(EnumGridDetail.SI_Value).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.SO_Value).Visible = False
            End If
            grdAllRecords.RootTable.Columns(EnumGridDetail.Net_Sales_Value).Visible = chkValue.Checked
        End If
    End Sub

    Private Sub chkCost_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCost.CheckedChanged
        If grdAllRecords.RecordCount > 0 Then
            ' Visits indexes 3, 6, …, 30, which are the cost slots, including index 18
            ' (Net_Sales_Value). No IsCostUser check is made here, because the check box is hidden
            ' from users without cost rights.
            For i As Integer = 3 To grdAllRecords.RootTable.Columns.Count - 1 Step 3
                grdAllRecords.RootTable.Columns(i).Visible = chkCost.Checked
            Next
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = "1" Then
                grdAllRecords.RootTable.Columns(EnumGridDetail.SI_Cost).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.SO_Cost).Visible = False
            End If
            ' Resets Net_Sales_Value to follow the value check box after the loop has changed it
            ' with the cost columns.
            grdAllRecords.RootTable.Columns(EnumGridDetail.Net_Sales_Value).Visible = chkValue.Checked
        End If
    End Sub

End Class
