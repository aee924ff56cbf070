Imports System.Data.SqlClient
Imports DAL
Imports Zenbevel.Utility

''' <summary>
''' Windows form for the physical audit report. It builds one SQL query that joins each physical
''' inventory check item with its shop, product, size, combination and price rows, filtered by shop,
''' product selection, status and date range. It binds the result to grdAllRecords and then formats,
''' groups and totals the grid. Columns are addressed by position through EnumGridPhysical, so the
''' SELECT order and the enum must stay aligned.
''' </summary>
Public Class frmPhysicalAduitReport
    Implements IGeneral

    ''' <summary>
    ''' Names of the controls the current user is allowed to use on this form, loaded in the Load
    ''' handler; ApplySecurity reads it, so it must be filled before that call.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    Private strQry As String = String.Empty

    ''' <summary>
    ''' Ordinal positions of the 15 columns in GetAllRecords' SELECT list, from Product_Item_ID at 0
    ''' to Cost Value at 14; adding, removing or reordering a selected column shifts every later
    ''' index used in ApplyGridSettings and chkProductDetail_CheckedChanged.
    ''' </summary>
    Enum EnumGridPhysical
        productitemid
        ShopName
        Datetime
        Productid
        ProductCode
        ProductName
        Size
        Color
        SystemQty
        PhysicalQty
        Differance
        Retail
        Retailvalue
        Cost
        Costvalue
    End Enum


    ''' <summary>
    ''' Runs only after RetrieveStructure has rebuilt the columns from the new DataTable, because
    ''' every setting here targets those freshly created columns.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        grdAllRecords.RootTable.Columns(EnumGridPhysical.productitemid).Visible = False
        grdAllRecords.RootTable.Columns(EnumGridPhysical.ShopName).FormatString = ""
        grdAllRecords.RootTable.Columns(EnumGridPhysical.Productid).Visible = False
        grdAllRecords.RootTable.Columns(EnumGridPhysical.ProductName).FormatString = ""
        grdAllRecords.RootTable.Columns(EnumGridPhysical.ProductName).Width = 120
        grdAllRecords.RootTable.Columns(EnumGridPhysical.Size).FormatString = ""
        grdAllRecords.RootTable.Columns(EnumGridPhysical.Size).Width = 60
        grdAllRecords.RootTable.Columns(EnumGridPhysical.Color).FormatString = ""
        grdAllRecords.RootTable.Columns(EnumGridPhysical.Color).Width = 60
        ' Builds a numeric mask from the quantity rounding setting: with gintQtyRound = 2 it
        ' yields "###,###,##0.00", and with 0 it yields an empty string, leaving the column
        ' unformatted.
        grdAllRecords.RootTable.Columns(EnumGridPhysical.SystemQty).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(EnumGridPhysical.SystemQty).Width = 120

        grdAllRecords.RootTable.Columns(EnumGridPhysical.PhysicalQty).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(EnumGridPhysical.PhysicalQty).Width = 120

        grdAllRecords.RootTable.Columns(EnumGridPhysical.Differance).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(EnumGridPhysical.Differance).Width = 60


        grdAllRecords.RootTable.Columns(EnumGridPhysical.Retail).FormatString = IIf(gintAmountRound = 0, "", "###,###,##0." + New String("0", gintAmountRound))

        grdAllRecords.RootTable.Columns(EnumGridPhysical.Retail).Width = 60

        grdAllRecords.RootTable.Columns(EnumGridPhysical.Retailvalue).FormatString = IIf(gintAmountRound = 0, "", "###,###,##0." + New String("0", gintAmountRound))

        grdAllRecords.RootTable.Columns(EnumGridPhysical.Retailvalue).Width = 60
        grdAllRecords.RootTable.Columns(EnumGridPhysical.Cost).FormatString = IIf(gintAmountRound = 0, "", "###,###,##0." + New String("0", gintAmountRound))

        grdAllRecords.RootTable.Columns(EnumGridPhysical.Cost).Width = 60

        grdAllRecords.RootTable.Columns(EnumGridPhysical.Costvalue).FormatString = IIf(gintAmountRound = 0, "", "###,###,##0." + New String("0", gintAmountRound))

        grdAllRecords.RootTable.Columns(EnumGridPhysical.Costvalue).Width = 60


        ' gstrSelectedAttribute is a comma-separated list of column names, set by the attribute
        ' dialog in GetAllRecords; each name must match a column that exists in the bound table
        ' after MergeProductAttribute, or the Columns lookup fails.
        If Len(gstrSelectedAttribute) > 0 Then
            grdAllRecords.RootTable.Groups.Clear()
            Dim arrString() As String
            Dim strindex As Integer
            arrString = gstrSelectedAttribute.Split(CChar(","))
            Dim strGroups As Janus.Windows.GridEX.GridEXGroup
            For strindex = 0 To arrString.Length - 1
                ' One group is created per selected attribute, in list order, and added before the
                ' shop and audit date groups below; the grouped column is hidden so its value
                ' appears only in the group header.
                strGroups = New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(arrString(strindex).ToString))
                strGroups.GroupPrefix = String.Empty
                grdAllRecords.RootTable.Groups.Add(strGroups)
                grdAllRecords.RootTable.Columns(arrString(strindex).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
            Next
        Else
            ' Groups are cleared on both branches so a second report run does not stack new groups
            ' on top of the previous run's groups.
            grdAllRecords.RootTable.Groups.Clear()
        End If
        Dim Group1 As Janus.Windows.GridEX.GridEXGroup
        Group1 = New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(EnumGridPhysical.ShopName))

        Group1.GroupPrefix = String.Empty
        grdAllRecords.RootTable.Groups.Add(Group1)
        grdAllRecords.RootTable.Columns(EnumGridPhysical.ShopName).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True

        Dim Group3 As Janus.Windows.GridEX.GridEXGroup
        Group3 = New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(EnumGridPhysical.Datetime))

        Group3.GroupPrefix = String.Empty
        grdAllRecords.RootTable.Groups.Add(Group3)
        grdAllRecords.RootTable.Columns(EnumGridPhysical.Datetime).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True

        ' When only product codes are used, the query emits no size or combination suffix, so the
        ' Color column is hidden; Size stays visible.
        If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
            grdAllRecords.RootTable.Columns(EnumGridPhysical.Color).Visible = False
        End If
        grdAllRecords.RootTable.Columns(EnumGridPhysical.ShopName).Caption = "Shop"
        grdAllRecords.RootTable.Columns(EnumGridPhysical.Datetime).Caption = "Aduit Date"
        ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")
        grdAllRecords.RootTable.Columns(EnumGridPhysical.Datetime).FormatString = gstrDisplayDateFormat
        ' Sum aggregates give totals per group and for the whole grid; the Retail and Cost sums
        ' add unit prices across rows rather than computing a value.
        grdAllRecords.RootTable.Columns(EnumGridPhysical.PhysicalQty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(EnumGridPhysical.SystemQty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(EnumGridPhysical.Differance).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(EnumGridPhysical.Retail).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(EnumGridPhysical.Retailvalue).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(EnumGridPhysical.Cost).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(EnumGridPhysical.Costvalue).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum


        ' Totals use the same masks as the cell values, so group totals keep the same number of
        ' decimals as the rows they add up.
        grdAllRecords.RootTable.Columns(EnumGridPhysical.PhysicalQty).TotalFormatString = IIf(gintQtyRound = 0, "", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(EnumGridPhysical.SystemQty).TotalFormatString = IIf(gintQtyRound = 0, "", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(EnumGridPhysical.Differance).TotalFormatString = IIf(gintQtyRound = 0, "", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(EnumGridPhysical.Retail).TotalFormatString = IIf(gintAmountRound = 0, "", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(EnumGridPhysical.Retailvalue).TotalFormatString = IIf(gintAmountRound = 0, "", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(EnumGridPhysical.Cost).TotalFormatString = IIf(gintAmountRound = 0, "", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(EnumGridPhysical.Costvalue).TotalFormatString = IIf(gintAmountRound = 0, "", "###,###,##0." + New String("0", gintAmountRound))

    End Sub

    ''' <summary>
    ''' Apply security rights accoring to the menu-tag string
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        ' The report only reads data, so every edit button is disabled regardless of the user's
        ' rights; only export and print depend on mobjControlList.
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(Utility.EnumDataMode.New)
            grdAllRecords.Enabled = True
            'the following code is used for disabling the export button if the user doesnt have the rights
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

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function


    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            lstShopInfo.ConfigureControl()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    ''' <summary>
    ''' Builds the report query, runs it, optionally merges attribute columns, binds the grid and
    ''' then formats it. Any exception is rethrown to the caller, which shows the message.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            Dim strSQL As New System.Text.StringBuilder
            Dim dt As DataTable
            Dim objAttributeSelection As frmAttributeSelection
            ' The attribute dialog is shown modally, so it must close before the query runs;
            ' otherwise the global attribute list is cleared so ApplyGridSettings adds no
            ' attribute groups.
            If chkProductGroup.Checked AndAlso chkProductGroup.Visible = True Then
                objAttributeSelection = New frmAttributeSelection
                objAttributeSelection.ShowInTaskbar = False
                ApplyStyleSheet(objAttributeSelection, Me.Name, "Form")
                objAttributeSelection.ShowDialog()
                objAttributeSelection.Dispose()
            Else
                gstrSelectedAttribute = ""
            End If

            ShowProgressBar("", Me)
            Application.DoEvents()
            Application.DoEvents()
            ' ProductCode is the bare product number when product_code_only is TRUE; otherwise it
            ' joins number, size code and combination code, for example P1, S and R give "P1-S-R".
            If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
                strSQL.AppendLine("SELECT      tblPhysicalInventoryItems.Product_Item_ID,tblDefShops.shop_name as Shop,tblPhysicalInventoryChecks.check_date as [Aduit Date], tblDefProducts.product_id [Product ID],tblDefProducts.Product_number AS ProductCode,tblDefProducts.item_name AS ProductName,")
            Else
                strSQL.AppendLine("SELECT      tblPhysicalInventoryItems.Product_Item_ID,tblDefShops.shop_name as Shop,tblPhysicalInventoryChecks.check_date as [Aduit Date], tblDefProducts.product_id [Product ID], tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS ProductCode,tblDefProducts.item_name AS ProductName,")
            End If
            strSQL.AppendLine(" tblDefSizes.field_name AS [Size],tblDefCombinitions.field_name AS Color, ")
            strSQL.AppendLine(" tblPhysicalInventoryItems.System_Quantity as [System Quantity], tblPhysicalInventoryItems.Physical_Quantity as [Physical Quantity], ")
            ' The difference is physical minus system quantity, for example 8 counted against 10
            ' recorded gives -2.
            strSQL.AppendLine(" (tblPhysicalInventoryItems.Physical_Quantity - tblPhysicalInventoryItems.System_Quantity ) as [Difference], ")
            ' Retail Value and Cost Value are unit price times the same difference, with a NULL
            ' quantity replaced by 1. Price 5 with quantities 8 and 10 gives 5 * (8 - 10) = -10; a
            ' NULL physical quantity with system quantity 3 gives 5 * (1 - 3) = -10.
            strSQL.AppendLine(" tblPhysicalInventoryItems.Product_price as [Retail Price],tblPhysicalInventoryItems.Product_price * (isnull(tblPhysicalInventoryItems.Physical_Quantity,1) - isnull(tblPhysicalInventoryItems.System_Quantity ,1)) as [Retail Value],tblPhysicalInventoryItems.cost_price as [Cost Price] , tblPhysicalInventoryItems.cost_price * (isnull(tblPhysicalInventoryItems.Physical_Quantity,1) - isnull(tblPhysicalInventoryItems.System_Quantity ,1)) as [Cost Value] ")
            ' The nested INNER JOIN ... ON form pairs each ON clause with the join opened earlier.
            ' Every join is inner, so an item missing a size, combination, shop, product or
            ' tblDefProductPrice row is left out of the report.
            strSQL.AppendLine(" FROM         tblDefCombinitions INNER JOIN ")
            strSQL.AppendLine(" tblDefProducts INNER JOIN ")
            Application.DoEvents()
            Application.DoEvents()
            strSQL.AppendLine(" tblProductItem INNER JOIN ")
            strSQL.AppendLine(" tblPhysicalInventoryChecks INNER JOIN ")
            strSQL.AppendLine(" tblPhysicalInventoryItems ")
            Application.DoEvents()
            Application.DoEvents()
            strSQL.AppendLine(" ON tblPhysicalInventoryChecks.shop_id = tblPhysicalInventoryItems.shop_id AND ")
            strSQL.AppendLine(" tblPhysicalInventoryChecks.pcheck_id = tblPhysicalInventoryItems.pcheck_id ON ")
            strSQL.AppendLine(" tblProductItem.Product_Item_ID = tblPhysicalInventoryItems.Product_Item_ID ON ")
            strSQL.AppendLine(" tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN ")
            strSQL.AppendLine(" tblDefShops ON tblPhysicalInventoryChecks.shop_id = tblDefShops.shop_id ON ")
            strSQL.AppendLine(" tblDefCombinitions.combinition_id = tblProductItem.Combinition_id INNER JOIN ")
            strSQL.AppendLine(" tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER Join")
            Application.DoEvents()
            Application.DoEvents()
            strSQL.AppendLine(" tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id")
            ' "1=1" lets every later filter start with AND, whether or not the shop filter is
            ' included.
            strSQL.AppendLine(" Where 1=1 ")
            Application.DoEvents()
            ' The shop filter is added only when the decrypted Version configuration value is not
            ' "1"; in that case lstShopInfo.SelectedIDs is inserted directly into the IN list.
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version").ToString.Trim, "f") <> "1" Then
                strSQL.AppendLine(" AND tblPhysicalInventoryChecks.shop_id IN(" + lstShopInfo.SelectedIDs + ")")
            End If
            ' The product selection control's WhereString is appended after AND unchanged, so it
            ' must always return a valid SQL predicate.
            strSQL.AppendLine(" AND " + ctrlProductSelection.WhereString)
            ' "Both" means no status filter; any other text is matched exactly, with single quotes
            ' doubled so the literal stays well formed.
            If cboStatus.Text <> "Both" Then
                strSQL.AppendLine(" AND tblPhysicalInventoryChecks.status =  '" + cboStatus.Text.Replace("'", "''") + "' ")
            End If
            ' Both sides are compared as 'yyyy-MM-dd' text, which sorts the same way as the dates,
            ' so the range includes both the whole From day and the whole To day whatever the
            ' stored time of day.
            strSQL.AppendLine(" And  LEFT(CONVERT(varchar, tblPhysicalInventoryChecks.check_date, 120), 10) <= '" & dtpToDate.Value.Date.ToString("yyyy-MM-dd") & "' And Left(CONVERT(VarChar, tblPhysicalInventoryChecks.check_date, 120), 10) >= '" & dtpFromDate.Value.Date.ToString("yyyy-MM-dd") & "'")


            strSQL.AppendLine(" Order By tblDefShops.shop_name,tblDefProducts.Product_number")
            dt = New DAL.DALReports().GetDataTable(strSQL.ToString, Nothing, CommandType.Text)
            Application.DoEvents()

            ' The grid is detached before the DataTable may be replaced by the attribute merge,
            ' then rebound; RetrieveStructure rebuilds the columns from the bound table.
            grdAllRecords.DataSource = Nothing
            If Len(gstrSelectedAttribute) > 0 Then
                dt = MergeProductAttribute(dt, "Product_Item_ID", gstrSelectedAttribute)
            End If
            grdAllRecords.DataSource = dt
            grdAllRecords.RetrieveStructure()
            ' An empty result skips ApplyGridSettings and shows the no-records message, leaving
            ' the grid with the new, empty structure.
            If dt.Rows.Count > 0 Then
                Application.DoEvents()
                Application.DoEvents()
                ApplyGridSettings("")
                EndProgressBar(Me)
                TabShopSalesReport.SelectTab(TabPgResult)
                Cursor = Cursors.Default
            Else
                EndProgressBar(Me)
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Cursor = Cursors.Default
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' The progress bar is also closed here, so it is closed even when the query or binding
            ' throws.
            EndProgressBar(Me)
        End Try
    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub


    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Cancel and New disable the four navigation buttons, Edit enables them, and any other mode
    ''' leaves them unchanged.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.Cancel Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = EnumDataMode.New Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function
    ''' <summary>
    ''' Order matters: the security list is loaded before ApplySecurity reads it, and the date
    ''' pickers and shop list exist before they are passed to the report template control.
    ''' </summary>
    Private Sub frmPhysicalAduitReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.KeyPreview = True
            mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)
            ctrlProductSelection.ConfigureControl()
            FillCombos()
            ' The default range runs from one month before the server's current time up to the
            ' server's date; only the date part of each picker is used in the query.
            dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.AddMonths(-1)
            dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.New, "")
            UiCtrlReportTemplate1.Form = Me
            UiCtrlReportTemplate1.ShopList = lstShopInfo
            UiCtrlReportTemplate1.Control = ctrlProductSelection
            UiCtrlReportTemplate1.StartDateTimePicker = dtpFromDate
            UiCtrlReportTemplate1.EndDateTimePicker = dtpToDate
            UiCtrlReportTemplate1.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmPhysicalAduitReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Runs on every activation, not only the first, since the handler is attached to
            ' Activated.
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub frmPhysicalAduitReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' KeyPreview, set in Load, lets Ctrl+X reach this handler before the focused control;
            ' the form closes only while the Exit button is enabled.
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            ' Template index 0 restores the default one-month range; other templates leave the
            ' pickers as they are.
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.AddMonths(-1)
                dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the product detail columns on an already bound grid; Size and Color change only when
    ''' product_code_only is exactly "False", compared case-sensitively.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        Try
            grdAllRecords.RootTable.Columns(EnumGridPhysical.ProductName).Visible = chkProductDetail.Checked
            If GetSystemConfigurationValue("product_code_only") = "False" Then
                grdAllRecords.RootTable.Columns(EnumGridPhysical.Size).Visible = chkProductDetail.Checked
                grdAllRecords.RootTable.Columns(EnumGridPhysical.Color).Visible = chkProductDetail.Checked
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            GetAllRecords()
            ' If the box is already checked, setting it again raises no CheckedChanged, so the
            ' column visibility stays as it was before the report ran.
            chkProductDetail.Checked = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
End Class
