Imports Model
Imports Utility.Utility
Imports System.Data.SqlClient

Public Class GLAccountDAL

    ''' <summary>
    ''' Returns all detail-level accounts from tblGlCOAMainSubSubDetail, ordered by account code,
    ''' with columns aliased to display captions.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim dtb As DataTable
        Dim dad As SqlDataAdapter
        Try
            Dim strSql As String = " SELECT     coa_detail_id AS [GL Account ID], main_sub_sub_id AS [Main Sub Sub ID], detail_code AS [Account Code], " &
                                     "detail_title AS [Detail Title], " &
                                     "   end_date AS [End Date] " &
                                     "FROM         tblGlCOAMainSubSubDetail  " &
                                     "ORDER BY [Account Code] "

            dad = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            dtb = New DataTable(EnumHashTableKeyConstants.tblGlCOAMainSubSubDetail.ToString)
            dad.Fill(dtb)
            Return dtb
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            dad = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads the level above detail accounts, tblGlCOAMainSubSub, but aliases its columns to the
    ''' same captions as GetAll and fills End Date with NULL. Both tables therefore have the same
    ''' column shape and can be handled by the same consuming code.
    ''' </summary>
    Public Function GetThirdLevelAccounts(Optional ByVal strCondition As String = "") As DataTable
        Dim dtb As DataTable
        Dim dad As SqlDataAdapter
        Try
            Dim strSql As String = " SELECT     main_sub_sub_id AS [GL Account ID], main_sub_id AS [Main Sub Sub ID], sub_sub_code AS [Account Code], " &
                                     "sub_sub_title AS [Detail Title], " &
                                     "   NULL AS [End Date] " &
                                     "FROM         tblGlCOAMainSubSub  " &
                                     "ORDER BY [Account Code] "

            dad = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            dtb = New DataTable(EnumHashTableKeyConstants.tblGlCOAMainSubSub.ToString)
            dad.Fill(dtb)
            Return dtb
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            dad = Nothing
        End Try
    End Function

End Class
