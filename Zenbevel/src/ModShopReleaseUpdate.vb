' Brings a shop installation's database and report files up to the current release by running
' numbered update steps, oldest first. funShopVersionUpdate shows a progress bar and calls each
' funUpdateVersionNNNN step in turn, stopping at the first one that returns False. Each step
' writes a header to an update log in the startup folder and hands its list of SQL script paths
' under Release\ to funExecuteScriptFile_ForShopRelease. When a Release folder exists, the step
' then calls funCopyReport for each report it ships. funCopyReport moves the installed report into
' OldReports and then copies the new one from Release into Reports.
Imports DAL.UtilityDAL
Imports DAL.CBOCollectionDAL
Imports System.Windows.Forms.Application
Imports System.Data.SqlClient
Imports Model.CBOUtilityModule
Imports Model.CBOSystemModule
Imports Model.CBONonTradeModule
Imports System.Drawing.Printing
Imports System.IO
Imports System.Windows.Forms

Partial Module ModShopReleaseUpdate


    ''' <summary>
    ''' Returns True when every step returns True, and False when a step returns False. All steps
    ''' share the startup folder: its log files, its Release folder, and the Reports and OldReports
    ''' trees. The steps must keep ascending version order because later steps may overwrite the
    ''' same report files or database objects that earlier ones installed.
    ''' </summary>
    Public Function funShopVersionUpdate() As Boolean
        Try
            ShowProgressBar("Updating Shop Release", Nothing)
            ' Pumps the message queue so the progress bar can paint before the long run of
            ' database scripts holds the UI thread.
            Application.DoEvents()
            ' Assumes success up front; each failing step below sets the result back to False
            ' before jumping to TheEnd.
            funShopVersionUpdate = True
            Try
                ' Any error while writing the registry path is discarded, so the database and
                ' report updates still run.
                Call WritePathInRegistry()
            Catch ex As Exception

            End Try


            ' Every block below follows the same pattern. A step that returns False sets the
            ' result to False and jumps to TheEnd, skipping all later steps and the success
            ' message. The Finally block still closes the progress bar.
            If Not funUpdateVersion6011() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6012() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6013() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6014() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6015() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6016() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6017() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6018() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6019() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6020() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6021() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6022() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6023() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6024() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6025() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6026() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6027() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6028() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6029() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6030() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6031() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6032() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6033() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6034() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6035() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6036() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6037() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6038() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6039() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6040() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6041() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6042() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6043() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6044() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6045() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6046() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            ' Version numbers are not consecutive. After 6046 the sequence goes to 6050, and later
            ' from 6052 to 6060, 6063 to 6070, 6076 to 6080, 6083 to 6090 and 6115 to 6117. Only
            ' the functions named here are run.
            If Not funUpdateVersion6050() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6051() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6052() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6060() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6061() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6062() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6063() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6070() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6071() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6072() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6073() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6074() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6075() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6076() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6080() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6081() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6082() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6083() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If

            If Not funUpdateVersion6090() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6091() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6092() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6093() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6094() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6095() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6096() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6097() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6098() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6099() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6100() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6101() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6102() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6103() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6104() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6105() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6106() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6107() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6108() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6109() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6110() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6111() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6112() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6113() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6114() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6115() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6117() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6118() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6119() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            If Not funUpdateVersion6120() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            ' Last step in the chain. A new release step must be added after this one so that it
            ' runs once everything before it has been applied.
            If Not funUpdateVersion6121() Then
                funShopVersionUpdate = False
                GoTo TheEnd
            End If
            ' Closes the progress bar before the success message, so the bar is not left showing
            ' behind the modal dialog.
            EndProgressBar(Nothing)
            ShowInformationMessage(GetMessageString("gMsgSuccessfullyCompleted"))

        Catch ex As Exception
            ' An unexpected exception is only shown to the user. The function result keeps the
            ' value it was last given, which is True if no step had failed yet.
            ShowErrorMessage(ex.Message)
        Finally
            ' Runs on normal completion, on an exception, and on a GoTo TheEnd out of the Try
            ' block. On the success path the bar is closed twice, once above and once here.
            EndProgressBar(Nothing)
        End Try
' Jump target for a failed step; control reaches here after the Finally block has run.
TheEnd:
    End Function


    ''' <summary>
    ''' Installs one report file from the Release tree into the Reports tree, first keeping the
    ''' installed copy under OldReports. strFolderName must end with a backslash, because it is
    ''' joined directly to strFileName. Returns True only when the release file exists and the copy
    ''' succeeds. It returns False when the release file is absent or any file operation throws.
    ''' </summary>
    Private Function funCopyReport(ByVal strFolderName As String, _
                                   ByVal strFileName As String, _
                                   Optional ByVal blnisNew As Boolean = False) As Boolean

        Try
            Dim strReportPath As String
            ' Normalises the startup folder so that it always ends in exactly one backslash. If
            ' StartupPath is App, the base becomes App\. If it is already App\, it is used
            ' unchanged.
            If Microsoft.VisualBasic.Strings.Right(Application.StartupPath, 1) = "\" Then
                strReportPath = Application.StartupPath
            Else
                strReportPath = Application.StartupPath + "\"

            End If

            ' Creates the destination folder, for example App\Reports\Purchase\, even when the
            ' release file turns out to be missing, so the folder can exist without the report.
            If Not System.IO.Directory.Exists(strReportPath + "Reports\" & strFolderName) Then
                System.IO.Directory.CreateDirectory(strReportPath + "Reports\" & strFolderName)
            End If

            ' For folder Purchase\ and file rptPOReport.rpt, the paths are
            ' App\Release\Purchase\rptPOReport.rpt (source), App\Reports\Purchase\rptPOReport.rpt
            ' (installed) and App\OldReports\Purchase\rptPOReport.rpt (backup).
            Dim strRepPath As String = strReportPath + "Release\" & strFolderName & strFileName
            Dim strCurrentPath As String = strReportPath + "Reports\" & strFolderName & strFileName
            Dim strOldPath As String = strReportPath + "OldReports\" & strFolderName & strFileName

            ' With no release file, nothing is copied and the function returns False. An existing
            ' installed report is then left as it is.
            If System.IO.File.Exists(strRepPath) Then
                If System.IO.File.Exists(strCurrentPath) Then

                    Dim fi As FileInfo = My.Computer.FileSystem.GetFileInfo(strCurrentPath)
                    ' Clears the read-only flag on the installed report so the Delete below does
                    ' not fail on a read-only file.
                    fi.IsReadOnly = False
                    ' The backup folder is created only when there is an installed file to
                    ' archive.
                    If Not System.IO.Directory.Exists(strReportPath + "OldReports\" & strFolderName) Then
                        System.IO.Directory.CreateDirectory(strReportPath + "OldReports\" & strFolderName)
                    End If
                    ' Clears read-only on a previous backup so the overwriting Copy can replace
                    ' it. When no backup exists yet, setting the flag throws, and the empty Catch
                    ' absorbs that.
                    Try
                        Dim finew As FileInfo = My.Computer.FileSystem.GetFileInfo(strOldPath)
                        finew.IsReadOnly = False
                    Catch ex As Exception

                    End Try
                    ' Archives the installed report over any earlier backup, then deletes it, so
                    ' only the most recently replaced version is kept in OldReports.
                    System.IO.File.Copy(strCurrentPath, strOldPath, True)
                    System.IO.File.Delete(strCurrentPath)

                End If
                ' Copies the release file into Reports. Overwrite is allowed, in case the
                ' installed file was not removed above.
                System.IO.File.Copy(strRepPath, strCurrentPath, True)
                Return True
            End If

        Catch ex As Exception
            ' Any I/O failure, such as a locked file or denied access, is reported only through
            ' the False result; no message is shown.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Release step 6121. It writes the log header, runs an empty script list and copies no
    ''' reports. It returns True unless the logging itself throws.
    ''' </summary>
    Private Function funUpdateVersion6121() As Boolean
        Try
            Dim strFileName As String = "UpdateLog"
            ' This number labels the header line and is passed with every log write and to the
            ' script runner, so all output of this step is tagged 6121.
            Dim dblVer As Double = 6121
            Dim blnMainRelease As Boolean = True
            ' Scripts for this step would be added to this collection as paths relative to the
            ' startup folder. It is left empty here, so the runner receives no scripts.
            Dim colDBBackupScriptList As New Collection


            If blnMainRelease Then
                ' Three-line banner. For 6121 the middle line reads "===================  6121
                ' =============================", marking where this step's entries begin in
                ' UpdateLog.
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "===============================================================", dblVer)
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "===================  " & dblVer & " =============================", dblVer)
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "===============================================================", dblVer)
                ' Records the server's date, not the local machine's. .Date drops the time of day.
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "Update Date: " + GetServerDateTime().Date & "", dblVer)

                Try
                    ' Script failures are caught here rather than by the outer handler. The error
                    ' is logged and shown, but the step still returns True and the chain
                    ' continues.
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, colDBBackupScriptList, dblVer)
                Catch ex As Exception
                    ' Err.Description holds the message of the exception just caught, so the log
                    ' line is the localised error text followed by that message.
                    funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblVer)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                ' Releases the script list once the runner has finished with it.
                colDBBackupScriptList = Nothing
            End If

            ' This step has no report files to install, so the block is empty.
            If IO.Directory.Exists(Application.StartupPath & "\Release") Then
            End If
            ' Reached only when no exception escaped. The outer Catch leaves the result at its
            ' default of False.
            funUpdateVersion6121 = True
        Catch ex As Exception
            ' An exception outside the script runner, for example from the log writes or
            ' GetServerDateTime, is shown and makes the step return False. That stops
            ' funShopVersionUpdate before any later step runs.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Release step 6120. It runs no scripts and installs three purchase-order report layouts into
    ''' Reports\Purchase\.
    ''' </summary>
    Private Function funUpdateVersion6120() As Boolean
        Try
            Dim strFileName As String = "UpdateLog"
            Dim dblVer As Double = 6120
            Dim blnMainRelease As Boolean = True
            Dim colDBBackupScriptList As New Collection


            If blnMainRelease Then
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "===============================================================", dblVer)
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "===================  " & dblVer & " =============================", dblVer)
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "===============================================================", dblVer)
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "Update Date: " + GetServerDateTime().Date & "", dblVer)

                Try
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, colDBBackupScriptList, dblVer)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblVer)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                colDBBackupScriptList = Nothing
            End If

            If IO.Directory.Exists(Application.StartupPath & "\Release") Then
                ' Each copy archives the currently installed layout into OldReports\Purchase\
                ' first. The result of each copy is not checked, so a missing release file does
                ' not stop the step.
                funCopyReport("Purchase\", "crptPurchaseOrder.rpt", True)
                funCopyReport("Purchase\", "RptPOManufacturer.rpt", True)
                funCopyReport("Purchase\", "rptPOReport.rpt", True)
            End If
            funUpdateVersion6120 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Release step 6119. It runs eight database scripts, then reinstalls the manufacturer
    ''' purchase-order report.
    ''' </summary>
    Private Function funUpdateVersion6119() As Boolean
        Try
            Dim strFileName As String = "UpdateLog"
            Dim dblVer As Double = 6119
            Dim blnMainRelease As Boolean = True
            Dim colDBBackupScriptList As New Collection
            ' The collection keeps insertion order, so the runner receives the scripts in the
            ' order added here. The two GetStock_GRN scripts are numbered 1 and 2 for that reason.
            colDBBackupScriptList.Add("Release\6119_KH_1_2752_SP_GetStock_GRN.sql")

            colDBBackupScriptList.Add("Release\6119_KH_2_2752_SP_GetStock_GRN.sql")
            ' The Drop scripts for spSalesInvoiceNew, spBillInvoiceNew and
            ' spPurchaseOrderPharamacy come before the scripts that recreate them. If the runner
            ' walks the list front to back, each old definition is removed before the new one is
            ' created.
            colDBBackupScriptList.Add("Release\6119_RAS_2757_Drop_[spSalesInvoiceNew].sql")
            colDBBackupScriptList.Add("Release\6119_RAS_2757_Drop_[spBillInvoiceNew].sql")
            colDBBackupScriptList.Add("Release\6119_RAS_2749_Drop_[spPurchaseOrderPharamacy].sql")
            colDBBackupScriptList.Add("Release\6119_RAS_2757_[spBillInvoiceNew].sql")
            colDBBackupScriptList.Add("Release\6119_RAS_2757_[spSalesInvoiceNew].sql")
            colDBBackupScriptList.Add("Release\6119_RSA_2749_spPurchaseOrderPharamacy.sql")

            If blnMainRelease Then
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "===============================================================", dblVer)
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "===================  " & dblVer & " =============================", dblVer)
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "===============================================================", dblVer)
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "Update Date: " + GetServerDateTime().Date & "", dblVer)

                Try
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, colDBBackupScriptList, dblVer)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblVer)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                colDBBackupScriptList = Nothing
            End If

            If IO.Directory.Exists(Application.StartupPath & "\Release") Then
                ' RptPOManufacturer.rpt is copied again in step 6120. Because 6119 runs first,
                ' that later copy moves this installed file into OldReports.
                funCopyReport("Purchase\", "RptPOManufacturer.rpt", True)
            End If
            funUpdateVersion6119 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Release step 6118. It adds columns through one script and installs purchase, controlled-drug
    ''' and 3-inch stock report layouts.
    ''' </summary>
    Private Function funUpdateVersion6118() As Boolean
        Try
            Dim strFileName As String = "UpdateLog"
            Dim dblVer As Double = 6118
            Dim blnMainRelease As Boolean = True
            Dim colDBBackupScriptList As New Collection
            ' A single script, passed in a one-item collection, because the runner expects a
            ' collection.
            colDBBackupScriptList.Add("Release\6118_QA_AddColumn_Script.sql")


            If blnMainRelease Then
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "===============================================================", dblVer)
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "===================  " & dblVer & " =============================", dblVer)
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "===============================================================", dblVer)
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "Update Date: " + GetServerDateTime().Date & "", dblVer)

                Try
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, colDBBackupScriptList, dblVer)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblVer)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                colDBBackupScriptList = Nothing
            End If

            If IO.Directory.Exists(Application.StartupPath & "\Release") Then
                ' Both purchase layouts go to Reports\Purchase\. Each replaced file is kept under
                ' OldReports\Purchase\.
                funCopyReport("Purchase\", "crptNewPurchase.rpt", True)
                funCopyReport("Purchase\", "crptPurchase.rpt", True)
                funCopyReport("Movement Reports\", "rptControlDrug.rpt", True)
                ' Step 6117 installs crptStr3inch.rpt into this same folder just before this step
                ' runs. This copy therefore archives that file and installs the release file
                ' again.
                funCopyReport("Inventory Reports\", "crptStr3inch.rpt", True)

            End If
            funUpdateVersion6118 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Release step 6117. It alters a customer-order view, replaces the item opening-balance
    ''' procedures and installs 3-inch report and invoice layouts.
    ''' </summary>
    Private Function funUpdateVersion6117() As Boolean
        Try
            Dim strFileName As String = "UpdateLog"
            Dim dblVer As Double = 6117
            Dim blnMainRelease As Boolean = True
            Dim colDBBackupScriptList As New Collection
            ' The single-shop opening-balance script is added before the multiple-shop one,
            ' matching their 1 and 2 numbering.
            colDBBackupScriptList.Add("Release\6117_FA_AlterView_customerOrderandAlteration.sql")
            colDBBackupScriptList.Add("Release\6117_KH_1_SP_GetItemOPBal.sql")
            colDBBackupScriptList.Add("Release\6117_KH_2_SP_GetItemOPBal_MultipleShops.sql")

            If blnMainRelease Then
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "===============================================================", dblVer)
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "===================  " & dblVer & " =============================", dblVer)
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "===============================================================", dblVer)
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "Update Date: " + GetServerDateTime().Date & "", dblVer)

                Try
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, colDBBackupScriptList, dblVer)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblVer)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                colDBBackupScriptList = Nothing
            End If

            If IO.Directory.Exists(Application.StartupPath & "\Release") Then
                ' The same release file is installed into two folders. Each folder keeps its own
                ' backup under the matching OldReports subfolder.
                funCopyReport("Inventory Reports\", "crptStr3inch.rpt", True)
                funCopyReport("Movement Reports\", "crptStr3inch.rpt", True)
                ' .rdlc layouts go through the same copy-and-archive path as .rpt files;
                ' funCopyReport does not look at the extension.
                funCopyReport("Sales Reports\Sales Invoices\", "rptInvoice3Inch.rdlc", True)
            End If
            funUpdateVersion6117 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Release step 6011, the first in the chain. It runs two scripts and copies no reports.
    ''' </summary>
    Private Function funUpdateVersion6011() As Boolean
        Try
            ' Steps 6011 and 6012 log to UpdateLog_shop, while 6117 onward log to UpdateLog.
            ' Entries for the two ranges therefore end up in separate files in the startup folder.
            Dim strFileName As String = "UpdateLog_shop"
            Dim dblVer As Double = 6011
            Dim blnMainRelease As Boolean = True
            Dim colDBBackupScriptList As New Collection
            ' Only scripts 1 and 5 of this release are listed.
            colDBBackupScriptList.Add("Release\6011_1_spPurchase.sql")

            colDBBackupScriptList.Add("Release\6011_5_spSalesInvoiceNew.sql")


            If blnMainRelease Then
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "===============================================================", dblVer)
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "===================  " & dblVer & " =============================", dblVer)
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "===============================================================", dblVer)
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "Update Date: " + GetServerDateTime().Date & "", dblVer)

                Try
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, colDBBackupScriptList, dblVer)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblVer)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                colDBBackupScriptList = Nothing
            End If

            If IO.Directory.Exists(Application.StartupPath & "\Release") Then
            End If
            funUpdateVersion6011 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Release step 6012. It writes the log header and calls the runner with an empty list, so it
    ''' only records that the version was reached.
    ''' </summary>
    Private Function funUpdateVersion6012() As Boolean
        Try
            ' Logs to the same UpdateLog_shop file as step 6011.
            Dim strFileName As String = "UpdateLog_shop"
            Dim dblVer As Double = 6012
            Dim blnMainRelease As Boolean = True
            Dim colDBBackupScriptList As New Collection

            If blnMainRelease Then
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "===============================================================", dblVer)
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "===================  " & dblVer & " =============================", dblVer)
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "===============================================================", dblVer)
                funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, "Update Date: " + GetServerDateTime().Date & "", dblVer)

                Try
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString, colDBBackupScriptList, dblVer)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString & "\" & strFileName, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblVer)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                colDBBackupScriptList = Nothing
            End If

            ' No report files are installed in this step.
            If IO.Directory.Exists(Application.StartupPath & "\Release") Then

            End If
            ' Set only after the header writes and the script call have returned. An exception
            ' before this line leaves the result False and stops the chain.
            funUpdateVersion6012 = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Function
End Module
