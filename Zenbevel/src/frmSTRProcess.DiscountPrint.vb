' Handles the discount button by preparing report state and opening a report viewer titled with
' this form's caption, showing the exception message instead if any step fails.
Imports Janus.Data
Imports Janus.Windows.GridEX
Imports Microsoft.PointOfService
Imports System.Data.OleDb
Imports DAL
Imports Model
Imports Utility
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports System.Data.SqlClient
Imports Zenbevel.Library.Zenbevel


Partial Public Class frmSTRProcess
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface

    Private Sub btnSTRDiscount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSTRDiscount.Click
        Try
            Dim button As Button = CType(sender, Button)
            Print_Report(True)
            ' The clicked button's name is stored after Print_Report(True), so it is already set
            ' when FunAddReportPramaters runs.
            strbtnControl = button.Name
            FunAddReportPramaters()

            Dim frm As New rptViewer()
            frm.Text = Me.Text
            ' Show opens the viewer modelessly, so this handler returns without waiting for it to
            ' close.
            frm.Show()
            Exit Sub
        Catch ex As Exception
            ' On failure the viewer does not open and the error message is shown.
            ShowErrorMessage(ex.Message)
            Exit Sub
        End Try


    End Sub

End Class
