Imports DAL
Imports Model

' What the purchasing tests share: a supplier made as frmDefSupplier's FillModel makes it, a
' product to buy (ProductData), an order as frmPurchaseOrder builds it and a goods receipt note built as
' frmGRN's FillModel and FillDetail build it, for the first shop of the seed.
Friend Module PurchasingData

    ''' <summary>
    ''' The shop every order, note and product list here is built for; only the supplier's activity
    ''' log uses -1 instead.
    ''' </summary>
    Friend Const ShopID As Integer = 1

    ''' <summary>The lists the purchasing DAL reads that the sign-in loads: settings and shops.</summary>
    Friend Sub LoadLists()
        ' Configuration comes first, and the language is set only when still empty, so a value
        ' chosen earlier stays. Each call reassigns both hash table entries with a fresh read, so
        ' the lists hold the rows saved before that call.
        ProductData.LoadConfiguration()
        If String.IsNullOrEmpty(Utility.Utility.gstrSystemLanguage) Then Utility.Utility.gstrSystemLanguage = Utility.Utility.EnumLanguagConstants.ENGL_US.ToString
        Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.GetShopList.ToString) = New ShopDAL().GetAll()
        Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.ProductItem.ToString) = New ProductDAL().GetProductHelpList(Utility.Utility.EnumProductHelpFor.ProductsDropDownWithRetailPrice, Nothing, ShopID, "1")
    End Sub

    Friend Function NewSupplier(Optional ByVal dblOpeningBalance As Double = 0) As Supplier
        ' Validation is asserted before the save, so a supplier the DAL would refuse fails here
        ' rather than at Add; callers read SupplierID from the returned object afterwards.
        Dim objSupplier As Supplier = NewSupplierModel(dblOpeningBalance)
        Assert.True(New SupplierDAL().IsValidateForSave(objSupplier))
        Assert.True(New SupplierDAL().Add(objSupplier))
        Return objSupplier
    End Function

    Friend Function NewSupplierModel(Optional ByVal dblOpeningBalance As Double = 0) As Supplier
        ' Every call reloads the lists. Name and code come from TestHelpers.Unique, so each
        ' supplier gets its own, and each text field is set to an empty string rather than left
        ' unset.
        LoadLists()
        Dim objSupplier As New Supplier
        With objSupplier
            .SupplierName = TestHelpers.Unique("Supplier ")
            .SupplierCode = TestHelpers.Unique("S")
            .ContactPerson = ""
            .Address = ""
            .SupplierCity = New City
            .SupplierCity.CityName = ""
            .Phone1 = ""
            .Phone2 = ""
            .Mobile = ""
            .EMail = ""
            .Fax = ""
            .SupplierNTN = ""
            .OpeningBalance = dblOpeningBalance
            ' The opening lies before the notes of the tests; a note must come after it.
            .OpeningDate = Date.Today.AddDays(-30).AddHours(23).AddMinutes(59)
            .Comments = ""
            .SupplierGLAccount = New GLAccount
            .ActivityLog.ShopID = -1
            .ActivityLog.ScreenTitle = "Purchasing tests"
            .ActivityLog.LogGroup = "Configuration -> Misc"
            .ActivityLog.UserID = 1
        End With
        Return objSupplier
    End Function

    ''' <summary>The product item (its only size and colour) of a product made by ProductData.</summary>
    Friend Function ProductItemID(ByVal objProduct As Product) As Integer
        ' MIN picks the lowest item ID, which for a product with a single item is that item; a
        ' product with no item rows gives NULL, and CInt of DBNull throws.
        Return CInt(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, _
            "SELECT MIN(Product_Item_ID) FROM tblProductItem WHERE Product_ID = @product_id", _
            New SqlClient.SqlParameter() {SQLHelper.CreateParameter("@product_id", SqlDbType.Int, objProduct.ProductID)}))
    End Function

    ''' <summary>An open order of dblQty of one item at dblRate, as frmPurchaseOrder's FillNewModel builds it.</summary>
    Friend Function NewOrder(ByVal objSupplier As Supplier, ByVal intItem As Integer, ByVal dblQty As Double, ByVal dblRate As Double) As PurchaseOrder
        Dim objPO As New PurchaseOrder
        With objPO
            .UserType = "HO"
            ' UserType must be set first, since GetPONo reads it; the number is drawn when the
            ' model is built, not when PurchaseOrderDAL.Add stores it.
            .po_no = PurchaseOrderDAL.GetPONo(.UserType, ShopID)
            .po_date = Date.Today
            .po_inv_level = "Min"
            .supplier_id = objSupplier.SupplierID
            ' Status 1 is what the order list shows as Open and what GRNDAL.GetPO offers;
            ' ChangePOStatus to 2 takes it off that offer.
            .status = 1
            .po_type = Utility.EnumTransactionType.Purchase.ToString
            .Delivery_Date = Date.Today.AddDays(7)
            .Destination_address = ""
            .Payment_Terms = ""
            .po_ref_no = ""
            .comments = ""
            .shop_id = ShopID
            .ActivityLog.ShopID = ShopID
            .ActivityLog.ScreenTitle = "Purchasing tests"
            .ActivityLog.LogGroup = "Purchase"
            .ActivityLog.UserID = 1
            ' The single line is kept in PODetail and also added to the PurchaseOrderDetail list.
            ' Net rate equals unit rate and the factor is 1, so 12 ordered at 30 stands in transit
            ' as 12 pieces worth 360.
            .PODetail = New PurchaseOrderDetail
            .PODetail.UserType = .UserType
            .PODetail.product_item_id = intItem
            .PODetail.po_qty = dblQty
            .PODetail.Comments = ""
            .PODetail.Product_Unit_Price = dblRate
            .PODetail.Purchase_Unit = "Pcs"
            .PODetail.Purchase_factor = 1
            .PODetail.Net_Unit_Rate = dblRate
            .PODetail.Product_Retail_Price = 0
            .PODetail.Supplier_Article_code = ""
            .PODetail.shop_id = ShopID
            .PurchaseOrderDetail.Add(.PODetail)
        End With
        Return objPO
    End Function

    ''' <summary>
    ''' A note of one line: dblQty packs of one piece at dblRate, paid by strPaymentMode (Cash or
    ''' Credit), dated dtDate.
    ''' </summary>
    Friend Function NewGRN(ByVal objSupplier As Supplier, ByVal intProductItemID As Integer, ByVal dblQty As Double, ByVal dblRate As Double, ByVal strPaymentMode As String, ByVal dtDate As Date, Optional ByVal strInvoiceNo As String = "") As SupplierInvoice
        Dim objSI As New SupplierInvoice
        With objSI
            .shop_id = ShopID
            .invoice_id = 0
            ' An empty strInvoiceNo draws a unique number; a caller passes one to reuse a known
            ' number.
            .invoice_no = If(strInvoiceNo = "", TestHelpers.Unique("INV"), strInvoiceNo)
            .invoice_date = dtDate
            .prev_invoice_date = dtDate
            .transaction_time = dtDate
            .supplier_id = objSupplier.SupplierID
            ' Both totals are quantity times rate: 5 packs at 20 give 100, the amount a credit
            ' note posts to the supplier's ledger.
            .invoice_amount = dblQty * dblRate
            .total_amount = dblQty * dblRate
            .payment_mode = strPaymentMode
            .due_date = dtDate.Date
            .bill_no = ""
            .bill_date = dtDate.Date
            .batch_type = Utility.EnumTransactionType.Purchase.ToString
            ' The batch number is drawn once and copied into the line's Batch_No, so the note and
            ' its line share it.
            .batch_no = CommonDAL.GetNextBatchNo(ShopID, Utility.EnumTransactionType.Purchase, Nothing)
            .GRN_Comment = ""
            .pos_code = ""
            .ActivityLog.ShopID = ShopID
            .ActivityLog.ScreenTitle = "Purchasing tests"
            .ActivityLog.LogGroup = "Purchase"
            .ActivityLog.UserID = 1
            ' The line stays reachable through ProInv after it is added to lstProInventory, so a
            ' test can change its quantities and update the note.
            .ProInv = New ProductionInventory
            .ProInv.transaction_date = dtDate
            .ProInv.shop_id = ShopID
            .ProInv.Product_Item_ID = intProductItemID
            .ProInv.transfer_quantity = dblQty
            .ProInv.comments = ""
            .ProInv.Batch_No = .batch_no
            .ProInv.batch_type = Utility.EnumTransactionType.Purchase.ToString
            .ProInv.Gross_Unit_Price = dblRate
            .ProInv.Product_Unit_Price = dblRate
            .ProInv.product_ref_no = "0"
            .ProInv.product_batch_no = ""
            .ProInv.Purchase_qty = dblQty
            .ProInv.Purchase_Unit = "Pcs"
            .ProInv.Purchase_factor = 1
            .ProInv.N_Rate = dblRate
            .ProInv.RowState = "New"
            ' The costing method comes from the product that owns the item, found through
            ' tblProductItem.
            .ProInv.Product_Cost_Type = ProductDAL.GetProductCostingMethod(CInt(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, "SELECT Product_ID FROM tblProductItem WHERE Product_Item_ID = " & intProductItemID)))
            .lstProInventory.Add(.ProInv)
        End With
        Return objSI
    End Function

End Module
