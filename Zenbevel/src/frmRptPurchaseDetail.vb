Imports Utility.Utility
Imports System.Text

''' <summary>
''' Report form listing supplier purchases or purchase returns for a date range, the selected shops
''' and the selected products. OptPurchase chooses purchases or returns, and optGRN chooses between
''' invoice headers with their item lines nested beneath and one flat row per item line. ShowResult
''' builds the SQL, binds grdAllRecords and then calls ApplyGridSettings, which formats the grid
''' using the same two option buttons. The IGeneral members that would edit data are empty, and
''' every editing button closes the form.
''' </summary>
Public Class frmRptPurchaseDetail
    Implements IGeneral

#Region "Enumeration"

    ''' <summary>
    ''' Column positions of the purchase header query, in SELECT order. Columns are read by these
    ''' integer values rather than by name, so reordering or inserting a column in that SELECT
    ''' shifts every member after it.
    ''' </summary>
    Public Enum EnumGridPurchase
        ShopID
        Supplier
        InvoiceDate
        InvoiceNo
        BillNo
        BillDate
        DueDate
        BatchNo
        LoadingExp
        FreightExp
        OtherExp
        STax
        AjdAmt
        PONo
        PODate
        Comments
    End Enum

    ''' <summary>
    ''' Column positions of the flat purchase item query: invoice columns first, then shop_id at 6
    ''' and Batch No at 7, then the item columns. Product_item_ID is dropped before binding, which
    ''' is why the list stops at STaxAmt (22).
    ''' </summary>
    Public Enum EnumGridGRNWise
        Supplier
        InvoiceDate
        InvoiceNo
        BillNo
        BillDate
        DueDate
        ShopID
        BatchNo
        ProductNo
        ProductCode
        ProductName
        Color
        Size
        PackQty
        Qty
        PRate
        Disc
        STax
        NPRate
        RPrice
        FOC
        PAmt
        STaxAmt
    End Enum

    ''' <summary>
    ''' Positions of the item query used as the child table in both header-with-items layouts. The
    ''' child-table code in ApplyGridSettings uses the same positions as literal numbers, for
    ''' example 2 = Product No, 7 = Pack Qty and 16 = S-Tax Amt.
    ''' </summary>
    Public Enum EnumGridItems
        ShopID
        BatchNo
        ProductNo
        ProductCode
        ProductName
        Color
        Size
        PackQty
        Qty
        PRate
        Disc
        STax
        NPRate
        RPrice
        FOC
        PAmt
        STaxAmt
    End Enum

    ''' <summary>
    ''' Column positions of the purchase-return header query, from shop_id at 0 to Comments at 5.
    ''' </summary>
    Public Enum EnumGridReturn
        ShopID
        Supplier
        ReturnDate
        ReturnNo
        ReturnBatchNo
        Comments
    End Enum

    ''' <summary>
    ''' Column positions of the flat purchase-return item query: shop_id and Supplier first, return
    ''' header fields next, then the item columns.
    ''' </summary>
    Public Enum EnumGridReturnWise
        ShopID
        Supplier
        ReturnDate
        ReturnNo
        BatchNo
        ProductNo
        ProductCode
        ProductName
        Color
        Size
        PackQty
        Qty
        PRate
        Disc
        STax
        NPRate
        RPrice
        FOC
        PAmt
        STaxAmt
    End Enum

#End Region

#Region "Public Methods"

#Region "Grid Setting"

    ''' <summary>
    ''' Formats grdAllRecords for whichever of the four layouts ShowResult just bound, and must run
    ''' after RetrieveStructure because it addresses columns by position. The flat layouts exit
    ''' early. The two header-with-items layouts configure their root columns and then fall through
    ''' to the shared child-table code at the end. Condition is ignored. Errors are shown to the
    ''' user rather than rethrown, so ShowResult goes on to set the grid title.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

        Try

            Dim objColumnCollection As Janus.Windows.GridEX.GridEXColumnSet
            Dim objCaptionGroup As Janus.Windows.GridEX.GridEXGroup
            Dim splitFields As String()
            ' The outer test selects purchases or returns, and the inner test on optGRN selects
            ' headers with nested items or flat item rows.
            If OptPurchase.Checked Then
                If optGRN.Checked Then
                    ' shop_id is hidden but stays in the data, because the DataSet relation to the
                    ' item table keys on it.
                    grdAllRecords.RootTable.Columns(EnumGridPurchase.ShopID).Visible = False 'shop_Id

                    ' Amount format: with gintAmountRound = 0 the pattern is "###,###,##0", so
                    ' 1234.5 shows as 1,235. With gintAmountRound = 2 it becomes "###,###,##0.00",
                    ' so the same value shows as 1,234.50.
                    grdAllRecords.RootTable.Columns(EnumGridPurchase.LoadingExp).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridPurchase.LoadingExp).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    ' Sum makes the grid total this column, and the total cell is shown with
                    ' TotalFormatString.
                    grdAllRecords.RootTable.Columns(EnumGridPurchase.LoadingExp).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                    grdAllRecords.RootTable.Columns(EnumGridPurchase.FreightExp).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridPurchase.FreightExp).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridPurchase.FreightExp).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                    grdAllRecords.RootTable.Columns(EnumGridPurchase.OtherExp).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridPurchase.OtherExp).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridPurchase.OtherExp).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                    grdAllRecords.RootTable.Columns(EnumGridPurchase.STax).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridPurchase.STax).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridPurchase.STax).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                    grdAllRecords.RootTable.Columns(EnumGridPurchase.AjdAmt).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridPurchase.AjdAmt).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridPurchase.AjdAmt).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                    ' These identifier columns get an empty format string, so their values appear
                    ' without numeric formatting such as digit grouping.
                    grdAllRecords.RootTable.Columns(EnumGridPurchase.PONo).FormatString = ""

                    grdAllRecords.RootTable.Columns(EnumGridPurchase.BillNo).FormatString = ""
                    grdAllRecords.RootTable.Columns(EnumGridPurchase.InvoiceNo).FormatString = ""
                    grdAllRecords.RootTable.Columns(EnumGridPurchase.BatchNo).FormatString = ""
                Else
                    ' Flat purchase item layout, indexed with EnumGridGRNWise.
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.BatchNo).FormatString = String.Empty
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.ShopID).Visible = False 'shop_Id


                    ' Quantity columns use gintQtyRound for decimals, while money columns below
                    ' use gintAmountRound.
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.PackQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.PackQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.PackQty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.Qty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.Qty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.Qty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                    ' The gross rate is formatted but not summed. Disc and S-Tax below are both
                    ' formatted and totalled.
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.PRate).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.Disc).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.Disc).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.Disc).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.STax).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.STax).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.STax).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.NPRate).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.NPRate).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.NPRate).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                    ' The retail price gets no total, but it is right-aligned, with its header, so
                    ' it lines up with the other numeric columns.
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.RPrice).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.RPrice).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.RPrice).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far


                    ' FOC is sampling plus scheme quantity, so it follows the quantity rounding
                    ' rather than the amount rounding.
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.FOC).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.FOC).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.FOC).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.PAmt).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.PAmt).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.PAmt).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.STaxAmt).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.STaxAmt).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridGRNWise.STaxAmt).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                    ' for Attribute Grouping
                    If Len(gstrSelectedAttribute) > 0 Then
                        ' Existing groups are cleared first, so groups from an earlier run do not
                        ' pile up with the new ones.
                        grdAllRecords.RootTable.Groups.Clear()
                        ' gstrSelectedAttribute is a comma-separated list of column names. The
                        ' pieces are not trimmed, so each must match a grid column name exactly;
                        ' these are the attribute columns added in ShowResult through
                        ' MergeProductAttribute with the same list.
                        splitFields = gstrSelectedAttribute.Split(",")
                        For iCount As Integer = 0 To splitFields.Length - 1

                            ' Each attribute adds one grouping level in list order: "A,B" groups
                            ' by A and then by B within each A.
                            objCaptionGroup = New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(splitFields(iCount).ToString))
                            ' With an empty prefix the group row shows only the value, without the
                            ' column caption in front of it.
                            objCaptionGroup.GroupPrefix = String.Empty
                            grdAllRecords.RootTable.Groups.Add(objCaptionGroup)
                            ' The grouped column is hidden from the detail rows, since its value
                            ' already appears in the group header.
                            grdAllRecords.RootTable.Columns(splitFields(iCount).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
                        Next
                    Else
                        ' No attributes were chosen, so the grid is left ungrouped.
                        grdAllRecords.RootTable.Groups.Clear()
                    End If

                    'Setting the Grid Captions.
                    ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")

                    ' chkProductDetail_CheckedChanged has no Handles clause, so this is the only
                    ' place it gets wired. Calling it directly applies the current checkbox state
                    ' to the newly built columns. Detaching first and then attaching keeps exactly
                    ' one subscription however many reports are run. Before the first report,
                    ' toggling the checkbox does not touch the grid.
                    RemoveHandler chkProductDetail.CheckedChanged, AddressOf chkProductDetail_CheckedChanged
                    chkProductDetail_CheckedChanged(chkProductDetail, Nothing)
                    AddHandler chkProductDetail.CheckedChanged, AddressOf chkProductDetail_CheckedChanged

                    'Set the form structure.
                    grdAllRecords.RootTable.ColumnSetRowCount = 1
                    ' The column sets below place the columns under two captioned bands, with one
                    ' row of cells and a two-line header.
                    grdAllRecords.RootTable.CellLayoutMode = Janus.Windows.GridEX.CellLayoutMode.UseColumns
                    grdAllRecords.RootTable.ColumnSetHeaderLines = 2
                    objColumnCollection = grdAllRecords.RootTable.ColumnSets.Add()
                    objColumnCollection.Caption = "Master Information"
                    ' ColumnCount must cover the highest position used: columns 0 to 6, which are
                    ' the seven invoice fields from Supplier to Batch No.
                    objColumnCollection.ColumnCount = 7
                    objColumnCollection.Add(grdAllRecords.RootTable.Columns(EnumGridGRNWise.Supplier), 0, 0)
                    objColumnCollection.Add(grdAllRecords.RootTable.Columns(EnumGridGRNWise.InvoiceDate), 0, 1)
                    objColumnCollection.Add(grdAllRecords.RootTable.Columns(EnumGridGRNWise.InvoiceNo), 0, 2)
                    objColumnCollection.Add(grdAllRecords.RootTable.Columns(EnumGridGRNWise.BillNo), 0, 3)
                    objColumnCollection.Add(grdAllRecords.RootTable.Columns(EnumGridGRNWise.BillDate), 0, 4)
                    objColumnCollection.Add(grdAllRecords.RootTable.Columns(EnumGridGRNWise.DueDate), 0, 5)
                    objColumnCollection.Add(grdAllRecords.RootTable.Columns(EnumGridGRNWise.BatchNo), 0, 6)
                    objColumnCollection.HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Center
                    objColumnCollection.HeaderStyle.FontBold = Janus.Windows.GridEX.TriState.True


                    objColumnCollection = grdAllRecords.RootTable.ColumnSets.Add()
                    objColumnCollection.Caption = "Detail Information"
                    ' Fifteen positions, 0 to 14, for the item fields from Product No to S-Tax
                    ' Amt. shop_id is not placed in either set.
                    objColumnCollection.ColumnCount = 15
                    objColumnCollection.Add(grdAllRecords.RootTable.Columns(EnumGridGRNWise.ProductNo), 0, 0)
                    objColumnCollection.Add(grdAllRecords.RootTable.Columns(EnumGridGRNWise.ProductCode), 0, 1)
                    objColumnCollection.Add(grdAllRecords.RootTable.Columns(EnumGridGRNWise.ProductName), 0, 2)
                    objColumnCollection.Add(grdAllRecords.RootTable.Columns(EnumGridGRNWise.Color), 0, 3)
                    objColumnCollection.Add(grdAllRecords.RootTable.Columns(EnumGridGRNWise.Size), 0, 4)
                    objColumnCollection.Add(grdAllRecords.RootTable.Columns(EnumGridGRNWise.PackQty), 0, 5)
                    objColumnCollection.Add(grdAllRecords.RootTable.Columns(EnumGridGRNWise.Qty), 0, 6)
                    objColumnCollection.Add(grdAllRecords.RootTable.Columns(EnumGridGRNWise.PRate), 0, 7)
                    objColumnCollection.Add(grdAllRecords.RootTable.Columns(EnumGridGRNWise.Disc), 0, 8)
                    objColumnCollection.Add(grdAllRecords.RootTable.Columns(EnumGridGRNWise.STax), 0, 9)
                    objColumnCollection.Add(grdAllRecords.RootTable.Columns(EnumGridGRNWise.NPRate), 0, 10)
                    objColumnCollection.Add(grdAllRecords.RootTable.Columns(EnumGridGRNWise.RPrice), 0, 11)
                    objColumnCollection.Add(grdAllRecords.RootTable.Columns(EnumGridGRNWise.FOC), 0, 12)
                    objColumnCollection.Add(grdAllRecords.RootTable.Columns(EnumGridGRNWise.PAmt), 0, 13)
                    objColumnCollection.Add(grdAllRecords.RootTable.Columns(EnumGridGRNWise.STaxAmt), 0, 14)
                    objColumnCollection.HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Center
                    objColumnCollection.HeaderStyle.FontBold = Janus.Windows.GridEX.TriState.True
                    ' The flat layout has no child table, so the child-table code after the outer
                    ' If must not run.
                    Exit Sub
                End If
            Else
                ' Return headers with nested items. Only the identifiers are touched here; the
                ' numeric item columns are handled by the shared child-table code further down.
                If optGRN.Checked Then
                    grdAllRecords.RootTable.Columns(EnumGridReturn.ShopID).Visible = False 'shop_Id
                    grdAllRecords.RootTable.Columns(EnumGridReturn.ReturnNo).FormatString = ""
                    grdAllRecords.RootTable.Columns(EnumGridReturn.ReturnBatchNo).FormatString = ""
                Else
                    ' Flat purchase-return item layout, indexed with EnumGridReturnWise.
                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.BatchNo).FormatString = String.Empty
                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.ShopID).Visible = False 'shop_Id


                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.PackQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.PackQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.PackQty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.Qty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.Qty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.Qty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.PRate).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.Disc).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.Disc).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.Disc).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.STax).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.STax).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.STax).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum


                    ' In this layout the net rate is formatted but not totalled, unlike the flat
                    ' purchase layout.
                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.NPRate).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))


                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.RPrice).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.RPrice).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.RPrice).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far


                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.FOC).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.FOC).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.FOC).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.PAmt).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.PAmt).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.PAmt).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.STaxAmt).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.STaxAmt).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    grdAllRecords.RootTable.Columns(EnumGridReturnWise.STaxAmt).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                    ' for Attribute Grouping
                    If Len(gstrSelectedAttribute) > 0 Then
                        grdAllRecords.RootTable.Groups.Clear()
                        splitFields = gstrSelectedAttribute.Split(",")
                        For iCount As Integer = 0 To splitFields.Length - 1

                            objCaptionGroup = New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(splitFields(iCount).ToString))
                            objCaptionGroup.GroupPrefix = String.Empty
                            grdAllRecords.RootTable.Groups.Add(objCaptionGroup)
                            grdAllRecords.RootTable.Columns(splitFields(iCount).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
                        Next
                    Else
                        grdAllRecords.RootTable.Groups.Clear()
                    End If

                    'Setting the Grid Captions.
                    ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")

                    RemoveHandler chkProductDetail.CheckedChanged, AddressOf chkProductDetail_CheckedChanged
                    chkProductDetail_CheckedChanged(chkProductDetail, Nothing)
                    AddHandler chkProductDetail.CheckedChanged, AddressOf chkProductDetail_CheckedChanged
                    ' The flat return layout has no child table, so the shared child-table code
                    ' below is skipped.
                    Exit Sub
                End If
            End If

            ' Reached only for the two header-with-items layouts. ChildTables(0) is the item table
            ' the grid created from the DataSet relation. Positions follow the item query: 0
            ' shop_id, 1 batch number and 2 Product No are hidden, because the parent row already
            ' identifies the batch.
            grdAllRecords.RootTable.ChildTables(0).Columns(2).Visible = False
            grdAllRecords.RootTable.ChildTables(0).Columns(0).Visible = False
            grdAllRecords.RootTable.ChildTables(0).Columns(1).Visible = False
            grdAllRecords.RootTable.ChildTables(0).Columns(1).FormatString = String.Empty

            ' Position 7 is Pack Qty and 8 is Qty. Both are totalled per parent with quantity
            ' rounding.
            grdAllRecords.RootTable.ChildTables(0).Columns(7).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(7).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(7).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum


            grdAllRecords.RootTable.ChildTables(0).Columns(8).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(8).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(8).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

            ' Position 9 is the gross rate, formatted only. Position 10 is Disc, which is
            ' totalled.
            grdAllRecords.RootTable.ChildTables(0).Columns(9).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(10).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(10).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(10).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum


            ' Position 11 is the per-line sales tax rate column, totalled like the flat layouts
            ' do.
            grdAllRecords.RootTable.ChildTables(0).Columns(11).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(11).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(11).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

            ' Position 12 is the net purchase rate. In the child table it is formatted but has no
            ' total.
            grdAllRecords.RootTable.ChildTables(0).Columns(12).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

            ' Position 13 is the retail price, formatted and right-aligned with its header.
            grdAllRecords.RootTable.ChildTables(0).Columns(13).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(13).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.ChildTables(0).Columns(13).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far


            ' Position 14 is FOC, a quantity, so it uses gintQtyRound.
            grdAllRecords.RootTable.ChildTables(0).Columns(14).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(14).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(14).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

            ' Positions 15 (P Amt) and 16 (S-Tax Amt) are the line amounts totalled under each
            ' header row.
            grdAllRecords.RootTable.ChildTables(0).Columns(15).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(15).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(15).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

            grdAllRecords.RootTable.ChildTables(0).Columns(16).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(16).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            grdAllRecords.RootTable.ChildTables(0).Columns(16).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            ' for Attribute Grouping
            If Len(gstrSelectedAttribute) > 0 Then
                ' The attribute columns exist only in the item table, so the groups are built on
                ' the child table's columns rather than on the root's.
                grdAllRecords.RootTable.Groups.Clear()
                splitFields = gstrSelectedAttribute.Split(",")
                For iCount As Integer = 0 To splitFields.Length - 1

                    objCaptionGroup = New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.ChildTables(0).Columns(splitFields(iCount).ToString))
                    objCaptionGroup.GroupPrefix = String.Empty
                    grdAllRecords.RootTable.ChildTables(0).Groups.Add(objCaptionGroup)
                    grdAllRecords.RootTable.ChildTables(0).Columns(splitFields(iCount).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
                Next
            Else
                grdAllRecords.RootTable.ChildTables(0).Groups.Clear()
            End If

            'Setting the Grid Captions.
            ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")

            ' Same wiring as in the flat layouts: apply the current product-detail state and leave
            ' a single handler attached.
            RemoveHandler chkProductDetail.CheckedChanged, AddressOf chkProductDetail_CheckedChanged
            chkProductDetail_CheckedChanged(chkProductDetail, Nothing)
            AddHandler chkProductDetail.CheckedChanged, AddressOf chkProductDetail_CheckedChanged
        Catch ex As Exception
            ' Errors are only displayed, so a formatting failure still leaves the data bound and
            ' visible.
            ShowErrorMessage(ex.Message)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Puts the form in read-only report mode. Every editing button and CSV export are disabled,
    ''' while btnExit is left as it is. Mode and Condition are not used. mobjControlList must
    ''' already be loaded, which the Load handler does first.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            UiCtrlGridBar1.btnCSV.Enabled = False
            ' EnumDataMode.None disables all four navigation buttons.
            SetNavigationButtons(EnumDataMode.None)
            grdAllRecords.Enabled = True

            ' A NameValueCollection returns Nothing for a missing key, so Export and Print stay
            ' enabled only when the security list loaded for this form contains their names.
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If

        Catch ex As Exception
            ' Rethrown to the caller; in the Load handler that means the message is shown there.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Empty body, so it returns False. The report deletes nothing.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    ''' <summary>
    ''' Loads all suppliers into cboSupplier. The DAL table must expose columns named "Supplier ID"
    ''' and "Supplier Name", because both members and the placeholder row use those names.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim dtbllog_in_masters As DataTable
            Dim objsupplierDAL As New DAL.SupplierDAL
            Dim objdatarow As DataRow
            dtbllog_in_masters = objsupplierDAL.GetAll("")
            cboSupplier.ValueMember = "Supplier ID"
            cboSupplier.DisplayMember = "Supplier Name"
            ' A placeholder row with ID 0 lets the user leave the supplier filter off.
            objdatarow = dtbllog_in_masters.NewRow
            objdatarow("Supplier ID") = 0
            objdatarow("Supplier Name") = "---Select---"
            ' Inserting at index 0 matters: ShowResult treats only SelectedIndex > 0 as a real
            ' supplier choice.
            dtbllog_in_masters.Rows.InsertAt(objdatarow, 0)
            cboSupplier.DataSource = dtbllog_in_masters

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Empty; nothing is loaded into a model on this form.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    ''' <summary>
    ''' Empty; ShowResult does the loading.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Checks, in this order, that at least one product line item, at least one shop, and Cash or
    ''' Credit are selected. The first failure shows the shared "value required" message, moves
    ''' focus to that control and returns False. Mode and Condition are not used.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                ctrlProductSelection.lstLineItems.ListItem.Focus()
                Return False

            ElseIf lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstShopInfo.ListItem.Focus()
                Return False
            ElseIf Not chkCash.Checked AndAlso Not chkCredit.Checked Then
                ' The payment-mode check applies in return mode too, although only the purchase
                ' queries filter on payment_mode.
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                chkCash.Focus()
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Empty; there are no entry controls to reset.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    ''' <summary>
    ''' Empty body, so it returns False.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    ''' <summary>
    ''' Empty; no images are set.
    ''' </summary>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    ''' <summary>
    ''' Sets the default for the product-detail checkbox from the "Product_Detail" configuration
    ''' value. Because its handler is not attached until ApplyGridSettings runs, setting it here
    ''' does not touch the grid.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        chkProductDetail.Checked = GetSystemConfigurationValue("Product_Detail")
    End Sub

    ''' <summary>
    ''' GotData and None disable the four record-navigation buttons, and Initialize enables them.
    ''' Any other mode leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = Utility.EnumDataMode.GotData Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = Utility.EnumDataMode.Initialize Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = Utility.EnumDataMode.None Then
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

#End Region

#Region "Private Control Events"

    ''' <summary>
    ''' Filled once in the Load handler. ApplySecurity checks it by key to decide whether Export and
    ''' Print stay enabled.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection ' To Hold The Controls from the Data Base for the Security
    Private strSQL As Text.StringBuilder

    ''' <summary>
    ''' Ctrl+X closes the form, but only while btnExit is enabled.
    ''' </summary>
    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' The comparison binds tighter than And, so this reads e.Control And (e.KeyCode =
            ' Keys.X), with both operands Boolean.
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each time the form gains focus, SetShopComboOnMDI is called with False.
    ''' </summary>
    Private Sub frmShopSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            Call SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' ShowResult rethrows its errors, and this handler is where they reach the user.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try

            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Choosing the first template entry restores the defaults: product detail from configuration,
    ''' and dates from one month before server time up to today's server date. Any exception here is
    ''' swallowed, so the fields keep their old values.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                chkProductDetail.Checked = IIf(Convert.ToBoolean(Utility.Utility.GetSystemConfigurationValue("Product_Detail")), True, False)
                ' Both dates come from the database server's clock, not the local one. The to-date
                ' has its time part dropped.
                dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.AddMonths(-1)
                dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds and runs the report SQL for one of four modes: purchase headers with items, flat
    ''' purchase items, return headers with items, or flat return items. It then binds grdAllRecords
    ''' and, when there are rows, calls ApplyGridSettings and sets the title. Header-with-items
    ''' modes run two queries joined in a DataSet relation on shop_id and batch number; flat modes
    ''' run a single query. The wait cursor and progress bar are always cleared in Finally.
    ''' </summary>
    Private Sub ShowResult()
        Dim strSupplierType As String

        Try
            Dim StrQuery As New StringBuilder
            ' The mode passed is ignored by IsValidate. On failure the method leaves before the
            ' cursor or progress bar are changed.
            If Not IsValidate(EnumDataMode.None) Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            ' The attribute dialog is offered only when the grouping checkbox is both checked and
            ' visible. After it closes, the grouping and attribute merging below read
            ' gstrSelectedAttribute.
            If chkProductGroup.Checked And chkProductGroup.Visible Then
                Dim objAttributeSelection As New frmAttributeSelection()
                objAttributeSelection.ShowInTaskbar = False
                ApplyStyleSheet(objAttributeSelection, Me.Name, "Form")
                objAttributeSelection.ShowDialog()
                objAttributeSelection.Dispose()
            Else
                ' Clearing the global stops a previous run's attribute grouping from carrying
                ' over.
                gstrSelectedAttribute = ""
            End If

            ' The many DoEvents calls let the window repaint the wait cursor and progress bar
            ' while the queries run on the UI thread.
            Windows.Forms.Application.DoEvents()
            ShowProgressBar("", Me)
            Windows.Forms.Application.DoEvents()
            Windows.Forms.Application.DoEvents()
            Windows.Forms.Application.DoEvents()
            If OptPurchase.Checked Then
                ' Builds the SQL IN list from the payment checkboxes: Cash alone gives 'Cash',
                ' Credit alone gives 'Credit', and both give 'Cash','Credit'. Only the purchase
                ' queries use it.
                strSupplierType = ""
                If chkCash.Checked = True Or chkCredit.Checked = True Then
                    Windows.Forms.Application.DoEvents()
                    If chkCash.Checked = True Then
                        strSupplierType = "'Cash'"
                    End If
                    If chkCredit.Checked = True Then
                        If strSupplierType.Length > 0 Then
                            strSupplierType = strSupplierType & ",'Credit'"
                        Else
                            strSupplierType = "'Credit'"
                        End If
                    End If
                End If
                ' Purchase headers with nested item lines.
                If optGRN.Checked Then
                    Windows.Forms.Application.DoEvents()
                    Windows.Forms.Application.DoEvents()

                    ' Purchase GRN wise
                    StrQuery.AppendLine("SELECT   distinct  tblSupplierInvoice.shop_id, tblDefSuppliers.field_name as Supplier, tblSupplierInvoice.invoice_date [Invoice Date], tblSupplierInvoice.invoice_no [Invoice No] , ")
                    StrQuery.AppendLine("tblSupplierInvoice.bill_no [Bill No], tblSupplierInvoice.bill_date [Bill Date], tblSupplierInvoice.due_date [Due Date], tblSupplierInvoice.batch_no [Batch No], tblSupplierInvoice.LoadingExp [Loading Exp], ")
                    StrQuery.AppendLine("tblSupplierInvoice.FreightExp [Freight Exp], tblSupplierInvoice.OtherExp [Other Exp], tblSupplierInvoice.sales_tax [S-Tax], tblSupplierInvoice.adjustment_amount [Adj Amt], ")
                    StrQuery.AppendLine("tblPurchaseOrders.po_no [PO No], tblPurchaseOrders.po_date [PO Date], tblSupplierInvoice.GRN_Comment [Comments]")
                    'SupplierInvoice 
                    StrQuery.AppendLine("FROM         tblDefSuppliers INNER JOIN")
                    ' A left outer join keeps invoices that have no purchase order; their PO No
                    ' and PO Date come back null.
                    StrQuery.AppendLine("   tblSupplierInvoice ON tblDefSuppliers.supplier_id = tblSupplierInvoice.supplier_id left outer join")
                    ' PoId
                    StrQuery.AppendLine("   tblPurchaseOrders ON tblSupplierInvoice.po_id = tblPurchaseOrders.po_id inner join")

                    ' Inventory lines belong to an invoice through the pair of shop_id and batch
                    ' number, the same pair the DataSet relation uses later.
                    StrQuery.AppendLine("tblProductionInventory ON tblProductionInventory.shop_id = tblSupplierInvoice.shop_id AND ")
                    StrQuery.AppendLine(" tblProductionInventory.Batch_No = tblSupplierInvoice.batch_no inner join")

                    StrQuery.AppendLine(" tbldefproductPrice ON tbldefproductPrice.Product_Item_ID = tblProductionInventory.Product_Item_ID inner join")

                    StrQuery.AppendLine(" tblProductItem on tblProductItem.Product_Item_ID = tblProductionInventory.Product_Item_ID inner join")
                    StrQuery.AppendLine(" tbldefProducts on tbldefProducts.Product_Id = tblProductItem.Product_ID")

                    ' The range covers whole days, from 00:00:00 on the from-date through 23:59:59
                    ' on the to-date.
                    StrQuery.AppendLine("where invoice_Date between '" & dtpFromDate.Value.Date.ToString("yyyy-MM-dd") & " 00:00:00' and '" & dtpToDate.Value.Date.ToString("yyy-MM-dd") & " 23:59:59' ")
                    If strSupplierType <> String.Empty Then
                        StrQuery.AppendLine("and payment_mode in (" & strSupplierType & ")")
                    End If
                    Windows.Forms.Application.DoEvents()
                    If cboSupplier.SelectedIndex > 0 Then
                        ' The supplier name is matched as a literal with single quotes doubled, so
                        ' a name such as A'B becomes 'A''B'.
                        StrQuery.AppendLine("and tblDefSuppliers.field_name = '" & cboSupplier.Text.Replace("'", "''") & "' ")
                    End If
                    ' SelectedIDs is placed as-is into the IN list, so it must be a
                    ' comma-separated list of shop ids.
                    StrQuery.AppendLine("and tblSupplierInvoice.shop_id in (" & lstShopInfo.SelectedIDs & ")")
                    StrQuery.AppendLine("and tblProductionInventory.batch_Type = 'Purchase'")
                    ' WhereString is appended as a raw SQL predicate. It may only reference tables
                    ' joined in this query.
                    StrQuery.AppendLine("and " & ctrlProductSelection.WhereString)
                    StrQuery.AppendLine("order by tblDefSuppliers.field_name")
                    Windows.Forms.Application.DoEvents()
                    Windows.Forms.Application.DoEvents()
                    Windows.Forms.Application.DoEvents()

                    Windows.Forms.Application.DoEvents()
                    Dim dtAllRecordsGRN As DataTable
                    ' Header rows for the grid's root level.
                    dtAllRecordsGRN = New DAL.DALReports().GetDataTable(StrQuery.ToString, Nothing, CommandType.Text)
                    ' The previous binding is detached before the new data set is built, so the
                    ' grid does not keep showing stale results.
                    grdAllRecords.DataSource = Nothing
                    Windows.Forms.Application.DoEvents()
                    Windows.Forms.Application.DoEvents()
                    StrQuery = New StringBuilder

                    ' Purchase Item Wise
                    StrQuery.AppendLine(" SELECT   tblProductionInventory.shop_id, tblProductionInventory.batch_no [Batch No],   tblDefProducts.Product_number [Product No] ,")
                    ' For line items with assortment enabled, the code joins product, size and
                    ' combination codes: P1, M and RED give P1-M-RED. Other items show only the
                    ' product code.
                    StrQuery.AppendLine(" CASE WHEN (tbldeflineitems.isassortmentenabled = 1) ")
                    StrQuery.AppendLine(" THEN tblDefProducts.Product_code + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code ELSE tblDefProducts.Product_code END AS [Product Code], ")
                    StrQuery.AppendLine(" tblDefProducts.item_name [Product Name], tblDefCombinitions.field_name AS Color, tblDefSizes.field_name AS Size, ")
                    StrQuery.AppendLine(" tblProductionInventory.Purchase_qty [Pack Qty], tblProductionInventory.transfer_quantity [Qty],  ")
                    StrQuery.AppendLine(" tblProductionInventory.Gross_Unit_Price [P Rate] , tblProductionInventory.Product_Discount_amount [Disc], tblProductionInventory.Sale_Tax [S-Tax],  ")
                    ' FOC adds sampling and scheme quantities. P Amt is net unit price times
                    ' quantity, so 12.5 × 4 gives 50.
                    StrQuery.AppendLine(" tblProductionInventory.Product_Unit_Price [N P Rate] , tblProductionInventory.price [R Price] , tblProductionInventory.Product_Sampling +  ")
                    StrQuery.AppendLine(" tblProductionInventory.Product_scheme as [Foc], tblProductionInventory.Product_Unit_Price * tblProductionInventory.transfer_quantity as [P Amt], ")
                    StrQuery.AppendLine(" tblProductionInventory.Sale_Tax_Amount [S-Tax Amt], tblproductitem.Product_item_ID ")

                    StrQuery.AppendLine(" FROM         tblProductionInventory INNER JOIN ")
                    StrQuery.AppendLine("   tblProductItem ON tblProductionInventory.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN ")
                    StrQuery.AppendLine(" tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN ")
                    StrQuery.AppendLine(" tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id INNER JOIN ")
                    StrQuery.AppendLine(" tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN ")
                    StrQuery.AppendLine(" tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN ")
                    StrQuery.AppendLine(" tblSupplierInvoice ON tblProductionInventory.shop_id = tblSupplierInvoice.shop_id AND tblProductionInventory.Batch_No = tblSupplierInvoice.batch_no inner join")
                    StrQuery.AppendLine(" tbldefproductPrice ON tbldefproductPrice.Product_Item_ID = tblProductItem.Product_Item_ID")

                    ' Same date, payment, shop and product filters as the header query but no
                    ' supplier filter. Items reach the grid only through their link to a header
                    ' row.
                    StrQuery.AppendLine("where invoice_Date between '" & dtpFromDate.Value.Date.ToString("yyyy-MM-dd") & " 00:00:00' and '" & dtpToDate.Value.Date.ToString("yyy-MM-dd") & " 23:59:59'  ")

                    Windows.Forms.Application.DoEvents()
                    If strSupplierType <> String.Empty Then
                        StrQuery.AppendLine("and payment_mode in (" & strSupplierType & ")")
                    End If

                    Windows.Forms.Application.DoEvents()
                    StrQuery.AppendLine("and tblProductionInventory.shop_id in (" & lstShopInfo.SelectedIDs & ")")
                    StrQuery.AppendLine("and tblProductionInventory.batch_Type = 'Purchase'")
                    StrQuery.AppendLine("and " & ctrlProductSelection.WhereString)


                    Windows.Forms.Application.DoEvents()
                    Windows.Forms.Application.DoEvents()
                    Windows.Forms.Application.DoEvents()

                    Dim dtAllRecordItems As DataTable
                    dtAllRecordItems = New DAL.DALReports().GetDataTable(StrQuery.ToString, Nothing, CommandType.Text)
                    ' The attribute merge uses Product_Item_ID as its key, so the column is
                    ' removed only afterwards. The name lookup is case-insensitive, which matches
                    ' the query's Product_item_ID. Removing it leaves the positions that
                    ' ApplyGridSettings expects.
                    If Len(gstrSelectedAttribute) > 0 Then
                        dtAllRecordItems = MergeProductAttribute(dtAllRecordItems, "Product_Item_ID", gstrSelectedAttribute)
                        dtAllRecordItems.Columns.Remove("Product_Item_ID")
                    Else
                        dtAllRecordItems.Columns.Remove("Product_Item_ID")
                    End If
                    Windows.Forms.Application.DoEvents()
                    ' The two tables go into one DataSet, so the grid can show items nested under
                    ' their invoice.
                    Dim dts As New DataSet("PurchaseDetailDataSet")
                    dts.Tables.Add(dtAllRecordsGRN)
                    ' OptPurchase is always checked in this branch, so the names are "Purchases"
                    ' and "Purchase Items".
                    dtAllRecordsGRN.TableName = IIf(OptPurchase.Checked, "Purchases", "Returns")
                    dts.Tables.Add(dtAllRecordItems)
                    dtAllRecordItems.TableName = IIf(OptPurchase.Checked, "Purchase Items", "Return Items")
                    ' In VB, Parent(1) declares two elements, indexes 0 and 1, for the two-column
                    ' key.
                    Dim Parent(1), Child(1) As DataColumn
                    ' Composite key of shop_id and batch number. The header's batch column is
                    ' found by name and the item's by position.
                    Parent(0) = dtAllRecordsGRN.Columns(0)
                    Parent(1) = dtAllRecordsGRN.Columns("Batch No")
                    Child(0) = dtAllRecordItems.Columns(0)
                    Child(1) = dtAllRecordItems.Columns(1)

                    Windows.Forms.Application.DoEvents()
                    ' Passing False creates no unique constraint on the header key and no foreign
                    ' key on the items. The Add therefore does not fail when a key repeats among
                    ' headers or when items have no matching header.
                    dts.Relations.Add(IIf(OptPurchase.Checked, "Purchase Items", "Return Items"), Parent, Child, False)

                    Windows.Forms.Application.DoEvents()

                    ' Binding to the header table name makes invoices the root level of the grid.
                    grdAllRecords.DataSource = dts
                    grdAllRecords.DataMember = dts.Tables(0).TableName
                    Windows.Forms.Application.DoEvents()
                    ' Retrieving with True also builds the related item table, which
                    ' ApplyGridSettings then reaches as ChildTables(0).
                    grdAllRecords.RetrieveStructure(True)


                    If Not dtAllRecordsGRN Is Nothing Then
                        If dtAllRecordsGRN.Rows.Count > 0 Then
                            TabShopSalesReport.SelectTab(TabPgResult)
                            Windows.Forms.Application.DoEvents()
                            Windows.Forms.Application.DoEvents()
                            Windows.Forms.Application.DoEvents()

                            ' Formatting runs only when there are rows. An empty result shows the
                            ' "no record" message instead.
                            ApplyGridSettings()
                            Windows.Forms.Application.DoEvents()
                            ' Dates in the title use a day, abbreviated month and four-digit year.
                            UiCtrlGridBar1.txtGridTitle.Text = String.Format("Purchase Detail Report Dated ( {0} To {1} )", dtpFromDate.Value.ToString("dd/MMM/yyyy"), dtpToDate.Value.ToString("dd/MMM/yyyy"))
                        Else
                            ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                        End If
                        ' Leaves the method; Finally still restores the cursor and closes the
                        ' progress bar.
                        Exit Sub
                    End If


                Else
                    Windows.Forms.Application.DoEvents()
                    Windows.Forms.Application.DoEvents()
                    Windows.Forms.Application.DoEvents()
                    strSQL = New StringBuilder


                    ' Flat purchase item rows with the invoice and supplier fields repeated on
                    ' each row, in the order of EnumGridGRNWise.
                    StrQuery.AppendLine("SELECT  tblDefSuppliers.Field_Name as Supplier, tblSupplierInvoice.invoice_date [Invoice Date], ")
                    StrQuery.AppendLine(" tblSupplierInvoice.invoice_no [Invoice No] , tblSupplierInvoice.bill_no [Bill No],  ")
                    StrQuery.AppendLine(" tblSupplierInvoice.bill_date [Bill Date], tblSupplierInvoice.due_date [Due Date],   ")

                    ' shop_id sits at position 6 here, matching EnumGridGRNWise.ShopID, and not at
                    ' 0 as in the other queries.
                    StrQuery.AppendLine(" tblProductionInventory.shop_id, tblProductionInventory.Batch_NO as [Batch No], ")

                    StrQuery.AppendLine(" tblDefProducts.Product_number [Product No] , ")
                    StrQuery.AppendLine(" CASE WHEN (tbldeflineitems.isassortmentenabled = 1)  ")
                    StrQuery.AppendLine(" THEN tblDefProducts.Product_code + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code ELSE tblDefProducts.Product_code END AS [Product Code],  ")
                    StrQuery.AppendLine(" tblDefProducts.item_name [Product Name], tblDefCombinitions.field_name AS Color, tblDefSizes.field_name AS Size,  ")
                    StrQuery.AppendLine(" tblProductionInventory.Purchase_qty [Pack Qty], tblProductionInventory.transfer_quantity [Qty],   ")
                    StrQuery.AppendLine(" tblProductionInventory.Gross_Unit_Price [P Rate] , tblProductionInventory.Product_Discount_amount [Disc], tblProductionInventory.Sale_Tax [S-Tax],   ")
                    StrQuery.AppendLine(" tblProductionInventory.Product_Unit_Price [N P Rate] , tblProductionInventory.price [R Price] , tblProductionInventory.Product_Sampling +   ")
                    StrQuery.AppendLine(" tblProductionInventory.Product_scheme as [Foc], tblProductionInventory.Product_Unit_Price * tblProductionInventory.transfer_quantity as [P Amt],  ")
                    StrQuery.AppendLine(" tblProductionInventory.Sale_Tax_Amount [S-Tax Amt], tblproductitem.Product_item_ID  ")

                    StrQuery.AppendLine(" FROM         tblProductionInventory INNER JOIN  ")
                    StrQuery.AppendLine(" tblProductItem ON tblProductionInventory.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN  ")
                    StrQuery.AppendLine(" tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN  ")
                    StrQuery.AppendLine(" tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id INNER JOIN  ")
                    StrQuery.AppendLine(" tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN  ")
                    StrQuery.AppendLine(" tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN  ")
                    StrQuery.AppendLine(" tblSupplierInvoice ON tblProductionInventory.shop_id = tblSupplierInvoice.shop_id AND tblProductionInventory.Batch_No = tblSupplierInvoice.batch_no inner join ")
                    ' Suppliers are joined so each item row can show and filter on the supplier
                    ' name.
                    StrQuery.AppendLine(" tbldefproductPrice ON tbldefproductPrice.Product_Item_ID = tblProductItem.Product_Item_ID inner join tblDefSuppliers  ")
                    StrQuery.AppendLine(" on TblSupplierInvoice.Supplier_ID = tblDefSuppliers.Supplier_ID ")
                    StrQuery.AppendLine("where invoice_Date between '" & dtpFromDate.Value.Date.ToString("yyyy-MM-dd") & " 00:00:00' and '" & dtpToDate.Value.Date.ToString("yyy-MM-dd") & " 23:59:59'  ")
                    If cboSupplier.SelectedIndex > 0 Then
                        ' This branch matches the supplier name through the @Supplier parameter
                        ' instead of building the literal into the string.
                        StrQuery.AppendLine("and tblDefSuppliers.field_name = @Supplier ")
                    End If
                    Windows.Forms.Application.DoEvents()
                    If strSupplierType <> String.Empty Then
                        StrQuery.AppendLine("and payment_mode in (" & strSupplierType & ")")
                    End If
                    Windows.Forms.Application.DoEvents()
                    StrQuery.AppendLine("and tblProductionInventory.shop_id in (" & lstShopInfo.SelectedIDs & ")")
                    StrQuery.AppendLine("and tblProductionInventory.batch_Type = 'Purchase'")
                    StrQuery.AppendLine("and " & ctrlProductSelection.WhereString)
                    Windows.Forms.Application.DoEvents()

                    Windows.Forms.Application.DoEvents()
                    Windows.Forms.Application.DoEvents()
                    Dim dtAllRecords As New DataTable
                    ' @Supplier is always supplied, even when the filter line was not added. Using
                    ' disposes the reader once the rows are loaded into the table.
                    Using drRecords As SqlClient.SqlDataReader = DAL.SQLHelper.ExecuteReader(DAL.SQLHelper.CON_STR, CommandType.Text, StrQuery.ToString, New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@Supplier", cboSupplier.Text)})
                        dtAllRecords.Load(drRecords)
                    End Using
                    ' Same merge-then-remove order as the header-with-items branch, so the column
                    ' positions match EnumGridGRNWise.
                    If Len(gstrSelectedAttribute) > 0 Then
                        dtAllRecords = MergeProductAttribute(dtAllRecords, "Product_Item_ID", gstrSelectedAttribute)
                        dtAllRecords.Columns.Remove("Product_Item_ID")
                    Else
                        dtAllRecords.Columns.Remove("Product_Item_ID")
                    End If
                    ' Unbinding first and then retrieving without child tables gives a single flat
                    ' root table.
                    grdAllRecords.DataSource = Nothing
                    grdAllRecords.DataSource = dtAllRecords
                    grdAllRecords.RetrieveStructure()

                    ' As in the other modes, formatting and the title follow only when rows came
                    ' back.
                    If Not dtAllRecords Is Nothing Then
                        If dtAllRecords.Rows.Count > 0 Then
                            TabShopSalesReport.SelectTab(TabPgResult)
                            Windows.Forms.Application.DoEvents()
                            Windows.Forms.Application.DoEvents()
                            Windows.Forms.Application.DoEvents()
                            ApplyGridSettings()
                            Windows.Forms.Application.DoEvents()
                            UiCtrlGridBar1.txtGridTitle.Text = String.Format("Purchase Detail Report Dated ( {0} To {1} )", dtpFromDate.Value.ToString("dd/MMM/yyyy"), dtpToDate.Value.ToString("dd/MMM/yyyy"))
                        Else
                            ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                        End If
                    End If
                End If
            Else

                ' Return headers with nested item lines. The header query filters only on date and
                ' shop; supplier, payment mode and products are not applied to it.
                If optGRN.Checked Then
                    Windows.Forms.Application.DoEvents()
                    Windows.Forms.Application.DoEvents()
                    StrQuery.AppendLine("SELECT    distinct tblSuppPurchaseReturn.shop_id, tblDefSuppliers.field_name as Supplier, tblSuppPurchaseReturn.return_date [Return Date], tblSuppPurchaseReturn.return_no [Return No] , ")
                    StrQuery.AppendLine("  tblSuppPurchaseReturn.return_batchno [Return Batch No],    ")
                    StrQuery.AppendLine(" tblSuppPurchaseReturn.Comments [Comments]")
                    StrQuery.AppendLine("FROM         tblDefSuppliers INNER JOIN")
                    StrQuery.AppendLine("   tblSuppPurchaseReturn ON tblDefSuppliers.supplier_id = tblSuppPurchaseReturn.supplier_id  ")

                    ' Whole days from midnight on the from-date to 23:59:59 on the to-date,
                    ' compared against return_date.
                    StrQuery.AppendLine("where return_Date between '" & dtpFromDate.Value.Date.ToString("yyyy-MM-dd") & " 00:00:00' and '" & dtpToDate.Value.Date.ToString("yyy-MM-dd") & " 23:59:59'")
                    Windows.Forms.Application.DoEvents()
                    StrQuery.AppendLine("and tblSuppPurchaseReturn.shop_id in (" & lstShopInfo.SelectedIDs & ")")
                    StrQuery.AppendLine("order by tblDefSuppliers.field_name")
                    Windows.Forms.Application.DoEvents()
                    Windows.Forms.Application.DoEvents()
                    Windows.Forms.Application.DoEvents()

                    Windows.Forms.Application.DoEvents()
                    Dim dtAllRecordsReturn As DataTable
                    dtAllRecordsReturn = New DAL.DALReports().GetDataTable(StrQuery.ToString, Nothing, CommandType.Text)
                    ' This name becomes the grid's DataMember below.
                    dtAllRecordsReturn.TableName = "Retrn"
                    grdAllRecords.DataSource = Nothing

                    Windows.Forms.Application.DoEvents()
                    Windows.Forms.Application.DoEvents()
                    StrQuery = New StringBuilder

                    ' batch_no has no alias, so the second column keeps that name. The relation
                    ' finds it by position 1, not by name.
                    StrQuery.AppendLine(" SELECT   tblProductionInventory.shop_id, tblProductionInventory.batch_no ,   tblDefProducts.Product_number [Product No] ,")
                    StrQuery.AppendLine(" CASE WHEN (tbldeflineitems.isassortmentenabled = 1) ")
                    StrQuery.AppendLine(" THEN tblDefProducts.Product_code + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code ELSE tblDefProducts.Product_code END AS [Product Code], ")
                    StrQuery.AppendLine(" tblDefProducts.item_name [Product Name], tblDefCombinitions.field_name AS Color, tblDefSizes.field_name AS Size, ")
                    StrQuery.AppendLine(" tblProductionInventory.Purchase_qty [Pack Qty], tblProductionInventory.transfer_quantity [Qty],  ")
                    StrQuery.AppendLine(" tblProductionInventory.Gross_Unit_Price [P Rate] , tblProductionInventory.Product_Discount_amount [Disc], tblProductionInventory.Sale_Tax [S-Tax],  ")
                    StrQuery.AppendLine(" tblProductionInventory.Product_Unit_Price [N P Rate] , tblProductionInventory.price [R Price] , tblProductionInventory.Product_Sampling +  ")
                    StrQuery.AppendLine(" tblProductionInventory.Product_scheme as [Foc], tblProductionInventory.Product_Unit_Price * tblProductionInventory.transfer_quantity as [P Amt], ")
                    StrQuery.AppendLine(" tblProductionInventory.Sale_Tax_Amount [S-Tax Amt] , tblproductitem.Product_item_ID")
                    StrQuery.AppendLine(" FROM         tblProductionInventory INNER JOIN ")
                    StrQuery.AppendLine("   tblProductItem ON tblProductionInventory.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN ")
                    StrQuery.AppendLine(" tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN ")
                    StrQuery.AppendLine(" tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id INNER JOIN ")
                    StrQuery.AppendLine(" tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN ")
                    StrQuery.AppendLine(" tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN ")
                    ' Return item lines are tied to a return through shop_id and return_batchno,
                    ' not the invoice batch.
                    StrQuery.AppendLine(" tblSuppPurchaseReturn ON tblProductionInventory.shop_id = tblSuppPurchaseReturn.shop_id AND tblProductionInventory.Batch_No = tblSuppPurchaseReturn.return_batchno inner join")
                    StrQuery.AppendLine(" tbldefproductPrice ON tbldefproductPrice.Product_Item_ID = tblProductItem.Product_Item_ID")

                    StrQuery.AppendLine("where return_Date between '" & dtpFromDate.Value.Date.ToString("yyyy-MM-dd") & " 00:00:00' and '" & dtpToDate.Value.Date.ToString("yyy-MM-dd") & " 23:59:59'")


                    StrQuery.AppendLine("and tblProductionInventory.shop_id in (" & lstShopInfo.SelectedIDs & ")")
                    ' Only inventory rows of type 'Return' are included, mirroring 'Purchase' in
                    ' the purchase queries.
                    StrQuery.AppendLine("and tblProductionInventory.batch_Type = 'Return'")
                    StrQuery.AppendLine("and " & ctrlProductSelection.WhereString)
                    Windows.Forms.Application.DoEvents()
                    Windows.Forms.Application.DoEvents()
                    Windows.Forms.Application.DoEvents()
                    Dim dtReports As DataTable
                    dtReports = New DAL.DALReports().GetDataTable(StrQuery.ToString, Nothing, CommandType.Text)
                    ' Merge first and then drop the key column, so the child positions match those
                    ' used in ApplyGridSettings.
                    If Len(gstrSelectedAttribute) > 0 Then
                        dtReports = MergeProductAttribute(dtReports, "Product_Item_ID", gstrSelectedAttribute)
                        dtReports.Columns.Remove("Product_Item_ID")
                    Else
                        dtReports.Columns.Remove("Product_Item_ID")
                    End If
                    Windows.Forms.Application.DoEvents()
                    Dim ds As New DataSet("PurchaseDetailDataSet")
                    ds.Tables.Add(dtAllRecordsReturn)
                    ds.Tables.Add(dtReports)

                    Windows.Forms.Application.DoEvents()
                    ' Composite key: the return's shop_id and Return Batch No against the item's
                    ' first two columns.
                    Dim ReturnParent(1), ReturnChild(1) As DataColumn
                    ReturnParent(0) = dtAllRecordsReturn.Columns(0)
                    ReturnParent(1) = dtAllRecordsReturn.Columns("Return Batch No")
                    ReturnChild(0) = dtReports.Columns(0)
                    ReturnChild(1) = dtReports.Columns(1)

                    ' OptPurchase is unchecked here, so the relation is named "Return Items".
                    ' False again skips constraint creation.
                    ds.Relations.Add(IIf(OptPurchase.Checked, "Purchase Items", "Return Items"), ReturnParent, ReturnChild, False)

                    Windows.Forms.Application.DoEvents()

                    grdAllRecords.DataSource = ds
                    grdAllRecords.DataMember = ds.Tables(0).TableName
                    Windows.Forms.Application.DoEvents()
                    ' With True, the item table becomes ChildTables(0) for the shared formatting
                    ' in ApplyGridSettings.
                    grdAllRecords.RetrieveStructure(True)


                    If Not dtAllRecordsReturn Is Nothing Then
                        If dtAllRecordsReturn.Rows.Count > 0 Then
                            TabShopSalesReport.SelectTab(TabPgResult)
                            Windows.Forms.Application.DoEvents()
                            Windows.Forms.Application.DoEvents()
                            Windows.Forms.Application.DoEvents()
                            ' Runs the return header-with-items formatting plus the shared
                            ' child-table formatting.
                            ApplyGridSettings()
                            Windows.Forms.Application.DoEvents()
                            UiCtrlGridBar1.txtGridTitle.Text = String.Format("Purchase Detail Report Dated ( {0} To {1} )", dtpFromDate.Value.ToString("dd/MMM/yyyy"), dtpToDate.Value.ToString("dd/MMM/yyyy"))
                        Else
                            ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                        End If
                    End If
                Else
                    ' Flat return item rows, in EnumGridReturnWise order, with shop_id first and
                    ' Supplier second.
                    grdAllRecords.DataSource = Nothing
                    Windows.Forms.Application.DoEvents()
                    Windows.Forms.Application.DoEvents()
                    StrQuery = New StringBuilder

                    StrQuery.AppendLine(" SELECT   tblProductionInventory.shop_id, tblDefSuppliers.field_name as Supplier, tblSuppPurchaseReturn.return_date [Return Date], tblSuppPurchaseReturn.return_no [Return No] , tblProductionInventory.batch_no [Batch No] ,   tblDefProducts.Product_number [Product No] ,")
                    StrQuery.AppendLine(" CASE WHEN (tbldeflineitems.isassortmentenabled = 1) ")
                    StrQuery.AppendLine(" THEN tblDefProducts.Product_code + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code ELSE tblDefProducts.Product_code END AS [Product Code], ")
                    StrQuery.AppendLine(" tblDefProducts.item_name [Product Name], tblDefCombinitions.field_name AS Color, tblDefSizes.field_name AS Size, ")
                    StrQuery.AppendLine(" tblProductionInventory.Purchase_qty [Pack Qty], tblProductionInventory.transfer_quantity [Qty],  ")
                    StrQuery.AppendLine(" tblProductionInventory.Gross_Unit_Price [P Rate] , tblProductionInventory.Product_Discount_amount [Disc], tblProductionInventory.Sale_Tax [S-Tax],  ")
                    StrQuery.AppendLine(" tblProductionInventory.Product_Unit_Price [N P Rate] , tblProductionInventory.price [R Price] , tblProductionInventory.Product_Sampling +  ")
                    StrQuery.AppendLine(" tblProductionInventory.Product_scheme as [Foc], tblProductionInventory.Product_Unit_Price * tblProductionInventory.transfer_quantity as [P Amt], ")
                    StrQuery.AppendLine(" tblProductionInventory.Sale_Tax_Amount [S-Tax Amt] , tblproductitem.Product_item_ID")
                    StrQuery.AppendLine(" FROM         tblProductionInventory INNER JOIN ")
                    StrQuery.AppendLine("   tblProductItem ON tblProductionInventory.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN ")
                    StrQuery.AppendLine(" tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN ")
                    StrQuery.AppendLine(" tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id INNER JOIN ")
                    StrQuery.AppendLine(" tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN ")
                    StrQuery.AppendLine(" tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN ")
                    StrQuery.AppendLine(" tblSuppPurchaseReturn ON tblProductionInventory.shop_id = tblSuppPurchaseReturn.shop_id AND tblProductionInventory.Batch_No = tblSuppPurchaseReturn.return_batchno inner join")
                    StrQuery.AppendLine(" tbldefproductPrice ON tbldefproductPrice.Product_Item_ID = tblProductItem.Product_Item_ID")
                    ' Suppliers are joined only to show the name. cboSupplier does not filter
                    ' returns.
                    StrQuery.AppendLine(" inner join tblDefSuppliers ON tbldefSuppliers.Supplier_ID = tblSuppPurchaseReturn.Supplier_ID")
                    StrQuery.AppendLine("where return_Date between '" & dtpFromDate.Value.Date.ToString("yyyy-MM-dd") & " 00:00:00' and '" & dtpToDate.Value.Date.ToString("yyy-MM-dd") & " 23:59:59'")
                    StrQuery.AppendLine("and tblProductionInventory.shop_id in (" & lstShopInfo.SelectedIDs & ")")
                    StrQuery.AppendLine("and tblProductionInventory.batch_Type = 'Return'")
                    StrQuery.AppendLine("and " & ctrlProductSelection.WhereString)
                    Windows.Forms.Application.DoEvents()
                    Windows.Forms.Application.DoEvents()
                    Windows.Forms.Application.DoEvents()

                    Dim dtReports As DataTable
                    dtReports = New DAL.DALReports().GetDataTable(StrQuery.ToString, Nothing, CommandType.Text)
                    ' Merge first and then drop the key column, so the column positions match
                    ' EnumGridReturnWise.
                    If Len(gstrSelectedAttribute) > 0 Then
                        dtReports = MergeProductAttribute(dtReports, "Product_Item_ID", gstrSelectedAttribute)
                        dtReports.Columns.Remove("Product_Item_ID")
                    Else
                        dtReports.Columns.Remove("Product_Item_ID")
                    End If
                    ' Bound directly as a flat table with no relations.
                    grdAllRecords.DataSource = dtReports
                    grdAllRecords.RetrieveStructure()

                    If Not dtReports Is Nothing Then
                        If dtReports.Rows.Count > 0 Then
                            TabShopSalesReport.SelectTab(TabPgResult)
                            Windows.Forms.Application.DoEvents()
                            Windows.Forms.Application.DoEvents()
                            Windows.Forms.Application.DoEvents()
                            ApplyGridSettings()
                            Windows.Forms.Application.DoEvents()
                            UiCtrlGridBar1.txtGridTitle.Text = String.Format("Purchase Detail Report Dated ( {0} To {1} )", dtpFromDate.Value.ToString("dd/MMM/yyyy"), dtpToDate.Value.ToString("dd/MMM/yyyy"))
                        Else
                            ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                        End If
                    End If
                End If
            End If


        Catch ex As Exception
            ' The progress bar is closed before rethrowing, and btnGenerateReport_Click then shows
            ' the message.
            EndProgressBar(Me)
            Throw ex
        Finally

            ' Runs on every exit, including the early Exit Sub paths and validation passes, so the
            ' cursor is always restored.
            Me.Cursor = Cursors.Default
            EndProgressBar(Me)
        End Try


    End Sub

    ''' <summary>
    ''' Startup order matters: the security list is read before ApplySecurity needs it, and the
    ''' selection controls are configured before defaults are applied. The supplier combo is filled
    ''' last.
    ''' </summary>
    Private Sub frmShopSalesReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Loads the control names this form may use. ApplySecurity checks Export and Print
            ' against this list.
            mobjControlList = GetFormSecurityControls(Me.Name)
            ' initiate the security , formatting

            'Call the control config proc.
            ctrlProductSelection.ConfigureControl()
            lstShopInfo.ConfigureControl()


            ' The default range is one month before server time through today's server date. The
            ' template handler uses the same default.
            dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.AddMonths(-1)
            dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date
            Call SetConfigurationBaseSetting()
            ' Disables the editing and navigation buttons while leaving Exit usable.
            Call ApplySecurity(EnumDataMode.None)
            UiCtrlReportTemplate1.ConfigureControl()

            ' The supplier combo gets its "---Select---" row at index 0.
            FillCombos()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' All six buttons close the form. After ApplySecurity, only Exit stays enabled to reach this.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnUpdate.Click, btnNew.Click, btnExit.Click, btnCancel.Click, btnDelete.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows or hides the product name, colour and size columns to match chkProductDetail. It is
    ''' wired only by ApplyGridSettings, which also calls it directly after each new grid structure.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim checkbox As CheckBox
            ' DirectCast throws if the sender is not a CheckBox; the error is caught and shown
            ' below.
            checkbox = DirectCast(sender, CheckBox)

            ' Acts only when the sender is chkProductDetail itself.
            Select Case checkbox.Name
                Case chkProductDetail.Name
                    ' optGRN is tested first, so both header-with-items modes use the child table,
                    ' where 4 is Product Name, 5 Color and 6 Size in both item queries.
                    If optGRN.Checked Then
                        grdAllRecords.RootTable.ChildTables(0).Columns(4).Visible = checkbox.Checked

                        ' Size and colour follow the checkbox only when "product_code_only" reads
                        ' exactly "False". Any other value keeps them hidden even with details on.
                        If GetSystemConfigurationValue("product_code_only") = "False" Then
                            grdAllRecords.RootTable.ChildTables(0).Columns(6).Visible = checkbox.Checked
                            grdAllRecords.RootTable.ChildTables(0).Columns(5).Visible = checkbox.Checked
                        Else
                            grdAllRecords.RootTable.ChildTables(0).Columns(6).Visible = False
                            grdAllRecords.RootTable.ChildTables(0).Columns(5).Visible = False
                        End If
                    ElseIf OptPurchase.Checked Then
                        ' Flat purchase layout: the same three columns, reached through
                        ' EnumGridGRNWise.
                        grdAllRecords.RootTable.Columns(EnumGridGRNWise.ProductName).Visible = checkbox.Checked
                        If GetSystemConfigurationValue("product_code_only") = "False" Then
                            grdAllRecords.RootTable.Columns(EnumGridGRNWise.Size).Visible = checkbox.Checked
                            grdAllRecords.RootTable.Columns(EnumGridGRNWise.Color).Visible = checkbox.Checked
                        Else
                            grdAllRecords.RootTable.Columns(EnumGridGRNWise.Size).Visible = False
                            grdAllRecords.RootTable.Columns(EnumGridGRNWise.Color).Visible = False
                        End If
                    Else
                        ' The remaining case is the flat return layout, reached through
                        ' EnumGridReturnWise.
                        grdAllRecords.RootTable.Columns(EnumGridReturnWise.ProductName).Visible = checkbox.Checked
                        If GetSystemConfigurationValue("product_code_only") = "False" Then
                            grdAllRecords.RootTable.Columns(EnumGridReturnWise.Size).Visible = checkbox.Checked
                            grdAllRecords.RootTable.Columns(EnumGridReturnWise.Color).Visible = checkbox.Checked
                        Else
                            grdAllRecords.RootTable.Columns(EnumGridReturnWise.Size).Visible = False
                            grdAllRecords.RootTable.Columns(EnumGridReturnWise.Color).Visible = False
                        End If

                    End If


            End Select
        Catch ex As Exception
            ' Errors are shown, not rethrown, so a failed toggle does not interrupt
            ' ApplyGridSettings.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region


End Class
