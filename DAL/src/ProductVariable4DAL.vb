Imports System.Data.SqlClient
Imports Model
Imports Utility.Utility
Public Class ProductVariable4DAL


#Region "IsValidateForSave"
    ''' <summary>
    ''' Same two-step duplicate check as for life types, but against cboProductGender using Name and
    ''' Code. Product_Gender_ID is concatenated unquoted as a number. Returns True, or throws
    ''' gstrMsgDuplicateName or gstrMsgDuplicateCode.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objProductVariable4 As ProductVariable4) As Boolean
        Dim bIsValidate As Boolean
        Dim strSQL As String
        Try
            '******Check Name Duplicate 
            strSQL = "SELECT      field_name, field_code" & _
                          " FROM         cboProductGender  WHERE field_name = N'" & objProductVariable4.Name.Replace("'", "''") & _
                                "' AND product_gender_id <> " & objProductVariable4.Product_Gender_ID & ""
            ' The code query runs only when no other row has this name, so the name error takes
            ' precedence.
            Using dtrProduct4 As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                If dtrProduct4.HasRows = False Then
                    '****** Check Code Duplicated 
                    strSQL = "SELECT     field_name, field_code" & _
                                  " FROM         cboProductGender " & _
                                  " WHERE field_code = N'" & objProductVariable4.Code.Replace("'", "''") & "'" & _
                                        "  AND Product_Gender_id <> " & objProductVariable4.Product_Gender_ID & ""
                    Using dtrCode As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                        If dtrCode.HasRows = True Then
                            ' The code is used by another gender row while the name is free.
                            Throw New Exception(gstrMsgDuplicateCode)
                        End If
                    End Using
                Else
                    Throw New Exception(gstrMsgDuplicateName)
                End If
                ' Set only when both queries found no rows, since each failure exits by exception.
                bIsValidate = True
            End Using
        Catch ex As Exception
            Throw ex
        End Try
        Return bIsValidate
    End Function
#End Region

#Region "IsValidateForDelete"
    ''' <summary>
    ''' Products store the gender by name in tblDefProducts.Gender, so deletion is refused while any
    ''' product carries this Name. Returns True, or throws gstrMsgDependentRecordExist with the
    ''' table name appended.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objProductVariable4 As ProductVariable4) As Boolean
        Try
            Dim strSQL As String
            strSQL = "SELECT     *   FROM         tblDefProducts" & _
                            " WHERE Gender = '" & objProductVariable4.Name.Replace("'", "''") & "'"
            Using dtrReader As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                If dtrReader.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist & " (tblDefProducts)")
                End If
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "Add"
    ''' <summary>
    ''' Inserts and reads the new identity in one batch, then writes it back into Product_Gender_ID
    ''' so the logs can reference it. The insert and both log rows share one transaction.
    ''' </summary>
    Public Function Add(ByVal objProductVariable4 As ProductVariable4) As Boolean
        Dim cnnGender As New SqlConnection(SQLHelper.CON_STR)
        cnnGender.Open()
        Dim transGender As SqlTransaction = cnnGender.BeginTransaction
        Try
            Dim strSQL As String
            strSQL = "INSERT INTO cboProductGender ( field_name, field_code, sort_order, comments, readonly)  VALUES (" & _
                        " N'" & objProductVariable4.Name.Trim.Replace("'", "''") & "', N'" & _
                        objProductVariable4.Code.Trim.Replace("'", "''") & "', '" & _
                        objProductVariable4.SortOrder & "', N'" & _
                        objProductVariable4.Comments.Trim.Replace("'", "''") & "', '" & _
                         IIf(objProductVariable4.IsReadOnly, "ReadOnly", "") & "') " & _
                        " Select SCOPE_IDENTITY()"
            ' The decimal from SCOPE_IDENTITY is narrowed to Integer for the ID property.
            objProductVariable4.Product_Gender_ID = Convert.ToInt32(SQLHelper.ExecuteScaler(transGender, CommandType.Text, strSQL))
            ' Build SQLLog
            objProductVariable4.ActivityLog.SQLType = "INSERT"
            objProductVariable4.ActivityLog.TableName = "cboProductGender"
            objProductVariable4.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objProductVariable4.ActivityLog, transGender)
            ' Build Activity Log
            objProductVariable4.ActivityLog.FormAction = "Save"
            objProductVariable4.ActivityLog.LogRef = CType(objProductVariable4.Product_Gender_ID, String)
            ' RefType uses the configured "Product Gender" label followed by " ID".
            objProductVariable4.ActivityLog.RefType = GetSystemConfigurationValue("Product Gender") & " ID"
            UtilityDAL.BuildActivityLog(objProductVariable4.ActivityLog, transGender)
            ' Commit the transaction.
            transGender.Commit()
            Return True
        Catch sqlExc As SqlException
            ' A failure in the insert or in either log step rolls back all of them, then rethrows.
            transGender.Rollback()
            Throw sqlExc
        Catch ex As Exception
            transGender.Rollback()
            Throw ex
        Finally
            cnnGender.Close()
        End Try
    End Function
#End Region

#Region "Update"
    ''' <summary>
    ''' Rewrites all editable columns for the matching Product_Gender_Id. No old-name dependency
    ''' query runs in this class, so a renamed gender is not checked against tblDefProducts here.
    ''' </summary>
    Public Function Update(ByVal objProductVariable4 As ProductVariable4) As Boolean
        Dim cnnGender As New SqlConnection(SQLHelper.CON_STR)
        cnnGender.Open()
        Dim transGender As SqlTransaction = cnnGender.BeginTransaction
        Try
            Dim strSQL As String
            strSQL = "UPDATE cboProductGender SET " & _
                            " field_name = N'" & objProductVariable4.Name.Trim.Replace("'", "''") & "', " & _
                            " field_code = N'" & objProductVariable4.Code.Trim.Replace("'", "''") & "', " & _
                            " sort_order = '" & objProductVariable4.SortOrder & "',  " & _
                            " comments = N'" & objProductVariable4.Comments.Trim.Replace("'", "''") & "',  " & _
                            " readonly = '" & IIf(objProductVariable4.IsReadOnly, "ReadOnly", "") & "' " & _
                            " WHERE Product_Gender_Id = " & objProductVariable4.Product_Gender_ID
            ' Returns True whenever no exception occurs; the row count is not compared, so an ID
            ' that matches no row still writes logs.
            Dim numRowUpdated As Integer = SQLHelper.ExecuteNonQuery(transGender, CommandType.Text, strSQL)
            ' Build SQLLog
            objProductVariable4.ActivityLog.SQLType = "UPDATE"
            objProductVariable4.ActivityLog.TableName = "cboProductGender"
            objProductVariable4.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objProductVariable4.ActivityLog, transGender)
            ' Build Activity Log
            objProductVariable4.ActivityLog.FormAction = "Update"
            objProductVariable4.ActivityLog.LogRef = CType(objProductVariable4.Product_Gender_ID, String)
            objProductVariable4.ActivityLog.RefType = GetSystemConfigurationValue("Product Gender") & " ID"
            ' The logs use the same transaction as the update and commit only together with it.
            UtilityDAL.BuildActivityLog(objProductVariable4.ActivityLog, transGender)
            ' Commit the transaction.
            transGender.Commit()
            Return True
        Catch sqlExc As SqlException
            transGender.Rollback()
            Throw sqlExc
        Catch ex As Exception
            transGender.Rollback()
            Throw ex
        Finally
            cnnGender.Close()
        End Try
    End Function
#End Region

#Region "Delete"
    ''' <summary>
    ''' Deletes by ID inside a transaction. The dependency check is the separate IsValidateForDelete
    ''' call.
    ''' </summary>
    Public Function Deleted(ByVal objProductVariable4 As ProductVariable4) As Boolean
        Dim cnnGender As New SqlConnection(SQLHelper.CON_STR)
        cnnGender.Open()
        Dim transGender As SqlTransaction = cnnGender.BeginTransaction
        Try
            Dim strSQL As String
            strSQL = "DELETE FROM cboProductGender  WHERE Product_Gender_id = " & objProductVariable4.Product_Gender_ID
            SQLHelper.ExecuteNonQuery(transGender, CommandType.Text, strSQL)
            ' Build SQLLog
            objProductVariable4.ActivityLog.SQLType = "DELETE"
            objProductVariable4.ActivityLog.TableName = "cboProductGender"
            objProductVariable4.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objProductVariable4.ActivityLog, transGender)
            ' Build Activity Log
            objProductVariable4.ActivityLog.FormAction = "Delete"
            objProductVariable4.ActivityLog.LogRef = CType(objProductVariable4.Product_Gender_ID, String)
            objProductVariable4.ActivityLog.RefType = GetSystemConfigurationValue("Product Gender") & " ID"
            ' FormAction Delete and the ID go into the activity log within the same transaction as
            ' the delete.
            UtilityDAL.BuildActivityLog(objProductVariable4.ActivityLog, transGender)
            ' Commit the transaction.
            transGender.Commit()
            Return True
        Catch sqlExc As SqlException
            transGender.Rollback()
            Throw sqlExc
        Catch ex As Exception
            transGender.Rollback()
            Throw ex
        Finally
            cnnGender.Close()
        End Try
    End Function
#End Region

#Region "GetAll"
    ''' <summary>
    ''' Captions come from the "Product Gender" label, such as [Product Gender Name] when that is
    ''' the configured value. ORDER BY reuses that alias after Sort Order.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim dad As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = "SELECT     Product_Gender_ID AS [" & _
                                "ProductVariable4 ID" & "], field_name AS [" & _
                                GetSystemConfigurationValue("Product Gender") & " Name], field_code AS [" & _
                                GetSystemConfigurationValue("Product Gender") & " Code], sort_order AS [Sort Order], comments AS Comments, readonly AS [Read Only] " & _
                                    " FROM         cboProductGender ORDER BY [Sort Order], [" & GetSystemConfigurationValue("Product Gender") & " Name]"
            Dim dtProduct4 As DataTable
            dad = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            ' The DataTable's TableName is the enum member's name, set before Fill loads the rows.
            dtProduct4 = New DataTable(EnumHashTableKeyConstants.ProductVariable4_ID.ToString)
            dad.Fill(dtProduct4)
            Return dtProduct4
        Catch sqlExc As SqlException
            Throw sqlExc
        Catch ex As Exception
            Throw ex
        Finally
            dad = Nothing
        End Try
    End Function
#End Region

End Class
