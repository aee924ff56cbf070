Imports System.Data.SqlClient
Imports Utility
Public Class ShopGroupDAL

    ''' <summary>
    ''' Loads shop groups from the shared cboTableCollection lookup table, keeping only rows tagged
    ''' tblDefShopGroup and sorting them by sort order, then by name.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim daShopGroup As SqlDataAdapter
        Dim dtShopGroup As DataTable
        Dim strSQL As String

        Try
            ' gstrInputLanguage is inserted as a column expression, so whichever column it names
            ' at run time supplies the Group Name values.
            strSQL = " SELECT     cboID AS [Shop Group ID], " & gstrInputLanguage & " " & _
                " AS [Group Name], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only] " & _
                 " FROM         cboTableCollection " & _
                  " where cboTableName = 'tblDefShopGroup' ORDER BY [Sort Order] , " & _
                 " [Group Name]"

            daShopGroup = New SqlDataAdapter(strSQL, SqlHelper.CON_STR)
            dtShopGroup = New DataTable(EnumHashTableKeyConstants.GetShopGroupList.ToString)
            daShopGroup.Fill(dtShopGroup)
            Return dtShopGroup

        Catch axp As SqlException
            Throw axp
        Catch ex As Exception
            Throw ex
        Finally
            daShopGroup = Nothing
        End Try
    End Function
End Class
