' The form maintains touch-screen groups on its first tab and the products assigned to a chosen
' group on its second tab. Each IGeneral operation (Save, Update, Delete, IsValidate,
' ApplySecurity) branches on the selected tab. On the first tab, FillModel copies the group fields
' into mobjModel and TouchScreenDAL adds, updates or deletes that one group. On the second tab,
' products picked through uiCtrlProductCode are inserted into the DataTable bound to
' GridProductDefinition, and FillGridModel turns its rows into models written for the group
' selected in cboProductGroup. Selecting a row in grdAllRecords copies that group into the text
' boxes, and a combo change reloads the product grid and resets the buttons.
Imports Model
Imports Utility
Imports DAL
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Public Class frmTouchProduct
    Implements IGeneral
#Region "Constants"
    ''' <summary>
    ''' Positions of the columns in grdAllRecords after RetrieveStructure. The values are used as
    ''' column indexes, so their order must follow the column order of the table returned by GetAll.
    ''' </summary>
    Private Enum EnumGridTouchScreen
        Touch_Group_ID
        Touch_Group_Name
        Touch_Group_Order
        Touch_Group_Image_Name
    End Enum
#End Region

#Region "Constants"

    ''' <summary>
    ''' Column indexes of GridProductDefinition. They follow the order in which GetProductHelp adds
    ''' its columns, so a table loaded from GetAllTuochProducts must list its columns in the same
    ''' order.
    ''' </summary>
    Private Enum EnumDtlGrid
        Product_ItemId
        Product_Code
        Product_Name
        Touch_Product_Name
        Touch_Product_Order
        Delete
    End Enum


    ''' <summary>
    ''' Compared with tabTouchGroupDefinition.SelectedIndex: Tab1 (0) is the group page and Tab2 (1)
    ''' is the product page. Some handlers test the literals 0 and 1 for the same pages.
    ''' </summary>
    Private Enum EnumTab
        Tab1
        Tab2
    End Enum

#End Region

#Region "Attributes"
    ''' <summary>
    ''' Names of the buttons the current user may use, loaded in the Load handler. ApplySecurity
    ''' treats a missing name (lookup returns Nothing) as permission denied and disables that
    ''' button.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Group model built by FillModel and passed to the DAL calls. The button handler's Finally
    ''' sets it back to Nothing after every click.
    ''' </summary>
    Private mobjModel As Model.TouchScreen
    ''' <summary>
    ''' Key of the group shown in the editor. It is taken from the selected grid row, is set to 0 by
    ''' ReSetControls, and is copied into TouchGroupID by FillModel.
    ''' </summary>
    Private intPkId As Integer
    Private vbMsgValue As Integer = MsgBoxResult.Yes
    Dim blnShowDuplicateMsg As Boolean = True  'True means system will show this msg
    ''' <summary>
    ''' Table that gathers products added on the product tab. GetProductHelp either rebuilds it or
    ''' swaps it for the grid's current source.
    ''' </summary>
    Dim dtProductHelp As New DataTable
    ''' <summary>
    ''' Buffer of product models that FillGridModel sends to the DAL in one call. It is cleared
    ''' before each reload and after each write, including on failure.
    ''' </summary>
    Dim objTPList As New List(Of Model.TouchScreen)
#End Region
    ''' <summary>
    ''' Adds the product selected in uiCtrlProductCode as the top row of the product grid. When the
    ''' grid is empty, it starts a fresh six-column table in EnumDtlGrid order. Otherwise it reuses
    ''' the grid's own DataSource, so rows loaded from the DAL and rows added here share one table.
    ''' The unique constraint on Product ItemId makes InsertAt throw for a product already present,
    ''' and uiCtrlProductCode_GetProduct turns that exception into the product-already-exists
    ''' message.
    ''' </summary>
    Private Function GetProductHelp() As DataTable


        ' An empty grid means no rows worth keeping, so the old table is dropped and leftovers
        ' from another group cannot reappear.
        If GridProductDefinition.RowCount = 0 And Not dtProductHelp Is Nothing Then

            dtProductHelp = Nothing
        End If

        If dtProductHelp Is Nothing Then

            dtProductHelp = New DataTable

        End If

        If dtProductHelp.Columns.Count <= 0 And GridProductDefinition.RowCount = 0 Then

            Dim ColProductItemId As New DataColumn("Product ItemId", GetType(Integer))
            dtProductHelp.Columns.Add(ColProductItemId)

            Dim ColProductCode As New DataColumn("Product Code", GetType(String))
            dtProductHelp.Columns.Add(ColProductCode)

            Dim ColProductName As New DataColumn("Product Name", GetType(String))
            dtProductHelp.Columns.Add(ColProductName)

            Dim ColTouchProductName As New DataColumn("Touch Product Name", GetType(String))
            dtProductHelp.Columns.Add(ColTouchProductName)

            Dim ColTouchProductOrder As New DataColumn("Touch Product Order", GetType(String))
            dtProductHelp.Columns.Add(ColTouchProductOrder)

            Dim ColDelete As New DataColumn("Delete", GetType(String))
            dtProductHelp.Columns.Add(ColDelete)

        End If

        If GridProductDefinition.RowCount > 0 Then

            dtProductHelp = GridProductDefinition.DataSource

        End If

        ' The constraint is named after the column and is also made the primary key (the True
        ' argument). Being the primary key lets Rows.Find search by item ID. Checking for the name
        ' first keeps a reused table from receiving the constraint twice.
        If Not dtProductHelp.Constraints.Contains("Product ItemId") Then
            Dim unique As New UniqueConstraint("Product ItemId", dtProductHelp.Columns("Product ItemId"), True)
            dtProductHelp.Constraints.Add(unique)
        End If


        Dim drProductHelp = dtProductHelp.Rows.Find(uiCtrlProductCode.ProductItemID)


        Dim intRowCountBefore As Integer = dtProductHelp.Rows.Count
        ' Rebuilds mobjModel, so ProductItemID reflects the product just picked.
        FillModel()

        Dim drProduct As DataRow
        drProduct = dtProductHelp.NewRow()
        drProduct("Product ItemId") = uiCtrlProductCode.ProductItemID
        drProduct("Product Code") = uiCtrlProductCode.ProductCode
        drProduct("Product Name") = uiCtrlProductCode.ProductName
        ' A new product starts with a blank touch name and order 0. The user edits both in the
        ' grid, and UpdatingCell keeps the order numeric.
        drProduct("Touch Product Name") = ""
        drProduct("Touch Product Order") = 0
        drProduct("Delete") = "Delete"


        ' Inserting at index 0 shows the newest product first. This is also where a duplicate item
        ' ID violates the unique constraint and throws.
        dtProductHelp.Rows.InsertAt(drProduct, 0)


        ' Clearing the source before assigning the same table object again forces the grid to
        ' rebind. RetrieveStructure then recreates the columns, which is why
        ' ApplyProductGridSettings must run afterwards.
        GridProductDefinition.DataSource = Nothing
        GridProductDefinition.DataSource = dtProductHelp
        GridProductDefinition.RetrieveStructure()

        ApplyProductGridSettings()


    End Function
    ''' <summary>
    ''' Formats grdAllRecords. It must run after RetrieveStructure, because that call recreates the
    ''' columns and discards earlier settings. It hides the ID column, clears the order format,
    ''' colours the total row and applies the stored captions.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try

            grdAllRecords.RootTable.Columns(EnumGridTouchScreen.Touch_Group_ID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridTouchScreen.Touch_Group_Order).FormatString = ""


            grdAllRecords.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor
            ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Hides the item ID and makes the code and name columns read-only, so only the touch name and
    ''' order can be edited. The Delete column shows a button on mouse-over, and clicking it raises
    ''' ColumnButtonClick.
    ''' </summary>
    Private Sub ApplyProductGridSettings()

        Try


            GridProductDefinition.RootTable.Columns(EnumDtlGrid.Product_ItemId).Visible = False
            GridProductDefinition.RootTable.Columns(EnumDtlGrid.Touch_Product_Order).FormatString = String.Empty
            GridProductDefinition.RootTable.Columns(EnumDtlGrid.Product_Name).EditType = Janus.Windows.GridEX.EditType.NoEdit
            GridProductDefinition.RootTable.Columns(EnumDtlGrid.Product_Code).EditType = Janus.Windows.GridEX.EditType.NoEdit
            GridProductDefinition.RootTable.Columns(EnumDtlGrid.Delete).Visible = True ' GridHeader Delete
            GridProductDefinition.RootTable.Columns(EnumDtlGrid.Delete).Selectable = True
            GridProductDefinition.RootTable.Columns(EnumDtlGrid.Delete).ButtonStyle = Janus.Windows.GridEX.ButtonStyle.ImageAndButtonIfActive
            GridProductDefinition.RootTable.Columns(EnumDtlGrid.Delete).ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.MouseOver

            ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, GridProductDefinition.Name, GridProductDefinition, "")

        Catch ex As Exception
            Throw ex
        End Try


    End Sub

    ''' <summary>
    ''' Sets the buttons for a mode, matched by enum name. New disables every button but keeps
    ''' navigation on. Save (entry in progress) allows Save if permitted and Cancel, and disables
    ''' the grid so selecting a row cannot overwrite the editor. Update (record displayed) allows
    ''' New, plus Update and Delete if permitted. Cancel allows only New. Permission checks come
    ''' from mobjControlList.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try

            If tabTouchGroupDefinition.SelectedIndex = EnumTab.Tab1 Then
                If Mode.ToString = EnumDataMode.New.ToString Then
                    btnNew.Enabled = False
                    btnSave.Enabled = False
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                    btnCancel.Enabled = False
                    ' New passes Update to SetNavigationButtons, so the four navigation buttons
                    ' stay enabled.
                    SetNavigationButtons(EnumDataMode.Update)
                    grdAllRecords.Enabled = True
                ElseIf Mode.ToString = EnumDataMode.Save.ToString Then
                    btnNew.Enabled = False
                    ' A button absent from the permission list stays disabled even in the mode
                    ' that would otherwise enable it.
                    If mobjControlList("btnSave") Is Nothing Then
                        btnSave.Enabled = False
                    Else : btnSave.Enabled = True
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
                    Else : btnUpdate.Enabled = True
                    End If
                    If mobjControlList("btnDelete") Is Nothing Then
                        btnDelete.Enabled = False
                    Else : btnDelete.Enabled = True
                    End If
                    btnCancel.Enabled = False
                    SetNavigationButtons(Mode)
                    grdAllRecords.Enabled = True
                    grdAllRecords.Focus()
                ElseIf Mode.ToString = EnumDataMode.Cancel.ToString Then
                    btnNew.Enabled = True
                    btnSave.Enabled = False
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                    btnCancel.Enabled = False
                    SetNavigationButtons(Mode)
                    grdAllRecords.Enabled = True
                    grdAllRecords.Focus()
                End If
            Else
                ' The product tab applies the same states as the group tab for each mode.
                If Mode.ToString = EnumDataMode.New.ToString Then
                    btnNew.Enabled = False
                    btnSave.Enabled = False
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                    btnCancel.Enabled = False
                    SetNavigationButtons(EnumDataMode.Update)
                    grdAllRecords.Enabled = True

                ElseIf Mode.ToString = EnumDataMode.Save.ToString Then
                    btnNew.Enabled = False
                    If mobjControlList("btnSave") Is Nothing Then
                        btnSave.Enabled = False
                    Else : btnSave.Enabled = True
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
                    Else : btnUpdate.Enabled = True
                    End If
                    If mobjControlList("btnDelete") Is Nothing Then
                        btnDelete.Enabled = False
                    Else : btnDelete.Enabled = True
                    End If
                    btnCancel.Enabled = False
                    SetNavigationButtons(Mode)
                    grdAllRecords.Enabled = True
                    grdAllRecords.Focus()
                ElseIf Mode.ToString = EnumDataMode.Cancel.ToString Then
                    btnNew.Enabled = True
                    btnSave.Enabled = False
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                    btnCancel.Enabled = False
                    SetNavigationButtons(Mode)
                    grdAllRecords.Enabled = True
                    grdAllRecords.Focus()
                End If

            End If

            ' Export and Print are only ever disabled here, for users without permission; nothing
            ' in this method enables them.
            If mobjControlList("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' On the group tab, the DAL first decides whether the group may be deleted. IsValidate builds
    ''' mobjModel from intPkId for that check. After a successful delete, the grid and combo are
    ''' reloaded and the previous row position is restored, clamped to the new size. For example,
    ''' deleting index 4 of 5 rows leaves 4 rows, so row 3 is selected; an empty grid gives -1 and
    ''' no row is set. On the product tab, all products of the selected group are removed.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try

            If tabTouchGroupDefinition.SelectedIndex = EnumTab.Tab1 Then
                If IsValidate(EnumDataMode.New, "BackEndDeleteValidation") = True Then
                    Dim vbResult As DialogResult
                    vbResult = MsgBoxResult.Yes
                    vbResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)

                    If vbResult = DialogResult.Yes Then
                        Dim objTPDAL As New TouchScreenDAL
                        Dim intCurrRecPos As Integer
                        If objTPDAL.Deleted(mobjModel) Then
                            intCurrRecPos = grdAllRecords.Row
                            GetAllRecords()
                            FillCombos()
                            MessageBox.Show("Record Delete Successfully", "Delete")
                            ' Refreshes the editor from whatever row the reloaded grid has current
                            ' before the old position is restored.
                            grdAllRecords_SelectionChanged(Nothing, Nothing)
                            If intCurrRecPos > grdAllRecords.RowCount - 1 Then intCurrRecPos = grdAllRecords.RowCount - 1
                            If intCurrRecPos >= 0 Then grdAllRecords.Row = intCurrRecPos
                        End If
                    End If

                End If
            Else

                Dim vbResult As DialogResult
                vbResult = MsgBoxResult.Yes
                vbResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If vbResult = DialogResult.Yes Then
                    Dim objTPDAL As New TouchScreenDAL
                    ' Removes every product of the selected group in the database at once, not
                    ' just the grid's current row.
                    objTPDAL.DeleteProducts(cboProductGroup.SelectedValue)

                    ' Entry mode is set first. The reload below switches to Update mode when the
                    ' group still has products, since the product tab is selected on this path.
                    ApplySecurity(EnumDataMode.Save, "")
                    cboProductGroup_SelectedIndexChanged(Nothing, Nothing)
                    MessageBox.Show("Record Delete Successfully", "Delete")

                End If
            End If


        Catch ex As Exception
            txtGroupName.Focus()
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Binds the group combo to the DAL's group list after inserting a placeholder row with ID 0 at
    ''' the top. ValueMember and DisplayMember are set before DataSource. Selecting index 0 raises
    ''' cboProductGroup_SelectedIndexChanged when the index changes, which reloads the product grid
    ''' for ID 0.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

        Dim drGroups As DataRow
        Dim dtGroups As New DataTable
        ' Declared as Object, so GetTuchGroups is resolved at run time through late binding.
        Dim objGroupsDAL As Object = New TouchScreenDAL
        dtGroups = objGroupsDAL.GetTuchGroups
        Me.cboProductGroup.ValueMember = dtGroups.Columns("Touch_Group_ID").ColumnName.ToString
        Me.cboProductGroup.DisplayMember = dtGroups.Columns("Touch_Group_Name").ColumnName.ToString
        drGroups = dtGroups.NewRow()
        drGroups("Touch_Group_ID") = 0
        drGroups("Touch_Group_Name") = gstrComboZeroIndexString
        dtGroups.Rows.InsertAt(drGroups, 0)
        Me.cboProductGroup.DataSource = dtGroups
        cboProductGroup.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Builds a new mobjModel on every call, discarding the previous one. The group ID comes from
    ''' intPkId, a blank order becomes 0, and any other order text is trimmed and converted
    ''' implicitly to the property's type. The activity log is tagged with the Definition group and
    ''' the logged-in user.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try

            mobjModel = New Model.TouchScreen
            With mobjModel
                .TouchGroupID = intPkId
                .TouchGroupName = txtGroupName.Text.Trim
                .ProductItemID = uiCtrlProductCode.ProductItemID
                If txtGroupOrder.Text = "" Then
                    .TouchGroup_Orders = 0
                Else
                    .TouchGroup_Orders = txtGroupOrder.Text.Trim
                End If
                .ActivityLog.LogGroup = "Definition"
                .ActivityLog.UserID = gObjUserInfo.UserID
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Loads all groups into grdAllRecords. Binding, RetrieveStructure and ApplyGridSettings must
    ''' run in that order. The touch-screen list kept in ModUtlGlobalFunctions' hash table is then
    ''' refreshed as well.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            Dim dt As DataTable = (New TouchScreenDAL).GetAll("")
            'Assign DataTable to the DataGrid
            grdAllRecords.DataSource = dt
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
            ModUtlGlobalFunctions.AddTouchScreenListToHashTable()



        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' On the group tab, a name is required only for Save and Update. Either way FillModel runs, so
    ''' mobjModel is ready for the caller. With the BackEndDeleteValidation condition, the result is
    ''' the DAL's delete check. Otherwise IsValidateForSave is called and its result is not checked,
    ''' so only an exception from it stops the caller. On the product tab, the grid must hold at
    ''' least one record.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If tabTouchGroupDefinition.SelectedIndex = EnumTab.Tab1 Then
                If Mode = EnumDataMode.Save Or Mode = EnumDataMode.Update Then
                    If txtGroupName.Text.Trim = String.Empty Then
                        ShowValidationMessage(GetMessageString("gstrMsgNameRequired"))
                        txtGroupName.Focus()
                        Return False
                    End If
                End If
                FillModel()
                If Condition = "BackEndDeleteValidation" Then
                    Dim objTPDAL As New TouchScreenDAL
                    Return objTPDAL.IsValidateForDelete(mobjModel)

                Else
                    Dim objTPDAL As New TouchScreenDAL
                    objTPDAL.IsValidateForSave(mobjModel)
                End If
            Else
                If tabTouchGroupDefinition.SelectedIndex = EnumTab.Tab2 Then
                    If GridProductDefinition.RecordCount = 0 Then
                        ShowValidationMessage("There must be one record in the grid")
                        Return False
                    End If
                End If
                FillModel()
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Clears the editor for a new group. intPkId becomes 0, the hold box is unchecked, and Save
    ''' mode disables the group grid and navigation until Save or Cancel.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            intPkId = 0
            txtGroupName.Text = String.Empty
            txtGroupName.Tag = Nothing
            txtGroupOrder.Text = String.Empty

            txtGroupName.Focus()
            chkHoldProduct.Checked = False
            ApplySecurity(EnumDataMode.Save)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Group tab: validate, confirm only when gblnShowSaveConfirmationMessages is set (otherwise
    ''' vbResult stays Yes and the save goes ahead), add, reload, select the row whose ID equals
    ''' mobjModel.TouchGroupID, then clear the editor for the next entry. Product tab: an empty grid
    ''' gets a message that depends on whether a real group is chosen (index 0 is the placeholder).
    ''' Otherwise FillGridModel writes the rows.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try

            Dim vbResult As DialogResult
            Dim vbCurr As Short
            If tabTouchGroupDefinition.SelectedIndex = EnumTab.Tab1 Then
                If IsValidate(EnumDataMode.Save) = True Then
                    vbResult = MsgBoxResult.Yes
                    If gblnShowSaveConfirmationMessages Then
                        vbResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                    End If

                    If vbResult = DialogResult.Yes Then
                        Dim objTPDAL As New TouchScreenDAL
                        If objTPDAL.Add(mobjModel) Then


                            MessageBox.Show("Record Saved Successfully", "Save")
                            GetAllRecords()
                            FillCombos()

                            For vbCurr = 0 To grdAllRecords.RowCount - 1
                                If grdAllRecords.GetRow(vbCurr).Cells(EnumGridTouchScreen.Touch_Group_ID).Value = mobjModel.TouchGroupID Then
                                    grdAllRecords.Row = vbCurr
                                    Exit For
                                End If
                            Next
                            grdAllRecords_SelectionChanged(Nothing, Nothing)

                            ReSetControls()
                        End If
                    End If
                End If
            Else
                vbResult = MsgBoxResult.Yes
                If GridProductDefinition.RecordCount <= 0 Then
                    ' Index 0 is the placeholder row inserted by FillCombos.
                    If Me.cboProductGroup.SelectedIndex <= 0 Then
                        MessageBox.Show("Please Select any Product Group First", "Select any Product Group", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("Grid is Empty, Please Select any Product", "Grid is Empty", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    Exit Function
                Else

                    If gblnShowSaveConfirmationMessages Then
                        vbResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                    End If
                    If vbResult = DialogResult.Yes Then
                        FillGridModel()
                        MessageBox.Show("Record Saved Successfully", "Save")
                    End If
                End If
            End If
        Catch ex As Exception

            ' The duplicate-name and group-order messages are shown here and not rethrown, so the
            ' button handler reports nothing more. Any other error is rethrown after the focus
            ' moves to the name box.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                txtGroupName.Focus()
            ElseIf ex.Message = "Group order already exists" Then
                ShowErrorMessage(ex.Message)
                txtGroupOrder.Focus()
            Else
                txtGroupName.Focus()
                Throw ex
            End If
        End Try


    End Function

    ''' <summary>
    ''' Does nothing; it implements IGeneral, and the Load handler calls it.
    ''' </summary>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Save disables First, Previous, Next and Last, and Update enables them. Any other mode leaves
    ''' them as they were.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.Save Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Update Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Group tab: the same flow as Save, except the confirmation is always asked, the editor keeps
    ''' showing the updated group, and an optional after-update message follows. Product tab: the
    ''' group's stored products are deleted and every row now in the grid is written again, so the
    ''' database matches the grid, including rows removed with the Delete button.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try


            Dim vbResult As DialogResult
            Dim vbCurr As Short
            If tabTouchGroupDefinition.SelectedIndex = EnumTab.Tab1 Then


                If IsValidate(EnumDataMode.Update) = True Then
                    vbResult = MsgBoxResult.Yes
                    vbResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)

                    If vbResult = DialogResult.Yes Then
                        Dim objTPDAL As New TouchScreenDAL
                        If objTPDAL.Update(mobjModel) = True Then

                            GetAllRecords()
                            FillCombos()

                            For vbCurr = 0 To grdAllRecords.RowCount - 1
                                If grdAllRecords.GetRow(vbCurr).Cells(EnumGridTouchScreen.Touch_Group_ID).Value = mobjModel.TouchGroupID Then
                                    grdAllRecords.Row = vbCurr
                                    Exit For
                                End If
                            Next
                            grdAllRecords_SelectionChanged(Nothing, Nothing)
                            If gblnShowAfterUpdateMessages = True Then
                                ModUtlGlobalFunctions.ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                            End If
                        End If
                    End If
                End If
            Else


                If IsValidate(EnumDataMode.Update) = True Then
                    vbResult = MsgBoxResult.Yes
                    vbResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                    If vbResult = DialogResult.Yes Then
                        Dim objTPDAL As New TouchScreenDAL
                        objTPDAL.DeleteProducts(cboProductGroup.SelectedValue)
                        FillGridModel()
                        MessageBox.Show("Record Update Successfully", "Update")
                    End If
                End If

            End If
        Catch ex As Exception
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                txtGroupName.Focus()
            ElseIf ex.Message = "Group order already exists" Then
                ShowErrorMessage(ex.Message)
                txtGroupOrder.Focus()
            Else
                txtGroupName.Focus()
                Throw ex
            End If
        End Try
    End Function

#Region "Form Events"

    ''' <summary>
    ''' Reset to False on load and set to True when the product tab shows a group that has products.
    ''' </summary>
    Dim chack As Boolean
    ''' <summary>
    ''' Permissions load first, because ReSetControls calls ApplySecurity, which reads
    ''' mobjControlList. FillCombos runs last and leaves the combo on the placeholder, loading group
    ''' 0's products.
    ''' </summary>
    Private Sub frmTouchProduct_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            chack = False
            mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)
            SetButtonImages()
            GetAllRecords()
            ReSetControls()
            FillCombos()


        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmTouchProduct_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Removing before adding keeps repeated activations from attaching the selection handler
        ' more than once.
        RemoveHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged

    End Sub

    ''' <summary>
    ''' One handler serves all six command buttons, dispatching by button name. On the product tab,
    ''' New selects the placeholder group and Cancel reloads the current group's products. On the
    ''' group tab, Cancel reloads the editor from the selected row. Any error is shown, and
    ''' mobjModel is always cleared afterwards.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click, btnSave.Click, btnNew.Click, btnExit.Click, btnDelete.Click, btnCancel.Click
        Try
            Dim ctlButton As Button = sender

            If ctlButton.Name = btnNew.Name Then
                If tabTouchGroupDefinition.SelectedIndex = 0 Then
                    ReSetControls()
                Else
                    cboProductGroup.SelectedIndex = 0
                    cboProductGroup_SelectedIndexChanged(Nothing, Nothing)
                End If

            ElseIf ctlButton.Name = btnSave.Name Then
                Save()

            ElseIf ctlButton.Name = btnUpdate.Name Then
                Update()

            ElseIf ctlButton.Name = btnDelete.Name Then
                Delete()

            ElseIf ctlButton.Name = btnCancel.Name Then
                If tabTouchGroupDefinition.SelectedIndex = 0 Then
                    grdAllRecords_SelectionChanged(Nothing, Nothing)
                Else
                    cboProductGroup_SelectedIndexChanged(Nothing, Nothing)

                End If

            ElseIf ctlButton.Name = btnExit.Name Then
                Me.Close()
            End If

        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        Finally
            mobjModel = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Moves the current row of the grid on the visible tab. Any exception from a move is ignored
    ''' by the empty Catch.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLast.Click, btnNext.Click, btnPrevious.Click, btnFirst.Click

        Try
            If tabTouchGroupDefinition.SelectedIndex = 0 Then
                Dim btnButton As Button = sender

                If btnButton.Name = btnFirst.Name Then
                    grdAllRecords.Row = 0
                ElseIf btnButton.Name = btnPrevious.Name Then
                    If grdAllRecords.Row > 0 Then grdAllRecords.Row = grdAllRecords.Row - 1
                ElseIf btnButton.Name = btnNext.Name Then
                    ' With no current row (-1), Next does nothing.
                    If grdAllRecords.Row >= 0 Then grdAllRecords.Row = grdAllRecords.Row + 1
                ElseIf btnButton.Name = btnLast.Name Then
                    ' On an empty grid, Last sets the row to -1.
                    grdAllRecords.Row = grdAllRecords.RowCount - 1
                End If

            Else
                Dim btnButton As Button = sender

                If btnButton.Name = btnFirst.Name Then
                    GridProductDefinition.Row = 0
                ElseIf btnButton.Name = btnPrevious.Name Then
                    If GridProductDefinition.Row > 0 Then GridProductDefinition.Row = GridProductDefinition.Row - 1
                ElseIf btnButton.Name = btnNext.Name Then
                    If GridProductDefinition.Row >= 0 Then GridProductDefinition.Row = GridProductDefinition.Row + 1
                ElseIf btnButton.Name = btnLast.Name Then
                    GridProductDefinition.Row = GridProductDefinition.RowCount - 1
                End If


            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Acts only on the group tab. An empty grid resets the editor. When the total row is selected,
    ''' the selection steps back one row, which raises this handler again for a data row. Otherwise
    ''' the row's ID, name and order are copied into intPkId and the text boxes, and the form enters
    ''' Update mode.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If tabTouchGroupDefinition.SelectedIndex = EnumTab.Tab1 Then
                If grdAllRecords.RowCount = 0 Then
                    ReSetControls()
                    Exit Sub
                ElseIf grdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                    Exit Sub
                Else
                    intPkId = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridTouchScreen.Touch_Group_ID).ToString), 0, Convert.ToInt32(grdAllRecords.GetValue(EnumGridTouchScreen.Touch_Group_ID).ToString))
                    txtGroupName.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridTouchScreen.Touch_Group_Name).ToString), " ", grdAllRecords.GetValue(EnumGridTouchScreen.Touch_Group_Name).ToString)
                    txtGroupOrder.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridTouchScreen.Touch_Group_Order).ToString), " ", grdAllRecords.GetValue(EnumGridTouchScreen.Touch_Group_Order).ToString)
                    ApplySecurity(EnumDataMode.Update, 0)
                End If
            End If


        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)

        Finally
        End Try
    End Sub


    ''' <summary>
    ''' For the total row, looks up the GridRowCount caption in the data dictionary, taking the
    ''' column named by gstrSystemLanguage. It writes the caption plus the row count into the column
    ''' after the ID, the name column. For 7 groups this gives the caption followed by " (7) ". With
    ''' no caption found, only the count is shown.
    ''' </summary>
    Private Sub grdAllRecords_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                Dim dvMessage As DataView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.DataDictionary.ToString()), System.Data.DataTable), _
                                "[Control Type]= 'DataDictionary'  AND [Control Name] = 'GridRowCount'", "")
                Dim strRowCount As String = String.Empty
                If Not dvMessage Is Nothing AndAlso dvMessage.Count <> 0 Then strRowCount = dvMessage.Item(0).Item(dvMessage.Table.Columns(gstrSystemLanguage).ColumnName)
                e.Row.Cells(EnumGridTouchScreen.Touch_Group_ID + 1).Text = strRowCount & " (" & grdAllRecords.GetTotal(grdAllRecords.RootTable.Columns(EnumGridTouchScreen.Touch_Group_ID + 1), Janus.Windows.GridEX.AggregateFunction.Count) & ") "
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Keyboard shortcuts that obey the enabled states set by ApplySecurity. Ctrl+N always resets
    ''' the group editor, and Ctrl+E always reloads the editor from the group grid, whichever tab is
    ''' shown.
    ''' </summary>
    Private Sub frmDefTouchScreen_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    Save()
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then
                    Update()
                End If
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then
                    Delete()
                End If
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then
                    ReSetControls()
                End If
            ElseIf e.Control And e.KeyCode = Keys.E Then
                If btnCancel.Enabled = True Then
                    grdAllRecords_SelectionChanged(Nothing, Nothing)
                End If
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then Me.Close()
            End If

        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)

        End Try

    End Sub

    Private Sub txtGroupName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtGroupName.Validating

    End Sub
#End Region
    ''' <summary>
    ''' Same binding as FillCombos, but errors are shown in a message box instead of propagated. It
    ''' returns no value.
    ''' </summary>
    Public Function PopulateProductGroups()
        Try
            Dim drGroups As DataRow
            Dim dtGroups As New DataTable
            Dim objGroupsDAL As Object = New TouchScreenDAL
            dtGroups = objGroupsDAL.GetTuchGroups
            Me.cboProductGroup.ValueMember = dtGroups.Columns("Touch_Group_ID").ColumnName.ToString
            Me.cboProductGroup.DisplayMember = dtGroups.Columns("Touch_Group_Name").ColumnName.ToString
            drGroups = dtGroups.NewRow()
            drGroups("Touch_Group_ID") = 0
            drGroups("Touch_Group_Name") = gstrComboZeroIndexString
            dtGroups.Rows.InsertAt(drGroups, 0)
            Me.cboProductGroup.DataSource = dtGroups
            cboProductGroup.SelectedIndex = 0
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Products can be added only after a real group is chosen; index 0 is the placeholder. Any
    ''' exception from GetProductHelp is reported as a duplicate product, which matches the
    ''' unique-key violation raised there.
    ''' </summary>
    Private Sub uiCtrlProductCode_GetProduct(ByVal sender As uiCtrlProductCode) Handles uiCtrlProductCode.GetProduct
        Try

            If cboProductGroup.SelectedIndex > 0 Then
                GetProductHelp()
            Else
                MessageBox.Show("Please Select any Product Group first.", "Zenbevel")
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show("This Product already exist. Please select any other Product.", "Product already exist", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Dim dtt As New DataTable
    Private Sub cboProductGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProductGroup.SelectedIndexChanged
        Dim intGroupId As Integer
        Dim dtall As New DataTable
        Dim tdDAL As New TouchScreenDAL
        Try
            objTPList.Clear()
            ' Index 0 loads the products of group ID 0. Button states change only while the
            ' products tab is showing or, called from the tab's Selecting with the tab control as
            ' sender, being entered.
            If cboProductGroup.SelectedIndex >= 0 Then
                intGroupId = cboProductGroup.SelectedValue
                dtall = tdDAL.GetAllTuochProducts(intGroupId)
                ' The DAL table becomes the grid's source, which GetProductHelp later reuses when
                ' adding products. Its column names must therefore match those used there and in
                ' FillGridModel.
                GridProductDefinition.DataSource = dtall
                GridProductDefinition.RetrieveStructure()
                ApplyProductGridSettings()
                If tabTouchGroupDefinition.SelectedIndex = 1 OrElse sender Is tabTouchGroupDefinition Then
                    If GridProductDefinition.RowCount > 0 Then
                        ApplySecurity(EnumDataMode.Update, 1)
                        chack = True
                    Else
                        ApplySecurity(EnumDataMode.Save, 1)
                    End If
                End If
            End If
        Catch ex As Exception
            ' On failure the grid is left empty rather than showing another group's products.
            GridProductDefinition.DataSource = Nothing
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Dim delDT As New DataTable
    ''' <summary>
    ''' Writes every grid row as a product of the selected group. AcceptChanges runs first so rows
    ''' removed with the Delete button are dropped from Rows before the loop reads them. Each row
    ''' becomes a model, and the whole list goes to Add1 in one call. The buffer is then cleared and
    ''' the grid reloaded from the database.
    ''' </summary>
    Public Sub FillGridModel()
        Try

            Dim dtt As DataTable = GridProductDefinition.DataSource
            dtt.AcceptChanges()
            ' Declared as Object, so the property assignments below are late bound.
            Dim objTp As Object
            For Each dr As DataRow In dtt.Rows
                objTp = New Model.TouchScreen
                With objTp
                    .TouchProduct_Item_ID = dr.Item("Product ItemID")

                    ' Each product takes its group from the combo's current value, not from the
                    ' row.
                    .Touch_Group_ID = cboProductGroup.SelectedValue
                    .TouchProduct_Name = dr.Item("Touch Product Name")
                    .Touch_Product_order = dr.Item("Touch Product Order")
                End With

                objTPList.Add(objTp)

            Next
            Dim objTPDAL As New TouchScreenDAL
            objTPDAL.Add1(objTPList)


            objTPList.Clear()
            dtProductHelp.Dispose()
            dtProductHelp.Clear()

            ' Reloads the group's products, so the grid shows what was stored.
            cboProductGroup_SelectedIndexChanged(Nothing, Nothing)

        Catch ex As Exception
            ' Clearing on failure keeps a retry from sending the same models twice.
            objTPList.Clear()
            Throw ex

        End Try
    End Sub
    Public Sub RefrishGridModel()

    End Sub

    ''' <summary>
    ''' Forwards the hold setting to the product picker; ReSetControls unchecks it.
    ''' </summary>
    Private Sub chkHoldProduct_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHoldProduct.CheckedChanged
        Try
            uiCtrlProductCode.AllowHold = chkHoldProduct.Checked
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The row's Delete button removes the current row from the bound table only. Nothing reaches
    ''' the database until Save or Update writes the grid.
    ''' </summary>
    Private Sub GridProductDefinition_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridProductDefinition.ColumnButtonClick
        GridProductDefinition.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
        If GridProductDefinition.RowCount = 0 Then
            GridProductDefinition.DataSource = Nothing
        Else
            GridProductDefinition.Delete()
        End If

    End Sub
    ''' <summary>
    ''' Lets only single digits and Backspace through when typing a group order; marking other keys
    ''' Handled discards them.
    ''' </summary>
    Private Sub txtGroupOrder_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGroupOrder.KeyPress
        Try
            If e.KeyChar <> ControlChars.Back Then
                If Not Regex.IsMatch(e.KeyChar, "^\d$") Then
                    e.Handled = True
                End If
            End If

        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reverts a non-numeric touch order to its value before the edit. Typing "abc" over 0 leaves
    ''' 0, and "5" is accepted. Other columns are not checked.
    ''' </summary>
    Private Sub GridProductDefinition_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles GridProductDefinition.UpdatingCell
        Try
            If e.Column.Index = EnumDtlGrid.Touch_Product_Order Then

                If Not IsNumeric(e.Value) Then
                    e.Value = e.InitialValue
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs before the page changes, so SelectedIndex still holds the page being left. Entering the
    ''' group page attaches the selection handler once. Entering the product page reloads the
    ''' products with the tab control as sender, so the buttons are set for that page. Errors are
    ''' ignored by the empty Catch.
    ''' </summary>
    Private Sub tabTouchGroupDefinition_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles tabTouchGroupDefinition.Selecting
        Try
            If e.TabPageIndex = EnumTab.Tab1 Then
                RemoveHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
                AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
            Else
                cboProductGroup_SelectedIndexChanged(sender, Nothing)
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
