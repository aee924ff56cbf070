Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class frmSystemConfiguration
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkEnableWarehouse As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtLogicalShopName As System.Windows.Forms.TextBox
    Friend WithEvents ddlDecimalValue As System.Windows.Forms.ComboBox
    Friend WithEvents lblDecimalValue As System.Windows.Forms.Label
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents chkBlockAdjustment As System.Windows.Forms.CheckBox
    Friend WithEvents BtnHelpText As System.Windows.Forms.Button
    Friend WithEvents chkShowMsgOnUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowSaveConfirmMessage As System.Windows.Forms.CheckBox
    Friend WithEvents btnBackuplocation As System.Windows.Forms.Button
    Friend WithEvents BackupLocation As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ddlTouchScreenButton As System.Windows.Forms.ComboBox
    Friend WithEvents lblTouchScreenButton As System.Windows.Forms.Label
    Friend WithEvents lblTouchScreenNotes As System.Windows.Forms.Label
    Friend WithEvents txtTouchScreenNotes As System.Windows.Forms.TextBox
    Friend WithEvents ddlOrderLineItem As System.Windows.Forms.ComboBox
    Friend WithEvents lblOrderLineItem As System.Windows.Forms.Label
    Friend WithEvents chkDataLogEntery As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoholding As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' This is also a ComboBox despite the chk prefix, so read its selection rather than Checked.
    ''' </summary>
    Friend WithEvents chkDefualtFocus As System.Windows.Forms.ComboBox
    Friend WithEvents lblFocusOnScreen As System.Windows.Forms.Label
    Friend WithEvents chkAutoRefreshProduct As System.Windows.Forms.CheckBox
    Friend WithEvents chkPackQty As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' NameValueCollection can hold several values under one key and compares keys without regard
    ''' to case by default. Adding a name that is already present appends a value rather than
    ''' replacing it, and reading that key returns the values joined by commas. The field is Nothing
    ''' until it is assigned.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' This is Nothing until it is assigned, so members must not be read from it before then.
    ''' </summary>
    Private mobjSysConfg As Model.SystemConfiguration
    ''' <summary>
    ''' Dim at class level makes this field Private. It stays Nothing until a TabPage is assigned to
    ''' it.
    ''' </summary>
    Dim TempTab As TabPage
    ''' <summary>
    ''' ArrayList stores its items as Object, so values read back need a cast, and nothing stops
    ''' items of mixed types from being added. Dim at class level makes the field Private; Update
    ''' empties it and fills it again for each save.
    ''' </summary>
    Dim objModelArray As New ArrayList
    ''' <summary>
    ''' Integer fields start at 0, so a read before assignment sees 0 for both this ID and the one
    ''' below.
    ''' </summary>
    Private IntCustOrderSKUID As Integer
    Private IntCustAlterationSKUID As Integer
    ''' <summary>
    ''' True until the GL integration box is unticked and the DAL refuses the change, so a save from
    ''' a tab without that box is not blocked.
    ''' </summary>
    Private BlnIntgValidation As Boolean = True
End Class
