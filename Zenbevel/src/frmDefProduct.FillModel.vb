' Copies the product definition form's controls into model objects, and the Condition string picks
' which model is built. "Product" fills objProduct with the header fields, the sizes and
' combinations to link, and comma-separated ids of unticked sizes and combinations. "ProductPrice"
' fills objProductPrice with one ProductItem for each size and combination pair, and "Delete
' Product Price" sets only the price keys. "ProductAssembly" turns each assembly grid row into an
' entry tagged by its row state, and a condition equal to cmbOpeningShop's name builds an
' opening-stock SupplierInvoice in mobjModel. Results go only into form-level fields, so the code
' that saves them must call FillModel with the matching condition first, and an unknown condition
' changes nothing.
Imports Utility
Imports System.Windows.Forms
Imports Model
Imports Janus.Windows.GridEX

Partial Public Class frmDefProduct
    Inherits Form
    Implements IGeneral


#Region "Un-implemented Methods"

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        If Condition = "Product" Then
            Try
                ' A new Product is built on every call, so nothing from an earlier fill carries
                ' over into objProduct.
                objProduct = New Model.Product

                Dim objSizes As List(Of Model.Size) = New List(Of Model.Size)
                Dim objCombinations As List(Of Model.Combinations) = New List(Of Model.Combinations)


                Dim objProductDAL As New DAL.ProductDAL

                ' Without assortment the product gets exactly the line item's read-only size and
                ' combination. Rows(0) needs each filter to match at least one row; otherwise the
                ' index error reaches the Catch and is rethrown to the caller.
                If blnAssortmentEnabled = False Then
                    Dim dvSize, dvCombination As DataView
                    ' The filter is built by concatenating the selected value. For example, line
                    ' item 7 gives "[Line Item ID] = 7 AND [READ ONLY] = 'READONLY'".
                    dvSize = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.ProductSizes.ToString), "[Line Item ID] = " & ddlLineItem.SelectedValue & " AND [READ ONLY] = 'READONLY'", "")
                    Dim objSize As Model.Size = New Model.Size
                    objSize.SizeID = dvSize.ToTable.Rows(0).Item("Size ID")
                    objSizes.Add(objSize)
                    dvSize = Nothing

                    dvCombination = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.ProductCombinations.ToString), "[Line Item ID] = " & ddlLineItem.SelectedValue & " AND [READ ONLY] = 'READONLY'", "")
                    Dim objCombination As Model.Combinations = New Combinations
                    objCombination.CombinationID = dvCombination.ToTable.Rows(0).Item("Combinition ID")
                    objCombinations.Add(objCombination)
                    ' The reorder levels are set only when the decrypted "Version" setting equals
                    ' "1". Otherwise ReOrderLevel keeps whatever the Product constructor gave it.
                    If SymmetricEncryption.Decrypt(Utility.GetSystemConfigurationValue("Version"), "f") = "1" Then
                        objProduct.ReOrderLevel = New Model.ProductInventoryLevelAndBlock
                        With objProduct.ReOrderLevel
                            .ShopID = gObjUserInfo.ShopInfo.ShopID
                            ' A blank box gives 0, and any other text is converted implicitly, so
                            ' non-numeric text throws here.
                            .Min = IIf(txtMinimum.Text.Trim = "", 0, txtMinimum.Text)
                            .Opt = IIf(txtOptimal.Text.Trim = "", 0, txtOptimal.Text)
                            .Max = IIf(txtMaximum.Text.Trim = "", 0, txtMaximum.Text)
                            .strProducts = mPKId
                            ' The reorder entry points at the same size and combination ids that
                            ' were just added to the lists.
                            .strSizes = objSize.SizeID
                            .strCombinations = objCombination.CombinationID
                        End With

                    End If
                Else
                    ' With assortment on, the default checkbox takes the read-only size just like
                    ' the branch above. The combination is guarded by Count > 0, so a line item
                    ' with no read-only combination leaves the combination list empty.
                    If chkSetDefaultSizeColor.Checked = True Then
                        Dim dvSize, dvCombination As DataView
                        dvSize = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.ProductSizes.ToString), "[Line Item ID] = " & ddlLineItem.SelectedValue & " AND [READ ONLY] = 'READONLY'", "")
                        Dim objSize As Model.Size = New Model.Size
                        objSize.SizeID = dvSize.ToTable.Rows(0).Item("Size ID")
                        objSizes.Add(objSize)
                        dvSize = Nothing

                        dvCombination = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.ProductCombinations.ToString), "[Line Item ID] = " & ddlLineItem.SelectedValue & " AND [READ ONLY] = 'READONLY'", "")
                        If dvCombination.Count > 0 Then
                            Dim objCombination As Model.Combinations = New Combinations
                            objCombination.CombinationID = dvCombination.ToTable.Rows(0).Item("Combinition ID")
                            objCombinations.Add(objCombination)
                        End If
                    Else
                        ' Otherwise every row whose Selector column is True in the bound
                        ' DataTables is collected, and none ticked gives empty lists.
                        Dim drSizeRow As DataRow
                        For Each drSizeRow In CType(grdSizes.DataSource, DataTable).Rows
                            If drSizeRow("Selector") = True Then
                                Dim objSize As Model.Size = New Model.Size
                                objSize.SizeID = drSizeRow("Size ID")
                                objSizes.Add(objSize)
                            End If

                        Next
                        Dim drCombinationRow As DataRow
                        For Each drCombinationRow In CType(grdCombinations.DataSource, DataTable).Rows
                            If drCombinationRow("Selector") = True Then
                                Dim objCombination As Model.Combinations = New Combinations
                                objCombination.CombinationID = drCombinationRow("Combinition ID")
                                objCombinations.Add(objCombination)
                            End If

                        Next
                    End If
                End If
                ' GetChanges(Modified) returns only rows edited since the last AcceptChanges, or
                ' Nothing when there are none, hence the null check. Each edited row whose first
                ' grid column is now false adds the id from the second column. For example,
                ' unticking ids 4 and 9 gives "4, 9".
                strDeleteSizeIds = String.Empty
                ' The grid's column order matters here: column 0 must be the selector and column 1
                ' the id. Reordering the grid columns changes what is read.
                Dim dtSize As DataTable = CType(grdSizes.DataSource, DataTable).GetChanges(DataRowState.Modified)
                If Not dtSize Is Nothing Then
                    Dim dr As DataRow
                    For Each dr In dtSize.Rows
                        If CType(dr.Item(grdSizes.RootTable.Columns(0).Key), Boolean) = "False" Then
                            If strDeleteSizeIds = "" Then
                                strDeleteSizeIds = dr(grdSizes.RootTable.Columns(1).Key).ToString
                            Else
                                strDeleteSizeIds += ", " & dr(grdSizes.RootTable.Columns(1).Key).ToString
                            End If
                        End If
                    Next dr
                End If
                ' The same unticked-row rule builds the combination id list from grdCombinations.
                strDeleteCombinationIds = String.Empty
                Dim dtCombination As DataTable = CType(grdCombinations.DataSource, DataTable).GetChanges(DataRowState.Modified)
                If Not dtCombination Is Nothing Then
                    Dim dr As DataRow
                    For Each dr In dtCombination.Rows
                        If CType(dr.Item(grdCombinations.RootTable.Columns(0).Key), Boolean) = "False" Then
                            If strDeleteCombinationIds = "" Then
                                strDeleteCombinationIds = dr(grdCombinations.RootTable.Columns(1).Key).ToString
                            Else
                                strDeleteCombinationIds += ", " & dr(grdCombinations.RootTable.Columns(1).Key).ToString
                            End If
                        End If
                    Next dr
                End If

                With objProduct
                    .LineItemID = ddlLineItem.SelectedValue
                    ' The id is looked up by product code. A result of 0 means the lookup found
                    ' nothing, so the first cell of the current GrdAllRecords row is used instead.
                    .ProductID = objProductDAL.Get_ProductID(UiCtrlProductCode1.txtProductCode.Text)
                    If .ProductID = 0 Then .ProductID = GrdAllRecords.GetValue(0)
                    .ItemName = RemoveMultipleSpaces(txtName.Text)
                    .ProductCode = UiCtrlProductCode1.txtProductCode.Text
                    .ProductNumber = UiCtrlProductCode1.txtProductCode.Text
                    .OtherCode = txtVendorCode.Text
                    ' A newly picked image is named after the product code plus the picked file's
                    ' extension. For example, code "P100" with "shoe.JPG" gives "P100.JPG". When
                    ' no image is picked, an existing product keeps the names stored in column 49
                    ' of the current record.
                    If browseImage.FileName <> "" Then
                        .ProductThumbnail = UiCtrlProductCode1.txtProductCode.Text & System.IO.Path.GetExtension(browseImage.FileName)
                        .ProductPic = UiCtrlProductCode1.txtProductCode.Text & System.IO.Path.GetExtension(browseImage.FileName)
                    Else
                        If mPKId <> 0 AndAlso GrdAllRecords.RecordCount > 0 Then
                            .ProductThumbnail = GrdAllRecords.GetValue(49).ToString
                            .ProductPic = GrdAllRecords.GetValue(49).ToString
                        End If
                    End If
                    .CalendarSeasonID = ddlCalSeason.SelectedValue
                    .CategoryID = ddlCategory.SelectedValue
                    .SubCategoryID = ddlSubCategory.SelectedValue
                    .ProductGroupID = ddlProductGroup.SelectedValue
                    .AgeGroupsID = ddlProductVariable1.SelectedValue
                    .PackagingCodeId = ddlProductVariable2.SelectedValue
                    .ProductLifeType = ddlProductVariable3.SelectedValue
                    .Gender = ddlProductVariable4.SelectedValue
                    .ValueAdditionByID = ddlProductVariable5.SelectedValue
                    .SupplierID = ddlSupplier.SelectedValue
                    .AcquireType = ddlAcquireType.SelectedValue
                    .PurchaseType = ddlPurchaseType.SelectedValue
                    .ManufactureType = ddlManufacturer.SelectedValue
                    .PurConUnit = ddlPurConUnit.SelectedValue
                    ' TryParse leaves 0 on bad input. The value is then rounded to DiscRound
                    ' digits and converted to Int32, so with DiscRound 0 the text "2.6" becomes 3.
                    Double.TryParse(txtNoPieces.Text.Trim(), .NumberOfPieces)
                    .NumberOfPieces = Convert.ToInt32(Math.Round(.NumberOfPieces, DiscRound))
                    ' Basic is stored as 1 and any other design choice as 2.
                    .BasicDesigned = IIf(optBasic.Checked = True, 1, 2)
                    ' A blank box gives 0.0. Other text goes through CDbl, which throws on
                    ' non-numeric input.
                    .PurConFactor = IIf(txtPurConFactor.Text = String.Empty, 0.0, Math.Round(CDbl(txtPurConFactor.Text), DiscRound))
                    ' Val reads only the leading number and ignores the rest, so "17%" gives 17
                    ' and blank gives 0.
                    .SaleTax = Val(txtSalesTax.Text)
                    .TaxAtRetailPrice = IIf(optSTatRetailPrice.Checked = True, 1, 0)
                    .VAT = Val(txtVAT.Text)
                    ' VATType stores the caption text of whichever VAT option is selected, not a
                    ' code.
                    .VATType = IIf(optVATValue.Checked = True, optVATValue.Text, optVATPercentage.Text)
                    Double.TryParse(txtAvgCost.Text.Trim(), .AverageCost)
                    Double.TryParse(txtPrice.Text.Trim(), .Price)
                    ' The cost type is always 1 from this form.
                    .CostType = 1
                    .OpeningDate = dtOpeningDate.Value
                    .Status = IIf(chkActiveProduct.Checked = True, 1, 0)
                    .CreationDate = dtCreationDate.Value
                    .TechnicalDetails = txtTechDetails.Text
                    .IsDefault = IIf(chkSetDefault.Checked = True, 1, 0)
                    .IsUserDefine = IIf(chkUserPrice.Checked = True, 1, 0)
                    ' The value is 1 when the "no barcode print" box is checked, stored exactly as
                    ' the box reads.
                    .BarcodePrint = IIf(chkNoBarcodePrint.Checked = True, 1, 0)

                    ' The lists and delete strings built above are attached here, so their order
                    ' of building does not matter as long as it finishes before this block.
                    .Sizes = objSizes
                    .Combinations = objCombinations
                    .DeleteSizeIDs = strDeleteSizeIds
                    .DeleteCombinationIDs = strDeleteCombinationIds

                    ' The product activity log uses -1 as its shop id, unlike the opening-stock
                    ' log further down, which uses the chosen shop.
                    .ActivityLog.ShopID = -1
                    .ActivityLog.ScreenTitle = "Product Definition"
                    .ActivityLog.LogGroup = "Configuration"
                    .ActivityLog.UserID = gObjUserInfo.UserID
                End With
            Catch ex As Exception
                Throw ex
            Finally
                ' The picked file name is cleared even when filling fails. A later call then keeps
                ' the stored picture names unless a new image is chosen.
                browseImage.FileName = ""
            End Try
        ElseIf Condition = "ProductPrice" Then
            Try
                objProductPrice = New Model.ProductPrice

                Dim objSizes As List(Of Model.Size) = New List(Of Model.Size)
                Dim objCombinations As List(Of Model.Combinations) = New List(Of Model.Combinations)

                Dim objProductItems As List(Of Model.ProductItem) = New List(Of Model.ProductItem)

                Dim objSize As Model.Size
                Dim objCombination As Model.Combinations

                ' The Action comes from whichever of Save or Update is enabled, with Save checked
                ' first. If neither is enabled, Action keeps its default.
                If btnSave.Enabled = True Then
                    objProductPrice.Action = "Save"
                ElseIf btnUpdate.Enabled = True Then
                    objProductPrice.Action = "Update"
                End If

                ' Without assortment, only the first row of each product grid is used, and cell 1
                ' holds the id.
                If blnAssortmentEnabled = False Then
                    objSize = New Model.Size
                    objSize.SizeID = grdProductSizes.GetRow(0).Cells(1).Value
                    objSizes.Add(objSize)
                    objCombination = New Combinations
                    objCombination.CombinationID = grdProductCombinations.GetRow(0).Cells(1).Value
                    objCombinations.Add(objCombination)
                Else
                    ' With assortment, only rows checked in the grids contribute.
                    For Each row As GridEXRow In grdProductSizes.GetRows()
                        If row.IsChecked Then
                            objSize = New Model.Size
                            objSize.SizeID = row.Cells(1).Value
                            objSizes.Add(objSize)
                        End If
                    Next
                    For Each row As GridEXRow In grdProductCombinations.GetRows()
                        If row.IsChecked Then
                            objCombination = New Combinations
                            objCombination.CombinationID = row.Cells(1).Value
                            objCombinations.Add(objCombination)
                        End If
                    Next
                End If
                ' Both variables are cleared and then reused as loop variables for the pairing
                ' below.
                objSize = Nothing
                objCombination = Nothing
                objProductPrice.ProductItems = New List(Of Model.ProductItem)

                ' Every size is paired with every combination. For example, 2 sizes and 3
                ' combinations give 6 items, and an empty list on either side gives none.
                For Each objSize In objSizes
                    For Each objCombination In objCombinations
                        Dim objProductItem As ProductItem = New ProductItem
                        objProductItem.ProductID = GrdAllRecords.GetValue(0)
                        objProductItem.SizeID = objSize.SizeID
                        objProductItem.CombinitionID = objCombination.CombinationID
                        objProductPrice.ProductItems.Add(objProductItem)
                    Next
                Next


                With objProductPrice
                    .ProductID = GrdAllRecords.GetValue(0)
                    ' The price id and product item id come from columns 0 and 1 of the current
                    ' grdProductPrice row.
                    .ProductPriceID = grdProductPrice.GetValue(0)
                    .ProductItemID = grdProductPrice.GetValue(1)
                    ' The text is converted implicitly on assignment, so an invalid price raises
                    ' an error that ShowErrorMessage reports.
                    .ProductPrice = txtProductPrice.Text
                    .StartDate = dtPriceStartDate.Value
                    .IsReadonly = "READONLY"


                    .ActivityLog.ShopID = -1
                    .ActivityLog.ScreenTitle = "Product Price"
                    .ActivityLog.LogGroup = "Configuration"
                    .ActivityLog.UserID = gObjUserInfo.UserID
                End With
            Catch ex As Exception
                ShowErrorMessage(ex.Message)
            End Try
        ElseIf Condition = "Delete Product Price" Then
            Try
                ' A delete needs only the two keys of the current price row, so no other field is
                ' filled.
                objProductPrice = New Model.ProductPrice

                objProductPrice.ProductPriceID = grdProductPrice.GetValue(0)
                objProductPrice.ProductItemID = grdProductPrice.GetValue(1)

            Catch ex As Exception
                ShowErrorMessage(ex.Message)
            End Try
        ElseIf Condition = "ProductAssembly" Then
            Try
                objProductAssembly = New List(Of Model.ProductAssembly)
                ' Deleted rows stay in the Rows collection until AcceptChanges runs, which is why
                ' they can be reported here as "Delete" entries.
                Dim dtProductAssembly As DataTable = grdAssembly.DataSource
                For i As Integer = 0 To dtProductAssembly.Rows.Count - 1
                    Dim objassembly As New Model.ProductAssembly

                    ' Every entry carries the same assembled product, the one chosen in
                    ' txtAssemblyProduct.
                    objassembly.ProductIDAssembly = txtAssemblyProduct.ProductItemID()
                    objassembly.Product = New Model.Product
                    If dtProductAssembly.Rows(i).RowState = DataRowState.Added Then
                        objassembly.RowState = "Add"
                        objassembly.Product.ProductID = dtProductAssembly.Rows(i)("ProductItemID")
                        objassembly.Quantity = dtProductAssembly.Rows(i)("Qty")
                    ElseIf dtProductAssembly.Rows(i).RowState = DataRowState.Deleted Then
                        objassembly.RowState = "Delete"
                        ' The current version of a deleted row cannot be read, so the id must come
                        ' from the Original version.
                        Dim ProductID As Int32 = dtProductAssembly.Rows(i)("ProductItemID", DataRowVersion.Original)
                        objassembly.Product.ProductID = ProductID
                    ElseIf dtProductAssembly.Rows(i).RowState = DataRowState.Modified Then
                        objassembly.RowState = "Edit"
                        objassembly.Product.ProductID = dtProductAssembly.Rows(i)("ProductItemID")
                        objassembly.Quantity = dtProductAssembly.Rows(i)("Qty")
                    ElseIf dtProductAssembly.Rows(i).RowState = DataRowState.Unchanged Then
                        ' Unchanged rows still produce an entry with no product id or quantity.
                        ' Each row in the table therefore yields exactly one list item.
                        objassembly.RowState = "NoChange"
                    End If
                    objProductAssembly.Add(objassembly)
                Next
            Catch ex As Exception

            End Try
        ElseIf Condition = cmbOpeningShop.Name Then
            Try
                'SupplierInvoice 
                Dim transactiontime As Date
                Dim checktable As New DataTable
                ' The server time is fetched once, and the invoice, previous invoice, due and bill
                ' dates all share it.
                Dim serverdate As DateTime = DAL.CBOCollectionDAL.GetServerDateTime
                mobjModel = New SupplierInvoice
                With mobjModel
                    .shop_id = cmbOpeningShop.SelectedValue
                    transactiontime = DAL.CBOCollectionDAL.GetServerDateTime
                    ' The time is formatted on a 12-hour clock, so 14:05:09 becomes "02:05:09 PM".
                    .transaction_time = serverdate.ToString("hh:mm:ss tt")
                    .invoice_id = DAL.CommonDAL.GetInvoiceID(cmbOpeningShop.SelectedValue)
                    .Supp_Account_id = 0

                    ' The batch number is the shop's next Good Receive Note batch, and the invoice
                    ' number adds the prefix "Opn". For example, batch 57 gives "Opn57".
                    .batch_no = DAL.CommonDAL.GetNextBatchNo(cmbOpeningShop.SelectedValue, EnumTransactionType.GoodReceiveNote, Nothing)
                    .invoice_no = "Opn" & .batch_no

                    .invoice_date = serverdate

                    .prev_invoice_date = .invoice_date


                    .shop_id = cmbOpeningShop.SelectedValue
                    ' The supplier for opening stock comes from the "OpeningStockSupplier"
                    ' configuration value.
                    .supplier_id = Utility.GetSystemConfigurationValue("OpeningStockSupplier")
                    ' Both amounts are taken from the text of cell 8 in the opening-stock grid's
                    ' total row.
                    .invoice_amount = grdOpeningStock.GetTotalRow.Cells(8).Text
                    .total_amount = grdOpeningStock.GetTotalRow.Cells(8).Text
                    .payment_mode = EnumSaleTransactionType.Cash.ToString
                    .due_date = .invoice_date
                    .bill_no = String.Empty
                    .batch_type = EnumTransactionType.GoodReceiveNote.ToString
                    .bill_date = .invoice_date

                    .adjustment_amount = 0
                    .po_id = 0
                    ' The sales tax uses the product's sales tax box, rounded to gintAmountRound
                    ' digits.
                    .sales_tax = Math.Round(Val(txtSalesTax.Text), gintAmountRound)
                    .GRN_Comment = String.Empty
                    .LoadingExp = 0
                    .FreightExp = 0
                    .OtherExp = 0
                    .pos_code = gObjUserInfo.POSCode
                    Dim dtstock As DataTable = CType(grdOpeningStock.DataSource, DataTable)
                    ' Each stock grid row becomes one inventory line. Column 0 is the product item
                    ' id, 5 the rate, 6 the price and 7 the quantity.
                    For i As Integer = 0 To dtstock.Rows.Count - 1
                        ' A new ProInv is created on each pass, so each list entry is a separate
                        ' object rather than one instance overwritten.
                        .ProInv = New ProductionInventory
                        .ProInv.transaction_date = mobjModel.invoice_date
                        .ProInv.shop_id = cmbOpeningShop.SelectedValue
                        .ProInv.Product_Item_ID = Convert.ToInt32(dtstock.Rows(i).Item(0))
                        .ProInv.transfer_quantity = Val(dtstock.Rows(i).Item(7).ToString)
                        .ProInv.comments = String.Empty
                        .ProInv.Batch_No = .batch_no
                        .ProInv.batch_type = EnumTransactionType.GoodReceiveNote.ToString
                        .ProInv.Gross_Unit_Price = Math.Round(Val(dtstock.Rows(i).Item(5)), gintAmountRound)
                        .ProInv.Product_Unit_Price = Math.Round(Val(dtstock.Rows(i).Item(5)), gintAmountRound)
                        .ProInv.Product_Discount_amount = 0
                        .ProInv.Sale_Tax_Amount = 0
                        .ProInv.product_ref_no = 0
                        .ProInv.Product_distcount = 0
                        .ProInv.Product_Sampling = 0
                        .ProInv.Product_scheme = 0
                        ' The purchase quantity equals the transfer quantity, since opening stock
                        ' has no separate purchase unit count.
                        .ProInv.Purchase_qty = .ProInv.transfer_quantity
                        .ProInv.Purchase_Unit = ddlPurConUnit.SelectedValue
                        ' The factor falls back to 1 unless the box holds a positive number, so
                        ' blank gives 1 and "12" gives 12.
                        .ProInv.Purchase_factor = IIf((Val(txtPurConFactor.Text)) > 0, Val(txtPurConFactor.Text), 1)
                        .ProInv.Sale_Tax = 0
                        .ProInv.Tax_At_Retail_Price = 0
                        .ProInv.price = dtstock.Rows(i).Item(6)
                        .ProInv.N_Rate = dtstock.Rows(i).Item(5)
                        .ProInv.pro_Weight = 0
                        .ProInv.RowState = "New"
                        ' The costing method is looked up on every row using the form's mPKId, so
                        ' each row gets the same value.
                        .ProInv.Product_Cost_Type = DAL.ProductDAL.GetProductCostingMethod(mPKId)
                        .lstProInventory.Add(.ProInv)
                    Next
                    ' The logged-in user object goes on the invoice, and its user id also goes
                    ' into the activity log.
                    .User = gObjUserInfo ''Login User
                    .ActivityLog.ShopID = cmbOpeningShop.SelectedValue
                    .ActivityLog.ScreenTitle = Me.Text
                    .ActivityLog.LogGroup = "Purchase"
                    .ActivityLog.UserID = gObjUserInfo.UserID
                End With

            Catch ex As Exception
                ShowErrorMessage(ex.Message)
            End Try
        End If

    End Sub
#End Region


End Class
