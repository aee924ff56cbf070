' Declares part of a Windows form implementing IGeneral and IReportsInterface: it frees its
' designer component container when disposed, declares three designer controls, and keeps
' form-level state such as a supplier invoice model, an id and mode, deleted ids, pricing and
' expiry flags, and earlier quantities and dates.
Imports Utility
Imports DAL
Imports System.Security
Imports System.Collections.Generic
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmGRN
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only a managed dispose frees the container, and the check skips it when no components
        ' were created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed in both cases.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txt_Percentage As System.Windows.Forms.TextBox
    Friend WithEvents lbl_CurrentPrecentage As System.Windows.Forms.Label
    Friend WithEvents Pnlhead As System.Windows.Forms.Panel

#Region "Variables"

    Dim dtCopy As DataTable
    Dim mobjControlList As Collections.Specialized.NameValueCollection
    Private mobjModel As Model.SupplierInvoice
    Private intPkId, Mode As Integer
    ''' <summary>
    ''' Starts empty rather than Nothing, so appending or length tests need no null check.
    ''' </summary>
    Private strDeletedIds As String = ""
    Dim blnWeightedPrice As Boolean
    Dim blnEditablePrice As Boolean
    Dim blnShowProductExpiry As Boolean
    Private EditableRateGRN As Boolean
    Private blnIsEnblePurchaseAtReplicatedShop As Boolean
    Dim dtPO As DataTable
    Dim OldTransQty As Double
    Dim OldFOC As Double
    Dim PrevInvDate As Date
    Dim dblSessionQty As Double = 0
    Dim blnShowDuplicateMsg As Boolean = True
    Dim blnFromPO As Boolean = False
    Dim IsReplicated As Boolean
    Dim LastMode As Utility.Utility.EnumDataMode
    Dim strPreviousMode As String = ""
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
