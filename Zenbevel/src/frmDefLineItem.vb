' Maintains line item records in a form: a grid lists every line item, and selecting a row copies
' its values into the editing controls, which New, Save, Update and Delete then act on. Each write
' runs IsValidate first; IsValidate checks the inputs, calls FillModel to build a LineItem model,
' and asks LineItemDAL to validate it. After a successful write the grid is reloaded through
' GetAllRecords and the affected row is reselected. ApplySecurity enables buttons by data mode and
' by the security control list loaded at startup. When the POS_Based_LineItem setting is "True"
' and the decrypted Version setting is not 1, a grid of POS computers replaces the comments box,
' and the checked computer ids are stored in the Comments field.
Imports Model
Imports DAL
Imports System.Data
Imports System.Data.SqlClient
Imports Janus.Windows.GridEX
Imports System.Configuration
Imports Utility.Utility

Public Class frmDefLineItem
    Implements IGeneral

    ''' <summary>
    ''' Names of permitted controls, loaded once in Load. ApplySecurity keeps a button disabled
    ''' whenever its name is missing from this collection, whatever the mode.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection
    ''' <summary>
    ''' Rebuilt by FillModel on every validation and set to Nothing in the Finally of the button
    ''' click handler. Save, Update and Delete therefore rely on IsValidate having just filled it.
    ''' </summary>
    Private mobjModel As LineItem
    ''' <summary>
    ''' Key of the record shown in the controls. ReSetControls sets it to 0 for a new record, the
    ''' selection handler sets it from the grid, and FillModel copies it into LineItemID.
    ''' </summary>
    Private intPkId As Integer
    ''' <summary>
    ''' Receives the encoded POS selection from GetAllSelectedPOS inside FillModel, which then
    ''' writes it to Comments.
    ''' </summary>
    Private str As String

#Region "Enum"
    ''' <summary>
    ''' Column positions of the line item grid after RetrieveStructure. Columns are addressed by
    ''' these integer values, so the order must match the columns returned by LineItemDAL.GetAll.
    ''' </summary>
    Private Enum EnumGridLineItems
        LineItemID
        LineItemName
        LineItemCode
        ProductCode
        SortOrder
        Comments
        ISReadOnly
        GLAccountID
        GLAccountCode
        GLAccountTitle
        WithSizeAndColor
    End Enum

    ''' <summary>
    ''' Column positions of the POS grid, matching the three columns of the query in GetAllRecords.
    ''' Cell 0 (computer_id) and cell 2 (Select POS) are also read by index in the selection
    ''' handler.
    ''' </summary>
    Private Enum EnumGridPOS
        POSID
        POSName
        SelectPOS
    End Enum
#End Region

#Region "Methods"

    ''' <summary>
    ''' Formats the grid named by Condition. GetAllRecords calls it right after RetrieveStructure,
    ''' because that call rebuilds the column set from the data source.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            If Condition = "grdAllRecords" Then
                grdAllRecords.RootTable.Columns(EnumGridLineItems.LineItemID).FormatString = ""
                grdAllRecords.RootTable.Columns(EnumGridLineItems.LineItemID).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridLineItems.LineItemCode).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridLineItems.ISReadOnly).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridLineItems.GLAccountID).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridLineItems.GLAccountTitle).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridLineItems.WithSizeAndColor).Visible = True
                grdAllRecords.RootTable.Columns(EnumGridLineItems.LineItemName).Width = 200
                grdAllRecords.RootTable.Columns(EnumGridLineItems.SortOrder).Width = 70
                grdAllRecords.RootTable.Columns(EnumGridLineItems.SortOrder).FormatString = ""
                ' In POS mode with a Version other than 1, the Comments column holds the encoded
                ' POS list, so it is hidden; otherwise it is widened to show free text.
                If (GetSystemConfigurationValue("POS_Based_LineItem") = "True") Then
                    Dim version As String
                    ' The Version setting is stored encrypted. The decrypted string is compared to
                    ' the number 1 through Visual Basic's implicit conversion.
                    version = SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")
                    If version <> 1 Then
                        grdAllRecords.RootTable.Columns(EnumGridLineItems.Comments).Visible = False
                    Else
                        grdAllRecords.RootTable.Columns(EnumGridLineItems.Comments).Width = 500
                    End If

                End If
                grdAllRecords.RootTable.Columns(EnumGridLineItems.ProductCode).Caption = "Line Item Code"
                grdAllRecords.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor
            End If
            If Condition = "grdPOSbasedlineitems" Then
                If (GetSystemConfigurationValue("POS_Based_LineItem") = "True") Then
                    Dim version As String
                    version = SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")
                    If version <> 1 Then
                        grdPOSbasedlineitems.RootTable.Columns(EnumGridPOS.POSID).FormatString = ""
                        grdPOSbasedlineitems.RootTable.Columns(EnumGridPOS.POSID).Visible = False
                        grdPOSbasedlineitems.RootTable.Columns(EnumGridPOS.POSName).FormatString = ""
                        grdPOSbasedlineitems.RootTable.Columns(EnumGridPOS.POSName).Width = 150
                        grdPOSbasedlineitems.RootTable.Columns(EnumGridPOS.SelectPOS).Width = 80
                    End If

                End If
            End If
            ' Runs whatever the Condition, so a call for the POS grid also reapplies the captions
            ' of the main grid.
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Sets button states per mode. Delete disables every action button but keeps navigation on.
    ''' New allows only Save (if permitted) and Cancel, and disables the grid so a selection cannot
    ''' overwrite the entry. Edit allows New plus Update and Delete (if permitted). ReadOnly allows
    ''' only New.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' Modes are compared through their enum names rather than their values.
            If Mode.ToString = EnumDataMode.Delete.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(EnumDataMode.Edit)
                grdAllRecords.Enabled = True
                ''Apply Security Code///////
            ElseIf Mode.ToString = EnumDataMode.[New].ToString Then
                btnNew.Enabled = False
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
                ''Apply Security Code///////
            ElseIf Mode.ToString = EnumDataMode.Edit.ToString Then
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
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()
                ''Apply Security Code///////
            ElseIf Mode.ToString = EnumDataMode.ReadOnly.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()
                ''Apply Security Code///////
            End If
            ' Export and Print are only ever disabled here. Permission for them is decided solely
            ' by the control list, not by the mode.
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

    ''' <summary>
    ''' The BackEndDeleteValidation condition makes IsValidate fill the model from the controls and
    ''' return LineItemDAL.IsValidateForDelete. The confirmation defaults to the second button, so
    ''' pressing Enter does not confirm the delete.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            If IsValidate(EnumDataMode.Edit, "BackEndDeleteValidation") = True Then
                Dim intSelectedIndex As Integer
                'Show confirmation messgae,  if user selects the NO, function will exit
                Dim iResult As DialogResult = DialogResult.Yes
                iResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If iResult = DialogResult.Yes Then
                    Dim objLineItemDAL As LineItemDAL = New LineItemDAL
                    If objLineItemDAL.Deleted(mobjModel) = True Then
                        ' The row index is remembered before the reload so the selection stays
                        ' near the deleted record. For example, deleting row 4 of 5 leaves
                        ' RowCount 4; since 4 > 3, row 3 (the new last row) is selected.
                        intSelectedIndex = grdAllRecords.Row                                       'gets the index of the current row
                        'Display the data in the grid
                        GetAllRecords()
                        grdAllRecords_SelectionChanged(Nothing, Nothing)           'When data in the grid changes, reaives a selection changed event on the grid

                        If intSelectedIndex > grdAllRecords.RowCount - 1 Then                      'selects the row after the deleted row.
                            'In case of last row, selects the previous row
                            intSelectedIndex = grdAllRecords.RowCount - 1
                        End If

                        ' After deleting the only record, RowCount - 1 is -1, so no row is
                        ' selected.
                        If intSelectedIndex >= 0 Then                                              'if some row exist in the grid after deletion
                            grdAllRecords.Row = intSelectedIndex                                   'Selects the row
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Duplicate name or code errors are recognised by their message text; they are shown
            ' and focus moves to the offending box. Any other error is rethrown so the button
            ' handler displays it.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                txtName.Focus()
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
                txtCode.Focus()
            Else
                txtName.Focus()
                Throw ex
            End If
        End Try
    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    ''' <summary>
    ''' Builds a fresh LineItem from the controls on every call. The name text fills both
    ''' LineItemName and LineItemCode, while txtCode fills ProductCode.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try

            Dim strUseGL As String
            Dim Version As String
            mobjModel = New Model.LineItem()
            Version = SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")
            If (GetSystemConfigurationValue("POS_Based_LineItem") = "True") Then
                If (Version <> 1) Then
                    str = GetAllSelectedPOS().ToString
                End If
            End If
            With mobjModel
                .LineItemID = intPkId
                .LineItemName = txtName.Text.Trim
                .LineItemCode = txtName.Text.Trim
                .ProductCode = txtCode.Text.Trim
                ' Integer conversion of the text. For New and Edit modes, IsValidate has already
                ' turned a blank value into 0 and rejected non-numeric text before calling this.
                .SortOrder = CType(txtSortOrder.Text.Trim, Integer)
                ' Comments takes the POS list string in POS mode with a Version other than 1, and
                ' the comments box text otherwise.
                If GetSystemConfigurationValue("POS_Based_LineItem") = "True" Then
                    If (Version <> 1) Then
                        .Comments = str
                    Else
                        .Comments = txtComments.Text.Trim
                    End If
                Else
                    .Comments = txtComments.Text.Trim
                End If

                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                .ActivityLog.ScreenTitle = "Line Item Configuration"
                .ActivityLog.LogGroup = "Configuration -> Misc"
                .ActivityLog.UserID = gObjUserInfo.UserID
                .WithSizeAndColor = chkWithSizeColor.Checked
                ' GLAccountID is copied only when integrated_with_gl decrypts to "1"; otherwise
                ' the model keeps its default.
                strUseGL = SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f")
                If strUseGL = "1" Then
                    .GLAccountID = UiCtrlGLAccount1.GLAccountID

                End If
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' An empty Condition loads the main grid. "POSBasedLineItemGrid" reloads the POS grid (Version
    ''' not 1 only) with every selection cleared. Any other Condition only decrypts the Version
    ''' setting.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords


        If Condition = "" Then
            Try
                Dim dtLineItems As DataTable
                Dim objLineItemDAL As LineItemDAL = New LineItemDAL
                'Get the list of all records
                dtLineItems = objLineItemDAL.GetAll("", 0, "1")

                grdAllRecords.DataSource = dtLineItems
                ' RetrieveStructure creates the columns from the table, so the settings and
                ' captions must be applied after it.
                grdAllRecords.RetrieveStructure()
                ApplyGridSettings("grdAllRecords")
                AddLineItemListToHashTable()
            Catch ex As Exception
                Throw ex
            End Try
        End If
        Dim Version As String
        Version = SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")
        If Condition = "POSBasedLineItemGrid" Then
            If (Version <> 1) Then
                Dim dtPOS As New DataTable
                ' Lists every POS computer with Select POS forced to a false bit. The selection
                ' handler later ticks the stored ones; computer_id comes first so it lands in cell
                ' 0, where that matching looks.
                dtPOS = New DAL.DALReports().GetDataTable("Select computer_id,computer_name as [POS Name], Convert(bit, 0) as [Select POS] from dbo.tblComputerList Where computer_type = 'POS' ", Nothing, CommandType.Text)
                grdPOSbasedlineitems.DataSource = dtPOS
                grdPOSbasedlineitems.RetrieveStructure()
                ApplyGridSettings("grdPOSbasedlineitems")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Field checks run only for New and Edit modes; the model is then filled in every mode.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If Mode = EnumDataMode.[New] Or Mode = EnumDataMode.Edit Then
                If Me.txtName.Text.Trim = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgNameRequired"))
                    Me.txtName.Focus()
                    Return False
                End If
                If Me.txtCode.Text.Trim = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgCodeRequired"))
                    Me.txtCode.Focus()
                    Return False
                End If
                If Me.txtSortOrder.Text.Trim = String.Empty Then
                    ' A blank sort order becomes "0" so the integer conversion in FillModel
                    ' succeeds.
                    Me.txtSortOrder.Text = 0
                ElseIf Me.txtSortOrder.Text.Trim <> String.Empty And Not IsNumeric(Me.txtSortOrder.Text.Trim) Then
                    ShowValidationMessage(GetMessageString("gstrMsgWrongInput"))
                    Me.txtSortOrder.Focus()
                    Return False
                End If
            End If

            FillModel()
            'validates if data is valid or not, if valid, then save the record
            If Condition = "BackEndDeleteValidation" Then
                Return (New LineItemDAL).IsValidateForDelete(mobjModel)
            Else
                Dim objLineItemDAL As LineItemDAL = New LineItemDAL
                Call objLineItemDAL.IsValidateForSave(mobjModel)
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Puts the form into new-record state: the key becomes 0, the text boxes are cleared, and the
    ''' sort order becomes 0.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            intPkId = 0
            Me.txtName.Text = String.Empty
            txtName.Tag = Nothing
            Me.txtCode.Text = String.Empty
            Me.txtSortOrder.Text = 0
            Me.txtComments.Text = String.Empty
            Me.txtName.Focus()
            Me.Label1.Text = String.Empty
            Dim Version As String
            Version = SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")
            ' When Product_Code_Only is "True", the size and colour box is unchecked and locked;
            ' otherwise it is checked and editable.
            Me.chkWithSizeColor.Enabled = IIf(GetSystemConfigurationValue("Product_Code_Only") = "True", False, True)
            Me.chkWithSizeColor.Checked = IIf(GetSystemConfigurationValue("Product_Code_Only") = "True", False, True)
            ' Reloading the POS grid clears every tick left from the previously shown record.
            If (GetSystemConfigurationValue("POS_Based_LineItem") = "True") Then
                If (Version <> 1) Then
                    GetAllRecords("POSBasedLineItemGrid")
                End If

            End If
            ' Ends in New mode, which disables the grid and the navigation buttons until Cancel or
            ' a save.
            ApplySecurity(EnumDataMode.[New])
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Uses New-mode validation. A confirmation is shown only when the global save-confirmation
    ''' flag is set, so otherwise iResult stays Yes.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            Dim iResult As DialogResult
            If IsValidate(EnumDataMode.[New]) = True Then
                'Show confirmation messgae,  if user selects the NO, function will exit
                iResult = DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    iResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                If iResult = DialogResult.Yes Then
                    Dim obj As LineItemDAL = New LineItemDAL
                    If obj.Add(mobjModel) = True Then
                        'Display the data in the grid
                        GetAllRecords()
                        ' Finds the row whose LineItemID equals the model's, so the saved record
                        ' is selected before the form is cleared again by ReSetControls.
                        For intCounter As Int16 = 0 To grdAllRecords.RowCount - 1
                            If grdAllRecords.GetRow(intCounter).Cells(EnumGridLineItems.LineItemID).Value = mobjModel.LineItemID Then
                                grdAllRecords.Row = intCounter
                                Exit For
                            End If
                        Next
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        ReSetControls()
                        AddSizeListToHashTable()
                        AddCombinitionListToHashTable()
                    End If
                End If
            End If
        Catch ex As Exception
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                txtName.Focus()
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
                txtCode.Focus()
            Else
                txtName.Focus()
                Throw ex
            End If
        End Try
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    ''' <summary>
    ''' Shows the GL account label, control and GLAccountCode column only when integrated_with_gl
    ''' decrypts to "1". Errors are displayed rather than rethrown. The selection handler calls this
    ''' again after the grid is reloaded.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            Dim strUseGL As String
            strUseGL = SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f")
            If strUseGL = "1" Then
                Me.lblGLShopAc.Visible = True
                Me.UiCtrlGLAccount1.Visible = True
                Me.grdAllRecords.RootTable.Columns(EnumGridLineItems.GLAccountCode).Visible = True
            Else
                Me.lblGLShopAc.Visible = False
                Me.UiCtrlGLAccount1.Visible = False
                Me.grdAllRecords.RootTable.Columns(EnumGridLineItems.GLAccountCode).Visible = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only New and Edit change the navigation buttons; any other mode, such as ReadOnly, leaves
    ''' them as they were.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.[New] Then
                'disables all buttons
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Edit Then
                'Enables all buttons
                Me.btnFirst.Enabled = True
                Me.btnPrevious.Enabled = True
                Me.btnNext.Enabled = True
                Me.btnLast.Enabled = True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Unlike Save, Update always asks for confirmation. After the reload it reselects the edited
    ''' row, and the selection handler refreshes the controls from it.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            Dim iResult As DialogResult
            If IsValidate(EnumDataMode.Edit) = True Then
                'Show confirmation messgae,  if user selects the NO, function will exit
                iResult = DialogResult.Yes
                ' The confirmation defaults to the first button.
                iResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                If iResult = DialogResult.Yes Then
                    Dim objLineItemDal As LineItemDAL = New LineItemDAL
                    If objLineItemDal.Update(mobjModel) = True Then
                        'Display the data in the grid
                        GetAllRecords()
                        For intCounter As Int16 = 0 To grdAllRecords.RowCount - 1
                            If grdAllRecords.GetRow(intCounter).Cells(EnumGridLineItems.LineItemID).Value = mobjModel.LineItemID Then
                                grdAllRecords.Row = intCounter
                                Exit For
                            End If
                        Next
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        If gblnShowAfterUpdateMessages Then
                            ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                txtName.Focus()
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
                txtCode.Focus()
            Else
                txtName.Focus()
                Throw ex
            End If
        End Try
    End Function

#End Region

#Region "Event Function"
    ''' <summary>
    ''' The selection handler is attached here rather than through Handles. Removing it before
    ''' adding means each activation leaves exactly one subscription.
    ''' </summary>
    Private Sub frmDefLineItem_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        RemoveHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        txtName.Focus()
    End Sub

    ''' <summary>
    ''' Ctrl shortcuts mirror the buttons and check each button's Enabled state first, so a shortcut
    ''' can do only what the current mode and security allow.
    ''' </summary>
    Private Sub frmDefLineItem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' = binds tighter than And, so each test combines the Control flag with a key
            ' comparison.
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled Then
                    Call Save()
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled Then
                    Call Update()
                End If
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled Then
                    Call Delete()
                End If
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled Then
                    Call ReSetControls()
                End If
            ElseIf e.Control And e.KeyCode = Keys.E Then
                ' Ctrl+E acts as Cancel by reloading the current grid row into the controls.
                If btnCancel.Enabled Then
                    Call grdAllRecords_SelectionChanged(Nothing, Nothing)
                End If
            ElseIf (e.Control And e.KeyCode = Keys.X) Then
                If btnExit.Enabled Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The security list is loaded first because ApplySecurity reads it. The main grid is then
    ''' loaded, and the comments box or POS grid is chosen from the configuration. ReSetControls
    ''' leaves the form in New mode, and the GL settings are applied last.
    ''' </summary>
    Private Sub frmDefLineItem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            GetAllRecords()
            If (GetSystemConfigurationValue("POS_Based_LineItem") = "True") Then
                Dim version As String
                version = SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")
                If version <> 1 Then
                    Me.txtComments.Visible = False
                    Me.lblComments.Visible = False
                    Me.grdPOSbasedlineitems.Visible = True
                    GetAllRecords("POSBasedLineItemGrid")

                Else
                    Me.grdPOSbasedlineitems.Visible = False
                    Me.lblPos.Visible = False
                End If
            Else
                Me.grdPOSbasedlineitems.Visible = False
                Me.lblPos.Visible = False
            End If
            ReSetControls()
            SetConfigurationBaseSetting()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves every action button and dispatches by button name. The Finally clears the
    ''' model, so each action builds it again through IsValidate.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnNew.Click, btnDelete.Click, btnUpdate.Click, btnExit.Click, btnCancel.Click
        Try
            Dim btn As Button = DirectCast(sender, Button)

            If btn.Name = Me.btnNew.Name Then
                ReSetControls()
            ElseIf btn.Name = Me.btnSave.Name Then
                Save()
            ElseIf btn.Name = Me.btnUpdate.Name Then
                Update()
            ElseIf btn.Name = Me.btnDelete.Name Then
                Delete()
            ElseIf btn.Name = Me.btnCancel.Name Then
                grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf btn.Name = Me.btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            mobjModel = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Moves the grid's current row; the selection event then loads the controls. Previous stops at
    ''' row 0, and Next moves only while a row is current. Exceptions from moving the row are
    ''' ignored.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click, btnPrevious.Click, btnLast.Click, btnFirst.Click
        Try
            Dim btn As Button = DirectCast(sender, Button)
            If btn.Name = Me.btnFirst.Name Then
                Me.grdAllRecords.Row = 0
            ElseIf btn.Name = Me.btnPrevious.Name Then
                If Not Me.grdAllRecords.Row <= 0 Then
                    Me.grdAllRecords.Row = Me.grdAllRecords.Row - 1
                End If
            ElseIf btn.Name = Me.btnNext.Name Then
                If (grdAllRecords.Row >= 0) Then
                    Me.grdAllRecords.Row = Me.grdAllRecords.Row + 1
                End If
            ElseIf btn.Name = Me.btnLast.Name Then
                Me.grdAllRecords.Row = Me.grdAllRecords.RowCount - 1
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Copies the current grid row into the controls and then sets the mode. An empty grid resets
    ''' the form instead, and landing on the total row steps back one row.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If grdAllRecords.RowCount = 0 Then
                ReSetControls()
                Exit Sub
            End If
            ' The total row holds no record, so the selection moves to the row above it, which
            ' raises this event again for that row.
            If grdAllRecords.GetRow.RowType = RowType.TotalRow Then
                grdAllRecords.Row = grdAllRecords.Row - 1
                Exit Sub
            End If
            intPkId = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridLineItems.LineItemID).ToString), 0, Convert.ToInt32(grdAllRecords.GetValue(EnumGridLineItems.LineItemID).ToString))
            Me.txtName.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridLineItems.LineItemName).ToString), " ", grdAllRecords.GetValue(EnumGridLineItems.LineItemName).ToString)
            Me.txtCode.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridLineItems.ProductCode).ToString), " ", grdAllRecords.GetValue(EnumGridLineItems.ProductCode).ToString)
            Me.txtSortOrder.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridLineItems.SortOrder).ToString), 0, Convert.ToInt32(Val(grdAllRecords.GetValue(EnumGridLineItems.SortOrder).ToString)))
            If GetSystemConfigurationValue("POS_Based_LineItem") = "True" Then
                Dim version As String
                version = SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")
                If version <> 1 Then
                    ' Reloads the POS grid with all ticks cleared before applying the stored
                    ' selection for this row.
                    GetAllRecords("POSBasedLineItemGrid")
                    If grdAllRecords.GetValue(EnumGridLineItems.Comments).ToString().Contains("|") Then
                        Dim str As String
                        str = grdAllRecords.GetValue(EnumGridLineItems.Comments).ToString()
                        Dim strcollection() As String
                        ' The stored text has the form code|,id,id, as built by GetAllSelectedPOS.
                        ' For example, "01|,5,7," splits on "|" into "01" and ",5,7,", and the
                        ' second part splits on "," into "", "5", "7", "".
                        strcollection = str.Split("|")
                        Dim strComputerIDs() As String
                        strComputerIDs = strcollection(1).Split(",")
                        Dim dt As DataTable
                        ' The loop stops at Length - 2, skipping the empty piece after the
                        ' trailing comma. In the example it visits "", "5" and "7"; the leading
                        ' empty piece matches no computer id.
                        For i As Integer = 0 To strComputerIDs.Length - 2
                            dt = grdPOSbasedlineitems.DataSource
                            ' Each matching POS row is found by its computer_id text in cell 0,
                            ' and its Select POS cell (cell 2) is ticked.
                            For Each dr As Janus.Windows.GridEX.GridEXRow In grdPOSbasedlineitems.GetRows
                                If dr.Cells(0).Text = strComputerIDs(i).Trim Then
                                    dr.BeginEdit()
                                    dr.Cells(2).Value = True
                                    dr.EndEdit()
                                End If
                            Next
                        Next
                    End If
                Else
                    Me.txtComments.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridLineItems.Comments).ToString), " ", grdAllRecords.GetValue(EnumGridLineItems.Comments).ToString)
                End If
            Else
                Me.txtComments.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridLineItems.Comments).ToString), " ", grdAllRecords.GetValue(EnumGridLineItems.Comments).ToString)
            End If

            Me.UiCtrlGLAccount1.GLAccountID = CType(IIf(IsDBNull(grdAllRecords.GetValue(EnumGridLineItems.GLAccountID).ToString), 0, Convert.ToInt32(Val(grdAllRecords.GetValue(EnumGridLineItems.GLAccountID).ToString))), Integer)
            Me.UiCtrlGLAccount1.txtACCode.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridLineItems.Comments).ToString), " ", grdAllRecords.GetValue(EnumGridLineItems.GLAccountCode).ToString)
            Me.UiCtrlGLAccount1.txtACName_Validating(Nothing, Nothing)
            Me.chkWithSizeColor.Checked = CType(IIf(CType(grdAllRecords.GetValue(EnumGridLineItems.WithSizeAndColor), Boolean) = True, True, False), Boolean)
            ' The size and colour setting can be changed only when
            ' LineItemDAL.LineItemTypeCanbeChanged allows it for this record.
            Me.chkWithSizeColor.Enabled = LineItemDAL.LineItemTypeCanbeChanged(intPkId)
            ' A row whose ISReadOnly text is "READONLY", in any letter case, is shown in ReadOnly
            ' mode; every other row is shown in Edit mode.
            If (IIf(UCase("" & grdAllRecords.GetValue(EnumGridLineItems.ISReadOnly).ToString) = "READONLY", True, False) = True) Then
                'User cannot make any changes, so must be saved mode and apply save mode security
                ApplySecurity(EnumDataMode.ReadOnly)
            Else
                'Apply Edit Mode security
                ApplySecurity(EnumDataMode.Edit)
            End If
            SetConfigurationBaseSetting()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Left-pads the code with zeros to two characters: "7" becomes "07", and an empty box becomes
    ''' "00".
    ''' </summary>
    Private Sub txtCode_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCode.Validating
        txtCode.Text = New String("0"c, 2 - txtCode.Text.Trim.Length) & txtCode.Text
    End Sub

    ''' <summary>
    ''' Builds the POS selection string stored in Comments: the code, then "|,", then each ticked
    ''' computer_id followed by a comma. For example, code "01" with computers 5 and 7 ticked gives
    ''' "01|,5,7,"; with none ticked it gives "01|,".
    ''' </summary>
    Private Function GetAllSelectedPOS() As String
        Dim dtFeatures As DataTable
        dtFeatures = CType(grdPOSbasedlineitems.DataSource, DataTable)
        ' Commits pending row edits in the table before the Select POS values are read.
        dtFeatures.AcceptChanges()
        Dim drFeatureRow As DataRow
        Dim strPOS As String = String.Empty
        For Each drFeatureRow In dtFeatures.Rows
            If (drFeatureRow("Select POS") = True) Then
                strPOS = strPOS & drFeatureRow("computer_id")
                strPOS = strPOS & ","
            End If
        Next drFeatureRow
        strPOS = txtCode.Text + "|," + strPOS
        Return strPOS
    End Function
#End Region


End Class
