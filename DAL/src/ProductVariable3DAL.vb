Imports System.Data.SqlClient
Imports Model
Imports Utility.Utility
Public Class ProductVariable3DAL

#Region "Check Validation of Business Functions"
    ''' <summary>
    ''' Runs the name query first and the code query only when no other row has the name. Excluding
    ''' the object's own Product_Life_Type_ID keeps a record from matching itself, so the ID must
    ''' already be set before the call. Returns True only when neither query finds a row. Otherwise
    ''' it throws gstrMsgDuplicateName or gstrMsgDuplicateCode and never returns False.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objProductVar3 As ProductVariable3) As Boolean
        Dim bIsValidate As Boolean
        Dim strSQL As String
        Try
            '******Check Name Duplicate 
            strSQL = "SELECT     Product_Life_Type_ID " & _
                          " FROM         cboProductLifeType " & _
                          " WHERE field_name = N'" & objProductVar3.Field_Name.Replace("'", "''") & "' AND product_life_type_ID <> '" & objProductVar3.Product_Life_Type_ID & "'"
            ' Each single quote in the value is doubled above, so a name such as it's stays inside
            ' the N'...' literal. The ID is compared as a quoted string, which leaves the type
            ' conversion to SQL Server.
            Using dtrProductVar3 As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                ' Only HasRows is checked; the selected column is never read, so any matching row
                ' counts as a duplicate.
                If dtrProductVar3.HasRows = False Then
                    '****** Check Code Duplicated 
                    strSQL = "SELECT     Product_Life_Type_ID " & _
                                  " FROM         cboProductLifeType " & _
                                  " WHERE field_code = N'" & objProductVar3.Field_Code.Replace("'", "''") & "'" & _
                                        "  AND product_life_type_ID <> '" & objProductVar3.Product_Life_Type_ID & "'"
                    Using dtrCode As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                        If dtrCode.HasRows = True Then
                            ' The code is taken by another row while the name is free; the throw
                            ' leaves both Using blocks, and they dispose their readers.
                            Throw New Exception(gstrMsgDuplicateCode)
                        End If
                    End Using
                Else
                    Throw New Exception(gstrMsgDuplicateName)
                End If
                ' Reached only when neither branch threw, because every failing path exits by
                ' exception before this assignment.
                bIsValidate = True
            End Using
        Catch ex As Exception
            ' All three failures arrive here as exceptions and go back to the caller, so a False
            ' result never reaches it.
            Throw ex
        End Try
        Return bIsValidate
    End Function
    ''' <summary>
    ''' Repeats the name and code checks of IsValidateForSave, then adds a third check. Products
    ''' hold the life type as its name in tblDefProducts.product_life_type, not as its ID. Any
    ''' update, even one that changes only comments, is therefore rejected while a product still
    ''' uses Old_Field_Name. Old_Field_Name must hold the name as stored before the edit.
    ''' </summary>
    Public Function IsValidateForUpdate(ByVal objProductVar3 As ProductVariable3) As Boolean
        Dim bIsValidate As Boolean
        Dim strSQL As String
        Try
            '******Check Name Duplicate 
            strSQL = "SELECT     Product_Life_Type_ID " & _
                          " FROM         cboProductLifeType " & _
                          " WHERE field_name = N'" & objProductVar3.Field_Name.Replace("'", "''") & "' AND product_life_type_ID <> '" & objProductVar3.Product_Life_Type_ID & "'"
            Using dtrProductVar3 As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                If dtrProductVar3.HasRows = False Then
                    '****** Check Code Duplicated 
                    strSQL = "SELECT     Product_Life_Type_ID " & _
                                  " FROM         cboProductLifeType " & _
                                  " WHERE field_code = N'" & objProductVar3.Field_Code.Replace("'", "''") & "'" & _
                                        "  AND product_life_type_ID <> '" & objProductVar3.Product_Life_Type_ID & "'"
                    Using dtrCode As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                        ' The dependency query runs only after both duplicate checks pass, so a
                        ' duplicate error always takes precedence over the dependency error.
                        If dtrCode.HasRows = False Then
                            '**** Check Life Type dependency ****
                            strSQL = "SELECT     product_life_type " & _
                                          " FROM dbo.tblDefProducts WHERE (product_life_type =  " & _
                                                                "(SELECT     field_name  " & _
                                                                        " FROM cboProductLifeType " & _
                                                                        " WHERE      field_name = N'" & objProductVar3.Old_Field_Name.Replace("'", "''") & "' )) "
                            ' The subquery returns Old_Field_Name only if that name still exists
                            ' in cboProductLifeType. If no row matches, the subquery yields NULL,
                            ' the equality is never true, and the check passes.
                            Using dtrProduct As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                                If dtrProduct.HasRows = True Then
                                    ' Products still refer to the old name, so the update is
                                    ' refused with gstrMsgDuplicateValue.
                                    Throw New Exception(gstrMsgDuplicateValue)
                                End If
                            End Using
                        Else
                            Throw New Exception(gstrMsgDuplicateCode)
                        End If
                    End Using
                Else
                    Throw New Exception(gstrMsgDuplicateName)
                End If
                bIsValidate = True
            End Using
        Catch ex As Exception
            Throw ex
        End Try
        Return bIsValidate
    End Function
    ''' <summary>
    ''' Deletion is blocked while any tblDefProducts row has Product_Life_Type equal to Field_Name,
    ''' because products match by name, not ID. Field_Name must therefore be the stored name.
    ''' Returns True, or throws gstrMsgDependentRecordExist with the table name appended.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objProductVar3 As ProductVariable3) As Boolean
        Try
            Dim strSQL As String
            strSQL = "SELECT     *   FROM         tblDefProducts " & _
                             " WHERE Product_Life_Type = N'" & objProductVar3.Field_Name.Replace("'", "''") & "'"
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

#Region "GetAll"

    ''' <summary>
    ''' Column captions come from the configured "Life Type" label. For example, with a label of
    ''' Plan Type the columns become [Plan Type Name] and [Plan Type Code]. ORDER BY refers to the
    ''' same alias, so the label is read again when the sort clause is built.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim dad As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = "SELECT     Product_Life_Type_ID AS [" & _
                                "ProductVariable3 ID" & "], field_name AS [" & _
                                GetSystemConfigurationValue("Life Type") & " Name], field_code AS [" & _
                                GetSystemConfigurationValue("Life Type") & " Code],  sort_order AS [Sort Order], comments AS Comments, readonly AS [Read Only] " & _
                                    " FROM         cboProductLifeType  " & _
                                    " ORDER BY [Sort Order], [" & GetSystemConfigurationValue("Life Type") & " Name]"
            Dim dtProductVar3 As DataTable
            dad = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            ' The DataTable's TableName is the enum member's name, which is set before Fill adds
            ' the columns and rows.
            dtProductVar3 = New DataTable(EnumHashTableKeyConstants.ProductVariable3_ID.ToString)
            dad.Fill(dtProductVar3)
            Return dtProductVar3
        Catch sqlExc As SqlException
            Throw sqlExc
        Catch ex As Exception
            Throw ex
        Finally
            dad = Nothing
        End Try
    End Function
#End Region

#Region "Add"
    ''' <summary>
    ''' The INSERT and SELECT SCOPE_IDENTITY() run as one batch, so the scalar returned is the
    ''' identity created by this insert in this scope. IsReadOnly is stored as the text ReadOnly or
    ''' as an empty string. Sort_Order is written as a quoted literal.
    ''' </summary>
    Public Function Add(ByVal objProductVar3 As ProductVariable3) As Boolean
        Dim cnnProduct3 As New SqlConnection(SQLHelper.CON_STR)
        cnnProduct3.Open()
        ' The connection is opened before Try, so a failure to open or to begin the transaction
        ' throws without any rollback. Once inside Try, the Finally block always closes the
        ' connection.
        Dim transProduct3 As SqlTransaction = cnnProduct3.BeginTransaction
        Try
            Dim strSQL As String
            strSQL = "INSERT INTO cboProductLifeType ( field_name, field_code, sort_order, comments, readonly)  VALUES ( N'" & _
                        objProductVar3.Field_Name.Trim.Replace("'", "''") & "', N'" & _
                        objProductVar3.Field_Code.Trim.Replace("'", "''") & "', '" & _
                        objProductVar3.Sort_Order & "', N'" & _
                        objProductVar3.Comments.Trim.Replace("'", "''") & "', '" & IIf(objProductVar3.IsReadOnly, "ReadOnly", "") & "') " & " Select SCOPE_IDENTITY()"
            ' SCOPE_IDENTITY returns a decimal, which Convert.ToInt32 narrows. The new ID is
            ' written back into the object before logging so that LogRef can carry it.
            objProductVar3.Product_Life_Type_ID = Convert.ToInt32(SQLHelper.ExecuteScaler(transProduct3, CommandType.Text, strSQL))
            ' Build SQLLog
            objProductVar3.ActivityLog.SQLType = "INSERT"
            objProductVar3.ActivityLog.TableName = "cboProductLifeType"
            objProductVar3.ActivityLog.SQL = strSQL
            ' Both log writers receive the same transaction as the insert, so the log rows and the
            ' new record commit or roll back together.
            UtilityDAL.BuildSQLLog(objProductVar3.ActivityLog, transProduct3)
            ' Build Activity Log
            objProductVar3.ActivityLog.FormAction = "Save"
            ' ActivityLog belongs to the caller's object, and the values set here remain on it
            ' after the method returns.
            objProductVar3.ActivityLog.LogRef = CType(objProductVar3.Product_Life_Type_ID, String)
            objProductVar3.ActivityLog.RefType = GetSystemConfigurationValue("Life Type") & " ID"
            UtilityDAL.BuildActivityLog(objProductVar3.ActivityLog, transProduct3)
            ' Commit the transaction.
            transProduct3.Commit()
            Return True
        Catch sqlExc As SqlException
            ' Either catch rolls back the insert and any log rows already written, then rethrows.
            ' Finally still closes the connection.
            transProduct3.Rollback()
            Throw sqlExc
        Catch ex As Exception
            transProduct3.Rollback()
            Throw ex
        Finally
            cnnProduct3.Close()
        End Try
    End Function
#End Region

#Region "Update"
    ''' <summary>
    ''' Overwrites every editable column of the row with the matching Product_Life_Type_ID. The
    ''' result is True whenever no exception occurs, even if no row had that ID, because the row
    ''' count is not compared.
    ''' </summary>
    Public Function Update(ByVal objProductVar3 As ProductVariable3) As Boolean
        Dim cnnProduct3 As New SqlConnection(SQLHelper.CON_STR)
        cnnProduct3.Open()
        Dim transProduct3 As SqlTransaction = cnnProduct3.BeginTransaction
        Try
            Dim strSQL As String
            strSQL = "UPDATE cboProductLifeType SET " & _
                            " field_name = N'" & objProductVar3.Field_Name.Trim.Replace("'", "''") & "', " & _
                            " field_code = N'" & objProductVar3.Field_Code.Trim.Replace("'", "''") & "', " & _
                            " sort_order = '" & objProductVar3.Sort_Order & "',  " & _
                            " comments = N'" & objProductVar3.Comments.Trim.Replace("'", "''") & "',  " & _
                            " readonly = '" & IIf(objProductVar3.IsReadOnly, "ReadOnly", "") & "' " & _
                            " WHERE Product_Life_Type_ID = " & objProductVar3.Product_Life_Type_ID
            Dim numRowUpdated As Integer = SQLHelper.ExecuteNonQuery(transProduct3, CommandType.Text, strSQL)
            ' Build SQLLog
            objProductVar3.ActivityLog.SQLType = "UPDATE"
            objProductVar3.ActivityLog.TableName = "cboProductLifeType"
            objProductVar3.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objProductVar3.ActivityLog, transProduct3)
            ' Build Activity Log
            objProductVar3.ActivityLog.FormAction = "Update"
            objProductVar3.ActivityLog.LogRef = CType(objProductVar3.Product_Life_Type_ID, String)
            objProductVar3.ActivityLog.RefType = GetSystemConfigurationValue("Life Type") & " ID"
            ' The activity log records Update with the same ID and label pattern used by Add and
            ' Deleted.
            UtilityDAL.BuildActivityLog(objProductVar3.ActivityLog, transProduct3)
            ' Commit the transaction.
            transProduct3.Commit()
            Return True
        Catch sqlExc As SqlException
            transProduct3.Rollback()
            Throw sqlExc
        Catch ex As Exception
            transProduct3.Rollback()
            Throw ex
        Finally
            cnnProduct3.Close()
        End Try
    End Function
#End Region

#Region "Delete"
    ''' <summary>
    ''' Deletes by ID only. No dependency check runs here; that check is IsValidateForDelete, which
    ''' is a separate call.
    ''' </summary>
    Public Function Deleted(ByVal objProductVar3 As ProductVariable3) As Boolean
        Dim cnnProduct3 As New SqlConnection(SQLHelper.CON_STR)
        cnnProduct3.Open()
        Dim transProduct3 As SqlTransaction = cnnProduct3.BeginTransaction
        Try
            Dim strSQL As String
            strSQL = "DELETE FROM cboProductLifeType  WHERE Product_Life_Type_ID = " & objProductVar3.Product_Life_Type_ID
            SQLHelper.ExecuteNonQuery(transProduct3, CommandType.Text, strSQL)
            ' Build SQLLog
            objProductVar3.ActivityLog.SQLType = "DELETE"
            objProductVar3.ActivityLog.TableName = "cboProductLifeType"
            objProductVar3.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objProductVar3.ActivityLog, transProduct3)
            ' Build Activity Log
            objProductVar3.ActivityLog.FormAction = "Delete"
            objProductVar3.ActivityLog.LogRef = CType(objProductVar3.Product_Life_Type_ID, String)
            ' RefType is the configured label plus " ID", so the log follows any change to the
            ' label.
            objProductVar3.ActivityLog.RefType = GetSystemConfigurationValue("Life Type") & " ID"
            UtilityDAL.BuildActivityLog(objProductVar3.ActivityLog, transProduct3)
            ' Commit the transaction.
            transProduct3.Commit()
            Return True
        Catch sqlExc As SqlException
            transProduct3.Rollback()
            Throw sqlExc
        Catch ex As Exception
            transProduct3.Rollback()
            ' Rollback undoes the delete and any log rows written so far before the exception goes
            ' back to the caller.
            Throw ex
        Finally
            cnnProduct3.Close()
        End Try
    End Function
#End Region

End Class
