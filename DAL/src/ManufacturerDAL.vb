' Reads the manufacturer list from the shared lookup table cboTableCollection into a DataTable.
' Names come from the column chosen by the system language setting, and rows are sorted by sort
' order, then name.
Imports System.Data.SqlClient
Public Class ManufacturerDAL
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        'Declare Variables
        Dim adp As SqlDataAdapter
        Try
            Dim strSQL As String
            'SQL SELECT Command
            strSQL = "SELECT cboID [Manufacturer ID]  , " & Utility.gstrSystemLanguage & "  AS [Manufacturer Name], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only] " & _
                      " FROM         cboTableCollection  where cboTableName = 'cboProductManufacturedBy' ORDER BY [Sort Order] ,  [Manufacturer Name]"
            'Create SqlDataAdapter
            adp = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            'Get Data 
            Dim dt As New DataTable(Utility.EnumHashTableKeyConstants.ProductManufacturer.ToString)
            ' Fill opens the adapter's connection and closes it again after loading, so no
            ' explicit connection handling is needed here.
            adp.Fill(dt)
            Return dt
        Catch sqlEx As SqlException
            Throw sqlEx
        Catch ex As Exception
            Throw ex
        Finally
            adp = Nothing
        End Try
    End Function
End Class
