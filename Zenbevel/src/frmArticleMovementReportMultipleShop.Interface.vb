' Implements the IGeneral form contract for a report that shows article movement across several
' shops. Most of the contract's members have empty bodies; the working ones set up the results
' grid, lock down the editing buttons, configure the shop picker, check the report criteria and
' toggle the record navigation buttons. The constructor builds the designer controls and then
' fills the shop picker. ApplyGridSettings works by fixed column positions and reads the globals
' gstrSelectedAttribute, gintAmountRound and gintQtyRound, so the grid's column order must match
' those positions. IsValidate reads the criteria control, the shop list and both date pickers.
Imports Janus.Windows.GridEX
Imports System.Data.SqlClient
Imports Utility

Imports System.Collections.Specialized
Imports System.Runtime.InteropServices

Partial Public Class frmArticleMovementReportMultipleShop
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    ''' <summary>
    ''' Created when the form is constructed, so it starts as an empty table rather than Nothing.
    ''' </summary>
    Dim ObjResult As New DataTable
    ''' <summary>
    ''' Starts at zero. RowIndex below is held as a string and starts empty.
    ''' </summary>
    Dim SelectedColumn As Integer = 0
    Dim RowIndex As String = ""


#Region " Interface Functions "

    ''' <summary>
    ''' Runs in a fixed order: alignment and totals first, then grouping or column hiding, then
    ''' number formats. Each call redoes the whole setup, and Condition is ignored.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        ' Columns 7 and 8 are aligned left. The loop below aligns every column from 9 upward to
        ' the right.
        grdAllRecords.RootTable.Columns(7).TextAlignment = TextAlignment.Near
        grdAllRecords.RootTable.Columns(8).TextAlignment = TextAlignment.Near

        ' Group footers are always shown, so the sums set in the loop below appear for every
        ' group.
        grdAllRecords.RootTable.GroupTotals = GroupTotals.Always

        ' Every format string is cleared first, and the lines at the end set the numeric ones
        ' again. Columns 9 and 10 are aligned right but not summed; columns from 11 up get a Sum
        ' aggregate.
        For Each c As GridEXColumn In grdAllRecords.RootTable.Columns
            c.FormatString = String.Empty
            If c.Index >= 9 Then c.TextAlignment = TextAlignment.Far
            If c.Index >= 11 Then c.AggregateFunction = AggregateFunction.Sum
        Next


        ' Doubles whatever the current width is, so a 100-pixel column becomes 200, and another
        ' call makes it 400.
        Dim col As GridEXColumn = grdAllRecords.RootTable.Columns(9)
        col.Width = col.Width * 2
        ' Captions are applied by form name and grid name after the layout changes above.
        ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

        ' The global holds column keys separated by commas, for example "A,B", which gives two
        ' nested groups in that order. The keys are not trimmed, so each entry must match a column
        ' key exactly.
        If Len(gstrSelectedAttribute) > 0 Then
            ' Existing groups are cleared first, so calling again replaces the grouping instead of
            ' adding to it.
            grdAllRecords.RootTable.Groups.Clear()
            Dim arr() As String = gstrSelectedAttribute.Split(",")

            For i = 0 To arr.Length - 1
                Dim groupByColumn As New GridEXGroup(grdAllRecords.RootTable.Columns(arr(i).ToString))
                ' An empty prefix makes each group header show only the grouped value.
                groupByColumn.GroupPrefix = String.Empty
                grdAllRecords.RootTable.Groups.Add(groupByColumn)
                ' A grouped column is hidden from the detail rows because its value already
                ' appears in the group header.
                grdAllRecords.RootTable.Columns(arr(i).ToString).HideWhenGrouped = InheritableBoolean.True
            Next
        Else
            ' With no attribute chosen, there is no grouping, and the fourteen columns 43 through
            ' 56 are hidden.
            grdAllRecords.RootTable.Groups.Clear()
            grdAllRecords.RootTable.Columns(43).Visible = False
            grdAllRecords.RootTable.Columns(44).Visible = False
            grdAllRecords.RootTable.Columns(45).Visible = False
            grdAllRecords.RootTable.Columns(46).Visible = False
            grdAllRecords.RootTable.Columns(47).Visible = False
            grdAllRecords.RootTable.Columns(48).Visible = False
            grdAllRecords.RootTable.Columns(49).Visible = False
            grdAllRecords.RootTable.Columns(50).Visible = False
            grdAllRecords.RootTable.Columns(51).Visible = False
            grdAllRecords.RootTable.Columns(52).Visible = False
            grdAllRecords.RootTable.Columns(53).Visible = False
            grdAllRecords.RootTable.Columns(54).Visible = False
            grdAllRecords.RootTable.Columns(55).Visible = False
            grdAllRecords.RootTable.Columns(56).Visible = False
            ' The product-detail checkbox handler is called directly with Nothing for both sender
            ' and event args, so it must not depend on them. It runs after the hiding above, so
            ' anything it changes takes effect last.
            chkProductDetail_CheckedChanged(Nothing, Nothing)
        End If

        ' When the rounding is 0 the pattern is "###,###,##0"; when it is 2 the pattern is
        ' "###,###,##0.00", one zero per decimal place. Columns 9 and 10 get only a cell format
        ' because they are not summed.
        grdAllRecords.RootTable.Columns(9).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(10).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        ' Columns 11 through 37 repeat quantity, amount, amount. Columns 38 and 39 are amounts, 40
        ' is a quantity, and 41 and 42 are amounts. Each column also gets a TotalFormatString so
        ' its group sum shows the same decimals as its cells.
        grdAllRecords.RootTable.Columns(11).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(11).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(12).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(12).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(13).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(13).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(14).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(14).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(15).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(15).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(16).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(16).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(17).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(17).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(18).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(18).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(19).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(19).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(20).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(20).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(21).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(21).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(22).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(22).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(23).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(23).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(24).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(24).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(25).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(25).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(26).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(26).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(27).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(27).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(28).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(28).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(29).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(29).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(30).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(30).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(31).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(31).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(32).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(32).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(33).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(33).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(34).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(34).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(35).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(35).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(36).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(36).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(37).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(37).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(38).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(38).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(39).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(39).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        ' Column 41 is set before 40. Each column is set on its own, so the order has no effect.
        grdAllRecords.RootTable.Columns(41).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(41).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(40).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(40).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(42).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
        grdAllRecords.RootTable.Columns(42).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
    End Sub

    ''' <summary>
    ''' Mode and Condition are ignored. Every data-entry button is disabled and the navigation
    ''' buttons are switched off through the Other mode, leaving only the grid enabled.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(Utility.EnumDataMode.Other, "")
            grdAllRecords.Enabled = True

            ' Export and print are disabled when the control list has no entry under that name.
            ' When an entry exists, this code leaves the button as it is.
            If mobjControlList("btnExport") Is Nothing Then UiCtrlGridBar.btnExport.Enabled = False
            If mobjControlList("btnPrint") Is Nothing Then UiCtrlGridBar.btnPrint.Enabled = False

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The body is empty, so this returns False, the default. Save and Update below do the same.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function

    ''' <summary>
    ''' The shop picker gets its search-help kind before ConfigureControl runs, and then its
    ''' magnifier and reset-all buttons are turned on. The constructor calls this, so it runs once
    ''' per form instance.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            UilstShop.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            UilstShop.ConfigureControl()
            UilstShop.ShowMagnifierButton = True
            UilstShop.ShowResetAllButton = True

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The body is empty. GetAllRecords, ReSetControls and SetButtonImages below are also empty.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, which shows its message and returns
    ''' False. Mode and Condition are ignored.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        ' At least one line item must be chosen in the report criteria. An empty array fails here.
        If uiReportCriteria.BasicLineItemIDs.Length <= 0 Then
            ShowValidationMessage(GetMessageString("gMsgLineItemValidation"))
            Return False
        End If
        ' At least one shop must be selected in the picker's list.
        If UilstShop.ListItem.SelectedItems.Count <= 0 Then
            ShowValidationMessage(GetMessageString("gMsgShopSelectionValidation"))
            Return False
        End If
        ' Only the date parts are compared, so a From date of 10:00 and a To date of 09:00 on the
        ' same day pass the check.
        If Me.dtFromDate.Value.Date > dtToDate.Value.Date Then
            ShowValidationMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
            Return False
        End If

        Return True
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        ' The stored value of "Product_Detail" is converted implicitly to the checkbox's Boolean
        ' state.
        chkProductDetail.Checked = GetSystemConfigurationValue("Product_Detail")
    End Sub

    ''' <summary>
    ''' New and Other disable all four navigation buttons, and Edit enables them. Any other mode,
    ''' such as View, leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            ' This Sub will enable or disable the navigation buttons
            ' from First to Last - according to the recordset transaction
            If Mode = Utility.EnumDataMode.New Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = Utility.EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = Utility.EnumDataMode.Other Then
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

    ''' <summary>
    ''' InitializeComponent must come first, because FillCombos works on UilstShop, which the
    ''' designer code creates.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        FillCombos()
        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
