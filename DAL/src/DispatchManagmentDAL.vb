' Reads and writes dispatch records in tblDispatchManagment and reads the id and name pairs in
' tblTransType. Each write method opens its own connection and transaction, binds parameters and
' runs one statement through SQLHelper.ExecuteNonQuery. It then commits and returns True, or rolls
' back and rethrows, and the connection is closed in Finally. The read methods fill a new
' DataTable through a SqlDataAdapter that opens and closes its own connection. GatePassNO and
' Remarks are bound as NVarChar with Nothing replaced by an empty string, while the other values
' go through ParamValue.
Imports System.Data.SqlClient
Imports Model
Imports Utility
Public Class DispatchManagmentDAL

#Region "BindingGrid"
    ''' <summary>
    ''' Returns every dispatch row in server order. Date is the column that Add and Update fill from
    ''' DispatchDate.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim adapter As SqlDataAdapter
        Try
            Dim strSQL As String = "SELECT Dispatch_id,Batch_id,Gate_pass_no,Quantity,Date,Trans_Type_id,Remarks FROM tblDispatchManagment"
            adapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable("tblDispatchManagment")
            adapter.Fill(dt)
            Return dt
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            adapter = Nothing
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Returns each Trans_type_id with its Trans_name, in server order, as a table named
    ''' tblTransType.
    ''' </summary>
    Public Function FillcOmbo() As DataTable
        Dim adapter As SqlDataAdapter
        Try
            Dim strSQL As String = "SELECT     Trans_type_id, Trans_name  FROM         tblTransType"

            adapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable("tblTransType")
            adapter.Fill(dt)
            Return dt
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            adapter = Nothing
        End Try
    End Function

#Region "Add"
    ''' <summary>
    ''' Inserts one dispatch row. Dispatch_id is not in the column list and is not read back into
    ''' the model.
    ''' </summary>
    Public Function Add(ByVal objMbrDispatchMang As DispatchManagmentModel) As Boolean
        Dim Con As New SqlConnection(SQLHelper.CON_STR)
        Con.Open()
        Dim Trans As SqlTransaction = Con.BeginTransaction
        Try
            ' The parameter named @BatchNO fills the Batch_id column. Convert on the server turns
            ' the date text sent in @DispatchDate into a datetime.
            Dim sql As String = "INSERT INTO tblDispatchManagment (Batch_id , Gate_pass_no, Quantity, Date, Trans_Type_id, Remarks) " & _
                                 " VALUES ( @BatchNO, @GatePassNO, @Quantity," & _
                                " Convert(datetime,@DispatchDate,108), @TransType," & _
                                 " @Remarks) "
            Dim arParams(5) As SqlParameter
            arParams(0) = New SqlParameter("@GatePassNO", SqlDbType.NVarChar)
            ' If(x, String.Empty) returns x unless it is Nothing. With NVarChar and no size set,
            ' the parameter size follows the length of the value.
            arParams(0).Value = If(objMbrDispatchMang.GatePassNO, String.Empty)
            arParams(1) = New SqlParameter("@Remarks", SqlDbType.NVarChar)
            arParams(1).Value = If(objMbrDispatchMang.Remarks, String.Empty)
            arParams(2) = New SqlParameter("@BatchNO", ParamValue(objMbrDispatchMang.BatchNO))
            arParams(3) = New SqlParameter("@Quantity", ParamValue(objMbrDispatchMang.Quantity))
            ' Format sends the date as text: day, abbreviated month name, four-digit year. The
            ' month name comes from the current culture, so the server must be able to parse it.
            arParams(4) = New SqlParameter("@DispatchDate", ParamValue(Format(objMbrDispatchMang.DispatchDate, "dd-MMM-yyyy")))
            arParams(5) = New SqlParameter("@TransType", ParamValue(objMbrDispatchMang.TransType))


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
    Public Function Update(ByVal objMbrDispatchMang As DispatchManagmentModel) As Boolean
        Dim Trans As SqlTransaction
        Dim Con As New SqlConnection(SQLHelper.CON_STR)
        Con.Open()
        Trans = Con.BeginTransaction()
        Try
            Dim sql As String = "UPDATE tblDispatchManagment SET  Batch_id = @BatchNO,  Gate_pass_no = @GatePassNO,  " & _
                                "Quantity = @Quantity,  Date = @DispatchDate,   " & _
                               "Trans_Type_id = @TransType,   Remarks = @Remarks  " & _
                               "WHERE Dispatch_id = @DispatchID"
            ' Seven slots, 0 to 6: the six fields plus @DispatchID for the WHERE clause. SqlClient
            ' binds parameters by name, so the slot order does not have to follow the statement.
            Dim arParams(6) As SqlParameter
            arParams(0) = New SqlParameter("@GatePassNO", SqlDbType.NVarChar)
            arParams(0).Value = If(objMbrDispatchMang.GatePassNO, String.Empty)
            arParams(1) = New SqlParameter("@Remarks", SqlDbType.NVarChar)
            arParams(1).Value = If(objMbrDispatchMang.Remarks, String.Empty)
            arParams(2) = New SqlParameter("@BatchNO", ParamValue(objMbrDispatchMang.BatchNO))
            arParams(3) = New SqlParameter("@Quantity", ParamValue(objMbrDispatchMang.Quantity))
            arParams(4) = New SqlParameter("@DispatchDate", ParamValue(objMbrDispatchMang.DispatchDate))
            arParams(5) = New SqlParameter("@TransType", ParamValue(objMbrDispatchMang.TransType))
            arParams(6) = New SqlParameter("@DispatchID", ParamValue(objMbrDispatchMang.DispatchID))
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
    ''' Removes the dispatch row whose Dispatch_id equals DispatchID, reading nothing else from the
    ''' model. The function name carries the True result, even when no row matched.
    ''' </summary>
    Public Function Deleted(ByVal objMbrDispatchMang As DispatchManagmentModel) As Boolean
        Dim Con As New SqlConnection(SQLHelper.CON_STR)
        Dim Trans As SqlTransaction
        Con.Open()
        Trans = Con.BeginTransaction()
        Try
            Dim sql As String = "DELETE FROM tblDispatchManagment  WHERE Dispatch_id = @DispatchID"
            Dim arParams(0) As SqlParameter
            arParams(0) = New SqlParameter("@DispatchID", ParamValue(objMbrDispatchMang.DispatchID))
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

    ''' <summary>
    ''' Nothing becomes an empty string; any other value, including a boxed 0, passes through
    ''' unchanged.
    ''' </summary>
    Private Shared Function ParamValue(ByVal value As Object) As Object
        If value Is Nothing Then Return String.Empty
        Return value
    End Function

End Class
