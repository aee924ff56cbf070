' Applies the database update steps for versions 6036 to 6042, one private function per version,
' all built on the same pattern. Each function lists its SQL script paths in a Collection,
' relative to the application folder, in the order they are added. When the machine counts as a
' publisher, it writes a version header to the UpdateLog file beside the executable and passes the
' whole list to UtilityDAL.funExecuteScriptFile. A failed script returns False at once, so no
' reports are copied. Otherwise, any listed reports are copied when a Release folder exists, and
' other errors are shown and end the function with False.
Imports System.IO
Imports DAL
Partial Module ModVersionScripts
    ''' <summary>
    ''' Runs the 6036 scripts and then copies two reports. Returns True on success and False when a
    ''' script fails or another exception is caught. In the second case False comes from the
    ''' Function's default Boolean value, because the outer Catch has no Return.
    ''' </summary>
    Private Function funUpdateVersion6036() As Boolean
        Try
            ' This is only a file name. Every log write below puts the startup folder and a
            ' backslash in front of it, so every version step writes to the same UpdateLog file
            ' beside the executable.
            Dim gstrLogFileName As String = "UpdateLog"
            Dim grsfile As New Collection
            ' Passed to every log write and to the script runner, and placed in the banner text.
            ' As a Double, 6036.0 concatenates as 6036.
            Dim updateVer As Double = 6036.0
            Dim IsPub As Boolean
            ' IsPub is False only for a non-publisher whose replication is done. A publisher, or a
            ' non-publisher not yet replicated, runs the scripts. For example, IsPublisher False
            ' with IsReplicationDone True gives True And True, so IsPub is False and the scripts
            ' are skipped. VB's And does not short-circuit, so both calls are always made.
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                IsPub = False
            Else
                IsPub = True
            End If
            ' Paths are relative to the startup folder passed to funExecuteScriptFile. The
            ' Collection keeps insertion order, and the number after the version prefix matches
            ' each script's position, so a new script belongs at the end with the next number.
            grsfile.Add("Release\6036_1_CboCollection_Customer_Order_Status.sql")
            grsfile.Add("Release\6036_2_alex_AddRCMSKey.sql")
            grsfile.Add("Release\6036_3_frmGRNMultiCoboScript.sql")
            grsfile.Add("Release\6036_4_frmPurchaseReturnMultiComboScript.sql")

            grsfile.Add("Release\6036_5_D27SizeLableScript.sql")

            grsfile.Add("Release\6036_6_PO&POMatrix.sql")
            grsfile.Add("Release\6036_7_GRN & GRN Matrix.sql")
            grsfile.Add("Release\6036_8_CSVButton.sql")
            grsfile.Add("Release\6036_9_GRNMatrixMultiComboScript.sql")
            grsfile.Add("Release\6036_10_POStatusChangeScript.sql")
            grsfile.Add("Release\6036_11_Welcom Screen Security Script.sql")
            grsfile.Add("Release\6036_12_frmDefCalendarSeasonFormTitleScript.sql")

            grsfile.Add("Release\6036_13_WelcomeScreenMenuScript.sql")

            grsfile.Add("Release\6036_14_frmSaleAndReturnScript.sql")

            grsfile.Add("Release\6036_15_frmSystemConfigurationScript.sql")
            grsfile.Add("Release\6036_16_SoftwareEditionScript.sql")

            ' The NonReplicated script comes before its Replicated counterpart. The tblSales
            ' column scripts further down follow the same split.
            grsfile.Add("Release\6036_17_NewColumnInTblLineItem_IsAssorttmentEnabled_NonReplicated.sql")
            grsfile.Add("Release\6036_18_NewColumnInTblLineItem_IsAssorttmentEnabled_Replicated.sql")

            grsfile.Add("Release\6036_19_Schema Validation menu Script.sql")
            ' Listed after both IsAssortmentEnabled column scripts, so the default value script
            ' reaches the runner after them.
            grsfile.Add("Release\6036_20_Set_DefaultValue_For_IsAssortmentEnabled_in_tblDefLineItems.sql")
            grsfile.Add("Release\6036_21_frmPurchaseReturnLanguageScript.sql")

            grsfile.Add("Release\6036_22_SchemaValidation_SecurityScript.sql")
            grsfile.Add("Release\6036_23_SchemaValidation_LangScript.sql")
            grsfile.Add("Release\6036_24_SchemaValidation_MsgScript.sql")

            grsfile.Add("Release\6036_25_AddLang_lblCustomerAlterationSKU.sql")
            grsfile.Add("Release\6036_26_AddLang_lblCustomerOrderSKU.sql")

            grsfile.Add("Release\6036_27_AddRCMSKey_Customer_Alteration_SKUID.sql")
            grsfile.Add("Release\6036_28_AddRCMSKey_Customer_Order_SKUID.sql")

            grsfile.Add("Release\6036_29_gstrMsgProductAlreadyExist.sql")

            'Changes in Columns of Sales table
            grsfile.Add("Release\6036_30_NonReplicated_tblSales_extRefID.sql")
            grsfile.Add("Release\6036_31_NonReplicated_tblSales_extRefType.sql")
            grsfile.Add("Release\6036_32_Replicated_tblSales_extRefID.sql")
            grsfile.Add("Release\6036_33_Replicated_tblSales_extRefType.sql")

            ' Both the log header and the script run sit inside this block, so a non-publisher
            ' with finished replication gets neither. Report copying below is outside the block
            ' and still happens.
            If IsPub = True Then
                ' Banner of three lines with the version in the middle, for example
                ' "===================  6036 =============================". Each call rebuilds
                ' the same full log path from StartupPath.
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "===============================================================", updateVer)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "===================  " & updateVer & " =============================", updateVer)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "===============================================================", updateVer)
                ' Only the Date part of GetServerDateTime is used, so the time is midnight. When
                ' concatenated, the value is formatted by the current culture and may still show
                ' that midnight time.
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", updateVer)

                Try
                    ' A failing script stops the step. The error is logged and shown, and the
                    ' function returns False.
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, grsfile, updateVer)
                Catch ex As Exception
                    ' Inside this Catch, VB fills Err.Description from the caught exception. The
                    ' log line is therefore the gMsgErrVerUpdate text followed by the exception
                    ' message, while the user sees only the message text without the detail.
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, updateVer)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                ' Releases the local reference. Nothing later in the function reads grsfile.
                grsfile = Nothing
            End If

            'Copying reports
            If Directory.Exists(Application.StartupPath & "\Release") = True Then
                ' Runs only when a Release folder exists under the startup folder, and
                ' independently of IsPub. The first argument is a folder such as Sales Reports,
                ' and the second a file name that starts with a backslash.
                funCopyReport("Sales Reports", "\rptInvoice5Inch_Urdu.rdlc", True)
                funCopyReport("Purchase", "\crptPurchaseOrder.rpt", True)
            End If

            ' Reached only when no script failed.
            Return True

        Catch ex As Exception
            ' Catches failures outside the script call, such as the publisher check, the log
            ' writes or a report copy. After the message the function reaches End Function without
            ' a Return, so the caller gets False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same steps as the 6036 function, with thirteen scripts and no reports to copy.
    ''' </summary>
    Private Function funUpdateVersion6037() As Boolean
        Try
            Dim gstrLogFileName As String = "UpdateLog"
            Dim grsfile As New Collection
            Dim updateVer As Double = 6037.0
            Dim IsPub As Boolean
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                IsPub = False
            Else
                IsPub = True
            End If


            ' The numbering restarts at 1 for this version, so positions in this list are
            ' independent of the 6036 list.
            grsfile.Add("Release\6037_1_AddRCMSKey_Customer_Alteration_SKUID.sql")
            grsfile.Add("Release\6037_2_AddRCMSKey_Customer_Order_SKUID.sql")
            grsfile.Add("Release\6037_3_gstrCashInHandUnMappped.sql")
            grsfile.Add("Release\6037_4_gstrMsgFrieghtExpUnMappped.sql")
            grsfile.Add("Release\6037_5_gstrMsgLoadExpUnMappped.sql")
            grsfile.Add("Release\6037_6_gstrMsgOtherExpUnMappped.sql")
            grsfile.Add("Release\6037_7_gstrMsgSTaxUnMappped.sql")
            grsfile.Add("Release\6037_8_gstrMsgSuppUnMappped.sql")
            grsfile.Add("Release\6037_9_gstrStockAccUnMappped.sql")
            grsfile.Add("Release\6037_10_Lng2Discount.sql")
            grsfile.Add("Release\6037_11_LngDiscount.sql")
            grsfile.Add("Release\6037_12_Set_VariableLengthCode.sql")
            ' Added last, so it reaches the runner after all the message and discount language
            ' scripts above it.
            grsfile.Add("Release\6037_13_Sp_Stock.sql")

            If IsPub = True Then
                ' The header goes into the same UpdateLog file as the other version steps. The
                ' banner with 6037 in it separates this step's entries from the earlier ones.
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "===============================================================", updateVer)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "===================  " & updateVer & " =============================", updateVer)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "===============================================================", updateVer)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", updateVer)

                Try
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, grsfile, updateVer)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, updateVer)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    ' Returning here skips the folder check below and the final True.
                    Return False
                End Try
                grsfile = Nothing
            End If

            ' The folder check has an empty body, so nothing is copied for this version.
            If Directory.Exists(Application.StartupPath & "\Release") = True Then

            End If

            Return True

        Catch ex As Exception
            ' Any exception outside the script call ends here and the function yields False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Lists no scripts, so the Collection stays empty. A publisher still gets the log header and
    ''' an empty list passed to funExecuteScriptFile, and no reports are copied. The result is True
    ''' unless something throws.
    ''' </summary>
    Private Function funUpdateVersion6038() As Boolean
        Try
            Dim gstrLogFileName As String = "UpdateLog"
            Dim grsfile As New Collection
            Dim updateVer As Double = 6038.0
            Dim IsPub As Boolean
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                IsPub = False
            Else
                IsPub = True
            End If

            If IsPub = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "===============================================================", updateVer)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "===================  " & updateVer & " =============================", updateVer)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "===============================================================", updateVer)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", updateVer)

                Try
                    ' grsfile has zero entries in this step.
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, grsfile, updateVer)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, updateVer)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                grsfile = Nothing
            End If

            ' Empty body, so no report is copied for this version.
            If Directory.Exists(Application.StartupPath & "\Release") = True Then

            End If

            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Thirteen scripts, including two a/b pairs for the same procedure names, and then a copy of
    ''' crptPurchase.rpt when the Release folder exists.
    ''' </summary>
    Private Function funUpdateVersion6039() As Boolean
        Try
            Dim gstrLogFileName As String = "UpdateLog"
            Dim grsfile As New Collection
            Dim updateVer As Double = 6039.0
            Dim IsPub As Boolean
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                IsPub = False
            Else
                IsPub = True
            End If

            ' The upper-case .SQL extension resolves like the others on Windows, whose default
            ' file system matches names without regard to case.
            grsfile.Add("Release\6039_1_frmAlterationUDisc.SQL")
            grsfile.Add("Release\6039_2_PurchaseReturnSearchButtonCaption.sql")
            grsfile.Add("Release\6039_3_spPurchaseReturn.sql")

            grsfile.Add("Release\6039_4_spPurchase.sql")
            grsfile.Add("Release\6039_5_Sp_Stock_MultiShop.sql")
            ' The a and b files for one name are added back to back, so they reach the runner next
            ' to each other, a first.
            grsfile.Add("Release\6039_6a_SP_GRN_Cost.sql")
            grsfile.Add("Release\6039_6b_SP_GRN_Cost.sql")

            grsfile.Add("Release\6039_7_Sam_TerminalLicense_MsgScript.sql")
            grsfile.Add("Release\6039_8_Alex_LanguatScript_InvoiceCaptionLable.sql")

            grsfile.Add("Release\6039_9_SysConfig_VariableLenCode_LangScript.sql")

            ' The second a/b pair follows the same rule, and Sp_Stock after it is handed over
            ' last.
            grsfile.Add("Release\6039_10a_spPurchase_GRN.sql")
            grsfile.Add("Release\6039_10b_spPurchase_GRN.sql")

            grsfile.Add("Release\6039_11_Sp_Stock.sql")
            ' Only the script run depends on IsPub. The crptPurchase copy below happens for every
            ' machine that has the Release folder.
            If IsPub = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "===============================================================", updateVer)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "===================  " & updateVer & " =============================", updateVer)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "===============================================================", updateVer)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", updateVer)

                Try
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, grsfile, updateVer)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, updateVer)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    ' Returning here also skips the crptPurchase copy, so a machine whose scripts
                    ' failed keeps its old report file.
                    Return False
                End Try
                grsfile = Nothing
            End If

            'Copying reports
            If Directory.Exists(Application.StartupPath & "\Release") = True Then
                ' The same Purchase report is copied again by the 6042 step, so it is copied twice
                ' when both steps run.
                funCopyReport("Purchase", "\crptPurchase.rpt", True)
            End If

            Return True

        Catch ex As Exception
            ' Errors from the log writes or the report copy end here, and the caller receives
            ' False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Five stock procedure scripts: Sp_Stock first, then two a/b pairs. No reports are copied.
    ''' </summary>
    Private Function funUpdateVersion6040() As Boolean
        Try
            Dim gstrLogFileName As String = "UpdateLog"
            Dim grsfile As New Collection
            Dim updateVer As Double = 6040.0
            Dim IsPub As Boolean
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                IsPub = False
            Else
                IsPub = True
            End If

            ' Sp_Stock is listed ahead of the GRN and physical audit variants, so it reaches the
            ' runner first.
            grsfile.Add("Release\6040_1_Sp_Stock.sql")
            grsfile.Add("Release\6040_2a_SP_Stock_For_GRN1.sql")
            grsfile.Add("Release\6040_2b_SP_Stock_For_GRN1.sql")
            grsfile.Add("Release\6040_3a_SP_Stock_for_PhysicalAudit.sql")
            grsfile.Add("Release\6040_3b_SP_Stock_for_PhysicalAudit.sql")
            ' A non-publisher whose replication is done skips these five scripts and still gets
            ' True from this function.
            If IsPub = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "===============================================================", updateVer)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "===================  " & updateVer & " =============================", updateVer)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "===============================================================", updateVer)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", updateVer)

                Try
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, grsfile, updateVer)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, updateVer)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                grsfile = Nothing
            End If

            ' The folder check has an empty body, so this step copies nothing.
            If Directory.Exists(Application.StartupPath & "\Release") = True Then


            End If

            Return True

        Catch ex As Exception
            ' Reached only for exceptions outside the inner Try, and then the function returns
            ' False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Eleven scripts, then a copy of rptReturnMatrix.rpt into the Purchase folder when the Release
    ''' folder exists.
    ''' </summary>
    Private Function funUpdateVersion6041() As Boolean
        Try
            Dim gstrLogFileName As String = "UpdateLog"
            Dim grsfile As New Collection
            Dim updateVer As Double = 6041.0
            Dim IsPub As Boolean
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                IsPub = False
            Else
                IsPub = True
            End If

            ' Spaces in the file name are kept as they are. The path is only concatenated, never
            ' quoted, in this function.
            grsfile.Add("Release\6041_1_Purchase Return Matrix_Security_Script.sql")
            grsfile.Add("Release\6041_2_Pur_Ret_Matrix_MsgScript.sql")
            grsfile.Add("Release\6041_3_frmPurchaseReturnMatrix.sql")
            grsfile.Add("Release\6041_4_Sam_CreditCard_ChangeAccHead.sql")

            grsfile.Add("Release\6041_5_Sam_CustomerBarcode_ConfigScript.sql")
            grsfile.Add("Release\6041_6_Sam_CustomerSKUCode_SecurityScript.sql")
            grsfile.Add("Release\6041_7_Sam_CustomerSKUCode_MsgScript.sql")
            grsfile.Add("Release\6041_8_Sam_CustomerSKUCode_LangScript.sql")
            grsfile.Add("Release\6041_9_DefSizesFormTitlel.sql")
            grsfile.Add("Release\6041_10_frmDefCombinitionFormTitle.sql")

            grsfile.Add("Release\6041_11_BLee_LanlblCustSearch.sql")
            ' Logging and the script run are skipped for a non-publisher whose replication is
            ' done, but the copy below is not.
            If IsPub = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "===============================================================", updateVer)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "===================  " & updateVer & " =============================", updateVer)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "===============================================================", updateVer)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", updateVer)

                Try
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, grsfile, updateVer)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, updateVer)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    ' A failing script returns before the report copy, so rptReturnMatrix.rpt is
                    ' not copied on that path.
                    Return False
                End Try
                grsfile = Nothing
            End If

            'Copying reports
            If Directory.Exists(Application.StartupPath & "\Release") = True Then
                ' The only report copied in this step, and it depends only on the Release folder
                ' existing.
                funCopyReport("Purchase", "\rptReturnMatrix.rpt", True)
            End If

            Return True

        Catch ex As Exception
            ' Shows the exception text directly instead of the gMsgErrVerUpdate message, and
            ' nothing is written to UpdateLog on this path.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Five scripts, then the largest set of report copies in this module: three Purchase reports,
    ''' one inventory report and six invoice layouts.
    ''' </summary>
    Private Function funUpdateVersion6042() As Boolean
        Try
            Dim gstrLogFileName As String = "UpdateLog"
            Dim grsfile As New Collection
            Dim updateVer As Double = 6042.0
            Dim IsPub As Boolean
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() = True Then
                IsPub = False
            Else
                IsPub = True
            End If

            grsfile.Add("Release\6042_1_D29YearStartDateLangScript.sql")
            ' Spaces in the file name are passed through unchanged to the script runner.
            grsfile.Add("Release\6042_2_Enable Etidable Rate On GRN.sql")
            grsfile.Add("Release\6042_3_EnableWeightedAvgAddedInSystemConfiguration.sql")
            ' The a and b files are added consecutively, so b is handed over after a.
            grsfile.Add("Release\6042_4a_TblTempPO_ArticlePF_Modified.sql")
            grsfile.Add("Release\6042_4b_TblTempPO_ArticlePF_Modified.sql")

            ' As in the other steps, the header and scripts run only when IsPub is True.
            If IsPub = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "===============================================================", updateVer)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "===================  " & updateVer & " =============================", updateVer)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "===============================================================", updateVer)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", updateVer)

                Try
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString, grsfile, updateVer)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & gstrLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, updateVer)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    ' Returning here means none of the ten reports below are copied.
                    Return False
                End Try
                grsfile = Nothing
            End If

            'Copying reports
            If Directory.Exists(Application.StartupPath & "\Release") = True Then
                ' Copied in the listed order. If one copy throws, the outer Catch stops the rest
                ' and the function returns False.
                funCopyReport("Purchase", "\crptPurchase.rpt", True)
                funCopyReport("Purchase", "\crptPurchaseOrderNew.rpt", True)
                funCopyReport("Purchase", "\crptPurchaseOrder.rpt", True)
                funCopyReport("Inventory Reports", "\crptStrSS16.rpt", True)
                ' The first argument can be a nested folder such as Sales Reports\Sales Invoices.
                ' The NP file names further down follow the same folder.
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchNP.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4NP.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchNP.rdlc", True)
            End If

            ' True also when IsPub was False and no script ran, so the result alone does not tell
            ' a skipped step from an applied one.
            Return True

        Catch ex As Exception
            ' Ends the step with False after the message, because End Function is reached without
            ' a Return.
            ShowErrorMessage(ex.Message)
        End Try
    End Function
End Module
