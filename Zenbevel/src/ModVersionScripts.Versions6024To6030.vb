' Brings the database and the report files up to releases 6024 through 6030, with one function per
' release and the same steps in each. Each function asks the login form whether this machine
' should run SQL scripts and builds an ordered list of script paths under Release. When scripts
' run, it writes a four-line banner to UpdateLog in the startup folder and hands the list to
' UtilityDAL.funExecuteScriptFile. Report layouts are then copied with funCopyReport whenever a
' Release folder exists under the startup path, whether or not the scripts ran. A script failure
' is logged, shown and returned as False; other exceptions are shown and give False, except in
' 6029, which passes them to the caller. With Option Strict Off, the Double version number and the
' server date can be joined to log text with & without explicit conversion.
Option Strict Off
Option Explicit On

Imports DAL

Partial Module ModVersionScripts

    ''' <summary>
    ''' Applies release 6024 in two stages: it logs a banner and runs the SQL scripts when
    ''' blnRunScript allows, then copies report layouts. It returns True once both stages are
    ''' reached. It returns False when a script fails, and, as the default, when something outside
    ''' the inner Try throws, such as a log write or the server date lookup.
    ''' </summary>
    Private Function funUpdateVersion6024() As Boolean
        Try
            ' Only the file name is set here; each write joins it to the startup path with a
            ' backslash, so the log sits beside the executable.
            Dim strLogFile As String = "UpdateLog"
            Dim colArrFiles As New Collection
            ' A Double joins into the banner text as "6024" because it has no fractional part; the
            ' same value is also passed to every UtilityDAL call.
            Dim dblNewUpdateVer As Double = 6024

            Dim blnRunScript As Boolean
            ' Scripts are skipped only when this machine is not a publisher and replication
            ' reports done. VB's And evaluates IsReplicationDone even when the first test is
            ' already False. For example, a publisher gives False And x, which is False, so
            ' scripts run; a non-publisher whose replication is not done gives True And False, so
            ' scripts also run.
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone Then
                blnRunScript = False
            Else
                blnRunScript = True
            End If

            ' The Add order is the order of the collection passed to funExecuteScriptFile. Entries
            ' are relative paths under Release, the same folder that the Directory.Exists test
            ' looks for under the startup path.
            colArrFiles.Add("Release\6024_1_AddCboTableCollection_ProdPrice.sql")
            colArrFiles.Add("Release\6024_2_ActionMsg.sql")
            colArrFiles.Add("Release\6024_3_LanguageScript_ProductCostPriceChange.sql")
            colArrFiles.Add("Release\6024_4_SetProdRetPrice_FrmNameNew.sql")
            colArrFiles.Add("Release\6024_5_ProductDef_ButtonsScript.sql")
            colArrFiles.Add("Release\6024_6_Language_Translater_Sec_Script.sql")
            colArrFiles.Add("Release\6024_7_frmLanguageTranslater.sql")
            colArrFiles.Add("Release\6024_8_NewMsgSCript.sql")
            If blnRunScript Then
                ' Each banner line also passes the version number. With 6024 the middle line reads
                ' "===================  6024 =============================". These writes sit
                ' outside the inner Try, so if one fails, control goes to the outer Catch and no
                ' script runs.
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblNewUpdateVer)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblNewUpdateVer & " =============================", dblNewUpdateVer)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblNewUpdateVer)
                ' .Date drops the time of day, and joining a midnight Date to a string gives only
                ' the date in the current culture's short format. GetServerDateTime is read before
                ' any script runs, so a failed lookup ends the function first.
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblNewUpdateVer)
                Try
                    ' A failure here is logged with Err.Description, which the Catch fills from
                    ' the caught exception, and then shown to the user. The function then returns
                    ' False and skips the report copy.
                    UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString, colArrFiles, dblNewUpdateVer)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblNewUpdateVer)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                ' The list is released only on the path that ran scripts; the report copy below
                ' does not use it.
                colArrFiles = Nothing
            End If
            ' This test does not depend on blnRunScript. A machine that skipped the scripts still
            ' copies reports when the folder exists. If the folder is missing, the copy is skipped
            ' and the function still returns True.
            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                ' An exception from this copy reaches the outer Catch, so the function returns
                ' False even though the scripts have already run.
                funCopyReport("Purchase", "\rptGRNDateWiseReport.rpt", True)
            End If
            ' This is reached only when no script failed.
            funUpdateVersion6024 = True
        Catch ex As Exception
            ' This Catch shows the message but assigns no result, so the function returns its
            ' default of False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Applies release 6025 the same way as 6024: thirteen scripts, then two Purchase report
    ''' layouts.
    ''' </summary>
    Private Function funUpdateVersion6025() As Boolean
        Try
            Dim strLogFile As String = "UpdateLog"
            Dim colArrFiles As New Collection
            Dim dblNewUpdateVer As Double = 6025

            Dim blnRunScript As Boolean
            ' The gate is the same as in 6024: only a non-publisher whose replication is done
            ' skips the scripts, and the banner and log lines with them.
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone Then
                blnRunScript = False
            Else
                blnRunScript = True
            End If

            ' Several names here contain spaces. They are passed as written, so the files on disk
            ' must match exactly, spaces included.
            colArrFiles.Add("Release\6025_1_Add RCMS Keys.sql")
            colArrFiles.Add("Release\6025_2_Create_Table_tblAlertsMaster.sql")
            colArrFiles.Add("Release\6025_3_Create_Table_tblAlertsDetail.sql")
            colArrFiles.Add("Release\6025_4_Create_Table_tblAlertMessages.sql")
            colArrFiles.Add("Release\6025_5_Email_Alert_On_Script.sql")
            colArrFiles.Add("Release\6025_6_Security Script for frmAlertRcmsConfigurations.sql")
            colArrFiles.Add("Release\6025_7_frmAlertRcmsConfigurations.sql")
            colArrFiles.Add("Release\6025_8_Security Script for frmDefAlerts.sql")
            colArrFiles.Add("Release\6025_9_frmDefReportAlerts.sql")
            colArrFiles.Add("Release\6025_10_POSCashdiff_SecurityScript.sql")
            colArrFiles.Add("Release\6025_11_frmRptPOSCashDifference.sql")
            colArrFiles.Add("Release\6025_12_GroupScript.sql")
            colArrFiles.Add("Release\6025_13_Karim_Language Script.sql")
            If blnRunScript Then
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblNewUpdateVer)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblNewUpdateVer & " =============================", dblNewUpdateVer)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblNewUpdateVer)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblNewUpdateVer)
                Try
                    UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString, colArrFiles, dblNewUpdateVer)
                Catch ex As Exception
                    ' Err.Description is read inside the Catch, where it holds the caught
                    ' exception's text. The log gets the localized gMsgErrVerUpdate text plus that
                    ' detail, while the message box shows only the localized text.
                    UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblNewUpdateVer)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                colArrFiles = Nothing
            End If
            ' The two Purchase layouts are copied in order; if the first copy throws, the second
            ' is not attempted.
            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                funCopyReport("Purchase", "\rptPurchaseInvoice.rpt", True)
                ' The same file also appears in the 6026 and 6029 copy lists.
                funCopyReport("Purchase", "\rptProductLabels.rpt", True)
            End If
            funUpdateVersion6025 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Applies release 6026: three scripts, then five Customer Reports layouts, one Sales Reports
    ''' layout and the Purchase product labels.
    ''' </summary>
    Private Function funUpdateVersion6026() As Boolean
        Try
            Dim strLogFile As String = "UpdateLog"
            Dim colArrFiles As New Collection
            Dim dblNewUpdateVer As Double = 6026

            Dim blnRunScript As Boolean
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone Then
                blnRunScript = False
            Else
                blnRunScript = True
            End If

            colArrFiles.Add("Release\6026_1_strProcess_Msg.sql")
            colArrFiles.Add("Release\6026_2_frmKIOSK_FormNameNew.sql")
            colArrFiles.Add("Release\6026_3_Language Script for frmEmail_Buttons.sql")
            ' When blnRunScript is False, nothing is written to UpdateLog for this release, so
            ' that machine's log shows no 6026 banner.
            If blnRunScript Then
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblNewUpdateVer)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblNewUpdateVer & " =============================", dblNewUpdateVer)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblNewUpdateVer)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblNewUpdateVer)
                Try
                    ' Only an exception from this call leads to the logged False return; the
                    ' banner writes above it fall to the outer Catch instead.
                    UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString, colArrFiles, dblNewUpdateVer)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblNewUpdateVer)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                colArrFiles = Nothing
            End If
            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                ' The seven copies run one after another inside the outer Try. An exception on any
                ' one stops the rest, and the function shows ex.Message and returns False.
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
    ''' Applies release 6027: eighteen scripts, then one Inventory Reports layout.
    ''' </summary>
    Private Function funUpdateVersion6027() As Boolean
        Try
            Dim strLogFile As String = "UpdateLog"
            Dim colArrFiles As New Collection
            Dim dblNewUpdateVer As Double = 6027

            Dim blnRunScript As Boolean
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone Then
                blnRunScript = False
            Else
                blnRunScript = True
            End If

            colArrFiles.Add("Release\6027_1_AlterView_vwGrnDateWiseReport.sql")
            colArrFiles.Add("Release\6027_2_B03_LangScript.sql")
            colArrFiles.Add("Release\6027_3_Nabil_C30_LangScript.sql")
            colArrFiles.Add("Release\6027_4_Nabil_MembershipLetterPrint_FormNameNew.sql")
            colArrFiles.Add("Release\6027_5_PO Lang Script.sql")
            colArrFiles.Add("Release\6027_6_Purchase Order Matrix Title.sql")
            colArrFiles.Add("Release\6027_7_Yusuf POS Scripts.sql")
            ' Each _a file is added directly before its _b partner, so the collection holds each
            ' pair in a-then-b order. Reordering these Add calls changes that order.
            colArrFiles.Add("Release\6027_8_V_StrReport_a.sql")
            colArrFiles.Add("Release\6027_8_V_StrReport_b.sql")
            colArrFiles.Add("Release\6027_9_vwExpense_a.sql")
            colArrFiles.Add("Release\6027_9_vwExpense_b.sql")
            colArrFiles.Add("Release\6027_10_vwPosCash_a.sql")
            colArrFiles.Add("Release\6027_10_vwPosCash_b.sql")
            colArrFiles.Add("Release\6027_11_vwPosCashFlowMaster_a.sql")
            colArrFiles.Add("Release\6027_11_vwPosCashFlowMaster_b.sql")
            colArrFiles.Add("Release\6027_12_vwShiftInv_a.sql")
            colArrFiles.Add("Release\6027_12_vwShiftInv_b.sql")
            colArrFiles.Add("Release\6027_13_tbltmpPosReport.sql")
            If blnRunScript Then
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblNewUpdateVer)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblNewUpdateVer & " =============================", dblNewUpdateVer)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblNewUpdateVer)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblNewUpdateVer)
                Try
                    UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString, colArrFiles, dblNewUpdateVer)
                Catch ex As Exception
                    ' Script failures from this release are logged under 6027, because
                    ' dblNewUpdateVer is passed with the message.
                    UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblNewUpdateVer)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                colArrFiles = Nothing
            End If
            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                ' crptStrSS.rpt is the only layout for this release, and its copy is attempted
                ' whether the scripts ran or were skipped.
                funCopyReport("Inventory Reports", "\crptStrSS.rpt", True)
            End If
            funUpdateVersion6027 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Applies release 6028: eleven scripts, then three Shop Activiites layouts and two invoice
    ''' layouts in .rdlc form.
    ''' </summary>
    Private Function funUpdateVersion6028() As Boolean
        Try
            Dim strLogFile As String = "UpdateLog"
            Dim colArrFiles As New Collection
            Dim dblNewUpdateVer As Double = 6028

            Dim blnRunScript As Boolean
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone Then
                blnRunScript = False
            Else
                blnRunScript = True
            End If

            colArrFiles.Add("Release\6028_1_RHAMID_Forms.sql")
            colArrFiles.Add("Release\6028_2_RHAMID_Menus Script.sql")
            colArrFiles.Add("Release\6028_3_RHamid Grn Captions.sql")
            ' The ! is part of the path as written and must match the file name on disk.
            colArrFiles.Add("Release\6028_4_Rh! Add RCMS Keys.sql")
            colArrFiles.Add("Release\6028_5_SP_Stock_MultipleShops.sql")
            colArrFiles.Add("Release\6028_6_frmLanguageTranslaterNewMethodAdded.sql")
            colArrFiles.Add("Release\6028_7_frmSaleAndReturnMissingGridCaption.sql")
            colArrFiles.Add("Release\6028_8_Add_RCMSConfig.sql")
            colArrFiles.Add("Release\6028_9_CashFlow_Security_Update.sql")
            colArrFiles.Add("Release\6028_10_spSalesInvoiceNew.sql")
            colArrFiles.Add("Release\6028_11_SystemConfig_LanguageScript.sql")
            If blnRunScript Then
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblNewUpdateVer)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblNewUpdateVer & " =============================", dblNewUpdateVer)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblNewUpdateVer)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblNewUpdateVer)
                Try
                    UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString, colArrFiles, dblNewUpdateVer)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblNewUpdateVer)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                colArrFiles = Nothing
            End If
            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                funCopyReport("Shop Activiites", "\crptPosCashFlowClientReport.rpt", True)
                funCopyReport("Shop Activiites", "\crptPosCashFlowSummaryReport.rpt", True)
                funCopyReport("Shop Activiites", "\crptShiftInventoryDetails.rpt", True)
                ' The folder argument can hold a nested path, here Sales Reports\Sales Invoices,
                ' and the file argument has an .rdlc extension instead of .rpt.
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5Inch.rdlc", True)
            End If
            ' Reaching this point means the inner Try did not fail and every copy above completed
            ' without throwing.
            funUpdateVersion6028 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Applies release 6029: five scripts, then nineteen layouts. Unlike the other functions, it
    ''' lets exceptions from outside the script run reach the caller.
    ''' </summary>
    Private Function funUpdateVersion6029() As Boolean
        Try
            Dim strLogFile As String = "UpdateLog"
            Dim colArrFiles As New Collection
            Dim dblNewUpdateVer As Double = 6029

            Dim blnRunScript As Boolean
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone Then
                blnRunScript = False
            Else
                blnRunScript = True
            End If

            colArrFiles.Add("Release\6029_1_SetProductStatus_ChangeCategory.sql")
            colArrFiles.Add("Release\6029_2_ShpAcctClosing_NotInUse.sql")
            colArrFiles.Add("Release\6029_3_MissingLanguageScript.sql")
            colArrFiles.Add("Release\6029_4_Prchase Return No Message_Script.sql")
            colArrFiles.Add("Release\6029_5_spProductSizes.sql")
            If blnRunScript Then
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblNewUpdateVer)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblNewUpdateVer & " =============================", dblNewUpdateVer)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblNewUpdateVer)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblNewUpdateVer)
                Try
                    UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString, colArrFiles, dblNewUpdateVer)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblNewUpdateVer)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    ' A script failure is still caught here and returned as False, so only the
                    ' banner writes, the date lookup and the copies can throw out of this
                    ' function.
                    Return False
                End Try
                colArrFiles = Nothing
            End If
            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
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
                ' rptProductLabels.rpt is copied after the numbered label layouts. The list order
                ' is the copy order, so a failure partway through leaves the earlier files copied
                ' and the later ones not.
                funCopyReport("Purchase", "\rptProductLabels.rpt", True)
                funCopyReport("Purchase", "\rptZebraLabels2.rpt", True)
                funCopyReport("Purchase", "\rptZebraLabels.rpt", True)
                funCopyReport("Purchase", "\rptZebraLabelsWithCompany.rpt", True)
                funCopyReport("Product Reports", "\crptProduct.rpt", True)
                funCopyReport("Inventory Reports", "\crptSt.rpt", True)
            End If
            funUpdateVersion6029 = True
        Catch ex As Exception
            ' Throw ex hands the exception to the caller instead of showing it, so the caller must
            ' catch it. Rethrowing by variable starts the stack trace at this statement.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Applies release 6030: seven scripts, then the five layouts that 6028 copies plus
    ''' rptInvoiceA4.rdlc.
    ''' </summary>
    Private Function funUpdateVersion6030() As Boolean
        Try
            Dim strLogFile As String = "UpdateLog"
            Dim colArrFiles As New Collection
            Dim dblNewUpdateVer As Double = 6030

            Dim blnRunScript As Boolean
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone Then
                blnRunScript = False
            Else
                blnRunScript = True
            End If

            colArrFiles.Add("Release\6030_1_SpStockMultishop.sql")
            colArrFiles.Add("Release\6030_2_spSalesInvoiceNew.sql")
            ' The space after 6030_3_ is part of the file name and must match the file on disk.
            colArrFiles.Add("Release\6030_3_ NewMessageEnterPackQuantity.sql")
            colArrFiles.Add("Release\6030_4_CBOTableCollection_RenameDesignedToAssembly.sql")
            colArrFiles.Add("Release\6030_5_G-01GridCaptions_Script.sql")
            colArrFiles.Add("Release\6030_6_Supplier_Payments_Opening_Balance_Label_Script.sql")
            colArrFiles.Add("Release\6030_7_gmsgShiftCantDelete.sql")

            If blnRunScript Then
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblNewUpdateVer)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===================  " & dblNewUpdateVer & " =============================", dblNewUpdateVer)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", dblNewUpdateVer)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblNewUpdateVer)
                Try
                    ' The collection handed over here holds the seven paths in the order they were
                    ' added.
                    UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString, colArrFiles, dblNewUpdateVer)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblNewUpdateVer)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                colArrFiles = Nothing
            End If
            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                ' These three layouts and the first two .rdlc invoices repeat 6028's list, so they
                ' are copied again here; rptInvoiceA4.rdlc is the only new one.
                funCopyReport("Shop Activiites", "\crptPosCashFlowClientReport.rpt", True)
                funCopyReport("Shop Activiites", "\crptPosCashFlowSummaryReport.rpt", True)
                funCopyReport("Shop Activiites", "\crptShiftInventoryDetails.rpt", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4.rdlc", True)
            End If
            funUpdateVersion6030 = True
        Catch ex As Exception
            ' As in 6024 through 6028, an exception here is shown and the function returns its
            ' default of False. From the result alone, the caller cannot tell this from a script
            ' failure.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

End Module
