' Five functions each apply one database version update (6076, 6080, 6081, 6082, 6083) using the
' same pattern. Each builds an ordered Collection of SQL script paths relative to the Release
' folder and decides from two frmLogin checks whether to run them. If it runs them, it writes a
' four-line header to UpdateLog in the startup folder and hands the list and version number to
' UtilityDAL.funExecuteScriptFile. 6082 and 6083 then call funCopyReport for report files when a
' Release folder exists. The functions share no state: every list, flag and version value is local
' and rebuilt on each call.
Option Explicit On
Option Strict Off
Imports System.Data.SqlClient
Imports System.IO
Imports DAL
Partial Module ModVersionScripts
    ''' <summary>
    ''' Runs the 6076 update. It logs a header to UpdateLog and executes the script list, unless the
    ''' database is a replication subscriber. It returns True unless a script fails or an error
    ''' occurs outside the inner script Try.
    ''' </summary>
    Private Function funUpdateVersion6076() As Boolean
        Try
            Dim ArrStrScriptFiles As Collection
            Dim strErrFileName As String
            Dim dblVersion As Double
            Dim blnIsReplicationDone As Boolean
            ' The log name has no extension and is joined to Application.StartupPath with a
            ' backslash at every write, so the log lives beside the executable and not in the
            ' current directory.
            strErrFileName = "UpdateLog"
            ' A VB Collection keeps insertion order. In 6076 nothing is ever added, so
            ' funExecuteScriptFile receives an empty collection here.
            ArrStrScriptFiles = New Collection

            'Security rights, Stored Procedures, Reports
            dblVersion = 6076.0R
            'Update Log File   
            If (frmLogin.IsPublisher(".") = False) And (frmLogin.IsReplicationDone() = True) Then
                ' The condition uses And, not AndAlso, so IsReplicationDone() is called even when
                ' IsPublisher(".") is True. The flag is False only for a non-publisher where
                ' replication is done. In that case no header is written, no script runs, and the
                ' function still reaches Return True.
                blnIsReplicationDone = False
            Else
                blnIsReplicationDone = True
            End If
            If blnIsReplicationDone = True Then
                ' Concatenating the Double 6076.0 with & gives "6076", so the middle header line
                ' reads "===================  6076 =============================". Each of the
                ' four writes also passes dblVersion as its third argument.
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, "===============================================================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, "===================  " & dblVersion & " =============================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, "===============================================================", dblVersion)
                ' The time comes from the server through CBOCollectionDAL, not from the local
                ' clock. Taking .Date zeroes the time part, so the logged text carries the day
                ' only.
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)
                ' A script failure is logged and shown to the user, and the function returns
                ' False.
                Try
                    ' The base folder and the relative "Release\..." entries are passed
                    ' separately. The header above is written before this call, so a failing
                    ' script still leaves the header in the log.
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, ArrStrScriptFiles, dblVersion)
                Catch ex As Exception
                    ' Err.Description is appended straight after the message text with no
                    ' separator. Only the log line carries the error detail; the dialog shows the
                    ' bare message.
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                ArrStrScriptFiles = Nothing
            End If
            If Directory.Exists(Application.StartupPath & "\Release") = True Then
            End If


            ' This is reached only when no script failed.
            Return True
        Catch ex As Exception
            ' The function then ends with no Return, so it yields False, the Boolean default.
            ' Here False means an error outside the inner Try, such as building the list or a
            ' failing header write.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The 6080 update follows the same flow as 6076, except that its list has 32 entries. A
    ''' failure inside funExecuteScriptFile gives False; a success, or a skipped run, gives True.
    ''' </summary>
    Private Function funUpdateVersion6080() As Boolean
        Try
            Dim ArrStrScriptFiles As Collection
            Dim strErrFileName As String
            Dim dblVersion As Double
            Dim blnIsReplicationDone As Boolean
            strErrFileName = "UpdateLog"
            ArrStrScriptFiles = New Collection

            'Security rights, Stored Procedures, Reports
            dblVersion = 6080.0R
            'Update Log File   
            If (frmLogin.IsPublisher(".") = False) And (frmLogin.IsReplicationDone() = True) Then
                ' The flag ends False only when this is not a publisher and replication is done.
                ' Then the script list below is still built but never used.
                blnIsReplicationDone = False
            Else
                blnIsReplicationDone = True
            End If
            ' Entries go in by their numeric prefix. The drop of SP_Stock_For_PhysicalAudit (entry
            ' 2) and the drop of the discount function (entry 4) sit ahead of the matching create
            ' scripts (3 and 5), so moving an entry can put a create before its drop.
            ArrStrScriptFiles.Add("Release\6080_1_CR#1523_LangRefreshColl_Checkbox.sql")
            ArrStrScriptFiles.Add("Release\6080_2_1_Drop_SP_Stock_For_PhysicalAudit.sql")
            ArrStrScriptFiles.Add("Release\6080_3_2_Create_SP_Stock_For_PhysicalAudit.sql")
            ArrStrScriptFiles.Add("Release\6080_4_8_MultipleLineItemDisc_Drop_Function_Script.sql")
            ArrStrScriptFiles.Add("Release\6080_5_9_Function_MultipleLineitemDiscount.sql")
            ArrStrScriptFiles.Add("Release\6080_6_10_Multiplelineitemdiscount_Script.sql")
            ArrStrScriptFiles.Add("Release\6080_7_11_Multiplelineitemdiscount_Checkbox_LanguageScript.sql")
            ArrStrScriptFiles.Add("Release\6080_8_12_Message_Script.sql")
            ArrStrScriptFiles.Add("Release\6080_9_gstrMsgDefaultType_CustomerType.sql")
            ArrStrScriptFiles.Add("Release\6080_10_Credit_Limit_Security_Script_SalenReturn.sql")
            ArrStrScriptFiles.Add("Release\6080_11_Invoice_Credit_Limit_Enforce_Message.sql")
            ArrStrScriptFiles.Add("Release\6080_12_EditableGRN(1).sql")
            ArrStrScriptFiles.Add("Release\6080_13_EditableGRN(2).sql")
            ArrStrScriptFiles.Add("Release\6080_14_EditablePO(1).sql")
            ArrStrScriptFiles.Add("Release\6080_15_EditabePO(2).sql")
            ArrStrScriptFiles.Add("Release\6080_16_EditableGRNM(1).sql")
            ArrStrScriptFiles.Add("Release\6080_17_EditableGRNM(2).sql")
            ArrStrScriptFiles.Add("Release\6080_18_EditablePOM(1).sql")
            ArrStrScriptFiles.Add("Release\6080_18_EditablePOM(2).sql")
            ArrStrScriptFiles.Add("Release\6080_19_1390_HideAmountOnSearch.sql")
            ArrStrScriptFiles.Add("Release\6080_20_ReplicationReport_SecurityScript_1.sql")
            ArrStrScriptFiles.Add("Release\6080_21_ReplicationReport_LangScript_2.sql")
            ArrStrScriptFiles.Add("Release\6080_22_Add_Key_SysConfig.sql")
            ArrStrScriptFiles.Add("Release\6080_23_1346_Language Script.sql")
            ArrStrScriptFiles.Add("Release\6080_24_Msg_WarnCostSales.sql")
            ArrStrScriptFiles.Add("Release\6080_25_Security Script for Cost Restriction.sql")
            ArrStrScriptFiles.Add("Release\6080_26_Lang_Script_SC_Restrict_Cost.sql")
            ArrStrScriptFiles.Add("Release\6080_27_gMsgRestrictCostTotal.sql")
            ArrStrScriptFiles.Add("Release\6080_28_gMsgRestrictCostSingle.sql")
            ArrStrScriptFiles.Add("Release\6080_29_Add RCMS Key.sql")
            ArrStrScriptFiles.Add("Release\6080_30_frmSaleAndReturn_Lang.sql")
            ArrStrScriptFiles.Add("Release\6080_31_ReplicationReport_MenuItem.sql")
            ' The list was built unconditionally above. Only this branch writes to the log or
            ' touches the database, and nothing here is retried.
            If blnIsReplicationDone = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, "===============================================================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, "===================  " & dblVersion & " =============================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, "===============================================================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)
                Try
                    ' dblVersion is 6080.0 here and is passed with the full 32-entry list in one
                    ' call, so the whole version is handed over at once.
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, ArrStrScriptFiles, dblVersion)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    ' Returning here also skips the Release folder check below, so a failed
                    ' version never reaches the steps after the scripts.
                    Return False
                End Try
                ArrStrScriptFiles = Nothing
            End If
            If Directory.Exists(Application.StartupPath & "\Release") = True Then
            End If


            ' True is returned both after a successful run and when the replication check skipped
            ' the scripts. Callers cannot tell the two apart from the result.
            Return True
        Catch ex As Exception
            ' With no Return after this call, the function yields False, as in
            ' funUpdateVersion6076.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Like 6076, the 6081 update adds no scripts. When the flag is True, it writes the header and
    ''' calls funExecuteScriptFile with an empty collection and version 6081.0.
    ''' </summary>
    Private Function funUpdateVersion6081() As Boolean
        Try
            Dim ArrStrScriptFiles As Collection
            Dim strErrFileName As String
            Dim dblVersion As Double
            Dim blnIsReplicationDone As Boolean
            strErrFileName = "UpdateLog"
            ArrStrScriptFiles = New Collection

            'Security rights, Stored Procedures, Reports
            dblVersion = 6081.0R
            'Update Log File   
            If (frmLogin.IsPublisher(".") = False) And (frmLogin.IsReplicationDone() = True) Then
                blnIsReplicationDone = False
            Else
                ' True here covers both a publisher, whatever IsReplicationDone() reports, and a
                ' non-publisher where replication is not done.
                blnIsReplicationDone = True
            End If
            If blnIsReplicationDone = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, "===============================================================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, "===================  " & dblVersion & " =============================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, "===============================================================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)
                Try
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, ArrStrScriptFiles, dblVersion)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                ArrStrScriptFiles = Nothing
            End If
            If Directory.Exists(Application.StartupPath & "\Release") = True Then
            End If


            Return True
        Catch ex As Exception
            ' Errors from the frmLogin checks or the header writes land here, and the function
            ' returns the Boolean default, False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The 6082 update queues 30 scripts and then copies three report files. The report step is the
    ''' only part that depends on the Release folder existing at run time.
    ''' </summary>
    Private Function funUpdateVersion6082() As Boolean
        Try
            Dim ArrStrScriptFiles As Collection
            Dim strErrFileName As String
            Dim dblVersion As Double
            Dim blnIsReplicationDone As Boolean
            strErrFileName = "UpdateLog"
            ArrStrScriptFiles = New Collection

            'Security rights, Stored Procedures, Reports
            dblVersion = 6082.0R
            'Update Log File   
            If (frmLogin.IsPublisher(".") = False) And (frmLogin.IsReplicationDone() = True) Then
                blnIsReplicationDone = False
            Else
                blnIsReplicationDone = True
            End If
            ArrStrScriptFiles.Add("Release\6082_1_Brent_Licence_Script.sql")
            ArrStrScriptFiles.Add("Release\6082_2_Brent_attributeSelecion.sql")
            ArrStrScriptFiles.Add("Release\6082_3_Brent_GRNPosting.sql")
            ArrStrScriptFiles.Add("Release\6082_4_Brent_Change_view_SAR.sql")
            ArrStrScriptFiles.Add("Release\6082_5_Brent_Change_view_NPT.sql")
            ArrStrScriptFiles.Add("Release\6082_6_Brent_STR Auto Dispach.sql")
            ArrStrScriptFiles.Add("Release\6082_7_Brent_EnableTouchScreenView.sql")
            ArrStrScriptFiles.Add("Release\6082_8_Morgan_Alter_tblDefProduct_Table(Purchase_Con_Factor)_Column.sql")
            ArrStrScriptFiles.Add("Release\6082_9_AlterspMemberInfoShopWise.sql")
            ArrStrScriptFiles.Add("Release\6082_10_E-02_Report_SecurityScript_and_FormLabel_Updated.sql")
            ArrStrScriptFiles.Add("Release\6082_11_J-02_Report_Security_and_Label_UpdateScript.sql")
            ArrStrScriptFiles.Add("Release\6082_12_Assembly_Product_Qtyvalidation_Script.sql")
            ArrStrScriptFiles.Add("Release\6082_13_fromvalidation_LabelUpdateScript.sql")
            ArrStrScriptFiles.Add("Release\6082_14_CR#1224_spMembershipCards.sql")
            ArrStrScriptFiles.Add("Release\6082_15_GrnMatrix_Chkbox_added_LanguageScript.sql")
            ArrStrScriptFiles.Add("Release\6082_16_chkbox_added_LanguageScrip.sql")
            ArrStrScriptFiles.Add("Release\6082_17_DisallowDispatchQtyFlag_SeurityScript.sql")
            ArrStrScriptFiles.Add("Release\6082_18_185_SaleMessage_SysConfiguration.sql")
            ArrStrScriptFiles.Add("Release\6082_19_186_HONumber_SysConfiguration.sql")
            ArrStrScriptFiles.Add("Release\6082_20_trgInsertingSMS_1.sql")
            ArrStrScriptFiles.Add("Release\6082_21_trgInsertingSMS_2.sql")
            ArrStrScriptFiles.Add("Release\6082_22_Add RCMS Key TouchPad.sql")
            ArrStrScriptFiles.Add("Release\6082_23_frmSystemConfiguration.sql")
            ' The drop of vw_tmpDuplicates (entry 24) is queued ahead of its create (entry 25),
            ' and frmDuplicateProducts follows both. Insertion order keeps this sequence.
            ArrStrScriptFiles.Add("Release\6082_24_vw_tmpDuplicates_Drop.sql")
            ArrStrScriptFiles.Add("Release\6082_25_vw_tmpDuplicates.sql")
            ArrStrScriptFiles.Add("Release\6082_26_3_frmDuplicateProducts.sql")
            ArrStrScriptFiles.Add("Release\6082_27_frmDuplicateProducts_lang_script.sql")
            ArrStrScriptFiles.Add("Release\6082_28_spCustomerSaleSummary1.sql")
            ArrStrScriptFiles.Add("Release\6082_29_spCustomerSaleSummary2.sql")
            ArrStrScriptFiles.Add("Release\6082_30_NewLanguageScripts.sql")
            If blnIsReplicationDone = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, "===============================================================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, "===================  " & dblVersion & " =============================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, "===============================================================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)
                Try
                    ' The version passed is 6082.0, which also tags every UpdateLog line written
                    ' in this function.
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, ArrStrScriptFiles, dblVersion)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                ArrStrScriptFiles = Nothing
            End If
            ' This check sits outside the flag branch, so reports are copied even when the
            ' replication check skipped the scripts. It is not reached after a script failure,
            ' because that path has already returned False.
            If Directory.Exists(Application.StartupPath & "\Release") = True Then
                ' Each call passes a folder name, a file name that starts with a backslash, and
                ' True. If any call throws, the outer Catch turns the result into False even
                ' though the scripts have already run.
                funCopyReport("Customer Reports", "\RptCustomerOrder.rpt", True)
                funCopyReport("Customer Reports", "\rptCustomerSaleSummary.rpt", True)
                funCopyReport("Shop Activiites", "\crptPosCashFlowSummaryReport.rpt", True)
            End If


            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The 6083 update queues 27 scripts and copies two reports when the Release folder exists.
    ''' Otherwise its flow, logging and return values match 6082.
    ''' </summary>
    Private Function funUpdateVersion6083() As Boolean
        Try
            Dim ArrStrScriptFiles As Collection
            Dim strErrFileName As String
            Dim dblVersion As Double
            Dim blnIsReplicationDone As Boolean
            strErrFileName = "UpdateLog"
            ArrStrScriptFiles = New Collection

            'Security rights, Stored Procedures, Reports
            dblVersion = 6083.0R
            'Update Log File   
            If (frmLogin.IsPublisher(".") = False) And (frmLogin.IsReplicationDone() = True) Then
                blnIsReplicationDone = False
            Else
                blnIsReplicationDone = True
            End If
            ' The drop of spstockforgmroi (entry 1) precedes its create (entry 2), and both
            ' precede the SP_Stock_for_GRN alters that follow.
            ArrStrScriptFiles.Add("Release\6083_1_CR#1547_Dropspstockforgmroi.sql")
            ArrStrScriptFiles.Add("Release\6083_2_CR#1547_Createspstockforgmroi.sql")
            ArrStrScriptFiles.Add("Release\6083_3_CR#1547_AlterSP_Stock_for_GRN1.sql")
            ArrStrScriptFiles.Add("Release\6083_4_CR#1547_AlterSP_Stock_for_GRN.sql")
            ArrStrScriptFiles.Add("Release\6083_5_CR#1547_Alter_SPGet_ItemClosingBalance_MultipleShops.sql")
            ArrStrScriptFiles.Add("Release\6083_6_CR#1547_Alter_SP_Stock_for_PhysicalAudit.sql")
            ArrStrScriptFiles.Add("Release\6083_7_B05_SecurityScript_1.sql")
            ArrStrScriptFiles.Add("Release\6083_8_B05_LanguageScript_2.sql")
            ArrStrScriptFiles.Add("Release\6083_9_B05_MenuScript_3.sql")
            ArrStrScriptFiles.Add("Release\6083_10_tmpFutureDateTransactions_B05_TempTable_4a.sql")
            ArrStrScriptFiles.Add("Release\6083_11_tmpFutureDateTransactions_B05_TempTable_4b.sql")
            ArrStrScriptFiles.Add("Release\6083_12_spFutureDateTransactions_b05_5a.sql")
            ArrStrScriptFiles.Add("Release\6083_13_spFutureDateTransactions_b05_5b.sql")
            ArrStrScriptFiles.Add("Release\6083_14_FranchiseReport_SecurityScript_1.sql")
            ArrStrScriptFiles.Add("Release\6083_15_FranchiseReport_LanguageScript_2.sql")
            ArrStrScriptFiles.Add("Release\6083_16_FranchiseReport_MenuScript.sql")
            ArrStrScriptFiles.Add("Release\6083_17_SP_Stock.sql")
            ArrStrScriptFiles.Add("Release\6083_18_CR#1592_gstrMsg_ExitApp.sql.sql")
            ArrStrScriptFiles.Add("Release\6083_19_MissingUrdurScripts.sql")
            ArrStrScriptFiles.Add("Release\6083_20_CR#1555_LangMsg_Discount.sql")
            ArrStrScriptFiles.Add("Release\6083_21_GMROI_Security_Script.sql")
            ' Two entries share the prefix 6083_22. Their relative order comes only from the
            ' sequence of Add calls: the drop (_a) before SpStockForGMROI.
            ArrStrScriptFiles.Add("Release\6083_22_CR#22_DropSPStockForGMROI_a.sql")
            ArrStrScriptFiles.Add("Release\6083_22_SpStockForGMROI.sql")
            ArrStrScriptFiles.Add("Release\6083_23_POS_BASEDLINEITEM_CHECKBOX_And_GridColumn_Language_Script.sql")
            ArrStrScriptFiles.Add("Release\6083_24_RCMS_KEY_POS_BASEDLINEITEMS.sql")
            ArrStrScriptFiles.Add("Release\6083_25_Allow Date Change.sql")
            ArrStrScriptFiles.Add("Release\6083_26_2_Allow Date Default Rights.sql")
            ' When the flag is False, none of the 27 queued scripts runs and nothing is logged,
            ' yet the report copy below still runs.
            If blnIsReplicationDone = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, "===============================================================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, "===================  " & dblVersion & " =============================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, "===============================================================", dblVersion)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersion)
                Try
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, ArrStrScriptFiles, dblVersion)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strErrFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                ArrStrScriptFiles = Nothing
            End If
            ' rptCustomerSaleSummary.rpt is copied again here, after 6082 also copied it into the
            ' same "Customer Reports" folder name, so a run of both versions copies it twice.
            If Directory.Exists(Application.StartupPath & "\Release") = True Then
                funCopyReport("Customer Reports", "\rptCustomerSaleSummary.rpt", True)
                funCopyReport("Audit Reports", "\FutureDateTransactionReport.rpt", True)
            End If


            Return True
        Catch ex As Exception
            ' A failure in either funCopyReport call also ends here, returning False after the
            ' scripts have already been applied.
            ShowErrorMessage(ex.Message)
        End Try
    End Function
End Module
