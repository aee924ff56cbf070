' Builds a stock report that, for the chosen shops and products, lists each product and colour
' whose count of in-stock size rows lies between two entered bounds, with one quantity column per
' size. Clicking generate runs ShowResult. It validates the inputs, reads the shared
' gstrSelectedAttribute, runs one SQL query and passes the rows to AddSizes, which pivots them
' into one row per product and colour. The pivoted column count is kept in intColCount, and
' ApplyGridSettings and btnShowHide_Click use it to find the size columns that follow the six
' fixed ones named by EnumGridDetail. The Load handler must fill the security list before
' ApplySecurity reads it.
#Region " Imports "
Imports Utility
Imports Utility.Configuration
Imports System.Data.SqlClient
Imports System.Drawing
Imports DAL
Imports System.Text
#End Region

Public Class frmCutSizeReport
    Implements Utility.IGeneral

    ''' <summary>
    ''' Holds the control names returned by GetFormSecurityControls for this form. ApplySecurity
    ''' keeps Export and Print enabled only when their names appear here.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    Private strQry As String = String.Empty
    ''' <summary>
    ''' Column count of the pivoted table, set in ShowResult right after AddSizes. With four sizes
    ''' it is 6 fixed + 4 size + 1 Total Qty = 11, so the size columns sit at indexes 6 to 9 and
    ''' Total Qty at 10.
    ''' </summary>
    Private intColCount As Integer = 0

#Region "Funtions according to Windows"

    Public Sub SetButtonImages() Implements Utility.IGeneral.SetButtonImages

    End Sub

    ''' <summary>
    ''' Configures the shop list before proEnableShops is called on it. Errors are rethrown so the
    ''' Load handler can show them.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillCombos

        Try
            lstShopInfo.ConfigureControl()

            Call proEnableShops(lstShopInfo)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.IGeneral.GetAllRecords
    End Sub

    ''' <summary>
    ''' Runs only after the grid is bound and its structure retrieved, because it addresses columns
    ''' by index and the size columns exist only once AddSizes has built them.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplyGridSettings
        Try
            ' The enum values act as column indexes because the query returns its fixed columns in
            ' the enum's order. These three are only working columns for the pivot, so they are
            ' hidden.
            grdAllRecords.RootTable.Columns(EnumGridDetail.ProductItemID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).Visible = False

            ' The loop starts at the enum's length (6), the first size column, and runs through
            ' the last column, Total Qty, giving each a summed total row.
            For intIndex As Integer = [Enum].GetValues(GetType(EnumGridDetail)).Length To intColCount - 1
                grdAllRecords.RootTable.Columns(intIndex).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                ' With gintQtyRound = 2 the pattern becomes ###,###,##0.00. With 0, no decimal
                ' part is shown.
                grdAllRecords.RootTable.Columns(intIndex).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
                grdAllRecords.RootTable.Columns(intIndex).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
                grdAllRecords.RootTable.Columns(intIndex).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                ' The final column is Total Qty, which AddSizes adds last, so only that column is
                ' coloured blue.
                If intIndex = intColCount - 1 Then
                    grdAllRecords.RootTable.Columns(intIndex).CellStyle.ForeColor = Color.Blue
                End If
            Next

            ' gstrSelectedAttribute holds comma-separated column names. Each becomes a grid group
            ' in the order listed, and the grouped column is hidden because its value shows in the
            ' group header. Groups are cleared in both branches so a previous run's grouping does
            ' not carry over.
            If Len(gstrSelectedAttribute) > 0 Then

                grdAllRecords.RootTable.Groups.Clear()
                Dim bits() As String = gstrSelectedAttribute.Split(","c)
                For x As Integer = 0 To bits.Length - 1
                    Dim gr As New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns.Item(bits(x).ToString()))
                    gr.GroupPrefix = String.Empty
                    grdAllRecords.RootTable.Groups.Add(gr)
                    grdAllRecords.RootTable.Columns.Item(bits(x).ToString()).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
                Next
            Else
                grdAllRecords.RootTable.Groups.Clear()

            End If
            Call ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Any product_code_only value other than TRUE (case ignored) turns product detail on, which
    ''' shows Product Name and Colour in the grid.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements Utility.IGeneral.SetConfigurationBaseSetting
        Try
            If GetSystemConfigurationValue("product_code_only").ToUpper() <> "TRUE" Then
                chkProductDetail.Checked = True
            Else
                chkProductDetail.Checked = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' New and Browse disable all four navigation buttons, and Edit enables them. Any other mode
    ''' leaves them as they are. This form only passes Browse, from ApplySecurity.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.SetNavigationButtons
        Try
            If mode = Utility.Utility.EnumDataMode.[New] Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            ElseIf mode = Utility.Utility.EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = Utility.Utility.EnumDataMode.Browse Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ReSetControls

    End Sub

    ''' <summary>
    ''' The report never edits data, so every data-entry button is disabled whatever Mode is passed.
    ''' Export and Print stay enabled only when the security list names them.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplySecurity
        Try

            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            Call SetNavigationButtons(Utility.Utility.EnumDataMode.Browse)
            grdAllRecords.Enabled = True
            If mobjControlList.Item("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList.Item("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Checks the inputs in screen order, stops at the first failure and focuses that control.
    ''' Passing also means both size bounds parse as numbers, which ShowResult relies on when it
    ''' converts them with CDbl.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.IsValidate
        Try
            If ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gstrValueRequired"))
                ctrlProductSelection.lstLineItems.ListItem.Focus()
                Return False
            End If

            If lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gstrValueRequired"))
                lstShopInfo.ListItem.Focus()
                Return False
            End If
            If txtFromSize.Text = String.Empty Then
                ShowValidationMessage(GetMessageString("gstrValueRequired"))
                txtFromSize.Focus()
                Return False
            End If
            If Not IsNumeric(txtFromSize.Text) Then
                ShowValidationMessage(GetMessageString("gMsgNumericValueReq"))
                txtFromSize.Focus()
                Return False
            End If
            If txtToSize.Text = String.Empty Then
                ShowValidationMessage(GetMessageString("gstrValueRequired"))
                txtToSize.Focus()
                Return False
            End If
            If Not IsNumeric(txtToSize.Text) Then
                ShowValidationMessage(GetMessageString("gMsgNumericValueReq"))
                txtToSize.Focus()
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillModel

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Save

    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Update

    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Delete

    End Function

#Region "Enum"

    ''' <summary>
    ''' Names the fixed columns in the order the report query returns them, so each value is also
    ''' that column's index. The member count (6) is the index where the size columns start in the
    ''' pivoted table.
    ''' </summary>
    Private Enum EnumGridDetail
        Product_Code
        Product_Name
        Colour
        Quantity
        ProductItemID
        Size
    End Enum

#End Region

    ''' <summary>
    ''' Drives one report run: validate, settle grouping, query, pivot, bind, then apply grid
    ''' settings, detail visibility and the zero-column toggle. Exceptions return to
    ''' btnGenerateReport_Click, while the Finally block always closes the progress bar and restores
    ''' the cursor.
    ''' </summary>
    Private Sub ShowResult()
        Dim dtGrid As DataTable
        Dim strQry As New System.Text.StringBuilder
        Dim Daactions As New DALReports
        Dim dtclone As DataTable

        Try

            If Not IsValidate(Utility.Utility.EnumDataMode.Browse, "") Then
                Return
            End If

            ' When grouping is on, the attribute dialog is shown modally before the query. When it
            ' is off, the shared attribute list is cleared so that ApplyGridSettings removes any
            ' grouping.
            If chkProductGroup.Checked = True Then
                Dim frm As New frmAttributeSelection
                frm.ShowInTaskbar = False
                ApplyStyleSheet(frm, Me.Name, "Form")
                frm.ShowDialog()
                frm.Dispose()
            Else
                gstrSelectedAttribute = ""
            End If

            ShowProgressBar("", Me)
            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            dtGrid = New DataTable
            dtclone = New DataTable
            Application.DoEvents()

            ' The outer query returns one row per matching inventory record: product code, name,
            ' colour, quantity, item id and size code.
            strQry.AppendLine(" SELECT      dbo.tblDefProducts.Product_code as [Product Code] , dbo.tblDefProducts.item_name as [Product Name],dbo.tblDefCombinitions.field_code AS Color, dbo.tblShopProductInventory.quantity  , dbo.tblShopProductInventory.Product_Item_ID,  tblDefsizes.field_code as [Size] ")
            strQry.AppendLine(" FROM         dbo.tblShopProductInventory INNER JOIN ")
            strQry.AppendLine(" dbo.tblProductItem ON dbo.tblShopProductInventory.Product_Item_ID = dbo.tblProductItem.Product_Item_ID INNER JOIN ")
            strQry.AppendLine(" dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id INNER JOIN ")
            strQry.AppendLine(" dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id INNER JOIN  ")
            strQry.AppendLine(" dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_id = dbo.tblDefCombinitions.combinition_id  ")
            strQry.AppendLine(" inner join tblDefsizes on  tbldefsizes.size_id	= tblproductItem.Size_ID ")

            ' The derived table counts matching inventory rows with quantity above zero for each
            ' product code and colour combination, in the selected shops and product filter. It
            ' keeps only groups whose count lies between the two bounds. For bounds 3 and 5, a
            ' colour with four matching rows passes and one with two does not.
            strQry.AppendLine(" inner Join")
            strQry.AppendLine(" (SELECT     TOP (100) PERCENT dbo.tblDefProducts.Product_code, dbo.tblProductItem.Combinition_id, COUNT(dbo.tblProductItem.Size_ID) AS Size,  ")
            strQry.AppendLine(" dbo.tblDefCombinitions.field_code AS ColorCode ")
            strQry.AppendLine(" FROM         dbo.tblDefProducts INNER JOIN ")
            strQry.AppendLine(" dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID INNER JOIN ")
            strQry.AppendLine(" dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_id = dbo.tblDefCombinitions.combinition_id INNER JOIN ")
            strQry.AppendLine(" dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id INNER JOIN ")
            strQry.AppendLine(" dbo.tblShopProductInventory ON dbo.tblProductItem.Product_Item_ID = dbo.tblShopProductInventory.Product_Item_ID ")
            strQry.AppendLine(" WHERE    (dbo.tblShopProductInventory.shop_id in(" & lstShopInfo.SelectedIDs & "))")
            strQry.AppendLine(" AND  " & ctrlProductSelection.WhereString)
            strQry.AppendLine(" AND  quantity > 0 ")

            strQry.AppendLine(" GROUP BY dbo.tblDefProducts.Product_code, dbo.tblProductItem.Combinition_id, dbo.tblDefCombinitions.field_code ")
            ' The bounds are written with the invariant culture so the SQL always gets a dot as
            ' the decimal separator, whatever the user's locale.
            strQry.AppendLine(" having COUNT(dbo.tblProductItem.Size_ID) between " & CDbl(txtFromSize.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & "  and " & CDbl(txtToSize.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ") sizecount ")
            strQry.AppendLine(" on dbo.tblDefProducts.Product_code = sizecount.product_code and dbo.tblDefCombinitions.field_code = sizecount.colorcode ")


            ' The shop, product and quantity filters are repeated here because the derived-table
            ' join matches on product code and colour code alone. Without them, inventory rows
            ' from other shops or with zero stock would come through.
            strQry.AppendLine(" WHERE dbo.tblShopProductInventory.shop_id in(" & lstShopInfo.SelectedIDs & ")")
            strQry.AppendLine(" AND  " & ctrlProductSelection.WhereString)
            strQry.AppendLine(" AND  quantity > 0 ")

            Application.DoEvents()
            ' Sorting by product code and then colour puts each product-colour pair's rows next to
            ' each other, which AddSizes needs because it merges only adjacent rows.
            strQry.AppendLine(" ORDER BY dbo.tblDefProducts.product_Code DESC, dbo.tblDefCombinitions.field_code DESC")


            If dtGrid.Rows.Count > 0 Then
                dtGrid.Rows.Clear()
            End If

            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            dtGrid = Daactions.GetDataTable(strQry.ToString())
            If Not dtGrid Is Nothing Then
                If dtGrid.Rows.Count > 0 Then
                    Application.DoEvents()
                    Application.DoEvents()
                    Application.DoEvents()
                    Application.DoEvents()

                    ' intColCount is read before MergeProductAttribute runs, so it counts only the
                    ' fixed, size and Total Qty columns.
                    dtGrid = AddSizes(dtGrid)
                    intColCount = dtGrid.Columns.Count
                    If Len(gstrSelectedAttribute) > 0 Then
                        Application.DoEvents()
                        dtGrid = MergeProductAttribute(dtGrid, "Product_Item_ID", gstrSelectedAttribute)
                    End If
                    Application.DoEvents()
                    Application.DoEvents()
                    Application.DoEvents()
                    grdAllRecords.DataSource = dtGrid
                    ' RetrieveStructure rebuilds the grid columns from the new table, so every
                    ' column setting below must come after it.
                    grdAllRecords.RetrieveStructure()

                    TabCategoryWiseSalesReport.SelectTab(TabPgResult)
                    Cursor = Cursors.Default
                    Application.DoEvents()

                    ApplyGridSettings()
                    Application.DoEvents()

                    ' Called directly with Nothing arguments to apply the checkbox's current state
                    ' to the freshly built columns.
                    chkProductDetail_CheckedChanged(Nothing, Nothing)
                    Application.DoEvents()
                    ' Applies whatever the button caption currently asks for and then flips the
                    ' caption, so successive runs alternate between hiding and showing zero-total
                    ' size columns.
                    btnShowHide_Click(Nothing, Nothing)
                    UiCtrlGridBar1.txtGridTitle.Text = "Cut Size Report"
                Else
                    ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                End If

            End If
        Catch ex As Exception

            Throw ex

        Finally
            EndProgressBar(Me)
            Cursor = Cursors.Default
        End Try
    End Sub
    Private Function AddValue_InDatatable(ByVal dtMain As DataTable) As DataTable

    End Function
    ''' <summary>
    ''' Pivots the query rows into one row per product and colour. The clone keeps the six fixed
    ''' columns, then one Double column is added for each distinct size code of the selected line
    ''' items, in code order, and finally Total Qty. Rows are merged only while consecutive rows
    ''' share product code and colour, which is why ShowResult sorts by both.
    ''' </summary>
    Private Function AddSizes(ByVal dtMain As DataTable) As DataTable
        Try
            Dim dtCopy As DataTable = dtMain.Clone
            Dim strSql As String = "SELECT  distinct  field_code as size  From tblDefSizes   Where (line_item_id in (" & ctrlProductSelection.lstLineItems.SelectedIDs & "))  ORDER BY  tblDefSizes.field_code"
            Dim r As DataRow
            Dim _PRevCode, _PrevColor As String
            Dim dtSizes As DataTable
            Dim uc As UniqueConstraint

            Dim da As New DALReports

            dtSizes = da.GetDataTable(strSql)
            ' The constraint is declared as primary key on the size code, so a repeated code would
            ' raise an error here.
            uc = New UniqueConstraint("Size", dtSizes.Columns(0), True)
            dtSizes.Constraints.Add(uc)
            Dim dc As DataColumn
            Dim dc1 As DataColumn
            If Not dtSizes Is Nothing Then
                For intSizeCount As Integer = 0 To dtSizes.Rows.Count - 1
                    ' Each column is named by its size code, so later rows can address their size
                    ' cell by the value in their Size field.
                    dc = New DataColumn(dtSizes.Rows(intSizeCount).Item("Size"), GetType(Double))
                    dtCopy.Columns.Add(dc)
                Next

                'For TOTAL QTY COLUMN
                dc1 = New DataColumn("Total Qty", GetType(Double))
                dtCopy.Columns.Add(dc1)

                ' Before the first row, the previous code and colour are Nothing, which compares
                ' unequal to any non-empty code, so a first row with a non-empty code starts a new
                ' output row.
                For i As Integer = 0 To dtMain.Rows.Count - 1
                    ' For the same product and colour as the previous row, the row r, already
                    ' added to dtCopy, is updated in place. This size's quantity is written into
                    ' its size cell and added to Total Qty. Rows for sizes S and M with 5 and 3
                    ' give 5 under S, 3 under M and 8 in Total Qty.
                    If _PRevCode = dtMain.Rows(i).Item("Product Code") And _PrevColor = dtMain.Rows(i).Item("Color") Then
                        r.Item("Product Code") = dtMain.Rows(i).Item("Product Code")
                        r.Item("Color") = dtMain.Rows(i).Item("Color")
                        r.Item("Product Name") = dtMain.Rows(i).Item("Product Name")
                        ' Product_Item_ID ends up holding the id of the last merged row.
                        r.Item("Product_Item_ID") = dtMain.Rows(i).Item("Product_Item_ID")
                        ' Appending an empty string before Val turns a DBNull quantity into 0
                        ' instead of failing.
                        r.Item(dtMain.Rows(i).Item("Size")) = Val(dtMain.Rows(i).Item("Quantity").ToString & "")
                        r.Item("Total Qty") += Val(dtMain.Rows(i).Item("Quantity").ToString & "")


                    Else
                        ' A new product or colour starts a fresh row. Size cells it never fills
                        ' stay DBNull.
                        r = dtCopy.NewRow
                        r.Item("Product Code") = dtMain.Rows(i).Item("Product Code")
                        r.Item("Product Name") = dtMain.Rows(i).Item("Product Name")
                        r.Item("Product_Item_ID") = dtMain.Rows(i).Item("Product_Item_ID")
                        r.Item("Color") = dtMain.Rows(i).Item("Color")
                        r.Item(dtMain.Rows(i).Item("Size")) = Val(dtMain.Rows(i).Item("Quantity").ToString & "")
                        r.Item("Total Qty") = Val(dtMain.Rows(i).Item("Quantity").ToString & "")
                        dtCopy.Rows.Add(r)

                    End If

                    ' The pair is remembered after each row so the next row can be compared with
                    ' it.
                    _PRevCode = dtMain.Rows(i).Item("Product Code")
                    _PrevColor = dtMain.Rows(i).Item("Color")

                Next

                AddSizes = dtCopy
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region " Controls Events "

    Private Sub frmShopInventoryMatrix_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Each activation of the form calls SetShopComboOnMDI with False.
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopInventoryMatrix_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Loaded first because ApplySecurity, called a few lines below, reads this list.
            mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)

            Call ctrlProductSelection.ConfigureControl()

            Call FillCombos()
            Call SetConfigurationBaseSetting()
            Call ApplySecurity(Utility.Utility.EnumDataMode.Browse)

            UiCtrlReportTemplate1.ConfigureControl()

            ' The shop list is limited to a single selection after FillCombos has configured it.
            lstShopInfo.ListItem.SelectionMode = SelectionMode.One


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every data-entry button, plus Exit and Cancel, shares this handler, and each one simply
    ''' closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnUpdate.Click, btnDelete.Click, btnExit.Click, btnCancel.Click, btnNew.Click
        Me.Close()
    End Sub

    Private Sub frmShopInventoryMatrix_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' In VB the = comparison binds tighter than And, so this tests that Control is held
            ' and the key is X. Ctrl+X closes the form only while Exit is enabled.
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Close()
                End If
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopInventoryMatrix_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ' Errors rethrown from ShowResult are caught here and shown as a message.
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        ' Does nothing while the grid is empty. ShowResult calls this handler after binding so the
        ' current checkbox state reaches the new columns.
        If grdAllRecords.RowCount > 0 Then
            grdAllRecords.RootTable.Columns(EnumGridDetail.Product_Name).Visible = chkProductDetail.Checked
            grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = chkProductDetail.Checked
        End If
    End Sub

    Private Sub btnShowHide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShowHide.Click
        Try
            If btnShowHide.Text = "Hide 0" Then
                ' Stops at intColCount - 2 so that Total Qty is never hidden. Only columns whose
                ' total cell text reads as zero are touched.
                For intIndex As Integer = [Enum].GetValues(GetType(EnumGridDetail)).Length To intColCount - 2
                    If IsZeroText(grdAllRecords.GetTotalRow.Cells(intIndex).Text) Then
                        grdAllRecords.RootTable.Columns(intIndex).Visible = False
                    End If
                Next
                btnShowHide.Text = "Show 0"
            Else
                For intIndex As Integer = [Enum].GetValues(GetType(EnumGridDetail)).Length To intColCount - 2
                    If IsZeroText(grdAllRecords.GetTotalRow.Cells(intIndex).Text) Then
                        grdAllRecords.RootTable.Columns(intIndex).Visible = True
                    End If
                Next
                btnShowHide.Text = "Hide 0"
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' True only for text that parses as a number equal to zero, so blank or non-numeric total
    ''' cells are never treated as zero. With the grid's format, a zero total shows as 0 or 0.00,
    ''' and both pass.
    ''' </summary>
    Private Function IsZeroText(ByVal strText As String) As Boolean
        Return IsNumeric(strText) AndAlso CDbl(strText) = 0
    End Function

    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange

        Try
            ' Template 0 resets both size bounds and restores the detail checkbox from
            ' configuration.
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                txtFromSize.Text = String.Empty
                txtToSize.Text = String.Empty
                SetConfigurationBaseSetting()
            Else
                ' Saved values are looked up by control name with Rows.Find, which requires tbl to
                ' have a primary key. A missing entry returns Nothing, so .Item fails and the
                ' error is shown as a message.
                txtFromSize.Text = tbl.Rows.Find(txtFromSize.Name).Item("Key_Values")
                txtToSize.Text = tbl.Rows.Find(txtToSize.Name).Item("Key_Values")
                chkProductDetail.Checked = CBool(tbl.Rows.Find(chkProductDetail.Name).Item("Key_Values"))

            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

End Class
