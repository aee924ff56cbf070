Partial Class frmPurchaseOrder
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "


    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents TabPurchaseOrder As System.Windows.Forms.TabControl
    Friend WithEvents TabPgPurchaseOrder As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents gboxProduct As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSupplier As System.Windows.Forms.Label
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtRefNo As System.Windows.Forms.TextBox
    Friend WithEvents lblRefNo As System.Windows.Forms.Label
    Friend WithEvents dtpDeliveryDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpIssueDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDeliveryDate As System.Windows.Forms.Label
    Friend WithEvents lblIssueDate As System.Windows.Forms.Label
    Friend WithEvents rdoMax As System.Windows.Forms.RadioButton
    Friend WithEvents rdoOptimal As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMin As System.Windows.Forms.RadioButton
    Friend WithEvents chkKeepFocus As System.Windows.Forms.CheckBox
    Friend WithEvents chkHoldProduct As System.Windows.Forms.CheckBox
    Friend WithEvents lblProduct As System.Windows.Forms.Label
    Friend WithEvents uiCtrlProductCode As Zenbevel.uiCtrlProductCode
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents lblPONo As System.Windows.Forms.Label
    Friend WithEvents chkProductDetail As System.Windows.Forms.CheckBox
    Friend WithEvents ChkProductPicture As System.Windows.Forms.CheckBox
    Friend WithEvents chkProductPrice As System.Windows.Forms.CheckBox
    Friend WithEvents txtPONo As System.Windows.Forms.TextBox
    Friend WithEvents TabpgRecords As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents chkPOStatus As System.Windows.Forms.CheckBox
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents lblLastDate As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar2 As Zenbevel.uiCtrlGridBar
    Friend WithEvents chkViewAll As System.Windows.Forms.CheckBox
    Friend WithEvents lblSupplierRecords As System.Windows.Forms.Label
    Friend WithEvents grdDtlRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents gboxLevel As System.Windows.Forms.GroupBox
    Friend WithEvents btnPrintPONew As System.Windows.Forms.Button
    Friend WithEvents btnPrintPO As System.Windows.Forms.Button
    Friend WithEvents btnAddProduct As System.Windows.Forms.Button

#End Region

End Class
