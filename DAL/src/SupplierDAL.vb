Imports Model
Imports System.Data.SqlClient
Imports MODEL.HRM
Imports System.Drawing
Imports Utility.Utility

''' <summary>
''' Data access for supplier records in tblDefSuppliers. The validation methods throw on a name or
''' code clash or on dependent rows, so callers run them before saving or deleting. Add, Update and
''' Deleted each open one connection and one transaction and pass that transaction to every helper
''' they call. They commit only after all writes and log entries succeed, so an error anywhere rolls
''' back the whole set. The GL helpers keep a chart-of-accounts detail account in step with each
''' supplier when GL integration is switched on.
''' </summary>
Public Class SupplierDAL

#Region "IsValidateForSave"

    ''' <summary>
    ''' Returns True when no other supplier shares the name or the code. On a clash it throws
    ''' instead of returning False, so callers treat the exception message as the validation result.
    ''' The name is checked before the code, so a supplier clashing on both reports only the
    ''' duplicate name.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objSupplier As Supplier) As Boolean
        Try
            Dim str As String
            ' Excluding the supplier's own id lets an update keep its unchanged name. Single
            ' quotes are doubled so a name containing an apostrophe stays inside the literal, and
            ' the N prefix keeps Unicode characters.
            str = "SELECT     supplier_id  , field_name FROM         tblDefSuppliers " & _
            " WHERE field_name = N'" & objSupplier.SupplierName.Replace("'", "''") & _
            "' AND supplier_id <> '" & objSupplier.SupplierID & "'"

            Using drr As SqlDataReader = _
            SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, str, Nothing)
                If drr.HasRows Then
                    Throw New Exception(gstrMsgDuplicateName)
                End If
                ' The code query reuses str and runs only after the name reader proved empty. It
                ' uses the same own-id exclusion, so editing a supplier without changing its code
                ' passes.
                str = " SELECT     field_name, field_code " & _
               "FROM         tblDefSuppliers  WHERE field_code = N'" & objSupplier.SupplierCode.Replace("'", "''") & "'" & _
               "  AND supplier_id <> '" & objSupplier.SupplierID & "'"
                Using drrCode As SqlDataReader = _
                SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, str, Nothing)
                    If drrCode.HasRows Then
                        Throw New Exception(gstrMsgDuplicateCode)
                    End If
                End Using
            End Using

            ' Reached only when both readers returned no rows.
            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "IsValidateForDelete"
    ''' <summary>
    ''' Checks seven dependent tables in a fixed order and throws on the first that still holds a
    ''' row for this supplier. A label is appended to the message so the user sees which dependency
    ''' blocks the delete. Returns True only when all seven are empty. Deleted does not call this
    ''' itself, so callers must run it first.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objSupplier As Supplier) As Boolean
        Try
            Dim str As String

            'Validating with tblDefProducts
            str = "SELECT     *   FROM         tblDefProducts " & _
            " WHERE supplier_id = '" & objSupplier.SupplierID & "'"
            ' SELECT * is used only for HasRows; no column is read, so each query just answers
            ' whether any row exists.
            Using dtrProduct As SqlDataReader = _
            SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, str, Nothing)
                If dtrProduct.HasRows Then
                    ' Products are checked first, so a supplier that still has products reports
                    ' this table even if it also has orders or payments.
                    Throw New Exception(gstrMsgDependentRecordExist & " (tblDefProducts)")
                End If
            End Using

            'Validating with tblPurchaseOrders
            str = "SELECT     *   FROM         tblPurchaseOrders " & _
            " WHERE supplier_id = '" & objSupplier.SupplierID & "'"
            Using dtrPO As SqlDataReader = _
            SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, str, Nothing)
                If dtrPO.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist & " (tblPurchaseOrders)")
                End If
            End Using


            'Validating with tblSupplierAccounts
            str = "SELECT     *   FROM         tblSupplierAccounts " & _
            " WHERE supplier_id = '" & objSupplier.SupplierID & "'"
            Using drrSupAccounts As SqlDataReader = _
            SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, str, Nothing)
                If drrSupAccounts.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist & " (tblSupplierAccounts)")
                End If
            End Using

            'Validating with tblSuppPurchaseReturn
            str = "SELECT     *   FROM         tblSuppPurchaseReturn " & _
           " WHERE supplier_id = '" & objSupplier.SupplierID & "'"
            Using drrPhurchaseReturn As SqlDataReader = _
            SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, str, Nothing)
                If drrPhurchaseReturn.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist & " (tblSuppPurchaseReturn)")
                End If
            End Using

            'Validating with tblSupplierPayments
            str = "SELECT     *   FROM         tblSupplierPayments " & _
            " WHERE supplier_id = '" & objSupplier.SupplierID & "'"
            Using drrSupPayments As SqlDataReader = _
            SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, str, Nothing)
                If drrSupPayments.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist & " (tblSupplierPayments)")
                End If
            End Using

            'Validating with tblSupplierProductPrices
            str = "SELECT     *   FROM         tblSupplierProductPrices " & _
            " WHERE supplier_id = '" & objSupplier.SupplierID & "'"
            Using drrsupplierProduct As SqlDataReader = _
            SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, str, Nothing)
                If drrsupplierProduct.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist & " (blSupplierProductsPrice)")
                End If
            End Using
            'Validating with tblSupplierReceipt
            str = "SELECT     *   FROM         tblSupplierReceipt " & _
            " WHERE supplier_id = '" & objSupplier.SupplierID & "'"
            Using drrsupplierReceipt As SqlDataReader = _
            SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, str, Nothing)
                If drrsupplierReceipt.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist & " (tblSupplierReceipt)")
                End If
            End Using

            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "Add /Update /Delete"
    ''' <summary>
    ''' Inserts a supplier and what goes with it in one transaction: the supplier row, an
    ''' opening-balance row, a dummy invoice, the optional GL account and the logs. On success
    ''' SupplierID is written back onto objSupplier, and with GL auto-creation so is
    ''' SupplierGLAccount.ID. On any exception the transaction is rolled back and the exception
    ''' rethrown. The connection is closed in every case.
    ''' </summary>
    Public Function Add(ByVal objSupplier As Supplier) As Boolean
        Dim Scon As New SqlConnection(SQLHelper.CON_STR)
        Scon.Open()
        Dim trans As SqlTransaction
        trans = Scon.BeginTransaction
        Try
            Dim strSQL As String
            ' Text fields are trimmed and have quotes doubled, and sort_order is always NULL.
            ' READONLY stores the literal ReadOnly or an empty string. A GL account ID of 0 is
            ' written as NULL, so a supplier without an account leaves the column empty. The
            ' trailing Select Scope_Identity() returns the identity generated by this insert.
            strSQL = " Insert Into [tblDefSuppliers]" & _
                "([field_name],[field_code],[phone1],[phone2],[mobile] ,[EMail] ,[fax] ,[address],[sort_order] ,[comments],[READONLY],[Contact_Person],[Supplier_NTN],[supplier_City],[gl_acc_supplier]) " & _
                "VALUES ( N'" & objSupplier.SupplierName.Trim.Replace("'", "''") & _
                "', N'" & objSupplier.SupplierCode.Trim.Replace("'", "''") & _
                "', '" & objSupplier.Phone1.Trim.Replace("'", "''") & _
                "', '" & objSupplier.Phone2.Trim.Replace("'", "''") & _
                "', " & "'" & objSupplier.Mobile.Trim.Replace("'", "''") & _
                "',N'" & objSupplier.EMail.Trim.Replace("'", "''") & _
                "', '" & objSupplier.Fax.Trim.Replace("'", "''") & _
                "', N'" & objSupplier.Address.Trim.Replace("'", "''") & _
                "', " & "NULL" & _
                ",N'" & objSupplier.Comments.Trim.Replace("'", "''") & _
                "' ,  '" & IIf(objSupplier.IsReadOnly, "ReadOnly", "") & "'" & _
                ", N'" & objSupplier.ContactPerson.Trim.Replace("'", "''") & _
                "', '" & objSupplier.SupplierNTN.Trim.Replace("'", "''") & _
                "', " & "N'" & objSupplier.SupplierCity.CityName.Trim.Replace("'", "''") & _
                "', " & IIf(objSupplier.SupplierGLAccount.ID = 0, "Null", objSupplier.SupplierGLAccount.ID) & ")" & _
                " Select Scope_Identity()"

            ' The new id must be stored here, before anything else runs, because the balance row,
            ' dummy invoice, GL mapping and activity log all key on it.
            objSupplier.SupplierID = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, _
            CommandType.Text, strSQL, Nothing))
            ' ActivityLog is one shared object. Each BuildSQLLog call logs whatever SQLType,
            ' TableName and SQL hold at that moment, so all three are set again before every call.
            objSupplier.ActivityLog.SQLType = "INSERT"
            objSupplier.ActivityLog.TableName = "tblDefSuppliers"
            objSupplier.ActivityLog.SQL = strSQL
            BuildSQLLog(objSupplier.ActivityLog, trans)

            ' Inserting Customer in Customer opening balance table.
            Dim OpeningDate As DateTime = objSupplier.OpeningDate
            ' The opening date is formatted with the invariant culture as yyyyMMdd HH:mm:ss, so
            ' the text does not depend on the client's regional settings. The row records the
            ' opening balance with the user id taken from the activity log.
            strSQL = "insert into tblSupplierClosingBalance (" & _
            "supplier_id, " & _
            "closing_date, " & _
            "closing_balance,user_id " & _
            ") values (" & _
            objSupplier.SupplierID & "," & _
            "'" & OpeningDate.ToString("yyyyMMdd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "' ," & _
                objSupplier.OpeningBalance & ",'" & objSupplier.ActivityLog.UserID & "')"

            SQLHelper.ExecuteNonQuery(trans, _
                    CommandType.Text, strSQL, Nothing, 0)

            objSupplier.ActivityLog.SQLType = "INSERT"
            objSupplier.ActivityLog.TableName = "tblSupplierClosingBalance"
            objSupplier.ActivityLog.SQL = strSQL
            BuildSQLLog(objSupplier.ActivityLog, trans)
            ' Runs on the same transaction, so the uncommitted balance row inserted just above is
            ' visible to this count.
            strSQL = "SELECT  closing_date From tblSupplierClosingBalance " & _
           "WHERE (supplier_id = '" & objSupplier.SupplierID & "')"
            ' Exactly one row means the opening balance just inserted is the supplier's only
            ' balance entry. Only then is a dummy invoice saved for OpeningBalance against
            ' gintFirstWareHouseShopID, inside the same transaction.
            If (New DALReports).GetDataTable(strSQL, trans, CommandType.Text).Rows.Count = 1 Then
                Call (New SupplierAccountClosingDAL).SaveDummyInvoice(OpeningDate, gintFirstWareHouseShopID, objSupplier.SupplierID, objSupplier.OpeningBalance, objSupplier.ActivityLog, trans)
            End If

            ' GL work happens only when the decrypted Version value equals 1 and the decrypted
            ' integrated_with_gl flag is true. IsAutoCreateCusSuppinGL is read without decryption.
            If CDbl(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")) = 1 AndAlso CBool(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f")) Then
                If Convert.ToBoolean(GetSystemConfigurationValue("IsAutoCreateCusSuppinGL")) Then
                    ' SaveSupplierInGL sets SupplierGLAccount.ID and MapSupplier then writes that
                    ' id into the supplier row, so the two calls must stay in this order.
                    SaveSupplierInGL(objSupplier, trans)
                    MapSupplier(objSupplier, trans)
                End If
            End If

            ' The activity log is written last, referencing the new supplier id, so it records
            ' only a save whose earlier steps all succeeded.
            objSupplier.ActivityLog.FormAction = "Save"
            objSupplier.ActivityLog.LogRef = objSupplier.SupplierID
            objSupplier.ActivityLog.RefType = "Supplier ID"
            BuildActivityLog(objSupplier.ActivityLog, trans)

            ' Nothing is visible to other connections until this commit. A failure in any earlier
            ' step, logging included, discards the supplier and its balance row together.
            trans.Commit()
            Return True
        Catch SQLEx As SqlException
            trans.Rollback()
            Throw SQLEx
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            Scon.Close()
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the supplier row from objSupplier inside one transaction, optionally renames its GL
    ''' account, and logs the change. SupplierID must identify an existing row. The opening-balance
    ''' and closing-balance rows are not touched here.
    ''' </summary>
    Public Function Update(ByVal objSupplier As Supplier) As Boolean

        Dim Scon As New SqlConnection(SQLHelper.CON_STR)
        Scon.Open()
        Dim trans As SqlTransaction
        trans = Scon.BeginTransaction

        Try
            Dim strSQL As String

            ' Applies the same trimming and quote doubling as Add, and sort_order is reset to NULL
            ' on every update.
            strSQL = "UPDATE tblDefSuppliers SET " & _
                " field_name = N'" & objSupplier.SupplierName.Trim.Replace("'", "''") & _
                "', " & " field_code = N'" & objSupplier.SupplierCode.Trim.Replace("'", "''") & _
                "', " & " Mobile = '" & objSupplier.Mobile.Trim.Replace("'", "''") & _
                "' , " & " EMail = N'" & objSupplier.EMail.Trim.Replace("'", "''") & _
                "' , " & " Fax = '" & objSupplier.Fax.Trim.Replace("'", "''") & _
                "' , " & " Address = N'" & objSupplier.Address.Trim.Replace("'", "''") & _
                "' , " & " sort_order =  NULL ,  " & _
                " comments = N'" & objSupplier.Comments.Trim.Replace("'", "''") & _
                "',  " & " readonly = '" & IIf(objSupplier.IsReadOnly, "ReadOnly", "") & "'" & _
                " , " & " Contact_Person = N'" & objSupplier.ContactPerson.Trim.Replace("'", "''") & _
                "',  " & " Supplier_NTN =  '" & objSupplier.SupplierNTN.Trim.Replace("'", "''") & _
                "',  " & " Supplier_City = N'" & objSupplier.SupplierCity.CityName.Trim.Replace("'", "''") & _
                "',  " & " Phone1 = '" & objSupplier.Phone1.Trim.Replace("'", "''") & _
                "',  " & " Phone2 = '" & objSupplier.Phone2.Trim.Replace("'", "''") & _
                "'  "

            ' The GL account column is added only when integration is on, so without integration
            ' the stored account is left unchanged. Unlike Add, the Version value is not checked
            ' here.
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                strSQL = strSQL & _
              ", GL_Acc_Supplier = " & objSupplier.SupplierGLAccount.ID & ""
            End If

            strSQL = strSQL & _
                    " WHERE Supplier_ID = " & objSupplier.SupplierID
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

            objSupplier.ActivityLog.SQLType = "UPDATE"
            objSupplier.ActivityLog.TableName = "tblDefSuppliers"
            objSupplier.ActivityLog.SQL = strSQL
            BuildSQLLog(objSupplier.ActivityLog, trans)

            ' CBool converts the decrypted text, so the value "1" tested above also passes here,
            ' and the GL rename follows the same integration setting.
            If CBool(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f")) Then
                If Convert.ToBoolean(GetSystemConfigurationValue("IsAutoCreateCusSuppinGL")) Then
                    ' Only the GL account title changes, so the account keeps its detail code and
                    ' any GL postings stay attached to it.
                    UpdateSupplierInGL(objSupplier, trans)
                End If
            End If

            objSupplier.ActivityLog.FormAction = "Update"
            objSupplier.ActivityLog.LogRef = objSupplier.SupplierID
            objSupplier.ActivityLog.RefType = "Supplier ID"
            BuildActivityLog(objSupplier.ActivityLog, trans)

            trans.Commit()
            Return True
        Catch SQLEx As SqlException
            trans.Rollback()
            Throw SQLEx
        Catch ex As Exception

            trans.Rollback()
            Throw ex
        Finally
            Scon.Close()
        End Try
    End Function


    ''' <summary>
    ''' Removes, in order, the supplier's GL account (when integration and auto-creation are on),
    ''' its closing-balance rows, its supplier invoices and the supplier row, all in one
    ''' transaction. It performs no dependency checks; those are in IsValidateForDelete.
    ''' </summary>
    Public Function Deleted(ByVal objSupplier As Supplier) As Boolean
        Dim Scon As New SqlConnection(SQLHelper.CON_STR)
        Scon.Open()
        Dim trans As SqlTransaction

        trans = Scon.BeginTransaction
        Try
            Dim strSQL As String

            ' GL deletion runs first, so if the GL account cannot be removed, the rollback happens
            ' before any supplier data has been deleted.
            If CBool(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f")) Then
                If Convert.ToBoolean(GetSystemConfigurationValue("IsAutoCreateCusSuppinGL")) Then
                    DeleteSupplierFromGL(objSupplier, trans)
                End If
            End If

            strSQL = "DELETE FROM " & _
                        "tblSupplierClosingBalance " & _
                        " WHERE " & _
                        " Supplier_ID = " & objSupplier.SupplierID
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

            objSupplier.ActivityLog.SQLType = "DELETE"
            objSupplier.ActivityLog.TableName = "tblSupplierClosingBalance"
            objSupplier.ActivityLog.SQL = strSQL
            BuildSQLLog(objSupplier.ActivityLog, trans)

            ' Supplier invoices are removed before the supplier row, alongside the balance rows,
            ' so no rows carrying this supplier id remain.
            strSQL = "DELETE FROM " & _
                                    "tblSupplierInvoice " & _
                                    " WHERE " & _
                                    "    Supplier_ID = " & objSupplier.SupplierID
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)
            objSupplier.ActivityLog.SQLType = "DELETE"
            objSupplier.ActivityLog.TableName = "tblSupplierInvoice"
            objSupplier.ActivityLog.SQL = strSQL
            BuildSQLLog(objSupplier.ActivityLog, trans)

            ' The supplier row goes last, after every other row this method deletes for the same
            ' id.
            strSQL = "DELETE FROM " & _
                        "tblDefSuppliers " & _
                        " WHERE " & _
                        "Supplier_ID = " & objSupplier.SupplierID
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

            objSupplier.ActivityLog.SQLType = "DELETE"
            objSupplier.ActivityLog.TableName = "tblDefSuppliers"
            objSupplier.ActivityLog.SQL = strSQL
            BuildSQLLog(objSupplier.ActivityLog, trans)

            ' As in Add, the activity log comes after all deletes and shares their transaction, so
            ' it exists only if the delete commits.
            objSupplier.ActivityLog.FormAction = "Delete"
            objSupplier.ActivityLog.LogRef = objSupplier.SupplierID
            objSupplier.ActivityLog.RefType = "Supplier ID"
            BuildActivityLog(objSupplier.ActivityLog, trans)

            trans.Commit()
            Return True
        Catch SQLEx As SqlException
            trans.Rollback()
            Throw SQLEx
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            Scon.Close()
        End Try
    End Function
#End Region

#Region "Getall"
    ' to get all suppliers
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        ' Returns every supplier with columns aliased to display headings such as [Supplier Name].
        ' The adapter is built from the connection string, so Fill opens and closes its own
        ' connection, outside any transaction.
        Dim dadSupplier As SqlDataAdapter
        Dim strSQL As String

        Try
            ' With GL integration, a LEFT OUTER JOIN adds the account's detail_code, so suppliers
            ' without a GL account still appear with an empty code. Otherwise only supplier
            ' columns are returned. Both queries order by sort order, then name.
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                strSQL = " SELECT     a.supplier_id AS [Supplier ID], " & _
                    "a.field_name AS [Supplier Name], " & _
                    "a.field_code AS [Supplier Code], " & _
                    "a.phone1 AS [Phone 1], " & _
                    "a.phone2 AS [Phone 2], " & _
                    "a.mobile AS Mobile,a.EMail as EMail, " & _
                    "a.fax AS Fax, " & _
                    "a.address AS Address, " & _
                    "a.READONLY AS [Read Only], " & _
                    "a.sort_order AS [Sort Order], " & _
                    "a.comments AS Comments, " & _
                    "a.Contact_Person AS [Contact Person], " & _
                    "a.Supplier_NTN AS [Supplier NTN], " & _
                    "a.gl_acc_supplier [Supplier GL Account ID], " & _
                    "a.supplier_City AS [Supplier City], " & _
                    "b.detail_code [Supplier GL Account Code] " & _
                    " FROM         tblDefSuppliers a " & _
                    " LEFT OUTER JOIN tblGlCOAMainSubSubDetail b ON a.gl_acc_supplier = b.coa_detail_id " & _
                    " ORDER BY [Sort Order] ,  [Supplier Name]"
            Else
                strSQL = " SELECT     a.supplier_id AS [Supplier ID], " & _
                    "a.field_name AS [Supplier Name], " & _
                    "a.field_code AS [Supplier Code], " & _
                    "a.phone1 AS [Phone 1], " & _
                    "a.phone2 AS [Phone 2], " & _
                    "a.mobile AS Mobile, " & _
                    "a.EMail as EMail, " & _
                    "a.fax AS Fax, " & _
                    "a.address AS Address, " & _
                    "a.READONLY AS [Read Only], " & _
                    "a.sort_order AS [Sort Order], " & _
                    "a.comments AS Comments, " & _
                    "a.Contact_Person AS [Contact Person], " & _
                    "a.Supplier_NTN AS [Supplier NTN], " & _
                    "a.gl_acc_supplier [Supplier GL Account ID], " & _
                    "a.supplier_City AS [Supplier City] " & _
                    "  FROM         tblDefSuppliers a " & _
                    "  ORDER BY [Sort Order] ,  [Supplier Name]"


            End If
            dadSupplier = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            ' The table is named from EnumHashTableKeyConstants.KCompanyGetAllParams, so callers
            ' that look tables up by that name find this one.
            Dim dtbSUpplier As New DataTable(EnumHashTableKeyConstants.KCompanyGetAllParams.ToString)
            dadSupplier.Fill(dtbSUpplier)
            Return dtbSUpplier
        Catch SQLEx As SqlException
            Throw SQLEx

        Catch ex As Exception
            Throw ex
        Finally
            dadSupplier = Nothing
        End Try

    End Function

#End Region

#Region "Add/Update/Delete Supplier in GL"
    ''' <summary>
    ''' Creates a GL detail account titled with the supplier name under the sub-sub head configured
    ''' as SupplierSubSubAccHead. It stores the new coa_detail_id in
    ''' ObjSuppplier.SupplierGLAccount.ID. The insert uses Trans, but GetNewAccountCode and
    ''' GetMainSubSubCode read on separate connections outside it.
    ''' </summary>
    Private Function SaveSupplierInGL(ByRef ObjSuppplier As Supplier, ByVal Trans As SqlTransaction) As Boolean
        Dim Id As Integer

        Dim strSQL As String = ""
        Dim newDetailcode As String = ""
        Dim dtbCus As New DataTable
        Dim dtvCus As New DataView
        Dim MainSubSubCode As String = String.Empty
        Try
            newDetailcode = GetNewAccountCode(CInt(GetSystemConfigurationValue("SupplierSubSubAccHead")))
            MainSubSubCode = GetMainSubSubCode(CInt(GetSystemConfigurationValue("SupplierSubSubAccHead")))
            ' A sub-sub code of 101 and a next number of 00008 give the detail code 101-00008. If
            ' the head has no sub-sub code, the result starts with the hyphen.
            newDetailcode = MainSubSubCode + "-" + newDetailcode
            Id = CInt(GetSystemConfigurationValue("SupplierSubSubAccHead"))
            strSQL = " Insert into tblGlCOAMainSubSubDetail (main_sub_sub_id, detail_code, detail_title,end_date) Values(" & Id &
     ", '" & newDetailcode & "','" & ObjSuppplier.SupplierName.Replace("'", "''") & "',NULL)  Select Scope_Identity()"
            ' Scope_Identity returns the new coa_detail_id. MapSupplier later copies it into the
            ' supplier row.
            ObjSuppplier.SupplierGLAccount.ID = Convert.ToInt32(SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL, Nothing))
            ObjSuppplier.ActivityLog.SQLType = "INSERT"
            ObjSuppplier.ActivityLog.TableName = "tblGlCOAMainSubSubDetail"
            ObjSuppplier.ActivityLog.SQL = strSQL
            BuildSQLLog(ObjSuppplier.ActivityLog, Trans)

            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Computes the next five-digit detail number for a sub-sub head from the highest detail_code
    ''' already under it.
    ''' </summary>
    Public Function GetNewAccountCode(ByVal MainSubSubId As Integer) As String
        Dim dadAccount As SqlDataAdapter
        Try
            Dim dtbAccount As DataTable
            Dim strSQL As String = ""

            ' MAX on detail_code compares text, not numbers. The HAVING filter leaves at most one
            ' group, so the result has either no row or one.
            strSQL = " SELECT MAX(detail_code) AS NewCode FROM tblGlCOAMainSubSubDetail " _
            & " GROUP BY main_sub_sub_id HAVING (main_sub_sub_id = " & MainSubSubId & " ) "

            dadAccount = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            dtbAccount = New DataTable("AccountSubSubData")
            dadAccount.Fill(dtbAccount)

            ' A head with no detail accounts yet, or a null maximum, starts numbering at 00001.
            If dtbAccount.Rows.Count = 0 OrElse dtbAccount.Rows(0).Item("NewCode").ToString = "" Then
                Return Val("1").ToString.PadLeft(5, "0")
            Else
                ' Only the last five characters are used. A highest code ending in 00041 gives
                ' Val("00041") + 1 = 42, which is padded back to 00042.
                Return (Val(Microsoft.VisualBasic.Right(dtbAccount.Rows(0).Item("NewCode").ToString, 5)) + 1).ToString.PadLeft(5, "0")
            End If

        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            dadAccount = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the head's sub_sub_code, or an empty string when the head does not exist or its code
    ''' is blank. That empty string then makes SaveSupplierInGL build a code starting with a hyphen.
    ''' </summary>
    Public Function GetMainSubSubCode(ByVal GLSubSubId As Integer) As String
        Dim dadAccount As SqlDataAdapter
        Try
            Dim dtbAccount As DataTable
            Dim strSQL As String = ""

            strSQL = " Select sub_sub_code from tblGlCOAMainSubSub where main_sub_sub_id=" & GLSubSubId & " "
            dadAccount = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            dtbAccount = New DataTable("AccountSubSubData")
            dadAccount.Fill(dtbAccount)

            If dtbAccount.Rows.Count = 0 OrElse dtbAccount.Rows(0).Item("sub_sub_code").ToString = "" Then
                Return ""
            Else
                Return dtbAccount.Rows(0).Item("sub_sub_code").ToString
            End If

        Catch ex As Exception
            Throw ex
        Finally
            dadAccount = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Writes the GL account id set by SaveSupplierInGL into the supplier row, on the caller's
    ''' transaction. Unlike the other helpers, this statement is not added to the SQL log.
    ''' </summary>
    Private Function MapSupplier(ByRef ObjSupplier As Supplier, ByVal Trans As SqlTransaction) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "UPDATE tblDefSuppliers SET " & _
              "GL_Acc_Supplier = " & ObjSupplier.SupplierGLAccount.ID & ""
            strSQL = strSQL & _
                    " WHERE Supplier_ID = " & ObjSupplier.SupplierID
            SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL, Nothing)
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Renames the supplier's GL detail account to the current supplier name, keyed by
    ''' SupplierGLAccount.ID. If that ID matches no row, the update changes nothing.
    ''' </summary>
    Private Function UpdateSupplierInGL(ByRef ObjSupplier As Supplier, ByVal Trans As SqlTransaction) As Boolean
        Dim strSQL As String = ""
        Dim newDetailcode As String = ""
        Dim dtbCus As New DataTable
        Dim dtvCus As New DataView
        Try
            strSQL = "Update tblGlCOAMainSubSubDetail Set detail_title ='" & ObjSupplier.SupplierName.Replace("'", "''") & "' where coa_detail_id = " & ObjSupplier.SupplierGLAccount.ID
            SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL, Nothing)
            ObjSupplier.ActivityLog.SQLType = "Update"
            ObjSupplier.ActivityLog.TableName = "tblGlCOAMainSubSubDetail"
            ObjSupplier.ActivityLog.SQL = strSQL
            BuildSQLLog(ObjSupplier.ActivityLog, Trans)
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Deletes the supplier's GL detail account on the caller's transaction and logs the statement.
    ''' </summary>
    Private Function DeleteSupplierFromGL(ByRef ObjSupplier As Supplier, ByVal Trans As SqlTransaction) As Boolean
        Dim strSQL As String = ""
        Dim newDetailcode As String = ""
        Dim dtbCus As New DataTable
        Dim dtvCus As New DataView

        Try
            strSQL = "Delete from tblGlCOAMainSubSubDetail where coa_detail_id = " & ObjSupplier.SupplierGLAccount.ID
            SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQL, Nothing, 0)
            ObjSupplier.ActivityLog.SQLType = "DELETE"
            ObjSupplier.ActivityLog.SQL = strSQL
            ObjSupplier.ActivityLog.TableName = "tblGlCOAMainSubSubDetail"
            BuildSQLLog(ObjSupplier.ActivityLog, Trans)
            SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL, Nothing)
            Return True
        Catch SQLEx As SqlException
            ' When the ErrorCode matches this value, the user gets a message asking them to remove
            ' the supplier's GL transactions first. Deleted's handler then rolls back and rethrows
            ' it, so no supplier data is removed.
            If SQLEx.ErrorCode = -2146232060 Then
                Throw New Exception("Transactions against selected Supplier exist in GL,please delete Transaction from GL first")
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function


#End Region


End Class
