' Loads a stock-on-date snapshot for one shop and lets the user filter it, summarise it per
' product code and print it. A report button checks input and calls ShowResult. ShowResult fetches
' rows through the data layer into the cached table Dt, can merge product attributes, applies the
' row filter chosen in ComboBox1 and binds the detail grid. ApplyGridSettings then formats that
' grid, and the checkbox handler sets which columns show. Later changes to ComboBox1 reuse Dt
' without a new query. Button1 folds the filtered rows into one row per product code for the
' summary grid. The retail/cost option and the user's cost rights decide which money columns
' appear.
Imports Utility.Utility
Imports System.Text
Public Class frmAtsInventorySnapshot
    Implements IGeneral, IReportsInterface
#Region " SetButtonImages, FillCombos, GetAllRecords, ApplyGridSettings, SetSecurityRights "
    ''' <summary>
    ''' Security controls for this form, loaded in the Load handler. Code only checks whether a key
    ''' such as "btnPrint" or "btnExport" exists; a missing key means the user lacks that right.
    ''' </summary>
    Dim mobjControlList As System.Collections.Specialized.NameValueCollection
    Private strQry As String = String.Empty
    Private strShopIDs As String = String.Empty
    ''' <summary>
    ''' Cached result of the last query. ShowResult replaces it when it fetches data, and both the
    ''' ComboBox1 refilter and the summary build in Button1 read it again.
    ''' </summary>
    Private Dt As New DataTable("DTable")
    ''' <summary>
    ''' Stays False until Button1 has built the summary, so optRetailPrice_CheckedChanged does
    ''' nothing before grdSummary has columns.
    ''' </summary>
    Private AllowCostPrice As Boolean = False
    ''' <summary>
    ''' Column ordinals of grdAllRecords, used as column indexes, so the order must match the column
    ''' order of the fetched data. Amount is 6, the same column that ApplyGridSettings sums through
    ''' Columns(6).
    ''' </summary>
    Private Enum EnumGridDetail
        ProductCode
        ProductName
        Size
        Colour
        Quantity
        Rate
        Amount
        colLineItem
        colGender
        colLifeType
        colCalenderSeason
        colCategoryNew
        colSubCategoryNew
        colValueAdditon
        colPackagingCode
        colAgeGroup
        colProductGroup
        colAcquireType
        colManufactureType
        colPurchaseType
        colCostType
        colCostRate
        colCostValue
     End Enum

    ''' <summary>
    ''' Column ordinals of grdSummary. They match the seven columns Button1 creates, in order:
    ''' Product Code, Item Name, System Inventory (Quantity), Retail Rate, Retail Amount, Cost Rate,
    ''' Cost Amount.
    ''' </summary>
    Private Enum EnumGridSummary
        ProductCode
        ProductName
        Quantity
        RetailRate
        RetailAmount
        CostRate
        CostAmount
     End Enum
    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function
    ''' <summary>
    ''' Gets the print viewer ready. The grid's current DataView, already filtered, is copied to a
    ''' table and stored both in gReportDataTable and inside the hashtable filed under
    ''' HKReportSummaryCommon. btnprint_Click calls this before it opens rptViewer.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Dim objDt As DataTable
        Dim objDv As DataView
        Dim objHash As Hashtable
        ' The grid source is cast to a DataView because ShowResult binds the DataView returned by
        ' GetFilterDataFromDataTable.
        objDv = grdAllRecords.DataSource
        objDt = objDv.ToTable

        objHash = New Hashtable
        objHash.Add("ReportPath", "\Stock Reports\rptCurrentInventoryReport.rpt")
        objHash.Add("DataTable", objDt)
        gReportDataTable = objDt
        objHash.Add("strCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
        objHash.Add("StrCompanyAddress", GetSystemConfigurationValue("Company_Address"))

        objHash.Add("FromDate", Format(dtpFromDate.Value, "dd/MM/yyyy"))

        ' Rights go to the report as the strings "True" or "False", based only on whether the
        ' button name is in the security list.
        If mobjControlList("btnPrint") Is Nothing Then
            objHash.Add("PrintRights", "False")
        Else
            objHash.Add("PrintRights", "True")
        End If
        If mobjControlList("btnExport") Is Nothing Then
            objHash.Add("ExportRights", "False")
        Else
            objHash.Add("ExportRights", "True")
        End If

        gObjMyAppHashTable.Add(EnumHashTableKeyConstants.HKReportSummaryCommon, objHash)
    End Sub

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    ''' <summary>
    ''' Binds the shop list to the shops the data layer returns for the current user. DataSource is
    ''' cleared first so the new Display/ValueMember take effect before rebinding.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            lstShopInfo.ListItem.DataSource = Nothing
            lstShopInfo.ListItem.DisplayMember = "Shop"
            lstShopInfo.ListItem.ValueMember = "Shop ID"
            lstShopInfo.ListItem.DataSource = (New DAL.AtsInventorySnapshotDal).GetShops(gObjUserInfo)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' An empty Condition formats the detail grid. Any other value, such as "Summary" from Button1,
    ''' formats the summary grid. Each number format uses the global rounding: with gintAmountRound
    ''' = 2 the pattern is "###,###,##0.00", and with 0 it is "###,###,##0".
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

        Try
            If Condition.ToString = "" Then

                ' Hides ProductName, Size and Colour (ordinals 1–3). ShowResult then calls
                ' chkProductDetail_CheckedChanged to show them again based on the checkbox.
                grdAllRecords.RootTable.Columns(1).Visible = False
                grdAllRecords.RootTable.Columns(2).Visible = False
                grdAllRecords.RootTable.Columns(3).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.Amount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0"))
                grdAllRecords.RootTable.Columns(EnumGridDetail.Amount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0"))
                grdAllRecords.RootTable.Columns(6).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(EnumGridDetail.colCostValue).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0"))
                grdAllRecords.RootTable.Columns(EnumGridDetail.colCostValue).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0"))
                grdAllRecords.RootTable.Columns(EnumGridDetail.colCostValue).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(EnumGridDetail.Rate).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0"))
                grdAllRecords.RootTable.Columns(EnumGridDetail.colCostRate).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0"))
                grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintQtyRound, "0"))
                grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintQtyRound, "0"))

                grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(EnumGridDetail.colCostRate).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                grdAllRecords.RootTable.Columns(EnumGridDetail.colCostValue).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far

                ' gstrSelectedAttribute is a comma-separated list of column names. Each name
                ' becomes a grid group, so every name must be a column of the bound data;
                ' ShowResult merges those columns in first.
                If Len(gstrSelectedAttribute) > 0 Then
                    grdAllRecords.RootTable.Groups.Clear()
                    Dim gstrTmps() As String = gstrSelectedAttribute.Split(",")
                    Dim i As Integer

                    For i = 0 To gstrTmps.Length - 1
                        Dim objGroup As New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(gstrTmps(i).ToString))
                        objGroup.GroupPrefix = String.Empty
                        grdAllRecords.RootTable.Groups.Add(objGroup)
                        ' The grouped column is hidden in rows because its value already shows in
                        ' the group header.
                        grdAllRecords.RootTable.Columns(gstrTmps(i).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
                    Next
                Else
                    grdAllRecords.RootTable.Groups.Clear()
                End If

                ' Attribute and line-item columns start hidden. They are only seen as group
                ' headers when picked as grouping attributes.
                grdAllRecords.RootTable.Columns(EnumGridDetail.colGender).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.colLifeType).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.colCalenderSeason).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.colCategoryNew).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.colSubCategoryNew).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.colValueAdditon).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.colPackagingCode).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.colAgeGroup).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.colProductGroup).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.colAcquireType).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.colManufactureType).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.colPurchaseType).Visible = False

                grdAllRecords.RootTable.Columns(EnumGridDetail.colCostType).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.colLineItem).Visible = False
                ' Cost columns follow the user's cost right here. ShowResult then calls the
                ' CheckBox1 handler, which sets them again from CheckBox1.
                If gObjUserInfo.IsCostUser = False Then
                    grdAllRecords.RootTable.Columns(EnumGridDetail.colCostRate).Visible = False
                    grdAllRecords.RootTable.Columns(EnumGridDetail.colCostValue).Visible = False
                Else
                    grdAllRecords.RootTable.Columns(EnumGridDetail.colCostRate).Visible = True
                    grdAllRecords.RootTable.Columns(EnumGridDetail.colCostValue).Visible = True
                End If

            Else
                ' Relabels the summary's "Item Name" column built in Button1.
                grdSummary.RootTable.Columns(1).Caption = "Product Name"
                grdSummary.RootTable.Columns(EnumGridSummary.RetailAmount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0"))
                grdSummary.RootTable.Columns(EnumGridSummary.RetailAmount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0"))
                grdSummary.RootTable.Columns(EnumGridSummary.RetailRate).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0"))

                grdSummary.RootTable.Columns(EnumGridSummary.Quantity).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintQtyRound, "0"))
                grdSummary.RootTable.Columns(EnumGridSummary.Quantity).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintQtyRound, "0"))

                grdSummary.RootTable.Columns(EnumGridSummary.CostAmount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0"))
                grdSummary.RootTable.Columns(EnumGridSummary.CostAmount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0"))
                grdSummary.RootTable.Columns(EnumGridSummary.CostRate).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & StrDup(gintAmountRound, "0"))


                grdSummary.RootTable.Columns(EnumGridSummary.RetailAmount).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                grdSummary.RootTable.Columns(EnumGridSummary.RetailRate).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                grdSummary.RootTable.Columns(EnumGridSummary.Quantity).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                grdSummary.RootTable.Columns(EnumGridSummary.CostAmount).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                grdSummary.RootTable.Columns(EnumGridSummary.CostRate).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far

                grdSummary.RootTable.Columns(EnumGridSummary.RetailAmount).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdSummary.RootTable.Columns(EnumGridSummary.Quantity).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdSummary.RootTable.Columns(EnumGridSummary.CostAmount).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                ' Both rate columns start hidden. Calling the option handler then shows the pair
                ' for the chosen price basis, but only once AllowCostPrice is True.
                grdSummary.RootTable.Columns(EnumGridSummary.CostRate).Visible = False
                grdSummary.RootTable.Columns(EnumGridSummary.RetailRate).Visible = False
                optRetailPrice_CheckedChanged(Me, Nothing)

                ' Runs after the option handler, so for a cost user both cost columns end up
                ' visible at this point. Button1 calls the option handler again after this method
                ' to settle the final visibility.
                If gObjUserInfo.IsCostUser = False Then

                    grdSummary.RootTable.Columns(EnumGridSummary.CostAmount).Visible = False
                    grdSummary.RootTable.Columns(EnumGridSummary.CostRate).Visible = False

                Else
                    grdSummary.RootTable.Columns(EnumGridSummary.CostAmount).Visible = True
                    grdSummary.RootTable.Columns(EnumGridSummary.CostRate).Visible = True

                End If


            End If
            ' Captions are always applied to grdAllRecords, in both branches.
            ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Product_Detail sets the product-detail checkbox by Boolean conversion, so "1" gives True.
    ''' When it is "1" the shop group is hidden. Either way the first shop is preselected, so a
    ''' query always has a shop without user action.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            chkProductDetail.Checked = CType(GetSystemConfigurationValue("Product_Detail"), Boolean)
            If GetSystemConfigurationValue("Product_Detail") = "1" Then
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

    ''' <summary>
    ''' Only three modes are handled. BOF enables all four navigation buttons, NODATA and EOF
    ''' disable them, and any other mode leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.NODATA Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.BOF Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = EnumDataMode.EOF Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    ''' <summary>
    ''' Edit buttons are always disabled on this report form. Navigation is turned off by passing
    ''' EOF, and export and print are turned off when the security list lacks them.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.EOF, "")
            grdAllRecords.Enabled = True

            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If

            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Needs at least one selected line item in the product selector and one selected shop. On
    ''' failure it shows the required-value message, moves focus to the empty list and returns
    ''' False.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try

            If ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gstrValueRequired"))
                ctrlProductSelection.lstLineItems.ListItem.Focus()
                Return (False)
            End If

            If lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gstrValueRequired"))
                lstShopInfo.ListItem.Focus()
                IsValidate = False
                Exit Function
            End If

            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

#End Region
    ''' <summary>
    ''' Refreshes the detail grid. With GetData True it runs the query again and replaces Dt. With
    ''' False, as used by ComboBox1, it only filters the cached Dt again. Application.DoEvents calls
    ''' keep the progress bar and form painting during long steps.
    ''' </summary>
    Private Sub ShowResult(Optional ByVal GetData As Boolean = True)

        Try
            Call ShowProgressBar("", Me)
            Application.DoEvents()
            If GetData Then
                ' When grouping by product attributes is asked for, a modal dialog is shown before
                ' the query. Otherwise the attribute list is cleared so that no merge or grouping
                ' happens.
                If chkProductGroup.Checked Then
                    Dim myform As New frmAttributeSelection
                    myform.ShowInTaskbar = False
                    ApplyStyleSheet(myform, Me.Name, "Form")
                    myform.ShowDialog()
                    myform.Dispose()
                Else
                    gstrSelectedAttribute = ""
                End If
                ' Enabling the filter combo here lets its SelectedIndexChanged handler refilter
                ' from now on. That handler exits while the combo is disabled.
                ComboBox1.Enabled = True
                Dt = Nothing
                ' The date is sent with " 11:59:59 PM" appended so stock is taken as at the end of
                ' the chosen day. RadioButton2 chooses "New" rather than "Old", and the single
                ' selected shop value is passed.
                Dt = (New DAL.AtsInventorySnapshotDal).GetRecords(dtpFromDate.Value.Date & " 11:59:59 PM", lstShopInfo.ListItem.SelectedValue, ctrlProductSelection.WhereString.ToString, IIf(RadioButton2.Checked = True, "New", "Old"), False)
                Application.DoEvents()
            End If
            Dim FilterCriteria As New StringBuilder
            Application.DoEvents()
            ' Index 0 gives a blank criterion, which means no filter. The other choices compare
            ' ClosingStock with zero. An item that matches none of the texts leaves the criterion
            ' empty.
            If ComboBox1.SelectedIndex = 0 Then
                FilterCriteria.AppendLine(" ")
            ElseIf ComboBox1.SelectedItem = "Delete Empty Rows" Then
                FilterCriteria.AppendLine(" [ClosingStock] <> 0 ")
            ElseIf ComboBox1.SelectedItem = "Show Empty Rows" Then
                FilterCriteria.AppendLine(" [ClosingStock] = 0 ")
            ElseIf ComboBox1.SelectedItem = "Show + ve Qty" Then
                FilterCriteria.AppendLine(" [ClosingStock] > 0 ")
            ElseIf ComboBox1.SelectedItem = "Show -  ve Qty" Then
                FilterCriteria.AppendLine(" [ClosingStock] < 0 ")
            End If

            Application.DoEvents()
            grdAllRecords.DataSource = Nothing
            If Len(gstrSelectedAttribute) > 0 Then
                Application.DoEvents()
                ' Adds the chosen attribute columns to Dt, matched on Product_Item_ID, so
                ' ApplyGridSettings can group on them.
                Dt = MergeProductAttribute(Dt, "Product_Item_ID", gstrSelectedAttribute)
            End If
            Application.DoEvents()
            If FilterCriteria.ToString.Trim.Length > 0 Then

                grdAllRecords.DataSource = GetFilterDataFromDataTable(Dt, FilterCriteria.ToString(), "")
            Else
                grdAllRecords.DataSource = GetFilterDataFromDataTable(Dt, FilterCriteria.ToString(), "")
            End If
            Application.DoEvents()
            grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            ' With rows present, the summary button is enabled and the result tab opens. Grid
            ' settings are applied after binding because they index columns of the bound
            ' structure.
            If grdAllRecords.RecordCount > 0 Then
                Button1.Enabled = True
                Me.TabPgSummary.SelectTab(Me.TabPgResult)
                Me.Cursor = Cursors.Default
                Application.DoEvents()
                Application.DoEvents()
                Call ApplyGridSettings()
                Application.DoEvents()
                ' Called once per checkbox, passing the real control as sender so the handler's
                ' Name switch picks the right branch. This restores the product and cost columns
                ' that ApplyGridSettings has just hidden.
                chkProductDetail_CheckedChanged(chkProductDetail, Nothing)
                chkProductDetail_CheckedChanged(CheckBox1, Nothing)
                Application.DoEvents()
                UiCtrlGridBar1.txtGridTitle.Text = "Inventory Snapshot of '" & lstShopInfo.ListItem.Text & "' on " & dtpFromDate.Text
                Application.DoEvents()
                Call EndProgressBar(Me)
                Exit Sub
            Else
                Application.DoEvents()
                Application.DoEvents()
                Call EndProgressBar(Me)

                ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgRecordNoFoundValidatin"))
                ' With no rows, the summary button stays disabled, so Button1 is not reached with
                ' an empty result.
                Button1.Enabled = False
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            Call EndProgressBar(Me)
            Throw ex
        End Try


    End Sub
    ''' <summary>
    ''' Order matters here. Security controls load before ApplySecurity reads them, and the shop
    ''' list is set up before SetConfigurationBaseSetting sets its index. Setting ComboBox1 to index
    ''' 0 does not query, because the combo's handler only acts once ShowResult has enabled it.
    ''' </summary>
    Private Sub frmSalePersonWiseSalesReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' The print button is hidden at load for both snapshot captions.
            ' btnGenerateReport_Click shows it again only for the receipt-printer caption.
            If Label2.Text = "D-26 Inventory Snapshot Report" Or Label2.Text = "D-26 Inventory Snapshot Report(For Receipt Printer)" Then
                btnprint.Visible = False
            End If
            mobjControlList = GetFormSecurityControls(Me.Name)
            lstShopInfo.ListItem.SelectionMode = SelectionMode.One
            ctrlProductSelection.ConfigureControl()
            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ConfigureControl()
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.ShowResetAllButton = True

            UiCtrlReportTemplate1.Form = Me
            UiCtrlReportTemplate1.ShopList = lstShopInfo
            UiCtrlReportTemplate1.Control = ctrlProductSelection
            UiCtrlReportTemplate1.EndDateTimePicker = dtpFromDate
            ComboBox1.AccessibleDescription = "Text"
            UiCtrlReportTemplate1.ConfigureControl()

            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.EOF, "")
            ComboBox1.SelectedIndex = 0
            ' Users without cost rights lose the cost checkbox, the cost option and the cost
            ' columns of both grids.
            If gObjUserInfo.IsCostUser = False Then
                CheckBox1.Visible = False
                CheckBox1.Checked = False
                optCostPrice.Checked = False
                optCostPrice.Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.colCostRate).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.colCostValue).Visible = False

                grdSummary.RootTable.Columns(EnumGridSummary.CostAmount).Visible = False
                grdSummary.RootTable.Columns(EnumGridSummary.CostRate).Visible = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmSalePersonWiseSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        Try

            SetShopComboOnMDI(False)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every edit button and Exit is wired to close the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnSave.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
    End Sub

    Private Sub frmDefCity_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Ctrl+X closes the form, but only while Exit is enabled.
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmSalePersonWiseSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try


            If IsValidate() = False Then Exit Sub
            ShowResult()

            ' Print is offered only after a result with rows, and only on the receipt-printer
            ' variant of the form.
            If grdAllRecords.RecordCount > 0 And Me.Label2.Text = "D-26 Inventory Snapshot Report(For Receipt Printer)" Then
                btnprint.Visible = True
            Else
                btnprint.Visible = False
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Shared by the product-detail and cost checkboxes. The sender's Name picks the branch, so
    ''' callers must pass the checkbox itself as sender.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged, chkProductDetail.CheckedChanged
        Try

            Dim objCheck As CheckBox = sender

            Select Case objCheck.Name
                Case chkProductDetail.Name
                    grdAllRecords.RootTable.Columns(1).Visible = objCheck.Checked
                    grdAllRecords.RootTable.Columns(2).Visible = objCheck.Checked
                    grdAllRecords.RootTable.Columns(3).Visible = objCheck.Checked
                    ' With product_code_only set to "TRUE" (case ignored), Size and Colour stay
                    ' hidden even when product detail is checked; only Product Name follows the
                    ' checkbox.
                    If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
                        grdAllRecords.RootTable.Columns(2).Visible = False
                        grdAllRecords.RootTable.Columns(3).Visible = False
                        Exit Sub
                    End If
                Case CheckBox1.Name
                    grdAllRecords.RootTable.Columns(EnumGridDetail.colCostRate).Visible = objCheck.Checked
                    grdAllRecords.RootTable.Columns(EnumGridDetail.colCostValue).Visible = objCheck.Checked

            End Select
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub grdAllRecords_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdAllRecords.LoadingRow
    End Sub

    ''' <summary>
    ''' Refilters the cached Dt without a new query. This is skipped until the first report run has
    ''' enabled the combo.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Enabled = False Then Exit Sub
        ShowResult(False)

    End Sub

    Public Function MakeDAteAsColumn(ByVal objDT As DataTable, ByVal StartDate As Date, ByVal EndDate As Date, ByVal FigureType As String) As DataTable

    End Function

    ''' <summary>
    ''' Builds one summary row per product code from Dt after applying the ComboBox1 filter and
    ''' sorting by Product_Code. Each new code is inserted at index 0, so Rows(0) is always the row
    ''' being added to, and the finished table lists codes in reverse sort order.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Dt Is Nothing OrElse Dt.Rows.Count <= 0 Then Exit Sub
        Dim myDt As New DataTable
        Dim objRow As DataRow
        Try
            Dim tblAfterFilter As DataTable
            Dim ColumnCreater As New StringBuilder
            Dim dtColumn As DataColumn
            Dim objDv As DataView
            Dim FilterCriteria As New StringBuilder

            ' Same filter texts as ShowResult, except that here any choice not matched above,
            ' including "Show -  ve Qty", falls into the negative-stock filter.
            If ComboBox1.SelectedIndex = 0 Then
                FilterCriteria.AppendLine(" ")
            ElseIf ComboBox1.SelectedItem = "Delete Empty Rows" Then
                FilterCriteria.AppendLine(" [ClosingStock] <> 0 ")
            ElseIf ComboBox1.SelectedItem = "Show Empty Rows" Then
                FilterCriteria.AppendLine(" [ClosingStock] = 0 ")
            ElseIf ComboBox1.SelectedItem = "Show + ve Qty" Then
                FilterCriteria.AppendLine(" [ClosingStock] > 0 ")
            Else
                FilterCriteria.AppendLine(" [ClosingStock] < 0 ")
            End If
            objDv = GetFilterDataFromDataTable(Dt, FilterCriteria.ToString, "")
            objDv.Sort = "Product_Code"
            tblAfterFilter = objDv.ToTable

            dtColumn = New DataColumn
            dtColumn.DataType = System.Type.GetType("System.String")
            dtColumn.ColumnName = "Product Code"
            myDt.Columns.Add(dtColumn)

            dtColumn = New DataColumn
            dtColumn.DataType = System.Type.GetType("System.String")
            dtColumn.ColumnName = "Item Name"
            myDt.Columns.Add(dtColumn)

            dtColumn = New DataColumn
            dtColumn.DataType = System.Type.GetType("System.Double")
            dtColumn.ColumnName = "System Inventory"
            myDt.Columns.Add(dtColumn)

            dtColumn = New DataColumn
            dtColumn.DataType = System.Type.GetType("System.Double")
            dtColumn.ColumnName = "Retail Rate"
            myDt.Columns.Add(dtColumn)

            dtColumn = New DataColumn
            dtColumn.DataType = System.Type.GetType("System.Double")
            dtColumn.ColumnName = "Retail Amount"
            myDt.Columns.Add(dtColumn)

            dtColumn = New DataColumn
            dtColumn.DataType = System.Type.GetType("System.Double")
            dtColumn.ColumnName = "Cost Rate"
            myDt.Columns.Add(dtColumn)

            dtColumn = New DataColumn
            dtColumn.DataType = System.Type.GetType("System.Double")
            dtColumn.ColumnName = "Cost Amount"
            myDt.Columns.Add(dtColumn)
            Dim strpcode As String
            For i As Integer = 0 To tblAfterFilter.Rows.Count - 1

                ' The first source row always opens a row. The code check below then only records
                ' the code, because strpcode starts as Nothing.
                If i = 0 Then
                    objRow = myDt.NewRow
                    objRow(0) = tblAfterFilter.Rows(i)("Product_Code")
                    objRow(1) = tblAfterFilter.Rows(i)("item_Name")
                    myDt.Rows.InsertAt(objRow, 0)
                End If
                ' A change of code starts a new row at index 0. Rows with the same code, which are
                ' next to each other after the sort, add into that same row.
                If Not strpcode = tblAfterFilter.Rows(i)("Product_Code") Then

                    strpcode = tblAfterFilter.Rows(i)("Product_Code")
                    If i > 0 Then
                        objRow = myDt.NewRow
                        objRow(0) = tblAfterFilter.Rows(i)("Product_Code")
                        objRow(1) = tblAfterFilter.Rows(i)("item_Name")
                        myDt.Rows.InsertAt(objRow, 0)
                    End If


                End If
                For Column As Integer = 2 To myDt.Columns.Count - 1
                    ' A fresh row holds DBNull in its numeric cells. Val of the empty text is 0,
                    ' so each one is set to 0 before the += steps below add to it.
                    If Val(myDt.Rows(0)(Column).ToString) = 0.0 Then
                        myDt.Rows(0)(Column) = 0
                    End If
                    If myDt.Columns(Column).ColumnName = "System Inventory" Then
                        ' Totals are summed and rates take the last row's value. For code A with
                        ' rows ClosingStock 3 and 2, Amount 300 and 200, CostRate 60: System
                        ' Inventory = 5, Retail Amount = 500, and Cost Amount = 60×3 + 60×2 = 300.
                        myDt.Rows(0)(Column) += (tblAfterFilter.Rows(i)("ClosingStock").ToString)
                    End If
                    If myDt.Columns(Column).ColumnName = "Retail Rate" Then
                        myDt.Rows(0)(Column) = (tblAfterFilter.Rows(i)("Price").ToString)
                    End If
                    If myDt.Columns(Column).ColumnName = "Retail Amount" Then
                        myDt.Rows(0)(Column) += (tblAfterFilter.Rows(i)("Amount").ToString)
                    End If
                    If myDt.Columns(Column).ColumnName = "Cost Rate" Then
                        myDt.Rows(0)(Column) = (tblAfterFilter.Rows(i)("CostRate").ToString)
                    End If
                    If myDt.Columns(Column).ColumnName = "Cost Amount" Then
                        myDt.Rows(0)(Column) += (Val(tblAfterFilter.Rows(i)("CostRate").ToString) * Val(tblAfterFilter.Rows(i)("ClosingStock").ToString))
                    End If
                Next

            Next
            grdSummary.DataSource = Nothing
            grdSummary.DataSource = myDt
            ' The structure is read again from myDt, so the grid columns follow its seven columns
            ' in order, which matches EnumGridSummary.
            grdSummary.RetrieveStructure()
            If grdSummary.RecordCount > 0 Then
                UiCtrlGridBar2.txtGridTitle.Text = "Inventory Snapshot Summary of '" & lstShopInfo.ListItem.Text & "' at '" & IIf(optCostPrice.Checked = True, optCostPrice.Text, optRetailPrice.Text) & "' on " & dtpFromDate.Text
                Me.TabPgSummary.SelectTab(Me.TabPage1)
                Me.Cursor = Cursors.Default
                ' Set before ApplyGridSettings so the option handler it calls can act. The handler
                ' is called once more afterwards to set the final column visibility for the chosen
                ' price basis.
                AllowCostPrice = True
                ApplyGridSettings("Summary")
                optRetailPrice_CheckedChanged(Nothing, Nothing)
                Exit Sub
            Else
                ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgRecordNoFoundValidatin"))
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows either the retail pair or the cost pair of summary columns. When retail is not
    ''' checked, cost columns are shown only to cost users, so a user without cost rights sees no
    ''' money columns.
    ''' </summary>
    Private Sub optRetailPrice_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRetailPrice.CheckedChanged
        If AllowCostPrice = False Then Exit Sub
        If optRetailPrice.Checked = True Then
            grdSummary.RootTable.Columns(EnumGridSummary.CostAmount).Visible = False
            grdSummary.RootTable.Columns(EnumGridSummary.CostRate).Visible = False
            grdSummary.RootTable.Columns(EnumGridSummary.RetailAmount).Visible = True
            grdSummary.RootTable.Columns(EnumGridSummary.RetailRate).Visible = True
        Else
            grdSummary.RootTable.Columns(EnumGridSummary.CostAmount).Visible = gObjUserInfo.IsCostUser
            grdSummary.RootTable.Columns(EnumGridSummary.CostRate).Visible = gObjUserInfo.IsCostUser
            grdSummary.RootTable.Columns(EnumGridSummary.RetailAmount).Visible = False
            grdSummary.RootTable.Columns(EnumGridSummary.RetailRate).Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Template index 0 resets the date to the server's time and the product detail to the
    ''' configured default. Any other template reads saved values by control name through Rows.Find,
    ''' which needs tbl to have a primary key. If a name row is missing, the error ends in the catch
    ''' and is shown as a message.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime
                chkProductDetail.Checked = CType(GetSystemConfigurationValue("Product_Detail"), Boolean)
            Else
                chkProductDetail.Checked = tbl.Rows.Find(chkProductDetail.Name).Item("Key_Values")
                optRetailPrice.Checked = tbl.Rows.Find(optRetailPrice.Name).Item("Key_Values")
                optCostPrice.Checked = tbl.Rows.Find(optCostPrice.Name).Item("Key_Values")

            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The report parameters must be stored before the viewer opens. The viewer's title is taken
    ''' from this form's caption label.
    ''' </summary>
    Private Sub btnprint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint.Click
        Try
            FunAddReportPramaters()
            Dim frm As New rptViewer
            frm.Text = Me.Label2.Text
            frm.Show()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
