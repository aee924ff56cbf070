' Inserts, updates, deletes and reads rows of tblBatchIntro from a BatchManagmentModel, and
' records an entry in tblBulkImportData. Each write method opens its own connection, begins a
' transaction and runs one parameterized statement through SQLHelper.ExecuteNonQuery. It then
' commits and returns True, or rolls back and rethrows on any exception, and Finally closes the
' connection. The read methods fill a new DataTable through a SqlDataAdapter built from the
' connection string, so no connection or transaction is shared between calls. ParamValue maps
' Nothing to an empty string before a value is bound.
Imports System.Data.SqlClient
Imports Model
Imports Utility
Public Class BatchManagmentDAL
#Region "Add"
    ''' <summary>
    ''' Inserts one batch row. Batch_id is not in the column list and no key is read back, so
    ''' objBatchIntro.BatchId is left as it was. Returns True only when both the insert and the
    ''' commit succeed; otherwise the exception reaches the caller.
    ''' </summary>
    Public Function Add(ByVal objBatchIntro As BatchManagmentModel) As Boolean
        Dim Con As New SqlConnection(SQLHelper.CON_STR)
        Con.Open()
        ' The transaction is started before Try, so the Catch blocks and the Finally cover only
        ' the statement and the commit.
        Dim Trans As SqlTransaction = Con.BeginTransaction
        Try
            Dim sql As String = "INSERT INTO tblBatchIntro( Batch_No, Batch_Date, Shop_Description,GRN_No,Weight,Quantity,Remarks) " & _
                                "VALUES (@BatchNo, @BatchDate, @ShopDes, @GrnNo, @Weight, @Quantity, @Remarks) "
            ' arParams(6) declares seven slots, indexes 0 to 6, one for each placeholder in the
            ' statement above.
            Dim arParams(6) As SqlParameter
            ' The SqlParameter(name, value) overload infers the SQL type from the value. A
            ' property that is Nothing is therefore sent as an empty string, and SQL Server
            ' converts it to the column's type.
            arParams(0) = New SqlParameter("@BatchNo", ParamValue(objBatchIntro.BatchNo))
            arParams(1) = New SqlParameter("@BatchDate", ParamValue(objBatchIntro.BatchDate))
            arParams(2) = New SqlParameter("@ShopDes", ParamValue(objBatchIntro.ShopDes))
            arParams(3) = New SqlParameter("@GrnNo", ParamValue(objBatchIntro.GrnNo))
            arParams(4) = New SqlParameter("@Weight", ParamValue(objBatchIntro.Weight))
            ' The Quantity column is filled from TotalQuantity, not from a property named
            ' Quantity.
            arParams(5) = New SqlParameter("@Quantity", ParamValue(objBatchIntro.TotalQuantity))
            arParams(6) = New SqlParameter("@Remarks", ParamValue(objBatchIntro.Remarks))


            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, sql, arParams)
            Trans.Commit()
            Return True
        Catch ex As SqlClient.SqlException
            Trans.Rollback()
            Throw ex
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            Con.Close()
        End Try
    End Function
#End Region

#Region "Update"
    ''' <summary>
    ''' Overwrites every column of the row whose Batch_id equals objBatchIntro.BatchId. Returns True
    ''' whenever the statement and the commit raise no error, including when no row has that
    ''' Batch_id and zero rows change.
    ''' </summary>
    Public Function Update(ByVal objBatchIntro As BatchManagmentModel) As Boolean
        Dim Trans As SqlTransaction
        Dim Con As New SqlConnection(SQLHelper.CON_STR)
        Con.Open()
        Trans = Con.BeginTransaction()
        Try
            Dim sql As String = "UPDATE tblBatchIntro SET  Batch_No=@BatchNo, Batch_Date=@BatchDate,Shop_Description=@ShopDes, GRN_No=@GrnNo,Weight=@Weight, Quantity=@Quantity, Remarks=@Remarks WHERE Batch_id = @BatchId"
            ' Eight slots, 0 to 7: the same seven values as Add, plus @BatchId for the WHERE
            ' clause.
            Dim arParams(7) As SqlParameter
            arParams(0) = New SqlParameter("@BatchNo", ParamValue(objBatchIntro.BatchNo))
            arParams(1) = New SqlParameter("@BatchDate", ParamValue(objBatchIntro.BatchDate))
            arParams(2) = New SqlParameter("@ShopDes", ParamValue(objBatchIntro.ShopDes))
            arParams(3) = New SqlParameter("@GrnNo", ParamValue(objBatchIntro.GrnNo))
            arParams(4) = New SqlParameter("@Weight", ParamValue(objBatchIntro.Weight))
            arParams(5) = New SqlParameter("@Quantity", ParamValue(objBatchIntro.TotalQuantity))
            arParams(6) = New SqlParameter("@Remarks", ParamValue(objBatchIntro.Remarks))
            arParams(7) = New SqlParameter("@BatchId", ParamValue(objBatchIntro.BatchId))

            Dim RowID As Integer = SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, sql, arParams)

            Trans.Commit()
            Return True
        Catch ex As SqlClient.SqlException
            Trans.Rollback()
            Throw ex
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            Con.Close()
        End Try
    End Function
#End Region

#Region "Delete"
    ''' <summary>
    ''' Deletes the row whose Batch_id equals objBatchIntro.BatchId and reads nothing else from the
    ''' model. The result is set through the function name instead of Return, and it is True even
    ''' when no row matched.
    ''' </summary>
    Public Function Deleted(ByVal objBatchIntro As BatchManagmentModel) As Boolean
        Dim Con As New SqlConnection(SQLHelper.CON_STR)
        Dim Trans As SqlTransaction
        Con.Open()
        Trans = Con.BeginTransaction()
        Try
            Dim sql As String = "DELETE FROM tblBatchIntro  WHERE Batch_id = @BatchId"
            Dim arParams(0) As SqlParameter
            arParams(0) = New SqlParameter("@BatchId", ParamValue(objBatchIntro.BatchId))
            Dim RowID As Integer = SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, sql, arParams)
            Trans.Commit()
            Deleted = True
        Catch ex As SqlClient.SqlException
            Trans.Rollback()
            Throw ex
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            Con.Close()
        End Try
    End Function
#End Region

#Region "BindingGrid"
    ''' <summary>
    ''' Returns every row of tblBatchIntro with Batch_id first; there is no ORDER BY, so rows come
    ''' in the server's order. Fill opens and closes the adapter's own connection, which is built
    ''' from the connection string.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Try
            Dim strSQL As String = "SELECT Batch_id , Batch_No,Batch_Date, Shop_Description, GRN_No,Weight, Quantity, Remarks FROM tblBatchIntro"
            Dim adapter As SqlDataAdapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable("tblBatchIntro")
            adapter.Fill(dt)
            Return dt
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally

        End Try
    End Function
#End Region

    ''' <summary>
    ''' Returns the same rows as GetAll without Remarks, with Batch_date first. The DataTable takes
    ''' column names as spelled in the SELECT list, for example Grn_No here against GRN_No in
    ''' GetAll.
    ''' </summary>
    Public Function UseCaseReport() As DataTable
        Try
            Dim sql As String = "SELECT tblBatchIntro.Batch_date, tblBatchIntro.Batch_No, tblBatchIntro.Shop_Description,tblBatchIntro.Batch_id, tblBatchIntro.Grn_No,tblBatchIntro.Weight, tblBatchIntro.Quantity " & _
                                "FROM         tblBatchIntro "

            Dim adapter As SqlDataAdapter = New SqlDataAdapter(sql, SQLHelper.CON_STR)
            Dim dt As DataTable = New DataTable("tblBatchIntro")
            adapter.Fill(dt)
            Return dt
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Function


#Region "Save in Table "
    ''' <summary>
    ''' Writes one tblBulkImportData row that points at a batch: objBatch.TableName,
    ''' objBatch.BatchId as the key and objBatch.CURRENT_DATE as the import time. These parameters
    ''' have explicit SQL types and do not go through ParamValue.
    ''' </summary>
    Public Function SaveTransaction(ByVal objBatch As BatchManagmentModel) As Boolean
        Dim Con As New SqlConnection(SQLHelper.CON_STR)
        Dim Trans As SqlTransaction
        Con.Open()
        Trans = Con.BeginTransaction()
        Try
            Dim sql As String
            sql = "INSERT INTO tblBulkImportData (Table_name, TblPk_ID,Import_date)  VALUES (@Table_name, @TblPk_ID,@Import_date  )"
            Dim arParams(2) As SqlParameter
            ' With a VarChar size of 250, a longer TableName is cut to 250 characters when sent.
            arParams(0) = New SqlParameter("@Table_name", SqlDbType.VarChar, 250)
            arParams(0).Value = objBatch.TableName
            arParams(1) = New SqlParameter("@TblPk_ID", SqlDbType.Int, 100)
            arParams(1).Value = objBatch.BatchId
            arParams(2) = New SqlParameter("@Import_date", SqlDbType.DateTime)
            arParams(2).Value = objBatch.CURRENT_DATE
            Dim Rowid = SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, sql, arParams)
            Trans.Commit()
            Return True
        Catch ex As SqlException
            Trans.Rollback()
            Throw ex
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            Con.Close()
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Returns the value unchanged unless it is Nothing, in which case it returns an empty string.
    ''' A boxed value type such as 0 or a default date is not Nothing, so it passes through as it
    ''' is.
    ''' </summary>
    Private Shared Function ParamValue(ByVal value As Object) As Object
        If value Is Nothing Then Return String.Empty
        Return value
    End Function

End Class
