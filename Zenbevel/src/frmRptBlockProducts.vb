' Shows, per shop, which products are blocked, as a grouped grid report. Load configures the
' product and shop pickers, applies configuration defaults and security, and sets up the report
' template control. The report button runs procShowResults. It validates the selections and may
' open an attribute dialog whose result is held in the shared gstrSelectedAttribute. It then
' builds and runs the SQL, merges any attribute columns, binds the grid and finally calls
' ApplyGridSettings, which reads the same shared attribute list to nest groups under the shop
' grouping.
Imports Utility.Utility

Public Class frmRptBlockProducts
    Implements IGeneral

    ''' <summary>
    ''' Filled in Load from the form's security settings; ApplySecurity reads it, so it must be set
    ''' before that call or the lookups fail.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Holds the most recently built report query; procShowResults rebuilds it from scratch on each
    ''' run.
    ''' </summary>
    Private strQry As String = String.Empty
    ''' <summary>
    ''' Column count of the fetched table, reduced by one once Product_Item_ID is dropped.
    ''' </summary>
    Private intColCount As Integer
    ''' <summary>
    ''' Grid column positions, not names. The query returns code, name, size, colour,
    ''' Product_Item_ID and shop name. Once Product_Item_ID is removed, shop name moves from index 5
    ''' to index 4, which matches Shop. These values hold only while the first five columns keep
    ''' that order.
    ''' </summary>
    Private Enum EnumGridDetail
        ProductCode
        ProductName
        Size
        Colour
        Shop

    End Enum
    ''' <summary>
    ''' Must run after RetrieveStructure has built the columns, because it indexes them by
    ''' EnumGridDetail position and by attribute name.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            With grdAllRecords.RootTable
                grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
                .Columns(EnumGridDetail.ProductName).Visible = chkProductDetail.Checked
                ' With code-only products the size and colour columns stay hidden whatever the
                ' detail checkbox says.
                If Utility.Utility.GetSystemConfigurationValue("Product_code_only").ToUpper = "TRUE" Then
                    .Columns(EnumGridDetail.Size).Visible = False
                    .Columns(EnumGridDetail.Colour).Visible = False
                Else
                    .Columns(EnumGridDetail.Size).Visible = chkProductDetail.Checked
                    .Columns(EnumGridDetail.Colour).Visible = chkProductDetail.Checked
                End If

                ' Groups are cleared first so that repeated report runs do not stack duplicate
                ' groupings.
                .Groups.Clear()

                ' Shop is always the outermost group, sorted ascending, and its column is hidden
                ' because the group header already shows it.
                Dim grdGrouping As New Janus.Windows.GridEX.GridEXGroup(.Columns(EnumGridDetail.Shop), Janus.Windows.GridEX.SortOrder.Ascending)
                grdGrouping.GroupPrefix = String.Empty
                .Groups.Add(grdGrouping)
                .Columns(EnumGridDetail.Shop).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
                ' Each comma-separated attribute name becomes a further nested group, in list
                ' order. For example, "Brand,Season" gives Shop, then Brand, then Season. A name
                ' with no matching grid column throws, and the catch below shows that error.
                If Len(gstrSelectedAttribute) > 0 Then
                    Dim Attributes() As String = gstrSelectedAttribute.Split(","c)

                    For breif As Integer = 0 To Attributes.Length - 1
                        Dim grdAttributeGrouping As New Janus.Windows.GridEX.GridEXGroup(.Columns(Attributes(breif).ToString))
                        grdAttributeGrouping.GroupPrefix = String.Empty
                        .Groups.Add(grdAttributeGrouping)
                        .Columns(Attributes(breif).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
                    Next

                End If
            End With

            ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Mode is ignored: the form is view-only, so every editing button is disabled.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.VIEW, "")

            grdAllRecords.Enabled = True
            ' Export and print stay enabled only when the security list contains an entry for
            ' them.
            If mobjControlList.Item("btnExport") Is Nothing Then UiCtrlGridBar.btnExport.Enabled = False
            If mobjControlList.Item("btnPrint") Is Nothing Then UiCtrlGridBar.btnPrint.Enabled = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            With lstShopInfo
                ' The shop list is set to use the shop search help, with magnifier and reset-all
                ' buttons, before ConfigureControl applies these settings.
                lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
                lstShopInfo.ShowMagnifierButton = True
                lstShopInfo.ShowResetAllButton = True
                lstShopInfo.ConfigureControl()
            End With
            proEnableShops(lstShopInfo)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Both a product line item and at least one shop must be selected. Focus goes to the first
    ''' empty list, and the two Optional arguments are ignored.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = EnumDataMode.VIEW, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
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
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            ' Only a value equal to "TRUE", ignoring case, checks the detail box; any other value
            ' unchecks it.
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
    ''' Record navigation is enabled only in EDIT mode; modes other than NEW, EDIT and VIEW leave
    ''' the buttons as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.NEW Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.EDIT Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.VIEW Then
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
    ''' One handler serves all six toolbar buttons, and each of them simply closes this report form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnUpdate.Click, btnDelete.Click, btnExit.Click, btnCancel.Click, btnSave.Click
        Me.Close()
    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            Call procShowResults()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkProductDetail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        ' Mirrors the visibility rules of ApplyGridSettings. It acts only once the grid holds
        ' data, since the columns exist only after a report has been bound.
        If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
            If grdAllRecords.RecordCount > 0 Then
                With grdAllRecords.RootTable
                    .Columns(EnumGridDetail.ProductName).Visible = chkProductDetail.Checked
                    .Columns(EnumGridDetail.Size).Visible = False
                    .Columns(EnumGridDetail.Colour).Visible = False
                End With
            End If
        Else
            If grdAllRecords.RowCount > 0 Then
                With grdAllRecords.RootTable
                    .Columns(EnumGridDetail.ProductName).Visible = chkProductDetail.Checked
                    .Columns(EnumGridDetail.Size).Visible = chkProductDetail.Checked
                    .Columns(EnumGridDetail.Colour).Visible = chkProductDetail.Checked
                End With
            End If
        End If
    End Sub

    Private Sub frmRptBlockProducts_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Runs each time this form becomes the active window.
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmRptBlockProducts_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+X reaches this handler even when a child control has focus, because Load sets
            ' KeyPreview. It closes the form only while the Exit button is enabled.
            If e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmRptBlockProducts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.KeyPreview = True
            ' The steps below run in this order because ApplySecurity needs this list and the
            ' checkbox default must be set before template handling.
            mobjControlList = GetFormSecurityControls(Me.Name)
            ctrlProductSelection.ConfigureControl()
            FillCombos()
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.View)
            UiCtrlReportTemplate.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub UiCtrlReportTemplate_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate.SelectIndexChange
        Try
            ' The first template entry falls back to the system Product_Detail setting.
            ' Convert.ToBoolean accepts "true" or "false" in any case and throws on other text,
            ' which the catch shows.
            If UiCtrlReportTemplate.cmbTemplate.SelectedIndex = 0 Then
                Me.chkProductDetail.Checked = IIf(Convert.ToBoolean(GetSystemConfigurationValue("Product_Detail")) = True, True, False)
            Else
                ' Other templates read their saved value from the row whose primary key equals the
                ' checkbox's name, using its Key_Values column.
                Me.chkProductDetail.Checked = tbl.Rows.Find(chkProductDetail.Name)("Key_Values")
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub procShowResults()
        Try
            Dim dtsData As DataTable
            Dim strData As New System.Text.StringBuilder
            Dim objData As New DALReports()
            If IsValidate() = False Then
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            dtsData = New DataTable
            Dim dtbData As DataTable = New DataTable
            ' When product grouping is requested, a modal attribute dialog is shown and disposed
            ' here. Otherwise the shared attribute list is emptied, so no attribute merge or
            ' attribute grouping happens.
            If chkProductGroup.Checked = True Then
                Dim frmAttribute As New frmAttributeSelection
                frmAttribute.ShowInTaskbar = False
                ApplyStyleSheet(frmAttribute, Me.Name, "Form")
                frmAttribute.ShowDialog()
                frmAttribute.Dispose()
            Else
                gstrSelectedAttribute = ""
            End If
            ShowProgressBar("", Me)
            Application.DoEvents()
            ' In code-only mode the product code is just the product number. Otherwise it is
            ' number, size code and combination code joined by hyphens, so P100, M and RED give
            ' P100-M-RED.
            If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
                strQry = "SELECT DISTINCT tblDefProducts.Product_number AS ProductCode,"
            Else
                strQry = "SELECT DISTINCT tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code],"
            End If
            Application.DoEvents()
            Application.DoEvents()
            ' Every join is an INNER JOIN, so only items that have a price row and a blocked entry
            ' appear. DISTINCT removes duplicate rows produced by the joins, and keeping
            ' Product_Item_ID leaves one row per item per blocked shop.
            strQry += " dbo.tblDefProducts.item_name AS [Product Name], dbo.tblDefSizes.field_name AS Size, dbo.tblDefCombinitions.field_name AS Colour, dbo.tblProductItem.Product_Item_ID, " & _
                      "tblDefShops.shop_name As [Shop Name] FROM dbo.tblDefProducts INNER JOIN dbo.tblDefLineItems ON dbo.tblDefProducts.line_item_id = dbo.tblDefLineItems.line_item_id INNER JOIN " & _
                      "dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID INNER JOIN " & _
                      "dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_id = dbo.tblDefCombinitions.combinition_id INNER JOIN " & _
                      "dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id INNER JOIN " & _
                      "dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id INNER JOIN " & _
                      "dbo.tblProductsBlocked ON dbo.tblProductItem.Product_Item_ID = dbo.tblProductsBlocked.Product_Item_ID INNER JOIN tblDefShops ON" & vbTab & "tblproductsBlocked.shop_id = tblDefShops.shop_id"

            ' The product filter and shop filter are appended to the ON clause of the final shop
            ' join. On an inner join they act as row filters.
            strQry += String.Format(" AND {0} ", ctrlProductSelection.WhereString)

            Application.DoEvents()
            ' SelectedIDs is inserted as literal text, so a selection of shops 3 and 7 yields
            ' "shop_id in (3,7)".
            strQry += " And (tblProductsBlocked.shop_id in (" & lstShopInfo.SelectedIDs & ")) "

            Application.DoEvents()
            Application.DoEvents()
            If dtsData.Rows.Count > 0 Then
                dtsData.Rows.Clear()
            End If

            Application.DoEvents()
            Application.DoEvents()
            ' A Nothing result skips every branch below, so no grid update or message follows.
            dtsData = objData.GetDataTable(strQry)
            If Not dtsData Is Nothing Then
                If dtsData.Rows.Count > 0 Then
                    intColCount = dtsData.Columns.Count
                    If Len(gstrSelectedAttribute) > 0 Then
                        Application.DoEvents()
                        ' Product_Item_ID is the key used to attach the chosen attribute columns,
                        ' so it must still exist at this point.
                        dtsData = MergeProductAttribute(dtsData, "Product_Item_ID", gstrSelectedAttribute)
                    End If

                    ' The ID is dropped once the merge is done so that it never appears in the
                    ' grid, and this shift puts shop name at the Shop enum position.
                    dtsData.Columns.Remove("Product_Item_ID")
                    intColCount = intColCount - 1
                    Application.DoEvents()
                    Application.DoEvents()
                    Application.DoEvents()
                    grdAllRecords.DataSource = dtsData
                    ' RetrieveStructure builds the columns from the new table, and
                    ' ApplyGridSettings depends on these columns.
                    grdAllRecords.RetrieveStructure()
                    TabBlockProducts.SelectTab(TabPgResult)
                    Me.Cursor = Cursors.Default
                    Application.DoEvents()
                    Application.DoEvents()
                    ApplyGridSettings()
                    UiCtrlGridBar.txtGridTitle.Text = "Block Products Report"
                    EndProgressBar(Me)
                Else
                    EndProgressBar(Me)
                    ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    Me.Cursor = Cursors.Default
                End If
            End If
        Catch ex As Exception
            ' The progress bar and cursor are restored before rethrowing, and
            ' btnGenerateReport_Click then shows the message.
            EndProgressBar(Me)
            Me.Cursor = Cursors.Default
            Throw ex
        End Try

    End Sub

End Class
