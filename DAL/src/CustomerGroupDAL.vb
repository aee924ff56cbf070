' Reads customer group rows from tblDefMembershipGroups into a DataTable whose columns carry
' display names, optionally filtered by a caller-supplied condition and sorted by group name.
Imports Utility
Imports System.Data.SqlClient

Public Class CustomerGroupDAL

    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim objCmd As SqlDataAdapter
        Try
            Dim strSQLString As String
            strSQLString = " SELECT     group_id AS [Customer Group ID], field_name AS [Customer Group Name], field_code AS [Customer Group Code], sort_order AS [Sort Order], comments AS Comments, readonly AS [Read Only], group_discount AS [Group Discount]  " & _
                            " FROM         tblDefMembershipGroups " & _
                            If(String.IsNullOrEmpty(strCondition), "", " WHERE " & strCondition & " ") & _
                            " ORDER BY [Customer Group Name] "
            objCmd = New SqlDataAdapter(strSQLString, SQLHelper.CON_STR)
            Dim dt As New DataTable(Utility.Utility.EnumHashTableKeyConstants.DV_CUSTOMER_GROUP.ToString())
            ' Fill opens and closes the connection itself, since none is opened here.
            objCmd.Fill(dt)
            Return dt

        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            objCmd = Nothing
        End Try
    End Function

End Class
