Imports System.Data.SqlClient
Imports Model

''' <summary>
''' Reads and writes tblCardDispatchCategory. Unlike the season class, it runs no uniqueness or
''' dependency checks and writes no activity log, though each write still uses its own connection
''' and transaction.
''' </summary>
Public Class CardDispatchCategory


    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable

        Dim adp As SqlDataAdapter
        Try

            Dim strSQL As String
            ' All rows are returned unfiltered and in no guaranteed order.
            strSQL = "SELECT id,Name,Remarks FROM tblCardDispatchCategory"

            adp = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtReturnTable As New DataTable("tblCardDispatchCategory")
            adp.Fill(dtReturnTable)
            Return dtReturnTable

        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            adp = Nothing
        End Try

    End Function

    ''' <summary>
    ''' The outer Try only rethrows. If opening the connection or starting the transaction fails,
    ''' there is no transaction to roll back, so that error goes straight to the caller.
    ''' </summary>
    Public Function Add(ByVal objMbrcardDispatch As CardDispatchCategoryModel) As Boolean
        Try
            Dim conn As New SqlConnection(SQLHelper.CON_STR)
            Dim strSQL As String
            conn.Open()

            Dim tran As SqlTransaction = conn.BeginTransaction()
            Try
                strSQL = "INSERT INTO tblCardDispatchCategory (Name , Remarks)  " & _
                            "VALUES ( '" & Replace(objMbrcardDispatch.Name, "'", "''") & "', N'" & Replace(objMbrcardDispatch.Remarks, "'", "''") & "') "
                SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL, Nothing)
                tran.Commit()
                Return True
            Catch ex As SqlException
                tran.Rollback()
                Throw ex
            Catch ex As Exception
                tran.Rollback()
                Throw ex
            Finally
                conn.Close()
            End Try
        Catch ex As Exception
            Throw

        End Try
    End Function

    ''' <summary>
    ''' Rewrites Name and Remarks for the row whose id matches CardDispatchID, passed as a quoted
    ''' string. An id with no matching row changes nothing and still returns True.
    ''' </summary>
    Public Function Update(ByVal objMbrcardDispatch As CardDispatchCategoryModel) As Boolean
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        Dim strSQL As String

        conn.Open()

        Dim tran As SqlTransaction = conn.BeginTransaction()

        Try
            strSQL = "UPDATE tblCardDispatchCategory SET " & _
                         " Name = '" & Replace(objMbrcardDispatch.Name, "'", "''") & "', " & _
                        " Remarks = N'" & Replace(objMbrcardDispatch.Remarks, "'", "''") & "'  WHERE id = '" & CStr(objMbrcardDispatch.CardDispatchID) & "'"

            SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL, Nothing)

            tran.Commit()
            Return True
        Catch ex As SqlException
            tran.Rollback()
            Throw ex
        Catch ex As Exception
            tran.Rollback()
            Throw ex
        Finally
            conn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Deletes by id with no dependency check and commits at once. Rollback runs on any exception,
    ''' and Finally closes the connection either way.
    ''' </summary>
    Public Function Deleted(ByVal objMbrcardDispatch As CardDispatchCategoryModel) As Boolean
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        Dim strSQL As String
        conn.Open()

        Dim tran As SqlTransaction = conn.BeginTransaction()
        Try
            strSQL = "DELETE FROM tblCardDispatchCategory  WHERE id = '" & CStr(objMbrcardDispatch.CardDispatchID) & "'"
            SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL, Nothing)

            tran.Commit()
            Return True
        Catch ex As SqlException
            tran.Rollback()
            Throw ex
        Catch ex As Exception
            tran.Rollback()
            Throw ex
        Finally
            conn.Close()
        End Try


    End Function

End Class
