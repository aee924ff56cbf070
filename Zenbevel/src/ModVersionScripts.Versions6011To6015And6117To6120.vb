Option Strict Off
Option Explicit On
Imports DAL
Imports DAL.CBOCollectionDAL
Partial Module ModVersionScripts
    ''' <summary>
    ''' Queues the 6120 release scripts, runs them unless this is a replicated subscriber, logs
    ''' progress to UpdateLog, then refreshes three purchase order reports.
    ''' </summary>
    Private Function funUpdateVersion6120() As Boolean
        Try
            ' Every write below prefixes Application.StartupPath and a backslash, so the log file
            ' sits in the executable's folder.
            Dim strPath As String = "UpdateLog"
            Dim con As New Collection
            Dim dblVersionNo As Double
            Dim blnRepDone As Boolean
            dblVersionNo = 6120
            ' And evaluates both calls every time. Only a database that is not the publisher for
            ' "." and already has replication set up gets False here, and then none of this
            ' version's scripts run.
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone = True Then
                blnRepDone = False
            Else
                ' Despite its name, blnRepDone True means "run the scripts". Publishers and
                ' databases without replication set up take this branch.
                blnRepDone = True
            End If
            'Need To Add the script file path that you want to execute in the collection con
            'the collection "con" will contain all the list of scripts which will be executed one by one
            con.Add("Release\6120_AAS_1_2808_File Converter_Security_Script.sql")
            con.Add("Release\6120_AAS_2_2808_MsgBoxScripts.sql")
            con.Add("Release\6120_AAS_3_2808_CompileScript.sql")

            con.Add("Release\6120_Ars_2755.sql")
            con.Add("Release\6120_Nad_2769_Tooltip_Help.sql")
            con.Add("Release\6120_Nad_2779_gMsgSTRUpdation.sql")
            con.Add("Release\6120_Qas_2563_gMsgSKUValidation.sql")
            ' Qas_2729_1 must stay ahead of Qas_2729_2; only the numeric part of the name records
            ' that order.
            con.Add("Release\6120_Qas_2729_1_STR_iveQty_Reight.sql")
            con.Add("Release\6120_Qas_2729_2_StrProcessDefualtrights.sql")
            If blnRepDone = True Then
                'Generate a Message in the log file that update is started
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===============================================================", dblVersionNo)
                ' The version is placed inside the banner, so 6120 writes "===================
                ' 6120 =============================".
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===============================================================", dblVersionNo)
                ' .Date drops the time of day, so the log records only the calendar date of the
                ' update.
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "Update Date: " & GetServerDateTime.Date & "", dblVersionNo)
                Try
                    ' Any exception that escapes script execution lands in the Catch below. It is
                    ' logged and shown there instead of passed up, and the method returns False.
                    funExecuteScriptFile(Application.StartupPath.ToString, con, dblVersionNo)

                Catch ex As Exception
                    'Generate a Message in the log file that an error has occured while trying to update
                    funSaveToFile(Application.StartupPath.ToString & "" & "\" & strPath, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersionNo)
                    'Show the message to user that an error has occured while trying to update
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                con = Nothing
            End If

            ' Report files are refreshed whether or not the scripts ran, so subscribers that
            ' skipped them still get new reports. This happens only when a Release folder sits
            ' under the startup path.
            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                funCopyReport("Purchase\", "crptPurchaseOrder.rpt", True)
                funCopyReport("Purchase\", "RptPOManufacturer.rpt", True)
                funCopyReport("Purchase\", "rptPOReport.rpt", True)

            End If
            ' This is reached only when no script failed.
            Return True
        Catch ex As Exception
            ' After this message the function ends with no Return, so it yields the Boolean
            ' default, False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Same flow as funUpdateVersion6120, with the 6119 script list and a single purchase report
    ''' refresh.
    ''' </summary>
    Private Function funUpdateVersion6119() As Boolean
        Try
            Dim strPath As String = "UpdateLog"
            Dim con As New Collection
            Dim dblVersionNo As Double
            Dim blnRepDone As Boolean
            dblVersionNo = 6119
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone = True Then
                blnRepDone = False
            Else
                blnRepDone = True
            End If
            'Need To Add the script file path that you want to execute in the collection con
            'the collection "con" will contain all the list of scripts which will be executed one by one
            con.Add("Release\6119_KH_1_2752_SP_GetStock_GRN.sql")
            con.Add("Release\6119_KH_2_2752_SP_GetStock_GRN.sql")
            ' The Drop_ files for spSalesInvoiceNew, spBillInvoiceNew and spPurchaseOrderPharamacy
            ' are queued before the files bearing the same names further down. Keep that order
            ' when editing the list.
            con.Add("Release\6119_RAS_2757_Drop_[spSalesInvoiceNew].sql")
            con.Add("Release\6119_RAS_2757_Drop_[spBillInvoiceNew].sql")
            con.Add("Release\6119_RAS_2749_Drop_[spPurchaseOrderPharamacy].sql")

            con.Add("Release\6119_RAS_2757_[spBillInvoiceNew].sql")
            con.Add("Release\6119_RAS_2757_[spSalesInvoiceNew].sql")
            con.Add("Release\6119_RSA_2749_spPurchaseOrderPharamacy.sql")
            con.Add("Release\6119_AK_2638_SecurityScript.sql")
            If blnRepDone = True Then
                'Generate a Message in the log file that update is started
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===============================================================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===============================================================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "Update Date: " & GetServerDateTime.Date & "", dblVersionNo)
                Try
                    funExecuteScriptFile(Application.StartupPath.ToString, con, dblVersionNo)

                Catch ex As Exception
                    'Generate a Message in the log file that an error has occured while trying to update
                    funSaveToFile(Application.StartupPath.ToString & "" & "\" & strPath, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersionNo)
                    'Show the message to user that an error has occured while trying to update
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                con = Nothing
            End If

            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                ' RptPOManufacturer.rpt is refreshed here and again in funUpdateVersion6120.
                funCopyReport("Purchase\", "RptPOManufacturer.rpt", True)

            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Same flow as funUpdateVersion6120, with the 6118 scripts and four report refreshes across
    ''' purchase, movement and inventory folders.
    ''' </summary>
    Private Function funUpdateVersion6118() As Boolean
        Try
            Dim strPath As String = "UpdateLog"
            Dim con As New Collection
            Dim dblVersionNo As Double
            Dim blnRepDone As Boolean
            dblVersionNo = 6118
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone = True Then
                blnRepDone = False
            Else
                blnRepDone = True
            End If
            'Need To Add the script file path that you want to execute in the collection con
            'the collection "con" will contain all the list of scripts which will be executed one by one
            con.Add("Release\6118_NQA_2592_ChangeCaption_RetailPrice.sql")
            con.Add("Release\6118_NQA_2597_MissingUrduScripts.sql")
            con.Add("Release\6118_NQA_2661_ChangeCaption_Payment_Mode.sql")
            con.Add("Release\6118_QA_AddColumn_Script.sql")
            con.Add("Release\6118_RSD_2635_E_25 Control Drug Report.sql")
            con.Add("Release\6118_RSD_2635_Help Form.sql")
            con.Add("Release\6118_RSD_2710_frmControlDrugReport_ToolTip.sql")
            If blnRepDone = True Then
                'Generate a Message in the log file that update is started
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===============================================================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===============================================================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "Update Date: " & GetServerDateTime.Date & "", dblVersionNo)
                Try
                    funExecuteScriptFile(Application.StartupPath.ToString, con, dblVersionNo)

                Catch ex As Exception
                    'Generate a Message in the log file that an error has occured while trying to update
                    funSaveToFile(Application.StartupPath.ToString & "" & "\" & strPath, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersionNo)
                    'Show the message to user that an error has occured while trying to update
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                con = Nothing
            End If

            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                funCopyReport("Purchase\", "crptNewPurchase.rpt", True)
                funCopyReport("Purchase\", "crptPurchase.rpt", True)
                ' The first argument picks the report subfolder. Here the control drug report goes
                ' to Movement Reports while the others go to Purchase and Inventory Reports.
                funCopyReport("Movement Reports\", "rptControlDrug.rpt", True)
                funCopyReport("Inventory Reports\", "crptStr3inch.rpt", True)
            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Same flow as funUpdateVersion6120, with the 6117 scripts and three report refreshes.
    ''' </summary>
    Private Function funUpdateVersion6117() As Boolean
        Try
            Dim strPath As String = "UpdateLog"
            Dim con As New Collection
            Dim dblVersionNo As Double
            Dim blnRepDone As Boolean
            dblVersionNo = 6117
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone = True Then
                blnRepDone = False
            Else
                blnRepDone = True
            End If
            'Need To Add the script file path that you want to execute in the collection con
            'the collection "con" will contain all the list of scripts which will be executed one by one
            con.Add("Release\6117_FA_AlterView_customerOrderandAlteration.sql")
            con.Add("Release\6117_KH_1_SP_GetItemOPBal.sql")
            con.Add("Release\6117_KH_2_SP_GetItemOPBal_MultipleShops.sql")
            con.Add("Release\6117_QA_1_PO_LanguageScript_Updated.sql")
            con.Add("Release\6117_QA_gMsgPOZeroQty.sql")
            con.Add("Release\6117_QA_PO_Aler_Message.sql")
            con.Add("Release\6117_RS_1_2635_Help Form.sql")
            ' Several files share the 2635 ticket part and differ only in the RS_1 or RS_2 prefix,
            ' which sets their order in con.
            con.Add("Release\6117_RS_1_2635_E-25 Control Drug Report.sql")
            con.Add("Release\6117_RS_2_2635_E-25 Control Drug Report Help Language Script.sql")
            con.Add("Release\6117_RS_2_2635_E-25 Control Drug Report Language Script.sql")

            If blnRepDone = True Then
                'Generate a Message in the log file that update is started
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===============================================================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===============================================================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "Update Date: " & GetServerDateTime.Date & "", dblVersionNo)
                Try
                    funExecuteScriptFile(Application.StartupPath.ToString, con, dblVersionNo)

                Catch ex As Exception
                    'Generate a Message in the log file that an error has occured while trying to update
                    funSaveToFile(Application.StartupPath.ToString & "" & "\" & strPath, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersionNo)
                    'Show the message to user that an error has occured while trying to update
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                con = Nothing
            End If

            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then
                ' The same crptStr3inch.rpt file is refreshed under both Inventory Reports and
                ' Movement Reports.
                funCopyReport("Inventory Reports\", "crptStr3inch.rpt", True)
                funCopyReport("Movement Reports\", "crptStr3inch.rpt", True)
                ' This entry is an .rdlc file, unlike the .rpt files refreshed elsewhere, and it
                ' goes into a nested Sales Reports\Sales Invoices folder.
                funCopyReport("Sales Reports\Sales Invoices\", "rptInvoice3Inch.rdlc", True)
            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Same flow as funUpdateVersion6120, with the 6011 scripts and no report refresh.
    ''' </summary>
    Private Function funUpdateVersion6011() As Boolean
        Try
            Dim strPath As String = "UpdateLog"
            Dim con As New Collection
            Dim dblVersionNo As Double
            Dim blnRepDone As Boolean
            dblVersionNo = 6011
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone = True Then
                blnRepDone = False
            Else
                blnRepDone = True
            End If
            'Need To Add the script file path that you want to execute in the collection con
            'the collection "con" will contain all the list of scripts which will be executed one by one
            con.Add("Release\6011_1_spPurchase.sql")
            con.Add("Release\6011_2_tblDefTemplate_AlterCollation.sql")
            con.Add("Release\6011_3_New Fields Added.sql")
            con.Add("Release\6011_4_Update Statements.sql")
            con.Add("Release\6011_5_spSalesInvoiceNew.sql")
            If blnRepDone = True Then
                'Generate a Message in the log file that update is started
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===============================================================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===============================================================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "Update Date: " & GetServerDateTime.Date & "", dblVersionNo)
                Try
                    funExecuteScriptFile(Application.StartupPath.ToString, con, dblVersionNo)

                Catch ex As Exception
                    'Generate a Message in the log file that an error has occured while trying to update
                    funSaveToFile(Application.StartupPath.ToString & "" & "\" & strPath, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersionNo)
                    'Show the message to user that an error has occured while trying to update
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                con = Nothing
            End If

            ' No report files are listed for this version, so this check has no effect.
            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then


            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Same flow as funUpdateVersion6120, with the 6012 scripts and no report refresh.
    ''' </summary>
    Private Function funUpdateVersion6012() As Boolean
        Try
            Dim strPath As String = "UpdateLog"
            Dim con As New Collection
            Dim dblVersionNo As Double
            Dim blnRepDone As Boolean
            dblVersionNo = 6012
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone = True Then
                blnRepDone = False
            Else
                blnRepDone = True
            End If
            'Need To Add the script file path that you want to execute in the collection con
            'the collection "con" will contain all the list of scripts which will be executed one by one
            con.Add("Release\6012_1_AccessKeysScript.sql")
            con.Add("Release\6012_2_RegisterNewClient_Security_Script.sql")
            con.Add("Release\6012_3_AddCol_Toolbar.sql")
            ' RenameTables is queued last, so the scripts ahead of it run before any table is
            ' renamed.
            con.Add("Release\6012_4_RenameTables.sql")
            If blnRepDone = True Then
                'Generate a Message in the log file that update is started
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===============================================================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===============================================================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "Update Date: " & GetServerDateTime.Date & "", dblVersionNo)
                Try
                    funExecuteScriptFile(Application.StartupPath.ToString, con, dblVersionNo)

                Catch ex As Exception
                    'Generate a Message in the log file that an error has occured while trying to update
                    funSaveToFile(Application.StartupPath.ToString & "" & "\" & strPath, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersionNo)
                    'Show the message to user that an error has occured while trying to update
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                con = Nothing
            End If

            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then


            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Same flow as funUpdateVersion6120, with a single 6013 script and no report refresh.
    ''' </summary>
    Private Function funUpdateVersion6013() As Boolean
        Try
            Dim strPath As String = "UpdateLog"
            Dim con As New Collection
            Dim dblVersionNo As Double
            Dim blnRepDone As Boolean
            dblVersionNo = 6013
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone = True Then
                blnRepDone = False
            Else
                blnRepDone = True
            End If
            'Need To Add the script file path that you want to execute in the collection con
            'the collection "con" will contain all the list of scripts which will be executed one by one
            con.Add("Release\6013_1_Replace with DiscountType IDs.sql")

            If blnRepDone = True Then
                'Generate a Message in the log file that update is started
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===============================================================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===============================================================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "Update Date: " & GetServerDateTime.Date & "", dblVersionNo)
                Try
                    funExecuteScriptFile(Application.StartupPath.ToString, con, dblVersionNo)

                Catch ex As Exception
                    'Generate a Message in the log file that an error has occured while trying to update
                    funSaveToFile(Application.StartupPath.ToString & "" & "\" & strPath, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersionNo)
                    'Show the message to user that an error has occured while trying to update
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                con = Nothing
            End If

            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then


            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Same flow as funUpdateVersion6120, but the 6014 list is empty.
    ''' </summary>
    Private Function funUpdateVersion6014() As Boolean
        Try
            Dim strPath As String = "UpdateLog"
            Dim con As New Collection
            Dim dblVersionNo As Double
            Dim blnRepDone As Boolean
            dblVersionNo = 6014
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone = True Then
                blnRepDone = False
            Else
                blnRepDone = True
            End If
            'Need To Add the script file path that you want to execute in the collection con
            'the collection "con" will contain all the list of scripts which will be executed one by one

            If blnRepDone = True Then
                'Generate a Message in the log file that update is started
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===============================================================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===============================================================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "Update Date: " & GetServerDateTime.Date & "", dblVersionNo)
                Try
                    ' con is empty here because no script was added. The banner is still written
                    ' and funExecuteScriptFile is still called with the empty collection.
                    funExecuteScriptFile(Application.StartupPath.ToString, con, dblVersionNo)

                Catch ex As Exception
                    'Generate a Message in the log file that an error has occured while trying to update
                    funSaveToFile(Application.StartupPath.ToString & "" & "\" & strPath, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersionNo)
                    'Show the message to user that an error has occured while trying to update
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                con = Nothing
            End If

            ' No report files are listed for this version, so this check has no effect.
            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then

            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Same flow as funUpdateVersion6120, with ten 6015 scripts and no report refresh.
    ''' </summary>
    Private Function funUpdateVersion6015() As Boolean
        Try
            Dim strPath As String = "UpdateLog"
            Dim con As New Collection
            Dim dblVersionNo As Double
            Dim blnRepDone As Boolean
            dblVersionNo = 6015
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone = True Then
                blnRepDone = False
            Else
                blnRepDone = True
            End If
            'Need To Add the script file path that you want to execute in the collection con
            'the collection "con" will contain all the list of scripts which will be executed one by one
            con.Add("Release\6015_1_Add RCMS Keys.sql")
            con.Add("Release\6015_2_cboTableCollection.sql")
            con.Add("Release\6015_3_Employee Attendence_Security_Script.sql")
            con.Add("Release\6015_4_Employee Attendence Report_Security_Script.sql")
            con.Add("Release\6015_5_sp_Stock.sql")
            con.Add("Release\6015_6_AlterTableShop&Customerbased.sql")
            con.Add("Release\6015_7_CustomerAndShopBasedPricers_SecurityScript.sql")
            con.Add("Release\6015_8_SyncImages_SecurityScript.sql")
            con.Add("Release\6015_9_RegisterNewClient_Security_Script.sql")
            ' Position in con, set by these Add calls, places 6015_10 after 6015_9. A plain text
            ' sort of the names would put it right after 6015_1.
            con.Add("Release\6015_10_CustomerTypeBasedPricesChangeFormLabel.sql")


            If blnRepDone = True Then
                'Generate a Message in the log file that update is started
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===============================================================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===================  " & dblVersionNo & " =============================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "===============================================================", dblVersionNo)
                funSaveToFile(Application.StartupPath.ToString & "\" & strPath, "Update Date: " & GetServerDateTime.Date & "", dblVersionNo)
                Try
                    funExecuteScriptFile(Application.StartupPath.ToString, con, dblVersionNo)

                Catch ex As Exception
                    'Generate a Message in the log file that an error has occured while trying to update
                    funSaveToFile(Application.StartupPath.ToString & "" & "\" & strPath, GetMessageString("gMsgErrVerUpdate") & Err.Description, dblVersionNo)
                    'Show the message to user that an error has occured while trying to update
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False
                End Try
                con = Nothing
            End If

            ' No report files are listed for this version, so this check has no effect.
            If System.IO.Directory.Exists(Application.StartupPath & "\Release") Then


            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
End Module
