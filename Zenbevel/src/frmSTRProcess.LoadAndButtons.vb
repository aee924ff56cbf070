' Drives the STR processing screen: it loads the grid of STRs, shows the current row's master,
' dispatch and receive details, enables actions by user group, and reacts to navigation, update
' and filter clicks. Load sets flags and controls in order: the security control list, product
' code masks, settings for the logged-in user (which fix blnIsHOAccount and the status filter),
' the grid, the detail fields, the combos and the security mode. blnIsFormLoading is shared state:
' it is set while settings and the grid are being filled, and FillOjects does nothing while it is
' set. Group types 1 and 2 count as head office in FillOjects, FormSettingByLoggedUser and
' FillStatusList.
Imports System.Collections.Specialized
Imports Utility.ModUtlGlobalFunctions
Imports Utility.ModuleFunctions
Imports DAL
Imports Utility.ModUtlGlobalEnum
Imports Utility.Utility
Imports System.Math

Partial Public Class frmSTRProcess
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Implements IReportsInterface


    'To Fill the Values
    Private Sub FillOjects()

        ' While blnIsFormLoading is True this returns without reading the grid; Load sets the flag
        ' around FillSTRGrid(0) and fills the details itself once the flag is cleared.
        If blnIsFormLoading = True Then
            Exit Sub
        End If
        Try

            With grdAllRecords
                ' Cells are read by fixed column index from the current row, so these indexes must
                ' match the column order of the grid's data source. Cell 21 is the STR status,
                ' which is also tested below and in AllowProcee, and cell 27 feeds both delivery
                ' mode labels.
                lblMasterSTRNo.Text = .GetRow.Cells(1).Value.ToString
                lblSTRNumber.Text = .GetRow.Cells(2).Value.ToString
                lblSTRStatusShow.Text = .GetRow.Cells(21).Value.ToString
                lblIssBy.Text = .GetRow.Cells(24).Value.ToString
                lblDipatchShop.Text = .GetRow.Cells(13).Value.ToString
                lblReceiveShop.Text = .GetRow.Cells(18).Value.ToString
                dtpIssueDate.Text = .GetRow.Cells(10).Value
                txtComments.Text = .GetRow.Cells(26).Value.ToString
                lblDeliveryModeInput.Text = .GetRow.Cells(27).Value.ToString

                lblReceivedBy.Text = .GetRow.Cells(20).Value.ToString
                lblRecStatusShow.Text = .GetRow.Cells(19).Value.ToString
                ' The date pickers are assigned only when the cell text is not empty, so a row
                ' with no receive date leaves the picker showing whatever value it had before.
                If .GetRow.Cells(16).Value.ToString <> "" Then
                    dtpReceiveDate.Value = .GetRow.Cells(16).Value
                End If

                lblDispatchStatus.Text = .GetRow.Cells(14).Value.ToString
                lblDispatchPerson.Text = .GetRow.Cells(15).Value.ToString
                lblDispatchDeliveryMode.Text = .GetRow.Cells(27).Value.ToString
                txtDispatchRefNo.Text = .GetRow.Cells(25).Value.ToString
                If .GetRow.Cells(11).Value.ToString <> "" Then
                    dtpDispatchDateShow.Value = .GetRow.Cells(11).Value
                End If

                ' For head office groups, a Close STR enables Comments and Update Dates only when
                ' that button is in mobjControlList (the security list read in Load), and always
                ' disables Cancel STR; any other status reverses this. Every other group gets all
                ' three disabled.
                If gObjUserInfo.GroupInfo.GroupType = 2 Or gObjUserInfo.GroupInfo.GroupType = 1 Then
                    If .GetRow.Cells(21).Value.ToString = "Close" Then
                        If Not (mobjControlList("btnComments") Is Nothing) Then
                            btnComments.Enabled = True
                        End If

                        If Not (mobjControlList("btnUpdateDates") Is Nothing) Then
                            btnUpdateDates.Enabled = True
                        End If
                        btnCancelSTR.Enabled = False

                    Else
                        btnComments.Enabled = False
                        btnUpdateDates.Enabled = False
                        If Not (mobjControlList("btnCancelSTR") Is Nothing) Then
                            btnCancelSTR.Enabled = True
                        End If
                    End If
                Else
                    btnComments.Enabled = False
                    btnUpdateDates.Enabled = False
                    btnCancelSTR.Enabled = False
                End If

            End With

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    'Is Session ALLOWED
    Private Sub IsSessionAllowed()
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Starts at True and becomes False on the first rule that matches, checked in order; cell 21
    ''' is the STR status and cell 14 the dispatch status. Example: a non-head-office user on the
    ''' Receive filter with status filter "Awaited", on a row with status "Open" and dispatch status
    ''' "Awaited", misses the first four rules and is stopped by the fifth with
    ''' gMsgSTRNotDispConfirm.
    ''' </summary>
    Private Function AllowProcee() As Boolean
        Try
            With grdAllRecords

                AllowProcee = True
                If .GetValue(21).ToString = "Close" Then
                    AllowProcee = False
                    ShowErrorMessage(GetMessageString("gMsgSTRCloseConfirm"))
                ElseIf (.GetValue(21).ToString() = "Open" Or .GetValue(21).ToString = "Close") And blnIsHOAccount = True Then
                    AllowProcee = False
                ElseIf optDispatchFilter.Checked = True And ddlSTRStatusFilter.Text.Trim = "Dispatched" Then
                    AllowProcee = False
                    ShowErrorMessage(GetMessageString("gMsgSTRDispConfirm"))
                ElseIf OptReceiveFilter.Checked = True And ddlSTRStatusFilter.Text.Trim = "Received" Then
                    AllowProcee = False
                    ShowErrorMessage(GetMessageString("gMsgSTRRecvConfirm"))
                ElseIf (.GetValue(21).ToString() = "Open" Or .GetValue(21).ToString = "Adjustment") And OptReceiveFilter.Checked = True And .GetValue(14).ToString() <> "Dispatched" Then
                    AllowProcee = False
                    ShowErrorMessage(GetMessageString("gMsgSTRNotDispConfirm"))
                ElseIf blnIsHOAccount = True And ddlSTRStatusFilter.Text = "Inventory Update" Then
                    AllowProcee = False
                    ShowErrorMessage(GetMessageString("gMsgSTRSettedConfirm"))
                End If
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    'set the navigation when changes
    Private Sub SetNavigation()
        Try
            ' An empty grid is treated as New mode, and the grid itself is
            ' disabled.
            If Me.grdAllRecords.RecordCount > 0 Then
                Me.SetNavigationButtons(EnumDataMode.Selection, "")
                Me.grdAllRecords.Enabled = True
            Else
                Me.SetNavigationButtons(EnumDataMode.New, "")
                Me.grdAllRecords.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#Region "Setting the Session according to THEIR BRANCH_ID and SHOP_ID"

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

#End Region

    ''' <summary>
    ''' Any exception in these steps is shown as a message, and the remaining steps of the load are
    ''' skipped.
    ''' </summary>
    Private Sub frmSTRProcess_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            blnIsFormLoadMode = True
            blnDisallowDispatchQty = False
            ' The security control list is read first because FillOjects and the button handlers
            ' check mobjControlList.
            Me.mobjControlList = GetFormSecurityControls(Me.Name)

            Me.txtDispatchedProducts.txtProductCode.Mask = GetProductCodeMask(False)
            Me.txtReceiveProducts.txtProductCode.Mask = GetProductCodeMask(False)

            ' Convert.ToBoolean accepts only "True" or "False" text; any other value throws, and
            ' the load stops at the catch below.
            If Convert.ToBoolean(GetSystemConfigurationValue("IsCutomerOldBarcodeEnabled").ToString) Then
                btnSTRPrintSKU.Visible = True
            Else
                btnSTRPrintSKU.Visible = False
            End If

            Me.blnIsHOAccount = False
            FormSettingByLoggedUser()

            ApplyUserBasedSettings()

            ' The flag keeps FillOjects from running while the grid is filled; the linked STR list
            ' and details are filled afterwards only when rows exist.
            blnIsFormLoading = True
            FillSTRGrid(0)
            blnIsFormLoading = False

            If Me.grdAllRecords.RecordCount > 0 Then
                If Me.blnIsFormLoading <> True Then
                    FillLinkedSTRsListBox()
                    FillOjects()
                End If

            End If

            ' Navigation buttons depend on the grid's RowCount, while the detail fill above uses
            ' RecordCount.
            If Me.grdAllRecords.RowCount > 0 Then
                btnFirst.Enabled = True
                btnNext.Enabled = True
                btnPrevious.Enabled = True
                btnLast.Enabled = True
            Else
                btnFirst.Enabled = False
                btnNext.Enabled = False
                btnPrevious.Enabled = False
                btnLast.Enabled = False
            End If

            Me.blnIsComboLoading = True
            FillCombos("")
            Me.blnIsComboLoading = False

            ' The screen dispatches and receives STRs (Update, In Process); it makes none through Save.
            ApplySecurity(EnumDataMode.Edit, "")

            SettingNewSTRGrid()
            ' CheckedChanged fires only when the value changes, so the handler is also called
            ' directly to make sure it runs even when optRetail was already checked.
            optRetail.Checked = True
            optRetail_CheckedChanged(Nothing, Nothing)

            btnSearch.Focus()

            ' Users who are not cost users do not see the retail/cost frame or the values group.
            If gObjUserInfo.IsCostUser = False Then 'Bug Id 4409
                frmReportRetailCostFrame.Visible = False
                grpShowValues.Visible = False
            End If
            blnIsFormLoadMode = False

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

#Region "Buttons Save, Update, Delete, Cancel"

    'User defined Component Save, Update, Delete, Cancel
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    btnUpdate.Click, btnExit.Click, btnCancel.Click, btnSave.Click, btnDelete.Click, btnNew.Click, btnInProcess.Click
        ' One handler serves seven buttons, but only Update, In Process and Exit do anything; the
        ' others fall through. mobjModel is cleared in Finally after every click, even when an
        ' exception occurs.
        Try
            Dim btnCurrentButton As Button
            btnCurrentButton = CType(sender, Button)
            Select Case btnCurrentButton.Name
                Case btnUpdate.Name
                    Me.Update("")
                Case btnInProcess.Name
                    ' If the receive status reads "Awaited", In Process is written to the dispatch
                    ' status label; otherwise it is written to the receive status label. The label
                    ' is changed before Update("") is called.
                    If lblRecStatusShow.Text = "Awaited" Then
                        lblDispatchStatus.Text = "In Process"
                    Else
                        lblRecStatusShow.Text = "In Process"
                    End If
                    Me.Update("")
                Case btnExit.Name
                    Me.Close()
            End Select
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            mobjModel = Nothing
        End Try
    End Sub

#End Region

#Region "Navigation Buttons . First, Previous, Next, Last"

    'Handles the first , prev , next , last button Click Event
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast.Click, btnNext.Click, btnPrevious.Click, btnFirst.Click
        Try
            Dim btnCurrentButton As Button
            btnCurrentButton = CType(sender, Button)

            ' These buttons only move the grid's current row; the Select matches the sender by
            ' control name.
            With Me.grdAllRecords
                Select Case btnCurrentButton.Name
                    Case btnFirst.Name
                        .MoveFirst()
                    Case btnPrevious.Name
                        .MovePrevious()
                    Case btnNext.Name
                        .MoveNext()
                    Case btnLast.Name
                        .MoveLast()
                End Select
            End With
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Double-clicking the master STR number shows that master STR (its products, shop quantities
    ''' and delivery media) in frmMasterSTRViewDetail.
    ''' </summary>
    Private Sub lblMasterSTRNo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMasterSTRNo.DoubleClick
        Try
            ' Val returns 0 for blank or non-numeric text, so those values exit here; text with a
            ' leading number, such as "123abc", gives 123.
            If Val(lblMasterSTRNo.Text) <= 0 Then Exit Sub
            ' The whole master STR view is loaded and filtered in memory; when no row has this
            ' number, nothing opens.
            Dim drMaster() As DataRow = New DAL.STRMasterViewDAL().GetAll().Select("[Master STR #] = " & CInt(Val(lblMasterSTRNo.Text)))
            If drMaster.Length = 0 Then Exit Sub
            ' A Mode of "1" opens the view as "Many to One"; any other Mode opens it as "One to
            ' Many".
            Dim objfrmView As New frmMasterSTRViewDetail(CInt(Val(lblMasterSTRNo.Text)), IIf(drMaster(0)("Mode").ToString = "1", "Many to One", "One to Many"))
            ' If the MDI parent is open, the view is shown through its ShowForm; otherwise it
            ' opens as a modal dialog.
            For Each objForm As Form In Application.OpenForms
                If TypeOf objForm Is MDIParent1 Then
                    CType(objForm, MDIParent1).ShowForm(objfrmView, True)
                    Exit Sub
                End If
            Next
            objfrmView.ShowDialog()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub grdAllRecords_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdAllRecords.DoubleClick

        Try
            ' A double-click updates only when records exist and the current row is not the grid's
            ' new-record row.
            If grdAllRecords.RecordCount > 0 AndAlso grdAllRecords.GetRow.RowType <> Janus.Windows.GridEX.RowType.NewRecord Then
                Me.Update("")
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

#End Region

#Region "Form Settings By Loggred User"

    Private Sub FormSettingByLoggedUser()
        'As Admin the security group, head office person
        'As HO Admin view only STR with close Status and Comments
        'other view all of the staffs STRs.

        Try
            ' The shop filter combos are unbound here; the flag is cleared again at the end of
            ' this method.
            blnIsFormLoading = True
            Me.ddlDispatchShopFilter.DataSource = Nothing
            Me.ddlReceiveShopFilter.DataSource = Nothing

            ' Setting chkISSTRNo.Checked raises its CheckedChanged handler whenever the value
            ' changes, which clears the master STR range and runs a search.
            If gObjUserInfo.GroupInfo.GroupType = 2 Or gObjUserInfo.GroupInfo.GroupType = 1 Then
                blnIsHOAccount = True
                btnComments.Enabled = True
                grpActivityType.Enabled = False 'as a HO Admin view only Close status STRs 

                'as admin can view STR agains a no and Mater STR NO
                chkISSTRNo.Checked = True

                btnUpdateDates.Enabled = True 'only for admin dates can be

                'as a head office user see all the STRs issued by all the shops
                FillStatusList()
                grpDispatch.Enabled = False

                blnIsDispatchFrame = False
                blnIsReceiptFrame = False

                ddlDispatchShopFilter.Enabled = True
                ddlReceiveShopFilter.Enabled = True
            Else
                ' The Dispatch filter is checked before FillStatusList runs, so a non-head-office
                ' user gets the Dispatch status group. If neither optDispatch nor optReceive is
                ' checked, the groups and frame flags are left unchanged.
                optDispatchFilter.Checked = True
                blnIsHOAccount = False
                ddlDispatchShopFilter.Enabled = False
                ddlReceiveShopFilter.Enabled = False
                btnComments.Enabled = False
                btnCancel.Enabled = False
                grpActivityType.Enabled = True
                chkISSTRNo.Checked = False
                FillStatusList()
                btnUpdateDates.Enabled = False
                If optDispatch.Checked = True Then
                    grpDispatch.Enabled = True
                    grpReceive.Enabled = True
                    blnIsDispatchOrder = True
                    blnIsDispatchFrame = True
                    blnIsReceiptFrame = False
                ElseIf optReceive.Checked = True Then
                    grpDispatch.Enabled = False
                    grpReceive.Enabled = True
                    blnIsDispatchOrder = False
                    blnIsDispatchFrame = False
                    blnIsReceiptFrame = True
                End If
            End If

            blnIsFormLoading = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

    Private Sub FillStatusList()
        Try
            Dim strCondition As String
            Dim dtStatus As DataTable
            Dim rowSelect As DataRow
            Dim mobjSTRProcess As New DAL.STRProcessDAL

            ' Head office users get the Admin status group whatever filter is chosen. If none of
            ' the three branches matches, dtStatus stays Nothing and the NewRow call below throws.
            If gObjUserInfo.GroupInfo.GroupType = 2 Or gObjUserInfo.GroupInfo.GroupType = 1 Then
                strCondition = " WHERE Group_Type = 'Admin' " & _
                                "ORDER BY sort_order, field_name "
                dtStatus = mobjSTRProcess.GetStatusList(strCondition)
            ElseIf optDispatchFilter.Checked Then
                strCondition = " WHERE Group_Type = 'Dispatch' " & _
                                "ORDER BY sort_order, field_name "
                dtStatus = mobjSTRProcess.GetStatusList(strCondition)
            ElseIf OptReceiveFilter.Checked Then
                strCondition = " WHERE Group_Type = 'Receive' " & _
                                "ORDER BY sort_order, field_name "
                dtStatus = mobjSTRProcess.GetStatusList(strCondition)
            End If

            ' A placeholder row with id 0 and gstrComboZeroIndexString is put at index 0.
            ' SelectedIndex = 1 then picks the first real status in sort_order, field_name order.
            ' If the query returns no rows, index 1 is out of range and this throws.
            rowSelect = dtStatus.NewRow
            rowSelect("STRStatus_id") = 0
            rowSelect("field_name") = gstrComboZeroIndexString
            dtStatus.Rows.InsertAt(rowSelect, 0)
            ' ValueMember and DisplayMember are set before DataSource, so the combo binds to these
            ' columns as soon as it receives the table.
            Me.ddlSTRStatusFilter.ValueMember = "STRStatus_id"
            Me.ddlSTRStatusFilter.DisplayMember = "field_name"
            Me.ddlSTRStatusFilter.DataSource = dtStatus
            Me.ddlSTRStatusFilter.SelectedIndex = 1
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub chkISSTRNo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkISSTRNo.CheckedChanged
        Try
            ' Both branches clear the master STR range; only whether the range can be edited
            ' differs.
            If chkISSTRNo.Checked = True Then
                txtMasterSTRNoFrom.Enabled = True
                txtMasterSTRNoTo.Enabled = True
                txtMasterSTRNoFrom.Text = ""
                txtMasterSTRNoTo.Text = ""
            Else
                txtMasterSTRNoFrom.Enabled = False
                txtMasterSTRNoTo.Enabled = False
                txtMasterSTRNoFrom.Text = ""
                txtMasterSTRNoTo.Text = ""
            End If
            ' Every toggle runs a new search at once, with no sender or event args.
            btnSearch_Click(Nothing, Nothing)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
