' Sets up the STR process form's grids and toolbar. Three methods fix the column layout of the
' adjustment, adjustment-viewer, new-STR and grdCartoons grids: number formats, captions, totals,
' visibility and colours. ApplySecurity enables or disables the buttons from three inputs: the
' data mode, the user's group type, and the rights found in mobjControlList. FillCombos binds the
' shop filters and the receiving-shop list, and GetAllRecords loads the record grid and reapplies
' its layout. The grid methods address columns by position, so they must run after the grid has
' its data and columns, and they depend on the bound data keeping its column order.
Imports System.Windows.Forms
Imports Janus.Windows.GridEX
Imports System.Drawing
Imports System.Data
Imports Utility.Utility

Partial Public Class frmSTRProcess
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface

#Region " Other IGeneral Methods "

    ''' <summary>
    ''' Lays out grdSTRAdjustment by column position: 0-2 are IDs, 3-4 are product code and name,
    ''' and 5-13 are quantities. For HO accounts the grid allows editing but locks columns 0-6 and
    ''' 11-13. That leaves 7-10 as the only columns whose edit type this method does not fix, and
    ''' since column 7 is hidden below, 8-10 are the visible candidates for input. Every other
    ''' account gets a fully read-only grid.
    ''' </summary>
    Public Sub ApplyAdjustmentGridSettings(Optional ByVal Condition As String = "")
        Try
            If blnIsHOAccount Then
                Me.grdSTRAdjustment.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
                Me.grdSTRAdjustment.RootTable.Columns(0).EditType = Janus.Windows.GridEX.EditType.NoEdit
                Me.grdSTRAdjustment.RootTable.Columns(1).EditType = Janus.Windows.GridEX.EditType.NoEdit
                Me.grdSTRAdjustment.RootTable.Columns(2).EditType = Janus.Windows.GridEX.EditType.NoEdit
                Me.grdSTRAdjustment.RootTable.Columns(3).EditType = Janus.Windows.GridEX.EditType.NoEdit
                Me.grdSTRAdjustment.RootTable.Columns(4).EditType = Janus.Windows.GridEX.EditType.NoEdit
                Me.grdSTRAdjustment.RootTable.Columns(5).EditType = Janus.Windows.GridEX.EditType.NoEdit
                Me.grdSTRAdjustment.RootTable.Columns(6).EditType = Janus.Windows.GridEX.EditType.NoEdit
                Me.grdSTRAdjustment.RootTable.Columns(11).EditType = Janus.Windows.GridEX.EditType.NoEdit
                Me.grdSTRAdjustment.RootTable.Columns(12).EditType = Janus.Windows.GridEX.EditType.NoEdit
                Me.grdSTRAdjustment.RootTable.Columns(13).EditType = Janus.Windows.GridEX.EditType.NoEdit
            Else
                Me.grdSTRAdjustment.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
            End If

            Me.grdSTRAdjustment.RootTable.Columns(0).FormatString = ""
            Me.grdSTRAdjustment.RootTable.Columns(1).FormatString = ""
            Me.grdSTRAdjustment.RootTable.Columns(2).FormatString = ""
            Me.grdSTRAdjustment.RootTable.Columns(3).FormatString = ""
            Me.grdSTRAdjustment.RootTable.Columns(4).FormatString = ""
            ' With gintQtyRound = 2 the pattern becomes ###,###,##0.00, so 1234.5 displays as
            ' 1,234.50. With gintQtyRound = 0 the format string is empty and the grid falls back
            ' to its default display. Columns 5-13 all follow this same rule.
            Me.grdSTRAdjustment.RootTable.Columns(5).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0", gintQtyRound))
            Me.grdSTRAdjustment.RootTable.Columns(6).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0", gintQtyRound))
            Me.grdSTRAdjustment.RootTable.Columns(7).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0", gintQtyRound))
            Me.grdSTRAdjustment.RootTable.Columns(8).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0", gintQtyRound))
            Me.grdSTRAdjustment.RootTable.Columns(9).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0", gintQtyRound))
            Me.grdSTRAdjustment.RootTable.Columns(10).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0", gintQtyRound))
            Me.grdSTRAdjustment.RootTable.Columns(11).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0", gintQtyRound))
            Me.grdSTRAdjustment.RootTable.Columns(12).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0", gintQtyRound))
            Me.grdSTRAdjustment.RootTable.Columns(13).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0", gintQtyRound))

            ' These captions assume the bound table keeps this column order. ApplyGridCaptions
            ' runs after them at the end of the method, so any caption it sets replaces the one
            ' given here.
            Me.grdSTRAdjustment.RootTable.Columns(0).Caption = "STR Adjustment Item ID"
            Me.grdSTRAdjustment.RootTable.Columns(1).Caption = "STR Item ID"
            Me.grdSTRAdjustment.RootTable.Columns(2).Caption = "Product Item ID"
            Me.grdSTRAdjustment.RootTable.Columns(3).Caption = "Product Code"
            Me.grdSTRAdjustment.RootTable.Columns(4).Caption = "Product Name"
            Me.grdSTRAdjustment.RootTable.Columns(5).Caption = "Dispatch Qty"
            Me.grdSTRAdjustment.RootTable.Columns(6).Caption = "Receive Qty"
            Me.grdSTRAdjustment.RootTable.Columns(7).Caption = "STR Swapped"
            Me.grdSTRAdjustment.RootTable.Columns(8).Caption = "STR Loss"
            Me.grdSTRAdjustment.RootTable.Columns(9).Caption = "STR Adjustment"
            Me.grdSTRAdjustment.RootTable.Columns(10).Caption = "New STR Qty"
            Me.grdSTRAdjustment.RootTable.Columns(11).Caption = "Total STR Qty"
            Me.grdSTRAdjustment.RootTable.Columns(12).Caption = "Adjusted Qty"
            Me.grdSTRAdjustment.RootTable.Columns(13).Caption = "Shop Adjustment"

            ' The three ID columns stay in the grid, so their values remain on each row, but they
            ' are not shown to the user.
            Me.grdSTRAdjustment.RootTable.Columns(0).Visible = False
            Me.grdSTRAdjustment.RootTable.Columns(1).Visible = False
            Me.grdSTRAdjustment.RootTable.Columns(2).Visible = False

            ' Each Sum feeds the grid's total row. The "n" total format shows group separators
            ' with the culture's default decimals, so totals do not follow gintQtyRound the way
            ' the cell formats above do.
            Me.grdSTRAdjustment.RootTable.Columns(5).AggregateFunction = AggregateFunction.Sum
            Me.grdSTRAdjustment.RootTable.Columns(5).TotalFormatString = "n"
            Me.grdSTRAdjustment.RootTable.Columns(6).AggregateFunction = AggregateFunction.Sum
            Me.grdSTRAdjustment.RootTable.Columns(6).TotalFormatString = "n"
            Me.grdSTRAdjustment.RootTable.Columns(7).AggregateFunction = AggregateFunction.Sum
            Me.grdSTRAdjustment.RootTable.Columns(7).TotalFormatString = "n"
            Me.grdSTRAdjustment.RootTable.Columns(8).AggregateFunction = AggregateFunction.Sum
            Me.grdSTRAdjustment.RootTable.Columns(8).TotalFormatString = "n"
            Me.grdSTRAdjustment.RootTable.Columns(9).AggregateFunction = AggregateFunction.Sum
            Me.grdSTRAdjustment.RootTable.Columns(9).TotalFormatString = "n"
            Me.grdSTRAdjustment.RootTable.Columns(10).AggregateFunction = AggregateFunction.Sum
            Me.grdSTRAdjustment.RootTable.Columns(10).TotalFormatString = "n"
            Me.grdSTRAdjustment.RootTable.Columns(11).AggregateFunction = AggregateFunction.Sum
            Me.grdSTRAdjustment.RootTable.Columns(11).TotalFormatString = "n"
            Me.grdSTRAdjustment.RootTable.Columns(12).AggregateFunction = AggregateFunction.Sum
            Me.grdSTRAdjustment.RootTable.Columns(12).TotalFormatString = "n"
            Me.grdSTRAdjustment.RootTable.Columns(12).TextAlignment = TextAlignment.Far
            Me.grdSTRAdjustment.RootTable.Columns(13).AggregateFunction = AggregateFunction.Sum
            Me.grdSTRAdjustment.RootTable.Columns(13).TotalFormatString = "n"

            ' Column 7 is hidden only after it has been formatted and given a total. tempColumn is
            ' looked up by key rather than index, so the bound data must contain a column with
            ' that key.
            Me.grdSTRAdjustment.RootTable.Columns(7).Visible = False
            Me.grdSTRAdjustment.RootTable.Columns("tempColumn").Visible = False

            ' Called last so that any captions stored for this form and grid name take precedence
            ' over the hard-coded ones.
            ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, Me.grdSTRAdjustment.Name, Me.grdSTRAdjustment, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Read-only counterpart of the adjustment grid with the same 14-column layout. Unlike the
    ''' adjustment grid, quantity cells use the fixed "n" format instead of gintQtyRound, and cells
    ''' are coloured and drawn with solid black grid lines.
    ''' </summary>
    Public Sub ApplyAdjustmentViewerGridSettings(Optional ByVal Condition As String = "")
        Try

            Me.grdAdjustmentViewer.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False

            Me.grdAdjustmentViewer.RootTable.Columns(0).FormatString = ""
            Me.grdAdjustmentViewer.RootTable.Columns(1).FormatString = ""
            Me.grdAdjustmentViewer.RootTable.Columns(2).FormatString = ""
            Me.grdAdjustmentViewer.RootTable.Columns(3).FormatString = ""
            Me.grdAdjustmentViewer.RootTable.Columns(4).FormatString = ""
            Me.grdAdjustmentViewer.RootTable.Columns(5).FormatString = "n"
            Me.grdAdjustmentViewer.RootTable.Columns(6).FormatString = "n"
            Me.grdAdjustmentViewer.RootTable.Columns(7).FormatString = "n"
            Me.grdAdjustmentViewer.RootTable.Columns(8).FormatString = "n"
            Me.grdAdjustmentViewer.RootTable.Columns(9).FormatString = "n"
            Me.grdAdjustmentViewer.RootTable.Columns(10).FormatString = "n"
            Me.grdAdjustmentViewer.RootTable.Columns(11).FormatString = "n"
            Me.grdAdjustmentViewer.RootTable.Columns(12).FormatString = "n"
            Me.grdAdjustmentViewer.RootTable.Columns(13).FormatString = "n"

            Me.grdAdjustmentViewer.RootTable.Columns(0).Caption = "STR Adjustment Item ID"
            Me.grdAdjustmentViewer.RootTable.Columns(1).Caption = "STR Item ID"
            Me.grdAdjustmentViewer.RootTable.Columns(2).Caption = "Product Item ID"
            Me.grdAdjustmentViewer.RootTable.Columns(3).Caption = "Product Code"
            Me.grdAdjustmentViewer.RootTable.Columns(4).Caption = "Product Name"
            Me.grdAdjustmentViewer.RootTable.Columns(5).Caption = "Dispatch Qty"
            Me.grdAdjustmentViewer.RootTable.Columns(6).Caption = "Receive Qty"
            Me.grdAdjustmentViewer.RootTable.Columns(7).Caption = "STR Swapped"
            Me.grdAdjustmentViewer.RootTable.Columns(8).Caption = "STR Loss"
            Me.grdAdjustmentViewer.RootTable.Columns(9).Caption = "STR Adjustment"
            Me.grdAdjustmentViewer.RootTable.Columns(10).Caption = "New STR Qty"
            Me.grdAdjustmentViewer.RootTable.Columns(11).Caption = "Total STR Qty"
            Me.grdAdjustmentViewer.RootTable.Columns(12).Caption = "Adjusted Qty"
            Me.grdAdjustmentViewer.RootTable.Columns(13).Caption = "Shop Adjustment"

            Me.grdAdjustmentViewer.RootTable.Columns(0).Visible = False
            Me.grdAdjustmentViewer.RootTable.Columns(1).Visible = False
            Me.grdAdjustmentViewer.RootTable.Columns(2).Visible = False

            Me.grdAdjustmentViewer.RootTable.Columns(5).AggregateFunction = AggregateFunction.Sum
            Me.grdAdjustmentViewer.RootTable.Columns(5).TotalFormatString = "n"
            Me.grdAdjustmentViewer.RootTable.Columns(6).AggregateFunction = AggregateFunction.Sum
            Me.grdAdjustmentViewer.RootTable.Columns(6).TotalFormatString = "n"
            Me.grdAdjustmentViewer.RootTable.Columns(7).AggregateFunction = AggregateFunction.Sum
            Me.grdAdjustmentViewer.RootTable.Columns(7).TotalFormatString = "n"
            Me.grdAdjustmentViewer.RootTable.Columns(8).AggregateFunction = AggregateFunction.Sum
            Me.grdAdjustmentViewer.RootTable.Columns(8).TotalFormatString = "n"
            Me.grdAdjustmentViewer.RootTable.Columns(9).AggregateFunction = AggregateFunction.Sum
            Me.grdAdjustmentViewer.RootTable.Columns(9).TotalFormatString = "n"
            Me.grdAdjustmentViewer.RootTable.Columns(10).AggregateFunction = AggregateFunction.Sum
            Me.grdAdjustmentViewer.RootTable.Columns(10).TotalFormatString = "n"
            Me.grdAdjustmentViewer.RootTable.Columns(11).AggregateFunction = AggregateFunction.Sum
            Me.grdAdjustmentViewer.RootTable.Columns(11).TotalFormatString = "n"
            Me.grdAdjustmentViewer.RootTable.Columns(12).AggregateFunction = AggregateFunction.Sum
            Me.grdAdjustmentViewer.RootTable.Columns(12).TotalFormatString = "n"
            Me.grdAdjustmentViewer.RootTable.Columns(12).TextAlignment = TextAlignment.Far
            Me.grdAdjustmentViewer.RootTable.Columns(13).AggregateFunction = AggregateFunction.Sum
            Me.grdAdjustmentViewer.RootTable.Columns(13).TotalFormatString = "n"

            ' Column 5 (Dispatch Qty) is the one column given the received colour; every other
            ' column uses the STR colour.
            Me.grdAdjustmentViewer.RootTable.Columns(0).CellStyle.BackColor = strSTRColumns
            Me.grdAdjustmentViewer.RootTable.Columns(1).CellStyle.BackColor = strSTRColumns
            Me.grdAdjustmentViewer.RootTable.Columns(2).CellStyle.BackColor = strSTRColumns
            Me.grdAdjustmentViewer.RootTable.Columns(3).CellStyle.BackColor = strSTRColumns
            Me.grdAdjustmentViewer.RootTable.Columns(4).CellStyle.BackColor = strSTRColumns
            Me.grdAdjustmentViewer.RootTable.Columns(5).CellStyle.BackColor = strColorReceiviedColumns
            Me.grdAdjustmentViewer.RootTable.Columns(6).CellStyle.BackColor = strSTRColumns
            Me.grdAdjustmentViewer.RootTable.Columns(7).CellStyle.BackColor = strSTRColumns
            Me.grdAdjustmentViewer.RootTable.Columns(8).CellStyle.BackColor = strSTRColumns
            Me.grdAdjustmentViewer.RootTable.Columns(9).CellStyle.BackColor = strSTRColumns
            Me.grdAdjustmentViewer.RootTable.Columns(10).CellStyle.BackColor = strSTRColumns
            Me.grdAdjustmentViewer.RootTable.Columns(11).CellStyle.BackColor = strSTRColumns
            Me.grdAdjustmentViewer.RootTable.Columns(12).CellStyle.BackColor = strSTRColumns
            Me.grdAdjustmentViewer.RootTable.Columns(13).CellStyle.BackColor = strSTRColumns

            Me.grdAdjustmentViewer.GridLineColor = Color.Black
            Me.grdAdjustmentViewer.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid

            ' Runs after the hard-coded captions, so any captions it applies to the viewer win.
            ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, Me.grdAdjustmentViewer.Name, Me.grdAdjustmentViewer, "")

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Configures both grdNewSTR and grdCartoons. In grdNewSTR, column 3 is Dispatch Qty and column
    ''' 4 is Dispatch Shop, so the statements appear out of index order but still address columns by
    ''' position. Dispatch Qty is the only column in that grid with a quantity format and a total.
    ''' </summary>
    Public Sub ApplyNesSTRGridSetting()
        Try

            Me.grdNewSTR.RootTable.Columns(0).FormatString = ""
            Me.grdNewSTR.RootTable.Columns(1).FormatString = ""
            Me.grdNewSTR.RootTable.Columns(2).FormatString = ""
            Me.grdNewSTR.RootTable.Columns(4).FormatString = ""
            ' Same rounding rule as the adjustment grid: gintQtyRound = 3 gives ###,###,##0.000,
            ' and 0 gives an empty format.
            Me.grdNewSTR.RootTable.Columns(3).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0", gintQtyRound))

            Me.grdNewSTR.RootTable.Columns(5).FormatString = ""
            Me.grdNewSTR.RootTable.Columns(6).FormatString = ""
            Me.grdNewSTR.RootTable.Columns(7).FormatString = ""
            Me.grdNewSTR.RootTable.Columns(8).FormatString = ""

            ' Column 0 and the two shop ID columns are hidden; the shop names in columns 4 and 7
            ' are shown in their place.
            Me.grdNewSTR.RootTable.Columns(0).Visible = False
            Me.grdNewSTR.RootTable.Columns(5).Visible = False
            Me.grdNewSTR.RootTable.Columns(6).Visible = False

            Me.grdNewSTR.RootTable.Columns(0).Caption = "Product Item ID"
            Me.grdNewSTR.RootTable.Columns(1).Caption = "Product Code"
            Me.grdNewSTR.RootTable.Columns(2).Caption = "Product Name"
            Me.grdNewSTR.RootTable.Columns(4).Caption = "Dispatch Shop"
            Me.grdNewSTR.RootTable.Columns(3).Caption = "Dispatch Qty"
            Me.grdNewSTR.RootTable.Columns(5).Caption = "Dispatch Shop ID"
            Me.grdNewSTR.RootTable.Columns(6).Caption = "Receive Shop ID"
            Me.grdNewSTR.RootTable.Columns(7).Caption = "Receive Shop"
            Me.grdNewSTR.RootTable.Columns(8).Caption = "Delivery Mode"

            Me.grdNewSTR.RootTable.Columns(3).AggregateFunction = AggregateFunction.Sum
            Me.grdNewSTR.RootTable.Columns(3).TotalFormatString = "n"

            Me.grdNewSTR.RootTable.Columns(0).CellStyle.BackColor = strSTRColumns
            Me.grdNewSTR.RootTable.Columns(1).CellStyle.BackColor = strSTRColumns
            Me.grdNewSTR.RootTable.Columns(2).CellStyle.BackColor = strSTRColumns
            Me.grdNewSTR.RootTable.Columns(4).CellStyle.BackColor = strSTRColumns
            ' Dispatch-side columns (3, 5, 8) take the dispatch colour, and receive-side columns
            ' (6, 7) take the received colour.
            Me.grdNewSTR.RootTable.Columns(3).CellStyle.BackColor = strColorDispatchColumns
            Me.grdNewSTR.RootTable.Columns(5).CellStyle.BackColor = strColorDispatchColumns
            Me.grdNewSTR.RootTable.Columns(6).CellStyle.BackColor = strColorReceiviedColumns
            Me.grdNewSTR.RootTable.Columns(7).CellStyle.BackColor = strColorReceiviedColumns
            Me.grdNewSTR.RootTable.Columns(8).CellStyle.BackColor = strColorDispatchColumns

            Me.grdNewSTR.GridLineColor = Color.Black
            Me.grdNewSTR.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
            ' grdCartoons layout: column 0 is a hidden ID, columns 1-3 are summed in the total
            ' row, and column 4 is captioned Delete.
            Me.grdCartoons.RootTable.Columns(0).FormatString = ""
            Me.grdCartoons.RootTable.Columns(1).FormatString = ""
            Me.grdCartoons.RootTable.Columns(2).FormatString = ""
            Me.grdCartoons.RootTable.Columns(3).FormatString = ""
            Me.grdCartoons.RootTable.Columns(4).FormatString = ""
            Me.grdCartoons.RootTable.Columns(0).Caption = "ProductItemID"
            Me.grdCartoons.RootTable.Columns(1).Caption = "Count"
            Me.grdCartoons.RootTable.Columns(2).Caption = "Quantity"
            Me.grdCartoons.RootTable.Columns(3).Caption = "Total"
            Me.grdCartoons.RootTable.Columns(4).Caption = "Delete"

            Me.grdCartoons.RootTable.Columns(1).AggregateFunction = AggregateFunction.Sum
            Me.grdCartoons.RootTable.Columns(1).TotalFormatString = "n"
            Me.grdCartoons.RootTable.Columns(2).AggregateFunction = AggregateFunction.Sum
            Me.grdCartoons.RootTable.Columns(2).TotalFormatString = "n"
            Me.grdCartoons.RootTable.Columns(3).AggregateFunction = AggregateFunction.Sum
            Me.grdCartoons.RootTable.Columns(3).TotalFormatString = "n"

            Me.grdCartoons.RootTable.Columns(0).Visible = False

            Me.grdCartoons.RootTable.Columns(1).CellStyle.BackColor = strSTRColumns
            Me.grdCartoons.RootTable.Columns(2).CellStyle.BackColor = strSTRColumns
            Me.grdCartoons.RootTable.Columns(3).CellStyle.BackColor = strColorDispatchColumns
            Me.grdCartoons.RootTable.Columns(4).CellStyle.BackColor = strColorReceiviedColumns

            Me.grdCartoons.GridLineColor = Color.Black
            Me.grdCartoons.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid

            ' Column 4 is drawn with a button in each cell instead of plain text.
            Me.grdCartoons.RootTable.Columns(4).ButtonStyle = ButtonStyle.ExpandButton

            ' Only grdNewSTR is passed here, so grdCartoons keeps the captions set above.
            ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, Me.grdNewSTR.Name, Me.grdNewSTR, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' A right counts as granted when mobjControlList holds an entry under the control's name; a
    ''' missing entry comes back as Nothing. Modes are matched by comparing the enum names as
    ''' strings.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' View disables every action button and returns at once. As a result, the rights,
            ' group and In-Process checks further down never run in this mode.
            If Mode.ToString = Utility.Utility.EnumDataMode.View.ToString Then
                Me.btnNew.Enabled = False
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False
                Me.btnInProcess.Enabled = False
                Me.btnUpdateDates.Enabled = False
                Me.btnCancelSTR.Enabled = False
                Me.btnComments.Enabled = False

                SetNavigationButtons(Utility.Utility.EnumDataMode.View, "")
                Me.grdAllRecords.Enabled = True
                Exit Sub
            ElseIf (Mode.ToString = Utility.Utility.EnumDataMode.AddNew.ToString) Then
                Me.btnNew.Enabled = False

                'Add new rights provided
                If (mobjControlList.Item("btnSave") Is Nothing) Then
                    Me.btnSave.Enabled = False
                Else
                    Me.btnSave.Enabled = True
                End If

                Me.btnUpdate.Enabled = False
                Me.btnInProcess.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = True

                SetNavigationButtons(Mode, "")
                Me.grdAllRecords.Enabled = False
            ElseIf (Mode.ToString = Utility.Utility.EnumDataMode.Edit.ToString) Then
                Me.btnNew.Enabled = False
                Me.btnSave.Enabled = False

                If (mobjControlList.Item("btnUpdate") Is Nothing) Then
                    Me.btnUpdate.Enabled = False
                    ' The btnInProcess value set here is provisional, because the group check at
                    ' the end of the method sets it again in every mode that reaches it.
                    Me.btnInProcess.Enabled = False
                Else
                    Me.btnUpdate.Enabled = True
                    Me.btnInProcess.Enabled = True
                End If

                If (mobjControlList.Item("btnDelete") Is Nothing) Then
                    Me.btnDelete.Enabled = False
                Else
                    Me.btnDelete.Enabled = False
                End If

                Me.btnCancel.Enabled = False

                SetNavigationButtons(Mode, "")
                Me.grdAllRecords.Enabled = True

            ElseIf (Mode.ToString = Utility.Utility.EnumDataMode.None.ToString) Then
                Me.btnNew.Enabled = True
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnInProcess.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False

                SetNavigationButtons(Mode, "")

                Me.grdAllRecords.Enabled = True
            End If

            'Validate the rights
            If (mobjControlList.Item("btnExport") Is Nothing) Then
                Me.UiCtrlGridBar1.btnExport.Enabled = False
            End If

            If (mobjControlList.Item("btnPrint") Is Nothing) Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
            End If

            ' The flag is only ever set to True here. Lacking the right does not reset it, so it
            ' keeps any earlier value.
            If (mobjControlList.Item("rgtDisallowDispatch") IsNot Nothing) Then
                blnDisallowDispatchQty = True
            End If

            ' HO and administrator users get Cancel STR, Comments and Update Dates according to
            ' their individual rights. Every other group has these three buttons disabled whatever
            ' rights it holds.
            If gObjUserInfo.GroupInfo.GroupType = Utility.Utility.EnumGroupType.HOUser Or gObjUserInfo.GroupInfo.GroupType = Utility.Utility.EnumGroupType.AdministratorGroupUser Then
                If (mobjControlList.Item("btnCancelSTR") Is Nothing) Then
                    Me.btnCancelSTR.Enabled = False
                Else
                    Me.btnCancelSTR.Enabled = True
                End If

                If (mobjControlList.Item("btnComments") Is Nothing) Then
                    Me.btnComments.Enabled = False
                Else
                    Me.btnComments.Enabled = True
                End If

                If (mobjControlList.Item("btnUpdateDates") Is Nothing) Then
                    Me.btnUpdateDates.Enabled = False
                Else
                    Me.btnUpdateDates.Enabled = True
                End If
            Else
                Me.btnComments.Enabled = False
                Me.btnCancelSTR.Enabled = False
                Me.btnUpdateDates.Enabled = False
            End If

            'Do not show In-Process button on HO Form.
            If gObjUserInfo.GroupInfo.GroupType <> Utility.Utility.EnumGroupType.HOUser And gObjUserInfo.GroupInfo.GroupType <> Utility.Utility.EnumGroupType.AdministratorGroupUser Then
                If (mobjControlList.Item("btnInProcess") Is Nothing) Then
                    Me.btnInProcess.Enabled = False
                Else
                    Me.btnInProcess.Enabled = True
                End If
            Else
                Me.btnInProcess.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function

    ''' <summary>
    ''' Binds the two shop filter dropdowns to the cached shops table and the receiving-shop list to
    ''' shops fetched through the snapshot DAL.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            ' A separate view is requested for each dropdown, so that both controls can bind to
            ' the same shops table while keeping their selections apart.
            Dim dvDS As DataView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Shops.ToString()), DataTable), "", "")
            Dim dvRS As DataView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Shops.ToString()), DataTable), "", "")

            Me.ddlDispatchShopFilter.ValueMember = "shop ID"
            Me.ddlDispatchShopFilter.DisplayMember = "Shop Name"
            Me.ddlDispatchShopFilter.DataSource = dvDS

            Me.ddlReceiveShopFilter.ValueMember = "shop ID"
            Me.ddlReceiveShopFilter.DisplayMember = "Shop Name"
            Me.ddlReceiveShopFilter.DataSource = dvRS

            ' The old source is cleared before the display and value members are set, so those
            ' members are not applied against the previous data; the new source is attached
            ' afterwards.
            Me.lstReceivingShops.DataSource = Nothing
            Me.lstReceivingShops.DisplayMember = "Shop"
            Me.lstReceivingShops.ValueMember = "Shop ID"

            Dim objDAL As New DAL.AtsInventorySnapshotDal

            ' Passes the current user's info to GetShops, and whatever list that returns becomes
            ' the list's data.
            Me.lstReceivingShops.DataSource = objDAL.GetShops(gObjUserInfo)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Return
    End Sub

    ''' <summary>
    ''' Loads every record matching Condition into grdAllRecords; Condition is handed unchanged to
    ''' the DAL's GetAll.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            Dim dt As DataTable

            dt = (New DAL.STRProcessDAL).GetAll(Condition)

            Me.grdAllRecords.DataSource = dt
            ' RetrieveStructure rebuilds the grid's columns from the new table and discards any
            ' earlier column settings. ApplyGridSettings therefore has to run after it on every
            ' reload.
            Me.grdAllRecords.RetrieveStructure()
            Me.ApplyGridSettings("")

        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

#End Region

End Class
