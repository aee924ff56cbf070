' Drives the discount form's control events. Ctrl-key shortcuts run save, update, delete, new,
' cancel and exit, but only when the matching button is enabled. Three methods lay out the shops,
' products and days grids by column position and take localized captions from the dictionary table
' cached in gObjMyAppHashTable. The discount-type combo relabels the amount fields from
' '='-separated dictionary text and sets the charge-to and product options. Option buttons enable
' or disable the "selected" buttons, and disabling a button hides its popup panel. Text boxes drop
' non-numeric input, and percentage boxes reject values over 100. The grid-setting methods rethrow
' their errors, while the event handlers show them as messages.
Imports System.Data.SqlClient
Imports DAL.PharmacyBO
Imports System.Xml.XPath
Imports Utility.Utility


Partial Public Class frmDiscounts
	Inherits System.Windows.Forms.Form
	Implements IGeneral

	''' <summary>
	''' Each shortcut acts only while its button is enabled, so the keyboard follows the same mode
	''' rules as the toolbar. In VB the comparison binds tighter than And, so each test reads as
	''' Control and (KeyCode = key).
	''' </summary>
	Private Sub frmDiscount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Try
			If e.Control And e.KeyCode = Keys.S Then
				If btnSave.Enabled = True Then
					Save("")
				End If
			ElseIf e.Control And e.KeyCode = Keys.U Then
				If Me.btnUpdate.Enabled = True Then
					Update("")
				End If
			ElseIf e.Control And e.KeyCode = Keys.D Then
				If Me.btnDelete.Enabled = True Then
					Delete("")
				End If
			ElseIf e.Control And e.KeyCode = Keys.N Then
				If Me.btnNew.Enabled = True Then
					ReSetControls("")
				End If
			ElseIf e.Control And e.KeyCode = Keys.E Then
				If Me.btnCancel.Enabled = True Then
					' Passing Nothing for both arguments reruns the selection handler, which
					' reloads the selected record and so acts as cancel.
					grdAllRecords_SelectionChanged(Nothing, Nothing)
				End If
			ElseIf e.Control And e.KeyCode = Keys.X Then
				If btnExit.Enabled = True Then
					Me.Close()
				End If
			ElseIf e.Control And e.KeyCode = Keys.P Then
			End If
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub

	''' <summary>
	''' Only the total row is changed. Cell 1 gets the localized GridRowCount caption followed by
	''' the count of column 1. For example, a caption "Records" with 25 rows gives "Records (25) ",
	''' and with no dictionary row the cell reads " (25) ".
	''' </summary>
	Private Sub grdAllRecords_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
		Try
			If e.Row.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
				Dim dvCaption As DataView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.DictionaryControls.ToString), DataTable), "[Control Type]= 'DataDictionary'  AND [Control Name] = 'GridRowCount'", "")
				Dim StrCaption As String = String.Empty
				If Not (dvCaption Is Nothing) Then
					If dvCaption.Count <> 0 Then
						' The caption column is picked by name from gstrSystemLanguage, so the
						' dictionary table needs one column per language.
						StrCaption = dvCaption(0)(dvCaption.Table.Columns(gstrSystemLanguage).ColumnName)
					End If
				End If
				e.Row.Cells(1).Value = StrCaption & " (" & Me.grdAllRecords.GetTotal(Me.grdAllRecords.RootTable.Columns(1), Janus.Windows.GridEX.AggregateFunction.Count) & ") "
			End If
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub

#Region "IGeneral Implementation"

	''' <summary>
	''' Columns are set by position, so this must run after the shop grid has its structure. Column
	''' 0 becomes the only editable cell, a checkbox with no caption. Column 1 is hidden, and
	''' columns 2 and 3 are read-only.
	''' </summary>
	Public Sub ApplyShopGridSettings()
		Try
			Me.grdShops.RootTable.Columns(2).FormatString = ""
			Me.grdShops.RootTable.Columns(1).Visible = False
			Me.grdShops.RootTable.Columns(3).Width = 160
			Me.grdShops.RootTable.Columns(2).Width = 120
			Me.grdShops.RootTable.Columns(0).Width = 50
			Me.grdShops.RootTable.Columns(0).Caption = ""
			Me.grdShops.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
			Me.grdShops.RootTable.Columns(0).EditType = Janus.Windows.GridEX.EditType.CheckBox
			Me.grdShops.RootTable.Columns(2).EditType = Janus.Windows.GridEX.EditType.NoEdit
			Me.grdShops.RootTable.Columns(3).EditType = Janus.Windows.GridEX.EditType.NoEdit
			' Captions are applied after the layout, keyed by form name and grid name.
			Call ApplyGridCaptions(Me.Name, grdShops.Name, grdShops, "")
			Me.grdShops.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Column 1 is the selection checkbox. Column 5 is left editable and shaded with the
	''' required-field color. Column 6 is a combo that stores the discount type ID but shows its
	''' name. The Catch rethrows so the caller's handler reports the error.
	''' </summary>
	Public Sub ApplyProductGridSettings()
		Try
			Me.grdProducts.RootTable.Columns(5).FormatString = ""
			Me.grdProducts.RootTable.Columns(10).FormatString = ""
			' CBool throws if the setting text is not convertible, and that error reaches the
			' caller through the rethrow.
			If CBool(GetSystemConfigurationValue("product_code_only")) = True Then
				Me.grdProducts.RootTable.Columns(8).Visible = False
				Me.grdProducts.RootTable.Columns(9).Visible = False
			End If

			Me.grdProducts.RootTable.Columns(2).Visible = False
			Me.grdProducts.RootTable.Columns(7).Visible = False
			Me.grdProducts.RootTable.Columns(10).Visible = False
			Me.grdProducts.RootTable.Columns(12).Visible = False
			Me.grdProducts.RootTable.Columns(11).Visible = False
			Me.grdProducts.RootTable.Columns(10).Visible = False


			Me.grdProducts.RootTable.Columns(0).Width = 120
			Me.grdProducts.RootTable.Columns(4).Width = 150
			Me.grdProducts.RootTable.Columns(1).Width = 40
			Me.grdProducts.RootTable.Columns(3).Width = 100
			Me.grdProducts.RootTable.Columns(5).Width = 60
			Me.grdProducts.RootTable.Columns(6).Width = 100
			Me.grdProducts.RootTable.Columns(8).Width = 60
			Me.grdProducts.RootTable.Columns(9).Width = 80
			Me.grdProducts.RootTable.Columns(1).Caption = ""
			Me.grdProducts.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
			Me.grdProducts.RootTable.Columns(1).EditType = Janus.Windows.GridEX.EditType.CheckBox
			Me.grdProducts.RootTable.Columns(0).EditType = Janus.Windows.GridEX.EditType.NoEdit
			Me.grdProducts.RootTable.Columns(4).EditType = Janus.Windows.GridEX.EditType.NoEdit
			Me.grdProducts.RootTable.Columns(3).EditType = Janus.Windows.GridEX.EditType.NoEdit
			Me.grdProducts.RootTable.Columns(8).EditType = Janus.Windows.GridEX.EditType.NoEdit
			Me.grdProducts.RootTable.Columns(9).EditType = Janus.Windows.GridEX.EditType.NoEdit
			Me.grdProducts.RootTable.Columns(6).EditType = Janus.Windows.GridEX.EditType.Combo
			Me.grdProducts.RootTable.Columns(6).HasValueList = True
			Dim dv As DataView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.RetDiscTypeCBO.ToString), DataTable), "", "")
			' The value list maps "Discount Type ID" to "Discount Type Name" from the cached
			' RetDiscTypeCBO table, so changing the cell writes an ID.
			Me.grdProducts.RootTable.Columns(6).ValueList.PopulateValueList(dv, "Discount Type ID", "Discount Type Name")

			Me.grdProducts.RootTable.Columns(5).CellStyle.BackColor = gobjRequiredFieldtBKColor

			Call ApplyGridCaptions(Me.Name, grdProducts.Name, grdProducts, "")
			Me.grdProducts.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Column 0 is the day checkbox, column 1 is hidden and column 2 is the read-only day text. The
	''' grid has no scrollbars, record navigator or total row, so it is sized to show all days at
	''' once.
	''' </summary>
	Public Sub ApplyDaysGridSettings()
		Try
			Me.grdDaysSelection.RootTable.Columns(1).Visible = False
			Me.grdDaysSelection.RootTable.Columns(0).Width = 30
			Me.grdDaysSelection.RootTable.Columns(2).Width = 100
			' Each dictionary row for this form is named "grdDaysSelection.<caption>". The text
			' after the dot is matched against a column's current caption, and that column is then
			' relabeled. For example, "grdDaysSelection.Day" relabels the column captioned "Day".
			' A name with no dot makes index (1) throw, and the error is rethrown.
			Dim dvColProjectError As DataView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.DictionaryControls.ToString), DataTable), "[Form Name] = '" & EnumProjectForms.Discount.ToString & "' AND [Control Name] like 'grdDaysSelection%'", "")
			If Not (dvColProjectError Is Nothing) AndAlso dvColProjectError.Count <> 0 Then
				For intCount As Integer = 0 To dvColProjectError.Count - 1
					For Each col As Janus.Windows.GridEX.GridEXColumn In Me.grdDaysSelection.RootTable.Columns
						If col.Caption = dvColProjectError(intCount)(dvColProjectError.Table.Columns("Control Name").ColumnName).ToString.Split(CChar("."))(1) Then
							col.Caption = dvColProjectError(intCount)(dvColProjectError.Table.Columns(gstrSystemLanguage).ColumnName)
							col.HeaderStyle.Font = gobjDefaultFontSettingForLables
							' Only the first column whose caption matches is relabeled for each
							' dictionary row.
							Exit For
						End If
					Next
				Next
				' The input font is set only when localized rows exist.
				Me.grdDaysSelection.Font = gobjDefaultFontSettingForInput
			End If

			Me.grdDaysSelection.RootTable.Columns(0).Caption = ""
			Me.grdDaysSelection.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
			Me.grdDaysSelection.RootTable.Columns(0).EditType = Janus.Windows.GridEX.EditType.CheckBox
			Me.grdDaysSelection.RootTable.Columns(2).EditType = Janus.Windows.GridEX.EditType.NoEdit

			' days grid
			Me.grdDaysSelection.RecordNavigator = False
			Me.grdDaysSelection.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
			Me.grdDaysSelection.ScrollBars = Janus.Windows.GridEX.ScrollBars.None
			Me.grdDaysSelection.BorderStyle = Janus.Windows.GridEX.BorderStyle.Flat
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	Public Function funRemoveReserveChar(ByVal Txt As String) As String
		Try
			' Doubles every single quote so the text can sit inside a quoted SQL or filter
			' literal: Shop's becomes Shop''s. Start 1 with count -1 means all occurrences.
			Return Replace(Txt, "'", "''", 1, -1, CompareMethod.Text)
		Catch ex As Exception
			Throw ex
		End Try
	End Function

#End Region

	''' <summary>
	''' Binds the day list and calls RetrieveStructure before the settings method, because
	''' ApplyDaysGridSettings indexes columns that exist only after the structure is built.
	''' </summary>
	Private Sub PopulateDaysList()
		Dim days() As String = {DayOfWeek.Monday.ToString, DayOfWeek.Tuesday.ToString, _
				DayOfWeek.Wednesday.ToString, DayOfWeek.Thursday.ToString, DayOfWeek.Friday.ToString, _
				DayOfWeek.Saturday.ToString, DayOfWeek.Sunday.ToString}
		Try
			Dim dt As DataTable = New DAL.DiscountDAL().GetDaysList
			Me.grdDaysSelection.DataSource = dt
			Me.grdDaysSelection.RetrieveStructure()
			Me.ApplyDaysGridSettings()
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub

	Private Sub btnCloseShopList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseShopList.Click
		Try
			Me.grpShop.Visible = False
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub

	''' <summary>
	''' The shop, product and days lists are group panels shown over the form. The Select buttons
	''' show them, and the Close buttons or disabled buttons hide them.
	''' </summary>
	Private Sub btnSelectedShops_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectedShops.Click
		Try
			Me.grpShop.Visible = True
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub

	Private Sub btnSelectedProducts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectedProducts.Click
		Try
			Me.grpProducts.Visible = True
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub

	Private Sub btnSelectedDays_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectedDays.Click
		Try
			Me.grpDays.Visible = True
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub


	Private Sub btnCloseDaysList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseDaysList.Click
		Try
			Me.grpDays.Visible = False
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub

	''' <summary>
	''' The labels come from two dictionary texts split on '='. The lblPercentage entry supplies up
	''' to five amount captions by position, and the lblMultiTask entry supplies the second-box
	''' captions. With text "A=B=C=D=E", Flat_Price gets A, Percentage and Value_Discount get B,
	''' both quantity types get C, Unit_Discount gets D and Flat_Discount gets E. A text with fewer
	''' parts throws on indexing, and the error is shown as a message.
	''' </summary>
	Private Sub cboDiscountType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDiscountType.SelectedIndexChanged
		Try
			Dim DisType() As String
			Dim localCurrency() As String
			Dim dvLocalCurrency As DataView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.DictionaryControls.ToString), DataTable), "[Form Name]= 'frmDiscounts' AND [Control Name] = 'lblPercentage'", "")
			If dvLocalCurrency.Count > 0 Then
				localCurrency = Split(dvLocalCurrency(0)(gstrSystemLanguage).ToString(), "=")
			Else
				' With no dictionary row, the captions fall back to blanks so indexes 0 to 4
				' remain valid.
				ReDim localCurrency(4)
				localCurrency(0) = ""
				localCurrency(1) = ""
				localCurrency(2) = ""
				localCurrency(4) = ""
				localCurrency(3) = ""
			End If
			Dim dvMultiTask As DataView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.DictionaryControls.ToString), DataTable), "[Form Name]= 'frmDiscounts' AND [Control Name] = 'lblMultiTask'", "")
			If dvMultiTask.Count > 0 Then
				DisType = Split(dvMultiTask.Item(0)(gstrSystemLanguage).ToString(), "=")

			Else
				ReDim DisType(2)
				DisType(0) = ""
				DisType(1) = ""
			End If

			' The match uses the combo's display text against enum names passed through
			' funFilterReserveText, so combo items must read exactly as those converted names.
			Select Case Me.cboDiscountType.Text
				Case funFilterReserveText(EnumDiscountValue.Flat_Price.ToString).ToString
					Me.lblPercentage.Text = localCurrency(0)
					Me.txtMultiTask.Visible = False
					Me.lblMultiTask.Visible = False
					' Setting SelectedIndex raises cboChargeTo_SelectedIndexChanged, which also
					' toggles the product and sale options. Any grpProdContainer setting made
					' later in a case therefore takes precedence.
					Me.cboChargeTo.SelectedIndex = 1
					Me.cboChargeTo.Enabled = False
					' Types that hide the second box reset it to "0", so a stale quantity or value
					' is not saved with them.
					Me.txtMultiTask.Text = CStr(0)
				Case funFilterReserveText(EnumDiscountValue.Percentage.ToString).ToString
					Me.lblPercentage.Text = localCurrency(1)
					Me.txtMultiTask.Visible = False
					Me.lblMultiTask.Visible = False
					Me.cboChargeTo.Enabled = True
					Me.txtMultiTask.Text = CStr(0)
				Case funFilterReserveText(EnumDiscountValue.Qty_Disc_Percentage.ToString).ToString
					'For Quantity % discount type the shop get a % by selected price only
					Me.lblPercentage.Text = localCurrency(2)
					Me.lblMultiTask.Text = DisType(0)
					Me.txtMultiTask.Visible = True
					Me.lblMultiTask.Visible = True
					Me.cboChargeTo.SelectedIndex = 1
					Me.cboChargeTo.Enabled = False
					Me.grpProdContainer.Enabled = True
				Case funFilterReserveText(EnumDiscountValue.Qty_Disc_Value.ToString).ToString
					Me.lblPercentage.Text = localCurrency(2)
					Me.lblMultiTask.Text = DisType(2)
					Me.txtMultiTask.Visible = True
					Me.lblMultiTask.Visible = True
					Me.cboChargeTo.SelectedIndex = 1
					Me.cboChargeTo.Enabled = False
					Me.grpProdContainer.Enabled = True
				Case funFilterReserveText(EnumDiscountValue.Unit_Discount.ToString).ToString
					Me.lblPercentage.Text = localCurrency(3)
					Me.txtMultiTask.Visible = False
					Me.lblMultiTask.Visible = False
					Me.cboChargeTo.SelectedIndex = 1
					Me.cboChargeTo.Enabled = False
					Me.txtMultiTask.Text = CStr(0)
					Me.grpProdContainer.Enabled = True
				Case funFilterReserveText(EnumDiscountValue.Value_Discount.ToString).ToString
					Me.cboChargeTo.Enabled = False
					Me.lblPercentage.Text = localCurrency(1)
					Me.lblMultiTask.Text = DisType(1)
					Me.txtMultiTask.Visible = True
					Me.lblMultiTask.Visible = True
					' Value_Discount forces charge-to index 2 and then disables the product
					' criteria after the charge-to handler has run.
					Me.cboChargeTo.SelectedIndex = 2
					Me.cboChargeTo.Enabled = False
					Me.grpProdContainer.Enabled = False
				Case funFilterReserveText(EnumDiscountValue.Flat_Discount.ToString).ToString
					Me.lblPercentage.Text = localCurrency(4)
					Me.cboChargeTo.Enabled = True
					Me.txtMultiTask.Visible = False
					Me.lblMultiTask.Visible = False
					Me.txtMultiTask.Text = CStr(0)
				Case Else
					Me.lblPercentage.Text = localCurrency(0)
					Me.lblMultiTask.Text = DisType(0)
			End Select

			' Runs for every type, including unmatched text, so the product grid's discount-type
			' column follows the new selection.
			SetDiscounTypeINProductGrid()
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub

	Private Sub optSelectedProducts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSelectedProducts.CheckedChanged
		Try
			' CheckedChanged also fires when the option is unchecked, and that case is ignored.
			If optSelectedProducts.Checked = False Then Exit Sub
			If optSelectedProducts.Checked = True Then
				Me.btnSelectedProducts.Enabled = True
			End If
			' Clearing the product grid means products must be chosen again after this option is
			' selected.
			grdProducts.DataSource = Nothing
			Dim decDiscountPer As Long
			' Stores the combo's SelectedValue in the class-level intDiscountType.
			intDiscountType = Me.cboDiscountType.SelectedValue
			Dim dicTypeut As String = cboDiscountType.Text
			decDiscountPer = Val(txtDiscPer.Text)

		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub

	''' <summary>
	''' This only enables the button. Disabling comes from optAllShops, and the button's
	''' EnabledChanged handler then hides the shop panel.
	''' </summary>
	Private Sub optSelectedShops_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSelectedShops.CheckedChanged
		Try
			If Me.optSelectedShops.Checked = True Then
				Me.btnSelectedShops.Enabled = True
			End If
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub

	Private Sub optAllProducts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAllProducts.CheckedChanged
		Try
			Me.btnSelectedProducts.Enabled = False
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub

	Private Sub optAllShops_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAllShops.CheckedChanged
		Try
			Me.btnSelectedShops.Enabled = False
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub

	''' <summary>
	''' The days panel is hidden directly here, alongside disabling the button.
	''' </summary>
	Private Sub optAllDays_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAllDays.CheckedChanged
		Try

			Me.btnSelectedDays.Enabled = False

			Me.grpDays.Visible = False
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try

	End Sub

	Private Sub optSelectedDays_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSelectedDays.CheckedChanged
		Try
			If Me.optSelectedDays.Checked = True Then
				Me.btnSelectedDays.Enabled = True
			End If
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub

	''' <summary>
	''' Any disable, including from choosing all products, also closes an open product list.
	''' </summary>
	Private Sub btnSelectedProducts_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectedProducts.EnabledChanged
		Try
			If btnSelectedProducts.Enabled = False Then
				grpProducts.Visible = False
			End If
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub

	Private Sub btnSelectedShops_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectedShops.EnabledChanged
		Try
			If btnSelectedShops.Enabled = False Then
				grpShop.Visible = False
			End If
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub


	Private Sub grdAllRecords_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)

	End Sub

	Private Sub grdProducts_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdProducts.KeyPress
		' Escape in the product grid closes the product panel.
		If (e.KeyChar = Chr(Keys.Escape)) Then
			If grpProducts.Visible = True Then
				grpProducts.Visible = False
			End If
		End If
	End Sub


	''' <summary>
	''' All times disables both pickers and spans the server's current day from 12:00 AM to 11:59
	''' PM. The server date is used rather than the local clock. The value is built as text and
	''' parsed back with CDate, so it relies on the current culture reading that text.
	''' </summary>
	Private Sub chkAllTimes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAllTimes.CheckedChanged
		Try
			If Me.chkAllTimes.Checked Then
				Me.dtpStartTime.Enabled = False
				Me.dtpEndTime.Enabled = False
				Me.dtpStartTime.Value = CDate(CStr(DAL.CBOCollectionDAL.GetServerDateTime.Date) & " 12:00 AM")
				Me.dtpEndTime.Value = CDate(CStr(DAL.CBOCollectionDAL.GetServerDateTime.Date) & " 11:59 PM")
			Else
				Me.dtpStartTime.Enabled = True
				Me.dtpEndTime.Enabled = True
			End If
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub

	''' <summary>
	''' SelectedValue 1 enables the product criteria and disables the sale options, and 2 does the
	''' reverse. Any other value leaves both as they are. The test is on SelectedValue, not on the
	''' index.
	''' </summary>
	Private Sub cboChargeTo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboChargeTo.SelectedIndexChanged
		Try
			If Me.cboChargeTo.SelectedValue = 1 Then
				Me.grpProdContainer.Enabled = True
				Me.optAllSale.Enabled = False
				Me.optSelectedSale.Enabled = False
			ElseIf Me.cboChargeTo.SelectedValue = 2 Then
				Me.grpProdContainer.Enabled = False
				Me.optAllSale.Enabled = True
				Me.optSelectedSale.Enabled = True
			End If
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub

	Private Sub txtDiscPer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiscPer.TextChanged
		Try
			' Any non-numeric content clears the whole box, not just the last key: typing "12a"
			' leaves it empty, as does a lone "-".
			If IsNumeric(txtDiscPer.Text.Trim) = False Then
				txtDiscPer.Text = ""
			End If
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub

	Private Sub txtMultiTask_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMultiTask.TextChanged
		Try
			If IsNumeric(txtMultiTask.Text.Trim) = False Then
				txtMultiTask.Text = ""

			End If
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub

	Private Sub txtSortOrder_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSortOrder.TextChanged
		Try
			If IsNumeric(txtSortOrder.Text.Trim) = False Then
				txtSortOrder.Text = ""
			End If
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub

	Private Sub txtDiscPer_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiscPer.Validated
		Try
			' The cap applies only when the combo text is exactly "Percentage". Val reads the
			' leading number, so 100 is kept, while 150 is cleared and focus returns to the box.
			If cboDiscountType.Text = "Percentage" Then
				If Val(txtDiscPer.Text) > 100 Then
					txtDiscPer.Text = String.Empty
					txtDiscPer.Focus()
				End If
			End If
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub
	Private Sub txtMultiTask_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMultiTask.Validated
		Try
			' The cap applies only to the quantity percentage type, whose second box is a percentage.
			If cboDiscountType.Text = funFilterReserveText(EnumDiscountValue.Qty_Disc_Percentage.ToString).ToString Then
				' 100 is allowed. For example, 150 is cleared and focus goes back to the box.
				If Val(txtMultiTask.Text) > 100 Then
					txtMultiTask.Text = String.Empty
					txtMultiTask.Focus()
				End If
			End If
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub

	Private Sub grdAllRecords_FormattingRow_1(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)

	End Sub

	Private Sub grpShop_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grpShop.Enter

	End Sub

	''' <summary>
	''' Shows the product criteria panel. Nothing in this class hides it again.
	''' </summary>
	Private Sub btnProductsQriteria_Click(sender As Object, e As EventArgs) Handles btnProductsQriteria.Click
		Try
			grpProdCtrlContainer.Visible = True
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		End Try
	End Sub
End Class
