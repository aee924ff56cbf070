' Validates the product definition form, and picks its checks by the selected tab of TabProduct:
' tabs 0 and 5 check the product header, tab 1 the price, tab 3 the assembly and tab 4 the opening
' stock. Each branch stops at the first failing rule, shows a validation message, usually moves
' focus to the control at fault, and returns False. A branch that passes calls FillModel with its
' own key, which fills shared form state such as objProduct or objProductPrice. The ProductDAL
' checks that follow read those models, so FillModel has to run before them. Certain Condition
' strings turn a branch into a back-end check whose ProductDAL result is returned. Any other tab
' index reaches the end of the function without a Return, so it yields the Boolean default, False.
Imports Utility
Imports Utility.Utility
Imports DAL
Imports System.Data.SqlClient
Partial Public Class frmDefProduct
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Member Variables "

#End Region

#Region "Validate "

    ''' <summary>
    ''' Mode defaults to View. In View the header branch skips every Save/Edit rule, only fills the
    ''' model, and then returns True unless Condition asks for the delete check.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

        Try

            ' Tabs 0 and 5 share the same header validation.
            If Me.TabProduct.SelectedIndex = 0 Or Me.TabProduct.SelectedIndex = 5 Then

                If Mode = Utility.Utility.EnumDataMode.Save Or Mode = Utility.Utility.EnumDataMode.Edit Then
                    ' With fixed-length codes the empty code is all zeros. For example, a
                    ' product_code_length of 6 gives "000000", and a code still equal to that
                    ' counts as missing. A config value that CBool or CInt cannot convert throws,
                    ' and the outer handler passes the exception on.
                    If Not CBool(Utility.Utility.GetSystemConfigurationValue("variable_length_code")) Then
                        Dim defaultprdcode As String = New String("0"c, CInt(Utility.Utility.GetSystemConfigurationValue("product_code_length")))

                        If Me.UiCtrlProductCode1.txtProductCode.Text = defaultprdcode Then
                            ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgPrdCodeReqValidation")) 'Product code is required
                            Me.UiCtrlProductCode1.txtProductCode.Focus()
                            Return False
                        End If
                    Else
                        ' With variable-length codes, blank or whitespace-only text counts as
                        ' missing.
                        If Me.UiCtrlProductCode1.txtProductCode.Text.Trim = "" Then
                            ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgPrdCodeReqValidation")) 'Product code is required
                            Me.UiCtrlProductCode1.txtProductCode.Focus()
                            Return False
                        End If
                    End If

                    'line items validations
                    If Me.ddlLineItem.SelectedIndex = -1 Then
                        ' SelectedIndex -1 means no line item has been chosen.
                        ModUtlGlobalFunctions.ShowValidationMessage(gMsgLineItemReqValidation) 'LineItem is required
                        Me.ddlLineItem.Focus()
                        Return False
                    End If

                    'product name validations
                    If Me.txtName.Text.Trim = "" Then
                        Dim dtProductNames As DataTable = CType(gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.ProductNames.ToString), DataTable)
                        ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgPrdNameReqValidation")) 'Product name is required
                        Me.txtName.Focus()
                        Return False
                    End If

                    'size /combination validation in case of assortment flag enabled
                    If blnAssortmentEnabled AndAlso chkSetDefaultSizeColor.Checked = False Then
                        ' Sizes and combinations are required only when assortment is enabled and
                        ' the default size/color option is off. Each bound table is counted by
                        ' rows whose Selector column is True.
                        Dim intSizeCount, intCombinationCount As Int32
                        intSizeCount = 0
                        intCombinationCount = 0
                        ' The grid's DataSource must be a DataTable, or CType throws.
                        For Each row As DataRow In CType(Me.grdSizes.DataSource, DataTable).Rows
                            If row.Item("Selector") = True Then
                                intSizeCount += 1
                            End If
                        Next
                        If intSizeCount = 0 Then
                            ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgSizeReqValidation")) 'At least one Size is required
                            Return False
                        End If

                        For Each row As DataRow In CType(Me.grdCombinations.DataSource, DataTable).Rows
                            If row.Item("Selector") = True Then
                                intCombinationCount += 1
                            End If
                        Next
                        If intCombinationCount = 0 Then
                            ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgCombReqValidation")) 'At least one Color/Combo is required
                            Return False
                        End If
                    End If

                    ' The duplicate-code lookup runs only on Save; Edit skips it. Any returned row
                    ' means the code is already in use.
                    If Mode = Utility.Utility.EnumDataMode.Save Then
                        Dim dt As New DataTable()
                        dt = New DAL.ProductDAL().GetProductCode(Me.UiCtrlProductCode1.Text)
                        If dt.Rows.Count > 0 Then
                            ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgPrdCodeExistsValidation")) 'Product already exists
                            Return False
                        End If
                    End If

                    ' Val reads the leading number and yields 0 for non-numeric text. So "105.5"
                    ' fails here, while "abc" passes as 0.
                    If Val(Me.txtSalesTax.Text.Trim) > 100 Then
                        ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgValueGr100Validation")) 'Value can not be greater than 100
                        Me.txtSalesTax.Focus()
                        Return False
                    End If
                    ' The 100 limit on VAT applies only when the percentage option is chosen.
                    ' Otherwise VAT is not bounded here.
                    If Me.optVATPercentage.Checked And Val(Me.txtVAT.Text.Trim) > 100 Then
                        ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgValueGr100Validation")) 'Value can not be greater than 100
                        Me.txtVAT.Focus()
                        Return False
                    End If
                    If Mode = Utility.Utility.EnumDataMode.Edit Then
                        Dim objProductDAL As ProductDAL = New DAL.ProductDAL
                        ' A type switch in either direction is caught: "B" moving to designed, or
                        ' "A" moving to basic. The DAL then decides for mPKId whether the switch
                        ' is allowed.
                        If ((Me.ProductType = "B" And Me.optDesigned.Checked) Or (Me.ProductType = "A" And Me.optBasic.Checked)) Then
                            If objProductDAL.CanChangeProductType(mPKId) = False Then
                                ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgPrdTypeValidation")) 'Can not change product type. This product has adjustment entries
                                Return False
                            End If
                        End If
                        ' Moving from "A" to basic is also refused while an assembly exists for
                        ' this product.
                        If Me.ProductType = "A" And Me.optBasic.Checked Then
                            Dim objProductDAL1 As ProductDAL = New DAL.ProductDAL
                            If objProductDAL1.IsExistsAssembly(mPKId) = True Then
                                ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgPrdAssemblyValidation")) 'Can not change assembly.
                                Return False
                            End If
                        End If
                    End If
                End If
                ' This runs in every mode, View included. The name and vendor-code uniqueness
                ' checks below read objProduct, so it must come first.
                FillModel("Product")


                If Mode = Utility.Utility.EnumDataMode.Save Or Mode = Utility.Utility.EnumDataMode.Edit Then

                    ' An empty setting means the rule is not configured, and the check is skipped.
                    ' Otherwise the setting is converted with CBool. Mode.ToString passes "Save"
                    ' or "Edit" to the DAL.
                    Dim UniqueProductName As String = GetSystemConfigurationValue("UniqueProductName")
                    If UniqueProductName <> String.Empty Then
                        If CBool(GetSystemConfigurationValue("UniqueProductName")) Then
                            Dim objProductDAL As ProductDAL = New DAL.ProductDAL
                            If objProductDAL.IsValidProductName(objProduct, Mode.ToString) = False Then
                                ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgDuplicatePrdNameValidation")) 'Product Name already exists
                                Me.txtName.Focus()
                                Return False
                            End If
                        End If
                    End If

                End If

                ' Vendor-code uniqueness is checked only when a vendor code has been entered, and
                ' only on Save or Edit.
                If Not Me.txtVendorCode.Text.Trim = "" Then

                    If Mode = Utility.Utility.EnumDataMode.Save Or Mode = Utility.Utility.EnumDataMode.Edit Then

                        Dim UniqueOtherCode As String = GetSystemConfigurationValue("UniqueOtherCode")
                        If UniqueOtherCode <> String.Empty Then
                            If CBool(GetSystemConfigurationValue("UniqueOtherCode")) Then
                                Dim objProductDAL As ProductDAL = New DAL.ProductDAL
                                If objProductDAL.IsValidOtherCode(objProduct, Mode.ToString) = False Then
                                    ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgDuplicateVendorValidation")) 'Vendor Code and Vendor already exists
                                    Me.txtVendorCode.Focus()
                                    Return False
                                End If
                            End If
                        End If

                    End If
                End If

                ' For this condition the DAL result is returned as is, and no message is shown
                ' here.
                If Condition = "BackEndDeleteValidation" Then
                    Dim objProductDAL As ProductDAL = New DAL.ProductDAL
                    Return objProductDAL.IsValidateForDelete(objProduct)
                End If

                Return True
            End If

            'check for PRICE TAB =>  Product sizes and combination for assortment flag enabled for V4
            If Me.TabProduct.SelectedIndex = 1 Then

                ' Checked product-size rows are always counted, but the count is used only when
                ' assortment is enabled.
                Dim intProdSizeCount As Int32 = 0
                Dim intProdCombinationsCount As Int32 = 0
                For Each row As Janus.Windows.GridEX.GridEXRow In Me.grdProductSizes.GetRows
                    If row.IsChecked = True Then
                        intProdSizeCount += 1
                    End If
                Next
                If blnAssortmentEnabled = True Then
                    If intProdSizeCount = 0 Then
                        ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgSizeReqValidation"))  ' At least one size is required
                        Me.grdProductSizes.Focus()
                        Return False
                    End If
                    ' Combinations are counted only inside the assortment branch, after the size
                    ' check has passed.
                    For Each row As Janus.Windows.GridEX.GridEXRow In Me.grdProductCombinations.GetRows
                        If row.IsChecked = True Then
                            intProdCombinationsCount += 1
                        End If
                    Next
                    If intProdCombinationsCount = 0 Then
                        ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgCombReqValidation"))  'At least one Color/Combo is required
                        Me.grdProductCombinations.Focus()
                        Return False
                    End If
                End If

                'Price is required
                If Me.txtProductPrice.Text.Trim = "" Then
                    ' Only blank text is rejected here; the price's numeric form is not checked.
                    ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgPrdPriceValidation")) 'price is required
                    Me.txtProductPrice.Focus()
                    Return False
                End If

                ' For the delete-price condition, failure shows a message. Success falls through
                ' to the later FillModel and Return True, so FillModel runs twice.
                If Condition = "BackEndDeletePriceValidation" Then
                    FillModel("ProductPrice")
                    Dim objProductDAL As ProductDAL = New DAL.ProductDAL
                    If Not objProductDAL.IsPriceValidForDelete(objProductPrice) Then
                        ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("MsgDependentRecordExist")) 'Please remove the dependent records before proceeding
                        Return False
                    End If
                End If
                ' For the save-price condition, the DAL's verdict is returned directly with no
                ' message. The general price checks above have already passed.
                If Condition = "BackEndSavePriceValidation" Then
                    FillModel("ProductPrice")
                    Dim objProductDAL As ProductDAL = New DAL.ProductDAL
                    Return objProductDAL.IsValidNewPrice(objProductPrice)
                End If
                ' Any other condition fills the price model and accepts it.
                FillModel("ProductPrice")
                Return True
            End If


            If Me.TabProduct.SelectedIndex = 3 Then
                ' ProductItemID 0 means no assembly product was resolved, so the typed code is
                ' cleared to force a fresh pick.
                If Me.txtAssemblyProduct.ProductItemID = 0 Then
                    ModUtlGlobalFunctions.ShowValidationMessage("Please reload collections and select product assembly")
                    Me.txtAssemblyProduct.txtProductCode.Text = String.Empty
                    Return False
                End If
                ' An empty assembly grid means no component product was added.
                If Me.grdAssembly.RowCount <= 0 Then
                    ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgSelectPrdValidation")) 'Please select the product
                    Me.uiCtrlProductCode.txtProductCode.Focus()
                    Return False
                End If
                ' Each row's quantity in cell 4 is read with CDbl, and any zero rejects the whole
                ' assembly. Text that cannot be converted throws, and the outer handler passes the
                ' exception on.
                If (Me.grdAssembly.GetValue(4) = 0 Or Me.grdAssembly.GetValue(4) <> 0) Then
                    For Each row As Janus.Windows.GridEX.GridEXRow In Me.grdAssembly.GetRows

                        If CDbl(row.Cells(4).Text) = 0 Then
                            ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgValidateAssemblyQty")) 'Quantity can not be zero
                            Return False
                        End If
                    Next
                End If
                ' Only after every row has a non-zero quantity is the assembly model filled.
                FillModel("ProductAssembly")
                Return True
            End If
            If Me.TabProduct.SelectedIndex = 4 Then
                ' Opening stock needs at least one product-item row in the grid.
                If Me.grdOpeningStock.RowCount = 0 Then
                    ModUtlGlobalFunctions.ShowValidationMessage("Record not found")
                    Return False
                End If
                ' If column 7 sums to zero, no opening quantity was entered on any row.
                If Me.grdOpeningStock.GetTotal(Me.grdOpeningStock.RootTable.Columns(7), Janus.Windows.GridEX.AggregateFunction.Sum) = 0 Then
                    ModUtlGlobalFunctions.ShowValidationMessage("Enter opening stock")
                    Return False
                End If
                ' Index 0 in the shop list is treated as no shop selected.
                If Me.cmbOpeningShop.SelectedIndex = 0 Then
                    ModUtlGlobalFunctions.ShowValidationMessage("Select shop")
                    Me.cmbOpeningShop.Focus()
                    Return False
                End If
                ' Builds a comma-separated list of item ids from cell 0, each passed through CLng.
                ' For example, rows 12 and 40 give "12,40". A non-numeric cell throws.
                Dim strProductItemIDList As String = ""
                For Each row As Janus.Windows.GridEX.GridEXRow In Me.grdOpeningStock.GetRows

                    If strProductItemIDList.Length = 0 Then
                        strProductItemIDList = CLng(row.Cells(0).Text).ToString()
                    Else
                        strProductItemIDList += "," & CLng(row.Cells(0).Text).ToString()
                    End If
                Next

                ' Any row in tblShopProductInventory for these items means stock has already
                ' moved, so an opening entry is refused.
                Dim strQuery As String = " select * from tblShopProductInventory where Product_item_id in ( " & strProductItemIDList & ")"
                Dim dtList As DataTable
                dtList = New DAL.DALReports().GetDataTable(strQuery, Nothing, CommandType.Text)
                If dtList.Rows.Count > 0 Then
                    ModUtlGlobalFunctions.ShowValidationMessage("Transaction exists against this product, opening can't be entered")
                    Return False
                End If
                Try
                    ' An unmapped supplier is stored as 0 or as an empty string. Any exception
                    ' while reading or comparing the setting is caught by this inner handler. It
                    ' is reported as a missing key instead of being passed on.
                    If GetSystemConfigurationValue("OpeningStockSupplier") = 0 Or GetSystemConfigurationValue("OpeningStockSupplier") = String.Empty Then
                        ModUtlGlobalFunctions.ShowValidationMessage("Please map opening stock supplier")
                        Return False
                    End If
                Catch ex As Exception
                    ModUtlGlobalFunctions.ShowValidationMessage("RCMS key missing (OpeningStockSupplier)")
                    Return False
                End Try
                ' The shop combo's control name is the key FillModel uses to build the
                ' opening-stock model.
                FillModel(Me.cmbOpeningShop.Name)
                Return True
            End If

        Catch ex As Exception
            ' Errors not handled by the inner handlers are raised again to the caller, and no
            ' message is shown here.
            Throw ex
        End Try
    End Function

#End Region

End Class
