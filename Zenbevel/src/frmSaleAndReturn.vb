' Holds the instance state of a Windows Forms sale-and-return window, which implements the
' IGeneral interface. The fields cover report parameter and option collections, data tables for
' sales, holdings, sale items and touch-screen groups and products, configuration values, and
' Point of Service handles for a line display, cash drawer and printer. The designer region adds
' the window's controls: numbered and note buttons, a numeric pad, product-code entry, loader and
' grid-settings panels, serial ports, a print document and two background workers. Option Strict
' Off permits late binding and implicit narrowing conversions across all of it.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO.Ports.SerialPort
Imports System.Threading

Imports Microsoft.PointOfService
Imports System.Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSaleAndReturn
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    ''' <summary>
    ''' An ArrayList stores its items as Object, so each value read from it must be converted to its
    ''' real type; under Option Strict Off that conversion happens implicitly and fails only at run
    ''' time.
    ''' </summary>
    Private objArrlistParamter As ArrayList
    ''' <summary>
    ''' Hashtable keys and values are also untyped Object, and looking up a missing key returns
    ''' Nothing instead of throwing.
    ''' </summary>
    Private objHashTableParamter As Hashtable
    Private objReportViewOption As Hashtable
    Private intLoopIndex As Integer
    Private strCriteriaList As String
    Private frmScaneBill As frmCtrlScaneNonPaymentBill 'Instance for reScan
    ''' <summary>
    ''' A DataView filters and sorts the rows of an underlying DataTable.
    ''' </summary>
    Private dvForDeleteButon As DataView


    ''' <summary>
    ''' Dim at class level declares a private field, the same access as the Private fields around
    ''' it.
    ''' </summary>
    Dim strInvoice As String
    Private dtTouchGroup As DataTable
    Private dtTouchProducts As DataTable
    Private dtTouchLoadedProducts As DataTable
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    Private mobjModel As Model.SaleAndReturn
    ''' <summary>
    ''' Both integer ids start at 0 until assigned.
    ''' </summary>
    Private mintPkId As Integer
    Private mintPkHoldingId As Integer
    Private mobjDTSales As DataTable
    Private mobjDTMaxSales As DataTable
    Private mobjDTSalesHoldings As DataTable
    Private mobjDTSaleItems As DataTable
    Private mobjDTSaleItemsCopy As DataTable
    Private mobjConfigVariablesList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' The Boolean flags default to False and the device name strings to Nothing, so until they are
    ''' set the display and cash drawer read as disabled.
    ''' </summary>
    Private blnOPOSEnabledDisplay As Boolean
    Private strOPOSDisplayDeviceName As String
    Private strOPOSPrinterDeviceName As String
    Private blnOPOSEnabledCashDrawer As Boolean
    Private strOPOSCashDrawerName As String
    ''' <summary>
    ''' POS for .NET devices generally have to be opened, claimed and enabled, in that order, before
    ''' output works, and released and closed afterwards so other programs can use the hardware.
    ''' </summary>
    Private myDisplay As LineDisplay
    Private myDrawer As CashDrawer
    ''' <summary>
    ''' In POS for .NET a DeviceInfo describes a device that PosExplorer found, and PosExplorer
    ''' creates the matching device instance from it.
    ''' </summary>
    Private device As DeviceInfo
    Private OposPrinter As PosPrinter
    ''' <summary>
    ''' Typed as TextBoxBase so it can refer to either a TextBox or a RichTextBox.
    ''' </summary>
    Private CurrentTextBox As TextBoxBase
    Private ModeStatus As Utility.Utility.EnumDataMode

    Private PoleCustomerDisplay As String

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' A BackgroundWorker runs its DoWork handler on a thread-pool thread, so that handler must not
    ''' touch controls directly; ProgressChanged and RunWorkerCompleted come back through the UI
    ''' synchronization context.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' SerialPort raises DataReceived on a secondary thread, so its handlers must marshal any
    ''' control updates back to the UI thread.
    ''' </summary>
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents btnHelpForKeys As System.Windows.Forms.Button
    Friend WithEvents chkSummaryInvoice As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A PrintDocument draws its output in PrintPage handlers, one call per page, until
    ''' HasMorePages is left False.
    ''' </summary>
    Friend WithEvents PrintTextControl As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' Opening a second SerialPort on a COM port that is already open fails with an access error,
    ''' so the two ports must be set to different port names.
    ''' </summary>
    Friend WithEvents CashDrawerSerialPort As System.IO.Ports.SerialPort
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents Button25 As System.Windows.Forms.Button
    Friend WithEvents Button26 As System.Windows.Forms.Button
    Friend WithEvents Button28 As System.Windows.Forms.Button
    Friend WithEvents Button29 As System.Windows.Forms.Button
    Friend WithEvents Button30 As System.Windows.Forms.Button
    Friend WithEvents Button31 As System.Windows.Forms.Button
    Friend WithEvents Button32 As System.Windows.Forms.Button
    Friend WithEvents Button33 As System.Windows.Forms.Button
    Friend WithEvents Button37 As System.Windows.Forms.Button
    Friend WithEvents Button36 As System.Windows.Forms.Button
    Friend WithEvents Button35 As System.Windows.Forms.Button
    Friend WithEvents Button34 As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Button27 As System.Windows.Forms.Button
    Friend WithEvents Button38 As System.Windows.Forms.Button
    Friend WithEvents btnTouchScreen As System.Windows.Forms.Button
    Friend WithEvents btnSalesLoader As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lnkLoader As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlLoaders As System.Windows.Forms.Panel
    Friend WithEvents lnkHideLoader As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' Each WithEvents field raises events that handlers can receive through a Handles clause, and
    ''' assigning a new control to the field moves those handlers onto the new control.
    ''' </summary>
    Friend WithEvents pnlNumericbtns As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btn7 As System.Windows.Forms.Button
    Friend WithEvents btn8 As System.Windows.Forms.Button
    Friend WithEvents btn9 As System.Windows.Forms.Button
    Friend WithEvents btn4 As System.Windows.Forms.Button
    Friend WithEvents btn5 As System.Windows.Forms.Button
    Friend WithEvents btn6 As System.Windows.Forms.Button
    Friend WithEvents btn1 As System.Windows.Forms.Button
    Friend WithEvents btn2 As System.Windows.Forms.Button
    Friend WithEvents btn3 As System.Windows.Forms.Button
    Friend WithEvents btn00 As System.Windows.Forms.Button
    Friend WithEvents btn0 As System.Windows.Forms.Button
    Friend WithEvents btnDot As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    ''' <summary>
    ''' A TableLayoutPanel arranges its children in a fixed grid of rows and columns, unlike the
    ''' FlowLayoutPanels, which wrap children in sequence.
    ''' </summary>
    Friend WithEvents pnlNumPad As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnEnter As System.Windows.Forms.Button
    Friend WithEvents txtNumValue As System.Windows.Forms.TextBox
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents UiCtrlProductCode1 As Zenbevel.uiCtrlProductCode
    Friend WithEvents grpProductCode As System.Windows.Forms.GroupBox
    Friend WithEvents btnLastInv As System.Windows.Forms.Button
    Friend WithEvents lnkSaveGridStructure As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlGridSettings As System.Windows.Forms.Panel
    Friend WithEvents btnSaveGridSettings As System.Windows.Forms.Button
    Friend WithEvents btnResetGridSettings As System.Windows.Forms.Button
    Friend WithEvents lnkHideGridSettings As System.Windows.Forms.LinkLabel
    Friend WithEvents btnMinus As System.Windows.Forms.Button
    Friend WithEvents pnlNotes As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnNote2 As System.Windows.Forms.Button
    Friend WithEvents btnNote3 As System.Windows.Forms.Button
    Friend WithEvents btnNote4 As System.Windows.Forms.Button
    Friend WithEvents btnNote5 As System.Windows.Forms.Button
    Friend WithEvents btnNote6 As System.Windows.Forms.Button
    Friend WithEvents btnNote1 As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnNote7 As System.Windows.Forms.Button
    Friend WithEvents btnNote8 As System.Windows.Forms.Button
    Friend WithEvents btnNote9 As System.Windows.Forms.Button
    Friend WithEvents btnNote10 As System.Windows.Forms.Button
    Friend WithEvents btnBS As System.Windows.Forms.Button
    Friend WithEvents lnkReCalculate As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' A second BackgroundWorker, subject to the same threading rules as BackgroundWorker1.
    ''' </summary>
    Friend WithEvents BW_Crpt2005 As System.ComponentModel.BackgroundWorker
#End Region


End Class
