' Lists the current shop's physical inventory audits in a grid and lets a permitted user revert
' the audit whose date is held in dtLastPhysicalDate. On load the form first fetches the security
' control list, then fills the grid through DAL.PhysicalAuditReversalDAL and sets that date from
' the grid's current row. It then pins the selection to row 0 and picks a data mode for
' ApplySecurity. Delete does the reversal: it runs a back-end check, asks for confirmation, calls
' the DAL, and then either reloads the grid or clears the form. The toolbar buttons and Ctrl key
' shortcuts go through the same methods, so the shortcuts follow the enabling done in
' ApplySecurity.
Imports Utility

Public Class frmPhysicalAuditReversal
    Implements IGeneral

#Region "Form Level Variable Declaration"

    ''' <summary>
    ''' Names of the controls this user may use on the form, loaded in Load. ApplySecurity treats a
    ''' key whose Item is Nothing as no permission, so this must be filled before ApplySecurity
    ''' runs.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Set to Nothing in the button handler's Finally block.
    ''' </summary>
    Private mobjModel As Model.PhysicalInventoryChecks

#End Region

#Region "Enumeration"

    ''' <summary>
    ''' To be used as the column index of columns of the grid
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum EnumGridPhysicalAuditReversal
        ''' <summary>
        ''' Values 0 to 3 follow the column order that RetrieveStructure builds from the table
        ''' FillPhysicalAudits returns, and the selection handler passes them to GetValue, so
        ''' changing that column order shifts what the text boxes show.
        ''' </summary>
        AuditDate
        SystemQuantity
        PhysicalQuantity
        Difference
    End Enum

#End Region

#Region "Implemented Functions"

    ''' <summary>
    ''' Must run after RetrieveStructure, because it addresses the columns by index. With
    ''' gintQtyRound = 2 the quantity format becomes "###,###,##0.00"; with 0 it has no decimal
    ''' part. Columns 1 to 3 are summed into the total row, which the selection handler steps away
    ''' from. Errors are shown to the user, not rethrown.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try

            grdAllRecords.RootTable.Columns(0).FormatString = ""
            grdAllRecords.RootTable.Columns(1).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(1).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))

            grdAllRecords.RootTable.Columns(2).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(2).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))

            grdAllRecords.RootTable.Columns(3).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(3).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))

            grdAllRecords.RootTable.Columns(1).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(2).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(3).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

            grdAllRecords.RootTable.Columns(0).Caption = "Audit Date"
            grdAllRecords.RootTable.Columns(1).Caption = "System Quantity"
            grdAllRecords.RootTable.Columns(2).Caption = "Physical Quantity"
            grdAllRecords.RootTable.Columns(3).Caption = "Difference"

            grdAllRecords.RootTable.Columns(3).CellStyle.BackColor = Color.PeachPuff
            ' Runs last, so any caption it sets for this form and grid replaces the defaults
            ' above.
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Text fields are enabled first and disabled only in View mode. Edit is the mode that allows a
    ''' reversal: Delete is the only action button it can enable, and only if the control list
    ''' contains btnDelete. Errors are rethrown to the caller.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

        Try

            'Application of security regarding testboxes
            dtLastPhysicalDate.Enabled = True
            txtSystemInventory.Enabled = True
            txtPhysicalInventory.Enabled = True
            txtDifference.Enabled = True

            'Applications of Buttons Security according to DataMode
            If Mode.ToString = Utility.EnumDataMode.View.ToString Then
                dtLastPhysicalDate.Enabled = False
                txtSystemInventory.Enabled = False
                txtPhysicalInventory.Enabled = False
                txtDifference.Enabled = False

                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False

                ' Passing View here disables all four navigation buttons.
                SetNavigationButtons(Utility.EnumDataMode.View)
                grdAllRecords.Enabled = True

            ElseIf Mode.ToString = Utility.EnumDataMode.Add.ToString Then
                btnNew.Enabled = False
                If mobjControlList.Item("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else : btnSave.Enabled = True
                End If
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True

                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = False

            ElseIf Mode.ToString = Utility.EnumDataMode.Edit.ToString Then

                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                If mobjControlList.Item("btnDelete") Is Nothing Then
                    btnDelete.Enabled = False
                Else : btnDelete.Enabled = True
                End If
                btnCancel.Enabled = False

                SetNavigationButtons(Utility.EnumDataMode.View)
                grdAllRecords.Enabled = True

            ElseIf Mode.ToString = Utility.EnumDataMode.Delete.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False

                ' SetNavigationButtons has no branch for Delete, so the navigation buttons keep
                ' their current state.
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True

            End If


            'Applications of Other Buttons Security [For those visible with Buttons (DataMode.View)]
            If mobjControlList.Item("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList.Item("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reverts an audit in this order: back-end validation, then a confirmation whose default
    ''' button is the second one, then RevertLastPhysicalAudit with the shop ID and
    ''' dtLastPhysicalDate, which GetAllRecords set from the grid. On success the previous row index
    ''' is clamped to the last row; for example, index 3 in a three-row grid becomes 2.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try

            If IsValidate(Utility.EnumDataMode.View, "BackEndDeleteValidation") = True Then

                Dim iRowIndex As Integer

                Dim Result As DialogResult

                Result = System.Windows.Forms.DialogResult.Yes

                Result = ShowConfirmationMessage(GetMessageString("gMsgAssRevertPhyAudit"), MessageBoxDefaultButton.Button2)

                If Result = System.Windows.Forms.DialogResult.Yes Then

                    Dim objPhysicalAuditRevDAL As New DAL.PhysicalAuditReversalDAL
                    If objPhysicalAuditRevDAL.RevertLastPhysicalAudit(gObjUserInfo.ShopInfo.ShopID, dtLastPhysicalDate.Value) = True Then
                        iRowIndex = grdAllRecords.Row
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        If iRowIndex > grdAllRecords.RowCount - 1 Then
                            iRowIndex = grdAllRecords.RowCount - 1
                        End If
                        If iRowIndex >= 0 Then
                            grdAllRecords.Row = iRowIndex
                        End If

                        ShowInformationMessage(GetMessageString("gMsgPhAuditRevertedSuccessfully"))

                        ' With more than two grid rows the data is reloaded from the DAL.
                        ' Otherwise the inputs are zeroed, the form drops to View mode and the
                        ' grid is emptied, which leaves nothing selectable to revert.
                        If grdAllRecords.RowCount > 2 Then
                            GetAllRecords()
                        Else
                            ReSetControls()
                            ApplySecurity(Utility.EnumDataMode.View)
                            grdAllRecords.DataSource = Nothing
                        End If

                    Else
                        ShowErrorMessage(GetMessageString("gMsgPhAuditReverted"))
                    End If
                Else
                    'User does not want to revert the last physical audit
                End If
            Else
                ' IsValidate has already shown the reason to the user.
                Exit Function
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
    End Sub

    ''' <summary>
    ''' Binds a fresh table for the current shop, then rebuilds the columns before formatting them.
    ''' When no records come back, dtLastPhysicalDate keeps its previous value. Errors are shown,
    ''' not rethrown.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try

            Dim dtbRecords As DataTable

            dtbRecords = New DataTable

            Dim objPhysicalAuditReversalDAL As New DAL.PhysicalAuditReversalDAL
            dtbRecords = objPhysicalAuditReversalDAL.FillPhysicalAudits(gObjUserInfo.ShopInfo.ShopID)
            grdAllRecords.DataSource = dtbRecords
            grdAllRecords.RetrieveStructure()

            ApplyGridSettings()

            If grdAllRecords.RecordCount > 0 Then
                ' Column 0 of the current row is turned into text and converted back to Date, so
                ' this depends on the current culture being able to parse its own date text.
                dtLastPhysicalDate.Value = CType(grdAllRecords.GetValue(0).ToString, Date)
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only the "BackEndDeleteValidation" condition checks anything; it asks the DAL whether the
    ''' shop may be reversed and shows a message if not. Any other condition, and every Mode,
    ''' returns True.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try

            If Condition = "BackEndDeleteValidation" Then

                Dim objPhysicalAuditRevDAL As New DAL.PhysicalAuditReversalDAL
                If objPhysicalAuditRevDAL.IsValidForReversal(gObjUserInfo.ShopInfo.ShopID) = False Then
                    ShowValidationMessage(GetMessageString("MsgValidateReversal"))
                    Return False
                End If

            End If


            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Zeroes only the three quantity boxes. The date picker and the grid are left as they are.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        txtSystemInventory.Text = 0
        txtPhysicalInventory.Text = 0
        txtDifference.Text = 0
    End Sub

    ''' <summary>
    ''' Nothing is assigned to the result, so this returns False.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        'no functionality
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Add and View disable all four navigation buttons and Edit enables them. Any other mode
    ''' leaves them unchanged.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = Utility.EnumDataMode.Add Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = Utility.EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = Utility.EnumDataMode.View Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

        'No functionality
    End Function

#End Region

#Region "Auto Generated Routines"

    Private Sub frmPhysicalAuditReversal_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

#End Region

#Region "Form Events"

    ''' <summary>
    ''' KeyPreview lets the form's KeyDown see the Ctrl shortcuts before child controls do. The
    ''' selection handler is attached only after the grid is filled, and is then called once by hand
    ''' so the text boxes show row 0.
    ''' </summary>
    Private Sub frmPhysicalAuditReversal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.KeyPreview = True

            mobjControlList = GetFormSecurityControls(Me.Name)
            'Insert Function for Filling Data grid
            GetAllRecords()
            ReSetControls()
            FillCombos()

            'To set the first row as selected when the form opens
            AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
            If grdAllRecords.RowCount > 0 Then
                grdAllRecords.Row = 0
            End If
            grdAllRecords_SelectionChanged(grdAllRecords, Nothing)

            'If current logged in user is a Super User
            If (gObjUserInfo.GroupInfo.GroupType = 1) Or (gObjUserInfo.GroupInfo.GroupType = 2) Then
                If gObjUserInfo.GroupInfo.GroupType = 1 And SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f") = "1" Then
                    ApplySecurity(Utility.EnumDataMode.Edit)
                Else
                    ApplySecurity(Utility.EnumDataMode.View)
                End If
            Else
                If grdAllRecords.RowCount > 0 Then
                    ApplySecurity(Utility.EnumDataMode.Edit)
                Else
                    ApplySecurity(Utility.EnumDataMode.View)
                End If
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally

        End Try
    End Sub

    Private Sub frmPhysicalAuditReversal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try

            ' Each shortcut runs its action only while the matching button is enabled, so the
            ' keyboard obeys ApplySecurity. Ctrl+E is caught but does nothing.
            If e.Control = True And e.KeyCode = Keys.S Then
                If btnSave.Enabled Then Save()
            ElseIf e.Control = True And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled Then Update()
            ElseIf e.Control = True And e.KeyCode = Keys.D Then
                If btnDelete.Enabled Then Delete()
            ElseIf e.Control = True And e.KeyCode = Keys.N Then
                If btnNew.Enabled Then ReSetControls()
            ElseIf e.Control = True And e.KeyCode = Keys.E Then
            ElseIf e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then Close()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' One handler serves six buttons and dispatches by comparing the sender's Name. Cancel does
    ''' nothing.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnDelete.Click, btnCancel.Click, btnNew.Click, btnUpdate.Click, btnExit.Click
        Try
            Dim btnButtonPressed As Button = CType(sender, Button)

            If btnButtonPressed.Name = btnNew.Name Then
                ReSetControls()
            ElseIf btnButtonPressed.Name = btnSave.Name Then
                Save()
            ElseIf btnButtonPressed.Name = btnUpdate.Name Then
                Update()
            ElseIf btnButtonPressed.Name = btnDelete.Name Then
                Delete()
            ElseIf btnButtonPressed.Name = btnCancel.Name Then
            ElseIf btnButtonPressed.Name = btnExit.Name Then
                Close()
            End If


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            mobjModel = Nothing

        End Try
    End Sub

    ''' <summary>
    ''' Keeps the selection on row 0, the row shown in the text boxes. Selecting another row, for
    ''' example row 2, sets Row to 0. That raises this event again, and the second pass fills the
    ''' boxes from row 0. An empty grid just zeroes the boxes.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If grdAllRecords.RowCount = 0 Then
                ReSetControls()
                Exit Sub
            End If

            ' Stepping up one row from the total row raises the event again, and that call then
            ' pulls the selection back to row 0 if it is not already there.
            If grdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                grdAllRecords.Row = grdAllRecords.Row - 1
                Exit Sub
            End If
            If grdAllRecords.Row = 0 Then
                txtSystemInventory.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridPhysicalAuditReversal.SystemQuantity).ToString), " ", grdAllRecords.GetValue(EnumGridPhysicalAuditReversal.SystemQuantity).ToString)
                txtPhysicalInventory.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridPhysicalAuditReversal.PhysicalQuantity).ToString), " ", grdAllRecords.GetValue(EnumGridPhysicalAuditReversal.PhysicalQuantity).ToString)
                txtDifference.Text = IIf(IsDBNull(grdAllRecords.GetValue(EnumGridPhysicalAuditReversal.Difference).ToString), " ", grdAllRecords.GetValue(EnumGridPhysicalAuditReversal.Difference).ToString)
            Else
                grdAllRecords.Row = 0
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try

    End Sub

#End Region

End Class
