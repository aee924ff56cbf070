' Builds an inventory report of product items summed across the selected shops and shows it in a
' grid. Load prepares the controls in order: it fetches the security list before ApplySecurity
' reads it, and it configures the shop list before the report template control receives it.
' Generate calls ShowResult, which validates the criteria and may ask for grouping attributes held
' in the shared gstrSelectedAttribute. It then composes one SQL aggregate query, loads it, binds
' the table and calls ApplyGridSettings. The "product_code_only" setting changes both the product
' code expression in the query and which grid columns are visible.
Imports Utility.Utility
Imports System.Text
Imports System.Data.SqlClient
Public Class frmAtsShopInventory
    Implements IGeneral
    ''' <summary>
    ''' Security controls for this form, keyed by control name and filled in Load. ApplySecurity
    ''' disables Export or Print when its name has no entry, so this must be filled before
    ''' ApplySecurity runs.
    ''' </summary>
    Dim mobjControlList As Collections.Specialized.NameValueCollection
    Dim strQry As String = String.Empty
    ''' <summary>
    ''' Set to the column count of the query result, then reduced by one once Product_Item_ID is
    ''' removed.
    ''' </summary>
    Dim intColCount As Integer
#Region "Enumeration"

    ''' <summary>
    ''' Column positions in the bound table, which follow the SELECT order built in ShowResult:
    ''' code, name, size, colour, quantity, value, closing inventory. The grid code indexes columns
    ''' by position, so reordering the SELECT means updating this enum.
    ''' </summary>
    Private Enum EnumGridDetail
        Product_Code
        Product_Name
        Size
        Colour
        Quantity
        Value
        Closing_Inv
    End Enum
#End Region

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    ''' <summary>
    ''' Sets up the shop list's search help, magnifier and reset-all buttons before proEnableShops
    ''' runs. Errors are rethrown to the caller, and Load displays them.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        'fills all the combos in the form
        Try
            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.ShowResetAllButton = True
            lstShopInfo.ConfigureControl()
            proEnableShops(lstShopInfo)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Must run after RetrieveStructure, because that call rebuilds the grid columns and drops any
    ''' earlier totals, formats, visibility and groups. Unlike the other interface members, this one
    ''' shows its own errors instead of rethrowing them.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        'applys the grid settings
        Try
            grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.Value).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGridDetail.Closing_Inv).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

            ' Decimals come from the global rounding settings. For example, gintQtyRound = 2 gives
            ' "###,###,##0.00", so 1234.5 shows as 1,234.50, while 0 gives "###,###,##0" with no
            ' decimal point.
            grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Value).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Value).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

            grdAllRecords.RootTable.Columns(EnumGridDetail.Closing_Inv).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGridDetail.Closing_Inv).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

            ' Closing inventory is summed and formatted but never shown.
            grdAllRecords.RootTable.Columns(EnumGridDetail.Closing_Inv).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = chkProductDetail.Checked
            grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = chkProductDetail.Checked
            If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
                grdAllRecords.RootTable.Columns(EnumGridDetail.Product_Name).Visible = chkProductDetail.Checked
            End If

            ' This block decides the final visibility and overrides the two lines above. In
            ' code-only mode, size and colour stay hidden and only the product name follows the
            ' checkbox. Otherwise all three follow the checkbox.
            If GetSystemConfigurationValue("Product_code_only").ToUpper = "TRUE" Then
                grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = False
            Else
                grdAllRecords.RootTable.Columns(EnumGridDetail.Product_Name).Visible = chkProductDetail.Checked
                grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = chkProductDetail.Checked
                grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = chkProductDetail.Checked
            End If

            ' gstrSelectedAttribute is a comma-separated list of grid column names, and each name
            ' becomes a group level in list order. For example, "Size,Colour" groups by size and
            ' then by colour within each size. Grouped columns are hidden, and the existing groups
            ' are cleared first so that repeated reports do not stack groupings.
            If Len(gstrSelectedAttribute) > 0 Then
                grdAllRecords.RootTable.Groups.Clear()

                Dim strSelectedAttribute() As String = gstrSelectedAttribute.Split(",")
                Dim grpSelected As Janus.Windows.GridEX.GridEXGroup
                For intCount As Integer = 0 To strSelectedAttribute.Length - 1
                    grpSelected = New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(strSelectedAttribute(intCount).ToString))
                    grpSelected.GroupPrefix = String.Empty
                    grdAllRecords.RootTable.Groups.Add(grpSelected)
                    grdAllRecords.RootTable.Columns(strSelectedAttribute(intCount).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
                Next

            Else
                grdAllRecords.RootTable.Groups.Clear()
            End If

            ' Captions are applied last, after the columns and groups are final.
            ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only the value "true" (in any letter case) ticks the product detail box. Any other value
    ''' clears it.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        'Sets the defalut configuration base setting from Database
        Try

            If GetSystemConfigurationValue("Product_Detail").ToUpper = "TRUE" Then
                chkProductDetail.Checked = True
            Else
                chkProductDetail.Checked = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' BOF and EOF both disable all four navigation buttons, and MIDDLE enables them. Any other
    ''' mode leaves the buttons as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = Utility.EnumDataMode.BOF Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = Utility.EnumDataMode.MIDDLE Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = Utility.EnumDataMode.EOF Then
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
    ''' The form only shows a report, so editing is always disabled and navigation is forced to EOF
    ''' whatever Mode is passed. Export and Print keep their current state only when the security
    ''' list has an entry for them.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(Utility.EnumDataMode.EOF)
            grdAllRecords.Enabled = True
            If mobjControlList("btnExport") Is Nothing Then
                Me.UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Checks the criteria in order and stops at the first failure, focusing that control. At least
    ''' one line item and one shop must be selected. When an operator past index 0 is chosen, the
    ''' quantity must be non-zero under Val. For example, "abc" and "0" both give 0 and are
    ''' rejected, while "5x" gives 5 and passes.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        'check weather the form is valid for proceed or not 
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

            If cmbOperator.SelectedIndex > 0 Then
                If Val(txtQuantity.Text) = 0 Then
                    ShowValidationMessage(GetMessageString("gMsgNumericValueReq"))
                    txtQuantity.Focus()
                    Return False
                End If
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
    ''' <summary>
    ''' Runs the whole report: validate, optionally choose grouping attributes, build the SQL, load
    ''' it, merge attributes, bind and format. Any exception resets the progress bar and cursor,
    ''' then goes to btnGenerateReport_Click.
    ''' </summary>
    Private Sub ShowResult()
        Try
            Dim SB As New System.Text.StringBuilder()
            Dim strGroup As String = ""
            Dim ObjDALReports As New DALReports

            ' Validation runs before the wait cursor and progress bar are set, so an early exit
            ' has nothing to undo.
            If Not IsValidate() Then Exit Sub

            Cursor = Cursors.WaitCursor
            Dim dtVATSales As New DataTable
            Dim dtReportBuilder As New DataTable

            ' The dialog is modal, so gstrSelectedAttribute is read only after it closes. When
            ' grouping is off, the value is cleared so that a previous run's attributes do not
            ' regroup this report.
            If chkProductGroup.Checked = True Then
                Dim frmAttrib As New frmAttributeSelection
                frmAttrib.ShowInTaskbar = False
                ApplyStyleSheet(frmAttrib, Me.Name, "Form")
                frmAttrib.ShowDialog()
                frmAttrib.Dispose()
            Else
                gstrSelectedAttribute = ""
            End If
            ShowProgressBar("", Me)

            Application.DoEvents()

            ' In full mode the code joins three parts, so product number P100, size code M and
            ' colour code RED give "P100-M-RED". GROUP BY and ORDER BY below must repeat the same
            ' expression that is chosen here.
            If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
                strGroup = "SELECT tblDefProducts.Product_number AS ProductCode,"
            Else
                strGroup = "SELECT tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code],"
            End If
            Application.DoEvents()

            Application.DoEvents()

            strGroup = strGroup & " tblDefProducts.item_name AS [Product Name], tblDefSizes.field_name AS [Size], tblDefCombinitions.field_name AS Colour, "

            ' In pack mode, each inventory row's quantity is divided by its purchase conversion
            ' factor, and a null or zero factor counts as 1 to avoid dividing by zero. For
            ' example, 24 units with a factor of 12 give 2.000 after conversion to decimal(10,3).
            If GetSystemConfigurationValue("Show_Pack_In_Reports").ToUpper = "TRUE" Then
                strGroup = strGroup & " convert(decimal(10,3),SUM(dbo.tblShopProductInventory.quantity/case (isnull(pur_con_factor,0)) When 0  then 1  else pur_con_factor end)) AS Quantity, "
            Else
                strGroup = strGroup & "SUM(dbo.tblShopProductInventory.quantity) AS Quantity,"
            End If

            ' Value is current price times raw quantity, so it is not divided by the pack factor
            ' even in pack mode.
            strGroup = strGroup & "  SUM(dbo.tblDefProductPrice.product_price * dbo.tblShopProductInventory.quantity) AS [Value], "
            ' Product_Item_ID is selected only as the key for MergeProductAttribute, and it is
            ' removed before binding so the enum positions hold.
            strGroup = strGroup & " SUM(dbo.tblShopProductInventory.closing_inv) AS [Closing Inv]  , tblProductItem.Product_Item_ID"
            strGroup = strGroup & " FROM tblDefProducts INNER JOIN tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN  "
            strGroup = strGroup & " tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN"
            strGroup = strGroup & " tblDefCombinitions ON  tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id  INNER JOIN "
            strGroup = strGroup & "  dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id INNER JOIN  "
            strGroup = strGroup & " tblShopProductInventory ON tblProductItem.Product_Item_ID = tblShopProductInventory.Product_Item_ID INNER JOIN"
            strGroup = strGroup & " tblDefProductPrice ON  tblProductItem.Product_Item_ID = tblDefProductPrice.product_item_id  "

            ' "1=1" lets every later filter be appended with a leading AND, whichever filters
            ' apply.
            strGroup = strGroup & "Where 1=1 "
            strGroup = strGroup & String.Format(" AND {0} ", Me.ctrlProductSelection.WhereString)

            Application.DoEvents()
            ' SelectedIDs is placed inside IN (...) as a list of shop ids.
            strGroup = strGroup & " And (tblShopProductInventory.shop_id in (" & lstShopInfo.SelectedIDs & ")) "
            ' Only open price rows (no end date) and products with non-zero status take part.
            ' Because of the inner joins, an item with no open price row or no inventory row drops
            ' out entirely.
            strGroup = strGroup & " And  (dbo.tblDefProductPrice.end_date IS NULL) AND (dbo.tblDefProducts.status <> 0) "
            Application.DoEvents()
            ' These filters test each shop's inventory row before grouping, not the summed total.
            ' For example, with "non-zero", shop A at +5 and shop B at -5 both pass and produce
            ' one row totalling 0. Index -1 or 0 adds no filter.
            Select Case cmbView.SelectedIndex
                Case -1, 0

                Case 1
                    strGroup = strGroup & " And (tblShopProductInventory.quantity <> 0)"

                Case 2
                    strGroup = strGroup & " And(tblShopProductInventory.quantity =0)"

                Case 3
                    strGroup = strGroup & " And (tblShopProductInventory.quantity  <0)"
                Case 4
                    strGroup = strGroup & " And (tblShopProductInventory.quantity > 0)"
            End Select
            Dim strOperater As String
            ' Only the six listed operator texts add a condition, and any other item adds none.
            ' The invariant culture makes the number use "." as the decimal point, so "2.5"
            ' reaches SQL as 2.5 whatever the machine's locale.
            strOperater = cmbOperator.SelectedItem.ToString
            Select Case strOperater
                Case "="
                    strGroup = strGroup & " And (tblShopProductInventory.quantity = " & Val(txtQuantity.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
                Case "<"
                    strGroup = strGroup & " And (tblShopProductInventory.quantity < " & Val(txtQuantity.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
                Case ">"
                    strGroup = strGroup & " And (tblShopProductInventory.quantity > " & Val(txtQuantity.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
                Case "<="
                    strGroup = strGroup & " And (tblShopProductInventory.quantity <= " & Val(txtQuantity.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"

                Case ">="
                    strGroup = strGroup & " And (tblShopProductInventory.quantity >= " & Val(txtQuantity.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
                Case "<>"
                    strGroup = strGroup & " And (tblShopProductInventory.quantity <> " & Val(txtQuantity.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
            End Select
            Application.DoEvents()

            ' Grouping by Product_Item_ID gives one row per product item, summed across all
            ' selected shops. The code expression is repeated because SQL Server needs it to match
            ' the selected expression.
            If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
                strGroup = strGroup & " GROUP BY tblProductItem.Product_Item_ID, dbo.tblDefProducts.Product_number ,  dbo.tblDefProducts.item_name, dbo.tblDefSizes.field_name, dbo.tblDefCombinitions.field_name, dbo.tblDefProducts.status"
                strGroup = strGroup & " ORDER BY dbo.tblDefProducts.Product_number"
            Else
                strGroup = strGroup & " GROUP BY tblProductItem.Product_Item_ID, dbo.tblDefProducts.Product_number + '-' + dbo.tblDefSizes.field_code + '-' + dbo.tblDefCombinitions.field_code,  dbo.tblDefProducts.item_name, dbo.tblDefSizes.field_name, dbo.tblDefCombinitions.field_name, dbo.tblDefProducts.status"
                strGroup = strGroup & " ORDER BY dbo.tblDefProducts.Product_number + '-' + dbo.tblDefSizes.field_code + '-' + dbo.tblDefCombinitions.field_code"
            End If

            If dtVATSales.Rows.Count > 0 Then
                dtVATSales.Rows.Clear()
            End If
            Application.DoEvents()
            Application.DoEvents()
            dtVATSales = ObjDALReports.GetDataTable(strGroup)
            If Not dtVATSales Is Nothing Then
                If dtVATSales.Rows.Count > 0 Then
                    ' The count is taken from the raw query before any attribute columns are
                    ' merged in.
                    intColCount = dtVATSales.Columns.Count
                    If Len(gstrSelectedAttribute) > 0 Then

                        Application.DoEvents()
                        ' The merge must happen before Product_Item_ID is removed below, because
                        ' that column is its join key.
                        dtVATSales = MergeProductAttribute(dtVATSales, "Product_Item_ID", gstrSelectedAttribute)

                    End If
                    ' With this column gone, the remaining columns line up with EnumGridDetail
                    ' again.
                    dtVATSales.Columns.Remove("Product_Item_ID")
                    intColCount = intColCount - 1
                    Application.DoEvents()

                    Application.DoEvents()
                    Application.DoEvents()


                    grdAllRecords.DataSource = dtVATSales
                    ' The grid's column layout is rebuilt from the new table, which is why
                    ' ApplyGridSettings is called afterwards.
                    grdAllRecords.RetrieveStructure()
                    TabCategoryWiseSalesReport.SelectTab(TabPgResult)

                    Cursor = Cursors.Default
                    Application.DoEvents()
                    Application.DoEvents()
                    ApplyGridSettings()
                    UiCtrlGridBar1.txtGridTitle.Text = "Shop inventory report"

                    ' The progress bar is ended on both the result branch and the no-record
                    ' branch.
                    EndProgressBar(Me)
                Else
                    EndProgressBar(Me)
                    ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    Cursor = Cursors.Default
                End If
            End If

        Catch ex As Exception
            ' Resets the UI, then rethrows so btnGenerateReport_Click can display the message.
            EndProgressBar(Me)
            Cursor = Cursors.Default
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Runs every time the form becomes active, not only on first open, passing False to the main
    ''' window's shop combo.
    ''' </summary>
    Private Sub frmAtsShopInventory_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        'Set the shop combo on the Main Window 
        Try
            ModUtlGlobalFunctions.SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. The security list must exist before ApplySecurity. The shop list must be
    ''' configured before it is handed to the template control. SetConfigurationBaseSetting may fire
    ''' chkProductDetail_CheckedChanged, which does nothing while the grid is empty.
    ''' </summary>
    Private Sub frmAtsShopInventory_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Set the necessary information and resources to  the form load
        Try
            mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)
            'set the criteria controls
            ctrlProductSelection.ConfigureControl()
            'fill combo boxes
            FillCombos()
            ' View index 0 means no quantity filter in ShowResult.
            cmbView.SelectedIndex = 0
            ' fill configuration
            SetConfigurationBaseSetting()
            'apply security
            ApplySecurity(Utility.EnumDataMode.EOF)
            UiCtrlReportTemplate1.Form = Me
            UiCtrlReportTemplate1.ShopList = lstShopInfo
            UiCtrlReportTemplate1.Control = ctrlProductSelection
            UiCtrlReportTemplate1.ConfigureControl()
            ' Operator index 0 adds no quantity condition and skips the quantity check in
            ' IsValidate.
            cmbOperator.SelectedIndex = 0
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Exit and every editing button close the form. ApplySecurity disables the editing buttons, so
    ''' in practice only Exit reaches this handler.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnExit.Click, btnNew.Click, btnCancel.Click, btnDelete.Click, btnUpdate.Click
        Me.Close()
    End Sub

    Private Sub frmAtsShopInventory_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'Perform the key down events
        Try
            ' Ctrl+X closes the form only while Exit is enabled.
            If e.Control And (e.KeyCode = Keys.X) AndAlso btnExit.Enabled = True Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmAtsShopInventory_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize


    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same column visibility rules as ApplyGridSettings to an existing result, without
    ''' re-running the query. It does nothing when the grid has no rows. The row check uses
    ''' RecordCount in code-only mode and RowCount otherwise.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
            If grdAllRecords.RecordCount > 0 Then
                grdAllRecords.RootTable.Columns(EnumGridDetail.Product_Name).Visible = chkProductDetail.Checked
                grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = False
            End If
        Else
            If grdAllRecords.RowCount > 0 Then
                grdAllRecords.RootTable.Columns(EnumGridDetail.Product_Name).Visible = chkProductDetail.Checked
                grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = chkProductDetail.Checked
                grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = chkProductDetail.Checked
            End If
        End If
    End Sub



    ''' <summary>
    ''' Template 0 restores the defaults. Convert.ToBoolean accepts only "True" or "False" here, and
    ''' any other setting value raises an error that is shown. For any other template, tbl must have
    ''' a primary key on control name, because Rows.Find looks up each control's saved value in
    ''' Key_Values. A missing row raises an error that is caught and shown.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        ' Fills the Criteria according to the Template Selected
        Try
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                cmbOperator.SelectedIndex = 0
                txtQuantity.Text = ""
                cmbView.SelectedIndex = 0

                chkProductDetail.Checked = IIf(Convert.ToBoolean(GetSystemConfigurationValue("Product_Detail")), True, False)
            Else

                cmbOperator.Text = tbl.Rows.Find(cmbOperator.Name)("Key_Values")
                txtQuantity.Text = tbl.Rows.Find(txtQuantity.Name)("Key_Values")
                cmbView.Text = tbl.Rows.Find(cmbView.Name)("Key_Values")
                chkProductDetail.Checked = tbl.Rows.Find(chkProductDetail.Name)("Key_Values")
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub
End Class
