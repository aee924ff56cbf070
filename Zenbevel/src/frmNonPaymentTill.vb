' Declares a Windows Forms window implementing IGeneral, holding its controls and form-level state
' (data tables, collections, flags, row markers) as fields with fixed starting values; the
' constructor calls InitializeComponent, and Dispose frees the component container before the base
' form's own cleanup.
Imports System.Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmNonPaymentTill
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Frees the container only on an explicit dispose and only if it was created, so a
        ' container that was never assigned causes no error.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both the disposing and finalizer paths so the base form always releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers bind to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents btnTouchScreen As System.Windows.Forms.Button
    Friend WithEvents lnkLoader As System.Windows.Forms.LinkLabel
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lnkSaveGridStructure As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlGridSettings As System.Windows.Forms.Panel
    Friend WithEvents lnkHideGridSettings As System.Windows.Forms.LinkLabel
    Friend WithEvents btnResetGridSettings As System.Windows.Forms.Button
    Friend WithEvents btnSaveGridSettings As System.Windows.Forms.Button
    Friend WithEvents btnLastInv As System.Windows.Forms.Button

#Region "Form Level Variable Declarations"

    ''' <summary>
    ''' Created with the form, so it is never Nothing and can be appended to without a check.
    ''' </summary>
    Dim strProdNotFound As New StringBuilder
    Dim objArrlistParamter As ArrayList
    Dim objHashTableParamter As Hashtable
    Dim objReportViewOption As Hashtable
    Dim intLoopIndex As Integer
    Dim strCriteriaList As String
    Dim mstrHoldingFrameCaption As String = ""
    Dim dblSearchInvoiceQty As Double = 0
    Dim blnShowNoRecordFoundMsg As Boolean = True
    Dim IsSalesPersonAttached As Boolean = False
    Dim dvForDeleteButon As DataView

    Dim blnIsFormLoaded As Boolean = False
    Dim mobjControlList As Specialized.NameValueCollection

    Dim mobjModel As Model.SaleAndReturn
    Dim mintPkId As Integer
    Dim mintPkHoldingId As Integer
    Dim mobjDTSales As DataTable
    Dim mobjDTSalesHoldings As DataTable
    Dim mobjDTSaleItems As DataTable
    Dim mobjDTSaleItemsCopy As DataTable
    Dim mobjDTMaxSales As DataTable

    ''' <summary>
    ''' Both row markers start at -1, which no zero-based row position can equal.
    ''' </summary>
    Dim mIntMoveOnRow As Integer = -1
    Dim mIntMoveOnRowForHolding As Integer = -1
    Private mobjConfigVariablesList As Collections.Specialized.NameValueCollection

    Dim mblnIsReturnON As Boolean = True
    Dim mViewableInvoiceCount As Integer = 0
    Dim mblnClickedFromCheckedBox As Boolean = False

    Dim dtTouchGroup As DataTable
    Dim dtTouchProducts As DataTable
    Dim dtTouchLoadedProducts As DataTable

#End Region

#Region "Implementation of IGeneral"

    Dim DefaultSalesUnit As String = String.Empty
    Dim IsEnableQty As Boolean = False
    Dim IsCustomerDisplay As Boolean = False

    Dim RetailPriceMethodology As Integer = 0

#End Region
#Region "Methods"

    Dim Distinct_items_in_Sales As Boolean = False
    Dim DiscountExist As Boolean = True
    ''' <summary>
    ''' Taken from the local machine clock once, when the form instance is created, with the time
    ''' part cut to midnight.
    ''' </summary>
    Dim ServerDate As Date = Date.Now.Date
    Dim TouchType As Integer = 20

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
