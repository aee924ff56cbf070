' Loads the product list and price grids and lays out the product form's grids and controls
' according to system configuration. GetAllRecords fills either the product list (filtered by the
' selected line item) or the price grid for the current product, then calls ApplyGridSettings with
' a condition string naming the grid to format. ApplyGridSettings addresses columns by position,
' so it must run after RetrieveStructure has rebuilt that grid's columns from its DataTable.
' SetConfigurationBaseSetting switches the form between assortment and non-assortment layouts
' using blnAssortmentEnabled and configuration values. SetNavigationButtons enables or disables
' the record navigation buttons by data mode.
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Reflection
Imports Janus.Windows.GridEX
Imports DAL
Imports DAL.DALUtility
Imports Utility.Utility
Partial Public Class frmDefProduct
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Data Members"
#End Region

#Region "Perform Grid Operation"
    ''' <summary>
    ''' An empty Condition reloads the product list and "ProductPrice" reloads the price grid; any
    ''' other value does nothing. Errors from either path end in the outer Catch and are shown to
    ''' the user rather than passed to the caller.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            If Condition = "" Then
                Try
                    Dim objProductDal As New ProductDAL
                    Dim dtProduct As New DataTable
                    ' If no line item is selected, SelectedValue is Nothing and ToString throws a
                    ' NullReferenceException, which the outer Catch reports as a message.
                    dtProduct = objProductDal.GetAll(Me.ddlLineItem.SelectedValue.ToString)
                    Me.GrdAllRecords.DataSource = dtProduct
                    ' RetrieveStructure rebuilds the grid's columns from the new DataTable;
                    ' ApplyGridSettings indexes those columns by ordinal, so it must come after
                    ' this call.
                    Me.GrdAllRecords.RetrieveStructure()
                    ApplyGridSettings("AllProducts")
                Catch ex As Exception
                    ' Rethrowing here sends the error to the outer Catch, which displays it.
                    Throw ex
                End Try
            ElseIf Condition = "ProductPrice" Then
                Dim dtProductPrices As New DataTable
                ' The product key is read from the first cell of the current row in GrdAllRecords.
                ' If that text is empty, 0 is passed instead; for example "125" is passed on
                ' unchanged, while "" becomes 0. IIf evaluates both branches before choosing one.
                dtProductPrices = New ProductDAL().GetProductPrices(IIf(IsDBNull(Me.GrdAllRecords.GetValue(0).ToString) Or Me.GrdAllRecords.GetValue(0).ToString = "", 0, Me.GrdAllRecords.GetValue(0).ToString), False)
                Me.grdProductPrice.DataSource = dtProductPrices
                Me.grdProductPrice.RetrieveStructure()
                ' This path formats only grdProductPrice; the product list keeps its current
                ' layout.
                ApplyGridSettings("ProductPrice")
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses one grid per call by Condition and formats it by column ordinal, so changing the
    ''' column order of the underlying query would hide or format the wrong columns. Exceptions are
    ''' rethrown, and GetAllRecords turns them into messages.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

        Try
            If Condition = "ProductPrice" Then
                ' Captions are applied before the columns are hidden, so a caption set here on a
                ' hidden column has no visible effect.
                ApplyGridCaptions(Me.Name, "grdProductPrice", Me.grdProductPrice, "")
                Me.grdProductPrice.RootTable.Columns(0).FormatString = ""
                Me.grdProductPrice.RootTable.Columns(0).Visible = False
                Me.grdProductPrice.RootTable.Columns(1).FormatString = ""
                Me.grdProductPrice.RootTable.Columns(1).Visible = False
                Me.grdProductPrice.RootTable.Columns(2).FormatString = ""
                Me.grdProductPrice.RootTable.Columns(2).Visible = False
                Me.grdProductPrice.RootTable.Columns(4).FormatString = ""
                Me.grdProductPrice.RootTable.Columns(4).Visible = False
                ' The amount pattern adds one zero per decimal place; for example gintAmountRound
                ' = 2 gives "###,###,##0.00", so 1234.5 displays as "1,234.50", and 0 gives
                ' "###,###,##0", with no decimals.
                Me.grdProductPrice.RootTable.Columns(6).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                Me.grdProductPrice.RootTable.Columns(8).Visible = False
                ' Columns 3 and 5 are shown only in assortment mode and are explicitly re-shown
                ' when it is on, because a previous layout may have hidden them.
                If Not blnAssortmentEnabled Then
                    Me.grdProductPrice.RootTable.Columns(3).Visible = False
                    Me.grdProductPrice.RootTable.Columns(5).Visible = False
                Else
                    Me.grdProductPrice.RootTable.Columns(3).Visible = True
                    Me.grdProductPrice.RootTable.Columns(5).Visible = True
                End If
                Me.grdProductPrice.TotalRow = InheritableBoolean.False
            ElseIf Condition = "AllProducts" Or (TabProduct.SelectedIndex = 5 AndAlso Condition <> "Sizes" AndAlso Condition <> "Combination" AndAlso Condition <> "Assembly" AndAlso Condition <> Me.grdOpeningStock.Name) Then
                ' Key and internal columns are hidden. Clearing FormatString first ensures the raw
                ' values are not formatted by an earlier pattern.
                Me.GrdAllRecords.RootTable.Columns(0).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(0).Visible = False
                Me.GrdAllRecords.RootTable.Columns(1).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(1).Visible = False
                Me.GrdAllRecords.RootTable.Columns(4).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(4).Visible = False
                Me.GrdAllRecords.RootTable.Columns(18).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(18).Visible = False
                Me.GrdAllRecords.RootTable.Columns(41).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(41).Visible = False
                Me.GrdAllRecords.RootTable.Columns(10).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(10).Visible = False
                Me.GrdAllRecords.RootTable.Columns(30).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(30).Visible = False
                Me.GrdAllRecords.RootTable.Columns(34).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(34).Visible = False
                Me.GrdAllRecords.RootTable.Columns(12).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(12).Visible = False
                Me.GrdAllRecords.RootTable.Columns(30).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(30).Visible = False
                Me.GrdAllRecords.RootTable.Columns(14).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(14).Visible = False
                Me.GrdAllRecords.RootTable.Columns(6).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(6).Visible = False
                Me.GrdAllRecords.RootTable.Columns(8).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(8).Visible = False
                Me.GrdAllRecords.RootTable.Columns(32).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(32).Visible = False
                Me.GrdAllRecords.RootTable.Columns(28).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(28).Visible = False
                Me.GrdAllRecords.RootTable.Columns(24).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(24).Visible = False
                Me.GrdAllRecords.RootTable.Columns(26).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(26).Visible = False
                Me.GrdAllRecords.RootTable.Columns(22).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(22).Visible = False
                Me.GrdAllRecords.RootTable.Columns(37).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(37).Visible = False
                Me.GrdAllRecords.RootTable.Columns(38).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(38).Visible = False
                Me.GrdAllRecords.RootTable.Columns(16).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(16).Visible = False
                ' These columns keep their visibility and only lose any format pattern.
                Me.GrdAllRecords.RootTable.Columns(19).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(20).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(21).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(43).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(42).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(47).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(48).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(49).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(49).Visible = False
                Me.GrdAllRecords.RootTable.Columns(50).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(50).Visible = False
                Me.GrdAllRecords.RootTable.Columns(45).FormatString = ""
                Me.GrdAllRecords.RootTable.Columns(51).FormatString = ""
                Me.GrdAllRecords.TotalRow = InheritableBoolean.False

                ' ApplyGridCaptions runs before the five configurable captions below, so those
                ' configuration values override whatever captions it sets on columns 15, 33, 23, 9
                ' and 35.
                ApplyGridCaptions(Me.Name, "grdAllRecords", Me.GrdAllRecords, "")
                ' The same five configuration keys label the product variable dropdowns in
                ' SetConfigurationBaseSetting. A column whose configured caption is exactly "Not
                ' in Use" is hidden.
                Me.GrdAllRecords.RootTable.Columns(15).Caption = GetSystemConfigurationValue("Age Group")
                Me.GrdAllRecords.RootTable.Columns(33).Caption = GetSystemConfigurationValue("Packaging Type")
                Me.GrdAllRecords.RootTable.Columns(23).Caption = GetSystemConfigurationValue("Life Type")
                Me.GrdAllRecords.RootTable.Columns(9).Caption = GetSystemConfigurationValue("Product Gender")
                Me.GrdAllRecords.RootTable.Columns(35).Caption = GetSystemConfigurationValue("Value Addition")
                If Me.GrdAllRecords.RootTable.Columns(15).Caption = "Not in Use" Then
                    Me.GrdAllRecords.RootTable.Columns(15).Visible = False
                End If
                If Me.GrdAllRecords.RootTable.Columns(33).Caption = "Not in Use" Then
                    Me.GrdAllRecords.RootTable.Columns(33).Visible = False
                End If
                If Me.GrdAllRecords.RootTable.Columns(23).Caption = "Not in Use" Then
                    Me.GrdAllRecords.RootTable.Columns(23).Visible = False
                End If
                If Me.GrdAllRecords.RootTable.Columns(9).Caption = "Not in Use" Then
                    Me.GrdAllRecords.RootTable.Columns(9).Visible = False
                End If
                If Me.GrdAllRecords.RootTable.Columns(35).Caption = "Not in Use" Then
                    Me.GrdAllRecords.RootTable.Columns(35).Visible = False
                End If
            ElseIf Condition = "Sizes" Then

                ' Column 0 is a narrow 20-pixel column with the required-field background, column
                ' 1 is hidden, and column 2 is a 200-pixel read-only column that cannot be
                ' selected.
                Me.grdSizes.RootTable.Columns(0).Visible = True
                Me.grdSizes.RootTable.Columns(1).Visible = False
                Me.grdSizes.RootTable.Columns(2).Visible = True

                Me.grdSizes.RootTable.Columns(0).FormatString = ""
                Me.grdSizes.RootTable.Columns(1).FormatString = ""
                Me.grdSizes.RootTable.Columns(2).FormatString = ""

                Me.grdSizes.RootTable.Columns(0).Width = 20
                Me.grdSizes.RootTable.Columns(2).Width = 200

                Me.grdSizes.RootTable.Columns(2).EditType = EditType.NoEdit
                Me.grdSizes.RootTable.Columns(2).Selectable = False

                Me.grdSizes.TotalRow = InheritableBoolean.False
                Me.grdSizes.RecordNavigator = False
                Me.grdSizes.RootTable.Columns(0).CellStyle.BackColor = gobjRequiredFieldtBKColor
            ElseIf Condition = "Combination" Then

                ' Uses the same layout as the Sizes grid: narrow required column 0, hidden column
                ' 1, and a read-only, non-selectable column 2.
                Me.grdCombinations.RootTable.Columns(0).Visible = True
                Me.grdCombinations.RootTable.Columns(1).Visible = False
                Me.grdCombinations.RootTable.Columns(2).Visible = True

                Me.grdCombinations.RootTable.Columns(0).FormatString = ""
                Me.grdCombinations.RootTable.Columns(1).FormatString = ""
                Me.grdCombinations.RootTable.Columns(2).FormatString = ""

                Me.grdCombinations.RootTable.Columns(0).Width = 20
                Me.grdCombinations.RootTable.Columns(2).Width = 200

                Me.grdCombinations.RootTable.Columns(2).EditType = EditType.NoEdit
                Me.grdCombinations.RootTable.Columns(2).Selectable = False

                Me.grdCombinations.TotalRow = InheritableBoolean.False
                Me.grdCombinations.RecordNavigator = False
                Me.grdCombinations.RootTable.Columns(0).CellStyle.BackColor = gobjRequiredFieldtBKColor
            ElseIf Condition = "Assembly" Then
                ' Editing is allowed on the grid as a whole, but columns 1, 2, 3, 5, 6, 7, 8 and 9
                ' are set to NoEdit below and column 0 is hidden, which leaves column 4 as the
                ' only visible editable column.
                Me.grdAssembly.AllowEdit = InheritableBoolean.True
                Me.grdAssembly.RootTable.Columns(2).EditType = EditType.NoEdit
                Me.grdAssembly.RootTable.Columns(3).EditType = EditType.NoEdit
                Me.grdAssembly.RootTable.Columns(9).EditType = EditType.NoEdit
                Me.grdAssembly.RootTable.Columns(1).EditType = EditType.NoEdit
                Me.grdAssembly.RootTable.Columns(5).EditType = EditType.NoEdit
                ' Format is applied to zero, so the format string becomes the formatted text of
                ' zero rather than the pattern itself. For example, gintAmountRound = 2 yields
                ' "0.00", which shows 1234.5 as "1234.50" without group separators; 0 yields "0".
                Me.grdAssembly.RootTable.Columns(5).FormatString = Format(Math.Round(System.Decimal.Zero, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                Me.grdAssembly.RootTable.Columns(5).TextAlignment = TextAlignment.Far
                Me.grdAssembly.RootTable.Columns(6).EditType = EditType.NoEdit
                Me.grdAssembly.RootTable.Columns(6).FormatString = Format(Math.Round(System.Decimal.Zero, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                Me.grdAssembly.RootTable.Columns(6).TextAlignment = TextAlignment.Far
                Me.grdAssembly.RootTable.Columns(8).EditType = EditType.NoEdit
                Me.grdAssembly.RootTable.Columns(8).FormatString = Format(Math.Round(System.Decimal.Zero, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                Me.grdAssembly.RootTable.Columns(8).TextAlignment = TextAlignment.Far
                ' Columns 8, 7 and 4 carry Sum aggregates whose totals use the same zero-derived
                ' format strings.
                Me.grdAssembly.RootTable.Columns(8).AggregateFunction = AggregateFunction.Sum
                Me.grdAssembly.RootTable.Columns(8).TotalFormatString = Format(Math.Round(System.Decimal.Zero, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                Me.grdAssembly.RootTable.Columns(7).EditType = EditType.NoEdit
                Me.grdAssembly.RootTable.Columns(7).FormatString = Format(Math.Round(System.Decimal.Zero, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                Me.grdAssembly.RootTable.Columns(7).TextAlignment = TextAlignment.Far
                Me.grdAssembly.RootTable.Columns(7).AggregateFunction = AggregateFunction.Sum
                Me.grdAssembly.RootTable.Columns(7).TotalFormatString = Format(Math.Round(System.Decimal.Zero, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                ' The quantity entry length grows with the quantity precision; for example
                ' gintQtyRound = 3 allows 11 characters.
                Me.grdAssembly.RootTable.Columns(4).MaxLength = 8 + gintQtyRound
                Me.grdAssembly.RootTable.Columns(4).FormatString = Format(Math.Round(System.Decimal.Zero, gintQtyRound), IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound)))
                Me.grdAssembly.RootTable.Columns(4).AggregateFunction = AggregateFunction.Sum
                Me.grdAssembly.RootTable.Columns(4).TotalFormatString = Format(Math.Round(System.Decimal.Zero, gintQtyRound), IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound)))
                ' Column 9 is rendered as a check box but stays read-only because it was set to
                ' NoEdit above.
                Me.grdAssembly.RootTable.Columns(9).ColumnType = ColumnType.CheckBox
                Me.grdAssembly.RootTable.Columns(0).Visible = False
                ' In this branch, captions are applied after all the column settings.
                ApplyGridCaptions(Me.Name, "grdAssembly", Me.grdAssembly, "")

            ElseIf Condition = Me.grdOpeningStock.Name AndAlso Me.grdOpeningStock.RowCount > 0 Then
                Me.grdOpeningStock.RootTable.Columns(0).Visible = False
                Me.grdOpeningStock.RootTable.Columns(0).FormatString = String.Empty
                ' Columns 1 to 4 are descriptive and cannot be edited or selected, which moves
                ' keyboard navigation past them.
                Me.grdOpeningStock.RootTable.Columns(4).EditType = EditType.NoEdit
                Me.grdOpeningStock.RootTable.Columns(4).Selectable = False
                Me.grdOpeningStock.RootTable.Columns(3).EditType = EditType.NoEdit
                Me.grdOpeningStock.RootTable.Columns(3).Selectable = False
                Me.grdOpeningStock.RootTable.Columns(2).EditType = EditType.NoEdit
                Me.grdOpeningStock.RootTable.Columns(2).Selectable = False
                Me.grdOpeningStock.RootTable.Columns(1).EditType = EditType.NoEdit
                Me.grdOpeningStock.RootTable.Columns(1).Selectable = False

                ' Quantity column 7 uses gintQtyRound, and the amount columns 5, 6 and 8 use
                ' gintAmountRound. For example, gintQtyRound = 0 gives "###,###,##0", while
                ' gintAmountRound = 2 gives "###,###,##0.00".
                Me.grdOpeningStock.RootTable.Columns(7).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                Me.grdOpeningStock.RootTable.Columns(7).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                Me.grdOpeningStock.RootTable.Columns(6).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                ' Columns 5, 6 and 8 cannot be selected, but this branch does not change whether
                ' they can be edited.
                Me.grdOpeningStock.RootTable.Columns(6).Selectable = False
                Me.grdOpeningStock.RootTable.Columns(5).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                Me.grdOpeningStock.RootTable.Columns(5).Selectable = False
                Me.grdOpeningStock.RootTable.Columns(8).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                Me.grdOpeningStock.RootTable.Columns(8).Selectable = False
                Me.grdOpeningStock.RootTable.Columns(8).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                Me.grdOpeningStock.RootTable.Columns(8).AggregateFunction = AggregateFunction.Sum
                Me.grdOpeningStock.RootTable.Columns(7).AggregateFunction = AggregateFunction.Sum
                ' Column 7 is the entry column: it has the required-field background, right
                ' alignment and a Sum total.
                Me.grdOpeningStock.RootTable.Columns(7).CellStyle.BackColor = gobjRequiredFieldtBKColor
                Me.grdOpeningStock.RootTable.Columns(7).TextAlignment = TextAlignment.Far
                Me.grdOpeningStock.RootTable.Columns(8).TextAlignment = TextAlignment.Far
                ' This limit is a fixed 7 characters regardless of gintQtyRound, unlike the
                ' assembly quantity column, which adds the precision to its limit.
                Me.grdOpeningStock.RootTable.Columns(7).MaxLength = 7
                ApplyGridCaptions(Me.Name, Me.grdOpeningStock.Name, Me.grdOpeningStock, "")
            End If
            ' These lines run after whichever branch matched, and also when none matched, so every
            ' call that raises no exception turns off the record navigator on these five grids.
            Me.grdCombinations.RecordNavigator = False
            Me.grdProductSizes.RecordNavigator = False
            Me.grdProductCombinations.RecordNavigator = False
            Me.grdBarcodeSizes.RecordNavigator = False
            Me.grdBarcodeCombinitions.RecordNavigator = False
        Catch ex As Exception
            ' Callers decide how to report the error; GetAllRecords shows it as a message.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' No Try block is used here, so any exception, including one from reading or converting a
    ''' configuration value, propagates to the caller.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        ' The configuration value is compared with True, and the vendor code label and box are
        ' shown or hidden together.
        If Utility.GetSystemConfigurationValue("IsEnableOtherProductCode") = True Then
            Me.lblVendorCode.Visible = True
            Me.txtVendorCode.Visible = True
        Else
            Me.lblVendorCode.Visible = False
            Me.txtVendorCode.Visible = False
        End If
        ' These are the same keys used for the grid captions, so labels and columns show matching
        ' names.
        Me.lblProductVariable1.Text = GetSystemConfigurationValue("Age Group")
        Me.lblProductVariable2.Text = GetSystemConfigurationValue("Packaging Type")
        Me.lblProductVariable3.Text = GetSystemConfigurationValue("Life Type")
        Me.lblProductVariable4.Text = GetSystemConfigurationValue("Product Gender")
        Me.lblProductVariable5.Text = GetSystemConfigurationValue("Value Addition")

        ' This only disables a dropdown; one disabled here is not re-enabled by a later call even
        ' if its configuration changes.
        If Me.lblProductVariable1.Text = "Not in Use" Then
            Me.ddlProductVariable1.Enabled = False
        End If
        If Me.lblProductVariable2.Text = "Not in Use" Then
            Me.ddlProductVariable2.Enabled = False
        End If
        If Me.lblProductVariable3.Text = "Not in Use" Then
            Me.ddlProductVariable3.Enabled = False
        End If
        If Me.lblProductVariable4.Text = "Not in Use" Then
            Me.ddlProductVariable4.Enabled = False
        End If
        If Me.lblProductVariable5.Text = "Not in Use" Then
            Me.ddlProductVariable5.Enabled = False
        End If
        ' In non-assortment mode, the product-code-only panel and the price and barcode panels are
        ' placed in front, and the size/color group goes behind. The assortment branch reverses
        ' each of these.
        If Not blnAssortmentEnabled Then
            Me.pnlProductCodeOnly.BringToFront()
            Me.grpSizeColor.SendToBack()
            Me.pnlPriceSizeColor.Visible = True
            Me.pnlPriceSizeColor.BringToFront()
            Me.pnlBarcodeSizeColor.Visible = True
            Me.pnlBarcodeSizeColor.BringToFront()

            ' The stored "Version" value is decrypted with the key "f". The inventory level group
            ' is shown only when the result is exactly "1".
            If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = "1" Then
                Me.grpBoxInvLevel.BringToFront()
                Me.grpBoxInvLevel.Visible = True
            Else
                Me.grpBoxInvLevel.SendToBack()
                Me.grpBoxInvLevel.Visible = False
            End If

            ' Without assortments, size and combination buttons and counters are hidden, and the
            ' purchase conversion unit, factor and quantity can be entered directly. The
            ' assortment branch reverses each setting.
            Me.btnAddSize.Visible = False
            Me.btnAddCombination.Visible = False
            Me.ddlPurConUnit.Enabled = True
            Me.txtPurConFactor.Enabled = True
            Me.txtQty.Enabled = True
            Me.lblSizesCount.Visible = False
            Me.lblCombinationsCount.Visible = False
            Me.chkSetDefaultSizeColor.Visible = False
            ' GroupBox14 is resized to its preferred size after the visibility changes, so its
            ' bounds follow whichever controls remain shown.
            Me.GroupBox14.Size = Me.GroupBox14.GetPreferredSize(Me.GroupBox14.Size)
        Else
            Me.pnlProductCodeOnly.SendToBack()
            Me.grpSizeColor.BringToFront()
            Me.pnlPriceSizeColor.Visible = False
            Me.pnlPriceSizeColor.SendToBack()
            Me.pnlBarcodeSizeColor.Visible = False
            Me.pnlBarcodeSizeColor.SendToBack()
            Me.grpBoxInvLevel.SendToBack()
            Me.grpBoxInvLevel.Visible = False
            Me.btnAddSize.Visible = True
            Me.btnAddCombination.Visible = True
            Me.ddlPurConUnit.Enabled = False
            Me.txtPurConFactor.Enabled = False
            Me.txtQty.Enabled = False
            Me.lblSizesCount.Visible = True
            Me.lblCombinationsCount.Visible = True
            Me.chkSetDefaultSizeColor.Visible = True
            Me.GroupBox14.Size = Me.GroupBox14.GetPreferredSize(Me.GroupBox14.Size)
        End If
        ' These final steps run in both modes. They apply the mode-specific control visibility,
        ' set the product code mask for the mode, put the caret at the start of the masked code,
        ' and then apply the barcode settings.
        ShowHideControls(blnAssortmentEnabled)
        UiCtrlProductCode1.txtProductCode.Mask = GetProductCodeMask(blnAssortmentEnabled)
        UiCtrlProductCode1.txtProductCode.SelectionStart = 0
        SetBarcodeSettings()
    End Sub

    ''' <summary>
    ''' Blank disables the four navigation buttons only while the first tab is selected, and leaves
    ''' them untouched on other tabs. AddNew enables all four, Update disables all four, and any
    ''' other mode changes nothing.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons

        Try
            If mode = EnumDataMode.Blank Then
                If Me.TabProduct.SelectedIndex = 0 Then
                    Me.btnFirst.Enabled = False
                    Me.btnPrevious.Enabled = False
                    Me.btnNext.Enabled = False
                    Me.btnLast.Enabled = False
                End If
            ElseIf mode = EnumDataMode.AddNew Then
                Me.btnFirst.Enabled = True
                Me.btnPrevious.Enabled = True
                Me.btnNext.Enabled = True
                Me.btnLast.Enabled = True
            ElseIf mode = EnumDataMode.Update Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            End If
        Catch ex As Exception
            ' Rethrown so that the caller handles the error.
            Throw ex
        End Try
    End Sub

#End Region

End Class
