' Sets up the point-of-sale cash flow form. It configures the record grid's captions, hidden
' columns, date formats and summed totals, and sets which buttons are enabled from the data mode
' and the user's group. It also fills the shop list by group type, deletes the selected grid row
' through the DAL, and finds a shop's last closing date. Grid columns are reached by fixed
' position, so ApplyGridSettings and Delete both depend on the bound data keeping its column
' order. Delete reads cells 0, 2 and 16. ApplySecurity checks mobjControlList, looked up by
' control name, to decide which buttons may be used, and it may call itself to force View mode.
Imports System.Data.SqlClient
Imports Zenbevel.Utility.Utility
Imports Zenbevel.Utility
Imports Zenbevel.DAL
Imports Zenbevel.Utility.ModUtlGlobalFunctions
Imports Zenbevel.Utility.ModUtlVariables
Imports System.Windows.Forms
Imports System.Net.Mail
Partial Public Class frmPOSCashFlow
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Implements IReportsInterface

#Region "Interface Methods"
    ''' <summary>
    ''' Every column is addressed by index, so the bound data must have at least 22 columns in this
    ''' order. Captions are given hard-coded defaults first, then ApplyGridCaptions runs, then the
    ''' two date formats are set last.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        ' The three ID columns are only hidden. Delete still reads cells 0 and 2 from them, so
        ' they must stay in the grid.
        grdAllRecords.RootTable.Columns(0).Visible = False
        grdAllRecords.RootTable.Columns(1).Visible = False
        grdAllRecords.RootTable.Columns(2).Visible = False
        grdAllRecords.RootTable.Columns(0).Caption = "SDR ID"
        grdAllRecords.RootTable.Columns(1).Caption = "Print"
        grdAllRecords.RootTable.Columns(2).Caption = "Shop ID"
        grdAllRecords.RootTable.Columns(3).Caption = "Shop Code"
        grdAllRecords.RootTable.Columns(4).Caption = "Date"
        grdAllRecords.RootTable.Columns(5).Caption = "PC-5000"
        grdAllRecords.RootTable.Columns(6).Caption = "PC-1000"
        grdAllRecords.RootTable.Columns(7).Caption = "PC-500"
        grdAllRecords.RootTable.Columns(8).Caption = "PC-100"
        grdAllRecords.RootTable.Columns(9).Caption = "PC-50"
        ' Column 11 is captioned PC-10 and column 10 PC-20, so the data source places the 20
        ' denomination before the 10.
        grdAllRecords.RootTable.Columns(11).Caption = "PC-10"
        grdAllRecords.RootTable.Columns(10).Caption = "PC-20"
        grdAllRecords.RootTable.Columns(12).Caption = "PC-Other"
        grdAllRecords.RootTable.Columns(13).Caption = "Message"
        grdAllRecords.RootTable.Columns(14).Caption = "Transaction Time"
        grdAllRecords.RootTable.Columns(15).Caption = "Shift Name"
        grdAllRecords.RootTable.Columns(16).Caption = "POS Name"
        grdAllRecords.RootTable.Columns(17).Caption = "Submitted Cash"
        grdAllRecords.RootTable.Columns(18).Caption = "System Cash"
        grdAllRecords.RootTable.Columns(19).Caption = "Physical Cash"
        grdAllRecords.RootTable.Columns(20).Caption = "Cash Difference"
        grdAllRecords.RootTable.Columns(21).Caption = "Closing Balance"

        ' Every column's display format is cleared first. Only columns 4 and 14 get a format back,
        ' at the end of this method.
        grdAllRecords.RootTable.Columns(0).FormatString = ""
        grdAllRecords.RootTable.Columns(1).FormatString = ""
        grdAllRecords.RootTable.Columns(2).FormatString = ""
        grdAllRecords.RootTable.Columns(3).FormatString = ""
        grdAllRecords.RootTable.Columns(4).FormatString = ""
        grdAllRecords.RootTable.Columns(5).FormatString = ""
        grdAllRecords.RootTable.Columns(6).FormatString = ""
        grdAllRecords.RootTable.Columns(7).FormatString = ""
        grdAllRecords.RootTable.Columns(8).FormatString = ""
        grdAllRecords.RootTable.Columns(9).FormatString = ""
        grdAllRecords.RootTable.Columns(10).FormatString = ""
        grdAllRecords.RootTable.Columns(11).FormatString = ""
        grdAllRecords.RootTable.Columns(10).FormatString = ""
        grdAllRecords.RootTable.Columns(12).FormatString = ""
        grdAllRecords.RootTable.Columns(13).FormatString = ""
        grdAllRecords.RootTable.Columns(14).FormatString = ""
        grdAllRecords.RootTable.Columns(15).FormatString = ""
        grdAllRecords.RootTable.Columns(16).FormatString = ""
        grdAllRecords.RootTable.Columns(17).FormatString = ""
        grdAllRecords.RootTable.Columns(18).FormatString = ""
        grdAllRecords.RootTable.Columns(19).FormatString = ""
        grdAllRecords.RootTable.Columns(20).FormatString = ""
        grdAllRecords.RootTable.Columns(21).FormatString = ""

        ' Sum aggregates are set on the denomination columns 5 to 12 and the cash columns 17 to
        ' 21. Their totals use the .NET "n" numeric format, with group separators and decimals.
        ' Columns 13 to 16 (message, time, shift, POS) are not summed.
        grdAllRecords.RootTable.Columns(5).TotalFormatString = "n"
        grdAllRecords.RootTable.Columns(5).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(6).TotalFormatString = "n"
        grdAllRecords.RootTable.Columns(6).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(7).TotalFormatString = "n"
        grdAllRecords.RootTable.Columns(7).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(8).TotalFormatString = "n"
        grdAllRecords.RootTable.Columns(8).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(9).TotalFormatString = "n"
        grdAllRecords.RootTable.Columns(9).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(10).TotalFormatString = "n"
        grdAllRecords.RootTable.Columns(10).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(11).TotalFormatString = "n"
        grdAllRecords.RootTable.Columns(11).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(10).TotalFormatString = "n"
        grdAllRecords.RootTable.Columns(10).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(12).TotalFormatString = "n"
        grdAllRecords.RootTable.Columns(12).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(17).TotalFormatString = "n"
        grdAllRecords.RootTable.Columns(17).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(18).TotalFormatString = "n"
        grdAllRecords.RootTable.Columns(18).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(19).TotalFormatString = "n"
        grdAllRecords.RootTable.Columns(19).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(20).TotalFormatString = "n"
        grdAllRecords.RootTable.Columns(20).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(21).TotalFormatString = "n"
        grdAllRecords.RootTable.Columns(21).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

        ' Runs after the hard-coded defaults, keyed by this form's Name and the grid name, and
        ' before the date formats below.
        ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords)

        ' Adds a 12-hour time with seconds and an AM/PM designator (hh, tt) to the global display
        ' date format.
        grdAllRecords.RootTable.Columns(4).FormatString = Utility.Utility.gstrDisplayDateFormat & " hh:mm:ss tt"

        grdAllRecords.RootTable.Columns(14).FormatString = Utility.Utility.gstrDisplayDateFormat & " hh:mm:ss tt"

    End Sub

    ''' <summary>
    ''' Switches buttons, navigation and the grid on or off for the requested mode. Non-View modes
    ''' are first sent back to View for Shop and Manager users (unless the decrypted Version value
    ''' is 1) and for other users whose shop group ID is 1.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' Shop and Manager users are forced into View mode unless the decrypted "Version"
            ' configuration value equals 1. The Or evaluates both group checks.
            If (gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Shop Or gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Manager) AndAlso SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") <> 1 Then
                If Mode <> EnumDataMode.View Then
                    ' The recursive call passes View, which fails the Mode <> View test, so it
                    ' recurses only one level. Exit Sub stops the requested mode from being
                    ' applied afterwards.
                    ApplySecurity(Utility.EnumDataMode.View)
                    Exit Sub
                End If
            Else
                ' All other users whose shop group ID is 1 are held in View mode the same way.
                If gObjUserInfo.ShopInfo.shopGroup.ShopGroupID = 1 Then
                    If Mode <> EnumDataMode.View Then
                        ApplySecurity(Utility.EnumDataMode.View)
                        Exit Sub
                    End If
                End If
            End If

            ' View mode is browse-only here: every entry button is off, and the grid stays enabled
            ' for picking records.
            If Mode.ToString = EnumDataMode.View.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                ' View mode sets up navigation as for Edit rather than passing its own mode.
                SetNavigationButtons(EnumDataMode.Edit)
                grdAllRecords.Enabled = True

            ElseIf Mode.ToString = EnumDataMode.Add.ToString Then
                btnNew.Enabled = False
                ' A Nothing entry in mobjControlList means the user has no right to the control,
                ' so the button stays off. The Update, Delete, Export, Print and chkSystemCash
                ' checks below follow the same rule.
                If mobjControlList("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = False
            ElseIf Mode.ToString = EnumDataMode.Update.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False

                If mobjControlList("btnUpdate") Is Nothing Then
                    btnUpdate.Enabled = False
                Else
                    btnUpdate.Enabled = True
                End If
                If mobjControlList("btnDelete") Is Nothing Then
                    btnDelete.Enabled = False
                Else
                    btnDelete.Enabled = True
                End If
                btnCancel.Enabled = False
                SetNavigationButtons(EnumDataMode.Delete)
                grdAllRecords.Enabled = True
            ElseIf Mode.ToString = EnumDataMode.Delete.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
            End If

            ' Export and Print are only ever turned off here, never on, so a permitted button
            ' keeps its earlier state.
            If mobjControlList("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False
            ' The system cash check box is shown when the user has the control entry or is in the
            ' Shop group. Both branches uncheck it and hide fraSysCash, so the frame always starts
            ' hidden.
            If Not mobjControlList("chkSystemCash") Is Nothing Or gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Shop Then
                chkSystemCash.Visible = True
                chkSystemCash.Checked = False
                fraSysCash.Visible = False
            Else
                chkSystemCash.Visible = False
                chkSystemCash.Checked = False
                fraSysCash.Visible = False
            End If


        Catch ex As Exception
            ' Errors are passed on to the caller, which must handle them.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Builds a fresh model from the grid's current row and returns whatever
    ''' POSCashFlowManagementDAL.DeleteData reports. It replaces the form-level mobjModel, so any
    ''' model held before the call is lost.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        'Enter This code in each form
        mobjModel = New Model.ModelDailyCashFlow
        ' Val reads the leading digits of the hidden Shop ID cell: "12" gives 12, and empty text
        ' gives 0.
        mobjModel.Shop.ShopID = Val(grdAllRecords.GetRow.Cells(2).Text.ToString) 'Shop ID
        ' Cell 16 carries the POS Name caption, but its text is stored as the model's POSCode.
        mobjModel.POSCode = grdAllRecords.GetRow.Cells(16).Text.ToString 'POS Code
        mobjModel.SDRID = grdAllRecords.GetRow.Cells(0).Text.ToString 'SDR ID
        ' The current user's ID goes into the activity log entry for this delete.
        mobjModel.ActivityLog.UserID = gObjUserInfo.UserID
        Dim blnDeleted As Boolean
        Dim objDaily As New DAL.POSCashFlowManagementDAL
        blnDeleted = objDaily.DeleteData(mobjModel)
        'Enter This Code in each form
        Return blnDeleted
    End Function

    ''' <summary>
    ''' Binds the shop list from the cached ShopInfo table in the global hash table. Users outside
    ''' the Shop, Manager and SalesAdministrator groups leave the list untouched.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim dtTemp As DataTable
            Dim strCondition As String = ""

            If gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Shop Or gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Manager Then
                Me.UilstShop.ListItem.DataSource = Nothing
                Me.UilstShop.ListItem.DisplayMember = "Shop"
                Me.UilstShop.ListItem.ValueMember = "Shop ID"
                ' A copy is bound, so removing the placeholder row below doesn't change the cached
                ' table other forms use.
                dtTemp = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.ShopInfo.ToString), DataTable).Copy
                ' When the first row is the combo placeholder text it is dropped, so index 0
                ' selects a real shop.
                If dtTemp.Rows(0)("Shop") = gstrComboZeroIndexString Then
                    dtTemp.Rows.RemoveAt(0)
                End If
                Me.UilstShop.ListItem.DataSource = dtTemp
                Me.UilstShop.ListItem.SelectedIndex = 0
            ElseIf gObjUserInfo.GroupInfo.GroupType = EnumGroupType.SalesAdministrator Then
                dtTemp = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.ShopInfo.ToString), DataTable).Copy
                ' A sales administrator sees only their own shop. For example, ShopID 7 gives the
                ' filter "[Shop ID] = 7", and the view holds that one row.
                Dim dvSearchResults As DataView = GetFilterDataFromDataTable(dtTemp, "[Shop ID] = " & gObjUserInfo.ShopInfo.ShopID, "")
                Me.UilstShop.ListItem.DisplayMember = "Shop"
                Me.UilstShop.ListItem.ValueMember = "Shop ID"
                Me.UilstShop.ListItem.DataSource = dvSearchResults
                Me.UilstShop.ListItem.SelectedIndex = 0

            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        ' Add Your code here 
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        ' Add Your code here 
    End Sub
#End Region
    ''' <summary>
    ''' Returns the latest Dated value in tblDefShopOpenBalance for the shop. When there is none, it
    ''' falls back to the BUSINESS_START_DATE setting at 11:59 PM.
    ''' </summary>
    Public Function GetShopLastClosing(ByVal ShopID As Integer) As DateTime
        Dim objDAl As New DALReports
        Dim strQry As String
        Dim dr As DataRow
        Try

            ' MAX still returns one row when the shop has no records, with NULL in it, so the
            ' IsDBNull branch covers the no-history case.
            strQry = " Select max(Dated) as closing_date from tblDefShopOpenBalance  " & _
                     "Where shop_id ='" & ShopID & "'"

            dr = objDAl.ReturnDataRow(strQry, Nothing)

            If dr IsNot Nothing Then
                If IsDBNull(dr(0)) Then
                    ' The setting text gets " 11:59 PM" appended and is parsed by CDate under the
                    ' current culture, so it must be a date string CDate accepts, or the call
                    ' throws.
                    Return CDate(Utility.Utility.GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59 PM")
                Else
                    Return CDate(dr(0))
                End If
            Else
                ' Same fallback for when the DAL returns no row at all.
                Return CDate(Utility.Utility.GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59 PM")

            End If


        Catch ex As Exception
            Throw ex
        Finally
            strQry = Nothing
            objDAl = Nothing
            dr = Nothing
        End Try
    End Function
End Class
