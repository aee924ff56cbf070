' Lets a user build a product-count session by scanning product codes into a grid and saving the
' grid as a session file, for physical audits, stock transfer (STR) processing or GRN receipt,
' depending on UseFor. Scans arrive through the product-code control's GetProduct event, which
' either appends a row or, when distinct products is checked, adds to the quantity of the existing
' row. Save picks a folder and file name from the mode, the session prefix and the typed name, and
' refuses names already on disk. It then writes through PhysicalAuditSessionsDAL and keeps the
' saved table, name and path, so later saves overwrite the same file. ApplySecurity reads that
' state to switch between Save and Update and to reload the grid, and a picked file or the
' not-in-audit product list can replace the grid contents. UseFor and PhysicalInvChecks must be
' set before the form loads, and DispatchProducts must be set before STR scanning.
Imports System.IO
Imports Utility.Utility
Imports Model
Imports DAL


Public Class frmPhysicalAuditSession
    Implements IGeneral
    ''' <summary>
    ''' Security control list for this form, fetched at load.
    ''' </summary>
    Dim mobjControlList As Collections.Specialized.NameValueCollection
    Dim blnProductAdded As Boolean = False
    Dim _UseFor As String
    Private blnLoadedFromFile As Boolean = False
    ''' <summary>
    ''' Quantity used for a new row in place of the scanned amount when blnLoadedFromFile is True.
    ''' </summary>
    Private intQtyFromFile As Integer
    Private _PhysicalInvChecks As PhysicalInventoryChecks
    ''' <summary>
    ''' Set at load from UseFor and placed before every session file name built by Save and
    ''' btnLoadProducts_Click.
    ''' </summary>
    Dim strSessionPrefix As String
    ''' <summary>
    ''' Path of the not-in-audit list file, set only when that list returned rows.
    ''' </summary>
    Dim strNotInPhyAuditFilePath As String
    Private _DispatchProducts As DataTable
    ''' <summary>
    ''' Last saved grid table; GetAllRecords binds it instead of a file until a new file is picked.
    ''' </summary>
    Private _SavedPhysicalSessions As DataTable
    Private _SavedGRNSessions As DataTable
    Dim _SessionName As String
    Dim _SessionPath As String
    Dim _SessionStatus As String
    Private _SupplierInvoice As SupplierInvoice
    ''' <summary>
    ''' Set when Save rejects a name because its file already exists.
    ''' </summary>
    Dim blnDuplicateSessionExists As Boolean = False
    ''' <summary>
    ''' Result of the last SaveSession call; btnOK_Click reads it to decide whether to close the
    ''' name panel.
    ''' </summary>
    Dim blnSaved As Boolean = False
    ''' <summary>
    ''' Whether replication has been done, read at load and used by ApplySecurity.
    ''' </summary>
    Dim IsReplicated As Boolean = False

    'For Save and Update Buttons
#Region " Button permissions "
    ''' <summary>
    ''' Applies security to this form based on the user's credentials retrieved from the database
    ''' </summary>
    ''' <param name="Mode">Display Mode of the form</param>
    ''' <param name="Condition">Conditional Information</param>
    ''' <remarks>Can be called any number of times. Contents are self explanatory by the name of the method</remarks>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        ' Group types 1 and 2 are split on replication, while group type 3 ignores it. In every
        ' branch a non-empty _SessionName marks an existing session, so the grid is reloaded
        ' through GetAllRecords and only Update is enabled. GetAllRecords runs before
        ' txtSessionName is copied because it refills txtSaveSessionName from _SessionName. Other
        ' group types leave the buttons as they were.
        Try
            'for new physical session
            If (gObjUserInfo.GroupInfo.GroupType = 1 Or gObjUserInfo.GroupInfo.GroupType = 2) And IsReplicated = False Then

                If _SessionName <> "" Then
                    GetAllRecords()
                    btnSave.Enabled = False
                    btnUpdate.Enabled = True
                    txtSessionName.Text = txtSaveSessionName.Text
                Else
                    btnSave.Enabled = True
                    btnUpdate.Enabled = False
                End If

            ElseIf (gObjUserInfo.GroupInfo.GroupType = 1 Or gObjUserInfo.GroupInfo.GroupType = 2) And IsReplicated = True Then

                ' On a replicated install, shops not flagged as non-replicated get both buttons
                ' disabled; the others may only start a new session.
                If IsNonReplicatedShop(gObjUserInfo.ShopInfo.ShopID) = False Then
                    btnSave.Enabled = False
                    btnUpdate.Enabled = False
                Else
                    btnSave.Enabled = True
                    btnUpdate.Enabled = False
                End If

            ElseIf gObjUserInfo.GroupInfo.GroupType = 3 Then
                If _SessionName <> "" Then
                    GetAllRecords()
                    btnSave.Enabled = False
                    btnUpdate.Enabled = True
                    txtSessionName.Text = txtSaveSessionName.Text
                Else
                    btnSave.Enabled = True
                    btnUpdate.Enabled = False
                End If

            End If

            ' Checked last so a merged session stays read-only, whatever the group branches above
            ' enabled.
            If _SessionStatus = "MERGE" Then
                btnSave.Enabled = False
                btnUpdate.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Member order matches the grid's column positions, so the index-based settings in
    ''' ApplyGridSettings and the F9 jump to Quantity rely on the grid table keeping this column
    ''' order.
    ''' </summary>
    Enum EnumGridSession
        ProductItemId
        ProductCode
        ProductName
        Quantity
    End Enum

    Private Sub frmPhysicalAuditSession_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' VB evaluates the comparison before And, so this tests Control held together with S.
            ' Ctrl+U calls the same handler as Ctrl+S, because that handler serves both buttons
            ' and decides from _SessionName whether to prompt for a name or save.
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    btnSave_Click(btnSave, Nothing)
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then
                    btnSave_Click(btnSave, Nothing)
                End If
            End If
            If e.KeyCode = Keys.F1 Then
                UiCtrlProductCode1.Focus()
                UiCtrlProductCode1.txtProductCode.SelectAll()
            ElseIf e.KeyCode = Keys.F9 Then
                ' F9 jumps to the Quantity cell of the last row for manual correction, and only
                ' when the grid has rows.
                If grdAllRecords.RecordCount > 0 Then
                    grdAllRecords.Focus()
                    grdAllRecords.Col = EnumGridSession.Quantity
                    grdAllRecords.MoveLast()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#Region "Private Methods"
    Private Sub frmPhysicalAuditSession_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            mobjControlList = GetFormSecurityControls(EnumProjectForms.PhysicalAuditSession.ToString)
            IsReplicated = frmLogin.IsReplicationDone()
            SetButtonImages()
            grpBoxSessionName.Visible = False
            ' UseFor picks the session file prefix. Physical Audit builds it from check ID and
            ' shop ID (check 12 and shop 3 give 12_3_001), STR takes the prefix stored on the
            ' check, and GRN uses none. Only the audit mode offers loading the products missing
            ' from the audit.
            If _UseFor = "Physical Audit" Then
                strSessionPrefix = PhysicalInvChecks.PCheckID & "_" & PhysicalInvChecks.ShopID & "_001"
                btnLoadProducts.Visible = True
            ElseIf _UseFor = "Process STR" Then
                ' Only this branch checks PhysicalInvChecks for Nothing; the audit branch above
                ' needs it set.
                If (Not PhysicalInvChecks Is Nothing) Then
                    strSessionPrefix = PhysicalInvChecks.SessionSTR
                End If
                btnLoadProducts.Visible = False
            ElseIf _UseFor = "GRN" Then
                strSessionPrefix = ""
                btnLoadProducts.Visible = False
            End If
            ' Called directly so that the quantity box's enabled state follows the checkbox at
            ' load.
            chkEnableProductQty_CheckedChanged(chkEnableProductQty, Nothing)
            ApplySecurity(Utility.Utility.EnumDataMode.AddNew)
            UiCtrlProductCode1.txtProductCode.Mask = GetProductCodeMask(False)
            ' Formats the default quantity of 1 to the configured number of decimals.
            SetConfigurationBaseSetting()
            ApplySecurity(Utility.Utility.EnumDataMode.AddNew)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnUpdate.Click
        Try

            ' No name yet means a first save: the name panel is shown and its OK button performs
            ' the save. Afterwards Save has set _SessionName, so later clicks save straight to the
            ' remembered path.
            If _SessionName = "" Then
                grpBoxSessionName.Visible = True
                txtSessionName.Focus()
            Else
                Save()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
        End Try
    End Sub

    Private Sub UiCtrlProductCode1_GetProduct(ByVal sender As uiCtrlProductCode) Handles UiCtrlProductCode1.GetProduct
        Dim ColID As DataColumn
        Dim ColCode As DataColumn
        Dim ColName As DataColumn
        Dim ColQty As DataColumn
        Dim dr As DataRow
        Dim totalRows As Integer = 6
        Try
            ' In STR mode, a product not already in DispatchProducts may be added only if the
            ' dispatch rules allow new items. The shop_misc_config flag is passed to that check,
            ' and a refusal drops the scan.
            If UseFor = "Process STR" Then
                If Not IsProductExist(UiCtrlProductCode1.ProductItemID) = True Then

                    Dim isAllowed As Boolean = False
                    Dim objDAL As STRProcessDAL = New STRProcessDAL()
                    Dim obj As STRProcess = New STRProcess()
                    obj.DispatchShopId = gObjUserInfo.ShopInfo.ShopID
                    ' Convert.ToBoolean needs the configuration text to read True or False; any
                    ' other text raises an exception and the scan fails.
                    If Convert.ToBoolean(GetSystemConfigurationValue("shop_misc_config").ToString()) Then
                        isAllowed = objDAL.AllowNewItemInDispatch(obj, True)
                    Else
                        isAllowed = objDAL.AllowNewItemInDispatch(obj, False)
                    End If

                    If isAllowed = False Then
                        ShowValidationMessage(GetMessageString("gMsgSTRNewProdNotAllowed"))
                        Return
                    End If
                End If
            End If


            If grdAllRecords.RecordCount > 0 Then
                grdAllRecords.MoveFirst()
            End If
            ' The grid's bound table is the running session; it is Nothing before the first scan.
            Dim dtGrid As DataTable = CType(Me.grdAllRecords.DataSource, DataTable)
            If Not dtGrid Is Nothing Then
                dtGrid.AcceptChanges()
            End If
            ' A one-row table with the grid's four columns is built for the new product and merged
            ' in below; only Quantity is typed, as Double.
            Dim dtSource As New DataTable()

            ColID = New DataColumn("ProductItemId")
            ColCode = New DataColumn("ProductCode")
            ColName = New DataColumn("ProductName")
            ColQty = New DataColumn("Quantity", GetType(Double))

            dtSource.Columns.Add(ColID)
            dtSource.Columns.Add(ColCode)
            dtSource.Columns.Add(ColName)
            dtSource.Columns.Add(ColQty)

            If Not dtGrid Is Nothing Then
                ' With distinct products checked, a repeat scan adds to the existing row instead
                ' of appending one. For example, a row at 2 with the quantity box enabled at 3
                ' becomes 5. When the box is disabled, the control's own quantity is added only
                ' for the quantity-help key or a weight barcode; otherwise 1 is added.
                If chkDistinctProduct.Checked = True Then
                    Dim dr1 As DataRow
                    For Each dr1 In dtGrid.Rows
                        If dr1("ProductItemId") = UiCtrlProductCode1.ProductItemID Then
                            If sender.Qty = 1 Then
                                If txtSystemInventory.Enabled = True Then
                                    dr1("Quantity") = Val(dr1("Quantity")) + CDbl(txtSystemInventory.Text)
                                Else
                                    dr1("Quantity") = Val(dr1("Quantity")) + 1
                                End If
                            ElseIf UiCtrlProductCode1.WhichKeyPressed = UiCtrlProductCode1.SKUShopWiseHelpKeyWithQty Or UiCtrlProductCode1.ScanningMode = uiCtrlProductCode.BarCodeStyles.WeightBarCode Then
                                If txtSystemInventory.Enabled = True Then
                                    dr1("Quantity") = Val(dr1("Quantity")) + CDbl(txtSystemInventory.Text)
                                Else
                                    dr1("Quantity") = Val(dr1("Quantity")) + sender.Qty
                                End If
                            Else
                                If txtSystemInventory.Enabled = True Then
                                    dr1("Quantity") = Val(dr1("Quantity")) + CDbl(txtSystemInventory.Text)
                                Else
                                    dr1("Quantity") = Val(dr1("Quantity")) + 1
                                End If
                            End If
                            ' The quantity box is reset to 1 and reformatted so the next scan does
                            ' not reuse the last amount entered. Exit Sub still runs the Finally
                            ' block, which refocuses the box.
                            txtSystemInventory.Text = Val(1)
                            txtSystemInventory_Validating(txtSystemInventory, Nothing)
                            Exit Sub
                        End If
                    Next
                End If
            End If
            dr = dtSource.NewRow
            dr("ProductItemId") = UiCtrlProductCode1.ProductItemID
            dr("ProductCode") = UiCtrlProductCode1.ProductCode
            dr("ProductName") = UiCtrlProductCode1.ProductName
            ' For a new row, an enabled quantity box supplies the amount; otherwise the control's
            ' quantity is used, with 0 treated as 1.
            If txtSystemInventory.Enabled = True Then
                dr("Quantity") = txtSystemInventory.Text
                txtSystemInventory.Text = Val(1)
                txtSystemInventory_Validating(txtSystemInventory, Nothing)
            Else
                If sender.Qty = 0 Then
                    dr("Quantity") = 1.0
                Else
                    dr("Quantity") = Val(sender.Qty)
                End If
            End If
            If blnLoadedFromFile = True Then
                dr("Quantity") = Val(intQtyFromFile)
            End If

            dtSource.Rows.Add(dr)
            If dtGrid Is Nothing Then
                dtGrid = New DataTable()
            End If
            ' Merging into an empty new table copies the four columns, so the first scan also
            ' creates the grid schema; with no primary key, Merge appends the row.
            dtGrid.Merge(dtSource)
            grdAllRecords.DataSource = dtGrid
            ' RetrieveStructure rebuilds the grid columns from the table, so ApplyGridSettings is
            ' reapplied after it.
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
            If grdAllRecords.RecordCount > 1 Then
                grdAllRecords.MoveLast()
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs on every exit, including the STR refusal, the distinct-product early exit and
            ' exceptions, keeping the cursor in the quantity box for the next entry.
            If txtSystemInventory.Enabled = True Then
                txtSystemInventory.Focus()
            End If
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Save()
        ' The name panel closes only after a successful write; after a validation or
        ' duplicate-name failure it stays open for another name.
        If blnSaved Then
            grpBoxSessionName.Visible = False
        End If
    End Sub

    Private Sub btnLoadData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadData.Click
        Try
            ' Picking a file raises FileOk, which does the loading.
            dlgOpenSessionsFile.ShowDialog()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub dlgOpenSessionsFile_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dlgOpenSessionsFile.FileOk
        Try
            ' Cleared so that the picked file is read instead of the last saved grid.
            _SavedPhysicalSessions = Nothing
            GetAllRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkEnableProductQty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableProductQty.CheckedChanged
        ' An enabled box means each scan uses the typed quantity instead of the barcode control's
        ' quantity.
        txtSystemInventory.Enabled = chkEnableProductQty.Checked
    End Sub

    Private Sub btnCancelSessionName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelSessionName.Click
        grpBoxSessionName.Visible = False
    End Sub

    Private Sub txtSystemInventory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSystemInventory.KeyDown
        If e.KeyCode = Keys.Enter Then
            UiCtrlProductCode1.Focus()
        End If
    End Sub


    Private Sub txtSystemInventory_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSystemInventory.KeyPress
        ' Only digits and backspace are accepted, plus one decimal point when quantities carry
        ' decimals (gintQtyRound above 0). For example, with rounding 2, 1.5 can be typed but a
        ' second point is rejected.
        If Char.IsDigit(e.KeyChar) = False Then
            e.Handled = True
        End If
        If e.KeyChar = ControlChars.Back Then
            e.Handled = False
        End If
        Dim txtBox As TextBox = DirectCast(sender, TextBox)
        If gintQtyRound > 0 AndAlso (CStr(e.KeyChar) = "." And txtBox.Text.IndexOf(".") = -1) Then
            e.Handled = False
        End If
    End Sub

    Private Sub btnLoadProducts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadProducts.Click
        Try
            Dim dt As DataTable
            Dim StartupPath As String = Application.StartupPath
            ' Products missing from the audit are listed into the PhysicalSession folder under the
            ' audit prefix, with the fixed suffix _Not_In_Physical_Audit_O.rtf.
            If Not Directory.Exists(StartupPath & "\PhysicalSession") Then
                Directory.CreateDirectory(StartupPath & "\PhysicalSession")
            End If

            StartupPath = StartupPath & "\PhysicalSession\" & strSessionPrefix & "_Not_In_Physical_Audit" & "_O.rtf"
            dt = New DataTable()
            ' The shop and the file path go to the DAL. The path is remembered only when rows come
            ' back, so that GetAllRecords with the Not In Physical Audit condition can read it
            ' later.
            dt = New PhysicalAuditSessionsDAL().GetProductsNotIncludedInPhyAudit(gObjUserInfo.ShopInfo.ShopID, StartupPath)
            If dt.Rows.Count > 0 Then
                strNotInPhyAuditFilePath = StartupPath
                grdAllRecords.ClearStructure()
                grdAllRecords.DataSource = dt
                grdAllRecords.RetrieveStructure()
                ApplyGridSettings()
                ' The save-name box shows the list's file name without its extension, for example
                ' 12_3_001_Not_In_Physical_Audit_O.
                txtSaveSessionName.Text = Path.GetFileNameWithoutExtension(StartupPath)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkHoldProductHelp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHoldProductHelp.CheckedChanged
        Try
            UiCtrlProductCode1.AllowHold = chkHoldProductHelp.Checked
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub txtSystemInventory_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSystemInventory.Validating
        ' An empty box falls back to 1. The text is then rounded to gintQtyRound decimals and
        ' shown with thousands grouping: 1234.567 becomes 1,234.57 with rounding 2 and 1,235 with
        ' rounding 0. The handler is also called directly with Nothing for e, which works because
        ' e is not read.
        If txtSystemInventory.Text.Trim = "" Then
            txtSystemInventory.Text = Val(1)
        End If
        txtSystemInventory.Text = Format(Math.Round(CDbl(txtSystemInventory.Text), gintQtyRound), IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound)))
    End Sub

    Public Function IsProductExist(ByVal ProductItemID As Integer) As Boolean
        ' Scans every row of DispatchProducts, which must be set before the call, and accepts
        ' either the product_item_id or the ProductItemID column. DataTable column lookups ignore
        ' case, so the differently cased names still match. When no row matches, the function
        ' returns its default False.
        Dim Found As Boolean = False
        Dim index As Integer
        For index = 0 To DispatchProducts.Rows.Count - 1
            If DispatchProducts.Columns.Contains("product_item_id") Then
                If DispatchProducts.Rows(index).Item("Product_Item_ID") = ProductItemID Then
                    Found = True
                End If
            Else
                If DispatchProducts.Rows(index).Item("ProductItemID") = ProductItemID Then
                    Found = True
                End If
            End If

        Next
        If Found = True Then
            Return True
        Else
            Found = False
        End If

    End Function

#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Chooses the mode (Physical Audit, Process STR or GRN). It is read at load, on each scan and
    ''' on each save, so it must be set before the form is shown.
    ''' </summary>
    Public Property UseFor() As String
        Get
            Return _UseFor
        End Get
        Set(ByVal strValue As String)
            _UseFor = strValue
        End Set
    End Property
    ''' <summary>
    ''' In Physical Audit mode its PCheckID and ShopID form the file prefix; in STR mode its
    ''' SessionSTR is used.
    ''' </summary>
    Public Property PhysicalInvChecks() As Model.PhysicalInventoryChecks
        Get
            Return _PhysicalInvChecks
        End Get
        Set(ByVal Value As Model.PhysicalInventoryChecks)
            _PhysicalInvChecks = Value
        End Set
    End Property
    ''' <summary>
    ''' Products already on the dispatch; STR scans of products outside this table go through the
    ''' new-item check.
    ''' </summary>
    Public Property DispatchProducts() As DataTable
        Get
            Return _DispatchProducts
        End Get
        Set(ByVal Value As DataTable)
            _DispatchProducts = Value
        End Set
    End Property
    ''' <summary>
    ''' When set, GetAllRecords binds this table instead of reading a session file; Save also fills
    ''' it.
    ''' </summary>
    Public Property SavedPhyiscalSessions() As DataTable
        Get
            Return _SavedPhysicalSessions
        End Get
        Set(ByVal value As DataTable)
            _SavedPhysicalSessions = value
        End Set
    End Property
    ''' <summary>
    ''' A non-empty name marks an existing session: ApplySecurity reloads the grid and enables
    ''' Update, and Save skips the name prompt.
    ''' </summary>
    Public Property SessionName() As String
        Get
            Return _SessionName
        End Get
        Set(ByVal value As String)
            _SessionName = value
        End Set
    End Property
    ''' <summary>
    ''' A non-empty path makes Save overwrite that file without the duplicate-name check.
    ''' </summary>
    Public Property SessionPath() As String
        Get
            Return _SessionPath
        End Get
        Set(ByVal value As String)
            _SessionPath = value
        End Set
    End Property
    ''' <summary>
    ''' The value MERGE disables both Save and Update.
    ''' </summary>
    Public Property SessionStatus() As String
        Get
            Return _SessionStatus
        End Get
        Set(ByVal strValue As String)
            _SessionStatus = strValue
        End Set
    End Property
    Public Property SupplierInvoice() As Model.SupplierInvoice
        Get
            Return _SupplierInvoice
        End Get
        Set(ByVal value As Model.SupplierInvoice)
            _SupplierInvoice = value
        End Set
    End Property

    Public Property SavedGRNSessions() As DataTable
        Get
            Return _SavedGRNSessions
        End Get
        Set(ByVal value As DataTable)
            _SavedGRNSessions = value
        End Set
    End Property
#End Region

#Region " IGeneral Methods "

    ''' <summary>
    ''' Columns are addressed by position in EnumGridSession order. The ID is hidden, code and name
    ''' are read-only, and Quantity is editable, right-aligned, limited to 8 characters and summed
    ''' in the total row. With gintQtyRound at 0 the format string is empty, which leaves the
    ''' default formatting; at 2 it is ###,###,##0.00.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            grdAllRecords.RootTable.Columns(0).Visible = False
            grdAllRecords.RootTable.Columns(1).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(2).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(3).EditType = Janus.Windows.GridEX.EditType.TextBox
            grdAllRecords.RootTable.Columns(3).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(3).TotalFormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(3).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(3).MaxLength = 8
            grdAllRecords.RootTable.Columns(3).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    '''FillModel
    ''' </summary>
    ''' <param name="Condition">Conditional Information</param>
    ''' <remarks>Method that fills the model with the user interface controls values before deletion, addition and updation</remarks>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub
    ''' <summary>
    ''' FillCombos
    ''' </summary>
    ''' <param name="Condition">Conditional Information</param>
    ''' <remarks>Fills the Combo box used on the form with their respective values from the system.</remarks>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub
    ''' <summary>
    ''' Loads the grid from one of three sources. These are the kept save table, the file picked in
    ''' the dialog (after which the DAL writes its log to Products_Not_Defined.txt in the startup
    ''' folder), or, for the Not In Physical Audit condition, the list file built by
    ''' btnLoadProducts_Click. Any other condition binds an empty table.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

        Try
            Dim dt As New DataTable
            ' DoEvents lets pending UI messages, such as the closing dialog's repaint, run before
            ' the load starts.
            Application.DoEvents()

            ' A table kept from a save takes precedence over the file, so after saving, reloads
            ' show the saved grid until a new file is picked.
            If Not _SavedPhysicalSessions Is Nothing Then
                dt = _SavedPhysicalSessions
            Else
                If Condition = "" Then
                    Dim dal As New PhysicalAuditSessionsDAL
                    dt = dal.LoadItemsFromFile_Fast(dlgOpenSessionsFile.FileName)
                    dal.WriteLog(Application.StartupPath & "\Products_Not_Defined.txt")
                ElseIf Condition = "Not In Physical Audit" Then
                    dt = New PhysicalAuditSessionsDAL().LoadItemsFromFile_Fast(strNotInPhyAuditFilePath)
                End If
            End If

            grdAllRecords.ClearStructure()
            grdAllRecords.DataSource = dt
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()

            ' Keeps the save-name box in step with a session that already has a name.
            If _SessionName <> "" Then
                txtSaveSessionName.Text = _SessionName
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' An empty grid always fails. A session name is required only in AddNew mode, which Save
    ''' selects while the Save button is enabled. An exception shows a message, and the function
    ''' returns its default False.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If grdAllRecords.RecordCount = 0 Then
                ShowValidationMessage(GetMessageString("gMsgNoValidRecInGridValidation"))
                UiCtrlProductCode1.Focus()
                Return False
            End If

            If Mode = Utility.Utility.EnumDataMode.AddNew Then
                If txtSessionName.Text.Trim = "" Then
                    ShowValidationMessage(GetMessageString("gMsgSessionNameRequired"))
                    txtSaveSessionName.Focus()
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' ReSetControls
    ''' </summary>
    ''' <param name="Condition">Conditional Information</param>
    ''' <remarks>Re initializes the controls on the form.</remarks>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        ' Unlike the Validating handler, this sets the raw text without formatting.
        txtSystemInventory.Text = "1"
    End Sub

    ''' <summary>
    ''' Each mode has its own folder under the startup path and names files prefix_name_O.rtf; a
    ''' matching _M.rtf name is also checked for duplicates. For example, an audit with prefix
    ''' 12_3_001 and name Morning saves to PhysicalSession\12_3_001_Morning_O.rtf, and is refused if
    ''' that file or 12_3_001_Morning_M.rtf exists. GRN names have no prefix. Success is reported
    ''' through blnSaved and the kept session fields, not through the return value.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Dim strPath As String
        Dim dt As DataTable
        Dim strmPath As String
        Dim strMFile As String
        Dim strGFile As String

        Try
            ' The state of the Save button picks the validation mode, so only a first save
            ' requires a session name.
            If IsValidate(IIf(btnSave.Enabled = True, Utility.Utility.EnumDataMode.AddNew, Utility.Utility.EnumDataMode.Update)) = False Then Exit Function
            strPath = Application.StartupPath
            If UseFor = "Process STR" Then

                If Directory.Exists(strPath & "\ProcessSTR") = False Then
                    Directory.CreateDirectory(strPath & "\ProcessSTR")
                End If

                ' In STR mode the output goes to ProcessSTR, but the _M duplicate check looks in
                ' PhysicalSession.
                If _SessionPath = "" Then
                    strmPath = strPath & "\PhysicalSession\" & strSessionPrefix & "_" & txtSessionName.Text & "_M.rtf"
                    strPath = strPath & "\ProcessSTR\" & strSessionPrefix & "_" & txtSessionName.Text & "_O.rtf"
                    If File.Exists(strPath) Or File.Exists(strmPath) Then
                        ShowValidationMessage(GetMessageString("gMsgDuplicateSessionName"))
                        blnDuplicateSessionExists = True
                        Exit Function
                    End If
                Else
                    strPath = _SessionPath
                End If

            ElseIf _UseFor = "Physical Audit" Then

                If Directory.Exists(strPath & "\PhysicalSession") = False Then
                    Directory.CreateDirectory(strPath & "\PhysicalSession")
                End If

                If _SessionPath = "" Then
                    strMFile = strPath & "\PhysicalSession\" & strSessionPrefix & "_" & txtSessionName.Text & "_M.rtf"
                    strPath = strPath & "\PhysicalSession\" & strSessionPrefix & "_" & txtSessionName.Text & "_O.rtf"
                    If File.Exists(strPath) Or File.Exists(strMFile) Then
                        ShowValidationMessage(GetMessageString("gMsgDuplicateSessionName"))
                        blnDuplicateSessionExists = True
                        Exit Function
                    Else
                        blnDuplicateSessionExists = False
                    End If
                Else
                    strPath = _SessionPath
                End If
            ElseIf _UseFor = "GRN" Then

                If Directory.Exists(strPath & "\GRNSession") = False Then
                    Directory.CreateDirectory(strPath & "\GRNSession")
                End If

                If _SessionPath = "" Then
                    strGFile = strPath & "\GRNSession\" & txtSessionName.Text & "_M.rtf"
                    strPath = strPath & "\GRNSession\" & txtSessionName.Text & "_O.rtf"
                    If File.Exists(strPath) Or File.Exists(strGFile) Then
                        ShowValidationMessage(GetMessageString("gMsgDuplicateSessionName"))
                        blnDuplicateSessionExists = True
                        Exit Function
                    Else
                        blnDuplicateSessionExists = False
                    End If
                Else
                    strPath = _SessionPath
                End If
            End If

            ' AcceptChanges commits the row states of the bound table before it is passed to
            ' SaveSession.
            dt = CType(grdAllRecords.DataSource, DataTable)
            dt.AcceptChanges()
            blnSaved = New PhysicalAuditSessionsDAL().SaveSession(dt, strPath)
            If blnSaved = True Then
                ' Keeping the table, name and path has three effects. ApplySecurity's
                ' GetAllRecords rebinds this grid instead of reading a file, the buttons switch to
                ' Update, and later saves overwrite strPath.
                _SavedPhysicalSessions = dt
                If _SessionName = "" Then
                    _SessionName = txtSessionName.Text
                End If
                _SessionPath = strPath
                ApplySecurity(Utility.Utility.EnumDataMode.AddNew)
                ShowInformationMessage(GetMessageString("gMsgSessionSaved"))
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            ' Shows the default quantity of 1 with the configured decimals, for example 1.000 when
            ' gintQtyRound is 3.
            txtSystemInventory.Text = Format(Math.Round(1D, gintQtyRound), IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound)))
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' SetNavigationButtons
    ''' </summary>
    ''' <param name="Mode">Display Mode of the form</param>
    ''' <param name="Condition">Conditional Information</param>
    ''' <remarks>Based on the Display mode disables add, edit, delete button and Enables Save and Cancel Button or vice versa.</remarks>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete


    End Function
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update


    End Function

#End Region

    Private Sub btnFastLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFastLoad.Click
        Try
            ' Opens the same dialog as btnLoadData_Click, so both load through FileOk and
            ' GetAllRecords.
            dlgOpenSessionsFile.ShowDialog()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
