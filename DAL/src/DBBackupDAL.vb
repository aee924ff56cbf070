Imports System.Data.SqlClient
''' <summary>
''' Reaches another database server with the program's login: connects to it and lists its
''' databases.
''' </summary>
Public Class DBBackupDAL

    Private mstrConnectionString As String

    ''' <summary>
    ''' Connects to strServerName with the given login; True when the server answers.
    ''' </summary>
    Public Function ConnectToServer(ByVal strServerName As String, ByVal strUserName As String, ByVal strPassword As String) As Boolean
        Dim smb As New SqlConnectionStringBuilder
        smb.DataSource = strServerName
        smb.InitialCatalog = "master"
        smb.UserID = strUserName
        smb.Password = strPassword
        Try
            Using objConnection As New SqlConnection(smb.ToString)
                objConnection.Open()
            End Using
            mstrConnectionString = smb.ToString
            Return True
        Catch ex As SqlException
            mstrConnectionString = Nothing
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The databases of the connected server (column name), by name.
    ''' </summary>
    Public Function GetDBList() As DataTable
        Dim dt As New DataTable("Databases")
        Using da As New SqlDataAdapter("SELECT name FROM master..sysdatabases ORDER BY name", mstrConnectionString)
            da.Fill(dt)
        End Using
        Return dt
    End Function

End Class
