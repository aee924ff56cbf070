Imports Janus.Windows.GridEX
Imports Utility.Utility

''' <summary>
''' The IGeneral members of the shop screen that its other parts call: the grid settings of each
''' tab, the buttons by data mode and rights, clearing the current tab for a new entry, the
''' settings-driven parts of the screen and the navigation buttons. Condition carries the tab
''' index where the callers pass one ("" means the open tab).
''' </summary>
Partial Public Class frmDefShop

#Region "Interface Implementation"

    ''' <summary>The tab a member acts on: Condition when it holds a tab index, else the open tab.</summary>
    Private Function ConditionTab(ByVal Condition As String) As Integer
        If Condition IsNot Nothing AndAlso IsNumeric(Condition) Then Return CInt(Condition)
        Return TabShop.SelectedIndex
    End Function

    ''' <summary>
    ''' Hides the key columns of the open tab's grid and applies the language captions. On the
    ''' accounts, credit card, discount sharing and line item tabs only the tick, share,
    ''' commission and comment cells can be edited.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            Select Case ConditionTab(Condition)
                Case EnumTabPages.pgShop, EnumTabPages.pgAllShops
                    With GrdAllRecords.RootTable
                        .Columns(EnumGridShop.ShopID).Visible = False
                        .Columns(EnumGridShop.ShopOwnershipID).Visible = False
                        .Columns(EnumGridShop.IsReplecatedShop).Visible = False
                    End With
                    GrdAllRecords.AllowEdit = InheritableBoolean.False
                    ApplyGridCaptions(Me.Name, GrdAllRecords.Name, GrdAllRecords, "")

                Case EnumTabPages.pgShopEmployee
                    With grdShopEmployees.RootTable
                        .Columns(EnumGridShopEmployees.ShopEmployeeID).Visible = False
                        .Columns(EnumGridShopEmployees.ShopID).Visible = False
                        .Columns(EnumGridShopEmployees.ISReadOnly).Visible = False
                    End With
                    grdShopEmployees.AllowEdit = InheritableBoolean.False
                    ApplyGridCaptions(Me.Name, grdShopEmployees.Name, grdShopEmployees, "")

                Case EnumTabPages.pgShopAccounts
                    grdShopAccounts.AllowEdit = InheritableBoolean.True
                    With grdShopAccounts.RootTable
                        For Each objColumn As GridEXColumn In .Columns
                            objColumn.EditType = EditType.NoEdit
                        Next
                        .Columns(EnumGridShopAccounts.ShopBABID).Visible = False
                        .Columns(EnumGridShopAccounts.ShopID).Visible = False
                        .Columns(EnumGridShopAccounts.AccountID).Visible = False
                        .Columns(EnumGridShopAccounts.IsReadOnly).Visible = False
                        .Columns(EnumGridShopAccounts.IsSelected).EditType = EditType.CheckBox
                        .Columns(EnumGridShopAccounts.Comments).EditType = EditType.TextBox
                    End With
                    ApplyGridCaptions(Me.Name, grdShopAccounts.Name, grdShopAccounts, "")

                Case EnumTabPages.pgShopSharing
                    grdFranchiseDiscounts.AllowEdit = InheritableBoolean.True
                    With grdFranchiseDiscounts.RootTable
                        For Each objColumn As GridEXColumn In .Columns
                            objColumn.EditType = EditType.NoEdit
                        Next
                        .Columns(EnumGridShopDiscountSharing.DiscountSharingID).Visible = False
                        .Columns(EnumGridShopDiscountSharing.DiscountID).Visible = False
                        .Columns(EnumGridShopDiscountSharing.ShopShare).EditType = EditType.TextBox
                        .Columns(EnumGridShopDiscountSharing.Comments).EditType = EditType.TextBox
                    End With
                    ApplyGridCaptions(Me.Name, grdFranchiseDiscounts.Name, grdFranchiseDiscounts, "")

                Case EnumTabPages.pgShopCreditCards
                    grdShopCreditCards.AllowEdit = InheritableBoolean.True
                    With grdShopCreditCards.RootTable
                        For Each objColumn As GridEXColumn In .Columns
                            objColumn.EditType = EditType.NoEdit
                        Next
                        .Columns(EnumGridShopCreditCards.ShopCreditCardID).Visible = False
                        .Columns(EnumGridShopCreditCards.ShopID).Visible = False
                        .Columns(EnumGridShopCreditCards.CreditCardID).Visible = False
                        .Columns(EnumGridShopCreditCards.IsReadOnly).Visible = False
                        .Columns(EnumGridShopCreditCards.IsSelected).EditType = EditType.CheckBox
                        .Columns(EnumGridShopCreditCards.Commission).EditType = EditType.TextBox
                        .Columns(EnumGridShopCreditCards.Comments).EditType = EditType.TextBox
                    End With
                    ApplyGridCaptions(Me.Name, grdShopCreditCards.Name, grdShopCreditCards, "")

                Case EnumTabPages.pgShopLineItems
                    grdShopLineItms.AllowEdit = InheritableBoolean.True
                    With grdShopLineItms.RootTable
                        For Each objColumn As GridEXColumn In .Columns
                            objColumn.EditType = EditType.NoEdit
                        Next
                        .Columns(EnumGridShopLineItems.LineItemID).Visible = False
                        .Columns(EnumGridShopLineItems.IsSelected).EditType = EditType.CheckBox
                    End With
                    ApplyGridCaptions(Me.Name, grdShopLineItms.Name, grdShopLineItms, "")
            End Select
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the buttons for the data mode on the tab in Condition. New and View leave only New
    ''' (and Save for a new entry) open; Edit, EditDetail and Message open Update and Delete;
    ''' Delete closes every edit button (the all shops list, and company-owned shops on the
    ''' discount sharing tab). The accounts, credit card and line item tabs only update their
    ''' ticks. Save, Update and Delete are open only when the user's rights list them.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            Dim intTab As Integer = ConditionTab(Condition)
            Dim blnSave As Boolean = mobjControlList IsNot Nothing AndAlso mobjControlList("btnSave") IsNot Nothing
            Dim blnUpdate As Boolean = mobjControlList IsNot Nothing AndAlso mobjControlList("btnUpdate") IsNot Nothing
            Dim blnDelete As Boolean = mobjControlList IsNot Nothing AndAlso mobjControlList("btnDelete") IsNot Nothing
            Dim blnTicksOnly As Boolean = (intTab = EnumTabPages.pgShopAccounts Or intTab = EnumTabPages.pgShopCreditCards Or intTab = EnumTabPages.pgShopLineItems)

            Select Case Mode
                Case EnumDataMode.[New], EnumDataMode.NewRecord, EnumDataMode.Add, EnumDataMode.AddNew
                    btnNew.Enabled = False
                    btnSave.Enabled = blnSave And Not blnTicksOnly
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                    btnCancel.Enabled = True
                    SetNavigationButtons(EnumDataMode.[New])

                Case EnumDataMode.Edit, EnumDataMode.EditDetail, EnumDataMode.Message
                    btnNew.Enabled = Not blnTicksOnly And intTab <> EnumTabPages.pgShopSharing
                    btnSave.Enabled = False
                    btnUpdate.Enabled = blnUpdate
                    btnDelete.Enabled = blnDelete And Not blnTicksOnly
                    btnCancel.Enabled = True
                    SetNavigationButtons(EnumDataMode.Edit)

                Case EnumDataMode.Delete
                    btnNew.Enabled = False
                    btnSave.Enabled = False
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                    btnCancel.Enabled = False
                    SetNavigationButtons(EnumDataMode.Edit)

                Case Else
                    ' View: a read-only record can only be left for a new entry.
                    btnNew.Enabled = Not blnTicksOnly And intTab <> EnumTabPages.pgShopSharing
                    btnSave.Enabled = False
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                    btnCancel.Enabled = False
                    SetNavigationButtons(EnumDataMode.Edit)
            End Select

            ' Export and print follow the user's rights on every tab.
            For Each objGridBar As uiCtrlGridBar In New uiCtrlGridBar() {UiCtrlGridBar1, UiCtrlGridBar2, UiCtrlGridBar3, UiCtrlGridBar4, UiCtrlGridBar5, UiCtrlGridBar6}
                If mobjControlList Is Nothing OrElse mobjControlList("btnExport") Is Nothing Then objGridBar.btnExport.Enabled = False
                If mobjControlList Is Nothing OrElse mobjControlList("btnPrint") Is Nothing Then objGridBar.btnPrint.Enabled = False
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Clears the open tab for a new entry: a new shop on the shop tab (no shop is then selected,
    ''' so the other tabs wait for one), a new employee of the selected shop on the employee tab.
    ''' The other tabs keep their grids and only return to their edit state.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            Dim intTab As Integer = ConditionTab(Condition)
            If intTab = EnumTabPages.pgShop Or intTab = EnumTabPages.pgAllShops Then
                mintPkShopId = 0
                mblnIsAnyShopSelected = False
                mblnIsReplecatedShop = False
                txtShopName.Text = String.Empty
                txtShopCode.Text = String.Empty
                txtAddress.Text = String.Empty
                If ddlShopCity.Items.Count > 0 Then ddlShopCity.SelectedIndex = 0
                If ddlShopPriority.Items.Count > 0 Then ddlShopPriority.SelectedIndex = 0
                If ddlShopGroup.Items.Count > 0 Then ddlShopGroup.SelectedIndex = 0
                If ddlShopType.Items.Count > 0 Then ddlShopType.SelectedIndex = 0
                If ddlPriceIncludesVAT.Items.Count > 0 Then ddlPriceIncludesVAT.SelectedIndex = 0
                dtpShopOpeningDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
                dtpShopClosingDate.Value = dtpShopOpeningDate.Value
                dtpShopOpeningDate.Checked = True
                dtpShopClosingDate.Checked = False
                txtShopEmail.Text = String.Empty
                txtShopPhone1.Text = String.Empty
                txtShopPhone2.Text = String.Empty
                txtShopSortOrder.Text = String.Empty
                txtShopComments.Text = String.Empty
                txtSTNNo.Text = String.Empty
                txtNTNNo.Text = String.Empty
                txtSTPercentage.Text = "0"
                txtITPercentage.Text = "0"
                txtVATPercentage.Text = String.Empty
                chkPrintSTNNo.Checked = False
                chkPrintNTNNo.Checked = False
                chkSaleTaxApplicable.Checked = False
                txtShopMembershipCode.Text = String.Empty
                txtShopMembershipCode.Enabled = True
                optFranchised.Checked = True
                chkNewItemInSTR.Checked = False
                chkPhyAuditImplementation.Checked = False
                chkEnableMemberCardSecurity.Checked = False
                chkAllowWholeSales.Checked = False
                chkAllowShopAutoClosing.Checked = False
                chkIntegratedWithGL.Checked = False
                uichkShopBasedVAT.Checked = False
                chkSubtractCustomerDiscount.Checked = False
                chkSubtractUnitDiscount.Checked = False
                chkSubtractMarketingDiscount.Checked = False
                chkSubtractAdjustmentDiscount.Checked = False
                chkDiscountTAGPrice.Checked = False
                txtGLSale.Text = String.Empty
                txtGLExpense.Text = String.Empty
                txtGLPhyAuditExpense.Text = String.Empty
                txtGLCashInHand.Text = String.Empty
                txtGLCOGS.Text = String.Empty
                txtGLCrCardReceived.Text = String.Empty
                txtGLShop.Text = String.Empty
                txtMins.Value = 0
                txt_Poldisplay1.Text = String.Empty
                txt_Poldisplay2.Text = String.Empty
                btnMakeShopNRepl.Visible = False
                For Each lblInfo As Label In New Label() {lblShopInfo1, lblShopInfo2, lblShopInfo3, lblShopInfo4, lblShopInfo5, lblShopInfo6}
                    lblInfo.Text = String.Empty
                Next
                ApplySecurity(EnumDataMode.[New], CStr(EnumTabPages.pgShop))
                txtShopName.Focus()

            ElseIf intTab = EnumTabPages.pgShopEmployee Then
                mintPkShopEmployeeID = 0
                txtShopEmployeeName.Text = String.Empty
                txtShopEmployeeCode.Text = String.Empty
                txtEmployeeSalary.Text = String.Empty
                If ddlEmployeeType.Items.Count > 0 Then ddlEmployeeType.SelectedIndex = 0
                dtpEmployeeStartDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
                dtpEmployeeEndDate.Value = dtpEmployeeStartDate.Value
                dtpEmployeeStartDate.Checked = False
                dtpEmployeeEndDate.Checked = False
                chkSetAsSalesPerson.Checked = False
                If cmbUser.Items.Count > 0 Then cmbUser.SelectedIndex = 0
                ApplySecurity(EnumDataMode.[New], CStr(EnumTabPages.pgShopEmployee))
                txtShopEmployeeName.Focus()

            Else
                ApplySecurity(EnumDataMode.Edit, CStr(intTab))
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The general ledger accounts of a shop are shown only when the system is integrated with
    ''' the general ledger (the decrypted "integrated_with_gl" setting "1").
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            grpGLAccounts.Visible = (SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f") = "1")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Navigation through the shop list is closed while a new entry is made and open otherwise.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            Dim blnOpen As Boolean = Not (Mode = EnumDataMode.[New])
            btnFirst.Enabled = blnOpen
            btnPrevious.Enabled = blnOpen
            btnNext.Enabled = blnOpen
            btnLast.Enabled = blnOpen
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class
