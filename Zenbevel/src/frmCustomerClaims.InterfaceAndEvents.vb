' Runs a customer claims form with tabs for entering a new claim, searching existing claims and
' viewing the products of a selected claim. On load it reads the form's security control list,
' fills the shop and status lists, and picks a starting tab and button mode from the user's group
' type; ApplySecurity and SetNavigationButtons then set the toolbar for that mode. Products picked
' through the product-code control collect in the form-level table mobjDTProducts, which backs the
' new-claim grid and is read back row by row on save. Shop choices arrive through list events into
' strShops, which search and save use for users whose group type is not 3, while group-type-3
' users are held to their own shop. Each search, detail lookup, reset and save builds a fresh
' CustomerClaimsModel in mobjModel before calling CustomerClaimsDAL.
Imports Janus.Windows.GridEX
Imports DAL
Imports Model
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports Utility

Partial Public Class frmCustomerClaims
    Inherits System.Windows.Forms.Form

    Implements IGeneral

#Region "User Defined Methods"

#Region "Standard Methods for Form Mode Settings"

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub

    ''' <summary>
    ''' Sets the enabled state of the toolbar buttons for the given mode and then hides export and
    ''' print where the security list does not grant them. A mode other than the four tested leaves
    ''' the record buttons as they were but still runs the export and print checks.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

        Try


            ' Modes are matched by their enum names as strings, which picks the same branch as
            ' comparing the values directly.
            If Mode.ToString = EnumDataMode.View.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False

                ' View mode maps to the SearchView navigation state, which switches off all four
                ' record-navigation buttons.
                SetNavigationButtons(EnumDataMode.SearchView)

            ElseIf Mode.ToString = EnumDataMode.NONE.ToString Then

                btnNew.Enabled = False

                ' In NONE mode Save is enabled only when mobjControlList holds an entry for
                ' btnSave, so Load must fill that list before the first call here.
                If mobjControlList("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If

                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False

                SetNavigationButtons(Mode)

            ElseIf Mode.ToString = EnumDataMode.SearchView.ToString Then

                btnNew.Enabled = True

                btnSave.Enabled = False

                If mobjControlList("btnUpdate") Is Nothing Then
                    btnUpdate.Enabled = False
                Else
                    btnUpdate.Enabled = False
                End If

                If mobjControlList("btnDelete") Is Nothing Then
                    btnDelete.Enabled = False
                Else
                    btnDelete.Enabled = False
                End If

                btnCancel.Enabled = False

                SetNavigationButtons(Mode)


            ElseIf Mode.ToString = EnumDataMode.NEW.ToString Then

                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False

                SetNavigationButtons(Mode)

            End If

            ' Export and print on all three grid bars are only ever switched off here, never on,
            ' so when the security list has the entry they keep whatever state they already had.
            If mobjControlList("btnExport") Is Nothing Then
                Me.UiCtrlGridBar1.btnExport.Enabled = False
                Me.UiCtrlGridBar2.btnExport.Enabled = False
                Me.UiCtrlGridBar3.btnExport.Enabled = False
            End If

            If mobjControlList("btnPrint") Is Nothing Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
                Me.UiCtrlGridBar2.btnPrint.Enabled = False
                Me.UiCtrlGridBar3.btnPrint.Enabled = False
            End If


        Catch ex As System.Exception

            ' Errors go back to the caller; Load reports them through its own handler.
            Throw ex

        End Try

    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

        ' The data source is cleared before the display and value column names are set, so the new
        ' binding uses the "Shop" and "Shop ID" columns of the GetShops result.
        ui_lstShops.ListItem.DataSource = Nothing
        ui_lstShops.ListItem.DisplayMember = "Shop"
        ui_lstShops.ListItem.ValueMember = "Shop ID"
        ui_lstShops.ListItem.DataSource = (New DAL.AtsInventorySnapshotDal).GetShops(gObjUserInfo)

        Me.Ui_lstSelectedCCF.ListItem.Items.Clear()

        ' The first entry is a prompt and is selected by default through index 0; the real
        ' statuses follow it.
        Me.Ui_lstSelectedCCF.ListItem.Items.Add("Select Any Value .. ")
        Me.Ui_lstSelectedCCF.ListItem.Items.Add("To be dispatched at HO")
        Me.Ui_lstSelectedCCF.ListItem.Items.Add("To be received at HO")
        Me.Ui_lstSelectedCCF.ListItem.Items.Add("To be decided at HO")
        Me.Ui_lstSelectedCCF.ListItem.Items.Add("To be sent back to Shop")
        Me.Ui_lstSelectedCCF.ListItem.Items.Add("To be received back at Shop")
        Me.Ui_lstSelectedCCF.ListItem.Items.Add("To be verified at HO")
        Me.Ui_lstSelectedCCF.ListItem.Items.Add("Closed CCF")
        Me.Ui_lstSelectedCCF.ListItem.Items.Add("Time Barred CCF")

        Me.Ui_lstSelectedCCF.ListItem.SelectedIndex = 0


    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate


    End Function

    ''' <summary>
    ''' Starts a new-claim entry: a fresh model carries the shop IDs so the DAL can return the next
    ''' claim number, and the entry, member and date boxes are cleared or set to server time.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

        mobjModel = New CustomerClaimsModel

        ' Group-type-3 users use their own shop; others use whatever IDs the shop list last
        ' reported into strShops.
        If Not gObjUserInfo.GroupInfo.GroupType = 3 Then
            mobjModel.ShopIDs = strShops
        Else
            mobjModel.ShopIDs = gObjUserInfo.ShopInfo.ShopID
        End If

        ' Reads the first cell of the first row, so GetLatestERFNo must return at least one row or
        ' this line throws.
        Ui_txtNewErfNo.Text = New DAL.CustomerClaimsDAL().GetLatestERFNo(mobjModel).Rows(0).Item(0).ToString
        Ui_txtNewErfInvoiceNo.Text = ""
        ' The issue date gets only the date part of the server time, while the search and date
        ' boxes below get the full server date and time.
        Ui_txtNewErfIssueDate.Value = FormatDateTime(CBOCollectionDAL.GetServerDateTime, DateFormat.ShortDate)
        Ui_txtMember.Text = ""
        Ui_txtNewErfMemberName.Text = ""
        Ui_txtNewErfMemberPhone.Text = ""
        Ui_txtNewErfMemberID.Text = ""
        Ui_txtErfComments.Text = ""
        Ui_grdNewERF.DataSource = Nothing
        Ui_txtFromDateSearch.Value = CBOCollectionDAL.GetServerDateTime
        Ui_txtToDateSearch.Value = CBOCollectionDAL.GetServerDateTime
        Ui_txtDate.Value = CBOCollectionDAL.GetServerDateTime

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    ''' <summary>
    ''' Marks both member lookup boxes as shop-user for group type 3 and clears the flag for every
    ''' other group.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

        If ModUtlVariables.gObjUserInfo.GroupInfo.GroupType = "3" Then
            Ui_txtMemberNoSearch.IsShopUser = True
            Ui_txtMember.IsShopUser = True
        Else
            Ui_txtMemberNoSearch.IsShopUser = False
            Ui_txtMember.IsShopUser = False

        End If

    End Sub

    ''' <summary>
    ''' Switches off the four record-navigation buttons in NONE and SearchView; any other mode,
    ''' including NEW, leaves them unchanged.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.NONE Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.SearchView Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            End If

        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

#End Region

#End Region

#Region "Form Events"

    Private Sub frmCustomerClaims_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' The order matters: the security list is loaded first because ApplySecurity reads it, and the
    ''' lists are filled before the mode is applied. Group-type-3 users get the shop list hidden,
    ''' member lookup filtered to their shop, the new-claim tab in NONE mode and a fresh claim
    ''' number; others open on the search tab in View mode.
    ''' </summary>
    Private Sub frmCustomerClaims_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            mobjControlList = GetFormSecurityControls(Me.Name)

            FillCombos()
            SetConfigurationBaseSetting()

            If gObjUserInfo.GroupInfo.GroupType = 3 Then

                ui_lstShops.Visible = False

                Ui_txtMember.FilterByShopID = gObjUserInfo.ShopInfo.ShopID
                TabCustomerClaims.SelectedTab = Me.TabPageNewCustomerClaims
                ApplySecurity(EnumDataMode.NONE)
                ReSetControls()
            Else
                TabCustomerClaims.SelectedTab = Me.TabPageCCFSearch
                ApplySecurity(EnumDataMode.View)
            End If

            ' Product_ID is added fourth, so it sits at index 3, the index the grid hides, the
            ' duplicate check compares and Save reads; reordering these columns would shift all of
            ' those.
            mobjDTProducts = Nothing
            mobjDTProducts = New DataTable

            mobjDTProducts.Columns.Add("Product_Code", Type.GetType("System.String"), "")
            mobjDTProducts.Columns.Add("Product_Name", Type.GetType("System.String"), "")
            mobjDTProducts.Columns.Add("Comments", Type.GetType("System.String"), "")
            mobjDTProducts.Columns.Add("Product_ID", Type.GetType("System.Int64"), "")

            ' This column holds no data and exists only to show a per-row Delete button.
            mobjDTProducts.Columns.Add("btnRowDelete", Type.GetType("System.String"), "")

            Ui_grdNewERF.DataSource = mobjDTProducts
            Ui_grdNewERF.RetrieveStructure()

            Ui_grdNewERF.RootTable.Columns(3).Visible = False
            Ui_grdNewERF.RootTable.Columns("btnRowDelete").ButtonStyle = ButtonStyle.ImageAndText
            Ui_grdNewERF.RootTable.Columns("btnRowDelete").ButtonText = "Delete"
            Ui_grdNewERF.RootTable.Columns("btnRowDelete").Caption = String.Empty
            Ui_grdNewERF.EmptyRows = False

        Catch ex As System.Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub
#End Region


#Region "Control Events"

    ''' <summary>
    ''' Builds search criteria from the search tab and shows the matching claims on the results tab.
    ''' The number range is set only when the From box has text, in which case the To box is taken
    ''' as it is, even if empty.
    ''' </summary>
    Private Sub Ui_cmdDetailSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ui_cmdDetailSearch.Click
        Dim ObjDataTable As Object

        mobjModel = New CustomerClaimsModel

        With mobjModel

            If Not Ui_txtERFNoSarchFrom.Text.Trim = "" Then
                .CCFNoSearchFrom = Ui_txtERFNoSarchFrom.Text.Trim
                .CCFNoSearchTo = Ui_txtERFNoSearchTo.Text.Trim
            End If

            .FromDateSearch = CDate(Me.Ui_txtFromDateSearch.Text)
            .ToDateSearch = CDate(Me.Ui_txtToDateSearch.Text)
            .MemberSearch = Me.Ui_txtMemberNoSearch.Text

            ' DateFlag is 0 when the All box is ticked and 1 otherwise, so the date range is sent
            ' in both cases.
            If Me.Ui_chkAllSearch.Checked = True Then
                .DateFlag = 0
            Else
                .DateFlag = 1
            End If

            If Me.Ui_optPendingCCF.Checked = True Then
                .CCFStatus = "Pending"
                .SelectedCCF = ""
            Else
                .CCFStatus = "Selected"
                .SelectedCCF = Me.Ui_lstSelectedCCF.SelectedItems
            End If

            If gObjUserInfo.GroupInfo.GroupType = 3 Then
                .ShopIDs = gObjUserInfo.ShopInfo.ShopID
            Else

                ' A non-shop user who has picked no shop gets a validation message and the search
                ' stops before any database call.
                If strShops = "" Then
                    ShowValidationMessage(GetMessageString("gMsgShopSelectionValidation"))
                    ui_lstShops.Focus()
                    Exit Sub
                End If

                .ShopIDs = strShops
            End If

            .User = ModUtlVariables.gObjUserInfo

        End With

        ObjDataTable = (New CustomerClaimsDAL).SearchRecords(mobjModel)

        ' Binding the results fires SelectionChanged, which loads the product detail of the
        ' current row.
        Me.Ui_grdERF.DataSource = ObjDataTable

        Me.TabCustomerClaims.SelectedTab = Me.TabSearchResults

    End Sub

    ''' <summary>
    ''' The list control reports all selected IDs as a single value in e.IDs, kept for later search,
    ''' save and reset.
    ''' </summary>
    Private Sub ui_lstShops_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles ui_lstShops.SelectedIndexChaned
        strShops = e.IDs
    End Sub

    Private Sub Ui_lstSelectedCCF_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles Ui_lstSelectedCCF.SelectedIndexChaned
        strSelectedCCF = e.IDs
    End Sub

    ''' <summary>
    ''' Only for the total row: a caption is looked up in the shared data dictionary under the
    ''' GridRowCount entry, in the column named by the current system language, then followed by the
    ''' sum of column 3. With a caption of "Rows" and a column sum of 12 the cell reads "Rows (12)
    ''' "; with no dictionary row it reads " (12) ".
    ''' </summary>
    Private Sub Ui_grdERF_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles Ui_grdERF.LoadingRow
        Dim ObjDataView As DataView = Nothing

        Try
            If e.Row.RowType = RowType.TotalRow Then

                ObjDataView = Utility.GetFilterDataFromDataTable(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.DataDictionary.ToString), "[Control Type]= 'DataDictionary'  AND [Control Name] = 'GridRowCount'", "")

                Dim strValue As String = String.Empty
                If ObjDataView IsNot Nothing AndAlso ObjDataView.Count <> 0 Then
                    strValue = ObjDataView.Item(0).Item(ObjDataView.Table.Columns(gstrSystemLanguage).ColumnName)
                End If

                e.Row.Cells(3).Text = strValue & " (" & Me.Ui_grdERF.GetTotal(Me.Ui_grdERF.RootTable.Columns(3), AggregateFunction.Sum) & ") "

            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the products of the selected claim into the detail grid, taking the claim ID from cell
    ''' 0 and the shop from cell 2 of the results row, so it relies on that column order from
    ''' SearchRecords.
    ''' </summary>
    Private Sub Ui_grdERF_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ui_grdERF.SelectionChanged
        Dim ObjDataTable As Object


        If Me.Ui_grdERF.GetRow Is Nothing Then Exit Sub
        ' The total row has no claim of its own, so selection is moved to the row above it
        ' instead.
        If (Me.Ui_grdERF.GetRow.RowType = RowType.TotalRow) Then

            Me.Ui_grdERF.Row = Me.Ui_grdERF.Row - 1

        Else
            If Me.Ui_grdERF.RowCount <= 0 Then Exit Sub

            mobjModel = New CustomerClaimsModel

            With mobjModel
                .ERFID = CInt(Me.Ui_grdERF.GetRow.Cells(0).Text())
                .ShopIDs = CStr(Me.Ui_grdERF.GetRow.Cells(2).Text())
            End With

            ObjDataTable = (New CustomerClaimsDAL).SearchRecordsDetail(mobjModel)

            Me.Ui_grdErfProducts.DataSource = ObjDataTable

        End If

    End Sub

    ''' <summary>
    ''' The first tab gets NONE mode so Save can be enabled; every other tab gets View mode. Tab
    ''' positions 1 and 3 also force the selected-status option and run ProcessTabPage.
    ''' </summary>
    Private Sub TabCCFProcessing_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabCustomerClaims.Click
        If TabCustomerClaims.SelectedIndex <> 0 Then
            ApplySecurity(EnumDataMode.View)
        Else
            ApplySecurity(EnumDataMode.NONE)

        End If

        If TabCustomerClaims.SelectedIndex() = 1 Then
            Ui_optSelectedCCF.Checked = True
        End If

        If TabCustomerClaims.SelectedIndex() = 3 Then
            ProcessTabPage()
        End If

    End Sub

    ''' <summary>
    ''' Saves the claim built from the new-claim grid and entry boxes. An empty grid stops it with a
    ''' message; the confirmation prompt appears only when the global flag asks for it, and
    ''' otherwise the answer counts as Yes.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Try

            If Ui_grdNewERF.RowCount <= 0 Then
                ShowValidationMessage(GetMessageString("gMsgEnterPrdCdInGrdCnt"))
                Ui_txtProductCode.Focus()
                Exit Sub
            End If

            Dim RowProduct As Janus.Windows.GridEX.GridEXRow
            Dim ObjProduct As Product

            Dim Result As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.Yes
            If gblnShowSaveConfirmationMessages = True Then
                Result = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
            End If

            If (Result = Windows.Forms.DialogResult.Yes) Then

                mobjModel = New CustomerClaimsModel

                ' Each grid row becomes a Product from cells 0, 1 and 3 (code, name, ID); the
                ' Comments column is not copied to the product.
                For Each RowProduct In Ui_grdNewERF.GetRows

                    ObjProduct = New Product

                    With ObjProduct
                        .ItemName = RowProduct.Cells(1).Value
                        .ProductCode = RowProduct.Cells(0).Value
                        .ProductID = RowProduct.Cells(3).Value

                    End With

                    mobjModel.ProductInfo.Add(ObjProduct)

                Next
                If gObjUserInfo.GroupInfo.GroupType = 3 Then
                    mobjModel.ShopIDs = gObjUserInfo.ShopInfo.ShopID
                Else
                    mobjModel.ShopIDs = strShops
                End If
                ' An empty member box sends 0; otherwise the box text, such as "57", is converted
                ' to the member ID.
                mobjModel.Member.MemberID = IIf(Ui_txtNewErfMemberID.Text = "", 0, Ui_txtNewErfMemberID.Text)
                ' The claim number comes from the box filled by ReSetControls and the invoice
                ' number from its own box.
                mobjModel.ERFID = Me.Ui_txtNewErfNo.Text
                mobjModel.ERFNO = Me.Ui_txtNewErfInvoiceNo.Text
                mobjModel.IssueDate = Me.Ui_txtNewErfIssueDate.Value
                mobjModel.Comments = Me.Ui_txtComments.Text

                mobjModel.ActivityLog.FormAction = "Save"
                mobjModel.ActivityLog.ScreenTitle = "Costomer Claims"
                mobjModel.ActivityLog.LogDate = Date.Now
                mobjModel.ActivityLog.LogGroup = "Shop Activities"
                mobjModel.ActivityLog.UserID = ModUtlVariables.gObjUserInfo.UserID

                ' On success the claim number is shown, ReSetControls fetches the next number and
                ' detaches the grid, and the product table is emptied; the next product pick binds
                ' the grid to the same table again. On a False result the form is left as it is.
                If New DAL.CustomerClaimsDAL().AddRcords(mobjModel) Then

                    ShowInformationMessage(GetMessageString("gMsgCClaimPosted") & "[ " & Me.Ui_txtNewErfNo.Text.Trim & "  ]" & GetMessageString("gMsgCClaimHasPosted"))
                    ReSetControls()
                    mobjDTProducts.Clear()

                End If

            End If


        Catch ex As System.Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Adds the picked product to the new-claim table unless its ID is already there. The row takes
    ''' the current comments text, and the grid is rebound, refetched and moved to the last row so
    ''' the new product is in view.
    ''' </summary>
    Private Sub txtProductCode_GetProduct(ByVal sender As uiCtrlProductCode) Handles txtProductCode.GetProduct

        Dim Counter As Integer
        Dim RecExists As Integer

        Dim DR As DataRow

        Try

            RecExists = 1

            If mobjDTProducts.Rows.Count > 0 Then
                For Counter = 0 To mobjDTProducts.Rows.Count - 1
                    ' IDs are compared as numbers, so a stored "1042" matches a ProductItemID of
                    ' 1042 and the product is treated as a duplicate.
                    If CDbl(mobjDTProducts.Rows(Counter).Item(3).ToString) = txtProductCode.ProductItemID Then
                        RecExists = 0
                        Exit For
                    End If
                Next

                If RecExists = 0 Then

                    ShowInformationMessage(GetMessageString("gMsgProdExistsInGridValidation"))

                    Exit Sub

                End If
            End If


            DR = mobjDTProducts.NewRow
            DR.Item("Product_Code") = txtProductCode.ProductCode
            DR.Item("Product_Name") = txtProductCode.ProductName
            DR.Item("Comments") = Ui_txtErfComments.Text.Trim
            DR.Item("Product_ID") = txtProductCode.ProductItemID


            mobjDTProducts.Rows.Add(DR)

            Me.Ui_grdNewERF.DataSource = mobjDTProducts

            Ui_grdNewERF.Refetch()

            ApplyGridSettings()

            Ui_grdNewERF.MoveLast()

        Catch ex As System.Exception
        End Try

    End Sub

    ''' <summary>
    ''' Copies the chosen member's ID, name and mobile phone into the entry boxes; Save reads the
    ''' member ID from that box, and focus moves to the comments box.
    ''' </summary>
    Private Sub Ui_txtMember_GetCustomer(ByVal sender As uiCtrlCustomerCode) Handles Ui_txtMember.GetCustomer

        Ui_txtNewErfMemberID.Text = Ui_txtMember.CustomerID
        Ui_txtNewErfMemberName.Text = Ui_txtMember.CustomerName
        Ui_txtNewErfMemberPhone.Text = Ui_txtMember.MobilePhone
        Ui_txtComments.Focus()

    End Sub

#End Region

End Class
