' Maps Unit objects onto the cboDiscountTypes table, with UnitID as Discount_Type_id and UnitName
' and UnitCode as field_name and field_code. IsValidateForSave rejects a name or code already used
' by another row. IsValidateForDelete refuses a unit still referenced by tblDefProducts. Add,
' Update and Deleted each run one statement plus an SQL log and an activity log in a transaction
' of their own, so data and logs succeed or fail together. All SQL is assembled as text, with
' single quotes doubled in string values.
Imports System.Data.SqlClient
Imports Utility.Utility
Imports Model

Public Class UnitDAL

    ''' <summary>
    ''' Doubles each single quote so a value can be placed inside a quoted SQL literal; used here
    ''' for UnitID and SortOrder, which are converted to text first.
    ''' </summary>
    Private Shared Function SqlLiteral(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function


#Region "Validate"
    ''' <summary>
    ''' Checks the name first and the code only if the name is free, so a unit clashing on both
    ''' reports the duplicate name. A clash throws an exception with the message constant instead of
    ''' returning False; True is returned only when neither query finds a row. Example: saving
    ''' UnitID 3 with code "KG" while row 8 already has "KG" passes the name check, then throws
    ''' gstrMsgDuplicateCode.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objUnit As Unit) As Boolean
        Try
            Dim strSQL As String

            ' Excludes the unit's own Discount_Type_id so an update that keeps its current name
            ' does not collide with itself.
            strSQL = "SELECT     Discount_Type_id, field_name, field_code,  sort_order, comments, readonly " & _
            " FROM         cboDiscountTypes " & _
            " WHERE field_name = N'" & objUnit.UnitName.Replace("'", "''") & "' AND Discount_Type_id <> '" & SqlLiteral(objUnit.UnitID) & "'"

            Using drData As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                If drData.HasRows = False Then
                    ' Check Same Code
                    strSQL = "SELECT     Discount_Type_id, field_name, field_code,  sort_order, comments, readonly " & _
                                      " FROM         cboDiscountTypes " & _
                                      " WHERE field_code = N'" & objUnit.UnitCode.Replace("'", "''") & "'  AND Discount_Type_id <> '" & SqlLiteral(objUnit.UnitID) & "'"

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
    Public Function IsValidateForDelete(ByVal objUnit As Unit) As Boolean
        Try
            Dim strSQL As String

            ' Any product whose Pur_Con_Unit holds this UnitID is enough to block deletion; the
            ' thrown message names tblDefProducts so the user sees where the unit is still used.
            strSQL = "SELECT     *   FROM         tblDefProducts  WHERE Pur_Con_Unit = '" & SqlLiteral(objUnit.UnitID) & "'"
            Using drData As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                If drData.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist & " (tblDefProducts)")
                End If
            End Using

            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "Add, Update, Delete"
    Public Function Add(ByVal objUnit As Unit) As Boolean
        ' Create Connection & Transaction
        Dim Conn As New SqlConnection(SQLHelper.CON_STR)
        ' Open happens before the Try, so a failed Open reaches the caller without a rollback
        ' attempt.
        Conn.Open()
        Dim Tran As SqlTransaction
        Tran = Conn.BeginTransaction()
        Try
            Dim strSQL As String

            ' readonly is stored as the text ReadOnly when IsReadOnly is True and as an empty
            ' string otherwise; Comments is trimmed and quote-doubled like name and code. SELECT
            ' SCOPE_IDENTITY() in the same batch returns the Discount_Type_id this insert created.
            strSQL = "INSERT INTO cboDiscountTypes ( field_name, field_code,  sort_order, comments, readonly) " & _
                    " VALUES ( " & _
                    "N'" & objUnit.UnitName.Trim.Replace("'", "''") & "', " & _
                     "N'" & objUnit.UnitCode.Trim.Replace("'", "''") & "',  " & _
                     "'" & SqlLiteral(objUnit.SortOrder) & "', " & _
                      "N'" & objUnit.Comments.Trim.Replace("'", "''") & "', " & _
                      "'" & IIf(objUnit.IsReadOnly, "ReadOnly", "") & "') " & _
                      " Select SCOPE_IDENTITY()"

            ' Writing the new id back lets the caller keep it and lets LogRef point at the
            ' inserted row.
            objUnit.UnitID = Convert.ToInt32(SQLHelper.ExecuteScaler(Tran, CommandType.Text, strSQL))
            ' Build Activity Log
            objUnit.ActivityLog.SQLType = "INSERT"
            objUnit.ActivityLog.TableName = "cboDiscountTypes"
            objUnit.ActivityLog.SQL = strSQL

            ' The SQL log is built from SQLType, TableName and SQL before the form fields are set
            ' for the activity log; both run on Tran, so a logging failure undoes the insert too.
            UtilityDAL.BuildSQLLog(objUnit.ActivityLog, Tran)
            objUnit.ActivityLog.FormAction = "Save"
            objUnit.ActivityLog.LogRef = objUnit.UnitID
            objUnit.ActivityLog.RefType = "Unit ID"
            UtilityDAL.BuildActivityLog(objUnit.ActivityLog, Tran)
            Tran.Commit()
            Return True

        Catch ex As SqlException
            ' Either kind of failure rolls back the insert and both log writes before rethrowing.
            Tran.Rollback()
            Throw ex
        Catch lEx As Exception
            Tran.Rollback()
            Throw lEx

        Finally
            ' Closes the connection whether the transaction committed or rolled back.
            Conn.Close()
        End Try
    End Function

    Public Function Update(ByVal objUnit As Unit) As Boolean
        Dim Conn As New SqlConnection(SQLHelper.CON_STR)
        Conn.Open()
        Dim Tran As SqlTransaction
        Tran = Conn.BeginTransaction()
        Try
            Dim strSQL As String

            ' Overwrites all five editable columns for the row whose Discount_Type_id equals
            ' UnitID, using the same ReadOnly or empty-text encoding as Add.
            strSQL = "UPDATE cboDiscountTypes SET  " & _
            "field_name = N'" & objUnit.UnitName.Trim.Replace("'", "''") & "', " & _
            " field_code = N'" & objUnit.UnitCode.Trim.Replace("'", "''") & "', " & _
            " sort_order = '" & SqlLiteral(objUnit.SortOrder) & "',  " & _
            " comments = N'" & objUnit.Comments.Trim.Replace("'", "''") & "',  " & _
            " readonly = '" & IIf(objUnit.IsReadOnly, "ReadOnly", "") & "' " & _
            " WHERE Discount_Type_id = " & objUnit.UnitID

            Dim i As Integer = SQLHelper.ExecuteNonQuery(Tran, CommandType.Text, strSQL)
            ' Build Activity Log
            objUnit.ActivityLog.SQLType = "UPDATE"
            objUnit.ActivityLog.TableName = "cboDiscountTypes"
            objUnit.ActivityLog.SQL = strSQL

            ' Same log sequence as Add with FormAction Update, so the change and its log entries
            ' commit as one unit.
            UtilityDAL.BuildSQLLog(objUnit.ActivityLog, Tran)
            objUnit.ActivityLog.FormAction = "Update"
            objUnit.ActivityLog.LogRef = objUnit.UnitID
            objUnit.ActivityLog.RefType = "Unit ID"
            UtilityDAL.BuildActivityLog(objUnit.ActivityLog, Tran)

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

    Public Function Deleted(ByVal objUnit As Unit) As Boolean
        Dim Conn As New SqlConnection(SQLHelper.CON_STR)
        Conn.Open()
        Dim Tran As SqlTransaction
        Tran = Conn.BeginTransaction()
        Try
            Dim strSQL As String
            ' Deletes without looking at tblDefProducts itself; that dependency check lives in
            ' IsValidateForDelete.
            strSQL = "DELETE FROM cboDiscountTypes " & _
             " WHERE Discount_Type_id = " & objUnit.UnitID

            Dim i As Integer = SQLHelper.ExecuteNonQuery(Tran, CommandType.Text, strSQL)
            ' Build Activity Log
            objUnit.ActivityLog.SQLType = "DELETE"
            objUnit.ActivityLog.TableName = "cboDiscountTypes"
            objUnit.ActivityLog.SQL = strSQL

            ' Logging runs after the delete but before Commit, so any logging error restores the
            ' row on rollback.
            UtilityDAL.BuildSQLLog(objUnit.ActivityLog, Tran)
            objUnit.ActivityLog.FormAction = "Delete"
            objUnit.ActivityLog.LogRef = objUnit.UnitID
            objUnit.ActivityLog.RefType = "Unit ID"
            UtilityDAL.BuildActivityLog(objUnit.ActivityLog, Tran)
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
            ' The aliases become the DataTable's column names, and rows are ordered by Unit Name
            ' alone, with readonly shown as Read Only.
            strSQL = "SELECT     discount_type_id AS [Unit ID], field_name AS [Unit Name], field_code AS [Unit Code], sort_order AS [Sort Order], comments AS Comments, readonly AS [Read Only] " & _
            " FROM         cboDiscountTypes ORDER BY [Unit Name]"

            ' The adapter manages its own connection from the connection string, opening it for
            ' Fill and closing it afterwards.
            objDataAdapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            ' The table is named after the htUnit key.
            Dim dt As DataTable = New DataTable(EnumHashTableKeyConstants.htUnit.ToString())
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
