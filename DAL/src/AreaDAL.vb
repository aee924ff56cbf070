' Validates, inserts, updates, deletes and lists city areas in tblDefCityAreas, building each
' statement as text with single quotes doubled. Name and code must be unique only among areas of
' the same city, and an area referenced from tblMemberInfo may not be deleted; these checks throw
' and are kept apart from the write methods. Add, Update and Deleted each open their own
' connection and transaction and write an SQL log and an activity log through UtilityDAL before
' committing, so the change and its logs succeed or roll back together.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Utility.Utility
Imports Model

Public Class AreaDAL
#Region "Function Related to Save Area"
    ''' <summary>
    ''' Returns True or throws: the name is checked first and reported with gstrMsgDuplicateName,
    ''' and the code is checked only when the name is free.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objArea As Model.Area) As Boolean
        Dim strSQL As String
        Dim reader As SqlDataReader
        Dim readerCode As SqlDataReader
        Try
            ' Scoped by city_id, so one area name may exist in several cities, and city_area_id <>
            ' skips the area's own row; e.g. King's Road in city 3 gives field_name = N'King''s
            ' Road' AND city_id = 3.
            strSQL = "SELECT     city_area_id, city_id, field_name, field_code, sort_order, " & _
                         " comments, readonly" & _
                    " FROM         tblDefCityAreas " & _
                    " WHERE field_name = N'" & objArea.AreaName.Replace("'", "''") & "' AND city_id = " & objArea.CityID & " AND city_area_id <> '" & objArea.CityAreaID & "'"
            reader = SqlHelper.ExecuteReader(SqlHelper.CON_STR, CommandType.Text, strSQL)
            Using (reader)
                If (Not reader.HasRows) Then
                    strSQL = "SELECT     city_area_id, city_id, field_name, field_code, sort_order, " & _
                            " comments, readonly" & _
                            " FROM         tblDefCityAreas " & _
                            " WHERE field_code = N'" & objArea.AreaCode.Replace("'", "''") & "' AND city_id = " & objArea.CityID & " AND city_area_id <> '" & objArea.CityAreaID & "'"
                    readerCode = SqlHelper.ExecuteReader(SqlHelper.CON_STR, CommandType.Text, strSQL)
                    Using (readerCode)
                        If (readerCode.HasRows) Then
                            Throw New Exception(gstrMsgDuplicateCode)
                        End If
                    End Using
                Else
                    ' Always true in this branch, which runs only when the name query returned
                    ' rows.
                    If (reader.HasRows) Then
                        Throw New Exception(gstrMsgDuplicateName)
                    End If
                End If
                Return True
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "Validate for Delete"
    Public Function IsValidateForDelete(ByVal objArea As Area) As Boolean
        Dim strSQL As String
        Try
            ' Only tblMemberInfo is checked here; any member row pointing at this area makes the
            ' delete fail, with the table name appended to gstrMsgDependentRecordExist.
            strSQL = "SELECT     *   FROM         tblMemberInfo " & _
                     " WHERE city_area_id = '" & objArea.CityAreaID & "'"
            Using objReader As SqlDataReader = SqlHelper.ExecuteReader(SqlHelper.CON_STR, CommandType.Text, strSQL)
                If objReader.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist & " (tblMemberInfo)")
                Else
                    Return True
                End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "Function Related to Add Area"
    ''' <summary>
    ''' Inserts the area and writes the identity from SCOPE_IDENTITY back into objArea.CityAreaID,
    ''' which the activity log then uses as LogRef.
    ''' </summary>
    Public Function Add(ByVal objArea As Model.Area) As Boolean
        Dim conNew As New SqlConnection(SqlHelper.CON_STR)
        Dim strSQL As String
        conNew.Open()
        Dim trans As SqlTransaction = conNew.BeginTransaction
        Try
            ' IsReadOnly True stores the text ReadOnly in the readonly column, otherwise an empty
            ' string; Update writes the same two values.
            strSQL = "INSERT INTO TblDefCityAreas ( city_id, field_name, field_code, sort_order, comments, readonly) " & _
              " VALUES ( " & objArea.CityID & ", N'" & objArea.AreaName.Trim.Replace("'", "''") & "', N'" & objArea.AreaCode.Trim.Replace("'", "''") & _
               "', '" & objArea.SortOrder & "', N'" & _
               objArea.Comments.Trim.Replace("'", "''") & "', '" & _
               IIf(objArea.IsReadOnly = True, "ReadOnly", "") & "') " & _
               " Select SCOPE_IDENTITY()"
            objArea.CityAreaID = CType(SqlHelper.ExecuteScaler(trans, CommandType.Text, strSQL), Int32)
            With objArea.ActivityLog
                .SQLType = "INSERT"
                .TableName = "TblDefCityAreas"
                .SQL = strSQL
            End With
            UtilityDAL.BuildSQLLog(objArea.ActivityLog, trans)

            With objArea.ActivityLog
                .FormAction = "Save"
                .LogRef = objArea.CityAreaID
                .RefType = "Area ID"
            End With
            UtilityDAL.BuildActivityLog(objArea.ActivityLog, trans)

            trans.Commit()
            Return True
        Catch ex As SqlException
            trans.Rollback()
            Throw ex
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            conNew.Close()
        End Try
    End Function
#End Region

#Region "Function used to Update Area"
    ''' <summary>
    ''' city_id is rewritten too, so an area can move to another city; IsValidateForSave compares
    ''' against whatever CityID the model holds, so validating the updated model checks uniqueness
    ''' in the destination city.
    ''' </summary>
    Public Function Update(ByVal objArea As Model.Area) As Boolean
        Dim conNew As New SqlConnection(SqlHelper.CON_STR)
        Dim nRecordEffected As Int32
        conNew.Open()
        Dim trans As SqlTransaction = conNew.BeginTransaction
        Dim strSQL As String
        Try
            strSQL = "UPDATE TblDefCityAreas SET " & _
                      " city_id = " & objArea.CityID & ", " & _
                      " field_name = N'" & objArea.AreaName.Trim().Replace("'", "''") & "', " & _
                      " field_code = N'" & objArea.AreaCode.Trim().Replace("'", "''") & "', " & _
                      " sort_order = '" & objArea.SortOrder & "',  " & _
                      " comments = N'" & objArea.Comments.Trim().Replace("'", "''") & "',  " & _
                      " readonly = '" & IIf(objArea.IsReadOnly = True, "ReadOnly", "") & "' " & _
                      " WHERE City_Area_id = " & objArea.CityAreaID
            nRecordEffected = SqlHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)

            With objArea.ActivityLog
                .SQLType = "UPDATE"
                .TableName = "TblDefCityAreas"
                .SQL = strSQL
            End With
            UtilityDAL.BuildSQLLog(objArea.ActivityLog, trans)

            With objArea.ActivityLog
                .FormAction = "Update"
                .LogRef = objArea.CityAreaID
                .RefType = "Area ID"
            End With
            UtilityDAL.BuildActivityLog(objArea.ActivityLog, trans)

            trans.Commit()
            Return True
        Catch ex As SqlException
            trans.Rollback()
            Throw ex
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            conNew.Close()
        End Try
    End Function
#End Region

#Region "Function Related to Delete Area"
    ''' <summary>
    ''' Deletes only the tblDefCityAreas row; members that point at the area are checked by
    ''' IsValidateForDelete, not here.
    ''' </summary>
    Public Function Deleted(ByVal objArea As Model.Area) As Boolean
        Dim strSQL As String
        Dim nRecordEffected As Int32
        Dim conNew As New SqlConnection(SqlHelper.CON_STR)
        conNew.Open()
        Dim trans As SqlTransaction = conNew.BeginTransaction
        Try
            strSQL = "DELETE FROM TblDefCityAreas " & _
                      " WHERE City_Area_id = " & objArea.CityAreaID
            nRecordEffected = SqlHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)

            ' Logging follows the delete on the same transaction, so a failed log write also
            ' restores the area row.
            With objArea.ActivityLog
                .SQLType = "DELETE"
                .TableName = "TblDefCityAreas"
                .SQL = strSQL
            End With
            UtilityDAL.BuildSQLLog(objArea.ActivityLog, trans)

            With objArea.ActivityLog
                .FormAction = "Delete"
                .LogRef = objArea.CityAreaID
                .RefType = "Area ID"
            End With
            UtilityDAL.BuildActivityLog(objArea.ActivityLog, trans)

            trans.Commit()
            Return True
        Catch ex As SqlException
            trans.Rollback()
            Throw ex
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            conNew.Close()
        End Try

    End Function
#End Region


#Region "View Areas"
    ''' <summary>
    ''' Returns areas of every city ordered by name, with display captions as column names; because
    ''' the list spans cities, the City ID column tells apart same-named areas.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim sdaAreas As SqlDataAdapter
        Dim dtbAreas As DataTable
        Dim strSQL As String
        Try
            strSQL = "SELECT     city_area_id AS [Area ID], city_id AS [City ID], " & _
                     "field_name AS [Area Name], field_code AS [Area Code], " & _
                     "sort_order AS [Sort Order],  comments AS Comments, readonly AS [Read Only]  " & _
                     "FROM         tblDefCityAreas   ORDER BY [Area Name]"
            sdaAreas = New SqlDataAdapter(strSQL, SqlHelper.CON_STR)
            dtbAreas = New DataTable(EnumHashTableKeyConstants.Area.ToString)
            ' Fill opens and closes the adapter's own connection, so none is managed here.
            sdaAreas.Fill(dtbAreas)
            Return dtbAreas
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            sdaAreas = Nothing
        End Try
    End Function
#End Region
End Class
