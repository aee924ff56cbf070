' Lets a user set a new cost price for a chosen set of products and save it. A report is loaded
' into grdAllRecords for a typed product code or for the line items and products picked in the two
' lists. A new-price column is added, and it is filled either by hand or by ApplyPrice from the
' retail or cost column using the chosen action and amount. Update runs IsValidate, which calls
' FillModel to gather rows with a positive new price into lstProductItems. It asks for
' confirmation, passes the list to ChangeProductCostPriceDAL.Update, and reloads the same report.
Imports System.Collections.Specialized
Imports Utility
Imports DAL
Imports Model
Imports Janus.Windows.GridEX

''' <summary>
''' Of the IGeneral data actions, only Update writes anything; Save and Delete return False, and
''' GetAllRecords is empty.
''' </summary>
Public Class frmChangeProductCostPrice11
    Implements IGeneral

#Region "Constants"

    ''' <summary>
    ''' Values are compared with cboActions.SelectedIndex, not with the bound value, so the rows of
    ''' the SlabActions view must come in this order with a placeholder at index 0.
    ''' </summary>
    Enum EnumCboActions
        SelectVal = 0
        Per_Of_RetailPrice = 1
        Per_Of_CostPrice = 2
        Flate_Increament = 3
        Flate_Decreament = 4
    End Enum

    ''' <summary>
    ''' Positions follow the column order of the report table after RetrieveStructure. NRate (7) is
    ''' the NPrice column that btnGenerateReport appends, so the report must return the seven
    ''' columns before it in this order.
    ''' </summary>
    Enum EnumGridChangeProductCostPrice
        ProductItemId = 0
        ProductCode = 1
        ProductName = 2
        Sizes = 3
        Combinations = 4
        RRate = 5
        CRate = 6
        NRate = 7
    End Enum
    Enum EnumGridLineItems
        Selector = 0
        LineItemId = 1
        LineItemCode = 2
    End Enum
    Enum EnumGridProductInfo
        Selector = 0
        ProductItemId = 1
        ProductCode = 2
    End Enum

#End Region

#Region " Data Members "

    ''' <summary>
    ''' Names of the controls this user may use, loaded once at form load; a missing key (Nothing)
    ''' is read as "not permitted".
    ''' </summary>
    Private mobjControlList As NameValueCollection
    ''' <summary>
    ''' Holds the last ProductItem built by FillModel; the button handler sets it back to Nothing
    ''' after each click.
    ''' </summary>
    Private mobjModel As ProductItem
    ''' <summary>
    ''' Rebuilt by FillModel on each Update and handed whole to the DAL.
    ''' </summary>
    Private lstProductItems As List(Of ProductItem)

    Private intPkId As Integer
    ' The product code the shown report was made from, empty when it followed the lists.
    Private strReportProductCode As String = String.Empty

#End Region

#Region "IGeneral Methods"

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            ' Only the "AllRecords" condition changes any settings; the other two names are
            ' accepted and leave the grids as they are.
            If Condition = "LineItem" Then
            ElseIf Condition = "ProductInfo" Then
            ElseIf Condition = "AllRecords" Then
                ' The id is kept in the grid for FillModel but hidden from the user.
                grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.ProductItemId).FormatString = ""
                grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.ProductItemId).Visible = False
                ' Format strings are cleared because grdAllRecords_LoadingRow writes the rates as
                ' already formatted text.
                grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.RRate).FormatString = ""
                grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.CRate).FormatString = ""
                grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.NRate).FormatString = ""
                grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.NRate).TextAlignment = TextAlignment.Far


                ' Every column is read-only except NRate, so a user can type a new price directly
                ' as well as generate one.
                grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.ProductCode).EditType = EditType.NoEdit
                grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.ProductName).EditType = EditType.NoEdit
                grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.Sizes).EditType = EditType.NoEdit
                grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.Combinations).EditType = EditType.NoEdit
                grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.RRate).EditType = EditType.NoEdit
                grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.CRate).EditType = EditType.NoEdit
                grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.NRate).EditType = EditType.TextBox

                ' With product_code_only on, size and combination columns stay hidden, and
                ' chkShowProductDetails then leaves them alone too.
                If CBool(GetSystemConfigurationValue("product_code_only")) Then

                    grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.Sizes).Visible = False
                    grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.Combinations).Visible = False
                Else
                    grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.Sizes).Visible = True
                    grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.Combinations).Visible = True
                End If

                ' Captions are looked up by form name and grid name, so renaming either changes
                ' which captions apply.
                ApplyGridCaptions(Me.Name, "grdAllRecords", Me.grdAllRecords)
            End If

        Catch ex As Exception
            ' Errors here are shown rather than rethrown, so a failed setting leaves the grid
            ' bound but only partly formatted.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try

            ' Modes are compared by name, which gives the same result as comparing the enum
            ' values.
            If Mode.ToString = EnumDataMode.Save.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                ' Save mode disables all toolbar buttons but leaves the grid editable.
                SetNavigationButtons(EnumDataMode.Save)

                grdAllRecords.Enabled = True

            ElseIf Mode.ToString = EnumDataMode.Read.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                ' Read mode allows only Update, and locks the grid so no new prices can be typed.
                btnUpdate.Enabled = True
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)


                grdAllRecords.Enabled = False
            ElseIf Mode.ToString = EnumDataMode.Edit.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                ' In Edit mode, the mode used at load, Update is enabled only when the security
                ' list contains btnUpdate.
                If mobjControlList("btnUpdate") Is Nothing Then
                    btnUpdate.Enabled = False
                Else
                    btnUpdate.Enabled = True
                End If
                btnDelete.Enabled = False
                btnCancel.Enabled = False

                SetNavigationButtons(EnumDataMode.Save)
                grdAllRecords.Enabled = True

            ElseIf Mode.ToString = EnumDataMode.NewRecord.ToString Then
                ' NewRecord mode enables only New, which calls ReSetControls and so switches to
                ' Read mode.
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)


                grdAllRecords.Enabled = True
            End If

            ' Export and Print are only ever disabled here, never enabled, so their designer state
            ' applies when permitted.
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If

            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If

        Catch ex As Exception
            ' Rethrown to the caller, which for the load handler shows the message.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns False without acting; Ctrl+D and the Delete button still reach it when that button
    ''' is enabled.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

        Return False
    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try

            Dim dt As New DataTable
            Dim dtAction As DataView
            ' The line-item list shows Field_Name and yields Line_Item_ID values; picking items
            ' fills lstProducts through lstLineItems_SelectedIndexChaned.
            dt = New ChangeProductCostPriceDAL().GetLineItems()

            lstLineItems.ListItem.DisplayMember = "Field_Name"
            lstLineItems.ListItem.ValueMember = "Line_Item_ID"
            lstLineItems.ListItem.DataSource = dt

            ' Actions come from the cached application table, not from the database.
            dtAction = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.SlabActions.ToString))
            cboActions.ValueMember = "Action ID"
            cboActions.DisplayMember = "Action Name"
            cboActions.DataSource = dtAction


        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Builds lstProductItems from the grid. Each row whose new price is not null and whose Val is
    ''' above zero becomes one ProductItem, with its rounded price stored as AvgCostPrice and its
    ''' activity-log fields filled.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            lstProductItems = New List(Of ProductItem)
            For Each Row As GridEXRow In grdAllRecords.GetRows
                ' For example, a flat decrease of 100 on a cost of 80 gives −20, and that row is
                ' skipped. Text that Val reads as 0 is skipped too.
                If IsDBNull(Row.Cells(EnumGridChangeProductCostPrice.NRate).Value) = False AndAlso Val(Row.Cells(EnumGridChangeProductCostPrice.NRate).Value) > 0 Then
                    mobjModel = New ProductItem
                    mobjModel.ProductItemID = Row.Cells(EnumGridChangeProductCostPrice.ProductItemId).Value
                    ' Rounded to gintAmountRound decimals, the same rounding ApplyPrice uses, so a
                    ' price typed by hand is saved at that precision.
                    mobjModel.AvgCostPrice = System.Math.Round(CDbl(Row.Cells(EnumGridChangeProductCostPrice.NRate).Value), gintAmountRound)
                    mobjModel.ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                    mobjModel.ActivityLog.ScreenTitle = "Change Product Cost Price"
                    mobjModel.ActivityLog.LogGroup = "Utilities"
                    mobjModel.ActivityLog.UserID = gObjUserInfo.UserID
                    lstProductItems.Add(mobjModel)
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub
    ''' <summary>
    ''' Its only work is to fill lstProductItems; Update depends on this call, since it sends the
    ''' list without rebuilding it.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        FillModel()


        Return True
    End Function
    ''' <summary>
    ''' Switches to Read mode, which locks the grid and leaves only Update enabled.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            intPkId = 0

            ApplySecurity(EnumDataMode.Read)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns False without acting; Ctrl+S and the Save button still reach it when that button is
    ''' enabled.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Return False
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            ' The config value is assigned to Checked; setting it fires
            ' chkShowProductDetails_CheckedChanged, which does nothing while the grid is empty.
            chkShowProductDetails.Checked = GetSystemConfigurationValue("Product_Detail")

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Navigation buttons are enabled only in Edit mode; Read and Save disable them, and other
    ''' modes leave them unchanged.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.Read Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Edit Then 'Set Navigation ,Update
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True

            ElseIf Mode = EnumDataMode.Save Then 'Reset Navigation
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns no explicit value, so the result is False on every path, including a successful
    ''' save.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            ' IsValidate builds lstProductItems through FillModel; the DAL receives the list as it
            ' stands, even when no row qualified.
            If IsValidate(EnumDataMode.Edit) = False Then
                Exit Function
            Else
                Dim ans As DialogResult = DialogResult.Yes
                ' Nothing is written unless the user answers Yes.
                ans = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                If ans = Windows.Forms.DialogResult.Yes Then
                    Dim objDAL As New ChangeProductCostPriceDAL
                    ' One DAL call sends every collected row at once.
                    Dim Result As Boolean = objDAL.Update(lstProductItems)
                    If Result = True Then

                        ' The report handler clears the code box after each load, so the saved
                        ' code is put back first. The reload then uses the single-product filter
                        ' again, or the list filters when the code was empty.
                        UiCtrlProductCode1.Text = strReportProductCode
                        btnGenerateReport_Click(btnGenerateReport, New EventArgs)
                        ' The confirmation after a save appears only when the global flag is set.
                        If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))

                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Writes a new price into NRate for every grid row from the action chosen in cboActions and
    ''' the amount in txtValue, rounded to gintAmountRound decimals.
    ''' </summary>
    Private Sub ApplyPrice()
        Try
            ShowProgressBar("", Me)
            ' DoEvents here and in each loop lets the progress bar repaint while the grid is
            ' walked.
            Application.DoEvents()
            ' Callers must have checked txtValue: a non-numeric amount makes CDbl throw, and the
            ' Finally still closes the progress bar.
            Select Case cboActions.SelectedIndex
                Case EnumCboActions.Per_Of_RetailPrice
                    For Each Row As GridEXRow In grdAllRecords.GetRows
                        Application.DoEvents()
                        Row.BeginEdit()
                        ' For example, a retail price of 200 with 50 gives 200 × 50 / 100 = 100.
                        Row.Cells(EnumGridChangeProductCostPrice.NRate).Value = System.Math.Round(CDbl(Row.Cells(EnumGridChangeProductCostPrice.RRate).Value.ToString()) * CDbl(txtValue.Text) / 100, gintAmountRound)
                        Row.EndEdit()
                    Next
                Case EnumCboActions.Per_Of_CostPrice
                    For Each Row As GridEXRow In grdAllRecords.GetRows
                        Application.DoEvents()
                        Row.BeginEdit()
                        ' For example, a cost of 80 with 125 gives 80 × 125 / 100 = 100.
                        Row.Cells(EnumGridChangeProductCostPrice.NRate).Value = System.Math.Round(CDbl(Row.Cells(EnumGridChangeProductCostPrice.CRate).Value.ToString()) * CDbl(txtValue.Text) / 100, gintAmountRound)
                        Row.EndEdit()
                    Next
                Case EnumCboActions.Flate_Increament
                    For Each Row As GridEXRow In grdAllRecords.GetRows
                        Application.DoEvents()
                        Row.BeginEdit()
                        ' For example, a cost of 80 with 5 gives 85; a negative amount lowers the
                        ' price instead.
                        Row.Cells(EnumGridChangeProductCostPrice.NRate).Value = System.Math.Round(CDbl(Row.Cells(EnumGridChangeProductCostPrice.CRate).Value.ToString()) + CDbl(txtValue.Text), gintAmountRound)
                        Row.EndEdit()
                    Next
                Case EnumCboActions.Flate_Decreament
                    For Each Row As GridEXRow In grdAllRecords.GetRows
                        Application.DoEvents()
                        Row.BeginEdit()
                        ' For example, a cost of 80 with 5 gives 75; the result can go below zero,
                        ' and FillModel then skips the row.
                        Row.Cells(EnumGridChangeProductCostPrice.NRate).Value = System.Math.Round(CDbl(Row.Cells(EnumGridChangeProductCostPrice.CRate).Value.ToString()) - CDbl(txtValue.Text), gintAmountRound)
                        Row.EndEdit()
                    Next
                ' Reached when no row or an extra row past the four actions is selected, for
                ' example index −1; no prices change.
                Case Else
                    ShowInformationMessage(GetMessageString("gMsgActionRequired"))
                    cboActions.Focus()
            End Select
            ' Column settings are applied again after the rows have been edited.
            ApplyGridSettings("AllRecords")

        Catch ex As Exception
            Throw ex
        Finally
            ' Runs on success and on error, so the progress bar never stays open.
            EndProgressBar(Me)
        End Try

    End Sub
    Private Sub frmChangeProductCostPrice_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub
    ''' <summary>
    ''' The security list must be loaded before ApplySecurity reads it, and combos before config, so
    ''' the load keeps this order.
    ''' </summary>
    Private Sub frmChangeProductCostPrice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            FillCombos()
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.Edit)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub
    Private Sub frmChangeProductCostPrice_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each shortcut runs only when its button is enabled, so keyboard and buttons follow
            ' the same security rules; Ctrl+E does nothing.
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled Then Save()
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled Then Update()
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled Then Delete()
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled Then ReSetControls()
            ElseIf e.Control And e.KeyCode = Keys.E Then
            ElseIf e.Control And e.KeyCode = Keys.X Then
                ' Ctrl+X closes the form only when the Exit button is enabled.
                If btnExit.Enabled Then Me.Close()

            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' One handler serves six toolbar buttons and picks the action by comparing the sender's Name;
    ''' Cancel does nothing.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnNew.Click, _
                                                                                          btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnExit.Click

        Try
            Dim btnButton As Button
            btnButton = CType(sender, Button)
            If btnButton.Name = btnNew.Name Then
                ReSetControls()
            ElseIf btnButton.Name = btnSave.Name Then
                Save()
            ElseIf btnButton.Name = btnUpdate.Name Then
                Update()
            ElseIf btnButton.Name = btnDelete.Name Then
                Delete()
            ElseIf btnButton.Name = btnCancel.Name Then

            ElseIf btnButton.Name = btnExit.Name Then
                Me.Close()

            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Runs after every click, whatever the outcome.
            mobjModel = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' e.IDs holds the selected line-item ids; the product list is rebound to the products of those
    ''' items.
    ''' </summary>
    Private Sub lstLineItems_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstLineItems.SelectedIndexChaned
        ' When the last line item is deselected, the method returns early, so lstProducts keeps
        ' its previous products.
        If e.IDs.Trim.Length = 0 Then Exit Sub
        Try
            Dim dt As New DataTable
            ' Rebinding replaces the product list's data source, so products picked before a
            ' line-item change are read from the new list.
            dt = New ChangeProductCostPriceDAL().GetProducts(e.IDs)

            lstProducts.ListItem.DisplayMember = "Product_Number"
            lstProducts.ListItem.ValueMember = "product_id"
            lstProducts.ListItem.DataSource = dt
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Builds the filter for the DAL report, binds the result to grdAllRecords and reapplies column
    ''' settings and detail visibility.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try

            Dim dt As New DataTable
            ' A typed product code takes precedence over both lists, and only that product is
            ' loaded.
            If UiCtrlProductCode1.Text.Trim.Length > 0 Then
                dt = New ChangeProductCostPriceDAL().GenerateReport(" AND tblDefProducts.product_id = " & UiCtrlProductCode1.ProductID, CStr(UiCtrlProductCode1.ProductID))
            Else
                ' Each empty list adds no clause. For example, line items "3,5" and no products
                ' give " AND tblDefProducts.line_item_id IN (3,5)". With both lists empty the
                ' filter is empty. The selected product ids are also passed as the second
                ' argument.
                dt = New ChangeProductCostPriceDAL().GenerateReport(IIf(lstLineItems.SelectedIDs = "", "", " AND tblDefProducts.line_item_id IN (" & lstLineItems.SelectedIDs & ")") & IIf(lstProducts.SelectedIDs = "", "", " AND tblDefProducts.product_id IN (" & lstProducts.SelectedIDs & ")"), lstProducts.SelectedIDs)
            End If
            ' The new price column (NRate) that ApplyPrice fills and FillModel reads.
            dt.Columns.Add("NPrice", GetType(System.Double))

            ' RetrieveStructure builds the columns from the table, which fixes the positions the
            ' grid enum relies on.
            grdAllRecords.DataSource = dt
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings("AllRecords")
            ' Called directly, with Nothing for the event args, to reapply the detail-column
            ' visibility to the new columns.
            chkShowProductDetails_CheckedChanged(chkShowProductDetails, Nothing)
            ' The code box is cleared, so a later report follows the list selections. Update
            ' puts the code back for its reload, which then shows the same products.
            strReportProductCode = UiCtrlProductCode1.Text
            UiCtrlProductCode1.Text = String.Empty

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Writes the total row's count and sums, and formats record rates to gintAmountRound decimals
    ''' as rows load.
    ''' </summary>
    Private Sub grdAllRecords_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdAllRecords.LoadingRow

        Try
            ' The total row gets a localized count label and the sums of the three rate columns.
            If e.Row.RowType = RowType.TotalRow Then

                Dim dvView As DataView

                ' The label is looked up in the cached messages table in the column named by
                ' gstrSystemLanguage; when no row matches, the count shows without a label.
                dvView = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.MessagesMaster.ToString), "[Control Type]= 'DataDictionary'  AND [Control Name] = 'GridRowCount'")
                Dim RowCountString As String = String.Empty
                If Not dvView Is Nothing Then
                    If dvView.Count <> 0 Then
                        RowCountString = dvView(0).Item(dvView.Table.Columns(gstrSystemLanguage).ColumnName)
                    End If
                End If

                ' Cell 1 is the ProductCode column; the count of product codes serves as the
                ' record count.
                e.Row.Cells(1).Text = RowCountString & " (" & grdAllRecords.GetTotal(grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.ProductCode), AggregateFunction.Count) & ") "

                ' Each sum is written first and then formatted below when it is not empty.
                e.Row.Cells(EnumGridChangeProductCostPrice.RRate).Text = grdAllRecords.GetTotal(grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.RRate), AggregateFunction.Sum)
                e.Row.Cells(EnumGridChangeProductCostPrice.CRate).Text = grdAllRecords.GetTotal(grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.CRate), AggregateFunction.Sum)
                e.Row.Cells(EnumGridChangeProductCostPrice.NRate).Text = grdAllRecords.GetTotal(grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.NRate), AggregateFunction.Sum)


                If e.Row.Cells(EnumGridChangeProductCostPrice.RRate).Text <> String.Empty Then
                    e.Row.Cells(EnumGridChangeProductCostPrice.RRate).Text = FormatNumber(IIf(IsDBNull(e.Row.Cells(EnumGridChangeProductCostPrice.RRate).Text) = True, 0, e.Row.Cells(EnumGridChangeProductCostPrice.RRate).Text), gintAmountRound, , , True)
                End If
                If e.Row.Cells(EnumGridChangeProductCostPrice.CRate).Text <> String.Empty Then
                    e.Row.Cells(EnumGridChangeProductCostPrice.CRate).Text = FormatNumber(IIf(IsDBNull(e.Row.Cells(EnumGridChangeProductCostPrice.CRate).Text) = True, 0, e.Row.Cells(EnumGridChangeProductCostPrice.CRate).Text), gintAmountRound, , , True)
                End If
                If e.Row.Cells(EnumGridChangeProductCostPrice.NRate).Text <> String.Empty Then
                    e.Row.Cells(EnumGridChangeProductCostPrice.NRate).Text = FormatNumber(IIf(IsDBNull(e.Row.Cells(EnumGridChangeProductCostPrice.NRate).Text) = True, 0, e.Row.Cells(EnumGridChangeProductCostPrice.NRate).Text), gintAmountRound, , , True)
                End If

            End If
            ' Record rows are formatted only when gintAmountRound is nonzero; with 0 the raw
            ' values stay as loaded.
            If e.Row.RowType = RowType.Record Then
                If gintAmountRound <> 0 Then
                    e.Row.BeginEdit()
                    ' For example, with 2 decimals 1234.5 becomes "1,234.50", because the last
                    ' argument turns on digit grouping. A null cost or retail price shows as 0.
                    e.Row.Cells(EnumGridChangeProductCostPrice.CRate).Value = FormatNumber(IIf(IsDBNull(e.Row.Cells(EnumGridChangeProductCostPrice.CRate).Value) = True, 0, e.Row.Cells(EnumGridChangeProductCostPrice.CRate).Value), gintAmountRound, , , True)
                    e.Row.Cells(EnumGridChangeProductCostPrice.RRate).Value = FormatNumber(IIf(IsDBNull(e.Row.Cells(EnumGridChangeProductCostPrice.RRate).Value) = True, 0, e.Row.Cells(EnumGridChangeProductCostPrice.RRate).Value), gintAmountRound, , , True)
                    ' A null new price gives "" from ToString, so rows without a new price stay
                    ' blank rather than showing 0.
                    If e.Row.Cells(EnumGridChangeProductCostPrice.NRate).Value.ToString() <> "" Then
                        e.Row.Cells(EnumGridChangeProductCostPrice.NRate).Value = FormatNumber(IIf(IsDBNull(e.Row.Cells(EnumGridChangeProductCostPrice.NRate).Value) = True, 0, e.Row.Cells(EnumGridChangeProductCostPrice.NRate).Value), gintAmountRound, , , True)
                    End If
                    e.Row.EndEdit()
                End If
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Shows or hides the name, size and combination columns to match the check box.
    ''' </summary>
    Private Sub chkShowProductDetails_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowProductDetails.CheckedChanged
        ' Does nothing while the grid has no records, which covers the call made during form load.
        If grdAllRecords.RecordCount = 0 Then Exit Sub
        grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.ProductName).Visible = chkShowProductDetails.Checked
        ' With product_code_only on, size and combination columns stay hidden whatever the check
        ' box says.
        If Not CBool(GetSystemConfigurationValue("product_code_only")) Then

            grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.Sizes).Visible = chkShowProductDetails.Checked
            grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.Combinations).Visible = chkShowProductDetails.Checked
        End If

    End Sub
    ''' <summary>
    ''' Selects the looked-up product in lstProducts. Single-selection mode makes SelectedValue pick
    ''' just that product; multi-select is then restored for manual picking.
    ''' </summary>
    Private Sub UiCtrlProductCode1_GetProduct(ByVal sender As uiCtrlProductCode) Handles UiCtrlProductCode1.GetProduct
        Try

            lstProducts.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One
            lstProducts.ListItem.SelectedValue = UiCtrlProductCode1.ProductID
            lstProducts.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks that a report is loaded, the amount is numeric and an action is chosen, then runs
    ''' ApplyPrice.
    ''' </summary>
    Private Sub btnGeneratePrice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGeneratePrice.Click
        Try
            ' Before any report has been loaded the click does nothing.
            If grdAllRecords.DataSource Is Nothing Then Exit Sub
            ' Empty or partial text is rejected here because ApplyPrice would fail converting it.
            If txtValue.Text.Trim = "" Or txtValue.Text.Trim = String.Empty Or Not IsNumeric(txtValue.Text.Trim) Then
                ShowInformationMessage(GetMessageString("gMsgValueRequired"))
                txtValue.Focus()
                Exit Sub
            End If
            ' Only the placeholder index 0 is caught here; index −1 passes and reaches the Case
            ' Else in ApplyPrice, which shows the same message.
            If cboActions.SelectedIndex = EnumCboActions.SelectVal Then
                ShowInformationMessage(GetMessageString("gMsgActionRequired"))
                cboActions.Focus()
                Exit Sub
            Else
                ApplyPrice()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Any text that is not numeric is wiped, except a lone sign or point while typing.
    ''' btnGeneratePrice rejects such partial text before ApplyPrice calls CDbl. IsNumeric accepts
    ''' a leading minus, so a negative flat increase lowers the price.
    ''' </summary>
    Private Sub txtValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValue.TextChanged

        ' The check uses the trimmed text, but text that passes is left as typed, spaces included.
        Dim strValue As String = txtValue.Text.Trim()
        If Not IsNumeric(strValue) AndAlso strValue <> "-" AndAlso strValue <> "." AndAlso strValue <> "-." Then
            txtValue.Text = ""
        End If

    End Sub


End Class
