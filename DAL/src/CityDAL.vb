Imports System.Data.SqlClient
Imports Utility.Utility
''' <summary>
''' Data access for tblDefCities.
''' </summary>
Public Class CityDAL

    ''' <summary>
    ''' Every city with its ID and name ([City ID], [City Name]), ordered by sort order and name.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim strSQL As String = "SELECT city_id AS [City ID], field_name AS [City Name], field_code AS [City Code], " & _
                               " sort_order AS [Sort Order], comments AS Comments, readonly AS [Read Only] " & _
                               " FROM tblDefCities ORDER BY sort_order, field_name"
        Dim dtbCities As New DataTable(EnumHashTableKeyConstants.GetCityList.ToString)
        Using sdaCities As New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            sdaCities.Fill(dtbCities)
        End Using
        Return dtbCities
    End Function

End Class
