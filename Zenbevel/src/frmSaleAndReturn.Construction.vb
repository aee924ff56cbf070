' Declares this form's per-instance state with defaults, builds its designer controls on
' construction, and on disposal releases the components container before the base form cleans up.
Partial Public Class frmSaleAndReturn
    Inherits System.Windows.Forms.Form

#Region "Variables"

    Private strProdNotFound As New System.Text.StringBuilder()
    Private mstrHoldingFrameCaption As String = ""
    Private dblSearchInvoiceQty As Double = 0.0
    Private IsSalesPersonAttached As Boolean = False
    Private ReturnRights As Boolean = True
    Private RestrictBelowCost As Boolean = True
    Private NpRescaning As Boolean = True
    ''' <summary>
    ''' Both row markers start at -1, below any zero-based row index.
    ''' </summary>
    Private mIntMoveOnRow As Integer = -1
    Private mIntMoveOnRowForHolding As Integer = -1
    Private mblnIsReturnON As Boolean = True
    Private mViewableInvoiceCount As Integer = 0
    Private mblnClickedFromCheckedBox As Boolean = False
    Private blnOPOSEnabledOposPrinter As Boolean = False
    Private blnIsFormLoaded As Boolean = False
    Private txtCode As New TextBox
    Private RestrictCreditLimit As Boolean = False
    Private DefaultSalesUnit As String = String.Empty
    Private IsEnableQty As Boolean = False
    Private IsCustomerDisplay As Boolean = False
    Private RetailPriceMethodology As Integer = 0
    Private Distinct_items_in_Sales As Boolean = False
    Private DiscountExist As Boolean = True
    ''' <summary>
    ''' Read from the local clock once, when the instance is created, with the time dropped, so it
    ''' doesn't change while the form stays open.
    ''' </summary>
    private ServerDate As Date = Date.Now.Date
    private TouchType As Integer = 20
    private CallOnCustomerSelection as Boolean = true
    Private PriceIncludeVat as Boolean = false
    private DiscountFromTagPrice as Boolean = false
    private VatIncludingUnitDiscount as Boolean = true
    private VatIncludingCustomerDiscount as Boolean = true
    private VatIncludingMarketingDiscount as Boolean = true
    private VatIncludingAdjustmentDiscount as Boolean = true
    Dim str As String = ""
    Dim PrintSaleId As Integer = 0
    Dim FirstString As String = ""
#End Region

    ''' <summary>
    ''' InitializeComponent must run first so the designer-built controls exist before anything uses
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Dispose codes"
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try

            ' Components are released only on an explicit Dispose; on the finalizer path disposing
            ' is False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally so the base form still disposes even if releasing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region

End Class
