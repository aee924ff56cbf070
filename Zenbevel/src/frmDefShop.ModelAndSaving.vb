' Builds data models from whichever tab of TabShop is selected, and saves the shop or
' shop-employee model through the DAL. FillModel reads the controls and grids of the current tab
' into a form field: a Shop with its name/value configuration list, a ShopEmployee, lists of
' checked account and credit-card rows, all discount-sharing rows, or a comma-joined string of
' checked line-item ids. Save acts only on tabs 0 and 1 and passes mobjShopModel or
' mobjShopEmployeeModel to Add, so FillModel must have filled those fields for the current tab
' first. After a successful Add, Save reloads the records, reselects the saved row and resets the
' controls.
Imports Janus.Windows.GridEX
Imports Microsoft.Reporting.WinForms
Imports System.Data.SqlClient
Imports DAL

Partial Public Class frmDefShop
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Methods"
    ''' <summary>
    ''' Each tab index has its own branch, and the indices are exclusive, so the order of the ElseIf
    ''' branches (0, 1, 2, 4, 3, 5) does not change the result. Only the model for the selected tab
    ''' is rebuilt. The models for the other tabs keep whatever they held before.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            If TabShop.SelectedIndex = 0 Then
                'Populate model for shop
                mobjShopModel = New Model.Shop()
                ' A new Shop object is created on each call, and every value is read from the
                ' controls again.
                With mobjShopModel
                    .ShopID = mintPkShopId
                    ' Text fields double each single quote, the way a quote is escaped inside a
                    ' SQL string literal, and then trim. For example, " O'Hara " becomes
                    ' "O''Hara".
                    .ShopName = txtShopName.Text.Replace("'", "''").Trim
                    .ShopCode = txtShopCode.Text.Replace("'", "''").Trim
                    .shopAddress = txtAddress.Text.Replace("'", "''").Trim
                    ' Convert.ToInt32 gives 0 when SelectedValue is Nothing. The CType conversions
                    ' on the next lines also give 0 for Nothing.
                    .City.CityID = Convert.ToInt32(ddlShopCity.SelectedValue)
                    .shopPriority.ShopPriorityID = CType(ddlShopPriority.SelectedValue, Integer)
                    .shopGroup.ShopGroupID = CType(ddlShopGroup.SelectedValue, Integer)
                    .shopType.ShopTypeID = CType(ddlShopType.SelectedValue, Integer)
                    ' An unchecked picker stores Date.MinValue as the "no date" value. A checked
                    ' picker is formatted as yyyy-MM-dd and converted back to Date, which drops
                    ' the time part. IIf evaluates both branches, so Value is read even when the
                    ' box is unchecked.
                    .shopOpeningDate = CType(IIf(Me.dtpShopOpeningDate.Checked = False, Date.MinValue, Me.dtpShopOpeningDate.Value.Date.ToString("yyyy-MM-dd")), Date)
                    .shopClosingDate = CType(IIf(Me.dtpShopClosingDate.Checked = False, Date.MinValue, Me.dtpShopClosingDate.Value.Date.ToString("yyyy-MM-dd")), Date)
                    .shopEmail = txtShopEmail.Text.Replace("'", "''").Trim()
                    .shopPhone1 = txtShopPhone1.Text.Replace("'", "''").Trim()
                    .shopPhone2 = txtShopPhone2.Text.Replace("'", "''").Trim()
                    ' Val parses only the leading numeric part of the text. For example, "12abc"
                    ' gives 12, and an empty box gives 0.
                    .SortOrder = Val(txtShopSortOrder.Text.Replace("'", "''").Trim())
                    .Comments = txtShopComments.Text.Replace("'", "''").Trim()
                    .shopSTNNo = txtSTNNo.Text.Replace("'", "''").Trim()
                    .shopNTNNo = txtNTNNo.Text.Replace("'", "''").Trim()
                    ' The tax percentages are stored as trimmed text without doubling quotes.
                    .STPercentage = txtSTPercentage.Text.Trim()
                    .IncomeTaxPercentage = txtITPercentage.Text.Trim()
                    .PrintSTNNo = chkPrintSTNNo.Checked()
                    .PrintNTNNo = chkPrintNTNNo.Checked()
                    .IsSTApplicable = chkSaleTaxApplicable.Checked()
                    .shopMembershipCode = txtShopMembershipCode.Text.Replace("'", "''").Trim()
                    ' Ownership is encoded as 2 when optCompanyOwned is checked and 1 otherwise.
                    .shopOwnerShip = CType(IIf(optCompanyOwned.Checked, 2, 1), Integer)
                    ' ShopConfigItem is a scratch holder. A new ShopConfiguration is created
                    ' before each setting so that every entry added to ShopConfigurationItems is a
                    ' separate object. Reusing one instance would leave the list holding the same
                    ' object several times, all with the last name and value.
                    .ShopConfigItem = New Model.ShopConfiguration
                    .ShopConfigItem.ShopConfigurationName = "new_item_in_str_dispatch"
                    ' Boolean settings are stored as the strings "True" or "False", not as Boolean
                    ' values.
                    .ShopConfigItem.ShopConfigurationValue = CType(IIf(chkNewItemInSTR.Checked, "True", "False"), String)
                    .ShopConfigurationItems.Add(.ShopConfigItem)

                    'Implement Physical Audit
                    .ShopConfigItem = New Model.ShopConfiguration
                    .ShopConfigItem.ShopConfigurationName = "physical_audit_implement"
                    .ShopConfigItem.ShopConfigurationValue = CType(IIf(chkPhyAuditImplementation.Checked, "True", "False"), String)
                    .ShopConfigurationItems.Add(.ShopConfigItem)

                    'Enable/Disable MemberCard security
                    .ShopConfigItem = New Model.ShopConfiguration
                    .ShopConfigItem.ShopConfigurationName = "IsMembershipSecurity"
                    .ShopConfigItem.ShopConfigurationValue = CType(IIf(chkEnableMemberCardSecurity.Checked, "True", "False"), String)
                    .ShopConfigurationItems.Add(.ShopConfigItem)

                    .ShopConfigItem = New Model.ShopConfiguration
                    .ShopConfigItem.ShopConfigurationName = "IsWholeSales"
                    .ShopConfigItem.ShopConfigurationValue = CType(IIf(chkAllowWholeSales.Checked, "True", "False"), String)
                    .ShopConfigurationItems.Add(.ShopConfigItem)

                    .ShopConfigItem = New Model.ShopConfiguration
                    .ShopConfigItem.ShopConfigurationName = "isShopAutoClosing"
                    .ShopConfigItem.ShopConfigurationValue = CType(IIf(chkAllowShopAutoClosing.Checked, "True", "False"), String)
                    .ShopConfigurationItems.Add(.ShopConfigItem)

                    .ShopConfigItem = New Model.ShopConfiguration
                    .ShopConfigItem.ShopConfigurationName = "isShopBasedVAT"
                    .ShopConfigItem.ShopConfigurationValue = CType(IIf(uichkShopBasedVAT.Checked, "True", "False"), String)
                    .ShopConfigurationItems.Add(.ShopConfigItem)

                    .ShopConfigItem = New Model.ShopConfiguration
                    .ShopConfigItem.ShopConfigurationName = "VATPercentage"
                    ' Val of the VAT text is stored as a string, and non-numeric or empty text
                    ' gives 0. For example, "5.5%" is stored as "5.5" and "abc" as "0".
                    .ShopConfigItem.ShopConfigurationValue = CType(IIf(Val(txtVATPercentage.Text) = 0, 0, Val(txtVATPercentage.Text)), String)
                    .ShopConfigurationItems.Add(.ShopConfigItem)

                    .ShopConfigItem = New Model.ShopConfiguration
                    .ShopConfigItem.ShopConfigurationName = "PriceIncludesVAT"
                    ' The combo's SelectedValue is stored as it is, converted to the string value.
                    .ShopConfigItem.ShopConfigurationValue = ddlPriceIncludesVAT.SelectedValue
                    .ShopConfigurationItems.Add(.ShopConfigItem)

                    .ShopConfigItem = New Model.ShopConfiguration
                    .ShopConfigItem.ShopConfigurationName = "IsSubtractCustomerDiscount"
                    .ShopConfigItem.ShopConfigurationValue = CType(IIf(chkSubtractCustomerDiscount.Checked, "True", "False"), String)
                    .ShopConfigurationItems.Add(.ShopConfigItem)

                    .ShopConfigItem = New Model.ShopConfiguration
                    .ShopConfigItem.ShopConfigurationName = "IsSubtractUnitDiscount"
                    .ShopConfigItem.ShopConfigurationValue = CType(IIf(chkSubtractUnitDiscount.Checked, "True", "False"), String)
                    .ShopConfigurationItems.Add(.ShopConfigItem)

                    .ShopConfigItem = New Model.ShopConfiguration
                    .ShopConfigItem.ShopConfigurationName = "IsSubtractMarketingDiscount"
                    .ShopConfigItem.ShopConfigurationValue = CType(IIf(chkSubtractMarketingDiscount.Checked, "True", "False"), String)
                    .ShopConfigurationItems.Add(.ShopConfigItem)

                    .ShopConfigItem = New Model.ShopConfiguration
                    .ShopConfigItem.ShopConfigurationName = "IsSubtractAdjustmentDiscount"
                    .ShopConfigItem.ShopConfigurationValue = CType(IIf(chkSubtractAdjustmentDiscount.Checked, "True", "False"), String)
                    .ShopConfigurationItems.Add(.ShopConfigItem)

                    .ShopConfigItem = New Model.ShopConfiguration
                    .ShopConfigItem.ShopConfigurationName = "IsDiscountTAGPrice"
                    .ShopConfigItem.ShopConfigurationValue = CType(IIf(chkDiscountTAGPrice.Checked, "True", "False"), String)
                    .ShopConfigurationItems.Add(.ShopConfigItem)

                    'Account Head settings
                    .ShopConfigItem = New Model.ShopConfiguration
                    ' The settings from here on are account-head values. Each gl_acc_ entry stores
                    ' the GLAccountID property of its picker control.
                    .ShopConfigItem.ShopConfigurationName = "isGLIntegratedForShop"
                    .ShopConfigItem.ShopConfigurationValue = CType(IIf(chkIntegratedWithGL.Checked, "True", "False"), String)
                    .ShopConfigurationItems.Add(.ShopConfigItem)

                    .ShopConfigItem = New Model.ShopConfiguration
                    .ShopConfigItem.ShopConfigurationName = "gl_acc_sale"
                    .ShopConfigItem.ShopConfigurationValue = txtGLSale.GLAccountID
                    .ShopConfigurationItems.Add(.ShopConfigItem)

                    .ShopConfigItem = New Model.ShopConfiguration
                    .ShopConfigItem.ShopConfigurationName = "gl_acc_expense"
                    .ShopConfigItem.ShopConfigurationValue = txtGLExpense.GLAccountID
                    .ShopConfigurationItems.Add(.ShopConfigItem)

                    .ShopConfigItem = New Model.ShopConfiguration
                    .ShopConfigItem.ShopConfigurationName = "gl_acc_phy_audit_expense"
                    .ShopConfigItem.ShopConfigurationValue = txtGLPhyAuditExpense.GLAccountID
                    .ShopConfigurationItems.Add(.ShopConfigItem)

                    .ShopConfigItem = New Model.ShopConfiguration
                    .ShopConfigItem.ShopConfigurationName = "gl_acc_cash_in_hand"
                    .ShopConfigItem.ShopConfigurationValue = txtGLCashInHand.GLAccountID
                    .ShopConfigurationItems.Add(.ShopConfigItem)

                    .ShopConfigItem = New Model.ShopConfiguration
                    .ShopConfigItem.ShopConfigurationName = "gl_acc_COGS"
                    .ShopConfigItem.ShopConfigurationValue = txtGLCOGS.GLAccountID
                    .ShopConfigurationItems.Add(.ShopConfigItem)

                    .ShopConfigItem = New Model.ShopConfiguration
                    .ShopConfigItem.ShopConfigurationName = "gl_acc_cr_card_rec"
                    .ShopConfigItem.ShopConfigurationValue = txtGLCrCardReceived.GLAccountID
                    .ShopConfigurationItems.Add(.ShopConfigItem)

                    .ShopConfigItem = New Model.ShopConfiguration
                    .ShopConfigItem.ShopConfigurationName = "gl_shop_code"
                    ' The shop code for GL is taken straight from the text box, without trimming
                    ' or doubling quotes.
                    .ShopConfigItem.ShopConfigurationValue = txtGLShop.Text
                    .ShopConfigurationItems.Add(.ShopConfigItem)

                    .ShopConfigItem = New Model.ShopConfiguration
                    .ShopConfigItem.ShopConfigurationName = "Shop_Auto_Replication"
                    ' The replication setting stores the numeric value of txtMins.
                    .ShopConfigItem.ShopConfigurationValue = txtMins.Value
                    .ShopConfigurationItems.Add(.ShopConfigItem)

                    .ShopConfigItem = New Model.ShopConfiguration
                    .ShopConfigItem.ShopConfigurationName = "Customer_Display_Message"
                    ' The two display lines are joined with "~", and "WELCOME" replaces an empty
                    ' first line. For example, "" and "Thanks" give "WELCOME~Thanks", and "Hi" and
                    ' "" give "Hi~".
                    .ShopConfigItem.ShopConfigurationValue = IIf(txt_Poldisplay1.Text = "", "WELCOME", txt_Poldisplay1.Text) & "~" & txt_Poldisplay2.Text
                    .ShopConfigurationItems.Add(.ShopConfigItem)

                    ' The replication flag comes from form state, not from a control on this tab.
                    .IsReplicatedShop = mblnIsReplecatedShop

                    'Populate model for ActivityLog
                    .ActivityLog.ShopID = -1
                    ' The activity log records the tab page caption as the screen title, the
                    ' Configuration group and the current user. ShopID is set to -1, not to the
                    ' shop being saved.
                    .ActivityLog.ScreenTitle = Me.TabPgShop.Text
                    .ActivityLog.LogGroup = "Configuration"
                    .ActivityLog.UserID = gObjUserInfo.UserID
                End With

            ElseIf TabShop.SelectedIndex = 1 Then
                ' Tab 1 builds one employee record tied to the current shop through mintPkShopId.
                mobjShopEmployeeModel = New Model.ShopEmployee()
                With mobjShopEmployeeModel
                    .ShopEmployeeID = mintPkShopEmployeeID
                    .Shop.ShopID = mintPkShopId
                    .EmployeeCode = txtShopEmployeeCode.Text.Replace("'", "''").Trim
                    .EmployeeName = txtShopEmployeeName.Text.Replace("'", "''").Trim
                    .EmployeeType.EmployeeTypeID = Convert.ToInt32(ddlEmployeeType.SelectedValue)
                    .EmployeeSalary = Convert.ToDouble(IIf(txtEmployeeSalary.Text = "", 0.0, txtEmployeeSalary.Text))
                    ' Employee dates follow the same rule as the shop dates: unchecked gives
                    ' Date.MinValue, checked gives the date without its time part.
                    .EmployeeStartDate = CType(IIf(Me.dtpEmployeeStartDate.Checked = False, Date.MinValue, Me.dtpEmployeeStartDate.Value.Date.ToString("yyyy-MM-dd")), Date)
                    .EmployeeEndDate = CType(IIf(Me.dtpEmployeeEndDate.Checked = False, Date.MinValue, Me.dtpEmployeeEndDate.Value.Date.ToString("yyyy-MM-dd")), Date)
                    .IsSalesPerson = chkSetAsSalesPerson.Checked
                    ' Val turns the selected user's id into a number.
                    .AttachedUser = Val((cmbUser.SelectedValue))
                    .ActivityLog.ShopID = -1
                    .ActivityLog.ScreenTitle = Me.TabPgShopEmployees.Text
                    .ActivityLog.LogGroup = "Configuration"
                    .ActivityLog.UserID = gObjUserInfo.UserID
                End With
            ElseIf TabShop.SelectedIndex = 2 Then
                ' Tab 2 collects only rows whose column 3 is checked. Each becomes a ShopAccounts
                ' item with the existing row id (column 0), the account id (column 2) and the
                ' comments (column 5).
                mobjShopAccountModel = New Model.ShopAccounts()
                Dim colrow As GridEXRow
                With mobjShopAccountModel
                    mobjShopAccountModel.Shop = New Model.Shop
                    mobjShopAccountModel.Shop.ShopID = mintPkShopId
                    For Each colrow In Me.grdShopAccounts.GetRows
                        Dim objShopAccounts As Model.ShopAccounts
                        If CBool(colrow.Cells(3).Value) = True Then
                            objShopAccounts = New Model.ShopAccounts
                            ' Concatenating with "" turns an empty or DBNull cell into "", so Val
                            ' gives 0 for rows that have no stored id yet.
                            objShopAccounts.ShopBABID = Val("" & colrow.Cells(0).Value)
                            objShopAccounts.Shop = New Model.Shop
                            objShopAccounts.Shop.ShopID = mintPkShopId
                            objShopAccounts.AccountHead = New Model.AccountHead
                            objShopAccounts.AccountHead.AccountID = Val("" & colrow.Cells(2).Value)
                            objShopAccounts.Comments = colrow.Cells(5).Text.Trim
                            .ShopAccountList.Add(objShopAccounts)
                        End If
                    Next
                    'Populate model for ActivityLog
                    .ActivityLog.ShopID = -1
                    .ActivityLog.ScreenTitle = Me.TabPgShopAccounts.Text
                    .ActivityLog.LogGroup = "Configuration"
                    .ActivityLog.UserID = gObjUserInfo.UserID
                End With

            ElseIf TabShop.SelectedIndex = 4 Then
                ' Tab 4 mirrors the accounts tab for credit cards. Checked rows (column 3) give
                ' the card id (column 2), the commission (column 5, parsed with Val) and the
                ' comments (column 6).
                mobjShopCreditCardModel = New Model.ShopCreditCards()
                Dim colrow As GridEXRow
                With mobjShopCreditCardModel
                    mobjShopCreditCardModel.Shop = New Model.Shop
                    mobjShopCreditCardModel.Shop.ShopID = mintPkShopId
                    For Each colrow In Me.grdShopCreditCards.GetRows
                        Dim objShopCreditCards As Model.ShopCreditCards
                        If CBool(colrow.Cells(3).Value) = True Then
                            objShopCreditCards = New Model.ShopCreditCards
                            objShopCreditCards.ShopCreditCardID = Val("" & colrow.Cells(0).Value)
                            objShopCreditCards.Shop = New Model.Shop
                            objShopCreditCards.Shop.ShopID = mintPkShopId
                            objShopCreditCards.CreditCard = New Model.CreditCard
                            objShopCreditCards.CreditCard.CreditCardID = Val("" & colrow.Cells(2).Value)
                            objShopCreditCards.Comments = colrow.Cells(6).Text.Trim
                            ' Val parses only the leading number of the commission text. For
                            ' example, "2.5 %" gives 2.5.
                            objShopCreditCards.ShopCreditCardCommission = Val("" & colrow.Cells(5).Text.Trim)
                            .ShopCreditCardList.Add(objShopCreditCards)
                        End If
                    Next
                    'Populate model for ActivityLog
                    .ActivityLog.ShopID = -1
                    .ActivityLog.ScreenTitle = Me.TabPgShopCreditCard.Text
                    .ActivityLog.LogGroup = "Configuration"
                    .ActivityLog.UserID = gObjUserInfo.UserID
                End With

            ElseIf Me.TabShop.SelectedIndex = 3 Then
                ' Tab 3 adds every grid row, not just checked ones.
                mobjShopDiscountSharingModel = New Model.ShopDiscountSharing()
                Dim colrow As Janus.Windows.GridEX.GridEXRow
                With mobjShopDiscountSharingModel
                    mobjShopDiscountSharingModel.Shop = New Model.Shop
                    mobjShopDiscountSharingModel.Shop.ShopID = mintPkShopId
                    ' The whole list is flagged as a new entry when btnNew is disabled.
                    If btnNew.Enabled = False Then
                        mobjShopDiscountSharingModel.IsNewEntry = True
                    Else
                        mobjShopDiscountSharingModel.IsNewEntry = False
                    End If
                    For Each colrow In Me.grdFranchiseDiscounts.GetRows
                        Dim objDiscountSharing As Model.ShopDiscountSharing
                        objDiscountSharing = New Model.ShopDiscountSharing
                        objDiscountSharing.Shop = New Model.Shop
                        objDiscountSharing.Shop.ShopID = mintPkShopId
                        ' The discount-sharing columns are 0 = row id, 1 = discount id, 2 = type,
                        ' 3 = shop share, 4 = head-office share, 5 = comments and 6 = start date.
                        objDiscountSharing.ShopDiscountSharingID = Val("" & colrow.Cells(0).Value)
                        objDiscountSharing.DiscountID = Val("" & colrow.Cells(1).Text.Trim)
                        objDiscountSharing.DiscountType = colrow.Cells(2).Text.Trim
                        objDiscountSharing.ShopShare = Val("" & colrow.Cells(3).Text.Trim)
                        objDiscountSharing.HOShare = Val("" & colrow.Cells(4).Text.Trim)
                        objDiscountSharing.Comments = colrow.Cells(5).Text.Trim
                        ' An empty start-date cell gives Date.MinValue. Otherwise the cell text is
                        ' converted to Date using the current culture's date format.
                        objDiscountSharing.StartDate = IIf(colrow.Cells(6).Text.Trim() = "", Date.MinValue, colrow.Cells(6).Text.Trim())
                        .ShopDiscountSharingLists.Add(objDiscountSharing)

                    Next

                    'Populate model for ActivityLog
                    .ActivityLog.ShopID = -1
                    .ActivityLog.ScreenTitle = Me.TabPgFranchiseDiscount.Text
                    .ActivityLog.LogGroup = "Configuration"
                    .ActivityLog.UserID = gObjUserInfo.UserID
                End With
            ElseIf Me.TabShop.SelectedIndex = 5 Then
                ' Tab 5 appends a comma and the id from column 0 of each checked row to whatever
                ' mstrLineItemsList already holds. For example, if the field starts empty and rows
                ' with ids 4 and 9 are checked, the result is ",4,9".
                Dim row As GridEXRow
                For Each row In Me.grdShopLineItms.GetRows
                    If CBool(row.Cells(2).Value) = True Then
                        mstrLineItemsList = mstrLineItemsList & "," & Val("" & row.Cells(0).Value)
                    End If
                Next
            End If
        Catch ex As Exception
            ' Any error while reading the controls goes to the caller.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Only tabs 0 and 1 are handled. For the other tab indices, nothing is validated or written.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If Me.TabShop.SelectedIndex = 0 Then
                Dim enmResult As DialogResult
                Try
                    ' Nothing is written unless IsValidate passes for save mode.
                    If IsValidate(Utility.Utility.EnumDataMode.Save, "") = True Then
                        ' The result defaults to Yes, so when confirmation messages are turned
                        ' off, the save goes ahead without a prompt.
                        enmResult = Windows.Forms.DialogResult.Yes
                        If gblnShowSaveConfirmationMessages = True Then
                            enmResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                        End If
                        If enmResult = Windows.Forms.DialogResult.Yes Then
                            ' Add receives the model FillModel built earlier. A True result
                            ' triggers the refresh steps that follow.
                            If New DAL.ShopDAL().Add(mobjShopModel) = True Then
                                ' GetAllRecords reloads the grid. The loop then finds the row
                                ' whose column 0 equals the saved ShopID and makes it current.
                                ' intCounter is a Short, so the loop can index up to 32,767 rows.
                                GetAllRecords("")
                                Dim intCounter As Short
                                For intCounter = 0 To Me.GrdAllRecords.RowCount - 1
                                    If Me.GrdAllRecords.GetRow(intCounter).Cells(0).Value = mobjShopModel.ShopID Then
                                        GrdAllRecords.Row = intCounter
                                        Exit For
                                    End If
                                Next
                                ' The selection handler is called directly with Nothing arguments
                                ' so that the reselected row's details load. ReSetControls then
                                ' clears the entry controls.
                                grdAllRecords_SelectionChanged(Nothing, Nothing)
                                ReSetControls("")
                            End If
                        End If
                    End If

                Catch ex As Exception
                    ' Duplicate errors are recognised only by matching the message text. A
                    ' duplicate name or code is shown to the user and focus moves to the offending
                    ' box, and the exception stops here. Any other error moves focus to the name
                    ' box and is thrown again.
                    If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                        ShowErrorMessage(ex.Message)
                        Me.txtShopName.Focus()
                    ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                        ShowErrorMessage(ex.Message)
                        Me.txtShopCode.Focus()
                    Else
                        Me.txtShopName.Focus()
                        Throw ex
                    End If
                End Try
            ElseIf Me.TabShop.SelectedIndex = 1 Then
                Dim enmResult As DialogResult
                Try
                    If IsValidate(Utility.Utility.EnumDataMode.Save, "") = True Then
                        enmResult = Windows.Forms.DialogResult.Yes
                        If gblnShowSaveConfirmationMessages = True Then
                            enmResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                        End If
                        If enmResult = Windows.Forms.DialogResult.Yes Then
                            ' The employee save follows the same steps as the shop save, using
                            ' ShopEmployeeDAL and the employees grid. The saved row is found by
                            ' matching ShopEmployeeID in column 0.
                            If New DAL.ShopEmployeeDAL().Add(mobjShopEmployeeModel) = True Then
                                GetAllRecords("")
                                Dim intCounter As Short
                                For intCounter = 0 To Me.grdShopEmployees.RowCount - 1
                                    If Me.grdShopEmployees.GetRow(intCounter).Cells(0).Value = mobjShopEmployeeModel.ShopEmployeeID Then
                                        grdShopEmployees.Row = intCounter
                                        Exit For
                                    End If
                                Next
                                grdShopEmployees_SelectionChanged(Nothing, Nothing)
                                ReSetControls("")
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' As with shops, a duplicate employee name or code is shown to the user and
                    ' focus moves to the matching box. Other errors are thrown again after focus
                    ' moves to the name box.
                    If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                        ShowErrorMessage(ex.Message)
                        Me.txtShopEmployeeName.Focus()
                    ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                        ShowErrorMessage(ex.Message)
                        Me.txtShopEmployeeCode.Focus()
                    Else
                        Me.txtShopEmployeeName.Focus()
                        Throw ex
                    End If
                End Try
            End If
        Catch ex As Exception
            ' Exceptions from either branch, including those thrown again by the inner handlers,
            ' reach the caller.
            Throw ex
        End Try
    End Function
#End Region


End Class
