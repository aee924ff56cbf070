' Applies database release 6097 in one pass: it fills an ordered Collection of SQL script paths
' under the Release folder, hands the whole list to UtilityDAL.funExecuteScriptFile with the
' version number, then copies report layouts into place. Scripts run and the log is written only
' when ShowExecLogs is True, which depends on the publisher and replication checks on frmLogin.
' The report copy runs either way. Going by their names, tables are created before the procedures
' that use them, and each procedure is dropped before it is created again.
Imports System.IO
Imports DAL
Partial Module ModVersionScripts
    ''' <summary>
    ''' Applies release 6097. It runs the listed SQL scripts, logs to UpdateLog in the startup
    ''' folder, then copies the report layouts. It returns True once the copy step is past, and
    ''' False after a failed script. If an error is raised outside the script run, the message is
    ''' shown and it returns the Boolean default, False.
    ''' </summary>
    Private Function funUpdateVersion6097() As Boolean


        Try
            Dim LogFileName As String = "UpdateLog"
            Dim FileNames As New Collection
            Dim VersionNo As Double = 6097
            Dim ShowExecLogs As Boolean
            ' ShowExecLogs is False only when this server is not a publisher and replication is
            ' reported done; then no script runs and no log line is written. Because And does not
            ' short-circuit, IsReplicationDone is called even when IsPublisher returns True.
            If frmLogin.IsPublisher(".") = False And frmLogin.IsReplicationDone() Then
                ShowExecLogs = False
            Else
                ShowExecLogs = True
            End If

            ' A Collection keeps the order of its Add calls, and the entries follow their numeric
            ' prefixes, so by name the table scripts 1 to 4 come before the procedure drops and
            ' creates 5 to 8.
            FileNames.Add("Release\6097_1_H_1680_Create_tblShopStockAudit.sql")

            FileNames.Add("Release\6097_2_H_1680_Create_tblWarehouseTransfer.sql")

            FileNames.Add("Release\6097_3_H_1680_Create_tblShopStockAuditDetail.sql")

            FileNames.Add("Release\6097_4_H_1680_Create_tblWarehouseTransferDetail.sql")

            FileNames.Add("Release\6097_5_H_1680_Drop_spShopStockAudit.sql")

            FileNames.Add("Release\6097_6_H_1680_Drop_spWarehouseTransfer.sql")

            FileNames.Add("Release\6097_7_H_1680_Create_spShopStockAudit.sql")

            FileNames.Add("Release\6097_8_H_1680_Create_spWarehouseTransfer.sql")

            FileNames.Add("Release\6097_9_H_1680_Message_Script.sql")

            FileNames.Add("Release\6097_10_H_1680_Add_RCMS_Keys.sql")

            FileNames.Add("Release\6097_11_H_1680_ShopStockAudit_Security_Script.sql")

            FileNames.Add("Release\6097_12_H_1680_ShopStockAudit_Language_Script.sql")

            FileNames.Add("Release\6097_13_H_1680_ShopStockAudit_Menu_Script.sql")

            FileNames.Add("Release\6097_14_H_1680_WarehouseTransfer_Security_Script.sql")

            FileNames.Add("Release\6097_15_H_1680_WarehouseTransfer_Language_Script.sql")

            FileNames.Add("Release\6097_16_H_1680_WarehouseTransfer_Menu_Script.sql")

            FileNames.Add("Release\6097_17_H_1802_G-02 Product Retail Price_Lang-Script.sql")

            FileNames.Add("Release\6097_18_H_1848_C-61 Sales Analysis_Lang_Scipt.sql")

            FileNames.Add("Release\6097_19_N_1804_Message_Script.sql")

            FileNames.Add("Release\6097_20_Q_Cash_CreditCard_Script.sql")

            FileNames.Add("Release\6097_21_Q_LockScreen_Tooltip_For_Whole_Application.sql")

            FileNames.Add("Release\6097_22_Q_AssemblyCreation_MessageScript.sql")

            FileNames.Add("Release\6097_23_Q_GrnAndPo_ToolTip_Script.sql")

            FileNames.Add("Release\6097_24_H_1797_Drop_tblTempPurchase.sql")

            ' By name, scripts 25 to 28 drop each invoice procedure and then create it again, so
            ' each drop has to stay ahead of its create.
            FileNames.Add("Release\6097_25_Q_1902_Drop_SpBillInvoiceNew_Script.sql")

            FileNames.Add("Release\6097_26_Q_1902_spBillInvoiceNew.sql")

            FileNames.Add("Release\6097_27_Q_1902_Drop_spSalesInvoiceNew_Script.sql")

            FileNames.Add("Release\6097_28_Q_1902_spSalesInvoiceNew.sql")


            If ShowExecLogs Then
                ' Every log line goes to the same UpdateLog file in the startup folder and is
                ' tagged with VersionNo; the banner marks where this release begins in that file.
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & LogFileName, "===============================================================", VersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & LogFileName, "===================  " & VersionNo & " =============================", VersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & LogFileName, "===============================================================", VersionNo)
                ' The date comes from the database server through CBOCollectionDAL rather than
                ' from the local clock, and only its date part is written.
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & LogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", VersionNo)
                ' A failing script is logged with the error text and shown to the user, and the
                ' function returns False.
                Try

                    ' The whole list goes over in one call, with the startup path as the base
                    ' folder and each entry beginning with Release\.
                    UtilityDAL.funExecuteScriptFile(Application.StartupPath.ToString(), FileNames, VersionNo)

                Catch ex As Exception
                    ' Entering a Catch block sets the VB Err object to the caught exception, so
                    ' Err.Description here is that script error's message.
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString & "\" & LogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, VersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                    Return False

                End Try
                FileNames = Nothing
            End If
            ' The copy is gated only on the Release folder existing, not on ShowExecLogs, so
            ' machines that skipped the scripts still receive the layouts.
            If Directory.Exists(System.Windows.Forms.Application.StartupPath & "\" & "Release") Then
                funCopyReport("Purchase", "\crptPurchase.rpt", True)
                funCopyReport("Purchase", "\crptPurchase.rpt", True)
                funCopyReport("Shop Activiites", "\crptShopStockAudit.rpt", True)
                funCopyReport("Shop Activiites", "\crptWarehouseTransfer.rpt", True)
                ' Each call names a subfolder and a file name that begins with a backslash, and
                ' the same True flag is passed for every layout.
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchNP.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchWithPriceQty.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchWithPriceQtyNP.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5Inch.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchNP.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchNPWithDisc.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchWithDisc.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4NP.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4NPWithDisc.rdlc", True)
                funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4WithDisc.rdlc", True)
            End If
            ' This line is also reached when ShowExecLogs was False, so True does not mean that
            ' any script ran.
            Return True
        Catch ex As Exception
            ' This catch covers errors from the replication checks, the log writes and the report
            ' copies.
            ShowErrorMessage(ex.Message)
        End Try
    End Function
End Module
