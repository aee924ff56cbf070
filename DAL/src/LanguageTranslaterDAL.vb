Imports System.Data.SqlClient
Imports Utility.Utility
Imports Utility
Imports Model
Imports DAL.SQLHelper

Public Class LanguageTranslaterDAL

    ''' <summary>
    ''' Saves edited captions for several controls in one transaction. A Nothing or empty list
    ''' returns False without touching the database.
    ''' </summary>
    Public Function Update(ByVal objRights As List(Of Model.LanguageTranslater)) As Boolean
        Try


            If objRights Is Nothing Then
                Return False
            End If
            If objRights.Count = 0 Then
                Return False
            End If
            Dim sqlConnection1 As New SqlConnection(CON_STR)

            sqlConnection1.Open()

            Dim sqltrans As SqlTransaction = sqlConnection1.BeginTransaction
            Try

                ' Each item updates one row matched by ControlID, writing all three languages as
                ' Unicode literals with quotes doubled. A Nothing caption throws at ToString and
                ' rolls back every earlier update.
                For Each objRight As LanguageTranslater In objRights

                    Dim strSQL As String = "update tbllanguagebasedControls Set Engl_US = N'" & objRight.Engl_US.ToString.Replace("'", "''") & "', Urdu_PK = N'" & objRight.Urdu_PK.ToString.Replace("'", "''") & "',  Arabic_UAE = N'" & objRight.Arabic_UAE.ToString.Replace("'", "''") & "' Where ID = " & objRight.ControlID
                    ExecuteNonQuery(sqltrans, CommandType.Text, strSQL)
                    
                Next
                
                ' Only the first item's ActivityLog is written, once for the whole batch and after
                ' all updates, so it shares their commit or rollback.
                objRights(0).ActivityLog.FormAction = "Update"
                
                UtilityDAL.BuildActivityLog(objRights(0).ActivityLog, sqltrans)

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
        Catch ex As SqlException
            ' The outer handler only rethrows; rollback and closing the connection are handled by
            ' the inner block.
            Throw ex
        Catch ex As Exception

            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Controls whose FormID equals ObjectType are left out. Category goes into an IN list
    ''' unchanged, so it must already be comma-separated and quoted, such as "'Sales','Stock'". When
    ''' it is given, controls with no matching form drop out because their NULL category fails the
    ''' IN test.
    ''' </summary>
    Public Overloads Function GetAll(ByVal ObjectType As String, ByVal Category As String) As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String = "SELECT     tblLanguageBasedControls.ID, tblSecurityForm.Form_Name_New as FormID, " & _
                                      " tblSecurityForm.form_label AS [Form Caption], tblLanguageBasedControls.ControlType AS [Control Type], " & _
                                      " tblLanguageBasedControls.ControlName AS [Control Name], tblLanguageBasedControls.Engl_US, tblLanguageBasedControls.Urdu_PK, tblLanguageBasedControls.Arabic_UAE  " & _
                                       " FROM tblLanguageBasedControls Left Outer Join tblSecurityForm ON" & _
                                      " tblLanguageBasedControls.FormID = tblSecurityForm.form_id " & _
                                      " Where tblLanguageBasedControls.FormID <> '" & Replace(ObjectType, "'", "''") & "'"
            If Category <> "" Then
                strSQL = strSQL + " And tblSecurityForm.Form_Category in (" & Category & ")"
            End If

            strSQL = strSQL & " ORDER BY tblSecurityForm.form_label,tblLanguageBasedControls.ControlType"
            da = New SqlDataAdapter(strSQL, CON_STR)
            Dim dt As New DataTable("GroupRights")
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
    ''' <summary>
    ''' Lists the categories of forms in use, ordered by SortOrder. The filter compares with the
    ''' text 'NULL', and under default ANSI null handling a NULL category also fails &lt;&gt;, so
    ''' both are excluded. DISTINCT covers the pair, so a category used with two sort orders appears
    ''' twice.
    ''' </summary>
    Public Function GetAllMenuCategories() As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String = "SELECT DISTINCT FORM_CATEGORY,  SortOrder" & _
                                    "      FROM   tblSecurityForm WHERE     FORM_CATEGORY <> 'NULL'" & _
                                    "   AND IsInUse = 1  ORDER BY SortOrder"


            da = New SqlDataAdapter(strSQL, CON_STR)
            Dim dt As New DataTable("MenuCategories")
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
