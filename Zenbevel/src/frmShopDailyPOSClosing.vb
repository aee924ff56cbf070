' Declares a Windows Forms window for a shop's daily point-of-sale closing. The window has a Janus
' grid, a shop list, date pickers, cash and balance text boxes and a row of record buttons. A long
' set of Double fields holds running figures such as cash and credit sales, credit card balances,
' expenses, discounts, membership fees and head-office shares. Construction calls
' InitializeComponent before anything else. Dispose frees the components container only when
' disposing managed state, then always hands off to the base Form.
Imports Janus.Windows.GridEX
Imports System.Data.SqlClient
Imports System.Data.DataRow

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmShopDailyPOSClosing
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Implements IReportsInterface

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' These controls are declared WithEvents so that Handles clauses can attach to their events.
    ''' Each field stays Nothing until a control instance is assigned to it, so any code that uses
    ''' them must run after construction.
    ''' </summary>
    Friend WithEvents TabDaySummaryReport As System.Windows.Forms.TabControl
    Friend WithEvents TabPgDaySummaryReport As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' GridEX comes from the imported Janus.Windows.GridEX library. UiCtrlGridBar1 and UilstShop
    ''' are controls of the project's own types, uiCtrlGridBar and uiListControl.
    ''' </summary>
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkSystemCash As System.Windows.Forms.CheckBox
    Friend WithEvents fraSysCash As System.Windows.Forms.GroupBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtCashDifference As System.Windows.Forms.TextBox
    Friend WithEvents txtCash As System.Windows.Forms.TextBox
    Friend WithEvents txtSystemCash As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtSDRDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents grpBoxSearchCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents UilstShop As Zenbevel.uiListControl
    Friend WithEvents grpBoxDateRange As System.Windows.Forms.GroupBox
    Friend WithEvents dtToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblSeparator As System.Windows.Forms.Label
    Friend WithEvents dtFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The button set covers record navigation (first, previous, next, last), editing (new, save,
    ''' update, delete, cancel), a report and exit.
    ''' </summary>
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents btnReport As System.Windows.Forms.Button
    Friend WithEvents txtClosing As System.Windows.Forms.TextBox
    Friend WithEvents txtCashSubmitted As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPhysicalCash As System.Windows.Forms.TextBox
    Friend WithEvents txtOpeningBalance As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

    'Maintains list of all the controls for validations and Control data updation that are non bound
    Private mobjControlList As System.Collections.Specialized.NameValueCollection

    ''' <summary>
    ''' This private field starts as Nothing, so any member that reads it needs an instance assigned
    ''' first.
    ''' </summary>
    Private mobjModel As Model.ModelPOSClosing

    ''' <summary>
    ''' In Visual Basic, Dim at class level means Private, so only the fields marked Public below
    ''' can be reached from outside the form. Every Double here starts at 0 when the form is
    ''' constructed.
    ''' </summary>
    Dim dblCreditCardCommission As Double
    Dim dblCreditCardOpeningBalance As Double
    Dim dblCreditCardCurrentBalance As Double
    Dim dblCreditCardClosingBalance As Double
    Dim dblCheckDepositedOrReceived As Double
    Private dblCurrentCreditCardClosing As Double
    Private dblShopTotExpenses As Double
    ''' <summary>
    ''' Any code holding the form instance can read or overwrite these Public Double fields, so the
    ''' form does not control their values by itself.
    ''' </summary>
    Public dblGlobal_POSCreditCardCommission As Double
    Public dblGlobal_POSCreditCardOpeningBalance As Double
    Public dblGlobal_POSCurrentCreditCardBalance As Double
    Public dblGlobal_POSChequeRecivedDeposited As Double
    Dim dblGlobal_POSCreditCardClosingBalance As Double
    Dim dblGlobal_CreditCardCommission As Double
    Dim dblGlobal_CreditCardOpeningBalance As Double
    Dim dblGlobal_CurrentCreditCardBalance As Double
    Dim dblGlobal_ChequeRecivedDeposited As Double
    Dim dblGlobal_CreditCardClosingBalance As Double
    Dim dblGlobal_CashSales As Double
    Dim dblGlobal_CashSalesReturn As Double
    Dim dblGlobal_CreditSalesReturn As Double
    Dim dblGlobal_CashDifference As Double
    Dim dblGlobal_PhysicalCash As Double
    Dim dblGlobal_Expense As Double
    Dim dblGlobal_CashSubmitted As Double
    Public dblGlobal_CashMemberShipFee As Double
    Public dblGlobal_MemberShipFeeOnCreditCard As Double
    Dim dblGlobal_CreditCardSales As Double
    Dim dblGlobal_CreditSales As Double
    Dim dblGlobal_VendorPayments As Double
    Dim dblGlobal_VendorBankPayments As Double
    Dim dblGlobal_CustomerSales As Double
    Dim dblGlobal_FromHOAccount As Double
    Dim dblGlobal_FromBankAccount As Double
    Dim dblGlobal_FromOtherAccount As Double
    Dim dblGlobal_ToHOAccount As Double
    Dim dblGlobal_ToBankAccount As Double
    Dim dblGlobal_ToOtherAccount As Double
    ''' <summary>
    ''' Unlike the Double fields, this String starts as Nothing, so reading it before assignment
    ''' returns Nothing.
    ''' </summary>
    Dim strGlobal_ExpenseQuery As String
    Public dblGlobal_OpeningPayableTOHO As Double
    Public dblGlobal_NetCashSales As Double
    Public dblGlobal_FranchiseGrossMargin_HO As Double
    Public dblGlobal_FranchiseGrossMargin_Franchise As Double
    Public dblGlobal_GrossSalesShare_HO As Double
    Public dblGlobal_FranchiseExpenseReceivableFromHO As Double
    Public dblGlobal_AmountReceivedFromHO As Double
    Public dblGlobal_AmountPaidToHO As Double
    Private dblGlobal_CashProductDiscount As Double
    Private dblGlobal_CreditProductDiscount As Double
    Public dblGlobal_ProductDiscount_HO As Double
    Public dblGlobal_ProductDiscount_Franchise As Double
    Public dblGlobal_CashMembershipDiscount As Double
    Public dblGlobal_CreditMembershipDiscount As Double
    Public dblGlobal_MembershipDiscountHO As Double
    Public dblGlobal_MembershipDiscountFranchise As Double
    Public dblGlobal_CashDiscountHO As Double
    Public dblGlobal_CashDiscountFranchise As Double
    Public dblGlobal_DisocuntFranchiseFinal As Double
    Public dblGlobal_DiscountHOFinal As Double
    Public dblGlobal_FranchiseNetMargin As Double
    Public dblGlobal_FranchiseNetMargin_HO As Double
    Dim dblGlobal_POSIncome As Double
    Dim dblGlobal_Income As Double
    Dim dblGlobal_POSSubmittedCash As Double

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this constructor. InitializeComponent runs
    ''' first so that the control fields can be filled before any other setup touches them.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so components.Dispose is never called on a Nothing container.
        ' When disposing is False, managed components are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Form disposal runs in every case and comes after the container is freed. This
        ' means the form's own resources are released even when there is no container.
        MyBase.Dispose(disposing)
    End Sub
End Class
