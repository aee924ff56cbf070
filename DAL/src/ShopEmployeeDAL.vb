Imports System.Data.SqlClient
Imports Model
Imports Utility
''' <summary>
''' Reads and writes shop employee rows in tblDefShopEmployees. Each write runs in its own
''' transaction together with its SQL log and activity log entries, so the row change and both log
''' entries commit or roll back as one.
''' </summary>
Public Class ShopEmployeeDAL
    ''' <summary>
    ''' A clash is reported by throwing rather than by returning False, so True only means no other
    ''' employee in the same shop has this code. The employee's own row is excluded by ID, so
    ''' re-saving an unchanged record passes. For example, employee 5 saving code E01 in shop 2
    ''' passes when only row 5 holds E01, but throws if row 7 in shop 2 also has it.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objShopEmployee As ShopEmployee) As Boolean
        Dim strSQL As String
        Dim objSQLReader As SqlDataReader
        Try
            ' Single quotes are doubled so a code such as O'Neil stays one N-prefixed Unicode
            ' literal. The code is compared untrimmed here, while Add and Update store it trimmed.
            strSQL = "SELECT      field_code " & _
                                   "FROM         tblDefShopEmployees " & _
                                   " WHERE (field_Code = N'" & objShopEmployee.EmployeeCode.Replace("'", "''") & "' AND shop_id = '" & objShopEmployee.Shop.ShopID & "' ) AND Shop_Employee_id <> '" & objShopEmployee.ShopEmployeeID & "'"
            objSQLReader = SqlHelper.ExecuteReader(SqlHelper.CON_STR, CommandType.Text, strSQL, Nothing)
            Using objSQLReader
                ' Only the presence of a row matters; no row is read before Using disposes the
                ' reader.
                If objSQLReader.HasRows Then
                    Throw New Exception(gstrMsgDuplicateCode)
                End If
                Return True
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Deletion is refused while any tblSales row references this employee's ID. In that case it
    ''' throws the dependent-record message with the table name appended; otherwise it returns True.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objShopEmployee As ShopEmployee) As Boolean
        Dim objSQLReader As SqlDataReader
        Dim strSQL As String
        Try
            strSQL = "SELECT employee_id   From tblSales " & _
                    " WHERE employee_id = '" & objShopEmployee.ShopEmployeeID & "'"

            objSQLReader = SqlHelper.ExecuteReader(SqlHelper.CON_STR, CommandType.Text, strSQL, Nothing)
            Using objSQLReader
                If objSQLReader.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist & " (tblSales)")
                End If
            End Using
            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Inserts the employee and writes the new identity back into ShopEmployeeID, so after a True
    ''' return the object refers to the saved row. The connection is opened before the Try, so a
    ''' failure to open propagates without a rollback attempt. Once inside the Try, any exception
    ''' rolls back the insert and the logs together, and Finally closes the connection.
    ''' </summary>
    Public Function Add(ByVal objShopEmployee As ShopEmployee) As Boolean
        Dim SqlConn As New SqlConnection(SqlHelper.CON_STR)
        Dim sqlTran As SqlTransaction
        Dim strSQL As String

        SqlConn.Open()
        sqlTran = SqlConn.BeginTransaction
        Try

            ' A date equal to the default Date value (the #12:00:00 AM# literal) becomes NULL; any
            ' other date is sent as yyyy-MM-dd text with its time dropped. IsSalesPerson becomes 1
            ' or 0, and AttachedUser fills the readonly column. SELECT SCOPE_IDENTITY() is
            ' appended to the same batch, so the returned scalar is the identity generated by this
            ' insert.
            strSQL = "Insert into tblDefShopEmployees(employee_type_id, field_name, field_Code , salary, start_date, end_date," & _
                    "IsSalesperson ,readonly, shop_id) " & _
                    " VALUES ( '" & objShopEmployee.EmployeeType.EmployeeTypeID & "', " & _
                    "N'" & objShopEmployee.EmployeeName.Trim.Replace("'", "''") & "', N'" & objShopEmployee.EmployeeCode.Trim.Replace("'", "''") & "', " & _
                    "'" & objShopEmployee.EmployeeSalary & "', " & _
                     IIf(objShopEmployee.EmployeeStartDate = #12:00:00 AM#, "NULL", "'" & Format(objShopEmployee.EmployeeStartDate, "yyyy-MM-dd") & "'") & ", " & _
                     IIf(objShopEmployee.EmployeeEndDate = #12:00:00 AM#, "NULL", "'" & Format(objShopEmployee.EmployeeEndDate, "yyyy-MM-dd") & "'") & "," & _
                     IIf(objShopEmployee.IsSalesPerson = True, 1, 0) & ", " & _
                     objShopEmployee.AttachedUser & ", " & _
                     objShopEmployee.Shop.ShopID & ") " & _
                     " Select SCOPE_IDENTITY()"
            ' Convert.ToInt32 turns the returned numeric identity into the integer ID, which must
            ' be in place before LogRef is set below.
            objShopEmployee.ShopEmployeeID = Convert.ToInt32(SqlHelper.ExecuteScaler(sqlTran, CommandType.Text, strSQL, Nothing))


            ' Logging uses the same transaction, so a failed log write also undoes the insert.
            objShopEmployee.ActivityLog.SQLType = "INSERT"
            objShopEmployee.ActivityLog.TableName = "tblDefShopEmployees"
            objShopEmployee.ActivityLog.SQL = strSQL

            ' FormAction, LogRef and RefType are assigned only after BuildSQLLog has run, so only
            ' BuildActivityLog receives this call's values for them.
            Call UtilityDAL.BuildSQLLog(objShopEmployee.ActivityLog, sqlTran)
            objShopEmployee.ActivityLog.FormAction = "Save"
            objShopEmployee.ActivityLog.LogRef = objShopEmployee.ShopEmployeeID
            objShopEmployee.ActivityLog.RefType = "Shop Employee ID"
            Call UtilityDAL.BuildActivityLog(objShopEmployee.ActivityLog, sqlTran)

            sqlTran.Commit()
            Return True
        Catch axp As SqlException
            sqlTran.Rollback()
            Throw axp
        Catch ex As Exception
            sqlTran.Rollback()
            Throw ex
        Finally
            SqlConn.Close()
        End Try

    End Function
    ''' <summary>
    ''' Overwrites every editable column of the row matched by ShopEmployeeID. It applies the same
    ''' trimming, quote doubling and NULL-date rules as Add, then logs the statement in the same
    ''' transaction.
    ''' </summary>
    Public Function Update(ByVal objShopEmployee As ShopEmployee) As Boolean
        Dim SqlConn As New SqlConnection(SqlHelper.CON_STR)
        Dim sqlTran As SqlTransaction
        Dim intRowsAffected As Integer
        Dim strSQL As String

        SqlConn.Open()
        sqlTran = SqlConn.BeginTransaction
        Try
            strSQL = "UPDATE tblDefShopEmployees SET " & _
                   " field_name = N'" & objShopEmployee.EmployeeName.Trim.Replace("'", "''") & "', " & _
                    " field_code = N'" & objShopEmployee.EmployeeCode.Trim.Replace("'", "''") & "', " & _
                    " salary = '" & objShopEmployee.EmployeeSalary & "',  " & _
                    " Employee_Type_id = '" & objShopEmployee.EmployeeType.EmployeeTypeID & "',  " & _
                    " Start_Date = " & _
                     IIf(objShopEmployee.EmployeeStartDate = #12:00:00 AM#, "NULL", "'" & Format(objShopEmployee.EmployeeStartDate, "yyyy-MM-dd") & "'") & ",  " & _
                    " End_Date = " & _
                     IIf(objShopEmployee.EmployeeEndDate = #12:00:00 AM#, "NULL", "'" & Format(objShopEmployee.EmployeeEndDate, "yyyy-MM-dd") & "'") & ",  " & _
                    " IsSalesperson = '" & IIf(objShopEmployee.IsSalesPerson = True, 1, 0) & "', " & _
                    "readonly = '" & objShopEmployee.AttachedUser & "' " & _
                    " WHERE shop_employee_id = " & objShopEmployee.ShopEmployeeID


            intRowsAffected = SqlHelper.ExecuteNonQuery(sqlTran, CommandType.Text, strSQL, Nothing)

            objShopEmployee.ActivityLog.SQLType = "UPDATE"
            objShopEmployee.ActivityLog.TableName = "tblDefShopEmployees"
            objShopEmployee.ActivityLog.SQL = strSQL


            Call UtilityDAL.BuildSQLLog(objShopEmployee.ActivityLog, sqlTran)

            objShopEmployee.ActivityLog.FormAction = "Update"
            objShopEmployee.ActivityLog.LogRef = objShopEmployee.ShopEmployeeID
            objShopEmployee.ActivityLog.RefType = "Shop Employee ID"
            Call UtilityDAL.BuildActivityLog(objShopEmployee.ActivityLog, sqlTran)

            sqlTran.Commit()
            Return True
        Catch axp As SqlException
            sqlTran.Rollback()
            Throw axp
        Catch ex As Exception
            sqlTran.Rollback()
            Throw ex
        Finally
            SqlConn.Close()
        End Try

    End Function
    ''' <summary>
    ''' Deletes the row by ID and logs the deletion in one transaction; the tblSales dependency
    ''' check lives in IsValidateForDelete and is not repeated here.
    ''' </summary>
    Public Function Deleted(ByVal objShopEmployee As ShopEmployee) As Boolean

        Dim SqlConn As New SqlConnection(SqlHelper.CON_STR)
        Dim intRowsAffected As Integer
        SqlConn.Open()
        Dim sqlTran As SqlTransaction
        sqlTran = SqlConn.BeginTransaction
        Dim strSQL As String

        Try
            strSQL = "DELETE FROM tblDefShopEmployees " & _
                     " WHERE shop_employee_id = " & objShopEmployee.ShopEmployeeID
            intRowsAffected = SqlHelper.ExecuteNonQuery(sqlTran, CommandType.Text, strSQL, Nothing)


            objShopEmployee.ActivityLog.SQLType = "DELETE"
            objShopEmployee.ActivityLog.TableName = "tblDefShopEmployees"
            objShopEmployee.ActivityLog.SQL = strSQL

            Call UtilityDAL.BuildSQLLog(objShopEmployee.ActivityLog, sqlTran)

            objShopEmployee.ActivityLog.FormAction = "Delete"
            objShopEmployee.ActivityLog.LogRef = objShopEmployee.ShopEmployeeID
            objShopEmployee.ActivityLog.RefType = "Shop Employee ID"
            Call UtilityDAL.BuildActivityLog(objShopEmployee.ActivityLog, sqlTran)
            sqlTran.Commit()
            Return True
        Catch axp As SqlException
            sqlTran.Rollback()
            Throw axp
        Catch ex As Exception
            sqlTran.Rollback()
            Throw ex
        Finally
            SqlConn.Close()
        End Try

    End Function
    ''' <summary>
    ''' Returns shop employees with display-ready column aliases, sorted by name. Only the exact
    ''' text Active Employee Only, ignoring surrounding spaces, narrows the result to rows with no
    ''' end date. Any other value, including the default empty string, applies no filter.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim daShopEmployee As SqlDataAdapter
        Dim dtShopEmployee As DataTable
        Dim strSQL As String

        Try
            ' The INNER JOIN drops employees whose employee_type_id has no matching
            ' tblDefEmployeeType row.
            strSQL = " SELECT     tblDefShopEmployees.shop_employee_id AS [Shop Employee ID], tblDefShopEmployees.shop_id AS [Shop ID],  tblDefShopEmployees.field_name AS [Shop Employee Name], tblDefShopEmployees.field_Code AS [Shop Employee Code],  tblDefEmployeeType.field_name AS Type, tblDefShopEmployees.salary AS Salary, tblDefShopEmployees.start_date AS [Start Date],  tblDefShopEmployees.end_date AS [End Date], tblDefShopEmployees.IsSalesperson AS [Is Sales Person], tblDefShopEmployees.sort_order AS [Sort Order], tblDefShopEmployees.readonly AS [Read Only] " & _
                 " FROM         tblDefShopEmployees INNER JOIN   tblDefEmployeeType ON tblDefShopEmployees.employee_type_id = tblDefEmployeeType.employee_type_id " & _
                 IIf(strCondition.Trim = "Active Employee Only", " where tblDefShopEmployees.end_date IS NULL ", "") & _
                 " ORDER BY [Shop Employee Name] "
            daShopEmployee = New SqlDataAdapter(strSQL, SqlHelper.CON_STR)
            ' The DataTable is named from the enum member's text.
            dtShopEmployee = New DataTable(EnumHashTableKeyConstants.GetShopEmployeeList.ToString)
            daShopEmployee.Fill(dtShopEmployee)
            Return dtShopEmployee

        Catch axp As SqlException
            Throw axp
        Catch ex As Exception
            Throw ex
        Finally
            daShopEmployee = Nothing
        End Try
    End Function
End Class
