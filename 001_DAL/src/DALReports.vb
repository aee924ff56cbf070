Imports Model
Imports DAL.SQLHelper
Imports Utility
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Data
''' <summary>
''' Report data access. Each call opens its own connection unless it is given a transaction to join.
''' </summary>
Public Class DALReports
    Implements IDisposable

    Private disposedValue As Boolean = False        ' To detect redundant calls

#Region " INSERT/UPDATE/DELETE "

    'Execute SQL query that does not return any value i.e usually used for running update, delete query
    Public Function ExecuteQuery(ByVal strSql As String, Optional ByVal strCondition As String = "", Optional ByVal commandParameters() As SqlParameter = Nothing) As Boolean
        ' Runs the statement in its own transaction: commit on success, roll back and rethrow on
        ' any error. So True means committed, and failures throw instead of returning False.
        Dim objConn As New SqlConnection(CON_STR)
        objConn.Open()
        Dim trans As SqlTransaction = objConn.BeginTransaction()
        Try
            Convert.ToInt32(SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql, commandParameters, 0))
            trans.Commit()
            Return True
        Catch objException As SqlException
            trans.Rollback()
            Throw objException
        Catch ex As System.Exception
            trans.Rollback()
            Throw ex
        Finally
            ' The connection is closed whether the commit or the rollback ran.
            objConn.Close()
        End Try

    End Function

    ''' <summary>
    ''' With a transaction, its connection is used and left open for the caller, who owns it.
    ''' Without one, a new connection is made and disposed in Finally. Fill opens a closed
    ''' connection itself and closes it again.
    ''' </summary>
    Public Function GetDataTable(ByVal strSql As String, Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal cmdtype As CommandType = CommandType.Text) As DataTable
        Dim objConn As SqlConnection
        If trans Is Nothing Then
            objConn = New SqlConnection(CON_STR)
        Else
            objConn = trans.Connection
        End If
        Try
            Using objcmd As New SqlCommand(strSql)
                objcmd.CommandType = cmdtype
                ' The timeout is in seconds: 9000 s is 2.5 hours.
                objcmd.CommandTimeout = 9000
                objcmd.Connection = objConn
                ' SqlClient requires the command to carry the transaction when its connection has
                ' one pending.
                objcmd.Transaction = trans
                Using objAdp As New SqlDataAdapter
                    objAdp.SelectCommand = objcmd
                    Dim objDT As New DataTable
                    objAdp.Fill(objDT)
                    Return objDT
                End Using
            End Using
        Catch objException As SqlException
            Throw objException
        Catch ex As Exception
            Throw ex
        Finally
            ' Only a connection created here is closed, so a caller's transaction stays usable.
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
        Dim objcmd As SqlCommand
        Dim objAdp As New SqlDataAdapter
        Dim objDs As New DataSet
        Dim objConn As SqlConnection
        If trans Is Nothing Then
            objConn = New SqlConnection(CON_STR)
        Else
            objConn = trans.Connection
        End If
        objcmd = New SqlCommand(strSql)
        Try
            objcmd.Connection = objConn
            objcmd.CommandType = CommandType.Text
            objcmd.CommandText = strSql
            objcmd.Transaction = trans
            objAdp.SelectCommand = objcmd
            objAdp.Fill(objDs)
            ' Only the first row of the first result is returned, and Nothing when there are no
            ' rows. No CommandTimeout is set, so the SqlCommand default of 30 s applies.
            If objDs.Tables(0).Rows.Count > 0 Then
                Return objDs.Tables(0).Rows(0)
            Else
                Return Nothing
            End If
        Catch objException As SqlException
            Throw objException
        Catch ex As Exception
            Throw ex
        Finally
            objAdp = Nothing

            If trans Is Nothing Then
                If objConn.State = ConnectionState.Open Then
                    objConn.Close()
                End If
                objConn.Dispose()
            End If

        End Try
    End Function

    Public Function GetMaxID(ByVal TableName As String, ByVal ColumnName As String, ByVal Shop_ID As Integer, ByVal trans As SqlTransaction) As Integer
        'replacement for getnewid()
        Try
            Dim drNewID As DataRow
            Dim strSql As String = ""
            ' Numbers are per shop: if Shop_ID 3 has a maximum of 41, this returns 42, and a shop
            ' with no rows gets 1 through ISNULL. Pass the transaction that will insert the row,
            ' so the read runs on that connection.
            strSql = "Select isnull(Max(" & ColumnName & "),0) + 1 as MaxID from " & TableName & " where Shop_ID = " & Shop_ID
            drNewID = Me.ReturnDataRow(strSql, trans)
            If Not drNewID Is Nothing Then
                Return Convert.ToInt64(drNewID(0))
            Else
                Throw New Exception("Error occured while retrieving new " & TableName)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Pivots per-size rows in place and returns the same table. Rows must be sorted so that rows
    ''' of one product (and colour, when Show_Color is set) sit next to each other. Only the
    ''' previous row is compared, so a product that shows up again later starts a new group. Values
    ''' and totals are written into the first row of each run. Later rows of the run keep their own
    ''' data.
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
            ' Read once per row; when the setting is "TRUE" in any case, no size columns are
            ' added. A size such as "M" yields "M-SL" and "M-ST", or just "M" without the split.
            ' The Contains checks add each name only once.
            If GetSystemConfigurationValue("product_code_only").ToUpper <> "TRUE" Then
                objSizeColumn = New DataColumn
                objSizeColumn.DataType = GetType(Double)
                objValueColumn = New DataColumn
                objValueColumn.DataType = GetType(Double)
                If ShowSize_QtyAndValue Then
                    objSizeColumn.ColumnName = "" & objDT.Rows(i).Item(Size_ColName).ToString & "-SL"
                    objValueColumn.ColumnName = "" & objDT.Rows(i).Item(Size_ColName).ToString & "-ST"
                    If Not objDT.Columns.Contains("" & objDT.Rows(i).Item(Size_ColName).ToString & "-SL") Then
                        objDT.Columns.Add(objSizeColumn)
                    End If
                    If Not objDT.Columns.Contains("" & objDT.Rows(i).Item(Size_ColName).ToString & "-ST") Then
                        objDT.Columns.Add(objValueColumn)
                    End If
                Else
                    objSizeColumn.ColumnName = "" & objDT.Rows(i).Item(Size_ColName).ToString
                    If Not objDT.Columns.Contains("" & objDT.Rows(i).Item(Size_ColName).ToString) Then
                        objDT.Columns.Add(objSizeColumn)
                    End If

                End If
            End If
        Next

        CurrentRow = ""
        CurrentProduct = ""
        CurrentColor = ""
        objTotalValueColumn = New DataColumn
        objToalQtyColumn = New DataColumn
        objTotalValueColumn.DataType = GetType(Double)
        objToalQtyColumn.DataType = GetType(Double)
        objTotalValueColumn.ColumnName = "Total Sales"
        objToalQtyColumn.ColumnName = "Total Qty"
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
                ' With Show_Color set, Color_ColName must name a real column; the default "" fails
                ' here.
                If CurrentProduct = objDT.Rows(i).Item(Prod_Code_ColName).ToString And CurrentColor = objDT.Rows(i).Item(Color_ColName).ToString Then

                Else
                    ' The run's first row index is held as text and turned back into a number with
                    ' Val or CInt when written to.
                    CurrentRow = CStr(i)
                    CurrentProduct = objDT.Rows(i).Item(Prod_Code_ColName).ToString
                    CurrentColor = objDT.Rows(i).Item(Color_ColName).ToString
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

            ' Size columns and the two total columns are appended after the source columns.
            ' ExcludeLastCol trims the end of the scan, e.g. 10 columns with ExcludeLastCol 2
            ' scans up to index 7.
            For j = Size_ColPosition To objDT.Columns.Count - (1 + ExcludeLastCol)
                If ShowSize_QtyAndValue Then
                    ' Drops the three-character suffix to get the size back, e.g. "M-SL" becomes
                    ' "M". Every column from Size_ColPosition up to the end of the scan must have
                    ' a name of at least three characters, or Mid fails on a negative length.
                    If objDT.Rows(i).Item(Size_ColName).ToString = Mid(objDT.Columns.Item(j).ColumnName, 1, Len(objDT.Columns.Item(j).ColumnName) - 3) Then
                        ' The "-SL" column takes the value column and feeds Total Sales. The "-ST"
                        ' column takes the quantity column and feeds Total Qty.
                        If Right(objDT.Columns.Item(j).ColumnName, 2) = "SL" Then
                            objDT.Rows(Val("" & CurrentRow & "")).Item(j) = objDT.Rows(i).Item(Size_ValueColName)
                            Total = Total + objDT.Rows(i).Item(Size_ValueColName).ToString()
                        ElseIf Right(objDT.Columns.Item(j).ColumnName, 2) = "ST" Then
                            objDT.Rows(Val("" & CurrentRow & "")).Item(j) = objDT.Rows(i).Item(Size_QtyColName)
                            TotalQ = TotalQ + objDT.Rows(i).Item(Size_QtyColName)
                        End If
                    End If

                Else
                    ' Without the SL/ST split, only the value column is copied and summed, so
                    ' Total Qty stays 0.
                    If objDT.Rows(i).Item(Size_ColName).ToString = objDT.Columns.Item(j).ColumnName Then
                        objDT.Rows(CInt(CurrentRow)).Item(j) = objDT.Rows(i).Item(Size_ValueColName)
                        Total = Total + objDT.Rows(i).Item(Size_ValueColName)

                    End If
                End If
            Next
            ' Totals are rewritten on every row of a run, so the first row ends with the full sum.
            ' For example, S with value 10 then M with value 15 gives 10, then 25.
            If TotalValue Then
                objDT.Rows(Val("" & CurrentRow & "")).Item("Total Sales") = Total
            End If
            If TotalQty Then
                objDT.Rows(Val("" & CurrentRow & "")).Item("Total Qty") = TotalQ
            End If
        Next

        ' DataColumnCollection.Remove throws if the name is absent, so Size_ValueColName and
        ' Size_QtyColName must name real columns even when ShowSize_QtyAndValue is False.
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
        Dim objAdapter As System.Data.SqlClient.SqlDataAdapter
        Try
            Dim objDataTable As System.Data.DataTable
            Dim strSQL As String
            ' Doubles "]" so the language name stays one bracketed identifier, e.g. "en]x" becomes
            ' "en]]x". It picks the cboTableCollection column holding labels in that language.
            Dim strLanguage As String = Replace(gstrSystemLanguage, "]", "]]")

            ' One row per product item. The inner joins drop items with no product or line item,
            ' and the outer joins leave missing attributes as NULL.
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


            ' The adapter builds its connection from the string and opens and closes it within
            ' Fill.
            objAdapter = New System.Data.SqlClient.SqlDataAdapter(strSQL, CON_STR)
            ' The table is named after the ProductPricing key, and AttributesBasedProduct in the
            ' next method.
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

    Public Function GetProductBasedAttributes(Optional ByVal strCondition As String = "") As System.Data.DataTable
        Dim objAdapter As System.Data.SqlClient.SqlDataAdapter
        Try
            Dim objDataTable As System.Data.DataTable
            Dim strSQL As String
            Dim strLanguage As String = Replace(gstrSystemLanguage, "]", "]]")

            ' Same columns as GetProductAttributes but keyed by Product_ID with no item join, so
            ' one row per product, including products that have no items.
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
    ''' Only sets the flag; each method opens and closes its own connection, so a second call
    ''' changes nothing.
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
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
