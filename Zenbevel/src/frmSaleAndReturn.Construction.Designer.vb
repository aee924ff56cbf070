Partial Class frmSaleAndReturn
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabSaleAndReturn As System.Windows.Forms.TabControl
    Friend WithEvents TabPgSaleAndReturn As System.Windows.Forms.TabPage
    Friend WithEvents grdSaleReturn As Janus.Windows.GridEX.GridEX
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents txtEmployeeName As System.Windows.Forms.TextBox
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
    Friend WithEvents grpSalePerson As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents grpDateTime As System.Windows.Forms.GroupBox
    Friend WithEvents grpInvoiceNo As System.Windows.Forms.GroupBox
    Friend WithEvents txtPOSInvoiceNo As System.Windows.Forms.TextBox
    Friend WithEvents grpCustomerMember As System.Windows.Forms.GroupBox
    Friend WithEvents txtCustomerName As System.Windows.Forms.TextBox
    Friend WithEvents grpProductSKU As System.Windows.Forms.GroupBox
    Friend WithEvents txtProductQty As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents txtGrossTotal As System.Windows.Forms.TextBox
    Friend WithEvents txtAdjustment As System.Windows.Forms.TextBox
    Friend WithEvents lblNetGrossTotal As System.Windows.Forms.Label
    Friend WithEvents txtNetGrossTotal As System.Windows.Forms.TextBox
    Friend WithEvents lblNetTotal As System.Windows.Forms.Label
    Friend WithEvents txtCustomerDiscount As System.Windows.Forms.TextBox
    Friend WithEvents lblAdjustment As System.Windows.Forms.Label
    Friend WithEvents txtMarketingDiscount As System.Windows.Forms.TextBox
    Friend WithEvents lblGrossTotal As System.Windows.Forms.Label
    Friend WithEvents txtNetTotal As System.Windows.Forms.TextBox
    Friend WithEvents txtProductCode As Zenbevel.uiCtrlProductCode
    Friend WithEvents grpPaymentMode As System.Windows.Forms.GroupBox
    Friend WithEvents grpInvoiceHolding As System.Windows.Forms.GroupBox
    Friend WithEvents btnIHCancel As System.Windows.Forms.Button
    Friend WithEvents btnHold As System.Windows.Forms.Button
    Friend WithEvents btnIHLast As System.Windows.Forms.Button
    Friend WithEvents btnIHNext As System.Windows.Forms.Button
    Friend WithEvents btnIHPrevious As System.Windows.Forms.Button

End Class
