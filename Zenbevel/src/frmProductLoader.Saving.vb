Imports Utility
Imports Utility.ModUtlConfiguration
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Windows.Forms
Imports System.Text
Imports System.IO


Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Utility.ModUTLCommonFunctions

Imports Microsoft.Reporting
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports DAL

Partial Public Class frmProductLoader
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "User Methods"

    ' *********************************************************************************
    '   Procedure Name  : Save
    '   Description     : Saves the record
    '   Created         : 3/7/2006
    '   Modified        : 4/25/06
    ' ********************************************************************************
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

        ' The form must be open as an MDI child of MDIParent1, because the parent's mdiProgressBar
        ' is read through this cast. The cast runs before the Try. If the form has another parent
        ' or none, the exception goes straight to the caller, with no rollback and no Finally.
        ' Whatever value the shared bar held before the import is replaced below.
        Dim ObjProgress As ToolStripProgressBar = CType(Me.MdiParent, MDIParent1).mdiProgressBar
        ' A new connection is built from DAL.SQLHelper.CON_STR on each call. Every statement that
        ' is handed objTrans below, including those passed on to BuildSQLLog and
        ' proDefineDefaultSizeColor, goes through this one connection.
        Dim objConection As New SqlConnection(DAL.SQLHelper.CON_STR)
        ' Open also runs before the Try. If it fails, Save ends with that exception before
        ' anything has been read or written, and the Finally block does not run.
        objConection.Open()
        ' The connection is opened and the transaction begun before the Try. Every lookup and
        ' insert below is handed objTrans, so rows written earlier in the file are visible to
        ' later lookups. A failure anywhere rolls all of them back in the outer Catch.
        Dim objTrans As SqlTransaction = objConection.BeginTransaction()
        ' Everything from here to the commit sits in one Try, so a failure in any row aborts the
        ' whole file. Rows are never committed one at a time. The rejection log is written only
        ' after Commit, so a failed run leaves the log file as it was.
        Try
            ' The wait cursor stays up for the whole import, including the message boxes shown
            ' after the commit. Finally sets Cursors.Default back on every exit.
            Cursor = Cursors.WaitCursor
            ' Leaving here, or at the confirmation check, still runs the Finally block, which
            ' resets the progress bar, closes the connection and restores the cursor. Nothing has
            ' been written at this point.
            If Not IsValidate(EnumDataMode.Insert, "") Then Exit Function
            ' intChoice starts as Yes. With confirmations switched off, the check two lines below
            ' lets the import through without asking.
            Dim intChoice As DialogResult = DialogResult.Yes
            ' The prompt appears only when gblnShowSaveConfirmationMessages is set. Otherwise
            ' intChoice stays Yes and the import goes ahead.
            If gblnShowSaveConfirmationMessages Then intChoice = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)

            ' Leaving here returns False, the function's default value, because Save is set to
            ' True only after a commit. The transaction has been begun, but no statement has been
            ' sent through it.
            If intChoice <> DialogResult.Yes Then Exit Function

            ' The log object is created before the mode branch, so both loops share it.
            Dim objActivityLog As New Model.ActivityLog

            ' Grouping is removed so GetRow(index) walks plain record rows in order. The
            ' index-based loops and the row numbers written to the log depend on that.
            grdAllRecords.RootTable.Groups.Clear()
            '----------------------------------------------------------
            'using datagrid in edit mode save records in database or update records
            Dim lngReturnValue As Integer
            Dim lngProductID As Long = 0
            Dim strSQL As String = String.Empty
            Dim rowDuplicate As DataRow
            Dim intLineitemGroupID As Int32

            ' Minimum and Maximum are set before any Increment, so each grid index moves the bar
            ' one step up from zero. With 10 grid records the maximum is 11, and after the last
            ' index (9) the bar stands at 9.
            ObjProgress.Minimum = 0
            ' The maximum is RecordCount + 1, while each loop increments once per index from 1 to
            ' RecordCount - 1, so the bar stops short of full. It is reset to 0 once the file is
            ' processed and again in Finally.
            ObjProgress.Maximum = grdAllRecords.RecordCount + 1
            ' This line item scopes the category, product group, age group, packaging code, size
            ' and colour lookups. Gender, life type, value addition, season and supplier lookups
            ' match on field_name alone.
            intLineitemGroupID = cmbLineItem.SelectedValue

            ' Cost_Type, Basic_designed and status are written as 1, Sort_Order as 0, and
            ' Creation_Date as the server's GetDate(). The trailing select makes ExecuteScaler
            ' return the new product id. The activity-log copies of this statement repeat these
            ' constants, so a change here has to be made there as well.
            Dim strProductSQL As String = " INSERT INTO tblDefProducts (line_item_id, Product_number, " _
                        & "Product_code, item_name, category_id, " _
                        & "Product_group_id, Age_groups_id, Gender, " _
                        & "Packaging_code_id, product_life_type, Value_addition_by_ID, " _
                        & "calendar_season_id, Acquire_type, Purchase_type, supplier_id, " _
                        & "Technical_details, Cost_Type, Basic_designed,Creation_Date,status,Average_cost, SubCategory_ID, Sort_Order, Pur_Con_factor ) " _
                        & "VALUES     (@LineItemID, @ProductNumber, @ProductCode, @ProductName, " _
                        & " @CategoryID, @ProductGroupID, @AgeGroupID, @GenderID, @PackagingCodeID , " _
                        & "@ProductLifeID, @ValueAdditionID, @CalendarSeasonID, @AcquireTypeID, @PurchaseTypeID, @SupplierID, " _
                        & "@TechnicalDetails, 1, 1 , GetDate(), 1 , @AverageCost, @SubCategoryID, 0 , @Pur_Con_factor) select SCOPE_IDENTITY()"

            ' The array is built once and shared by both loops. Slot 0 is fixed to the selected
            ' line item. Slots 4 to 17 are cleared for each new product and then set only where the
            ' matching grid cell is filled or a lookup succeeds.
            Dim paramArr(18) As SqlParameter
            ' Cell map for each row: 0 code (used for both number and code), 1 name, 2 category, 3
            ' subcategory, 4 product group, 5 age group, 6 gender, 7 packaging code, 8 life type,
            ' 9 value addition, 10 season, 11 acquire type, 12 purchase type, 13 supplier, 14
            ' supplier opening balance, 15 technical details, 16 and 18 passed to
            ' proDefineDefaultSizeColor, 17 average cost, 19 purchase conversion factor, 20 to 23
            ' size name, size code, colour name, colour code.
            paramArr(0) = SQLHelper.CreateParameter("@LineItemID", SqlDbType.Int, cmbLineItem.SelectedValue)
            ' Slots 1 to 3 are outside the 4-to-17 reset loop, because every new product
            ' overwrites them with the code and the cleaned name before the insert runs. The
            ' number and code are bound as VarChar and the name as NVarChar.
            paramArr(1) = SQLHelper.CreateParameter("@ProductNumber", SqlDbType.VarChar, Nothing)
            paramArr(2) = SQLHelper.CreateParameter("@ProductCode", SqlDbType.VarChar, Nothing)
            paramArr(3) = SQLHelper.CreateParameter("@ProductName", SqlDbType.NVarChar, Nothing)
            ' Slot 4 carries the category id, whether found or newly created. The subcategory
            ' lookup and insert read it back from this slot, so the category step must run before
            ' the subcategory step.
            paramArr(4) = SQLHelper.CreateParameter("@CategoryID", SqlDbType.Int, Nothing)
            paramArr(5) = SQLHelper.CreateParameter("@ProductGroupID", SqlDbType.Int, Nothing)
            paramArr(6) = SQLHelper.CreateParameter("@AgeGroupID", SqlDbType.Int, Nothing)
            paramArr(7) = SQLHelper.CreateParameter("@GenderID", SqlDbType.Int, Nothing)
            paramArr(8) = SQLHelper.CreateParameter("@PackagingCodeID", SqlDbType.Int, Nothing)
            paramArr(9) = SQLHelper.CreateParameter("@ProductLifeID", SqlDbType.Int, Nothing)
            paramArr(10) = SQLHelper.CreateParameter("@ValueAdditionID", SqlDbType.Int, Nothing)
            paramArr(11) = SQLHelper.CreateParameter("@CalendarSeasonID", SqlDbType.Int, Nothing)
            paramArr(12) = SQLHelper.CreateParameter("@AcquireTypeID", SqlDbType.Int, Nothing)
            paramArr(13) = SQLHelper.CreateParameter("@PurchaseTypeID", SqlDbType.Int, Nothing)
            paramArr(14) = SQLHelper.CreateParameter("@SupplierID", SqlDbType.Int, Nothing)
            paramArr(15) = SQLHelper.CreateParameter("@TechnicalDetails", SqlDbType.NVarChar, Nothing)
            ' Slot 16 is bound as Float but is given the trimmed text of cell 17. Slot 17 holds
            ' the subcategory id, not a cost. Slot 18 is bound as Decimal and gets the numeric
            ' result of Val on cell 19.
            paramArr(16) = SQLHelper.CreateParameter("@AverageCost", SqlDbType.Float, Nothing)
            paramArr(17) = SQLHelper.CreateParameter("@SubCategoryID", SqlDbType.Int, Nothing)
            ' Slot 18 needs no reset, because every new product assigns it, either the Val result
            ' or 0.
            paramArr(18) = SQLHelper.CreateParameter("@Pur_Con_factor", SqlDbType.Decimal, Nothing)

            Dim intGroupID As Int32
            ' rowDuplicate is scratch space that every lookup in both loops overwrites. Any id
            ' needed later is therefore copied into a parameter slot or a local variable before
            ' the next lookup runs.
            rowDuplicate = Nothing
            ' The rejection log is kept in memory for the whole run and written to disk in one go
            ' after the commit.
            Dim stbLogMessage As New StringBuilder()
            ' This counts every rejected row, whatever the reason, not only duplicate codes. The
            ' message after commit reports this total as products not saved.
            Dim intDuplicateCounter As Int32 = 0
            Dim rowDlp As DataRow

            ' Product-only mode ignores the size and colour cells. This branch commits and leaves
            ' through Exit Try, so the size-and-colour loop below runs only when blnWithSizeColor
            ' is set.
            If Not blnWithSizeColor Then
                ' Each log line is the row number, two tabs and the product code. A reason is
                ' appended only for the missing-code and missing-name cases.
                stbLogMessage.AppendLine("Record Number        Product Code")
                ' Index 0 is never read; the loop covers indexes 1 to RecordCount - 1.
                For intLoopCounter As Integer = 1 To grdAllRecords.RecordCount - 1
                    ' DoEvents lets the form repaint the progress bar while the transaction is
                    ' open. Any input handled here runs in the middle of the import.
                    Application.DoEvents()
                    Application.DoEvents()
                    Application.DoEvents()
                    Application.DoEvents()
                    Application.DoEvents()
                    Application.DoEvents()
                    Application.DoEvents()
                    ' Increment runs before the row checks, so a rejected row moves the bar
                    ' exactly as a saved row does.
                    ObjProgress.Increment(1)

                    ' The checks run in order and the first failure rejects the row: empty code,
                    ' then empty name, then a code already in tblDefProducts.
                    If grdAllRecords.GetRow(intLoopCounter).Cells(0).Text.Trim = String.Empty Then
                        ' In this mode each index either hits one of the three rejection branches
                        ' or reaches the product insert. The final count is therefore the number
                        ' of indexes from 1 to RecordCount - 1 that stored no product.
                        intDuplicateCounter = intDuplicateCounter + 1
                        ' The logged number is the grid index plus 2, so index 1 is reported as
                        ' row 3.
                        stbLogMessage.Append(intLoopCounter + 2)
                        ' In this branch the code cell holds nothing or only whitespace. The line
                        ' therefore shows little more than the row number and the reason text.
                        stbLogMessage.Append(vbTab)
                        stbLogMessage.Append(vbTab)
                        stbLogMessage.Append(grdAllRecords.GetRow(intLoopCounter).Cells(0).Text + "   Product Cod not Given")
                        stbLogMessage.AppendLine()
                    ElseIf grdAllRecords.GetRow(intLoopCounter).Cells(1).Text.Trim = String.Empty Then
                        ' Here the code is present, so the log line names the product whose name
                        ' cell was blank.
                        intDuplicateCounter = intDuplicateCounter + 1
                        stbLogMessage.Append(intLoopCounter + 2)
                        stbLogMessage.Append(vbTab)
                        stbLogMessage.Append(vbTab)
                        stbLogMessage.Append(grdAllRecords.GetRow(intLoopCounter).Cells(0).Text + "   Product Name not Given")
                        stbLogMessage.AppendLine()
                    Else
                        'for storing record in product table
                        strSQL = "Select Product_Code From tblDefProducts Where Product_Code ='" & grdAllRecords.GetRow(intLoopCounter).Cells(0).Text.Replace("'", "''") & "'"
                        ' The lookup runs inside objTrans, so it also finds a product inserted by
                        ' an earlier row of the same file. Take two rows both coded A1 at indexes
                        ' 1 and 2: index 1 is inserted, and index 2 is logged as row 4 with no
                        ' reason text.
                        rowDuplicate = ReturnDataRow(strSQL, objTrans)

                        If Not rowDuplicate Is Nothing Then
                            ' A code that already exists counts toward the same total as a missing
                            ' code or name. The message at the end does not tell these cases
                            ' apart.
                            intDuplicateCounter = intDuplicateCounter + 1
                            stbLogMessage.Append(intLoopCounter + 2)
                            stbLogMessage.Append(vbTab)
                            stbLogMessage.Append(vbTab)
                            ' Duplicate-code lines carry no reason text, unlike the two checks
                            ' above.
                            stbLogMessage.Append(grdAllRecords.GetRow(intLoopCounter).Cells(0).Text)
                            stbLogMessage.AppendLine()
                        Else

                            ' The reset makes every optional column NULL unless this row fills it.
                            ' Without it, a blank cell would inherit the id left by the previous
                            ' product, since the same array serves every row.
                            For intParam As Integer = 4 To 17
                                paramArr(intParam).Value = System.DBNull.Value
                            Next
                            ' Product_number and Product_code both take the untrimmed code cell.
                            paramArr(1).Value = grdAllRecords.GetRow(intLoopCounter).Cells(0).Text
                            paramArr(2).Value = grdAllRecords.GetRow(intLoopCounter).Cells(0).Text


                            ' Splitting on single spaces and dropping empty pieces collapses inner
                            ' runs of spaces: "Blue   Cotton  Shirt " becomes "Blue Cotton Shirt".
                            ' A name with no space is only trimmed.
                            Dim lstLogMessage() As String = grdAllRecords.GetRow(intLoopCounter).Cells(1).Text.Split(" ")
                            ' stritem_name collects the pieces of the name joined by single
                            ' spaces.
                            Dim stritem_name As String = String.Empty
                            ' A length greater than 1 means the name held at least one space. Only
                            ' then is the piece-by-piece rebuild used.
                            If lstLogMessage.Length > 1 Then
                                For Each item As String In lstLogMessage
                                    ' Empty pieces come from leading, trailing or repeated spaces.
                                    ' For "  Shirt" the split gives two empty strings and Shirt,
                                    ' and only Shirt is kept. Tabs are not split points, but Trim
                                    ' removes them from the ends of each piece.
                                    If item = String.Empty Then
                                        Continue For
                                    End If
                                    If stritem_name = String.Empty Then
                                        stritem_name = item.Trim
                                    Else
                                        stritem_name = stritem_name & " " & item.Trim
                                    End If
                                Next
                                ' A name made only of spaces never reaches this line, because the
                                ' empty-name check above has already rejected that row.
                                paramArr(3).Value = stritem_name
                            Else
                                ' With no space in the name, Split returns one piece, so the cell
                                ' is simply trimmed. "Shirt  " is stored as "Shirt".
                                paramArr(3).Value = grdAllRecords.GetRow(intLoopCounter).Cells(1).Text.Trim()
                            End If

                            ' Cell 3 is read only inside this block. A subcategory given without a
                            ' category is ignored, and SubCategory_ID stays NULL from the reset.
                            If Not grdAllRecords.GetRow(intLoopCounter).Cells(2).Text.Trim = String.Empty Then

                                ' A category name matches only within the selected line item; the
                                ' same name under another line item has its own row.
                                strSQL = "Select category_id From tblDefCategory Where field_name = N'" & grdAllRecords.GetRow(intLoopCounter).Cells(2).Text.Trim.Replace("'", "''") & "'  and line_item_id =" & intLineitemGroupID & ""
                                ' When the name is not found, the Else branch below creates the
                                ' category. After this block, slot 4 therefore holds an id
                                ' whenever cell 2 has text.
                                rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                If Not rowDuplicate Is Nothing Then
                                    ' From here on, paramArr(4) holds the category id.
                                    ' rowDuplicate is reused for the next lookup, so later lines
                                    ' read the category from the slot, not from the row.
                                    paramArr(4).Value = rowDuplicate.Item(0)
                                    ' An empty subcategory cell leaves slot 17 as DBNull, so the
                                    ' product gets a category but no subcategory.
                                    If Not grdAllRecords.GetRow(intLoopCounter).Cells(3).Text.Trim = String.Empty Then
                                        ' Subcategories are kept in tblDefDefects, with the parent
                                        ' category id stored in its line_item_id column. The same
                                        ' subcategory name under two categories therefore resolves
                                        ' to two ids. The id found or created here is written to
                                        ' SubCategory_ID through slot 17.
                                        strSQL = "Select [defect_id] From [tblDefDefects] Where field_name =N'" & grdAllRecords.GetRow(intLoopCounter).Cells(3).Text.Trim.Replace("'", "''") & "'  and line_item_id =" & rowDuplicate.Item(0) & ""
                                        ' The select string is built from rowDuplicate before this
                                        ' line replaces it, so the category id is read while the
                                        ' category row is still held.
                                        rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                        If rowDuplicate Is Nothing Then
                                            ' The insert and the identity read go in one batch,
                                            ' and ExecuteScaler returns the trailing select.
                                            ' SCOPE_IDENTITY returns the identity this insert
                                            ' generated.
                                            strSQL = "insert into [tblDefDefects] ([line_item_id], " _
                                            & "[field_name], [field_code], [sort_order]) " _
                                            & "Values ( " & paramArr(4).Value & ",  " _
                                            & "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(3).Text.Trim.Replace("'", "''") & "', " _
                                            & "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(3).Text.Trim.Replace("'", "''") & "', 0)" _
                                            & " Select SCOPE_IDENTITY()"
                                            ' The new subcategory id goes into slot 17 for
                                            ' SubCategory_ID.
                                            paramArr(17).Value = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)

                                            ' This second statement is never executed. It only
                                            ' rebuilds the insert with the explicit id, so the
                                            ' activity log records the row as it was stored. Every
                                            ' "insert, read the id, rebuild with the id,
                                            ' BuildSQLLog" block in this method follows the same
                                            ' pattern.
                                            strSQL = "insert into [tblDefDefects] (defect_id , [line_item_id], " _
                                            & "[field_name], [field_code], [sort_order]) " _
                                            & "Values (" & paramArr(17).Value & ",  " _
                                            & paramArr(4).Value & ",  " _
                                            & "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(3).Text.Trim.Replace("'", "''") & "', " _
                                            & "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(3).Text.Trim.Replace("'", "''") & "', 0)"
                                            ' objActivityLog is one shared object. All four fields
                                            ' are set again before each BuildSQLLog call, so
                                            ' nothing carries over from the previous entry. ShopID
                                            ' is always 0 in this method.
                                            objActivityLog.TableName = "tbldefdefects"
                                            objActivityLog.SQLType = "INSERT"
                                            objActivityLog.ShopID = 0
                                            objActivityLog.UserID = gObjUserInfo.UserID
                                            objActivityLog.SQL = strSQL
                                            ' BuildSQLLog is given objTrans, like every other
                                            ' write in this method.
                                            DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)

                                        Else
                                            ' An existing subcategory is reused as it is. Nothing
                                            ' is written to tblDefDefects and no log entry is
                                            ' made.
                                            paramArr(17).Value = rowDuplicate.Item(0)
                                        End If
                                    End If
                                Else
                                    ' An unknown category is created under the selected line item,
                                    ' with field_code equal to its name.
                                    strSQL = "INSERT INTO tblDefCategory ( line_item_id, field_name, field_code) " & _
                                                    " VALUES ( " & intLineitemGroupID & ", N'" & grdAllRecords.GetRow(intLoopCounter).Cells(2).Text.Trim.Replace("'", "''") & "' , " & _
                                                    "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(2).Text.Trim.Replace("'", "''") & "' ) " & _
                                                    " Select SCOPE_IDENTITY()"
                                    ' Slot 4 now holds the new category id, which the subcategory
                                    ' insert below also uses.
                                    paramArr(4).Value = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)

                                    strSQL = "INSERT INTO tblDefCategory (category_id,  line_item_id, field_name, field_code) " & _
                                                    " VALUES (" & paramArr(4).Value & ",  " & intLineitemGroupID & ", N'" & grdAllRecords.GetRow(intLoopCounter).Cells(2).Text.Trim.Replace("'", "''") & "' , " & _
                                                    "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(2).Text.Trim.Replace("'", "''") & "' ) "
                                    objActivityLog.TableName = "tblDefCategory"
                                    objActivityLog.SQLType = "INSERT"
                                    objActivityLog.ShopID = 0
                                    objActivityLog.UserID = gObjUserInfo.UserID
                                    objActivityLog.SQL = strSQL
                                    DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)

                                    ' A category created a moment ago cannot have subcategories
                                    ' yet, so the subcategory is inserted directly without a
                                    ' lookup.
                                    If Not grdAllRecords.GetRow(intLoopCounter).Cells(3).Text.Trim = String.Empty Then
                                        strSQL = "insert into [tblDefDefects] ([line_item_id], " _
                                        & "[field_name], [field_code], [sort_order]) " _
                                        & "Values ( " & paramArr(4).Value & ",  " _
                                        & "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(3).Text.Trim.Replace("'", "''") & "', " _
                                        & "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(3).Text.Trim.Replace("'", "''") & "', 0)" _
                                        & " Select SCOPE_IDENTITY()"
                                        ' Slot 4 already holds the new category id, so the
                                        ' subcategory row points at it. Slot 17 then takes the new
                                        ' subcategory id for the product insert.
                                        paramArr(17).Value = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)

                                        strSQL = "insert into [tblDefDefects] (defect_id , [line_item_id], " _
                                        & "[field_name], [field_code], [sort_order]) " _
                                        & "Values (" & paramArr(17).Value & ",  " _
                                        & paramArr(4).Value & ",  " _
                                        & "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(3).Text.Trim.Replace("'", "''") & "', " _
                                        & "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(3).Text.Trim.Replace("'", "''") & "', 0)"
                                        objActivityLog.TableName = "tbldefdefects"
                                        objActivityLog.SQLType = "INSERT"
                                        objActivityLog.ShopID = 0
                                        objActivityLog.UserID = gObjUserInfo.UserID
                                        objActivityLog.SQL = strSQL
                                        DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)
                                    End If
                                End If
                            End If
                            ' From cell 4 to cell 13, each cell feeds the slot one number higher:
                            ' cell 4 goes to slot 5 (Product_group_id), and cell 13 goes to slot
                            ' 14 (supplier_id). An empty cell leaves its slot NULL.
                            If Not grdAllRecords.GetRow(intLoopCounter).Cells(4).Text.Trim = String.Empty Then
                                ' Product groups are scoped to the line item, like categories. A
                                ' missing group is created with field_code equal to its name.
                                strSQL = "Select product_group_id  From tblDefProductGroups Where field_name =N'" & grdAllRecords.GetRow(intLoopCounter).Cells(4).Text.Trim.Replace("'", "''") & "'  and line_item_id =" & intLineitemGroupID & ""
                                ' A group created in an earlier row is found by this lookup in
                                ' later rows of the same transaction. A file that names one new
                                ' group on many rows creates that group only once.
                                rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                If Not rowDuplicate Is Nothing Then
                                    paramArr(5).Value = rowDuplicate.Item(0)
                                Else

                                    strSQL = "INSERT INTO tblDefProductGroups (line_item_id, field_name, field_code) " & _
                                        "VALUES (  " & intLineitemGroupID & ", N'" & grdAllRecords.GetRow(intLoopCounter).Cells(4).Text.Trim.Replace("'", "''") & "', " & _
                                        "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(4).Text.Trim.Replace("'", "''") & "')  Select SCOPE_IDENTITY()"
                                    ' ExecuteScaler returns the SCOPE_IDENTITY value as an Object.
                                    ' It is stored in the slot as it is and bound to the Int
                                    ' parameter when the product insert runs.
                                    paramArr(5).Value = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)

                                    strSQL = "INSERT INTO tblDefProductGroups (product_group_id, line_item_id, field_name, field_code) " & _
                                        "VALUES (" & paramArr(5).Value & ",  " & intLineitemGroupID & ", N'" & grdAllRecords.GetRow(intLoopCounter).Cells(4).Text.Trim.Replace("'", "''") & "', " & _
                                        "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(4).Text.Trim.Replace("'", "''") & "') "
                                    objActivityLog.TableName = "tblDefProductGroups"
                                    objActivityLog.SQLType = "INSERT"
                                    objActivityLog.ShopID = 0
                                    objActivityLog.UserID = gObjUserInfo.UserID
                                    objActivityLog.SQL = strSQL
                                    DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)
                                End If
                            End If


                            If Not grdAllRecords.GetRow(intLoopCounter).Cells(5).Text.Trim = String.Empty Then
                                ' Age groups follow the same find-or-create rule, scoped to the
                                ' line item.
                                strSQL = "Select age_group_id  From tblDefAgeGroups Where field_name =N'" & grdAllRecords.GetRow(intLoopCounter).Cells(5).Text.Trim.Replace("'", "''") & "'  and line_item_id =" & intLineitemGroupID & ""
                                rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                If Not rowDuplicate Is Nothing Then
                                    ' An existing age group is reused with no write and no log
                                    ' entry. Only the Else branch adds a row.
                                    paramArr(6).Value = rowDuplicate.Item(0)
                                Else
                                    strSQL = "INSERT INTO TblDefAgeGroups (line_item_id, field_name, field_code) " & _
                                        " VALUES ( " & intLineitemGroupID & ", N'" & grdAllRecords.GetRow(intLoopCounter).Cells(5).Text.Trim.Replace("'", "''") & "', " & _
                                        "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(5).Text.Trim.Replace("'", "''") & "')  Select SCOPE_IDENTITY()"
                                    paramArr(6).Value = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)

                                    strSQL = "INSERT INTO TblDefAgeGroups (age_group_id, line_item_id, field_name, field_code) " & _
                                        " VALUES (" & paramArr(6).Value & ", " & intLineitemGroupID & ", N'" & grdAllRecords.GetRow(intLoopCounter).Cells(5).Text.Trim.Replace("'", "''") & "', " & _
                                         "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(5).Text.Trim.Replace("'", "''") & "') "
                                    objActivityLog.TableName = "TblDefAgeGroups"
                                    objActivityLog.SQLType = "INSERT"
                                    objActivityLog.ShopID = 0
                                    objActivityLog.UserID = gObjUserInfo.UserID
                                    objActivityLog.SQL = strSQL
                                    DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)

                                End If
                            End If

                            ' The id read from Product_Gender_ID reaches the Gender column of
                            ' tblDefProducts through slot 7.
                            If Not grdAllRecords.GetRow(intLoopCounter).Cells(6).Text.Trim = String.Empty Then
                                ' Gender is matched on name across all line items, and a new
                                ' gender is created without a line item.
                                strSQL = "Select Product_Gender_ID  From cboProductGender Where field_name =N'" & grdAllRecords.GetRow(intLoopCounter).Cells(6).Text.Trim.Replace("'", "''") & "'"
                                rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                If Not rowDuplicate Is Nothing Then
                                    paramArr(7).Value = rowDuplicate.Item(0)
                                Else
                                    ' A new gender row has no line item column at all, and its
                                    ' field_code is the same text as its name.
                                    strSQL = "INSERT INTO cboProductGender ( field_name, field_code) " & _
                                        " VALUES ( N'" & grdAllRecords.GetRow(intLoopCounter).Cells(6).Text.Trim.Replace("'", "''") & "', " & _
                                        "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(6).Text.Trim.Replace("'", "''") & "')" & _
                                        " Select SCOPE_IDENTITY()"
                                    paramArr(7).Value = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)

                                    strSQL = "INSERT INTO cboProductGender ( product_gender_id, field_name, field_code) " & _
                                        " VALUES (" & paramArr(7).Value & ", N'" & grdAllRecords.GetRow(intLoopCounter).Cells(6).Text.Trim.Replace("'", "''") & "', " & _
                                        "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(6).Text.Trim.Replace("'", "''") & "')"
                                    objActivityLog.TableName = "cboProductGender"
                                    objActivityLog.SQLType = "INSERT"
                                    objActivityLog.ShopID = 0
                                    objActivityLog.UserID = gObjUserInfo.UserID
                                    objActivityLog.SQL = strSQL
                                    DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)
                                End If
                            End If


                            ' The id found or created here reaches Packaging_code_id through slot
                            ' 8.
                            If Not grdAllRecords.GetRow(intLoopCounter).Cells(7).Text.Trim = String.Empty Then
                                ' Packaging codes are scoped to the line item.
                                strSQL = "Select packaging_code_id From tblDefPackagingCodes Where field_name =N'" & grdAllRecords.GetRow(intLoopCounter).Cells(7).Text.Trim.Replace("'", "''") & "'  and line_item_id =" & intLineitemGroupID & ""

                                rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                If Not rowDuplicate Is Nothing Then
                                    paramArr(8).Value = rowDuplicate.Item(0)
                                Else
                                    strSQL = "INSERT INTO tblDefPackagingCodes (line_item_id, field_name, field_code) " & _
                                        " VALUES ( " & intLineitemGroupID & ", N'" & grdAllRecords.GetRow(intLoopCounter).Cells(7).Text.Trim.Replace("'", "''") & "', " & _
                                        "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(7).Text.Trim.Replace("'", "''") & "')  Select SCOPE_IDENTITY()"
                                    paramArr(8).Value = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)


                                    strSQL = "INSERT INTO tblDefPackagingCodes (packaging_code_ID, line_item_id, field_name, field_code) " & _
                                        " VALUES (" & paramArr(8).Value & ", " & intLineitemGroupID & ", N'" & grdAllRecords.GetRow(intLoopCounter).Cells(7).Text.Trim.Replace("'", "''") & "', " & _
                                    "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(7).Text.Trim.Replace("'", "''") & "') "
                                    objActivityLog.TableName = "tblDefPackagingCodes"
                                    objActivityLog.SQLType = "INSERT"
                                    objActivityLog.ShopID = 0
                                    objActivityLog.UserID = gObjUserInfo.UserID
                                    objActivityLog.SQL = strSQL
                                    DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)

                                End If
                            End If

                            If Not grdAllRecords.GetRow(intLoopCounter).Cells(8).Text.Trim = String.Empty Then
                                ' Life type, value addition and calendar season are matched on
                                ' name alone and created without a line item.
                                strSQL = "SELECT     Product_Life_Type_ID  From cboProductLifeType Where field_name =N'" & grdAllRecords.GetRow(intLoopCounter).Cells(8).Text.Trim.Replace("'", "''") & "'"
                                rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                If Not rowDuplicate Is Nothing Then
                                    ' The life type id reaches the product_life_type column of
                                    ' tblDefProducts through slot 9.
                                    paramArr(9).Value = rowDuplicate.Item(0)
                                Else
                                    strSQL = "INSERT INTO cboProductLifeType (field_name, field_code) " & _
                                        " VALUES ( N'" & grdAllRecords.GetRow(intLoopCounter).Cells(8).Text.Trim.Replace("'", "''") & "', " & _
                                        "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(8).Text.Trim.Replace("'", "''") & "')  Select SCOPE_IDENTITY()"
                                    paramArr(9).Value = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)
                                    strSQL = "INSERT INTO cboProductLifeType (product_life_type_id, field_name, field_code) " & _
                                        " VALUES (" & paramArr(9).Value & ",  N'" & grdAllRecords.GetRow(intLoopCounter).Cells(8).Text.Trim.Replace("'", "''") & "', " & _
                                        "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(8).Text.Trim.Replace("'", "''") & "') "
                                    objActivityLog.TableName = "cboProductLifeType"
                                    objActivityLog.SQLType = "INSERT"
                                    objActivityLog.ShopID = 0
                                    objActivityLog.UserID = gObjUserInfo.UserID
                                    objActivityLog.SQL = strSQL
                                    DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)
                                End If
                            End If


                            ' The value addition id reaches Value_addition_by_ID through slot 10.
                            ' A new entry carries only a name and an equal code.
                            If Not grdAllRecords.GetRow(intLoopCounter).Cells(9).Text.Trim = String.Empty Then
                                strSQL = "Select Value_Addition_By_ID From tblDefProductValueAdditionBy Where field_name =N'" & grdAllRecords.GetRow(intLoopCounter).Cells(9).Text.Trim.Replace("'", "''") & "' "
                                rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                If Not rowDuplicate Is Nothing Then
                                    paramArr(10).Value = rowDuplicate.Item(0)

                                Else
                                    strSQL = "INSERT INTO tblDefProductValueAdditionBy ( field_name, field_code) " & _
                                        " VALUES ( N'" & grdAllRecords.GetRow(intLoopCounter).Cells(9).Text.Trim.Replace("'", "''") & "', " & _
                                        "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(9).Text.Trim.Replace("'", "''") & "')  Select SCOPE_IDENTITY()"
                                    paramArr(10).Value = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)
                                    strSQL = "INSERT INTO tblDefProductValueAdditionBy ( value_addition_by_id, field_name, field_code) " & _
                                        " VALUES (" & paramArr(10).Value & ",  N'" & grdAllRecords.GetRow(intLoopCounter).Cells(9).Text.Trim.Replace("'", "''") & "', " & _
                                        "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(9).Text.Trim.Replace("'", "''") & "') "
                                    objActivityLog.TableName = "tblDefProductValueAdditionBy"
                                    objActivityLog.SQLType = "INSERT"
                                    objActivityLog.ShopID = 0
                                    objActivityLog.UserID = gObjUserInfo.UserID
                                    objActivityLog.SQL = strSQL
                                    DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)
                                End If
                            End If

                            ' The season id reaches calendar_season_id through slot 11. As with
                            ' value addition, no line item is involved.
                            If Not grdAllRecords.GetRow(intLoopCounter).Cells(10).Text.Trim = String.Empty Then
                                strSQL = "Select calendar_season_id From  tblDefCalendarSeasons Where field_name =N'" & grdAllRecords.GetRow(intLoopCounter).Cells(10).Text.Trim.Replace("'", "''") & "' "
                                rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                If Not rowDuplicate Is Nothing Then
                                    paramArr(11).Value = rowDuplicate.Item(0)
                                Else
                                    strSQL = "INSERT INTO [tblDefCalendarSeasons]([field_name],[field_code]) VALUES ( " & _
                                        "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(10).Text.Trim.Replace("'", "''") & "', " & _
                                        "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(10).Text.Trim.Replace("'", "''") & "')  Select SCOPE_IDENTITY()"
                                    paramArr(11).Value = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)

                                    strSQL = "INSERT INTO [tblDefCalendarSeasons](calendar_season_id,  [field_name],[field_code]) VALUES (" & paramArr(11).Value & ", " & _
                                        "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(10).Text.Trim.Replace("'", "''") & "', " & _
                                        "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(10).Text.Trim.Replace("'", "''") & "') "
                                    objActivityLog.TableName = "tblDefCalendarSeasons"
                                    objActivityLog.SQLType = "INSERT"
                                    objActivityLog.ShopID = 0
                                    objActivityLog.UserID = gObjUserInfo.UserID
                                    objActivityLog.SQL = strSQL
                                    DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)
                                End If
                            End If


                            If Not grdAllRecords.GetRow(intLoopCounter).Cells(11).Text.Trim = String.Empty Then
                                ' Acquire and purchase types are looked up in cboTableCollection
                                ' by the column named in gstrInputLanguage, and they are never
                                ' created. An unmatched name leaves slot 12 or 13 unchanged for
                                ' this row.
                                strSQL = "Select cboID From  cboTableCollection Where cboTableName = 'cboProductAcquireType' AND " & gstrInputLanguage & " = N'" & grdAllRecords.GetRow(intLoopCounter).Cells(11).Text.Trim.Replace("'", "''") & "'"
                                ' gstrInputLanguage goes into the SQL as a column name, not a
                                ' value. It must name a column of cboTableCollection, or the
                                ' select fails and the whole import rolls back.
                                rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                If Not rowDuplicate Is Nothing Then
                                    paramArr(12).Value = rowDuplicate.Item(0)
                                End If
                            End If
                            ' This lookup mirrors the acquire type one, but uses cboTableName
                            ' cboProductPurchaseType, and a match sets Purchase_type through slot
                            ' 13.
                            If Not grdAllRecords.GetRow(intLoopCounter).Cells(12).Text.Trim = String.Empty Then
                                strSQL = "Select cboID From  cboTableCollection Where cboTableName = 'cboProductPurchaseType' AND " & gstrInputLanguage & " = N'" & grdAllRecords.GetRow(intLoopCounter).Cells(12).Text.Trim.Replace("'", "''") & "'"
                                rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                If Not rowDuplicate Is Nothing Then
                                    paramArr(13).Value = rowDuplicate.Item(0)
                                End If
                            End If


                            If Not grdAllRecords.GetRow(intLoopCounter).Cells(13).Text.Trim = String.Empty Then


                                ' The supplier is matched on name alone. Only a supplier created
                                ' in this row gets an opening balance and an opening invoice. For
                                ' a supplier that already exists, cell 14 is ignored.
                                strSQL = "SELECT     supplier_id   FROM         tblDefSuppliers Where field_name =N'" & grdAllRecords.GetRow(intLoopCounter).Cells(13).Text.Trim.Replace("'", "''") & "' "
                                ' The supplier match ignores the line item, so one supplier serves
                                ' products of every line item.
                                rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                If Not rowDuplicate Is Nothing Then
                                    paramArr(14).Value = rowDuplicate.Item(0)
                                Else
                                    strSQL = " Insert Into [tblDefSuppliers]([field_name],[field_code]) " & _
                                "VALUES ( N'" & grdAllRecords.GetRow(intLoopCounter).Cells(13).Text.Trim.Replace("'", "''") & "', " & _
                                "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(13).Text.Trim.Replace("'", "''") & "') " & _
                                " Select SCOPE_IDENTITY()"
                                    ' The new supplier id is needed at once: the closing balance,
                                    ' the closing-row count and the opening invoice below all key
                                    ' on slot 14.
                                    paramArr(14).Value = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)

                                    strSQL = " Insert Into [tblDefSuppliers](supplier_id, [field_name],[field_code]) " & _
                                    "VALUES (" & paramArr(14).Value & ", " & _
                                    "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(13).Text.Trim.Replace("'", "''") & "', " & _
                                    "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(13).Text.Trim.Replace("'", "''") & "') "
                                    objActivityLog.TableName = "tblDefSuppliers"
                                    objActivityLog.SQLType = "INSERT"
                                    objActivityLog.ShopID = 0
                                    objActivityLog.UserID = gObjUserInfo.UserID
                                    objActivityLog.SQL = strSQL
                                    DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)

                                    ' The opening balance is recorded only for a supplier created
                                    ' in this row, and only when cell 14 has text.
                                    If Not grdAllRecords.GetRow(intLoopCounter).Cells(14).Text.Trim = String.Empty Then
                                        Dim dblClosingBalance As Double = 0
                                        Try
                                            ' Double.Parse uses the current culture. Text that
                                            ' does not parse, such as "n/a", records a balance of
                                            ' 0 rather than rejecting the row.
                                            dblClosingBalance = Double.Parse(grdAllRecords.GetRow(intLoopCounter).Cells(14).Text.Trim)
                                        Catch ex As Exception
                                            ' Only the parsed amount falls back to 0. The supplier
                                            ' and the balance row are still created.
                                            dblClosingBalance = 0
                                        End Try
                                        ' closing_date is the day before the server's current
                                        ' date, written as yyyy-MM-dd. The balance row is inserted
                                        ' even when the amount is 0.
                                        strSQL = "insert into tblSupplierClosingBalance (supplier_id, closing_date, closing_balance, " & _
                                                " comments,user_id ) " & _
                                                "values ('" & paramArr(14).Value & _
                                                "','" & DAL.CBOCollectionDAL.GetServerDateTime().AddDays(-1).Date.ToString("yyyy-MM-dd") & _
                                                "'," & dblClosingBalance & ",N'' ,'" & gObjUserInfo.UserID & "') " & _
                                                " Select SCOPE_IDENTITY()"
                                        ' The closing id is needed only to build the logged copy
                                        ' of the insert.
                                        Dim lngClosingID_Inser As Int64 = Convert.ToInt64(SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing))
                                        strSQL = "insert into tblSupplierClosingBalance (closing_id, supplier_id, closing_date, closing_balance, " & _
                                                " comments,user_id ) " & _
                                                "values (" & lngClosingID_Inser & " , '" & paramArr(14).Value & _
                                                "','" & DAL.CBOCollectionDAL.GetServerDateTime().AddDays(-1).Date.ToString("yyyy-MM-dd") & _
                                                "'," & dblClosingBalance & ",N'' ,'" & gObjUserInfo.UserID & "') "
                                        ' The closing-balance log entry is filed before the row
                                        ' count is read, so it exists even when no invoice
                                        ' follows.
                                        objActivityLog.TableName = "tblSupplierClosingBalance"
                                        objActivityLog.SQLType = "INSERT"
                                        objActivityLog.ShopID = 0
                                        objActivityLog.UserID = gObjUserInfo.UserID
                                        objActivityLog.SQL = strSQL
                                        DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)
                                        ' This reads every closing row for the supplier, including
                                        ' the one just inserted.
                                        strSQL = "SELECT  closing_date From tblSupplierClosingBalance WHERE (supplier_id = '" & paramArr(14).Value & "')"
                                        Dim dtSupplierClosing As DataTable = (New DAL.DALReports).GetDataTable(strSQL, objTrans, CommandType.Text)

                                        ' Exactly one closing row means this is the supplier's
                                        ' first closing balance. Only then is a matching opening
                                        ' invoice created.
                                        If dtSupplierClosing.Rows.Count = 1 Then
                                            ' The batch number is one past the highest batch_no in
                                            ' tblProductionInventory for the first warehouse shop.
                                            ' With a maximum of 41 the invoice gets batch 42. With
                                            ' no rows, MAX returns NULL, Val("") gives 0, and the
                                            ' batch is 1.
                                            strSQL = "select distinct max(batch_no) from tblProductionInventory  WHERE shop_id = " & gintFirstWareHouseShopID
                                            ' DALReports.ReturnDataRow is a different helper from
                                            ' the form's own ReturnDataRow used elsewhere. It is
                                            ' also given objTrans.
                                            Dim rowBatch As DataRow = (New DAL.DALReports).ReturnDataRow(strSQL, objTrans)
                                            Dim intBatchNumber As Integer = 0
                                            If Not rowBatch Is Nothing Then
                                                intBatchNumber = Val(rowBatch(0).ToString) + 1
                                            Else
                                                ' This branch runs only when the helper returns no
                                                ' row at all. It starts numbering at the same batch
                                                ' 1 as an empty table does.
                                                intBatchNumber = 1
                                            End If

                                            ' The opening invoice carries the balance as
                                            ' invoice_amount, payment mode Credit, invoice_no
                                            ' ClosingInv, bill_no DummBill, adjustment 0 and the
                                            ' first warehouse shop id. The invoice, due and bill
                                            ' dates are all set to the day before the server date.
                                            strSQL = "insert into tblSupplierInvoice (invoice_no, invoice_date, shop_id, " & _
                                                " supplier_id, invoice_amount, payment_mode , due_date, " & _
                                                      "bill_no, bill_date, batch_no, adjustment_amount)  values " & _
                                                      "('ClosingInv','" & DAL.CBOCollectionDAL.GetServerDateTime().AddDays(-1).Date.ToString("yyyy-MM-dd") & _
                                                      "','" & gintFirstWareHouseShopID & "','" & paramArr(14).Value & _
                                                      "'," & dblClosingBalance & ",'Credit','" & _
                                                      DAL.CBOCollectionDAL.GetServerDateTime().AddDays(-1).Date.ToString("yyyy-MM-dd") & _
                                                      "','DummBill','" & DAL.CBOCollectionDAL.GetServerDateTime().AddDays(-1).Date.ToString("yyyy-MM-dd") & _
                                                      "','" & intBatchNumber & "','0') " & _
                                                      " Select SCOPE_IDENTITY()"
                                            ' The invoice id is needed only to build the logged
                                            ' copy of the insert.
                                            Dim lngInvoice_ID_Inser As Int64 = Convert.ToInt64(SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing))

                                            ' The logged copy repeats every literal of the
                                            ' executed insert and adds invoice_id, so the two
                                            ' statements must be kept in step when either changes.
                                            strSQL = "insert into tblSupplierInvoice (invoice_id, invoice_no, invoice_date, shop_id, " & _
                                                " supplier_id, invoice_amount, payment_mode , due_date, " & _
                                                      "bill_no, bill_date, batch_no, adjustment_amount)  values " & _
                                                      "(" & lngInvoice_ID_Inser & ", 'ClosingInv','" & DAL.CBOCollectionDAL.GetServerDateTime().AddDays(-1).Date.ToString("yyyy-MM-dd") & _
                                                      "','" & gintFirstWareHouseShopID & "','" & paramArr(14).Value & _
                                                      "'," & dblClosingBalance & ",'Credit','" & _
                                                      DAL.CBOCollectionDAL.GetServerDateTime().AddDays(-1).Date.ToString("yyyy-MM-dd") & _
                                                      "','DummBill','" & DAL.CBOCollectionDAL.GetServerDateTime().AddDays(-1).Date.ToString("yyyy-MM-dd") & _
                                                      "','" & intBatchNumber & "','0') "
                                            objActivityLog.TableName = "tblSupplierInvoice"
                                            objActivityLog.SQLType = "INSERT"
                                            objActivityLog.ShopID = 0
                                            objActivityLog.UserID = gObjUserInfo.UserID
                                            objActivityLog.SQL = strSQL
                                            DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)

                                        End If

                                    End If
                                End If
                            End If


                            If Not grdAllRecords.GetRow(intLoopCounter).Cells(15).Text.Trim = String.Empty Then
                                ' Technical details are stored trimmed.
                                paramArr(15).Value = grdAllRecords.GetRow(intLoopCounter).Cells(15).Text.Trim
                            End If

                            ' An empty cost cell leaves Average_cost NULL from the reset, not 0.
                            If Not grdAllRecords.GetRow(intLoopCounter).Cells(17).Text.Trim = String.Empty Then

                                ' The trimmed text is placed in a Float parameter, and the
                                ' conversion happens when the product insert executes.
                                paramArr(16).Value = grdAllRecords.GetRow(intLoopCounter).Cells(17).Text.Trim
                            End If

                            ' Pur_Con_factor is never NULL for a new product. An empty cell gives
                            ' Val("") = 0, so the column is written as 0.
                            Try
                                ' Val reads the leading number and ignores the rest: "2.5 box"
                                ' gives 2.5, and "box" gives 0.
                                paramArr(18).Value = Val(grdAllRecords.GetRow(intLoopCounter).Cells(19).Text.Trim)
                            Catch ex As Exception
                                paramArr(18).Value = 0
                            End Try

                            ' The product is inserted only after all its lookups, because the
                            ' parameters carry the ids those lookups found or created.
                            Dim intNewProductID As Int32 = Convert.ToInt32(SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strProductSQL, paramArr))

                            ' This is rebuilt as literal text for the activity log. The real
                            ' product id goes first, DBNull slots become NULL, and text values are
                            ' quoted with single quotes doubled.
                            Dim strActivityLog As String = " INSERT INTO tblDefProducts (Product_id, line_item_id, Product_number, " & _
                                                   "Product_code, item_name, category_id, " & _
                                                   "Product_group_id, Age_groups_id, Gender, " & _
                                                   "Packaging_code_id, product_life_type, Value_addition_by_ID, " & _
                                                   "calendar_season_id, Acquire_type, Purchase_type, supplier_id, " & _
                                                   "Technical_details, Cost_Type, Basic_designed,Creation_Date,status,Average_cost, SubCategory_ID, Sort_Order, Pur_Con_factor ) " & _
                                                   "VALUES     (" & intNewProductID & " ," & paramArr(0).Value & " ,'" & Convert.ToString(paramArr(1).Value).Replace("'", "''") & "','" & Convert.ToString(paramArr(2).Value).Replace("'", "''") & "'," & _
                                                   " N'" & Convert.ToString(paramArr(3).Value).Replace("'", "''") & "'," & IIf(paramArr(4).Value Is System.DBNull.Value, "NULL", paramArr(4).Value) & "," & _
                                                   IIf(paramArr(5).Value Is System.DBNull.Value, "NULL", paramArr(5).Value) & "," & _
                                                   IIf(paramArr(6).Value Is System.DBNull.Value, "NULL", paramArr(6).Value) & " , " & _
                                                   IIf(paramArr(7).Value Is System.DBNull.Value, "NULL", paramArr(7).Value) & " ," & _
                                                   "" & IIf(paramArr(8).Value Is System.DBNull.Value, "NULL", paramArr(8).Value) & "," & _
                                                   "" & IIf(paramArr(9).Value Is System.DBNull.Value, "NULL", paramArr(9).Value) & ", " & _
                                                   "" & IIf(paramArr(10).Value Is System.DBNull.Value, "NULL", paramArr(10).Value) & " ," & _
                                                   "" & IIf(paramArr(11).Value Is System.DBNull.Value, "NULL", paramArr(11).Value) & " ," & _
                                                   "" & IIf(paramArr(12).Value Is System.DBNull.Value, "NULL", paramArr(12).Value) & ", " & _
                                                   "" & IIf(paramArr(13).Value Is System.DBNull.Value, "NULL", paramArr(13).Value) & " ," & _
                                                   "" & IIf(paramArr(14).Value Is System.DBNull.Value, "NULL", paramArr(14).Value) & "," & _
                                                   "" & IIf(paramArr(15).Value Is System.DBNull.Value, "NULL", " N'" & Convert.ToString(paramArr(15).Value).Replace("'", "''") & "'") & ", " & _
                                                   " 1, 1 , GetDate(), 1 ," & IIf(paramArr(16).Value Is System.DBNull.Value, "NULL", paramArr(16).Value) & "," & IIf(paramArr(17).Value Is System.DBNull.Value, "NULL", paramArr(17).Value) & " , " & _
                                                   " 0 , " & IIf(paramArr(18).Value Is System.DBNull.Value, "NULL", paramArr(18).Value) & ")"
                            ' The product log entry is filed only after the insert has succeeded,
                            ' so every such entry carries the id the insert returned.
                            objActivityLog.TableName = "tblDefProducts"
                            objActivityLog.SQLType = "INSERT"
                            objActivityLog.ShopID = 0
                            objActivityLog.UserID = gObjUserInfo.UserID
                            objActivityLog.SQL = strActivityLog
                            DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)

                            ' Cell 16 goes through Val, so it is 0 when not numeric, and cell 18
                            ' is passed as raw text. In this mode no size or colour ids are
                            ' passed.
                            proDefineDefaultSizeColor(intNewProductID, objTrans, Val(grdAllRecords.GetRow(intLoopCounter).Cells(16).Text.ToString.Trim), grdAllRecords.GetRow(intLoopCounter).Cells(18).Text)
                        End If

                    End If
                Next

                ' This is the single commit for the whole product-only import. Rejected rows wrote
                ' nothing, so there is nothing to undo for them.
                objTrans.Commit()
                ' Save becomes True only after Commit. A True result means the file was stored,
                ' even if some rows were rejected and logged.
                Save = True

                ' The cached lists are reloaded only after Commit, once the new lookup rows and
                ' products are committed.
                AddSupplierListToHashTable()
                AddCalendarSeasonListToHashTable()
                AddProductVariable5ListToHashTable()
                AddProductVariable4ListToHashTable()
                AddProductVariable3ListToHashTable()
                AddProductVariable2ListToHashTable()
                AddProductVariable1ListToHashTable()
                AddCategoryListToHashTable()
                AddProductGroupListToHashTable()
                AddSubCategoryListToHashTable()
                AddProductListToHashTable()
                AddSKUListToHashTable()

                ' The bar is cleared before the message boxes appear, and Finally clears it again
                ' on the way out.
                ObjProgress.Value = 0
                ' The success message appears whether or not any row was rejected; the rejection
                ' count follows as a second message.
                ShowInformationMessage("Loader file processed successfully")
                ' The log file sits one folder above gstrReportPath and is overwritten on each
                ' run, so it holds only this file's rejected rows.
                Dim objWriter As New StreamWriter(gstrReportPath & "/../Product Loader Log File.txt")
                Try
                    ' Write, Flush and Close run in that order. The count message below appears
                    ' only after the file has been closed.
                    objWriter.Write(stbLogMessage.ToString())
                    objWriter.Flush()
                    objWriter.Close()

                    ' This is shown only when at least one row was rejected.
                    If intDuplicateCounter > 0 Then
                        ShowInformationMessage(intDuplicateCounter & " products are not saved." & vbCrLf & "You can check log file 'Product Loader Log File.txt' in Zenbevel installation folder")
                    End If

                Catch ex As Exception
                    ' A failure while writing the log is not reported, and the import is already
                    ' committed by then.
                    objWriter.Close()
                End Try
                ' This skips the size-and-colour branch; Finally still runs.
                Exit Try
            End If

            'define record when color with size is on
            stbLogMessage.AppendLine("Record Number        Product Code        Reason")
            ' Same bounds and row numbering as the product-only loop.
            For intLoopCounter As Integer = 1 To grdAllRecords.RecordCount - 1
                Dim strSizeName As String
                Dim strSizeCode As String
                Dim strColorName As String
                Dim strColorCode As String
                ' These three ids have explicit = 0 initializers, so they restart at 0 on every
                ' pass. Visual Basic keeps the previous value of a local declared inside a loop
                ' without an initializer.
                Dim intSizeID As Int32 = 0
                Dim intColorID As Int32 = 0
                Dim intProductID As Int32 = 0
                ' Each of the four lookup rows is assigned by its own select before it is first
                ' tested in a row, so nothing from an earlier grid row is read through them.
                Dim row_Size As DataRow
                Dim row_SizeCode As DataRow
                Dim row_Color As DataRow
                Dim row_ColorCode As DataRow
                Dim strSQL_SK As String
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                ' As in the product-only loop, the bar moves once per index, before any check.
                ObjProgress.Increment(1)

                ' The checks run in this order: code, name, the four size and colour cells, size
                ' agreement, colour agreement, then an existing SKU. Each rejection logs the
                ' code-size-colour key with a reason and writes nothing for that row.
                If grdAllRecords.GetRow(intLoopCounter).Cells(0).Text.Trim = String.Empty Then
                    intDuplicateCounter = intDuplicateCounter + 1
                    stbLogMessage.Append(intLoopCounter + 2)
                    stbLogMessage.Append(vbTab)
                    stbLogMessage.Append(vbTab)
                    ' The logged key is code-sizecode-colourcode, taken from cells 0, 21 and 23
                    ' before padding.
                    stbLogMessage.Append(grdAllRecords.GetRow(intLoopCounter).Cells(0).Text.Trim & "-" & grdAllRecords.GetRow(intLoopCounter).Cells(21).Text.Trim & "-" & grdAllRecords.GetRow(intLoopCounter).Cells(23).Text.Trim)
                    stbLogMessage.Append(vbTab)
                    stbLogMessage.Append(vbTab)
                    stbLogMessage.Append("Product code not given")
                    stbLogMessage.AppendLine()
                ElseIf grdAllRecords.GetRow(intLoopCounter).Cells(1).Text.Trim = String.Empty Then
                    intDuplicateCounter = intDuplicateCounter + 1
                    stbLogMessage.Append(intLoopCounter + 2)
                    stbLogMessage.Append(vbTab)
                    stbLogMessage.Append(vbTab)
                    stbLogMessage.Append(grdAllRecords.GetRow(intLoopCounter).Cells(0).Text.Trim & "-" & grdAllRecords.GetRow(intLoopCounter).Cells(21).Text.Trim & "-" & grdAllRecords.GetRow(intLoopCounter).Cells(23).Text.Trim)
                    stbLogMessage.Append(vbTab)
                    stbLogMessage.Append(vbTab)
                    stbLogMessage.Append("Product Name not given")
                    stbLogMessage.AppendLine()
                ElseIf grdAllRecords.GetRow(intLoopCounter).Cells(20).Text.Trim = String.Empty Or grdAllRecords.GetRow(intLoopCounter).Cells(21).Text.Trim = String.Empty Or grdAllRecords.GetRow(intLoopCounter).Cells(22).Text.Trim = String.Empty Or grdAllRecords.GetRow(intLoopCounter).Cells(23).Text.Trim = String.Empty Then
                    intDuplicateCounter = intDuplicateCounter + 1
                    stbLogMessage.Append(intLoopCounter + 2)
                    stbLogMessage.Append(vbTab)
                    stbLogMessage.Append(vbTab)
                    stbLogMessage.Append(grdAllRecords.GetRow(intLoopCounter).Cells(0).Text.Trim & "-" & grdAllRecords.GetRow(intLoopCounter).Cells(21).Text.Trim & "-" & grdAllRecords.GetRow(intLoopCounter).Cells(23).Text.Trim)
                    stbLogMessage.Append(vbTab)
                    stbLogMessage.Append(vbTab)
                    stbLogMessage.Append("Size or color information not complete")
                    stbLogMessage.AppendLine()
                Else
                    ' Size name and size code are looked up separately within the selected line
                    ' item. Column 0 of each result is taken as the size id.
                    strSQL_SK = " select * from tblDefSizes where field_name = N'" & grdAllRecords.GetRow(intLoopCounter).Cells(20).Text.Trim.Replace("'", "''") & "' and line_item_id = " & cmbLineItem.SelectedValue
                    ' Both size lookups run inside objTrans, so they also see sizes created by
                    ' earlier rows of this file.
                    row_Size = ReturnDataRow(strSQL_SK, objTrans)

                    ' Codes are left-padded with zeros to three characters, both when matching and
                    ' when stored. "7" becomes "007" and "12" becomes "012"; "1234" is left as it
                    ' is.
                    strSQL_SK = " select * from tblDefSizes where field_code = N'" & grdAllRecords.GetRow(intLoopCounter).Cells(21).Text.Trim.Replace("'", "''").PadLeft(3, "0") & "' and line_item_id = " & cmbLineItem.SelectedValue
                    ' For example, name M with code 2 is matched against field_code 002. If a size
                    ' M with code 002 exists under this line item, both lookups return that row
                    ' and it is reused.
                    row_SizeCode = ReturnDataRow(strSQL_SK, objTrans)

                    ' Size name and size code must agree. If the name is found but the code is
                    ' not, or the code is found but the name is not, the row is rejected. If both
                    ' are found on different rows, the row is also rejected. If both are found on
                    ' the same row, that size is reused. If neither is found, intSizeID stays 0
                    ' and a new size is created at the end of the row.
                    If Not row_Size Is Nothing AndAlso row_SizeCode Is Nothing Then
                        intDuplicateCounter = intDuplicateCounter + 1
                        stbLogMessage.Append(intLoopCounter + 2)
                        stbLogMessage.Append(vbTab)
                        stbLogMessage.Append(vbTab)
                        stbLogMessage.Append(grdAllRecords.GetRow(intLoopCounter).Cells(0).Text.Trim & "-" & grdAllRecords.GetRow(intLoopCounter).Cells(21).Text.Trim & "-" & grdAllRecords.GetRow(intLoopCounter).Cells(23).Text.Trim)
                        stbLogMessage.Append(vbTab)
                        stbLogMessage.Append(vbTab)
                        stbLogMessage.Append("Size name is not defined with given size code")
                        stbLogMessage.AppendLine()
                        ' Continue For skips the rest of the row; only lookups have run for it so
                        ' far.
                        Continue For
                    ElseIf row_Size Is Nothing AndAlso Not row_SizeCode Is Nothing Then
                        intDuplicateCounter = intDuplicateCounter + 1
                        stbLogMessage.Append(intLoopCounter + 2)
                        stbLogMessage.Append(vbTab)
                        stbLogMessage.Append(vbTab)
                        stbLogMessage.Append(grdAllRecords.GetRow(intLoopCounter).Cells(0).Text.Trim & "-" & grdAllRecords.GetRow(intLoopCounter).Cells(21).Text.Trim & "-" & grdAllRecords.GetRow(intLoopCounter).Cells(23).Text.Trim)
                        stbLogMessage.Append(vbTab)
                        stbLogMessage.Append(vbTab)
                        stbLogMessage.Append("Size code is not defined with give size name")
                        stbLogMessage.AppendLine()
                        Continue For
                    Else
                        If Not row_Size Is Nothing AndAlso Not row_SizeCode Is Nothing Then
                            ' Different ids mean the name and the code belong to two different
                            ' sizes.
                            If row_Size(0) <> row_SizeCode(0) Then
                                intDuplicateCounter = intDuplicateCounter + 1
                                stbLogMessage.Append(intLoopCounter + 2)
                                stbLogMessage.Append(vbTab)
                                stbLogMessage.Append(vbTab)
                                stbLogMessage.Append(grdAllRecords.GetRow(intLoopCounter).Cells(0).Text.Trim & "-" & grdAllRecords.GetRow(intLoopCounter).Cells(21).Text.Trim & "-" & grdAllRecords.GetRow(intLoopCounter).Cells(23).Text.Trim)
                                stbLogMessage.Append(vbTab)
                                stbLogMessage.Append(vbTab)
                                stbLogMessage.Append("Size name and code in different tupples")
                                stbLogMessage.AppendLine()
                                Continue For
                            Else
                                ' The id is taken from the name row, and at this point it equals
                                ' the code row's id.
                                intSizeID = row_Size(0)
                            End If
                        ElseIf row_Size Is Nothing AndAlso row_SizeCode Is Nothing Then
                            ' 0 marks the size as to be created at the end of the row.
                            intSizeID = 0
                        End If

                        'check color information
                        strSQL_SK = " select * from tblDefCombinitions where field_name = N'" & grdAllRecords.GetRow(intLoopCounter).Cells(22).Text.Trim.Replace("'", "''") & "'and line_item_id = " & cmbLineItem.SelectedValue
                        ' Colours are checked only once the size checks pass. A row with both a
                        ' bad size and a bad colour is logged with the size reason only.
                        row_Color = ReturnDataRow(strSQL_SK, objTrans)

                        strSQL_SK = " select * from tblDefCombinitions where field_code = N'" & grdAllRecords.GetRow(intLoopCounter).Cells(23).Text.Trim.Replace("'", "''").PadLeft(3, "0") & "'and line_item_id = " & cmbLineItem.SelectedValue
                        ' As with sizes, the colour code is padded to three characters before
                        ' matching, so "5" is looked up as "005".
                        row_ColorCode = ReturnDataRow(strSQL_SK, objTrans)

                        If Not row_Color Is Nothing AndAlso row_ColorCode Is Nothing Then
                            intDuplicateCounter = intDuplicateCounter + 1
                            stbLogMessage.Append(intLoopCounter + 2)
                            stbLogMessage.Append(vbTab)
                            stbLogMessage.Append(vbTab)
                            stbLogMessage.Append(grdAllRecords.GetRow(intLoopCounter).Cells(0).Text.Trim & "-" & grdAllRecords.GetRow(intLoopCounter).Cells(21).Text.Trim & "-" & grdAllRecords.GetRow(intLoopCounter).Cells(23).Text.Trim)
                            stbLogMessage.Append(vbTab)
                            stbLogMessage.Append(vbTab)
                            stbLogMessage.Append("Color name is not defined with give color code")
                            stbLogMessage.AppendLine()
                            Continue For
                        ElseIf row_Color Is Nothing AndAlso Not row_ColorCode Is Nothing Then
                            intDuplicateCounter = intDuplicateCounter + 1
                            stbLogMessage.Append(intLoopCounter + 2)
                            stbLogMessage.Append(vbTab)
                            stbLogMessage.Append(vbTab)
                            stbLogMessage.Append(grdAllRecords.GetRow(intLoopCounter).Cells(0).Text.Trim & "-" & grdAllRecords.GetRow(intLoopCounter).Cells(21).Text.Trim & "-" & grdAllRecords.GetRow(intLoopCounter).Cells(23).Text.Trim)
                            stbLogMessage.Append(vbTab)
                            stbLogMessage.Append(vbTab)
                            stbLogMessage.Append("Color code is not defined with given color name")
                            stbLogMessage.AppendLine()
                            Continue For
                        Else
                            If Not row_Color Is Nothing AndAlso Not row_ColorCode Is Nothing Then
                                ' Different ids mean the name and the code belong to two different
                                ' colours.
                                If row_Color(0) <> row_ColorCode(0) Then
                                    intDuplicateCounter = intDuplicateCounter + 1
                                    stbLogMessage.Append(intLoopCounter + 2)
                                    stbLogMessage.Append(vbTab)
                                    stbLogMessage.Append(vbTab)
                                    stbLogMessage.Append(grdAllRecords.GetRow(intLoopCounter).Cells(0).Text.Trim & "-" & grdAllRecords.GetRow(intLoopCounter).Cells(21).Text.Trim & "-" & grdAllRecords.GetRow(intLoopCounter).Cells(23).Text.Trim)
                                    stbLogMessage.Append(vbTab)
                                    stbLogMessage.Append(vbTab)
                                    stbLogMessage.Append("Color name and code in different tupples")
                                    stbLogMessage.AppendLine()
                                    Continue For
                                Else
                                    ' The colour id is taken from the name row, which here matches
                                    ' the code row.
                                    intColorID = row_Color(0)
                                End If
                            ElseIf row_Color Is Nothing AndAlso row_ColorCode Is Nothing Then
                                ' 0 marks the colour as to be created at the end of the row.
                                intColorID = 0
                            End If

                            'check the product
                            strSQL = "Select Product_ID From tblDefProducts Where Product_Code ='" & grdAllRecords.GetRow(intLoopCounter).Cells(0).Text.Replace("'", "''") & "'"
                            rowDuplicate = ReturnDataRow(strSQL, objTrans)

                            ' An existing code is not rejected in this mode. Instead, the row adds
                            ' a size and colour to that product.
                            If Not rowDuplicate Is Nothing Then
                                'check sku
                                If intSizeID <> 0 AndAlso intColorID <> 0 Then
                                    ' A SKU is identified by its product, size and combinition
                                    ' ids.
                                    strSQL = " select * from tblproductitem where(Product_ID = " & rowDuplicate(0) & " And Size_id = " & intSizeID & " And Combinition_ID = " & intColorID & ")"
                                    ' A match rejects the row before any size, colour or product
                                    ' is written for it.
                                    Dim rowSKU As DataRow = ReturnDataRow(strSQL, objTrans)
                                    If Not rowSKU Is Nothing Then
                                        intDuplicateCounter = intDuplicateCounter + 1
                                        stbLogMessage.Append(intLoopCounter + 2)
                                        stbLogMessage.Append(vbTab)
                                        stbLogMessage.Append(vbTab)
                                        stbLogMessage.Append(grdAllRecords.GetRow(intLoopCounter).Cells(0).Text.Trim & "-" & grdAllRecords.GetRow(intLoopCounter).Cells(21).Text.Trim & "-" & grdAllRecords.GetRow(intLoopCounter).Cells(23).Text.Trim)
                                        stbLogMessage.Append(vbTab)
                                        stbLogMessage.Append(vbTab)
                                        stbLogMessage.Append("SKU already defined")
                                        stbLogMessage.AppendLine()
                                        Continue For
                                    End If
                                End If

                                ' The existing product keeps its stored attributes. The row's
                                ' name, category, supplier and other product columns are not
                                ' applied to it.
                                intProductID = rowDuplicate(0)
                            Else
                                ' 0 means no product has this code yet, counting products created
                                ' by earlier rows of this file. The block below then creates one.
                                intProductID = 0
                            End If

                            ' Only a code not yet in tblDefProducts creates a product, using the
                            ' same lookups and defaults as the product-only path. Several rows
                            ' sharing one code create the product once and then add SKUs to it.
                            If intProductID = 0 Then
                                ' This is the same reset as in the product-only path. Slots left
                                ' as DBNull become NULL columns in the insert.
                                For intParam As Integer = 4 To 17
                                    paramArr(intParam).Value = System.DBNull.Value
                                Next
                                paramArr(1).Value = grdAllRecords.GetRow(intLoopCounter).Cells(0).Text
                                paramArr(2).Value = grdAllRecords.GetRow(intLoopCounter).Cells(0).Text

                                ' The name is cleaned exactly as in the product-only path: pieces
                                ' split on spaces are rejoined with single spaces.
                                Dim lstLogMessage() As String = grdAllRecords.GetRow(intLoopCounter).Cells(1).Text.Split(" ")

                                Dim stritem_name As String = String.Empty
                                If lstLogMessage.Length > 1 Then
                                    For Each item As String In lstLogMessage
                                        If item = String.Empty Then
                                            Continue For
                                        End If
                                        If stritem_name = String.Empty Then
                                            stritem_name = item.Trim
                                        Else
                                            stritem_name = stritem_name & " " & item.Trim
                                        End If
                                    Next
                                    paramArr(3).Value = stritem_name
                                Else
                                    paramArr(3).Value = grdAllRecords.GetRow(intLoopCounter).Cells(1).Text.Trim()
                                End If

                                ' Category and subcategory are resolved as in the product-only
                                ' loop, writing slots 4 and 17, and the subcategory again depends
                                ' on a category being given.
                                If Not grdAllRecords.GetRow(intLoopCounter).Cells(2).Text.Trim = String.Empty Then
                                    strSQL = "Select category_id From tblDefCategory Where field_name =N'" & grdAllRecords.GetRow(intLoopCounter).Cells(2).Text.Trim.Replace("'", "''") & "'  and line_item_id =" & intLineitemGroupID & ""
                                    rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                    If Not rowDuplicate Is Nothing Then
                                        paramArr(4).Value = rowDuplicate.Item(0)
                                        If Not grdAllRecords.GetRow(intLoopCounter).Cells(3).Text.Trim = String.Empty Then
                                            ' As in the product-only path, the subcategory is
                                            ' looked up under the category id.
                                            strSQL = "Select [defect_id] From [tblDefDefects] Where field_name =N'" & grdAllRecords.GetRow(intLoopCounter).Cells(3).Text.Trim.Replace("'", "''") & "'  and line_item_id =" & rowDuplicate.Item(0) & ""

                                            rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                            If rowDuplicate Is Nothing Then
                                                strSQL = "insert into [tblDefDefects] ([line_item_id], " _
                                                & "[field_name], [field_code], [sort_order]) " _
                                                & "Values ( " & paramArr(4).Value & ",  " _
                                                & "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(3).Text.Trim.Replace("'", "''") & "', " _
                                                & "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(3).Text.Trim.Replace("'", "''") & "', 0)" _
                                                & " Select SCOPE_IDENTITY()"
                                                paramArr(17).Value = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)

                                                strSQL = "insert into [tblDefDefects] (defect_id , [line_item_id], " _
                                                & "[field_name], [field_code], [sort_order]) " _
                                                & "Values (" & paramArr(17).Value & ",  " _
                                                & paramArr(4).Value & ",  " _
                                                & "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(3).Text.Trim.Replace("'", "''") & "', " _
                                                & "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(3).Text.Trim.Replace("'", "''") & "', 0)"
                                                objActivityLog.TableName = "tbldefdefects"
                                                objActivityLog.SQLType = "INSERT"
                                                objActivityLog.ShopID = 0
                                                objActivityLog.UserID = gObjUserInfo.UserID
                                                objActivityLog.SQL = strSQL
                                                DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)

                                            Else
                                                paramArr(17).Value = rowDuplicate.Item(0)
                                            End If
                                        End If
                                    Else
                                        strSQL = "INSERT INTO tblDefCategory ( line_item_id, field_name, field_code) " & _
                                                " VALUES ( " & intLineitemGroupID & ", N'" & grdAllRecords.GetRow(intLoopCounter).Cells(2).Text.Trim.Replace("'", "''") & "' , " & _
                                                "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(2).Text.Trim.Replace("'", "''") & "' ) " & _
                                                " Select SCOPE_IDENTITY()"
                                        paramArr(4).Value = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)

                                        strSQL = "INSERT INTO tblDefCategory (category_id,  line_item_id, field_name, field_code) " & _
                                                " VALUES (" & paramArr(4).Value & ",  " & intLineitemGroupID & ", N'" & grdAllRecords.GetRow(intLoopCounter).Cells(2).Text.Trim.Replace("'", "''") & "' , " & _
                                                "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(2).Text.Trim.Replace("'", "''") & "' ) "
                                        objActivityLog.TableName = "tblDefCategory"
                                        objActivityLog.SQLType = "INSERT"
                                        objActivityLog.ShopID = 0
                                        objActivityLog.UserID = gObjUserInfo.UserID
                                        objActivityLog.SQL = strSQL
                                        DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)

                                        ' The category is new, so the subcategory is inserted
                                        ' without a lookup.
                                        If Not grdAllRecords.GetRow(intLoopCounter).Cells(3).Text.Trim = String.Empty Then
                                            strSQL = "insert into [tblDefDefects] ([line_item_id], " _
                                            & "[field_name], [field_code], [sort_order]) " _
                                            & "Values ( " & paramArr(4).Value & ",  " _
                                            & "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(3).Text.Trim.Replace("'", "''") & "', " _
                                            & "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(3).Text.Trim.Replace("'", "''") & "', 0)" _
                                            & " Select SCOPE_IDENTITY()"
                                            paramArr(17).Value = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)

                                            strSQL = "insert into [tblDefDefects] (defect_id , [line_item_id], " _
                                            & "[field_name], [field_code], [sort_order]) " _
                                            & "Values (" & paramArr(17).Value & ",  " _
                                            & paramArr(4).Value & ",  " _
                                            & "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(3).Text.Trim.Replace("'", "''") & "', " _
                                            & "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(3).Text.Trim.Replace("'", "''") & "', 0)"
                                            objActivityLog.TableName = "tbldefdefects"
                                            objActivityLog.SQLType = "INSERT"
                                            objActivityLog.ShopID = 0
                                            objActivityLog.UserID = gObjUserInfo.UserID
                                            objActivityLog.SQL = strSQL
                                            DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)
                                        End If
                                    End If
                                End If

                                ' Product group, age group, gender, packaging, life type, value
                                ' addition, season and supplier follow the same find-or-create
                                ' rules as the product-only path. A change to a lookup in one loop
                                ' has to be repeated in the other.
                                If Not grdAllRecords.GetRow(intLoopCounter).Cells(4).Text.Trim = String.Empty Then
                                    strSQL = "Select product_group_id  From tblDefProductGroups Where field_name =N'" & grdAllRecords.GetRow(intLoopCounter).Cells(4).Text.Trim.Replace("'", "''") & "'  and line_item_id =" & intLineitemGroupID & ""
                                    rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                    If Not rowDuplicate Is Nothing Then
                                        paramArr(5).Value = rowDuplicate.Item(0)
                                    Else

                                        strSQL = "INSERT INTO tblDefProductGroups (line_item_id, field_name, field_code) " & _
                                            "VALUES (  " & intLineitemGroupID & ", N'" & grdAllRecords.GetRow(intLoopCounter).Cells(4).Text.Trim.Replace("'", "''") & "', " & _
                                            "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(4).Text.Trim.Replace("'", "''") & "')  Select SCOPE_IDENTITY()"
                                        paramArr(5).Value = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)

                                        strSQL = "INSERT INTO tblDefProductGroups (product_group_id, line_item_id, field_name, field_code) " & _
                                            "VALUES (" & paramArr(5).Value & ",  " & intLineitemGroupID & ", N'" & grdAllRecords.GetRow(intLoopCounter).Cells(4).Text.Trim.Replace("'", "''") & "', " & _
                                            "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(4).Text.Trim.Replace("'", "''") & "') "
                                        objActivityLog.TableName = "tblDefProductGroups"
                                        objActivityLog.SQLType = "INSERT"
                                        objActivityLog.ShopID = 0
                                        objActivityLog.UserID = gObjUserInfo.UserID
                                        objActivityLog.SQL = strSQL
                                        DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)
                                    End If
                                End If


                                If Not grdAllRecords.GetRow(intLoopCounter).Cells(5).Text.Trim = String.Empty Then
                                    strSQL = "Select age_group_id  From tblDefAgeGroups Where field_name =N'" & grdAllRecords.GetRow(intLoopCounter).Cells(5).Text.Trim.Replace("'", "''") & "'  and line_item_id =" & intLineitemGroupID & ""
                                    rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                    If Not rowDuplicate Is Nothing Then
                                        paramArr(6).Value = rowDuplicate.Item(0)
                                    Else
                                        strSQL = "INSERT INTO TblDefAgeGroups (line_item_id, field_name, field_code) " & _
                                            " VALUES ( " & intLineitemGroupID & ", N'" & grdAllRecords.GetRow(intLoopCounter).Cells(5).Text.Trim.Replace("'", "''") & "', " & _
                                            "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(5).Text.Trim.Replace("'", "''") & "')  Select SCOPE_IDENTITY()"
                                        paramArr(6).Value = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)

                                        strSQL = "INSERT INTO TblDefAgeGroups (age_group_id, line_item_id, field_name, field_code) " & _
                                            " VALUES (" & paramArr(6).Value & ", " & intLineitemGroupID & ", N'" & grdAllRecords.GetRow(intLoopCounter).Cells(5).Text.Trim.Replace("'", "''") & "', " & _
                                             "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(5).Text.Trim.Replace("'", "''") & "') "
                                        objActivityLog.TableName = "TblDefAgeGroups"
                                        objActivityLog.SQLType = "INSERT"
                                        objActivityLog.ShopID = 0
                                        objActivityLog.UserID = gObjUserInfo.UserID
                                        objActivityLog.SQL = strSQL
                                        DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)

                                    End If
                                End If

                                If Not grdAllRecords.GetRow(intLoopCounter).Cells(6).Text.Trim = String.Empty Then
                                    strSQL = "Select Product_Gender_ID  From cboProductGender Where field_name =N'" & grdAllRecords.GetRow(intLoopCounter).Cells(6).Text.Trim.Replace("'", "''") & "'"
                                    rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                    If Not rowDuplicate Is Nothing Then
                                        paramArr(7).Value = rowDuplicate.Item(0)
                                    Else
                                        strSQL = "INSERT INTO cboProductGender ( field_name, field_code) " & _
                                            " VALUES ( N'" & grdAllRecords.GetRow(intLoopCounter).Cells(6).Text.Trim.Replace("'", "''") & "', " & _
                                            "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(6).Text.Trim.Replace("'", "''") & "')" & _
                                            " Select SCOPE_IDENTITY()"
                                        paramArr(7).Value = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)

                                        strSQL = "INSERT INTO cboProductGender ( product_gender_id, field_name, field_code) " & _
                                            " VALUES (" & paramArr(7).Value & ", N'" & grdAllRecords.GetRow(intLoopCounter).Cells(6).Text.Trim.Replace("'", "''") & "', " & _
                                            "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(6).Text.Trim.Replace("'", "''") & "')"
                                        objActivityLog.TableName = "cboProductGender"
                                        objActivityLog.SQLType = "INSERT"
                                        objActivityLog.ShopID = 0
                                        objActivityLog.UserID = gObjUserInfo.UserID
                                        objActivityLog.SQL = strSQL
                                        DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)
                                    End If
                                End If


                                If Not grdAllRecords.GetRow(intLoopCounter).Cells(7).Text.Trim = String.Empty Then
                                    strSQL = "Select packaging_code_id From tblDefPackagingCodes Where field_name =N'" & grdAllRecords.GetRow(intLoopCounter).Cells(7).Text.Trim.Replace("'", "''") & "'  and line_item_id =" & intLineitemGroupID & ""

                                    rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                    If Not rowDuplicate Is Nothing Then
                                        paramArr(8).Value = rowDuplicate.Item(0)
                                    Else
                                        strSQL = "INSERT INTO tblDefPackagingCodes (line_item_id, field_name, field_code) " & _
                                            " VALUES ( " & intLineitemGroupID & ", N'" & grdAllRecords.GetRow(intLoopCounter).Cells(7).Text.Trim.Replace("'", "''") & "', " & _
                                            "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(7).Text.Trim.Replace("'", "''") & "')  Select SCOPE_IDENTITY()"
                                        paramArr(8).Value = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)


                                        strSQL = "INSERT INTO tblDefPackagingCodes (packaging_code_ID, line_item_id, field_name, field_code) " & _
                                            " VALUES (" & paramArr(8).Value & ", " & intLineitemGroupID & ", N'" & grdAllRecords.GetRow(intLoopCounter).Cells(7).Text.Trim.Replace("'", "''") & "', " & _
                                        "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(7).Text.Trim.Replace("'", "''") & "') "
                                        objActivityLog.TableName = "tblDefPackagingCodes"
                                        objActivityLog.SQLType = "INSERT"
                                        objActivityLog.ShopID = 0
                                        objActivityLog.UserID = gObjUserInfo.UserID
                                        objActivityLog.SQL = strSQL
                                        DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)

                                    End If
                                End If

                                If Not grdAllRecords.GetRow(intLoopCounter).Cells(8).Text.Trim = String.Empty Then
                                    strSQL = "SELECT     Product_Life_Type_ID  From cboProductLifeType Where field_name =N'" & grdAllRecords.GetRow(intLoopCounter).Cells(8).Text.Trim.Replace("'", "''") & "'"
                                    rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                    If Not rowDuplicate Is Nothing Then
                                        paramArr(9).Value = rowDuplicate.Item(0)
                                    Else
                                        strSQL = "INSERT INTO cboProductLifeType (field_name, field_code) " & _
                                            " VALUES ( N'" & grdAllRecords.GetRow(intLoopCounter).Cells(8).Text.Trim.Replace("'", "''") & "', " & _
                                            "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(8).Text.Trim.Replace("'", "''") & "')  Select SCOPE_IDENTITY()"
                                        paramArr(9).Value = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)
                                        strSQL = "INSERT INTO cboProductLifeType (product_life_type_id, field_name, field_code) " & _
                                            " VALUES (" & paramArr(9).Value & ",  N'" & grdAllRecords.GetRow(intLoopCounter).Cells(8).Text.Trim.Replace("'", "''") & "', " & _
                                            "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(8).Text.Trim.Replace("'", "''") & "') "
                                        objActivityLog.TableName = "cboProductLifeType"
                                        objActivityLog.SQLType = "INSERT"
                                        objActivityLog.ShopID = 0
                                        objActivityLog.UserID = gObjUserInfo.UserID
                                        objActivityLog.SQL = strSQL
                                        DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)
                                    End If
                                End If


                                If Not grdAllRecords.GetRow(intLoopCounter).Cells(9).Text.Trim = String.Empty Then
                                    strSQL = "Select Value_Addition_By_ID From tblDefProductValueAdditionBy Where field_name =N'" & grdAllRecords.GetRow(intLoopCounter).Cells(9).Text.Trim.Replace("'", "''") & "' "
                                    rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                    If Not rowDuplicate Is Nothing Then
                                        paramArr(10).Value = rowDuplicate.Item(0)

                                    Else
                                        strSQL = "INSERT INTO tblDefProductValueAdditionBy ( field_name, field_code) " & _
                                            " VALUES ( N'" & grdAllRecords.GetRow(intLoopCounter).Cells(9).Text.Trim.Replace("'", "''") & "', " & _
                                            "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(9).Text.Trim.Replace("'", "''") & "')  Select SCOPE_IDENTITY()"
                                        paramArr(10).Value = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)
                                        strSQL = "INSERT INTO tblDefProductValueAdditionBy ( value_addition_by_id, field_name, field_code) " & _
                                            " VALUES (" & paramArr(10).Value & ",  N'" & grdAllRecords.GetRow(intLoopCounter).Cells(9).Text.Trim.Replace("'", "''") & "', " & _
                                            "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(9).Text.Trim.Replace("'", "''") & "') "
                                        objActivityLog.TableName = "tblDefProductValueAdditionBy"
                                        objActivityLog.SQLType = "INSERT"
                                        objActivityLog.ShopID = 0
                                        objActivityLog.UserID = gObjUserInfo.UserID
                                        objActivityLog.SQL = strSQL
                                        DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)
                                    End If
                                End If

                                If Not grdAllRecords.GetRow(intLoopCounter).Cells(10).Text.Trim = String.Empty Then
                                    strSQL = "Select calendar_season_id From  tblDefCalendarSeasons Where field_name =N'" & grdAllRecords.GetRow(intLoopCounter).Cells(10).Text.Trim.Replace("'", "''") & "' "
                                    rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                    If Not rowDuplicate Is Nothing Then
                                        paramArr(11).Value = rowDuplicate.Item(0)
                                    Else
                                        strSQL = "INSERT INTO [tblDefCalendarSeasons]([field_name],[field_code]) VALUES ( " & _
                                            "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(10).Text.Trim.Replace("'", "''") & "', " & _
                                            "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(10).Text.Trim.Replace("'", "''") & "')  Select SCOPE_IDENTITY()"
                                        paramArr(11).Value = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)

                                        strSQL = "INSERT INTO [tblDefCalendarSeasons](calendar_season_id,  [field_name],[field_code]) VALUES (" & paramArr(11).Value & ", " & _
                                            "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(10).Text.Trim.Replace("'", "''") & "', " & _
                                            "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(10).Text.Trim.Replace("'", "''") & "') "
                                        objActivityLog.TableName = "tblDefCalendarSeasons"
                                        objActivityLog.SQLType = "INSERT"
                                        objActivityLog.ShopID = 0
                                        objActivityLog.UserID = gObjUserInfo.UserID
                                        objActivityLog.SQL = strSQL
                                        DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)
                                    End If
                                End If


                                ' Acquire and purchase types are only looked up here, never
                                ' created, as in the product-only path.
                                If Not grdAllRecords.GetRow(intLoopCounter).Cells(11).Text.Trim = String.Empty Then
                                    strSQL = "Select cboID From  cboTableCollection Where cboTableName = 'cboProductAcquireType' AND " & gstrInputLanguage & " = N'" & grdAllRecords.GetRow(intLoopCounter).Cells(11).Text.Trim.Replace("'", "''") & "'"
                                    rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                    If Not rowDuplicate Is Nothing Then
                                        paramArr(12).Value = rowDuplicate.Item(0)
                                    End If
                                End If
                                If Not grdAllRecords.GetRow(intLoopCounter).Cells(12).Text.Trim = String.Empty Then
                                    strSQL = "Select cboID From  cboTableCollection Where cboTableName = 'cboProductPurchaseType' AND " & gstrInputLanguage & " = N'" & grdAllRecords.GetRow(intLoopCounter).Cells(12).Text.Trim.Replace("'", "''") & "'"
                                    rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                    If Not rowDuplicate Is Nothing Then
                                        paramArr(13).Value = rowDuplicate.Item(0)
                                    End If
                                End If


                                If Not grdAllRecords.GetRow(intLoopCounter).Cells(13).Text.Trim = String.Empty Then


                                    strSQL = "SELECT     supplier_id   FROM         tblDefSuppliers Where field_name =N'" & grdAllRecords.GetRow(intLoopCounter).Cells(13).Text.Trim.Replace("'", "''") & "' "
                                    rowDuplicate = ReturnDataRow(strSQL, objTrans)
                                    ' The supplier rule matches the product-only path: only a
                                    ' supplier created here gets an opening balance.
                                    If Not rowDuplicate Is Nothing Then
                                        paramArr(14).Value = rowDuplicate.Item(0)
                                    Else
                                        strSQL = " Insert Into [tblDefSuppliers]([field_name],[field_code]) " & _
                                    "VALUES ( N'" & grdAllRecords.GetRow(intLoopCounter).Cells(13).Text.Trim.Replace("'", "''") & "', " & _
                                    "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(13).Text.Trim.Replace("'", "''") & "') " & _
                                    " Select SCOPE_IDENTITY()"
                                        paramArr(14).Value = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)

                                        strSQL = " Insert Into [tblDefSuppliers](supplier_id, [field_name],[field_code]) " & _
                                        "VALUES (" & paramArr(14).Value & ", " & _
                                        "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(13).Text.Trim.Replace("'", "''") & "', " & _
                                        "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(13).Text.Trim.Replace("'", "''") & "') "
                                        objActivityLog.TableName = "tblDefSuppliers"
                                        objActivityLog.SQLType = "INSERT"
                                        objActivityLog.ShopID = 0
                                        objActivityLog.UserID = gObjUserInfo.UserID
                                        objActivityLog.SQL = strSQL
                                        DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)

                                        ' The opening-balance steps match the product-only path.
                                        ' Text that will not parse becomes 0, and an invoice is
                                        ' added only when the count shows exactly one closing row
                                        ' for the supplier.
                                        If Not grdAllRecords.GetRow(intLoopCounter).Cells(14).Text.Trim = String.Empty Then
                                            Dim dblClosingBalance As Double = 0
                                            Try
                                                dblClosingBalance = Double.Parse(grdAllRecords.GetRow(intLoopCounter).Cells(14).Text.Trim)
                                            Catch ex As Exception
                                                dblClosingBalance = 0
                                            End Try
                                            strSQL = "insert into tblSupplierClosingBalance (supplier_id, closing_date, closing_balance, " & _
                                                    " comments,user_id ) " & _
                                                    "values ('" & paramArr(14).Value & _
                                                    "','" & DAL.CBOCollectionDAL.GetServerDateTime().AddDays(-1).Date.ToString("yyyy-MM-dd") & _
                                                    "'," & dblClosingBalance & ",N'' ,'" & gObjUserInfo.UserID & "') " & _
                                                    " Select SCOPE_IDENTITY()"
                                            Dim lngClosingID_Inser As Int64 = Convert.ToInt64(SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing))
                                            strSQL = "insert into tblSupplierClosingBalance (closing_id, supplier_id, closing_date, closing_balance, " & _
                                                    " comments,user_id ) " & _
                                                    "values (" & lngClosingID_Inser & " , '" & paramArr(14).Value & _
                                                    "','" & DAL.CBOCollectionDAL.GetServerDateTime().AddDays(-1).Date.ToString("yyyy-MM-dd") & _
                                                    "'," & dblClosingBalance & ",N'' ,'" & gObjUserInfo.UserID & "') "
                                            objActivityLog.TableName = "tblSupplierClosingBalance"
                                            objActivityLog.SQLType = "INSERT"
                                            objActivityLog.ShopID = 0
                                            objActivityLog.UserID = gObjUserInfo.UserID
                                            objActivityLog.SQL = strSQL
                                            DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)
                                            strSQL = "SELECT  closing_date From tblSupplierClosingBalance WHERE (supplier_id = '" & paramArr(14).Value & "')"
                                            ' The count includes the closing row inserted a moment
                                            ' ago, because the query runs in the same transaction.
                                            Dim dtSupplierClosing As DataTable = (New DAL.DALReports).GetDataTable(strSQL, objTrans, CommandType.Text)

                                            ' As above, the opening invoice is created only for
                                            ' the supplier's first closing row.
                                            If dtSupplierClosing.Rows.Count = 1 Then
                                                strSQL = "select distinct max(batch_no) from tblProductionInventory  WHERE shop_id = " & gintFirstWareHouseShopID
                                                Dim rowBatch As DataRow = (New DAL.DALReports).ReturnDataRow(strSQL, objTrans)
                                                Dim intBatchNumber As Integer = 0
                                                If Not rowBatch Is Nothing Then
                                                    intBatchNumber = Val(rowBatch(0).ToString) + 1
                                                Else
                                                    intBatchNumber = 1
                                                End If

                                                strSQL = "insert into tblSupplierInvoice (invoice_no, invoice_date, shop_id, " & _
                                                    " supplier_id, invoice_amount, payment_mode , due_date, " & _
                                                          "bill_no, bill_date, batch_no, adjustment_amount)  values " & _
                                                          "('ClosingInv','" & DAL.CBOCollectionDAL.GetServerDateTime().AddDays(-1).Date.ToString("yyyy-MM-dd") & _
                                                          "','" & gintFirstWareHouseShopID & "','" & paramArr(14).Value & _
                                                          "'," & dblClosingBalance & ",'Credit','" & _
                                                          DAL.CBOCollectionDAL.GetServerDateTime().AddDays(-1).Date.ToString("yyyy-MM-dd") & _
                                                          "','DummBill','" & DAL.CBOCollectionDAL.GetServerDateTime().AddDays(-1).Date.ToString("yyyy-MM-dd") & _
                                                          "','" & intBatchNumber & "','0') " & _
                                                          " Select SCOPE_IDENTITY()"
                                                Dim lngInvoice_ID_Inser As Int64 = Convert.ToInt64(SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing))

                                                strSQL = "insert into tblSupplierInvoice (invoice_id, invoice_no, invoice_date, shop_id, " & _
                                                    " supplier_id, invoice_amount, payment_mode , due_date, " & _
                                                          "bill_no, bill_date, batch_no, adjustment_amount)  values " & _
                                                          "(" & lngInvoice_ID_Inser & ", 'ClosingInv','" & DAL.CBOCollectionDAL.GetServerDateTime().AddDays(-1).Date.ToString("yyyy-MM-dd") & _
                                                          "','" & gintFirstWareHouseShopID & "','" & paramArr(14).Value & _
                                                          "'," & dblClosingBalance & ",'Credit','" & _
                                                          DAL.CBOCollectionDAL.GetServerDateTime().AddDays(-1).Date.ToString("yyyy-MM-dd") & _
                                                          "','DummBill','" & DAL.CBOCollectionDAL.GetServerDateTime().AddDays(-1).Date.ToString("yyyy-MM-dd") & _
                                                          "','" & intBatchNumber & "','0') "
                                                objActivityLog.TableName = "tblSupplierInvoice"
                                                objActivityLog.SQLType = "INSERT"
                                                objActivityLog.ShopID = 0
                                                objActivityLog.UserID = gObjUserInfo.UserID
                                                objActivityLog.SQL = strSQL
                                                DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)

                                            End If

                                        End If
                                    End If
                                End If


                                If Not grdAllRecords.GetRow(intLoopCounter).Cells(15).Text.Trim = String.Empty Then
                                    paramArr(15).Value = grdAllRecords.GetRow(intLoopCounter).Cells(15).Text.Trim
                                End If

                                If Not grdAllRecords.GetRow(intLoopCounter).Cells(17).Text.Trim = String.Empty Then

                                    paramArr(16).Value = grdAllRecords.GetRow(intLoopCounter).Cells(17).Text.Trim
                                End If

                                Try
                                    ' As above, a blank or non-numeric cell 19 gives 0 for
                                    ' Pur_Con_factor.
                                    paramArr(18).Value = Val(grdAllRecords.GetRow(intLoopCounter).Cells(19).Text.Trim)
                                Catch ex As Exception
                                    paramArr(18).Value = 0
                                End Try

                                ' The new product id is needed before the size and colour
                                ' definition below.
                                intProductID = Convert.ToInt32(SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strProductSQL, paramArr))

                                ' This is the logged copy of the product insert, built the same
                                ' way as in the product-only path.
                                Dim strActivityLog As String = " INSERT INTO tblDefProducts (Product_id, line_item_id, Product_number, " & _
                                                       "Product_code, item_name, category_id, " & _
                                                       "Product_group_id, Age_groups_id, Gender, " & _
                                                       "Packaging_code_id, product_life_type, Value_addition_by_ID, " & _
                                                       "calendar_season_id, Acquire_type, Purchase_type, supplier_id, " & _
                                                       "Technical_details, Cost_Type, Basic_designed,Creation_Date,status,Average_cost, SubCategory_ID, Sort_Order, Pur_Con_factor ) " & _
                                                       "VALUES     (" & intProductID & " ," & paramArr(0).Value & " ,'" & Convert.ToString(paramArr(1).Value).Replace("'", "''") & "','" & Convert.ToString(paramArr(2).Value).Replace("'", "''") & "'," & _
                                                       " N'" & Convert.ToString(paramArr(3).Value).Replace("'", "''") & "'," & IIf(paramArr(4).Value Is System.DBNull.Value, "NULL", paramArr(4).Value) & "," & _
                                                       IIf(paramArr(5).Value Is System.DBNull.Value, "NULL", paramArr(5).Value) & "," & _
                                                       IIf(paramArr(6).Value Is System.DBNull.Value, "NULL", paramArr(6).Value) & " , " & _
                                                       IIf(paramArr(7).Value Is System.DBNull.Value, "NULL", paramArr(7).Value) & " ," & _
                                                       "" & IIf(paramArr(8).Value Is System.DBNull.Value, "NULL", paramArr(8).Value) & "," & _
                                                       "" & IIf(paramArr(9).Value Is System.DBNull.Value, "NULL", paramArr(9).Value) & ", " & _
                                                       "" & IIf(paramArr(10).Value Is System.DBNull.Value, "NULL", paramArr(10).Value) & " ," & _
                                                       "" & IIf(paramArr(11).Value Is System.DBNull.Value, "NULL", paramArr(11).Value) & " ," & _
                                                       "" & IIf(paramArr(12).Value Is System.DBNull.Value, "NULL", paramArr(12).Value) & ", " & _
                                                       "" & IIf(paramArr(13).Value Is System.DBNull.Value, "NULL", paramArr(13).Value) & " ," & _
                                                       "" & IIf(paramArr(14).Value Is System.DBNull.Value, "NULL", paramArr(14).Value) & "," & _
                                                       "" & IIf(paramArr(15).Value Is System.DBNull.Value, "NULL", "N'" & Convert.ToString(paramArr(15).Value).Replace("'", "''") & "'") & ", " & _
                                                       " 1, 1 , GetDate(), 1 ," & IIf(paramArr(16).Value Is System.DBNull.Value, "NULL", paramArr(16).Value) & "," & IIf(paramArr(17).Value Is System.DBNull.Value, "NULL", paramArr(17).Value) & " , " & _
                                                       " 0 , " & IIf(paramArr(18).Value Is System.DBNull.Value, "NULL", paramArr(18).Value) & ")"
                                objActivityLog.TableName = "tblDefProducts"
                                objActivityLog.SQLType = "INSERT"
                                objActivityLog.ShopID = 0
                                objActivityLog.UserID = gObjUserInfo.UserID
                                objActivityLog.SQL = strActivityLog
                                ' This log entry is written only for a product created in this
                                ' row. Reusing an existing product adds no product entry.
                                DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)
                            End If

                            ' A new size is stored with the padded code under the selected line
                            ' item.
                            If intSizeID = 0 Then

                                ' The size row reads the line item again from
                                ' cmbLineItem.SelectedValue, the same expression the size lookups
                                ' used. The name is stored trimmed and the code padded, so "7" is
                                ' stored as "007".
                                strSQL = " INSERT INTO [tblDefSizes] ([line_item_id],[field_name],[field_code]) VALUES ( " & _
                                        "" & cmbLineItem.SelectedValue & ", " & _
                                        "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(20).Text.Trim.Replace("'", "''") & "', " & _
                                        "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(21).Text.Trim.Replace("'", "''").PadLeft(3, "0") & "') " & _
                                        " Select SCOPE_IDENTITY()"
                                ' The identity returned as Object is converted to Int32 on
                                ' assignment.
                                intSizeID = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)

                                strSQL = " INSERT INTO [tblDefSizes] (size_id, [line_item_id],[field_name],[field_code]) VALUES (" & intSizeID & " ,  " & _
                                        "" & cmbLineItem.SelectedValue & ", " & _
                                        "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(20).Text.Trim.Replace("'", "''") & "', " & _
                                        "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(21).Text.Trim.Replace("'", "''").PadLeft(3, "0") & "') "
                                objActivityLog.TableName = "tblDefSizes"
                                objActivityLog.SQLType = "INSERT"
                                objActivityLog.ShopID = 0
                                objActivityLog.UserID = gObjUserInfo.UserID
                                objActivityLog.SQL = strSQL
                                ' A size created here is found by the lookups of later rows with
                                ' the same name and code. A file that repeats a new size on many
                                ' rows creates it only once.
                                DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)
                            End If

                            ' A new colour is created under the same rules as the size.
                            If intColorID = 0 Then


                                strSQL = " INSERT INTO [tblDefCombinitions] ([line_item_id],[field_name],[field_code]) VALUES ( " & _
                                    "" & cmbLineItem.SelectedValue & ", " & _
                                    "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(22).Text.Trim.Replace("'", "''") & "', " & _
                                    "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(23).Text.Trim.Replace("'", "''").PadLeft(3, "0") & "') " & _
                                    " Select SCOPE_IDENTITY()"
                                ' The identity is converted to Int32 on assignment, as with the
                                ' size id.
                                intColorID = SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, Nothing)

                                strSQL = " INSERT INTO [tblDefCombinitions] (combinition_ID, [line_item_id],[field_name],[field_code]) VALUES (" & intColorID & " , " & _
                                    "" & cmbLineItem.SelectedValue & ", " & _
                                    "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(22).Text.Trim.Replace("'", "''") & "', " & _
                                    "N'" & grdAllRecords.GetRow(intLoopCounter).Cells(23).Text.Trim.Replace("'", "''").PadLeft(3, "0") & "') "
                                objActivityLog.TableName = "tblDefCombinitions"
                                objActivityLog.SQLType = "INSERT"
                                objActivityLog.ShopID = 0
                                objActivityLog.UserID = gObjUserInfo.UserID
                                objActivityLog.SQL = strSQL
                                ' Like sizes, a colour created here is reused by later rows of the
                                ' same file through the lookups above.
                                DAL.UtilityDAL.BuildSQLLog(objActivityLog, objTrans)
                            End If

                            ' proDefineDefaultSizeColor receives the product, the cell 16 and 18
                            ' values, and the size and colour ids found or created for this row,
                            ' whether the product is new or already existed.
                            proDefineDefaultSizeColor(intProductID, objTrans, Val(grdAllRecords.GetRow(intLoopCounter).Cells(16).Text.ToString.Trim), grdAllRecords.GetRow(intLoopCounter).Cells(18).Text, intSizeID, intColorID)

                        End If
                    End If

                End If
            Next

            ' One commit covers every product, size, colour, supplier and lookup row created from
            ' the file.
            objTrans.Commit()
            ' As in the product-only branch, True is returned only after the commit.
            Save = True
            ' This branch reloads the same twelve lists as the product-only branch, followed by
            ' the size and combinition lists.
            AddSupplierListToHashTable()
            AddCalendarSeasonListToHashTable()
            AddProductVariable5ListToHashTable()
            AddProductVariable4ListToHashTable()
            AddProductVariable3ListToHashTable()
            AddProductVariable2ListToHashTable()
            AddProductVariable1ListToHashTable()
            AddCategoryListToHashTable()
            AddProductGroupListToHashTable()
            AddSubCategoryListToHashTable()
            AddProductListToHashTable()
            AddSKUListToHashTable()
            ' This mode also reloads the size and combinition lists, since it may have added
            ' entries to both.
            AddSizeListToHashTable()
            AddCombinitionListToHashTable()

            ' The bar is cleared before the messages, as in the product-only branch.
            ObjProgress.Value = 0
            ' This message box is modal, so the log file is written only after it is closed.
            ShowInformationMessage("Loader file processed successfully")
            ' This is the same log file the product-only mode writes, overwritten on each run.
            Dim objWriter1 As New StreamWriter(gstrReportPath & "\..\Product Loader Log File.txt")
            Try
                objWriter1.Write(stbLogMessage.ToString())
                objWriter1.Flush()
                ' The count message below appears only after this Close.
                objWriter1.Close()

                If intDuplicateCounter > 0 Then
                    ' This is shown only when at least one row was rejected.
                    ShowInformationMessage(intDuplicateCounter & " products not saved" & vbNewLine & "you can check log file 'Product Loader Log File.txt' in candea installation folder")
                End If
            Catch ex As Exception
                ' A log-write failure is not reported; the data is already committed.
                objWriter1.Close()
            End Try
        Catch ex As Exception
            ' Any exception undoes everything written from the file, including lookups and
            ' suppliers created for rows that had succeeded, and then passes the exception to the
            ' caller.
            objTrans.Rollback()
            ' Throw ex passes the same exception object to the caller. Its stack trace then starts
            ' at this line rather than where the failure happened.
            Throw ex
        Finally
            ' This runs on every exit, including the early returns before any write.
            ObjProgress.Value = 0
            ' The connection is closed on every path through the Try: after a commit, after a
            ' rollback, and after an early exit before any write.
            objConection.Close()
            ' The cursor goes back to the default only here, so it stays as a wait cursor during
            ' every message box shown above.
            Cursor = Cursors.Default
        End Try

    End Function

#End Region

End Class
