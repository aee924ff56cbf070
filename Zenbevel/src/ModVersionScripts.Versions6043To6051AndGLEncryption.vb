' Applies the database and report updates for releases 6043 through 6051, with one method per
' version, and converts the stored GL IDs from one encryption to another. Each version method
' follows the same path: build an ordered list of SQL script paths under Release, decide whether
' this machine should run them, write a banner to UpdateLog, run the scripts, then copy report
' files if a Release folder exists. ChangeGLEncryption is separate: it does all its reads and
' writes inside one SQL transaction and records a flag row so that it converts only once. Script
' and report files are resolved relative to Application.StartupPath.
Imports DAL
Imports Janus.Windows.GridEX
Imports Utility
Imports System.Windows.Forms
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Configuration
Imports System.Reflection
Imports EncryptionClassLibrary
Imports SMSUtility
Imports System.Net.Mail
Imports Model
Partial Module ModVersionScripts

    ''' <summary>
    ''' Returns True when the 6043 update finishes or when scripts are skipped for this machine, and
    ''' False after any shown error. A caller can therefore treat False as "stop the upgrade chain
    ''' here", because the error has already been shown to the user.
    ''' </summary>
    Private Function funUpdateVersion6043() As Boolean
        Try

            Dim strLogName As String = "UpdateLog"
            Dim colScripts As New Collection

            ' The version number is written into the log banner and passed to every funSaveToFile
            ' and funExecuteScriptFile call. Each version method must use its own number here so
            ' that log entries and script runs are tagged correctly.
            Dim dblVersion As Double = 6043
            Dim blnCopyReport As Boolean
            ' blnCopyReport is False only when the local server "." is not a publisher and
            ' replication is already done. For example, IsPublisher False and IsReplicationDone
            ' True give Not False And True, which is False, so scripts are skipped. A publisher
            ' always gets True. VB's And evaluates both calls.
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone Then
                blnCopyReport = False
            Else
                blnCopyReport = True
            End If

            ' Each path is relative to the startup folder that is later passed to
            ' funExecuteScriptFile, so the Release folder must sit next to the executable.
            colScripts.Add("Release\6043_1_frmGLAccConfig_Security.sql")
            colScripts.Add("Release\6043_2_frmGLAccConfig_Lang.sql")
            colScripts.Add("Release\6043_3_ShopMessagesPlacedUnderUtilities_Script.sql")
            colScripts.Add("Release\6043_4_STR Process_Button_Security.sql")
            colScripts.Add("Release\6043_5_frmGRN_BarcodeTemplateLabel.sql")
            colScripts.Add("Release\6043_6_frmProductBarcodes_BarcodeTemplateLable.sql")
            colScripts.Add("Release\6043_7_ShopDeviceConfig_SecurityScript.sql")
            colScripts.Add("Release\6043_8_ShopDeviceConfig_LangScript.sql")
            ' A VB Collection keeps insertion order, so 6043_11 and 6043_12 sit ahead of 6043_10
            ' in what funExecuteScriptFile receives.
            colScripts.Add("Release\6043_11__AltertblComputerList_PortInfo.sql")
            colScripts.Add("Release\6043_12_AltertblComputerList_PortInfo_NonRepl.sql")
            colScripts.Add("Release\6043_10_ShopDeviceConfig_MsgScript.sql")


            ' The banner, the scripts and the error handling all depend on this gate. A
            ' non-publisher replica that has already replicated writes no log entry and runs no
            ' scripts.
            If blnCopyReport Then
                ' The three banner lines frame the version, for example "===================  6043
                ' =============================", so that each run is easy to find in UpdateLog.
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "===============================================================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "===================  " & dblVersion & " =============================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "===============================================================", dblVersion)
                ' The server's date is used rather than the client clock, so log dates match the
                ' database even when workstation clocks drift. Only the date part is kept.
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)

                Try
                    ' A script failure is caught here, logged and shown, and the method returns
                    ' False.
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, colScripts, dblVersion)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try

                ' Clears the list after the scripts have run; nothing later in the method reads
                ' it.
                colScripts = Nothing
            End If

            ' Report copying is not controlled by blnCopyReport. It runs on any machine that has a
            ' Release folder under the startup path, including replicas that skipped the scripts.
            If Directory.Exists(Application.StartupPath & "\Release") Then

                funCopyReport("Account Reports", "\RptCustomerReport.rpt", True)
                funCopyReport("Account Reports", "\RptVendorLedger.rpt", True)

            End If


            ' Reaching this line means the scripts ran without throwing (or were skipped) and any
            ' report copies returned without an exception.
            Return True
        Catch Ex As Exception
            ' This is reached only for failures outside the inner Try, such as log writing,
            ' reading the server date or copying reports. It returns False as well.
            ShowErrorMessage(Ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The 6044 step follows the same sequence as 6043 with its own script list and one inventory
    ''' report. Its True and False results have the same meaning.
    ''' </summary>
    Private Function funUpdateVersion6044() As Boolean
        Try

            Dim strLogName As String = "UpdateLog"
            Dim colScripts As New Collection

            Dim dblVersion As Double = 6044
            Dim blnCopyReport As Boolean
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone Then
                blnCopyReport = False
            Else
                blnCopyReport = True
            End If

            colScripts.Add("Release\6044_1_sqlTempSelection.sql")
            colScripts.Add("Release\6044_2_sqlLang_BulkCardGen.sql")
            colScripts.Add("Release\6044_3_sqlLang_CustomerTitle.sql")
            colScripts.Add("Release\6044_4_sqlLang_MnuCustomer.sql")
            colScripts.Add("Release\6044_5_sqlLang_msgBulkMember.sql")
            colScripts.Add("Release\6044_6_LngMsgScript_MemberMailinglbl.sql")
            colScripts.Add("Release\6044_7_AlterSP_Membershipletter_New.sql")
            colScripts.Add("Release\6044_8_spMembershipMailinglbl.sql")
            colScripts.Add("Release\6044_9_AddRCMSKey_Block_Negative_Inventory_Sale.sql")
            colScripts.Add("Release\6044_10_SalesAndReturn_SearchInvoice_SecurityScript.sql")
            colScripts.Add("Release\6044_11_GLAccpountMappingLangScript.sql")
            colScripts.Add("Release\6044_12_NonPaymentTillLangScript.sql")
            colScripts.Add("Release\6044_13_NonPaymentTillLangScript2.sql")
            colScripts.Add("Release\6044_14_STR_RecvDate.sql")
            colScripts.Add("Release\6044_15_TmpLablesProductNameColumnLength250.sql")
            colScripts.Add("Release\6044_16_SystemConfig_Flag.sql")
            colScripts.Add("Release\6044_17_tblSalesLineItems_Alter_Table.sql")
            ' Same gate as in 6043: only publishers, or servers whose replication is not yet done,
            ' write the banner and run the 6044 scripts.
            If blnCopyReport Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "===============================================================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "===================  " & dblVersion & " =============================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "===============================================================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)

                Try
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, colScripts, dblVersion)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try

                colScripts = Nothing
            End If

            ' Only crptSt.rpt is copied for 6044, again whenever the Release folder exists,
            ' whatever the replication state.
            If Directory.Exists(Application.StartupPath & "\Release") Then
                funCopyReport("Inventory Reports", "\crptSt.rpt", True)
            End If

            Return True
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The 6045 step runs twelve scripts and then copies five report files across three report
    ''' folders. Scripts run only through the publisher and replication gate; reports are copied
    ''' only when the Release folder exists.
    ''' </summary>
    Private Function funUpdateVersion6045() As Boolean
        Try

            Dim strLogName As String = "UpdateLog"
            Dim colScripts As New Collection

            Dim dblVersion As Double = 6045
            Dim blnCopyReport As Boolean
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone Then
                blnCopyReport = False
            Else
                blnCopyReport = True
            End If

            colScripts.Add("Release\6045_1_NegitiveInventorySaleMsgScript.sql")
            colScripts.Add("Release\6045_2__Alternate Barcode Script.sql")
            colScripts.Add("Release\6045_3__STRProcess_Rpt_MsgScript.sql")
            colScripts.Add("Release\6045_4__SystemConfig_LabelScript.sql")
            colScripts.Add("Release\6045_5__AlterTblDefShops.sql")
            colScripts.Add("Release\6045_6__LngSelectedBarCode.sql")
            colScripts.Add("Release\6045_7_SpSalesInvoiceNew.sql")
            colScripts.Add("Release\6045_8_frmSystemConfiguration.sql")
            colScripts.Add("Release\6045_9__LngMsgScript_WelcomeScreen.sql")
            colScripts.Add("Release\6045_10__WecomeScreen_ConfigurationKey.sql")
            colScripts.Add("Release\6045_11_DefaultScanningMode@SystemConfig.sql")
            colScripts.Add("Release\6045_12__SystemConfig.sql")
            If blnCopyReport Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "===============================================================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "===================  " & dblVersion & " =============================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "===============================================================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)

                Try
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, colScripts, dblVersion)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try

                colScripts = Nothing
            End If

            ' Both .rpt and .rdlc files go through the same funCopyReport call. The first argument
            ' names the target report folder, and the second is the file name with a leading
            ' backslash.
            If Directory.Exists(Application.StartupPath & "\Release") Then
                funCopyReport("Inventory Reports", "\crptStrSS16.rpt", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4.rdlc", True)
                funCopyReport("Purchase", "\rptProductLabels5.rpt", True)
            End If

            Return True
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The 6046 step runs five scripts through the same gate and then copies two reports. Its True
    ''' and False results match the other version methods.
    ''' </summary>
    Private Function funUpdateVersion6046() As Boolean
        Try

            Dim strLogName As String = "UpdateLog"
            Dim colScripts As New Collection

            Dim dblVersion As Double = 6046
            Dim blnCopyReport As Boolean
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone Then
                blnCopyReport = False
            Else
                blnCopyReport = True
            End If

            colScripts.Add("Release\6046_1_AlterFun_GetSaleOtherIncome.sql")
            colScripts.Add("Release\6046_2_Shop_MsgReplication.sql")
            colScripts.Add("Release\6046_3_Shop_NewButton.sql")
            colScripts.Add("Release\6046_4_SystemConfigurationMissingUrdu.sql")
            colScripts.Add("Release\6046_5_Translator_Script.sql")
            If blnCopyReport Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "===============================================================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "===================  " & dblVersion & " =============================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "===============================================================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)

                Try
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, colScripts, dblVersion)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try

                colScripts = Nothing
            End If

            If Directory.Exists(Application.StartupPath & "\Release") Then
                funCopyReport("Inventory Reports", "\crptStrSS.rpt", True)
                ' rptInvoice3Inch.rdlc was also copied in 6045. Running both versions copies it
                ' twice, and the 6046 copy is the one that remains.
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
            End If

            Return True
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Re-encrypts the GL_ID, GL_ID1 and GL_ID2 values in tblGlConfiguration. Each value is
    ''' decrypted with DecryptWithALP and encrypted again with SymmetricEncryption.Encrypt. All
    ''' reads and writes share one transaction. strMessageLog is ByRef and appended to, so the
    ''' caller receives a progress log. On success the method returns True; on failure it rolls
    ''' back, appends an abort note and rethrows.
    ''' </summary>
    Public Function ChangeGLEncryption(ByRef strMessageLog As String) As Boolean
        ' The connection is opened before the Try, so a failure to connect reaches the caller
        ' directly. In that case no rollback runs and no abort note is appended.
        Dim cn As New SqlClient.SqlConnection(SQLHelper.CON_STR)
        cn.Open()
        ' Every query below passes this transaction, so the flag check, the three updates and the
        ' flag insert either all commit or are all rolled back.
        Dim trans As SqlClient.SqlTransaction = cn.BeginTransaction
        Dim rowAffects As Integer
        Try

            ' IsEncryptionUpdated is the marker written at the end of a successful run, which
            ' makes repeated calls harmless.
            Dim strSQL As String = "SELECT config_value FROM tblGlConfiguration WHERE config_name = 'IsEncryptionUpdated'"
            Dim val As String = SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing)
            ' Only the exact text True skips the conversion. In that case the log is cleared
            ' rather than appended to, and Exit Function leaves the default return value False.
            ' The Finally block still closes the connection.
            If val = "True" Then
                strMessageLog = ""
                Exit Function
            End If

            strMessageLog += "Changing encryption for GL IDs ..." + vbNewLine
            ' Sorting by config_name gives GL_ID, GL_ID1 and GL_ID2 in that order, because each
            ' later name extends the earlier one. The fixed row indexes below depend on this
            ' order.
            strSQL = "SELECT * From tblGlConfiguration WHERE (config_name IN ('GL_ID', 'GL_ID1', 'GL_ID2')) ORDER BY config_name"
            Dim dt As New DataTable
            dt = New DALReports().GetDataTable(strSQL, trans, CommandType.Text)


            ' All three rows must exist. With fewer rows, Rows(1) or Rows(2) throws, the catch
            ' rolls back, and the exception reaches the caller.
            Dim GL_Id As String = Utility.Utility.DecryptWithALP(dt.Rows(0)("config_value").ToString)
            Dim GL_Id1 As String = Utility.Utility.DecryptWithALP(dt.Rows(1)("config_value").ToString)
            Dim GL_Id2 As String = Utility.Utility.DecryptWithALP(dt.Rows(2)("config_value").ToString)

            ' An ID that decrypts to an empty string is not rewritten and adds no log line, but
            ' the run continues and the flag is still set.
            If GL_Id <> "" Then
                ' The re-encrypted text replaces the variable, so only the new form is written
                ' back through the parameter below.
                GL_Id = Utility.Utility.SymmetricEncryption.Encrypt(GL_Id, "f")

                strSQL = "UPDATE tblGlConfiguration SET " & _
                             " config_value = @config_value WHERE config_name = 'GL_ID'"

                ' The value is passed as a parameter rather than spliced into the SQL text, so
                ' encrypted characters cannot break the statement.
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@config_value", GL_Id)}, rowAffects)
                ' rowAffects is filled by ExecuteNonQuery through its last argument. A value of
                ' zero means no GL_ID row matched and is logged as not found, not treated as an
                ' error.
                If rowAffects > 0 Then
                    strMessageLog += "GL_ID updated successfully" + vbNewLine
                Else
                    strMessageLog += "Configuration value not found" + vbNewLine
                End If
            End If

            If GL_Id1 <> "" Then
                GL_Id1 = Utility.Utility.SymmetricEncryption.Encrypt(GL_Id1, "f")

                strSQL = "UPDATE tblGlConfiguration SET " & _
                                " config_value = @config_value WHERE config_name = 'GL_ID1'"


                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@config_value", GL_Id1)}, rowAffects)
                If rowAffects > 0 Then
                    strMessageLog += "GL_ID1 updated successfully" + vbNewLine
                Else
                    strMessageLog += "Configuration value not found" + vbNewLine

                End If
            End If

            If GL_Id2 <> "" Then
                GL_Id2 = Utility.Utility.SymmetricEncryption.Encrypt(GL_Id2, "f")

                strSQL = "UPDATE tblGlConfiguration SET " & _
                             " config_value = @config_value WHERE config_name = 'GL_ID2'"


                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@config_value", GL_Id2)}, rowAffects)
                If rowAffects > 0 Then
                    strMessageLog += "GL_ID2 updated successfully" + vbNewLine
                Else
                    strMessageLog += "Configuration value not found" + vbNewLine
                End If

            End If
            ' This line is appended whenever no exception occurred, even if some IDs were skipped
            ' or reported as not found.
            strMessageLog += "Password encrytpion changed successfully" + vbNewLine

            ' Inserting the flag with config_no 24 makes the next call return early at the check
            ' above. The flag row is committed together with the updated values.
            strSQL = "INSERT INTO tblGlConfiguration (config_no, config_name, config_value) " & _
                     " VALUES (24,'IsEncryptionUpdated','True') "
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, rowAffects)

            ' The commit is the only point where the new encryption becomes visible. An exception
            ' before this line leaves the stored IDs unchanged.
            trans.Commit()
            Return True

        Catch ex As Exception
            ' On rollback, the flag insert is undone as well, so the next call attempts the whole
            ' conversion again.
            trans.Rollback()
            strMessageLog += "Conversion aborted."
            Throw ex
        Finally
            ' Runs on success, on the early exit and on failure, so the connection is closed on
            ' every path through the Try.
            cn.Close()
        End Try

    End Function

    ''' <summary>
    ''' The 6050 step runs seventeen scripts through the publisher and replication gate and then
    ''' copies three invoice layouts. It returns False after a shown error.
    ''' </summary>
    Private Function funUpdateVersion6050() As Boolean
        Try

            Dim strLogName As String = "UpdateLog"
            Dim colScripts As New Collection

            Dim dblVersion As Double = 6050
            Dim blnCopyReport As Boolean
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone Then
                blnCopyReport = False
            Else
                blnCopyReport = True
            End If

            colScripts.Add("Release\6050_1_gmsgCompanySelection.sql")
            colScripts.Add("Release\6050_2__msgIntValidation.sql")
            colScripts.Add("Release\6050_3__PO_Product Purchase History_Security_Script.sql")
            colScripts.Add("Release\6050_4_Product Purchase History_Security_Script.sql")
            colScripts.Add("Release\6050_5_LanguageScript_SalesPersonRequire.sql")
            colScripts.Add("Release\6050_6_SalesPersonRequire.sql")
            colScripts.Add("Release\6050_7_D-30 Form Titel and Label_Script.sql")
            colScripts.Add("Release\6050_8_D-30 Menu Script.sql")
            colScripts.Add("Release\6050_9_D-31 Menu and Label_Script.sql")
            colScripts.Add("Release\6050_10_ D-30 Inventory Ageing Report label Update Script.sql")
            colScripts.Add("Release\6050_11_D-31 Ageing Report(Sale Based)  Menu,Title and Label Udated Script.sql")
            colScripts.Add("Release\6050_12__D31 Language Security Script1.sql")
            colScripts.Add("Release\6050_13__LanguageScript_New Message Enter Printer.sql")
            colScripts.Add("Release\6050_14_D-31 Laguage_Script2.sql")
            colScripts.Add("Release\6050_15__ New Message Sales Person Require.sql")
            colScripts.Add("Release\6050_16_Translator_Script_1.sql")
            colScripts.Add("Release\6050_17_Translator_Script.sql")

            If blnCopyReport Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "===============================================================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "===================  " & dblVersion & " =============================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "===============================================================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)

                Try
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, colScripts, dblVersion)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try

                colScripts = Nothing
            End If

            ' The NP variants of the 3-inch, 5-inch and A4 invoice layouts are added next to the
            ' files copied in 6045, not in place of them.
            If Directory.Exists(Application.StartupPath & "\Release") Then
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchNP.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchNP.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4NP.rdlc", True)
            End If

            Return True
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The 6051 step adds no scripts and copies no reports. Under the gate it writes the version
    ''' banner and calls funExecuteScriptFile with an empty collection.
    ''' </summary>
    Private Function funUpdateVersion6051() As Boolean
        Try

            Dim strLogName As String = "UpdateLog"
            Dim colScripts As New Collection

            Dim dblVersion As Double = 6051
            Dim blnCopyReport As Boolean
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone Then
                blnCopyReport = False
            Else
                blnCopyReport = True
            End If

            ' The banner is logged for 6051 even though the list holds no paths, so UpdateLog
            ' still shows that this version was applied.
            If blnCopyReport Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "===============================================================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "===================  " & dblVersion & " =============================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "===============================================================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)

                Try
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, colScripts, dblVersion)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogName, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try

                colScripts = Nothing
            End If

            ' With no report copy step, this method returns False only if logging, reading the
            ' server date or the script call throws.
            Return True
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
            Return False
        End Try
    End Function

End Module
