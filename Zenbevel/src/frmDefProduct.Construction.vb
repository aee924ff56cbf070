' Holds the form's per-instance state fields (string accumulators, flags, a barcode model object
' and a DataTable), builds its designer controls on construction, and frees its component
' container on disposal.
Imports C1.Win.C1TrueDBGrid
Imports Utility
Imports Model


Partial Public Class frmDefProduct
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    'Required by the Windows Form Designer

    Private blnExistingProductLoaded As Boolean = False
    Private objProductBarcode As New Model.ProductBarcode
    Private strDeleteSizeIds As String = ""
    Private strDeleteCombinationIds As String = ""
    Private mblnClearProductCodeOnNewMode As Boolean = True
    Dim dtAssembly As New DataTable()
    Private blnManualSelectionFromLineItem As Boolean = True

    Private strImageFileName As String = ""
    Private DiscRound As Integer = 2

    Private CheckDelePic As Boolean = False

    ''' <summary>
    ''' Field initializers run before this body, so every field already has its default when
    ''' InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base form's disposal run even if disposing the component container
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
