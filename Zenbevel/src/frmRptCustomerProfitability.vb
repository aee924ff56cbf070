' Builds a customer profitability report from sales line items over a date range, an optional
' customer ID range and a product selection, and shows it in a Janus GridEX grid. The Generate
' button runs procShowResult, which validates the filters, may ask for product attributes to group
' by, builds SQL text and fetches it through DALReports. In customer mode it binds a DataSet of
' customer rows joined to product detail rows; in item-wise mode it binds one flat table.
' ApplyGridSettings then chooses a layout from the type of the bound source and finds columns by
' enum position, so the enums must follow each query's SELECT order. mblnBusy keeps DoEvents from
' re-entering a build, and gstrSelectedAttribute carries the chosen grouping from the dialog to
' the merge and to the grid.
Option Strict On
Imports System.Text
Imports Utility
Imports DAL

''' <summary>
''' Implements IGeneral, but Load and procShowResult call ApplySecurity, IsValidate and
''' ApplyGridSettings directly on the form, and all work starts from the Generate button.
''' </summary>
Public Class frmRptCustomerProfitability
    Implements IGeneral

#Region "Halper"

    ''' <summary>
    ''' Security control names for this form, loaded in Load by GetFormSecurityControls.
    ''' ApplySecurity only checks whether the keys btnExport and btnPrint exist, so this must be set
    ''' before ApplySecurity runs, or the lookup on Nothing throws.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' True while procShowResult rebuilds the grid. The DoEvents calls in that method let clicks
    ''' and checkbox changes run partway through a build, so procShowResult and
    ''' chkProductDetail_CheckedChanged both exit early while it is set. The Finally block clears it
    ''' on every exit path.
    ''' </summary>
    Private mblnBusy As Boolean

#End Region


#Region "Enumerations"

    ''' <summary>
    ''' Column positions in the Customer table, matching the customer query's SELECT list one for
    ''' one: ShopID 0 is Shop ID, MemberNo 2 is Customer No, MemberID 3 is Customer ID, and Share 11
    ''' is Share %. Reordering the enum or the query shifts the format applied to every column after
    ''' the change.
    ''' </summary>
    Public Enum EnumGridCust As Integer
        ShopID
        Shop
        MemberNo
        MemberID
        Name
        CreditLimit
        Qty
        Sale
        Cost
        Margin
        Profit
        Share

    End Enum


    ''' <summary>
    ''' Column positions in the flat item-wise table after Product Item ID, SELECT position 5, is
    ''' removed. Product Code therefore moves from 6 to 5, and Qty falls at 9, Sale at 10, Cost at
    ''' 11 and Margin at 12.
    ''' </summary>
    Public Enum EnumGridItemWise As Integer
        ShopID
        MemberID
        MemberName
        MemberNo
        ProductNo
        ProductCode
        ProductName
        Color
        Size
        Qty
        Sale
        Cost
        Margin
        Profit
    End Enum


    ''' <summary>
    ''' Positions in the product-detail child table of the customer report, after Product Item ID is
    ''' removed.
    ''' </summary>
    Public Enum EnumGridItems As Integer
        ''' <summary>
        ''' ShopID and MemberID are the child key columns shop_id and member_id, which the Sale
        ''' relation pairs with the parent's Shop ID and Customer ID.
        ''' </summary>
        ShopID
        MemberID
        ProductNo
        ProductCode
        ProductName
        Color
        Size
        Qty
        Sale
        Cost
        Margin
        Profit
    End Enum

#End Region

    ''' <summary>
    ''' Formats the grid after each rebuild. Column indexes rely on the SELECT order of the query
    ''' just run, and the layout is taken from the kind of source the grid is bound to.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        ' Any exception is shown as a message. Formatting already applied stays in place, but the
        ' captions at the end are then not applied.
        Try
            'Grid Item Wise
            If TypeOf grdAllRecords.DataSource Is DataTable Then
                With grdAllRecords
                    ' Only the item-wise layout sets up the automatic filter row, with this text
                    ' as its prompt.
                    .FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
                    .FilterRowInfoText = "Search here...."
                    With .RootTable
                        ' The key columns are hidden. An empty FormatString leaves a value
                        ' unformatted, so an ID of 1234 shows as 1234 and not with a thousands
                        ' separator.
                        .Columns(EnumGridItemWise.ShopID).FormatString = ""
                        .Columns(EnumGridItemWise.ShopID).Visible = False
                        .Columns(EnumGridItemWise.MemberID).FormatString = ""
                        .Columns(EnumGridItemWise.MemberID).Visible = False
                        .Columns(EnumGridItemWise.ProductNo).FormatString = ""
                        .Columns(EnumGridItemWise.MemberNo).FormatString = ""
                        .Columns(EnumGridItemWise.MemberNo).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Near
                        .Columns(EnumGridItemWise.MemberNo).TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
                        ' gintQtyRound sets the number of decimals. With 0 the pattern is
                        ' ###,###,##0 and 1234.6 shows as 1,235; with 2 it is ###,###,##0.00 and
                        ' 1234.5 shows as 1,234.50. TotalFormatString repeats the pattern so the
                        ' summed total matches the rows.
                        .Columns(EnumGridItemWise.Qty).FormatString = CStr(IIf(gintQtyRound = 0, _
                            "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound)))
                        .Columns(EnumGridItemWise.Qty).TotalFormatString = CStr(IIf(gintQtyRound = 0, _
                            "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound)))
                        .Columns(EnumGridItemWise.Qty).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                        .Columns(EnumGridItemWise.Qty).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                        ' Amount columns follow gintAmountRound in the same way the quantity
                        ' follows gintQtyRound.
                        .Columns(EnumGridItemWise.Sale).FormatString = CStr(IIf(gintAmountRound = 0, _
                            "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                        .Columns(EnumGridItemWise.Sale).TotalFormatString = CStr(IIf(gintAmountRound = 0, _
                            "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                        .Columns(EnumGridItemWise.Sale).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                        .Columns(EnumGridItemWise.Sale).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                        .Columns(EnumGridItemWise.Cost).FormatString = CStr(IIf(gintAmountRound = 0, _
                            "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                        .Columns(EnumGridItemWise.Cost).TotalFormatString = CStr(IIf(gintAmountRound = 0, _
                            "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                        .Columns(EnumGridItemWise.Cost).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                        .Columns(EnumGridItemWise.Cost).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                        ' Cost is visible only to cost users. The column still gets its Sum
                        ' aggregate below; it is only hidden.
                        If gObjUserInfo.IsCostUser = False Then
                            .Columns(EnumGridItemWise.Cost).Visible = False
                        Else
                            .Columns(EnumGridItemWise.Cost).Visible = True
                        End If
                        .Columns(EnumGridItemWise.Margin).FormatString = CStr(IIf(gintAmountRound = 0, _
                            "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                        .Columns(EnumGridItemWise.Margin).TotalFormatString = CStr(IIf(gintAmountRound = 0, _
                            "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                        .Columns(EnumGridItemWise.Margin).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                        .Columns(EnumGridItemWise.Margin).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                        ' These four columns are summed for the grid's totals, which use the
                        ' TotalFormatString set above.
                        .Columns(EnumGridItemWise.Qty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                        .Columns(EnumGridItemWise.Cost).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                        .Columns(EnumGridItemWise.Sale).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                        .Columns(EnumGridItemWise.Margin).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                        ' Product Name follows the Product Detail checkbox.
                        ' chkProductDetail_CheckedChanged repeats this block so that toggling
                        ' later needs no rebuild, so the two blocks must stay alike.
                        .Columns(EnumGridItemWise.ProductName).Visible = chkProductDetail.Checked
                        ' Size and Color can show only when the setting reads exactly "False". Any
                        ' other value keeps them hidden, whatever the checkbox says.
                        If GetSystemConfigurationValue("product_code_only") = "False" Then
                            .Columns(EnumGridItemWise.Size).Visible = chkProductDetail.Checked
                            .Columns(EnumGridItemWise.Color).Visible = chkProductDetail.Checked
                        Else
                            .Columns(EnumGridItemWise.Size).Visible = False
                            .Columns(EnumGridItemWise.Color).Visible = False
                        End If
                    End With

                    'Group show of Attribute
                    If Len(gstrSelectedAttribute) > 0 Then
                        .RootTable.Groups.Clear()
                        Dim strAttribute() As String = gstrSelectedAttribute.Split(CChar(","))
                        For index As Integer = 0 To strAttribute.Length - 1
                            ' Each name is looked up as a column of the bound table, so every
                            ' listed attribute must exist there as a column.
                            Dim oColHirarchi As New Janus.Windows.GridEX.GridEXGroup(.RootTable.Columns(strAttribute(index).ToString))
                            oColHirarchi.GroupPrefix = String.Empty
                            .RootTable.Groups.Add(oColHirarchi)
                            ' The grouped column is hidden from the rows because its value already
                            ' appears in the group header.
                            .RootTable.Columns(strAttribute(index).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
                        Next
                    Else
                        ' With no attributes selected, groups left from an earlier grouped run are
                        ' removed.
                        .RootTable.Groups.Clear()
                    End If
                End With

            Else
                ' Customer mode: the root table holds one row per customer per shop.
                With grdAllRecords.RootTable
                    .Columns(EnumGridCust.ShopID).FormatString = ""
                    .Columns(EnumGridCust.ShopID).Visible = False
                    ' Customer No is hidden. Customer ID stays visible, left-aligned and
                    ' unformatted, as the identifier the user sees.
                    .Columns(EnumGridCust.MemberNo).FormatString = ""
                    .Columns(EnumGridCust.MemberNo).Visible = False
                    .Columns(EnumGridCust.MemberID).FormatString = ""
                    .Columns(EnumGridCust.MemberID).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Near
                    .Columns(EnumGridCust.MemberID).TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
                    ' Credit Limit has no number format. The query's ISNULL already turns a
                    ' missing limit into 0.
                    .Columns(EnumGridCust.CreditLimit).FormatString = ""
                    .Columns(EnumGridCust.CreditLimit).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(EnumGridCust.CreditLimit).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(EnumGridCust.Qty).FormatString = CStr(IIf(gintQtyRound = 0, _
                                                            "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound)))
                    .Columns(EnumGridCust.Qty).TotalFormatString = CStr(IIf(gintQtyRound = 0, _
                                                            "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound)))
                    .Columns(EnumGridCust.Qty).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(EnumGridCust.Qty).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(EnumGridCust.Sale).FormatString = CStr(IIf(gintAmountRound = 0, _
                                                            "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                    .Columns(EnumGridCust.Sale).TotalFormatString = CStr(IIf(gintAmountRound = 0, _
                                                            "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                    .Columns(EnumGridCust.Sale).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(EnumGridCust.Sale).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(EnumGridCust.Cost).FormatString = CStr(IIf(gintAmountRound = 0, _
                                                            "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                    .Columns(EnumGridCust.Cost).TotalFormatString = CStr(IIf(gintAmountRound = 0, _
                                                            "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                    .Columns(EnumGridCust.Cost).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(EnumGridCust.Cost).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    ' Same cost-user rule as the item-wise layout, applied to the root table.
                    If gObjUserInfo.IsCostUser = False Then
                        .Columns(EnumGridCust.Cost).Visible = False
                    Else
                        .Columns(EnumGridCust.Cost).Visible = True
                    End If
                    .Columns(EnumGridCust.Margin).FormatString = CStr(IIf(gintAmountRound = 0, _
                                                            "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                    .Columns(EnumGridCust.Margin).TotalFormatString = CStr(IIf(gintAmountRound = 0, _
                                                            "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                    .Columns(EnumGridCust.Margin).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(EnumGridCust.Margin).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    ' Profit % and Share % are percentages but use the amount rounding, so with
                    ' gintAmountRound 2 a value of 33.333 shows as 33.33.
                    .Columns(EnumGridCust.Profit).FormatString = CStr(IIf(gintAmountRound = 0, _
                                                            "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                    .Columns(EnumGridCust.Profit).TotalFormatString = CStr(IIf(gintAmountRound = 0, _
                                                            "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                    .Columns(EnumGridCust.Profit).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(EnumGridCust.Profit).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(EnumGridCust.Share).FormatString = CStr(IIf(gintAmountRound = 0, _
                                                            "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                    .Columns(EnumGridCust.Share).TotalFormatString = CStr(IIf(gintAmountRound = 0, _
                                                            "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                    .Columns(EnumGridCust.Share).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(EnumGridCust.Share).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(EnumGridCust.Qty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    .Columns(EnumGridCust.Cost).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    .Columns(EnumGridCust.Sale).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    .Columns(EnumGridCust.Margin).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    ' Share % is summed but Profit % is not. Each share is a customer's margin
                    ' over the margin of every row under the same filters, so when that total
                    ' margin is not zero the shares add up to about 100.
                    .Columns(EnumGridCust.Share).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                End With
                ' The child table is the product detail reached through the relation.
                With grdAllRecords.RootTable.ChildTables(0)
                    ' The child rows are the product lines of one customer. shop_id and member_id
                    ' are hidden because they only serve as the relation key back to the customer
                    ' row.
                    .Columns(EnumGridItems.ShopID).FormatString = ""
                    .Columns(EnumGridItems.ShopID).Visible = False
                    .Columns(EnumGridItems.MemberID).FormatString = ""
                    .Columns(EnumGridItems.MemberID).Visible = False
                    .Columns(EnumGridItems.ProductNo).FormatString = ""
                    .Columns(EnumGridItems.ProductNo).Visible = False
                    ' Fixed widths are set only on the child table's product columns; the root
                    ' table keeps the grid's own sizing.
                    .Columns(EnumGridItems.ProductCode).Width = 100
                    .Columns(EnumGridItems.ProductName).Width = 250
                    .Columns(EnumGridItems.Color).Width = 60
                    .Columns(EnumGridItems.Size).Width = 60
                    .Columns(EnumGridItems.Qty).FormatString = CStr(IIf(gintQtyRound = 0, _
                                                              "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound)))
                    .Columns(EnumGridItems.Qty).TotalFormatString = CStr(IIf(gintQtyRound = 0, _
                                                            "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound)))
                    .Columns(EnumGridItems.Qty).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(EnumGridItems.Qty).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(EnumGridItems.Qty).Width = 60
                    .Columns(EnumGridItems.Sale).FormatString = CStr(IIf(gintAmountRound = 0, _
                                                           "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                    .Columns(EnumGridItems.Sale).TotalFormatString = CStr(IIf(gintAmountRound = 0, _
                                                            "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                    .Columns(EnumGridItems.Sale).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(EnumGridItems.Sale).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(EnumGridItems.Sale).Width = 80
                    .Columns(EnumGridItems.Cost).FormatString = CStr(IIf(gintAmountRound = 0, _
                                                           "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                    .Columns(EnumGridItems.Cost).TotalFormatString = CStr(IIf(gintAmountRound = 0, _
                                                            "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                    .Columns(EnumGridItems.Cost).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(EnumGridItems.Cost).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(EnumGridItems.Cost).Width = 80
                    ' Same cost-user rule again, so cost stays hidden at both levels for other
                    ' users.
                    If gObjUserInfo.IsCostUser = False Then
                        .Columns(EnumGridItems.Cost).Visible = False
                    Else
                        .Columns(EnumGridItems.Cost).Visible = True
                    End If
                    .Columns(EnumGridItems.Margin).FormatString = CStr(IIf(gintAmountRound = 0, _
                                                           "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                    .Columns(EnumGridItems.Margin).TotalFormatString = CStr(IIf(gintAmountRound = 0, _
                                                            "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                    .Columns(EnumGridItems.Margin).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(EnumGridItems.Margin).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(EnumGridItems.Margin).Width = 80
                    .Columns(EnumGridItems.Qty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    .Columns(EnumGridItems.Cost).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    .Columns(EnumGridItems.Sale).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    .Columns(EnumGridItems.Margin).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    ' Same visibility rule as the item-wise branch, applied at the child table's
                    ' positions.
                    .Columns(EnumGridItems.ProductName).Visible = chkProductDetail.Checked
                    If GetSystemConfigurationValue("product_code_only") = "False" Then
                        .Columns(EnumGridItems.Size).Visible = chkProductDetail.Checked
                        .Columns(EnumGridItems.Color).Visible = chkProductDetail.Checked
                    Else
                        .Columns(EnumGridItems.Size).Visible = False
                        .Columns(EnumGridItems.Color).Visible = False
                    End If
                End With
                'Group show of Attribute
                If Len(gstrSelectedAttribute) > 0 Then
                    grdAllRecords.RootTable.Groups.Clear()
                    Dim strAttribute() As String = gstrSelectedAttribute.Split(CChar(","))
                    For index As Integer = 0 To strAttribute.Length - 1
                        ' Names are looked up in the child table, so they must be columns of the
                        ' Product Detail table.
                        Dim oColHirarchi As New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.ChildTables(0).Columns(strAttribute(index).ToString))
                        oColHirarchi.GroupPrefix = String.Empty
                        grdAllRecords.RootTable.ChildTables(0).Groups.Add(oColHirarchi)
                        grdAllRecords.RootTable.ChildTables(0).Columns(strAttribute(index).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
                    Next
                Else
                    grdAllRecords.RootTable.ChildTables(0).Groups.Clear()
                End If
            End If
            ' Captions come last, after structure and grouping are in place. They are keyed by the
            ' form name and the grid name.
            ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Turns off every record-editing button and CSV export, whatever Mode is passed, and keeps the
    ''' grid usable for viewing.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            UiCtrlGridBar.btnCSV.Enabled = False
            ' VIEW turns off all four navigation buttons.
            SetNavigationButtons(Utility.EnumDataMode.VIEW)
            grdAllRecords.Enabled = True
            ' Export and Print are only ever disabled here. When the control list lacks their key
            ' they go off; otherwise they keep the state they already had.
            If mobjControlList("btnExport") Is Nothing Then UiCtrlGridBar.btnExport.Enabled = False
            If mobjControlList("btnPrint") Is Nothing Then UiCtrlGridBar.btnPrint.Enabled = False
        Catch ex As Exception
            ' Errors go back to the caller. From Load they end in Load's message box.
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, which shows a message, focuses the
    ''' control at fault and returns False. The result is True only when a product line is selected,
    ''' the dates are in order and, unless all customers are chosen, at least one customer code is
    ''' filled.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.VIEW, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try

            ' At least one product selection line must be selected, because its WhereString is
            ' appended to every query.
            If ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                ctrlProductSelection.lstLineItems.ListItem.Focus()
                Return False
            End If

            ' Only the date parts are compared. From equal to To passes and reports that single
            ' day.
            If dtpFromDate.Value.Date > dtpToDate.Value.Date Then
                ShowValidationMessage(GetMessageString("gMsgToDateLessEqlFromDate"))
                dtpFromDate.Focus()
                Return False
            End If
            ' With All Customers checked, no customer code is needed and the queries add no
            ' member_id filter.
            If chkAllCustomer.Checked = False Then
                ' Either code is enough. An empty To code turns into the From customer in
                ' ToCustomerIDText.
                If UiCustomerFrom.txtCustomerCode.Text = String.Empty And UiCustomerTo.txtCustomerCode.Text = String.Empty Then
                    ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                    UiCustomerFrom.txtCustomerCode.Focus()
                    Return False
                End If
            End If
            Return True

        Catch ex As Exception
            ' After showing the message the function returns Boolean's default False, so no report
            ' is generated.
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Upper end of the customer range. With the To code empty, the range becomes the single
    ''' From customer.
    ''' </summary>
    Private Function ToCustomerIDText() As String
        ' With From customer ID 15 and an empty To code this returns "15", so the filter reads
        ' Between 15 And 15.
        If UiCustomerTo.txtCustomerCode.Text = String.Empty Then Return UiCustomerFrom.CustomerID.ToString()
        Return UiCustomerTo.CustomerID.ToString()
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
    ''' NONE and VIEW disable First, Previous, Next and Last, and NEW enables them. Any other mode
    ''' leaves the buttons as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.NONE Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.NEW Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.VIEW Then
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


    Private Sub frmRptCustomerProfitability_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Runs on every activation, so returning to this form calls SetShopComboOnMDI(False)
            ' again.
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmRptCustomerProfitability_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+X closes the form, but only while Exit is enabled.
            If e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmRptCustomerProfitability_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' The control list is loaded first because ApplySecurity, called below, looks up keys
            ' in it.
            mobjControlList = GetFormSecurityControls(Me.Name)
            ctrlProductSelection.ConfigureControl()
            FillCombos()
            ' Dates come from the server and not the local clock. The From date is the server
            ' date, without its time, minus 30 days.
            dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.Date.Subtract(TimeSpan.FromDays(30))
            dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            SetConfigurationBaseSetting()
            ApplySecurity(Utility.EnumDataMode.VIEW)
            UiCtrlReportTemplate.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ' Errors that procShowResult rethrows end up here as a message box.
            procShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkAllCustomer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllCustomer.CheckedChanged
        Try
            ' Checking this clears and locks both customer pickers. Unchecking enables them again
            ' but leaves the codes empty.
            If chkAllCustomer.Checked = True Then
                UiCustomerFrom.txtCustomerCode.Text = String.Empty
                UiCustomerFrom.Enabled = False
                UiCustomerTo.txtCustomerCode.Text = String.Empty
                UiCustomerTo.Enabled = False
            Else
                UiCustomerFrom.Enabled = True
                UiCustomerTo.Enabled = True
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the layout from the source the grid is bound to. No data is fetched again.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        Try
            ' Nothing to change before a report is bound, or while procShowResult is still
            ' building one.
            If mblnBusy OrElse grdAllRecords.DataSource Is Nothing OrElse grdAllRecords.RootTable Is Nothing Then Exit Sub
            ' The source type shows which layout is live; ApplyGridSettings uses the same test.
            If TypeOf grdAllRecords.DataSource Is DataTable Then
                ' Item-wise mode: the product columns sit in the root table at EnumGridItemWise
                ' positions.
                grdAllRecords.RootTable.Columns(EnumGridItemWise.ProductName).Visible = chkProductDetail.Checked
                If GetSystemConfigurationValue("product_code_only") = "False" Then
                    grdAllRecords.RootTable.Columns(EnumGridItemWise.Size).Visible = chkProductDetail.Checked
                    grdAllRecords.RootTable.Columns(EnumGridItemWise.Color).Visible = chkProductDetail.Checked
                Else
                    grdAllRecords.RootTable.Columns(EnumGridItemWise.Size).Visible = False
                    grdAllRecords.RootTable.Columns(EnumGridItemWise.Color).Visible = False
                End If
            Else
                ' Customer mode: the product columns sit in the child table at EnumGridItems
                ' positions.
                grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridItems.ProductName).Visible = chkProductDetail.Checked
                If GetSystemConfigurationValue("product_code_only") = "False" Then
                    grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridItems.Size).Visible = chkProductDetail.Checked
                    grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridItems.Color).Visible = chkProductDetail.Checked
                Else
                    grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridItems.Size).Visible = False
                    grdAllRecords.RootTable.ChildTables(0).Columns(EnumGridItems.Color).Visible = False
                End If
            End If

        Catch exp As Exception
            ShowErrorMessage(exp.Message)
        End Try
    End Sub

#Region "Function"
    ''' <summary>
    ''' Builds and shows the report for the chosen option. Customer mode runs two queries, one row
    ''' per customer and one row per item variant per customer, and joins them in a DataSet.
    ''' Item-wise mode runs the second kind with customer name and number added and binds it as a
    ''' flat table. Exceptions close the progress bar and go back to btnGenerateReport_Click.
    ''' </summary>
    Private Sub procShowResult()
        ' Re-entry guard: the DoEvents calls below can deliver another Generate click while a
        ' build is still running.
        If mblnBusy Then Exit Sub
        mblnBusy = True
        Try
            Dim strSaleSql As New StringBuilder
            Dim dtbCustomerWise As DataTable
            Dim dtbProductWise As DataTable
            Dim dtsCustProfitReport As DataSet
            Dim objChilds() As DataColumn
            Dim objParents() As DataColumn

            ' Leaving here still runs the Finally block, which restores the cursor, calls
            ' EndProgressBar and clears mblnBusy.
            If Not IsValidate() Then
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor
            'select group atrribute
            If chkProductGroup.Checked Then
                ' The attribute dialog is modal. gstrSelectedAttribute is read after it closes,
                ' both to merge attribute columns and to group the grid.
                Using dlgAttribute As New frmAttributeSelection
                    dlgAttribute.ShowInTaskbar = False
                    ApplyStyleSheet(dlgAttribute, Me.Name, "Form")
                    dlgAttribute.ShowDialog()
                End Using
            Else
                ' Clearing the shared list turns off attribute merging and grouping left over from
                ' an earlier grouped run.
                gstrSelectedAttribute = ""
            End If

            ' DoEvents lets the wait cursor and progress bar paint before the queries block the UI
            ' thread.
            Application.DoEvents()
            ShowProgressBar("", CType(Me, Control))
            Application.DoEvents()
            Application.DoEvents()

            'Customer Wise
            If optCustomer.Checked Then
                ' Customer SELECT; its column order must match EnumGridCust. The sale for each
                ' line is Unit_price less four discounts, a NULL discount counting as 0, times
                ' qty. For example, price 100, product discount 10, member discount 5 and qty 2
                ' give 170.
                strSaleSql.AppendLine("SELECT  tblDefShops.shop_id [Shop ID],'[' + tblDefShops.shop_code + '] ' + tblDefShops.shop_name [Shop],tblMemberInfo.member_no AS [Customer No],tblMemberInfo.member_id [Customer ID],")
                strSaleSql.AppendLine("tblMemberInfo.member_name [Customer Name],ISNULL(tblMemberInfo.credit_limit,0) [Credit Limit],SUM(tblSalesLineItems.qty) [Qty],")
                strSaleSql.AppendLine("SUM((tblSalesLineItems.Unit_price-ISNULL(tblSalesLineItems.product_discount_amount,0)-ISNULL(tblSalesLineItems.mem_discount_amount,0)-ISNULL(tblSalesLineItems.product_adj_Discount,0)-ISNULL(tblSalesLineItems.product_mkt_Discount,0)) * tblSalesLineItems.qty) [Total Sale],")
                ' Cost is avg_cost times qty, with a missing avg_cost counting as 0. Gross Margin
                ' is total sale minus total cost.
                strSaleSql.AppendLine("SUM(ISNULL(tblSalesLineItems.avg_cost,0)* tblSalesLineItems.qty) [Total Cost],")
                strSaleSql.AppendLine("SUM((tblSalesLineItems.Unit_price-ISNULL(tblSalesLineItems.product_discount_amount,0)-ISNULL(tblSalesLineItems.mem_discount_amount,0)-ISNULL(tblSalesLineItems.product_adj_Discount,0)-ISNULL(tblSalesLineItems.product_mkt_Discount,0)) * tblSalesLineItems.qty)-SUM(ISNULL(tblSalesLineItems.avg_cost,0)*tblSalesLineItems.qty) [Gross Margin],")
                ' Profit % is margin over cost times 100, set to 0 when cost is 0 so there is no
                ' division by zero. Sale 150 and cost 100 give a margin of 50 and a Profit % of
                ' 50.
                strSaleSql.AppendLine("Case SUM(ISNULL(tblSalesLineItems.avg_cost,0)* tblSalesLineItems.qty) When 0 then 0 Else ")
                strSaleSql.AppendLine("(SUM((tblSalesLineItems.Unit_price-ISNULL(tblSalesLineItems.product_discount_amount,0)-ISNULL(tblSalesLineItems.mem_discount_amount,0)-ISNULL(tblSalesLineItems.product_adj_Discount,0)-ISNULL(tblSalesLineItems.product_mkt_Discount,0)) * tblSalesLineItems.qty)-SUM(ISNULL(tblSalesLineItems.avg_cost,0)*tblSalesLineItems.qty))/SUM(ISNULL(tblSalesLineItems.avg_cost,0)*tblSalesLineItems.qty)*100 End [Profit %],")
                ' Share % divides this customer's margin by a scalar subquery that totals the
                ' margin over the same joins and filters, then multiplies by 100. A margin of 50
                ' out of a total of 200 gives 25.
                strSaleSql.AppendLine("(SUM((tblSalesLineItems.Unit_price-ISNULL(tblSalesLineItems.product_discount_amount,0)-ISNULL(tblSalesLineItems.mem_discount_amount,0)-ISNULL(tblSalesLineItems.product_adj_Discount,0)-ISNULL(tblSalesLineItems.product_mkt_Discount,0)) * tblSalesLineItems.qty)-SUM(ISNULL(tblSalesLineItems.avg_cost,0)*tblSalesLineItems.qty)) /")
                strSaleSql.AppendLine("(SELECT  SUM((tblSalesLineItems.Unit_price-ISNULL(tblSalesLineItems.product_discount_amount,0)-ISNULL(tblSalesLineItems.mem_discount_amount,0)-ISNULL(tblSalesLineItems.product_adj_Discount,0)-ISNULL(tblSalesLineItems.product_mkt_Discount,0)) * tblSalesLineItems.qty)-SUM(ISNULL(tblSalesLineItems.avg_cost,0)*tblSalesLineItems.qty)")
                strSaleSql.AppendLine("FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.shop_id = tblSalesLineItems.shop_id And tblSales.sale_id = tblSalesLineItems.sale_id INNER JOIN tblMemberInfo ON tblSales.member_id = tblMemberInfo.member_id And tblSales.shop_id = tblMemberInfo.shop_id INNER JOIN tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN ")
                ' Dates are written as yyyy-MM-dd literals, and Between includes both ends.
                strSaleSql.AppendLine("tblDefShops ON tblMemberInfo.shop_id = tblDefShops.shop_id Where sale_date Between '" & dtpFromDate.Value.ToString("yyyy-MM-dd") & "' And '" & dtpToDate.Value.ToString("yyyy-MM-dd") & "'")

                If Not chkAllCustomer.Checked Then
                    ' The subquery gets the same customer range as the outer query, so each share
                    ' is a share of what the report lists.
                    strSaleSql.AppendLine(" And tblMemberInfo.member_id Between " & UiCustomerFrom.CustomerID.ToString() & " And " & ToCustomerIDText())
                End If
                ' Appends the product filter, then closes the subquery with the parenthesis and
                ' the [Share %] alias, which ends the SELECT list before the outer FROM.
                strSaleSql.AppendLine(" And " & ctrlProductSelection.WhereString & " ) * 100 [Share %] ")
                ' Replace runs over everything built so far and is case-sensitive, so it removes
                ' only this exact text wherever it appears, including inside WhereString.
                strSaleSql.Replace("And tblDefProductPrice.end_date Is Null", "")

                Application.DoEvents()
                Application.DoEvents()
                ' The outer FROM repeats the subquery's joins, so both count the same line items.
                strSaleSql.AppendLine("FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.shop_id = tblSalesLineItems.shop_id And tblSales.sale_id = tblSalesLineItems.sale_id INNER JOIN ")
                strSaleSql.AppendLine("tblMemberInfo ON tblSales.member_id = tblMemberInfo.member_id And tblSales.shop_id = tblMemberInfo.shop_id INNER JOIN ")
                strSaleSql.AppendLine("tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN ")
                strSaleSql.AppendLine("tblDefShops ON tblMemberInfo.shop_id = tblDefShops.shop_id ")

                Application.DoEvents()
                Application.DoEvents()
                ' The outer WHERE repeats the subquery's date and customer filters.
                strSaleSql.AppendLine("Where sale_date Between '" & dtpFromDate.Value.ToString("yyyy-MM-dd") & "' And '" & dtpToDate.Value.ToString("yyyy-MM-dd") & "'")
                If Not chkAllCustomer.Checked Then
                    strSaleSql.AppendLine(" And tblMemberInfo.member_id Between " & UiCustomerFrom.CustomerID.ToString() & " And " & ToCustomerIDText())
                End If
                strSaleSql.AppendLine(" And " & ctrlProductSelection.WhereString)
                ' This Replace matches the upper-case AND spelling, and because it runs over the
                ' whole builder it reaches both copies of WhereString.
                strSaleSql.Replace("AND tblDefProductPrice.end_date Is Null", "")
                ' Grouping by the shop and member fields gives one row per customer per shop. Shop
                ' ID and Customer ID then form the parent key of the relation below.
                strSaleSql.AppendLine(" GROUP BY tblMemberInfo.member_no,tblMemberInfo.member_name,tblMemberInfo.member_id,tblMemberInfo.credit_limit,tblDefShops.shop_code,tblDefShops.shop_name,tblDefShops.shop_id ")
                Application.DoEvents()
                Application.DoEvents()

                'get customer wise
                Dim objReportsDal As New DALReports
                ' The SQL text runs exactly as built, with the dates, customer IDs and WhereString
                ' concatenated into it.
                dtbCustomerWise = objReportsDal.GetDataTable(strSaleSql.ToString)

                ' Unbinding drops the previous source and structure. The grid is bound again only
                ' after both tables are ready.
                grdAllRecords.DataMember = Nothing
                grdAllRecords.DataSource = Nothing
                Application.DoEvents()
                Application.DoEvents()
                '----------Get Product Detail data-----------------------
                strSaleSql = New StringBuilder
                ' Product detail SELECT; once Product Item ID is removed, its order must match
                ' EnumGridItems. shop_id and member_id keep their raw names because they only
                ' serve as relation keys.
                strSaleSql.AppendLine("SELECT tblDefShops.shop_id,tblMemberInfo.member_id,tblDefProducts.Product_number [Product No],tblProductItem.Product_Item_ID [Product Item ID],")
                ' When product_code_only reads FALSE in any case, Product Code joins the product
                ' code, size code and colour code, so A1, M and BLK give A1-M-BLK. Otherwise the
                ' product number is used.
                If GetSystemConfigurationValue("product_code_only").ToUpper = "FALSE" Then
                    strSaleSql.AppendLine("tblDefProducts.Product_code + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code [Product Code],")
                Else
                    strSaleSql.AppendLine(" tblDefProducts.Product_number [Product Code],")
                End If
                strSaleSql.AppendLine("tblDefProducts.item_name [Product Name],tblDefCombinitions.field_name [Color],tblDefSizes.field_name [Size],SUM(tblSalesLineItems.qty) [Qty],")
                strSaleSql.AppendLine("SUM((tblSalesLineItems.Unit_price-ISNULL(tblSalesLineItems.product_discount_amount,0)-ISNULL(tblSalesLineItems.mem_discount_amount,0)-ISNULL(tblSalesLineItems.product_adj_Discount,0)-ISNULL(tblSalesLineItems.product_mkt_Discount,0))*tblSalesLineItems.qty) [Total Sale],")
                strSaleSql.AppendLine("SUM(ISNULL(tblSalesLineItems.avg_cost, 0) * tblSalesLineItems.qty) AS [Total Cost],")
                strSaleSql.AppendLine("(SUM((tblSalesLineItems.Unit_price-ISNULL(tblSalesLineItems.product_discount_amount,0)-ISNULL(tblSalesLineItems.mem_discount_amount,0)-ISNULL(tblSalesLineItems.product_adj_Discount,0)-ISNULL(tblSalesLineItems.product_mkt_Discount,0))*tblSalesLineItems.qty)) - (SUM(ISNULL(tblSalesLineItems.avg_cost,0)*tblSalesLineItems.qty)) [Gross Margin] ")
                Application.DoEvents()
                Application.DoEvents()
                strSaleSql.AppendLine("FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.shop_id = tblSalesLineItems.shop_id And tblSales.sale_id = tblSalesLineItems.sale_id INNER JOIN ")
                strSaleSql.AppendLine("tblMemberInfo ON tblSales.member_id = tblMemberInfo.member_id And tblSales.shop_id = tblMemberInfo.shop_id INNER JOIN tblProductItem ON ")
                strSaleSql.AppendLine("tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN ")
                ' Sizes and combinations are inner-joined, so a line item appears only when its
                ' item has both.
                strSaleSql.AppendLine("tblDefShops ON tblMemberInfo.shop_id = tblDefShops.shop_id INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN ")
                strSaleSql.AppendLine("tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id ")
                strSaleSql.AppendLine("Where sale_date Between '" & dtpFromDate.Value.ToString("yyyy-MM-dd") & "' And '" & dtpToDate.Value.ToString("yyyy-MM-dd") & "'")
                If Not chkAllCustomer.Checked Then
                    ' The same inclusive customer range as Between, written with >= and <=.
                    strSaleSql.AppendLine(" And tblMemberInfo.member_id >= " & UiCustomerFrom.CustomerID.ToString() & " And tblMemberInfo.member_id <= " & ToCustomerIDText())
                End If
                strSaleSql.AppendLine(" And " & ctrlProductSelection.WhereString)
                strSaleSql.Replace("AND tblDefProductPrice.end_date Is Null", "")
                ' Product_Item_ID in the GROUP BY gives one row per item variant per customer and
                ' shop. The product code expression must also appear because it is selected.
                strSaleSql.AppendLine("GROUP BY tblDefShops.shop_id,tblMemberInfo.member_id,tblDefProducts.Product_number,tblProductItem.Product_Item_ID,tblDefProducts.item_name,tblDefCombinitions.field_name,tblDefSizes.field_name,")
                ' Rows are ordered by the product code shown, or by the product number when codes
                ' are off.
                If GetSystemConfigurationValue("product_code_only").ToUpper = "FALSE" Then
                    strSaleSql.AppendLine("tblDefProducts.Product_code + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code ")
                    strSaleSql.AppendLine(" Order By tblDefProducts.Product_code + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code ")
                Else
                    strSaleSql.AppendLine("tblDefProducts.Product_number order By product_number")
                End If
                Application.DoEvents()
                Application.DoEvents()
                'fill product wise diatble
                Dim objRPT1 As New DALReports
                ' A separate DALReports instance runs the detail query.
                dtbProductWise = objRPT1.GetDataTable(strSaleSql.ToString)
                Application.DoEvents()
                'Check product attribute grouping 
                If Len(gstrSelectedAttribute) > 0 Then
                    ' MergeProductAttribute uses Product Item ID as its key column, so that column
                    ' is removed only after the merge. The merged table replaces the fetched one.
                    dtbProductWise = MergeProductAttribute(dtbProductWise, "Product Item ID", gstrSelectedAttribute)
                    dtbProductWise.Columns.Remove("Product Item ID")
                Else
                    ' Without grouping, the column is removed straight away so the positions match
                    ' EnumGridItems.
                    dtbProductWise.Columns.Remove("Product Item ID")
                End If
                ' Tables(0), named Customer, becomes the DataMember that the grid shows as its
                ' root.
                dtsCustProfitReport = New DataSet("CustProfitDetailDataSet")
                dtsCustProfitReport.Tables.Add(dtbCustomerWise)
                dtbCustomerWise.TableName = "Customer"
                dtsCustProfitReport.Tables.Add(dtbProductWise)
                dtbProductWise.TableName = "Product Detail"

                'define relation ship 
                ReDim objParents(1)
                objParents(0) = dtbCustomerWise.Columns("Shop ID")
                objParents(1) = dtbCustomerWise.Columns("Customer ID")
                ReDim objChilds(1)
                objChilds(0) = dtbProductWise.Columns("shop_id")
                objChilds(1) = dtbProductWise.Columns("member_id")
                Application.DoEvents()
                Application.DoEvents()
                ' This Relations.Add overload also creates constraints, so every child key must
                ' exist among the customer rows. Both queries share the date, customer and product
                ' filters, and the extra joins only remove detail rows, which keeps that true.
                dtsCustProfitReport.Relations.Add("Sale", objParents, objChilds)
                grdAllRecords.DataSource = dtsCustProfitReport
                ' Binding the DataSet is what sends ApplyGridSettings and
                ' chkProductDetail_CheckedChanged down their customer branch.
                grdAllRecords.DataMember = dtsCustProfitReport.Tables(0).TableName
                Application.DoEvents()
                ' True makes the grid build the child table from the relation; ApplyGridSettings
                ' reads it as ChildTables(0).
                grdAllRecords.RetrieveStructure(True)

                ' With no customer rows, the grid stays bound but unformatted, the tab does not
                ' change, and only the no-records message appears.
                If dtbCustomerWise Is Nothing = False Then
                    If dtbCustomerWise.Rows.Count > 0 Then
                        TabSTRDetail.SelectTab(TabPgResult)
                        Application.DoEvents()
                        Application.DoEvents()
                        Application.DoEvents()
                        Call ApplyGridSettings()
                        Application.DoEvents()
                        ' The title shows the range as dd/MMM/yyyy, with the month as an
                        ' abbreviated name.
                        UiCtrlGridBar.txtGridTitle.Text = String.Format("Customer Profitability Report Dated ( {0} To {1} )", dtpFromDate.Value.ToString("dd/MMM/yyyy"), dtpToDate.Value.ToString("dd/MMM/yyyy"))
                    Else
                        ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    End If
                End If
            Else

                'Get report data Item Wise
                Application.DoEvents()
                Application.DoEvents()
                strSaleSql = New StringBuilder
                ' Item-wise SELECT: customer name and number come before the product columns, so
                ' once Product Item ID is removed the order matches EnumGridItemWise.
                strSaleSql.AppendLine("SELECT tblDefShops.shop_id,tblMemberInfo.member_id, tblMemberInfo.member_name [Customer Name], tblMemberInfo.member_no [Customer No],tblDefProducts.Product_number [Product No],tblProductItem.Product_Item_ID [Product Item ID],")
                If GetSystemConfigurationValue("product_code_only").ToUpper = "FALSE" Then
                    strSaleSql.AppendLine("tblDefProducts.Product_code + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code [Product Code],")
                Else
                    strSaleSql.AppendLine(" tblDefProducts.Product_number [Product Code],")
                End If

                strSaleSql.AppendLine("tblDefProducts.item_name [Product Name],tblDefCombinitions.field_name [Color],tblDefSizes.field_name [Size],SUM(tblSalesLineItems.qty) [Qty],")
                strSaleSql.AppendLine("SUM((tblSalesLineItems.Unit_price-ISNULL(tblSalesLineItems.product_discount_amount,0)-ISNULL(tblSalesLineItems.mem_discount_amount,0)-ISNULL(tblSalesLineItems.product_adj_Discount,0)-ISNULL(tblSalesLineItems.product_mkt_Discount,0))*tblSalesLineItems.qty) [Total Sale],")
                strSaleSql.AppendLine("SUM(ISNULL(tblSalesLineItems.avg_cost, 0) * tblSalesLineItems.qty) AS [Total Cost],")
                strSaleSql.AppendLine("(SUM((tblSalesLineItems.Unit_price-ISNULL(tblSalesLineItems.product_discount_amount,0)-ISNULL(tblSalesLineItems.mem_discount_amount,0)-ISNULL(tblSalesLineItems.product_adj_Discount,0)-ISNULL(tblSalesLineItems.product_mkt_Discount,0))*tblSalesLineItems.qty)) - (SUM(ISNULL(tblSalesLineItems.avg_cost,0)*tblSalesLineItems.qty)) [Gross Margin] ")
                Application.DoEvents()
                Application.DoEvents()
                strSaleSql.AppendLine("FROM tblSales INNER JOIN tblSalesLineItems ON tblSales.shop_id = tblSalesLineItems.shop_id And tblSales.sale_id = tblSalesLineItems.sale_id INNER JOIN ")
                strSaleSql.AppendLine("tblMemberInfo ON tblSales.member_id = tblMemberInfo.member_id And tblSales.shop_id = tblMemberInfo.shop_id INNER JOIN tblProductItem ON ")
                strSaleSql.AppendLine("tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN ")
                strSaleSql.AppendLine("tblDefShops ON tblMemberInfo.shop_id = tblDefShops.shop_id INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN ")
                strSaleSql.AppendLine("tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id ")
                ' The same date, customer and product filters as the customer-mode detail query.
                strSaleSql.AppendLine("Where sale_date Between '" & dtpFromDate.Value.ToString("yyyy-MM-dd") & "' And '" & dtpToDate.Value.ToString("yyyy-MM-dd") & "'")
                If Not chkAllCustomer.Checked Then
                    strSaleSql.AppendLine(" And tblMemberInfo.member_id >= " & UiCustomerFrom.CustomerID.ToString() & " And tblMemberInfo.member_id <= " & ToCustomerIDText())
                End If
                strSaleSql.AppendLine(" And " & ctrlProductSelection.WhereString)
                strSaleSql.Replace("AND tblDefProductPrice.end_date Is Null", "")
                strSaleSql.AppendLine("GROUP BY tblDefShops.shop_id,tblMemberInfo.member_id,tblDefProducts.Product_number,tblProductItem.Product_Item_ID,tblDefProducts.item_name,tblDefCombinitions.field_name,tblDefSizes.field_name,")
                If GetSystemConfigurationValue("product_code_only").ToUpper = "FALSE" Then
                    ' Customer name and number join the GROUP BY because they are now selected.
                    ' Grouping stays one row per item variant per customer and shop.
                    strSaleSql.AppendLine("tblDefProducts.Product_code + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code , tblMemberInfo.member_name, tblMemberInfo.member_no")
                    strSaleSql.AppendLine(" Order By tblDefProducts.Product_code + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code ")
                Else
                    strSaleSql.AppendLine("tblDefProducts.Product_number,  tblMemberInfo.member_name, tblMemberInfo.member_no order By product_number")
                End If
                Application.DoEvents()
                Application.DoEvents()
                ' Get report
                Dim objRPT3 As New DALReports
                ' Fetches the flat table. The attribute merge and column removal follow as in
                ' customer mode.
                dtbProductWise = objRPT3.GetDataTable(strSaleSql.ToString)
                Application.DoEvents()
                'Check Attribute grouing
                If Len(gstrSelectedAttribute) > 0 Then
                    dtbProductWise = MergeProductAttribute(dtbProductWise, "Product Item ID", gstrSelectedAttribute)
                    dtbProductWise.Columns.Remove("Product Item ID")
                Else
                    dtbProductWise.Columns.Remove("Product Item ID")
                End If
                Application.DoEvents()
                ' Setting Nothing first releases the earlier DataSet or table before the flat
                ' table is bound.
                grdAllRecords.DataSource = Nothing
                grdAllRecords.DataSource = dtbProductWise
                ' No argument is passed: a single table has no relation to follow.
                grdAllRecords.RetrieveStructure()

                ' With no rows, the grid stays bound but unformatted and only the message is
                ' shown.
                If dtbProductWise Is Nothing = False Then
                    If dtbProductWise.Rows.Count > 0 Then
                        TabSTRDetail.SelectTab(TabPgResult)
                        Application.DoEvents()
                        Application.DoEvents()
                        Application.DoEvents()
                        Call Me.ApplyGridSettings()
                        Application.DoEvents()
                        UiCtrlGridBar.txtGridTitle.Text = String.Format("Customer Profitability Report Dated ( {0} To {1} )", dtpFromDate.Value.ToString("dd/MMM/yyyy"), dtpToDate.Value.ToString("dd/MMM/yyyy"))
                    Else
                        ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    End If
                End If

            End If


        Catch ex As Exception
            ' The progress bar is closed before rethrowing. Finally closes it again and clears the
            ' busy flag.
            EndProgressBar(Me)
            Throw ex

        Finally
            ' Runs on every exit, including the early return after failed validation.
            Me.Cursor = Cursors.Default
            EndProgressBar(Me)
            mblnBusy = False
        End Try

    End Sub
#End Region

End Class
