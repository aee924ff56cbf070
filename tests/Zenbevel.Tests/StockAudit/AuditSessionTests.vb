Imports System.IO
Imports DAL
Imports Model

' The scanning sessions of a physical audit (frmPhysicalAuditSession saves them, the sessions
' dialog lists, merges and opens them again) through PhysicalAuditSessionsDAL, in a folder named
' as the program's PhysicalSession folder. Paths are joined with "\" as the program joins them.
Public Class AuditSessionTests

    ''' <summary>
    ''' Builds a session grid table from values taken in triples of code, name and quantity, so
    ''' ("P1", "Shirt", 3.0, "P2", "Cap", 4.0) gives two rows; ProductItemId is always 0, and the
    ''' argument count must be a multiple of three.
    ''' </summary>
    Private Function SessionTable(ByVal ParamArray arrRows() As Object) As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("ProductItemId")
        dt.Columns.Add("ProductCode")
        dt.Columns.Add("ProductName")
        dt.Columns.Add("Quantity", GetType(Double))
        For i As Integer = 0 To arrRows.Length - 1 Step 3
            dt.Rows.Add(0, arrRows(i), arrRows(i + 1), arrRows(i + 2))
        Next
        Return dt
    End Function

    <Fact>
    Public Sub SessionsOfAnOpenCountAreListedMergedAndOpenedAgain()
        Dim objShop As New StockAuditShop
        ' Saves an open count for today so that the shop has a pcheck_id that session file names
        ' can be built from.
        objShop.SaveCount(0, 0)
        Dim intPCheckID As Integer = CInt(New PhysicalAuditDAL().GetExistingPhysicalInventory(objShop.ShopID, Date.Today).Rows(0)("pcheck_id"))
        ' Each test gets its own temp folder whose last part is PhysicalSession, so session files
        ' from other runs are never listed.
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), TestHelpers.Unique("Audit") & "\PhysicalSession")
        Directory.CreateDirectory(strFolder)
        ' Session names follow pcheckID_shopID_001_ then the session letter and a status suffix;
        ' with pcheck 42 and shop 7, session A open is 42_7_001_A_O.rtf.
        Dim strPrefix As String = strFolder & "\" & intPCheckID & "_" & objShop.ShopID & "_001_"
        Dim objDAL As New PhysicalAuditSessionsDAL
        Assert.True(objDAL.SaveSession(SessionTable("P1", "Shirt", 3.0, "P2", "Cap", 4.0), strPrefix & "A_O.rtf"))
        Assert.True(objDAL.SaveSession(SessionTable("P1", "Shirt", 1.0), strPrefix & "B_O.rtf"))

        ' ViewSessions takes the letter from the name ("A") and the status from the suffix (_O
        ' reads as OPEN, _M as MERGE).
        Dim dtSessions As DataTable = objDAL.ViewSessions(New String() {strPrefix & "A_O.rtf", strPrefix & "B_O.rtf"})
        Assert.Equal("A,B", String.Join(",", dtSessions.Rows.Cast(Of DataRow).Select(Function(r) r("Session").ToString)))
        Assert.Equal("OPEN,OPEN", String.Join(",", dtSessions.Rows.Cast(Of DataRow).Select(Function(r) r("Status").ToString)))

        ' Merging renames only the file it is given from _O to _M; session B stays open.
        Assert.True(objDAL.MergeOpenSessions(New String() {strPrefix & "A_O.rtf"}))
        Assert.True(File.Exists(strPrefix & "A_M.rtf"))
        Assert.False(File.Exists(strPrefix & "A_O.rtf"))
        Assert.Equal("MERGE", objDAL.ViewSessions(New String() {strPrefix & "A_M.rtf"}).Rows(0)("Status").ToString)
        ' A merged session reads back as it was saved.
        Dim dtRows As DataTable = objDAL.LoadSessions(strPrefix & "A_M.rtf")
        Assert.Equal("P1,P2", String.Join(",", dtRows.Rows.Cast(Of DataRow).Select(Function(r) r("ProductCode").ToString)))
        Assert.Equal("3,4", String.Join(",", dtRows.Rows.Cast(Of DataRow).Select(Function(r) r("Quantity").ToString)))

        ' Opening a merged session renames it from _M back to _O.
        Assert.True(objDAL.OpenMergedSessions(New String() {strPrefix & "A_M.rtf"}))
        Assert.True(File.Exists(strPrefix & "A_O.rtf"))
    End Sub

    <Fact>
    Public Sub SessionsOfAnImplementedCountAreNotListed()
        Dim objShop As New StockAuditShop
        objShop.SaveCount(10, 5)
        ' The pcheck_id is read while the count is still open, before Implement closes it.
        Dim intPCheckID As Integer = CInt(New PhysicalAuditDAL().GetExistingPhysicalInventory(objShop.ShopID, Date.Today).Rows(0)("pcheck_id"))
        objShop.Implement()
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), TestHelpers.Unique("Audit") & "\PhysicalSession")
        Directory.CreateDirectory(strFolder)
        Dim strFile As String = strFolder & "\" & intPCheckID & "_" & objShop.ShopID & "_001_A_O.rtf"
        Assert.True(New PhysicalAuditSessionsDAL().SaveSession(SessionTable("P1", "Shirt", 3.0), strFile))
        ' A session file of a count that has been implemented is not listed, though the file
        ' exists.
        Assert.Equal(0, New PhysicalAuditSessionsDAL().ViewSessions(New String() {strFile}).Rows.Count)
    End Sub

    <Fact>
    Public Sub StockedProductsOutsideTheOpenCountAreLoadedAsASession()
        Dim objShop As New StockAuditShop
        ' The name ends in _Not_In_Physical_Audit_O.rtf, and the call below writes the file there.
        Dim strFile As String = Path.Combine(Path.GetTempPath(), TestHelpers.Unique("Audit") & "_Not_In_Physical_Audit_O.rtf")
        Dim objDAL As New PhysicalAuditSessionsDAL
        Dim dtBefore As DataTable = objDAL.GetProductsNotIncludedInPhyAudit(objShop.ShopID, strFile)
        Assert.Equal(1, dtBefore.Select("Product_Item_ID = " & objShop.ItemA).Length)
        Assert.True(File.Exists(strFile))

        ' Once item A is in today's open count, it is no longer returned as outside the count.
        objShop.SaveCount(10, 5)
        Dim dtAfter As DataTable = objDAL.GetProductsNotIncludedInPhyAudit(objShop.ShopID, strFile)
        Assert.Equal(0, dtAfter.Select("Product_Item_ID = " & objShop.ItemA).Length)
    End Sub

    <Fact>
    Public Sub ProductsStockedOnlyInAnotherShopAreNotLoaded()
        Dim objShop As New StockAuditShop
        Dim objOther As New StockAuditShop
        Dim strFile As String = Path.Combine(Path.GetTempPath(), TestHelpers.Unique("Audit") & "_Not_In_Physical_Audit_O.rtf")
        ' Only products stocked at the shop that is asked for are returned; item A of the other
        ' shop is left out.
        Dim dtRows As DataTable = New PhysicalAuditSessionsDAL().GetProductsNotIncludedInPhyAudit(objShop.ShopID, strFile)
        Assert.Equal(1, dtRows.Select("Product_Item_ID = " & objShop.ItemA).Length)
        Assert.Equal(0, dtRows.Select("Product_Item_ID = " & objOther.ItemA).Length)
    End Sub

End Class
