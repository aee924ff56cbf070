' Windows Forms designer half of the customer claims form, which declares its controls and private
' state, builds the controls in the constructor and frees the designer component container when
' the form is disposed.
Imports Janus.Windows.GridEX
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Smo
Imports System.Drawing.Drawing2D

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCustomerClaims
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Ui_txtComments As System.Windows.Forms.TextBox
    Friend WithEvents Ui_txtDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Ui_txtNetPrice As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Ui_optRejectedByHO As System.Windows.Forms.RadioButton
    Friend WithEvents Ui_optAcceptedByHOPayBack As System.Windows.Forms.RadioButton
    Friend WithEvents Ui_optAcceptedByHOAlter As System.Windows.Forms.RadioButton
    Friend WithEvents Ui_optAcceptedByShop As System.Windows.Forms.RadioButton
    Friend WithEvents txtProductCode As Zenbevel.uiCtrlProductCode
    Friend WithEvents Ui_txtMember As Zenbevel.uiCtrlCustomerCode
    Friend WithEvents Ui_txtNewErfMemberID As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label

    ''' <summary>
    ''' A NameValueCollection can hold several string values under one key.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    Private strSelectedCCF As String
    Private strShops As String
    ''' <summary>
    ''' Starts as Nothing until assigned.
    ''' </summary>
    Private mobjModel As Model.CustomerClaimsModel
    ''' <summary>
    ''' Created by the field initializer, which runs before the constructor body, so the table
    ''' exists but is empty and has no columns.
    ''' </summary>
    Private mobjDTProducts As New DataTable
    Private mobjAct As Model.ActivityLog

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, since the controls are
    ''' Nothing until then.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose and only when it was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call always runs, even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub
End Class
