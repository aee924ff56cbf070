' Validates and saves work on the STR process form: opening a selected STR for dispatch, receipt
' or adjustment, checking the entered quantities and dates, and writing them through
' STRProcessDAL. Update is the entry point and runs as a two-step toggle on BlnFirstTime. One call
' rebuilds mobjModel from the selected grdAllRecords row and loads the matching grid through
' FillProductsGrid or FillAdjustmentGrid. The next call runs IsValidate, asks for confirmation and
' calls UpdateSTRByLogedUser. UpdateSTRByLogedUser turns grid rows into Model.STRProcess objects
' for DispatchUpdate. BlnIsUpdateAdjustment and the enabled state of grpDispatch and grpReceive
' are set while the STR is opened, and later decide which checks and which save mode apply.
Imports System.Data.SqlClient
Imports Utility.Utility
Imports DAL
Imports System.Windows.Forms.CheckState
Imports Janus.Windows.GridEX
Imports SMSUtility.SMSUtility
Imports C1.Win.C1TrueDBGrid
Imports Microsoft

Partial Public Class frmSTRProcess
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface

#Region "Global Variable Declarations"
#End Region

#Region "Implements IGeneral"

    ''' <summary>
    ''' Shows a message and returns False at the first failed check; Mode and Condition are never
    ''' read. The head-office adjustment path returns before any dispatch or receive check below is
    ''' reached.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.IsValidate
        Dim blnFound As Boolean = False
        Try
            If (BlnIsUpdateAdjustment = True) AndAlso (blnIsHOAccount = True) Then   ' For ho to update adjustment against new STR

                ' When saving, adjustment column 7 is read as the swapped quantity, so any
                ' positive swapped total blocks the save.
                If Val(grdSTRAdjustment.GetTotalRow.Cells(7).Text.ToString) > 0 Then
                    ShowErrorMessage(GetMessageString("gMsgSwapingResValidation"))
                    Return False
                End If
                Dim NewSTRQty As Double = 0.0
                ' If the new STR grid has no total row, the expected quantity stays 0, so the
                ' adjustment total must also be 0.
                If Not grdNewSTR.GetTotalRow Is Nothing Then
                    NewSTRQty = Val(grdNewSTR.GetTotalRow.Cells(3).Text.ToString)
                Else
                    NewSTRQty = 0.0
                End If
                ' Column 11 of the adjustment grid is saved as the total STR quantity and must
                ' equal the new STR total. Example: new STR rows totalling 12 pass only if column
                ' 11 totals 12; 11 or 13 fails.
                If Val(grdSTRAdjustment.GetTotalRow.Cells(11).Text.ToString) <> NewSTRQty Then
                    ShowErrorMessage(GetMessageString("gMsgSTRAdjQtyNotBal"))
                    Return False
                End If
                Dim CheckCounter As Integer = 0
                ' Every adjustment row must be fully adjusted: columns 6 and 12 must hold the same
                ' value, compared numerically through Val.
                For CheckCounter = 0 To grdSTRAdjustment.RowCount - 1
                    If Val(grdSTRAdjustment.GetRow(CheckCounter).Cells(6).Value.ToString) <> Val(grdSTRAdjustment.GetRow(CheckCounter).Cells(12).Value.ToString) Then
                        ShowErrorMessage(GetMessageString("gMsgSTRCompleteAdjus"))
                        Return False
                    End If
                Next
                Return True
            End If
            'Case # 2011-070
            If Not (lblDispatchStatus.Text = "In Process" Or lblRecStatusShow.Text = "In Process") Then
                If (optDispatchFilter.Checked = True) Then
                    If (grdDispatchReceipt.RowCount > 0) Then
                        ' Column 7 of the dispatch grid is saved as the dispatch quantity. A total
                        ' of zero or less fails, unless column 21 of the selected STR reads
                        ' Inventory Update.
                        If Val(grdDispatchReceipt.GetTotalRow.Cells(7).Text) <= 0 AndAlso grdAllRecords.GetValue(21) <> "Inventory Update" Then
                            ShowErrorMessage(GetMessageString("gMsgSTRDispAtleaseOneQty"))
                            Return False
                        End If
                    End If
                End If
            End If

            If optDispatchFilter.Checked = True Then
                ' Inventory Update STRs are also exempt from the dispatch date check.
                If IsDate(dtpDispatchDateShow.Value) = False AndAlso grdAllRecords.GetValue(21) <> "Inventory Update" Then
                    ShowErrorMessage(GetMessageString("gMsgEnterValidDispDt"))
                    Return False
                End If
            ElseIf OptReceiveFilter.Checked = True Then
                If IsDate(dtpReceiveDate.Value) = False Then
                    ShowErrorMessage(GetMessageString("gMsgEnterValidRecDt"))
                    Return False
                End If
                ' A receive date earlier than the dispatch date fails; equal dates pass.
                If dtpReceiveDate.Value < dtpDispatchDateShow.Value Then
                    ShowErrorMessage(GetMessageString("gstrMsgSTRRecvDispDateValidation"))
                    Return False
                End If

                ' When the decrypted Version setting equals 2, or Block_Adjustment is the string
                ' True, a receipt may not differ from its dispatch. The receive total (column 9)
                ' must then match the dispatch total (column 7).
                If CDbl(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), SymmetricEncryption.mconEncryptionKey)) = 2.0 Or GetSystemConfigurationValue("Block_Adjustment") = "True" Then
                    If grdDispatchReceipt.GetTotalRow.Cells(9).Value <> grdDispatchReceipt.GetTotalRow.Cells(7).Value Then
                        ShowErrorMessage("Dispatch and Receive quantity must be equal")
                        ' Exit Function without assigning a result returns the Boolean default,
                        ' False, so the save is blocked just as with Return False.
                        Exit Function
                    End If
                End If

            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ReSetControls
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Always reports False; saving on this form goes through Update and UpdateSTRByLogedUser
    ''' instead.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Save
        Return False
    End Function

    ''' <summary>
    ''' Only None and Browse change the buttons; any other mode leaves their enabled state as it
    ''' was.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.None Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Browse Then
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
    ''' Each call first rebuilds mobjModel from the selected row, and FillProductsGrid and
    ''' FillAdjustmentGrid read it. BlnFirstTime then picks one of two branches: True opens the STR
    ''' for editing, False validates and saves.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Update
        Try
            ' Session control starts enabled; the dispatch branch below may turn it off again.
            SessionControl.Enabled = True
            mobjModel = New Model.STRProcess
            With mobjModel
                ' Columns 0, 21, 14 and 19 of the selected row give the ID and the STR, dispatch
                ' and receipt statuses handed to the DAL status check.
                .STRID = (grdAllRecords.GetValue(0)).ToString
                .STRStatus = grdAllRecords.GetValue(21).ToString
                .DispatchStatus = grdAllRecords.GetValue(14).ToString
                .ReceiptStatus = grdAllRecords.GetValue(19).ToString
            End With
            Dim ObjSTRProcessDAL As New DAL.STRProcessDAL
            'If Str fm and tn remain of same shops then check str status and receipt status of that str fm two tabs and return false
            If (ObjSTRProcessDAL.IsStatusChanged(mobjModel) = False) Then
                BlnFirstTime = Not (BlnFirstTime)
            End If
            If BlnFirstTime = True Then
                'Check if current from shop and to shop is not in Process by other user
                If (AllowProcee() = True) Then
                    ' Both group boxes start enabled and the branches below disable the unused
                    ' one. UpdateSTRByLogedUser later reads which box stayed enabled to choose
                    ' Dispatch or Receive mode.
                    grpDispatch.Enabled = True
                    grpReceive.Enabled = True
                    Call FillOjects()

                    'IF Adjustment Cases
                    If blnIsHOAccount = True Then
                        'Open only the adjustment grid
                        If grdAllRecords.GetValue(21).ToString = "Adjustment" Then ' check if it is an adjustment record
                            ' Setting BlnIsUpdateAdjustment makes IsValidate run only the
                            ' adjustment balance checks on the next save.
                            BlnIsUpdateAdjustment = True
                            FillAdjustmentGrid() 'Fill adjustment grid
                            EnabelDisableAdjustmentCols()
                            ApplySecurity(EnumDataMode.Edit, "") 'in process
                        Else
                            BlnIsUpdateAdjustment = False
                            FillProductsGrid()
                        End If
                    Else
                        ApplySecurity(EnumDataMode.Edit, "")

                        ' A non-head-office user dispatching an Inventory Update STR gets the
                        ' adjustment grid. That user cannot edit new STR rows, set shops, shift
                        ' quantities or pick receiving shops.
                        If grdAllRecords.GetValue(21).ToString = "Inventory Update" And optDispatchFilter.Checked = True Then
                            BlnIsUpdateAdjustment = True
                            FillAdjustmentGrid()
                            grdNewSTR.Enabled = False
                            btnSetShop.Enabled = False
                            btnShiftQuantity.Enabled = False
                            lstReceivingShops.Enabled = False
                        Else
                            BlnIsUpdateAdjustment = False
                            FillProductsGrid()
                            If optDispatchFilter.Checked Then
                                ' With blnDisallowDispatchQty set, the dispatch copy handler fills
                                ' the quantities, and both manual product entry and session
                                ' control are turned off.
                                If blnDisallowDispatchQty Then
                                    Call btnDispatchCopy_Click(Nothing, Nothing)
                                    txtDispatchedProducts.Enabled = False
                                    SessionControl.Enabled = False
                                Else
                                    txtDispatchedProducts.Enabled = True
                                    SessionControl.Enabled = True
                                End If
                                ' disable receive group box
                                grpReceive.Enabled = False
                                ' The dispatch date defaults to the server's current date rather
                                ' than the client clock. The dispatch person is filled in only
                                ' when blank, so an existing name is kept.
                                dtpDispatchDateShow.Value = CBOCollectionDAL.GetServerDateTime.Date
                                lblDispatchStatus.Text = "Dispatched"
                                If lblDispatchPerson.Text.Trim = "" Then
                                    lblDispatchPerson.Text = gObjUserInfo.UserName
                                End If
                                'Session Control
                                SessionControl.PhysicalInvChecks = New Model.PhysicalInventoryChecks
                                ' The session key is column 2 of the selected row with _D
                                ' appended; for example, 105 becomes 105_D. The receive branch
                                ' appends _R instead.
                                SessionControl.PhysicalInvChecks.SessionSTR = (grdAllRecords.GetValue(2)).ToString & "_D"
                                SessionControl.STRAction = "Dispatch"
                            Else
                                ' This is the same Version/Block_Adjustment rule as in IsValidate.
                                ' Received quantities are copied from the dispatch and then
                                ' locked, so the equal-totals check in IsValidate is met.
                                If (SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), SymmetricEncryption.mconEncryptionKey) = "2") Or GetSystemConfigurationValue("Block_Adjustment") = "True" Then
                                    Call btnReceivedCopy_Click(Nothing, Nothing)
                                    grdDispatchReceipt.AllowEdit = InheritableBoolean.False
                                    txtReceiveProducts.Enabled = False
                                    btnReceivedCopy.Enabled = False
                                    lblReceivedBy.Enabled = False
                                    lblRecStatusShow.Enabled = False
                                Else
                                    txtReceiveProducts.Enabled = True
                                    btnReceivedCopy.Enabled = True
                                    lblReceivedBy.Enabled = True
                                    lblRecStatusShow.Enabled = True
                                End If
                                lblRecStatusShow.Text = "Received"
                                ' disable Dispatch group box
                                grpDispatch.Enabled = False
                                ' The receive date also defaults to the server date, and the
                                ' receiver name is set only when empty.
                                dtpReceiveDate.Value = CBOCollectionDAL.GetServerDateTime.Date
                                If lblReceivedBy.Text.Trim = "" Then
                                    lblReceivedBy.Text = gObjUserInfo.UserName
                                End If
                                'Session Control
                                SessionControl.PhysicalInvChecks = New Model.PhysicalInventoryChecks
                                SessionControl.PhysicalInvChecks.SessionSTR = (grdAllRecords.GetValue(2)).ToString & "_R"
                                SessionControl.STRAction = "Receive"
                            End If
                        End If
                    End If
                Else
                    ' This is reached when another user holds the STR; nothing here can be edited.
                    ShowReadOnlyData() ' Show read only data
                    Call SetNavigationButtons(EnumDataMode.None)
                    Call ApplySecurity(EnumDataMode.View, "")
                End If
            Else         'if change from In process to Dispatch or Receive 
                ' The user is asked to confirm only after validation passes. The prompt wording
                ' depends on whether a status label still reads In Process.
                If IsValidate() Then ' if change from In process to dispatch or reveive, validate that at least one dispatch or receive row have a quantity.
                    If MessageBox.Show(IIf(lblDispatchStatus.Text = "In Process" Or lblRecStatusShow.Text = "In Process", GetMessageString("gMsgSTRSaveInProcess"), GetMessageString("gMsgSTRUpdation")), "Updating ...", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                        ' UpdateSTRByLogedUser never assigns a result, so when it completes
                        ' normally it yields False. This branch then reloads the STR list, refills
                        ' the linked STRs and returns to the viewer tab in view mode. An exception
                        ' skips all of it.
                        If UpdateSTRByLogedUser() = False Then
                            ' FillSTRGrid runs with blnIsFormLoading True. The flag is cleared
                            ' right after, so the inner check passes and linked STRs are refilled
                            ' whenever records exist.
                            blnIsFormLoading = True
                            FillSTRGrid(0)
                            blnIsFormLoading = False
                            ' Add Fill object and linked str after Save/Update
                            If grdAllRecords.RecordCount > 0 Then
                                If Not blnIsFormLoading Then
                                    FillLinkedSTRsListBox()
                                    Call FillOjects()
                                End If
                            End If
                            'show STR viewer
                            RemoveHandler TabSTRProcess.Selecting, AddressOf TabSTRProcess_Selecting
                            TabSTRProcess.SelectedTab = TabPgSTRViewer
                            AddHandler TabSTRProcess.Selecting, AddressOf TabSTRProcess_Selecting
                            ApplySecurity(EnumDataMode.View, "")
                        End If
                    Else 'if change in process to dispatch or receive and no save selected
                        ' Declining flips the flag back, so the next Update call takes the save
                        ' branch again. The status labels are set to Dispatched or Received, and
                        ' session control is restored for dispatch.
                        BlnFirstTime = Not BlnFirstTime
                        If optDispatchFilter.Checked Then
                            lblDispatchStatus.Text = "Dispatched"
                        Else
                            lblRecStatusShow.Text = "Received"

                        End If

                        If optDispatchFilter.Checked Then
                            If blnDisallowDispatchQty Then
                                SessionControl.Enabled = False
                            Else
                                SessionControl.Enabled = True
                            End If
                        End If
                    End If
                Else
                    ' A failed validation also flips the flag back, so the user can correct the
                    ' entries and call Update again to retry the save.
                    BlnFirstTime = Not BlnFirstTime
                End If

            End If
        Catch ex As Exception
            ' Duplicate name and duplicate code errors are shown to the user; any other exception
            ' is rethrown to the caller.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
            Else
                Throw ex
            End If
        End Try
    End Function

    ''' <summary>
    ''' Builds one Model.STRProcess per grid row and passes the list to STRProcessDAL.DispatchUpdate
    ''' together with a mode string, a shop ID and a date. The grid used and the mode depend on the
    ''' selected tab and on blnIsHOAccount.
    ''' </summary>
    Private Function UpdateSTRByLogedUser() As Boolean
        Try
            Dim ObjSTRProcessDAL As New DAL.STRProcessDAL
            Dim ListOfSTR As New List(Of Model.STRProcess)
            Dim DateOfUpdate As Date
            Dim CurrentShopId As Integer
            Dim UpdateMode As String = ""

            CurrentShopId = 0
            ' Any tab other than the adjustment tab saves the dispatch/receipt grid.
            If Not TabSTRProcess.SelectedTab Is TabPgSTRAdjustment Then  'Dispatch Receipt  Tn From and To ShopIDs taken from grdis From same grid
                Dim ObjDatatable As DataTable = grdDispatchReceipt.DataSource
                For RowIndex As Integer = 0 To ObjDatatable.Rows.Count - 1
                    Dim ObjModelSTRProcess As New Model.STRProcess
                    With ObjModelSTRProcess
                        .ProductItemId = ObjDatatable.Rows(RowIndex).Item(1).ToString
                        .STRID = ObjDatatable.Rows(RowIndex).Item(11).ToString
                        .CartoonNumber = ObjDatatable.Rows(RowIndex).Item(6).ToString
                        ' Blank quantity cells are saved as 0.
                        If ObjDatatable.Rows(RowIndex).Item(7).ToString = "" Or IsDBNull(ObjDatatable.Rows(RowIndex).Item(7).ToString) Then
                            .DispatchQty = 0
                        Else
                            .DispatchQty = CDbl(ObjDatatable.Rows(RowIndex).Item(7).ToString)
                        End If
                        ' Shop IDs come from the selected STR row: column 12 for the dispatching
                        ' shop and column 17 for the receiving shop.
                        .DispatchShopId = grdAllRecords.GetRow.Cells(12).Text
                        ' Column 8 holds a line amount that is divided into a unit price; for
                        ' example, 500 for 5 units gives 100. Rows with no dispatched quantity
                        ' skip the division.
                        If (.DispatchQty > 0) Then
                            Dim strPrice As String = ObjDatatable.Rows(RowIndex).Item(8).ToString
                            Double.TryParse(strPrice, .ProductPrice)
                            .ProductPrice = .ProductPrice / .DispatchQty
                        End If

                        If ObjDatatable.Rows(RowIndex).Item(9).ToString = "" Or IsDBNull(ObjDatatable.Rows(RowIndex).Item(9).ToString) Then
                            .ReceiveQty = 0
                        Else
                            .ReceiveQty = CDbl(ObjDatatable.Rows(RowIndex).Item(9).ToString)
                        End If
                        .ReceiveShopId = grdAllRecords.GetRow.Cells(17).Text
                        ' When a receive quantity exists, the unit price is recomputed from column
                        ' 10 and replaces the dispatch price; for example, 300 over 3 units gives
                        ' 100.
                        If (.ReceiveQty > 0) Then
                            .ProductPrice = CDbl(ObjDatatable.Rows(RowIndex).Item(10).ToString)
                            .ProductPrice = .ProductPrice / .ReceiveQty
                        End If
                        ' Header fields are set on the first row only; later rows carry just item,
                        ' carton number, quantities, shops and price. With an empty grid, no
                        ' header is built, UpdateMode stays empty and CurrentShopId stays 0.
                        If RowIndex = 0 Then
                            .CurrentUserID = CInt(gObjUserInfo.UserID.ToString)
                            .StrMasterID = grdAllRecords.GetRow.Cells(0).Text
                            .DispatchedDate = dtpDispatchDateShow.Value.Date
                            .DispatchStatus = lblDispatchStatus.Text
                            .DeliveryMode = lblDeliveryModeInput.Text
                            .RefNumber = txtDispatchRefNo.Text.Trim

                            .ReceiveDate = dtpReceiveDate.Value.Date
                            .ReceiptStatus = lblRecStatusShow.Text
                            ' Update disables the group not in use, so the enabled group decides
                            ' the mode. If both groups are disabled, as after ShowReadOnlyData,
                            ' the mode stays empty.
                            If grpDispatch.Enabled = True Then
                                UpdateMode = "Dispatch"
                                CurrentShopId = CInt(grdAllRecords.GetRow.Cells(12).Text)
                                DateOfUpdate = dtpDispatchDateShow.Value
                            ElseIf grpReceive.Enabled = True Then
                                UpdateMode = "Receive"
                                CurrentShopId = CInt(grdAllRecords.GetRow.Cells(17).Text)
                                DateOfUpdate = dtpReceiveDate.Value
                            End If
                        End If
                    End With

                    ListOfSTR.Add(ObjModelSTRProcess)
                Next
            ElseIf TabSTRProcess.SelectedTab Is TabPgSTRAdjustment Then
                ' Head-office adjustments save every adjustment row plus any new STR rows in a
                ' single Adjustment call.
                If blnIsHOAccount = True Then
                    Dim ObjDatatable As DataTable = grdSTRAdjustment.DataSource
                    For RowIndex As Integer = 0 To ObjDatatable.Rows.Count - 1
                        Dim ObjModelSTRProcess As New Model.STRProcess
                        With ObjModelSTRProcess
                            .StrMasterID = grdAllRecords.GetRow.Cells(0).Text
                            ' Adjustment columns map as follows: 7 swapped, 8 loss, 9 adjustment,
                            ' 10 new STR, 11 total STR, 13 shop adjustment. Blank cells become 0.
                            .STRItemAdjustmentID = CDbl(ObjDatatable.Rows(RowIndex).Item(0).ToString)

                            .STRID = ObjDatatable.Rows(RowIndex).Item(1).ToString
                            .ProductItemId = ObjDatatable.Rows(RowIndex).Item(2).ToString
                            If ObjDatatable.Rows(RowIndex).Item(7).ToString = "" Or IsDBNull(ObjDatatable.Rows(RowIndex).Item(7).ToString) Then
                                .dblSwapped = 0.0
                            Else
                                .dblSwapped = CDbl(ObjDatatable.Rows(RowIndex).Item(7).ToString)
                            End If
                            If ObjDatatable.Rows(RowIndex).Item(8).ToString = "" Or IsDBNull(ObjDatatable.Rows(RowIndex).Item(8).ToString) Then
                                .dblLoss = 0.0
                            Else
                                .dblLoss = CDbl(ObjDatatable.Rows(RowIndex).Item(8).ToString)
                            End If

                            If ObjDatatable.Rows(RowIndex).Item(9).ToString = "" Or IsDBNull(ObjDatatable.Rows(RowIndex).Item(9).ToString) Then
                                .dblAdjustment = 0.0
                            Else
                                .dblAdjustment = CDbl(ObjDatatable.Rows(RowIndex).Item(9).ToString)
                            End If

                            If ObjDatatable.Rows(RowIndex).Item(10).ToString = "" Or IsDBNull(ObjDatatable.Rows(RowIndex).Item(10).ToString) Then
                                .dblNewSTRQty = 0.0
                            Else
                                .dblNewSTRQty = CDbl(ObjDatatable.Rows(RowIndex).Item(10).ToString)
                            End If

                            If ObjDatatable.Rows(RowIndex).Item(11).ToString = "" Or IsDBNull(ObjDatatable.Rows(RowIndex).Item(11).ToString) Then
                                .dblTotalSTRQty = 0.0
                            Else
                                .dblTotalSTRQty = CDbl(ObjDatatable.Rows(RowIndex).Item(11).ToString)
                            End If

                            If ObjDatatable.Rows(RowIndex).Item(13).ToString = "" Or IsDBNull(ObjDatatable.Rows(RowIndex).Item(13).ToString) Then
                                .dblSTRShopAdjustment = 0.0
                            Else
                                .dblSTRShopAdjustment = CDbl(ObjDatatable.Rows(RowIndex).Item(13).ToString)
                            End If

                            .DispatchShopId = grdAllRecords.GetRow.Cells(12).Text
                            .ReceiveShopId = grdAllRecords.GetRow.Cells(17).Text
                        End With
                        ListOfSTR.Add(ObjModelSTRProcess)
                    Next
                    UpdateMode = "Adjustment"
                    CurrentShopId = 0

                    ' Each new STR grid row becomes a row in a separate table of new transfers.
                    ' Every row is stamped with the current user, the original issue and dispatch
                    ' dates and the dispatching shop, and names its own receiving shop and
                    ' delivery mode.
                    If grdNewSTR.RowCount > 0 Then
                        Dim ObjNewSTRSource As DataTable = grdNewSTR.DataSource
                        Dim ObjNewSTRDataTable As New DataTable
                        ObjNewSTRDataTable.Columns.Add("StrMasterID")
                        ObjNewSTRDataTable.Columns.Add("IssueDate")
                        ObjNewSTRDataTable.Columns.Add("CurrentUserID")
                        ObjNewSTRDataTable.Columns.Add("ProductItemId")
                        ObjNewSTRDataTable.Columns.Add("DispatchQty")
                        ObjNewSTRDataTable.Columns.Add("DispatchedDate")
                        ObjNewSTRDataTable.Columns.Add("DispatchShopId")
                        ObjNewSTRDataTable.Columns.Add("DispatchUserID")
                        ObjNewSTRDataTable.Columns.Add("ReceiveShopId")
                        ObjNewSTRDataTable.Columns.Add("DeliveryMode")
                        For i As Integer = 0 To ObjNewSTRSource.Rows.Count - 1
                            Dim AddedRow As DataRow = ObjNewSTRDataTable.NewRow
                            AddedRow("StrMasterID") = grdAllRecords.GetRow.Cells(1).Text
                            AddedRow("IssueDate") = grdAllRecords.GetRow.Cells(10).Value
                            AddedRow("CurrentUserID") = gObjUserInfo.UserID.ToString
                            AddedRow("DispatchedDate") = grdAllRecords.GetRow.Cells(11).Value
                            AddedRow("DispatchShopId") = grdAllRecords.GetRow.Cells(12).Text
                            AddedRow("ProductItemId") = ObjNewSTRSource.Rows(i).Item(0).ToString
                            AddedRow("DispatchQty") = ObjNewSTRSource.Rows(i).Item(3).ToString
                            AddedRow("DeliveryMode") = ObjNewSTRSource.Rows(i).Item(8).ToString
                            AddedRow("ReceiveShopId") = ObjNewSTRSource.Rows(i).Item(6).ToString
                            AddedRow("DispatchUserID") = gObjUserInfo.UserID.ToString
                            ObjNewSTRDataTable.Rows.Add(AddedRow)
                        Next
                        ' The view sorted by DispatchShopId is kept in the form field ObjDataView,
                        ' which is passed to the DAL only for Adjustment mode.
                        ObjDataView = ObjNewSTRDataTable.DefaultView()
                        ObjDataView.Sort = "DispatchShopId"
                    End If
                    ' Adjustments are dated with the STR's original dispatch date (column 11), not
                    ' with either date picker.
                    DateOfUpdate = CDate(grdAllRecords.GetRow.Cells(11).Value)
                Else
                    ' Non-head-office users save only the product, the dispatching shop and the
                    ' column 13 quantity, under Adjustment-Dispatch mode.
                    Dim ObjDatatable As DataTable = grdSTRAdjustment.DataSource
                    For RowIndex As Integer = 0 To ObjDatatable.Rows.Count - 1
                        Dim ObjModelSTRProcess As New Model.STRProcess
                        With ObjModelSTRProcess
                            .ProductItemId = ObjDatatable.Rows(RowIndex).Item(2).ToString
                            .DispatchShopId = grdAllRecords.GetRow.Cells(12).Text
                            .DispatchQty = CDbl(ObjDatatable.Rows(RowIndex).Item(13).ToString)
                            .StrMasterID = grdAllRecords.GetRow.Cells(0).Text

                        End With
                        ListOfSTR.Add(ObjModelSTRProcess)
                    Next
                    DateOfUpdate = CDate(grdAllRecords.GetRow.Cells(11).Value)
                    UpdateMode = "Adjustment-Dispatch"
                    CurrentShopId = 0
                End If
            End If

            ' Only Adjustment mode sends the new STR view; every other mode passes Nothing in its
            ' place.
            If UpdateMode = "Adjustment" Then
                ObjSTRProcessDAL.DispatchUpdate(ListOfSTR, UpdateMode, CurrentShopId, DateOfUpdate, ObjDataView, Nothing)
            Else
                ObjSTRProcessDAL.DispatchUpdate(ListOfSTR, UpdateMode, CurrentShopId, DateOfUpdate, Nothing, Nothing)
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Loads the product grid with both group boxes disabled so nothing can be edited. Only
    ''' head-office accounts get view security here, but Update applies it afterwards for every
    ''' user.
    ''' </summary>
    Private Sub ShowReadOnlyData()
        Try
            If blnIsHOAccount Then
                ApplySecurity(EnumDataMode.View, "")
            End If
            FillProductsGrid()
            grpDispatch.Enabled = False
            grpReceive.Enabled = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads adjustment rows for mobjModel, so Update must build mobjModel first. It also enables
    ''' the adjustment controls, clears any new STR rows and switches to the adjustment tab.
    ''' </summary>
    Private Sub FillAdjustmentGrid()
        Try
            grdSTRAdjustment.Enabled = True
            grdNewSTR.Enabled = True
            btnSetShop.Enabled = True
            btnShiftQuantity.Enabled = True

            Dim ObjAdjustmentData As DataTable = New DAL.STRProcessDAL().FillAdjusmentGrid(mobjModel)
            ' An extra tempColumn is appended before binding, so RetrieveStructure creates a grid
            ' column for it.
            ObjAdjustmentData.Columns.Add("tempColumn")
            grdSTRAdjustment.DataSource = ObjAdjustmentData
            grdSTRAdjustment.RetrieveStructure()
            ApplyAdjustmentGridSettings("")
            ' Rows left from an earlier STR are cleared and the grid refetched, then the new STR
            ' grid is unbound so it starts empty.
            If ObjNewSTRGridControl IsNot Nothing Then
                ObjNewSTRGridControl.Rows.Clear()
                grdNewSTR.Refetch()

            End If
            grdNewSTR.DataSource = Nothing

            ' The handler is detached so that the programmatic switch to the adjustment tab does
            ' not trigger TabSTRProcess_Selecting.
            RemoveHandler TabSTRProcess.Selecting, AddressOf TabSTRProcess_Selecting
            TabSTRProcess.SelectedTab = TabPgSTRAdjustment
            AddHandler TabSTRProcess.Selecting, AddressOf TabSTRProcess_Selecting


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads dispatch and receipt lines for mobjModel and gives the same table to SessionControl.
    ''' It then rebuilds the grid columns from the data and switches to the receiver tab.
    ''' </summary>
    Private Sub FillProductsGrid()
        Try
            Dim ObjProductData As DataTable = New DAL.STRProcessDAL().GetDispatchReceiptData(mobjModel)
            grdDispatchReceipt.DataSource = ObjProductData
            SessionControl.DispatchProducts = ObjProductData 'Session Control
            grdDispatchReceipt.RetrieveStructure()
            ApplyDispatchReceiptGridSetting()

            RemoveHandler TabSTRProcess.Selecting, AddressOf TabSTRProcess_Selecting
            TabSTRProcess.SelectedTab = TabPgSTRReceiver
            AddHandler TabSTRProcess.Selecting, AddressOf TabSTRProcess_Selecting


            ' Dates are copied from the selected row only when those cells are non-empty;
            ' otherwise the pickers keep their current values. Update later overwrites the active
            ' picker with the server date.
            If grdAllRecords.GetRow.Cells(11).Text <> "" Then
                dtpDispatchDateShow.Value = CDate(grdAllRecords.GetRow.Cells(11).Value)
            End If
            If grdAllRecords.GetRow.Cells(16).Text <> "" Then
                dtpReceiveDate.Value = CDate(grdAllRecords.GetRow.Cells(16).Value)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class
