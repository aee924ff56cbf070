' Grid event handlers for the shop definition form. Picking a shop row in GrdAllRecords copies its
' cells, by fixed column position, into the detail controls and builds one caption for six header
' labels. Depending on the active tab, it then reloads dependent data through GetAllRecords, with
' the employee grid's SelectionChanged handler detached while that runs. Picking an employee row
' fills the employee controls and sets the user section to view or edit from column 10. The
' UpdatingCell handlers protect a flag column in the accounts and credit-card grids, and on the
' credit-card grid they also tie that flag to a percentage column.
Imports System.Drawing.Printing
Imports System.Xml.Serialization
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports System.Math
Imports DAL
Imports Utility.Utility

Partial Public Class frmDefShop
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Form Events/Functions/Methods"

    ''' <summary>
    ''' Copies the current GrdAllRecords row into the shop detail controls by column index (0 key, 1
    ''' name, 2 code, up to 48 display text), so any change to the grid's column order must be
    ''' matched here. Any exception in the body, such as a failed conversion, is caught and shown
    ''' through ShowErrorMessage, and the rest of the row is not loaded.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            'Populate the controls

            If GrdAllRecords.RowCount = 0 Then
                ' With no rows, the controls are cleared and the handler stops before any GetValue
                ' call is made against a missing row.
                ReSetControls("")
                Exit Sub
            End If

            ' A total row holds no shop, so selection is moved up one row to the last data row and
            ' nothing is loaded in this call.
            If GrdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                GrdAllRecords.Row = GrdAllRecords.Row - 1
                Exit Sub
            End If

            ' The key is kept in mintPkShopId; Convert.ToInt32 throws on non-numeric text, which
            ' ends the handler through the Catch.
            mintPkShopId = IIf(IsDBNull(GrdAllRecords.GetValue(0).ToString), 0, Convert.ToInt32(GrdAllRecords.GetValue(0).ToString))

            txtShopName.Text = IIf(IsDBNull(GrdAllRecords.GetValue(1).ToString), "", GrdAllRecords.GetValue(1).ToString)
            txtShopCode.Text = IIf(IsDBNull(GrdAllRecords.GetValue(2).ToString), "", GrdAllRecords.GetValue(2).ToString)
            txtAddress.Text = IIf(IsDBNull(GrdAllRecords.GetValue(3).ToString), "", GrdAllRecords.GetValue(3).ToString)
            ' City and group combos are matched by their text, while priority and type are matched
            ' by SelectedValue; there Val turns non-numeric text into 0.
            ddlShopCity.Text = IIf(IsDBNull(GrdAllRecords.GetValue(4).ToString), gstrComboZeroIndexString, GrdAllRecords.GetValue(4).ToString)
            ddlShopPriority.SelectedValue = IIf(IsDBNull(GrdAllRecords.GetValue(5).ToString), 0, CInt(Val(GrdAllRecords.GetValue(5).ToString)))
            ddlShopGroup.Text = IIf(IsDBNull(GrdAllRecords.GetValue(6).ToString), gstrComboZeroIndexString, GrdAllRecords.GetValue(6).ToString)
            ddlShopType.SelectedValue = IIf(IsDBNull(GrdAllRecords.GetValue(7).ToString), 0, CInt(Val(GrdAllRecords.GetValue(7).ToString)))
            ' When the cell holds no valid date, the picker shows the server's current date but is
            ' left unchecked to mean "no date"; a real date is shown checked. The closing date
            ' below follows the same rule.
            If IsDate(GrdAllRecords.GetValue(8).ToString) = False Then
                dtpShopOpeningDate.Text = CBOCollectionDAL.GetServerDateTime().Date
                dtpShopOpeningDate.Checked = False
            Else
                dtpShopOpeningDate.Text = CDate(GrdAllRecords.GetValue(8).ToString)
                dtpShopOpeningDate.Checked = True
            End If

            If IsDate(GrdAllRecords.GetValue(9).ToString) = False Then
                dtpShopClosingDate.Text = CBOCollectionDAL.GetServerDateTime().Date
                dtpShopClosingDate.Checked = False
            Else
                dtpShopClosingDate.Text = CDate(GrdAllRecords.GetValue(9).ToString)
                dtpShopClosingDate.Checked = True
            End If

            txtShopEmail.Text = IIf(IsDBNull(GrdAllRecords.GetValue(10).ToString), "", GrdAllRecords.GetValue(10).ToString)
            txtShopPhone1.Text = IIf(IsDBNull(GrdAllRecords.GetValue(11).ToString), "", GrdAllRecords.GetValue(11).ToString)
            txtShopPhone2.Text = IIf(IsDBNull(GrdAllRecords.GetValue(12).ToString), "", GrdAllRecords.GetValue(12).ToString)
            txtShopSortOrder.Text = IIf(IsDBNull(GrdAllRecords.GetValue(13).ToString), "", GrdAllRecords.GetValue(13).ToString)
            txtShopComments.Text = IIf(IsDBNull(GrdAllRecords.GetValue(14).ToString), "", GrdAllRecords.GetValue(14).ToString)

            ' Flag columns are read as text compared with "TRUE" ignoring case, so empty or any
            ' other text gives False.
            mblnIsReplecatedShop = IIf(GrdAllRecords.GetValue(15).ToString.ToUpper() = "TRUE", True, False)

            ' Here IsDBNull is tested on the raw value, so a DBNull cell shows "0".
            txtSTNNo.Text = IIf(IsDBNull(GrdAllRecords.GetValue(16)), "0", GrdAllRecords.GetValue(16).ToString)
            chkPrintSTNNo.Checked = IIf(GrdAllRecords.GetValue(17).ToString.ToUpper() = "TRUE", True, False)
            txtNTNNo.Text = IIf(IsDBNull(GrdAllRecords.GetValue(18).ToString), "", GrdAllRecords.GetValue(18).ToString)
            chkPrintNTNNo.Checked = IIf(GrdAllRecords.GetValue(19).ToString.ToUpper() = "TRUE", True, False)
            txtSTPercentage.Text = IIf(IsDBNull(GrdAllRecords.GetValue(20)), "0", GrdAllRecords.GetValue(20).ToString)
            chkSaleTaxApplicable.Checked = IIf(GrdAllRecords.GetValue(21).ToString.ToUpper() = "TRUE", True, False)
            txtITPercentage.Text = IIf(IsDBNull(GrdAllRecords.GetValue(22)), "0", GrdAllRecords.GetValue(22).ToString)
            txtShopMembershipCode.Text = IIf(IsDBNull(GrdAllRecords.GetValue(23).ToString), 0, GrdAllRecords.GetValue(23).ToString)
            ' The membership code can be typed only while it is blank; once a stored code is
            ' loaded the box is locked.
            If txtShopMembershipCode.Text.Trim = "" Then
                txtShopMembershipCode.Enabled = True
            Else
                txtShopMembershipCode.Enabled = False
            End If

            ' Only the value "2" in column 24 selects company-owned; any other value, including
            ' empty, selects franchised.
            If GrdAllRecords.GetValue(24).ToString = "2" Then
                optCompanyOwned.Checked = True
            Else
                optFranchised.Checked = True
            End If
            ' These columns are read out of order (27, 26, 30, 39, 40, then 43 to 47), following
            ' grid positions rather than the layout of the form.
            chkPhyAuditImplementation.Checked = IIf(GrdAllRecords.GetValue(27).ToString.ToUpper() = "TRUE", True, False)
            chkNewItemInSTR.Checked = IIf(GrdAllRecords.GetValue(26).ToString.ToUpper() = "TRUE", True, False)
            chkAllowShopAutoClosing.Checked = IIf(GrdAllRecords.GetValue(30).ToString.ToUpper() = "TRUE", True, False)
            chkIntegratedWithGL.Checked = IIf(GrdAllRecords.GetValue(39).ToString.ToUpper() = "TRUE", True, False)
            uichkShopBasedVAT.Checked = IIf(GrdAllRecords.GetValue(40).ToString.ToUpper() = "TRUE", True, False)

            chkSubtractCustomerDiscount.Checked = IIf(GrdAllRecords.GetValue(43).ToString.ToUpper() = "TRUE", True, False)
            chkSubtractUnitDiscount.Checked = IIf(GrdAllRecords.GetValue(44).ToString.ToUpper() = "TRUE", True, False)
            chkSubtractMarketingDiscount.Checked = IIf(GrdAllRecords.GetValue(45).ToString.ToUpper() = "TRUE", True, False)
            chkSubtractAdjustmentDiscount.Checked = IIf(GrdAllRecords.GetValue(46).ToString.ToUpper() = "TRUE", True, False)
            chkDiscountTAGPrice.Checked = IIf(GrdAllRecords.GetValue(47).ToString.ToUpper() = "TRUE", True, False)

            txtVATPercentage.Text = IIf(IsDBNull(GrdAllRecords.GetValue(41).ToString), "", GrdAllRecords.GetValue(41).ToString)
            ' A null or empty column 42 selects the first list entry if the list has any;
            ' otherwise the entry whose value equals the number in the cell is selected.
            If IsDBNull(GrdAllRecords.GetValue(42)) OrElse (GrdAllRecords.GetValue(42).ToString = "") Then
                If ddlPriceIncludesVAT.Items.Count > 0 Then ddlPriceIncludesVAT.SelectedIndex = 0
            Else
                ddlPriceIncludesVAT.SelectedValue = CInt(Val(GrdAllRecords.GetValue(42).ToString))
            End If

            Dim PoldisplayText As String

            PoldisplayText = GrdAllRecords.GetValue(48).ToString
            ' The display text holds two lines split on "~", e.g. "Line A~Line B"; with no "~"
            ' the second box is cleared, and parts after a second "~" are dropped.
            Dim str As String() = PoldisplayText.Split(New [Char]() {"~"c})
            If str.Length > 1 Then
                txt_Poldisplay1.Text = str(0).ToString
                txt_Poldisplay2.Text = str(1).ToString
            Else
                txt_Poldisplay1.Text = str(0).ToString
                txt_Poldisplay2.Text = ""
            End If


            ' An empty column 38 gives 0 minutes; otherwise CDec converts the cell and throws on
            ' text that is not numeric.
            If GrdAllRecords.GetValue(38).ToString = "" Then
                txtMins.Value = 0
            Else
                txtMins.Value = CDec(GrdAllRecords.GetValue(38))

            End If
            chkAllowWholeSales.Checked = IIf(GrdAllRecords.GetValue(29).ToString.ToUpper() = "TRUE", True, False)

            chkEnableMemberCardSecurity.Checked = IIf(GrdAllRecords.GetValue(28).ToString.ToUpper() = "TRUE", True, False)

            '---------------------------Modified 01-2010
            txtGLSale.Text = IIf(IsDBNull(GrdAllRecords.GetValue(31).ToString), "", GrdAllRecords.GetValue(31).ToString)
            ' Each account control's validating routine is called directly after its code is
            ' assigned, so it processes the new code as though the user had just left the field.
            txtGLSale.txtACName_Validating(Nothing, Nothing)
            txtGLExpense.Text = IIf(IsDBNull(GrdAllRecords.GetValue(32).ToString), "", GrdAllRecords.GetValue(32).ToString)
            txtGLExpense.txtACName_Validating(Nothing, Nothing)
            txtGLPhyAuditExpense.Text = IIf(IsDBNull(GrdAllRecords.GetValue(33).ToString), "", GrdAllRecords.GetValue(33).ToString)
            txtGLPhyAuditExpense.txtACName_Validating(Nothing, Nothing)
            txtGLCashInHand.Text = IIf(IsDBNull(GrdAllRecords.GetValue(34).ToString), "", GrdAllRecords.GetValue(34).ToString)
            txtGLCashInHand.txtACName_Validating(Nothing, Nothing)
            txtGLCOGS.Text = IIf(IsDBNull(GrdAllRecords.GetValue(35).ToString), "", GrdAllRecords.GetValue(35).ToString)
            txtGLCOGS.txtACName_Validating(Nothing, Nothing)
            txtGLCrCardReceived.Text = IIf(IsDBNull(GrdAllRecords.GetValue(36).ToString), "", GrdAllRecords.GetValue(36).ToString)
            txtGLCrCardReceived.txtACName_Validating(Nothing, Nothing)
            txtGLShop.Text = IIf(IsDBNull(GrdAllRecords.GetValue(37).ToString), "", GrdAllRecords.GetValue(37).ToString)
            '---------------------------End of Modififation 01-2010


            '''''''''''For Current Trans Info Show
            Dim strShopInfoText As String = ""
            ' For example, name "Main Mall" and code "S01" on a company-owned shop give "Main Mall
            ' (S01)      (" followed by optCompanyOwned's caption and ")".
            strShopInfoText = txtShopName.Text & "  " & "(" & txtShopCode.Text & ")" & "      " & "(" & IIf(optCompanyOwned.Checked, optCompanyOwned.Text, optFranchised.Text) & ")"
            ' A new Font is created only when a label's size is not already 18, so repeated
            ' selections do not keep replacing fonts.
            If lblShopInfo1.Font.Size <> 18 Then lblShopInfo1.Font = New Font(lblShopInfo1.Font.FontFamily, 18, lblShopInfo1.Font.Style, lblShopInfo1.Font.Unit)
            If lblShopInfo2.Font.Size <> 18 Then lblShopInfo2.Font = New Font(lblShopInfo2.Font.FontFamily, 18, lblShopInfo2.Font.Style, lblShopInfo2.Font.Unit)
            If lblShopInfo3.Font.Size <> 18 Then lblShopInfo3.Font = New Font(lblShopInfo3.Font.FontFamily, 18, lblShopInfo3.Font.Style, lblShopInfo3.Font.Unit)
            If lblShopInfo4.Font.Size <> 18 Then lblShopInfo4.Font = New Font(lblShopInfo4.Font.FontFamily, 18, lblShopInfo4.Font.Style, lblShopInfo4.Font.Unit)
            If lblShopInfo5.Font.Size <> 18 Then lblShopInfo5.Font = New Font(lblShopInfo5.Font.FontFamily, 18, lblShopInfo5.Font.Style, lblShopInfo5.Font.Unit)
            If lblShopInfo6.Font.Size <> 18 Then lblShopInfo6.Font = New Font(lblShopInfo1.Font.FontFamily, 18, lblShopInfo1.Font.Style, lblShopInfo1.Font.Unit)
            lblShopInfo1.Text = strShopInfoText
            lblShopInfo2.Text = strShopInfoText
            lblShopInfo3.Text = strShopInfoText
            lblShopInfo4.Text = strShopInfoText
            lblShopInfo5.Text = strShopInfoText
            lblShopInfo6.Text = strShopInfoText
            '''''''''''End of FOr Current Trans Info Show


            mblnIsAnyShopSelected = True


            ' This button is shown only when column 15 marks the shop as replicated.
            btnMakeShopNRepl.Visible = mblnIsReplecatedShop


            ' EditDetail security is applied for section 0 first, before any tab-specific security
            ' below.
            ApplySecurity(EnumDataMode.EditDetail, 0)
            ' Tabs 0 and 6 need no reload; every other tab refetches its dependent data for the
            ' newly selected shop.
            If TabShop.SelectedIndex <> 6 And TabShop.SelectedIndex <> 0 Then
                ' The employee handler is detached so that refilling grdShopEmployees during
                ' GetAllRecords does not run its SelectionChanged for each intermediate row; it is
                ' attached again after the reload.
                RemoveHandler grdShopEmployees.SelectionChanged, AddressOf grdShopEmployees_SelectionChanged
                ' Tab 3 loads in EditDetail mode and then gets EditDetail security for franchised
                ' shops but Edit security for company-owned shops.
                If TabShop.SelectedIndex = 3 Then
                    GetAllRecords(EnumDataMode.EditDetail.ToString)
                    If optFranchised.Checked = True Then
                        ApplySecurity(EnumDataMode.EditDetail, 3)
                    Else
                        ApplySecurity(EnumDataMode.Edit, 3)
                    End If
                Else
                    GetAllRecords("")
                End If
                If TabShop.SelectedIndex = 1 Then
                    ' On tab 1 the save handler is invoked with btnCancel as sender, so what
                    ' happens to that tab's controls depends on how btnSave_Click treats that
                    ' sender.
                    btnSave_Click(btnCancel, e)
                End If

                AddHandler grdShopEmployees.SelectionChanged, AddressOf grdShopEmployees_SelectionChanged
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Fills the employee controls from the current grdShopEmployees row (0 key, 2 name, 3 code, 4
    ''' type, 5 salary, 6 and 7 dates, 8 sales-person flag, 10 user) and sets the user section's
    ''' security.
    ''' </summary>
    Private Sub grdShopEmployees_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdShopEmployees.SelectionChanged
        Try
            If grdShopEmployees.RowCount = 0 Then
                ' An empty employee grid clears the controls through the same ReSetControls("")
                ' call used for the shop grid.
                ReSetControls("")
                Exit Sub
            End If

            If grdShopEmployees.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                grdShopEmployees.Row = grdShopEmployees.Row - 1
                Exit Sub
            End If


            mintPkShopEmployeeID = IIf(IsDBNull(grdShopEmployees.GetValue(0).ToString), 0, Convert.ToInt32(grdShopEmployees.GetValue(0).ToString))


            txtShopEmployeeName.Text = IIf(IsDBNull(grdShopEmployees.GetValue(2).ToString), "", grdShopEmployees.GetValue(2).ToString)
            txtShopEmployeeCode.Text = IIf(IsDBNull(grdShopEmployees.GetValue(3).ToString), "", grdShopEmployees.GetValue(3).ToString)
            txtEmployeeSalary.Text = IIf(IsDBNull(grdShopEmployees.GetValue(5).ToString), 0, grdShopEmployees.GetValue(5).ToString)
            ddlEmployeeType.Text = IIf(IsDBNull(grdShopEmployees.GetValue(4).ToString), gstrComboZeroIndexString, grdShopEmployees.GetValue(4).ToString)
            ' Start and end dates follow the shop-date rule: show the server date unchecked when
            ' the cell is not a valid date, otherwise show the stored date checked.
            If IsDate(grdShopEmployees.GetValue(6).ToString) = False Then
                dtpEmployeeStartDate.Text = CBOCollectionDAL.GetServerDateTime().Date
                dtpEmployeeStartDate.Checked = False
            Else
                dtpEmployeeStartDate.Text = CDate(grdShopEmployees.GetValue(6).ToString)
                dtpEmployeeStartDate.Checked = True
            End If

            If IsDate(grdShopEmployees.GetValue(7).ToString) = False Then
                dtpEmployeeEndDate.Text = CBOCollectionDAL.GetServerDateTime().Date
                dtpEmployeeEndDate.Checked = False
            Else
                dtpEmployeeEndDate.Text = CDate(grdShopEmployees.GetValue(7).ToString)
                dtpEmployeeEndDate.Checked = True
            End If

            ' Unlike the shop flags, the sales-person flag is true only when the text is "1".
            chkSetAsSalesPerson.Checked = IIf(grdShopEmployees.GetValue(8).ToString.ToUpper() = "1", True, False)

            ''''''''''''''USER SECURITY''''''''''''''''''
            If IIf(UCase("" & grdShopEmployees.GetValue(10).ToString) = "READONLY", True, False) = True Then
                ApplySecurity(EnumDataMode.View, 1)
            Else
                ApplySecurity(EnumDataMode.EditDetail, 1)
            End If
            Try
                ' The same column 10 is read as a user id through Val, so "READONLY" gives 0. If
                ' reading the cell or setting the value throws, for example when the cell value is
                ' Nothing, the first user entry is selected instead.
                cmbUser.SelectedValue = CInt(Val(grdShopEmployees.GetRow.Cells(10).Value.ToString))
            Catch ex As Exception
                cmbUser.SelectedIndex = 0
            End Try
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' On the accounts grid, the column 3 flag cannot be cleared once it is True while column 6 is
    ''' also True; the edit is reverted to its initial value. For example, initial True with column
    ''' 6 True stays True, while initial False accepts any change.
    ''' </summary>
    Private Sub grdShopAccounts_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles grdShopAccounts.UpdatingCell
        If e.Column.Index = 3 Then
            If CBool(e.InitialValue) And CBool(grdShopAccounts.GetRow.Cells(6).Value) Then
                e.Value = e.InitialValue
            End If
        End If
    End Sub


    ''' <summary>
    ''' On the credit-card grid, column 3 is guarded by column 7 the same way. Column 5 is a
    ''' percentage that drives the column 3 flag: 150 is reverted and the flag set to 0; 0, blank or
    ''' non-numeric text (Val gives 0) is stored as DBNull and the flag set to 0; a value such as
    ''' 2.5 is kept and the flag set to 1.
    ''' </summary>
    Private Sub grdShopCreditCards_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles grdShopCreditCards.UpdatingCell
        If e.Column.Index = 3 Then
            If CBool(e.InitialValue) And CBool(grdShopCreditCards.GetRow.Cells(7).Value) Then
                e.Value = e.InitialValue
            End If
        ElseIf e.Column.Index = 5 Then
            If Val("" & e.Value) > 100 Then
                e.Value = e.InitialValue
                grdShopCreditCards.GetRow.Cells(3).Value = 0
            ElseIf Val("" & e.Value) = 0 Then
                e.Value = DBNull.Value
                grdShopCreditCards.GetRow.Cells(3).Value = 0
            Else
                grdShopCreditCards.GetRow.Cells(3).Value = 1
            End If

        End If
    End Sub
#End Region

End Class
