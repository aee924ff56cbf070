' Sets up the form's two Janus grids and its print button image. GetAllRecords picks its work from
' the Condition string: an empty string loads invoices through NonPaymentTillDAL.GetAll, "Search"
' loads them through SearchInvoices with the search controls as filters, and "MaxInv" only fills
' mobjDTMaxSales. For the empty and "Search" cases, GridEX1 is then rebuilt from the new table and
' formatted by column index. ApplyGridSettings formats grdSaleReturn, which must already be bound
' to a DataTable holding at least twenty columns, including Rate, Qty, Discount and Unit Discount.
' Errors are rethrown to the caller, except while setting the delete-button text and the
' configured column widths, where they are ignored.
#Region "Imports"
Imports System.Data
Imports DAL
Imports Utility
#End Region

Partial Public Class frmNonPaymentTill
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Methods"

    ''' <summary>
    ''' The image is looked up by key in the shared operation-bar image list, so the list is
    ''' assigned before the key.
    ''' </summary>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        btnPrint.ImageList = gobjMyBigImageListForOperationBar
        btnPrint.ImageKey = "Print"
    End Sub

    ''' <summary>
    ''' Required by IGeneral but empty, so Condition has no effect here.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    ''' <summary>
    ''' Any Condition other than "", "MaxInv" or "Search" falls through every branch and changes
    ''' nothing.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            If Condition = "" Then
                mobjDTSales = DAL.NonPaymentTillDAL.GetAll(gObjUserInfo.ShopInfo.ShopID, gObjUserInfo.POSCode, mViewableInvoiceCount)
                GridEX1.DataSource = mobjDTSales
                ' RetrieveStructure rebuilds the grid columns from the newly bound table, so the
                ' index-based column settings further down must come after it.
                GridEX1.RetrieveStructure()
                ApplyGridCaptions(Me.Name, GridEX1.Name, GridEX1, "")
                Application.DoEvents()
                If mobjDTSales.Rows.Count > 0 Then
                    ' The first column is made a primary-key unique constraint only when rows
                    ' exist; duplicate values in that column would make Add throw, and the outer
                    ' handler rethrows it.
                    mobjDTSales.Constraints.Add(New UniqueConstraint("UK", mobjDTSales.Columns(0), True))
                End If
            ElseIf Condition = "MaxInv" Then
                ' Only the table is fetched here; GridEX1 and the formatting block below are left
                ' untouched.
                mobjDTMaxSales = DAL.NonPaymentTillDAL.Maxinvoice(gObjUserInfo.ShopInfo.ShopID, gObjUserInfo.POSCode, "")
            ElseIf Condition = "Search" Then

                ' A checked CheckBox1 passes an empty POS code instead of the user's own; the
                ' invoice text is trimmed and the two date pickers give the range.
                mobjDTSales = DAL.NonPaymentTillDAL.SearchInvoices(gObjUserInfo.ShopInfo.ShopID, IIf(CheckBox1.Checked = True, "", gObjUserInfo.POSCode), txtSearchInvoiceNo.Text.Trim, dtpSearchFrom.Value, dtpSearchTo.Value)
                GridEX1.DataSource = mobjDTSales
                GridEX1.RetrieveStructure()
                ApplyGridCaptions(Me.Name, GridEX1.Name, GridEX1, "")
            End If

            If Condition = "" Or Condition = "Search" Then
                'Grid Stuff Start
                For Each objcol As Janus.Windows.GridEX.GridEXColumn In GridEX1.RootTable.Columns
                    ' Every column is hidden first, and then only indexes 0, 8, 13, 28 and 29 are
                    ' shown, so these indexes depend on the column order returned by the DAL.
                    objcol.Visible = False
                Next

                ' Column 8 shows the configured date format followed by a 12-hour time with AM/PM.
                GridEX1.RootTable.Columns(8).FormatString = gstrDisplayDateFormat & " hh:mm:ss tt"
                GridEX1.RootTable.Columns(8).Visible = True
                GridEX1.RootTable.Columns(8).Width = 150
                GridEX1.RootTable.Columns(0).Visible = True
                GridEX1.RootTable.Columns(13).Visible = True
                GridEX1.RootTable.Columns(28).Visible = True

                GridEX1.RootTable.Columns(29).Visible = True
                GridEX1.RootTable.Columns(28).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far

                GridEX1.RootTable.Columns(0).FormatString = ""
                ' With gintAmountRound = 2 the format becomes "###,###,###.00", so 1234.5 displays
                ' as 1,234.50; a value of 0 gives whole numbers with thousands separators.
                GridEX1.RootTable.Columns(13).FormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,###." & New String("0", gintAmountRound)))
                GridEX1.RootTable.Columns(28).FormatString = CStr(IIf(gintQtyRound = 0, "########0", "#########." & New String("0", gintQtyRound)))
                ' The delete column appears as a text button only when mobjControlList has an
                ' entry for "btnDeleteLoaded"; without one it stays hidden even though it was
                ' shown just above.
                If mobjControlList("btnDeleteLoaded") Is Nothing Then
                    GridEX1.RootTable.Columns(29).Visible = False
                Else
                    GridEX1.RootTable.Columns(29).Visible = True
                    GridEX1.RootTable.Columns(29).Selectable = True
                    GridEX1.RootTable.Columns(29).ButtonStyle = Janus.Windows.GridEX.ButtonStyle.TextButton
                End If
                Try
                    ' The button text comes from the first row of dvForDeleteButon, read from the
                    ' column named by gstrSystemLanguage; if that lookup fails, the grid's default
                    ' text is kept.
                    If dvForDeleteButon.Count > 0 Then
                        GridEX1.RootTable.Columns(29).ButtonText = dvForDeleteButon.Item(0)(gstrSystemLanguage).ToString()
                    End If
                Catch ex As Exception

                End Try
                ' After a search the total row is written only when rows came back, while the
                ' initial load always writes it.
                If (Condition = "Search" AndAlso GridEX1.RowCount > 0) OrElse Condition = "" Then
                    Dim dblColumnTotal As Double = 0.0
                    ' The column total is converted with Val and rounded to gintAmountRound, then
                    ' written as formatted text into cell 13 of the total row; a total of 1234.567
                    ' with two decimals becomes 1234.57, shown as 1,234.57.
                    dblColumnTotal = Math.Round(Val(GridEX1.GetTotal(GridEX1.RootTable.Columns(13), 2)), gintAmountRound)
                    GridEX1.GetTotalRow().Cells(13).Text = Format(Math.Round(dblColumnTotal, gintAmountRound), CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))))
                End If
                'Grid Stuff End
            End If

        Catch ex As Exception
            ' Every error from loading or formatting goes back to the caller.
            Throw ex
        End Try


    End Sub

    ''' <summary>
    ''' Condition is not used; everything here is addressed by column index, so the bound table's
    ''' column order must match.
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
            ' The batch column accepts at most 25 characters.
            grdSaleReturn.RootTable.Columns(6).MaxLength = 25


            grdSaleReturn.RootTable.Columns(9).FormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            grdSaleReturn.RootTable.Columns(10).FormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "#########." & New String("0", gintAmountRound)))
            ' When gintQtyRound is 0 the quantity column gets an empty format string rather than a
            ' thousands pattern.
            grdSaleReturn.RootTable.Columns(11).FormatString = CStr(IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0", gintQtyRound)))
            grdSaleReturn.RootTable.Columns(12).FormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            grdSaleReturn.RootTable.Columns(13).FormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            grdSaleReturn.RootTable.Columns(14).FormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            grdSaleReturn.RootTable.Columns(15).FormatString = ""

            grdSaleReturn.RootTable.Columns(0).Selectable = False
            grdSaleReturn.RootTable.Columns(9).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdSaleReturn.RootTable.Columns(10).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdSaleReturn.RootTable.Columns(11).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdSaleReturn.RootTable.Columns(12).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdSaleReturn.RootTable.Columns(13).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdSaleReturn.RootTable.Columns(14).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdSaleReturn.RootTable.Columns(15).TextAlignment = Janus.Windows.GridEX.TextAlignment.Center

            grdSaleReturn.RootTable.Columns(15).ColumnType = Janus.Windows.GridEX.ColumnType.CheckBox
            grdSaleReturn.RootTable.Columns(7).ColumnType = Janus.Windows.GridEX.ColumnType.CheckBox

            grdSaleReturn.RootTable.Columns(1).Visible = False
            grdSaleReturn.RootTable.Columns(2).Visible = False  ' avg purchase rate
            grdSaleReturn.RootTable.Columns(3).Visible = False
            grdSaleReturn.RootTable.Columns(10).Visible = False ' PurchaseDiscount%
            grdSaleReturn.RootTable.Columns(19).Visible = False
            grdSaleReturn.RootTable.Columns(16).Visible = False
            grdSaleReturn.RootTable.Columns(17).Visible = False

            grdSaleReturn.RootTable.Columns(8).Visible = False   ' Rate with discount

            ' The unit column is hidden when DefaultSalesUnit is "0" or empty.
            If DefaultSalesUnit.ToString = "0" Or DefaultSalesUnit.ToString = "" Then
                grdSaleReturn.RootTable.Columns(7).Visible = False 'Unit
            End If


            ' When discount editing is allowed, the unit-discount column is shown, made editable
            ' and highlighted as required; captions are shortened to fit the narrower widths.
            If gObjUserInfo.AllowPOSDiscountEditing = True Then
                grdSaleReturn.RootTable.Columns(12).Caption = "U.Dist"
                grdSaleReturn.RootTable.Columns(13).Caption = "T.Dist"
                grdSaleReturn.RootTable.Columns(12).Visible = True  'Unit Discount
                grdSaleReturn.RootTable.Columns(0).Width = 30
                ' The widths given here for columns 4 and 5 are overwritten by the fixed widths
                ' set after the batch check.
                grdSaleReturn.RootTable.Columns(4).Width = 120
                grdSaleReturn.RootTable.Columns(5).Width = 120
                grdSaleReturn.RootTable.Columns(6).Width = 60
                grdSaleReturn.RootTable.Columns(12).Width = 50
                grdSaleReturn.RootTable.Columns(13).Width = 60
                grdSaleReturn.RootTable.Columns(12).Selectable = True
                grdSaleReturn.RootTable.Columns(12).CellStyle.BackColor = gobjRequiredFieldtBKColor
            Else
                grdSaleReturn.RootTable.Columns(0).Width = 50
                grdSaleReturn.RootTable.Columns(12).Selectable = False
                grdSaleReturn.RootTable.Columns(12).Visible = False
            End If


            grdSaleReturn.RootTable.Columns(18).Visible = False   'Stock

            ' The batch column is shown and editable only when the configuration value is exactly
            ' the string "True".
            If GetSystemConfigurationValue("EnableBatchOnSale").ToString = "True" Then
                grdSaleReturn.RootTable.Columns(6).Visible = True
                grdSaleReturn.RootTable.Columns(6).Selectable = True
                grdSaleReturn.RootTable.Columns(6).Width = 60
            Else
                grdSaleReturn.RootTable.Columns(6).Visible = False
            End If

            grdSaleReturn.RootTable.Columns(15).Width = 50
            grdSaleReturn.RootTable.Columns(11).Width = 60
            grdSaleReturn.RootTable.Columns(9).Width = 60
            grdSaleReturn.RootTable.Columns(4).Width = 140
            grdSaleReturn.RootTable.Columns(5).Width = 150
            grdSaleReturn.RootTable.Columns(14).Width = 80
            grdSaleReturn.RootTable.Columns(7).Width = 40

            grdSaleReturn.RootTable.Columns(11).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdSaleReturn.RootTable.Columns(9).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdSaleReturn.RootTable.Columns(13).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdSaleReturn.RootTable.Columns(14).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far

            grdSaleReturn.RootTable.Columns(1).Selectable = False
            grdSaleReturn.RootTable.Columns(2).Selectable = False
            grdSaleReturn.RootTable.Columns(3).Selectable = False
            grdSaleReturn.RootTable.Columns(4).Selectable = False
            grdSaleReturn.RootTable.Columns(5).Selectable = False
            grdSaleReturn.RootTable.Columns(10).Selectable = False
            ' Without price-editing permission the rate column is locked and drawn white;
            ' otherwise it is highlighted as a required field.
            If gObjUserInfo.AllowPOSPriceEditing = False Then
                grdSaleReturn.RootTable.Columns(9).CellStyle.BackColor = Color.White
                grdSaleReturn.RootTable.Columns(9).Selectable = False
            Else
                grdSaleReturn.RootTable.Columns(9).CellStyle.BackColor = gobjRequiredFieldtBKColor
            End If

            grdSaleReturn.RootTable.Columns(13).Selectable = False
            grdSaleReturn.RootTable.Columns(14).Selectable = False

            grdSaleReturn.RootTable.Columns(11).CellStyle.BackColor = gobjRequiredFieldtBKColor

            grdSaleReturn.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.True

            ' Sum aggregates on quantity and the two amount columns feed the grid's total row.
            grdSaleReturn.RootTable.Columns(11).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdSaleReturn.RootTable.Columns(13).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdSaleReturn.RootTable.Columns(14).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum


            ' Enter is given no grid action.
            grdSaleReturn.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.None
            txtNetTotal.Font = New Drawing.Font(txtNetTotal.Font.FontFamily, 32, Drawing.FontStyle.Bold)
            'Grid Stuff Start
            ApplyGridCaptions(Me.Name, "grdSaleReturn", grdSaleReturn, "")
            Try
                Dim str As String
                Dim arrProps() As String
                ' The setting is read as comma-separated "name|width" pairs, for example
                ' "Qty|70,Rate|80", which sets Qty to 70 and Rate to 80; a malformed pair or an
                ' unknown column throws, and the remaining pairs are skipped without any error
                ' being reported.
                str = GetSystemConfigurationValue("NPTillGridColSettings")
                If str.Length > 0 Then
                    Dim strSplits() As String = str.Split(",")
                    For Each strSplit As String In strSplits
                        arrProps = strSplit.Split("|")
                        grdSaleReturn.RootTable.Columns(arrProps(0).ToString()).Width = CInt(arrProps(1).ToString())
                    Next
                End If
            Catch ex As Exception

            End Try

            Dim mobjTable As DataTable

            ' The grid's data source is treated as a DataTable, so grdSaleReturn must be bound
            ' before this method runs.
            mobjTable = grdSaleReturn.DataSource
            ' With these expressions the DataTable computes the values itself and keeps them
            ' current as Rate, Qty, Discount or Unit Discount change; for example, Rate 50, Qty 3
            ' and Discount 10 give 140 in column 14. This is why columns 13 and 14 are not
            ' selectable above.
            mobjTable.Columns(14).Expression = "([Rate]*[Qty])-[Discount]"
            mobjTable.Columns(13).Expression = "[Unit Discount]*[Qty]"

        Catch ex As Exception
            ' Any error raised while applying these settings is passed on to the caller.
            Throw ex
        End Try


    End Sub

#End Region

#Region "Controls"
#End Region

End Class
