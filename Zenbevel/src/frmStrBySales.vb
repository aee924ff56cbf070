' Builds a stock transfer proposal from one source shop to several destination shops, sized by
' what each destination sold in a date range. The step button validates the choices and runs
' Validate_SelectionCriteria to load the sold items into dtProductHelp. It then runs
' FillSourceShop for the source shop's available stock and FillDestinationShops for per-shop
' current, blocked and sales figures. Merge_STRQty then allocates source stock into one column per
' destination. The merged table and the destination shop table in dtSourceShop go to
' frmSTRBeforeGeneration. These steps share dtProductHelp, objModel and the progress window in
' frmPrgBar, so they must run in that order.
Imports System.Data.SqlClient
Imports DAL
Imports Model
Imports Utility
Imports Utility.frmProgressBar_Dynamic
Public Class frmStrBySales
    Implements IGeneral
    Implements IReportsInterface

#Region "Attributes"
    ''' <summary>
    ''' Progress window opened by btnStep_Click; FillSourceShop, FillDestinationShops and
    ''' Merge_STRQty each reset its Maximum, Value and status text for their own phase, so it must
    ''' exist before any of them runs.
    ''' </summary>
    Private frmPrgBar As frmProgressBar_Dynamic
    ''' <summary>
    ''' Working copy of the cached shop table; the destination refresh handlers overwrite it each
    ''' time and strip the placeholder row from it.
    ''' </summary>
    Private dtShop As DataTable
    ''' <summary>
    ''' Sold items for the current run: replaced by each Validate_SelectionCriteria call, then
    ''' widened by Merge_STRQty with quantity columns, and passed on to frmSTRBeforeGeneration.
    ''' </summary>
    Private dtProductHelp As New DataTable
    ''' <summary>
    ''' Parameters for the source shop stock query; FillSourceShop fills it with the source shop,
    ''' the item ID list and the inventory level column, and FillDestinationShops replaces it with a
    ''' new empty instance.
    ''' </summary>
    Private objModel As STROneToOne
    ''' <summary>
    ''' Table of the selected destination shops keyed by shop code, built in Merge_STRQty and passed
    ''' to frmSTRBeforeGeneration along with dtProductHelp.
    ''' </summary>
    Private dtSourceShop As DataTable
    ''' <summary>
    ''' Controls listed for this form by GetFormSecurityControls, loaded once in the Load handler.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection

#End Region

#Region "Form Methods"
    Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub
    Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

    End Sub
    Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function
    Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        'This Sub is used to load the combo of the form which are necessary to load initially

        Try
            Dim drwNew As DataRow
            Dim dtCombo1 As DataTable
            Dim strPriority As String = ""
            ' Corporate and region users may pick any shop as source, while outlet users see only
            ' their own shop through a filtered view; other group types leave both shop controls
            ' unbound. In both branches the destination list gets its own Copy of the cached
            ' table, so removing the placeholder row does not change the shared table in
            ' gObjMyAppHashTable.
            If gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Corp_User Or gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Region_User Then
                'Fill Source Shop and DestinationShop Combo
                dtShop = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Shop.ToString), DataTable).Copy()
                cboSourceShop.DataSource = dtShop
                cboSourceShop.DisplayMember = "Shop"
                cboSourceShop.ValueMember = "Shop ID"
                lstDestinationShops.ListItem.DataSource = Nothing
                lstDestinationShops.ListItem.DisplayMember = "Shop"
                lstDestinationShops.ListItem.ValueMember = "Shop ID"
                dtCombo1 = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Shop.ToString), DataTable).Copy()
                ' Only a first row whose Shop equals the placeholder text is dropped, so a table
                ' without the placeholder keeps all its shops; the check reads Rows(0), so the
                ' cached table is expected to hold at least one row.
                If dtCombo1.Rows(0)("Shop") = gstrComboZeroIndexString Then
                    dtCombo1.Rows.RemoveAt(0)
                End If
                lstDestinationShops.ListItem.DataSource = dtCombo1
                ' SelectedIndex -1 leaves no destination preselected, which is the state
                ' IsValidate rejects.
                lstDestinationShops.ListItem.SelectedIndex = -1

            ElseIf gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Outlet_User Then
                'Fill Source Shop and DestinationShop Combo
                dtShop = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Shop.ToString), DataTable).Copy()
                ' The filter is built by concatenating the user's shop ID, so ID 7 gives "[Shop
                ' ID] = 7" and the source combo holds just that shop.
                Dim dvFilteredview As DataView = Utility.GetFilterDataFromDataTable(dtShop, "[Shop ID] = " & gObjUserInfo.ShopInfo.ShopID, "")
                cboSourceShop.DataSource = dvFilteredview
                cboSourceShop.DisplayMember = "Shop"
                cboSourceShop.ValueMember = "Shop ID"
                lstDestinationShops.ListItem.DataSource = Nothing
                lstDestinationShops.ListItem.DisplayMember = "Shop"
                lstDestinationShops.ListItem.ValueMember = "Shop ID"
                dtCombo1 = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Shop.ToString), DataTable).Copy()
                If dtCombo1.Rows(0)("Shop") = gstrComboZeroIndexString Then
                    dtCombo1.Rows.RemoveAt(0)
                End If
                lstDestinationShops.ListItem.DataSource = dtCombo1
                lstDestinationShops.ListItem.SelectedIndex = -1

            End If

            ' FillSourceShop matches these texts exactly to choose the inventory level column, so
            ' renaming an item here changes which level is kept; index 0, Send All, keeps no
            ' level.
            cboSourceShopInvLevel.Items.Add("Send All")
            cboSourceShopInvLevel.Items.Add("Keep Min")
            cboSourceShopInvLevel.Items.Add("Keep Opt")
            cboSourceShopInvLevel.Items.Add("Keep Max")
            cboSourceShopInvLevel.SelectedIndex = 0

            Dim objDAL As New STROneToManyDAL
            Dim dtSTRTemplate As New DataTable
            dtSTRTemplate = objDAL.GetAll()
            ' A placeholder row is inserted at index 0 so that SelectedIndex > 0 in the
            ' destination refresh handlers means a real template was chosen; only template_name is
            ' set on it.
            drwNew = dtSTRTemplate.NewRow
            drwNew("template_name") = gstrComboZeroIndexString
            dtSTRTemplate.Rows.InsertAt(drwNew, 0)
            cboShopPriority.DataSource = dtSTRTemplate
            cboShopPriority.DisplayMember = "template_name"

        Catch ex As Exception
            Throw ex
        End Try


    End Sub
    Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            ' Sets only the source shop and turns off source quantity inclusion; FillSourceShop
            ' builds its own objModel rather than calling this.
            objModel = New STROneToOne
            objModel.FromShopID = cboSourceShop.SelectedValue
            objModel.Inc_SourceQty = False

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub
    Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        ' Checks run in a fixed order, products, then source shop, then destination shops; the
        ' first failure shows its message, moves focus to the offending control and returns False.
        ' An exception is shown as a message and the function then ends with the Boolean default,
        ' False.
        Try
            'lineitem validation
            If ctrlProductSelection.lstLineItems.SelectedIDs.Length = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                ctrlProductSelection.lstLineItems.ListItem.Focus()
                Return False
            End If
            'cboSourceShop validation
            If cboSourceShop.SelectedIndex <= 0 Then
                ' Index 0 counts as no choice, since the cached shop table's first row can be the
                ' placeholder.
                ShowErrorMessage(GetMessageString("gMsgSourceShopValidation"))
                cboSourceShop.Focus()
                Return False
            End If
            'destinationshop validation
            If lstDestinationShops.ListItem.SelectedIndex = -1 Then
                ShowErrorMessage(GetMessageString("gMsgDestShopValidation"))
                lstDestinationShops.Focus()
                Return False
            End If


            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Function
    Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub
    ''' <summary>
    ''' Has no body, so it returns the Boolean default False; the buttons and shortcuts that would
    ''' reach it are disabled by SetNavigationButtons.
    ''' </summary>
    Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function
    Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub
    Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub
    Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        ' Every record button is disabled whatever the Mode, so the keyboard shortcuts and the
        ' shared click handler can only reach Exit.
        btnFirst.Enabled = False
        btnPrevious.Enabled = False
        btnNext.Enabled = False
        btnLast.Enabled = False
        btnSave.Enabled = False
        btnDelete.Enabled = False
        btnUpdate.Enabled = False
        btnNew.Enabled = False
        btnCancel.Enabled = False
    End Sub
    Overloads Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function
#End Region

#Region " Implements Interface"
    Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function

    Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters

    End Sub

#End Region

#Region "Form Event"
    Private Sub frmStrBySales_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Called each time the form gains focus, not only on the first activation.
            SetShopComboOnMDI(False)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub frmStrBySales_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each shortcut fires only when its button is enabled, matching what a click could do;
            ' Ctrl+E is matched but does nothing. KeyPreview, set in the Load handler, is what
            ' lets the form see these keys before the focused control.
            If e.Control = True And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    Save()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then
                    Update()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then
                    Delete()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then
                    ReSetControls()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.E Then
            ElseIf e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmStrBySales_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Any exception stops the remaining setup steps and is shown as a message, so a
            ' failure in FillCombos leaves the product control unconfigured and the buttons
            ' untouched.
            mobjControlList = GetFormSecurityControls(Me.Name)
            FillCombos()
            ctrlProductSelection.ConfigureControl()
            SetNavigationButtons(Utility.Utility.EnumDataMode.Edit)
            ApplySecurity(Utility.Utility.EnumDataMode.Edit)
            Me.KeyPreview = True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnNew.Click, btnDelete.Click, btnCancel.Click, btnExit.Click, btnUpdate.Click
        Try

            ' One handler serves six buttons and tells them apart by comparing the sender's Name;
            ' each branch exits, so at most one action runs per click.
            Dim btnTemp As Button = CType(sender, Button)
            If btnTemp.Name = btnNew.Name Then
                ReSetControls()

                Exit Sub
            End If
            If btnTemp.Name = btnSave.Name Then
                Save()

                Exit Sub
            End If
            If btnTemp.Name = btnUpdate.Name Then
                Update()

                Exit Sub
            End If
            If btnTemp.Name = btnDelete.Name Then
                Delete()

                Exit Sub
            End If
            If btnTemp.Name = btnCancel.Name Then
                ReSetControls()

                Exit Sub
            End If
            If btnTemp.Name = btnExit.Name Then
                Me.Close()

                Exit Sub
            End If


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
        End Try

    End Sub

    Private Sub cboDestinationShop_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSourceShop.DropDownClosed

        Try

            ' Despite its name this handler runs when the source shop dropdown closes and is also
            ' called when the template changes. With a template chosen, the destination list comes
            ' from GetShop_ShopPriority for the user's group, the user, the source shop and the
            ' template name; otherwise it is every cached shop except the placeholder and the
            ' source shop.
            Dim objDAL As New STROneToManyDAL

            'FOR THE SECOND COMBO
            If cboShopPriority.SelectedIndex > 0 Then
                Dim dt As New DataTable
                dt = objDAL.GetShop_ShopPriority(gObjUserInfo.GroupInfo.GroupType, gObjUserInfo.UserID, cboSourceShop.SelectedValue, cboShopPriority.Text)

                lstDestinationShops.ListItem.DataSource = dt
                lstDestinationShops.ListItem.DisplayMember = "Shop"
                lstDestinationShops.ListItem.ValueMember = "Shop ID"
            Else
                dtShop = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Shop.ToString), DataTable).Copy()
                ' The cache is copied again so the placeholder removal stays local to dtShop.
                If dtShop.Rows(0)("Shop") = gstrComboZeroIndexString Then
                    dtShop.Rows.RemoveAt(0)
                End If

                'Filter Data view
                Dim dvFilteredview As DataView = GetFilterDataFromDataTable(dtShop, "[Shop ID] not in (" & cboSourceShop.SelectedValue & ")", "")
                ' The source shop's ID goes straight into a NOT IN filter, so source 4 gives
                ' "[Shop ID] not in (4)" and the source shop cannot be picked as a destination.
                lstDestinationShops.ListItem.DataSource = dvFilteredview
                lstDestinationShops.ListItem.DisplayMember = "Shop"
                lstDestinationShops.ListItem.ValueMember = "Shop ID"
            End If
            ' Any earlier destination selection is cleared, since the list's rows have just been
            ' replaced.
            lstDestinationShops.ListItem.SelectedIndex = -1


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub cboShopPriority_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboShopPriority.SelectedIndexChanged
        ' Changing the template rebuilds the destination list exactly as closing the source
        ' dropdown does.
        cboDestinationShop_DropDownClosed(sender, e)
    End Sub

    Private Sub btnStep_Click(sender As System.Object, e As System.EventArgs) Handles btnStep.Click
        ' Nothing runs unless IsValidate passes; the many DoEvents calls let the progress window
        ' repaint while this long method runs on the UI thread.
        If IsValidate() Then
            Application.DoEvents()
            Application.DoEvents()
            ' The window starts with a maximum of 10, and the fixed increments below only animate
            ' it; later phases reset its range.
            frmPrgBar = CType(ShowProgressBar_Dynamic(Me.Name, 10, "Filling Products"), frmProgressBar_Dynamic)
            Application.DoEvents()
            frmPrgBar.PB.Value += 1
            Application.DoEvents()
            frmPrgBar.PB.Value += 1
            Application.DoEvents()
            frmPrgBar.PB.Value += 1
            Application.DoEvents()
            frmPrgBar.PB.Value += 1
            Application.DoEvents()
            Application.DoEvents()
            ' The sold-item query replaces dtProductHelp outright, discarding any columns a
            ' previous run added.
            dtProductHelp = Validate_SelectionCriteria()
            Application.DoEvents()
            frmPrgBar.PB.Value += 1
            Application.DoEvents()
            frmPrgBar.PB.Value += 1
            Dim objSTRDAL As New STROneToOneDAL


            ' An empty result means no matching item was sold in the destination shops in the date
            ' range; the user is told and the progress window closed.
            If dtProductHelp.Rows.Count > 0 Then

                Application.DoEvents()
                frmPrgBar.PB.Value += 1

                ' FillSourceShop must run first because it reads item IDs from dtProductHelp;
                ' FillDestinationShops builds its own item-by-shop table, and Merge_STRQty writes
                ' into dtProductHelp and also sets dtSourceShop.
                Dim dtSourceShopTmp As DataTable = FillSourceShop()
                Dim dtDestinationShopsTmp As DataTable = FillDestinationShops()

                ' The returned table is dtProductHelp itself, so the form opened below receives
                ' the merged quantities through that field.
                Dim dtSTR_Qty As DataTable = Merge_STRQty(dtSourceShopTmp, dtDestinationShopsTmp)

                Application.DoEvents()

                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                ' The bar is reset to 0 of 10 for the final steps, because Merge_STRQty left it
                ' with a larger maximum.
                frmPrgBar.PB.Value = 0
                frmPrgBar.PB.Maximum = 10
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                frmPrgBar.lblStatus.Text = "Performing final steps...."
                frmPrgBar.PB.Value += 1
                Application.DoEvents()
                frmPrgBar.PB.Value += 1
                Application.DoEvents()
                frmPrgBar.PB.Value += 1
                Application.DoEvents()
                frmPrgBar.PB.Value += 1
                Application.DoEvents()
                frmPrgBar.PB.Value += 1
                Application.DoEvents()
                frmPrgBar.PB.Value += 1
                Application.DoEvents()
                Dim varSTRGridform As frmSTRBeforeGeneration
                Dim objSourceShop As New Shop

                'Fill the source shop's ID, name and code in the shop object and pass it to the frmSTRBeforeGeneration form
                Dim drwtmp As DataRowView
                ' The selected item is a DataRowView of the shop table, which must carry Shop ID,
                ' Shop and Shop Code columns.
                drwtmp = CType(cboSourceShop.SelectedItem, DataRowView)
                objSourceShop.ShopID = drwtmp("Shop ID").ToString()
                objSourceShop.ShopName = drwtmp("Shop").ToString()
                objSourceShop.ShopCode = drwtmp("Shop Code").ToString()
                objSourceShop.IncludeSourceQty = False
                ' The receiving form is told the run is one-to-many with source quantity excluded,
                ' whatever the checkbox says; the checkbox only changes how FillSourceShop
                ' computes stock.
                objSourceShop.STRMode = "OneToMany"
                Application.DoEvents()
                frmPrgBar.PB.Value += 1
                Dim frmMain As MDIParent1
                ' Finds the MDI parent among open forms by name so the new form can be opened as
                ' its child.
                For Each frm As Form In Application.OpenForms
                    If frm.Name = MDIParent1.Name Then
                        frmMain = CType(frm, MDIParent1)
                    End If
                Next
                Application.DoEvents()
                frmPrgBar.PB.Value += 1
                ' If a frmSTRBeforeGeneration is already open it is only brought to front and the
                ' results just computed are not passed to it, so a new run shows only after that
                ' form is closed.
                For Each frmChild As Form In Application.OpenForms
                    If frmChild.Name = frmSTRBeforeGeneration.Name Then
                        frmChild.BringToFront()
                        frmPrgBar.Dispose()
                        Exit Sub
                    End If
                Next
                Application.DoEvents()
                frmPrgBar.PB.Value += 1
                ' The new form gets dtProductHelp, the destination shop table and the source shop
                ' object, then is styled and shown maximized inside the MDI parent.
                varSTRGridform = New frmSTRBeforeGeneration(dtProductHelp, dtSourceShop, objSourceShop)
                ApplyStyleSheet(varSTRGridform, "frmSTRBeforeGeneration", EnumControlsForStyleSheet.Form.ToString)
                varSTRGridform.ControlBox = True
                varSTRGridform.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                varSTRGridform.MaximizeBox = True
                varSTRGridform.WindowState = FormWindowState.Maximized
                varSTRGridform.MdiParent = frmMain
                Application.DoEvents()
                frmPrgBar.PB.Value += 1
                frmPrgBar.Dispose()
                ' The Load handler is detached while Show raises Load, then reattached and called
                ' directly with Nothing arguments, so it runs once the form is on screen rather
                ' than during Show.
                RemoveHandler varSTRGridform.Load, AddressOf varSTRGridform.frmSTRBeforeGeneration_Load
                varSTRGridform.Show()
                Application.DoEvents()
                AddHandler varSTRGridform.Load, AddressOf varSTRGridform.frmSTRBeforeGeneration_Load
                varSTRGridform.frmSTRBeforeGeneration_Load(Nothing, Nothing)
            Else
                ShowErrorMessage(GetMessageString("gMsgSTRRecNotExisitValidation"))
                frmPrgBar.Close()
            End If
        End If
    End Sub

    Private Sub cboSourceShop_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cboSourceShop.KeyUp

        Dim objDAL As New STROneToManyDAL
        ' Only the Down arrow triggers a refresh, repeating the dropdown-closed logic so keyboard
        ' changes of source shop also rebuild the destination list.
        If e.KeyCode = Keys.Down Then
            If cboShopPriority.SelectedIndex > 0 Then
                Dim dt As New DataTable
                dt = objDAL.GetShop_ShopPriority(gObjUserInfo.GroupInfo.GroupType, gObjUserInfo.UserID, cboSourceShop.SelectedValue, cboShopPriority.Text)

                lstDestinationShops.ListItem.DataSource = dt
                lstDestinationShops.ListItem.DisplayMember = "Shop"
                lstDestinationShops.ListItem.ValueMember = "Shop ID"
            Else
                dtShop = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.Shop.ToString), DataTable).Copy()
                If dtShop.Rows(0)("Shop") = gstrComboZeroIndexString Then
                    dtShop.Rows.RemoveAt(0)
                End If

                'Filter Data view
                Dim dvFilteredview As DataView = GetFilterDataFromDataTable(dtShop, "[Shop ID] not in (" & cboSourceShop.SelectedValue & ")", "")
                lstDestinationShops.ListItem.DataSource = dvFilteredview
                lstDestinationShops.ListItem.DisplayMember = "Shop"
                lstDestinationShops.ListItem.ValueMember = "Shop ID"
            End If
            lstDestinationShops.ListItem.SelectedIndex = -1
        End If
    End Sub

#End Region

#Region "User Defined Function"
    ''' <summary>
    ''' FOR FILLING DESTINATION SHOP DATATABLE
    ''' </summary>
    ''' <remarks></remarks>

    Private Sub FillShopInvLevel()

        ' Builds a table of the selected destination shops with blank First, Second and Third
        ' columns; the table lives only inside this method and is not returned.
        Dim dtDestinationShop As New DataTable
        dtDestinationShop.Columns.Add("Shop_ID", GetType(Integer))
        dtDestinationShop.Columns.Add("Shop", GetType(String))
        dtDestinationShop.Columns.Add("First", GetType(String))
        dtDestinationShop.Columns.Add("Second", GetType(String))
        dtDestinationShop.Columns.Add("Third", GetType(String))
        Dim drwNew As DataRow

        Dim drwView As DataRowView

        Dim intCnt As Integer
        For intCnt = 0 To lstDestinationShops.ListItem.SelectedItems.Count - 1
            drwView = CType(lstDestinationShops.ListItem.SelectedItems(intCnt), DataRowView)
            drwNew = dtDestinationShop.NewRow
            drwNew("Shop_ID") = drwView("Shop ID")
            drwNew("Shop") = drwView("Shop")
            drwNew("First") = ""
            drwNew("Second") = ""
            drwNew("Third") = ""
            dtDestinationShop.Rows.Add(drwNew)
        Next
        ' The constraint is added after the rows, so the rows are checked at that point and any
        ' repeated Shop_ID makes the Add throw.
        Dim uqc As New UniqueConstraint("ShopID", dtDestinationShop.Columns("Shop_ID"), True)
        dtDestinationShop.Constraints.Add(uqc)
    End Sub

    ''' <summary>
    ''' FOR VALIDATING SELECTION CRITERIA
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Private Function Validate_SelectionCriteria() As DataTable

        ' Joining sale lines limits this to items sold in the selected destination shops within
        ' the date range, from the start of the first day to 23:59:59 on the last; the GROUP BY
        ' keeps one row per item however many sale lines it has. Merge_STRQty and FillSourceShop
        ' read the columns by position, so their order matters.
        Dim strSelectString As String = "SELECT ROW_NUMBER() OVER (ORDER BY tblProductItem.Product_Item_ID ASC) as [Sr No], " & _
       "tblDefProducts.Product_Pic, tblDefProducts.Product_number PrdCode, tblDefProducts.Item_Name as PrdName, tblProductItem.Product_Item_ID as PrdItemID, " & _
       "tblProductItem.Combinition_ID as ColorID, tblDefSizes.field_code AS SizeCode, " & _
       "tblDefSizes.field_name AS SizeName, tblDefCombinitions.field_code AS ColorCode, " & _
       "tblDefCombinitions.field_name AS ColorName,  tblProductItem.Size_ID as SizeID " & _
       "FROM tblDefCombinitions INNER JOIN " & _
       "tblDefSizes INNER JOIN " & _
       "tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID  " & _
       "ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID RIGHT OUTER JOIN " & _
       "tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id   " & _
       "INNER JOIN tblDefProductPrice ON        tblDefProductPrice.product_item_id = tblProductItem.product_item_id " & _
       "Inner Join  tblSalesLineItems on tblsalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID " & _
       "inner join  tblSales on tblsales.shop_id = tblSalesLineItems.Shop_ID and tblSales.Sale_ID = tblSaleslineItems.Sale_ID " & _
       "WHERE 1=1 and   " & _
       ctrlProductSelection.WhereString & _
       " and tblSales.sale_date between '" & dtpFromDate.Value.Date.ToString("yyyy-MM-dd") & " 00:00:00' and '" & dtpToDate.Value.Date.ToString("yyyy-MM-dd") & " 23:59:59' and " & _
       "tblSales.shop_ID in ( " & lstDestinationShops.SelectedIDs & ") " & _
       "GROUP BY tblDefProducts.Product_Pic, tblDefProducts.Product_number, tblDefProducts.Item_Name, tblProductItem.Product_Item_ID, " & _
       "tblProductItem.Combinition_ID, tblDefSizes.field_code, tblDefSizes.field_name, tblDefCombinitions.field_code, " & _
       "tblDefCombinitions.field_name, tblProductItem.Size_ID"
        ' ctrlProductSelection.WhereString sits between two ANDs, so it must be a complete
        ' condition, and the shop IDs from SelectedIDs fill the IN list. PrdItemID lands at column
        ' 4, which FillSourceShop reads, and the eleven columns end at index 10, so Merge_STRQty's
        ' Source Qty becomes index 11.
        Dim objgendal As New DALReports()
        Return objgendal.GetDataTable(strSelectString)

    End Function

    ''' <summary>
    ''' FOR CREATING SOURCE SHOP DATATABLE
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Private Function CreateSourceShop() As DataTable
        ' Despite its name, fills one row per selected destination shop, in selection order, with
        ' its ID, code and name; Merge_STRQty turns each row into a pair of columns and looks rows
        ' up by code.
        Dim dtSourceShop As New DataTable
        Dim dtcShopid As DataColumn
        Dim dtcShopCode As DataColumn
        Dim dtcShoName As DataColumn
        Dim dtrSourceShop As DataRow
        With dtSourceShop
            If .Columns.Count <= 0 Then
                dtcShopid = New DataColumn("ShopID", GetType(Int32))
                dtSourceShop.Columns.Add(dtcShopid)
                dtcShopCode = New DataColumn("ShopCode", GetType(String))
                dtSourceShop.Columns.Add(dtcShopCode)
                dtcShoName = New DataColumn("ShopName", GetType(String))
                dtSourceShop.Columns.Add(dtcShoName)
            End If
        End With

        ' ShopCode is made the primary key so Rows.Find can locate a shop by the column caption
        ' Merge_STRQty uses; two selected shops with the same code would make Rows.Add throw.
        Dim uqc As New UniqueConstraint("ShopCode", dtSourceShop.Columns("ShopCode"), True)
        dtSourceShop.Constraints.Add(uqc)
        For Each item In lstDestinationShops.ListItem.SelectedItems
            dtrSourceShop = dtSourceShop.NewRow
            Dim drwView As DataRowView = CType(item, DataRowView)
            dtrSourceShop("ShopID") = drwView("Shop ID")
            dtrSourceShop("ShopName") = drwView("Shop")
            dtrSourceShop("ShopCode") = drwView("Shop Code")
            dtSourceShop.Rows.Add(dtrSourceShop)
        Next
        Return dtSourceShop
    End Function


    ''' <summary>
    ''' FOR MERGING SOURCE SHOP QTY AND DESTINATION SHOP QTY
    ''' </summary>
    ''' <param name="dtSrcShop"></param>
    ''' <param name="dtDestShop"></param>
    ''' <remarks></remarks>
    Private Function Merge_STRQty(ByVal dtSrcShop As DataTable, ByVal dtDestShop As DataTable) As DataTable
        ' Widens dtProductHelp with Source Qty, then for each destination shop a quantity column
        ' named by its code and a "-Prev Bal" column, then Total Order Qty and Src.Bal Qty, and
        ' allocates source stock into the shop columns. Each Contains check keeps a column from
        ' being added twice.
        Dim dtcSRCQty As New DataColumn
        dtcSRCQty.DataType = GetType(Double)
        If Not dtProductHelp.Columns.Contains("Source Qty") Then
            dtcSRCQty.ColumnName = "Source Qty"
            dtProductHelp.Columns.Add(dtcSRCQty)
        End If
        ' dtSourceShop is set here, so the field handed to frmSTRBeforeGeneration matches the shop
        ' columns created below.
        dtSourceShop = CreateSourceShop()
        Application.DoEvents()
        frmPrgBar.PB.Value = 0
        Application.DoEvents()
        frmPrgBar.lblStatus.Text = "Merging STR Qty...."
        Application.DoEvents()
        frmPrgBar.PB.Maximum = dtSourceShop.Rows.Count + 1
        Application.DoEvents()
        'CREATING THE COLUMN FOR EACH SOURCE SHOP

        'FOR SOURCE SHOP ALLOCATED QTY
        Dim dtcDestQty As DataColumn
        Dim dtcPreviousbal As DataColumn
        ' Columns are appended in dtSourceShop row order; with shops A and B the table gains A at
        ' 12, A-Prev Bal at 13, B at 14 and B-Prev Bal at 15, then the two totals at 16 and 17.
        For intCnt As Integer = 0 To dtSourceShop.Rows.Count - 1
            dtcDestQty = New DataColumn
            dtcPreviousbal = New DataColumn
            dtcDestQty.DataType = GetType(Double)
            dtcPreviousbal.DataType = GetType(Double)
            If Not dtProductHelp.Columns.Contains(dtSourceShop.Rows(intCnt)("ShopCode").ToString) Then
                dtcDestQty.ColumnName = dtSourceShop.Rows(intCnt)("ShopCode").ToString
                dtProductHelp.Columns.Add(dtcDestQty)
            End If


            If Not dtProductHelp.Columns.Contains(dtSourceShop.Rows(intCnt)("ShopCode").ToString & "-Prev Bal") Then
                dtcPreviousbal.ColumnName = dtSourceShop.Rows(intCnt)("ShopCode").ToString & "-Prev Bal"
                dtProductHelp.Columns.Add(dtcPreviousbal)
            End If
            Application.DoEvents()
            frmPrgBar.Value = intCnt

        Next

        '/////////Add the Two more cols for Total Order Qty and Indent Bal Qty/////////
        Dim dtcTotalOrderQty As New DataColumn
        Dim dtcSrcBalQty As New DataColumn

        dtcTotalOrderQty.DataType = GetType(Double)
        dtcSrcBalQty.DataType = GetType(Double)

        dtcTotalOrderQty.ColumnName = "Total Order Qty"
        dtcSrcBalQty.ColumnName = "Src.Bal Qty"


        ' The two total columns come last, which the allocation loop's bound depends on; this
        ' method adds them but writes no values into them.
        If Not dtProductHelp.Columns.Contains("Total Order Qty") Then
            dtProductHelp.Columns.Add(dtcTotalOrderQty)
        End If

        If Not dtProductHelp.Columns.Contains("Src.Bal Qty") Then
            dtProductHelp.Columns.Add(dtcSrcBalQty)
        End If

        '/////////////////////////////////////

        'FOR FILLING THE DATA ON TO COLUMNS CREATED

        Dim objDAL As New STROneToOneDAL
        Application.DoEvents()
        ' Maximum is raised before each row loop so Value, set to the row index, stays inside the
        ' range.
        frmPrgBar.PB.Maximum += dtProductHelp.Rows.Count + 1
        Application.DoEvents()

        For intGridRows As Integer = 0 To dtProductHelp.Rows.Count - 1

            ' dtSrcShop is keyed on Product_Item_ID by FillSourceShop, so Find returns that item's
            ' source row; items with no source row keep Source Qty null.
            Dim drwSrcShopTmp As DataRow = dtSrcShop.Rows.Find(dtProductHelp.Rows(intGridRows)("PrdItemID"))
            If Not drwSrcShopTmp Is Nothing Then
                dtProductHelp.Rows(intGridRows)("Source Qty") = drwSrcShopTmp("Source Qty")
            End If
            Application.DoEvents()
            frmPrgBar.PB.Value = intGridRows

        Next
        Application.DoEvents()
        frmPrgBar.PB.Maximum += dtProductHelp.Rows.Count + 1
        Application.DoEvents()

        ' For each item, destination shop columns are served in selection order from one shared
        ' source row, so earlier shops are filled first when stock runs short.
        For intCnt As Integer = 0 To dtProductHelp.Rows.Count - 1
            Dim intSourceQty As Double = 0
            ' The step-2 range from 12 to Count - 3 visits only the shop quantity columns; with
            ' two shops Count is 18, so intCol takes 12 and 14.
            For intCol As Integer = 12 To dtProductHelp.Columns.Count - 3 Step 2
                Dim drwSrcShop As DataRow = dtSrcShop.Rows.Find(dtProductHelp.Rows(intCnt)("PrdItemID"))
                If Not drwSrcShop Is Nothing Then
                    ' The column caption is the shop code, which is dtSourceShop's key, giving the
                    ' shop ID needed for the destination lookup.
                    Dim drwSrcShopMaster As DataRow = dtSourceShop.Rows.Find(dtProductHelp.Columns(intCol).Caption)
                    ' dtDestShop is keyed on item and shop ID, so this finds that shop's current,
                    ' blocked and sales figures for the item.
                    Dim drwDestShop As DataRow = dtDestShop.Rows.Find(New String() {CStr(dtProductHelp.Rows(intCnt)("PrdItemID")), CStr(drwSrcShopMaster("ShopID"))})
                    If Not drwDestShop Is Nothing Then
                        ' Items with IsBlocked equal to 1 get no allocation; FillDestinationShops
                        ' also leaves Sales Qty empty for blocked pairs, which Val turns into an
                        ' allocation of 0.
                        If Val(drwDestShop("IsBlocked") & "") <> 1 Then
                            intSourceQty = dtProductHelp.Rows(intCnt)("Source Qty")
                            Dim intPrevValue As Double = Val(dtProductHelp.Rows(intCnt)(intCol) & "")
                            Dim dblRecQty As Double
                            ' Available stock is Source qty minus the kept inventory level;
                            ' nothing is sent when that is zero or less.
                            If drwSrcShop("Source qty") - Val(drwSrcShop("InvLevelQty") & "") > 0 Then
                                ' The shop gets its sales quantity if the available stock covers
                                ' it, otherwise all that is available: 10 in stock with 3 kept
                                ' leaves 7, a shop that sold 5 gets 5, and the next shop that sold
                                ' 4 gets the remaining 2.
                                If (drwSrcShop("Source qty") - Val(drwSrcShop("InvLevelQty") & "")) >= (Val(drwDestShop("Sales Qty") & "")) Then
                                    dblRecQty = Val(drwDestShop("Sales Qty") & "")
                                ElseIf (drwSrcShop("Source qty") - Val(drwSrcShop("InvLevelQty") & "")) <= (drwDestShop("Sales Qty")) Then
                                    dblRecQty = drwSrcShop("Source qty") - Val(drwSrcShop("InvLevelQty") & "")
                                End If
                                ' The allocation is added to the cell's current value, with an
                                ' empty cell counting as 0 through Val.
                                dtProductHelp.Rows(intCnt)(intCol) = Val(dtProductHelp.Rows(intCnt)(intCol) & "") + dblRecQty
                                ' Reducing the shared source row here is what makes later shops
                                ' see only what is left.
                                drwSrcShop("Source qty") = drwSrcShop("Source qty") - dblRecQty
                            End If
                        End If
                    End If
                    ' The column after each shop's quantity column receives that shop's Current
                    ' Qty for the item, written whether or not stock was allocated.
                    dtProductHelp.Rows(intCnt)(intCol + 1) = Val(drwDestShop("Current Qty") & "")
                End If
            Next
            Application.DoEvents()
            frmPrgBar.PB.Value = intCnt

        Next
        Return dtProductHelp
    End Function

    ''' <summary>
    '''FOR FILLING PRODUCTS AND SHOPS 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Private Function FillProductsAndShops() As DataTable
        ' With no destination shops chosen, or when the product query below finds nothing, a
        ' message is shown and the function returns Nothing.
        If lstDestinationShops.SelectedIDs = "" Then
            MessageBox.Show(GetMessageString("gMsgShopSelectionValidation"))
            Exit Function
        End If
        ' Selects every item matching the product filter, with empty shop columns that the loop
        ' below fills; no date range or sales condition applies here.
        Dim strSql As String = "SELECT  tblProductItem.Product_Item_ID, tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code], tblDefProducts.Item_Name as [Product Name],tblDefSizes.Field_Name as Size, " &
        "tblDefCombinitions.field_name as Color, null as shop_id, '' as Shop, '' as Shop_Code, '' as [First], '' as [Second], '' as [Third] "

        strSql += "   FROM tblDefCombinitions INNER JOIN " & _
       "tblDefSizes INNER JOIN " & _
       "tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID  " & _
       "ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID RIGHT OUTER JOIN " & _
       "tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id   " & _
       "INNER JOIN tblDefProductPrice ON        tblDefProductPrice.product_item_id = tblProductItem.product_item_id  " & _
       "WHERE 1= 1 and  " & _
       ctrlProductSelection.WhereString & _
       " ORDER BY tblProductItem.Product_Item_ID,tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefCombinitions.sort_order, " & _
        "tblDefCombinitions.field_code, tblDefSizes.sort_order, tblDefSizes.field_name"

        Dim objgendal As New DALReports()
        Dim dt As DataTable = objgendal.GetDataTable(strSql)

        If dt.Rows.Count = 0 Then
            MessageBox.Show(GetMessageString("Record Not Found"))
            Exit Function
        End If
        Application.DoEvents()
        Dim dtProductAndShop As New DataTable
        Dim frmPrgress As frmProgressBar_Dynamic
        Application.DoEvents()
        Application.DoEvents()
        ' A separate progress window, sized to the product count, tracks the expansion below and
        ' is disposed before returning.
        frmPrgress = CType(ShowProgressBar_Dynamic(Me.Name, dt.Rows.Count, "STR By Sales"), frmProgressBar_Dynamic)
        Application.DoEvents()
        Application.DoEvents()


        ' Clone copies only the columns, and each product row is repeated once per selected
        ' destination shop, so 3 items and 2 shops give 6 rows, one per item and shop pair as
        ' FillDestinationShops needs.
        dtProductAndShop = dt.Clone
        For i As Integer = 0 To dt.Rows.Count - 1
            frmPrgress.PB.Value = i

            For intShopCnt As Integer = 0 To lstDestinationShops.ListItem.SelectedItems.Count() - 1
                Dim drwView As DataRowView = CType(lstDestinationShops.ListItem.SelectedItems.Item(intShopCnt), DataRowView)
                'EACH ROW FOR ALL THE SHOPS SELECTED

                Dim drwNew As DataRow = dtProductAndShop.NewRow
                drwNew("Product_Item_ID") = dt.Rows(i)("Product_Item_ID")
                drwNew("Product Code") = dt.Rows(i)("Product Code")
                drwNew("Size") = dt.Rows(i)("Size")
                drwNew("Color") = dt.Rows(i)("Color")
                drwNew("Shop_ID") = drwView("Shop ID")
                drwNew("Shop_Code") = drwView("Shop Code")
                drwNew("Shop") = drwView("Shop")
                drwNew("Product Name") = dt.Rows(i)("Product name")
                dtProductAndShop.Rows.Add(drwNew)
            Next
        Next

        ' ToString on the column yields its name, so the default view is sorted by
        ' Product_Item_ID; the rows themselves stay in insertion order.
        Dim strDataView As String = dtProductAndShop.Columns("Product_Item_Id").ToString
        'Call sort method
        dtProductAndShop.DefaultView.Sort = strDataView
        Application.DoEvents()
        Application.DoEvents()
        frmPrgress.Dispose()
        Return dtProductAndShop

    End Function

    ''' <summary>
    '''FOR FILLING SOURCE DATATABLE 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Private Function FillSourceShop() As DataTable

        ' Produces one row per item with the source shop's Source Qty and InvLevelQty, keyed on
        ' Product_Item_ID for Merge_STRQty; objModel is rebuilt here with the source shop and
        ' whether source quantity is included.
        Dim objDAL As New STROneToOneDAL
        Dim dtSource As New DataTable
        Dim dtStock As DataTable
        Dim dvStock As DataView
        objModel = New STROneToOne
        Application.DoEvents()

        frmPrgBar.PB.Value += 1

        objModel.FromShopID = cboSourceShop.SelectedValue
        objModel.Inc_SourceQty = IIf(chkIncludeSourceQty.Checked = True, True, False)
        Application.DoEvents()
        frmPrgBar.lblStatus.Text = "Getting Product Items...."
        Application.DoEvents()
        frmPrgBar.PB.Value = 0
        frmPrgBar.PB.Maximum = dtProductHelp.Rows.Count + 1
        Dim strSourceProducts As String
        ' Collects PrdItemID, column 4 of dtProductHelp, into a comma list; btnStep_Click calls
        ' this only when rows exist, so the list always has at least one ID.
        For intCnt As Integer = 0 To dtProductHelp.Rows.Count - 1
            strSourceProducts += "," & dtProductHelp.Rows(intCnt).Item(4).ToString
            Application.DoEvents()
            frmPrgBar.PB.Value = intCnt
        Next
        ' Mid from position 2 drops the leading comma, so items 5 and 9 give ",5,9" and then
        ' "5,9".
        objModel.Product_Item_IDs = Mid(strSourceProducts, 2, Len(strSourceProducts))
        ' The combo's inventory level becomes the column whose value the source shop keeps back;
        ' Send All gives the literal 0, which the query below then selects as the level.
        If cboSourceShopInvLevel.SelectedItem.ToString = "Keep Min" Then
            objModel.InvLevel_ColName = "Min_Level"
        ElseIf cboSourceShopInvLevel.SelectedItem.ToString = "Keep Opt" Then
            objModel.InvLevel_ColName = "Opt_Level"
        ElseIf cboSourceShopInvLevel.SelectedItem.ToString = "Keep Max" Then
            objModel.InvLevel_ColName = "Max_Level"
        Else : objModel.InvLevel_ColName = "0"
        End If
        Application.DoEvents()
        Application.DoEvents()
        frmPrgBar.PB.Maximum = 13
        frmPrgBar.PB.Value = 1

        '*******************'
        Application.DoEvents()
        Application.DoEvents()
        frmPrgBar.lblStatus.Text = "Getting Stock...."
        Application.DoEvents()
        frmPrgBar.PB.Value += 1
        Application.DoEvents()
        frmPrgBar.PB.Value += 1
        Application.DoEvents()
        frmPrgBar.PB.Value += 1
        Application.DoEvents()
        frmPrgBar.PB.Value += 1
        Application.DoEvents()
        frmPrgBar.PB.Value += 1

        ' sp_stock is called with the server date at 23:59:59 and the source shop ID; its
        ' closingstock figure is later written over the quantity the source queries return.
        dtStock = New DAL.DALReports().GetDataTable("exec sp_stock '" & _
        CBOCollectionDAL.GetServerDateTime.ToString("yyyy-MM-dd") & " 23:59:59', " & _
        cboSourceShop.SelectedValue & " , 'tbldefproductprice.end_date is null'", Nothing, CommandType.Text)
        Application.DoEvents()
        frmPrgBar.PB.Value += 1
        Application.DoEvents()
        frmPrgBar.PB.Value += 1
        Application.DoEvents()
        frmPrgBar.PB.Value += 1
        Application.DoEvents()
        frmPrgBar.PB.Value += 1
        Application.DoEvents()
        frmPrgBar.PB.Value += 1
        dvStock = dtStock.DefaultView
        ' The stock rows are narrowed to the run's items with a RowFilter on the same ID list, and
        ' ToTable copies just those rows.
        dvStock.RowFilter = "Product_Item_ID in (" & objModel.Product_Item_IDs & ")"
        Application.DoEvents()
        frmPrgBar.PB.Value += 1
        dtStock = dvStock.ToTable()
        Application.DoEvents()
        frmPrgBar.PB.Value += 1
        '**********************
        Dim drwDestShop As DataRow
        Dim strSrcQuery As String
        ' With source quantity included, the query nets stock already promised on awaited outgoing
        ' transfers from the source shop; otherwise the DAL call supplies the rows.
        If chkIncludeSourceQty.Checked = True Then

            ' The inner query joins the source shop's inventory to awaited transfer totals and to
            ' the chosen level column, giving Source Qty as current minus awaited transfer
            ' quantity, with nulls counted as 0.
            strSrcQuery = "select a.currentqty, a.str_qty, a.invlevelqty, isnull(a.currentqty,0) - isnull(a.str_qty,0) as [Source Qty],  a.product_item_id, a.shop_id " &
            "from " &
            "(SELECT     ISNULL(Inv.quantity, 0) AS CurrentQty, STR.STR_Qty, ISNULL(Inv_Level.Inv_LevelQty, 0) AS InvLevelQty, Inv.Product_Item_ID, " &
            "  " & objModel.FromShopID & " as shop_id " &
            "FROM         dbo.tblShopProductInventory Inv left OUTER JOIN " &
            " (SELECT     TOP 100 PERCENT dbo.tblStrItems.Product_Item_ID, SUM(dbo.tblStrItems.str_quantity) AS STR_Qty, dbo.tblStrs.dispatch_shop_id " &
            " FROM          dbo.tblStrs INNER JOIN " &
            "dbo.tblStrItems ON dbo.tblStrs.str_id = dbo.tblStrItems.str_id INNER JOIN " &
            " dbo.tblProductItem ON dbo.tblStrItems.Product_Item_ID = dbo.tblProductItem.Product_Item_ID LEFT OUTER JOIN " &
            " dbo.tblStrItemAdjustment ON dbo.tblStrItems.str_item_id = dbo.tblStrItemAdjustment.str_item_id AND " &
            "  dbo.tblStrItems.Dispatch_Shop_ID = dbo.tblStrItemAdjustment.Dispatch_Shop_ID AND " &
            "  dbo.tblStrItems.Receive_Shop_ID = dbo.tblStrItemAdjustment.Receive_Shop_ID " &
            " WHERE      (dbo.tblStrs.dispatch_status = 'Awaited') AND (dbo.tblStrs.dispatch_shop_id = " & objModel.FromShopID & ") " &
            " GROUP BY dbo.tblStrItems.Product_Item_ID, dbo.tblStrs.dispatch_shop_id) STR ON " &
            "Inv.Product_Item_ID = STR.Product_Item_ID AND " &
            "  Inv.shop_id = STR.dispatch_shop_id LEFT OUTER JOIN " &
            "(SELECT     shop_id, Product_Item_ID, " & objModel.InvLevel_ColName & " AS Inv_LevelQty " &
            " FROM          dbo.tblDefProductInvLevelNBlock) Inv_Level ON Inv.shop_id = Inv_Level.shop_id AND Inv.Product_Item_ID = Inv_Level.Product_Item_ID " &
            "where inv.shop_id = " & objModel.FromShopID & " and inv.product_item_id in (" & objModel.Product_Item_IDs & "))a " &
            " where a.product_item_id in (" & objModel.Product_Item_IDs & ") order by a.product_item_id"
            dtSource = New DAL.DALReports().GetDataTable(strSrcQuery, Nothing, CommandType.Text)
            ' The unique constraint as primary key makes Rows.Find by item ID possible; adding it
            ' throws if the query returned an item twice.
            Dim uqc As New UniqueConstraint("SKUID", dtSource.Columns("Product_Item_ID"), True)
            dtSource.Constraints.Add(uqc)
            Application.DoEvents()
            frmPrgBar.PB.Value = 0
            frmPrgBar.lblStatus.Text = "Filling Source Shop...."
            Application.DoEvents()
            frmPrgBar.PB.Maximum = dtStock.Rows.Count

            For Each drwSource As DataRow In dtStock.Rows

                drwDestShop = dtSource.Rows.Find(drwSource("Product_Item_ID"))

                If Not drwDestShop Is Nothing Then
                    ' currentqty is replaced by sp_stock's closing stock and Source Qty recomputed
                    ' from it, so closing stock 12 with 4 awaiting dispatch gives Source Qty 8.
                    drwDestShop("currentqty") = drwSource("closingstock")
                    drwDestShop("Source Qty") = drwDestShop("currentqty") - Val(drwDestShop("str_qty").ToString)
                    Application.DoEvents()
                    frmPrgBar.PB.Value += 1
                End If
            Next
            'Source quantity is replaced by current column in case of incude source check current column is holding actual source quantity
        Else

            ' GetShopProductQtyCrnt_invLevel receives objModel; its result must have
            ' Product_Item_ID and Source Qty columns for the constraint and the loop below.
            dtSource = objDAL.GetShopProductQtyCrnt_invLevel(objModel)
            Dim uqc As New UniqueConstraint("SKUID", dtSource.Columns("Product_Item_ID"), True)
            dtSource.Constraints.Add(uqc)
            Application.DoEvents()
            frmPrgBar.PB.Value = 0
            frmPrgBar.lblStatus.Text = "Filling Source Shop...."
            Application.DoEvents()
            frmPrgBar.PB.Maximum = dtStock.Rows.Count
            For Each drwSource As DataRow In dtStock.Rows
                Dim drwDestShopLoc As DataRow

                drwDestShopLoc = dtSource.Rows.Find(drwSource("Product_Item_ID"))

                If Not drwDestShopLoc Is Nothing Then

                    ' Here Source Qty becomes closing stock directly, with no deduction for
                    ' awaited transfers.
                    drwDestShopLoc("Source Qty") = drwSource("closingstock")
                    Application.DoEvents()
                    frmPrgBar.PB.Value += 1
                End If
            Next
        End If

        ' Items missing from the sp_stock rows keep the quantities their query gave.
        Return dtSource

    End Function



    ''' <summary>
    '''FOR FILLING DESTINATION DATA TABLE 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FillDestinationShops() As DataTable

        Dim dtSales As DataTable
        ' Builds one row per item and destination shop, fills Current Qty and Sales Qty from keyed
        ' lookups, and makes item and shop the table's key for Merge_STRQty.
        Dim dtProducts As DataTable = FillProductsAndShops()
        objModel = New STROneToOne


        'OBTAIN CURRENT INV AND STR AWATING QTY FOR DESTINATION SHOP
        Dim dtCurrentQty As DataTable

        ' A destination's current quantity sums its inventory with quantities dispatched to it on
        ' open transfers still awaiting receipt, grouped to one row per item and shop.
        Dim strCurrentQtyQuery As String = "Select Product_Item_ID, sum(CurrentQty) as CurrentQty , Shop_ID from( " &
        "SELECT     Inv.Product_Item_ID, Inv.shop_id, ISNULL(Inv.quantity, 0)  AS  CurrentQty  " &
        "FROM tblShopProductInventory AS Inv " &
        "WHERE     (Inv.shop_id IN (" & lstDestinationShops.SelectedIDs & "))  UNION All " &
        "SELECT   tblStrItems.Product_Item_ID,   tblStrs.receive_shop_id shop_ID, SUM(tblStrItems.dispatch_quantity) " &
        "AS  CurrentQty  " &
        "FROM tblStrs INNER JOIN tblStrItems ON tblStrs.str_id = tblStrItems.str_id INNER JOIN  " &
        " tblProductItem AS tblProductItem ON tblStrItems.Product_Item_ID = tblProductItem.Product_Item_ID inner join " &
        "tbldefProducts on  tbldefProducts.Product_ID = tblProductItem.Product_ID inner join tbldefProductPrice " &
        "on tbldefProductPrice.Product_Item_ID = tblProductItem.Product_Item_ID " &
        " WHERE      (tblStrs.str_status = 'Open') AND (tblStrs.dispatch_status = 'Dispatched') AND " &
        "(tblStrs.receive_status = 'Awaited') AND  (tblStrs.receive_shop_id IN (" & lstDestinationShops.SelectedIDs & ") and " & ctrlProductSelection.WhereString & ") " &
        "GROUP BY tblStrs.receive_shop_id, tblStrItems.Product_Item_ID) a " &
        " group by product_item_id, shop_id order by product_item_id, shop_id  "

        dtCurrentQty = New DALReports().GetDataTable(strCurrentQtyQuery)

        'PRIMARY KEY CONSTRANTS PRODUCTITEM SHOP
        Dim cols(1) As DataColumn
        ' Item and shop ID form the key so Rows.Find can take a two-value array; the outer GROUP
        ' BY gives one row per pair, which the constraint requires.
        cols(0) = dtCurrentQty.Columns("Product_Item_ID")
        cols(1) = dtCurrentQty.Columns("Shop_ID")
        dtCurrentQty.Constraints.Add("PK", cols, True)


        'OBTAIN PRODUCT SHOP BLOCKED
        Dim dtProductBlocked As DataTable
        Dim strProdBlockedQuery As String = "Select Product_Item_ID, Shop_ID from tblProductsBlocked " & _
        "where Shop_ID in (" & lstDestinationShops.SelectedIDs & ") " & _
        "order by product_item_id, shop_id "

        dtProductBlocked = New DALReports().GetDataTable(strProdBlockedQuery)

        'PRIMARY KEY CONSTRANTS PRODUCTITEM SHOP
        Dim colBlkd(1) As DataColumn
        colBlkd(0) = dtProductBlocked.Columns("Product_Item_ID")
        colBlkd(1) = dtProductBlocked.Columns("Shop_ID")
        ' A pair counts as blocked just by having a row in tblProductsBlocked for one of the
        ' selected shops.
        dtProductBlocked.Constraints.Add("PKBlk", colBlkd, True)


        'OBTAIN CURRENT SESSIONS SALES FOR DESTINATION SHOP
        Dim strSaleQuery As String = "SELECT     tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id, SUM(tblSalesLineItems.qty) AS Qty " & _
        " FROM         tblSales INNER JOIN tblSalesLineItems ON tblSales.shop_id = tblSalesLineItems.shop_id AND tblSales.sale_id = tblSalesLineItems.sale_id INNER JOIN " & _
        " tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN tblDefProductPrice ON tblProductItem.Product_Item_ID = " & _
        "tblDefProductPrice.product_item_id INNER JOIN " & _
        " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id " & _
        " Where  1= 1 AND tblsales.shop_id IN(" & lstDestinationShops.SelectedIDs & ") And " & _
        " LEFT(CONVERT(varchar, tblSales.sale_date, 120), 10) <= '" & dtpToDate.Value.Date.ToString("yyyy-MM-dd") & "' And " &
       "Left(CONVERT(VarChar, tblSales.Sale_date, 120), 10) >= '" & dtpFromDate.Value.Date.ToString("yyyy-MM-dd") & "' and " & ctrlProductSelection.WhereString &
        " GROUP BY tblSalesLineItems.Product_Item_ID, tblSalesLineItems.shop_id"

        ' Sales are summed per item and shop for sales dated from the from date to the to date
        ' inclusive, compared as yyyy-MM-dd text, and restricted by the same product filter.
        dtSales = New DALReports().GetDataTable(strSaleQuery)

        'PRIMARY KEY CONSTRANTS PRODUCTITEM SHOP
        Dim colSale(1) As DataColumn
        colSale(0) = dtSales.Columns("Product_Item_ID")
        colSale(1) = dtSales.Columns("Shop_ID")
        dtSales.Constraints.Add("PKSales", colSale, True)


        'COLUMNS TO BE ADDED TO THE DATA TABLE querStockByDate
        'Columnn Current Qty
        Dim dtcCurrentQty As New DataColumn
        ' Four columns are added to the product table, but this method writes values only to
        ' Current Qty and Sales Qty.
        dtcCurrentQty.DataType = GetType(Double)
        dtcCurrentQty.ColumnName = "Current Qty"

        'IsBlocked Column
        Dim dtcProdBlocked As New DataColumn
        dtcProdBlocked.DataType = GetType(Int16)
        dtcProdBlocked.ColumnName = "IsBlocked"

        'Sales Qty column
        Dim dtcSalesQty As New DataColumn
        dtcSalesQty.DataType = GetType(Int16)
        dtcSalesQty.ColumnName = "Sales Qty"

        'STR Qty column
        Dim dtcSTRQty As New DataColumn
        dtcSTRQty.DataType = GetType(Int16)
        dtcSTRQty.ColumnName = "Str Qty"

        If Not dtProducts.Columns.Contains("Current Qty") Then dtProducts.Columns.Add(dtcCurrentQty)
        If Not dtProducts.Columns.Contains("IsBlocked") Then dtProducts.Columns.Add(dtcProdBlocked)
        If Not dtProducts.Columns.Contains("Sales Qty") Then dtProducts.Columns.Add(dtcSalesQty)
        If Not dtProducts.Columns.Contains("Str Qty") Then dtProducts.Columns.Add(dtcSTRQty)
        'FILLING DESTINATION SHOP COLUMNS
        Application.DoEvents()
        Application.DoEvents()
        frmPrgBar.PB.Value = 0
        frmPrgBar.lblStatus.Text = "Filling Destination Shops...."
        Application.DoEvents()
        frmPrgBar.PB.Maximum = dtProducts.Rows.Count
        For intCnt As Integer = 0 To dtProducts.Rows.Count - 1
            ' Each product row looks up its item and shop pair; pairs missing from a lookup keep a
            ' null, which Merge_STRQty reads as 0 through Val.
            frmPrgBar.PB.Value = intCnt
            'fill the current shop qty
            Dim drwCrntQty As DataRow = dtCurrentQty.Rows.Find(New String() {dtProducts.Rows(intCnt)("Product_Item_ID"), dtProducts.Rows(intCnt)("Shop_ID")})
            If Not drwCrntQty Is Nothing Then
                dtProducts.Rows(intCnt)("Current Qty") = drwCrntQty("CurrentQty")
            End If

            'fill the Product blocked Column indicating if the product is blocked or not
            Dim drwProdBlkd As DataRow = dtProductBlocked.Rows.Find(New String() {dtProducts.Rows(intCnt)("Product_Item_ID"), dtProducts.Rows(intCnt)("Shop_ID")})
            ' A blocked pair gets no Sales Qty, so Merge_STRQty allocates it nothing.
            If drwProdBlkd Is Nothing Then
                Dim drwSales As DataRow = dtSales.Rows.Find(New String() {dtProducts.Rows(intCnt)("Product_Item_ID"), dtProducts.Rows(intCnt)("Shop_ID")})
                If Not drwSales Is Nothing Then
                    dtProducts.Rows(intCnt)("Sales Qty") = drwSales("Qty")
                End If
            End If


        Next
        'EXPLICITLY MAKING THE PRODUCT ITEM AND SHOP ID AS A PRIMARY KEY
        Application.DoEvents()
        Application.DoEvents()
        Dim col(1) As DataColumn
        col(0) = dtProducts.Columns("Product_Item_ID")
        col(1) = dtProducts.Columns("Shop_ID")
        ' The key on item and shop is added only once; Merge_STRQty depends on it to find a shop's
        ' row for an item.
        If Not dtProducts.Constraints.Contains("PKShop") Then
            dtProducts.Constraints.Add("PKShop", col, True)
        End If

        Return dtProducts
    End Function

#End Region


End Class
