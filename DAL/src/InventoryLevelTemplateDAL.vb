' Reads and writes inventory level templates in tblDefProdInvTemplateDetails, where each row holds
' the min, opt, max and reorder levels of one shop under a template name. Update and Deleted each
' open their own connection and transaction. They run parameterised SQL through SQLHelper and pass
' the same transaction to the UtilityDAL logging calls, then commit, or roll back and rethrow on
' any exception, closing the connection in Finally. Update replaces a template's rows by deleting
' and then inserting them. GetAll lists the distinct template names, and GetShops returns the
' shops joined with one template's levels.
Imports Model
Imports System.Data.SqlClient
Imports Utility

Public Class InventoryLevelTemplateDAL

    Public Function IsValidateForSave(ByVal objLists As List(Of InventoryLevelTemplate)) As Boolean
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function IsValidateForDelete(ByVal objLists As List(Of InventoryLevelTemplate)) As Boolean
    End Function
    Public Function Add(ByVal objLists As List(Of InventoryLevelTemplate)) As Boolean
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()
        Dim SQLTransaction As SqlTransaction = conn.BeginTransaction
        Try
            For Each objproduct As InventoryLevelTemplate In objLists


            Next
            SQLTransaction.Commit()
            Return True
        Catch ex As SqlException
            SQLTransaction.Rollback()
            Throw ex
        Catch ex As Exception
            SQLTransaction.Rollback()
            Throw ex
        Finally
            conn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Replaces the detail rows of Template_Name with one row per item. The delete filters on the
    ''' Template_Name argument, while each insert uses that item's own TemplateName.
    ''' </summary>
    Public Function Update(ByVal objLists As List(Of InventoryLevelTemplate), ByVal Template_Name As String) As Boolean
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()
        Dim SQLTransaction As SqlTransaction = conn.BeginTransaction
        Try
            Dim i As Integer
            Dim SQL As String
            ' With an empty list nothing is deleted or inserted, so the stored rows stay as they
            ' were, yet the transaction still commits and True is returned.
            If objLists.Count > 0 Then
                SQL = "Delete from tblDefProdInvTemplateDetails where template_name=@template_name"
                ' If(…, "") turns Nothing into an empty string, so the parameter carries a string
                ' value in every case.
                Dim deleteParams As SqlParameter() = {New SqlParameter("@template_name", If(Template_Name, ""))}
                SQLHelper.ExecuteNonQuery(SQLTransaction, CommandType.Text, SQL, deleteParams, 0)
            End If
            ' i counts the processed items so that the last one can be recognised below.
            i = 0
            For Each objproduct As InventoryLevelTemplate In objLists
                i = i + 1

                SQL = "insert into tblDefProdInvTemplateDetails (template_name, shop_id, min_level, opt_level, max_level,reorder_level) " & _
                      " values(@template_name,@shop_id,@min_level,@opt_level,@max_level,@reorder_level)"
                Dim insertParams As SqlParameter() = {New SqlParameter("@template_name", If(objproduct.TemplateName, "")), _
                                                      New SqlParameter("@shop_id", objproduct.ShopID), _
                                                      New SqlParameter("@min_level", objproduct.Min), _
                                                      New SqlParameter("@opt_level", objproduct.Opt), _
                                                      New SqlParameter("@max_level", objproduct.Max), _
                                                      New SqlParameter("@reorder_level", objproduct.Reorder)}
                SQLHelper.ExecuteNonQuery(SQLTransaction, CommandType.Text, SQL, insertParams, 0)
                ' Each insert sets the item's ActivityLog fields and hands them, together with the
                ' transaction, to BuildSQLLog. The logged SQL is the text with its @ placeholders,
                ' not the values.
                objproduct.ActivityLog.SQLType = "Save"
                objproduct.ActivityLog.TableName = "tblDefProdInvTemplateDetails"
                objproduct.ActivityLog.SQL = SQL
                UtilityDAL.BuildSQLLog(objproduct.ActivityLog, SQLTransaction)
                ' Only the last item triggers BuildActivityLog, so a save writes a single activity
                ' entry. For example, with three shops BuildSQLLog runs three times and
                ' BuildActivityLog once, and LogRef is the third item's TemplateName.
                If i = objLists.Count Then
                    objproduct.ActivityLog.FormAction = "Save"
                    objproduct.ActivityLog.RefType = "Template Name"
                    objproduct.ActivityLog.LogRef = objproduct.TemplateName
                    UtilityDAL.BuildActivityLog(objproduct.ActivityLog, SQLTransaction)
                End If
            Next
            ' The commit comes after every delete and insert. An exception at any point rolls all
            ' of them back, so the delete never persists without its inserts.
            SQLTransaction.Commit()
            Return True
        Catch ex As SqlException
            SQLTransaction.Rollback()
            Throw ex
        Catch ex As Exception
            SQLTransaction.Rollback()
            Throw ex
        Finally
            conn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Removes every detail row of the model's template. The SQL log and the activity log with
    ''' FormAction "Delete" are built inside the same transaction before the commit.
    ''' </summary>
    Public Function Deleted(ByVal objmodel As InventoryLevelTemplate) As Boolean
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()
        Dim SQLTransaction As SqlTransaction = conn.BeginTransaction
        Try
            Dim SQL As String
            SQL = "Delete from tblDefProdInvTemplateDetails where template_name=@template_name"
            Dim deleteParams As SqlParameter() = {New SqlParameter("@template_name", If(objmodel.TemplateName, ""))}
            SQLHelper.ExecuteNonQuery(SQLTransaction, CommandType.Text, SQL, deleteParams, 0)
            ' SQLType is "DELETE" here, while Update uses "Save".
            objmodel.ActivityLog.SQLType = "DELETE"
            objmodel.ActivityLog.TableName = "tblDefProdInvTemplateDetails"
            objmodel.ActivityLog.SQL = SQL
            UtilityDAL.BuildSQLLog(objmodel.ActivityLog, SQLTransaction)
            objmodel.ActivityLog.FormAction = "Delete"
            objmodel.ActivityLog.RefType = "Template Name"
            objmodel.ActivityLog.LogRef = objmodel.TemplateName
            UtilityDAL.BuildActivityLog(objmodel.ActivityLog, SQLTransaction)
            SQLTransaction.Commit()
            Return True
        Catch ex As SqlException
            SQLTransaction.Rollback()
            Throw ex
        Catch ex As Exception
            SQLTransaction.Rollback()
            Throw ex
        Finally
            conn.Close()
        End Try
    End Function
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlClient.SqlDataAdapter
        Try
            ' DISTINCT gives one row per template name, no matter how many shop rows the template
            ' has. The column is aliased "Template Name".
            Dim SQL As String = "SELECT  distinct [template_name] [Template Name] " & _
                                "FROM [tblDefProdInvTemplateDetails] "
            da = New SqlClient.SqlDataAdapter(SQL, SQLHelper.CON_STR)
            ' The DataTable is named after the text of the enum member.
            Dim dt As New DataTable(Utility.Utility.EnumHashTableKeyConstants.DataTable.ToString)
            da.Fill(dt)
            Return dt
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Setting da to Nothing only drops the local reference.
            da = Nothing
        End Try
    End Function
    Public Function GetShops(ByVal objUserInfo As SecurityUser, ByVal TemplateName As String) As DataTable
        Dim da As SqlClient.SqlDataAdapter
        Try
            ' The template filter sits inside the subquery rather than in an outer WHERE, so the
            ' RIGHT OUTER JOIN still keeps the shops that have no row for this template. For those
            ' shops template_name is NULL and isnull reports their levels as 0. For example, with
            ' shops A and B, where the template only has A at min 5, the result is A with min 5
            ' and B with min 0. shop_name is built as "[code]   name", and the rows come back in
            ' sort_order.
            Dim SQL As String = "SELECT tblDefShops.shop_id, '['+tblDefShops.shop_code +']   '+ tblDefShops.shop_name as shop_name," & _
                                " isnull(tblDefProdInvTemplateDetails.min_level,0) as min," & _
                                " isnull(tblDefProdInvTemplateDetails.opt_level,0) as opt," & _
                                " isnull(tblDefProdInvTemplateDetails.max_level,0) max,  " & _
                                " tblDefProdInvTemplateDetails.template_name," & _
                                "isnull(tblDefProdInvTemplateDetails.reorder_level,0) Reorder " & _
                                " FROM (" & _
                                "SELECT tblDefProdInvTemplateDetails.shop_id, tblDefProdInvTemplateDetails.template_name," & _
                                " tblDefProdInvTemplateDetails.min_level, " & _
                                " tblDefProdInvTemplateDetails.opt_level ," & _
                                " tblDefProdInvTemplateDetails.max_level ," & _
                                "tblDefProdInvTemplateDetails.reorder_level" & _
                                " FROM tblDefProdInvTemplateDetails" & _
                                " WHERE (tblDefProdInvTemplateDetails.template_name = @template_name)) tblDefProdInvTemplateDetails RIGHT OUTER JOIN tblDefShops ON tblDefProdInvTemplateDetails.shop_id = tblDefShops.shop_id " & _
                                " ORDER BY tblDefShops.sort_order "
            da = New SqlClient.SqlDataAdapter(SQL, SQLHelper.CON_STR)
            ' AddWithValue infers the parameter type from the .NET string. Nothing becomes an
            ' empty string, which leaves every shop unmatched and all levels at 0 unless a
            ' template with an empty name exists.
            da.SelectCommand.Parameters.AddWithValue("@template_name", If(TemplateName, ""))
            ' The returned table is named "Shops".
            Dim dt As New DataTable("Shops")
            da.Fill(dt)
            Return dt
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
End Class
