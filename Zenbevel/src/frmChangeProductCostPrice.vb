' Bulk-changes the average cost price of product items. The flow is: criteria → ShowResult (or a
' single product via txtProduct_GetProduct) → ApplyPrice → Update. Criteria from
' UiCtrlReportCriteria1, or a single product picked in txtProduct, load rows from
' ChangeProductCostPriceDAL.GenerateReport into grdAllRecords, with an extra NPrice column for the
' new rate. btnGeneratePrice fills that column from the chosen action and value. Save or Update
' then runs IsValidate, which calls FillModel to build lstProductItems and strProductItems. These
' are sent to the DAL, and the saved items are reloaded into the grid. mobjControlList, read in
' Load, gates buttons by the user's form permissions.
Imports Utility
Imports Microsoft.Reporting.WinForms
Imports Janus.Windows.GridEX
Imports System.Collections.Specialized

Public Class frmChangeProductCostPrice
    Implements IGeneral

#Region "Enums"

    ''' <summary>
    ''' Grid columns are addressed by these ordinal positions. The report table must return its
    ''' seven columns in this order, with NPrice appended last so that it lands at NRate.
    ''' </summary>
    Enum EnumGridChangeProductCostPrice
        ProductItemId
        ProductCode
        ProductName
        Sizes
        Combinations
        RRate
        CRate
        NRate
    End Enum

    Enum EnumGridLineItems
        Selector
        LineItemId
        LineItemCode
    End Enum

    Enum EnumGridProductInfo
        Selector
        ProductItemId
        ProductCode
    End Enum

    ''' <summary>
    ''' Positions in cboActions. ApplyPrice and btnGeneratePrice switch on SelectedIndex rather than
    ''' on the bound "Action ID" value, so the rows of the action table must stay in this order.
    ''' </summary>
    Enum EnumCboActions
        SelectVal
        Per_Of_RetailPrice
        Per_Of_CostPrice
        Flate_Increament
        Flate_Decreament
    End Enum

#End Region

#Region "Methods"

#Region "Apply Price"
    ''' <summary>
    ''' Writes a new rate into the NRate cell of every grid row, rounded to gintAmountRound
    ''' decimals. The source column depends on the action chosen. A non-numeric txtValue makes CDbl
    ''' throw, and btnGeneratePrice reports that error.
    ''' </summary>
    Private Sub ApplyPrice()
        Try
            Try
                ' The progress bar is closed in the outer Finally, so it is removed even when a
                ' conversion fails part way through the rows.
                ShowProgressBar(String.Empty, Me)
                Application.DoEvents()
                Select Case cboActions.SelectedIndex
                    ' Percentage of retail price. For example, RRate 1200 with value 50 and
                    ' gintAmountRound 2 gives 1200*50/100 = 600.00.
                    Case 1
                        For Each objRow As GridEXRow In grdAllRecords.GetRows
                            Application.DoEvents()
                            objRow.BeginEdit()
                            objRow.Cells(EnumGridChangeProductCostPrice.NRate).Value = Math.Round((CDbl(objRow.Cells(EnumGridChangeProductCostPrice.RRate).Value.ToString)) * (CDbl(txtValue.Text)) / 100, Utility.gintAmountRound)
                            objRow.EndEdit()
                        Next

                    ' Percentage of cost price. For example, CRate 80 with value 125 gives 100.
                    Case 2
                        For Each objRow As GridEXRow In grdAllRecords.GetRows
                            Application.DoEvents()
                            objRow.BeginEdit()
                            objRow.Cells(EnumGridChangeProductCostPrice.NRate).Value = Math.Round((CDbl(objRow.Cells(EnumGridChangeProductCostPrice.CRate).Value.ToString)) * (CDbl(txtValue.Text)) / 100, Utility.gintAmountRound)
                            objRow.EndEdit()
                        Next

                    ' Flat increase on cost price. For example, CRate 80 with value 5 gives 85.
                    Case 3
                        For Each objRow As GridEXRow In grdAllRecords.GetRows
                            Application.DoEvents()
                            objRow.BeginEdit()
                            objRow.Cells(EnumGridChangeProductCostPrice.NRate).Value = Math.Round((CDbl(objRow.Cells(EnumGridChangeProductCostPrice.CRate).Value.ToString)) + (CDbl(txtValue.Text)), Utility.gintAmountRound)
                            objRow.EndEdit()
                        Next

                    ' Flat decrease on cost price. For example, CRate 80 with value 5 gives 75.
                    ' Results at or below zero are later skipped by FillModel.
                    Case 4
                        For Each objRow As GridEXRow In grdAllRecords.GetRows
                            Application.DoEvents()
                            objRow.BeginEdit()
                            objRow.Cells(EnumGridChangeProductCostPrice.NRate).Value = Math.Round((CDbl(objRow.Cells(EnumGridChangeProductCostPrice.CRate).Value.ToString)) - (CDbl(txtValue.Text)), Utility.gintAmountRound)
                            objRow.EndEdit()

                        Next

                    ' Reached for index 0, or for any index above 4. btnGeneratePrice already
                    ' blocks index 0.
                    Case Else
                        ShowInformationMessage(GetMessageString("gMsgActionRequired"))
                        cboActions.Focus()

                End Select

                ' Runs even when no action matched, so formats and edit types are reapplied after
                ' the cell writes.
                ApplyGridSettings("AllRecords")

            Catch ex As Exception
                Throw ex
            End Try
        Finally
            EndProgressBar(Me)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Guards ApplyPrice. It requires a bound grid, a non-blank value and a chosen action, in that
    ''' order, and moves focus to the first control that is missing input.
    ''' </summary>
    Private Sub btnGeneratePrice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGeneratePrice.Click
        Try
            If grdAllRecords.DataSource Is Nothing Then Exit Sub

            If txtValue.Text.Trim = "" Or txtValue.Text.Trim = String.Empty Then
                ShowInformationMessage(GetMessageString("gMsgValueRequired"))
                txtValue.Focus()
                Exit Sub
            End If

            If cboActions.SelectedIndex = 0 Then
                ShowInformationMessage(GetMessageString("gMsgActionRequired"))
                cboActions.Focus()
                Exit Sub
            End If

            ApplyPrice()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    'Apply All Grid Settings
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        ' Formats, totals and edit rules are set by column position, so this must run after every
        ' RetrieveStructure call, which rebuilds the columns.
        Try
            grdAllRecords.TotalRow = InheritableBoolean.False
            grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.ProductItemId).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.ProductItemId).Visible = False
            ' The decimal places follow gintAmountRound. For example, 2 gives "###,###,##0.00" and
            ' 0 gives "###,###,##0".
            grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.RRate).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.CRate).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.NRate).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.RRate).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.CRate).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.NRate).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.RRate).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.CRate).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.NRate).AggregateFunction = AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.NRate).TextAlignment = TextAlignment.Far

            ' Only NRate is left editable, so users can override a generated rate by hand before
            ' saving.
            grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.ProductCode).EditType = EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.ProductName).EditType = EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.Sizes).EditType = EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.Combinations).EditType = EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.RRate).EditType = EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.CRate).EditType = EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.NRate).EditType = EditType.TextBox

            ' When the configuration says products are identified by code only, the size and
            ' combination columns are hidden.
            If GetSystemConfigurationValue("product_code_only") Then
                grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.Sizes).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.Combinations).Visible = False
            Else
                grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.Sizes).Visible = True
                grdAllRecords.RootTable.Columns(EnumGridChangeProductCostPrice.Combinations).Visible = True
            End If

            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

            ' Load turns sorting off. It is turned on here once data is bound.
            grdAllRecords.AutomaticSort = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    'Apply User Security Setting
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        ' Modes are compared through their names. In Insert mode, Save is enabled only when the
        ' user's permission list contains "btnSave". Export and Print are disabled whenever their
        ' keys are absent, whatever the mode.
        Try
            Select Case Mode.ToString
                Case EnumDataMode.View.ToString
                    btnNew.Enabled = False
                    btnSave.Enabled = False
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                    btnCancel.Enabled = False
                    SetNavigationButtons(EnumDataMode.View)
                    grdAllRecords.Enabled = True

                Case EnumDataMode.Insert.ToString
                    btnNew.Enabled = False
                    If mobjControlList.Item("btnSave") Is Nothing Then
                        btnSave.Enabled = False
                    Else
                        btnSave.Enabled = True
                    End If
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                    btnCancel.Enabled = False
                    SetNavigationButtons(Mode)

                Case EnumDataMode.Edit.ToString
                    btnSave.Enabled = False
                    SetNavigationButtons(Mode)

                Case EnumDataMode.Delete.ToString
                    btnNew.Enabled = True
                    btnSave.Enabled = False
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                    btnCancel.Enabled = False
                    SetNavigationButtons(Mode)
                    grdAllRecords.Enabled = True
            End Select

            If mobjControlList.Item("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList.Item("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The body does nothing, so the function returns the default False.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    'Fill All Combos on the Screen
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            ' No filter or sort is applied, so every row of the cached action table is listed in
            ' its stored order. ApplyPrice depends on that order.
            Dim dvFilteredCombo As DataView = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.ActionID.ToString), String.Empty, String.Empty)
            With cboActions
                .ValueMember = "Action ID"
                .DisplayMember = "Action Name"
                .DataSource = dvFilteredCombo
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    'Fill Model from Form Controls
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        ' Collects only rows whose NRate is non-null and greater than zero. Each one becomes a new
        ' Model.ProductItem carrying the rounded rate as AvgCostPrice, plus activity-log details
        ' for the current user and shop.
        Try
            strProductItems = ""

            lstProductItems = New List(Of Model.ProductItem)
            For Each objGridEXRow As GridEXRow In grdAllRecords.GetRows()
                If Not (IsDBNull(objGridEXRow.Cells(EnumGridChangeProductCostPrice.NRate).Value)) Then
                    If Val(objGridEXRow.Cells(EnumGridChangeProductCostPrice.NRate).Value) > 0 Then

                        mobjModel = New Model.ProductItem
                        mobjModel.ProductItemID = CType(objGridEXRow.Cells(EnumGridChangeProductCostPrice.ProductItemId).Value, Integer)
                        mobjModel.AvgCostPrice = Math.Round(CType(objGridEXRow.Cells(EnumGridChangeProductCostPrice.NRate).Value, Double), gintAmountRound)

                        mobjModel.ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                        mobjModel.ActivityLog.ScreenTitle = "Change Product Cost Price"
                        mobjModel.ActivityLog.LogGroup = "Utilities"
                        mobjModel.ActivityLog.UserID = gObjUserInfo.UserID

                        ' The ids build up as, for example, "12,15,". The trailing comma is
                        ' removed below to give "12,15", which Update places inside an IN list.
                        strProductItems = strProductItems & mobjModel.ProductItemID & ","
                        lstProductItems.Add(mobjModel)

                    End If
                End If
            Next

            If strProductItems.Length > 0 Then
                strProductItems = strProductItems.Substring(0, strProductItems.Length - 1)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    'Validate Form Before Saving
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

        ' Returns False before any data has been bound. Otherwise it always returns True, and its
        ' real work is the FillModel side effect that Update relies on.
        If grdAllRecords.RootTable Is Nothing Then Return False
        FillModel()
        Return True

    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    'Set Previous,NexT,First and Last Buttons
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        ' Delete mode is not handled here, so the navigation buttons keep their current state in
        ' that mode.
        Try
            If Mode = EnumDataMode.Insert Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.View Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    'Update the Changed Record in Database
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update


        Try

            ' IsValidate fills lstProductItems and strProductItems, which are the inputs for the
            ' DAL update and the reload below.
            If IsValidate(EnumDataMode.Edit) Then

                '' Ask User If He/she Wants To Save 
                Dim Result As DialogResult = DialogResult.Yes
                Result = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)

                If Result = Windows.Forms.DialogResult.Yes Then
                    ' After a successful update, the grid is rebuilt from the database. When items
                    ' were saved, it shows just those ids. Otherwise it re-runs the current
                    ' criteria. A fresh NPrice column is added, so generated rates are cleared.
                    If New DAL.ChangeProductCostPriceDAL().Update(lstProductItems) Then
                        Dim dtItems As DataTable = New DataTable
                        Me.Cursor = Cursors.WaitCursor
                        If strProductItems.Length > 0 Then
                            dtItems = New DAL.ChangeProductCostPriceDAL().GenerateReport(" AND tblProductItem.Product_Item_ID   In ( " & strProductItems & ")", IIf(strProductItems.Length = 0, "", strProductItems))
                        Else
                            dtItems = New DAL.ChangeProductCostPriceDAL().GenerateReport(IIf(UiCtrlReportCriteria1.WhereString.Length > 0, " AND " & UiCtrlReportCriteria1.WhereString, ""), IIf(UiCtrlReportCriteria1.WhereString.Length > 0, " AND " & UiCtrlReportCriteria1.WhereString, ""))
                        End If

                        dtItems.Columns.Add("NPrice", GetType(System.Double))
                        grdAllRecords.DataSource = dtItems
                        grdAllRecords.RetrieveStructure()
                        Me.Cursor = Cursors.Default
                        ApplyGridSettings()


                        If gblnShowAfterUpdateMessages Then
                            ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                        End If
                    End If

                End If

            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Events"

    ''' <summary>
    ''' Starts a new search. It clears the previous action and value. If no line item is chosen, it
    ''' selects the first entry in the list so that the criteria are not empty.
    ''' </summary>
    Private Sub btnMoveNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveNext.Click
        Try

            cboActions.SelectedIndex = 0
            txtValue.Text = String.Empty

            If UiCtrlReportCriteria1.lstLineItems.SelectedIDs = String.Empty Then
                UiCtrlReportCriteria1.lstLineItems.ListItem.SelectedIndex = 0
            End If

            ShowResult()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub ShowResult()
        Try
            Dim dt As DataTable = New DataTable
            Me.Cursor = Cursors.WaitCursor
            ' The criteria text is prefixed with " AND " and passed as both GenerateReport
            ' arguments. Empty criteria pass an empty string.
            dt = New DAL.ChangeProductCostPriceDAL().GenerateReport(IIf(UiCtrlReportCriteria1.WhereString.Length > 0, " AND " & UiCtrlReportCriteria1.WhereString, ""), IIf(UiCtrlReportCriteria1.WhereString.Length > 0, " AND " & UiCtrlReportCriteria1.WhereString, ""))
            dt.Columns.Add("NPrice", GetType(System.Double))
            grdAllRecords.DataSource = dt
            grdAllRecords.RetrieveStructure()

            If Not dt Is Nothing Then
                If dt.Rows.Count > 0 Then
                    ' The price tab is shown only when rows are found. An empty result shows a
                    ' message and leaves the user on the criteria tab.
                    TabPriceChange.SelectTab(TabPgChangePrice)
                    Me.Cursor = Cursors.Default
                    ApplyGridSettings()

                Else
                    ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    Me.Cursor = Cursors.Default

                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Adds one product to the grid, or moves to it if it is already listed.
    ''' </summary>
    Private Sub txtProduct_GetProduct(ByVal sender As uiCtrlProductCode) Handles txtProduct.GetProduct
        Try
            Dim dtProduct As DataTable
            ' The grid normally holds a DataTable from ShowResult. With no data source, an
            ' empty table with the report's structure is used instead.
            dtProduct = grdAllRecords.DataSource
            If dtProduct Is Nothing Then
                dtProduct = New DAL.ChangeProductCostPriceDAL().GenerateReport(" AND tblProductItem.Product_Item_ID = " & sender.ProductItemID & " ", sender.ProductItemID).Clone()
                dtProduct.Columns.Add("NPrice", GetType(System.Double))
            End If
            Dim UniqueConst As UniqueConstraint
            ' Column 0 (Product_Item_ID) is made the primary key once per table, so the same item
            ' can never be added to the grid twice.
            If dtProduct.Constraints.Count = 0 Then
                UniqueConst = New UniqueConstraint("Item_ID", dtProduct.Columns(0), True)
                dtProduct.Constraints.Add(UniqueConst)
            End If

            ' If the item is already present, it is only selected, and no query is run.
            If dtProduct.Select("Product_Item_ID=" & sender.ProductItemID).Length > 0 Then
                grdAllRecords.Row = grdAllRecords.GetRow(dtProduct.Select("Product_Item_ID=" & sender.ProductItemID)(0)).Position()
            Else
                Dim dr As DataRow
                Dim dt As DataTable = New DataTable
                Me.Cursor = Cursors.WaitCursor
                ' Assumes the report returns a row for this id. If it does not, dt.Rows(0) throws
                ' and the exception goes to the caller.
                dt = New DAL.ChangeProductCostPriceDAL().GenerateReport(" AND tblProductItem.Product_Item_ID = " & sender.ProductItemID & " ", sender.ProductItemID)
                dt.Columns.Add("NPrice", GetType(System.Double))
                ' Fields are copied by name, and NPrice is left empty. The new row is therefore
                ' ignored by FillModel until a rate is generated or typed.
                dr = dtProduct.NewRow
                dr.Item("Product_Item_ID") = dt.Rows(0).Item("Product_Item_ID").ToString
                dr.Item("Product") = dt.Rows(0).Item("Product").ToString
                dr.Item("Name") = dt.Rows(0).Item("Name").ToString
                dr.Item("Sizes") = dt.Rows(0).Item("Sizes").ToString
                dr.Item("Color") = dt.Rows(0).Item("Color").ToString
                dr.Item("RPrice") = dt.Rows(0).Item("RPrice").ToString
                dr.Item("CPrice") = dt.Rows(0).Item("CPrice").ToString()
                dtProduct.Rows.Add(dr)
                grdAllRecords.DataSource = dtProduct
                grdAllRecords.RetrieveStructure()
                ApplyGridSettings()
                Me.Cursor = Cursors.Default
                ' The current row is set from the row's index in the table.
                grdAllRecords.Row = dtProduct.Rows().IndexOf(dtProduct.Select("Product_Item_ID=" & sender.ProductItemID)(0))

            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub frmChangeProductCostPrice_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmChangeProductCostPrice_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' These shortcuts work because Load sets KeyPreview. Ctrl+X closes the form and Ctrl+S
            ' saves, each only while its button is enabled.
            If e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    Update()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmChangeProductCostPrice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.KeyPreview = True
            ' The permission list must be loaded before ApplySecurity, which reads it.
            mobjControlList = GetFormSecurityControls(Me.Name)

            ' The combo is filled before SelectedIndex is set to 0 below, since that index needs
            ' rows to exist.
            FillCombos()
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.Insert)
            UiCtrlReportCriteria1.ConfigureControl()

            cboActions.SelectedIndex = 0
            txtValue.Text = String.Empty
            grdAllRecords.AutomaticSort = False

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    'Apply Save/Update/Delete Operation in Respective Button
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
         Handles btnSave.Click, btnCancel.Click, btnDelete.Click, btnExit.Click, btnNew.Click, _
         btnUpdate.Click
        ' One handler dispatches on the button's name. Save and Update both run Update, and Cancel
        ' does nothing.
        Try

            Dim btn As System.Windows.Forms.Button
            btn = CType(sender, System.Windows.Forms.Button)
            Select Case btn.Name
                Case btnNew.Name
                    ReSetControls()
                Case btnSave.Name
                    Update()
                Case btnUpdate.Name
                    Update()
                Case btnDelete.Name
                    Delete()
                Case btnCancel.Name

                Case btnExit.Name
                    Me.Close()
            End Select

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Clears the last model built by FillModel after every button action.
            mobjModel = Nothing
        End Try
    End Sub
#End Region

#Region "Private Member Declaration"
    ''' <summary>
    ''' Keys are the names of the controls the current user may use. ApplySecurity treats a missing
    ''' key as no permission.
    ''' </summary>
    Dim mobjControlList As NameValueCollection
    Dim mobjModel As Model.ProductItem
    ''' <summary>
    ''' Filled by FillModel and consumed by the DAL update, one entry per row with a positive new
    ''' rate.
    ''' </summary>
    Dim lstProductItems As List(Of Model.ProductItem)
    ''' <summary>
    ''' Comma-separated ids of the items in lstProductItems. It is empty when no row qualifies.
    ''' </summary>
    Dim strProductItems As String
    Dim intPkId As Integer

#End Region


End Class
