' Reads the payment type list from the shared lookup table cboTableCollection into a DataTable.
' Names come from the column named by the input language setting rather than the system language,
' and rows are sorted by sort order, then name.
Imports System.Data.SqlClient

Public Class PaymentTypeDAL
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        'Declare Variables
        Dim adp As SqlDataAdapter
        Try
            Dim strSQL As String
            'SQL SELECT Command
            strSQL = " SELECT     cboID AS [Payment Type ID], " & Utility.gstrInputLanguage & "  AS [Payment Type Name], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only] " & _
                      " FROM         cboTableCollection  where cboTableName = 'tblPaymentType' ORDER BY [Sort Order] , [Payment Type Name]"
            'Create SqlDataAdapter
            adp = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            'Get Data 
            Dim dt As New DataTable(Utility.EnumHashTableKeyConstants.PaymentType.ToString)
            ' Fill opens the adapter's connection and closes it again after loading the rows.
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
