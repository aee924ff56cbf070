' Builds and shows a purchase-order in-transit report on a Windows form, for one shop and a chosen
' set of products. The Generate button runs IsValidate and then ShowResult, which reads the
' summary radio buttons into strSummaryOption, loads rows through PoIntransitDal, optionally
' merges product attributes, and keeps only rows with a nonzero in-transit value.
' ApplyGridSettings then formats the grid's columns by position, using whichever column enum
' matches strSummaryOption, so that field must be set before it runs. On load, the shop list,
' product selector and report template are wired up, then configuration settings and then security
' are applied.
Imports System
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Text
Imports System.Math
Imports Utility
Imports Model
Imports DAL
Imports SMSUtility

Public Class frmPoIntransit
    Implements IGeneral

#Region "Enumeration"
    ''' <summary>
    ''' Column positions for the unsummarised layout, 0 through 10. ApplyGridSettings and
    ''' chkProductDetail_CheckedChanged index grid columns by these ordinals, so the order must
    ''' match the column order of the table GetRecords returns for the No option.
    ''' </summary>
    Private Enum EnumGridDetail
        ProductItemId
        ProductCode
        ProductName
        Colour
        Size
        PoRef
        Rate
        Quantity
        Amount
        OrderQty
        ReceiveQty
    End Enum

    ''' <summary>
    ''' Column positions when rows are summed by colour. The colour column is at 0, followed by the
    ''' same six value columns that the ProductNo and Size layouts also use at positions 1 through
    ''' 6.
    ''' </summary>
    Private Enum EnumGridDetailColor
        Colour
        PoRef
        Rate
        Quantity
        Amount
        OrderQty
        ReceiveQty
    End Enum

    ''' <summary>
    ''' Column positions when rows are summed by product code. Only the first column differs from
    ''' the colour and size layouts.
    ''' </summary>
    Private Enum EnumGridDetailProductNo
        ProductCode
        PoRef
        Rate
        Quantity
        Amount
        OrderQty
        ReceiveQty
    End Enum

    ''' <summary>
    ''' Column positions when rows are summed by size. Ordinal 0 is the size column, which
    ''' ApplyGridSettings re-keys.
    ''' </summary>
    Private Enum EnumGridDetailSize
        Size
        PoRef
        Rate
        Quantity
        Amount
        OrderQty
        ReceiveQty
    End Enum

#End Region


#Region "Interface Implementation"

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    ''' <summary>
    ''' The data source is cleared first and the display and value members are set before rebinding.
    ''' The new binding then picks up the "Shop" and "Shop ID" columns, which must exist in the
    ''' table GetShops returns.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try

            lstShopInfo.ListItem.DataSource = Nothing
            lstShopInfo.ListItem.DisplayMember = "Shop"
            lstShopInfo.ListItem.ValueMember = "Shop ID"
            lstShopInfo.ListItem.DataSource = (New PoIntransitDal).GetShops(gObjUserInfo)
        Catch ex As Exception

            Throw ex
        End Try

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Chooses a column layout from strSummaryOption and sets captions, number formats and summed
    ''' totals on those columns. An unrecognised option changes no columns, and ApplyGridCaptions
    ''' still runs. Errors are shown to the user instead of being rethrown.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

        Try
            Dim objGridGroup As Janus.Windows.GridEX.GridEXGroup
            Dim strFields() As String
            Dim i As Integer
            ' The unsummarised layout is the only branch that enables chkProductDetail, so the
            ' detail checkbox can act only on this layout.
            If strSummaryOption = EnumSummaryOption.No.ToString Then
                chkProductDetail.Enabled = True
                grdAllRecords.RootTable.Columns(EnumGridDetail.ProductItemId).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.ProductCode).Caption = "Product Code"
                grdAllRecords.RootTable.Columns(EnumGridDetail.ProductName).Caption = "Product Name"
                grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Caption = "Size"
                grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Caption = "Color"
                grdAllRecords.RootTable.Columns(EnumGridDetail.ProductName).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = False
                ' Quantity formats use gintQtyRound decimals. For example, 2 gives
                ' "###,###,##0.00" and 0 gives "###,###,##0" with no decimal point. The same
                ' pattern is used for the row cell and for the group or total line.
                grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                ' Rate and Amount use gintAmountRound instead of the quantity rounding, so money
                ' and quantity can have different decimal places.
                grdAllRecords.RootTable.Columns(EnumGridDetail.Rate).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(EnumGridDetail.Rate).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(EnumGridDetail.Amount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(EnumGridDetail.Amount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(EnumGridDetail.OrderQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(EnumGridDetail.OrderQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(EnumGridDetail.ReceiveQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(EnumGridDetail.ReceiveQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))


                grdAllRecords.RootTable.Columns(EnumGridDetail.OrderQty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(EnumGridDetail.ReceiveQty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(EnumGridDetail.Quantity).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                ' Rate is summed like the other value columns, so its total line is a sum of
                ' rates, not an average.
                grdAllRecords.RootTable.Columns(EnumGridDetail.Rate).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(EnumGridDetail.Amount).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                UiCtrlGridBar1.txtGridTitle.Text = "Po Intransit Report"
                ' gstrSelectedAttribute holds comma-separated column keys chosen for grouping. For
                ' example, "A,B" adds a group on column A and a nested group on B. Each grouped
                ' column is hidden. The names are used exactly as split, without trimming, so they
                ' must match the column keys exactly.
                If Len(gstrSelectedAttribute) > 0 Then
                    grdAllRecords.RootTable.Groups.Clear()
                    strFields = gstrSelectedAttribute.Split(","c)
                    For i = 0 To strFields.Length - 1
                        objGridGroup = New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(strFields(i).ToString))
                        objGridGroup.GroupPrefix = String.Empty
                        grdAllRecords.RootTable.Groups.Add(objGridGroup)
                        grdAllRecords.RootTable.Columns(strFields(i).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True
                    Next
                Else
                    grdAllRecords.RootTable.Groups.Clear()
                End If
                ' When only product codes are in use, size and colour stay hidden, even though the
                ' detail checkbox may later try to show them.
                If GetSystemConfigurationValue("product_code_only") = "True" Then
                    grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = False
                    grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = False
                Else
                    grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = True
                    grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = True
                End If

            ElseIf strSummaryOption = EnumSummaryOption.Color.ToString Then

                grdAllRecords.RootTable.Columns(EnumGridDetailColor.Colour).Caption = "Color"
                ' Renames the colour column's key to "field_name". Any later lookup by key must
                ' use this name instead of the bound column's original key.
                grdAllRecords.RootTable.Columns(EnumGridDetailColor.Colour).Key = "field_name"
                grdAllRecords.RootTable.Columns(EnumGridDetailColor.OrderQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailColor.OrderQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailColor.ReceiveQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailColor.ReceiveQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailColor.OrderQty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(EnumGridDetailColor.ReceiveQty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                grdAllRecords.RootTable.Columns(EnumGridDetailColor.Quantity).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailColor.Quantity).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailColor.Rate).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailColor.Rate).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailColor.Amount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailColor.Amount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailColor.Quantity).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(EnumGridDetailColor.Rate).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(EnumGridDetailColor.Amount).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                ' In product-code-only mode the colour summary column is hidden, because there is
                ' no colour breakdown to show.
                If GetSystemConfigurationValue("product_code_only") = "True" Then
                    grdAllRecords.RootTable.Columns(EnumGridDetailColor.Colour).Visible = False
                Else
                    grdAllRecords.RootTable.Columns(EnumGridDetailColor.Colour).Visible = True
                End If

            ElseIf strSummaryOption = EnumSummaryOption.ProductNo.ToString Then

                ' The product-code layout has no configuration-based visibility check, unlike the
                ' colour and size layouts.
                grdAllRecords.RootTable.Columns(EnumGridDetailProductNo.ProductCode).Caption = "Product Code"

                grdAllRecords.RootTable.Columns(EnumGridDetailProductNo.Quantity).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailProductNo.Quantity).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailProductNo.Rate).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailProductNo.Rate).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailProductNo.Amount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailProductNo.Amount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailProductNo.Quantity).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(EnumGridDetailProductNo.Rate).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(EnumGridDetailProductNo.Amount).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                grdAllRecords.RootTable.Columns(EnumGridDetailProductNo.OrderQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailProductNo.OrderQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailProductNo.ReceiveQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailProductNo.ReceiveQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailProductNo.OrderQty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(EnumGridDetailProductNo.ReceiveQty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

            ElseIf strSummaryOption = EnumSummaryOption.Size.ToString Then
                grdAllRecords.RootTable.Columns(EnumGridDetailSize.Size).Caption = "Size"
                ' The size column is re-keyed to "field_name1", so it does not clash with the
                ' colour key used in the colour layout.
                grdAllRecords.RootTable.Columns(EnumGridDetailSize.Size).Key = "field_name1"

                grdAllRecords.RootTable.Columns(EnumGridDetailSize.Quantity).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailSize.Quantity).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailSize.Rate).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailSize.Rate).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailSize.Amount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailSize.Amount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailSize.Quantity).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(EnumGridDetailSize.Rate).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(EnumGridDetailSize.Amount).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                grdAllRecords.RootTable.Columns(EnumGridDetailSize.OrderQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailSize.OrderQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailSize.ReceiveQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailSize.ReceiveQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns(EnumGridDetailSize.OrderQty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdAllRecords.RootTable.Columns(EnumGridDetailSize.ReceiveQty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

                If GetSystemConfigurationValue("product_code_only") = "True" Then
                    grdAllRecords.RootTable.Columns(EnumGridDetailSize.Size).Visible = False
                Else
                    grdAllRecords.RootTable.Columns(EnumGridDetailSize.Size).Visible = True
                End If

            End If
            ' Runs last for every option, after the per-option captions have been set.
            ApplyGridCaptions(Me.Name, "grdAllRecords", Me.grdAllRecords, "")

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' In product-code-only mode, the group box holding the summary choices is hidden and the
    ''' product-number summary is forced on. The Product_Detail setting supplies the default for the
    ''' detail checkbox and decides whether the shop picker is visible. Both branches select the
    ''' first shop, so a shop is preselected whenever the list has items.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            If GetSystemConfigurationValue("product_code_only").ToString = True.ToString Then
                GroupBox12.Visible = False
                optProductNo.Checked = True
            End If
            chkProductDetail.Checked = GetSystemConfigurationValue("Product_Detail")
            If GetSystemConfigurationValue("Product_Detail") = "1" Then
                grpShopInfo.Visible = False
                lstShopInfo.ListItem.SelectedIndex = 0
            Else
                grpShopInfo.Visible = True
                lstShopInfo.ListItem.SelectedIndex = 0
            End If
        Catch ex As Exception

            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' New and Close disable all four navigation buttons and Save enables them. Any other mode
    ''' leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.New Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.Save Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = EnumDataMode.Close Then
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

    End Sub

    ''' <summary>
    ''' The Mode argument is ignored. Every edit button is disabled, because this form only reports.
    ''' Export and Print stay enabled only when the form's security list contains an entry for them,
    ''' so mobjControlList must be loaded before this runs.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try

            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.Close)
            grdAllRecords.Enabled = True
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If

        Catch ex As Exception

            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Requires at least one selected product line item and a selected shop. The first empty list
    ''' gets focus and the method returns False, so the report is not generated.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                ctrlProductSelection.lstLineItems.ListItem.Focus()
                Return False
            End If
            If lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstShopInfo.ListItem.Focus()
                Return False
            End If


            Return True
        Catch ex As Exception

            Throw ex
        End Try
    End Function

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

#End Region

#Region "Procedures"

#Region "Result Fill Code"
    ''' <summary>
    ''' Loads the report data into the grid and formats it. The checkbox is disabled before it is
    ''' unchecked, so its CheckedChanged handler ignores the change and does not touch columns of
    ''' the grid that is about to be rebuilt.
    ''' </summary>
    Private Sub ShowResult()

        Try
            Dim cntRow As DataTable
            Dim strFilterCriteria As New System.Text.StringBuilder
            chkProductDetail.Enabled = False
            chkProductDetail.Checked = False
            blnDataLoaded = False
            ' The radio buttons are checked in a fixed order: colour, then product number, then
            ' size. If none is checked, the unsummarised option is used.
            If optLineItemColor.Checked Then
                strSummaryOption = EnumSummaryOption.Color.ToString
            ElseIf optProductNo.Checked Then
                strSummaryOption = EnumSummaryOption.ProductNo.ToString
            ElseIf optSize.Checked Then
                strSummaryOption = EnumSummaryOption.Size.ToString
            Else
                ' Attribute grouping is offered only for the unsummarised option. When it is not
                ' requested, gstrSelectedAttribute is cleared so that an earlier selection does
                ' not regroup or merge this run.
                If chkProductGroup.Checked Then
                    Dim obj As New frmAttributeSelection
                    obj.ShowInTaskbar = False
                    ApplyStyleSheet(obj, Me.Name, "Form")
                    obj.ShowDialog()
                    obj.Dispose()
                Else
                    gstrSelectedAttribute = ""
                End If
                strSummaryOption = EnumSummaryOption.No.ToString
            End If
            ' Builds a filter expression that keeps only rows whose [Po InTransit] value is not
            ' zero.
            strFilterCriteria.AppendLine(" [Po InTransit]<>0 ")
            ' The repeated DoEvents calls let the progress bar paint before the data call blocks
            ' the interface thread.
            ShowProgressBar("", Me)
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            ' The shop list is set to single selection in Load, so SelectedValue is one shop id,
            ' converted with CInt. The product filter comes from the selector's WhereString.
            cntRow = (New PoIntransitDal).GetRecords(strSummaryOption, CInt(lstShopInfo.ListItem.SelectedValue), ctrlProductSelection.WhereString.ToString)
            grdAllRecords.DataSource = Nothing
            ' Attribute columns are merged in, keyed on Product_Item_ID, only when the report is
            ' unsummarised and attributes were chosen. Summarised tables do not carry that key.
            If optDontSum.Checked = True Then
                If Len(gstrSelectedAttribute) > 0 Then
                    Application.DoEvents()
                    cntRow = ModUtlGlobalFunctions.MergeProductAttribute(cntRow, "Product_Item_ID", gstrSelectedAttribute)
                End If
            End If

            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            grdAllRecords.DataSource = cntRow
            Application.DoEvents()
            ' The filtered view replaces the full table as the grid's source, so only nonzero
            ' in-transit rows are shown and totalled.
            grdAllRecords.DataSource = GetFilterDataFromDataTable(cntRow, strFilterCriteria.ToString, "")

            grdAllRecords.RootTable.Columns(4).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            ' RetrieveStructure rebuilds the columns from the new source, so ApplyGridSettings
            ' must run after it, or the formatting is lost.
            grdAllRecords.RetrieveStructure()

            ' When there are rows, the data is marked loaded, the result tab is shown and the
            ' layout is formatted. Otherwise a no-records message is shown. The progress bar is
            ' closed on both paths and in the error handler.
            If grdAllRecords.RecordCount > 0 Then
                blnDataLoaded = True
                TabCategoryWiseSalesReport.SelectTab(TabPgResult)
                Me.Cursor = Cursors.Default
                Application.DoEvents()
                ApplyGridSettings()
                EndProgressBar(Me)

            Else
                EndProgressBar(Me)
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Me.Cursor = Cursors.Default
            End If

        Catch ex As Exception
            EndProgressBar(Me)
            Throw ex
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The order matters. Security controls are fetched first, the shop list and product selector
    ''' are configured, the report template is given the form, shop list and product selector, then
    ''' configuration settings are applied, and security is applied last.
    ''' </summary>
    Private Sub frmSalePersonWiseSalesReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            ' A single shop is required because ShowResult converts SelectedValue to one integer
            ' id.
            lstShopInfo.ListItem.SelectionMode = SelectionMode.One
            lstShopInfo.ShowInverse = False
            lstShopInfo.ShowSelectall = False
            ctrlProductSelection.ConfigureControl()
            GroupBox12.Visible = True
            strSummaryOption = EnumSummaryOption.No
            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ConfigureControl()
            lstShopInfo.ShowMagnifierButton = True

            lstShopInfo.ShowResetAllButton = True

            UiCtrlReportTemplate1.Form = Me
            UiCtrlReportTemplate1.ShopList = lstShopInfo
            UiCtrlReportTemplate1.Control = ctrlProductSelection
            Call UiCtrlReportTemplate1.ConfigureControl()
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.Close)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmSalePersonWiseSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try

            ' Runs on every activation, so the main window's shop combo is reset whenever the user
            ' returns to this form.
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Exit and every edit button close the form. The edit buttons are disabled by ApplySecurity,
    ''' so in practice only Exit reaches this handler.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnDelete.Click, btnNew.Click, btnSave.Click, btnUpdate.Click, btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnLast.Click, btnNext.Click, btnPrevious.Click

    End Sub

    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Ctrl+X closes the form only while Exit is enabled. Both conditions are evaluated
            ' because And does not short-circuit.
            If e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmSalePersonWiseSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try

            If IsValidate() = False Then Exit Sub
            ShowResult()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only while the checkbox is enabled, which happens only after an unsummarised result is
    ''' shown. This keeps EnumGridDetail positions from being applied to a summarised layout.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        Try
            If chkProductDetail.Enabled = True Then
                Dim chkBox As CheckBox = CType(sender, CheckBox)
                Select Case chkBox.Name
                    Case (chkProductDetail.Name)
                        grdAllRecords.RootTable.Columns(EnumGridDetail.ProductName).Visible = chkBox.Checked
                        grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = chkBox.Checked
                        grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = chkBox.Checked

                        ' Product-code-only mode overrides the checkbox, keeping size and colour
                        ' hidden even when detail is checked.
                        If GetSystemConfigurationValue("product_code_only").ToString = True.ToString Then
                            grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = False
                            grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = False
                        End If
                End Select
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Template index 0 restores the defaults: Don't Sum, with detail taken from configuration.
    ''' Other templates read saved values from tbl by control name. Rows.Find needs a primary key on
    ''' tbl, and a missing row raises an error that is shown to the user.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                optDontSum.Checked = True
                chkProductDetail.Checked = IIf(CBool(GetSystemConfigurationValue("Product_Detail")) = True, True, False)
            Else
                chkProductDetail.Checked = tbl.Rows.Find(chkProductDetail.Name)("Key_Values")
                optDontSum.Checked = tbl.Rows.Find(optDontSum.Name)("Key_Values")
                optProductNo.Checked = tbl.Rows.Find(optProductNo.Name)("Key_Values")
                optSize.Checked = tbl.Rows.Find(optSize.Name)("Key_Values")
                optLineItemColor.Checked = tbl.Rows.Find(optLineItemColor.Name)("Key_Values")

            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The grouping checkbox is shown only in Don't Sum mode, because ShowResult reads it only in
    ''' that branch.
    ''' </summary>
    Private Sub optDontSum_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDontSum.CheckedChanged
        If optDontSum.Checked Then
            chkProductGroup.Visible = True
        Else
            chkProductGroup.Visible = False
        End If
    End Sub

#End Region

#Region "Variable Declarations"
    ''' <summary>
    ''' The option names are stored as strings in strSummaryOption and compared by name in
    ''' ApplyGridSettings.
    ''' </summary>
    Private Enum EnumSummaryOption
        No
        Color
        Size
        ProductNo
    End Enum
    ''' <summary>
    ''' Security control names for this form, filled in Load. ApplySecurity checks it for the export
    ''' and print entries.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    Private strQry As String = String.Empty
    Private strShopIDs As String = String.Empty
    ''' <summary>
    ''' Set by ShowResult before the grid is loaded and read by ApplyGridSettings to pick the column
    ''' enum.
    ''' </summary>
    Private strSummaryOption As String
    ''' <summary>
    ''' Cleared at the start of each run and set only when the filtered result has rows.
    ''' </summary>
    Private blnDataLoaded As Boolean = False
#End Region

End Class
