' Runs one shop release step per version, 6023 through 6031. Each function writes a banner with
' its version number and the server's date to a shared log file beside the executable, then passes
' its own list of SQL script paths to the data layer to run. If a Release folder sits next to the
' executable, it then copies that version's report files through funCopyReport. The functions
' share no state: each builds its own log name, script collection and version value. A failure
' while running the scripts is logged and shown, but report copying still happens and the function
' still returns True.
Imports System.IO
Partial Module ModShopReleaseUpdate

#Region "Shop Update Version 6.1"

    ''' <summary>
    ''' Returns True once logging, scripts and report copies have all been tried. The return value
    ''' is set only by the assignment to the function name near the end. So if anything throws
    ''' outside the inner script Try, such as log writing, the server date call or a report copy,
    ''' the outer Catch shows the message and the function returns the Boolean default, False.
    ''' </summary>
    Private Function funUpdateVersion6023() As Boolean
        Try
            ' The log name has no extension and is joined to Application.StartupPath with a
            ' backslash. Every version writes to this same file, so the banners below are what
            ' separate one version's entries from the next.
            Dim strUpdateFileName As String = "UpdateLog_shop"
            ' A VB Collection keeps entries in the order they are added. These script paths are
            ' handed to the executor in that order, so a script that depends on another must be
            ' added after it.
            Dim UpdateColl As New Collection
            ' curVersion is a Double, but concatenating it with & gives "6023", not "6023.0". The
            ' header line below therefore reads "===================  6023
            ' =============================". The same value is also passed as the third argument
            ' to every log and script call.
            Dim curVersion As Double = 6023
            ' flag is set to True and never changed, so the logging and script block runs on every
            ' call. If it were False, only the report-copy section would run, and nothing would be
            ' logged.
            Dim flag As Boolean = True

            ' The path is relative. Its base is the startup path passed to
            ' funExecuteScriptFile_ForShopRelease below, so the file is expected at
            ' StartupPath\Release\6023_2_SP_StockMultiShop.sql.
            UpdateColl.Add("Release\6023_2_SP_StockMultiShop.sql")

            If flag = True Then

                ' The three lines of equals signs frame the version number, so each release's
                ' section in the shared log is easy to find.
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===============================================================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===================  " & curVersion & " =============================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===============================================================", curVersion)
                ' The date comes from the database server through GetServerDateTime, not from the
                ' local clock, and .Date drops the time of day. An unreachable server throws here,
                ' before any script runs, and control goes to the outer Catch.
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", curVersion)

                ' This inner Try keeps a script failure from reaching the outer Catch. The error
                ' goes to the log and a message box, and execution carries on to the report copies
                ' and the True return.
                Try
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, UpdateColl, curVersion)
                Catch ex As Exception
                    ' Inside a Catch block, VB fills the Err object from the caught exception, so
                    ' Err.Description holds that exception's message and is appended after the
                    ' localized prefix.
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, curVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try

                ' The collection is not used after the scripts run, so this only drops the
                ' reference.
                UpdateColl = Nothing
            End If

            ' The check uses the same StartupPath base as the scripts. Without a Release folder,
            ' every report copy is skipped silently and the function still returns True.
            If Directory.Exists(Application.StartupPath & "\Release") Then
                ' Each call passes a report folder name, a file name with a leading backslash, and
                ' True. New entries should follow the same backslash-prefixed form as the existing
                ' ones.
                funCopyReport("Purchase", "\rptPurchaseInvoice.rpt", True)
                funCopyReport("Account Reports", "\rptAgeingPayable.rpt", True)
                funCopyReport("Account Reports", "\rptAgeingReceivable.rpt", True)
                funCopyReport("Account Reports", "\rptDaliySalesPositionReport.rpt", True)

            End If

            ' Assigning to the function name sets the return value without leaving the function.
            ' It is the only place this function can become True.
            funUpdateVersion6023 = True
        Catch ex As Exception
            ' Only the exception text is shown here, and nothing is written to the log. Because
            ' the return value was never set, the caller receives False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Follows the same pattern as 6023. No scripts are added, so the collection passed to the
    ''' executor is empty, but the banner and date lines are still written under version 6024.
    ''' </summary>
    Private Function funUpdateVersion6024() As Boolean
        Try
            Dim strUpdateFileName As String = "UpdateLog_shop"
            Dim UpdateColl As New Collection
            Dim curVersion As Double = 6024
            Dim flag As Boolean = True
            If flag = True Then

                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===============================================================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===================  " & curVersion & " =============================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===============================================================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", curVersion)

                Try
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, UpdateColl, curVersion)
                Catch ex As Exception
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, curVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try

                UpdateColl = Nothing
            End If

            If Directory.Exists(Application.StartupPath & "\Release") Then
                ' This is the only file this version copies, and it goes into the Purchase folder.
                funCopyReport("Purchase", "\rptGRNDateWiseReport.rpt", True)

            End If

            funUpdateVersion6024 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function


    ''' <summary>
    ''' Adds three table-creation scripts, numbered 2, 3 and 4, in numeric order. They are then
    ''' followed by two Purchase report copies.
    ''' </summary>
    Private Function funUpdateVersion6025() As Boolean
        Try
            Dim strUpdateFileName As String = "UpdateLog_shop"
            Dim UpdateColl As New Collection
            Dim curVersion As Double = 6025
            Dim flag As Boolean = True

            ' The numeric prefix after the version matches the order of the Add calls. The script
            ' numbers here start at 2.
            UpdateColl.Add("Release\6025_2_Create_Table_tblAlertsMaster.sql")
            UpdateColl.Add("Release\6025_3_Create_Table_tblAlertsDetail.sql")
            UpdateColl.Add("Release\6025_4_Create_Table_tblAlertMessages.sql")

            If flag = True Then

                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===============================================================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===================  " & curVersion & " =============================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===============================================================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", curVersion)

                Try
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, UpdateColl, curVersion)
                Catch ex As Exception
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, curVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try

                UpdateColl = Nothing
            End If

            If Directory.Exists(Application.StartupPath & "\Release") Then
                ' rptPurchaseInvoice.rpt was already copied in 6023, and each version copies it
                ' again, so running both leaves this version's copy in place.
                funCopyReport("Purchase", "\rptPurchaseInvoice.rpt", True)
                funCopyReport("Purchase", "\rptProductLabels.rpt", True)
            End If

            funUpdateVersion6025 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Like 6024, this version adds no scripts, so the empty collection still goes through logging
    ''' and the executor before the reports are copied.
    ''' </summary>
    Private Function funUpdateVersion6026() As Boolean
        Try
            Dim strUpdateFileName As String = "UpdateLog_shop"
            Dim UpdateColl As New Collection
            Dim curVersion As Double = 6026
            Dim flag As Boolean = True
            If flag = True Then

                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===============================================================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===================  " & curVersion & " =============================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===============================================================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", curVersion)

                Try
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, UpdateColl, curVersion)
                Catch ex As Exception
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, curVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try

                UpdateColl = Nothing
            End If

            If Directory.Exists(Application.StartupPath & "\Release") Then
                ' Five reports go to Customer Reports and one to Sales Reports.
                ' rptProductLabels.rpt is copied again after 6025 copied it.
                funCopyReport("Customer Reports", "\rptMemberClublist.rpt", True)
                funCopyReport("Customer Reports", "\rptMemberDiscountCoupons.rpt", True)
                funCopyReport("Customer Reports", "\rptMemberLetters.rpt", True)
                funCopyReport("Customer Reports", "\rptMembershipCards.rpt", True)
                funCopyReport("Customer Reports", "\rptMembershipMailingLabel.rpt", True)
                funCopyReport("Sales Reports", "\rptDateWiseSalesReport.rpt", True)
                funCopyReport("Purchase", "\rptProductLabels.rpt", True)
            End If

            funUpdateVersion6026 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Adds twelve scripts. Most come in _a/_b pairs that share a number, and each pair is added a
    ''' before b so they reach the executor in that order.
    ''' </summary>
    Private Function funUpdateVersion6027() As Boolean
        Try
            Dim strUpdateFileName As String = "UpdateLog_shop"
            Dim UpdateColl As New Collection
            Dim curVersion As Double = 6027
            Dim flag As Boolean = True
            ' Script numbers jump from 1 to 8, so the order of the Add calls, not a continuous
            ' sequence, decides what runs first.
            UpdateColl.Add("Release\6027_1_AlterView_vwGrnDateWiseReport.sql")
            UpdateColl.Add("Release\6027_8_V_StrReport_a.sql")
            UpdateColl.Add("Release\6027_8_V_StrReport_b.sql")
            UpdateColl.Add("Release\6027_9_vwExpense_a.sql")
            UpdateColl.Add("Release\6027_9_vwExpense_b.sql")
            UpdateColl.Add("Release\6027_10_vwPosCash_a.sql")
            UpdateColl.Add("Release\6027_10_vwPosCash_b.sql")
            UpdateColl.Add("Release\6027_11_vwPosCashFlowMaster_a.sql")
            UpdateColl.Add("Release\6027_11_vwPosCashFlowMaster_b.sql")
            UpdateColl.Add("Release\6027_12_vwShiftInv_a.sql")
            UpdateColl.Add("Release\6027_12_vwShiftInv_b.sql")
            ' This is the last of the twelve entries and the only one numbered 13.
            UpdateColl.Add("Release\6027_13_tbltmpPosReport.sql")
            If flag = True Then

                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===============================================================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===================  " & curVersion & " =============================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===============================================================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", curVersion)

                Try
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, UpdateColl, curVersion)
                Catch ex As Exception
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, curVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try

                UpdateColl = Nothing
            End If

            If Directory.Exists(Application.StartupPath & "\Release") Then
                ' This is the single report this version copies, and it goes into Inventory
                ' Reports.
                funCopyReport("Inventory Reports", "\crptStrSS.rpt", True)

            End If

            funUpdateVersion6027 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Two scripts are added, number 5 before number 10, then five report files are copied.
    ''' </summary>
    Private Function funUpdateVersion6028() As Boolean
        Try
            Dim strUpdateFileName As String = "UpdateLog_shop"
            Dim UpdateColl As New Collection
            Dim curVersion As Double = 6028
            Dim flag As Boolean = True
            ' This stock procedure file has a different name from the 6023 one, yet both are run
            ' in full by their own versions whenever each function is called.
            UpdateColl.Add("Release\6028_5_SP_Stock_MultipleShops.sql")
            UpdateColl.Add("Release\6028_10_spSalesInvoiceNew.sql")
            If flag = True Then

                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===============================================================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===================  " & curVersion & " =============================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===============================================================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", curVersion)

                Try
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, UpdateColl, curVersion)
                Catch ex As Exception
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, curVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try

                UpdateColl = Nothing
            End If

            If Directory.Exists(Application.StartupPath & "\Release") Then
                ' "Shop Activiites" is passed exactly as written, here and again in 6030 and 6031.
                ' Any new entry for this folder must use the same string.
                funCopyReport("Shop Activiites", "\crptPosCashFlowClientReport.rpt", True)
                funCopyReport("Shop Activiites", "\crptPosCashFlowSummaryReport.rpt", True)
                funCopyReport("Shop Activiites", "\crptShiftInventoryDetails.rpt", True)
                ' The nested folder is passed with its own inner backslash. The .rdlc files go
                ' through the same helper as the .rpt files.
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5Inch.rdlc", True)
            End If

            funUpdateVersion6028 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' One script, then nineteen report copies. Seventeen go to Purchase, one to Product Reports
    ''' and one to Inventory Reports.
    ''' </summary>
    Private Function funUpdateVersion6029() As Boolean
        Try
            Dim strUpdateFileName As String = "UpdateLog_shop"
            Dim UpdateColl As New Collection
            Dim curVersion As Double = 6029
            Dim flag As Boolean = True
            ' This single script is the only entry in this version's collection.
            UpdateColl.Add("Release\6029_5_spProductSizes.sql")
            If flag = True Then

                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===============================================================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===================  " & curVersion & " =============================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===============================================================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", curVersion)

                Try
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, UpdateColl, curVersion)
                Catch ex As Exception
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, curVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try

                UpdateColl = Nothing
            End If

            If Directory.Exists(Application.StartupPath & "\Release") Then
                ' rptCongnitiveLabels.rpt is copied under this exact name here and again in 6031.
                funCopyReport("Purchase", "\rptCongnitiveLabels.rpt", True)
                funCopyReport("Purchase", "\rptProductLabelHush.rpt", True)
                funCopyReport("Purchase", "\rptProductLabels3.rpt", True)
                funCopyReport("Purchase", "\rptProductLabels4.rpt", True)
                funCopyReport("Purchase", "\rptProductLabels6.rpt", True)
                funCopyReport("Purchase", "\rptProductLabels7.rpt", True)
                funCopyReport("Purchase", "\rptProductLabels8.rpt", True)
                funCopyReport("Purchase", "\rptProductLabels9.rpt", True)
                funCopyReport("Purchase", "\rptProductLabels10.rpt", True)
                funCopyReport("Purchase", "\rptProductLabels11.rpt", True)
                funCopyReport("Purchase", "\rptProductLabels15.rpt", True)
                funCopyReport("Purchase", "\rptProductLabels16.rpt", True)
                funCopyReport("Purchase", "\rptProductLabels17.rpt", True)
                ' rptProductLabels.rpt is copied here after 6025 and 6026 also copied it. Within
                ' this version it comes after the numbered label variants.
                funCopyReport("Purchase", "\rptProductLabels.rpt", True)
                funCopyReport("Purchase", "\rptZebraLabels2.rpt", True)
                funCopyReport("Purchase", "\rptZebraLabels.rpt", True)
                funCopyReport("Purchase", "\rptZebraLabelsWithCompany.rpt", True)
                ' After the label files, one copy each goes to Product Reports and Inventory
                ' Reports.
                funCopyReport("Product Reports", "\crptProduct.rpt", True)
                funCopyReport("Inventory Reports", "\crptSt.rpt", True)

            End If

            funUpdateVersion6029 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Adds two scripts, then copies the same three Shop Activiites reports and two invoice layouts
    ''' as 6028, plus the A4 invoice layout.
    ''' </summary>
    Private Function funUpdateVersion6030() As Boolean
        Try
            Dim strUpdateFileName As String = "UpdateLog_shop"
            Dim UpdateColl As New Collection
            Dim curVersion As Double = 6030
            Dim flag As Boolean = True
            ' The stock procedure script again runs before the sales-invoice script, in the same
            ' order as in 6028.
            UpdateColl.Add("Release\6030_1_SpStockMultishop.sql")
            UpdateColl.Add("Release\6030_2_spSalesInvoiceNew.sql")
            If flag = True Then

                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===============================================================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===================  " & curVersion & " =============================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===============================================================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", curVersion)

                Try
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, UpdateColl, curVersion)
                Catch ex As Exception
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, curVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try

                UpdateColl = Nothing
            End If

            If Directory.Exists(Application.StartupPath & "\Release") Then
                funCopyReport("Shop Activiites", "\crptPosCashFlowClientReport.rpt", True)
                funCopyReport("Shop Activiites", "\crptPosCashFlowSummaryReport.rpt", True)
                funCopyReport("Shop Activiites", "\crptShiftInventoryDetails.rpt", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5Inch.rdlc", True)
                ' The A4 layout is the one addition over the 6028 report list.
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4.rdlc", True)
            End If

            funUpdateVersion6030 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Adds two scripts, then copies ten reports. Six of them match the 6030 list in a slightly
    ''' different order.
    ''' </summary>
    Private Function funUpdateVersion6031() As Boolean
        Try
            Dim strUpdateFileName As String = "UpdateLog_shop"
            Dim UpdateColl As New Collection
            Dim curVersion As Double = 6031
            Dim flag As Boolean = True
            ' Script numbers 2 and 7 are added in that order, and no other scripts go into this
            ' version's collection.
            UpdateColl.Add("Release\6031_2_spSalesInvoice.sql")
            UpdateColl.Add("Release\6031_7_tempTable.sql")
            If flag = True Then

                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===============================================================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===================  " & curVersion & " =============================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "===============================================================", curVersion)
                DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", curVersion)

                Try
                    DAL.UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, UpdateColl, curVersion)
                Catch ex As Exception
                    DAL.UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strUpdateFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, curVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try

                UpdateColl = Nothing
            End If

            If Directory.Exists(Application.StartupPath & "\Release") Then
                funCopyReport("Shop Activiites", "\crptPosCashFlowClientReport.rpt", True)
                ' The order of the three Shop Activiites copies differs from 6030. Each copy is a
                ' separate call, so the final set of files is the same.
                funCopyReport("Shop Activiites", "\crptShiftInventoryDetails.rpt", True)
                funCopyReport("Shop Activiites", "\crptPosCashFlowSummaryReport.rpt", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4.rdlc", True)
                ' Four Purchase reports are copied after the invoice layouts, ending with the
                ' label report last copied in 6029.
                funCopyReport("Purchase", "\crptPurchaseNew.rpt", True)
                funCopyReport("Purchase", "\crptPurchaseReturn.rpt", True)
                funCopyReport("Purchase", "\crptPurchaseOrderNew.rpt", True)
                funCopyReport("Purchase", "\rptCongnitiveLabels.rpt", True)
            End If

            ' As in every version here, True is set only after the last report copy has returned
            ' without throwing.
            funUpdateVersion6031 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

#End Region
End Module
