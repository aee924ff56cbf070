''' <summary>
''' Fills read-only DataTables: a status list from tblMemberCardStatus and three member queries over
''' tblMemberInfo joined to tblDefMemberTypes. Each method builds its SQL, fills a new DataTable
''' through a SqlDataAdapter on SQLHelper.CON_STR and returns it, so no state is shared between
''' calls. The member queries take their filters as raw SQL fragments appended to the base text,
''' which leaves spacing, keywords and quoting to the caller.
''' </summary>
Public Class CardStatusAndActionDAL
    ''' <summary>
    ''' Lists every card status as ID and Description, a two-column shape that binds directly to a
    ''' combo box.
    ''' </summary>
    Public Function FillcOmbo() As DataTable
        Dim adp As SqlClient.SqlDataAdapter

        Try
            Dim strSQL As String
            strSQL = "SELECT     ID, Description  " & _
                        "FROM tblMemberCardStatus"
            adp = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dtReturnTable As New DataTable("tblMemberCardStatus")
            adp.Fill(dtReturnTable)
            Return dtReturnTable
        Catch ex As SqlClient.SqlException

            Throw ex
        Catch ex As Exception

            Throw ex
        Finally
            adp = Nothing
        End Try
    End Function

    Public Function GetAll(Optional ByVal WhereClause As String = "") As DataTable
        Dim adp As SqlClient.SqlDataAdapter
        Dim dtReturnTable As DataTable
        Try
            Dim strSQL As String

            strSQL = "select tblDefShops.shop_name,tblmemberinfo.member_no,tblMemberInfo.expiry_date,tblMemberInfo.family_code,tblMemberInfo.Cust_Address from tblMemberInfo INNER JOIN " & _
               "tblDefMemberTypes ON tblMemberInfo.member_type_id=tblDefMemberTypes.member_type_id INNER JOIN tblDefShops ON tblDefShops.shop_id=tblMemberInfo.shop_id"

            ' WhereClause is appended with no separator, so it must begin with a space, e.g. "
            ' WHERE tblMemberInfo.family_code = 'F1'". An empty string returns every member that
            ' has a matching type and shop, since the inner joins drop the rest.
            strSQL &= WhereClause
            adp = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            dtReturnTable = New DataTable("tblmemberinfo")
            adp.Fill(dtReturnTable)
            Return dtReturnTable
        Catch ex As SqlClient.SqlException

            Throw ex
        Catch ex As Exception

            Throw ex
        Finally
            adp = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same as GetAll but without the shop join, so members whose shop_id matches no shop are still
    ''' returned, and no shop name is included.
    ''' </summary>
    Public Function GetAllGroups(Optional ByVal WhereClause As String = "") As DataTable
        Dim adp As SqlClient.SqlDataAdapter
        Dim dtReturnTable As DataTable
        Try
            Dim strSQL As String

            strSQL = "SELECT     dbo.tblMemberInfo.member_no, dbo.tblMemberInfo.expiry_date, dbo.tblMemberInfo.family_code, dbo.tblMemberInfo.Cust_Address " & _
              "FROM         dbo.tblMemberInfo INNER JOIN dbo.tblDefMemberTypes ON dbo.tblMemberInfo.member_type_id = dbo.tblDefMemberTypes.member_type_id"

            strSQL &= WhereClause
            adp = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            dtReturnTable = New DataTable("tblmemberinfo")
            adp.Fill(dtReturnTable)
            Return dtReturnTable
        Catch ex As SqlClient.SqlException

            Throw ex
        Catch ex As Exception

            Throw ex
        Finally
            adp = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sums earned_points per member inside a derived table t. The parameter where filters rows
    ''' before grouping and must start with WHERE and end with a space, because Group by follows it
    ''' directly. WhereClause filters t, so it can test NetPoints: for example, where = "WHERE
    ''' dbo.tblMemberInfo.member_type_id = 2 " with WhereClause = " WHERE NetPoints &gt; 0".
    ''' </summary>
    Public Function GetAllRecordUpdate(Optional ByVal WhereClause As String = "", Optional ByVal where As String = "") As DataTable
        Dim adp As SqlClient.SqlDataAdapter
        Dim dtReturnTable As DataTable
        Try
            Dim strSQL As String
            Dim gropByQuery As String
            gropByQuery = "Group by dbo.tblMemberInfo.member_id,dbo.tblMemberInfo.member_type_id,dbo.tblMemberInfo.member_no, " & _
            "dbo.tblMemberInfo.expiry_date, dbo.tblMemberInfo.Cust_Address ) t"


            ' Checked is a constant bit 0, which gives every row an unchecked Boolean column in
            ' the DataTable. Members with no points rows are dropped by the inner join.
            strSQL = "Select * from (SELECT    dbo.tblMemberInfo.member_id,dbo.tblMemberInfo.member_type_id,dbo.tblMemberInfo.member_no, dbo.tblMemberInfo.expiry_date, dbo.tblMemberInfo.Cust_Address ,SUM(dbo.tblMemberPointsEarnings.earned_points) as NetPoints,convert(bit,0) as Checked " & _
              " FROM         dbo.tblMemberInfo INNER JOIN dbo.tblDefMemberTypes ON dbo.tblMemberInfo.member_type_id = dbo.tblDefMemberTypes.member_type_id INNER JOIN dbo.tblMemberPointsEarnings ON dbo.tblMemberInfo.member_id = dbo.tblMemberPointsEarnings.member_id "

            strSQL &= where & gropByQuery & WhereClause
            adp = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            dtReturnTable = New DataTable("tblmemberinfo")
            adp.Fill(dtReturnTable)
            Return dtReturnTable
        Catch ex As SqlClient.SqlException

            Throw ex
        Catch ex As Exception

            Throw ex
        Finally
            adp = Nothing
        End Try
    End Function


End Class
