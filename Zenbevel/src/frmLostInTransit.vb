' Reports quantities lost in transit per product, size and color, for transfers dispatched from
' the chosen shops within a date range. On load, the shop list control is set up for shop search
' and the record buttons are disabled. Clicking Generate runs GetAllRecords, which queries, drops
' zero totals and binds the grid. The grid is then formatted by ApplyGridSettings and the results
' tab is shown. GetAllRecords returns 1 for "nothing to show", which the click handler turns into
' a message.
Imports System.Data.SqlClient
Public Class frmLostInTransit

    ''' <summary>
    ''' Filtered view of temp1 that the grid is bound to; it is replaced on every successful query.
    ''' </summary>
    Private MyCollectionList As New DataView
    Private temp1 As DataTable
    
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub


#Region "Form Load"
    Private Sub frmLostInTransit_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            UiListControl1.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            UiListControl1.ConfigureControl()
            UiListControl1.ShowMagnifierButton = True
            UiListControl1.ShowResetAllButton = True
            Call ApplySecurity()

        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Get All records of Lost In Transit"
    Public Function GetAllRecords() As Integer
        ' Time parts are dropped so each bound is a whole calendar day, written as yyyy-MM-dd text
        ' in the query.
        Dim DtpFrom As Date = FromDate.Value.Date
        Dim DtpTo As Date = ToDate.Value.Date
        Dim oDBHeader As SqlDataAdapter
        ' The selected IDs are placed straight inside the SQL IN list, so an empty selection must
        ' stop here before any query is built.
        Dim ShopIds As String = Me.UiListControl1.SelectedIDs
        If String.IsNullOrEmpty(ShopIds) OrElse ShopIds.Trim().Length = 0 Then
            Return 1
        End If

        ' Sets the Integer result to 0, which the caller reads as success; only the early exits
        ' return 1.
        GetAllRecords = Nothing
        Dim strSQL As String
        Try
            ' Losses from tblStrItemAdjustment are summed per product code, name, size and color
            ' for transfers whose dispatch date lies in the range.
            strSQL = "SELECT tblDefProducts.Product_code AS ProductCode, tblDefProducts.item_name AS ProductName, " _
                     & "tblDefSizes.field_name AS ProductSize, tblDefCombinitions.field_name AS Color, " _
                     & "SUM (tblStrItemAdjustment.str_loss) AS QuantityLost " _
                     & "FROM tblDefProducts  " _
                     & "INNER JOIN tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID " _
                     & "INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " _
                     & "INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id " _
                     & "INNER JOIN tblStrItems ON tblProductItem.Product_Item_ID = tblStrItems.Product_Item_ID " _
                     & "INNER JOIN tblStrs ON tblStrItems.str_id = tblStrs.str_id " _
                     & "INNER JOIN tblStrItemAdjustment ON tblStrItems.str_item_id = tblStrItemAdjustment.str_item_id " _
                     & "WHERE tblSTRS.dispatch_date BETWEEN '" & Format(DtpFrom, "yyyy-MM-dd") & "' " _
                     & "AND '" & Format(DtpTo, "yyyy-MM-dd") & "' " _
                     & " AND tblSTRS.Dispatch_shop_id IN (" & ShopIds & ") " _
                     & " GROUP BY tblDefProducts.Product_code, tblDefProducts.item_name, " _
                     & "tblDefSizes.field_name, tblDefCombinitions.field_name "
            temp1 = (New DAL.DALReports).GetDataTable(strSQL.ToString, Nothing, CommandType.Text)
            If temp1.Rows.Count > 0 Then
                ' Keeps only rows whose summed loss is not zero, so a group whose losses total 0
                ' is left out of the grid.
                MyCollectionList = Utility.Utility.GetFilterDataFromDataTable(temp1, "QuantityLost<> 0.0000 ", "")
                grdAllRecords.DataSource = MyCollectionList
                ' Rebuilds the grid columns from the query aliases, which puts QuantityLost at
                ' index 4 for ApplyGridSettings.
                grdAllRecords.RetrieveStructure()
            Else : Return 1
            End If
        Catch ex As Exception
            ' Errors go back to the Generate click handler.
            Throw ex

        Finally
            oDBHeader = Nothing
        End Try

    End Function
#End Region

#Region "Generate Report"
    Private Sub btnGenerateReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGenerateReport.Click
        Dim flag As Integer = GetAllRecords()
        If flag = 1 Then
            ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgRecordNoFoundValidatin"))
            Exit Sub
        Else
            ' Runs only after a successful bind, because it depends on the columns created by
            ' RetrieveStructure.
            ApplyGridSettings()
            TabResults.BringToFront()
            TabSelectionCritera.SelectedTab = TabResults
            TabResults.Select()
            TabResults.Show()
        End If
    End Sub
#End Region

#Region "Apply grid setting NO 2,3 properties work here"
    Private Sub ApplyGridSettings()
        Try
            With grdAllRecords.RootTable.Columns(4)
                ' With gintQtyRound = 2 this gives "###,###,##0.00"; with 0 it shows whole numbers
                ' and no decimal point.
                .FormatString = IIf(Utility.Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.Utility.gintQtyRound))
                .TotalFormatString = IIf(Utility.Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.Utility.gintQtyRound))
                ' Adds a summed total of lost quantity in the grid's total row, using the same
                ' format.
                .AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            End With
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Runs on load and turns off the record navigation and editing buttons on this form.
    ''' </summary>
    Private Sub ApplySecurity()
        btnCancel.Enabled = False
        btnDelete.Enabled = False
        btnFirst.Enabled = False
        btnLast.Enabled = False
        btnNew.Enabled = False
        btnNext.Enabled = False
        btnPrevious.Enabled = False
        btnSave.Enabled = False
        btnUpdate.Enabled = False
    End Sub
End Class
