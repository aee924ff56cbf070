Imports DAL
Imports Model

' The shop stock audit of frmShopStockAudit: FillModel's audit of counted lines, IsValidate's
' checks (ShopStockAuditDAL.AuditValidation, IsValidateForInsert), Save's ShopStockAuditDAL.Add, and
' the audit list and lines the screen reads back (GetAll, RetrieveRecord).
Public Class ShopStockAuditTests

    Private Function NewAudit(ByVal intShopID As Integer, ByVal intItem As Integer, ByVal dblRate As Double, ByVal dblCounted As Double) As ShopStockAudit
        Dim objAudit As New ShopStockAudit
        With objAudit
            .ShopStockAuditNo = CInt(ShopStockAuditDAL.GetStockAuditNo())
            .ShopStockAuditDate = Date.Now
            .Comments = "Stock audit tests"
            .ShopID = intShopID
            .POSCode = "AU"
            .ActivityLog.ShopID = intShopID
            .ActivityLog.ScreenTitle = "Shop Stock Audit"
            .ActivityLog.LogGroup = "Shop Activities"
            .ActivityLog.UserID = 1
            .StockAuditDetail = New ShopStockAuditDetail
            .StockAuditDetail.ProductItemID = intItem
            .StockAuditDetail.ProductRate = dblRate
            .StockAuditDetail.SystemQty = 0
            .StockAuditDetail.Inventory1 = dblCounted
            .StockAuditDetail.TotalQty = dblCounted
            .StockAuditDetail.ShopID = intShopID
            .StockAuditDetailList.Add(.StockAuditDetail)
        End With
        Return objAudit
    End Function

    <Fact>
    Public Sub CountedAuditIsSavedWithItsLines()
        Dim objShop As New StockAuditShop
        Dim objAudit As ShopStockAudit = NewAudit(objShop.ShopID, objShop.ItemA, 100, 7)
        Assert.True(New ShopStockAuditDAL().AuditValidation(objAudit))
        Assert.True(New ShopStockAuditDAL().IsValidateForInsert(objAudit))
        Assert.True(New ShopStockAuditDAL().Add(objAudit))

        Dim dtList As DataTable = New ShopStockAuditDAL().GetAll(" Where (SSA.shop_id='" & objShop.ShopID & "')")
        Assert.Equal(1, dtList.Rows.Count)
        Assert.Equal(7.0, CDbl(dtList.Rows(0)("Total Qty")))
        Assert.Equal(700.0, CDbl(dtList.Rows(0)("Total Value")))
        Dim dtLines As DataTable = New ShopStockAuditDAL().RetrieveRecord(CInt(dtList.Rows(0)("Audit ID")), objShop.ShopID)
        Assert.Equal(1, dtLines.Rows.Count)
        Assert.Equal(7.0, CDbl(dtLines.Rows(0)("Inv1")))
        Assert.Equal(7.0, CDbl(dtLines.Rows(0)("Difference")))
        Assert.Equal(700.0, CDbl(dtLines.Rows(0)("Difference Value")))
    End Sub

    <Fact>
    Public Sub AuditMustComeAfterTheLastImplementedPhysicalAudit()
        Dim objShop As New StockAuditShop
        objShop.SaveCount(8, 5)
        objShop.Implement()
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() New ShopStockAuditDAL().AuditValidation(NewAudit(objShop.ShopID, objShop.ItemA, 100, 7)))
        Assert.StartsWith("Action Failed. Stock Audit date must be greater than the last Physical Audit date", ex.Message)
    End Sub

    <Fact>
    Public Sub AuditOfAClosedDayCannotBeMovedToAnOpenOne()
        Dim objShop As New StockAuditShop
        Dim objAudit As ShopStockAudit = NewAudit(objShop.ShopID, objShop.ItemA, 100, 7)
        objAudit.ShopStockAuditDate = Date.Today.AddDays(-1).AddHours(10)
        Assert.True(New ShopStockAuditDAL().Add(objAudit))
        ' The till closes that day after the audit.
        SQLHelper.ExecuteNonQuery(SQLHelper.CON_STR, CommandType.Text, "INSERT INTO tblPosOpeningBalance (Dated, Pos_name, shop_id, transaction_time) VALUES (@Closed, 'AU', @ShopID, @Closed)", New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@Closed", Date.Today.AddDays(-1).AddHours(20)), New SqlClient.SqlParameter("@ShopID", objShop.ShopID)})

        objAudit.ShopStockAuditDate = Date.Now
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() New ShopStockAuditDAL().IsValidateForUpdate(objAudit))
        Assert.Equal("POS is closed before the requested Transaction Date", ex.Message)
    End Sub

    ''' <summary>
    ''' The newer of two audits opened on the entry tab, then the older one selected on the Records
    ''' tab and deleted: the older one goes, the newer one stays.
    ''' </summary>
    <Fact>
    Public Sub DeleteOnTheRecordsTabDeletesTheSelectedAudit()
        Dim objShop As New StockAuditShop
        Dim objOlder As ShopStockAudit = NewAudit(objShop.ShopID, objShop.ItemA, 100, 7)
        Assert.True(New ShopStockAuditDAL().Add(objOlder))
        Dim objNewer As ShopStockAudit = NewAudit(objShop.ShopID, objShop.ItemB, 60, 3)
        Assert.True(New ShopStockAuditDAL().Add(objNewer))
        StockAuditData.SignIn("admin", objShop.ShopID)
        Using frm As New Zenbevel.frmShopStockAudit
            frm.Show()
            Dim grdAudits As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecord")
            Dim tabAudit As System.Windows.Forms.TabControl = TestHelpers.Ctl(Of System.Windows.Forms.TabControl)(frm, "TabShopStockAduit")
            ' The list shows the older audit first; the newer one is opened as by a double click.
            grdAudits.Row = 1
            GetType(Zenbevel.frmShopStockAudit).GetMethod("grdAllRecord_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, New Object() {grdAudits, EventArgs.Empty})
            tabAudit.SelectedIndex = 1
            grdAudits.Row = 0
            TestHelpers.Ctl(Of System.Windows.Forms.Button)(frm, "btnDelete").PerformClick()
        End Using
        Dim dtList As DataTable = New ShopStockAuditDAL().GetAll(" Where (SSA.shop_id='" & objShop.ShopID & "')")
        Assert.Equal(1, dtList.Rows.Count)
        Assert.Equal(objNewer.ShopStockAuditNo, CInt(dtList.Rows(0)("Audit No")))
    End Sub

    ' Audits saved until one is numbered 10 or more: the next audit number is the one after it
    ' (11 after 10), as audit numbers are whole numbers, not text in which 9 is the highest.
    <Fact>
    Public Sub AuditAfterTheTenthTakesTheNextNumber()
        Dim objShop As New StockAuditShop
        Dim objLast As ShopStockAudit
        Do
            objLast = NewAudit(objShop.ShopID, objShop.ItemA, 100, 7)
            Assert.True(New ShopStockAuditDAL().Add(objLast))
        Loop While objLast.ShopStockAuditNo < 10
        Assert.Equal(objLast.ShopStockAuditNo + 1, CInt(ShopStockAuditDAL.GetStockAuditNo()))
    End Sub

End Class
