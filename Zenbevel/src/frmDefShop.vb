' Holds the designer-managed half of a Windows Forms dialog that edits a shop record and
' implements IGeneral. It declares the dialog's controls: sales-tax, VAT and discount check boxes,
' a VAT percentage box, a price-includes-VAT list, GL account inputs, a user list, a minutes
' spinner, customer-display text boxes and a line-items grid. It also holds the per-form state
' those controls feed: the shop models, the selected shop and employee keys, and a user table. The
' constructor must build the controls before any of these fields are read, and Dispose releases
' them when the form closes.
Imports Utility
Imports Utility.modExceptionHandler
Imports Utility.modMain
Imports Model
Imports System.Windows.Forms
Imports SyncUserCreation

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDefShop
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not during finalization. The field
        ' can be Nothing when no designer components were registered, so the check avoids a null
        ' dereference.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs even when components is Nothing, so the form's window handle and
        ' child controls are still released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach to these controls through Handles clauses. Friend
    ''' exposes them to other code in the same assembly.
    ''' </summary>
    Friend WithEvents chkSaleTax As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents opttemp As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowHistory As System.Windows.Forms.CheckBox
    Friend WithEvents TabPgShopLineItems As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' This grid comes from the Janus GridEX library, not from the standard WinForms controls.
    ''' </summary>
    Friend WithEvents grdShopLineItms As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar6 As Zenbevel.uiCtrlGridBar
    Friend WithEvents lblShopInfo6 As System.Windows.Forms.Label
    Friend WithEvents txtGLShop As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnMakeShopNRepl As System.Windows.Forms.Button
    Friend WithEvents cmbUser As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite the txt prefix, this is a NumericUpDown, so its Value is a Decimal bounded by the
    ''' control's Minimum and Maximum.
    ''' </summary>
    Friend WithEvents txtMins As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkIntegratedWithGL As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents uichkShopBasedVAT As System.Windows.Forms.CheckBox
    Friend WithEvents txtVATPercentage As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chkSubtractCustomerDiscount As System.Windows.Forms.CheckBox
    Friend WithEvents chkSubtractUnitDiscount As System.Windows.Forms.CheckBox
    Friend WithEvents ddlPriceIncludesVAT As System.Windows.Forms.ComboBox
    Friend WithEvents chkSubtractMarketingDiscount As System.Windows.Forms.CheckBox
    Friend WithEvents chkSubtractAdjustmentDiscount As System.Windows.Forms.CheckBox
    Friend WithEvents chkDiscountTAGPrice As System.Windows.Forms.CheckBox
    Friend WithEvents lblPhone1 As System.Windows.Forms.Label
    Friend WithEvents txt_Poldisplay1 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Poldisplay As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite the txt prefix, this is the custom uiCtrlGLAccount control rather than a TextBox.
    ''' </summary>
    Friend WithEvents txtGLPhyAuditExpense As uiCtrlGLAccount
    Friend WithEvents lblPhyAuditExpAc As System.Windows.Forms.Label
    Friend WithEvents grp_CustomerDisplay As System.Windows.Forms.GroupBox
    Friend WithEvents txt_Poldisplay2 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label

#Region "Member Variables"


    ''' <summary>
    ''' NameValueCollection maps string keys to string values and can keep several values under one
    ''' key.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    Private mobjShopModel As Model.Shop
    Private mobjShopEmployeeModel As Model.ShopEmployee
    Private mobjShopAccountModel As Model.ShopAccounts
    Private mobjShopCreditCardModel As Model.ShopCreditCards
    Private mobjShopDiscountSharingModel As Model.ShopDiscountSharing


    Private mblnIsAnyShopSelected As Boolean
    Private mintPkShopId As Integer
    Private mintPkShopEmployeeID As Integer
    ''' <summary>
    ''' The explicit False matches the Boolean default, so the form starts in its non-replicated
    ''' state.
    ''' </summary>
    Private mblnIsReplecatedShop As Boolean = False
    Private mdtUserList As DataTable
    Private mintColIndexInSharingGrid As Integer = 0
    ''' <summary>
    ''' Starts as "0" rather than Nothing, so string operations on it are valid before any
    ''' assignment.
    ''' </summary>
    Private mstrLineItemsList As String = "0"

#End Region

    ''' <summary>
    ''' InitializeComponent has to run first. Until it does, every WithEvents control field is
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Interface Implementation"

#Region "Privates"

#Region "Component Designer generated code"

#End Region

#End Region

#End Region

End Class
