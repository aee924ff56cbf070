' Handles the product form's input behaviour: F1 and F2 shortcuts on the attribute combo boxes,
' numeric entry rules for the amount boxes, the assembly parts grid, the picture delete link, and
' hiding controls according to the screen customization table. F1 opens frmProductCombosHelp
' modally and reads the picked row back from its Tag. F2 calls AddConfigValue with the matching
' add button as sender. Parts are added to a DataTable bound to grdAssembly, edited in its Qty
' cell and removed through its Delete link, after which the remaining rows are renumbered.
' Validating handlers reset combo text that matches no list item.
Imports System.Data.SqlClient
Imports DAL
Imports Utility
Imports System.IO

Partial Public Class frmDefProduct
    Inherits System.Windows.Forms.Form

#Region "Public Functions "

    ''' <summary>
    ''' F1 opens the pick list for product variable 5, narrowed by the selected line item. Unlike
    ''' the shared handler below, it sets no CategoryID. F2 runs the quick-add for this combo.
    ''' </summary>
    Private Sub ddlProductVariable5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ddlProductVariable5.KeyDown
        Try
            If e.KeyValue = Keys.F1 Then
                Dim frmProdVar As New frmProductCombosHelp
                frmProdVar.FilterByID = ddlLineItem.SelectedValue
                frmProdVar.ProdCombo = PC.ProductVariable5
                frmProdVar.ShowDialog()
                ' The help form leaves Tag as Nothing when nothing was picked. Otherwise Tag holds
                ' the chosen GridEXRow, whose first cell carries the item's ID as text, and CInt
                ' turns that into the combo's SelectedValue.
                If Not IsNothing(frmProdVar.Tag) Then
                    ddlProductVariable5.SelectedValue = CInt(CType(frmProdVar.Tag, Janus.Windows.GridEX.GridEXRow).Cells(0).Text)
                End If
            ElseIf e.KeyValue = Keys.F2 Then
                ' Passes btnAddProdVar5 as sender, the same sender a click on that button would
                ' give; the event args are Nothing.
                AddConfigValue(btnAddProdVar5, Nothing)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The calendar season pick list is opened without FilterByID or CategoryID, so the line item
    ''' and category do not narrow it.
    ''' </summary>
    Private Sub ddlCalSeason_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ddlCalSeason.KeyDown
        Try
            If e.KeyValue = Keys.F1 Then

                Dim frmProdCalSeason As New frmProductCombosHelp
                frmProdCalSeason.ProdCombo = PC.CalendarSeason
                frmProdCalSeason.ShowDialog()
                If Not IsNothing(frmProdCalSeason.Tag) Then
                    ddlCalSeason.SelectedValue = CInt(CType(frmProdCalSeason.Tag, Janus.Windows.GridEX.GridEXRow).Cells(0).Text)
                End If
            ElseIf e.KeyValue = Keys.F2 Then
                AddConfigValue(btnAddCalSeason, Nothing)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only F1 is handled for the supplier combo; F2 does nothing here.
    ''' </summary>
    Private Sub ddlSupplier_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ddlSupplier.KeyDown
        Try
            If e.KeyValue = Keys.F1 Then
                Dim frmProdSupplier As New frmProductCombosHelp
                frmProdSupplier.ProdCombo = PC.Supplier
                frmProdSupplier.ShowDialog()
                If Not IsNothing(frmProdSupplier.Tag) Then
                    ddlSupplier.SelectedValue = CInt(CType(frmProdSupplier.Tag, Janus.Windows.GridEX.GridEXRow).Cells(0).Text)
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' F1 opens the pick list of the combo's attribute, as for ddlProductVariable5, and F2 its
    ''' quick-add button. The line item's lists are narrowed to the selected line item and sub
    ''' categories to the selected category.
    ''' </summary>
    Private Sub ddlProductGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ddlProductGroup.KeyDown, ddlProductVariable1.KeyDown, ddlProductVariable2.KeyDown, ddlProductVariable3.KeyDown, ddlProductVariable4.KeyDown, ddlSubCategory.KeyDown
        Try
            ' Maps the sending combo to its PC attribute code and its add button. The Else branch
            ' covers ddlSubCategory, so a combo added to the Handles list without its own branch
            ' would be treated as a sub category.
            Dim ddlCombo As ComboBox = CType(sender, ComboBox)
            Dim intProdCombo As PC
            Dim btnAdd As Button
            If ddlCombo Is ddlProductGroup Then
                intProdCombo = PC.ProductGroup
                btnAdd = btnAddProdGroup
            ElseIf ddlCombo Is ddlProductVariable1 Then
                intProdCombo = PC.ProductVariable1
                btnAdd = btnAddProdVar1
            ElseIf ddlCombo Is ddlProductVariable2 Then
                intProdCombo = PC.ProductVariable2
                btnAdd = btnAddProdVar2
            ElseIf ddlCombo Is ddlProductVariable3 Then
                intProdCombo = PC.ProductVariable3
                btnAdd = btnAddProdVar3
            ElseIf ddlCombo Is ddlProductVariable4 Then
                intProdCombo = PC.ProductVariable4
                btnAdd = btnAddProdVar4
            Else
                intProdCombo = PC.SubCategory
                btnAdd = btnAddSubCategory
            End If

            If e.KeyValue = Keys.F1 Then
                Dim frmProdCombo As New frmProductCombosHelp
                ' CInt turns a SelectedValue of Nothing into 0, so with no line item or category
                ' selected, 0 is passed as the filter.
                frmProdCombo.FilterByID = CInt(ddlLineItem.SelectedValue)
                frmProdCombo.CategoryID = CInt(ddlCategory.SelectedValue)
                frmProdCombo.ProdCombo = intProdCombo
                frmProdCombo.ShowDialog()
                If Not IsNothing(frmProdCombo.Tag) Then
                    ddlCombo.SelectedValue = CInt(CType(frmProdCombo.Tag, Janus.Windows.GridEX.GridEXRow).Cells(0).Text)
                End If
            ElseIf e.KeyValue = Keys.F2 Then
                AddConfigValue(btnAdd, Nothing)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Works as a pair with the GotFocus handler below. A box left blank, or holding only spaces,
    ''' is set to 0 when it loses focus, so these boxes never keep empty text. The integer 0 is
    ''' assigned, which displays as "0". The Finally block restores the default cursor.
    ''' </summary>
    Private Sub txtSalesTax_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAvgCost.LostFocus, txtQty.LostFocus, txtPrice.LostFocus, txtVAT.LostFocus, txtPurConFactor.LostFocus, txtMaximum.LostFocus, txtMinimum.LostFocus, txtOptimal.LostFocus, txtSalesTax.LostFocus
        Try
            Dim txtBox As TextBox = sender
            If txtBox.Text.ToString.Trim = "" Then
                txtBox.Text = 0
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Clears a lone "0" on entry so the user can type a value without deleting it first. Trim
    ''' means " 0 " is cleared too, but "0.00" is left as it is.
    ''' </summary>
    Private Sub txtSalesTax_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAvgCost.GotFocus, txtQty.GotFocus, txtPrice.GotFocus, txtVAT.GotFocus, txtPurConFactor.GotFocus, txtMaximum.GotFocus, txtMinimum.GotFocus, txtSalesTax.GotFocus, txtOptimal.GotFocus
        Dim txtBox As TextBox = sender
        Try
            If txtBox.Text.ToString.Trim = "0" Then txtBox.Text = ""
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the size and combination pickers together with their counts, select-all and
    ''' invert buttons, and the barcode size and combination grids.
    ''' </summary>
    Private Overloads Sub ShowHideControls(ByVal blnShow As Boolean)
        Try
            lblProductSizes.Visible = blnShow
            grdProductSizes.Visible = blnShow
            lblProductSizesCount.Visible = blnShow
            btnAllProductSizes.Visible = blnShow
            btnInvertProductSizes.Visible = blnShow

            lblProductCombinbations.Visible = blnShow
            grdProductCombinations.Visible = blnShow
            lblProductCombinationsCount.Visible = blnShow
            btnAllProductCombinatons.Visible = blnShow
            btnInvertProductCombinations.Visible = blnShow

            lblBarcodeSizes.Visible = blnShow
            grdBarcodeSizes.Visible = blnShow
            lblBarcodeCombinitions.Visible = blnShow
            grdBarcodeCombinitions.Visible = blnShow

            ' When the pickers are hidden, every row of grdSizes and grdCombinations is checked,
            ' so all sizes and combinations stay selected while the user cannot see them.
            If Not blnShow Then
                grdSizes.CheckAllRecords()
                grdCombinations.CheckAllRecords()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnHelpForKeys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelpForKeys.Click
        Try
            ' Opens the keyboard shortcut help modally; clearing the variable afterwards only
            ' drops the local reference.
            Dim frm As New frmProductDefinationKeysHelp
            frm.ShowDialog()
            frm = Nothing
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub txtPurConFactor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPurConFactor.TextChanged
        Try
            ' Any text that is not numeric is wiped, for example pasted "abc". The empty box then
            ' stays empty until LostFocus writes 0.
            If Not IsNumeric(txtPurConFactor.Text.Trim) Then
                txtPurConFactor.Text = ""
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub txtPurConFactor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPurConFactor.KeyPress
        ' Any key that is not a digit is rejected first, and backspace is then re-allowed. The
        ' order matters, because the digit test has already marked backspace as handled.
        If Not Char.IsDigit(e.KeyChar) then e.Handled=true
        If e.KeyChar = ControlChars.Back then e.Handled=false

        Dim txt As TextBox = sender
        ' A decimal point is accepted only when the Rounding_Factor configuration value is above 0
        ' and the text has no point yet. For example, "12" accepts "." but "12.5" rejects a second
        ' one.
        If CDbl(GetSystemConfigurationValue("Rounding_Factor")) > 0 Then
            If e.KeyChar = "." And txt.Text.IndexOf(".") = -1 Then
                e.Handled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Amounts and quantities take one decimal point; the label count and the copies are whole
    ''' numbers.
    ''' </summary>
    Private Sub txtPrice_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAvgCost.KeyPress, txtMaximum.KeyPress, txtMinimum.KeyPress, txtNoOfCopies.KeyPress, txtNoOfLabels.KeyPress, txtOptimal.KeyPress, txtPrice.KeyPress, txtProductPrice.KeyPress, txtQty.KeyPress, txtSalesTax.KeyPress, txtVAT.KeyPress
        Dim txt As TextBox = CType(sender, TextBox)
        ' The last argument is False only for txtNoOfCopies and txtNoOfLabels. Or evaluates both
        ' Is tests, and the result is the same either way.
        NumericInput(e, txt, Not (txt Is txtNoOfCopies Or txt Is txtNoOfLabels))
    End Sub

    Private Sub grdAssembly_RecordsDeleted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdAssembly.RecordsDeleted
        Try

            ' After rows are deleted, rewrites Sr No on each remaining grid row from 1 in grid
            ' order. For example, deleting the second of rows 1, 2, 3 leaves 1, 2. Errors are
            ' rethrown to the caller rather than shown.
            Dim intSrno As Integer = 1
            Dim dr As Janus.Windows.GridEX.GridEXRow
            For Each dr In grdAssembly.GetRows
                dr.Cells.Item("Sr No").Text = intSrno
                intSrno += 1
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Adds the part chosen in uiCtrlProductCode with the quantity typed to the assembly grid, in
    ''' the columns ProductDAL.GetAssembly gives (a new assembly starts its own table, dtAssembly).
    ''' Save sends the added rows through FillModel("ProductAssembly").
    ''' </summary>
    Private Sub btnAddAssemblyInGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddAssemblyInGrid.Click
        Try
            ' A ProductItemID of 0 means no part has been picked in the parts box.
            If uiCtrlProductCode.ProductItemID = 0 Then
                ShowValidationMessage(GetMessageString("gMsgSelectPrdFirst"))
                uiCtrlProductCode.txtProductCode.Focus()
                Exit Sub
            End If
            ' Val reads only the leading number, so "abc" gives 0 and is rejected, while "3x" is
            ' taken as 3. A zero or negative quantity is rejected.
            If Val(txtAssemblyQty.Text) <= 0 Then
                ShowValidationMessage(GetMessageString("gstrMsgWrongInput"))
                txtAssemblyQty.Focus()
                Exit Sub
            End If

            Dim dtParts As DataTable = CType(grdAssembly.DataSource, DataTable)
            ' When no table is bound yet, a new one is built. Qty is at index 4 and Delete at
            ' index 9, which is what the UpdatingCell and LinkClicked handlers test for.
            If dtParts Is Nothing Then
                dtAssembly = New DataTable()
                dtAssembly.Columns.Add("ProductItemID", GetType(Integer))
                dtAssembly.Columns.Add("SR No", GetType(Integer))
                dtAssembly.Columns.Add("Code", GetType(String))
                dtAssembly.Columns.Add("Name", GetType(String))
                dtAssembly.Columns.Add("Qty", GetType(Double))
                dtAssembly.Columns.Add("Retail Price", GetType(Double))
                dtAssembly.Columns.Add("Cost Price", GetType(Double))
                dtAssembly.Columns.Add("Net Retail Amount", GetType(Double))
                dtAssembly.Columns.Add("Net Cost Amount", GetType(Double))
                dtAssembly.Columns.Add("Delete", GetType(String))
                dtParts = dtAssembly
            End If

            ' The quantity is rounded to gintQtyRound decimals before the amounts are computed, so
            ' the net amounts match the stored quantity. For example, a quantity of 2.5 with Price
            ' 40 and CostPrice 30 gives a Net Retail Amount of 100 and a Net Cost Amount of 75.
            Dim dblQty As Double = Math.Round(Val(txtAssemblyQty.Text), gintQtyRound)
            Dim drPart As DataRow = dtParts.NewRow()
            drPart("ProductItemID") = uiCtrlProductCode.ProductItemID
            ' Counting with CurrentRows skips rows marked deleted. For example, with three rows of
            ' which one was deleted, the new row gets SR No 3.
            drPart("SR No") = dtParts.Select("", "", DataViewRowState.CurrentRows).Length + 1
            drPart("Code") = uiCtrlProductCode.ProductCode
            drPart("Name") = uiCtrlProductCode.ProductName
            drPart("Qty") = dblQty
            drPart("Retail Price") = uiCtrlProductCode.Price
            drPart("Cost Price") = uiCtrlProductCode.CostPrice
            drPart("Net Retail Amount") = dblQty * uiCtrlProductCode.Price
            drPart("Net Cost Amount") = dblQty * uiCtrlProductCode.CostPrice
            drPart("Delete") = "Delete"
            dtParts.Rows.Add(drPart)

            ' The first add binds the table, builds the grid columns with RetrieveStructure and
            ' applies the Assembly layout. Later adds only Refetch, so the bound grid shows the
            ' new row.
            If grdAssembly.DataSource Is Nothing Then
                grdAssembly.DataSource = dtParts
                grdAssembly.RetrieveStructure()
                ApplyGridSettings("Assembly")
            Else
                grdAssembly.Refetch()
            End If

            ' Clears the part and quantity and returns focus to the part code, ready for the next
            ' part.
            uiCtrlProductCode.Text = ""
            txtAssemblyQty.Text = ""
            uiCtrlProductCode.txtProductCode.Focus()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The Delete link of a part row removes it; RecordsDeleted then renumbers the rows.
    ''' </summary>
    Private Sub grdAssembly_LinkClicked(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles grdAssembly.LinkClicked
        Try
            ' Only a link click in column 9 of a record row deletes. Clicks on other columns or
            ' non-record rows are ignored, and the RowCount check keeps GetRow from being called
            ' on an empty grid.
            If grdAssembly.RowCount > 0 AndAlso grdAssembly.GetRow.RowType = Janus.Windows.GridEX.RowType.Record AndAlso e.Column.Index = 9 Then
                grdAssembly.Delete()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A part picked in the parts box is added with the quantity typed next, so the focus moves
    ''' to the quantity.
    ''' </summary>
    Private Sub uiCtrlProductCode_GetProduct(ByVal sender As uiCtrlProductCode) Handles uiCtrlProductCode.GetProduct
        Try
            ' The quantity defaults to 1 only when it is blank or zero; a quantity the user
            ' already typed is kept.
            If Val(txtAssemblyQty.Text) = 0 Then txtAssemblyQty.Text = "1"
            txtAssemblyQty.Focus()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Picking the assembled item (one size and colour of the product) loads its parts, through the
    ''' same path the assembly tab takes for the selected product.
    ''' </summary>
    Private Sub txtAssemblyProduct_GetProduct(ByVal sender As uiCtrlProductCode) Handles txtAssemblyProduct.GetProduct
        Try
            ' Reloads only while the assembly tab is open, by calling the GrdAllRecords selection
            ' handler directly.
            If TabProduct.SelectedIndex = EnumTabPages.TabPgProductAssembly Then
                GrdAllRecords_SelectionChanged(GrdAllRecords, New EventArgs)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' For each customized control, sets Visible to Not Hidden, where Hidden is column 2 of the
    ''' query result. The query returns rows for every form, and each RowFilter picks this form's
    ''' row by ControlName. A control with no row keeps its current visibility.
    ''' </summary>
    Private Sub ApplyScreenCustomization()
        Try
            Dim str As String = "SELECT     tblSecurityForm.Form_Name_New, tblDefScreenCustomization.ControlName,  tblDefScreenCustomization.Hidden FROM         tblSecurityForm INNER JOIN  tblDefScreenCustomization ON tblSecurityForm.FORM_ID = tblDefScreenCustomization.FormID "

            Dim db As New DAL.DALReports
            Dim dt As DataTable = db.GetDataTable(str, Nothing, Data.CommandType.Text)
            Dim dv As DataView = dt.DefaultView

            ' With no customization rows for any form, nothing is changed.
            If dv.Count = 0 Then
                Exit Sub
            End If
            dv.RowFilter = "form_name_new ='frmDefProduct' and ControlName = 'GroupBox1'"
            If dv.Count <> 0 Then
                GroupBox1.Visible = Not dv(0).Item(2)
            End If

            ' Controls inside GroupBox1 are evaluated only while the group is visible, and the
            ' group is then refitted to its preferred size.
            If GroupBox1.Visible Then
                dv.RowFilter = "form_name_new ='frmDefProduct' and ControlName = 'lblCategory'"
                If dv.Count <> 0 Then
                    lblCategory.Visible = Not dv(0).Item(2)
                    ddlCategory.Visible = Not dv(0).Item(2)
                    btnAddCategory.Visible = Not dv(0).Item(2)
                End If

                ' The sub category follows the category: if the category is hidden, the sub
                ' category is hidden whatever its own row says.
                If ddlCategory.Visible Then
                    dv.RowFilter = "form_name_new ='frmDefProduct' and ControlName = 'lblSubCategory'"
                    If dv.Count <> 0 Then
                        lblSubCategory.Visible = Not dv(0).Item(2)
                        ddlSubCategory.Visible = Not dv(0).Item(2)
                        btnAddSubCategory.Visible = Not dv(0).Item(2)
                    End If
                Else
                    lblSubCategory.Visible = False
                    ddlSubCategory.Visible = False
                    btnAddSubCategory.Visible = False
                End If

                dv.RowFilter = "form_name_new ='frmDefProduct' and ControlName = 'lblProductGroup'"
                If dv.Count <> 0 Then
                    lblProductGroup.Visible = Not dv(0).Item(2)
                    ddlProductGroup.Visible = Not dv(0).Item(2)
                    btnAddProdGroup.Visible = Not dv(0).Item(2)
                End If

                dv.RowFilter = "form_name_new ='frmDefProduct' and ControlName = 'lblProductVariable1'"
                If dv.Count <> 0 Then
                    lblProductVariable1.Visible = Not dv(0).Item(2)
                    ddlProductVariable1.Visible = Not dv(0).Item(2)
                    btnAddProdVar1.Visible = Not dv(0).Item(2)
                End If

                dv.RowFilter = "form_name_new ='frmDefProduct' and ControlName = 'lblProductVariable2'"
                If dv.Count <> 0 Then
                    lblProductVariable2.Visible = Not dv(0).Item(2)
                    ddlProductVariable2.Visible = Not dv(0).Item(2)
                    btnAddProdVar2.Visible = Not dv(0).Item(2)
                End If

                GroupBox1.Size = GroupBox1.GetPreferredSize(GroupBox1.Size)
            End If

            dv.RowFilter = "form_name_new ='frmDefProduct' and ControlName = 'grpInvoiceOptions'"
            If dv.Count <> 0 Then
                grpInvoiceOptions.Visible = Not dv(0).Item(2)
            End If

            ' The invoice options group follows the same pattern. Its children are checked only
            ' while it is visible, and it is refitted afterwards.
            If grpInvoiceOptions.Visible Then
                dv.RowFilter = "form_name_new ='frmDefProduct' and ControlName = 'lblCalendarSeason'"
                If dv.Count <> 0 Then
                    lblCalendarSeason.Visible = Not dv(0).Item(2)
                    ddlCalSeason.Visible = Not dv(0).Item(2)
                    btnAddCalSeason.Visible = Not dv(0).Item(2)

                End If

                dv.RowFilter = "form_name_new ='frmDefProduct' and ControlName = 'lblProductVariable4'"
                If dv.Count <> 0 Then
                    lblProductVariable4.Visible = Not dv(0).Item(2)
                    ddlProductVariable4.Visible = Not dv(0).Item(2)
                    btnAddProdVar4.Visible = Not dv(0).Item(2)

                End If

                dv.RowFilter = "form_name_new ='frmDefProduct' and ControlName = 'lblProductVariable5'"
                If dv.Count <> 0 Then
                    lblProductVariable5.Visible = Not dv(0).Item(2)
                    ddlProductVariable5.Visible = Not dv(0).Item(2)
                    btnAddProdVar5.Visible = Not dv(0).Item(2)
                End If

                dv.RowFilter = "form_name_new ='frmDefProduct' and ControlName = 'lblProductVariable3'"
                If dv.Count <> 0 Then
                    lblProductVariable3.Visible = Not dv(0).Item(2)
                    ddlProductVariable3.Visible = Not dv(0).Item(2)
                    btnAddProdVar3.Visible = Not dv(0).Item(2)
                End If

                grpInvoiceOptions.Size = grpInvoiceOptions.GetPreferredSize(grpInvoiceOptions.Size)
            End If

            ' The lblSupplier row hides the label, the combo and the add-supplier control. The
            ' same row also drives grpSupplier further down.
            dv.RowFilter = "form_name_new ='frmDefProduct' and ControlName = 'lblSupplier'"
            If dv.Count <> 0 Then
                lblSupplier.Visible = Not dv(0).Item(2)
                ddlSupplier.Visible = Not dv(0).Item(2)
                UiCtrlAddSupplier1.Visible = Not dv(0).Item(2)

            End If

            dv.RowFilter = "form_name_new ='frmDefProduct' and ControlName = 'GroupBox2'"
            If dv.Count <> 0 Then
                GroupBox2.Visible = Not dv(0).Item(2)
            End If

            dv.RowFilter = "form_name_new ='frmDefProduct' and ControlName = 'grpOwnership'"
            If dv.Count <> 0 Then
                grpOwnership.Visible = Not dv(0).Item(2)
            End If

            dv.RowFilter = "form_name_new ='frmDefProduct' and ControlName = 'GroupBox3'"
            If dv.Count <> 0 Then
                GroupBox3.Visible = Not dv(0).Item(2)
            End If

            dv.RowFilter = "form_name_new ='frmDefProduct' and ControlName = 'GroupBox4'"
            If dv.Count <> 0 Then
                GroupBox4.Visible = Not dv(0).Item(2)
            End If

            dv.RowFilter = "form_name_new ='frmDefProduct' and ControlName = 'GroupBox5'"
            If dv.Count <> 0 Then
                GroupBox5.Visible = Not dv(0).Item(2)

            End If

            dv.RowFilter = "form_name_new ='frmDefProduct' and ControlName = 'lblSupplier'"
            If dv.Count <> 0 Then
                grpSupplier.Visible = Not dv(0).Item(2)
            End If

            ' GroupBox13 is refitted after the groups above are toggled, and refitted again if the
            ' pieces row changes its contents.
            GroupBox13.Size = GroupBox13.GetPreferredSize(GroupBox13.Size)

            dv.RowFilter = "form_name_new ='frmDefProduct' and ControlName = 'btnProductPicture'"
            If dv.Count <> 0 Then
                ' The picture button row also controls the image box.
                btnProductPicture.Visible = Not dv(0).Item(2)
                pbProductImage.Visible = Not dv(0).Item(2)
            End If

            dv.RowFilter = "form_name_new ='frmDefProduct' and ControlName = 'lblNoPieces'"
            If dv.Count <> 0 Then
                lblNoPieces.Visible = Not dv(0).Item(2)
                txtNoPieces.Visible = Not dv(0).Item(2)
                GroupBox13.Size = GroupBox13.GetPreferredSize(GroupBox13.Size)
            End If

            dv.RowFilter = "form_name_new ='frmDefProduct' and ControlName = 'grpBoxInvLevel'"
            If dv.Count <> 0 Then
                ' The row keyed grpBoxInvLevel drives grpSizeColor.
                grpSizeColor.Visible = Not dv(0).Item(2)
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub grdAssembly_UpdatingCell(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles grdAssembly.UpdatingCell


        ' Column 4 is Qty. A non-numeric entry there reverts to the value the cell had before
        ' editing.
        If e.Column.Index = 4 Then
            If Not IsNumeric(e.Value) Then
                e.Value = e.InitialValue
                Exit Sub
            End If
        End If
        Dim strValue As String
        Dim charIndex As Int16
        Dim dotCount As Int16
        strValue = e.Value.ToString()
        dotCount = 0
        ' Counts decimal points using 1-based Mid. For example, "1.2.3" counts 2 and reverts.
        For charIndex = 1 To strValue.Length
            If (Mid(strValue, charIndex, 1).ToString() = ".") Then
                dotCount = dotCount + 1
            End If
        Next

        ' A lone "." reverts for any column; for Qty it has already been rejected as non-numeric.
        If e.Value.ToString() = "." Then
            e.Value = e.InitialValue
        End If
        If dotCount > 1 Then
            e.Value = e.InitialValue
            Exit Sub
        End If
        ' For Qty, Input_ForGridCell is called with True and 7, and the value is then rounded to
        ' gintQtyRound decimals. For example, with 2 decimals, 1.236 becomes 1.24.
        Select Case e.Column.Index
            Case 4
                Input_ForGridCell(e, True, 7)
                e.Value = Math.Round(CDbl(e.Value), gintQtyRound)
        End Select
    End Sub

    Private Sub pbProductImage_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbProductImage.MouseHover
        Try
            ' Column 49 of the current GrdAllRecords row holds the stored picture value. The
            ' delete link appears only when that value is not blank, and leaving the link hides it
            ' again.
            If GrdAllRecords.GetValue(49) IsNot Nothing AndAlso GrdAllRecords.GetValue(49).ToString.Trim.Length > 0 Then
                btnDeletePict.Visible = True
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub btnDeletePict_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnDeletePict.LinkClicked
        Try
            ' No file is removed here. The method sets CheckDelePic and switches the box to the
            ' noImageAvailable image in the Images folder under the startup path.
            CheckDelePic = True
            pbProductImage.ImageLocation = Application.StartupPath + "\Images\noImageAvailable.jpg"
        Catch ex As IO.FileNotFoundException
            ' On FileNotFoundException the placeholder is set again and strImageFileName is
            ' emptied.
            pbProductImage.ImageLocation = Application.StartupPath + "\Images\noImageAvailable.jpg"
            strImageFileName = ""
        End Try
    End Sub

    Private Sub btnDeletePict_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeletePict.MouseHover
        Try
            If GrdAllRecords.GetValue(49) IsNot Nothing AndAlso GrdAllRecords.GetValue(49).ToString.Trim.Length > 0 Then
                btnDeletePict.Visible = True
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnDeletePict_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeletePict.MouseLeave
        Try
            btnDeletePict.Visible = False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region "Validations"
    Private Sub ddlCategory_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ddlCategory.Validating
        Try
            ' Text that matches no list item exactly reverts to the first item. With an empty
            ' list, setting index 0 throws, and the error is shown. The handlers below apply the
            ' same rule to their own combos.
            If ddlCategory.FindStringExact(ddlCategory.Text) < 0 Then
                ddlCategory.SelectedIndex = 0
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub ddlProductGroup_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ddlProductGroup.Validating
        Try
            If ddlProductGroup.FindStringExact(ddlProductGroup.Text) < 0 Then
                ddlProductGroup.SelectedIndex = 0
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub ddlProductVariable1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ddlProductVariable1.Validating
        Try
            If ddlProductVariable1.FindStringExact(ddlProductVariable1.Text) < 0 Then
                ddlProductVariable1.SelectedIndex = 0
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub ddlProductVariable2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ddlProductVariable2.Validating
        Try
            If ddlProductVariable2.FindStringExact(ddlProductVariable2.Text) < 0 Then
                ddlProductVariable2.SelectedIndex = 0
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub ddlProductVariable3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ddlProductVariable3.Validating
        Try
            If ddlProductVariable3.FindStringExact(ddlProductVariable3.Text) < 0 Then
                ddlProductVariable3.SelectedIndex = 0
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub ddlProductVariable4_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ddlProductVariable4.Validating
        Try
            If ddlProductVariable4.FindStringExact(ddlProductVariable4.Text) < 0 Then
                ddlProductVariable4.SelectedIndex = 0
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub ddlProductVariable5_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ddlProductVariable5.Validating
        Try
            If ddlProductVariable5.FindStringExact(ddlProductVariable5.Text) < 0 Then
                ddlProductVariable5.SelectedIndex = 0
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub ddlPurchaseType_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ddlPurchaseType.Validating
        Try
            ' Purchase type follows the same rule: free text that matches no item resets to the
            ' first entry.
            If ddlPurchaseType.FindStringExact(ddlPurchaseType.Text) < 0 Then
                ddlPurchaseType.SelectedIndex = 0
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub ddlPurConUnit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ddlPurConUnit.Validating
        Try
            ' The purchase conversion unit is reset the same way when its text matches no item.
            If ddlPurConUnit.FindStringExact(ddlPurConUnit.Text) < 0 Then
                ddlPurConUnit.SelectedIndex = 0
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

#End Region

End Class
