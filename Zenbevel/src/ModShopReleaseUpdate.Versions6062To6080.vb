' Runs the per-release update steps for the shop installation, with one Private function for each
' release number from 6062 to 6080, all built on the same pattern. Each function fills a
' Collection with script paths relative to the startup folder and writes a banner plus the
' server's date to the UpdateLog_shop file. It then hands the collection, the startup path and the
' version number to DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease. Some versions then copy
' report files through funCopyReport, but only when a Release folder sits beside the executable.
' Each function returns True once it reaches its end, and False after an exception that escapes
' the inner script handler.
Partial Module ModShopReleaseUpdate

#Region "Version 6.06.2"

    ''' <summary>
    ''' Update step for release 6062. The Boolean result only separates "reached the end" (True)
    ''' from "an unexpected exception hit the outer handler" (False). A failure while running the
    ''' scripts is caught by the inner handler, so it still yields True.
    ''' </summary>
    Private Function funUpdateVersion6062() As Boolean
        Try

            Dim strFile As String
            Dim col As Collection
            Dim VerNo As Double
            Dim blnUpdate As Boolean

            ' The log name has no extension. For example, with StartupPath C:\Pos, every log line
            ' in this function goes to C:\Pos\UpdateLog_shop, mixing + and & to concatenate the
            ' path.
            strFile = "UpdateLog_shop"


            col = New Collection
            ' VerNo is a Double holding a whole number. Concatenated into the banner, 6062 prints
            ' as "6062", with no decimal part.
            VerNo = 6062
            blnUpdate = True

            ' Collection keeps insertion order, so these two scripts sit in the collection as
            ' items 1 and 2, in the order written here.
            col.Add("Release\6062_1_CR1209.sql")
            col.Add("Release\6062_2_CR 1209 Sale&ReturnCopies.sql")

            ' blnUpdate is set to True a few lines earlier, so this branch is taken on every call.
            If blnUpdate = True Then
                ' The three banner lines frame the version. For 6062 the middle one reads
                ' "===================  6062 =============================", which separates this
                ' run's entries from earlier runs in the same log.
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===============================================================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===================  " & VerNo & " =============================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===============================================================", VerNo)
                ' .Date drops the time of day, so only the server's calendar day is logged. This
                ' call sits outside the inner Try, so if the server date cannot be read, the
                ' banner is already written, the scripts are skipped, and the function returns
                ' False.
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime().Date & "", VerNo)


                Try
                    ' The collection, the startup folder and VerNo travel together. The script
                    ' paths in col are relative ("Release\..."), so the startup folder is what
                    ' anchors them.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, col, VerNo)
                Catch ex As Exception
                    ' Inside this Catch, Err.Description carries the caught exception's message.
                    ' The full text goes only to the log, while the user sees just the generic
                    ' gMsgErrVerUpdate message.
                    Call DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, GetMessageString("gMsgErrVerUpdate") + Err.Description, VerNo)
                    Call ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try

                ' Reached after both success and a handled script failure, so the collection
                ' reference is dropped either way.
                col = Nothing
            End If

            ' The report-copy stage depends only on whether StartupPath\Release exists, not on
            ' whether the scripts succeeded. For 6062 nothing is copied even when the folder
            ' exists.
            Dim strReportDir As String = Application.StartupPath + "\Release"
            If System.IO.Directory.Exists(strReportDir) Then

            End If

            ' Also reached after a script failure the inner Catch absorbed, so True does not mean
            ' every script ran cleanly.
            Return True
        Catch ex As Exception

            ' Execution falls through to End Function without a Return, so the Boolean result is
            ' its default, False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

#End Region

#Region "Version 6.06.3"

    ''' <summary>
    ''' Update step for release 6063: five database scripts followed by six report copies.
    ''' </summary>
    Private Function funUpdateVersion6063() As Boolean
        Try

            Dim strFile As String
            Dim col As Collection
            Dim VerNo As Double
            Dim blnUpdate As Boolean

            strFile = "UpdateLog_shop"


            col = New Collection
            VerNo = 6063
            blnUpdate = True

            ' The membership-letters drop script is added before its create script, so in the
            ' collection the drop precedes the create of the same name.
            col.Add("Release\6063_5_Drop_spMembershipLetters.sql")
            col.Add("Release\6063_6_spMembershipLetters.sql")
            ' Two mailing-label scripts share a name stem and differ only in their 12 and 13
            ' sequence numbers. They are kept in that numeric order.
            col.Add("Release\6063_12_spMembershipMailingLabel.sql")
            col.Add("Release\6063_13_spMembershipMailingLabel.sql")
            ' Last of the five items. Collection indexing is 1-based, so this is item 5.
            col.Add("Release\6063_14_Stock_MutliShop.sql")


            If blnUpdate = True Then
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===============================================================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===================  " & VerNo & " =============================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===============================================================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime().Date & "", VerNo)


                Try
                    ' Receives five items for 6063. A failure inside the call is logged with VerNo
                    ' 6063 and does not stop the report copies below.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, col, VerNo)
                Catch ex As Exception
                    Call DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, GetMessageString("gMsgErrVerUpdate") + Err.Description, VerNo)
                    Call ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try

                col = Nothing
            End If

            Dim strReportDir As String = Application.StartupPath + "\Release"
            ' The six report copies run only when the Release folder exists. If it is absent, the
            ' scripts above may still have run, but no report for this version is copied.
            If System.IO.Directory.Exists(strReportDir) Then

                ' Every call passes a folder name, a file name that starts with a backslash, and
                ' True. The first argument groups reports; here "Customer Reports" appears four
                ' times and "Account Reports" and "Purchase" once each.
                funCopyReport("Account Reports", "\RptCustomerReport.rpt", True)
                funCopyReport("Customer Reports", "\rptCustomerSalesReport.rpt", True)
                funCopyReport("Customer Reports", "\rptMemberDiscountCoupons.rpt", True)
                funCopyReport("Customer Reports", "\rptMemberLetters.rpt", True)
                ' The rpt60_sheet report goes under "Purchase", unlike the customer-related
                ' reports around it.
                funCopyReport("Purchase", "\rpt60_sheet.rpt", True)
                funCopyReport("Customer Reports", "\rptMembershipMailingLabel.rpt", True)

            End If

            ' Reached after the copies whether or not the script stage failed.
            Return True
        Catch ex As Exception

            ' Any exception from a funCopyReport call also lands here, so a failed copy makes the
            ' function return False and skips the remaining copies.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

#End Region

#Region "Version 6.07.1"

    ''' <summary>
    ''' Update step for release 6071: seven scripts and fifteen report copies. The script names all
    ''' carry a 6070 prefix, while VerNo, and so the log banner, is 6071.
    ''' </summary>
    Private Function funUpdateVersion6071() As Boolean
        Try

            Dim strFile As String
            Dim col As Collection
            Dim VerNo As Double
            Dim blnUpdate As Boolean

            strFile = "UpdateLog_shop"


            col = New Collection
            VerNo = 6071
            blnUpdate = True

            ' The CustomerCashReceipt procedure is listed as a drop followed by a create, items 1
            ' and 2.
            col.Add("Release\6070_17_Drop_sp_CustomerCashReceipt.sql")
            col.Add("Release\6070_18_sp_CustomerCashReceipt.sql")
            ' The a and b scripts with the same stem are added in letter order, items 3 and 4.
            col.Add("Release\6070_27_CR 1232_a_ SpPurchase_GRN.sql")
            col.Add("Release\6070_27_CR 1232_b_ SpPurchase_GRN.sql")
            ' Items 5 to 7 are single scripts numbered 56, 57 and 58 in their names, added in that
            ' numeric order.
            col.Add("Release\6070_56_GRN_Post_Table.sql")
            col.Add("Release\6070_57_tblDefTouchGroupProduct.sql")
            col.Add("Release\6070_58_tblDefTouchGroups.sql")

            If blnUpdate = True Then
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===============================================================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===================  " & VerNo & " =============================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===============================================================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime().Date & "", VerNo)


                Try
                    ' Gets the seven-item collection. Its failure path writes 6071 into the log
                    ' line.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, col, VerNo)
                Catch ex As Exception
                    Call DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, GetMessageString("gMsgErrVerUpdate") + Err.Description, VerNo)
                    Call ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try

                col = Nothing
            End If

            Dim strReportDir As String = Application.StartupPath + "\Release"
            ' This version has the largest copy set in the module: fifteen calls spread over seven
            ' folder names.
            If System.IO.Directory.Exists(strReportDir) Then

                ' The Account Reports group holds three copies.
                funCopyReport("Account Reports", "\rptDaliySalesPositionReport.rpt", True)
                funCopyReport("Account Reports", "\rptDateWiseBankDepositReport.rpt", True)
                funCopyReport("Account Reports", "\rptDateWiseCCBanksReport.rpt", True)
                ' The Customer Reports group holds two copies.
                funCopyReport("Customer Reports", "\CustomerCashReceipt.rpt", True)
                funCopyReport("Customer Reports", "\rptCustomerReceipt.rpt", True)
                ' A single Inventory Reports copy.
                funCopyReport("Inventory Reports", "\crptStWithSKU.rpt", True)
                ' The Purchase group holds four copies.
                funCopyReport("Purchase", "\rptDateWiseSupplierPayment.rpt", True)
                funCopyReport("Purchase", "\rptgrnItemWiseReport.rpt", True)
                funCopyReport("Purchase", "\rptgrnSummary.rpt", True)
                funCopyReport("Purchase", "\rptSupplierPayment.rpt", True)
                ' A single Sales Reports copy, followed by three copies under "Shop Activiites",
                ' passed exactly as spelled.
                funCopyReport("Sales Reports", "\rptShopSaleReport.rpt", True)
                funCopyReport("Shop Activiites", "\crptPosCashFlowClientReport.rpt", True)
                funCopyReport("Shop Activiites", "\crptPosCashFlowSummaryReport.rpt", True)
                funCopyReport("Shop Activiites", "\crptShiftInventoryDetails.rpt", True)
                ' The last copy. An exception in any earlier copy skips it, because the copies
                ' share one outer Try.
                funCopyReport("Stock Reports", "\rptCurrentInventoryReport.rpt", True)

            End If

            ' Same result rules as the other versions.
            Return True
        Catch ex As Exception

            ShowErrorMessage(ex.Message)
        End Try
    End Function

#End Region

#Region "Version 6.07.0"

    ''' <summary>
    ''' Update step for release 6070. It adds no scripts and copies no reports, so only the banner
    ''' and date are logged.
    ''' </summary>
    Private Function funUpdateVersion6070() As Boolean
        Try

            Dim strFile As String
            Dim col As Collection
            Dim VerNo As Double
            Dim blnUpdate As Boolean

            strFile = "UpdateLog_shop"


            col = New Collection
            VerNo = 6070
            ' With no col.Add calls, the collection stays at Count 0 when it is passed on.
            blnUpdate = True

            If blnUpdate = True Then
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===============================================================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===================  " & VerNo & " =============================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===============================================================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime().Date & "", VerNo)


                Try
                    ' Called with an empty collection. Whatever it does with zero items, any
                    ' exception is still caught and logged under 6070.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, col, VerNo)
                Catch ex As Exception
                    Call DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, GetMessageString("gMsgErrVerUpdate") + Err.Description, VerNo)
                    Call ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try

                col = Nothing
            End If

            Dim strReportDir As String = Application.StartupPath + "\Release"
            If System.IO.Directory.Exists(strReportDir) Then

            End If

            ' True whenever the banner and date were written without an outer exception.
            Return True
        Catch ex As Exception

            ShowErrorMessage(ex.Message)
        End Try
    End Function

#End Region

#Region "Version 6.07.2"

    ''' <summary>
    ''' Update step for release 6072, with the same shape as 6070: banner, date and an empty
    ''' collection.
    ''' </summary>
    Private Function funUpdateVersion6072() As Boolean
        Try

            Dim strFile As String
            Dim col As Collection
            Dim VerNo As Double
            Dim blnUpdate As Boolean

            strFile = "UpdateLog_shop"


            col = New Collection
            VerNo = 6072
            blnUpdate = True

            If blnUpdate = True Then
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===============================================================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===================  " & VerNo & " =============================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===============================================================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime().Date & "", VerNo)


                Try
                    ' The collection passed here is empty.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, col, VerNo)
                Catch ex As Exception
                    Call DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, GetMessageString("gMsgErrVerUpdate") + Err.Description, VerNo)
                    Call ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try

                col = Nothing
            End If

            Dim strReportDir As String = Application.StartupPath + "\Release"
            If System.IO.Directory.Exists(strReportDir) Then

            End If

            ' No report stage work follows for 6072.
            Return True
        Catch ex As Exception

            ShowErrorMessage(ex.Message)
        End Try
    End Function

#End Region


#Region "Version 6.07.3"

    ''' <summary>
    ''' Update step for release 6073: four scripts and two report copies.
    ''' </summary>
    Private Function funUpdateVersion6073() As Boolean
        Try

            Dim strFile As String
            Dim col As Collection
            Dim VerNo As Double
            Dim blnUpdate As Boolean

            strFile = "UpdateLog_shop"


            col = New Collection
            VerNo = 6073
            blnUpdate = True

            ' The member-info procedure appears as a drop (item 1) followed by a create (item 2).
            col.Add("Release\6073_2_DropSPMemberInfoShopWise.sql")
            col.Add("Release\6073_3_spMemberInfoShopWise.sql")
            ' The stock script's file name contains @ and # characters and is passed as written.
            col.Add("Release\6073_5_Tom@CR#1294-SP_Stock.sql")
            ' The fourth and last script.
            col.Add("Release\6073_6_DropTrigger_LocFYear.sql")


            If blnUpdate = True Then
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===============================================================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===================  " & VerNo & " =============================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===============================================================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime().Date & "", VerNo)


                Try
                    ' A failure here is logged under 6073. The two report copies still follow,
                    ' because the Catch absorbs the exception.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, col, VerNo)
                Catch ex As Exception
                    Call DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, GetMessageString("gMsgErrVerUpdate") + Err.Description, VerNo)
                    Call ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try

                col = Nothing
            End If

            Dim strReportDir As String = Application.StartupPath + "\Release"
            ' Both copies target "Customer Reports" and run only when StartupPath\Release exists.
            If System.IO.Directory.Exists(strReportDir) Then

                funCopyReport("Customer Reports", "\rptMemberClublist.rpt", True)
                funCopyReport("Customer Reports", "\rptMemberInfoShopWise.rpt", True)

            End If

            ' Returned after both copies complete.
            Return True
        Catch ex As Exception

            ShowErrorMessage(ex.Message)
        End Try
    End Function

#End Region


#Region "Version 6.07.4"

    ''' <summary>
    ''' Update step for release 6074: three scripts, with no report copies.
    ''' </summary>
    Private Function funUpdateVersion6074() As Boolean
        Try

            Dim strFile As String
            Dim col As Collection
            Dim VerNo As Double
            Dim blnUpdate As Boolean

            strFile = "UpdateLog_shop"


            col = New Collection
            VerNo = 6074
            blnUpdate = True


            ' The names carry step markers 1, 2 and 3, and the items are added in that order: an
            ' alter script, then a drop and a create for the membership-cards procedure.
            col.Add("Release\6074_28_CR#1434_1_AlterTempSelection.sql")
            col.Add("Release\6074_29_CR#1434_2_dropSPMembershipCards.sql")
            col.Add("Release\6074_30_CR#1434_3_CreateSPMembershipCards.sql")


            If blnUpdate = True Then
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===============================================================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===================  " & VerNo & " =============================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===============================================================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime().Date & "", VerNo)


                Try
                    ' Gets the three-item collection, with VerNo 6074 for logging.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, col, VerNo)
                Catch ex As Exception
                    Call DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, GetMessageString("gMsgErrVerUpdate") + Err.Description, VerNo)
                    Call ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try

                col = Nothing
            End If

            Dim strReportDir As String = Application.StartupPath + "\Release"
            If System.IO.Directory.Exists(strReportDir) Then

            End If

            ' Only the outer handler can turn this into False.
            Return True
        Catch ex As Exception

            ShowErrorMessage(ex.Message)
        End Try
    End Function

#End Region


#Region "Version 6.07.5"

    ''' <summary>
    ''' Update step for release 6075: log banner and date only, with an empty script collection.
    ''' </summary>
    Private Function funUpdateVersion6075() As Boolean
        Try

            Dim strFile As String
            Dim col As Collection
            Dim VerNo As Double
            Dim blnUpdate As Boolean

            strFile = "UpdateLog_shop"


            col = New Collection
            VerNo = 6075
            blnUpdate = True

            If blnUpdate = True Then
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===============================================================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===================  " & VerNo & " =============================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===============================================================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime().Date & "", VerNo)


                Try
                    ' Passed an empty collection. Errors are still logged with 6075.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, col, VerNo)
                Catch ex As Exception
                    Call DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, GetMessageString("gMsgErrVerUpdate") + Err.Description, VerNo)
                    Call ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try

                col = Nothing
            End If

            Dim strReportDir As String = Application.StartupPath + "\Release"
            If System.IO.Directory.Exists(strReportDir) Then

            End If

            ' No reports are copied for 6075.
            Return True
        Catch ex As Exception

            ShowErrorMessage(ex.Message)
        End Try
    End Function

#End Region


#Region "Version 6.07.6"
    ''' <summary>
    ''' Update step for release 6076, identical in shape to 6075 apart from VerNo.
    ''' </summary>
    Private Function funUpdateVersion6076() As Boolean
        Try

            Dim strFile As String
            Dim col As Collection
            Dim VerNo As Double
            Dim blnUpdate As Boolean

            strFile = "UpdateLog_shop"


            col = New Collection
            VerNo = 6076
            blnUpdate = True

            If blnUpdate = True Then
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===============================================================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===================  " & VerNo & " =============================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===============================================================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime().Date & "", VerNo)


                Try
                    ' The collection here is empty as well.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, col, VerNo)
                Catch ex As Exception
                    Call DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, GetMessageString("gMsgErrVerUpdate") + Err.Description, VerNo)
                    Call ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try

                col = Nothing
            End If

            Dim strReportDir As String = Application.StartupPath + "\Release"
            If System.IO.Directory.Exists(strReportDir) Then

            End If

            ' Same return rules as the other empty versions.
            Return True
        Catch ex As Exception

            ShowErrorMessage(ex.Message)
        End Try
    End Function

#End Region

#Region "Version 6.08.0"
    ''' <summary>
    ''' Update step for release 6080: four scripts in two drop-then-create pairs, and no report
    ''' copies.
    ''' </summary>
    Private Function funUpdateVersion6080() As Boolean
        Try

            Dim strFile As String
            Dim col As Collection
            Dim VerNo As Double
            Dim blnUpdate As Boolean

            strFile = "UpdateLog_shop"


            col = New Collection
            VerNo = 6080
            blnUpdate = True

            ' Items 1 and 2 drop and then recreate the physical-audit stock procedure.
            col.Add("Release\6080_2_1_Drop_SP_Stock_For_PhysicalAudit.sql")
            col.Add("Release\6080_3_2_Create_SP_Stock_For_PhysicalAudit.sql")
            ' Items 3 and 4 drop and then recreate the multiple line-item discount function.
            col.Add("Release\6080_4_8_MultipleLineItemDisc_Drop_Function_Script.sql")
            col.Add("Release\6080_5_9_Function_MultipleLineitemDiscount.sql")

            If blnUpdate = True Then
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===============================================================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===================  " & VerNo & " =============================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "===============================================================", VerNo)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime().Date & "", VerNo)


                Try
                    ' Gets the four items, with VerNo 6080 for the failure log line.
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, col, VerNo)
                Catch ex As Exception
                    Call DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strFile, GetMessageString("gMsgErrVerUpdate") + Err.Description, VerNo)
                    Call ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try

                col = Nothing
            End If

            Dim strReportDir As String = Application.StartupPath + "\Release"
            If System.IO.Directory.Exists(strReportDir) Then

            End If

            ' True unless the banner, the date lookup or another step outside the inner Try threw.
            Return True
        Catch ex As Exception

            ' The message is shown, and the function then ends returning False by default.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

#End Region


End Module
