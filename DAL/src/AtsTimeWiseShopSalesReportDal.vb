Imports System.Data.SqlClient
Imports System.Data.SqlClient.SqlConnection
Imports System.Data.SqlClient.SqlTransaction
Imports System.Data.SqlClient.SqlException
Imports System.Data

''' <summary>
''' Serves the hourly shop sales report: it runs SQL through the connection string in SQLHelper and
''' reshapes the returned rows into one row per shop, with one column per hour.
''' </summary>
Public Class AtsTimeWiseShopSalesReportDal

    ''' <summary>
    ''' Runs strSql as a single command inside its own transaction on a new connection and returns
    ''' True once the transaction commits. Any exception rolls the transaction back and is rethrown,
    ''' and Finally closes the connection in every case.
    ''' </summary>
    Public Function ExecuteQuery(ByVal strSql As String, Optional ByVal strCondition As String = "") As Boolean
        Dim sqlconn As New SqlConnection(SQLHelper.CON_STR)
        sqlconn.Open()
        Dim Trans As SqlTransaction = sqlconn.BeginTransaction

        Try
            Dim intCount As Integer
            Dim iAffectedRows As Long = 0
            intCount = SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSql, Nothing, iAffectedRows)
            Trans.Commit()
            Return True

        Catch ex As SqlException
            Trans.Rollback()
            Throw ex
        Catch err As Exception
            Trans.Rollback()
            Throw err
        Finally
            sqlconn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Fills a new DataTable from strSql with a 300-second command timeout. The connection is never
    ''' opened here: SqlDataAdapter.Fill opens a closed connection for the call and closes it again.
    ''' Finally then closes the connection if it is still open and disposes it.
    ''' </summary>
    Public Function GetDataTable(ByVal strSql As String) As DataTable
        Dim dt As DataTable
        Dim sqlConn As New SqlConnection(SQLHelper.CON_STR)
        Dim sqlcmd As New SqlCommand(strSql)
        Dim da As SqlDataAdapter
        Try
            sqlcmd.CommandTimeout = 300
            sqlcmd.Connection = sqlConn
            da = New SqlDataAdapter
            da.SelectCommand = sqlcmd
            dt = New DataTable
            da.Fill(dt)
            Return dt
        Catch ex As SqlException
            Throw ex
        Catch err As Exception
            Throw err
        Finally
            da = Nothing
            If sqlConn.State = ConnectionState.Open Then
                sqlConn.Close()
            End If
            sqlConn.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Pivots objDT into one row per shop, with a column for each hour from StartDate to EndDate
    ''' and a Total. objDT must arrive grouped by shop_name, and SalesDate must already be an hour
    ''' label such as "3 PM". FigureType "Qty" sums quantities, and any other value sums the net
    ''' amount.
    ''' </summary>
    Public Function MakeDAteAsColumn(ByVal objDT As DataTable, ByVal StartDate As Date, ByVal EndDate As Date, ByVal FigureType As String) As DataTable
        Dim dtNew As New DataTable
        Dim dc As DataColumn
        Dim StringForcol As String
        Dim i As Integer
        Dim j As Integer
        Dim RowNewStr As String
        Dim FlatInvDate As Date = StartDate
        Dim row As DataRow
        Try
            dc = New DataColumn
            dc.DataType = GetType(System.String)
            dc.ColumnName = "Shop Name"
            dtNew.Columns.Add(dc)
            ' Only the Hour parts are compared, so the range can cross midnight. A start of 22:00
            ' and an end of 02:00 give 10 PM, 11 PM, 12 AM and 1 AM here, and 2 AM after the loop.
            ' Equal hours skip the loop and leave a single hour column.
            While FlatInvDate.Hour <> EndDate.Hour
                dc = New DataColumn
                dc.DataType = GetType(System.Double)
                StringForcol = "" & FlatInvDate.Hour.ToString
                ' Converts hours 0 to 23 into 12-hour labels: 0 becomes "12 AM", 11 "11 AM", 12
                ' "12 PM" and 15 "3 PM".
                If Val(StringForcol) > 11 Then
                    If Val(StringForcol) > 12 Then
                        StringForcol = Val(StringForcol) - 12
                    End If
                    StringForcol = StringForcol & " PM"
                Else
                    If Val(StringForcol) = 0 Then
                        StringForcol = 12
                    End If
                    StringForcol = StringForcol & " AM"
                End If
                dc.ColumnName = StringForcol
                If Not dtNew.Columns.Contains(StringForcol) Then
                    dtNew.Columns.Add(dc)
                End If
                FlatInvDate = FlatInvDate.AddHours(1)
            End While
            ' The While exits before it handles the end hour, so that hour's column is added here,
            ' which makes the range inclusive.
            dc = New DataColumn
            dc.DataType = GetType(System.Double)
            StringForcol = "" & FlatInvDate.Hour.ToString
            If Val(StringForcol) > 11 Then
                If Val(StringForcol) > 12 Then
                    StringForcol = Val(StringForcol) - 12
                End If
                StringForcol = StringForcol & " PM"
            Else
                If Val(StringForcol) = 0 Then
                    StringForcol = 12
                End If
                StringForcol = StringForcol & " AM"
            End If
            dc.ColumnName = StringForcol
            dtNew.Columns.Add(dc)

            dc = New DataColumn
            dc.DataType = GetType(System.Double)
            dc.ColumnName = "Total"
            dtNew.Columns.Add(dc)


            For i = 0 To objDT.Rows.Count - 1
                RowNewStr = objDT.Rows(i)("shop_name")
                ' Rows are inserted at index 0, so Rows(0) is always the shop being summed, and
                ' the finished table lists shops in reverse of input order.
                If i = 0 Then
                    row = dtNew.NewRow
                    row(0) = objDT.Rows(i)("shop_name")
                    dtNew.Rows.InsertAt(row, 0)
                End If
                ' A new row starts only when the name differs from the current row's name, so a
                ' shop whose source rows are not adjacent gets more than one row.
                If i > 0 And Not RowNewStr = dtNew.Rows(0)(0) Then
                    row = dtNew.NewRow
                    row(0) = objDT.Rows(i)("shop_name")
                    dtNew.Rows.InsertAt(row, 0)
                End If
                For j = 1 To dtNew.Columns.Count - 1
                    ' Turns empty cells into 0, Total included, so hours without sales show zero.
                    ' Val reads the empty text of DBNull as 0.
                    If Val(dtNew.Rows(0)(j).ToString) = 0 Then
                        dtNew.Rows(0)(j) = 0
                    End If
                    If objDT.Rows(i)("SalesDate") = dtNew.Columns(j).ColumnName Then
                        If FigureType = "Qty" Then
                            dtNew.Rows(0)(j) = Val(dtNew.Rows(0)(j).ToString) + Val(objDT.Rows(i)("Qty").ToString)
                            dtNew.Rows(0)("Total") = Val(dtNew.Rows(0)("Total").ToString) + Val(objDT.Rows(i)("Qty").ToString)
                        Else
                            ' The net amount is SalesAmt minus Discount and Mem_Discount, plus
                            ' mark_discount and adjustment_amount: 100 − (10 + 5) + 2 + 1 = 88.
                            ' The same amount is also added to Total.
                            dtNew.Rows(0)(j) = Val(dtNew.Rows(0)(j).ToString) + (Val(objDT.Rows(i)("SalesAmt").ToString) - (Val(objDT.Rows(i)("Discount").ToString) + Val(objDT.Rows(i)("Mem_Discount").ToString)) + Val(objDT.Rows(i)("mark_discount").ToString) + Val(objDT.Rows(i)("adjustment_amount").ToString))
                            dtNew.Rows(0)("Total") = Val(dtNew.Rows(0)("Total").ToString) + (Val(objDT.Rows(i)("SalesAmt").ToString) - (Val(objDT.Rows(i)("Discount").ToString) + Val(objDT.Rows(i)("Mem_Discount").ToString)) + Val(objDT.Rows(i)("mark_discount").ToString) + Val(objDT.Rows(i)("adjustment_amount").ToString))
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            Throw ex
        End Try
        Return dtNew
    End Function

End Class
