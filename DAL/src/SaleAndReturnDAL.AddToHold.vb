Imports Model
Imports Utility
Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Partial Public Class SaleAndReturnDAL

    ''' <summary>
    ''' Saves a sale to the holding tables so it can be resumed later, all within one transaction.
    ''' The header is inserted or edited first, and its line items are then cleared and written
    ''' again. Returns True after commit, and any exception is rethrown after rollback.
    ''' </summary>
    Public Function AddToHold(ByVal objSaleAndReturn As SaleAndReturn, ByVal MyAction As Utility.EnumActions) As Boolean

        Dim MyConnection As New SqlConnection(SQLHelper.CON_STR)
        MyConnection.Open()
        Dim MyTransaction As SqlTransaction = MyConnection.BeginTransaction
        Try
            ' IsCredit sets isCreditSale to 1 or 0, so a held sale stores 0 where Add would store
            ' NULL. Cash and Credit zero CreditCardID so credit_card_id is written as Null.
            Dim IsCredit As Boolean = False
            Dim IsChequeSale As Boolean = False
            If objSaleAndReturn.TransactionType = EnumSaleTransactionType.Cash Then
                IsChequeSale = False
                objSaleAndReturn.CreditCard.CreditCardID = 0
            ElseIf objSaleAndReturn.TransactionType = EnumSaleTransactionType.CreditCard Then
                IsCredit = False
                IsChequeSale = False
            ElseIf objSaleAndReturn.TransactionType = EnumSaleTransactionType.Credit Then
                IsCredit = True
                IsChequeSale = False
                objSaleAndReturn.CreditCard.CreditCardID = 0
            ElseIf objSaleAndReturn.TransactionType = EnumSaleTransactionType.CashCredit Then
                IsCredit = False
                IsChequeSale = True
            End If
            Dim SQL As String
            Dim Rows As Long
            ' A positive HoldingSaleID means the held sale already exists. Its header is rewritten
            ' only when MyAction is Edit, and other actions leave the header as it is. With no ID,
            ' a new held header is inserted.
            If objSaleAndReturn.HoldingSaleID > 0 Then
                If MyAction = EnumActions.Edit Then
                    ' Dates, POS code and shop ID go through QuoteLiteral, so a Date becomes its
                    ' CStr text in the current culture rather than a fixed format. CustomerShopID
                    ' 0 is stored as NULL.
                    SQL = "UPDATE tblSalesHolding SET " & _
                            " member_id = " & IIf(objSaleAndReturn.Customer.MemberID = 0, "Null", objSaleAndReturn.Customer.MemberID) & ", " & _
                            " sale_date ='" & QuoteLiteral(objSaleAndReturn.SaleDateTime) & "', " & _
                            " credit_card_id =" & IIf(objSaleAndReturn.CreditCard.CreditCardID = 0, "Null", objSaleAndReturn.CreditCard.CreditCardID) & ", " & _
                            " User_id =" & objSaleAndReturn.UserInfo.UserID & ", " & _
                            " adjustment_amount =" & objSaleAndReturn.AdjustmentAmount & ", " & _
                            " GT_amount =" & objSaleAndReturn.GrossTotal & ", " & _
                            " Mark_discount =" & objSaleAndReturn.MarketingDiscount & ", " & _
                            " NT_amount =" & objSaleAndReturn.NetTotal & ", " & _
                            " Adjustment_comments ='" & objSaleAndReturn.Comments.Trim.Replace("'", "''") & "', " & _
                            " pos_Code ='" & QuoteLiteral(objSaleAndReturn.UserInfo.POSCode) & "', " & _
                            " sale_ref_no =Null, " & _
                            " employee_id =" & IIf(objSaleAndReturn.Employee.ShopEmployeeID = 0, "Null", objSaleAndReturn.Employee.ShopEmployeeID) & " , " & _
                            " isCreditSale =" & IIf(IsCredit, 1, 0) & ", " & _
                            " invoice_type =" & IIf(objSaleAndReturn.AllowCutPieceDiscount, "'True'", "NULL") & ", " & _
                            " vat = " & objSaleAndReturn.VATAmount & "," & _
                            " MemberShopID = " & IIf(objSaleAndReturn.CustomerShopID = 0, "NULL", objSaleAndReturn.CustomerShopID) & " , " & _
                            " Cust_name = '" & objSaleAndReturn.Customer.MemberName.Replace("'", "''") & "' " & _
                            " WHERE shop_id = '" & QuoteLiteral(objSaleAndReturn.Shop.ShopID) & "' AND Sale_ID = '" & objSaleAndReturn.HoldingSaleID & "' "

                    Dim rowsAffected As Integer = SQLHelper.ExecuteNonQuery(MyTransaction, CommandType.Text, SQL, Nothing, 0)

                    objSaleAndReturn.ActivityLog.SQLType = "UPDATE"
                    objSaleAndReturn.ActivityLog.TableName = "tblSalesHolding"
                    objSaleAndReturn.ActivityLog.SQL = SQL
                    UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, MyTransaction)
                End If

            Else

                ' The INSERT omits sale_id and is followed by SELECT SCOPE_IDENTITY() in the same
                ' batch, so the database assigns the held sale's ID and returns it.
                SQL = "INSERT INTO tblSalesHolding ( shop_id, member_id, sale_date, credit_card_id, " & _
                                                " User_id, adjustment_amount, GT_amount, Mark_discount, NT_amount, Adjustment_comments, " & _
                                                " pos_Code, sale_ref_no, employee_id , " & _
                                                " isCreditSale, invoice_type, vat, MemberShopID,Cust_name) " & _
                                                " values ('" & QuoteLiteral(objSaleAndReturn.Shop.ShopID) & "'," & _
                                                       IIf(objSaleAndReturn.Customer.MemberID = 0, "Null", objSaleAndReturn.Customer.MemberID) & ",'" & _
                                                       QuoteLiteral(objSaleAndReturn.SaleDateTime) & "'," & _
                                                       IIf(objSaleAndReturn.CreditCard.CreditCardID = 0, "Null", objSaleAndReturn.CreditCard.CreditCardID) & ", " & _
                                                       " " & objSaleAndReturn.UserInfo.UserID & "," & _
                                                       "" & objSaleAndReturn.AdjustmentAmount & ", " & _
                                                       "" & objSaleAndReturn.GrossTotal & ", " & _
                                                       "" & objSaleAndReturn.MarketingDiscount & ", " & _
                                                       "" & objSaleAndReturn.NetTotal & ", '" & _
                                                       "" & objSaleAndReturn.Comments.Trim.Replace("'", "''") & "', " & _
                                                       " '" & QuoteLiteral(objSaleAndReturn.UserInfo.POSCode) & "', Null, " & _
                                                       IIf(objSaleAndReturn.Employee.ShopEmployeeID = 0, "Null", objSaleAndReturn.Employee.ShopEmployeeID) & ", " & _
                                                       " " & IIf(IsCredit, 1, 0) & " , " & IIf(objSaleAndReturn.AllowCutPieceDiscount, "'True'", "NULL") & " , " & objSaleAndReturn.VATAmount & " , " & _
                                                       "" & IIf(objSaleAndReturn.CustomerShopID = 0, "NULL", objSaleAndReturn.CustomerShopID) & "   , '" & objSaleAndReturn.Customer.MemberName.Replace("'", "''") & "')  " & _
                                                        " Select SCOPE_IDENTITY()"



                ' HoldingSaleID is set from the returned identity, and the line-item statements
                ' below key on it.
                objSaleAndReturn.HoldingSaleID = Convert.ToInt32(SQLHelper.ExecuteScaler(MyTransaction, CommandType.Text, SQL, Nothing))
                objSaleAndReturn.ActivityLog.SQLType = "INSERT"
                objSaleAndReturn.ActivityLog.TableName = "tblSalesHolding"
                objSaleAndReturn.ActivityLog.SQL = SQL
                UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, MyTransaction)
            End If

            ' All held line items for this sale are deleted on every path, before any insert. Edit
            ' and AddNew then write the full current list again, and Refresh goes on to remove the
            ' header.
            SQL = "delete from tblSalesLineItemsHolding " & _
                    " where Shop_id ='" & QuoteLiteral(objSaleAndReturn.Shop.ShopID) & "' and sale_id ='" & objSaleAndReturn.HoldingSaleID & "'"
            Rows = 0
            Dim RAffected As Integer = SQLHelper.ExecuteNonQuery(MyTransaction, CommandType.Text, SQL, Nothing, Rows)
            Rows = 0
            objSaleAndReturn.ActivityLog.SQLType = "DELETE"
            objSaleAndReturn.ActivityLog.TableName = "tblSalesLineItemsHolding"
            objSaleAndReturn.ActivityLog.SQL = SQL
            UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, MyTransaction)
            ' Only Edit and AddNew rewrite the line items. Any other action besides Refresh leaves
            ' the held sale without line items.
            If MyAction = EnumActions.Edit Or MyAction = EnumActions.AddNew Then
                Dim AvgCost As Double = 0

                For Each E As SaleAndReturnItems In objSaleAndReturn.ListOfSaleItems
                    AvgCost = E.AvgCost

                    ' The unit_price column is filled from TaggedPrice, and is_return_item is 1
                    ' when Qty is negative. Unlike the header writes, these inserts are not
                    ' recorded in the SQL log.
                    SQL = "insert into tblSalesLineItemsHolding(shop_id, sale_id, product_item_id, unit_price, discount_id, product_discount_amount, " & _
                            "mem_discount_amount, qty, is_return_item, avg_cost, pro_vat,product_batch_no,pro_weight ) " & _
                            " values ('" & QuoteLiteral(objSaleAndReturn.Shop.ShopID) & "','" & objSaleAndReturn.HoldingSaleID & "','" & QuoteLiteral(E.ProductItemID) & "','" & E.TaggedPrice & "'," & _
                            IIf(E.ProductDiscountID = 0, "NULL", E.ProductDiscountID) & ",'" & _
                            E.ProductUnitDiscount & "','" & _
                            E.CustomerDiscountPerUnit & "','" & _
                            E.Qty & "','" & IIf(E.Qty < 0, 1, 0) & "'," & AvgCost & "," & _
                            E.VATValue & ",N'" & _
                            E.ProductBatchNo.Trim.Replace("'", "''") & "'," & _
                            E.Con_Factor & ")"

                    Dim RowEffected As Integer = SQLHelper.ExecuteNonQuery(MyTransaction, CommandType.Text, SQL, Nothing, 0)
                Next
            ElseIf MyAction = EnumActions.Refresh = True Then

                SQL = "delete from tblSalesHolding " & _
                                        " where Shop_id ='" & QuoteLiteral(objSaleAndReturn.Shop.ShopID) & "' and sale_id ='" & objSaleAndReturn.HoldingSaleID & "'"
                Dim RowEffected As Integer = SQLHelper.ExecuteNonQuery(MyTransaction, CommandType.Text, SQL, Nothing, Rows)
                Rows = 0
            End If


            ' Committing is the only path that returns True. Both catch blocks roll back and
            ' rethrow, and Finally closes the connection on every path.
            MyTransaction.Commit()
            Return True
        Catch ex As SqlException
            MyTransaction.Rollback()
            Throw ex
        Catch ex As Exception
            MyTransaction.Rollback()
            Throw ex
        Finally
            MyConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Converts value with CStr and doubles each apostrophe so the text can sit inside a
    ''' single-quoted SQL literal. For example, it's becomes it''s. If the conversion gives Nothing,
    ''' an empty string is returned.
    ''' </summary>
    Private Shared Function QuoteLiteral(ByVal value As Object) As String
        Dim text As String = CStr(value)
        If text Is Nothing Then Return ""
        Return text.Replace("'", "''")
    End Function


End Class
