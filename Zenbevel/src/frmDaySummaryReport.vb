' Builds a day summary report for the current user's shop over a chosen date range and shows it in
' a grid. When Generate Report is clicked, the data-access class fills a DataTable and the grid
' builds its columns from it. The grid settings are applied only after that, because they format
' and hide columns by position and those columns do not exist until the structure has been built.
' Quantity and amount columns come in pairs; the radio options and the detail checkbox switch
' groups of them between visible and hidden on the grid that was already built. The form-security
' list loaded at startup decides whether Update and Delete can be enabled in Edit mode.
Imports System.Collections.Specialized
Imports System.Data.SqlClient
Imports Utility
Imports Utility.ModuleUtils
Imports DAL
Imports Model
Imports Zenbevel.Utility.Utility

Public Class frmDaySummaryReport
    Implements IGeneral
    ''' <summary>
    ''' Names of the controls this user may use on this form, loaded once in the Load handler.
    ''' ApplySecurity in Edit mode enables Update or Delete only when that button's name is present
    ''' here, so it depends on Load having run first.
    ''' </summary>
    Dim mobjControlList As NameValueCollection
    ''' <summary>
    ''' Positions of the report columns as the data layer returns them. Only the detail-checkbox
    ''' guard reads this enum; everything else indexes columns by literal numbers that must match
    ''' these positions, so a change in column order has to be made in both places.
    ''' </summary>
    Enum EnumGridDaySummaryReport
        ProductItemId = 0
        ProductNumber = 1
        ProductCode = 2
        ProductName = 3
        Size = 4
        Colour = 5
        Quantity = 6
        Amount = 7
        ProductPrice = 8
        StockInQty = 9
        StockInAmt = 10
        StockOutQty = 11
        StockOutAmt = 12
        SaleQty = 13
        SaleAmt = 14
        ReturnQty = 15
        ReturnAmt = 16
        Discount = 17
        ProductionInQty = 18
        ProductionInAmt = 19
        ProductionOutQty = 20
        ProductionOutAmt = 21
        NetSalesQty = 22
        NetSalesAmt = 23
    End Enum

#Region "Grid Settings"

    ''' <summary>
    ''' Runs after GetAllRecords has rebuilt the grid's structure. Otherwise the column indexes
    ''' below would refer to columns that are missing or stale.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplyGridSettings
        Try
            ''First Hide the columns have objects
            grdAllRecords.RootTable.Columns(0).FormatString = ""
            grdAllRecords.RootTable.Columns(0).Visible = False
            grdAllRecords.RootTable.Columns(1).FormatString = ""
            grdAllRecords.RootTable.Columns(1).Visible = False

            ''Now apply the settings like visibility, formating.
            grdAllRecords.RootTable.Columns(6).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(6).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(7).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(7).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            ' Product price (column 8) gets a format but is then hidden. It has no total format,
            ' because summing unit prices has no meaning.
            grdAllRecords.RootTable.Columns(8).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(8).Visible = False
            grdAllRecords.RootTable.Columns(9).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(9).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(10).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(10).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(11).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(11).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(12).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(12).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(13).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(13).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(14).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(14).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(15).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(15).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(16).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(16).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            ' Discount (column 17) is an amount with no quantity partner, so the radio options
            ' never hide it.
            grdAllRecords.RootTable.Columns(17).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(17).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(18).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(18).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(19).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(19).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(20).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(20).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(21).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(21).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(22).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(22).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(23).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))
            grdAllRecords.RootTable.Columns(23).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." + New String("0", gintAmountRound))

            ' Captions are looked up by form name and grid name and applied after the formatting,
            ' onto the freshly built columns.
            ApplyGridCaptions(Me.Name, "grdAllRecords", Me.grdAllRecords)
            ' The rebuilt columns do not carry the earlier visibility choices, so the detail
            ' checkbox's current state is applied again by calling its handler directly.
            chkShowDetail_CheckedChanged(chkShowDetail, Nothing)
            ' Each new report starts in quantity-only view, whatever option was chosen before.
            ' Setting Checked in code does not raise the Click event, so the handler is called
            ' explicitly to hide the amount columns.
            optOnlyQty.Checked = True
            optOnlyAmt_Click(optOnlyQty, Nothing)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region "Applying Security"

    ''' <summary>
    ''' Enables the record buttons for the given mode and exits at the first branch that matches.
    ''' Modes are compared by their names, which gives the same result as comparing the values.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplySecurity
        Try
            If Mode.ToString = EnumDataMode.View.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                ' View mode also disables navigation, but the grid stays enabled so the report can
                ' still be scrolled and read.
                SetNavigationButtons(EnumDataMode.View)
                grdAllRecords.Enabled = True
                Exit Sub
            End If
            ' List is the mode this report form actually uses, set at Load. In it every record
            ' button is disabled, so the matching keyboard shortcuts do nothing.
            If Mode.ToString = EnumDataMode.List.ToString Then

                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode, "")

                Exit Sub
            End If
            If Mode.ToString = EnumDataMode.Edit.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                ' In Edit mode the permission list controls only Update and Delete. New is always
                ' enabled and Save is always disabled.
                If mobjControlList.Item("btnUpdate") Is Nothing Then
                    btnUpdate.Enabled = False
                Else
                    btnUpdate.Enabled = True
                End If
                If mobjControlList.Item("btnDelete") Is Nothing Then
                    btnDelete.Enabled = False
                Else
                    btnDelete.Enabled = True
                End If
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
                Exit Sub
            End If

            If Mode.ToString = EnumDataMode.AddNew.ToString Then

                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                ' SetNavigationButtons has no branch for AddNew, so the navigation buttons keep
                ' whatever state they had before.
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True

            End If
        Catch ex As Exception
            ' Errors are passed on to the caller. The Load handler catches them and shows them as
            ' a message.
            Throw ex
        End Try
    End Sub

#End Region

#Region "Methods"

#Region "CRUD Operations"

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Delete

    End Function

#Region "Save"

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Save

    End Function

#End Region

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Update

    End Function

#End Region

#Region "Fill Methods"

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillCombos

    End Sub
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillModel

    End Sub
    ''' <summary>
    ''' Asks the data layer for the summary rows of the logged-in user's shop between the two picker
    ''' dates. RetrieveStructure then regenerates the grid's columns from the table. If the call
    ''' fails, a message is shown and the grid keeps its previous data.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.IGeneral.GetAllRecords
        Try
            Dim dtData As New DataTable
            dtData = New DaySummaryReportDAL().DisplaySearch(gObjUserInfo.ShopInfo.ShopID, dtFromDate.Value, dtToDate.Value)
            grdAllRecords.DataSource = dtData
            grdAllRecords.RetrieveStructure()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region "Validation"

    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.IsValidate

    End Function

#End Region

#Region "Others"

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ReSetControls
        ' Both pickers default to the database server's date and time rather than the local clock,
        ' so a report generated straight away covers the server's current day.
        dtFromDate.Value = CBOCollectionDAL.GetServerDateTime
        dtToDate.Value = CBOCollectionDAL.GetServerDateTime
    End Sub

    Public Sub SetButtonImages() Implements Utility.IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements Utility.IGeneral.SetConfigurationBaseSetting
        ' The configuration value is converted implicitly to Boolean. At load the grid has no
        ' columns yet, so the CheckedChanged this may raise exits at its guard.
        chkShowDetail.Checked = GetSystemConfigurationValue("Product_Detail")
    End Sub

    ''' <summary>
    ''' Handles only List, Edit and View. Any other mode leaves the four navigation buttons as they
    ''' are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.List Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
                Exit Sub
            End If

            If Mode = EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
                Exit Sub
            End If

            If Mode = EnumDataMode.View Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
                Exit Sub
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#End Region

#Region "Events"

    Private Sub frmDaySummaryReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    Private Sub frmDaySummaryReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Key preview lets the form's KeyDown handler see Ctrl shortcuts even when a child
            ' control has focus.
            Me.KeyPreview = True
            ''Get the form security to apply at run time
            mobjControlList = GetFormSecurityControls(EnumProjectForms.DayPlayerReport.ToString)
            ' The list box shows only the logged-in shop's name, which matches the shop id passed
            ' to the data layer when the report is generated.
            lstBoxShops.Items.Insert(0, gObjUserInfo.ShopInfo.ShopName)
            ReSetControls()
            FillCombos()
            SetConfigurationBaseSetting()
            ' This only preselects the quantity option. The grid is still empty at this point, so
            ' no columns are toggled until a report is generated.
            optOnlyQty.Checked = True
            ApplySecurity(EnumDataMode.List)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmDaySummaryReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' In VB the = comparison binds tighter than And, so each test reads as Ctrl held And
            ' the key matches. Each shortcut acts only when its button is enabled, so the security
            ' state set by ApplySecurity also governs the keyboard.
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then Save()
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then Update()
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then Delete()
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then ReSetControls()
            ElseIf e.Control And e.KeyCode = Keys.E Then
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all six toolbar buttons and chooses the action by comparing the sender's
    ''' name with each button's name.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnNew.Click, btnDelete.Click, _
    btnUpdate.Click, btnCancel.Click, btnExit.Click
        Dim objButton As Button
        Try
            objButton = CType(sender, Button)

            If objButton.Name = btnNew.Name Then
                ReSetControls()
            ElseIf objButton.Name = btnSave.Name Then
                Save()
            ElseIf objButton.Name = btnUpdate.Name Then
                Update()
            ElseIf objButton.Name = btnDelete.Name Then
                Delete()
            ElseIf objButton.Name = btnCancel.Name Then
            ElseIf objButton.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
        End Try
    End Sub

#Region "Grid Search"

    ''' <summary>
    ''' Fetch first, then format. ApplyGridSettings relies on the columns that GetAllRecords
    ''' creates.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        GetAllRecords()
        ApplyGridSettings()
    End Sub

#End Region

    ''' <summary>
    ''' Shared by the three view options; the sender's name decides which group of columns is shown.
    ''' The Quantity and Amount totals (columns 6 and 7) and Discount (17) are never touched, so
    ''' they always stay visible.
    ''' </summary>
    Private Sub optOnlyAmt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optOnlyQty.Click, optOnlyAmt.Click, optBoth.Click

        ' With no rows the toggling is skipped, so an empty report keeps the visibility set by
        ' ApplyGridSettings.
        If grdAllRecords.RecordCount = 0 Then Exit Sub

        Dim oBtn As RadioButton
        oBtn = CType(sender, RadioButton)

        ' Amount-only view hides the quantity half of each pair (9, 11, 13, 15, 18, 20, 22) and
        ' shows the amount half (10, 12, 14, 16, 19, 21, 23).
        If oBtn.Name = "optOnlyAmt" Then
            grdAllRecords.RootTable.Columns(9).Visible = False
            grdAllRecords.RootTable.Columns(11).Visible = False
            grdAllRecords.RootTable.Columns(13).Visible = False
            grdAllRecords.RootTable.Columns(15).Visible = False
            grdAllRecords.RootTable.Columns(18).Visible = False
            grdAllRecords.RootTable.Columns(20).Visible = False
            grdAllRecords.RootTable.Columns(22).Visible = False
            grdAllRecords.RootTable.Columns(10).Visible = True
            grdAllRecords.RootTable.Columns(12).Visible = True
            grdAllRecords.RootTable.Columns(14).Visible = True
            grdAllRecords.RootTable.Columns(16).Visible = True
            grdAllRecords.RootTable.Columns(19).Visible = True
            grdAllRecords.RootTable.Columns(21).Visible = True
            grdAllRecords.RootTable.Columns(23).Visible = True
        ElseIf oBtn.Name = "optOnlyQty" Then
            grdAllRecords.RootTable.Columns(9).Visible = True
            grdAllRecords.RootTable.Columns(11).Visible = True
            grdAllRecords.RootTable.Columns(13).Visible = True
            grdAllRecords.RootTable.Columns(15).Visible = True
            grdAllRecords.RootTable.Columns(18).Visible = True
            grdAllRecords.RootTable.Columns(20).Visible = True
            grdAllRecords.RootTable.Columns(22).Visible = True
            grdAllRecords.RootTable.Columns(10).Visible = False
            grdAllRecords.RootTable.Columns(12).Visible = False
            grdAllRecords.RootTable.Columns(14).Visible = False
            grdAllRecords.RootTable.Columns(16).Visible = False
            grdAllRecords.RootTable.Columns(19).Visible = False
            grdAllRecords.RootTable.Columns(21).Visible = False
            grdAllRecords.RootTable.Columns(23).Visible = False
        ElseIf oBtn.Name = "optBoth" Then
            grdAllRecords.RootTable.Columns(9).Visible = True
            grdAllRecords.RootTable.Columns(11).Visible = True
            grdAllRecords.RootTable.Columns(13).Visible = True
            grdAllRecords.RootTable.Columns(15).Visible = True
            grdAllRecords.RootTable.Columns(18).Visible = True
            grdAllRecords.RootTable.Columns(20).Visible = True
            grdAllRecords.RootTable.Columns(22).Visible = True
            grdAllRecords.RootTable.Columns(10).Visible = True
            grdAllRecords.RootTable.Columns(12).Visible = True
            grdAllRecords.RootTable.Columns(14).Visible = True
            grdAllRecords.RootTable.Columns(16).Visible = True
            grdAllRecords.RootTable.Columns(19).Visible = True
            grdAllRecords.RootTable.Columns(21).Visible = True
            grdAllRecords.RootTable.Columns(23).Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Before a report is generated the grid has no columns, so nothing is toggled. Columns 3 to 5
    ''' are Product Name, Size and Colour.
    ''' </summary>
    Private Sub chkShowDetail_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowDetail.CheckedChanged
        ' The count must exceed the Colour position (5), because column 5 is the highest index
        ' touched here. A grid with exactly five columns therefore exits, since index 5 would not
        ' exist.
        If grdAllRecords.RootTable Is Nothing OrElse grdAllRecords.RootTable.Columns.Count <= EnumGridDaySummaryReport.Colour Then Exit Sub
        If chkShowDetail.Checked Then
            grdAllRecords.RootTable.Columns(3).Visible = True
            grdAllRecords.RootTable.Columns(4).Visible = True
            grdAllRecords.RootTable.Columns(5).Visible = True
        Else
            grdAllRecords.RootTable.Columns(3).Visible = False
            grdAllRecords.RootTable.Columns(4).Visible = False
            grdAllRecords.RootTable.Columns(5).Visible = False
        End If
    End Sub

#End Region
End Class
