' Serves report screens with SQL Server access and reshaping of report tables, all through the
' shared connection string CON_STR. ExecuteQuery runs one statement inside its own transaction.
' GetDataTable and ReturnDataRow either open a fresh connection or run on the connection of a
' transaction the caller passes in, and they leave that caller's connection open. GetMaxID builds
' on ReturnDataRow. The two MakeSizeAsColumn overloads change the DataTable they receive and also
' return it, turning one row per size into one column per size, with totals on the first row of
' each run of adjacent rows sharing a product (and color). The attribute queries return lookup
' tables whose text columns follow the current system language.
Imports Model
Imports DAL.SQLHelper
Imports Utility
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Data
''' <summary>
''' Keeps no connection between calls, since each method opens and closes what it needs, so
''' disposing an instance has nothing to release.
''' </summary>
Public Class DALReports
    Implements IDisposable

    ''' <summary>
    ''' Set by Dispose(Boolean) and read only there, so a second Dispose call does nothing new.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls

#Region " INSERT/UPDATE/DELETE "

    'Execute SQL query that does not return any value i.e usually used for running update, delete query
    Public Function ExecuteQuery(ByVal strSql As String, Optional ByVal strCondition As String = "", Optional ByVal commandParameters() As SqlParameter = Nothing) As Boolean
        ' A new connection is made for every call and is closed in the Finally block, whether the
        ' statement succeeds or fails.
        Dim objConn As New SqlConnection(CON_STR)
        objConn.Open()
        ' The statement runs inside this transaction, so its changes become visible to other
        ' connections only after Commit.
        Dim trans As SqlTransaction = objConn.BeginTransaction()
        Try
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql, commandParameters, 0)
            trans.Commit()
            ' Success is reported only by returning True; every failure reaches the caller as an
            ' exception, never as False.
            Return True
        Catch objException As SqlException
            ' Rolling back before rethrowing undoes any rows the statement had already changed.
            trans.Rollback()
            Throw objException
        Catch ex As System.Exception
            trans.Rollback()
            Throw ex
        Finally
            ' Closing the connection also ends the transaction, which by this point has been
            ' committed or rolled back.
            objConn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Without trans, a private connection is created and disposed here. With trans, the query
    ''' joins the caller's transaction and the connection stays open for the caller. cmdtype lets
    ''' the same method run a stored procedure by name instead of SQL text.
    ''' </summary>
    Public Function GetDataTable(ByVal strSql As String, Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal cmdtype As CommandType = CommandType.Text) As DataTable
        Dim objConn As SqlConnection
        If trans Is Nothing Then
            objConn = New SqlConnection(CON_STR)
        Else
            ' A command enlisted in a transaction must use that transaction's own connection, so
            ' the connection is taken from trans rather than created.
            objConn = trans.Connection
        End If
        Try
            Using objcmd As New SqlCommand(strSql)
                objcmd.CommandType = cmdtype
                ' CommandTimeout is in seconds, so 9000 lets a query run for up to two and a half
                ' hours before the client gives up.
                objcmd.CommandTimeout = 9000
                objcmd.Connection = objConn
                objcmd.Transaction = trans
                Using objAdp As New SqlDataAdapter
                    objAdp.SelectCommand = objcmd
                    Dim objDT As New DataTable
                    ' Fill opens a closed connection itself and closes it again afterwards, so the
                    ' fresh connection is never opened explicitly.
                    objAdp.Fill(objDT)
                    Return objDT
                End Using
            End Using
        Catch objException As SqlException
            Throw objException
        Catch ex As Exception
            Throw ex
        Finally
            ' Only a connection this method created is closed and disposed; a connection that
            ' belongs to the caller's transaction is left as it was.
            If trans Is Nothing Then
                If objConn.State = ConnectionState.Open Then
                    objConn.Close()
                End If
                objConn.Dispose()
            End If
        End Try
    End Function

    ' check to see if the value exists in DB
    Public Function ReturnDataRow(ByVal strSql As String, Optional ByVal trans As SqlTransaction = Nothing) As DataRow
        ' The result is the first row of the first result table, and any later rows are dropped.
        ' An empty result gives Nothing, which callers such as GetMaxID treat as a failure.
        Dim objcmd As SqlCommand
        Dim objAdp As New SqlDataAdapter
        Dim objDs As New DataSet
        Dim objConn As SqlConnection
        If trans Is Nothing Then
            objConn = New SqlConnection(CON_STR)
        Else
            objConn = trans.Connection
        End If
        ' The SQL is passed to the constructor and set again as CommandText below; both set the
        ' same text.
        objcmd = New SqlCommand(strSql)
        Try
            objcmd.Connection = objConn
            objcmd.CommandType = CommandType.Text
            objcmd.CommandText = strSql
            objcmd.Transaction = trans
            objAdp.SelectCommand = objcmd
            ' A DataSet is filled rather than a DataTable, and only Tables(0) is read afterwards.
            objAdp.Fill(objDs)
            If objDs.Tables(0).Rows.Count > 0 Then
                ' The returned DataRow stays attached to its table, so the caller can still reach
                ' the other columns of that row by name.
                Return objDs.Tables(0).Rows(0)
            Else
                Return Nothing
            End If
        Catch objException As SqlException
            Throw objException
        Catch ex As Exception
            Throw ex
        Finally
            ' Only the adapter reference is cleared here; the connection is handled by the trans
            ' check below.
            objAdp = Nothing

            ' The connection is released as in GetDataTable: only when this method created it.
            If trans Is Nothing Then
                If objConn.State = ConnectionState.Open Then
                    objConn.Close()
                End If
                objConn.Dispose()
            End If

        End Try
    End Function

    ''' <summary>
    ''' Computes the next ID for a shop as the largest current value plus one. For example, if the
    ''' shop's rows hold 7, 12 and 41, the result is 42; if the shop has no rows, isnull turns the
    ''' NULL maximum into 0 and the result is 1. The query runs on trans, so it reads the caller's
    ''' uncommitted inserts.
    ''' </summary>
    Public Function GetMaxID(ByVal TableName As String, ByVal ColumnName As String, ByVal Shop_ID As Integer, ByVal trans As SqlTransaction) As Integer
        'replacement for getnewid()
        Try
            Dim drNewID As DataRow
            Dim strSql As String = ""
            ' TableName and ColumnName are joined in as SQL identifiers and Shop_ID as a numeric
            ' literal, so the caller must supply real table and column names.
            strSql = "Select isnull(Max(" & ColumnName & "),0) + 1 as MaxID from " & TableName & " where Shop_ID = " & Shop_ID
            drNewID = Me.ReturnDataRow(strSql, trans)
            If Not drNewID Is Nothing Then
                ' The value is read as Long and then narrowed to the Integer return type, so a
                ' next ID above Integer.MaxValue raises an overflow error.
                Return Convert.ToInt64(drNewID(0))
            Else
                Throw New Exception("Error occured while retrieving new " & TableName)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Expects one row per product (and color when Show_Color) and size, with rows of a group next
    ''' to each other. The first row of each run receives every size's figures from the whole run
    ''' plus its totals. Later rows of the run keep their own data. objDT is changed in place and
    ''' also returned.
    ''' </summary>
    Public Function MakeSizeAsColumn(ByVal objDT As DataTable, ByVal Size_ColName As String, ByVal Size_ColPosition As Integer, ByVal Prod_Code_ColName As String, Optional ByVal Color_ColName As String = "", Optional ByVal Size_QtyColName As String = "", Optional ByVal Size_ValueColName As String = "", Optional ByVal Show_Color As Boolean = True, Optional ByVal ShowSize_QtyAndValue As Boolean = True, Optional ByVal TotalQty As Boolean = True, Optional ByVal TotalValue As Boolean = True, Optional ByVal ExcludeLastCol As Integer = 0) As DataTable
        Dim objSizeColumn, objValueColumn As DataColumn
        Dim Total, TotalQ As Double
        Dim i, j As Integer
        Dim CurrentRow As String
        Dim CurrentProduct As String
        Dim CurrentColor As String
        Dim objTotalValueColumn, objToalQtyColumn As DataColumn

        'Loop through the sizes and add dynamic columns 
        For i = 0 To objDT.Rows.Count - 1
            ' When the product_code_only setting is TRUE, no size columns are added. The setting
            ' is read again for every row.
            If GetSystemConfigurationValue("product_code_only").ToUpper <> "TRUE" Then
                objSizeColumn = New DataColumn
                objSizeColumn.DataType = GetType(Double)
                objValueColumn = New DataColumn
                objValueColumn.DataType = GetType(Double)
                If ShowSize_QtyAndValue Then
                    ' Each distinct size gets two Double columns named after it. For example, size
                    ' 42 gives "42-SL" and "42-ST".
                    objSizeColumn.ColumnName = "" & objDT.Rows(i).Item(Size_ColName).ToString & "-SL"
                    objValueColumn.ColumnName = "" & objDT.Rows(i).Item(Size_ColName).ToString & "-ST"
                    ' The Contains checks keep one pair of columns per size, even though every row
                    ' of that size reaches this point.
                    If Not objDT.Columns.Contains("" & objDT.Rows(i).Item(Size_ColName).ToString & "-SL") Then
                        objDT.Columns.Add(objSizeColumn)
                    End If
                    If Not objDT.Columns.Contains("" & objDT.Rows(i).Item(Size_ColName).ToString & "-ST") Then
                        objDT.Columns.Add(objValueColumn)
                    End If
                Else
                    ' In single-column mode, the column is named by the size alone, e.g. "42".
                    objSizeColumn.ColumnName = "" & objDT.Rows(i).Item(Size_ColName).ToString
                    If Not objDT.Columns.Contains("" & objDT.Rows(i).Item(Size_ColName).ToString) Then
                        objDT.Columns.Add(objSizeColumn)
                    End If

                End If
            End If
        Next

        ' These trackers start empty so that the first row always starts a new group.
        CurrentRow = ""
        CurrentProduct = ""
        CurrentColor = ""
        objTotalValueColumn = New DataColumn
        objToalQtyColumn = New DataColumn
        objTotalValueColumn.DataType = GetType(Double)
        objToalQtyColumn.DataType = GetType(Double)
        objTotalValueColumn.ColumnName = "Total Sales"
        objToalQtyColumn.ColumnName = "Total Qty"
        ' The total columns are added after the size columns, so they are also visited by the
        ' column scan below unless ExcludeLastCol cuts them off.
        If TotalValue Then
            If Not objDT.Columns.Contains("Total Sales") Then
                objDT.Columns.Add(objTotalValueColumn)
            End If
        End If
        If TotalQty Then
            If Not objDT.Columns.Contains("Total Qty") Then
                objDT.Columns.Add(objToalQtyColumn)
            End If
        End If
        For i = 0 To objDT.Rows.Count - 1
            'Populate Datatable based on the combination of product and color

            If Show_Color Then
                ' A row whose product and color match the previous group's adds to that group. Any
                ' change starts a new group whose target is this row.
                If CurrentProduct = objDT.Rows(i).Item(Prod_Code_ColName).ToString And CurrentColor = objDT.Rows(i).Item(Color_ColName).ToString Then

                Else
                    ' The target row index is kept as a string and turned back into a number with
                    ' Val or CInt wherever it is used.
                    CurrentRow = CStr(i)
                    CurrentProduct = objDT.Rows(i).Item(Prod_Code_ColName).ToString
                    CurrentColor = objDT.Rows(i).Item(Color_ColName).ToString
                    ' The totals are cleared only when a group starts, so they add up across every
                    ' row of the run.
                    Total = 0
                    TotalQ = 0
                End If
            Else
                If CurrentProduct = objDT.Rows(i).Item(Prod_Code_ColName).ToString Then
                Else
                    CurrentRow = CStr(i)
                    CurrentProduct = objDT.Rows(i).Item(Prod_Code_ColName).ToString
                    Total = 0
                    TotalQ = 0
                End If
            End If

            ' Columns from Size_ColPosition up to the last column minus ExcludeLastCol are
            ' scanned. For example, with 12 columns and ExcludeLastCol 1, j runs from
            ' Size_ColPosition to 10.
            For j = Size_ColPosition To objDT.Columns.Count - (1 + ExcludeLastCol)
                If ShowSize_QtyAndValue Then
                    ' Dropping the 3-character suffix turns "42-SL" into "42", so only the columns
                    ' of this row's size match.
                    If objDT.Rows(i).Item(Size_ColName).ToString = Mid(objDT.Columns.Item(j).ColumnName, 1, Len(objDT.Columns.Item(j).ColumnName) - 3) Then
                        If Right(objDT.Columns.Item(j).ColumnName, 2) = "SL" Then
                            ' The "-SL" column takes this row's Size_ValueColName figure and adds
                            ' it to Total. The "-ST" column below takes the quantity and adds it
                            ' to TotalQ.
                            objDT.Rows(Val("" & CurrentRow & "")).Item(j) = objDT.Rows(i).Item(Size_ValueColName)
                            Total = Total + objDT.Rows(i).Item(Size_ValueColName).ToString()
                        ElseIf Right(objDT.Columns.Item(j).ColumnName, 2) = "ST" Then
                            objDT.Rows(Val("" & CurrentRow & "")).Item(j) = objDT.Rows(i).Item(Size_QtyColName)
                            TotalQ = TotalQ + objDT.Rows(i).Item(Size_QtyColName)
                        End If
                    End If

                Else
                    If objDT.Rows(i).Item(Size_ColName).ToString = objDT.Columns.Item(j).ColumnName Then
                        ' In single-column mode only Total grows, so Total Qty is written as 0 for
                        ' every group.
                        objDT.Rows(CInt(CurrentRow)).Item(j) = objDT.Rows(i).Item(Size_ValueColName)
                        Total = Total + objDT.Rows(i).Item(Size_ValueColName)

                    End If
                End If
            Next
            ' The totals are rewritten after each row of the run, so the final figures are the
            ' sums for the whole run. For example, sizes 40 and 42 with values 100 and 150 leave
            ' Total Sales at 100 after the first row and 250 after the second.
            If TotalValue Then
                objDT.Rows(Val("" & CurrentRow & "")).Item("Total Sales") = Total
            End If
            If TotalQty Then
                objDT.Rows(Val("" & CurrentRow & "")).Item("Total Qty") = TotalQ
            End If
        Next

        ' The source columns are dropped once they have been pivoted. Remove throws for a name
        ' objDT does not have, so all three column names must be passed even though they are
        ' Optional.
        objDT.Columns.Remove(Size_ColName)
        objDT.Columns.Remove(Size_ValueColName)
        objDT.Columns.Remove(Size_QtyColName)

        Return objDT
    End Function

    ' Sales with stock: the size columns come from objdtSize, the stock per size from objSTDT (kept from the copy of this class in Zenbevel/src, which stays out of the build).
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
        ' Size_Val and Size_Qty add up sales for the current group, and ST_Val and ST_Qty add up
        ' stock. All four are reset when a new product (or product and color) group starts.
        Dim Size_Qty As Double
        Dim Size_Val As Double
        Dim ST_Qty As Double
        ' In the size loop, objCol1 is the "-Val" column, objCol2 "-Qty", objCol3 "-ST Qty" and
        ' objCol4 "-ST Val". They are replaced with new columns for the totals later.
        Dim objCol1 As DataColumn
        Dim objCol2 As DataColumn
        Dim objCol3 As DataColumn
        Dim objCol4 As DataColumn
        Dim Loop_ctr As Integer
        Dim Col_ctr As Integer
        ' Holds the index of the current group's first row as a string.
        Dim RowId As String
        Dim Prev_ProdCode As String
        Dim Prev_Color As String
        Dim objUnqCons As UniqueConstraint

        'Add unique key for stock datatable
        If Show_Stock Then
            ' Passing True makes Product_Item_ID the primary key of objSTDT, which Rows.Find below
            ' depends on. Adding the constraint fails if objSTDT already has duplicate
            ' Product_Item_ID values.
            objUnqCons = New UniqueConstraint("Product_Item_ID", objSTDT.Columns("Product_Item_ID"), True)
            objSTDT.Constraints.Add(objUnqCons)
        End If

        'Add Size Columns in Datatable
        For Loop_ctr = 0 To objdtSize.Rows.Count() - 1
            ' The size list comes from the first column of objdtSize, so objdtSize must be
            ' supplied even though it is Optional. No columns are added when product_code_only is
            ' TRUE.
            If Utility.Utility.GetSystemConfigurationValue("product_code_only").ToUpper() <> "TRUE" Then
                objCol1 = New DataColumn
                objCol1.DataType = GetType(Double)
                objCol2 = New DataColumn
                objCol2.DataType = GetType(Double)
                objCol3 = New DataColumn
                objCol3.DataType = GetType(Double)
                objCol4 = New DataColumn
                objCol4.DataType = GetType(Double)
                ' The filter reads a column literally named "Size", whatever Size_ColName says. A
                ' size with no matching rows gets no columns. For example, if objdtSize lists 38,
                ' 40 and 42 but objDT has only size-40 rows, only the 40 columns are added.
                Dim rowarray As DataRow() = objDT.[Select]("Size= '" & objdtSize.Rows(Loop_ctr)(0).ToString() & "' ")

                If ShowSize_QtyAndValue Then
                    If rowarray.Length <> 0 Then
                        ' Names follow the size: "40-Val" and "40-Qty". The Qty column is added
                        ' first, so it comes before Val in the table.
                        objCol1.ColumnName = "" & objdtSize.Rows(Loop_ctr)(0).ToString() & "-Val"
                        objCol2.ColumnName = "" & objdtSize.Rows(Loop_ctr)(0).ToString() & "-Qty"

                        If Not objDT.Columns.Contains("" & objdtSize.Rows(Loop_ctr)(0).ToString() & "-Qty") Then
                            objDT.Columns.Add(objCol2)
                        End If
                        ' The check uses "-VAL" while the column is named "-Val".
                        ' DataColumnCollection.Contains ignores case, so the duplicate check still
                        ' finds the column.
                        If Not objDT.Columns.Contains("" & objdtSize.Rows(Loop_ctr)(0).ToString() & "-VAL") Then
                            objDT.Columns.Add(objCol1)
                        End If
                    End If

                    If Show_Stock Then
                        If rowarray.Length <> 0 Then
                            ' Stock columns are named "40-ST Val" and "40-ST Qty" and, like the
                            ' sales columns, are added only for sizes that appear in objDT.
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
                    If rowarray.Length <> 0 Then
                        ' In single-column mode, each size gets only a column named after the
                        ' size, and no stock columns are made even when Show_Stock is True.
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
        ' New DataColumn objects are needed because one column object cannot belong to a table
        ' twice, and the earlier ones may already be in objDT.
        objCol4 = New DataColumn
        objCol1 = New DataColumn
        objCol2 = New DataColumn

        objCol1.DataType = GetType(Double)
        objCol2.DataType = GetType(Double)
        objCol1.ColumnName = "Total Sales"
        objCol2.ColumnName = "Total Qty"

        objCol3.DataType = GetType(Double)
        objCol4.DataType = GetType(Double)
        ' Total Qty is added before Total Sales here, which is the opposite of the other
        ' overload's order.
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

            ' DoEvents lets the Windows Forms message loop handle pending messages while the table
            ' is being built.
            Application.DoEvents()
            objCol3.ColumnName = "Total Stock Value"
            objCol4.ColumnName = "Total Stock Qty"

            ' Both stock total columns are added whenever Show_Stock is True; OptStkQty and
            ' OptStkValue only decide whether they are filled later.
            If Not objDT.Columns.Contains("Total Stock Qty") Then
                objDT.Columns.Add(objCol4)
            End If
            If Not objDT.Columns.Contains("Total Stock Value") Then
                objDT.Columns.Add(objCol3)
            End If

        End If

        ' When product_code_only is TRUE there is no pivot. Values are copied between fixed column
        ' positions instead, so the caller's query must put its fields at exactly these ordinals.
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
        If Utility.Utility.GetSystemConfigurationValue("product_code_only").ToUpper() <> "TRUE" Then
            For Loop_ctr = 0 To objDT.Rows.Count() - 1
                If Show_Color Then
                    ' The grouping works as in the other overload: a change of product, or of
                    ' color when Show_Color, starts a new group at this row.
                    If (Prev_ProdCode = objDT.Rows(Loop_ctr).Item(Prod_Code_ColName).ToString And _
                            Prev_Color = objDT.Rows(Loop_ctr).Item(Color_ColName).ToString) Then
                    Else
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

                ' Each row checks every column in range. Columns not named for this row's size
                ' fail the name test and are skipped.
                For Col_ctr = Size_ColPosition To objDT.Columns.Count() - (1 + ExcludeLastCol)
                    If ShowSize_QtyAndValue Then
                        ' Dropping 4 characters turns "40-Val" and "40-Qty" into "40". Stock
                        ' columns become "40-ST" and "Total Sales" becomes "Total S", so neither
                        ' matches a size here.
                        If (objDT.Rows(Loop_ctr).Item(Size_ColName).ToString = Mid(objDT.Columns(Col_ctr).ColumnName, 1, Len(objDT.Columns(Col_ctr).ColumnName) - 4)) Then
                            If Right(objDT.Columns(Col_ctr).ColumnName, 3) = "Val" Then
                                objDT.Rows(CInt(Val(RowId & ""))).Item(Col_ctr) = objDT.Rows(Loop_ctr).Item(Size_ValueColName)
                                ' IIf treats an empty value (a DBNull shows as "") as 0. The
                                ' quantity on the next branch is added without that guard.
                                Size_Val = Size_Val + IIf(objDT.Rows(Loop_ctr).Item(Size_ValueColName).ToString = "", 0, objDT.Rows(Loop_ctr).Item(Size_ValueColName).ToString)
                            ElseIf Right(objDT.Columns(Col_ctr).ColumnName, 3) = "Qty" Then
                                objDT.Rows(CInt(Val(RowId & ""))).Item(Col_ctr) = objDT.Rows(Loop_ctr).Item(Size_QtyColName)
                                Size_Qty = Size_Qty + objDT.Rows(Loop_ctr).Item(Size_QtyColName)
                            End If
                        End If
                        If Show_Stock Then
                            ' Stock columns are looked up for every row, whether or not its sales
                            ' figures matched a column.
                            If Right(objDT.Columns(Col_ctr).ColumnName, 6) = "ST Qty" Or Right(objDT.Columns(Col_ctr).ColumnName, 6) = "ST Val" Then
                                Dim row As DataRow
                                Application.DoEvents()
                                ' objDT must have a Product_Item_ID column. Find returns Nothing
                                ' when objSTDT has no stock row for the item, and then no stock is
                                ' written.
                                row = objSTDT.Rows.Find(objDT.Rows(Loop_ctr)("Product_Item_ID"))
                                If Not row Is Nothing Then
                                    If Right(objDT.Columns(Col_ctr).ColumnName, 6) = "ST Qty" Then
                                        ' Dropping 7 characters turns "40-ST Qty" into "40". Each
                                        ' stock row carries one size, so only the column for that
                                        ' item's size is filled.
                                        If Mid(objDT.Columns(Col_ctr).ColumnName, 1, Len(objDT.Columns(Col_ctr).ColumnName) - 7) = row("Size") Then
                                            ' A NULL closing quantity counts as 0, both in the
                                            ' cell and in ST_Qty.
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
                        ' In single-column mode, the value goes into the column named after the
                        ' size, and only the sales value total grows.
                        If objDT.Rows(Loop_ctr).Item(Size_ColName).ToString = objDT.Columns(Col_ctr).ColumnName Then
                            objDT.Rows(RowId).Item(Col_ctr) = objDT.Rows(Loop_ctr).Item(Size_ValueColName)
                            Size_Val = Size_Val + objDT.Rows(Loop_ctr).Item(Size_ValueColName)
                        End If
                    End If
                Next
                ' As in the other overload, the totals are rewritten after each row, so the last
                ' row of a run leaves the full sums on the group's first row.
                If TotalValue Then
                    objDT.Rows(CInt(Val(RowId & ""))).Item("Total Sales") = Size_Val
                End If
                If TotalQty Then
                    objDT.Rows(CInt(Val(RowId & ""))).Item("Total Qty") = Size_Qty
                End If
                ' The stock totals are written only when their option flag is set; otherwise the
                ' columns added earlier stay empty.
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

        ' Product_Item_ID is not removed and stays in the returned table after the pivot.
        objDT.Columns.Remove(Size_ColName)
        objDT.Columns.Remove(Size_ValueColName)
        objDT.Columns.Remove(Size_QtyColName)

        Return objDT
    End Function

#End Region

    ' get product attributes
    ' changed the sql for attributes based products april 2012
    ' this change was added when attributes based product was added so
    ' the reports also takes attributes based products

    Public Function GetProductAttributes(Optional ByVal strCondition As String = "") As System.Data.DataTable
        ' Returns one row per product item, with each attribute ID turned into its display name.
        ' The inner joins drop items that have no product or line item. The left joins keep items
        ' whose attributes are missing and leave those fields NULL.
        Dim objAdapter As System.Data.SqlClient.SqlDataAdapter
        Try
            Dim objDataTable As System.Data.DataTable
            Dim strSQL As String
            ' Doubling "]" lets the language name be used as a bracketed column name in the lookup
            ' subqueries. For example, a]b becomes [a]]b].
            Dim strLanguage As String = Replace(gstrSystemLanguage, "]", "]]")

            strSQL = " SELECT dbo.tblProductItem.Product_Item_ID, dbo.cboProductGender.field_name AS Gender, " & _
                     "dbo.cboProductLifeType.field_name AS [Life Type], " & _
                     " dbo.tblDefCalendarSeasons.field_name AS [Calender Season], dbo.tblDefCategory.field_name AS Category, " & _
                     " dbo.tblDefDefects.field_name AS [Sub Category], dbo.tblDefProductValueAdditionBy.Field_Name AS [Value Addition], " & _
                     "  dbo.tblDefPackagingCodes.field_name AS [Packaging Code], dbo.tblDefAgeGroups.field_name AS [Age Group], " & _
                     " dbo.tblDefProductGroups.field_name AS [Product Group], cboAcquire.[Acquire Type], " & _
                     "  cboManufactureType.[Manufacture Type], " & _
                     "cboCostType.[Cost Type],  " & _
                     "cboPurchaseType.[Purchase Type], tblDefLineItems.field_Name [Line Item], tblDefSuppliers.field_name As [Supplier] " & _
                     "  FROM         dbo.tblDefProducts Inner JOIN  dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID  " & _
                     " Inner join tblDefLineItems on tblDefLineItems.Line_Item_ID = tblDefProducts.Line_Item_ID" & _
                     " LEFT OUTER JOIN dbo.tblDefCalendarSeasons ON dbo.tblDefProducts.calendar_season_id = dbo.tblDefCalendarSeasons.calendar_season_id " & _
                     "LEFT OUTER JOIN  dbo.tblDefDefects ON dbo.tblDefProducts.subcategory_id = dbo.tblDefDefects.defect_id LEFT OUTER JOIN  " & _
                     "dbo.tblDefAgeGroups ON dbo.tblDefProducts.Age_groups_id = dbo.tblDefAgeGroups.age_group_id LEFT OUTER JOIN  " & _
                     "dbo.cboProductLifeType ON dbo.tblDefProducts.product_life_type = dbo.cboProductLifeType.Product_Life_Type_ID " & _
                     "LEFT OUTER JOIN  dbo.tblDefPackagingCodes ON dbo.tblDefProducts.Packaging_code_id = dbo.tblDefPackagingCodes.packaging_code_id " & _
                     "LEFT OUTER JOIN  dbo.tblDefProductValueAdditionBy ON   dbo.tblDefProducts.Value_addition_by_ID = dbo.tblDefProductValueAdditionBy.Value_Addition_By_ID" & _
                     " LEFT OUTER JOIN  dbo.tblDefCategory ON dbo.tblDefProducts.category_id = dbo.tblDefCategory.category_id LEFT OUTER JOIN  " & _
                     "dbo.tblDefProductGroups ON dbo.tblDefProducts.Product_group_id = dbo.tblDefProductGroups.product_group_id LEFT OUTER JOIN  " & _
                     "dbo.cboProductGender ON dbo.tblDefProducts.Gender = dbo.cboProductGender.Product_Gender_ID " & _
                     "LEFT OUTER JOIN      (SELECT     CboID, [" & strLanguage & "] AS [Manufacture Type]        " & _
                     " FROM          dbo.cboTableCollection AS cboManuType        WHERE      " & _
                     "(CboTableName = 'cboProductManufacturedBy')) AS cboManufactureType ON  " & _
                     " dbo.tblDefProducts.Manufacture_type = cboManufactureType.CboID LEFT OUTER JOIN     " & _
                     "(SELECT     CboID, [" & strLanguage & "] AS [Acquire Type]        FROM          dbo.cboTableCollection AS cboAcq        WHERE      " & _
                     "(CboTableName = 'cboProductAcquireType')) AS cboAcquire ON " & _
                     "dbo.tblDefProducts.Acquire_type = cboAcquire.CboID LEFT OUTER JOIN      (SELECT     CboID, [" & strLanguage & "] AS [Purchase Type]        FROM          " & _
                     "dbo.cboTableCollection AS cboPurType        WHERE      " & _
                     "(CboTableName = 'cboProductPurchaseType')) AS cboPurchaseType ON  " & _
                     " dbo.tblDefProducts.Purchase_type = cboPurchaseType.CboID LEFT OUTER JOIN      (SELECT     CboID, [" & strLanguage & "] AS [Cost Type]        FROM          dbo.cboTableCollection AS cboCost " & _
                     "      WHERE      " & _
                     "(CboTableName = 'cboCostType')) AS cboCostType ON " & _
                     "dbo.tblDefProducts.Cost_Type = cboCostType.CboID " & _
                     "Left Outer Join tblDefSuppliers On tblDefProducts.Supplier_id = tblDefSuppliers.supplier_id"


            ' An adapter built from SQL text and a connection string opens and closes its own
            ' connection during Fill.
            objAdapter = New System.Data.SqlClient.SqlDataAdapter(strSQL, CON_STR)
            objDataTable = New DataTable(Utility.EnumHashTableKeyConstants.ProductPricing.ToString)
            objAdapter.Fill(objDataTable)
            Return objDataTable
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            objAdapter = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the same attribute columns, but keyed by Product_ID with one row per product,
    ''' because tblProductItem is not joined. The table is named after AttributesBasedProduct
    ''' instead of ProductPricing.
    ''' </summary>
    Public Function GetProductBasedAttributes(Optional ByVal strCondition As String = "") As System.Data.DataTable
        Dim objAdapter As System.Data.SqlClient.SqlDataAdapter
        Try
            Dim objDataTable As System.Data.DataTable
            Dim strSQL As String
            ' The language name is escaped the same way as in GetProductAttributes so it can serve
            ' as a bracketed column name.
            Dim strLanguage As String = Replace(gstrSystemLanguage, "]", "]]")

            strSQL = " SELECT tblDefProducts.Product_ID, dbo.cboProductGender.field_name AS Gender, " & _
                     "dbo.cboProductLifeType.field_name AS [Life Type], " & _
                     " dbo.tblDefCalendarSeasons.field_name AS [Calender Season], dbo.tblDefCategory.field_name AS Category, " & _
                     " dbo.tblDefDefects.field_name AS [Sub Category], dbo.tblDefProductValueAdditionBy.Field_Name AS [Value Addition], " & _
                     "  dbo.tblDefPackagingCodes.field_name AS [Packaging Code], dbo.tblDefAgeGroups.field_name AS [Age Group], " & _
                     " dbo.tblDefProductGroups.field_name AS [Product Group], cboAcquire.[Acquire Type], " & _
                     "  cboManufactureType.[Manufacture Type], " & _
                     "cboCostType.[Cost Type],  " & _
                     "cboPurchaseType.[Purchase Type], tblDefLineItems.field_Name [Line Item], tblDefSuppliers.field_name As [Supplier] " & _
                     "  FROM         dbo.tblDefProducts Inner JOIN  " & _
                     " tblDefLineItems on tblDefLineItems.Line_Item_ID = tblDefProducts.Line_Item_ID" & _
                     " LEFT OUTER JOIN dbo.tblDefCalendarSeasons ON dbo.tblDefProducts.calendar_season_id = dbo.tblDefCalendarSeasons.calendar_season_id " & _
                     "LEFT OUTER JOIN  dbo.tblDefDefects ON dbo.tblDefProducts.subcategory_id = dbo.tblDefDefects.defect_id LEFT OUTER JOIN  " & _
                     "dbo.tblDefAgeGroups ON dbo.tblDefProducts.Age_groups_id = dbo.tblDefAgeGroups.age_group_id LEFT OUTER JOIN  " & _
                     "dbo.cboProductLifeType ON dbo.tblDefProducts.product_life_type = dbo.cboProductLifeType.Product_Life_Type_ID " & _
                     "LEFT OUTER JOIN  dbo.tblDefPackagingCodes ON dbo.tblDefProducts.Packaging_code_id = dbo.tblDefPackagingCodes.packaging_code_id " & _
                     "LEFT OUTER JOIN  dbo.tblDefProductValueAdditionBy ON   dbo.tblDefProducts.Value_addition_by_ID = dbo.tblDefProductValueAdditionBy.Value_Addition_By_ID" & _
                     " LEFT OUTER JOIN  dbo.tblDefCategory ON dbo.tblDefProducts.category_id = dbo.tblDefCategory.category_id LEFT OUTER JOIN  " & _
                     "dbo.tblDefProductGroups ON dbo.tblDefProducts.Product_group_id = dbo.tblDefProductGroups.product_group_id LEFT OUTER JOIN  " & _
                     "dbo.cboProductGender ON dbo.tblDefProducts.Gender = dbo.cboProductGender.Product_Gender_ID " & _
                     "LEFT OUTER JOIN      (SELECT     CboID, [" & strLanguage & "] AS [Manufacture Type]        " & _
                     " FROM          dbo.cboTableCollection AS cboManuType        WHERE      " & _
                     "(CboTableName = 'cboProductManufacturedBy')) AS cboManufactureType ON  " & _
                     " dbo.tblDefProducts.Manufacture_type = cboManufactureType.CboID LEFT OUTER JOIN     " & _
                     "(SELECT     CboID, [" & strLanguage & "] AS [Acquire Type]        FROM          dbo.cboTableCollection AS cboAcq        WHERE      " & _
                     "(CboTableName = 'cboProductAcquireType')) AS cboAcquire ON " & _
                     "dbo.tblDefProducts.Acquire_type = cboAcquire.CboID LEFT OUTER JOIN      (SELECT     CboID, [" & strLanguage & "] AS [Purchase Type]        FROM          " & _
                     "dbo.cboTableCollection AS cboPurType        WHERE      " & _
                     "(CboTableName = 'cboProductPurchaseType')) AS cboPurchaseType ON  " & _
                     " dbo.tblDefProducts.Purchase_type = cboPurchaseType.CboID LEFT OUTER JOIN      (SELECT     CboID, [" & strLanguage & "] AS [Cost Type]        FROM          dbo.cboTableCollection AS cboCost " & _
                     "      WHERE      " & _
                     "(CboTableName = 'cboCostType')) AS cboCostType ON " & _
                     "dbo.tblDefProducts.Cost_Type = cboCostType.CboID " & _
                     "Left Outer Join tblDefSuppliers On tblDefProducts.Supplier_id = tblDefSuppliers.supplier_id"


            objAdapter = New System.Data.SqlClient.SqlDataAdapter(strSQL, CON_STR)
            objDataTable = New DataTable(Utility.EnumHashTableKeyConstants.AttributesBasedProduct.ToString)
            objAdapter.Fill(objDataTable)
            Return objDataTable
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            objAdapter = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Releases nothing, whatever disposing says; it only records that the instance has been
    ''' disposed.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True

    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' Keeps the runtime from queuing a finalizer call for this instance once Dispose has run.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
