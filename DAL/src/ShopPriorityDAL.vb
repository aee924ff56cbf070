Imports System.Data.SqlClient
Imports Utility
Public Class ShopPriorityDAL
    ''' <summary>
    ''' Loads shop priorities from cboTableCollection rows tagged cboShopPriority, with the name
    ''' column chosen by gstrInputLanguage at run time.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim daShopPriority As SqlDataAdapter
        Dim dtShopPriority As DataTable
        Dim strSQL As String

        Try
            ' strCondition is appended directly after the tag filter and before ORDER BY. It must
            ' therefore be empty or begin with a connector, for example " AND readonly = 0".
            strSQL = "  SELECT     cboID AS [Priority ID]," & gstrInputLanguage & " AS [Priority Name], sortorder AS [Sort Order], comments AS Comments, " & _
                "    readonly AS [Read Only] " & _
                " FROM         cboTableCollection " & _
                " where cboTableName = 'cboShopPriority' " & strCondition & " ORDER BY [Sort Order] , [Priority Name]"

            daShopPriority = New SqlDataAdapter(strSQL, SqlHelper.CON_STR)
            dtShopPriority = New DataTable(EnumHashTableKeyConstants.GetShopPriorityList.ToString)
            daShopPriority.Fill(dtShopPriority)
            Return dtShopPriority

        Catch axp As SqlException
            Throw axp
        Catch ex As Exception
            Throw ex
        Finally
            daShopPriority = Nothing
        End Try
    End Function
End Class
