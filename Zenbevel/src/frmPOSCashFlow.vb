' Declares the controls and module-level fields of a Windows Forms form that implements IGeneral
' and IReportsInterface, and releases its component container when the form is disposed.
Option Strict Off
Imports Model
Imports Utility
Imports DAL
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Transactions
Imports System.Collections.Specialized


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPOSCashFlow
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers bind to these controls through Handles clauses, and rebinds
    ''' them whenever a field is assigned a new control.
    ''' </summary>
    Friend WithEvents UilstShop As uiListControl
    Friend WithEvents grpBoxDateRange As System.Windows.Forms.GroupBox
    Friend WithEvents dtToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblSeparator As System.Windows.Forms.Label
    Friend WithEvents dtFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TabDaySummaryReport As System.Windows.Forms.TabControl
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents chkALL As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtPhysicalAmmount20 As System.Windows.Forms.TextBox
    Friend WithEvents txtPhysicalCash20 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btnPOSCashFlow3inch As System.Windows.Forms.Button

    ''' <summary>
    ''' These fields are Doubles, so each starts at 0 until the form's code assigns it.
    ''' </summary>
    Dim dbSystemCash As Double
    Private mobjModel As ModelDailyCashFlow
    Dim mobjControlList As Specialized.NameValueCollection
    Private blnLoad As Boolean = False
    ''' <summary>
    ''' The literal "01/01/1900" reads the same in day-first and month-first cultures, so CDate
    ''' yields 1 January 1900 regardless of locale.
    ''' </summary>
    Dim oldDateValue As Date = CDate("01/01/1900")


    ''' <summary>
    ''' The three From and three To totals pair by account kind (HO, Bank, Other), all starting at
    ''' 0.
    ''' </summary>
    Dim dblGlobal_FromHOAccount As Double
    Dim dblGlobal_FromBankAccount As Double
    Dim dblGlobal_FromOtherAccount As Double

    Dim dblGlobal_ToHOAccount As Double
    Dim dblGlobal_ToBankAccount As Double
    Dim dblGlobal_ToOtherAccount As Double
    Private reportcheck As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are disposed only on an explicit Dispose call (disposing True) and only when
        ' the container was created, since finalization must not touch other managed objects.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the form's own resources are released even when
        ' components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

End Class
