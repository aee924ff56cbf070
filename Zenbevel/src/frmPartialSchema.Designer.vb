<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPartialSchema
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnCreate As System.Windows.Forms.Button
    Friend WithEvents grpProducts As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpProductTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpProductFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpSales As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dtpSalesTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpSalesFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkSales As System.Windows.Forms.CheckBox
    Friend WithEvents chkPurchase As System.Windows.Forms.CheckBox
    Friend WithEvents grpPurchase As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents dtpPurchaseTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpPurchaseFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkPurchaseReturn As System.Windows.Forms.CheckBox
    Friend WithEvents grpPurchaseReturn As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents dtpPurchaseReturnTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpPurchaseReturnFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkPurchaseOrders As System.Windows.Forms.CheckBox
    Friend WithEvents grpPurchaseOrder As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents dtpPurchaseOrderTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpPurchaseOrderFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkPhysicalAudit As System.Windows.Forms.CheckBox
    Friend WithEvents grpAudit As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents dtpAuditTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpAuditFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkCustomerOrder As System.Windows.Forms.CheckBox
    Friend WithEvents grpCustomerOrder As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents dtpCustomerOrderTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpCustomerOrderFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkCustomerClaims As System.Windows.Forms.CheckBox
    Friend WithEvents grpCustomerClaims As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents dtpClaimTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpClaimFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkStr As System.Windows.Forms.CheckBox
    Friend WithEvents grpStr As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents dtpStrTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpStrFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkDiscount As System.Windows.Forms.CheckBox
    Friend WithEvents grpDiscount As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents dtpDiscountTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDiscountFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lstShops As Zenbevel.uiListControl
    Friend WithEvents chkShopClosing As System.Windows.Forms.CheckBox
    Friend WithEvents grpShopClosing As System.Windows.Forms.GroupBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents dtpShopClosingTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpShopClosingFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkSQLLog As System.Windows.Forms.CheckBox
    Friend WithEvents grpSQLLog As System.Windows.Forms.GroupBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents chkGL As System.Windows.Forms.CheckBox
    Friend WithEvents grpGL As System.Windows.Forms.GroupBox
    Friend WithEvents dtpGLLogDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpGLLogFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents dtpVoucherDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpVoucherDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label28 As System.Windows.Forms.Label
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
    Friend WithEvents chkGLSQLLog As System.Windows.Forms.CheckBox
    Friend WithEvents txtSQLLog As System.Windows.Forms.TextBox
    Friend WithEvents chkAccountingTransaction As System.Windows.Forms.CheckBox
    Friend WithEvents grpAccountingTransaction As System.Windows.Forms.GroupBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents dtpAccountingTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpAccountingFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkAdvanceOrder As System.Windows.Forms.CheckBox
    Friend WithEvents grpAdvanceOrder As System.Windows.Forms.GroupBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents dtpAdvanceOrderTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpAdvanceOrderFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents grpDispatchOrder As System.Windows.Forms.GroupBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents dtpDispatchTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDispatchFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkDispatchOrder As System.Windows.Forms.CheckBox
    Friend WithEvents grpWarehouseTransfer As System.Windows.Forms.GroupBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents dtpWarehouseTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpWarehouseFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkWarehouseTransfer As System.Windows.Forms.CheckBox
    Friend WithEvents grpShopStockAudit As System.Windows.Forms.GroupBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents dtpShopAuditTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpShopAuditFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkShopStockAudit As System.Windows.Forms.CheckBox
End Class
