Imports System.IO
Imports System.Text
Imports Janus.Windows.GridEX
Imports Utility
Imports Utility.Utility

''' <summary>
''' The bar above a result grid: the grid's title and the buttons that act on the grid set in
''' MyGrid. Print sends the grid's visible columns and rows, as text, to the print folder; Export
''' and CSV write them to a chosen comma separated file; Format and Layout open the grid's format
''' and saved-layout dialogs. Forms enable or disable the buttons by the user's rights.
''' </summary>
Public Class uiCtrlGridBar

#Region "Properties"
    Private _MyGrid As GridEX = Nothing
    ''' <summary>
    ''' The grid the buttons act on. Nothing leaves the buttons doing nothing.
    ''' </summary>
    Public Property MyGrid() As GridEX
        Get
            Return _MyGrid
        End Get
        Set(ByVal value As GridEX)
            _MyGrid = value
        End Set
    End Property
#End Region

#Region "User Defined Function"
    ''' <summary>
    ''' The title, then one line of captions and one line per record, of the visible columns.
    ''' </summary>
    Private Function GridText(ByVal strSeparator As String) As String
        Dim sbText As New StringBuilder
        Dim lstColumns As New List(Of GridEXColumn)
        For Each objColumn As GridEXColumn In _MyGrid.RootTable.Columns
            If objColumn.Visible Then lstColumns.Add(objColumn)
        Next
        Dim lstValues As New List(Of String)
        For Each objColumn As GridEXColumn In lstColumns
            lstValues.Add(CsvText(objColumn.Caption))
        Next
        sbText.AppendLine(String.Join(strSeparator, lstValues.ToArray()))
        For Each objRow As GridEXRow In _MyGrid.GetRows()
            If objRow.RowType <> RowType.Record Then Continue For
            lstValues.Clear()
            For Each objColumn As GridEXColumn In lstColumns
                lstValues.Add(CsvText(objRow.Cells(objColumn).Text))
            Next
            sbText.AppendLine(String.Join(strSeparator, lstValues.ToArray()))
        Next
        Return sbText.ToString()
    End Function

    Private Function CsvText(ByVal strValue As String) As String
        If strValue Is Nothing Then Return ""
        If strValue.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then Return strValue
        Return """" & strValue.Replace("""", """""") & """"
    End Function

    ''' <summary>
    ''' Asks for a file name and writes the grid there, comma separated.
    ''' </summary>
    Private Sub ExportGrid()
        If _MyGrid Is Nothing Then Exit Sub
        Using dlgSave As New SaveFileDialog
            dlgSave.Filter = "CSV (*.csv)|*.csv|All files (*.*)|*.*"
            dlgSave.FileName = IIf(txtGridTitle.Text.Trim = "", _MyGrid.Name, txtGridTitle.Text.Trim) & ".csv"
            If dlgSave.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            File.WriteAllText(dlgSave.FileName, GridText(","), Encoding.UTF8)
        End Using
    End Sub
#End Region

#Region "Events"
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            If _MyGrid Is Nothing Then Exit Sub
            Dim strFolder As String = CrystalDecisions.ReportText.PrintFolder()
            Directory.CreateDirectory(strFolder)
            Dim strFile As String = Path.Combine(strFolder, _MyGrid.FindForm().Name & "-" & _MyGrid.Name & "-" & Now.ToString("yyyyMMdd-HHmmss-fff") & ".txt")
            File.WriteAllText(strFile, txtGridTitle.Text & ControlChars.NewLine & GridText(","), Encoding.UTF8)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click, btnCSV.Click
        Try
            ExportGrid()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormat.Click
        Try
            If _MyGrid Is Nothing Then Exit Sub
            Dim frm As New frmFormatGridControl(_MyGrid, _MyGrid.FindForm().Name)
            frm.ShowInTaskbar = False
            frm.ShowDialog()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLayout.Click
        Try
            If _MyGrid Is Nothing Then Exit Sub
            Dim frm As New frmGridTemplateSettings(_MyGrid, _MyGrid.FindForm().Name)
            frm.ShowInTaskbar = False
            frm.ShowDialog()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

End Class
