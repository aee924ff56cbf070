' Reads and writes rows of TblDefTemplate for Template objects, building each SQL statement as
' text with single quotes doubled inside string values. The write methods do no duplicate checks
' themselves; that check lives in IsValidateForSave. Add, Update and Deleted each open their own
' connection and transaction and run one statement. They then write an SQL log and an activity log
' through UtilityDAL inside that same transaction, so the data change and both log entries commit
' or roll back together. GetAll returns the whole table under display column names.
Imports System.Data.SqlClient
Imports Utility.Utility
Imports Model

Public Class TemplateDAL

    ''' <summary>
    ''' Doubles every single quote so the text can sit inside a '...' SQL literal, for example
    ''' O'Neil becomes O''Neil; Convert.ToString lets numeric values such as Template_ID and
    ''' SortOrder take the same path.
    ''' </summary>
    Private Shared Function SqlLiteral(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function


#Region "Validate"
    ''' <summary>
    ''' Runs the name query first and the code query only when no other row has that name, so a
    ''' record clashing on both reports just the duplicate name. Each query leaves out the record's
    ''' own Template_ID, letting an update keep its own name and code. A clash is reported by
    ''' throwing an exception carrying the message constant, not by returning False; True comes back
    ''' only when both readers are empty. Example: saving id 7 as "Cash" while id 5 already holds
    ''' "Cash" throws gstrMsgDuplicateName.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objTemplate As Template) As Boolean
        Try
            Dim strSQL As String

            strSQL = "SELECT     Template_Id, Line_item_Id, field_name, field_code, sort_order FROM         TblDefTemplate " & _
                    " WHERE field_name = N'" & objTemplate.Field_Name.Replace("'", "''") & "' AND Template_id <> '" & SqlLiteral(objTemplate.Template_ID) & "'"

            Using drData As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                If drData.HasRows = False Then
                    ' Check Same Code
                    strSQL = "SELECT     Template_Id, Line_item_Id, field_name, field_code, sort_order FROM         TblDefTemplate " & _
                             " WHERE field_code = N'" & objTemplate.Field_Code.Replace("'", "''") & "' AND Template_id <> '" & SqlLiteral(objTemplate.Template_ID) & "'"
                    Using drCodeData As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                        If drCodeData.HasRows Then
                            Throw New Exception(gstrMsgDuplicateCode)
                        End If
                    End Using
                Else
                    Throw New Exception(gstrMsgDuplicateName)
                End If
                Return True
            End Using

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' No dependent rows are looked up here, so every template passes; the Try only rethrows.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objTemplate As Template) As Boolean
        Try
            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "Add, Update, Delete"
    Public Function Add(ByVal objTemplate As Template) As Boolean
        ' Create Connection & Transaction
        Dim Conn As New SqlConnection(SQLHelper.CON_STR)
        ' The connection opens before the Try, so a failed Open reaches the caller directly, with
        ' no transaction to roll back.
        Conn.Open()
        Dim Tran As SqlTransaction
        Tran = Conn.BeginTransaction()
        Try
            Dim strSQL As String

            ' The INSERT and SELECT SCOPE_IDENTITY() go as one batch so the scalar result is the
            ' identity value this insert generated; Template_ID is left out of the column list
            ' because the database assigns it.
            strSQL = "INSERT INTO TblDefTemplate ( Line_item_Id, field_name, field_code, sort_order) " & _
                    " VALUES ( " & _
                    objTemplate.Line_item_Id & ", " & _
                    "N'" & objTemplate.Field_Name.Trim.Replace("'", "''") & "', " & _
                    "N'" & objTemplate.Field_Code.Trim.Replace("'", "''") & "', " & _
                    "'" & SqlLiteral(objTemplate.SortOrder) & "')  Select SCOPE_IDENTITY()"

            ' The new id is written back onto objTemplate so the caller holds it and LogRef below
            ' points at the new row.
            objTemplate.Template_ID = Convert.ToInt32(SQLHelper.ExecuteScaler(Tran, CommandType.Text, strSQL))
            ' Build Activity Log
            objTemplate.ActivityLog.SQLType = "INSERT"
            objTemplate.ActivityLog.TableName = "TblDefTemplate"
            objTemplate.ActivityLog.SQL = strSQL

            ' BuildSQLLog runs once SQLType, TableName and SQL are filled, and the form fields are
            ' set only afterwards for BuildActivityLog; both calls use Tran, so a failure in
            ' either also rolls back the insert.
            UtilityDAL.BuildSQLLog(objTemplate.ActivityLog, Tran)
            objTemplate.ActivityLog.FormAction = "Save"
            objTemplate.ActivityLog.LogRef = objTemplate.Template_ID
            objTemplate.ActivityLog.RefType = "Template ID"
            UtilityDAL.BuildActivityLog(objTemplate.ActivityLog, Tran)
            Tran.Commit()
            Return True

        Catch ex As SqlException
            ' Both catch blocks roll back and rethrow in the same way; the SqlException branch
            ' only separates database errors from the rest.
            Tran.Rollback()
            Throw ex
        Catch lEx As Exception
            Tran.Rollback()
            Throw lEx

        Finally
            ' Runs after commit and rollback alike, so the connection is closed on every path past
            ' Open.
            Conn.Close()
        End Try
    End Function

    Public Function Update(ByVal objTemplate As Template) As Boolean
        Dim Conn As New SqlConnection(SQLHelper.CON_STR)
        Conn.Open()
        Dim Tran As SqlTransaction
        Tran = Conn.BeginTransaction()
        Try
            Dim strSQL As String

            ' Rewrites every editable column of the row matched by Template_ID; Line_item_Id and
            ' Template_ID go in unquoted as numbers, while SortOrder is written as a quoted
            ' literal.
            strSQL = "UPDATE TblDefTemplate SET  " & _
            "Line_item_Id = " & objTemplate.Line_item_Id & ",  " & _
            "field_name = N'" & objTemplate.Field_Name.Trim.Replace("'", "''") & "',  " & _
            "field_code = N'" & objTemplate.Field_Code.Trim.Replace("'", "''") & "',  " & _
            "sort_order = '" & SqlLiteral(objTemplate.SortOrder) & "'" & _
            "   WHERE Template_Id = " & objTemplate.Template_ID

            Dim i As Integer = SQLHelper.ExecuteNonQuery(Tran, CommandType.Text, strSQL)
            ' Build Activity Log
            objTemplate.ActivityLog.SQLType = "UPDATE"
            objTemplate.ActivityLog.TableName = "TblDefTemplate"
            objTemplate.ActivityLog.SQL = strSQL

            ' Same log order as Add, with FormAction Update, all inside Tran so the change and its
            ' log entries commit together.
            UtilityDAL.BuildSQLLog(objTemplate.ActivityLog, Tran)
            objTemplate.ActivityLog.FormAction = "Update"
            objTemplate.ActivityLog.LogRef = objTemplate.Template_ID
            objTemplate.ActivityLog.RefType = "Template ID"
            UtilityDAL.BuildActivityLog(objTemplate.ActivityLog, Tran)

            Tran.Commit()
            Return True

        Catch ex As SqlException
            Tran.Rollback()
            Throw ex
        Catch lEx As Exception
            Tran.Rollback()
            Throw lEx

        Finally
            Conn.Close()
        End Try
    End Function

    Public Function Deleted(ByVal objTemplate As Template) As Boolean
        Dim Conn As New SqlConnection(SQLHelper.CON_STR)
        Conn.Open()
        Dim Tran As SqlTransaction
        Tran = Conn.BeginTransaction()
        Try
            Dim strSQL As String
            ' Removes the row by Template_ID; this statement text is also what gets stored in the
            ' SQL log.
            strSQL = "DELETE FROM TblDefTemplate " & _
             " WHERE Template_Id = " & objTemplate.Template_ID

            Dim i As Integer = SQLHelper.ExecuteNonQuery(Tran, CommandType.Text, strSQL)
            ' Build Activity Log
            objTemplate.ActivityLog.SQLType = "DELETE"
            objTemplate.ActivityLog.TableName = "TblDefTemplate"
            objTemplate.ActivityLog.SQL = strSQL

            ' Logging happens after the row is gone but before Commit, so a logging failure brings
            ' the row back through the rollback.
            UtilityDAL.BuildSQLLog(objTemplate.ActivityLog, Tran)
            objTemplate.ActivityLog.FormAction = "Delete"
            objTemplate.ActivityLog.LogRef = objTemplate.Template_ID
            objTemplate.ActivityLog.RefType = "Template ID"
            UtilityDAL.BuildActivityLog(objTemplate.ActivityLog, Tran)
            Tran.Commit()
            Return True

        Catch ex As SqlException
            Tran.Rollback()
            Throw ex
        Catch lEx As Exception
            Tran.Rollback()
            Throw lEx

        Finally
            Conn.Close()
        End Try
    End Function
#End Region

#Region "GetAll"
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable

        Dim strSQL As String
        Dim objDataAdapter As SqlDataAdapter
        Try
            ' The column aliases become the DataTable's column names, and ORDER BY uses them: rows
            ' sort by Sort Order, then by Template Code among equal sort orders.
            strSQL = "SELECT     Template_id AS [Template ID], line_item_id AS [Line Item ID], field_name AS [Template Name], field_code AS [Template Code], sort_order AS [Sort Order] " & _
            " FROM         TblDefTemplate " & _
            " ORDER BY [Sort Order], [Template Code]"

            ' Built from a connection string, the adapter opens and closes its own connection
            ' during Fill, outside any transaction.
            objDataAdapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            ' The table takes its name from the htTemplate key.
            Dim dt As DataTable = New DataTable(EnumHashTableKeyConstants.htTemplate.ToString())
            objDataAdapter.Fill(dt)
            GetAll = dt
        Catch ex As SqlException
            Throw ex
        Catch lEx As Exception
            Throw lEx
        Finally
            objDataAdapter = Nothing
        End Try
    End Function
#End Region

End Class
