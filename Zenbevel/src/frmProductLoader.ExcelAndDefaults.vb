' Loads product rows from an Excel sheet into a grid and writes default item, price,
' conflict-prevention and inventory rows for products inside a caller's SQL transaction. The load
' button opens a file dialog, and proReadExcelFile reads the sheet through the Jet OLE DB provider
' and binds it to grdAllRecords. Save, called from the save button, is expected to use the
' proDefineDefaultSizeColor overloads. Both overloads call funDefineDefaultPrice and share its
' returned price id. Choosing a line item sets blnWithSizeColor from the combo's bound row, and
' the help popup lists the column order that the two grid enums mirror.
Imports System.Collections.Specialized
Imports System.Data.SqlClient
Imports Microsoft.Jet.OLEDB
Imports Model
Imports Utility
Imports DAL

Partial Public Class frmProductLoader
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Zero-based positions of the loader columns. ProductNumber = 0 is column 1 in the help popup,
    ''' and PurConFactor = 19 is column 20.
    ''' </summary>
    Private Enum EnumGrid
        ProductNumber
        ProductName
        Category
        SubCategory
        ProductGroup
        AgeGroup
        ProductGender
        PackagingType
        LifeType
        ValueAddtionType
        CalSeason
        AcquireType
        PurchaseType
        Supplier
        SupplierOpening
        Comments
        Price
        CostPrice
        BarCode
        PurConFactor
    End Enum
    ''' <summary>
    ''' Same first twenty positions as EnumGrid, plus SizeName through ColorCode at 20–23. These
    ''' match help columns 21–24, which are used for assortment files.
    ''' </summary>
    Private Enum EnumGridWithSizeColor
        ProductNumber
        ProductName
        Category
        SubCategory
        ProductGroup
        AgeGroup
        ProductGender
        PackagingType
        LifeType
        ValueAddtionType
        CalSeason
        AcquireType
        PurchaseType
        Supplier
        SupplierOpening
        Comments
        Price
        CostPrice
        BarCode
        PurConFactor
        SizeName
        SizeCode
        ColorName
        ColorCode
    End Enum

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function
    ''' <summary>
    ''' Opens the chosen workbook, reads its first table with duplicate rows removed, and binds the
    ''' result to grdAllRecords. Any failure shows a format message and reopens the file dialog
    ''' through btnLoadFile_Click. That repeats the read until a file loads or the dialog is
    ''' cancelled.
    ''' </summary>
    Public Sub proReadExcelFile()


        Dim varCon As OleDbConnection

        Try
            Dim dtSchema As DataTable
            Dim adp As OleDbDataAdapter

            Dim lngStart As Long
            Dim lngFileNo As Long
            Dim dts As DataTable

            Dim strCon As String
            Dim strFilePath As String
            Dim strSheetName As String

            Try
                strCon = String.Empty
                strFilePath = String.Empty

                lngStart = 0
                lngFileNo = 0

                Cursor = Cursors.WaitCursor

                ' Cuts the name at its last dot, so "C:\data\items.xls" becomes "C:\data\items".
                ' The Jet Data Source is built from this shortened path.
                If InStrRev(OpenFileDialog1.FileName, ".", -1, CompareMethod.Text) <> 0 Then
                    OpenFileDialog1.FileName = Mid$(OpenFileDialog1.FileName, 1, InStrRev(OpenFileDialog1.FileName, ".", -1, CompareMethod.Text) - 1)
                End If
                ' An empty or "*" name leaves the method before any connection is made. The outer
                ' Finally still runs.
                If Trim(OpenFileDialog1.FileName) = "" Or Trim(OpenFileDialog1.FileName) = "*" Then Exit Sub
                strFilePath = OpenFileDialog1.FileName

                ' HDR=Yes makes the first sheet row the column names. IMEX=1 tells Jet to read
                ' mixed-type columns as text.
                strCon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=""Excel 8.0;HDR=Yes;IMEX=1;"""

                varCon = New OleDbConnection(strCon)

                varCon.Open()

                ' The restriction keeps only entries of type TABLE. Row 0 is then taken as the
                ' sheet, so a workbook with several sheets loads whichever entry Jet lists first.
                dtSchema = varCon.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, _
                    New Object() {Nothing, Nothing, Nothing, "TABLE"})


                strSheetName = (dtSchema.Rows(0).Item("TABLE_NAME")).ToString

                ' DISTINCT * removes rows that are identical in every column before they reach the
                ' grid.
                adp = New OleDbDataAdapter("SELECT DISTINCT *  FROM [" & strSheetName & "]", varCon)

                dts = New DataTable("Product")

                adp.Fill(dts)

                grdAllRecords.DataSource = dts
                ' RetrieveStructure rebuilds the grid columns from the new table, so
                ' ApplyGridSettings runs after it, against those columns.
                grdAllRecords.RetrieveStructure()


                ApplyGridSettings()
                ' Exit Sub inside the inner Try still passes through the outer Finally. That
                ' restores the cursor and closes the connection.
                Exit Sub
            Catch ex As Exception
                ShowErrorMessage(GetMessageString("gMsgInvalidSourceFileFormat"))
                ' Re-entering the load button handler makes the error path interactive. Cancelling
                ' the dialog ends the chain.
                btnLoadFile_Click(Nothing, Nothing)
            End Try

        Finally
            Cursor = Cursors.Default

            varCon.Close()
        End Try


    End Sub
    ''' <summary>
    ''' Scans the string one character at a time and returns True at the first punctuation mark
    ''' found in any of the three groups. If the loop ends without a match, including for an empty
    ''' string, the function returns its default of False.
    ''' </summary>
    Public Function funIsSpecialcharacter(ByVal strProduct As String) As Boolean
        Dim strPosition As String
        For i As Integer = 1 To Len(strProduct)
            strPosition = Mid(strProduct, i, 1)
            If strPosition = "!" Or strPosition = "@" Or strPosition = "#" Or _
                strPosition = "$" Or _
                strPosition = "+" Or _
                strPosition = "-" Or _
                strPosition = "%" Or strPosition = "^" Or _
                strPosition = "&" Or _
                strPosition = "*" Or _
                strPosition = "(" Then
                Return True
            ElseIf strPosition = ":" Or _
                 strPosition = ";" Or _
                 strPosition = "<" Or _
                 strPosition = "," Or _
                 strPosition = ">" Or _
                 strPosition = "?" Or _
                 strPosition = "/" Or _
                 strPosition = "`" Then
                Return True
            ElseIf strPosition = "{" Or strPosition = "}" Or _
                 strPosition = ")" Or _
                 strPosition = "_" Or _
                 strPosition = "." Or _
                 strPosition = "=" Or _
                 strPosition = "|" Or _
                 strPosition = "[" Or _
                 strPosition = "~" Or _
                 strPosition = "]" Then
                Return True
            End If
        Next
    End Function
    ''' <summary>
    ''' Runs strSql on the transaction's own connection and returns only the first row, or Nothing
    ''' when the query yields no rows. The transaction supplies the connection, so callers must pass
    ''' one despite the Optional default. Errors are rethrown to the caller.
    ''' </summary>
    Public Function ReturnDataRow(ByVal strSql As String, Optional ByVal trans As SqlTransaction = Nothing) As DataRow
        Dim sqlDA As New SqlDataAdapter
        Dim dsData As New DataSet
        Dim sqlConn As SqlConnection
        Dim sqlCmd As SqlCommand

        sqlConn = trans.Connection
        sqlCmd = New SqlCommand(strSql)

        Try
            sqlCmd.Connection = sqlConn
            sqlCmd.CommandType = CommandType.Text
            sqlCmd.CommandText = strSql
            sqlCmd.Transaction = trans
            sqlDA.SelectCommand = sqlCmd
            sqlDA.Fill(dsData)
            If dsData.Tables(0).Rows.Count > 0 Then
                Return dsData.Tables(0).Rows(0)
            Else
                Return Nothing
            End If
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Private Sub frmDefCombinitions_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    ''' <summary>
    ''' Fetches this form's security control list, fills the combos, then applies security for
    ''' new-record mode, in that order.
    ''' </summary>
    Private Sub frmDefCombinitions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            FillCombos()
            ApplySecurity(EnumDataMode.NEW_)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmDefCombinitions_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' Ctrl+X closes the form only while btnExit is enabled, so the shortcut obeys the same
    ''' restriction as the button.
    ''' </summary>
    Private Sub frmDefCombinitions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then
                    Me.Close()
                End If
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reading happens only when the dialog returns OK. proReadExcelFile also calls this handler to
    ''' retry after a bad file.
    ''' </summary>
    Private Sub btnLoadFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadFile.Click
        If Me.OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            proReadExcelFile()
        End If
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Errors raised by Save are shown to the user instead of escaping the click event.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveProducts.Click
        Try
            Save()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Creates one product item for product id with the line item's default size and combination,
    ''' then its default price, its conflict-prevention link and, when enabled, a zero inventory
    ''' level. All statements run on trans. Exceptions are rethrown so the caller that owns the
    ''' transaction decides its outcome.
    ''' </summary>
    Private Sub proDefineDefaultSizeColor(ByVal id As Integer, ByVal trans As SqlTransaction, ByVal Price As Double, ByVal BarCode As String)
        Dim DBAcces As DataTable
        Dim Avg As Double
        Dim Product_item_ID As Long
        Try
            Dim intProduct As Long
            Dim intCombinition As Long
            Dim intSize As Long
            Dim intPrice As Integer

            Dim strSQL As String
            Dim objActivity As Model.ActivityLog

            intProduct = id
            ' The default combination is the READONLY row with field_code '999' for the line item
            ' selected in cmbLineItem. If none exists, intCombinition stays 0 and that 0 is
            ' inserted.
            strSQL = "" _
                & "SELECT combinition_id, readonly, field_name, line_item_id" _
                & " From tblDefCombinitions WHERE " _
                & "(field_code = '999') AND (readonly = 'READONLY') AND (line_item_id = " & cmbLineItem.SelectedValue & ")"
            DBAcces = New DAL.DALReports().GetDataTable(strSQL, trans)
            If DBAcces.Rows.Count <> 0 Then
                intCombinition = CLng(DBAcces.Rows(0).Item(0))
            End If
            ' The default size is found the same way, and intSize likewise stays 0 when no row
            ' matches.
            strSQL = "" _
            & "SELECT size_id, readonly, field_name" _
            & " From tblDefSizes WHERE " _
            & "(field_code = '999') AND (readonly = 'READONLY') AND (line_item_id = " & cmbLineItem.SelectedValue & ")"
            DBAcces = New DAL.DALReports().GetDataTable(strSQL, trans)

            If DBAcces.Rows.Count <> 0 Then
                intSize = CLng(DBAcces.Rows(0).Item(0))
            End If

            ' ISNULL turns a missing average cost into 0, and Val parses the text. If the product
            ' row is absent, Avg keeps its initial 0.
            strSQL = "" _
            & "SELECT isnull(Average_cost,0) as CostPrice " _
            & " FROM tblDefProducts Where Product_id = " & intProduct & ""
            DBAcces = New DAL.DALReports().GetDataTable(strSQL, trans)
            If DBAcces.Rows.Count <> 0 Then
                Avg = Val(DBAcces.Rows(0).Item(0).ToString)

            End If
            ' The apostrophe doubling in BarCode keeps it a single SQL string literal.
            ' SCOPE_IDENTITY returns the new item id in the same batch.
            strSQL = "INSERT INTO tblProductItem (product_id, size_id, Combinition_ID,Avg_Cost_Price, CustomerSKUCode)" _
                    & " VALUES (" & intProduct & ", " & intSize & ", " & intCombinition & "," & Avg & ", '" & Replace(BarCode, "'", "''") & "')" _
                    & " select SCOPE_IDENTITY()"
            Product_item_ID = Convert.ToInt64(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL))

            ' This explicit-id form is never executed. It is only stored as the activity log's
            ' SQL, so the log records the id the insert actually produced.
            strSQL = "INSERT INTO tblProductItem (Product_Item_ID, product_id, size_id, Combinition_ID,Avg_Cost_Price, CustomerSKUCode) " _
                   & " VALUES (" & Product_item_ID & ",  " & intProduct & ", " & intSize & ", " & intCombinition & "," & Avg & ", '" & Replace(BarCode, "'", "''") & "')" _
                   & " select ident_current('tblProductItem') "


            objActivity = New Model.ActivityLog
            objActivity.TableName = "tblProductItem"
            objActivity.SQLType = "INSERT"
            objActivity.ShopID = 0
            objActivity.UserID = gObjUserInfo.UserID
            objActivity.SQL = strSQL
            UtilityDAL.BuildSQLLog(objActivity, trans)

            ' The price row must exist before the conflict-prevention insert, because its identity
            ' fills product_price_id there.
            intPrice = funDefineDefaultPrice(Product_item_ID, Price, trans)

            ' Each constraint is dropped only if it exists, so repeat calls do not fail. Running
            ' this before the insert means those two foreign keys no longer apply to the new row.
            strSQL = " if exists (select * from sysconstraints where constid= object_id('FK_tblConflictPrevention_tblDefProductCombinitions'))  begin  ALTER TABLE tblConflictPrevention   " & _
                                        " DROP CONSTRAINT  FK_tblConflictPrevention_tblDefProductCombinitions  End  if exists (select * from sysconstraints where constid= object_id('FK_tblConflictPrevention_tblDefProductSizes'))   begin  ALTER TABLE tblConflictPrevention  " & _
                                        " DROP CONSTRAINT  FK_tblConflictPrevention_tblDefProductSizes  End "

            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing)

            strSQL = "INSERT INTO [tblConflictPrevention] " _
                     & " ([product_size_id],[Product_combinition_id] ,[product_price_id] ,[product_item_id]) " _
                     & " VALUES (" & intSize & "," & intCombinition & "," & intPrice & "," _
                     & Product_item_ID & ") "

            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing)

            ' The inventory level row is added only when the decrypted "Version" configuration
            ' value equals "1". It is created for the current user's shop with minimum, optimum
            ' and maximum all 0.
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = "1" Then
                strSQL = "INSERT INTO tblDefProductInvLevelNBlock" _
                        & "(shop_id, min_level, opt_level, max_level, Product_Item_ID) " _
                        & "  VALUES" _
                        & "(" & gObjUserInfo.ShopInfo.ShopID & ",  0, " _
                        & " 0,  0, " & Product_item_ID & ")" _
                        & " select SCOPE_IDENTITY()"

                Dim ProductInventoryLevelID As Int64 = Convert.ToInt64(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL))

                strSQL = "INSERT INTO tblDefProductInvLevelNBlock(product_inventory_id, shop_id, min_level, opt_level, max_level, Product_Item_ID)  " _
                        & " VALUES(" & ProductInventoryLevelID & ", " & gObjUserInfo.ShopInfo.ShopID & ",  0, " _
                        & " 0,  0, " & Product_item_ID & ") "

                ' The activity object from the item insert is reused. Its fields are overwritten
                ' before the second log call.
                objActivity.TableName = "tblDefProductInvLevelNBlock"
                objActivity.SQLType = "INSERT"
                objActivity.ShopID = 0
                objActivity.UserID = gObjUserInfo.UserID
                objActivity.SQL = strSQL
                UtilityDAL.BuildSQLLog(objActivity, trans)


            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Same sequence as the other overload, except the caller supplies the size and color ids
    ''' directly instead of looking up the line item's defaults. ColorID is written into the
    ''' Combinition_ID column and product_combinition_id. This overload creates no inventory level
    ''' row.
    ''' </summary>
    Private Sub proDefineDefaultSizeColor(ByVal id As Integer, ByVal trans As SqlTransaction, ByVal Price As Double, ByVal BarCode As String, ByVal SizeID As Integer, ByVal ColorID As Integer)
        Dim DBAcces As DataTable
        Dim Avg As Double
        Dim Product_item_ID As Long
        Try
            Dim intProduct As Long
            Dim intSize As Long
            Dim intColor As Long
            Dim intPrice As Integer

            Dim strSQL As String
            Dim objActivity As Model.ActivityLog
            intSize = SizeID
            intProduct = id
            intColor = ColorID


            strSQL = "" _
            & "SELECT isnull(Average_cost,0) as CostPrice " _
            & " FROM tblDefProducts Where Product_id = " & intProduct & ""
            DBAcces = New DAL.DALReports().GetDataTable(strSQL, trans)
            If DBAcces.Rows.Count <> 0 Then
                Avg = Val(DBAcces.Rows(0).Item(0).ToString)

            End If
            strSQL = "INSERT INTO tblProductItem (product_id, size_id, Combinition_ID,Avg_Cost_Price, CustomerSKUCode)" _
                              & " VALUES (" & intProduct & ", " & intSize & ", " & intColor & "," & Avg & ", '" & Replace(BarCode, "'", "''") & "')" _
                              & " select SCOPE_IDENTITY()"
            Product_item_ID = Convert.ToInt64(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL))

            ' As in the other overload, this statement only feeds the activity log, carrying the
            ' identity returned by the insert just executed.
            strSQL = "INSERT INTO tblProductItem (Product_Item_ID, product_id, size_id, Combinition_ID,Avg_Cost_Price, CustomerSKUCode) " _
                      & " VALUES (" & Product_item_ID & ",  " & intProduct & ", " & intSize & ", " & intColor & "," & Avg & ", '" & Replace(BarCode, "'", "''") & "') "
            objActivity = New Model.ActivityLog
            objActivity.TableName = "tblProductItem"
            objActivity.SQLType = "INSERT"
            objActivity.ShopID = 0
            objActivity.UserID = gObjUserInfo.UserID
            objActivity.SQL = strSQL
            UtilityDAL.BuildSQLLog(objActivity, trans)

            intPrice = funDefineDefaultPrice(Product_item_ID, Price, trans)

            strSQL = " if exists (select * from sysconstraints where constid= object_id('FK_tblConflictPrevention_tblDefProductCombinitions'))  begin  ALTER TABLE tblConflictPrevention   " & _
                                        " DROP CONSTRAINT  FK_tblConflictPrevention_tblDefProductCombinitions  End  if exists (select * from sysconstraints where constid= object_id('FK_tblConflictPrevention_tblDefProductSizes'))   begin  ALTER TABLE tblConflictPrevention  " & _
                                        " DROP CONSTRAINT  FK_tblConflictPrevention_tblDefProductSizes  End "

            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing)

            strSQL = "INSERT INTO [tblConflictPrevention] " _
                     & " ([product_size_id],[product_combinition_id] ,[product_price_id] ,[product_item_id]) " _
                     & " VALUES (" & intSize & "," & intColor & "," & intPrice & "," _
                     & Product_item_ID & ") "

            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing)


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a READONLY price starting today for the item and returns its identity. Callers then
    ''' store that id as product_price_id. A second statement with that id is built only for the
    ''' activity log.
    ''' </summary>
    Private Function funDefineDefaultPrice(ByVal itemID As Integer, ByVal dblPrice As Double, ByVal trans As SqlTransaction) As Integer
        Try
            Dim intPriceID As Int64
            Dim strSQL As String
            Dim objActivity As Model.ActivityLog

            ' The start date is written as a yyyy/MM/dd literal. dblPrice is concatenated as text.
            strSQL = "Insert into tblDefProductPrice (Product_item_ID, Product_Price, Start_Date, readonly) VALUES (" & itemID & ", " & dblPrice & ", '" & Date.Now.ToString("yyyy/MM/dd") & "','READONLY') Select SCOPE_IDENTITY()"
            intPriceID = Convert.ToInt64(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL))

            strSQL = "Insert into tblDefProductPrice (product_price_id, Product_item_ID, Product_Price, Start_Date, readonly) VALUES (" & intPriceID & "," & itemID & ", " & dblPrice & ", '" & Date.Now.ToString("yyyy/MM/dd") & "','READONLY')"

            objActivity = New Model.ActivityLog
            objActivity.TableName = "tblDefProductPrice"
            objActivity.SQLType = "INSERT"
            objActivity.ShopID = 0
            objActivity.UserID = gObjUserInfo.UserID
            objActivity.SQL = strSQL
            UtilityDAL.BuildSQLLog(objActivity, trans)
            Return intPriceID
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Private Sub cmbLineItem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLineItem.SelectedIndexChanged
        Try
            ' Index 0 counts as no line item, which clears the size/color flag. Any later entry
            ' shows the TypeGuessRows hint, because Jet infers Excel column types from sampled
            ' rows.
            If cmbLineItem.SelectedIndex > 0 Then
                Dim msg As String

                msg = "Please change following Value in registory to get all records from excel file" & vbCrLf
                msg = msg & "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Jet\4.0\Engines\Excel" & vbCrLf
                msg = msg & "double click on TypeGuessRows and set its value to zero"
                Help.ShowPopup(Me.cmbLineItem, msg, Me.cmbLineItem.PointToScreen(New Point(0, Me.cmbLineItem.Height)))
                ' If the "With Size color" value cannot be converted, the Catch clears the flag
                ' and shows the error.
                blnWithSizeColor = CType(CType(Me.cmbLineItem.SelectedItem, System.Data.DataRowView)("With Size color"), Boolean)
            Else
                blnWithSizeColor = False
            End If

        Catch ex As Exception
            blnWithSizeColor = False
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the expected sheet layout. Help columns 6–10 fill the enum positions AgeGroup through
    ''' ValueAddtionType in the order Variable 1, 4, 2, 3, 5.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Dim msg As New Text.StringBuilder

        msg.AppendLine("Columns sequence for product loader file")
        msg.AppendLine("")
        msg.AppendLine("1.  Product Number       2.   Product Name            3.  Category")
        msg.AppendLine("4.  Sub Category            5.  Product Group            6.  Product Variable 1")
        msg.AppendLine("7.  Product Variable 4    8.   Product Variable 2     9.  Product Variable 3")
        msg.AppendLine("10. Product Variable 5   11. Cal Season                12. Acquire Type")
        msg.AppendLine("13. Purchase Type        14. Supplier                     15. Supplier Opening")
        msg.AppendLine("16. Comments                17. Price                         18. Cost Price")
        msg.AppendLine("19. Barcode                   20. Purchase Conversoin Factor")

        msg.AppendLine("")
        msg.AppendLine("for assortment, define 4 more columns")
        msg.AppendLine("")
        msg.AppendLine("21. Size Name            22. Size Code")
        msg.AppendLine("23. Color Name           24. Color Code")

        msg.AppendLine("")
        ' With HDR=Yes, the header row supplies column names.
        msg.AppendLine("Note: There should be 1 empty row after columns header")

        Help.ShowPopup(Me.btnHelp, msg.ToString, Me.btnHelp.PointToScreen(New Point(0, Me.btnHelp.Height)))
    End Sub

End Class
