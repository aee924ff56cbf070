' Each function applies one database release, 6016 through 6023, in the same three steps. First it
' decides from frmLogin whether this machine runs the release's SQL scripts. Then it builds an
' ordered Collection of script names, writes a four-line header to the UpdateLog file and hands
' the list to funExecuteScriptFile. Last, whether or not scripts ran, it copies that release's
' report layouts with funCopyReport when a Release folder exists beside the executable. A script
' failure is caught locally, logged with gMsgErrVerUpdate and returns False; any other exception
' reaches the outer Catch, shows its message and also yields False. The functions share no fields:
' each builds its own locals and relies only on the module's helpers.
Imports DAL

Partial Module ModVersionScripts


#Region "SCRIPTS"

    ''' <summary>
    ''' Applies release 6016. It runs the scripts and writes the log only when replication allows,
    ''' then copies three report layouts if a Release folder sits beside the executable. It returns
    ''' False when a script fails, and also when an exception reaches the outer Catch, since a
    ''' Boolean function with no Return yields False.
    ''' </summary>
    Private Function funUpdateVersion6016() As Boolean
        ' Only funExecuteScriptFile has its own inner Try. An exception from the frmLogin checks,
        ' the header logging, the server date call or a report copy lands in the outer Catch.
        Try
            Dim strlogFile As String = "UpdateLog"
            Dim strScriptFiles As New Collection
            Dim dblVersion As Double = 6016
            Dim IsReplicationDone As Boolean
            ' The local flag is True when the scripts should run, despite its name. VB's And does
            ' not short-circuit, so both IsPublisher(".") and IsReplicationDone are evaluated
            ' every time. Example: IsPublisher False and IsReplicationDone True gives False, so
            ' logging and scripts are skipped. Any case where IsPublisher returns True gives True.
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone Then
                IsReplicationDone = False
            Else
                IsReplicationDone = True
            End If


            ''''''''''''''''''''' SCRIPTS """""""""""""""""""""""""""""""
            strScriptFiles.Add("Release\6016_1_Add RCMS Keys.sql")
            ' The Collection keeps insertion order, so scripts are listed in the numeric order of
            ' their prefixes. Names such as 6016_1 contain spaces and are passed exactly as
            ' written.
            strScriptFiles.Add("Release\6016_2_UpdateLanguageBasedControls.sql")
            strScriptFiles.Add("Release\6016_3_AddValueInCboTableCollection.sql")


            ' When the flag is False, no header is written and no script is passed on. The method
            ' still goes on to the report copies and can return True.
            If IsReplicationDone = True Then


                ' The log path is the startup folder plus the bare name, so a startup folder of
                ' C:\Pos gives C:\Pos\UpdateLog with no extension added here. dblVersion is passed
                ' with every line.
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===============================================================", dblVersion)
                ' The Double 6016 concatenates as "6016", so the middle banner reads
                ' "===================  6016 =============================".
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===============================================================", dblVersion)
                ' .Date drops the time of day from the server's clock. VB's string conversion of a
                ' Date whose time is midnight shows only the date, in the current culture's
                ' format. If GetServerDateTime throws, the outer Catch handles it and nothing
                ' further is logged.
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblVersion)

                ' This inner Try keeps a script failure from reaching the outer Catch. The failure
                ' is logged and shown, and the method returns False.
                Try
                    ' The startup folder and the relative "Release\..." names are passed as
                    ' separate arguments, together with the version number.
                    funExecuteScriptFile(Application.StartupPath.ToString, strScriptFiles, dblVersion)
                Catch ex As Exception
                    ' The localized message and the exception's description are joined with no
                    ' separator between them.
                    funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                ' The list is cleared only inside this branch. The report step below does not use
                ' it.
                strScriptFiles = Nothing
            End If

            ''''''''''''''''''''' RELEASE FOLDER ''''''''''''''''''''''''

            If IO.Directory.Exists(Application.StartupPath & "\Release") Then

                'COPY REPORTS
                funCopyReport("Shop Activiites", "\crptPosCashFlowSummaryReport.rpt", True)
                ' These copies do not depend on the replication flag, only on the Release folder.
                ' The first argument is a folder name passed as written, and each file name begins
                ' with a backslash.
                funCopyReport("Shop Activiites", "\crptPosCashFlowClientReport.rpt", True)
                funCopyReport("Shop Activiites", "\crptShiftInventoryDetails.rpt", True)
            End If
            ' This is also reached when scripts were skipped. It is not reached if a report copy
            ' throws, even after every script has already run.
            Return True
        Catch ex As Exception
            ' Unlike a script failure, this path shows the raw exception text and writes nothing
            ' to UpdateLog.
            ShowErrorMessage(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Applies release 6017 in the same way as 6016, with eleven script entries and one Purchase
    ''' report. It returns False on a script failure or an uncaught exception.
    ''' </summary>
    Private Function funUpdateVersion6017() As Boolean
        Try
            Dim strlogFile As String = "UpdateLog"
            Dim strScriptFiles As New Collection
            Dim dblVersion As Double = 6017
            Dim IsReplicationDone As Boolean
            ' This rule is repeated in all eight functions, so a change to it must be made in each
            ' of them.
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone Then
                IsReplicationDone = False
            Else
                IsReplicationDone = True
            End If

            ''''''''''''''''''''' SCRIPTS """""""""""""""""""""""""""""""
            strScriptFiles.Add("Release\6017_1_LanguageBasedScriptChanges.sql")
            strScriptFiles.Add("Release\6017_2_UpdateSecurityScripts.sql")
            strScriptFiles.Add("Release\6017_3_AlterTable.sql")

            ' The drop and create scripts share number 4. Insertion order places the drop ahead of
            ' the create, so keep the pair adjacent and in this order.
            strScriptFiles.Add("Release\6017_4_Drop_spPurchaseReturn.sql")
            strScriptFiles.Add("Release\6017_4_Create_spPurchaseReturn.sql")

            strScriptFiles.Add("Release\6017_5_KIOSK_SecurityScript.sql")
            strScriptFiles.Add("Release\6017_6_ALTER_tblSecurityUser_ApplyAdjustment.sql")
            strScriptFiles.Add("Release\6017_7_Add_RCMSConfigKey.sql")
            strScriptFiles.Add("Release\6017_8_UpdateGRNSecScript.sql")
            strScriptFiles.Add("Release\6017_9_UpdateStockReportSecScript.sql")
            strScriptFiles.Add("Release\6017_10_UpdateArticleMovementReportCaption.sql")
            ' Only in this branch are the header and the eleven scripts handled. The Purchase
            ' report below is copied in either case.
            If IsReplicationDone = True Then


                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblVersion)

                Try
                    funExecuteScriptFile(Application.StartupPath.ToString, strScriptFiles, dblVersion)
                Catch ex As Exception
                    ' Err.Description is the caught exception's message here. The method then
                    ' returns False.
                    funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                ' Cleared here as in 6016; nothing after this point reads the list.
                strScriptFiles = Nothing
            End If

            ''''''''''''''''''''' RELEASE FOLDER ''''''''''''''''''''''''

            If IO.Directory.Exists(Application.StartupPath & "\Release") Then
                'COPY REPORTS
                funCopyReport("Purchase", "\crptPurchaseReturn.rpt", True)
            End If
            ' A False result from the outer Catch can come after every script succeeded, for
            ' example when the crptPurchaseReturn copy throws.
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Applies release 6018, two message scripts and one Account Reports layout, with the same
    ''' replication check and failure handling as 6016.
    ''' </summary>
    Private Function funUpdateVersion6018() As Boolean
        Try
            Dim strlogFile As String = "UpdateLog"
            Dim strScriptFiles As New Collection
            Dim dblVersion As Double = 6018
            Dim IsReplicationDone As Boolean
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone Then
                IsReplicationDone = False
            Else
                IsReplicationDone = True
            End If

            ''''''''''''''''''''' SCRIPTS """""""""""""""""""""""""""""""
            strScriptFiles.Add("Release\6018_1_MessagesScript.sql")
            ' Both scripts run in one call, so a failure in either one logs the error and returns
            ' False for the whole release.
            strScriptFiles.Add("Release\6018_2_NewEngMsgs.sql")

            If IsReplicationDone = True Then


                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblVersion)

                Try
                    funExecuteScriptFile(Application.StartupPath.ToString, strScriptFiles, dblVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                strScriptFiles = Nothing
            End If

            ''''''''''''''''''''' RELEASE FOLDER ''''''''''''''''''''''''
            If IO.Directory.Exists(Application.StartupPath & "\Release") Then
                ' RptVendorLedger is copied again into the same folder by funUpdateVersion6021.
                funCopyReport("Account Reports", "\RptVendorLedger.rpt", True)
            End If
            ' Reached whether or not the two scripts ran, as long as the copy did not throw.
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Applies release 6019 with twelve script entries and two Customer Reports layouts. It follows
    ''' the same flow as 6016.
    ''' </summary>
    Private Function funUpdateVersion6019() As Boolean
        Try
            Dim strlogFile As String = "UpdateLog"
            Dim strScriptFiles As New Collection
            Dim dblVersion As Double = 6019
            Dim IsReplicationDone As Boolean
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone Then
                IsReplicationDone = False
            Else
                IsReplicationDone = True
            End If
            ''''''''''''''''''''' SCRIPTS """""""""""""""""""""""""""""""
            strScriptFiles.Add("Release\6019_1_Security_Customer_Sale_Summary.sql")
            ' The letter suffixes keep the drop (2a) before the create (2b) of the same procedure.
            ' Insertion order, not the letters, fixes that order in the Collection.
            strScriptFiles.Add("Release\6019_2a_Drop_SPCustomerSaleSummary.sql")
            strScriptFiles.Add("Release\6019_2b_Create_SPCustomerSaleSummary.sql")

            strScriptFiles.Add("Release\6019_3_CboTableCollection.sql")
            strScriptFiles.Add("Release\6019_4_Missing_Security_Script.sql")
            strScriptFiles.Add("Release\6019_5_QuickDef_Tooltip_Script.sql")
            strScriptFiles.Add("Release\6019_6_Alter_tblMemberReceipt.sql")
            strScriptFiles.Add("Release\6019_7_EnglMessages.sql")
            strScriptFiles.Add("Release\6019_8_UpdateStockReportSecScript.sql")
            strScriptFiles.Add("Release\6019_10_Add_RCMSConfigKey.sql")
            ' This script's name refers to a unique key. If existing rows break that key, the
            ' exception is caught by the inner Catch, logged, and the method returns False.
            strScriptFiles.Add("Release\6019_11_UniqueKeyOnShopProductInventory.sql")
            strScriptFiles.Add("Release\6019_12_D25_Secrurity_Script.sql")


            ' If the flag is False, none of the twelve entries is handled, including the
            ' unique-key script.
            If IsReplicationDone = True Then


                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblVersion)

                Try
                    funExecuteScriptFile(Application.StartupPath.ToString, strScriptFiles, dblVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                strScriptFiles = Nothing
            End If

            ''''''''''''''''''''' RELEASE FOLDER ''''''''''''''''''''''''
            If IO.Directory.Exists(Application.StartupPath & "\Release") Then
                'COPY REPORTS
                funCopyReport("Customer Reports", "\rptCustomerSaleSummary.rpt", True)
                ' rptCustomerSaleSummary above is copied again by funUpdateVersion6021.
                funCopyReport("Customer Reports", "\RptCustomerOrder.rpt", True)
            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Applies release 6020 with thirteen script entries and seven report layouts spread over three
    ''' folders.
    ''' </summary>
    Private Function funUpdateVersion6020() As Boolean
        Try
            Dim strlogFile As String = "UpdateLog"
            Dim strScriptFiles As New Collection
            Dim dblVersion As Double = 6020
            Dim IsReplicationDone As Boolean
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone Then
                IsReplicationDone = False
            Else
                IsReplicationDone = True
            End If


            ''''''''''''''''''''' SCRIPTS """""""""""""""""""""""""""""""
            strScriptFiles.Add("Release\6020_1_Add_RCMSConfigKey.sql")
            strScriptFiles.Add("Release\6020_2_UpdateCreditCardLable.sql")
            strScriptFiles.Add("Release\6020_3_SP_Stock_ForallShop.sql")
            strScriptFiles.Add("Release\6020_4_Update_STRMenu.sql")
            strScriptFiles.Add("Release\6020_5_Sample_msgs.sql")
            ' spRevenueOtherIncome is touched by 6020_6 and 6020_7 here and again by 6022_11.
            strScriptFiles.Add("Release\6020_6_spRevenueOtherIncome.sql")
            strScriptFiles.Add("Release\6020_7_spRevenueOtherIncome1.sql")
            strScriptFiles.Add("Release\6020_8_Update_TblLanguageBasedCtrl.sql")
            strScriptFiles.Add("Release\6020_9_Update_TblLanguageBasedCtrl_ForCustomerLedger.sql")
            strScriptFiles.Add("Release\6020_10_Update_TblLanguageBasedCtrl_ForSupplierLedger.sql")
            ' 11a is added before 11b. Both names refer to the same view name, so their order in
            ' the list matters.
            strScriptFiles.Add("Release\6020_11a_vwtemp.sql")
            strScriptFiles.Add("Release\6020_11b_vwtemp.sql")
            strScriptFiles.Add("Release\6020_12_AlterTbReceivableandPayable.sql")


            If IsReplicationDone = True Then


                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblVersion)

                Try
                    funExecuteScriptFile(Application.StartupPath.ToString, strScriptFiles, dblVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                strScriptFiles = Nothing
            End If

            ''''''''''''''''''''' RELEASE FOLDER ''''''''''''''''''''''

            If IO.Directory.Exists(Application.StartupPath & "\Release") Then
                'COPY REPORTS
                funCopyReport("Purchase", "\crptPurchaseOrderBal.rpt", True)
                ' Several of these layouts are copied again by later releases:
                ' crptPurchaseOrderBal and crptStrCrossTab in 6022, rptPurchaseInvoice in 6023 and
                ' rptRevenueOtherIncome in 6021 and 6022.
                funCopyReport("Purchase", "\rptgrnreport.rpt", True)
                funCopyReport("Purchase", "\rptPurchaseInvoice.rpt", True)
                funCopyReport("Purchase", "\rptGRNDateWiseReport.rpt", True)
                funCopyReport("Purchase", "\rptgrnsummaryReport.rpt", True)
                funCopyReport("Account Reports", "\rptRevenueOtherIncome.rpt", True)
                funCopyReport("Inventory Reports", "\crptStrCrossTab.rpt", True)

            End If

            ' Reached after all seven copies, whether or not the scripts ran.
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Applies release 6021 with five scripts and seven report layouts. Failure handling is as in
    ''' 6016.
    ''' </summary>
    Private Function funUpdateVersion6021() As Boolean
        Try
            Dim strlogFile As String = "UpdateLog"
            Dim strScriptFiles As New Collection
            Dim dblVersion As Double = 6021
            Dim IsReplicationDone As Boolean
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone Then
                IsReplicationDone = False
            Else
                IsReplicationDone = True
            End If

            ''''''''''''''''''''' SCRIPTS """""""""""""""""""""""""""""""
            strScriptFiles.Add("Release\6021_1_spPurchase.sql")
            ' This name and the next contain spaces; they are passed exactly as written.
            strScriptFiles.Add("Release\6021_2_Final Message Script.sql")
            strScriptFiles.Add("Release\6021_3_frmSystemConfiguration_Use Enhanced Invoice.sql")
            strScriptFiles.Add("Release\6021_4_Language_NewCtrls_Script.sql")
            strScriptFiles.Add("Release\6021_5_alter_tbReceivableandPayable.sql")


            If IsReplicationDone = True Then


                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblVersion)

                Try
                    funExecuteScriptFile(Application.StartupPath.ToString, strScriptFiles, dblVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                strScriptFiles = Nothing
            End If

            ''''''''''''''''''''' RELEASE FOLDER ''''''''''''''''''''''

            If IO.Directory.Exists(Application.StartupPath & "\Release") Then
                'COPY REPORTS
                funCopyReport("Account Reports", "\rptBusinessWorth.rpt", True)
                ' Every layout in this block was also copied by an earlier release except
                ' rptBusinessWorth, RptCustomerReport, rptCustomerSalesReport and crptPurchase.
                funCopyReport("Account Reports", "\RptCustomerReport.rpt", True)
                funCopyReport("Account Reports", "\rptRevenueOtherIncome.rpt", True)
                funCopyReport("Account Reports", "\RptVendorLedger.rpt", True)
                funCopyReport("Customer Reports", "\rptCustomerSalesReport.rpt", True)
                funCopyReport("Customer Reports", "\rptCustomerSaleSummary.rpt", True)
                funCopyReport("Purchase", "\crptPurchase.rpt", True)
            End If

            ' A throw from any of the seven copies skips this line and yields False from the outer
            ' Catch.
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Applies release 6022 with eleven scripts and six layouts, three of them .rdlc files rather
    ''' than .rpt.
    ''' </summary>
    Private Function funUpdateVersion6022() As Boolean
        Try
            Dim strlogFile As String = "UpdateLog"
            Dim strScriptFiles As New Collection
            Dim dblVersion As Double = 6022
            Dim IsReplicationDone As Boolean
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone Then
                IsReplicationDone = False
            Else
                IsReplicationDone = True
            End If

            ''''''''''''''''''''' SCRIPTS """""""""""""""""""""""""""""""
            strScriptFiles.Add("Release\6022_1_DuplicateSessionName.sql")
            strScriptFiles.Add("Release\6022_2_SessionNameRequired.sql")
            strScriptFiles.Add("Release\6022_3_C31GridCaptionChange.sql")
            strScriptFiles.Add("Release\6022_4_NewMsgScript.sql")
            ' Stock procedures are also changed by 6020_3 and 6023_2, so their effect depends on
            ' which of these releases have run.
            strScriptFiles.Add("Release\6022_5_SPStockForAllShops.sql")
            strScriptFiles.Add("Release\6022_6_StrCorssTab.sql")
            strScriptFiles.Add("Release\6022_7_frmGrdRptBinCard_HeaddingLabel.sql")
            strScriptFiles.Add("Release\6022_8_sp_dailyReconciliation.sql")
            strScriptFiles.Add("Release\6022_9_sp_stock_Modified.sql")
            strScriptFiles.Add("Release\6022_10_Alter_SPCostExpenses.sql")
            strScriptFiles.Add("Release\6022_11_spRevenueOtherIncome.sql")

            If IsReplicationDone = True Then


                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblVersion)

                Try
                    funExecuteScriptFile(Application.StartupPath.ToString, strScriptFiles, dblVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                strScriptFiles = Nothing
            End If

            ''''''''''''''''''''' RELEASE FOLDER ''''''''''''''''''''''

            If IO.Directory.Exists(Application.StartupPath & "\Release") Then
                'COPY REPORTS
                funCopyReport("Account Reports", "\rptRevenueOtherIncome.rpt", True)
                funCopyReport("Inventory Reports", "\crptStrCrossTab.rpt", True)
                ' The folder argument may itself hold a backslash, as "Sales Reports\Sales
                ' Invoices" does here, and funCopyReport accepts the .rdlc extension as well as
                ' .rpt.
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5Inch.rdlc", True)
                funCopyReport("Purchase", "\crptPurchaseOrderBal.rpt", True)
            End If

            ' Reached only when all six copies succeed.
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Applies release 6023 with ten scripts and four report layouts, using the same replication
    ''' check and failure handling as 6016.
    ''' </summary>
    Private Function funUpdateVersion6023() As Boolean
        Try
            Dim strlogFile As String = "UpdateLog"
            Dim strScriptFiles As New Collection
            Dim dblVersion As Double = 6023
            Dim IsReplicationDone As Boolean
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone Then
                IsReplicationDone = False
            Else
                IsReplicationDone = True
            End If

            ''''''''''''''''''''' SCRIPTS """""""""""""""""""""""""""""""
            strScriptFiles.Add("Release\6023_1_ChangeLableC31.sql")
            strScriptFiles.Add("Release\6023_2_SP_StockMultiShop.sql")
            strScriptFiles.Add("Release\6023_3_STRCaptionChange.sql")

            strScriptFiles.Add("Release\6023_4_AlterTable_tblComputerList.sql")
            ' Several names in this release contain spaces and hyphens; they are passed exactly as
            ' written.
            strScriptFiles.Add("Release\6023_5_Security Script for Invoice Page Setup Form.sql")
            strScriptFiles.Add("Release\6023_6_Language Script for frmIvoicePageSettings.sql")

            strScriptFiles.Add("Release\6023_7_E-17 Language Script.sql")
            strScriptFiles.Add("Release\6023_8_R Tool Tip_Script.sql")
            strScriptFiles.Add("Release\6023_9_Stock Master for Multi Sotes_Security_Script.sql")
            strScriptFiles.Add("Release\6023_10_frmRptStockMasterReportForMultiStore.sql")


            ' The header and the ten scripts are handled only when the flag is True.
            If IsReplicationDone = True Then


                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblVersion)

                Try
                    funExecuteScriptFile(Application.StartupPath.ToString, strScriptFiles, dblVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString & "\" & strlogFile, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                strScriptFiles = Nothing
            End If

            ''''''''''''''''''''' RELEASE FOLDER ''''''''''''''''''''''

            If IO.Directory.Exists(Application.StartupPath & "\Release") Then
                'copy reports
                funCopyReport("Purchase", "\rptPurchaseInvoice.rpt", True)
                ' These three Account Reports layouts are copied only by this release among those
                ' shown here.
                funCopyReport("Account Reports", "\rptAgeingPayable.rpt", True)
                funCopyReport("Account Reports", "\rptAgeingReceivable.rpt", True)
                funCopyReport("Account Reports", "\rptDaliySalesPositionReport.rpt", True)
            End If

            ' This is reached only when no script failed.
            Return True
        Catch ex As Exception
            ' As in the other releases, this shows only the exception text. It logs nothing and
            ' yields False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

#End Region
End Module
