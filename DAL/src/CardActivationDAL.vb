Imports System.Data.SqlClient
Imports Model


Public Class CardActivationDAL

    ''' <summary>
    ''' Returns the member rows whose NIC and family code both match exactly, with security code,
    ''' name, both phone numbers and the city and area IDs. Quotes in either input are doubled, and
    ''' an empty table means no member matched.
    ''' </summary>
    Public Function GetAll(ByVal objMbrCardActvatn As Model.CardActivationModel) As DataTable

        Dim adp As SqlDataAdapter
        Try

            Dim strSQL As String
            strSQL = "SELECT Member_Security_Code,member_name,phone_Mobile,phone_Res,city_ID,City_Area_ID FROM tblMemberInfo WHERE nic_no='" & Replace(objMbrCardActvatn.NIC, "'", "''") & "' AND family_code='" & Replace(objMbrCardActvatn.FamilyCode, "'", "''") & "'"
            adp = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtReturnTable As New DataTable("tblMemberInfo")
            adp.Fill(dtReturnTable)
            Return dtReturnTable
        Catch ex As SqlException

            Throw ex
        Catch ex As Exception

            Throw ex
        Finally
            adp = Nothing
        End Try
    End Function
End Class
