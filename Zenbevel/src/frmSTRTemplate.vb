' Lets a user build, edit and delete per-shop quantity templates for a chosen line item. The
' template is shown as a grid with one row per shop and one quantity column per size of that line
' item. Choosing a line item rebuilds the grid from its sizes and reloads its saved templates, and
' choosing a saved template rebuilds the grid and fills in its quantities. Save, Update and Delete
' confirm with the user, flatten the grid into a Model.STRTemplate through FillModel, pass it to
' DAL.STRTemplateDAL and then clear the form. Buttons and Ctrl shortcuts both run the Action
' routines, and each button's enabled state, driven by the security list loaded on form load,
' decides what can happen next.
Imports Utility
Public Class frmSTRTemplate
    Implements IGeneral
    Private Enum EnumGrdSTRTEmplate
        ShopID
        ShopName
    End Enum
    Private Enum EnumReportToPrint
        SimpleReport
        DiscCoupansReport
    End Enum
    ''' <summary>
    ''' Security list from GetFormSecurityControls, keyed by control name. A key that returns
    ''' Nothing means the user may not use that button, which ApplySecurity, ActionNew and
    ''' cboExistingTemplate_SelectedIndexChanged all check.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Rebuilt from scratch by FillModel before each Add, Update or Delete, so it never carries
    ''' detail rows from an earlier operation.
    ''' </summary>
    Private mobjModel As Model.STRTemplate
    Private blnISFillOnly As Boolean
    ''' <summary>
    ''' Row index that FillCombos selects in cboLineItem after rebinding it. It is set to 0 on load
    ''' and to the current index in ActionNew.
    ''' </summary>
    Private PvtListIndex As Integer
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        btnPrint.ImageList = gobjMyImageListForOperationBar
        btnPrint.ImageKey = "Print"
    End Sub

    ''' <summary>
    ''' Shapes the grid built by FillGrid, whose columns are Shop ID, Shop Name, then a hidden
    ''' size-id column and an editable quantity column for each size, then Total. It also writes a
    ''' computed expression into the bound DataTable so that Total sums the quantity columns of each
    ''' row.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            Dim intCounter As Integer
            grdAllRecords.RootTable.Columns(0).Visible = False
            Dim strTotalExp As String = String.Empty
            ' Steps over the column pairs: the even index is the hidden size id and the following
            ' odd index is its quantity. With two sizes there are 7 columns, so the loop visits 2
            ' and 4, formats 3 and 5, and leaves 6 (Total) alone.
            For intCounter = 2 To grdAllRecords.RootTable.Columns.Count - 2 Step 2
                grdAllRecords.RootTable.Columns(intCounter).Visible = False
                If intCounter <> grdAllRecords.RootTable.Columns.Count - 1 Then
                    grdAllRecords.RootTable.Columns(intCounter + 1).Width = 40
                    grdAllRecords.RootTable.Columns(intCounter + 1).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    ' With gintQtyRound = 2 the format becomes ###,###,##0.00, and with 0 no
                    ' decimal part is shown.
                    grdAllRecords.RootTable.Columns(intCounter + 1).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(intCounter + 1).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    grdAllRecords.RootTable.Columns(intCounter + 1).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    ' Builds the Total expression as a chain of isnull terms so an empty quantity
                    ' counts as 0, for example isnull([first],0) + isnull([second],0) for two
                    ' sizes.
                    If strTotalExp.Length = 0 Then
                        strTotalExp = "isnull([" & grdAllRecords.RootTable.Columns(intCounter + 1).Key & "],0)"
                    Else
                        strTotalExp &= (" + isnull([" & grdAllRecords.RootTable.Columns(intCounter + 1).Key & "],0)")
                    End If
                End If
                grdAllRecords.RootTable.Columns(intCounter + 1).CellStyle.BackColor = gobjRequiredFieldtBKColor

            Next
            grdAllRecords.RootTable.Columns(1).Width = 150

            ' Exactly 3 columns means the line item has no sizes: the loop ran zero times and the
            ' expression is empty, so Total is left unconfigured.
            If grdAllRecords.RootTable.Columns.Count <> 3 Then
                grdAllRecords.RootTable.Columns("Total").AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                grdAllRecords.RootTable.Columns("Total").FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns("Total").TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                grdAllRecords.RootTable.Columns("Total").TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                ' The expression is set on the DataTable column rather than the grid, so the row
                ' total recomputes as quantities change; an expression column is also read-only in
                ' the DataTable.
                CType(grdAllRecords.DataSource, DataTable).Columns("Total").Expression = strTotalExp
            End If
            grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
            ' Only quantity cells stay editable: the shop name and the last column, Total, are
            ' locked.
            grdAllRecords.RootTable.Columns(1).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.SortKeys.Clear()
            ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords)


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Sets the CRUD buttons for a mode, comparing modes by their enum names. Save, Update and
    ''' Delete are enabled only when they are present in mobjControlList, while New and Cancel
    ''' follow the mode alone.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            If Mode.ToString = EnumDataMode.None.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                ' SetNavigationButtons changes nothing for None, so the navigation buttons keep
                ' their previous state here.
                SetNavigationButtons(EnumDataMode.None)
            ElseIf Mode.ToString = EnumDataMode.Save.ToString Then
                btnNew.Enabled = False
                If mobjControlList("btnSave") Is Nothing Then
                    'If Condition Is not true then button should be disabled
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                SetNavigationButtons(Mode)
            ElseIf Mode.ToString = EnumDataMode.Update.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                If mobjControlList("btnUpdate") Is Nothing Then
                    'If Condition Is not True then Button should be disabled
                    btnUpdate.Enabled = False
                Else
                    btnUpdate.Enabled = True
                End If
                If mobjControlList("btnDelete") Is Nothing Then
                    'If Condition Id not true then button should be disabled
                    btnDelete.Enabled = False
                Else
                    btnDelete.Enabled = True
                End If
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
            ElseIf Mode.ToString = EnumDataMode.View.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
            End If
            'Disabling Toolbar Button Dynamically
            If mobjControlList("btnExport") Is Nothing Then
                ' The grid bar's Export and Print are only ever disabled here and never
                ' re-enabled, whatever the mode.
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the template chosen in cboExistingTemplate; index 0 counts as no template and shows
    ''' gMsgSTRTemplateDelete. The confirmation defaults to the second button, unlike Save. Errors
    ''' are shown to the user here rather than rethrown.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            If cboExistingTemplate.SelectedIndex > 0 Then
                Dim MsgBoxResult As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.Yes
                MsgBoxResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), System.Windows.Forms.MessageBoxDefaultButton.Button2)
                If MsgBoxResult = Windows.Forms.DialogResult.Yes Then
                    ' The DAL receives the whole model, and the TemplateID it needs comes from the
                    ' selected combo value.
                    FillModel()
                    If (New DAL.STRTemplateDAL).Delete(mobjModel) Then
                        ' On success the template list is reloaded for line item 0 and the form is
                        ' cleared.
                        ResetExistingTemplate()
                        ReSetControls()
                    End If

                End If
            Else
                ShowErrorMessage(GetMessageString("gMsgSTRTemplateDelete"))
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Binds cboLineItem to the cached line item table in gObjMyAppHashTable, selects PvtListIndex,
    ''' then builds the grid and the template list for that selection. Binding and selecting can
    ''' also raise cboLineItem_SelectedIndexChanged, which reloads templates and may rebuild the
    ''' grid as well.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim dtbSTRLineItem As DataTable = gObjMyAppHashTable(EnumHashTableKeyConstants.LineItem.ToString)
            cboLineItem.ValueMember = "Line Item ID"
            cboLineItem.DisplayMember = "Line Item Name"
            cboLineItem.DataSource = dtbSTRLineItem
            If dtbSTRLineItem.Rows.Count > 0 Then
                ' An empty table is skipped because setting SelectedIndex to 0 on an empty list
                ' throws.
                cboLineItem.SelectedIndex = PvtListIndex
            End If
            If dtbSTRLineItem.Rows.Count > 0 Then
                FillGrid()
            End If
            FillExistingTemplate()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads the saved templates of the chosen line item into cboExistingTemplate. At index 0 the
    ''' list is left unchanged, and ResetExistingTemplate is what loads the line item 0 list. The
    ''' DAL table is copied so the combo binds its own table.
    ''' </summary>
    Private Sub FillExistingTemplate()
        Try
            If cboLineItem.SelectedIndex > 0 Then
                Dim dtbExistingTemplate As DataTable
                cboExistingTemplate.ValueMember = "Template ID"
                cboExistingTemplate.DisplayMember = "Template Name"
                dtbExistingTemplate = (New DAL.STRTemplateDAL).GetExistingTemplate(cboLineItem.SelectedValue).Copy()
                cboExistingTemplate.DataSource = dtbExistingTemplate
                dtbExistingTemplate = Nothing
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Flattens the grid's DataTable into mobjModel: header fields come from the controls, then
    ''' there is one STRTemplateDetail for each shop and size, including sizes with no quantity
    ''' entered.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            Dim intCurRow, intCurColumn, intShopID As Integer
            Dim objdtbRateDetail As DataTable
            Dim objSTRTemplateSDetail As Model.STRTemplateDetail
            mobjModel = New Model.STRTemplate
            With mobjModel
                .TemplateID = cboExistingTemplate.SelectedValue
                ' Text passes through funFilterReserveText, which doubles single quotes.
                .FieldName = funFilterReserveText(txtTemplateName.Text)
                .Comments = funFilterReserveText(txtComments.Text)
                .LineItemID = cboLineItem.SelectedValue
                objdtbRateDetail = CType(grdAllRecords.DataSource, DataTable)
                For intCurRow = 0 To objdtbRateDetail.Rows.Count - 1
                    ' Column 0 is Shop ID; its string form is converted to Integer on assignment.
                    intShopID = objdtbRateDetail.Rows(intCurRow).Item(0).ToString
                    ' The column index advances twice per pass, once inside the body and once by
                    ' Next, so each pass lands on a hidden size column. With 7 columns: pass one
                    ' reads the size from 2 and the quantity from 3, pass two reads 4 and 5, then
                    ' 6 exceeds the bound of 5 and the loop ends.
                    For intCurColumn = 2 To objdtbRateDetail.Columns.Count - 2
                        objSTRTemplateSDetail = New Model.STRTemplateDetail
                        With objSTRTemplateSDetail
                            .ShopID = intShopID
                            ' The size id comes from the column caption, which defaults to the
                            ' column name that FillGrid set to the size_id value.
                            .SizeID() = objdtbRateDetail.Columns(intCurColumn).Caption
                            ' An empty cell's DBNull gives an empty string and Val of that is 0,
                            ' so blank quantities are stored as 0.
                            .Qty = Val(objdtbRateDetail.Rows(intCurRow).Item(intCurColumn + 1).ToString)
                            intCurColumn += 1
                            mobjModel.ListofTemplate.Add(objSTRTemplateSDetail)
                        End With
                    Next
                Next
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Requires a line item past index 0 and a non-empty template name; Mode is not used. Name
    ''' uniqueness is checked only in txtTemplateName_Validated.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If cboLineItem.SelectedIndex < 1 Then
                cboLineItem.Focus()
                ShowErrorMessage(GetMessageString("gMsgLineItemValidation"))
                Return False
            End If
            If txtTemplateName.Text.Length <= 0 Then
                txtTemplateName.Focus()
                ShowErrorMessage(GetMessageString("gMsgTemplateNameValidation"))
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Clears the entry fields, returns both combos to index 0 and leaves cboExistingTemplate
    ''' disabled; ActionCancel is what enables it again. When the line item index actually changes,
    ''' its SelectedIndexChanged handler rebuilds the grid with no quantities.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            txtTemplateName.Text = String.Empty
            txtComments.Text = String.Empty
            ' Guarded so that an empty list, whose index is -1, is not set to 0, which would
            ' throw.
            If cboExistingTemplate.SelectedIndex > 0 Then
                cboExistingTemplate.SelectedIndex = 0
            End If
            cboExistingTemplate.Enabled = False
            cboLineItem.SelectedIndex = 0
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Adds a new template: it validates, asks for confirmation only when
    ''' gblnShowSaveConfirmationMessages is set, builds the model and calls the DAL Add. An
    ''' exception whose text equals the duplicate-name or duplicate-code message is shown to the
    ''' user; any other is rethrown to the caller.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            If IsValidate(EnumDataMode.Save) Then
                Dim MsgBoxResult As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    MsgBoxResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), System.Windows.Forms.MessageBoxDefaultButton.Button1)
                End If
                If MsgBoxResult = Windows.Forms.DialogResult.Yes Then
                    Call FillModel()
                    If (New DAL.STRTemplateDAL).Add(mobjModel) Then
                        ReSetControls()
                    End If
                End If
            End If
        Catch ex As Exception
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
            Else
                Throw ex
            End If
        End Try
    End Function

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Save disables and Update enables the four navigation buttons; any other mode, None included,
    ''' leaves them unchanged.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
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
    ''' Follows the same path as Delete: it requires a selected template, optionally confirms,
    ''' rebuilds the model from the grid and calls the DAL Update, then reloads the line item 0 list
    ''' and clears the form. The after-update message appears only when gblnShowAfterUpdateMessages
    ''' is set, and errors are rethrown.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            If cboExistingTemplate.SelectedIndex > 0 Then
                Dim MsgBoxResult As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    MsgBoxResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"))
                End If
                If MsgBoxResult = Windows.Forms.DialogResult.Yes Then
                    Call FillModel()
                    If (New DAL.STRTemplateDAL).Update(mobjModel) Then
                        ResetExistingTemplate()
                        ReSetControls()
                        If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                    End If
                End If
            Else
                ShowErrorMessage(GetMessageString("gMsgSTRTemplateUpdateValidation"))
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Enables navigation and the grid only when there is more than one record. With one or none
    ''' the grid is disabled, and because SetNavigationButtons ignores None, the buttons keep their
    ''' state.
    ''' </summary>
    Private Sub SetNavigation()
        Try
            If grdAllRecords.RecordCount > 1 Then
                SetNavigationButtons(EnumDataMode.Update)
                grdAllRecords.Enabled = True
            Else
                SetNavigationButtons(EnumDataMode.None)
                grdAllRecords.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Puts the form into new-entry mode: Save follows security, Cancel is on, and the controls are
    ''' cleared before the combos and grid are rebuilt.
    ''' </summary>
    Private Sub ActionNew()
        Try
            btnNew.Enabled = False
            btnSave.Enabled = mobjControlList("btnSave") IsNot Nothing
            btnUpdate.Enabled = False
            btnCancel.Enabled = True
            btnDelete.Enabled = False
            ReSetControls()
            Dim dtblLineItem As DataTable
            dtblLineItem = CType(cboLineItem.DataSource, DataTable)
            If dtblLineItem.Rows.Count > 0 Then
                blnISFillOnly = True
                ' ReSetControls has just set cboLineItem to index 0, so 0 is the index that
                ' FillCombos restores.
                PvtListIndex = cboLineItem.SelectedIndex
                FillCombos()
                FillGrid()
                blnISFillOnly = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Runs Save, then reloads the chosen line item's templates. The buttons are set to new-entry
    ''' mode whether or not Save succeeded.
    ''' </summary>
    Private Sub ActionSave()
        Try
            Save()
            FillExistingTemplate()
            btnNew.Enabled = False
            btnSave.Enabled = True
            btnUpdate.Enabled = False
            btnCancel.Enabled = True
            btnDelete.Enabled = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Sets the edit-mode buttons before calling Update, then reloads templates. After a successful
    ''' Update, ReSetControls has moved the line item to 0, so this reload is skipped and the line
    ''' item 0 list stays.
    ''' </summary>
    Private Sub ActionUpdate()
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = True
            btnCancel.Enabled = True
            btnDelete.Enabled = True
            Update()
            FillExistingTemplate()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Same sequence as ActionUpdate but with Delete. After a successful delete the line item is
    ''' back at 0, so the line item 0 list stays.
    ''' </summary>
    Private Sub ActionDelete()
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = True
            btnCancel.Enabled = True
            btnDelete.Enabled = True
            Delete()
            FillExistingTemplate()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns to view mode and re-enables cboExistingTemplate, which is what lets the user pick a
    ''' saved template after ReSetControls disabled it. With no line item chosen, the line item 0
    ''' list is loaded.
    ''' </summary>
    Private Sub ActionCancel()
        Try
            btnNew.Enabled = True
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnCancel.Enabled = False
            btnDelete.Enabled = False
            cboExistingTemplate.Enabled = True
            If cboLineItem.SelectedIndex = 0 Then
                ResetExistingTemplate()
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Builds a fresh DataTable for the chosen line item and binds it to the grid, discarding any
    ''' quantities already entered. It holds Shop ID, Shop Name, a size_id and Field_Code column
    ''' pair for each row of GetLineItemSizes, then Total, with one row for each cached shop.
    ''' </summary>
    Private Sub FillGrid()
        Try
            Dim colShops, colSizes, colTotal As DataColumn
            Dim dtbShopNames As DataTable
            Dim dtbGridTemplate As DataTable
            Dim dtbNameReportTemplate As DataTable
            Dim dtbRow As DataRow
            Dim intCounter As Integer
            Dim uqcrelation As UniqueConstraint
            dtbGridTemplate = New DataTable()

            Dim gClmShopID As DataColumn = New DataColumn
            gClmShopID.DataType = GetType(System.Int32)
            gClmShopID.ColumnName = "Shop ID"
            dtbGridTemplate.Columns.Add(gClmShopID)

            Dim gClmShopname As DataColumn = New DataColumn
            gClmShopname.DataType = GetType(System.String)
            gClmShopname.ColumnName = "Shop Name"
            dtbGridTemplate.Columns.Add(gClmShopname)

            dtbNameReportTemplate = (New DAL.STRTemplateDAL).GetLineItemSizes(cboLineItem.SelectedValue)

            ' The counter starts at 2 so that intCounter - 2 indexes the size rows from 0. The
            ' columns created at the top of each pass are replaced by the constructor calls below.
            For intCounter = 2 To dtbNameReportTemplate.Rows.Count + 1
                colSizes = New DataColumn
                colShops = New DataColumn
                colSizes.DataType = GetType(System.Int32)
                colShops.DataType = GetType(System.String)
                colShops = New DataColumn(dtbNameReportTemplate.Rows(intCounter - 2)("Field_Code"), GetType(System.Int32))
                colSizes = New DataColumn(dtbNameReportTemplate.Rows(intCounter - 2)("size_id"), GetType(System.Int32))
                ' The size_id column is added before its Field_Code column. ApplyGridSettings,
                ' FillModel and PopulateTemplateData all rely on the quantity column sitting right
                ' after its size column. Two columns with the same name would make Add throw
                ' DuplicateNameException.
                dtbGridTemplate.Columns.Add(colSizes)
                dtbGridTemplate.Columns.Add(colShops)
            Next

            colTotal = New DataColumn()
            colTotal.DataType = GetType(System.Int32)
            colTotal.ColumnName = "Total"
            dtbGridTemplate.Columns.Add(colTotal)

            dtbShopNames = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.ShopNameSTR.ToString), DataTable).Copy
            ' Shop ID 0 is filtered out of a copy of the cached shop table, so the cached table
            ' itself is not altered.
            dtbShopNames = GetFilterDataFromDataTable(dtbShopNames.Copy(), "[Shop id]<>0", "").ToTable

            For intCounter = 0 To dtbShopNames.Rows.Count - 1
                dtbRow = dtbGridTemplate.NewRow
                dtbRow("Shop ID") = dtbShopNames.Rows(intCounter)("Shop ID").ToString
                dtbRow("Shop Name") = dtbShopNames.Rows(intCounter)("Shop").ToString
                dtbGridTemplate.Rows.Add(dtbRow)
            Next

            ' Making Shop ID the primary key lets PopulateTemplateData locate rows with Rows.Find.
            ' Because the constraint is added after the rows, a duplicate shop id makes this Add
            ' fail.
            uqcrelation = New UniqueConstraint("ShopID", dtbGridTemplate.Columns("Shop ID"), True)
            dtbGridTemplate.Constraints.Add(uqcrelation)

            ' The source is cleared first, and RetrieveStructure rebuilds the grid columns because
            ' the column set differs per line item. ApplyGridSettings must run after this.
            grdAllRecords.DataSource = Nothing
            grdAllRecords.DataSource = dtbGridTemplate
            grdAllRecords.RetrieveStructure()

            Me.ApplyGridSettings()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Writes a saved template into the grid built by FillGrid, so FillGrid must run first. Name
    ''' and comments come from the first detail row, so the result must hold at least one row. Each
    ''' quantity goes into the column right after the one named by its size id, and shops not in the
    ''' grid are skipped; a size whose column sits at index 4 stores its quantity in index 5.
    ''' </summary>
    Private Sub PopulateTemplateData(ByVal TemplateID As Integer)
        Try
            Dim intCounter As Integer = 2
            Dim dtbToFill As DataTable = CType(grdAllRecords.DataSource, DataTable)
            Dim dtbExistingTemplate As DataTable = (New DAL.STRTemplateDAL).GetExistingTemplateDetail(TemplateID)
            Dim roTemplateRowToEdit As DataRow
            txtTemplateName.Text = dtbExistingTemplate.Rows(0)("Field Name").ToString
            txtComments.Text = dtbExistingTemplate.Rows(0)("Comments").ToString

            For intRowLoop As Integer = 0 To dtbExistingTemplate.Rows.Count - 1
                roTemplateRowToEdit = dtbToFill.Rows.Find(dtbExistingTemplate.Rows(intRowLoop)("Shop ID"))
                If Not roTemplateRowToEdit Is Nothing Then
                    ' IndexOf returns -1 when the size has no column in the current grid, and such
                    ' rows are skipped.
                    If Val(dtbToFill.Columns.IndexOf(dtbExistingTemplate.Rows(intRowLoop)("Size Id").ToString)) >= 0 Then
                        roTemplateRowToEdit.Item(dtbToFill.Columns.IndexOf(dtbExistingTemplate.Rows(intRowLoop)("Size Id").ToString) + 1) = dtbExistingTemplate.Rows(intRowLoop)("quantity")
                    End If
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reloads cboExistingTemplate with GetExistingTemplate(0), the list used when no line item is
    ''' chosen.
    ''' </summary>
    Private Sub ResetExistingTemplate()
        Try
            Dim dtbExistingTemplate As DataTable
            cboExistingTemplate.ValueMember = "Template ID"
            cboExistingTemplate.DisplayMember = "Template Name"
            dtbExistingTemplate = (New DAL.STRTemplateDAL).GetExistingTemplate(0).Copy()
            cboExistingTemplate.DataSource = dtbExistingTemplate
            dtbExistingTemplate = Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub grdAllRecords_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdAllRecords.LoadingRow

    End Sub

    Private Sub frmSTRTemplate_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub
    ''' <summary>
    ''' Security is loaded first because ApplySecurity reads mobjControlList. Then come the combos
    ''' and grid, the Save-mode buttons, and ReSetControls, which leaves both combos at 0 and
    ''' cboExistingTemplate disabled. Print starts disabled.
    ''' </summary>
    Private Sub frmSTRTemplate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            Call SetButtonImages()
            PvtListIndex = 0
            blnISFillOnly = True
            FillCombos()
            If cboLineItem.SelectedIndex > 0 Then
                FillGrid()
            End If
            ApplySecurity(EnumDataMode.Save)
            blnISFillOnly = False
            ReSetControls()
            cboLineItem.Focus()
            btnPrint.Enabled = False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' One handler for the four navigation buttons, chosen by the sender's Name, that moves the
    ''' grid's current row. Previous stops at row 0.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click, btnPrevious.Click, btnLast.Click, btnFirst.Click
        Try
            Dim CRow As Int32
            Dim objbutton As Button
            objbutton = CType(sender, Button)
            If objbutton.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf objbutton.Name = btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then
                    CRow = grdAllRecords.Row
                    grdAllRecords.Row = CRow - 1
                End If
            ElseIf objbutton.Name = btnNext.Name Then
                If grdAllRecords.Row >= 0 Then
                    CRow = grdAllRecords.Row
                    grdAllRecords.Row = CRow + 1
                End If
            ElseIf objbutton.Name = btnLast.Name Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Ctrl shortcuts run the same Action routines as the buttons, but only when the matching
    ''' button is enabled, so security and mode apply to the keyboard as well. Ctrl+P does nothing.
    ''' </summary>
    Private Sub frmSTRTemplate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled Then ActionSave()
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled Then ActionUpdate()
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled Then ActionDelete()
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled Then ActionNew()
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then Me.Close()
            ElseIf e.Control And e.KeyCode = Keys.P Then
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shared click handler that dispatches by button Name to the Action routines; any exception
    ''' they rethrow is shown as an error message here.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnNew.Click, btnUpdate.Click, btnDelete.Click, btnExit.Click, btnCancel.Click
        Dim btnSender As Button
        Try
            btnSender = CType(sender, Button)
            If btnSender.Name = btnNew.Name Then
                ActionNew()
            ElseIf btnSender.Name = btnSave.Name Then
                ActionSave()
            ElseIf btnSender.Name = btnUpdate.Name Then
                ActionUpdate()
            ElseIf btnSender.Name = btnDelete.Name Then
                ActionDelete()
            ElseIf btnSender.Name = btnCancel.Name Then
                ActionCancel()
            ElseIf btnSender.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the templates for the new line item. The grid is rebuilt here only when no template
    ''' is selected, because selecting a template rebuilds and fills it in
    ''' cboExistingTemplate_SelectedIndexChanged.
    ''' </summary>
    Private Sub cboLineItem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLineItem.SelectedIndexChanged
        Try
            FillExistingTemplate()
            If cboExistingTemplate.SelectedIndex <= 0 Then
                FillGrid()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Selecting a saved template switches to edit mode, with Update and Delete subject to
    ''' mobjControlList. The grid is rebuilt before filling because PopulateTemplateData writes into
    ''' the grid's current table. Index 0 changes nothing here.
    ''' </summary>
    Private Sub cboExistingTemplate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboExistingTemplate.SelectedIndexChanged
        Try
            If cboExistingTemplate.SelectedIndex > 0 Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = mobjControlList("btnUpdate") IsNot Nothing
                btnCancel.Enabled = True
                btnDelete.Enabled = mobjControlList("btnDelete") IsNot Nothing
            End If
            If cboExistingTemplate.SelectedIndex > 0 Then
                FillGrid()
                PopulateTemplateData(cboExistingTemplate.SelectedValue)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Doubles each single quote, so it's becomes it''s. If an exception occurs, its message is
    ''' shown instead.
    ''' </summary>
    Private Function funFilterReserveText(ByVal Txt As String) As String
        Try
            funFilterReserveText = Replace(Txt, "'", "''", , , CompareMethod.Text)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' After the name box is left, warns and refocuses it when the name already exists for the
    ''' chosen line item. It does not block anything: IsValidate does not repeat the check, so Save
    ''' reports a duplicate only if the DAL raises the matching message.
    ''' </summary>
    Private Sub txtTemplateName_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTemplateName.Validated
        Try
            If cboLineItem.SelectedIndex > 0 And txtTemplateName.Text.Length > 0 Then
                If (New DAL.STRTemplateDAL).ISTemplateAlreadyExist(funFilterReserveText(txtTemplateName.Text), cboLineItem.SelectedValue) Then
                    ShowErrorMessage(GetMessageString("gMsgTemplateNameExistsValidation"))
                    txtTemplateName.Focus()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub grdAllRecords_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles grdAllRecords.UpdatingCell

    End Sub
End Class
