' Deletes the current purchase order and lays out the detail grid's columns for either a new order
' or saved lines. Delete switches the shared Mode to update, validates, asks the user to confirm,
' deletes through PurchaseOrderDAL, then reloads the records and puts the grid back near the row
' it was on. ApplyDetailGridSettings uses Mode to choose between NewModeSettings and
' UpdateModeSettings. Those two methods address columns by position, and the positions differ
' between the two layouts. Both also read the shared rounding settings, system configuration
' values and form checkboxes, and report failures through ShowErrorMessage instead of throwing.
Imports Utility.Utility
Imports Model
Imports DAL
Partial Public Class frmPurchaseOrder
    Inherits System.Windows.Forms.Form

#Region " Class - Level Variables "

#End Region

    ''' <summary>
    ''' Mode is set to UpdateDataMode before anything else, and IsValidate receives the same mode
    ''' with the "BackEndDeleteValidation" key. Any exception moves focus to txtRefNo and shows the
    ''' message.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            Mode = EnumDataMode.UpdateDataMode
            ' Index 1 is the second tab. Whenever that tab is active, ShowDetail runs with
            ' "ButtonClick" before validation starts.
            If TabPurchaseOrder.SelectedIndex = 1 Then
                ShowDetail("ButtonClick")
            End If
            If IsValidate(EnumDataMode.UpdateDataMode, "BackEndDeleteValidation") = True Then
                Dim result As DialogResult = DialogResult.Yes
                ' The second button is the default, so pressing Enter does not pick the first
                ' button. The call's result replaces the initial Yes value.
                result = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If result = DialogResult.Yes Then
                    ' mobjModel is the record sent to the DAL. The grid is reloaded only when
                    ' Deleted returns True.
                    If New PurchaseOrderDAL().Deleted(mobjModel) Then
                        Dim lintCurrentRow As Integer
                        ' The row index is saved before GetAllRecords and ShowDetail reload the
                        ' grid, then clamped to the new row count. For example, current row 4 with
                        ' 4 rows left (0 to 3) becomes 3. If the grid is empty, RowCount - 1 is -1
                        ' and no row is set.
                        lintCurrentRow = Me.grdDtlRecords.Row
                        Me.GetAllRecords()
                        Me.ShowDetail()
                        If lintCurrentRow > Me.grdDtlRecords.RowCount - 1 Then
                            lintCurrentRow = Me.grdDtlRecords.RowCount - 1
                        End If
                        If lintCurrentRow >= 0 Then
                            grdDtlRecords.Row = lintCurrentRow
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            txtRefNo.Focus()
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Only UpdateDataMode gets the update layout. Every other Mode value gets the new-entry
    ''' layout.
    ''' </summary>
    Public Sub ApplyDetailGridSettings(Optional ByVal Condition As String = "")
        Try
            If Mode = EnumDataMode.UpdateDataMode Then
                UpdateModeSettings()
            Else
                NewModeSettings()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Lays out the grid for entering lines. Columns 0, 6, 7, 8, 14, 16, 17 and 18 are hidden.
    ''' Columns 13 and 15, plus 5 when EditableRatePo is True, are the editable ones. Columns 9 to
    ''' 13 are summed, a Delete button column is added, and the rows may be grouped by column 19.
    ''' </summary>
    Public Sub NewModeSettings()
    Try
            grdDtlRecords.RootTable.Columns(0).FormatString = ""
            grdDtlRecords.RootTable.Columns(0).Visible = False

            grdDtlRecords.RootTable.Columns(8).FormatString = ""
            grdDtlRecords.RootTable.Columns(8).Visible = False

            ' IIf evaluates both branches, so New String runs even when the rounding is 0. With
            ' gintAmountRound = 2 the format is "###,###,##0.00" and 1234.5 shows as 1,234.50.
            ' With 0 it is "###,###,##0" and has no decimal point.
            grdDtlRecords.RootTable.Columns(6).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdDtlRecords.RootTable.Columns(6).Visible = False

            grdDtlRecords.RootTable.Columns(14).FormatString = ""
            grdDtlRecords.RootTable.Columns(14).Visible = False

            grdDtlRecords.RootTable.Columns(16).FormatString = ""
            grdDtlRecords.RootTable.Columns(16).Visible = False

            grdDtlRecords.RootTable.Columns(18).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdDtlRecords.RootTable.Columns(18).Visible = False

            grdDtlRecords.RootTable.Columns(7).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdDtlRecords.RootTable.Columns(7).Visible = False

            grdDtlRecords.RootTable.Columns(17).FormatString = ""
            grdDtlRecords.RootTable.Columns(17).Visible = False

            ' Columns 3 and 4 are set again later from the product_code_only setting. In the end,
            ' only column 2 keeps the checkbox value.
            grdDtlRecords.RootTable.Columns(2).Visible = chkProductDetail.Checked
            grdDtlRecords.RootTable.Columns(3).Visible = chkProductDetail.Checked
            grdDtlRecords.RootTable.Columns(4).Visible = chkProductDetail.Checked

            grdDtlRecords.RootTable.Columns(5).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            ' Quantity columns use gintQtyRound instead of gintAmountRound. The TotalFormatString
            ' applies the same pattern to the sum shown in the total row.
            grdDtlRecords.RootTable.Columns(11).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdDtlRecords.RootTable.Columns(11).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))

            grdDtlRecords.RootTable.Columns(12).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdDtlRecords.RootTable.Columns(12).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))

            grdDtlRecords.RootTable.Columns(13).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdDtlRecords.RootTable.Columns(13).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))

            grdDtlRecords.RootTable.Columns(5).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))

            grdDtlRecords.RootTable.Columns(13).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))

            grdDtlRecords.RootTable.Columns(9).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdDtlRecords.RootTable.Columns(10).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))


            grdDtlRecords.RootTable.Columns(9).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdDtlRecords.RootTable.Columns(10).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))

            grdDtlRecords.RootTable.Columns(1).Width = 130
            grdDtlRecords.RootTable.Columns(2).Width = 220
            grdDtlRecords.RootTable.Columns(3).Width = 60
            grdDtlRecords.RootTable.Columns(4).Width = 75
            grdDtlRecords.RootTable.Columns(8).Width = 60
            grdDtlRecords.RootTable.Columns(5).Width = 60
            grdDtlRecords.RootTable.Columns(9).Width = 60
            grdDtlRecords.RootTable.Columns(10).Width = 60
            grdDtlRecords.RootTable.Columns(11).Width = 60
            grdDtlRecords.RootTable.Columns(12).Width = 60
            grdDtlRecords.RootTable.Columns(13).Width = 60
            grdDtlRecords.RootTable.Columns(15).Width = 150

            ' Columns 0 to 7, 9 to 12, 14 and 16 to 18 are locked here. The statements that follow
            ' reopen only the input columns.
            grdDtlRecords.RootTable.Columns(4).Selectable = False
            grdDtlRecords.RootTable.Columns(11).Selectable = False
            grdDtlRecords.RootTable.Columns(9).Selectable = False
            grdDtlRecords.RootTable.Columns(1).Selectable = False
            grdDtlRecords.RootTable.Columns(0).Selectable = False
            grdDtlRecords.RootTable.Columns(2).Selectable = False
            grdDtlRecords.RootTable.Columns(7).Selectable = False
            grdDtlRecords.RootTable.Columns(18).Selectable = False
            grdDtlRecords.RootTable.Columns(5).Selectable = False
            grdDtlRecords.RootTable.Columns(14).Selectable = False
            grdDtlRecords.RootTable.Columns(16).Selectable = False
            grdDtlRecords.RootTable.Columns(6).Selectable = False
            grdDtlRecords.RootTable.Columns(3).Selectable = False
            grdDtlRecords.RootTable.Columns(10).Selectable = False
            grdDtlRecords.RootTable.Columns(12).Selectable = False
            grdDtlRecords.RootTable.Columns(17).Selectable = False

            ' Editable columns get the required-field background colour, which marks the cells the
            ' user is expected to fill.
            grdDtlRecords.RootTable.Columns(13).Selectable = True
            grdDtlRecords.RootTable.Columns(13).CellStyle.BackColor = gobjRequiredFieldtBKColor
            grdDtlRecords.RootTable.Columns(15).Selectable = True
            grdDtlRecords.RootTable.Columns(15).CellStyle.BackColor = gobjRequiredFieldtBKColor
            ' The rate column opens only when EditableRatePo is True. Otherwise it stays locked,
            ' as set above.
            If EditableRatePo = True Then
                grdDtlRecords.RootTable.Columns(5).Selectable = True
                grdDtlRecords.RootTable.Columns(5).CellStyle.BackColor = gobjRequiredFieldtBKColor
            Else
                grdDtlRecords.RootTable.Columns(5).Selectable = False
            End If

            ' These Sum aggregates fill the total row. Each summed column already has a
            ' TotalFormatString from above, so totals round the same way as the cells.
            grdDtlRecords.RootTable.Columns(13).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdDtlRecords.RootTable.Columns(11).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdDtlRecords.RootTable.Columns(12).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdDtlRecords.RootTable.Columns(10).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdDtlRecords.RootTable.Columns(9).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

            grdDtlRecords.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor

            ' A button column keyed "Delete" is appended after the positional columns. Its caption
            ' comes from the data dictionary row for btnGridDelete, in the column named by
            ' gstrSystemLanguage.
            grdDtlRecords.RootTable.Columns.Add("Delete", Janus.Windows.GridEX.ColumnType.Button)
            grdDtlRecords.RootTable.Columns("Delete").ButtonStyle = Janus.Windows.GridEX.ButtonStyle.ImageAndText
            Dim drTemp As DataView
            drTemp = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.eDataDictionaryConstant.ToString), "[Control Type] = 'DataDictionary' AND [Control Name] ='btnGridDelete'", "")
            ' If no dictionary row matches or the language column is absent, the exception is
            ' swallowed and the button keeps whatever text it had.
            Try
                grdDtlRecords.RootTable.Columns("Delete").ButtonText = drTemp(0)(gstrSystemLanguage).ToString
            Catch ex As Exception
            End Try

            ' When the decrypted "Version" setting equals 1, column 12 is hidden.
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = 1 Then
                grdDtlRecords.RootTable.Columns(12).Visible = False
            End If
            ' Captions come from the form and grid names. This runs before the product_code_only
            ' and grouping steps below.
            ApplyGridCaptions(Me.Name, grdDtlRecords.Name, grdDtlRecords)
            ' Only a value equal to "False" shows columns 3 and 4. Any other value, including an
            ' empty one, hides them.
            If GetSystemConfigurationValue("product_code_only") = "False" Then
                grdDtlRecords.RootTable.Columns(3).Visible = True
                grdDtlRecords.RootTable.Columns(4).Visible = True
            Else
                grdDtlRecords.RootTable.Columns(3).Visible = False
                grdDtlRecords.RootTable.Columns(4).Visible = False
            End If
            ' The allowed length grows with the rounding digits. With gintAmountRound = 2 the rate
            ' cell takes up to 10 characters, and with gintQtyRound = 3 the quantity cell takes up
            ' to 11.
            grdDtlRecords.RootTable.Columns(5).MaxLength = gintAmountRound + 8
            grdDtlRecords.RootTable.Columns(13).MaxLength = gintQtyRound + 8


            ' Existing groups are cleared first, so repeated calls do not stack groups on column
            ' 19. The empty prefix leaves only the value in each group header, and the column is
            ' hidden while grouped. When the box is unchecked, groups already present are left as
            ' they are.
            If chk_Munfacturer.Checked Then
                grdDtlRecords.RootTable.Groups.Clear()
                Dim groupCol As New Janus.Windows.GridEX.GridEXGroup(grdDtlRecords.RootTable.Columns(19))
                groupCol.GroupPrefix = String.Empty
                grdDtlRecords.RootTable.Groups.Add(groupCol)
                grdDtlRecords.RootTable.Columns(19).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True

            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Lays out the grid for saved lines, where the columns sit at different positions than in new
    ''' mode. The description is column 3, the rate is column 9 and the quantity is column 10.
    ''' Column 10 is the only summed column, and grouping uses column 16.
    ''' </summary>
    Public Sub UpdateModeSettings()
        Try
            grdDtlRecords.RootTable.Columns(0).FormatString = ""
            grdDtlRecords.RootTable.Columns(0).Visible = False
            ' Each optional column is checked by name but then changed by position. This relies on
            ' "Product Unit", "Purchase Factor", "ProductNRate" and "Supplier Code" sitting at 17,
            ' 18, 19 and 20.
            If grdDtlRecords.RootTable.Columns.Contains("Product Unit") Then
                grdDtlRecords.RootTable.Columns(17).FormatString = ""
                grdDtlRecords.RootTable.Columns(17).Visible = False
            End If
            If grdDtlRecords.RootTable.Columns.Contains("Purchase Factor") Then
                grdDtlRecords.RootTable.Columns(18).FormatString = ""
                grdDtlRecords.RootTable.Columns(18).Visible = False
            End If
            If grdDtlRecords.RootTable.Columns.Contains("ProductNRate") Then
                grdDtlRecords.RootTable.Columns(19).FormatString = ""
                grdDtlRecords.RootTable.Columns(19).Visible = False
            End If
            If grdDtlRecords.RootTable.Columns.Contains("Supplier Code") Then
                grdDtlRecords.RootTable.Columns(20).FormatString = ""
                grdDtlRecords.RootTable.Columns(20).Visible = False
            End If
            ' Unlike the columns above, "Product Price" is addressed by name wherever it appears.
            If grdDtlRecords.RootTable.Columns.Contains("Product Price") Then
                grdDtlRecords.RootTable.Columns("Product Price").FormatString = ""
                grdDtlRecords.RootTable.Columns("Product Price").Visible = False
            End If

            grdDtlRecords.RootTable.Columns(1).FormatString = ""
            grdDtlRecords.RootTable.Columns(1).Visible = False

            grdDtlRecords.RootTable.Columns(12).FormatString = ""
            grdDtlRecords.RootTable.Columns(12).Visible = False

            grdDtlRecords.RootTable.Columns(14).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdDtlRecords.RootTable.Columns(14).Visible = False

            grdDtlRecords.RootTable.Columns(7).FormatString = ""
            grdDtlRecords.RootTable.Columns(7).Visible = False

            grdDtlRecords.RootTable.Columns(6).FormatString = ""
            grdDtlRecords.RootTable.Columns(6).Visible = False

            grdDtlRecords.RootTable.Columns(8).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdDtlRecords.RootTable.Columns(8).Visible = False

            grdDtlRecords.RootTable.Columns(13).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdDtlRecords.RootTable.Columns(13).Visible = False

            grdDtlRecords.RootTable.Columns(11).FormatString = ""
            grdDtlRecords.RootTable.Columns(11).Visible = False

            ' Columns 4 and 5 are set again later from product_code_only, so only column 3 keeps
            ' the checkbox value.
            grdDtlRecords.RootTable.Columns(3).Visible = chkProductDetail.Checked
            grdDtlRecords.RootTable.Columns(4).Visible = chkProductDetail.Checked
            grdDtlRecords.RootTable.Columns(5).Visible = chkProductDetail.Checked

            grdDtlRecords.RootTable.Columns(3).Width = 250
            grdDtlRecords.RootTable.Columns(3).FormatString = ""

            grdDtlRecords.RootTable.Columns(2).Width = 130
            grdDtlRecords.RootTable.Columns(2).FormatString = ""

            grdDtlRecords.RootTable.Columns(5).Width = 75
            grdDtlRecords.RootTable.Columns(5).FormatString = ""

            grdDtlRecords.RootTable.Columns(4).Width = 75
            grdDtlRecords.RootTable.Columns(4).FormatString = ""

            grdDtlRecords.RootTable.Columns(9).Width = 75
            ' The rate column uses the amount rounding. The quantity column below uses the
            ' quantity rounding both for its cells and for its total.
            grdDtlRecords.RootTable.Columns(9).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))

            grdDtlRecords.RootTable.Columns(10).Width = 75
            grdDtlRecords.RootTable.Columns(10).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdDtlRecords.RootTable.Columns(10).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))



            grdDtlRecords.RootTable.Columns(15).Width = 250
            grdDtlRecords.RootTable.Columns(15).FormatString = ""

            ' Quantity (10) and column 15 are the inputs in this mode and get the required-field
            ' colour.
            grdDtlRecords.RootTable.Columns(10).Selectable = True
            grdDtlRecords.RootTable.Columns(10).CellStyle.BackColor = gobjRequiredFieldtBKColor
            grdDtlRecords.RootTable.Columns(15).Selectable = True
            grdDtlRecords.RootTable.Columns(15).CellStyle.BackColor = gobjRequiredFieldtBKColor


            ' Unlike new mode, opening the rate column here does not apply the required-field
            ' colour.
            If EditableRatePo = True Then
                grdDtlRecords.RootTable.Columns(9).Selectable = True
            Else
                grdDtlRecords.RootTable.Columns(9).Selectable = False
            End If



            ' Only columns 2 to 5 are locked explicitly. The Selectable setting of the other
            ' columns is not changed here.
            grdDtlRecords.RootTable.Columns(2).Selectable = False
            grdDtlRecords.RootTable.Columns(3).Selectable = False
            grdDtlRecords.RootTable.Columns(4).Selectable = False
            grdDtlRecords.RootTable.Columns(5).Selectable = False


            ' Only the quantity column is summed, so the total row shows a single figure.
            grdDtlRecords.RootTable.Columns(10).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum


            grdDtlRecords.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor

            ' This uses the same exact "False" rule as new mode, but applied to columns 4 and 5
            ' because of the shifted layout.
            If GetSystemConfigurationValue("product_code_only") = "False" Then
                grdDtlRecords.RootTable.Columns(4).Visible = True
                grdDtlRecords.RootTable.Columns(5).Visible = True
            Else
                grdDtlRecords.RootTable.Columns(4).Visible = False
                grdDtlRecords.RootTable.Columns(5).Visible = False
            End If
            ' The button caption is the fixed text "Delete" here, not the data dictionary lookup
            ' used in new mode.
            grdDtlRecords.RootTable.Columns.Add("Delete", Janus.Windows.GridEX.ColumnType.Button)
            grdDtlRecords.RootTable.Columns("Delete").ButtonStyle = Janus.Windows.GridEX.ButtonStyle.ImageAndText
            grdDtlRecords.RootTable.Columns("Delete").ButtonText = "Delete"

            ' Column 12 was already hidden above, so this check does not change visibility in this
            ' layout.
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = 1 Then
                grdDtlRecords.RootTable.Columns(12).Visible = False
            End If
            grdDtlRecords.RootTable.Columns(9).MaxLength = gintAmountRound + 8
            grdDtlRecords.RootTable.Columns(10).MaxLength = gintQtyRound + 8

            ' This groups by column 16 when checked. When unchecked, column 16 is hidden, but any
            ' groups already present are not cleared.
            If chk_Munfacturer.Checked Then
                grdDtlRecords.RootTable.Groups.Clear()
                Dim groupCol As New Janus.Windows.GridEX.GridEXGroup(grdDtlRecords.RootTable.Columns(16))
                groupCol.GroupPrefix = String.Empty
                grdDtlRecords.RootTable.Groups.Add(groupCol)
                grdDtlRecords.RootTable.Columns(16).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
            Else
                grdDtlRecords.RootTable.Columns(16).Visible = False
            End If

            ' Captions are applied last in this mode, after the Delete column and the grouping
            ' have been set up.
            ApplyGridCaptions(Me.Name, grdDtlRecords.Name, grdDtlRecords)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
