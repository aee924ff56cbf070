' Runs SQL against the database named by CON_STR and reshapes report data held in DataTables.
' ExecuteQuery runs one statement in its own transaction, GetDataTable returns a whole result set,
' and ReturnDataRow returns only the first row, optionally inside a transaction the caller owns.
' MakeSizeAsColumn works purely in memory: it turns a long table with one row per size into one
' column per size, writes each product group's values and totals into that group's first row, and
' can join stock figures by Product_Item_ID. No state is kept between calls.
Imports DAL.SQLHelper
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Utility

Public Class DALReports
    ''' <summary>
    ''' Opens a new connection, starts a transaction, runs strSql with commandParameters through
    ''' ExecuteNonQuery and commits. Any error is rethrown after a rollback, so the method either
    ''' returns True or throws; it never returns False. A failure in con.Open happens before the Try
    ''' block and propagates unchanged.
    ''' </summary>
    Public Function ExecuteQuery(ByVal strSql As String, Optional ByVal strCondition As String = "", Optional ByVal commandParameters() As SqlParameter = Nothing) As Boolean
        Dim con As New SqlConnection(CON_STR)
        Dim result As Boolean
        con.Open()
        Dim trans As SqlTransaction
        trans = con.BeginTransaction
        Try
            Dim RowsAffected As Integer = Convert.ToInt32(ExecuteNonQuery(trans, CommandType.Text, strSql, commandParameters))
            trans.Commit()
            result = True
        Catch sqlExp As SqlException
            ' Rolling back before rethrowing leaves no partial writes from strSql; the Finally
            ' block then closes the connection in every case.
            trans.Rollback()
            Throw sqlExp
        Catch exp As Exception
            trans.Rollback()
            Throw exp
        Finally
            con.Close()
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Fills a new DataTable from strSql on a private connection. Fill opens a closed connection
    ''' itself and closes it again afterwards, so the close in Finally is only a backstop before
    ''' Dispose.
    ''' </summary>
    Public Function GetDataTable(ByVal strSql As String) As DataTable
        Dim con As New SqlConnection(CON_STR)
        Dim cmd As New SqlCommand(strSql)
        Dim da As SqlDataAdapter
        Try
            ' Allows the query up to 300 seconds before it times out.
            cmd.CommandTimeout = 300
            cmd.Connection = con
            da = New SqlDataAdapter
            da.SelectCommand = cmd
            Dim dt As New DataTable
            da.Fill(dt)
            Return dt
        Catch sqlExp As SqlException
            Throw sqlExp
        Catch exp As Exception
            Throw exp
        Finally
            da = Nothing
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
            con.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row of strSql's first result set, or Nothing when that set has no rows.
    ''' </summary>
    Public Function ReturnDataRow(ByVal strSql As String, Optional ByVal trans As SqlTransaction = Nothing) As DataRow
        Dim da As New SqlDataAdapter
        Dim ds As New DataSet
        Dim con As SqlConnection
        ' With a transaction, the command must run on that transaction's own connection, so it
        ' also sees the transaction's uncommitted changes; without one, a private connection is
        ' used.
        If trans Is Nothing Then
            con = New SqlConnection(CON_STR)
        Else
            con = trans.Connection
        End If
        Dim cmd As New SqlCommand(strSql)
        Try
            cmd.Connection = con
            cmd.CommandType = CommandType.Text
            cmd.CommandText = strSql
            cmd.Transaction = trans
            da.SelectCommand = cmd
            da.Fill(ds)
            ' strSql must produce a result set, since Tables(0) is read without checking that it
            ' exists.
            If ds.Tables(0).Rows.Count > 0 Then
                Return ds.Tables(0).Rows(0)
            End If
            Return Nothing
        Catch sqlExp As SqlException
            Throw sqlExp
        Catch exp As Exception
            Throw exp
        Finally
            da = Nothing
            ' Only a connection created here is closed and disposed; a connection taken from the
            ' caller's transaction stays open for the caller.
            If trans Is Nothing Then
                If con.State = ConnectionState.Open Then
                    con.Close()
                End If
                con.Dispose()
            End If
        End Try
    End Function
    'functiion makes size as columnwise instead  of row
    Public Function MakeSizeAsColumn(ByVal objSTDT As DataTable, ByVal objDT As DataTable, _
                                        ByVal Size_ColName As String, ByVal Size_ColPosition As Integer, _
                                        ByVal Prod_Code_ColName As String, Optional ByVal Color_ColName As String = "", _
                                        Optional ByVal Size_QtyColName As String = "", Optional ByVal Size_ValueColName As String = "", _
                                        Optional ByVal Stock_QtyColName As String = "", Optional ByVal Stock_ValueColName As String = "", _
                                        Optional ByVal Show_Color As Boolean = True, Optional ByVal Show_Stock As Boolean = True, _
                                        Optional ByVal ShowSize_QtyAndValue As Boolean = True, Optional ByVal TotalQty As Boolean = True, _
                                        Optional ByVal TotalValue As Boolean = True, Optional ByVal ExcludeLastCol As Integer = 0, _
                                        Optional ByVal OptStkQty As Boolean = True, Optional ByVal OptStkValue As Boolean = True, Optional ByVal objdtSize As DataTable = Nothing) As DataTable
        'Arguments:
        '   objDT: data table
        '   Size_ColName: name of size column
        '   Size_ColPosition: position of size column in datatable
        '   Prod_Code_ColName: Product code column name which becoms unique key of data table
        '   Color_ColName: name of color column, which was part of unique key if this is ' '
        '   Size_QtyColName : For ShowSize_QtyAndValue=True
        '   Size_ValueColName: Size column name which represent value against this size
        '   Stock_QtyColName: For ShowStock=True
        '   Show_Color: when value is True, Color column will added in unique key
        '   Show_Stock: True: Qty of size represent stock, False Qty of size represent sale
        '   ShowSize_QtyAndValue: When TRue, add two column for each size, one for Qty and one for Value, when False, then ad only Qty column for each size
        '   TotalQty: When TRue then show total qty column at last
        '   TotalValue: When true then show total value column at last
        '   ExcludeLastCol: Exclude last col of datatable in function
        Dim ST_Val As Double
        ' Size_Qty, Size_Val, ST_Qty and ST_Val accumulate totals for the current product group,
        ' and RowId holds the index of that group's first row, which receives every pivoted value
        ' and total for the group.
        Dim Size_Qty As Double
        Dim Size_Val As Double
        Dim ST_Qty As Double
        Dim objCol1 As DataColumn
        Dim objCol2 As DataColumn
        Dim objCol3 As DataColumn
        Dim objCol4 As DataColumn
        Dim Loop_ctr As Integer
        Dim Col_ctr As Integer
        Dim RowId As String
        Dim Prev_ProdCode As String
        Dim Prev_Color As String
        Dim objUnqCons As UniqueConstraint

        'Add unique key for stock datatable
        If Show_Stock Then
            ' Making Product_Item_ID the primary key of the stock table (the True argument) is
            ' what lets Rows.Find look up stock rows later. Adding it throws if objSTDT has
            ' duplicate IDs or already carries a constraint named Product_Item_ID, so one stock
            ' table cannot be passed in twice.
            objUnqCons = New UniqueConstraint("Product_Item_ID", objSTDT.Columns("Product_Item_ID"), True)
            objSTDT.Constraints.Add(objUnqCons)
        End If

        'Add Size Columns in Datatable
        For Loop_ctr = 0 To objdtSize.Rows.Count() - 1
            ' Unless product_code_only is TRUE, each size listed in the first column of objdtSize
            ' becomes a column, but only when objDT has at least one row whose Size column equals
            ' that size.
            If Utility.Utility.GetSystemConfigurationValue("product_code_only").ToUpper() <> "TRUE" Then
                objCol1 = New DataColumn
                objCol1.DataType = GetType(Double)
                objCol2 = New DataColumn
                objCol2.DataType = GetType(Double)
                objCol3 = New DataColumn
                objCol3.DataType = GetType(Double)
                objCol4 = New DataColumn
                objCol4.DataType = GetType(Double)
                Dim rowarray As DataRow() = objDT.[Select]("Size= '" & objdtSize.Rows(Loop_ctr)(0).ToString() & "' ")

                ' For size M this adds M-Qty then M-Val, and with stock also M-ST Qty then M-ST
                ' Val. Columns.Contains ignores case, so the checks for -VAL and -ST VAL match the
                ' -Val and -ST Val names, and a size listed twice adds no second column.
                If ShowSize_QtyAndValue Then
                    If rowarray.Length <> 0 Then
                        objCol1.ColumnName = "" & objdtSize.Rows(Loop_ctr)(0).ToString() & "-Val"
                        objCol2.ColumnName = "" & objdtSize.Rows(Loop_ctr)(0).ToString() & "-Qty"

                        If Not objDT.Columns.Contains("" & objdtSize.Rows(Loop_ctr)(0).ToString() & "-Qty") Then
                            objDT.Columns.Add(objCol2)
                        End If
                        If Not objDT.Columns.Contains("" & objdtSize.Rows(Loop_ctr)(0).ToString() & "-VAL") Then
                            objDT.Columns.Add(objCol1)
                        End If
                    End If

                    If Show_Stock Then
                        If rowarray.Length <> 0 Then
                            objCol4.ColumnName = "" & objdtSize.Rows(Loop_ctr)(0).ToString() & "-ST Val"
                            objCol3.ColumnName = "" & objdtSize.Rows(Loop_ctr)(0).ToString() & "-ST Qty"


                            If Not objDT.Columns.Contains("" & objdtSize.Rows(Loop_ctr)(0).ToString() & "-ST Qty") Then
                                objDT.Columns.Add(objCol3)
                            End If
                            If Not objDT.Columns.Contains("" & objdtSize.Rows(Loop_ctr)(0).ToString() & "-ST VAL") Then
                                objDT.Columns.Add(objCol4)
                            End If
                        End If
                    End If
                Else
                    ' Without the Qty/Val pair, each size gets a single column named exactly after
                    ' the size.
                    If rowarray.Length <> 0 Then
                        objCol1.ColumnName = "" & objdtSize.Rows(Loop_ctr)(0).ToString()
                        If Not objDT.Columns.Contains("" & objdtSize.Rows(Loop_ctr)(0).ToString()) Then
                            objDT.Columns.Add(objCol1)
                        End If
                    End If
                End If
            End If
        Next
        RowId = ""
        Prev_ProdCode = ""
        Prev_Color = ""

        'Add Total Colum
        objCol3 = New DataColumn
        ' New DataColumn objects are needed because the earlier ones may already belong to objDT,
        ' and a column can belong to only one table.
        objCol4 = New DataColumn
        objCol1 = New DataColumn
        objCol2 = New DataColumn

        objCol1.DataType = GetType(Double)
        objCol2.DataType = GetType(Double)
        objCol1.ColumnName = "Total Sales"
        objCol2.ColumnName = "Total Qty"

        objCol3.DataType = GetType(Double)
        objCol4.DataType = GetType(Double)
        ' The totals are appended after the size columns in the order Total Qty, Total Sales,
        ' Total Stock Qty, Total Stock Value, each only when it is not already present.
        If TotalQty Then
            If Not objDT.Columns.Contains("Total Qty") Then
                objDT.Columns.Add(objCol2)
            End If
        End If
        If TotalValue Then
            If Not objDT.Columns.Contains("Total Sales") Then
                objDT.Columns.Add(objCol1)
            End If
        End If
        If Show_Stock Then

            ' Processes pending window messages so the interface keeps responding during long
            ' runs.
            Application.DoEvents()
            objCol3.ColumnName = "Total Stock Value"
            objCol4.ColumnName = "Total Stock Qty"

            If Not objDT.Columns.Contains("Total Stock Qty") Then
                objDT.Columns.Add(objCol4)
            End If
            If Not objDT.Columns.Contains("Total Stock Value") Then
                objDT.Columns.Add(objCol3)
            End If

        End If

        ' In product_code_only mode no size columns were added; values are copied as text between
        ' fixed column positions (5 into 7 and 4 into 8 with color, 4 into 5 and 3 into 6
        ' without), so the caller's column order must match these positions.
        If Utility.Utility.GetSystemConfigurationValue("product_code_only").ToUpper() = "TRUE" Then
            If Show_Color Then
                For Loop_ctr = 0 To objDT.Rows.Count() - 1
                    objDT.Rows(Loop_ctr).Item(7) = objDT.Rows(Loop_ctr).Item(5).ToString()
                    objDT.Rows(Loop_ctr).Item(8) = objDT.Rows(Loop_ctr).Item(4).ToString()
                Next
            Else
                For Loop_ctr = 0 To objDT.Rows.Count() - 1
                    objDT.Rows(Loop_ctr).Item(5) = objDT.Rows(Loop_ctr).Item(4).ToString()
                    objDT.Rows(Loop_ctr).Item(6) = objDT.Rows(Loop_ctr).Item(3).ToString()
                Next
            End If
        End If
        ' Rows form a group while product code (and color when Show_Color) match the previous row,
        ' so objDT must be sorted by them. For rows P1/M qty 2, P1/L qty 3, P2/M qty 1, row 0 gets
        ' M-Qty 2, L-Qty 3 and Total Qty 5, row 2 gets M-Qty 1 and Total Qty 1, and row 1 stays in
        ' the table with empty size columns.
        If Utility.Utility.GetSystemConfigurationValue("product_code_only").ToUpper() <> "TRUE" Then
            For Loop_ctr = 0 To objDT.Rows.Count() - 1
                If Show_Color Then
                    If (Prev_ProdCode = objDT.Rows(Loop_ctr).Item(Prod_Code_ColName).ToString And _
                            Prev_Color = objDT.Rows(Loop_ctr).Item(Color_ColName).ToString) Then
                    Else
                        ' RowId is kept as a string, so the writes below convert it back to a row
                        ' index.
                        RowId = Loop_ctr
                        Prev_ProdCode = objDT.Rows(Loop_ctr).Item(Prod_Code_ColName).ToString
                        Prev_Color = objDT.Rows(Loop_ctr).Item(Color_ColName).ToString
                        ST_Val = 0
                        ST_Qty = 0
                        Size_Val = 0
                        Size_Qty = 0
                    End If
                Else
                    If (Prev_ProdCode = objDT.Rows(Loop_ctr).Item(Prod_Code_ColName).ToString) Then
                    Else
                        RowId = Loop_ctr
                        Prev_ProdCode = objDT.Rows(Loop_ctr).Item(Prod_Code_ColName).ToString
                        ST_Val = 0
                        ST_Qty = 0
                        Size_Val = 0
                        Size_Qty = 0
                    End If
                End If

                ' Scans from Size_ColPosition up to the last column minus ExcludeLastCol; with 12
                ' columns and ExcludeLastCol 2 the last index read is 9.
                For Col_ctr = Size_ColPosition To objDT.Columns.Count() - (1 + ExcludeLastCol)
                    If ShowSize_QtyAndValue Then
                        ' Dropping the last four characters turns M-Qty and M-Val into M, while
                        ' M-ST Qty becomes M-ST and never matches here. Every column name in the
                        ' scanned range must be at least four characters long, because Mid rejects
                        ' a negative length.
                        If (objDT.Rows(Loop_ctr).Item(Size_ColName).ToString = Mid(objDT.Columns(Col_ctr).ColumnName, 1, Len(objDT.Columns(Col_ctr).ColumnName) - 4)) Then
                            If Right(objDT.Columns(Col_ctr).ColumnName, 3) = "Val" Then
                                objDT.Rows(CInt(Val(RowId & ""))).Item(Col_ctr) = objDT.Rows(Loop_ctr).Item(Size_ValueColName)
                                ' A blank value adds 0; any other text is converted to a number
                                ' when it is added.
                                Size_Val = Size_Val + IIf(objDT.Rows(Loop_ctr).Item(Size_ValueColName).ToString = "", 0, objDT.Rows(Loop_ctr).Item(Size_ValueColName).ToString)
                            ElseIf Right(objDT.Columns(Col_ctr).ColumnName, 3) = "Qty" Then
                                objDT.Rows(CInt(Val(RowId & ""))).Item(Col_ctr) = objDT.Rows(Loop_ctr).Item(Size_QtyColName)
                                Size_Qty = Size_Qty + objDT.Rows(Loop_ctr).Item(Size_QtyColName)
                            End If
                        End If
                        If Show_Stock Then
                            If Right(objDT.Columns(Col_ctr).ColumnName, 6) = "ST Qty" Or Right(objDT.Columns(Col_ctr).ColumnName, 6) = "ST Val" Then
                                Dim row As DataRow
                                Application.DoEvents()
                                ' Stock is looked up by the current row's Product_Item_ID through
                                ' the key added at the start, and is written only when that stock
                                ' row's Size equals the column name minus its last seven
                                ' characters, so M-ST Qty matches M. A null closing quantity or
                                ' value counts as 0.
                                row = objSTDT.Rows.Find(objDT.Rows(Loop_ctr)("Product_Item_ID"))
                                If Not row Is Nothing Then
                                    If Right(objDT.Columns(Col_ctr).ColumnName, 6) = "ST Qty" Then
                                        If Mid(objDT.Columns(Col_ctr).ColumnName, 1, Len(objDT.Columns(Col_ctr).ColumnName) - 7) = row("Size") Then
                                            objDT.Rows(RowId)(Col_ctr) = IIf(IsDBNull(row("ClosingQty")), 0, row("ClosingQty"))
                                            ST_Qty = ST_Qty + IIf(IsDBNull(row("ClosingQty")), 0, row("ClosingQty"))
                                        End If
                                    ElseIf Right(objDT.Columns(Col_ctr).ColumnName, 6) = "ST Val" Then
                                        If Mid(objDT.Columns(Col_ctr).ColumnName, 1, Len(objDT.Columns(Col_ctr).ColumnName) - 7) = row("Size") Then
                                            objDT.Rows(RowId)(Col_ctr) = IIf(IsDBNull(row("ClosingValue")), 0, row("ClosingValue"))
                                            ST_Val = ST_Val + IIf(IsDBNull(row("ClosingValue")), 0, row("ClosingValue"))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' In single-column mode only the value column is copied and summed, so
                        ' Size_Qty stays 0 and Total Qty is always 0.
                        If objDT.Rows(Loop_ctr).Item(Size_ColName).ToString = objDT.Columns(Col_ctr).ColumnName Then
                            objDT.Rows(RowId).Item(Col_ctr) = objDT.Rows(Loop_ctr).Item(Size_ValueColName)
                            Size_Val = Size_Val + objDT.Rows(Loop_ctr).Item(Size_ValueColName)
                        End If
                    End If
                Next
                ' Totals are rewritten after every row of a group, so the group's last row leaves
                ' the full sums in its first row.
                If TotalValue Then
                    objDT.Rows(CInt(Val(RowId & ""))).Item("Total Sales") = Size_Val
                End If
                If TotalQty Then
                    objDT.Rows(CInt(Val(RowId & ""))).Item("Total Qty") = Size_Qty
                End If
                If Show_Stock Then
                    If OptStkValue Then
                        objDT.Rows(CInt(Val(RowId & ""))).Item("Total Stock Value") = ST_Val
                    End If
                    If OptStkQty Then
                        objDT.Rows(CInt(Val(RowId & ""))).Item("Total Stock Qty") = ST_Qty
                    End If
                End If
            Next
        End If

        ' Removes the original long-form columns. Remove throws if a name is not present, so
        ' Size_ValueColName and Size_QtyColName must name existing columns even though they
        ' default to an empty string.
        objDT.Columns.Remove(Size_ColName)
        objDT.Columns.Remove(Size_ValueColName)
        objDT.Columns.Remove(Size_QtyColName)

        ' objDT is changed in place and returned as the same instance; objSTDT also keeps the
        ' constraint added above.
        Return objDT
    End Function

End Class
