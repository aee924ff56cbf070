Imports System.Data.SqlClient
Imports DAL
Imports Model

' What the shop account and cash tests share: the settings the DAL reads, a shop of their own
' (so the sums they check hold whatever other tests wrote), account heads defined as the account
' heads screen defines them and linked to that shop, and entries as the shop accounting
' transaction screen saves them.
Friend NotInheritable Class ShopAccountData

    Friend Shared Sub LoadConfiguration()
        ' Sets the language and puts the system configuration list into the program's hash table,
        ' the settings the DAL reads. The other helpers call this before they save.
        Utility.Utility.gstrSystemLanguage = "ENGL_US"
        Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.GetSystemConfigurationList.ToString) = New SystemConfigurationDAL().GetAll()
    End Sub

    Friend Shared Function Row(ByVal strSql As String) As DataRow
        ' Returns Nothing when the query finds no row, which the tests check with Assert.Null.
        Return New DALReports().ReturnDataRow(strSql, Nothing)
    End Function

    Friend Shared Function Rows(ByVal strSql As String) As DataTable
        Return New DALReports().GetDataTable(strSql)
    End Function

    Friend Shared Function Scalar(ByVal strSql As String, ByVal ParamArray arrParams() As SqlParameter) As Object
        ' Runs any text command on the program's connection string. The inserts append SELECT
        ' SCOPE_IDENTITY() so that the new identity comes back as the scalar.
        Return SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSql, arrParams)
    End Function

    Friend Shared Function HeadID(ByVal strName As String) As Integer
        ' Finds a head such as Head Office or Cash Sales by its field_name.
        Return CInt(Scalar("SELECT account_id FROM tblDefAccountHeads WHERE field_name = @Name", New SqlParameter("@Name", strName)))
    End Function

    ''' <summary>A shop of the test's own (ownership as given: 2 company owned, 1 franchise).</summary>
    Friend Shared Function NewShop(Optional ByVal intOwnership As Integer = 2) As Integer
        ' The code and name are made unique on each call, so test shops never clash. Group 2, sort
        ' order 99, shop type 1, city 1 and the opening date are fixed.
        Return CInt(Scalar("INSERT INTO tblDefShops (shop_code, shop_name, shop_group_id, sort_order, ownership, shop_type, city_id, opening_date) " & _
                           "VALUES (@Code, @Name, 2, 99, @Ownership, 1, 1, '2024-01-01') SELECT SCOPE_IDENTITY()", _
                           New SqlParameter("@Code", Unique("SA")), New SqlParameter("@Name", Unique("Test shop ")), New SqlParameter("@Ownership", intOwnership)))
    End Function

    Friend Shared Sub Link(ByVal intShopID As Integer, ByVal intAccountID As Integer)
        ' Adds the shop-to-head link row, with a budget of 0.
        Scalar("INSERT INTO tblAccountShopBAB (shop_id, account_id, budget) VALUES (@Shop, @Account, 0)", _
               New SqlParameter("@Shop", intShopID), New SqlParameter("@Account", intAccountID))
    End Sub

    Friend Shared Sub Logged(ByVal objLog As ActivityLog, ByVal intShopID As Integer)
        ' Every saved model here logs as user 1, under one screen title and the Shop Activities
        ' group.
        objLog.ShopID = intShopID
        objLog.UserID = 1
        objLog.ScreenTitle = "Shop account tests"
        objLog.LogGroup = "Shop Activities"
    End Sub

    ''' <summary>An account head as frmDefAccountHeads' FillModel builds it for a save.</summary>
    Friend Shared Function HeadModel(ByVal strName As String, ByVal strType As String) As AccountHead
        Dim objHead As New AccountHead
        With objHead
            .AccountName = strName
            .AccountCode = strName
            .AccountType = strType
            ' The name and code are the same unique text. ShopID -1 goes on both the head and its
            ' log.
            .SortOrder = 50
            .Comments = ""
            .ShopID = -1
        End With
        Logged(objHead.ActivityLog, -1)
        Return objHead
    End Function

    ''' <summary>A head of the test's own, saved and linked to the shop.</summary>
    Friend Shared Function NewHead(ByVal strType As String, ByVal intShopID As Integer) As AccountHead
        LoadConfiguration()
        Dim objHead As AccountHead = HeadModel(Unique("Test head "), strType)
        ' Validates before adding, as the screen's save does. Both must pass, or the test stops
        ' here.
        Assert.True(New AccountHeadDAL().IsValidateForSave(objHead))
        ' Add fills objHead.AccountID, which the link below needs.
        Assert.True(New AccountHeadDAL().Add(objHead))
        Link(intShopID, objHead.AccountID)
        Return objHead
    End Function

    ''' <summary>An entry as frmShopAccountingTransaction saves it (till POS1, now).</summary>
    Friend Shared Function AddEntry(ByVal intShopID As Integer, ByVal intAccountID As Integer, ByVal dblAmount As Double, Optional ByVal dtWhen As Date = Nothing, Optional ByVal strComments As String = "") As ShopAccountTransaction
        LoadConfiguration()
        ' An omitted date arrives as Nothing, the MinValue of Date, and becomes now. Any date
        ' passed in is kept for both the date and the time fields.
        If dtWhen = Nothing Then dtWhen = Date.Now
        Dim objEntry As New ShopAccountTransaction
        With objEntry
            .ShopID = intShopID
            .AccountID = intAccountID
            .Amount = dblAmount
            .TransactionDate = dtWhen
            .TransactionTime = dtWhen
            .Comments = strComments
            ' Every entry goes on till POS1, the till SignIn gives the user.
            .PosCode = "POS1"
        End With
        Logged(objEntry.ActivityLog, intShopID)
        ' Add fills AccountRecordID, which the tests use to find the row.
        Assert.True(New ShopAccountTransactionDAL().Add(objEntry))
        Return objEntry
    End Function

    ''' <summary>An item to sell (its own line item, size, colour, product and price); returns the item's id and sets the line item's.</summary>
    Friend Shared Function NewItem(ByRef intLineItemID As Integer) As Integer
        ' Each insert takes the id of the one before it: the line item, then a size and a colour
        ' of that line item, a product, the item joining the three, and finally its price.
        intLineItemID = CInt(Scalar("INSERT INTO tblDefLineItems (product_code, sort_order, field_name, field_code, comments) VALUES ('P', 99, @Name, @Name, '') SELECT SCOPE_IDENTITY()", New SqlParameter("@Name", Unique("Test line "))))
        Dim intSize As Integer = CInt(Scalar("INSERT INTO tblDefSizes (field_code, field_name, sort_order, line_item_id) VALUES ('M', 'Medium', 1, " & intLineItemID & ") SELECT SCOPE_IDENTITY()"))
        Dim intColour As Integer = CInt(Scalar("INSERT INTO tblDefCombinitions (field_code, field_name, sort_order, line_item_id) VALUES ('RD', 'Red', 1, " & intLineItemID & ") SELECT SCOPE_IDENTITY()"))
        Dim intProduct As Integer = CInt(Scalar("INSERT INTO tblDefProducts (Product_number, item_name, line_item_id, status, sort_order) VALUES (@Code, 'Test product', " & intLineItemID & ", 1, 1) SELECT SCOPE_IDENTITY()", New SqlParameter("@Code", Unique("SA"))))
        ' An average cost of 50, against the price of 100 set below.
        Dim intItem As Integer = CInt(Scalar("INSERT INTO tblProductItem (Product_ID, Size_ID, Combinition_ID, Avg_Cost_Price) VALUES (" & intProduct & ", " & intSize & ", " & intColour & ", 50) SELECT SCOPE_IDENTITY()"))
        Scalar("INSERT INTO tblDefProductPrice (product_item_id, product_price, start_date, Product_ID) VALUES (" & intItem & ", 100, '2024-01-01', " & intProduct & ")")
        Return intItem
    End Function

    ''' <summary>A sale of the shop (the shop's next sale id) with one line; returns the sale id.</summary>
    Friend Shared Function AddSale(ByVal intShopID As Integer, ByVal intItemID As Integer, ByVal dtWhen As Date, ByVal dblQty As Double, ByVal dblPrice As Double, Optional ByVal dblVat As Double = 0, Optional ByVal objCardID As Object = Nothing) As Integer
        ' Sale ids count per shop as MAX + 1, so a new shop's first sale is 1 and its next is 2.
        Dim intSaleID As Integer = CInt(Scalar("SELECT ISNULL(MAX(sale_id), 0) + 1 FROM tblSales WHERE shop_id = " & intShopID))
        ' NT_amount is quantity times price, so a return of -1 at 100 stores -100. A sale with no
        ' card stores DBNull.
        Scalar("INSERT INTO tblSales (shop_id, sale_id, sale_date, pos_code, NT_amount, credit_card_id) VALUES (@Shop, @Sale, @When, 'POS1', @Amount, @Card)", _
               New SqlParameter("@Shop", intShopID), New SqlParameter("@Sale", intSaleID), New SqlParameter("@When", dtWhen), _
               New SqlParameter("@Amount", dblQty * dblPrice), New SqlParameter("@Card", If(objCardID, CObj(DBNull.Value))))
        ' A negative quantity sets is_return_item.
        Scalar("INSERT INTO tblSalesLineItems (qty, shop_id, Product_Item_ID, sale_id, Unit_price, pro_vat, is_return_item) VALUES (@Qty, @Shop, @Item, @Sale, @Price, @Vat, @Return)", _
               New SqlParameter("@Qty", dblQty), New SqlParameter("@Shop", intShopID), New SqlParameter("@Item", intItemID), New SqlParameter("@Sale", intSaleID), _
               New SqlParameter("@Price", dblPrice), New SqlParameter("@Vat", dblVat), New SqlParameter("@Return", dblQty < 0))
        Return intSaleID
    End Function

End Class
