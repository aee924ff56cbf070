Imports DAL
Imports Model

' What the stock audit tests share: a shop of their own (an implemented audit closes a shop's
' stock up to its date, so the seeded shops stay untouched), stock received there by a goods
' receipt note as PurchasingData builds one, and the audit model frmPhysicalAudit's FillModel builds from
' its grid.
Friend NotInheritable Class StockAuditData

    ''' <summary>A new shop, saved as the shop screen saves one (ConfigurationData's shop).</summary>
    Friend Shared Function NewShop() As Integer
        Dim objShop As Shop = ConfigurationData.NewShop()
        Assert.True(New ShopDAL().Add(objShop))
        Return objShop.ShopID
    End Function

    ''' <summary>
    ''' dblQty of an item received at the shop on dtDate (a cash note of one line), its retail price
    ''' kept at dblRetail (the note sets the item's retail price).
    ''' </summary>
    Friend Shared Sub Receive(ByVal intShopID As Integer, ByVal intItem As Integer, ByVal dblQty As Double, ByVal dblRate As Double, ByVal dblRetail As Double, ByVal dtDate As Date)
        PurchasingData.LoadLists()
        Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.ProductItem.ToString) = New ProductDAL().GetProductHelpList(Utility.Utility.EnumProductHelpFor.ProductsDropDownWithRetailPrice, Nothing, intShopID, "1")
        Dim objSI As SupplierInvoice = PurchasingData.NewGRN(PurchasingData.NewSupplier(), intItem, dblQty, dblRate, Utility.EnumSaleTransactionType.Cash.ToString, dtDate)
        objSI.shop_id = intShopID
        objSI.ActivityLog.ShopID = intShopID
        objSI.ProInv.shop_id = intShopID
        objSI.batch_no = CommonDAL.GetNextBatchNo(intShopID, Utility.EnumTransactionType.Purchase, Nothing)
        objSI.ProInv.Batch_No = objSI.batch_no
        objSI.ProInv.price = dblRetail
        Assert.True(New GRNDAL().Add(objSI))
    End Sub

    ''' <summary>
    ''' Signs in as a seeded user working for the shop, with the lists the audit screen reads (its
    ''' rights, the settings and the line items), saving without asking.
    ''' </summary>
    Friend Shared Sub SignIn(ByVal strLogin As String, ByVal intShopID As Integer)
        ProductData.LoadConfiguration()
        Zenbevel.ModUtlGlobalFunctions.SetVariablesBeforeLogin()
        Dim objUser As SecurityUser = New SecurityUserDAL().FindValidUser(strLogin, strLogin)
        objUser.ShopInfo.ShopID = intShopID
        Zenbevel.ModUtlGlobalFunctions.gObjUserInfo = objUser
        Zenbevel.ModUtlGlobalFunctions.AddUserFormListToHashTable()
        Zenbevel.ModUtlGlobalFunctions.AddLineItemListToHashTable()
        Utility.ModUtlVariables.gblnShowSaveConfirmationMessages = False
        MessageBoxes.Start()
    End Sub

    ''' <summary>A line item with one product at dblPrice, and its item id.</summary>
    Friend Shared Function NewItem(ByRef objLineItem As LineItem, ByVal dblPrice As Double) As Integer
        If objLineItem Is Nothing Then objLineItem = ProductData.NewLineItem()
        Return PurchasingData.ProductItemID(ProductData.NewProduct(objLineItem, dblPrice))
    End Function

    ''' <summary>The shop's stock of an item (tblShopProductInventory).</summary>
    Friend Shared Function Stock(ByVal intShopID As Integer, ByVal intItem As Integer) As Double
        Return CDbl(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, "SELECT ISNULL(SUM(quantity), 0) FROM tblShopProductInventory WHERE shop_id = " & intShopID & " AND Product_Item_ID = " & intItem))
    End Function

    ''' <summary>
    ''' The count frmPhysicalAudit saves: its grid filled from the line item's stocked products
    ''' (GetAllProducts), the counted quantities typed into it, and FillModel's items and check date
    ''' (the end of dtDate).
    ''' </summary>
    Friend Shared Function Count(ByVal intShopID As Integer, ByVal objLineItem As LineItem, ByVal dtDate As Date, ByVal objCounted As Dictionary(Of Integer, Double), Optional ByVal blnImplement As Boolean = False) As PhysicalInventoryChecks
        ProductData.LoadConfiguration()
        Dim dtGrid As DataTable = New PhysicalAuditDAL().GetAllProducts(objLineItem.LineItemID.ToString, intShopID)
        Dim objModel As New PhysicalInventoryChecks
        With objModel
            .ShopID = intShopID
            .UserID = 1
            .CheckDate = dtDate.Date.AddDays(1).AddSeconds(-1)
            .PhysicalInvItemsList = New List(Of PhysicalInventoryItems)
            .PhyCheckIdsList = ""
            .ImplementPhysicalAudit = blnImplement
            .SessionPath = IO.Path.GetTempPath()
            .ActivityLog.ShopID = intShopID
            .ActivityLog.ScreenTitle = "Physical Audit"
            .ActivityLog.LogGroup = "Shop Activities"
            .ActivityLog.UserID = 1
        End With
        For Each dr As DataRow In dtGrid.Rows
            Dim intItem As Integer = CInt(dr("Product_Item_ID"))
            If objCounted.ContainsKey(intItem) Then dr("Physical Qty") = objCounted(intItem)
            dr("Qty Difference") = CDbl(dr("Physical Qty")) - CDbl(dr("System Qty"))
            Dim objItem As New PhysicalInventoryItems
            objItem.ShopID = intShopID
            objItem.ProductItemID = intItem
            objItem.SystemQuantity = CDbl(dr("System Qty"))
            objItem.PhysicalQuantity = CDbl(dr("Physical Qty"))
            objItem.Amount = CDbl(dr("Amount"))
            objItem.ChargedTo = dr("Charge To").ToString
            objItem.Comments = dr("Remarks").ToString
            objItem.PCheckID = 0
            objItem.PCheckItemsID = 0
            objItem.Flag = "Add"
            objModel.PhysicalInvItemsList.Add(objItem)
        Next
        objModel.DetailTable = dtGrid.Copy
        Return objModel
    End Function

End Class

' The count of a shop with two products (A at 100, B at 60) received two days ago: 10 of A and 5
' of B.
Friend Class StockAuditShop
    Friend ReadOnly ShopID As Integer = StockAuditData.NewShop()
    Friend LineItem As LineItem
    Friend ReadOnly ItemA As Integer
    Friend ReadOnly ItemB As Integer

    Friend Sub New()
        ItemA = StockAuditData.NewItem(LineItem, 100)
        ItemB = StockAuditData.NewItem(LineItem, 60)
        StockAuditData.Receive(ShopID, ItemA, 10, 50, 100, Date.Today.AddDays(-2))
        StockAuditData.Receive(ShopID, ItemB, 5, 30, 60, Date.Today.AddDays(-2))
    End Sub

    ''' <summary>frmPhysicalAudit's Save of today's count: A and B as counted.</summary>
    Friend Function SaveCount(ByVal dblA As Double, ByVal dblB As Double) As PhysicalInventoryChecks
        Dim objCounted As New Dictionary(Of Integer, Double)
        objCounted(ItemA) = dblA
        objCounted(ItemB) = dblB
        Dim objModel As PhysicalInventoryChecks = StockAuditData.Count(ShopID, LineItem, Date.Today, objCounted)
        Assert.True(New PhysicalAuditDAL().IsValidateForSave(objModel))
        Assert.True(New PhysicalAuditDAL().Add(objModel))
        Return objModel
    End Function

    ''' <summary>
    ''' frmPhysicalAudit's Implement of the open count as its grid shows it
    ''' (GetExistingPhysicalInventory), with no row changed since it was saved.
    ''' </summary>
    Friend Sub Implement()
        Dim objModel As PhysicalInventoryChecks = StockAuditData.Count(ShopID, LineItem, Date.Today, New Dictionary(Of Integer, Double), True)
        objModel.DetailTable = New PhysicalAuditDAL().GetExistingPhysicalInventory(ShopID, Date.Today)
        objModel.PhysicalInvItemsList.Clear()
        Assert.True(New PhysicalAuditDAL().IsValidForImplementation(objModel))
        Assert.True(New PhysicalAuditDAL().Add(objModel))
    End Sub

    ''' <summary>The status of the shop's counts, latest first.</summary>
    Friend Function Statuses() As String
        Dim dt As DataTable = New DALReports().GetDataTable("SELECT status FROM tblPhysicalInventoryChecks WHERE shop_id = " & ShopID & " ORDER BY pcheck_id DESC", Nothing, CommandType.Text)
        Return String.Join(",", dt.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
    End Function
End Class
