' Reads and writes physical audit session files and matches the product codes in them against the
' SQL Server product tables. SaveSession writes a tab-separated text file: a header line, then
' code, name and quantity separated by double tabs. LoadSessions reads that file back by skipping
' the header and taking fields 0, 2 and 4. A session's state is the last character of its file
' name: MergeOpenSessions turns a trailing O into M, OpenMergedSessions does the reverse, and
' ViewSessions shows it as MERGE or OPEN. The item loaders turn comma-separated code,quantity
' lines into ProductItemId/ProductCode/ProductName/Quantity tables and add unmatched codes to the
' shared strNonExistentProducts text, so WriteLog must be called after the loads it should report.
Imports System.IO
Imports System.Windows.Forms

Public Class PhysicalAuditSessionsDAL

#Region "Public Method"

    ''' <summary>
    ''' Returns True when the reader yields no rows. Any row makes it throw the dependent-record
    ''' message tagged with tblProductionInventory, so callers see a blocked delete as an exception
    ''' rather than as False.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objProduct As Model.Product) As Boolean
        Try
            Dim strCommandText As String = ""
            Using objDr As SqlClient.SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strCommandText, Nothing)
                If (objDr.HasRows) Then
                    Throw New Exception(Utility.gstrMsgDependentRecordExist & " (tblProductionInventory)")
                End If
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function Add(ByVal objPhysicalInventoryChecks As Model.PhysicalInventoryChecks) As Boolean

    End Function

    Public Function Update(ByVal objSize As Model.Size) As Boolean

    End Function

    Public Function Deleted(ByVal objPhysicalInventoryChecks As Model.PhysicalInventoryChecks) As Boolean

    End Function

    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Try
            Dim strSQL As String = ""
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Creates or overwrites the file at strPath. dtRecords must have ProductCode, ProductName and
    ''' Quantity columns. Because of the double tabs, a row A1/Shirt/5 is written as "A1", tab, tab,
    ''' "Shirt", tab, tab, "5", and splitting that line on tabs gives the fields at positions 0, 2
    ''' and 4.
    ''' </summary>
    Public Function SaveSession(ByVal dtRecords As DataTable, ByVal strPath As String) As Boolean
        Try
            Dim objPhyAuditSessionStreamWriter As New System.IO.StreamWriter(strPath)
            Dim objRow As DataRow
            ' This header line is why LoadSessions starts reading at the second line.
            objPhyAuditSessionStreamWriter.WriteLine("Product_Code" & vbTab & vbTab & "Product_Name" & vbTab & vbTab & "Quantity")
            For Each objRow In dtRecords.Rows
                objPhyAuditSessionStreamWriter.WriteLine(objRow("ProductCode") & vbTab & vbTab & objRow("ProductName") & vbTab & vbTab & objRow("Quantity"))
            Next
            ' Close flushes the buffered lines to disk, and True is returned only after it
            ' succeeds.
            objPhyAuditSessionStreamWriter.Close()
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds a three-column table from a file written by SaveSession. Each line after the header
    ''' becomes one row of code, name and quantity, with the code shortened when its product has
    ''' assortments disabled.
    ''' </summary>
    Public Function LoadSessions(ByVal strPath As String) As DataTable
        Try
            Dim objDataTable As New DataTable
            Dim objColumnProductCode = New DataColumn("ProductCode")
            Dim objColumnProductName = New DataColumn("ProductName")
            Dim objColumnQuantity = New DataColumn("Quantity")
            objDataTable.Columns.Add(objColumnProductCode)
            objDataTable.Columns.Add(objColumnProductName)
            objDataTable.Columns.Add(objColumnQuantity)
            Dim arrFileInfo() As String = File.ReadAllLines(strPath)
            Dim intLoopCounter As Integer
            ' The loop starts at 1 to skip the header line. A file with only a header gives an
            ' empty table.
            For intLoopCounter = 1 To arrFileInfo.Length - 1
                Dim objNewRow As DataRow = objDataTable.NewRow()
                objNewRow(0) = arrFileInfo(intLoopCounter).Split(vbTab)(0)
                ' If Product code has size and color codes then remove these & return just product code 
                If (objNewRow(0).ToString.Contains("-")) Then
                    ' Position 0 of the split is the base product number, the only part used in
                    ' the lookup.
                    Dim arrProductValues() As String = objNewRow(0).ToString.Split("-")
                    Dim strQuery As String = "SELECT isAssortmentEnabled  FROM tblDefLineItems  LEFT OUTER JOIN tblDefProducts ON tblDefLineItems.line_item_id = tblDefProducts.line_item_id  WHERE tblDefProducts.Product_Number = @ProductNumber"

                    ' Looks up the product's line-item assortment flag and converts the scalar to
                    ' Boolean. When it is False, a stored code such as P100-M-RED is cut to P100;
                    ' when it is True, the full code is kept.
                    Dim booAssortment As Boolean = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strQuery, New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@ProductNumber", arrProductValues(0))})
                    If booAssortment = False Then
                        objNewRow(0) = arrProductValues(0)
                    End If
                End If
                ' With the double-tab layout the name sits at position 2 and the quantity at
                ' position 4. A line with fewer than five tab-separated parts throws here.
                objNewRow(1) = arrFileInfo(intLoopCounter).Split(vbTab)(2)
                objNewRow(2) = arrFileInfo(intLoopCounter).Split(vbTab)(4)
                objDataTable.Rows.Add(objNewRow)
            Next

            Return objDataTable
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds a display table of FileName, Session, CreationDate and Status from full file paths.
    ''' PhysicalSession files are filtered by their audit status in the database; all other files
    ''' are listed as they are.
    ''' </summary>
    Public Function ViewSessions(ByVal arrFileNames() As String) As DataTable
        Try
            Dim objSessions As New DataTable("Sessions")
            Dim objColumnFileName = New DataColumn("FileName")
            Dim objColumnSeession As New DataColumn("Session")
            Dim objColumnStartDate As New DataColumn("CreationDate")
            Dim objColumnSessionType As New DataColumn("Status")
            objSessions.Columns.Add(objColumnFileName)
            objSessions.Columns.Add(objColumnSeession)
            objSessions.Columns.Add(objColumnStartDate)
            objSessions.Columns.Add(objColumnSessionType)

            Dim intLoopCounter As Integer
            For intLoopCounter = 0 To arrFileNames.Length - 1
                ' Empty slots in the array are skipped, so callers can pass a partly filled array.
                If Not arrFileNames(intLoopCounter) Is Nothing Then
                    Dim strCreatedDate As String
                    Dim strSesionType As String
                    Dim strFileName As String = arrFileNames(intLoopCounter).Substring(0, arrFileNames(intLoopCounter).LastIndexOf("."))
                    Dim objFileInfo As New System.IO.FileInfo(arrFileNames(intLoopCounter))
                    strCreatedDate = objFileInfo.CreationTime.ToString()
                    strSesionType = strFileName.Substring(strFileName.Length - 1)
                    ' Keeps only the text after the last backslash (12_4_PhysicalSession_7_O in
                    ' the example). Splitting that on underscores gives 12, 4, PhysicalSession, 7,
                    ' O.
                    strFileName = strFileName.Substring(strFileName.LastIndexOf("\") + 1)
                    If (arrFileNames(intLoopCounter).Contains("PhysicalSession")) Then

                        ' The first two underscore parts are passed to GetPhysicalAuditStatus as
                        ' Integers, so non-numeric parts throw. The file is listed only when its
                        ' check row exists and its status is not Close. Each file queries the
                        ' database twice.
                        If Not (GetPhysicalAuditStatus(strFileName.Split("_")(0), strFileName.Split("_")(1)) = "" _
                         Or (GetPhysicalAuditStatus(strFileName.Split("_")(0), strFileName.Split("_")(1)) = "Close")) Then
                            Dim objrw As DataRow = objSessions.NewRow()
                            objrw(0) = arrFileNames(intLoopCounter)
                            ' In the example name, position 3 is 7, which becomes the Session
                            ' value.
                            objrw(1) = strFileName.Split("_")(3)
                            objrw(2) = strCreatedDate
                            'converting the session type to display purpose.
                            objrw(3) = IIf(strSesionType = "M", "MERGE", "OPEN")
                            objSessions.Rows.Add(objrw)
                        End If
                    Else
                        ' For non-PhysicalSession files, the session value comes from underscore
                        ' part 2 for ProcessSTR names and part 0 for GRN names. Any other name
                        ' leaves Session empty.
                        Dim objrw As DataRow = objSessions.NewRow()
                        objrw(0) = arrFileNames(intLoopCounter)
                        If InStr(arrFileNames(intLoopCounter), "ProcessSTR") > 0 Then
                            objrw(1) = strFileName.Split("_")(2)
                        ElseIf InStr(arrFileNames(intLoopCounter), "GRN") > 0 Then
                            objrw(1) = strFileName.Split("_")(0)
                        End If
                        objrw(2) = strCreatedDate
                        'converting the session type to display purpose.
                        objrw(3) = IIf(strSesionType = "M", "MERGE", "OPEN")
                        objSessions.Rows.Add(objrw)
                    End If
                End If

            Next
            Return objSessions
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Renames each listed file in its own folder, keeping the name up to its last capital O and
    ''' appending M.rtf. For example, 12_4_PhysicalSession_7_O.txt becomes
    ''' 12_4_PhysicalSession_7_M.rtf.
    ''' </summary>
    Public Function MergeOpenSessions(ByVal arrFileNames() As String) As Boolean
        Try
            Dim fileName As String
            Dim strNewFileName As String
            Dim intCounter As Integer
            For intCounter = 0 To arrFileNames.Length - 1
                If Not arrFileNames(intCounter) Is Nothing Then
                    fileName = System.IO.Path.GetFileNameWithoutExtension(arrFileNames(intCounter))
                    ' A name with no capital O gives -1 here, and Substring throws. Files already
                    ' renamed earlier in the loop stay renamed.
                    strNewFileName = fileName.Substring(0, fileName.LastIndexOf("O"))
                    strNewFileName = strNewFileName & "M.rtf"
                    ' File.Move throws if a file with the new name already exists in that folder.
                    System.IO.File.Move(arrFileNames(intCounter), System.IO.Path.GetDirectoryName(arrFileNames(intCounter)) & "\" & strNewFileName)
                End If
            Next
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' The reverse of MergeOpenSessions: the name is cut at its last capital M and O.rtf is
    ''' appended. A name with no M throws before the move.
    ''' </summary>
    Public Function OpenMergedSessions(ByVal arrFileNames() As String) As Boolean
        Try
            Dim fileName As String
            Dim strNewFileName As String
            Dim intCounter As Integer
            For intCounter = 0 To arrFileNames.Length - 1
                If Not arrFileNames(intCounter) Is Nothing Then
                    fileName = System.IO.Path.GetFileNameWithoutExtension(arrFileNames(intCounter))
                    strNewFileName = fileName.Substring(0, fileName.LastIndexOf("M"))
                    strNewFileName = strNewFileName & "O.rtf"
                    System.IO.File.Move(arrFileNames(intCounter), System.IO.Path.GetDirectoryName(arrFileNames(intCounter)) & "\" & strNewFileName)
                End If
            Next
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Matches each line of a code,quantity file in memory against one snapshot of all product
    ''' items, instead of querying per line. The code is tried first as Product_Code and then as
    ''' CustomerSKUCode. Product_Code is the bare product code when assortments are disabled,
    ''' otherwise code-size-combination.
    ''' </summary>
    Public Function LoadItemsFromFile_Fast(ByVal strPath As String) As DataTable
        Dim intCounter As Integer = 0
        Try
            Dim strCommandText As String = " SELECT tblProductItem.Product_Item_ID, tblDefProducts.item_name, CASE WHEN (tblDefLineItems.IsAssortmentEnabled = 0)  THEN tblDefProducts.Product_code ELSE tblDefProducts.Product_code + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code END AS Product_Code,  tblProductItem.CustomerSKUCode FROM tblProductItem INNER JOIN  tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN  tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id INNER JOIN  tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN  tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id "
            Dim objPCCDAL As New DALReports
            Dim dtAllProductDetails As DataTable = objPCCDAL.GetDataTable(strCommandText, Nothing, CommandType.Text)
            Dim objPCCRDAL As New DALReports
            ' A second copy of the same result is kept without constraints so it can be searched
            ' by CustomerSKUCode.
            Dim dtAllProductDetailsWithoutKeys As DataTable = objPCCRDAL.GetDataTable(strCommandText, Nothing, CommandType.Text)
            ' Makes Product_Code the primary key so Rows.Find can search on it. Adding the
            ' constraint throws if two items produce the same Product_Code.
            Dim UC As New System.Data.UniqueConstraint("Product_Code", dtAllProductDetails.Columns("Product_Code"), True)
            dtAllProductDetails.Constraints.Add(UC)

            Dim arrProductInfo() As String
            Dim arrProductValues(3) As String
            Dim dtTemp As DataTable = New DataTable()
            Dim dcProductItemId = New DataColumn("ProductItemId")
            Dim dcProductCode = New DataColumn("ProductCode")
            Dim dcProductName = New DataColumn("ProductName")
            Dim dcQuantity = New DataColumn("Quantity", GetType(Double))
            dtTemp.Columns.Add(dcProductItemId)
            dtTemp.Columns.Add(dcProductCode)
            dtTemp.Columns.Add(dcProductName)
            dtTemp.Columns.Add(dcQuantity)
            Dim arrFileInfo() As String = File.ReadAllLines(strPath)
            ' DoEvents lets the window process pending messages while this runs on the UI thread.
            Application.DoEvents()
            Application.DoEvents()
            Dim intLoopCounter As Integer
            For intLoopCounter = 0 To arrFileInfo.Length - 1
                Application.DoEvents()
                Application.DoEvents()
                ' process to find product available or not
                arrProductInfo = arrFileInfo(intLoopCounter).Split(",")
                If (arrProductInfo(0).Contains("-")) Then
                    arrProductValues = arrProductInfo(0).Split("-")
                Else
                    arrProductValues(0) = arrProductInfo(0)
                    arrProductValues(1) = "999"
                    arrProductValues(2) = "999"
                End If
                Dim objproductRow As DataRow
                Dim objNewRow As DataRow = dtTemp.NewRow()
                ' Looks up the whole code, size and combination included, by primary key.
                objproductRow = dtAllProductDetails.Rows.Find(arrProductInfo(0))
                If objproductRow Is Nothing Then
                    Dim arrrows() As DataRow
                    ' Single quotes are doubled so the code can sit inside the filter's quoted
                    ' literal. If several items share the SKU, the first is used.
                    arrrows = dtAllProductDetailsWithoutKeys.Select("CustomerSKUCode='" & arrProductInfo(0).Replace("'", "''") & "'")
                    If arrrows.Length <> 0 Then
                        objproductRow = arrrows(0)
                    End If
                End If
                If Not objproductRow Is Nothing Then
                    objNewRow("ProductItemId") = objproductRow(0)
                    objNewRow("ProductCode") = objproductRow(2)
                    objNewRow("ProductName") = objproductRow(1)
                    ' Val reads the leading number of the quantity text, so 3 becomes 3 and
                    ' non-numeric text becomes 0.
                    objNewRow("Quantity") = Val(arrProductInfo(1))
                    dtTemp.Rows.Add(objNewRow)
                Else
                    ' A code found by neither lookup is added to the log text and gets no row.
                    strNonExistentProducts = strNonExistentProducts + System.Environment.NewLine + arrProductInfo(0) + System.Environment.NewLine
                    Continue For
                End If

                intCounter = intLoopCounter
            Next
            Application.DoEvents()
            Application.DoEvents()
            Return dtTemp
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Same output as LoadItemsFromFile_Fast, but it runs one database lookup per line through
    ''' GetProductInfo and shows a progress window sized to the line count.
    ''' </summary>
    Public Function LoadItemsFromFile(ByVal strPath As String) As DataTable
        Dim intCounter As Integer = 0
        Dim objProgress As Utility.frmProgressBar_Dynamic = Nothing
        Try
            Dim arrProductInfo() As String
            Dim arrProductValues(3) As String
            Dim dtTemp As DataTable = New DataTable()
            Dim dcProductItemId = New DataColumn("ProductItemId")
            Dim dcProductCode = New DataColumn("ProductCode")
            Dim dcProductName = New DataColumn("ProductName")
            Dim dcQuantity = New DataColumn("Quantity", GetType(Double))
            dtTemp.Columns.Add(dcProductItemId)
            dtTemp.Columns.Add(dcProductCode)
            dtTemp.Columns.Add(dcProductName)
            dtTemp.Columns.Add(dcQuantity)
            Dim arrFileInfo() As String = File.ReadAllLines(strPath)
            Application.DoEvents()
            Application.DoEvents()

            objProgress = Utility.ShowProgressBar_Dynamic("frmPhysicalAuditSession", arrFileInfo.Length, "Loading")
            objProgress.Show()

            Dim intLoopCounter As Integer
            For intLoopCounter = 0 To arrFileInfo.Length - 1
                Application.DoEvents()
                Application.DoEvents()
                ' The bar moves once per line, including lines that are skipped later.
                objProgress.PB.Value += 1
                ' process to find product available or not
                arrProductInfo = arrFileInfo(intLoopCounter).Split(",")
                If (arrProductInfo(0).Contains("-")) Then
                    arrProductValues = arrProductInfo(0).Split("-")
                Else
                    ' A code without dashes is looked up with size and combination code 999.
                    arrProductValues(0) = arrProductInfo(0)
                    arrProductValues(1) = "999"
                    arrProductValues(2) = "999"
                End If
                Dim objproductRow As DataRow
                Dim objNewRow As DataRow = dtTemp.NewRow()
                ' GetProductInfo also sets strCustomerOrginalCode, so that field must be read
                ' right after this call, before the next lookup changes it.
                objproductRow = GetProductInfo(arrProductValues(0), arrProductValues(1), arrProductValues(2))
                If Not objproductRow Is Nothing Then
                    objNewRow("ProductItemId") = objproductRow(0)

                    ' When the match came through the customer SKU, the stored code is the
                    ' system's product-size-combination code rather than the code as read from the
                    ' file.
                    If strCustomerOrginalCode <> "" Then
                        objNewRow("ProductCode") = strCustomerOrginalCode
                    Else
                        objNewRow("ProductCode") = arrProductInfo(0)
                    End If

                    objNewRow("ProductName") = objproductRow(1)
                    objNewRow("Quantity") = Val(arrProductInfo(1))
                    dtTemp.Rows.Add(objNewRow)
                Else
                    Continue For
                End If

                intCounter = intLoopCounter
            Next
            ' The Finally block disposes the window again, so it also closes when a line throws
            ' partway through the loop.
            objProgress.Dispose()
            Application.DoEvents()
            Application.DoEvents()
            Return dtTemp
        Catch ex As Exception
            Throw ex
        Finally
            If objProgress IsNot Nothing Then objProgress.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Resolves an already loaded table whose column 0 holds the code and column 1 the quantity
    ''' into the four-column item layout. The original code is kept. Rows GetProductInfo cannot
    ''' match are dropped here but still logged by it.
    ''' </summary>
    Public Function LoadSavedSessionData(ByVal dtRecords As DataTable) As DataTable
        Try
            Dim objNewRow As DataRow
            Dim objproductRow As DataRow
            Dim dtTemp As DataTable = New DataTable()

            Dim arrProductInfo() As String
            Dim arrProductValues(3) As String

            Dim dcProductItemId = New DataColumn("ProductItemId")
            Dim dcProductCode = New DataColumn("ProductCode")
            Dim dcProductName = New DataColumn("ProductName")
            Dim dcQuantity = New DataColumn("Quantity", GetType(Double))
            dtTemp.Columns.Add(dcProductItemId)
            dtTemp.Columns.Add(dcProductCode)
            dtTemp.Columns.Add(dcProductName)
            dtTemp.Columns.Add(dcQuantity)
            For Each objRow As DataRow In dtRecords.Rows
                If (objRow(0).ToString.Contains("-")) Then
                    arrProductValues = objRow(0).ToString.Split("-")
                Else
                    arrProductValues(0) = objRow(0).ToString
                    arrProductValues(1) = "999"
                    arrProductValues(2) = "999"
                End If
                objNewRow = dtTemp.NewRow()
                objproductRow = GetProductInfo(arrProductValues(0), arrProductValues(1), arrProductValues(2))
                If Not objproductRow Is Nothing Then
                    objNewRow("ProductItemId") = objproductRow(0)
                    objNewRow("ProductCode") = objRow(0)
                    objNewRow("ProductName") = objproductRow(1)
                    ' The value is converted on assignment to the Double Quantity column, so
                    ' non-numeric text throws.
                    objNewRow("Quantity") = objRow(1)
                    dtTemp.Rows.Add(objNewRow)
                End If
            Next
            Return dtTemp
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Log text shared by the loaders and GetProductInfo. It starts with a heading, is only ever
    ''' appended to, and builds up for the life of this instance.
    ''' </summary>
    Private strNonExistentProducts As String = "Following products are not defined in system..." & vbNewLine & vbNewLine
    ''' <summary>
    ''' GetProductInfo clears this on every call and fills it only when the customer SKU fallback
    ''' finds a match.
    ''' </summary>
    Private strCustomerOrginalCode As String
    ''' <summary>
    ''' First tries an exact match on product, size and combination codes, returning product_item_id
    ''' and item_name. If nothing matches and the IsCutomerOldBarcodeEnabled setting is on, it looks
    ''' up the product code as a CustomerSKUCode. That row also carries the composed code, which is
    ''' saved to strCustomerOrginalCode. Otherwise the code is logged and Nothing is returned. When
    ''' several rows match, the first is used.
    ''' </summary>
    Private Function GetProductInfo(ByVal strProductCode As String, ByVal strSizeCode As String, ByVal strCombinationCode As String) As DataRow
        Dim objDataAdapter As SqlClient.SqlDataAdapter
        Try
            Dim dtProduct As New DataTable()
            Dim dtCustomerSKUCode As New DataTable()
            strCustomerOrginalCode = ""
            Dim strQuery As String = "SELECT product_item_id, item_name FROM tblProductItem " & _
            " INNER JOIN tblDefSizes ON tblProductItem.Size_Id = tblDefSizes.Size_Id" & _
            " INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_Id = tblDefCombinitions.Combinition_Id" & _
            " INNER JOIN tblDefProducts ON tblProductItem.Product_Id = tblDefProducts.Product_Id " & _
            " WHERE tblDefSizes.field_Code = @SizeCode" & _
            " AND tblDefCombinitions.field_Code = @CombinationCode" & _
            " AND tblDefProducts.Product_Code = @ProductCode"

            objDataAdapter = New SqlClient.SqlDataAdapter(strQuery, SQLHelper.CON_STR)
            objDataAdapter.SelectCommand.Parameters.AddWithValue("@SizeCode", strSizeCode)
            objDataAdapter.SelectCommand.Parameters.AddWithValue("@CombinationCode", strCombinationCode)
            objDataAdapter.SelectCommand.Parameters.AddWithValue("@ProductCode", strProductCode)
            objDataAdapter.Fill(dtProduct)
            If dtProduct.Rows.Count = 0 Then
                ' The configuration value is converted to Boolean implicitly, so a value that
                ' cannot be converted throws.
                Dim blnIsCutomerOldBarcodeEnabled As Boolean = Utility.GetSystemConfigurationValue("IsCutomerOldBarcodeEnabled")
                If blnIsCutomerOldBarcodeEnabled Then
                    strQuery = " SELECT     tblProductItem.Product_Item_ID, tblDefProducts.item_name, tblDefProducts.Product_code + '-' + tblDefSizes.field_code + " & _
                                " '-' + tblDefCombinitions.field_code Product_Code FROM tblProductItem " & _
                                " INNER JOIN tblDefSizes ON tblProductItem.Size_Id = tblDefSizes.Size_Id" & _
                                " INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_Id = tblDefCombinitions.Combinition_Id" & _
                                " INNER JOIN tblDefProducts ON tblProductItem.Product_Id = tblDefProducts.Product_Id " & _
                                " WHERE  tblProductItem.CustomerSKUCode = @ProductCode"

                    objDataAdapter = New SqlClient.SqlDataAdapter(strQuery, SQLHelper.CON_STR)
                    objDataAdapter.SelectCommand.Parameters.AddWithValue("@ProductCode", strProductCode)
                    objDataAdapter.Fill(dtCustomerSKUCode)
                    If dtCustomerSKUCode.Rows.Count = 0 Then
                        strNonExistentProducts += System.Environment.NewLine & strProductCode & System.Environment.NewLine
                        Return Nothing
                    End If
                    strCustomerOrginalCode = dtCustomerSKUCode.Rows(0)("Product_Code").ToString
                    Return dtCustomerSKUCode.Rows(0)
                Else
                    strNonExistentProducts += System.Environment.NewLine & strProductCode & System.Environment.NewLine
                    Return Nothing
                End If
            End If

            Return dtProduct.Rows(0)
        Catch ex As Exception
            Throw ex
        Finally
            objDataAdapter = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Lists items with non-zero stock in the shop that are not in any Open physical check for that
    ''' shop. Each has quantity 0 and is sorted by product, size and combination order. The column
    ''' names match what SaveSession expects, so the list can be written directly as a session file.
    ''' </summary>
    Public Function GetProductsNotIncludedInPhyAudit(ByVal intShopID As Integer, ByVal strPath As String) As DataTable
        Dim dtTemp As New DataTable()
        Try
            Dim strQuery As String
            Dim da As SqlClient.SqlDataAdapter
            ' Product-size-color 
            If Not CBool(Utility.GetSystemConfigurationValue("product_code_only")) Then
                strQuery = "SELECT tblProductItem.Product_Item_ID, " & _
                    "tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS ProductCode, "
            Else
                ' Product code only
                strQuery = "SELECT tblProductItem.Product_Item_ID, " & _
                "tblDefProducts.Product_number AS ProductCode, "
            End If
            strQuery += " tblDefProducts.item_name AS ProductName, 0 As Quantity" & _
                        " FROM   tblDefProducts INNER JOIN tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID" & _
                        " INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id" & _
                        " INNER JOIN  tblShopProductInventory ON tblProductItem.Product_Item_ID = tblShopProductInventory.Product_Item_ID " & _
                        " INNER JOIN tblDefSizes On tblDefSizes.size_id = tblProductItem.Size_ID " & _
                        " WHERE  tblShopProductInventory.quantity <> 0 AND tblShopProductInventory.shop_id = " & intShopID & " " & _
                        " AND  tblShopProductInventory.Product_Item_ID not In ( " & _
                        " Select tblPhysicalInventoryItems.Product_Item_ID  " & _
                        " From tblPhysicalInventoryItems INNER JOIN tblPhysicalInventoryChecks ON tblPhysicalInventoryItems.pcheck_id = tblPhysicalInventoryChecks.pcheck_id AND tblPhysicalInventoryItems.shop_id = tblPhysicalInventoryChecks.shop_id " & _
                        " Where (tblPhysicalInventoryChecks.status = 'Open') AND " & _
                        " (tblPhysicalInventoryChecks.shop_id =  " & intShopID & " )) " & _
                        " ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefSizes.sort_order, tblDefSizes.field_code, tblDefCombinitions.sort_order, tblDefCombinitions.field_code"

            da = New SqlClient.SqlDataAdapter(strQuery, SQLHelper.CON_STR)
            da.Fill(dtTemp)
            ' The file is written only when rows exist, so an empty result leaves any existing
            ' file at strPath unchanged.
            If dtTemp.Rows.Count > 0 Then
                SaveSession(dtTemp, strPath)
            End If
            Return dtTemp
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Overwrites strPath with everything logged so far. The heading is written even when no
    ''' product was missing.
    ''' </summary>
    Public Sub WriteLog(ByVal strPath As String)
        Try
            Dim objPhyAuditLogStreamWriter As New System.IO.StreamWriter(strPath)
            objPhyAuditLogStreamWriter.WriteLine(strNonExistentProducts)
            objPhyAuditLogStreamWriter.Close()
        Catch ex As Exception
            Throw ex

        End Try
    End Sub

    ''' <summary>
    ''' Returns the status of the check identified by pcheck_id and shop_id. When the scalar comes
    ''' back as Nothing the result is an empty string, which ViewSessions treats as a missing check.
    ''' </summary>
    Private Function GetPhysicalAuditStatus(ByVal intPCheckId As Integer, ByVal intShopId As Integer) As String
        Try
            Dim strQuery As String = "SELECT status FROM tblPhysicalInventoryChecks " & _
                                     " WHERE pcheck_id = " & intPCheckId & " AND shop_id = " & intShopId

            Dim strStatus As String = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strQuery, Nothing)

            ' In VB, comparing a String to Nothing is also true for an empty string, so both cases
            ' end up as an empty string.
            If strStatus = Nothing Then
                strStatus = ""
            End If

            Return strStatus
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

End Class
