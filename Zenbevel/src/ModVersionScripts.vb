' Upgrades an installed database and its report files from one schema version to the next.
' GetVersionsDelta turns the gap between the stored schema version and the application version
' into a list of step numbers. funVersionUpdate takes a single step number and dispatches to the
' matching funUpdateVersionNNNN routine; funUpdateVersion6121, for example, writes a banner to the
' update log and runs that version's script files. funCopyReport moves a released report into the
' Reports folder and keeps the previous copy under OldReports. ChangeEncryption is a one-time
' conversion, guarded by a configuration flag, that re-encrypts configuration values and user
' passwords inside one SQL transaction, while ExpiryDate reads a stored license expiry date.
Imports DAL
Imports Utility
Imports System.IO
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Data.SqlClient
Imports System.Configuration

Partial Module ModVersionScripts

    ''' <summary>
    ''' Re-encrypts the named configuration values and each user password: every value is read,
    ''' passed through DecryptWithALP, and written back encrypted by SymmetricEncryption.Encrypt
    ''' with key "f". Progress goes into strMessageLog, and because that parameter is ByRef the
    ''' caller sees the text even when an exception escapes. When the IsEncryptionUpdated flag
    ''' already reads "True", the function returns False without changing anything.
    ''' </summary>
    Public Function ChangeEncryption(ByRef strMessageLog As String) As Boolean
        Dim sqlCon As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        sqlCon.Open()
        ' Every read and write below goes through this one transaction, so the conversion either
        ' commits as a whole at the end or is rolled back in the Catch, and a failure part way
        ' never leaves some values converted and others not.
        Dim sTx As SqlClient.SqlTransaction = sqlCon.BeginTransaction
        Dim result As Integer
        Dim str As String
        Try


            Dim isUpdated As String
            str = "SELECT config_value FROM tblRCMSConfiguration WHERE config_name = 'IsEncryptionUpdated'"
            ' The flag row is inserted only at the end of a successful run, so this check turns
            ' repeat calls into a no-op; the empty log returned here lets the caller tell this
            ' case apart from a real conversion.
            isUpdated = SQLHelper.ExecuteScaler(sTx, CommandType.Text, str, Nothing)
            If isUpdated = "True" Then
                strMessageLog = ""
                Return False
            End If

            ' The log is assigned here, not appended to, so any text the caller passed in is
            ' discarded.
            strMessageLog = "Updating encrypted flags..." & vbCrLf
            strMessageLog &= "Changing encryption for version ..." & vbCrLf
            str = "SELECT config_value FROM tblRCMSConfiguration  WHERE config_name = 'Version'"
            Dim versionVlaue As String
            versionVlaue = SQLHelper.ExecuteScaler(sTx, CommandType.Text, str, Nothing)
            'DECRYPT
            versionVlaue = DecryptWithALP(versionVlaue)

            ' Nothing is turned into an empty string so Encrypt always receives text; the UPDATE
            ' below then still runs and writes an encrypted empty value.
            If versionVlaue Is Nothing Then versionVlaue = ""

            str = "UPDATE tblRCMSConfiguration SET config_value = @config_value WHERE config_name = 'Version'"
            ' result receives the affected row count, and 0 means no 'Version' row exists. That
            ' case is only logged and does not abort the transaction. The same read, decrypt,
            ' default, encrypt, update pattern repeats for the four license entries below.
            SQLHelper.ExecuteNonQuery(sTx, CommandType.Text, str, New SqlParameter() {New SqlParameter("@config_value", SymmetricEncryption.Encrypt(versionVlaue, "f"))}, result)
            If result > 0 Then
                strMessageLog &= "Version updated successfully" & vbCrLf
            Else
                strMessageLog &= "Configuration value not found" & vbCrLf
            End If

            strMessageLog &= "Changing encryption for Shop License ..." & vbCrLf
            str = "SELECT config_value FROM tblRCMSConfiguration  WHERE config_name = 'Shop_License'"
            Dim shopLicense As String
            shopLicense = SQLHelper.ExecuteScaler(sTx, CommandType.Text, str, Nothing)
            'DECRYPT
            shopLicense = DecryptWithALP(shopLicense)

            If shopLicense Is Nothing Then shopLicense = ""

            str = "UPDATE tblRCMSConfiguration SET config_value = @config_value WHERE config_name = 'Shop_License'"
            SQLHelper.ExecuteNonQuery(sTx, CommandType.Text, str, New SqlParameter() {New SqlParameter("@config_value", SymmetricEncryption.Encrypt(shopLicense, "f"))}, result)
            If result > 0 Then
                strMessageLog &= "Shop License updated successfully" & vbCrLf
            Else
                strMessageLog &= "Configuration value not found" & vbCrLf
            End If

            strMessageLog &= "Changing encryption for POS License ..." & vbCrLf
            str = "SELECT config_value FROM tblRCMSConfiguration  WHERE config_name = 'POS_License'"
            Dim POSLicense As String
            POSLicense = SQLHelper.ExecuteScaler(sTx, CommandType.Text, str, Nothing)
            'DECRYPT
            POSLicense = DecryptWithALP(POSLicense)

            If POSLicense Is Nothing Then POSLicense = ""

            str = "UPDATE tblRCMSConfiguration SET config_value = @config_value WHERE config_name = 'POS_License'"
            SQLHelper.ExecuteNonQuery(sTx, CommandType.Text, str, New SqlParameter() {New SqlParameter("@config_value", SymmetricEncryption.Encrypt(POSLicense, "f"))}, result)
            If result > 0 Then
                strMessageLog &= "POS License updated successfully" & vbCrLf
            Else
                strMessageLog &= "Configuration value not found" & vbCrLf
            End If

            strMessageLog &= "Changing encryption for Terminal License ..." & vbCrLf
            str = "SELECT config_value FROM tblRCMSConfiguration  WHERE config_name = 'Terminal_License'"
            Dim terminalLicense As String
            terminalLicense = SQLHelper.ExecuteScaler(sTx, CommandType.Text, str, Nothing)
            'DECRYPT
            terminalLicense = DecryptWithALP(terminalLicense)

            If terminalLicense Is Nothing Then terminalLicense = ""

            str = "UPDATE tblRCMSConfiguration SET config_value = @config_value WHERE config_name = 'Terminal_License'"
            SQLHelper.ExecuteNonQuery(sTx, CommandType.Text, str, New SqlParameter() {New SqlParameter("@config_value", SymmetricEncryption.Encrypt(terminalLicense, "f"))}, result)
            If result > 0 Then
                strMessageLog &= "Terminal License updated successfully" & vbCrLf
            Else
                strMessageLog &= "Configuration value not found" & vbCrLf
            End If

            strMessageLog &= "Changing encryption for Replicated Shop License ..." & vbCrLf
            str = "SELECT config_value FROM tblRCMSConfiguration  WHERE config_name = 'replicated_shop_license'"
            Dim replicatedShopLicense As String
            replicatedShopLicense = SQLHelper.ExecuteScaler(sTx, CommandType.Text, str, Nothing)
            'DECRYPT
            replicatedShopLicense = DecryptWithALP(replicatedShopLicense)

            If replicatedShopLicense Is Nothing Then replicatedShopLicense = ""

            str = "UPDATE tblRCMSConfiguration SET config_value = @config_value WHERE config_name = 'replicated_shop_license'"
            SQLHelper.ExecuteNonQuery(sTx, CommandType.Text, str, New SqlParameter() {New SqlParameter("@config_value", SymmetricEncryption.Encrypt(replicatedShopLicense, "f"))}, result)
            If result > 0 Then
                strMessageLog &= "Replicated Shop License updated successfully" & vbCrLf
            Else
                strMessageLog &= "Configuration value not found" & vbCrLf
            End If


            strMessageLog &= "Changing encryption for Zenbevel IDs ..." & vbCrLf
            ' The three ID rows are fetched in one query, and it runs on sTx so it sees the same
            ' transaction as the updates.
            str = "SELECT config_name, config_value From tblRCMSConfiguration  WHERE (config_name IN ('ZENBEVEL_ID', 'ZENBEVEL_ID1', 'ZENBEVEL_ID2'))"
            Dim dtZenbevelIDs As New DataTable
            dtZenbevelIDs = New DALReports().GetDataTable(str, sTx, CommandType.Text)


            Dim str1, str2, str3 As String
            ' Rows are taken by position, so the table must hold at least three rows; with fewer,
            ' an exception is raised and the whole conversion is rolled back.
            str1 = DecryptWithALP(dtZenbevelIDs.Rows(0)("config_value").ToString)
            str2 = DecryptWithALP(dtZenbevelIDs.Rows(1)("config_value").ToString)
            str3 = DecryptWithALP(dtZenbevelIDs.Rows(2)("config_value").ToString)

            ' Unlike the entries above, an ID whose decrypted value is empty is skipped, so its
            ' row keeps its current value instead of being overwritten.
            If str1 <> "" Then
                str1 = SymmetricEncryption.Encrypt(str1, "f")
                str = "UPDATE tblRCMSConfiguration SET  config_value = @config_value WHERE config_name = 'ZENBEVEL_ID'"
                SQLHelper.ExecuteNonQuery(sTx, CommandType.Text, str, New SqlParameter() {New SqlParameter("@config_value", str1)}, result)
                If result > 0 Then
                    strMessageLog &= "ZENBEVEL_ID updated successfully" & vbCrLf
                Else
                    strMessageLog &= "Configuration value not found" & vbCrLf
                End If
            End If

            If str2 <> "" Then
                str2 = SymmetricEncryption.Encrypt(str2, "f")
                str = "UPDATE tblRCMSConfiguration SET  config_value = @config_value WHERE config_name = 'ZENBEVEL_ID1'"
                SQLHelper.ExecuteNonQuery(sTx, CommandType.Text, str, New SqlParameter() {New SqlParameter("@config_value", str2)}, result)
                If result > 0 Then
                    strMessageLog &= "ZENBEVEL_ID1 updated successfully" & vbCrLf
                Else
                    strMessageLog &= "Configuration value not found" & vbCrLf
                End If
            End If

            If str3 <> "" Then
                str3 = SymmetricEncryption.Encrypt(str3, "f")
                str = "UPDATE tblRCMSConfiguration SET  config_value = @config_value WHERE config_name = 'ZENBEVEL_ID2'"
                SQLHelper.ExecuteNonQuery(sTx, CommandType.Text, str, New SqlParameter() {New SqlParameter("@config_value", str3)}, result)
                If result > 0 Then
                    strMessageLog &= "ZENBEVEL_ID2 updated successfully" & vbCrLf
                Else
                    strMessageLog &= "Configuration value not found" & vbCrLf
                End If
            End If


            strMessageLog &= "Changing encryption for User Passwords ..." & vbCrLf

            str = "SELECT user_id, user_log_password FROM tblSecurityUser "
            Dim dt As New DataTable
            ' Loads every row of tblSecurityUser. Column 0 is the user id and column 1 the stored
            ' password, matching the order in the SELECT.
            dt = New DALReports().GetDataTable(str, sTx, CommandType.Text)

            Dim pwd As String
            For Each dr As DataRow In dt.Rows
                ' A NULL password comes back as DBNull, whose ToString is an empty string, so it
                ' is re-encrypted as an empty value.
                pwd = dr(1).ToString
                'DECRYPT
                pwd = DecryptWithALP(pwd)

                If pwd Is Nothing Then pwd = ""

                ' Each user gets its own UPDATE, keyed by the id read from the same row. The row
                ' count in result is not checked in this loop.
                str = "UPDATE tblSecurityUser SET user_log_password = @user_log_password WHERE user_id = " & CInt(dr(0))
                SQLHelper.ExecuteNonQuery(sTx, CommandType.Text, str, New SqlParameter() {New SqlParameter("@user_log_password", SymmetricEncryption.Encrypt(pwd, "f"))}, result)
            Next

            strMessageLog &= "Password encrytpion changed successfully" & vbCrLf


            ' Writing the flag inside the transaction means it exists only after every conversion
            ' above has succeeded, which is what the check at the top relies on.
            str = "INSERT INTO tblRCMSConfiguration (config_no, config_name, config_value) " & _
                  " VALUES (153,'IsEncryptionUpdated','True') "
            SQLHelper.ExecuteNonQuery(sTx, CommandType.Text, str, Nothing, result)
            ' Nothing is committed before this point, so none of the updates above is visible to
            ' other connections until now.
            sTx.Commit()

        Catch ex As Exception
            ' The rollback undoes every update, including ones already logged as successful, so an
            ' "updated successfully" line in the log does not mean the data changed.
            sTx.Rollback()
            strMessageLog &= "Conversion aborted."
            ' Rethrowing passes the failure to the caller after "Conversion aborted." has been
            ' appended to the partial log.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Runs the upgrade routine for exactly one schema version and returns False only when that
    ''' routine reports failure. A version with no Case, such as 6010 or 6047, runs nothing and
    ''' returns True. The Double is matched exactly, so a value with a fractional part never matches
    ''' a Case.
    ''' </summary>
    Public Function funVersionUpdate(ByVal dblSchemaVer As Double) As Boolean

        funVersionUpdate = True
        Try
            ' Registry write errors are swallowed so that a failure there never blocks the schema
            ' upgrade.
            Call WritePathInRegistry()
        Catch ex As Exception
        End Try

        Select Case dblSchemaVer
            Case 6011
                If Not funUpdateVersion6011() Then funVersionUpdate = False
            Case 6012
                If Not funUpdateVersion6012() Then funVersionUpdate = False
            Case 6013
                If Not funUpdateVersion6013() Then funVersionUpdate = False
            Case 6014
                If Not funUpdateVersion6014() Then funVersionUpdate = False
            Case 6015
                If Not funUpdateVersion6015() Then funVersionUpdate = False
            Case 6016
                If Not funUpdateVersion6016() Then funVersionUpdate = False
            Case 6017
                If Not funUpdateVersion6017() Then funVersionUpdate = False
            Case 6018
                If Not funUpdateVersion6018() Then funVersionUpdate = False
            Case 6019
                If Not funUpdateVersion6019() Then funVersionUpdate = False
            Case 6020
                If Not funUpdateVersion6020() Then funVersionUpdate = False
            Case 6021
                If Not funUpdateVersion6021() Then funVersionUpdate = False
            Case 6022
                If Not funUpdateVersion6022() Then funVersionUpdate = False
            Case 6023
                If Not funUpdateVersion6023() Then funVersionUpdate = False
            Case 6024
                If Not funUpdateVersion6024() Then funVersionUpdate = False
            Case 6025
                If Not funUpdateVersion6025() Then funVersionUpdate = False
            Case 6026
                If Not funUpdateVersion6026() Then funVersionUpdate = False
            Case 6027
                If Not funUpdateVersion6027() Then funVersionUpdate = False
            Case 6028
                If Not funUpdateVersion6028() Then funVersionUpdate = False
            Case 6029
                If Not funUpdateVersion6029() Then funVersionUpdate = False
            Case 6030
                If Not funUpdateVersion6030() Then funVersionUpdate = False
            Case 6031
                If Not funUpdateVersion6031() Then funVersionUpdate = False
            Case 6032
                If Not funUpdateVersion6032() Then funVersionUpdate = False
            Case 6033
                If Not funUpdateVersion6033() Then funVersionUpdate = False
            Case 6034
                If Not funUpdateVersion6034() Then funVersionUpdate = False
            Case 6035
                If Not funUpdateVersion6035() Then funVersionUpdate = False
            Case 6036
                If Not funUpdateVersion6036() Then funVersionUpdate = False
            Case 6037
                If Not funUpdateVersion6037() Then funVersionUpdate = False
            Case 6038
                If Not funUpdateVersion6038() Then funVersionUpdate = False
            Case 6039
                If Not funUpdateVersion6039() Then funVersionUpdate = False
            Case 6040
                If Not funUpdateVersion6040() Then funVersionUpdate = False
            Case 6041
                If Not funUpdateVersion6041() Then funVersionUpdate = False
            Case 6042
                If Not funUpdateVersion6042() Then funVersionUpdate = False
            Case 6043
                If Not funUpdateVersion6043() Then funVersionUpdate = False
            Case 6044
                If Not funUpdateVersion6044() Then funVersionUpdate = False
            Case 6045
                If Not funUpdateVersion6045() Then funVersionUpdate = False
            Case 6046
                If Not funUpdateVersion6046() Then funVersionUpdate = False
            Case 6050
                If Not funUpdateVersion6050() Then funVersionUpdate = False
            Case 6051
                If Not funUpdateVersion6051() Then funVersionUpdate = False
            Case 6052
                If Not funUpdateVersion6052() Then funVersionUpdate = False
            Case 6060
                If Not funUpdateVersion6060() Then funVersionUpdate = False
            Case 6061
                If Not funUpdateVersion6061() Then funVersionUpdate = False
            Case 6062
                If Not funUpdateVersion6062() Then funVersionUpdate = False
            Case 6063
                If Not funUpdateVersion6063() Then funVersionUpdate = False
            Case 6070
                If Not funUpdateVersion6070() Then funVersionUpdate = False
            Case 6071
                If Not funUpdateVersion6071() Then funVersionUpdate = False
            Case 6072
                If Not funUpdateVersion6072() Then funVersionUpdate = False
            Case 6073
                If Not funUpdateVersion6073() Then funVersionUpdate = False
            Case 6074
                If Not funUpdateVersion6074() Then funVersionUpdate = False
            Case 6075
                If Not funUpdateVersion6075() Then funVersionUpdate = False
            Case 6076
                If Not funUpdateVersion6076() Then funVersionUpdate = False
            Case 6080
                If Not funUpdateVersion6080() Then funVersionUpdate = False
            Case 6081
                If Not funUpdateVersion6081() Then funVersionUpdate = False
            Case 6082
                If Not funUpdateVersion6082() Then funVersionUpdate = False
            Case 6083
                If Not funUpdateVersion6083() Then funVersionUpdate = False
            Case 6090
                If Not funUpdateVersion6090() Then funVersionUpdate = False
            Case 6091
                If Not funUpdateVersion6091() Then funVersionUpdate = False
            Case 6092
                If Not funUpdateVersion6092() Then funVersionUpdate = False
            Case 6093
                If Not funUpdateVersion6093() Then funVersionUpdate = False
            Case 6094
                If Not funUpdateVersion6094() Then funVersionUpdate = False
            Case 6095
                If Not funUpdateVersion6095() Then funVersionUpdate = False
            Case 6096
                If Not funUpdateVersion6096() Then funVersionUpdate = False
            Case 6097
                If Not funUpdateVersion6097() Then funVersionUpdate = False
            Case 6098
                If Not funUpdateVersion6098() Then funVersionUpdate = False
            Case 6099
                If Not funUpdateVersion6099() Then funVersionUpdate = False
            Case 6100
                If Not funUpdateVersion6100() Then funVersionUpdate = False
            Case 6101
                If Not funUpdateVersion6101() Then funVersionUpdate = False
            Case 6102
                If Not funUpdateVersion6102() Then funVersionUpdate = False
            Case 6103
                If Not funUpdateVersion6103() Then funVersionUpdate = False
            Case 6104
                If Not funUpdateVersion6104() Then funVersionUpdate = False
            Case 6105
                If Not funUpdateVersion6105() Then funVersionUpdate = False
            Case 6106
                If Not funUpdateVersion6106() Then funVersionUpdate = False
            Case 6107
                If Not funUpdateVersion6107() Then funVersionUpdate = False
            Case 6108
                If Not funUpdateVersion6108() Then funVersionUpdate = False
            Case 6109
                If Not funUpdateVersion6109() Then funVersionUpdate = False
            Case 6110
                If Not funUpdateVersion6110() Then funVersionUpdate = False
            Case 6111
                If Not funUpdateVersion6111() Then funVersionUpdate = False
            Case 6112
                If Not funUpdateVersion6112() Then funVersionUpdate = False
            Case 6113
                If Not funUpdateVersion6113() Then funVersionUpdate = False
            Case 6114
                If Not funUpdateVersion6114() Then funVersionUpdate = False
            Case 6115
                If Not funUpdateVersion6115() Then funVersionUpdate = False
            Case 6116
                If Not funUpdateVersion6116() Then funVersionUpdate = False
            Case 6117
                If Not funUpdateVersion6117() Then funVersionUpdate = False
            Case 6118
                If Not funUpdateVersion6118() Then funVersionUpdate = False
            Case 6119
                If Not funUpdateVersion6119() Then funVersionUpdate = False
            Case 6120
                If Not funUpdateVersion6120() Then funVersionUpdate = False
            Case 6121
                If Not funUpdateVersion6121() Then funVersionUpdate = False
        End Select
    End Function

    'Copy new report to Reports Folder
    Private Function funCopyReport(ByVal strFolderName As String, ByVal strFileName As String, Optional ByVal blnisNew As Boolean = False) As Boolean
        ' Returns True only when a release copy of the report exists and has been copied into
        ' Reports. When the release file is missing, the Try ends without a Return and the default
        ' False comes back, as it also does on any exception.
        Dim strAppPath As String
        Dim strNewFilePath As String
        Dim strMasterFilePath As String
        Dim strOldFilePath As String

        Try
            ' Makes sure the startup path ends in a backslash so the subfolder names can be
            ' appended directly.
            If Right(Application.StartupPath, 1) = "\" Then
                strAppPath = Application.StartupPath
            Else
                strAppPath = Application.StartupPath & "\"
            End If

            If Directory.Exists(strAppPath & "Reports\" & strFolderName) = False Then
                Directory.CreateDirectory(strAppPath & "Reports\" & strFolderName)
            End If

            ' strFolderName and strFileName are joined with no separator, so the folder name must
            ' carry its own trailing backslash; for example, "Sales\" and "Daily.rpt" give
            ' Release\Sales\Daily.rpt.
            strNewFilePath = strAppPath & "Release\" & strFolderName & strFileName
            strMasterFilePath = strAppPath & "Reports\" & strFolderName & strFileName
            strOldFilePath = strAppPath & "OldReports\" & strFolderName & strFileName


            If IO.File.Exists(strNewFilePath) Then
                If IO.File.Exists(strMasterFilePath) Then
                    Dim fileSystemInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(strMasterFilePath)
                    ' Clearing the read-only attribute first lets the Delete below succeed on a
                    ' protected file.
                    fileSystemInfo.IsReadOnly = False

                    If Directory.Exists(strAppPath & "OldReports\" & strFolderName) = False Then
                        Directory.CreateDirectory(strAppPath & "OldReports\" & strFolderName)
                    End If

                    ' Any error while clearing the backup's attribute is ignored, for example when
                    ' no earlier backup exists yet, so the copy below can still create or
                    ' overwrite it.
                    Try
                        Dim fileSystemInfoOld As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(strOldFilePath)
                        fileSystemInfoOld.IsReadOnly = False

                    Catch exDel As Exception


                    End Try

                    ' The current master is copied over any earlier backup before it is removed,
                    ' so OldReports holds only the most recent previous version.
                    File.Copy(strMasterFilePath, strOldFilePath, True)
                    File.Delete(strMasterFilePath)

                End If

                ' Overwrite is allowed here, which also covers a master that still exists because
                ' the branch above did not run.
                File.Copy(strNewFilePath, strMasterFilePath, True)

                Return True
            End If

        Catch exc As Exception
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Lists the schema steps between the two versions. For example, schema 6100 and application
    ''' 6103 give 3 steps and a four-slot array holding 6101, 6102, 6103 and 0. A schema that is
    ''' equal or newer yields a single 0. A schema below 6010 throws, with the message text on the
    ''' outer exception and the title text on the inner one.
    ''' </summary>
    Public Function GetVersionsDelta(ByVal dblSchemaVersion As Double, _
                                        ByVal dblApplicaitonVersion As Double) As Double()
        Dim dblVersionsStepsNumber As Double
        Dim dblVersions() As Double
        Try
            If dblSchemaVersion < 6010 Then
                Throw New Exception(GetMessageString("gMsgSchemaVerMsg"), _
                            New Exception(GetMessageString("gMsgSchemaVerTitle")))
            Else
                If dblSchemaVersion < dblApplicaitonVersion Then
                    dblVersionsStepsNumber = dblApplicaitonVersion - dblSchemaVersion
                    ' ReDim takes an upper bound, not a length, so the array has one more slot
                    ' than there are steps; the loop fills all but that last slot, which stays 0.
                    ReDim dblVersions(dblVersionsStepsNumber)

                    For intIndex As Integer = 0 To dblVersionsStepsNumber - 1
                        If dblSchemaVersion + intIndex + 1 > 6010 Then
                            dblVersions(intIndex) = dblSchemaVersion + intIndex + 1
                        End If
                    Next

                    Return dblVersions

                Else

                    ' A single element left at 0 signals that no upgrade steps are needed.
                    ReDim dblVersions(0)
                    Return dblVersions
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try


    End Function


    ''' <summary>
    ''' Reads the software license expiry date stored under ZenbevelLED. A NULL value falls back to
    ''' 2000-01-01. A missing row throws "Key doesn't Exists". If several rows match, the last one
    ''' read wins. Convert.ToDateTime parses with the current culture, so the stored text must be a
    ''' date in that culture's format.
    ''' </summary>
    Private Function ExpiryDate() As Date
        Dim softLicenceExpiryDate As Date

        Try
            Dim sqlQuery As String
            sqlQuery = "SELECT isnull(config_value,'2000-01-01') FROM tblRCMSConfiguration WHERE config_name='ZenbevelLED'"

            ' Uses its own connection from CON_STR rather than any caller's transaction, and the
            ' Using block disposes the reader whether the loop finishes or throws.
            Using dr As SqlClient.SqlDataReader = _
                            SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sqlQuery, Nothing)
                If dr.HasRows Then
                    While dr.Read
                        softLicenceExpiryDate = Convert.ToDateTime(dr(0).ToString())
                    End While
                Else   'If the Key ZenbevelLED Does not exists then throw Exception
                    Throw New Exception("Key doesn't Exists")
                End If
            End Using

            Return softLicenceExpiryDate

        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Scripts are skipped on a database that is not the publisher once replication is done, so
    ''' replicated subscribers take changes from the publisher. Script errors are logged and shown,
    ''' and the function returns False. An error outside that inner block reaches the
    ''' outer Catch, which leaves the result at its default of False.
    ''' </summary>
    Private Function funUpdateVersion6121() As Boolean
        ' Log file name, placed in the application startup folder; every entry written below is
        ' tagged with dblSchemaVer.
        Dim strUpdateLog As String = "UpdateLog"
        Dim clUpdateScriptFiles As New Collection
        Dim dblSchemaVer As Double = 6121
        Dim blnCanUpdate As Boolean
        Try
            ' VB's And does not short-circuit, so both the publisher check and the replication
            ' check run every time.
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                blnCanUpdate = False
            Else
                blnCanUpdate = True
            End If
            If blnCanUpdate Then
                '*************** Write Log in update log file ***************
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLog, "===============================================================", dblSchemaVer)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLog, "===================  " & dblSchemaVer & " =============================", dblSchemaVer)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLog, "===============================================================", dblSchemaVer)
                ' The update date comes from the server clock through CBOCollectionDAL, and .Date
                ' drops the time of day.
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLog, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblSchemaVer)
                Try

                    ' The script runner receives the startup folder, the collection and the
                    ' version number; no entries are added to clUpdateScriptFiles here before the
                    ' call.
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, clUpdateScriptFiles, dblSchemaVer)

                Catch ex As Exception

                    ' In VB a Catch sets the Err object, so Err.Description carries the caught
                    ' exception's message.
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLog, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblSchemaVer)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False

                End Try

                clUpdateScriptFiles = Nothing

            End If
            If Directory.Exists(Application.StartupPath + "\Release") Then

            End If
            ' True is also returned when the scripts were skipped on a subscriber, so the caller
            ' cannot tell a skip from a completed run.
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function


End Module
