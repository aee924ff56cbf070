Imports System.Data.SqlClient
Imports Utility.Utility
Imports Model

Public Class ShopDeviceConfigDAL

   ''' <summary>
   ''' Returns one row per tblComputerList entry with this POS code. Status is the text 'True' when
   ''' a scanner port is stored and 'False' otherwise, and the port defaults to 0. A null POS code
   ''' is sent as an empty string.
   ''' </summary>
   Public Function GetScannerConfig(ByVal strPOSCode As String) As DataTable
        Dim dt As New DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String = "SELECT CASE WHEN ScannerPort IS NULL THEN 'False' ELSE 'True' END AS [Status], ISNULL(ScannerPort, 0) AS ScannerPort  FROM tblComputerList WHERE POS_Code = @POSCode"
            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            da.SelectCommand.Parameters.AddWithValue("@POSCode", If(strPOSCode, String.Empty))
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Parses the comma-separated portinfo string into rows. Each entry has the form
    ''' Type-Port/Flag[/Parity]. For example, "Scanner-COM3/Y/None" gives Scanner, COM3, True, None.
    ''' </summary>
    Public Function GetDeviceInfo(ByVal strPOSCode As String) As DataTable
        Dim PortInfo(3) As String
        Dim dtPortInfo As New DataTable
        dtPortInfo.Columns.Add(New DataColumn("DeviceType"))
        dtPortInfo.Columns.Add(New DataColumn("PortNo"))
        dtPortInfo.Columns.Add(New DataColumn("IsOPOSEnabled"))
        dtPortInfo.Columns.Add(New DataColumn("Parity"))
        Try
            Dim strSQL As String = "SELECT ISNULL(portinfo, '') FROM tblComputerList WHERE POS_Code = @POSCode"
            Dim strPort As String = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, New SqlParameter() {New SqlParameter("@POSCode", If(strPOSCode, String.Empty))})
            ' A missing row or empty portinfo becomes an empty string, which yields a table with
            ' no rows. Empty entries, such as one left by a trailing comma, are skipped below.
            PortInfo = If(strPort, String.Empty).Split(",")
            Dim drPortInfo As DataRow
            Dim inner() As String
            For i As Integer = 0 To PortInfo.Length - 1
                If PortInfo(i) <> "" Then
                    drPortInfo = dtPortInfo.NewRow()
                    inner = PortInfo(i).Split("-")
                    drPortInfo("DeviceType") = inner(0)
                    ' An entry without "-" or "/" makes these index and Substring calls throw, and
                    ' the exception is passed on to the caller.
                    drPortInfo("PortNo") = inner(1).Substring(0, inner(1).IndexOf("/"))
                    ' Only an uppercase "Y" counts as enabled. Any other flag value gives False.
                    drPortInfo("IsOPOSEnabled") = IIf(inner(1).Split("/")(1) = "Y", True, False)

                    If inner(1).Split("/").Length > 2 Then

                        drPortInfo("Parity") = inner(1).Split("/")(2).ToString

                    Else

                        drPortInfo("Parity") = ""

                    End If

                    dtPortInfo.Rows.Add(drPortInfo)
                End If
            Next
            Return dtPortInfo
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Saves the port string, switches on the matching configuration flags, and writes both log
    ''' rows in one transaction. A failure at any step undoes the port update as well.
    ''' </summary>
    Public Function Update(ByVal objRegisterNewClient As RegisterNewClient) As Boolean
        Dim con As New SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim trans As SqlTransaction = con.BeginTransaction
        Try
            Dim strSQL As String = "UPDATE tblComputerList SET  PortInfo = @PortInfo WHERE computer_id = @ComputerID"
            Dim cmd As New SqlCommand(strSQL, con, trans)
            cmd.Parameters.AddWithValue("@PortInfo", If(objRegisterNewClient.PortInfo, String.Empty))
            cmd.Parameters.AddWithValue("@ComputerID", objRegisterNewClient.ComputerID)
            Dim temp = cmd.ExecuteNonQuery()
            Dim portInfo() As String = If(objRegisterNewClient.PortInfo, String.Empty).Split(",")
            For i As Integer = 0 To portInfo.Length - 1
                ' Takes the device type, which is the text before the first "/" and then before
                ' the first "-". "Display-COM1/N" yields "Display".
                Select Case portInfo(i).Split("/")(0).Split("-")(0)
                    ' Flags are only ever set to "True" here. A device that is removed from the
                    ' list does not turn its flag off, and Scanner or unknown types change
                    ' nothing.
                    Case "Display"
                        UpdateConfigValues(trans, "IsCustomerDisplay", "True")
                    Case "CashDrawer"
                        UpdateConfigValues(trans, "IsEnableCashDrawer", "True")
                    Case "Scanner"
                End Select
            Next
            objRegisterNewClient.ActivityLog.SQLType = "UPDATE"
            objRegisterNewClient.ActivityLog.TableName = "tblComputerList"
            ' The log keeps a literal copy of the statement, with single quotes doubled so it
            ' reads as valid SQL. The executed command itself uses parameters.
            objRegisterNewClient.ActivityLog.SQL = "UPDATE tblComputerList SET  PortInfo = '" & If(objRegisterNewClient.PortInfo, String.Empty).Replace("'", "''") & "' WHERE computer_id = " & objRegisterNewClient.ComputerID
            BuildSQLLog(objRegisterNewClient.ActivityLog, trans)

            objRegisterNewClient.ActivityLog.FormAction = "Update"
            objRegisterNewClient.ActivityLog.LogRef = objRegisterNewClient.POSCode
            objRegisterNewClient.ActivityLog.RefType = "POS Code"
            BuildActivityLog(objRegisterNewClient.ActivityLog, trans)
            trans.Commit()
            Return True
        Catch ex As SqlException
            trans.Rollback()
            Throw ex
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Runs on the caller's transaction and connection, so committing or rolling back is left to
    ''' the caller. It uses its own ActivityLog, so the caller's log object keeps its values.
    ''' </summary>
    Public Function UpdateConfigValues(ByVal trans As SqlTransaction, ByVal strKey As String, ByVal strValue As String) As Boolean
        Try
            Dim strSQL As String = "UPDATE tblRCMSConfiguration SET  config_value = @ConfigValue WHERE config_name = @ConfigName"
            Dim cmd As New SqlCommand(strSQL, trans.Connection, trans)
            cmd.Parameters.AddWithValue("@ConfigValue", If(strValue, String.Empty))
            cmd.Parameters.AddWithValue("@ConfigName", If(strKey, String.Empty))
            ' If no row matches config_name, nothing is updated, yet the method still logs and
            ' returns True.
            Dim temp = cmd.ExecuteNonQuery()
            Dim objLog As New ActivityLog
            objLog.SQLType = "UPDATE"
            objLog.TableName = "tblRCMSConfiguration"
            objLog.SQL = "UPDATE tblRCMSConfiguration SET  config_value = '" & If(strValue, String.Empty).Replace("'", "''") & "' WHERE config_name = '" & If(strKey, String.Empty).Replace("'", "''") & "'"
            BuildSQLLog(objLog, trans)
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
