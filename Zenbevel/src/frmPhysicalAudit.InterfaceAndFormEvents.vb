' Implements the IGeneral interface for the physical audit form and handles its load, button and
' keyboard events. Load reads the security control list, fills the combos and grids, and loads the
' shop's existing audit through GetAllRecords, which then sets button states through
' ApplySecurity. A save runs from the button or Ctrl+S into Save, then IsValidate, then FillModel,
' which turns the grid's DataTable into a PhysicalInventoryChecks model in mobjModel.
' PhysicalAuditDAL stores that model and GetAllRecords reloads the grid. The methods share form
' state in mobjModel, mPKID, blnImplementPhysicalAudit and mobjControlList, and the click handler
' clears mobjModel after every button action.
Imports Janus.Windows.GridEX
Imports System.Data.SqlClient
Imports Janus.Windows.GridEX.EditControls
Imports Model
Imports DAL
Imports Utility
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Collections.Specialized

Partial Public Class frmPhysicalAudit
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Interface "

    ''' <summary>
    ''' Sets the enabled state of the action buttons for the given mode. Save, Update, Delete,
    ''' Export and Print are enabled only when the control list loaded at form load has an entry
    ''' with that button's name, so that list must be filled before this runs. Modes are matched by
    ''' their string names, and a mode with no branch changes only the Export and Print buttons.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        'This function will set the security role for the Form.
        Try
            ' Edit mode locks every action button, including implement audit, and leaves only the
            ' grid usable.
            If Mode.ToString = Utility.EnumDataMode.Edit.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                btnImplementAudit.Enabled = False
                SetNavigationButtons(Utility.EnumDataMode.Edit)
                grdAllRecords.Enabled = True
            ElseIf Mode.ToString = Utility.EnumDataMode.New.ToString Then
                btnNew.Enabled = False
                ' A missing key in the security control list means the user has no right to that
                ' button.
                If mobjControlList("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
                ' Corporate users may implement an audit only when the decrypted "Version"
                ' configuration value equals "1". Shop users ask the DAL whether their shop may
                ' implement one. Other group types leave the button as it was.
                If gObjUserInfo.GroupInfo.GroupType = EnumGroupType.CorporateUser Then
                    If Utility.SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = "1" Then
                        btnImplementAudit.Enabled = True
                    Else
                        btnImplementAudit.Enabled = False
                    End If
                ElseIf gObjUserInfo.GroupInfo.GroupType = EnumGroupType.ShopUser Then
                    btnImplementAudit.Enabled = (New PhysicalAuditDAL).CanImplementPhysicalAudit(gObjUserInfo.ShopInfo.ShopID)
                End If
            ElseIf Mode.ToString = Utility.EnumDataMode.View.ToString Then
                btnNew.Enabled = False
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
                ' View mode passes Edit here, so the navigation buttons are disabled in View mode
                ' just as in Edit.
                SetNavigationButtons(Utility.EnumDataMode.Edit)
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()
                If gObjUserInfo.GroupInfo.GroupType = EnumGroupType.CorporateUser Then
                    If Utility.SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = "1" Then
                        btnImplementAudit.Enabled = True
                    Else
                        btnImplementAudit.Enabled = False
                    End If
                ElseIf gObjUserInfo.GroupInfo.GroupType = EnumGroupType.ShopUser Then
                    btnImplementAudit.Enabled = (New PhysicalAuditDAL).CanImplementPhysicalAudit(gObjUserInfo.ShopInfo.ShopID)
                End If
            ElseIf Mode.ToString = Utility.EnumDataMode.FormLoad.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                ' FormLoad has no branch in SetNavigationButtons, so the navigation buttons keep
                ' their current state.
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()
            End If
            ' Export and Print are only ever disabled here and never re-enabled, whatever the
            ' mode.
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default button. On Yes it rebuilds the model from the
    ''' grid, deletes it through the DAL and reloads the grid. Errors are shown to the user rather
    ''' than passed on, and the cursor is reset in every case.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        'This Function will Delete the Record.
        Try
            Dim AddResult As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.Yes
            AddResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
            If AddResult = Windows.Forms.DialogResult.Yes Then
                Cursor = Cursors.WaitCursor
                FillModel()
                Dim objPhysicalAuditDAL As New PhysicalAuditDAL
                objPhysicalAuditDAL.Deleted(mobjModel)
                GetAllRecords()
            End If
        Catch ex As Exception
            Call ShowErrorMessage(ex.Message)
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Function

    ''' <summary>
    ''' Fills the options combo at fixed indexes 0 to 2, so code that reads SelectedIndex depends on
    ''' this order. It also binds the line item grid to a filtered view of the product lookup table.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        'This Function will fill the Combo Field(s) in Form.
        Try
            cboOptions.Items.Insert(0, "---Select---") '(1)
            cboOptions.Items.Insert(1, "Delete Empty Rows") '(2)
            cboOptions.Items.Insert(2, "Show Difference Only") '(3)
            cboOptions.SelectedIndex = 0
            ' The shared lookup table from the global hashtable is copied, so the filter and sort
            ' below do not change the cached table.
            Dim dttt As DataTable = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.ProductLookUpTable.ToString()), DataTable).Copy
            Dim dvv As DataView = New DataView
            dvv = GetFilterDataFromDataTable(dttt, "[Line Item ID] <> 0", "")
            dvv.Sort = "[Sort Order]"
            ' Existing grid sort keys are cleared so that the view's "[Sort Order]" sort decides
            ' the row order.
            grdLineItems.RootTable.SortKeys.Clear()
            grdLineItems.DataSource = dvv
            lstBoxShops.Items.Insert(0, gObjUserInfo.ShopInfo.ShopName)
        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Builds mobjModel from the audit grid. It sets the check header, a copy of the grid table,
    ''' and a list of items to add or update, each flagged "Add" or "Update". IsValidate and Delete
    ''' call this before any DAL call, and the click handler clears mobjModel afterward.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        'This function will generate the Model, from the data provided by user.
        Try
            'tblPCheck fill
            If blnImplementPhysicalAudit Then
                ' When an audit is being implemented, the date validation handler runs first, so
                ' the date is checked before the model is built.
                dtPhysicalAuditDate_Validating(Nothing, Nothing)
            End If
            ' Commits any cell still being edited, so the DataSource table holds the user's latest
            ' values.
            grdAllRecords.UpdateData()

            Dim objPhycialInvItemsList As New List(Of PhysicalInventoryItems)
            Dim objPhysicalInvList As New List(Of PhysicalInventoryItems)
            mobjModel = New PhysicalInventoryChecks
            grdAllRecords.UpdateData()
            Dim drAllrecords As DataTable = New DataTable
            drAllrecords = CType(grdAllRecords.DataSource, DataTable)
            ' AcceptChanges marks every row as unchanged, so later steps work only from the marker
            ' column and not from row states.
            drAllrecords.AcceptChanges()
            With mobjModel
                .ShopID = gObjUserInfo.ShopInfo.ShopID
                .UserID = gObjUserInfo.UserID


                ' The check date is pushed to the end of its day unless it already shows 23:59:59
                ' in either 12-hour or 24-hour form. For example, a value of 10:30 AM becomes the
                ' same day at 11:59:59 PM, while a value of 11:59:59 PM is kept as it is.
                If (dtPhysicalAuditDate.Value.ToString.Contains("11:59:59 PM") Or dtPhysicalAuditDate.Value.ToString.Contains("23:59:59")) = False Then
                    .CheckDate = (Format(dtPhysicalAuditDate.Value, "dd/MMM/yyyy") + " 11:59:59 PM")
                Else
                    .CheckDate = dtPhysicalAuditDate.Value
                End If

                ' The copy is taken before the system quantity comparison below, so it does not
                ' carry the "Update" marks added there.
                .DetailTable = CType(grdAllRecords.DataSource, DataTable).Copy

                ' The list is assigned now but filled later in this method. Because List is a
                ' reference type, the model still sees every item added below.
                .PhysicalInvItemsList = objPhycialInvItemsList
                .ImplementPhysicalAudit = blnImplementPhysicalAudit
                .SessionPath = Application.StartupPath() + "\PhysicalSession"

                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                .ActivityLog.ScreenTitle = "Physical Audit"
                .ActivityLog.LogGroup = "Shop Activities"
                .ActivityLog.UserID = gObjUserInfo.UserID
            End With

            ' A first row whose PCheckID is not "0" means an audit is already saved for this shop.
            ' Its stored system quantities are then loaded to find rows whose system stock has
            ' changed since it was saved.
            If grdAllRecords.GetRow(EnumGridView.FirstRow).Cells(EnumPhysicalAudit.PCheckID).Text <> "0" Then
                Dim strSelectItemQuery As String = " select Product_item_id, System_Quantity from tblPhysicalInventoryItems "
                strSelectItemQuery += " where pcheck_id = " & CLng(grdAllRecords.GetRow(EnumGridView.FirstRow).Cells(EnumPhysicalAudit.PCheckID).Text) & ""
                strSelectItemQuery += " and shop_id = " & mobjModel.ShopID
                Dim dtNewEnteries As DataTable = New DAL.DALReports().GetDataTable(strSelectItemQuery, Nothing, CommandType.Text)
                If dtNewEnteries.Rows.Count > 0 Then
                    ' Making Product_item_id the primary key is what allows Rows.Find below to
                    ' look rows up by product item id. It would throw if the query returned the
                    ' same product item twice.
                    Dim itemPk As New UniqueConstraint("Item_ID", dtNewEnteries.Columns(0), True)
                    dtNewEnteries.Constraints.Add(itemPk)

                    For Each drr As DataRow In drAllrecords.Rows
                        ' Only rows already saved as check items, with a non-zero PCheckItems, are
                        ' compared. New rows are left as they are.
                        If drr(EnumPhysicalAudit.PCheckItems) <> "0" Then
                            Dim drResult As DataRow = dtNewEnteries.Rows.Find(drr(EnumPhysicalAudit.ProductItemID))
                            If drResult IsNot Nothing Then
                                ' Both quantities are formatted without digit grouping before
                                ' comparison. A saved 12 against a current 15 marks the row
                                ' "Update", while equal values leave the marker untouched.
                                If FormatNumber(drResult("System_Quantity"), -1, , , TriState.False) <> FormatNumber(drr(EnumPhysicalAudit.SystemQuantity), -1, , , TriState.False) Then
                                    drr(EnumPhysicalAudit.PhysicalQuantityOld) = "Update"
                                End If
                            End If
                        End If
                    Next
                End If
            End If
            drAllrecords.AcceptChanges()
            For Each dr As DataRow In drAllrecords.Rows
                ' Only rows marked "Add" or "Update" in the PhysicalQuantityOld column become
                ' items. Unmarked rows are not sent to the DAL.
                If dr(EnumPhysicalAudit.PhysicalQuantityOld) = "Add" Or dr(EnumPhysicalAudit.PhysicalQuantityOld) = "Update" Then
                    Dim objInvItems As New PhysicalInventoryItems
                    objInvItems.ShopID = gObjUserInfo.ShopInfo.ShopID
                    objInvItems.ProductItemID = dr(EnumPhysicalAudit.ProductItemID)
                    objInvItems.SystemQuantity = dr(EnumPhysicalAudit.SystemQuantity)
                    objInvItems.PhysicalQuantity = dr(EnumPhysicalAudit.PhysicalQuantity)
                    objInvItems.Amount = dr(EnumPhysicalAudit.Amount)
                    objInvItems.ChargedTo = dr(EnumPhysicalAudit.ChargedTo).ToString
                    objInvItems.Comments = dr(EnumPhysicalAudit.Comments).ToString
                    objInvItems.PCheckID = dr(EnumPhysicalAudit.PCheckID)
                    objInvItems.PCheckItemsID = dr(EnumPhysicalAudit.PCheckItems)
                    objPhycialInvItemsList.Add(objInvItems)

                    'fill physicalInvItems
                    If dr(EnumPhysicalAudit.PCheckItems) <> "0" Then
                        objInvItems.Flag = "Update"
                    Else
                        objInvItems.Flag = "Add"
                    End If
                End If
            Next
            ' Deleted ids gathered elsewhere in the form are passed on, and an empty string stands
            ' for none.
            If strDeletedIDs Is Nothing Then
                mobjModel.PhyCheckIdsList = ""
            Else
                mobjModel.PhyCheckIdsList = strDeletedIDs
            End If
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' With no condition, it loads the shop's audit date and the existing audit for that date into
    ''' the main grid. It then sets the mode to New or View and records the check id in mPKID and in
    ''' the sessions control. With "Day Summary Report", it fills the summary grid for the From and
    ''' To dates instead.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        'This function will fill the grid with all records from table.
        Try
            Dim drAllRecords As DataTable
            If Condition = "" Then
                ' The date picker must be set before the inventory query, because the query uses
                ' its value.
                dtPhysicalAuditDate.Value = PhysicalAuditDAL.GetPhysicalAuditDate(gObjUserInfo.ShopInfo.ShopID)
                drAllRecords = New DataTable
                Dim objPhysicalAuditDAL As New PhysicalAuditDAL
                drAllRecords = objPhysicalAuditDAL.GetExistingPhysicalInventory(gObjUserInfo.ShopInfo.ShopID, dtPhysicalAuditDate.Value)
                grdAllRecords.DataSource = drAllRecords
                ' RetrieveStructure rebuilds the grid columns from the new table, so the grid
                ' settings must be applied again afterward.
                grdAllRecords.RetrieveStructure()
                Call ApplyGridSettings("All Records")
                If drAllRecords.Rows.Count = 0 Then
                    Call ReSetControls()
                    ApplySecurity(EnumDataMode.New)
                    ' mPKID of 0 tells Save to use the "save" confirmation instead of "update",
                    ' and tells Load to choose New mode.
                    mPKID = 0
                Else
                    ApplySecurity(EnumDataMode.View)
                    UiCtrlSessions1.PhysicalInvChecks = New PhysicalInventoryChecks
                    ' The first row's PCheckID identifies the saved audit. All rows of one audit
                    ' are assumed to share it.
                    UiCtrlSessions1.PhysicalInvChecks.PCheckID = drAllRecords.Rows(0)(EnumPhysicalAudit.PCheckID)
                    mPKID = drAllRecords.Rows(0)(EnumPhysicalAudit.PCheckID)
                    UiCtrlSessions1.PhysicalInvChecks.ShopID = gObjUserInfo.ShopInfo.ShopID
                End If
                If drAllRecords.Rows.Count > 0 Then
                    dtPhysicalAuditDate_Validating(dtPhysicalAuditDate, Nothing)
                Else
                    ' With no rows, the method returns early, so the date validation and product
                    ' detail handlers below run only when an audit exists.
                    Exit Sub
                End If
                chkProductDetail_CheckedChanged(chkProductDetail, Nothing)
            ElseIf Condition = "Day Summary Report" Then
                Dim drAllRecord As DataTable = New DataTable
                Dim dv1 As DataView
                drAllRecord = New DaySummaryReportDAL().DisplaySearch(gObjUserInfo.ShopInfo.ShopID, dtFromDate.Value, dtToDate.Value)
                ' Days whose NetSales is zero are dropped before binding.
                dv1 = GetFilterDataFromDataTable(drAllRecord, "[NetSales] <> 0", "")
                grdDaySummaryReport.DataSource = dv1.ToTable()
                grdDaySummaryReport.RetrieveStructure()
                Call ApplyGridSettings(Condition)
            End If
        Catch ex As Exception
            Call ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fails when the grid is empty, and also clears the implement flag so that a later save does
    ''' not implement by mistake. Otherwise it builds the model and lets the DAL decide whether it
    ''' may be saved. Save depends on this call to fill mobjModel.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        'This Function Validate the form and returns a Input Object.
        Try
            If grdAllRecords.RecordCount = 0 Then
                ShowErrorMessage(GetMessageString("gMsgNoValidRecInGridValidation"))
                blnImplementPhysicalAudit = False
                Return False
            End If
            Call FillModel()
            If New PhysicalAuditDAL().IsValidateForSave(mobjModel) = False Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Resets only the session quantity counter. The grids and date are left as they are.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        'This function will reset the fields and control of the form to default value.
        Try
            dblSessionQty = 0
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Validates and builds the model, then asks for confirmation only when that setting is on,
    ''' using the update message when mPKID shows a saved audit. It then stores the model through
    ''' the DAL and reloads the grid. In implement mode, the DAL first checks the model. If that
    ''' check fails, the pending STRs from the model are listed in a dialog and the implement flag
    ''' is cleared.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        'This Function will save a record.
        Try
            If IsValidate(EnumDataMode.New) Then
                Dim AddResult As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    If mPKID > 0 Then
                        AddResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                    Else
                        AddResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                    End If
                End If
                If AddResult = Windows.Forms.DialogResult.Yes Then
                    Cursor = Cursors.WaitCursor
                    If blnImplementPhysicalAudit = True Then
                        Dim result As Boolean
                        ' Implementation is checked before Add, so a failed check stops the save
                        ' and nothing is written.
                        result = New PhysicalAuditDAL().IsValidForImplementation(mobjModel)
                        If result = True Then
                            Dim blnresult As Boolean
                            blnresult = New PhysicalAuditDAL().Add(mobjModel)
                            If blnresult Then
                                GetAllRecords()

                                Call ReSetControls()
                            End If
                        Else
                            Dim obj As New frmPendingSTRs
                            obj.STRsCollection = mobjModel.STRsCollection
                            ApplyStyleSheet(obj, obj.Name, "Form")
                            obj.ShowDialog()
                            blnImplementPhysicalAudit = False
                            Exit Function
                        End If
                    Else
                        Dim blnresult As Boolean
                        blnresult = New PhysicalAuditDAL().Add(mobjModel)
                        If blnresult Then
                            GetAllRecords()
                            Call ReSetControls()
                            ' After a plain save the form is set to View mode. The implement path
                            ' relies on the View mode that GetAllRecords sets when rows come back.
                            ApplySecurity(EnumDataMode.View)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Duplicate name and duplicate code errors are matched by their message text and shown
            ' to the user. Any other error is passed to the caller.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                Call ShowErrorMessage(ex.Message)
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                Call ShowErrorMessage(ex.Message)
            Else
                Throw ex
            End If
        Finally
            Cursor = Cursors.Arrow
        End Try
    End Function

    ''' <summary>
    ''' Gives the search panel buttons their images from the shared operation bar image list. The
    ''' keys must match the names in that list.
    ''' </summary>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        'This function will set images from tool to buttons for specific functionality like: Delete, Find, Save etc.
        Try
            btnCriteriaLoader.ImageList = gobjMyImageListForOperationBar
            btnCriteriaLoader.ImageKey = "OpenPopUP"

            btnExecute.ImageList = gobjMyImageListForOperationBar
            btnExecute.ImageKey = "Eexecute"

            btnCancelSearch.ImageList = gobjMyImageListForOperationBar
            btnCancelSearch.ImageKey = "Exit"
        Catch ex As Exception
            Call ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets both product detail checkboxes from the "Product_Detail" setting. Shop users get the
    ''' inventory difference and copy quantity buttons only when "isShowSystemInv" is on. Other
    ''' users always get inventory difference, and copy quantity is left unchanged for them.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            chkProductDetail.Checked = GetSystemConfigurationValue("Product_Detail")
            chkShowDetail.Checked = GetSystemConfigurationValue("Product_Detail")
            If gObjUserInfo.GroupInfo.GroupType = EnumGroupType.ShopUser Then
                If GetSystemConfigurationValue("isShowSystemInv") = True Then
                    btnInvDifference.Enabled = True
                    btnCopyQuantity.Enabled = True
                Else
                    btnInvDifference.Enabled = False
                    btnCopyQuantity.Enabled = False
                End If
            Else
                btnInvDifference.Enabled = True
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' New and Edit disable all four navigation buttons, View enables them, and any other mode
    ''' leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        'This function will manage the Navigation Buttons Visibility and Enabling Property.
        Try
            'The Navigation Buttons of the Form will be manage by this function.
            If Mode = EnumDataMode.New Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.View Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.Edit Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Update runs the full save path, with the same validation and confirmation. The mPKID check
    ''' in Save chooses the update message.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        'This Function will Update the Record.
        Call Save()
    End Function

#End Region

#Region "Local Methods"

    Private Sub frmPhysicalAudit_LocationChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
    End Sub

    Private Sub frmPhysicalAudit_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    ''' <summary>
    ''' The form is shown and painted before the slower loading starts. The security control list is
    ''' loaded before FillCombos and GetAllRecords, because ApplySecurity reads it.
    ''' </summary>
    Private Sub frmPhysicalAudit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            btnFirstLoad.BackColor = Color.Red
            btnFirstLoad.Visible = False
            Call SetButtonImages()

            Me.Visible = True
            Application.DoEvents()
            mobjControlList = GetFormSecurityControls(EnumProjectForms.PhysicalAudit.ToString)
            Call FillCombos()
            Call ApplyGridSettings("Line Items")
            Call GetAllRecords()
            SetConfigurationBaseSetting()
            ' Runs the product detail handler again, now that SetConfigurationBaseSetting may have
            ' changed the checkbox.
            chkProductDetail_CheckedChanged(chkProductDetail, Nothing)
            btnResetPhysicalQty.BackColor = Color.Red
            btnHighlightProduct.BackColor = Color.BlueViolet
            UiCtrlProductCode1.txtProductCode.Mask = GetProductCodeMask(False)
            ' For the CorporateUser and Shop_User group types, this overrides the mode set by
            ' GetAllRecords. Corporate users with a decrypted Version of "1" get New or View
            ' depending on mPKID, and every other user in these groups gets Edit, which locks all
            ' action buttons.
            If gObjUserInfo.GroupInfo.GroupType = EnumGroupType.CorporateUser Or gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Shop_User Then
                If gObjUserInfo.GroupInfo.GroupType = EnumGroupType.CorporateUser And Utility.SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = "1" Then
                    If mPKID = 0 Then
                        ApplySecurity(EnumDataMode.New)
                    Else
                        ApplySecurity(EnumDataMode.View)
                    End If
                Else
                    ApplySecurity(EnumDataMode.Edit)
                End If
            End If

            ' The current date label and the report date range come from the server clock rather
            ' than the local one.
            lblCurrentDateValue.Text = Format(CBOCollectionDAL.GetServerDateTime.Date, CType(gstrDisplayDateFormat, String))
            dtFromDate.Value = CBOCollectionDAL.GetServerDateTime().Date
            dtToDate.Value = CBOCollectionDAL.GetServerDateTime().Date

        Catch ex As Exception
            Call ShowErrorMessage(ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves six buttons and picks the action by the sender's name. New reloads the
    ''' grid from the database, and Cancel does nothing. mobjModel is cleared after each click, so
    ''' every save or delete builds it again.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnCancel.Click, btnDelete.Click, btnUpdate.Click, btnSave.Click, btnNew.Click
        'This function will give access as the save, update or delete button is clicked.
        Try
            Dim objButton As Button = CType(sender, Button)
            If objButton.Name = btnNew.Name Then
                GetAllRecords()
            ElseIf objButton.Name = btnSave.Name Then
                Save()
            ElseIf objButton.Name = btnUpdate.Name Then
                Update()
            ElseIf objButton.Name = btnDelete.Name Then
                Delete()
            ElseIf objButton.Name = btnCancel.Name Then
                Exit Sub
            ElseIf objButton.Name = btnExit.Name Then

                ' On the second or third tab, Exit goes back to the first tab instead of closing
                ' the form.
                If TabPhysicalAudit.SelectedIndex = 1 Or TabPhysicalAudit.SelectedIndex = 2 Then
                    TabPhysicalAudit.SelectedIndex = 0
                Else
                    Me.Close()
                End If

            End If
        Catch ex As Exception
            Call ShowErrorMessage(ex.Message)
        Finally
            mobjModel = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts act only when the matching button is enabled, so they follow the same
    ''' security rules as the buttons. Save and Update commit the current grid edit first.
    ''' </summary>
    Private Sub frmPhysicalAudit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'This function will give shortcut keys funcitonilaty to the form.
        Try
            If (e.Control = True And e.KeyCode = Keys.S) Then
                If btnSave.Enabled = True Then
                    grdAllRecords.UpdateData()
                    Call Save()
                End If
            ElseIf (e.Control = True And e.KeyCode = Keys.U) Then
                If btnUpdate.Enabled = True Then
                    grdAllRecords.UpdateData()
                    Call Update()
                End If
            ElseIf (e.Control = True And e.KeyCode = Keys.D) Then
                If btnDelete.Enabled = True Then
                    Call Delete()
                End If
            ElseIf (e.Control = True And e.KeyCode = Keys.N) Then
                If btnNew.Enabled = True Then
                    ' Ctrl+N only resets the session quantity, while the New button reloads the
                    ' grid.
                    Call ReSetControls()
                End If

            ElseIf (e.Control = True And e.KeyCode = Keys.E) Then

            ElseIf (e.Control = True And e.KeyCode = Keys.X) Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If

            ElseIf e.KeyCode = Keys.F9 Then

                ' F9 moves to the quantity column of the last grid row for quick entry.
                grdAllRecords.Focus()
                grdAllRecords.Col = CType(EnumGridView.Quantity, Integer)
                grdAllRecords.MoveLast()


            ElseIf e.KeyCode = Keys.F1 Then
                ' F1 moves to the product code box and selects its text, so a new code replaces
                ' the old one.
                UiCtrlProductCode1.Focus()
                UiCtrlProductCode1.txtProductCode.SelectAll()

            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message())
        End Try
    End Sub

#End Region

End Class
