' Holds the field declarations for a Windows Form that also implements IGeneral: its controls
' (option buttons, a shop drop-down, a date picker, two timers, timing labels, navigation buttons
' and a grid), two start-time dates and three text fields for shop bookkeeping. The constructor
' builds the controls through InitializeComponent, and Dispose releases the form's component
' container before handing off to the base form.
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDeleteTransactions
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents lets handler methods attach to their events with Handles
    ''' clauses, without wiring them up at run time.
    ''' </summary>
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optSelectedShops As System.Windows.Forms.RadioButton
    Friend WithEvents optAllShops As System.Windows.Forms.RadioButton
    Friend WithEvents cboShops As System.Windows.Forms.ComboBox
    Friend WithEvents btnDeleteTransactions As System.Windows.Forms.Button
    Friend WithEvents btnDeleteSQLLog As System.Windows.Forms.Button
    Friend WithEvents dtpDeleteUpTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkDeleteSale As System.Windows.Forms.CheckBox
    Friend WithEvents txtInform As System.Windows.Forms.TextBox
    Friend WithEvents lblprgtext As System.Windows.Forms.Label
    Friend WithEvents lblShopRef As System.Windows.Forms.Label
    ''' <summary>
    ''' ShopTimer and TransTimer are ordinary Windows Forms timers, so their Tick events run on the
    ''' UI thread and may update the timing labels directly.
    ''' </summary>
    Friend WithEvents ShopTimer As System.Windows.Forms.Timer
    Friend WithEvents lblTransTime As System.Windows.Forms.Label
    Friend WithEvents pnlTiming As System.Windows.Forms.Panel
    Friend WithEvents lblLastShopTime As System.Windows.Forms.Label
    Friend WithEvents lblLastTransTime As System.Windows.Forms.Label
    Friend WithEvents lblShopTime As System.Windows.Forms.Label
    Friend WithEvents lblLastShop As System.Windows.Forms.Label
    Friend WithEvents lblLastTrans As System.Windows.Forms.Label
    Friend WithEvents lblCurrShop As System.Windows.Forms.Label
    Friend WithEvents lblCurrTrans As System.Windows.Forms.Label
    Friend WithEvents TransTimer As System.Windows.Forms.Timer
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents btnShrink As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents OptNonReplicated As System.Windows.Forms.RadioButton
    Friend WithEvents OptReplicated As System.Windows.Forms.RadioButton
    Friend WithEvents OptReplicatedNoReplicated As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents BtnGetTransaction As System.Windows.Forms.Button
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX

    ''' <summary>
    ''' Until code assigns them, these Date fields hold Date.MinValue, so any elapsed time measured
    ''' from them is meaningless before they are set.
    ''' </summary>
    Dim ShopStartTime As Date
    Dim StartTime As Date

    ''' <summary>
    ''' These three start as String.Empty rather than Nothing, so members such as Length or Contains
    ''' can be called on them before anything is assigned.
    ''' </summary>
    Dim strSkipedShops As String = String.Empty
    Dim strHandledShops As String = String.Empty
    Dim strSkippedShopsIDs As String = String.Empty

    ''' <summary>
    ''' InitializeComponent must run before any other code touches the control fields, which stay
    ''' Nothing until then.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False, the call comes from finalization, and the managed components
        ' must not be touched; components is also Nothing if no designer component needed the
        ' container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed on both paths, so its own handles are released whatever the
        ' value of disposing.
        MyBase.Dispose(disposing)
    End Sub

End Class
