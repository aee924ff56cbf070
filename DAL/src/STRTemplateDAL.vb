' Manages STR templates: a header row in tblDefStrTemplate holding a name, a line item and
' comments, and detail rows in tbldefStrTemplateDetails giving a quantity per shop and size. Add,
' Update and Delete each run in one transaction. After every statement they record its SQL through
' the model's ActivityLog with UtilityDAL.BuildSQLLog, then write an activity entry with
' BuildActivityLog before committing. Update deletes the header and details and inserts them
' again, so the template ends up under whatever id Scope_Identity returns for the new header. The
' read methods return DataTables for lookups: templates of a line item, its sizes, shops chosen by
' user group, and a template's details.
Imports Model
Imports Utility
Imports System.Data
Imports System.Data.SqlClient

Public Class STRTemplateDAL


    ''' <summary>
    ''' Inserts the header and reads its new key in the same batch, then inserts one detail row per
    ''' item in ListofTemplate under that key. Every statement and log call shares Trans, so a
    ''' failure in any of them rolls back the header and all details together. The new id is not
    ''' stored back on ObjSTRTemplate.
    ''' </summary>
    Public Function Add(ByVal ObjSTRTemplate As STRTemplate) As Boolean
        Dim con As New SqlConnection(SQLHelper.CON_STR)
        Dim query As String
        Dim TemplateId As Integer
        ' These variables are declared in advance because the Catch clauses below reuse them; a
        ' Catch on an existing variable catches exceptions of that variable's declared type.
        Dim ex As System.Exception
        Dim sqlex As SqlException
        con.Open()
        Dim Trans As SqlTransaction
        Trans = con.BeginTransaction
        Try
            ' Replace doubles each single quote so FieldName and Comments stay inside their N'...'
            ' literals; for example, 10' Rack becomes 10'' Rack. LineItemID is written inside
            ' quotes and converted by the server. The trailing Select Scope_Identity() makes the
            ' batch return the identity created by this insert.
            query = "insert into tblDefStrTemplate (field_name, line_item_id, comments) " & _
                                            " values (N'" & Replace(ObjSTRTemplate.FieldName, "'", "''") & "','" & ObjSTRTemplate.LineItemID & "',N'" & _
                                            Replace(ObjSTRTemplate.Comments, "'", "''") & "') " & _
                                            " Select Scope_Identity()"

            ' Scope_Identity yields a decimal, which is converted to the Integer TemplateId on
            ' assignment.
            TemplateId = SQLHelper.ExecuteScaler(Trans, CommandType.Text, query)
            ' The ActivityLog object is filled with the statement type, table and SQL text just
            ' before BuildSQLLog records them. Later statements overwrite these fields.
            ObjSTRTemplate.ActivityLog.SQLType = "INSERT"
            ObjSTRTemplate.ActivityLog.TableName = "tblDefStrTemplate"
            ObjSTRTemplate.ActivityLog.SQL = query
            UtilityDAL.BuildSQLLog(ObjSTRTemplate.ActivityLog, Trans)
            ' Every detail reuses TemplateId from the header insert. If ListofTemplate is empty,
            ' only the header is written.
            For Each ChildObj As STRTemplateDetail In ObjSTRTemplate.ListofTemplate
                query = "insert into tbldefStrTemplateDetails(str_template_id, shop_id, size_id, quantity) " & _
                                             " values ('" & TemplateId & "','" & ChildObj.ShopID & "','" & ChildObj.SizeID & "','" & ChildObj.Qty & "')"

                SQLHelper.ExecuteScaler(Trans, CommandType.Text, query)
                ChildObj.ActivityLog.SQLType = "INSERT"
                ChildObj.ActivityLog.TableName = "tbldefStrTemplateDetails"
                ChildObj.ActivityLog.SQL = query
                UtilityDAL.BuildSQLLog(ChildObj.ActivityLog, Trans)
            Next
            ' One activity entry for the whole operation, taken from the header's ActivityLog,
            ' which still holds the header insert. The details' own logs go only through
            ' BuildSQLLog.
            UtilityDAL.BuildActivityLog(ObjSTRTemplate.ActivityLog, Trans)
            Trans.Commit()
            Return True
        Catch sqlex
            Trans.Rollback()
            Throw sqlex
        Catch ex
            Trans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try
    End Function


    ''' <summary>
    ''' Lists a line item's templates as [Template Name] and [Template ID], then inserts a row at
    ''' index 0 with ID 0 and ---Select---. With two stored templates the table has three rows, and
    ''' the real ones sit at indexes 1 and 2. With none, it still has that single row.
    ''' </summary>
    Public Function GetExistingTemplate(ByVal LineItemID As Integer) As DataTable
        Dim blankText As String = "---Select---"
        Dim dadapter As SqlDataAdapter
        Try
            Dim dt As DataTable
            Dim dr As DataRow
            Dim strSQL As String
            strSQL = "Select field_name [Template Name], STR_Template_id [Template ID]" & _
            " from tblDefSTRTemplate where line_item_id   ='" & LineItemID & "'"
            dadapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            dt = New DataTable("STRTemplate")
            dadapter.Fill(dt)
            dr = dt.NewRow
            dr.Item("Template ID") = 0
            dr.Item("Template Name") = blankText
            dt.Rows.InsertAt(dr, 0)
            GetExistingTemplate = dt
        Catch ex As Exception
            Throw ex
        Finally
            dadapter = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the sizes of a line item with field_name, size_id and field_code, ordered by
    ''' sort_order, with ties broken by field_name.
    ''' </summary>
    Public Function GetLineItemSizes(ByVal LineItemID As Integer) As DataTable
        Dim dadapter As SqlDataAdapter
        Try
            Dim dt As DataTable
            Dim strSQL As String
            strSQL = "select field_name, size_id,field_code from tblDefSizes where line_item_id ='" & LineItemID & "' ORder by sort_order,field_name asc"
            dadapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            dt = New DataTable("Sizes")
            dadapter.Fill(dt)
            GetLineItemSizes = dt
        Catch ex As Exception
            Throw ex
        Finally
            dadapter = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Picks the query by UserGroup. For 1, it returns only shops linked through
    ''' tblSecurityGroupShops to the security group of the user with UserID. For 2 and for every
    ''' other value, it runs the same text, which returns all shops. Both sort by sort_order, then
    ''' by the text '(' + shop_code + ') ' + shop name.
    ''' </summary>
    Public Function GetShops(ByVal UserGroup As Integer, ByVal UserID As Integer) As DataTable
        Dim strSQL As String
        Dim dadapter As SqlDataAdapter
        Try

            Dim dt As DataTable
            If UserGroup = 2 Then
                ' The inner join with tblDefShopGroups leaves out shops whose shop_group_id has no
                ' match there.
                strSQL = "SELECT  tblDefShops.Shop_Name AS [Shop Name], tblDefShops.shop_id  as [Shop ID] FROM tblDefShops INNER JOIN " & _
                                             "tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id " & _
                                              "ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.Shop_Name"
            ElseIf UserGroup = 1 Then
                strSQL = "       SELECT      tblDefShops.shop_name AS [Shop Name], tblDefShops.shop_id as [Shop ID]"
                strSQL = strSQL + " FROM         tblDefShops INNER JOIN"
                strSQL = strSQL + "                      tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id INNER JOIN"
                strSQL = strSQL + "                      tblSecurityGroupShops ON tblDefShops.shop_id = tblSecurityGroupShops.Shop_Id INNER JOIN"
                strSQL = strSQL + "                      tblSecurityGroup ON tblSecurityGroupShops.Group_Id = tblSecurityGroup.GROUP_ID"
                strSQL = strSQL + " WHERE     (tblSecurityGroup.GROUP_ID ="
                ' The subquery takes the user's group_id. If UserID matches no user, the
                ' comparison is with NULL and no shops are returned. If it matched several user
                ' rows, SQL Server would raise an error for the = comparison.
                strSQL = strSQL + "                          (SELECT     TblSecurityUser.group_id"
                strSQL = strSQL + "                            From TblSecurityUser"
                strSQL = strSQL + "                            WHERE      User_id = '" & UserID & "'))"
                strSQL = strSQL + " ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.shop_name"
            Else
                strSQL = "SELECT  tblDefShops.Shop_Name AS [Shop Name], tblDefShops.shop_id as [Shop ID] FROM tblDefShops INNER JOIN " & _
                                           "tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id " & _
                                            "ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ') ' + tblDefShops.Shop_Name"

            End If
            dadapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            dt = New DataTable("Shops")
            dadapter.Fill(dt)
            GetShops = dt
        Catch ex As Exception
            Throw ex
        Finally
            dadapter = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns one row per detail of the template, with the header's name, line item and comments
    ''' repeated on each. The joins with tbldefShops and tbldefSizes supply the ordering, shop
    ''' sort_order and name and then size sort_order and name, but they also drop details whose shop
    ''' or size row is missing. A template with no details returns no rows, header included.
    ''' </summary>
    Public Function GetExistingTemplateDetail(ByVal TemplateID As Integer) As DataTable
        Dim dadapter As SqlDataAdapter
        Try
            Dim dt As DataTable
            Dim strSQL As String
            strSQL = "SELECT m.field_name [Field Name], m.line_item_id as [Line Item ID], m.comments as [comments], " & _
                     "d.shop_id as [Shop ID], d.size_id as [Size ID], d.quantity as [Quantity] " & _
                     "FROM tblDefStrTemplate m , tblDefStrTemplateDetails d, tbldefShops shops, tbldefSizes Sizes  " & _
                     "Where m.str_template_id = d.str_template_id  and  d.shop_id = shops.shop_id  and d.size_id = sizes.size_id   " & _
                     "and m.str_template_id ='" & TemplateID & "' order by shops.sort_order, shops.shop_name asc , sizes.sort_order, sizes.field_name asc"
            dadapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            dt = New DataTable("TemplateDetail")
            dadapter.Fill(dt)
            GetExistingTemplateDetail = dt
        Catch ex As Exception
            Throw ex
        Finally
            dadapter = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Removes the template's detail rows before its header row, both matched by Str_template_id.
    ''' Each statement is logged with BuildSQLLog, and one activity entry marked Delete is written
    ''' before commit.
    ''' </summary>
    Public Function Delete(ByVal ObjSTRTemplate As STRTemplate) As Boolean
        Dim con As New SqlConnection(SQLHelper.CON_STR)
        Dim query As String
        con.Open()
        Dim Trans As SqlTransaction
        Trans = con.BeginTransaction
        Try
            query = "Delete from tblDefSTRTemplateDetails where Str_template_id ='" & ObjSTRTemplate.TemplateID & "'"
            SQLHelper.ExecuteScaler(Trans, CommandType.Text, query)
            ObjSTRTemplate.ActivityLog.SQLType = "DELETE"
            ObjSTRTemplate.ActivityLog.TableName = "tblDefSTRTemplateDetails"
            ObjSTRTemplate.ActivityLog.SQL = query
            UtilityDAL.BuildSQLLog(ObjSTRTemplate.ActivityLog, Trans)

            query = "Delete from tblDefSTRTemplate where Str_template_id ='" & ObjSTRTemplate.TemplateID & "'"
            SQLHelper.ExecuteScaler(Trans, CommandType.Text, query)
            ObjSTRTemplate.ActivityLog.SQLType = "DELETE"
            ObjSTRTemplate.ActivityLog.TableName = "tblDefSTRTemplate"
            ObjSTRTemplate.ActivityLog.SQL = query
            UtilityDAL.BuildSQLLog(ObjSTRTemplate.ActivityLog, Trans)
            ' FormAction is set only here and in Update; Add leaves whatever value the caller put
            ' in it.
            ObjSTRTemplate.ActivityLog.FormAction = "Delete"
            UtilityDAL.BuildActivityLog(ObjSTRTemplate.ActivityLog, Trans)
            Trans.Commit()
            Return True
        Catch sqlex As SqlException
            Trans.Rollback()
            Throw sqlex
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Replaces a template in one transaction by doing what Delete does and then what Add does. The
    ''' details and header are removed and a Delete activity entry is written. The header is
    ''' inserted again from the model's fields and a new id is read, and ListofTemplate is inserted
    ''' under that id. The new id is not written back to ObjSTRTemplate, so the old TemplateID
    ''' refers to no rows after commit.
    ''' </summary>
    Public Function Update(ByVal ObjSTRTemplate As STRTemplate) As Boolean
        Dim con As New SqlConnection(SQLHelper.CON_STR)
        Dim sqlex As SqlException
        Dim ex As Exception
        Dim query As String
        Dim TemplateID As Integer
        con.Open()
        Dim Trans As SqlTransaction
        Trans = con.BeginTransaction
        Try
            query = "Delete from tblDefSTRTemplateDetails where Str_template_id ='" & ObjSTRTemplate.TemplateID & "'"
            SQLHelper.ExecuteScaler(Trans, CommandType.Text, query)
            ObjSTRTemplate.ActivityLog.SQLType = "DELETE"
            ObjSTRTemplate.ActivityLog.TableName = "tblDefSTRTemplateDetails"
            ObjSTRTemplate.ActivityLog.SQL = query
            UtilityDAL.BuildSQLLog(ObjSTRTemplate.ActivityLog, Trans)
            query = "Delete from tblDefSTRTemplate where Str_template_id ='" & ObjSTRTemplate.TemplateID & "'"
            SQLHelper.ExecuteScaler(Trans, CommandType.Text, query)
            ObjSTRTemplate.ActivityLog.SQLType = "DELETE"
            ObjSTRTemplate.ActivityLog.TableName = "tblDefSTRTemplate"
            ObjSTRTemplate.ActivityLog.SQL = query
            UtilityDAL.BuildSQLLog(ObjSTRTemplate.ActivityLog, Trans)
            ' FormAction is not reset afterwards, so the BuildActivityLog call at the end also
            ' sees Delete, with SQLType and TableName taken from the header insert.
            ObjSTRTemplate.ActivityLog.FormAction = "Delete"
            UtilityDAL.BuildActivityLog(ObjSTRTemplate.ActivityLog, Trans)
            query = "insert into tblDefStrTemplate (field_name, line_item_id, comments) " & _
                                            " values (N'" & Replace(ObjSTRTemplate.FieldName, "'", "''") & "','" & ObjSTRTemplate.LineItemID & "',N'" & _
                                            Replace(ObjSTRTemplate.Comments, "'", "''") & "') " & _
                                            " Select Scope_Identity()"
            ' The local TemplateID receives the new key. ObjSTRTemplate.TemplateID, used in the
            ' deletes above, is a property access and a separate value.
            TemplateID = SQLHelper.ExecuteScaler(Trans, CommandType.Text, query)
            ObjSTRTemplate.ActivityLog.SQLType = "INSERT"
            ObjSTRTemplate.ActivityLog.TableName = "tblDefStrTemplate"
            ObjSTRTemplate.ActivityLog.SQL = query
            UtilityDAL.BuildSQLLog(ObjSTRTemplate.ActivityLog, Trans)
            For Each ChildObj As STRTemplateDetail In ObjSTRTemplate.ListofTemplate
                query = "insert into tbldefStrTemplateDetails(str_template_id, shop_id, size_id, quantity) " & _
                                             " values ('" & TemplateID & "','" & ChildObj.ShopID & "','" & ChildObj.SizeID & "','" & ChildObj.Qty & "')"

                SQLHelper.ExecuteScaler(Trans, CommandType.Text, query)
                ChildObj.ActivityLog.SQLType = "INSERT"
                ChildObj.ActivityLog.TableName = "tbldefStrTemplateDetails"
                ChildObj.ActivityLog.SQL = query
                UtilityDAL.BuildSQLLog(ChildObj.ActivityLog, Trans)
            Next
            UtilityDAL.BuildActivityLog(ObjSTRTemplate.ActivityLog, Trans)
            Trans.Commit()
            Return True
        Catch sqlex
            Trans.Rollback()
            Throw sqlex
        Catch ex
            Trans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try
    End Function

    Public Function ISTemplateAlreadyExist(ByVal TemplateName As String, ByVal LineItemID As Integer) As Boolean
        Dim rowCount As Integer
        Dim existingSize As Boolean
        Try
            Dim query = "select field_name  from tblDefSTRTemplate where field_name =@TemplateName and line_item_id ='" & LineItemID & "'"
            Dim arParams(0) As SqlParameter
            arParams(0) = New SqlParameter("@TemplateName", SqlDbType.NVarChar)
            arParams(0).Value = If(TemplateName, String.Empty)
            ' Using disposes the reader when the block ends, whether or not a row was found.
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, query, arParams)
                rowCount = 0
                If dr.HasRows = True Then
                    dr.Read()
                    rowCount += 1
                End If
            End Using
            If rowCount > 0 Then
                existingSize = True
            Else
                existingSize = False
            End If
        Catch ex As Exception
            Throw ex
        Finally
        End Try
        Return existingSize
    End Function
End Class
