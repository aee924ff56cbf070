' Applies the database scripts and report files for shop releases numbered 6042 to 6061, with one
' private function per release that always runs the same sequence. Each function builds an ordered
' collection of SQL script paths under Release. It then writes a four-line banner with the version
' and update date to UpdateLog_shop in the startup folder, and passes the scripts with that
' version to UtilityDAL.funExecuteScriptFile_ForShopRelease. A script failure is logged and shown
' but not rethrown. Report files are then copied with funCopyReport, but only when a Release
' folder exists in the startup folder. A function returns False only when an exception escapes
' outside the script step.
Imports DAL

Partial Module ModShopReleaseUpdate
    ''' <summary>
    ''' Release 6042 hands over the two item 15 table scripts, 4a then 4b. It then copies purchase,
    ''' inventory and invoice reports, including both the plain and NP forms of the three invoice
    ''' layouts.
    ''' </summary>
    Private Function funUpdateVersion6042() As Boolean
        Try
            ' Log file name, joined to the startup folder in every write below, so the banner and
            ' any script error for this release go to <startup folder>\UpdateLog_shop.
            Dim strPath As String = "UpdateLog_shop"
            Dim colScriptFile As New Collection
            ' Held as a Double, but concatenated into text it prints as 6042 with no decimals. The
            ' same value is passed to every log write and to the script runner, so all of them are
            ' tagged with this release.
            Dim dblVersionNo As Double = 6042
            ' Set to True and never changed, so the banner and script block below runs on every
            ' call.
            Dim isUptoDate As Boolean = True

            'item no 15 6042 
            colScriptFile.Add("Release\6042_4a_TblTempPO_ArticlePF_Modified.sql")
            ' A Collection keeps insertion order, so 4a is handed to the runner ahead of 4b. The
            ' paths are relative, and the startup folder is passed to the runner as a separate
            ' argument.
            colScriptFile.Add("Release\6042_4b_TblTempPO_ArticlePF_Modified.sql")

            If isUptoDate = True Then
                ' Three rule lines frame the header; with version 6042 the middle line reads
                ' "===================  6042 =============================". If any of these
                ' writes throws, the outer handler catches it, the scripts never run and the
                ' function returns False.
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===============================================================", dblVersionNo)
                ' Uses the Date part of CBOCollectionDAL.GetServerDateTime, so only the day is
                ' recorded, not the time of the update.
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblVersionNo)
                Try
                    ' The runner gets the startup folder, the ordered script list and the release
                    ' number in one call, after the banner has been written.
                    UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, colScriptFile, dblVersionNo)
                Catch ex As Exception
                    ' VB fills Err from the caught exception on entering a Catch, so
                    ' Err.Description carries that exception's message into the log. The error is
                    ' shown but not rethrown, so execution goes on to the report copy and the
                    ' function still returns True.
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                ' Drops the local reference; the collection is not read again after the script
                ' run.
                colScriptFile = Nothing
            End If
            ' Reports are copied only when a Release folder exists in the startup folder. Without
            ' it, every copy is skipped and the function still returns True.
            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                ' Each call passes a report subfolder and a file name that carries its own leading
                ' backslash, and every call in this module passes True as the third argument.
                funCopyReport("Purchase", "\crptPurchase.rpt", True)
                funCopyReport("Purchase", "\crptPurchaseOrderNew.rpt", True)
                funCopyReport("Purchase", "\crptPurchaseOrder.rpt", True)

                funCopyReport("Inventory Reports", "\crptStrSS16.rpt", True)

                ' The 3-inch, A4 and 5-inch invoice layouts are copied here, and their NP forms
                ' follow in the next group.
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5Inch.rdlc", True)

                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchNP.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4NP.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchNP.rdlc", True)
            End If
            Return True
        Catch ex As Exception
            ' Reached for failures outside the inner handler, such as a log write, a report copy
            ' or the server date lookup. The exception's own message is shown and False is
            ' returned.
            ShowErrorMessage(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Release 6043 adds no scripts, but it still writes the banner and calls the runner. It then
    ''' copies the customer report and vendor ledger into Account Reports.
    ''' </summary>
    Private Function funUpdateVersion6043() As Boolean
        Try
            Dim strPath As String = "UpdateLog_shop"
            ' Nothing is added, so the runner receives a collection whose Count is 0.
            Dim colScriptFile As New Collection
            Dim dblVersionNo As Double = 6043
            Dim isUptoDate As Boolean = True

            If isUptoDate = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblVersionNo)
                Try
                    UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, colScriptFile, dblVersionNo)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                colScriptFile = Nothing
            End If

            ' The same Release folder check guards the copy; with the folder absent, only the
            ' banner and the empty script run take effect.
            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                funCopyReport("Account Reports", "\RptCustomerReport.rpt", True)
                funCopyReport("Account Reports", "\RptVendorLedger.rpt", True)
            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Release 6044 hands over four scripts and copies one inventory report.
    ''' </summary>
    Private Function funUpdateVersion6044() As Boolean
        Try
            Dim strPath As String = "UpdateLog_shop"
            Dim colScriptFile As New Collection
            Dim dblVersionNo As Double = 6044
            Dim isUptoDate As Boolean = True

            ' Scripts 1, 7, 8 and 15 are added in ascending item order, which is the order the
            ' runner receives them. The gaps in numbering are carried by the file names only and
            ' change nothing in this code.
            colScriptFile.Add("Release\6044_1_sqlTempSelection.sql")
            colScriptFile.Add("Release\6044_7_AlterSP_Membershipletter_New.sql")
            colScriptFile.Add("Release\6044_8_spMembershipMailinglbl.sql")
            colScriptFile.Add("Release\6044_15_TmpLablesProductNameColumnLength250.sql")

            If isUptoDate = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblVersionNo)
                Try
                    UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, colScriptFile, dblVersionNo)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                colScriptFile = Nothing
            End If

            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                ' Only crptSt.rpt is copied for this release, and only when the Release folder is
                ' present.
                funCopyReport("Inventory Reports", "\crptSt.rpt", True)
            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Release 6045 hands over one sales invoice script. It then recopies crptStrSS16.rpt and the
    ''' three plain invoice layouts that 6042 also copies, and adds a product label report under
    ''' Purchase.
    ''' </summary>
    Private Function funUpdateVersion6045() As Boolean
        Try
            Dim strPath As String = "UpdateLog_shop"
            Dim colScriptFile As New Collection
            Dim dblVersionNo As Double = 6045
            Dim isUptoDate As Boolean = True

            ' A single script still goes through the collection, because the runner takes the list
            ' form.
            colScriptFile.Add("Release\6045_7_SpSalesInvoiceNew.sql")

            If isUptoDate = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblVersionNo)
                Try
                    UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, colScriptFile, dblVersionNo)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                colScriptFile = Nothing
            End If

            ' Copying the same files that 6042 copied repeats those copies when both releases run.
            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                funCopyReport("Inventory Reports", "\crptStrSS16.rpt", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4.rdlc", True)
                ' rptProductLabels5.rpt is copied by this release alone among the functions here.
                funCopyReport("Purchase", "\rptProductLabels5.rpt", True)
            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Release 6046 hands over one script, item 1 of 6, and copies crptStrSS.rpt and the 3-inch
    ''' invoice layout.
    ''' </summary>
    Private Function funUpdateVersion6046() As Boolean
        Try
            Dim strPath As String = "UpdateLog_shop"
            Dim colScriptFile As New Collection
            Dim dblVersionNo As Double = 6046
            Dim isUptoDate As Boolean = True

            'item no 1 of 6 AlterFun_GetSaleOtherIncome
            colScriptFile.Add("Release\6046_1_AlterFun_GetSaleOtherIncome.sql")

            If isUptoDate = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblVersionNo)
                Try
                    UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, colScriptFile, dblVersionNo)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                colScriptFile = Nothing
            End If

            ' crptStrSS.rpt here is a different file name from crptStrSS16.rpt copied by 6042 and
            ' 6045.
            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                funCopyReport("Inventory Reports", "\crptStrSS.rpt", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Release 6050 adds no scripts, so the runner again gets an empty collection. Its only file
    ''' changes are the three NP invoice layouts.
    ''' </summary>
    Private Function funUpdateVersion6050() As Boolean
        Try
            Dim strPath As String = "UpdateLog_shop"
            Dim colScriptFile As New Collection
            Dim dblVersionNo As Double = 6050
            Dim isUptoDate As Boolean = True

            If isUptoDate = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblVersionNo)
                Try
                    ' Even with no scripts, this call and its error handler run exactly as in the
                    ' releases that have scripts.
                    UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, colScriptFile, dblVersionNo)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                colScriptFile = Nothing
            End If

            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                ' The NP layouts are copied in 3-inch, 5-inch, A4 order, unlike 6042, which copies
                ' them in 3-inch, A4, 5-inch order.
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchNP.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchNP.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4NP.rdlc", True)
            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Release 6051 writes the banner and calls the runner with an empty collection, and copies no
    ''' reports. It returns True unless a banner write or the server date lookup throws.
    ''' </summary>
    Private Function funUpdateVersion6051() As Boolean
        Try
            Dim strPath As String = "UpdateLog_shop"
            Dim colScriptFile As New Collection
            Dim dblVersionNo As Double = 6051
            Dim isUptoDate As Boolean = True

            If isUptoDate = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblVersionNo)
                Try
                    UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, colScriptFile, dblVersionNo)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                colScriptFile = Nothing
            End If

            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then

            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Release 6052 hands over a drop script and then a create script, both named for
    ''' fnGetSalesOtherIncome, and copies no reports.
    ''' </summary>
    Private Function funUpdateVersion6052() As Boolean
        Try
            Dim strPath As String = "UpdateLog_shop"
            Dim colScriptFile As New Collection
            Dim dblVersionNo As Double = 6052
            Dim isUptoDate As Boolean = True

            colScriptFile.Add("Release\6052_1_a_Drop_fnGetSalesOtherIncome.sql")
            ' Added after the drop script, and the collection keeps that order; swapping these two
            ' lines would hand the create script over first.
            colScriptFile.Add("Release\6052_1_b_Create_fnGetSalesOtherIncome.sql")

            If isUptoDate = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblVersionNo)
                Try
                    ' With two scripts queued, an exception from the runner is logged once with
                    ' the release number. The log line does not say which script was running.
                    UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, colScriptFile, dblVersionNo)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                colScriptFile = Nothing
            End If

            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then

            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Release 6060 hands over six scripts for items 1, 2, 36 and 37, then copies ten reports
    ''' across account, customer and sales folders.
    ''' </summary>
    Private Function funUpdateVersion6060() As Boolean
        Try
            Dim strPath As String = "UpdateLog_shop"
            Dim colScriptFile As New Collection
            Dim dblVersionNo As Double = 6060
            Dim isUptoDate As Boolean = True

            'item no 1 of 18
            colScriptFile.Add("Release\6060_1_a_vewDeliveryChallan.sql")
            ' Items 1 and 2 each come as an a and b pair, added a before b, so each pair reaches
            ' the runner in that order.
            colScriptFile.Add("Release\6060_1_b_vewDeliveryChallan.sql")

            'item no 2 of 18
            colScriptFile.Add("Release\6060_2_a_vewInvoiceDetails.sql")
            ' Items 36 and 37 are added after the view scripts, so the drop query and the customer
            ' receipts procedure script are the last two the runner receives.
            colScriptFile.Add("Release\6060_2_b_vewInvoiceDetails.sql")

            'item no 36 out of 39
            colScriptFile.Add("Release\6060_36_H06_Drop_Query.sql")

            'item no 37  out of 39
            colScriptFile.Add("Release\6060_37_H06_CustomerReceipts_StoredProcedure.sql")

            If isUptoDate = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblVersionNo)
                Try
                    ' All six scripts go to the runner in one call, so one exception from it skips
                    ' the remaining handling of the whole list.
                    UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, colScriptFile, dblVersionNo)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                colScriptFile = Nothing
            End If

            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                ' Folder names are passed exactly as written; "Accounts Reports" here and "Account
                ' Reports" in 6043 are different strings.
                funCopyReport("Accounts Reports", "\rptDaliySalesPositionReport.rpt", True)
                funCopyReport("Customer Reports", "\rptCustomerReceivableReport.rpt", True)
                funCopyReport("Sales Reports", "\rptChallanDelievery.rpt", True)

                funCopyReport("Sales Reports", "\rptInvoiceDetail.rpt", True)

                ' The WithPriceQty and WithDisc invoice layouts are each copied in a plain and an
                ' NP form, added as adjacent pairs.
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchWithPriceQty.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchWithPriceQtyNP.rdlc", True)

                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchNPWithDisc.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchWithDisc.rdlc", True)

                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4NPWithDisc.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4WithDisc.rdlc", True)
            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Release 6061 hands over three scripts for items 3, 4 and 5, then copies two member reports.
    ''' </summary>
    Private Function funUpdateVersion6061() As Boolean
        Try
            Dim strPath As String = "UpdateLog_shop"
            Dim colScriptFile As New Collection
            Dim dblVersionNo As Double = 6061
            Dim isUptoDate As Boolean = True

            'item no 3
            colScriptFile.Add("Release\6061_3_Alter_spMemberInfoShopWise.sql")
            'item no 4
            colScriptFile.Add("Release\6061_4_Alter_SPMemberShipCards.sql")
            'item no 5
            colScriptFile.Add("Release\6061_5_SP_Stock_MutliShop.sql")

            If isUptoDate = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblVersionNo)
                Try
                    UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, colScriptFile, dblVersionNo)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString + "\" & strPath, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                colScriptFile = Nothing
            End If
            ' Both member reports go to Customer Reports, and only when the Release folder exists.
            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                funCopyReport("Customer Reports", "\rptMemberClublist.rpt", True)
                funCopyReport("Customer Reports", "\rptMembershipCards.rpt", True)
            End If
            Return True
        Catch ex As Exception
            ' The exception's own message is shown here, whereas a script failure shows the
            ' gMsgErrVerUpdate text. This path is the only one that returns False.
            ShowErrorMessage(ex.Message)
            Return False
        End Try
    End Function
End Module
