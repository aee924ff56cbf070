' Stores a user group's custom toolbar buttons in tblCustomToolbar and reads them back. Add
' replaces the group's whole button set, Delete removes it, and GetAllRecords returns the saved
' buttons joined to their screen's form details. Add and Delete each open their own connection and
' transaction. They pass that same transaction to the data statements and to the UtilityDAL log
' calls, so a failing log entry also rolls back the data change.
Imports System.Data.SqlClient
Public Class ToolBarCustomizationDAL

    Public Function Add(ByVal objModels As List(Of Model.ToolBarCustomization)) As Boolean
        Dim conn As New SqlConnection(DAL.SQLHelper.CON_STR)
        conn.Open()
        ' Every write and log call below takes this transaction, so they all commit together or
        ' all roll back together.
        Dim sqlTrans As SqlTransaction = conn.BeginTransaction
        Try
            Dim SQL As String
            ' This one-element array holds only the image parameter and is reused by every insert.
            Dim SQLParameter(0) As System.Data.SqlClient.SqlParameter
            ' Saving deletes the group's existing rows and then re-inserts the list, so a button
            ' left out of the list is removed. The group comes from the first model. An empty list
            ' fails here, is caught below and rolls back.
            SQL = " DELETE FROM tblCustomToolbar " & _
                  " WHERE     (group_id =" & objModels(0).Group.GroupID() & ")"
            SQLHelper.ExecuteNonQuery(sqlTrans, CommandType.Text, SQL, Nothing, 0)
            ' The delete is logged through the first model's ActivityLog. The loop later
            ' overwrites that same object with its own insert details.
            objModels(0).ActivityLog.SQLType = "DELETE"
            objModels(0).ActivityLog.TableName = "tblCustomToolbar"
            objModels(0).ActivityLog.SQL = SQL

            UtilityDAL.BuildSQLLog(objModels(0).ActivityLog, sqlTrans)

            ' The parameter is created once before the loop, and its value is replaced on each
            ' pass.
            SQLParameter(0) = SQLHelper.CreateParameter("@Image", SqlDbType.Image, Nothing)
            For Each ObjModel As Model.ToolBarCustomization In objModels
                ' Quotes in text are doubled, so a caption of " Don't " becomes 'Don''t' after
                ' trimming. Only ToolTip gets the N prefix for Unicode. Width and Height are
                ' always written as 0.
                SQL = "INSERT INTO tblCustomToolbar " & _
                                    " (group_id, button_index, Caption, ToolTip, Link_screen_name, Width, Height, Status,sort_order,ButtonImage) " & _
                                         " VALUES " & _
                                           "    (" & ObjModel.Group.GroupID() & _
                                            "," & ObjModel.ButtonIndex() & _
                                            ",'" & ObjModel.Caption.Trim.Replace("'", "''") & "'" & _
                                            ",N'" & ObjModel.ToolTip.Trim.Replace("'", "''") & "'" & _
                                            ", '" & Replace(ObjModel.LinkScreenName, "'", "''") & "'" & _
                                            " ," & 0 & _
                                            "," & 0 & _
                                            "," & Convert.ToByte(ObjModel.Status) & _
                                            " ," & ObjModel.SortOrder & _
                                            ",@Image)"


                ' A model with no image is stored as NULL rather than passed as Nothing.
                SQLParameter(0).Value = IIf(ObjModel.Image IsNot Nothing, ObjModel.Image, DBNull.Value)
                SQLHelper.ExecuteNonQuery(sqlTrans, CommandType.Text, SQL, SQLParameter, 0)
                ObjModel.ActivityLog.SQLType = "INSERT"
                ObjModel.ActivityLog.TableName = "tblCustomToolbar"
                ObjModel.ActivityLog.SQL = SQL

                UtilityDAL.BuildSQLLog(ObjModel.ActivityLog, sqlTrans)
            Next

            ' The save summary goes on the first model's log, which by now holds that model's
            ' insert SQL. It is tagged with the group ID.
            objModels(0).ActivityLog.FormAction = "Save"
            objModels(0).ActivityLog.LogRef = objModels(0).Group.GroupID
            objModels(0).ActivityLog.RefType = "Group ID"
            UtilityDAL.BuildActivityLog(objModels(0).ActivityLog, sqlTrans)
            sqlTrans.Commit()
            Return True
        Catch ex As SqlException
            ' The rollback runs before the exception is passed on to the caller.
            sqlTrans.Rollback()
            Throw ex
        Catch ex As Exception
            sqlTrans.Rollback()
            Throw ex
        Finally
            ' This runs on success and on failure, so the connection is closed either way.
            conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' No model is available here, so a new ActivityLog is filled from the caller's shop, screen
    ''' title and user.
    ''' </summary>
    Public Function Delete(ByVal GroupID As Integer, ByVal ShopID As Integer, ByVal ScreenTitle As String, ByVal UserID As Integer) As Boolean
        Dim conn As New SqlConnection(DAL.SQLHelper.CON_STR)
        conn.Open()
        Dim sqlTrans As SqlTransaction = conn.BeginTransaction
        Try
            Dim SQL As String
            SQL = " DELETE FROM tblCustomToolbar " & _
                        " WHERE     (group_id =" & GroupID & ")"
            SQLHelper.ExecuteNonQuery(sqlTrans, CommandType.Text, SQL, Nothing, 0)
            Dim activityLog As New Model.ActivityLog
            activityLog.SQLType = "DELETE"
            activityLog.TableName = "tblCustomToolbar"
            activityLog.SQL = SQL
            UtilityDAL.BuildSQLLog(activityLog, sqlTrans)
            activityLog.FormAction = "Delete"
            activityLog.ScreenTitle = ScreenTitle
            activityLog.ShopID = ShopID
            activityLog.LogRef = GroupID
            activityLog.UserID = UserID
            activityLog.LogGroup = "Utilities"
            activityLog.RefType = "Group ID"
            UtilityDAL.BuildActivityLog(activityLog, sqlTrans)
            sqlTrans.Commit()
            Return True
        Catch ex As SqlException
            sqlTrans.Rollback()
            Throw ex
        Catch ex As Exception
            sqlTrans.Rollback()
            Throw ex
        Finally
            conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns at most 15 rows, ordered by button_index. The inner join drops any button whose
    ''' Link_screen_name has no matching FORM_NAME_New. Rows are kept only when IsInUse is 'True'.
    ''' The empty Del column is added for the caller's grid.
    ''' </summary>
    Public Function GetAllRecords(ByVal GroupID As Integer) As DataTable
        Dim sqlAdp As SqlDataAdapter
        Try
            Dim SQL As String = String.Empty
            SQL = "SELECT  top 15    tblCustomToolbar.button_index, tblCustomToolbar.Status,tblSecurityForm.FORM_CATEGORY , " & _
                             " tblSecurityForm.FORM_LABEL ,tblCustomToolbar.Caption,  " & _
                             " tblCustomToolbar.ToolTip, tblCustomToolbar.sort_Order, tblCustomToolbar.Pk_id, " & _
                               "                              tblCustomToolbar.Link_screen_name , tblCustomToolbar.ButtonImage as Image, '' as Del " & _
                "             FROM         tblCustomToolbar INNER JOIN " & _
                              "                              tblSecurityForm ON tblCustomToolbar.Link_screen_name = tblSecurityForm.FORM_NAME_New " & _
                "             Where (tblCustomToolbar.group_id = " & GroupID & " )" & _
                "And IsInUse = 'True' and Form_Name_New is not null ORDER BY tblCustomToolbar.button_index"
            ' The adapter is given the connection string, so Fill opens and closes its own
            ' connection with no transaction.
            sqlAdp = New SqlDataAdapter(SQL, DAL.SQLHelper.CON_STR)
            Dim dt As New DataTable("CustomToolBarList")
            sqlAdp.Fill(dt)
            Return dt
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            sqlAdp = Nothing
        End Try
    End Function

End Class
