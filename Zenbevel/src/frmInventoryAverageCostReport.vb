' Builds a read-only report of inventory quantity, average cost and amount per shop and product.
' Generating the report validates the product selection and queries DAL.InventoryAverageCostReport
' with the product filter and the chosen shop IDs. When product grouping is ticked, it merges
' attribute columns into the result and groups the grid by them. A second button then cuts the
' bound table down to rows with non-zero shop inventory. The global gstrSelectedAttribute links
' the grouping step in ShowResult to ApplyGridSettings, and the load handler must fill
' mobjControlList before ApplySecurity reads it.
Imports Utility.Utility
Imports Utility
Imports System.Text
Imports System.Data
Imports System.Collections.Specialized
Imports Utility.ModUtlAttributeConfig
Imports System.Drawing.Printing
Imports Janus.Windows.GridEX

Public Class frmInventoryAverageCostReport
    Implements IGeneral

    ''' <summary>
    ''' Filled in the load handler from GetFormSecurityControls for this form's name; ApplySecurity
    ''' treats a missing key as no permission for the matching grid bar button.
    ''' </summary>
    Private mobjControlList As NameValueCollection

    ''' <summary>
    ''' Must run after RetrieveStructure, because it addresses columns by EnumGrid position and the
    ''' rebuilt structure resets captions, formats and groups.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

        ' For Hide the ID Column 
        grdAllRecords.RootTable.Columns(EnumGrid.Product_ID).Visible = False

        grdAllRecords.RootTable.Columns(EnumGrid.Product_ID).FormatString = String.Empty

        grdAllRecords.RootTable.Columns(EnumGrid.ShopName).Caption = "Shop Name"
        grdAllRecords.RootTable.Columns(EnumGrid.ProductCode).Caption = "Product Code"
        grdAllRecords.RootTable.Columns(EnumGrid.ProductName).Caption = "Product Name"
        grdAllRecords.RootTable.Columns(EnumGrid.ShopInventory).Caption = "Shop Inventory"
        grdAllRecords.RootTable.Columns(EnumGrid.AverageCost).Caption = "Average Cost"
        grdAllRecords.RootTable.Columns(EnumGrid.Amount).Caption = "Amount"

        grdAllRecords.RootTable.Columns(EnumGrid.ShopInventory).AggregateFunction = AggregateFunction.Sum
        ' With gintAmountRound = 2 the pattern becomes "###,###,##0.00", so 1234.5 shows as
        ' 1,234.50; with 0 it shows 1,235 and no decimals. Inventory quantity uses the same amount
        ' rounding.
        grdAllRecords.RootTable.Columns(EnumGrid.ShopInventory).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(EnumGrid.ShopInventory).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

        ' No aggregate here, so the total row leaves average cost empty instead of adding up
        ' per-row averages.
        grdAllRecords.RootTable.Columns(EnumGrid.AverageCost).AggregateFunction = AggregateFunction.None
        grdAllRecords.RootTable.Columns(EnumGrid.AverageCost).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(EnumGrid.AverageCost).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

        grdAllRecords.RootTable.Columns(EnumGrid.Amount).AggregateFunction = AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(EnumGrid.Amount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(EnumGrid.Amount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

        grdAllRecords.RootTable.Columns(EnumGrid.Product_ID).Caption = "Product ID"

        ' gstrSelectedAttribute holds comma-separated column names; "Color,Size" groups by Color
        ' and then by Size inside each Color. Each name must match a column in the bound table,
        ' which MergeProductBasedAttribute supplies.
        If Len(gstrSelectedAttribute) > 0 Then
            grdAllRecords.RootTable.Groups.Clear()
            Dim strAttribute() As String = gstrSelectedAttribute.Split(",")
            Dim objGroup As GridEXGroup
            For I As Integer = 0 To strAttribute.Length - 1
                objGroup = New GridEXGroup(grdAllRecords.RootTable.Columns(strAttribute(I).ToString))
                objGroup.GroupPrefix = String.Empty
                grdAllRecords.RootTable.Groups.Add(objGroup)
                ' The grouped value already appears in the group header, so the column itself is
                ' hidden.
                grdAllRecords.RootTable.Columns(strAttribute(I).ToString).HideWhenGrouped = InheritableBoolean.True

            Next

        Else
            ' Clearing here stops the grouping from an earlier run from staying on a report
            ' generated without attributes.
            grdAllRecords.RootTable.Groups.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Every data-entry button is disabled because the form only displays query results; the Mode
    ''' argument is not used.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.View, "")
            grdAllRecords.Enabled = True

            ' Export and print stay enabled only when the security list has an entry for the
            ' button's name.
            If mobjControlList.Item("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList.Item("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False

        Catch ex As System.Exception
            Throw ex
        End Try

    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try

            ' The shop list's SelectedIDs become the shop filter passed to the data layer in
            ' ShowResult.
            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.ShowResetAllButton = True
            lstShopInfo.ConfigureControl()

        Catch ex As System.Exception
            Throw ex

        End Try

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        ' A report needs at least one basic line item chosen in the product selection control.
        If ctrlProductSelection.BasicLineItemIDs.Length = 0 Then
            ShowValidationMessage(GetMessageString("gMsgLineItemValidation"))
            Return False
        End If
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

    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons

        Try
            ' Navigation is enabled only in Edit mode; New and View disable it, and any other mode
            ' leaves the buttons as they are.
            If Mode = EnumDataMode.New Then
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
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

    Private Sub lstLineItem_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs)

    End Sub
    Private Sub frmInventoryAverageCostReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Loaded first because ApplySecurity below reads mobjControlList.
            mobjControlList = GetFormSecurityControls(Me.Name)
            ctrlProductSelection.ConfigureControl()
            Call FillCombos()
            Call SetConfigurationBaseSetting()
            Call ApplySecurity(EnumDataMode.View)
            UiCtrlReportTemplate1.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub fillProducts()

    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            If IsValidate() Then
                Call ShowResult()
                ' The filter button is enabled only after a report has run, since its handler
                ' casts the grid's DataSource to a DataTable.
                Button1.Enabled = True
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub ShowResult()

        Try
            If Not IsValidate() Then Exit Sub
            Dim lobjAverageCostReport As DataTable
            ' When ticked, the attribute dialog runs modally and gstrSelectedAttribute is read
            ' after it closes. Otherwise the global is cleared so no attribute columns are merged
            ' and no groups are applied.
            If chkProductGroup.Checked = True Then
                Dim lfrmAttributeSel As New frmAttributeSelection
                lfrmAttributeSel.ShowInTaskbar = False
                ApplyStyleSheet(lfrmAttributeSel, Me.Name, "Form")
                lfrmAttributeSel.ShowDialog()
                lfrmAttributeSel.Dispose()

            Else
                gstrSelectedAttribute = ""

            End If

            ShowProgressBar("", Me)
            ' Lets the progress bar paint before the blocking database call.
            Application.DoEvents()
            Dim strFrom As New StringBuilder
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            ' The product where-string and the shop IDs together decide which rows come back.
            lobjAverageCostReport = New DAL.InventoryAverageCostReport().GetRecords(ctrlProductSelection.WhereString, lstShopInfo.SelectedIDs)
            If Len(gstrSelectedAttribute) > 0 Then
                Application.DoEvents()
                ' Attribute columns are joined onto each row by Product_ID so they can serve as
                ' group columns.
                lobjAverageCostReport = MergeProductBasedAttribute(lobjAverageCostReport, "Product_ID", gstrSelectedAttribute)
            End If

            grdAllRecords.DataSource = lobjAverageCostReport
            ' Rebuilds grid columns from the new table, which is why ApplyGridSettings is called
            ' afterwards.
            grdAllRecords.RetrieveStructure()
            If grdAllRecords.RecordCount > 0 Then
                TabCategoryWiseSalesReport.SelectTab(TabPgResult)
                Me.Cursor = Cursors.Default
                Application.DoEvents()

                Call ApplyGridSettings()
                grdAllRecords.Row = 0
                Me.UiCtrlGridBar1.txtGridTitle.Text = "Inventory Average Cost Report"
                EndProgressBar(Me)
            Else
                ' On an empty result the progress bar is closed before the message box, so the
                ' message is not hidden behind it.
                EndProgressBar(Me)
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            ' Closes the progress bar and passes the error to the click handler, which shows it.
            EndProgressBar(Me)
            Throw ex
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    Private Sub btnSelectALL_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Keeps only rows whose SHOP_INVENTORY is non-zero. Clone copies the schema without rows. Val
    ''' turns a non-numeric or empty value into 0, so such rows are dropped; inventories 5, 0 and -2
    ''' keep 5 and -2. The button is then disabled until the next report.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim lintCurrentRow As Integer

        Dim lobjTable As New DataTable
        Dim lobjNewTable As New DataTable
        lintCurrentRow = 0


        lobjTable = grdAllRecords.DataSource

        lobjNewTable = lobjTable.Clone


        For lintCurrentRow = 0 To lobjTable.Rows.Count - 1
            If Val(lobjTable.Rows(lintCurrentRow).Item("SHOP_INVENTORY")) <> 0 Then
                lobjNewTable.Rows.Add(lobjTable.Rows(lintCurrentRow).ItemArray)
            End If
        Next

        grdAllRecords.DataSource = Nothing

        grdAllRecords.DataSource = lobjNewTable
        Button1.Enabled = False

    End Sub

    ''' <summary>
    ''' Ordinal positions must match the column order of the data layer's table: ShopName is 0 and
    ''' Product_ID is 6.
    ''' </summary>
    Private Enum EnumGrid
        ShopName
        ProductCode
        ProductName
        ShopInventory
        AverageCost
        Amount
        Product_ID
    End Enum

    Private Sub grpShopInfo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange

    End Sub
End Class
