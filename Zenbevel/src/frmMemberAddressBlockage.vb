''' <summary>
''' A Windows form for finding customer-club members and switching their mailing status between
''' blocked and unblocked in bulk. A search button builds a Model.Customer filter from the form's
''' inputs. GetAllRecords passes that filter to CustomerDAL and binds the returned table to
''' grdAllRecords, where only the MailingStatus checkbox column can be edited. Update then collects
''' the modified rows through BlockUnBlockMembers and sends them to
''' CustomerDAL.Update_MailingStatus. On load, the form reads its permitted controls into
''' mobjControlList before anything else. ApplySecurity and the update check consult that list to
''' decide which buttons to enable.
''' </summary>
Public Class frmMemberAddressBlockage
    Implements IGeneral
#Region "Variables"

    ''' <summary>
    ''' Holds the control names this form is permitted to use, as returned by
    ''' GetFormSecurityControls. A button counts as permitted when its name is present as a key (the
    ''' lookup is not Nothing), so it must be loaded before ApplySecurity runs.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection
    ''' <summary>
    ''' Rebuilt on each search as the filter model and on each update as the activity-log carrier.
    ''' btnSave_Click clears it in its Finally block after every button action.
    ''' </summary>
    Private mobjModel As Model.Customer
    ''' <summary>
    ''' Reset to 0 by ReSetControls.
    ''' </summary>
    Private intPKID As Int32
#End Region

#Region "Enumeration"
    ''' <summary>
    ''' Ordinals index grid columns and DataTable row cells by position. The member order must
    ''' therefore match the column order of the table returned by GetAllFor_MemberAddressBlock. For
    ''' example, MemberId is column 0 and MailingStatus is column 2.
    ''' </summary>
    Private Enum EnumGridMemberBlock
        MemberId
        ShopId
        MailingStatus
        MemberNo
        MemberName
        SpouseName
        PhoneRes
        PhoneOff
        PhoneMobile
        Area
        City
        Address
    End Enum
#End Region

#Region "Methods"

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    ''' <summary>
    ''' Must run after the grid's columns exist, which is why GetAllRecords calls it right after
    ''' RetrieveStructure. The key columns MemberId and ShopId are hidden but stay in the bound
    ''' table, because BlockUnBlockMembers reads them from the changed rows.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try

            grdAllRecords.RootTable.Columns(EnumGridMemberBlock.MemberNo).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridMemberBlock.MemberId).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridMemberBlock.ShopId).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridMemberBlock.MailingStatus).Width = 65
            grdAllRecords.RootTable.Columns(EnumGridMemberBlock.MemberNo).Width = 100
            grdAllRecords.RootTable.Columns(EnumGridMemberBlock.MemberName).Width = 150
            grdAllRecords.RootTable.Columns(EnumGridMemberBlock.SpouseName).Width = 150
            grdAllRecords.RootTable.Columns(EnumGridMemberBlock.PhoneRes).Width = 90
            grdAllRecords.RootTable.Columns(EnumGridMemberBlock.PhoneOff).Width = 90
            grdAllRecords.RootTable.Columns(EnumGridMemberBlock.PhoneMobile).Width = 90
            grdAllRecords.RootTable.Columns(EnumGridMemberBlock.Area).Width = 80
            grdAllRecords.RootTable.Columns(EnumGridMemberBlock.City).Width = 80
            grdAllRecords.RootTable.Columns(EnumGridMemberBlock.Address).Width = 250


            ' Editing is switched on for the grid as a whole and then turned off column by column.
            ' This leaves the MailingStatus checkbox as the only editable visible cell, so it is
            ' the only user change that GetChanges can pick up.
            grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
            grdAllRecords.RootTable.Columns(EnumGridMemberBlock.MailingStatus).EditType = Janus.Windows.GridEX.EditType.CheckBox
            grdAllRecords.RootTable.Columns(EnumGridMemberBlock.MemberNo).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridMemberBlock.MemberName).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridMemberBlock.SpouseName).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridMemberBlock.PhoneRes).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridMemberBlock.PhoneOff).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridMemberBlock.PhoneMobile).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridMemberBlock.Area).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridMemberBlock.City).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridMemberBlock.Address).EditType = Janus.Windows.GridEX.EditType.NoEdit

            ApplyGridCaptions(Me.Name, "grdAllRecords", Me.grdAllRecords)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Compares modes by their enum names. Each branch sets the five action buttons and the
    ''' navigation buttons. After the branches, the export and print buttons are disabled when their
    ''' names are absent from mobjControlList; nothing in this method turns them back on.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' Edit mode disables every action button but gives the navigation buttons their View
            ' setting.
            If Mode.ToString = Utility.EnumDataMode.Edit.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Utility.EnumDataMode.View)
                Me.grdAllRecords.Enabled = True

            ElseIf Mode.ToString = Utility.EnumDataMode.Browse.ToString Then
                btnNew.Enabled = False
                btnUpdate.Enabled = False
                btnSave.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Utility.EnumDataMode.Browse)

            ElseIf Mode.ToString = Utility.EnumDataMode.View.ToString Then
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
                Me.grdAllRecords.Enabled = True
                grdAllRecords.Focus()

            ElseIf Mode.ToString = Utility.EnumDataMode.No.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                Me.grdAllRecords.Enabled = True
                grdAllRecords.Focus()
            End If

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

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Condition "1" is a single-member search and "2" is a text search; the click handlers pass
    ''' the integers 1 and 2, which become these strings. When Condition is not "1",
    ''' intMailingStatus keeps its default of 0. The model is filled from the inputs, sent to the
    ''' data layer, and the result is bound and formatted. Update is then enabled only when rows
    ''' came back and the user holds the btnUpdate permission.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            Dim intMailingStatus As Int32
            ' optBlocked maps to 0, optUnBlocked to 1, and any other choice (such as optDontCare)
            ' to -1.
            If Condition = "1" Then
                If optBlocked.Checked Then
                    intMailingStatus = 0
                ElseIf optUnBlocked.Checked Then
                    intMailingStatus = 1
                Else
                    intMailingStatus = -1
                End If

            End If

            mobjModel = New Model.Customer
            With mobjModel
                .Shop.ShopID = UiCtrlCustomerCode.SelectedCustomerShopID
                .MemberID = UiCtrlCustomerCode.CustomerID
                ' The member number is characters 5 to 10 of the customer code, read by Val. For
                ' example, "AB12003456" gives Mid "003456" and then 3456. Val stops at the first
                ' non-numeric character, and an empty code yields 0.
                .MemberNo = IIf(UiCtrlCustomerCode.Text = String.Empty, 0, Val(Mid(UiCtrlCustomerCode.Text, 5, 6)))
                ' Condition is a string compared with the integer 1, so "1" yields True and "2"
                ' yields False.
                .SingleSearch = IIf(Condition = 1, True, False)
                .MailingStatus = intMailingStatus
                ' The single text box feeds only the field whose option is selected; the other
                ' text fields are set to empty strings. Single quotes are stripped first by
                ' funFilterReserveText.
                If optName.Checked Then
                    .MemberName = funFilterReserveText(txtMultipleInput.Text.Trim)
                Else
                    .MemberName = String.Empty
                End If
                If optAddress.Checked Then
                    .CustAddress = funFilterReserveText(txtMultipleInput.Text.Trim)
                Else
                    .CustAddress = String.Empty
                End If

                If optPhoneOff.Checked Then
                    .PhoneOff = funFilterReserveText(txtMultipleInput.Text.Trim)
                Else
                    .PhoneOff = String.Empty
                End If
                If optPhoneRes.Checked Then
                    .PhoneRes = funFilterReserveText(txtMultipleInput.Text.Trim)
                Else
                    .PhoneRes = String.Empty
                End If

                If optExactVal.Checked Then
                    .ExactValue = True
                Else
                    .ExactValue = False
                End If
            End With

            ' RetrieveStructure rebuilds the grid columns from the new table, so ApplyGridSettings
            ' must come after it or the widths and edit types would be lost.
            Dim DT As DataTable = New DAL.CustomerDAL().GetAllFor_MemberAddressBlock(mobjModel)
            grdAllRecords.DataSource = DT
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
            AddEmployeeTypeListToHashTable()

            If grdAllRecords.RecordCount > 0 Then
                If mobjControlList("btnUpdate") Is Nothing Then
                    btnUpdate.Enabled = False
                Else
                    btnUpdate.Enabled = True
                End If
            Else
                btnUpdate.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Clears the inputs and restores the default options: status "don't care", exact match, search
    ''' by name. It then puts the form in Browse mode, which leaves Update and navigation disabled
    ''' until a search returns rows.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            intPKID = 0
            Me.UiCtrlCustomerCode.Text = String.Empty
            Me.txtMultipleInput.Text = String.Empty

            Me.optDontCare.Checked = True
            Me.optExactVal.Checked = True
            Me.optName.Checked = True
            Me.UiCtrlCustomerCode.Focus()

            ApplySecurity(Utility.EnumDataMode.Browse)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Only Browse and View change the navigation buttons; any other mode leaves them as they were.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = Utility.EnumDataMode.Browse Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = Utility.EnumDataMode.View Then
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
    ''' GetChanges(Modified) returns Nothing when no row was edited. The method then throws the
    ''' no-change message, which is not one of the two duplicate messages, so it is rethrown for the
    ''' caller to display. When BlockUnBlockMembers returns False, the function ends without a
    ''' Return and yields False.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            Dim DT As New DataTable

            DT = CType(grdAllRecords.DataSource, DataTable).GetChanges(DataRowState.Modified)
            If DT Is Nothing Then
                Throw New Exception(GetMessageString("gMsgNoChangeInGridValidation"))
            Else
                If BlockUnBlockMembers() Then
                    ShowInformationMessage(GetMessageString("gMsgMemberBlockUnblockComp"))
                    Return True
                End If
            End If
        Catch ex As Exception
            ' The duplicate-name and duplicate-code messages are shown here instead of being
            ' rethrown; any other error goes up to the caller.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
            Else
                Throw ex
            End If
        End Try
    End Function

#End Region

#Region "User Defined Functions"

    ''' <summary>
    ''' Encodes each modified row as "MemberId&amp;ShopId&amp;MailingStatus". For example, member 15
    ''' in shop 2 gives "15&amp;2&amp;" followed by the status cell's text. The list goes to
    ''' Update_MailingStatus together with an activity log for the current user and this screen
    ''' title, with ShopID -1. It returns True only when the data layer reports success.
    ''' </summary>
    Private Function BlockUnBlockMembers() As Boolean
        Try
            Dim objDataTable As DataTable
            objDataTable = New DataTable
            ' Update has already checked that this is not Nothing before calling here.
            objDataTable = CType(grdAllRecords.DataSource, DataTable).GetChanges(DataRowState.Modified)
            Dim intRowCnt As Integer = objDataTable.Rows.Count

            Dim objArrayList As ArrayList
            objArrayList = New ArrayList

            For K As Integer = 0 To intRowCnt - 1
                objArrayList.Add(objDataTable.Rows(K)(EnumGridMemberBlock.MemberId).ToString + "&" + objDataTable.Rows(K)(EnumGridMemberBlock.ShopId).ToString + "&" + objDataTable.Rows(K)(EnumGridMemberBlock.MailingStatus).ToString)
            Next
            mobjModel = New Model.Customer
            With mobjModel
                .ActivityLog.ShopID = -1
                .ActivityLog.ScreenTitle = Me.Text
                .ActivityLog.LogGroup = "Customer Club"
                .ActivityLog.UserID = gObjUserInfo.UserID

            End With

            If New DAL.CustomerDAL().Update_MailingStatus(objArrayList, mobjModel) Then
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Removes every single quote from the search text (count -1 means all occurrences), so
    ''' "O'Brien" becomes "OBrien".
    ''' </summary>
    Private Function funFilterReserveText(ByVal Txt As String) As String
        Try
            Return Replace(Txt, "'", "", 1, -1, CompareMethod.Text)
        Catch ex As Exception
            Throw ex
        End Try
    End Function


#End Region

#Region "Form Events"

    Private Sub frmEmployeeType_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' The security list is loaded before ReSetControls because ApplySecurity reads
    ''' mobjControlList. Any failure during load is shown as a message instead of propagating.
    ''' </summary>
    Private Sub frmEmployeeType_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            ReSetControls()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Removing the handler before adding it keeps exactly one subscription no matter how many
    ''' times the form is activated.
    ''' </summary>
    Private Sub frmEmployeeType_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        RemoveHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
    End Sub

#End Region

#Region "Control Events"

    ''' <summary>
    ''' One handler serves all six action buttons and dispatches by comparing the sender's Name.
    ''' Errors from Save, Update or Delete are shown to the user here.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnNew.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Try
            Dim o As Button = CType(sender, Button)
            If o.Name = btnNew.Name Then
                ReSetControls()
            ElseIf o.Name = btnSave.Name Then
                Save()
            ElseIf o.Name = btnUpdate.Name Then
                Update()
            ElseIf o.Name = btnDelete.Name Then
                Delete()
            ElseIf o.Name = btnCancel.Name Then
                Call grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf o.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            mobjModel = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Moves the grid's current row. Previous stops at row 0, and Last uses RowCount - 1.
    ''' Exceptions are caught and discarded without a message.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnNext.Click, btnPrevious.Click, btnLast.Click
        Try
            Dim objButton As Button = CType(sender, Button)
            If objButton.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf objButton.Name = btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            ElseIf objButton.Name = btnNext.Name Then
                If grdAllRecords.Row >= 0 Then
                    grdAllRecords.Row = grdAllRecords.Row + 1
                End If
            ElseIf objButton.Name = btnLast.Name Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Ctrl+S, U, D, N, E and X mirror the action buttons and run only when the matching button is
    ''' enabled, so the security and mode rules apply to shortcuts too.
    ''' </summary>
    Private Sub frmDefEmployeeType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And (e.KeyCode = Keys.S) Then
                If btnSave.Enabled = True Then
                    Save()
                End If
            ElseIf e.Control And (e.KeyCode = Keys.U) Then
                If btnUpdate.Enabled = True Then
                    Update()
                End If
            ElseIf e.Control And (e.KeyCode = Keys.D) Then
                If btnDelete.Enabled = True Then
                    Delete()
                End If
            ElseIf e.Control And (e.KeyCode = Keys.N) Then
                If btnNew.Enabled = True Then
                    ReSetControls()
                End If
            ElseIf e.Control And (e.KeyCode = Keys.E) Then
                If btnCancel.Enabled = True Then
                    Call grdAllRecords_SelectionChanged(Nothing, Nothing)
                End If
            ElseIf e.Control And (e.KeyCode = Keys.X) Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the grid before validating, so old results disappear even when the search is refused.
    ''' A single search needs either a customer code or a status choice other than "don't care".
    ''' </summary>
    Private Sub btnSingleSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSingleSearch.Click
        Dim intCondition As Int32 = 1
        Try
            grdAllRecords.DataSource = Nothing
            If Me.UiCtrlCustomerCode.Text = String.Empty AndAlso optDontCare.Checked Then
                ShowErrorMessage(GetMessageString("gMsgNoMemberProvidedForSearch"))
                Me.UiCtrlCustomerCode.Focus()
            Else

                Call GetAllRecords(intCondition)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Text search (Condition 2) requires something in the multiple-input box. The grid is cleared
    ''' first, as in the single search.
    ''' </summary>
    Private Sub btnMultipleSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMultipleSearch.Click
        Dim intCondition As Int32 = 2
        Try
            grdAllRecords.DataSource = Nothing
            If txtMultipleInput.Text = String.Empty Then
                ShowErrorMessage(GetMessageString("gMsgNoParametersToSearch"))
                txtMultipleInput.Focus()
            Else
                Call GetAllRecords(intCondition)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

End Class
