' Shows a report that pairs each product item's ended price with its current open-ended price, for
' price records that started or ended in a chosen date range. On load, the form reads the security
' control list, resets the dates to the server date, hides the sort option when the configuration
' asks for it, and disables every data button. The Generate button, or a sort choice above index
' 0, runs ShowResult. ShowResult validates the dates, may open the attribute dialog, builds and
' runs the SQL, merges attribute columns, binds the grid and then calls ApplyGridSettings.
' ShowResult and ApplyGridSettings share state through the global gstrSelectedAttribute, so the
' attribute step must come before binding.
Imports Utility.Utility
Imports Utility.ModUtlGlobalStringFunctions
Imports Utility.ModUtlGlobalFunctions
Imports Utility.ModUtlGlobalEnums
Imports Utility.ModUtlLookAndFeel
Imports System.Text
Imports Janus.Windows.GridEX
Imports System.Windows

Public Class rptProductPriceChangeReport
    Implements IGeneral

#Region "User Defined Enum"
    ''' <summary>
    ''' Values are grid column positions, LineItem = 0 through CurrPrice = 9. They match the SELECT
    ''' list only after ShowResult removes Product_Item_ID, so reordering the SELECT or keeping that
    ''' column would shift every index.
    ''' </summary>
    Private Enum EnumGrid
        LineItem
        ProductCode
        ProductName
        ProductSize
        ProductColor
        PrevStartDate
        PrevEndDate
        PrevPrice
        CurrStartDate
        CurrPrice
    End Enum
#End Region

#Region "Variable Declaration"
    ''' <summary>
    ''' Holds the names of the controls that the user's security allows on this form. Load fills it
    ''' before ApplySecurity reads it, and a missing key disables the matching grid-bar button.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    Private strQry As StringBuilder
#End Region

#Region "Interface Implementations"

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
    End Sub

    ''' <summary>
    ''' Runs after RetrieveStructure has rebuilt the columns, so every grouping, visibility and
    ''' format setting here is applied again on each report run.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            grdAllRecords.RootTable.Columns(EnumGrid.PrevPrice).FormatString = String.Empty
            grdAllRecords.RootTable.Columns(EnumGrid.CurrPrice).FormatString = String.Empty

            ' gstrSelectedAttribute is a comma-separated list of column names, and each name
            ' becomes one group level in list order. A value with two names gives two nested
            ' groups with the first outermost. Each name must match a column in the bound table,
            ' or the column lookup fails and the catch shows the error.
            If Len(gstrSelectedAttribute) > 0 Then
                grdAllRecords.RootTable.Groups.Clear()
                Dim lArr() As String = gstrSelectedAttribute.Split(",")
                Dim lgrpColumn As GridEXGroup
                For lintCount As Integer = 0 To lArr.Length - 1
                    lgrpColumn = New GridEXGroup(grdAllRecords.RootTable.Columns(lArr(lintCount).ToString))
                    ' An empty prefix makes group headers show only the value, and hiding the
                    ' grouped column avoids repeating that value on every row.
                    lgrpColumn.GroupPrefix = String.Empty
                    grdAllRecords.RootTable.Groups.Add(lgrpColumn)
                    grdAllRecords.RootTable.Columns(lArr(lintCount).ToString).HideWhenGrouped = InheritableBoolean.True
                Next
            Else
                ' With no attributes selected, groups left from an earlier run are removed.
                grdAllRecords.RootTable.Groups.Clear()
            End If

            ' ToUpper makes the check case-insensitive; any value other than TRUE, including an
            ' empty one, shows the size and color columns.
            If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
                grdAllRecords.RootTable.Columns(EnumGrid.ProductSize).Visible = False
                grdAllRecords.RootTable.Columns(EnumGrid.ProductColor).Visible = False
            Else
                grdAllRecords.RootTable.Columns(EnumGrid.ProductSize).Visible = True
                grdAllRecords.RootTable.Columns(EnumGrid.ProductColor).Visible = True
            End If

            ' gintAmountRound sets the number of decimals. With 0 the format is "###,###,##0", so
            ' 1234.56 shows as "1,235". With 2 it is "###,###,##0.00", so 1234.5 shows as
            ' "1,234.50".
            grdAllRecords.RootTable.Columns(EnumGrid.PrevPrice).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.PrevPrice).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGrid.CurrPrice).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.CurrPrice).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

            ' Captions are applied last, after the structure and formats are in place, and are
            ' looked up by form name and grid name.
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The sort choices differ only in size-versus-color order, so the dropdown and its label are
    ''' hidden when only codes are used. This method never shows them again.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
            ddlSortOn.Visible = False
            Label3.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Navigation buttons are enabled only in Read mode. Close and New disable them, and any other
    ''' mode leaves them unchanged.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.Close Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.Read Then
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
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' SelectedIndex -1 means no sort choice, which ShowResult treats like sorting by size. Both
    ''' dates take the server's current date, so the default range is a single day.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            ddlSortOn.SelectedIndex = -1
            dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
            dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The report never edits records, so the data buttons are disabled whatever Mode is passed.
    ''' Navigation is forced to the New state, in which all of it is off.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False

            SetNavigationButtons(EnumDataMode.New)

            grdAllRecords.Enabled = True

            ' A NameValueCollection returns Nothing for an absent key, so Export and Print stay
            ' enabled only when security lists them.
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If

            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' The only check is that From is not after To; equal dates pass. Mode and Condition are not
    ''' used.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If dtpFromDate.Value > dtpToDate.Value Then
                ShowErrorMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFromDate.Focus()
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        'This is not needed
    End Sub

    ''' <summary>
    ''' Save, Update and Delete set no return value, so each returns False, the Boolean default.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        'This is not needed
    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        'This is not needed
    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        'This is not needed
    End Function

#End Region

#Region "Window Form Events"

    ''' <summary>
    ''' The outer Finally restores the cursor on every exit, including the early Exit Sub paths. The
    ''' inner Catch closes the progress bar and rethrows, and btnGenerateReport_Click then shows the
    ''' message.
    ''' </summary>
    Private Sub ShowResult()
        Try
            Dim dtbCodeColorSize As DataTable
            Dim lstrQry As StringBuilder

            Try
                lstrQry = New StringBuilder

                ' Validation comes first, so a bad range opens no dialog and runs no query.
                If Not IsValidate() Then
                    Exit Sub
                End If

                If chkProductGroup.Checked = True Then
                    Dim lfrmAttributeSelection As frmAttributeSelection
                    lfrmAttributeSelection = New frmAttributeSelection
                    lfrmAttributeSelection.ShowInTaskbar = False
                    ApplyStyleSheet(lfrmAttributeSelection, Me.Name, "Form")
                    lfrmAttributeSelection.ShowDialog()
                    lfrmAttributeSelection.Dispose()
                Else
                    ' Clearing the attributes makes both the merge step and ApplyGridSettings skip
                    ' grouping.
                    gstrSelectedAttribute = ""
                End If

                ' Lets the form repaint after the modal dialog closes and before the query blocks
                ' the UI.
                Application.DoEvents()

                Me.Cursor = Cursors.WaitCursor

                Application.DoEvents()

                '***************** Select Query
                lstrQry.AppendLine(" SELECT prev_price.Product_Item_ID , prev_price.line_item [Line Item], prev_price.product_code [Product Code], prev_price.product_name [Product Name], prev_price.product_size [Size], prev_price.product_color [Color], prev_price.start_date AS [Previous Start Date], prev_price.end_date AS [Previous End Date], prev_price.product_price AS [Previous Price], tblDefProductPrice.start_date AS [Current Start Date], tblDefProductPrice.product_price AS [Current Price]")

                '***************** From Query
                lstrQry.AppendLine(" FROM (SELECT     tblDefLineItems.sort_order AS line_item_sort_order, tblDefLineItems.field_name AS line_item, tblProductItem.product_item_id, tblDefProducts.sort_order AS product_sort_order, tblDefProducts.product_number, ")
                ' The product code joins the product number, size code and color code with
                ' hyphens; for example 1001, M and RED give "1001-M-RED".
                lstrQry.AppendLine(" tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS product_code, tblDefProducts.item_name AS product_name, tblDefSizes.sort_order AS size_sort_order, tblDefSizes.field_name AS product_size,")
                lstrQry.AppendLine(" tblDefCombinitions.sort_order AS color_sort_order, tblDefCombinitions.field_name AS product_color, tblDefProductPrice.start_date , tblDefProductPrice.end_date, tblDefProductPrice.Product_Price")
                lstrQry.AppendLine(" FROM tblProductItem INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id INNER JOIN")
                lstrQry.AppendLine(" tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN")
                lstrQry.AppendLine(" tblDefProductPrice ON tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id")
                ' The inner query keeps ended price rows of products whose status is not 0, where
                ' the end or start date falls in the range. BETWEEN includes both ends. The double
                ' convert of the left 11 characters compares only the date part, so a price that
                ' ends later in the day on the To date still matches.
                lstrQry.AppendLine(" WHERE (tblDefProducts.status <> 0) AND (tblDefProductPrice.end_date IS NOT NULL) AND ( ( convert(datetime,  convert(varchar ,  left(tblDefProductPrice.end_date,11) , 102),102)  BETWEEN '" & dtpFromDate.Value.ToString("yyyy-MM-dd") & "'  AND  '" & dtpToDate.Value.ToString("yyyy-MM-dd") & "') OR (( convert(datetime,  convert(varchar ,  left(tblDefProductPrice.start_date,11) , 102),102) BETWEEN '" & dtpFromDate.Value.ToString("yyyy-MM-dd") & "'  AND '" & dtpToDate.Value.ToString("yyyy-MM-dd") & "')))) prev_price LEFT OUTER JOIN tblDefProductPrice ON prev_price.product_item_id = tblDefProductPrice.product_item_id")
                ' Each ended price is joined to the item's price row with no end date, giving the
                ' current price. Because this filter sits in WHERE, items with no open price row
                ' drop out, and an item with several ended prices in range gives one row per
                ' price.
                lstrQry.AppendLine(" Where (tblDefProductPrice.end_date Is Null)")

                '********* Conditon query
                If ddlSortOn.SelectedIndex = -1 Or ddlSortOn.SelectedIndex = 0 Or ddlSortOn.SelectedIndex = 1 Then '*** By Size
                    lstrQry.AppendLine(" ORDER BY prev_price.line_item_sort_order, prev_price.line_item, prev_price.product_sort_order, prev_price.product_number, prev_price.size_sort_order, prev_price.product_size, prev_price.color_sort_order, prev_price.product_color")
                ElseIf ddlSortOn.SelectedIndex = 2 Then '*** By Color
                    lstrQry.AppendLine(" ORDER BY prev_price.line_item_sort_order, prev_price.line_item, prev_price.product_sort_order, prev_price.product_number, prev_price.color_sort_order, prev_price.product_color, prev_price.size_sort_order, prev_price.product_size ")
                End If

                Application.DoEvents()

                Application.DoEvents()
                Application.DoEvents()


                dtbCodeColorSize = (New DAL.ShopSalesReportDAL).GetRecords(lstrQry.ToString)

                ' An empty result exits before the progress bar is shown, so no EndProgressBar is
                ' needed, and the grid keeps its previous data.
                If dtbCodeColorSize.Rows.Count <= 0 Then
                    ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    Exit Sub
                End If

                ShowProgressBar("", Me)

                If Len(gstrSelectedAttribute) > 0 Then
                    Application.DoEvents()
                    ' MergeProductAttribute is keyed on Product_Item_ID, so that column can be
                    ' removed only after this step.
                    dtbCodeColorSize = MergeProductAttribute(dtbCodeColorSize, "Product_Item_ID", gstrSelectedAttribute)
                End If

                ' Removing the key column lines the remaining columns up with the EnumGrid
                ' indexes.
                dtbCodeColorSize.Columns.Remove("Product_Item_ID")

                ' The DataSource is cleared and RetrieveStructure rebuilds the columns from the
                ' new table, discarding earlier column settings; ApplyGridSettings then puts them
                ' back.
                grdAllRecords.DataSource = Nothing
                Application.DoEvents()
                Application.DoEvents()
                grdAllRecords.DataSource = dtbCodeColorSize
                Application.DoEvents()
                grdAllRecords.RetrieveStructure()
                Application.DoEvents()
                Application.DoEvents()
                ApplyGridSettings()

                'setting for print on blank paper
                UiCtrlGridBar1.txtGridTitle.Text = "Product Price Change Report"

                EndProgressBar(Me)
            Catch ex As Exception
                ' Closes the progress bar before rethrowing, so a failure does not leave it open.
                EndProgressBar(Me)
                Throw (ex)
            End Try
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: the control list must be loaded before ApplySecurity reads it, and
    ''' ReSetControls runs before SetConfigurationBaseSetting.
    ''' </summary>
    Private Sub frmShopSalesReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)
            ReSetControls()
            SetConfigurationBaseSetting()

            ApplySecurity(EnumDataMode.New)

            UiCtrlReportTemplate1.ConfigureControl()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            Dim lbln As Boolean
            lbln = False
            Call SetShopComboOnMDI(lbln)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The data buttons and Exit share this handler, which closes the form. Only Exit stays
    ''' enabled, because ApplySecurity disables the others.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnDelete.Click, _
                                                                                        btnUpdate.Click, btnCancel.Click, btnNew.Click, _
                                                                                        btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, _
                                                                                        btnPrevious.Click, _
                                                                                        btnNext.Click, _
                                                                                        btnLast.Click
    End Sub

    ''' <summary>
    ''' Ctrl+X closes the form, but only while Exit is enabled.
    ''' </summary>
    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only indexes above 0 regenerate the report. Setting index 0 from template code, or leaving
    ''' it at -1, refreshes nothing.
    ''' </summary>
    Private Sub ddlSortOn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlSortOn.SelectedIndexChanged
        Try
            If ddlSortOn.SelectedIndex > 0 Then
                ShowResult()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Template index 0 restores the default sort and today's dates. Other templates find the row
    ''' keyed by the dropdown's name and set its Text from Key_Values, which can change the index
    ''' and so run the report. If no row is found, Find returns Nothing, the indexing throws, and
    ''' the catch shows the error.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                ddlSortOn.SelectedIndex = 0
                dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
                dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
            Else
                ddlSortOn.Text = tbl.Rows.Find(ddlSortOn.Name)("Key_Values")
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

End Class
