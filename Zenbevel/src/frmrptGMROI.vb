Imports DAL
Imports Utility
Imports Utility.Utility
Imports Janus.Windows.GridEX
Imports System.Windows.Forms
Imports System.Text



Public Class frmrptGMROI
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Member list of the controls on this Forms with their corresponding security properties"
    ''' <summary>
    ''' Names of the controls the current user may use on this form. The Load handler fills it from
    ''' the form-security lookup before ApplySecurity runs. ApplySecurity reads it by key, and a
    ''' NameValueCollection returns Nothing for an absent key, which is what turns export and print
    ''' off.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
#End Region
    Private strSQL As System.Text.StringBuilder
    ''' <summary>
    ''' Comma-separated shop ID list taken from lstShops.SelectedIDs. ShowResult overwrites it
    ''' before each stock step and only tests its length, skipping the stored-procedure call when no
    ''' shop IDs came back.
    ''' </summary>
    Private strShopIDs As String = ""
#Region "Form Methods implementing IGeneral Interface"

    ''' <summary>
    ''' Positions of the grid columns, used as indexes into RootTable.Columns after
    ''' RetrieveStructure. Each ordinal has to match the column's position in the DataTable that
    ''' ShowResult builds: the five columns of the product query come first (0 to 4), then the added
    ''' columns in the order of its Columns.Add calls. Adding, removing or reordering a column there
    ''' shifts every later index here.
    ''' </summary>
    Private Enum EnumGridDetail
        PID
        PName
        PCode
        CostPrice
        RetailPrice
        SalesQty
        SalesValue
        GrosMargin
        Discounts
        NetGrossMargin
        GrossMarginPercentage
        ShopStockQty
        ShopStockValue
        WarehouseStockQty
        WarehouseStockValue
        TotalStockQty
        TotalStockValue
        AgInvTemp
        AvgInvAtCost
        SalesToStockRatio
        GMROIPercentage
        GMROI
        InvTurnOverRate
        OpeningStockQty
        OpeningStockValue
        PurchaseQty
        PuchaseValue
        FirstDelivery
        LastDelivery
    End Enum
#End Region

#Region "IGeneral Interface"

    ''' <summary>
    ''' Formats the grid columns, footers and grouping. It has to run after every rebinding because
    ''' RetrieveStructure recreates the columns. ShowResult calls it with no argument, and Condition
    ''' is not read.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            ' The id is only the merge key, and the running snapshot sum only feeds the Avg Inv at
            ' Cost expression, so neither is shown. FrozenColumns then keeps the first five
            ' columns, id through retail price, fixed while the user scrolls sideways.
            grdAllRecords.RootTable.Columns(EnumGridDetail.PID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridDetail.AgInvTemp).Visible = False
            ''''''This making the context information columns invisible
            grdAllRecords.FrozenColumns = 5


            With Me.grdAllRecords.RootTable
                ' The format keeps the thousands separators and appends as many forced decimals as
                ' gintAmountRound. With gintAmountRound = 2 the string is "###,###,##0.00", so
                ' 1234.6 shows as 1,234.60. With 0 it is "###,###,##0" and shows 1,235. Quantity
                ' columns build the same pattern from gintQtyRound.
                .Columns(EnumGridDetail.CostPrice).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.CostPrice).HeaderAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.CostPrice).TextAlignment = TextAlignment.Far

                .Columns(EnumGridDetail.RetailPrice).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.RetailPrice).HeaderAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.RetailPrice).TextAlignment = TextAlignment.Far

                .Columns(EnumGridDetail.SalesQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .Columns(EnumGridDetail.SalesQty).HeaderAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.SalesQty).TextAlignment = TextAlignment.Far
                ' Each block of related figures shares one back colour so it reads as one band:
                ' sales, margin, stock, the ratio columns and the purchase columns each have their
                ' own.
                .Columns(EnumGridDetail.SalesQty).CellStyle.BackColor = Color.FromArgb(255, 255, 204)

                .Columns(EnumGridDetail.SalesValue).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.SalesValue).HeaderAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.SalesValue).TextAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.SalesValue).CellStyle.BackColor = Color.FromArgb(255, 255, 204)


                .Columns(EnumGridDetail.GrosMargin).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.GrosMargin).HeaderAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.GrosMargin).TextAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.GrosMargin).CellStyle.BackColor = Color.FromArgb(221, 255, 255)

                .Columns(EnumGridDetail.Discounts).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.Discounts).HeaderAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.Discounts).TextAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.Discounts).CellStyle.BackColor = Color.FromArgb(221, 255, 255)

                .Columns(EnumGridDetail.GrossMarginPercentage).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.GrossMarginPercentage).CellStyle.BackColor = Color.FromArgb(221, 255, 255)
                .Columns(EnumGridDetail.GrossMarginPercentage).HeaderAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.GrossMarginPercentage).TextAlignment = TextAlignment.Far

                ' NetGrossMargin gets format and colour here but no alignment setting, so it keeps
                ' the alignment RetrieveStructure gave it.
                .Columns(EnumGridDetail.NetGrossMargin).CellStyle.BackColor = Color.FromArgb(221, 255, 255)
                .Columns(EnumGridDetail.NetGrossMargin).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

                .Columns(EnumGridDetail.ShopStockQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .Columns(EnumGridDetail.ShopStockQty).HeaderAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.ShopStockQty).TextAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.ShopStockQty).CellStyle.BackColor = Color.FromArgb(223, 223, 255)

                .Columns(EnumGridDetail.ShopStockValue).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.ShopStockValue).HeaderAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.ShopStockValue).TextAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.ShopStockValue).CellStyle.BackColor = Color.FromArgb(223, 223, 255)


                .Columns(EnumGridDetail.WarehouseStockQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .Columns(EnumGridDetail.WarehouseStockQty).HeaderAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.WarehouseStockQty).TextAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.WarehouseStockQty).CellStyle.BackColor = Color.FromArgb(223, 223, 255)

                .Columns(EnumGridDetail.WarehouseStockValue).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.WarehouseStockValue).HeaderAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.WarehouseStockValue).TextAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.WarehouseStockValue).CellStyle.BackColor = Color.FromArgb(223, 223, 255)

                .Columns(EnumGridDetail.TotalStockQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .Columns(EnumGridDetail.TotalStockQty).HeaderAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.TotalStockQty).TextAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.TotalStockQty).CellStyle.BackColor = Color.FromArgb(223, 223, 255)

                .Columns(EnumGridDetail.TotalStockValue).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.TotalStockValue).HeaderAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.TotalStockValue).TextAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.TotalStockValue).CellStyle.BackColor = Color.FromArgb(223, 223, 255)

                ' AvgInvAtCost through InvTurnOverRate form the ratio block. ShowResult derives
                ' these columns from the averaged stock snapshots.
                .Columns(EnumGridDetail.AvgInvAtCost).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.AvgInvAtCost).HeaderAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.AvgInvAtCost).TextAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.AvgInvAtCost).CellStyle.BackColor = Color.FromArgb(244, 221, 222)

                .Columns(EnumGridDetail.SalesToStockRatio).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.SalesToStockRatio).HeaderAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.SalesToStockRatio).TextAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.SalesToStockRatio).CellStyle.BackColor = Color.FromArgb(244, 221, 222)

                .Columns(EnumGridDetail.GMROI).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.GMROI).HeaderAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.GMROI).TextAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.GMROI).CellStyle.BackColor = Color.FromArgb(244, 221, 222)

                .Columns(EnumGridDetail.GMROIPercentage).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.GMROIPercentage).HeaderAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.GMROIPercentage).TextAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.GMROIPercentage).CellStyle.BackColor = Color.FromArgb(244, 221, 222)

                .Columns(EnumGridDetail.InvTurnOverRate).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.InvTurnOverRate).HeaderAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.InvTurnOverRate).TextAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.InvTurnOverRate).CellStyle.BackColor = Color.FromArgb(244, 221, 222)

                .Columns(EnumGridDetail.OpeningStockQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .Columns(EnumGridDetail.OpeningStockQty).HeaderAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.OpeningStockQty).TextAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.OpeningStockQty).CellStyle.BackColor = Color.FromArgb(255, 238, 221)

                .Columns(EnumGridDetail.OpeningStockValue).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.OpeningStockValue).HeaderAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.OpeningStockValue).TextAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.OpeningStockValue).CellStyle.BackColor = Color.FromArgb(255, 238, 221)

                .Columns(EnumGridDetail.PurchaseQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .Columns(EnumGridDetail.PurchaseQty).HeaderAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.PurchaseQty).TextAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.PurchaseQty).CellStyle.BackColor = Color.FromArgb(255, 238, 221)

                .Columns(EnumGridDetail.PuchaseValue).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.PuchaseValue).HeaderAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.PuchaseValue).TextAlignment = TextAlignment.Far
                .Columns(EnumGridDetail.PuchaseValue).CellStyle.BackColor = Color.FromArgb(255, 238, 221)

                ' The delivery columns hold DateTime values, so they only get the purchase block
                ' colour and no number format.
                .Columns(EnumGridDetail.FirstDelivery).CellStyle.BackColor = Color.FromArgb(255, 238, 221)
                .Columns(EnumGridDetail.LastDelivery).CellStyle.BackColor = Color.FromArgb(255, 238, 221)


                ' Footer totals use the same precision rules as the cells, with amount or quantity
                ' rounding chosen per column.
                grdAllRecords.RootTable.Columns(EnumGridDetail.CostPrice).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.RetailPrice).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.SalesQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .Columns(EnumGridDetail.SalesValue).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.GrosMargin).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.NetGrossMargin).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.Discounts).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.ShopStockQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .Columns(EnumGridDetail.ShopStockValue).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.WarehouseStockQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .Columns(EnumGridDetail.WarehouseStockValue).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.TotalStockQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .Columns(EnumGridDetail.TotalStockValue).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.AvgInvAtCost).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.SalesToStockRatio).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.GMROI).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.GMROIPercentage).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.InvTurnOverRate).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.OpeningStockQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .Columns(EnumGridDetail.OpeningStockValue).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                .Columns(EnumGridDetail.PurchaseQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                .Columns(EnumGridDetail.PuchaseValue).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

                ' Only these additive columns get a Sum. Prices, percentages and ratios have a
                ' footer format but no aggregate function, since adding per-product ratios would
                ' not give the ratio of the totals.
                .Columns(EnumGridDetail.SalesQty).AggregateFunction = AggregateFunction.Sum
                .Columns(EnumGridDetail.SalesValue).AggregateFunction = AggregateFunction.Sum
                .Columns(EnumGridDetail.GrosMargin).AggregateFunction = AggregateFunction.Sum
                .Columns(EnumGridDetail.NetGrossMargin).AggregateFunction = AggregateFunction.Sum
                .Columns(EnumGridDetail.Discounts).AggregateFunction = AggregateFunction.Sum
                .Columns(EnumGridDetail.ShopStockQty).AggregateFunction = AggregateFunction.Sum
                .Columns(EnumGridDetail.ShopStockValue).AggregateFunction = AggregateFunction.Sum
                .Columns(EnumGridDetail.WarehouseStockQty).AggregateFunction = AggregateFunction.Sum
                .Columns(EnumGridDetail.WarehouseStockValue).AggregateFunction = AggregateFunction.Sum
                .Columns(EnumGridDetail.TotalStockQty).AggregateFunction = AggregateFunction.Sum
                .Columns(EnumGridDetail.TotalStockValue).AggregateFunction = AggregateFunction.Sum
                .Columns(EnumGridDetail.AvgInvAtCost).AggregateFunction = AggregateFunction.Sum
                .Columns(EnumGridDetail.OpeningStockQty).AggregateFunction = AggregateFunction.Sum
                .Columns(EnumGridDetail.OpeningStockValue).AggregateFunction = AggregateFunction.Sum
                .Columns(EnumGridDetail.PurchaseQty).AggregateFunction = AggregateFunction.Sum
                .Columns(EnumGridDetail.PuchaseValue).AggregateFunction = AggregateFunction.Sum
            End With
            ' gstrSelectedAttribute is a comma-separated list of column names. Each name becomes
            ' one group level in list order, the first outermost, so "A,B" groups by A and then by
            ' B inside each A. Every name has to be a column of the bound table; ShowResult first
            ' passes the table through MergeProductBasedAttribute for that purpose.
            If Len(gstrSelectedAttribute) > 0 Then
                Dim grp As GridEXGroup
                ' Clearing first stops group levels from an earlier report being stacked under the
                ' new ones.
                Me.grdAllRecords.RootTable.Groups.Clear()
                Dim str As String() = gstrSelectedAttribute.Split(",")
                For cnt As Integer = 0 To str.Length - 1
                    grp = New GridEXGroup(grdAllRecords.RootTable.Columns(str(cnt).ToString))
                    ' An empty prefix shows only the value in each group row. HideWhenGrouped
                    ' removes the grouped column from the detail rows, since its value already
                    ' heads the group.
                    grp.GroupPrefix = String.Empty
                    grdAllRecords.RootTable.Groups.Add(grp)
                    grdAllRecords.RootTable.Columns(str(cnt).ToString).HideWhenGrouped = InheritableBoolean.True
                Next
            Else
                ' No attributes were chosen, so any grouping left from an earlier run is removed.
                Me.grdAllRecords.RootTable.Groups.Clear()
            End If
            ApplyGridCaptions(Me.Name, Me.grdAllRecords.Name, Me.grdAllRecords, "")
        Catch ex As Exception
            ' Errors are shown here rather than thrown. A failure therefore leaves the data bound
            ' but partly formatted, and ShowResult carries on.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The report never edits data, so every record button is disabled whatever Mode is passed.
    ''' Only the grid, export and print stay usable, and export or print is disabled when its name
    ''' is missing from mobjControlList. That collection must already be loaded, as the Load handler
    ''' ensures by filling it first.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try

            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            ' Normal mode disables all four navigation buttons.
            SetNavigationButtons(EnumDataMode.Normal)
            grdAllRecords.Enabled = True
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            ' Rethrown to the caller; the Load handler catches it and shows the message.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' This read-only report does not use the interface members below that have empty bodies. The
    ''' Functions among them (Delete, Save, Update) return False, the Visual Basic default for
    ''' Boolean.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' ShowResult calls this first. It returns False after showing a message and moving focus to
    ''' the offending control, so no query runs. Mode and Condition are not read.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            ' At least one entry of the product-selection list must be selected before a report is
            ' built.
            If ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                ctrlProductSelection.lstLineItems.ListItem.Focus()
                Return False
            End If
            ' The interval box only accepts digits and backspace from the keyboard (see its
            ' KeyPress handler), so once it is non-empty it normally holds a whole number.
            If txtInterval.Text.Trim = String.Empty Then
                ShowValidationMessage("Enter interval (minimum 2)")
                txtInterval.Focus()
                Return False
            End If
            ' With Option Strict off, the trimmed text is converted to a number for the
            ' comparison. At least two intervals are required.
            If txtInterval.Text.Trim < 2 Then
                ShowValidationMessage("Minimum interval should be 2")
                txtInterval.Focus()
                Return False
            End If
            ' The interval count may not exceed the whole days between the two dates: for a 30-day
            ' span, 30 passes and 31 is rejected. Days drops any partial day. The from date can
            ' carry a time of day from the Load handler, so the span can be one less than the
            ' calendar difference.
            If Val(txtInterval.Text.Trim) > Me.dtpToDate.Value.Subtract(Me.dtpFromDate.Value).Days Then
                ShowValidationMessage("Minimum interval should be less than " & Me.dtpToDate.Value.Subtract(Me.dtpFromDate.Value).Days.ToString())
                txtInterval.Focus()
                Return False
            End If
            Return True
        Catch ex As Exception
            ' Rethrown to ShowResult, whose caller shows the message.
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
    End Sub

    ''' <summary>
    ''' View and Normal disable the four navigation buttons and Edit enables them; any other mode
    ''' leaves them unchanged. This form only calls it with Normal.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.View Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.Normal Then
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

#Region "Private Methods"
    ''' <summary>
    ''' Builds the whole report in one pass on the UI thread. It reads the product list, then sales,
    ''' then optional shop and warehouse stock, then the stock snapshots averaged for GMROI, then
    ''' optional opening stock, purchases, returns and delivery dates. Each result is merged into
    ''' pDataTable by product id before the table is bound to the grid. The Application.DoEvents
    ''' calls let the progress dialog repaint between steps. Errors are rethrown to
    ''' btnGenerateReport_Click, and Finally restores the cursor and disposes the dialog on every
    ''' exit.
    ''' </summary>
    Private Sub ShowResult()
        Dim prgSplash As frmDualProgressBar
        Dim _Interval As Double
        Dim pDataTable, tempDataTable, tbl As DataTable
        Try
            Dim _strQuery As New StringBuilder
            ' Validation runs before the cursor changes or any dialog opens. An exit here reaches
            ' Finally with prgSplash still Nothing, hence the Nothing check there.
            If Not (Me.IsValidate()) Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            ' The attribute dialog is shown only when grouping is asked for and its check box is
            ' visible. Otherwise gstrSelectedAttribute is cleared, so neither the attribute merge
            ' at the end nor ApplyGridSettings groups anything. The global is read only after the
            ' dialog has closed.
            If chkProductGroup.Checked = True AndAlso Me.chkProductGroup.Visible Then
                Dim f As New frmAttributeSelection
                f.ShowInTaskbar = False
                Call ModUtlGlobalFunctions.ApplyStyleSheet(f, Me.Name, "Form")
                f.ShowDialog()
                f.Dispose()
            Else
                gstrSelectedAttribute = ""
            End If
            Application.DoEvents()
            System.Threading.Thread.Sleep(2000)

            ' The returned dialog has two bars used throughout the method. PBMain counts stages
            ' and PB counts steps inside the current stage, while lblMain and lblStatus name them.
            prgSplash = ShowDualProgressBar_Dynamic(Me.Name, 2, "Getting Product Information")
            Application.DoEvents()
            ' PBMain starts at six stages when stock and purchase are both requested, and loses
            ' one for each of those left unchecked, so it is 4 with neither. The interval loop
            ' later adds its own passes.
            prgSplash.PBMain.Maximum = 6
            If Not chkStock.Checked Then prgSplash.PBMain.Maximum -= 1
            If Not chkPurchase.Checked Then prgSplash.PBMain.Maximum -= 1
            prgSplash.lblMain.Text = "Getting Product Information"

            ' PB is reset and given a new Maximum at the start of each stage or sub-step.
            prgSplash.PB.Maximum = 3
            Application.DoEvents()
            prgSplash.PB.Value += 1

            Application.DoEvents()
            prgSplash.PB.Value += 1

            _strQuery = New StringBuilder()
            ' Lists each product with prices taken over its items. Cost Price is the highest
            ' Avg_Cost_Price, and Retail Price is the highest price from the Retail derived table,
            ' or 0 for items without a matching price row. The left outer join keeps such items in
            ' the list.
            _strQuery.AppendLine(" select tbldefproducts.product_id ,tbldefproducts.Item_Name as [Product Name] ,")
            _strQuery.AppendLine(" tbldefproducts.Product_Code as [Product Code], max(Avg_Cost_Price) as [Cost Price],")
            _strQuery.AppendLine(" max(isnull(Retail.product_price,0))as [Retail Price] from tblProductItem left outer join")

            ' For each product item, Retail picks the price row with the latest start_date among
            ' rows that either lie inside the report range or have no end_date. The inner
            ' max(start_Date) table and the outer WHERE apply the same test, so the join matches a
            ' row of the same set. If two rows share that latest start date both are returned, and
            ' the outer max keeps the higher price.
            _strQuery.AppendLine(" (SELECT     product_price, tblDefProductPrice.product_item_id")
            _strQuery.AppendLine(" FROM          tblDefProductPrice, ")
            _strQuery.AppendLine(" (")
            _strQuery.AppendLine(" select max(start_Date) maxi, product_item_id from tbldefProductPrice")
            _strQuery.AppendLine(" WHERE (start_date >= '" & dtpFromDate.Value.Date.ToString("yyyy-MM-dd") & "' AND end_Date <= '" & dtpToDate.Value.Date.ToString("yyyy-MM-dd") & "') OR end_date IS NULL ")
            _strQuery.AppendLine(" group by product_item_id")
            _strQuery.AppendLine(" ) as P")
            _strQuery.AppendLine(" WHERE ((start_date >= '" & dtpFromDate.Value.Date.ToString("yyyy-MM-dd") & "' AND end_Date <= '" & dtpToDate.Value.Date.ToString("yyyy-MM-dd") & "') OR end_date IS NULL) ")
            _strQuery.AppendLine(" and p.Product_item_ID = tbldefproductprice.product_item_id and p.maxi = tbldefproductprice.start_Date) as Retail")
            _strQuery.AppendLine(" on Retail.product_item_id = tblProductItem.product_item_id   inner join tbldefproducts on")
            _strQuery.AppendLine(" tbldefproducts.product_id = tblproductItem.Product_id")

            _strQuery.AppendLine(" where 1=1 ")
            ' tblDefProductPrice is only referenced inside Retail, so the end_date condition that
            ' the selection filter may carry is stripped before the rest of the filter is applied
            ' to the outer query. Replace only matches that exact text and case.
            _strQuery.AppendLine(" AND " & Me.ctrlProductSelection.WhereString.Replace("AND tblDefProductPrice.end_date Is Null", " "))
            ' Grouping by product_id gives one row per product, which the primary-key constraint
            ' added below relies on.
            _strQuery.AppendLine(" group by tbldefproducts.product_id, tbldefproducts.Item_Name , tbldefproducts.Product_Code ")
            _strQuery.AppendLine(" order by tbldefproducts.item_name")

            Application.DoEvents()
            pDataTable = New DAL.DALReports().GetDataTable(_strQuery.ToString(), Nothing, CommandType.Text)
            Application.DoEvents()
            prgSplash.PB.Value += 1
            Application.DoEvents()
            prgSplash.PBMain.Value += 1
            ' When no product matches, the user is told and the method returns; Finally still
            ' resets the cursor and disposes the progress dialog.
            If pDataTable.Rows.Count = 0 Then
                ShowInformationMessage("Record not found")
                Me.Cursor = Cursors.Default

                Exit Sub
            End If

            ' Making product_id the primary key guarantees one row per product in pDataTable.
            ' Rows.Find on each lookup table below needs a primary key in the same way, so each of
            ' them gets the same kind of constraint before its merge loop, and a repeated id
            ' throws at that point.
            Dim uconst As New UniqueConstraint("Product_Id", pDataTable.Columns("product_id"), True)
            pDataTable.Constraints.Add(uconst)

            Application.DoEvents()
            ' The added columns start as DBNull in every row and are filled only for products
            ' found in a lookup. Columns given an expression are computed by the DataTable and
            ' recalculate whenever their source columns change, so they can be declared here
            ' before any values arrive.
            pDataTable.Columns.Add("Total Sales Qty", GetType(Double))
            pDataTable.Columns.Add("Total Sales Value", GetType(Double))
            pDataTable.Columns.Add("Gross Margin", GetType(Double))
            pDataTable.Columns.Add("Discounts", GetType(Double))
            ' Example for one product: Gross Margin 300 and Discounts 50 give Net Gross Margin
            ' 250. With Total Sales Value 1000, Gross Margin % is 250 / 1000 * 100 = 25. The iif
            ' yields 0 when the sales value is not positive, so there is no division by zero.
            pDataTable.Columns.Add("Net Gross Margin", GetType(Double), "[Gross Margin] - Discounts")
            pDataTable.Columns.Add("Gross Margin %", GetType(Double), " iif([Total Sales Value] > 0 , [Net Gross Margin] / [Total Sales Value] * 100, 0 ) ")
            pDataTable.Columns.Add("Shop Stock Qty", GetType(Double))
            pDataTable.Columns.Add("Shop Stock Value", GetType(Double))
            pDataTable.Columns.Add("Warehouse Stock Qty", GetType(Double))
            pDataTable.Columns.Add("Warehouse Stock Value", GetType(Double))
            ' Each part is wrapped in isnull, so a product with shop stock 40 and no warehouse
            ' figure gets a total of 40.
            pDataTable.Columns.Add("Total Stock Qty", GetType(Double), "isnull([Shop Stock Qty],0) + isnull([Warehouse Stock Qty],0)")
            pDataTable.Columns.Add("Total Stock Value", GetType(Double), " isnull([Shop Stock Value],0) + isnull([Warehouse Stock Value],0)")
            ' AvgInvTemp accumulates the ClosingValue of every stock snapshot taken below. Avg Inv
            ' at Cost gets no expression yet because its divisor depends on the interval count; it
            ' is assigned after the snapshots have been summed.
            pDataTable.Columns.Add("AvgInvTemp", GetType(Double))
            pDataTable.Columns.Add("Avg Inv at Cost", GetType(Double))
            ' Every ratio is 0 when Avg Inv at Cost is not positive. Continuing the example with
            ' Avg Inv at Cost 500: Sales to Stock Ratio = 1000 / 500 = 2, GMROI = 300 / 500 = 0.6,
            ' and GMROI % = 25 * 1000 / 500 = 50. With Cost Price 6 and Total Sales Qty 100, the
            ' turnover rate is 6 * 100 / 500 = 1.2. GMROI starts from Gross Margin before
            ' discounts, while GMROI % starts from the net percentage.
            pDataTable.Columns.Add("Sales to Stock Ratio", GetType(Double), "iif([Avg Inv at Cost] > 0, [Total Sales Value] / [Avg Inv at Cost],0)")
            pDataTable.Columns.Add("GMROI", GetType(Double), "iif([Avg Inv at Cost] > 0 ,  [Gross Margin] / [Avg Inv at Cost], 0)")
            pDataTable.Columns.Add("GMROI %", GetType(Double), "iif([Avg Inv at Cost] > 0 ,[Gross Margin %] *  [Total Sales Value] / [Avg Inv at Cost], 0 )")
            pDataTable.Columns.Add("Inv Turn Over Rate", GetType(Double), "iif([Avg Inv at Cost] > 0 ,[Cost Price] *  [Total Sales Qty] / [Avg Inv at Cost],0)")
            pDataTable.Columns.Add("Opening Stock Qty", GetType(Double))
            pDataTable.Columns.Add("Opening Stock Value", GetType(Double))
            pDataTable.Columns.Add("Purchase Qty", GetType(Double))
            pDataTable.Columns.Add("Purchase Value", GetType(Double))
            pDataTable.Columns.Add("First Delivery", GetType(DateTime))
            pDataTable.Columns.Add("Last Delivery", GetType(DateTime))
            Application.DoEvents()


            prgSplash.PB.Value = 0
            prgSplash.PB.Maximum = 3
            prgSplash.lblMain.Text = "Geting Sales Information"
            prgSplash.lblStatus.Text = "Geting Sales Information"

            Application.DoEvents()
            prgSplash.PB.Value += 1
            Application.DoEvents()
            prgSplash.PB.Value += 1


            _strQuery = New StringBuilder
            ' Computes per-product sales in the range, counting nulls inside the sums as 0.
            ' TotalQty sums qty, and TotalValue sums unit price times qty. GrossMargin sums (unit
            ' price minus avg_Cost) times qty. Discounts adds product and member discounts per
            ' unit times qty plus the marketing discount, minus the adjustment discount. Example:
            ' 10 units at 5 with avg_Cost 3 give TotalValue 50 and GrossMargin 20.
            _strQuery.AppendLine(" SELECT     ISNULL(SUM(ISNULL(tblSalesLineItems.qty, 0)), 0) AS TotalQty, ISNULL(SUM(ISNULL(tblSalesLineItems.Unit_price * tblSalesLineItems.qty, 0)), 0)  ")
            _strQuery.AppendLine(" AS TotalValue, tblProductItem.Product_ID ")
            _strQuery.AppendLine(" , sum((isnull(Unit_price,0) - isnull(avg_Cost,0)) * isnull(qty,0) ) as GrossMargin  ")
            _strQuery.AppendLine(" ,ISNULL(SUM(ISNULL(tblSalesLineItems.product_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)), 0)  ")
            _strQuery.AppendLine("                       + ISNULL(SUM(ISNULL(tblSalesLineItems.mem_discount_amount, 0) * ISNULL(tblSalesLineItems.qty, 0)), 0)  ")
            _strQuery.AppendLine("   + ISNULL(SUM(ISNULL(tblSalesLineItems.product_mkt_Discount, 0)), 0) - ISNULL(SUM(ISNULL(tblSalesLineItems.product_adj_Discount, 0)), 0) as Discounts ")
            _strQuery.AppendLine(" FROM         tblSales INNER JOIN ")
            _strQuery.AppendLine(" tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id INNER JOIN ")
            _strQuery.AppendLine(" tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID ")
            ' The sale date is cut to its first 11 characters and converted back to datetime
            ' before the test. BETWEEN includes both bounds, which are written as dates only.
            ' Invoice and return dates below use the same pattern.
            _strQuery.AppendLine(" WHERE     (CONVERT(datetime, CONVERT(varchar, LEFT(tblSales.sale_date, 11), 102), 102) BETWEEN '" & dtpFromDate.Value.Date.ToString("yyyy-MM-dd") & "' AND '" & dtpToDate.Value.Date.ToString("yyyy-MM-dd") & "') ")
            _strQuery.AppendLine(" GROUP BY tblProductItem.Product_ID ")

            tempDataTable = New DAL.DALReports().GetDataTable(_strQuery.ToString(), Nothing, CommandType.Text)
            Application.DoEvents()
            prgSplash.PB.Value += 1
            ' With no sales in the range the merge is skipped, and the sales columns stay DBNull
            ' for every product.
            If tempDataTable.Rows.Count > 0 Then
                Dim uconst2 As New UniqueConstraint("PID", tempDataTable.Columns("Product_ID"), True)
                tempDataTable.Constraints.Add(uconst2)
                Application.DoEvents()
                prgSplash.Value = 0
                ' PB already stands at 3 here, so a Maximum of rows + 3 lets the loop add one per
                ' product and finish exactly at the maximum.
                prgSplash.PB.Maximum = pDataTable.Rows.Count + 3
                prgSplash.lblStatus.Text = "Merging sales into main table"

                Dim _dRow, TempdRow As DataRow
                ' Each product looks up its sales row by id. Products with no sales in the range
                ' keep DBNull in the four sales columns.
                For Each _dRow In pDataTable.Rows
                    TempdRow = tempDataTable.Rows.Find(_dRow.Item("Product_ID"))
                    If Not TempdRow Is Nothing Then
                        _dRow("Total Sales Qty") = TempdRow.Item("TotalQty")
                        _dRow("Total Sales Value") = TempdRow.Item("TotalValue")
                        _dRow("Gross Margin") = TempdRow.Item("GrossMargin")
                        _dRow("Discounts") = TempdRow.Item("Discounts")
                    End If
                    Application.DoEvents()
                    prgSplash.PB.Value += 1
                Next
            End If
            prgSplash.PB.Value = 0
            prgSplash.PBMain.Value += 1
            prgSplash.lblStatus.Text = ""

            ' Stock is optional. When it is unchecked, the shop and warehouse columns stay DBNull,
            ' Total Stock shows 0 through its isnull, and PBMain was already reduced by one stage.
            If chkStock.Checked Then
                Application.DoEvents()
                prgSplash.lblMain.Text = "Getting Stock"
                prgSplash.lblStatus.Text = "Getting Stock for shops"
                prgSplash.PB.Maximum = 3
                Application.DoEvents()
                prgSplash.PB.Value += 1

                _strQuery = New StringBuilder
                ' Shops in shop_group_id 2 fill the shop columns; group 1 below fills the
                ' warehouse columns.
                _strQuery.AppendLine("select shop_id  from tbldefshops")
                _strQuery.AppendLine(" where(shop_group_id = 2)")
                _strQuery.AppendLine(" order by shop_id")
                ' lstShops is a hidden carrier for the IDs. It is bound to the query result, every
                ' entry is selected, and SelectedIDs gives the text passed to the stored procedure
                ' together with the selected count.
                Me.lstShops.ListItem.DataSource = Nothing
                lstShops.ListItem.DisplayMember = "shop_id"
                lstShops.ListItem.ValueMember = "shop_id"
                lstShops.ListItem.DataSource = New DAL.DALReports().GetDataTable(_strQuery.ToString(), Nothing, CommandType.Text)


                Application.DoEvents()
                prgSplash.PB.Value += 1
                lstShops.SelectAll()
                lstShops.Visible = False
                strShopIDs = lstShops.SelectedIDs
                If Me.strShopIDs.Length > 0 Then

                    Application.DoEvents()
                    prgSplash.lblStatus.Text = "Executing Sp Stock for shops"

                    Application.DoEvents()
                    ' SPStockForGMROI is called with the to date, the ID list, the number of IDs
                    ' and 'Product'. Its ClosingQty and ClosingValue become the stock at that
                    ' date. Its rows are keyed by Product_id for the merge, and the constraint
                    ' throws if an id repeats.
                    tbl = New DALReports().GetDataTable("exec SPStockForGMROI '" & Me.dtpToDate.Value.Date.ToString("yyyy-MM-dd") & "', '" & CStr(lstShops.SelectedIDs) & "' , " & CStr(Me.lstShops.ListItem.SelectedItems.Count) & ",'Product'", Nothing, CommandType.Text)

                    Application.DoEvents()
                    prgSplash.PB.Value += 1
                    ' An empty result leaves the shop columns DBNull; the key and the merge are
                    ' only built when rows came back.
                    If tbl.Rows.Count > 0 Then
                        Dim uconst3 As New UniqueConstraint("PID", tbl.Columns("Product_id"), True)
                        tbl.Constraints.Add(uconst3)
                        prgSplash.PB.Value = 0
                        prgSplash.PB.Maximum = pDataTable.Rows.Count
                        prgSplash.lblStatus.Text = "Merging stock into main table"

                        Dim _dRow, TempdRow As DataRow
                        For Each _dRow In pDataTable.Rows
                            TempdRow = tbl.Rows.Find(_dRow.Item("Product_ID"))
                            If Not TempdRow Is Nothing Then
                                _dRow("Shop Stock Qty") = TempdRow.Item("ClosingQty")
                                _dRow("Shop Stock Value") = TempdRow.Item("ClosingValue")
                            End If
                            Application.DoEvents()
                            prgSplash.PB.Value += 1
                        Next
                    End If
                End If

                Application.DoEvents()
                prgSplash.PB.Value = 0


                ' The warehouse step repeats the shop steps with shop_group_id 1, writing into the
                ' warehouse columns.
                prgSplash.lblStatus.Text = "Getting Stock for warehouses"
                prgSplash.PB.Maximum = 3
                Application.DoEvents()
                prgSplash.PB.Value += 1
                _strQuery = New StringBuilder
                _strQuery.AppendLine("select shop_id  from tbldefshops")
                _strQuery.AppendLine(" where(shop_group_id = 1)")
                _strQuery.AppendLine(" order by shop_id")
                lstShops.ListItem.DisplayMember = "shop_id"
                lstShops.ListItem.ValueMember = "shop_id"
                lstShops.ListItem.DataSource = New DAL.DALReports().GetDataTable(_strQuery.ToString(), Nothing, CommandType.Text)

                Application.DoEvents()
                prgSplash.PB.Value += 1
                lstShops.SelectAll()
                lstShops.Visible = False
                strShopIDs = lstShops.SelectedIDs

                If Me.strShopIDs.Length > 0 Then
                    Application.DoEvents()
                    prgSplash.lblStatus.Text = "Executing Sp Stock for warehouses"


                    Application.DoEvents()
                    tbl = New DALReports().GetDataTable("exec SPStockForGMROI '" & Me.dtpToDate.Value.Date.ToString("yyyy-MM-dd") & "', '" & CStr(lstShops.SelectedIDs) & "' , " & CStr(Me.lstShops.ListItem.SelectedItems.Count) & ",'Product'", Nothing, CommandType.Text)

                    Application.DoEvents()
                    prgSplash.PB.Value += 1
                    If tbl.Rows.Count > 0 Then
                        Dim uconst3 As New UniqueConstraint("PID", tbl.Columns("Product_id"), True)
                        tbl.Constraints.Add(uconst3)
                        Application.DoEvents()

                        prgSplash.PB.Value = 0
                        prgSplash.PB.Maximum = pDataTable.Rows.Count
                        prgSplash.lblStatus.Text = "Merging stock into main table"

                        Dim _dRow, TempdRow As DataRow
                        For Each _dRow In pDataTable.Rows
                            TempdRow = tbl.Rows.Find(_dRow.Item("Product_ID"))
                            If Not TempdRow Is Nothing Then
                                _dRow("Warehouse Stock Qty") = TempdRow.Item("ClosingQty")
                                _dRow("Warehouse Stock Value") = TempdRow.Item("ClosingValue")
                            End If
                            Application.DoEvents()
                            prgSplash.PB.Value += 1
                        Next
                    End If
                End If
                Application.DoEvents()
                prgSplash.PBMain.Value += 1

                prgSplash.PB.Value = 0
                prgSplash.lblStatus.Text = String.Empty
            End If
            ' The GMROI stage always runs, stock option or not, because every ratio column depends
            ' on Avg Inv at Cost.
            Application.DoEvents()
            prgSplash.PBMain.Value += 1
            prgSplash.PB.Value = 0
            prgSplash.lblMain.Text = "Calculating GMROI"
            prgSplash.PB.Maximum = 2

            prgSplash.PB.Value += 1
            _strQuery = New StringBuilder
            _Interval = 0
            ' For the snapshots, lstShops is reloaded by its own ConfigureControl and then fully
            ' selected. The averaged stock therefore covers whatever ID list that call loads, not
            ' one shop group.
            lstShops.ConfigureControl()
            lstShops.Visible = False
            lstShops.SelectAll()
            strShopIDs = lstShops.SelectedIDs

            Application.DoEvents()
            prgSplash.lblStatus.Text = "calculate inventory for first date"

            Application.DoEvents()
            ' This is the first snapshot, the closing stock at the from date; its value starts
            ' each product's running sum in AvgInvTemp.
            tempDataTable = New DALReports().GetDataTable("exec SPStockForGMROI '" & Me.dtpFromDate.Value.Date.ToString("yyyy-MM-dd") & "', '" & CStr(lstShops.SelectedIDs) & "' , " & CStr(Me.lstShops.ListItem.SelectedItems.Count) & ",'Product'", Nothing, CommandType.Text)


            prgSplash.PB.Value += 1
            Dim uconst5 As New UniqueConstraint("PID", tempDataTable.Columns("Product_id"), True)
            tempDataTable.Constraints.Add(uconst5)

            Application.DoEvents()
            prgSplash.PB.Value = 0
            prgSplash.PB.Maximum = pDataTable.Rows.Count
            prgSplash.lblStatus.Text = "merging inventory in the main table"
            Dim Firstdrow, SFirstRow As DataRow
            For Each Firstdrow In pDataTable.Rows
                SFirstRow = tempDataTable.Rows.Find(Firstdrow.Item("Product_ID"))
                If Not SFirstRow Is Nothing Then
                    Firstdrow("AvgInvTemp") = SFirstRow.Item("ClosingValue")
                End If
                Application.DoEvents()
                prgSplash.PB.Value += 1
            Next

            Application.DoEvents()
            prgSplash.PB.Value = 0
            prgSplash.lblStatus.Text = "calculating inventory for last date"
            prgSplash.PB.Maximum = 2

            Application.DoEvents()
            prgSplash.PB.Value += 1


            Application.DoEvents()
            ' The second snapshot, at the to date, is added to the first. Val of ToString turns a
            ' DBNull, whose text is empty, into 0, so a product missing from the first snapshot
            ' still gets a sum.
            tempDataTable = New DALReports().GetDataTable("exec SPStockForGMROI '" & Me.dtpToDate.Value.Date.ToString("yyyy-MM-dd") & "', '" & CStr(lstShops.SelectedIDs) & "' , " & CStr(Me.lstShops.ListItem.SelectedItems.Count) & ",'Product'", Nothing, CommandType.Text)

            Application.DoEvents()
            prgSplash.PB.Value += 1
            uconst5 = New UniqueConstraint("PID", tempDataTable.Columns("Product_id"), True)
            tempDataTable.Constraints.Add(uconst5)
            Application.DoEvents()
            prgSplash.PB.Value = 0
            prgSplash.PB.Maximum = pDataTable.Rows.Count
            prgSplash.lblStatus.Text = "merging inventory in the main table"
            For Each Firstdrow In pDataTable.Rows
                SFirstRow = tempDataTable.Rows.Find(Firstdrow.Item("Product_ID"))
                If Not SFirstRow Is Nothing Then
                    Firstdrow("AvgInvTemp") = Val(Firstdrow("AvgInvTemp").ToString()) + Val(SFirstRow.Item("ClosingValue").ToString())
                End If
                Application.DoEvents()
                prgSplash.PB.Value += 1
            Next

            ''''''''' Calculating interval '''''''''''''''''''''

            _Interval = Me.dtpToDate.Value.Subtract(Me.dtpFromDate.Value).Days
            ' The step length in days between intermediate snapshots is the whole-day span minus
            ' 2, divided by the interval count and rounded. Example: 30 days and interval 3 give
            ' (30 - 2) / 3 = 9.33, rounded to 9. Math.Round rounds halves to the even number, so
            ' 3.5 becomes 4 and 2.5 becomes 2.
            _Interval -= 2
            _Interval /= Val(txtInterval.Text)
            _Interval = Math.Round(_Interval)
            ' The loop below runs interval - 1 passes and advances PBMain once per pass, so its
            ' Maximum grows by that many; with interval 3 it grows by 2.
            prgSplash.PBMain.Maximum += Val(txtInterval.Text) - 1
            prgSplash.PB.Value = 0

            ''''''''' Getting Stock for each interval '''''''''

            Dim dtFirstDate As DateTime = Me.dtpFromDate.Value

            ' Each pass moves the snapshot date forward by the step. While that date is still
            ' before the to date, its closing value is added to AvgInvTemp. With 30 days, interval
            ' 3 and step 9, the passes read stock at from + 9 and from + 18 days, so the sum holds
            ' four snapshots in all.
            For i As Integer = 1 To Val(txtInterval.Text) - 1

                Application.DoEvents()
                prgSplash.lblMain.Text = "Calculating inventory for " & i & " of " & Val(txtInterval.Text) - 1 & " interval"
                prgSplash.PB.Value = 0
                prgSplash.PB.Maximum = pDataTable.Rows.Count
                prgSplash.lblStatus.Text = "merging inventory in main table"

                dtFirstDate = dtFirstDate.AddDays(_Interval)

                ' A snapshot date that has reached the to date is skipped, since the to date was
                ' already counted; the pass still advances PBMain.
                If dtFirstDate < Me.dtpToDate.Value Then


                    ' Intermediate snapshots use the same ID list and count as the first and last
                    ' ones, so every summed value covers the same set of shops.
                    tempDataTable = New DALReports().GetDataTable("exec SPStockForGMROI '" & dtFirstDate.Date.ToString("yyyy-MM-dd") & "', '" & CStr(lstShops.SelectedIDs) & "' , " & CStr(Me.lstShops.ListItem.SelectedItems.Count) & ",'Product'", Nothing, CommandType.Text)

                    Dim uconst4 As New UniqueConstraint("PID", tempDataTable.Columns("Product_id"), True)
                    tempDataTable.Constraints.Add(uconst4)

                    Dim drow As DataRow
                    For Each drow In pDataTable.Rows
                        Dim SVdrow As DataRow
                        SVdrow = tempDataTable.Rows.Find(drow.Item("Product_ID"))
                        If Not SVdrow Is Nothing Then
                            drow("AvgInvTemp") = Val(drow("AvgInvTemp").ToString()) + Val(SVdrow.Item("ClosingValue").ToString())
                        End If
                        Application.DoEvents()
                        prgSplash.PB.Value += 1
                    Next
                End If
                Application.DoEvents()
                prgSplash.PBMain.Value += 1
            Next
            ' The average divides by interval + 1, which is the snapshot count when every
            ' intermediate date was taken: first, last and interval - 1 in between. In the
            ' example, the sum of four snapshots is divided by 4. Once this expression is set, the
            ' ratio columns evaluate from the finished sum.
            pDataTable.Columns("Avg Inv at Cost").Expression = "[AvgInvTemp] / " & (Val(txtInterval.Text) + 1).ToString()

            prgSplash.PB.Value = 0
            ''''''''' Getting Purchase '''''''''''''''''''''''''
            If chkPurchase.Checked Then
                ' The purchase stage is optional. When it is unchecked, the opening stock,
                ' purchase and delivery columns stay DBNull.
                Application.DoEvents()
                prgSplash.lblMain.Text = "calculating purchase"
                prgSplash.lblStatus.Text = "calculating opening stock"
                prgSplash.PB.Maximum = 2

                prgSplash.PB.Value += 1

                Application.DoEvents()
                ' Opening stock is the closing stock of the day before the from date, read with
                ' the same ID list as the snapshots.
                tbl = New DALReports().GetDataTable("exec SPStockForGMROI '" & Me.dtpFromDate.Value.Date.AddDays(-1).ToString("yyyy-MM-dd") & "', '" & CStr(lstShops.SelectedIDs) & "' , " & CStr(Me.lstShops.ListItem.SelectedItems.Count) & ",'Product'", Nothing, CommandType.Text)

                prgSplash.PB.Value += 1
                ' The product id becomes the key so Rows.Find can match pDataTable rows; an id
                ' repeated in the result throws here.
                Dim uconst3 As New UniqueConstraint("PID", tbl.Columns("Product_id"), True)
                tbl.Constraints.Add(uconst3)

                Application.DoEvents()
                prgSplash.PB.Value = 0
                prgSplash.PB.Maximum = pDataTable.Rows.Count
                prgSplash.lblStatus.Text = "merging stock in main table"

                Dim _dRow, TempdRow As DataRow
                For Each _dRow In pDataTable.Rows
                    TempdRow = tbl.Rows.Find(_dRow.Item("Product_ID"))
                    If Not TempdRow Is Nothing Then
                        _dRow("Opening Stock Qty") = TempdRow.Item("ClosingQty")
                        _dRow("Opening Stock Value") = TempdRow.Item("ClosingValue")
                    End If
                    Application.DoEvents()
                    prgSplash.PB.Value += 1
                Next
                Application.DoEvents()
                prgSplash.lblStatus.Text = "calculating purchase qty"

                prgSplash.PB.Value = 0
                prgSplash.PB.Maximum = 2
                Application.DoEvents()

                prgSplash.PB.Value += 1

                _strQuery = New StringBuilder
                ' Sums purchases in the range: quantities moved in batches of type 'Purchase'
                ' whose supplier invoice, matched on batch number and shop, falls between the
                ' dates. The value is quantity times product_unit_price, with a missing price
                ' counted as 0.
                _strQuery.AppendLine(" SELECT     Product_ID, SUM(transfer_quantity) AS Production, sum(transfer_quantity * isnull(product_unit_price,0)) ProductionValue")
                _strQuery.AppendLine(" FROM tblProductionInventory ")
                _strQuery.AppendLine(" inner Join ")
                _strQuery.AppendLine(" tblproductitem PIt on pit.product_item_id= tblProductionInventory.product_item_id  ")
                _strQuery.AppendLine(" inner join tblsupplierinvoice SI on SI.batch_no = tblProductionInventory.Batch_no and ")
                _strQuery.AppendLine(" SI.Shop_ID = tblProductionInventory.Shop_ID ")
                _strQuery.AppendLine(" WHERE   tblProductionInventory.Batch_Type = 'Purchase' ")
                _strQuery.AppendLine(" and   convert(datetime, convert(varchar, left(invoice_date,11), 102),102) BETWEEN '" & Me.dtpFromDate.Value.Date.ToString("yyyy-MM-dd") & "' and '" & Me.dtpToDate.Value.Date.ToString("yyyy-MM-dd") & "'")
                _strQuery.AppendLine(" GROUP BY Product_ID ")


                tempDataTable = New DALReports().GetDataTable(_strQuery.ToString(), Nothing, CommandType.Text)

                prgSplash.PB.Value += 1

                If tempDataTable.Rows.Count > 0 Then
                    Dim uconst2 As New UniqueConstraint("PID", tempDataTable.Columns("Product_ID"), True)
                    tempDataTable.Constraints.Add(uconst2)

                    prgSplash.PB.Value = 0
                    prgSplash.PB.Maximum = pDataTable.Rows.Count
                    prgSplash.lblStatus.Text = "merging purchase in main table"
                    For Each _dRow In pDataTable.Rows
                        TempdRow = tempDataTable.Rows.Find(_dRow.Item("Product_id"))
                        If Not TempdRow Is Nothing Then
                            ' The purchase columns receive gross totals here; returns are
                            ' subtracted from them in the next step.
                            _dRow("Purchase Qty") = TempdRow.Item("Production")
                            _dRow("Purchase Value") = TempdRow.Item("ProductionValue")
                        End If
                        prgSplash.PB.Value += 1
                    Next
                End If

                prgSplash.lblStatus.Text = "calculating purchase return qty"

                prgSplash.PB.Value = 0
                prgSplash.PB.Maximum = 2

                prgSplash.PB.Value += 1

                _strQuery = New StringBuilder
                ' Returns are read the same way, from batches of type 'Return' matched to purchase
                ' returns by return batch number and shop and dated by return_date.
                _strQuery.AppendLine(" SELECT     Product_ID, SUM(transfer_quantity) AS Production, sum(transfer_quantity * isnull(product_unit_price,0)) ProductionValue")
                _strQuery.AppendLine(" FROM tblProductionInventory ")
                _strQuery.AppendLine(" inner Join ")
                _strQuery.AppendLine(" tblproductitem PIt on pit.product_item_id= tblProductionInventory.product_item_id  ")
                _strQuery.AppendLine(" inner join tblsuppPurchaseReturn SI on SI.Return_batchno = tblProductionInventory.Batch_no and ")
                _strQuery.AppendLine(" SI.Shop_ID = tblProductionInventory.Shop_ID ")
                _strQuery.AppendLine(" WHERE   tblProductionInventory.Batch_Type = 'Return' ")
                _strQuery.AppendLine(" and   convert(datetime, convert(varchar, left(return_date,11), 102),102) BETWEEN '" & Me.dtpFromDate.Value.Date.ToString("yyyy-MM-dd") & "' and '" & Me.dtpToDate.Value.Date.ToString("yyyy-MM-dd") & "'")
                _strQuery.AppendLine(" GROUP BY Product_ID ")


                tempDataTable = New DALReports().GetDataTable(_strQuery.ToString(), Nothing, CommandType.Text)

                prgSplash.PB.Value += 1

                If tempDataTable.Rows.Count > 0 Then
                    Dim uconst2 As New UniqueConstraint("PID", tempDataTable.Columns("Product_ID"), True)
                    tempDataTable.Constraints.Add(uconst2)

                    prgSplash.PB.Value = 0
                    prgSplash.PB.Maximum = pDataTable.Rows.Count
                    prgSplash.lblStatus.Text = "subtract and merge purchase return  in main table"

                    For Each _dRow In pDataTable.Rows
                        TempdRow = tempDataTable.Rows.Find(_dRow.Item("Product_id"))
                        If Not TempdRow Is Nothing Then
                            ' Net purchase is purchases minus returns, with Val turning a missing
                            ' purchase figure into 0. Example: 120 units worth 600 bought and 20
                            ' worth 100 returned give 100 and 500. A product with returns but no
                            ' purchases in the range ends up negative.
                            _dRow("Purchase Qty") = Val(_dRow("Purchase Qty").ToString()) - TempdRow.Item("Production")
                            _dRow("Purchase Value") = Val(_dRow("Purchase Value").ToString()) - TempdRow.Item("ProductionValue")

                        End If
                        prgSplash.PB.Value += 1
                    Next
                End If

                prgSplash.PB.Value = 0
                prgSplash.PB.Maximum = 2
                prgSplash.lblStatus.Text = "calculating first and last delivery dates of products"

                prgSplash.PB.Value += 1

                _strQuery = New StringBuilder
                ' First and Last are the earliest and latest invoice dates of purchase batches
                ' inside the range, so they only cover deliveries between the from and to dates.
                _strQuery.AppendLine(" SELECT     Product_ID, min(invoice_date) First , max(invoice_date) Last ")
                _strQuery.AppendLine(" FROM tblProductionInventory ")
                _strQuery.AppendLine(" inner Join ")
                _strQuery.AppendLine(" tblproductitem PIt on pit.product_item_id= tblProductionInventory.product_item_id  ")
                _strQuery.AppendLine(" inner join tblsupplierinvoice SI on SI.batch_no = tblProductionInventory.Batch_no and ")
                _strQuery.AppendLine(" SI.Shop_ID = tblProductionInventory.Shop_ID ")
                _strQuery.AppendLine(" WHERE   tblProductionInventory.Batch_Type = 'Purchase' ")
                _strQuery.AppendLine(" and   convert(datetime, convert(varchar, left(invoice_date,11), 102),102) BETWEEN '" & Me.dtpFromDate.Value.Date.ToString("yyyy-MM-dd") & "' and '" & Me.dtpToDate.Value.Date.ToString("yyyy-MM-dd") & "'")
                _strQuery.AppendLine(" GROUP BY Product_ID ")
                tbl = New DALReports().GetDataTable(_strQuery.ToString(), Nothing, CommandType.Text)

                prgSplash.PB.Value += 1

                prgSplash.PB.Value = 0
                prgSplash.PB.Maximum = pDataTable.Rows.Count
                prgSplash.lblStatus.Text = "merging delivery dates in main table"
                ' Delivery dates are merged only when at least one purchase invoice fell inside
                ' the range.
                If tbl.Rows.Count > 0 Then
                    Dim uconst2 As New UniqueConstraint("PID", tbl.Columns("Product_ID"), True)
                    tbl.Constraints.Add(uconst2)


                    For Each _dRow In pDataTable.Rows
                        TempdRow = tbl.Rows.Find(_dRow.Item("Product_id"))
                        If Not TempdRow Is Nothing Then
                            _dRow("First Delivery") = TempdRow.Item("First")
                            _dRow("Last Delivery") = TempdRow.Item("Last")
                        End If
                        prgSplash.PB.Value += 1
                    Next
                End If

            End If

            ' When grouping attributes were chosen, the table is replaced by the result of
            ' MergeProductBasedAttribute, joined on Product_ID. That result has to carry the
            ' attribute columns that ApplyGridSettings groups by.
            If Len(gstrSelectedAttribute) > 0 Then
                pDataTable = MergeProductBasedAttribute(pDataTable, "Product_ID", gstrSelectedAttribute)
            End If
            grdAllRecords.DataSource = pDataTable
            ' RetrieveStructure rebuilds the grid columns from the new table, so ApplyGridSettings
            ' must come after it; the enum indexes refer to these freshly built columns.
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()

            ' The show-stock and show-purchase boxes follow what was fetched. They are checked and
            ' enabled when that data was requested, and unchecked and disabled otherwise, so
            ' columns that were never filled cannot be switched on.
            If chkStock.Checked Then
                chkShowStock.Checked = True
                chkShowStock.Enabled = True
            Else
                chkShowStock.Checked = False
                chkShowStock.Enabled = False
            End If
            If chkPurchase.Checked Then
                chkShowPurchase.Checked = True
                chkShowPurchase.Enabled = True
            Else
                chkShowPurchase.Checked = False
                chkShowPurchase.Enabled = False
            End If
            ' Setting Checked raises CheckedChanged only when the value changes, and
            ' RetrieveStructure has just recreated the columns, so the handler is called directly
            ' for each box. The order matters: the chkQty call sets the quantity columns from
            ' chkStock and chkPurchase, and the show-purchase and show-stock calls after it settle
            ' them from the show boxes.
            chkQty_CheckedChanged(Me.chkSales, Nothing)
            chkQty_CheckedChanged(Me.chkQty, Nothing)
            chkQty_CheckedChanged(Me.chkShowPurchase, Nothing)
            chkQty_CheckedChanged(Me.chkShowStock, Nothing)
            UiCtrlGridBar1.txtGridTitle.Text = "GMROI Report From " & Me.dtpFromDate.Value.Date.ToString(gstrDisplayDateFormat) & " To " & Me.dtpToDate.Value.Date.ToString(gstrDisplayDateFormat)
            Me.TabShopSalesReport.SelectedTab = Me.TabPgResult
        Catch ex As Exception
            ' Rethrown to btnGenerateReport_Click, which shows the message.
            Throw ex
        Finally
            ' Runs on success, on the early exits and on errors alike.
            Me.Cursor = Cursors.Default
            If Not prgSplash Is Nothing Then
                prgSplash.Dispose()
            End If
        End Try
    End Sub
#End Region

#Region "Form and Control Events"
    ''' <summary>
    ''' Order matters here: the security list is loaded before ApplySecurity reads it, and the
    ''' product-selection control is configured before any report can use its filter.
    ''' </summary>
    Private Sub frmShopSalesReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)
            ctrlProductSelection.ConfigureControl()
            FillCombos()
            ' The from date defaults to one month before the server time and keeps its time of
            ' day, while the to date is the server date at midnight. The queries use only the date
            ' part, but IsValidate measures the span with Days, which drops the partial day.
            dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.AddMonths(-1)
            dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.Normal)
            UiCtrlReportTemplate1.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs every time the form becomes active, not only once.
    ''' </summary>
    Private Sub frmShopSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every record button, Save and New included, closes the form. ApplySecurity disables all of
    ''' them except Exit, so in practice Exit is the one that reaches this handler.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
      Handles btnCancel.Click, btnUpdate.Click, btnDelete.Click, btnExit.Click, btnSave.Click, btnNew.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The navigation buttons have no action, and SetNavigationButtons keeps them disabled.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles btnPrevious.Click, btnNext.Click, btnLast.Click, btnFirst.Click

    End Sub

    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
  Handles Me.KeyDown
        Try
            ' Ctrl+X closes the form, but only while btnExit is enabled.
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Starts the report. Every error from ShowResult, including validation errors, ends up in the
    ''' message shown here.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            ' Index 0 restores the built-in defaults: a one-month range, interval 2 and all four
            ' options checked.
            If Me.UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.AddMonths(-1)
                dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date
                txtInterval.Text = "2"
                chkPurchase.Checked = True
                chkQty.Checked = True
                chkSales.Checked = True
                chkStock.Checked = True
            Else
                ' Other templates look up each setting by the control's Name in tbl, which
                ' therefore needs a primary key on that name, and read its Key_Values column with
                ' implicit conversion. A missing row makes Find return Nothing. Indexing it then
                ' throws into the Catch and leaves the later settings unchanged.
                txtInterval.Text = tbl.Rows.Find(txtInterval.Name)("Key_Values")
                chkPurchase.Checked = tbl.Rows.Find(chkPurchase.Name)("Key_Values")
                chkQty.Checked = tbl.Rows.Find(chkQty.Name)("Key_Values")
                chkSales.Checked = tbl.Rows.Find(chkSales.Name)("Key_Values")
                chkStock.Checked = tbl.Rows.Find(chkStock.Name)("Key_Values")
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Lets through only a single digit or backspace. Every other key press, such as minus, a
    ''' decimal point or a letter, is marked handled so it never reaches the box.
    ''' </summary>
    Private Sub txtBatchFrom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInterval.KeyPress
        Try
            If Not (e.KeyChar = ControlChars.Back) Then
                If Not (System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "^\d$")) Then
                    e.Handled = True
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Applies column visibility for the box that raised the event, with sender choosing the rule.
    ''' chkStock and chkPurchase are wired to it but have no Case, so toggling them changes nothing
    ''' until the next report. Quantity columns always need chkQty together with the box of their
    ''' own block.
    ''' </summary>
    Private Sub chkQty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSales.CheckedChanged, chkQty.CheckedChanged, chkStock.CheckedChanged, chkPurchase.CheckedChanged, chkShowStock.CheckedChanged, chkShowPurchase.CheckedChanged
        Dim chk As CheckBox
        Try
            ' Until a structure is loaded the grid has no RootTable, and the handler returns.
            If grdAllRecords.RootTable Is Nothing Then Exit Sub
            chk = CType(sender, CheckBox)
            Select Case chk.Name
                Case chkSales.Name
                    ' Sales value follows chkSales alone; sales quantity needs both chkSales and
                    ' chkQty.
                    grdAllRecords.RootTable.Columns(EnumGridDetail.SalesValue).Visible = chkSales.Checked
                    If chkSales.Checked AndAlso chkQty.Checked Then
                        grdAllRecords.RootTable.Columns(EnumGridDetail.SalesQty).Visible = True
                    Else
                        grdAllRecords.RootTable.Columns(EnumGridDetail.SalesQty).Visible = False
                    End If
                Case chkQty.Name
                    ' A quantity column is shown only when its block was fetched and chkQty is on.
                    ' Stock quantities need chkStock, opening and purchase quantities need
                    ' chkPurchase, and sales quantity needs chkSales.
                    If chkStock.Checked AndAlso chkQty.Checked Then
                        grdAllRecords.RootTable.Columns(EnumGridDetail.ShopStockQty).Visible = True
                        grdAllRecords.RootTable.Columns(EnumGridDetail.WarehouseStockQty).Visible = True
                        grdAllRecords.RootTable.Columns(EnumGridDetail.TotalStockQty).Visible = True
                    Else
                        grdAllRecords.RootTable.Columns(EnumGridDetail.ShopStockQty).Visible = False
                        grdAllRecords.RootTable.Columns(EnumGridDetail.WarehouseStockQty).Visible = False
                        grdAllRecords.RootTable.Columns(EnumGridDetail.TotalStockQty).Visible = False
                    End If
                    If chkPurchase.Checked AndAlso chkQty.Checked Then
                        grdAllRecords.RootTable.Columns(EnumGridDetail.OpeningStockQty).Visible = True
                        grdAllRecords.RootTable.Columns(EnumGridDetail.PurchaseQty).Visible = True
                    Else
                        grdAllRecords.RootTable.Columns(EnumGridDetail.OpeningStockQty).Visible = False
                        grdAllRecords.RootTable.Columns(EnumGridDetail.PurchaseQty).Visible = False
                    End If
                    If chkSales.Checked AndAlso chkQty.Checked Then
                        grdAllRecords.RootTable.Columns(EnumGridDetail.SalesQty).Visible = True
                    Else
                        grdAllRecords.RootTable.Columns(EnumGridDetail.SalesQty).Visible = False
                    End If

                Case chkShowStock.Name
                    ' The stock value columns follow chkShowStock; the stock quantity columns also
                    ' need chkQty.
                    grdAllRecords.RootTable.Columns(EnumGridDetail.ShopStockValue).Visible = chkShowStock.Checked
                    grdAllRecords.RootTable.Columns(EnumGridDetail.WarehouseStockValue).Visible = chkShowStock.Checked
                    grdAllRecords.RootTable.Columns(EnumGridDetail.TotalStockValue).Visible = chkShowStock.Checked
                    If chkShowStock.Checked AndAlso chkQty.Checked Then
                        grdAllRecords.RootTable.Columns(EnumGridDetail.ShopStockQty).Visible = True
                        grdAllRecords.RootTable.Columns(EnumGridDetail.WarehouseStockQty).Visible = True
                        grdAllRecords.RootTable.Columns(EnumGridDetail.TotalStockQty).Visible = True
                    Else
                        grdAllRecords.RootTable.Columns(EnumGridDetail.ShopStockQty).Visible = False
                        grdAllRecords.RootTable.Columns(EnumGridDetail.WarehouseStockQty).Visible = False
                        grdAllRecords.RootTable.Columns(EnumGridDetail.TotalStockQty).Visible = False
                    End If
                Case chkShowPurchase.Name
                    ' Opening Stock Value, Purchase Value and both delivery dates follow
                    ' chkShowPurchase; the opening and purchase quantities also need chkQty.
                    grdAllRecords.RootTable.Columns(EnumGridDetail.OpeningStockValue).Visible = chkShowPurchase.Checked
                    grdAllRecords.RootTable.Columns(EnumGridDetail.PuchaseValue).Visible = chkShowPurchase.Checked
                    grdAllRecords.RootTable.Columns(EnumGridDetail.FirstDelivery).Visible = chkShowPurchase.Checked
                    grdAllRecords.RootTable.Columns(EnumGridDetail.LastDelivery).Visible = chkShowPurchase.Checked
                    If chkShowPurchase.Checked AndAlso chkQty.Checked Then
                        grdAllRecords.RootTable.Columns(EnumGridDetail.OpeningStockQty).Visible = True
                        grdAllRecords.RootTable.Columns(EnumGridDetail.PurchaseQty).Visible = True
                    Else
                        grdAllRecords.RootTable.Columns(EnumGridDetail.OpeningStockQty).Visible = False
                        grdAllRecords.RootTable.Columns(EnumGridDetail.PurchaseQty).Visible = False
                    End If
            End Select
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub GroupBox8_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox8.Enter

    End Sub
End Class
