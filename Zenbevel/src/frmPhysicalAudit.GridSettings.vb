' Sets up the Janus GridEX grids on the physical audit form by column index, choosing the grid
' from the Condition text passed to ApplyGridSettings. For each grid it sets alignment,
' visibility, which columns can be edited, sum totals and number formats. The number formats are
' built from the global rounding counts gintQtyRound and gintAmountRound. After that it applies
' stored captions through ApplyGridCaptions, and on two grids it re-runs checkbox and option
' handlers so their current state applies to the new layout. Two system configuration values and
' the user's group type decide which columns stay visible, and any exception goes to the caller.
#Region "Imports"
Imports Utility
Imports System.Data.SqlClient
Imports DAL
Imports Model.DataTransferObjects
Imports Janus.Windows.GridEX
Imports LS.Data
Imports LS.Data.Model
#End Region

Partial Public Class frmPhysicalAudit
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Works only for the four exact Condition strings tested below, and the match is
    ''' case-sensitive; the default empty string or any other text matches no branch and returns
    ''' without changing a grid. Each branch addresses columns by position, so it assumes the bound
    ''' data keeps a fixed column order, and an index past the grid's column count fails.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try

            ' Here columns 5, 6, 7, 9 and 10 hold numbers, so both their cells and their headers
            ' are aligned to the far (right) side.
            If Condition = "All Records" Then

                grdAllRecords.RootTable.Columns(5).TextAlignment = TextAlignment.Far
                grdAllRecords.RootTable.Columns(6).TextAlignment = TextAlignment.Far
                grdAllRecords.RootTable.Columns(7).TextAlignment = TextAlignment.Far
                grdAllRecords.RootTable.Columns(10).TextAlignment = TextAlignment.Far
                grdAllRecords.RootTable.Columns(9).TextAlignment = TextAlignment.Far

                grdAllRecords.RootTable.Columns(5).HeaderAlignment = TextAlignment.Far
                grdAllRecords.RootTable.Columns(6).HeaderAlignment = TextAlignment.Far
                grdAllRecords.RootTable.Columns(7).HeaderAlignment = TextAlignment.Far
                grdAllRecords.RootTable.Columns(10).HeaderAlignment = TextAlignment.Far
                grdAllRecords.RootTable.Columns(9).HeaderAlignment = TextAlignment.Far
                ' Columns 0, 12, 14, 15, 16 and 17 get an empty format string and are hidden, so
                ' if one is shown again it displays its raw value.
                grdAllRecords.RootTable.Columns(0).FormatString = ""
                grdAllRecords.RootTable.Columns(0).Visible = False
                grdAllRecords.RootTable.Columns(12).FormatString = ""
                grdAllRecords.RootTable.Columns(16).FormatString = ""
                grdAllRecords.RootTable.Columns(16).Visible = False
                grdAllRecords.RootTable.Columns(12).Visible = False


                ' Only 5, 6, 7 and 10 get a sum total, while column 9 is aligned and formatted but
                ' has no total row value.
                grdAllRecords.RootTable.Columns(5).AggregateFunction = AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(6).AggregateFunction = AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(7).AggregateFunction = AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(10).AggregateFunction = AggregateFunction.Sum
                ' Column 6 is the only one of the numeric columns 5 to 10 made editable below, and
                ' the required-field back color marks it as the entry column.
                grdAllRecords.RootTable.Columns(6).CellStyle.BackColor = gobjRequiredFieldtBKColor

                grdAllRecords.RootTable.Columns(14).FormatString = ""
                grdAllRecords.RootTable.Columns(14).Visible = False

                grdAllRecords.RootTable.Columns(15).FormatString = ""
                grdAllRecords.RootTable.Columns(15).Visible = False

                grdAllRecords.RootTable.Columns(17).FormatString = ""
                grdAllRecords.RootTable.Columns(17).Visible = False

                ' Only columns 6 and 11 accept typing. Columns 0, 15 and 17 get no EditType here
                ' and keep whatever the grid already has.
                grdAllRecords.RootTable.Columns(1).EditType = EditType.NoEdit
                grdAllRecords.RootTable.Columns(2).EditType = EditType.NoEdit
                grdAllRecords.RootTable.Columns(3).EditType = EditType.NoEdit
                grdAllRecords.RootTable.Columns(4).EditType = EditType.NoEdit
                grdAllRecords.RootTable.Columns(5).EditType = EditType.NoEdit
                grdAllRecords.RootTable.Columns(6).EditType = EditType.TextBox
                grdAllRecords.RootTable.Columns(7).EditType = EditType.NoEdit
                grdAllRecords.RootTable.Columns(8).EditType = EditType.NoEdit
                grdAllRecords.RootTable.Columns(9).EditType = EditType.NoEdit
                grdAllRecords.RootTable.Columns(10).EditType = EditType.NoEdit
                grdAllRecords.RootTable.Columns(11).EditType = EditType.TextBox
                grdAllRecords.RootTable.Columns(12).EditType = EditType.NoEdit
                grdAllRecords.RootTable.Columns(13).EditType = EditType.NoEdit
                grdAllRecords.RootTable.Columns(14).EditType = EditType.NoEdit
                grdAllRecords.RootTable.Columns(16).EditType = EditType.NoEdit
                ' With gintQtyRound = 2 the pattern becomes "###,###,##0.00", so 1234.5 shows as
                ' 1,234.50. With 0 it is "###,###,##0", so 1234.4 shows as 1,234. A negative count
                ' would make New String throw. The same pattern is used for both the cells and the
                ' total row.
                grdAllRecords.RootTable.Columns(5).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(5).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))

                grdAllRecords.RootTable.Columns(6).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(6).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))

                grdAllRecords.RootTable.Columns(7).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(7).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))

                ' Columns 9 and 10 use the amount rounding count instead of the quantity count.
                ' Column 10 also formats its sum, while column 9 has no total to format.
                grdAllRecords.RootTable.Columns(9).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(10).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(10).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

                ' Captions are applied before the visibility rules below, so the hidden and shown
                ' state set after this call is the state that holds.
                ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

                grdAllRecords.RootTable.Columns(8).Visible = False
                grdAllRecords.RootTable.Columns(13).Visible = False
                ' When the product_code_only setting is true, columns 3 and 4 are hidden;
                ' otherwise they are shown again, so a repeat call reflects the current setting
                ' either way.
                If CBool(GetSystemConfigurationValue("product_code_only")) Then
                    grdAllRecords.RootTable.Columns(3).Visible = False
                    grdAllRecords.RootTable.Columns(4).Visible = False
                Else
                    grdAllRecords.RootTable.Columns(3).Visible = True
                    grdAllRecords.RootTable.Columns(4).Visible = True
                End If
                ' Users in a SYSTEM group see columns 5, 7 and 10 only if isShowSystemInv is true.
                ' All other users always get column 5 shown, while columns 7 and 10 keep whatever
                ' visibility they had before this call.
                If gObjUserInfo.GroupInfo.GroupType = GroupType.SYSTEM Then
                    If CBool(GetSystemConfigurationValue("isShowSystemInv")) Then
                        grdAllRecords.RootTable.Columns(5).Visible = True
                        grdAllRecords.RootTable.Columns(7).Visible = True
                        grdAllRecords.RootTable.Columns(10).Visible = True
                    Else
                        grdAllRecords.RootTable.Columns(5).Visible = False
                        grdAllRecords.RootTable.Columns(7).Visible = False
                        grdAllRecords.RootTable.Columns(10).Visible = False
                    End If
                Else
                    grdAllRecords.RootTable.Columns(5).Visible = True
                End If

                ' The handler is called directly with Nothing as its event args, so it applies the
                ' checkbox's current state to the newly configured columns; the handler must not
                ' rely on the event args.
                chkProductDetail_CheckedChanged(chkProductDetail, Nothing)
            ElseIf Condition = "Line Items" Then
                ' For line items, column 2 is made read-only and the record navigator bar is
                ' turned off; nothing else about this grid is changed here.
                grdLineItems.RootTable.Columns(2).EditType = EditType.NoEdit
                grdLineItems.RecordNavigator = False
            ElseIf Condition = "Inventory Difference" Then
                ' Column 0 is hidden, and columns 2, 3 and 4 get fixed captions, sum totals and
                ' quantity formatting for both cells and totals.
                grdInvDifference.RootTable.Columns(0).Visible = False
                grdInvDifference.RootTable.Columns(2).Caption = "System Inventory"
                grdInvDifference.RootTable.Columns(3).Caption = "Shop Inventory"
                grdInvDifference.RootTable.Columns(4).Caption = "Difference"
                grdInvDifference.RootTable.Columns(2).AggregateFunction = AggregateFunction.Sum
                grdInvDifference.RootTable.Columns(2).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdInvDifference.RootTable.Columns(2).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))

                grdInvDifference.RootTable.Columns(3).AggregateFunction = AggregateFunction.Sum
                grdInvDifference.RootTable.Columns(3).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdInvDifference.RootTable.Columns(3).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))

                grdInvDifference.RootTable.Columns(4).AggregateFunction = AggregateFunction.Sum
                grdInvDifference.RootTable.Columns(4).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdInvDifference.RootTable.Columns(4).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))

                ' The stored captions are applied after the fixed captions above, so whatever
                ' ApplyGridCaptions sets for these columns is what shows.
                ApplyGridCaptions(Me.Name, "grdInvDifference", grdInvDifference, "")
            ElseIf Condition = "Day Summary Report" Then
                ' Columns 0 and 1 are hidden with their format strings cleared, as the hidden
                ' columns are in the all-records grid.
                grdDaySummaryReport.RootTable.Columns(0).FormatString = ""
                grdDaySummaryReport.RootTable.Columns(0).Visible = False
                grdDaySummaryReport.RootTable.Columns(1).FormatString = ""
                grdDaySummaryReport.RootTable.Columns(1).Visible = False

                ' Columns 6 to 23 use the quantity or amount rounding count by column. Quantity is
                ' used for 6, 9, 11, 13, 15, 18, 20 and 22, and amount for 7, 8, 10, 12, 14, 16,
                ' 17, 19, 21 and 23. Columns 6, 7 and 8 are formatted but hidden straight away.
                grdDaySummaryReport.RootTable.Columns(6).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdDaySummaryReport.RootTable.Columns(6).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdDaySummaryReport.RootTable.Columns(6).Visible = False
                grdDaySummaryReport.RootTable.Columns(7).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdDaySummaryReport.RootTable.Columns(7).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdDaySummaryReport.RootTable.Columns(7).Visible = False
                grdDaySummaryReport.RootTable.Columns(8).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdDaySummaryReport.RootTable.Columns(8).Visible = False

                grdDaySummaryReport.RootTable.Columns(9).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdDaySummaryReport.RootTable.Columns(9).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdDaySummaryReport.RootTable.Columns(10).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdDaySummaryReport.RootTable.Columns(10).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))


                grdDaySummaryReport.RootTable.Columns(11).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdDaySummaryReport.RootTable.Columns(11).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdDaySummaryReport.RootTable.Columns(12).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdDaySummaryReport.RootTable.Columns(12).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

                grdDaySummaryReport.RootTable.Columns(13).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdDaySummaryReport.RootTable.Columns(13).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdDaySummaryReport.RootTable.Columns(14).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdDaySummaryReport.RootTable.Columns(14).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdDaySummaryReport.RootTable.Columns(15).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdDaySummaryReport.RootTable.Columns(15).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdDaySummaryReport.RootTable.Columns(16).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdDaySummaryReport.RootTable.Columns(16).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdDaySummaryReport.RootTable.Columns(17).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdDaySummaryReport.RootTable.Columns(17).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

                grdDaySummaryReport.RootTable.Columns(18).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdDaySummaryReport.RootTable.Columns(18).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdDaySummaryReport.RootTable.Columns(19).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdDaySummaryReport.RootTable.Columns(19).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdDaySummaryReport.RootTable.Columns(20).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdDaySummaryReport.RootTable.Columns(20).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdDaySummaryReport.RootTable.Columns(21).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdDaySummaryReport.RootTable.Columns(21).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdDaySummaryReport.RootTable.Columns(22).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdDaySummaryReport.RootTable.Columns(22).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdDaySummaryReport.RootTable.Columns(23).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdDaySummaryReport.RootTable.Columns(23).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

                ' All 18 columns from 6 to 23 are summed, including the three hidden ones, so
                ' their totals are ready if a later handler shows them.
                grdDaySummaryReport.RootTable.Columns(6).AggregateFunction = AggregateFunction.Sum
                grdDaySummaryReport.RootTable.Columns(7).AggregateFunction = AggregateFunction.Sum
                grdDaySummaryReport.RootTable.Columns(8).AggregateFunction = AggregateFunction.Sum
                grdDaySummaryReport.RootTable.Columns(9).AggregateFunction = AggregateFunction.Sum
                grdDaySummaryReport.RootTable.Columns(10).AggregateFunction = AggregateFunction.Sum
                grdDaySummaryReport.RootTable.Columns(11).AggregateFunction = AggregateFunction.Sum
                grdDaySummaryReport.RootTable.Columns(12).AggregateFunction = AggregateFunction.Sum
                grdDaySummaryReport.RootTable.Columns(13).AggregateFunction = AggregateFunction.Sum
                grdDaySummaryReport.RootTable.Columns(14).AggregateFunction = AggregateFunction.Sum
                grdDaySummaryReport.RootTable.Columns(15).AggregateFunction = AggregateFunction.Sum
                grdDaySummaryReport.RootTable.Columns(16).AggregateFunction = AggregateFunction.Sum
                grdDaySummaryReport.RootTable.Columns(17).AggregateFunction = AggregateFunction.Sum
                grdDaySummaryReport.RootTable.Columns(18).AggregateFunction = AggregateFunction.Sum
                grdDaySummaryReport.RootTable.Columns(19).AggregateFunction = AggregateFunction.Sum
                grdDaySummaryReport.RootTable.Columns(20).AggregateFunction = AggregateFunction.Sum
                grdDaySummaryReport.RootTable.Columns(21).AggregateFunction = AggregateFunction.Sum
                grdDaySummaryReport.RootTable.Columns(22).AggregateFunction = AggregateFunction.Sum
                grdDaySummaryReport.RootTable.Columns(23).AggregateFunction = AggregateFunction.Sum

                ' In this grid the product_code_only setting controls columns 4 and 5, one place
                ' further right than in the all-records grid.
                If CBool(GetSystemConfigurationValue("product_code_only")) Then
                    grdDaySummaryReport.RootTable.Columns(4).Visible = False
                    grdDaySummaryReport.RootTable.Columns(5).Visible = False
                Else
                    grdDaySummaryReport.RootTable.Columns(4).Visible = True
                    grdDaySummaryReport.RootTable.Columns(5).Visible = True
                End If

                ApplyGridCaptions(Me.Name, "grdDaySummaryReport", grdDaySummaryReport, "")
                ' As with the all-records grid, the handler is called with Nothing as its event
                ' args so the current state of the show-detail checkbox is applied to the new
                ' layout.
                chkShowDetail_CheckedChanged(chkShowDetail, Nothing)

                ' The quantity option is checked before the click handler runs, so the handler
                ' sees quantities selected, and this grid always starts in the quantity-only view
                ' whatever option was chosen before.
                optOnlyQty.Checked = True
                optOnlyAmt_Click(optOnlyQty, Nothing)

                ' Column widths are fitted last, after captions, visibility and the handler calls,
                ' so the widths match the final layout and formats.
                For Each objGridColumn As GridEXColumn In grdDaySummaryReport.RootTable.Columns
                    objGridColumn.AutoSize()
                Next

            End If
        Catch ex As Exception
            ' Any failure goes to the caller, such as a column index beyond the grid's columns or
            ' a value that CBool cannot convert; this method does not report errors itself.
            Throw ex
        End Try
    End Sub

End Class
