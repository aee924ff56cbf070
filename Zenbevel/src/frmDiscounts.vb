Imports System.Text
Imports System.Data.SqlClient
Imports Model : Imports DAL
Imports System.Collections.Specialized

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDiscounts
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ChkDiscCategory As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents grpProdContainer As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents dtpEndTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpStartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents grpProducts As System.Windows.Forms.GroupBox
    Friend WithEvents grdProducts As Janus.Windows.GridEX.GridEX
    Friend WithEvents grpShop As System.Windows.Forms.GroupBox
    Friend WithEvents grdShops As Janus.Windows.GridEX.GridEX
    Friend WithEvents grpDays As System.Windows.Forms.GroupBox
    Friend WithEvents grdDaysSelection As Janus.Windows.GridEX.GridEX
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBarProduct As Global.Zenbevel.uiCtrlGridBar
    Friend WithEvents btnProductsQriteria As System.Windows.Forms.Button
    Friend WithEvents ctrlProductSelection As Global.Zenbevel.uiCtrlReportCriteria
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents UiCtrlProductCode As Global.Zenbevel.uiCtrlProductCode
    Friend WithEvents grpProdCtrlContainer As System.Windows.Forms.GroupBox
    Friend WithEvents btnProductCancel As System.Windows.Forms.Button
    Friend WithEvents btnProductExecute As System.Windows.Forms.Button
    Friend WithEvents btnCloseGrid As System.Windows.Forms.Button
    Friend WithEvents chkSelectAllProdinGrid As System.Windows.Forms.CheckBox
    Private WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnLoadProducts As System.Windows.Forms.Button
    Friend WithEvents ChkAllShops As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' NameValueCollection allows several values under one key, and its default key comparison
    ''' ignores case. Lookups return the values joined with commas rather than a single entry.
    ''' </summary>
    Private mobjControlList As NameValueCollection

    Private mobjModel As Model.Discount
    Private intDiscountType As Integer
    Private intPKID As Integer 'TO HOLD PKID WHEN UPDATE OR DELETE
    Private blnDiscountLoad As Boolean
    Private blnNewSelection As Boolean 'WHEN PRODUCT IS SELECTED FROM ACCESS DATABASE
    Private SelectedShopsID As String
    Private SelectedProductItemID As String
    Private ListOfSelectedProductDisc As String 'Holds Single or List of Product ID received from Grid or from file
    Private ListOfSelectedProductDiscType As String 'Holds Single or List of Product Discount selected from Grid or from File "C for Category or N for Product Number"
    Private blnisNewSelection As Boolean 'Indicates whether selection was made from Grid or from file
    Private WhichProduct As String   'To Determine The Grid or Container that fires the Product Selection Query
    Private PvtMODE As String
    Private DiscRound As Int32 = 2
    Private ListOfDeletedIDs As String
    Private blnIsControlReset As Boolean = False
    ''' <summary>
    ''' This field initializer runs before the body of New, so the builder exists even before
    ''' InitializeComponent is called and is never Nothing.
    ''' </summary>
    Private strProdNotFound As New StringBuilder

    Private blnClearGridPressed As Boolean

    ''' <summary>
    ''' InitializeComponent must run first. Until it does, every WithEvents control field above is
    ''' Nothing and none of their Handles handlers are attached.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call. When disposing is
        ' False the call comes from the finalizer, and other managed objects may already be
        ' finalized. The container is Nothing when no designer component needed one.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This is called on both paths so the base Form always gets to release its window handle
        ' and child controls.
        MyBase.Dispose(disposing)
    End Sub
End Class
