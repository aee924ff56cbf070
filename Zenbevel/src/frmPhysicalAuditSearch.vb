' A Windows form that lists the current shop's physical inventory checks in one grid and shows the
' item-level results of the selected check in a second grid. On load,
' PhysicalAuditSearchDAL.FillSearchCriteria fills the criteria grid. Each selection there then
' reloads the results grid through DisplaySearch, using the selected row's first cell as the check
' ID and an item filter taken from the radio buttons. After every reload ApplyGridSettings("Search
' Results") must run before the value-view radio handler and the detail checkbox handler, because
' those handlers override the visibility it sets. A combo box narrows the loaded rows, and a
' product-code control moves the selection to a matching product.
Imports Utility

Public Class frmPhysicalAuditSearch
    Implements IGeneral

    ''' <summary>
    ''' Filled in Load from GetFormSecurityControls before ApplySecurity reads it. ApplySecurity
    ''' treats a missing key as "no permission", and it would fail if this were still Nothing.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
#Region "Constructor, Dispose"

#End Region

#Region "Control Generated Code"

#End Region

#Region "Column Positions"

    ''' <summary>
    ''' Ordinal positions of the results grid columns, which RetrieveStructure builds in the order
    ''' of the DataTable returned by DisplaySearch. Most of the code uses the literal numbers, such
    ''' as 5 for SystemQuantity, 2 to 4 for the product detail columns, 14 for ChargeTo and 17 for
    ''' Status. Reordering the query's columns therefore breaks every index below.
    ''' </summary>
    Public Enum EnumGridSearchResults
        CheckDate
        Product
        ProductName
        Size
        Color
        SystemQuantity
        SystemRetailValue
        SystemCValue
        PhysicalQuantity
        PhysicalRetailValue
        PhysicalCValue
        Difference
        DifferenceRetailValue
        DifferenceCValue
        ChargeTo
        Comments
        Display
        Status
    End Enum

    ''' <summary>
    ''' Positions in the criteria grid: cell 0 holds the check ID cast to Integer for DisplaySearch,
    ''' 1 the date and 2 the status used in the grid title.
    ''' </summary>
    Public Enum EnumGridFillCriteria
        PCheckID
        CheckDate
        Status
    End Enum

#End Region

#Region "Variable Declarations"

    Private mobjModel As Model.PhysicalInventoryChecks
    Private blnImplementPhysicalAudit As Boolean = False
#End Region

#Region "Functions"

#End Region

#Region "IGeneral Implementation"
    ''' <summary>
    ''' Only the two exact condition strings do anything; any other value leaves the grids
    ''' untouched. Every caller runs this right after RetrieveStructure, which builds new columns
    ''' from the data source, so formats, totals and visibility are applied to the fresh columns.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        If Condition = "Search Criteria" Then
            ' Hides the check ID column; the ID is still read from cell 0 when a row is selected.
            grdSearchCriteria.RootTable.Columns(0).FormatString = ""
            grdSearchCriteria.RootTable.Columns(0).Visible = False

            ApplyGridCaptions(Me.Name, "grdSearchCriteria", grdSearchCriteria, "")

        ElseIf Condition = "Search Results" Then

            ' Hides the date and Display columns and shows Status in the results grid.
            grdAllRecords.RootTable.Columns(0).FormatString = ""
            grdAllRecords.RootTable.Columns(0).Visible = False

            grdAllRecords.RootTable.Columns(17).FormatString = ""
            grdAllRecords.RootTable.Columns(17).Visible = True

            grdAllRecords.RootTable.Columns(16).FormatString = ""
            grdAllRecords.RootTable.Columns(16).Visible = False

            ' Builds the number format from the rounding setting. With gintQtyRound = 2 the format
            ' is "###,###,##0.00", so 1234.5 shows as "1,234.50"; with 0 it is "###,###,##0" and
            ' no decimals are shown. The quantity columns 5, 8 and 11 use gintQtyRound, and the
            ' value columns use gintAmountRound.
            grdAllRecords.RootTable.Columns(5).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            ' TotalFormatString formats the summed value in the grid's total row the same way as
            ' the cells.
            grdAllRecords.RootTable.Columns(5).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(6).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(6).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))

            grdAllRecords.RootTable.Columns(7).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(7).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))

            grdAllRecords.RootTable.Columns(8).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(8).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(9).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(9).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))

            grdAllRecords.RootTable.Columns(10).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(10).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))

            grdAllRecords.RootTable.Columns(11).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(11).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(12).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(12).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))

            grdAllRecords.RootTable.Columns(13).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(13).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))

            ' Right-aligns the headers and cells of the nine numeric columns, 5 through 13.
            grdAllRecords.RootTable.Columns(5).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(6).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(7).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(8).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(9).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(10).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(11).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(12).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(13).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far

            grdAllRecords.RootTable.Columns(5).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(6).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(7).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(8).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(9).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(10).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(11).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(12).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(13).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far

            ' Sums the nine numeric columns for the totals line. Both SelectionChanged handlers
            ' check for that total row and step off it.
            grdAllRecords.RootTable.Columns(5).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(6).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(7).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(8).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(9).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(10).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(11).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(12).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(13).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            ' Administrators see the system quantity column only when isShowSystemInv is true;
            ' every other group always sees it. CBool throws if the setting is not convertible,
            ' and the caller's Catch then shows the error.
            If gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Administrator Then
                If CBool(GetSystemConfigurationValue("isShowSystemInv")) Then
                    grdAllRecords.RootTable.Columns(5).Visible = True
                Else
                    grdAllRecords.RootTable.Columns(5).Visible = False

                End If
            Else
                grdAllRecords.RootTable.Columns(5).Visible = True
            End If

            'Hide the charge to column
            grdAllRecords.RootTable.Columns(14).Visible = False
            ' With product_code_only set, Size and Color stay hidden. chkShowDetail_CheckedChanged
            ' checks the same setting, so it does not show them again.
            If CBool(GetSystemConfigurationValue("product_code_only")) Then
                grdAllRecords.RootTable.Columns(3).Visible = False
                grdAllRecords.RootTable.Columns(4).Visible = False
            End If
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")


            ' Hides the three cost-value columns, 7, 10 and 13, for non-cost users. Load also
            ' hides and unchecks optCost and optBoth for them, so no value view in optNone_Click
            ' can show these columns again.
            If Not gObjUserInfo.IsCostUser Then
                grdAllRecords.RootTable.Columns(7).Visible = False
                grdAllRecords.RootTable.Columns(10).Visible = False
                grdAllRecords.RootTable.Columns(13).Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ignores Mode. It always disables the editing buttons and the navigation buttons, and it
    ''' enables export and print only when the security list holds their names.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False

            SetNavigationButtons(EnumDataMode.Update)
            grdAllRecords.Enabled = True

            ' NameValueCollection returns Nothing for an absent key, so a button stays enabled
            ' only when its name is in the list.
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

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function

    ''' <summary>
    ''' The item order is relied on by index in cboFilter_SelectedIndexChanged: 0 means no filter, 1
    ''' removes rows where both quantities are zero, and 2 keeps only rows with a difference.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        cboFilter.Items.Add(gstrComboZeroIndexString)
        cboFilter.Items.Add("Delete Empty Rows")
        cboFilter.Items.Add("Show Difference Only")
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
    End Sub

    ''' <summary>
    ''' Errors are shown to the user here instead of being thrown to Load.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            Dim dt As New DataTable

            dt = New DAL.PhysicalAuditSearchDAL().FillSearchCriteria(gObjUserInfo.ShopInfo.ShopID)

            grdSearchCriteria.DataSource = dt
            grdSearchCriteria.RetrieveStructure()

            ' Called directly because the SelectionChanged handler is attached in Load only after
            ' this method returns. Without this call the results grid would start empty.
            grdSearchCriteria_SelectionChanged(grdSearchCriteria, Nothing)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    ''' <summary>
    ''' Setting Checked raises CheckedChanged only when the value actually changes, which is why
    ''' Load also calls the handler explicitly.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        chkShowDetail.Checked = CBool(GetSystemConfigurationValue("Product_Detail"))
    End Sub

    ''' <summary>
    ''' View_NoRecord and Update disable all four navigation buttons, View enables them, and any
    ''' other mode leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.View_NoRecord Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            ElseIf Mode = EnumDataMode.View Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True

            ElseIf Mode = EnumDataMode.Update Then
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

#Region "Control Events"

    Private Sub frmPhysicalAuditSearch_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    ''' <summary>
    ''' The order matters: the security list must exist before ApplySecurity, and the criteria grid
    ''' must have columns from GetAllRecords before ApplyGridSettings("Search Criteria") formats
    ''' them.
    ''' </summary>
    Private Sub frmPhysicalAuditSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Lets the form's KeyDown handler see the Ctrl shortcuts before the focused control
            ' does.
            Me.KeyPreview = True
            mobjControlList = GetFormSecurityControls(EnumProjectForms.PhysicalAIduitSearch.ToString)
            'Now get the data from database and fill into Grid
            GetAllRecords()

            ReSetControls()
            FillCombos()

            ApplyGridSettings("Search Criteria")
            SetConfigurationBaseSetting()
            ' Runs the detail handler even when the configured value left the checkbox unchanged
            ' and so raised no event.
            chkShowDetail_CheckedChanged(chkShowDetail, Nothing)
            ' Index 0 is the "no filter" entry, so the combo handler exits without touching the
            ' results.
            cboFilter.SelectedIndex = 0
            ' Attached only now, so filling the grids during startup does not raise these
            ' handlers.
            AddHandler grdSearchCriteria.SelectionChanged, AddressOf grdSearchCriteria_SelectionChanged
            AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
            ApplySecurity(EnumDataMode.Update)
            UiCtrlProductCode1.txtProductCode.Mask = GetProductCodeMask(False)
            ' For non-cost users only the None and Retail value views remain selectable.
            If Not gObjUserInfo.IsCostUser Then
                optCost.Visible = False
                optCost.Checked = False
                optBoth.Visible = False
                optBoth.Checked = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the results for the selected check. The item filter is "Physical Audit Items" or
    ''' "Other" from the radio buttons, or an empty string (all items) when neither is checked.
    ''' </summary>
    Private Sub grdSearchCriteria_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim strFilter As String = ""
        Try
            If grdSearchCriteria.RowCount = 0 Then
                ReSetControls()
                Exit Sub
            End If

            ' Moves the selection from the totals line back to the last data row instead of
            ' loading results for it.
            If grdSearchCriteria.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                grdSearchCriteria.Row = grdSearchCriteria.Row - 1
                Exit Sub
            End If
            If optPhysicalAuditItems.Checked = True Then
                strFilter = "Physical Audit Items"
            ElseIf optOther.Checked = True Then
                strFilter = "Other"
            End If
            Dim dt As New DataTable("SearchResults")

            dt.TableName = "SearchResults"
            Dim objModel As New Model.PhysicalInventoryChecks

            objModel.ShopID = gObjUserInfo.ShopInfo.ShopID

            ' CInt fails on an empty ID cell; the Catch below reports the error, and Finally
            ' restores the cursor.
            objModel.PCheckID = CInt(grdSearchCriteria.GetRow.Cells(0).Value)
            Cursor = Cursors.WaitCursor
            dt = New DAL.PhysicalAuditSearchDAL().DisplaySearch(objModel, strFilter)
            grdAllRecords.DataSource = dt
            grdAllRecords.RetrieveStructure()

            ApplyGridSettings("Search Results")

            objModel = Nothing

            ' The title is the check date, formatted as day/abbreviated month/four-digit year,
            ' then " - " and the status from cell 2.
            UiCtrlGridBar1.txtGridTitle.Text = Format(grdSearchCriteria.GetValue(1), "dd/MMM/yyyy") & " - " & grdSearchCriteria.GetValue(2).ToString()
            ' Setting Checked does not raise Click, so the handler is called directly to apply the
            ' None value view to the new columns.
            optNone.Checked = True
            optNone_Click(optNone, Nothing)
            ' Re-applies the product detail columns, because the rebuilt grid has fresh column
            ' visibility.
            chkShowDetail_CheckedChanged(chkShowDetail, Nothing)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Also runs on the early Exit Sub paths, so the cursor is always reset.
            Cursor = Cursors.Arrow
        End Try

    End Sub

    ''' <summary>
    ''' Only keeps the selection off the totals line that the Sum aggregates produce.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If grdAllRecords.RowCount = 0 Then
                ReSetControls()
                Exit Sub
            End If

            If grdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                grdAllRecords.Row = grdAllRecords.Row - 1
                Exit Sub
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' One handler for six buttons, chosen by the sender's Name; Cancel does nothing.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnUpdate.Click, btnNew.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Try
            Dim btn As Button
            btn = CType(sender, Button)
            Select Case btn.Name
                Case btnNew.Name
                    ReSetControls()
                Case btnSave.Name
                    Save()
                Case btnUpdate.Name
                    Update()
                Case btnDelete.Name
                    Delete()
                Case btnCancel.Name
                Case btnExit.Name
                    Me.Close()
            End Select
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            mobjModel = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' In VB "=" binds tighter than "And", so each test reads as Ctrl held and the given key. Each
    ''' shortcut acts only when its button is enabled. Because ApplySecurity disables New, Save,
    ''' Update and Delete, those shortcuts do nothing unless something enables the buttons again.
    ''' Ctrl+E is accepted but does nothing.
    ''' </summary>
    Private Sub frmPhysicalAuditSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled Then
                    Save()
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled Then
                    Update()
                End If
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled Then
                    Delete()
                End If
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled Then
                    ReSetControls()
                End If
            ElseIf e.Control And e.KeyCode = Keys.E Then

            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Handles two groups of radio buttons. None, Retail, Cost and Both only switch the value
    ''' columns 6, 7, 9, 10, 12 and 13. Physical Audit Items, Other and All reload the data, then
    ''' call this method again with whichever value view is checked, so that view survives the
    ''' rebuild.
    ''' </summary>
    Private Sub optNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNone.Click, optAll.Click, optCost.Click, optOther.Click, optBoth.Click, optPhysicalAuditItems.Click, optRetail.Click
        Try
            Dim optbutton As RadioButton
            optbutton = CType(sender, RadioButton)

            Select Case optbutton.Name
                Case "optNone"
                    ' With no records the method returns early, so the detail checkbox sync at the
                    ' end is skipped too.
                    If grdAllRecords.RecordCount = 0 Then Exit Sub
                    grdAllRecords.RootTable.Columns(6).Visible = False
                    grdAllRecords.RootTable.Columns(7).Visible = False
                    grdAllRecords.RootTable.Columns(9).Visible = False
                    grdAllRecords.RootTable.Columns(10).Visible = False
                    grdAllRecords.RootTable.Columns(12).Visible = False
                    grdAllRecords.RootTable.Columns(13).Visible = False

                ' For example, Retail shows the retail value of the system, physical and
                ' difference amounts (6, 9, 12) and hides the matching cost columns (7, 10, 13).
                Case "optRetail"
                    If grdAllRecords.RecordCount = 0 Then Exit Sub
                    grdAllRecords.RootTable.Columns(12).Visible = True
                    grdAllRecords.RootTable.Columns(9).Visible = True
                    grdAllRecords.RootTable.Columns(6).Visible = True
                    grdAllRecords.RootTable.Columns(10).Visible = False
                    grdAllRecords.RootTable.Columns(13).Visible = False
                    grdAllRecords.RootTable.Columns(7).Visible = False

                Case "optCost"
                    If grdAllRecords.RecordCount = 0 Then Exit Sub
                    grdAllRecords.RootTable.Columns(12).Visible = False
                    grdAllRecords.RootTable.Columns(9).Visible = False
                    grdAllRecords.RootTable.Columns(6).Visible = False
                    grdAllRecords.RootTable.Columns(10).Visible = True
                    grdAllRecords.RootTable.Columns(13).Visible = True
                    grdAllRecords.RootTable.Columns(7).Visible = True
                Case "optBoth"
                    If grdAllRecords.RecordCount = 0 Then Exit Sub
                    grdAllRecords.RootTable.Columns(12).Visible = True
                    grdAllRecords.RootTable.Columns(9).Visible = True
                    grdAllRecords.RootTable.Columns(6).Visible = True
                    grdAllRecords.RootTable.Columns(10).Visible = True
                    grdAllRecords.RootTable.Columns(13).Visible = True
                    grdAllRecords.RootTable.Columns(7).Visible = True
                ' If the criteria grid is empty, PCheckID keeps the model's default value.
                Case "optPhysicalAuditItems"
                    Dim objModel As New Model.PhysicalInventoryChecks
                    objModel.ShopID = gObjUserInfo.ShopInfo.ShopID
                    If grdSearchCriteria.RowCount > 0 Then
                        objModel.PCheckID = CInt(grdSearchCriteria.GetRow.Cells(0).Value)
                    End If
                    Dim dt As New DataTable
                    dt = New DAL.PhysicalAuditSearchDAL().DisplaySearch(objModel, "Physical Audit Items")
                    grdAllRecords.DataSource = dt
                    grdAllRecords.RetrieveStructure()
                    ApplyGridSettings("Search Results")
                    objModel = Nothing
                    ' Each check is separate, unlike the ElseIf chains below. Control then falls
                    ' through to the detail sync at the end of the method.
                    If optNone.Checked Then
                        optNone_Click(optNone, Nothing)
                    End If

                    If optRetail.Checked Then
                        optNone_Click(optRetail, Nothing)
                    End If

                    If optCost.Checked Then
                        optNone_Click(optCost, Nothing)

                    End If
                    If optBoth.Checked Then
                        optNone_Click(optBoth, Nothing)

                    End If
                ' Syncs the detail columns before the value view. The Exit Sub after a value view
                ' skips the final sync, which the nested call has already run.
                Case "optOther"
                    Dim objModel As New Model.PhysicalInventoryChecks
                    objModel.ShopID = gObjUserInfo.ShopInfo.ShopID
                    If grdSearchCriteria.RowCount > 0 Then
                        objModel.PCheckID = CInt(grdSearchCriteria.GetRow.Cells(0).Value)
                    End If
                    Dim dt As New DataTable
                    dt = New DAL.PhysicalAuditSearchDAL().DisplaySearch(objModel, "Other")
                    grdAllRecords.DataSource = dt
                    grdAllRecords.RetrieveStructure()
                    ApplyGridSettings("Search Results")
                    objModel = Nothing
                    chkShowDetail_CheckedChanged(chkShowDetail, Nothing)
                    If optNone.Checked Then
                        optNone_Click(optNone, Nothing)
                        Exit Sub
                    ElseIf optRetail.Checked Then
                        optNone_Click(optRetail, Nothing)
                        Exit Sub
                    ElseIf optCost.Checked Then
                        optNone_Click(optCost, Nothing)
                        Exit Sub
                    ElseIf optBoth.Checked Then
                        optNone_Click(optBoth, Nothing)
                        Exit Sub
                    End If
                ' An empty filter string asks DisplaySearch for all items, as
                ' grdSearchCriteria_SelectionChanged does when neither item filter is checked.
                Case "optAll"
                    Dim objModel As New Model.PhysicalInventoryChecks
                    objModel.ShopID = gObjUserInfo.ShopInfo.ShopID
                    If grdSearchCriteria.RowCount > 0 Then
                        objModel.PCheckID = CInt(grdSearchCriteria.GetRow.Cells(0).Value)
                    End If
                    Dim dt As New DataTable
                    dt = New DAL.PhysicalAuditSearchDAL().DisplaySearch(objModel, "")
                    grdAllRecords.DataSource = dt
                    grdAllRecords.RetrieveStructure()
                    ApplyGridSettings("Search Results")
                    objModel = Nothing
                    If optNone.Checked Then
                        optNone_Click(optNone, Nothing)
                        Exit Sub
                    ElseIf optRetail.Checked Then
                        optNone_Click(optRetail, Nothing)
                        Exit Sub
                    ElseIf optCost.Checked Then
                        optNone_Click(optCost, Nothing)
                        Exit Sub
                    ElseIf optBoth.Checked Then
                        optNone_Click(optBoth, Nothing)
                        Exit Sub
                    End If

            End Select
            ' Keeps the product detail columns matching the checkbox after any value view change.
            chkShowDetail_CheckedChanged(chkShowDetail, Nothing)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Toggles the product name column and, unless product_code_only is set, Size and Color. When
    ''' that setting is on, they stay hidden as ApplyGridSettings left them.
    ''' </summary>
    Private Sub chkShowDetail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowDetail.CheckedChanged
        Try
            If grdAllRecords.RecordCount = 0 Then Exit Sub
            grdAllRecords.RootTable.Columns(2).Visible = chkShowDetail.Checked
            If Not CBool(GetSystemConfigurationValue("product_code_only")) Then

                grdAllRecords.RootTable.Columns(3).Visible = chkShowDetail.Checked
                grdAllRecords.RootTable.Columns(4).Visible = chkShowDetail.Checked
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Filters a copy of the loaded rows and binds the result as a DataView. For a DataView source,
    ''' .Table is the full underlying table, so switching from filter 1 to filter 2 starts again
    ''' from all rows, not from the rows already filtered. Picking index 0 leaves the current view
    ''' in place.
    ''' </summary>
    Private Sub cboFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFilter.SelectedIndexChanged
        If grdAllRecords.RecordCount = 0 Then Exit Sub
        If cboFilter.SelectedIndex = 0 Then Exit Sub
        Dim dtSearchResults As New DataTable("SearchResults")
        If grdAllRecords.DataSource.GetType.Name = "DataTable" Then
            dtSearchResults = CType(grdAllRecords.DataSource, DataTable).Copy()
            dtSearchResults.TableName = "SearchResults"
        ElseIf grdAllRecords.DataSource.GetType.Name = "DataView" Then
            dtSearchResults = CType(grdAllRecords.DataSource, DataView).Table.Copy()
            dtSearchResults.TableName = "SearchResults"
        End If
        Dim dv As DataView = Nothing
        If cboFilter.SelectedIndex = 1 Then
            ' The expressions use the DataTable's own column names. A row with System Qty 0 and
            ' Physical Qty 3 is kept by filter 1, and a row with Diff 0 is dropped by filter 2.
            dv = GetFilterDataFromDataTable(dtSearchResults, "[System Qty] <> 0 or [Physical Qty] <> 0", "")
        ElseIf cboFilter.SelectedIndex = 2 Then
            dv = GetFilterDataFromDataTable(dtSearchResults, "Diff <> 0", "")
        End If
        ' Rebinding rebuilds the columns, so the settings are re-applied and the value view
        ' returns to None. That handler also re-syncs the detail columns.
        grdAllRecords.DataSource = dv
        grdAllRecords.Refetch()
        grdAllRecords.RetrieveStructure()
        ApplyGridSettings("Search Results")
        optNone.Checked = True
        optNone_Click(optNone, Nothing)
    End Sub

    ''' <summary>
    ''' Scans every row for the first one whose Product cell equals the entered code and selects it.
    ''' When no row matches, the "not found" message is shown.
    ''' </summary>
    Private Sub UiCtrlProductCode1_GetProduct(ByVal sender As Zenbevel.uiCtrlProductCode) Handles UiCtrlProductCode1.GetProduct
        Try

            Dim grdRow As Janus.Windows.GridEX.GridEXRow

            For Each grdRow In grdAllRecords.GetRows
                If grdRow.Cells(EnumGridSearchResults.Product).Value = UiCtrlProductCode1.ProductCode Then
                    grdAllRecords.Row = grdRow.RowIndex
                    Exit Sub
                End If
            Next
            ShowValidationMessage(GetMessageString("gMsgProductNotFound"))

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
