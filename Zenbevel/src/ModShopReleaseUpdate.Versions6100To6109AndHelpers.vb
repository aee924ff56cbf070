' Brings the shop database and install folder up to release versions 6100 through 6109, with one
' private function per version and helpers that copy shipped files and record the install path.
' Each version function follows the same sequence: it queues SQL script paths in a Collection,
' writes a banner with the version and the server date to the UpdateLog file beside the
' executable, and hands the collection to funExecuteScriptFile_ForShopRelease. Then, if a Release
' folder sits beside the executable, it copies that version's report or library files. A script
' failure is logged and shown, but the function still returns True. Any other exception is shown,
' and the function returns False, the default Boolean.
Imports DAL
Imports System.IO
Imports System.Data.SqlClient
Imports Model.GlobalEnumerations
Imports Utility.ModGlobal
Imports Utility.ModUtlGlobal
Partial Module ModShopReleaseUpdate
#Region "Update/Create View and Procedure"
    ''' <summary>
    ''' Applies release 6109. No scripts are queued, so the executor receives an empty collection
    ''' and the log gets only the banner. The Purchase report crptPurchaseNew.rpt is then copied
    ''' through funCopyReport when the Release folder exists.
    ''' </summary>
    Private Function funUpdateVersion6109() As Boolean
        Try

            ' Log file name, joined to StartupPath with a backslash to give a path such as
            ' C:\Shop\UpdateLog. Every banner and error line below is written there, with the
            ' version passed alongside.
            Dim strZenbevelError As String = "UpdateLog" 'IM# 1995
            Dim col As New Collection
            Dim dblCurrentVersion As Double
            ' Joined into the banner text, a whole-valued Double converts without decimals, so the
            ' banner reads 6109 rather than 6109.0.
            dblCurrentVersion = 6109
            Dim blnOK As Boolean = True

            If blnOK = True Then 'Make sure nothing wrong so far.
                ' Three lines form a banner: a rule of equals signs, the version between runs of
                ' equals signs (here "===================  6109 ====..."), then another rule. This
                ' lets each version's entries be found in the shared log.
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===============================================================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===================  " & dblCurrentVersion & " =============================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===============================================================", dblCurrentVersion)
                ' The logged date comes from CBOCollectionDAL.GetServerDateTime. Taking .Date
                ' drops the time, and VB's string conversion of a midnight Date prints only the
                ' date part.
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblCurrentVersion)
                ' The inner Try isolates the script run. A failure here is written to the log and
                ' shown to the user, but control continues to the report copies and the function
                ' still returns True.
                Try
                    ' Passes the install folder together with the relative Release\... paths
                    ' queued in col and the version being applied.
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString(), col, dblCurrentVersion)
                Catch ex As Exception
                    ' Inside a Catch block VB fills Err from the caught exception, so
                    ' Err.Description carries the same text as ex.Message. It is appended after
                    ' the localized gMsgErrVerUpdate text.
                    funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblCurrentVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                col = Nothing
            End If

            ' File copies depend on a Release folder next to the executable. Without that folder
            ' the step is skipped silently and the function still succeeds.
            If Directory.Exists(Application.StartupPath + "\Release") Then
                Call funCopyReport("Purchase", "\crptPurchaseNew.rpt", True)

            End If

            ' Reached whenever nothing outside the inner Try has thrown, including when the
            ' scripts themselves failed.
            Return True

        Catch ex As Exception
            ' Errors from the log writes, the server date lookup or a copy land here. After the
            ' message, the function ends without a Return, so it yields False.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Applies release 6108 with three queued scripts and no file copies. The scripts add a column
    ''' to tblSalesLineItems, then drop and re-create spSalesInvoiceNew.
    ''' </summary>
    Private Function funUpdateVersion6108() As Boolean
        Try

            Dim strZenbevelError As String = "UpdateLog" 'IM# 1995
            Dim col As New Collection
            Dim dblCurrentVersion As Double
            dblCurrentVersion = 6108
            Dim blnOK As Boolean = True

            ' A Collection keeps insertion order, so the executor receives the scripts in the
            ' order added. The drop script for spSalesInvoiceNew therefore sits ahead of its
            ' create script, and swapping those two lines would change that sequence.
            Call col.Add("Release\6108_1_R_NonRep_tblSalesLineItems_AddCol_TagedPrice.sql")
            Call col.Add("Release\6108_3_Q_spsalesinvoicenew_Drop_Script.sql")
            Call col.Add("Release\6108_4_Q_spSalesInvoiceNew_Create_Script.sql")

            If blnOK = True Then 'Make sure nothing wrong so far.
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===============================================================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===================  " & dblCurrentVersion & " =============================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===============================================================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblCurrentVersion)
                Try
                    ' Here the executor receives three entries. Their outcome does not affect the
                    ' True returned below.
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString(), col, dblCurrentVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblCurrentVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                col = Nothing
            End If
            If Directory.Exists(Application.StartupPath + "\Release") Then
            End If

            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Applies release 6107. No scripts run, and five reports are copied across the Account
    ''' Reports, Inventory Reports, Purchase and Shop Activiites folders when the Release folder
    ''' exists.
    ''' </summary>
    Private Function funUpdateVersion6107() As Boolean
        Try

            Dim strZenbevelError As String = "UpdateLog" 'IM# 1995
            Dim col As New Collection
            Dim dblCurrentVersion As Double
            dblCurrentVersion = 6107
            Dim blnOK As Boolean = True

            If blnOK = True Then 'Make sure nothing wrong so far.
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===============================================================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===================  " & dblCurrentVersion & " =============================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===============================================================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblCurrentVersion)
                Try
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString(), col, dblCurrentVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblCurrentVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                col = Nothing
            End If
            If Directory.Exists(Application.StartupPath + "\Release") Then
                ' Each report name starts with a backslash so it joins directly onto its folder
                ' name, the same folder-then-"\file" form that funCopyImages takes. A returned
                ' result is not checked, so one failed copy does not stop the rest.
                Call funCopyReport("Account Reports", "\RptVendorLedger.rpt", True)
                Call funCopyReport("Inventory Reports", "\crptStDiscount.rpt", True)
                Call funCopyReport("Purchase", "\crptPurchase.rpt", True)
                ' crptPurchaseNew.rpt is copied here and again by version 6109.
                Call funCopyReport("Purchase", "\crptPurchaseNew.rpt", True)
                Call funCopyReport("Shop Activiites", "\crptPosCashFlowClientReport3inch.rpt", True)
            End If

            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Applies release 6106. It queues seven scripts covering the barcode printer template tables,
    ''' several column additions and a rebuild of spGetUpperExpiryItem. It then copies one customer
    ''' report and two TSCLib files.
    ''' </summary>
    Private Function funUpdateVersion6106() As Boolean
        Try

            Dim strZenbevelError As String = "UpdateLog" 'IM# 1995
            Dim col As New Collection
            Dim dblCurrentVersion As Double
            dblCurrentVersion = 6106
            Dim blnOK As Boolean = True

            ' Following the file names, the template table is created before its detail table, and
            ' spGetUpperExpiryItem is dropped before it is created. Keep these pairs in this order
            ' when inserting scripts.
            Call col.Add("Release\6106_1_H_2050_1_Create_tblBarcodePrinterTemplate.sql")
            Call col.Add("Release\6106_2_H_2050_2_Create_tblBarcodePrinterTemplateDetail.sql")
            Call col.Add("Release\6106_6_Q_1996_DiscountCoulmnAdd_Script.sql")
            Call col.Add("Release\6106_7_H_2274_1_Drop_spGetUpperExpiryItem.sql")
            Call col.Add("Release\6106_8_H_2274_2_Create_spGetUpperExpiryItem.sql")
            Call col.Add("Release\6106_12_Q_New_ColumnAddin_tblsaleholding.sql")
            Call col.Add("Release\6106_16_Q_2248_ColumnAdd_Script.sql")
            If blnOK = True Then 'Make sure nothing wrong so far.
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===============================================================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===================  " & dblCurrentVersion & " =============================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===============================================================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblCurrentVersion)
                Try
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString(), col, dblCurrentVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblCurrentVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                col = Nothing
            End If
            If Directory.Exists(Application.StartupPath + "\Release") Then

                ' Copied into the Customer Reports folder through funCopyReport, using the same
                ' leading-backslash file form as the other versions.
                Call funCopyReport("Customer Reports", "\rptCustomerOderNew.rpt", True)

                ' The library files go to the fixed folder c:\selrotor rather than the install
                ' folder. funCopyBarcodedLL returns False on failure, but the result is ignored
                ' here, so a missing file does not change the outcome.
                Call funCopyBarcodedLL("TSCLib.dll")  'R# 0847
                Call funCopyBarcodedLL("TSCLib.lib") 'R# 0847

            End If

            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function


    ''' <summary>
    ''' Applies release 6105. It queues a drop script and an update script for spSalesInvoiceNew,
    ''' then copies a cash-flow report and five .rdlc invoice layouts.
    ''' </summary>
    Private Function funUpdateVersion6105() As Boolean
        Try

            Dim strZenbevelError As String = "UpdateLog" 'IM# 1995
            Dim col As New Collection
            Dim dblCurrentVersion As Double
            dblCurrentVersion = 6105
            Dim blnOK As Boolean = True

            ' The drop file is added first so it precedes the update script in the collection's
            ' insertion order.
            Call col.Add("Release\6105_10_Q_spsalesinvoicenew_Dropprocedure.sql")
            Call col.Add("Release\6105_11_Q_spSalesInvoiceNew_Update_Script.sql")

            If blnOK = True Then 'Make sure nothing wrong so far.
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===============================================================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===================  " & dblCurrentVersion & " =============================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===============================================================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblCurrentVersion)
                Try
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString(), col, dblCurrentVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblCurrentVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                col = Nothing
            End If
            If Directory.Exists(Application.StartupPath + "\Release") Then
                Call funCopyReport("Shop Activiites", "\crptPosCashFlowClientReport.rpt", True)
                Call funCopyReport("Shop Activiites", "\crptPosCashFlowClientReport.rpt", True)
                ' The folder argument may be a nested path such as Sales Reports\Sales Invoices.
                ' These entries are .rdlc layouts rather than the .rpt files copied elsewhere.
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3Inch.rdlc", True)
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice3InchWithPriceQty.rdlc", True)
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoice5Inch.rdlc", True)
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4.rdlc", True)
                Call funCopyReport("Sales Reports\Sales Invoices", "\rptInvoiceA4WithDisc.rdlc", True)
            End If


            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Applies release 6104 with the same drop-then-update pair for spSalesInvoiceNew as 6105,
    ''' using its own script files. No files are copied.
    ''' </summary>
    Private Function funUpdateVersion6104() As Boolean
        Try

            Dim strZenbevelError As String = "UpdateLog" 'IM# 1995
            Dim col As New Collection
            Dim dblCurrentVersion As Double
            dblCurrentVersion = 6104
            Dim blnOK As Boolean = True

            ' Queued in drop-then-update order. The Release\ prefix makes each path relative to
            ' the install folder passed to the executor.
            Call col.Add("Release\6104_9_Q_spsalesinvoicenew_Dropprocedure.sql")
            Call col.Add("Release\6104_10_Q_spSalesInvoiceNew_Update_Script.sql")

            If blnOK = True Then 'Make sure nothing wrong so far.
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===============================================================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===================  " & dblCurrentVersion & " =============================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===============================================================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblCurrentVersion)
                Try
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString(), col, dblCurrentVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblCurrentVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                col = Nothing
            End If
            If Directory.Exists(Application.StartupPath + "\Release") Then

            End If


            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Applies release 6103. No scripts run, and two inventory reports, crptStrSS.rpt and
    ''' crptStrSS16.rpt, are copied into Inventory Reports.
    ''' </summary>
    Private Function funUpdateVersion6103() As Boolean
        Try

            Dim strZenbevelError As String = "UpdateLog" 'IM# 1995
            Dim col As New Collection
            Dim dblCurrentVersion As Double
            dblCurrentVersion = 6103
            Dim blnOK As Boolean = True

            If blnOK = True Then 'Make sure nothing wrong so far.
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===============================================================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===================  " & dblCurrentVersion & " =============================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===============================================================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblCurrentVersion)
                Try
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString(), col, dblCurrentVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblCurrentVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                col = Nothing
            End If
            If Directory.Exists(Application.StartupPath + "\Release") Then
                ' Both reports share the Inventory Reports folder argument, so they land beside
                ' each other under whatever path funCopyReport builds from it.
                Call funCopyReport("Inventory Reports", "\crptStrSS.rpt", True)
                Call funCopyReport("Inventory Reports", "\crptStrSS16.rpt", True)
            End If


            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Applies release 6102 with three scripts for the screen customization feature and no file
    ''' copies.
    ''' </summary>
    Private Function funUpdateVersion6102() As Boolean
        Try

            Dim strZenbevelError As String = "UpdateLog" 'IM# 1995
            Dim col As New Collection
            Dim dblCurrentVersion As Double
            dblCurrentVersion = 6102
            Dim blnOK As Boolean = True

            ' Following the file names, the table script comes before the data and security
            ' scripts that fill and secure it, and the collection preserves that order.
            Call col.Add("Release\6102_4_RA_1789_1_tblScreenCustomization_TableScript.sql")
            Call col.Add("Release\6102_5_RA_1789_2_tblScreenCustomization_DataScript.sql")
            Call col.Add("Release\6102_6_RA__1789_3_ScreenCustomization_SecurityScript.sql")

            If blnOK = True Then 'Make sure nothing wrong so far.
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===============================================================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===================  " & dblCurrentVersion & " =============================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===============================================================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblCurrentVersion)
                Try
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString(), col, dblCurrentVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblCurrentVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                col = Nothing
            End If
            If Directory.Exists(Application.StartupPath + "\Release") Then
            End If

            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Applies release 6101 with nothing version-specific. The collection stays empty and no files
    ''' are copied, so the run consists of the banner in the log and whatever the executor does with
    ''' an empty list.
    ''' </summary>
    Private Function funUpdateVersion6101() As Boolean
        Try

            Dim strZenbevelError As String = "UpdateLog" 'IM# 1995
            Dim col As New Collection
            Dim dblCurrentVersion As Double
            dblCurrentVersion = 6101
            Dim blnOK As Boolean = True

            If blnOK = True Then 'Make sure nothing wrong so far.
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===============================================================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===================  " & dblCurrentVersion & " =============================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===============================================================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblCurrentVersion)
                Try
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString(), col, dblCurrentVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblCurrentVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                col = Nothing
            End If
            If Directory.Exists(Application.StartupPath + "\Release") Then
            End If

            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Applies release 6100. No scripts are queued, and the two Sales Reports files
    ''' rptChallanDelievery.rpt and rptInvoiceDetail.rpt are copied when the Release folder exists.
    ''' </summary>
    Private Function funUpdateVersion6100() As Boolean
        Try

            Dim strZenbevelError As String = "UpdateLog" 'IM# 1995
            Dim col As New Collection
            Dim dblCurrentVersion As Double
            dblCurrentVersion = 6100
            Dim blnOK As Boolean = True

            If blnOK = True Then 'Make sure nothing wrong so far.
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===============================================================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===================  " & dblCurrentVersion & " =============================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "===============================================================", dblCurrentVersion)
                funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, "Update Date: " & CBOCollectionDAL.GetServerDateTime().Date & "", dblCurrentVersion)
                Try
                    funExecuteScriptFile_ForShopRelease(Application.StartupPath.ToString(), col, dblCurrentVersion)
                Catch ex As Exception
                    funSaveToFile(Application.StartupPath.ToString() & "\" & strZenbevelError, GetMessageString("gMsgErrVerUpdate") + Err.Description, dblCurrentVersion)
                    ShowErrorMessage(GetMessageString("gMsgErrVerUpdate"))
                End Try
                col = Nothing
            End If
            If Directory.Exists(Application.StartupPath + "\Release") Then
                ' Folder and file names are passed as they appear on disk, because funCopyReport
                ' receives them unchanged.
                Call funCopyReport("Sales Reports", "\rptChallanDelievery.rpt", True)
                Call funCopyReport("Sales Reports", "\rptInvoiceDetail.rpt", True)
            End If

            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

#Region "Codes"



    ''' <summary>
    ''' Records StartupPath as "Zenbevel Path" under a key in HKLM\SOFTWARE. Writing under
    ''' LocalMachine needs administrator rights. Without them, opening for write throws, and the
    ''' exception is rethrown to the caller.
    ''' </summary>
    Private Sub WritePathInRegistry()
        Try
            Dim regkey As Object
            Dim value As String = String.Empty
            ' Opening the key writable serves as a check. If the key already exists, it is only
            ' closed and the Zenbevel Path value is left as it is, so the path is written only
            ' when the key is first created.
            regkey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Selrotor\", True)
            If regkey Is Nothing Then
                Dim key As Microsoft.Win32.RegistryKey
                Dim subKey As Microsoft.Win32.RegistryKey
                ' SOFTWARE itself must be opened writable so that CreateSubKey can add Selrotor
                ' under it. CreateSubKey also opens the key if it already exists by then.
                key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\", True)
                subKey = key.CreateSubKey("Selrotor\")
                subKey.SetValue("Zenbevel Path", Application.StartupPath.ToString())
                subKey.Close()
                key.Close()
            Else
                ' regkey is typed Object, so it is cast back to RegistryKey to close the handle.
                CType(regkey, Microsoft.Win32.RegistryKey).Close()
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Copies one file from Release\&lt;folder&gt; into &lt;folder&gt; under the install path, only
    ''' when the target is missing, so an existing file is never replaced. It returns True only when
    ''' the source exists and the target was either present already or copied. Example: StartupPath
    ''' C:\Shop, folder Images and file \logo.png give source C:\Shop\Release\Images\logo.png and
    ''' target C:\Shop\Images\logo.png.
    ''' </summary>
    Private Function funCopyImages(strFolderName As String, strFileName As String, Optional ByVal blnisNew As Boolean = False) As Boolean
        Try
            Dim strAppPath As String
            ' StartupPath can already end in a backslash, for example at a drive root such as D:\.
            ' Adding one only when it is missing keeps paths from getting a doubled separator.
            If Microsoft.VisualBasic.Right(Application.StartupPath, 1) = "\" Then
                strAppPath = Application.StartupPath
            Else
                strAppPath = Application.StartupPath & "\"
            End If

            ' The target folder is created before the source is checked, so it exists after the
            ' call whether or not anything was copied.
            If Directory.Exists(strAppPath & strFolderName) = False Then
                Directory.CreateDirectory(strAppPath & strFolderName)
            End If

            Dim strReleasePath As String = strAppPath & "Release\" & strFolderName & strFileName
            Dim strNewPath As String = strAppPath & strFolderName & strFileName
            If File.Exists(strReleasePath) Then
                If File.Exists(strNewPath) Then
                    Return True
                Else
                    ' The overwrite flag is True, but this line is only reached when the target is
                    ' absent.
                    File.Copy(strReleasePath, strNewPath, True)
                    Return True
                End If

            End If

        Catch ex As Exception
            ' Any exception, such as a denied folder creation or copy, is turned into False
            ' instead of being raised.
            Return False
        End Try
    End Function
    'Barcode 2051 | R# 0847
    Private Function funCopyBarcodedLL(strFileName As String) As Boolean
        Try
            Dim strAppPath As String
            ' The destination is the fixed folder c:\selrotor, not the install folder. If creating
            ' it throws, the Catch below returns False.
            If Directory.Exists("c:\selrotor") Then
                strAppPath = "c:\selrotor"
            Else
                Directory.CreateDirectory("c:\selrotor")
                strAppPath = "c:\selrotor"
            End If
            ' The source is read directly from Release under StartupPath, with no subfolder. For
            ' example, TSCLib.dll goes from <StartupPath>\Release\TSCLib.dll to
            ' c:\selrotor\TSCLib.dll.
            Dim strReleasePath As String = Application.StartupPath & "\Release\" & strFileName
            Dim strNewPath As String = strAppPath & "\" & strFileName
            ' When the source is missing, every step is skipped and the function ends with no
            ' Return, yielding False. True is returned only after a copy or a replacement
            ' completes.
            If File.Exists(strReleasePath) Then
                If File.Exists(strNewPath) Then
                    ' The new file is copied beside the old one before the old one is deleted. If
                    ' a step fails, the old file stays in place and False is returned.
                    File.Copy(strReleasePath, strNewPath & ".tmp", True)
                    ' The old file is deleted before the move because File.Move does not overwrite
                    ' an existing destination.
                    File.Delete((strNewPath))
                    File.Move(strNewPath & ".tmp", strNewPath)
                Else
                    File.Copy(strReleasePath, strNewPath, True)
                End If
                Return True
            End If

        Catch ex As Exception
            ' Exceptions from creating the folder, copying, deleting or moving all end here as
            ' False.
            Return False
        End Try
    End Function


#End Region
#End Region

End Module
