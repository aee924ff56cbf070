Imports System.Data.SqlClient
Imports Model
Imports Utility
Imports Utility.Utility
Partial Public Class NonPaymentTillDAL

#Region " Add "
    ''' <summary>
    ''' Saves, updates or deletes a non-payment-till sale and its line items in one transaction.
    ''' strMsgIfPhyAuditExists is cleared and passed to SaleEffectUponInventory. If that call
    ''' returns False, nothing is written, the transaction rolls back and False is returned. Any
    ''' exception rolls back and is rethrown, and the connection is closed in every case.
    ''' </summary>
    Function Add(ByVal objSaleAndReturn As Model.SaleAndReturn, ByVal MyAction As Utility.Utility.EnumActions, ByRef strMsgIfPhyAuditExists As String) As Boolean
        strMsgIfPhyAuditExists = ""
        Dim cn As New SqlConnection(SQLHelper.CON_STR)
        cn.Open()
        Dim trn As SqlTransaction = cn.BeginTransaction()
        Try
            Dim strSQL As String
            Dim newSaleID As Long
            Dim lngNew_SaleID As Long
            Dim dblProductCostPrice As Double

            Dim intItemReturnCount As Long
            Dim strListOfItemsNotReturned As String


            'Check if a credit sale and cash Sale
            Dim isCreditSale As Boolean = False
            Dim isMixSale As Boolean = False
            ' Cash and Credit clear the credit card id so it is stored as Null. Credit sets
            ' isCreditSale and CashCredit sets isMixSale, while CreditCard keeps the card with
            ' both flags False. Any other type also leaves both flags False.
            If objSaleAndReturn.TransactionType = EnumSaleTransactionType.Cash Then
                isMixSale = False
                objSaleAndReturn.CreditCard.CreditCardID = Nothing
            ElseIf objSaleAndReturn.TransactionType = EnumSaleTransactionType.CreditCard Then
                isCreditSale = False
                isMixSale = False
            ElseIf objSaleAndReturn.TransactionType = EnumSaleTransactionType.Credit Then
                isCreditSale = True
                isMixSale = False
                objSaleAndReturn.CreditCard.CreditCardID = Nothing
            ElseIf objSaleAndReturn.TransactionType = EnumSaleTransactionType.CashCredit Then
                isCreditSale = False
                isMixSale = True
            End If


            ' The inventory effect runs first; sale rows are touched only when it returns True.
            If SaleEffectUponInventory(trn, objSaleAndReturn, MyAction, strMsgIfPhyAuditExists) Then
                ' A positive SaleID marks an existing sale. Only Update rewrites its header; Save
                ' and Delete of an existing sale leave the header to the line and delete steps
                ' below.
                If (objSaleAndReturn.SaleID > 0) Then
                    If MyAction = EnumActions.Update Then
                        ' Zero member, card and employee ids become Null, the two flags become 1
                        ' or NULL, and invoice_type is 'True' only for cut-piece discount.
                        ' Cash_amt is NetTotal for Cash, CashAmount for CashCredit and 0
                        ' otherwise. For example, a CashCredit sale with NetTotal 100, CashAmount
                        ' 60 and card 40 stores Cash_amt 60 and Card_amt 40.
                        strSQL = "UPDATE tblSalesNPTill SET  " _
                                & "member_id = " & IIf(objSaleAndReturn.Customer.MemberID = 0, "Null", objSaleAndReturn.Customer.MemberID) & ", " _
                                & " Cust_name ='" & objSaleAndReturn.Customer.MemberName.Replace("'", "''") & "', " _
                                & " sale_date ='" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:m:ss tt") & "', " _
                                & " credit_card_id =" & IIf(objSaleAndReturn.CreditCard.CreditCardID = 0, "Null", objSaleAndReturn.CreditCard.CreditCardID) & ", " _
                                & " User_id =" & objSaleAndReturn.UserInfo.UserID & ", " _
                                & " adjustment_amount =" & objSaleAndReturn.AdjustmentAmount & ", " _
                                & " GT_amount =" & objSaleAndReturn.GrossTotal & ", " _
                                & " Mark_discount =" & objSaleAndReturn.MarketingDiscount & ", " _
                                & " NT_amount =" & objSaleAndReturn.NetTotal & ", " _
                                & " Adjustment_comments =N'" & objSaleAndReturn.Comments.Trim.Replace("'", "''") & "', " _
                                & " pos_Code ='" & Replace(objSaleAndReturn.UserInfo.POSCode, "'", "''") & "', " _
                                & " sale_ref_no =Null, " _
                                & " employee_id =" & IIf(objSaleAndReturn.Employee.ShopEmployeeID = 0, "Null", objSaleAndReturn.Employee.ShopEmployeeID) & " , " _
                                & " cust_cash =" & objSaleAndReturn.CashAmount & ", " _
                                & " cust_bal =" & objSaleAndReturn.BalanceAmount & ", " _
                                & " isCreditSale =" & IIf(isCreditSale, 1, "NULL") & ", " _
                                & " invoice_type =" & IIf(objSaleAndReturn.AllowCutPieceDiscount, "'True'", "NULL") & ", " _
                                & " isMixSale =" & IIf(isMixSale, 1, "NULL") & ", " _
                                & " Cash_amt =" & IIf(objSaleAndReturn.TransactionType = EnumSaleTransactionType.Cash, objSaleAndReturn.NetTotal, IIf(objSaleAndReturn.TransactionType = EnumSaleTransactionType.CashCredit, objSaleAndReturn.CashAmount, 0)) & ", " _
                                & " Card_amt =" & objSaleAndReturn.CreditCardAmount & ", " _
                                & " vat = " & objSaleAndReturn.VATAmount & ", " _
                                & " MemberShopID = " & objSaleAndReturn.CustomerShopID & "" _
                                & " WHERE shop_id = '" & objSaleAndReturn.Shop.ShopID & "' AND Sale_ID = '" & objSaleAndReturn.SaleID & "' "
                        Dim result As Integer = SQLHelper.ExecuteNonQuery(trn, CommandType.Text, strSQL, Nothing)
                        objSaleAndReturn.ActivityLog.SQLType = "UPDATE"
                        objSaleAndReturn.ActivityLog.TableName = "tblSales"
                        objSaleAndReturn.ActivityLog.SQL = strSQL
                        UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, trn)
                    End If

                Else
                    ' When InvoiceYearCode is empty, "00" is used as the year prefix for finding
                    ' the new sale id.
                    Dim currentYear As String = "" & Utility.Utility.GetSystemConfigurationValue("InvoiceYearCode").ToString()
                    If currentYear = "" Then currentYear = "00"
                    ' The id comes from GetNewSaleID. After the insert, the same batch returns the
                    ' highest sale_id of the shop whose first two digits, after left-padding to
                    ' nine digits with zeros, equal the year code. For example, 240000123 gives
                    ' "24", while 2400123 pads to "002400123" and gives "00".
                    strSQL = "INSERT INTO tblSalesNPTill (sale_id, shop_id, member_id, sale_date, credit_card_id, " _
                                & " User_id, adjustment_amount, GT_amount, Mark_discount, NT_amount, Adjustment_comments, " _
                                & " pos_Code, sale_ref_no, employee_id , cust_cash, cust_bal, " _
                                & " isCreditSale, invoice_type, isMixSale, Cash_amt, Card_amt, vat, MemberShopID, cust_name) " _
                                & " values (" & GetNewSaleID(objSaleAndReturn.Shop.ShopID, trn) & ",'" & objSaleAndReturn.Shop.ShopID & "'," _
                                & IIf(objSaleAndReturn.Customer.MemberID = 0, "Null", objSaleAndReturn.Customer.MemberID) & ", '" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:m:ss tt") & "' ," _
                                & IIf(objSaleAndReturn.CreditCard.CreditCardID = 0, "Null", objSaleAndReturn.CreditCard.CreditCardID) & ", " & " " & objSaleAndReturn.UserInfo.UserID & "," & objSaleAndReturn.AdjustmentAmount & ", " & objSaleAndReturn.GrossTotal & ", " & objSaleAndReturn.MarketingDiscount & ", " & objSaleAndReturn.NetTotal & ", N'" & objSaleAndReturn.Comments.Trim.Replace("'", "''") & "', " _
                                & " '" & Replace(objSaleAndReturn.UserInfo.POSCode, "'", "''") & "', Null, " _
                                & IIf(objSaleAndReturn.Employee.ShopEmployeeID = 0, "Null", objSaleAndReturn.Employee.ShopEmployeeID) & "," & objSaleAndReturn.CashAmount & "," & objSaleAndReturn.BalanceAmount & ", " & " " _
                                & IIf(isCreditSale, 1, "NULL") & " , " _
                                & IIf(objSaleAndReturn.AllowCutPieceDiscount, "'True'", "NULL") & ", " & IIf(isMixSale, 1, "NULL") & "," & IIf(objSaleAndReturn.TransactionType = EnumSaleTransactionType.Cash, objSaleAndReturn.NetTotal, IIf(objSaleAndReturn.TransactionType = EnumSaleTransactionType.CashCredit, objSaleAndReturn.CashAmount, 0)) & "," & objSaleAndReturn.CreditCardAmount & "," & objSaleAndReturn.VATAmount & ",'" & objSaleAndReturn.CustomerShopID & "','" & objSaleAndReturn.Customer.MemberName.Replace("'", "''") & "') " _
                                & " Select max(sale_id) as NewSaleID from tblSalesNPTill WHERE Shop_id = " & objSaleAndReturn.Shop.ShopID & " AND left(left('000000000',9-len(sale_id)) + convert(varchar(9),sale_id),2) = '" & currentYear & "' "
                    ' The returned maximum becomes the sale's id, which the line-item statements
                    ' below depend on.
                    objSaleAndReturn.SaleID = SQLHelper.ExecuteScaler(trn, CommandType.Text, strSQL, Nothing)
                    objSaleAndReturn.ActivityLog.SQLType = "INSERT"
                    objSaleAndReturn.ActivityLog.TableName = "tblSales"
                    objSaleAndReturn.ActivityLog.SQL = strSQL
                    UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, trn)

                End If


                ' On delete, all line items of the sale are removed first; the header follows
                ' further down.
                If MyAction = EnumActions.Delete Then
                    strSQL = "delete from tblSalesLineItemsNPTill  where Shop_id ='" & objSaleAndReturn.Shop.ShopID & "' and sale_id ='" & objSaleAndReturn.SaleID & "'"
                    lngNew_SaleID = 0
                    SQLHelper.ExecuteNonQuery(trn, CommandType.Text, strSQL, Nothing, lngNew_SaleID)
                    lngNew_SaleID = Nothing
                    objSaleAndReturn.ActivityLog.SQLType = "DELETE"
                    objSaleAndReturn.ActivityLog.TableName = "tblSalesLineItem"
                    objSaleAndReturn.ActivityLog.SQL = strSQL
                    UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, trn)

                ElseIf MyAction = EnumActions.Save Or MyAction = EnumActions.Update Then
                    ' The keep-list starts with "0" so the NOT IN list is never empty. For
                    ' example, lines with detail ids 15 and 18 plus one new line give "0,15,18",
                    ' and any stored line outside that list is deleted as removed from the sale.
                    strListOfItemsNotReturned = "0"
                    For Each p As Model.SaleAndReturnItems In objSaleAndReturn.ListOfSaleItems
                        If Val(p.SaleDetailID) > 0 Then
                            strListOfItemsNotReturned = strListOfItemsNotReturned & "," & p.SaleDetailID
                        End If
                    Next
                    strSQL = "delete from tblSalesLineItemsNPTill  where Shop_id ='" & objSaleAndReturn.Shop.ShopID & "' and sale_id ='" & objSaleAndReturn.SaleID & "' and sale_line_Item_ID Not IN (" & strListOfItemsNotReturned & ")"
                    intItemReturnCount = 0
                    SQLHelper.ExecuteNonQuery(trn, CommandType.Text, strSQL, Nothing, intItemReturnCount)
                    intItemReturnCount = Nothing
                    objSaleAndReturn.ActivityLog.SQLType = "DELETE"
                    objSaleAndReturn.ActivityLog.TableName = "tblSalesLineItem"
                    objSaleAndReturn.ActivityLog.SQL = strSQL
                    UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, trn)
                    dblProductCostPrice = Nothing
                    For Each p As Model.SaleAndReturnItems In objSaleAndReturn.ListOfSaleItems
                        ' Each line's avg_cost comes from GetProductCostPrice for the product at
                        ' its retail price, looked up fresh on every save or update.
                        dblProductCostPrice = GetProductCostPrice(p.ProductItemID, p.RetailPrice, "")
                        ' Lines with a detail id are updated in place by id and shop; lines
                        ' without one are inserted under the sale id. A negative Qty sets
                        ' is_return_item to 1.
                        If p.SaleDetailID > 0 Then
                            strSQL = "Update tblSalesLineItemsNPTill Set  " _
                                            & " product_item_id = '" & p.ProductItemID & "', " _
                                            & " unit_price = '" & p.RetailPrice & "', " _
                                            & " discount_id = " & IIf(p.ProductDiscountID = Nothing, "NULL", p.ProductDiscountID) & ", " _
                                            & " product_discount_amount = '" & p.ProductUnitDiscount & "', " _
                                            & " mem_discount_amount = '" & p.CustomerDiscountPerUnit & "', " _
                                            & " qty = '" & p.Qty & "', " _
                                            & " is_return_item = '" & IIf(p.Qty < 0, 1, 0) & "', " _
                                            & " avg_cost = " & dblProductCostPrice & " , " _
                                            & " product_adj_Discount = " & p.AdjustmentOnProduct & "," _
                                            & " product_mkt_Discount = " & p.MarketingDiscountOnProduct & ", " _
                                            & " pro_vat = " & p.VATValue & "," _
                                            & " product_batch_no = '" & Replace(p.ProductBatchNo, "'", "''") & "'," _
                                            & " pro_weight = " & p.Con_Factor _
                                            & " WHERE sale_line_Item_ID = '" & p.SaleDetailID & "'" _
                                            & " AND Shop_ID = '" & objSaleAndReturn.Shop.ShopID & "'"
                            SQLHelper.ExecuteNonQuery(trn, CommandType.Text, strSQL, Nothing)
                        Else
                            strSQL = "insert into tblSalesLineItemsNPTill(shop_id, sale_id, product_item_id, unit_price, discount_id, product_discount_amount, mem_discount_amount, qty, is_return_item, avg_cost, product_adj_Discount, product_mkt_Discount, pro_vat,product_batch_no,pro_weight ) " _
                                            & " values ('" & objSaleAndReturn.Shop.ShopID & "','" & objSaleAndReturn.SaleID & "','" & p.ProductItemID & "','" & p.RetailPrice & "'," & IIf(p.ProductDiscountID = Nothing, "NULL", p.ProductDiscountID) & ",'" & p.ProductUnitDiscount & "','" & p.CustomerDiscountPerUnit & "','" & p.Qty & "','" & IIf(p.Qty < 0, 1, 0) & "'," & dblProductCostPrice & "," & p.AdjustmentOnProduct & "," & p.MarketingDiscountOnProduct & "," & p.VATValue & ",'" & Replace(p.ProductBatchNo, "'", "''") & "'," & p.Con_Factor & ")"
                            SQLHelper.ExecuteNonQuery(trn, CommandType.Text, strSQL, Nothing)
                        End If
                    Next
                End If
                ' The header is deleted only after its line items, in the same transaction.
                If MyAction = EnumActions.Delete Then
                    strSQL = "delete from tblSalesNPTill  where Shop_id ='" & objSaleAndReturn.Shop.ShopID & "' and sale_id ='" & objSaleAndReturn.SaleID & "'"
                    newSaleID = 0
                    SQLHelper.ExecuteNonQuery(trn, CommandType.Text, strSQL, Nothing, newSaleID)
                    newSaleID = Nothing
                End If
                ' The form action recorded matches MyAction, and the activity log is keyed by the
                ' sale id, which is the new id after an insert.
                If MyAction = EnumActions.Save Then
                    objSaleAndReturn.ActivityLog.FormAction = "Save"
                ElseIf MyAction = EnumActions.Update Then
                    objSaleAndReturn.ActivityLog.FormAction = "Update"
                ElseIf MyAction = EnumActions.Delete Then
                    objSaleAndReturn.ActivityLog.FormAction = "Delete"
                End If
                objSaleAndReturn.ActivityLog.LogRef = objSaleAndReturn.SaleID
                objSaleAndReturn.ActivityLog.RefType = "Sale ID"
                UtilityDAL.BuildActivityLog(objSaleAndReturn.ActivityLog, trn)

                ' The only commit: every insert, update, delete and log entry above becomes
                ' permanent together here.
                trn.Commit()
                Return True
            Else
                trn.Rollback()
                Return False
            End If
        Catch ex As SqlException
            trn.Rollback()
            Throw ex
        Catch ex As Exception
            trn.Rollback()
            Throw ex
        Finally
            cn.Close()
        End Try
    End Function
#End Region

End Class
