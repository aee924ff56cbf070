Imports System.Data.SqlClient
Imports Utility.Utility
''' <summary>
''' Data access for rows of tblDefProductValueAdditionBy: duplicate and dependency checks, then
''' insert, update and delete, each in its own transaction together with its audit log entries, plus
''' a listing for display.
''' </summary>
Public Class ProductVariable5DAL
    ''' <summary>
    ''' Returns True or throws; it never returns False. The name is checked first, then the code,
    ''' and both queries skip the row with the object's own Value_Addition_By_ID so an edited row
    ''' does not clash with itself.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objProductVariable5 As Model.ProductVariable5) As Boolean
        Dim strSQL As String
        Dim dr As SqlDataReader
        Try
            ' Apostrophes are doubled so a name such as a'b stays inside the string literal, and
            ' the N prefix keeps Unicode text intact.
            strSQL = "SELECT      field_name, field_code " & _
                        "FROM         tblDefProductValueAdditionBy  " & _
                        "WHERE field_name = N'" & objProductVariable5.Name.Replace("'", "''") & "' AND Value_Addition_By_ID <> " & objProductVariable5.Value_Addition_By_ID & ""
            ' This reader stays open while the code query runs and is only disposed in the Finally
            ' block.
            dr = ExecuteReader(CON_STR, CommandType.Text, strSQL, Nothing)

            ' The code is checked only when the name is unique, so a row whose name and code are
            ' both taken reports only the duplicate-name message.
            If dr.HasRows = False Then
                strSQL = "SELECT     field_name, field_code " & _
                            "FROM         tblDefProductValueAdditionBy  " & _
                            "WHERE field_code = N'" & objProductVariable5.Code.Replace("'", "''") & "'  AND Value_Addition_By_ID <> " & objProductVariable5.Value_Addition_By_ID & ""
                ' The Using block disposes this second reader before the method returns or throws.
                Using drCode As SqlDataReader = ExecuteReader(CON_STR, CommandType.Text, strSQL, Nothing)
                    If drCode.HasRows Then
                        Throw New Exception(gstrMsgDuplicateCode)
                    End If
                End Using
            ElseIf dr.HasRows Then
                Throw New Exception(gstrMsgDuplicateName)
            End If

            Return True
        Catch ex As Exception
            Throw ex
        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns True when no product row references this Value_Addition_By_ID; otherwise it throws,
    ''' and the message names tblDefProducts so the user can see where the dependency is.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objProductVariable5 As Model.ProductVariable5) As Boolean

        Try
            Dim strSQL As String

            strSQL = "SELECT     *   " & _
            "FROM         tblDefProducts " & _
                            "WHERE Value_Addition_by_id = '" & objProductVariable5.Value_Addition_By_ID & "'"
            Using dr As SqlDataReader = ExecuteReader(CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist & " (tblDefProducts)")
                End If
            End Using

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Opens its own connection and transaction so the insert and both log writes are committed
    ''' together or rolled back together.
    ''' </summary>
    Public Function Add(ByVal objProductVariable5 As Model.ProductVariable5) As Boolean

        Dim strSQL As String
        Dim cnn As New SqlClient.SqlConnection(CON_STR)
        cnn.Open()
        Dim trn As SqlClient.SqlTransaction
        trn = cnn.BeginTransaction

        Try

            ' SELECT SCOPE_IDENTITY() runs in the same batch as the INSERT, so the scalar result
            ' is the identity created by this insert. The readonly column holds the text
            ' "ReadOnly" or an empty string, not a bit.
            strSQL = "INSERT INTO tblDefProductValueAdditionBy ( field_name, field_code, sort_order, comments, readonly)  " & _
                        "VALUES ( N'" & objProductVariable5.Name.Trim.Replace("'", "''") & "', N'" & objProductVariable5.Code.Trim.Replace("'", "''") & "', '" & objProductVariable5.SortOrder & "', N'" & objProductVariable5.Comments.Trim.Replace("'", "''") & "', '" & IIf(objProductVariable5.IsReadOnly = True, "ReadOnly", "") & "') " & _
                                            " Select SCOPE_IDENTITY()"

            ' The new id is written back into the caller's object, so the caller sees it and
            ' LogRef below can use it.
            objProductVariable5.Value_Addition_By_ID = Convert.ToInt32(ExecuteScaler(trn, CommandType.Text, strSQL, Nothing))
            objProductVariable5.ActivityLog.SQLType = "INSERT"
            objProductVariable5.ActivityLog.TableName = "tblDefProductValueAdditionBy"
            objProductVariable5.ActivityLog.SQL = strSQL
            ' BuildSQLLog reads SQLType, TableName and SQL, so those are set first; FormAction,
            ' LogRef and RefType are only needed by BuildActivityLog.
            UtilityDAL.BuildSQLLog(objProductVariable5.ActivityLog, trn)
            objProductVariable5.ActivityLog.FormAction = "Save"
            objProductVariable5.ActivityLog.LogRef = objProductVariable5.Value_Addition_By_ID
            ' The reference label follows the configured display name for "Value Addition", so the
            ' log text changes when that setting changes.
            objProductVariable5.ActivityLog.RefType = Utility.GetSystemConfigurationValue("Value Addition") & " ID"
            UtilityDAL.BuildActivityLog(objProductVariable5.ActivityLog, trn)
            ' Commit happens only after both log writes succeed, so no row is saved without its
            ' log entries.
            trn.Commit()
            Return True
        Catch sqlEx As SqlException
            ' Any failure, SQL or otherwise, undoes the insert and the logs before the exception
            ' is passed on.
            trn.Rollback()
            Throw sqlEx
        Catch ex As Exception
            trn.Rollback()
            Throw ex
        Finally
            ' The connection is closed whether the transaction committed or rolled back.
            cnn.Close()
        End Try

    End Function
    ''' <summary>
    ''' Overwrites every editable column of the row with the given id. If no row matches, the
    ''' statement affects zero rows, yet the logs are still written and True is returned.
    ''' </summary>
    Public Function Update(ByVal objProductVariable5 As Model.ProductVariable5) As Boolean
        Dim strSQL As String
        Dim cnn As New SqlClient.SqlConnection(CON_STR)
        cnn.Open()
        Dim trn As SqlClient.SqlTransaction
        trn = cnn.BeginTransaction
        Try
            strSQL = "UPDATE tblDefProductValueAdditionBy SET  field_name = N'" & objProductVariable5.Name.Trim.Replace("'", "''") & "', " & _
                        " field_code = N'" & objProductVariable5.Code.Trim.Replace("'", "''") & "', " & _
                        " sort_order = '" & objProductVariable5.SortOrder & "',  " & _
                        " comments = N'" & objProductVariable5.Comments.Trim.Replace("'", "''") & "',  " & _
                        " readonly = '" & IIf(objProductVariable5.IsReadOnly = True, "ReadOnly", "") & "' " & _
                    " WHERE Value_Addition_by_id = " & objProductVariable5.Value_Addition_By_ID
            ExecuteNonQuery(trn, CommandType.Text, strSQL, Nothing)
            objProductVariable5.ActivityLog.SQLType = "UPDATE"
            objProductVariable5.ActivityLog.TableName = "tblDefProductValueAdditionBy"
            objProductVariable5.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objProductVariable5.ActivityLog, trn)
            objProductVariable5.ActivityLog.FormAction = "Update"
            objProductVariable5.ActivityLog.LogRef = objProductVariable5.Value_Addition_By_ID
            objProductVariable5.ActivityLog.RefType = Utility.GetSystemConfigurationValue("Value Addition") & " ID"
            UtilityDAL.BuildActivityLog(objProductVariable5.ActivityLog, trn)
            trn.Commit()
            Return True
        Catch sqlEx As SqlException
            trn.Rollback()
            Throw sqlEx
        Catch ex As Exception
            trn.Rollback()
            Throw ex
        Finally
            cnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Removes the row and logs the delete in one transaction. It does not check for dependent
    ''' products itself; IsValidateForDelete is the separate check for that.
    ''' </summary>
    Public Function Deleted(ByVal objProductVariable5 As Model.ProductVariable5) As Boolean
        Dim strSQL As String

        Dim cnn As New SqlClient.SqlConnection(CON_STR)
        cnn.Open()
        Dim trn As SqlClient.SqlTransaction = cnn.BeginTransaction

        Try
            strSQL = "DELETE FROM tblDefProductValueAdditionBy  " & _
                        "WHERE Value_Addition_by_id = " & objProductVariable5.Value_Addition_By_ID
            ExecuteNonQuery(trn, CommandType.Text, strSQL, Nothing)
            objProductVariable5.ActivityLog.SQLType = "DELETE"
            objProductVariable5.ActivityLog.TableName = "tblDefProductValueAdditionBy"
            objProductVariable5.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objProductVariable5.ActivityLog, trn)
            objProductVariable5.ActivityLog.FormAction = "Delete"
            objProductVariable5.ActivityLog.LogRef = objProductVariable5.Value_Addition_By_ID
            objProductVariable5.ActivityLog.RefType = Utility.GetSystemConfigurationValue("Value Addition") & " ID"
            UtilityDAL.BuildActivityLog(objProductVariable5.ActivityLog, trn)
            trn.Commit()
            Return True
        Catch sqlEx As SqlException
            trn.Rollback()
            Throw sqlEx
        Catch ex As Exception
            trn.Rollback()
            Throw ex
        Finally
            cnn.Close()
        End Try

    End Function
    ''' <summary>
    ''' Column headers are built from the configured "Value Addition" display name, so callers see
    ''' different column names under different configurations. The ORDER BY uses that same alias.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim strSQL As String = "SELECT     Value_Addition_By_ID AS [ProductVariable5 ID], Field_Name AS [" & Utility.GetSystemConfigurationValue("Value Addition") & " Name], " & _
                                        "field_code AS [" & Utility.GetSystemConfigurationValue("Value Addition") & " Code], " & _
                                        " sort_order AS [Sort Order], comments AS Comments, readonly AS [Read Only] " & _
                                " FROM         tblDefProductValueAdditionBy ORDER BY Sort_Order, [" & Utility.GetSystemConfigurationValue("Value Addition") & " Name]"

        Dim dadp As SqlClient.SqlDataAdapter

        Try
            dadp = New SqlClient.SqlDataAdapter(strSQL, CON_STR)
            ' The table name comes from the enum key, which lets the returned table be identified
            ' by that name.
            Dim dt As New DataTable(EnumHashTableKeyConstants.ProductVariable5.ToString)
            ' The adapter was given a connection string, so Fill opens and closes its own
            ' connection.
            dadp.Fill(dt)
            Return dt
        Catch sqlEx As SqlException
            Throw sqlEx
        Catch ex As Exception
            Throw ex
        Finally
            dadp = Nothing
        End Try
    End Function
End Class
