Imports System.Data.SqlClient
Imports Model
Imports Utility.Utility
''' <summary>
''' Reads purchase types from the shared lookup table cboTableCollection, limited to rows tagged
''' cboProductPurchaseType.
''' </summary>
Public Class PurchaseTypeDAL

    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        ' The name column is chosen at run time from gstrSystemLanguage, so the lookup table must
        ' have a column named after each language value in use.
        Dim strSQL As String = "SELECT cboID AS [Purchase Type ID] , " & Utility.gstrSystemLanguage & "  AS [Purchase Type Name], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only] " & _
                                " FROM         cboTableCollection  where cboTableName = 'cboProductPurchaseType' ORDER BY [Sort Order] ,  [Purchase Type Name]"
        Dim dadp As SqlDataAdapter

        Try
            dadp = New SqlDataAdapter(strSQL, CON_STR)
            Dim dt As New DataTable(EnumHashTableKeyConstants.PurchaseType.ToString)
            dadp.Fill(dt)
            Return dt
        Catch sqlEx As SqlException
            Throw sqlEx
        Catch ex As Exception
            Throw ex
        Finally
            dadp = Nothing
        End Try
    End Function


End Class
