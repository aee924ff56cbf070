Imports System.Data
Imports System.Data.SqlClient
Imports System.Management
Imports System.Windows.Forms
Imports Model
Imports Utility


Partial Public Class SaleAndReturnDAL


    ''' <summary>
    ''' Insert New SaleAndReturn into Database
    ''' </summary>
    Public Function Add(ByVal objSaleAndReturn As Model.SaleAndReturn, ByVal MyAction As Utility.EnumActions, ByRef strMsgIfPhyAuditExists As String, Optional ByVal Con_Str As String = "") As Boolean

        ' Cleared first so the caller never reads text left from an earlier call; the inventory
        ' step below may fill it through the ByRef parameter.
        strMsgIfPhyAuditExists = ""

        ' The default connection string is used unless Con_Str is non-empty, in which case it
        ' replaces the default before the connection opens.
        Dim sqlconnetion1 As New SqlConnection(SQLHelper.CON_STR)
        If Con_Str.Length > 0 Then sqlconnetion1.ConnectionString = Con_Str
        sqlconnetion1.Open()

        ' Every statement below, including the log writes, runs on this one transaction, so a
        ' sale's header, line items, account effect, log rows and holding cleanup are committed
        ' together or rolled back together.
        Dim objTrans As SqlTransaction = sqlconnetion1.BeginTransaction
        Try

            ' The two flags drive isCreditSale and isMixSale, which are written as 1 when set and
            ' as NULL otherwise. Credit sets isCreditSale and CashCredit sets isMixSale.
            ' CreditCard sets neither flag and keeps the card ID. Cash and Credit also zero
            ' CreditCardID, so credit_card_id is stored as NULL.
            Dim IsCreditSale As Boolean = False
            Dim IsMixSale As Boolean = False

            If objSaleAndReturn.TransactionType = EnumSaleTransactionType.Cash Then
                IsMixSale = False
                objSaleAndReturn.CreditCard.CreditCardID = 0

            ElseIf objSaleAndReturn.TransactionType = EnumSaleTransactionType.CreditCard Then
                IsCreditSale = False
                IsMixSale = False

            ElseIf objSaleAndReturn.TransactionType = EnumSaleTransactionType.Credit Then
                IsCreditSale = True
                IsMixSale = False
                objSaleAndReturn.CreditCard.CreditCardID = 0

            ElseIf objSaleAndReturn.TransactionType = EnumSaleTransactionType.CashCredit Then
                IsCreditSale = False
                IsMixSale = True

            End If

            ' The inventory effect runs before anything touches tblSales. When it returns False,
            ' the transaction is rolled back and False is returned. It receives
            ' strMsgIfPhyAuditExists by reference, so any message it sets reaches the caller.
            If SaleEffectUponInventory(objTrans, objSaleAndReturn, MyAction, strMsgIfPhyAuditExists) Then

                Dim SQLstring As String
                Dim NewAddedSaleID As Long
                Dim InvoiceYearCode As String

                ' A positive SaleID marks a sale that already exists. Its header is rewritten only
                ' for Update, and for Delete the header stays as it is until the final delete
                ' below. A SaleID of zero or less always takes the insert branch, whatever
                ' MyAction is.
                If objSaleAndReturn.SaleID > 0 Then
                    If MyAction = EnumActions.Update Then

                        ' Zero IDs for member, card and employee become SQL Null. Cash_amt is
                        ' NetTotal for Cash, CashAmount for CashCredit and 0 otherwise. The date
                        ' uses a 12-hour clock with AM/PM and unpadded minutes, so 14:05:09 is
                        ' written as "02:5:09 PM". Text values have each apostrophe doubled.
                        SQLstring = "" & "UPDATE tblSales SET  member_id = " & IIf(objSaleAndReturn.Customer.MemberID = 0, "Null", objSaleAndReturn.Customer.MemberID) & ", " & " Cust_name ='" & objSaleAndReturn.Customer.MemberName.Replace("'", "''") & "', " & " sale_date ='" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:m:ss tt") & "', " & " credit_card_id =" & IIf(objSaleAndReturn.CreditCard.CreditCardID = 0, "Null", objSaleAndReturn.CreditCard.CreditCardID) & ", " & " User_id =" & objSaleAndReturn.UserInfo.UserID & ", " & " adjustment_amount =" & objSaleAndReturn.AdjustmentAmount & ", " & " GT_amount =" & objSaleAndReturn.GrossTotal & ", " & " Mark_discount =" & objSaleAndReturn.MarketingDiscount & ", " & " NT_amount =" & objSaleAndReturn.NetTotal & ", " & " Adjustment_comments =N'" & objSaleAndReturn.Comments.Trim().Replace("'", "''") & "', " & " pos_Code ='" & objSaleAndReturn.UserInfo.POSCode & "', " & " sale_ref_no =Null, " & " employee_id =" & IIf(objSaleAndReturn.Employee.ShopEmployeeID = 0, "Null", objSaleAndReturn.Employee.ShopEmployeeID) & " , " & " cust_cash =" & objSaleAndReturn.CashAmount & ", " & " cust_bal =" & objSaleAndReturn.BalanceAmount & ", " & " isCreditSale =" & IIf(IsCreditSale, 1, "NULL") & ", " & " invoice_type =" & IIf(objSaleAndReturn.AllowCutPieceDiscount, "'True'", "NULL") & ", " & " isMixSale =" & IIf(IsMixSale, 1, "NULL") & ", " & " Cash_amt =" & IIf(objSaleAndReturn.TransactionType = EnumSaleTransactionType.Cash, objSaleAndReturn.NetTotal, IIf(objSaleAndReturn.TransactionType = EnumSaleTransactionType.CashCredit, objSaleAndReturn.CashAmount, 0)) & ", " & " Card_amt =" & objSaleAndReturn.CreditCardAmount & ", " & " vat = " & objSaleAndReturn.VATAmount & ", " & " MemberShopID = " & objSaleAndReturn.CustomerShopID & "" & " WHERE shop_id = '" & objSaleAndReturn.Shop.ShopID & "' AND Sale_ID = '" & objSaleAndReturn.SaleID & "' "

                        SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, SQLstring, Nothing, 0)

                        ' The header update is recorded in the SQL log through the shared
                        ' ActivityLog object, whose fields are overwritten before each BuildSQLLog
                        ' call.
                        objSaleAndReturn.ActivityLog.SQLType = "UPDATE"
                        objSaleAndReturn.ActivityLog.TableName = "tblSales"
                        objSaleAndReturn.ActivityLog.SQL = SQLstring
                        UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, objTrans)

                    End If

                Else

                    ' Concatenating with "" yields a string even when the configured value is
                    ' empty. An empty code falls back to "00", which the SELECT below compares
                    ' against the first two digits of sale_id.
                    InvoiceYearCode = "" + GetSystemConfigurationValue("InvoiceYearCode").ToString()

                    If InvoiceYearCode = "" Then
                        InvoiceYearCode = "00"
                    End If

                    ' The INSERT takes its sale_id from GetNewSaleID. The trailing SELECT then
                    ' returns the highest sale_id for the shop whose value, left-padded with zeros
                    ' to 9 digits, starts with InvoiceYearCode. For example, sale_id 241000123
                    ' gives "24", and 1234567 pads to "001234567" and gives "00".
                    SQLstring = "" & "INSERT INTO tblSales (sale_id, shop_id, member_id, sale_date, credit_card_id, " & " User_id, adjustment_amount, GT_amount, Mark_discount, NT_amount, Adjustment_comments, " & " pos_Code, sale_ref_no, employee_id , cust_cash, cust_bal, " & " isCreditSale, invoice_type, isMixSale, Cash_amt, Card_amt, vat, MemberShopID, cust_name, " & " external_ref_Type, external_ref_id" & ") " & " values (" & GetNewSaleID(objSaleAndReturn.Shop.ShopID, objTrans) & ",'" & objSaleAndReturn.Shop.ShopID & "'," & IIf(objSaleAndReturn.Customer.MemberID = 0, "Null", objSaleAndReturn.Customer.MemberID) & ", '" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:m:ss tt") & "' ," & IIf(objSaleAndReturn.CreditCard.CreditCardID = 0, "Null", objSaleAndReturn.CreditCard.CreditCardID) & ", " & " " & objSaleAndReturn.UserInfo.UserID & "," & objSaleAndReturn.AdjustmentAmount & ", " & objSaleAndReturn.GrossTotal & ", " & objSaleAndReturn.MarketingDiscount & ", " & objSaleAndReturn.NetTotal & ", N'" & objSaleAndReturn.Comments.Trim().Replace("'", "''") & "', " & " '" & objSaleAndReturn.UserInfo.POSCode & "', Null, " & IIf(objSaleAndReturn.Employee.ShopEmployeeID = 0, "Null", objSaleAndReturn.Employee.ShopEmployeeID) & "," & objSaleAndReturn.CashAmount & "," & objSaleAndReturn.BalanceAmount & ", " & " " & IIf(IsCreditSale, 1, "NULL") & " , " & IIf(objSaleAndReturn.AllowCutPieceDiscount, "'True'", "NULL") & ", " & IIf(IsMixSale, 1, "NULL") & "," & IIf(objSaleAndReturn.TransactionType = EnumSaleTransactionType.Cash, objSaleAndReturn.NetTotal, IIf(objSaleAndReturn.TransactionType = EnumSaleTransactionType.CashCredit, objSaleAndReturn.CashAmount, 0)) & "," & objSaleAndReturn.CreditCardAmount & "," & objSaleAndReturn.VATAmount & ",'" & objSaleAndReturn.CustomerShopID & "','" & objSaleAndReturn.Customer.MemberName.Replace("'", "''") & "' , " & " " & IIf(objSaleAndReturn.ExternalRefType.Trim = "", "NULL", "'" + objSaleAndReturn.ExternalRefType.Trim.Replace("'", "''") + "'") & " , " & IIf(objSaleAndReturn.ExternalRefID.Trim = "", "NULL", "'" + objSaleAndReturn.ExternalRefID.Trim.Replace("'", "''") + "'") & " ) " & " Select max(sale_id) as NewSaleID from tblSales WHERE Shop_id = " & objSaleAndReturn.Shop.ShopID & " AND left(left('000000000',9-len(sale_id)) + convert(varchar(9),sale_id),2) = '" & InvoiceYearCode & "' "

                    ' SaleID is replaced by the value from that trailing SELECT, and every later
                    ' statement in this call keys on it.
                    objSaleAndReturn.SaleID = Convert.ToInt32(SQLHelper.ExecuteScaler(objTrans, CommandType.Text, SQLstring, Nothing))

                    ' @@IDENTITY returns the last identity value generated on this connection
                    ' within any scope. That value becomes the Invoice_No in the statement built
                    ' next.
                    NewAddedSaleID = Convert.ToInt64(SQLHelper.ExecuteScaler(objTrans, CommandType.Text, " Select @@IDENTITY", Nothing))

                    ' This second INSERT text repeats the header values with Invoice_No set to the
                    ' identity value. Here it is only handed to BuildSQLLog and is not executed.
                    SQLstring = "" & "INSERT INTO tblSales (sale_id, shop_id, member_id, sale_date, credit_card_id, " & " User_id, adjustment_amount, GT_amount, Mark_discount, NT_amount, Adjustment_comments, " & " pos_Code, sale_ref_no, employee_id , cust_cash, cust_bal, " & " isCreditSale, invoice_type, isMixSale, Cash_amt, Card_amt, vat, MemberShopID, cust_name, " & " external_ref_Type, external_ref_id,Invoice_No" & ") " & " values (" & objSaleAndReturn.SaleID & ",'" & objSaleAndReturn.Shop.ShopID & "'," & IIf(objSaleAndReturn.Customer.MemberID = 0, "Null", objSaleAndReturn.Customer.MemberID) & ", '" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:m:ss tt") & "' ," & IIf(objSaleAndReturn.CreditCard.CreditCardID = 0, "Null", objSaleAndReturn.CreditCard.CreditCardID) & ", " & " " & objSaleAndReturn.UserInfo.UserID & "," & objSaleAndReturn.AdjustmentAmount & ", " & objSaleAndReturn.GrossTotal & ", " & objSaleAndReturn.MarketingDiscount & ", " & objSaleAndReturn.NetTotal & ", N'" & objSaleAndReturn.Comments.Trim().Replace("'", "''") & "', " & " '" & objSaleAndReturn.UserInfo.POSCode & "', Null, " & IIf(objSaleAndReturn.Employee.ShopEmployeeID = 0, "Null", objSaleAndReturn.Employee.ShopEmployeeID) & "," & objSaleAndReturn.CashAmount & "," & objSaleAndReturn.BalanceAmount & ", " & " " & IIf(IsCreditSale, 1, "NULL") & " , " & IIf(objSaleAndReturn.AllowCutPieceDiscount, "'True'", "NULL") & ", " & IIf(IsMixSale, 1, "NULL") & "," & IIf(objSaleAndReturn.TransactionType = EnumSaleTransactionType.Cash, objSaleAndReturn.NetTotal, IIf(objSaleAndReturn.TransactionType = EnumSaleTransactionType.CashCredit, objSaleAndReturn.CashAmount, 0)) & "," & objSaleAndReturn.CreditCardAmount & "," & objSaleAndReturn.VATAmount & ",'" & objSaleAndReturn.CustomerShopID & "','" & objSaleAndReturn.Customer.MemberName.Replace("'", "''") & "' , " & " " & IIf(objSaleAndReturn.ExternalRefType.Trim = "", "NULL", "'" + objSaleAndReturn.ExternalRefType.Trim.Replace("'", "''") + "'") & " , " & IIf(objSaleAndReturn.ExternalRefID.Trim = "", "NULL", "'" + objSaleAndReturn.ExternalRefID.Trim.Replace("'", "''") + "'") & "," & NewAddedSaleID & " ) "

                    objSaleAndReturn.ActivityLog.SQLType = "INSERT"
                    objSaleAndReturn.ActivityLog.TableName = "tblSales"
                    objSaleAndReturn.ActivityLog.SQL = SQLstring
                    UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, objTrans)

                End If

                ' For Delete, all of the sale's line items are removed here, before the account
                ' effect and the header delete run, so child rows go first.
                If MyAction = EnumActions.Delete Then
                    SQLstring = "delete from tblSalesLineItems " & _
                     " where Shop_id ='" & objSaleAndReturn.Shop.ShopID & "' and sale_id ='" & objSaleAndReturn.SaleID & "'"
                    SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, SQLstring, Nothing, 0)

                    objSaleAndReturn.ActivityLog.SQLType = "DELETE"
                    objSaleAndReturn.ActivityLog.TableName = "tblSalesLineItem"
                    objSaleAndReturn.ActivityLog.SQL = SQLstring
                    UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, objTrans)

                ElseIf MyAction = EnumActions.Save Or MyAction = EnumActions.Update Then
                    ' The list starts with "0" so the NOT IN clause is never empty. For existing
                    ' items with IDs 15 and 22 plus one new item with ID 0, it becomes "0,15,22".
                    ' Rows of this sale whose IDs are not listed are deleted, which drops items
                    ' removed from the sale.
                    Dim DetailIDs As String = "0"
                    For Each objSaleItem In objSaleAndReturn.ListOfSaleItems

                        If Val(objSaleItem.SaleDetailID) > 0 Then
                            DetailIDs += "," & objSaleItem.SaleDetailID
                        End If
                    Next
                    SQLstring = "delete from tblSalesLineItems " & _
                                            " where Shop_id ='" & objSaleAndReturn.Shop.ShopID & "' and sale_id ='" & objSaleAndReturn.SaleID & "'" & " and sale_line_Item_ID Not IN (" & DetailIDs & ")"
                    SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, SQLstring, Nothing, 0)
                    objSaleAndReturn.ActivityLog.SQLType = "DELETE"
                    objSaleAndReturn.ActivityLog.TableName = "tblSalesLineItem"
                    objSaleAndReturn.ActivityLog.SQL = SQLstring
                    UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, objTrans)

                    Dim LineUnitDiscount As Double = 0
                    For Each objSaleItem In objSaleAndReturn.ListOfSaleItems

                        ' An item with a positive SaleDetailID updates its existing row, matched
                        ' by ID and shop. Any other item is inserted as a new row. In both cases
                        ' is_return_item is 1 when Qty is negative and 0 otherwise.
                        If objSaleItem.SaleDetailID > 0 Then
                            SQLstring = "" & "Update tblSalesLineItems Set " & "  product_item_id = '" & objSaleItem.ProductItemID & "', " & " unit_price = '" & objSaleItem.RetailPrice & "', " & " Taged_price = '" & objSaleItem.TaggedPrice & "', " & " discount_id = " & IIf(objSaleItem.ProductDiscountID = 0, "NULL", objSaleItem.ProductDiscountID) & ", " & " product_discount_amount = '" & objSaleItem.ProductUnitDiscount & "', " & " mem_discount_amount = '" & objSaleItem.CustomerDiscountPerUnit & "', " & " qty = '" & objSaleItem.Qty & "', " & " is_return_item = '" & IIf(objSaleItem.Qty < 0, 1, 0) & "', " & " avg_cost = " & objSaleItem.AvgCost & " , " & " product_adj_Discount = " & objSaleItem.AdjustmentOnProduct & "," & " product_mkt_Discount = " & objSaleItem.MarketingDiscountOnProduct & ", " & " pro_vat = " & objSaleItem.VATValue & ", " & " product_batch_no=N'" & objSaleItem.ProductBatchNo.Trim().Replace("'", "''") & "', " & " pro_weight=" & objSaleItem.Con_Factor & "" & " WHERE sale_line_Item_ID = '" & objSaleItem.SaleDetailID & "'" & " AND Shop_ID = '" & objSaleAndReturn.Shop.ShopID & "'"


                            SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, SQLstring, Nothing, 0)

                            objSaleAndReturn.ActivityLog.SQLType = "UPDATE"
                            objSaleAndReturn.ActivityLog.TableName = "tblSalesLineItems"
                            objSaleAndReturn.ActivityLog.SQL = SQLstring
                            UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, objTrans)
                        Else
                            ' SCOPE_IDENTITY in the same batch returns the new sale_line_item_id
                            ' generated by this insert.
                            SQLstring = "" & "insert into tblSalesLineItems(shop_id, sale_id, product_item_id, unit_price, taged_price, " & "discount_id, product_discount_amount, mem_discount_amount, qty," & " is_return_item, avg_cost, product_adj_Discount, product_mkt_Discount, pro_vat,product_batch_no, pro_weight " & ") " & " values ('" & objSaleAndReturn.Shop.ShopID & "','" & objSaleAndReturn.SaleID & "','" & objSaleItem.ProductItemID & "','" & objSaleItem.RetailPrice & "','" & objSaleItem.TaggedPrice & "'," & IIf(objSaleItem.ProductDiscountID = 0, "NULL", objSaleItem.ProductDiscountID) & ",'" & objSaleItem.ProductUnitDiscount & "','" & objSaleItem.CustomerDiscountPerUnit & "','" & objSaleItem.Qty & "','" & IIf(objSaleItem.Qty < 0, 1, 0) & "'," & objSaleItem.AvgCost & "," & objSaleItem.AdjustmentOnProduct & "," & objSaleItem.MarketingDiscountOnProduct & "," & objSaleItem.VATValue & ",N'" & objSaleItem.ProductBatchNo.Trim().Replace("'", "''") & "'," & objSaleItem.Con_Factor & ")" & " Select SCOPE_IDENTITY()"

                            Dim saleLineItemID As Long = Convert.ToInt64(SQLHelper.ExecuteScaler(objTrans, CommandType.Text, SQLstring, Nothing))

                            ' This text repeats the insert with the generated sale_line_item_id
                            ' included. It is used only as the logged SQL and is not executed.
                            SQLstring = "" & "insert into tblSalesLineItems(sale_line_item_id , shop_id, sale_id, product_item_id, unit_price, taged_price, " & "discount_id, product_discount_amount, mem_discount_amount, qty," & " is_return_item, avg_cost, product_adj_Discount, product_mkt_Discount, pro_vat,product_batch_no, pro_weight " & ") " & " values (" & saleLineItemID & ", '" & objSaleAndReturn.Shop.ShopID & "','" & objSaleAndReturn.SaleID & "','" & objSaleItem.ProductItemID & "','" & objSaleItem.RetailPrice & "','" & objSaleItem.TaggedPrice & "'," & IIf(objSaleItem.ProductDiscountID = 0, "NULL", objSaleItem.ProductDiscountID) & ",'" & objSaleItem.ProductUnitDiscount & "','" & objSaleItem.CustomerDiscountPerUnit & "','" & objSaleItem.Qty & "','" & IIf(objSaleItem.Qty < 0, 1, 0) & "'," & objSaleItem.AvgCost & "," & objSaleItem.AdjustmentOnProduct & "," & objSaleItem.MarketingDiscountOnProduct & "," & objSaleItem.VATValue & ",N'" & objSaleItem.ProductBatchNo.Trim().Replace("'", "''") & "'," & objSaleItem.Con_Factor & ")"

                            objSaleAndReturn.ActivityLog.SQLType = "INSERT"
                            objSaleAndReturn.ActivityLog.TableName = "tblSalesLineItems"
                            objSaleAndReturn.ActivityLog.SQL = SQLstring
                            UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, objTrans)

                        End If

                    Next

                End If
                ' The sale-and-return account effect runs after the line items are written and
                ' before any header delete. On failure the message is cleared and the exception is
                ' rethrown, so the outer handlers roll back the whole transaction.
                Try
                    SaveSnRAcEffect(objTrans, objSaleAndReturn, MyAction)
                Catch ex As Exception
                    strMsgIfPhyAuditExists = ""
                    Throw ex
                End Try


                ' For Delete, the header row is removed last, after its line items and the account
                ' effect.
                If MyAction = EnumActions.Delete Then
                    SQLstring = "delete from tblSales " & _
                     " where Shop_id ='" & objSaleAndReturn.Shop.ShopID & "' and sale_id ='" & objSaleAndReturn.SaleID & "'"
                    SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, SQLstring, Nothing, 0)

                    objSaleAndReturn.ActivityLog.SQLType = "DELETE"
                    objSaleAndReturn.ActivityLog.TableName = "tblSales"
                    objSaleAndReturn.ActivityLog.SQL = SQLstring
                    UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, objTrans)

                ElseIf MyAction = EnumActions.Save Then

                End If

                ' When the sale came from a held sale, the held line items are deleted first and
                ' then the held header, inside the same transaction as the final sale.
                If objSaleAndReturn.HoldingSaleID > 0 Then

                    SQLstring = "delete from tblSalesLineItemsHolding " & _
                                                        " where Shop_id ='" & objSaleAndReturn.Shop.ShopID & "' and sale_id ='" & objSaleAndReturn.HoldingSaleID & "'"
                    SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, SQLstring, Nothing, 0)

                    SQLstring = "Delete From tblSalesHolding " & " where shop_id ='" & objSaleAndReturn.Shop.ShopID & "' and sale_id ='" & objSaleAndReturn.HoldingSaleID & "'"
                    SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, SQLstring, Nothing, 0)

                End If

                ' FormAction records which of Save, Update or Delete was requested. Any other
                ' action leaves the previous value in place.
                If MyAction = EnumActions.Save Then
                    objSaleAndReturn.ActivityLog.FormAction = "Save"
                ElseIf MyAction = EnumActions.Update Then
                    objSaleAndReturn.ActivityLog.FormAction = "Update"
                ElseIf MyAction = EnumActions.Delete Then
                    objSaleAndReturn.ActivityLog.FormAction = "Delete"
                End If

                ' The activity log is keyed by the final SaleID, which for a new sale is the value
                ' returned by the insert's SELECT.
                objSaleAndReturn.ActivityLog.LogRef = objSaleAndReturn.SaleID
                objSaleAndReturn.ActivityLog.RefType = "Sale ID"
                UtilityDAL.BuildActivityLog(objSaleAndReturn.ActivityLog, objTrans)

                ' Committing here is the only path that returns True.
                objTrans.Commit()
                Return True
            Else
                objTrans.Rollback()
                Return False
            End If
        Catch ex As SqlException
            ' Both handlers roll back and rethrow, so the caller sees the original exception and
            ' nothing stays half written.
            objTrans.Rollback()
            Throw ex
        Catch ex As Exception
            objTrans.Rollback()
            Throw ex
        Finally
            ' The connection is closed on every path, including after a rollback.
            sqlconnetion1.Close()
        End Try
    End Function


End Class
