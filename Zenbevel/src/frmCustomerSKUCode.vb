Imports Model
Imports SDA_BAL
Imports DAL
Imports Utility
Imports System.Collections.Specialized
Imports StandardUtilities
''' <summary>
''' Form that lets users pick products, load their items into a grid, edit the customer SKU code
''' column, and send only the modified rows to the data layer. The flow runs from Load (security,
''' configuration, criteria tab) to btnGetSKUs_Click (builds a filter and fills the grid).
''' Cell-level checks in KeyPress and UpdatingCell follow, then Update, which calls IsValidate,
''' which calls FillModel to collect lstProductItems before the DAL write. Enabled buttons follow
''' the selected tab through ApplySecurity.
''' </summary>
Public Class frmCustomerSKUCode

    Implements IGeneral

#Region "Methods"
    ''' <summary>
    ''' Names of the controls the current user is allowed to use, as returned by
    ''' GetFormSecurityControls on load; ApplySecurity treats a missing key as no permission for
    ''' that button.
    ''' </summary>
    Private mobjControlList As NameValueCollection
    ''' <summary>
    ''' Rebuilt by FillModel on each validation; holds one ProductItem per modified grid row and is
    ''' the list Update passes to the DAL.
    ''' </summary>
    Private lstProductItems As List(Of ProductItem)
#End Region

    ''' <summary>
    ''' Column lookups use EnumGridSKU indexes, so the enum order must match the column order of the
    ''' DataTable that GetSKUs returns once RetrieveStructure has built the columns. Only
    ''' CustomerCode is left editable.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            With grdAllRecords
                .RootTable.Columns(EnumGridSKU.ProductItemID).FormatString = ""
                .RootTable.Columns(EnumGridSKU.ProductItemID).Visible = False

                .RootTable.Columns(EnumGridSKU.ProductCode).FormatString = ""
                .RootTable.Columns(EnumGridSKU.ProductCode).EditType = Janus.Windows.GridEX.EditType.NoEdit

                .RootTable.Columns(EnumGridSKU.ProductName).FormatString = ""
                .RootTable.Columns(EnumGridSKU.ProductName).EditType = Janus.Windows.GridEX.EditType.NoEdit

                .RootTable.Columns(EnumGridSKU.Size).FormatString = ""
                .RootTable.Columns(EnumGridSKU.Size).EditType = Janus.Windows.GridEX.EditType.NoEdit

                .RootTable.Columns(EnumGridSKU.Combination).FormatString = ""
                .RootTable.Columns(EnumGridSKU.Combination).EditType = Janus.Windows.GridEX.EditType.NoEdit

                .RootTable.Columns(EnumGridSKU.CustomerCode).FormatString = ""
                .RootTable.Columns(EnumGridSKU.CustomerCode).EditType = Janus.Windows.GridEX.EditType.TextBox
                ' Limits typed input in the grid editor to 25 characters.
                .RootTable.Columns(EnumGridSKU.CustomerCode).MaxLength = 25

                ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

                ' When this setting is on, Size and Combination stay hidden whatever chkShowDetail
                ' says, because the checkbox handler tests the same setting before touching them.
                If GetSystemConfigurationValue("product_code_only") Then
                    .RootTable.Columns(EnumGridSKU.Size).Visible = False
                    .RootTable.Columns(EnumGridSKU.Combination).Visible = False
                Else
                    .RootTable.Columns(EnumGridSKU.Size).Visible = True
                    .RootTable.Columns(EnumGridSKU.Combination).Visible = True
                End If
            End With

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Handles only Edit (results tab) and MoveFirst (criteria tab); any other mode leaves the
    ''' buttons as they are. New, Save, Delete and Cancel are disabled in both modes, and
    ''' btnSave_Click acts only on Update and Exit anyway.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            If Mode = EnumDataMode.Edit Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                ' Passing MoveFirst turns all four navigation buttons off, so navigation is
                ' disabled on both tabs.
                SetNavigationButtons(Utility.EnumDataMode.MoveFirst, "")
                grdAllRecords.Enabled = True
                ' Update is enabled only when the security list contains btnUpdate; export and
                ' print are only ever disabled by this method, never enabled.
                If Me.mobjControlList("btnUpdate") Is Nothing Then
                    btnUpdate.Enabled = False
                Else
                    btnUpdate.Enabled = True
                End If

                If Me.mobjControlList("btnExport") Is Nothing Then
                    Me.UiCtrlGridBar1.btnExport.Enabled = False
                End If
                If Me.mobjControlList("btnPrint") Is Nothing Then
                    Me.UiCtrlGridBar1.btnPrint.Enabled = False
                End If
            ElseIf Mode = EnumDataMode.MoveFirst Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                ' Update is disabled unconditionally here, so edits can only be saved from the
                ' results tab.
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Utility.EnumDataMode.MoveFirst, "")
                grdAllRecords.Enabled = True
                If Me.mobjControlList("btnExport") Is Nothing Then
                    Me.UiCtrlGridBar1.btnExport.Enabled = False
                End If
                If Me.mobjControlList("btnPrint") Is Nothing Then
                    Me.UiCtrlGridBar1.btnPrint.Enabled = False
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Dim dt As DataTable
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            dt = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Reads the grid's DataTable and takes only rows in the Modified state via GetChanges, so
    ''' unchanged rows are never sent. GetChanges returns Nothing when nothing changed, which leaves
    ''' the list empty.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try

            lstProductItems = New List(Of ProductItem)()

            Dim dt As DataTable = DirectCast(grdAllRecords.DataSource, DataTable)
            Dim dtUpdate As DataTable = dt.GetChanges(DataRowState.Modified)
            If dtUpdate IsNot Nothing AndAlso dtUpdate.Rows.Count <> 0 Then
                For Each dr As DataRow In dtUpdate.Rows
                    Dim objModel As New ProductItem()

                    objModel.ProductItemID = CInt(dr("Product Item ID"))
                    ' A DBNull customer code becomes an empty string.
                    objModel.CustomerSKUCode = CStr(IIf(IsDBNull(dr("Customer SKU Code")), String.Empty, dr("Customer SKU Code")))
                    ' Single quotes are doubled, e.g. AB'1 becomes AB''1, matching the escaping
                    ' this form applies to values it places inside SQL string literals.
                    objModel.CustomerSKUCode = objModel.CustomerSKUCode.Replace("'", "''")
                    lstProductItems.Add(objModel)
                Next
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Runs before Update. It rejects an empty grid and a grid with no modified rows, then calls
    ''' FillModel so lstProductItems is ready when it returns True. Mode and Condition are not used.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If grdAllRecords.RecordCount = 0 Then
                ShowValidationMessage(GetMessageString("gMsgFillSKUValidation"))
                Return False
            End If

            Dim dt As DataTable = CType(grdAllRecords.DataSource, DataTable)
            ' Uses the same Modified-only change set that FillModel reads, so the check and the
            ' model agree.
            Dim dtUpdate As DataTable = dt.GetChanges(DataRowState.Modified)

            If dtUpdate Is Nothing OrElse dtUpdate.Rows.Count = 0 Then
                ShowValidationMessage("There is no record for update")
                Return False
            End If
            FillModel()

            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try

            ' The Product_Detail setting decides the starting state of chkShowDetail; the cast
            ' expects a value convertible to Boolean.
            Me.chkShowDetail.Checked = CBool(Utility.GetSystemConfigurationValue("Product_Detail"))

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' OnNewMode and MoveFirst both disable first/previous/next/last, and Edit enables them;
    ''' ApplySecurity in this form only passes MoveFirst.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.OnNewMode Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.MoveFirst Then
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
    ''' Runs IsValidate (which fills lstProductItems), asks for confirmation, then passes that list
    ''' to UpdateCustomerSKUCode. A failed validation or a No answer leaves the data unchanged.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            If IsValidate(EnumDataMode.Edit) Then
                Dim Choice As DialogResult = DialogResult.Yes
                Choice = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                If Choice = DialogResult.Yes Then
                    ' EndProgressBar is called in the success branch and again in Finally, so the
                    ' bar closes before the information message and also on failure or exception.
                    ShowProgressBar("Saving", Me)

                    If New CustomerSKUCodeDAL().UpdateCustomerSKUCode(lstProductItems) Then
                        GetAllRecords()
                        EndProgressBar(Me)
                        If gblnShowAfterUpdateMessages Then
                            ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                        End If
                    End If


                End If
            End If
        Catch ex As Exception
            Throw ex
        Finally
            EndProgressBar(Me)
        End Try
    End Function

    ''' <summary>
    ''' The order matters. The security list is loaded first because ApplySecurity reads
    ''' mobjControlList, and configuration sets chkShowDetail before its handler is invoked by hand.
    ''' </summary>
    Private Sub frmCustomerSKUCode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.mobjControlList = GetFormSecurityControls(Me.Name)
            Me.ctrlProductSelection.ConfigureControl()
            FillCombos()
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.MoveFirst)
            Me.TabCustomerBarcodes.SelectedIndex = EnumTabPages.Criteria

            ' Calling the handler directly applies the checkbox state; the grid is still empty at
            ' load, so it returns at once.
            chkShowDetail_CheckedChanged(Me.chkShowDetail, Nothing)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A single handler for six toolbar buttons that dispatches by control name. Only btnUpdate and
    ''' btnExit have a case, so the other buttons raise the event without effect. The assignment
    ''' expects sender to be a Button.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnSave.Click, btnExit.Click
        Dim btnTemp As Button
        btnTemp = sender
        Try

            Select Case btnTemp.Name
                Case "btnUpdate"
                    Update()
                Case "btnExit"
                    Me.Close()
            End Select

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    'This event occurs when index if line item is changed
    Private Sub lstLineItems_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs)
        Try

        Catch ex As Exception
            Cursor = System.Windows.Forms.Cursors.Arrow
            ShowErrorMessage(ex.Message)
        Finally
            Cursor = System.Windows.Forms.Cursors.Arrow
        End Try
    End Sub

    Private Sub lstProductCode_Magnifire(ByVal sender As Object, ByVal e As EventArgs)
        Try

        Catch ex As Exception
            Cursor = System.Windows.Forms.Cursors.Arrow
            ShowErrorMessage(ex.Message)
        Finally
            Cursor = System.Windows.Forms.Cursors.Arrow
        End Try
    End Sub

    Private Sub lstProductCode_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs)

    End Sub

    ''' <summary>
    ''' Returns early when the grid holds no rows. ProductName visibility follows the checkbox; Size
    ''' and Combination follow it only when product_code_only is off, otherwise ApplyGridSettings
    ''' keeps them hidden.
    ''' </summary>
    Private Sub chkShowDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowDetail.CheckedChanged
        Try
            If grdAllRecords.RecordCount = 0 Then Exit Sub
            grdAllRecords.RootTable.Columns(EnumGridSKU.ProductName).Visible = Me.chkShowDetail.Checked

            If Not CBool(GetSystemConfigurationValue("product_code_only")) Then
                grdAllRecords.RootTable.Columns(EnumGridSKU.Size).Visible = Me.chkShowDetail.Checked
                grdAllRecords.RootTable.Columns(EnumGridSKU.Combination).Visible = Me.chkShowDetail.Checked
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Requires at least one selected line item, then builds a WHERE fragment from the product
    ''' selection control, limited to rows whose tblDefProductPrice.end_date is null.
    ''' </summary>
    Private Sub btnGetSKUs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetSKUs.Click
        Dim condition As String = ""
        Dim dt As DataTable
        Try
            If Me.ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                Me.ctrlProductSelection.lstLineItems.ListItem.Focus()
                Exit Sub
            End If

            ShowProgressBar("", Me)

            condition = Me.ctrlProductSelection.WhereString & " AND tblDefProductPrice.end_date IS NULL"

            ' Optional customer code range. Example: From "A10" with To empty fills To with "A10"
            ' and gives CustomerSKUCode BETWEEN 'A10' AND 'A10', an exact match. A To value with
            ' no From is ignored.
            If Me.txtCustomerBarCode_From.Text <> "" Then
                condition = condition & " AND tblProductItem.CustomerSKUCode BETWEEN '" & Me.txtCustomerBarCode_From.Text.Replace("'", "''") & "' "

                If Me.txtCustomerBarCode_To.Text <> "" Then
                    condition = condition & " AND '" & Me.txtCustomerBarCode_To.Text.Replace("'", "''") & "' "
                Else
                    Me.txtCustomerBarCode_To.Text = Me.txtCustomerBarCode_From.Text
                    condition = condition & " AND '" & Me.txtCustomerBarCode_From.Text.Replace("'", "''") & "' "
                End If
            End If

            dt = New CustomerSKUCodeDAL().GetSKUs(condition)
            ' On an empty result the grid keeps its previous data and the tab does not change.
            If dt.Rows.Count > 0 Then
                grdAllRecords.DataSource = dt
                ' RetrieveStructure rebuilds the columns from the new table, so ApplyGridSettings
                ' and the detail toggle run after it to reapply formats, edit types and
                ' visibility.
                grdAllRecords.RetrieveStructure()
                ApplyGridSettings()
                ' Switching to the results tab raises Selecting, which applies Edit-mode security
                ' and hides btnGetSKUs.
                Me.TabCustomerBarcodes.SelectedIndex = EnumTabPages.Results
                Me.chkShowDetail_CheckedChanged(Me.chkShowDetail, Nothing)
            Else
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            EndProgressBar(Me)
        End Try
    End Sub

    ''' <summary>
    ''' Selecting the results tab enables Update according to security; going back to criteria
    ''' disables Update and shows the fetch button again.
    ''' </summary>
    Private Sub TabCustomerBarcodes_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabCustomerBarcodes.Selecting
        Try
            If e.TabPageIndex = EnumTabPages.Results Then
                ApplySecurity(EnumDataMode.Edit)
                btnGetSKUs.Visible = False
            Else
                ApplySecurity(EnumDataMode.MoveFirst)
                btnGetSKUs.Visible = True
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Filters keys only while the current column is CustomerCode. Space (32) and double quote (34)
    ''' are always blocked, and backspace (8) always passes. Any character in the special list,
    ''' including the single quote, is also blocked.
    ''' </summary>
    Private Sub grdAllRecords_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdAllRecords.KeyPress
        Try
            If grdAllRecords.Col = EnumGridSKU.CustomerCode Then
                If Asc(e.KeyChar) = 32 Or Asc(e.KeyChar) = 34 Then
                    e.Handled = True
                ElseIf Asc(e.KeyChar) <> 8 Then
                    Dim specialChars As String = "~`!@#$%^&*()=+[]{}\|';:/.,<>?"
                    If InStr(1, specialChars, e.KeyChar) > 0 Then
                        e.Handled = True
                    End If
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Validates a new customer code before the grid accepts it, and an empty value skips all
    ''' checks. Any rejection restores e.InitialValue and stops at the first failing check.
    ''' </summary>
    Private Sub grdAllRecords_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles grdAllRecords.UpdatingCell
        If e.Column.Index = EnumGridSKU.CustomerCode Then
            If e.Value.ToString() = String.Empty Then
                Exit Sub
            End If
            ' The first check compares against the codes already in the grid rows, not only the
            ' saved ones.
            For Each grdRow As Janus.Windows.GridEX.GridEXRow In grdAllRecords.GetRows()
                Dim objProductItem As New ProductItem
                If Not IsDBNull(grdRow.Cells(EnumGridSKU.CustomerCode).Value) AndAlso grdRow.Cells(EnumGridSKU.CustomerCode).Value.ToString() <> "" AndAlso grdRow.Cells(EnumGridSKU.CustomerCode).Value = e.Value.ToString() Then
                    ShowValidationMessage(GetMessageString("gMsgCustomrCodeAlreadyExists"))
                    e.Value = e.InitialValue
                    Exit Sub
                End If
            Next

            Dim objReports As DALReports
            Dim strSQL As String
            objReports = New DALReports

            ' The second check counts matching codes across all of tblProductItem; any nonzero
            ' count rejects the value.
            strSQL = "Select Count(*) as Counti From tblProductItem Where CustomerSKUCode = '" & e.Value.ToString().Replace("'", "''") & "'"
            If objReports.ReturnDataRow(strSQL, Nothing)(0) <> 0 Then
                ShowValidationMessage(GetMessageString("gMsgCustomrCodeAlreadyExists"))
                e.Value = e.InitialValue
                Exit Sub
            End If

            ' The third check rejects a customer code equal to any Product_Code in tblDefProducts.
            strSQL = "Select Count(*) as Counti From tblDefProducts Where Product_Code = '" & e.Value.ToString().Replace("'", "''") & "'"
            If objReports.ReturnDataRow(strSQL, Nothing)(0) <> 0 Then
                ShowValidationMessage(GetMessageString("gMsgCustCodeProductCodeExists"))
                e.Value = e.InitialValue
                Exit Sub
            End If
        End If

    End Sub

#Region "Enumerations"

    ''' <summary>
    ''' Column positions in grdAllRecords, used for RootTable.Columns lookups and compared with
    ''' grdAllRecords.Col and e.Column.Index.
    ''' </summary>
    Enum EnumGridSKU
        ProductItemID
        ProductCode
        ProductName
        Size
        Combination
        CustomerCode
    End Enum

    ''' <summary>
    ''' Page indexes of TabCustomerBarcodes: criteria first, results second.
    ''' </summary>
    Enum EnumTabPages
        Criteria
        Results
    End Enum

#End Region


End Class
