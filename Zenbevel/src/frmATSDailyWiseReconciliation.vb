''' <summary>
''' Shows a daily reconciliation report for one chosen date, listing stock quantities and values for
''' each selected shop and product. Loading the form reads its security controls, wires the shop
''' list, product selector and date picker into the report template control, then applies
''' configuration and security. Generating the report validates the selections and then calls
''' ShowResult, which fetches a DataTable, binds it to the grid, formats it and sets column
''' visibility from the two price checkboxes. The grid code finds columns by their position in
''' EnumGridDetail, so the returned table must keep that column order.
''' </summary>
Public Class frmATSDailyWiseReconciliation
    Implements IGeneral

#Region "Variables"

    ''' <summary>
    ''' Security controls for this form, keyed by control name; ApplySecurity looks up names here,
    ''' so it must be filled before ApplySecurity runs, as the Load handler does.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    Private strQry As String = String.Empty
    Private strShopIDs As String = String.Empty

#End Region

#Region "Combo"
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            With Me.lstShopInfo
                ' The data source is cleared first so that the new display and value members take
                ' effect when the shop table is bound again.
                .ListItem.DataSource = Nothing
                .ListItem.DisplayMember = "Shop"
                Me.lstShopInfo.ListItem.ValueMember = "Shop ID"
                .ListItem.DataSource = (New DAL.ATSDailyWiseReconciliationDal).GetShops(gObjUserInfo)
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "All Records"

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

#End Region

#Region "Grid Setting"
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try

            ' Shop ID is kept in the data for lookups but hidden; every column from the opening
            ' balance onward gets a summed total and right alignment.
            Me.grdAllRecords.RootTable.Columns(EnumGridDetail.colShopID).Visible = False
            For i As Integer = EnumGridDetail.colOpeningBalance To Me.grdAllRecords.RootTable.Columns.Count - 1
                Me.grdAllRecords.RootTable.Columns(i).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                Me.grdAllRecords.RootTable.Columns(i).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            Next

            ' Columns after the shop name come in groups of three, and g counts the position
            ' within each group: the first column takes quantity rounding and the other two take
            ' amount rounding. For example, column 2 (opening balance) and column 5 (production)
            ' get g = 0; with gintQtyRound = 2 the format is "###,###,##0.00", and with 0 it is
            ' "###,###,##0".
            Dim g As Integer = 0
            For j As Integer = EnumGridDetail.colOpeningBalance To Me.grdAllRecords.RootTable.Columns.Count - 1
                If g = 0 Then
                    Me.grdAllRecords.RootTable.Columns(j).FormatString = IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, Utility.gintQtyRound))
                    Me.grdAllRecords.RootTable.Columns(j).TotalFormatString = IIf(Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, Utility.gintQtyRound))
                Else
                    Me.grdAllRecords.RootTable.Columns(j).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, Utility.gintAmountRound))
                    Me.grdAllRecords.RootTable.Columns(j).TotalFormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, Utility.gintAmountRound))
                End If
                g = g + 1
                If g = 3 Then
                    g = 0
                End If
            Next

            ApplyGridCaptions(Me.Name, "grdAllRecords", Me.grdAllRecords, "")
            ' ColProduction has the value 5, so columns 0 to 4 (shop ID, shop name and the opening
            ' group) stay frozen while the user scrolls.
            Me.grdAllRecords.FrozenColumns = EnumGridDetail.ColProduction
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Configure Setting"
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            ' The retail price checkbox takes its state from the same configuration value. When
            ' that value is "1", the shop picker is hidden, but the first shop is still selected
            ' so the shop check in IsValidate passes.
            Me.chkRetailPrice.Checked = Utility.GetSystemConfigurationValue("Product_Detail")
            If Utility.GetSystemConfigurationValue("Product_Detail") = "1" Then
                grpShopInfo.Visible = False
                lstShopInfo.ListItem.SelectedIndex = 0
            Else
                grpShopInfo.Visible = True
                lstShopInfo.ListItem.SelectedIndex = 0
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region " Set Navigation Buttons "
    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            ' The New and Retrieve modes disable all four navigation buttons, and Update enables
            ' them; any other mode leaves them as they are.
            If mode = Utility.EnumDataMode.[New] Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            ElseIf mode = Utility.EnumDataMode.Update Then
                Me.btnFirst.Enabled = True
                Me.btnPrevious.Enabled = True
                Me.btnNext.Enabled = True
                Me.btnLast.Enabled = True
            ElseIf mode = Utility.EnumDataMode.Retrieve Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Reset Controls"
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub
#End Region

#Region "Apply Security"

    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' The report never edits records, so every editing button is turned off whatever the
            ' mode. Export and print are disabled only when the security list has no entry for
            ' them, because the collection returns Nothing for a missing key.
            Me.btnNew.Enabled = False
            Me.btnSave.Enabled = False
            Me.btnUpdate.Enabled = False
            Me.btnDelete.Enabled = False
            Me.btnCancel.Enabled = False
            SetNavigationButtons(Utility.EnumDataMode.Retrieve, "")
            Me.grdAllRecords.Enabled = True
            If Me.mobjControlList("btnExport") Is Nothing Then
                Me.UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If Me.mobjControlList("btnPrint") Is Nothing Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Is Valid Data"
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            ' Products are checked before shops, so when both are empty only the product list gets
            ' the message and the focus.
            If Me.ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                Me.ctrlProductSelection.lstLineItems.ListItem.Focus()
                Return False
            End If
            If Me.lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                Me.lstShopInfo.ListItem.Focus()
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "Fill Model"
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub
#End Region

#Region "Save/Update/Delete[Function]"
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function
#End Region

#Region "ShowResult"
    Private Sub ShowResult()
        Try
            ShowProgressBar("", Me)
            Application.DoEvents()
            Dim strWhere As New System.Text.StringBuilder
            strWhere.AppendLine(" [ClosingStock]<>0 ")
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            ' The chosen day is given the time 23:59:59, so the query covers the whole of that
            ' date and not just midnight.
            Dim dt As DataTable = (New DAL.ATSDailyWiseReconciliationDal).GetRecords(CDate(Format(dtpFromDate.Value, "dd-MMM-yyy") & " 23:59:59"), Me.lstShopInfo.SelectedIDs, (Me.ctrlProductSelection.WhereString.ToString))
            ' The grid is unbound first so the new table is bound from scratch and its columns are
            ' rebuilt.
            Me.grdAllRecords.DataSource = Nothing
            Application.DoEvents()
            Application.DoEvents()
            Me.grdAllRecords.DataSource = dt
            If Me.grdAllRecords.RecordCount > 0 Then
                Me.TabCategoryWiseSalesReport.SelectTab(Me.TabPgResult)
                Me.Cursor = Cursors.Default
                Application.DoEvents()
                ' Formatting and column visibility are applied only after binding, because the
                ' grid columns they index come from the new table. The checkbox handler is called
                ' directly so the price columns match the current checkboxes.
                Me.ApplyGridSettings()
                Application.DoEvents()
                chkProductDetail_CheckedChanged(Me.chkRetailPrice, Nothing)
                Me.UiCtrlGridBar1.txtGridTitle.Text = String.Format("Daily wise reconciliation report as on ( {0} )", (Me.dtpFromDate.Value.ToString("dd/MMM/yyyy")))
                EndProgressBar(Me)
            Else
                EndProgressBar(Me)
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            ' The progress bar is closed before the error is rethrown; btnGenerateReport_Click
            ' catches it and shows the message.
            EndProgressBar(Me)
            Throw ex
        End Try
    End Sub
#End Region

#Region "From Event"
    Private Sub frmSalePersonWiseSalesReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The order matters: the security list must be read before ApplySecurity at the end,
            ' and the template control must receive the shop list, product selector and date
            ' picker before its own ConfigureControl call.
            mobjControlList = GetFormSecurityControls(Me.Name)

            Me.ctrlProductSelection.ConfigureControl()
            Me.lstShopInfo.ConfigureControl()
            Me.lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            Me.lstShopInfo.ShowMagnifierButton = True
            Me.lstShopInfo.ShowResetAllButton = True
            Me.UiCtrlReportTemplate1.Form = Me
            Me.UiCtrlReportTemplate1.ShopList = Me.lstShopInfo
            Me.UiCtrlReportTemplate1.Control = Me.ctrlProductSelection
            Me.UiCtrlReportTemplate1.EndDateTimePicker = Me.dtpFromDate
            Me.UiCtrlReportTemplate1.ConfigureControl()
            SetConfigurationBaseSetting()
            ApplySecurity(Utility.EnumDataMode.Retrieve)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmSalePersonWiseSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Runs each time the form becomes active, passing False to the shared shop-combo
            ' setting.
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' None of the editing buttons do anything in this report, so every one of them, like Exit,
    ''' just closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, _
                        btnNew.Click, _
                         btnExit.Click, btnUpdate.Click, btnCancel.Click, btnDelete.Click

        Me.Close()

    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
                btnLast.Click, btnNext.Click, btnPrevious.Click, btnFirst.Click


    End Sub

    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+X closes the form, but only while the Exit button is enabled.
            If e.Control And e.KeyCode = Keys.X AndAlso Me.btnExit.Enabled Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "ToolStrip Event"

#End Region

#Region "Form Resize Event"
    Private Sub frmSalePersonWiseSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub
#End Region

#Region "Show Report Event"

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ' ShowResult runs only when both a product and a shop are selected. Any error it
            ' raises is shown here as a message rather than passed on.
            If Not IsValidate() Then Exit Sub
            Me.ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "List Shop Event"
    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As Zenbevel.IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned

    End Sub
#End Region

#Region "Retail Price"
    ''' <summary>
    ''' The columns are matched by position within each group of three from the opening balance
    ''' onward. The second column follows chkCostPrice, the third follows chkRetailPrice, and the
    ''' first is never changed. For example, columns 3, 6, 9 and so on follow the cost checkbox, and
    ''' columns 4, 7, 10 and so on follow the retail checkbox.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRetailPrice.CheckedChanged, chkCostPrice.CheckedChanged
        Try
            Dim j As Integer = 0
            For i As Integer = EnumGridDetail.colOpeningBalance To Me.grdAllRecords.RootTable.Columns.Count - 1
                If j = 1 Then
                    If Me.chkCostPrice.Checked Then
                        Me.grdAllRecords.RootTable.Columns(i).Visible = True
                    Else
                        Me.grdAllRecords.RootTable.Columns(i).Visible = False
                    End If
                ElseIf j = 2 Then
                    If Me.chkRetailPrice.Checked Then
                        Me.grdAllRecords.RootTable.Columns(i).Visible = True
                    Else
                        Me.grdAllRecords.RootTable.Columns(i).Visible = False
                    End If
                End If
                j = j + 1
                If j = 3 Then
                    j = 0
                End If
            Next
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Template Config"

    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            ' The first template restores the defaults: the server's current date and both price
            ' checkboxes cleared. Any other template reads the saved checkbox values from tbl by
            ' control name, which needs tbl to have a primary key on that name for Rows.Find to
            ' work.
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                Me.dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime
                Me.chkRetailPrice.Checked = False
                Me.chkCostPrice.Checked = False
            Else
                Me.chkRetailPrice.Checked = tbl.Rows.Find(chkRetailPrice.Name)("Key_Values")
                Me.chkCostPrice.Checked = tbl.Rows.Find(chkCostPrice.Name)("Key_Values")
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Sub

#End Region

#Region "Setpic"
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub
#End Region

#Region "Grid Detail Enum"
    ''' <summary>
    ''' Gives the grid column positions: shop ID and name at 0 and 1, then seven groups of three
    ''' (opening, production, stock in, stock out, sales, sales return, closing) from 2 to 22. The
    ''' loops above rely on this grouping, so adding or reordering columns in the data changes which
    ''' columns get quantity formatting and which ones the checkboxes control.
    ''' </summary>
    Private Enum EnumGridDetail
        colShopID
        ColShopName
        colOpeningBalance
        colROpeningAmount
        colCOpeningAmount
        ColProduction
        ColCProductionValue
        ColRProductionValue
        colStockIn
        colCStockInAmount
        colRStockInAmount
        ColStockOut
        colCStockoutAmount
        colRStockoutAmount
        colSales
        colCSalesAmount
        colRSalesAmount
        colSalesReturn
        colCSalesReturnAmount
        colRSalesReturnbAmount
        colClosingBalance
        colCClosingAmount
        colRClosingAmount
    End Enum
#End Region
End Class
