' Runs the database upgrade steps for versions 6052 and 6060 through 6063, in five functions that
' share one pattern. Each function decides whether this machine should run SQL. If it should, it
' writes a banner and the server date to an UpdateLog folder under the startup path, then passes
' an ordered Collection of relative script paths and its version number to
' UtilityDAL.funExecuteScriptFile. Afterwards, the steps that ship reports copy them with
' funCopyReport when a Release folder exists under the startup path, whether or not any scripts
' ran. A failed script is logged and shown and returns False; any other exception is shown and
' also gives False; otherwise the result is True.
Imports System.Security.Cryptography
Imports System.IO
Imports System.Windows.Forms
Imports DAL
Imports System.Data.SqlClient
Partial Module ModVersionScripts

    ''' <summary>
    ''' Upgrade step for 6052. It returns False when a script fails, which is caught and reported
    ''' inside, and also (the Boolean default) when something outside that inner block throws, such
    ''' as a log write, the server date lookup or the folder check.
    ''' </summary>
    Private Function funUpdateVersion6052() As Boolean
        Try
            ' Log folder name. Every log write below joins it to Application.StartupPath with a
            ' backslash, giving <startup path>\UpdateLog.
            Dim strFileDirectory As String = "UpdateLog"
            Dim strScripts As New Collection
            ' The version is a Double and is concatenated into the banner, so 6052 appears as
            ' "===================  6052 =============================". It is also passed to each
            ' log write and to the script runner.
            Dim dblCurrentVersion As Double = 6052
            Dim IsReplicationPublisher As Boolean
            ' VB's And evaluates both calls; it does not short-circuit. The flag ends up False
            ' only when IsPublisher(".") is False and IsReplicationDone is True. For example,
            ' IsPublisher True gives True whatever the replication state. IsPublisher False with
            ' IsReplicationDone False also gives True, so a machine where replication is not done
            ' still runs the scripts.
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone Then
                IsReplicationPublisher = False
            Else
                IsReplicationPublisher = True
            End If


            ' The paths are relative; the startup path goes to funExecuteScriptFile separately. A
            ' Collection keeps insertion order, so the 1_a drop file reaches the runner before the
            ' 1_b create file. Keep that order when adding entries.
            strScripts.Add("Release\6052_1_a_Drop_fnGetSalesOtherIncome.sql")
            strScripts.Add("Release\6052_1_b_Create_fnGetSalesOtherIncome.sql")

            ' Logging and scripts happen only when the flag is True. When it is False, control
            ' drops straight to the Release folder check and the function still returns True.
            If IsReplicationPublisher Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, "===============================================================", dblCurrentVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, "===================  " & dblCurrentVersion & " =============================", dblCurrentVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, "===============================================================", dblCurrentVersion)
                ' .Date keeps only the day part of GetServerDateTime's value. Concatenation then
                ' turns it into text using the current culture's date format.
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblCurrentVersion)
                Dim strMsg As String
                Try
                    ' The inner Try wraps only this call. If it fails, the four banner lines are
                    ' already written, so the log shows the header followed by the error line.
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString(), strScripts, dblCurrentVersion)
                Catch Ex As Exception
                    ' Inside a Catch, Err.Description holds the message of the caught exception,
                    ' so the log line is the localized error text followed by that message. The
                    ' exception is not rethrown; the function returns False.
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblCurrentVersion)
                    strMsg = GetMessageString("gMsgErrVerUpdate")
                    ShowErrorMessage(strMsg)
                    Return False
                End Try
                ' The Collection is not used after this point; setting it to Nothing only drops
                ' the reference.
                strScripts = Nothing
            End If


            If Directory.Exists(Application.StartupPath & "\Release") Then


            End If
            ' Non-publisher machines that ran nothing also reach this line. True therefore means
            ' no exception was caught, not that scripts were executed.
            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Upgrade step for 6060, following the 6052 flow. It runs 39 scripts when the publisher flag
    ''' is True and copies ten report files when the Release folder exists. It returns False on a
    ''' script failure or on any exception caught by the outer Catch, and True otherwise.
    ''' </summary>
    Private Function funUpdateVersion6060() As Boolean
        Try
            Dim strFileDirectory As String = "UpdateLog"
            Dim strScripts As New Collection
            Dim dblCurrentVersion As Double = 6060
            Dim IsReplicationPublisher As Boolean
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone Then
                IsReplicationPublisher = False
            Else
                IsReplicationPublisher = True
            End If


            ' The list skips 6060_3 and 6060_4. Only the Add order decides the order passed to the
            ' runner; the number in a file name plays no part in this code.
            strScripts.Add("Release\6060_1_a_vewDeliveryChallan.sql")
            strScripts.Add("Release\6060_1_b_vewDeliveryChallan.sql")
            strScripts.Add("Release\6060_2_a_vewInvoiceDetails.sql")
            strScripts.Add("Release\6060_2_b_vewInvoiceDetails.sql")
            strScripts.Add("Release\6060_5_InvoiceReports.sql")
            strScripts.Add("Release\6060_6_BlockAdjustment.sql")
            strScripts.Add("Release\6060_7_WastageDeifinition.sql")
            strScripts.Add("Release\6060_8_AutoBackupFormScheduling_SecurityScript.sql")
            strScripts.Add("Release\6060_9_BackupTime2.sql")
            strScripts.Add("Release\6060_10_BackupTime3.sql")
            strScripts.Add("Release\6060_11_ReplicationInterval.sql")
            strScripts.Add("Release\6060_12_SchemaMappingLabel.sql")
            strScripts.Add("Release\6060_13_ReplicateShop_LoginMessage.sql")
            strScripts.Add("Release\6060_14_frmShiftProduct_Security.sql")
            strScripts.Add("Release\6060_15_LngfrmShiftProduct.sql")
            strScripts.Add("Release\6060_16_gmsgShiftProduct_gstrMsgSureToSwitch_a.sql")
            strScripts.Add("Release\6060_17_gmsgShiftProduct_gstrMsgSureToSwitch_b.sql")
            strScripts.Add("Release\6060_18_gmsgShiftProduct_SameLineItm.sql")
            strScripts.Add("Release\6060_19_gmsgShiftProduct_SelectPrducts.sql")
            strScripts.Add("Release\6060_20_gmsgShiftProduct_SourceLItem.sql")
            strScripts.Add("Release\6060_21_gmsgShiftProduct_TargetLItem.sql")
            strScripts.Add("Release\6060_22_LngScript_MembershipCards.sql")
            strScripts.Add("Release\6060_23_Security Script_frmAutoBackup.sql")
            strScripts.Add("Release\6060_24_NPaymentTill.sql")
            strScripts.Add("Release\6060_25_G-05_GridColum_Title Changed.sql")
            strScripts.Add("Release\6060_26_Message For Invoice_Script.sql")
            strScripts.Add("Release\6060_27_Add_SysConfig_Key.sql")
            strScripts.Add("Release\6060_28_H06CustomerReceipts_Security_Script.sql")
            strScripts.Add("Release\6060_29_H06CustomerReceipts_LanguageScript.sql")
            strScripts.Add("Release\6060_30_Scriptforkhaadi(oldbarcodeflagmissing).sql")


            strScripts.Add("Release\6060_31_Alter_Table_TempLabels_Script.sql")
            strScripts.Add("Release\6060_32_H06CustomerReceiptsMenu_Script.sql")
            strScripts.Add("Release\6060_33_Lanbenex_LangScript_ProductBasedPrice.sql")
            strScripts.Add("Release\6060_34_Lanbenex_LostInTransit.sql")
            strScripts.Add("Release\6060_35_ShopAuditReport_Lang Script.sql")
            strScripts.Add("Release\6060_36_H06_Drop_Query.sql")
            strScripts.Add("Release\6060_37_H06_CustomerReceipts_StoredProcedure.sql")
            strScripts.Add("Release\6060_38_Alter_tblSalesNPTill.sql")
            'BackupTimeScript
            strScripts.Add("Release\6060_BackupTime1.sql")
            ' With the flag False (not a publisher, and replication done), none of the 39 scripts
            ' run and nothing is logged. The reports below are still copied.
            If IsReplicationPublisher Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, "===============================================================", dblCurrentVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, "===================  " & dblCurrentVersion & " =============================", dblCurrentVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, "===============================================================", dblCurrentVersion)
                ' This lookup sits outside the inner Try. If it throws, the outer Catch shows the
                ' raw exception message and the function returns False, with the banner already
                ' logged and no scripts run.
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblCurrentVersion)
                Dim strMsg As String
                Try
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString(), strScripts, dblCurrentVersion)
                Catch Ex As Exception
                    ' The log receives the localized text plus the exception message, but the
                    ' dialog shows only the localized text. The detail of a failed script is
                    ' therefore found only in UpdateLog.
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblCurrentVersion)
                    strMsg = GetMessageString("gMsgErrVerUpdate")
                    ShowErrorMessage(strMsg)
                    Return False
                End Try
                strScripts = Nothing
            End If


            ' This block runs regardless of the publisher flag. Each call passes a report folder
            ' name and a file name with a leading backslash, and every copy in this module passes
            ' True as the third argument.
            If Directory.Exists(Application.StartupPath & "\Release") Then
                funCopyReport("Account Reports", "\rptDaliySalesPositionReport.rpt", True)
                funCopyReport("Customer Reports", "\rptCustomerReceivableReport.rpt", True)
                funCopyReport("Sales Reports", "\rptChallanDelievery.rpt", True)
                funCopyReport("Sales Reports", "\rptInvoiceDetail.rpt", True)
                'Invoice Report
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchWithPriceQty.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchWithPriceQtyNP.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchNPWithDisc.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchWithDisc.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4NPWithDisc.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4WithDisc.rdlc", True)
            End If
            Return True

        Catch ex As Exception
            ' This Catch has no Return, so the function ends with the Boolean default, False. An
            ' exception in one funCopyReport call skips the remaining copies and reports False
            ' even though the scripts have already run.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Upgrade step for 6061. It runs five scripts only when the publisher flag is True, then
    ''' copies two customer report files if the Release folder exists.
    ''' </summary>
    Private Function funUpdateVersion6061() As Boolean
        Try
            Dim strFileDirectory As String = "UpdateLog"
            Dim strScripts As New Collection
            Dim dblCurrentVersion As Double = 6061
            Dim IsReplicationPublisher As Boolean
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone Then
                IsReplicationPublisher = False
            Else
                IsReplicationPublisher = True
            End If


            ' The Replicated and NonReplicated files are both added unconditionally and go to the
            ' runner in the same call. The code picks no script by replication state.
            strScripts.Add("Release\6061_1_AlterDefShop_Replicated.sql")
            strScripts.Add("Release\6061_2_AlterDefShop_NonReplicated.sql")
            strScripts.Add("Release\6061_3_Alter_spMemberInfoShopWise.sql")
            strScripts.Add("Release\6061_4_Alter_SPMemberShipCards.sql")
            strScripts.Add("Release\6061_5_SP_Stock_MutliShop.sql")

            If IsReplicationPublisher Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, "===============================================================", dblCurrentVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, "===================  " & dblCurrentVersion & " =============================", dblCurrentVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, "===============================================================", dblCurrentVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblCurrentVersion)
                Dim strMsg As String
                Try
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString(), strScripts, dblCurrentVersion)
                Catch Ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblCurrentVersion)
                    strMsg = GetMessageString("gMsgErrVerUpdate")
                    ShowErrorMessage(strMsg)
                    Return False
                End Try
                strScripts = Nothing
            End If


            ' These copies sit outside the publisher check, so a subscriber machine that skipped
            ' the scripts still receives both report files.
            If Directory.Exists(Application.StartupPath & "\Release") Then
                funCopyReport("Customer Reports", "\rptMemberClublist.rpt", True)
                funCopyReport("Customer Reports", "\rptMembershipCards.rpt", True)

            End If
            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Upgrade step for 6062. It runs two scripts under the publisher check and copies no report
    ''' files, so its result depends only on the logging and the script run.
    ''' </summary>
    Private Function funUpdateVersion6062() As Boolean
        Try
            Dim strFileDirectory As String = "UpdateLog"
            Dim strScripts As New Collection
            Dim dblCurrentVersion As Double = 6062
            Dim IsReplicationPublisher As Boolean
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone Then
                IsReplicationPublisher = False
            Else
                IsReplicationPublisher = True
            End If


            strScripts.Add("Release\6062_1_CR1209.sql")
            ' The file name contains spaces and an ampersand. It is stored as a plain string in
            ' the Collection and reaches the runner exactly as written, with no quoting done here.
            strScripts.Add("Release\6062_2_CR 1209 Sale&ReturnCopies.sql")

            If IsReplicationPublisher Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, "===============================================================", dblCurrentVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, "===================  " & dblCurrentVersion & " =============================", dblCurrentVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, "===============================================================", dblCurrentVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblCurrentVersion)
                Dim strMsg As String
                Try
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString(), strScripts, dblCurrentVersion)
                Catch Ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblCurrentVersion)
                    strMsg = GetMessageString("gMsgErrVerUpdate")
                    ShowErrorMessage(strMsg)
                    Return False
                End Try
                strScripts = Nothing
            End If


            If Directory.Exists(Application.StartupPath & "\Release") Then
            End If
            ' This return is reached both after a successful script run and on the non-publisher
            ' path where both scripts are skipped.
            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Upgrade step for 6063. It runs fourteen scripts under the publisher check, then copies six
    ''' report files into the Account Reports, Customer Reports and Purchase folders.
    ''' </summary>
    Private Function funUpdateVersion6063() As Boolean
        Try
            Dim strFileDirectory As String = "UpdateLog"
            Dim strScripts As New Collection
            Dim dblCurrentVersion As Double = 6063
            Dim IsReplicationPublisher As Boolean
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone Then
                IsReplicationPublisher = False
            Else
                IsReplicationPublisher = True
            End If


            strScripts.Add("Release\6063_1_UpdateSale.sql")
            strScripts.Add("Release\6063_2_CR1208.sql")
            strScripts.Add("Release\6063_3_CR1208_nptillDeleteLoaded.sql")
            strScripts.Add("Release\6063_4_CR1209.sql")
            ' The drop entry for spMembershipLetters is added before the entry that recreates it,
            ' and the runner receives them in that order.
            strScripts.Add("Release\6063_5_Drop_spMembershipLetters.sql")
            strScripts.Add("Release\6063_6_spMembershipLetters.sql")
            strScripts.Add("Release\6063_7_Update_tblmemberinfo_Script.sql")
            strScripts.Add("Release\6063_8_MemberShip_NewColumnadd_Script.sql")
            strScripts.Add("Release\6063_9_CR1209_nptillCopies.sql")
            strScripts.Add("Release\6063_10_ChangeProductRetailPrice.sql")
            strScripts.Add("Release\6063_11_CR1208_npTillSearchINvioce.sql")
            ' Entries 12 and 13 share a name suffix but are separate values. Collection.Add
            ' without a key accepts them both, and each is passed on in turn.
            strScripts.Add("Release\6063_12_spMembershipMailingLabel.sql")
            strScripts.Add("Release\6063_13_spMembershipMailingLabel.sql")
            strScripts.Add("Release\6063_14_Stock_MutliShop.sql")


            If IsReplicationPublisher Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, "===============================================================", dblCurrentVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, "===================  " & dblCurrentVersion & " =============================", dblCurrentVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, "===============================================================", dblCurrentVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblCurrentVersion)
                Dim strMsg As String
                Try
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString(), strScripts, dblCurrentVersion)
                Catch Ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strFileDirectory, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblCurrentVersion)
                    strMsg = GetMessageString("gMsgErrVerUpdate")
                    ShowErrorMessage(strMsg)
                    Return False
                End Try
                strScripts = Nothing
            End If


            If Directory.Exists(Application.StartupPath & "\Release") Then
                funCopyReport("Account Reports", "\RptCustomerReport.rpt", True)
                funCopyReport("Customer Reports", "\rptCustomerSalesReport.rpt", True)
                funCopyReport("Customer Reports", "\rptMemberDiscountCoupons.rpt", True)
                funCopyReport("Customer Reports", "\rptMemberLetters.rpt", True)
                ' This is the only copy into the Purchase folder anywhere in this module.
                funCopyReport("Purchase", "\rpt60_sheet.rpt", True)
                funCopyReport("Customer Reports", "\rptMembershipMailingLabel.rpt", True)
            End If
            Return True

        Catch ex As Exception
            ' An exception from any of the six copies lands here, skips the rest and yields False.
            ' This function does nothing to undo scripts that already ran in this step.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

End Module
