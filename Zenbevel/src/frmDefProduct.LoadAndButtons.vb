' Handles the product definition form's startup, keyboard shortcuts, toolbar buttons, record
' navigation and category combo keys. Load prepares the form and then calls the shared button
' handler with the Cancel button as sender, so the first record is shown through the same path as
' a user's Cancel. The Ctrl shortcuts and the six toolbar buttons lead to the same Save, Update,
' Delete and ReSetControls calls, and each shortcut first checks that its button is enabled. The
' navigation buttons move a grid chosen by the selected tab, then call TabProduct_Selecting
' directly so that tab shows the new row.
Imports Janus.Windows.GridEX
Imports Utility.Utility

Partial Public Class frmDefProduct
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Custom Defined variables"
#End Region

#Region "Form Events"

    ''' <summary>
    ''' Steps run in order: customization, rounding, security control list, images and combos all
    ''' come before the Cancel call that shows the first record.
    ''' </summary>
    Private Sub frmDefProduct_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ApplyScreenCustomization()
            DiscRound = 2
            mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)
            SetButtonImages()
            FillCombos("")
            ' The shared handler branches on the sender's Name, so passing btnCancel picks the
            ' Cancel branch; the event args are Nothing and are never read there.
            btnSave_Click(btnCancel, Nothing)

            btnDeletePict.Visible = False

            If chkUserPrice.Checked = True Then
                ' The format string has gintAmountRound decimal places, e.g. 2 gives
                ' "###,###,##0.00" so the zero shows as "0.00", while 0 gives "###,###,##0" and
                ' shows "0".
                txtPrice.Text = Format(Math.Round(0D, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0")))
                txtProductPrice.Text = Format(Math.Round(0D, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0")))
                txtPrice.Enabled = False
                txtProductPrice.Enabled = False

            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmDefProduct_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Comparison binds tighter than And, so this reads as Ctrl held and key S. Moving
            ' focus to txtName makes the control being edited lose focus, so its own validation
            ' runs before Save.
            If (e.Control And e.KeyCode = Keys.S) Then
                txtName.Focus()
                If (btnSave.Enabled = True) Then Save("")
            ElseIf (e.Control And e.KeyCode = Keys.U) Then
                txtName.Focus()
                If (btnUpdate.Enabled = True) Then Update("")
            ElseIf (e.Control And e.KeyCode = Keys.D) Then
                If (btnDelete.Enabled = True) Then Delete("")
            ElseIf (e.Control And e.KeyCode = Keys.N) Then
                If (btnNew.Enabled = True) Then
                    mblnClearProductCodeOnNewMode = True
                    ReSetControls("")
                End If
            ElseIf (e.Control And e.KeyCode = Keys.E) Then
                ' Ctrl+E always reloads from GrdAllRecords, whichever tab is open, unlike the
                ' Cancel button, which picks the grid by tab.
                If (btnCancel.Enabled = True) Then GrdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf (e.Control And e.KeyCode = Keys.X) Then
                If (btnExit.Enabled = True) Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmDefProduct_Deselecting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabProduct.Deselecting
    End Sub
#End Region

#Region "Control Events"

    ''' <summary>
    ''' Six buttons share this handler and it tells them apart by comparing the sender's Name with
    ''' each button's Name.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnUpdate.Click, btnDelete.Click, btnExit.Click, btnCancel.Click, btnNew.Click
        Dim btnTemp As Button

        Try

            btnTemp = CType(sender, Button)
            If btnTemp.Name = btnNew.Name Then
                ' New from tab 5 first switches back to tab 0 before the controls are reset.
                If TabProduct.SelectedIndex = 5 Then
                    TabProduct.SelectedIndex = 0
                End If
                mblnClearProductCodeOnNewMode = True
                ReSetControls("")
            ElseIf btnTemp.Name = btnSave.Name Then
                Save("")
            ElseIf btnTemp.Name = btnUpdate.Name Then
                Update("")
            ElseIf btnTemp.Name = btnDelete.Name Then
                Delete("")
            ElseIf btnTemp.Name = btnCancel.Name Then
                ' Cancel reloads the selected grid row on tabs 0, 1 and 5; on tab 5 it also puts
                ' that tab back into view mode. Tabs 2, 3 and 4 do nothing here.
                If (TabProduct.SelectedIndex = 0) Then
                    GrdAllRecords_SelectionChanged(Nothing, Nothing)
                ElseIf TabProduct.SelectedIndex = 1 Then
                    grdProductPrice_SelectionChanged(Nothing, Nothing)
                ElseIf (TabProduct.SelectedIndex = 5) Then
                    GrdAllRecords_SelectionChanged(Nothing, Nothing)
                    ApplySecurity(EnumDataMode.VIEW, CStr(5))
                End If
            ElseIf btnTemp.Name = btnExit.Name Then
                ReSetControls("")
                ddlLineItem.SelectedIndex = 0
                Me.Close()
            End If
            ' This runs after whichever branch above ran, so with user pricing on, txtPrice stays
            ' disabled after any button.
            If chkUserPrice.Checked = True Then
                txtPrice.Enabled = False
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' On tab 3 the buttons move grdAssembly; on every other tab they move GrdAllRecords.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Dim btnTemp As Button

        Try
            Cursor = Cursors.WaitCursor
            btnTemp = CType(sender, Button)
            If TabProduct.SelectedIndex = 3 Then
                If btnTemp.Name = btnFirst.Name Then
                    grdAssembly.MoveFirst()
                ElseIf btnTemp.Name = btnPrevious.Name Then
                    grdAssembly.MovePrevious()
                ElseIf btnTemp.Name = btnNext.Name Then
                    grdAssembly.MoveNext()
                ElseIf btnTemp.Name = btnLast.Name Then
                    grdAssembly.MoveLast()
                End If
            Else
                If btnTemp.Name = btnFirst.Name Then
                    GrdAllRecords.MoveFirst()
                ElseIf btnTemp.Name = btnPrevious.Name Then
                    GrdAllRecords.MovePrevious()
                ElseIf btnTemp.Name = btnNext.Name Then
                    GrdAllRecords.MoveNext()
                ElseIf btnTemp.Name = btnLast.Name Then
                    GrdAllRecords.MoveLast()
                End If
            End If

            ' Tabs 0, 1, 2 and 4 are refreshed by calling TabProduct_Selecting with event args
            ' built here; tabs 3 and 5 are not refreshed.
            If TabProduct.SelectedIndex = 0 Then
                TabProduct_Selecting(TabProduct, New TabControlCancelEventArgs(TabPgProduct, 0, False, TabControlAction.Selecting))
            ElseIf TabProduct.SelectedIndex = 1 Then
                TabProduct_Selecting(TabProduct, New TabControlCancelEventArgs(TabPgProductPrice, 1, False, TabControlAction.Selecting))
            ElseIf TabProduct.SelectedIndex = 2 Then
                TabProduct_Selecting(TabProduct, New TabControlCancelEventArgs(TabPgBarcodeLabels, 2, False, TabControlAction.Selecting))
            ElseIf TabProduct.SelectedIndex = 4 Then
                TabProduct_Selecting(TabProduct, New TabControlCancelEventArgs(tabpgOpeningStock, 4, False, TabControlAction.Selecting))
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Runs in Finally, so the wait cursor is cleared even when a move or refresh throws.
            Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Combo Box Events"

    Private Sub ddlCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ddlCategory.KeyDown
        Try
            ' F1 opens a help list filtered by the chosen line item. The dialog's Tag holds the
            ' picked GridEXRow, whose first cell is read as the category ID; a Tag of Nothing
            ' leaves the combo unchanged.
            If e.KeyValue = Keys.F1 Then
                Dim frmTmpFilterByCombo As New frmProductCombosHelp
                frmTmpFilterByCombo.FilterByID = CInt(ddlLineItem.SelectedValue)
                frmTmpFilterByCombo.ProdCombo = 0
                frmTmpFilterByCombo.ShowDialog()
                If Not IsNothing(frmTmpFilterByCombo.Tag) Then
                    ddlCategory.SelectedValue = CInt(CType(frmTmpFilterByCombo.Tag, GridEXRow).Cells(0).Text)
                End If
            ElseIf e.KeyValue = Keys.F2 Then
                ' F2 calls AddConfigValue with btnAddCategory as sender, just as a click on that
                ' button would.
                AddConfigValue(btnAddCategory, Nothing)
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub ddlCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlCategory.SelectedIndexChanged
        Try
            ' Runs on every category change, including a change set in code such as the F1 pick
            ' above.
            Me.FillCombos("Category")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

End Class
