' Posts the accounting rows for one sale to tblAccountTransactions, inside the caller's
' transaction. SaveSnRAcEffect first works out any card commission, compares the sale time with
' the shop's latest closed balance, and maps the Cash Sales, Credit Card and Customer account
' heads to their ids. It then updates, deletes or inserts rows for the sale, depending on whether
' rows already exist and on MyAction. Each insert writes a pair of rows, and the second row
' carries the first row's identity. Each update, delete or inserted pair is followed by
' UtilityDAL.BuildSQLLog on the sale's shared ActivityLog. ToSqlLiteralText prepares text values
' before they are pasted between quotes in those SQL strings.
Imports Utility.Modual.Utility
Imports Utility.Utility
Imports System.Data.SqlClient
Imports Utility
Imports Utility.clsFinder.EnumPrivilege
Partial Public Class SaleAndReturnDAL

    ''' <summary>
    ''' Converts the value to text and doubles every apostrophe, so the result can sit between
    ''' single quotes in a SQL string literal. For example, it's becomes it''s. Numbers and ids that
    ''' are concatenated straight into the SQL, without this call, get no such treatment.
    ''' </summary>
    Private Shared Function ToSqlLiteralText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Posts the accounting entries for one sale or return. Writes go through Trans, and so does the
    ''' lookup of the sale's existing account rows (in the database the sale is written to); the
    ''' other lookups before them use SQLHelper.CON_STR. It throws if the sale is not later than the
    ''' shop's last closing. It returns True after posting. The early exits return without setting a value, so
    ''' the result is Nothing there.
    ''' </summary>
    Public Function SaveSnRAcEffect(ByRef Trans As SqlTransaction, ByVal objSaleAndReturn As Model.SaleAndReturn, Optional ByVal MyAction As EnumActions = EnumActions.Save)

        ' The three account ids are filled by the tblDefAccountHeads lookup further down. A head
        ' that has no row there leaves its id at 0, and that 0 is then written as account_id.
        Dim CashSalesAccountID As Long
        Dim CustomerAccountID As Long
        Dim CreditCardAccountID As Long
        Dim CCCommission As Double
        Dim strSQL As String
        Dim Rec As SqlDataReader
        Dim Rec2 As SqlDataReader
        ' Holds the identity of the first row of an inserted pair, so the second row can reference
        ' it. The CashCredit branch reuses it for both of its pairs.
        Dim lngAccountRecordID As Long

        ' CCCommission is set only for the two card types. For Cash and Credit it stays at 0,
        ' and that 0 is what the credit sale rows store in cc_commission.
        Select Case objSaleAndReturn.TransactionType
            Case EnumSaleTransactionType.CreditCard

                ' The inner join returns a row only when the card exists in tblDefCreditCards and
                ' is linked to this shop in tblDefShopCreditCards. IsNull turns a missing
                ' percentage into 0.
                strSQL = "SELECT IsNull(sc.credit_card_commission,0) as credit_card_commission FROM tblDefCreditCards cc, tblDefShopCreditCards sc " & _
                " WHERE cc.credit_card_id = sc.credit_card_id AND " & _
                "   sc.credit_card_id = '" & ToSqlLiteralText(objSaleAndReturn.CreditCard.CreditCardID) & "' AND sc.shop_id = '" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "'"

                Rec = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                Using Rec
                    ' When the card is not set up for the shop, no row comes back and the
                    ' commission is 0 rather than an error.
                    If Rec.HasRows = True Then
                        Rec.Read()
                        CCCommission = CType(Rec("credit_card_commission"), Double)
                        ' The stored value is a percentage, and this turns it into an amount on
                        ' the whole net total. For example, 2.5 on a NetTotal of 1000 gives 25.
                        CCCommission = Val(objSaleAndReturn.NetTotal) * (CCCommission / 100)
                    Else
                        CCCommission = 0
                    End If
                End Using
            Case EnumSaleTransactionType.CashCredit

                ' This is the same query as the CreditCard case. Only the base amount used below
                ' differs.
                strSQL = "SELECT IsNull(sc.credit_card_commission,0) as credit_card_commission FROM tblDefCreditCards cc, tblDefShopCreditCards sc " & _
                " WHERE cc.credit_card_id = sc.credit_card_id AND " & _
                "   sc.credit_card_id = '" & ToSqlLiteralText(objSaleAndReturn.CreditCard.CreditCardID) & "' AND sc.shop_id = '" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "'"

                Rec2 = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                Using Rec2
                    If Rec2.HasRows = True Then
                        Rec2.Read()
                        CCCommission = CType(Rec2("credit_card_commission"), Double)
                        ' Only the card part of a split sale bears commission. With
                        ' CreditCardAmount 600 and a rate of 2.5, CCCommission is 15, whatever the
                        ' cash part is.
                        CCCommission = Val(objSaleAndReturn.CreditCardAmount) * (CCCommission / 100)
                    Else
                        CCCommission = 0
                    End If
                End Using
        End Select

        ' Both branches build the same query, so the Shift_Type setting does not change which
        ' closing row is read.
        If GetSystemConfigurationValue("Shift_Type") = "Time" Then
            ' The subquery picks the latest transaction_time among this shop's rows whose
            ' closing_balance is filled in. If the shop has no such row, the subquery yields NULL,
            ' the outer query returns nothing, and the date check below is skipped.
            strSQL = "select transaction_time as closing_Dated, Daily_Transaction_Closed, Cash_difference from tblDefShopOpenBalance " & _
            " where transaction_time=(select max(transaction_time)from tblDefShopOpenBalance " & _
            " where shop_id = '" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "' and  closing_balance is not null GROUP BY shop_id) AND shop_id ='" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "'"
        Else
            strSQL = "select transaction_time as closing_Dated, Daily_Transaction_Closed, Cash_difference from tblDefShopOpenBalance " & _
              " where transaction_time=(select max(transaction_time)from tblDefShopOpenBalance " & _
              " where shop_id = '" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "' and  closing_balance is not null GROUP BY shop_id) AND shop_id ='" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "'"

        End If


        Dim Rec4 As SqlDataReader
        Rec4 = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
        Using Rec4
            ' Only the first returned row is read. If several rows share that latest time, they
            ' all carry the same closing_dated, so any of them gives the same comparison.
            If Rec4.HasRows = True Then
                Rec4.Read()
                ' The comparison is inclusive. With a closing at 18:00, a sale at 18:00 throws and
                ' a sale at 18:01 passes. The matched row equals a MAX over non-null times, so
                ' closing_dated is never DBNull here.
                If CType(Rec4("closing_dated"), Date) >= objSaleAndReturn.SaleDateTime Then
                    Throw New Exception("Action Failed. Sales date must be greater than the last closing date (" & CType(Rec4("closing_dated"), Date) & ").")
                End If
            End If
        End Using

        ' This query ignores the shop, so the same three account ids are used for every shop.
        strSQL = "select account_id, field_name  from tblDefAccountHeads " & _
        " where field_name in ('Credit Card','Cash Sales','Customer')"
        Dim Rec6 As SqlDataReader
        Rec6 = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
        Using Rec6
            If Rec6.HasRows = True Then
                ' Each row sets at most one of the three ids. If a field_name appears more than
                ' once, the last row read wins. Any other field_name is ignored.
                Do While Rec6.Read = True
                    Select Case Rec6("field_name")
                        Case "Credit Card"
                            CreditCardAccountID = CType(Rec6("Account_id"), Long)
                        Case "Cash Sales"
                            CashSalesAccountID = CType(Rec6("Account_id"), Long)
                        Case "Customer"
                            CustomerAccountID = CType(Rec6("Account_id"), Long)
                    End Select
                Loop
            End If
        End Using
        ' CashCredit skips the lookup of existing rows and goes straight to the insert-or-delete
        ' branch.
        If objSaleAndReturn.TransactionType <> EnumSaleTransactionType.CashCredit Then
            ' Any row for this sale and shop counts as an existing posting. The result decides
            ' between the update or delete branch and the insert branch.
            strSQL = "select sale_id from tblAccountTransactions " & _
            " where sale_id ='" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "' " & _
            "and shop_id ='" & CSng(objSaleAndReturn.Shop.ShopID) & "'"
            ' The lookup runs through Trans, so it uses the transaction's connection. A result
            ' other than Nothing is taken as proof that rows exist.
            Dim blnHasRows As Boolean = SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL) IsNot Nothing
                ' With rows present, only eUpdate and eDelete write anything. A plain Save on an
                ' already posted sale changes nothing and still reaches Return True.
                If blnHasRows Then
                    If MyAction = EnumActions.eUpdate Then
                        If objSaleAndReturn.TransactionType = EnumSaleTransactionType.Cash Then
                            ' The WHERE clause matches on sale and shop only, so both rows of the
                            ' pair get identical new values. cc_commission is not touched here, so
                            ' a sale switched from card to cash keeps its old commission value.
                            strSQL = "update tblAccountTransactions set " & _
                            " shop_id = '" & CSng(objSaleAndReturn.Shop.ShopID) & "' , account_id='" & CashSalesAccountID & "' , " & _
                            " transaction_date= '" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "', " & _
                            " amount= '" & Math.Round(objSaleAndReturn.NetTotal, gintAmountRound) & "', " & _
                            " credit_for ='" & "Cash Sales" & "', " & _
                            " comments = 'Cash Sales by Customer', " & _
                            " transaction_time ='" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "', " & _
                            " pos_code ='" & ToSqlLiteralText(objSaleAndReturn.UserInfo.POSCode) & "'" & _
                            " ,isCreditSales =Null" & _
                            " where sale_id='" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "' " & _
                            " and shop_id ='" & CSng(objSaleAndReturn.Shop.ShopID) & "'"
                            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQL)
                            ' ActivityLog is a single object on the sale and is overwritten before
                            ' each BuildSQLLog call. After this method returns, it holds the last
                            ' logged statement, not a history.
                            objSaleAndReturn.ActivityLog.TableName = "tblAccountTransactions"
                            objSaleAndReturn.ActivityLog.SQLType = "UPDATE"
                            objSaleAndReturn.ActivityLog.SQL = strSQL
                            UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, Trans)
                        ElseIf objSaleAndReturn.TransactionType = EnumSaleTransactionType.CreditCard Then
                            ' cc_commission is concatenated unrounded here. The Credit update
                            ' rounds it to whole units instead.
                            strSQL = "update tblAccountTransactions set " & _
                            " shop_id = '" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "' , account_id= '" & CreditCardAccountID & "', transaction_date= '" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "', " & _
                            " comments = 'Credit Card Sales by Customer', " & _
                            " amount= '" & Math.Round(objSaleAndReturn.NetTotal, gintAmountRound) & "', " & _
                            " credit_for = '" & "Credit Sales" & "', " & _
                            " cc_commission = '" & CCCommission & "', " & _
                            " transaction_time ='" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "', " & _
                            " pos_code ='" & ToSqlLiteralText(objSaleAndReturn.UserInfo.POSCode) & "'," & _
                            "isCreditSales =Null " & _
                            " where sale_id='" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "' " & _
                            " and shop_id ='" & CSng(objSaleAndReturn.Shop.ShopID) & "'"
                            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQL)
                            objSaleAndReturn.ActivityLog.TableName = "tblAccountTransactions"
                            objSaleAndReturn.ActivityLog.SQLType = "UPDATE"
                            objSaleAndReturn.ActivityLog.SQL = strSQL
                            UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, Trans)
                        ElseIf objSaleAndReturn.TransactionType = EnumSaleTransactionType.Credit Then
                            ' NetTotal is negated on the caller's object so that the credit sale is
                            ' stored as a negative amount. It is negated back after logging. If a
                            ' statement throws in between, the object keeps the negated total.
                            objSaleAndReturn.NetTotal = objSaleAndReturn.NetTotal * -1
                            ' For a Credit sale CCCommission was never set, so Math.Round gives 0
                            ' and the rows store a zero commission.
                            strSQL = "update tblAccountTransactions set " & _
                                " shop_id = '" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "' , account_id= '" & CustomerAccountID & "', transaction_date= '" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "', " & _
                                " comments = 'Customer Sales', " & _
                                " amount= '" & Math.Round(objSaleAndReturn.NetTotal, gintAmountRound) & "', " & _
                                " credit_for = '" & "Customer Sales" & "', " & _
                                " cc_commission = '" & Math.Round(CCCommission) & "' , " & _
                                " transaction_time ='" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "', " & _
                                " pos_code ='" & ToSqlLiteralText(objSaleAndReturn.UserInfo.POSCode) & "'," & _
                                "isCreditSales =1 " & _
                                " where sale_id='" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "' " & _
                                " and shop_id ='" & CSng(objSaleAndReturn.Shop.ShopID) & "'"
                            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQL)
                            objSaleAndReturn.ActivityLog.TableName = "tblAccountTransactions"
                            objSaleAndReturn.ActivityLog.SQLType = "UPDATE"
                            objSaleAndReturn.ActivityLog.SQL = strSQL
                            UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, Trans)
                            objSaleAndReturn.NetTotal = objSaleAndReturn.NetTotal * -1
                        End If
                    ElseIf MyAction = EnumActions.eDelete Then
                        ' This removes every row for the sale and shop, so both rows of the pair
                        ' go in one statement. The account type of the stored rows plays no part.
                        strSQL = "Delete From tblAccountTransactions " & _
                        " where sale_id='" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "' " & _
                        " and shop_id ='" & CSng(objSaleAndReturn.Shop.ShopID) & "'"

                        SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQL)
                        objSaleAndReturn.ActivityLog.TableName = "tblAccountTransactions"
                        objSaleAndReturn.ActivityLog.SQLType = "DELETE"
                        objSaleAndReturn.ActivityLog.SQL = strSQL
                        UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, Trans)
                    End If
                Else
                    ' No rows exist yet for this sale, so any action except eDelete creates them
                    ' from scratch.
                    If MyAction <> EnumActions.eDelete Then
                        If objSaleAndReturn.TransactionType = EnumSaleTransactionType.Cash Then
                            ' SELECT SCOPE_IDENTITY() is sent in the same batch as the insert, so
                            ' the scalar call returns the new row's identity. The first row of
                            ' each pair leaves account_record_id unset.
                            strSQL = "insert into tblAccountTransactions (shop_id, account_id, transaction_date, amount, " & _
                            "sale_id, Comments, credit_for, transaction_time, pos_code, isCreditSales) values " & _
                            "('" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "','" & CashSalesAccountID & "', '" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & _
                            Math.Round(objSaleAndReturn.NetTotal, gintAmountRound) & "','" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "','Cash Sales by Customer','Cash Sales','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & ToSqlLiteralText(objSaleAndReturn.UserInfo.POSCode) & "',NULL) Select SCOPE_IDENTITY()"

                            ' SCOPE_IDENTITY returns the identity value generated by the insert
                            ' above. It is read here so that the second row of
                            ' the pair can carry the first row's id in account_record_id.
                            lngAccountRecordID = Convert.ToInt64(SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL))
                            ' Apart from account_record_id, the second row repeats the first
                            ' exactly: same account, same amount, same sign. A cash sale of 250
                            ' gives two Cash Sales rows of 250 each, and the second points at the
                            ' first row's id.
                            strSQL = "insert into tblAccountTransactions (account_record_id , shop_id, account_id, transaction_date, amount, " & _
                            "sale_id, Comments, credit_for, transaction_time, pos_code, isCreditSales) values " & _
                            "(" & lngAccountRecordID & ", '" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "','" & CashSalesAccountID & "', '" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & _
                            Math.Round(objSaleAndReturn.NetTotal, gintAmountRound) & "','" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "','Cash Sales by Customer','Cash Sales','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & ToSqlLiteralText(objSaleAndReturn.UserInfo.POSCode) & "',NULL)"

                            ' Only the second insert of the pair is passed to the log. The first
                            ' statement is not recorded in ActivityLog.
                            objSaleAndReturn.ActivityLog.SQL = strSQL
                            objSaleAndReturn.ActivityLog.TableName = "tblAccountTransactions"
                            objSaleAndReturn.ActivityLog.SQLType = "INSERT"
                            UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, Trans)
                        ElseIf objSaleAndReturn.TransactionType = EnumSaleTransactionType.CreditCard Then

                            ' Both rows of a card pair carry the full NetTotal and the same
                            ' CCCommission. With NetTotal 1000 at 2.5, each row stores 1000 and
                            ' 25.
                            strSQL = "insert into tblAccountTransactions (shop_id, account_id, transaction_date, amount, " & _
                            "sale_id, Comments, cc_commission, credit_for,transaction_time,pos_code,isCreditSales) values " & _
                            "('" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "','" & CreditCardAccountID & "','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & _
                            Math.Round(objSaleAndReturn.NetTotal, gintAmountRound) & "','" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "','" & _
                            "Credit Card Sales by Customer" & "','" & CCCommission & "','Credit Sales','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & ToSqlLiteralText(objSaleAndReturn.UserInfo.POSCode) & "',NULL) Select SCOPE_IDENTITY()"

                            ' Convert.ToInt64 turns the decimal that SCOPE_IDENTITY returns into
                            ' the Long that is pasted unquoted into the next statement.
                            lngAccountRecordID = Convert.ToInt64(SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL))
                            strSQL = "insert into tblAccountTransactions (account_record_id , shop_id, account_id, transaction_date, amount, " & _
                            "sale_id, Comments, cc_commission, credit_for,transaction_time,pos_code,isCreditSales) values " & _
                            "(" & lngAccountRecordID & ", '" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "','" & CreditCardAccountID & "','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & _
                            Math.Round(objSaleAndReturn.NetTotal, gintAmountRound) & "','" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "','" & _
                            "Credit Card Sales by Customer" & "','" & CCCommission & "','Credit Sales','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & ToSqlLiteralText(objSaleAndReturn.UserInfo.POSCode) & "',NULL)"

                            objSaleAndReturn.ActivityLog.SQL = strSQL
                            objSaleAndReturn.ActivityLog.TableName = "tblAccountTransactions"
                            objSaleAndReturn.ActivityLog.SQLType = "INSERT"
                            UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, Trans)
                        ElseIf objSaleAndReturn.TransactionType = EnumSaleTransactionType.CashCredit Then
                            strSQL = "insert into tblAccountTransactions (shop_id, account_id, transaction_date, amount, " & _
                            "sale_id, Comments,credit_for,transaction_time,pos_code,isCreditSales) values " & _
                            "('" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "','" & CashSalesAccountID & "', '" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & _
                            Math.Round(objSaleAndReturn.CashAmount, gintAmountRound) & "','" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "','Cash Sales by Customer','Cash Sales','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & ToSqlLiteralText(objSaleAndReturn.UserInfo.POSCode) & "',NULL) Select SCOPE_IDENTITY()"


                            lngAccountRecordID = Convert.ToInt64(SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL))

                            strSQL = "insert into tblAccountTransactions (account_record_id ,shop_id, account_id, transaction_date, amount, " & _
                            "sale_id, Comments,credit_for,transaction_time,pos_code,isCreditSales) values " & _
                            "(" & lngAccountRecordID & ", '" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "','" & CashSalesAccountID & "', '" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & _
                            Math.Round(objSaleAndReturn.CashAmount, gintAmountRound) & "','" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "','Cash Sales by Customer','Cash Sales','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & ToSqlLiteralText(objSaleAndReturn.UserInfo.POSCode) & "',NULL)"
                            objSaleAndReturn.ActivityLog.SQL = strSQL
                            objSaleAndReturn.ActivityLog.TableName = "tblAccountTransactions"
                            objSaleAndReturn.ActivityLog.SQLType = "INSERT"
                            UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, Trans)

                            strSQL = "insert into tblAccountTransactions (shop_id, account_id, transaction_date, amount, " & _
                            "sale_id, Comments, cc_commission, credit_for,transaction_time,pos_code,isCreditSales) values " & _
                            "('" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "','" & CreditCardAccountID & "','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & _
                            Math.Round(objSaleAndReturn.CreditCardAmount, gintAmountRound) & "','" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "','" & _
                            "Credit Card Sales by Customer" & "','" & CCCommission & "','Credit Sales','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & ToSqlLiteralText(objSaleAndReturn.UserInfo.POSCode) & "',NULL) Select SCOPE_IDENTITY()"

                            lngAccountRecordID = Convert.ToInt64(SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL))

                            strSQL = "insert into tblAccountTransactions (account_record_id ,shop_id, account_id, transaction_date, amount, " & _
                            "sale_id, Comments, cc_commission, credit_for,transaction_time,pos_code,isCreditSales) values " & _
                            "(" & lngAccountRecordID & ", '" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "','" & CreditCardAccountID & "','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & _
                            Math.Round(objSaleAndReturn.CreditCardAmount, gintAmountRound) & "','" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "','" & _
                            "Credit Card Sales by Customer" & "','" & CCCommission & "','Credit Sales','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & ToSqlLiteralText(objSaleAndReturn.UserInfo.POSCode) & "',NULL)"

                            objSaleAndReturn.ActivityLog.SQL = strSQL
                            objSaleAndReturn.ActivityLog.TableName = "tblAccountTransactions"
                            objSaleAndReturn.ActivityLog.SQLType = "INSERT"
                            UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, Trans)
                        ElseIf objSaleAndReturn.TransactionType = EnumSaleTransactionType.Credit Then
                            ' Same sign flip as the update path: a credit sale with NetTotal 300 is
                            ' stored as -300 in both rows, and the sign is restored once both rows
                            ' are logged.
                            objSaleAndReturn.NetTotal = objSaleAndReturn.NetTotal * -1
                            ' Credit sale on the Customer account, with isCreditSales set to 1 and
                            ' the negated total.
                            strSQL = "insert into tblAccountTransactions (shop_id, account_id, transaction_date, amount, " & _
                            "sale_id, Comments, cc_commission, credit_for,transaction_time,pos_code,isCreditSales ) values " & _
                            "('" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "','" & CustomerAccountID & "','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & _
                            Math.Round(objSaleAndReturn.NetTotal, gintAmountRound) & "','" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "','Customer Sales','" & CCCommission & "', 'Customer Sales','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & ToSqlLiteralText(objSaleAndReturn.UserInfo.POSCode) & "',1) Select SCOPE_IDENTITY()"

                            lngAccountRecordID = Convert.ToInt64(SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL))
                            ' The second Customer row repeats the negative amount and
                            ' isCreditSales = 1. Both rows are negative while NetTotal is flipped.
                            strSQL = "insert into tblAccountTransactions (account_record_id ,shop_id, account_id, transaction_date, amount, " & _
                            "sale_id, Comments, cc_commission, credit_for,transaction_time,pos_code,isCreditSales ) values " & _
                            "(" & lngAccountRecordID & ", '" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "','" & CustomerAccountID & "','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & _
                            Math.Round(objSaleAndReturn.NetTotal, gintAmountRound) & "','" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "','Customer Sales','" & CCCommission & "', 'Customer Sales','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & ToSqlLiteralText(objSaleAndReturn.UserInfo.POSCode) & "',1)"
                            objSaleAndReturn.ActivityLog.SQL = strSQL
                            objSaleAndReturn.ActivityLog.TableName = "tblAccountTransactions"
                            objSaleAndReturn.ActivityLog.SQLType = "INSERT"
                            UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, Trans)
                            objSaleAndReturn.NetTotal = objSaleAndReturn.NetTotal * -1
                        End If
                    Else
                        ' Deleting a sale that has no account rows writes nothing and logs
                        ' nothing.
                        Exit Function
                    End If
                End If
        Else
            ' Reached only for CashCredit. No check for existing rows is made here, so every
            ' action other than eDelete inserts a new set of rows.
            If MyAction = EnumActions.eDelete Then
                ' In this branch no row count is checked, so the DELETE runs even when no rows
                ' match, and the log entry is written all the same.
                strSQL = "Delete From tblAccountTransactions " & _
                   " where sale_id='" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "' " & _
                   " and shop_id ='" & CSng(objSaleAndReturn.Shop.ShopID) & "'"

                SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQL)
                objSaleAndReturn.ActivityLog.TableName = "tblAccountTransactions"
                objSaleAndReturn.ActivityLog.SQLType = "DELETE"
                objSaleAndReturn.ActivityLog.SQL = strSQL
                UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, Trans)
                ' The function leaves here after a delete, so a CashCredit delete returns Nothing
                ' rather than True.
                Exit Function
            Else
                If objSaleAndReturn.TransactionType = EnumSaleTransactionType.Cash Then
                    strSQL = "insert into tblAccountTransactions (shop_id, account_id, transaction_date, amount, " & _
                            "sale_id, Comments,credit_for,transaction_time,pos_code,isCreditSales) values " & _
                            "('" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "','" & CashSalesAccountID & "', '" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & _
                            Math.Round(objSaleAndReturn.NetTotal, gintAmountRound) & "','" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "','Cash Sales by Customer','Cash Sales','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & ToSqlLiteralText(objSaleAndReturn.UserInfo.POSCode) & "',NULL) Select SCOPE_IDENTITY()"

                    lngAccountRecordID = Convert.ToInt64(SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL))

                    strSQL = "insert into tblAccountTransactions (account_record_id ,shop_id, account_id, transaction_date, amount, " & _
                           "sale_id, Comments,credit_for,transaction_time,pos_code,isCreditSales) values " & _
                           "(" & lngAccountRecordID & ", '" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "','" & CashSalesAccountID & "', '" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & _
                           Math.Round(objSaleAndReturn.NetTotal, gintAmountRound) & "','" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "','Cash Sales by Customer','Cash Sales','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & ToSqlLiteralText(objSaleAndReturn.UserInfo.POSCode) & "',NULL)"

                    objSaleAndReturn.ActivityLog.SQL = strSQL
                    objSaleAndReturn.ActivityLog.TableName = "tblAccountTransactions"
                    objSaleAndReturn.ActivityLog.SQLType = "INSERT"
                    UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, Trans)
                ElseIf objSaleAndReturn.TransactionType = EnumSaleTransactionType.CreditCard Then

                    strSQL = "insert into tblAccountTransactions (shop_id, account_id, transaction_date, amount, " & _
                    "sale_id, Comments, cc_commission, credit_for,transaction_time,pos_code,isCreditSales) values " & _
                    "('" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "','" & CreditCardAccountID & "','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & _
                    Math.Round(objSaleAndReturn.NetTotal, gintAmountRound) & "','" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "','" & _
                    "Credit Card Sales by Customer" & "','" & CCCommission & "','Credit Sales','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & ToSqlLiteralText(objSaleAndReturn.UserInfo.POSCode) & "',NULL) Select SCOPE_IDENTITY()"

                    lngAccountRecordID = Convert.ToInt64(SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL))

                    strSQL = "insert into tblAccountTransactions (account_record_id ,shop_id, account_id, transaction_date, amount, " & _
                  "sale_id, Comments, cc_commission, credit_for,transaction_time,pos_code,isCreditSales) values " & _
                  "(" & lngAccountRecordID & ", '" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "','" & CreditCardAccountID & "','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & _
                  Math.Round(objSaleAndReturn.NetTotal, gintAmountRound) & "','" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "','" & _
                  "Credit Card Sales by Customer" & "','" & CCCommission & "','Credit Sales','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & ToSqlLiteralText(objSaleAndReturn.UserInfo.POSCode) & "',NULL)"
                    objSaleAndReturn.ActivityLog.SQL = strSQL
                    objSaleAndReturn.ActivityLog.TableName = "tblAccountTransactions"
                    objSaleAndReturn.ActivityLog.SQLType = "INSERT"
                    UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, Trans)
                ElseIf objSaleAndReturn.TransactionType = EnumSaleTransactionType.CashCredit Then

                    ' CashCredit splits one sale in two. A cash pair goes on the Cash Sales
                    ' account for CashAmount, and a card pair goes on the Credit Card account for
                    ' CreditCardAmount, four rows in all. With CashAmount 400 and CreditCardAmount
                    ' 600, two rows hold 400 and two hold 600.
                    strSQL = "insert into tblAccountTransactions (shop_id, account_id, transaction_date, amount, " & _
                              "sale_id, Comments,credit_for,transaction_time,pos_code,isCreditSales) values " & _
                              "('" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "','" & CashSalesAccountID & "', '" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & _
                              Math.Round(objSaleAndReturn.CashAmount, gintAmountRound) & "','" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "','Cash Sales by Customer','Cash Sales','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & ToSqlLiteralText(objSaleAndReturn.UserInfo.POSCode) & "',NULL) Select SCOPE_IDENTITY()"

                    ' This identity belongs to the cash pair's first row. The card pair below
                    ' overwrites lngAccountRecordID, so each pair's second row points at the first
                    ' row of its own pair.
                    lngAccountRecordID = Convert.ToInt64(SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL))

                    strSQL = "insert into tblAccountTransactions (account_record_id ,shop_id, account_id, transaction_date, amount, " & _
                        "sale_id, Comments,credit_for,transaction_time,pos_code,isCreditSales) values " & _
                        "(" & lngAccountRecordID & ", '" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "','" & CashSalesAccountID & "', '" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & _
                        Math.Round(objSaleAndReturn.CashAmount, gintAmountRound) & "','" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "','Cash Sales by Customer','Cash Sales','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & ToSqlLiteralText(objSaleAndReturn.UserInfo.POSCode) & "',NULL)"

                    objSaleAndReturn.ActivityLog.SQL = strSQL
                    objSaleAndReturn.ActivityLog.TableName = "tblAccountTransactions"
                    objSaleAndReturn.ActivityLog.SQLType = "INSERT"
                    UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, Trans)

                    ' The card pair stores CreditCardAmount and the commission worked out on
                    ' CreditCardAmount alone. With 600 at 2.5, both card rows carry 600 and 15,
                    ' while the cash rows carry no commission.
                    strSQL = "insert into tblAccountTransactions (shop_id, account_id, transaction_date, amount, " & _
                              "sale_id, Comments, cc_commission, credit_for,transaction_time,pos_code,isCreditSales) values " & _
                              "('" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "','" & CreditCardAccountID & "','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & _
                              Math.Round(objSaleAndReturn.CreditCardAmount, gintAmountRound) & "','" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "','" & _
                              "Credit Card Sales by Customer" & "','" & CCCommission & "','Credit Sales','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & ToSqlLiteralText(objSaleAndReturn.UserInfo.POSCode) & "',NULL) Select SCOPE_IDENTITY()"

                    lngAccountRecordID = Convert.ToInt64(SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL))

                    strSQL = "insert into tblAccountTransactions (account_record_id ,shop_id, account_id, transaction_date, amount, " & _
                        "sale_id, Comments, cc_commission, credit_for,transaction_time,pos_code,isCreditSales) values " & _
                        "(" & lngAccountRecordID & ", '" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "','" & CreditCardAccountID & "','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & _
                        Math.Round(objSaleAndReturn.CreditCardAmount, gintAmountRound) & "','" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "','" & _
                        "Credit Card Sales by Customer" & "','" & CCCommission & "','Credit Sales','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & ToSqlLiteralText(objSaleAndReturn.UserInfo.POSCode) & "',NULL)"

                    ' The second row of each pair is logged, the cash one first and then the card
                    ' one. So ActivityLog ends holding the card statement.
                    objSaleAndReturn.ActivityLog.SQL = strSQL
                    objSaleAndReturn.ActivityLog.TableName = "tblAccountTransactions"
                    objSaleAndReturn.ActivityLog.SQLType = "INSERT"
                    UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, Trans)
                ElseIf objSaleAndReturn.TransactionType = EnumSaleTransactionType.Credit Then
                    objSaleAndReturn.NetTotal = objSaleAndReturn.NetTotal * -1

                    strSQL = "insert into tblAccountTransactions (shop_id, account_id, transaction_date, amount, " & _
                        "sale_id, Comments, cc_commission, credit_for,transaction_time,pos_code,isCreditSales ) values " & _
                        "('" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "','" & CustomerAccountID & "','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & _
                        Math.Round(objSaleAndReturn.NetTotal, gintAmountRound) & "','" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "','Customer Sales','" & CCCommission & "', 'Customer Sales','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & ToSqlLiteralText(objSaleAndReturn.UserInfo.POSCode) & "',1) Select SCOPE_IDENTITY()"

                    lngAccountRecordID = Convert.ToInt64(SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL))

                    strSQL = "insert into tblAccountTransactions (account_record_id ,shop_id, account_id, transaction_date, amount, " & _
                    "sale_id, Comments, cc_commission, credit_for,transaction_time,pos_code,isCreditSales ) values " & _
                    "(" & lngAccountRecordID & ", '" & ToSqlLiteralText(objSaleAndReturn.Shop.ShopID) & "','" & CustomerAccountID & "','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & _
                    Math.Round(objSaleAndReturn.NetTotal, gintAmountRound) & "','" & ToSqlLiteralText(objSaleAndReturn.SaleID) & "','Customer Sales','" & CCCommission & "', 'Customer Sales','" & Format(objSaleAndReturn.SaleDateTime, "yyyy/MM/dd hh:mm:ss tt") & "','" & ToSqlLiteralText(objSaleAndReturn.UserInfo.POSCode) & "',1)"
                    objSaleAndReturn.ActivityLog.SQL = strSQL
                    objSaleAndReturn.ActivityLog.TableName = "tblAccountTransactions"
                    objSaleAndReturn.ActivityLog.SQLType = "INSERT"
                    UtilityDAL.BuildSQLLog(objSaleAndReturn.ActivityLog, Trans)
                    objSaleAndReturn.NetTotal = objSaleAndReturn.NetTotal * -1
                End If
            End If

        End If
        ' Reached after any update, any non-CashCredit delete, any insert, and also after a Save
        ' that found rows and wrote nothing.
        Return True

    End Function

End Class
