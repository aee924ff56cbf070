Imports System.IO
Imports System.Windows.Forms
Imports DAL
Imports Model

' The product loader (frmProductLoader) opened in the main window: a workbook (ProductLoader.xlsx
' beside this file: headings, one empty row, then products LD7701 and LD7702 with price and cost)
' read through the Jet OLE DB stand-in and saved into the chosen line item, each product with its
' item at the line item's default size and colour, its retail price and its average cost.
Public Class ProductLoaderTests

    <Fact>
    Public Sub WorkbookProductsAreLoadedIntoTheLineItem()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        ProductForms.SignInWithLists()
        Dim strFile As String = Path.Combine(Path.GetTempPath(), TestHelpers.Unique("p2loader") & ".xlsx")
        File.Copy(Path.Combine(Path.GetDirectoryName(GetType(ProductLoaderTests).Assembly.Location), "..", "..", "Products", "ProductLoader.xlsx"), strFile, True)
        Using mdi As New Zenbevel.MDIParent1
            mdi.Show()
            Dim frm As New Zenbevel.frmProductLoader
            mdi.ShowForm(frm)
            Application.DoEvents()
            TestHelpers.Ctl(Of ComboBox)(frm, "cmbLineItem").SelectedValue = objLineItem.LineItemID
            TestHelpers.Ctl(Of OpenFileDialog)(frm, "OpenFileDialog1").FileName = strFile
            frm.proReadExcelFile()
            frm.Save("")
            frm.Close()
        End Using
        Dim dtLoaded As DataTable = New DALReports().GetDataTable("SELECT p.Product_Code, pi.Avg_Cost_Price, pp.Product_Price FROM tblDefProducts p INNER JOIN tblProductItem pi ON pi.Product_ID = p.Product_ID INNER JOIN tblDefProductPrice pp ON pp.Product_Item_ID = pi.Product_Item_ID WHERE p.Line_Item_ID = " & objLineItem.LineItemID & " ORDER BY p.Product_Code")
        Assert.Equal(2, dtLoaded.Rows.Count)
        Assert.Equal("LD7701", CStr(dtLoaded.Rows(0)(0)))
        Assert.Equal(180D, CDec(dtLoaded.Rows(0)(1)))
        Assert.Equal(250D, CDec(dtLoaded.Rows(0)(2)))
        Assert.Equal("LD7702", CStr(dtLoaded.Rows(1)(0)))
        Assert.Equal(25D, CDec(dtLoaded.Rows(1)(1)))
        Assert.Equal(40D, CDec(dtLoaded.Rows(1)(2)))
        File.Delete(strFile)
    End Sub

    ''' <summary>
    ''' A category given on one row only is not carried to the next product of the file, whose
    ''' category cell is empty.
    ''' </summary>
    <Fact>
    Public Sub CategoryOfOneRowIsNotGivenToTheNextProduct()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        ProductForms.SignInWithLists()
        Dim strFile As String = Path.Combine(Path.GetTempPath(), TestHelpers.Unique("p2loader") & ".xlsx")
        File.Copy(Path.Combine(Path.GetDirectoryName(GetType(ProductLoaderTests).Assembly.Location), "..", "..", "Products", "ProductLoader.xlsx"), strFile, True)
        Using mdi As New Zenbevel.MDIParent1
            mdi.Show()
            Dim frm As New Zenbevel.frmProductLoader
            mdi.ShowForm(frm)
            Application.DoEvents()
            TestHelpers.Ctl(Of ComboBox)(frm, "cmbLineItem").SelectedValue = objLineItem.LineItemID
            TestHelpers.Ctl(Of OpenFileDialog)(frm, "OpenFileDialog1").FileName = strFile
            frm.proReadExcelFile()
            Dim dtFile As DataTable = CType(TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").DataSource, DataTable)
            ' Codes of this test's own (a code already defined is not loaded again); the first
            ' product alone is given a category.
            Dim strCode As String = TestHelpers.Unique("LC")
            Dim drFirst As DataRow = dtFile.Select("[" & dtFile.Columns(0).ColumnName & "] = 'LD7701'")(0)
            dtFile.Select("[" & dtFile.Columns(0).ColumnName & "] = 'LD7702'")(0)(0) = strCode & "B"
            drFirst(0) = strCode & "A"
            drFirst(2) = "Loader Category"
            frm.Save("")
            frm.Close()
        End Using
        Dim dtLoaded As DataTable = New DALReports().GetDataTable("SELECT Product_Code, category_id FROM tblDefProducts WHERE Line_Item_ID = " & objLineItem.LineItemID & " ORDER BY Product_Code")
        Assert.False(IsDBNull(dtLoaded.Rows(0)("category_id")))
        Assert.True(IsDBNull(dtLoaded.Rows(1)("category_id")))
        File.Delete(strFile)
    End Sub

End Class
