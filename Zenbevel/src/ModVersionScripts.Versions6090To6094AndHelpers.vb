' Applies database script updates for release levels 6090 to 6094 and puts new release files next
' to the executable. A version function builds an ordered collection of script paths under
' Release. If the per-machine gate allows, it writes a dated header to the UpdateLog folder and
' hands the list to UtilityDAL.funExecuteScriptFile. Then, when StartupPath\Release exists, it
' copies reports, images or a DLL out of that folder; this copying is not gated. funCopyImages and
' funCopydLL share one path rule: StartupPath with one trailing backslash, Release beneath it as
' the source, and the startup folder as the destination.
Imports DAL

Partial Module ModVersionScripts

    ''' <summary>
    ''' Each funUpdateVersionNNNN follows one pattern: decide whether this machine runs the database
    ''' scripts, list the scripts, log and run them, then copy release files. It returns True when
    ''' no exception reaches the outer Catch. An exception there shows its message and leaves the
    ''' default False. A script failure is caught by the inner Catch, which returns False.
    ''' </summary>
    Private Function funUpdateVersion6090() As Boolean
        Try
            Dim strFolderName As String = "UpdateLog"
            ' Collection keeps insertion order, so the Add calls below fix the order in which the
            ' paths reach funExecuteScriptFile. The paths are relative and are passed together
            ' with StartupPath as the base folder.
            Dim collScripts As New Collection
            ' A whole-number Double that only labels the log lines and is passed on to the DAL
            ' calls.
            Dim dblVersionNo As Double = 6090
            Dim blnRegistry As Boolean

            ' VB's And evaluates both operands, so IsPublisher and IsReplicationDone are both
            ' called every time. blnRegistry ends False only when this machine is not the
            ' publisher and replication is done. In every other case the scripts run, including a
            ' publisher whose replication is done.
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                blnRegistry = False
            Else
                blnRegistry = True
            End If

            '''''''''''''''''Script statrring from here
            collScripts.Add("Release\6090_1_Qm_C41_StockCheckbox_LanguageScript.sql")
            collScripts.Add("Release\6090_2_Qm_gMessageStockChk.sql")
            collScripts.Add("Release\6090_3_Qa_SP_Get_ItemClosingBalance_MultipleShops.sql")
            collScripts.Add("Release\6090_4_SP_Get_ItemClosingBalance_MultipleShops.sql")

            collScripts.Add("Release\6090_5_H_Create_tblAdvanceOrder.sql")
            collScripts.Add("Release\6090_5b_H_Create_tblAdvanceOrderDetail.sql")
            collScripts.Add("Release\6090_6_H_AdvanceOrder_Drop_spAdvanceOrder.sql")
            collScripts.Add("Release\6090_7_H_AdvanceOrder_spAdvanceOrder.sql")
            collScripts.Add("Release\6090_8_H_Create_Table_tblDispatchOrder.sql")
            collScripts.Add("Release\6090_9_H_Create_Table_tblDispatchOrderDetail.sql")
            collScripts.Add("Release\6090_10_H_DispatchAdvanceOrder_Drop_spDispatchOrder.sql")
            collScripts.Add("Release\6090_11_H_DispatchAdvanceOrder_spDispatchOrder.sql")
            collScripts.Add("Release\6090_12_H_AdvanceOrdering_Security_Script.sql")
            collScripts.Add("Release\6090_13_H_AdvanceOrdering_Menu_Script.sql")
            collScripts.Add("Release\6090_14_H_AdvanceOrdering_Language_Script.sql")
            collScripts.Add("Release\6090_15_H_Advanceordering_Message.sql")

            collScripts.Add("Release\6090_16_H_DispatchAdvanceOrder_Security_Script.sql")
            collScripts.Add("Release\6090_17_H_DispatchAdvanceOrder_Menu_Script.sql")
            collScripts.Add("Release\6090_18_H_DispatchAdvanceOrder_Language_Script.sql")
            collScripts.Add("Release\6090_19_H_DispatchAdvanceorder_Message.sql")


            collScripts.Add("Release\6090_20_H_ProdcutTransferToShop_Security_Script.sql")
            collScripts.Add("Release\6090_21_H_TransferProductToShop_Menu_Script.sql")
            collScripts.Add("Release\6090_22_H_TransferProductToShop_LangScript.sql")

            collScripts.Add("Release\6090_23_H_ShopOpenningBalance_Security_Script.sql")
            collScripts.Add("Release\6090_24_H_ShopOpenningBalnace_Menu_Script.sql")

            collScripts.Add("Release\6090_25_H_D-11 Block Products_Security_Script.sql")
            collScripts.Add("Release\6090_26_H_D-11 Block Proudcts_Menu_Script.sql")
            collScripts.Add("Release\6090_27_H_D-11 Block Proudcts_Language_Script.sql")

            collScripts.Add("Release\6090_28_H_ShopOpenningBalance_Lang_Script.sql")
            collScripts.Add("Release\6090_29_RA_1593_OpeningSupplierKey.sql")
            collScripts.Add("Release\6090_30_RA_1593_OpeningSupplierKey.sql")
            collScripts.Add("Release\6090_31_R@_frmSystemConfiguration_LangScript.sql")
            collScripts.Add("Release\6090_32_R@_Add RCMS Key.sql")
            collScripts.Add("Release\6090_33_TQ_trgForSMS_1.sql")
            collScripts.Add("Release\6090_34_TQ_trgForSMS_2.sql")
            collScripts.Add("Release\6090_35_TQ_EmailArticleMovementReport.sql")
            collScripts.Add("Release\6090_36_TQ_ShowLogoOnInvoice_SystemConfiguration.sql")
            collScripts.Add("Release\6090_37_TQ_spSalesInvoiceNew_1.sql")
            collScripts.Add("Release\6090_38_TQ_spSalesInvoiceNew_2.sql")
            collScripts.Add("Release\6090_39_TQ_HideStockInHelpWndow.sql")

            collScripts.Add("Release\6090_40_CR1641HD_NonRep_tblSalesLineItems_AddCol_produtct_batch_no.sql")
            collScripts.Add("Release\6090_41_CR1641HD_Rep_tblSalesLineItems_AddCol_produtct_batch_no.sql")
            collScripts.Add("Release\6090_42_CR1641HD_tblSalesLineItemsHolding_AddCol_produtct_batch_no.sql")

            collScripts.Add("Release\6090_43_CR#1570_RA_Product Sale Purchase History_Security_Script.sql")
            collScripts.Add("Release\6090_44_TQ_UpdateColumn_RestrictPOSCustomerEntry.sql")
            collScripts.Add("Release\6090_45_R_Tool_Tip_frmSaleAndReturn.sql")
            collScripts.Add("Release\6090_46_Q_gMsgProductNotFoundOnSales.sql")
            collScripts.Add("Release\6090_47_R_button_caption_frmSaleAndReturn.sql")
            collScripts.Add("Release\6090_48_R_message_script.sql")
            collScripts.Add("Release\6090_49_R_2_Add RCMS Key.sql")

            collScripts.Add("Release\6090_50_H_CR1652_Add_RCMSKey_EnableBatchOnSale.sql")
            collScripts.Add("Release\6090_51_H_CR1652_ConfigBatchNoCheckBox_Lang_Script.sql")

            collScripts.Add("Release\6090_52_CR1641HD_NonRep_tblSalesLineItems_AddCol_produtct_batch_no.sql")
            collScripts.Add("Release\6090_53_CR1641HD_Rep_tblSalesLineItems_AddCol_produtct_batch_no.sql")
            collScripts.Add("Release\6090_54_CR1641HD_tblSalesLineItemsHolding_AddCol_produtct_batch_no.sql")

            collScripts.Add("Release\6090_55_Qm_NonRep_tblSalesLineItemsNPTill_AddCol_produtct_batch_no.sql")
            collScripts.Add("Release\6090_56_TQ_UpdateColumn_RestrictPOSCustomerEntry.sql")
            collScripts.Add("Release\6090_57_TQ_gMsgCustomrCodeAlreadyExists.sql")
            collScripts.Add("Release\6090_58_W_1578_CustomerLoader_LangScript.sql")
            collScripts.Add("Release\6090_59_W_CustomerLoader_DropConstraints.sql")
            collScripts.Add("Release\6090_60_W_CustomerLoader_SecurityScript2.sql")
            collScripts.Add("Release\6090_61_W_SpSalesInvoiceNew_Drop.sql")
            collScripts.Add("Release\6090_62_W_SPSalesInvoiceNew-Create.sql")
            collScripts.Add("Release\6090_63_W_1679_SystemConfig_langScript.sql")

            ' Only the log header and the script run are gated. The Release file copying further
            ' down runs whether the gate is open or closed.
            If blnRegistry = True Then
                ' The log folder is StartupPath\UpdateLog. When dblVersionNo is joined into the
                ' second header line, a whole Double converts to text without decimals, giving
                ' "===================  6090 =============================".
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, "===============================================================", dblVersionNo)
                ' .Date drops the time part, so the header records only the server's calendar day.
                ' These log calls sit outside the inner Try. A failure in them, or in the server
                ' date lookup, reaches the outer Catch and shows the raw exception message instead
                ' of gMsgErrVerUpdate.
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersionNo)
                Try
                    ' A failure here is logged and shown to the user but not rethrown. The method
                    ' then returns False.
                    UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString, collScripts, dblVersionNo)
                Catch ex As Exception
                    ' Inside a Catch block the VB Err object holds the caught exception.
                    ' Err.Description therefore adds the exception text to the localized message
                    ' in the log, while the user sees only the localized message.
                    UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, GetMessageString("gMsgErrVerUpdate") & (Err.Description), dblVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                ' Clearing collScripts only drops this local reference. The variable goes out of
                ' scope on return anyway, so skipping this line when the gate is closed changes
                ' nothing.
                collScripts = Nothing
            End If
            ' Reached only when the scripts succeeded or were skipped, because a script failure
            ' has already returned False.
            If System.IO.Directory.Exists(System.Windows.Forms.Application.StartupPath & "\Release") Then
                ' The file names carry their own leading backslash. The returned Boolean is
                ' discarded, so a missing or failed report copy does not change this function's
                ' result.
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchWithPriceQty.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchWithDisc.rdlc", True)

                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4WithDisc.rdlc", True)

                funCopyReport("Shop Activiites", "\crptAdvanceOrder.rpt", True)
                funCopyReport("Shop Activiites", "\crptDispatchOrder.rpt", True)

            End If

            funUpdateVersion6090 = True

        Catch ex As Exception
            ' Catches exceptions from the gate checks, the log header, the server date lookup and
            ' the copy calls. The message is shown and the function returns the default False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same flow as funUpdateVersion6090 with eight scripts. The Release folder check holds no copy
    ''' calls here, so no files are copied.
    ''' </summary>
    Private Function funUpdateVersion6091() As Boolean
        Try
            Dim strFolderName As String = "UpdateLog"
            Dim collScripts As New Collection
            Dim dblVersionNo As Double = 6091
            Dim blnRegistry As Boolean

            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                blnRegistry = False
            Else
                blnRegistry = True
            End If

            collScripts.Add("Release\6091_1_Q_LanguageScript_ofButto_MoveInvoicetocustom.sql")
            collScripts.Add("Release\6091_2_Q_gMsgMoveInvoicetoCustome_Script.sql")
            collScripts.Add("Release\6091_3_Q_gMessageReportSelection.sql")
            collScripts.Add("Release\6091_4_Q_gMsgPrinterInstall.sql")
            collScripts.Add("Release\6091_5_1648_W_ByPassLangScript.sql")
            collScripts.Add("Release\6091_6_W_1650_ReportsTitles.sql")
            collScripts.Add("Release\6091_7_AJ_1682_TblShopOrderAlteration_TechDet.sql")
            collScripts.Add("Release\6091_8_AJ_1683_NonRep_tblDefProductAssembly_Qty.sql")

            If blnRegistry = True Then
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersionNo)
                Try
                    UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString, collScripts, dblVersionNo)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, GetMessageString("gMsgErrVerUpdate") & (Err.Description), dblVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                collScripts = Nothing
            End If
            If System.IO.Directory.Exists(System.Windows.Forms.Application.StartupPath & "\Release") Then

            End If

            funUpdateVersion6091 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Same flow. After the scripts it copies two grid-setting images from Release\Images into
    ''' StartupPath\Images.
    ''' </summary>
    Private Function funUpdateVersion6092() As Boolean
        Try
            Dim strFolderName As String = "UpdateLog"
            Dim collScripts As New Collection
            Dim dblVersionNo As Double = 6092


            Dim blnRegistry As Boolean


            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                blnRegistry = False
            Else
                blnRegistry = True
            End If

            collScripts.Add("Release\6092_1_RA_1570_OnlineRegistrationKey.sql")
            collScripts.Add("Release\6092_2_AJ_HD_tblSalesLineItemsHolding_AddCol_produtct_batch_no.sql")
            collScripts.Add("Release\6092_3_AJ_Qm_NonRep_tblSalesLineItemsNPTill_AddCol_produtct_batch_no.sql")
            collScripts.Add("Release\6092_4_H_1672_Message Script.sql")

            If blnRegistry = True Then
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersionNo)
                Try
                    UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString, collScripts, dblVersionNo)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, GetMessageString("gMsgErrVerUpdate") & (Err.Description), dblVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                collScripts = Nothing
            End If
            If System.IO.Directory.Exists(System.Windows.Forms.Application.StartupPath & "\Release") Then
                ' funCopyImages leaves an existing destination image untouched. On a machine that
                ' already has these files, the copies in Release are not applied.
                funCopyImages("Images", "\grid_Setting_Saved.jpg", True)
                funCopyImages("Images", "\save_grid_Setting.jpg", True)
            End If

            funUpdateVersion6092 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same flow as funUpdateVersion6090. Script 6093_26 is not in this list; funUpdateVersion6094
    ''' runs it instead.
    ''' </summary>
    Private Function funUpdateVersion6093() As Boolean
        Try
            Dim strFolderName As String = "UpdateLog"
            Dim collScripts As New Collection
            Dim dblVersionNo As Double = 6093
            Dim blnRegistry As Boolean

            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                blnRegistry = False
            Else
                blnRegistry = True
            End If
            collScripts.Add("Release\6093_1_H_1709_Customer Profitability Report_Security_Script.sql")
            collScripts.Add("Release\6093_2_H_1709_Customer Profitability Report_Menu_Script.sql")
            collScripts.Add("Release\6093_3_H_1709_Customer Profitability Report_Language_Script.sql")
            collScripts.Add("Release\6093_4_Q_B06_ReportSercurity_Script.sql")
            collScripts.Add("Release\6093_5_Q_B06_Report_LanguageScript.sql")
            collScripts.Add("Release\6093_6_Q_B06ToolStripMenuItem_Script.sql")

            collScripts.Add("Release\6093_7_Q_Enable_AutoupdateAssembly_CostPrice_CheckBox_LanguageScript.sql")
            collScripts.Add("Release\6093_8_Q_AutoAssembly_Security_Script.sql")
            collScripts.Add("Release\6093_9_Q_Menu_AutoAssemblyCreationToolStripMenuItem_Script.sql")
            collScripts.Add("Release\6093_10_Q_AutoAssemblyCreation_LanguageScript.sql")

            collScripts.Add("Release\6093_11_Q_LockButton_Toolotip_Script_For_NonPaymentTill.sql")
            collScripts.Add("Release\6093_12_Q_LockButton_ToolTip_For_Salenreturn.sql")

            collScripts.Add("Release\6093_13_Q_NonPaymentTill_Btnlastinvoice_Tooltipscript.sql")

            collScripts.Add("Release\6093_14_Q_DefultSaleUnit_RCMS_KEY_Script.sql")

            collScripts.Add("Release\6093_15_T_1633_gMsgConverstionFactor.sql")
            collScripts.Add("Release\6093_16_T_1657_GridFormatting_Tooltips.sql")

            collScripts.Add("Release\6093_17_T_1708_InsDiscType.sql")
            collScripts.Add("Release\6093_18_T_1708_UpdDiscType.sql")
            collScripts.Add("Release\6093_19_T_1708_updLangScript.sql")

            collScripts.Add("Release\6093_20_T_1771_gstrMsgReceiptsExist.sql")
            collScripts.Add("Release\6093_21_T_1743_gMsgUpdatePOValidation.sql")

            collScripts.Add("Release\6093_22_RA_LicenseExpiryDate_RCMS key.sql")
            collScripts.Add("Release\6093_24_H_1788_Product_Lang_Script.sql")
            collScripts.Add("Release\6093_25_H_1778_PurchaseOrder_Message.sql")
            collScripts.Add("Release\6093_28_H_1315_Message_Script.sql")
            If blnRegistry = True Then
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersionNo)
                Try
                    UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString, collScripts, dblVersionNo)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, GetMessageString("gMsgErrVerUpdate") & (Err.Description), dblVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                collScripts = Nothing
            End If
            If System.IO.Directory.Exists(System.Windows.Forms.Application.StartupPath & "\Release") Then
                ' Unlike funCopyImages, funCopydLL replaces an existing target. The DLL in the
                ' startup folder is refreshed whenever Release holds a copy and the file steps
                ' succeed.
                funCopydLL("LsUserControls.dll", "LsUserControls.dll")
            End If
            funUpdateVersion6093 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Records the startup path under a subkey of HKEY_LOCAL_MACHINE\SOFTWARE, but only when that
    ''' subkey is missing. An existing subkey is just opened and closed, so its stored path is never
    ''' updated. Opening with writable True needs write access to HKLM. There is no handler here, so
    ''' an access failure reaches the caller.
    ''' </summary>
    Private Sub WritePathInRegistry()
        Dim strSoftwarePath As String = String.Empty
        Dim objSoftwarePath As Object
        ' Held as Object and cast back to RegistryKey in the Else branch, where its only use is to
        ' be closed.
        objSoftwarePath = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Selrotor\", True)
        If objSoftwarePath Is Nothing Then
            Dim objkey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\", True)
            Dim objsubkey As Microsoft.Win32.RegistryKey
            ' CreateSubKey returns the new key opened for writing, which the SetValue call needs.
            objsubkey = objkey.CreateSubKey("Selrotor\")
            objsubkey.SetValue("Zenbevel Path", System.Windows.Forms.Application.StartupPath.ToString)
            ' The subkey and its parent are both closed after the write, so no registry handles
            ' stay open.
            objsubkey.Close()
            objkey.Close()
        Else
            CType(objSoftwarePath, Microsoft.Win32.RegistryKey).Close()
        End If
    End Sub


    ''' <summary>
    ''' Copies one file from StartupPath\Release\&lt;folder&gt; to StartupPath\&lt;folder&gt;. The
    ''' target folder is created first, even when there is nothing to copy. Returns True when the
    ''' source exists, whether or not a copy was made. A missing source leaves the function without
    ''' assignment, so it returns the default False, as it also does on any exception.
    ''' </summary>
    Private Function funCopyImages(ByVal strFolderName As String, ByVal strFileName As String, Optional ByVal blnisNew As Boolean = False) As Boolean
        Try

            Dim srcFolder As String
            ' Makes sure the path ends in exactly one backslash so the joins below stay valid:
            ' C:\App and C:\App\ both give C:\App\.
            If Microsoft.VisualBasic.Right(System.Windows.Forms.Application.StartupPath, 1) = "\" Then
                srcFolder = System.Windows.Forms.Application.StartupPath
            Else
                srcFolder = System.Windows.Forms.Application.StartupPath & "\"
            End If

            If Not System.IO.Directory.Exists(srcFolder & strFolderName) Then
                System.IO.Directory.CreateDirectory(srcFolder & strFolderName)
            End If
            ' strFileName must start with a backslash, as the callers pass it. Folder Images with
            ' file \grid_Setting_Saved.jpg gives source
            ' C:\App\Release\Images\grid_Setting_Saved.jpg and destination
            ' C:\App\Images\grid_Setting_Saved.jpg.
            Dim strSource As String = srcFolder & "Release\" & strFolderName & strFileName
            Dim strDestination As String = srcFolder & strFolderName & strFileName
            If System.IO.File.Exists(strSource) Then
                ' An existing destination counts as success and is kept, so an image already
                ' present is never overwritten.
                If (System.IO.File.Exists(strDestination)) Then
                    Return True
                End If
                System.IO.File.Copy(strSource, strDestination, True)
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies strFileName from StartupPath\Release to strFile in the startup folder itself,
    ''' replacing any existing file. Returns True when the source exists and every file step
    ''' succeeds. Returns False when the source is missing or a step throws.
    ''' </summary>
    Private Function funCopydLL(ByVal strFileName As String, ByVal strFile As String) As Boolean
        Try
            Dim srcFolder As String
            If Microsoft.VisualBasic.Right(System.Windows.Forms.Application.StartupPath, 1) = "\" Then
                srcFolder = System.Windows.Forms.Application.StartupPath
            Else
                srcFolder = System.Windows.Forms.Application.StartupPath & "\"
            End If
            ' No subfolder is involved and no leading backslash is expected: LsUserControls.dll
            ' gives C:\App\Release\LsUserControls.dll copied to C:\App\LsUserControls.dll.
            Dim strSource As String = srcFolder & "Release\" & strFileName
            Dim strDestination As String = srcFolder & strFile
            If System.IO.File.Exists(strSource) Then
                If (System.IO.File.Exists(strDestination)) Then
                    ' If the copy, delete or move throws, e.g. because the file is in use, the
                    ' Catch returns False. The new file is copied beside the old one first, so a
                    ' failed copy leaves the old file in place.
                    System.IO.File.Copy(strSource, strDestination & ".tmp", True)
                    ' A .tmp file left by an earlier failed run is overwritten by the Copy above,
                    ' because its overwrite flag is True. The old file is deleted before the Move
                    ' because File.Move does not overwrite an existing destination.
                    System.IO.File.Delete(strDestination)
                    System.IO.File.Move(strDestination & ".tmp", strDestination)
                Else
                    ' There is no old file to protect, so the copy goes straight to the final
                    ' name.
                    System.IO.File.Copy(strSource, strDestination, True)
                End If
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Runs one script whose file name carries the 6093 prefix, while the log header and the
    ''' version passed to funExecuteScriptFile use 6094. It then copies the same DLL as
    ''' funUpdateVersion6093.
    ''' </summary>
    Private Function funUpdateVersion6094() As Boolean
        Try
            Dim strFolderName As String = "UpdateLog"
            Dim collScripts As New Collection
            Dim dblVersionNo As Double = 6094
            Dim blnRegistry As Boolean

            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                blnRegistry = False
            Else
                blnRegistry = True
            End If
            collScripts.Add("Release\6093_26_W_1697_ReorderforNonReplicated.sql")
            If blnRegistry = True Then
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, "===============================================================", dblVersionNo)
                UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", dblVersionNo)
                Try
                    UtilityDAL.funExecuteScriptFile(System.Windows.Forms.Application.StartupPath.ToString, collScripts, dblVersionNo)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(System.Windows.Forms.Application.StartupPath.ToString & "\" & strFolderName, GetMessageString("gMsgErrVerUpdate") & (Err.Description), dblVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                collScripts = Nothing
            End If
            If System.IO.Directory.Exists(System.Windows.Forms.Application.StartupPath & "\Release") Then
                ' If funUpdateVersion6093 has already copied the DLL, this call replaces it again
                ' from the same Release source.
                funCopydLL("LsUserControls.dll", "LsUserControls.dll")
            End If
            funUpdateVersion6094 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

End Module
