' Loads invoice lists into the form's grids and lays out the sale-and-return entry grid, as the
' form's IGeneral implementation. GetAllRecords picks a DAL query by its Condition string and
' fills either GridEX1, the holdings table behind grpInvoiceHolding, the max-invoice table, or the
' non-payment bill view. ApplyGridSettings shapes grdSaleReturn from fixed column positions,
' permission flags on gObjUserInfo, entries in mobjControlList and system configuration values. It
' then turns two columns of the bound DataTable into computed expressions. Both methods find
' columns by index, so the column order from the DAL and the bound table must not change.
Imports Utility.ModUtlGlobalFunctions
Imports Utility.Constants
Imports System.Data.SqlClient
Partial Public Class frmSaleAndReturn
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Declaration"
#Region " Methods "
    ''' <summary>
    ''' Each Condition value runs one branch: "" loads the default invoice list, "For Holding" loads
    ''' held invoices, "Search" runs a filtered search, "MaxInv" fills mobjDTMaxSales only, and
    ''' "SearchForNonPaymentTillBill" opens a scanned bill. Any other value loads nothing. Only ""
    ''' and "Search" rebind GridEX1, so only those two reach the column layout block at the end.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try

            ' The number of rows returned is capped by mViewableInvoiceCount. RetrieveStructure
            ' rebuilds the grid columns from the new table, so captions are applied again right
            ' after it.
            If Condition = "" Then
                mobjDTSales = DAL.SaleAndReturnDAL.GetAll(gObjUserInfo.ShopInfo.ShopID, gObjUserInfo.POSCode, mViewableInvoiceCount)
                GridEX1.DataSource = mobjDTSales
                GridEX1.RetrieveStructure()

                Utility.ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, GridEX1.Name, GridEX1, "")
                Application.DoEvents()
                ' Column 0 is made a unique primary-key constraint only when rows came back. After
                ' this, adding or editing a row in mobjDTSales to a column-0 value that already
                ' exists raises an error.
                If mobjDTSales.Rows.Count > 0 Then
                    Dim c As New System.Data.UniqueConstraint("UK", mobjDTSales.Columns(0), True)
                    mobjDTSales.Constraints.Add(c)
                End If
            ElseIf Condition = "For Holding" Then

                ' The holdings table is not bound to a grid here. The group box is enabled and its
                ' paging buttons reflect whether any held invoice exists.
                mobjDTSalesHoldings = DAL.SaleAndReturnDAL.GetAllHoldings(gObjUserInfo.ShopInfo.ShopID, gObjUserInfo.POSCode.ToString)
                grpInvoiceHolding.Enabled = True
                If mobjDTSalesHoldings.Rows.Count > 0 Then
                    btnIHFirst.Enabled = True
                    btnIHPrevious.Enabled = True
                    btnIHNext.Enabled = True
                    btnIHLast.Enabled = True
                Else
                    btnIHFirst.Enabled = False
                    btnIHPrevious.Enabled = False
                    btnIHNext.Enabled = False
                    btnIHLast.Enabled = False
                End If

                ' The caption counter always starts at position 0. For example, with 3 held
                ' invoices it ends in "[0 / 3]".
                grpInvoiceHolding.Text = mstrHoldingFrameCaption & "[" & 0 & " / " & mobjDTSalesHoldings.Rows.Count & "]"
            ElseIf Condition = "Search" Then
                ' When CheckBox1 is checked, an empty POS code is passed instead of the user's
                ' own. The product filter gets ProductItemID only when the product code box has
                ' text, and an empty string otherwise.
                mobjDTSales = DAL.SaleAndReturnDAL.SearchInvoices(gObjUserInfo.ShopInfo.ShopID, IIf(CheckBox1.Checked, "", gObjUserInfo.POSCode), txtSearchInvoiceNo.Text.Trim, dtpSearchFrom.Value, dtpSearchTo.Value, IIf(UiCtrlProductCode1.txtProductCode.Text.Length > 0, UiCtrlProductCode1.ProductItemID, ""))
                GridEX1.DataSource = mobjDTSales

                GridEX1.RetrieveStructure()

                Utility.ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, GridEX1.Name, GridEX1, "")
            ElseIf Condition = "MaxInv" Then
                ' Only the shop and POS code are passed. The remaining filters are sent empty or
                ' Nothing, and no grid is updated.
                mobjDTMaxSales = DAL.SaleAndReturnDAL.MaxInvoices(gObjUserInfo.ShopInfo.ShopID, gObjUserInfo.POSCode, "", Nothing, Nothing, "")
            ElseIf Condition = "SearchForNonPaymentTillBill" Then
                ' The bill number comes from the shared _BillRefID on frmScaneBill, so that form
                ' must set it before this branch runs.
                Dim BillNo As String = frmScaneBill._BillRefID
                ' The range runs from a fixed early date to tomorrow, so a bill created today
                ' still falls inside it.
                Dim dtblSales As DataTable = DAL.NonPaymentTillDAL.SearchInvoices(gObjUserInfo.ShopInfo.ShopID, "", BillNo, New DateTime(1900, 1, 1), Date.Today.AddDays(1))
                If dtblSales.Rows.Count > 0 Then
                    ' An already scanned bill is refused outright when NpRescaning is False.
                    ' Otherwise the user must answer Yes before it is shown again.
                    If dtblSales.Rows(0)("IsScanned").ToString = "True" Then
                        If NpRescaning = False Then
                            ShowErrorMessage(GetMessageString("gMsgErrorScannedInvoice").ToString)
                            Exit Sub
                        End If
                        If ShowConfirmationMessage(GetMessageString("gMsgScannedInvoice").ToString, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If
                    ' The bill is shown first and marked as scanned afterwards. If showing it
                    ' throws, the mark is not written. CInt throws when _BillRefID is not numeric.
                    Me.ShowNonPaymentMasterInfo(dtblSales)
                    DAL.NonPaymentTillDAL.MarkIsScanned(gObjUserInfo.ShopInfo.ShopID, CInt(frmScaneBill._BillRefID))
                Else
                    ' This exception goes through the rethrow below to the caller, which is left
                    ' to report it.
                    Throw New Exception("Invalid Bill No.")
                End If
            End If
            ' This block assumes the freshly retrieved root table has at least 29 columns. A lower
            ' count makes the index lookups throw.
            If Condition = "" Or Condition = "Search" Then
                Dim objColumn As Janus.Windows.GridEX.GridEXColumn
                ' Every column is hidden first, so only columns 0, 8, 28 and, conditionally, 13
                ' remain visible.
                For Each objColumn In GridEX1.RootTable.Columns
                    objColumn.Visible = False
                Next
                ' Column 8 uses the global date format plus a 12-hour time with seconds.
                GridEX1.RootTable.Columns(8).FormatString = Utility.Utility.gstrDisplayDateFormat & " hh:mm:ss tt"
                GridEX1.RootTable.Columns(8).Visible = True
                GridEX1.RootTable.Columns(8).Width = 150
                GridEX1.RootTable.Columns(0).Visible = True
                GridEX1.RootTable.Columns(28).Visible = True
                Dim blnHideAmountOnSearch As Boolean
                ' Any entry present under "HideAmountonSearch" in mobjControlList hides column 13.
                ' A missing entry shows it.
                blnHideAmountOnSearch = IIf(mobjControlList("HideAmountonSearch") Is Nothing, False, True)
                If blnHideAmountOnSearch Then
                    GridEX1.RootTable.Columns(13).Visible = False
                Else
                    GridEX1.RootTable.Columns(13).Visible = True
                End If
                GridEX1.RootTable.Columns(28).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                GridEX1.RootTable.Columns(0).FormatString = ""
                ' With gintAmountRound 2 the pattern becomes "###,###,###.00". Column 28 follows
                ' the same scheme with gintQtyRound, giving "#########.000" for 3.
                GridEX1.RootTable.Columns(13).FormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,###." & New String("0", Utility.Utility.gintAmountRound))
                GridEX1.RootTable.Columns(28).FormatString = IIf(Utility.Utility.gintQtyRound = 0, "########0", "#########." & New String("0", Utility.Utility.gintQtyRound))
                ' The total is computed for every default load, but for a search only when it
                ' returned rows.
                If Condition <> "Search" OrElse GridEX1.RowCount > 0 Then
                    Dim dblTotal As Double = 0
                    ' Column 13 is summed through the grid, rounded, and written as text into the
                    ' total row. For example, 10.5 and 4.25 with gintAmountRound 2 show "14.75".
                    dblTotal = Math.Round(Val(GridEX1.GetTotal(GridEX1.RootTable.Columns(13), Janus.Windows.GridEX.AggregateFunction.Sum)), Utility.Utility.gintAmountRound)
                    GridEX1.GetTotalRow.Cells(13).Text = Format(Math.Round(dblTotal, Utility.Utility.gintAmountRound), IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.Utility.gintAmountRound)))
                End If
            End If

        Catch ex As Exception
            ' Every failure, including the invalid bill case, is passed unchanged to the caller.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Configures grdSaleReturn by column index, so it must run after the grid is bound to a
    ''' DataTable with at least 27 columns. That table also needs columns named Rate, Qty, Discount
    ''' and Unit Discount.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            grdSaleReturn.RootTable.RowHeight = 25
            grdSaleReturn.EmptyRows = False
            grdSaleReturn.RootTable.Columns(0).FormatString = ""
            grdSaleReturn.RootTable.Columns(1).FormatString = ""
            grdSaleReturn.RootTable.Columns(2).FormatString = ""
            grdSaleReturn.RootTable.Columns(3).FormatString = ""
            grdSaleReturn.RootTable.Columns(4).FormatString = ""
            grdSaleReturn.RootTable.Columns(5).FormatString = ""
            grdSaleReturn.RootTable.Columns(6).FormatString = ""
            ' Amount columns get group separators and gintAmountRound decimals. For example, 2
            ' gives "###,###,##0.00", which shows 1234.5 as "1,234.50".
            grdSaleReturn.RootTable.Columns(9).FormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.Utility.gintAmountRound))
            grdSaleReturn.RootTable.Columns(10).FormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "#########." & New String("0", Utility.Utility.gintAmountRound))
            ' With gintQtyRound 0, column 13 gets an empty pattern and falls back to the grid's
            ' default formatting.
            grdSaleReturn.RootTable.Columns(13).FormatString = IIf(Utility.Utility.gintQtyRound = 0, "", "###,###,##0." & New String("0", Utility.Utility.gintQtyRound))
            grdSaleReturn.RootTable.Columns(14).FormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.Utility.gintAmountRound))
            grdSaleReturn.RootTable.Columns(15).FormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.Utility.gintAmountRound))
            grdSaleReturn.RootTable.Columns(16).FormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.Utility.gintAmountRound))
            grdSaleReturn.RootTable.Columns(23).FormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.Utility.gintAmountRound))
            grdSaleReturn.RootTable.Columns(20).FormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.Utility.gintAmountRound))
            grdSaleReturn.RootTable.Columns(21).FormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.Utility.gintAmountRound))
            grdSaleReturn.RootTable.Columns(22).FormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.Utility.gintAmountRound))
            grdSaleReturn.RootTable.Columns(23).FormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.Utility.gintAmountRound))
            grdSaleReturn.RootTable.Columns(24).FormatString = IIf(Utility.Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", Utility.Utility.gintAmountRound))
            grdSaleReturn.RootTable.Columns(17).FormatString = ""
            grdSaleReturn.RootTable.Columns(0).Selectable = False
            grdSaleReturn.RootTable.Columns(6).MaxLength = 25
            grdSaleReturn.RootTable.Columns(9).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdSaleReturn.RootTable.Columns(10).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdSaleReturn.RootTable.Columns(13).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdSaleReturn.RootTable.Columns(14).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdSaleReturn.RootTable.Columns(15).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdSaleReturn.RootTable.Columns(16).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdSaleReturn.RootTable.Columns(17).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdSaleReturn.RootTable.Columns(17).ColumnType = Janus.Windows.GridEX.ColumnType.Button
            grdSaleReturn.RootTable.Columns(7).ColumnType = Janus.Windows.GridEX.ColumnType.Button
            ' These columns stay bound, and may still be totalled, but are never shown to the
            ' user.
            grdSaleReturn.RootTable.Columns(1).Visible = False
            grdSaleReturn.RootTable.Columns(2).Visible = False
            grdSaleReturn.RootTable.Columns(3).Visible = False
            grdSaleReturn.RootTable.Columns(10).Visible = False
            grdSaleReturn.RootTable.Columns(12).Visible = False
            grdSaleReturn.RootTable.Columns(26).Visible = False
            grdSaleReturn.RootTable.Columns(11).Visible = False
            grdSaleReturn.RootTable.Columns(24).Visible = False
            grdSaleReturn.RootTable.Columns(18).Visible = False
            grdSaleReturn.RootTable.Columns(19).Visible = False
            grdSaleReturn.RootTable.Columns(8).Visible = False
            grdSaleReturn.RootTable.Columns(23).Visible = False
            grdSaleReturn.RootTable.Columns(20).Visible = False
            grdSaleReturn.RootTable.Columns(25).Visible = False
            grdSaleReturn.RootTable.Columns(21).Visible = False
            grdSaleReturn.RootTable.Columns(22).Visible = False
            ' Column 7, a button column, is hidden when DefaultSalesUnit is "0" or empty.
            If DefaultSalesUnit.ToString = "0" Or DefaultSalesUnit.ToString = "" Then
                grdSaleReturn.RootTable.Columns(7).Visible = False
            End If
            ' With discount editing allowed, column 14 is shown, editable and coloured as
            ' required, and the other widths are narrowed to fit it. Without it, column 14 is
            ' hidden and locked.
            If gObjUserInfo.AllowPOSDiscountEditing Then
                grdSaleReturn.RootTable.Columns(14).Caption = "U.Dist"
                grdSaleReturn.RootTable.Columns(15).Caption = "T.Dist"
                grdSaleReturn.RootTable.Columns(14).Visible = True
                grdSaleReturn.RootTable.Columns(0).Width = 30
                grdSaleReturn.RootTable.Columns(5).Width = 120
                grdSaleReturn.RootTable.Columns(14).Width = 50
                grdSaleReturn.RootTable.Columns(15).Width = 60
                grdSaleReturn.RootTable.Columns(14).Selectable = True
                grdSaleReturn.RootTable.Columns(14).CellStyle.BackColor = gobjRequiredFieldtBKColor
            Else
                grdSaleReturn.RootTable.Columns(0).Width = 50
                grdSaleReturn.RootTable.Columns(14).Selectable = False
                grdSaleReturn.RootTable.Columns(14).Visible = False
            End If
            grdSaleReturn.RootTable.Columns(14).MaxLength = 12
            grdSaleReturn.RootTable.Columns(9).MaxLength = 12
            grdSaleReturn.RootTable.Columns(13).MaxLength = 12
            grdSaleReturn.RootTable.Columns(17).Width = 50
            grdSaleReturn.RootTable.Columns(13).Width = 60
            grdSaleReturn.RootTable.Columns(9).Width = 60
            grdSaleReturn.RootTable.Columns(4).Width = 110
            grdSaleReturn.RootTable.Columns(5).Width = 150
            grdSaleReturn.RootTable.Columns(16).Width = 80
            grdSaleReturn.RootTable.Columns(7).Width = 40
            grdSaleReturn.RootTable.Columns(13).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdSaleReturn.RootTable.Columns(9).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdSaleReturn.RootTable.Columns(15).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdSaleReturn.RootTable.Columns(16).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdSaleReturn.RootTable.Columns(1).Selectable = False
            grdSaleReturn.RootTable.Columns(2).Selectable = False
            grdSaleReturn.RootTable.Columns(3).Selectable = False
            grdSaleReturn.RootTable.Columns(4).Selectable = False
            grdSaleReturn.RootTable.Columns(5).Selectable = False
            grdSaleReturn.RootTable.Columns(10).Selectable = False
            ' Column 9 is editable and coloured as required only for users allowed to edit POS
            ' prices.
            If Not gObjUserInfo.AllowPOSPriceEditing Then
                grdSaleReturn.RootTable.Columns(9).CellStyle.BackColor = System.Drawing.Color.White
                grdSaleReturn.RootTable.Columns(9).Selectable = False
            Else
                grdSaleReturn.RootTable.Columns(9).CellStyle.BackColor = gobjRequiredFieldtBKColor
                grdSaleReturn.RootTable.Columns(9).Selectable = True
            End If
            ' The comparison is against the exact string "True", so any other spelling of the
            ' setting hides column 6.
            If Utility.Utility.GetSystemConfigurationValue("EnableBatchOnSale").ToString = "True" Then
                grdSaleReturn.RootTable.Columns(6).Visible = True
                grdSaleReturn.RootTable.Columns(6).Selectable = True
                grdSaleReturn.RootTable.Columns(6).Width = 60
            Else
                grdSaleReturn.RootTable.Columns(6).Visible = False
            End If
            grdSaleReturn.RootTable.Columns(15).Selectable = False
            grdSaleReturn.RootTable.Columns(16).Selectable = False
            grdSaleReturn.RootTable.Columns(13).CellStyle.BackColor = gobjRequiredFieldtBKColor
            grdSaleReturn.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.False
            ' These sums feed the grid's total row. Columns 15 and 16 are the computed columns set
            ' at the end of this method.
            grdSaleReturn.RootTable.Columns(13).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdSaleReturn.RootTable.Columns(15).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdSaleReturn.RootTable.Columns(16).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdSaleReturn.RootTable.Columns(24).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdSaleReturn.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
            txtNetTotal.Font = New System.Drawing.Font(txtNetTotal.Font.FontFamily, 32, FontStyle.Bold)
            txtCash.Font = New System.Drawing.Font(txtCash.Font.FontFamily, 16, FontStyle.Bold)
            txtBalance.Font = New System.Drawing.Font(txtBalance.Font.FontFamily, 16, FontStyle.Bold)
            ' The delete button column and row deletion are switched together by whether
            ' mobjControlList holds an entry for "btnGridDelete".
            If mobjControlList("btnGridDelete") Is Nothing Then
                grdSaleReturn.RootTable.Columns(17).Visible = False
                grdSaleReturn.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
            Else
                grdSaleReturn.RootTable.Columns(17).Visible = True
                grdSaleReturn.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
            End If

            ' Captions are applied before the configured widths below, so those widths win over
            ' anything set earlier.
            Utility.ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, "grdSaleReturn", grdSaleReturn, "")
            Try
                Dim stSalesCol As String
                stSalesCol = Utility.Utility.GetSystemConfigurationValue("SaleGridColSettings")
                Dim ArrSalesCol() As String, aryColumnSettings() As String
                ' The setting holds comma-separated "Name|Width" pairs, for example
                ' "Qty|60,Rate|80". An entry that fails to parse or names no column raises an
                ' error that the empty Catch swallows, and every entry after it is skipped.
                If stSalesCol.Length > 0 Then
                    ArrSalesCol = stSalesCol.Split(",")
                    For Each Col As String In ArrSalesCol
                        aryColumnSettings = Col.Split("|")
                        grdSaleReturn.RootTable.Columns(aryColumnSettings(0).ToString).Width = aryColumnSettings(1).ToString
                    Next
                End If
            Catch ex As Exception
            End Try
            Dim dtblSales As DataTable
            ' The data source is used as a DataTable, so binding anything else makes this
            ' assignment fail.
            dtblSales = grdSaleReturn.DataSource()

            'For Total
            dtblSales.Columns(16).Expression = "([Rate]*[Qty])-[Discount]"
            ' Together with the line above, this makes columns 16 and 15 computed and read-only,
            ' and they are recalculated whenever Rate, Qty, Discount or Unit Discount change. For
            ' example, Rate 10, Qty 3 and Discount 2 give 28 in column 16, and Unit Discount 0.5
            ' with Qty 4 gives 2 in column 15.
            dtblSales.Columns(15).Expression = "[Unit Discount]*[Qty]"
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#End Region

End Class
