' Stores, checks and lists line-item definitions in tblDefLineItems through SQL text built by
' string concatenation. The validation methods never return False: they either return True or
' throw an exception carrying one of the gstrMsg messages. Add, Update and Deleted each open their
' own connection and transaction. They run every statement on that transaction, record each
' statement with UtilityDAL.BuildSQLLog, finish with UtilityDAL.BuildActivityLog, then commit, or
' roll back on any exception. Add creates a default size row and a default combination row, both
' with sort_order 999; IsValidateForDelete ignores these rows and Deleted removes them. GetAll
' joins the shop's configured id list with this computer's POS id list from GetPOSBaseLineItemIDs,
' and ToIDList normalises the result before it goes into an IN clause.
#Region "Imports"

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Model
Imports Utility
#End Region

''' <summary>
''' Holds no connection between calls; each method opens its own, either through SQLHelper.CON_STR
''' or a new SqlConnection.
''' </summary>
Public Class LineItemDAL

#Region " Validate "

    ''' <summary>
    ''' Name clashes are checked before product-code clashes, so an item that duplicates both gets
    ''' the duplicate-name message. Each query excludes the item's own line_item_id, so re-saving an
    ''' unchanged item passes.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objLineItem As Model.LineItem) As Boolean

        Dim strSQL As String
        Dim drLineItem As SqlDataReader
        Dim drProductCode As SqlDataReader

        Try
            ' LineItemID is compared as a quoted literal; SQL Server converts it to the column's
            ' type, so an id of 5 becomes line_item_id <> '5'. Doubling each single quote keeps a
            ' name such as O'Neil inside the N'...' literal.
            strSQL = "SELECT  line_item_id, field_name, field_code, product_code, sort_order, comments, readonly " & _
                     "FROM   tblDefLineItems " & _
                     " WHERE field_name = N'" & objLineItem.LineItemName.Replace("'", "''") & "' AND line_item_id <> '" & objLineItem.LineItemID & "'"
            drLineItem = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
            Using drLineItem
                ' The product-code query runs only when no other row has this name.
                If Not drLineItem.HasRows Then
                    strSQL = "SELECT  " & _
                             " line_item_id, field_name, field_code, product_code, sort_order, comments, readonly " & _
                                "FROM   tblDefLineItems " & _
                                " WHERE Product_code = N'" & objLineItem.ProductCode.Replace("'", "''") & "' " & _
                                " AND line_item_id <> '" & objLineItem.LineItemID & "'"

                    drProductCode = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                    Using drProductCode
                        If drProductCode.HasRows Then
                            Throw New Exception(gstrMsgDuplicateCode)
                        End If
                    End Using
                Else
                    Throw New Exception(gstrMsgDuplicateName)
                End If
            End Using
            ' Reached only when neither query found another row.
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Checks the dependent tables one at a time in this fixed order and throws at the first table
    ''' holding a row, adding that table's name to the message. Returns True only when all eight
    ''' checks find nothing.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objLineItem As Model.LineItem) As Boolean
        Try

            Dim strSQL As String = ""

            strSQL = "SELECT     *   FROM   tblDefAgeGroups " & _
                                           " WHERE line_item_id = '" & objLineItem.LineItemID & "'"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist + " (tblDefAgeGroups)")
                End If
            End Using

            strSQL = "SELECT     *   FROM  tblDefCategory " & _
                                           " WHERE line_item_id = '" & objLineItem.LineItemID & "'"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist + " (tblDefCategory)")
                End If
            End Using

            ' Rows with sort_order 999 are the default combination rows that Add creates for every
            ' item. They do not block deletion because Deleted removes them itself.
            strSQL = "SELECT     *   FROM tblDefCombinitions " & _
                                           " WHERE line_item_id = '" & objLineItem.LineItemID & "'" & _
                                           " AND sort_order <> 999"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist + " (tblDefCombinations)")
                End If
            End Using

            strSQL = "SELECT     *   FROM tblDefPackagingCodes " & _
                                           " WHERE line_item_id = '" & objLineItem.LineItemID & "'"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist + " (tblDefPackagingCodes)")
                End If
            End Using

            strSQL = "SELECT     *   FROM tblDefProductGroups " & _
                                           " WHERE line_item_id = '" & objLineItem.LineItemID & "'"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist + " (tblDefProductGroups)")
                End If
            End Using

            strSQL = "SELECT     *   FROM tblDefProducts " & _
                                           " WHERE line_item_id = '" & objLineItem.LineItemID & "'"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist + " (tblDefProducts)")
                End If
            End Using

            ' Default size rows from Add also carry sort_order 999 and are ignored here for the
            ' same reason.
            strSQL = "SELECT     *   FROM tblDefSizes " & _
                                           " WHERE line_item_id = '" & objLineItem.LineItemID & "'" & _
                                           " AND sort_order <> 999"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist + " (tblDefSizes)")
                End If
            End Using

            ' This check uses the item's GL account, not its id. Any voucher detail posted to that
            ' account blocks the delete, even if it was posted through another item sharing the
            ' account.
            strSQL = "SELECT     *   FROM tblGLvoucherDetail " & _
                                           " WHERE coa_detail_id = " & objLineItem.GLAccountID
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist + " (tblGLvoucherDetail)")
                End If
            End Using

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Blocks every update of an item whose GL account already has voucher details, whichever
    ''' fields the update would change. The message carries no table suffix.
    ''' </summary>
    Public Function IsValidateForUpdate(ByVal objLineItem As Model.LineItem) As Boolean
        Try

            Dim strSQL As String = ""

            strSQL = "SELECT     *   FROM tblGLvoucherDetail " & _
                                           " WHERE coa_detail_id = " & objLineItem.GLAccountID
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist)
                End If
            End Using

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function


#End Region

#Region "Record Add "

    ''' <summary>
    ''' The connection and transaction are opened outside the Try. A failure to open therefore
    ''' propagates without a rollback, and every later statement runs on sqlTrans, so the item, its
    ''' defaults and its logs are committed together or not at all.
    ''' </summary>
    Public Function Add(ByVal objLineItem As Model.LineItem) As Boolean

        Dim conTrans As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        conTrans.Open()
        Dim sqlTrans As SqlTransaction
        sqlTrans = conTrans.BeginTransaction
        Try

            Dim strSQL As String
            Dim strLoginSQL As String
            Dim intAffectedRows As Integer
            Dim lngAffectedRows As Long

            ' A decrypted integrated_with_gl value of "1" selects the insert that also stores
            ' gl_acc_lineitem; any other value leaves that column out.
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                ' SCOPE_IDENTITY reports the identity value issued by this insert in this
                ' session and scope. Its result becomes the key for every row inserted after
                ' this one.
                strSQL = "INSERT INTO TblDefLineItems ( " & _
                                           "field_name, field_code, product_code, sort_order, comments, readonly, gl_acc_lineitem, isAssortmentEnabled) " & _
                                           " VALUES ( N'" & objLineItem.LineItemName.Trim.Replace("'", "''") & "', N'" & _
                                           objLineItem.LineItemCode.Trim.Replace("'", "''") & "', '" & _
                                           objLineItem.ProductCode.Trim.Replace("'", "''") & "', '" & _
                                           objLineItem.SortOrder & "', N'" & _
                                           objLineItem.Comments.Trim.Replace("'", "''") & "', '" & _
                                           IIf(objLineItem.IsReadOnly IsNot Nothing, "ReadOnly", "") & "'," & objLineItem.GLAccountID & "," & IIf(objLineItem.WithSizeAndColor, 1, 0) & ")  Select SCOPE_IDENTITY()"
            Else
                ' The readonly column gets "ReadOnly" whenever IsReadOnly is not Nothing, whatever
                ' its value, and WithSizeAndColor becomes 1 or 0 in isAssortmentEnabled.
                strSQL = "INSERT INTO TblDefLineItems ( " & _
                                            "field_name, field_code, product_code, sort_order, comments, readonly, isAssortmentEnabled) " & _
                                            " VALUES ( N'" & objLineItem.LineItemName.Trim.Replace("'", "''") & "', N'" & _
                                            objLineItem.LineItemCode.Trim.Replace("'", "''") & "', '" & _
                                            objLineItem.ProductCode.Trim.Replace("'", "''") & "', '" & _
                                            objLineItem.SortOrder & "', N'" & _
                                            objLineItem.Comments.Trim.Replace("'", "''") & "', '" & _
                                            IIf(objLineItem.IsReadOnly IsNot Nothing, "ReadOnly", "") & "'," & IIf(objLineItem.WithSizeAndColor, 1, 0) & ") Select SCOPE_IDENTITY()"
            End If

            ' Writing the new id back onto objLineItem lets the comments update, the default rows
            ' and the log reference below use it, and lets the caller see it.
            objLineItem.LineItemID = Convert.ToInt32(SQLHelper.ExecuteScaler(sqlTrans, CommandType.Text, strSQL, Nothing))

            ' When POS_Based_LineItem is "True", the comments are written back after the insert
            ' even in GL-integrated mode; the rewrite below is skipped only in that mode.
            If GetSystemConfigurationValue("POS_Based_LineItem") = "True" Then
                If (SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f") <> "1") Then

                    If objLineItem.Comments <> "" Then
                        ' Replaces every occurrence of the comments' first two characters with the
                        ' new id. For id 12, "00,4,00," becomes "12,4,12,". Comments shorter than
                        ' two characters make Substring throw, which rolls the whole add back.
                        objLineItem.Comments = Replace(objLineItem.Comments, objLineItem.Comments.Substring(0, 2), objLineItem.LineItemID)
                    End If
                End If

                strLoginSQL = "UPDATE TblDefLineItems SET  comments = N'" & objLineItem.Comments.Trim.Replace("'", "''") & "' " & _
                              "  Where line_item_id = " & objLineItem.LineItemID & " "

                intAffectedRows = SQLHelper.ExecuteNonQuery(sqlTrans, CommandType.Text, strLoginSQL, Nothing, 0)
            End If

            ' The same ActivityLog object is reused for every log entry, so its SQLType, TableName
            ' and SQL must be set just before each BuildSQLLog call. The logged text here is the
            ' INSERT in strSQL.
            objLineItem.ActivityLog.SQLType = "INSERT"
            objLineItem.ActivityLog.TableName = "TblDefLineItems"
            objLineItem.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objLineItem.ActivityLog, sqlTrans)


            ' The default size row uses line_item_id plus field_code and sort_order '999'. These
            ' values match the filter in IsValidateForDelete.
            strSQL = "INSERT INTO tblDefSizes(" & _
                     "line_item_id, " & _
                     "field_name, " & _
                     "field_code, " & _
                     "sort_order, " & _
                     "comments, " & _
                     "readonly)" & _
                     "VALUES(" & _
                     objLineItem.LineItemID & ", " & _
                     "'Default', " & _
                     "'999', " & _
                     "'999', " & _
                     "'', " & _
                     "'READONLY')"

            lngAffectedRows = SQLHelper.ExecuteNonQuery(sqlTrans, CommandType.Text, strSQL, Nothing, 0)

            objLineItem.ActivityLog.SQLType = "INSERT"
            objLineItem.ActivityLog.TableName = "tblDefSizes"
            objLineItem.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objLineItem.ActivityLog, sqlTrans)


            ' The default combination row repeats the same values in tblDefCombinitions.
            strSQL = "INSERT INTO tblDefCombinitions(" & _
                     "line_item_id, " & _
                     "field_name, " & _
                     "field_code, " & _
                     "sort_order, " & _
                     "comments, " & _
                     "readonly)" & _
                     "VALUES(" & _
                     objLineItem.LineItemID & ", " & _
                     "'Default', " & _
                     "'999', " & _
                     "'999', " & _
                     "'', " & _
                     "'READONLY')"
            lngAffectedRows = SQLHelper.ExecuteNonQuery(sqlTrans, CommandType.Text, strSQL, Nothing, 0)

            objLineItem.ActivityLog.SQLType = "INSERT"
            objLineItem.ActivityLog.TableName = "tblDefCombinitions"
            objLineItem.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objLineItem.ActivityLog, sqlTrans)

            ' The closing activity entry records the action and the new id as its reference. It is
            ' written after the SQL entries but still inside the transaction.
            objLineItem.ActivityLog.FormAction = "Save"
            objLineItem.ActivityLog.LogRef = objLineItem.LineItemID
            objLineItem.ActivityLog.RefType = "Line Item ID"
            UtilityDAL.BuildActivityLog(objLineItem.ActivityLog, sqlTrans)

            ' Commit happens only after every statement and log succeeded. Any exception before it
            ' falls to a Catch that rolls back and rethrows, and Finally always closes the
            ' connection.
            sqlTrans.Commit()

            Return True
        Catch ex As SqlException
            sqlTrans.Rollback()
            Throw ex
        Catch ex As Exception
            sqlTrans.Rollback()
            Throw ex
        Finally
            conTrans.Close()
        End Try
    End Function

#End Region

#Region " Record Update "

    ''' <summary>
    ''' Rewrites every editable column of the row identified by LineItemID in one UPDATE.
    ''' </summary>
    Public Function Update(ByVal objLineItem As Model.LineItem) As Boolean

        Dim conTrans As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        conTrans.Open()
        Dim sqlTrans As SqlTransaction
        sqlTrans = conTrans.BeginTransaction

        Try

            Dim intAffectedRows As Integer

            Dim strSQL As String =
                "UPDATE TblDefLineItems SET " &
                " field_name = N'" & objLineItem.LineItemName.Trim.Replace("'", "''") & "', " &
                " field_code = N'" & objLineItem.LineItemCode.Trim.Replace("'", "''") & "', " &
                " product_code = '" & objLineItem.ProductCode.Trim.Replace("'", "''") & "', " &
                " sort_order = '" & objLineItem.SortOrder & "',  " &
                " comments = N'" & objLineItem.Comments.Trim.Replace("'", "''") & "',  " &
                " readonly = '" & IIf(objLineItem.IsReadOnly IsNot Nothing, "ReadOnly", "") & "', " &
                " IsAssortmentEnabled = " & IIf(objLineItem.WithSizeAndColor, 1, 0)

            ' Outside GL integration, gl_acc_lineitem is left out of the SET list, so its stored
            ' value stays as it was.
            If (SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f") = "1") Then
                strSQL &= ",  gl_acc_lineitem = " & objLineItem.GLAccountID
            End If

            strSQL &= " WHERE line_item_id = " & objLineItem.LineItemID

            ' The affected-row count is not checked. An id that matches no row still commits the
            ' log entries and returns True.
            intAffectedRows = SQLHelper.ExecuteNonQuery(sqlTrans, CommandType.Text, strSQL, Nothing, 0)

            objLineItem.ActivityLog.SQLType = "UPDATE"
            objLineItem.ActivityLog.TableName = "TblDefLineItems"
            objLineItem.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objLineItem.ActivityLog, sqlTrans)

            objLineItem.ActivityLog.FormAction = "Update"
            objLineItem.ActivityLog.LogRef = objLineItem.LineItemID
            objLineItem.ActivityLog.RefType = "Line Item ID"
            UtilityDAL.BuildActivityLog(objLineItem.ActivityLog, sqlTrans)

            sqlTrans.Commit()
            Return True
        Catch ex As SqlException
            sqlTrans.Rollback()
            Throw ex
        Catch ex As Exception
            sqlTrans.Rollback()
            Throw ex
        Finally
            conTrans.Close()
        End Try
    End Function

#End Region

#Region " Record Delete "
    ''' <summary>
    ''' Deleted runs no dependency check itself. It removes every size and combination row of the
    ''' item, which after a passing IsValidateForDelete are only the sort_order 999 defaults.
    ''' </summary>
    Public Function Deleted(ByVal objLineItem As Model.LineItem) As Boolean

        Dim conTrans As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        conTrans.Open()
        Dim sqlTrans As SqlTransaction
        sqlTrans = conTrans.BeginTransaction

        Try
            Dim strSQL As String
            Dim intAffectedRows As Integer

            ' Child rows in TblDefSizes and TblDefCombinitions are deleted before the parent row
            ' in TblDefLineItems.
            strSQL = "DELETE FROM TblDefSizes " & _
                     " WHERE line_item_id = " & objLineItem.LineItemID
            intAffectedRows = SQLHelper.ExecuteNonQuery(sqlTrans, CommandType.Text, strSQL, Nothing, 0)

            objLineItem.ActivityLog.SQLType = "DELETE"
            objLineItem.ActivityLog.TableName = "TblDefSizes"
            objLineItem.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objLineItem.ActivityLog, sqlTrans)

            strSQL = "DELETE FROM TblDefCombinitions " & _
                     " WHERE line_item_id = " & objLineItem.LineItemID
            intAffectedRows = SQLHelper.ExecuteNonQuery(sqlTrans, CommandType.Text, strSQL, Nothing, 0)

            objLineItem.ActivityLog.SQLType = "DELETE"
            objLineItem.ActivityLog.TableName = "TblDefCombinitions"
            objLineItem.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objLineItem.ActivityLog, sqlTrans)

            strSQL = "DELETE FROM TblDefLineItems " & _
                     " WHERE line_item_id = " & objLineItem.LineItemID
            intAffectedRows = SQLHelper.ExecuteNonQuery(sqlTrans, CommandType.Text, strSQL, Nothing, 0)

            objLineItem.ActivityLog.SQLType = "DELETE"
            objLineItem.ActivityLog.TableName = "TblDefLineItems"
            objLineItem.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objLineItem.ActivityLog, sqlTrans)

            objLineItem.ActivityLog.FormAction = "Delete"
            objLineItem.ActivityLog.LogRef = objLineItem.LineItemID
            objLineItem.ActivityLog.RefType = "Line Item ID"
            UtilityDAL.BuildActivityLog(objLineItem.ActivityLog, sqlTrans)
            ' Commit follows the final activity log, so a failed log rolls back all three deletes.
            sqlTrans.Commit()
            Return True
        Catch ex As SqlException
            sqlTrans.Rollback()
            Throw ex
        Catch ex As Exception
            sqlTrans.Rollback()
            Throw ex
        Finally
            conTrans.Close()
        End Try

    End Function
#End Region

#Region "POS base LineItems"
    ''' <summary>
    ''' Walks every line item with a server-side cursor and collects the ids whose comments
    ''' contain ",&lt;computer id&gt;,". For computer id 7, items 3 (",2,7,") and 5 (",7,") give
    ''' "3,5". ",17," does not match 7 because the commas must enclose the id. No match gives an
    ''' empty string. The list is held in varchar(max).
    ''' </summary>
    Private Function GetPOSBaseLineItemIDs() As String

        ' The batch below runs as one server round trip, and its final SELECT supplies the single
        ' value read back.
        Dim strsql As String = ""

        strsql = " Declare @POSID varchar(10)"
        strsql = strsql & " declare @LineItemIDs varchar(max) "
        strsql = strsql & " Declare @comments varchar(500) "
        strsql = strsql & " declare @lineitemid numeric(10,0) "
        strsql = strsql & " declare @idx numeric(10,0) "
        ' Both variables are initialised because string concatenation with a NULL variable yields
        ' NULL under SQL Server's default setting, which would lose the whole list.
        strsql = strsql & " set @Idx = 0 "
        strsql = strsql & " set @LineItemIDs = '' "

        ' The computer id is wrapped in commas before searching, which gives the whole-number
        ' matching the summary describes.
        strsql = strsql & " set @POSID = '," & Utility.gObjComputerID & ",' "

        strsql = strsql & " declare myC cursor for "
        strsql = strsql & " select line_item_id, comments from tbldeflineitems "
        strsql = strsql & " open myc"
        strsql = strsql & " fetch next from myc into @lineitemid, @Comments "
        strsql = strsql & " while @@Fetch_status = 0"
        strsql = strsql & " begin "
        ' Rows with NULL or empty comments fail this test and are skipped without a search.
        strsql = strsql & " if len(@comments) > 0"
        strsql = strsql & " Begin "
        ' CHARINDEX returns 0 when the pattern is absent, so only non-zero results add an id.
        strsql = strsql & vbTab & " select @idx = charindex(@POSID, @Comments)"
        strsql = strsql & vbTab & "IF @Idx <> 0"
        strsql = strsql & " Begin "
        ' Each hit is added with a leading comma, so the list looks like ",3,5" until the final
        ' SELECT.
        strsql = strsql & vbTab & "set @LineItemIDs = @LineItemIDs + ',' + convert(varchar, @LineItemID)"
        strsql = strsql & " End"
        strsql = strsql & " End"
        strsql = strsql & " fetch next from myc into @lineitemid, @Comments "
        strsql = strsql & "  End "
        strsql = strsql & " close myc"
        strsql = strsql & " deallocate myc"
        ' Starting at position 2 drops the leading comma, so ",3,5" becomes "3,5" and '' stays ''.
        strsql = strsql & " select substring(@LineItemIDs,2, len(@LineItemIDs))"

        Dim objDALReports As New DALReports

        ' ReturnDataRow returns a row, and index 0 takes its only column as the id list.
        Return objDALReports.ReturnDataRow(strsql, Nothing)(0).ToString

    End Function

#End Region

#Region " Get All Records "
    ''' <summary>
    ''' The result table always has the same eleven columns. Outside GL integration the three GL
    ''' columns are filled with 0 and empty strings.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "", Optional ByVal intShopID As Integer = 0, Optional ByVal LoggedInUserType As String = "1") As DataTable
        Dim da As SqlDataAdapter
        Try

            Dim strConditionL As String
            Dim strConditionShop As String
            Dim strDecryptedVersion As String

            ' "0" stands for no shop restriction and is kept when LoggedInUserType is "1".
            strConditionL = "0" 'for admin user
            If GetSystemConfigurationValue("POS_Based_LineItem") = "True" Then
                strDecryptedVersion = SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")
                ' strPOSLineItemIDs is refreshed only when POS_Based_LineItem is "True" and the
                ' decrypted Version differs from 1. Otherwise it keeps whatever value it held
                ' before this call.
                If strDecryptedVersion <> 1 Then
                    strPOSLineItemIDs = GetPOSBaseLineItemIDs()
                End If
            End If
            If LoggedInUserType <> "1" Then
                strConditionShop = "select config_value from tblShopConfiguration where config_name = 'Shop_Line_Items' and shop_id = " & intShopID

                ' Non-admin users take the comma list stored in the shop's Shop_Line_Items setting
                ' for intShopID.
                strConditionL = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strConditionShop, Nothing)
            End If
            ' A comma is inserted only when both lists are present. Shop list "3,5" with POS ids
            ' "8" gives "3,5,8", and an admin's "0" with POS ids "8" gives "0,8". VB's Or
            ' evaluates every operand.
            strConditionL = strConditionL & IIf(IsNothing(strConditionL) Or IsDBNull(strConditionL) Or IsNothing(strPOSLineItemIDs) Or IsDBNull(strPOSLineItemIDs) Or strPOSLineItemIDs = "", "", ",") & strPOSLineItemIDs
            ' ToIDList is applied only to a non-null list, because it trims its input.
            If Not IsNothing(strConditionL) AndAlso Not IsDBNull(strConditionL) Then
                strConditionL = ToIDList(strConditionL)
            End If

            ' GL integration adds a LEFT OUTER JOIN to the chart-of-accounts detail table, so
            ' items with no GL account are still listed with null GL columns.
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                strConditionShop = "SELECT  line_item_id AS [Line Item ID] , " & _
                                    "field_name AS [Line Item Name], " & _
                                    "field_code AS [Line Item Code], " & _
                                    "product_code AS [Product Code], " & _
                                    "sort_order AS [Sort Order], " & _
                                    "comments AS Comments, " & _
                                    "readonly AS [Read Only], " & _
                                    "coa_detail_id AS [GL Account ID], " & _
                                    "detail_code AS [GL Account Code], " & _
                                    "detail_title AS [GL Account Title], " & _
                                    "isAssortmentEnabled as [With Size color] " & _
                                    " FROM  tblDefLineItems" & _
                                    " LEFT OUTER JOIN tblGlCOAMainSubSubDetail" & _
                                    " ON tblDefLineItems.gl_acc_LineItem = tblGlCOAMainSubSubDetail.coa_detail_id" & _
                                    " WHERE 1=1" & _
                                    IIf(IsNothing(strConditionL) Or IsDBNull(strConditionL) Or strConditionL = "0" Or strConditionL = "", "", " and line_item_id in (" & IIf(IsNothing(strConditionL) Or IsDBNull(strConditionL), 0, strConditionL) & ")") & _
                                    " ORDER BY  [Sort Order] , [Line Item Name]"
            Else
                strConditionShop = "SELECT  line_item_id AS [Line Item ID] , " & _
                                    "field_name AS [Line Item Name], " & _
                                     "field_code AS [Line Item Code], " & _
                                    "product_code AS [Product Code], " & _
                                    "sort_order AS [Sort Order], " & _
                                    "comments AS Comments, " & _
                                    "readonly AS [Read Only], " & _
                                    "0 AS [GL Account ID], " & _
                                    "'' AS [GL Account Code], " & _
                                    "'' AS [GL Account Title], " & _
                                    "isAssortmentEnabled as [With Size color] " & _
                                    " FROM  tblDefLineItems" & _
                                    " Where 1=1 " & _
                                     IIf(IsNothing(strConditionL) Or IsDBNull(strConditionL) Or strConditionL = "" Or strConditionL = "0", "", " and line_item_id in (" & IIf(IsNothing(strConditionL) Or IsDBNull(strConditionL), 0, strConditionL) & ")") & _
                                    " ORDER BY  [Sort Order] , [Line Item Name]"
            End If

            ' SqlDataAdapter built from a connection string opens and closes its own connection
            ' during Fill.
            da = New SqlDataAdapter(strConditionShop, SQLHelper.CON_STR)
            Dim dtLineItem As DataTable = New DataTable(EnumHashTableKeyConstants.Data.ToString)

            da.Fill(dtLineItem)

            Return dtLineItem

        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try

    End Function
#End Region

    ''' <summary>
    ''' Rewrites a comma list as canonical integers: " 3, 05 ,8" becomes "3,5,8". Any non-numeric or
    ''' empty element, such as the middle of "3,,5" or after a trailing comma, makes Long.Parse
    ''' throw. That guarantees only digits and commas reach the IN clause.
    ''' </summary>
    Private Shared Function ToIDList(ByVal strIDs As String) As String
        ' A blank list is returned untouched so callers can still test it for "".
        If strIDs.Trim = "" Then
            Return strIDs
        End If
        Dim lstIDs As New System.Collections.Generic.List(Of String)
        For Each strID As String In strIDs.Split(","c)
            lstIDs.Add(Long.Parse(strID.Trim).ToString)
        Next
        Return String.Join(",", lstIDs)
    End Function

#Region " Record capability check "
    ''' <summary>
    ''' An item's type can change only when no product references it and the Product_Code_Only
    ''' setting is false. An item used by two products returns False whatever the setting.
    ''' </summary>
    Public Shared Function LineItemTypeCanbeChanged(ByVal intLineItemID As Integer) As Boolean
        Dim da As SqlDataAdapter
        Try

            Dim strSQL As String
            Dim dtLineItem As DataTable

            strSQL = "SELECT  product_Id " & _
                     "from tblDefProducts " & _
                     " WHERE Line_item_id = " & intLineItemID
            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            dtLineItem = New DataTable(EnumHashTableKeyConstants.Data.ToString)
            da.Fill(dtLineItem)

            ' Or evaluates both sides, so the Product_Code_Only setting is read and passed to
            ' CBool even when products exist. CBool throws on text that is not a valid Boolean.
            If dtLineItem.Rows.Count > 0 Or CBool(Utility.GetSystemConfigurationValue("Product_Code_Only")) Then
                Return False
            End If
            Return True
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try


    End Function
#End Region

#Region " Delete LineItem comments "
    ''' <summary>
    ''' Empties every item's comment list in one transaction. After this, GetPOSBaseLineItemIDs
    ''' matches no item for any computer.
    ''' </summary>
    Public Function DeleteLineItemcomments() As Boolean

        Dim conTrans As SqlConnection = New SqlConnection(SQLHelper.CON_STR)
        conTrans.Open()
        Dim sqlTrans As SqlTransaction = conTrans.BeginTransaction
        Try

            Dim strSQL As String
            Dim intAffectedRows As Integer

            ' The first condition alone matches every non-null row, so rows already holding '' are
            ' rewritten too, while NULL comments stay NULL.
            strSQL = "UPDATE tblDefLineItems SET comments = N'' where comments is not Null or comments <> '' "
            intAffectedRows = SQLHelper.ExecuteNonQuery(sqlTrans, CommandType.Text, strSQL, Nothing, 0)

            sqlTrans.Commit()
            Return True
        Catch ex As SqlException
            sqlTrans.Rollback()
            Throw ex
        Catch ex As Exception
            sqlTrans.Rollback()
            Throw ex
        Finally
            conTrans.Close()
        End Try
    End Function
#End Region

End Class
