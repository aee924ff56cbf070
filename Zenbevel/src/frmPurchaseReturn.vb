' Declares a Windows form that implements IGeneral and IReportsInterface, with event-bound search
' controls for invoice number, invoice date range and batch range, form-level state fields, and
' disposal and construction plumbing.
Imports System.Data.SqlClient
Imports Utility
Imports Model
Imports DAL
Imports EncryptionClassLibrary.Encryption

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPurchaseReturn
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Implements IReportsInterface

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not during finalization, and only
        ' if the container was ever created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case so the Form itself still releases its resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents txtInvNo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents dtpInvTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpInvFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtBatchFrom As System.Windows.Forms.TextBox
    Friend WithEvents txtBatchTo As System.Windows.Forms.TextBox

#Region " Windows Controls "

    Dim mobjControlList As System.Collections.Specialized.NameValueCollection
    Dim mobjModel As SuppPurchaseReturn
    Dim intPkId As Integer
    Dim Mode As Integer
    ''' <summary>
    ''' Starts as an empty string rather than Nothing.
    ''' </summary>
    Dim strDeletedIds As String = ""
    Dim invoice_id As Integer
    Dim blnWeightedPrice As Boolean
    Dim blnEditablePrice As Boolean
    Dim PrevRetDate As Date
    Dim blnFromPO As Boolean = False
#End Region

    ''' <summary>
    ''' InitializeComponent must run first so the designer-built controls exist before the form is
    ''' used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
