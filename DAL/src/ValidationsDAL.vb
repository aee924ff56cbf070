' Reads SQL Server catalog metadata and configuration lookup tables, and writes new configuration
' keys and security forms with their controls. Every method opens its own connection from
' SQLHelper.CON_STR. Readers fill a new DataTable through a SqlDataAdapter. Writers run their
' statements through SQLHelper.ExecuteScaler inside one SqlTransaction, committing only after
' every statement succeeds and rolling back on any exception before rethrowing it.
Imports System.Data.SqlClient

Public Class ValidationsDAL

#Region "Check Setup"

    ''' <summary>
    ''' strObjectType must match a Case label exactly, including "Stored Procdures" as spelled.
    ''' There is no Case Else, so any other value leaves strSQL as an empty string when it reaches
    ''' the adapter.
    ''' </summary>
    Public Function GetDatabaseObjects(ByVal strObjectType As String) As DataTable
        Dim result As DataTable = New DataTable()

        Dim strSQL As String = ""
        Try
            Select Case strObjectType
                Case "Tables"
                    ' is_ms_shipped = 0 leaves out tables that ship with SQL Server and keeps only
                    ' user-created ones.
                    strSQL = "SELECT name FROM sys.Tables Where is_ms_shipped = 0 ORDER BY name"
                Case "Views"
                    strSQL = "SELECT name FROM sys.Views ORDER BY name"
                Case "Stored Procdures"
                    strSQL = "SELECT name FROM sysobjects WHERE xtype = 'P' AND category <> 2 ORDER BY name"
                Case "Functions"
                    ' TF selects table-valued functions and FN selects scalar functions, so inline
                    ' table-valued functions (IF) are not listed.
                    strSQL = "SELECT name FROM sysobjects WHERE type IN ('TF', 'FN') ORDER BY name"
            End Select

            Dim da As SqlDataAdapter = _
                New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            da.Fill(result)
        Catch ex As Exception
            Throw ex
        End Try

        Return result
    End Function

    Public Function GetRCMSKeysFromDB()
        Dim result As DataTable = New DataTable()

        Dim strSQL As String = ""
        Try
            ' Builds a display label with the number in brackets. For example, config_no 12 with
            ' config_name Timeout gives "[12] Timeout". The CAST to varchar(5) fits numbers of up
            ' to five characters.
            strSQL = "SELECT config_no, '[' + CAST(config_no AS varchar(5)) + '] ' + config_name AS Config FROM tblRCMSConfiguration ORDER BY config_no"
            Dim da As SqlDataAdapter = _
                New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            da.Fill(result)

            Return result
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetFormNamesFromDB()
        Dim result As DataTable = New DataTable()

        Dim strSQL As String = ""
        Try
            ' Only forms flagged IsInUse = 1 are returned.
            strSQL = "SELECT form_name FROM tblSecurityForm WHERE IsInUse = 1"
            Dim da As SqlDataAdapter = _
                New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            da.Fill(result)

            Return result
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' All three values are sent as string parameters, and a Nothing argument becomes an empty
    ''' string. The connection is opened before the Try, so a failure in Open or BeginTransaction is
    ''' not covered by the rollback handlers.
    ''' </summary>
    Public Function InsertRCMSKeys(ByVal strNo As String, ByVal strName As String, ByVal strValue As String) As Boolean
        Dim cn As New SqlConnection(SQLHelper.CON_STR)
        cn.Open()
        Dim strSQL As String
        Dim trans As SqlTransaction = cn.BeginTransaction()
        Try
            strSQL = _
                "INSERT INTO tblRCMSConfiguration(config_no, config_name, config_value) " & _
                " VALUES(@config_no, @config_name, @config_value)"
            Dim params As SqlParameter() = { _
                New SqlParameter("@config_no", If(strNo, "")), _
                New SqlParameter("@config_name", If(strName, "")), _
                New SqlParameter("@config_value", If(strValue, ""))}
            Dim id As Integer = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, _
                                                                         CommandType.Text, _
                                                                         strSQL, _
                                                                         params))

            trans.Commit()

            Return True
        Catch ex As System.Data.SqlClient.SqlException
            trans.Rollback()
            Throw ex
        Catch ex As System.Exception
            trans.Rollback()
            Throw ex
        Finally
            ' Runs after either a commit or a rollback, so the connection is closed on every path
            ' once the Try is entered.
            cn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Inserts one tblSecurityForm row, then one tblSecurityFormControl row per XML node, all in a
    ''' single transaction. A failure on any control therefore also removes the parent form row.
    ''' </summary>
    Public Function InsertSecurityForms(ByVal strFormName As String, ByVal strFormLabel As String, ByVal strFormCategory As String, _
                                        ByVal strIsInUse As String, ByVal strSortOrder As String, ByVal strFormNameNew As String, ByVal formControls As System.Xml.XmlNodeList) As Boolean

        Dim cn As New SqlConnection(SQLHelper.CON_STR)
        cn.Open()
        Dim strSQL As String
        Dim trans As SqlTransaction = cn.BeginTransaction()
        Try
            strSQL = _
                "INSERT INTO [tblSecurityForm]([FORM_NAME], [FORM_LABEL], [FORM_CATEGORY] ,[IsInUse] ,[SortOrder] ,[Form_Name_New]) " & _
                " VALUES(@FormName, @FormLabel, @FormCategory, @IsInUse, @SortOrder, @FormNameNew) SELECT @@IDENTITY"
            Dim params As SqlParameter() = { _
                New SqlParameter("@FormName", If(strFormName, "")), _
                New SqlParameter("@FormLabel", If(strFormLabel, "")), _
                New SqlParameter("@FormCategory", If(strFormCategory, "")), _
                New SqlParameter("@IsInUse", If(strIsInUse, "")), _
                New SqlParameter("@SortOrder", If(strSortOrder, "")), _
                New SqlParameter("@FormNameNew", If(strFormNameNew, ""))}
            Dim id As Integer = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, _
                                                                         CommandType.Text, _
                                                                         strSQL, _
                                                                         params))

            For Each item As System.Xml.XmlNode In formControls
                 ' The parent id is concatenated into the SQL text, while caption and name go in
                 ' as parameters. Each node must carry ControlCaption and ControlName attributes,
                 ' because the coalesce to "" applies to .Value, not to the attribute lookup.
                 strSQL = "INSERT INTO tblSecurityFormControl(FormID, ControlCaption, ControlName) VALUES(" & id & ", @ControlCaption, @ControlName)"
                 Dim controlParams As SqlParameter() = { _
                     New SqlParameter("@ControlCaption", If(item.Attributes("ControlCaption").Value, "")), _
                     New SqlParameter("@ControlName", If(item.Attributes("ControlName").Value, ""))}
                 Convert.ToInt32(SQLHelper.ExecuteScaler(trans, _
                                                                         CommandType.Text, _
                                                                         strSQL, _
                                                                         controlParams))
            Next


            ' The commit is reached only after the form row and every control row have been
            ' inserted. If formControls is empty, only the form row is committed.
            trans.Commit()

            Return True
        Catch ex As System.Data.SqlClient.SqlException
            trans.Rollback()
            Throw ex
        Catch ex As System.Exception
            trans.Rollback()
            Throw ex
        Finally
            cn.Close()
        End Try
    End Function

#End Region

End Class
