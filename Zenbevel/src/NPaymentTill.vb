' Lists non-payment till invoices in a Janus GridEX grid, lets the user step through them and
' print the selected one. On load the form reads its security control list and disables every
' button. The Search button reloads the grid for the chosen date range through
' GetAllRecords("Search") and then enables the navigation buttons. GetAllRecords rebinds the grid,
' shows only a fixed set of columns picked by index, and relies on ApplyGridSettings to format and
' total the amount and quantity columns. Printing reads the sale and shop IDs from the current
' grid row and uses the control list to decide whether print and export are allowed.
Imports BL = DAL
Imports Model
Imports Utility
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

Public Class NPaymentTill

    Implements IGeneral

    ''' <summary>
    ''' Table currently bound to the grid; each call to GetAllRecords replaces it.
    ''' </summary>
    Private mobjDTSales As DataTable
    Private dvForDeleteButon As DataView
    ''' <summary>
    ''' Filled once at load; print only checks whether the keys "btnPrint" and "btnExport" exist in
    ''' it, not their values.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection
    ''' <summary>
    ''' Nothing in this class assigns it after this line, so a search that returns no rows always
    ''' shows the message.
    ''' </summary>
    Private blnShowNoRecordFoundMsg As Boolean = True
    ''' <summary>
    ''' Passed to GetAll on the default load path; nothing in this class changes it from 0.
    ''' </summary>
    Private mViewableInvoiceCount As Integer = 0
    Private mIntMoveOnRow As Integer = -1
    Private Temp As DataView

    ''' <summary>
    ''' Condition is ignored. Column 13 (amount) uses gintAmountRound and column 28 (quantity) uses
    ''' gintQtyRound, so a value of 2 gives "###,###,##0.00" and 0 gives "###,###,##0". Both columns
    ''' are then summed in the total row.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

        'To Fomat the Grid controls if condition is passed
        'Example We can Fomate the Amount and qty column
        GridEX1.RootTable.Columns(13).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
        GridEX1.RootTable.Columns(13).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
        GridEX1.RootTable.Columns(28).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
        GridEX1.RootTable.Columns(28).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))

        'To Get Total of the column.
        GridEX1.RootTable.Columns(13).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        GridEX1.RootTable.Columns(28).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

        ApplyGridCaptions(Me.Name, "GridEX1", GridEX1, "")


    End Sub

    ''' <summary>
    ''' View enables only the four navigation buttons, and Clear disables all nine buttons. Any
    ''' other mode leaves the buttons as they are.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

        If Mode = EnumDataMode.View Then
            btnCancel.Enabled = False
            btnDelete.Enabled = False
            btnFirst.Enabled = True
            btnLast.Enabled = True
            btnNew.Enabled = False
            btnNext.Enabled = True
            btnPrevious.Enabled = True
            btnSave.Enabled = False
            btnUpdate.Enabled = False

        ElseIf Mode = EnumDataMode.Clear Then
            btnCancel.Enabled = False
            btnDelete.Enabled = False
            btnFirst.Enabled = False
            btnLast.Enabled = False
            btnNew.Enabled = False
            btnNext.Enabled = False
            btnPrevious.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
        End If

    End Sub

    
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    ''' <summary>
    ''' An empty Condition loads through GetAll and "Search" loads by date range. Any other value
    ''' loads nothing and skips the column setup below.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

        Try
            Dim dr As Janus.Windows.GridEX.GridEXColumn
            If Condition = "" Then
                mobjDTSales = BL.NonPaymentTillDAL.GetAll(gObjUserInfo.ShopInfo.ShopID, gObjUserInfo.POSCode, mViewableInvoiceCount)
                GridEX1.DataSource = mobjDTSales
                ' RetrieveStructure rebuilds the columns from the new source, which drops earlier
                ' format and visibility settings, so ApplyGridSettings must run after it.
                GridEX1.RetrieveStructure()
                ApplyGridSettings("")
                Application.DoEvents()
                If mobjDTSales.Rows.Count > 0 Then
                    ' The constraint is added only when rows came back. If column 0 already holds
                    ' duplicate values, the add throws and the exception reaches the caller.
                    mobjDTSales.Constraints.Add(New UniqueConstraint("UK", mobjDTSales.Columns(0), True))
                End If
            ElseIf Condition = "Search" Then
                ' The two middle arguments are passed as empty strings, and only the FromDate and
                ' ToDate picker values narrow the result.
                mobjDTSales = BL.NonPaymentTillDAL.GetNonPaymentTillinvoices(gObjUserInfo.ShopInfo.ShopID, "", "", FromDate.Value, ToDate.Value)
                GridEX1.DataSource = mobjDTSales
                GridEX1.RetrieveStructure()
                ApplyGridSettings("")
            End If
            ' All columns are hidden first, then only 0, 8, 13, 28 and 31 are shown. Column 8 is
            ' shown as a date with time in the configured display format.
            If Condition = "" Or Condition = "Search" Then
                For Each dr In GridEX1.RootTable.Columns
                    dr.Visible = False
                Next dr
                GridEX1.RootTable.Columns(8).FormatString = gstrDisplayDateFormat & " hh:mm:ss tt"
                GridEX1.RootTable.Columns(31).Visible = True
                GridEX1.RootTable.Columns(8).Visible = True
                GridEX1.RootTable.Columns(8).Width = 150
                GridEX1.RootTable.Columns(0).Visible = True
                GridEX1.RootTable.Columns(13).Visible = True
                GridEX1.RootTable.Columns(28).Visible = True
                GridEX1.RootTable.Columns(13).FormatString = String.Empty

                GridEX1.RootTable.Columns(28).FormatString = String.Empty

                GridEX1.RootTable.Columns(0).FormatString = ""
                GridEX1.RootTable.Columns(13).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,###." & New String("0", gintAmountRound))
                ' The message is only for an empty search. An empty default load still goes to the
                ' total step below.
                If Condition = "Search" AndAlso GridEX1.RowCount <= 0 Then
                    If blnShowNoRecordFoundMsg = True Then
                        ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    End If
                Else
                    Dim lngTotalQty As Double = 0
                    ' Sums column 13 and rounds it to gintAmountRound places before writing it
                    ' into the total row. For example, 1234.567 with 2 places shows as "1,234.57".
                    lngTotalQty = Math.Round(Val(GridEX1.GetTotal(GridEX1.RootTable.Columns(13), Janus.Windows.GridEX.AggregateFunction.Sum)), gintAmountRound)
                    GridEX1.GetTotalRow().Cells(13).Text = Format(Math.Round(lngTotalQty, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))

                End If
                ' Running this again resets the column 13 and 28 formats set just above, so the
                ' final formats come from ApplyGridSettings.
                ApplyGridSettings("")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons

    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' Loads the date range first so that the navigation buttons are enabled over the new rows.
        GetAllRecords("Search")
        ApplySecurity(EnumDataMode.View, "")
        Temp = Nothing
    End Sub
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub NPaymentTill_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Must run before any print, because the print handler indexes this collection and does
        ' not check it for Nothing.
        mobjControlList = GetFormSecurityControls(Me.Name.ToString)

        ' Every button stays disabled until the first search.
        ApplySecurity(Utility.EnumDataMode.Clear, "")
        
    End Sub

    ''' <summary>
    ''' One handler serves all four navigation buttons and picks the move by the sender's Name.
    ''' Moving changes the current row that printing reads.
    ''' </summary>
    Private Sub btnNext_Click(sender As System.Object, e As EventArgs) Handles btnNext.Click, btnLast.Click, btnFirst.Click, btnPrevious.Click
        Dim btnClickButton As Button
        btnClickButton = CType(sender, Button)

        If IsNothing(btnClickButton) = False Then
            If btnClickButton.Name = btnFirst.Name Then
                GridEX1.MoveFirst()
            ElseIf btnClickButton.Name = btnPrevious.Name Then
                GridEX1.MovePrevious()
            ElseIf btnClickButton.Name = btnNext.Name Then
                GridEX1.MoveNext()
            ElseIf btnClickButton.Name = btnLast.Name Then
                GridEX1.MoveLast()
            End If
        End If
    End Sub

    Private Sub btnPrint_Click_1(sender As Object, e As EventArgs) Handles btnPrint.Click

        ' With no rows there is no current row to read the IDs from.
        If GridEX1.RowCount = 0 Then
            Exit Sub
        End If

        ' Export and print are allowed only if the matching button name appears in the form's
        ' security control list.
        Dim allowExport As Boolean = IIf(mobjControlList("btnExport") Is Nothing, False, True)
        Dim allowPrint As Boolean = IIf(mobjControlList("btnPrint") Is Nothing, False, True)

        Dim blnIsEnableSSInvoice As Boolean = CBool(Utility.GetSystemConfigurationValue("isEnableSSInvoice"))
        If blnIsEnableSSInvoice = True Then

        Else

            Dim objModelSaleAndReturn As New Model.SaleAndReturn
            ' Reads cell 1 of the current row as the shop ID and cell 0 as the sale ID.
            Dim intShopID As Integer = CType(GridEX1.GetRow().Cells(1).Value, Integer)
            objModelSaleAndReturn.SaleID = CType(GridEX1.GetRow().Cells(0).Value, Integer)
            objModelSaleAndReturn.Shop.ShopID = intShopID
            ' This flag is True and never changes in this method, so the report is shown in a
            ' viewer and not sent straight to the printer.
            Dim IsPreviewStarted As Boolean = True
            ' This is an exact string comparison, so a config value that differs from "True" in
            ' case takes the else branch.
            If GetSystemConfigurationValue("EnableSQLServer2005Reporting") = "True" Then

                Dim objReportViewer As New ReportViewerFor2005


                objReportViewer.InvoiceId = CType(GridEX1.GetRow().Cells(0).Value, Integer)
                objReportViewer.ShopId = intShopID
                objReportViewer.InvoiceType = "NPBill"
                If IsPreviewStarted = False Then
                    objReportViewer.Print = True
                End If

                ' The viewer is modal, so it is disposed only after the user closes it.
                objReportViewer.ShowDialog()
                objReportViewer.InvoiceType = ""
                objReportViewer.Dispose()
            Else
                If IsPreviewStarted = False Then

                Else
                    ' Receives the sale and shop IDs plus both permission flags before the viewer
                    ' opens. The viewer is opened modeless, so the form stays usable.
                    BL.NonPaymentTillDAL.proPrintInvoiceNew(objModelSaleAndReturn, allowPrint, allowExport, True)

                    Dim objReportViewer As New rptViewer
                    objReportViewer.Text = Me.Text
                    objReportViewer.Show()
                End If
            End If
        End If
    End Sub
End Class
