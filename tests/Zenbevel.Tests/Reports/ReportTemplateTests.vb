Imports System.Windows.Forms
Imports DAL

' The report template bar of the report screens (uiCtrlReportTemplate) and its dialog
' (frmReportTemplate): a template saved from the dialog under the screen's name with the screen's
' control values, a second template of the same name refused, and a default template with dates
' counted from the current day setting the screen's dates when the screen opens. Each test hosts
' the bar on a form of its own name, so other screens' templates don't meet it.
Public Class ReportTemplateTests

    Private Function HostForm(ByRef bar As Zenbevel.uiCtrlReportTemplate, ByRef dtpFrom As DateTimePicker, ByRef dtpTo As DateTimePicker) As Form
        Dim frm As New Form With {.Name = TestHelpers.Unique("RPReport")}
        dtpFrom = New DateTimePicker
        dtpTo = New DateTimePicker
        bar = New Zenbevel.uiCtrlReportTemplate
        frm.Controls.AddRange(New Control() {dtpFrom, dtpTo, bar})
        frm.Show()
        bar.Form = frm
        bar.StartDateTimePicker = dtpFrom
        bar.EndDateTimePicker = dtpTo
        bar.ConfigureControl()
        Return frm
    End Function

    Private Function SaveFromDialog(ByVal bar As Zenbevel.uiCtrlReportTemplate, ByVal strName As String) As DialogResult
        Using dlg As New Zenbevel.frmReportTemplate
            dlg.Control = bar
            dlg.Show()
            TestHelpers.Ctl(Of TextBox)(dlg, "txtTemplateName").Text = strName
            TestHelpers.Ctl(Of Button)(dlg, "btnSave").PerformClick()
            Return dlg.DialogResult
        End Using
    End Function

    <Fact>
    Public Sub DialogSavesTheTemplateWithTheScreensValuesAndRefusesTheSameNameTwice()
        ShopAccountForms.SignIn(ShopAccountData.NewShop())
        Dim bar As Zenbevel.uiCtrlReportTemplate = Nothing, dtpFrom As DateTimePicker = Nothing, dtpTo As DateTimePicker = Nothing
        Using frm As Form = HostForm(bar, dtpFrom, dtpTo)
            ' What the bar's manage button gathers before it opens the dialog.
            bar.ReportReference = frm.Name
            bar.FromDate = Date.Today
            bar.ToDate = Date.Today
            bar.HashTable = New Hashtable From {{"chkDetail", True}}

            Assert.Equal(DialogResult.OK, SaveFromDialog(bar, "Weekly"))
            Dim dtMain As DataTable = ShopAccountData.Rows("SELECT TEMPLATE_MAIN_ID, TEMPLATE_NAME FROM tblReportTemplateMain WHERE REPORT_REFERENCE = '" & frm.Name & "'")
            Assert.Equal(1, dtMain.Rows.Count)
            Assert.Equal("Weekly", dtMain.Rows(0)("TEMPLATE_NAME"))
            Assert.Equal("True", ShopAccountData.Row("SELECT KEY_VALUES FROM tblReportTemplateDetail WHERE KEY_NAME = 'chkDetail' AND TEMPLATE_MAIN_ID = " & dtMain.Rows(0)("TEMPLATE_MAIN_ID").ToString)(0))

            ShopAccountForms.Messages.Clear()
            Assert.NotEqual(DialogResult.OK, SaveFromDialog(bar, "Weekly"))
            Assert.Single(ShopAccountForms.Messages)
            Assert.Equal(1, ShopAccountData.Rows("SELECT TEMPLATE_MAIN_ID FROM tblReportTemplateMain WHERE REPORT_REFERENCE = '" & frm.Name & "'").Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub DefaultTemplateSetsTheDatesCountedFromToday()
        ShopAccountForms.SignIn(ShopAccountData.NewShop())
        Dim strName As String = TestHelpers.Unique("RPReport")
        Dim objTemplate As New Model.ReportTemplate With {.ReportReference = strName, .TemplateName = "Last week", .DefaultFlag = 1, _
            .DateTypeRangeFlagFrom = 1, .RelativeDaysFrom = -7, .DateTypeRangeFlagTo = 1, .RelativeDaysTo = 0, .HashTable = New Hashtable}
        Assert.True(New ReportTemplateDAL().Add(objTemplate))

        Using frm As New Form With {.Name = strName}
            Dim dtpFrom As New DateTimePicker With {.Value = Date.Today.AddYears(-1)}
            Dim dtpTo As New DateTimePicker With {.Value = Date.Today.AddYears(-1)}
            Dim bar As New Zenbevel.uiCtrlReportTemplate
            frm.Controls.AddRange(New Control() {dtpFrom, dtpTo, bar})
            frm.Show()
            bar.Form = frm
            bar.StartDateTimePicker = dtpFrom
            bar.EndDateTimePicker = dtpTo
            bar.ConfigureControl()
            Assert.Equal(Date.Today.AddDays(-7), dtpFrom.Value.Date)
            Assert.Equal(Date.Today, dtpTo.Value.Date)
        End Using
        Assert.Empty(ShopAccountForms.Messages)
    End Sub

    ''' <summary>A template with dates is saved and changed the same under a culture whose month names are not English.</summary>
    <Fact>
    Public Sub TemplateDatesAreSavedUnderAFrenchCulture()
        Dim objTemplate As New Model.ReportTemplate With {.ReportReference = TestHelpers.Unique("RPReport"), .TemplateName = "December", _
            .FromDate = New Date(2025, 12, 1), .ToDate = New Date(2025, 12, 31), .HashTable = New Hashtable}
        Dim objCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fr-FR")
        Try
            Assert.True(New ReportTemplateDAL().Add(objTemplate))
            objTemplate.ToDate = New Date(2025, 12, 24)
            Assert.True(New ReportTemplateDAL().Update(objTemplate))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = objCulture
        End Try
        Dim drMain As DataRow = ShopAccountData.Row("SELECT FROM_DATE, TO_DATE FROM tblReportTemplateMain WHERE TEMPLATE_MAIN_ID = " & objTemplate.TemplateID)
        Assert.Equal(New Date(2025, 12, 1), CDate(drMain("FROM_DATE")))
        Assert.Equal(New Date(2025, 12, 24), CDate(drMain("TO_DATE")))
    End Sub

End Class
