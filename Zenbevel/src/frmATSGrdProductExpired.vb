Option Explicit On
Imports System.Data.SqlClient
Imports Utility.Utility
Imports System.Text
Imports Microsoft.Reporting

''' <summary>
''' Builds a product expiry report for one shop and a product selection, shown in a grid. Generating
''' the report first validates the inputs. With By GRN checked, procShowResult lists every
''' production inventory row whose expiry falls in the date range. Otherwise, ShowResult works out
''' current closing stock per product item, subtracts the quantities from spGetUpperExpiryItem, and
''' spreads what remains over the purchase batches that expire in the range. Both paths can merge
''' attributes picked in an attribute dialog, which they read from the shared gstrSelectedAttribute.
''' Both then bind the grid and call ApplyGridSettings, which formats columns by their position in
''' EnumGridDetail and groups the rows by the chosen attributes.
''' </summary>
Public Class frmATSGrdProductExpired
  Implements IGeneral

#Region "General Procedure"
  ''' <summary>
  ''' Security control names for this form, filled on Load. ApplySecurity looks up keys in it, so it
  ''' must be assigned before ApplySecurity runs or the lookup fails on Nothing.
  ''' </summary>
  Private mobjControlList As System.Collections.Specialized.NameValueCollection
  Private strQry As String = String.Empty
  Private pvOrderByFields As String = String.Empty
  Private pvFields As String = String.Empty
  Private strShopIDs As String = String.Empty
#End Region

#Region "Enums"
  ''' <summary>
  ''' Column positions in the bound grid after Product_Item_ID is removed. They follow the column
  ''' order of dtbBatch in ShowResult and of the SELECT list in procShowResult, so reordering either
  ''' query or table changes which columns get formatted or hidden.
  ''' </summary>
  Private Enum EnumGridDetail
    ProductCode = 0
    Name
    Size
    Color
    BatchNo
    TransactionDate
    Expiry
    Quantity
    ProductItemID
  End Enum
#End Region

#Region "Interface Functions"
  Private strSummaryOption As String
  ''' <summary>
  ''' Reset at the start of ShowResult and set True only when the stock-based report binds at least
  ''' one row; procShowResult does not change it.
  ''' </summary>
  Private blnDataLoaded As Boolean = False
  ''' <summary>
  ''' Shared data access object that ShowResult uses for all of its queries; procShowResult creates
  ''' its own instance instead.
  ''' </summary>
  Private objReportDal As New DALReports
  Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

  End Sub
  Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
    Try
      ' The data source is cleared before the display and value members are set, so they are in
      ' place when the new shop table is bound.
      lstShopInfo.ListItem.DataSource = Nothing
      lstShopInfo.ListItem.DisplayMember = "Shop"
      lstShopInfo.ListItem.ValueMember = "Shop ID"
      lstShopInfo.ListItem.DataSource = New DAL.PoIntransitDal().GetShops(gObjUserInfo)
    Catch ex As Exception
      Throw ex
    End Try
  End Sub
  Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
  End Sub
  Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
    Try
      With grdAllRecords.RootTable
        .Columns(EnumGridDetail.Name).Visible = chkProductDetail.Checked
        ' Any configuration value other than the exact string "False" hides Size and Color,
        ' whatever the product detail checkbox says.
        If GetSystemConfigurationValue("product_code_only") = "False" Then
          .Columns(EnumGridDetail.Size).Visible = chkProductDetail.Checked
          .Columns(EnumGridDetail.Color).Visible = chkProductDetail.Checked
        Else
          .Columns(EnumGridDetail.Size).Visible = False
          .Columns(EnumGridDetail.Color).Visible = False
        End If
        .Columns(EnumGridDetail.BatchNo).FormatString = String.Empty

        ' The number of decimals comes from gintQtyRound. For example, gintQtyRound = 2 gives
        ' "###,###,##0.00", so 1234.5 shows as 1,234.50; zero gives a whole-number format.
        .Columns(EnumGridDetail.Quantity).FormatString = CType(IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, gintQtyRound)), String)
        .Columns(EnumGridDetail.Quantity).TotalFormatString = CType(IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0"c, gintQtyRound)), String)
        .Columns(EnumGridDetail.Quantity).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        .Columns(EnumGridDetail.Quantity).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far

        .Columns(EnumGridDetail.TransactionDate).FormatString = CType(Date.Today.GetDateTimeFormats().GetValue(0), String)
        .Columns(EnumGridDetail.Expiry).FormatString = CType(Date.Today.GetDateTimeFormats().GetValue(0), String)
        ' Sums Quantity in the total row and in each group row, using the same format as the
        ' cells.
        .Columns(EnumGridDetail.Quantity).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
      End With
      If chkByGRN.Checked = False Then
        UiCtrlGridBar.txtGridTitle.Text = "Product Expiry Report"
      Else
        UiCtrlGridBar.txtGridTitle.Text = "Product Expiry Report (By GRN)"
      End If

      ' gstrSelectedAttribute is a comma-separated list of grid column names. Each name becomes a
      ' group level in list order, and each name must exist as a column after
      ' MergeProductAttribute. Groups are cleared first so repeated runs do not stack up grouping
      ' levels.
      If Len(gstrSelectedAttribute) > 0 Then
        Dim arrAttributes As String()
        grdAllRecords.RootTable.Groups.Clear()
        arrAttributes = gstrSelectedAttribute.Split(CChar(","))
        For i As Integer = 0 To arrAttributes.Length - 1
          Dim grpAttribute As Janus.Windows.GridEX.GridEXGroup
          grpAttribute = New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(arrAttributes(i).ToString))
          grpAttribute.GroupPrefix = String.Empty
          grdAllRecords.RootTable.Groups.Add(grpAttribute)
          grdAllRecords.RootTable.Columns(arrAttributes(i).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
        Next
      End If
      '------------------Apply Grid Display Setting from Database-----------------'
      ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

    Catch ex As Exception
      ShowErrorMessage(ex.Message)
    End Try
  End Sub
  ''' <summary>
  ''' Product_Detail is converted to Boolean through VB string conversion, so "1" and "True" both
  ''' check the box. Both branches select the first shop, so the shop list must already hold items
  ''' when this runs.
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
  ''' AddNew and Blank disable the record navigation buttons and Browse enables them; any other mode
  ''' leaves them as they are.
  ''' </summary>
  Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
    Try
      If mode = EnumDataMode.AddNew Then
        btnFirst.Enabled = False
        btnPrevious.Enabled = False
        btnNext.Enabled = False
        btnLast.Enabled = False
      ElseIf mode = EnumDataMode.Browse Then
        btnFirst.Enabled = True
        btnPrevious.Enabled = True
        btnNext.Enabled = True
        btnLast.Enabled = True

      ElseIf mode = EnumDataMode.Blank Then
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
  ''' The editing buttons are disabled whatever Mode is passed. Export and Print stay enabled only
  ''' when the security list holds their names.
  ''' </summary>
  Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
    Try
      btnNew.Enabled = False
      btnSave.Enabled = False
      btnUpdate.Enabled = False
      btnDelete.Enabled = False
      btnCancel.Enabled = False
      SetNavigationButtons(EnumDataMode.Blank, "")
      grdAllRecords.Enabled = True
      If mobjControlList.Item("btnExport") Is Nothing Then
        UiCtrlGridBar.btnExport.Enabled = False
      End If
      If mobjControlList.Item("btnPrint") Is Nothing Then
        UiCtrlGridBar.btnPrint.Enabled = False
      End If

    Catch ex As Exception
      Throw ex
    End Try
  End Sub
  ''' <summary>
  ''' Checks run in order: product selection, then shop, then date range. The first failure shows a
  ''' message, focuses that control and returns False. Equal From and To dates pass.
  ''' </summary>
  Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
    Try
      If ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
        ShowValidationMessage(GetMessageString("gMsgValueRequired"))
        ctrlProductSelection.lstLineItems.ListItem.Focus()
        Return False
      End If
      If lstShopInfo.ListItem.SelectedItems.Count = 0 Then
        ShowValidationMessage(GetMessageString("gMsgValueRequired"))
        lstShopInfo.ListItem.Focus()
        Return False
      End If

      If dtpFromDate.Value.Date > dtpToDate.Value.Date Then
        ShowValidationMessage(GetMessageString("gMsgToDateLessEqlFromDate"))
        dtpFromDate.Focus()
        Return False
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

#Region " Procedure For Generate Report"
  ''' <summary>
  ''' Stock-based expiry report. It gets closing stock as of today's server date for the selected
  ''' items, keeps only positive stock, and nets off each item's quantity from spGetUpperExpiryItem.
  ''' It then assigns the rest to purchase batches expiring between From and To, taking the highest
  ''' batch number first. It builds a DataTable shaped like EnumGridDetail and binds it.
  ''' </summary>
  Private Sub ShowResult()
    Try
      Dim strQuery As String
      Dim sbFilterDetail As New System.Text.StringBuilder
      blnDataLoaded = False
      ' The dialog's choice is read later through gstrSelectedAttribute. Clearing it when grouping
      ' is off stops attributes from an earlier run being merged and grouped again.
      If chkProductGroup.Checked Then
        '----- Show Attribute selection Form
        Dim objfrmAttributeSelection As New frmAttributeSelection
        objfrmAttributeSelection.ShowInTaskbar = False
        ApplyStyleSheet(objfrmAttributeSelection, Me.Name, "Form")
        objfrmAttributeSelection.ShowDialog()
        objfrmAttributeSelection.Dispose()
      Else
        gstrSelectedAttribute = ""
      End If
      ShowProgressBar("", Me)
      Application.DoEvents()

      ' Stock is taken up to the end of today's server date, not the report's To date. Apostrophes
      ' in the criteria are doubled because the criteria are passed inside a quoted string
      ' parameter.
      strQuery = "Exec sp_Stock @ToDate='" & Format(DAL.CBOCollectionDAL.GetServerDateTime.Date, "yyyy-MM-dd") & " 23:59:59',@ShopID=" & lstShopInfo.SelectedIDs & ",@strCriteria='" & ctrlProductSelection.WhereString.Replace("'", "''") & "'"
      Dim dtbStock As DataTable = objReportDal.GetDataTable(strQuery)
      Application.DoEvents()
      Application.DoEvents()
      dtbStock = GetFilterDataFromDataTable(dtbStock, "[ClosingStock] > 0", "").ToTable
      Application.DoEvents()
      Application.DoEvents()
      ' The cut-off is the end of the To date. The price end-date clause is stripped from the
      ' criteria, and "And " is put in front because the procedure appends the criteria to its own
      ' condition.
      strQuery = "Exec spGetUpperExpiryItem @ExpiryDate='" & Format(dtpToDate.Value.Date, "yyyy-MM-dd") & " 23:59:59',@ShopIDs='" & lstShopInfo.SelectedIDs & "',@ItemCriteria='And " & ctrlProductSelection.WhereString.Replace("'", "''").Replace("AND tblDefProductPrice.end_date Is Null", " ") & "'"
      Dim dtbUpper As DataTable = objReportDal.GetDataTable(strQuery)
      Application.DoEvents()
      Application.DoEvents()
      ' The third argument makes Product_Item_ID the primary key, which Rows.Find below needs.
      ' Adding the constraint throws if the procedure returns the same item twice.
      Dim unqConstraint As UniqueConstraint = New UniqueConstraint("Product_Item_ID", dtbUpper.Columns("Product_Item_ID"), True)
      dtbUpper.Constraints.Add(unqConstraint)
      For Each Activerow As DataRow In dtbStock.Rows
        If Activerow("ClosingStock") > 0 Then
          ' For example, a closing stock of 50 and a Qty of 20 here leave 30 to spread over the
          ' batches.
          Dim objRow As DataRow = dtbUpper.Rows.Find(Activerow("Product_Item_ID"))
          If objRow IsNot Nothing Then
            Activerow("ClosingStock") = Activerow("ClosingStock") - objRow("Qty")
          End If
        Else
          Activerow.Delete()
        End If
        Application.DoEvents()
        Application.DoEvents()
      Next
      ' Commits any deletions. The second filter then drops items whose stock fell to zero or
      ' below after the subtraction.
      dtbStock.AcceptChanges()
      dtbStock = GetFilterDataFromDataTable(dtbStock, "[ClosingStock] > 0", "").ToTable
      ' Output table. Its column order must match EnumGridDetail, with Product_Item_ID last so it
      ' can be dropped after the attribute merge.
      Dim dtbBatch As New DataTable
      Dim dcPBatchNo As New DataColumn("Product Code", GetType(String))
      Dim dcPItem As New DataColumn("Product Name", GetType(String))
      Dim dcPSize As New DataColumn("Size", GetType(String))
      Dim dcPColor As New DataColumn("Color", GetType(String))
      Dim dcBatchNo As New DataColumn("Batch No", GetType(String))
      Dim dcTransactionDate As New DataColumn("Transaction Date", GetType(String))
      Dim dcExpiryDate As New DataColumn("Expiry Date", GetType(DateTime))
      Dim dcQuantity As New DataColumn("Quantity", GetType(Double))
      Dim dcProductItemID As New DataColumn("Product_Item_ID", GetType(Integer))

      dtbBatch.Columns.Add(dcPBatchNo)
      dtbBatch.Columns.Add(dcPItem)
      dtbBatch.Columns.Add(dcPSize)
      dtbBatch.Columns.Add(dcPColor)
      dtbBatch.Columns.Add(dcBatchNo)
      dtbBatch.Columns.Add(dcTransactionDate)
      dtbBatch.Columns.Add(dcExpiryDate)
      dtbBatch.Columns.Add(dcQuantity)
      dtbBatch.Columns.Add(dcProductItemID)
      Dim dblQuantity As Double
      Dim drNew As DataRow
      For Each Activerow As DataRow In dtbStock.Rows
        Application.DoEvents()
        Application.DoEvents()
        If Activerow("ClosingStock") > 0 Then
          ' Uses shop_id = with the selected IDs, which relies on the shop list being limited to
          ' one selection on Load. Only Purchase batches whose expiry lies in the range count.
          Dim strQueryBatch As String = "SELECT    Batch_No,expiry_date,transaction_date,transfer_quantity Qty,batch_type,Product_Item_ID  FROM tblProductionInventory " & _
                                        " WHERE (batch_type = N'Purchase') " & _
                                        "AND (shop_id = " & lstShopInfo.SelectedIDs & ") And product_item_id=" & Activerow("product_Item_id") & _
                                        " And tblProductionInventory.expiry_date Between '" & Format(dtpFromDate.Value.Date, "yyyy-MM-dd") & "' And '" & Format(dtpToDate.Value.Date, "yyyy-MM-dd") & "' Order By Batch_No Desc"
          Dim dtbProdInvenotry As DataTable = objReportDal.GetDataTable(strQueryBatch)
          ' dblQuantity is the stock still to place. Items without matching batches produce no
          ' rows, and stock beyond the total of the batch quantities is not shown.
          dblQuantity = Activerow("ClosingStock")
          For Each objRow As DataRow In dtbProdInvenotry.Rows
            drNew = dtbBatch.NewRow
            drNew(dcPBatchNo.ColumnName) = Activerow("Product_Code")
            drNew(dcPItem.ColumnName) = Activerow("Item_Name")
            drNew(dcPSize.ColumnName) = Activerow("SizeName")
            drNew(dcPColor.ColumnName) = Activerow("ColorName")
            drNew(dcBatchNo.ColumnName) = objRow("Batch_No")
            drNew(dcTransactionDate.ColumnName) = objRow("transaction_date")
            drNew(dcExpiryDate.ColumnName) = objRow("expiry_date")
            ' A batch gets its full quantity while more stock remains than it holds; otherwise it
            ' takes what is left. Example: stock 30 with batches of 20 and 25 gives rows of 20 and
            ' 10.
            If dblQuantity > objRow("Qty") Then
              drNew(dcQuantity.ColumnName) = objRow("Qty")
              dblQuantity -= objRow("Qty")
            ElseIf dblQuantity <= objRow("Qty") Then
              drNew(dcQuantity.ColumnName) = dblQuantity
              dblQuantity = 0
            End If
            drNew(dcProductItemID.ColumnName) = Activerow("Product_Item_ID")
            dtbBatch.Rows.Add(drNew)
            Application.DoEvents()
            Application.DoEvents()
            ' Stops once the stock is placed, so older batches get no rows.
            If dblQuantity <= 0 Then Exit For
          Next
        End If
      Next
      Application.DoEvents()
      grdAllRecords.DataSource = Nothing
      If Len(gstrSelectedAttribute) > 0 Then
        Application.DoEvents()
        ' Attributes are merged by Product_Item_ID, so this has to run before that column is
        ' removed.
        dtbBatch = ModUtlGlobalFunctions.MergeProductAttribute(dtbBatch, "Product_Item_ID", gstrSelectedAttribute)
      End If
      dtbBatch.Columns.Remove("Product_Item_ID")
      Application.DoEvents()
      Application.DoEvents()
      grdAllRecords.DataSource = dtbBatch
      ' Rebuilds the grid columns from the new table, so the EnumGridDetail positions used in
      ' ApplyGridSettings line up with dtbBatch.
      grdAllRecords.RetrieveStructure()
      If grdAllRecords.RecordCount > 0 Then
        blnDataLoaded = True
        TabCategoryWiseSalesReport.SelectTab(TabPgResult)
        Me.Cursor = Cursors.Default
        Application.DoEvents()
        Application.DoEvents()
        ApplyGridSettings("")
        EndProgressBar(Me)
        ' The checkbox is reset from configuration and its handler is called directly, because
        ' setting Checked to its current value raises no CheckedChanged event.
        chkProductDetail.Checked = CType(GetSystemConfigurationValue("Product_Detail"), Boolean)
        chkProductDetail_CheckedChanged(chkProductDetail, Nothing)
      Else
        EndProgressBar(Me)
        ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
        Me.Cursor = Cursors.Default
        Exit Sub
      End If
    Catch ex As Exception
      EndProgressBar(Me)
      Throw ex
    End Try
  End Sub
  ''' <summary>
  ''' By GRN report. It lists each production inventory row with an expiry date in the range for the
  ''' selected shops and products, with no netting against stock. Its column aliases match the names
  ''' and order used by ShowResult, so the same grid settings apply.
  ''' </summary>
  Private Sub procShowResult()
    Try
      Dim dtbReport As DataTable
      Dim strQuery As New StringBuilder

      If chkProductGroup.Checked Then
        '----- Show Attribute selection Form
        Dim objfrmAttributeSelection As New frmAttributeSelection
        objfrmAttributeSelection.ShowInTaskbar = False
        ApplyStyleSheet(objfrmAttributeSelection, Me.Name, "Form")
        objfrmAttributeSelection.ShowDialog()
        objfrmAttributeSelection.Dispose()
      Else
        gstrSelectedAttribute = ""
      End If

      Me.Cursor = Cursors.WaitCursor
      ShowProgressBar("", Me)
      Application.DoEvents()
      Application.DoEvents()

      strQuery.AppendLine("SELECT tblDefProducts.Product_number AS [Product Code],tblDefProducts.item_name AS [Product Name],tblDefSizes.field_name AS Size,tblDefCombinitions.field_name AS Color,tblProductionInventory.Batch_No [Batch No],")
      strQuery.AppendLine("Transaction_Date [Transaction Date],tblProductionInventory.expiry_date [Expiry Date],tblProductionInventory.transfer_quantity [Quantity],tblProductionInventory.Product_Item_ID FROM  tblDefProducts INNER JOIN tblDefLineItems ")
      strQuery.AppendLine("ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id ")
      Application.DoEvents()
      Application.DoEvents()
      strQuery.AppendLine("INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id ")
      strQuery.AppendLine("INNER JOIN tblProductionInventory ON tblProductItem.Product_Item_ID = tblProductionInventory.Product_Item_ID INNER JOIN ")
      strQuery.AppendLine("dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id ")
      Application.DoEvents()
      Application.DoEvents()
      ' The criteria from the product selection are appended after "And", so they must form a
      ' complete condition. Rows with no expiry date are excluded.
      strQuery.AppendLine("WHERE Not tblProductionInventory.Expiry_date IS NULL And tblProductionInventory.shop_id IN (" & lstShopInfo.SelectedIDs & ") And " & ctrlProductSelection.WhereString)
      ' Both bounds are passed as dates with no time part.
      strQuery.AppendLine("" & " AND (tblProductionInventory.expiry_date Between CONVERT(DATETIME, '" & Format(dtpFromDate.Value.Date, "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(dtpToDate.Value.Date, "yyyy-MM-dd") & "', 102))")
      ' Rows come out grouped by batch, then by product, size and color in their defined sort
      ' order.
      strQuery.AppendLine("Order By tblProductionInventory.Batch_No,tblDefProducts.Product_number,tblDefSizes.sort_order, tblDefSizes.field_code, tblDefCombinitions.sort_order,tblDefCombinitions.field_code")
      Application.DoEvents()
      Application.DoEvents()

      grdAllRecords.DataSource = Nothing

      Dim objDalReports As New DALReports
      dtbReport = objDalReports.GetDataTable(strQuery.ToString)
      Application.DoEvents()
      Application.DoEvents()
      If Len(gstrSelectedAttribute) > 0 Then
        Application.DoEvents()
        Application.DoEvents()
        dtbReport = ModUtlGlobalFunctions.MergeProductAttribute(dtbReport, "Product_Item_ID", gstrSelectedAttribute)
      End If
      ' Removed after the merge for the same reason as in ShowResult, leaving the columns in
      ' EnumGridDetail order.
      dtbReport.Columns.Remove("Product_Item_ID")
      Application.DoEvents()
      Application.DoEvents()
      grdAllRecords.DataSource = dtbReport
      grdAllRecords.RetrieveStructure()
      If grdAllRecords.RecordCount > 0 Then
        TabCategoryWiseSalesReport.SelectTab(TabPgResult)
        Me.Cursor = Cursors.Default
        Application.DoEvents()
        Application.DoEvents()
        ApplyGridSettings("")
        EndProgressBar(Me)
        chkProductDetail.Checked = CType(GetSystemConfigurationValue("Product_Detail"), Boolean)
        chkProductDetail_CheckedChanged(chkProductDetail, Nothing)
      Else
        EndProgressBar(Me)
        ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
        Me.Cursor = Cursors.Default
        Exit Sub
      End If
    Catch ex As Exception
      EndProgressBar(Me)
      Me.Cursor = Cursors.Default
      Throw ex
    End Try
  End Sub


#End Region

#Region "Form Handler"
  ''' <summary>
  ''' Order matters here. The security list is loaded first because ApplySecurity, called last,
  ''' reads it. The shop list is set to single selection, which matches the shop_id = filter in
  ''' ShowResult. The report template gets the form, shop list and product control before
  ''' ConfigureControl.
  ''' </summary>
  Private Sub frmSalePersonWiseSalesReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    Try
      mobjControlList = GetFormSecurityControls(Me.Name)
      lstShopInfo.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One
      lstShopInfo.ShowInverse = False
      lstShopInfo.ShowSelectall = False
      ctrlProductSelection.ConfigureControl()
      lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
      lstShopInfo.ConfigureControl()
      lstShopInfo.ShowMagnifierButton = True
      lstShopInfo.ShowResetAllButton = True
      UiCtrlReportTemplate.Form = Me
      UiCtrlReportTemplate.ShopList = lstShopInfo
      UiCtrlReportTemplate.Control = ctrlProductSelection
      UiCtrlReportTemplate.ConfigureControl()
      SetConfigurationBaseSetting()
      ApplySecurity(EnumDataMode.Blank, "")
    Catch ex As Exception
      ShowErrorMessage(ex.Message)
    End Try
  End Sub
  Private Sub frmSalePersonWiseSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    Try
      ' Passes False to SetShopComboOnMDI each time the form becomes active.
      SetShopComboOnMDI(False)
    Catch ex As Exception
      ShowErrorMessage(ex.Message)
    End Try
  End Sub
  ''' <summary>
  ''' Save, Update, Delete, New, Cancel and Exit all share this handler and simply close the form.
  ''' </summary>
  Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click, btnDelete.Click, btnExit.Click, btnNew.Click, btnSave.Click, btnUpdate.Click
    Me.Close()
  End Sub
  Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnLast.Click, btnNext.Click, btnPrevious.Click
  End Sub
  Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    Try
      ' In VB the comparison binds tighter than And, so this reads as Ctrl held and the key X.
      If e.Control And e.KeyCode = Keys.X Then
        If btnExit.Enabled Then Me.Close()
      End If
    Catch ex As Exception
      ShowErrorMessage(ex.Message)
    End Try
  End Sub
  Private Sub frmSalePersonWiseSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
  End Sub
  ''' <summary>
  ''' IsValidate must pass before either report runs. Both report procedures rethrow errors, so
  ''' their failures are shown here as messages.
  ''' </summary>
  Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
    Try
      If IsValidate(EnumDataMode.Blank, "") = False Then Exit Sub
      If chkByGRN.Checked Then
        Call procShowResult()
        Exit Sub
      End If
      ShowResult()
    Catch ex As Exception
      ShowErrorMessage(ex.Message)
    End Try
  End Sub
  Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
    Try

    Catch ex As Exception
      ShowErrorMessage(ex.Message)
    End Try
  End Sub
  Private Sub chkProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
    Try
      ' Shows or hides the same columns by position as ApplyGridSettings, and applies the same
      ' product_code_only rule to Size and Color.
      grdAllRecords.RootTable.Columns(EnumGridDetail.Name).Visible = chkProductDetail.Checked
      If GetSystemConfigurationValue("product_code_only") = "False" Then
        grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = chkProductDetail.Checked
        grdAllRecords.RootTable.Columns(EnumGridDetail.Color).Visible = chkProductDetail.Checked
      Else
        grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = False
        grdAllRecords.RootTable.Columns(EnumGridDetail.Color).Visible = False
      End If
    Catch ex As Exception
      ShowErrorMessage(ex.Message)
    End Try
  End Sub
  Private Sub UiCtrlReportTemplate_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate.SelectIndexChange
    Try
      ' Index 0 uses the configured default. Other templates look up a saved row keyed by the
      ' checkbox name, which needs a primary key on tbl. If no row exists, Find returns Nothing
      ' and the resulting error is shown as a message.
      If UiCtrlReportTemplate.cmbTemplate.SelectedIndex = 0 Then
        chkProductDetail.Checked = CType(IIf(Convert.ToBoolean(GetSystemConfigurationValue("Product_Detail")) = True, True, False), Boolean)
      Else
        chkProductDetail.Checked = CType(tbl.Rows.Find(chkProductDetail.Name)("Key_Values"), Boolean)
      End If
    Catch ex As Exception
      ShowErrorMessage(ex.Message)
    End Try
  End Sub
#End Region
End Class
