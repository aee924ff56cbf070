' Fills the product definition form from the row selected in the product list grid, loading only
' the controls of the tab that is open at the time. The selected row's first cell becomes the
' form-level key mPKId, and other cells are read by fixed column position into the detail
' controls. Sizes, combinations, prices, assembly parts and opening stock are fetched through
' DAL.ProductDAL and DAL.DALReports using that key. Number formats come from the shared
' gintAmountRound and gintQtyRound settings, and ApplySecurity sets the form's mode for the tab
' being filled. Any exception is caught once at the end and shown as a message, leaving whatever
' controls were already filled.
#Region "Imports"

Imports Janus.Windows.GridEX
Imports Utility.Utility

#End Region


Partial Public Class frmDefProduct
    Inherits System.Windows.Forms.Form

#Region "Grid Events"
    ''' <summary>
    ''' Runs when the list selection changes and chooses its work by TabProduct.SelectedIndex. Tabs
    ''' 0 and 5 share the full detail form, 1 is prices, 2 is barcodes and 4 is opening stock. Tab 3
    ''' (assembly) is tested separately afterwards. Every cell is read by position, so the column
    ''' order of GrdAllRecords' data source must not change without updating these indexes.
    ''' </summary>
    Private Sub GrdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' An empty list clears the form and stops here, before any cell is read, because
            ' GetValue would have no row to read from.
            If GrdAllRecords.RecordCount = 0 Then
                ReSetControls("")
                Exit Sub
            End If
            ' The grid's new-record row has no data, so the selection is moved to the first real
            ' row before any cell is read.
            If GrdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.NewRecord And GrdAllRecords.RecordCount > 0 Then
                GrdAllRecords.Row = 0
            End If
            ' Column 0 is the product key, and it is stored in mPKId because later calls depend on
            ' it: the price, reorder and average-cost lookups, and the opening-stock query built
            ' below.
            mPKId = CInt(GrdAllRecords.GetValue(0).ToString)
            ' The average cost is fetched for every tab, but only the detail tabs use it, when
            ' filling txtAvgCost.
            Dim mAvgCost As Double = (New DAL.ProductDAL).GetAverageCost(mPKId)
            If TabProduct.SelectedIndex = 0 Or TabProduct.SelectedIndex = 5 Then

                ' GraphicsUnit.Document is 1/300 inch, so 48.25 units is about 0.16 inch, roughly
                ' an 11.6-point bold heading. The same font is used for each tab's product banner.
                lblProductInfo3.Font = New Font(FontFamily.GenericSansSerif, 48.25, FontStyle.Bold, GraphicsUnit.Document)

                ' The banner joins the code and name captions with the row's values, for example
                ' "Code = [P001]" followed by eight spaces and "Name = [Shirt]" when the captions
                ' read Code and Name.
                lblProductInfo3.Text = lblProductCode.Text & " = [" & GrdAllRecords.GetValue(2).ToString & "]" & Space(8) & _
                                        lblProductName.Text & " = [" & GrdAllRecords.GetValue(3).ToString & "]"

                ' The product code is written both to the control's inner text box and to the
                ' control itself.
                UiCtrlProductCode1.txtProductCode.Text = IIf(IsDBNull(GrdAllRecords.GetValue(2).ToString), "", GrdAllRecords.GetValue(2).ToString)
                UiCtrlProductCode1.Text = IIf(IsDBNull(GrdAllRecords.GetValue(2).ToString), "", GrdAllRecords.GetValue(2).ToString)

                txtName.Text = "" & GrdAllRecords.GetValue(3).ToString


                txtVendorCode.Text = IIf(IsDBNull(GrdAllRecords.GetValue(40).ToString), "", GrdAllRecords.GetValue(40).ToString)


                ' Column 49 holds only a file name, resolved under the application's
                ' Images\Products folder. A blank name shows the shared noImageAvailable picture
                ' and clears strImageFileName so no product image is linked. A Nothing cell leaves
                ' both the picture and strImageFileName as they were.
                Try
                    If GrdAllRecords.GetValue(49) Is Nothing = False Then
                        If GrdAllRecords.GetValue(49).ToString.Trim.Length > 0 Then
                            pbProductImage.ImageLocation = Application.StartupPath & "\Images\Products\" & GrdAllRecords.GetValue(49).ToString
                            strImageFileName = Application.StartupPath & "\images\Products\" & GrdAllRecords.GetValue(49).ToString
                        Else
                            pbProductImage.ImageLocation = Application.StartupPath & "\Images\noImageAvailable.jpg"
                            strImageFileName = ""
                        End If
                    End If
                Catch ex As System.IO.FileNotFoundException
                    pbProductImage.ImageLocation = Application.StartupPath & "\Images\noImageAvailable.jpg"
                    strImageFileName = ""
                End Try
                ' Each lookup list is selected by the key stored in its column. An empty cell
                ' selects value 0 instead, for example an empty category cell gives SelectedValue
                ' 0.
                ddlCategory.SelectedValue = IIf(IsDBNull(GrdAllRecords.GetValue(4).ToString) Or GrdAllRecords.GetValue(4).ToString = "", 0, GrdAllRecords.GetValue(4))
                ddlSubCategory.SelectedValue = IIf(IsDBNull(GrdAllRecords.GetValue(6).ToString) Or GrdAllRecords.GetValue(6).ToString = "", 0, GrdAllRecords.GetValue(6))
                ddlProductGroup.SelectedValue = IIf(IsDBNull(GrdAllRecords.GetValue(12).ToString) Or GrdAllRecords.GetValue(12).ToString = "", 0, GrdAllRecords.GetValue(12))
                ddlProductVariable1.SelectedValue = IIf(IsDBNull(GrdAllRecords.GetValue(14).ToString) Or GrdAllRecords.GetValue(14).ToString = "", 0, GrdAllRecords.GetValue(14))
                ddlProductVariable2.SelectedValue = IIf(IsDBNull(GrdAllRecords.GetValue(32).ToString) Or GrdAllRecords.GetValue(32).ToString = "", 0, GrdAllRecords.GetValue(32))
                ddlCalSeason.SelectedValue = IIf(IsDBNull(GrdAllRecords.GetValue(10).ToString) Or GrdAllRecords.GetValue(10).ToString = "", 0, GrdAllRecords.GetValue(10))
                ddlProductVariable4.SelectedValue = IIf(IsDBNull(GrdAllRecords.GetValue(8).ToString) Or GrdAllRecords.GetValue(8).ToString = "", 0, GrdAllRecords.GetValue(8))
                ddlProductVariable5.SelectedValue = IIf(IsDBNull(GrdAllRecords.GetValue(34).ToString) Or GrdAllRecords.GetValue(34).ToString = "", 0, GrdAllRecords.GetValue(34))
                ddlProductVariable3.SelectedValue = IIf(IsDBNull(GrdAllRecords.GetValue(22).ToString) Or GrdAllRecords.GetValue(22).ToString = "", 0, GrdAllRecords.GetValue(22))
                ddlAcquireType.SelectedValue = IIf(IsDBNull(GrdAllRecords.GetValue(28).ToString) Or GrdAllRecords.GetValue(28).ToString = "", 0, GrdAllRecords.GetValue(28))
                ddlPurchaseType.SelectedValue = IIf(IsDBNull(GrdAllRecords.GetValue(26).ToString) Or GrdAllRecords.GetValue(26).ToString = "", 0, GrdAllRecords.GetValue(26))
                ddlSupplier.SelectedValue = IIf(IsDBNull(GrdAllRecords.GetValue(30).ToString) Or GrdAllRecords.GetValue(30).ToString = "", 0, GrdAllRecords.GetValue(30))
                ddlManufacturer.SelectedValue = IIf(IsDBNull(GrdAllRecords.GetValue(24).ToString) Or GrdAllRecords.GetValue(24).ToString = "", 0, GrdAllRecords.GetValue(24))

                ' The product type column accepts both numeric and text forms: "1" or "Basic"
                ' gives ProductType "B", while "2", "0", "Assembly" or "Designed" gives "A". Any
                ' other value leaves both option buttons and ProductType unchanged from the
                ' previous product.
                If Not IsDBNull(GrdAllRecords.GetValue(19).ToString) Or GrdAllRecords.GetValue(19).ToString = "" Then
                    Select Case GrdAllRecords.GetValue(19).ToString
                        Case "1", "Basic"
                            Me.optBasic.Checked = True
                            ProductType = "B"
                        Case "2", "0", "Assembly", "Designed"
                            Me.optDesigned.Checked = True
                            ProductType = "A"
                    End Select
                End If

                ' The purchase unit list is moved back to its first entry before its text is
                ' overwritten from column 42. An empty cell writes "0".
                If ddlPurConUnit.SelectedIndex > 0 Then Me.ddlPurConUnit.SelectedIndex = 0
                Me.ddlPurConUnit.Text = IIf(IsDBNull(GrdAllRecords.GetValue(42).ToString) Or GrdAllRecords.GetValue(42).ToString = "", 0, GrdAllRecords.GetValue(42).ToString)

                If IsDBNull(GrdAllRecords.GetValue(43).ToString) Or GrdAllRecords.GetValue(43).ToString = "" Then
                    Me.txtPurConFactor.Text = 0
                Else
                    ' The conversion factor is rounded to whole numbers when Rounding_Factor is
                    ' unset or "0", and to DiscRound places otherwise. Math.Round rounds halves to
                    ' even, so 2.5 becomes 2 with no decimals. If DiscRound were 2, 1.256 would
                    ' show as 1.26.
                    If GetSystemConfigurationValue("Rounding_Factor") = "" Or GetSystemConfigurationValue("Rounding_Factor") = "0" Then
                        Me.txtPurConFactor.Text = (System.Math.Round(CDbl(GrdAllRecords.GetValue(43).ToString), 0))
                    Else
                        Me.txtPurConFactor.Text = (System.Math.Round(CDbl(GrdAllRecords.GetValue(43).ToString), DiscRound))
                    End If

                End If

                ' Whichever rounding factor is configured, the piece count in column 16 is rounded
                ' to DiscRound places, and an empty cell leaves the box blank.
                If GetSystemConfigurationValue("Rounding_Factor") = "" Or GetSystemConfigurationValue("Rounding_Factor") = "0" Then
                    If GrdAllRecords.GetValue(16).ToString = "" Or GrdAllRecords.GetValue(16).ToString = String.Empty Then
                        Me.txtNoPieces.Text = ""
                    Else
                        Me.txtNoPieces.Text = System.Math.Round(CDbl(GrdAllRecords.GetValue(16).ToString), DiscRound)
                    End If

                Else
                    If GrdAllRecords.GetValue(16).ToString = "" Or GrdAllRecords.GetValue(16).ToString = String.Empty Then
                        Me.txtNoPieces.Text = ""
                    Else
                        Me.txtNoPieces.Text = System.Math.Round(CDbl(GrdAllRecords.GetValue(16).ToString), DiscRound)
                    End If

                End If

                ' Column 44 chooses the price basis: "1" or "True" selects retail price, and any
                ' other text selects purchase price.
                If Not IsDBNull(GrdAllRecords.GetValue(44).ToString) Or GrdAllRecords.GetValue(44).ToString = "" Then
                    Select Case GrdAllRecords.GetValue(44).ToString
                        Case "1", "True"
                            Me.optSTatRetailPrice.Checked = True
                        Case Else
                            Me.optSTatPurchasePrice.Checked = True
                    End Select
                End If

                If IsDBNull(GrdAllRecords.GetValue(45).ToString) Or GrdAllRecords.GetValue(45).ToString = "" Then
                    ' Amount fields use a pattern built from gintAmountRound. With 0 the pattern
                    ' is "###,###,##0", and with 2 it is "###,###,##0.00", so 1234.5 shows as
                    ' "1,234.50". An empty sales tax cell shows zero in the same format.
                    txtSalesTax.Text = Format(System.Math.Round(0I, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                Else
                    txtSalesTax.Text = Format(System.Math.Round(Val(GrdAllRecords.GetValue(45).ToString), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                End If
                ' Column 48 sets the VAT kind before the amount is written: "0" or "Percentage"
                ' selects percentage, and anything else selects a fixed value.
                If Not IsDBNull(GrdAllRecords.GetValue(48).ToString) Or GrdAllRecords.GetValue(48).ToString = "" Then
                    Select Case GrdAllRecords.GetValue(48).ToString
                        Case "0", "Percentage"
                            Me.optVATPercentage.Checked = True
                        Case Else
                            Me.optVATValue.Checked = True
                    End Select
                End If
                If IsDBNull(GrdAllRecords.GetValue(47).ToString) Or GrdAllRecords.GetValue(47).ToString = "" Then
                    txtVAT.Text = Format(System.Math.Round(0I, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                Else
                    If Me.optVATPercentage.Checked Then
                        ' When decimal entry is enabled, the percentage option's change handler is
                        ' run before the VAT amount is written, so whatever it sets on the VAT box
                        ' takes effect first.
                        If Val(GetSystemConfigurationValue("isEnableDecimalPoint") & "") > 0 Then
                            optVATPercentage_CheckedChanged(optVATPercentage, Nothing)
                        End If
                        txtVAT.Text = Format(System.Math.Round(Val(GrdAllRecords.GetValue(47).ToString), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                    Else
                        txtVAT.Text = Format(System.Math.Round(Val(GrdAllRecords.GetValue(47).ToString), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                    End If
                End If
                ' The cost mode is always reset to fixed cost for every product shown.
                Me.optFixedCost.Checked = True
                ' Column 21 only decides whether a cost exists; the amount shown is the DAL
                ' average cost fetched above. With decimal entry enabled it is formatted like
                ' other amounts. Otherwise it is rounded to a whole number without group
                ' separators, so 1234.56 shows "1235".
                If IsDBNull(GrdAllRecords.GetValue(21).ToString) Or GrdAllRecords.GetValue(21).ToString = "" Then
                    txtAvgCost.Text = Format(System.Math.Round(0I, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                Else
                    If Val(GetSystemConfigurationValue("isEnableDecimalPoint") & "") > 0 Then
                        txtAvgCost.Text = Format(System.Math.Round(mAvgCost, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                    Else

                        txtAvgCost.Text = System.Math.Round(Val(mAvgCost), 0)
                    End If
                End If

                ' The opening date defaults to the server date, not the local clock. With
                ' assortments disabled, the current price's start date replaces it, and
                ' DateTime.MinValue from the lookup means no start date is recorded.
                dtOpeningDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date
                If blnAssortmentEnabled = False Then
                    txtPrice.Text = Format(System.Math.Round((New DAL.ProductDAL).GetProductPrice(mPKId), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                    Dim dt As DateTime = (New DAL.ProductDAL).GetPriceStartDate(mPKId)
                    If dt.Date <> DateTime.MinValue.Date Then
                        dtOpeningDate.Value = (New DAL.ProductDAL).GetPriceStartDate(mPKId)
                    Else
                        dtOpeningDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date
                    End If
                    ' Reorder levels arrive as one comma-separated string, in the order minimum,
                    ' optimal, maximum, and it must hold at least three parts. With gintQtyRound
                    ' 0, "5,10,20" fills the boxes with 5, 10 and 20. An empty string shows zeros.
                    Dim str As String = (New DAL.ProductDAL).GetReOrderLevels(mPKId)
                    If str.ToString.Length > 0 Then
                        Dim arr() As String = str.Split(",")
                        txtMinimum.Text = Format(System.Math.Round(CType(CStr(arr(0)), Int32), gintQtyRound), IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound)))
                        txtOptimal.Text = Format(System.Math.Round(CType(arr(1), Integer), gintQtyRound), IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound)))
                        txtMaximum.Text = Format(System.Math.Round(CType(arr(2), Integer), gintQtyRound), IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound)))
                    Else
                        txtMinimum.Text = Format(System.Math.Round(0I, gintQtyRound), IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound)))
                        txtOptimal.Text = Format(System.Math.Round(0I, gintQtyRound), IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound)))
                        txtMaximum.Text = Format(System.Math.Round(0I, gintQtyRound), IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound)))
                    End If
                Else
                    ' With assortments enabled, no single product price is loaded, so the price
                    ' box shows zero.
                    txtPrice.Text = Format(System.Math.Round(0I, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                End If
                ' The quantity box is always cleared to zero, so entry starts fresh for each
                ' product.
                txtQty.Text = Format(System.Math.Round(0I, gintQtyRound), IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound)))

                If IsDBNull(GrdAllRecords.GetValue(20)) Then
                    chkActiveProduct.Checked = False
                Else
                    ' The cell text, such as "True" or "False", is converted to Boolean on
                    ' assignment. A DBNull cell unchecks the box.
                    chkActiveProduct.Checked = GrdAllRecords.GetValue(20).ToString
                End If
                dtCreationDate.Value = GrdAllRecords.GetValue(17).ToString
                txtTechDetails.Text = IIf(IsDBNull(GrdAllRecords.GetValue(36)), "", GrdAllRecords.GetValue(36).ToString)
                If IsDBNull(GrdAllRecords.GetValue(51)) Then
                    chkSetDefault.Checked = False
                Else
                    chkSetDefault.Checked = GrdAllRecords.GetValue(51).ToString
                End If
                ' The default size/colour flag is not stored in the list row, so it is unchecked
                ' each time.
                chkSetDefaultSizeColor.Checked = False
                If IsDBNull(GrdAllRecords.GetValue(39)) Then
                    chkUserPrice.Checked = False
                Else
                    chkUserPrice.Checked = GrdAllRecords.GetValue(39).ToString
                End If
                If IsDBNull(GrdAllRecords.GetValue(46)) Then
                    chkNoBarcodePrint.Checked = False
                Else
                    chkNoBarcodePrint.Checked = GrdAllRecords.GetValue(46).ToString
                End If
                ' The size grid lists every size, and its Selector flag is rebuilt for this
                ' product. All flags are cleared, then a row is ticked when its second column
                ' equals any "Size ID" the product has. Sorting the view on Selector descending
                ' lists the ticked sizes first. AcceptChanges stops these flag changes from
                ' counting as user edits before the totals are refreshed.
                If grdSizes.DataSource Is Nothing = False Then
                    Dim dt As DataTable = grdSizes.DataSource
                    Dim dt1 As DataTable = (New DAL.ProductDAL).GetProductSizes(GrdAllRecords.GetRow().Cells(0).Value)
                    For Each dr As DataRow In dt.Rows
                        dr("Selector") = False
                    Next
                    For Each dr1 As DataRow In dt1.Rows
                        For Each dr As DataRow In dt.Rows
                            If dr(1) = dr1("Size ID") Then
                                dr("Selector") = True
                            End If
                        Next
                    Next
                    dt.DefaultView.Sort = "Selector desc"
                    dt.AcceptChanges()
                    UpdateTotals(grdSizes.Name)
                End If
                ' The combination grid is re-marked the same way, matching column 1 against each
                ' "Combination ID" of the product.
                If grdCombinations.DataSource Is Nothing = False Then
                    Dim dt As DataTable = grdCombinations.DataSource
                    Dim dt1 As DataTable = (New DAL.ProductDAL).GetProductCombinations(GrdAllRecords.GetRow().Cells(0).Value)
                    For Each dr As DataRow In dt.Rows
                        dr("Selector") = False
                    Next
                    For Each dr1 As DataRow In dt1.Rows
                        For Each dr As DataRow In dt.Rows
                            If dr(1) = dr1("Combination ID") Then
                                dr("Selector") = True
                            End If
                        Next
                    Next
                    dt.DefaultView.Sort = "Selector desc"
                    dt.AcceptChanges()
                    UpdateTotals(grdCombinations.Name)
                End If
                ' Users without cost rights can see the cost but not change it or its mode.
                If gObjUserInfo.IsCostUser = False Then
                    txtAvgCost.Enabled = False
                    Me.optFixedCost.Enabled = False
                    Me.optPercentageCost.Enabled = False
                End If
                ' The code control is flagged as a new record and the form is put in Delete mode
                ' through ApplySecurity after loading.
                Me.UiCtrlProductCode1.IsNewRecord = True
                ApplySecurity(EnumDataMode.Delete, 0)
            ElseIf TabProduct.SelectedIndex = 1 Then
                lblProductInfo1.Font = New Font(FontFamily.GenericSansSerif, 48.25, FontStyle.Bold, GraphicsUnit.Document)

                lblProductInfo1.Text = lblProductCode.Text & " = [" & GrdAllRecords.GetValue(2).ToString & "]" & Space(8) & _
                                        lblProductName.Text & " = [" & GrdAllRecords.GetValue(3).ToString & "]"

                ' DoEvents lets the banner repaint before the database calls below hold up the UI
                ' thread.
                Application.DoEvents()
                Dim objc As New DAL.ProductDAL
                Dim dt6 As New DataTable

                ' The price tab shows the product's sizes and combinations unchecked with totals,
                ' and column 2 in each cannot be selected. Clearing the sort keys keeps the rows
                ' in the order the DAL returned.
                dt6 = objc.GetProductSizes(CInt(GrdAllRecords.GetValue(0).ToString))
                grdProductSizes.DataSource = dt6
                grdProductSizes.UnCheckAllRecords()
                grdProductSizes.RootTable.SortKeys.Clear()
                dt6 = Nothing
                grdProductSizes.RootTable.Columns(2).Selectable = False
                grdProductSizes.TotalRow = InheritableBoolean.True
                UpdateTotals(grdProductSizes.Name)
                Dim dt7 As New DataTable
                dt7 = objc.GetProductCombinations(CInt(GrdAllRecords.GetValue(0).ToString))
                grdProductCombinations.DataSource = dt7
                grdProductCombinations.RootTable.Columns(1).FormatString = ""
                grdProductCombinations.RootTable.Columns(1).Visible = False
                grdProductCombinations.UnCheckAllRecords()
                dt7 = Nothing
                grdProductCombinations.RootTable.Columns(2).Selectable = False
                grdProductCombinations.TotalRow = InheritableBoolean.True
                UpdateTotals(grdProductCombinations.Name)
                grdProductCombinations.RootTable.SortKeys.Clear()
                Dim dtPrices As New DataTable
                ' The price grid's layout is cleared and rebuilt from each result, because
                ' RetrieveStructure takes its columns from whatever table GetProductPrices
                ' returns. ApplyGridSettings then reapplies the saved "ProductPrice" settings.
                grdProductPrice.ClearStructure()
                dtPrices = objc.GetProductPrices(CInt(GrdAllRecords.GetValue(0).ToString), False)
                grdProductPrice.DataSource = dtPrices
                grdProductPrice.RetrieveStructure()
                ApplyGridSettings("ProductPrice")
                ' With no price rows there is no row to select, so the price grid's selection
                ' handler is called directly to run its logic for the empty grid.
                If grdProductPrice.RowCount = 0 Then grdProductPrice_SelectionChanged(grdProductPrice, Nothing)
                dtPrices = Nothing
                objc = Nothing
            ElseIf TabProduct.SelectedIndex = 2 Then
                lblProductInfo2.Text = lblProductCode.Text & " = [" & GrdAllRecords.GetValue(2).ToString & "]" & Space(8) & _
                       lblProductName.Text & " = [" & GrdAllRecords.GetValue(3).ToString & "]"
                lblProductInfo2.Font = New Font(FontFamily.GenericSansSerif, 48.25, FontStyle.Bold, GraphicsUnit.Document)

                Application.DoEvents()

                Dim objc As New DAL.ProductDAL
                Dim dt8 As New DataTable
                ' The barcode tab loads the same size and combination lists as the price tab into
                ' its own grids, again with column 2 not selectable and a total row.
                dt8 = objc.GetProductSizes(CInt(GrdAllRecords.GetValue(0).ToString))
                grdBarcodeSizes.DataSource = dt8
                dt8 = Nothing
                grdBarcodeSizes.RootTable.Columns(2).Selectable = False
                grdBarcodeSizes.TotalRow = InheritableBoolean.True
                Dim dt9 As New DataTable
                dt9 = objc.GetProductCombinations(CInt(GrdAllRecords.GetValue(0).ToString))
                grdBarcodeCombinitions.DataSource = dt9
                dt9 = Nothing
                grdBarcodeCombinitions.RootTable.Columns(2).Selectable = False
                grdBarcodeCombinitions.TotalRow = InheritableBoolean.True
                objc = Nothing
                ' The barcode tab opens in the list's New_ mode, which turns navigation on.
                ApplySecurity(EnumDataMode.New_, 0)


            ElseIf TabProduct.SelectedIndex = 4 Then

                lblProductInfoOpeningStock.Text = lblProductCode.Text & " = [" & GrdAllRecords.GetValue(2).ToString & "]" & Space(8) & _
                           lblProductName.Text & " = [" & GrdAllRecords.GetValue(3).ToString & "]"
                lblProductInfoOpeningStock.Font = New Font(FontFamily.GenericSansSerif, 48.25, FontStyle.Bold, GraphicsUnit.Document)
                ' The product key is joined into the SQL text. Each item row is joined to its
                ' size, its colour and only its open price row, the one whose end_date is null. An
                ' item with no open price is therefore left out, and one with two open prices
                ' would appear twice.
                Dim strQuery As String = "SELECT  tblProductItem.Product_Item_ID, " & _
                                "   tblDefSizes.field_name AS [Size Name], " & _
                                "tblDefSizes.field_code AS [Size Code], tblDefCombinitions.field_name AS [Color Name], " & _
                                " tblDefCombinitions.field_code AS [Color Code], avg_Cost_price as [Cost Price], " & _
                                "Product_price as [Retail Price] FROM         tblProductItem INNER JOIN " & _
                                " tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id " & _
                                "INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id " & _
                                "inner join tbldefproductPrice on tblProductItem.Product_Item_ID = tbldefproductprice.Product_item_id " & _
                                "WHERE     (tblProductItem.Product_ID = " & mPKId & ") and tbldefProductPrice.end_date is null"
                Dim dt As DataTable
                dt = (New DAL.DALReports).GetDataTable(strQuery, Nothing, CommandType.Text)
                ' "Opening" starts empty for the user to type into. "Opening Value" is a
                ' DataColumn expression that recalculates from it: a cost price of 50 with an
                ' opening of 4 gives 200. It stays null while Opening is empty.
                dt.Columns.Add("Opening", GetType(Double))
                dt.Columns.Add("Opening Value", GetType(Double), "[Cost Price] * Opening")

                grdOpeningStock.DataSource = dt
                grdOpeningStock.RetrieveStructure()
                ApplyGridSettings(Me.grdOpeningStock.Name)
            End If

            ' This check is separate from the chain above, so the assembly tab is handled here and
            ' every other tab falls to the Else, which updates the position label.
            If TabProduct.SelectedIndex = 3 Then
                ' Any assembly data held from the previous product is dropped before the new one
                ' is loaded.
                dtAssembly = Nothing
                txtAssemblyProduct.Text = GrdAllRecords.GetValue(2).ToString

                lblProductInfoAssembly.Text = lblProductCode.Text & " = [" & GrdAllRecords.GetValue(2).ToString & "]" & Space(8) & _
                                        lblProductName.Text & " = [" & GrdAllRecords.GetValue(3).ToString & "]"

                lblProductInfoAssembly.Font = New Font(FontFamily.GenericSansSerif, 48.25, FontStyle.Bold, GraphicsUnit.Document)

                Dim objc As New DAL.ProductDAL

                txtAssemblyProduct.LastKeyPressed = Keys.None
                ' The parts are looked up by txtAssemblyProduct.ProductItemID, read after the
                ' product code has been written into that box.
                Dim dtAssemblyItems As DataTable = objc.GetAssembly(txtAssemblyProduct.ProductItemID)
                If dtAssemblyItems.Rows.Count > 0 Then

                    Dim drAsg As DataRow
                    Dim dr As DataRow
                    ' The Delete column caption comes from the data-dictionary entry for
                    ' btnGridDelete, in the column named by gstrSystemLanguage. The loop reads the
                    ' first matching row, so that entry must exist.
                    Dim ArrLanguage As DataView = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.DDorderingOrder.ToString), "[Control Type] = 'DataDictionary' AND [Control Name] ='btnGridDelete'", "")

                    ' Each part's open retail price and average cost are looked up again by item
                    ' ID, and the net amounts are Qty times the price. For example, Qty 3 at a
                    ' price of 120 gives a net retail amount of 360. A lookup that finds no row
                    ' leaves that part's columns as GetAssembly returned them.
                    For Each drAsg In dtAssemblyItems.Rows
                        dr = (New DAL.DALReports).ReturnDataRow("select product_price from tblDefProductPrice where end_date is Null and product_item_id = " & drAsg("ProductItemID") & " ", Nothing)
                        Dim drCP As DataRow = (New DAL.DALReports).ReturnDataRow("select Avg_Cost_Price from tblproductitem where  product_item_id = " & drAsg("ProductItemID") & " ", Nothing)
                        If dr IsNot Nothing Then
                            drAsg("Retail Price") = dr(0)
                            drAsg("Net Retail Amount") = drAsg("Qty") * dr(0)
                        End If
                        If drCP IsNot Nothing Then
                            drAsg("Cost Price") = drCP(0)
                            drAsg("Net Cost Amount") = drAsg("Qty") * drCP(0)
                        End If
                        drAsg("Delete") = ArrLanguage(0)(gstrSystemLanguage).ToString()
                    Next

                    ' The table is bound, then its grid layout and the saved "Assembly" settings
                    ' are applied. AcceptChanges makes the filled-in prices the table's unchanged
                    ' state, so they are not treated as pending edits.
                    grdAssembly.DataSource = dtAssemblyItems
                    grdAssembly.RetrieveStructure()
                    Me.uiCtrlProductCode.txtProductCode.Text = ""
                    ApplyGridSettings("Assembly")
                    ApplySecurity(EnumDataMode.Delete, "")
                    dtAssemblyItems.AcceptChanges()
                    dtAssembly = Nothing

                    txtAssemblyProduct.LastKeyPressed = Keys.None
                Else
                    ' A product with no parts opens the assembly tab in Edit (entry) mode with an
                    ' empty grid.
                    ApplySecurity(EnumDataMode.Edit, "")
                    grdAssembly.DataSource = Nothing
                End If

            Else
                ' The position label is one-based: row index 2 in a list of 10 products reads
                ' "Product 3 of 10".
                lblProductIndex.Text = "Product " & GrdAllRecords.GetRow.RowIndex + 1 & " of " & _
                                    GrdAllRecords.RecordCount
            End If

        Catch ex As Exception
            ' Any failure on any tab stops the load at that point and shows only the exception
            ' message, leaving the controls already filled in place.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region
End Class
