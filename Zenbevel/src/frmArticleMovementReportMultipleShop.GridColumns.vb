#Region "Imports and Class Description"

'************************************************************************************
' Class Name        :   Stock/frmArticleMovementReportMultipleShop.vb
' Purpose           :   It is designed to provide an ability to see Article 
'                       Movement Statistics of one or more shops from a 
'                       single report.
' Creation Date     :   10/jun/2010
' ----------------------------------------------------------------------------------
'
'************************************************************************************

Imports Janus.Windows.GridEX
Imports Microsoft.Reporting.WinForms
Imports Model
Imports Utility
Imports System.Data.SqlClient

#End Region

Partial Public Class frmArticleMovementReportMultipleShop
    Inherits System.Windows.Forms.Form

#Region " Enum Section "
    ''' <summary>
    ''' Members are used as integer indexes into RootTable.Columns, so their order must match the
    ''' grid's column order exactly. Inserting or removing a member shifts every column after it.
    ''' The Amount columns are the ones shown for retail and the bAmount columns the ones shown for
    ''' cost.
    ''' </summary>
    Private Enum GridCol
        ''' <summary>
        ''' The explicit 0 anchors the numbering, so each later member is one more than the one
        ''' before: colProductNumber is 1, ColProductCode is 5 and ColProductName is 6.
        ''' btnGridFormat_Click reads this member's position as Cells(0).
        ''' </summary>
        colProductItemID = 0
        colProductNumber
        colGroup
        colCategory
        colSubCategory
        ColProductCode
        ''' <summary>
        ''' ColProductName, at index 6, is the only product detail column that
        ''' chkProductDetail_CheckedChanged ties directly to the checkbox whichever configuration
        ''' branch runs.
        ''' </summary>
        ColProductName
        ColSize
        ColColor
        ''' <summary>
        ''' colRetailPrice is index 9 and colCostPrice is index 10. The view toggle sets cost price
        ''' from optCost and turns both price columns on under optBothView.
        ''' </summary>
        colRetailPrice
        colCostPrice
        ''' <summary>
        ''' From here the members come in triples of quantity, retail amount and cost amount.
        ''' colOpeningStock is 11, colOpeningAmount is 12 and colOpeningbAmount is 13, and each
        ''' later triple starts three higher: colStockIn at 14, ColStockOut at 17, colSales at 20,
        ''' and so on to colPhysical at 35.
        ''' </summary>
        colOpeningStock
        colOpeningAmount
        colOpeningbAmount
        colStockIn
        colStockInAmount
        colStockInbAmount
        ColStockOut
        colStockoutAmount
        colStockoutbAmount
        colSales
        colSalesAmount
        colSalesbAmount
        colSalesReturn
        colSalesReturnAmount
        colSalesReturnbAmount
        colNetSales
        colNetSalesAmount
        colNetSalesbAmount
        ''' <summary>
        ''' The production triples continue the pattern, with colProductionIn at 29 and
        ''' colProductionOut at 32.
        ''' </summary>
        colProductionIn
        colProductionInAmount
        colProductionInbAmount
        colProductionOut
        colProductionOutAmount
        colProductionOutbAmount
        colPhysical
        colPhysicalAmount
        colPhysicalbAmount
        ''' <summary>
        ''' colPriceChange (38) and colRateChange (39) break the triple pattern. The view handler
        ''' shows price change with the retail view and rate change with the cost view, and hides
        ''' both in quantity-only mode.
        ''' </summary>
        colPriceChange
        colRateChange
        ''' <summary>
        ''' The closing triple sits at 40, 41 and 42, so colClosingbAmount at 42 is the highest
        ''' index the view handler writes.
        ''' </summary>
        colClosingBalance
        colClosingAmount
        colClosingbAmount
        ''' <summary>
        ''' None of this file's handlers changes the visibility of any member from colGender (43)
        ''' through colLineItem (56).
        ''' </summary>
        colGender
        colLifeType
        colCalenderSeason
        colCategoryNew
        colSubCategoryNew
        colValueAdditon
        colPackagingCode
        colAgeGroup
        colProductGroup
        colAcquireType
        colManufactureType
        colPurchaseType
        colCostType
        ''' <summary>
        ''' colLineItem is 56, which gives 57 members in all. The grid needs at least this many
        ''' columns, in this order, for every index used here to point at the intended column.
        ''' </summary>
        colLineItem
    End Enum
#End Region

    ''' <summary>
    ''' One handler serves two radio groups: quantity, amount or both (optQuantity, optAmount,
    ''' optBoth) and cost, retail or both (optCost, optRetail, optBothView). A single click raises
    ''' CheckedChanged for both the button being cleared and the one being set. The body reads only
    ''' the current Checked states, so running it twice gives the same layout.
    ''' </summary>
    Private Sub optQuantity_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optBothView.CheckedChanged, optQuantity.CheckedChanged, optCost.CheckedChanged, optRetail.CheckedChanged, optBoth.CheckedChanged, optAmount.CheckedChanged
        ' The Try covers the whole body, so an exception from any column assignment stops the
        ' handler at that point and goes to the Catch below.
        Try
            ' Before the grid has a layout, RootTable is Nothing. The empty branch makes every
            ' toggle a no-op until then.
            If grdAllRecords.RootTable Is Nothing Then

            Else
                ' Cost price follows optCost. This must come before the both-view check, which
                ' would otherwise be overwritten and hide cost price when both views are chosen.
                grdAllRecords.RootTable.Columns(GridCol.colCostPrice).Visible = optCost.Checked
                ' The handler writes colRetailPrice only in this branch, and only to True. Both
                ' price columns are forced on after the cost line above has run.
                If optBothView.Checked = True Then
                    grdAllRecords.RootTable.Columns(GridCol.colRetailPrice).Visible = True
                    grdAllRecords.RootTable.Columns(GridCol.colCostPrice).Visible = True
                End If
                ' If no button in the quantity/amount group is checked, no stock column is
                ' touched. The same holds for the inner cost/retail checks: with none checked, the
                ' previous visibility stays.
                If optBoth.Checked = True Then
                    ' Both quantities and both cost and retail amounts are shown, together with
                    ' both price change and rate change.
                    If optBothView.Checked = True Then
                        ' Thirty-two assignments follow, covering every index from colOpeningStock
                        ' (11) to colClosingbAmount (42). This branch hides nothing.
                        grdAllRecords.RootTable.Columns(GridCol.colOpeningStock).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colOpeningAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colOpeningbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colStockIn).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colStockInAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colStockInbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.ColStockOut).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colStockoutAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colStockoutbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colSales).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colSalesAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colSalesbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colSalesReturn).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colSalesReturnAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colSalesReturnbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colNetSales).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colNetSalesAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colNetSalesbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colProductionIn).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colProductionInAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colProductionInbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colProductionOut).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colProductionOutAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colProductionOutbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colPhysical).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colPhysicalAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colPhysicalbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colPriceChange).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colRateChange).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colClosingBalance).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colClosingAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colClosingbAmount).Visible = True
                    ElseIf optCost.Checked = True Then
                        ' Cost view with quantities: each quantity and each bAmount column is
                        ' shown and each Amount column is hidden. For the opening triple 11, 12
                        ' and 13 this gives shown, hidden, shown.
                        grdAllRecords.RootTable.Columns(GridCol.colOpeningStock).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colOpeningAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colOpeningbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colStockIn).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colStockInAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colStockInbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.ColStockOut).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colStockoutAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colStockoutbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colSales).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colSalesAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colSalesbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colSalesReturn).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colSalesReturnAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colSalesReturnbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colNetSales).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colNetSalesAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colNetSalesbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colProductionIn).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colProductionInAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colProductionInbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colProductionOut).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colProductionOutAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colProductionOutbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colPhysical).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colPhysicalAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colPhysicalbAmount).Visible = True
                        ' Price change goes with the retail amounts and is hidden here, while rate
                        ' change stays visible beside the cost amounts.
                        grdAllRecords.RootTable.Columns(GridCol.colPriceChange).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colRateChange).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colClosingBalance).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colClosingAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colClosingbAmount).Visible = True
                    ElseIf optRetail.Checked = True Then
                        ' Retail view with quantities mirrors the cost branch above: the Amount
                        ' columns are shown, the bAmount columns are hidden and the quantities
                        ' stay visible.
                        grdAllRecords.RootTable.Columns(GridCol.colOpeningStock).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colOpeningAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colOpeningbAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colStockIn).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colStockInAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colStockInbAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.ColStockOut).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colStockoutAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colStockoutbAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colSales).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colSalesAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colSalesbAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colSalesReturn).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colSalesReturnAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colSalesReturnbAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colNetSales).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colNetSalesAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colNetSalesbAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colProductionIn).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colProductionInAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colProductionInbAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colProductionOut).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colProductionOutAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colProductionOutbAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colPhysical).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colPhysicalAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colPhysicalbAmount).Visible = False
                        ' The pairing flips here, so price change is shown and rate change is
                        ' hidden.
                        grdAllRecords.RootTable.Columns(GridCol.colPriceChange).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colRateChange).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colClosingBalance).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colClosingAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colClosingbAmount).Visible = False
                    End If
                ElseIf optAmount.Checked = True Then
                    ' As in the quantity-and-amount case, both amount kinds and both price change
                    ' and rate change are shown.
                    If optBothView.Checked = True Then
                        ' Amount-only with both views: every quantity column (11, 14, 17, 20, 23,
                        ' 26, 29, 32, 35 and 40) is hidden, and every Amount and bAmount column is
                        ' shown.
                        grdAllRecords.RootTable.Columns(GridCol.colOpeningStock).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colOpeningAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colOpeningbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colStockIn).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colStockInAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colStockInbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.ColStockOut).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colStockoutAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colStockoutbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colSales).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colSalesAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colSalesbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colSalesReturn).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colSalesReturnAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colSalesReturnbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colNetSales).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colNetSalesAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colNetSalesbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colProductionIn).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colProductionInAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colProductionInbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colProductionOut).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colProductionOutAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colProductionOutbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colPhysical).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colPhysicalAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colPhysicalbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colPriceChange).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colRateChange).Visible = True
                        ' Closing balance is also a quantity column, so each amount-only branch
                        ' hides it along with the others.
                        grdAllRecords.RootTable.Columns(GridCol.colClosingBalance).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colClosingAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colClosingbAmount).Visible = True
                    ElseIf optCost.Checked = True Then
                        ' Amount-only cost view: of each triple only the bAmount member stays
                        ' visible, for example 13 out of 11, 12 and 13. That leaves ten cost
                        ' columns plus rate change.
                        grdAllRecords.RootTable.Columns(GridCol.colOpeningStock).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colOpeningAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colOpeningbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colStockIn).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colStockInAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colStockInbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.ColStockOut).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colStockoutAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colStockoutbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colSales).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colSalesAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colSalesbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colSalesReturn).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colSalesReturnAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colSalesReturnbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colNetSales).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colNetSalesAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colNetSalesbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colProductionIn).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colProductionInAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colProductionInbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colProductionOut).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colProductionOutAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colProductionOutbAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colPhysical).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colPhysicalAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colPhysicalbAmount).Visible = True
                        ' As in the quantity-and-amount cost branch, price change is hidden and
                        ' rate change is kept.
                        grdAllRecords.RootTable.Columns(GridCol.colPriceChange).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colRateChange).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colClosingBalance).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colClosingAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colClosingbAmount).Visible = True
                    ElseIf optRetail.Checked = True Then
                        ' Amount-only retail view: of each triple only the Amount member stays
                        ' visible, for example 12 out of 11, 12 and 13, together with price
                        ' change.
                        grdAllRecords.RootTable.Columns(GridCol.colOpeningStock).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colOpeningAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colOpeningbAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colStockIn).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colStockInAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colStockInbAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.ColStockOut).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colStockoutAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colStockoutbAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colSales).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colSalesAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colSalesbAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colSalesReturn).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colSalesReturnAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colSalesReturnbAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colNetSales).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colNetSalesAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colNetSalesbAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colProductionIn).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colProductionInAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colProductionInbAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colProductionOut).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colProductionOutAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colProductionOutbAmount).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colPhysical).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colPhysicalAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colPhysicalbAmount).Visible = False
                        ' Price change is shown and rate change is hidden, matching the retail
                        ' branch under optBoth.
                        grdAllRecords.RootTable.Columns(GridCol.colPriceChange).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colRateChange).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colClosingBalance).Visible = False
                        grdAllRecords.RootTable.Columns(GridCol.colClosingAmount).Visible = True
                        grdAllRecords.RootTable.Columns(GridCol.colClosingbAmount).Visible = False
                    End If
                ElseIf optQuantity.Checked = True Then
                    ' Quantity-only mode ignores the cost/retail group. The ten quantity columns
                    ' are shown and every amount column is hidden, whichever view button is
                    ' checked.
                    grdAllRecords.RootTable.Columns(GridCol.colOpeningStock).Visible = True
                    grdAllRecords.RootTable.Columns(GridCol.colOpeningAmount).Visible = False
                    grdAllRecords.RootTable.Columns(GridCol.colOpeningbAmount).Visible = False
                    grdAllRecords.RootTable.Columns(GridCol.colStockIn).Visible = True
                    grdAllRecords.RootTable.Columns(GridCol.colStockInAmount).Visible = False
                    grdAllRecords.RootTable.Columns(GridCol.colStockInbAmount).Visible = False
                    grdAllRecords.RootTable.Columns(GridCol.ColStockOut).Visible = True
                    grdAllRecords.RootTable.Columns(GridCol.colStockoutAmount).Visible = False
                    grdAllRecords.RootTable.Columns(GridCol.colStockoutbAmount).Visible = False
                    grdAllRecords.RootTable.Columns(GridCol.colSales).Visible = True
                    grdAllRecords.RootTable.Columns(GridCol.colSalesAmount).Visible = False
                    grdAllRecords.RootTable.Columns(GridCol.colSalesbAmount).Visible = False
                    grdAllRecords.RootTable.Columns(GridCol.colSalesReturn).Visible = True
                    grdAllRecords.RootTable.Columns(GridCol.colSalesReturnAmount).Visible = False
                    grdAllRecords.RootTable.Columns(GridCol.colSalesReturnbAmount).Visible = False
                    grdAllRecords.RootTable.Columns(GridCol.colNetSales).Visible = True
                    grdAllRecords.RootTable.Columns(GridCol.colNetSalesAmount).Visible = False
                    grdAllRecords.RootTable.Columns(GridCol.colNetSalesbAmount).Visible = False
                    grdAllRecords.RootTable.Columns(GridCol.colProductionIn).Visible = True
                    grdAllRecords.RootTable.Columns(GridCol.colProductionInAmount).Visible = False
                    grdAllRecords.RootTable.Columns(GridCol.colProductionInbAmount).Visible = False
                    grdAllRecords.RootTable.Columns(GridCol.colProductionOut).Visible = True
                    grdAllRecords.RootTable.Columns(GridCol.colProductionOutAmount).Visible = False
                    grdAllRecords.RootTable.Columns(GridCol.colProductionOutbAmount).Visible = False
                    grdAllRecords.RootTable.Columns(GridCol.colPhysical).Visible = True
                    grdAllRecords.RootTable.Columns(GridCol.colPhysicalAmount).Visible = False
                    grdAllRecords.RootTable.Columns(GridCol.colPhysicalbAmount).Visible = False
                    ' Neither price change nor rate change is a quantity, so quantity mode hides
                    ' both.
                    grdAllRecords.RootTable.Columns(GridCol.colPriceChange).Visible = False
                    grdAllRecords.RootTable.Columns(GridCol.colRateChange).Visible = False
                    grdAllRecords.RootTable.Columns(GridCol.colClosingBalance).Visible = True
                    grdAllRecords.RootTable.Columns(GridCol.colClosingAmount).Visible = False
                    grdAllRecords.RootTable.Columns(GridCol.colClosingbAmount).Visible = False
                End If
            End If
        Catch ex As Exception
            ' Errors are reported to the user, not rethrown, so a failed toggle leaves the grid
            ' partly updated.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets visibility of the product detail columns. The product name always follows the checkbox.
    ''' The other columns depend on the "product_code_only" setting.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        ' The guard is the same as in the view handler: with no RootTable the handler does
        ' nothing. There is no Try here, so an exception from the configuration lookup or a column
        ' index leaves this event handler unhandled.
        If grdAllRecords.RootTable Is Nothing Then

        Else
            ' Product name is set first, and it depends only on the checkbox in both branches
            ' below.
            grdAllRecords.RootTable.Columns(GridCol.ColProductName).Visible = chkProductDetail.Checked
            ' Compared after ToUpper, so any casing of "true" counts. Any other value takes the
            ' Else branch.
            If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
                ' In code-only mode, colour, size and product code stay hidden and the product
                ' number is shown, regardless of the checkbox or summary mode.
                grdAllRecords.RootTable.Columns(GridCol.ColColor).Visible = False
                ' None of these hides reads chkProductDetail.Checked, so checking the box in
                ' code-only mode reveals only the product name.
                grdAllRecords.RootTable.Columns(GridCol.ColSize).Visible = False
                grdAllRecords.RootTable.Columns(GridCol.ColProductCode).Visible = False
                ' In code-only mode the product number is shown even when optSummary is not
                ' checked.
                grdAllRecords.RootTable.Columns(GridCol.colProductNumber).Visible = True
            Else
                ' Product code is shown whenever code-only mode is off, whatever the checkbox
                ' says.
                grdAllRecords.RootTable.Columns(GridCol.ColProductCode).Visible = True
                ' Outside code-only mode, the product number appears only while optSummary is
                ' checked.
                grdAllRecords.RootTable.Columns(GridCol.colProductNumber).Visible = optSummary.Checked
                ' Colour and size follow the checkbox only outside code-only mode. For example,
                ' unchecking the box hides name, colour and size but leaves product code visible.
                grdAllRecords.RootTable.Columns(GridCol.ColColor).Visible = chkProductDetail.Checked
                grdAllRecords.RootTable.Columns(GridCol.ColSize).Visible = chkProductDetail.Checked
            End If
        End If

    End Sub

    ''' <summary>
    ''' Finds the first TopValues rows when sorted by the current column and stores their column 0
    ''' text in RowIndex. The user's own sort keys and groups are put back afterwards, so the
    ''' visible order does not change.
    ''' </summary>
    Private Sub btnGridFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridFormat.Click
        ' The variable starts as Nothing so the Finally can tell whether the dialog was created.
        ' If the constructor throws, nothing is disposed.
        Dim objfrm As frmGridFormating = Nothing
        Try
            objfrm = New frmGridFormating
            ' These arrays hold the user's sort keys and groups while the grid is temporarily
            ' re-sorted.
            Dim objSortKeys() As GridEXSortKey
            Dim objGroupKeys() As GridEXGroup
            Dim objSortKey As GridEXSortKey
            Dim sortKeyIndex As Integer
            ' rowPosition counts display positions from 0, which is the form GetRow takes.
            Dim rowPosition As Integer

            ' ShowDialog blocks until the dialog closes. ApplyFormat, optTop, TopValues and
            ' GridColor are then read from the closed form, which is not disposed until the
            ' Finally.
            objfrm.ShowDialog()


            ' If ApplyFormat is not True, the grid is left untouched and only the Finally runs.
            If objfrm.ApplyFormat = True Then
                ' With no current column, nothing is sorted or stored, even though the dialog was
                ' accepted.
                If Me.grdAllRecords.Col >= 0 Then
                    ' Col is the index of the current column. It is kept in SelectedColumn and
                    ' also picks the column to sort on.
                    SelectedColumn = grdAllRecords.Col
                    ' A new key is built on each call. Remove later matches it by reference, so
                    ' the object added and the object removed must be this same one.
                    objSortKey = New GridEXSortKey
                    ' The key wraps the column fetched by that same index, so the top rows are
                    ' ranked by the column the user had selected, not by column 0.
                    objSortKey.Column = grdAllRecords.RootTable.Columns(grdAllRecords.Col)
                    ' Descending puts the largest values first for the top option. Otherwise
                    ' ascending picks the smallest.
                    If objfrm.optTop.Checked = True Then
                        ' With optTop unchecked the ascending branch runs. A TopValues of 5 then
                        ' selects the five smallest values in the chosen column.
                        objSortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Descending
                    Else
                        objSortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending
                    End If

                    ' When the grid has no sort keys or groups, Count - 1 is -1 and ReDim gives an
                    ' empty array. AddRange then adds nothing. The copies must be taken before the
                    ' Clear calls below, because clearing empties the collections.
                    ReDim objSortKeys(Me.grdAllRecords.RootTable.SortKeys.Count - 1)
                    ' Both arrays are sized from the live collections at this moment, so each copy
                    ' loop below fills exactly every slot.
                    ReDim objGroupKeys(Me.grdAllRecords.RootTable.Groups.Count - 1)

                    ' Keys are copied one by one into the array, so the position of each original
                    ' sort level is kept.
                    For sortKeyIndex = 0 To Me.grdAllRecords.RootTable.SortKeys.Count - 1
                        objSortKeys(sortKeyIndex) = Me.grdAllRecords.RootTable.SortKeys(sortKeyIndex)
                    Next

                    ' Groups are copied the same way, and their original order is kept for the
                    ' AddRange below.
                    For groupIndex As Integer = 0 To Me.grdAllRecords.RootTable.Groups.Count - 1
                        objGroupKeys(groupIndex) = Me.grdAllRecords.RootTable.Groups(groupIndex)
                    Next
                    ' Groups are removed so that GetRow positions 0 to N-1 follow the temporary
                    ' single-column sort, rather than group headers and group order.
                    Me.grdAllRecords.RootTable.Groups.Clear()
                    ' Clearing the sort keys as well means the temporary key added next is the
                    ' only ranking.
                    grdAllRecords.RootTable.SortKeys.Clear()

                    ' This is the only sort key while the top rows are read.
                    grdAllRecords.RootTable.SortKeys.Add(objSortKey)

                    ' TopValues sets how many leading rows are read.
                    Me.TopValues_Sorting = objfrm.TopValues
                    ' The colour from this dialog is stored, and the new format style below is
                    ' built from it.
                    Me.Color_Sorting = objfrm.GridColor
                    ' A fresh style is created on each accepted format, so this dialog's colour
                    ' replaces any earlier one instead of changing a shared style object.
                    Me.objFormatStyle = New GridEXFormatStyle
                    Me.objFormatStyle.BackColor = Me.Color_Sorting

                    ' Reset so an earlier selection never carries into a new one.
                    Me.RowIndex = ""
                    ' With TopValues_Sorting at 0, the loop does not run and RowIndex stays empty.
                    For rowPosition = 0 To Math.Min(Me.TopValues_Sorting, grdAllRecords.RowCount) - 1 Step 1
                        ' Only record rows contribute, so any other row type within the first N
                        ' positions is skipped. Fewer than N values are then collected.
                        If grdAllRecords.GetRow(rowPosition).RowType = RowType.Record Then
                            ' Column 0 is colProductItemID in GridCol, so this collects the text
                            ' shown in that column. Each value is prefixed with a comma; for
                            ' example, rows showing 12, 7 and 30 build ",12,7,30".
                            Me.RowIndex = Me.RowIndex & "," & grdAllRecords.GetRow(rowPosition).Cells(0).Text
                        End If
                    Next
                    ' Drops the leading comma: ",12,7,30" becomes "12,7,30". An empty string stays
                    ' empty, since Mid returns "" when the start is past the end.
                    Me.RowIndex = Mid(Me.RowIndex, 2, Len(Me.RowIndex))

                    ' RowIndex, Color_Sorting and objFormatStyle are all set before Refetch, so
                    ' anything that reads them while rows are refetched sees the new selection.
                    ' TopValues_Sorting is nonzero only during this call.
                    Me.grdAllRecords.Refetch()
                    ' Only TopValues_Sorting is reset. RowIndex, Color_Sorting and objFormatStyle
                    ' are not reset here, so they keep this selection after the method returns.
                    Me.TopValues_Sorting = 0

                    ' The temporary key is removed before the saved keys and groups are added
                    ' back, so it does not stay as an extra sort level.
                    grdAllRecords.RootTable.SortKeys.Remove(objSortKey)
                    ' The saved sort levels go back first and then the groups, each in its
                    ' original order. Both arrays are empty when the grid had neither, so the grid
                    ' returns to its earlier unsorted, ungrouped state.
                    grdAllRecords.RootTable.SortKeys.AddRange(objSortKeys)
                    grdAllRecords.RootTable.Groups.AddRange(objGroupKeys)
                End If
            End If
        Catch ex As Exception
            ' Any exception from the sort, refetch or restore steps is shown to the user, not
            ' rethrown. If it occurs after the Clear calls, the saved keys and groups are not
            ' added back.
            ShowErrorMessage(ex.Message)
        Finally
            ' The Finally runs on success, cancel and exception alike, so the dialog is disposed
            ' once on every path that created it.
            If objfrm IsNot Nothing Then
                objfrm.Dispose()
            End If
        End Try
    End Sub

End Class
