' Applies database releases 6099 through 6105, one private function per release, all following the
' same steps. Each function builds an ordered list of SQL file names under Release and decides
' from two frmLogin checks whether this machine may run them. When allowed, it writes a banner to
' UpdateLog in the startup folder and hands the list to DAL.UtilityDAL.funExecuteScriptFile. When
' a Release folder exists, it then copies report files with funCopyReport, whether or not scripts
' ran. The functions share no state: each builds its own collection, version number and paths, and
' returns True on success or False on any exception.
Partial Module ModVersionScripts
    ''' <summary>
    ''' Applies release 6105. It runs the scripts when the check below allows, writes a log header
    ''' and then copies report layouts. It returns False when a script fails, which is caught and
    ''' logged, and also when something outside the inner Try throws, because the outer Catch
    ''' falls through to End Function with the Boolean default.
    ''' </summary>
    Private Function funUpdateVersion6105() As Boolean
        ' The outer Try covers every step outside the inner script Try. What it catches is shown
        ' as the raw exception message instead of a looked-up text, and nothing about it is
        ' written to UpdateLog.
        Try
            ' The name has no extension and is joined to the startup folder on every write, so
            ' banners and error lines from every release function here go to the same file.
            Dim strLogFile As String = "UpdateLog"
            ' Microsoft.VisualBasic.Collection keeps items in the order they are added, and the
            ' numeric prefix after each version number follows that order.
            Dim strScript As Collection = New Collection
            ' Concatenated into the banner text, 6105.0 converts to "6105". The same Double is
            ' also passed as the last argument to each DAL call below.
            Dim dblVersion As Double = 6105.0
            Dim IsAllowSaveScript As Boolean
            ' Not binds tighter than And, and = binds tighter than both, so this reads (Not
            ' IsPublisher(".")) And (IsReplicationDone() = True). VB's And does not short-circuit,
            ' so both frmLogin calls always run. A non-publisher with replication done skips the
            ' scripts. A publisher, or any machine where replication is not done, runs them.
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone() = True Then
                IsAllowSaveScript = False
            Else
                IsAllowSaveScript = True
            End If
            'Master Script Files


            strScript.Add("Release\6105_1_Q_gMsgRecordChanged_ForUpdateproductutility.sql")
            strScript.Add("Release\6105_2_Q_Updateproductinfomation_Security_Script.sql")
            strScript.Add("Release\6105_3_Q_frmUpdateProductInformation_Language_Script.sql")
            strScript.Add("Release\6105_4_Q_frmUpdateProductInformation_Menu_Script.sql")
            strScript.Add("Release\6105_5_Q_CR#2123tooltip_ForcopyButton.sql")
            strScript.Add("Release\6105_6_T_toolTips_STRProcess_1967_T.sql")
            strScript.Add("Release\6105_7_T_script_MSGs_T_2200_STRProcess.sql")

            strScript.Add("Release\6105_8_H_CR2187_CustomerLoader_Lang_Script.sql")
            strScript.Add("Release\6105_9_H_CR2187_CustomerLoader_Message_Script.sql")
            ' The drop script for spSalesInvoiceNew is added right before 6105_11, which names the
            ' same procedure, so keep that pair adjacent and in this order when editing the list.
            strScript.Add("Release\6105_10_Q_spsalesinvoicenew_Dropprocedure.sql")
            strScript.Add("Release\6105_11_Q_spSalesInvoiceNew_Update_Script.sql")

            If IsAllowSaveScript = True Then
                ' These three calls and the one after them form a four-line banner. For this
                ' release the middle line reads "===================  6105
                ' =============================", with two spaces before the number.
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblVersion & " =============================", dblVersion)
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                ' GetServerDateTime sits outside the inner Try. If it throws, three banner lines
                ' are already written and no script runs, and the outer Catch handles it. VB's
                ' string conversion of a Date whose time is midnight gives only the date part, so
                ' .Date leaves just the server's date on this line.
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)
                Try
                    ' The startup folder is passed as a base, and each queued name is relative to
                    ' it under Release.
                    DAL.UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString(), strScript, dblVersion)
                Catch exp As Exception
                    ' The Catch fills Err.Description with the exception's message. The failure is
                    ' logged and shown but not rethrown, and the function returns False.
                    DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, (ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate") & Err.Description), dblVersion)
                    ' The user sees only the looked-up message, while the exception text goes only
                    ' into the log line above.
                    Call ModUtlGlobalFunctions.ShowErrorMessage(ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate"))
                    ' Returning here also skips the report copies below, so a failed script run
                    ' leaves this release's report files uncopied.
                    Return False
                End Try
                strScript = Nothing
            End If

            ' The folder test does not depend on IsAllowSaveScript, so a machine that skipped the
            ' scripts still copies reports. With no Release folder nothing is copied, and the
            ' function still returns True.
            Dim strFilePath As String = System.Windows.Forms.Application.StartupPath & "\Release"
            If IO.Directory.Exists(strFilePath) Then
                ' Each call pairs a folder name with a file name that starts with a backslash and
                ' passes True. The return value of funCopyReport is not read, so only an exception
                ' from it changes the result, by reaching the outer Catch.
                funCopyReport("Shop Activiites", "\crptPosCashFlowClientReport.rpt", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchWithPriceQty.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4WithDisc.rdlc", True)

            End If
            ' True covers both a completed script run and a run skipped by the frmLogin check. It
            ' does not reflect whether any report copy succeeded.
            Return True
        Catch ex As Exception
            Call ShowErrorMessage(ex.Message)
        End Try
    End Function

    Private Function funUpdateVersion6104() As Boolean
        ' Same sequence as release 6105, with its own ten scripts and version 6104.
        Try
            Dim strLogFile As String = "UpdateLog"
            Dim strScript As Collection = New Collection
            Dim dblVersion As Double = 6104.0
            Dim IsAllowSaveScript As Boolean
            ' The condition is evaluated again in each release function, since nothing keeps its
            ' result between them, so both frmLogin calls run once per function.
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone() = True Then
                IsAllowSaveScript = False
            Else
                IsAllowSaveScript = True
            End If
            'Master Script Files
            strScript.Add("Release\6104_1_H_2201_ShopBasePrice_Lang_Script.sql")
            strScript.Add("Release\6104_2_H_2201_ShopBasePrice_Update_Script.sql")
            strScript.Add("Release\6104_3_H_2192_CustomerTypeBasePrice_Lang_Script.sql")
            strScript.Add("Release\6104_4_H_2192_CustomerTypeBasePrice_Update_Script.sql")
            strScript.Add("Release\6104_5_H_2095_Add_RCMS_Key.sql")
            strScript.Add("Release\6104_6_Q_Cbotabelcollection_NewValue_For_shopconfig.sql")
            strScript.Add("Release\6104_7_Q_DefShopLanguage_Script_Updated.sql")
            strScript.Add("Release\6104_8_Q_2204_Tooltipfor_btnCopy.sql")
            ' As in release 6105, the drop script for spSalesInvoiceNew is queued immediately
            ' before the update script with the same procedure name. Each release passes only its
            ' own prefixed files.
            strScript.Add("Release\6104_9_Q_spsalesinvoicenew_Dropprocedure.sql")
            strScript.Add("Release\6104_10_Q_spSalesInvoiceNew_Update_Script.sql")
            'RunScript
            If IsAllowSaveScript = True Then
                ' The middle banner line for this release shows "6104", and the same banner
                ' precedes each release's entries in the shared log.
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblVersion & " =============================", dblVersion)
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)
                Try
                    ' A script failure here is logged and shown, and the function returns False.
                    DAL.UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString(), strScript, dblVersion)
                Catch exp As Exception
                    ' Err.Description holds the caught exception's message and is appended
                    ' straight after the looked-up text, with no separator between them.
                    DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, (ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate") & Err.Description), dblVersion)
                    Call ModUtlGlobalFunctions.ShowErrorMessage(ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                strScript = Nothing
            End If

            Dim strFilePath As String = System.Windows.Forms.Application.StartupPath & "\Release"
            If IO.Directory.Exists(strFilePath) Then


            End If
            ' Reached when the inner Try did not return and nothing else threw, including when the
            ' scripts were skipped.
            Return True
        Catch ex As Exception
            ' No Return follows this call, so a failure outside the script run ends the function
            ' with the Boolean default, False.
            Call ShowErrorMessage(ex.Message)
        End Try
    End Function

    Private Function funUpdateVersion6103() As Boolean
        ' Release 6103 runs three scripts and, when Release exists, copies two inventory report
        ' layouts.
        Try
            Dim strLogFile As String = "UpdateLog"
            Dim strScript As Collection = New Collection
            Dim dblVersion As Double = 6103.0
            Dim IsAllowSaveScript As Boolean
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone() = True Then
                IsAllowSaveScript = False
            Else
                IsAllowSaveScript = True
            End If
            ' Master Script Files
            strScript.Add("Release\6103_1_K_Add_Flag_GRNMatrix_Security.sql")
            strScript.Add("Release\6103_2_RA_2134_ProductCodeTemplate_Script.sql")
            strScript.Add("Release\6103_3_Q_CR#2151_FormTitle_Update_Script.sql")
       
            'Run Script
            If IsAllowSaveScript = True Then
                ' The banner for 6103 is written before any script runs, so a failure during the
                ' run still leaves the banner in the log.
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblVersion & " =============================", dblVersion)
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)
                Try
                    DAL.UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString(), strScript, dblVersion)
                Catch exp As Exception
                    ' The failure line is tagged with 6103 through dblVersion, just like the
                    ' banner lines.
                    DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, (ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate") & Err.Description), dblVersion)
                    Call ModUtlGlobalFunctions.ShowErrorMessage(ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate"))
                    ' Returning False here means the two inventory reports below are not copied
                    ' for this release.
                    Return False
                End Try
                strScript = Nothing
            End If

            Dim strFilePath As String = System.Windows.Forms.Application.StartupPath & "\Release"
            If IO.Directory.Exists(strFilePath) Then
                ' Both copies target the Inventory Reports folder and run only after the scripts
                ' either finished or were skipped.
                funCopyReport("Inventory Reports", "\crptStrSS.rpt", True)
                funCopyReport("Inventory Reports", "\crptStrSS16.rpt", True)
            End If

            ' The results of the copy calls are ignored, so True here reflects only that no
            ' exception was raised.
            Return True
        Catch ex As Exception
            ' The message comes from the exception itself. The function then falls through and
            ' returns the default False.
            Call ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Release 6102 runs six scripts and copies no report files.
    ''' </summary>
    Private Function funUpdateVersion6102() As Boolean
        Try
            Dim strLogFile As String = "UpdateLog"
            Dim strScript As Collection = New Collection
            Dim dblVersion As Double = 6102.0
            Dim IsAllowSaveScript As Boolean
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone() = True Then
                IsAllowSaveScript = False
            Else
                IsAllowSaveScript = True
            End If
            ' Master Script Files
            strScript.Add("Release\6102_1_H_2068_CustomerReceipt_Message_Script.sql")
            strScript.Add("Release\6102_2_1988_T_DiscountCantBeDeleted.sql")
            strScript.Add("Release\6102_3_1992_T_gMsgSelectOneDay.sql")
            ' The table script is queued before its data script and then the security script, as
            ' the 1, 2 and 3 after the item number show.
            strScript.Add("Release\6102_4_RA_1789_1_tblScreenCustomization_TableScript.sql")
            strScript.Add("Release\6102_5_RA_1789_2_tblScreenCustomization_DataScript.sql")
            strScript.Add("Release\6102_6_RA__1789_3_ScreenCustomization_SecurityScript.sql")

            'Run Script
            If IsAllowSaveScript = True Then
                ' The banner is written only when the frmLogin check allows scripts, so skipped
                ' releases leave no entry in the log.
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblVersion & " =============================", dblVersion)
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)
                Try
                    DAL.UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString(), strScript, dblVersion)
                Catch exp As Exception
                    ' The looked-up text and the exception message are joined here and written
                    ' under version 6102.
                    DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, (ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate") & Err.Description), dblVersion)
                    Call ModUtlGlobalFunctions.ShowErrorMessage(ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                strScript = Nothing
            End If

            Dim strFilePath As String = System.Windows.Forms.Application.StartupPath & "\Release"
            If IO.Directory.Exists(strFilePath) Then


            End If
        
            ' A skipped run and a successful run both return True, so a caller cannot tell them
            ' apart from the result.
            Return True
        Catch ex As Exception
            ' Any exception here, including one from the server date lookup, ends in the default
            ' False.
            Call ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Release 6101 runs four message scripts and copies no reports.
    ''' </summary>
    Private Function funUpdateVersion6101() As Boolean
        Try
            Dim strLogFile As String = "UpdateLog"
            Dim strScript As Collection = New Collection
            Dim dblVersion As Double = 6101.0
            Dim IsAllowSaveScript As Boolean
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone() = True Then
                IsAllowSaveScript = False
            Else
                IsAllowSaveScript = True
            End If
            ' Master Script Files
            strScript.Add("Release\6101_1_Q_BrowseTooltip.sql")
            strScript.Add("Release\6101_2_2002_T_ExceedAmountTotal.sql")
            strScript.Add("Release\6101_3_R_gMessagecheckvalidPrice.sql")
            strScript.Add("Release\6101_4_R_gMessagecheckvalidqty.sql")

            'Run Script
            If IsAllowSaveScript = True Then
                ' The banner uses 6101 in its middle line and is followed by the server date line.
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblVersion & " =============================", dblVersion)
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)
                Try
                    ' A failure here is logged under 6101, and the function returns False.
                    DAL.UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString(), strScript, dblVersion)
                Catch exp As Exception
                    ' Only the log line gets the exception text. The dialog shows the same
                    ' looked-up message used by every release here.
                    DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, (ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate") & Err.Description), dblVersion)
                    Call ModUtlGlobalFunctions.ShowErrorMessage(ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                strScript = Nothing
            End If

            Dim strFilePath As String = System.Windows.Forms.Application.StartupPath & "\Release"
            If IO.Directory.Exists(strFilePath) Then


            End If

            ' True is returned whether or not the Release folder exists, because the folder test
            ' only gates report copying.
            Return True
        Catch ex As Exception
            ' The outer Catch does not write to UpdateLog, so this kind of failure appears only on
            ' screen.
            Call ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Release 6100 runs six scripts and copies two sales report files.
    ''' </summary>
    Private Function funUpdateVersion6100() As Boolean
        Try
            Dim strLogFile As String = "UpdateLog"
            Dim strScript As Collection = New Collection
            Dim dblVersion As Double = 6100.0
            Dim IsAllowSaveScript As Boolean
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone() = True Then
                IsAllowSaveScript = False
            Else
                IsAllowSaveScript = True
            End If
            ' Master Script Files
            strScript.Add("Release\6100_1_H_2052_Add_RCMS_Key.sql")
            ' Several names in this list contain spaces, and they are stored in the collection
            ' exactly as written.
            strScript.Add("Release\6100_2_R_TouchNotes_Add RCMS Key.sql")
            strScript.Add("Release\6100_3_H_1964_Deletion Utility_Security_Script.sql")
            strScript.Add("Release\6100_4_H_1964_Deletion Utility_Menu_Script.sql")
            strScript.Add("Release\6100_5_H_1964_Deletion Utility_Lang_Script.sql")
            strScript.Add("Release\6100_6_R_Add_RCMS_Key.sql")

            'Run Script
            If IsAllowSaveScript = True Then
                ' The four banner lines are written one call at a time to StartupPath\UpdateLog,
                ' tagged with 6100.
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblVersion & " =============================", dblVersion)
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)
                Try
                    DAL.UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString(), strScript, dblVersion)
                Catch exp As Exception
                    ' The failure line is written under 6100 before the dialog appears, so the log
                    ' records the error even if the dialog is dismissed.
                    DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, (ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate") & Err.Description), dblVersion)
                    Call ModUtlGlobalFunctions.ShowErrorMessage(ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                strScript = Nothing
            End If

            Dim strFilePath As String = System.Windows.Forms.Application.StartupPath & "\Release"
            If IO.Directory.Exists(strFilePath) Then
                ' Both files go to the Sales Reports folder, and neither copy is checked for
                ' success.
                funCopyReport("Sales Reports", "\rptChallanDelievery.rpt", True)
                funCopyReport("Sales Reports", "\rptInvoiceDetail.rpt", True)
                
            End If

            ' Reached after the copies, or directly when no Release folder exists.
            Return True
        Catch ex As Exception
            ' The function ends without a Return, so the Boolean default False is returned.
            Call ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Release 6099 has the longest list here, ten scripts, followed by eight sales invoice
    ''' layouts.
    ''' </summary>
    Private Function funUpdateVersion6099() As Boolean
        Try
            Dim strLogFile As String = "UpdateLog"
            Dim strScript As Collection = New Collection
            Dim dblVersion As Double = 6099.0
            Dim IsAllowSaveScript As Boolean
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone() = True Then
                IsAllowSaveScript = False
            Else
                IsAllowSaveScript = True
            End If
            ' Master Script Files
            strScript.Add("Release\6099_1_H_1963_Add_RCMS_Key.sql")
            strScript.Add("Release\6099_2_Q_1938_PO_Tooltips.sql")
            strScript.Add("Release\6099_3_RA_1957_POMatrixTitleScript.sql")
            strScript.Add("Release\6099_4_N_1965_gMsgSelectAtleastOnePrd.sql")
            strScript.Add("Release\6099_5_N_1976_gMsgEnterValidInvNo.sql")
            strScript.Add("Release\6099_6_N_1976_gMsgProductZeroPrice.sql")
            strScript.Add("Release\6099_7_H_CR1923_Lang_Script.sql")
            ' The drop script for spGetUpperExpiryItem, numbered _1, is queued directly before the
            ' create script for the same procedure, numbered _2, and that pairing should stay
            ' intact.
            strScript.Add("Release\6099_8_H_2007_1_Drop_spGetUpperExpiryItem.sql")
            strScript.Add("Release\6099_9_H_2007_2_Create_spGetUpperExpiryItem.sql")
            strScript.Add("Release\6099_10_H_2011_Lang_Script.sql")
            'Run Script
            If IsAllowSaveScript = True Then
                ' The banner for 6099 begins the same way as those of the later releases, so
                ' entries in the shared log are separated by version number.
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblVersion & " =============================", dblVersion)
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblVersion)
                DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & DAL.CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)
                Try
                    DAL.UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString(), strScript, dblVersion)
                Catch exp As Exception
                    ' Err.Description is set by the Catch and carries the script failure's message
                    ' into the log.
                    DAL.UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, (ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate") & Err.Description), dblVersion)
                    Call ModUtlGlobalFunctions.ShowErrorMessage(ModUtlGlobalFunctions.GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                strScript = Nothing
            End If
            ' There is no gap between the script block and this path, but as in the other releases
            ' the folder test still runs when the scripts are skipped.
            Dim strFilePath As String = System.Windows.Forms.Application.StartupPath & "\Release"
            If IO.Directory.Exists(strFilePath) Then
                'Sale Invoice Format
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchNP.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchWithPriceQty.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchWithPriceQtyNP.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchNP.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchNPWithDisc.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchWithDisc.rdlc", True)
            End If
            ' True is returned after all eight copy calls have returned, regardless of what they
            ' report.
            Return True
        Catch ex As Exception
            ' As in the other release functions, execution falls through after the message, so the
            ' function returns False.
            Call ShowErrorMessage(ex.Message)
        End Try
    End Function

End Module
