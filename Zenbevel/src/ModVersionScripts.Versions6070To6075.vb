' Applies database releases 6.07.0 through 6.07.5, one private function per release, and every
' function follows the same path. It decides whether this machine should run scripts and fills a
' Collection with SQL file names under Release. It then writes a version banner and the server
' date to UpdateLog in the application folder and hands the collection to
' UtilityDAL.funExecuteScriptFile. Last, if a Release folder exists, it copies report files. The
' functions share no fields and none of them calls another; they meet only through the log file,
' the DAL helpers and frmLogin. A failed script run gives False, while skipping the scripts on a
' replicated subscriber still gives True.
Option Explicit On
Imports System.Data.SqlClient
Imports System.IO
Imports DAL
Partial Module ModVersionScripts
#Region " Version 6.07.4 "

    ''' <summary>
    ''' Applies release 6.07.4. It builds the script list, runs it unless the shop is a replicated
    ''' subscriber, and writes a banner and the server date to UpdateLog in the application folder.
    ''' It returns False when the script run fails or an exception reaches the outer Catch, and True
    ''' otherwise.
    ''' </summary>
    Private Function funUpdateVersion6074() As Boolean

        ' The outer Try covers the frmLogin checks, the log writes and the server date call. An
        ' exception from any of these skips the inner Catch and lands at the bottom, where the
        ' function ends without a Return, so Visual Basic yields False for the Boolean.
        Try
            ' The name has no extension and is joined to StartupPath with a backslash, giving
            ' StartupPath\UpdateLog for every write in this function.
            Dim strLogFileName As String = "UpdateLog"
            Dim ScriptCol As New Collection
            ' The same value goes to every funSaveToFile call, to the script runner and into the
            ' banner text; a Double of 6074 concatenates as 6074 with no decimal part.
            Dim dbVersion As Double = 6074
            Dim rstType As Boolean
            ' rstType ends up False only when this machine is not the publisher for "." and
            ' replication is already done, so a publisher, or a subscriber not yet replicated,
            ' runs the scripts. Because And is not AndAlso, IsReplicationDone is called even when
            ' IsPublisher already returned True.
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                rstType = False
            Else
                rstType = True
            End If

            ' A Collection keeps insertion order, so the order of these Add calls is the order
            ' handed to funExecuteScriptFile. Each name carries a Release\ prefix and no drive,
            ' while the startup folder is passed to the runner separately.
            ScriptCol.Add("Release\6074_1_1403_AdvanceCancelButton.sql")
            ScriptCol.Add("Release\6074_2_1403_AdvanceHelpButton.sql")
            ScriptCol.Add("Release\6074_3_1403_Invert All.sql")
            ScriptCol.Add("Release\6074_4_1403_ManageTemplate.sql")
            ScriptCol.Add("Release\6074_5_1403_ManageTemplateText.sql")
            ScriptCol.Add("Release\6074_6_1403_POLinear.sql")
            ScriptCol.Add("Release\6074_7_1403_POMatrix.sql")
            ScriptCol.Add("Release\6074_8_1403_ProductDefination.sql")
            ScriptCol.Add("Release\6074_9_1403_ProductListControl.sql")
            ScriptCol.Add("Release\6074_10_1403_ProductSelectionForm.sql")
            ScriptCol.Add("Release\6074_11_1403_Purchase Return.sql")
            ScriptCol.Add("Release\6074_12_1403_Reset All.sql")
            ScriptCol.Add("Release\6074_13_1403_Search.sql")
            ScriptCol.Add("Release\6074_14_1403_Select All.sql")
            ScriptCol.Add("Release\6074_15_1407_CriteriaLoader.sql")
            ScriptCol.Add("Release\6074_16_1407_POLandPOM.sql")
            ScriptCol.Add("Release\6074_17_1407_ProductDefination.sql")
            ScriptCol.Add("Release\6074_18_1407_PurchaseReturn.sql")
            ScriptCol.Add("Release\6074_19_1407-POMatrix.sql")
            ScriptCol.Add("Release\6074_20_187_PetroleumProductLineItem_SysConfiguration.sql")
            ' Script 22 is added before 21, so the number inside a file name does not decide its
            ' place; only its position in this list does.
            ScriptCol.Add("Release\6074_22_frmMeterReport_SecurityScript.sql")
            ScriptCol.Add("Release\6074_21_frmMeter_LanguageScript.sql")
            ScriptCol.Add("Release\6074_23_c65InvoiceReports.sql")
            ScriptCol.Add("Release\6074_24_Script_to change Assembly value.sql")
            ScriptCol.Add("Release\6074_25_Script_DeleteUser.sql")
            ScriptCol.Add("Release\6074_26_TouchScreen_Security_Script2.sql")
            ScriptCol.Add("Release\6074_27_menuscriptTouchScreen.sql")
            ' Here too list position wins over the number in the name: 31 comes first, then 33,
            ' then 32.
            ScriptCol.Add("Release\6074_31_CR#1419_AlterationCtrlLangScript.sql")
            ScriptCol.Add("Release\6074_33_1345_Partial Schema_Security_Script.sql")
            ScriptCol.Add("Release\6074_32_1345_frmPartialSchema Lang Script.sql")
            ScriptCol.Add("Release\6074_34_RCMSKey_LanguageScript_PetroleumProductLineItem.sql")
            ScriptCol.Add("Release\6074_35_PetroleumProductLineItem_MenuScript.sql")


            ' When rstType is False nothing is logged and no script is handed over. The code still
            ' falls through to the Release check and Return True, so a skipped subscriber reports
            ' success.
            If rstType Then
                ' The banner is three lines with the version in the middle one, so each release's
                ' entries in the shared UpdateLog start with a visible marker.
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "===============================================================", dbVersion)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "===================  " & dbVersion & " =============================", dbVersion)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "===============================================================", dbVersion)
                ' The date comes from the database server through CBOCollectionDAL, not from the
                ' local clock. .Date drops the time part, and the trailing & "" adds nothing to
                ' the text.
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dbVersion)

                Try
                    ' A failure here is logged and shown to the user, and the function then
                    ' returns False, so the return value tells a caller whether the scripts
                    ' failed.
                    UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString, ScriptCol, dbVersion) ''Final 
                Catch ex As Exception
                    ' Inside a Catch, Visual Basic fills the Err object from the caught exception,
                    ' so Err.Description is that exception's message. It is appended straight
                    ' after the localized gMsgErrVerUpdate text with no separator.
                    UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, dbVersion)
                    ' The user sees only the localized text; the exception detail reaches the log
                    ' file and nothing else.
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                ' Reached only when the runner did not throw; it drops the local reference before
                ' the report step.
                ScriptCol = Nothing
            End If
            ' For this release the folder test runs but its body is empty, so nothing is copied
            ' and a missing Release folder is not an error.
            If System.IO.Directory.Exists(System.Windows.Forms.Application.StartupPath + "\Release") Then

            End If

            Return True

        Catch ex As Exception
            ' Only ex.Message is shown here. Nothing is written to UpdateLog, so a failure outside
            ' the script run leaves no log line from this function.
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region
#Region " Version 6.07.3 "

    ''' <summary>
    ''' Same steps as funUpdateVersion6074, with five scripts. It is one of two releases here that
    ''' also copy report files.
    ''' </summary>
    Private Function funUpdateVersion6073() As Boolean

        Try
            Dim strLogFileName As String = "UpdateLog"
            Dim ScriptCol As New Collection
            Dim dbVersion As Double = 6073
            Dim rstType As Boolean
            ' As in the other releases, the scripts are skipped only on a non-publisher where
            ' replication is done.
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                rstType = False
            Else
                rstType = True
            End If

            ScriptCol.Add("Release\6073_1_TextChangedinH-3.sql")
            ' The drop script is added just before the script with the same procedure name, so the
            ' runner receives the drop first.
            ScriptCol.Add("Release\6073_2_DropSPMemberInfoShopWise.sql")
            ScriptCol.Add("Release\6073_3_spMemberInfoShopWise.sql")
            ScriptCol.Add("Release\6073_4_1327-B03.sql")
            ScriptCol.Add("Release\6073_5_Rai@CR#1294-SP_Stock.sql")


            If rstType Then
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "===============================================================", dbVersion)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "===================  " & dbVersion & " =============================", dbVersion)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "===============================================================", dbVersion)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dbVersion)

                ' A throw from the runner is logged with its message, shown as gMsgErrVerUpdate
                ' and turned into False. Because it returns early, the report copy below never
                ' runs after a failed script run.
                Try
                    UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString, ScriptCol, dbVersion) ''Final 
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, dbVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                ScriptCol = Nothing
            End If
            ' Reports are copied only when a Release folder sits under StartupPath. This happens
            ' after the scripts succeeded or were skipped, so a subscriber that skipped its
            ' scripts still gets the reports.
            If System.IO.Directory.Exists(System.Windows.Forms.Application.StartupPath + "\Release") Then
                ' The first argument names a report group folder and the second a file name that
                ' already begins with a backslash; every call in this file passes True as the
                ' third argument.
                funCopyReport("Customer Reports", "\rptMemberClublist.rpt", True)
                funCopyReport("Customer Reports", "\rptMemberInfoShopWise.rpt", True)
            End If

            Return True

        Catch ex As Exception
            ' As in 6.07.4, only the message is shown and the missing Return yields False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region
#Region "Version 6.07.2"

    ''' <summary>
    ''' Same flow as funUpdateVersion6074 with two scripts, and its Release block copies nothing.
    ''' </summary>
    Private Function funUpdateVersion6072() As Boolean
        Try
            Dim strLogFileName As String = "UpdateLog"
            Dim ScriptCol As New Collection
            Dim dbVersion As Double = 6072
            Dim rstType As Boolean
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                rstType = False
            Else
                rstType = True
            End If


            ' These two names are the whole batch for 6.07.2, handed to the runner in this order.
            ScriptCol.Add("Release\6072_1_HelpForKeysToolTip.sql")
            ScriptCol.Add("Release\6072_2_QuickDefination.sql")

            If rstType Then
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "===============================================================", dbVersion)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "===================  " & dbVersion & " =============================", dbVersion)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "===============================================================", dbVersion)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dbVersion)

                Try
                    ' The runner gets the startup folder, the two names and 6072 for its own
                    ' logging.
                    UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString, ScriptCol, dbVersion) ''Final 
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, dbVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                ScriptCol = Nothing
            End If
            If System.IO.Directory.Exists(System.Windows.Forms.Application.StartupPath + "\Release") Then

            End If

            ' Reached after a successful run, or after the skip on a replicated subscriber.
            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region
#Region "Version 6.07.1"

    ''' <summary>
    ''' The scripts added here all carry a 6070_ prefix, while dbVersion is 6071, so the banner, the
    ''' log writes and the runner all see 6071.
    ''' </summary>
    Private Function funUpdateVersion6071() As Boolean
        Try
            Dim strLogFileName As String = "UpdateLog"
            Dim ScriptCol As New Collection
            Dim dbVersion As Double = 6071
            Dim rstType As Boolean
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                rstType = False
            Else
                rstType = True
            End If

            ' This is the longest batch in this file, and its order is exactly the order of the
            ' Add calls below.
            ScriptCol.Add("Release\6070_1_POS_ShowSystemCashCheckBox.sql")
            ScriptCol.Add("Release\6070_2_Lang_Script_NP_Till.sql")
            ScriptCol.Add("Release\6070_3_Script_tblDefMemberTypes.sql")
            ScriptCol.Add("Release\6070_4_Lang_Script_NP_Till.sql")
            ScriptCol.Add("Release\6070_5_CR1331.sql")
            ScriptCol.Add("Release\6070_6_CR1331.sql")
            ScriptCol.Add("Release\6070_7_K01ShopSales Report_MenuScript.sql")
            ScriptCol.Add("Release\6070_8_MenuScript_DateWiseCustomerReceipt.sql")
            ScriptCol.Add("Release\6070_9_MenuScriptDateWiseSupplierPaymentReport.sql")
            ScriptCol.Add("Release\6070_10_K05CurrentInventoryReport_MenuScript.sql")
            ScriptCol.Add("Release\6070_11_02MenuScript_DailyPurchaseReport.sql")
            ScriptCol.Add("Release\6070_12_D26LabelChangeingInGroupRights.sql")
            ScriptCol.Add("Release\6070_13_Add_Flag_GRN_Security.sql")
            ScriptCol.Add("Release\6070_14_Add_Key_SysConfig.sql")
            ScriptCol.Add("Release\6070_15_PostedGRNs_Security Script.sql")
            ScriptCol.Add("Release\6070_16_STR_AURO_DISPATCH KEY.sql")
            ' The 17 prefix appears twice, and so do 27 and 45. Each full name is still distinct,
            ' so the Collection stores every name, in the order added.
            ScriptCol.Add("Release\6070_17_Drop_sp_CustomerCashReceipt.sql")
            ScriptCol.Add("Release\6070_17_STR_AUTO_DISPATCH Language Script.sql")
            ScriptCol.Add("Release\6070_18_sp_CustomerCashReceipt.sql")
            ScriptCol.Add("Release\6070_19_Customer Receipt Button Language Script.sql")
            ScriptCol.Add("Release\6070_20_BlockAdjustmentSytemConfiguration.sql")
            ScriptCol.Add("Release\6070_21_gMsgErrorScannedInvoice.sql")
            ScriptCol.Add("Release\6070_22_1_Re Scaning.sql")
            ScriptCol.Add("Release\6070_23_2_Re Scaning Default Rights.sql")
            ScriptCol.Add("Release\6070_24_SystemConfiguration By Pass Collection At Replicated Shop Urdu Script.sql")
            ScriptCol.Add("Release\6070_25_SystemConfiguration Saleperson Require Urdu Script.sql")
            ScriptCol.Add("Release\6070_26_ystemConfiguration Block Adjustment Urdu Script.sql")
            ScriptCol.Add("Release\6070_27_CR 1232_a_ SpPurchase_GRN.sql")
            ' The a and b parts of the 1232 script are added back to back, so the runner receives
            ' a before b.
            ScriptCol.Add("Release\6070_27_CR 1232_b_ SpPurchase_GRN.sql")
            ScriptCol.Add("Release\6070_28_A-09 DateWiseCustomerReceipt_Secuirty_Script.sql")
            ScriptCol.Add("Release\6070_29_LanguageScript_A-09 Date Wise Customer Receipt Report.sql")
            ScriptCol.Add("Release\6070_30_A09DateWiseCustomerReceiptsMenu_Script.sql")
            ScriptCol.Add("Release\6070_31_A-10 DateWiseSupplierPaymentReport_Secuirty_Script.sql")
            ScriptCol.Add("Release\6070_32_ Language_Script_A-10 Date Wise Suppiler Paments Report.sql")
            ScriptCol.Add("Release\6070_33_Menu_Script_A-10 Date Wise Supplier Payments Report.sql")
            ScriptCol.Add("Release\6070_34_Spplier Payment Button Laguage Script.sql")
            ScriptCol.Add("Release\6070_35_CR1245.sql")
            ScriptCol.Add("Release\6070_36_Create Assebly Product Script.sql")
            ScriptCol.Add("Release\6070_37_Dismantle Assembly Product.sql")
            ScriptCol.Add("Release\6070_38_STRBeforeGeneration_MasterSTRLabel_Script.sql")
            ScriptCol.Add("Release\6070_39_1_All POS.sql")
            ScriptCol.Add("Release\6070_40_2_ All POS Default Rights.sql")
            ScriptCol.Add("Release\6070_41_1_Allow Return.sql")
            ScriptCol.Add("Release\6070_42_2_Allow Return Default Rights.sql")
            ScriptCol.Add("Release\6070_43_gMsgReturnNotAllowed.sql")
            ScriptCol.Add("Release\6070_44_A21.sql")
            ScriptCol.Add("Release\6070_45_ReportFormattingScripts.sql")
            ScriptCol.Add("Release\6070_45_Add_RCMS_Key.sql")
            ScriptCol.Add("Release\6070_46_Lang_Script_frmSystemConfiguration.sql")
            ScriptCol.Add("Release\6070_47_1_Lang_Script_Sales_Return.sql")
            ScriptCol.Add("Release\6070_48_Update_Customer_Receipt_Grid_Caption_Script.sql")
            ScriptCol.Add("Release\6070_49_gMsgInvAmtLessThanTotal.sql")
            ScriptCol.Add("Release\6070_50_J-03Report_Security_Script.sql")
            ScriptCol.Add("Release\6070_51_J-03Report_Language_Script.sql")
            ScriptCol.Add("Release\6070_52_J-03Report_MenuScript.sql")
            ScriptCol.Add("Release\6070_53_Lang_Script_Sales_Return.sql")
            ScriptCol.Add("Release\6070_54_Lang_Script_frmDefShop.sql")
            ScriptCol.Add("Release\6070_55_frmGRNPosting_LangScript.sql")
            ScriptCol.Add("Release\6070_56_GRN_Post_Table.sql")
            ScriptCol.Add("Release\6070_57_tblDefTouchGroupProduct.sql")
            ScriptCol.Add("Release\6070_58_tblDefTouchGroups.sql")
            ScriptCol.Add("Release\6070_59_TouchScreen_Security_Script.sql")
            ScriptCol.Add("Release\6070_60_frmTouchProduct_LS.sql")
            ScriptCol.Add("Release\6070_61_Add_Key_SysConfig.sql")
            ' The log banner and the script run happen only after the whole list is built, so one
            ' run sees the full batch.
            If rstType Then
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "===============================================================", dbVersion)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "===================  " & dbVersion & " =============================", dbVersion)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "===============================================================", dbVersion)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dbVersion)

                Try
                    UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString, ScriptCol, dbVersion) ''Final 
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, dbVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                ScriptCol = Nothing
            End If
            ' Fifteen reports in seven group folders are copied. Each call takes the folder name
            ' as written here and a file name that begins with a backslash.
            If System.IO.Directory.Exists(System.Windows.Forms.Application.StartupPath + "\Release") Then
                funCopyReport("Account Reports", "\rptDaliySalesPositionReport.rpt", True)
                funCopyReport("Account Reports", "\rptDateWiseBankDepositReport.rpt", True)
                funCopyReport("Account Reports", "\rptDateWiseCCBanksReport.rpt", True)
                funCopyReport("Customer Reports", "\CustomerCashReceipt.rpt", True)
                funCopyReport("Customer Reports", "\rptCustomerReceipt.rpt", True)
                funCopyReport("Inventory Reports", "\crptStWithSKU.rpt", True)
                funCopyReport("Purchase", "\rptDateWiseSupplierPayment.rpt", True)
                funCopyReport("Purchase", "\rptgrnItemWiseReport.rpt", True)
                funCopyReport("Purchase", "\rptgrnSummary.rpt", True)
                funCopyReport("Purchase", "\rptSupplierPayment.rpt", True)
                funCopyReport("Sales Reports", "\rptShopSaleReport.rpt", True)
                funCopyReport("Shop Activiites", "\crptPosCashFlowClientReport.rpt", True)
                funCopyReport("Shop Activiites", "\crptPosCashFlowSummaryReport.rpt", True)
                funCopyReport("Shop Activiites", "\crptShiftInventoryDetails.rpt", True)
                ' The last copy in this release; an exception from any funCopyReport call goes to
                ' the outer Catch and stops the remaining copies.
                funCopyReport("Stock Reports", "\rptCurrentInventoryReport.rpt", True)

            End If

            Return True

        Catch ex As Exception
            ' A failure during the report copies ends up here, after the scripts have already run
            ' and been logged.
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region
#Region "Version 6.07.0"

    ''' <summary>
    ''' Release 6.07.0 adds no script names, so only the banner, the date and an empty collection
    ''' reach the DAL.
    ''' </summary>
    Private Function funUpdateVersion6070() As Boolean
        Try
            Dim strLogFileName As String = "UpdateLog"
            Dim ScriptCol As New Collection
            Dim dbVersion As Double = 6070
            Dim rstType As Boolean
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                rstType = False
            Else
                rstType = True
            End If

            ' The banner and date are still written for this release even though there is nothing
            ' to run.
            If rstType Then
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "===============================================================", dbVersion)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "===================  " & dbVersion & " =============================", dbVersion)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "===============================================================", dbVersion)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dbVersion)

                Try
                    ' ScriptCol is empty here, so the runner gets zero names. Any exception it
                    ' throws still returns False through the Catch below.
                    UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString, ScriptCol, dbVersion)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, dbVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                ScriptCol = Nothing
            End If
            If System.IO.Directory.Exists(System.Windows.Forms.Application.StartupPath + "\Release") Then

            End If

            ' With no scripts and an empty Release block, this release returns True whenever the
            ' checks and log writes do not throw.
            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region
#Region "Version 6.07.5"

    ''' <summary>
    ''' Same flow as funUpdateVersion6074 with a single script. It sits last in the file although it
    ''' is the newest release.
    ''' </summary>
    Private Function funUpdateVersion6075() As Boolean
        Try
            Dim strLogFileName As String = "UpdateLog"
            Dim ScriptCol As New Collection
            Dim dbVersion As Double = 6075
            Dim rstType As Boolean
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                rstType = False
            Else
                rstType = True
            End If


            ' The only script for 6.07.5; the batch holds one name.
            ScriptCol.Add("Release\6075_1_T1_DataRangeLanguageScript_A22.sql")

            If rstType Then
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "===============================================================", dbVersion)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "===================  " & dbVersion & " =============================", dbVersion)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "===============================================================", dbVersion)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dbVersion)

                Try
                    ' The runner gets the startup folder, the one name and 6075.
                    UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString, ScriptCol, dbVersion) ''Final 
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, dbVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                ScriptCol = Nothing
            End If
            ' For this release the Release folder test has an empty body.
            If System.IO.Directory.Exists(System.Windows.Forms.Application.StartupPath + "\Release") Then

            End If

            Return True

        Catch ex As Exception
            ' As in the other releases, an exception here shows its message, writes nothing to the
            ' log and yields False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

#End Region

End Module
