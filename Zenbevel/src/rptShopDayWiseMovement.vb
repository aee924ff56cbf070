' Builds a day-by-day stock movement report for one shop and shows it in a grid. The Generate
' button runs IsValidate and then ShowResult. ShowResult calls six query methods for the opening
' balance, transfers in, transfers out, sales with returns, production movements and closed
' physical checks. It then walks every calendar day in the range, finds that day's row in each
' movement table, computes the closing quantity, sale value and cost, and carries each closing
' into the next day's opening. The finished table is bound to the grid, and ApplyGridSettings and
' the three checkbox handlers then set captions, formats and visibility purely by column position,
' so the column order built in ShowResult is a contract all of them share. The shop list comes
' from a cached global table filtered by user group, and per-form security data decides whether
' export and print stay enabled.
#Region "Imports"
Imports Utility.Utility
Imports Utility
Imports DAL
Imports Janus.Windows.GridEX
#End Region
''' <summary>
''' The report itself is produced by ShowResult, reached from btnGenerateReport_Click, and not
''' through any IGeneral member; the IGeneral members that carry logic here fill the shop list,
''' format the grid, apply configuration and security, and validate the date range.
''' </summary>
Public Class rptShopDayWiseMovement
    Implements IGeneral
#Region "Constants"
    ''' <summary>
    ''' Names of the controls the current user may use on this form, loaded in the Load handler
    ''' before ApplySecurity reads it. ApplySecurity disables the grid bar's Export and Print
    ''' buttons when their names are absent, because the NameValueCollection indexer returns Nothing
    ''' for a missing key. If this field were still Nothing when ApplySecurity ran, the indexer call
    ''' would raise and the Load handler would show the error.
    ''' </summary>
    Dim mobjControlList As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Names the 31 grid positions, 0 to 30, in the same order ShowResult adds columns to its
    ''' table: the date first, then mostly groups of three holding quantity, sale value and cost
    ''' value. ApplyGridSettings and the checkbox handlers index columns by these same numbers, so
    ''' adding or reordering a column in ShowResult shifts every position after it.
    ''' </summary>
    Private Enum EnumGridDetail
        Trans_Date = 0
        Opening_Balance = 1
        Opening_Value = 2
        Cost_Value = 3
        Stock_In = 4
        SI_Value = 5
        SI_Cost = 6
        Stock_Out = 7
        SO_Value = 8
        SO_Cost = 9
        Sales = 10
        Sales_Value = 11
        Sales_Cost = 12
        Sales_Return = 13
        Sales_Return_Val = 14
        Sales_Return_Cost = 15
        Net_Sales = 16
        Discount = 17
        Net_Sales_Value = 18
        Purchase_In = 19
        Purchase_In_Val = 20
        Purcahse_In_Cost = 21
        Purchase_Out = 22
        Purchase_Out_Val = 23
        Purcahse_Out_Cost = 24
        Physical = 25
        Physical_Val = 26
        Physical_Cost = 27
        Closing = 28
        Closing_Val = 29
        Closing_Cost = 30
    End Enum
#End Region
#Region "Function"
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub
    Dim strQry As String = String.Empty
    Dim strShopIDs As String = String.Empty
    Dim strSalePersonIDs As String = String.Empty
    ''' <summary>
    ''' Binds cmbShop to the cached shop list stored in the global hashtable under the DefShopList
    ''' key, showing the Shop name and using Shop ID as the value. System users and admins get every
    ''' shop, Shop-group users get only their own shop through a filtered view, and any other group
    ''' type leaves the combo unbound.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            ' The group type decides how much of the shop list the user may report on.
            If gObjUserInfo.GroupInfo.GroupType = Enum_UserGroupType.SystemUser Or _
                gObjUserInfo.GroupInfo.GroupType = Enum_UserGroupType.Admin Then

                ' Copy gives the combo its own table, so binding it and changing the selection
                ' never touch the table held in the global hashtable.
                Dim dtbl As DataTable = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.DefShopList.ToString), DataTable).Copy
                cmbShop.DataSource = dtbl
                cmbShop.DisplayMember = "Shop"
                cmbShop.ValueMember = "Shop ID"
            ElseIf gObjUserInfo.GroupInfo.GroupType = Enum_UserGroupType.Shop Then
                Dim dtbl As DataTable = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.DefShopList.ToString), DataTable).Copy
                ' The filter keeps only rows whose Shop ID equals the user's shop, so the combo
                ' normally holds a single item; with one item the shop-selection check in
                ' ShowResult does not apply, because that check needs more than one item.
                Dim dv As DataView = GetFilterDataFromDataTable(dtbl, "[Shop ID] = " & gObjUserInfo.ShopInfo.ShopID, "")
                cmbShop.DataSource = dv
                cmbShop.DisplayMember = "Shop"
                cmbShop.ValueMember = "Shop ID"
            End If

        Catch ex As Exception
            ' The exception goes back to the caller; the Load handler catches it and shows its
            ' message.
            Throw ex
        End Try
    End Sub
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub
    ''' <summary>
    ''' Sets captions, number formats, footer totals and visibility on the grid's columns purely by
    ''' position, so it must run after ShowResult has bound the report table and RetrieveStructure
    ''' has created the 31 columns. On an unbound grid the first Columns(0) access throws and the
    ''' catch only shows the message. Quantity columns use gintQtyRound decimal places and money
    ''' columns use gintAmountRound.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Dim intCounter As Integer
        Try

            grdAllRecords.RootTable.Columns(0).Caption = "Date"
            grdAllRecords.RootTable.Columns(1).Caption = "Op Balance"
            ' Quantity pattern: with gintQtyRound = 0 it is ###,###,##0, and with gintQtyRound = 3
            ' it becomes ###,###,##0.000, because New String repeats "0" three times after the
            ' point. The footer total gets the same pattern through TotalFormatString.
            grdAllRecords.RootTable.Columns(1).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(1).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(2).Caption = "Op Value"
            ' Money pattern: the same construction driven by gintAmountRound, so a value of 2
            ' gives ###,###,##0.00 for both the cells and the footer total.
            grdAllRecords.RootTable.Columns(2).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(2).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(3).Caption = "Cost Value"
            grdAllRecords.RootTable.Columns(3).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(3).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(4).Caption = "Stock In"
            grdAllRecords.RootTable.Columns(4).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(4).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(5).Caption = "SI Value"
            grdAllRecords.RootTable.Columns(5).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(5).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(6).Caption = "Cost Value"
            grdAllRecords.RootTable.Columns(6).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(6).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(7).Caption = "Stock Out"
            grdAllRecords.RootTable.Columns(7).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(7).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(8).Caption = "SO Value"
            grdAllRecords.RootTable.Columns(8).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(8).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(9).Caption = "Cost Value"
            grdAllRecords.RootTable.Columns(9).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(9).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(10).Caption = "Sales"
            grdAllRecords.RootTable.Columns(10).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(10).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(11).Caption = "Sales Value"
            grdAllRecords.RootTable.Columns(11).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(11).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(12).Caption = "Cost Value"
            grdAllRecords.RootTable.Columns(12).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(12).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(13).Caption = "Sales Ret"
            grdAllRecords.RootTable.Columns(13).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(13).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(14).Caption = "SR Value"
            grdAllRecords.RootTable.Columns(14).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(14).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(15).Caption = "Cost Value"
            ' Here and at a few later columns TotalFormatString is set before FormatString; the
            ' order makes no difference because both receive the same pattern.
            grdAllRecords.RootTable.Columns(15).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(15).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(16).Caption = "Net Sales"
            grdAllRecords.RootTable.Columns(16).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(16).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(17).Caption = "Discount"
            grdAllRecords.RootTable.Columns(17).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(17).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(18).Caption = "Net Sale Value"
            grdAllRecords.RootTable.Columns(18).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(18).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(19).Caption = "Pur In"
            grdAllRecords.RootTable.Columns(19).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(19).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(20).Caption = "Pur In Value"
            grdAllRecords.RootTable.Columns(20).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(20).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(21).Caption = "Cost Value"
            grdAllRecords.RootTable.Columns(21).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(21).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(22).Caption = "Pur Out"
            grdAllRecords.RootTable.Columns(22).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(22).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(23).Caption = "Pur Out Value"
            grdAllRecords.RootTable.Columns(23).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(23).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(24).Caption = "Cost Value"
            grdAllRecords.RootTable.Columns(24).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(24).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(25).Caption = "Physical"
            grdAllRecords.RootTable.Columns(25).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(25).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(26).Caption = "Physical Value"
            grdAllRecords.RootTable.Columns(26).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(26).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(27).Caption = "Cost Value"
            grdAllRecords.RootTable.Columns(27).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(27).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(28).Caption = "Closing"
            grdAllRecords.RootTable.Columns(28).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(28).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(29).Caption = "Closing Value"
            grdAllRecords.RootTable.Columns(29).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(29).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(30).Caption = "Cost Value"
            grdAllRecords.RootTable.Columns(30).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(30).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            ' Freezing the first column keeps the Date column in view while the wide table scrolls
            ' horizontally.
            grdAllRecords.FrozenColumns = 1
            ' The footer counts the Date column, giving the number of days in the range. The loop
            ' below turns every other column into a right-aligned sum, and that includes the
            ' opening and closing balance columns, which are therefore added across the days as
            ' well.
            grdAllRecords.RootTable.Columns(0).AggregateFunction = AggregateFunction.Count
            For Each colStockInfo As GridEXColumn In grdAllRecords.RootTable.Columns
                ' Matching on the caption set above, rather than on the index, is what keeps
                ' column 0 out of the Sum setting.
                If colStockInfo.Caption <> "Date" Then
                    colStockInfo.AggregateFunction = AggregateFunction.Sum
                    colStockInfo.TextAlignment = TextAlignment.Far
                End If
            Next
            ' Visits positions 3, 6, 9 and so on up to 30, which is the cost slot of each group of
            ' three. The caption test matters because position 18 is Net Sale Value and not a
            ' cost, so it stays visible. Every other visited position is captioned Cost Value and
            ' is shown only to users flagged IsCostUser.
            For intCounter = 3 To grdAllRecords.RootTable.Columns.Count - 1 Step 3
                If grdAllRecords.RootTable.Columns(intCounter).Caption = "Cost Value" Then
                    grdAllRecords.RootTable.Columns(intCounter).Visible = gObjUserInfo.IsCostUser
                End If
            Next
            ' When the decrypted Version setting equals "1", the six transfer columns are hidden:
            ' Stock In and Stock Out with their values and costs, positions 4 to 9. The checkbox
            ' handlers repeat this check, so toggling a box cannot bring those columns back.
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = "1" Then
                grdAllRecords.RootTable.Columns(4).Visible = False
                grdAllRecords.RootTable.Columns(5).Visible = False
                grdAllRecords.RootTable.Columns(6).Visible = False
                grdAllRecords.RootTable.Columns(7).Visible = False
                grdAllRecords.RootTable.Columns(8).Visible = False
                grdAllRecords.RootTable.Columns(9).Visible = False
            End If
            ' Runs last, so any captions it applies for this form and grid take precedence over
            ' the hard-coded captions set above.
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
        Catch ex As Exception
            ' Errors are shown here instead of being rethrown, so ShowResult still goes on to set
            ' the title and the checkbox states if a column setting fails.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Compares the Version setting to "1". For any other value the first shop is preselected. When
    ''' it equals "1", the second item is selected and both the shop combo and its label are hidden,
    ''' so the report runs for that shop without the user choosing. Selecting index 1 needs at least
    ''' two items in the list; otherwise the assignment throws and the Load handler shows the error.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            If GetSystemConfigurationValue("Version") <> "1" Then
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
    ''' Disable and Filter both turn off the four navigation buttons, and Browse turns them on; any
    ''' other mode leaves them unchanged. ApplySecurity calls this with Filter, so on this report
    ''' the buttons stay off.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.Disable Then
                btnFirst.Enabled = False : btnPrevious.Enabled = False
                btnNext.Enabled = False : btnLast.Enabled = False
            ElseIf mode = EnumDataMode.Browse Then
                btnFirst.Enabled = True : btnPrevious.Enabled = True
                btnNext.Enabled = True : btnLast.Enabled = True
            ElseIf mode = EnumDataMode.Filter Then
                btnFirst.Enabled = False : btnPrevious.Enabled = False
                btnNext.Enabled = False : btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub
    ''' <summary>
    ''' Called from the Load handler with Filter mode. It turns off every data-entry button and the
    ''' navigation buttons while leaving the grid enabled for scrolling and reading. Export and
    ''' Print are disabled unless mobjControlList contains their names.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.Filter)
            grdAllRecords.Enabled = True
            If mobjControlList("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the from date is not later than the to date, so a single-day range is
    ''' accepted. On failure it shows the message, moves focus to the from-date picker and returns
    ''' False, and btnGenerateReport_Click then skips ShowResult.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If DateTime.Compare(dtpFromDate.Value, dtpToDate.Value) > 0 Then
                ShowValidationMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFromDate.Focus()
                ' Leaving here without assigning IsValidate returns the Boolean default, False.
                Exit Function
            End If

            IsValidate = True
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
    ''' Runs the six queries for the chosen shop and range, then builds one row per calendar day.
    ''' Each day starts from the previous day's closing, or from the computed opening on the first
    ''' day. It adds that day's transfers in, sale returns and production inflows, subtracts the
    ''' physical-check difference, transfers out, sales and production outflows, and stores the
    ''' result as the day's closing quantity, value and cost. Any exception is rethrown to
    ''' btnGenerateReport_Click after the progress bar is closed.
    ''' </summary>
    Private Sub ShowResult()

        Dim drv As DataRow

        Dim dtbl As DataTable
        Dim dateColumn As DataColumn
        Dim dcOP As DataColumn
        Dim dcOPCost As DataColumn
        Dim dtblOPBal As DataTable
        Dim dtblStockIn As DataTable
        Dim dtblStockOut As DataTable
        Dim dtblSales As DataTable
        Dim dtblProduction As DataTable
        Dim dtblPhysical As DataTable
        Dim dtFromDate As DateTime
        Dim DtToDate As String
        Dim intdays As Integer
        Dim intCounter As Integer
        Dim Criteria As String
        Dim intShopID As Integer


        Dim uqStockInDate As UniqueConstraint
        Dim uqStockOutDate As UniqueConstraint
        Dim uqSalesDate As UniqueConstraint
        Dim uqProductionDate As UniqueConstraint
        Dim uqPhysicalDate As UniqueConstraint


        Dim decOpeningQty As Double

        Dim dblSales As Double
        Dim dblSalesReturn As Double
        Dim dblDiscount As Double
        Dim decStockIn As Double
        Dim decStockOut As Double
        Dim decPhysicalQty As Double
        Dim decPurchaseIn As Double
        Dim decPurchaseOut As Double

        Dim decSalesValue As Double
        Dim decSalesReturnValue As Double
        Dim decStockInValue As Double
        Dim decStockOutValue As Double
        Dim decPhysicalQtyValue As Double
        Dim decPurchaseInValue As Double
        Dim decPurchaseOutValue As Double

        Dim decSalesCost As Double
        Dim decSalesReturnCost As Double
        Dim decStockInCost As Double
        Dim decStockOutCost As Double
        Dim decPhysicalCost As Double
        Dim decPurchaseInCost As Double
        Dim decPurchaseOutCost As Double

        Dim dRowStockIn As DataRow
        Dim dRowStockOut As DataRow
        Dim dRowSales As DataRow
        Dim dRowProduction As DataRow
        Dim dRowPhysical As DataRow

        Try
            ' When the list holds more than one shop, index 0 counts as no selection and the
            ' report stops with a message. With a single item, as in the Shop-group case, the
            ' check is skipped and that item is used.
            If cmbShop.Items.Count > 1 AndAlso cmbShop.SelectedIndex < 1 Then
                ShowErrorMessage(GetMessageString("gMsgShopSelectionValidation"))
                cmbShop.Focus()
                Exit Sub
            End If
            ' The report runs on the UI thread. The progress bar and the repeated
            ' Application.DoEvents calls let the form repaint between slow database calls.
            ' DoEvents also processes pending user input, so other handlers on this form can run
            ' while a report is being built.
            ShowProgressBar("", Me)
            Application.DoEvents()
            intShopID = CInt(cmbShop.SelectedValue)

            ' Criteria is left empty, so every fetch method skips its optional append of extra
            ' conditions.
            Criteria = ""
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            ' The dates are formatted as yyyy-MM-dd text and passed to Date parameters, so each
            ' arrives as that day at midnight and any time part of the picker value is dropped.
            dtblOPBal = GetStockOpening(intShopID, Format(dtpFromDate.Value, "yyyy-MM-dd"), Format(dtpToDate.Value, "yyyy-MM-dd"), Criteria)
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            dtblStockIn = GetStockIn(intShopID, Format(dtpFromDate.Value, "yyyy-MM-dd"), Format(dtpToDate.Value, "yyyy-MM-dd"), Criteria)
            ' Creating the unique constraint on receive_date with isPrimaryKey True also makes
            ' that column the table's primary key, which Rows.Find in the day loop needs. Adding
            ' it throws if two rows share a date; the query prevents that by grouping by shop and
            ' day with a single shop filtered.
            uqStockInDate = New UniqueConstraint("StockInDate", dtblStockIn.Columns("receive_date"), True)
            dtblStockIn.Constraints.Add(uqStockInDate)
            Application.DoEvents()
            dtblStockOut = GetStockOut(intShopID, Format(dtpFromDate.Value, "yyyy-MM-dd"), Format(dtpToDate.Value, "yyyy-MM-dd"), Criteria)
            ' Same primary-key setup on dispatch_date for the transfers-out table, for the same
            ' reason.
            uqStockOutDate = New UniqueConstraint("StockOutDate", dtblStockOut.Columns("dispatch_date"), True)
            dtblStockOut.Constraints.Add(uqStockOutDate)
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            dtblSales = GetSalesAndReturn(intShopID, Format(dtpFromDate.Value, "yyyy-MM-dd"), Format(dtpToDate.Value, "yyyy-MM-dd"), Criteria)
            ' sale_date comes back as yyyy-mm-dd text from the query, which matches the yyyy-MM-dd
            ' strings the day loop searches with.
            uqSalesDate = New UniqueConstraint("SaleDate", dtblSales.Columns("sale_date"), True)
            dtblSales.Constraints.Add(uqSalesDate)
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            dtblProduction = GetProduction(intShopID, Format(dtpFromDate.Value, "yyyy-MM-dd"), Format(dtpToDate.Value, "yyyy-MM-dd"), Criteria)
            ' transaction_date comes back as dd-mm-yyyy text, which is why the production lookup
            ' in the day loop formats its key as dd-MM-yyyy instead of yyyy-MM-dd. Changing only
            ' one side makes every lookup miss and leaves production out of the closing figures.
            uqProductionDate = New UniqueConstraint("ProductionDate", dtblProduction.Columns("transaction_date"), True)
            dtblProduction.Constraints.Add(uqProductionDate)
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            dtblPhysical = GetPhysical(intShopID, Format(dtpFromDate.Value, "yyyy-MM-dd"), Format(dtpToDate.Value, "yyyy-MM-dd"), Criteria)
            ' check_date is the day of the check, and the query returns only closed checks.
            uqPhysicalDate = New UniqueConstraint("PhysicalDate", dtblPhysical.Columns("check_date"), True)
            dtblPhysical.Constraints.Add(uqPhysicalDate)
            ' The round trip through yyyy-MM-dd text strips the time of day, so DateDiff counts
            ' whole calendar days. For a from date three days before the to date, intdays is 3 and
            ' the loop below builds four rows, one for each day including both ends.
            dtFromDate = Format(dtpFromDate.Value, "yyyy-MM-dd")
            DtToDate = Format(dtpToDate.Value, "yyyy-MM-dd")
            intdays = DateDiff(DateInterval.Day, dtFromDate, CDate(DtToDate))

            ' The report table is built column by column. The order of the Add calls fixes the
            ' positions used by ApplyGridSettings, EnumGridDetail and the checkbox handlers. A new
            ' column must therefore go where it keeps each quantity/value/cost group aligned on
            ' the steps of three those handlers rely on.
            dtbl = New DataTable
            If dtbl.Columns.Count > 0 Then dtbl.Columns.Clear()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            ' Date is typed DateTime while every other column is Double; text assigned later
            ' through ToString is converted to the column's type on assignment.
            dateColumn = New DataColumn("Date", GetType(System.DateTime))
            dtbl.Columns.Add(dateColumn)
            dcOP = New DataColumn("OPBal", GetType(System.Double))
            dtbl.Columns.Add(dcOP)
            dcOPCost = New DataColumn("OPValue", GetType(System.Double))
            dtbl.Columns.Add(dcOPCost)
            Dim dcOPval As DataColumn
            dcOPval = New DataColumn("OPCost", GetType(System.Double))
            dtbl.Columns.Add(dcOPval)
            Dim SalesValue As DataColumn
            Dim SalesReturnValue As DataColumn
            Dim StockInValue As DataColumn
            Dim StockOutValue As DataColumn
            Dim PhysicalQtyValue As DataColumn

            Dim PurchaseInValue As DataColumn
            Dim PurchaseOutValue As DataColumn


            Dim SalesCost As DataColumn
            Dim SalesReturnCost As DataColumn
            Dim StockInCost As DataColumn
            Dim StockOutCost As DataColumn
            Dim PhysicalCost As DataColumn
            Dim PurchaseInCost As DataColumn
            Dim PurchaseOutCost As DataColumn
            ' The variable names do not match the column names they create: SalesValue first
            ' creates StockIN, and StockInCost is reused for StockOutCost. The quoted column names
            ' and the order of the Add calls are what the rest of the code depends on.
            SalesValue = New DataColumn("StockIN", GetType(System.Double))
            dtbl.Columns.Add(SalesValue)
            StockInValue = New DataColumn("StockInValue", GetType(System.Double))
            dtbl.Columns.Add(StockInValue)
            StockInCost = New DataColumn("StockInCost", GetType(System.Double))
            dtbl.Columns.Add(StockInCost)
            Application.DoEvents()
            Application.DoEvents()
            StockOutValue = New DataColumn("StockOut", GetType(System.Double))
            dtbl.Columns.Add(StockOutValue)
            StockOutCost = New DataColumn("StockOutValue", GetType(System.Double))
            dtbl.Columns.Add(StockOutCost)
            StockInCost = New DataColumn("StockOutCost", GetType(System.Double))
            dtbl.Columns.Add(StockInCost)
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Dim Sales As DataColumn
            Sales = New DataColumn("Sales", GetType(System.Double))
            dtbl.Columns.Add(Sales)
            SalesValue = New DataColumn("SalesValue", GetType(System.Double))
            dtbl.Columns.Add(SalesValue)
            SalesCost = New DataColumn("SalesCost", GetType(System.Double))
            dtbl.Columns.Add(SalesCost)
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Dim SalesReturn As DataColumn
            SalesReturn = New DataColumn("SalesReturn", GetType(System.Double))
            dtbl.Columns.Add(SalesReturn)
            SalesReturnValue = New DataColumn("SalesRetValue", GetType(System.Double))
            dtbl.Columns.Add(SalesReturnValue)
            SalesReturnCost = New DataColumn("SalesRetCost", GetType(System.Double))
            dtbl.Columns.Add(SalesReturnCost)
            Application.DoEvents()
            Application.DoEvents()
            Dim NetSales As DataColumn
            NetSales = New DataColumn("NetSales", GetType(System.Double))
            dtbl.Columns.Add(NetSales)
            Dim Discount As DataColumn
            Discount = New DataColumn("Discount", GetType(System.Double))
            dtbl.Columns.Add(Discount)
            Dim NetSalesVal As DataColumn
            NetSalesVal = New DataColumn("NetSalesVal", GetType(System.Double))
            dtbl.Columns.Add(NetSalesVal)
            Application.DoEvents()
            Dim PurchaseIN As DataColumn
            PurchaseIN = New DataColumn("PurchaseIN", GetType(System.Double))
            dtbl.Columns.Add(PurchaseIN)
            PurchaseInValue = New DataColumn("PurchaseInValue", GetType(System.Double))
            dtbl.Columns.Add(PurchaseInValue)
            PurchaseInCost = New DataColumn("PurchaseINCost", GetType(System.Double))
            dtbl.Columns.Add(PurchaseInCost)
            Application.DoEvents()
            Dim PurchaseOut As DataColumn
            PurchaseOut = New DataColumn("PurchaseOut", GetType(System.Double))
            dtbl.Columns.Add(PurchaseOut)
            PurchaseOutValue = New DataColumn("PurchaseOutValue", GetType(System.Double))
            dtbl.Columns.Add(PurchaseOutValue)
            PurchaseOutCost = New DataColumn("PurchaseOutCost", GetType(System.Double))
            dtbl.Columns.Add(PurchaseOutCost)
            Application.DoEvents()
            Dim Physical As DataColumn
            Physical = New DataColumn("Physical", GetType(System.Double))
            dtbl.Columns.Add(Physical)
            PhysicalQtyValue = New DataColumn("PhysicalValue", GetType(System.Double))
            dtbl.Columns.Add(PhysicalQtyValue)
            PhysicalCost = New DataColumn("PhysicalCost", GetType(System.Double))
            dtbl.Columns.Add(PhysicalCost)
            Application.DoEvents()
            Dim Closing As DataColumn
            Closing = New DataColumn("Closing", GetType(System.Double))
            dtbl.Columns.Add(Closing)
            Dim ClosingCost As DataColumn
            ClosingCost = New DataColumn("ClosingValue", GetType(System.Double))
            dtbl.Columns.Add(ClosingCost)
            Dim ClosingCostValue As DataColumn
            ClosingCostValue = New DataColumn("ClosingCost", GetType(System.Double))
            dtbl.Columns.Add(ClosingCostValue)
            Application.DoEvents()
            ' One pass per day from the from date through the to date. Row intCounter always
            ' corresponds to day intCounter, which is what lets each day read its opening from row
            ' intCounter - 1.
            For intCounter = 0 To intdays
                ' The row is added first and filled afterwards through dtbl.Rows(intCounter). Any
                ' movement column with no source row for the day stays DBNull and shows blank,
                ' while the closing calculation uses the zeroed locals instead.
                drv = dtbl.NewRow
                dtbl.Rows.Add(drv)
                ' All per-day accumulators are reset, so a day missing from a source table
                ' contributes zero instead of the previous day's figures.
                decOpeningQty = 0
                decStockIn = 0
                dblSalesReturn = 0
                decPurchaseIn = 0
                decPhysicalQty = 0
                decStockOut = 0
                dblSales = 0
                decPurchaseOut = 0
                Dim OPValue As Double = 0
                Dim OPCostValue As Double = 0
                decStockInValue = 0
                decStockInCost = 0
                decSalesValue = 0
                decSalesCost = 0
                decSalesReturnValue = 0
                decSalesReturnCost = 0
                dblDiscount = 0
                decStockOutValue = 0
                decStockOutCost = 0
                decPurchaseInValue = 0
                decPurchaseInCost = 0
                decPurchaseOutValue = 0
                decPurchaseOutCost = 0
                decPhysicalQtyValue = 0
                decPhysicalCost = 0
                Application.DoEvents()
                ' DateAdd on the picker value keeps its time of day, but every lookup key below is
                ' formatted as a date only, so the time never affects matching.
                dtbl.Rows(intCounter)("Date") = DateAdd(DateInterval.Day, intCounter, dtpFromDate.Value)
                Dim dtCurrentDate As Date
                dtCurrentDate = dtbl.Rows(intCounter)("Date")
                ' From the second day on, the opening quantity, value and cost copy the previous
                ' row's closing. That row's Closing, ClosingValue and ClosingCost are assigned
                ' unconditionally at the end of every pass, so they are never DBNull when read
                ' here.
                If intCounter > 0 Then
                    dtbl.Rows(intCounter)("OpBal") = dtbl.Rows(intCounter - 1)("Closing")
                    dtbl.Rows(intCounter)("OpValue") = dtbl.Rows(intCounter - 1)("ClosingValue")
                    dtbl.Rows(intCounter)("OpCost") = dtbl.Rows(intCounter - 1)("ClosingCost")
                    decOpeningQty = dtbl.Rows(intCounter - 1)("Closing")
                    OPValue = dtbl.Rows(intCounter - 1)("ClosingValue")
                    OPCostValue = dtbl.Rows(intCounter - 1)("ClosingCost")
                End If
                Application.DoEvents()
                ' The first day takes its opening from GetStockOpening. Its outer aggregate has no
                ' GROUP BY, so it returns exactly one row.
                If intCounter = 0 Then
                    If dtblOPBal.Rows.Count > 0 Then
                        ' Concatenating with "" turns a DBNull sum into text, and Val returns 0
                        ' for text that holds no number. A shop with no priced products therefore
                        ' still starts at zero instead of failing.
                        dtbl.Rows(intCounter)("OpBal") = Val(dtblOPBal.Rows(0)("Opening") & "")
                        decOpeningQty = Val(dtblOPBal.Rows(0)("Opening") & "")
                        dtbl.Rows(intCounter)("OpValue") = Val(dtblOPBal.Rows(0)("OpeningAmt") & "")
                        OPValue = Val(dtblOPBal.Rows(0)("OpeningAmt") & "")
                        dtbl.Rows(intCounter)("OpCost") = Val(dtblOPBal.Rows(0)("OpeningbAmt") & "")
                        OPCostValue = Val(dtblOPBal.Rows(0)("OpeningbAmt") & "")
                    Else
                        dtbl.Rows(intCounter)("OpBal") = 0
                        dtbl.Rows(intCounter)("OpValue") = 0
                        dtbl.Rows(intCounter)("OpCost") = 0
                    End If
                End If
                ' Finds the day's transfers-in row through the primary key set before the loop;
                ' Nothing means nothing was received that day.
                dRowStockIn = dtblStockIn.Rows.Find(Format(dtCurrentDate, "yyyy-MM-dd"))
                If dRowStockIn IsNot Nothing Then
                    Application.DoEvents()
                    ' Each source value goes through ToString and is converted back to Double on
                    ' assignment, both into the table cell and into the local used for the
                    ' closing.
                    dtbl.Rows(intCounter)("StockIN") = dRowStockIn("StockInQty").ToString
                    decStockIn = dRowStockIn("StockInQty").ToString
                    dtbl.Rows(intCounter)("StockINValue") = dRowStockIn("TotalAmount").ToString
                    decStockInValue = dRowStockIn("TotalAmount").ToString
                    dtbl.Rows(intCounter)("StockINCost") = dRowStockIn("TotalbAmount").ToString
                    decStockInCost = dRowStockIn("TotalbAmount").ToString
                End If
                ' Transfers out are matched the same way, on dispatch_date.
                dRowStockOut = dtblStockOut.Rows.Find(Format(dtCurrentDate, "yyyy-MM-dd"))
                If dRowStockOut IsNot Nothing Then
                    Application.DoEvents()
                    dtbl.Rows(intCounter)("StockOut") = dRowStockOut("STockOutqty").ToString
                    decStockOut = dRowStockOut("STockOutqty").ToString
                    dtbl.Rows(intCounter)("StockOutValue") = dRowStockOut("TotalAmount").ToString
                    decStockOutValue = dRowStockOut("TotalAmount").ToString
                    dtbl.Rows(intCounter)("StockOutCost") = dRowStockOut("TotalbAmount").ToString
                    decStockOutCost = dRowStockOut("TotalbAmount").ToString
                End If
                ' Sales and returns for the day come from a single row; a day with neither leaves
                ' every sales local at zero.
                dRowSales = dtblSales.Rows.Find(Format(dtCurrentDate, "yyyy-MM-dd"))
                If dRowSales IsNot Nothing Then
                    Application.DoEvents()
                    dtbl.Rows(intCounter)("Sales") = dRowSales("SalesQty").ToString
                    dblSales = dRowSales("SalesQty").ToString
                    dtbl.Rows(intCounter)("SalesValue") = dRowSales("SalesAmount").ToString
                    decSalesValue = dRowSales("SalesAmount").ToString
                    dtbl.Rows(intCounter)("SalesCost") = dRowSales("SalesbAmount").ToString
                    decSalesCost = dRowSales("SalesbAmount").ToString
                    dtbl.Rows(intCounter)("Discount") = dRowSales("Discount").ToString
                    dblDiscount = dRowSales("Discount").ToString
                    Application.DoEvents()
                    ' ReturnQty, ReturnAmount and ReturnbAmount are negative sums from the query.
                    ' The grid shows them as positive through Math.Abs while the locals keep the
                    ' sign, and every later formula wraps them in Math.Abs again, so the sign
                    ' never leaks into a total.
                    dtbl.Rows(intCounter)("SalesReturn") = Math.Abs(CDbl(dRowSales("ReturnQty").ToString))
                    dblSalesReturn = dRowSales("ReturnQty").ToString
                    dtbl.Rows(intCounter)("SalesRetValue") = Math.Abs(CDbl(dRowSales("ReturnAmount").ToString))
                    decSalesReturnValue = dRowSales("ReturnAmount").ToString
                    dtbl.Rows(intCounter)("SalesRetCost") = Math.Abs(CDbl(dRowSales("ReturnbAmount").ToString))
                    decSalesReturnCost = dRowSales("ReturnbAmount").ToString
                End If
                Application.DoEvents()
                ' Net sales quantity subtracts the returned quantity, and net sale value also
                ' subtracts the discount. Example: sales value 1000, return value -150 and
                ' discount 50 give 1000 - 150 - 50 = 800. These two columns feed nothing else; the
                ' closing uses gross sales and returns.
                dtbl.Rows(intCounter)("NetSales") = dblSales - Math.Abs(dblSalesReturn)
                dtbl.Rows(intCounter)("NetSalesVal") = decSalesValue - Math.Abs(decSalesReturnValue) - dblDiscount
                ' The dd-MM-yyyy key matches the style-105 text that GetProduction groups by.
                dRowProduction = dtblProduction.Rows.Find(Format(dtCurrentDate, "dd-MM-yyyy"))
                If dRowProduction IsNot Nothing Then
                    Application.DoEvents()
                    ' Production inflows (positive transfer quantities) fill the Purchase In
                    ' columns and outflows fill the Purchase Out columns, both taken from the same
                    ' row.
                    dtbl.Rows(intCounter)("PurchaseIN") = dRowProduction("SIQty").ToString
                    decPurchaseIn = dRowProduction("SIQty").ToString
                    dtbl.Rows(intCounter)("PurchaseINValue") = dRowProduction("SIAmt").ToString
                    decPurchaseInValue = dRowProduction("SIAmt").ToString
                    dtbl.Rows(intCounter)("PurchaseINCost") = dRowProduction("SIbAmt").ToString
                    decPurchaseInCost = dRowProduction("SIbAmt").ToString
                    Application.DoEvents()
                    dtbl.Rows(intCounter)("PurchaseOut") = dRowProduction("SOQty").ToString
                    decPurchaseOut = dRowProduction("SOQty").ToString
                    dtbl.Rows(intCounter)("PurchaseOutValue") = dRowProduction("SOAmt").ToString
                    decPurchaseOutValue = dRowProduction("SOAmt").ToString
                    dtbl.Rows(intCounter)("PurchaseOutCost") = dRowProduction("SObAmt").ToString
                    decPurchaseOutCost = dRowProduction("SObAmt").ToString
                End If
                ' A closed physical check on this day supplies the summed system-minus-counted
                ' difference. It is positive when stock was short and negative when more was
                ' counted than recorded.
                dRowPhysical = dtblPhysical.Rows.Find(Format(dtCurrentDate, "yyyy-MM-dd"))
                If dRowPhysical IsNot Nothing Then
                    Application.DoEvents()
                    dtbl.Rows(intCounter)("Physical") = dRowPhysical("PhysicalQty").ToString
                    decPhysicalQty = dRowPhysical("PhysicalQty").ToString
                    dtbl.Rows(intCounter)("PhysicalValue") = dRowPhysical("PhyAmt").ToString
                    decPhysicalQtyValue = dRowPhysical("PhyAmt").ToString
                    dtbl.Rows(intCounter)("PhysicalCost") = dRowPhysical("PhybAmt").ToString
                    decPhysicalCost = dRowPhysical("PhybAmt").ToString
                End If
                Application.DoEvents()
                ' Closing quantity = opening + transfers in + |returns| + production in − (check
                ' difference + transfers out + sales + production out). Example: opening 100, in
                ' 20, returns -3, production in 5, check difference 2, out 10, sales 30 and
                ' production out 4 give 100 + 20 + 3 + 5 − (2 + 10 + 30 + 4) = 82, which becomes
                ' the next day's opening. A negative check difference raises the closing.
                dtbl.Rows(intCounter)("Closing") = decOpeningQty + decStockIn + Math.Abs(dblSalesReturn) + decPurchaseIn - (decPhysicalQty + decStockOut + dblSales + decPurchaseOut)
                ' Closing sale value and closing cost follow the same formula using the amount and
                ' cost figures; the discount is not part of the closing value.
                dtbl.Rows(intCounter)("ClosingValue") = OPValue + decStockInValue + Math.Abs(decSalesReturnValue) + decPurchaseInValue - (decPhysicalQtyValue + decStockOutValue + decSalesValue + decPurchaseOutValue)
                dtbl.Rows(intCounter)("ClosingCost") = OPCostValue + decStockInCost + Math.Abs(decSalesReturnCost) + decPurchaseInCost - (decPhysicalCost + decStockOutCost + decSalesCost + decPurchaseOutCost)

            Next

            ' Clearing the data source before assigning the new table and calling
            ' RetrieveStructure makes the grid rebuild its columns from this table's 31 columns
            ' every time the report is generated.
            grdAllRecords.DataSource = Nothing

            Application.DoEvents()
            Application.DoEvents()
            grdAllRecords.DataSource = dtbl
            Application.DoEvents()
            grdAllRecords.RetrieveStructure()

            If dtbl.Rows.Count > 0 Then

                Application.DoEvents()
                Me.Cursor = Cursors.Default
                Application.DoEvents()
                ' Grid settings must follow RetrieveStructure, because they address the columns it
                ' has just created.
                ApplyGridSettings("")
                UiCtrlGridBar1.txtGridTitle.Text = String.Format("E-06  Shop Day Wise Movement Report Dated ( {0} To {1} )", dtpFromDate.Value.ToString("dd/MMM/yyyy"), dtpToDate.Value.ToString("dd/MMM/yyyy"))
                EndProgressBar(Me)

                ' Setting Checked raises CheckedChanged only when the state actually changes. When
                ' it fires, the handler reapplies its step-of-three visibility over what
                ' ApplyGridSettings set, and because the grid now has records the handler acts.
                If gObjUserInfo.IsCostUser Then
                    chkCost.Visible = True
                    chkCost.Checked = True
                Else
                    chkCost.Visible = False
                    chkCost.Checked = False
                End If
                ' Checking the value and quantity boxes, through their handlers, makes those
                ' columns visible again if a previous run had hidden them.
                chkValue.Checked = True
                chkQuantity.Checked = True
            Else
                EndProgressBar(Me)
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Me.Cursor = Cursors.Default
            End If

        Catch ex As Exception
            ' The progress bar is closed before the exception goes back to
            ' btnGenerateReport_Click, which shows the message.
            EndProgressBar(Me)
            Throw ex
        End Try
    End Sub


    Private Function BuildCriteria() As String

        Return strQry
    End Function

    ''' <summary>
    ''' Computes one row holding the shop's total stock quantity (Opening), its sale value
    ''' (OpeningAmt) and its cost (OpeningbAmt) as of the end of the day before the report's from
    ''' date. Each product's quantity is rebuilt from a base point plus every later movement. The
    ''' base point is either the business start date or the counted quantities of the last closed
    ''' physical check before the from date.
    ''' </summary>
    Private Function GetStockOpening(ByVal ShopID As Integer, ByVal dtFromDate As Date, ByVal ToDate As Date, ByVal Criteria As String) As DataTable

        Dim dtblStockOpening As New DataTable

        ' Movements are summed only up to the day before the from date, because ShowResult adds
        ' the first report day's own movements on top of this opening.
        Dim dtToDate As Date = DateAdd(DateInterval.Day, -1, dtFromDate)
        Dim objDALReports As New DALReports

        Dim strQuery, strProductPriceQuery, strProductRateQuery As String
        Dim dRow As DataRow
        Dim _dtStartDate As Date
        ' Latest selling price per product: for each product, the price row with the highest
        ' product_price_id among those whose start_date is on or before the from date.
        strProductPriceQuery = " SELECT     isnull(product_price,0) as product_price , product_item_id"
        strProductPriceQuery = strProductPriceQuery & "    From dbo.tblDefProductPrice"
        strProductPriceQuery = strProductPriceQuery & " WHERE     (product_price_id IN"
        strProductPriceQuery = strProductPriceQuery & "                      ((SELECT     MAX(product_price_id) AS Expr1"
        strProductPriceQuery = strProductPriceQuery & "                          From tblDefProductPrice"
        strProductPriceQuery = strProductPriceQuery & "                          WHERE     (start_date <= '" & Format(dtFromDate, "yyyy-MM-dd") & "')"
        strProductPriceQuery = strProductPriceQuery & "                          GROUP BY product_item_id)))"


        ' Cost rate per product: the weighted average cost on the production inventory line of the
        ' product's latest supplier invoice (highest invoice_id) dated up to the day before the
        ' from date. Only purchase batches count, joined by shop and batch number. The outer LEFT
        ' JOIN from tblProductItem together with ISNULL gives 0 for products with no such invoice.
        strProductRateQuery = " SELECT     dbo.tblProductItem.Product_Item_ID, SUM(ISNULL(Production.Rate, 0)) AS Rate"
        strProductRateQuery = strProductRateQuery & "  FROM         dbo.tblProductItem LEFT OUTER JOIN"
        strProductRateQuery = strProductRateQuery & "    (SELECT  dbo.tblProductionInventory.Product_Item_ID,  Isnull(dbo.tblProductionInventory.WeightedAvgCost,0) as Rate"
        strProductRateQuery = strProductRateQuery & "  FROM         dbo.tblSupplierInvoice INNER JOIN dbo.tblProductionInventory ON dbo.tblSupplierInvoice.shop_id = dbo.tblProductionInventory.shop_id AND "
        strProductRateQuery = strProductRateQuery & "  dbo.tblSupplierInvoice.batch_no = dbo.tblProductionInventory.Batch_No inner join ((SELECT max(dbo.tblSupplierInvoice.invoice_id) InvID, "
        strProductRateQuery = strProductRateQuery & "    dbo.tblProductionInventory.Product_Item_ID FROM         dbo.tblSupplierInvoice INNER JOIN dbo.tblProductionInventory ON dbo.tblSupplierInvoice.shop_id = dbo.tblProductionInventory.shop_id AND "
        strProductRateQuery = strProductRateQuery & "    dbo.tblSupplierInvoice.batch_no = dbo.tblProductionInventory.Batch_No Where convert(datetime , left(dbo.tblSupplierInvoice.invoice_date , 11)) <= '" & Format(DateAdd(DateInterval.Day, -1, dtFromDate), "yyyy-MM-dd") & "' "
        strProductRateQuery = strProductRateQuery & "    GROUP BY dbo.tblProductionInventory.Product_Item_ID)) LatestInv on LatestInv.product_item_id = dbo.tblProductionInventory.Product_Item_ID and latestinv.InvID=dbo.tblSupplierInvoice.invoice_id "
        strProductRateQuery = strProductRateQuery & "    Where convert(datetime , left(dbo.tblSupplierInvoice.invoice_date , 11)) <= '" & Format(DateAdd(DateInterval.Day, -1, dtFromDate), "yyyy-MM-dd") & "' and tblProductionInventory.batch_type = 'Purchase'"
        strProductRateQuery = strProductRateQuery & "     "
        strProductRateQuery = strProductRateQuery & "      ) Production ON dbo.tblProductItem.Product_Item_ID = Production.Product_Item_ID"
        strProductRateQuery = strProductRateQuery & "  GROUP BY dbo.tblProductItem.Product_Item_ID"


        ' Finds the date of the most recent closed physical check for the shop strictly before the
        ' from date. MAX over no rows returns NULL, so the DBNull test below chooses the branch.
        Dim strPhysicalCheckClosing As String = "select max(convert(datetime ,  left(check_date , 11))) from tblPhysicalInventoryChecks where shop_id=" & ShopID & " and convert(datetime ,  left(check_date , 11)) < '" & Format(dtFromDate, "yyyy-MM-dd") & "' and Status = 'Close'"

        dRow = objDALReports.ReturnDataRow(strPhysicalCheckClosing, Nothing)
        ' With no earlier closed check, the base is the BUSINESS_START_DATE configuration value,
        ' and all movements from that date through dtToDate are summed.
        If IsDBNull(dRow(0)) Then
            strQuery = "SELECT config_value From tblRCMSConfiguration WHERE (config_name = 'BUSINESS_START_DATE')"
            dRow = objDALReports.ReturnDataRow(strQuery, Nothing)
            If dRow IsNot Nothing Then
                ' The configuration text is converted to a Date on assignment.
                _dtStartDate = (dRow(0).ToString())

                ' Per product in the shop's inventory, ClosingStock = production + transfers in −
                ' transfers out − sales + returns. Each movement is pre-aggregated per shop and
                ' product in a subquery and LEFT JOINed, with ISNULL turning a missing movement
                ' into 0. Example: production 10, in 40, out 15, sales 20 and returns 2 give 10 +
                ' 40 − 15 − 20 + 2 = 17.
                strQuery = "SELECT tblShopProductInventory.Product_Item_ID,    SUM(ISNULL(Production.Production, 0) + ISNULL(SI.STockIn, 0) - ISNULL(SO.STockOut, 0)" & _
                                "  - ISNULL(S.Sales, 0) + ISNULL(R.SaleReturns, 0)) AS ClosingStock,              SUM(ISNULL(Production.ProductionAmt, 0)) + SUM(ISNULL(SI.StockInAmt, 0)) - SUM(ISNULL(SO.StockOutAmt, 0))" & _
                                "             - SUM(ISNULL(S.SalesAmt, 0)) + SUM(ISNULL(R.SalesRAmt, 0))" & _
                                "             AS OpeningAmt, " & _
                                "             SUM(ISNULL(Production.ProductionbAmt, 0)) + SUM(ISNULL(SI.StockInbAmt, 0)) - SUM(ISNULL(SO.StockOutbAmt, 0))" & _
                                "             - SUM(ISNULL(S.SalesbAmt, 0)) + SUM(ISNULL(R.SalesRbAmt, 0))" & _
                                "             AS OpeningbAmt"

                ' Transfers in count only documents with receive_status Received. Transfers out
                ' count the Dispatched, Inventory Update and Inventory Adjusted statuses. Sales
                ' and returns are split by is_return_item, and returns are multiplied by -1 so
                ' their negative quantities add back to stock.
                strQuery = strQuery & " FROM tblShopProductInventory LEFT OUTER JOIN" & _
                                 " (SELECT tblStrs.receive_shop_id AS ShopID ," & _
                                 " tblStrItems.Product_Item_ID , SUM(tblStrItems.receive_quantity) AS STockIn ," & _
                                 "   SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.product_price, 0)) AS STockInAmt," & _
                                 "       SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.cost_price, 0)) As STockInbAmt" & _
                                 " FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id" & _
                                 " WHERE (CONVERT(datetime, LEFT(dbo.tblStrs.receive_date, 11)) BETWEEN CONVERT (DATETIME , '" & Format(_dtStartDate, "yyyy-MM-dd") & "' , 102) AND CONVERT (DATETIME , '" & Format(dtToDate, "yyyy-MM-dd") & "' , 102)) AND (tblStrs.receive_status = 'Received')" & _
                                 " GROUP BY tblStrs.receive_shop_id , tblStrItems.Product_Item_ID" & _
                                 " HAVING (tblStrs.receive_shop_id = " & ShopID & ")) SI ON tblShopProductInventory.shop_id = SI.ShopID" & _
                                 " AND tblShopProductInventory.Product_Item_ID = SI.Product_Item_ID" & _
                                 " LEFT OUTER JOIN " & _
                                 " (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, ISNULL(SUM(tblStrItems.net_dispatch_qty), 0) " & _
                                 " AS STockOut," & _
                                 "                      SUM(ISNULL(dbo.tblStrItems.net_dispatch_qty, 0)" & _
                                 "      * ISNULL(dbo.tblStrItems.product_price, 0)) AS StockOutAmt" & _
                                 ", SUM(ISNULL(dbo.tblStrItems.net_dispatch_qty, 0)" & _
                                 "            * ISNULL(dbo.tblStrItems.cost_price, 0)) AS StockOutbAmt" & _
                                 " FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id  " & _
                                 " WHERE (tblStrs.dispatch_status = 'Dispatched' OR" & _
                                 " tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted')" & _
                                 " AND (tblStrs.dispatch_date BETWEEN CONVERT (DATETIME , '" & Format(_dtStartDate, "yyyy-MM-dd") & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & Format(dtToDate, "yyyy-MM-dd") & " 00:00:00' , 102))" & _
                                 " GROUP BY tblStrs.dispatch_shop_id , tblStrItems.Product_Item_ID" & _
                                 " HAVING (tblStrs.dispatch_shop_id = " & ShopID & ")) SO ON" & _
                                 " tblShopProductInventory.Product_Item_ID = SO.Product_Item_ID" & _
                                 " AND tblShopProductInventory.shop_id = SO.ShopID" & _
                                 " LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID ," & _
                                 " tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) AS Sales" & _
                                 " ,SUM(tblSalesLineItems.qty * tblsaleslineitems.unit_price) AS SalesAmt" & _
                                 " ,SUM(tblSalesLineItems.qty * tblsaleslineitems.avg_Cost) AS SalesbAmt" & _
                                 " FROM tblSales INNER JOIN tblSalesLineItems ON" & _
                                 " tblSales.sale_id = tblSalesLineItems.sale_id" & _
                                 " AND tblSales.shop_id = tblSalesLineItems.shop_id" & _
                                 " WHERE (tblSalesLineItems.is_return_item = 0) and (convert(datetime ,  left(tblSales.sale_date , 11)) BETWEEN '" & Format(_dtStartDate, "yyyy-MM-dd") & "' " & " AND '" & Format(dtToDate, "yyyy-MM-dd") & "' )" & _
                                 "   GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID" & _
                                 " HAVING (tblSales.shop_id = " & ShopID & ")) S ON" & _
                                 " tblShopProductInventory.Product_Item_ID = S.Product_Item_ID" & _
                                 " AND tblShopProductInventory.shop_id = S.ShopID" & _
                                 " LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID ," & _
                                 " tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) * - 1 AS SaleReturns, SUM(tblSalesLineItems.qty * tblsaleslineitems.unit_price)" & _
                                 " * - 1 AS SalesRAmt" & _
                                 ",SUM(tblSalesLineItems.qty * tblsaleslineitems.avg_Cost)" & _
                                 " * - 1 AS SalesRbAmt" & _
                                 " FROM tblSales INNER JOIN tblSalesLineItems ON" & _
                                 " tblSales.sale_id = tblSalesLineItems.sale_id" & _
                                 " AND tblSales.shop_id = tblSalesLineItems.shop_id" & _
                                 " WHERE (convert(datetime ,  left(tblSales.sale_date , 11)) BETWEEN '" & Format(_dtStartDate, "yyyy-MM-dd") & "' " & " AND '" & Format(dtToDate, "yyyy-MM-dd") & "' )" & _
                                 " AND (tblSalesLineItems.is_return_item <> 0)" & _
                                 " GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID" & _
                                 " HAVING (tblSales.shop_id = " & ShopID & ")) R ON tblShopProductInventory.Product_Item_ID = R.Product_Item_ID" & _
                                 " AND tblShopProductInventory.shop_id = R.ShopID" & _
                                 " LEFT OUTER JOIN" & _
                                 " (SELECT shop_id AS ShopID , Product_Item_ID , SUM(transfer_quantity) AS Production ," & _
                                 " SUM(transfer_quantity * price) AS ProductionAmt , SUM(transfer_quantity * Product_unit_price) AS ProductionbAmt" & _
                                 " FROM tblProductionInventory" & _
                                 " WHERE (CONVERT(datetime, LEFT(transaction_date, 11)) BETWEEN CONVERT (DATETIME , '" & Format(_dtStartDate, "yyyy-MM-dd") & "' , 102) AND CONVERT (DATETIME , '" & Format(dtToDate, "yyyy-MM-dd") & "' , 102)) GROUP BY shop_id , Product_Item_ID" & _
                                 " HAVING (shop_id = " & ShopID & ")) Production ON" & _
                                 " tblShopProductInventory.shop_id = Production.ShopID" & _
                                 " AND tblShopProductInventory.Product_Item_ID = Production.Product_Item_ID" & _
                                 " WHERE tblShopProductInventory.shop_id = " & ShopID & " Group By tblShopProductInventory.Product_Item_ID"

            End If
        Else
            ' With a closed check, the base is that check's counted quantities and movements start
            ' the day after it. The text result becomes a Date, one day is added, and the round
            ' trip through yyyy-MM-dd drops the time part.
            _dtStartDate = dRow(0).ToString()
            _dtStartDate = DateAdd(DateInterval.Day, 1, _dtStartDate)
            _dtStartDate = Format(_dtStartDate, "yyyy-MM-dd")
            ' Per product, ClosingStock here = counted quantity at the check + production +
            ' transfers in − transfers out − sales + returns. The amount and cost columns combine
            ' the same parts, using Product_price and cost_price of the counted items.
            strQuery = "SELECT tblShopProductInventory.Product_Item_ID, SUM(ISNULL(dbo.tblPhysicalInventoryItems.Physical_Quantity, 0))  " & _
                                 " + SUM(ISNULL(Production.Production, 0)) + SUM(ISNULL(SI.STockIn, 0)) - SUM(ISNULL(SO.STockOut, 0))" & _
                                 "    - SUM(ISNULL(S.Sales, 0)) + SUM(ISNULL(R.SaleReturns, 0)) AS ClosingStock," & _
                                 "                SUM(ISNULL(dbo.tblPhysicalInventoryItems.Physical_Quantity, 0) * ISNULL(dbo.tblPhysicalInventoryItems.Product_price, 0))" & _
                                 " + SUM(DISTINCT ISNULL(Production.ProductionAmt, 0)) + SUM(DISTINCT ISNULL(SI.StockInAmt, 0)) - SUM(DISTINCT ISNULL(SO.StockOutAmt, 0))" & _
                                 "             - SUM(ISNULL(S.SalesAmt, 0)) + SUM(ISNULL(R.SalesRAmt, 0))" & _
                                 "            AS OpeningAmt," & _
                                 "              SUM(ISNULL(dbo.tblPhysicalInventoryItems.Physical_Quantity, 0) * ISNULL(dbo.tblPhysicalInventoryItems.cost_price, 0))" & _
                                 " + SUM(DISTINCT ISNULL(Production.ProductionbAmt, 0)) + SUM(DISTINCT ISNULL(SI.StockInbAmt, 0)) - SUM(DISTINCT ISNULL(SO.StockOutbAmt, 0))" & _
                                 "             - SUM(ISNULL(S.SalesbAmt, 0)) + SUM(ISNULL(R.SalesRbAmt, 0))" & _
                                 "            AS OpeningbAmt"

            ' Checks are joined on shop only, and items on check, shop and product. The closing
            ' WHERE then keeps only pairs whose check is closed and dated the day before
            ' _dtStartDate, which is the check found above. A product missing from that check's
            ' items therefore counts with a zero counted quantity.
            strQuery = strQuery & " FROM         tblShopProductInventory "
            strQuery = strQuery & " LEFT OUTER JOIN                       tblPhysicalInventoryChecks ON tblShopProductInventory.shop_id = tblPhysicalInventoryChecks.shop_id LEFT OUTER JOIN"
            strQuery = strQuery & "   tblPhysicalInventoryItems ON tblShopProductInventory.shop_id = tblPhysicalInventoryItems.shop_id AND"
            strQuery = strQuery & "   tblPhysicalInventoryChecks.pcheck_id = tblPhysicalInventoryItems.pcheck_id AND"
            strQuery = strQuery & "   tblPhysicalInventoryChecks.shop_id = tblPhysicalInventoryItems.shop_id AND"
            strQuery = strQuery & "   tblShopProductInventory.product_item_id = tblPhysicalInventoryItems.product_item_id  "
            strQuery = strQuery & "                    LEFT OUTER JOIN "
            strQuery = strQuery & " (SELECT tblStrs.receive_shop_id AS ShopID , tblStrItems.Product_Item_ID , SUM(tblStrItems.receive_quantity) AS STockIn ," & _
            "   SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.product_price, 0)) AS STockInAmt," & _
            "       SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.cost_price, 0)) As STockInbAmt" & _
            " FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id" & _
            " WHERE (tblStrs.receive_date BETWEEN CONVERT (DATETIME , '" & Format(_dtStartDate, "yyyy-MM-dd") & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & Format(dtToDate, "yyyy-MM-dd") & " 00:00:00' , 102)) AND (tblStrs.receive_status = 'Received')" & _
            " GROUP BY tblStrs.receive_shop_id , tblStrItems.Product_Item_ID" & _
            " HAVING (tblStrs.receive_shop_id = " & ShopID & ")) SI ON tblShopProductInventory.shop_id = SI.ShopID" & _
            " AND tblShopProductInventory.Product_Item_ID = SI.Product_Item_ID" & _
            " LEFT OUTER JOIN " & _
            " (SELECT tblStrs.dispatch_shop_id AS ShopID, tblStrItems.Product_Item_ID, ISNULL(SUM(tblStrItems.net_dispatch_qty), 0) " & _
            " AS STockOut" & _
            "                    ,  SUM(ISNULL(dbo.tblStrItems.net_dispatch_qty, 0) " & _
            "      *  ISNULL(dbo.tblStrItems.product_price, 0)) AS StockOutAmt," & _
            " SUM(ISNULL(dbo.tblStrItems.net_dispatch_qty, 0)" & _
            "      * ISNULL(dbo.tblStrItems.cost_price, 0)) AS StockOutbAmt" & _
            " FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id " & _
            " WHERE (tblStrs.dispatch_status = 'Dispatched' OR" & _
            " tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted')" & _
            " AND (tblStrs.dispatch_date BETWEEN CONVERT (DATETIME , '" & Format(_dtStartDate, "yyyy-MM-dd") & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & Format(dtToDate, "yyyy-MM-dd") & " 00:00:00' , 102))" & _
            " GROUP BY tblStrs.dispatch_shop_id , tblStrItems.Product_Item_ID" & _
            " HAVING (tblStrs.dispatch_shop_id = " & ShopID & ")) SO ON" & _
            " tblShopProductInventory.Product_Item_ID = SO.Product_Item_ID" & _
            " AND tblShopProductInventory.shop_id = SO.ShopID" & _
            " LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID ," & _
            " tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) AS Sales" & _
            " ,SUM(tblSalesLineItems.qty * tblsaleslineitems.unit_price) AS SalesAmt" & _
            " ,SUM(tblSalesLineItems.qty * tblsaleslineitems.avg_Cost) AS SalesbAmt" & _
            " FROM tblSales INNER JOIN tblSalesLineItems ON" & _
            " tblSales.sale_id = tblSalesLineItems.sale_id" & _
            " AND tblSales.shop_id = tblSalesLineItems.shop_id" & _
            " WHERE (tblSalesLineItems.is_return_item = 0) and (convert(datetime ,  left(tblSales.sale_date , 11)) BETWEEN '" & Format(_dtStartDate, "yyyy-MM-dd") & "' " & " AND '" & Format(dtToDate, "yyyy-MM-dd") & "' )" & _
            "   GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID" & _
            " HAVING (tblSales.shop_id = " & ShopID & ")) S ON" & _
            " tblShopProductInventory.Product_Item_ID = S.Product_Item_ID" & _
            " AND tblShopProductInventory.shop_id = S.ShopID" & _
            " LEFT OUTER JOIN (SELECT tblSales.shop_id AS ShopID ," & _
            " tblSalesLineItems.Product_Item_ID , SUM(tblSalesLineItems.qty) * - 1 AS SaleReturns, SUM(tblSalesLineItems.qty * tblsaleslineitems.unit_price) * - 1 AS SalesRAmt" & _
            ",SUM(tblSalesLineItems.qty * tblsaleslineitems.avg_Cost) * - 1 AS SalesRbAmt" & _
            " FROM tblSales INNER JOIN tblSalesLineItems ON" & _
            " tblSales.sale_id = tblSalesLineItems.sale_id" & _
            " AND tblSales.shop_id = tblSalesLineItems.shop_id" & _
            " WHERE (convert(datetime ,  left(tblSales.sale_date , 11)) BETWEEN '" & Format(_dtStartDate, "yyyy-MM-dd") & "' " & " AND '" & Format(dtToDate, "yyyy-MM-dd") & "' ) AND" & _
            " (tblSalesLineItems.is_return_item <> 0)" & _
            " GROUP BY tblSales.shop_id , tblSalesLineItems.Product_Item_ID" & _
            " HAVING (tblSales.shop_id = " & ShopID & ")) R ON tblShopProductInventory.Product_Item_ID = R.Product_Item_ID" & _
            " AND tblShopProductInventory.shop_id = R.ShopID" & _
            " LEFT OUTER JOIN" & _
            " (SELECT shop_id AS ShopID , Product_Item_ID , SUM(transfer_quantity) AS Production ," & _
            " SUM(transfer_quantity * price) AS ProductionAmt , SUM(transfer_quantity * Product_unit_price) AS ProductionbAmt" & _
            " FROM tblProductionInventory" & _
            " WHERE (convert(varchar,transaction_date, 111) BETWEEN CONVERT (DATETIME , '" & Format(_dtStartDate, "yyyy-MM-dd") & " 00:00:00' , 102) AND CONVERT (DATETIME , '" & Format(dtToDate, "yyyy-MM-dd") & " 00:00:00' , 102)) GROUP BY shop_id , Product_Item_ID" & _
            " HAVING (shop_id = " & ShopID & ")) Production ON" & _
            " tblShopProductInventory.shop_id = Production.ShopID" & _
            " AND tblShopProductInventory.Product_Item_ID = Production.Product_Item_ID" & _
                                 " WHERE tblShopProductInventory.shop_id= " & ShopID & " AND (convert(datetime ,  left(tblPhysicalInventoryChecks.check_date , 11)) = '" & Format(DateAdd(DateInterval.Day, -1, _dtStartDate), "yyyy-MM-dd") & "') AND (dbo.tblPhysicalInventoryChecks.status = 'Close') Group By tblShopProductInventory.Product_Item_ID "
        End If

        ' Wraps whichever per-product query was built above. Each product's ClosingStock is
        ' multiplied by its latest price and by its cost rate, and all products are then summed
        ' into one row with Shop_id, Opening, OpeningAmt and OpeningbAmt. A product with no
        ' matching price or rate yields NULL for that product, which SUM skips. Example: 17 units
        ' at price 50 and rate 30 add 17 to Opening, 850 to OpeningAmt and 510 to OpeningbAmt.
        strQuery = "select  " & ShopID & " as Shop_id, SUM(b.ClosingStock) as Opening" & _
                    ",SUM(b.OpeningAmt) as OpeningAmt,SUM(b.OpeningbAmt) as OpeningbAmt From ( " & _
                        "select A.Product_Item_ID ,A.ClosingStock ,A.ClosingStock * PriceActicle.product_price As OpeningAmt,A.ClosingStock * RateActicle.Rate As OpeningbAmt  " & _
                            "From ( " & strQuery & ") A Left outer JOIN   " & _
                            " ( " & strProductPriceQuery & ") PriceActicle ON A.Product_Item_ID = PriceActicle.product_item_id  " & _
                            "left outer JOIN   " & _
                            " ( " & strProductRateQuery & ") RateActicle ON A.Product_Item_ID = RateActicle.Product_Item_ID" & _
                        ")b  "


        Application.DoEvents()

        If dtblStockOpening.Rows.Count > 0 Then
            dtblStockOpening.Rows.Clear()
        End If

        ' DALReports.GetDataTable runs the query text, and the table it returns replaces the empty
        ' one created at the top.
        dtblStockOpening = objDALReports.GetDataTable(strQuery)

        Return dtblStockOpening


    End Function
    ''' <summary>
    ''' Returns one row per day on which transfers into the shop were received within the range.
    ''' Each row holds the day, the received quantity, quantity × product_price as TotalAmount and
    ''' quantity × cost_price as TotalbAmount.
    ''' </summary>
    Private Function GetStockIn(ByVal ShopID As Integer, ByVal dtFromDate As Date, ByVal ToDate As Date, ByVal Criteria As String) As DataTable

        Dim dtblStockIn As New DataTable
        Dim SQL As String
        Dim dtToDate As Date = DateAdd(DateInterval.Day, -1, dtFromDate)
        Dim objDALReports As New DALReports

        ' receive_date is cut to its first 11 characters and converted to datetime, so all
        ' receipts on one day share the same value, and the BETWEEN includes both ends of the
        ' range. The inner join on tblProductItem keeps only lines whose product exists there.
        SQL = " SELECT     TOP 100 PERCENT dbo.tblStrs.Receive_Shop_ID, CONVERT(datetime, LEFT(dbo.tblStrs.receive_date, 11)) receive_date, SUM(ISNULL(dbo.tblStrItems.receive_quantity, 0)) AS StockInQty," & _
                                "                    SUM(ISNULL(dbo.tblStrItems.receive_quantity * dbo.tblStrItems.product_price, 0)) AS TotalAmount," & _
                                "                    SUM(IsNull(dbo.tblStrItems.receive_quantity * isnull(dbo.tblStrItems.cost_price,0), 0)) As TotalbAmount" & _
                                "  FROM         dbo.tblStrItems INNER JOIN" & _
                                "                    dbo.tblStrs ON dbo.tblStrItems.str_id = dbo.tblStrs.str_id INNER JOIN" & _
                                "                    dbo.tblProductItem ON dbo.tblStrItems.Product_Item_ID = dbo.tblProductItem.Product_Item_ID" & _
                                "  Where  (tblStrs.receive_shop_id = " & ShopID & ") AND (tblStrs.receive_status = 'Received')" & _
                                " AND (CONVERT(datetime, LEFT(dbo.tblStrs.receive_date, 11)) BETWEEN CONVERT (DATETIME , '" & Format(dtFromDate, "yyyy-MM-dd") & "' , 102) AND CONVERT (DATETIME , '" & Format(ToDate, "yyyy-MM-dd") & "' , 102))"


        ' Extra conditions are appended straight after the WHERE clause and before GROUP BY, so
        ' any non-empty Criteria must begin with a connector such as AND.
        If Len(Criteria) > 0 Then
            SQL = SQL & "  " & Criteria
        End If

        ' Grouping by shop and day, with a single shop in the WHERE, yields at most one row per
        ' day, which the primary key added in ShowResult requires.
        SQL = SQL & "      GROUP BY dbo.tblStrs.Receive_Shop_ID, CONVERT(datetime, LEFT(dbo.tblStrs.receive_date, 11))"
        SQL = SQL & "  ORDER BY dbo.tblStrs.Receive_Shop_ID, CONVERT(datetime, LEFT(dbo.tblStrs.receive_date, 11))"

        If dtblStockIn.Rows.Count > 0 Then
            dtblStockIn.Rows.Clear()
        End If

        dtblStockIn = objDALReports.GetDataTable(SQL)

        Return dtblStockIn


    End Function
    ''' <summary>
    ''' Returns one row per dispatch day for transfers leaving the shop, with the net dispatched
    ''' quantity and its value at product_price and at cost_price.
    ''' </summary>
    Private Function GetStockOut(ByVal ShopID As Integer, ByVal dtFromDate As Date, ByVal ToDate As Date, ByVal Criteria As String) As DataTable

        Dim dtblStockin As New DataTable
        Dim SQL As String
        Dim dtToDate As Date = DateAdd(DateInterval.Day, -1, dtFromDate)
        Dim objDALReports As New DALReports

        ' Lines count only when their product has a row in tblDefCombinitions, because of the
        ' inner join on combinition_id.
        SQL = " SELECT     TOP 100 PERCENT dbo.tblStrs.Dispatch_Shop_ID, CONVERT(datetime, LEFT(dbo.tblStrs.dispatch_date, 11)) dispatch_date, SUM(ISNULL(dbo.tblStrItems.Net_Dispatch_qty, 0))" & _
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
                            "                 dbo.tblProductItem.Combinition_ID = dbo.tblDefCombinitions.combinition_id "


        ' Dispatched, Inventory Update and Inventory Adjusted documents count as stock out. The
        ' range test compares dispatch_date itself with yyyy-MM-dd text, while the grouping uses
        ' only the date part.
        SQL = SQL & " WHERE (tblStrs.dispatch_status = 'Dispatched' OR tblStrs.dispatch_status = 'Inventory Update' OR tblStrs.dispatch_status = 'Inventory Adjusted') AND (tblStrs.dispatch_shop_id = " & ShopID & ") " & _
              " AND (tblStrs.dispatch_date BETWEEN '" & Format(dtFromDate, "yyyy-MM-dd") & "' AND '" & Format(ToDate, "yyyy-MM-dd") & "') "
        If Len(Criteria) > 0 Then
            SQL = SQL & "  " & Criteria
        End If

        ' As with transfers in, one row per day keeps dispatch_date usable as the primary key in
        ' ShowResult.
        SQL = SQL & " GROUP BY dbo.tblStrs.Dispatch_Shop_ID, CONVERT(datetime, LEFT(dbo.tblStrs.dispatch_date, 11))" & _
                    " ORDER BY dbo.tblStrs.Dispatch_Shop_ID, CONVERT(datetime, LEFT(dbo.tblStrs.dispatch_date, 11))"
        If dtblStockin.Rows.Count > 0 Then
            dtblStockin.Rows.Clear()
        End If

        dtblStockin = objDALReports.GetDataTable(SQL)

        Return dtblStockin

    End Function
    ''' <summary>
    ''' Returns one row per sale day for the shop and splits line items by the sign of qty. Negative
    ''' lines are returns and positive lines are sales, each with quantity, value at unit_price and
    ''' cost at avg_Cost, plus a Discount total for the day.
    ''' </summary>
    Private Function GetSalesAndReturn(ByVal ShopID As Integer, ByVal dtFromDate As Date, ByVal ToDate As Date, ByVal Criteria As String) As DataTable

        Dim dtblSalesReturn As New DataTable

        Dim SQL As String
        Dim dtToDate As Date = DateAdd(DateInterval.Day, -1, dtFromDate)
        Dim objDALReports As New DALReports
        ' Each SUM over a CASE without ELSE yields NULL on a day with no matching lines, and the
        ' outer ISNULL turns it into 0. Discount = product discount × qty + mem_discount_amount ×
        ' qty + market discount − adjustment discount. Example: product discount 2 and mem
        ' discount 1 on 5 units, market discount 3 and adjustment 4 give 10 + 5 + 3 − 4 = 14.
        SQL = "  SELECT     LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) AS sale_date, tblSales.shop_id, Isnull(SUM(CASE WHEN isnull(tblsaleslineitems.qty, 0)" & _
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
                               "                                 tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID"


        ' Sale dates are compared as yyyy-mm-dd text taken from the first ten characters of style
        ' 120, so the BETWEEN includes every sale on the to day.
        SQL = SQL & "  WHERE     (tblSales.shop_id = " & ShopID & ") AND (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(dtFromDate, "yyyy-MM-dd") & "' AND '" & Format(ToDate, "yyyy-MM-dd") & "')"

        If Len(Criteria) > 0 Then
            SQL = SQL & "  " & Criteria
        End If
        ' The grouping key is the same text selected as sale_date, so each day appears once.
        SQL = SQL & "  GROUP BY tblSales.shop_id, LEFT(CONVERT(varchar, sale_date, 120), 10)"
        SQL = SQL & "   ORDER BY tblSales.shop_id, LEFT(CONVERT(varchar, sale_date, 120), 10)"

        If dtblSalesReturn.Rows.Count > 0 Then
            dtblSalesReturn.Rows.Clear()
        End If

        dtblSalesReturn = objDALReports.GetDataTable(SQL)

        Return dtblSalesReturn

    End Function
    ''' <summary>
    ''' Splits tblProductionInventory lines by the sign of transfer_quantity into inflows (the SI
    ''' columns) and outflows (the SO columns, as absolute values). Each side is priced with Price
    ''' for the value and Product_Unit_Price for the cost, then totalled per shop and day.
    ''' </summary>
    Private Function GetProduction(ByVal ShopID As Integer, ByVal dtFromDate As Date, ByVal ToDate As Date, ByVal Criteria As String) As DataTable

        Dim dtblSalesReturn As New DataTable

        Dim SQL As String
        Dim dtToDate As Date = DateAdd(DateInterval.Day, -1, dtFromDate)
        Dim objDALReports As New DALReports


        ' Each CASE in the inner select yields NULL for the other direction, and the outer
        ' SUM(ISNULL(...)) turns those into 0. A line with a quantity of exactly 0 falls into
        ' neither side.
        SQL = "   SELECT     TOP 100 PERCENT shop_id, " & _
                 " CONVERT(varchar, transaction_date, 105) AS transaction_date, SUM(ISNULL(StockOut, 0)) AS SOQty, SUM(ISNULL(StockOutAmount, 0)) AS SOAmt,SUM(ISNULL(StockOutbAmount, 0)) AS SObAmt, SUM(ISNULL(StockIn," & _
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
                "                                          dbo.tblProductionInventory ON dbo.tblProductItem.Product_Item_ID = dbo.tblProductionInventory.Product_Item_ID "

        ' Style 111 gives yyyy/mm/dd text, which is compared as a string against the Format
        ' output. In .NET custom date formats "/" stands for the current culture's date separator,
        ' so the slashes are escaped to keep these bounds in line with style 111.
        SQL = SQL & "  WHERE (CONVERT(varchar, dbo.tblProductionInventory.transaction_date, 111) between '" & Format(dtFromDate, "yyyy\/MM\/dd") & "' and '" & Format(ToDate, "yyyy\/MM\/dd") & "') AND (tblProductionInventory.shop_id =" & ShopID & ") "
        If Len(Criteria) > 0 Then
            SQL = SQL & "  " & Criteria
        End If
        ' Style 105 renders the day as dd-mm-yyyy text, and ShowResult looks up rows with the same
        ' pattern; grouping on it gives one row per day for the primary key.
        SQL = SQL & " )  Production GROUP BY shop_id,  CONVERT(varchar, transaction_date, 105) ORDER BY shop_id,  CONVERT(varchar, transaction_date, 105)"
        If dtblSalesReturn.Rows.Count > 0 Then
            dtblSalesReturn.Rows.Clear()
        End If

        dtblSalesReturn = objDALReports.GetDataTable(SQL)

        Return dtblSalesReturn

    End Function
    ''' <summary>
    ''' Returns one row per day with a closed physical check in the range. Each row holds the summed
    ''' System_Quantity − Physical_Quantity, and that difference priced at Product_price (PhyAmt)
    ''' and at cost_price (PhybAmt). Example: a system quantity of 12 and a counted 9 give 3, so
    ''' that day's closing drops by 3.
    ''' </summary>
    Private Function GetPhysical(ByVal ShopID As Integer, ByVal dtFromDate As Date, ByVal ToDate As Date, ByVal Criteria As String) As DataTable

        Dim dtblPhysical As New DataTable
        Dim SQL As String
        Dim objDALReports As New DALReports

        ' Items join checks on both pcheck_id and shop_id. Two closed checks on the same day are
        ' added together into one row by the grouping.
        SQL = " SELECT TOP 100 PERCENT dbo.tblPhysicalInventoryChecks.shop_id, convert(datetime ,  left(dbo.tblPhysicalInventoryChecks.check_date , 11)) as check_date" & _
                              ", SUM(dbo.tblPhysicalInventoryItems.System_Quantity - dbo.tblPhysicalInventoryItems.Physical_Quantity) AS PhysicalQty," & _
                              " SUM((dbo.tblPhysicalInventoryItems.System_Quantity - dbo.tblPhysicalInventoryItems.Physical_Quantity) " & _
                              " * dbo.tblPhysicalInventoryItems.Product_price) AS PhyAmt, SUM((dbo.tblPhysicalInventoryItems.System_Quantity - dbo.tblPhysicalInventoryItems.Physical_Quantity)" & _
                              " * dbo.tblPhysicalInventoryItems.cost_price) AS PhybAmt" & _
                              " FROM dbo.tblProductItem INNER JOIN" & _
                              " dbo.tblPhysicalInventoryItems ON dbo.tblProductItem.Product_Item_ID = dbo.tblPhysicalInventoryItems.Product_Item_ID INNER JOIN " & _
                               " dbo.tblPhysicalInventoryChecks ON dbo.tblPhysicalInventoryItems.pcheck_id = dbo.tblPhysicalInventoryChecks.pcheck_id AND" & _
                              " dbo.tblPhysicalInventoryItems.shop_id = dbo.tblPhysicalInventoryChecks.shop_id" & _
                              " WHERE (CONVERT(datetime, LEFT(dbo.tblPhysicalInventoryChecks.check_date, 11)) between '" & Format(dtFromDate, "yyyy-MM-dd") & "' and '" & Format(ToDate, "yyyy-MM-dd") & "')" & _
                              " AND (dbo.tblPhysicalInventoryChecks.shop_id In (" & ShopID & "))" & _
                              " and ( tblPhysicalInventoryChecks.Status = 'Close') "




        If Len(Criteria) > 0 Then
            SQL = SQL & "  " & Criteria
        End If

        SQL = SQL & " GROUP BY dbo.tblPhysicalInventoryChecks.shop_id, convert(datetime ,  left(dbo.tblPhysicalInventoryChecks.check_date , 11)) ORDER BY dbo.tblPhysicalInventoryChecks.shop_id, convert(datetime ,  left(dbo.tblPhysicalInventoryChecks.check_date , 11)) "
        If dtblPhysical.Rows.Count > 0 Then
            dtblPhysical.Rows.Clear()
        End If

        dtblPhysical = objDALReports.GetDataTable(SQL)

        Return dtblPhysical
    End Function
#End Region

#Region "Form Events"
    ''' <summary>
    ''' The order matters. Security names are loaded before ApplySecurity reads them, the shop combo
    ''' is filled before SetConfigurationBaseSetting selects an item, and both pickers start at the
    ''' server's date. KeyPreview lets the form see Ctrl+X before the focused control does.
    ''' </summary>
    Private Sub rptShopDayWiseMovement_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.KeyPreview = True
            mobjControlList = GetFormSecurityControls(Me.Name)
            FillCombos("")
            ' Dates come from the server's clock rather than the workstation's, with the time
            ' removed.
            dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.Filter)
            UiCtrlReportTemplate1.ConfigureControl()
            ' Cost checkbox visibility follows the user's cost flag here; ShowResult sets it again
            ' on every report and also checks the box for cost users.
            chkCost.Visible = gObjUserInfo.IsCostUser
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Every data-entry button and Exit share this handler and close the form. ApplySecurity keeps
    ''' the entry buttons disabled, so in practice only Exit reaches it.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnSave.Click, btnCancel.Click, btnDelete.Click, btnUpdate.Click, btnExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Ctrl+X closes the form only while btnExit is enabled, so it follows the same rule as the
    ''' button.
    ''' </summary>
    Private Sub rptSalesAndStock_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub rptSalesAndStock_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub
    ''' <summary>
    ''' Entry point for the report: validation runs first, then ShowResult, and any exception from
    ''' either ends up in one message here.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            If Not IsValidate() Then Exit Sub
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Applies a saved report template. With no table, the filters reset to the server's date and
    ''' the first shop; otherwise the shop is restored from the row keyed by the combo's name. Only
    ''' the shop is restored, and the dates keep their current values.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If tbl Is Nothing Then
                dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.Date
                dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date
                cmbShop.SelectedIndex = 0
            Else
                ' Rows.Find needs tbl to have a primary key on the column holding control names.
                ' If no row matches, the Nothing result makes the indexer throw and the catch
                ' shows the message.
                cmbShop.SelectedValue = CInt(tbl.Rows.Find(cmbShop.Name)("Key_Values"))
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides positions 1, 4, 7 and so on up to 28, the quantity slot of each group,
    ''' including Net Sales at 16. Nothing happens while the grid has no records.
    ''' </summary>
    Private Sub chkQuantity_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkQuantity.CheckedChanged
        If grdAllRecords.RecordCount > 0 Then
            Dim i As Integer
            For i = 1 To grdAllRecords.RootTable.Columns.Count - 1 Step 3
                grdAllRecords.RootTable.Columns(i).Visible = chkQuantity.Checked
            Next
            ' With Version "1", the Stock In and Stock Out quantities (positions 4 and 7) are
            ' hidden again, so the loop cannot reveal them.
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = "1" Then
                grdAllRecords.RootTable.Columns(4).Visible = False
                grdAllRecords.RootTable.Columns(7).Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Covers value slots 2, 5, 8 and so on up to 29, which include Discount at 17.
    ''' </summary>
    Private Sub chkValue_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkValue.CheckedChanged
        If grdAllRecords.RecordCount > 0 Then
            Dim i As Integer
            For i = 2 To grdAllRecords.RootTable.Columns.Count - 1 Step 3
                grdAllRecords.RootTable.Columns(i).Visible = chkValue.Checked
            Next
            ' Keeps the Stock In and Stock Out values (positions 5 and 8) hidden under Version
            ' "1".
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = "1" Then
                grdAllRecords.RootTable.Columns(5).Visible = False
                grdAllRecords.RootTable.Columns(8).Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Covers cost slots 3, 6, 9 and so on up to 30. This loop has no caption test, so position 18,
    ''' Net Sale Value, is shown or hidden together with the cost columns.
    ''' </summary>
    Private Sub chkCost_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCost.CheckedChanged
        If grdAllRecords.RecordCount > 0 Then
            Dim i As Integer
            For i = 3 To grdAllRecords.RootTable.Columns.Count - 1 Step 3
                grdAllRecords.RootTable.Columns(i).Visible = chkCost.Checked
            Next
            ' Keeps the Stock In and Stock Out costs (positions 6 and 9) hidden under Version "1".
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = "1" Then
                grdAllRecords.RootTable.Columns(6).Visible = False
                grdAllRecords.RootTable.Columns(9).Visible = False
            End If
        End If
    End Sub
End Class
