Imports System.Data.SqlClient
Imports Model

''' <summary>
''' Data access for a shop's discount sharing rows in tblDefShopCommissionSharing. It checks credit
''' card changes against order alterations, rewrites or edits the open sharing rows in one
''' transaction, deletes open rows and reads grid data, and logs every write statement through
''' UtilityDAL.
''' </summary>
Public Class ShopDiscountSharingDAL
    ''' <summary>
    ''' Returns True only when no order alteration for the shop used a credit card missing from
    ''' ShopCreditCardList, whether as the advance card or the balance card. Otherwise it throws
    ''' with the names of those cards, so it never returns False.
    ''' </summary>
    Public Function IsValidateForUpdate(ByVal objShopCreditCard As Model.ShopCreditCards) As Boolean
        Try
            Dim strSelect As String
            ' The list starts with "0" so the NOT IN clause stays valid SQL when no card is
            ' selected. For example, cards 3 and 7 give "0,3,7", and an empty list gives "0", so
            ' every card ID except 0 counts as not selected.
            Dim strCreditCardIDs As String = "0"
            For Each objShopCreditCartItem As Model.ShopCreditCards In objShopCreditCard.ShopCreditCardList
                strCreditCardIDs += "," & objShopCreditCartItem.CreditCard.CreditCardID
            Next
            ' Advance check: this finds the distinct cards used in Credit_Card_id_forAdvance for
            ' this shop whose ID is not in the selected list.
            strSelect = "SELECT DISTINCT tblShopOrderAlteration.shop_id AS [Shop ID], tblShopOrderAlteration.Credit_Card_id_forAdvance AS [Credit Card ID],  tblDefCreditCards.field_name AS [Credit Card Name]   FROM         tblShopOrderAlteration INNER JOIN tblDefCreditCards ON tblShopOrderAlteration.Credit_Card_id_forAdvance = tblDefCreditCards.Credit_Card_ID   WHERE Shop_ID = '" & objShopCreditCard.Shop.ShopID & "' AND tblShopOrderAlteration.Credit_Card_id_forAdvance  IN  (SELECT Credit_Card_ID from tblDefCreditCards where Credit_Card_ID not IN  (" & strCreditCardIDs & "))"

            Using drAdvance As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSelect, Nothing)
                ' The query text is swapped for the balance version only when no advance card
                ' matches. Otherwise the Else branch throws first, so the second reader always
                ' runs the balance query.
                If Not drAdvance.HasRows Then
                    strSelect = "SELECT DISTINCT tblShopOrderAlteration.shop_id AS [Shop ID], tblShopOrderAlteration.Credit_Card_id_forBalance AS [Credit Card ID],  tblDefCreditCards.field_name AS [Credit Card Name]   FROM         tblShopOrderAlteration INNER JOIN tblDefCreditCards ON tblShopOrderAlteration.Credit_Card_id_forBalance = tblDefCreditCards.Credit_Card_ID   WHERE Shop_ID = '" & objShopCreditCard.Shop.ShopID & "' AND tblShopOrderAlteration.Credit_Card_id_forBalance  IN  (SELECT Credit_Card_ID from tblDefCreditCards where Credit_Card_ID not IN  (" & strCreditCardIDs & "))"
                Else
                    Dim strCreditCards As String = String.Empty
                    While drAdvance.Read()
                        ' Names are gathered in brackets with a space after each, for example "[A]
                        ' [B] ", and then shown in the exception message.
                        strCreditCards += "[" + drAdvance("Credit Card Name").ToString + "] "
                    End While
                    Throw New Exception("Transaction exist against some not selected Credit Cards:  " & vbCrLf & strCreditCards)
                End If
                ' Same check on Credit_Card_id_forBalance. Any row found here also stops the
                ' method with the card names.
                Using drBalance As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSelect, Nothing)
                    If drBalance.HasRows Then
                        Dim strCreditCards As String = String.Empty
                        While drBalance.Read()
                            strCreditCards += "[" + drBalance("Credit Card Name").ToString + "] "
                        End While
                        Throw New Exception("Transaction exist against some not selected Credit Cards:  " & vbCrLf & strCreditCards)
                    End If
                End Using
            End Using
            Return True

        Catch ex As Exception
            ' Rethrows every failure to the caller, including the validation exceptions raised
            ' above.
            Throw ex
        End Try
    End Function
    Public Function Save(ByVal objShopDiscountSharing As Model.ShopDiscountSharing) As Boolean

    End Function
    ''' <summary>
    ''' Writes a shop's edited sharing list inside one transaction on its own connection. It first
    ''' closes or deletes the open rows, then updates or inserts each list item, logging each
    ''' statement and finally one activity entry. Any exception rolls everything back and is
    ''' rethrown.
    ''' </summary>
    Public Function Update(ByVal objShopDiscountSharing As Model.ShopDiscountSharing) As Boolean

        Dim con As New SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim trans As SqlTransaction
        trans = con.BeginTransaction
        Try

            Dim strSQL As String

            ' For a new entry, every open row of the shop gets End_Date set to the server time.
            ' This takes the rows out of the open set (End_Date IS NULL), so they show up in
            ' GetAll's "Show History" mode instead of being lost.
            If objShopDiscountSharing.IsNewEntry Then

                strSQL = "Update tblDefShopCommissionSharing SET  End_Date = GetDate()  WHERE shop_ID ='" & objShopDiscountSharing.Shop.ShopID & "' AND  End_Date IS NULL "
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

                objShopDiscountSharing.ActivityLog.SQLType = "UPDATE"
                objShopDiscountSharing.ActivityLog.TableName = "tblDefShopCommissionSharing"
                objShopDiscountSharing.ActivityLog.SQL = strSQL
                DAL.UtilityDAL.BuildSQLLog(objShopDiscountSharing.ActivityLog, trans)
            Else

                ' The "0" seed keeps NOT IN valid, as in IsValidateForUpdate. For example, list
                ' IDs 12, 0 and 15 give "0,12,0,15", so open rows 12 and 15 survive and the shop's
                ' other open rows are deleted.
                Dim strShopSharingId As String = "0"
                For Each objShopSharingItem As Model.ShopDiscountSharing In objShopDiscountSharing.ShopDiscountSharingLists
                    strShopSharingId += "," & objShopSharingItem.ShopDiscountSharingID
                Next
                ' Only open rows (END_DATE IS NULL) are removed. Closed history rows are never
                ' touched here.
                strSQL = "Delete from tblDefShopCommissionSharing where shop_ID ='" & objShopDiscountSharing.Shop.ShopID & "' AND  shop_commision_id NOT IN (" & strShopSharingId & ") AND END_DATE IS NULL"
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

                objShopDiscountSharing.ActivityLog.SQLType = "DELETE"
                objShopDiscountSharing.ActivityLog.TableName = "tblDefShopCommissionSharing"
                objShopDiscountSharing.ActivityLog.SQL = strSQL
                DAL.UtilityDAL.BuildSQLLog(objShopDiscountSharing.ActivityLog, trans)

            End If
            ' An item with a positive ShopDiscountSharingID updates its existing row by ID. An
            ' item with zero or a negative ID is inserted as a new row.
            For Each objShopDiscountSharing1 As Model.ShopDiscountSharing In objShopDiscountSharing.ShopDiscountSharingLists

                If objShopDiscountSharing1.ShopDiscountSharingID > 0 Then

                    ' Comments have single quotes doubled so the value stays inside its SQL
                    ' literal. A StartDate equal to Nothing (the DateTime default) writes NULL.
                    ' Any other date is written with the invariant "yyyyMMdd HH:mm:ss" pattern,
                    ' which SQL Server reads the same way under any language setting. IIf
                    ' evaluates both branches, so the default date is formatted too, which causes
                    ' no harm.
                    strSQL = "Update tblDefShopCommissionSharing Set  discount_percentage  = '" & objShopDiscountSharing1.ShopShare & "', " & " Comments = '" & objShopDiscountSharing1.Comments.Trim.Replace("'", "''") & "', " & " start_date  = " & IIf(objShopDiscountSharing1.StartDate = Nothing, "NULL", "'" & objShopDiscountSharing1.StartDate.ToString("yyyyMMdd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'") & " " & " WHERE shop_commision_id ='" & objShopDiscountSharing1.ShopDiscountSharingID & "'"
                    SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

                    ' One ActivityLog object is reused for every statement. Its fields are
                    ' overwritten before each BuildSQLLog call, so each log entry records the
                    ' statement just run.
                    objShopDiscountSharing.ActivityLog.SQLType = "UPDATE"
                    objShopDiscountSharing.ActivityLog.TableName = "tblDefShopCommissionSharing"
                    objShopDiscountSharing.ActivityLog.SQL = strSQL
                    DAL.UtilityDAL.BuildSQLLog(objShopDiscountSharing.ActivityLog, trans)

                Else

                    ' A new row takes its shop and discount from the item, not from the parent
                    ' object. end_date is left unset, so the row joins the open set at once.
                    strSQL = "INSERT INTO tblDefShopCommissionSharing (shop_id, discount_id, comments, discount_percentage, start_date )  " & "VALUES ('" & objShopDiscountSharing1.Shop.ShopID & "','" & objShopDiscountSharing1.DiscountID & "','" & objShopDiscountSharing1.Comments.Trim.Replace("'", "''") & "','" & objShopDiscountSharing1.ShopShare & "'," & IIf(objShopDiscountSharing1.StartDate = Nothing, "NULL", "'" & objShopDiscountSharing1.StartDate.ToString("yyyyMMdd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'") & ") "
                    SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

                    objShopDiscountSharing.ActivityLog.SQLType = "INSERT"
                    objShopDiscountSharing.ActivityLog.TableName = "tblDefShopCommissionSharing"
                    objShopDiscountSharing.ActivityLog.SQL = strSQL
                    DAL.UtilityDAL.BuildSQLLog(objShopDiscountSharing.ActivityLog, trans)

                End If

            Next
            ' After all row writes, one activity entry with action "Update" is written on the same
            ' transaction. It therefore commits or rolls back together with the data.
            objShopDiscountSharing.ActivityLog.FormAction = "Update"
            objShopDiscountSharing.ActivityLog.LogRef = ""
            objShopDiscountSharing.ActivityLog.RefType = ""
            DAL.UtilityDAL.BuildActivityLog(objShopDiscountSharing.ActivityLog, trans)


            ' Commit runs only after every statement and log call has succeeded. The Finally block
            ' closes the connection on both the success path and the failure path.
            trans.Commit()
            Return True
        Catch ex As SqlException
            trans.Rollback()
            Throw ex
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try

    End Function
    ''' <summary>
    ''' Removes every open sharing row for the shop and keeps closed history rows. It logs the
    ''' statement plus a "DELETE" activity entry in one transaction, which is rolled back and
    ''' rethrown on any error.
    ''' </summary>
    Public Function Delete(ByVal objShopDiscountSharing As Model.ShopDiscountSharing) As Boolean
        Dim con As New SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim trans As SqlTransaction
        trans = con.BeginTransaction
        Try
            Dim strSQL As String
            strSQL = "Delete from tblDefShopCommissionSharing where shop_ID ='" & objShopDiscountSharing.Shop.ShopID & "' AND  END_DATE IS NULL"
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

            objShopDiscountSharing.ActivityLog.SQLType = "DELETE"
            objShopDiscountSharing.ActivityLog.TableName = "tblDefShopCommissionSharing"
            objShopDiscountSharing.ActivityLog.SQL = strSQL
            DAL.UtilityDAL.BuildSQLLog(objShopDiscountSharing.ActivityLog, trans)

            objShopDiscountSharing.ActivityLog.FormAction = "DELETE"
            objShopDiscountSharing.ActivityLog.LogRef = ""
            objShopDiscountSharing.ActivityLog.RefType = ""
            DAL.UtilityDAL.BuildActivityLog(objShopDiscountSharing.ActivityLog, trans)

            trans.Commit()
            Return True
        Catch ex As SqlException
            trans.Rollback()
            Throw ex
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns one row per discount type from cboTableCollection (CboTableName
    ''' 'cboDiscountSharing'), right-joined to sharing rows. Types with no matching row still
    ''' appear, with null shares. strCondition chooses which sharing rows are joined: shop_id 0 for
    ''' NewRecord, the shop's open rows for Fetch, or its closed rows for "Show History".
    ''' </summary>
    Public Function GetAll(ByVal objShop As Model.Shop, Optional ByVal strCondition As String = "") As DataTable
        Dim sda As SqlDataAdapter
        Try
            Dim strSQL As String
            If (strCondition = Utility.Utility.EnumDataMode.NewRecord.ToString) Then
                ' NewRecord mode reads the open rows stored under shop_id 0, not under objShop, so
                ' objShop is ignored here. The type column comes from whichever column
                ' gstrInputLanguage names.
                strSQL = "SELECT     ExistingSharing.[Discount Sharing ID], cboSharingDiscountTypes.[Discount ID], cboSharingDiscountTypes.[Discount Type], ExistingSharing.[Shop Share], ExistingSharing.[HO Share], ExistingSharing.comments as [Comments], ExistingSharing.start_date as [Start Date], ExistingSharing.end_date as [End Date] " & " FROM  " & " (SELECT     shop_commision_id AS [Discount Sharing ID], discount_id AS [Discount ID],   discount_percentage AS [Shop Share], 100 - discount_percentage AS [HO Share], comments, start_date, end_date " & " FROM  tblDefShopCommissionSharing  WHERE  (shop_id =  0 ) AND(end_date IS  NULL)) AS ExistingSharing  " & " RIGHT OUTER JOIN  " & " (SELECT     CboID AS [Discount ID], " & Utility.Utility.gstrInputLanguage & " AS [Discount Type], SortOrder AS [Sort Order] FROM  cboTableCollection WHERE  (CboTableName = 'cboDiscountSharing')) AS cboSharingDiscountTypes  " & " ON cboSharingDiscountTypes.[Discount ID] = ExistingSharing.[Discount ID] " & " ORDER BY [Sort Order] "
            ElseIf (strCondition = Utility.Utility.EnumDataMode.Fetch.ToString) Then
                ' HO Share is derived as 100 minus the shop share, so a shop share of 30 gives an
                ' HO share of 70. In Fetch mode only, a shop share of 0 and an HO share of 100
                ' both come back as NULL, so a 0% row displays as blank, the same as a type with
                ' no row.
                strSQL = "SELECT     ExistingSharing.[Discount Sharing ID], cboSharingDiscountTypes.[Discount ID], cboSharingDiscountTypes.[Discount Type], CASE WHEN ExistingSharing.[Shop Share]=0 THEN NULL ELSE ExistingSharing.[Shop Share] END AS [Shop Share], CASE WHEN ExistingSharing.[HO Share] = 100 THEN NULL ELSE ExistingSharing.[HO Share] END AS [HO Share], ExistingSharing.comments as [Comments], ExistingSharing.start_date as [Start Date], ExistingSharing.end_date as [End Date] " & " FROM  " & " (SELECT     shop_commision_id AS [Discount Sharing ID], discount_id AS [Discount ID],   discount_percentage AS [Shop Share], 100 - discount_percentage AS [HO Share], comments, start_date, end_date " & " FROM  tblDefShopCommissionSharing  WHERE  (shop_id =  " & objShop.ShopID & ") AND(end_date IS  NULL)) AS ExistingSharing  " & " RIGHT OUTER JOIN  " & " (SELECT     CboID AS [Discount ID], " & Utility.Utility.gstrInputLanguage & " AS [Discount Type], SortOrder AS [Sort Order] FROM  cboTableCollection WHERE  (CboTableName = 'cboDiscountSharing')) AS cboSharingDiscountTypes  " & " ON cboSharingDiscountTypes.[Discount ID] = ExistingSharing.[Discount ID] " & " ORDER BY [Sort Order] "
            ElseIf (strCondition = "Show History") Then
                ' History mode joins closed rows only, sorted newest End Date first and then by
                ' sort order. A type with several closed rows appears once per row, and a type
                ' with none appears once with nulls.
                strSQL = "SELECT     ExistingSharing.[Discount Sharing ID], cboSharingDiscountTypes.[Discount ID], cboSharingDiscountTypes.[Discount Type], ExistingSharing.[Shop Share], ExistingSharing.[HO Share], ExistingSharing.comments as [Comments], ExistingSharing.start_date as [Start Date], ExistingSharing.end_date as [End Date] " & "FROM  " & " (SELECT     shop_commision_id AS [Discount Sharing ID], discount_id AS [Discount ID],   discount_percentage AS [Shop Share], 100 - discount_percentage AS [HO Share], comments, start_date, end_date " & " FROM  tblDefShopCommissionSharing  WHERE  (shop_id =  " & objShop.ShopID & ") AND(end_date IS  NOT  NULL)) AS ExistingSharing  " & " RIGHT OUTER JOIN  " & " (SELECT     CboID AS [Discount ID], " & Utility.Utility.gstrInputLanguage & " AS [Discount Type], SortOrder AS [Sort Order] FROM  cboTableCollection WHERE  (CboTableName = 'cboDiscountSharing')) AS cboSharingDiscountTypes  " & " ON cboSharingDiscountTypes.[Discount ID] = ExistingSharing.[Discount ID] " & " ORDER BY  [End Date] Desc , [Sort Order] asc"
            End If
            ' The adapter is built from the connection string, so it opens and closes its own
            ' connection during Fill.
            sda = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dtbDiscountSharing As New DataTable(Utility.Utility.EnumHashTableKeyConstants.HRMS.ToString)
            sda.Fill(dtbDiscountSharing)
            Return dtbDiscountSharing
        Catch sqlException As SqlException
            Throw sqlException
        Catch ex As Exception
            Throw ex
        Finally
            sda = Nothing
        End Try
    End Function

End Class
