' Reads and writes the dashboard configuration table. GetAll loads every key, value and sort order
' row into a DataTable. Update applies a batch of changes inside one transaction on its own
' connection. Each item's Saved_In marker decides whether the value or the sort order column of
' the row with its key is written.
Imports System.Data.SqlClient
Imports Model
Imports Utility

Public Class DashboardConfigurationDAL

    Public Function GetAll(Optional ByVal strCondition As String = "") As System.Data.DataTable
        Dim dadp As SqlDataAdapter
        Try
            Dim Sql As String = "  SELECT     Dash_Board_Key AS [Key], Dash_Board_Value AS Value, Sort_Order AS SortOrder" & _
            " FROM         tblDashBoardConfiguration"
            dadp = New SqlDataAdapter(Sql, SQLHelper.CON_STR)
            ' The returned table is named after the SystemConfiguration constant, not after the
            ' dashboard table.
            Dim dt As New DataTable(Utility.Utility.EnumHashTableKeyConstants.SystemConfiguration.ToString)
            dadp.Fill(dt)
            Return dt
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            dadp = Nothing
        End Try
    End Function

    Public Function Update(ByVal SysConfig As Model.SystemConfiguration) As Boolean
        Dim myConnection As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        myConnection.Open()
        Dim sysConfig1 As Model.SystemConfiguration
        Dim myTrans As SqlTransaction = myConnection.BeginTransaction
        Try

            Dim sqlstatement As String = String.Empty
            Dim sqlParams As SqlParameter() = Nothing
            For Each sysConfig1 In SysConfig.SELECTEDRECORD_ARRAYLIST
                ' Saved_In picks the target column. Both branches match the row by Config_Name and
                ' pass an empty string where a field is Nothing.
                If sysConfig1.Saved_In = "Value" Then
                    sqlstatement = "UPDATE tblDashBoardConfiguration SET  Dash_Board_Value = @Value " & _
                     " WHERE Dash_Board_Key = @Key"
                    sqlParams = New SqlParameter() { _
                        New SqlParameter("@Value", If(sysConfig1.Config_Value, String.Empty)), _
                        New SqlParameter("@Key", If(sysConfig1.Config_Name, String.Empty))}
                ElseIf sysConfig1.Saved_In = "SortOrder" Then
                    sqlstatement = "UPDATE tblDashBoardConfiguration SET  Sort_Order = @SortOrder " & _
                " WHERE Dash_Board_Key = @Key"
                    sqlParams = New SqlParameter() { _
                        New SqlParameter("@SortOrder", If(sysConfig1.Config_Value, String.Empty)), _
                        New SqlParameter("@Key", If(sysConfig1.Config_Name, String.Empty))}
                End If

                Dim affectedRows As Long = 0
                ' Every statement runs on the shared transaction, so nothing is visible to other
                ' connections until the commit.
                SQLHelper.ExecuteNonQuery(myTrans, CommandType.Text, sqlstatement, sqlParams, affectedRows)

            Next
            ' The commit comes only after all items have run, so the batch applies entirely or, on
            ' any exception, is rolled back and rethrown.
            myTrans.Commit()
            Update = True
        Catch ex As SqlException
            myTrans.Rollback()
            Throw ex
        Catch ex As Exception
            myTrans.Rollback()
            Throw ex
        Finally
            ' The connection is closed after both commit and rollback.
            myConnection.Close()
        End Try
    End Function

End Class
