Imports System.Data.SqlClient
Imports Utility

''' <summary>
''' Loads shop types from cboTableCollection rows tagged cboShopType, sorted by sort order and then
''' by name.
''' </summary>
Public Class ShopTypeDAL
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim daShopType As SqlDataAdapter
        Dim dtShopType As DataTable
        Dim strSQL As String

        Try
            ' The column named by gstrInputLanguage supplies Type Name, so the language of the
            ' names follows that setting at run time.
            strSQL = " SELECT     cboID AS [Shop Type ID], " & gstrInputLanguage & " " & _
                " AS [Type Name], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only] " & _
                 " FROM         cboTableCollection " & _
                  " where cboTableName = 'cboShopType' ORDER BY [Sort Order] , [Type Name]"

            daShopType = New SqlDataAdapter(strSQL, SqlHelper.CON_STR)
            dtShopType = New DataTable(EnumHashTableKeyConstants.GetShopTypeList.ToString)
            ' Fill opens and closes the adapter's own connection, so no connection stays open
            ' after the method returns.
            daShopType.Fill(dtShopType)
            Return dtShopType

        Catch axp As SqlException
            Throw axp
        Catch ex As Exception
            Throw ex
        Finally
            daShopType = Nothing
        End Try
    End Function
End Class
