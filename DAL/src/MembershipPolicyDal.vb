' Stores, edits, removes and lists membership policy rows in tblDefGroupPolicy, and reads member
' types from tblDefMemberTypes, all through SQLHelper and its shared connection string. Each write
' method opens a new connection and begins a transaction. It passes that transaction to SQLHelper
' for one parameterized command, then commits and returns True. Any exception triggers a rollback
' and is rethrown, and Finally closes the connection. The two list methods instead fill a new
' DataTable through a SqlDataAdapter that manages its own connection. No state is kept between
' calls, so the methods can be called in any order.
Imports System.Data.SqlClient
Imports Utility, Model

Public Class MembershipPolicyDal
    ''' <summary>
    ''' Looks up the member_type_id whose field_name equals memberTypeName, reading it as a scalar
    ''' inside a transaction on a connection opened here; the result is converted with CInt and
    ''' returned, and any failure rolls back before the exception is rethrown.
    ''' </summary>
    Function GetMemberTypeID(ByVal memberTypeName As String) As Integer

        Dim Connection As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        Connection.Open()
        ' logoutTime holds the member type ID read by the query.
        Dim logoutTime As Integer
        Dim Transaction As SqlClient.SqlTransaction = Connection.BeginTransaction

        Try
            Dim strSQL As String = "SELECT member_type_id FROM tblDefMemberTypes WHERE field_name=@field_name"
            ' If(...) substitutes a non-null string, because a SqlParameter whose Value is Nothing
            ' is reported as not supplied when the command runs.
            Dim params As SqlParameter() = {New SqlParameter("@field_name", If(memberTypeName, ""))}
            logoutTime = CInt(SQLHelper.ExecuteScaler(Transaction, CommandType.Text, strSQL, params))
            Return logoutTime
        Catch ex As SqlException
            Transaction.Rollback()
            Throw ex
        Catch ex As Exception
            Transaction.Rollback()
            Throw ex
        Finally
            ' Finally closes the connection on both the return path and the rethrow paths, so each
            ' call releases the connection it opened.
            Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Inserts one policy row from the model inside its own transaction and returns True once
    ''' committed; it never returns False, since each failure path rethrows.
    ''' </summary>
    Function Add(ByVal objMbrshppolicy As Model.MembershipPolicyModel) As Boolean
        Dim Cn As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        Cn.Open()
        ' The transaction is handed to SQLHelper, so the insert runs on this connection and can be
        ' undone by the Rollback calls below.
        Dim Tr As SqlClient.SqlTransaction = Cn.BeginTransaction

        Try
            ' Every numeric field is sent as text and converted by SQL Server to the
            ' column type. A value that will not convert raises a SqlException and rolls back.
            Dim strSQL As String = "INSERT INTO tblDefGroupPolicy " & _
                                  "(member_type_id , Policy_Name, Cash_Discount, Points, SwitchTo, Switch_after_points,One_point_equal,Min_pointOf_Redemption,Nearto_Expire) " & _
                                  " VALUES ( @member_type_id, @Policy_Name, @Cash_Discount, @Points, @SwitchTo, @Switch_after_points, @One_point_equal, @Min_pointOf_Redemption, @Nearto_Expire) "
            ' Fractional values are formatted with the invariant culture, so 2.5 is always sent
            ' as "2.5" whatever the decimal separator of the current culture.
            Dim params As SqlParameter() = { _
                New SqlParameter("@member_type_id", CStr(objMbrshppolicy.membertypeid)), _
                New SqlParameter("@Policy_Name", If(objMbrshppolicy.policyName, "")), _
                New SqlParameter("@Cash_Discount", Convert.ToString(objMbrshppolicy.cashDisc, System.Globalization.CultureInfo.InvariantCulture)), _
                New SqlParameter("@Points", Convert.ToString(objMbrshppolicy.points, System.Globalization.CultureInfo.InvariantCulture)), _
                New SqlParameter("@SwitchTo", CStr(objMbrshppolicy.validSwitchTo)), _
                New SqlParameter("@Switch_after_points", Convert.ToString(objMbrshppolicy.switchAfterPoints, System.Globalization.CultureInfo.InvariantCulture)), _
                New SqlParameter("@One_point_equal", Convert.ToString(objMbrshppolicy.onePointEqual, System.Globalization.CultureInfo.InvariantCulture)), _
                New SqlParameter("@Min_pointOf_Redemption", Convert.ToString(objMbrshppolicy.minPointredemtion, System.Globalization.CultureInfo.InvariantCulture)), _
                New SqlParameter("@Nearto_Expire", Convert.ToString(objMbrshppolicy.nearToExpire, System.Globalization.CultureInfo.InvariantCulture))}

            SQLHelper.ExecuteNonQuery(Tr, CommandType.Text, strSQL, params)

            ' Commit is reached only after the insert succeeds; an exception before this point
            ' skips it and lands in a Rollback.
            Tr.Commit()
            Return True

        Catch ex As SqlClient.SqlException
            Tr.Rollback()
            Throw ex
        Catch ex As Exception
            Tr.Rollback()
            Throw ex
        Finally
            Cn.Close()
        End Try

    End Function
    ''' <summary>
    ''' Returns every policy together with its member type name, exposed as the MembertypeName
    ''' column from tblDefMemberTypes.field_name; a policy whose member_type_id has no matching
    ''' member type row is left out by the INNER JOIN.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim strSQL As String
        Dim da As SqlDataAdapter
        Try

            strSQL = " SELECT     dbo.tblDefGroupPolicy.Group_policyID, dbo.tblDefGroupPolicy.member_type_id, dbo.tblDefGroupPolicy.Policy_Name, " & _
            " dbo.tblDefGroupPolicy.Cash_Discount, dbo.tblDefGroupPolicy.Points  ,dbo.tblDefGroupPolicy.SwitchTo, dbo.tblDefGroupPolicy.Switch_after_points, " & _
            "                     dbo.tblDefGroupPolicy.One_point_equal, dbo.tblDefGroupPolicy.Min_pointOf_Redemption, dbo.tblDefGroupPolicy.Nearto_Expire, " & _
            " dbo.tblDefMemberTypes.field_name as MembertypeName  FROM         dbo.tblDefGroupPolicy INNER JOIN " & _
            " dbo.tblDefMemberTypes ON dbo.tblDefGroupPolicy.member_type_id = dbo.tblDefMemberTypes.member_type_id "

            ' Built from the connection string alone, the adapter opens and closes its own
            ' connection during Fill, so no transaction or Close is needed here.
            da = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dt As New DataTable("tblDefGroupPolicy")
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
    ''' <summary>
    ''' Returns every member type as member_type_id and field_name pairs, unfiltered and in whatever
    ''' order SQL Server gives, since the query has no ORDER BY.
    ''' </summary>
    Public Function FillcOmbo() As DataTable
        Dim strSQL As String
        Dim da As SqlDataAdapter
        Try
            strSQL = "SELECT     member_type_id, field_name  FROM         tblDefMemberTypes"
            da = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable("tblDefMemberTypes")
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
    ''' <summary>
    ''' Overwrites every editable column of the row whose Group_policyID equals the model's
    ''' policyID, using the same invariant-culture formatting as Add.
    ''' </summary>
    Function Update(ByVal objMbrshpPolicy As Model.MembershipPolicyModel) As Boolean
        Dim Cn As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        Cn.Open()
        Dim Tr As SqlClient.SqlTransaction = Cn.BeginTransaction

        Try
            Dim strSQL As String = "UPDATE tblDefGroupPolicy SET " & _
                                    " member_type_id = @member_type_id, " & _
                                    " Policy_Name = @Policy_Name, " & _
                                    " SwitchTo = @SwitchTo, " & _
                                    " Switch_after_points = @Switch_after_points, " & _
                                    "  Cash_Discount = @Cash_Discount, " & _
                                    "  Points = @Points, " & _
                                    "  One_point_equal = @One_point_equal, " & _
                                    "  Min_pointOf_Redemption = @Min_pointOf_Redemption, " & _
                                    "  Nearto_Expire = @Nearto_Expire " & _
                                    " WHERE Group_policyID = @Group_policyID"
            ' Parameters are matched to the SQL by name, so their order in this array need not
            ' follow the SET clause.
            Dim params As SqlParameter() = { _
                New SqlParameter("@member_type_id", CStr(objMbrshpPolicy.membertypeid)), _
                New SqlParameter("@Policy_Name", If(objMbrshpPolicy.policyName, "")), _
                New SqlParameter("@SwitchTo", CStr(objMbrshpPolicy.validSwitchTo)), _
                New SqlParameter("@Switch_after_points", Convert.ToString(objMbrshpPolicy.switchAfterPoints, System.Globalization.CultureInfo.InvariantCulture)), _
                New SqlParameter("@Cash_Discount", Convert.ToString(objMbrshpPolicy.cashDisc, System.Globalization.CultureInfo.InvariantCulture)), _
                New SqlParameter("@Points", Convert.ToString(objMbrshpPolicy.points, System.Globalization.CultureInfo.InvariantCulture)), _
                New SqlParameter("@One_point_equal", Convert.ToString(objMbrshpPolicy.onePointEqual, System.Globalization.CultureInfo.InvariantCulture)), _
                New SqlParameter("@Min_pointOf_Redemption", Convert.ToString(objMbrshpPolicy.minPointredemtion, System.Globalization.CultureInfo.InvariantCulture)), _
                New SqlParameter("@Nearto_Expire", Convert.ToString(objMbrshpPolicy.nearToExpire, System.Globalization.CultureInfo.InvariantCulture)), _
                New SqlParameter("@Group_policyID", CStr(objMbrshpPolicy.policyID))}

            ' rowCount is not checked: an ID that matches no row still commits and returns True.
            Dim rowCount As Int32 = SQLHelper.ExecuteNonQuery(Tr, CommandType.Text, strSQL, params)
            Tr.Commit()
            Return True
        Catch ex As SqlException
            Tr.Rollback()
            Throw ex
        Catch ex As Exception
            Tr.Rollback()
            Throw ex
        Finally
            Cn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Deletes the single policy row whose Group_policyID equals the model's policyID; only that
    ''' field of the model is read, and, as in Update, an ID that matches no row still commits and
    ''' returns True.
    ''' </summary>
    Public Function Deleted(ByVal objMbrshpPolicy As Model.MembershipPolicyModel) As Boolean
        Dim Connection As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        Connection.Open()
        Dim Transaction As SqlClient.SqlTransaction = Connection.BeginTransaction
        Try
            Dim strSQL As String = "DELETE FROM tblDefGroupPolicy  WHERE Group_policyID = @Group_policyID"
            ' CStr turns a policyID of 7 into "7", which SQL Server converts back for the
            ' comparison.
            Dim params As SqlParameter() = {New SqlParameter("@Group_policyID", CStr(objMbrshpPolicy.policyID))}
            Dim rowCount As Int32 = SQLHelper.ExecuteNonQuery(Transaction, CommandType.Text, strSQL, params)
            Transaction.Commit()
            Return True
        Catch ex As SqlException
            ' Rolling back before rethrowing leaves the table unchanged when the delete fails.
            Transaction.Rollback()
            Throw ex
        Catch ex As Exception
            Transaction.Rollback()
            Throw ex
        Finally
            Connection.Close()
        End Try
    End Function

End Class
