' Declares the designer half of a form class that implements IGeneral and IReportsInterface,
' holding its constructor, disposal, a checkbox, two combo boxes, a label and private working
' fields; the constructor runs InitializeComponent before any of these controls can be used.
Imports Janus.Windows.GridEX
Imports Utility
Imports Janus.Windows.GridEX.EditControls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPurchaseReturnMatrix
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Implements IReportsInterface

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only an explicit Dispose call, not finalization, releases the component container, and
        ' the Nothing check covers a form whose container was never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed on both paths, after the container, so its own window
        ' resources are always freed.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkLastClosing As System.Windows.Forms.CheckBox
    Friend WithEvents cboSupplierRecords As System.Windows.Forms.ComboBox
    Friend WithEvents cboPurchaseInv As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Friend WithEvents lblPurchaseInvNo As System.Windows.Forms.Label

#Region "Declarations"

    Dim mobjControlList As System.Collections.Specialized.NameValueCollection
    Dim mobjModel As Model.SuppPurchaseReturn
    Dim intPkId As Integer
    Private Mode As Integer
    Dim strDeletedIds As String = ""
    Private blnWeightedPrice As Boolean
    Private blnEditablePrice As Boolean
    Private blnIsEnblePurchaseAtReplicatedShop As Boolean
    Dim dtPO As DataTable
    Dim PrevRetDate As Date
    Dim blnFromPO As Boolean = False
    Private invoice_id As Integer
#End Region

End Class
