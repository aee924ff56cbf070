' Renders RDLC LocalReport objects either to files or straight to a printer. Export renders to
' Excel, PDF or Image bytes and writes them to a temp file that it opens through the shell, or to
' a path the caller gives. Print renders EMF pages through the CreateStream callback into
' temp-file streams held in streamList, then a PrintDocument draws one of them on each PrintPage
' event, with currentPageIndex tracking its place. Page size, margins and printer come from shared
' variables that SetInvoiceVariables loads for this machine, so they must be loaded before Print
' for the layout to match. Dispose closes the page streams and deletes their files, and Print
' calls it before each new job.
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text
Imports Microsoft.Reporting.WinForms
Imports System.Drawing
Imports System.Configuration
Imports System.Windows.Forms
Imports Zenbevel.ZenbevelEVNELIADataSetTableAdapters

''' <summary>
''' Dispose can be called more than once, because it checks streamList for Nothing and empties both
''' fields.
''' </summary>
Public Class SQLReportUtils
    Implements IDisposable
#Region "Declartions"
    ''' <summary>
    ''' This is read once per instance from the CON_STR entry of the config file, and PrintInvoice
    ''' points the table adapter at it. If the entry is missing, ConnectionStrings returns Nothing
    ''' and construction throws a NullReferenceException.
    ''' </summary>
    Private InvoiceConSTr As String = ConfigurationManager.ConnectionStrings("CON_STR").ConnectionString
    ''' <summary>
    ''' Zero-based index of the next EMF page to draw; Print resets it and PrintPage advances it.
    ''' </summary>
    Private currentPageIndex As Integer
    ''' <summary>
    ''' Name of the latest temp file made by CreateStream; Dispose deletes it if it still exists.
    ''' </summary>
    Private tmpFileName As String = String.Empty
#End Region
#Region "Enums"
    ''' <summary>
    ''' The member names are passed as the format name to LocalReport.Render, so they must match
    ''' renderer names.
    ''' </summary>
    Public Enum rptFormat
        Excel
        PDF
        Image
    End Enum
    ''' <summary>
    ''' Portrait uses the configured width and height as they are, while Landscape swaps them in the
    ''' device info and also turns the printer to landscape.
    ''' </summary>
    Public Enum Orientation
        Landscape
        Portrait
    End Enum
#End Region
#Region "Export"
    Public Sub Export(ByVal report As LocalReport, ByVal output As rptFormat)
        Try
            Dim bytes As Byte()
            Dim warnings As Warning() = Nothing
            Dim streamids As String() = Nothing
            Dim mimeType As String = Nothing
            Dim encoding As String = Nothing
            Dim extension As String = Nothing
            ' Passing Nothing as device info makes the renderer use its default settings. The out
            ' parameters receive the MIME type, extension and warnings, and none of them is read
            ' afterwards.
            bytes = report.Render(output.ToString(), Nothing, mimeType, encoding, extension, _
             streamids, warnings)
            ' GetTempFileName creates an empty .tmp file on disk. ChangeExtension only changes the
            ' returned name, so tmpAB12.tmp becomes tmpAB12.pdf as a new file next to the .tmp
            ' file, which stays.
            Dim suggestedFilename As String = My.Computer.FileSystem.GetTempFileName
            Select Case output
                Case rptFormat.Excel
                    suggestedFilename = Path.ChangeExtension(suggestedFilename, "xls")
                Case rptFormat.Image
                    suggestedFilename = Path.ChangeExtension(suggestedFilename, "jpg")
                Case rptFormat.PDF
                    suggestedFilename = Path.ChangeExtension(suggestedFilename, "pdf")
            End Select
            Using stream As New FileStream(suggestedFilename, FileMode.Create)
                stream.Write(bytes, 0, bytes.Length)
                stream.Close()
            End Using
            bytes = Nothing
            ' Starting a process with a file path opens the file in the program registered for its
            ' extension.
            Process.Start(suggestedFilename)
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Public Sub Export(ByVal report As LocalReport, ByVal output As rptFormat, ByVal filePath As String)
        Try
            Dim bytes As Byte()
            Dim warnings As Warning() = Nothing
            Dim streamids As String() = Nothing
            Dim mimeType As String = Nothing
            Dim encoding As String = Nothing
            Dim extension As String = Nothing
            bytes = report.Render(output.ToString(), Nothing, mimeType, encoding, extension, _
             streamids, warnings)
            ' FileMode.Create replaces any file already at filePath, and nothing is opened
            ' afterwards.
            Using stream As New FileStream(filePath, FileMode.Create)
                stream.Write(bytes, 0, bytes.Length)
                stream.Close()
            End Using
            bytes = Nothing

        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Printing"
    Private streamList As List(Of Stream)
    ''' <summary>
    ''' Render calls this once for each EMF page. Each page gets its own temp file stream, which
    ''' stays open in streamList until Dispose or the next Print. tmpFileName holds the name of the latest one.
    ''' </summary>
    Private Function CreateStream(ByVal name As String, ByVal fileNameExtension As String, ByVal encoding As Encoding, ByVal mimeType As String, _
     ByVal willSeek As Boolean) As Stream
        tmpFileName = My.Computer.FileSystem.GetTempFileName
        Dim stream As Stream = New FileStream(tmpFileName, FileMode.Create)
        streamList.Add(stream)
        Return stream
    End Function
    ''' <summary>
    ''' Builds the EMF device info and renders every page into streamList. The caller must already
    ''' have set streamList to a new list, because CreateStream adds to it.
    ''' </summary>
    Private Sub ExportToStream(ByVal report As LocalReport, ByVal Orientation As Orientation)
        Try
            Dim deviceInfo As StringBuilder = New StringBuilder
            With deviceInfo
                .Append("<DeviceInfo>")
                .Append(" <OutputFormat>EMF</OutputFormat>")
                If Orientation = Orientation.Portrait Then
                    ' Each value is joined to an in suffix, so PageWidth 3 and PageHieght 11 give
                    ' 3in wide and 11in high.
                    .Append(" <PageWidth>" & PageWidth & "in</PageWidth>")
                    .Append(" <PageHeight>" & PageHieght & "in</PageHeight>")
                Else
                    ' Landscape swaps the two values: a width of 8.5 and a height of 11 render the
                    ' page 11in wide and 8.5in high.
                    .Append(" <PageWidth>" & PageHieght & "in</PageWidth>")
                    .Append(" <PageHeight>" & PageWidth & "in</PageHeight>")
                End If
                .Append(" <MarginTop>" & TopMargin & "in</MarginTop>")
                .Append(" <MarginLeft>" & LeftMargin & "in</MarginLeft>")
                .Append(" <MarginRight>" & RightMargin & "in</MarginRight>")
                .Append(" <MarginBottom>" & BottomMargin & "in</MarginBottom>")
                .Append("</DeviceInfo>")
            End With
            Dim warnings As Warning()
            warnings = Nothing
            Dim stream As Stream
            ' With EMF output, the Image renderer calls CreateStream once for each page, in page
            ' order.
            report.Render("Image", deviceInfo.ToString, AddressOf CreateStream, warnings)

            ' Writing leaves each stream positioned at its end, so each one is rewound so that
            ' Metafile can read its page from the start.
            For Each stream In streamList
                stream.Position = 0

            Next

            deviceInfo = Nothing

        Catch ex As Exception
            Throw ex

        End Try

    End Sub
    ''' <summary>
    ''' Draws the page at currentPageIndex and then sets HasMorePages, so PrintDocument raises the
    ''' event again until every stored page is drawn. With three pages, indices 0, 1 and 2 are
    ''' drawn, and after the third HasMorePages is False.
    ''' </summary>
    Private Sub PrintPage(ByVal sender As Object, ByVal ev As PrintPageEventArgs)
        Using m As New Metafile(streamList.Item(currentPageIndex))
            currentPageIndex = currentPageIndex + 1
            ' PageBounds is the whole sheet, so the only margins applied are the ones written into
            ' the EMF device info.
            ev.Graphics.DrawImage(m, ev.PageBounds)

            ev.HasMorePages = currentPageIndex < streamList.Count
        End Using
    End Sub
    Public Sub Print(ByVal report As LocalReport, ByVal Orientation As Orientation, Optional ByVal Copies As Integer = 1)
        ' Pages left from an earlier call are closed and their temp files deleted first.
        If streamList IsNot Nothing Then Dispose()
        ' A fresh list is needed here because CreateStream adds to streamList while the report
        ' renders.
        streamList = New List(Of Stream)
        currentPageIndex = 0


        ExportToStream(report, Orientation)

        ' A report that renders no pages leaves streamList empty, and nothing is sent to the
        ' printer.
        If streamList IsNot Nothing AndAlso streamList.Count > 0 Then

            Using document As New PrintDocument
                AddHandler document.PrintPage, AddressOf PrintPage
                If Orientation = Orientation.Portrait Then
                    document.DefaultPageSettings.Landscape = False
                Else
                    document.DefaultPageSettings.Landscape = True
                End If

                ' InvoicePrinter comes from SetInvoiceVariables; when it is empty, PrinterSettings
                ' keeps the system default printer.
                If InvoicePrinter.ToString <> String.Empty Then
                    document.PrinterSettings.PrinterName = InvoicePrinter
                End If
                ' Copies is only a printer setting, so the EMF pages are rendered once whatever
                ' its value.
                document.PrinterSettings.Copies = Copies
                document.Print()
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Prints one portrait copy.
    ''' </summary>
    Public Sub Print(ByVal report As LocalReport)
        Print(report, Orientation.Portrait)


    End Sub
#End Region
#Region "Print Invoice"
    ''' <summary>
    ''' Loads one sales invoice through the typed table adapter and prints it with the portrait
    ''' overload. Any error is shown in a message box and not rethrown.
    ''' </summary>
    Public Sub PrintInvoice(ByVal ShopId As Integer, ByVal InvoiceNo As Integer)
        Try
            Dim ta As New spSalesInvoiceNewTableAdapter
            Dim ds As New ZenbevelEVNELIADataSet
            Dim report As LocalReport = New LocalReport()
            ' The layout has to sit under Sales Reports inside the folder held in gstrReportPath.
            report.ReportPath = gstrReportPath + "\Sales Reports\rptSaleInvoice.rdlc"
            Dim dt As New DataTable
            ' The adapter's own connection string is replaced with CON_STR before Fill runs.
            ta.Connection.ConnectionString = InvoiceConSTr
            ' The first argument is 0 when product_code_only equals TRUE in any letter case and 1
            ' otherwise. The invoice and shop numbers are passed as strings.
            ta.Fill(ds.spSalesInvoiceNew, If(UCase(Utility.Utility.GetSystemConfigurationValue("product_code_only")) = "TRUE", 0, 1), CStr(InvoiceNo), CStr(ShopId))
            ' This name must match the dataset name inside rptSaleInvoice.rdlc, or the report will
            ' not bind to the data.
            report.DataSources.Add(New ReportDataSource("ZenbevelEVNELIADataSet_spSalesInvoiceNew", ds.spSalesInvoiceNew))
            report.Refresh()
            Print(report)

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Closes every page stream before deleting its temp file, since an open stream keeps the file
    ''' locked. Errors are caught here, so Dispose does not throw.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        Try
            If streamList IsNot Nothing Then
                Dim stream As Stream
                For Each stream In streamList
                    Dim pageFile As String = String.Empty
                    ' The file name is read before the stream is closed, and streams that are not
                    ' file streams are only closed.
                    If TypeOf stream Is FileStream Then pageFile = CType(stream, FileStream).Name
                    stream.Close()
                    If pageFile <> String.Empty AndAlso File.Exists(pageFile) Then File.Delete(pageFile)
                Next
                streamList.Clear()
                streamList = Nothing
            End If
            ' tmpFileName is normally one of the page files already deleted above, so File.Exists
            ' guards this second delete.
            If tmpFileName <> String.Empty Then
                If File.Exists(tmpFileName) Then
                    File.Delete(tmpFileName)
                End If
            End If
            tmpFileName = String.Empty
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Loads the page settings for this machine name and copies the first row into the shared
    ''' variables that ExportToStream and Print read. If no row is found, the earlier values stay as
    ''' they were.
    ''' </summary>
    Public Sub SetInvoiceVariables()
        Try
            Dim ObjInvoicePageSettingsDal As New InvoicePageSettingsDal
            Dim dt As DataTable = ObjInvoicePageSettingsDal.GetAll(System.Environment.MachineName.ToString).Copy
            If dt.Rows.Count > 0 Then
                InvoicePrinter = dt.Rows(0).Item("InvoicePrinterName")
                InvoiceName = dt.Rows(0).Item("InvoiceType")
                PageHieght = dt.Rows(0).Item("InvoiceHeight")
                PageWidth = dt.Rows(0).Item("InvoiceWidth")
                TopMargin = dt.Rows(0).Item("TopMargin")
                BottomMargin = dt.Rows(0).Item("BottomMargin")
                RightMargin = dt.Rows(0).Item("RightMargin")
                LeftMargin = dt.Rows(0).Item("LeftMargin")
            End If
        Catch ex As Exception
            ' Throw ex restarts the stack trace at this line, unlike the bare Throw in Export.
            Throw ex
        End Try
    End Sub
End Class
