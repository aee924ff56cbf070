' Applies the shop release updates numbered 6013 through 6022, one private function per number,
' and every function follows the same sequence. Each one fills a Collection with SQL script paths
' under Release\ (some leave it empty) and writes a banner and the server date to UpdateLog_shop
' in the startup folder. It then hands the collection and its version number to
' funExecuteScriptFile_ForShopRelease and, when a Release folder exists beside the executable,
' copies report files through funCopyReport. A script failure is logged and shown but does not
' stop the function, which still copies reports and returns True. The functions share no state;
' each keeps its own locals.
Imports System.IO

Partial Module ModShopReleaseUpdate

#Region "Functions for Update"

    ''' <summary>
    ''' Runs no SQL script, because Scripts is never filled. The log banner and the executor call
    ''' with an empty Collection are the only work, and the Release check further down contains no
    ''' statements.
    ''' </summary>
    Private Function funUpdateVersion6013() As Boolean
        Try
            ' A Double holding the version number. When it is joined with &, 6013 renders as
            ' "6013" with no decimal part. The same value is also the last argument of every log
            ' write and of the executor call, which ties each log line and script run to this
            ' version.
            Dim mstrScriptFlag As Double
            Dim strUpdateLogFile As String = "UpdateLog_shop"
            ' A VB Collection keeps entries in the order of Add, and that order is exactly what
            ' the executor receives.
            Dim Scripts As New Collection

            'Update Version
            mstrScriptFlag = 6013

            '************** Begin Updte Script *****************************

            If True = True Then
                ' All four banner lines target StartupPath & "\UpdateLog_shop", a name with no
                ' extension. For this version the second line reads "===================  6013
                ' =============================".
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===============================================================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===================  " & mstrScriptFlag & " =============================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===============================================================", mstrScriptFlag)
                ' .Date keeps only the day from the server clock. The & operator turns that Date
                ' into text using the current culture, so the printed format depends on the
                ' machine's regional settings. This call sits outside the inner Try, so if it
                ' throws, control goes to the outer Catch.
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", mstrScriptFlag)

                'BEGIN script

                Try
                    ' The inner Try wraps only the script execution, so a failure here is logged
                    ' and reported but the function carries on to the Release check and returns
                    ' True.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, Scripts, mstrScriptFlag)
                Catch ex As Exception
                    ' Inside a VB Catch block, Err.Description carries the caught exception's
                    ' message. It is appended straight after the localized gMsgErrVerUpdate text
                    ' with no separator. Only the log receives the detail; the dialog on the next
                    ' line shows the localized text alone.
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate") & Err.Description, mstrScriptFlag)
                    ShowErrorMessage(ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate"))
                End Try
                ' Drops the reference once execution is done; the collection is not read again in
                ' this function.
                Scripts = Nothing
            End If

            If Directory.Exists(Application.StartupPath + "\Release") Then
            End If

            '************** End Update Script *****************************

            Return True
        Catch ex As Exception
            ' Reached only for exceptions thrown outside the inner Try, such as the banner writes
            ' or the server date lookup. No Return follows, so the function yields Boolean's
            ' default, False. This is the single path that returns False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same shape as 6013: an empty script collection, a banner, and an empty Release check. Only
    ''' the version number differs.
    ''' </summary>
    Private Function funUpdateVersion6014() As Boolean
        Try
            Dim mstrScriptFlag As Double
            Dim strUpdateLogFile As String = "UpdateLog_shop"
            Dim Scripts As New Collection

            'Update Version
            mstrScriptFlag = 6014

            '************** Begin Updte Script *****************************

            If True = True Then
                ' With mstrScriptFlag set to 6014, this banner line becomes "===================
                ' 6014 =============================".
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===============================================================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===================  " & mstrScriptFlag & " =============================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===============================================================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", mstrScriptFlag)

                'BEGIN script

                Try
                    ' The executor again receives an empty Collection together with 6014.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, Scripts, mstrScriptFlag)
                Catch ex As Exception
                    ' Logs the failure under version 6014 so it can be told apart from other
                    ' versions in the same log file.
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate") & Err.Description, mstrScriptFlag)
                    ShowErrorMessage(ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate"))
                End Try
                Scripts = Nothing
            End If

            If Directory.Exists(Application.StartupPath + "\Release") Then
            End If

            '************** End Update Script *****************************

            Return True
        Catch ex As Exception
            ' Shows the exception message; the function then falls through without a Return and
            ' yields False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The first of these versions to run a script: one stored-procedure file is queued before
    ''' anything is logged.
    ''' </summary>
    Private Function funUpdateVersion6015() As Boolean
        Try
            Dim mstrScriptFlag As Double
            Dim strUpdateLogFile As String = "UpdateLog_shop"
            Dim Scripts As New Collection

            'Update Version
            mstrScriptFlag = 6015

            '************** Begin Updte Script *****************************

            If True = True Then

                'BEGIN script
                Scripts.Add("Release\6015_5_sp_Stock.sql")

                '************** End Update Script *****************************
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===============================================================", mstrScriptFlag)
                ' Here the banner is written after Scripts is filled, whereas 6013 and 6014 write
                ' it first. In either order, the banner still lands in the log before execution
                ' starts.
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===================  " & mstrScriptFlag & " =============================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===============================================================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", mstrScriptFlag)


                Try
                    ' Runs the single queued entry; its path is relative, with a Release\ prefix,
                    ' while the startup path travels separately as the first argument.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, Scripts, mstrScriptFlag)
                Catch ex As Exception
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate") & Err.Description, mstrScriptFlag)
                    ShowErrorMessage(ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate"))
                End Try
                Scripts = Nothing
            End If


            If Directory.Exists(Application.StartupPath + "\Release") Then

            End If
            ' Returns True even if the inner Catch fired above, so a caller cannot tell from the
            ' result whether the script ran.
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Runs no script but copies three reports into "Shop Activiites" when the Release folder
    ''' exists.
    ''' </summary>
    Private Function funUpdateVersion6016() As Boolean
        Try
            Dim mstrScriptFlag As Double
            Dim strUpdateLogFile As String = "UpdateLog_shop"
            Dim Scripts As New Collection

            'Update Version
            mstrScriptFlag = 6016
            '************** Begin Updte Script *****************************

            If True = True Then
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===============================================================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===================  " & mstrScriptFlag & " =============================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===============================================================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", mstrScriptFlag)
                'BEGIN script
                Try
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, Scripts, mstrScriptFlag)
                Catch ex As Exception
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate") & Err.Description, mstrScriptFlag)
                    ShowErrorMessage(ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate"))
                End Try
                Scripts = Nothing
            End If

            ' The copy block is gated on StartupPath + "\Release". When that folder is absent,
            ' every copy is skipped and the function still returns True.
            If Directory.Exists(Application.StartupPath + "\Release") Then
                ' The folder string "Shop Activiites" is passed exactly as written, and each file
                ' name starts with a backslash. The third argument is True in every funCopyReport
                ' call here.
                funCopyReport("Shop Activiites", "\crptPosCashFlowSummaryReport.rpt", True)
                funCopyReport("Shop Activiites", "\crptPosCashFlowClientReport.rpt", True)
                funCopyReport("Shop Activiites", "\crptShiftInventoryDetails.rpt", True)
            End If


            '************** End Update Script *****************************

            Return True
        Catch ex As Exception
            ' A funCopyReport exception lands here because the copies are outside the inner Try.
            ' Any copies still pending are skipped and the function returns False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Queues two scripts, a drop-named file and then a create-named file, and copies one purchase
    ''' report.
    ''' </summary>
    Private Function funUpdateVersion6017() As Boolean
        Try
            Dim mstrScriptFlag As Double
            Dim strUpdateLogFile As String = "UpdateLog_shop"
            Dim Scripts As New Collection

            'Update Version
            mstrScriptFlag = 6017

            '************** Begin Updte Script *****************************
            If True = True Then
                ' The Collection passes entries in the order added, so swapping these two Adds
                ' would swap the order the executor receives them.
                Scripts.Add("Release\6017_4_Drop_spPurchaseReturn.sql")
                Scripts.Add("Release\6017_4_Create_spPurchaseReturn.sql")

                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===============================================================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===================  " & mstrScriptFlag & " =============================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===============================================================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", mstrScriptFlag)

                'BEGIN script

                Try
                    ' Both queued scripts go to the executor in one call. A failure is caught as a
                    ' whole here, with no per-script handling in this function.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, Scripts, mstrScriptFlag)
                Catch ex As Exception
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate") & Err.Description, mstrScriptFlag)
                    ShowErrorMessage(ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate"))
                End Try
                Scripts = Nothing
            End If


            If Directory.Exists(Application.StartupPath + "\Release") Then
                ' Copies into the "Purchase" folder; it runs even if the script call above failed.
                funCopyReport("Purchase", "\crptPurchaseReturn.rpt", True)
            End If
            '************** End Update Script *****************************

            Return True
        Catch ex As Exception
            ' Reached if the banner, server date or report copy throws; the function then yields
            ' False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Runs no script and copies a single ledger report into "Account Reports".
    ''' </summary>
    Private Function funUpdateVersion6018() As Boolean
        Try
            Dim mstrScriptFlag As Double
            Dim strUpdateLogFile As String = "UpdateLog_shop"
            Dim Scripts As New Collection

            'Update Version
            mstrScriptFlag = 6018
            '************** Begin Updte Script *****************************

            If True = True Then
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===============================================================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===================  " & mstrScriptFlag & " =============================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===============================================================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", mstrScriptFlag)
                'BEGIN script
                Try
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, Scripts, mstrScriptFlag)
                Catch ex As Exception
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate") & Err.Description, mstrScriptFlag)
                    ShowErrorMessage(ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate"))
                End Try
                Scripts = Nothing
            End If

            If Directory.Exists(Application.StartupPath + "\Release") Then
                ' RptVendorLedger.rpt appears again in 6021's copy list, so running both versions
                ' copies it twice.
                funCopyReport("Account Reports", "\RptVendorLedger.rpt", True)
            End If

            '************** End Update Script *****************************

            Return True
        Catch ex As Exception
            ' The outer handler shows only ex.Message and writes nothing to the update log, unlike
            ' the inner handler.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Queues a drop-named and a create-named script for the customer sale summary, then copies two
    ''' customer reports.
    ''' </summary>
    Private Function funUpdateVersion6019() As Boolean
        Try
            Dim mstrScriptFlag As Double
            Dim strUpdateLogFile As String = "UpdateLog_shop"
            Dim Scripts As New Collection

            'Update Version
            mstrScriptFlag = 6019

            '************** Begin Updte Script *****************************

            If True = True Then

                'BEGIN script
                Scripts.Add("Release\6019_2a_Drop_SPCustomerSaleSummary.sql")
                ' The 2a entry is added ahead of 2b, so 2a reaches the executor first.
                Scripts.Add("Release\6019_2b_Create_SPCustomerSaleSummary.sql")

                '************** End Update Script *****************************
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===============================================================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===================  " & mstrScriptFlag & " =============================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===============================================================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", mstrScriptFlag)


                Try
                    ' Receives both customer-summary scripts with version 6019.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, Scripts, mstrScriptFlag)
                Catch ex As Exception
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate") & Err.Description, mstrScriptFlag)
                    ShowErrorMessage(ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate"))
                End Try
                Scripts = Nothing
            End If

            If Directory.Exists(Application.StartupPath + "\Release") Then
                ' rptCustomerSaleSummary.rpt is copied again by 6021.
                funCopyReport("Customer Reports", "\rptCustomerSaleSummary.rpt", True)
                funCopyReport("Customer Reports", "\RptCustomerOrder.rpt", True)
            End If
            ' Returns True once both copies finish, whether or not the script call succeeded.
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The largest batch so far: five scripts and seven reports spread over three folders.
    ''' </summary>
    Private Function funUpdateVersion6020() As Boolean
        Try
            Dim mstrScriptFlag As Double
            Dim strUpdateLogFile As String = "UpdateLog_shop"
            Dim Scripts As New Collection

            'Update Version
            mstrScriptFlag = 6020

            '************** Begin Updte Script *****************************

            If True = True Then
                'BEGIN script
                Scripts.Add("Release\6020_3_SP_Stock_ForallShop.sql")
                ' Queued second, after the stock script, so it reaches the executor in that
                ' position.
                Scripts.Add("Release\6020_6_spRevenueOtherIncome.sql")
                Scripts.Add("Release\6020_7_spRevenueOtherIncome1.sql")
                Scripts.Add("Release\6020_11a_vwtemp.sql")
                ' The 11a and 11b entries are added in that order and are passed to the executor
                ' as the last two items.
                Scripts.Add("Release\6020_11b_vwtemp.sql")

                '************** End Update Script *****************************
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===============================================================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===================  " & mstrScriptFlag & " =============================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===============================================================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", mstrScriptFlag)


                Try
                    ' All five entries go in one call. An exception from any of them lands in the
                    ' single inner Catch, with no record here of which entry failed.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, Scripts, mstrScriptFlag)
                Catch ex As Exception
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate") & Err.Description, mstrScriptFlag)
                    ShowErrorMessage(ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate"))
                End Try
                Scripts = Nothing
            End If


            ' The seven copies run one after another with no per-call guard, so one that throws
            ' skips the rest via the outer Catch.
            If Directory.Exists(Application.StartupPath + "\Release") Then
                funCopyReport("Purchase", "\crptPurchaseOrderBal.rpt", True)
                funCopyReport("Purchase", "\rptgrnreport.rpt", True)
                funCopyReport("Purchase", "\rptPurchaseInvoice.rpt", True)
                funCopyReport("Purchase", "\rptGRNDateWiseReport.rpt", True)
                funCopyReport("Purchase", "\rptgrnsummaryReport.rpt", True)
                ' rptRevenueOtherIncome.rpt is copied again in 6021 and 6022, and
                ' crptStrCrossTab.rpt again in 6022.
                funCopyReport("Account Reports", "\rptRevenueOtherIncome.rpt", True)
                funCopyReport("Inventory Reports", "\crptStrCrossTab.rpt", True)
            End If
            ' Reached only when all seven copies complete without throwing.
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Queues a purchase procedure and a table alteration, then copies seven reports, some of which
    ''' earlier versions copied too.
    ''' </summary>
    Private Function funUpdateVersion6021() As Boolean
        Try
            Dim mstrScriptFlag As Double
            Dim strUpdateLogFile As String = "UpdateLog_shop"
            Dim Scripts As New Collection

            'Update Version
            mstrScriptFlag = 6021

            '************** Begin Updte Script *****************************

            If True = True Then
                Scripts.Add("Release\6021_1_spPurchase.sql")
                ' Added after spPurchase, so the executor receives the table alteration second.
                Scripts.Add("Release\6021_5_alter_tbReceivableandPayable.sql")
                '************** End Update Script *****************************
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===============================================================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===================  " & mstrScriptFlag & " =============================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===============================================================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", mstrScriptFlag)

                Try
                    ' Receives both scripts with version 6021.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, Scripts, mstrScriptFlag)
                Catch ex As Exception
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate") & Err.Description, mstrScriptFlag)
                    ShowErrorMessage(ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate"))
                End Try
                Scripts = Nothing
            End If
            ' When the Release folder exists, four Account Reports files, two Customer Reports
            ' files and one Purchase file are copied, in that order.
            If Directory.Exists(Application.StartupPath + "\Release") Then
                funCopyReport("Account Reports", "\rptBusinessWorth.rpt", True)
                funCopyReport("Account Reports", "\RptCustomerReport.rpt", True)
                funCopyReport("Account Reports", "\rptRevenueOtherIncome.rpt", True)
                funCopyReport("Account Reports", "\RptVendorLedger.rpt", True)
                funCopyReport("Customer Reports", "\rptCustomerSalesReport.rpt", True)
                funCopyReport("Customer Reports", "\rptCustomerSaleSummary.rpt", True)
                funCopyReport("Purchase", "\crptPurchase.rpt", True)
            End If
            ' True here does not imply the scripts succeeded, since the inner Catch swallows their
            ' failure.
            Return True
        Catch ex As Exception
            ' Any copy failure above ends here, leaving later copies undone and yielding False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Queues five stock, reconciliation and revenue scripts, then copies six reports, including
    ''' three .rdlc invoice layouts.
    ''' </summary>
    Private Function funUpdateVersion6022() As Boolean
        Try
            Dim mstrScriptFlag As Double
            Dim strUpdateLogFile As String = "UpdateLog_shop"
            Dim Scripts As New Collection

            'Update Version
            mstrScriptFlag = 6022

            '************** Begin Updte Script *****************************

            If True = True Then
                ' The five Adds fix the run order; the numeric prefixes in the names go 5, 8, 9,
                ' 10, 11.
                Scripts.Add("Release\6022_5_SPStockForAllShops.sql")
                Scripts.Add("Release\6022_8_sp_dailyReconciliation.sql")
                Scripts.Add("Release\6022_9_sp_stock_Modified.sql")
                Scripts.Add("Release\6022_10_Alter_SPCostExpenses.sql")
                Scripts.Add("Release\6022_11_spRevenueOtherIncome.sql")
                '************** End Update Script *****************************
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===============================================================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===================  " & mstrScriptFlag & " =============================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "===============================================================", mstrScriptFlag)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", mstrScriptFlag)

                Try
                    ' The executor gets the five entries and 6022 in a single call.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, Scripts, mstrScriptFlag)
                Catch ex As Exception
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateLogFile, ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate") & Err.Description, mstrScriptFlag)
                    ShowErrorMessage(ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate"))
                End Try
                Scripts = Nothing
            End If
            ' This block mixes .rpt files with .rdlc files.
            If Directory.Exists(Application.StartupPath + "\Release") Then
                funCopyReport("Account Reports", "\rptRevenueOtherIncome.rpt", True)
                funCopyReport("Inventory Reports", "\crptStrCrossTab.rpt", True)
                ' The folder string holds a nested path with an embedded backslash, "Sales
                ' Reports\Sales Invoices", and is passed as one argument.
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5Inch.rdlc", True)
                funCopyReport("Purchase", "\crptPurchaseOrderBal.rpt", True)
            End If
            ' Returns True after all six copies, whatever happened inside the inner Try.
            Return True
        Catch ex As Exception
            ' A banner, date or copy failure is shown here, and the function ends returning False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

#End Region

End Module
