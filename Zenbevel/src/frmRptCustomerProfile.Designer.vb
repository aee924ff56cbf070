#Region " Imports Directives "

Imports System.Windows.Forms

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRptCustomerProfile
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ReportTab = New System.Windows.Forms.TabControl
        Me.TpCustomerProfile = New System.Windows.Forms.TabPage
        Me.grpSeacrhCriteria = New System.Windows.Forms.GroupBox
        Me.txtSearchCustAdd = New System.Windows.Forms.TextBox
        Me.lblSearchCustAdd = New System.Windows.Forms.Label
        Me.grpdates = New System.Windows.Forms.GroupBox
        Me.chkDates = New System.Windows.Forms.CheckBox
        Me.dtpSearchStartDate = New System.Windows.Forms.DateTimePicker
        Me.lblSearchStartDate = New System.Windows.Forms.Label
        Me.lblSearchEndDate = New System.Windows.Forms.Label
        Me.dtpSearchEndDate = New System.Windows.Forms.DateTimePicker
        Me.txtSearchSpouseName = New System.Windows.Forms.TextBox
        Me.lblSearchSpouseName = New System.Windows.Forms.Label
        Me.btnPrintReport = New System.Windows.Forms.Button
        Me.txtSearchMobilePhone = New System.Windows.Forms.TextBox
        Me.lblSearchMobile = New System.Windows.Forms.Label
        Me.txtSearchPhoneOff = New System.Windows.Forms.TextBox
        Me.lblSeacrhPhoneOff = New System.Windows.Forms.Label
        Me.txtSearchPhoneRes = New System.Windows.Forms.TextBox
        Me.lblSearchPhoneRes = New System.Windows.Forms.Label
        Me.txtSearchCustomerName = New System.Windows.Forms.TextBox
        Me.lblCustomerSearchName = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnFirst = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.btnLast = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnNew = New System.Windows.Forms.Button
        Me.ReportTab.SuspendLayout()
        Me.TpCustomerProfile.SuspendLayout()
        Me.grpSeacrhCriteria.SuspendLayout()
        Me.grpdates.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ReportTab
        '
        Me.ReportTab.Controls.Add(Me.TpCustomerProfile)
        Me.ReportTab.Location = New System.Drawing.Point(0, 0)
        Me.ReportTab.Name = "ReportTab"
        Me.ReportTab.SelectedIndex = 0
        Me.ReportTab.Size = New System.Drawing.Size(1028, 561)
        Me.ReportTab.TabIndex = 0
        '
        'TpCustomerProfile
        '
        Me.TpCustomerProfile.BackColor = System.Drawing.SystemColors.Control
        Me.TpCustomerProfile.Controls.Add(Me.grpSeacrhCriteria)
        Me.TpCustomerProfile.Location = New System.Drawing.Point(4, 22)
        Me.TpCustomerProfile.Name = "TpCustomerProfile"
        Me.TpCustomerProfile.Padding = New System.Windows.Forms.Padding(3)
        Me.TpCustomerProfile.Size = New System.Drawing.Size(1020, 535)
        Me.TpCustomerProfile.TabIndex = 0
        Me.TpCustomerProfile.Text = "Customer Profile Report"
        '
        'grpSeacrhCriteria
        '
        Me.grpSeacrhCriteria.Controls.Add(Me.txtSearchCustAdd)
        Me.grpSeacrhCriteria.Controls.Add(Me.lblSearchCustAdd)
        Me.grpSeacrhCriteria.Controls.Add(Me.grpdates)
        Me.grpSeacrhCriteria.Controls.Add(Me.txtSearchSpouseName)
        Me.grpSeacrhCriteria.Controls.Add(Me.lblSearchSpouseName)
        Me.grpSeacrhCriteria.Controls.Add(Me.btnPrintReport)
        Me.grpSeacrhCriteria.Controls.Add(Me.txtSearchMobilePhone)
        Me.grpSeacrhCriteria.Controls.Add(Me.lblSearchMobile)
        Me.grpSeacrhCriteria.Controls.Add(Me.txtSearchPhoneOff)
        Me.grpSeacrhCriteria.Controls.Add(Me.lblSeacrhPhoneOff)
        Me.grpSeacrhCriteria.Controls.Add(Me.txtSearchPhoneRes)
        Me.grpSeacrhCriteria.Controls.Add(Me.lblSearchPhoneRes)
        Me.grpSeacrhCriteria.Controls.Add(Me.txtSearchCustomerName)
        Me.grpSeacrhCriteria.Controls.Add(Me.lblCustomerSearchName)
        Me.grpSeacrhCriteria.Location = New System.Drawing.Point(6, 6)
        Me.grpSeacrhCriteria.Name = "grpSeacrhCriteria"
        Me.grpSeacrhCriteria.Size = New System.Drawing.Size(1008, 191)
        Me.grpSeacrhCriteria.TabIndex = 2
        Me.grpSeacrhCriteria.TabStop = False
        Me.grpSeacrhCriteria.Text = "Search Criteria"
        '
        'txtSearchCustAdd
        '
        Me.txtSearchCustAdd.Location = New System.Drawing.Point(118, 45)
        Me.txtSearchCustAdd.MaxLength = 250
        Me.txtSearchCustAdd.Name = "txtSearchCustAdd"
        Me.txtSearchCustAdd.Size = New System.Drawing.Size(396, 20)
        Me.txtSearchCustAdd.TabIndex = 13
        Me.txtSearchCustAdd.Tag = "IsRequired"
        '
        'lblSearchCustAdd
        '
        Me.lblSearchCustAdd.Location = New System.Drawing.Point(10, 48)
        Me.lblSearchCustAdd.Name = "lblSearchCustAdd"
        Me.lblSearchCustAdd.Size = New System.Drawing.Size(104, 15)
        Me.lblSearchCustAdd.TabIndex = 12
        Me.lblSearchCustAdd.Text = "Customer Address"
        '
        'grpdates
        '
        Me.grpdates.Controls.Add(Me.chkDates)
        Me.grpdates.Controls.Add(Me.dtpSearchStartDate)
        Me.grpdates.Controls.Add(Me.lblSearchStartDate)
        Me.grpdates.Controls.Add(Me.lblSearchEndDate)
        Me.grpdates.Controls.Add(Me.dtpSearchEndDate)
        Me.grpdates.Location = New System.Drawing.Point(304, 70)
        Me.grpdates.Name = "grpdates"
        Me.grpdates.Size = New System.Drawing.Size(210, 83)
        Me.grpdates.TabIndex = 10
        Me.grpdates.TabStop = False
        '
        'chkDates
        '
        Me.chkDates.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDates.Location = New System.Drawing.Point(4, -1)
        Me.chkDates.Name = "chkDates"
        Me.chkDates.Size = New System.Drawing.Size(122, 17)
        Me.chkDates.TabIndex = 0
        Me.chkDates.Text = "Include Date Range"
        Me.chkDates.UseVisualStyleBackColor = True
        '
        'dtpSearchStartDate
        '
        Me.dtpSearchStartDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpSearchStartDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSearchStartDate.Location = New System.Drawing.Point(99, 21)
        Me.dtpSearchStartDate.Name = "dtpSearchStartDate"
        Me.dtpSearchStartDate.Size = New System.Drawing.Size(103, 20)
        Me.dtpSearchStartDate.TabIndex = 2
        '
        'lblSearchStartDate
        '
        Me.lblSearchStartDate.Location = New System.Drawing.Point(26, 24)
        Me.lblSearchStartDate.Name = "lblSearchStartDate"
        Me.lblSearchStartDate.Size = New System.Drawing.Size(67, 15)
        Me.lblSearchStartDate.TabIndex = 1
        Me.lblSearchStartDate.Text = "Start Date"
        '
        'lblSearchEndDate
        '
        Me.lblSearchEndDate.Location = New System.Drawing.Point(26, 49)
        Me.lblSearchEndDate.Name = "lblSearchEndDate"
        Me.lblSearchEndDate.Size = New System.Drawing.Size(68, 15)
        Me.lblSearchEndDate.TabIndex = 3
        Me.lblSearchEndDate.Text = "End Date"
        '
        'dtpSearchEndDate
        '
        Me.dtpSearchEndDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpSearchEndDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSearchEndDate.Location = New System.Drawing.Point(99, 46)
        Me.dtpSearchEndDate.Name = "dtpSearchEndDate"
        Me.dtpSearchEndDate.Size = New System.Drawing.Size(103, 20)
        Me.dtpSearchEndDate.TabIndex = 4
        '
        'txtSearchSpouseName
        '
        Me.txtSearchSpouseName.Location = New System.Drawing.Point(118, 71)
        Me.txtSearchSpouseName.MaxLength = 15
        Me.txtSearchSpouseName.Name = "txtSearchSpouseName"
        Me.txtSearchSpouseName.Size = New System.Drawing.Size(161, 20)
        Me.txtSearchSpouseName.TabIndex = 3
        Me.txtSearchSpouseName.Tag = "IsRequired"
        '
        'lblSearchSpouseName
        '
        Me.lblSearchSpouseName.Location = New System.Drawing.Point(10, 74)
        Me.lblSearchSpouseName.Name = "lblSearchSpouseName"
        Me.lblSearchSpouseName.Size = New System.Drawing.Size(104, 15)
        Me.lblSearchSpouseName.TabIndex = 2
        Me.lblSearchSpouseName.Text = "Spouse Name"
        '
        'btnPrintReport
        '
        Me.btnPrintReport.Location = New System.Drawing.Point(402, 159)
        Me.btnPrintReport.Name = "btnPrintReport"
        Me.btnPrintReport.Size = New System.Drawing.Size(112, 26)
        Me.btnPrintReport.TabIndex = 11
        Me.btnPrintReport.Tag = "HideText"
        Me.btnPrintReport.Text = "Print Report"
        Me.btnPrintReport.UseVisualStyleBackColor = True
        '
        'txtSearchMobilePhone
        '
        Me.txtSearchMobilePhone.Location = New System.Drawing.Point(118, 149)
        Me.txtSearchMobilePhone.MaxLength = 15
        Me.txtSearchMobilePhone.Name = "txtSearchMobilePhone"
        Me.txtSearchMobilePhone.Size = New System.Drawing.Size(161, 20)
        Me.txtSearchMobilePhone.TabIndex = 9
        Me.txtSearchMobilePhone.Tag = "IsRequired"
        '
        'lblSearchMobile
        '
        Me.lblSearchMobile.Location = New System.Drawing.Point(10, 152)
        Me.lblSearchMobile.Name = "lblSearchMobile"
        Me.lblSearchMobile.Size = New System.Drawing.Size(73, 15)
        Me.lblSearchMobile.TabIndex = 8
        Me.lblSearchMobile.Text = "Mobile"
        '
        'txtSearchPhoneOff
        '
        Me.txtSearchPhoneOff.Location = New System.Drawing.Point(118, 123)
        Me.txtSearchPhoneOff.MaxLength = 15
        Me.txtSearchPhoneOff.Name = "txtSearchPhoneOff"
        Me.txtSearchPhoneOff.Size = New System.Drawing.Size(161, 20)
        Me.txtSearchPhoneOff.TabIndex = 7
        Me.txtSearchPhoneOff.Tag = "IsRequired"
        '
        'lblSeacrhPhoneOff
        '
        Me.lblSeacrhPhoneOff.Location = New System.Drawing.Point(10, 126)
        Me.lblSeacrhPhoneOff.Name = "lblSeacrhPhoneOff"
        Me.lblSeacrhPhoneOff.Size = New System.Drawing.Size(82, 15)
        Me.lblSeacrhPhoneOff.TabIndex = 6
        Me.lblSeacrhPhoneOff.Text = "Phone Office"
        '
        'txtSearchPhoneRes
        '
        Me.txtSearchPhoneRes.Location = New System.Drawing.Point(118, 97)
        Me.txtSearchPhoneRes.MaxLength = 15
        Me.txtSearchPhoneRes.Name = "txtSearchPhoneRes"
        Me.txtSearchPhoneRes.Size = New System.Drawing.Size(161, 20)
        Me.txtSearchPhoneRes.TabIndex = 5
        Me.txtSearchPhoneRes.Tag = "IsRequired"
        '
        'lblSearchPhoneRes
        '
        Me.lblSearchPhoneRes.Location = New System.Drawing.Point(10, 100)
        Me.lblSearchPhoneRes.Name = "lblSearchPhoneRes"
        Me.lblSearchPhoneRes.Size = New System.Drawing.Size(82, 15)
        Me.lblSearchPhoneRes.TabIndex = 4
        Me.lblSearchPhoneRes.Text = "Phone Res."
        '
        'txtSearchCustomerName
        '
        Me.txtSearchCustomerName.Location = New System.Drawing.Point(118, 20)
        Me.txtSearchCustomerName.MaxLength = 250
        Me.txtSearchCustomerName.Name = "txtSearchCustomerName"
        Me.txtSearchCustomerName.Size = New System.Drawing.Size(396, 20)
        Me.txtSearchCustomerName.TabIndex = 1
        Me.txtSearchCustomerName.Tag = "IsRequired"
        '
        'lblCustomerSearchName
        '
        Me.lblCustomerSearchName.Location = New System.Drawing.Point(10, 23)
        Me.lblCustomerSearchName.Name = "lblCustomerSearchName"
        Me.lblCustomerSearchName.Size = New System.Drawing.Size(104, 15)
        Me.lblCustomerSearchName.TabIndex = 0
        Me.lblCustomerSearchName.Text = "Customer Name"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Controls.Add(Me.btnFirst)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnPrevious)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnNext)
        Me.Panel1.Controls.Add(Me.btnUpdate)
        Me.Panel1.Controls.Add(Me.btnLast)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.btnNew)
        Me.Panel1.Location = New System.Drawing.Point(0, 556)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 50)
        Me.Panel1.TabIndex = 7
        '
        'btnExit
        '
        Me.btnExit.ImageIndex = 5
        Me.btnExit.Location = New System.Drawing.Point(965, 0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(48, 48)
        Me.btnExit.TabIndex = 11
        Me.btnExit.Tag = "HideText"
        Me.btnExit.Text = " "
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnFirst
        '
        Me.btnFirst.ImageIndex = 6
        Me.btnFirst.Location = New System.Drawing.Point(12, 0)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(48, 48)
        Me.btnFirst.TabIndex = 12
        Me.btnFirst.TabStop = False
        Me.btnFirst.Tag = "HideText"
        Me.btnFirst.Text = " "
        Me.btnFirst.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.ImageIndex = 2
        Me.btnCancel.Location = New System.Drawing.Point(565, 0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(48, 48)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Tag = "HideText"
        Me.btnCancel.Text = " "
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.ImageIndex = 10
        Me.btnPrevious.Location = New System.Drawing.Point(66, 0)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(48, 48)
        Me.btnPrevious.TabIndex = 13
        Me.btnPrevious.TabStop = False
        Me.btnPrevious.Tag = "HideText"
        Me.btnPrevious.Text = " "
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.ImageIndex = 3
        Me.btnDelete.Location = New System.Drawing.Point(511, 0)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(48, 48)
        Me.btnDelete.TabIndex = 9
        Me.btnDelete.Tag = "HideText"
        Me.btnDelete.Text = " "
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.ImageIndex = 9
        Me.btnNext.Location = New System.Drawing.Point(120, 0)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 48)
        Me.btnNext.TabIndex = 14
        Me.btnNext.TabStop = False
        Me.btnNext.Tag = "HideText"
        Me.btnNext.Text = " "
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.ImageIndex = 1
        Me.btnUpdate.Location = New System.Drawing.Point(457, 0)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(48, 48)
        Me.btnUpdate.TabIndex = 8
        Me.btnUpdate.Tag = "HideText"
        Me.btnUpdate.Text = " "
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        Me.btnLast.ImageIndex = 7
        Me.btnLast.Location = New System.Drawing.Point(174, 0)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(48, 48)
        Me.btnLast.TabIndex = 15
        Me.btnLast.TabStop = False
        Me.btnLast.Tag = "HideText"
        Me.btnLast.Text = " "
        Me.btnLast.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.ImageIndex = 0
        Me.btnSave.Location = New System.Drawing.Point(403, 0)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 48)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Tag = "HideText"
        Me.btnSave.Text = " "
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.ImageIndex = 8
        Me.btnNew.Location = New System.Drawing.Point(349, 0)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(48, 48)
        Me.btnNew.TabIndex = 6
        Me.btnNew.Tag = "HideText"
        Me.btnNew.Text = " "
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'frmRptCustomerProfile
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1028, 744)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ReportTab)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRptCustomerProfile"
        Me.Text = "Customer Profile Report"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ReportTab.ResumeLayout(False)
        Me.TpCustomerProfile.ResumeLayout(False)
        Me.grpSeacrhCriteria.ResumeLayout(False)
        Me.grpSeacrhCriteria.PerformLayout()
        Me.grpdates.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ReportTab As System.Windows.Forms.TabControl
    Friend WithEvents TpCustomerProfile As System.Windows.Forms.TabPage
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
    Friend WithEvents grpSeacrhCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents txtSearchCustAdd As System.Windows.Forms.TextBox
    Friend WithEvents lblSearchCustAdd As System.Windows.Forms.Label
    Friend WithEvents grpdates As System.Windows.Forms.GroupBox
    Friend WithEvents chkDates As System.Windows.Forms.CheckBox
    Friend WithEvents dtpSearchStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblSearchStartDate As System.Windows.Forms.Label
    Friend WithEvents lblSearchEndDate As System.Windows.Forms.Label
    Friend WithEvents dtpSearchEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtSearchSpouseName As System.Windows.Forms.TextBox
    Friend WithEvents lblSearchSpouseName As System.Windows.Forms.Label
    Friend WithEvents btnPrintReport As System.Windows.Forms.Button
    Friend WithEvents txtSearchMobilePhone As System.Windows.Forms.TextBox
    Friend WithEvents lblSearchMobile As System.Windows.Forms.Label
    Friend WithEvents txtSearchPhoneOff As System.Windows.Forms.TextBox
    Friend WithEvents lblSeacrhPhoneOff As System.Windows.Forms.Label
    Friend WithEvents txtSearchPhoneRes As System.Windows.Forms.TextBox
    Friend WithEvents lblSearchPhoneRes As System.Windows.Forms.Label
    Friend WithEvents txtSearchCustomerName As System.Windows.Forms.TextBox
    Friend WithEvents lblCustomerSearchName As System.Windows.Forms.Label
End Class
