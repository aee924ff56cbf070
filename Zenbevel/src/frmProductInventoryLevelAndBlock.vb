' Lets a user set minimum, optimal, maximum and reorder-point levels for products in each shop,
' then shows the stored levels in a result grid for review and editing. Levels come from one of
' two sources: one set of typed values applied to every selected shop, or per-shop values read
' from a template grid. Load reads the user's control rights into mobjControlList and fills the
' shop list, the template combo and the product, line item, size and colour lists from the cached
' tables, then loads the shop grid for the current template. Generate and the spreadsheet button
' query the stored levels, bind them to grdAllRecords and style the grid through
' ApplyGridSettings("Report"). BlnSpreadSheet records which of the two layouts is bound, and the
' grid settings, the detail checkbox and the radio filters all branch on it. Save and Update both
' validate, confirm, build mobjModels through FillModel and hand the whole list to
' ProductInventoryLevelAndBlockDAL.
#Region "Namespaces to be included"

Imports Janus.Windows.GridEX
Imports System.Data.OleDb
Imports DAL.DatabaseHelper
Imports System.Data.SqlClient
Imports DAL
Imports System.Data
Imports Utility.ModGlobalFunctions.gAppEnumList
Imports Utility
Imports Utility.ModGlobalConstants
Imports Model
#End Region

Public Class frmProductInventoryLevelAndBlock
    Implements IGeneral
    Implements IReportsInterface

#Region "Class Wide Variable"
    ''' <summary>
    ''' Names of the controls the user has rights to, read from GetFormSecurityControls on Load.
    ''' When Item returns Nothing for a button name, that button is kept disabled wherever the form
    ''' checks rights.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Rebuilt as a new list at the start of every FillModel call and passed whole to the data
    ''' layer's Add or Update. An early Exit Sub in FillModel leaves it empty rather than holding
    ''' the previous run's models.
    ''' </summary>
    Private mobjModels As List(Of ProductInventoryLevelAndBlock)
    ''' <summary>
    ''' Scratch model that FillModel reassigns for each row or shop it adds. The button handler's
    ''' Finally clears it after every button click.
    ''' </summary>
    Private ObjModel As ProductInventoryLevelAndBlock
    ''' <summary>
    ''' Holds the SQL text last built by ShowResult or ShowSpreadSheetResult; each of them starts it
    ''' again from an assignment before appending the rest.
    ''' </summary>
    Private strQry As String = String.Empty
    ''' <summary>
    ''' Set by the shop list handler to the selected IDs only while fewer than all shops are
    ''' selected, and to empty when every shop is selected.
    ''' </summary>
    Private strShopIDs As String = String.Empty
    ''' <summary>
    ''' True after ShowSpreadSheetResult and False after ShowResult. It tells ApplyGridSettings, the
    ''' detail checkbox, the radio filters and the tab and Generate handlers which column layout
    ''' grdAllRecords currently holds.
    ''' </summary>
    Private BlnSpreadSheet As Boolean
    ''' <summary>
    ''' Cleared when the spreadsheet button is pressed and set once the spreadsheet table has been
    ''' bound, whether or not that table has rows.
    ''' </summary>
    Private BlnRecordLoaded As Boolean = False
#End Region

#Region "Set Button's Images at RunTime"
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages


    End Sub
#End Region

#Region "Fill All Combos of Control"

    ''' <summary>
    ''' Binds the shop list to the shops returned for the current user, and the template combo to
    ''' every template plus a placeholder row at index 0. IsValidate, FillModel and the template
    ''' handler all treat index 0 as "no template chosen".
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try

            ' The source is dropped first so that the display and value members are set before the
            ' new table is bound. Load calls this method twice, so the shop list is rebound on
            ' each call.
            lstShopInfo.ListItem.DataSource = Nothing
            lstShopInfo.ListItem.DisplayMember = "Shop"
            lstShopInfo.ListItem.ValueMember = "Shop ID"
            lstShopInfo.ListItem.DataSource = New AtsInventorySnapshotDal().GetShops(gObjUserInfo)
            Dim DtTemp As DataTable
            Dim Dr As DataRow
            Dim objDal As New InventoryLevelTemplateDAL
            DtTemp = objDal.GetAll
            ' The placeholder row is built from the template table's own schema and inserted at
            ' position 0, so real templates start at index 1. With three templates, for example,
            ' the combo holds four rows and the first template sits at index 1.
            Dr = DtTemp.NewRow
            Dr(0) = gstrComboZeroIndexString
            DtTemp.Rows.InsertAt(Dr, 0)
            ' Only DisplayMember is set. GetAllRecords reads cmbTemplate.Text, so the template is
            ' identified downstream by its displayed name.
            cmbTemplate.DisplayMember = "Template Name"
            cmbTemplate.DataSource = DtTemp

        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#End Region

#Region "Fill All Record of Grid"
    ''' <summary>
    ''' Loads grdShops with the shops for the current user and the template named in
    ''' cmbTemplate.Text, then reapplies the shop-grid layout, which addresses columns by position.
    ''' Runs on Load, after every template change and after a successful Save or Update.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            Dim objInventoryLevelManualDAL As New InventoryLevelTemplateDAL()
            Dim dtTemp As DataTable
            dtTemp = objInventoryLevelManualDAL.GetShops(gObjUserInfo, cmbTemplate.Text)
            grdShops.DataSource = dtTemp
            ApplyGridSettings()
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#End Region

#Region "Apply Grid Seting"
    ''' <summary>
    ''' ShowResult and ShowSpreadSheetResult pass Report's name as text. ApplyGridSettings compares
    ''' Condition with the literal "Report", so renaming this member would send those calls to no
    ''' branch.
    ''' </summary>
    Private Enum EnumGrids As Integer
        ShopList
        Report
    End Enum
    ''' <summary>
    ''' Column positions in the table bound to grdShops. ApplyGridSettings and FillModel read cells
    ''' by these numbers, so they must match the column order the template query returns.
    ''' </summary>
    Private Enum EnumGridShop As Integer
        ShopID
        ShopName
        Min
        OPt
        Max
        ReorderPoint
    End Enum

    ''' <summary>
    ''' Column positions of the ShowResult query, in the order of its SELECT list. Shop is 0,
    ''' Product Code 1, the inventory ID 2, Product Name 3, Color Name 4, CombinitionID 5, Size Name
    ''' 6 and SizeID 7. The four levels follow at 8 to 11.
    ''' </summary>
    Private Enum EnumGridDetail As Integer
        Shop
        ProductCode
        ProductInventoryId
        ProductName
        Colour
        CombinitionID
        Size
        SizeId
        Min
        Opt
        Max
        ReorderPoint
    End Enum

    ''' <summary>
    ''' Column positions for the table that MakeSpreadSheet returns. Only ProductName (2) and Colour
    ''' (3) are read, by the detail checkbox handler.
    ''' </summary>
    Private Enum EnumSpreadSheet As Integer
        Shop
        ProductCode
        ProductName
        Colour
        Min
        Opt
        Max
        ReorderPoint
    End Enum
    ''' <summary>
    ''' An empty Condition styles grdShops, and "Report" styles grdAllRecords for whichever layout
    ''' BlnSpreadSheet says is bound. Any other text leaves both grids as they are. Errors in the
    ''' shop branch are rethrown to the caller, while errors in the report branch are only shown.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        If Condition = "" Then
            Try
                grdShops.RootTable.Columns(EnumGridShop.ShopID).FormatString = ""
                grdShops.RootTable.Columns(EnumGridShop.ShopName).Width = 200
                grdShops.RootTable.Columns(EnumGridShop.ShopName).Width = 200
                grdShops.RootTable.Columns(EnumGridShop.Min).Width = 70
                grdShops.RootTable.Columns(EnumGridShop.ShopName).EditType = EditType.NoEdit
                ' The quantity format depends on gintQtyRound. With 0 the pattern is
                ' "###,###,##0", so 1234.56 shows as 1,235. With 2 it becomes "###,###,##0.00", so
                ' 1234.56 shows as 1,234.56. Totals use the same pattern so they line up with the
                ' cells.
                grdShops.RootTable.Columns(EnumGridShop.Min).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdShops.RootTable.Columns(EnumGridShop.Min).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdShops.RootTable.Columns(EnumGridShop.OPt).Width = 70
                grdShops.RootTable.Columns(EnumGridShop.OPt).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdShops.RootTable.Columns(EnumGridShop.OPt).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdShops.RootTable.Columns(EnumGridShop.Max).Width = 70
                grdShops.RootTable.Columns(EnumGridShop.Max).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdShops.RootTable.Columns(EnumGridShop.Max).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdShops.RootTable.Columns(EnumGridShop.ShopID).Visible = False
                grdShops.RootTable.Columns(EnumGridShop.ReorderPoint).Width = 70
                grdShops.RootTable.Columns(EnumGridShop.ReorderPoint).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdShops.RootTable.Columns(EnumGridShop.ReorderPoint).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                ' The totals row gets the required-field colour. Together with the Sum aggregates
                ' and GroupTotals.Always below, each level column shows its total.
                grdShops.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor
                grdShops.RootTable.Columns(EnumGridShop.Max).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdShops.RootTable.Columns(EnumGridShop.Min).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdShops.RootTable.Columns(EnumGridShop.OPt).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdShops.RootTable.Columns(EnumGridShop.ReorderPoint).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdShops.RootTable.GroupTotals = Janus.Windows.GridEX.GroupTotals.Always
                ' When the spreadsheet layout was last loaded, every column from index 4 onward
                ' also gets a sum, the quantity format and right alignment. In the six-column shop
                ' layout that repeats the settings for Max and ReorderPoint.
                If BlnSpreadSheet = True Then
                    For i As Integer = 4 To grdShops.RootTable.Columns.Count - 1
                        grdShops.RootTable.Columns(i).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                        grdShops.RootTable.Columns(i).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                        grdShops.RootTable.Columns(i).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                        grdShops.RootTable.Columns(i).TextAlignment = TextAlignment.Far
                    Next
                End If

                ' Captions are applied last, looked up by the form's name and the grid's name.
                ApplyGridCaptions(Me.Name, "grdShops", grdShops)
            Catch ex As Exception
                Throw ex
            End Try


        ElseIf Condition = "Report" Then
            Try
                ' In the detail layout the size and ID columns are hidden, and Product Name, Size,
                ' Colour and Product Code are made read-only. Generate then also turns off editing
                ' for this layout as a whole.
                If BlnSpreadSheet = False Then
                    grdAllRecords.RootTable.Columns(EnumGridDetail.ProductName).Visible = True
                    grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = False
                    grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = True
                    grdAllRecords.RootTable.Columns(EnumGridDetail.CombinitionID).Visible = False
                    grdAllRecords.RootTable.Columns(EnumGridDetail.Min).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(EnumGridDetail.Min).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(EnumGridDetail.Max).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(EnumGridDetail.Max).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(EnumGridDetail.Opt).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(EnumGridDetail.Opt).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(EnumGridDetail.ReorderPoint).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(EnumGridDetail.ReorderPoint).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(EnumGridDetail.SizeId).Visible = False
                    grdAllRecords.RootTable.Columns(EnumGridDetail.ProductInventoryId).Visible = False
                    grdAllRecords.RootTable.Columns(EnumGridDetail.ProductName).EditType = EditType.NoEdit
                    grdAllRecords.RootTable.Columns(EnumGridDetail.Size).EditType = EditType.NoEdit
                    grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).EditType = EditType.NoEdit
                    grdAllRecords.RootTable.Columns(EnumGridDetail.ProductCode).EditType = EditType.NoEdit
                    grdAllRecords.RootTable.GroupTotals = Janus.Windows.GridEX.GroupTotals.Always


                End If

                ' Every level column gets a sum, quantity format and right alignment.
                For i As Integer = EnumGridDetail.Min To grdAllRecords.RootTable.Columns.Count - 1
                    ' In the detail layout EnumGridDetail.Min is 8, so columns 8 to 11 are
                    ' treated. In the spreadsheet layout the same loop starts at 8 of whatever
                    ' columns MakeSpreadSheet produced.
                    grdAllRecords.RootTable.Columns(i).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    grdAllRecords.RootTable.Columns(i).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(i).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(i).TextAlignment = TextAlignment.Far
                Next
                ' Groups are cleared before the Shop group is added, so that repeated loads do not
                ' stack groups. The group key is column 0 in both layouts, and HideWhenGrouped
                ' False keeps that column visible in the rows.
                grdAllRecords.RootTable.Groups.Clear()
                Dim gColumn As GridEXGroup
                gColumn = New GridEXGroup(grdAllRecords.RootTable.Columns(EnumGridDetail.Shop))
                ' With an empty prefix, a group header shows only the shop text built by the
                ' query, such as "(A1)   North".
                gColumn.GroupPrefix = String.Empty
                grdAllRecords.RootTable.Groups.Add(gColumn)
                grdAllRecords.RootTable.Columns(EnumGridDetail.Shop).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.False
                ' In the spreadsheet layout the column at position 6 is made visible, and the sum,
                ' format and alignment treatment is widened to start at index 4.
                If BlnSpreadSheet = True Then
                    grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = True
                    For i As Integer = 4 To grdAllRecords.RootTable.Columns.Count - 1
                        grdAllRecords.RootTable.Columns(i).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                        grdAllRecords.RootTable.Columns(i).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                        grdAllRecords.RootTable.Columns(i).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                        grdAllRecords.RootTable.Columns(i).TextAlignment = TextAlignment.Far
                    Next
                End If
                ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords)
                ' Update is enabled only when the user holds the btnUpdate right, and Save is
                ' switched off. Edits on the result tab are sent through Update, whose FillModel
                ' path reads the changed grid rows.
                If mobjControlList.Item("btnUpdate") Is Nothing = True Then

                    btnUpdate.Enabled = False
                Else
                    btnUpdate.Enabled = True
                End If
                btnSave.Enabled = False
            Catch ex As Exception
                ShowErrorMessage(ex.Message)
            End Try

        End If

    End Sub

#End Region

#Region "Set Configuration Base Seting"
    ''' <summary>
    ''' The detail checkbox starts from the Product_Detail system setting. CBool throws for text
    ''' that is not a Boolean value; that error is shown here and not rethrown.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            chkProductDetail.Checked = CBool(GetSystemConfigurationValue("Product_Detail"))
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Control's Navigation Set"
    ''' <summary>
    ''' Dataload and View disable all four navigation buttons, BrowseData enables them, and any
    ''' other mode leaves them as they were. The product_code_only check below runs for every mode.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.Dataload Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            ElseIf mode = EnumDataMode.BrowseData Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = EnumDataMode.View Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If

            ' When only product codes are in use, the size and colour lists are hidden. The
            ' comparison ignores case through ToUpper, and nothing here shows the lists again when
            ' the setting is off.
            If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
                lstCombination.Visible = False
                lstSize.Visible = False

            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "ReSet All Controls for New Record"
    ''' <summary>
    ''' Puts zero back into the four level boxes and ignores any error. Selections in the lists and
    ''' the contents of both grids are kept.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try

            txtMaximum.Text = 0
            txtMinimum.Text = 0
            txtOptimal.Text = 0
            TxtReorderPoint.Text = 0

        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Apply Security"
    ''' <summary>
    ''' Mode is compared by name through ToString, which gives the same outcome as comparing the
    ''' enum values. Buttons that need a right are enabled only when mobjControlList holds their
    ''' name. Export and print on the grid bar can only be disabled here, never re-enabled.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' View turns off every edit button but asks SetNavigationButtons for BrowseData, so
            ' the navigation buttons end up enabled.
            If Mode.ToString = EnumDataMode.View.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(EnumDataMode.BrowseData)
                grdAllRecords.Enabled = True
            ElseIf Mode.ToString = EnumDataMode.Dataload.ToString Then
                ' Dataload is the state Load leaves the form in: Save follows the btnSave right,
                ' and Cancel is available.
                btnNew.Enabled = False

                If mobjControlList.Item("btnSave") Is Nothing = True Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True

                SetNavigationButtons(Mode)
            ElseIf Mode.ToString = EnumDataMode.BrowseData.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                If mobjControlList.Item("btnUpdate") Is Nothing = True Then
                    btnUpdate.Enabled = False
                Else
                    btnUpdate.Enabled = True
                End If
                If mobjControlList.Item("btnDelete") Is Nothing = True Then
                    btnDelete.Enabled = False
                Else
                    btnDelete.Enabled = True
                End If

                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()

            ElseIf Mode.ToString = EnumDataMode.Others.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()
            End If

            ' These two checks run after every mode branch, including a mode that matches none of
            ' them.
            If mobjControlList.Item("btnExport") Is Nothing = True Then
                Me.UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList.Item("btnPrint") Is Nothing = True Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#End Region

#Region "Is Validate"
    ''' <summary>
    ''' Checks run in a fixed order, and the first failure shows a message, focuses the offending
    ''' control and returns False. Line item, product, size and colour each need at least one
    ''' selection. Shops are required only when no template is chosen (index 0), because a template
    ''' supplies its own shop rows. Errors are rethrown.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

        Try

            'Validate Value
            If lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstLineItems.ListItem.Focus()
                Return False
            End If

            If lstProduct.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstProduct.ListItem.Focus()
                Return False
            End If

            If lstSize.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstSize.ListItem.Focus()
                Return False
            End If

            If lstCombination.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstCombination.ListItem.Focus()
                Return False
            End If

            If cmbTemplate.SelectedIndex = 0 Then
                If lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                    ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                    lstShopInfo.ListItem.Focus()
                    Return False
                End If
            End If

            ' And binds tighter than Or, so the test reads (not empty And not numeric) Or value >
            ' 999999.999. For example, "12a" fails as non-numeric and "1000000" fails as too
            ' large. "" passes the check and later becomes 0 through Val.
            If txtMinimum.Text.Trim <> String.Empty And IsNumeric(txtMinimum.Text.Trim) = False Or Val(txtMinimum.Text.Trim) > 999999.999 Then
                ShowValidationMessage(GetMessageString("gstrMsgWrongInput"))
                txtMinimum.Focus()
                Return False
            End If

            If txtOptimal.Text.Trim <> String.Empty And IsNumeric(txtOptimal.Text.Trim) = False Or Val(txtOptimal.Text.Trim) > 999999.999 Then
                ShowValidationMessage(GetMessageString("gstrMsgWrongInput"))
                txtOptimal.Focus()
                Return False
            End If

            If txtMaximum.Text.Trim <> String.Empty And IsNumeric(txtMaximum.Text.Trim) = False Or Val(txtMaximum.Text.Trim) > 999999.999 Then
                ShowValidationMessage(GetMessageString("gstrMsgWrongInput"))
                txtMaximum.Focus()
                Return False
            End If

            If TxtReorderPoint.Text.Trim <> String.Empty And IsNumeric(TxtReorderPoint.Text.Trim) = False Or Val(TxtReorderPoint.Text.Trim) > 999999.999 Then
                ShowValidationMessage(GetMessageString("gstrMsgWrongInput"))
                TxtReorderPoint.Focus()
                Return False
            End If


            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region

#Region "Fill Model"
    ''' <summary>
    ''' Builds mobjModels along one of three paths. With a template chosen, each grdShops row with a
    ''' level above zero becomes one model. Without one, the result tab turns each changed
    ''' grdAllRecords row into a model keyed by its inventory, size and combination IDs. The
    ''' criteria tab gives one model per selected shop. Each model's activity log gets shop -1, the
    ''' form title, the group "Inventory Mgmt" and the current user.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            mobjModels = New List(Of ProductInventoryLevelAndBlock)

            If cmbTemplate.SelectedIndex > 0 Then
                Dim dTemptable As DataTable
                ' The cast expects grdShops to be bound to a DataTable, as GetAllRecords binds it.
                ' No table, or a table with no rows, ends the method with an empty list.
                dTemptable = grdShops.DataSource
                If dTemptable Is Nothing = True Then Exit Sub
                If dTemptable.Rows.Count = 0 Then Exit Sub

                For Each drGrid As DataRow In dTemptable.Rows()
                    ' A row is sent only when at least one level is above zero. A template row
                    ' with Min 0, Opt 0, Max 0 and Reorder 0 sends nothing for that shop, while
                    ' one with only Max 50 is sent.
                    If Val(drGrid(EnumGridShop.Min)) > 0 Or Val(drGrid(EnumGridShop.OPt)) > 0 Or Val(drGrid(EnumGridShop.Max)) > 0 Or Val(drGrid(EnumGridShop.ReorderPoint)) > 0 Then
                        ObjModel = New ProductInventoryLevelAndBlock
                        ' Each template model carries the whole selected line item, product, size
                        ' and colour ID lists, together with the single shop from this row.
                        ObjModel.strCombinations = lstCombination.SelectedIDs
                        ObjModel.strLineItems = lstLineItems.SelectedIDs
                        ObjModel.strProducts = lstProduct.SelectedIDs
                        ObjModel.ShopID = drGrid(EnumGridShop.ShopID)
                        ObjModel.strSizes = lstSize.SelectedIDs
                        ObjModel.Reorderpoint = Val(drGrid(EnumGridShop.ReorderPoint))
                        ObjModel.Min = Val(drGrid(EnumGridShop.Min))
                        ObjModel.Opt = Val(drGrid(EnumGridShop.OPt))
                        ObjModel.Max = Val(drGrid(EnumGridShop.Max))
                        ObjModel.ActivityLog.ShopID = -1
                        ObjModel.ActivityLog.ScreenTitle = Me.Label2.Text
                        ObjModel.ActivityLog.LogGroup = "Inventory Mgmt"
                        ObjModel.ActivityLog.UserID = gObjUserInfo.UserID
                        mobjModels.Add(ObjModel)
                    End If
                Next
            Else
                ' Splitting on commas gives one entry per selected shop, so "3,7" yields shops 3
                ' and 7. Empty entries are skipped.
                For Each strs As String In lstShopInfo.SelectedIDs.Split(",")
                    If strs = "" Then Continue For
                    ' On the result tab the shop loop only serves as an entry point. The edited
                    ' grid rows are turned into models once, and the Exit For below stops the loop
                    ' after the first shop, so the rows are not added again for each shop.
                    If TabCategoryWiseSalesReport.SelectedTab.Name = TabPgResult.Name Then
                        Dim dTemptable As DataTable
                        dTemptable = grdAllRecords.DataSource
                        ' GetChanges keeps only the rows changed since the table last accepted
                        ' changes, so untouched rows are not sent. With no changes it returns
                        ' Nothing, which ends the method with an empty list.
                        dTemptable = dTemptable.GetChanges
                        If dTemptable Is Nothing OrElse dTemptable.Rows.Count = 0 Then Exit Sub

                        For intRowCount As Integer = 0 To dTemptable.Rows.Count - 1
                            ObjModel = New ProductInventoryLevelAndBlock
                            ' Cells are read by EnumGridDetail position, so this path expects the
                            ' detail layout from ShowResult to be bound.
                            ObjModel.CombinationID = dTemptable.Rows(intRowCount)(EnumGridDetail.CombinitionID)
                            ObjModel.ProductInventoryId = dTemptable.Rows(intRowCount)(EnumGridDetail.ProductInventoryId)
                            ObjModel.ProductName = dTemptable.Rows(intRowCount)(EnumGridDetail.ProductName)
                            ObjModel.ShopName = dTemptable.Rows(intRowCount)(EnumGridDetail.Shop)
                            ObjModel.SizeID = dTemptable.Rows(intRowCount)(EnumGridDetail.SizeId)
                            ObjModel.Reorderpoint = dTemptable.Rows(intRowCount)(EnumGridDetail.ReorderPoint)
                            ObjModel.Min = dTemptable.Rows(intRowCount)(EnumGridDetail.Min)
                            ObjModel.Opt = dTemptable.Rows(intRowCount)(EnumGridDetail.Opt)
                            ObjModel.Max = dTemptable.Rows(intRowCount)(EnumGridDetail.Max)
                            ObjModel.ActivityLog.ShopID = -1
                            ObjModel.ActivityLog.ScreenTitle = Me.Label2.Text
                            ObjModel.ActivityLog.LogGroup = "Inventory Mgmt"
                            ObjModel.ActivityLog.UserID = gObjUserInfo.UserID
                            mobjModels.Add(ObjModel)
                        Next
                        Exit For

                    Else
                        ' On the criteria tab each selected shop gets its own model, holding the
                        ' full ID lists, this shop's ID and the typed levels. Shops "3,7" with Min
                        ' 5, for example, give two models, ShopID 3 and ShopID 7, each with Min 5.
                        ObjModel = New ProductInventoryLevelAndBlock
                        ObjModel.strCombinations = lstCombination.SelectedIDs
                        ObjModel.strLineItems = lstLineItems.SelectedIDs
                        ObjModel.strProducts = lstProduct.SelectedIDs
                        ObjModel.strShops = lstShopInfo.SelectedIDs
                        ObjModel.ShopID = strs
                        ' An empty reorder box becomes 0. Otherwise the text is assigned as it is
                        ' and converted by VB, while the other three levels go through Val.
                        If TxtReorderPoint.Text <> "" Then
                            ObjModel.Reorderpoint = TxtReorderPoint.Text
                        Else
                            ObjModel.Reorderpoint = 0
                        End If
                        ObjModel.strSizes = lstSize.SelectedIDs
                        ObjModel.Min = Val(txtMinimum.Text)
                        ObjModel.Opt = Val(txtOptimal.Text)
                        ObjModel.Max = Val(txtMaximum.Text)
                        ObjModel.ActivityLog.ShopID = -1
                        ObjModel.ActivityLog.ScreenTitle = Me.Label2.Text
                        ObjModel.ActivityLog.LogGroup = "Inventory Mgmt"
                        ObjModel.ActivityLog.UserID = gObjUserInfo.UserID
                        mobjModels.Add(ObjModel)
                    End If
                Next

            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Save Record: Control Authority Module level"
    ''' <summary>
    ''' Validates, asks for confirmation, builds the models and passes them to the data layer's Add.
    ''' On success it reloads the shop grid, optionally shows a message and zeroes the level boxes.
    ''' Duplicate-name and duplicate-code messages are shown here. Any other error is rethrown to
    ''' the button handler, which shows it.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If Me.IsValidate(EnumDataMode.BrowseData) = True Then
                Dim r As DialogResult = DialogResult.Yes
                r = ShowConfirmationMessage(GetMessageString("gstrMsgSave"))
                If r = Windows.Forms.DialogResult.Yes Then
                    FillModel()
                    Dim obj As New ProductInventoryLevelAndBlockDAL
                    If obj.Add(mobjModels) = True Then
                        GetAllRecords()
                        If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterSaving"))
                        ReSetControls()
                    End If
                End If
            End If
        Catch ex As Exception
            If ex.Message = gstrMsgDuplicateName Then
                ShowErrorMessage(ex.Message)
            ElseIf ex.Message = gstrMsgDuplicateCode Then
                ShowErrorMessage(ex.Message)
            Else
                Throw ex
            End If
        End Try
    End Function
#End Region

#Region "Update Record: Control Authority Module level"
    ''' <summary>
    ''' Follows the same flow as Save but calls the data layer's Update, and shows every error
    ''' itself instead of rethrowing.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            If Me.IsValidate(EnumDataMode.BrowseData) = True Then
                Dim r As DialogResult = DialogResult.Yes
                r = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"))
                If r = Windows.Forms.DialogResult.Yes Then
                    FillModel()
                    Dim obj As New ProductInventoryLevelAndBlockDAL
                    If obj.Update(mobjModels) = True Then
                        GetAllRecords()
                        If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                        ReSetControls()
                    End If
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region

#Region "Delete Record: Control Authority Module level"
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region

#Region "Function AddReportCriteria"
    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
#End Region

#Region "Function AddReportPramaters"
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Private"

    ''' <summary>
    ''' Binds the product, line item, size and colour lists to copies of the app-wide cached tables.
    ''' Working on copies means the added column and removed rows do not change the shared cache.
    ''' Errors are shown rather than rethrown.
    ''' </summary>
    Private Sub FillAllLists()
        Try
            Dim DtProduct As DataTable = Nothing
            Dim dtLineItem As DataTable = Nothing
            Dim DtSizes As DataTable = Nothing
            Dim DtCombinition As DataTable = Nothing
            DtProduct = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Product.ToString), DataTable).Copy()
            dtLineItem = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.gDtLineItem.ToString), DataTable).Copy()
            DtSizes = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Size.ToString), DataTable).Copy()
            DtCombinition = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Combinition.ToString), DataTable).Copy()

            ' The computed column joins product columns 6 and 7 as "[A]  B". Values A and B, for
            ' example, display as "[A]  B".
            Dim strExpression As String = "'[' + [" & DtProduct.Columns(6).ColumnName & "] + ']  ' +[" & DtProduct.Columns(7).ColumnName & "]"
            DtProduct.Columns.Add("Expression", GetType(String), strExpression)

            ' The cached tables carry a placeholder first row, which is dropped so it cannot be
            ' picked in these multi-select lists. Line items are checked by column name, sizes and
            ' colours by column index 2. Reading Rows(0) requires each table to have at least one
            ' row.
            If dtLineItem.Rows(0).Item("Line Item Name") = gstrComboZeroIndexString Then
                dtLineItem.Rows.RemoveAt(0)
            End If

            If DtSizes.Rows(0).Item(2) = gstrComboZeroIndexString Then
                DtSizes.Rows.RemoveAt(0)
            End If

            If DtCombinition.Rows(0).Item(2) = gstrComboZeroIndexString Then
                DtCombinition.Rows.RemoveAt(0)
            End If

            ' Members are set before the data sources, so each list binds with its display and
            ' value columns already in place.
            lstProduct.ListItem.DisplayMember = DtProduct.Columns("Expression").ColumnName
            lstProduct.ListItem.ValueMember = DtProduct.Columns(2).ColumnName
            lstLineItems.ListItem.DisplayMember = dtLineItem.Columns("Line Item Name").ColumnName
            lstLineItems.ListItem.ValueMember = dtLineItem.Columns("Line Item ID").ColumnName
            lstSize.ListItem.DisplayMember = DtSizes.Columns(3).ColumnName
            lstSize.ListItem.ValueMember = DtSizes.Columns(0).ColumnName
            lstCombination.ListItem.DisplayMember = DtCombinition.Columns(2).ColumnName
            lstCombination.ListItem.ValueMember = DtCombinition.Columns(0).ColumnName
            lstProduct.ListItem.DataSource = DtProduct
            lstLineItems.ListItem.DataSource = dtLineItem
            lstSize.ListItem.DataSource = DtSizes
            lstCombination.ListItem.DataSource = DtCombinition
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the detail query from the selected IDs and binds its result to grdAllRecords. When
    ''' there are rows it switches to the result tab and applies the Report layout; with no rows it
    ''' only shows a message. BlnSpreadSheet is cleared first so later handlers treat the grid as
    ''' the detail layout.
    ''' </summary>
    Private Sub ShowResult()

        BlnSpreadSheet = False
        Try
            Dim strFiledCode As String
            ' With product_code_only exactly "True", the code is the product number alone.
            ' Otherwise number, size code and colour code are joined with dashes, for example
            ' "P1-M-RED".
            If GetSystemConfigurationValue("product_code_only") = "True" Then
                strFiledCode = " tblDefProducts.Product_number "
            Else
                strFiledCode = " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code "
            End If

            ' The SELECT order must match EnumGridDetail, which ApplyGridSettings, the detail
            ' checkbox and FillModel read by position.
            strQry = "SELECT     TOP 100 PERCENT '(' + tblDefShops.shop_code + ')   ' + tblDefShops.shop_name AS Shop,  "
            strQry += strFiledCode & " AS [Product Code],tblDefProductInvLevelNBlock.Product_inventory_ID , dbo.tblDefProducts.item_name AS [Product Name], "
            strQry += "      tblDefCombinitions.field_name AS [Color Name],tblDefCombinitions.combinition_id AS [CombinitionID], tblDefSizes.field_name AS [Size Name],tblDefSizes.size_id AS [SizeID] ,"
            strQry += "      isnull(tblDefProductInvLevelNBlock.min_level,0) as Min, IsNull (opt_level,0) as Opt, isnull(tblDefProductInvLevelNBlock.max_level,0) as Max, isnull(tblDefProductInvLevelNBlock.Reorder_point,0) as ReorderPoint  "
            strQry += " FROM tblDefProductInvLevelNBlock INNER JOIN tblProductItem ON tblDefProductInvLevelNBlock.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN  "
            strQry += " tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.Combinition_id INNER JOIN   "
            strQry += " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN "
            ' The shop right join is followed by a WHERE on product item and level columns, which
            ' are null for a shop without level rows. Such shops therefore do not appear in the
            ' result.
            strQry += " tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id  RIGHT OUTER JOIN"
            strQry += " tblDefShops ON tblDefProductInvLevelNBlock.shop_id = tblDefShops.shop_id"
            ' Selected IDs go straight into the IN lists, so each list needs at least one ID.
            ' IsValidate checks products, sizes and colours. The shop list can be empty only with
            ' a template chosen, and Generate is disabled then.
            strQry += " where  tblProductItem.Product_ID IN (" & lstProduct.SelectedIDs & ")"
            strQry += " AND tblProductItem.Size_ID IN (" & lstSize.SelectedIDs & ")"
            strQry += " AND tblDefCombinitions.Combinition_ID IN (" & lstCombination.SelectedIDs & ")"
            strQry += " AND (tblDefProductInvLevelNBlock.shop_id IN (" & lstShopInfo.SelectedIDs & "))"
            strQry += " ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ')   ' + tblDefShops.shop_name, tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefSizes.sort_order, tblDefSizes.field_code, tblDefCombinitions.sort_order, tblDefCombinitions.field_code "

            Dim DtRecord As DataTable
            DtRecord = New ProductInventoryLevelAndBlockDAL().GetRecords(strQry)
            ' The grid is unbound, its structure retrieved and its root table dropped before the
            ' new table is bound. The previous layout's columns, detail or spreadsheet, are
            ' discarded and rebuilt from the new table.
            grdAllRecords.DataSource = Nothing
            grdAllRecords.RetrieveStructure()
            grdAllRecords.RootTable = Nothing
            grdAllRecords.DataSource = DtRecord
            grdAllRecords.RetrieveStructure()
            If grdAllRecords.RecordCount > 0 Then
                TabCategoryWiseSalesReport.SelectTab(TabPgResult)
                Me.Cursor = Cursors.Default
                ApplyGridSettings(EnumGrids.Report.ToString)
            Else
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Me.Cursor = Cursors.Default

            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same filters as ShowResult but selects a flatter row set. That set goes to
    ''' MakeSpreadSheet together with the first selected line item value, and the table it returns
    ''' is bound in place of the raw rows. BlnSpreadSheet is set before the query runs, so it stays
    ''' True even if the query fails.
    ''' </summary>
    Private Sub ShowSpreadSheetResult()
        BlnSpreadSheet = True
        Try
            Dim strFiledCode As String
            Dim DtRecord, DtSpreadSheet As DataTable

            ' The spreadsheet always uses the bare product number, whatever product_code_only
            ' says.
            strFiledCode = " tblDefProducts.Product_number "

            strQry = "SELECT     TOP 100 PERCENT  " & strFiledCode & " AS Product_Code, "
            strQry += " dbo.tblDefProducts.item_name AS item_name, "
            strQry += "     tblDefCombinitions.field_name AS ColorName,  "
            strQry += " tblDefSizes.field_code AS SizeName,"
            strQry += "      isnull(tblDefProductInvLevelNBlock.min_level,0) as Min, isnull(tblDefProductInvLevelNBlock.opt_level,0) as Opt, isnull(tblDefProductInvLevelNBlock.max_level,0) as Max, isnull(tblDefProductInvLevelNBlock.Reorder_Point,0) as ReorderPoint  ,tblDefShops.shop_id, '(' + tblDefShops.shop_code + ')   ' + tblDefShops.shop_name AS Shop, tblDefShops.sort_order, "
            strQry += "      tblDefShops.shop_code, tblDefCombinitions.Combinition_ID FROM         tblDefProductInvLevelNBlock INNER JOIN"
            strQry += " tblProductItem ON tblDefProductInvLevelNBlock.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN  "
            strQry += " tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.Combinition_id INNER JOIN   "
            strQry += " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN "
            strQry += " tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id RIGHT OUTER JOIN"
            strQry += " tblDefShops ON tblDefProductInvLevelNBlock.shop_id = tblDefShops.shop_id"
            strQry += " where  tblProductItem.Product_ID IN (" & lstProduct.SelectedIDs & ")"
            strQry += " AND tblProductItem.Size_ID IN (" & lstSize.SelectedIDs & ")"
            strQry += " AND tblDefCombinitions.Combinition_ID IN (" & lstCombination.SelectedIDs & ")"
            strQry += " AND (tblDefProductInvLevelNBlock.shop_id IN (" & lstShopInfo.SelectedIDs & "))"
            ' This sort differs from the detail query: colour comes before size, and sizes that
            ' share a sort order run in descending field code.
            strQry += " ORDER BY tblDefShops.sort_order, '(' + tblDefShops.shop_code + ')   ' + tblDefShops.shop_name, tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefCombinitions.sort_order, tblDefCombinitions.field_code, tblDefSizes.sort_order, tblDefSizes.field_code desc"

            ' Both calls use new ProductInventoryLevelAndBlockDAL instances. The raw rows are only
            ' an input to MakeSpreadSheet and are never bound.
            DtRecord = New ProductInventoryLevelAndBlockDAL().GetRecords(strQry)
            DtSpreadSheet = New ProductInventoryLevelAndBlockDAL().MakeSpreadSheet(DtRecord, lstLineItems.ListItem.SelectedValue)
            grdAllRecords.DataSource = Nothing
            grdAllRecords.RootTable = Nothing
            grdAllRecords.RetrieveStructure()
            grdAllRecords.DataSource = DtSpreadSheet
            grdAllRecords.RetrieveStructure()
            BlnRecordLoaded = True
            If grdAllRecords.RecordCount > 0 Then
                TabCategoryWiseSalesReport.SelectTab(TabPgResult)
                Me.Cursor = Cursors.Default
                ApplyGridSettings(EnumGrids.Report.ToString)
            Else
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Me.Cursor = Cursors.Default

            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Form Level Events & Control Events"

    ''' <summary>
    ''' The rights list is read first because ApplySecurity and the tab handlers consult it. The
    ''' template combo is filled before GetAllRecords reads its text. ApplySecurity runs last, so
    ''' its Dataload settings decide the final state of Save and Update.
    ''' </summary>
    Private Sub frmSalePersonWiseSalesReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            Me.Label2.AccessibleName = "Title"
            FillCombos()

            FillAllLists()
            SetConfigurationBaseSetting()
            ' Save or Update is offered according to the open tab, before ApplySecurity applies
            ' the rights for Dataload.
            If TabCategoryWiseSalesReport.SelectedTab.Name = TabPgCriteria.Name Then
                btnUpdate.Enabled = False
                btnSave.Enabled = True
            Else
                btnUpdate.Enabled = True
                btnSave.Enabled = False
            End If


            FillCombos()
            GetAllRecords()
            ApplySecurity(EnumDataMode.Dataload)
            lstLineItems.DeSelect()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try

    End Sub

    Private Sub frmSalePersonWiseSalesReport_Activated(sender As Object, e As System.EventArgs) Handles MyBase.Activated
        Try
            SetShopComboOnMDI()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves six buttons, told apart by Name. New and Cancel both only zero the level
    ''' boxes. Errors escaping Save are shown here, and ObjModel is cleared afterwards whatever
    ''' happens.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnSave.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnExit.Click

        Try
            Dim objButton As Button = CType(sender, Button)
            If objButton.Name = btnNew.Name Then
                ReSetControls()
            ElseIf objButton.Name = btnSave.Name Then
                Save()
            ElseIf objButton.Name = btnUpdate.Name Then
                Update()
            ElseIf objButton.Name = btnDelete.Name Then
                Delete()
            ElseIf objButton.Name = btnCancel.Name Then
                ReSetControls()
            ElseIf objButton.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ObjModel = Nothing
        End Try

    End Sub

    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnLast.Click, btnPrevious.Click, btnNext.Click
        Try



        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Ctrl+X closes the form, Ctrl+S saves and Ctrl+Escape zeroes the level boxes, each only while
    ''' the matching button is enabled. As a form KeyDown handler, it receives keys pressed in child
    ''' controls only when the form's KeyPreview is on.
    ''' </summary>
    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If

            ElseIf e.Control = True And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    Save()
                End If

            ElseIf e.Control = True And e.KeyCode = Keys.Escape Then
                If btnCancel.Enabled = True Then
                    ReSetControls()
                End If

            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmSalePersonWiseSalesReport_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize

    End Sub

    ''' <summary>
    ''' Hides Panel2, which the spreadsheet button shows, then loads the detail layout and reapplies
    ''' the detail checkbox to the new columns. Passing Nothing as the event args is harmless
    ''' because the checkbox handler does not read them. AllowEdit follows BlnSpreadSheet, which
    ''' ShowResult cleared, so the detail grid is read-only. If validation fails, the grid keeps its
    ''' previous layout and the edit state that matches it.
    ''' </summary>
    Private Sub btnGenerateReport_Click(sender As System.Object, e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            Panel2.Visible = False
            If IsValidate(EnumDataMode.BrowseData) Then
                ShowResult()
                chkProductDetail_CheckedChanged(chkProductDetail, Nothing)

            End If
            If BlnSpreadSheet = True Then
                grdAllRecords.AllowEdit = InheritableBoolean.True

            Else
                grdAllRecords.AllowEdit = InheritableBoolean.False

            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnRptPrint_Click(sender As System.Object, e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Keeps e.IDs in strShopIDs only when the selection is partial. With 2 of 5 shops selected it
    ''' stores their IDs, and with all 5 selected it stores empty.
    ''' </summary>
    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        Try
            Dim lstSender As uiListControl
            lstSender = CType(sender, uiListControl)
            Dim strCallerName As String = lstSender.Name
            Select Case strCallerName
                Case lstShopInfo.Name
                    If lstSender.ListItem.SelectedItems.Count < lstSender.ListItem.Items.Count Then
                        strShopIDs = e.IDs
                    Else
                        strShopIDs = String.Empty
                    End If

            End Select

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' A chosen template takes shop levels from grdShops. The shop list is cleared and disabled
    ''' along with GrpLevelQty, Generate and the spreadsheet button, and the shop grid is enabled.
    ''' Index 0 reverses each of these. In both cases the shop grid is reloaded for the newly
    ''' selected template name.
    ''' </summary>
    Private Sub cmbTemplate_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbTemplate.SelectedIndexChanged
        Try
            If cmbTemplate.SelectedIndex > 0 Then
                lstShopInfo.ListItem.ClearSelected()
                lstShopInfo.Enabled = False
                GrpLevelQty.Enabled = False
                btnGenerateReport.Enabled = False
                Button1.Enabled = False
                grdShops.Enabled = True
            Else
                lstShopInfo.Enabled = True
                GrpLevelQty.Enabled = True
                btnGenerateReport.Enabled = True
                Button1.Enabled = True
                grdShops.Enabled = False
            End If
            GetAllRecords()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the descriptive columns to match the checkbox, but only while the result grid
    ''' has rows. It is also called directly after each result load so the current choice applies to
    ''' the new columns.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkProductDetail.CheckedChanged


        Try

            If grdAllRecords.RecordCount > 0 Then


                Dim lstSender As CheckBox
                lstSender = CType(sender, CheckBox)
                Dim strCallerName As String = lstSender.Name
                Select Case strCallerName
                    Case chkProductDetail.Name
                        ' The spreadsheet layout uses EnumSpreadSheet positions 2 and 3. The
                        ' detail layout uses EnumGridDetail positions, and with product_code_only
                        ' set, size and colour stay hidden whatever the checkbox says.
                        If BlnSpreadSheet = True Then
                            grdAllRecords.RootTable.Columns(EnumSpreadSheet.ProductName).Visible = lstSender.Checked
                            grdAllRecords.RootTable.Columns(EnumSpreadSheet.Colour).Visible = lstSender.Checked
                        Else
                            grdAllRecords.RootTable.Columns(EnumGridDetail.ProductName).Visible = lstSender.Checked

                            grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = lstSender.Checked
                            grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = lstSender.Checked
                            If GetSystemConfigurationValue("product_code_only").ToUpper() = "TRUE" Then
                                grdAllRecords.RootTable.Columns(EnumGridDetail.Size).Visible = False
                                grdAllRecords.RootTable.Columns(EnumGridDetail.Colour).Visible = False
                            End If
                        End If

                End Select
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Prepares the spreadsheet view. It shows Panel2 and checks optAll before loading, so the
    ''' filter starts at All, then loads and reapplies the detail checkbox once validation passes.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Try
            BlnRecordLoaded = False
            Panel2.Visible = True
            optAll.Checked = True
            If IsValidate(EnumDataMode.Others) Then
                ShowSpreadSheetResult()
                chkProductDetail_CheckedChanged(chkProductDetail, Nothing)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the product, size and colour lists from fresh copies of the cached tables, filtered
    ''' to the selected line items. Selecting items 3 and 5 gives "[line item id] in (3,5)". With
    ''' nothing selected the filter becomes "in (0)", so only rows whose line item id is 0 remain.
    ''' </summary>
    Private Sub lstLineItems_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstLineItems.SelectedIndexChaned
        Try
            Dim DtProduct As DataTable = Nothing
            Dim DtSizes As DataTable = Nothing
            Dim DtCombinition As DataTable = Nothing
            Dim lstStrWhere As String = ""
            Dim strExpression As String


            lstStrWhere = IIf(lstLineItems.SelectedIDs.Trim.Length > 0, lstLineItems.SelectedIDs, 0)


            DtProduct = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Product.ToString), DataTable).Copy()
            DtSizes = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Size.ToString), DataTable).Copy()
            DtCombinition = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Combinition.ToString), DataTable).Copy()

            strExpression = "'[' + [" & DtProduct.Columns(6).ColumnName & "] + ']  ' +[" & DtProduct.Columns(7).ColumnName & "]"
            DtProduct.Columns.Add("Expression", GetType(String), strExpression)


            If DtSizes.Rows(0).Item(2) = gstrComboZeroIndexString Then
                DtSizes.Rows.RemoveAt(0)
            End If

            If DtSizes.Rows(0).Item(2) = gstrComboZeroIndexString Then
                DtSizes.Rows.RemoveAt(0)
            End If

            If DtCombinition.Rows(0).Item(2) = gstrComboZeroIndexString Then
                DtCombinition.Rows.RemoveAt(0)
            End If

            'Bind Product to the selected Line Item 
            lstProduct.ListItem.DisplayMember = DtProduct.Columns("Expression").ColumnName
            lstProduct.ListItem.ValueMember = DtProduct.Columns(2).ColumnName
            lstSize.ListItem.DisplayMember = DtSizes.Columns(3).ColumnName
            lstSize.ListItem.ValueMember = DtSizes.Columns(0).ColumnName
            lstCombination.ListItem.DisplayMember = DtCombinition.Columns(2).ColumnName
            lstCombination.ListItem.ValueMember = DtCombinition.Columns(0).ColumnName
            ' Members are set before the filtered tables are bound. GetFilterDataFromDataTable
            ' receives the filter and an empty sort.
            lstProduct.ListItem.DataSource = GetFilterDataFromDataTable(DtProduct, "[line item id] in (" + lstStrWhere + ")", "")
            lstSize.ListItem.DataSource = GetFilterDataFromDataTable(DtSizes, "[line item id] in (" + lstStrWhere + ")", "")
            lstCombination.ListItem.DataSource = GetFilterDataFromDataTable(DtCombinition, "[line item id] in (" + lstStrWhere + ")", "")

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Filters the spreadsheet columns from index 4 on by the last three characters of each
    ''' caption. A column stays visible when its caption ends with the checked button's text or the
    ''' text is "All". With text "Max", for example, a caption ending "Max" is shown and one ending
    ''' "Min" is hidden. In the detail layout the handler returns at once.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optMax.CheckedChanged, optAll.CheckedChanged, optMin.CheckedChanged, optOpt.CheckedChanged
        Dim strCaption As String = CType(sender, RadioButton).Text
        If BlnSpreadSheet = False Then Return
        For i As Integer = 4 To grdAllRecords.RootTable.Columns.Count - 1
            If grdAllRecords.RootTable.Columns(i).Caption.Substring(grdAllRecords.RootTable.Columns(i).Caption.Length - 3) = strCaption Or strCaption = "All" Then

                grdAllRecords.RootTable.Columns(i).Visible = True
            Else
                grdAllRecords.RootTable.Columns(i).Visible = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' A value above 999999.999 typed into any column after the second (Min onward) is replaced
    ''' with 0 before the cell is committed, matching the limit IsValidate puts on the typed levels.
    ''' For example, 1500000 becomes 0 while 999999 is kept.
    ''' </summary>
    Private Sub grdShops_UpdatingCell(sender As System.Object, e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles grdShops.UpdatingCell

        If e.Column.Index > 1 Then
            If Val(e.Value) > 999999.999 Then e.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Opens the attribute selection dialog for the first selected line item value. On OK,
    ''' lstProduct's rows are replaced with products matching the dialog's clause, shown as
    ''' "(number)   name". Nothing happens without a selected line item.
    ''' </summary>
    Private Sub lstProduct_Magnifire(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstProduct.Magnifire
        Try

            Dim strQuery As String
            If lstLineItems.ListItem.SelectedItems.Count <= 0 Then

                Exit Sub
            End If

            Cursor = Cursors.WaitCursor

            Dim Frm As New frmAttributeSelectionHelp(lstLineItems.ListItem.SelectedValue)

            ApplyStyleSheet(Frm, EnumProjectForms.ProductAttribeSelection)
            Cursor = Cursors.Arrow
            If Frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Frm.WhereClause is appended directly after the column list, so it has to supply
                ' the FROM part as well as any conditions.
                strQuery = " SELECT DISTINCT '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name as Expression, tblDefProducts.product_id as [Product ID]" & Frm.WhereClause
                strQuery += " ORDER BY '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name"

                Dim objDAl As DALReports
                Dim Dt As DataTable
                ' Members are cleared and the source dropped before loading, so the list is never
                ' bound to the old table under the new member names.
                lstProduct.ListItem.DisplayMember = ""
                lstProduct.ListItem.ValueMember = ""
                lstProduct.ListItem.DataSource = Nothing
                objDAl = New DALReports
                Dt = objDAl.GetDataTable(strQuery)

                lstProduct.ListItem.DisplayMember = "Expression"
                lstProduct.ListItem.ValueMember = "product id"
                lstProduct.ListItem.DataSource = Dt

            End If
            ' The dialog is disposed whether it returned OK or not, and the Finally restores the
            ' arrow cursor on every exit.
            Frm.Dispose()
            Exit Sub

        Catch ex As Exception
            Cursor = Cursors.Arrow
            ShowErrorMessage(ex.Message)

        Finally
            Cursor = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' Restores lstProduct to the cached product table filtered by the selected line items,
    ''' replacing any list narrowed through the magnifier. The filter rule matches the line item
    ''' handler, including "in (0)" when nothing is selected.
    ''' </summary>
    Private Sub lstProduct_OnRefresh(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstProduct.OnRefresh
        Dim DtProduct As DataTable = Nothing
        Dim lstStrWhere As String = ""
        Dim strExpression As String


        lstStrWhere = IIf(lstLineItems.SelectedIDs.Trim.Length > 0, lstLineItems.SelectedIDs, 0)


        DtProduct = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Product.ToString), DataTable).Copy()

        strExpression = "'[' + [" & DtProduct.Columns(6).ColumnName & "] + ']  ' +[" & DtProduct.Columns(7).ColumnName & "]"
        DtProduct.Columns.Add("Expression", GetType(String), strExpression)

        'Bind Product to the selected Line Item 

        lstProduct.ListItem.DisplayMember = DtProduct.Columns("Expression").ColumnName
        lstProduct.ListItem.ValueMember = DtProduct.Columns(2).ColumnName

        lstProduct.ListItem.DataSource = GetFilterDataFromDataTable(DtProduct, "[line item id] in (" + lstStrWhere + ")", "")

    End Sub

    ''' <summary>
    ''' Selects the line item and product from the product code control. A size or combination ID of
    ''' 0 selects every entry in that list instead of one. Errors are ignored.
    ''' </summary>
    Private Sub txtProductTo_GetProduct(ByVal sender As uiCtrlProductCode) Handles txtProductTo.GetProduct
        Try
            lstLineItems.SelectItemsByIDs(sender.LineItemID)
            lstProduct.SelectItemsByIDs(sender.ProductID)
            If sender.SizeID = 0 Then
                lstSize.SelectAll()
            Else
                lstSize.SelectItemsByIDs(sender.SizeID)
            End If

            If sender.CombinitionID = 0 Then
                lstCombination.SelectAll()
            Else
                lstCombination.SelectItemsByIDs(sender.CombinitionID)
            End If


        Catch ex As Exception

        End Try
    End Sub

    Private Sub TabPgCriteria_Enter(sender As System.Object, e As System.EventArgs) Handles TabPgCriteria.Enter
        ' Under Mono the first tab is entered when the screen is shown in the main window, before
        ' Load has read the rights; Load sets the buttons then.
        If mobjControlList Is Nothing Then Exit Sub
        ' Without the btnSave right, only Save is turned off and Update keeps its current state.
        ' With the right, Save is on and Update is off.
        If mobjControlList.Item("btnSave") Is Nothing = True Then
            btnSave.Enabled = False
        Else
            btnUpdate.Enabled = False
            btnSave.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' On entering the results, Update follows its right and Save goes off. Editing is switched on
    ''' here only for the spreadsheet layout; for the detail layout it stays as Generate left it.
    ''' </summary>
    Private Sub TabPgResult_Enter(sender As System.Object, e As System.EventArgs) Handles TabPgResult.Enter
        If mobjControlList.Item("btnUpdate") Is Nothing = True Then
            btnUpdate.Enabled = False
        Else
            btnUpdate.Enabled = True

        End If
        btnSave.Enabled = False
        If BlnSpreadSheet = True Then
            grdAllRecords.AllowEdit = InheritableBoolean.True
        End If

    End Sub

    ''' <summary>
    ''' Applies the same caption filter as the four option buttons, for RadioButton1's text.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged_1(sender As System.Object, e As System.EventArgs) Handles RadioButton1.CheckedChanged
        Dim strCaption As String = CType(sender, RadioButton).Text
        If BlnSpreadSheet = False Then Return
        For i As Integer = 4 To grdAllRecords.RootTable.Columns.Count - 1
            If grdAllRecords.RootTable.Columns(i).Caption.Substring(grdAllRecords.RootTable.Columns(i).Caption.Length - 3) = strCaption Or strCaption = "All" Then

                grdAllRecords.RootTable.Columns(i).Visible = True
            Else
                grdAllRecords.RootTable.Columns(i).Visible = False
            End If
        Next
    End Sub
#End Region



End Class
