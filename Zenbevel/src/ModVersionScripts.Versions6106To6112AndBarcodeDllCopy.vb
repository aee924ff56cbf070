' Applies the database upgrades for versions 6106 through 6112 and deploys the report,
' grid-library and barcode-library files that go with them. Each funUpdateVersion function lists
' its SQL script files in execution order. It then uses the login form's publisher and replication
' checks to decide whether this machine runs them, writes a banner to the UpdateLog file, and
' hands the list to funExecuteScriptFile. Finally it copies files out of the Release folder under
' the application startup path. A script failure returns False before any file is copied, and any
' other error is shown to the user and also yields False. funCopyBarcodedLL supports version 6106
' by placing barcode printer library files into a fixed folder on drive C.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports DAL.UtilityDAL
Imports DAL.CBOCollectionDAL
Partial Module ModVersionScripts
    ''' <summary>
    ''' Upgrade step for version 6112: runs twelve scripts when this machine qualifies, then
    ''' refreshes one purchase report. It returns True on success and False when a script fails.
    ''' </summary>
    Private Function funUpdateVersion6112() As Boolean
        Try
            ' The log name has no extension, so every log line goes to StartupPath\UpdateLog; the
            ' version number is also passed to funSaveToFile with each line.
            Dim strlogfilename As String = "UpdateLog"
            Dim collQueryCollection As New Collection
            ' Used in the log banner and as the version argument to the helpers; joined with &, it
            ' prints as 6112, so the second banner line reads "===================  6112
            ' =============================".
            Dim dblVersion As Double = 6112
            Dim If_flag As Boolean

            ' A VB Collection keeps insertion order, so the scripts are handed to
            ' funExecuteScriptFile in the order listed. Paths are relative to the startup folder
            ' passed alongside them, and the number after the version prefix matches the position
            ' in this list.
            collQueryCollection.Add("Release\6112_1_N_2452_Product_Code.sql")
            collQueryCollection.Add("Release\6112_2_N_2504_grdAllRecordsPrice.sql")
            collQueryCollection.Add("Release\6112_3_N_2541_ChangeCaption_Columns.sql")
            collQueryCollection.Add("Release\6112_4_Q_Reports_Menu_Update_Script.sql")
            collQueryCollection.Add("Release\6112_5_Q_C-33_Report_ColUpdate_Script.sql")
            collQueryCollection.Add("Release\6112_6_Q_ShopDefinition_VatScript.sql")
            collQueryCollection.Add("Release\6112_7_gMsgStratEndDateValidation.sql")
            collQueryCollection.Add("Release\6112_8_Q_2368_1_Drop_Procedure_Script.sql")
            collQueryCollection.Add("Release\6112_9_Q_2368_2_Create_Sp_PoIntransit_Script.sql")
            collQueryCollection.Add("Release\6112_10_gmsgemailvalidation.sql")
            collQueryCollection.Add("Release\6112_11_gMsgSubjectvalidation.sql")
            ' This script name contains a space; it is passed exactly as written, so the file in
            ' the Release folder must carry the same name.
            collQueryCollection.Add("Release\6112_12_RA_CR 2389_ShopMessagesScript.sql")
            ' VB And does not short-circuit, so IsPublisher and IsReplicationDone are both always
            ' called. If_flag ends False only for a machine that is not the publisher and whose
            ' replication is done. For example, a publisher gets True whatever replication
            ' reports, and a non-publisher whose replication is not yet done also gets True and
            ' runs the scripts itself.
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone() Then
                If_flag = False
            Else
                If_flag = True
            End If
            If If_flag = True Then
                ' Three banner lines frame the version number so each upgrade's entries can be
                ' found in the shared log. The date comes from the server, and .Date drops the
                ' time of day.
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "Update Date: " & GetServerDateTime().Date & "", dblVersion)
                ' A failure while running the scripts is logged and shown here but not rethrown,
                ' and the function returns False.
                Try
                    funExecuteScriptFile(Application.StartupPath.ToString, collQueryCollection, dblVersion)
                Catch ex As Exception
                    ' Inside a VB Catch block the Err object reflects the caught exception, so
                    ' Err.Description carries the exception's text. The log gets the localized
                    ' message plus that detail, while the user sees only the localized message.
                    funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    ' Returning here skips the Release-folder copy below, so no report is replaced
                    ' after a failed script run.
                    Return False
                End Try
                collQueryCollection = Nothing
            End If

            ' This check sits outside the If_flag block, so machines that skip the scripts still
            ' get the report copy whenever a Release folder exists beside the executable.
            If (System.IO.Directory.Exists(Application.StartupPath + "\Release")) Then
                ' update the report 
                funCopyReport("Purchase", "\rptPOReport.rpt", True)
            End If
            Return True
        Catch ex As Exception
            ' Any other exception, for example from a log write or a report copy, is shown with
            ' its own message. This path has no Return, so the Function yields its default, False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Upgrade step for version 6111: runs seven scripts when this machine qualifies, then copies
    ''' two purchase reports, with the same True and False results as the 6112 step.
    ''' </summary>
    Private Function funUpdateVersion6111() As Boolean
        Try
            Dim strlogfilename As String = "UpdateLog"
            Dim collQueryCollection As New Collection
            Dim dblVersion As Double = 6111
            Dim If_flag As Boolean

            ' Items 1 and 2 are named as a drop and a create of the same procedure. Because list
            ' order is kept, they must stay in this sequence to reach the executor that way.
            collQueryCollection.Add("Release\6111_1_2450_1_T_DropProc_spPuchaseOrder.sql")
            collQueryCollection.Add("Release\6111_2_2450_2_T_CreateProc_spPuchaseOrder.sql")
            collQueryCollection.Add("Release\6111_3_2433_ToolTip_T.sql")
            collQueryCollection.Add("Release\6111_4_RA_2380_SetRetailCostPriceFormTitleScripts.sql")
            collQueryCollection.Add("Release\6111_5_Q_Account_Transction_Script_Update.sql")
            collQueryCollection.Add("Release\6111_6_N_2446_ChangeOtherCodeCaption.sql")
            collQueryCollection.Add("Release\6111_7_Q_gMessageMailSender.sql")
            ' Same publisher and replication decision as in the other versions; only the True path
            ' writes the banner and runs scripts.
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone() Then
                If_flag = False
            Else
                If_flag = True
            End If
            If If_flag = True Then
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "Update Date: " & GetServerDateTime().Date & "", dblVersion)
                ' Script failures are logged and shown, and the function returns False.
                Try
                    funExecuteScriptFile(Application.StartupPath.ToString, collQueryCollection, dblVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                collQueryCollection = Nothing
            End If

            If (System.IO.Directory.Exists(Application.StartupPath + "\Release")) Then
                ' update the report 
                funCopyReport("Purchase", "\crptPurchaseNew.rpt", True)
                funCopyReport("Purchase", "\rptPOReport.rpt", True)
            End If
            Return True
        Catch ex As Exception
            ' Reached only for errors outside the inner script Try; the user sees the raw
            ' exception message and the function yields False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Upgrade step for version 6110: it adds no scripts, so funExecuteScriptFile receives an empty
    ''' collection after the banner is logged. Its only file work is copying three Janus libraries.
    ''' </summary>
    Private Function funUpdateVersion6110() As Boolean
        Try
            Dim strlogfilename As String = "UpdateLog"
            Dim collQueryCollection As New Collection
            Dim dblVersion As Double = 6110
            Dim If_flag As Boolean
            ' The decision is made before any list is built; nothing is added afterwards, so only
            ' the banner and the call below depend on it.
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone() Then
                If_flag = False
            Else
                If_flag = True
            End If
            If If_flag = True Then
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "Update Date: " & GetServerDateTime().Date & "", dblVersion)
                Try
                    funExecuteScriptFile(Application.StartupPath.ToString, collQueryCollection, dblVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    ' A thrown exception still logs, shows the message and returns False, which
                    ' also skips the library copies.
                    Return False
                End Try
                collQueryCollection = Nothing
            End If

            If (System.IO.Directory.Exists(Application.StartupPath + "\Release")) Then
                ' The same name is passed as source and target for each library. These copies run
                ' whenever the Release folder exists, independent of If_flag.
                funCopydLL("Janus.Windows.GridEX.v3.dll", "Janus.Windows.GridEX.v3.dll")
                funCopydLL("Janus.Windows.Common.v3.dll", "Janus.Windows.Common.v3.dll")
                funCopydLL("Janus.Data.v3.dll", "Janus.Data.v3.dll")
            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Upgrade step for version 6109: runs one menu script, then copies one purchase report.
    ''' </summary>
    Private Function funUpdateVersion6109() As Boolean
        Try
            Dim strlogfilename As String = "UpdateLog"
            Dim collQueryCollection As New Collection
            Dim dblVersion As Double = 6109
            Dim If_flag As Boolean

            ' Here the replication decision comes before the script is added. The order of these
            ' two steps does not affect the outcome, because If_flag only gates the logging and
            ' execution below.
            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone() Then
                If_flag = False
            Else
                If_flag = True
            End If
            collQueryCollection.Add("Release\6109_1_N_2336_F11PurchaseOrderInTransitReportToolStripMenuItem.sql")
            If If_flag = True Then
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "Update Date: " & GetServerDateTime().Date & "", dblVersion)
                ' A script failure is logged and shown here, and the function returns False.
                Try
                    funExecuteScriptFile(Application.StartupPath.ToString, collQueryCollection, dblVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    ' Returning False here means crptPurchaseNew.rpt is not copied by this
                    ' version.
                    Return False
                End Try
                collQueryCollection = Nothing
            End If

            If (System.IO.Directory.Exists(Application.StartupPath + "\Release")) Then
                ' The same report is also copied by funUpdateVersion6107 and funUpdateVersion6111,
                ' so changing its group or file name means changing all three calls.
                funCopyReport("Purchase", "\crptPurchaseNew.rpt", True)
            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Upgrade step for version 6108: runs ten scripts and copies no files, returning True once the
    ''' scripts succeed or are skipped.
    ''' </summary>
    Private Function funUpdateVersion6108() As Boolean
        Try
            Dim strlogfilename As String = "UpdateLog"
            Dim collQueryCollection As New Collection
            Dim dblVersion As Double = 6108
            Dim If_flag As Boolean

            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone() Then
                If_flag = False
            Else
                If_flag = True
            End If
            collQueryCollection.Add("Release\6108_1_R_NonRep_tblSalesLineItems_AddCol_TagedPrice.sql")
            ' This name contains @ and ! characters; it is passed unchanged, so the file on disk
            ' must match exactly.
            collQueryCollection.Add("Release\6108_2_R@!_Rep_tblSalesLineItems_AddCol_TagedPrice.sql")
            ' The drop script for the sales invoice procedure is listed before its create script;
            ' keep that sequence when inserting entries.
            collQueryCollection.Add("Release\6108_3_Q_spsalesinvoicenew_Drop_Script.sql")
            collQueryCollection.Add("Release\6108_4_Q_spSalesInvoiceNew_Create_Script.sql")
            collQueryCollection.Add("Release\6108_5_Q_AutoHolding_Key_Add.sql")
            collQueryCollection.Add("Release\6108_6_Q_DeleteButton_Security_Script.sql")
            collQueryCollection.Add("Release\6108_7_Q_Comments_Security_Script.sql")
            collQueryCollection.Add("Release\6108_8_Q_Cancelbutton_Security_Script.sql")
            collQueryCollection.Add("Release\6108_9_Q_SalenReturn_Card_Script_Updated.sql")
            collQueryCollection.Add("Release\6108_10_H_CR2269_Message_Script.sql")
            If If_flag = True Then
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "Update Date: " & GetServerDateTime().Date & "", dblVersion)
                Try
                    funExecuteScriptFile(Application.StartupPath.ToString, collQueryCollection, dblVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                collQueryCollection = Nothing
            End If

            If (System.IO.Directory.Exists(Application.StartupPath + "\Release")) Then

            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Upgrade step for version 6107: runs ten scripts, then copies five reports across four report
    ''' groups.
    ''' </summary>
    Private Function funUpdateVersion6107() As Boolean
        Try
            Dim strlogfilename As String = "UpdateLog"
            Dim collQueryCollection As New Collection
            Dim dblVersion As Double = 6107
            Dim If_flag As Boolean

            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone() Then
                If_flag = False
            Else
                If_flag = True
            End If
            collQueryCollection.Add("Release\6107_1_H_2014_Security_Script.sql")
            collQueryCollection.Add("Release\6107_2_H_2014_Lang_Script.sql")
            collQueryCollection.Add("Release\6107_3_H_2014_Menu_Script.sql")
            collQueryCollection.Add("Release\6107_4_N_2164_rptDayWiseSaleReport.sql")
            collQueryCollection.Add("Release\6107_5_N_2290_gMsgDeleteConfirm_PrdForm.sql")
            collQueryCollection.Add("Release\6107_6_Q_2203_tooltip.sql")
            collQueryCollection.Add("Release\6107_7_Q_2162_gMsgSourceShopValidation.sql")
            collQueryCollection.Add("Release\6107_8_H_2057_Lang_Script.sql")
            collQueryCollection.Add("Release\6107_9_Q_1968_Tooltip.sql")
            ' This is the last entry, so it runs after the security, language and menu scripts
            ' listed above it.
            collQueryCollection.Add("Release\6107_10_Rennerix_2320_gMsglogoutvalidation.sql")

            If If_flag = True Then
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "Update Date: " & GetServerDateTime().Date & "", dblVersion)
                Try
                    funExecuteScriptFile(Application.StartupPath.ToString, collQueryCollection, dblVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                collQueryCollection = Nothing
            End If

            ' The five report copies run for every machine with a Release folder, whether or not
            ' the scripts ran, and none of their results changes the return value.
            If (System.IO.Directory.Exists(Application.StartupPath + "\Release")) Then
                'Update reports for account reports
                funCopyReport("Account Reports", "\RptVendorLedger.rpt", True)
                funCopyReport("Inventory Reports", "\crptStDiscount.rpt", True)
                'Update reports for Purchases
                funCopyReport("Purchase", "\crptPurchase.rpt", True)
                funCopyReport("Purchase", "\crptPurchaseNew.rpt", True)
                'Update reports for Shop Activites
                funCopyReport("Shop Activiites", "\crptPosCashFlowClientReport3inch.rpt", True)
            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Upgrade step for version 6106: runs seventeen scripts, then copies one customer report and
    ''' two TSCLib files through funCopyBarcodedLL.
    ''' </summary>
    Private Function funUpdateVersion6106() As Boolean
        Try
            Dim strlogfilename As String = "UpdateLog"
            Dim collQueryCollection As New Collection
            Dim dblVersion As Double = 6106
            Dim If_flag As Boolean

            If Not frmLogin.IsPublisher(".") And frmLogin.IsReplicationDone() Then
                If_flag = False
            Else
                If_flag = True
            End If
            ' Item 1 creates the template table before item 2 creates its detail table; keep that
            ' sequence in the list.
            collQueryCollection.Add("Release\6106_1_H_2050_1_Create_tblBarcodePrinterTemplate.sql")
            collQueryCollection.Add("Release\6106_2_H_2050_2_Create_tblBarcodePrinterTemplateDetail.sql")
            collQueryCollection.Add("Release\6106_3_H_2050_CustomizeBarcodePrinting_Security_Script.sql")
            collQueryCollection.Add("Release\6106_4_H_2050_CustomizeBarcodePrinting_Menu_Script.sql")
            collQueryCollection.Add("Release\6106_5_H_2050_CustomizeBarcodePrinting_Lang_Script.sql")
            collQueryCollection.Add("Release\6106_6_Q_1996_DiscountCoulmnAdd_Script.sql")
            ' Items 7 and 8 are named as a drop and a create of the same procedure, so their
            ' relative order matters as well.
            collQueryCollection.Add("Release\6106_7_H_2274_1_Drop_spGetUpperExpiryItem.sql")
            collQueryCollection.Add("Release\6106_8_H_2274_2_Create_spGetUpperExpiryItem.sql")
            collQueryCollection.Add("Release\6106_9_RA_2234_E-06_Cost_Cols_Script.sql")
            collQueryCollection.Add("Release\6106_10_Q_No_of_Pieces_Changescript.sql")
            collQueryCollection.Add("Release\6106_11_Q_2154_hold_Security_Script.sql")
            collQueryCollection.Add("Release\6106_12_Q_New_ColumnAddin_tblsaleholding.sql")
            collQueryCollection.Add("Release\6106_13_H_2176_SupplierPayment_Lang_Script.sql")
            collQueryCollection.Add("Release\6106_14_Q_2205_TooltipUpdate_Script.sql")
            collQueryCollection.Add("Release\6106_15_Q_2171_tooltip.sql")
            collQueryCollection.Add("Release\6106_16_Q_2248_ColumnAdd_Script.sql")
            ' This name contains a space and is passed exactly as written.
            collQueryCollection.Add("Release\6106_17_2241_Quic definition.sql")

            If If_flag = True Then
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "===================  " & dblVersion & " =============================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "===============================================================", dblVersion)
                funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, "Update Date: " & GetServerDateTime().Date & "", dblVersion)
                Try
                    funExecuteScriptFile(Application.StartupPath.ToString, collQueryCollection, dblVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString + "\" + strlogfilename, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                collQueryCollection = Nothing
            End If

            If (System.IO.Directory.Exists(Application.StartupPath + "\Release")) Then
                'update the report
                funCopyReport("Customer Reports", "\rptCustomerOderNew.rpt", True)

                ' funCopyBarcodedLL returns False when the source is missing or an IO step fails,
                ' but both results are ignored here, so this version still returns True. Both the
                ' .dll and the .lib go to c:\selrotor.
                funCopyBarcodedLL("TSCLib.dll")
                funCopyBarcodedLL("TSCLib.lib")

            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Copies one file from the Release folder into c:\selrotor, creating that folder if needed.
    ''' Returns True only when the source exists and the copy completes. It returns False when the
    ''' source is missing (the default for a Function that ends without Return) or when any IO error
    ''' is caught.
    ''' </summary>
    Private Function funCopyBarcodedLL(ByVal strFileName As String) As Boolean
        Try
            Dim strpath As String
            ' Both branches end with the same fixed folder; creating it first guarantees the copy
            ' below has a target directory.
            If System.IO.Directory.Exists("c:\selrotor") Then
                strpath = "c:\selrotor"
            Else
                System.IO.Directory.CreateDirectory("c:\selrotor")
                strpath = "c:\selrotor"
            End If

            ' Release files Copy here

            Dim strOldfilename As String = System.Windows.Forms.Application.StartupPath + "\Release\" & strFileName
            ' For strFileName "TSCLib.dll", the source is StartupPath\Release\TSCLib.dll and the
            ' target is c:\selrotor\TSCLib.dll. When the target already exists,
            ' c:\selrotor\TSCLib.dll.tmp is used in between.
            Dim strNewfilename As String = strpath + "\" + strFileName
            If (System.IO.File.Exists(strOldfilename)) Then
                ' The new file is copied beside the existing target first, then replaces it. If
                ' a step fails, for example because the library is in use, the Catch returns
                ' False.
                If (System.IO.File.Exists(strNewfilename)) Then
                    ' Overwrite is True, so a .tmp file left by an earlier interrupted run does
                    ' not block this copy. The existing target stays in place until the new bytes
                    ' are fully written.
                    System.IO.File.Copy(strOldfilename, strNewfilename & ".tmp", True)
                    ' Delete must come before Move, because File.Move throws when the destination
                    ' file already exists.
                    System.IO.File.Delete(strNewfilename)
                    System.IO.File.Move(strNewfilename & ".tmp", strNewfilename)
                Else
                    ' With no existing target, a direct copy with overwrite is enough.
                    System.IO.File.Copy(strOldfilename, strNewfilename, True)
                End If
                Return True
            End If
        Catch ex As Exception
            ' Failures in creating the folder, copying, deleting or moving all land here. A
            ' failure between Delete and Move leaves the new file under its .tmp name.
            Return False
        End Try
    End Function
End Module
