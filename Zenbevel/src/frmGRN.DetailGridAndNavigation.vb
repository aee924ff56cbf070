' Sets up the goods-received detail grid and handles record navigation and the choice of supplier
' and purchase order on the frmGRN form. ApplyDetailGridSettings hides every detail column, then
' turns columns back on and sets their editing, formatting and totals from configuration values,
' the user's cost flag, the QtyToCost control entry and the option checkboxes. The navigation
' buttons move the row of grdAllRecords and reload it through ShowDetail. Changing the supplier
' refilters the shared dtPO table into cboPO. Leaving cboPO with a numeric order loads its lines
' through GetDetailRecords while blnFromPO is set.
Imports System.Data.SqlClient
Imports Utility.Utility
Imports DAL.clsDal
Partial Public Class frmGRN
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface
    '----- Member Variables Controls List ------>

    Public Sub ApplyDetailGridSettings(Optional ByVal Condition As String = "")
        ' Any exception below goes to the Catch, so the grid keeps whatever settings were applied
        ' before the failing line.
        Try
            'Grid Settings Come Here
            Dim intCounter As Integer
            ' Every column starts hidden with no format, so each call starts from a blank layout
            ' and a column shown by an earlier call is hidden again once its checkbox is cleared.
            ' Later lines only switch on what applies now.
            For intCounter = 0 To grdDtlRecords.RootTable.Columns.Count - 1
                grdDtlRecords.RootTable.Columns(intCounter).FormatString = ""
                grdDtlRecords.RootTable.Columns(intCounter).Visible = False
            Next

            '---
            grdDtlRecords.RootTable.Columns(3).Visible = True
            ' Columns 4 to 6 follow the product detail checkbox. Columns 5 and 6 do so only when
            ' product_code_only is not the exact string "True"; otherwise they stay hidden from
            ' the reset above.
            grdDtlRecords.RootTable.Columns(4).Visible = chkProductDetail.Checked
            If GetSystemConfigurationValue("product_code_only") <> "True" Then
                grdDtlRecords.RootTable.Columns(5).Visible = chkProductDetail.Checked
                grdDtlRecords.RootTable.Columns(6).Visible = chkProductDetail.Checked
            End If


            ' Three layouts apply under GRN posting, chosen by the cost flag and whether
            ' mobjControlList yields Nothing for QtyToCost. With posting off, the Else at the end
            ' gives the same layout as a cost user who has QtyToCost.
            If GetSystemConfigurationValue("AllowGRNPosting") = "True" Then
                ' And does not short-circuit, so the QtyToCost lookup runs even when the user is
                ' not a cost user.
                If (gObjUserInfo.IsCostUser = True) And mobjControlList.Item("QtyToCost") Is Nothing Then
                    ' A cost user without QtyToCost sees quantity and amount columns but cannot
                    ' edit column 9 or 22, and column 33 stays hidden. The product, session and PO
                    ' inputs are disabled, so no lines can be added from here.
                    grdDtlRecords.RootTable.Columns(9).EditType = Janus.Windows.GridEX.EditType.NoEdit
                    grdDtlRecords.RootTable.Columns(11).Visible = True
                    grdDtlRecords.RootTable.Columns(22).Visible = True
                    grdDtlRecords.RootTable.Columns(22).EditType = Janus.Windows.GridEX.EditType.NoEdit
                    grdDtlRecords.RootTable.Columns(23).Visible = True
                    grdDtlRecords.RootTable.Columns(8).Visible = True
                    grdDtlRecords.RootTable.Columns(33).Visible = False

                    ' Columns 12 to 16 appear together or not at all, following the discount
                    ' checkbox.
                    grdDtlRecords.RootTable.Columns(12).Visible = chkDiscount.Checked
                    grdDtlRecords.RootTable.Columns(13).Visible = chkDiscount.Checked
                    grdDtlRecords.RootTable.Columns(14).Visible = chkDiscount.Checked
                    grdDtlRecords.RootTable.Columns(15).Visible = chkDiscount.Checked
                    grdDtlRecords.RootTable.Columns(16).Visible = chkDiscount.Checked

                    grdDtlRecords.RootTable.Columns(10).Visible = chkConversionDetail.Checked
                    uiCtrlProductCode.Enabled = False
                    UiCtrlSessions1.Enabled = False
                    cboPO.Enabled = False

                ElseIf (gObjUserInfo.IsCostUser = True) And mobjControlList.Item("QtyToCost") IsNot Nothing Then
                    grdDtlRecords.RootTable.Columns(22).Visible = True
                    ' IIf evaluates both branches and returns Object, which is converted back to
                    ' EditType here. Column 9 is editable only while conversion detail is checked.
                    grdDtlRecords.RootTable.Columns(9).EditType = IIf(chkConversionDetail.Checked, Janus.Windows.GridEX.EditType.TextBox, Janus.Windows.GridEX.EditType.NoEdit)
                    grdDtlRecords.RootTable.Columns(11).Visible = True
                    grdDtlRecords.RootTable.Columns(22).EditType = Janus.Windows.GridEX.EditType.TextBox
                    grdDtlRecords.RootTable.Columns(23).Visible = True
                    grdDtlRecords.RootTable.Columns(8).Visible = True
                    grdDtlRecords.RootTable.Columns(33).Visible = True

                    grdDtlRecords.RootTable.Columns(12).Visible = chkDiscount.Checked
                    grdDtlRecords.RootTable.Columns(13).Visible = chkDiscount.Checked
                    grdDtlRecords.RootTable.Columns(14).Visible = chkDiscount.Checked
                    grdDtlRecords.RootTable.Columns(15).Visible = chkDiscount.Checked
                    grdDtlRecords.RootTable.Columns(16).Visible = chkDiscount.Checked

                    grdDtlRecords.RootTable.Columns(10).Visible = chkConversionDetail.Checked
                    ' In this case the product, session and PO inputs are enabled again, which
                    ' undoes the disabling done by the first branch in an earlier call.
                    uiCtrlProductCode.Enabled = True
                    UiCtrlSessions1.Enabled = True
                    cboPO.Enabled = True
                Else
                    ' A user who is not a cost user under posting keeps column 22 editable, but
                    ' columns 8, 11, 23, 10 and the discount columns stay hidden whatever the
                    ' checkboxes say.
                    grdDtlRecords.RootTable.Columns(9).Visible = chkConversionDetail.Checked
                    grdDtlRecords.RootTable.Columns(9).EditType = IIf(chkConversionDetail.Checked, Janus.Windows.GridEX.EditType.TextBox, Janus.Windows.GridEX.EditType.NoEdit)
                    grdDtlRecords.RootTable.Columns(11).Visible = False
                    grdDtlRecords.RootTable.Columns(22).Visible = True
                    grdDtlRecords.RootTable.Columns(22).EditType = Janus.Windows.GridEX.EditType.TextBox
                    grdDtlRecords.RootTable.Columns(23).Visible = False
                    grdDtlRecords.RootTable.Columns(8).Visible = False
                    grdDtlRecords.RootTable.Columns(33).Visible = True

                    grdDtlRecords.RootTable.Columns(12).Visible = False
                    grdDtlRecords.RootTable.Columns(13).Visible = False
                    grdDtlRecords.RootTable.Columns(14).Visible = False
                    grdDtlRecords.RootTable.Columns(15).Visible = False
                    grdDtlRecords.RootTable.Columns(16).Visible = False

                    grdDtlRecords.RootTable.Columns(10).Visible = False
                    uiCtrlProductCode.Enabled = True
                    UiCtrlSessions1.Enabled = True
                    cboPO.Enabled = True
                End If
            Else
                ' With posting off every user gets the full layout, with column 22 editable and
                ' column 9 editable only under conversion detail.
                grdDtlRecords.RootTable.Columns(22).Visible = True
                grdDtlRecords.RootTable.Columns(9).EditType = IIf(chkConversionDetail.Checked, Janus.Windows.GridEX.EditType.TextBox, Janus.Windows.GridEX.EditType.NoEdit)
                grdDtlRecords.RootTable.Columns(11).Visible = True
                grdDtlRecords.RootTable.Columns(22).EditType = Janus.Windows.GridEX.EditType.TextBox
                grdDtlRecords.RootTable.Columns(23).Visible = True
                grdDtlRecords.RootTable.Columns(8).Visible = True
                grdDtlRecords.RootTable.Columns(33).Visible = True

                grdDtlRecords.RootTable.Columns(12).Visible = chkDiscount.Checked
                grdDtlRecords.RootTable.Columns(13).Visible = chkDiscount.Checked
                grdDtlRecords.RootTable.Columns(14).Visible = chkDiscount.Checked
                grdDtlRecords.RootTable.Columns(15).Visible = chkDiscount.Checked
                grdDtlRecords.RootTable.Columns(16).Visible = chkDiscount.Checked

                grdDtlRecords.RootTable.Columns(10).Visible = chkConversionDetail.Checked
                uiCtrlProductCode.Enabled = True
                UiCtrlSessions1.Enabled = True
                cboPO.Enabled = True

            End If



            ' Columns 19 to 21 show only when a real purchase order is chosen, meaning the text
            ' differs from the placeholder entry, and the PO history checkbox is ticked.
            If cboPO.Text <> gstrComboZeroIndexString Then
                grdDtlRecords.RootTable.Columns(19).Visible = chkPOHistory.Checked
                grdDtlRecords.RootTable.Columns(20).Visible = chkPOHistory.Checked
                grdDtlRecords.RootTable.Columns(21).Visible = chkPOHistory.Checked
            Else
                grdDtlRecords.RootTable.Columns(19).Visible = False
                grdDtlRecords.RootTable.Columns(20).Visible = False
                grdDtlRecords.RootTable.Columns(21).Visible = False
            End If

            ' Columns 7, 29 and 32 are visible in every case.
            grdDtlRecords.RootTable.Columns(7).Visible = True
            grdDtlRecords.RootTable.Columns(29).Visible = True
            grdDtlRecords.RootTable.Columns(32).Visible = True
            ' Widths are set whether or not a column is visible, so a column that a checkbox shows
            ' later already has its width.
            grdDtlRecords.RootTable.Columns(3).Width = 130
            grdDtlRecords.RootTable.Columns(4).Width = 220
            grdDtlRecords.RootTable.Columns(5).Width = 60
            grdDtlRecords.RootTable.Columns(6).Width = 75
            grdDtlRecords.RootTable.Columns(7).Width = 50
            grdDtlRecords.RootTable.Columns(8).Width = 50
            grdDtlRecords.RootTable.Columns(9).Width = 50
            grdDtlRecords.RootTable.Columns(10).Width = 50
            grdDtlRecords.RootTable.Columns(11).Width = 50
            grdDtlRecords.RootTable.Columns(12).Width = 50
            grdDtlRecords.RootTable.Columns(13).Width = 50
            grdDtlRecords.RootTable.Columns(16).Width = 50
            grdDtlRecords.RootTable.Columns(19).Width = 50
            grdDtlRecords.RootTable.Columns(20).Width = 50
            grdDtlRecords.RootTable.Columns(21).Width = 50
            grdDtlRecords.RootTable.Columns(22).Width = 50
            grdDtlRecords.RootTable.Columns(23).Width = 80

            grdDtlRecords.RootTable.Columns(24).Width = 50
            grdDtlRecords.RootTable.Columns(25).Width = 50
            grdDtlRecords.RootTable.Columns(26).Width = 50
            grdDtlRecords.RootTable.Columns(27).Width = 50
            grdDtlRecords.RootTable.Columns(28).Width = 80
            grdDtlRecords.RootTable.Columns(29).Width = 50
            grdDtlRecords.RootTable.Columns(32).Width = 150
            grdDtlRecords.RootTable.Columns(33).Width = 75

            grdDtlRecords.RootTable.Columns(15).Width = 50
            grdDtlRecords.RootTable.Columns(14).Width = 50

            ' Every column is made unselectable first. Only the columns listed next can take the
            ' cursor, and each gets the required-field colour. Column 16 is not among them, so it
            ' stays read-only even when the discount columns show.
            For intCounter = 0 To grdDtlRecords.RootTable.Columns.Count - 1
                grdDtlRecords.RootTable.Columns(intCounter).Selectable = False
            Next
            grdDtlRecords.RootTable.Columns(9).Selectable = True
            grdDtlRecords.RootTable.Columns(9).CellStyle.BackColor = gobjRequiredFieldtBKColor
            grdDtlRecords.RootTable.Columns(22).Selectable = True
            grdDtlRecords.RootTable.Columns(22).CellStyle.BackColor = gobjRequiredFieldtBKColor
            grdDtlRecords.RootTable.Columns(32).Selectable = True
            grdDtlRecords.RootTable.Columns(32).CellStyle.BackColor = gobjRequiredFieldtBKColor

            grdDtlRecords.RootTable.Columns(12).Selectable = True
            grdDtlRecords.RootTable.Columns(12).CellStyle.BackColor = gobjRequiredFieldtBKColor
            grdDtlRecords.RootTable.Columns(13).Selectable = True
            grdDtlRecords.RootTable.Columns(13).CellStyle.BackColor = gobjRequiredFieldtBKColor
            grdDtlRecords.RootTable.Columns(14).Selectable = True
            grdDtlRecords.RootTable.Columns(14).CellStyle.BackColor = gobjRequiredFieldtBKColor
            grdDtlRecords.RootTable.Columns(15).Selectable = True
            grdDtlRecords.RootTable.Columns(15).CellStyle.BackColor = gobjRequiredFieldtBKColor
            grdDtlRecords.RootTable.Columns(24).Selectable = True
            grdDtlRecords.RootTable.Columns(24).CellStyle.BackColor = gobjRequiredFieldtBKColor
            grdDtlRecords.RootTable.Columns(25).Selectable = True
            grdDtlRecords.RootTable.Columns(25).CellStyle.BackColor = gobjRequiredFieldtBKColor

            ' Formats are built from the global rounding digits. With gintQtyRound = 2 the pattern
            ' is "###,###,##0.00", so 1234.5 shows as 1,234.50. With 0 there is no decimal part.
            ' Columns that get Sum totals also get a TotalFormatString.
            grdDtlRecords.RootTable.Columns(22).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdDtlRecords.RootTable.Columns(22).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdDtlRecords.RootTable.Columns(9).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            ' Columns 8, 11, 12 to 16, 23 and 28 use the amount rounding digits, and columns 9, 22
            ' and 24 to 29 use the quantity digits.
            grdDtlRecords.RootTable.Columns(8).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdDtlRecords.RootTable.Columns(8).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdDtlRecords.RootTable.Columns(11).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdDtlRecords.RootTable.Columns(23).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdDtlRecords.RootTable.Columns(23).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdDtlRecords.RootTable.Columns(12).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdDtlRecords.RootTable.Columns(13).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdDtlRecords.RootTable.Columns(13).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdDtlRecords.RootTable.Columns(14).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdDtlRecords.RootTable.Columns(15).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdDtlRecords.RootTable.Columns(15).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdDtlRecords.RootTable.Columns(16).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

            grdDtlRecords.RootTable.Columns(28).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

            grdDtlRecords.RootTable.Columns(24).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdDtlRecords.RootTable.Columns(25).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdDtlRecords.RootTable.Columns(26).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdDtlRecords.RootTable.Columns(27).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdDtlRecords.RootTable.Columns(27).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdDtlRecords.RootTable.Columns(29).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdDtlRecords.RootTable.Columns(29).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))

            ' Columns 24 to 28 are still hidden from the reset. Under posting, a user who is not a
            ' cost user keeps all of them hidden, and a cost user with QtyToCost sees them with
            ' the FOC checkbox.
            If GetSystemConfigurationValue("AllowGRNPosting") = "True" Then
                If (gObjUserInfo.IsCostUser = False) Then
                    grdDtlRecords.RootTable.Columns(28).Visible = False
                ElseIf (gObjUserInfo.IsCostUser = True) And mobjControlList.Item("QtyToCost") IsNot Nothing Then
                    grdDtlRecords.RootTable.Columns(24).Visible = chkFOC.Checked
                    grdDtlRecords.RootTable.Columns(25).Visible = chkFOC.Checked
                    grdDtlRecords.RootTable.Columns(26).Visible = chkFOC.Checked
                    grdDtlRecords.RootTable.Columns(28).Visible = chkFOC.Checked
                    grdDtlRecords.RootTable.Columns(27).Visible = chkFOC.Checked
                Else
                    ' A cost user without QtyToCost gets columns 24 to 27 as read-only but never
                    ' visible, and only column 28 follows the FOC checkbox.
                    grdDtlRecords.RootTable.Columns(24).EditType = Janus.Windows.GridEX.EditType.NoEdit
                    grdDtlRecords.RootTable.Columns(25).EditType = Janus.Windows.GridEX.EditType.NoEdit
                    grdDtlRecords.RootTable.Columns(26).EditType = Janus.Windows.GridEX.EditType.NoEdit
                    grdDtlRecords.RootTable.Columns(28).Visible = chkFOC.Checked
                    grdDtlRecords.RootTable.Columns(27).EditType = Janus.Windows.GridEX.EditType.NoEdit
                End If
            Else
                ' With posting off, all five FOC columns follow the checkbox.
                grdDtlRecords.RootTable.Columns(24).Visible = chkFOC.Checked
                grdDtlRecords.RootTable.Columns(25).Visible = chkFOC.Checked
                grdDtlRecords.RootTable.Columns(26).Visible = chkFOC.Checked
                grdDtlRecords.RootTable.Columns(28).Visible = chkFOC.Checked
                grdDtlRecords.RootTable.Columns(27).Visible = chkFOC.Checked
            End If


            ' Column 11 is made selectable only under this flag; its visibility was decided above.
            If EditableRateGRN = True Then
                grdDtlRecords.RootTable.Columns(11).Selectable = True
                grdDtlRecords.RootTable.Columns(11).CellStyle.BackColor = gobjRequiredFieldtBKColor
            End If
            ' Or does not short-circuit, so the decrypted Version value and the non-replicated
            ' shop check are both evaluated on each call. AndAlso then needs blnEditablePrice as
            ' well before column 8 becomes editable.
            If (SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = 1 Or IsNonReplicatedShop(gObjUserInfo.ShopInfo.ShopID)) AndAlso blnEditablePrice = True Then
                grdDtlRecords.RootTable.Columns(8).Selectable = True
                grdDtlRecords.RootTable.Columns(8).CellStyle.BackColor = gobjRequiredFieldtBKColor
            End If
            ' Columns 30 and 31 appear only when expiry is shown. Column 31 is edited with a
            ' calendar drop-down and displays day/month/year.
            If blnShowProductExpiry = True Then
                grdDtlRecords.RootTable.Columns(31).Visible = True
                grdDtlRecords.RootTable.Columns(31).Selectable = True
                grdDtlRecords.RootTable.Columns(31).CellStyle.BackColor = gobjRequiredFieldtBKColor
                grdDtlRecords.RootTable.Columns(31).EditType = Janus.Windows.GridEX.EditType.CalendarCombo
                grdDtlRecords.RootTable.Columns(31).FormatString = "dd/MM/yyyy"

                grdDtlRecords.RootTable.Columns(30).Visible = True
                grdDtlRecords.RootTable.Columns(30).Selectable = True
                grdDtlRecords.RootTable.Columns(30).CellStyle.BackColor = gobjRequiredFieldtBKColor
            End If

            ' Column 33 always gets an ellipsis button, but it is only shown where the branches
            ' above made it visible.
            grdDtlRecords.RootTable.Columns(33).Selectable = True
            grdDtlRecords.RootTable.Columns(33).ButtonStyle = Janus.Windows.GridEX.ButtonStyle.EllipsisButton

            grdDtlRecords.GetValue(1)
            '---
            grdDtlRecords.RootTable.Columns(23).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            ' These Sum aggregates, with the one on column 23 above, give the total row values for
            ' columns 13, 15, 22, 23, 27 and 29. They match the columns given a TotalFormatString
            ' earlier.
            grdDtlRecords.RootTable.Columns(29).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdDtlRecords.RootTable.Columns(27).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdDtlRecords.RootTable.Columns(22).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdDtlRecords.RootTable.Columns(13).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdDtlRecords.RootTable.Columns(15).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

            '-----
            Call CalcInvAmt()
            ' CalcInvAmt runs just above, after the aggregates are set up. The total row then
            ' takes the required-field colour.
            grdDtlRecords.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor
            ' Input length is 8 characters plus the rounding digits. With gintAmountRound = 2,
            ' column 9 accepts 10 characters.
            grdDtlRecords.RootTable.Columns(9).MaxLength = 8 + gintAmountRound
            grdDtlRecords.RootTable.Columns(22).MaxLength = 8 + gintQtyRound
            grdDtlRecords.RootTable.Columns(11).MaxLength = 8 + gintAmountRound
            grdDtlRecords.RootTable.Columns(8).MaxLength = 8 + gintAmountRound
            ' Captions are applied last, looked up by form name and grid name, so they override
            ' the default column headers.
            ApplyGridCaptions(Me.Name, "grddtlRecords", grdDtlRecords, "")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' One handler serves all four navigation buttons and tells them apart by the sender's Name.
    ''' ShowDetail then loads whatever row is current.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Try
            'Proceed further movement only if Grid is having any Records
            If grdAllRecords.RowCount = 0 Then Exit Sub

            Dim btnInvoker As Button
            btnInvoker = CType(sender, Button)
            If btnInvoker.Name = btnFirst.Name Then
                'When First Button Is Cliked
                grdAllRecords.Row = 0
            ElseIf btnInvoker.Name = btnPrevious.Name Then
                'When Previous Button is Clicked
                If grdAllRecords.Row > 0 Then
                    ' At row 0, Previous leaves the position unchanged, but ShowDetail still
                    ' reloads the current row.
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            ElseIf btnInvoker.Name = btnNext.Name Then
                'When Next Button Is Clicked
                If grdAllRecords.Row < grdAllRecords.RowCount - 1 Then
                    ' The bound stops at the last row. With RowCount = 5 and Row = 4, Next stays
                    ' on row 4.
                    grdAllRecords.Row = grdAllRecords.Row + 1
                End If

            ElseIf btnInvoker.Name = btnLast.Name Then
                'When Last Button Is Clicked
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If

            ' Called for every button, including when the position did not change.
            ShowDetail("")

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub cboSupplier_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSupplier.SelectedIndexChanged
        Try
            ' Runs before the dtPO check, so the payment mode is looked up even when no PO table
            ' is loaded.
            GetSupplierLastPaymentMode()
            If dtPO Is Nothing Then Exit Sub
            ' Lines loaded from a purchase order belong to the previous supplier, so the detail
            ' grid and amount boxes are cleared only when a real order was chosen.
            If cboPO.Text <> "" And cboPO.Text <> gstrComboZeroIndexString Then
                grdDtlRecords.DataSource = Nothing
                txtInvoiceAmount.Text = String.Empty
                txtTotalAmount.Text = String.Empty
                txtSalesTax.Text = String.Empty
            End If
            Dim row As DataRow = dtPO.NewRow
            ' The filter keeps this supplier's orders plus the po_id = 0 row, limited to the
            ' user's shop. For supplier 7 in shop 3 it reads " (supplier_id = 7 OR po_id=0) AND
            ' shop_id = 3".
            Dim dv As DataView = GetFilterDataFromDataTable(dtPO, " (supplier_id = " & cboSupplier.SelectedValue & " OR po_id=0) AND shop_id = " & gObjUserInfo.ShopInfo.ShopID & "", "")
            cboPO.DataSource = dv
            ' Captions are reapplied because assigning a new data source resets the combo's
            ' columns.
            ApplyMultiComboCaptions(Me.Name, cboPO.Name, cboPO)
            ' The text is reset to the placeholder, so no order is selected after a supplier
            ' change.
            cboPO.Text = gstrComboZeroIndexString
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub cboPO_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPO.LostFocus
        Try
            ' An empty combo or the placeholder entry leaves the grid alone.
            If cboPO.Text = "" Or cboPO.Text = gstrComboZeroIndexString Then
                Exit Sub
            ElseIf (Not IsNumeric(cboPO.Text)) Then
                ' Text that is not numeric is cleared instead of being looked up.
                cboPO.Text = ""
                Exit Sub
            End If
            ' The product picker is cleared so that GetDetailRecords(0, 0, "") loads order lines
            ' rather than a single product.
            uiCtrlProductCode.Text = ""
            uiCtrlProductCode.ProductItemID = 0
            uiCtrlProductCode.SizeID = 0
            uiCtrlProductCode.CombinitionID = 0
            ' blnFromPO is True only while GetDetailRecords runs. If that call throws, control
            ' goes to the Catch and the flag is not reset.
            blnFromPO = True
            GetDetailRecords(0, 0, "")
            blnFromPO = False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
