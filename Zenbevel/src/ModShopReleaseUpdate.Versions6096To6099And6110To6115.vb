' Applies a series of numbered shop release updates, one private function per release, and each
' follows the same sequence. It builds a list of SQL script paths, writes a banner to the update
' log, hands the list to the shop-release script executor, then copies report files or DLLs if a
' Release folder sits beside the application. Script names are relative strings such as
' "Release\6097_1_...sql". They go to UtilityDAL.funExecuteScriptFile_ForShopRelease together with
' Application.StartupPath and the release number. The functions share no module-level state; their
' only common effects are the UpdateLog file, the database the scripts act on, and the copied
' files. No function calls another, so the order of releases is up to the caller, and the module
' lists them out of numeric order.
Imports DAL
Imports System.IO
Partial Module ModShopReleaseUpdate

#Region "Release 6096"
    ''' <summary>
    ''' Returns True once logging, script execution and copying are done, even when the script step
    ''' fails, because that failure is caught inside. It returns False, the Boolean default, only
    ''' when an exception reaches the outer Catch, for example if GetServerDateTime throws while the
    ''' banner is being written.
    ''' </summary>
    Private Function funUpdateVersion6096() As Boolean
        ' The outer Try covers the whole release, so an exception outside the script call, such as
        ' a failing copy, skips every remaining step and shows ex.Message instead.
        Try

            ' The log is the file named UpdateLog directly in the startup folder, with no
            ' extension added here, and every release appends to this same file through
            ' funSaveToFile.
            Dim strLogFileName As String = "UpdateLog"
            ' Holds the relative script paths for this release; none are added for 6096, so the
            ' executor receives an empty collection.
            Dim objComColl As New Collection
            ' The release number goes into the banner text and is passed to every funSaveToFile
            ' call and to the executor; for 6096 the second banner line reads "===================
            ' 6096 =============================".
            Dim lngVersionNo As Double = 6096

            ' Set to True and never changed, so the logging and execution block below always runs.
            Dim blnExecutionStatus As Boolean = True


            If blnExecutionStatus = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===============================================================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===================  " & lngVersionNo & " =============================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===============================================================", lngVersionNo)
                ' Only the date part of the GetServerDateTime value is written, so two runs on the
                ' same day log identical dates and the time of each run is not recorded.
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", lngVersionNo)
                '=========Create Objects and Add into  Script file list=========================
                Try
                    ' Called even when the collection is empty, as it is for this release, so the
                    ' executor is reached on every update.
                    UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString(), objComColl, lngVersionNo)
                Catch ex As Exception
                    ' Inside a Catch, Visual Basic fills Err from the caught exception, so the log
                    ' line is the gMsgErrVerUpdate text followed by that exception's description.
                    ' After the message box, control carries on to the copy step.
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, lngVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))

                End Try
                ' Drops the reference once the list has been handed off; the collection is not
                ' read again in this function.
                objComColl = Nothing
            End If
            ' Copying depends only on the Release folder beside the executable, while script
            ' execution above runs whether or not that folder exists.
            If (System.IO.Directory.Exists(Application.StartupPath & "\Release")) = True Then

                ' Each funCopyReport call passes a report folder name, then a file name with a
                ' leading backslash, and the same third argument, True. The folder strings must
                ' match across releases, as "Shop Activiites" does here and in 6097.
                Call funCopyReport("Purchase", "\crptPurchase.rpt", True)
                Call funCopyReport("Shop Activiites", "\crptAdvanceOrder.rpt", True)
                Call funCopyReport("Shop Activiites", "\crptDispatchOrder.rpt", True)
                ' The DLL path carries the release number as a subfolder, so 6096 and 6114 each
                ' name their own LsUserControls.dll.
                Call funCopydLL("LSUserControl\6096\LsUserControls.dll")
            End If
            funUpdateVersion6096 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    'Release-6096,Development from 14-Apr 09 To 21-Apr 09

#End Region
#Region "Release-6097,Development from 21-Apr-09 To 06-May 09"
    ''' <summary>
    ''' Same sequence as 6096, but thirteen SQL scripts are queued and a larger set of reports is
    ''' copied.
    ''' </summary>
    Private Function funUpdateVersion6097() As Boolean
        Try

            Dim strLogFileName As String = "UpdateLog"
            Dim objComColl As New Collection
            Dim lngVersionNo As Double = 6097
            Dim blnExecutionStatus As Boolean = True
            'Only For Shop Release Start-----
            objComColl.Add("Release\6097_1_H_1680_Create_tblShopStockAudit.sql")
            ' A Collection keeps insertion order, and the four table scripts for stock audit,
            ' warehouse transfer and their detail tables are queued before the procedure scripts
            ' that follow.
            objComColl.Add("Release\6097_2_H_1680_Create_tblWarehouseTransfer.sql")
            objComColl.Add("Release\6097_3_H_1680_Create_tblShopStockAuditDetail.sql")
            objComColl.Add("Release\6097_4_H_1680_Create_tblWarehouseTransferDetail.sql")
            ' The Drop_ scripts for spShopStockAudit and spWarehouseTransfer are queued ahead of
            ' the Create_ scripts with the same names, so reordering these lines would change that
            ' sequence.
            objComColl.Add("Release\6097_5_H_1680_Drop_spShopStockAudit.sql")
            objComColl.Add("Release\6097_6_H_1680_Drop_spWarehouseTransfer.sql")
            objComColl.Add("Release\6097_7_H_1680_Create_spShopStockAudit.sql")
            objComColl.Add("Release\6097_8_H_1680_Create_spWarehouseTransfer.sql")
            '-----24_H_1797
            objComColl.Add("Release\6097_24_H_1797_Drop_tblTempPurchase.sql")
            ''Only For Shop Release End-----
            objComColl.Add("Release\6097_25_Q_1902_Drop_SpBillInvoiceNew_Script.sql")
            ' The Q_1902 entries alternate drop and create, first for spBillInvoiceNew and then
            ' for spSalesInvoiceNew, so moving one line would split a pair.
            objComColl.Add("Release\6097_26_Q_1902_spBillInvoiceNew.sql")
            objComColl.Add("Release\6097_27_Q_1902_Drop_spSalesInvoiceNew_Script.sql")
            objComColl.Add("Release\6097_28_Q_1902_spSalesInvoiceNew.sql")

            If blnExecutionStatus = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===============================================================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===================  " & lngVersionNo & " =============================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===============================================================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", lngVersionNo)
                '=========Create Objects and Add into  Script file list=========================
                Try
                    ' All thirteen entries go to the executor in one call. If it throws, the Catch
                    ' writes one error line for the release as a whole, with no record here of
                    ' which script was reached.
                    UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString(), objComColl, lngVersionNo)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, lngVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))

                End Try
                objComColl = Nothing
            End If
            If (System.IO.Directory.Exists(Application.StartupPath & "\Release")) = True Then
                'Only For Shop Release Start----
                Call funCopyReport("Purchase", "\crptPurchase.rpt", True)

                Call funCopyReport("Purchase", "\crptPurchase.rpt", True)
                ' The two new shop reports are copied into the same Shop Activiites folder that
                ' 6096 uses.
                Call funCopyReport("Shop Activiites", "\crptShopStockAudit.rpt", True)
                Call funCopyReport("Shop Activiites", "\crptWarehouseTransfer.rpt", True)
                ' Twelve rdlc invoice layouts go to Sales Reports\Sales Invoices: 3-inch, 5-inch
                ' and A4 variants, each alongside an NP counterpart.
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchNP.rdlc", True)
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchWithPriceQty.rdlc", True)
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchWithPriceQtyNP.rdlc", True)
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5Inch.rdlc", True)
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchNP.rdlc", True)
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchNPWithDisc.rdlc", True)
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchWithDisc.rdlc", True)
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4.rdlc", True)
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4NP.rdlc", True)
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4NPWithDisc.rdlc", True)
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4WithDisc.rdlc", True)
                'Only For Shop Release End----

            End If
            ' Reached only after every copy call returns normally.
            funUpdateVersion6097 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region
#Region "Release-6098,Development from 06-May-09 To 02-Jun-09,Last posted on 02-Jun-09"
    ''' <summary>
    ''' Writes the 6098 banner and runs the executor with an empty script list; the Release folder
    ''' check remains but does nothing.
    ''' </summary>
    Private Function funUpdateVersion6098() As Boolean
        Try

            Dim strLogFileName As String = "UpdateLog"
            Dim objComColl As New Collection
            Dim lngVersionNo As Double = 6098

            Dim blnExecutionStatus As Boolean = True


            If blnExecutionStatus = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===============================================================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===================  " & lngVersionNo & " =============================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===============================================================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", lngVersionNo)
                '=========Create Objects and Add into  Script file list=========================
                Try
                    UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString(), objComColl, lngVersionNo)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, lngVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))

                End Try
                objComColl = Nothing
            End If
            ' The folder test has an empty body, so 6098 copies no files even when the Release
            ' folder exists.
            If (System.IO.Directory.Exists(Application.StartupPath & "\Release")) = True Then
                'Do Nothing register on registration
            End If
            funUpdateVersion6098 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    'Release-6098,Development from 06-May-09 To 02-Jun-09,Last posted on 02-Jun-09

#End Region
    'For Shop Release 
#Region "Release 6099,Development from  02-Jun-09 To 21-Jun-09,Last posted on 21-Jun-09"
    ''' <summary>
    ''' Runs no scripts. When the Release folder exists, it copies again eight of the twelve invoice
    ''' layouts first copied in 6097, the 3-inch and 5-inch ones, and leaves the A4 files alone.
    ''' </summary>
    Private Function funUpdateVersion6099() As Boolean
        Try

            Dim strLogFileName As String = "UpdateLog"
            Dim objComColl As New Collection
            Dim lngVersionNo As Double = 6099

            Dim blnExecutionStatus As Boolean = True


            If blnExecutionStatus = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===============================================================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===================  " & lngVersionNo & " =============================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===============================================================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", lngVersionNo)
                '=========Create Objects and Add into  Script file list=========================
                Try
                    ' With nothing added to objComColl, this call receives an empty collection,
                    ' just as in 6096 and 6098.
                    UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString(), objComColl, lngVersionNo)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, lngVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))

                End Try
                objComColl = Nothing
            End If
            If (System.IO.Directory.Exists(Application.StartupPath & "\Release")) = True Then
                ' The folder string and file names match those in 6097 exactly, so both releases
                ' copy the same report files.
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchNP.rdlc", True)
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchWithPriceQty.rdlc", True)
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchWithPriceQtyNP.rdlc", True)
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5Inch.rdlc", True)
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchNP.rdlc", True)
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchNPWithDisc.rdlc", True)
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5InchWithDisc.rdlc", True)
            End If
            funUpdateVersion6099 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    'Release-6099,Development from  02-Jun-09 To 21-Jun-09,Last posted on 21-Jun-09

#End Region

#Region "Release 6115,Development from  05-Nov-09 To 10-Nov-09,Last posted on 10-Nov-09"
    ''' <summary>
    ''' The highest release in the 6110 to 6115 group, placed first in it; it queues two scripts and
    ''' copies one Purchase report.
    ''' </summary>
    Private Function funUpdateVersion6115() As Boolean
        Try

            Dim strLogFileName As String = "UpdateLog"
            Dim objComColl As New Collection
            Dim lngVersionNo As Double = 6115

            Dim blnExecutionStatus As Boolean = True

            'BugId=4721_4829=============================================
            objComColl.Add("Release\6115_5_Q_SP_Get_Item_MultipleShops.sql")
            objComColl.Add("Release\6115_6_Q_SP_Get_Item_MultipleShops.sql")
            If blnExecutionStatus = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===============================================================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===================  " & lngVersionNo & " =============================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===============================================================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", lngVersionNo)
                '=========Create Objects and Add into  Script file list=========================
                Try
                    ' The two SP_Get_Item_MultipleShops scripts go to the executor in one call,
                    ' and a failure is logged once for the release.
                    UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString(), objComColl, lngVersionNo)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, lngVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))

                End Try
                objComColl = Nothing
            End If
            If (System.IO.Directory.Exists(Application.StartupPath & "\Release")) = True Then

                ' crptNewPurchase.rpt is a different file name from the crptPurchaseNew.rpt copied
                ' by 6111 and 6113.
                Call funCopyReport("Purchase", "\crptNewPurchase.rpt", True)
            End If
            funUpdateVersion6115 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    'Release-6115,Development from  05-Nov-09 To 10-Nov-09,Last posted on 10-Nov-09

#End Region

#Region "Release-6114,Development from  29-Oct-09 To 04-Nov-09,Last posted on 04-Nov-09"
    ''' <summary>
    ''' Runs no scripts; its only file work is copying the LsUserControls.dll kept under the 6114
    ''' subfolder.
    ''' </summary>
    Private Function funUpdateVersion6114() As Boolean
        Try

            Dim strLogFileName As String = "UpdateLog"
            Dim objComColl As New Collection
            Dim lngVersionNo As Double = 6114

            Dim blnExecutionStatus As Boolean = True


            If blnExecutionStatus = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===============================================================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===================  " & lngVersionNo & " =============================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===============================================================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", lngVersionNo)
                '=========Create Objects and Add into  Script file list=========================
                Try
                    UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString(), objComColl, lngVersionNo)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, lngVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))

                End Try
                objComColl = Nothing
            End If
            If (System.IO.Directory.Exists(Application.StartupPath & "\Release")) = True Then
                ' Same file name as the 6096 copy but taken from the LSUserControl\6114 subfolder.
                Call funCopydLL("LSUserControl\6114\LsUserControls.dll")
            End If
            funUpdateVersion6114 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    'Release-6114,Development from  29-Oct-09 To 04-Nov-09,Last posted on 04-Nov-09

#End Region

#Region "Release-6113,Development from  22-Apr-09 To 21-Jun-09,Last posted on 21-Jun-09"
    ''' <summary>
    ''' Runs no scripts and copies crptPurchaseNew.rpt to the Purchase folder, a report 6111 also
    ''' copies.
    ''' </summary>
    Private Function funUpdateVersion6113() As Boolean
        Try

            Dim strLogFileName As String = "UpdateLog"
            Dim objComColl As New Collection
            Dim lngVersionNo As Double = 6113

            Dim blnExecutionStatus As Boolean = True


            If blnExecutionStatus = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===============================================================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===================  " & lngVersionNo & " =============================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===============================================================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", lngVersionNo)
                '=========Create Objects and Add into  Script file list=========================
                Try
                    UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString(), objComColl, lngVersionNo)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, lngVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))

                End Try
                objComColl = Nothing
            End If
            If (System.IO.Directory.Exists(Application.StartupPath & "\Release")) = True Then
                ' The only copy for this release; if it throws, the outer Catch runs and the
                ' function returns False.
                Call funCopyReport("Purchase", "\crptPurchaseNew.rpt", True)

            End If
            funUpdateVersion6113 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region
#Region "Release-6112,Development from  25-Aug-09 To 02-Sep-09"
    ''' <summary>
    ''' Queues a drop script and then a create script for the Sp_PoIntransit procedure, and copies
    ''' rptPOReport.rpt to the Purchase folder.
    ''' </summary>
    Private Function funUpdateVersion6112() As Boolean
        Try

            Dim strLogFileName As String = "UpdateLog"
            Dim objComColl As New Collection
            Dim lngVersionNo As Double = 6112

            '===============
            objComColl.Add("Release\6112_8_Q_2368_1_Drop_Procedure_Script.sql")
            ' Queued straight after the drop script, which keeps the drop-then-create order within
            ' this release.
            objComColl.Add("Release\6112_9_Q_2368_2_Create_Sp_PoIntransit_Script.sql")

            ' Declared after the list is built, unlike most releases here. This has no effect,
            ' because the flag is only read in the test below.
            Dim blnExecutionStatus As Boolean = True

            If blnExecutionStatus = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===============================================================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===================  " & lngVersionNo & " =============================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===============================================================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", lngVersionNo)
                '=========Create Objects and Add into  Script file list=========================
                Try
                    UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString(), objComColl, lngVersionNo)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, lngVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))

                End Try
                objComColl = Nothing
            End If
            If (System.IO.Directory.Exists(Application.StartupPath & "\Release")) = True Then
                ' rptPOReport.rpt is copied to the same Purchase folder by 6111 as well.
                Call funCopyReport("Purchase", "\rptPOReport.rpt", True)

            End If
            funUpdateVersion6112 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region

#Region "Release-6111,Development from  02-Sep-09 To 10-Jun-09"
    ''' <summary>
    ''' Queues the drop and create scripts for spPuchaseOrder, then copies two Purchase reports.
    ''' </summary>
    Private Function funUpdateVersion6111() As Boolean
        Try

            Dim strLogFileName As String = "UpdateLog"
            Dim objComColl As New Collection
            Dim lngVersionNo As Double = 6111

            ' Queued first, so the Collection hands the drop script to the executor before the
            ' CreateProc script on the next line.
            objComColl.Add("Release\6111_1_2450_1_T_DropProc_spPuchaseOrder.sql")
            objComColl.Add("Release\6111_2_2450_2_T_CreateProc_spPuchaseOrder.sql")

            Dim blnExecutionStatus As Boolean = True

            If blnExecutionStatus = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===============================================================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===================  " & lngVersionNo & " =============================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===============================================================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", lngVersionNo)
                '=========Create Objects and Add into  Script file list=========================
                Try
                    UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString(), objComColl, lngVersionNo)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, lngVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))

                End Try
                objComColl = Nothing
            End If
            If (System.IO.Directory.Exists(Application.StartupPath & "\Release")) = True Then
                '======BugId=2710==============
                Call funCopyReport("Purchase", "\crptPurchaseNew.rpt", True)
                ' Together with the line above, these are the two reports that 6113 and 6112 each
                ' copy on their own.
                Call funCopyReport("Purchase", "\rptPOReport.rpt", True)
                '======BugId=2710==========End=====
            End If
            funUpdateVersion6111 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region

#Region "Release-6110,Development from  13-Jul-09 To 31-Jul-09"
    ''' <summary>
    ''' Runs no scripts and copies three Janus DLLs when the Release folder exists.
    ''' </summary>
    Private Function funUpdateVersion6110() As Boolean
        Try

            Dim strLogFileName As String = "UpdateLog"
            Dim objComColl As New Collection
            Dim lngVersionNo As Double = 6110

            Dim blnExecutionStatus As Boolean = True


            If blnExecutionStatus = True Then
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===============================================================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===================  " & lngVersionNo & " =============================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "===============================================================", lngVersionNo)
                UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, "Update Date: " & CBOCollectionDAL.GetServerDateTime.Date & "", lngVersionNo)
                '=========Create Objects and Add into  Script file list=========================
                Try
                    UtilityDAL.funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString(), objComColl, lngVersionNo)
                Catch ex As Exception
                    UtilityDAL.funSaveToFile(Application.StartupPath.ToString() & "\" & strLogFileName, GetMessageString("gMsgErrVerUpdate") & Err.Description, lngVersionNo)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))

                End Try
                objComColl = Nothing
            End If
            If (System.IO.Directory.Exists(Application.StartupPath & "\Release")) = True Then
                ' These are bare file names with no release subfolder, unlike the
                ' LsUserControls.dll paths. Leaving out the Call keyword changes nothing: any
                ' return value is discarded here, just as in the other copy calls.
                funCopydLL("Janus.Windows.GridEX.v3.dll")
                funCopydLL("Janus.Windows.Common.v3.dll")
                funCopydLL("Janus.Data.v3.dll")


            End If
            ' Reached after all three copies. A copy that throws skips the rest and sends control
            ' to the outer Catch, which leaves the result False.
            funUpdateVersion6110 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region

End Module
