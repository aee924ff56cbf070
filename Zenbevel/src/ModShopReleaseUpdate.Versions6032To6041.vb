' Applies shop release updates for versions 6032 to 6041, with one private function per version
' and every function following the same sequence. Each function first writes a banner and the
' database server's date to UpdateLog_shop in the application's startup folder. It then passes a
' list of SQL script paths, relative to that folder, to funExecuteScriptFile_ForShopRelease. If a
' Release subfolder exists, it then copies that version's report files with funCopyReport. An
' exception from the script step is logged and passed to ShowErrorMessage but does not stop the
' report copy or change the result, while an exception anywhere else ends the function in its
' outer handler. The functions share no variables; what links them is the common log file and the
' Release folder.
Imports System.IO
Imports DAL
Partial Module ModShopReleaseUpdate

#Region "Update Version 6032"

    ''' <summary>
    ''' Returns True once logging, the script step and the report copy have run, even if the script
    ''' step threw, because that exception is caught inside. Only an exception from logging, the
    ''' date lookup or a report copy reaches the outer Catch, and that path has no Return, so the
    ''' function yields Boolean's default, False.
    ''' </summary>
    Private Function funUpdateVersion6032() As Boolean
        Dim strLogFile As String
        Dim strScriptCol As Collection
        Dim dblVersion As Double
        Try
            ' The name has no extension and is joined to Application.StartupPath below, so with a
            ' startup folder of C:\App every line goes to C:\App\UpdateLog_shop.
            strLogFile = "UpdateLog_shop"
            strScriptCol = New Collection
            ' Passed to each log write and to the script runner, and concatenated into the banner,
            ' where the Double 6032 renders as "===================  6032
            ' =============================".
            dblVersion = 6032


            Dim blnSuccess As Boolean
            ' Nothing between here and the If assigns it again, so the logging and script block
            ' runs on every call.
            blnSuccess = True

            If blnSuccess Then

                ' The banner is written before the scripts run so that an error line logged by the
                ' Catch below falls under this version's heading.
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                ' The date comes from the database server through CBOCollectionDAL rather than the
                ' local clock, and .Date drops the time of day, so only the calendar day is
                ' logged. If this lookup throws, the scripts and reports are skipped and the outer
                ' Catch handles it.
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)

                Try
                    ' No script paths were added for 6032, so the runner receives an empty
                    ' collection; the banner above has already been logged either way.
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, strScriptCol, dblVersion)
                Catch ex As Exception
                    ' Inside a Catch, Err.Description carries the caught exception's message, so
                    ' the log line is the gMsgErrVerUpdate text followed directly by that message
                    ' with no separator. ShowErrorMessage on the next line receives only the
                    ' generic text.
                    funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try


                ' The collection is not used again after the runner returns, so the reference is
                ' dropped here.
                strScriptCol = Nothing
            End If

            ' Reports are copied only when a Release folder sits under the startup folder. Without
            ' it, this step is skipped silently and the function still returns True.
            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                ' Each call gives a destination report folder, a file name beginning with a
                ' backslash, and True. An exception from any copy skips the remaining copies and
                ' the Return, and goes to the outer Catch.
                funCopyReport("Shop Activiites", "\crptPosCashFlowSummaryReport.rpt", True)
                funCopyReport("Shop Activiites", "\crptPosCashFlowClientReport.rpt", True)
                funCopyReport("Inventory Reports", "\crptStrSS.rpt", True)
            End If

            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Function

#End Region

#Region "Update Version 6033"

    ''' <summary>
    ''' Same sequence as version 6032, but with three stored-procedure scripts queued. The result is
    ''' True whenever the outer Try completes, whatever the scripts did.
    ''' </summary>
    Private Function funUpdateVersion6033() As Boolean
        Dim strLogFile As String
        Dim strScriptCol As Collection
        Dim dblVersion As Double
        Try
            strLogFile = "UpdateLog_shop"
            strScriptCol = New Collection
            dblVersion = 6033


            Dim blnSuccess As Boolean
            blnSuccess = True
            ' A VB Collection keeps insertion order, so the runner receives these paths as listed,
            ' with 12a ahead of 12b. Each path is relative, e.g. Release\6033_11_sp_stock.sql, and
            ' is handed over together with the startup folder.
            strScriptCol.Add("Release\6033_11_sp_stock.sql")
            strScriptCol.Add("Release\6033_12a_sp_Stock_for_GRN.sql")
            strScriptCol.Add("Release\6033_12b_sp_Stock_for_GRN.sql")

            If blnSuccess Then

                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)

                Try
                    ' An exception escaping the runner is caught right here, so a failing script
                    ' still lets execution reach the report copy below.
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, strScriptCol, dblVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try


                strScriptCol = Nothing
            End If

            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                ' One report is refreshed for this version.
                funCopyReport("Sales Reports\Sales Invoices ", "\rptInvoice3Inch.rdlc", True)
            End If

            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Function

#End Region

#Region "Update Version 6034"

    ''' <summary>
    ''' Queues four scripts and copies nine reports, the most report copies of any version in this
    ''' range.
    ''' </summary>
    Private Function funUpdateVersion6034() As Boolean
        Dim strLogFile As String
        Dim strScriptCol As Collection
        Dim dblVersion As Double
        Try
            strLogFile = "UpdateLog_shop"
            strScriptCol = New Collection
            dblVersion = 6034


            Dim blnSuccess As Boolean
            blnSuccess = True
            ' The two table-creation scripts are queued ahead of the two spBillInvoiceNew scripts,
            ' and the runner receives them in this insertion order.
            strScriptCol.Add("Release\6034_25_CrateTableTblSalesNPTill.sql")
            strScriptCol.Add("Release\6034_26_CrateTableTblSalesLineItemsNPTill.sql")
            strScriptCol.Add("Release\6034_29a_spBillInvoiceNew.sql")
            strScriptCol.Add("Release\6034_29b_spBillInvoiceNew.sql")

            If blnSuccess Then

                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)

                Try
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, strScriptCol, dblVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try


                strScriptCol = Nothing
            End If

            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                ' The destination folder can be a nested path such as Sales Reports\Sales
                ' Invoices\Custom Invoice, and the file name can contain parentheses. Both .rdlc
                ' and .rpt files go through the same funCopyReport call.
                funCopyReport("Sales Reports\Sales Invoices\Custom Invoice", "\rptCustomInvoiceGroupA4(GALNOLIO).rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
                ' Each NP layout is copied straight after its matching layout, following the same
                ' pattern for 3-inch, 5-inch and A4.
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchNP.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchNP.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4NP.rdlc", True)
                funCopyReport("Sales Reports", "\rptSaleInvoice.rdlc", True)
                funCopyReport("Audit Reports", "\rptShopAuditing.rpt", True)

            End If

            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Function

#End Region

#Region "Update Version 6035"

    ''' <summary>
    ''' Queues one stock script and copies two reports; logging and failure handling match the other
    ''' versions.
    ''' </summary>
    Private Function funUpdateVersion6035() As Boolean
        Dim strLogFile As String
        Dim strScriptCol As Collection
        Dim dblVersion As Double
        Try
            strLogFile = "UpdateLog_shop"
            strScriptCol = New Collection
            dblVersion = 6035


            Dim blnSuccess As Boolean
            blnSuccess = True
            ' With a single entry, the runner gets a one-item collection.
            strScriptCol.Add("Release\6035_2_sp_stock.sql")

            If blnSuccess Then

                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)

                Try
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, strScriptCol, dblVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try


                strScriptCol = Nothing
            End If

            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                ' crptPurchaseOrder.rpt is also copied by funUpdateVersion6036 with the same
                ' folder and True, so running both versions in turn copies it twice.
                funCopyReport("Purchase", "\crptPurchaseOrder.rpt", True)
                funCopyReport("Audit Reports", "\rptProductAudit.rpt", True)
            End If

            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Function

#End Region

#Region "Update Version 6036"

    ''' <summary>
    ''' Queues no scripts and copies two reports, one of them the Urdu 5-inch invoice layout into
    ''' the Sales Reports folder.
    ''' </summary>
    Private Function funUpdateVersion6036() As Boolean
        Dim strLogFile As String
        Dim strScriptCol As Collection
        Dim dblVersion As Double
        Try
            strLogFile = "UpdateLog_shop"
            strScriptCol = New Collection
            dblVersion = 6036


            Dim blnSuccess As Boolean
            blnSuccess = True


            If blnSuccess Then

                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)

                Try
                    ' The runner is called with the empty collection created above; what it does
                    ' with no entries is decided inside it.
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, strScriptCol, dblVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try


                strScriptCol = Nothing
            End If

            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                funCopyReport("Sales Reports", "\rptInvoice5Inch_Urdu.rdlc", True)
                funCopyReport("Purchase", "\crptPurchaseOrder.rpt", True)
            End If

            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Function

#End Region

#Region "Update Version 6037"

    ''' <summary>
    ''' Queues one stock script and copies no reports, so its effects are the log banner and the
    ''' script step.
    ''' </summary>
    Private Function funUpdateVersion6037() As Boolean
        Dim strLogFile As String
        Dim strScriptCol As Collection
        Dim dblVersion As Double
        Try
            strLogFile = "UpdateLog_shop"
            strScriptCol = New Collection
            dblVersion = 6037


            Dim blnSuccess As Boolean
            blnSuccess = True
            ' This entry's capital S in Sp_Stock differs from the sp_stock spelling used by
            ' versions 6033 and 6035; the path is passed exactly as written.
            strScriptCol.Add("Release\6037_13_Sp_Stock.sql")
            If blnSuccess Then

                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)

                Try
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, strScriptCol, dblVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try


                strScriptCol = Nothing
            End If


            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then

            End If


            ' Returned even if the script step failed, since the inner Catch consumes that failure
            ' after logging it.
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Function

#End Region

#Region "Update Version 6038"
    ''' <summary>
    ''' Queues no scripts and copies no reports, so its effects are the banner and date in the log
    ''' and whatever the runner does with an empty collection.
    ''' </summary>
    Private Function funUpdateVersion6038() As Boolean
        Dim strLogFile As String
        Dim strScriptCol As Collection
        Dim dblVersion As Double
        Try
            strLogFile = "UpdateLog_shop"
            strScriptCol = New Collection
            dblVersion = 6038


            Dim blnSuccess As Boolean
            blnSuccess = True

            If blnSuccess Then

                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                ' If the server date lookup throws here, the outer Catch passes the message to
                ' ShowErrorMessage and the function returns False without calling the runner.
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)

                Try
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, strScriptCol, dblVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try


                strScriptCol = Nothing
            End If


            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then

            End If


            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Function
#End Region

#Region "Update Version 6039"

    ''' <summary>
    ''' Queues the largest script batch in this range, eight scripts for purchases, purchase
    ''' returns, stock and GRN cost, and copies one report.
    ''' </summary>
    Private Function funUpdateVersion6039() As Boolean
        Dim strLogFile As String
        Dim strScriptCol As Collection
        Dim dblVersion As Double
        Try
            strLogFile = "UpdateLog_shop"
            strScriptCol = New Collection
            dblVersion = 6039


            Dim blnSuccess As Boolean
            blnSuccess = True
            strScriptCol.Add("Release\6039_3_spPurchaseReturn.sql")
            strScriptCol.Add("Release\6039_4_spPurchase.sql")
            strScriptCol.Add("Release\6039_5_Sp_Stock_MultiShop.sql")
            ' The a/b pairs 6a/6b and 10a/10b stay adjacent and in letter order because the
            ' Collection preserves insertion order.
            strScriptCol.Add("Release\6039_6a_SP_GRN_Cost.sql")
            strScriptCol.Add("Release\6039_6b_SP_GRN_Cost.sql")
            strScriptCol.Add("Release\6039_10a_spPurchase_GRN.sql")
            strScriptCol.Add("Release\6039_10b_spPurchase_GRN.sql")
            ' The general stock script is queued last, after the purchase and GRN scripts.
            strScriptCol.Add("Release\6039_11_Sp_Stock.sql")

            If blnSuccess Then

                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)

                Try
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, strScriptCol, dblVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try


                strScriptCol = Nothing
            End If


            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                ' Copies crptPurchase.rpt into the Purchase folder; funUpdateVersion6040 copies
                ' the same file to the same folder again.
                funCopyReport("Purchase", "\crptPurchase.rpt", True)
            End If


            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Function

#End Region

#Region "Update Version 6040"

    ''' <summary>
    ''' Queues five stock-related scripts and copies the same purchase report as version 6039.
    ''' </summary>
    Private Function funUpdateVersion6040() As Boolean
        Dim strLogFile As String
        Dim strScriptCol As Collection
        Dim dblVersion As Double
        Try
            strLogFile = "UpdateLog_shop"
            strScriptCol = New Collection
            dblVersion = 6040


            Dim blnSuccess As Boolean
            blnSuccess = True
            strScriptCol.Add("Release\6040_1_Sp_Stock.sql")
            ' The GRN and physical-audit scripts each come as an a/b pair, and each pair is queued
            ' in letter order.
            strScriptCol.Add("Release\6040_2a_SP_Stock_For_GRN1.sql")
            strScriptCol.Add("Release\6040_2b_SP_Stock_For_GRN1.sql")
            strScriptCol.Add("Release\6040_3a_SP_Stock_for_PhysicalAudit.sql")
            strScriptCol.Add("Release\6040_3b_SP_Stock_for_PhysicalAudit.sql")

            If blnSuccess Then

                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)

                Try
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, strScriptCol, dblVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try


                strScriptCol = Nothing
            End If


            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                ' Same folder, file and True flag as the copy in funUpdateVersion6039.
                funCopyReport("Purchase", "\crptPurchase.rpt", True)
            End If


            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Function

#End Region

#Region "Update Version 6041"

    ''' <summary>
    ''' Queues no scripts and copies one report, the return matrix, into the Purchase folder.
    ''' </summary>
    Private Function funUpdateVersion6041() As Boolean
        Dim strLogFile As String
        Dim strScriptCol As Collection
        Dim dblVersion As Double
        Try
            strLogFile = "UpdateLog_shop"
            strScriptCol = New Collection
            dblVersion = 6041


            Dim blnSuccess As Boolean
            blnSuccess = True


            If blnSuccess Then

                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)

                Try
                    ' The runner again receives an empty collection, and any exception it raises
                    ' is logged under the 6041 banner written just above.
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, strScriptCol, dblVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try


                strScriptCol = Nothing
            End If


            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                funCopyReport("Purchase", "\rptReturnMatrix.rpt", True)
            End If


            ' Reached only if logging, the date lookup and the report copy all succeeded.
            ' Otherwise the outer Catch passes ex.Message to ShowErrorMessage and the function
            ' falls through to Boolean's default, False.
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Function

#End Region

End Module
