' Lets the user pick which dashboard statistics are shown and in what sort order. Each statistic
' is a check box or option button paired with a sort-order text box, and control Tags name the
' stored configuration keys. On Load the form fetches its security control list, fills the
' controls from the stored settings via DisplayRecord, then enables the Update button only when
' security allows it. Update, reached from the Update button or Ctrl+U, walks the whole control
' tree, builds one SystemConfiguration per input control into a shared list, hands it to the DAL,
' then rereads the store. The button handler clears the working model object after every click.
Imports Utility.Modules
Imports Utility
Imports Model

Public Class frmDashBoardConfiguration
    Implements IGeneral

#Region ""

    ''' <summary>
    ''' Names of controls the security layer allows on this form, keyed by control name. It is
    ''' filled on Load before ReSetControls reads it, so ReSetControls must not run earlier.
    ''' </summary>
    Dim mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Working model object. FillModelLocal replaces it for every control visited, Update passes
    ''' the last one to the DAL, and the button handler sets it to Nothing after each click.
    ''' </summary>
    Dim mobjSysConfg As SystemConfiguration
    ''' <summary>
    ''' Collects the models FillModelLocal builds across all recursion levels. It lives across
    ''' calls, so Update clears it first.
    ''' </summary>
    Dim objModelArray As New ArrayList
    Dim BlnIntgValidation As Boolean = True

#End Region

#Region "Form Events"
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Return True
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        ' Every data button is disabled, which leaves btnUpdate as the only way to store changes
        ' and the only button that depends on security.
        btnFirst.Enabled = False
        btnNext.Enabled = False
        btnPrevious.Enabled = False
        btnLast.Enabled = False
        btnSave.Enabled = False
        btnDelete.Enabled = False
        btnNew.Enabled = False
        btnCancel.Enabled = False
        ' The NameValueCollection indexer returns Nothing for an absent key, so Update stays
        ' disabled unless the security list names btnUpdate.
        If mobjControlList("btnUpdate") Is Nothing Then
            btnUpdate.Enabled = False
        Else
            btnUpdate.Enabled = True
        End If
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons

    End Sub

    ''' <summary>
    ''' Saves every statistic's tick and sort order (FillModelLocal over the whole screen) and shows
    ''' the stored values again.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            ' Starts at Yes so that, with save confirmations switched off, the update goes ahead
            ' without asking.
            Dim objResult As DialogResult = DialogResult.Yes
            If gblnShowSaveConfirmationMessages Then objResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
            ' Declining the prompt returns False and writes nothing.
            If objResult <> DialogResult.Yes Then Return False
            ' Without this, entries from an earlier update would stay in the list and be sent
            ' again alongside the new ones.
            objModelArray.Clear()
            FillModelLocal(Me)
            ' The DAL gets the last model built, which carries the full list in
            ' SELECTEDRECORD_ARRAYLIST. If the DAL returns False, execution falls through and the
            ' function returns the default False without reloading.
            If New DAL.DashboardConfigurationDAL().Update(mobjSysConfg) Then
                If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                ' Rereading the store makes the screen show what was actually saved rather than
                ' what was typed.
                DisplayRecord()
                Return True
            End If
        Catch ex As Exception
            ' Rethrown so the caller reports it; the button handler shows the message and still
            ' clears mobjSysConfg in its Finally block.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Depth-first walk in which a container's children are handled before the container itself is
    ''' checked, so every TextBox, CheckBox and RadioButton anywhere on the form lands in
    ''' objModelArray, named by its Tag. Text boxes go to the SortOrder column and tick controls to
    ''' the Value column; other control types add nothing.
    ''' </summary>
    Private Sub FillModelLocal(ByVal obj As Control)
        Dim i As Control
        Dim chk As CheckBox
        Dim rdo As RadioButton
        For Each i In obj.Controls()
            If i.HasChildren Then
                ' The recursive call also sets SELECTEDRECORD_ARRAYLIST on its own last model, but
                ' only the outermost call's final assignment reaches Update.
                FillModelLocal(i)
            End If
            ' A new model is created for every control visited, including ones that match no
            ' branch, so after the loop mobjSysConfg holds whatever the last control produced.
            mobjSysConfg = New SystemConfiguration
            If TypeOf (i) Is TextBox Then
                mobjSysConfg.Config_Name = i.Tag
                ' Single quotes are doubled, the escaping used inside SQL string literals; a text
                ' of 2'5 is stored as 2''5.
                mobjSysConfg.Config_Value = Replace(i.Text, "'", "''")
                mobjSysConfg.Saved_In = "SortOrder"
                objModelArray.Add(mobjSysConfg)
            ElseIf TypeOf (i) Is CheckBox Then
                chk = CType(i, CheckBox)
                mobjSysConfg.Config_Name = chk.Tag
                ' The Boolean Checked state becomes the value. Within an option group only the
                ' selected button contributes True.
                mobjSysConfg.Config_Value = chk.Checked
                mobjSysConfg.Saved_In = "Value"
                objModelArray.Add(mobjSysConfg)
            ElseIf TypeOf (i) Is RadioButton Then
                rdo = CType(i, RadioButton)
                mobjSysConfg.Config_Name = rdo.Tag
                mobjSysConfg.Config_Value = rdo.Checked
                mobjSysConfg.Saved_In = "Value"
                objModelArray.Add(mobjSysConfg)
            End If
        Next
        ' The last model built at this level receives the shared list, and Update passes that
        ' object to the DAL.
        mobjSysConfg.SELECTEDRECORD_ARRAYLIST = objModelArray
    End Sub

    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+U runs Update only while the button is enabled, so the keyboard obeys the same
            ' security rule as the mouse. Errors are shown rather than escaping the key event.
            If e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then
                    Me.Update()
                    Exit Sub
                End If
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
        End Try
    End Sub

    Private Sub DisplayRecord()
        Dim dv As DataView
        Try
            dv = GetDashboardConfiguration()

            ' Each pair is read from the row whose Key equals the tick control's Tag: column 1
            ' gives Checked and column 2 the sort text. If no row matches, the controls keep their
            ' current state. For example, a row with Value True and SortOrder 3.00 ticks chkMaster
            ' and puts 3.00 in txtMasterSort.
            dv.RowFilter = "Key = '" & chkMaster.Tag.ToString() & "'"
            ' Saving names each sort row by the text box's own Tag, while this reads the sort text
            ' from the tick control's row, so a pair must share a Tag for a saved order to
            ' reappear.
            If dv.Count <> 0 Then chkMaster.Checked = CBool(dv(0).Item(1)) : txtMasterSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkMasterCustomers.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkMasterCustomers.Checked = CBool(dv(0).Item(1)) : txtNoOfCustomersSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkMasterSuppliers.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkMasterSuppliers.Checked = CBool(dv(0).Item(1)) : txtNoOfSuppliersSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkMasterProducts.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkMasterProducts.Checked = CBool(dv(0).Item(1)) : txtNoOfProductsSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkMasterSKUs.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkMasterSKUs.Checked = CBool(dv(0).Item(1)) : txtNoOfSKUsSort.Text = CStr(dv(0).Item(2))

            dv.RowFilter = "Key = '" & chkSales.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkSales.Checked = CBool(dv(0).Item(1)) : txtSalesSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkSalesBestProducts.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkSalesBestProducts.Checked = CBool(dv(0).Item(1)) : txtBestProductsSalesSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkSalesLastWeekSale.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkSalesLastWeekSale.Checked = CBool(dv(0).Item(1)) : txtLastWeekSalesSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkSalesLastMonthSales.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkSalesLastMonthSales.Checked = CBool(dv(0).Item(1)) : txtLastMonthSalesSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkSalesBestSaleShop.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkSalesBestSaleShop.Checked = CBool(dv(0).Item(1)) : txtBestSalesShopSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkSalesWeeklySalesGraph.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkSalesWeeklySalesGraph.Checked = CBool(dv(0).Item(1)) : txtWeeklySalesGraphSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkSalesMonthlySalesGraph.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkSalesMonthlySalesGraph.Checked = CBool(dv(0).Item(1)) : txtMonthlySalesGraphSort.Text = CStr(dv(0).Item(2))

            dv.RowFilter = "Key = '" & chkPurchase.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkPurchase.Checked = CBool(dv(0).Item(1)) : txtPurchaseSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkPurchaseBestProducts.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkPurchaseBestProducts.Checked = CBool(dv(0).Item(1)) : txtBestProductsPurchaseSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkPurchaseLastWeekPurchase.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkPurchaseLastWeekPurchase.Checked = CBool(dv(0).Item(1)) : txtLastWeekPurchaseSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkPurchaseLastMonthPurchase.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkPurchaseLastMonthPurchase.Checked = CBool(dv(0).Item(1)) : txtLastMonthPurchaseSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkPurchaseBestPurchaseShop.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkPurchaseBestPurchaseShop.Checked = CBool(dv(0).Item(1)) : txtBestPurchaseShopSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkPurchaseWeeklyPurchaseGraph.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkPurchaseWeeklyPurchaseGraph.Checked = CBool(dv(0).Item(1)) : txtWeeklyPurchaseGraphSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkPurchaseMonthlyPurchaseGraph.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkPurchaseMonthlyPurchaseGraph.Checked = CBool(dv(0).Item(1)) : txtMonthlyPurchaseGraphSort.Text = CStr(dv(0).Item(2))

            dv.RowFilter = "Key = '" & chkInventory.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkInventory.Checked = CBool(dv(0).Item(1)) : txtInventorySort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkInventoryTotalInventory.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkInventoryTotalInventory.Checked = CBool(dv(0).Item(1)) : txtTotalInventorySort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkInventoryAtCost.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkInventoryAtCost.Checked = CBool(dv(0).Item(1)) : txtInventoryAtCostSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkInventoryAtRetail.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkInventoryAtRetail.Checked = CBool(dv(0).Item(1)) : txtInventoryAtRetailSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkInventoryTurns.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkInventoryTurns.Checked = CBool(dv(0).Item(1)) : txtInventoryTurnsSort.Text = CStr(dv(0).Item(2))
            ' Option buttons use the same lookup, each with its own row and its own sort text box.
            dv.RowFilter = "Key = '" & optInventoryTurnMonth.Tag.ToString() & "'"
            If dv.Count <> 0 Then optInventoryTurnMonth.Checked = CBool(dv(0).Item(1)) : txtInventoryTurnsMonthSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & optInventoryTurnQuarter.Tag.ToString() & "'"
            If dv.Count <> 0 Then optInventoryTurnQuarter.Checked = CBool(dv(0).Item(1)) : txtInventoryTurnsQuarterSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & optInventoryTurnYear.Tag.ToString() & "'"
            If dv.Count <> 0 Then optInventoryTurnYear.Checked = CBool(dv(0).Item(1)) : txtInventoryTrunsYearSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkSalesToStockRatio.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkSalesToStockRatio.Checked = CBool(dv(0).Item(1)) : txtSalesToStockRatioSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & optRatioMonth.Tag.ToString() & "'"
            If dv.Count <> 0 Then optRatioMonth.Checked = CBool(dv(0).Item(1)) : txtRatioMonthSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & optRatioQuarter.Tag.ToString() & "'"
            If dv.Count <> 0 Then optRatioQuarter.Checked = CBool(dv(0).Item(1)) : txtRatioQuarterSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & optRatioYear.Tag.ToString() & "'"
            If dv.Count <> 0 Then optRatioYear.Checked = CBool(dv(0).Item(1)) : txtRatioYearSort.Text = CStr(dv(0).Item(2))

            dv.RowFilter = "Key = '" & chkAccounts.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkAccounts.Checked = CBool(dv(0).Item(1)) : txtAccountSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkAccountsPayables.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkAccountsPayables.Checked = CBool(dv(0).Item(1)) : txtPayablesSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkAccountsReceivables.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkAccountsReceivables.Checked = CBool(dv(0).Item(1)) : txtReceivablesSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkAccountsCreditCardReceivables.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkAccountsCreditCardReceivables.Checked = CBool(dv(0).Item(1)) : txtCreditCardSort.Text = CStr(dv(0).Item(2))

            dv.RowFilter = "Key = '" & chkCustomerClub.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkCustomerClub.Checked = CBool(dv(0).Item(1)) : txtCustomerClubSort.Text = CStr(dv(0).Item(2))
            dv.RowFilter = "Key = '" & chkCustomerClubBestCustomers.Tag.ToString() & "'"
            If dv.Count <> 0 Then chkCustomerClubBestCustomers.Checked = CBool(dv(0).Item(1)) : txtBestCustomersSort.Text = CStr(dv(0).Item(2))

        Catch Ex As Exception
            ' Rethrown to the caller: Load lets it escape, while the button handler shows it as a
            ' message.
            Throw Ex
        End Try
    End Sub
    Private Sub frmSystemConfiguration_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Same shortcuts as frmDefCity_KeyDown but without a Try block, so an exception from
        ' Update here leaves the key event.
        If e.Control And e.KeyCode = Keys.U Then
            If btnUpdate.Enabled = True Then
                Me.Update()
            End If
        ElseIf e.Control And e.KeyCode = Keys.E Then

        ElseIf e.Control And e.KeyCode = Keys.X Then
            If btnExit.Enabled = True Then
                Me.Close()
            End If
        End If
    End Sub
    Private Sub frmSystemConfiguration_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The security list must be loaded before ReSetControls reads it. DisplayRecord runs first
        ' so the controls show stored values when the form appears.
        mobjControlList = GetFormSecurityControls(Me.Name)
        FillCombos()
        DisplayRecord()
        ReSetControls()
    End Sub

    Private Sub frmSystemConfiguration_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub

    ''' <summary>
    ''' One handler serves all six buttons and dispatches on the sender's Name; any exception is
    ''' shown as a message.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnSave.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Try
            Dim btn As Button = CType(sender, Button)
            Select Case btn.Name
                Case btnNew.Name
                    ReSetControls()

                Case btnSave.Name
                    Save()

                Case btnUpdate.Name
                    Update()

                Case btnDelete.Name
                    Delete()

                Case btnCancel.Name
                    ' Cancel drops unsaved edits by reloading the stored values.
                    DisplayRecord()

                Case btnExit.Name
                    Me.Close()

            End Select
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Runs after every click, success or failure, so the next Update builds its models
            ' from scratch.
            mobjSysConfg = Nothing
        End Try
    End Sub
    ''' <summary>The stored dashboard settings: Key, Value (ticked) and SortOrder.</summary>
    Public Shared Function GetDashboardConfiguration() As DataView
        ' Each call queries the store through a new DAL instance and returns that table's
        ' DefaultView, so a RowFilter the caller sets affects only this fresh view.
        Return New DAL.DashboardConfigurationDAL().GetAll().DefaultView
    End Function

    ''' <summary>
    ''' On leaving any sort box, its text is normalised to a number with two decimals and group
    ''' separators under the current culture.
    ''' </summary>
    Private Sub txtMasterSort_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPurchaseSort.Leave, txtBestProductsPurchaseSort.Leave, txtInventorySort.Leave, txtCustomerClubSort.Leave, txtAccountSort.Leave, txtSalesToStockRatioSort.Leave, txtLastMonthPurchaseSort.Leave, txtLastWeekPurchaseSort.Leave, txtBestCustomersSort.Leave, txtBestPurchaseShopSort.Leave, txtWeeklyPurchaseGraphSort.Leave, txtMonthlyPurchaseGraphSort.Leave, txtCreditCardSort.Leave, txtPayablesSort.Leave, txtReceivablesSort.Leave, txtInventoryAtCostSort.Leave, txtRatioYearSort.Leave, txtRatioQuarterSort.Leave, txtRatioMonthSort.Leave, txtInventoryTurnsQuarterSort.Leave, txtInventoryTurnsMonthSort.Leave, txtInventoryTrunsYearSort.Leave, txtInventoryTurnsSort.Leave, txtInventoryAtRetailSort.Leave, txtSalesSort.Leave, txtTotalInventorySort.Leave, txtBestSalesShopSort.Leave, txtLastMonthSalesSort.Leave, txtLastWeekSalesSort.Leave, txtBestProductsSalesSort.Leave, txtMonthlySalesGraphSort.Leave, txtWeeklySalesGraphSort.Leave, txtNoOfCustomersSort.Leave, txtNoOfSuppliersSort.Leave, txtNoOfSKUsSort.Leave, txtMasterSort.Leave, txtNoOfProductsSort.Leave
        Try
            Dim txt As TextBox = CType(sender, TextBox)
            Dim DblValue As Double = Val(0)
            ' TryParse leaves 0 on failure, so abc becomes 0.00, and 1234.5 becomes 1,234.50 under
            ' a culture with comma grouping. This formatted text is what FillModelLocal later
            ' saves as SortOrder.
            Double.TryParse(txt.Text.Trim(), DblValue)
            txt.Text = DblValue.ToString("###,###,##0.00")
        Catch ex As Exception
            ShowValidationMessage(ex.Message)
        End Try

    End Sub
#End Region

End Class
