' Declares the designer-generated half of a Windows Forms form that also implements IGeneral and
' IReportsInterface. It holds the form's controls as Friend WithEvents fields, plus private fields
' of state such as a Model.SupplierInvoice, a DataTable, flags and a Utility.Utility.EnumDataMode.
' The constructor builds the controls through InitializeComponent, and Dispose releases the
' component container before handing off to the base Form.
Imports Utility

Imports System.Data.SqlClient

Imports Janus.Windows.GridEX

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmGRNMatrix
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Implements IReportsInterface

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets procedures bind to these controls' events with Handles clauses. Friend lets
    ''' code elsewhere in the assembly reach the controls directly.
    ''' </summary>
    Friend WithEvents chkKeepFocus As System.Windows.Forms.CheckBox
    Friend WithEvents chkHoldProduct As System.Windows.Forms.CheckBox
    Friend WithEvents lblPO As System.Windows.Forms.Label
    Friend WithEvents lblProduct As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents chkProductDetail As System.Windows.Forms.CheckBox
    Friend WithEvents chkDiscount As System.Windows.Forms.CheckBox
    Friend WithEvents chkFOC As System.Windows.Forms.CheckBox
    Friend WithEvents chkPOHistory As System.Windows.Forms.CheckBox
    Friend WithEvents chkConversionDetail As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoCash As System.Windows.Forms.RadioButton
    Friend WithEvents dtpDueDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpBillDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboSupplier As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TabGRN As System.Windows.Forms.TabControl
    Friend WithEvents lblLineItem As System.Windows.Forms.Label
    Friend WithEvents cboLineItem As System.Windows.Forms.ComboBox
    Friend WithEvents cboPO As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents optCredit As System.Windows.Forms.RadioButton
    Friend WithEvents optCash As System.Windows.Forms.RadioButton
    Friend WithEvents txtInvNo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents dtpInvTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpInvFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents UiCtrlAddSupplier1 As Zenbevel.uiCtrlAddSupplier
    Friend WithEvents rdbBoth As System.Windows.Forms.RadioButton
    Friend WithEvents UiCtrlScreenLock1 As Zenbevel.uiCtrlScreenLock
    Friend WithEvents lblBarCodeTemplate As System.Windows.Forms.Label
    Friend WithEvents ddlbarcodes As System.Windows.Forms.ComboBox
    Friend WithEvents chkSequance As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' These fields are form-level state and are not WithEvents. strDeletedIds, blnFromPO and
    ''' IsReplicated get explicit starting values. The rest start at the language defaults: 0 for
    ''' Integer, False for Boolean, Nothing for objects and the minimum DateTime for PrevInvDate.
    ''' </summary>
    Dim mobjControlList As System.Collections.Specialized.NameValueCollection
    Dim mobjModel As Model.SupplierInvoice
    Dim intPkId As Integer
    Dim Mode As Integer
    Dim strDeletedIds As String = ""
    Dim blnWeightedPrice As Boolean
    Dim blnEditablePrice As Boolean
    Dim blnIsEnblePurchaseAtReplicatedShop As Boolean
    Dim EditableRateGRNM As Boolean
    Dim dtPO As DataTable
    Dim PrevInvDate As System.DateTime
    Dim blnFromPO As Boolean = False
    Dim IsReplicated As Boolean = False
    Dim LastMode As Utility.Utility.EnumDataMode

    ''' <summary>
    ''' InitializeComponent must run first, because every control field above stays Nothing until it
    ''' has created and assigned them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' A disposing value of True means the call came from Dispose() and not from a finalizer,
        ' so managed components may be released only then. The null check covers the case where
        ' components was never assigned.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whatever the value of disposing, so the Form always releases its own
        ' resources after the component list.
        MyBase.Dispose(disposing)
    End Sub
End Class
