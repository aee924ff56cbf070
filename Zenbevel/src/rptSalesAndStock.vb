Imports DAL
Imports Utility
Imports Utility.Utility
Imports System.Text
Imports Janus.Windows.GridEX

Public Class rptSalesAndStock
    Implements IGeneral

#Region "Class Variables"

    ''' <summary>
    ''' Security list for this form, read once in Load from GetFormSecurityControls. ApplySecurity
    ''' looks up the "btnExport" and "btnPrint" keys in it, and a missing key leaves that grid-bar
    ''' button disabled. It must be filled before ApplySecurity runs, which is why Load reads it
    ''' first.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection
    ''' <summary>
    ''' Query text used by the summary button. ShowResult declares its own local strQry, which hides
    ''' this field inside that method, so the two never share text.
    ''' </summary>
    Private strQry As String = String.Empty
    ''' <summary>
    ''' Holds the IDs that the shop list's selection event reports when only some shops are
    ''' selected. It is empty when every shop is selected. The report queries read
    ''' lstShopInfo.SelectedIDs directly rather than this field.
    ''' </summary>
    Private strShopIDs As String = String.Empty
    Private strSalePersonIDs As String = String.Empty
    ''' <summary>
    ''' False after a detailed report and True after the shop summary. While it is True, the
    ''' product-detail and column-toggle handlers return without touching the grid. Those handlers
    ''' index per-shop columns by position, and the summary grid has none of those columns.
    ''' </summary>
    Private blnReportType As Boolean
    ''' <summary>
    ''' Column count of the detailed result, captured just before MergeProductAttribute runs.
    ''' ApplyGridSettings and the width handlers use it as the end of the numeric column range, so
    ''' any columns the merge adds fall outside that range. It stays 0 until the first detailed
    ''' report is built.
    ''' </summary>
    Private intColCount As Integer
    Private intFirst As Integer = 0
    Private Enum EnumGridDetail
        Shop
        SalesPerson
        SaleDate
        Invoice
        ProductCode
        ProductName
        Size
        Colour
        Quantity
        Sales
        Discount
        CustDiscount
        MktDiscount
        AdjDiscount
        NetSales
    End Enum
    ''' <summary>
    ''' ShowResult clears this flag and btnSummary_Click sets it. When it is True, ApplyGridSettings
    ''' applies quantity formatting to the fixed columns 3 to 6. When it is False, ApplyGridSettings
    ''' uses the alternating quantity and amount formatting.
    ''' </summary>
    Dim blnSummary As Boolean = False 'track the summary generation
    ''' <summary>
    ''' State of the grid-format dialog. It holds how many top rows to pick, the colour chosen and a
    ''' format style built from that colour. btnGridFormat_Click refills these each time a format is
    ''' applied.
    ''' </summary>
    Dim TopValues_Sorting As Integer
    Dim Color_Sorting As Color
    Dim objFormatStyle As GridEXFormatStyle
    ''' <summary>
    ''' Index of the grid column that was current when the grid-format dialog was last applied.
    ''' </summary>
    Dim SelectedColumn As Integer = 0
    ''' <summary>
    ''' Comma-separated Product_item_id values of the rows picked by the last grid-format run, for
    ''' example "12,7,30". ShowResult resets it to empty for each new report. btnSummary_Click has a
    ''' local variable of the same name, which leaves this field untouched.
    ''' </summary>
    Dim RowIndex As String = ""
#End Region

#Region "Private Pocedures"

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        'No Images Required
    End Sub

    ''' <summary>
    ''' Sets up the shop list as a shop-search list with magnifier and reset-all buttons, then hands
    ''' it to ProEnableShops. Load runs this before SetConfigurationBaseSetting, which selects the
    ''' list's first item and so needs the list configured first. Exceptions go back to Load, which
    ''' shows them.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.ShowResetAllButton = True
            lstShopInfo.ConfigureControl()
            ProEnableShops(Me.lstShopInfo)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        'DO NOTHING
    End Sub

    ''' <summary>
    ''' Styles the detailed grid after ShowResult binds it, using hard-coded column positions. Under
    ''' Don't Sum, columns 0 to 5 are Code, Item Name, Comb, Size, Price and Product_Item_ID. Under
    ''' Product No., columns 0 to 2 are Code, Item Name and Product_Item_ID. Under Color and Size,
    ''' the key column sits at 0 and Product_Item_ID at 1. Per-shop columns follow, then the total
    ''' columns. Errors are shown, not rethrown.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            Dim i, intNoOfColumns, intCount, TotalColumns As Integer
            grdAllRecords.RootTable.HeaderLines = 2
            ' One more than the number of trailing total columns: two sales totals, plus two stock
            ' totals with closing stock. So intColCount minus this value is the index of the last
            ' per-shop column, which bounds the shading loop below.
            If chkClosing.Checked = True Then
                intNoOfColumns = 5
            Else
                intNoOfColumns = 3
            End If

            ' Start of the range that gets a Sum footer and right alignment: column 5 under Don't
            ' Sum, column 2 for the other view options. The range runs to intColCount - 1, the
            ' last total column counted before the attribute merge.
            If cmbViewOption.SelectedItem.ToString = "Don't Sum" Then
                intCount = 5
            Else
                intCount = 2
            End If


            If cmbViewOption.SelectedItem.ToString = "Don't Sum" Then
                grdAllRecords.RootTable.Columns("Price").FormatString = "n"
            End If
            For i = intCount To intColCount - 1
                grdAllRecords.RootTable.Columns(i).AggregateFunction = AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(i).TextAlignment = TextAlignment.Far
            Next
            ' Hides the Product_Item_ID column, whose position depends on the view option. It is
            ' column 5 under Don't Sum, column 2 under Product No., and column 1 under Color and
            ' Size.
            If cmbViewOption.SelectedItem.ToString = "Don't Sum" Then
                grdAllRecords.RootTable.Columns(5).Visible = False
            ElseIf cmbViewOption.SelectedItem.ToString = "Product No." Then
                grdAllRecords.RootTable.Columns(2).Visible = False
            Else
                grdAllRecords.RootTable.Columns(1).Visible = False

            End If
            ' Clears the footer formats over the summed range so the totals start unformatted. The
            ' format loops further down set them again, choosing quantity or amount rounding per
            ' column.
            For i = intCount To intColCount - 1
                grdAllRecords.RootTable.Columns(i).TotalFormatString = ""
            Next
            ' With product_code_only set under Don't Sum, the Item Name column is shown or hidden
            ' to match the product-detail checkbox.
            If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" And cmbViewOption.SelectedItem.ToString = "Don't Sum" Then
                grdAllRecords.RootTable.Columns(1).Visible = chkPrdDetail.Checked
            End If


            If chkClosing.Checked = True Then
                TotalColumns = 4
            Else
                TotalColumns = 2
            End If
            ' Shades alternate shop blocks dark grey. Without closing stock, each pass colours two
            ' adjacent columns and adds 2 more to i, so together with the loop's own step i moves
            ' by 4. With closing stock, each pass colours four columns and adds 4, so i moves by
            ' 8. Example, Don't Sum without closing: intCount + 1 is 6, so columns 6 and 7 are
            ' shaded, then 10 and 11, leaving 8 and 9 plain. The bound is checked only at the top
            ' of each pass.
            For i = intCount + 1 To intColCount - intNoOfColumns
                If chkClosing.Checked = False Then
                    grdAllRecords.RootTable.Columns(i).CellStyle.BackColor = Color.DarkGray

                    i = i + 1
                    grdAllRecords.RootTable.Columns(i).CellStyle.BackColor = Color.DarkGray

                    i = i + 2
                Else
                    grdAllRecords.RootTable.Columns(i).CellStyle.BackColor = Color.DarkGray

                    i = i + 1
                    grdAllRecords.RootTable.Columns(i).CellStyle.BackColor = Color.DarkGray

                    i = i + 1
                    grdAllRecords.RootTable.Columns(i).CellStyle.BackColor = Color.DarkGray

                    i = i + 1
                    grdAllRecords.RootTable.Columns(i).CellStyle.BackColor = Color.DarkGray

                    i = i + 4
                End If

            Next

            ' Rows may be deleted from the grid. When there are any records, the first row becomes
            ' current so the grid opens at the top.
            grdAllRecords.AllowDelete = InheritableBoolean.True
            If grdAllRecords.RecordCount > 0 Then
                grdAllRecords.Row = 0
            End If
            ' Under Don't Sum, the item detail columns follow the product-detail checkbox. With
            ' product_code_only set, Comb and Size stay hidden whatever the box says, and Code
            ' then holds only the product number.
            If cmbViewOption.SelectedItem.ToString = "Don't Sum" Then

                If GetSystemConfigurationValue("Product_code_only").ToUpper = "TRUE" Then
                    grdAllRecords.RootTable.Columns(2).Visible = False
                    grdAllRecords.RootTable.Columns(3).Visible = False


                Else
                    'Show Product_Item 
                    grdAllRecords.RootTable.Columns(1).Visible = chkPrdDetail.Checked
                    grdAllRecords.RootTable.Columns(2).Visible = chkPrdDetail.Checked
                    grdAllRecords.RootTable.Columns(3).Visible = chkPrdDetail.Checked
                End If


            End If
            ' gstrSelectedAttribute is a comma-separated list of grid column names, and ShowResult
            ' clears it when grouping is off. Each name becomes a grid group with an empty prefix,
            ' added in list order, and that column is hidden while grouped. Existing groups are
            ' cleared in both branches, so groups from an earlier report do not carry over.
            If Len(gstrSelectedAttribute) > 0 Then
                grdAllRecords.RootTable.Groups.Clear()
                Dim x() As String = gstrSelectedAttribute.Split(","c)
                Dim y As Integer

                For y = 0 To x.Length - 1
                    Dim grpCode As GridEXGroup = New GridEXGroup(grdAllRecords.RootTable.Columns(x(y).ToString))
                    grpCode.GroupPrefix = String.Empty
                    grdAllRecords.RootTable.Groups.Add(grpCode)
                    grdAllRecords.RootTable.Columns(x(y).ToString).HideWhenGrouped = InheritableBoolean.True
                Next


            Else
                grdAllRecords.RootTable.Groups.Clear()
            End If
            If cmbViewOption.SelectedItem.ToString = "Don't Sum" Then
                intCount = 6
            Else
                intCount = 2
            End If

            ' From here on, intCount is the first per-shop column, one past Product_Item_ID, for
            ' every view option. This replaces the fixed values chosen just above.
            intCount = grdAllRecords.RootTable.Columns("Product_Item_ID").Index + 1
            ' The pattern depends on gintQtyRound. A value of 0 gives "###,###,##0", so 1234.6
            ' shows as 1,235. A value of 2 gives "###,###,##0.00", so the same number shows as
            ' 1,234.60. The same pattern is used for the cell and for the footer total.
            If blnSummary = True Then
                'Set Pattern for Values    
                grdAllRecords.RootTable.Columns(6).FormatString = CStr(IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound)))
                grdAllRecords.RootTable.Columns(6).TotalFormatString = CStr(IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound)))
                grdAllRecords.RootTable.Columns(5).FormatString = CStr(IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound)))
                grdAllRecords.RootTable.Columns(5).TotalFormatString = CStr(IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound)))
                grdAllRecords.RootTable.Columns(4).FormatString = CStr(IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound)))
                grdAllRecords.RootTable.Columns(4).TotalFormatString = CStr(IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound)))
                grdAllRecords.RootTable.Columns(3).FormatString = CStr(IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound)))
                grdAllRecords.RootTable.Columns(3).TotalFormatString = CStr(IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound)))
                
                grdAllRecords.RootTable.Columns(6).TextAlignment = TextAlignment.Far
                grdAllRecords.RootTable.Columns(4).TextAlignment = TextAlignment.Far
                grdAllRecords.RootTable.Columns(5).TextAlignment = TextAlignment.Far
                grdAllRecords.RootTable.Columns(3).TextAlignment = TextAlignment.Far

            Else
                ' Per-shop and total columns alternate between quantity and amount: Qty then Val,
                ' ST Qty then ST Val with closing stock, then the total pairs. So even offsets
                ' from intCount get quantity rounding and odd offsets get amount rounding.
                ' Example, Don't Sum with intCount 6: columns 6, 8 and 10 are quantities and 7, 9
                ' and 11 are amounts. Nothing is formatted if the grid has fewer columns than
                ' intColCount.
                If grdAllRecords.RootTable.Columns.Count >= intColCount Then
                    For i = intCount + 1 To intColCount - 1 Step 2
                        grdAllRecords.RootTable.Columns(i).FormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                        grdAllRecords.RootTable.Columns(i).TotalFormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                    Next
                End If

                If grdAllRecords.RootTable.Columns.Count >= intColCount Then
                    For i = intCount To intColCount - 1 Step 2
                        grdAllRecords.RootTable.Columns(i).FormatString = CStr(IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound)))
                        grdAllRecords.RootTable.Columns(i).TotalFormatString = CStr(IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound)))
                    Next
                End If
                ' Price is kept only under Don't Sum, so only then is it given the amount rounding
                ' pattern.
                If grdAllRecords.RootTable.Columns.Count >= intColCount AndAlso cmbViewOption.SelectedItem.ToString = "Don't Sum" Then
                    grdAllRecords.RootTable.Columns("Price").FormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                End If
            End If

            ' Captions come from ApplyGridCaptions after the formats are set. Product_item_id then
            ' gets an empty format string, which leaves the ID in default formatting.
            ApplyGridCaptions(Me.Name, Me.grdAllRecords.Name, Me.grdAllRecords, "")
            grdAllRecords.RootTable.Columns("Product_item_id").FormatString = ""


            ' The total columns always get a Sum footer and their own colour: yellow-green for
            ' sales and yellow for stock. The stock pair exists only when closing stock was
            ' requested, which is why it is touched only inside the check.
            grdAllRecords.RootTable.Columns("Total Sales Value").AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns("Total Sales Qty").AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns("Total Sales Value").CellStyle.BackColor = Color.YellowGreen
            grdAllRecords.RootTable.Columns("Total Sales Qty").CellStyle.BackColor = Color.YellowGreen
            If chkClosing.Checked Then
                grdAllRecords.RootTable.Columns("Total Stock Value").AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdAllRecords.RootTable.Columns("Total Stock Qty").AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdAllRecords.RootTable.Columns("Total Stock Value").CellStyle.BackColor = Color.Yellow
                grdAllRecords.RootTable.Columns("Total Stock Qty").CellStyle.BackColor = Color.Yellow
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Applies system configuration settings. When Product_Detail equals "1", the shop group is
    ''' hidden; in both cases the first shop in the list is selected. The Size and Color view
    ''' options are added only when product_code_only is not TRUE. Each call appends those two items
    ''' again, and Load calls it once.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            'Setting based on configuration
            If GetSystemConfigurationValue("Product_Detail") = "1" Then
                grpShopInfo.Visible = False
                Me.lstShopInfo.ListItem.SelectedIndex = 0

            Else
                grpShopInfo.Visible = True
                Me.lstShopInfo.ListItem.SelectedIndex = 0

            End If
            If GetSystemConfigurationValue("product_code_only").ToUpper <> "TRUE" Then
                cmbViewOption.Items.Add("Size")
                cmbViewOption.Items.Add("Color")
            End If
            cmbViewOption.SelectedIndex = 0
            cmbView.SelectedIndex = 0

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' New and View disable the four record-navigation buttons, and Save enables them. Any other
    ''' mode leaves the buttons as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.[New] Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            ElseIf mode = EnumDataMode.Save Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True

            ElseIf mode = EnumDataMode.View Then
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
        'Do Nothing
    End Sub

    ''' <summary>
    ''' Puts the form into view mode: every record-editing button is disabled and navigation is off,
    ''' while the grid stays enabled. Export and print are disabled unless the form's security list
    ''' has an entry with that button's name, so mobjControlList must be loaded first.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.View)

            grdAllRecords.Enabled = True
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

    ''' <summary>
    ''' Shared check for ShowResult and the summary button. At least one line item and at least one
    ''' shop must be selected, and the from date may not be later than the to date. The first
    ''' failing check shows its message, focuses the offending control and returns False. Equal
    ''' dates pass.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If Me.ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                ctrlProductSelection.lstLineItems.ListItem.Focus()
                Return False
            End If
            If Me.lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstShopInfo.ListItem.Focus()
                Return False
            End If
            If dtpFromDate.Value > dtpToDate.Value Then
                ShowErrorMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFromDate.Focus()
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        'Do Nothing
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        'Do Nothing
    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        'Do Nothing
    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        'Do Nothing
    End Function

    ''' <summary>
    ''' Builds the one-row-per-shop table that the summary grid shows, from the shops selected in
    ''' the list. Each row takes Shop ID, Shop, and the list row's first column as ShopCode.
    ''' ShopCode is made the primary key, so two selected rows with the same code raise a constraint
    ''' error on Add. Rows keep the list's selection order.
    ''' </summary>
    Private Function CreateShops() As DataTable
        Dim objrow As DataRow
        Dim dtblshops As DataTable
        Dim Uni_ID As UniqueConstraint
        Dim objcolName, objcolID, objcolnameShopCode As DataColumn
        dtblshops = New DataTable
        If dtblshops.Columns.Count <= 0 Then
            objcolID = New DataColumn("ShopID", GetType(System.Int32))
            dtblshops.Columns.Add(objcolID)

            objcolnameShopCode = New DataColumn("ShopCode", GetType(System.String))
            dtblshops.Columns.Add(objcolnameShopCode)

            objcolName = New DataColumn("ShopName", GetType(System.String))
            dtblshops.Columns.Add(objcolName)

        End If

        Uni_ID = New UniqueConstraint("ShopCode", dtblshops.Columns("ShopCode"), True)
        dtblshops.Constraints.Add(Uni_ID)
        For Each dr As Object In Me.lstShopInfo.ListItem.SelectedItems
            objrow = dtblshops.NewRow()
            With CType(dr, DataRowView)
                objrow("ShopID") = .Item("Shop ID")
                objrow("ShopName") = .Item("Shop")
                objrow("ShopCode") = .Item(0)
            End With
            dtblshops.Rows.Add(objrow)
        Next
        Return dtblshops
    End Function

    ''' <summary>
    ''' Builds the detailed report in stages. A query returns one row per product item, price and
    ''' shop, with sales for the date range. The rows of each item are then folded into one row with
    ''' a Qty and Val column per shop, plus stock columns with closing stock. Helper columns are
    ''' dropped, rows are summed by the view option and filtered by the empty-row option, then the
    ''' table is bound and styled. Errors restore the cursor and are rethrown to the button handler.
    ''' </summary>
    Private Sub ShowResult()
        Try
            RowIndex = ""
            blnSummary = False
            Dim sb As New System.Text.StringBuilder
            Dim strQry As String = ""
            Dim objDAL As New DALReports

            If IsValidate() = False Then Exit Sub
            Cursor = Cursors.WaitCursor
            Dim i As Integer
            Dim objcolQty, objcolVal, objcolqty_Closing, objcolVal_Closing As DataColumn
            Dim objdt As New DataTable
            Dim objds As DataSet
            Dim dtblClosingStock As DataTable
            Dim dtblTransitStock As New DataTable
            Dim SalesTray_ClosingOption As String
            ' Resets the width boxes and column-toggle checkboxes for the new grid. The closing
            ' toggles follow chkClosing and are disabled without it. Changing these Checked values
            ' raises their CheckedChanged handlers, which act on whatever grid is still bound at
            ' this point.
            txtQtyWidth.Text = ""
            txtValueWidth.Text = ""
            chkSalesQty.Checked = True
            chkSalesValue.Checked = True
            chkClosingQty.Checked = chkClosing.Checked
            chkClosingValue.Checked = chkClosing.Checked
            chkClosingQty.Enabled = chkClosing.Checked
            chkClosingValue.Enabled = chkClosing.Checked
            ' With product grouping on, the attribute dialog runs modally before the query.
            ' Otherwise the global attribute list is cleared, so ApplyGridSettings adds no groups
            ' and MergeProductAttribute is not called.
            If chkProductGroup.Checked Then
                Dim frmattribuite As New frmAttributeSelection
                frmattribuite.ShowInTaskbar = False
                ApplyStyleSheet(frmattribuite, Me.Name, "Form")
                frmattribuite.ShowDialog()
                frmattribuite.Dispose()
            Else
                gstrSelectedAttribute = ""
            End If

            ' The many Application.DoEvents calls in this method let the window repaint and handle
            ' pending input while the long build runs on the UI thread.
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            strQry = "SELECT     TOP 100 PERCENT  Product_number AS Code, item_name [Item Name],Comb, [Size],  Sum(Sales) as Sales, sum(SaleValue) as SaleValue, Price, Shop_Name, Shop_ID, Product_Item_ID  "
            Application.DoEvents()
            strQry = strQry & " FROM  (SELECT       dbo.tblDefProducts.Product_number, dbo.tblDefProducts.item_name,    dbo.tblDefSizes.field_name AS Size, dbo.tblDefCombinitions.field_name AS Comb, dbo.tblDefProducts.item_name AS [Product Name],     ISNULL(S.Sales, 0) AS Sales, S.SaleValue, S.Shop_ID, S.Shop_Name,tblDefProductPrice.Product_Price as Price,tblProductItem.Product_Item_ID   FROM         dbo.tblDefProducts INNER JOIN   dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID INNER JOIN   dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id INNER JOIN   dbo.tblDefLineItems ON dbo.tblDefProducts.line_item_id = dbo.tblDefLineItems.line_item_id INNER JOIN   dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_id = dbo.tblDefCombinitions.combinition_id INNER JOIN  dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id  left outer JOIN  (SELECT Shop_ID,    shop_name, Product_Item_ID, (ISNULL(SalesQty, 0)) AS Sales, (ISNULL(SalesAmount, 0)) - ((Discount) +   (Mem_Discount) + (mark_discount) - (adjustment_amount) "
            strQry = strQry & " * product_price "
            Application.DoEvents()
            strQry = strQry & ") AS SaleValue  FROM         (SELECT tblDefShops.Shop_ID, '(' + tblDefShops.shop_code + ')   ' + tblDefShops.Shop_Name as Shop_Name, dbo.tblSalesLineItems.Product_Item_ID, ISNULL(dbo.tblSalesLineItems.qty, 0) AS SalesQty,   dbo.tblSalesLineItems.qty * dbo.tblSalesLineItems.Unit_price AS SalesAmount, ISNULL(dbo.tblSalesLineItems.product_discount_amount, 0)   * ISNULL(dbo.tblSalesLineItems.qty, 0) AS Discount, ISNULL(dbo.tblSalesLineItems.mem_discount_amount, 0)   * ISNULL(dbo.tblSalesLineItems.qty, 0) AS Mem_Discount, ISNULL(dbo.tblSalesLineItems.product_mkt_Discount, 0) AS mark_discount,   ISNULL(dbo.tblSalesLineItems.product_adj_Discount, 0) AS adjustment_amount "
            Application.DoEvents()
            Application.DoEvents()
            strQry = strQry & ", dbo.tblDefProductPrice.product_price"
            strQry = strQry & " FROM          dbo.tblSales INNER JOIN dbo.tblSalesLineItems ON dbo.tblSales.sale_id = dbo.tblSalesLineItems.sale_id AND  " _
                           & " dbo.tblSales.shop_id = dbo.tblSalesLineItems.shop_id INNER JOIN " _
                           & " dbo.tblProductItem ON dbo.tblSalesLineItems.Product_Item_ID = dbo.tblProductItem.Product_Item_ID INNER JOIN " _
                           & " dbo.tblDefProducts ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID INNER JOIN " _
                           & " dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id inner join tbldefshops on tblsales.shop_id = tbldefshops.shop_id " _
                           & " WHERE      (LEFT(CONVERT(varchar, dbo.tblSales.sale_date, 120), 10) between '" & Me.dtpFromDate.Value.ToString("yyyy-MM-dd") & "' AND '" & Me.dtpToDate.Value.ToString("yyyy-MM-dd") & "') " & " " & IIf(lstShopInfo.SelectedIDs = "", "", " " & " AND tblSales.shop_id IN (" & Me.lstShopInfo.SelectedIDs & ") ")


            strQry = strQry & " And (dbo.tblDefProducts.line_item_id IN (" & ctrlProductSelection.BasicLineItemIDs & ")) AND (dbo.tblDefProductPrice.end_date IS NULL)) ProductSales) S ON   " & " dbo.tblProductItem.Product_Item_ID = S.Product_Item_ID "

            ' Code is the product number alone when product_code_only is TRUE or the view is
            ' Product No. Otherwise it joins number, size code and colour code with hyphens. Rows
            ' are matched to an item later by Code, Comb and Size together, so this choice changes
            ' the label rather than the matching.
            If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Or cmbViewOption.SelectedItem.ToString = "Product No." Then
                strQry = "SELECT  Product_number AS Code, "
            Else
                strQry = "Select Product_number + '-' + [Size] + '-' + Comb AS Code, "
            End If

            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()

            ' Each sale line's value is qty times unit price, minus (per-unit product discount
            ' times qty, plus per-unit member discount times qty, plus market discount, minus
            ' adjustment). Example: qty 2 at 100, product discount 5, member discount 3, market
            ' discount 10 and adjustment 4 give 200 - (10 + 6 + 10 - 4) = 178. The shop filter is
            ' added only when the shop list reports selected IDs. Sale dates are compared as
            ' yyyy-MM-dd text, so both end dates count as whole days.
            strQry = strQry & "  item_name [Item Name], Comb,   [Size], " _
                         & " (sum(Sales)  ) as Sales,  (sum(SaleValue)) as SaleValue, Price, Shop_Name, Shop_ID, Product_Item_ID  " _
                         & " FROM  (SELECT       dbo.tblDefProducts.Product_number, dbo.tblDefProducts.item_name,   " _
                         & " dbo.tblDefSizes.field_code AS Size, dbo.tblDefCombinitions.field_code AS Comb, dbo.tblDefProducts.item_name AS [Product Name],    " _
                         & " ISNULL(S.Sales, 0) AS Sales, S.SaleValue, S.Shop_ID, S.Shop_Code as Shop_Name,tblDefProductPrice.Product_Price as Price,tblProductItem.Product_Item_ID  " _
                         & " FROM         dbo.tblDefProducts INNER JOIN   dbo.tblProductItem ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID INNER JOIN  " _
                         & " dbo.tblDefSizes ON dbo.tblProductItem.Size_ID = dbo.tblDefSizes.size_id INNER JOIN  " _
                         & " dbo.tblDefLineItems ON dbo.tblDefProducts.line_item_id = dbo.tblDefLineItems.line_item_id INNER JOIN  " _
                         & " dbo.tblDefCombinitions ON dbo.tblProductItem.Combinition_id = dbo.tblDefCombinitions.combinition_id INNER JOIN " _
                         & " dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id " _
                         & " left outer JOIN  (SELECT Shop_code, Shop_ID,    shop_name, Product_Item_ID, (ISNULL(SalesQty, 0)) AS Sales, (ISNULL(SalesAmount, 0)) - ((Discount) + " _
                         & " (Mem_Discount) + (mark_discount) - (adjustment_amount)) AS SaleValue " _
                         & " FROM         (SELECT tblDefShops.Shop_ID, '[' + tblDefShops.shop_code + ']   ' + tblDefShops.Shop_Name as Shop_Name,tblDefShops.shop_code, dbo.tblSalesLineItems.Product_Item_ID, ISNULL(dbo.tblSalesLineItems.qty, 0) AS SalesQty,  " _
                         & " dbo.tblSalesLineItems.qty * dbo.tblSalesLineItems.Unit_price AS SalesAmount, ISNULL(dbo.tblSalesLineItems.product_discount_amount, 0)  " _
                         & " * ISNULL(dbo.tblSalesLineItems.qty, 0) AS Discount, ISNULL(dbo.tblSalesLineItems.mem_discount_amount, 0)  " _
                         & " * ISNULL(dbo.tblSalesLineItems.qty, 0) AS Mem_Discount, ISNULL(dbo.tblSalesLineItems.product_mkt_Discount, 0) AS mark_discount,  " _
                         & " ISNULL(dbo.tblSalesLineItems.product_adj_Discount, 0) AS adjustment_amount " _
                         & " FROM          dbo.tblSales INNER JOIN dbo.tblSalesLineItems ON dbo.tblSales.sale_id = dbo.tblSalesLineItems.sale_id AND  " _
                         & " dbo.tblSales.shop_id = dbo.tblSalesLineItems.shop_id INNER JOIN " _
                         & " dbo.tblProductItem ON dbo.tblSalesLineItems.Product_Item_ID = dbo.tblProductItem.Product_Item_ID INNER JOIN " _
                         & " dbo.tblDefProducts ON dbo.tblDefProducts.product_id = dbo.tblProductItem.Product_ID INNER JOIN " _
                         & " dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id inner join tbldefshops on tblsales.shop_id = tbldefshops.shop_id " _
                         & " WHERE     (LEFT(CONVERT(varchar, dbo.tblSales.sale_date, 120), 10) between '" & Me.dtpFromDate.Value.ToString("yyyy-MM-dd") & "' AND '" & Me.dtpToDate.Value.ToString("yyyy-MM-dd") & "') " & " " & IIf(lstShopInfo.SelectedIDs = "", "", " " & " AND tblSales.shop_id IN (" & Me.lstShopInfo.SelectedIDs & ") ")


            ' Line items come from the product selection control. Sales are left-joined onto every
            ' product item with a current price, so an item with no sales in the range still
            ' returns one row, with Sales 0 and a null SaleValue and shop. Shop_Name is filled
            ' from the shop code, the same value the per-shop column names are built from below.
            strQry = strQry & " And (dbo.tblDefProducts.line_item_id IN (" & ctrlProductSelection.BasicLineItemIDs & ")) AND (dbo.tblDefProductPrice.end_date IS NULL)) ProductSales) S ON   " & " dbo.tblProductItem.Product_Item_ID = S.Product_Item_ID "
            Application.DoEvents()

            ' The product selection's WHERE text and the current-price filter apply to the outer
            ' product list. Grouping then leaves one row per product item, price and shop, with
            ' its sales quantity and value summed.
            strQry = strQry & String.Format("Where {0} ", ctrlProductSelection.WhereString)
            strQry = strQry & " and tblDefProductPrice.End_DAte is null "
            strQry = strQry & " ) summary "
            strQry = strQry & " GROUP BY Product_number, item_name, [Size], comb,  Price, Shop_Name, shop_id, Product_Item_ID "
            Application.DoEvents()
            ' The sort puts all rows of one product item next to each other, which the folding
            ' loop below relies on. For Color, Size and Product No., it also brings equal key
            ' values together for SumOn, which merges only adjacent rows. A view option not listed
            ' here adds no ORDER BY.
            If cmbViewOption.SelectedItem.ToString = "Color" Then
                strQry = strQry & " order by Comb, Product_Item_ID, Shop_ID"
            ElseIf cmbViewOption.SelectedItem.ToString = "Don't Sum" Then
                strQry = strQry & " order by Product_Item_ID, Shop_ID"
            ElseIf cmbViewOption.SelectedItem.ToString = "Product No." Then
                strQry = strQry & " order by Product_number, Product_Item_ID, Shop_ID"

            ElseIf cmbViewOption.SelectedItem.ToString = "Size" Then
                strQry = strQry & " order by [Size],Product_Item_ID, Shop_ID"

            End If

            If objdt.Rows.Count > 0 Then objdt.Rows.Clear()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            objdt = objDAL.GetDataTable(strQry)
            MDIParent1.mdiProgressBar.Minimum = 0
            strQry = ""
            objds = New DataSet
            objds.Tables.Add(objdt)
            Dim dbltempqty As Double = 0
            Dim dbltempval As Double = 0

            Dim dbltempqtyClosing As Double = 0
            Dim dbltempvalClosing As Double = 0
            dtblClosingStock = New DataTable
            ' Everything below runs only when the query returned rows. Otherwise the no-record
            ' message is shown and the grid keeps its previous content.
            If objdt.Rows.Count > 0 Then
                Application.DoEvents()
                'Get Closing Balance 
                If chkClosing.Checked Then
                    ' The grouping word passed to the stored procedure mirrors the view option:
                    ' Color, All for Don't Sum, Product for Product No., and Size.
                    SalesTray_ClosingOption = ""
                    If cmbViewOption.SelectedItem.ToString = "Color" Then
                        SalesTray_ClosingOption = "Color"
                    ElseIf cmbViewOption.SelectedItem.ToString = "Don't Sum" Then
                        SalesTray_ClosingOption = "All"

                    ElseIf cmbViewOption.SelectedItem.ToString = "Product No." Then
                        SalesTray_ClosingOption = "Product"
                    ElseIf cmbViewOption.SelectedItem.ToString = "Size" Then
                        SalesTray_ClosingOption = "Size"

                    End If
                    ' The procedure receives the to date, the selected shop IDs as text, the
                    ' number of selected shops and the grouping word. The folding loop below reads
                    ' its Product_Item_ID, Shop_Name and ClosingQty columns.
                    strQry = "Exec SP_Get_ItemClosingBalance_MultipleShops '" & Format(Me.dtpToDate.Value, "yyyy-MM-dd") & "', '" & lstShopInfo.SelectedIDs & "'," & CStr(lstShopInfo.ListItem.SelectedItems.Count) & ", '" & SalesTray_ClosingOption & "'"
                    If dtblClosingStock.Rows.Count > 0 Then dtblClosingStock.Rows.Clear()
                    Application.DoEvents()
                    Application.DoEvents()
                    Application.DoEvents()
                    dtblClosingStock = objDAL.GetDataTable(strQry)
                    ' When the in-transit box is ticked, stock dispatched to the selected shops
                    ' but not yet received is merged into the closing rows before they are used.
                    If chkIncludeInTransit.Checked = True Then
                        dtblClosingStock = Include_InTransit(dtblClosingStock)
                    End If

                    objds.Tables.Add(dtblClosingStock)
                    Dim relation As DataRelation
                    ' The relation is built without constraints, so closing rows with a
                    ' Product_Item_ID absent from the sales table, or repeated once per shop, do
                    ' not raise errors. The loop below finds closing rows with Select rather than
                    ' through this relation.
                    relation = New DataRelation _
                     ("MyRelation",
                      objdt.Columns("Product_Item_ID"),
                      dtblClosingStock.Columns("Product_Item_ID"), False)


                    objds.Relations.Add(relation)
                End If

                ' Adds the per-shop columns in shop-list order, named from the first column of
                ' each selected shop row. For a shop coded S01 these are "S01-Qty" and "S01-Val",
                ' followed by "S01-ST Qty" and "S01-ST Val" with closing stock. Each shop
                ' therefore occupies two or four adjacent Double columns. The Contains checks skip
                ' a name that already exists.
                For i = 0 To lstShopInfo.ListItem.SelectedItems.Count - 1
                    Application.DoEvents()
                    objcolQty = New DataColumn
                    objcolQty.DataType = GetType(System.Double)
                    objcolVal = New DataColumn
                    objcolVal.DataType = GetType(System.Double)

                    Application.DoEvents()

                    If objdt.Columns.Contains(CType(lstShopInfo.ListItem.SelectedItems(i), DataRowView)(0).ToString() & "-Qty") = False Then
                        objcolQty.ColumnName = CType(lstShopInfo.ListItem.SelectedItems(i), DataRowView)(0).ToString() & "-Qty"
                        objdt.Columns.Add(objcolQty)
                    End If

                    Application.DoEvents()

                    If objdt.Columns.Contains(CType(lstShopInfo.ListItem.SelectedItems(i), DataRowView)(0).ToString() & "-Val") = False Then

                        objcolVal.ColumnName = CType(lstShopInfo.ListItem.SelectedItems(i), DataRowView)(0).ToString() & "-Val"
                        objdt.Columns.Add(objcolVal)

                    End If
                    If chkClosing.Checked Then
                        Application.DoEvents()

                        objcolqty_Closing = New DataColumn
                        objcolqty_Closing.DataType = GetType(System.Double)
                        objcolVal_Closing = New DataColumn
                        objcolVal_Closing.DataType = GetType(System.Double)

                        If Not objdt.Columns.Contains(CType(lstShopInfo.ListItem.SelectedItems(i), DataRowView)(0).ToString() & "-ST Qty") Then
                            Application.DoEvents()
                            objcolqty_Closing.ColumnName = CType(lstShopInfo.ListItem.SelectedItems(i), DataRowView)(0).ToString() & "-ST Qty"
                            objdt.Columns.Add(objcolqty_Closing)
                        End If

                        If Not objdt.Columns.Contains(CType(lstShopInfo.ListItem.SelectedItems(i), DataRowView)(0).ToString() & "-ST Val") Then
                            Application.DoEvents()
                            objcolVal_Closing.ColumnName = CType(lstShopInfo.ListItem.SelectedItems(i), DataRowView)(0).ToString() & "-ST Val"
                            objdt.Columns.Add(objcolVal_Closing)
                        End If

                    End If
                Next
                Dim strRowIndex As String = ""
                Dim str_product_code As String = ""
                Dim str_product_code_comb As String = ""
                Dim str_product_code_size As String = ""
                Dim str_product_code_shop As String = ""
                Dim objcolVal_total As DataColumn
                Dim objcolQty_total As DataColumn
                Dim objcolVal_total_Closing As DataColumn
                Dim objcolQty_total_Closing As DataColumn
                objcolVal_total = New DataColumn
                objcolQty_total = New DataColumn
                objcolVal_total_Closing = New DataColumn
                objcolQty_total_Closing = New DataColumn

                objcolVal_total.DataType = GetType(System.Double)
                objcolQty_total.DataType = GetType(System.Double)
                objcolVal_total_Closing.DataType = GetType(System.Double)
                objcolQty_total_Closing.DataType = GetType(System.Double)
                ' The total columns come after all shop columns: the sales pair first, then the
                ' stock pair only with closing stock. The loops below and ApplyGridSettings locate
                ' them by counting from the end.
                objcolVal_total.ColumnName = "Total Sales Value"
                objcolQty_total.ColumnName = "Total Sales Qty"
                Application.DoEvents()
                If objdt.Columns.Contains("Total Sales Qty") = False Then
                    objdt.Columns.Add(objcolQty_total)
                End If
                Application.DoEvents()
                If objdt.Columns.Contains("Total Sales Value") = False Then
                    objdt.Columns.Add(objcolVal_total)
                End If
                If chkClosing.Checked Then
                    Application.DoEvents()
                    objcolVal_total_Closing.ColumnName = "Total Stock Value"
                    objcolQty_total_Closing.ColumnName = "Total Stock Qty"
                    If objdt.Columns.Contains("Total Stock Qty") = False Then
                        objdt.Columns.Add(objcolQty_total_Closing)
                    End If

                    If objdt.Columns.Contains("Total Stock Value") = False Then
                        objdt.Columns.Add(objcolVal_total_Closing)
                    End If

                End If
                'filling data from datasets to datatable
                Dim MerDT As New DataTable
                Dim rows As DataRow()
                Dim BlockSum As Integer
                Dim ColumnStart As Integer

                ' Number of trailing columns the inner loop leaves out. With 3 (no closing stock),
                ' the loop stops at Count - 3, the last shop column before Total Sales Qty and
                ' Total Sales Value. With 5 (closing stock), it stops before the four totals.
                If chkClosing.Checked = True Then
                    BlockSum = 5
                Else
                    BlockSum = 3
                End If


                If cmbViewOption.SelectedItem.ToString = "Don't Sum" Then
                    ' Both branches start at the first per-shop column, right after
                    ' Product_Item_ID.
                    ColumnStart = objdt.Columns.IndexOf("Product_Item_ID") + 1
                Else
                    ColumnStart = objdt.Columns.IndexOf("Product_Item_ID") + 1
                End If

                ' Progress window advanced once per source row. The Finally block disposes it even
                ' if the fold fails.
                Dim prgForm As frmProgressBar_Dynamic = ShowProgressBar_Dynamic(Me.Name, objdt.Rows.Count, "Processing Grid for " & objdt.Rows.Count & " Records")
                Try
                For i = 0 To objdt.Rows.Count - 1
                    Application.DoEvents()
                    Application.DoEvents()
                    prgForm.PB.Value += 1
                    prgForm.lblStatus.Text = "Processing  " & i + 1 & " Records of " & objdt.Rows.Count


                    ' Rows of one item are consecutive and share Code, Comb and Size. On the first
                    ' row of such a run, its index is kept and all running totals are cleared, and
                    ' every shop's values for the item are written into that row. On a later row
                    ' whose shop differs from the run's first shop, only the stock totals are
                    ' cleared. The stock pass below rewrites every shop's stock for the item on
                    ' each row, so without this reset the stock would be counted again.
                    If str_product_code = objdt.Rows(i)("Code").ToString() And str_product_code_comb = objdt.Rows(i)("Comb").ToString() And str_product_code_size = objdt.Rows(i)("Size").ToString() Then
                        If str_product_code_shop = objdt.Rows(i)("Shop_Name").ToString() Then
                        Else
                            dbltempvalClosing = 0
                            dbltempqtyClosing = 0
                        End If
                    Else
                        Application.DoEvents()
                        strRowIndex = i
                        str_product_code = objdt.Rows(i)("Code").ToString()
                        str_product_code_comb = objdt.Rows(i)("Comb").ToString()
                        str_product_code_size = objdt.Rows(i)("Size").ToString()
                        str_product_code_shop = objdt.Rows(i)("Shop_Name").ToString()
                        dbltempval = 0
                        dbltempqty = 0
                        dbltempvalClosing = 0
                        dbltempqtyClosing = 0
                    End If

                    ' For shop code S01, "S01-Qty" minus its last four characters is "S01", which
                    ' matches the row's Shop_Name. "S01-ST Qty" leaves "S01-ST", which does not
                    ' match. So this branch fills only the row's own sales pair. Values go into
                    ' the run's first row and add to the running totals. Rows without sales have
                    ' an empty Shop_Name and fill nothing here.
                    For c = ColumnStart To objdt.Columns.Count - BlockSum
                        Application.DoEvents()
                        If objdt.Rows(i)("Shop_Name").ToString() = Mid(objdt.Columns(c).ColumnName, 1, Len(objdt.Columns(c).ColumnName) - 4) Then
                            Application.DoEvents()
                            If Strings.Right(objdt.Columns(c).ColumnName, 3) = "Qty" Then
                                objdt.Rows(CInt(strRowIndex))(c) = objdt.Rows(i)("Sales").ToString()
                                dbltempqty += CDbl(objdt.Rows(i)("Sales").ToString())
                            ElseIf Strings.Right(objdt.Columns(c).ColumnName, 3) = "Val" Then
                                objdt.Rows(CInt(strRowIndex))(c) = objdt.Rows(i)("SaleValue").ToString()
                                dbltempval += CDbl(objdt.Rows(i)("SaleValue").ToString())
                            End If
                        End If

                        ' Stock columns drop seven characters ("-ST Qty" or "-ST Val") to get the
                        ' shop code. They are filled from the closing rows with the same
                        ' Product_Item_ID. Stock value is closing quantity times the row's Price,
                        ' so a closing quantity of 4 at price 250 shows 1000. A null closing
                        ' quantity counts as 0.
                        If chkClosing.Checked = True Then
                            If Strings.Right(objdt.Columns(c).ColumnName, 6) = "ST Qty" Or Strings.Right(objdt.Columns(c).ColumnName, 6) = "ST Val" Then
                                Application.DoEvents()
                                rows = dtblClosingStock.Select("Product_Item_ID =" & objdt.Rows(i)("Product_Item_ID"))
                                If rows.Length Then
                                    For Each dr As DataRow In rows
                                        Application.DoEvents()
                                        If dr("Shop_Name").ToString() = Mid(objdt.Columns(c).ColumnName, 1, Len(objdt.Columns(c).ColumnName) - 7) Then
                                            If Strings.Right(objdt.Columns(c).ColumnName, 6) = "ST Qty" Then
                                                objdt.Rows(CInt(strRowIndex))(c) = IIf(IsDBNull(dr("ClosingQty")), 0, dr("ClosingQty"))
                                                dbltempqtyClosing += IIf(IsDBNull(dr("ClosingQty")), 0, dr("ClosingQty"))
                                            ElseIf Strings.Right(objdt.Columns(c).ColumnName, 6) = "ST Val" Then
                                                objdt.Rows(CInt(strRowIndex))(c) = IIf(IsDBNull(dr("ClosingQty")), 0, dr("ClosingQty")) * CDbl(objdt.Rows(i)("Price").ToString())
                                                dbltempvalClosing += IIf(IsDBNull(dr("ClosingQty")), 0, dr("ClosingQty")) * CDbl(objdt.Rows(i)("Price").ToString())
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    Next

                    Application.DoEvents()
                    ' The totals are rewritten after every row of the run, so after the run's last
                    ' row the first row holds the full sums. Only the first row of each run
                    ' receives shop and total values. The other rows keep nulls, which SumOn and
                    ' ReportViewOption read as 0.
                    objdt.Rows(CInt(Val(strRowIndex & "")))("Total Sales Value") = dbltempval
                    objdt.Rows(CInt(Val(strRowIndex & "")))("Total Sales Qty") = dbltempqty
                    Application.DoEvents()
                    If chkClosing.Checked Then
                        objdt.Rows(CInt(Val(strRowIndex & "")))("Total Stock Value") = dbltempvalClosing
                        objdt.Rows(CInt(Val(strRowIndex & "")))("Total Stock Qty") = dbltempqtyClosing
                    End If
                Next
                prgForm.lblStatus.Text = "Grid Filing completed"
                Finally
                prgForm.Dispose()
                End Try
                Application.DoEvents()
                Application.DoEvents()
                ' The per-row sales and shop columns are no longer needed once folded into the
                ' shop columns. Price stays only under Don't Sum.
                objdt.Columns.Remove("Shop_ID")
                objdt.Columns.Remove("Sales")
                objdt.Columns.Remove("SaleValue")
                objdt.Columns.Remove("Shop_Name")
                Application.DoEvents()
                If cmbViewOption.SelectedItem.ToString = "Don't Sum" Then

                Else
                    objdt.Columns.Remove("Price")
                End If


                Application.DoEvents()
                ' Each view keeps only its own key columns ahead of Product_Item_ID: Color keeps
                ' Comb, Size keeps Size, Product No. keeps Code and Item Name, and Don't Sum keeps
                ' all of them. These removals fix the column positions that ApplyGridSettings and
                ' the checkbox handlers hard-code.
                If cmbViewOption.SelectedItem.ToString = "Color" Then
                    Application.DoEvents()
                    objdt.Columns.Remove("Code")
                    objdt.Columns.Remove("Size")
                    objdt.Columns.Remove("Item Name")
                ElseIf cmbViewOption.SelectedItem.ToString = "Size" Then
                    Application.DoEvents()
                    objdt.Columns.Remove("Code")
                    objdt.Columns.Remove("Comb")
                    objdt.Columns.Remove("Item Name")
                ElseIf cmbViewOption.SelectedItem.ToString = "Product No." Then
                    Application.DoEvents()
                    objdt.Columns.Remove("Size")
                    objdt.Columns.Remove("Comb")
                End If
                Dim dblnetsalesval As Double = 0
                Dim dblnetsalesqty As Double = 0

                Dim Backup_Datable As DataTable
                Backup_Datable = New DataTable
                Backup_Datable = objdt.Clone
                ' Marks the grid as a detailed report, so the column-toggle and product-detail
                ' handlers act on it again after a summary.
                blnReportType = False
                Dim objdtReports As New DataTable
                objdtReports = objdt.Copy
                Application.DoEvents()

                Dim incltrkSt As Boolean = chkIncludeInTransit.Checked
                ' SumOn receives a copy of the folded table. Its result becomes the table that is
                ' filtered and bound, and the key column passed matches the view option.
                If cmbViewOption.SelectedItem.ToString = "Don't Sum" Then
                    Backup_Datable = SumOn(objdtReports, "All")
                ElseIf cmbViewOption.SelectedItem.ToString = "Color" Then
                    Backup_Datable = SumOn(objdtReports, "Comb")
                ElseIf cmbViewOption.SelectedItem.ToString = "Size" Then
                    Backup_Datable = SumOn(objdtReports, "Size")
                ElseIf cmbViewOption.SelectedItem.ToString = "Product No." Then
                    Backup_Datable = SumOn(objdtReports, "Code")

                End If
                Application.DoEvents()
                'Show Empty rows
                If cmbView.SelectedIndex = 1 Then
                    ' cmbView index 1 keeps only rows with a nonzero shop value or Total Sales
                    ' Qty. Index 2 keeps only rows where all of those values are zero. Index 0
                    ' keeps every row.
                    Backup_Datable = ReportViewOption(Backup_Datable, 0)

                ElseIf cmbView.SelectedIndex = 2 Then
                    Backup_Datable = ReportViewOption(Backup_Datable, 1)

                End If
                grdAllRecords.DataSource = Nothing
                ' Counted before any attribute columns are merged, so later column ranges stop at
                ' the report's own columns.
                intColCount = Backup_Datable.Columns.Count
                If Len(gstrSelectedAttribute) > 0 Then
                    Application.DoEvents()
                    ' Attribute columns are merged in by Product_Item_ID only when an attribute
                    ' list exists. ApplyGridSettings then groups the grid on those names.
                    Backup_Datable = MergeProductAttribute(Backup_Datable, "Product_Item_ID", gstrSelectedAttribute)
                End If

                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()

                grdAllRecords.DataSource = Backup_Datable
                ' RetrieveStructure rebuilds the grid columns from the new table, so
                ' ApplyGridSettings has to run after it. It does, once the default cursor is
                ' restored.
                grdAllRecords.RetrieveStructure()
                If Not objdt Is Nothing Then
                    If objdt.Rows.Count > 0 Then
                        Me.TabCategoryWiseSalesReport.SelectTab(Me.TabPgResult)
                        Cursor = Cursors.Default
                        Application.DoEvents()
                        Application.DoEvents()
                        Application.DoEvents()
                        ApplyGridSettings()

                        UiCtrlGridBar1.txtGridTitle.Text = String.Format("Sales and stock Report Dated ( {0} To {1} )", dtpFromDate.Value.ToString("dd/MMM/yyyy"), dtpToDate.Value.ToString("dd/MMM/yyyy"))
                    Else
                        ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                        Cursor = Cursors.Default
                    End If
                    Exit Sub
                End If
            Else
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Cursor = Cursors.Default
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Adds stock in transit to the closing-stock table. Transfers dispatched to a selected shop
    ''' and still awaiting receipt, with dispatch dates in the report range, are summed per
    ''' receiving shop and product item. They are valued at the price in force on the to date. Each
    ''' sum is added to the matching closing row, or becomes a new row when there is none.
    ''' </summary>
    Private Function Include_InTransit(ByVal objDT As DataTable) As DataTable
        ' Update in transit
        Dim objProductDT As DataTable
        Dim strQry As String = ""
        Dim dc(1) As DataColumn
        Dim Index As Integer
        Dim drdst As DataRow
        ' A price is in force when it starts on or before the to date and ends on or after it, or
        ' has no end date. The join to tbldefshops can add shop rows without transfers. The final
        ' filter keeps only rows that carry a transfer item.
        strQry = "SELECT  InTransit.Product_item_id," & _
            "   tblDefProducts.product_id," & _
            " tblDefProducts.Product_number, " & _
            " InTransit.InTran_Qty, InTransit.InTran_Qty * product_price InTrans_Value," & _
            " tbldefshops.shop_code, " & _
            " InTransit.Shop_ID, tbldefsizes.field_code size, tbldefcombinitions.field_code comb " & _
            " FROM tblDefProducts INNER JOIN tblDefCombinitions INNER JOIN " & _
            " tblProductItem ON tblDefCombinitions.combinition_id = " & _
            "tblProductItem.Combinition_id INNER JOIN " & _
            " tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id ON " & _
            "tblDefProducts.product_id = tblProductItem.Product_ID " & _
            " right outer join (SELECT tblStrs.receive_shop_id AS Shop_ID, tblStrItems.Product_Item_ID, " & _
            "SUM(tblStrItems.dispatch_quantity) AS InTran_Qty   FROM tblStrItems INNER JOIN tblStrs ON  " & _
            "tblStrItems.str_id = tblStrs.str_id   WHERE (tblStrs.receive_shop_id In (" & Me.lstShopInfo.SelectedIDs & ")) and (tblStrs.dispatch_status = 'Dispatched') AND   " & _
            "(tblStrs.receive_status = 'Awaited') AND (tblStrs.dispatch_date BETWEEN '" & Me.dtpFromDate.Value.ToString("yyyy-MM-dd") & "' " & _
            " AND '" & Me.dtpToDate.Value.ToString("yyyy-MM-dd") & "') " & _
            " GROUP BY tblStrs.receive_shop_id, tblStrItems.Product_Item_ID) InTransit " & _
            " on tblProductItem.product_item_id = InTransit.Product_item_id" & _
            " right outer join tbldefshops on  Intransit.shop_id = tbldefshops.shop_id " & _
            "inner join " & _
            " (SELECT     product_price, start_date, end_date, product_item_id " & _
            " FROM          tblDefProductPrice " & _
            "  WHERE      (start_date <= '" & Me.dtpToDate.Value.ToString("yyyy-MM-dd") & "') AND ((end_date >= " & _
            "   '" & Me.dtpToDate.Value.ToString("yyyy-MM-dd") & "') OR end_date IS NULL)) " & _
            " Price " & _
            " on InTransit.product_item_id = price.product_item_id " & _
            " where InTransit.product_item_id is not null "
        Dim objDAL As New DALReports()
        objProductDT = objDAL.GetDataTable(strQry)

        ' Find Product and Shop
        dc(0) = objDT.Columns("Product_Item_ID")
        dc(1) = objDT.Columns("ShopID")
        ' Product_Item_ID and ShopID become the table's primary key so Find can locate a row by
        ' item and shop. The closing rows must be unique on that pair, or adding the constraint
        ' throws. The table must also have every column written below.
        objDT.Constraints.Add("PK", dc, True)
        If objProductDT.Rows.Count > 0 Then
            For Index = 0 To objProductDT.Rows.Count - 1
                Dim aobjKey(1) As String
                aobjKey(0) = objProductDT.Rows(Index)("Product_Item_ID")
                aobjKey(1) = objProductDT.Rows(Index)("Shop_ID")
                drdst = objDT.Rows.Find(aobjKey)

                ' If not found insert in Datatable
                If drdst Is Nothing Then
                    drdst = objDT.NewRow
                    drdst("Comb") = objProductDT.Rows(Index)("comb").ToString()
                    drdst("size") = objProductDT.Rows(Index)("size").ToString()
                    drdst("Product_id") = objProductDT.Rows(Index)("Product_id").ToString()
                    drdst("Product_item_id") = objProductDT.Rows(Index)("Product_item_id").ToString()
                    drdst("Product_number") = objProductDT.Rows(Index)("Product_number").ToString()
                    drdst("ClosingQty") = objProductDT.Rows(Index)("InTran_Qty").ToString()
                    drdst("ClosingValue") = objProductDT.Rows(Index)("InTrans_Value").ToString()

                    drdst("ShopID") = objProductDT.Rows(Index)("Shop_ID").ToString()

                    drdst("Shop_Name") = objProductDT.Rows(Index)("shop_code").ToString()
                    objDT.Rows.Add(drdst)
                Else
                    ' A found row gets the transit quantity and value added, with null or empty
                    ' cells counted as 0. Example: closing 10 worth 500 plus transit 3 worth 150
                    ' gives 13 worth 650.
                    Dim cQty As Double
                    Dim cVal As Double
                    Dim iQty As Double
                    Dim iVal As Double

                    ' Update Datatable add product quantity and product value 
                    If Not drdst Is Nothing Then
                        If IsDBNull(drdst("ClosingQty")) = True Then
                            cQty = 0
                        Else
                            If drdst("ClosingQty").ToString = "" Then
                                cQty = 0
                            Else
                                cQty = drdst("ClosingQty")
                            End If
                        End If

                    Else
                        cQty = 0
                    End If

                    If IsDBNull(objProductDT.Rows(Index)("InTran_Qty")) = True Then
                        iQty = 0
                    Else
                        If objProductDT.Rows(Index)("InTran_Qty").ToString = "" Then
                            iQty = 0
                        Else
                            iQty = objProductDT.Rows(Index)("InTran_Qty")
                        End If
                    End If
                
                    If Not drdst Is Nothing Then
                        If IsDBNull(drdst("ClosingValue")) = True Then
                            cVal = 0
                        Else
                            If drdst("ClosingValue").ToString = "" Then
                                cVal = 0
                            Else
                                cVal = drdst("ClosingValue")
                            End If
                        End If
                    Else
                        cVal = 0
                    End If

                    If IsDBNull(objProductDT.Rows(Index)("InTrans_Value")) = True Then
                        iVal = 0
                    Else
                        If objProductDT.Rows(Index)("InTrans_Value").ToString = "" Then
                            iVal = 0
                        Else
                            iVal = objProductDT.Rows(Index)("InTrans_Value")
                        End If
                    End If

                    drdst("ClosingQty") = cQty + iQty
                    
                    drdst("ClosingValue") = cVal + iVal
                End If
            Next

        End If

        ' Commits the added and changed rows, so the table leaves here with no pending changes.
        objDT.AcceptChanges()
        Return objDT

    End Function

    ''' <summary>
    ''' Merges adjacent rows that share the value in the ViewOption column. Every column after
    ''' Product_Item_ID is added up, with nulls as 0; all other columns, Product_Item_ID included,
    ''' keep the first row's values. Example on Comb: RED qty 2, RED qty 3, BLUE qty 1 gives RED 5
    ''' and BLUE 1. RED, BLUE, RED would give three rows, which is why ShowResult sorts by the key.
    ''' "All" returns a plain copy.
    ''' </summary>
    Private Function SumOn(ByVal objDt As DataTable, ByVal ViewOption As String) As DataTable
        Dim Rowcount As Integer
        Dim ColcountStart As Integer
        Dim ColCount As Integer
        Dim objMDIParent As MDIParent1
        Dim ObjNewRow As DataRow

        Dim SumDt As New DataTable
        Dim Lastcode As String = ""
        Dim IndexRow As String = ""

        SumDt = objDt.Clone

        ' Finds the open MDI parent by name to drive its status progress bar. The bar is reset
        ' after both branches, so the parent form must be open when this runs.
        For Each frm As Form In Application.OpenForms
            If (frm.Name = MDIParent1.Name) Then
                objMDIParent = CType(frm, MDIParent1)
            End If
        Next

        If ViewOption <> "All" Then
            Application.DoEvents()
            objMDIParent.mdiProgressBar.Minimum = 0
            objMDIParent.mdiProgressBar.Maximum = objDt.Rows.Count - 1
            objMDIParent.mdiProgressBar.Style = ProgressBarStyle.Blocks
            objMDIParent.mdilblStatus.Text = "Sum on " & ViewOption
            Application.DoEvents()


            For Rowcount = 0 To objDt.Rows.Count - 1
                If Not Lastcode = objDt.Rows(Rowcount)(ViewOption) Then
                    ObjNewRow = SumDt.NewRow
                    SumDt.Rows.Add(objDt.Rows(Rowcount).ItemArray)
                    Lastcode = objDt.Rows(Rowcount)(ViewOption)
                    ' IndexRow is the position in SumDt of the last row added: 0 for the first
                    ' source row, then one more for each new key. Later rows with the same key are
                    ' summed into that row.
                    If Rowcount = 0 Then IndexRow = Rowcount Else IndexRow = CDbl(IndexRow) + 1
                Else
                    ColcountStart = objDt.Columns.IndexOf("Product_Item_ID") + 1
                    For ColCount = ColcountStart To objDt.Columns.Count - 1
                        SumDt.Rows(CInt(IndexRow))(ColCount) = IIf(IsDBNull(SumDt.Rows(CInt(IndexRow))(ColCount)), 0, SumDt.Rows(CInt(IndexRow))(ColCount)) + IIf(IsDBNull(objDt.Rows(Rowcount)(ColCount)), 0, objDt.Rows(Rowcount)(ColCount))

                    Next
                    Lastcode = objDt.Rows(Rowcount)(ViewOption)
                End If
                objMDIParent.mdiProgressBar.Value = Rowcount
            Next
        Else
            SumDt = objDt.Copy
        End If

        objMDIParent.mdiProgressBar.Value = 0
        Return SumDt
    End Function

    ''' <summary>
    ''' Filters rows by whether any cell in the checked range is nonzero. intShow 0 keeps rows with
    ''' at least one nonzero value; intShow 1 keeps only rows where every value is zero. Values pass
    ''' through Val, so nulls, empty text and non-numeric text count as 0.
    ''' </summary>
    Private Function ReportViewOption(ByVal objDt As DataTable, ByVal intShow As Integer) As DataTable
        Dim Rowcount As Integer
        Dim ColcountMaxi As Integer
        Dim ColCount As Integer
        Dim RowDone As Boolean
        Dim objMDIParent As MDIParent1
        Dim ObjNewRow As DataRow

        Dim IDsToBeConsider As String = ""
        Dim SumDt As New DataTable
        SumDt = objDt.Clone

        For Each frm As Form In Application.OpenForms
            If (frm.Name = MDIParent1.Name) Then
                objMDIParent = CType(frm, MDIParent1)
            End If
        Next

        ' The checked range ends at Total Sales Qty. That is the fourth column from the end with
        ' closing stock and the second from the end without it. The range therefore spans every
        ' shop column plus that one total, and the later totals are not checked.
        If (chkClosing.Checked) Then
            ColcountMaxi = objDt.Columns.Count - 4
        Else
            ColcountMaxi = objDt.Columns.Count - 2
        End If
        Dim ColcountStart As Integer

        If cmbViewOption.SelectedItem.ToString = "Don't Sum" Then
            ColcountStart = objDt.Columns.IndexOf("Product_Item_ID") + 1
        Else
            ColcountStart = objDt.Columns.IndexOf("Product_Item_ID") + 1
        End If

        RowDone = False
        For Rowcount = 0 To objDt.Rows.Count - 1
            Application.DoEvents()
            objMDIParent.mdiProgressBar.Minimum = 0
            objMDIParent.mdiProgressBar.Maximum = objDt.Rows.Count - 1
            objMDIParent.mdiProgressBar.Style = ProgressBarStyle.Blocks
            objMDIParent.mdilblStatus.Text = IIf(intShow = 0, "Deleting empty rows", "Show Empty Rows")
            Application.DoEvents()
            ' The branches with and without closing stock apply the same test. They differ only in
            ' the end column worked out above.
            If (chkClosing.Checked) Then 'has closing
                If intShow = 0 Then
                    For ColCount = ColcountStart To ColcountMaxi
                        If Val(objDt.Rows(Rowcount)(ColCount) & "") <> 0 Then
                            RowDone = True
                            Exit For
                        Else
                            RowDone = False
                        End If
                    Next
                    If RowDone Then
                        ObjNewRow = SumDt.NewRow
                        SumDt.Rows.Add(objDt.Rows(Rowcount).ItemArray)
                    End If
                Else
                    For ColCount = ColcountStart To ColcountMaxi
                        If Val(objDt.Rows(Rowcount)(ColCount) & "") <> 0 Then
                            RowDone = True
                            Exit For
                        Else
                            RowDone = False
                        End If
                    Next
                    If Not RowDone Then
                        ObjNewRow = SumDt.NewRow
                        SumDt.Rows.Add(objDt.Rows(Rowcount).ItemArray)
                    End If
                End If
            Else
                If intShow = 0 Then
                    For ColCount = ColcountStart To ColcountMaxi
                        If Val(objDt.Rows(Rowcount)(ColCount) & "") <> 0 Then
                            RowDone = True
                            Exit For
                        Else
                            RowDone = False
                        End If
                    Next
                    If RowDone Then
                        ObjNewRow = SumDt.NewRow
                        SumDt.Rows.Add(objDt.Rows(Rowcount).ItemArray)
                    End If
                Else
                    For ColCount = ColcountStart To ColcountMaxi
                        If Val(objDt.Rows(Rowcount)(ColCount) & "") <> 0 Then
                            RowDone = True
                            Exit For
                        Else
                            RowDone = False
                        End If
                    Next
                    If Not RowDone Then
                        ObjNewRow = SumDt.NewRow
                        SumDt.Rows.Add(objDt.Rows(Rowcount).ItemArray)
                    End If
                End If
            End If
            objMDIParent.mdiProgressBar.Value = Rowcount
        Next

        objMDIParent.mdiProgressBar.Value = 0
        Return SumDt
    End Function

#End Region

#Region "Form Handlers"

    ''' <summary>
    ''' Every time the form becomes active it calls SetShopComboOnMDI with False. Errors are shown
    ''' rather than thrown.
    ''' </summary>
    Private Sub rptSalesAndStock_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The order of calls matters here. The security list is read before ApplySecurity, and the
    ''' product selection and shop list are configured before SetConfigurationBaseSetting selects
    ''' the first shop. The dates default to one month back through today, by server date. The
    ''' template control is then given the form, shop list, date pickers and product selection.
    ''' KeyPreview lets the form see Ctrl+X.
    ''' </summary>
    Private Sub rptSalesAndStock_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            mobjControlList = GetFormSecurityControls(Me.Name)
            Me.ctrlProductSelection.ConfigureControl()
            FillCombos()

            dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime().Date.AddMonths(-1)
            dtpToDate.Value = CBOCollectionDAL.GetServerDateTime().Date
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.View)
            'UserControl Configuration
            UiCtrlReportTemplate1.Form = Me
            UiCtrlReportTemplate1.ShopList = Me.lstShopInfo
            UiCtrlReportTemplate1.StartDateTimePicker = Me.dtpFromDate
            UiCtrlReportTemplate1.EndDateTimePicker = Me.dtpToDate
            UiCtrlReportTemplate1.Control = Me.ctrlProductSelection
            UiCtrlReportTemplate1.ConfigureControl()
            Me.KeyPreview = True
            ' Here Product_Detail is compared with "TRUE" to preset the product-detail box. The
            ' in-transit option is available only while closing stock is ticked.
            If GetSystemConfigurationValue("Product_Detail").ToUpper = "TRUE" Then
                chkPrdDetail.Checked = True
            Else
                chkPrdDetail.Checked = False
            End If
            chkIncludeInTransit.Enabled = chkClosing.Checked
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every record-editing button and Exit close the form. The editing buttons are kept disabled
    ''' by ApplySecurity.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnCancel.Click, btnSave.Click, btnDelete.Click, btnUpdate.Click, btnExit.Click
        Close()
    End Sub

    Private Sub rptSalesAndStock_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+X closes the form only while the Exit button is enabled.
            If e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then
                    Close()
                    Exit Sub
                Else
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub rptSalesAndStock_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ' Builds the detailed report, then re-enables the sales toggles, which the summary
            ' view disables. Exceptions rethrown by ShowResult are shown here.
            ShowResult()
            chkSalesQty.Enabled = True
            chkSalesValue.Enabled = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        Try
            Dim objSender As uiListControl
            objSender = CType(sender, uiListControl)
            Select Case objSender.Name
                Case Me.lstShopInfo.Name
                    ' The IDs are kept only when fewer than all shops are selected. Selecting
                    ' every shop stores an empty string.
                    If objSender.ListItem.SelectedItems.Count < objSender.ListItem.Items.Count Then
                        strShopIDs = e.IDs
                    Else
                        strShopIDs = String.Empty
                    End If
            End Select
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub optQty_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If blnReportType = True Then
            'Do Nothing
        Else
            Dim opt As CheckBox
            opt = CType(sender, CheckBox)
            If grdAllRecords.RecordCount > 0 Then
                Select Case opt.Name
                    Case chkSalesQty.Name
                        'Do Nothing
                    Case chkSalesValue.Name
                        'Do Nothing
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ignored while the summary is shown, and acts only under Don't Sum, where Item Name, Comb and
    ''' Size sit at columns 1 to 3. With product_code_only set, only Item Name follows the box, and
    ''' Comb and Size stay hidden.
    ''' </summary>
    Private Sub chkPrdDetail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPrdDetail.CheckedChanged
        If blnReportType = True Then
            'Do Nothing
        Else
            If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
                If grdAllRecords.RecordCount > 0 Then
                    If cmbViewOption.SelectedItem.ToString() = "Don't Sum" Then
                        grdAllRecords.RootTable.Columns(1).Visible = chkPrdDetail.Checked
                        grdAllRecords.RootTable.Columns(2).Visible = False
                        grdAllRecords.RootTable.Columns(3).Visible = False
                    End If
                End If
            Else
                If grdAllRecords.RecordCount > 0 Then
                    If cmbViewOption.SelectedItem.ToString() = "Don't Sum" Then
                        grdAllRecords.RootTable.Columns(1).Visible = chkPrdDetail.Checked
                        grdAllRecords.RootTable.Columns(2).Visible = chkPrdDetail.Checked
                        grdAllRecords.RootTable.Columns(3).Visible = chkPrdDetail.Checked

                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides every sales quantity or every sales value column. The first shop's Qty is
    ''' column 6 under Don't Sum, 3 under Product No., and 2 otherwise, and its Val is one further.
    ''' The step of 4 or 2 is one shop block. Example, Don't Sum with closing stock and two shops:
    ''' the grid has 18 columns, so quantities are at 6 and 10, values at 7 and 11, and the loop
    ''' stops at 13.
    ''' </summary>
    Private Sub chkSalesQty_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSalesQty.CheckedChanged, chkSalesValue.CheckedChanged
        Dim opt As CheckBox
        Dim i As Integer
        Dim count As Integer
        Dim BlockSum As Integer
        If blnReportType = True Then
            'Do Nothing
        Else
            opt = CType(sender, CheckBox)
            If chkClosing.Checked = True Then
                BlockSum = 5
            Else
                BlockSum = 3
            End If

            If cmbViewOption.SelectedItem.ToString = "Don't Sum" Then
                count = 6
            ElseIf cmbViewOption.SelectedItem.ToString = "Product No." Then
                count = 3
            Else
                count = 2
            End If
            If grdAllRecords.RecordCount > 0 Then
                Select Case opt.Name
                    Case chkSalesQty.Name
                        For i = count To grdAllRecords.RootTable.Columns.Count - BlockSum Step IIf(chkClosing.Checked, 4, 2)
                            grdAllRecords.RootTable.Columns(i).Visible = chkSalesQty.Checked
                        Next
                    Case chkSalesValue.Name
                        count += 1
                        For i = count To grdAllRecords.RootTable.Columns.Count - BlockSum Step IIf(chkClosing.Checked, 4, 2)
                            grdAllRecords.RootTable.Columns(i).Visible = chkSalesValue.Checked
                        Next

                End Select

            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like the sales toggle, but starts two columns later at the first ST Qty: 8, 5 or 4 by
    ''' view option, with ST Val one further. It always steps 4, since stock columns exist only with
    ''' closing stock.
    ''' </summary>
    Private Sub chkClosingQty_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkClosingQty.CheckedChanged, chkClosingValue.CheckedChanged
        If Not chkClosing.Checked Then Exit Sub
        Dim opt As CheckBox
        Dim i As Integer
        Dim count As Integer
        Dim BlockSum As Integer
        opt = CType(sender, CheckBox)
        If chkClosing.Checked = True Then
            BlockSum = 5
        Else
            BlockSum = 3
        End If

        If cmbViewOption.SelectedItem.ToString = "Don't Sum" Then
            count = 8
        ElseIf cmbViewOption.SelectedItem.ToString = "Product No." Then
            count = 5
        Else
            count = 4
        End If
        If grdAllRecords.RecordCount > 0 Then
            Select Case opt.Name
                Case chkClosingQty.Name
                    For i = count To grdAllRecords.RootTable.Columns.Count - BlockSum Step IIf(chkClosing.Checked, 4, 2)
                        grdAllRecords.RootTable.Columns(i).Visible = chkClosingQty.Checked
                    Next
                Case chkClosingValue.Name
                    count += 1
                    For i = count To grdAllRecords.RootTable.Columns.Count - BlockSum Step IIf(chkClosing.Checked, 4, 2)
                        grdAllRecords.RootTable.Columns(i).Visible = chkClosingValue.Checked
                    Next
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Builds a per-shop summary in place of the detailed grid. Each selected shop gets sold
    ''' quantity, returned quantity and their difference for the date range, restricted to the
    ''' products picked. It also gets its closing stock quantity on the to date. The column toggles
    ''' are then locked.
    ''' </summary>
    Private Sub btnSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSummary.Click
        Try
            Dim objreceiveCol As DataColumn
            Dim objStrReturnCol As DataColumn
            Dim SecondSaleCol As DataColumn
            Dim objInventoryCol As DataColumn
            Dim dvProduct As DataView
            Dim dtShops As DataTable
            Dim dtSale As DataTable
            Dim strCondition As String
            Dim UC As UniqueConstraint
            Dim Sales As Double
            Dim RowIndex As String
            blnSummary = True
            strCondition = "Where 1=1"


            If IsValidate() = False Then Exit Sub
            ShowProgressBar("", Me)

            Application.DoEvents()
            Application.DoEvents()
            strCondition = strCondition & String.Format(" AND {0} ", ctrlProductSelection.WhereString)

            Application.DoEvents()
            Application.DoEvents()
            ' Lists the product items that pass the product selection filter. Their IDs restrict
            ' the closing stock below.
            strQry = "SELECT     PI.Product_Item_ID " & " FROM   dbo.tblProductItem PI INNER JOIN   dbo.tblDefProducts ON PI.Product_ID = tblDefProducts.product_id  INNER JOIN dbo.tblDefProductPrice ON PI.Product_Item_ID = dbo.tblDefProductPrice.product_item_id  " & strCondition
            Application.DoEvents()
            Application.DoEvents()
            Dim objDAL As New DALReports()
            Dim objdtProduct As DataTable
            objdtProduct = objDAL.GetDataTable(strQry)

            ' Joins the IDs with a leading comma, for example ",5,9,12", and the Mid call drops
            ' the first character to give "5,9,12". RowIndex here is a local, not the class-level
            ' field.
            For i As Integer = 0 To objdtProduct.Rows.Count - 1

                Application.DoEvents()
                RowIndex = RowIndex & "," & objdtProduct.Rows(i)("Product_Item_id")
            Next
            If Len(RowIndex) > 0 Then
                RowIndex = Mid(RowIndex, 2, Len(RowIndex))
            End If


            ' Closing stock for all items, with the All grouping word. Product_Item_ID and ShopID
            ' are made its primary key, so the procedure's rows must be unique on that pair.
            strQry = "Exec SP_Get_ItemClosingBalance_MultipleShops '" & Format(Me.dtpToDate.Value, "yyyy-MM-dd") & "', '" & lstShopInfo.SelectedIDs & "'," & CStr(lstShopInfo.ListItem.SelectedItems.Count) & ", 'All'"
            Dim objDaL1 As New DALReports
            Dim dtInvQty As DataTable
            dtInvQty = objDaL1.GetDataTable(strQry)
            dtInvQty.TableName = "objInv"

            Dim objkeyInv(1) As DataColumn
            objkeyInv(0) = dtInvQty.Columns("Product_Item_ID")
            objkeyInv(1) = dtInvQty.Columns("ShopID")
            dtInvQty.Constraints.Add("PK", objkeyInv, True)

            dvProduct = dtInvQty.DefaultView
            Application.DoEvents()
            Dim dv As DataView
            ' Keeps only the closing rows for the listed product items, copied to a new table for
            ' the per-shop sums below.
            dv = GetFilterDataFromDataTable(dtInvQty, "[Product_Item_ID] in (" & RowIndex & ")", "")
            Dim dt As New DataTable
            dt = dv.ToTable
            Application.DoEvents()

            Application.DoEvents()
            Application.DoEvents()
            dtShops = CreateShops()

            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            ' The first part sums return lines per shop and item and negates the sum. The second
            ' part sums ordinary sale lines. The outer query then adds both per shop. If a shop's
            ' return lines total -4 and its sales total 50, SalesReturns is 4 and NetSales below
            ' becomes 50 - 4 = 46.
            strQry = "select shopid, shop, sum(sales) as Sales, sum(salereturns) as SalesReturns from " & _
                        " (SELECT     dbo.tblSales.shop_id AS ShopID, '(' + dbo.tblDefShops.shop_code + ')   ' + dbo.tblDefShops.shop_name AS Shop, " & _
                        "   dbo.tblSalesLineItems.Product_Item_ID, NULL AS sales, SUM(dbo.tblSalesLineItems.qty) * - 1 AS SaleReturns " & _
                        " FROM         dbo.tblProductItem INNER JOIN dbo.tblDefProductPrice ON  " & _
                        " dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id INNER JOIN  " & _
                        " dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id INNER JOIN " & _
                        " dbo.tblSales INNER JOIN dbo.tblSalesLineItems ON dbo.tblSales.sale_id = dbo.tblSalesLineItems.sale_id AND  " & _
                        " dbo.tblSales.shop_id = dbo.tblSalesLineItems.shop_id ON  " & _
                        " dbo.tblProductItem.Product_Item_ID = dbo.tblSalesLineItems.Product_Item_ID INNER JOIN " & _
                        " dbo.tblDefShops ON dbo.tblSales.shop_id = dbo.tblDefShops.shop_id  " & _
                        " " & strCondition & _
                        " and (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(Me.dtpFromDate.Value.Date, "yyyy-MM-dd") & "' " & _
                        " AND '" & Format(Me.dtpToDate.Value.Date, "yyyy-MM-dd") & "') AND (tblSalesLineItems.is_return_item <> 0) " & _
                        " GROUP BY dbo.tblSales.shop_id, dbo.tblSalesLineItems.Product_Item_ID, dbo.tblDefShops.shop_code, dbo.tblDefShops.shop_name " & _
                        " HAVING      (tblSales.shop_id IN (" & Me.lstShopInfo.SelectedIDs & "))"
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()

            strQry = strQry & "Union "
            strQry = strQry & _
                                "  SELECT     tblSales.shop_id AS ShopID," & _
                                "'(' + dbo.tblDefShops.shop_code + ')   ' + dbo.tblDefShops.shop_name AS Shop, " & _
                                " tblSalesLineItems.Product_Item_ID, SUM(tblSalesLineItems.qty) AS Sales, null as saleReturns  " & _
                                " FROM         dbo.tblProductItem INNER JOIN  " & _
                                " dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id INNER JOIN " & _
                                " dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id INNER JOIN " & _
                                " dbo.tblSales INNER JOIN " & _
                                " dbo.tblSalesLineItems ON dbo.tblSales.sale_id = dbo.tblSalesLineItems.sale_id AND dbo.tblSales.shop_id = dbo.tblSalesLineItems.shop_id ON  " & _
                                " dbo.tblProductItem.Product_Item_ID = dbo.tblSalesLineItems.Product_Item_ID INNER JOIN " & _
                                " dbo.tblDefShops ON dbo.tblSales.shop_id = dbo.tblDefShops.shop_id   " & _
                                strCondition & _
                                "   and  (LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) BETWEEN '" & Format(Me.dtpFromDate.Value.Date, "yyyy-MM-dd") & "' AND '" & Format(Me.dtpToDate.Value.Date, "yyyy-MM-dd") & "') AND                      (tblSalesLineItems.is_return_item = 0) " & _
                                " GROUP BY dbo.tblSales.shop_id, dbo.tblSalesLineItems.Product_Item_ID, dbo.tblDefShops.shop_code, dbo.tblDefShops.shop_name  " & _
                                " HAVING      (tblSales.shop_id IN (" & Me.lstShopInfo.SelectedIDs & "))) a group by shopid, shop"

            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()

            Dim objDALSale As New DALReports()
            dtSale = objDALSale.GetDataTable(strQry)
            ' ShopID becomes the primary key so each shop's sales row can be found with Find. It
            ' is set only when rows exist, and the lookup below checks the same condition.
            If dtSale.Rows.Count > 0 Then
                UC = New UniqueConstraint("ShopID", dtSale.Columns("ShopID"), True)
                dtSale.Constraints.Add(UC)
            End If

            ' The four added columns are typed as text. A shop with no matching sales row keeps
            ' empty Sales, Return and NetSales cells.
            objReceiveCol = New DataColumn("Sales")

            objReceiveCol.DataType = System.Type.GetType("System.String")

            dtShops.Columns.Add(objReceiveCol)

            objStrReturnCol = New DataColumn("Return")

            objStrReturnCol.DataType = System.Type.GetType("System.String")

            dtShops.Columns.Add(objStrReturnCol)

            ' Add Net sales Column
            SecondSaleCol = New DataColumn("NetSales")

            SecondSaleCol.DataType = System.Type.GetType("System.String")

            dtShops.Columns.Add(SecondSaleCol)

            objInventoryCol = New DataColumn("Inventory")

            objInventoryCol.DataType = System.Type.GetType("System.String")

            dtShops.Columns.Add(objInventoryCol)

            For iDt As Integer = 0 To dtShops.Rows.Count - 1
                Application.DoEvents()
                Dim objRow As DataRow
                If dtSale.Rows.Count > 0 Then
                    If Not IsDBNull(dtSale.Rows(0)("ShopID")) Then
                        objRow = dtSale.Rows.Find(dtShops.Rows(iDt)("ShopID"))
                        If Not objRow Is Nothing Then
                            Application.DoEvents()
                            dtShops.Rows(iDt)("Sales") = objRow("Sales")
                            dtShops.Rows(iDt)("Return") = objRow("SalesReturns")
                            ' Val treats a null Sales or SalesReturns cell as 0, so a shop with
                            ' only sales shows its sales as net.
                            dtShops.Rows(iDt)("NetSales") = Val(objRow("Sales") & "") - Val(objRow("SalesReturns") & "")
                        End If
                    End If
                End If

                Application.DoEvents()
                ' Inventory is the sum of ClosingQty over the filtered closing rows for this shop.
                ' A null sum, where the shop has no rows, becomes 0.
                Sales = IIf(IsDBNull(dt.Compute("Sum( " & dt.Columns("ClosingQty").ToString & ")", "ShopID=" & dtShops.Rows(iDt)("ShopID") & "")), 0, dt.Compute("Sum( " & dt.Columns("ClosingQty").ToString & ")", "ShopID=" & dtShops.Rows(iDt)("ShopID") & ""))
                dtShops.Rows(iDt)("Inventory") = Sales
            Next
            ' Marks the grid as a summary, so the product-detail and column-toggle handlers leave
            ' it alone.
            blnReportType = True

            Application.DoEvents()

            Application.DoEvents()
            Application.DoEvents()
            grdAllRecords.DataSource = dtShops
            grdAllRecords.RetrieveStructure()

            TabCategoryWiseSalesReport.SelectTab(TabPgResult)
            Cursor = Cursors.Default
            ' Hides the two ID and code columns and renames the shop and net sales captions.
            ' Inventory is hidden unless closing stock is ticked.
            grdAllRecords.RootTable.Columns("ShopID").Visible = False
            grdAllRecords.RootTable.Columns("ShopCode").Visible = False
            grdAllRecords.RootTable.Columns("ShopName").Caption = "Shop"

            grdAllRecords.RootTable.Columns("NetSales").Caption = "Net Sales"

            If chkClosing.Checked = False Then
                grdAllRecords.RootTable.Columns("Inventory").Visible = False
            End If

            ' These toggles address detailed-report columns by position, so they are disabled
            ' while the summary is shown. The report button re-enables the sales pair.
            chkSalesQty.Enabled = False
            chkSalesValue.Enabled = False
            chkClosingQty.Enabled = False
            chkClosingValue.Enabled = False
            chkPrdDetail.Enabled = False
            EndProgressBar(Me)

        Catch ex As Exception
            EndProgressBar(Me)
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region


    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            ' Index 0 of the template list resets the options to their defaults. Any other index
            ' loads saved values from tbl, finding each row by the control's name and reading its
            ' Key_Values column, so tbl needs a primary key on that name. Checkbox values rely on
            ' VB's conversion of the stored text. A missing row makes Find return Nothing, and the
            ' resulting error is shown.
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                Me.cmbView.SelectedText = String.Empty
                Me.cmbViewOption.SelectedText = String.Empty
                Me.chkClosing.Checked = False
                Me.chkClosingQty.Checked = False
                Me.chkClosingValue.Checked = False
                Me.chkSalesQty.Checked = False
                Me.chkSalesValue.Checked = False
                Me.chkPrdDetail.Checked = False
                Me.dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime().Date.AddMonths(-1)
                Me.dtpToDate.Value = CBOCollectionDAL.GetServerDateTime().Date
                Exit Sub
            Else
                Me.cmbView.Text = tbl.Rows.Find(Me.cmbView.Name)("Key_Values")
                Me.cmbViewOption.Text = tbl.Rows.Find(Me.cmbViewOption.Name)("Key_Values")
                Me.chkClosing.Checked = tbl.Rows.Find(Me.chkClosing.Name)("Key_Values")
                Me.chkClosingQty.Checked = tbl.Rows.Find(Me.chkClosingQty.Name)("Key_Values")
                Me.chkClosingValue.Checked = tbl.Rows.Find(Me.chkClosingValue.Name)("Key_Values")
                Me.chkSalesQty.Checked = tbl.Rows.Find(Me.chkSalesQty.Name)("Key_Values")
                Me.chkSalesValue.Checked = tbl.Rows.Find(Me.chkSalesValue.Name)("Key_Values")
                Me.chkPrdDetail.Checked = tbl.Rows.Find(Me.chkPrdDetail.Name)("Key_Values")
            End If


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub txtQtyWidth_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtQtyWidth.TextChanged

    End Sub

    ''' <summary>
    ''' Sets the width of every quantity column, starting at the first shop column and stepping 2 up
    ''' to intColCount - 1, so the total columns are included. Example: a width of 80 under Don't
    ''' Sum with intCount 6 applies to columns 6, 8, 10 and so on. Empty, zero or non-numeric text
    ''' is ignored.
    ''' </summary>
    Private Sub txtQtyWidth_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQtyWidth.Validated
       
        Dim intCol As Integer
        Dim colstart As Integer
        If Val(txtQtyWidth.Text) <= 0 Then Exit Sub
        If cmbViewOption.SelectedItem.ToString = "Don't Sum" Then
            colstart = grdAllRecords.RootTable.Columns("Product_Item_ID").Index + 1
        Else
            colstart = grdAllRecords.RootTable.Columns("Product_Item_ID").Index + 1
        End If
        If grdAllRecords.RootTable.Columns.Count >= intColCount Then
            For intCol = colstart To intColCount - 1 Step 2
                grdAllRecords.RootTable.Columns(intCol).Width = CInt(Val(txtQtyWidth.Text))
            Next
        End If

    End Sub

    Private Sub txtValueWidth_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValueWidth.TextChanged

    End Sub

    ''' <summary>
    ''' Same as the quantity width, but starts one column later, so it covers every value column of
    ''' each pair.
    ''' </summary>
    Private Sub txtValueWidth_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValueWidth.Validated

        Dim intCol As Integer
        Dim colstart As Integer
        If Val(txtValueWidth.Text) <= 0 Then Exit Sub
        If cmbViewOption.SelectedItem.ToString = "Don't Sum" Then
            colstart = grdAllRecords.RootTable.Columns("Product_Item_ID").Index + 1
        Else
            colstart = grdAllRecords.RootTable.Columns("Product_Item_ID").Index + 1
        End If
        If Val(txtValueWidth.Text) > 0 AndAlso grdAllRecords.RootTable.Columns.Count >= intColCount Then

            For intCol = colstart + 1 To intColCount - 1 Step 2
                grdAllRecords.RootTable.Columns(intCol).Width = CInt(Val(txtValueWidth.Text))
            Next
        End If

    End Sub

    Private Sub chkClosing_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkClosing.CheckedChanged
        ' Including stock in transit only makes sense with closing stock, so the option is enabled
        ' only while closing stock is ticked.
        chkIncludeInTransit.Enabled = chkClosing.Checked
    End Sub

    ''' <summary>
    ''' Marks the top rows by the current column. The grid's sort keys and groups are saved and
    ''' cleared, and the grid is sorted by the current column, descending for Top and ascending
    ''' otherwise. The Product_item_id of the first N record rows is collected into RowIndex, the
    ''' grid is refetched, and the original sort keys and groups are restored.
    ''' </summary>
    Private Sub btnGridFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridFormat.Click
        Dim frm As New frmGridFormating
        frm.ShowDialog()
        If frm.ApplyFormat Then
            If Me.grdAllRecords.Col >= 0 Then
                SelectedColumn = Me.grdAllRecords.Col
                Dim objsortKey As New GridEXSortKey
                Dim SortArray() As Janus.Windows.GridEX.GridEXSortKey
                Dim groupArray() As Janus.Windows.GridEX.GridEXGroup

                objsortKey.Column = Me.grdAllRecords.RootTable.Columns(Me.grdAllRecords.Col)
                If frm.optTop.Checked Then
                    objsortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Descending
                Else
                    objsortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending
                End If

                ' Copies of the existing sort keys and groups, taken before clearing. An empty
                ' collection gives an empty array, and AddRange later restores nothing.
                ReDim SortArray(Me.grdAllRecords.RootTable.SortKeys.Count - 1)
                ReDim groupArray(Me.grdAllRecords.RootTable.Groups.Count - 1)


                Dim i, j, k As Integer
                For i = 0 To Me.grdAllRecords.RootTable.SortKeys.Count - 1
                    SortArray(i) = Me.grdAllRecords.RootTable.SortKeys(i)
                Next
                For j = 0 To Me.grdAllRecords.RootTable.Groups.Count - 1
                    groupArray(j) = Me.grdAllRecords.RootTable.Groups(j)
                Next


                Me.grdAllRecords.RootTable.Groups.Clear()
                Me.grdAllRecords.RootTable.SortKeys.Clear()

                Me.grdAllRecords.RootTable.SortKeys.Add(objsortKey)

                TopValues_Sorting = frm.TopValues
                Color_Sorting = frm.GridColor
                objFormatStyle = New GridEXFormatStyle()
                objFormatStyle.BackColor = Color_Sorting
                RowIndex = ""
                ' Reads at most TopValues rows, or fewer when the grid has fewer, and skips group
                ' and total rows. For example, with TopValues 3, RowIndex becomes ",12,7,30"
                ' before the leading comma is trimmed.
                For k = 0 To Math.Min(TopValues_Sorting, Me.grdAllRecords.RowCount) - 1
                    If Me.grdAllRecords.GetRow(k).RowType = Janus.Windows.GridEX.RowType.Record Then
                        RowIndex = RowIndex & "," & Me.grdAllRecords.GetRow(k).Cells("Product_item_id").Text
                    End If
                Next
                RowIndex = Mid(RowIndex, 2, Len(RowIndex))
                Me.grdAllRecords.Refetch()
                ' The temporary sort key is removed and the saved sort keys and groups are put
                ' back, while RowIndex keeps the picked IDs.
                TopValues_Sorting = Nothing
                Me.grdAllRecords.RootTable.SortKeys.Remove(objsortKey)
                Me.grdAllRecords.RootTable.SortKeys.AddRange(SortArray)
                Me.grdAllRecords.RootTable.Groups.AddRange(groupArray)

            End If
        End If
        frm.Dispose()

    End Sub

End Class
