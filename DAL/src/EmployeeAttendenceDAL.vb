Imports System.Data.SqlClient
Imports Utility.Utility
Imports Utility
Imports Model
Imports DAL.SQLHelper
''' <summary>
''' Each write method opens its own connection and transaction and runs its statement. It then
''' writes a SQL log and an activity log under that same transaction, and commits only after both
''' logs succeed. Any exception rolls back and is rethrown to the caller.
''' </summary>
Public Class EmployeeAttendenceDAL


    ''' <summary>
    ''' Checks that the employee has no attendance row on the given date. It returns True when none
    ''' is found. When a row exists it throws instead of returning False, so the caller gets a
    ''' duplicate as an exception carrying the message meant for the user.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objModel As Model.EmployeeAttendence) As Boolean
        Try


            ' The date is matched as text in the display date format. The employee column is
            ' compared with ShopEmployeeID, the same value Add stores in Employee_ID.
            Dim strSQL As String = "SELECT  Employee_ID  " & _
                              "FROM         tblEmployeeAttendance  " & _
                              "WHERE Employee_ID = " & objModel.Employee.ShopEmployeeID & " AND Attendance_DATE = '" & objModel.AttendenceDate.ToString(gstrDisplayDateFormat) & "'"

            Dim dr As SqlDataReader
            dr = ExecuteReader(CON_STR, CommandType.Text, strSQL)
            ' The Using block disposes the reader on both the return path and the throw path.
            Using (dr)
                If dr.HasRows = True Then
                    Throw New Exception("Duplicate entry is not allowed in the same date against an employee. Please update an existing record")
                End If
                Return True
            End Using

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function Add(ByVal objModel As Model.EmployeeAttendence) As Boolean
        Dim sqlConnection1 As New SqlConnection(CON_STR)
        sqlConnection1.Open()
        Dim sqltrans As SqlTransaction = sqlConnection1.BeginTransaction
        Try


            Dim strSql As String = String.Empty
            Dim strTimeIn As String = String.Empty
            Dim strTimeOut As String = String.Empty

            ' Times are written as quoted 12-hour text with an AM/PM marker, so 14:05 becomes
            ' '02:05 PM'. A missing value becomes the bare SQL NULL keyword, which must not be
            ' quoted.
            If objModel.TimeIn IsNot Nothing Then
                strTimeIn = "'" & objModel.TimeIn.Value.ToString("hh:mm tt") & "'"
            Else
                strTimeIn = "NULL"
            End If
            If objModel.TimeOut IsNot Nothing Then
                strTimeOut = "'" & objModel.TimeOut.Value.ToString("hh:mm tt") & "'"
            Else
                strTimeOut = "NULL"
            End If


            ' Leave and Absent rows never store times: both are forced to NULL even if the model
            ' carries TimeIn or TimeOut. The match is exact and case-sensitive, so "absent" keeps
            ' its times.
            If objModel.Status = "Leave" Or objModel.Status = "Absent" Then
                strTimeIn = "NULL"
                strTimeOut = "NULL"
            End If

            ' Comments use an N'' literal so Unicode text survives, and single quotes in Status
            ' and Comments are doubled so they stay inside their literals. A Nothing Comments
            ' throws at Trim and rolls the transaction back. The trailing SELECT SCOPE_IDENTITY()
            ' returns the identity generated by this insert in the same batch.
            strSql = "INSERT INTO [tblEmployeeAttendance] ( [Shop_ID], [Employee_ID], " & _
                      "[Attendance_Date], [Time_IN], [Time_OUT], [Status], [Comments])  " & _
                      "VALUES ( " & objModel.Shop.ShopID & ", " & _
                      objModel.Employee.ShopEmployeeID & ", '" & _
                      objModel.AttendenceDate.ToString(gstrInsertionDateFormat) & "', " & _
                      "" & strTimeIn & ", " & strTimeOut & " , '" & Replace(objModel.Status, "'", "''") & "',N'" & objModel.Comments.Trim.Replace("'", "''") & "') " & _
                      " Select SCOPE_IDENTITY()"
            ' The new key is stored on the model before logging because the activity log uses it
            ' as LogRef.
            objModel.ID = Convert.ToInt32(ExecuteScaler(sqltrans, CommandType.Text, strSql))


            objModel.ActivityLog.SQLType = "INSERT"
            objModel.ActivityLog.TableName = "tblEmployeeAttendance"
            objModel.ActivityLog.SQL = strSql
            ' The SQL log is built from SQLType, TableName and SQL; FormAction, LogRef and RefType
            ' are then set for the activity log. Both calls take sqltrans, so an error in either
            ' one still rolls back the insert.
            UtilityDAL.BuildSQLLog(objModel.ActivityLog, sqltrans)
            objModel.ActivityLog.FormAction = "Save"
            objModel.ActivityLog.LogRef = objModel.ID
            objModel.ActivityLog.RefType = "Employee Attendence ID"
            UtilityDAL.BuildActivityLog(objModel.ActivityLog, sqltrans)

            ' Commit comes last so the row and its log entries are kept or discarded together.
            sqltrans.Commit()
            Return True
        Catch ex As SqlException
            sqltrans.Rollback()
            Throw ex
        Catch ex As Exception
            sqltrans.Rollback()
            Throw ex
        Finally
            sqlConnection1.Close()
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the existing row identified by objModel.ID. It applies the same time formatting and
    ''' the same Leave/Absent rule as Add.
    ''' </summary>
    Public Function Update(ByVal objModel As Model.EmployeeAttendence) As Boolean
        Dim sqlConnection1 As New SqlConnection(CON_STR)
        sqlConnection1.Open()
        Dim sqltrans As SqlTransaction = sqlConnection1.BeginTransaction
        Try
            Dim strSql As String = String.Empty
            Dim strTimeIn As String = String.Empty
            Dim strTimeOut As String = String.Empty

         
            If objModel.TimeIn IsNot Nothing Then
                strTimeIn = "'" & objModel.TimeIn.Value.ToString("hh:mm tt") & "'"
            Else
                strTimeIn = "NULL"
            End If
            If objModel.TimeOut IsNot Nothing Then
                strTimeOut = "'" & objModel.TimeOut.Value.ToString("hh:mm tt") & "'"
            Else
                strTimeOut = "NULL"
            End If


            If objModel.Status = "Leave" Or objModel.Status = "Absent" Then
                strTimeIn = "NULL"
                strTimeOut = "NULL"
            End If

            strSql = "UPDATE tblEmployeeAttendance " & _
                     "SET  Shop_ID = " & objModel.Shop.ShopID & ", " & _
                     " Employee_ID = " & objModel.Employee.ShopEmployeeID & ", " & _
                     " Attendance_Date = '" & objModel.AttendenceDate.ToString(gstrInsertionDateFormat) & "',  "

            ' Type decides which time columns are written: "In" leaves the stored Time_OUT
            ' untouched and "Out" leaves Time_IN untouched. "Both" and any other value, including
            ' Nothing, write both columns, so a NULL time clears that column.
            If objModel.Type = "Both" Then

                strSql &= " Time_IN = " & strTimeIn & ",   Time_OUT = " & strTimeOut & ",  "
            ElseIf objModel.Type = "In" Then

                strSql &= " Time_IN = " & strTimeIn & ",  "
            ElseIf objModel.Type = "Out" Then

                strSql &= "  Time_OUT = " & strTimeOut & ",  "
            Else

                strSql &= " Time_IN = " & strTimeIn & ",   Time_OUT = " & strTimeOut & ",  "
            End If
            ' Every branch above ends with a comma, so Status follows without a syntax gap. If ID
            ' matches no row, the statement changes nothing and the method still returns True.
            strSql &= " Status = '" & Replace(objModel.Status, "'", "''") & "',   comments = N'" & objModel.Comments.Trim.Replace("'", "''") & "'   " & _
                      "WHERE Employee_Attendance_ID = " & objModel.ID

            ExecuteNonQuery(sqltrans, CommandType.Text, strSql)

            objModel.ActivityLog.SQLType = "UPDATE"
            objModel.ActivityLog.TableName = "tblEmployeeAttendance"
            objModel.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(objModel.ActivityLog, sqltrans)
            objModel.ActivityLog.FormAction = "Update"
            objModel.ActivityLog.LogRef = objModel.ID
            objModel.ActivityLog.RefType = "Employee Attendence ID"
            UtilityDAL.BuildActivityLog(objModel.ActivityLog, sqltrans)

            sqltrans.Commit()
            Return True
        Catch ex As SqlException
            sqltrans.Rollback()
            Throw ex
        Catch ex As Exception
            sqltrans.Rollback()
            Throw ex
        Finally
            sqlConnection1.Close()
        End Try

    End Function
    ''' <summary>
    ''' Removes the row by ID and logs the delete. The affected-row count is not checked, so True is
    ''' returned even when nothing was deleted.
    ''' </summary>
    Public Function Deleted(ByVal objModel As Model.EmployeeAttendence) As Boolean
        Dim sqlConnection1 As New SqlConnection(CON_STR)
        sqlConnection1.Open()
        Dim sqltrans As SqlTransaction = sqlConnection1.BeginTransaction
        Try
            Dim strSQL As String = "DELETE FROM [tblEmployeeAttendance]  WHERE Employee_Attendance_ID = " & objModel.ID
            Dim NoOfRowsEffected As Integer = ExecuteNonQuery(sqltrans, CommandType.Text, strSQL)

            objModel.ActivityLog.SQLType = "DELETE"
            objModel.ActivityLog.TableName = "tblEmployeeAttendance"
            objModel.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objModel.ActivityLog, sqltrans)
            objModel.ActivityLog.FormAction = "Delete"
            objModel.ActivityLog.LogRef = objModel.ID
            objModel.ActivityLog.RefType = "Employee Attendence ID"
            UtilityDAL.BuildActivityLog(objModel.ActivityLog, sqltrans)

            sqltrans.Commit()
            Return True
        Catch ex As SqlException
            sqltrans.Rollback()
            Throw ex
        Catch ex As Exception
            sqltrans.Rollback()
            Throw ex
        Finally
            sqlConnection1.Close()
        End Try
    End Function


    ''' <summary>
    ''' Returns attendance rows with shop and employee names for display, newest date first and then
    ''' by employee name.
    ''' </summary>
    Public Overloads Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try

            ' Employees are joined on both shop id and employee id, so the same employee id in two
            ' shops resolves per shop. The inner joins drop attendance rows whose shop or shop
            ' employee has no match.
            Dim strSQL As String = " SELECT     tblEmployeeAttendance.Employee_Attendance_ID, tblEmployeeAttendance.Shop_ID, tblEmployeeAttendance.Employee_ID, tblDefShops.shop_name [Shop],  " & _
                                    "tblDefShopEmployees.field_name [Employee], tblEmployeeAttendance.Attendance_Date [Date], " & _
                                    "tblEmployeeAttendance.Time_IN [Time In], tblEmployeeAttendance.Time_OUT [Time Out],  tblEmployeeAttendance.Status, " & _
                                    "tblEmployeeAttendance.Comments  " & _
                                    "FROM         tblEmployeeAttendance INNER JOIN tblDefShopEmployees ON tblEmployeeAttendance.Shop_ID = tblDefShopEmployees.shop_id AND  " & _
                                    " tblEmployeeAttendance.Employee_ID = tblDefShopEmployees.shop_employee_id INNER JOIN  " & _
                                    "tblDefShops ON tblEmployeeAttendance.Shop_ID = tblDefShops.shop_id "

            ' strCondition is appended as the Shop_ID value, so it must be a bare shop number such
            ' as "3". An empty string returns rows for every shop.
            If strCondition <> String.Empty Then
                strSQL &= " Where tblEmployeeAttendance.Shop_ID = " & strCondition
            End If

            strSQL &= " order by tblEmployeeAttendance.Attendance_Date desc , tblDefShopEmployees.field_name asc "


            da = New SqlDataAdapter(strSQL, CON_STR)
            ' The returned table takes its name from the text of the GatePassType enum member, and
            ' callers looking the table up by name see that name.
            Dim dt As New DataTable(EnumHashTableKeyConstants.GatePassType.ToString)
            da.Fill(dt)
            Return dt
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
End Class
