Partial Class frmArticleMovementReportMultipleShop
    Inherits System.Windows.Forms.Form

    Friend WithEvents UitabControl As System.Windows.Forms.TabControl
    Friend WithEvents tabCriteria As System.Windows.Forms.TabPage
    Friend WithEvents btnGenerateButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents UilstShop As Global.Zenbevel.uiListControl
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents dtToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents uiReportCriteria As Global.Zenbevel.uiCtrlReportCriteria
    Friend WithEvents tabResult As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents grpView As System.Windows.Forms.GroupBox
    Friend WithEvents optBothView As System.Windows.Forms.RadioButton
    Friend WithEvents optCost As System.Windows.Forms.RadioButton
    Friend WithEvents optRetail As System.Windows.Forms.RadioButton
    Friend WithEvents grdAllRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents optBoth As System.Windows.Forms.RadioButton
    Friend WithEvents optAmount As System.Windows.Forms.RadioButton
    Friend WithEvents optQuantity As System.Windows.Forms.RadioButton
    Friend WithEvents UiCtrlGridBar As Global.Zenbevel.uiCtrlGridBar
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents optSummary As System.Windows.Forms.RadioButton
    Friend WithEvents optProductDetail As System.Windows.Forms.RadioButton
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnDeleteRowsEmpty As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents optOld As System.Windows.Forms.RadioButton
    Friend WithEvents optNew As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents UiCtrlReportTemplate1 As Global.Zenbevel.uiCtrlReportTemplate
    Friend WithEvents chkProductGroup As System.Windows.Forms.CheckBox
    Friend WithEvents chkProductDetail As System.Windows.Forms.CheckBox

    Friend WithEvents btnGridFormat As System.Windows.Forms.Button
End Class
