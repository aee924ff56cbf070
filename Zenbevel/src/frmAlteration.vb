' Declares the controls and working fields of a Windows Forms window that implements IGeneral,
' with a constructor that builds the controls and a Dispose override that releases them. Controls
' are declared WithEvents, so any handler with a Handles clause attaches as soon as the
' constructor assigns the field. The private fields hold their type defaults (0, Nothing,
' DateTime.MinValue) until assigned. Dispose frees the components container first and then lets
' the base form release its own resources.
Imports System.Windows.Forms
Imports Utility
Imports System.Data.SqlClient
Imports DAL
Imports Model
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAlteration
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means reassigning one of these fields detaches Handles-bound handlers from the
    ''' old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents dtpOrderDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents grpAlteration As System.Windows.Forms.GroupBox
    Friend WithEvents optNewOrder As System.Windows.Forms.RadioButton
    Friend WithEvents optAlteration As System.Windows.Forms.RadioButton
    Friend WithEvents lblNewOrder As System.Windows.Forms.Label
    Friend WithEvents lblAlteration As System.Windows.Forms.Label
    Friend WithEvents lblCustomer As System.Windows.Forms.Label
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents lblPhone As System.Windows.Forms.Label
    Friend WithEvents grpTechDtl As System.Windows.Forms.GroupBox
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar3 As Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents grpOrderStatus As System.Windows.Forms.GroupBox
    Friend WithEvents ddlSearchStatus As System.Windows.Forms.ComboBox
    Friend WithEvents lblSearchMobile As System.Windows.Forms.Label
    Friend WithEvents grpOrderType As System.Windows.Forms.GroupBox
    Friend WithEvents optSearchBoth As System.Windows.Forms.RadioButton
    Friend WithEvents optSearchAlteration As System.Windows.Forms.RadioButton
    Friend WithEvents optSearchNewOrder As System.Windows.Forms.RadioButton
    Friend WithEvents grpRefRange As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtRange2 As System.Windows.Forms.TextBox
    Friend WithEvents txtRange1 As System.Windows.Forms.TextBox
    Friend WithEvents grpSeacrhPhoneCustomer As System.Windows.Forms.GroupBox
    Friend WithEvents txtSearchCustomer As System.Windows.Forms.TextBox
    Friend WithEvents txtSearchPhone As System.Windows.Forms.TextBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkPrintInvoice As System.Windows.Forms.CheckBox
    Friend WithEvents grpProductSKU As System.Windows.Forms.GroupBox
    Friend WithEvents txtProductCode As uiCtrlProductCode
    Friend WithEvents chkHold As System.Windows.Forms.CheckBox
    Friend WithEvents btnCopyNew As System.Windows.Forms.Button
    Friend WithEvents chkShowOpenOrder As System.Windows.Forms.CheckBox
    Friend WithEvents grpSearchDates As System.Windows.Forms.GroupBox
    Friend WithEvents optSearchAllDates As System.Windows.Forms.RadioButton
    Friend WithEvents optTryDates As System.Windows.Forms.RadioButton
    Friend WithEvents optSearchOrderDates As System.Windows.Forms.RadioButton
    Friend WithEvents optDeliveryDates As System.Windows.Forms.RadioButton
    Friend WithEvents dtpSearchStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpSearchEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents ddlLineItem As System.Windows.Forms.ComboBox
    Friend WithEvents btn3Print As System.Windows.Forms.Button
    Friend WithEvents txtCustomer As System.Windows.Forms.TextBox
    Friend WithEvents UiCtrlCustomerCode1 As Zenbevel.uiCtrlCustomerCode

    ''' <summary>
    ''' A NameValueCollection can hold several string values under one key, and by default its key
    ''' lookups ignore case.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    Private mobjModel As Model.CustomerAlteration
    Private mObjDtlModal As Model.CustomerAlterationDtlItems

    ''' <summary>
    ''' Integers start at 0 and strings at Nothing, so code reading these before assignment sees
    ''' those values.
    ''' </summary>
    Private intPKID As Integer
    Private StrStatus As String
    Private ListOfDeletedIDs As String
    Private StrGeneralCond As String
    ''' <summary>
    ''' Until assigned, this field holds DateTime.MinValue rather than Nothing, because DateTime is
    ''' a value type.
    ''' </summary>
    Private DBTransDate As DateTime
    ''' <summary>
    ''' A Dim at class level is private, the same as the Private fields around it.
    ''' </summary>
    Dim mobjSaleModel As Model.SaleAndReturn

    ''' <summary>
    ''' This field is separate from intPKID above; assigning one does not change the other.
    ''' </summary>
    Private mintPkId As Integer
    Private intShopID As Integer
    Private intSaleID As Integer
    Private strSaleID As String

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, because the fields are
    ''' Nothing until it assigns them. DebuggerNonUserCode makes the debugger step over this
    ''' constructor.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing test skips managed cleanup when the call comes from the finalizer path,
        ' and the Nothing test covers a container that was never assigned.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the form's own resources are released even when
        ' there is no components container.
        MyBase.Dispose(disposing)
    End Sub
End Class
