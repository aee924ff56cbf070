' Data access for a monthly sales report. ExecuteQuery runs one statement inside its own
' transaction, and GetDataTable fills a DataTable from a query. MakeDAteAsColumn pivots the
' per-sale rows into one row per shop, with one numeric column per month and a Total column. The
' pivot compares each row's shop only with the most recently added shop row, so input rows of one
' shop must be adjacent or that shop gets several rows.
Imports System.Data
Imports System.Data.SqlClient
Public Class AtsMonthlySalesReportDal
    Public Function ExecuteQuery(ByVal strSql As String, Optional ByVal strCondition As String = "") As Boolean
        Dim _conn As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        _conn.Open()
        ' Any exception rolls the transaction back and is rethrown. Finally closes the connection
        ' whether or not the commit ran.
        Dim trans As SqlTransaction = _conn.BeginTransaction
        Try
            ' The affected-row count is discarded. True only means the commit ran, because
            ' failures surface as exceptions rather than False.
            Dim i As Integer = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql, Nothing, 0)
            trans.Commit()
            Return True
        Catch ex As SqlException
            trans.Rollback()
            Throw ex
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            _conn.Close()
        End Try
    End Function
    Public Function GetDataTable(ByVal strSql As String) As DataTable
        Dim _conn As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        Dim _cmd As New SqlClient.SqlCommand(strSql)
        Dim da As SqlDataAdapter
        Try
            ' A 300-second timeout allows slow report queries to finish.
            _cmd.CommandTimeout = 300
            _cmd.Connection = _conn
            da = New SqlClient.SqlDataAdapter
            da.SelectCommand = _cmd
            Dim dt As New DataTable
            ' Fill opens the closed connection itself. Finally then closes it if needed and
            ' disposes it.
            da.Fill(dt)
            Return dt
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
            If _conn.State = ConnectionState.Open Then _conn.Close()
            _conn.Dispose()
        End Try
    End Function
    Public Function MakeDAteAsColumn(ByVal objDT As DataTable, ByVal StartDate As Date, ByVal EndDate As Date, ByVal FigureType As String) As DataTable
        Dim dtMaster As New DataTable
        Dim drMaster As DataRow
        Dim dcMaster As DataColumn
        Dim i, k As Integer
        Dim BrCode As String
        Try
            Dim SDate As Date
            SDate = StartDate

            dcMaster = New DataColumn
            dcMaster.DataType = GetType(System.String)
            dcMaster.ColumnName = "Shop Name"
            dtMaster.Columns.Add(dcMaster)
            ' DateDiff counts month boundaries crossed, so a range from mid-January to early March
            ' gives 2, and the loop builds three month columns.
            For i = 0 To DateDiff(DateInterval.Month, StartDate, EndDate)
                dcMaster = New DataColumn
                dcMaster.DataType = GetType(System.Double)
                dcMaster.ColumnName = "" & SDate.Date.ToString("MMM-yyyy")
                dtMaster.Columns.Add(dcMaster)
                SDate = SDate.AddMonths(1)
            Next
            dcMaster = New DataColumn
            dcMaster.DataType = GetType(System.Double)
            dcMaster.ColumnName = "Total"
            dtMaster.Columns.Add(dcMaster)
            For i = 0 To objDT.Rows.Count - 1
                BrCode = objDT.Rows(i).Item("shop_name")
                If (i = 0) Then
                    drMaster = dtMaster.NewRow
                    drMaster(0) = objDT.Rows(i).Item("shop_name")
                    ' Each new shop is inserted at index 0, so Rows(0) is always the shop being
                    ' filled and the result lists shops in reverse input order.
                    dtMaster.Rows.InsertAt(drMaster, 0)
                End If
                If i > 0 And Not (BrCode = dtMaster.Rows(0)(0)) Then
                    drMaster = dtMaster.NewRow
                    drMaster(0) = objDT.Rows(i).Item("shop_name")
                    dtMaster.Rows.InsertAt(drMaster, 0)
                End If
                For k = 1 To dtMaster.Columns.Count - 1
                    ' Val of an empty string (for example a DBNull cell) is 0, so blank cells
                    ' become 0 before any addition.
                    If (Val(dtMaster.Rows(0)(k).ToString) = 0) Then
                        dtMaster.Rows(0)(k) = 0
                    End If
                    ' The row's SalesDate text must equal the "MMM-yyyy" column name exactly.
                    ' Months outside the range match no column and add nothing, even to Total.
                    If (objDT.Rows(i).Item("SalesDate") = dtMaster.Columns(k).ColumnName) Then
                        ' Any FigureType other than "Qty" sums money amounts instead.
                        If FigureType = "Qty" Then
                            dtMaster.Rows(0)(k) = Val(dtMaster.Rows(0)(k).ToString) + Val(objDT.Rows(i).Item("Qty").ToString)
                            dtMaster.Rows(0)("Total") = Val(dtMaster.Rows(0)("Total").ToString) + Val(objDT.Rows(i).Item("Qty").ToString)
                        Else
                            ' The amount is SalesAmt minus (Discount plus Mem_Discount), plus
                            ' mark_discount and adjustment_amount. For example, 100 - (10 + 5) + 2
                            ' + 1 = 88.
                            dtMaster.Rows(0)(k) = Val(dtMaster.Rows(0)(k).ToString) + (Val(objDT.Rows(i).Item("SalesAmt").ToString) - (Val(objDT.Rows(i).Item("Discount").ToString) + Val(objDT.Rows(i).Item("Mem_Discount").ToString())) + Val(objDT.Rows(i).Item("mark_discount").ToString()) + Val(objDT.Rows(i).Item("adjustment_amount").ToString()))
                            dtMaster.Rows(0)("Total") = Val(dtMaster.Rows(0)("Total").ToString) + (Val(objDT.Rows(i).Item("SalesAmt").ToString) - (Val(objDT.Rows(i).Item("Discount").ToString) + Val(objDT.Rows(i).Item("Mem_Discount").ToString())) + Val(objDT.Rows(i).Item("mark_discount").ToString()) + Val(objDT.Rows(i).Item("adjustment_amount").ToString()))
                        End If
                    End If
                Next
            Next

        Catch ex As Exception
            Throw ex
        End Try
        Return dtMaster
    End Function
End Class
