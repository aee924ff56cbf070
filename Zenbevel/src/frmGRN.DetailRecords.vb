' Adds the product chosen in uiCtrlProductCode to the GRN detail grid. GRNDAL first reports how
' many SKUs the shop, supplier and PO have, and the grid is cleared when there are none. A product
' already in the grid only gets more quantity on its row, with the derived columns recomputed.
' Otherwise one detail row is fetched, its Delete caption is translated, and the row is appended
' before the grid structure and settings are rebuilt. CalcInvAmt runs after every quantity change
' so the invoice totals follow the grid.
Imports Janus.Windows.GridEX
Imports DAL
Imports Utility.Utility

Partial Public Class frmGRN
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Implements IReportsInterface

    ''' <summary>
    ''' Gets no of skus and if possible load the detail grid with products.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetDetailRecords(Optional ByVal PONo As Integer = 0, Optional ByVal SKU As Integer = 0, Optional ByVal Condition As String = "")
        Dim intNoOfSKUs As Integer
        Dim intPONo As Integer
        ' 6 is the value of DialogResult.Yes, so when no confirmation is asked the quantity is
        ' added as if the user answered Yes.
        Dim intResult As Integer = 6
        Try
            ' A non-numeric PO value becomes 0, meaning no PO, so the message below appears only
            ' when a real PO number was given.
            intPONo = CInt(IIf(IsNumeric(cboPO.Value) = True, cboPO.Value, 0))
            intNoOfSKUs = New GRNDAL().GetNoOfSKUs(gObjUserInfo.ShopInfo.ShopID, cboSupplier.SelectedValue, intPONo)
            If intNoOfSKUs <= 0 Then
                If intPONo <> 0 Then
                    ShowInformationMessage("PO is either closed or does not exist.")
                End If
                cboPO.Text = ""
                grdDtlRecords.DataSource = Nothing
                Exit Sub
            End If

            If cboPO.Text <> gstrComboZeroIndexString Then
                grdDtlRecords.ClearStructure()
            End If

            If grdDtlRecords.RecordCount > 0 Then grdDtlRecords.MoveFirst()

            ' GetValue reads the current row, so the loop walks the grid with MoveNext and
            ' compares column 1 with the selected product's item ID.
            For intIndex As Integer = 0 To grdDtlRecords.RecordCount - 1
                If uiCtrlProductCode.ProductItemID = CInt(grdDtlRecords.GetValue(1).ToString) Then
                    If blnShowDuplicateMsg = True AndAlso CBool(GetSystemConfigurationValue("IsShowMessageonduplicateEntry")) = True Then
                        intResult = MessageBox.Show("This product is already entered. Current Qty is " & grdDtlRecords.GetValue(22) & ", Do you want to add more quantity?", "Confirmation", MessageBoxButtons.YesNo)
                    End If
                    If intResult = 6 Then
                        ' The session quantity wins. Otherwise Qty is added, or 1 when Qty is not
                        ' positive. Nothing is added in session mode.
                        If uiCtrlProductCode.SessionQty <> 0 Then
                            grdDtlRecords.SetValue(22, Me.grdDtlRecords.GetValue(22) + uiCtrlProductCode.SessionQty)
                        Else
                            If uiCtrlProductCode.UsingForSessions = False Then grdDtlRecords.SetValue(22, grdDtlRecords.GetValue(22) + IIf(uiCtrlProductCode.Qty > 0, uiCtrlProductCode.Qty, 1))
                        End If
                        ' For example, 100 - 10 + 5 gives 95 in column 16, and with quantity 2
                        ' column 23 becomes 190.
                        grdDtlRecords.SetValue(16, grdDtlRecords.GetValue(11) - grdDtlRecords.GetValue(13) + grdDtlRecords.GetValue(15))
                        grdDtlRecords.SetValue(23, grdDtlRecords.GetValue(16) * grdDtlRecords.GetValue(22))
                        grdDtlRecords.SetValue(18, grdDtlRecords.GetValue(16) - Val("" & grdDtlRecords.GetValue(17)))

                        ' With column 24 at 3, column 25 at 1 and column 9 at 2, column 26 is 4
                        ' and column 27 is 4 / 2 + 2 = 4. Column 29 is then 8 and column 28 is 190
                        ' / 4 = 47.5.
                        grdDtlRecords.SetValue(26, grdDtlRecords.GetValue(25) + grdDtlRecords.GetValue(24))
                        grdDtlRecords.SetValue(27, (grdDtlRecords.GetValue(26) / grdDtlRecords.GetValue(9)) + grdDtlRecords.GetValue(22))
                        grdDtlRecords.SetValue(29, grdDtlRecords.GetValue(27) * grdDtlRecords.GetValue(9))
                        ' This guard keeps column 28 from dividing by zero.
                        If grdDtlRecords.GetValue(27) <> 0 Then
                            grdDtlRecords.SetValue(28, (grdDtlRecords.GetValue(23) / grdDtlRecords.GetValue(27)))
                        Else
                            grdDtlRecords.SetValue(28, 0)
                        End If


                        grdDtlRecords.Refresh()
                        CalcInvAmt()
                    End If
                    grdDtlRecords.Focus()
                    grdDtlRecords.Col = 22

                    ' The method leaves at the first match, so no new row is fetched for a
                    ' duplicate.
                    Exit Sub
                Else
                    grdDtlRecords.MoveNext()
                End If
            Next
            ShowProgressBar("Loading Data.....", Me)

            ' These calls let the progress window paint before the blocking database call.
            Application.DoEvents()
            Application.DoEvents()
            Dim tblGetDetailRecordsTable As DataTable = Nothing
            Try
                tblGetDetailRecordsTable = New GRNDAL().GetDetail(uiCtrlProductCode.ProductItemID, dtpDate.Value, intNoOfSKUs, gObjUserInfo.ShopInfo.ShopID, intPONo, "")
            Finally
                EndProgressBar(Me)
            End Try

            If gstrSystemLanguage <> EnumLanguagConstants.ENGL_US.ToString Then
                If tblGetDetailRecordsTable.Rows.Count > 0 Then
                    ' Looks up the translated caption for the delete button. rows(0) needs at
                    ' least one matching dictionary entry.
                    Dim rows As DataView = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.DataDictionaryFilteredTable.ToString), "[Control Type] = 'DataDictionary' AND [Control Name] ='btnGridDelete'", "")
                    For Each row As DataRow In tblGetDetailRecordsTable.Rows
                        row("Delete") = rows(0).Item(gstrSystemLanguage).ToString
                        Application.DoEvents()
                    Next
                End If
            End If

            ' Outside PO loading, the first fetched row takes Qty, or 1 when Qty is not positive,
            ' and column 29 becomes that quantity times column 9.
            If tblGetDetailRecordsTable.Rows.Count > 0 And blnFromPO = False Then
                tblGetDetailRecordsTable.Rows(0).Item(22) = IIf(uiCtrlProductCode.Qty > 0, uiCtrlProductCode.Qty, 1)
                tblGetDetailRecordsTable.Rows(0).Item(29) = IIf(uiCtrlProductCode.Qty > 0, uiCtrlProductCode.Qty, 1) * (tblGetDetailRecordsTable.Rows(0).Item(9))
            End If

            Dim dt As New DataTable

            ' An empty grid takes the fetched table as it is. Otherwise only its first row is
            ' imported into the grid's existing table.
            If Me.grdDtlRecords.RowCount = 0 Then
                grdDtlRecords.DataSource = tblGetDetailRecordsTable
            Else
                If tblGetDetailRecordsTable.Rows.Count = 0 Then Exit Sub
                dt = grdDtlRecords.DataSource
                dt.ImportRow(tblGetDetailRecordsTable.Rows.Item(0))
                grdDtlRecords.DataSource = dt
            End If

            ' Columns are rebuilt after the data source changes, so the detail settings must be
            ' applied again afterwards.
            grdDtlRecords.RetrieveStructure()
            ApplyDetailGridSettings("")

            ' The new row is last, so the edits below act on it.
            If grdDtlRecords.RecordCount > 1 Then grdDtlRecords.MoveLast()
            grdDtlRecords.Focus()
            grdDtlRecords.Col = 22

            If blnShowDuplicateMsg = False Then

                ' Without duplicate prompting, a non-positive session quantity removes the row
                ' just added. A positive one becomes its quantity, with the same derivations as
                ' the in-place update.
                If uiCtrlProductCode.SessionQty <= 0 Then
                    grdDtlRecords.Delete()
                Else
                    grdDtlRecords.GetRow.BeginEdit()
                    grdDtlRecords.GetRow.Cells(22).Value = uiCtrlProductCode.SessionQty
                    grdDtlRecords.GetRow.Cells(16).Value = grdDtlRecords.GetRow.Cells(11).Value - grdDtlRecords.GetRow.Cells(13).Value + grdDtlRecords.GetRow.Cells(15).Value
                    grdDtlRecords.GetRow.Cells(23).Value = grdDtlRecords.GetRow.Cells(16).Value * grdDtlRecords.GetRow.Cells(22).Value
                    grdDtlRecords.GetRow.Cells(18).Value = grdDtlRecords.GetRow.Cells(16).Value - Val("" & grdDtlRecords.GetRow.Cells(17).Value)

                    grdDtlRecords.GetRow.Cells(26).Value = grdDtlRecords.GetRow.Cells(25).Value + grdDtlRecords.GetRow.Cells(24).Value

                    grdDtlRecords.GetRow.Cells(27).Value = (grdDtlRecords.GetRow.Cells(26).Value / grdDtlRecords.GetRow.Cells(9).Value) + grdDtlRecords.GetRow.Cells(22).Value

                    grdDtlRecords.GetRow.Cells(29).Value = grdDtlRecords.GetRow.Cells(27).Value * grdDtlRecords.GetRow.Cells(9).Value
                    If grdDtlRecords.GetRow.Cells(27).Value <> 0 Then
                        grdDtlRecords.GetRow.Cells(28).Value = grdDtlRecords.GetRow.Cells(23).Value / grdDtlRecords.GetRow.Cells(27).Value
                    Else
                        grdDtlRecords.GetRow.Cells(28).Value = 0
                    End If

                    grdDtlRecords.GetRow.EndEdit()

                    grdDtlRecords.Refresh()
                    CalcInvAmt()
                End If
            End If
        Catch ex As Exception
            ' Any failure is only shown as a message, so the grid stays as it was at that point.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
