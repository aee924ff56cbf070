Imports System.data.SqlClient
Imports System.Collections.Generic
Imports Model
''' <summary>
''' Data access for discounts. Each write method builds its SQL text from the Model.Discount fields
''' and runs every step inside one transaction on its own connection. The read methods fill
''' DataTables through SqlDataAdapter, and the IS...Exist methods look for other discounts whose
''' date ranges overlap.
''' </summary>
Public Class DiscountDAL
    ''' <summary>
    ''' Product is 1 and Invoice takes the next value, 2. These numbers are compared with ChargedTo
    ''' and written into the charged_to filters of the overlap queries, and GetAll maps 1 to
    ''' 'Product' and anything else to 'Invoice'.
    ''' </summary>
    Private Enum EnumChargeToValue
        Product = 1
        Invoice
    End Enum
    ''' <summary>
    ''' Calling ToString on these members yields "All" and "Selected". Those strings are what
    ''' WhichProducts and WhichShops are compared against, and what the which_products and
    ''' which_shops columns hold.
    ''' </summary>
    Private Enum EnumOptionSelected
        All
        Selected
    End Enum
    ''' <summary>
    ''' Inserts the discount header first, because its identity value is the foreign key for the
    ''' child rows. It then bulk-copies the ticked product rows and ticked shop rows, writes SQL and
    ''' activity log entries, and commits. Any exception rolls the whole set back and is rethrown,
    ''' so the method either returns True or throws; it never returns False normally.
    ''' </summary>
    Public Function Add(ByVal ObjDiscount As Model.Discount) As Boolean
        Dim objConn As New SqlConnection(SQLHelper.CON_STR)
        Dim objTrans As SqlTransaction
        Dim strSql As String = ""
        Dim blnResult As Boolean = False
        Dim intNewDiscountID As Integer
        Dim objBulkCopy As SqlBulkCopy
        objConn.Open()
        ' The header insert, the bulk copies and the log writes all share this one transaction, so
        ' a failure in any of them leaves no partial discount behind.
        objTrans = objConn.BeginTransaction
        Try
            ' Quotes are doubled in the text fields so they stay inside their N'...' literals. The
            ' start and end dates use the pattern dd-MMM-yyyy hh:m tt, which leaves minutes
            ' unpadded, so seven past two in the afternoon becomes 02:7 PM. The time columns use
            ' hh:mm tt instead. DiscountCategory and the two Is_All flags are written as 1 or 0.
            strSql = "insert into tblDefDiscounts (discount_name, discount_code, discount_start_date, discount_end_date, sort_order, comments, " & _
            " discount, discount_type, charged_to, " & _
            " discount_category, which_products, which_shops, mkt_applicable_for,discount_start_time, discount_end_time, Is_All_Time, Is_All_Days, Days_of_Weeks, discount_duration) " & _
            "  values (N'" & Replace(ObjDiscount.DiscountName, "'", "''") & "', N'" & Replace(ObjDiscount.DiscountCode, "'", "''") & "', Convert(datetime,'" & Format(ObjDiscount.Discountstartdate, "dd-MMM-yyyy hh:m tt") & "',108),Convert(datetime,'" & Format(ObjDiscount.DiscountEndDate, "dd-MMM-yyyy hh:m tt") & "',108), " & ObjDiscount.SortOrder & ", N'" & Replace(ObjDiscount.Comments, "'", "''") & "', " & "" & ObjDiscount.Discount & ", " & _
            " '" & Replace(ObjDiscount.DiscountType, "'", "''") & "' , '" & Replace(ObjDiscount.ChargedTo, "'", "''") & "' ," & _
            "'" & IIf(ObjDiscount.DiscountCategory, 1, 0) & "' , '" & _
            Replace(ObjDiscount.WhichProducts, "'", "''") & "', '" & _
            Replace(ObjDiscount.WhichShops, "'", "''") & "' ,'" & _
            Replace(ObjDiscount.MktApplicableFor, "'", "''") & "','" & Format(ObjDiscount.DiscountStartTime, "dd/MMM/yyyy hh:mm tt") & "','" & Format(ObjDiscount.DiscountEndTime, "dd/MMM/yyyy hh:mm tt") & "'," & IIf(ObjDiscount.IsAllTime = True, 1, 0) & " ," & IIf(ObjDiscount.IsAllDays = True, 1, 0) & ",'" & Replace(ObjDiscount.SelectedDaysIDs, "'", "''") & "' ," & ObjDiscount.DiscountDuration & ")" & _
            " Select SCOPE_IDENTITY()"

            ' The statement ends with SELECT SCOPE_IDENTITY() in the same batch, so the scalar
            ' result is the identity created by this insert. Convert.ToInt32 turns it into the id
            ' used for every child row and log entry below.
            intNewDiscountID = Convert.ToInt32(SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSql, Nothing))

            'Adding update Activity Log
            ObjDiscount.ActivityLog.SQLType = "INSERT"
            ' The same ActivityLog object is reused for every log call in this method. SQLType,
            ' TableName and SQL are overwritten before each BuildSQLLog, so they must be set right
            ' before the call that records them.
            ObjDiscount.ActivityLog.TableName = "tblDefDiscounts"
            ObjDiscount.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(ObjDiscount.ActivityLog, objTrans)
            'adding insert activity log end
            objBulkCopy = New SqlBulkCopy(objConn, SqlBulkCopyOptions.FireTriggers, objTrans)


            'Discount Should Be Product
            If ObjDiscount.ChargedTo = EnumChargeToValue.Product Then


                'Discount Should be applied on SELECTED Product
                If ObjDiscount.WhichProducts = EnumOptionSelected.Selected.ToString Then
                    Dim tbNewAssociate As DataTable
                    ' Clone copies only the column layout of the products grid, so the loop below
                    ' can fill a table of the same shape with just the ticked rows.
                    tbNewAssociate = ObjDiscount.DtProducts.Clone

                    For Each Dr As DataRow In ObjDiscount.DtProducts.Rows
                        ' SelectMe is compared as the string "True". A bit or Boolean cell
                        ' converts to that text when ticked, and any other value, including
                        ' DBNull, leaves the row out.
                        If Dr("SelectMe").ToString = "True" Then
                            tbNewAssociate.ImportRow(Dr)
                        End If
                    Next

                    ' Add tblDefDiscounts key
                    tbNewAssociate.Columns.Add("discount_id", GetType(Long), intNewDiscountID)

                    'Discount Charged on Products
                    If ObjDiscount.ChargedTo = EnumChargeToValue.Product Then
                        'Discount Should be applied on SELECTED Product
                        If ObjDiscount.WhichProducts = EnumOptionSelected.Selected.ToString Then
                            ' The discount_id column added just above is an expression column
                            ' whose expression is the new id. Every imported row therefore yields
                            ' that same id, which is mapped here to the child table's discount_id.
                            objBulkCopy.DestinationTableName = "tblDefDiscountProducts"
                            objBulkCopy.ColumnMappings.Add(tbNewAssociate.Columns("discount_id").ColumnName, "discount_id")
                            ' The source columns are chosen by position. With the layout built by
                            ' GetProductList, index 5 is Discount, 6 is Discount Type and 10 is
                            ' Product Item Id, so DtProducts must keep that column order.
                            objBulkCopy.ColumnMappings.Add(tbNewAssociate.Columns(5).ColumnName, "discount")
                            objBulkCopy.ColumnMappings.Add(tbNewAssociate.Columns(6).ColumnName, "discount_type")
                            objBulkCopy.ColumnMappings.Add(tbNewAssociate.Columns(10).ColumnName, "Product_Item_ID")
                            objBulkCopy.WriteToServer(tbNewAssociate)

                        End If
                    End If

                    'adding insert activity log
                    ObjDiscount.ActivityLog.SQLType = "INSERT"
                    ObjDiscount.ActivityLog.TableName = "tblDefDiscountProducts"
                    ' The bulk copy issues no SQL text of its own, so strSql still holds the
                    ' header insert when this entry for tblDefDiscountProducts is logged.
                    ObjDiscount.ActivityLog.SQL = strSql
                    UtilityDAL.BuildSQLLog(ObjDiscount.ActivityLog, objTrans)

                End If


            End If

            ' Added bulk copy process in case for discount selected shops
            If ObjDiscount.WhichShops = EnumOptionSelected.Selected.ToString Then
                Dim tbShops As DataTable
                ' Shops are read from the DtShops grid, not from ListOfSelectedShopId as in
                ' Update. Only rows whose first column is ticked are copied.
                tbShops = ObjDiscount.DtShops.Clone
                For Each Dr As DataRow In ObjDiscount.DtShops.Rows
                    ' Column 0 is the Checked flag in the layout GetShopList returns, and column 1
                    ' is Shop Id.
                    If Dr(0).ToString = "True" Then
                        tbShops.ImportRow(Dr)
                    End If
                Next
                ' Add tblDefDiscounts key
                tbShops.Columns.Add("discount_id", GetType(Long), intNewDiscountID)

                objBulkCopy.DestinationTableName = "tblDefDiscountShops"
                ' The same SqlBulkCopy instance may still hold the product mappings from the copy
                ' above. Without clearing them, the shop copy would also try to map product
                ' columns that tblDefDiscountShops and tbShops lack.
                objBulkCopy.ColumnMappings.Clear()
                objBulkCopy.ColumnMappings.Add(tbShops.Columns("discount_id").ColumnName, "discount_id")
                objBulkCopy.ColumnMappings.Add(tbShops.Columns(1).ColumnName, "shop_id")
                objBulkCopy.WriteToServer(tbShops)

            End If


            'Adding update Activity Log
            ObjDiscount.ActivityLog.FormAction = "Save"
            ' The activity log entry is keyed by the new identity, so the header insert must have
            ' succeeded before this point.
            ObjDiscount.ActivityLog.LogRef = intNewDiscountID
            ObjDiscount.ActivityLog.RefType = "Discount ID"
            UtilityDAL.BuildActivityLog(ObjDiscount.ActivityLog, objTrans)
            'adding insert activity log end

            objTrans.Commit()
            ' This is set only after Commit returns, so True means the header, its children and
            ' all log rows were committed together.
            blnResult = True

        Catch sqlExp As SqlException
            ' Rolling back undoes the header insert and any bulk-copied rows before the exception
            ' is passed on to the caller.
            objTrans.Rollback()
            Throw sqlExp
        Catch ex As Exception
            objTrans.Rollback()
            Throw ex
        Finally
            ' The connection is closed whether the method commits or fails. The bulk copy is then
            ' closed only if it was created.
            objConn.Close()
            If objBulkCopy IsNot Nothing Then objBulkCopy.Close()
        End Try
        Return blnResult

    End Function

    ''' <summary>
    ''' Rewrites the header row and then brings the child tables in line with the form. Products are
    ''' handled in one of three ways, chosen by WhichProducts and ClearGridPressed: delete all
    ''' links, replace them all, or apply only the grid's row changes. Shop links are always deleted
    ''' and re-inserted from ListOfSelectedShopId. Everything runs in one transaction with the same
    ''' rollback-and-rethrow handling as Add.
    ''' </summary>
    Public Function Update(ByVal ObjDiscount As Model.Discount) As Boolean
        Dim objConn As New SqlConnection(SQLHelper.CON_STR)
        Dim objTrans As SqlTransaction
        Dim strSql As String = ""
        Dim blnResult As Boolean = False
        Dim intDiscountID As Integer
        Dim intCounter As Integer
        Dim objBulkCopy As SqlBulkCopy
        objConn.Open()
        objTrans = objConn.BeginTransaction
        ' This first bulk copy has no transaction. Each branch that copies rows replaces it with a
        ' new instance bound to objTrans, and the Finally block closes whichever instance is
        ' current.
        objBulkCopy = New SqlBulkCopy(objConn)
        Try
            ' Unlike Add, the date columns are formatted with dd-MMM-yyyy only, so no time part
            ' goes into discount_start_date or discount_end_date. sort_order and discount_id are
            ' written as quoted literals and rely on SQL Server converting the text.
            strSql = "Update tblDefDiscounts set " & " discount_name = N'" & Replace(ObjDiscount.DiscountName, "'", "''") & "', " & _
            " discount_code = N'" & Replace(ObjDiscount.DiscountCode, "'", "''") & "', " & _
            " discount_start_date = Convert(datetime,'" & Format(ObjDiscount.Discountstartdate, "dd-MMM-yyyy") & "',108), " & _
            " discount_end_date =Convert(datetime,'" & Format(ObjDiscount.DiscountEndDate, "dd-MMM-yyyy") & "',108), " & _
            " discount_start_time = '" & Format(ObjDiscount.DiscountStartTime, "dd/MMM/yyyy hh:mm tt") & "', " & _
            " discount_end_time ='" & Format(ObjDiscount.DiscountEndTime, "dd/MMM/yyyy hh:mm tt") & "', " & _
            " sort_order = '" & ObjDiscount.SortOrder & "', " & _
            " Comments =N'" & Replace(ObjDiscount.Comments, "'", "''") & "' , " & _
            " discount= " & ObjDiscount.Discount & ", " & _
            " discount_type= '" & Replace(ObjDiscount.DiscountType, "'", "''") & "', " & _
            " charged_to = '" & Replace(ObjDiscount.ChargedTo, "'", "''") & "', " & _
            " discount_category ='" & IIf(ObjDiscount.DiscountCategory, 1, 0) & "', " & _
            " which_products= '" & Replace(ObjDiscount.WhichProducts, "'", "''") & "', " & _
            " which_shops = '" & Replace(ObjDiscount.WhichShops, "'", "''") & "', " & _
            " mkt_applicable_for  ='" & Replace(ObjDiscount.MktApplicableFor, "'", "''") & "' " & _
            " ,Is_All_Time=" & IIf(ObjDiscount.IsAllTime = True, 1, 0) & " , " & _
            " Is_All_Days=" & (IIf(ObjDiscount.IsAllDays = True, 1, 0)) & ", " & _
            " Days_of_Weeks='" & Replace(ObjDiscount.SelectedDaysIDs, "'", "''") & "' ," & _
            " discount_duration=" & ObjDiscount.DiscountDuration & "" & _
            " WHERE discount_id = '" & ObjDiscount.DiscountID & "'"
            ' The scalar result of the UPDATE is not used. The row is identified solely by
            ' DiscountID, and intDiscountID keeps that value for the shop inserts below.
            SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSql, Nothing)
            intDiscountID = ObjDiscount.DiscountID

            'Adding update Activity Log
            ObjDiscount.ActivityLog.SQLType = "UPDATE"
            ObjDiscount.ActivityLog.TableName = "tblDefDiscounts"
            ObjDiscount.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(ObjDiscount.ActivityLog, objTrans)
            'adding update activity log end

            'Discount Should Be Product
            If ObjDiscount.ChargedTo = EnumChargeToValue.Product Then
                'Discount Can Apply On All Products
                If ObjDiscount.WhichProducts = EnumOptionSelected.All.ToString Then
                    ' With all products chosen, the per-product rows are no longer needed, so
                    ' every link for this discount is removed and none are inserted.
                    strSql = "delete from tblDefDiscountProducts Where Discount_id  = '" & ObjDiscount.DiscountID & "'"
                    SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSql, Nothing)

                    'Discount Should be applied on SELECTED Product
                ElseIf ObjDiscount.WhichProducts = EnumOptionSelected.Selected.ToString AndAlso ObjDiscount.ClearGridPressed Then
                    ' This branch is reached only when ClearGridPressed is true, so the delete
                    ' always runs here. The grid is then treated as a full replacement and every
                    ' ticked row is re-inserted, as in Add.
                    If ObjDiscount.ClearGridPressed Then
                        strSql = "delete from tblDefDiscountProducts Where Discount_id  = '" & ObjDiscount.DiscountID & "'"
                        SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSql, Nothing)
                    End If

                    Dim tbNewAssociate As DataTable
                    tbNewAssociate = ObjDiscount.DtProducts.Clone

                    For Each Dr As DataRow In ObjDiscount.DtProducts.Rows
                        If Dr("SelectMe").ToString = "True" Then
                            tbNewAssociate.ImportRow(Dr)
                        End If
                    Next

                    ' Add tblDefDiscounts key
                    tbNewAssociate.Columns.Add("discount_id", GetType(Long), intDiscountID)

                    'Discount Charged on Products
                    If ObjDiscount.ChargedTo = EnumChargeToValue.Product Then
                        'Discount Should be applied on SELECTED Product
                        If ObjDiscount.WhichProducts = EnumOptionSelected.Selected.ToString Then
                            ' This bulk copy is a fresh instance bound to objTrans, so its rows
                            ' roll back with the rest of the update. It uses the same positional
                            ' mapping (5, 6, 10) as Add.
                            objBulkCopy = New SqlBulkCopy(objConn, SqlBulkCopyOptions.FireTriggers, objTrans)
                            objBulkCopy.DestinationTableName = "tblDefDiscountProducts"
                            objBulkCopy.ColumnMappings.Add(tbNewAssociate.Columns("discount_id").ColumnName, "discount_id")
                            objBulkCopy.ColumnMappings.Add(tbNewAssociate.Columns(5).ColumnName, "discount")
                            objBulkCopy.ColumnMappings.Add(tbNewAssociate.Columns(6).ColumnName, "discount_type")
                            objBulkCopy.ColumnMappings.Add(tbNewAssociate.Columns(10).ColumnName, "Product_Item_ID")
                            objBulkCopy.WriteToServer(tbNewAssociate)

                        End If
                    End If

                    'adding update Activity Log
                    ObjDiscount.ActivityLog.SQLType = "INSERT"
                    ObjDiscount.ActivityLog.TableName = "tblDefDiscountProducts"
                    ObjDiscount.ActivityLog.SQL = strSql
                    UtilityDAL.BuildSQLLog(ObjDiscount.ActivityLog, objTrans)

                ElseIf ObjDiscount.WhichProducts = EnumOptionSelected.Selected.ToString Then

                    ' This is the incremental path: the grid was edited but not cleared. Only rows
                    ' whose DataRowState is Added or Modified are acted on, and unchanged rows
                    ' keep their existing tblDefDiscountProducts records.
                    Dim tbAdded As DataTable
                    Dim tblAddedRows As DataTable
                    ' GetChanges returns Nothing when there are no rows in that state, which is
                    ' why the result is tested with IsNothing before use.
                    tbAdded = ObjDiscount.DtProducts.GetChanges(DataRowState.Added)
                    Dim strDeletedProductList As String = String.Empty
                    Dim tblModified As DataTable
                    tblAddedRows = ObjDiscount.DtProducts.Clone()
                    If Not IsNothing(tbAdded) Then
                        ' Here the discount_id expression column is added before the rows are
                        ' imported. It evaluates to DiscountID for every imported row, just as it
                        ' does in Add.
                        tblAddedRows.Columns.Add("discount_id", GetType(Long), ObjDiscount.DiscountID)
                        For Each Dr As DataRow In tbAdded.Rows
                            If Dr("SelectMe").ToString = "True" Then
                                tblAddedRows.ImportRow(Dr)
                            End If
                        Next
                        objBulkCopy = New SqlBulkCopy(objConn, SqlBulkCopyOptions.FireTriggers, objTrans)
                        objBulkCopy.DestinationTableName = "tblDefDiscountProducts"
                        objBulkCopy.ColumnMappings.Add(tblAddedRows.Columns("discount_id").ColumnName, "discount_id")
                        objBulkCopy.ColumnMappings.Add(tblAddedRows.Columns(5).ColumnName, "discount")
                        objBulkCopy.ColumnMappings.Add(tblAddedRows.Columns(6).ColumnName, "discount_type")
                        objBulkCopy.ColumnMappings.Add(tblAddedRows.Columns(10).ColumnName, "Product_Item_ID")
                        objBulkCopy.WriteToServer(tblAddedRows)

                    End If

                    ' Modified rows fall into three groups. Rows that were unticked and already
                    ' have a Discount Product ID are collected for deletion. Rows that are now
                    ' ticked but have no link yet are queued for insertion. All remaining rows are
                    ' updated in place.
                    tblModified = ObjDiscount.DtProducts.GetChanges(DataRowState.Modified)
                    strDeletedProductList = String.Empty
                    Dim tblAddedRowsFinal As DataTable

                    tblAddedRowsFinal = ObjDiscount.DtProducts.Clone()
                    tblAddedRowsFinal.Columns.Add("discount_id", GetType(Long), ObjDiscount.DiscountID)
                    If Not IsNothing(tblModified) Then
                        For Each Dr As DataRow In tblModified.Rows
                            ' An empty Discount Product ID means the row came from the RIGHT OUTER
                            ' JOIN in the product list without a matching link row, so it has no
                            ' record in tblDefDiscountProducts yet.
                            If Dr("SelectMe").ToString = "False" AndAlso Dr("Discount Product ID").ToString <> "" Then
                                strDeletedProductList = strDeletedProductList & "," & Dr("Discount Product ID").ToString
                            ElseIf Dr("SelectMe").ToString = "True" AndAlso Dr("Discount Product ID").ToString = "" Then
                                tblAddedRowsFinal.ImportRow(Dr)
                            Else
                                ' Only the discount id is concatenated into this text. The row
                                ' values are passed as parameters, and the command is enlisted in
                                ' objTrans so the updates roll back with the rest of the method.
                                strSql = "update tblDefDiscountProducts set " & " discount=@discount, " & _
                                " discount_type=@discount_type," & _
                                "Product_Item_ID=@product_item_id " & _
                                "  where " & " discount_id=" & ObjDiscount.DiscountID & " and discount_product_id=@discount_product_id"
                                Using objUpdateCmd As New SqlCommand(strSql, objConn, objTrans)
                                    objUpdateCmd.Parameters.AddWithValue("@discount", Dr("Discount"))
                                    objUpdateCmd.Parameters.AddWithValue("@discount_type", Dr("Discount Type"))
                                    objUpdateCmd.Parameters.AddWithValue("@product_item_id", Dr("Product Item Id"))
                                    objUpdateCmd.Parameters.AddWithValue("@discount_product_id", Dr("Discount Product ID"))
                                    objUpdateCmd.ExecuteScalar()
                                End Using
                            End If

                        Next

                        ' New links found among the modified rows are bulk-copied only when at
                        ' least one exists, which avoids creating a copy operation for an empty
                        ' table.
                        If Not IsNothing(tblAddedRowsFinal) Then
                            If tblAddedRowsFinal.Rows.Count > 0 Then

                                objBulkCopy = New SqlBulkCopy(objConn, SqlBulkCopyOptions.FireTriggers, objTrans)
                                objBulkCopy.DestinationTableName = "tblDefDiscountProducts"
                                objBulkCopy.ColumnMappings.Add(tblAddedRowsFinal.Columns("discount_id").ColumnName, "discount_id")
                                objBulkCopy.ColumnMappings.Add(tblAddedRowsFinal.Columns(5).ColumnName, "discount")
                                objBulkCopy.ColumnMappings.Add(tblAddedRowsFinal.Columns(6).ColumnName, "discount_type")
                                objBulkCopy.ColumnMappings.Add(tblAddedRowsFinal.Columns(10).ColumnName, "Product_Item_ID")
                                objBulkCopy.WriteToServer(tblAddedRowsFinal)
                            End If
                        End If
                    End If

                    If strDeletedProductList.Length > 0 Then
                        ' Each id was added with a leading comma, so ",12,15" becomes "12,15"
                        ' here. That text fills the IN list of the single delete below.
                        strDeletedProductList = Right(strDeletedProductList, strDeletedProductList.Length - 1)
                        strSql = "delete from tblDefDiscountProducts Where Discount_id=" & ObjDiscount.DiscountID & "  and discount_product_id in (" & strDeletedProductList & ")"
                        SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSql, Nothing)

                    End If

                End If

            End If
            ' All shop links for the discount are removed on every update. When WhichShops is All,
            ' none are added back.
            strSql = "delete from tblDefDiscountShops Where Discount_id = '" & ObjDiscount.DiscountID & "'"

            SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSql, Nothing)
            'adding update activity log
            ObjDiscount.ActivityLog.SQLType = "Delete"
            ObjDiscount.ActivityLog.TableName = "tblDefDiscountShops"
            ObjDiscount.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(ObjDiscount.ActivityLog, objTrans)
            'adding update activity log 

            Dim arrSelShopId() As String : arrSelShopId = Split(ObjDiscount.ListOfSelectedShopId, ",")
            'Discount should be applied on SELECTED Shops
            If ObjDiscount.WhichShops = EnumOptionSelected.Selected.ToString Then
                ' The loop starts at index 1, skipping the first element of the split. A list such
                ' as ",3,7" splits into an empty first entry followed by 3 and 7, and one insert
                ' plus one SQL log entry is written per id.
                For intCounter = 1 To arrSelShopId.Length - 1
                    strSql = "insert into tblDefDiscountShops (Discount_id, shop_id ) values ('" & intDiscountID & "','" & Replace(arrSelShopId(intCounter), "'", "''") & "')"
                    SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSql, Nothing)

                    'adding update activity log
                    ObjDiscount.ActivityLog.SQLType = "INSERT"
                    ObjDiscount.ActivityLog.TableName = "tblDefDiscountShops"
                    ObjDiscount.ActivityLog.SQL = strSql
                    UtilityDAL.BuildSQLLog(ObjDiscount.ActivityLog, objTrans)
                    'adding update activity log end
                Next
            End If

            'Adding update Activity Log
            ObjDiscount.ActivityLog.FormAction = "Update"
            ' The closing activity entry records the Update action against the existing
            ' DiscountID, after all child changes have been made.
            ObjDiscount.ActivityLog.LogRef = ObjDiscount.DiscountID
            ObjDiscount.ActivityLog.RefType = "Discount ID"
            UtilityDAL.BuildActivityLog(ObjDiscount.ActivityLog, objTrans)
            'adding update activity log end

            objTrans.Commit()
            blnResult = True

        Catch sqlExp As SqlException
            ' The rollback undoes the header update and every child delete, insert and update made
            ' so far, then rethrows to the caller.
            objTrans.Rollback()
            Throw sqlExp
        Catch ex As Exception
            objTrans.Rollback()
            Throw ex
        Finally
            objConn.Close()
            objBulkCopy.Close()
        End Try
        Return blnResult
    End Function

    ''' <summary>
    ''' Refuses to delete a discount that sales line items refer to. Otherwise it removes the shop
    ''' links, the product links and finally the header in one transaction, logging each delete. The
    ''' refusal is raised as an exception inside the Try, so it too causes a rollback and reaches
    ''' the caller.
    ''' </summary>
    Public Function Delete(ByVal ObjDiscount As Model.Discount) As Boolean
        Dim objConn As New SqlConnection(SQLHelper.CON_STR)
        Dim objTrans As SqlTransaction
        Dim strSql As String = ""
        Dim blnResult As Boolean = False
        Dim intResult As Integer
        objConn.Open()
        objTrans = objConn.BeginTransaction
        Try
            ' The count is read inside the transaction before anything is deleted, so a referenced
            ' discount is left untouched.
            strSql = "Select count(*) from  tblSalesLineItems where discount_ID='" & ObjDiscount.DiscountID & "'"
            intResult = 0
            intResult = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSql, Nothing)

            ' Any positive count stops the delete with a message for the user, and the Catch below
            ' rolls back the empty transaction.
            If intResult > 0 Then
                Throw New Exception("Dependent Discount Entry (of This Discount) also exist in Sale Line Items;so this entry can't be deleted")
            End If

            ' Child rows are deleted before the header row, so the header is always the last row
            ' removed.
            strSql = "delete from tblDefDiscountShops Where Discount_id = '" & ObjDiscount.DiscountID & "'"
            SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSql, Nothing)

            'adding update activity log
            ObjDiscount.ActivityLog.SQLType = "DELETE"
            ObjDiscount.ActivityLog.TableName = "tblDefDiscountShops"
            ObjDiscount.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(ObjDiscount.ActivityLog, objTrans)
            'adding update activity log end

            strSql = "delete from tblDefDiscountProducts Where Discount_id = '" & ObjDiscount.DiscountID & "'"
            SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSql, Nothing)

            'adding update activity log
            ObjDiscount.ActivityLog.SQLType = "DELETE"
            ObjDiscount.ActivityLog.TableName = "tblDefDiscountProducts"
            ObjDiscount.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(ObjDiscount.ActivityLog, objTrans)
            'adding update activity log end


            strSql = "delete from tblDefDiscounts Where Discount_id = '" & ObjDiscount.DiscountID & "'"
            ' The header is deleted last, after both child tables have been cleared for this
            ' discount.
            SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSql, Nothing)

            'adding update activity log
            ObjDiscount.ActivityLog.SQLType = "DELETE"
            ObjDiscount.ActivityLog.TableName = "tblDefDiscounts"
            ObjDiscount.ActivityLog.SQL = strSql
            UtilityDAL.BuildSQLLog(ObjDiscount.ActivityLog, objTrans)
            'adding update activity log end

            'Adding update Activity Log
            ObjDiscount.ActivityLog.FormAction = "Delete"
            ' The final activity entry is keyed by the deleted DiscountID and records the Delete
            ' action.
            ObjDiscount.ActivityLog.LogRef = ObjDiscount.DiscountID
            ObjDiscount.ActivityLog.RefType = "Discount ID"
            UtilityDAL.BuildActivityLog(ObjDiscount.ActivityLog, objTrans)
            'adding update activity log end

            objTrans.Commit()
            blnResult = True
        Catch sqlExp As SqlException
            objTrans.Rollback()
            Throw sqlExp
        Catch ex As Exception
            objTrans.Rollback()
            Throw ex
        Finally
            objConn.Close()
        End Try
        Return blnResult
    End Function

    ''' <summary>
    ''' Reports whether another invoice-level discount (charged_to = 2) overlaps this one's date
    ''' range on at least one shop. Rows with the same DiscountID are excluded, so an edited
    ''' discount does not clash with itself. Returns True at the first clash found and False when no
    ''' row qualifies.
    ''' </summary>
    Public Function ISMarketingDiscountExist(ByVal ObjDiscount As Model.Discount) As Boolean
        Dim strSql As String, dtrDisc As SqlDataReader
        Dim blnResult As Boolean
        Try
            ' The four BETWEEN tests cover every kind of overlap. For example, a new range of days
            ' 10 to 20 matches an existing 15 to 25 because the new end falls inside it, and an
            ' existing 12 to 14 matches through the third test. BETWEEN is inclusive, so ranges
            ' that only touch on one day also count.
            strSql = "SELECT discount_id [Discount ID], discount_start_date [Disc Start Date], discount_end_date [Disc End Date], which_products [Which Product], which_shops [Which Shop] " & _
                 "From tblDefDiscounts " & _
                 " WHERE ((Convert(Datetime,'" & Format(ObjDiscount.Discountstartdate, "dd-MMM-yyyy") & "',106) BETWEEN convert(datetime,discount_start_date,106) AND convert(datetime,discount_end_date,106)) OR " & _
                 "(convert(datetime,'" & Format(ObjDiscount.DiscountEndDate, "dd-MMM-yyyy") & "',106) BETWEEN convert(datetime,discount_start_date,106) AND convert(datetime,discount_end_date,106)) OR " & _
                 "(convert(Datetime,discount_start_date,106) BETWEEN convert(DateTime,'" & Format(ObjDiscount.Discountstartdate, "dd-MMM-yyyy") & "',106) AND  Convert(DateTime,'" & Format(ObjDiscount.DiscountEndDate, "dd-MMM-yyyy") & "',106)) OR " & _
                 "(convert(DateTime,discount_end_date,106) BETWEEN Convert(DateTime,'" & Format(ObjDiscount.Discountstartdate, "dd-MMM-yyyy") & "',106) AND Convert(DateTime,'" & Format(ObjDiscount.DiscountEndDate, "dd-MMM-yyyy") & "',106)))   " & _
                 "and charged_to = " & EnumChargeToValue.Invoice & " and discount_id <> " & ObjDiscount.DiscountID

            ' The reader is opened from the connection string, and the Using block disposes it,
            ' including on the early returns inside the loop.
            dtrDisc = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql, Nothing)
            Using dtrDisc
                Dim Value As Integer = 0
                If dtrDisc.HasRows Then
                    Do While dtrDisc.Read

                        'Discount Apply On All Shop
                        If ObjDiscount.WhichShops = EnumOptionSelected.All.ToString Then
                            blnResult = True
                            Return blnResult

                            'Discount Apply On Selected Shop
                        ElseIf ObjDiscount.WhichShops = EnumOptionSelected.Selected.ToString And dtrDisc("Which Shop").ToString = EnumOptionSelected.All.ToString Then
                            blnResult = True
                            Return blnResult

                            'Discount Apply On Selected Shop
                        ElseIf ObjDiscount.WhichShops = EnumOptionSelected.Selected.ToString And dtrDisc("Which Shop").ToString = EnumOptionSelected.Selected.ToString Then

                            ' When both sides list their own shops, funShopFound checks whether
                            ' the other discount has a link to any id in ListOfSelectedShopId.
                            If funShopFound(ObjDiscount, dtrDisc("Discount ID")) Then
                                blnResult = True
                                Return blnResult
                            End If
                        End If
                    Loop
                End If
            End Using

            ' This is reached only when every overlapping row was examined without a clash, or
            ' when there were no overlapping rows.
            blnResult = False
        Catch ex As Exception
            Throw ex
        End Try
        Return blnResult

    End Function

    ''' <summary>
    ''' Reports whether another product-level discount (charged_to = 1) overlaps in dates and shares
    ''' at least one shop and one product. Each overlapping row is tested against the combinations
    ''' of All and Selected for shops and products on both sides. A clash is confirmed directly
    ''' where one side covers everything, and otherwise through funProductFound and funShopFound.
    ''' </summary>
    Public Function ISProductDiscountExist(ByVal ObjDiscount As Model.Discount) As Boolean
        Dim strSql As String, dtrDisc As SqlDataReader
        Dim blnResult As Boolean
        Dim blnProductFound As Boolean = False
        Dim blnShopFound As Boolean = False
        Try
            ' This uses the same four-way date overlap test as ISMarketingDiscountExist, filtered
            ' to product-level discounts and excluding this discount's own id.
            strSql = "SELECT discount_id [Discount ID], discount_start_date [Disc Start Date], discount_end_date [Disc End Date], which_products [Which Product], which_shops [Which Shop] " & _
                 "From tblDefDiscounts " & _
                 " WHERE ((Convert(Datetime,'" & Format(ObjDiscount.Discountstartdate, "dd-MMM-yyyy") & "',106) BETWEEN convert(datetime,discount_start_date,106) AND convert(datetime,discount_end_date,106)) OR " & _
                 "(convert(datetime,'" & Format(ObjDiscount.DiscountEndDate, "dd-MMM-yyyy") & "',106) BETWEEN convert(datetime,discount_start_date,106) AND convert(datetime,discount_end_date,106)) OR " & _
                 "(convert(Datetime,discount_start_date,106) BETWEEN convert(DateTime,'" & Format(ObjDiscount.Discountstartdate, "dd-MMM-yyyy") & "',106) AND  Convert(DateTime,'" & Format(ObjDiscount.DiscountEndDate, "dd-MMM-yyyy") & "',106)) OR " & _
                 "(convert(DateTime,discount_end_date,106) BETWEEN Convert(DateTime,'" & Format(ObjDiscount.Discountstartdate, "dd-MMM-yyyy") & "',106) AND Convert(DateTime,'" & Format(ObjDiscount.DiscountEndDate, "dd-MMM-yyyy") & "',106)))   " & _
                 "and charged_to = " & EnumChargeToValue.Product & " and discount_id <> " & ObjDiscount.DiscountID


            dtrDisc = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql, Nothing)
            Using dtrDisc
                Dim Value As Integer = 0
                If dtrDisc.HasRows Then
                    Do While dtrDisc.Read

                        ' These cases need no table lookups: one side covers all shops and all
                        ' products, or one side covers all shops while the other covers all
                        ' products. In each case every product and shop pairing is shared. VB's
                        ' And and Or evaluate every operand here, with no short-circuiting.
                        If (ObjDiscount.WhichShops = EnumOptionSelected.All.ToString And ObjDiscount.WhichProducts = EnumOptionSelected.All.ToString) Or _
                           (dtrDisc("Which Shop").ToString = EnumOptionSelected.All.ToString And dtrDisc("Which Product").ToString = EnumOptionSelected.All.ToString) Or _
                           (ObjDiscount.WhichShops = EnumOptionSelected.Selected.ToString And ObjDiscount.WhichProducts = EnumOptionSelected.All.ToString And dtrDisc("Which Shop").ToString = EnumOptionSelected.All.ToString And dtrDisc("Which Product").ToString = EnumOptionSelected.Selected.ToString) Or _
                           (ObjDiscount.WhichShops = EnumOptionSelected.All.ToString And ObjDiscount.WhichProducts = EnumOptionSelected.Selected.ToString And dtrDisc("Which Shop").ToString = EnumOptionSelected.Selected.ToString And dtrDisc("Which Product").ToString = EnumOptionSelected.All.ToString) Then
                            blnResult = True
                            Return blnResult
                        End If

                        'Discount Apply On Selected Product
                        If (ObjDiscount.WhichProducts = EnumOptionSelected.Selected.ToString And ObjDiscount.WhichShops = EnumOptionSelected.All.ToString And dtrDisc("Which Shop").ToString = EnumOptionSelected.All.ToString And dtrDisc("Which Product").ToString = EnumOptionSelected.Selected.ToString) Or _
                           (ObjDiscount.WhichProducts = EnumOptionSelected.Selected.ToString And ObjDiscount.WhichShops = EnumOptionSelected.All.ToString And dtrDisc("Which Shop").ToString = EnumOptionSelected.Selected.ToString And dtrDisc("Which Product").ToString = EnumOptionSelected.Selected.ToString) Or _
                           (ObjDiscount.WhichProducts = EnumOptionSelected.Selected.ToString And ObjDiscount.WhichShops = EnumOptionSelected.Selected.ToString And dtrDisc("Which Shop").ToString = EnumOptionSelected.All.ToString And dtrDisc("Which Product").ToString = EnumOptionSelected.Selected.ToString) Then

                            ' In these cases the shop sets are known to intersect, because at
                            ' least one side covers all shops, so only a shared product has to be
                            ' shown.
                            If funProductFound(ObjDiscount, dtrDisc("Discount ID")) Then
                                blnResult = True
                                Return blnResult
                            End If
                        End If

                        'Discount Apply On Selected Shop
                        If (ObjDiscount.WhichProducts = EnumOptionSelected.All.ToString And ObjDiscount.WhichShops = EnumOptionSelected.Selected.ToString And dtrDisc("Which Shop").ToString = EnumOptionSelected.Selected.ToString And dtrDisc("Which Product").ToString = EnumOptionSelected.All.ToString) Or _
                           (ObjDiscount.WhichProducts = EnumOptionSelected.All.ToString And ObjDiscount.WhichShops = EnumOptionSelected.Selected.ToString And dtrDisc("Which Shop").ToString = EnumOptionSelected.Selected.ToString And dtrDisc("Which Product").ToString = EnumOptionSelected.Selected.ToString) Or _
                           (ObjDiscount.WhichProducts = EnumOptionSelected.Selected.ToString And ObjDiscount.WhichShops = EnumOptionSelected.Selected.ToString And dtrDisc("Which Shop").ToString = EnumOptionSelected.Selected.ToString And dtrDisc("Which Product").ToString = EnumOptionSelected.All.ToString) Then

                            ' In these cases the product sets are known to intersect, because at
                            ' least one side covers all products, so only a shared shop has to be
                            ' shown.
                            If funShopFound(ObjDiscount, dtrDisc("Discount ID")) Then
                                blnResult = True
                                Return blnResult
                            End If
                        End If

                        ' When both discounts select both shops and products, a clash needs a
                        ' shared product and a shared shop together. Either check alone returning
                        ' True is not enough.
                        If ObjDiscount.WhichProducts = EnumOptionSelected.Selected.ToString And ObjDiscount.WhichShops = EnumOptionSelected.Selected.ToString And dtrDisc("Which Shop").ToString = EnumOptionSelected.Selected.ToString And dtrDisc("Which Product").ToString = EnumOptionSelected.Selected.ToString Then
                            If funProductFound(ObjDiscount, dtrDisc("Discount ID")) Then
                                blnProductFound = True
                            Else
                                blnProductFound = False
                            End If

                            If funShopFound(ObjDiscount, dtrDisc("Discount ID")) Then
                                If blnProductFound = True Then
                                    blnResult = True
                                    Return blnResult
                                End If
                            End If
                        End If
                    Loop
                End If
            End Using

            ' False is returned only after all overlapping rows have failed every case.
            blnResult = False
        Catch ex As Exception
            Throw ex
        End Try
        Return blnResult
    End Function

    ''' <summary>
    ''' Lists every shop with a Checked column preset to 1, so all shops start ticked in the grid.
    ''' The column order (Checked, Shop Id, Shop Code, Shop Name) is what Add relies on when it
    ''' reads positions 0 and 1.
    ''' </summary>
    Public Function GetShopList() As DataTable
        Dim strSql As String = ""
        Dim dtaAdapter As SqlDataAdapter
        Try
            ' Rows are sorted by sort_order and then by name, so the grid shows shops in their
            ' configured order.
            strSql = "SELECT convert(bit,1) as Checked, shop_id as [Shop Id],Shop_Code as [Shop Code],shop_name as [Shop Name] FROM tblDefShops ORDER BY sort_order, shop_name"
            dtaAdapter = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            Dim table As New DataTable("ShopList")
            dtaAdapter.Fill(table)
            Return table

        Catch sqlExp As SqlException
            Throw sqlExp
        Catch ex As Exception
            Throw ex
        Finally
            dtaAdapter = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns every priced product item together with any discount already set on it for
    ''' pvDiscountID. Items without a link get Discount 0, Discount Type '---Select---' and an empty
    ''' Discount Product ID. SelectMe starts as 1 for every row. The column order defines the
    ''' positions 5, 6 and 10 that the bulk copies map.
    ''' </summary>
    Public Function GetProductList(ByVal pvDiscountID As Integer, Optional ByVal DiscType As String = "---Select---", Optional ByVal DiscValue As Long = 0, Optional ByVal WhereClause As String = "") As DataTable
        Dim strSql As String = ""
        Dim dtaAdapter As SqlDataAdapter
        Dim strWhereClause As String = ""
        Try

            ' The caller passes only the condition, and the WHERE keyword is added here. An empty
            ' string leaves the inner product query unfiltered.
            If WhereClause.Length > 0 Then strWhereClause = " Where " & WhereClause

            ' The inner query lists product items that have a price row, and the RIGHT OUTER JOIN
            ' keeps all of them whether or not they are linked to this discount. DISTINCT removes
            ' duplicates that can arise when an item has more than one price row.
            strSql = "Select DISTINCT	ProductBasicInfo.Line_item AS [Line Item], CONVERT(bit, 1) AS SelectMe,  ProductBasicInfo.Product_ID AS [Product ID],  ProductBasicInfo.Product_number AS [Product Number],ProductBasicInfo.Item_name AS [Product Name],  ISNULL(ProductDiscountInfo.discount,0) AS Discount,  " & _
                      "isNull(ProductDiscountInfo.discount_type,  '---Select---') AS [Discount Type], ProductDiscountInfo.Product_Item_ID AS  [Select Product ItemID],  ProductBasicInfo.[size] AS [size], " & _
                      "ProductBasicInfo.combinition AS   Combination, ProductBasicInfo.Product_Item_ID AS [Product Item Id], '' AS [Action],    ProductDiscountInfo.discount_product_id AS [Discount Product ID] " & _
                      "FROM   (SELECT  tblDefDiscountProducts.discount_product_id, tblDefDiscountProducts.discount_id,  tblProductItem.Product_ID,  tblDefDiscountProducts.discount,  " & _
                      "tblDefDiscountProducts.discount_type, tblDefDiscountProducts.Product_Item_ID  FROM tblDefDiscountProducts INNER JOIN  tblProductItem  ON tblDefDiscountProducts.Product_Item_ID = tblProductItem.Product_Item_ID   WHERE  " & _
                      "tblDefDiscountProducts.Discount_id =" & pvDiscountID & ")  ProductDiscountInfo RIGHT OUTER JOIN   " & _
                      "(SELECT     dbo.tblDefLineItems.field_code AS Line_item, dbo.tblDefProducts.Product_number,dbo.tblDefProducts.Item_Name,  dbo.tblProductItem.Product_Item_ID, dbo.tblProductItem.Product_ID,   " & _
                      "dbo.tblDefSizes.field_name AS size, tblDefCombinitions.field_name AS combinition  FROM         dbo.tblDefLineItems INNER JOIN  dbo.tblDefProducts ON dbo.tblDefLineItems.line_item_id = " & _
                       "dbo.tblDefProducts.line_item_id   INNER JOIN dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID   " & _
                      "INNER JOIN dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id INNER JOIN  dbo.tblDefCombinitions  " & _
                      "ON dbo.tblProductItem.Combinition_id =dbo.tblDefCombinitions.Combinition_id INNER JOIN  dbo.tblDefProductPrice " & _
                      "ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " & strWhereClause & ")  ProductBasicInfo ON  " & _
                      "ProductDiscountInfo.Product_Item_ID = ProductBasicInfo.Product_Item_ID   ORDER BY ProductBasicInfo.Line_item, ProductBasicInfo.Product_number, ProductBasicInfo.[size],    ProductBasicInfo.combinition"
            ' The adapter opens and closes its own connection during Fill.
            dtaAdapter = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            Dim table As New DataTable("ProductList")
            dtaAdapter.Fill(table)
            Return table

        Catch sqlExp As SqlException
            Throw sqlExp
        Catch ex As Exception
            Throw ex
        Finally
            dtaAdapter = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Lists every discount header with its type name taken from the cboDiscountType lookup.
    ''' Because this is an INNER JOIN, a discount whose type has no entry in that lookup is left
    ''' out.
    ''' </summary>
    Public Function GetAll() As DataTable
        Dim strSql As String = ""
        Dim dtaAdapter As SqlDataAdapter
        Try

            ' The CASE maps charged_to 1 to 'Product' and any other value to 'Invoice', matching
            ' EnumChargeToValue. discount_category is converted to bit so it reads as a Boolean in
            ' the CS column.
            strSql = "SELECT     dbo.tblDefDiscounts.discount_id AS [Discount ID], dbo.tblDefDiscounts.discount_name AS [Discount Name], " & _
                     " dbo.tblDefDiscounts.discount_code AS [Discount Code], dbo.tblDefDiscounts.discount_start_date AS [Start Date],  " & _
                     " dbo.tblDefDiscounts.discount_end_date AS [End Date], dbo.tblDefDiscounts.sort_order AS [Sort Order],  " & _
                     " dbo.tblDefDiscounts.comments AS Comments, dbo.tblDefDiscounts.discount_type AS [Discount Type ID],  " & _
                     " dbo.cboTableCollection.ENGL_US AS [Discount Type], CASE charged_to WHEN 1 THEN 'Product' ELSE 'Invoice' END AS [Charge To],  " & _
                     " dbo.tblDefDiscounts.discount AS Discount, convert(bit,dbo.tblDefDiscounts.discount_category) AS [CS], " & _
                     "  dbo.tblDefDiscounts.which_products AS [Products], dbo.tblDefDiscounts.which_shops AS [Shops],  " & _
                     " dbo.tblDefDiscounts.mkt_applicable_for AS [Marketing Applicable],dbo.tblDefDiscounts.Is_All_Time AS [All Time], " & _
                     " dbo.tblDefDiscounts.discount_start_time AS [Start Time],  dbo.tblDefDiscounts.discount_end_time AS [End time], " & _
                     " dbo.tblDefDiscounts.Is_All_Days AS [All Days], dbo.tblDefDiscounts.Days_of_Weeks AS [Days of Weeks],  " & _
                     " dbo.tblDefDiscounts.discount_duration AS [Value] " & _
                     " FROM         dbo.tblDefDiscounts INNER JOIN  dbo.cboTableCollection ON dbo.tblDefDiscounts.discount_type = dbo.cboTableCollection.CboID " & _
                     " WHERE     (dbo.cboTableCollection.CboTableName = 'cboDiscountType')"

            dtaAdapter = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            Dim table As New DataTable("DiscountMaster")
            dtaAdapter.Fill(table)
            Return table

        Catch sqlExp As SqlException
            Throw sqlExp
        Catch ex As Exception
            Throw ex
        Finally
            dtaAdapter = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns only the products already linked to pvDiscountID, because the outer join here is an
    ''' INNER JOIN. The column layout is the same as GetProductList, so the same positions apply.
    ''' Unlike GetProductList, there is no join to tblDefProductPrice.
    ''' </summary>
    Public Function GetEnteredProductList(ByVal pvDiscountID As Integer, Optional ByVal DiscType As String = "---Select---", Optional ByVal DiscValue As Long = 0, Optional ByVal WhereClause As String = "") As DataTable
        Dim strSql As String = ""
        Dim dtaAdapter As SqlDataAdapter
        Dim strWhereClause As String = ""
        Try

            ' WhereClause is appended exactly as given, so the caller must include its own WHERE
            ' keyword. An empty string leaves the inner query unfiltered.
            strSql = "Select DISTINCT	ProductBasicInfo.Line_item AS [Line Item], CONVERT(bit, 1) AS SelectMe,  ProductBasicInfo.Product_ID AS [Product ID],  ProductBasicInfo.Product_number AS [Product Number], ProductBasicInfo.Item_Name AS [Product Name],  ISNULL(ProductDiscountInfo.discount,0) AS Discount,  " & _
                      "isNull(ProductDiscountInfo.discount_type,  '---Select---') AS [Discount Type], ProductDiscountInfo.Product_Item_ID AS  [Select Product ItemID],  ProductBasicInfo.[size] AS [size], " & _
                      "ProductBasicInfo.combinition AS   Combination, ProductBasicInfo.Product_Item_ID AS [Product Item Id], '' AS [Action],    ProductDiscountInfo.discount_product_id AS [Discount Product ID] " & _
                      "FROM   (SELECT  tblDefDiscountProducts.discount_product_id, tblDefDiscountProducts.discount_id,  tblProductItem.Product_ID,  tblDefDiscountProducts.discount,  " & _
                      "tblDefDiscountProducts.discount_type, tblDefDiscountProducts.Product_Item_ID  FROM tblDefDiscountProducts INNER JOIN  tblProductItem  ON tblDefDiscountProducts.Product_Item_ID = tblProductItem.Product_Item_ID   WHERE  " & _
                      "tblDefDiscountProducts.Discount_id =" & pvDiscountID & ")  ProductDiscountInfo INNER JOIN   " & _
                      "(SELECT     dbo.tblDefLineItems.field_code AS Line_item, dbo.tblDefProducts.Product_number,dbo.tblDefProducts.Item_Name,  dbo.tblProductItem.Product_Item_ID, dbo.tblProductItem.Product_ID,   " & _
                      "dbo.tblDefSizes.field_name AS size, tblDefCombinitions.field_name AS combinition  FROM         dbo.tblDefLineItems INNER JOIN  dbo.tblDefProducts ON dbo.tblDefLineItems.line_item_id = " & _
                       "dbo.tblDefProducts.line_item_id   INNER JOIN dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID   " & _
                      "INNER JOIN dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id INNER JOIN  dbo.tblDefCombinitions  " & _
                      "ON dbo.tblProductItem.Combinition_id =dbo.tblDefCombinitions.Combinition_id " & WhereClause & ")  ProductBasicInfo ON  " & _
                      "ProductDiscountInfo.Product_Item_ID = ProductBasicInfo.Product_Item_ID   ORDER BY ProductBasicInfo.Line_item, ProductBasicInfo.Product_number, ProductBasicInfo.[size],    ProductBasicInfo.combinition"
            dtaAdapter = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            Dim table As New DataTable("ProductList")
            dtaAdapter.Fill(table)
            Return table

        Catch sqlExp As SqlException
            Throw sqlExp
        Catch ex As Exception
            Throw ex
        Finally
            dtaAdapter = Nothing
        End Try
    End Function

    ''' <summary>
    ''' This builds the same query as GetProductList, but WhereClause is appended as given, so the
    ''' caller supplies WHERE. It runs on an explicitly opened connection with a longer command
    ''' timeout.
    ''' </summary>
    Public Function GetProductListToAppend(ByVal pvDiscountID As Integer, Optional ByVal DiscType As String = "---Select---", Optional ByVal DiscValue As Long = 0, Optional ByVal WhereClause As String = "") As DataTable
        Dim strSql As String = "", objCmd As New SqlCommand
        Dim objConnection As New SqlConnection(SQLHelper.CON_STR)
        Dim dtaAdapter As SqlDataAdapter
        Try

            strSql = "Select DISTINCT	ProductBasicInfo.Line_item AS [Line Item], CONVERT(bit, 1) AS SelectMe,  ProductBasicInfo.Product_ID AS [Product ID],  ProductBasicInfo.Product_number AS [Product Number], ProductBasicInfo.Item_Name AS [Product Name],  ISNULL(ProductDiscountInfo.discount,0) AS Discount,  " & _
                     "isNull(ProductDiscountInfo.discount_type,  '---Select---') AS [Discount Type], ProductDiscountInfo.Product_Item_ID AS  [Select Product ItemID],  ProductBasicInfo.[size] AS [size], " & _
                     "ProductBasicInfo.combinition AS   Combination, ProductBasicInfo.Product_Item_ID AS [Product Item Id], '' AS [Action],    ProductDiscountInfo.discount_product_id AS [Discount Product ID] " & _
                     "FROM   (SELECT  tblDefDiscountProducts.discount_product_id, tblDefDiscountProducts.discount_id,  tblProductItem.Product_ID,  tblDefDiscountProducts.discount,  " & _
                     "tblDefDiscountProducts.discount_type, tblDefDiscountProducts.Product_Item_ID  FROM tblDefDiscountProducts INNER JOIN  tblProductItem  ON tblDefDiscountProducts.Product_Item_ID = tblProductItem.Product_Item_ID   WHERE  " & _
                     "tblDefDiscountProducts.Discount_id =" & pvDiscountID & ")  ProductDiscountInfo RIGHT OUTER JOIN   " & _
                     "(SELECT     dbo.tblDefLineItems.field_code AS Line_item, dbo.tblDefProducts.Product_number,dbo.tblDefProducts.Item_Name,  dbo.tblProductItem.Product_Item_ID, dbo.tblProductItem.Product_ID,   " & _
                     "dbo.tblDefSizes.field_name AS size, tblDefCombinitions.field_name AS combinition  FROM         dbo.tblDefLineItems INNER JOIN  dbo.tblDefProducts ON dbo.tblDefLineItems.line_item_id = " & _
                      "dbo.tblDefProducts.line_item_id   INNER JOIN dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID   " & _
                     "INNER JOIN dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id INNER JOIN  dbo.tblDefCombinitions  " & _
                     "ON dbo.tblProductItem.Combinition_id =dbo.tblDefCombinitions.Combinition_id  " & _
                     "INNER JOIN dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " & WhereClause & ")  ProductBasicInfo ON  " & _
                     "ProductDiscountInfo.Product_Item_ID = ProductBasicInfo.Product_Item_ID   ORDER BY ProductBasicInfo.Line_item, ProductBasicInfo.Product_number, ProductBasicInfo.[size],    ProductBasicInfo.combinition"


            objConnection.Open()
            objCmd.Connection = objConnection
            ' The command timeout is 1800 seconds, thirty minutes, allowing the unfiltered join
            ' over all priced items to run far longer than the default.
            objCmd.CommandTimeout = 1800
            objCmd.CommandText = strSql
            dtaAdapter = New SqlDataAdapter
            dtaAdapter.SelectCommand = objCmd
            Dim table As New DataTable("ProductList")
            dtaAdapter.Fill(table)
            Return table

        Catch sqlExp As SqlException
            Throw sqlExp
        Catch ex As Exception
            Throw ex
        Finally
            dtaAdapter = Nothing
            ' The connection is closed in Finally, so it is released on both the success and the
            ' error path.
            objConnection.Close()
            objConnection = Nothing

        End Try
    End Function

    ''' <summary>
    ''' Returns the shop ids linked to this discount. The INNER JOIN on tblDefShops leaves out links
    ''' whose shop no longer exists.
    ''' </summary>
    Public Function GetSelectedShopList(ByVal ObjDiscount As Discount) As DataTable

        Try
            Dim strSql As String = "SELECT tblDefShops.shop_id " & _
            " FROM tblDefDiscountShops INNER JOIN tblDefShops ON tblDefDiscountShops.shop_id = tblDefShops.shop_id " & _
            " Where (tblDefDiscountShops.discount_id = " & ObjDiscount.DiscountID & ")"
            Dim dta As New System.Data.SqlClient.SqlDataAdapter(strSql, SQLHelper.CON_STR)
            Dim tbl As New DataTable("SelectedShopList")
            dta.Fill(tbl)
            Return tbl
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Returns the raw product links for this discount: item id, discount value and discount type,
    ''' with no product details joined.
    ''' </summary>
    Public Function GetSelectedProductList(ByVal ObjDiscount As Discount) As DataTable
        Try
            Dim strSql As String = "SELECT tblDefDiscountProducts.Product_Item_ID,tblDefDiscountProducts.discount,tblDefDiscountProducts.discount_type FROM tblDefDiscountProducts " & _
           " Where tblDefDiscountProducts.discount_id= " & ObjDiscount.DiscountID & ""
            Dim dta As New System.Data.SqlClient.SqlDataAdapter(strSql, SQLHelper.CON_STR)
            Dim tbl As New DataTable("SelectedProductList")
            dta.Fill(tbl)
            Return tbl
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Lists the week days from the week_days lookup, with a Select column preset to 0 so no day
    ''' starts ticked. The day name comes from the column named by
    ''' Utility.Utility.gstrSystemLanguage, so that value must be a column of cboTableCollection.
    ''' </summary>
    Public Function GetDaysList() As DataTable
        Dim strSql As String = ""
        Dim dtaAdapter As SqlDataAdapter
        Try
            ' The rows are ordered by CboID, so the day order follows the lookup ids.
            strSql = "SELECT  convert(bit,0) as [Select],CboID as ID," & Utility.Utility.gstrSystemLanguage & "  AS [Day] " & _
                     " FROM   cboTableCollection where cboTableName = 'week_days' ORDER BY  cboid"

            dtaAdapter = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            Dim table As New DataTable("DayList")
            dtaAdapter.Fill(table)
            Return table

        Catch sqlExp As SqlException
            Throw sqlExp
        Catch ex As Exception
            Throw ex
        Finally
            dtaAdapter = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns True when discount lngDiscountID has a link to at least one shop id in
    ''' ListOfSelectedShopId. It opens and closes its own connection outside any transaction.
    ''' </summary>
    Private Function funShopFound(ByVal Objdiscount As Model.Discount, ByVal lngDiscountID As Long) As Boolean
        Dim strSql As String
        Try
            strSql = "SELECT tblDefDiscounts.discount_id, discount_start_date, discount_end_date, which_products, which_shops " & _
            " FROM tblDefDiscounts INNER JOIN " & _
            " tblDefDiscountShops ON tblDefDiscounts.discount_id = tblDefDiscountShops.discount_id " & _
            " WHERE " & _
            " tblDefDiscounts.discount_id = " & lngDiscountID & _
            "  and tblDefDiscountshops.shop_id in ("

            Using objShopConn As New SqlConnection(SQLHelper.CON_STR)
                Using objShopCmd As New SqlCommand()
                    Dim lstShopParams As New List(Of String)
                    ' Each non-blank id from the comma list becomes its own parameter (@shop0,
                    ' @shop1 and so on), and the parameter names are joined into the IN list.
                    ' Empty entries, such as the one before a leading comma, are skipped.
                    For Each strShopId As String In Split(Objdiscount.ListOfSelectedShopId, ",")
                        If strShopId IsNot Nothing AndAlso strShopId.Trim <> "" Then
                            Dim strParamName As String = "@shop" & lstShopParams.Count
                            lstShopParams.Add(strParamName)
                            objShopCmd.Parameters.AddWithValue(strParamName, strShopId.Trim)
                        End If
                    Next
                    ' If no ids remain, the literal 0 is used so the IN list is still valid SQL.
                    ' The result is then True only if that discount has a link whose shop_id is 0.
                    If lstShopParams.Count = 0 Then lstShopParams.Add("0")
                    strSql = strSql & String.Join(",", lstShopParams) & ")"

                    objShopCmd.Connection = objShopConn
                    objShopCmd.CommandType = CommandType.Text
                    objShopCmd.CommandText = strSql
                    objShopConn.Open()
                    ' Only the presence of rows matters. HasRows answers that without reading any
                    ' of them.
                    Using dtrDiscProducts As SqlDataReader = objShopCmd.ExecuteReader()
                        If dtrDiscProducts.HasRows Then
                            Return True
                        Else
                            Return False
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns True when discount lngDiscountID is linked to a product item that is ticked in this
    ''' discount's DtProducts. It loads the other discount's links into memory and probes whichever
    ''' table is larger using Rows.Find.
    ''' </summary>
    Private Function funProductFound(ByVal objdiscount As Model.Discount, ByVal lngDiscountID As Long) As Boolean
        Dim dtblProducts As DataTable, strSql As String
        Try
            strSql = "SELECT tblDefDiscounts.discount_id, discount_start_date, discount_end_date, " & _
            "which_products, which_shops, tblDefDiscountProducts.Product_Item_ID " & _
            " FROM tblDefDiscounts INNER JOIN " & _
            " tblDefDiscountProducts ON tblDefDiscounts.discount_id = tblDefDiscountProducts.discount_id " & _
            " WHERE " & _
            " tblDefDiscounts.discount_id = " & lngDiscountID & ""

            Dim dta As New System.Data.SqlClient.SqlDataAdapter(strSql, SQLHelper.CON_STR)
            dtblProducts = New DataTable

            dta.Fill(dtblProducts)

            Dim dr As DataRow
            ' The smaller table is looped over while the larger is probed. When the counts are
            ' equal, the Else branch is used.
            If objdiscount.DtProducts.Rows.Count > dtblProducts.Rows.Count Then
                'Product Table consatraint in case of more data in main table then discount product table
                If objdiscount.DtProducts.Constraints.Count < 1 Then
                    ' Rows.Find needs a primary key. Passing True makes the UniqueConstraint set
                    ' Product Item Id as the key. Because this is added to the caller's DtProducts
                    ' and kept there, it is skipped when the table already has any constraint.
                    Dim prtConstraint As New Data.UniqueConstraint("ProditemID", objdiscount.DtProducts.Columns("Product Item Id"), True)
                    objdiscount.DtProducts.Constraints.Add(prtConstraint)
                End If
                For intCounter As Long = 0 To dtblProducts.Rows.Count - 1
                    ' Each linked item id is looked up in the grid. A hit counts only when that
                    ' grid row's SelectMe reads "True".
                    dr = objdiscount.DtProducts.Rows.Find(dtblProducts.Rows(intCounter)("Product_Item_ID").ToString)
                    If Not IsNothing(dr) AndAlso dr("SelectMe").ToString = "True" Then
                        Return True
                    End If
                Next
            Else
                'discount product constarint in case if more data in discount product table then main table
                If dtblProducts.Constraints.Count < 1 Then
                    Dim prtConstraint As New Data.UniqueConstraint("ProditemID", dtblProducts.Columns("Product_Item_ID"), True)
                    dtblProducts.Constraints.Add(prtConstraint)
                End If

                ' In this branch the in-memory copy of the other discount's links is keyed on
                ' Product_Item_ID, and every grid row is looked up in it. The SelectMe test is
                ' again applied to the grid row.
                For intCounter As Long = 0 To objdiscount.DtProducts.Rows.Count - 1
                    dr = dtblProducts.Rows.Find(objdiscount.DtProducts.Rows(intCounter)("Product Item Id").ToString)
                    If Not IsNothing(dr) AndAlso objdiscount.DtProducts.Rows(intCounter)("SelectMe").ToString = "True" Then
                        Return True
                    End If
                Next
            End If

            ' This is reached only when no linked item matched a ticked grid row, including when
            ' the other discount has no product links at all.
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
