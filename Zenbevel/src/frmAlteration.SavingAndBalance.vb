' Handles the alteration and order form's record lifecycle: clearing the form, saving and updating
' a record, posting a balance receipt, marking a record time barred, and printing its receipt.
' Each write path follows the same sequence: fill or validate the shared mobjModel, call a
' CustomerAlterationDAL method, record a sale when both SKU settings allow it, reload
' grdAllRecords and reselect the affected row. After each write, the selected grid row drives the
' rest of the form. Printing reads the reference number from the current grid row, so the row must
' be selected before PrintReport runs.
Imports DAL
Imports Utility

Partial Public Class frmAlteration
    Inherits System.Windows.Forms.Form

#Region " Methods To Handle Standard Functionality (NEW / EDIT / SAVE / CANCEL / DELETE / PRINT)  "

    ''' <summary>
    ''' Returns the form to a blank new-entry state. IDs go to zero, a fresh shop-specific reference
    ''' number is fetched, and date pickers take the server's current time rather than the local
    ''' clock. Closing amounts show 0, and the balance, close and time-barred buttons stay disabled
    ''' until a record is selected. Any exception is rethrown to the caller.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            intPKID = 0
            intSaleID = 0
            intShopID = 0
            strSaleID = ""
            txtRefNo.Text = GetNewRefNo
            grpAlteration.Enabled = True
            optAlteration.Checked = True
            txtPhone.Text = String.Empty
            txtRange1.Text = String.Empty
            txtRange2.Text = String.Empty
            txtAddress.Text = String.Empty
            dtpOrderDate.Value = CBOCollectionDAL.GetServerDateTime
            dtpTryDate.Value = CBOCollectionDAL.GetServerDateTime
            dtpDeliveryDate.Value = CBOCollectionDAL.GetServerDateTime
            dtpClosingDate.Value = CBOCollectionDAL.GetServerDateTime
            optCash.Checked = True
            txtDescription.Text = String.Empty
            txtTotal.Text = String.Empty
            txtAdvance.Text = String.Empty
            txtClosingAdvance.Text = 0
            txtClosingBalance.Text = 0
            txtClosingTotal.Text = 0
            txtNewReceipt.Text = 0
            btnBalanceUpdate.Enabled = False
            btnClose.Enabled = False
            btnTimeBarred.Enabled = False
            ListOfDeletedIDs = String.Empty
            dtpTryDate.Checked = False
            ' The customer-code validation runs once before the code and name are blanked.
            UiCtrlCustomerCode1.txtCustomerCode_Validating(UiCtrlCustomerCode1, Nothing)
            UiCtrlCustomerCode1.Text = ""
            txtCustomer.Text = ""
            grdDetailEntry.DataSource = Nothing
            ' Reloads the detail grid through GetDetail with PKID -9999 and zero sale and shop
            ' IDs, which also recomputes txtTotal from the resulting rows.
            GetDetail(-9999, 0, 0)
            optCreditCard_CheckedChanged(Nothing, Nothing)
            ' Users in group type 1 or 2 get view mode when the decrypted "Version" setting
            ' differs from 1. Everyone else gets master mode. Or evaluates both group comparisons.
            If (gObjUserInfo.GroupInfo.GroupType = 2 Or gObjUserInfo.GroupInfo.GroupType = 1) _
            AndAlso SymmetricEncryption.Decrypt(Utility.GetSystemConfigurationValue("Version"), "f") <> 1 Then
                ApplySecurity(Utility.EnumDataMode.View, "")
            Else
                ApplySecurity(Utility.EnumDataMode.Master, "")
            End If
            optSearchBoth.Checked = True
            optSearchOrderDates.Checked = True
            ' The search range starts and ends on the server's date with the time part dropped, so
            ' a fresh search covers only today.
            dtpSearchStartDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            dtpSearchEndDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            Call optClosingCreditCard_CheckedChanged(Nothing, Nothing)
            txtCustomer.Focus()
            btnBalanceUpdate.Enabled = False
            btnClose.Enabled = False
            btnTimeBarred.Enabled = False
            optClosingCash.Checked = True
            grdDetailEntry.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
            grdAllRecords.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
            FillCombos()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns without writing when IsValidate fails or the user declines. The prompt appears only
    ''' when gblnShowSaveConfirmationMessages is set; otherwise Result stays Yes. After a successful
    ''' Add, the form optionally records a sale, refreshes the list, selects the new row, optionally
    ''' prints, and finally clears the form.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If IsValidate(Utility.EnumDataMode.Save) = True Then
                Dim SKUID As Integer
                Dim Result As DialogResult = DialogResult.Yes
                If gblnShowSaveConfirmationMessages = True Then
                    Result = ShowConfirmationMessage(GetMessageString("gstrMsgSave"))
                End If

                If Result = DialogResult.Yes Then
                    If New CustomerAlterationDAL().Add(mobjModel) Then
                        ' The Not(...) passes only when both Customer_Alteration_SKUID and
                        ' Customer_Order_SKUID are set and neither equals "0". For example,
                        ' alteration "15" with order "0" skips MarkSale for every record type. Or
                        ' evaluates every operand, so the setting is read several times.
                        If Not (GetSystemConfigurationValue("Customer_Alteration_SKUID") Is Nothing Or _
                               GetSystemConfigurationValue("Customer_Alteration_SKUID") = "0" Or _
                               (GetSystemConfigurationValue("Customer_Order_SKUID") Is Nothing Or GetSystemConfigurationValue("Customer_Order_SKUID") = "0")) Then



                            If GetSystemConfigurationValue("Customer_Alteration_SKUID") <> "" Then

                                ' New orders use the order SKU and everything else uses the
                                ' alteration SKU. The string setting is converted to Integer on
                                ' assignment, and a zero result means no sale is marked.
                                If optNewOrder.Checked = True Then
                                    SKUID = GetSystemConfigurationValue("Customer_Order_SKUID")
                                Else
                                    SKUID = GetSystemConfigurationValue("Customer_Alteration_SKUID")
                                End If

                                If Not IsDBNull(SKUID) Then
                                    If SKUID <> 0 Then
                                        MarkSale(mobjModel, EnumActions.Save)
                                    End If
                                End If
                            End If

                        End If

                        ' The new row is found by matching column 2 against the saved RefNo. The
                        ' row must be selected before PrintReport because FunAddReportPramaters
                        ' reads the reference number from the current grid row.
                        Call GetAllRecords(StrGeneralCond)

                        For i As Integer = 0 To grdAllRecords.RowCount - 1
                            If grdAllRecords.GetRow(i).Cells(2).Value = mobjModel.RefNo Then
                                grdAllRecords.Row = i
                                Exit For
                            End If
                        Next

                        If chkPrintInvoice.Checked = True Then
                            PrintReport(False)
                        End If
                        ' The reset comes after printing, so the report parameters are taken
                        ' before the form is cleared.
                        Call ReSetControls("")

                    End If
                End If
            End If

        Catch Ex As Exception
            ' Duplicate name and duplicate code failures are recognised by comparing the exception
            ' text with the localized messages and are only shown to the user. Every other
            ' exception is rethrown.
            If Ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(Ex.Message)
            ElseIf Ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(Ex.Message)
            Else
                Throw Ex
            End If
        End Try
    End Function

    ''' <summary>
    ''' Binds ddlLineItem to only the line item whose ID equals the OrderAlterationLineItem setting,
    ''' read with Val. A setting of 0 turns product-code filtering off. Any other value selects that
    ''' single entry and makes txtProductCode filter by it. Group type "3" marks the customer-code
    ''' control as a shop user.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try

            Dim dtItems As DataTable
            Dim objLineItem As New LineItemDAL
            dtItems = objLineItem.GetAll("", , 1)

            ddlLineItem.DisplayMember = "Line Item Name"
            ddlLineItem.ValueMember = "Line Item ID"
            ddlLineItem.DataSource = GetFilterDataFromDataTable(dtItems, "[Line Item ID] = " & Val(Utility.GetSystemConfigurationValue("OrderAlterationLineItem"))).ToTable

            If Val(Utility.GetSystemConfigurationValue("OrderAlterationLineItem").ToString) = "0" Then
                txtProductCode.ApplyLineItemFilter = False
                txtProductCode.FilterByLineItemCombo = Nothing
            Else
                txtProductCode.ApplyLineItemFilter = True
                ddlLineItem.SelectedIndex = 0
                txtProductCode.FilterByLineItemCombo = ddlLineItem
            End If

            If gObjUserInfo.GroupInfo.GroupType = "3" Then
                UiCtrlCustomerCode1.IsShopUser = True
            Else
                UiCtrlCustomerCode1.IsShopUser = False
            End If
        Catch Ex As Exception
            Throw Ex
        Finally
        End Try
    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Acts only while btnUpdate is enabled. Unlike Save, it always asks for confirmation. After a
    ''' successful DAL update it applies the same SKU test as Save, passing EnumActions.Update to
    ''' MarkSale.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            If btnUpdate.Enabled Then
                If IsValidate(Utility.EnumDataMode.Edit, "Update") = True Then
                    Dim SKUID As Integer
                    Dim Result As DialogResult = DialogResult.Yes
                    Result = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"))

                    If Result = DialogResult.Yes Then
                        If New CustomerAlterationDAL().Update(mobjModel) Then
                            If Not (GetSystemConfigurationValue("Customer_Alteration_SKUID") Is Nothing Or _
                                    GetSystemConfigurationValue("Customer_Alteration_SKUID") = "0" Or _
                                    (GetSystemConfigurationValue("Customer_Order_SKUID") Is Nothing Or GetSystemConfigurationValue("Customer_Order_SKUID") = "0")) Then



                                If GetSystemConfigurationValue("Customer_Alteration_SKUID") <> "" Then

                                    If optNewOrder.Checked = True Then
                                        SKUID = GetSystemConfigurationValue("Customer_Order_SKUID")
                                    Else
                                        SKUID = GetSystemConfigurationValue("Customer_Alteration_SKUID")
                                    End If

                                    If Not IsDBNull(SKUID) Then
                                        If SKUID <> 0 Then
                                            MarkSale(mobjModel, EnumActions.Update)
                                        End If
                                    End If
                                End If

                            End If
                            ' After the reload, the row is matched by column 0 against
                            ' OrderAltrationID, not by reference number. Raising SelectionChanged
                            ' then repopulates the form from that row.
                            Call GetAllRecords(StrGeneralCond)
                            For i As Integer = 0 To grdAllRecords.RowCount - 1
                                If grdAllRecords.GetRow(i).Cells(0).Value = mobjModel.OrderAltrationID Then
                                    grdAllRecords.Row = i
                                    Exit For
                                End If
                            Next
                            grdAllRecords_SelectionChanged(Nothing, Nothing)
                            If gblnShowAfterUpdateMessages = True Then
                                ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                            End If
                        End If
                    End If
                End If
            End If

        Catch Ex As Exception
            If Ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(Ex.Message)
            ElseIf Ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(Ex.Message)
            Else
                Throw Ex
            End If
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Doubles each single quote, so "O'Neil" becomes "O''Neil". On an exception the error is shown
    ''' and the function returns Nothing.
    ''' </summary>
    Private Function funFilterReserveText(ByVal Txt As String) As String
        Try
            funFilterReserveText = Replace(Txt, "'", "''", , , CompareMethod.Text)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

#Region "Methods/Functions For CRUD Operations"
    ''' <summary>
    ''' Binds the DAL detail rows for the given record, sale and shop to grdDetailEntry. When rows
    ''' exist, each row's Delete column receives the btnGridDelete caption in the current system
    ''' language. That lookup takes the first matching entry of the control-description table, so at
    ''' least one entry must exist. The grid structure, settings and total are then rebuilt in that
    ''' order.
    ''' </summary>
    Private Function GetDetail(ByVal PKID As Integer, ByVal SaleID As Integer, ByVal ShopID As Integer)
        Try
            Dim dtTemp As DataTable = New CustomerAlterationDAL().GetDetail(PKID, SaleID, ShopID)
            grdDetailEntry.DataSource = dtTemp
            Dim itemDataView As DataView
            If dtTemp.Rows.Count > 0 Then
                itemDataView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.MyAppTable_ControlDescription.ToString), DataTable), "[Control Type] = 'DataDictionary' AND [Control Name] ='btnGridDelete'", "")

                For Each dRow As DataRow In dtTemp.Rows
                    dRow("Delete") = itemDataView(0).Item(gstrSystemLanguage).ToString
                Next
            End If
            grdDetailEntry.RetrieveStructure()
            ApplyDetailGridSettings()
            GetTotal()
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function GetSaleID(ByVal PKID As Integer, ByVal shopId As Integer) As Integer
        Try
            Return New CustomerAlterationDAL().GetSaleID(PKID, shopId)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function GetSaleIDString(ByVal PKID As Integer, ByVal shopId As Integer) As String
        Try
            Return New CustomerAlterationDAL().GetSaleIDsString(PKID, shopId)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' The next reference number is requested for the logged-in user's shop, so numbering is per
    ''' shop.
    ''' </summary>
    Private Function GetNewRefNo() As Integer
        Try
            Dim RefNODAL As New CustomerAlterationDAL()
            Return RefNODAL.GetNextRefNo(gObjUserInfo.ShopInfo.ShopID)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Private Function funGetNewAlterationID() As Integer
        Try
            Dim RefNODAL As New CustomerAlterationDAL()
            Return RefNODAL.funGetNewAlterationID(gObjUserInfo.ShopInfo.ShopID)
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Sums column index 12 of the detail grid and rounds to a whole number with Math.Round. For
    ''' example, rows of 150.4 and 200.3 give 350.7, shown as 351. A sum of zero or below, or an
    ''' empty grid, shows 0. Errors are shown rather than thrown.
    ''' </summary>
    Private Sub GetTotal()
        Try
            If grdDetailEntry.RowCount > 0 Then
                Dim Total As Double = Math.Round(Val(grdDetailEntry.GetTotal(grdDetailEntry.RootTable.Columns(12), Janus.Windows.GridEX.AggregateFunction.Sum)))
                If Total > 0 Then
                    txtTotal.Text = Total
                Else
                    txtTotal.Text = 0
                End If
            End If
            If grdDetailEntry.RowCount = 0 Then
                txtTotal.Text = 0
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Update Balance Function"
    ''' <summary>
    ''' Posts the amount in txtNewReceipt against the selected record. Paying by credit card
    ''' requires a card type other than the first list entry. The transaction-allowed check runs
    ''' with the server time before the confirmation prompt, so it is made before anything is
    ''' written.
    ''' </summary>
    Private Sub UpdateBalance()
        Dim dtCurrent As DateTime
        Dim intSKUID As Integer
        Dim objCommon As CommonDAL = New CommonDAL()
        Try
            If optClosingCreditCard.Checked = True Then
                If ddlClosingPayMode.SelectedIndex = 0 Then
                    ddlClosingPayMode.Focus()
                    ShowErrorMessage(GetMessageString("gMsgMustSelectCC"))
                    Exit Sub
                End If
            End If
            dtCurrent = CBOCollectionDAL.GetServerDateTime
            ' Formatting to a string and assigning back to DateTime drops fractional seconds. For
            ' example, 14:05:09.734 becomes 14:05:09.
            dtCurrent = Format(dtCurrent, "dd/MMM/yyyy hh:mm:ss tt")
            Call objCommon.checkTransactionAllowedOrNot(gObjUserInfo.ShopInfo.ShopID, gObjUserInfo.POSCode, dtCurrent)
            Dim Result As DialogResult = DialogResult.Yes
            Result = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"))
            If Result = DialogResult.Yes Then
                ' Mode 0 rebuilds mobjModel as a balance update, replacing whatever the model held
                ' from the last save or update.
                FillModelForBalance(0)
                If New CustomerAlterationDAL().UpdateBalance(mobjModel) Then
                    If Not (GetSystemConfigurationValue("Customer_Alteration_SKUID") Is Nothing Or _
                               GetSystemConfigurationValue("Customer_Alteration_SKUID") = "0" Or _
                               (GetSystemConfigurationValue("Customer_Order_SKUID") Is Nothing Or GetSystemConfigurationValue("Customer_Order_SKUID") = "0")) Then
                        If GetSystemConfigurationValue("Customer_Alteration_SKUID") <> "" Then

                            If optNewOrder.Checked = True Then
                                intSKUID = GetSystemConfigurationValue("Customer_Order_SKUID")
                            Else
                                intSKUID = GetSystemConfigurationValue("Customer_Alteration_SKUID")
                            End If

                            If Not IsDBNull(intSKUID) Then
                                If intSKUID <> 0 Then
                                    ' When the SKU test passes, MarkNewSale is called instead of
                                    ' MarkSale, so the receipt is recorded as a separate sale.
                                    MarkNewSale(mobjModel)
                                End If
                            End If
                        End If
                    End If
                    Call GetAllRecords(StrGeneralCond)
                    For i As Integer = 0 To grdAllRecords.RowCount - 1
                        If grdAllRecords.GetRow(i).Cells(0).Value = mobjModel.OrderAltrationID Then
                            grdAllRecords.Row = i
                            Exit For
                        End If
                    Next
                    grdAllRecords_SelectionChanged(Nothing, Nothing)
                    If gblnShowAfterUpdateMessages = True Then
                        ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                        ' Security switches to BeforeView only inside the after-update message
                        ' branch, so it depends on gblnShowAfterUpdateMessages.
                        ApplySecurity(Utility.EnumDataMode.BeforeView, "")
                    End If
                End If
            End If
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub
    ''' <summary>
    ''' Builds a new mobjModel for one of three modes. Mode 0 posts a balance receipt, mode 1 sets
    ''' status "Closed" with closing date and comments, and mode 2 sets status "Time Barred" with
    ''' its date and comments. Because the model is recreated each time, fields a mode does not set
    ''' keep their defaults. Every mode sets the record, shop, POS, reference number and type, and
    ''' the activity log.
    ''' </summary>
    Private Sub FillModelForBalance(ByVal UPDATEFOR As String)
        Dim intCCBankID As Integer
        Dim objDatabase As New MDIParent1()
        Try
            Dim dtCurrentDate As DateTime
            ' With neither payment option checked, cash is forced, so the payment-mode text below
            ' is never left undecided.
            If optClosingCash.Checked = False And optClosingCreditCard.Checked = False Then
                optClosingCash.Checked = True
            End If
            dtCurrentDate = CBOCollectionDAL.GetServerDateTime
            ' The server time is rebuilt from its date plus a 12-hour time string and reparsed.
            ' The result keeps whole seconds only.
            dtCurrentDate = Format(CDate(CStr(dtCurrentDate.Date) & " " & Format(dtCurrentDate, "hh:mm:ss tt")), "dd/MMM/yyyy hh:mm:ss tt")
            If optClosingCash.Checked = True Then
                ' Cash payments carry -1 as the card bank ID. Credit card payments carry the value
                ' selected in ddlClosingPayMode.
                intCCBankID = -1
            ElseIf optClosingCreditCard.Checked = True Then
                intCCBankID = IIf(ddlClosingPayMode.SelectedIndex = 0, "NULL", ddlClosingPayMode.SelectedValue)
            End If

            mobjModel = New Model.CustomerAlteration
            If UPDATEFOR = 0 Then
                With mobjModel
                    .OrderAltrationID = intPKID
                    .ShopID = gObjUserInfo.ShopInfo.ShopID
                    .POSCode = gObjUserInfo.POSCode
                    .RefNo = CInt(txtRefNo.Text)
                    .RefType = IIf(optAlteration.Checked = True, "Alteration", "Order")
                    .PaymentModeForBalance = IIf(optClosingCash.Checked = True, "Cash", "Credit Card")
                    .CreditCardIDforBalance = intCCBankID
                    ' Both AdvanceReceived and BalanceAmount take the new receipt amount, and an
                    ' empty box counts as 0.
                    .AdvanceReceived = If(txtNewReceipt.Text = String.Empty, 0, Convert.ToDouble(txtNewReceipt.Text))
                    .BalanceAmount = If(txtNewReceipt.Text = String.Empty, 0, Convert.ToDouble(txtNewReceipt.Text))
                    .OrderDate = dtCurrentDate
                    .BlnUpdatingBalance = True
                End With

            ElseIf UPDATEFOR = 1 Then
                With mobjModel
                    .OrderAltrationID = intPKID
                    .ShopID = gObjUserInfo.ShopInfo.ShopID
                    .POSCode = gObjUserInfo.POSCode
                    .RefNo = CInt(txtRefNo.Text)
                    .RefType = IIf(optAlteration.Checked = True, "Alteration", "Order")
                    .Status = "Closed"
                    .ClearAtShopDate = dtpClosingDate.Value
                    ' Comments pass through funFilterReserveText, so single quotes arrive doubled.
                    .ClearAtShopComments = funFilterReserveText(txtClosingComments.Text)
                    ' Closing uses only the date part of the server time, while the other two
                    ' modes keep the time of day.
                    .OrderDate = dtCurrentDate.Date
                    .BlnUpdatingBalance = False
                End With
            ElseIf UPDATEFOR = 2 Then
                With mobjModel
                    .OrderAltrationID = intPKID
                    .ShopID = gObjUserInfo.ShopInfo.ShopID
                    .POSCode = gObjUserInfo.POSCode
                    .RefNo = CInt(txtRefNo.Text)
                    .RefType = IIf(optAlteration.Checked = True, "Alteration", "Order")
                    .Status = "Time Barred"
                    .TimeBarredDate = dtpTimeBarred.Value
                    .TimeBarredComments = funFilterReserveText(txtTimeBarredComments.Text)
                    .OrderDate = dtCurrentDate
                    .BlnUpdatingBalance = False
                End With
            End If
            With mobjModel.ActivityLog
                .ShopID = gObjUserInfo.ShopInfo.ShopID
                .ScreenTitle = Me.Text
                .LogGroup = "Shop Activities"
                .UserID = gObjUserInfo.UserID
            End With

        Catch Ex As Exception
            Throw Ex
        Finally
            objDatabase.Dispose()
            objDatabase = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Update A TimeBarred Function
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TimeBarred()
        Try
            If Not IsDate(dtpTimeBarred.Value) Then
                ShowErrorMessage(GetMessageString("gMsgValidBarredDate"))
                dtpTimeBarred.Focus()
            End If
            ' Mode 2 fills the model with the time-barred date and comments from the form. After a
            ' successful DAL call, the list is reloaded and the form is refreshed from the current
            ' grid row.
            FillModelForBalance(2)

            If New CustomerAlterationDAL().TimeBarred(mobjModel) Then
                Call GetAllRecords(StrGeneralCond)
                Call grdAllRecords_SelectionChanged(Nothing, Nothing)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Report parameters are stored before the viewer opens. Passing False selects
    ''' RptCustomerOrder.rpt and True selects rptCustomerOderNew.rpt.
    ''' </summary>
    Private Sub PrintReport(ByVal printoption As Boolean)
        Try
            FunAddReportPramaters(printoption)
            Dim objFrmPrint As New rptViewer
            objFrmPrint.Text = Me.Text
            objFrmPrint.Show()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub FunAddReportPramaters(ByVal printoption As Boolean)
        Dim objTempHashTable As Hashtable
        Try
            objTempHashTable = New Hashtable
            'ReportPath is needed to specify the path of the report.
            If printoption = False Then
                objTempHashTable.Add("ReportPath", "\Customer Reports\RptCustomerOrder.rpt")
            Else
                objTempHashTable.Add("ReportPath", "\Customer Reports\rptCustomerOderNew.rpt")
            End If


            objTempHashTable.Add("pm_CompanyName", Utility.GetSystemConfigurationValue("Invoice_Company_Name"))
            objTempHashTable.Add("pm_CompanyAddress", gObjUserInfo.ShopInfo.shopAddress)
            ' The reference number comes from column 2 of whichever grdAllRecords row is current,
            ' which is the row Save selects just before printing.
            objTempHashTable.Add("@RefNo", grdAllRecords.GetValue(2).ToString)
            Dim intshopId As Integer
            intshopId = gObjUserInfo.ShopInfo.ShopID
            objTempHashTable.Add("@ShopId", intshopId)

            objTempHashTable.Add("PrintRights", "True")
            ' Hashtable.Add raises ArgumentException if ReportParameters is already present. Each
            ' print therefore depends on that key being absent in the global table when this runs.
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.ReportParameters, objTempHashTable)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub frmCustomerPayment_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

End Class
