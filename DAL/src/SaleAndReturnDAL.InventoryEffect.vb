' Applies a sale invoice to shop stock and provides the lookups that support it.
' SaleEffectUponInventory reads the invoice's stored date and asks SalesValidations whether a
' closed physical audit blocks the change. If not, and the invoice is being edited, it adds back
' the quantities saved for the invoice and then subtracts the new line items, all inside the
' caller's transaction, with each statement echoed to the activity log through
' UtilityDAL.BuildSQLLog. GetProductCostPrice picks a unit cost from product settings,
' DeleteTransaction removes account postings after a closing-date check, and QuoteText escapes
' values for the logged SQL text.
Imports Utility.Utility
Imports System.Data
Imports System.Data.SqlClient
Imports Model

Partial Public Class SaleAndReturnDAL

    ''' <summary>
    ''' Returns the unit cost for a product item. A product that is not user-defined returns the
    ''' item's Avg_Cost_Price and ignores both price arguments, and a missing row yields 0. A
    ''' user-defined product returns a non-empty strCostPrice converted to Double; otherwise it
    ''' returns Average_cost for a fixed cost type, or a markdown of dblProductPrice for a
    ''' percentage type.
    ''' </summary>
    Private Shared Function GetProductCostPrice(ByVal intProductItemID As String, ByVal dblProductPrice As Double, ByVal strCostPrice As String) As Double
        Try
            Dim strSQLIFUserDefinedCost As String
            strSQLIFUserDefinedCost = " SELECT     tblDefProducts.Average_cost, tblDefProducts.Cost_type , tblDefProducts.IsUserDefine ,tblProductItem.Avg_Cost_Price FROM         tblProductItem INNER JOIN    tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id"
            strSQLIFUserDefinedCost = strSQLIFUserDefinedCost & " Where (tblProductItem.product_item_id = @ProductItemID)"
            Dim dblCostPrice As Double
            Dim strCostType As String
            Dim IslUserDefinedCostPrice As Boolean

            ' The reader opens its own connection from CON_STR, outside any transaction.
            Using drIFUserDefinedCost As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR,
                                                                                CommandType.Text, strSQLIFUserDefinedCost,
                                                                                New SqlParameter() {New SqlParameter("@ProductItemID", intProductItemID)})

                If drIFUserDefinedCost.HasRows Then
                    drIFUserDefinedCost.Read()
                    ' Cost_type "1" or NULL means Fixed; any other value is treated as Percentage.
                    strCostType = IIf(IsDBNull(drIFUserDefinedCost("Cost_type")), "Fixed", IIf(drIFUserDefinedCost("Cost_type").ToString() = "1", "Fixed", "Percentage"))

                    ' A NULL IsUserDefine counts as False, so such products fall back to the
                    ' item-level average cost.
                    IslUserDefinedCostPrice = IIf(IsDBNull(drIFUserDefinedCost("IsUserDefine")), 0, drIFUserDefinedCost("IsUserDefine"))
                    If IslUserDefinedCostPrice Then
                        dblCostPrice = IIf(IsDBNull(drIFUserDefinedCost("Average_cost")), 0, drIFUserDefinedCost("Average_cost"))
                    Else
                        dblCostPrice = IIf(IsDBNull(drIFUserDefinedCost("Avg_Cost_Price")), 0, drIFUserDefinedCost("Avg_Cost_Price"))
                    End If
                Else
                    dblCostPrice = 0
                    strCostType = "Fixed"
                    IslUserDefinedCostPrice = False
                End If
            End Using

            If IslUserDefinedCostPrice Then
                If strCostType = "Fixed" Then
                    If strCostPrice <> "" Then
                        Return strCostPrice
                    Else
                        Return dblCostPrice
                    End If
                Else
                    If strCostPrice <> "" Then
                        Return strCostPrice
                    Else
                        ' Here Average_cost is a percentage taken off the product price: a price
                        ' of 200 with Average_cost 25 gives 200 - 50 = 150, rounded to
                        ' gintAmountRound places.
                        Return Math.Round((dblProductPrice - (Val(dblProductPrice * (dblCostPrice / 100)))), gintAmountRound)
                    End If
                End If
            Else
                Return dblCostPrice
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns False when a closed physical audit blocks the sale, leaving the reason in
    ''' strMsgIfPhyAuditExists; otherwise it returns True after adjusting stock. Database errors are
    ''' rethrown, so the caller can roll back trans.
    ''' </summary>
    Private Function SaleEffectUponInventory(ByRef trans As SqlTransaction, ByVal objSaleAndReturn As Model.SaleAndReturn _
                                             , ByVal MyAction As Utility.Utility.EnumActions, ByRef strMsgIfPhyAuditExists As String) As Boolean
        Try
            Dim strOperationType As String
            Dim strSQLFirst As String

            Dim Invoice_Existing_date As Date
            Dim strQueryForInvoiceDate As String = "Select Sale_date from tblSales where sale_id= @SaleID and shop_id = @ShopID"
            ' The date already saved for this invoice is checked as well as the new one, so moving
            ' an invoice's date cannot bring an audited sale back into play. A new invoice has no
            ' row and falls back to the date being saved.
            Using drInvoiceDate = SQLHelper.ExecuteReader(SQLHelper.CON_STR,
                                                   CommandType.Text, strQueryForInvoiceDate,
                                                   New SqlParameter() {New SqlParameter("@SaleID", objSaleAndReturn.SaleID),
                                                                       New SqlParameter("@ShopID", objSaleAndReturn.Shop.ShopID)})

                If drInvoiceDate.HasRows Then
                    drInvoiceDate.Read()
                    Invoice_Existing_date = drInvoiceDate("Sale_date")
                Else
                    Invoice_Existing_date = objSaleAndReturn.SaleDateTime.Date
                End If
            End Using


            'Validation for Inventory effect

            strOperationType = SalesValidations(trans, objSaleAndReturn, Invoice_Existing_date)

            'Now Define Inventory first effect, if invoice is updated

            If strOperationType = "Update With No Inventory Impect" Then
                strMsgIfPhyAuditExists = "Physical Audit Exists, therefor No Inventory Impect would be made."
            ElseIf strOperationType = "New Opperation" Then
                'Get Sale effect on Inventory, if record is updated

                strMsgIfPhyAuditExists = ""

                ' For an existing invoice, its previous stock effect is undone first by adding
                ' back every saved line quantity. Together with the deduction below, an edit from
                ' 5 units to 3 nets +5 then -3, which returns 2 units to stock.
                If objSaleAndReturn.SaleID > 0 Then

                    Dim lngAffectedRows As Long

                    strSQLFirst = "select product_item_id, qty  from tblSalesLineItems  where Shop_id=@ShopID and sale_id =@SaleID"
                    Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, _
                                                                        CommandType.Text, strSQLFirst, _
                                                                        New SqlParameter() {New SqlParameter("@ShopID", objSaleAndReturn.Shop.ShopID), _
                                                                                            New SqlParameter("@SaleID", objSaleAndReturn.SaleID)})

                        If dr.HasRows Then
                            While dr.Read

                                strSQLFirst = "update tblShopProductInventory set  quantity = quantity + (@Qty)  where shop_id =@ShopID and product_item_id =@ProductItemID "

                                lngAffectedRows = 0
                                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, _
                                                                        strSQLFirst, _
                                                                        New SqlParameter() {New SqlParameter("@Qty", Val(dr("qty"))), _
                                                                                            New SqlParameter("@ShopID", objSaleAndReturn.Shop.ShopID), _
                                                                                            New SqlParameter("@ProductItemID", Val(dr("product_item_id")))}, _
                                                                        lngAffectedRows)
                                objSaleAndReturn.ActivityLog.SQLType = "UPDATE"
                                objSaleAndReturn.ActivityLog.TableName = "tblShopProductInventory"
                                ' The log text repeats the parameterized update with its values
                                ' inlined and quoted through QuoteText, because the log stores
                                ' plain SQL rather than parameters.
                                objSaleAndReturn.ActivityLog.SQL = "update tblShopProductInventory set  quantity = quantity + (" & _
                                        Val(dr("qty")) & ")  where shop_id ='" & QuoteText(objSaleAndReturn.Shop.ShopID) & _
                                        "' and product_item_id ='" & Val(dr("product_item_id")) & "' "
                                UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, trans)

                            End While
                        End If
                    End Using
                End If

                'if action is delete then don't execute further code
                If MyAction = Utility.Utility.EnumActions.Delete Then
                    ' Delete stops after the reversal, so deleting an invoice returns all its
                    ' quantities to stock and deducts nothing.
                    Return True
                End If

                ' Each current line is deducted with no check against available stock, so a
                ' quantity can go negative.
                For Each ob As Model.SaleAndReturnItems In objSaleAndReturn.ListOfSaleItems
                    strSQLFirst = "update tblShopProductInventory set  quantity = quantity -(@Qty)  where shop_id =@ShopID and product_item_id =@ProductItemID "

                    Dim lngAffectedRows As Long
                    lngAffectedRows = 0
                    SQLHelper.ExecuteNonQuery(trans, CommandType.Text, _
                                                            strSQLFirst, _
                                                            New SqlParameter() {New SqlParameter("@Qty", ob.Qty), _
                                                                                New SqlParameter("@ShopID", objSaleAndReturn.Shop.ShopID), _
                                                                                New SqlParameter("@ProductItemID", ob.ProductItemID)}, _
                                                            lngAffectedRows)
                    objSaleAndReturn.ActivityLog.SQLType = "UPDATE"
                    objSaleAndReturn.ActivityLog.TableName = "tblShopProductInventory"
                    objSaleAndReturn.ActivityLog.SQL = "update tblShopProductInventory set  quantity = quantity -(" & _
                        ob.Qty & ")  where shop_id ='" & QuoteText(objSaleAndReturn.Shop.ShopID) & _
                        "' and product_item_id ='" & QuoteText(ob.ProductItemID) & "' "
                    UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, trans)

                    ' No row updated means the shop has no inventory record for this item yet, so
                    ' one is created holding the negative quantity; for example, selling 4 of a
                    ' new item stores -4.
                    If lngAffectedRows = 0 Then

                        strSQLFirst = "insert into tblShopProductInventory (shop_id, product_item_ID, quantity) " & _
                         " values (@ShopID, @ProductItemID, @Qty" & _
                         ") Select SCOPE_IDENTITY()"


                        lngAffectedRows = 0

                        Dim lngInsertedID As Long
                        ' The insert runs on trans's own connection so that it joins the same
                        ' transaction, and SCOPE_IDENTITY returns the new shop_inventory_id.
                        Using cmdInsert As New SqlCommand(strSQLFirst, trans.Connection, trans)
                            cmdInsert.CommandType = CommandType.Text
                            cmdInsert.Parameters.Add(New SqlParameter("@ShopID", objSaleAndReturn.Shop.ShopID))
                            cmdInsert.Parameters.Add(New SqlParameter("@ProductItemID", ob.ProductItemID))
                            cmdInsert.Parameters.Add(New SqlParameter("@Qty", ob.Qty * -1))
                            lngInsertedID = Convert.ToInt64(cmdInsert.ExecuteScalar())
                        End Using

                        ' The logged insert names the generated shop_inventory_id explicitly,
                        ' although the executed insert left that value to the database.
                        strSQLFirst = "insert into tblShopProductInventory ( shop_inventory_id , shop_id, product_item_ID, quantity) " & _
                            " values (" & lngInsertedID & ", '" & QuoteText(objSaleAndReturn.Shop.ShopID) & "','" & QuoteText(ob.ProductItemID) & "', " & (ob.Qty * -1) & _
                            ")"
                        objSaleAndReturn.ActivityLog.SQLType = "INSERT"
                        objSaleAndReturn.ActivityLog.TableName = "tblShopProductInventory"
                        objSaleAndReturn.ActivityLog.SQL = strSQLFirst
                        UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, trans)
                    End If
                Next
            ElseIf strOperationType = "Not Allowed" Then
                strMsgIfPhyAuditExists = "Operation Not Allowed, because Physical Audit Exists."
                Return False
            End If
            Return True
        Catch ex As Exception
            SaleEffectUponInventory = False
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Returns "Not Allowed" when the latest closed physical inventory check for the shop falls on
    ''' or after either the stored invoice date or the new sale date. Otherwise, including when the
    ''' shop has no closed check, it returns "New Opperation". Example: a check closed on the 10th
    ''' blocks an invoice saved on the 12th that is being moved to the 9th, since 10 &gt;= 9.
    ''' </summary>
    Private Shared Function SalesValidations(ByRef trans As SqlTransaction, ByRef objSaleAndReturn As Model.SaleAndReturn, ByVal Invoice_Existing_date As Date) As String
        Dim strMsg As String
        strMsg = ""
        Dim strSQL As String
        Dim PhyInvDate As DateTime
        PhyInvDate = Nothing

        Dim Invoice_Now_Date As DateTime

        Invoice_Now_Date = objSaleAndReturn.SaleDateTime

        'check if physical quantity is already entered on this date or next date
        strSQL = "Select max(Check_Date) as Check_Date from tblPhysicalInventoryChecks WHERE Shop_ID = @ShopID AND Status = 'Close'"
        Dim objCheckDate As Object
        Using cmdCheckDate As New SqlCommand(strSQL, trans.Connection, trans)
            cmdCheckDate.CommandType = CommandType.Text
            cmdCheckDate.Parameters.Add(New SqlParameter("@ShopID", objSaleAndReturn.Shop.ShopID))
            objCheckDate = cmdCheckDate.ExecuteScalar()
        End Using
        ' MAX yields one row holding NULL, not an empty result, when no closed check exists;
        ' either null form means no audit blocks the sale.
        If IsNothing(objCheckDate) OrElse IsDBNull(objCheckDate) Then
            Return "New Opperation"
        End If
        PhyInvDate = objCheckDate
        If Not IsNothing(PhyInvDate.Date) Then
            ' Only the date parts are compared, so an audit and a sale on the same day count as a
            ' conflict.
            If PhyInvDate.Date >= Invoice_Existing_date.Date Or PhyInvDate.Date >= Invoice_Now_Date.Date Then
                strMsg = "Not Allowed"
                Return strMsg
            Else
                Return "New Opperation"
            End If
        End If
        Return "New Opperation"
    End Function

    ''' <summary>
    ''' Deletes the account postings of one record for a shop, and throws when the transaction date
    ''' is on or before the last closing date. Transaction_date defaults to Nothing, which is
    ''' DateTime.MinValue, and any closing date equals or exceeds that. Callers must therefore pass
    ''' the real date for the delete to go ahead.
    ''' </summary>
    Private Function DeleteTransaction(ByVal trans As SqlTransaction, ByVal AcRecordID As Long, _
                                      ByVal ShopID As Single, Optional ByVal Transaction_date As Date = Nothing) As Boolean


        Dim closeDate As DateTime

        ' The Shift_Type setting chooses the closing-date lookup: "Time" selects
        ' funGetLastClosingDate, and any other value selects GetLastClosingDate.
        If GetSystemConfigurationValue("Shift_Type") = "Time" Then
            closeDate = funGetLastClosingDate(ShopID, Nothing)
        Else
            closeDate = GetLastClosingDate(ShopID, Nothing)
        End If

        If IsDate(closeDate) Then
            If closeDate >= Transaction_date Then
                DeleteTransaction = False
                Throw New Exception("Action Failed. Transaction date is less than from last closing date.")
            End If
        End If

        Dim strSQL As String
        ' The statement is built with inline values because the same text is stored in the
        ' activity log below.
        strSQL = "delete from tblAccountTransactions where Account_record_id ='" & AcRecordID & _
                "' and  Shop_id ='" & ShopID & "'"
        Dim mylog As ActivityLog
        SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)
        'Build Log
        mylog = New ActivityLog
        ' A fresh log object carries only the shop, table, type and SQL, whereas the sale method
        ' reuses the invoice's ActivityLog.
        mylog.ShopID = ShopID
        mylog.TableName = "tblAccountTransactions"
        mylog.SQLType = "DELETE"
        mylog.SQL = strSQL
        UtilityDAL.BuildSQLLog(mylog, trans)
        Return True
    End Function

    ''' <summary>
    ''' Doubles every single quote so that a value can sit inside a quoted SQL literal in log text;
    ''' for example, A'B becomes A''B. Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function QuoteText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Looks up the account head whose field_name matches Ac_Name and returns the account_id from
    ''' the first matching row, or 0 when none matches. Appending "" turns a Nothing name into an
    ''' empty string before the query runs.
    ''' </summary>
    Private Function GetAccountID(ByVal Ac_Name) As Long
        Dim strSQL As String
        strSQL = "select account_id from tblDefAccountHeads where field_name = @FieldName"

        Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, _
                                                            CommandType.Text, strSQL, _
                                                            New SqlParameter() {New SqlParameter("@FieldName", CStr(Ac_Name & ""))})

            If dr.HasRows Then
                dr.Read()
                Return dr("account_id")
            Else
                Return 0
            End If
        End Using


    End Function

End Class
