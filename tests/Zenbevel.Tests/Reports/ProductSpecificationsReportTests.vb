Imports System.Windows.Forms

' The product specifications report (rptProductSpecificationsReport, G-03): the products of the
' chosen line items in its grid; its print (btnCrystalPrint, a right of the screen) shows the
' product of the grid's current row.
Public Class ProductSpecificationsReportTests

    ''' <summary>
    ''' Each NewItem call makes an item and hands back its line item through the ByRef argument;
    ''' choosing both line items later gives the grid the two rows that the test needs.
    ''' </summary>
    <Fact>
    Public Sub PrintShowsTheProductOfTheChosenRow()
        Dim intLineA, intLineB As Integer
        ShopAccountData.NewItem(intLineA)
        ShopAccountData.NewItem(intLineB)
        ShopAccountForms.SignIn(ShopAccountData.NewShop())
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        ' The report path is kept, then pointed at the Reports folder under the test run's base
        ' directory for the print; the Finally block puts the kept value back even when an
        ' assertion fails.
        Dim strReportPath As String = Utility.ModUtlVariables.gstrReportPath
        Utility.ModUtlVariables.gstrReportPath = AppDomain.CurrentDomain.BaseDirectory & "\Reports"

        Dim strText As String
        Dim intChosen, intOther As Integer
        Try
            Using frm As New Zenbevel.rptProductSpecificationsReport
                frm.Show()
                TestHelpers.Ctl(Of Zenbevel.uiListControl)(frm, "lstLineItems").SelectItemsByIDs(intLineA & "," & intLineB)
                Dim grd As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords")
                Assert.Equal(2, grd.RowCount)
                ' Setting Row to 1 makes the second row current, and that is the row the print
                ' reads. Both rows' Product IDs are recorded so the text can be checked for the
                ' chosen product and against the other.
                grd.Row = 1
                intChosen = CInt(grd.GetRow(1).Cells("Product ID").Value)
                intOther = CInt(grd.GetRow(0).Cells("Product ID").Value)
                TestHelpers.Ctl(Of Button)(frm, "btnCrystalPrint").PerformClick()
                strText = TestHelpers.ShownReportText()
            End Using
        Finally
            Utility.ModUtlVariables.gstrReportPath = strReportPath
        End Try

        ' The printed text holds exactly one product row, carrying the chosen product's number,
        ' and the other product's number does not appear in it at all.
        Assert.Contains("[Table Product] 1 rows", strText)
        Assert.Contains("," & ShopAccountData.Scalar("SELECT Product_number FROM tblDefProducts WHERE Product_ID = " & intChosen).ToString & ",Test product,", strText)
        Assert.DoesNotContain(ShopAccountData.Scalar("SELECT Product_number FROM tblDefProducts WHERE Product_ID = " & intOther).ToString, strText)
    End Sub

End Class
