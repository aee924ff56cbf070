' Loads the product acquire types, kept as rows of the shared cboTableCollection lookup table,
' into a DataTable named with the text of EnumHashTableKeyConstants.AcquireType.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Utility.Utility
Imports Model

Public Class AcquireTypeDAL
#Region "View Acquire Type"
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim sdaAcquireTypes As SqlDataAdapter
        Dim dtbAcquireTypes As DataTable
        Dim strSQL As String
        Try
            ' gstrSystemLanguage is spliced in as a column name, so it must name a column of
            ' cboTableCollection; that column supplies [Acquire Type Name], and rows sort by sort
            ' order, then name.
            strSQL = "SELECT  cboID [Acquire Type ID] , " _
                      & gstrSystemLanguage _
                      & "  AS [Acquire Type Name], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only]  " _
                      & "FROM         cboTableCollection  where cboTableName = 'cboProductAcquireType' ORDER BY [Sort Order] ,  [Acquire Type Name]"
            sdaAcquireTypes = New SqlDataAdapter(strSQL, SqlHelper.CON_STR)
            dtbAcquireTypes = New DataTable(EnumHashTableKeyConstants.AcquireType.ToString)
            sdaAcquireTypes.Fill(dtbAcquireTypes)
            Return dtbAcquireTypes
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            sdaAcquireTypes = Nothing
        End Try
    End Function

#End Region

End Class
