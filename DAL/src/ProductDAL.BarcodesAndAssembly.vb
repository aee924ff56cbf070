' Data access for barcode label printing, barcode template settings, and product assembly (bill of
' parts) records. GenerateBarcodeReport refills the TmpLabels table inside one transaction, using
' the current price row of a single product item and the active template's grid size. The two
' GetProductBarcode overloads map a template row, either read from the database or passed in, onto
' a Model.ProductBarcode. CanChangeProductType and IsExistsAssembly check a product's items
' against shop inventory and assembly links. GetAssembly and SaveAssembly read and write
' tblDefProductAssembly; SaveAssembly also logs each change and recalculates assembly cost in the
' same transaction.
Imports System.Data.SqlClient
Imports Utility

Partial Public Class ProductDAL

    ''' <summary>
    ''' Refills TmpLabels with one label row per barcode to print, all copied from the product
    ''' item's first matching row. When blnRange is set, the count comes from the template grid:
    ''' rows intFrom to intTo inclusive, times NoOfColumns. Otherwise it is intNoOfBarcodes.
    ''' objWithSizeAndColor chooses the product code format, while objProductBarcode.WithSizeColor
    ''' chooses the code length limit, so callers should pass matching values.
    ''' </summary>
    Public Shared Sub GenerateBarcodeReport(ByVal intProductId As Integer, ByVal intSizeId As Integer, ByVal intCombinationId As Integer, ByVal intFrom As Integer, ByVal intTo As Integer, ByVal blnRange As Boolean, _
                                  ByVal intNoOfBarcodes As Integer, ByVal objProductBarcode As Model.ProductBarcode, ByVal objWithSizeAndColor As Boolean)
        Dim con As New SqlConnection(SQLHelper.CON_STR)
        Dim da As SqlDataAdapter
        Dim sSQL As String
        ' The connection is opened before BeginTransaction because a transaction can only start on
        ' an open connection. The DELETE and the INSERTs all run on this transaction, so a failure
        ' leaves the previous TmpLabels contents in place.
        con.Open()
        Dim sqlTran As SqlTransaction
        sqlTran = con.BeginTransaction
        Try
            'Remove old data from tmplabel 
            sSQL = "DELETE FROM TmpLabels"
            SQLHelper.ExecuteNonQuery(sqlTran, CommandType.Text, sSQL, Nothing, 0)

            ' The two queries differ only in Prod_code. Here it is the bare product number; the
            ' other branch joins number, size code and combination code with dashes. Both take
            ' company name and Atbs4 from configuration rows 116 and 70, use empty strings for
            ' missing group, category or subcategory names, and keep only prices whose end_date is
            ' NULL, meaning the current price.
            If Not objWithSizeAndColor Then
                sSQL = "SELECT (SELECT config_value FROM tblRCMSConfiguration WHERE (config_no = 116)) AS Company, " & _
                            " tblDefProducts.Product_number " & " AS Prod_code, tblDefSizes.field_name AS [Size], tblDefProducts.item_name, " & _
                            "  tblDefProductPrice.product_price, tblDefCombinitions.field_name AS Combination,  " & _
                            " isnull(tblDefProductGroups.field_name,'') AS Atbs1, isnull(tblDefCategory.field_name,'') AS Atbs2,  " & _
                            " ISNULL(tblDefDefects.field_name, '') AS Atbs3,  " & _
                            " (SELECT config_value FROM tblRCMSConfiguration WHERE (config_no = 70)) AS Atbs4  " & _
                            " FROM tblDefProductPrice  INNER JOIN" & _
                            " tblDefProducts  " & _
                            " INNER JOIN    " & _
                            " tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID  " & _
                            " INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id  " & _
                            " INNER JOIN       " & _
                            " tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id  " & _
                            " ON tblDefProductPrice.product_item_id = tblProductItem.Product_Item_ID  " & _
                            " LEFT OUTER JOIN tblDefCategory ON tblDefProducts.category_id = tblDefCategory.category_id  " & _
                            " LEFT OUTER JOIN tblDefProductGroups ON tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id  " & _
                            " LEFT OUTER JOIN tblDefDefects ON tblDefProducts.subcategory_id = tblDefDefects.defect_id  " & _
                            " WHERE(tblDefProductPrice.end_date Is NULL) " & _
                            " AND tblDefProducts.product_id = " & intProductId & " AND tblDefCombinitions.combinition_id = " & intCombinationId & " AND tblDefSizes.size_id = " & intSizeId & _
                            " ORDER BY tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code, tblDefProducts.item_name"
            Else
                ' With size and colour, Prod_code becomes e.g. "P100-M-RED", so it is longer than
                ' the bare product number.
                sSQL = "SELECT (SELECT config_value FROM tblRCMSConfiguration WHERE (config_no = 116)) AS Company, " & _
                            " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS Prod_code,  " & _
                            " tblDefSizes.field_name AS [Size], tblDefProducts.item_name, tblDefProductPrice.product_price,  " & _
                            " tblDefCombinitions.field_name AS Combination, isnull(tblDefProductGroups.field_name,'') AS Atbs1,  " & _
                            " isnull(tblDefCategory.field_name,'') AS Atbs2, ISNULL(tblDefDefects.field_name, '') AS Atbs3,  " & _
                            " (SELECT     config_value FROM          tblRCMSConfiguration         WHERE      (config_no = 70)) AS Atbs4  " & _
                            " FROM tblDefProductPrice  INNER JOIN       tblDefProducts  " & _
                            " INNER JOIN     tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID  " & _
                             " INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id  " & _
                            " INNER JOIN  tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id  " & _
                            " ON tblDefProductPrice.product_item_id = tblProductItem.Product_Item_ID   LEFT OUTER JOIN tblDefCategory ON tblDefProducts.category_id = tblDefCategory.category_id  " & _
                            " LEFT OUTER JOIN tblDefProductGroups ON tblDefProducts.Product_group_id = tblDefProductGroups.product_group_id  " & _
                            " LEFT OUTER JOIN tblDefDefects ON tblDefProducts.subcategory_id = tblDefDefects.defect_id   WHERE tblDefProductPrice.end_date Is NULL " & _
                            " AND tblDefProducts.product_id = " & intProductId & " AND tblDefCombinitions.combinition_id = " & intCombinationId & " AND tblDefSizes.size_id = " & intSizeId & _
                    " ORDER BY tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code, tblDefProducts.item_name"
            End If
            ' The SELECT goes through a separate adapter built from the connection string, so it
            ' runs outside sqlTran on its own connection.
            da = New SqlDataAdapter(sSQL, SQLHelper.CON_STR)
            Dim dtCheckStock As New DataTable
            da.Fill(dtCheckStock)
            ' The allowed code length is the configured product_code_length, plus 8 when the
            ' template includes size and colour. For example, a configured length of 6 allows
            ' codes up to 14 characters with size and colour, or 6 without. This overwrites any
            ' MaxProductCode already set on the template object.
            If objProductBarcode.WithSizeColor Then
                objProductBarcode.MaxProductCode = CInt(GetSystemConfigurationValue("product_code_length")) + 8
            Else
                objProductBarcode.MaxProductCode = GetSystemConfigurationValue("product_code_length")
            End If
            ' When no current price row matches, nothing is inserted, and the commit leaves
            ' TmpLabels empty.
            If dtCheckStock.Rows.Count > 0 Then
                ' Only the first row is used, even if the joins return several.
                Dim drstbal As DataRow = dtCheckStock.Rows(0)
                If blnRange Then
                    ' Each template row inside the inclusive intFrom..intTo window yields
                    ' NoOfColumns labels. Example: NoOfRows 10, NoOfColumns 4, intFrom 3, intTo 5
                    ' gives rows 3, 4 and 5, so 12 labels. A window outside 1..NoOfRows, or a
                    ' NoOfRows of 0, gives none.
                    For i As Integer = 1 To objProductBarcode.NoOfRows
                        If i >= intFrom And i <= intTo Then
                            For j As Integer = 1 To objProductBarcode.NoOfColumns
                                ' A product code longer than MaxProductCode produces no label at
                                ' all; it is skipped silently, not truncated.
                                If drstbal("Prod_code").ToString.Length <= objProductBarcode.MaxProductCode Then
                                    ' Text values have single quotes doubled so they fit inside
                                    ' SQL string literals. The price uses the invariant culture,
                                    ' so its decimal separator is always a dot whatever the
                                    ' machine's locale. The prod_atbs5 and prod_atbs6 columns are
                                    ' always NULL.
                                    sSQL = "INSERT INTO TmpLabels (Company, prod_code, prod_name, prod_size, prod_color, prod_price,prod_atbs1,prod_atbs2,prod_atbs3,prod_atbs4,prod_atbs5,prod_atbs6)" & _
                                              " VALUES ('" & drstbal("Company").ToString.Replace("'", "''") & "', '" & drstbal("Prod_code").ToString.Replace("'", "''") & "', '" & drstbal("item_name").ToString.Replace("'", "''") & "', '" & drstbal("Size").ToString.Replace("'", "''") & "', '" & drstbal("Combination").ToString.Replace("'", "''") & "', " & _
                                              Convert.ToString(drstbal("product_price"), System.Globalization.CultureInfo.InvariantCulture).Replace("'", "''") & ",'" & drstbal("Atbs1").ToString.Replace("'", "''") & "','" & drstbal("Atbs2").ToString.Replace("'", "''") & "','" & drstbal("Atbs3").ToString.Replace("'", "''") & "','" & drstbal("Atbs4").ToString.Replace("'", "''") & "',Null,Null)"
                                    ' The scalar result is converted to an integer but not used
                                    ' afterwards.
                                    Dim intTmpLabelId As Integer = Convert.ToInt32(SQLHelper.ExecuteScaler(sqlTran, CommandType.Text, sSQL, Nothing))
                                End If
                            Next
                        End If
                    Next
                Else
                    ' Exactly intNoOfBarcodes identical labels are written. Zero or a negative
                    ' count writes none.
                    For i As Integer = 0 To intNoOfBarcodes - 1
                        If drstbal("Prod_code").ToString.Length <= objProductBarcode.MaxProductCode Then
                            sSQL = "INSERT INTO TmpLabels (Company, prod_code, prod_name, prod_size, prod_color, prod_price,prod_atbs1,prod_atbs2,prod_atbs3,prod_atbs4,prod_atbs5,prod_atbs6)" & _
                                              " VALUES ('" & drstbal("Company").ToString.Replace("'", "''") & "', '" & drstbal("Prod_code").ToString.Replace("'", "''") & "', '" & drstbal("item_name").ToString.Replace("'", "''") & "', '" & drstbal("Size").ToString.Replace("'", "''") & "', '" & drstbal("Combination").ToString.Replace("'", "''") & "', " & _
                                              Convert.ToString(drstbal("product_price"), System.Globalization.CultureInfo.InvariantCulture).Replace("'", "''") & ",'" & drstbal("Atbs1").ToString.Replace("'", "''") & "','" & drstbal("Atbs2").ToString.Replace("'", "''") & "','" & drstbal("Atbs3").ToString.Replace("'", "''") & "','" & drstbal("Atbs4").ToString.Replace("'", "''") & "',Null,Null)"
                            Dim intTmpLabelId As Integer = Convert.ToInt32(SQLHelper.ExecuteScaler(sqlTran, CommandType.Text, sSQL, Nothing))
                        End If
                    Next
                End If
            End If
            ' Commit happens only after every insert succeeds. Any exception rolls back both the
            ' DELETE and the inserts, then is rethrown to the caller.
            sqlTran.Commit()
        Catch ex As Exception
            sqlTran.Rollback()
            Throw ex
        Finally
            da = Nothing
            ' Disposing the connection closes it, on both success and failure.
            con.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Loads the barcode template flagged is_active = 1. If several are active, only the first
    ''' returned row is used. If none is active, reading Rows(0) throws, and the exception
    ''' propagates to the caller.
    ''' </summary>
    Public Function GetProductBarcode() As Model.ProductBarcode
        Dim da As SqlDataAdapter
        Dim dt As DataTable
        Dim DALProductBarcode As Model.ProductBarcode
        Dim strSql As String
        Try
            dt = New DataTable()
            strSql = "SELECT barcode_name, image_name, rpt_file_name, with_size_color, is_active, no_of_rows, no_of_columns, " & _
                    " left_margin, top_margin, max_product_code, default_left_margin, default_right_margin " & _
                    " FROM tblTemplateProductBarcode WHERE (is_active = 1)"
            da = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            da.Fill(dt)

            DALProductBarcode = New Model.ProductBarcode
            With DALProductBarcode
                ' The name, image, report file, size-colour and active columns are assigned
                ' without a DBNull check. The numeric layout columns after them fall back to 0
                ' when NULL.
                .BarcodeName = dt.Rows(0)("barcode_name")
                .ImageName = dt.Rows(0)("image_name")
                .RptFileName = dt.Rows(0)("rpt_file_name")
                .WithSizeColor = dt.Rows(0)("with_size_color")
                .IsActive = dt.Rows(0)("is_active")
                .NoOfRows = IIf(IsDBNull(dt.Rows(0)("no_of_rows")), 0, dt.Rows(0)("no_of_rows"))
                .NoOfColumns = IIf(IsDBNull(dt.Rows(0)("no_of_columns")), 0, dt.Rows(0)("no_of_columns"))
                .LeftMargin = IIf(IsDBNull(dt.Rows(0)("left_margin")), 0, dt.Rows(0)("left_margin"))
                .TopMargin = IIf(IsDBNull(dt.Rows(0)("top_margin")), 0, dt.Rows(0)("top_margin"))
                .MaxProductCode = IIf(IsDBNull(dt.Rows(0)("max_product_code")), 0, dt.Rows(0)("max_product_code"))
                .DefaultLeftMargin = IIf(IsDBNull(dt.Rows(0)("default_left_margin")), 0, dt.Rows(0)("default_left_margin"))
                .DefaultRightMargin = IIf(IsDBNull(dt.Rows(0)("default_right_margin")), 0, dt.Rows(0)("default_right_margin"))
            End With
            Return DALProductBarcode
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds the same Model.ProductBarcode from a row the caller already holds, such as a grid
    ''' row, with no database access.
    ''' </summary>
    Public Function GetProductBarcode(ByVal row As DataRowView) As Model.ProductBarcode
        Dim da As SqlDataAdapter
        Dim DALProductBarcode As Model.ProductBarcode
        Try
            DALProductBarcode = New Model.ProductBarcode
            With DALProductBarcode
                ' barcode_name is assigned directly. Image and report file names go through
                ' ToString, so a NULL becomes an empty string, and the two flags default to False
                ' when NULL.
                .BarcodeName = row("barcode_name")
                .ImageName = row("image_name").ToString()
                .RptFileName = row("rpt_file_name").ToString()
                .WithSizeColor = IIf(IsDBNull(row("with_size_color")), False, row("With_size_color"))
                .IsActive = IIf(IsDBNull(row("is_active")), False, row("is_active"))
                .NoOfRows = IIf(IsDBNull(row("no_of_rows")), 0, row("no_of_rows"))
                .NoOfColumns = IIf(IsDBNull(row("no_of_columns")), 0, row("no_of_columns"))
                .LeftMargin = IIf(IsDBNull(row("left_margin")), 0, row("left_margin"))
                .TopMargin = IIf(IsDBNull(row("top_margin")), 0, row("top_margin"))
                .MaxProductCode = IIf(IsDBNull(row("max_product_code")), 0, row("max_product_code"))
                .DefaultLeftMargin = IIf(IsDBNull(row("default_left_margin")), 0, row("default_left_margin"))
                .DefaultRightMargin = IIf(IsDBNull(row("default_right_margin")), 0, row("default_right_margin"))
            End With
            Return DALProductBarcode
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

#Region "Stock Transfer "

    ''' <summary>
    ''' Returns False as soon as any item of the product has a nonzero quantity in
    ''' tblShopProductInventory, and True only when no item has stock.
    ''' </summary>
    Public Function CanChangeProductType(ByVal lngProductID As Int64) As Boolean
        Dim dtItemsList As DataTable
        Dim dtProductItems As DataTable

        dtItemsList = GetProductItems(lngProductID)
        ' Marking "Product Item ID" as a unique primary key lets Rows.Find below look up items by
        ' id. Adding the constraint throws if GetProductItems returns duplicate ids.
        Dim myUniqueConstraint As UniqueConstraint = New UniqueConstraint("PrdItemID", _
        dtItemsList.Columns("Product Item ID"), True)

        Dim drstbal As DataRow
        dtItemsList.Constraints.Add(myUniqueConstraint)

        ' The query reads every inventory row with nonzero quantity across all items. Matching
        ' against the product's items is done in memory.
        Dim sSQL As String = "Select Product_Item_ID, Quantity from tblShopProductInventory where quantity <> 0"
        Dim dalRpt As New DALReports
        dtProductItems = dalRpt.GetDataTable(sSQL, Nothing, CommandType.Text)

        Try
            For i As Integer = 0 To dtProductItems.Rows.Count - 1

                ' Find returns Nothing when the inventory row belongs to some other product's
                ' item.
                drstbal = dtItemsList.Rows.Find(dtProductItems.Rows(i)("Product_Item_ID"))

                If drstbal Is Nothing = False Then
                    Return False
                End If
            Next

            Return True
        Catch ex As Exception
            Throw ex
        Finally
            ' Both tables are disposed whether the loop returns early, finishes, or throws.
            dtItemsList.Dispose()
            dtProductItems.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns True when any item of the product is used as an assembly in tblDefProductAssembly,
    ''' i.e. appears as Product_Item_ID_Assembly.
    ''' </summary>
    Public Function IsExistsAssembly(ByVal lngProductID As Int64) As Boolean
        Try
            Dim dtProductItems As DataTable = GetProductItems(lngProductID)
            Dim sProdIDs As String = String.Empty
            ' Builds a comma-separated id list for the IN clause. For example, items 12 and 15
            ' give "12, 15"; the first id gets no leading separator.
            For Each Row As DataRow In dtProductItems.Rows
                If sProdIDs.Length = 0 Then
                    sProdIDs = Row("Product Item ID").ToString
                Else
                    sProdIDs = sProdIDs & ", " & Row("Product Item ID").ToString
                End If
            Next

            Dim strSql As String = "Select Product_Item_ID_Assembly from tblDefProductAssembly where Product_Item_ID_Assembly in(" & sProdIDs & ")"
            Dim dalRpt As New DALReports
            Dim dt As DataTable = dalRpt.GetDataTable(strSql, Nothing, CommandType.Text)

            If dt.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "Assembly"

    ''' <summary>
    ''' Returns the parts of one assembly item as grid rows. The price and amount columns are zero
    ''' placeholders, Delete holds the literal text 'Delete', and SR No is filled with a running
    ''' number.
    ''' </summary>
    Public Function GetAssembly(ByVal lngProductItemID As Int64) As DataTable
        ' When product_code_only is set, Code is the bare product number. Otherwise it is
        ' number-size code-combination code, the same format as the barcode labels.
        Dim sStr As String = "SELECT     dbo.tblDefProductAssembly.Product_Item_ID_Part ProductItemID, NULL AS [SR No]," & _
                             IIf(CBool(GetSystemConfigurationValue("product_code_only")), "  tblDefProducts.Product_number  AS Code ", " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS Code") & _
                            ", dbo.tblDefProducts.item_name AS [Name], " & _
                             " dbo.tblDefProductAssembly.Quantity Qty,0 as [Retail Price],0 as [Cost Price],0 as [Net Retail Amount],0 As [Net Cost Amount], 'Delete' as [Delete] " & _
                             " FROM         dbo.tblDefProductAssembly inner join" & _
                             " tblproductItem on tblproductItem.Product_Item_ID = tblDefProductAssembly.Product_Item_ID_Part  INNER JOIN " & _
                             " dbo.tblDefProducts ON tbldefproducts.product_id = tblproductItem.Product_ID inner join " & _
                             " tbldefsizes on tbldefsizes.size_id = tblproductItem.Size_ID inner join " & _
                             " tbldefCombinitions on tbldefcombinitions.combinition_id = tblproductItem.Combinition_id  " & _
                             "     where(tblDefProductAssembly.Product_Item_ID_Assembly = " & lngProductItemID & ")"

        Dim dal As New DALReports
        Dim dt As DataTable = dal.GetDataTable(sStr, Nothing, CommandType.Text)
        Try
            If dt.Rows.Count > 0 Then
                ' SR No is numbered from 1 in the order the rows come back. For example, three
                ' parts get 1, 2 and 3.
                For i As Integer = 0 To dt.Rows.Count - 1
                    dt.Rows(i)("Sr No") = i + 1
                Next
            End If

            Return dt
        Catch ex As Exception
            Throw ex
        Finally
            dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Applies each entry's RowState ("Add", "Edit" or "Delete"; any other value is ignored) to
    ''' tblDefProductAssembly. All writes, activity logs and the cost update share one transaction,
    ''' so either every change commits or all are rolled back.
    ''' </summary>
    Public Function SaveAssembly(ByVal objProductAssembly As List(Of Model.ProductAssembly)) As Boolean
        Dim sSql As String
        Dim intID As Integer
        Dim sConString As String = SQLHelper.CON_STR
        Dim conTemp As New SqlConnection(sConString)
        conTemp.Open()

        sSql = String.Empty

        Dim objtran As SqlTransaction
        objtran = conTemp.BeginTransaction
        Try
            For Each ProductAssembly As Model.ProductAssembly In objProductAssembly
                ' For an addition, the part is stored as ProductAssembly.Product.ProductID and the
                ' start date is the server's getdate().
                If ProductAssembly.RowState = "Add" Then
                    sSql = "INSERT INTO tblDefProductAssembly (Product_Item_ID_Assembly, Product_Item_ID_Part, Start_Date, Quantity) " & _
                    " VALUES(" & ProductAssembly.ProductIDAssembly & ", " & ProductAssembly.Product.ProductID & ",  getdate(), " & ProductAssembly.Quantity & _
                    ") Select  Scope_Identity()"

                    ' Scope_Identity returns the identity generated by this insert,
                    ' which is taken as the new row's id.
                    intID = SQLHelper.ExecuteScaler(objtran, CommandType.Text, sSql, Nothing)

                    ' This second INSERT text, carrying the new id, is not executed. It is only
                    ' stored as the activity log's SQL.
                    sSql = "INSERT INTO tblDefProductAssembly (Product_Assembly_ID,Product_Item_ID_Assembly, Product_Item_ID_Part, Start_Date, Quantity) " & _
                               " VALUES(" & intID & "," & ProductAssembly.ProductIDAssembly & ", " & ProductAssembly.Product.ProductID & ",  getdate(), " & ProductAssembly.Quantity & ")"

                    ProductAssembly.ActivityLog.SQLType = "INSERT"
                    ProductAssembly.ActivityLog.TableName = "tblDefProductAssembly"
                    ProductAssembly.ActivityLog.SQL = sSql
                    UtilityDAL.BuildSQLLog(ProductAssembly.ActivityLog, objtran)
                ElseIf ProductAssembly.RowState = "Edit" Then
                    ' The WHERE clause matches on the same part id that SET writes, so only
                    ' Quantity actually changes for the matched assembly-part pair.
                    sSql = "Update tblDefProductAssembly Set Product_Item_ID_Part = " & ProductAssembly.Product.ProductID & _
                            ",   Quantity=" & ProductAssembly.Quantity & _
                           "   Where Product_Item_ID_Part =" & ProductAssembly.Product.ProductID & " and Product_Item_ID_Assembly=" & ProductAssembly.ProductIDAssembly

                    SQLHelper.ExecuteScaler(objtran, CommandType.Text, sSql, Nothing)

                    ProductAssembly.ActivityLog.SQLType = "UPDATE"
                    ProductAssembly.ActivityLog.TableName = "tblDefProductAssembly"
                    ProductAssembly.ActivityLog.SQL = sSql
                    UtilityDAL.BuildSQLLog(ProductAssembly.ActivityLog, objtran)
                ElseIf ProductAssembly.RowState = "Delete" Then
                    ' Deletion removes every row for this assembly-part pair.
                    sSql = "Delete from  tblDefProductAssembly " & _
                            "Where Product_Item_ID_Part =" & ProductAssembly.Product.ProductID & " and Product_Item_ID_Assembly=" & ProductAssembly.ProductIDAssembly

                    SQLHelper.ExecuteScaler(objtran, CommandType.Text, sSql, Nothing)

                    ProductAssembly.ActivityLog.SQLType = "DELETE"
                    ProductAssembly.ActivityLog.TableName = "tblDefProductAssembly"
                    ProductAssembly.ActivityLog.SQL = sSql
                    UtilityDAL.BuildSQLLog(ProductAssembly.ActivityLog, objtran)
                End If
            Next

            ' After all row changes, the whole list, including deleted and ignored entries, is
            ' converted to a table and passed on. AutoUpdate_AssemblyCost therefore runs inside
            ' objtran and sees the uncommitted changes.
            Dim dt As DataTable = Make_DataTable_FromList(objProductAssembly)
            Dim objGRN As New GRNDAL
            objGRN.AutoUpdate_AssemblyCost(dt, objtran, False)

            ' True is returned only after a successful commit. Any failure rolls back and
            ' rethrows, so the method never returns False.
            objtran.Commit()
            Return True
        Catch ex As Exception
            objtran.Rollback()
            Throw ex
        Finally
            conTemp.Dispose()
        End Try

    End Function

#End Region


End Class
