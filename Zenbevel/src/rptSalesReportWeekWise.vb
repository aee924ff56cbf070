''' <summary>
''' Declares part of a class that binds btnGenerateReport's Click event to a handler method.
''' </summary>
Public Class rptSalesReportWeekWise

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click

    End Sub
End Class
