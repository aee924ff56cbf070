' Applies database upgrade steps for six release numbers, one private function each, all following
' the same pattern. Each function builds an ordered VB.Collection of SQL script paths relative to
' the application folder. It then uses frmLogin's publisher and replication checks to decide
' whether this machine runs them. If it does, it writes a banner and the server date to the
' UpdateLog file and passes the collection and version number to UtilityDAL.funExecuteScriptFile.
' Some versions then copy report files or a control library when a Release folder sits beside the
' executable, and that step runs whether or not the scripts ran.
Imports System.IO
Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic

Partial Module ModVersionScripts

#Region "Update Scripts"

#Region "UpdateScripts for version 6.1.0.95 - Feb 6, 2012"

    ''' <summary>
    ''' Returns True when the scripts ran or were skipped. Returns False when funExecuteScriptFile
    ''' throws or anything else in the outer Try fails. This version copies no reports or libraries
    ''' afterwards.
    ''' </summary>
    Private Function funUpdateVersion6095() As Boolean
        Dim strLogFile As String = "UpdateLog"
        ' Typed Double, so 6095 has no fractional part and concatenates as plain 6095. The banner
        ' line therefore reads "===================  6095 =============================", and the
        ' same value is the third argument to every log and script call.
        Dim lngVersionNumber As Double
        Dim cmbScripts As VB.Collection
        Dim blnIsConexUpdateRequired As Boolean
        Try
            cmbScripts = New VB.Collection
            lngVersionNumber = 6095

            ' Not binds before And, so this reads (Not IsPublisher(".")) And IsReplicationDone().
            ' Scripts are skipped only on a machine that is not the publisher and has finished
            ' replication. A publisher always runs them, and so does a non-publisher whose
            ' replication is not done. And does not short-circuit, so both checks are always
            ' called.
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone() Then
                blnIsConexUpdateRequired = False
            Else
                blnIsConexUpdateRequired = True
            End If

            ' Collection.Add with no key appends at the end, so the order of these calls is the
            ' order the collection enumerates. The paths are relative to the startup folder passed
            ' with them below.
            cmbScripts.Add("Release\6095_1_RA_1630_Str_By_Sales_Security_Script.sql")
            cmbScripts.Add("Release\6095_2_Q_1770_Button_Export_Updated_ToolTip_Script.sql")
            cmbScripts.Add("Release\6095_3_Q_1781_SalenReturn_SearchInvoice_Tooltip_Update_Script.sql")
            cmbScripts.Add("Release\6095_4_R_1801_Translator_Script.sql")
            cmbScripts.Add("Release\6095_5_T_1816_GridMessages.sql")

            ' When this is False, nothing is logged and no script runs, yet the function still
            ' returns True, the same result as a successful run.
            If blnIsConexUpdateRequired Then
                'Save Version Info and Update Date in Log File
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", lngVersionNumber)
                ' Each run writes four lines: two rule lines around a banner holding the version
                ' number, then the date. Every call targets UpdateLog under the startup folder, a
                ' name with no extension.
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===================  " & (lngVersionNumber) & " =============================", lngVersionNumber)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", lngVersionNumber)
                ' Taking .Date sets the time to midnight. VB string conversion omits a midnight
                ' time, so the line shows only the server's date in the current culture's format.
                ' The trailing empty string adds nothing.
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", lngVersionNumber)

                'Run Script File
                Try
                    ' This inner Try keeps script failures apart from other errors. Only a failure
                    ' here is written to the log before the user is told.
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, cmbScripts, lngVersionNumber)
                Catch ex As Exception
                    ' Err.Description holds the message of the exception caught here. The error is
                    ' logged and shown but not rethrown, and the function returns False.
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, lngVersionNumber)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try

                cmbScripts = Nothing
            End If
            Return True

        Catch ex As Exception
            ' Failures outside the script call land here, such as from the login checks, the
            ' server date query or the log writes. They are shown but not logged. Because no
            ' Return follows, the function yields Boolean's default, False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

#End Region

#Region "UpdateScripts for version 6.1.0.96 - Feb 20, 2012"

    ''' <summary>
    ''' Same flow as 6095, with a registry step before it and file copies after it. Returns True
    ''' after the copies, or False on a script failure or any other exception.
    ''' </summary>
    Private Function funUpdateVersion6096() As Boolean
        Dim strLogFile As String = "UpdateLog"
        Dim lngVersionNumber As Double
        Dim cmbScripts As VB.Collection
        Dim blnIsConexUpdateRequired As Boolean
        Try
            cmbScripts = New VB.Collection
            lngVersionNumber = 6096
            ' Called first, before the publisher check, so it runs on every machine whether or not
            ' scripts are executed. An exception from it skips the rest of this version and
            ' reaches the outer Catch.
            WritePathInRegistry()
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone() Then
                blnIsConexUpdateRequired = False
            Else
                blnIsConexUpdateRequired = True
            End If

            ' File names containing spaces and hyphens are passed exactly as written. The nine
            ' scripts are appended in this order.
            cmbScripts.Add("Release\6096_1_RA_1669_Purchase Detail Rport_Security_Script.sql")
            cmbScripts.Add("Release\6096_2_H_1674_D-12 STR Detail Report_Security_Script.sql")
            cmbScripts.Add("Release\6096_3_H_1674_D-12 STR Detail Report_Language_Script.sql")
            cmbScripts.Add("Release\6096_4_H_1674_D-12 STR Detail Report_Menu_Script.sql")
            cmbScripts.Add("Release\6096_5_H_1674_D-12 STR Detail Report_Message_Script.sql")
            cmbScripts.Add("Release\6096_6_Q_1766_PO_DesAddress_Language_Script.sql")
            cmbScripts.Add("Release\6096_7_Q_1773_SystemConfig_Language_Script_Changed.sql")
            cmbScripts.Add("Release\6096_8_Q_1779_System_Config_Language_Sript.sql")
            cmbScripts.Add("Release\6096_9_H_1819_Product_Lang_Script.sql")
            If blnIsConexUpdateRequired Then
                'Save Version Info and Update Date in Log File
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", lngVersionNumber)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===================  " & (lngVersionNumber) & " =============================", lngVersionNumber)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", lngVersionNumber)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", lngVersionNumber)

                'Run Script File
                Try
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, cmbScripts, lngVersionNumber)
                Catch ex As Exception
                    ' The log line joins the localized message and Err.Description with no
                    ' separator, so the two texts run together in the file. The user sees only the
                    ' localized message.
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, lngVersionNumber)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try

                cmbScripts = Nothing
            End If

            ' This block sits outside the blnIsConexUpdateRequired test. A machine that skipped
            ' the scripts still copies the reports and library when a Release folder exists beside
            ' the executable. Without that folder the copies are skipped and True is still
            ' returned.
            If System.IO.Directory.Exists(Application.StartupPath + "\Release") Then
                ' These strings go to funCopyReport exactly as written, including the spelling
                ' "Shop Activiites" and the leading backslash on each file name.
                funCopyReport("Purchase", "\crptPurchase.rpt", True)
                funCopyReport("Shop Activiites", "\crptAdvanceOrder.rpt", True)
                funCopyReport("Shop Activiites", "\crptDispatchOrder.rpt", True)
                ' The source path carries the version folder 6096 while the target name stays
                ' LsUserControls.dll. The 6114 update uses the same target name with its own
                ' folder.
                funCopydLL("LSUserControl\6096\LsUserControls.dll", "LsUserControls.dll")
            End If
            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

#End Region


#Region "UpdateScripts for version 6.1.0.98 - April 2, 2012"

    ''' <summary>
    ''' Runs the longest list, 47 scripts, and copies no files. A failure in any of them returns
    ''' False for the whole version.
    ''' </summary>
    Private Function funUpdateVersion6098() As Boolean
        Dim strLogFile As String = "UpdateLog"
        Dim lngVersionNumber As Double
        Dim cmbScripts As VB.Collection
        Dim blnIsConexUpdateRequired As Boolean
        Try
            cmbScripts = New VB.Collection
            lngVersionNumber = 6098
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone() Then
                blnIsConexUpdateRequired = False
            Else
                blnIsConexUpdateRequired = True
            End If

            ' The collection keeps insertion order, so the file named as a drop of
            ' spGetUpperExpiryItem comes just before the one named as its create. The
            ' spBillInvoiceNew pair near the end is ordered the same way.
            cmbScripts.Add("Release\6098_1_H_1884_Drop_spGetUpperExpiryItem.sql")
            cmbScripts.Add("Release\6098_2_H_1884_Create_spGetUpperExpiryItem.sql")
            cmbScripts.Add("Release\6098_3_N_1936_C31_DayWiseSalesReport.sql")
            cmbScripts.Add("Release\6098_4_N_1937_frmArticleMovementReportMultipleShop.sql")
            cmbScripts.Add("Release\6098_5_N_1934_gMsgAcSeletion_ShopForm.sql")
            cmbScripts.Add("Release\6098_6_N_1934_gMsgCntUpdShopInv.sql")
            cmbScripts.Add("Release\6098_7_N_1934_gMsgConverstionFactor.sql")
            cmbScripts.Add("Release\6098_8_N_1934_gMsgDeleteComments.sql")
            cmbScripts.Add("Release\6098_9_N_1934_gMsgDeleteConfirm_PrdForm.sql")
            cmbScripts.Add("Release\6098_10_N_1934_gMsgEmployeeSelection.sql")
            cmbScripts.Add("Release\6098_11_N_1934_gMsgEnterLogicalShop.sql")
            cmbScripts.Add("Release\6098_12_N_1934_gMsgMemberBlockUnblockComp.sql")
            cmbScripts.Add("Release\6098_13_N_1934_gMsgMemberCardGenerated.sql")
            cmbScripts.Add("Release\6098_14_N_1934_gMsgNoDataToSave.sql")
            cmbScripts.Add("Release\6098_15_N_1934_gMsgNoMemberSelected.sql")
            cmbScripts.Add("Release\6098_16_N_1934_gMsgOverlapingRange.sql")
            cmbScripts.Add("Release\6098_17_N_1934_gMsgPhAuditReindex.sql")
            cmbScripts.Add("Release\6098_18_N_1934_gMsgPOProductZeroQty.sql")
            cmbScripts.Add("Release\6098_19_N_1934_gMsgPrdAlreadyExistsGRN.sql")
            cmbScripts.Add("Release\6098_20_N_1934_gMsgProductCombValidation.sql")
            cmbScripts.Add("Release\6098_21_N_1934_gMsgProductNotFoundOnSales.sql")
            cmbScripts.Add("Release\6098_22_N_1934_gMsgQtyMustLessEqlToWarehouse.sql")
            cmbScripts.Add("Release\6098_23_N_1934_gMsgSelectMemberForPrinting.sql")
            cmbScripts.Add("Release\6098_24_N_1934_gMsgShopClosingDateValidation.sql")
            cmbScripts.Add("Release\6098_25_N_1934_gMsgSTRDispAtleaseOneQty.sql")
            cmbScripts.Add("Release\6098_26_N_1934_gMsgToDateLessEqlFromDate.sql")
            cmbScripts.Add("Release\6098_27_N_1934_gstrMsgPortValidation.sql")
            cmbScripts.Add("Release\6098_28_N_1934_CodeAlreadyExists.sql")
            cmbScripts.Add("Release\6098_29_N_1934_MsgDuplicateUserID.sql")
            cmbScripts.Add("Release\6098_30_N_1935_B01ToolStripMenuItem.sql")
            cmbScripts.Add("Release\6098_31_N_1935_CSalesReportsToolStripMenuItem.sql")
            cmbScripts.Add("Release\6098_32_N_1935_D30InventoryAgeingReportToolStripMenuItem.sql")
            cmbScripts.Add("Release\6098_33_N_1935_D31InentoryToolStripMenuItem.sql")
            cmbScripts.Add("Release\6098_34_N_1935_mnuChangeProductNo.sql")
            cmbScripts.Add("Release\6098_35_N_1935_mnuD06ShopBasedOrderPointReport.sql")
            cmbScripts.Add("Release\6098_36_N_1935_AuditReportsToolStripMenuItem.sql")
            ' Items are ordered by Add calls, not by file name. 36A follows 36 and precedes 37
            ' only because it is added here, since the collection applies no sorting.
            cmbScripts.Add("Release\6098_36A_N_1935_mnuShopSalesReport.sql")
            cmbScripts.Add("Release\6098_37_N_1935_GRN_Messages.sql")
            ' The '#' and the extra dot in this file name are part of an ordinary string and are
            ' passed unchanged.
            cmbScripts.Add("Release\6098_38_N_1935_grdSaleReturn.Sr#.sql")
            cmbScripts.Add("Release\6098_39_RA_1760_ConfigurationMenuAccessKeyScript.sql")
            cmbScripts.Add("Release\6098_40_T_1920_ReProductLevel.sql")
            cmbScripts.Add("Release\6098_41_T_1852_BlockSTRAdjustment.sql")
            cmbScripts.Add("Release\6098_42_T_toolTip_PhysicalAudit_1258.sql")
            cmbScripts.Add("Release\6098_43_T_1853_VendorCodeAndDispatchDetails.sql")
            cmbScripts.Add("Release\6098_44_Drop_spBillInvoiceNew.sql")
            cmbScripts.Add("Release\6098_45_Dana_spBillInvoiceNew.sql")
            cmbScripts.Add("Release\6098_46_Q_Update_IsEnableDecimal_Point.sql")

            If blnIsConexUpdateRequired Then
                'Save Version Info and Update Date in Log File
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", lngVersionNumber)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===================  " & (lngVersionNumber) & " =============================", lngVersionNumber)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", lngVersionNumber)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", lngVersionNumber)

                'Run Script File
                Try
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, cmbScripts, lngVersionNumber)
                Catch ex As Exception
                    ' If any of the 47 scripts fails, the whole version is reported as one failure
                    ' with the same localized message; the log line is the only place the error
                    ' text appears.
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, lngVersionNumber)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try

                cmbScripts = Nothing
            End If

            If System.IO.Directory.Exists(Application.StartupPath + "\Release") Then
            End If
            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

#End Region

#Region "UpdateScripts for version 6.1.0.116 - September 3, 2012"

    ''' <summary>
    ''' Runs a single script and copies nothing. The rest of the flow matches the other versions.
    ''' </summary>
    Private Function funUpdateVersion6116() As Boolean
        Dim strLogFile As String = "UpdateLog"
        Dim lngVersionNumber As Double
        Dim cmbScripts As VB.Collection
        Dim blnIsConexUpdateRequired As Boolean
        Try
            cmbScripts = New VB.Collection
            lngVersionNumber = 6116
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone() Then
                blnIsConexUpdateRequired = False
            Else
                blnIsConexUpdateRequired = True
            End If


            ' This path has no sequence number after the version prefix, and it is passed as
            ' written like the others.
            cmbScripts.Add("Release\6116_RA_2601_BusinessTypeRCMSKey.sql")

            If blnIsConexUpdateRequired Then
                'Save Version Info and Update Date in Log File
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", lngVersionNumber)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===================  " & (lngVersionNumber) & " =============================", lngVersionNumber)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", lngVersionNumber)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", lngVersionNumber)

                'Run Script File
                Try
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, cmbScripts, lngVersionNumber)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, lngVersionNumber)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try

                cmbScripts = Nothing
            End If
            Return True

        Catch ex As Exception
            ' Shows only ex.Message, a raw exception text, whereas the inner handler shows a
            ' localized message from GetMessageString.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

#End Region

#Region "UpdateScripts for version 6.1.0.115"

    ''' <summary>
    ''' Runs seventeen scripts and then copies one report. A script failure returns False before the
    ''' copy is reached, so crptNewPurchase.rpt is copied only after the scripts ran or were
    ''' skipped.
    ''' </summary>
    Private Function funUpdateVersion6115() As Boolean
        Dim strLogFile As String = "UpdateLog"
        Dim lngVersionNumber As Double
        Dim cmbScripts As VB.Collection
        Dim blnIsConexUpdateRequired As Boolean
        Try
            cmbScripts = New VB.Collection
            lngVersionNumber = 6115
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone() Then
                blnIsConexUpdateRequired = False
            Else
                blnIsConexUpdateRequired = True
            End If

            cmbScripts.Add("Release\6115_1_N_2616_ChangeCaption_RPUnit.sql")
            cmbScripts.Add("Release\6115_2_N_2623_Change_Caption_Translator.sql")
            cmbScripts.Add("Release\6115_3_Q_UpdateMessageScript.sql")
            cmbScripts.Add("Release\6115_4_Q_PackQty_Message_Update.sql")
            ' The fifth and sixth entries differ only in their sequence number. Collection.Add
            ' without a key accepts both, so each is handed over as a separate item.
            cmbScripts.Add("Release\6115_5_Q_SP_Get_Item_MultipleShops.sql")
            cmbScripts.Add("Release\6115_6_Q_SP_Get_Item_MultipleShops.sql")
            cmbScripts.Add("Release\6115_7_Q_FocusAfterSave_RCMS_Key.sql")
            cmbScripts.Add("Release\6115_8_gMessageSupplierPayments.sql")
            cmbScripts.Add("Release\6115_9_R_tblSaleTransferHistory.sql")
            cmbScripts.Add("Release\6115_10_RA_2602_ScreenCustomization.sql")
            cmbScripts.Add("Release\6115_11_ra_2624_Configuration Transfer Utility_SecurityScript.sql")
            cmbScripts.Add("Release\6115_12_2618_Show_Pack_In_Reports.sql")
            cmbScripts.Add("Release\6115_13_RS_2608_Refresh Product Collection.sql")
            cmbScripts.Add("Release\6115_14_R_1_Security Script for Transfer Invoices.sql")
            cmbScripts.Add("Release\6115_15_R_2_Translator_Script.sql")
            cmbScripts.Add("Release\6115_16_R_3_TransferInvoices_Lang_Script.sql")
            cmbScripts.Add("Release\6115_17_Robin_2634_LanguageScript.sql")

            If blnIsConexUpdateRequired Then
                'Save Version Info and Update Date in Log File
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", lngVersionNumber)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===================  " & (lngVersionNumber) & " =============================", lngVersionNumber)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", lngVersionNumber)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", lngVersionNumber)

                'Run Script File
                Try
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, cmbScripts, lngVersionNumber)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, lngVersionNumber)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try

                cmbScripts = Nothing
            End If
            ' Runs on every machine that has a Release folder, including ones where
            ' blnIsConexUpdateRequired was False.
            If System.IO.Directory.Exists(Application.StartupPath + "\Release") Then
                funCopyReport("Purchase", "\crptNewPurchase.rpt", True)
            End If
            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

#End Region

#Region "UpdateScripts for version 6.1.0.114 "

    ''' <summary>
    ''' No script is added for this version, so the collection passed to funExecuteScriptFile is
    ''' empty. The log banner is still written when the update is required, and the library copy
    ''' below runs on its own test.
    ''' </summary>
    Private Function funUpdateVersion6114() As Boolean
        Dim strLogFile As String = "UpdateLog"
        Dim lngVersionNumber As Double
        Dim cmbScripts As VB.Collection
        Dim blnIsConexUpdateRequired As Boolean
        Try
            cmbScripts = New VB.Collection
            lngVersionNumber = 6114
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone() Then
                blnIsConexUpdateRequired = False
            Else
                blnIsConexUpdateRequired = True
            End If

            If blnIsConexUpdateRequired Then
                'Save Version Info and Update Date in Log File
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", lngVersionNumber)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===================  " & (lngVersionNumber) & " =============================", lngVersionNumber)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", lngVersionNumber)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", lngVersionNumber)

                'Run Script File
                Try
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, cmbScripts, lngVersionNumber)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, lngVersionNumber)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try

                cmbScripts = Nothing
            End If
            If System.IO.Directory.Exists(Application.StartupPath + "\Release") Then
                ' Copies from the 6114 source folder to the same target name the 6096 update uses.
                funCopydLL("LSUserControl\6114\LsUserControls.dll", "LsUserControls.dll")
            End If
            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

#End Region

#Region "UpdateScripts for version 6.1.0.113 "

    ''' <summary>
    ''' Runs three scripts and then copies one report, with the same True and False results as the
    ''' other versions.
    ''' </summary>
    Private Function funUpdateVersion6113() As Boolean
        Dim strLogFile As String = "UpdateLog"
        Dim lngVersionNumber As Double
        Dim cmbScripts As VB.Collection
        Dim blnIsConexUpdateRequired As Boolean
        Try
            cmbScripts = New VB.Collection
            lngVersionNumber = 6113

            ' The scripts are added before the publisher check here, unlike the other versions.
            ' The order makes no difference because the collection is read only inside the later
            ' If.
            cmbScripts.Add("Release\6113_1_N_2552_frmPOSCashFlow.sql")
            cmbScripts.Add("Release\6113_2_N_2546_ChangeCaptionVendorToSupplier.sql")
            cmbScripts.Add("Release\6113_3_N_2565__ChangeCaption_Reports.sql")

            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone() Then
                blnIsConexUpdateRequired = False
            Else
                blnIsConexUpdateRequired = True
            End If

            If blnIsConexUpdateRequired Then
                'Save Version Info and Update Date in Log File
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", lngVersionNumber)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===================  " & (lngVersionNumber) & " =============================", lngVersionNumber)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "===============================================================", lngVersionNumber)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", lngVersionNumber)

                'Run Script File
                Try
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, cmbScripts, lngVersionNumber)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & strLogFile, GetMessageString("gMsgErrVerUpdate") & Err.Description, lngVersionNumber)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try

                cmbScripts = Nothing
            End If
            If System.IO.Directory.Exists(Application.StartupPath + "\Release") Then
                ' The report name crptPurchaseNew.rpt differs from 6115's crptNewPurchase.rpt;
                ' each is passed as written.
                funCopyReport("Purchase", "\crptPurchaseNew.rpt", True)
            End If
            Return True

        Catch ex As Exception
            ' Errors from the Release folder test or the report copy also end here, after any
            ' scripts have already run, and the function then yields False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

#End Region


#End Region

End Module
