Imports Model
Imports DAL
Imports Utility.Utility
Imports Janus.Windows.GridEX

''' <summary>
''' Customer receipts and payments: money a credit customer pays in against his account, or money
''' paid out to him (Payment), by cash, credit card or cheque. The welcome screen opens it. For the
''' customer picked in the code box it shows the account since the last closing (carried balance,
''' credit sales, receipts, payments and what is still receivable), lists his receipts (or payments)
''' in this shop, and saves, updates and deletes them through CustomerReceiptDAL (CustomerPaymentDAL).
''' The selected entry prints as rptCustomerReceipt.
''' </summary>
Public Class frmCustomerReceipt
    Implements IGeneral
    Implements IReportsInterface

#Region "Variables Declaration"
    ''' <summary>
    ''' Names of controls from GetFormSecurityControls; a button whose name is absent stays
    ''' disabled.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection
    ''' <summary>
    ''' Filled by FillModel, which only IsValidate calls, and then used at once by Save, Update,
    ''' Delete and PaymentModel. The Finally in btnSave_Click sets it back to Nothing after every
    ''' button action, so it never carries from one action to the next.
    ''' </summary>
    Private mobjModel As CustomerReceipt
    ''' <summary>
    ''' Zero while a new receipt is entered, otherwise the id of the receipt loaded from the grid.
    ''' </summary>
    Private intPkId As Integer = 0
    ''' <summary>
    ''' Stored date of the loaded receipt; updates and deletes are checked against it.
    ''' </summary>
    Private DBTransDate As Date

    ''' <summary>
    ''' Column order of CustomerReceiptDAL.GetAll; cells are read by these positions.
    ''' </summary>
    Private Enum EnumGrid
        ''' <summary>
        ''' Enum values start at 0, so ReceiptID is grid column 0 and CreditCard is column 15. Cells
        ''' are read by these positions both for receipts and for payments, so
        ''' CustomerPaymentDAL.GetAll has to return its columns in the same order. Otherwise the
        ''' hidden, formatted and loaded columns land on the wrong data.
        ''' </summary>
        ReceiptID
        ReceiptNo
        ReceiptDate
        Amount
        BankName
        ChequeNo
        PaymentTypeID
        PaymentType
        Comments
        CustomerName
        ShopID
        CustomerID
        CustomerCode
        CreditLimit
        CreditCardID
        CreditCard
    End Enum
#End Region

#Region "Interface Methods"

    ''' <summary>
    ''' Runs after every RetrieveStructure in GetAllRecords, because rebuilding the columns from the
    ''' new data source drops the settings made here.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            ' Every column starts with no format, so only the date and amount columns set below
            ' carry one.
            For Each col As GridEXColumn In grdAllRecords.RootTable.Columns
                col.FormatString = String.Empty
            Next
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords)
            ' Hidden id columns still hold their values, so grdAllRecords_SelectionChanged and the
            ' row search in Update can read them.
            grdAllRecords.RootTable.Columns(EnumGrid.ReceiptID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGrid.PaymentTypeID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGrid.ShopID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGrid.CustomerID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGrid.CreditCardID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGrid.CreditLimit).Visible = False
            grdAllRecords.RootTable.Columns(EnumGrid.ReceiptDate).FormatString = gstrDisplayDateFormat
            grdAllRecords.RootTable.Columns(EnumGrid.Amount).AggregateFunction = AggregateFunction.Sum
            ' The digit count follows gintAmountRound. With 0, 1234.5 shows as "1,235". With 2,
            ' the string is "###,###,##0.00", so 1234.5 shows as "1,234.50". The total row below
            ' uses the same pattern.
            grdAllRecords.RootTable.Columns(EnumGrid.Amount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.Amount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' There are three states. Add (a customer but no loaded receipt) allows only Save and Cancel.
    ''' Update (a receipt loaded from the grid) allows New, Update, Delete and Print. Anything else
    ''' locks the entry group and every button. Save, Update, Delete and Print are also held off
    ''' unless the user's rights list names them.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            If Mode = EnumDataMode.Add Then
                grpReceipt.Enabled = True
                btnNew.Enabled = False
                ' Is binds tighter than Not, so this reads Not (lookup Is Nothing). The
                ' NameValueCollection indexer gives Nothing for an absent key, so the button is
                ' enabled only when its name is in the rights list.
                btnSave.Enabled = Not mobjControlList("btnSave") Is Nothing
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                btnPrint.Enabled = False
                grdAllRecords.Enabled = True
            ElseIf Mode = EnumDataMode.Update Then
                grpReceipt.Enabled = True
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = Not mobjControlList("btnUpdate") Is Nothing
                btnDelete.Enabled = Not mobjControlList("btnDelete") Is Nothing
                btnCancel.Enabled = False
                btnPrint.Enabled = Not mobjControlList("btnPrint") Is Nothing
                grdAllRecords.Enabled = True
            Else
                ' No customer picked yet: nothing can be entered.
                grpReceipt.Enabled = False
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                btnPrint.Enabled = False
            End If
            ' Record navigation is only enabled while a receipt is loaded.
            SetNavigationButtons(Mode)
            ' The grid bar's export and print are only ever switched off here, never back on.
            If mobjControlList("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Asks first (No is the default); after the delete the list and the account figures reload.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        ' With Condition "Delete", IsValidate skips the field checks and validates against the
        ' stored date, so a receipt whose fields were edited can still be deleted. If the user
        ' declines, or the data layer returns False, nothing reloads and False comes back.
        Try
            If IsValidate(EnumDataMode.Update, "Delete") Then
                If ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    ' The If operator evaluates only the branch it picks, so exactly one data
                    ' layer runs. IIf would have evaluated both calls.
                    If If(optPayment.Checked, (New CustomerPaymentDAL).Deleted(PaymentModel()), (New CustomerReceiptDAL).Deleted(mobjModel)) Then
                        GetAllRecords()
                        Return True
                    End If
                End If
            End If
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' DisplayMember and ValueMember are set before DataSource, so each list binds with the right
    ''' columns from the start.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            cmbPaymentType.DisplayMember = "Payment Type Name"
            cmbPaymentType.ValueMember = "Payment Type ID"
            cmbPaymentType.DataSource = (New CBOCollectionDAL).GetPaymentTypeList()
            Dim dtCards As DataTable = (New CreditCardDAL).GetAll()
            Dim drNew As DataRow = dtCards.NewRow()
            ' The placeholder row, with id 0, sits at index 0. IsValidate rejects index 0 for card
            ' receipts, ReSetControls and a card-less grid row select it, and it stands for "no
            ' card".
            drNew("Credit Card ID") = 0
            drNew("Credit Card Name") = GetMessageString("gstrComboZeroIndexString")
            dtCards.Rows.InsertAt(drNew, 0)
            cmbCreditCard.DisplayMember = "Credit Card Name"
            cmbCreditCard.ValueMember = "Credit Card ID"
            cmbCreditCard.DataSource = dtCards
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Builds a fresh model on each call. intPkId is 0 for a new entry, otherwise the id of the row
    ''' loaded from the grid, which is also the payment id when payments are shown.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            mobjModel = New CustomerReceipt
            With mobjModel
                .CustomerReceiptID = intPkId
                .Customer.MemberID = txtCustomerCode.CustomerID
                .Customer.MemberName = txtCustomerCode.CustomerName
                .MemberShopID = txtCustomerCode.SelectedCustomerShopID
                .CreditLimit = txtCustomerCode.CustomerCreditLimit
                .Shop = New Shop
                .Shop.ShopID = gObjUserInfo.ShopInfo.ShopID
                .ReceiptNO = txtReceiptNo.Text.Trim
                ' The picked day with the server's time of day, as the other shop transactions
                ' are stamped.
                Dim dtServer As Date = CBOCollectionDAL.GetServerDateTime()
                ' Only the date part comes from the picker. For example, a picked day combined
                ' with a server time of 14:32:10 is saved as that day at 14:32:10.
                .TransactionDate = New Date(dtpReceiptDate.Value.Year, dtpReceiptDate.Value.Month, dtpReceiptDate.Value.Day, dtServer.Hour, dtServer.Minute, dtServer.Second)
                .TransactionTime = .TransactionDate
                ' CDbl cannot fail here, because IsValidate has already checked IsNumeric and a
                ' positive amount before calling FillModel.
                .Amount = CDbl(txtAmount.Text.Trim)
                .PaymentTypeID = CInt(cmbPaymentType.SelectedValue)
                ' Bank details belong to cheques and the card to card receipts only.
                .BankName = IIf(.PaymentTypeID = PaymentType.BankChecque, txtBankName.Text.Trim, "")
                .ChequeNo = IIf(.PaymentTypeID = PaymentType.BankChecque, txtChequeNo.Text.Trim, "")
                ' Concatenating with "" turns a Nothing SelectedValue into "", and Val of "" is 0,
                ' so no selection stores card id 0.
                .CreditCard.CreditCardID = IIf(.PaymentTypeID = PaymentType.CreditCard, Val("" & cmbCreditCard.SelectedValue), 0)
                .Comments = txtComments.Text.Trim
                ' The concatenation gives "" instead of Nothing when no POS code is set.
                .PostCode = "" & gObjUserInfo.POSCode
                .ActivityLog = New ActivityLog
                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                .ActivityLog.ScreenTitle = Me.Text
                .ActivityLog.LogGroup = "Shop Activities"
                .ActivityLog.UserID = gObjUserInfo.UserID
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the picked customer's account figures and receipts, then shows the first receipt
    ''' (or an empty entry when he has none).
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        ' The account figures are refreshed on every reload, so a save, update or delete is
        ' reflected in the receivable at once.
        Try
            ShowAccountSummary()
            If optPayment.Checked Then
                grdAllRecords.DataSource = (New CustomerPaymentDAL).GetAll(txtCustomerCode.CustomerID, gObjUserInfo.ShopInfo.ShopID)
            Else
                grdAllRecords.DataSource = (New CustomerReceiptDAL).GetAll(txtCustomerCode.CustomerID, gObjUserInfo.ShopInfo.ShopID)
            End If
            ' RetrieveStructure rebuilds the columns from the new source, because receipts and
            ' payments name their columns differently.
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
            If grdAllRecords.RecordCount = 0 Then
                ReSetControls()
            Else
                ' Calling the handler directly loads the first row whether or not setting Row
                ' raises SelectionChanged.
                grdAllRecords.Row = 0
                grdAllRecords_SelectionChanged(Nothing, Nothing)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Checks the entry, fills mobjModel and runs the data layer's checks for the action
    ''' (Condition "Update" or "Delete" for a loaded receipt).
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        ' The field checks run in order and stop at the first failure, putting focus on that
        ' control. The data layer checks ignore return values, so any objection they raise can
        ' only stop the action by throwing; the button or key handler then shows it.
        Try
            If txtCustomerCode.CustomerID <= 0 Then
                ShowValidationMessage(GetMessageString("gstrValueRequired"))
                txtCustomerCode.Focus()
                Return False
            End If
            ' A delete needs only the customer, the id and the stored date, so the entry fields
            ' are not checked.
            If Condition <> "Delete" Then
                If txtReceiptNo.Text.Trim = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrValueRequired"))
                    txtReceiptNo.Focus()
                    Return False
                End If
                If Not IsNumeric(txtAmount.Text.Trim) Then
                    ShowValidationMessage(GetMessageString("gMsgInvalidValue"))
                    txtAmount.Focus()
                    Return False
                End If
                ' IsNumeric runs first, so CDbl is only reached for a number. For example, "0" and
                ' "-5" are rejected here, while "abc" is rejected above.
                If CDbl(txtAmount.Text.Trim) <= 0 Then
                    ShowValidationMessage(GetMessageString("gMsgAmountCantZero"))
                    txtAmount.Focus()
                    Return False
                End If
                If cmbPaymentType.SelectedIndex < 0 Then
                    ShowValidationMessage(GetMessageString("gstrMsgComboSelectionRequired"))
                    cmbPaymentType.Focus()
                    Return False
                End If
                ' Index 0 is the placeholder row, so card receipts need a real card picked.
                If CInt(cmbPaymentType.SelectedValue) = PaymentType.CreditCard AndAlso cmbCreditCard.SelectedIndex <= 0 Then
                    ShowValidationMessage(GetMessageString("gstrMsgComboSelectionRequired"))
                    cmbCreditCard.Focus()
                    Return False
                End If
            End If
            FillModel()
            Dim objDAL As New CustomerReceiptDAL
            If Mode = EnumDataMode.Add Then
                If optPayment.Checked Then
                    Call New CustomerPaymentDAL().IsValidateForSave(PaymentModel())
                Else
                    objDAL.IsValidateForSave(mobjModel, gObjUserInfo.ShopInfo.ShopID)
                End If
                ' The shop and POS are checked against the new receipt's date, which is the picked
                ' day with the server's time.
                Call New CommonDAL().checkTransactionAllowedOrNot(gObjUserInfo.ShopInfo.ShopID, "" & gObjUserInfo.POSCode, mobjModel.TransactionDate)
            Else
                ' A delete keeps the stored date; an update must pass for the stored day and the
                ' new one.
                If Condition = "Delete" Then mobjModel.TransactionDate = DBTransDate
                If optPayment.Checked Then
                    Call New CustomerPaymentDAL().IsValidateForUpdateDelete(PaymentModel(), DBTransDate)
                Else
                    objDAL.IsValidateForUpdateDelete(mobjModel, DBTransDate, gObjUserInfo.ShopInfo.ShopID)
                End If
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Clearing intPkId is what marks the entry as new. Print, FillModel and the mode chosen in
    ''' ApplySecurity all depend on it. DBTransDate is not cleared.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            intPkId = 0
            txtReceiptNo.Text = String.Empty
            dtpReceiptDate.Value = CBOCollectionDAL.GetServerDateTime()
            txtAmount.Text = String.Empty
            ' Guards against an unbound list, where setting a value would have nothing to select.
            If cmbPaymentType.Items.Count > 0 Then cmbPaymentType.SelectedValue = CInt(PaymentType.Cash)
            If cmbCreditCard.Items.Count > 0 Then cmbCreditCard.SelectedIndex = 0
            txtBankName.Text = String.Empty
            txtChequeNo.Text = String.Empty
            txtComments.Text = String.Empty
            ' Called directly so the cheque and card controls match Cash even when the selected
            ' value did not change.
            cmbPaymentType_SelectedIndexChanged(Nothing, Nothing)
            ' With no customer picked, the screen goes to the locked state instead of Add.
            ApplySecurity(IIf(txtCustomerCode.CustomerID > 0, EnumDataMode.Add, EnumDataMode.None))
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The confirmation is asked only when gblnShowSaveConfirmationMessages is set; otherwise the
    ''' answer counts as Yes.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If IsValidate(EnumDataMode.Add) Then
                Dim msgResult As DialogResult = Windows.Forms.DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    msgResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                If msgResult = Windows.Forms.DialogResult.Yes Then
                    If If(optPayment.Checked, (New CustomerPaymentDAL).Add(PaymentModel()), (New CustomerReceiptDAL).Add(mobjModel)) Then
                        ' GetAllRecords loads the first row in Update mode, and ReSetControls then
                        ' turns the form back into a blank entry. The list shows the new receipt
                        ' while the form is ready for the next one.
                        GetAllRecords()
                        ReSetControls()
                        Return True
                    End If
                End If
            End If
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Both are left empty; IGeneral requires them.
    ''' </summary>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub

    ''' <summary>
    ''' Navigation is only possible while a receipt is loaded. In Add and locked modes, all four
    ''' buttons are disabled.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            Dim blnEnable As Boolean = (Mode = EnumDataMode.Update)
            btnFirst.Enabled = blnEnable
            btnPrevious.Enabled = blnEnable
            btnNext.Enabled = blnEnable
            btnLast.Enabled = blnEnable
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Overloads Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            If IsValidate(EnumDataMode.Update, "Update") Then
                If ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    If If(optPayment.Checked, (New CustomerPaymentDAL).Update(PaymentModel()), (New CustomerReceiptDAL).Update(mobjModel)) Then
                        ' The id is taken before GetAllRecords, which moves the selection to row 0
                        ' and loads that row.
                        Dim intID As Integer = mobjModel.CustomerReceiptID
                        GetAllRecords()
                        ' The selection stays on the updated receipt.
                        For intIndex As Integer = 0 To grdAllRecords.RowCount - 1
                            ' Val("" & value) turns an empty cell into 0 instead of throwing. If
                            ' no row matches, the selection stays on the first row.
                            If Val("" & grdAllRecords.GetRow(intIndex).Cells(EnumGrid.ReceiptID).Value) = intID Then
                                grdAllRecords.Row = intIndex
                                Exit For
                            End If
                        Next
                        ' The closing message depends on gblnShowAfterUpdateMessages, while the
                        ' update confirmation above is always asked.
                        If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                        Return True
                    End If
                End If
            End If
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Report"

    ''' <summary>
    ''' The receipt report needs no selection text; everything goes in through
    ''' FunAddReportPramaters.
    ''' </summary>
    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria
        Return ""
    End Function

    ''' <summary>
    ''' Hands the selected receipt to the receipt report through the shared hash table.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        ' Called by btnPrint_Click just before the viewer opens, and only when a receipt is
        ' loaded.
        Try
            Dim objHshTable As New Hashtable
            objHshTable.Add("ReportPath", "\Customer Reports\rptCustomerReceipt.rpt")
            objHshTable.Add("strCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
            objHshTable.Add("StrCompanyAddress", GetSystemConfigurationValue("Company_Address"))
            objHshTable.Add("mCust_Receipt_id", intPkId)
            ' Carries the number of decimal places from gintAmountRound.
            objHshTable.Add("blnEnablePointInValue", gintAmountRound)
            ' Both dates are the stored date of the loaded receipt in yyyy-MM-dd form, so the
            ' report range covers just that day.
            objHshTable.Add("Fromdate", DBTransDate.ToString("yyyy-MM-dd"))
            objHshTable.Add("Todate", DBTransDate.ToString("yyyy-MM-dd"))
            ' Rights are passed as the strings "True" and "False", taken from the same rights list
            ' as the buttons.
            objHshTable.Add("PrintRights", IIf(mobjControlList("btnPrint") Is Nothing, "False", "True"))
            objHshTable.Add("ExportRights", IIf(mobjControlList("btnExport") Is Nothing, "False", "True"))
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.UserRightsComboData, objHshTable)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Account since the last closing, from CustomerReceiptDAL.CalculateSalesAgainstCustomer:
    ''' receivable = carried balance + credit sales + payments - receipts, for example
    ''' 500 + 300 + 50 - 200 = 650.
    ''' </summary>
    Private Sub ShowAccountSummary()
        ' Every figure is cleared first, so a cleared customer or a failed calculation leaves them
        ' blank. The credit limit below is set in both cases.
        txtLastClosingDate.Text = String.Empty
        txtOpeningBalance.Text = String.Empty
        txtCreditSales.Text = String.Empty
        txtReceipts.Text = String.Empty
        txtPayments.Text = String.Empty
        txtReceivable.Text = String.Empty
        txtCreditLimit.Text = String.Empty
        If txtCustomerCode.CustomerID <= 0 Then Exit Sub
        ' A separate object is used, so the account lookup leaves the entry model alone.
        Dim objReceipt As New CustomerReceipt
        objReceipt.Customer.MemberID = txtCustomerCode.CustomerID
        objReceipt.Shop.ShopID = gObjUserInfo.ShopInfo.ShopID
        If (New CustomerReceiptDAL).CalculateSalesAgainstCustomer(objReceipt) Then
            txtLastClosingDate.Text = Format(objReceipt.LastClsoingDate, gstrDisplayDateFormat)
            ' Math.Round rounds a midpoint to the even digit. With gintAmountRound 2, 650.456
            ' gives 650.46, but 0.125 gives 0.12.
            txtOpeningBalance.Text = Math.Round(objReceipt.LastClosingAmount, gintAmountRound)
            txtCreditSales.Text = Math.Round(objReceipt.SaleAmount, gintAmountRound)
            txtReceipts.Text = Math.Round(objReceipt.ReceiveAmount, gintAmountRound)
            txtPayments.Text = Math.Round(objReceipt.PaidAmount, gintAmountRound)
            txtReceivable.Text = Math.Round(objReceipt.LastClosingAmount + objReceipt.SaleAmount + objReceipt.PaidAmount - objReceipt.ReceiveAmount, gintAmountRound)
        End If
        txtCreditLimit.Text = txtCustomerCode.CustomerCreditLimit
    End Sub

    ''' <summary>
    ''' The entry as a payment to the customer, for CustomerPaymentDAL: the same fields as the
    ''' receipt FillModel has just filled.
    ''' </summary>
    Private Function PaymentModel() As CustomerPayment
        ' Reads mobjModel, so it is only valid after FillModel has run inside IsValidate. The id
        ' is intPkId, which is the payment id when the payment list is shown.
        Dim objPayment As New CustomerPayment
        With objPayment
            .CustomerPaymentID = mobjModel.CustomerReceiptID
            .Customer = mobjModel.Customer
            .MemberShopID = mobjModel.MemberShopID
            .CreditLimit = mobjModel.CreditLimit
            .Shop = mobjModel.Shop
            .PaymentNO = mobjModel.ReceiptNO
            .TransactionDate = mobjModel.TransactionDate
            .TransactionTime = mobjModel.TransactionTime
            .Amount = mobjModel.Amount
            .PaymentTypeID = mobjModel.PaymentTypeID
            .BankName = mobjModel.BankName
            .ChequeNo = mobjModel.ChequeNo
            .CreditCard = mobjModel.CreditCard
            .Comments = mobjModel.Comments
            .PostCode = mobjModel.PostCode
            .ActivityLog = mobjModel.ActivityLog
        End With
        Return objPayment
    End Function

#End Region

#Region "Form Events"

    ''' <summary>
    ''' The rights list is loaded first, because ApplySecurity reads it and
    ''' optReceipt_CheckedChanged treats Nothing as "not loaded yet". FillCombos must run before
    ''' ReSetControls, so Cash and the placeholder card can be selected.
    ''' </summary>
    Private Sub frmCustomerReceipt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            ' Receipts are taken from credit customers of this shop only.
            txtCustomerCode.ShowOnlyCreditCustomers = True
            txtCustomerCode.FilterByShopID = gObjUserInfo.ShopInfo.ShopID
            FillCombos()
            ReSetControls()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmCustomerReceipt_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            ' This runs on every activation, not just the first, so the main window's shop combo
            ' is set each time the screen comes to the front.
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' KeyPreview is on, so these shortcuts reach the form first; each follows its button's
    ''' Enabled state.
    ''' </summary>
    Private Sub frmCustomerReceipt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' The comparison binds tighter than And, so each test means Control is held and the
            ' key matches. Ctrl+E acts as Cancel.
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled Then Save()
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled Then Update()
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled Then Delete()
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled Then ReSetControls()
            ElseIf e.Control And e.KeyCode = Keys.E Then
                If btnCancel.Enabled Then grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves every action button and tells them apart by Name. Errors from Save,
    ''' Update and Delete surface here as a message.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnSave.Click, btnCancel.Click, btnUpdate.Click, btnDelete.Click, btnExit.Click
        Try
            Dim btnButton As Button = CType(sender, Button)
            If btnButton.Name = btnNew.Name Then
                ReSetControls()
                txtReceiptNo.Focus()
            ElseIf btnButton.Name = btnSave.Name Then
                Save()
            ElseIf btnButton.Name = btnUpdate.Name Then
                Update()
            ElseIf btnButton.Name = btnDelete.Name Then
                Delete()
            ElseIf btnButton.Name = btnCancel.Name Then
                ' Cancel reloads the selected row, or gives a blank entry when the grid is empty.
                grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf btnButton.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Runs whether the action worked or threw, so the next action always rebuilds the
            ' model.
            mobjModel = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Moving Row makes the grid's SelectionChanged load that receipt. Any error here is silently
    ''' ignored.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Try
            Dim btnButton As Button = CType(sender, Button)
            If btnButton.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf btnButton.Name = btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then grdAllRecords.Row = grdAllRecords.Row - 1
            ElseIf btnButton.Name = btnNext.Name Then
                ' This stops at the last record. With 5 records (rows 0 to 4), Next does nothing
                ' on row 4.
                If grdAllRecords.Row >= 0 AndAlso grdAllRecords.Row < grdAllRecords.RecordCount - 1 Then grdAllRecords.Row = grdAllRecords.Row + 1
            ElseIf btnButton.Name = btnLast.Name Then
                ' These buttons are only enabled in Update mode, which needs at least one record,
                ' so this is not reached with an empty grid.
                grdAllRecords.Row = grdAllRecords.RecordCount - 1
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            ' An id of 0 means no receipt is loaded, so there is nothing to print.
            If intPkId = 0 Then
                ShowErrorMessage(GetMessageString("gMsgNoDataFoundInGrid"))
                Exit Sub
            End If
            ' The parameters go into the global table before the viewer is created.
            FunAddReportPramaters()
            Dim frmRptViewerForm As New rptViewer
            frmRptViewerForm.Text = Me.Text
            frmRptViewerForm.Show()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A customer picked (or cleared) in the code box reloads his account and receipts.
    ''' </summary>
    Private Sub txtCustomerCode_GetCustomer(ByVal sender As uiCtrlCustomerCode) Handles txtCustomerCode.GetCustomer
        ' The reload also runs when the customer is cleared; ShowAccountSummary then blanks the
        ' figures and ReSetControls locks the screen.
        Try
            lblCustomerName.Text = sender.CustomerName
            GetAllRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the selected receipt into the entry fields and switches to Update mode.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAllRecords.SelectionChanged
        ' An empty grid resets the entry. Total and group rows are not records, so they leave the
        ' loaded receipt as it was.
        Try
            If grdAllRecords.RecordCount = 0 OrElse grdAllRecords.GetRow Is Nothing Then
                ReSetControls()
                Exit Sub
            ElseIf grdAllRecords.GetRow.RowType <> RowType.Record Then
                Exit Sub
            End If
            With grdAllRecords.GetRow
                ' While the grid is rebound (receipts and payments name their columns apart) its row
                ' has no values yet.
                If Not IsNumeric(.Cells(EnumGrid.ReceiptID).Value) OrElse Not IsDate(.Cells(EnumGrid.ReceiptDate).Value) Then Exit Sub
                intPkId = CInt(.Cells(EnumGrid.ReceiptID).Value)
                txtReceiptNo.Text = "" & .Cells(EnumGrid.ReceiptNo).Value
                ' The stored date is kept for the update and delete checks in IsValidate and for
                ' the report's date range.
                DBTransDate = CDate(.Cells(EnumGrid.ReceiptDate).Value)
                dtpReceiptDate.Value = DBTransDate
                txtAmount.Text = "" & .Cells(EnumGrid.Amount).Value
                cmbPaymentType.SelectedValue = CInt(.Cells(EnumGrid.PaymentTypeID).Value)
                txtBankName.Text = "" & .Cells(EnumGrid.BankName).Value
                txtChequeNo.Text = "" & .Cells(EnumGrid.ChequeNo).Value
                ' A receipt without a card selects the placeholder row.
                If IsDBNull(.Cells(EnumGrid.CreditCardID).Value) Then
                    cmbCreditCard.SelectedIndex = 0
                Else
                    cmbCreditCard.SelectedValue = CInt(.Cells(EnumGrid.CreditCardID).Value)
                End If
                txtComments.Text = "" & .Cells(EnumGrid.Comments).Value
            End With
            ' Called directly so the cheque and card controls match the loaded payment type.
            cmbPaymentType_SelectedIndexChanged(Nothing, Nothing)
            ApplySecurity(EnumDataMode.Update)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Switching between receipts and payments lists the customer's entries of that kind.
    ''' </summary>
    Private Sub optReceipt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optReceipt.CheckedChanged, optPayment.CheckedChanged
        ' Both buttons share this handler. The one turning off fails the Checked test, so a switch
        ' reloads the list only once.
        Try
            ' The designer checks Receipt before the screen has loaded.
            If mobjControlList Is Nothing Then Exit Sub
            If CType(sender, RadioButton).Checked Then GetAllRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Cheque receipts show the bank and cheque number, card receipts the card.
    ''' </summary>
    Private Sub cmbPaymentType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPaymentType.SelectedIndexChanged
        ' Val("" & value) gives 0 when nothing is selected, which hides both the cheque group and
        ' the card controls. Errors here are ignored.
        Try
            Dim intType As Integer = Val("" & cmbPaymentType.SelectedValue)
            grpCheque.Visible = (intType = PaymentType.BankChecque)
            lblCreditCard.Visible = (intType = PaymentType.CreditCard)
            cmbCreditCard.Visible = (intType = PaymentType.CreditCard)
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
