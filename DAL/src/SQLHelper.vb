Imports System.Configuration
Imports System.Data.SqlClient
''' <summary>
''' Runs the DAL's SQL on the program's database. CON_STR is read once from the config file
''' (connection string CON_STR, else the appSetting CON_STR); the login screen may replace it with
''' its decrypted form. With a connection string each call opens its own connection and closes it
''' again (a reader closes it when the reader is closed); with a transaction the command runs on
''' the transaction's connection. Parameters whose value is Nothing are sent as NULL.
''' </summary>
Public Module SQLHelper

    ' Kept in the Utility part (ModUtlVariables.gstrConnectionString, read from the config file)
    ' so the Utility functions that load their lists use the same, decrypted, string.
    Public Property CON_STR As String
        Get
            Return Global.Utility.ModUtlVariables.gstrConnectionString
        End Get
        Set(ByVal value As String)
            Global.Utility.ModUtlVariables.gstrConnectionString = value
        End Set
    End Property

    Public Function CreateParameter(ByVal ParameterName As String, ByVal DbType As SqlDbType, ByVal Value As Object) As SqlParameter
        Dim objParameter As New SqlParameter(ParameterName, DbType)
        If Value Is Nothing Then
            objParameter.Value = DBNull.Value
        Else
            objParameter.Value = Value
        End If
        Return objParameter
    End Function

    Private Function PrepareCommand(ByVal connection As SqlConnection, ByVal transaction As SqlTransaction, ByVal commandType As CommandType, ByVal commandText As String, ByVal commandParameters As SqlParameter()) As SqlCommand
        Dim cmd As New SqlCommand(commandText, connection)
        cmd.CommandType = commandType
        If transaction IsNot Nothing Then
            cmd.Transaction = transaction
        End If
        If commandParameters IsNot Nothing Then
            For Each p As SqlParameter In commandParameters
                If p Is Nothing Then Continue For
                If (p.Direction = ParameterDirection.Input OrElse p.Direction = ParameterDirection.InputOutput) AndAlso p.Value Is Nothing Then
                    p.Value = DBNull.Value
                End If
                cmd.Parameters.Add(p)
            Next
        End If
        Return cmd
    End Function

    ' The parameters go back to their callers, which may hand them to another command.
    Private Sub ReleaseParameters(ByVal cmd As SqlCommand)
        cmd.Parameters.Clear()
    End Sub

#Region "ExecuteReader"
    Public Function ExecuteReader(ByVal connectionString As String, ByVal commandType As CommandType, ByVal commandText As String) As SqlDataReader
        Return ExecuteReader(connectionString, commandType, commandText, CType(Nothing, SqlParameter()))
    End Function

    Public Function ExecuteReader(ByVal connectionString As String, ByVal commandType As CommandType, ByVal commandText As String, ByVal commandParameters As SqlParameter()) As SqlDataReader
        Dim connection As New SqlConnection(connectionString)
        Try
            connection.Open()
            Dim cmd As SqlCommand = PrepareCommand(connection, Nothing, commandType, commandText, commandParameters)
            Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Output values arrive when the reader is closed, so the parameters stay on the
            ' command then.
            Dim blnOutput As Boolean = False
            For Each p As SqlParameter In cmd.Parameters
                If p.Direction <> ParameterDirection.Input Then blnOutput = True
            Next
            If Not blnOutput Then ReleaseParameters(cmd)
            Return reader
        Catch
            connection.Close()
            Throw
        End Try
    End Function
#End Region

#Region "ExecuteScaler"
    Public Function ExecuteScaler(ByVal connectionString As String, ByVal commandType As CommandType, ByVal commandText As String) As Object
        Return ExecuteScaler(connectionString, commandType, commandText, CType(Nothing, SqlParameter()))
    End Function

    Public Function ExecuteScaler(ByVal connectionString As String, ByVal commandType As CommandType, ByVal commandText As String, ByVal commandParameters As SqlParameter()) As Object
        Using connection As New SqlConnection(connectionString)
            connection.Open()
            Using cmd As SqlCommand = PrepareCommand(connection, Nothing, commandType, commandText, commandParameters)
                Dim objResult As Object = cmd.ExecuteScalar()
                ReleaseParameters(cmd)
                Return objResult
            End Using
        End Using
    End Function

    Public Function ExecuteScaler(ByVal transaction As SqlTransaction, ByVal commandType As CommandType, ByVal commandText As String) As Object
        Return ExecuteScaler(transaction, commandType, commandText, CType(Nothing, SqlParameter()))
    End Function

    Public Function ExecuteScaler(ByVal transaction As SqlTransaction, ByVal commandType As CommandType, ByVal commandText As String, ByVal commandParameters As SqlParameter()) As Object
        Using cmd As SqlCommand = PrepareCommand(transaction.Connection, transaction, commandType, commandText, commandParameters)
            Dim objResult As Object = cmd.ExecuteScalar()
            ReleaseParameters(cmd)
            Return objResult
        End Using
    End Function
#End Region

#Region "ExecuteNonQuery"
    Public Function ExecuteNonQuery(ByVal connectionString As String, ByVal commandType As CommandType, ByVal commandText As String) As Integer
        Return ExecuteNonQuery(connectionString, commandType, commandText, CType(Nothing, SqlParameter()))
    End Function

    Public Function ExecuteNonQuery(ByVal connectionString As String, ByVal commandType As CommandType, ByVal commandText As String, ByVal commandParameters As SqlParameter()) As Integer
        Using connection As New SqlConnection(connectionString)
            connection.Open()
            Using cmd As SqlCommand = PrepareCommand(connection, Nothing, commandType, commandText, commandParameters)
                Dim intRows As Integer = cmd.ExecuteNonQuery()
                ReleaseParameters(cmd)
                Return intRows
            End Using
        End Using
    End Function

    Public Function ExecuteNonQuery(ByVal transaction As SqlTransaction, ByVal commandType As CommandType, ByVal commandText As String) As Integer
        Return ExecuteNonQuery(transaction, commandType, commandText, CType(Nothing, SqlParameter()))
    End Function

    Public Function ExecuteNonQuery(ByVal transaction As SqlTransaction, ByVal commandType As CommandType, ByVal commandText As String, ByVal commandParameters As SqlParameter()) As Integer
        Using cmd As SqlCommand = PrepareCommand(transaction.Connection, transaction, commandType, commandText, commandParameters)
            Dim intRows As Integer = cmd.ExecuteNonQuery()
            ReleaseParameters(cmd)
            Return intRows
        End Using
    End Function

    ''' <summary>
    ''' As above, and hands the number of rows the statement touched back in RowsAffected.
    ''' </summary>
    Public Function ExecuteNonQuery(ByVal transaction As SqlTransaction, ByVal commandType As CommandType, ByVal commandText As String, ByVal commandParameters As SqlParameter(), ByRef RowsAffected As Long) As Integer
        Dim intRows As Integer = ExecuteNonQuery(transaction, commandType, commandText, commandParameters)
        RowsAffected = intRows
        Return intRows
    End Function
#End Region

End Module
