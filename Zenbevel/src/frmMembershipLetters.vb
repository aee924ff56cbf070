' Lets the user pick members by city, area, shop and membership status, tick them in a grid, and
' print letters, mailing labels or discount coupons for the ticked members. Each list or status
' change stores the selected IDs in the form's string fields and calls FilterGrid, which reloads
' the grid from CustomerDAL.GetLetterPrintingdata. To print, the code writes the ticked member
' numbers into tblTempSelection and derives a customer-type flag from the selected cities and
' shops. It then puts the report path and parameters into the shared gObjMyAppHashTable under the
' CrystalReport key before opening rptViewer. The IGeneral save, update and delete members are
' empty, so the data buttons stay disabled and only printing, navigation and exit do work. Helper
' methods rethrow their exceptions, and the event handlers catch them and show a message.
Imports System.Data
Imports System.Collections.Specialized
Imports Utility
Public Class frmMembershipLetters
    Implements IGeneral
    ''' <summary>
    ''' Chooses which report PrintReport and FunAddReportPramaters build; callers pass it as a plain
    ''' Integer.
    ''' </summary>
    Private Enum EnumReportToPrint
        SimpleReport = 0
        DiscCoupansReport = 1
    End Enum
    ''' <summary>
    ''' Cell positions within a grid row. PrintReport reads MemberNoString through this enum, and
    ''' ApplyGridSettings uses the same positions as literal numbers, so the column order returned
    ''' by the grid query must match.
    ''' </summary>
    Private Enum EnumGrdMembersLetters
        Selected = 0
        MemberId
        MemberNo
        MemberNoString
        MemberName
        CustomerAddress
        CityArea
        City
    End Enum
#Region " Windows Form Designer generated code "
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        btnPrint.ImageList = gobjMyImageListForOperationBar
        btnPrint.ImageKey = "Print"
        btnCoupansPrint.ImageList = gobjMyImageListForOperationBar
        btnCoupansPrint.ImageKey = "Print"
    End Sub
#End Region

#Region "Variables"
    ''' <summary>
    ''' Security entries for this form, keyed by control name; a missing key means the right is not
    ''' granted. Load fills it before ApplySecurity reads it.
    ''' </summary>
    Private mobjControlList As NameValueCollection
    Private mobjModel As Model.Customer
    Private intPKID As Integer
    ''' <summary>
    ''' Comma-separated ID lists taken from the list controls' IndexEventArgs.IDs. An empty string
    ''' means nothing is selected. They feed the grid query, the area filter and the report
    ''' parameters.
    ''' </summary>
    Private strListOfSelectedCities As String = String.Empty
    Private strListOfSelectedAreas As String = String.Empty
    Private strListOfSelectedShops As String = String.Empty
#End Region

#Region "User Defined Functions"
    ''' <summary>
    ''' Hides the two ID columns, sizes the others and makes column 0 a checkbox selector. It must
    ''' run after RetrieveStructure, because that call rebuilds the columns on every FilterGrid
    ''' load.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            grdAllRecords.RootTable.Columns(1).Visible = False
            grdAllRecords.RootTable.Columns(2).Visible = False
            grdAllRecords.RootTable.Columns(3).Width = 120
            grdAllRecords.RootTable.Columns(4).Width = 180
            grdAllRecords.RootTable.Columns(5).Width = 250
            grdAllRecords.RootTable.Columns(7).Width = 80
            grdAllRecords.RootTable.Columns(6).Width = 80
            grdAllRecords.RootTable.Columns(0).Width = 50

            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

            ' Only the selector column stays editable. Editing is turned on for the whole grid,
            ' then each visible data column is set to NoEdit, so users can tick rows but cannot
            ' change member data.
            grdAllRecords.RootTable.Columns(0).ActAsSelector = True
            grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
            grdAllRecords.RootTable.Columns(0).EditType = Janus.Windows.GridEX.EditType.CheckBox

            grdAllRecords.RootTable.Columns(4).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(3).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(5).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(6).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(7).EditType = Janus.Windows.GridEX.EditType.NoEdit


        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Turns off every data-changing button because this form only prints. It then sets the export
    ''' and print controls from mobjControlList, where a Nothing lookup means no right. Export is
    ''' only ever disabled here, not re-enabled.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
                btnPrint.Enabled = False
                btnCoupansPrint.Enabled = False
            Else
                UiCtrlGridBar1.btnPrint.Enabled = True
                btnPrint.Enabled = True
                btnCoupansPrint.Enabled = True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub
    Private Sub FillLists()
        Try
            Dim MyRow As DataRow = Nothing
            ' Binds a copy of the cached city table, so the list control does not work on the
            ' cached table's rows.
            Dim dtbListData As DataTable = CType(Utility.gObjMyAppHashTable(EnumHashTableKeyConstants.CityInfo.ToString), DataTable).Copy

            lstCities.ListItem.ValueMember = ("City ID")
            lstCities.ListItem.DisplayMember = ("City Name")
            lstCities.ListItem.DataSource = dtbListData

            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.ShowResetAllButton = True
            lstShopInfo.ConfigureControl()


        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
    End Function
    ''' <summary>
    ''' Restores the defaults: all statuses and letter output. Changing optAll can raise its
    ''' CheckedChanged handler and so reload the grid.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try

            optAll.Checked = True
            optLetter.Checked = True
            optAll.Focus()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub
    ''' <summary>
    ''' Only AtStart and AtMiddle change the buttons. Any other mode, such as Add passed by
    ''' SetNavigation, leaves them as they were.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.AtStart Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.AtMiddle Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function
    ''' <summary>
    ''' Navigation and the grid are enabled only when there is more than one record; with 0 or 1
    ''' record the grid is disabled.
    ''' </summary>
    Private Sub SetNavigation()
        Try
            If grdAllRecords.RecordCount > 1 Then
                SetNavigationButtons(EnumDataMode.AtMiddle)
                grdAllRecords.Enabled = True
            Else
                SetNavigationButtons(EnumDataMode.Add)
                grdAllRecords.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing unless the grid has rows. The temp table is emptied first, then one row is
    ''' inserted per ticked grid row, so the report sees only this print's selection. If no rows are
    ''' ticked, an error is shown after the table has already been cleared.
    ''' </summary>
    Private Sub PrintReport(ByVal ReportToPrint As Integer)
        Dim MyDalReport As New DALReports
        Try

            If grdAllRecords.RecordCount > 0 Then
                Dim strQuery As String = "Delete From tblTempSelection"
                MyDalReport.ExecuteQuery(strQuery)
                Dim strString As String = ""
                Dim dtbData As New DataTable
                dtbData = CType(grdAllRecords.DataSource, System.Data.DataTable)
                Dim lngTotalRecord As Integer = dtbData.Rows.Count

                Dim ArLst As ArrayList = New System.Collections.ArrayList
                Dim CheckCount As Integer = 0

                Dim intCustomerType As Integer

                For Each row As Janus.Windows.GridEX.GridEXRow In grdAllRecords.GetCheckedRows
                    CheckCount = CheckCount + 1

                    ' Single quotes are doubled, so a member number O'1 becomes 'O''1' in the SQL
                    ' literal. Appending "" turns a Nothing cell into an empty string.
                    strQuery = "Insert into tblTempSelection (SelectedNo) values('" & CStr(row.Cells(EnumGrdMembersLetters.MemberNoString).Value & "").Replace("'", "''") & "')"
                    MyDalReport.ExecuteQuery(strQuery)
                Next
                If CheckCount < 1 Then
                    ShowErrorMessage(GetMessageString("gMsgNoMemberSelected"))
                    Exit Sub
                End If

                ' The flag depends on which lists have selections. Cities "3,5" with no shops
                ' gives 0, shops "2" with no cities gives 1, both filled gives 3, and neither
                ' gives 2. A shop list of "0" counts as no shop selection.
                If ((Val(strListOfSelectedCities) <> 0) Or (strListOfSelectedCities <> "")) And (strListOfSelectedShops = "0" Or strListOfSelectedShops = "") Then
                    intCustomerType = 0
                ElseIf (strListOfSelectedShops <> "0" And strListOfSelectedShops <> "") And (strListOfSelectedCities = "0" Or strListOfSelectedCities = "") Then
                    intCustomerType = 1
                ElseIf (strListOfSelectedShops <> "0" And strListOfSelectedShops <> "") And (strListOfSelectedCities <> "0" Or strListOfSelectedCities <> "") Then
                    intCustomerType = 3
                Else
                    intCustomerType = 2
                End If
                ' Mailing labels never receive flag 3; a city-and-shop selection is sent to them
                ' as 2.
                If optMailingLabels.Checked AndAlso intCustomerType = 3 Then
                    intCustomerType = 2
                End If

                ' For the label report only, the label data is fetched first, so an empty or
                ' missing result shows a message instead of opening the viewer. Letters and
                ' coupons skip this check.
                If optMailingLabels.Checked = True AndAlso ReportToPrint = 0 Then
                    Dim dtbReportInfo As DataTable = New DAL.CustomerDAL().GetMememberMailinglbl(intCustomerType, strListOfSelectedCities, strListOfSelectedShops)
                    If dtbReportInfo IsNot Nothing Then
                        If dtbReportInfo.Rows.Count < 1 Then
                            ShowInformationMessage(GetMessageString("gstrMsgMemberMailingLbl"))
                            Exit Sub
                        End If
                    Else
                        ShowInformationMessage(GetMessageString("gstrMsgMemberMailingLbl"))
                        Exit Sub
                    End If
                End If
                ' Parameters go into gObjMyAppHashTable before rptViewer is constructed. The
                ' viewer is created with no arguments, so the shared table is the only data this
                ' code hands over to it.
                FunAddReportPramaters(intCustomerType, ReportToPrint)
                Dim objrptViewer As rptViewer = New Zenbevel.rptViewer()
                If ReportToPrint = EnumReportToPrint.SimpleReport Then
                    If optLetter.Checked Then
                        objrptViewer.Text = GetMessageString("gMsgMemLabelPrinting")
                    ElseIf optMailingLabels.Checked Then
                        objrptViewer.Text = GetMessageString("gMsgMemMailPrinting")
                    End If
                ElseIf ReportToPrint = EnumReportToPrint.DiscCoupansReport Then
                    objrptViewer.Text = GetMessageString("gMsgMemDiscCoupons")
                End If
                objrptViewer.Show()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Sub FunAddReportPramaters(ByVal intFlag As Integer, ByVal ReportToPrint As Integer)
        Try
            Dim htPram As New Hashtable

            If ReportToPrint = EnumReportToPrint.SimpleReport Then
                If optLetter.Checked Then
                    htPram.Add("ReportPath", "\Customer Reports\rptMemberLetters.rpt")
                    htPram.Add("@Flag", intFlag)
                    htPram.Add("@CityIds", strListOfSelectedCities)
                    htPram.Add("@ShopIds", strListOfSelectedShops)
                ElseIf optMailingLabels.Checked Then
                    htPram.Add("ReportPath", "\Customer Reports\rptMembershipMailingLabel.rpt")
                    htPram.Add("@Flag", intFlag)
                    htPram.Add("@CityIds", strListOfSelectedCities)
                    htPram.Add("@ShopIds", strListOfSelectedShops)
                End If
            ElseIf ReportToPrint = EnumReportToPrint.DiscCoupansReport Then
                htPram.Add("ReportPath", "\Customer Reports\rptMemberDiscountCoupons.rpt")
                htPram.Add("@Flag", intFlag)
                htPram.Add("@CityIds", strListOfSelectedCities)
                htPram.Add("@ShopIds", strListOfSelectedShops)
            End If

            ' Print and export rights are passed as the strings "True" or "False", using the same
            ' mobjControlList lookups as ApplySecurity.
            If mobjControlList("btnPrint") Is Nothing Then
                htPram.Add("PrintRights", "False")
            Else
                htPram.Add("PrintRights", "True")
            End If

            If mobjControlList("btnExport") Is Nothing Then
                htPram.Add("ExportRights", "False")
            Else
                htPram.Add("ExportRights", "True")
            End If

            ' Hashtable.Add throws when the key already exists, so the CrystalReport entry must be
            ' absent when printing starts. If the Add fails, the exception reaches the click
            ' handler's message box.
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.CrystalReport, htPram)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid for the current city, area and shop lists and status options; with optAll
    ''' checked, all three status flags are False. RetrieveStructure rebuilds the columns from the
    ''' new table, which is why ApplyGridSettings runs again after each load.
    ''' </summary>
    Private Sub FilterGrid()
        Dim strFilter As String = String.Empty
        Try

            Dim dtbData As DataTable = New DAL.CustomerDAL().GetLetterPrintingdata(strListOfSelectedCities, strListOfSelectedAreas, strListOfSelectedShops, IIf(optTerminated.Checked, True, False), IIf(optExpired.Checked, True, False), IIf(optActive.Checked, True, False))
            grdAllRecords.DataSource = dtbData
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
    Private Sub frmEmployeeType_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub
    ''' <summary>
    ''' Order matters here. The security list must be loaded before ApplySecurity indexes it, and
    ''' the city list is bound before ReSetControls may trigger the first grid load.
    ''' </summary>
    Private Sub frmCustomerReceipt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            mobjControlList = GetFormSecurityControls(Me.Name)
            SetButtonImages()
            FillLists()
            ApplySecurity(EnumDataMode.List) 'Apply Security
            ReSetControls()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all four navigation buttons and tells them apart by name. Previous stops
    ''' at row 0, and Last moves to RowCount - 1.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnLast.Click, btnPrevious.Click, btnNext.Click
        Try

            Dim btnNavigate As Button = CType(sender, Button)
            If btnNavigate.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf btnNavigate.Name = btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            ElseIf btnNavigate.Name = btnNext.Name Then
                If grdAllRecords.Row >= 0 Then
                    grdAllRecords.Row = grdAllRecords.Row + 1
                End If
            ElseIf btnNavigate.Name = btnLast.Name Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Ctrl shortcuts mirror the buttons and act only when the matching button is enabled. Because
    ''' ApplySecurity disables New, Save, Update and Delete, in the shown code only Ctrl+X and
    ''' Ctrl+P take effect.
    ''' </summary>
    Private Sub frmCustomerReceipt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            'Check key modifiers for Ctrl key
            If e.Control = True And e.KeyCode = Keys.S Then
                'Check intermediate key in combination of modifiers
                If btnSave.Enabled = True Then Me.Save()
            ElseIf e.Control = True And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then Me.Update()
            ElseIf e.Control = True And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then Me.Delete()
            ElseIf e.Control = True And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then Me.ReSetControls()
            ElseIf e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then Me.Close()
            ElseIf e.Control = True And e.KeyCode = Keys.P Then
                If btnPrint.Enabled = True Then PrintReport(EnumReportToPrint.SimpleReport)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub BtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            PrintReport(EnumReportToPrint.SimpleReport)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        Try
            ' IDs holds the selected shop list. An empty string means no shop filter in the grid
            ' query and in the report flag.
            strListOfSelectedShops = e.IDs
            FilterGrid()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Besides reloading the grid, this rebuilds the area list to show only areas of the selected
    ''' cities. For example, cities "3,5" gives the filter [City ID] IN (3,5) OR [Area ID]=0, which
    ''' keeps the area-0 row whatever cities are chosen. With no cities selected, every area is
    ''' shown, and the stored area selection is not reset here.
    ''' </summary>
    Private Sub lstCities_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstCities.SelectedIndexChaned
        Try
            strListOfSelectedCities = e.IDs
            FilterGrid()
            Dim view As DataView = CType(Utility.gObjMyAppHashTable(EnumHashTableKeyConstants.AreaInfo.ToString), DataTable).Copy().DefaultView
            If (strListOfSelectedCities <> "") Then
                view.RowFilter = "  [City ID] IN (" & strListOfSelectedCities & ") OR [Area ID]=0 "
            End If
            lstAreas.ListItem.ValueMember = ("Area ID")
            lstAreas.ListItem.DisplayMember = ("Area Name")
            lstAreas.ListItem.DataSource = view
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub lstAreas_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstAreas.SelectedIndexChaned
        Try
            strListOfSelectedAreas = e.IDs
            ' Val reads only the leading number, so "4,7" gives 4 and reloads the grid. An area
            ' list of "" or "0" gives 0 and leaves the grid unchanged, even though the stored area
            ' list has already changed.
            If Val(strListOfSelectedAreas) > 0 Then
                FilterGrid()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Each status option reloads the grid; FilterGrid reads which status options are checked when
    ''' it builds the query.
    ''' </summary>
    Private Sub optAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAll.CheckedChanged
        Try
            FilterGrid()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub optExpired_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optExpired.CheckedChanged
        Try
            FilterGrid()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub optTerminated_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTerminated.CheckedChanged
        Try
            FilterGrid()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as a letter print, but FunAddReportPramaters chooses the discount coupon report,
    ''' and the label data pre-check is skipped.
    ''' </summary>
    Private Sub btnCoupansPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCoupansPrint.Click
        Try
            PrintReport(EnumReportToPrint.DiscCoupansReport)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shared handler for the data buttons. Every button except Exit returns at once because this
    ''' form has nothing to save, and the Finally block clears mobjModel on every click.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnCancel.Click, btnDelete.Click, btnUpdate.Click, btnNew.Click, btnExit.Click

        Try
            Dim btnClick As Button = CType(sender, Button)
            If btnClick.Name = btnNew.Name Then
                Exit Sub
            ElseIf btnClick.Name = btnSave.Name Then
                Exit Sub
            ElseIf btnClick.Name = btnUpdate.Name Then
                Exit Sub
            ElseIf btnClick.Name = btnDelete.Name Then
                Exit Sub
            ElseIf btnClick.Name = btnCancel.Name Then
                Exit Sub
            ElseIf btnClick.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            mobjModel = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Same grid reload as the other status options.
    ''' </summary>
    Private Sub optActive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optActive.CheckedChanged
        Try
            FilterGrid()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
