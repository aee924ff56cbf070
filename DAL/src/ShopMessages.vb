Imports System.Data.SqlClient
Imports Model
Imports Utility
Public Class ShopMessages

    ''' <summary>
    ''' Returns messages whose date, ignoring time, lies from FromDate to ToDate inclusive, newest
    ''' first. The list can be limited to the shops in ShopIDs and to one status. Each row shows the
    ''' sender and recipient ids, their names (Head Office for -1) and Read or Unread.
    ''' </summary>
    Public Function GetRecords(ByVal ObjShopMessages As Model.ShopMessage) As DataTable
        Dim strSQL As String = ""
        Dim WhereClause As String
        Dim da As SqlClient.SqlDataAdapter
        Try
            strSQL = " SELECT tblShopMessages.Message_id, tblShopMessages.Message_from as Message_from_id, tblShopMessages.Message_to as Message_to_id, tblShopMessages.message_date, tblShopMessages.message_content, " & _
                     " CASE WHEN tblshopmessages.Message_from = -1 THEN 'Head Office' ELSE tbldefshops.shop_name END AS Message_From, " & _
                     "CASE WHEN tblshopmessages.Message_to = -1 THEN 'Head Office' ELSE tbldefshops.shop_name END AS Message_To, " & _
                     "CASE WHEN tblShopMessages.message_status=1 then 'Read' ELSE 'Unread' END AS Message_Status " & _
                     " FROM tblShopMessages LEFT JOIN tblDefShops ON tblDefShops.shop_id = tblShopMessages.message_from OR tblDefShops.shop_id = tblShopMessages.message_to "

            ' ShopIDs is a comma-separated id list. ToIdList rewrites each entry as an integer, so
            ' a non-numeric entry throws before any query runs. A message matches when either its
            ' sender or its recipient is in the list.
            If ObjShopMessages.ShopIDs <> "" Then
                Dim shopIdList As String = ToIdList(ObjShopMessages.ShopIDs)
                WhereClause = " AND (tblshopmessages.message_from in (" & shopIdList & ") or tblshopmessages.message_to in (" & shopIdList & "))"
            Else
                WhereClause = ""
            End If

            ' Only 0 and 1 filter by status; any other value, such as -1, returns read and unread
            ' messages alike.
            If ObjShopMessages.MessageStatus = 0 Or ObjShopMessages.MessageStatus = 1 Then
                WhereClause = WhereClause + " AND tblshopmessages.message_status = " & ObjShopMessages.MessageStatus
            End If

            ' 1 = 1 lets every optional fragment start with AND. CONVERT style 120 gives
            ' yyyy-mm-dd hh:mi:ss, and LEFT 10 keeps only the date. That text compares in date
            ' order against the yyyy-MM-dd bounds, so a message late on ToDate is still included.
            strSQL += " Where 1 = 1 AND LEFT(CONVERT(varchar,tblshopmessages.message_Date,120),10) >= '" & Format(ObjShopMessages.FromDate, "yyyy-MM-dd") & "' and LEFT(CONVERT(varchar,tblshopmessages.message_Date,120),10) <= '" & Format(ObjShopMessages.ToDate, "yyyy-MM-dd") & "' " & WhereClause

            strSQL += " ORDER BY tblShopMessages.message_date DESC "


            da = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable("ShopMessages")
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Inserts one unread (status 0) message per id in ShopIDs, all in one transaction, and logs
    ''' each insert in it. For each id, whichever of sender and recipient is not -1 is replaced by
    ''' that id. Example: with MessageFrom -1 and ids "3,7", the rows go from -1 to 3 and from -1 to
    ''' 7.
    ''' </summary>
    Public Function AddRcords(ByVal objShopMessage As Model.ShopMessage) As Boolean
        Dim connection As New SqlConnection(SQLHelper.CON_STR)
        connection.Open()
        Dim Count As Integer
        Dim transaction As SqlTransaction = connection.BeginTransaction()

        Try

            Dim arr As Array = Split(ToIdList(objShopMessage.ShopIDs), ",")
            Count = arr.Length


            For i = 0 To Count - 1

                Dim strSQL As String = " Insert into tblshopmessages (message_date, message_from, message_to,message_content,message_status) " & _
                                        " values ('" & Format(objShopMessage.MessageDate, "yyyy-MM-dd") & "'," & _
                                        IIf(objShopMessage.MessageFrom = -1, objShopMessage.MessageFrom, arr(i)) & "," & _
                                        IIf(objShopMessage.MessageTo = -1, objShopMessage.MessageTo, arr(i)) & "," & _
                                        "@message_content,0) "

                ' The content goes in as a parameter, so quotes in it need no doubling; Nothing is
                ' stored as an empty string.
                Dim parameters As SqlParameter() = {New SqlParameter("@message_content", If(objShopMessage.MessageContext, ""))}
                SQLHelper.ExecuteScaler(transaction, CommandType.Text, strSQL, parameters)
                objShopMessage.ActivityLog.SQLType = "INSERT"
                objShopMessage.ActivityLog.TableName = "tblshopmessages"
                objShopMessage.ActivityLog.SQL = strSQL
                UtilityDAL.BuildSQLLog(objShopMessage.ActivityLog, transaction)
            Next

            transaction.Commit()
            Return True

        Catch ex As SqlException
            transaction.Rollback()
            Throw ex
        Finally
            connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Marks the message MessageID as read (status 1), which drops it from funCheckHOShopMessages'
    ''' unread list. The update is logged in the same transaction.
    ''' </summary>
    Public Function UpdateRcords(ByVal objShopMessage As Model.ShopMessage) As Boolean
        Dim connection As New SqlConnection(SQLHelper.CON_STR)
        connection.Open()
        Dim transaction As SqlTransaction = connection.BeginTransaction()

        Try
            Dim strSQL As String = " Update tblshopmessages set message_status = 1 where message_id = " & objShopMessage.MessageID

            SQLHelper.ExecuteScaler(transaction, CommandType.Text, strSQL, Nothing)
            objShopMessage.ActivityLog.SQLType = "UPDATE"
            objShopMessage.ActivityLog.TableName = "tblshopmessages"
            objShopMessage.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objShopMessage.ActivityLog, transaction)

            transaction.Commit()
            Return True

        Catch ex As SqlException
            transaction.Rollback()
            Throw ex
        Finally
            connection.Close()
        End Try
    End Function


    ''' <summary>
    ''' Deletes the message MessageID and writes both the SQL log and an activity log naming the id
    ''' in the same transaction. The logs are kept only if the delete commits.
    ''' </summary>
    Public Function Delete(ByVal objShopMessage As Model.ShopMessage) As Boolean
        Dim connection As New SqlConnection(SQLHelper.CON_STR)
        connection.Open()
        Dim transaction As SqlTransaction = connection.BeginTransaction()
        Try
            Dim strSQL As String = "DELETE FROM tblshopmessages  WHERE Message_id = " & objShopMessage.MessageID
            Dim intAffectedRows As Integer = SQLHelper.ExecuteNonQuery(transaction, CommandType.Text, strSQL, Nothing, 0)
            objShopMessage.ActivityLog.SQLType = "DELETE"
            objShopMessage.ActivityLog.TableName = "tblshopmessages"
            objShopMessage.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objShopMessage.ActivityLog, transaction)

            objShopMessage.ActivityLog.FormAction = "Delete"
            objShopMessage.ActivityLog.LogRef = objShopMessage.MessageID
            objShopMessage.ActivityLog.RefType = "Message ID"
            UtilityDAL.BuildActivityLog(objShopMessage.ActivityLog, transaction)

            transaction.Commit()
            Return True
        Catch ex As SqlException
            transaction.Rollback()
            Throw ex
        Catch ex As Exception
            transaction.Rollback()
            Throw ex
        Finally
            connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Builds the pop-up text of unread messages sent to ShopID, newest first; ShopID 0 reads
    ''' messages addressed to -1. Example: two unread messages give blocks numbered (1) and (2),
    ''' each with sender, date and content between dashed lines.
    ''' </summary>
    Public Function funCheckHOShopMessages(ByVal ShopID As Integer) As String
        Dim strSQL As String
        Dim DTRMessages As DataTable
        Dim DALReports As DALReports
        Dim i As Integer

        strSQL = " SELECT tblShopMessages.message_date, tblShopMessages.message_content, tblDefShops.shop_name " & _
                 " FROM tblShopMessages LEFT OUTER JOIN tblDefShops ON tblShopMessages.message_from = tblDefShops.shop_id " & _
                 " Where (message_to = " & IIf(ShopID = 0, -1, ShopID) & ") And (message_status = 0) " & _
                 " ORDER BY message_date DESC "

        DALReports = New DALReports

        DTRMessages = DALReports.GetDataTable(strSQL, Nothing, CommandType.Text)

        Dim strMessage As String
        strMessage = ""

        For i = 0 To DTRMessages.Rows.Count - 1
            ' A sender with no matching shop row, such as -1, gives a null shop_name whose
            ' ToString is empty, so it is shown as Head Office.
            strMessage = strMessage & "(" & i + 1 & ") From " & _
                         IIf(DTRMessages.Rows(i)("shop_name").ToString.Length = 0, "Head Office", DTRMessages.Rows(i)("shop_name").ToString) & " " & _
                         " On " & DTRMessages.Rows(i)("message_date").ToString & _
                         "" & Chr(13) & Chr(10) & _
                         " --------------------------- " & _
                         "" & Chr(13) & Chr(10) & _
                         DTRMessages.Rows(i)("message_content").ToString & "  " & _
                         "" & Chr(13) & Chr(10) & _
                         " --------------------------- " & Chr(13) & Chr(10)
        Next

        ' Returns an empty string when nothing is unread, so the caller can test for it. Otherwise
        ' the text ends with three blank lines and the double-click hint.
        If strMessage = "" Then Return ""
        strMessage = strMessage & Chr(13) & Chr(10) & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        strMessage = strMessage & "Double click to change status .. "

        Return strMessage
    End Function

    ''' <summary>
    ''' Normalises a comma-separated id list: each entry is trimmed and reparsed as an integer in
    ''' the invariant culture, empty entries stay empty and order is kept. " 3, 12" becomes "3,12",
    ''' and Nothing becomes an empty string. A non-integer entry throws FormatException and an
    ''' out-of-range one throws OverflowException.
    ''' </summary>
    Private Shared Function ToIdList(ByVal ids As String) As String
        If ids Is Nothing Then Return ""
        Dim parts As String() = ids.Split(","c)
        For j As Integer = 0 To parts.Length - 1
            Dim part As String = parts(j).Trim()
            If part <> "" Then
                part = Integer.Parse(part, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
            End If
            parts(j) = part
        Next
        Return String.Join(",", parts)
    End Function

End Class
