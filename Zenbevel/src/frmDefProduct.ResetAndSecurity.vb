' Resets the product definition form and sets which action buttons are enabled, both driven by the
' selected tab of TabProduct. ReSetControls clears the inputs of the current tab. On tabs 0 and 5
' it loads default values for the selected line item from ProductDAL, or falls back to first items
' and zeros when no row comes back, then calls ApplySecurity in Edit mode so the form is ready for
' a new entry. ApplySecurity branches on the tab index and the data mode. A button tied to a user
' right is enabled only when mobjControlList holds an entry under that button's name. Both methods
' share form state such as mPKId, mblnClearProductCodeOnNewMode, blnAssortmentEnabled and
' dtAssembly.
Imports System.Drawing.Imaging
Imports System.Configuration.ConfigurationManager
Imports Janus.Windows.GridEX
Imports C1.Win.C1TrueDBGrid

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.Reporting.WinForms

Imports Utility
Imports DAL

Partial Public Class frmDefProduct
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        ' Tabs 0 and 5 share the full product reset, tab 1 resets the price entry and tab 3 the
        ' assembly entry; any other tab index leaves the form untouched.
        If TabProduct.SelectedIndex = 0 Or TabProduct.SelectedIndex = 5 Then
            Dim dtProductDefault As DataTable
            Dim drProductDefault As DataRow
            Try
                ' Stock limits go back to zero and the conversion fields to empty before any
                ' defaults are applied.
                txtMaximum.Text = 0
                txtMinimum.Text = 0
                txtOptimal.Text = 0

                txtPurConFactor.Text = String.Empty

                txtNoPieces.Text = String.Empty

                ProductType = ""
                ' Zero clears the key of the loaded product, so the form no longer refers to an
                ' existing record.
                mPKId = 0
                txtName.Text = ""
                ' The code box is cleared only while this flag is True. The Finally block sets it
                ' back to True, so a caller that sets it False keeps the typed code for exactly
                ' one reset.
                If mblnClearProductCodeOnNewMode = True Then
                    UiCtrlProductCode1.Text = ""
                End If

                txtVendorCode.Text = ""

                ' The placeholder picture is resolved relative to the application's startup
                ' folder.
                pbProductImage.ImageLocation = Application.StartupPath + "\Images\noImageAvailable.jpg"

                ' Each summary label shows the code and name captions with "***" placeholders,
                ' separated by eight spaces.
                lblProductInfo1.Text = lblProductCode.Text + " = [     ***     ]" + Space(8) + lblProductName.Text + " = [     ***     ]"
                lblProductInfo2.Text = lblProductCode.Text + " = [     ***     ]" + Space(8) + lblProductName.Text + " = [     ***     ]"
                lblProductInfo3.Text = lblProductCode.Text + " = [     ***     ]" + Space(8) + lblProductName.Text + " = [     ***     ]"

                dtProductDefault = New DataTable
                ' Defaults are looked up per selected line item, and only the first returned row
                ' is used.
                dtProductDefault = New ProductDAL().GetProductDefaultValues(ddlLineItem.SelectedValue)

                If dtProductDefault.Rows.Count > 0 Then
                    drProductDefault = dtProductDefault.Rows(0)
                    ' The category default is applied only when the combo has more than one item
                    ' and its first item's third column equals the zero-index placeholder string;
                    ' otherwise the current category selection stays.
                    If Not ddlCategory.Items.Count = 1 Then
                        If ((CType(ddlCategory.Items(0), System.Data.DataRowView)).Item(2) = ModUtlVariables.gstrComboZeroIndexString) Then
                            ' CInt(Val(...ToString)) turns an empty or DBNull cell into 0 and
                            ' reads leading digits only, so "12abc" selects value 12; a value with
                            ' no matching item leaves the combo without that selection.
                            ddlCategory.SelectedValue = CInt(Val(drProductDefault("Category ID").ToString))
                        End If
                    End If
                    ddlSubCategory.SelectedValue = CInt(Val(drProductDefault("Sub Category Id").ToString))
                    ddlProductGroup.SelectedValue = CInt(Val(drProductDefault("Product Group Id").ToString))
                    ddlProductVariable1.SelectedValue = CInt(Val(drProductDefault("Age Group Id").ToString))
                    ddlProductVariable2.SelectedValue = CInt(Val(drProductDefault("Packaging Code Id").ToString))
                    ddlCalSeason.SelectedValue = CInt(Val(drProductDefault("Calendar Season Id").ToString))
                    ddlProductVariable4.SelectedValue = CInt(Val(drProductDefault("Gender").ToString))
                    ddlProductVariable5.SelectedValue = CInt(Val(drProductDefault("Value Addition By Id").ToString))
                    ddlProductVariable3.SelectedValue = CInt(Val(drProductDefault("Product Life Type").ToString))

                    ddlAcquireType.SelectedValue = CInt(Val(drProductDefault("Acquire Type").ToString))
                    ddlPurchaseType.SelectedValue = CInt(Val(drProductDefault("Purchase Type").ToString))
                    ddlSupplier.SelectedValue = CInt(Val(drProductDefault("Supplier Id").ToString))
                    ddlManufacturer.SelectedValue = CInt(Val(drProductDefault("Manufacture Type").ToString))

                    ' The column may hold either a code or a word ("1"/"Basic", "2"/"Design"); any
                    ' other value leaves both radio buttons as they were.
                    If drProductDefault("Basic Designed").ToString() = "1" Or drProductDefault("Basic Designed").ToString() = "Basic" Then
                        optBasic.Checked = True
                    ElseIf drProductDefault("Basic Designed").ToString() = "2" Or drProductDefault("Basic Designed").ToString() = "Design" Then
                        optDesigned.Checked = True
                    End If

                    If ddlPurConUnit.Items.Count > 0 Then
                        ddlPurConUnit.SelectedIndex = 0
                    End If
                    ' The Double 0.0 is converted to its string form when assigned to Text.
                    txtPurConFactor.Text = 0.0

                    ' The pattern adds one zero per rounding digit: with gintQtyRound = 2 it is
                    ' "###,###,##0.00" and 0 shows as "0.00"; with 0 digits it shows "0". This
                    ' quantity is overwritten further down by the default piece count.
                    txtQty.Text = Format(System.Math.Round(0, gintQtyRound), IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound)))
                    txtNoPieces.Text = String.Empty
                    txtSalesTax.Text = Format(System.Math.Round(0, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                    optSTatPurchasePrice.Checked = True
                    txtVAT.Text = Format(System.Math.Round(0, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                    optVATPercentage.Checked = True
                    ' Unlike the other defaults, Average Cost is passed to Math.Round as the raw
                    ' column value, without Val, so the column must hold a number.
                    txtAvgCost.Text = Format(System.Math.Round(drProductDefault("Average Cost"), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))

                    If drProductDefault("Cost Type").ToString() = "1" Or drProductDefault("Cost Type").ToString() = "Fixed" Then
                        optFixedCost.Checked = True
                    ElseIf drProductDefault("Cost Type").ToString() = "2" Or drProductDefault("Cost Type").ToString() = "Percentage" Then
                        optPercentageCost.Checked = True
                    End If

                    ' Dates come from the server clock, and .Date drops the time part.
                    dtOpeningDate.Value = CBOCollectionDAL.GetServerDateTime().Date
                    txtPrice.Text = Format(System.Math.Round(0, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                    ' The quantity takes the default piece count. Math.Round uses banker's
                    ' rounding, so "12.5" with gintQtyRound = 0 becomes 12 and shows as "12".
                    txtQty.Text = Format(Math.Round(Val(drProductDefault("No Of Pieces").ToString()), gintQtyRound), IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound)))
                    chkActiveProduct.Checked = CBool(drProductDefault("Status").ToString())
                    dtCreationDate.Value = CBOCollectionDAL.GetServerDateTime().Date
                    txtTechDetails.Text = drProductDefault("Technical Details").ToString()
                    chkSetDefault.Checked = False
                    chkUserPrice.Checked = False
                    chkSetDefaultSizeColor.Checked = False
                    chkNoBarcodePrint.Checked = CBool(Val(drProductDefault("Barcode Print").ToString()))

                    ' Marking the code control as a new record and switching to Edit mode puts the
                    ' buttons into data-entry state.
                    UiCtrlProductCode1.IsNewRecord = True
                    ApplySecurity(Utility.EnumDataMode.Edit, 0)
                Else

                    ' With no defaults row, each combo that has items is reset to its first entry.
                    If ddlCategory.Items.Count > 0 Then
                        ddlCategory.SelectedIndex = 0
                    End If
                    If ddlSubCategory.Items.Count > 0 Then
                        ddlSubCategory.SelectedIndex = 0
                    End If
                    If ddlProductGroup.Items.Count > 0 Then
                        ddlProductGroup.SelectedIndex = 0
                    End If
                    If ddlProductVariable1.Items.Count > 0 Then
                        ddlProductVariable1.SelectedIndex = 0
                    End If
                    If ddlProductVariable2.Items.Count > 0 Then
                        ddlProductVariable2.SelectedIndex = 0
                    End If
                    If ddlCalSeason.Items.Count > 0 Then
                        ddlCalSeason.SelectedIndex = 0
                    End If
                    If ddlProductVariable4.Items.Count > 0 Then
                        ddlProductVariable4.SelectedIndex = 0
                    End If
                    If ddlProductVariable5.Items.Count > 0 Then
                        ddlProductVariable5.SelectedIndex = 0
                    End If
                    If ddlProductVariable3.Items.Count > 0 Then
                        ddlProductVariable3.SelectedIndex = 0
                    End If

                    ' These four lookups select the item whose value is 0 rather than the first
                    ' position, so the result depends on whether such an item exists.
                    If ddlAcquireType.Items.Count > 0 Then
                        ddlAcquireType.SelectedValue = 0
                    End If
                    If ddlPurchaseType.Items.Count > 0 Then
                        ddlPurchaseType.SelectedValue = 0
                    End If
                    If ddlSupplier.Items.Count > 0 Then
                        ddlSupplier.SelectedValue = 0
                    End If
                    If ddlManufacturer.Items.Count > 0 Then
                        ddlManufacturer.SelectedValue = 0
                    End If

                    optBasic.Checked = True

                    txtPurConFactor.Text = String.Empty
                    If ddlPurConUnit.Items.Count > 0 Then
                        ddlPurConUnit.SelectedIndex = 0
                    End If
                    ' Both branches finish with the conversion factor set to zero text.
                    txtPurConFactor.Text = 0.0

                    ' Every numeric field is shown as zero in the same rounding format used in the
                    ' defaults branch.
                    txtQty.Text = Format(System.Math.Round(0, gintQtyRound), IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound)))
                    txtSalesTax.Text = Format(System.Math.Round(0, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                    optSTatPurchasePrice.Checked = True
                    txtVAT.Text = Format(System.Math.Round(0, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                    optVATPercentage.Checked = True
                    txtAvgCost.Text = Format(System.Math.Round(0, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                    optFixedCost.Checked = True
                    dtOpeningDate.Value = CBOCollectionDAL.GetServerDateTime().Date
                    txtPrice.Text = Format(System.Math.Round(0, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                    txtQty.Text = Format(System.Math.Round(0, gintQtyRound), IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound)))
                    chkActiveProduct.Checked = True
                    dtCreationDate.Value = CBOCollectionDAL.GetServerDateTime().Date
                    txtTechDetails.Text = ""
                    chkSetDefault.Checked = False
                    chkUserPrice.Checked = False
                    chkSetDefaultSizeColor.Checked = False
                    chkNoBarcodePrint.Checked = False

                    UiCtrlProductCode1.IsNewRecord = True
                    ApplySecurity(Utility.EnumDataMode.Edit, 0)
                End If
                ' The steps from here run after either branch: the code box gets focus, and the
                ' size and combination rows are unchecked.
                UiCtrlProductCode1.Focus()
                grdSizes.UnCheckAllRecords()
                grdCombinations.UnCheckAllRecords()

                ' ClearGrids runs only when both grids are bound. The non-short-circuit And is
                ' harmless here because each side is only a Nothing check.
                If Not (grdSizes.DataSource Is Nothing) And Not (grdCombinations.DataSource Is Nothing) Then

                    ClearGrids()

                End If

                ' This runs after ApplySecurity, so the assortment setting decides txtQty's final
                ' state even when the product_code_only setting enabled it there.
                If blnAssortmentEnabled = True Then
                    txtQty.Enabled = False
                Else
                    txtQty.Enabled = True
                End If

            Catch ex As Exception
                ' Errors from the main reset go to the caller, while the Finally still restores
                ' the clear-code flag.
                Throw ex
            Finally
                ' Runs whether or not the reset succeeded, so the next reset clears the product
                ' code again by default.
                mblnClearProductCodeOnNewMode = True
            End Try

        ElseIf TabProduct.SelectedIndex = 1 Then
            Try
                ' The price tab starts from today's server date with an empty price and no sizes
                ' or combinations checked.
                dtPriceStartDate.Value = CBOCollectionDAL.GetServerDateTime().Date
                txtProductPrice.Text = String.Empty
                grdProductSizes.UnCheckAllRecords()
                grdProductCombinations.UnCheckAllRecords()
                ApplySecurity(Utility.EnumDataMode.Edit, EnumTabName.ProductPrice)
            Catch ex As Exception

                ' On the price tab a failure is shown to the user instead of being rethrown,
                ' unlike the main tab.
                ShowErrorMessage(ex.Message)

            End Try
        ElseIf TabProduct.SelectedIndex = 3 Then
            txtAssemblyQty.Text = ""
            uiCtrlProductCode.Text = ""
            ' The grid is unbound before dtAssembly is disposed, so it is no longer bound to the
            ' table being released.
            If (grdAssembly.DataSource Is Nothing) = False Then
                grdAssembly.DataSource = Nothing
            End If
            If Not dtAssembly Is Nothing Then
                dtAssembly.Dispose()
                dtAssembly = Nothing
            End If

        End If



    End Sub

    ''' <summary>
    ''' Modes are compared by their enum names. Each button tied to a right is enabled only when
    ''' mobjControlList returns an entry for that button's name, and Nothing there means the user
    ''' lacks the right.
    ''' </summary>
    Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            If TabProduct.SelectedIndex = 0 Then
                ' Edit is the data-entry state: New, Update and Delete are off, Cancel is on, and
                ' the record grid is disabled so no other record can be picked mid-entry.
                If Mode.ToString = EnumDataMode.Edit.ToString Then
                    btnNew.Enabled = False
                    If mobjControlList("btnSave") Is Nothing Then
                        btnSave.Enabled = False
                    Else
                        btnSave.Enabled = True
                    End If
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                    btnCancel.Enabled = True
                    SetNavigationButtons(Mode)
                    GrdAllRecords.Enabled = False

                    dtOpeningDate.Enabled = True
                    ' The quantity box is enabled here only when the product_code_only setting
                    ' converts to True; otherwise its current state is kept.
                    If CBool(GetSystemConfigurationValue("product_code_only")) = True Then
                        txtQty.Enabled = True
                    End If
                    txtPrice.Enabled = True
                    chkUserPrice.Enabled = True
                    btnAddCalSeason.Enabled = True
                    ' Each "add" button for a product variable follows the enabled state of its
                    ' own combo, while the other add buttons are simply turned on.
                    btnAddProdVar4.Enabled = ddlProductVariable4.Enabled
                    btnAddProdVar5.Enabled = ddlProductVariable5.Enabled
                    btnAddProdVar3.Enabled = ddlProductVariable3.Enabled
                    btnAddCategory.Enabled = True
                    btnAddSubCategory.Enabled = True
                    btnAddProdGroup.Enabled = True
                    btnAddProdVar1.Enabled = ddlProductVariable1.Enabled
                    btnAddProdVar2.Enabled = ddlProductVariable2.Enabled
                    btnAddSize.Enabled = True
                    btnAddCombination.Enabled = True
                    txtAvgCost.Enabled = True
                    optFixedCost.Enabled = True
                    optPercentageCost.Enabled = True
                    chkSetDefault.Enabled = True
                    ' The pending image file name is cleared so a new entry starts without a
                    ' picked image.
                    strImageFileName = ""

                ElseIf Mode.ToString = EnumDataMode.Delete.ToString Then
                    ' Delete mode covers a selected existing record: New is available, Save is
                    ' off, Update and Delete depend on rights, and navigation is set up as in
                    ' AddNew.
                    btnNew.Enabled = True
                    btnSave.Enabled = False
                    If mobjControlList("btnUpdate") Is Nothing Then
                        btnUpdate.Enabled = False
                    Else
                        btnUpdate.Enabled = True
                    End If
                    If mobjControlList("btnDelete") Is Nothing Then
                        btnDelete.Enabled = False
                    Else
                        btnDelete.Enabled = True
                    End If
                    btnCancel.Enabled = False
                    SetNavigationButtons(EnumDataMode.AddNew)
                    GrdAllRecords.Enabled = True
                    GrdAllRecords.Focus()

                    ' Quantity cannot be edited on an existing record, and price and opening date
                    ' are locked as well when assortments are enabled.
                    txtQty.Enabled = False
                    If blnAssortmentEnabled = True Then
                        txtPrice.Enabled = False
                        dtOpeningDate.Enabled = False
                    Else
                        txtPrice.Enabled = True
                        dtOpeningDate.Enabled = True
                    End If

                    btnAddCalSeason.Enabled = True
                    btnAddProdVar4.Enabled = ddlProductVariable4.Enabled
                    btnAddProdVar5.Enabled = ddlProductVariable5.Enabled
                    btnAddProdVar3.Enabled = ddlProductVariable3.Enabled
                    btnAddCategory.Enabled = True
                    btnAddSubCategory.Enabled = True
                    btnAddProdGroup.Enabled = True
                    btnAddProdVar1.Enabled = ddlProductVariable1.Enabled
                    btnAddProdVar2.Enabled = ddlProductVariable2.Enabled
                    btnAddSize.Enabled = True
                    btnAddCombination.Enabled = True


                    ' The set-default option is unchecked and locked, and average cost becomes
                    ' read-only for an existing record.
                    chkSetDefault.Checked = False
                    chkSetDefault.Enabled = False

                    txtAvgCost.Enabled = False
                ElseIf Mode.ToString = EnumDataMode.View.ToString Then
                    ' View is browse-only: only New stays available, and every "add" lookup button
                    ' is turned off.
                    btnNew.Enabled = True
                    btnSave.Enabled = False
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                    btnCancel.Enabled = False
                    SetNavigationButtons(Mode)
                    GrdAllRecords.Enabled = True
                    GrdAllRecords.Focus()


                    btnAddCalSeason.Enabled = False
                    btnAddProdVar4.Enabled = False
                    btnAddProdVar5.Enabled = False
                    btnAddProdVar3.Enabled = False
                    btnAddCategory.Enabled = False
                    btnAddSubCategory.Enabled = False
                    btnAddProdGroup.Enabled = False
                    btnAddProdVar1.Enabled = False
                    btnAddProdVar2.Enabled = False
                    btnAddSize.Enabled = False
                    btnAddCombination.Enabled = False

                ElseIf Mode.ToString = EnumDataMode.New_.ToString Then
                    ' In New_ mode every action button is off while the record grid stays usable.
                    btnNew.Enabled = False
                    btnSave.Enabled = False
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                    btnCancel.Enabled = False
                    SetNavigationButtons(EnumDataMode.New_)
                    GrdAllRecords.Enabled = True

                    btnAddCalSeason.Enabled = False
                    btnAddProdVar4.Enabled = False
                    btnAddProdVar5.Enabled = False
                    btnAddProdVar3.Enabled = False
                    btnAddCategory.Enabled = False
                    btnAddSubCategory.Enabled = False
                    btnAddProdGroup.Enabled = False
                    btnAddProdVar1.Enabled = False
                    btnAddProdVar2.Enabled = False
                    btnAddSize.Enabled = False
                    btnAddCombination.Enabled = False

                End If
            ElseIf TabProduct.SelectedIndex = 1 Then

                ' The price tab repeats the main tab's button rules but locks or unlocks
                ' grdProductPrice instead of the product grid.
                If Mode.ToString = EnumDataMode.Edit.ToString Then
                    btnNew.Enabled = False
                    If mobjControlList("btnSave") Is Nothing Then
                        btnSave.Enabled = False
                    Else
                        btnSave.Enabled = True
                    End If
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                    btnCancel.Enabled = True
                    SetNavigationButtons(Mode)
                    grdProductPrice.Enabled = False

                ElseIf Mode.ToString = EnumDataMode.Delete.ToString Then
                    btnNew.Enabled = True
                    btnSave.Enabled = False
                    If mobjControlList("btnUpdate") Is Nothing Then
                        btnUpdate.Enabled = False
                    Else
                        btnUpdate.Enabled = True
                    End If
                    If mobjControlList("btnDelete") Is Nothing Then
                        btnDelete.Enabled = False
                    Else
                        btnDelete.Enabled = True
                    End If
                    btnCancel.Enabled = False
                    SetNavigationButtons(EnumDataMode.AddNew)
                    grdProductPrice.Enabled = True
                    grdProductPrice.Focus()
                ElseIf Mode.ToString = EnumDataMode.View.ToString Then
                    btnNew.Enabled = True
                    btnSave.Enabled = False
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                    btnCancel.Enabled = False
                    SetNavigationButtons(Mode)
                    grdProductPrice.Enabled = True
                    grdProductPrice.Focus()
                ElseIf Mode.ToString() = EnumDataMode.New_.ToString Then
                    btnNew.Enabled = False
                    btnSave.Enabled = False
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                    btnCancel.Enabled = False
                    SetNavigationButtons(Mode)
                End If

            ElseIf TabProduct.SelectedIndex = 2 Then

                ' Tab 2 turns every action button off whatever the mode.
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
            ElseIf TabProduct.SelectedIndex = 5 Then
                ' Tab 5 allows only New and sets navigation as in AddNew regardless of the mode
                ' passed in.
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(EnumDataMode.AddNew)
                GrdAllRecords.Enabled = True
            ElseIf TabProduct.SelectedIndex = 3 Then
                ' On the assembly tab only Delete and Edit change the buttons; Cancel and
                ' navigation are left as they were, and other modes change nothing.
                If Mode.ToString = Utility.EnumDataMode.Delete.ToString Then
                    btnNew.Enabled = False
                    btnSave.Enabled = False
                    btnUpdate.Enabled = mobjControlList("btnUpdate") IsNot Nothing
                    btnDelete.Enabled = False
                ElseIf Mode.ToString = Utility.EnumDataMode.Edit.ToString Then
                    btnNew.Enabled = False
                    btnUpdate.Enabled = False
                    btnSave.Enabled = mobjControlList("btnSave") IsNot Nothing
                    btnDelete.Enabled = False
                End If
            ElseIf TabProduct.SelectedIndex = 5 Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
            End If


            'IF User DoesNot Have Right To 
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            ' Errors are passed on to the caller, such as ReSetControls.
            Throw ex
        End Try
    End Sub

End Class
