' Opens a sales invoice or bill as a local RDLC report, then either previews it in a maximized
' window or prints it at once and closes. The caller sets the public fields (InvoiceType,
' InvoiceId, ShopId, Print, Copies, AmountInWords, HideDetail) before the form loads. The Load
' handler picks a report file, supplies the parameters that file declares, fills the matching
' table adapter for the invoice and shop, and renders. The print button sends the already rendered
' report to the printer again with the same Copies count.
Imports System.Drawing.Printing
Imports System.Configuration
Imports Microsoft.Reporting.WinForms
Imports CRUFLIDAutomation
Imports System.Drawing

Public Class ReportViewerFor2005
    ''' <summary>
    ''' "NPBill" selects the bill layouts, bill data source and bill table adapter, and any other
    ''' value selects the invoice ones. Load resets it to empty after rendering.
    ''' </summary>
    Public InvoiceType As String = ""
    Public Print As Boolean = False
    Public Copies As Integer = 1
    Public InvoiceId As Integer = 1
    ''' <summary>
    ''' Load overwrites this from the product_code_only setting, so a value set by the caller is not
    ''' used: it becomes 0 when that setting is TRUE and 1 otherwise.
    ''' </summary>
    Public FlagId As Integer = 1
    Public ShopId As Integer = 1
    Public Initialize As Boolean = False
    ''' <summary>
    ''' Read once when the form is built, so a missing CON_STR entry makes construction throw. Load
    ''' may replace this with its decrypted form.
    ''' </summary>
    Public InvConSTr As String = System.Configuration.ConfigurationManager.ConnectionStrings("CON_STR").ConnectionString
    Public AmountInWords As String = String.Empty
    Public HideDetail As Boolean = False
    ''' <summary>
    ''' One data source per form instance, bound only on the NPBill path.
    ''' </summary>
    Private ReportDataSource1 As New Microsoft.Reporting.WinForms.ReportDataSource

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Initialize = True Then
            Me.Visible = False
        End If
    End Sub


    Private Sub ReportViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Try
                ' A failure to set the icon is swallowed so the report still loads.
                SetZenbevelIcon(Me)
            Catch ex As Exception

            End Try

            Dim ReportName As String
            ' The layout name and the bill/invoice choice together pick the file. For example,
            ' "Full page (A4)" with NPBill gives Sales Invoices\rptInvoiceA4NP.rdlc, and any name
            ' not matched here falls back to rptSaleInvoice.rdlc directly under Sales Reports.
            If InvoiceName = "Small (3 Inch)" Then
                If InvoiceType = "NPBill" Then
                    ReportName = "Sales Invoices\rptInvoice3InchNP.rdlc"
                Else
                    ReportName = "Sales Invoices\rptInvoice3Inch.rdlc"
                End If
            ElseIf InvoiceName = "Small (3 Inch) with Price and Qty" Then
                If InvoiceType = "NPBill" Then
                    ReportName = "Sales Invoices\rptInvoice3InchWithPriceQtyNP.rdlc"
                Else
                    ReportName = "Sales Invoices\rptInvoice3InchWithPriceQty.rdlc"
                End If
            ElseIf InvoiceName = "Standard (5 Inch)" Then
                If InvoiceType = "NPBill" Then
                    ReportName = "Sales Invoices\rptInvoice5InchNP.rdlc"
                Else
                    ReportName = "Sales Invoices\rptInvoice5Inch.rdlc"
                End If
            ElseIf InvoiceName = "Standard (5 Inch) with Product Discount" Then
                If InvoiceType = "NPBill" Then
                    ReportName = "Sales Invoices\rptInvoice5InchNPWithDisc.rdlc"
                Else
                    ReportName = "Sales Invoices\rptInvoice5InchWithDisc.rdlc"
                End If
            ElseIf InvoiceName = "Full page (A4)" Then
                If InvoiceType = "NPBill" Then
                    ReportName = "Sales Invoices\rptInvoiceA4NP.rdlc"
                Else
                    ReportName = "Sales Invoices\rptInvoiceA4.rdlc"
                End If
            ElseIf InvoiceName = "Full page (A4) with Product Discount" Then
                If InvoiceType = "NPBill" Then
                    ReportName = "Sales Invoices\rptInvoiceA4NPWithDisc.rdlc"
                Else
                    ReportName = "Sales Invoices\rptInvoiceA4WithDisc.rdlc"
                End If
            Else
                ReportName = "rptSaleInvoice.rdlc"
            End If
            ' Builds the path as gstrReportPath\Sales Reports\ plus the chosen name. A layout
            ' missing on disk fails when its parameters are read and ends in the message box
            ' below.
            ReportViewer1.LocalReport.ReportPath = gstrReportPath & "\Sales Reports\" & ReportName
            If ReportViewer1.LocalReport.GetParameters().Count > 0 Then

                Dim params As New List(Of ReportParameter)()
                ' Values are sent only for parameters the chosen report declares. Declared
                ' parameters not named here are left unset.
                For Each item As ReportParameterInfo In ReportViewer1.LocalReport.GetParameters()
                    If item.Name = "NumberToWord" Then
                        Dim param1 As New ReportParameter("NumberToWord", AmountInWords)
                        params.Add(param1)
                    ElseIf item.Name = "HideDetail" Then
                        ' CStr on a Boolean yields "True" or "False".
                        Dim param1 As New ReportParameter("HideDetail", CStr(HideDetail))
                        params.Add(param1)
                    ElseIf item.Name = "ImagePath" Then
                        Dim param1 As New ReportParameter("ImagePath", gstrReportPath & "\Sales Reports\Sales Invoices\")
                        params.Add(param1)
                    ElseIf item.Name = "BillBarCode" Then
                        Dim Bar As New FontEncoder
                        ' Left-pads the id with zeros to six characters before encoding, so 42
                        ' becomes "000042". Ids of six or more digits pass unchanged because
                        ' Math.Max keeps the pad count at zero.
                        Dim InvoicNo As String = New String("0"c, Math.Max(0, 6 - Len(CStr(InvoiceId)))) & CStr(InvoiceId)
                        Dim param1 As New ReportParameter("BillBarCode", Bar.Code128(InvoicNo))
                        params.Add(param1)
                    End If
                Next
                ReportViewer1.LocalReport.SetParameters(params)
            End If
            ' UCase makes the check case-insensitive, so "true" also gives 0.
            If UCase(Utility.Utility.GetSystemConfigurationValue("product_code_only")) = "TRUE" Then
                FlagId = 0
            Else
                FlagId = 1
            End If
            ' A string without "Initial Catalog" is treated as encrypted and decrypted. The field
            ' keeps the result, so later use on this instance sees the decrypted text.
            If Not InvConSTr.Contains("Initial Catalog") Then
                InvConSTr = Utility.Utility.SymmetricEncryption.Decrypt(InvConSTr, "f")
            End If
            ''''''''''''''''''''Bill''''''''''''''''''''
            If InvoiceType = "NPBill" Then
                ' This name has to match the dataset name the bill report declares, or the report
                ' finds no rows for it.
                ReportDataSource1.Name = "ZenbevelEVNELIADataSet_spBillInvoiceNew"
                ReportDataSource1.Value = Me.spBillInvoiceNewBindingSource
                Me.ReportViewer1.LocalReport.DataSources.Add(ReportDataSource1)
                Me.ReportViewer1.LocalReport.EnableExternalImages = True
                Me.SpBillInvoiceNewTableAdapter.Connection.ConnectionString = InvConSTr
                ' The invoice and shop ids are passed as strings, together with FlagId, to select
                ' the rows.
                Me.SpBillInvoiceNewTableAdapter.Fill(Me.ZenbevelEVNELIADataSet.spBillInvoiceNew, FlagId, CStr(InvoiceId), CStr(ShopId))
            Else
                ''''''''''''''''''''Invoice''''''''''''''''''''
                Me.spSalesInvoiceNewTableAdapter.Connection.ConnectionString = InvConSTr
                Me.spSalesInvoiceNewTableAdapter.Fill(Me.ZenbevelEVNELIADataSet.spSalesInvoiceNew, FlagId, CStr(InvoiceId), CStr(ShopId))
            End If


            ' In print mode the form is never made visible here.
            If Not Print Then
                Me.Visible = True
                Me.WindowState = FormWindowState.Maximized
            End If

            Me.ReportViewer1.Update()
            Me.ReportViewer1.RefreshReport()
            ' Cleared so that a later load on this instance takes the invoice path unless the
            ' caller sets the type again.
            Me.InvoiceType = ""
            If Print = True Then
                Dim R As New SQLReportUtils
                ' Prints the local report in portrait, Copies times, then closes the form without
                ' ever showing it.
                R.Print(ReportViewer1.LocalReport, SQLReportUtils.Orientation.Portrait, Copies)
                R.Dispose()

                Print = False
                Me.Close()
            End If

        Catch ex As Exception
            ' Failures from file lookup, parameters, decryption, filling or printing all end here,
            ' and the form is not closed on this path.
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub PrintToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripButton.Click
        Try

            Dim R As New SQLReportUtils
            ' Reprints the loaded report with the same Copies and orientation as automatic
            ' printing. Errors here go to ShowErrorMessage instead of a message box.
            R.Print(ReportViewer1.LocalReport, SQLReportUtils.Orientation.Portrait, Copies)
            R.Dispose()

            Print = False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
