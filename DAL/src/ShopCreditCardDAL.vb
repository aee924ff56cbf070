#Region "Namespaces"
Imports Utility
Imports System.Data.SqlClient
Imports Model


#End Region

''' <summary>
''' Maintains the credit cards each shop accepts, with a commission and a comment per card, in
''' tblDefShopCreditCards. It also checks the alteration orders that reference those cards and lists
''' the cards a shop can choose from.
''' </summary>
Public Class ShopCreditCardDAL

#Region "Checking"
    ''' <summary>
    ''' Throws when tblShopOrderAlteration has orders for this shop whose advance or balance card is
    ''' not in the selected list, and returns True otherwise. The balance-card query runs only when
    ''' the advance-card query finds nothing. The error message therefore names cards from one of
    ''' the two queries only.
    ''' </summary>
    Public Function IsValidateForUpdate(ByVal objShopCreditCard As Model.ShopCreditCards) As Boolean
        Try
            ' The leading "0" keeps the NOT IN list valid when nothing is selected. Cards 2 and 5
            ' give "0,2,5". An empty selection gives "0", so every card used by this shop's orders
            ' is reported.
            Dim strCreditCards As String = "0"
            For Each objCriteria As ShopCreditCards In objShopCreditCard.ShopCreditCardList
                strCreditCards &= "," & objCriteria.CreditCard.CreditCardID
            Next

            Dim strSql As String = "SELECT DISTINCT tblShopOrderAlteration.shop_id AS [Shop ID], tblShopOrderAlteration.Credit_Card_id_forAdvance AS [Credit Card ID], " _
                                 & " tblDefCreditCards.field_name AS [Credit Card Name]  " _
                                 & " FROM         tblShopOrderAlteration INNER JOIN tblDefCreditCards ON tblShopOrderAlteration.Credit_Card_id_forAdvance = tblDefCreditCards.Credit_Card_ID  " _
                                 & " WHERE Shop_ID = '" & objShopCreditCard.Shop.ShopID & "' AND tblShopOrderAlteration.Credit_Card_id_forAdvance " _
                                 & " IN  (SELECT Credit_Card_ID from tblDefCreditCards where Credit_Card_ID not IN " _
                                 & " (" & strCreditCards & "))"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql, Nothing)
                If dr.HasRows = False Then
                    strSql = "SELECT DISTINCT tblShopOrderAlteration.shop_id AS [Shop ID], tblShopOrderAlteration.Credit_Card_id_forBalance AS [Credit Card ID], " _
                         & " tblDefCreditCards.field_name AS [Credit Card Name]  " _
                         & " FROM         tblShopOrderAlteration INNER JOIN tblDefCreditCards ON tblShopOrderAlteration.Credit_Card_id_forBalance = tblDefCreditCards.Credit_Card_ID  " _
                         & " WHERE Shop_ID = '" & objShopCreditCard.Shop.ShopID & "' AND tblShopOrderAlteration.Credit_Card_id_forBalance " _
                                 & " IN  (SELECT Credit_Card_ID from tblDefCreditCards where Credit_Card_ID not IN " _
                                 & " (" & strCreditCards & "))"
                    Using dr1 As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql, Nothing)
                        If dr1.HasRows Then
                            Dim strAccounts As String = String.Empty
                            Do While dr1.Read
                                ' Names are accumulated in brackets, for example "[CardA] [CardB]
                                ' ", and placed in the exception text after a line break.
                                strAccounts &= "[" & dr1("Credit Card Name").ToString & "] "
                            Loop
                            Throw New Exception("Transaction exist against some not selected Credit Cards:  " & vbCrLf & strAccounts)
                        End If
                    End Using
                Else
                    Dim strAccounts As String = String.Empty
                    Do While dr.Read
                        strAccounts &= "[" & dr("Credit Card Name").ToString & "] "
                    Loop
                    Throw New Exception("Transaction exist against some not selected Credit Cards:  " & vbCrLf & strAccounts)
                End If
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Update"
    ''' <summary>
    ''' Replaces a shop's card set in one transaction. It deletes the shop's rows whose
    ''' shop_credit_card_id is not in the list, updates entries with a positive ID, and inserts
    ''' entries with ID 0 or less. The delete runs first, so the rows inserted afterwards are not
    ''' removed by it. Any exception rolls back all of these steps and is rethrown.
    ''' </summary>
    Public Function Update(ByVal objShopCreditCard As Model.ShopCreditCards) As Boolean
        Dim con As New SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim tran As SqlTransaction = con.BeginTransaction
        Try
            Dim strSql As String
            ' The leading "0" keeps the NOT IN list non-empty. If no entry carries an existing ID,
            ' every row for the shop is deleted.
            Dim strShopCreditCards As String = "0"
            For Each objSC As ShopCreditCards In objShopCreditCard.ShopCreditCardList
                strShopCreditCards &= "," & objSC.ShopCreditCardID
            Next
            strSql = "Delete from tblDefShopCreditCards where shop_ID ='" & objShopCreditCard.Shop.ShopID & "' AND  shop_credit_card_id NOT IN (" & strShopCreditCards & ") "
            SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSql, Nothing, 0L)

            With objShopCreditCard.ActivityLog
                .SQLType = "DELETE"
                .TableName = "tblDefShopCreditCards"
                .SQL = strSql
            End With
            ' The shared ActivityLog gets one SQL log per statement, each written when that
            ' statement runs. A single activity log with an empty LogRef and RefType is written at
            ' the end.
            UtilityDAL.BuildSQLLog(objShopCreditCard.ActivityLog, tran)
            For Each objSC As ShopCreditCards In objShopCreditCard.ShopCreditCardList
                If objSC.ShopCreditCardID > 0 Then
                    ' Comments are trimmed and single quotes are doubled, so "it's" is stored
                    ' through "it''s". Trim is called on Comments, so each entry needs a
                    ' non-Nothing Comments value. The commission is sent as quoted text for SQL
                    ' Server to convert.
                    strSql = "Update tblDefShopCreditCards Set  Comments = '" & objSC.Comments.Trim.Replace("'", "''") & "', " _
                           & " Credit_Card_Commission  = '" & objSC.ShopCreditCardCommission & "' " _
                           & " WHERE shop_credit_card_id ='" & objSC.ShopCreditCardID & "'"
                    SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSql, Nothing, 0L)

                    With objShopCreditCard.ActivityLog
                        .SQLType = "UPDATE"
                        .TableName = "tblDefShopCreditCards"
                        .SQL = strSql
                    End With
                    UtilityDAL.BuildSQLLog(objShopCreditCard.ActivityLog, tran)
                Else
                    ' A new row takes its shop ID from the entry's own Shop, not from
                    ' objShopCreditCard.Shop.
                    strSql = "INSERT INTO tblDefShopCreditCards (shop_id, Credit_card_id, comments, Credit_Card_Commission ) " _
                           & " VALUES ('" & objSC.Shop.ShopID & "','" & objSC.CreditCard.CreditCardID & "','" _
                           & objSC.Comments.Trim.Replace("'", "''") & "','" & objSC.ShopCreditCardCommission & "') "
                    SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSql, Nothing, 0L)

                    With objShopCreditCard.ActivityLog
                        .SQLType = "INSERT"
                        .TableName = "tblDefShopCreditCards"
                        .SQL = strSql
                    End With
                    UtilityDAL.BuildSQLLog(objShopCreditCard.ActivityLog, tran)
                End If
            Next

            With objShopCreditCard.ActivityLog
                .FormAction = "Update"
                .LogRef = ""
                .RefType = ""
            End With
            UtilityDAL.BuildActivityLog(objShopCreditCard.ActivityLog, tran)

            tran.Commit()
            Return True
        Catch ex As SqlException
            tran.Rollback()
            Throw ex
        Catch ex As Exception
            tran.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try
    End Function

#End Region

#Region " Get Dataset "

#Region "Get Shop Credit Card By Shop"
    ''' <summary>
    ''' Returns every defined credit card, right-joined to this shop's rows. Cards the shop does not
    ''' use still appear, with Select = 0 and null shop fields. Is ReadOnly is 1 only when the
    ''' card's ReadOnly text equals 'ReadOnly'.
    ''' </summary>
    Public Function GetAll(ByVal objShop As Model.Shop) As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSql As String
            strSql = "SELECT     tblDefShopCreditCards.shop_credit_card_id AS [Shop Credit Card ID], tblDefShopCreditCards.shop_id AS [Shop ID]," _
                   & " tblDefCreditCards.credit_card_id AS [Credit Card ID], CONVERT(bit, CASE WHEN tblDefShopCreditCards.Credit_Card_id IS NULL THEN 0 ELSE 1 END)" _
                   & " AS [Select], tblDefCreditCards.field_name AS [Credit Card], tblDefShopCreditCards.credit_card_commission as [Commission %], tblDefShopCreditCards.comments as [Comments], CONVERT(bit, CASE WHEN tblDefCreditCards.ReadOnly = 'ReadOnly' THEN 1 ELSE 0 END)" _
                   & " AS [Is ReadOnly] " _
                   & " FROM         (SELECT     shop_credit_card_id, shop_id, credit_card_id, credit_card_commission, comments, sort_order, readonly" _
                   & " FROM  tblDefShopCreditCards AS tblDefShopCreditCards_1 WHERE (shop_id = " & objShop.ShopID & ")) AS tblDefShopCreditCards  " _
                   & "  RIGHT OUTER JOIN tblDefCreditCards ON tblDefShopCreditCards.credit_card_id = tblDefCreditCards.credit_card_id " _
                   & " ORDER BY [Credit Card] "

            da = New SqlDataAdapter(strSql, SQLHelper.CON_STR)

            Dim dt As New DataTable("GetShopCreditCardList")
            da.Fill(dt)
            Return dt
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

#End Region

#Region "Get All Shops CreditCard"
    ''' <summary>
    ''' Returns every shop's card rows, ordered by shop. The table is named with the string of the
    ''' ShopCreditCard key from Utility's EnumHashTableKeyConstants.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSql As String
            strSql = "SELECT     shop_credit_card_id AS [Shop Credit Card ID], shop_id AS [Shop ID], credit_card_id AS [Credit Card ID],  " _
                   & " credit_card_commission AS [Credit Card Commission], comments AS Comments, sort_order AS [Sort Order], readonly AS [Read Only] " _
                   & " FROM         tblDefShopCreditCards " _
                   & " ORDER BY [Shop ID] "
            da = New SqlDataAdapter(strSql, SQLHelper.CON_STR)

            Dim dt As New DataTable(Utility.Utility.EnumHashTableKeyConstants.ShopCreditCard.ToString)
            da.Fill(dt)
            Return dt
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function


#End Region

#End Region

End Class
