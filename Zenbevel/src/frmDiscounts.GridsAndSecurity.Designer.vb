Partial Class frmDiscounts
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabDiscount As System.Windows.Forms.TabControl
    Friend WithEvents TabPgDiscount As System.Windows.Forms.TabPage
    Friend WithEvents UiCtrlGridBar1 As Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpMultipleMemberSearch As System.Windows.Forms.GroupBox
    Friend WithEvents dtpStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDiscEndDate As System.Windows.Forms.Label
    Friend WithEvents dtpEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDiscStartDate As System.Windows.Forms.Label
    Friend WithEvents cboDiscountType As System.Windows.Forms.ComboBox
    Friend WithEvents lblDiscType As System.Windows.Forms.Label
    Friend WithEvents lblDiscName As System.Windows.Forms.Label
    Friend WithEvents txtDiscName As System.Windows.Forms.TextBox
    Friend WithEvents grpAvaliableRange As System.Windows.Forms.GroupBox
    Friend WithEvents lblEndTime As System.Windows.Forms.Label
    Friend WithEvents lblStartTime As System.Windows.Forms.Label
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

    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents cboChargeTo As System.Windows.Forms.ComboBox
    Friend WithEvents lblChargeTo As System.Windows.Forms.Label
    Friend WithEvents lblPercentage As System.Windows.Forms.Label
    Friend WithEvents txtDiscPer As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAllTimes As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents optSelectedSale As System.Windows.Forms.RadioButton
    Friend WithEvents optAllSale As System.Windows.Forms.RadioButton
    Friend WithEvents optSelectedShops As System.Windows.Forms.RadioButton
    Friend WithEvents optAllShops As System.Windows.Forms.RadioButton
    Friend WithEvents optSelectedProducts As System.Windows.Forms.RadioButton
    Friend WithEvents optAllProducts As System.Windows.Forms.RadioButton
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents lblSortOrder As System.Windows.Forms.Label
    Friend WithEvents txtSortOrder As System.Windows.Forms.TextBox
    Friend WithEvents btnSelectedDays As System.Windows.Forms.Button
    Friend WithEvents optSelectedDays As System.Windows.Forms.RadioButton
    Friend WithEvents optAllDays As System.Windows.Forms.RadioButton
    Friend WithEvents btnSelectedShops As System.Windows.Forms.Button
    Friend WithEvents btnSelectedProducts As System.Windows.Forms.Button
    Friend WithEvents lblSelectedDays As System.Windows.Forms.Label
    Friend WithEvents lblAllDays As System.Windows.Forms.Label
    Friend WithEvents btnCloseShopList As System.Windows.Forms.Button
    Friend WithEvents btnCloseDaysList As System.Windows.Forms.Button
    Friend WithEvents lblMultiTask As System.Windows.Forms.Label
    Friend WithEvents txtMultiTask As System.Windows.Forms.TextBox
End Class
