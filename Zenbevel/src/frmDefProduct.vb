' Declares the controls and private state of a Windows Forms form that implements IGeneral and
' keeps product, price, assembly and supplier invoice model objects.
Imports Model
Imports DAL
Imports System.Data.SqlClient


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDefProduct
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to this grid's events through Handles clauses, and assigning a
    ''' new grid instance moves those bindings to it.
    ''' </summary>
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmbOpeningShop As System.Windows.Forms.ComboBox
    Friend WithEvents lblOpeningShop As System.Windows.Forms.Label
    Friend WithEvents pnlOpeningShop As System.Windows.Forms.Panel
    Friend WithEvents btnAddLineItem As System.Windows.Forms.Button
    Friend WithEvents btnAddTemplate As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents UiCtrlAddSupplier1 As Zenbevel.uiCtrlAddSupplier
    Friend WithEvents grpSupplier As System.Windows.Forms.GroupBox
    Friend WithEvents txtNoPieces As System.Windows.Forms.TextBox
    Friend WithEvents lblNoPieces As System.Windows.Forms.Label
    Friend WithEvents btnDeletePict As System.Windows.Forms.LinkLabel

#Region "Declarations"
    ''' <summary>
    ''' A NameValueCollection compares keys case-insensitively by default and can hold several
    ''' string values under one key.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    Private objProduct As Model.Product
    Private objProductPrice As Model.ProductPrice
    Private intSelectedCount As Integer
    Private dtSizes As DataTable
    ''' <summary>
    ''' An Integer field holds zero until something assigns it.
    ''' </summary>
    Private mPKId As Integer
    Private ProductType As String
    Private objProductAssembly As List(Of ProductAssembly)
    Private mobjModel As SupplierInvoice
    ''' <summary>
    ''' This flag is False until something sets it.
    ''' </summary>
    Private blnAssortmentEnabled As Boolean

#End Region

End Class
