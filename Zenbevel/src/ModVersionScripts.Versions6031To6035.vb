' Applies database releases 6031 through 6035, one function per release, and reports whether each
' succeeded. Each function builds an ordered Collection of SQL script paths under Release and
' checks the replication role to decide whether to run them. If it runs them, it writes a banner
' and date to the UpdateLog file beside the executable and passes the whole list to
' UtilityDAL.funExecuteScriptFile. Afterwards, if a Release folder exists under the startup path,
' it copies that release's report files with funCopyReport. A failed script run is logged with its
' version and returns False, and any other exception is shown and also yields False.
Imports System.Data.SqlClient
Imports System.IO
Imports DAL
Partial Module ModVersionScripts

    '************************************************
    'Setup version update scripts
    '************************************************
    Private Function funUpdateVersion6031() As Boolean
        ' Applies release 6031. Its scripts run unless this database is a replicated subscriber.
        ' Report templates are then refreshed if a Release folder exists. Returns False when a
        ' script fails. It also returns False, the Boolean default, when something else throws,
        ' after the message is shown.
        Try
            ' This is a bare file name. Each log write joins it to Application.StartupPath with a
            ' backslash, so the log lands in the application folder as UpdateLog.
            Dim strLogFileName As String = "UpdateLog"
            ' The log writes and the script runner all receive this value, which tags every entry
            ' with the release. As a Double, 6031 concatenates into text as 6031, with no decimal
            ' part.
            Dim dblCurrentLoadedVersion As Double
            Dim colUpdateScripts As New Collection
            Dim blnTobeExecute As Boolean

            dblCurrentLoadedVersion = 6031
            ' VB And does not short-circuit, so both IsPublisher(".") and IsReplicationDone() are
            ' called every time. Only the combination of not a publisher and replication done
            ' skips the scripts. A publisher, or any server where replication is not done, runs
            ' them.
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                blnTobeExecute = False
            Else
                blnTobeExecute = True
            End If
            ' Collection keeps insertion order, so the scripts are handed over in the order added
            ' here. A new script must be inserted where it has to run relative to its neighbours.
            ' The paths are relative, and the startup path is passed to the runner separately.
            colUpdateScripts.Add("Release\6031_1_New Mesage Scripts_Script.sql")
            colUpdateScripts.Add("Release\6031_2_spSalesInvoice.sql")
            colUpdateScripts.Add("Release\6031_3_Grid_CSV_Button_Language_Script.sql")
            colUpdateScripts.Add("Release\6031_4_Add_RCMSConfigKey.sql")
            colUpdateScripts.Add("Release\6031_5_C-41.sql")
            colUpdateScripts.Add("Release\6031_6_Jordan_LanguageScripts.sql")
            colUpdateScripts.Add("Release\6031_7_tempTable.sql")
            colUpdateScripts.Add("Release\6031_8_PhysicalAudit_UnExpectedError.sql")

            If blnTobeExecute = True Then
                ' Four banner lines are written before any script runs, so a failing run still
                ' leaves a header that names its release. For 6031 the middle line becomes
                ' nineteen equals signs, two spaces, 6031, a space and the closing equals signs.
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, "===============================================================", dblCurrentLoadedVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, "===================  " & dblCurrentLoadedVersion & " =============================", dblCurrentLoadedVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, "===============================================================", dblCurrentLoadedVersion)
                ' .Date drops the time of day, so only the calendar date from GetServerDateTime is
                ' logged. It is converted to text with the current culture's date format.
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblCurrentLoadedVersion)
                Try
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, colUpdateScripts, dblCurrentLoadedVersion)
                Catch ex As Exception
                    ' Inside a Catch, VB fills the Err object from the caught exception, so
                    ' Err.Description carries ex's message. It is appended straight after the
                    ' localized prefix with no separator between them.
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblCurrentLoadedVersion)
                    ' The dialog shows only the localized text. The exception detail goes to the
                    ' log line above.
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    ' Returning here skips the report copy below, so after a failed script run the
                    ' report files are left as they were.
                    Return False
                End Try
                colUpdateScripts = Nothing
            End If

            ' Runs whether the scripts ran or were skipped. A subscriber that skipped its
            ' scripts still gets the refreshed report templates.
            If Directory.Exists(Application.StartupPath & "\Release") = True Then

                ' The result of funCopyReport is ignored. Only an exception thrown from it reaches
                ' the outer Catch and turns the result into False. The first argument is the
                ' report folder and the second is the file name with its leading backslash.
                funCopyReport("Shop Activiites", "\crptPosCashFlowClientReport.rpt", True)
                funCopyReport("Shop Activiites", "\crptShiftInventoryDetails.rpt", True)
                funCopyReport("Shop Activiites", "\crptPosCashFlowSummaryReport.rpt", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4.rdlc", True)
                funCopyReport("Purchase", "\crptPurchaseNew.rpt", True)
                funCopyReport("Purchase", "\crptPurchaseReturn.rpt", True)
                funCopyReport("Purchase", "\crptPurchaseOrderNew.rpt", True)
                funCopyReport("Purchase", "\rptCongnitiveLabels.rpt", True)

            End If

            ' Reached only when no script failed.
            Return True
        Catch ex As Exception
            ' This catches failures outside the script run, such as the replication check, the log
            ' writes or a report copy. Unlike a script failure, nothing is written to UpdateLog
            ' for these.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    Private Function funUpdateVersion6032() As Boolean
        ' Release 6032, same flow as 6031. Scripts are skipped on a replicated non-publisher.
        ' A failed script run is logged and returns False. The report copy depends only on the
        ' Release folder.
        Try
            Dim strLogFileName As String = "UpdateLog"
            Dim dblCurrentLoadedVersion As Double
            Dim colUpdateScripts As New Collection
            Dim blnTobeExecute As Boolean

            ' The release number tags this run's log banner and is passed to the script runner.
            dblCurrentLoadedVersion = 6032
            ' Both calls are evaluated because And does not short-circuit. The scripts are skipped
            ' only on a server that is not a publisher and reports replication done.
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                blnTobeExecute = False
            Else
                blnTobeExecute = True
            End If
            ' Order matters here. Lettered pairs such as 4a and 4b, 5a and 5b, and 7a and 7b are
            ' added as two separate entries, with the a file first.
            colUpdateScripts.Add("Release\6032_1_IncomeAcctAmtValidation.sql")
            colUpdateScripts.Add("Release\6032_2_ New Message Shop Closing.sql")
            colUpdateScripts.Add("Release\6032_3_Message Alter for strProcessAdjustment.sql")
            colUpdateScripts.Add("Release\6032_4a_Add20RsCol_tblPosCashFlowReport.sql")
            colUpdateScripts.Add("Release\6032_4b_Add20RsCol_tblPosCashFlowReport.sql")
            colUpdateScripts.Add("Release\6032_5a_POSScripts.sql")
            colUpdateScripts.Add("Release\6032_5b_POSScripts.sql")
            colUpdateScripts.Add("Release\6032_6_ New Message STR InProcess Save.sql")
            colUpdateScripts.Add("Release\6032_7a_WeightedAvgCostAddedinTblProductionInventory.sql")
            colUpdateScripts.Add("Release\6032_7b_WeightedAvgCostAddedinTblProductionInventory.sql")
            colUpdateScripts.Add("Release\6032_8_Update STR Delivery Media.sql")
            colUpdateScripts.Add("Release\6032_9_Update tblSTR.sql")

            If blnTobeExecute = True Then
                ' The banner is written only when the scripts will run. A skipped release leaves
                ' no trace in UpdateLog.
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, "===============================================================", dblCurrentLoadedVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, "===================  " & dblCurrentLoadedVersion & " =============================", dblCurrentLoadedVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, "===============================================================", dblCurrentLoadedVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblCurrentLoadedVersion)
                Try
                    ' One call runs the whole list. A failure anywhere in it lands in the Catch
                    ' below, which returns False.
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, colUpdateScripts, dblCurrentLoadedVersion)
                Catch ex As Exception
                    ' Err.Description holds the message of the exception just caught. The message
                    ' is logged under version 6032 after the localized prefix.
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblCurrentLoadedVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                colUpdateScripts = Nothing
            End If
            ' Copies run even when the scripts were skipped. After a script failure they do not
            ' run, because the Catch above has already returned.
            If Directory.Exists(Application.StartupPath & "\Release") = True Then


                ' The two cash flow reports are copied again in this release, in the reverse order
                ' from 6031.
                funCopyReport("Shop Activiites", "\crptPosCashFlowSummaryReport.rpt", True)
                funCopyReport("Shop Activiites", "\crptPosCashFlowClientReport.rpt", True)
                funCopyReport("Inventory Reports", "\crptStrSS.rpt", True)
            End If

            ' Not reached after a script failure.
            Return True
        Catch ex As Exception
            ' Ending the function here with no Return gives the Boolean default, False. So a
            ' failure in a report copy also reports the release as failed.
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Applies release 6033. Its twenty-five scripts run unless this server is a replicated
    ''' non-publisher. On success, if a Release folder exists, only the 3-inch invoice template is
    ''' refreshed. It returns False when the script run throws, or when anything else throws after
    ''' its message is shown.
    ''' </summary>
    Private Function funUpdateVersion6033() As Boolean
        Try
            Dim strLogFileName As String = "UpdateLog"
            Dim dblCurrentLoadedVersion As Double
            Dim colUpdateScripts As New Collection
            Dim blnTobeExecute As Boolean

            ' This value appears in the log banner and is passed to funExecuteScriptFile, so
            ' entries are grouped under 6033.
            dblCurrentLoadedVersion = 6033
            ' The non-short-circuit And calls both checks. Only not-publisher combined with
            ' replication-done sets the flag to False.
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                blnTobeExecute = False
            Else
                blnTobeExecute = True
            End If
            ' The list is filled in insertion order and goes to the runner as one unit. Keep
            ' lettered parts together in a-to-h order when adding entries, as with 13a through 13h
            ' below.
            colUpdateScripts.Add("Release\6033_1a_SecurityUser_AllowPOSDiscountEditing.sql")
            colUpdateScripts.Add("Release\6033_1b_SecurityUser_AllowPOSDiscountEditing.sql")
            colUpdateScripts.Add("Release\6033_2a_SecurityUser_AllowPOSPriceEditing.sql")
            colUpdateScripts.Add("Release\6033_2b_SecurityUser_AllowPOSPriceEditing.sql")
            colUpdateScripts.Add("Release\6033_3a_SecurityUser_RestrictPOSCustomerEntry.sql")
            colUpdateScripts.Add("Release\6033_3b_SecurityUser_RestrictPOSCustomerEntry.sql")
            colUpdateScripts.Add("Release\6033_4a_SecurityUser_RestrictPOSProductEntry.sql")
            colUpdateScripts.Add("Release\6033_4b_SecurityUser_RestrictPOSProductEntry.sql")
            colUpdateScripts.Add("Release\6033_5_KIOSK_FormNameNew.sql")
            colUpdateScripts.Add("Release\6033_6_RCMSKey_DefaultBackupLoc.sql")
            colUpdateScripts.Add("Release\6033_7_RCMSKey_DefaultBackupLoc_LangScript.sql")
            colUpdateScripts.Add("Release\6033_8_RCMSKey_WghtBarcodePattern_LangScript.sql")
            colUpdateScripts.Add("Release\6033_9_SecurityUser_LangScript.sql")
            colUpdateScripts.Add("Release\6033_10_SaleStockLabelAdd.sql")
            colUpdateScripts.Add("Release\6033_11_sp_stock.sql")
            colUpdateScripts.Add("Release\6033_12a_sp_Stock_for_GRN.sql")
            colUpdateScripts.Add("Release\6033_12b_sp_Stock_for_GRN.sql")
            colUpdateScripts.Add("Release\6033_13a_Translator_Script.sql")
            colUpdateScripts.Add("Release\6033_13b_Translator_Script.sql")
            colUpdateScripts.Add("Release\6033_13c_Translator_Script.sql")
            colUpdateScripts.Add("Release\6033_13d_Translator_Script.sql")
            colUpdateScripts.Add("Release\6033_13e_Translator_Script.sql")
            colUpdateScripts.Add("Release\6033_13f_Translator_Script.sql")
            colUpdateScripts.Add("Release\6033_13g_Translator_Script.sql")
            colUpdateScripts.Add("Release\6033_13h_Translator_Script.sql")

            ' The list is built even when the flag is False, but then it is never passed on.
            If blnTobeExecute = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, "===============================================================", dblCurrentLoadedVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, "===================  " & dblCurrentLoadedVersion & " =============================", dblCurrentLoadedVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, "===============================================================", dblCurrentLoadedVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblCurrentLoadedVersion)
                Try
                    ' The runner gets the startup folder and the relative paths together. An
                    ' exception from any script in the list ends the whole call.
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, colUpdateScripts, dblCurrentLoadedVersion)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblCurrentLoadedVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    ' This return prevents the template copy below, so invoices keep their older
                    ' layout when the database update fails.
                    Return False
                End Try
                colUpdateScripts = Nothing
            End If
            If Directory.Exists(Application.StartupPath & "\Release") = True Then

                ' The copy depends only on the Release folder under the startup path, not on
                ' whether the scripts ran.
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)

            End If

            ' True means no exception occurred. Because the replication check can skip the
            ' scripts, it does not prove they ran.
            Return True
        Catch ex As Exception
            ' This catches errors outside the inner Try, including the replication calls and the
            ' log writes. Control falls off the end of the function, so it returns False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Applies release 6034 with the same skip rule, logging and failure handling as the other
    ''' releases, then refreshes nine report files when a Release folder is present.
    ''' </summary>
    Private Function funUpdateVersion6034() As Boolean
        Try
            Dim strLogFileName As String = "UpdateLog"
            Dim dblCurrentLoadedVersion As Double
            Dim colUpdateScripts As New Collection
            Dim blnTobeExecute As Boolean

            ' This value is written into the banner as 6034 and tags the error line if the run
            ' fails.
            dblCurrentLoadedVersion = 6034
            ' Both checks run on each call. A replicated subscriber skips all thirty-three scripts
            ' as a unit; no single script is chosen by role here.
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                blnTobeExecute = False
            Else
                blnTobeExecute = True
            End If
            colUpdateScripts.Add("Release\6034_1_gstrMsgCustomerMappingReq.sql")
            colUpdateScripts.Add("Release\6034_2_gstrMsgSupplierMappingReq.sql")
            colUpdateScripts.Add("Release\6034_3_AddLang_chkCreateCusSupinGLtoo.sql")
            colUpdateScripts.Add("Release\6034_4_AddLang_grpGLMapping.sql")
            colUpdateScripts.Add("Release\6034_5_AddLang_lblCustomerAccHead.sql")
            colUpdateScripts.Add("Release\6034_6_AddLang_lblSupplierAccHead.sql")
            colUpdateScripts.Add("Release\6034_7_AddRCMSKey_CustomerSubSubAccHead.sql")
            colUpdateScripts.Add("Release\6034_8_AddRCMSKey_IsAutoCreateCusSuppinGL.sql")
            colUpdateScripts.Add("Release\6034_9_AddRCMSKey_SupplierSubSubAccHead.sql")
            colUpdateScripts.Add("Release\6034_10_gstrMsgCashInHandUnMappped.sql")
            colUpdateScripts.Add("Release\6034_11_gstrMsgCostofGoodsSoldAccUnMapped.sql")
            colUpdateScripts.Add("Release\6034_12_gstrMsgSaleAccUnMappped.sql")
            colUpdateScripts.Add("Release\6034_13_gstrMsgShopExpAccUnMapped.sql")
            colUpdateScripts.Add("Release\6034_14_gstrMsgStockValAccUnMapped.sql")
            colUpdateScripts.Add("Release\6034_15_gstrMsgUnMapppedCust1.sql")
            colUpdateScripts.Add("Release\6034_16_gstrMsgUnMapppedCust2.sql")
            ' The NonReplicated and Replicated scripts are both added to the one list. Selection
            ' by role happens only through the flag above, which covers the whole list.
            colUpdateScripts.Add("Release\6034_17_NonReplicated_tblDefShopOpenBalance.sql")
            colUpdateScripts.Add("Release\6034_18_Replicated_tblDefShopOpenBalance.sql")
            colUpdateScripts.Add("Release\6034_19_CompList_NonPayTil_NonReplicated.sql")
            colUpdateScripts.Add("Release\6034_20_CompList_NonPayTil_Replicated.sql")
            colUpdateScripts.Add("Release\6034_21_InvLevelManual_ChangeCaptions.sql")
            colUpdateScripts.Add("Release\6034_22_InvLevelManual_MoveToConfig.sql")
            colUpdateScripts.Add("Release\6034_23_RegNewClient_NonPaymentTil_LangScript.sql")
            colUpdateScripts.Add("Release\6034_24_UtilityMenuChange.sql")
            colUpdateScripts.Add("Release\6034_25_CrateTableTblSalesNPTill.sql")
            colUpdateScripts.Add("Release\6034_26_CrateTableTblSalesLineItemsNPTill.sql")
            colUpdateScripts.Add("Release\6034_27_Security Script frmNonPaymentTill.sql")
            colUpdateScripts.Add("Release\6034_28_frmNonPaymentTill_LanguageScript.sql")
            ' 29a and 29b are separate entries added in that order, so the list passes them on in
            ' sequence.
            colUpdateScripts.Add("Release\6034_29a_spBillInvoiceNew.sql")
            colUpdateScripts.Add("Release\6034_29b_spBillInvoiceNew.sql")
            colUpdateScripts.Add("Release\6034_30_ChangeSTR_FormCaption.sql")
            colUpdateScripts.Add("Release\6034_31_Inventory Ageing Report_Security_Script.sql")
            colUpdateScripts.Add("Release\6034_32_D-30 InventoryAgeingReport.sql")



            ' The four banner writes, then one runner call, follow the pattern of every release in
            ' this module.
            If blnTobeExecute = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, "===============================================================", dblCurrentLoadedVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, "===================  " & dblCurrentLoadedVersion & " =============================", dblCurrentLoadedVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, "===============================================================", dblCurrentLoadedVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblCurrentLoadedVersion)
                Try
                    ' One call covers every entry. If it throws, none of the report copies below
                    ' take place.
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, colUpdateScripts, dblCurrentLoadedVersion)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblCurrentLoadedVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                colUpdateScripts = Nothing
            End If
            ' Reached after the scripts succeed or are skipped. Directory.Exists returns False
            ' when the folder is missing, and then no copy is tried.
            If Directory.Exists(Application.StartupPath & "\Release") = True Then
                ' The file name, including its parentheses, is passed unchanged. Copies run one
                ' after another, so an exception here stops the remaining copies and returns False
                ' through the outer Catch.
                funCopyReport("Sales Reports\Sales Invoices\Custom Invoice", "\rptCustomInvoiceGroupA4(GALNOLIO).rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchNP.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchNP.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4NP.rdlc", True)
                funCopyReport("Sales Reports", "\rptSaleInvoice.rdlc", True)
                funCopyReport("Audit Reports", "\rptShopAuditing.rpt", True)

            End If

            ' True is returned even if the scripts were skipped, so callers cannot tell a skipped
            ' release from an applied one by this value.
            Return True
        Catch ex As Exception
            ' The message is shown and the function falls through to its end, returning the
            ' default False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Applies release 6035, the largest list here with forty-four scripts. It uses the same
    ''' replication skip, logging, failure return and report copy as the other releases.
    ''' </summary>
    Private Function funUpdateVersion6035() As Boolean
        Try
            Dim strLogFileName As String = "UpdateLog"
            Dim dblCurrentLoadedVersion As Double
            Dim colUpdateScripts As New Collection
            Dim blnTobeExecute As Boolean

            ' 6035 is passed to every log write and to the script runner.
            dblCurrentLoadedVersion = 6035
            ' The scripts run on a publisher, or on any server where IsReplicationDone() is False.
            ' Otherwise they are skipped.
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                blnTobeExecute = False
            Else
                blnTobeExecute = True
            End If
            ' Entries are added in numeric order from 1 to 44, and the Collection passes them on
            ' in that order.
            colUpdateScripts.Add("Release\6035_1_cboTableCollection.sql")
            colUpdateScripts.Add("Release\6035_2_sp_stock.sql")
            colUpdateScripts.Add("Release\6035_3_CboTableCollection1.sql")
            colUpdateScripts.Add("Release\6035_4_CboTableCollection2.sql")
            colUpdateScripts.Add("Release\6035_5_CboTableCollection3.sql")
            colUpdateScripts.Add("Release\6035_6_CboTableCollection4.sql")
            colUpdateScripts.Add("Release\6035_7_CboTableCollection5.sql")
            colUpdateScripts.Add("Release\6035_8_CboTableCollection6.sql")
            colUpdateScripts.Add("Release\6035_9_CboTableCollection7.sql")
            colUpdateScripts.Add("Release\6035_10_LangDisc_btnCloseDaysList.sql")
            colUpdateScripts.Add("Release\6035_11_LangDisc_btnCloseShopList.sql")
            colUpdateScripts.Add("Release\6035_12_GridDeleteButton.sql")
            colUpdateScripts.Add("Release\6035_13_frmSystemConfiguration.sql")
            colUpdateScripts.Add("Release\6035_14_Morgan_NewMenus.sql")
            colUpdateScripts.Add("Release\6035_15_Account Help.sql")
            colUpdateScripts.Add("Release\6035_16_Add Config values.sql")
            colUpdateScripts.Add("Release\6035_17_Add New Customer.sql")
            colUpdateScripts.Add("Release\6035_18_Add Supplier.sql")
            colUpdateScripts.Add("Release\6035_19_Attribute Selection Help.sql")
            colUpdateScripts.Add("Release\6035_20_Customer Help.sql")
            colUpdateScripts.Add("Release\6035_21_Employee Help.sql")
            colUpdateScripts.Add("Release\6035_22_Invoice Help.sql")
            colUpdateScripts.Add("Release\6035_23_Product Code Help.sql")
            colUpdateScripts.Add("Release\6035_24_Product Combo Help.sql")
            colUpdateScripts.Add("Release\6035_25_Product Template Help.sql")
            colUpdateScripts.Add("Release\6035_26_Progress Bar.sql")
            colUpdateScripts.Add("Release\6035_27_Report Attribute.sql")
            colUpdateScripts.Add("Release\6035_28_Report Template.sql")
            colUpdateScripts.Add("Release\6035_29_Shop Selection Help.sql")
            colUpdateScripts.Add("Release\6035_30_STR Help.sql")
            colUpdateScripts.Add("Release\6035_31_frmAccountHelp.sql")
            colUpdateScripts.Add("Release\6035_32_frmAddSupplier.sql")
            colUpdateScripts.Add("Release\6035_33_frmAttributeSelection.sql")
            colUpdateScripts.Add("Release\6035_34_frmAttributeSelectionHelp.sql")
            colUpdateScripts.Add("Release\6035_35_frmCustomerHelp.sql")
            colUpdateScripts.Add("Release\6035_36_frmDefProduct.sql")
            colUpdateScripts.Add("Release\6035_37_frmEmployeeHelp.sql")
            colUpdateScripts.Add("Release\6035_38_frmHelpAddNewCustomer.sql")
            colUpdateScripts.Add("Release\6035_39_frmInvoiceHelp.sql")
            colUpdateScripts.Add("Release\6035_40_frmProductCodeHelp.sql")
            colUpdateScripts.Add("Release\6035_41_frmProductTemplateHelp.sql")
            colUpdateScripts.Add("Release\6035_42_frmReportTemplate.sql")
            colUpdateScripts.Add("Release\6035_43_frmShopSelectionHelp.sql")
            colUpdateScripts.Add("Release\6035_44_ValidateReversal_Msg.sql")


            ' Logging starts only once the flag says the scripts will run.
            If blnTobeExecute = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, "===============================================================", dblCurrentLoadedVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, "===================  " & dblCurrentLoadedVersion & " =============================", dblCurrentLoadedVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, "===============================================================", dblCurrentLoadedVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblCurrentLoadedVersion)
                Try
                    ' Any exception from the script list is caught here, not by the outer Catch.
                    ' So the error is logged under 6035 before the generic message is shown.
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, colUpdateScripts, dblCurrentLoadedVersion)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblCurrentLoadedVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    ' This False comes from the inner Catch, after both the log write and the
                    ' dialog.
                    Return False
                End Try
                colUpdateScripts = Nothing
            End If
            ' The check is against the Release folder under the startup path. A missing folder
            ' silently skips both copies.
            If Directory.Exists(Application.StartupPath & "\Release") = True Then
                ' The returned value is discarded, so only an exception from the copy affects the
                ' function's result.
                funCopyReport("Purchase", "\crptPurchaseOrder.rpt", True)
                funCopyReport("Audit Reports", "\rptProductAudit.rpt", True)

            End If

            ' True here does not mean the scripts ran. They may have been skipped.
            Return True
        Catch ex As Exception
            ' This shows the raw exception message, without the localized prefix used for script
            ' failures. The function then returns the default False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

End Module
