' Holds the designer half of a form class: its constructor, its disposal, the control fields and
' the private state that the rest of the class shares. The constructor builds the controls, and
' Dispose releases the designer's component container before passing control to the base Form.
' Controls are declared WithEvents so that handler methods can bind to them with Handles clauses.
' The class implements IGeneral and IReportsInterface, so it must supply their members. Option
' Strict On forbids implicit narrowing and late binding, so Object-typed state needs an explicit
' cast before its members can be used.
Option Strict On
Option Explicit On
Imports System.Windows.Forms
Imports DAL
Imports Model.Model
Imports Utility.Utility
Imports SMSUtility.SMSUtility
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.GridEX
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports System.Collections
Imports DTCS

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSTRProcess
    Inherits System.Windows.Forms.Form

    Implements IGeneral
    Implements IReportsInterface

#Region " System Generated Code "

    ''' <summary>
    ''' InitializeComponent creates and wires up every WithEvents control below. Until it returns
    ''' those fields are Nothing, so any setup that touches a control must come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only when the call comes from Dispose(), not from the finalizer. The
        ' components container can be Nothing, and this check avoids a NullReferenceException in
        ' that case.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths so the base Form still releases its window handle and child controls
        ' when there is nothing in components to dispose.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblScanProducts As System.Windows.Forms.Label
    ''' <summary>
    ''' The dispatch-side product entry control. txtReceiveProducts is a separate instance of the
    ''' same control type for the receiving side, so changes to one do not affect the other.
    ''' </summary>
    Friend WithEvents txtDispatchedProducts As uiCtrlProductCode
    Friend WithEvents lblRefNo As System.Windows.Forms.Label
    Friend WithEvents txtDispatchRefNo As System.Windows.Forms.TextBox
    Friend WithEvents btnSTRPrintPrice As System.Windows.Forms.Button
    Friend WithEvents btnSTRPrintSS As System.Windows.Forms.Button
    Friend WithEvents grpReceive As System.Windows.Forms.GroupBox

    Friend WithEvents lblScanProduct As System.Windows.Forms.Label
    Friend WithEvents txtReceiveProducts As uiCtrlProductCode
    Friend WithEvents lblReceiveBy As System.Windows.Forms.Label
    Friend WithEvents lbldtpReecDate As System.Windows.Forms.Label
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents grpActivityType As System.Windows.Forms.GroupBox
    Friend WithEvents ddlDispatchShopFilter As System.Windows.Forms.ComboBox
    Friend WithEvents lblDispatchShopFilter As System.Windows.Forms.Label
    Friend WithEvents ddlReceiveShopFilter As System.Windows.Forms.ComboBox
    Friend WithEvents lblReceiveShopFilter As System.Windows.Forms.Label
    Friend WithEvents btnReceivedCopy As System.Windows.Forms.Button
    Friend WithEvents grpShowValues As System.Windows.Forms.GroupBox
    Friend WithEvents TabPgSTRAdjustment As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents grdSTRAdjustment As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar4 As uiCtrlGridBar
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents optReceive As System.Windows.Forms.RadioButton
    Friend WithEvents optIssue As System.Windows.Forms.RadioButton
    Friend WithEvents optDispatch As System.Windows.Forms.RadioButton
    Friend WithEvents grpFilterDateRange As System.Windows.Forms.GroupBox

    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents lblIssueDate As System.Windows.Forms.Label
    Friend WithEvents lblIssuedBy As System.Windows.Forms.Label
    Friend WithEvents btnShowAdjsutment As System.Windows.Forms.Button
    Friend WithEvents lblSTRNoDash As System.Windows.Forms.Label
    Friend WithEvents txtMasterSTRNoTo As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblRecStatus As System.Windows.Forms.Label
    Friend WithEvents lblCarton As System.Windows.Forms.Label

    Friend WithEvents chkIsDateRangeForFilter As System.Windows.Forms.CheckBox

    Friend WithEvents TbPagAdjustmentViewer As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAdjustmentViewer As Janus.Windows.GridEX.GridEX

    Friend WithEvents UiCtrlGridBar3 As uiCtrlGridBar
    Friend WithEvents lstSTRChain As System.Windows.Forms.ListView
    Friend WithEvents btnUpdateDates As System.Windows.Forms.Button
    ''' <summary>
    ''' Despite their lbl prefix, this field and the fields down to lblRecStatusShow are TextBox
    ''' controls. Their values are read and written through Text, and they accept typing unless a
    ''' designer property sets them read-only.
    ''' </summary>
    Friend WithEvents lblDipatchShop As System.Windows.Forms.TextBox
    Friend WithEvents lblMasterSTRNo As System.Windows.Forms.TextBox
    Friend WithEvents lblDeliveryModeInput As System.Windows.Forms.TextBox
    Friend WithEvents lblReceiveShop As System.Windows.Forms.TextBox
    Friend WithEvents lblSTRNumber As System.Windows.Forms.TextBox
    Friend WithEvents lblIssBy As System.Windows.Forms.TextBox
    Friend WithEvents dtpIssueDate As System.Windows.Forms.TextBox
    Friend WithEvents lblSTRStatusShow As System.Windows.Forms.TextBox
    Friend WithEvents lblDispatchDeliveryMode As System.Windows.Forms.TextBox
    Friend WithEvents lblDispatchPerson As System.Windows.Forms.TextBox
    Friend WithEvents lblDispatchStatus As System.Windows.Forms.TextBox
    Friend WithEvents lblReceivedBy As System.Windows.Forms.TextBox
    Friend WithEvents lblRecStatusShow As System.Windows.Forms.TextBox
    Friend WithEvents lstReceivingShops As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UiCtrlGridBar5 As Zenbevel.uiCtrlGridBar

    Friend WithEvents grdNewSTR As Janus.Windows.GridEX.GridEX
    Friend WithEvents btnSetShop As System.Windows.Forms.Button
    Friend WithEvents btnShiftQuantity As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' dtpDispatchDateShow1 and dtpReceiveDate1 are separate controls from dtpDispatchDateShow and
    ''' dtpReceiveDate declared further down. Code that reads or sets a date has to name the
    ''' intended picker exactly.
    ''' </summary>
    Friend WithEvents dtpDispatchDateShow1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpReceiveDate1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnInProcess As System.Windows.Forms.Button
    Friend WithEvents grpCartoonsDetail As System.Windows.Forms.GroupBox
    Friend WithEvents grdCartoons As Janus.Windows.GridEX.GridEX
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnCloseDialog As System.Windows.Forms.Button
    Friend WithEvents txtCartoonsQuantity As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCartoonsCount As System.Windows.Forms.TextBox
    Friend WithEvents btnComments As System.Windows.Forms.Button
    Friend WithEvents grpDates As System.Windows.Forms.GroupBox
    Friend WithEvents uiDispatchDateToUpdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents uibtnDatesUpdates As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents uiReceiveDateToUpdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents frmReportRetailCostFrame As System.Windows.Forms.GroupBox
    Friend WithEvents optRetailShow As System.Windows.Forms.RadioButton
    Friend WithEvents optCostShow As System.Windows.Forms.RadioButton
    Friend WithEvents SessionControl As uiCtrlSessions
    Friend WithEvents btnCancelSTR As System.Windows.Forms.Button
    Friend WithEvents btnPrintSTR As System.Windows.Forms.Button
    Friend WithEvents dtpDispatchDateShow As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpReceiveDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnSTRPrintSKU As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btnSTRDiscount As System.Windows.Forms.Button
    Friend WithEvents chk_3inch As System.Windows.Forms.CheckBox

#End Region
#Region "Declarations"
    ''' <summary>
    ''' A NameValueCollection can hold several values under one key, and its key lookup ignores case
    ''' by default.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    Private mobjModel As Model.STRProcess

    Private intDiscountType As Integer

    ''' <summary>
    ''' Dim at class level declares a Private field, the same as the Private declarations around it.
    ''' </summary>
    Dim intPKID As Integer

    ''' <summary>
    ''' Both flags on this line are separate Boolean fields that start as False.
    ''' </summary>
    Private blnDiscountLoad, blnNewSelection As Boolean
    ''' <summary>
    ''' The three String fields start as Nothing until a method assigns them.
    ''' </summary>
    Private SelectedShopsID, SelectedProductItemID, ListOfSelectedProductDisc As String
    Private ListOfSelectedProductDiscType As String
    Private blnIsHOAccount As Boolean
    Private blnIsFormLoading As Boolean
    Private blnIsDispatchFrame As Boolean
    Private blnIsReceiptFrame As Boolean
    Private blnIsComboLoading As Boolean
    Private WhichProduct As String
    Private PvtMODE As String
    Private blnIsDispatchOrder As Boolean
    Private blnProductCodeOnly As Boolean

    Private BlnFirstTime As Boolean
    Private blnAllowNewItemInDispatch As Boolean
    Private BlnIsUpdateAdjustment As Boolean
    Private BlnStrStatus As Boolean

    ''' <summary>
    ''' As New gives each form instance its own empty DataTable with no columns when the form is
    ''' constructed. Columns must be added before any rows are.
    ''' </summary>
    Private ObjNewSTRGridControl As New DataTable

    Private ObjDataView As DataView

    ''' <summary>
    ''' FromArgb with three arguments produces an opaque colour with alpha 255. Here (212,208,200)
    ''' and (215,215,215) are two nearby greys, and DarkGray is a third, darker shade.
    ''' </summary>
    Dim strColorDispatchColumns As Color = Color.FromArgb(212, 208, 200)
    Dim strColorReceiviedColumns As Color = Color.FromArgb(215, 215, 215)
    Dim strSTRColumns As Color = Color.DarkGray

    ''' <summary>
    ''' ObjDataTableCartoons and ObjDataTableCartoonsFinal are two independent tables, so filling
    ''' one leaves the other unchanged.
    ''' </summary>
    Private ObjDataTableCartoons As New DataTable
    Private ObjDataTableCartoonsFinal As New DataTable
    ''' <summary>
    ''' Declared as Object, so under Option Strict On any use of its members needs a CType or
    ''' DirectCast to the real type first.
    ''' </summary>
    Private ObjProductInfo As Object
    ''' <summary>
    ''' The explicit False matches the Boolean default.
    ''' </summary>
    Private blnFound As Boolean = False
    ''' <summary>
    ''' In Visual Basic, As New applies to every name in the list, so ObjReportDataTable and
    ''' ObjReportDataTable2 are two distinct new DataTable instances, not one shared table.
    ''' </summary>
    Private ObjReportDataTable, ObjReportDataTable2 As New DataTable
    ''' <summary>
    ''' One declaration line holds two fields of different types, each with its own initializer.
    ''' strbtnControl starts as an empty string rather than Nothing.
    ''' </summary>
    Private strbtnControl As String = "", blnIsFormLoadMode As Boolean = False

    ''' <summary>
    ''' A class-level Dim, so this is a Private Double field that starts at zero.
    ''' </summary>
    Dim dblSessionQty As Double = 0
    Dim blnSession As Boolean
    ''' <summary>
    ''' An Integer field that starts at 0 until a method assigns it.
    ''' </summary>
    Dim rptSizeCount As Integer

    ''' <summary>
    ''' Starts as False, like every Boolean field here without an initializer.
    ''' </summary>
    Private blnDisallowDispatchQty As Boolean
#End Region

End Class
