' Applies shop releases 6081 to 6095, with one private Boolean function per version, and every
' function follows the same steps. Each function fills a Collection with relative paths of SQL
' scripts under Release. It writes a banner and the server date to a log file next to the
' executable, then passes the startup path, the list and the version number to
' DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease. After that, some versions copy reports,
' images or a DLL, but only when a Release folder exists under the startup path. A failure while
' running scripts is logged and shown, yet the function still returns True; only an exception
' outside that inner block makes it return False.
Imports System.IO

Partial Module ModShopReleaseUpdate


#Region "Version 6081"
    ' Before  changes site release
    Private Function funUpdateVersion6081() As Boolean
        ' The outer Try covers every step. When its handler runs, the function ends without
        ' reaching a Return, so VB returns the Boolean default, False. Callers can therefore tell
        ' a failed log write or copy apart from a finished run.
        Try
            ' The log name is relative and is joined to Application.StartupPath with a backslash
            ' on each write. Versions 6081 to 6091 write to UpdateLog_shop, and versions from 6092
            ' on write to UpdateLog.
            Dim UpdateLogFile As String = "UpdateLog_shop"
            ' Nothing is ever added for 6081, so the executor receives an empty Collection and
            ' this version only leaves a dated banner in the log.
            Dim ShopReleaseFiles As New Collection
            ' Version is a Double. It is concatenated into the banner text, where it shows as
            ' 6081, and it is passed as the last argument of every log and script call.
            Dim Version As Double = 6081

            Dim BeforeSiteRelease As Boolean = True ' flag to know it is to be executed before database release or after.

            ' The flag is fixed at True just above, so this block runs on every call.
            If BeforeSiteRelease = True Then

                ' ------- create log and If directory exists, write files to logFile.
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===============================================================", Version)
                ' The middle banner line puts the version between two runs of equals signs. For
                ' 6081 it reads "=================== 6081 =============================", framed
                ' by the plain separator lines before and after it.
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===================  " & Version & " =============================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===============================================================", Version)
                ' The date comes from the server through GetServerDateTime, not from the local
                ' clock. .Date drops the time part before & turns the value into text.
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", Version)
                Try
                    ' The inner Try holds only the script run. Its failures are handled here, so
                    ' they never reach the outer handler.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, ShopReleaseFiles, Version)
                Catch ex As Exception
                    ' Err.Description holds the message of the exception just caught. It is
                    ' appended directly after the gMsgErrVerUpdate text, so the log line carries
                    ' both the fixed message and the cause.
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, Version)
                    ' The message box shows only the fixed text, without the cause. Execution then
                    ' continues past the Catch, so a failed script run still leads to Return True.
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                ' Clears the reference once the list has been handed to the executor; the variable
                ' is not read again in this function.
                ShopReleaseFiles = Nothing
            End If


            If Directory.Exists(Application.StartupPath & "\Release") Then
            End If


            Return True

        Catch ex As Exception
            ' Unlike the inner handler, this one writes nothing to the log file; it only shows
            ' ex.Message.
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region
#Region "Version 6082"
    ' Before  changes site release
    Private Function funUpdateVersion6082() As Boolean
        ' Same structure as 6081, but here the Collection is filled before logging, so the
        ' executor receives eight entries.
        Try
            Dim UpdateLogFile As String = "UpdateLog_shop"
            Dim ShopReleaseFiles As New Collection
            Dim Version As Double = 6082

            Dim BeforeSiteRelease As Boolean = True ' flag to know it is to be executed before database release or after.

            ' Each Add appends at the end, so the list reaches the executor in exactly this order.
            ' Every entry is a path relative to the startup path.
            ShopReleaseFiles.Add("Release\6082_9_AlterspMemberInfoShopWise.sql")
            ShopReleaseFiles.Add("Release\6082_14_CR#1224_spMembershipCards.sql")
            ShopReleaseFiles.Add("Release\6082_20_trgInsertingSMS_1.sql")
            ShopReleaseFiles.Add("Release\6082_21_trgInsertingSMS_2.sql")
            ' The entry ending in _Drop is added directly before the script for the same view
            ' name, so the list keeps drop ahead of create. Keep that pairing if entries are
            ' reordered.
            ShopReleaseFiles.Add("Release\6082_24_vw_tmpDuplicates_Drop.sql")
            ShopReleaseFiles.Add("Release\6082_25_vw_tmpDuplicates.sql")
            ShopReleaseFiles.Add("Release\6082_28_spCustomerSaleSummary1.sql")
            ShopReleaseFiles.Add("Release\6082_29_spCustomerSaleSummary2.sql")

            If BeforeSiteRelease = True Then

                ' ------- create log and If directory exists, write files to logFile.
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===============================================================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===================  " & Version & " =============================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===============================================================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", Version)
                Try
                    ' The startup path travels separately from the relative names, for example
                    ' Release\6082_9_AlterspMemberInfoShopWise.sql, so the executor gets both
                    ' parts.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, ShopReleaseFiles, Version)
                Catch ex As Exception
                    ' The same log file receives both the banner and this error line, both tagged
                    ' with Version 6082.
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, Version)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                ShopReleaseFiles = Nothing
            End If


            If Directory.Exists(Application.StartupPath & "\Release") Then
            End If


            ' Reached after a script failure as well, because the inner Catch does not rethrow.
            Return True

        Catch ex As Exception
            ' A failed log write, for instance when the startup folder cannot be written to, ends
            ' up here and the function returns False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region

#Region "Version 6083"
    ' Before  changes site release
    Private Function funUpdateVersion6083() As Boolean
        Try
            Dim UpdateLogFile As String = "UpdateLog_shop"
            Dim ShopReleaseFiles As New Collection
            Dim Version As Double = 6083

            Dim BeforeSiteRelease As Boolean = True ' flag to know it is to be executed before database release or after.

            ' Thirteen scripts follow in insertion order. The first two entries drop and then
            ' create the same procedure, and the last two repeat that drop-then-create pattern for
            ' another one.
            ShopReleaseFiles.Add("Release\6083_1_CR#1547_Dropspstockforgmroi.sql")
            ShopReleaseFiles.Add("Release\6083_2_CR#1547_Createspstockforgmroi.sql")
            ShopReleaseFiles.Add("Release\6083_3_CR#1547_AlterSP_Stock_for_GRN1.sql")
            ShopReleaseFiles.Add("Release\6083_4_CR#1547_AlterSP_Stock_for_GRN.sql")
            ShopReleaseFiles.Add("Release\6083_5_CR#1547_Alter_SPGet_ItemClosingBalance_MultipleShops.sql")
            ShopReleaseFiles.Add("Release\6083_6_CR#1547_Alter_SP_Stock_for_PhysicalAudit.sql")
            ShopReleaseFiles.Add("Release\6083_10_tmpFutureDateTransactions_B05_TempTable_4a.sql")
            ShopReleaseFiles.Add("Release\6083_11_tmpFutureDateTransactions_B05_TempTable_4b.sql")
            ' The two temp-table scripts are listed before the two procedure scripts of the same
            ' group, and that sequence is preserved in the Collection.
            ShopReleaseFiles.Add("Release\6083_12_spFutureDateTransactions_b05_5a.sql")
            ShopReleaseFiles.Add("Release\6083_13_spFutureDateTransactions_b05_5b.sql")
            ShopReleaseFiles.Add("Release\6083_17_SP_Stock.sql")
            ShopReleaseFiles.Add("Release\6083_22_CR#22_DropSPStockForGMROI_a.sql")
            ShopReleaseFiles.Add("Release\6083_22_SpStockForGMROI.sql")

            If BeforeSiteRelease = True Then

                ' ------- create log and If directory exists, write files to logFile.
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===============================================================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===================  " & Version & " =============================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===============================================================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", Version)
                Try
                    ' Runs once for the whole list of thirteen scripts; the version function does
                    ' not loop over the entries itself.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, ShopReleaseFiles, Version)
                Catch ex As Exception
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, Version)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                ShopReleaseFiles = Nothing
            End If


            If Directory.Exists(Application.StartupPath & "\Release") Then
                ' Copying only happens when a Release folder exists under the startup path. The
                ' first argument names a report folder, the second is a file name written with a
                ' leading backslash, and the third is always True in these calls.
                funCopyReport("Customer Reports", "\rptCustomerSaleSummary.rpt", True)
                ' An exception from either copy skips the remaining copy and Return True, and goes
                ' to the outer handler, so the function returns False.
                funCopyReport("Audit Reports", "\FutureDateTransactionReport.rpt", True)

            End If


            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region


#Region "Version 6090"
    ' Before  changes site release
    Private Function funUpdateVersion6090() As Boolean
        ' Largest list in the group: seventeen scripts, followed by eight report copies.
        Try
            Dim UpdateLogFile As String = "UpdateLog_shop"
            Dim ShopReleaseFiles As New Collection
            Dim Version As Double = 6090

            Dim BeforeSiteRelease As Boolean = True ' flag to know it is to be executed before database release or after.

            ' Per their names, table-creation entries come before the procedures that follow them,
            ' and each drop-named procedure entry is placed just before its create-named partner.
            ShopReleaseFiles.Add("Release\6090_3_Qa_SP_Get_ItemClosingBalance_MultipleShops.sql")
            ShopReleaseFiles.Add("Release\6090_4_SP_Get_ItemClosingBalance_MultipleShops.sql")
            ShopReleaseFiles.Add("Release\6090_5_H_Create_tblAdvanceOrder.sql")
            ShopReleaseFiles.Add("Release\6090_5b_H_Create_tblAdvanceOrderDetail.sql")
            ShopReleaseFiles.Add("Release\6090_6_H_AdvanceOrder_Drop_spAdvanceOrder.sql")
            ShopReleaseFiles.Add("Release\6090_7_H_AdvanceOrder_spAdvanceOrder.sql")
            ShopReleaseFiles.Add("Release\6090_8_H_Create_Table_tblDispatchOrder.sql")
            ShopReleaseFiles.Add("Release\6090_9_H_Create_Table_tblDispatchOrderDetail.sql")
            ShopReleaseFiles.Add("Release\6090_10_H_DispatchAdvanceOrder_Drop_spDispatchOrder.sql")
            ShopReleaseFiles.Add("Release\6090_11_H_DispatchAdvanceOrder_spDispatchOrder.sql")
            ShopReleaseFiles.Add("Release\6090_33_TQ_trgForSMS_1.sql")
            ShopReleaseFiles.Add("Release\6090_34_TQ_trgForSMS_2.sql")
            ShopReleaseFiles.Add("Release\6090_37_TQ_spSalesInvoiceNew_1.sql")
            ShopReleaseFiles.Add("Release\6090_38_TQ_spSalesInvoiceNew_2.sql")
            ShopReleaseFiles.Add("Release\6090_55_Qm_NonRep_tblSalesLineItemsNPTill_AddCol_produtct_batch_no.sql")

            ' The drop and create pair for the sales-invoice procedure is appended last, after the
            ' earlier 37/38 pair, so it is the final work passed to the executor.
            ShopReleaseFiles.Add("Release\6090_61_W_SpSalesInvoiceNew_Drop.sql")
            ShopReleaseFiles.Add("Release\6090_62_W_SPSalesInvoiceNew-Create.sql")

            If BeforeSiteRelease = True Then

                ' ------- create log and If directory exists, write files to logFile.
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===============================================================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===================  " & Version & " =============================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===============================================================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", Version)
                Try
                    ' The list of seventeen scripts is passed in one call, together with Version
                    ' 6090.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, ShopReleaseFiles, Version)
                Catch ex As Exception
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, Version)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                ShopReleaseFiles = Nothing
            End If


            If Directory.Exists(Application.StartupPath & "\Release") Then
                ' The six invoice layouts are .rdlc files, and all of them go to the same nested
                ' folder path given as the first argument.
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchWithPriceQty.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchWithDisc.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4WithDisc.rdlc", True)
                ' The two .rpt files share one folder name, which is passed exactly as written in
                ' both calls.
                funCopyReport("Shop Activiites", "\crptAdvanceOrder.rpt", True)

                funCopyReport("Shop Activiites", "\crptDispatchOrder.rpt", True)

            End If


            ' Reached only if every one of the eight copies returns without throwing, or if the
            ' Release folder is absent and no copy is attempted.
            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region


#Region "Version 6091"
    ' Before  changes site release
    Private Function funUpdateVersion6091() As Boolean
        ' Like 6081, this version adds no scripts. It writes the banner, calls the executor with
        ' an empty list and, unless logging throws, returns True.
        Try
            Dim UpdateLogFile As String = "UpdateLog_shop"
            Dim ShopReleaseFiles As New Collection
            Dim Version As Double = 6091

            Dim BeforeSiteRelease As Boolean = True ' flag to know it is to be executed before database release or after.

            If BeforeSiteRelease = True Then

                ' ------- create log and If directory exists, write files to logFile.
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===============================================================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===================  " & Version & " =============================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===============================================================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", Version)
                Try
                    ' The call receives an empty Collection, since nothing was added above.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, ShopReleaseFiles, Version)
                Catch ex As Exception
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, Version)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                ShopReleaseFiles = Nothing
            End If


            If Directory.Exists(Application.StartupPath & "\Release") Then

            End If


            ' Return True here does not depend on the Release folder check just before it.
            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region

#Region "Version 6092"
    ' Before  changes site release
    Private Function funUpdateVersion6092() As Boolean
        Try
            ' From this version on, the log name is UpdateLog. Banners for 6092 and later
            ' therefore go to a different file than those for 6081 to 6091.
            Dim UpdateLogFile As String = "UpdateLog"
            Dim ShopReleaseFiles As New Collection
            Dim Version As Double = 6092

            Dim BeforeSiteRelease As Boolean = True ' flag to know it is to be executed before database release or after.

            ' Two scripts are listed, both carrying the 6092 prefix, and they are passed in this
            ' order.
            ShopReleaseFiles.Add("Release\6092_2_AJ_HD_tblSalesLineItemsHolding_AddCol_produtct_batch_no.sql")
            ShopReleaseFiles.Add("Release\6092_3_AJ_Qm_NonRep_tblSalesLineItemsNPTill_AddCol_produtct_batch_no.sql")
            If BeforeSiteRelease = True Then
                ' ------- create log and If directory exists, write files to logFile.
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===============================================================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===================  " & Version & " =============================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===============================================================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", Version)
                Try
                    ' The executor receives the two entries together with Version 6092.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, ShopReleaseFiles, Version)
                Catch ex As Exception
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, Version)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                ShopReleaseFiles = Nothing
            End If


            If Directory.Exists(Application.StartupPath & "\Release") Then
                ' funCopyImages takes a folder name and a file name with a leading backslash, in
                ' the same shape as funCopyReport. The two .jpg files are copied only when Release
                ' exists.
                funCopyImages("Images", "\grid_Setting_Saved.jpg", True)
                funCopyImages("Images", "\save_grid_Setting.jpg", True)
            End If


            Return True

        Catch ex As Exception
            ' An exception from either image copy leads here, and the function returns False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region

#Region "Version 6093"
    ' Before  changes site release
    Private Function funUpdateVersion6093() As Boolean
        Try
            Dim UpdateLogFile As String = "UpdateLog"
            Dim ShopReleaseFiles As New Collection
            ' Version is 6093 for logging and for the executor call. The two script entries below
            ' are the same paths listed in funUpdateVersion6092.
            Dim Version As Double = 6093

            Dim BeforeSiteRelease As Boolean = True ' flag to know it is to be executed before database release or after.

            ShopReleaseFiles.Add("Release\6092_2_AJ_HD_tblSalesLineItemsHolding_AddCol_produtct_batch_no.sql")
            ShopReleaseFiles.Add("Release\6092_3_AJ_Qm_NonRep_tblSalesLineItemsNPTill_AddCol_produtct_batch_no.sql")
            ' The log banner and date for 6093 are written to UpdateLog, the same file 6092 uses.
            If BeforeSiteRelease = True Then
                ' ------- create log and If directory exists, write files to logFile.
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===============================================================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===================  " & Version & " =============================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===============================================================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", Version)
                Try
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, ShopReleaseFiles, Version)
                Catch ex As Exception
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, Version)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                ShopReleaseFiles = Nothing
            End If


            If Directory.Exists(Application.StartupPath & "\Release") Then
                ' Only a bare file name is passed here, with no folder and no leading backslash,
                ' unlike the report and image copies.
                funCopydLL("LsUserControls.dll")
            End If


            ' Return True is reached once the DLL copy returns, or straight away when Release is
            ' absent.
            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region


#Region "Version 6094"
    ' Before  changes site release
    Private Function funUpdateVersion6094() As Boolean
        Try
            Dim UpdateLogFile As String = "UpdateLog"
            Dim ShopReleaseFiles As New Collection
            Dim Version As Double = 6094

            Dim BeforeSiteRelease As Boolean = True ' flag to know it is to be executed before database release or after.

            ' The single script name carries a 6093 prefix. The version sent to logging and to the
            ' executor is taken from Version, which is 6094, not from the file names.
            ShopReleaseFiles.Add("Release\6093_26_W_1697_ReorderforNonReplicated.sql")

            If BeforeSiteRelease = True Then

                ' ------- create log and If directory exists, write files to logFile.
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===============================================================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===================  " & Version & " =============================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===============================================================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", Version)
                Try
                    ' A one-entry list is passed in the same way as the longer ones.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, ShopReleaseFiles, Version)
                Catch ex As Exception
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, Version)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                ShopReleaseFiles = Nothing
            End If


            If Directory.Exists(Application.StartupPath & "\Release") Then
                ' The same DLL is copied again under the same Release folder check as in 6093.
                funCopydLL("LsUserControls.dll")

            End If


            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region


#Region "Version 6095"
    ' Before  changes site release
    Private Function funUpdateVersion6095() As Boolean
        Try
            ' This version has no scripts and no copy step. It only logs the 6095 banner and the
            ' server date to UpdateLog and makes the executor call with an empty list.
            Dim UpdateLogFile As String = "UpdateLog"
            Dim ShopReleaseFiles As New Collection
            Dim Version As Double = 6095

            Dim BeforeSiteRelease As Boolean = True ' flag to know it is to be executed before database release or after.

            If BeforeSiteRelease = True Then
                ' ------- create log and If directory exists, write files to logFile.
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===============================================================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===================  " & Version & " =============================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "===============================================================", Version)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", Version)
                Try
                    ' An empty Collection is handed over, just as in 6081 and 6091.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, ShopReleaseFiles, Version)
                Catch ex As Exception
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & UpdateLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, Version)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                ShopReleaseFiles = Nothing
            End If


            ' There is no Release folder check in this function, so it reaches Return True whether
            ' or not that folder exists.
            Return True

        Catch ex As Exception
            ' Only a failure while logging or while reading the server date can make this version
            ' return False, because script errors are absorbed by the inner handler.
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region

End Module
