Partial Class frmPhysicalAudit
    Inherits System.Windows.Forms.Form

    Friend WithEvents dtFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDateRange As System.Windows.Forms.Label
    Friend WithEvents btnGenerateReport As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnHighlightProduct As System.Windows.Forms.Button
    Friend WithEvents btnResetPhysicalQty As System.Windows.Forms.Button
    Friend WithEvents chkShowDetail As System.Windows.Forms.CheckBox
    Friend WithEvents grpBoxReportDetail As System.Windows.Forms.GroupBox
    Friend WithEvents optBoth As System.Windows.Forms.RadioButton
    Friend WithEvents optOnlyAmt As System.Windows.Forms.RadioButton
    Friend WithEvents optOnlyQty As System.Windows.Forms.RadioButton
    Friend WithEvents grdDaySummaryReport As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCtrlGridBar3 As uiCtrlGridBar
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblTotalNotInPhysical As System.Windows.Forms.Label
    Friend WithEvents lblTotalNotInShop As System.Windows.Forms.Label
    Friend WithEvents lblCurrentDateValue As System.Windows.Forms.Label
    Friend WithEvents lblCurrentDate As System.Windows.Forms.Label
    Friend WithEvents btnCriteriaLoader As System.Windows.Forms.Button
    Friend WithEvents grpSearchLoader As System.Windows.Forms.GroupBox
    Friend WithEvents btnExecute As System.Windows.Forms.Button
    Friend WithEvents UiCtrlReportCriteria1 As uiCtrlReportCriteria
    Friend WithEvents btnCancelSearch As System.Windows.Forms.Button
    Friend WithEvents btnCheckSum As System.Windows.Forms.Button
    Friend WithEvents btnFirstLoad As System.Windows.Forms.Button
End Class
