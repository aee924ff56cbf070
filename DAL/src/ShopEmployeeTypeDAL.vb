Imports System.Data.SqlClient
Imports Utility
Public Class ShopEmployeeTypeDAL
    ''' <summary>
    ''' Returns every row of tblDefEmployeeType, with columns renamed for display and ordered by the
    ''' aliased type name.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim daShopEmployeeType As SqlDataAdapter
        Dim dtShopEmployeeType As DataTable
        Dim strSQL As String

        Try
            strSQL = " SELECT     employee_type_id AS [Employee Type ID], field_name AS [Employee type Name], field_code AS [Employee Type Code], sort_order AS [Sort Order],  comments AS Comments, readonly AS [Read Only] " & _
                 " FROM         tblDefEmployeeType " & _
                 " ORDER BY [Employee Type Name]"

            ' Given a connection string, the adapter opens and closes its own connection during
            ' Fill.
            daShopEmployeeType = New SqlDataAdapter(strSQL, SqlHelper.CON_STR)
            ' The DataTable takes its name from the GetShopEmployeeTypeList enum member's text.
            dtShopEmployeeType = New DataTable(EnumHashTableKeyConstants.GetShopEmployeeTypeList.ToString)
            daShopEmployeeType.Fill(dtShopEmployeeType)
            Return dtShopEmployeeType

        Catch axp As SqlException
            Throw axp
        Catch ex As Exception
            Throw ex
        Finally
            daShopEmployeeType = Nothing
        End Try
    End Function
End Class
