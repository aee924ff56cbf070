' Shows, sends and marks as read messages passed between shops and a "-1" party, filtered by shop,
' date range and read status. Load reads the permitted controls, fills the shop list and resets
' the inputs. For shop users it also locks the list to their own shop and loads the grid at once.
' GetAllRecords and Save build a fresh ShopMessage from the form and the shared strShops value and
' pass it to the ShopMessages data class, while Update marks the current grid row read. Each
' successful write reloads the grid and returns the form to Add mode, and selecting a row shows
' its text and switches to Edit mode.
Imports Model
Imports DAL
Public Class frmShopMessages : Implements IGeneral
    ''' <summary>
    ''' Names of the controls this user may use on the form, loaded by GetFormSecurityControls in
    ''' Load. ApplySecurity enables a guarded button only when its name is a key here, so this must
    ''' be filled before ApplySecurity first runs.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection
    ''' <summary>
    ''' Rebuilt for every query, save or update and set back to Nothing afterwards, so no state
    ''' carries over between operations.
    ''' </summary>
    Dim mobjModel As ShopMessage 'object of business class
    ''' <summary>
    ''' Shop ID text shared by GetAllRecords and Save. Shop users get their own shop ID, and other
    ''' users get the IDs the shop list reports on its selection change.
    ''' </summary>
    Dim strShops As String
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub

    ''' <summary>
    ''' Column positions in uigrdMessages. Only Message_ID, Message_Conent and Message_Status are
    ''' read, to get the row's key, text and read state.
    ''' </summary>
    Private Enum EnumGrid
        Message_ID = 0
        Message_From_ID = 1
        Message_To_ID = 2
        Message_Date = 3
        Message_Conent = 4
        Message_From = 5
        Message_To = 6
        Message_Status = 7

    End Enum

    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        'This Sub is used for Security Issues
        Try
            ' Modes are matched by their names. Browse passes Edit to SetNavigationButtons, which
            ' disables all four navigation buttons just as Edit does.
            If Mode.ToString = Utility.EnumDataMode.Browse.ToString Then 'browse mode             
                Me.btnNew.Enabled = False
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False
                Me.SetNavigationButtons(Utility.EnumDataMode.Edit)
                Me.uigrdMessages.Enabled = True
            ElseIf Mode.ToString = Utility.EnumDataMode.Add.ToString Then ' add mode            
                Me.btnNew.Enabled = False
                ' Save can be clicked in Add mode only if the security list names it. New, Update
                ' and Delete stay off while a message is being written.
                If Me.mobjControlList("btnSave") Is Nothing Then Me.btnSave.Enabled = False Else Me.btnSave.Enabled = True
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = True
                Me.SetNavigationButtons(Mode)
                Me.uigrdMessages.Enabled = False
            ElseIf Mode.ToString = Utility.EnumDataMode.Edit.ToString Then
                Me.btnNew.Enabled = True
                Me.btnSave.Enabled = False
                If Me.mobjControlList("btnUpdate") Is Nothing Then Me.btnUpdate.Enabled = False Else Me.btnUpdate.Enabled = True
                If Me.mobjControlList("btnDelete") Is Nothing Then Me.btnDelete.Enabled = False Else Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False

                Me.SetNavigationButtons(Mode)
                Me.uigrdMessages.Enabled = True
                Me.uigrdMessages.Focus()
            ElseIf Mode.ToString = Utility.EnumDataMode.Find.ToString Then
                Me.btnNew.Enabled = True
                Me.btnSave.Enabled = False : Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False
                ' SetNavigationButtons has no Find branch, so the navigation buttons keep whatever
                ' state the last mode left.
                Me.SetNavigationButtons(Mode)
                Me.uigrdMessages.Enabled = True
                Me.uigrdMessages.Focus()

            End If

            ' Export and print are only ever switched off here, whatever the mode, when the user's
            ' control list lacks them.
            If mobjControlList("btnExport") Is Nothing Then Me.UiCtrlGridBar2.btnExport.Enabled = False
            If mobjControlList("btnPrint") Is Nothing Then Me.UiCtrlGridBar2.btnPrint.Enabled = False

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        'In this Sub fills all combos in the form
        lstShopInfo.ListItem.DataSource = Nothing
        ' The data source is cleared first so that the display and value members can be set before
        ' the new table binds. "Shop" and "Shop ID" must match column names in the table GetShops
        ' returns.
        lstShopInfo.ListItem.DisplayMember = "Shop"
        lstShopInfo.ListItem.ValueMember = "Shop ID"
        lstShopInfo.ListItem.DataSource = New DAL.AtsInventorySnapshotDal().GetShops(gObjUserInfo)
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        'This function is used to fill the model
    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        ' Only the message text is checked. Whitespace-only input counts as empty, so the user is
        ' warned and focus goes to the text box.
        If txtMessage.Text.Trim = "" Then
            ShowValidationMessage(GetMessageString("gMsgMessageValidation"))
            txtMessage.Focus()
            Return False
        End If
        Return True
    End Function
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

        'In this Sub set all controls on form go to blank except ComboBoxes
        Try
            txtMessage.Text = String.Empty
            ' The default range is the seven days up to the server's clock rather than the local
            ' one. For example, a server time of the 10th at 14:00 gives From = the 3rd at 14:00
            ' and To = the 10th at 14:00.
            Me.dtpFromDate.Value = DateAdd(DateInterval.Day, -7, CBOCollectionDAL.GetServerDateTime())
            Me.dtpToDate.Value = CBOCollectionDAL.GetServerDateTime()
            ' Shop users are kept on their own shop, and other users keep their current list
            ' selection.
            If gObjUserInfo.GroupInfo.GroupType = Utility.EnumGroupType.Shop Then Me.lstShopInfo.ListItem.SelectedValue = gObjUserInfo.ShopInfo.ShopID
            Me.optUnRead.Checked = True
            txtMessage.Focus()
            ' A reset always leaves the form ready for a new message, in Add mode.
            Me.ApplySecurity(Utility.EnumDataMode.Add)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Dim mobjDAL As ShopMessages
        Dim mdtMasterRecord As DataTable
        Try

            mobjModel = New ShopMessage
            With mobjModel
                ' Shop users always query their own shop. Other users must have picked a shop in
                ' the list, or they are warned and the method returns before querying, leaving the
                ' grid unchanged.
                If gObjUserInfo.GroupInfo.GroupType = Utility.EnumGroupType.Shop Then
                    strShops = gObjUserInfo.ShopInfo.ShopID
                Else
                    If Me.lstShopInfo.SelectedItems.Length <= 0 Then
                        ShowValidationMessage(GetMessageString("gMsgShopSelectionValidation"))
                        Me.lstShopInfo.Focus()
                        Exit Sub
                    End If
                End If
                .ShopIDs = strShops
                .FromDate = Me.dtpFromDate.Value
                .ToDate = Me.dtpToDate.Value
                ' Read and UnRead filter on status, and any other option state asks for all
                ' messages.
                If Me.optRead.Checked Then
                    .MessageStatus = Utility.EnumShopMessageStatus.Read
                ElseIf Me.optUnRead.Checked Then
                    .MessageStatus = Utility.EnumShopMessageStatus.UnRead
                Else
                    .MessageStatus = Utility.EnumShopMessageStatus.All
                End If
            End With

            mobjDAL = New DAL.ShopMessages
            mdtMasterRecord = mobjDAL.GetRecords(mobjModel)
            Me.uigrdMessages.DataSource = mdtMasterRecord


        Catch ex As Exception
            Throw ex
        Finally

            ' This also runs on the early exit for a missing shop selection.
            mobjModel = Nothing

        End Try

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Dim ReturnValue As Boolean
        Dim ClickedButton As DialogResult = Windows.Forms.DialogResult.Yes

        Dim mobjDAL As ShopMessages
        Try
            ' When confirmations are turned off, ClickedButton keeps its default of Yes and the
            ' save goes ahead without asking.
            If gblnShowSaveConfirmationMessages Then
                ClickedButton = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
            End If

            If ClickedButton = Windows.Forms.DialogResult.Yes Then
                mobjModel = New ShopMessage
                With mobjModel
                    If gObjUserInfo.GroupInfo.GroupType = Utility.EnumGroupType.Shop Then
                        strShops = gObjUserInfo.ShopInfo.ShopID
                    End If
                    .ShopIDs = strShops
                    .MessageDate = CBOCollectionDAL.GetServerDateTime()
                    ' The direction depends on the sender's group. A shop user whose shop ID is
                    ' "12" sends From "12" To "-1", while any other user sends From "-1" To the
                    ' selected shop IDs.
                    .MessageFrom = IIf(gObjUserInfo.GroupInfo.GroupType = Utility.EnumGroupType.Shop, strShops, "-1")
                    .MessageTo = IIf(gObjUserInfo.GroupInfo.GroupType = Utility.EnumGroupType.Shop, "-1", strShops)
                    ' Each single quote in the trimmed text is doubled, so "it's" is stored as
                    ' "it''s".
                    .MessageContext = Replace(txtMessage.Text.Trim, "'", "''")
                    ' New messages always start unread.
                    .MessageStatus = Utility.EnumShopMessageStatus.UnRead
                End With
                mobjDAL = New DAL.ShopMessages
                ReturnValue = mobjDAL.AddRcords(mobjModel)
                If ReturnValue Then
                    ShowInformationMessage(GetMessageString("gMsgShopMsgSaveConfirm"))
                    ' The reload runs before the reset so the form ends blank in Add mode,
                    ' whatever the reload puts in the text box or the mode.
                    Me.GetAllRecords()
                    Me.ReSetControls()
                End If
            End If
        Catch exc As Exception
            ' Errors are shown rather than rethrown, so a failure returns False and the grid is
            ' not reloaded.
            ShowErrorMessage(exc.Message)
        End Try
        Return ReturnValue
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        'In this Sub set images on the nevigation and utility Buttons
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        'This Sub set the configuration base setting according the user type
    End Sub

    ''' <summary>
    ''' Add and Edit both disable First, Previous, Next and Last, and any other mode leaves them as
    ''' they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = Utility.EnumDataMode.Add Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            ElseIf Mode = Utility.EnumDataMode.Edit Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Dim ReturnValue As Boolean

        Dim ClickedButton As DialogResult = Windows.Forms.DialogResult.Yes
        Dim mobjDAL As ShopMessages
        Try
            If gblnShowSaveConfirmationMessages Then
                ClickedButton = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
            End If
            If ClickedButton = Windows.Forms.DialogResult.Yes Then
                mobjModel = New ShopMessage
                With mobjModel
                    ' The key comes from the text of the current grid row's ID cell. Without a
                    ' current row, GetRow is Nothing, and the resulting error is caught below and
                    ' shown as a message.
                    .MessageID = uigrdMessages.GetRow.Cells(EnumGrid.Message_ID).Text
                    ' Update only ever marks a message read, and it never changes its text or
                    ' addresses.
                    .MessageStatus = Utility.EnumShopMessageStatus.Read
                End With
                mobjDAL = New DAL.ShopMessages
                ReturnValue = mobjDAL.UpdateRcords(mobjModel)
                If ReturnValue Then
                    ShowInformationMessage(GetMessageString("gMsgShopMsgUpdateConfirm"))
                    GetAllRecords()
                    ReSetControls()
                End If
            End If
        Catch exc As Exception
            ShowErrorMessage(exc.Message)
        End Try
        Return ReturnValue
    End Function

    Private Sub frmShopMessages_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub frmDefArea_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl shortcuts fire only buttons that are currently enabled, so security and mode
            ' rules apply to the keyboard as well.
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then btnSave.PerformClick()
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then btnUpdate.PerformClick()
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then btnDelete.PerformClick()
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then btnNew.PerformClick()
            ElseIf e.Control And e.KeyCode = Keys.E Then
                ' Ctrl+E acts as Cancel: it reloads the selected row's text and returns to Edit
                ' mode.
                If btnCancel.Enabled = True Then uigrdMessages_SelectionChanged(Nothing, Nothing)
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then btnExit.PerformClick()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopMessages_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Only one shop can be picked at a time.
            lstShopInfo.ListItem.SelectionMode = SelectionMode.One
            ' The control list is loaded before ReSetControls, because that method calls
            ' ApplySecurity, which reads the list.
            Me.mobjControlList = GetFormSecurityControls(Me.Name)
            Me.FillCombos()

            ' strShops is set before the reset so that a shop user's shop ID is in place for the
            ' first query.
            If gObjUserInfo.GroupInfo.GroupType = Utility.EnumGroupType.Shop Then
                strShops = gObjUserInfo.ShopInfo.ShopID
                lstShopInfo.Enabled = False
            End If
            ReSetControls()
            ApplySecurity(Utility.EnumDataMode.Add)
            ' Shop users never see the list and get their messages straight away. Other users
            ' start with nothing selected and no grid data until they pick a shop and generate the
            ' report.
            If gObjUserInfo.GroupInfo.GroupType = Utility.EnumGroupType.Shop Then
                lstShopInfo.ListItem.SelectedValue = gObjUserInfo.ShopInfo.ShopID
                lstShopInfo.Visible = False
                GetAllRecords()
            Else
                lstShopInfo.DeSelect()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As Zenbevel.IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        ' This is the only place strShops is set for users who are not shop users.
        strShops = e.IDs
    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        GetAllRecords()
    End Sub

    Private Sub uigrdMessages_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles uigrdMessages.DoubleClick
        ' Double-clicking a row marks it read, but only if a row exists and its status cell does
        ' not show exactly "Read".
        If uigrdMessages.GetRow Is Nothing Then
            Exit Sub
        End If
        If uigrdMessages.GetRow.Cells(EnumGrid.Message_Status).Text = "Read" Then
            Exit Sub
        End If
        Update()
    End Sub

    Private Sub uigrdMessages_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uigrdMessages.SelectionChanged
        ' The handler ignores its arguments, so Cancel and Ctrl+E call it with Nothing to
        ' redisplay the current row. An empty grid clears the text and resets the counter.
        If uigrdMessages.RowCount > 0 Then
            txtMessage.Text = uigrdMessages.GetRow.Cells(EnumGrid.Message_Conent).Text
            ' The counter shows the text length against 1500, for example "Chars : 42 / 1500".
            lblWordCounter.Text = "Chars : " & Len(txtMessage.Text) & " / 1500"
        Else
            txtMessage.Text = String.Empty
            lblWordCounter.Text = "Chars : 0 / 1500"
        End If
        ' Viewing a row always switches to Edit mode, which turns off Save until New is used.
        ApplySecurity(Utility.EnumDataMode.Edit)
    End Sub

    Private Sub txtMessage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMessage.KeyPress
        ' Text is read during KeyPress, before the pressed key changes it, so the count shows the
        ' text as it was before this keystroke.
        lblWordCounter.Text = "Chars : " & Len(txtMessage.Text) & " / 1500"
    End Sub

    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Try
            ' This local btnCancel is the clicked navigation button, not the form's Cancel button;
            ' the four buttons are told apart by name.
            Dim btnCancel As Button = CType(sender, Button)

            If btnCancel.Name = btnFirst.Name Then
                uigrdMessages.Row = 0

            ElseIf btnCancel.Name = btnPrevious.Name Then
                If uigrdMessages.Row > 0 Then
                    uigrdMessages.Row = uigrdMessages.Row - 1
                End If
            ElseIf btnCancel.Name = btnNext.Name Then
                If uigrdMessages.Row >= 0 Then
                    uigrdMessages.Row = uigrdMessages.Row + 1
                End If

            ElseIf btnCancel.Name = btnLast.Name Then
                ' For example, with 5 rows this goes to row 4.
                uigrdMessages.Row = uigrdMessages.RowCount - 1
            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub frmShopMessages_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub uigrdMessages_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles uigrdMessages.FormattingRow

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnUpdate.Click, btnNew.Click, btnExit.Click, btnDelete.Click, btnCancel.Click
        Try

            Dim b As Button = CType(sender, Button)

            If b.Name = btnNew.Name Then
                ReSetControls()
            ElseIf b.Name = btnSave.Name Then
                ' Shop users pass this check because Load and ReSetControls select their own shop
                ' in the hidden list.
                If Me.lstShopInfo.SelectedItems.Length <= 0 Then
                    ShowValidationMessage(" Please Select Any Shop First ")
                    Me.lstShopInfo.Focus()
                    Exit Sub
                End If
                If txtMessage.Text.Trim = "" Then
                    ShowValidationMessage(" Please Enter Message ")
                    txtMessage.Focus()
                    Exit Sub
                End If
                Save()

            ElseIf b.Name = btnUpdate.Name Then
                Update()
            ElseIf b.Name = btnDelete.Name Then
                Delete()
            ElseIf b.Name = btnCancel.Name Then
                uigrdMessages_SelectionChanged(Nothing, Nothing)
            ElseIf b.Name = btnExit.Name Then
                Me.Close()
            End If

            ' Leaving here still runs the Finally block, which clears mobjModel after every button
            ' action.
            Exit Sub
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            mobjModel = Nothing
        End Try
    End Sub
End Class
