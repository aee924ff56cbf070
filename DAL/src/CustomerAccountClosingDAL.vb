Imports System.Data.SqlClient
Imports Model
''' <summary>
''' Data access for tblMemberClosing: a customer's closing balance at a shop on a day. Each write
''' runs with its SQL and activity logs in one transaction.
''' </summary>
Public Class CustomerAccountClosingDAL

    ''' <summary>
    ''' Saves the closing; MemberClosingID takes the new row's ID.
    ''' </summary>
    Public Function Add(ByVal objClosing As CustomerAccountClosing) As Boolean
        ' The Using block disposes the connection on every exit, and the Catch below rolls back
        ' before that happens, so the transaction always ends first.
        Using Con As New SqlConnection(SQLHelper.CON_STR)
            Con.Open()
            Dim trans As SqlTransaction = Con.BeginTransaction()
            Try
                ' SELECT SCOPE_IDENTITY() runs in the same batch, so the scalar result is the
                ' identity this insert created; transcation_time takes the server clock through
                ' GETDATE(), not a parameter.
                Dim strSQL As String = "INSERT INTO tblMemberClosing (member_id, closing_date, closing_balance, shop_id, transcation_time, comments) " & _
                                       " VALUES (@MemberID, @ClosingDate, @ClosingBalance, @ShopID, GETDATE(), @Comments) SELECT SCOPE_IDENTITY()"
                Dim objParams(4) As SqlParameter
                objParams(0) = SQLHelper.CreateParameter("@MemberID", SqlDbType.Int, objClosing.Customer.MemberID)
                objParams(1) = SQLHelper.CreateParameter("@ClosingDate", SqlDbType.DateTime, objClosing.ClosingDate)
                objParams(2) = SQLHelper.CreateParameter("@ClosingBalance", SqlDbType.Decimal, objClosing.ClosingBalance)
                objParams(3) = SQLHelper.CreateParameter("@ShopID", SqlDbType.Int, objClosing.Shop.ShopID)
                objParams(4) = SQLHelper.CreateParameter("@Comments", SqlDbType.NVarChar, objClosing.Comments)
                ' SCOPE_IDENTITY() comes back as a decimal, so it is converted to Int32. The log
                ' steps below read MemberClosingID, so this assignment must come before them.
                objClosing.MemberClosingID = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, objParams))

                objClosing.ActivityLog.SQLType = "INSERT"
                objClosing.ActivityLog.TableName = "tblMemberClosing"
                ' The logged statement is a literal copy of the insert that includes the new ID.
                ' Quotes in Comments are doubled, so a comment such as it's is written as it''s,
                ' and Nothing becomes an empty string.
                objClosing.ActivityLog.SQL = "INSERT INTO tblMemberClosing (member_closing_id, member_id, closing_date, closing_balance, shop_id, transcation_time, comments) VALUES (" & _
                    objClosing.MemberClosingID & ", " & objClosing.Customer.MemberID & ", '" & objClosing.ClosingDate.ToString("yyyy-MM-dd HH:mm:ss") & "', " & _
                    objClosing.ClosingBalance & ", " & objClosing.Shop.ShopID & ", GETDATE(), N'" & If(objClosing.Comments, "").Replace("'", "''") & "')"
                ' Both log calls get the same transaction, so the log rows are committed or rolled
                ' back together with the closing row.
                UtilityDAL.BuildSQLLog(objClosing.ActivityLog, trans)

                objClosing.ActivityLog.FormAction = "Save"
                ' The reference logged here is the new closing ID; Deleted logs the member ID
                ' instead.
                objClosing.ActivityLog.LogRef = objClosing.MemberClosingID
                objClosing.ActivityLog.RefType = "Closing ID"
                UtilityDAL.BuildActivityLog(objClosing.ActivityLog, trans)

                trans.Commit()
                Return True
            Catch ex As Exception
                trans.Rollback()
                ' A bare Throw rethrows the original exception with its stack trace, after the
                ' rollback has undone the insert and any log rows.
                Throw
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Deletes the customer's closing at the shop: the row MemberClosingID names, or, when it is
    ''' not set, the closing on the day of ClosingDate.
    ''' </summary>
    Public Function Deleted(ByVal objClosing As CustomerAccountClosing) As Boolean
        Using Con As New SqlConnection(SQLHelper.CON_STR)
            Con.Open()
            Dim trans As SqlTransaction = Con.BeginTransaction()
            Try
                Dim strSQL As String
                Dim strLogSQL As String
                Dim objParams() As SqlParameter
                ' An ID of zero or below selects the fallback, which matches by member, shop and
                ' calendar day.
                If objClosing.MemberClosingID > 0 Then
                    strSQL = "DELETE FROM tblMemberClosing WHERE member_closing_id = @MemberClosingID"
                    objParams = New SqlParameter() {SQLHelper.CreateParameter("@MemberClosingID", SqlDbType.Int, objClosing.MemberClosingID)}
                    strLogSQL = "DELETE FROM tblMemberClosing WHERE member_closing_id = " & objClosing.MemberClosingID
                Else
                    ' The range runs from midnight up to, but not including, the next midnight.
                    ' For a closing dated 14:30, @DayStart is 00:00 that day and @DayEnd is 00:00
                    ' the next. Every time on that day matches, whatever the time part is, and the
                    ' fallback removes all matching rows, not just one.
                    strSQL = "DELETE FROM tblMemberClosing WHERE member_id = @MemberID AND shop_id = @ShopID " & _
                             " AND closing_date >= @DayStart AND closing_date < @DayEnd"
                    objParams = New SqlParameter() { _
                        SQLHelper.CreateParameter("@MemberID", SqlDbType.Int, objClosing.Customer.MemberID), _
                        SQLHelper.CreateParameter("@ShopID", SqlDbType.Int, objClosing.Shop.ShopID), _
                        SQLHelper.CreateParameter("@DayStart", SqlDbType.DateTime, objClosing.ClosingDate.Date), _
                        SQLHelper.CreateParameter("@DayEnd", SqlDbType.DateTime, objClosing.ClosingDate.Date.AddDays(1))}
                    strLogSQL = "DELETE FROM tblMemberClosing WHERE member_id = " & objClosing.Customer.MemberID & " AND shop_id = " & objClosing.Shop.ShopID & _
                                " AND closing_date >= '" & objClosing.ClosingDate.Date.ToString("yyyy-MM-dd") & "' AND closing_date < '" & objClosing.ClosingDate.Date.AddDays(1).ToString("yyyy-MM-dd") & "'"
                End If
                ' The affected-row count is ignored, so True is returned after commit even when no
                ' row matched.
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, objParams)

                objClosing.ActivityLog.SQLType = "DELETE"
                objClosing.ActivityLog.TableName = "tblMemberClosing"
                objClosing.ActivityLog.SQL = strLogSQL
                UtilityDAL.BuildSQLLog(objClosing.ActivityLog, trans)

                objClosing.ActivityLog.FormAction = "Delete"
                ' For both delete paths, the log reference is the member ID, not the closing ID.
                objClosing.ActivityLog.LogRef = objClosing.Customer.MemberID
                objClosing.ActivityLog.RefType = "Member ID"
                UtilityDAL.BuildActivityLog(objClosing.ActivityLog, trans)

                trans.Commit()
                Return True
            Catch ex As Exception
                trans.Rollback()
                Throw
            End Try
        End Using
    End Function

    ''' <summary>
    ''' The date of the customer's first closing, or a date a hundred years back when there is none.
    ''' </summary>
    Public Shared Function GetFirstOpeningDate(ByVal MemberID As Integer) As Date
        ' The first closing is the row with the smallest member_closing_id, not the earliest
        ' closing_date. When the member has no rows, MIN yields NULL and the outer query returns
        ' nothing.
        Dim strSQL As String = "SELECT closing_date FROM tblMemberClosing WHERE member_closing_id = " & _
                               " (SELECT MIN(member_closing_id) FROM tblMemberClosing WHERE member_id = @MemberID)"
        Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, _
                New SqlParameter() {SQLHelper.CreateParameter("@MemberID", SqlDbType.Int, MemberID)})
            ' When no row is found, or the date is NULL, the reader path is skipped and the
            ' fallback below applies.
            If dr.Read() AndAlso Not IsDBNull(dr("closing_date")) Then
                Return Convert.ToDateTime(dr("closing_date"))
            End If
        End Using
        ' The fallback is counted back from the local clock (Now), not the server clock. Today's
        ' date minus 100 years gives callers a start date earlier than any closing date this
        ' method returns.
        Return Now.Date.AddYears(-100)
    End Function

End Class
