Imports System.Data.SqlClient
Imports System.Data
Imports Utility.Utility
Imports Model

Public Class GLAccountsConfigDAL
    ''' <summary>
    ''' get list of suppliers based on condition passed in search criteria.
    ''' </summary>
    Function GetListOfSuppliers(Optional ByVal WhereClause As String = "") As DataTable
        Dim dtb As DataTable
        Dim dad As SqlDataAdapter
        Try
            Dim strSql As String = "SELECT      ROW_NUMBER() OVER (ORDER BY  field_name)  as #,tblDefSuppliers.supplier_id, tblDefSuppliers.field_code,tblDefSuppliers.field_name as [Supplier Name (Zenbevel)], " _
                                    & " tblGlCOAMainSubSubDetail.coa_detail_id as GLSuppID,tblGlCOAMainSubSubDetail.detail_code as [GL Code]," _
                                    & " tblGlCOAMainSubSubDetail.detail_title as [Supplier Name (GL)] " _
                                    & " FROM  tblDefSuppliers LEFT OUTER JOIN " _
                                    & " tblGlCOAMainSubSubDetail ON tblDefSuppliers.gl_acc_supplier = tblGlCOAMainSubSubDetail.coa_detail_id"
            ' WhereClause is inserted verbatim between the join and the ORDER BY. The join text
            ' ends without a trailing space, so the clause must begin with a space, as in " WHERE
            ' ...".
            strSql = strSql & WhereClause
            strSql = strSql & " ORDER BY tblDefSuppliers.field_name"
            dad = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            dtb = New DataTable(EnumHashTableKeyConstants.tblDefSuppliers.ToString)
            dad.Fill(dtb)
            Return dtb
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            dad = Nothing
        End Try
    End Function
    ''' <summary>
    ''' get list of customers. 
    ''' </summary>
    Function GetListOfCustomers(Optional ByVal WhereClause As String = "") As DataTable
        Dim dtb As DataTable
        Dim dad As SqlDataAdapter
        Try
            ' Customer No is built from padded parts. For example, shop code '7', member_no 45,
            ' percentage_code 10 and card_duplicate_no 1 give '007-000045-10-01'. Under SQL
            ' Server's default null handling, a NULL in any part makes the whole number NULL.
            Dim strSql As String = "SELECT       ROW_NUMBER() OVER (ORDER BY  tblMemberInfo.member_name) as #,tblMemberInfo.shop_id, tblMemberInfo.member_id, " _
                                    & "tblDefShops.shop_name AS [Shop Name], " _
                                    & "RIGHT('000' + tblDefShops.ShopMembershipCode, 3)  " _
                                    & "+ '-' + RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) " _
                                    & "+ '-' + CONVERT(varchar(2), tblDefMemberTypes.percentage_code)  " _
                                    & "+ '-' + RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2) AS [Customer No], " _
                                    & "tblMemberInfo.member_no as [Member No]," _
                                    & "tblMemberInfo.member_name AS [Customer Name (Zenbevel)],  " _
                                    & "tblGlCOAMainSubSubDetail.coa_detail_id AS GLCustID, tblGlCOAMainSubSubDetail.detail_code AS [GL Code], " _
                                    & " tblGlCOAMainSubSubDetail.detail_title AS [Customer Name (GL)] " _
                                    & "FROM  tblMemberInfo INNER JOIN " _
                                    & " tblDefShops ON tblMemberInfo.shop_id = tblDefShops.shop_id INNER JOIN " _
                                    & " tblDefMemberTypes ON tblMemberInfo.member_type_id = tblDefMemberTypes.member_type_id LEFT OUTER JOIN " _
                                    & " tblGlCOAMainSubSubDetail ON tblMemberInfo.gl_acc_member = tblGlCOAMainSubSubDetail.coa_detail_id "

            strSql = strSql & WhereClause
            strSql = strSql & " ORDER BY  tblMemberInfo.member_name"

            dad = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            ' The DataTable is named with the tblDefSuppliers key, the same name
            ' GetListOfSuppliers uses.
            dtb = New DataTable(EnumHashTableKeyConstants.tblDefSuppliers.ToString)
            dad.Fill(dtb)
            Return dtb
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            dad = Nothing
        End Try
    End Function
    ''' <summary>
    ''' save mapping for suppliers
    ''' </summary>
    Public Function SaveSuppMapping(ByVal objSupp As Supplier) As Boolean
        Dim cnnSQL As New SqlConnection(SQLHelper.CON_STR)
        cnnSQL.Open()
        Dim transaction As SqlTransaction = cnnSQL.BeginTransaction
        Try
            Dim strSql As String = ""
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                For Each item As SuppAcList In objSupp.SuppList
                    strSql = "UPDATE tblDefSuppliers SET "
                    ' A GL ID of 0 is written as NULL, which clears the supplier's mapping.
                    strSql = strSql & " GL_Acc_Supplier = " & IIf(item.SuppGLID = 0, "NULL", item.SuppGLID) & ""
                    strSql = strSql & " WHERE Supplier_ID = " & item.SuppZenbevelID
                    ' ExecuteScaler is used to run the UPDATE, and its result is ignored.
                    SQLHelper.ExecuteScaler(transaction, CommandType.Text, strSql, Nothing)

                    'logs
                    item.ActivityLog.SQLType = "UPDATE"
                    item.ActivityLog.TableName = "tblDefSuppliers"
                    item.ActivityLog.SQL = strSql
                    UtilityDAL.BuildSQLLog(item.ActivityLog, transaction)
                Next

                'logs
                objSupp.ActivityLog.SQLType = "UPDATE"
                objSupp.ActivityLog.TableName = "tblDefSuppliers"
                objSupp.ActivityLog.SQL = strSql
                UtilityDAL.BuildSQLLog(objSupp.ActivityLog, transaction)
            End If
            transaction.Commit()
            Return True
        Catch ex As SqlException
            transaction.Rollback()
            Throw ex
        Catch ex As Exception
            transaction.Rollback()
            Throw ex
        Finally
            cnnSQL.Close()
        End Try
    End Function
    ''' <summary>
    ''' save mapping of customers
    ''' </summary>
    Public Function SaveCustMapping(ByVal objCust As Customer) As Boolean
        Dim cnnSQL As New SqlConnection(SQLHelper.CON_STR)
        cnnSQL.Open()
        Dim transaction As SqlTransaction = cnnSQL.BeginTransaction
        Try
            Dim strSql As String = ""
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                For Each item As CustAccList In objCust.CustList
                    strSql = "UPDATE tblMemberinfo SET "
                    ' A GL ID of 0 clears the member's mapping by writing NULL.
                    strSql = strSql & " gl_acc_member=" & IIf(item.CustGLID = 0, "NULL", item.CustGLID) & ""
                    strSql = strSql & " WHERE shop_id = " & item.CustCShopID & " and  member_no  = '" & Replace(item.CustCNo, "'", "''") & "' AND member_id = " & item.CustCID
                    SQLHelper.ExecuteScaler(transaction, CommandType.Text, strSql, Nothing)

                    'logs
                    item.ActivityLog.SQLType = "UPDATE"
                    item.ActivityLog.TableName = "tblMemberinfo"
                    item.ActivityLog.SQL = strSql
                    UtilityDAL.BuildSQLLog(item.ActivityLog, transaction)
                Next

                'logs
                objCust.ActivityLog.SQLType = "UPDATE"
                objCust.ActivityLog.TableName = "tblMemberinfo"
                objCust.ActivityLog.SQL = strSql
                UtilityDAL.BuildSQLLog(objCust.ActivityLog, transaction)
            End If
            transaction.Commit()
            Return True
        Catch ex As SqlException
            transaction.Rollback()
            Throw ex
        Catch ex As Exception
            transaction.Rollback()
            Throw ex
        Finally
            cnnSQL.Close()
        End Try
    End Function

    ''' <summary>
    ''' Looks up detail accounts by exact code through a parameter. Surrounding spaces are trimmed
    ''' from the code first. Returns an empty table when nothing matches, and one row per match
    ''' otherwise.
    ''' </summary>
    Public Function GetDetailofAccCode(ByVal DtlCode As String) As DataTable
        Dim dtb As DataTable
        Dim dad As SqlDataAdapter
        Try
            Dim strSql As String = "SELECT COA_Detail_id [COA Dtl ID],detail_title [Dtl Title], detail_code  [Dtl Code] " _
                                    & "From tblGlCOAMainSubSubDetail  " _
                                    & "WHERE (detail_code = @DtlCode)"

            dad = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            dad.SelectCommand.Parameters.AddWithValue("@DtlCode", Trim(DtlCode))
            dtb = New DataTable("AccDtl")
            dad.Fill(dtb)
            Return dtb
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            dad = Nothing
        End Try
    End Function
End Class
