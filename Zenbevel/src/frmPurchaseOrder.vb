' Partial designer half of a Windows Forms form class that also implements IGeneral. It releases
' the designer's component container on disposal and declares the form's child controls as
' event-bound fields. It also holds private per-form state: a PurchaseOrder model, an integer id,
' a mode value, a rate flag, the last data mode and a date range.
Option Strict On
Option Explicit On
Imports System.Windows.Forms
Imports Model
Imports Utility.Utility
Imports Utility.Constants
Imports System.Data.SqlClient
Imports DAL
Imports System.Drawing
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPurchaseOrder
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call (disposing True), because
        ' during finalization the objects it holds may already have been collected.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases, so the form's own window handle and controls are still
        ' released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets Handles clauses in this class bind to their events, and
    ''' assigning a new control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents UiCtrlAddSupplier1 As Zenbevel.uiCtrlAddSupplier
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCriteriaLoader As System.Windows.Forms.Button
    Friend WithEvents grpSearchLoader As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancelSearch As System.Windows.Forms.Button
    Friend WithEvents btnExecute As System.Windows.Forms.Button
    Friend WithEvents UiCtrlReportCriteria1 As Zenbevel.uiCtrlReportCriteria
    Friend WithEvents cboSupplier As System.Windows.Forms.ComboBox
    Friend WithEvents cboSupplierRecords As System.Windows.Forms.ComboBox
    Friend WithEvents UiCtrlScreenLock1 As Zenbevel.uiCtrlScreenLock
    Friend WithEvents rptPONew As System.Windows.Forms.Button
    Friend WithEvents rdo_Sale As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_None As System.Windows.Forms.RadioButton
    Friend WithEvents btn_GenerateOrder As System.Windows.Forms.Button
    Friend WithEvents btn_LoadProducts As System.Windows.Forms.Button
    Friend WithEvents chk_Munfacturer As System.Windows.Forms.CheckBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents dtpLastDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpStartDate As System.Windows.Forms.DateTimePicker

#Region " Variable Declarations "
    Private mobjControlList As Collections.Specialized.NameValueCollection
    Private mobjModel As PurchaseOrder
    Private intPkId As Integer
    Private Mode As Integer
    Private EditableRatePo As Boolean
    Private LastMode As Utility.Utility.EnumDataMode
#End Region

#Region " Functions & Methods "

    ''' <summary>
    ''' Class-level Dim fields are Private, and each Date starts at Date.MinValue until it is
    ''' assigned.
    ''' </summary>
    Dim fromdate As Date
    Dim todate As Date
#End Region

End Class
