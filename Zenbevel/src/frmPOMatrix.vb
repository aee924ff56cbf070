' Part of a partial Form class implementing IGeneral: it frees its component container on disposal
' and declares event-bound controls plus private purchase order state.
Imports System.Drawing.Printing
Imports Utility.Constants
Imports Utility.Utility

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPOMatrix
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' A False disposing means the call comes from finalization, so the managed container
            ' is left untouched; a Nothing container is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Because this is in Finally, base disposal still runs if disposing the container
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new instance moves
    ''' those handlers to it.
    ''' </summary>
    Friend WithEvents chkAllDates As System.Windows.Forms.CheckBox
    Friend WithEvents cmbLineItems As System.Windows.Forms.ComboBox
    Friend WithEvents btnHideShow As System.Windows.Forms.Button
    Friend WithEvents btnPrintCR As System.Windows.Forms.Button
    Friend WithEvents UiCtrlAddSupplier1 As uiCtrlAddSupplier
    Friend WithEvents UiCtrlScreenLock1 As uiCtrlScreenLock
    Friend WithEvents chkHoldProduct As System.Windows.Forms.CheckBox

#Region " Patameters   "
    Private mobjControlList As Collections.Specialized.NameValueCollection
    Private mobjModels As List(Of Model.PurchaseOrder)
    Private mobjModel As Model.PurchaseOrder
    Private EditablePOM As Boolean
    Private LastMode As EnumDataMode
    Private DatalogEntery As Boolean
#End Region

End Class
