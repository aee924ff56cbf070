' Gathers a discount's settings from the form's controls, checks them, and saves them through
' DAL.DiscountDAL. Save and Update call IsValidate with a mode. IsValidate checks the controls in
' a fixed order and stops at the first failure. If every check passes, it calls FillModel to build
' mobjModel, and for Add or Edit it then calls ISDiscountExist, which queries the DAL with that
' model. Save or Update then passes the same mobjModel to DiscountDAL.Add or Update, reloads
' grdAllRecords through GetAllRecords, reselects the affected row, and resets or refreshes the
' form.
Imports Utility.Utility
Partial Public Class frmDiscounts
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region " Interface "

    ''' <summary>
    ''' Builds a fresh Model.Discount on every call, so nothing from an earlier call survives.
    ''' Selected days, shops and products are copied from the form's option buttons and the
    ''' previously built ID strings.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            mobjModel = New Model.Discount

            ' The shop ID list is rebuilt before the model is filled, except in Show mode.
            If PvtMODE <> EnumDataMode.Show Then
                BuildListOfSelectedShopID()
            End If

            With mobjModel
                .DiscountID = intPKID
                .DiscountName = funRemoveReserveChar(txtDiscName.Text)
                .DiscountCode = funRemoveReserveChar(txtCode.Text)
                .Discountstartdate = dtpStartDate.Value
                .DiscountEndDate = dtpEndDate.Value
                ' An empty sort-order box becomes 0; any other text is converted implicitly to the
                ' property's type.
                .SortOrder = IIf(txtSortOrder.Text = String.Empty, 0, txtSortOrder.Text)
                .Comments = funRemoveReserveChar(txtComments.Text)
                .DiscountType = cboDiscountType.SelectedValue.ToString
                ' WhichProducts and WhichShops store the enum name ("Selected" or "All") as text,
                ' not a number.
                .WhichProducts = IIf(optSelectedProducts.Checked, EnumOptionSelected.Selected.ToString, EnumOptionSelected.All.ToString)
                .DiscountCategory = ChkDiscCategory.Checked
                .WhichShops = IIf(optSelectedShops.Checked, EnumOptionSelected.Selected.ToString, EnumOptionSelected.All.ToString)
                ' This mapping is reversed compared with the lines above: optAllSale checked gives
                ' "All", anything else gives "Selected".
                .MktApplicableFor = IIf(optAllSale.Checked, EnumOptionSelected.All.ToString, EnumOptionSelected.Selected.ToString)
                .ClearGridPressed = blnClearGridPressed


                If optAllDays.Checked Then
                    .IsAllDays = True
                    ' All days are stored as the comma list of English day names from
                    ' DayOfWeek.ToString, Monday first and Sunday last.
                    .SelectedDaysIDs = DayOfWeek.Monday.ToString + "," + DayOfWeek.Tuesday.ToString + "," + DayOfWeek.Wednesday.ToString + "," + DayOfWeek.Thursday.ToString + "," + DayOfWeek.Friday.ToString + "," + DayOfWeek.Saturday.ToString + "," + DayOfWeek.Sunday.ToString

                Else
                    .IsAllDays = False
                    .SelectedDaysIDs = GetListOfSelectedDays()
                End If

                Dim dtStartTime, dtEndTime As DateTime
                ' Takes the calendar date from the date picker and the hour, minute and second
                ' from the time picker. For example, a start date D with a start time of 12:01 AM
                ' becomes D at 00:01:00, and any milliseconds are dropped.
                dtStartTime = New DateTime(.Discountstartdate.Date.Year, .Discountstartdate.Date.Month, .Discountstartdate.Date.Day, dtpStartTime.Value.Hour, dtpStartTime.Value.Minute, dtpStartTime.Value.Second)

                dtEndTime = New DateTime(.DiscountEndDate.Date.Year, .DiscountEndDate.Date.Month, .DiscountEndDate.Date.Day, dtpEndTime.Value.Hour, dtpEndTime.Value.Minute, dtpEndTime.Value.Second)

                .DiscountStartTime = dtStartTime
                .DiscountEndTime = dtEndTime
                .IsAllTime = chkAllTimes.Checked
                .ChargedTo = cboChargeTo.SelectedValue
                ' The value is rounded to DiscRound decimal places; if DiscRound is 2, "12.346" is
                ' stored as 12.35.
                .DiscountDuration = IIf(txtMultiTask.Text = String.Empty, 0, Math.Round(CDbl(txtMultiTask.Text), DiscRound))
                Dim dblDisc As Double
                dblDisc = IIf(txtDiscPer.Text.Trim = String.Empty, 0, Math.Round(CDbl(txtDiscPer.Text), DiscRound))
                .Discount = dblDisc
                ' The selected-ID lists are copied only when the matching "selected" option is on;
                ' otherwise the model keeps its defaults for those lists.
                If optSelectedShops.Checked Then
                    .ListOfSelectedShopId = SelectedShopsID
                End If

                If optSelectedProducts.Checked Then
                    .ListOfSelectedProductIDs = SelectedProductItemID
                    .ListOfSelectedProductDisc = ListOfSelectedProductDisc
                    .ListOfSelectedProductDiscType = ListOfSelectedProductDiscType
                End If

                ' DiscCase encodes the shop/product combination: 1 = all shops and all products, 2
                ' = selected products in all shops, 3 = all products in selected shops, 4 = both
                ' selected. If none of these pairs is checked, DiscCase keeps the model's default.
                If optAllShops.Checked = True AndAlso optAllProducts.Checked = True Then

                    ' Default DiscCase = 1
                    .DiscCase = 1
                ElseIf optSelectedProducts.Checked = True AndAlso optAllShops.Checked = True Then

                    'Case 2 : Products is selected.

                    .DiscCase = 2
                ElseIf optAllProducts.Checked = True AndAlso optSelectedShops.Checked = True Then

                    'Case 3: Shops is selected.

                    .DiscCase = 3

                ElseIf optSelectedProducts.Checked = True AndAlso optSelectedShops.Checked = True Then

                    'Case 4: Both are selected.

                    .DiscCase = 4
                End If


                ' The activity log entry is written with ShopID -1 under the "Configuration"
                ' group, titled with the discount tab's caption.
                .ActivityLog.ShopID = -1
                .ActivityLog.ScreenTitle = TabPgDiscount.Text
                .ActivityLog.LogGroup = "Configuration"
                .ActivityLog.UserID = gObjUserInfo.UserID

                .DtProducts = grdProducts.DataSource

                ' When all shops apply, the sub returns here, so DtShops is never set and the End
                ' With is skipped.
                If optAllShops.Checked = True Then
                    Exit Sub
                End If
                .DtShops = grdShops.DataSource
                ' AcceptChanges commits any pending grid edits, so every shop row reaches the
                ' model in the Unchanged state.
                .DtShops.AcceptChanges()

            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the full discount list into grdAllRecords. RetrieveStructure rebuilds the columns
    ''' from the returned table before the grid settings are applied. Errors are shown to the user
    ''' rather than thrown, so Save and Update carry on after a failed reload.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try

            Dim objDiscDal As New DAL.DiscountDAL
            Dim dtReceptUOM As DataTable = objDiscDal.GetAll()

            grdAllRecords.DataSource = dtReceptUOM
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings("")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks if the user has entered the Valid values for The Create New Discount Form
    ''' </summary>
    ''' <returns>A Boolean Values indicating the Validation Status</returns>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

        ' Each check focuses the offending control, shows a message and returns False, so only the
        ' first failure is reported. FillModel runs only after every check passes, which means
        ' mobjModel matches the validated controls when ISDiscountExist and Save or Update use it.
        IsValidate = False
        Try

            With Me
                If txtDiscName.Text.Trim() = String.Empty Then
                    txtDiscName.Focus()
                    ShowInformationMessage(GetMessageString("gstrMsgNameRequired"))
                    Return False
                End If
                If txtCode.Text.Trim = String.Empty Then
                    txtCode.Focus()
                    ShowInformationMessage(GetMessageString("gstrMsgCodeRequired"))
                    Return False
                End If

                If Not IsDate(dtpStartDate.Value) Then
                    dtpStartDate.Focus()
                    ShowInformationMessage(GetMessageString("gMsgValueRequired"))
                    Return False
                End If

                If Not IsDate(dtpEndDate.Value) Then
                    dtpEndDate.Focus()
                    ShowInformationMessage(GetMessageString("gMsgValueRequired"))
                    Return False
                End If

                ' The comparison uses the full picker values, so an end before the start on the
                ' same day is also rejected.
                If dtpEndDate.Value < dtpStartDate.Value Then
                    dtpEndDate.Focus()
                    ShowInformationMessage(GetMessageString("gMsgEndDateValidation"))
                    Return False
                End If

                ' A discount type is required only for all products; with selected products, each
                ' product's type comes from the products grid.
                If optAllProducts.Checked = True AndAlso cboDiscountType.SelectedIndex < EnumValue.First Then
                    cboDiscountType.Focus()
                    ShowInformationMessage(GetMessageString("gMsgValueRequired"))
                    Return False
                End If

                If txtDiscPer.Text = String.Empty Then
                    txtDiscPer.Focus()
                    ShowInformationMessage(GetMessageString("gMsgValueRequired"))
                    Return False
                End If

                If Not IsNumeric(txtDiscPer.Text) Then
                    txtDiscPer.Focus()
                    ShowInformationMessage(GetMessageString("gMsgNumericValueReq"))
                    Return False
                End If


                ' For the Qty_Disc_Percentage and Value_Discount types, the quantity/value box
                ' must be filled and not negative. Val("") is 0, so an empty box is caught by the
                ' second condition.
                If cboDiscountType.Text = funFilterReserveText(EnumDiscountValue.Qty_Disc_Percentage.ToString) Or cboDiscountType.Text = funFilterReserveText(EnumDiscountValue.Value_Discount.ToString) Then

                    If Val(txtMultiTask.Text) < 0 Or txtMultiTask.Text = String.Empty Then
                        ShowInformationMessage(GetMessageString("gMsgValueRequired"))
                        txtMultiTask.Focus()
                        Return False
                    End If
                End If

                ' This numeric check applies to every discount type, and IsNumeric returns False
                ' for an empty string, so an empty box fails here even for the other types.
                If Not IsNumeric(txtMultiTask.Text) Then
                    txtMultiTask.Focus()
                    ShowInformationMessage(GetMessageString("gMsgNumericValueReq"))
                    Return False
                End If

                ' When the box is visible the value must be strictly positive. For example, "0"
                ' passes the check above but fails here.
                If txtMultiTask.Visible Then
                    If Val(txtMultiTask.Text) <= 0 Or txtMultiTask.Text = String.Empty Then
                        ShowInformationMessage(GetMessageString("gMsgValueRequired"))
                        txtMultiTask.Focus()
                        Return False
                    End If
                End If

                If cboChargeTo.SelectedIndex < EnumValue.First Then
                    cboChargeTo.Focus()
                    ShowInformationMessage(GetMessageString("gMsgValueRequired"))
                    Return False
                End If

                ' Product selection is not required when the discount is charged to the whole
                ' invoice.
                If cboChargeTo.Text <> EnumChargeToValue.Invoice.ToString Then
                    If optSelectedProducts.Checked Then
                        If grdProducts.RecordCount = 0 Then

                            grpProdCtrlContainer.Visible = True

                            ShowInformationMessage(GetMessageString("gMsgNoProductSelected"))
                            Return False
                        End If
                    End If
                End If

                ' When days must be chosen and none are, the day picker is reopened by calling its
                ' click handler directly with no sender or arguments.
                If optSelectedDays.Checked = True Then
                    If Not ISDaySelected() Then
                        btnSelectedDays.Enabled = True
                        btnSelectedDays_Click(Nothing, Nothing)
                        ShowInformationMessage(GetMessageString("gMsgSelectOneDay"))
                        Return False
                    End If
                End If


                If cboChargeTo.Text <> EnumChargeToValue.Invoice.ToString Then
                    If optSelectedProducts.Checked = True Then
                        If Not ISProductSelected() Then
                            btnSelectedProducts.Enabled = True
                            btnSelectedProducts_Click(Nothing, Nothing)
                            ShowInformationMessage(GetMessageString("gMsgSelectAtleastOnePrd"))
                            Return False
                        End If
                    End If
                End If

                If optSelectedShops.Checked = True Then
                    If Not ISShopSelected() Then
                        btnSelectedShops.Enabled = True
                        btnSelectedShops_Click(Nothing, Nothing)
                        ShowInformationMessage(GetMessageString("gMsgShopSelectionValidation"))
                        Return False
                    End If
                End If

                ' A filled sort order must be numeric; an empty one is written back as "0" before
                ' FillModel reads it.
                If txtSortOrder.Text <> String.Empty Then
                    If Not IsNumeric(txtSortOrder.Text) Then
                        txtSortOrder.Focus()
                        ShowInformationMessage(GetMessageString("gMsgNumericValueReq"))
                        Return False
                    End If
                Else
                    If txtSortOrder.Text.Trim() = String.Empty Then
                        txtSortOrder.Text = "0"
                    End If
                End If

                FillModel()

                ' The duplicate check runs only for Add and Edit; the default mode, View, skips
                ' it.
                If Mode = EnumDataMode.Add Or Mode = EnumDataMode.Edit Then

                    If ISDiscountExist() Then

                        ShowErrorMessage(GetMessageString("gMsgDiscExistValidation"))
                        dtpStartDate.Focus()
                        Return False
                    End If
                End If

                Return True

            End With
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Checks if a Marketing Discount Exists or not
    ''' </summary>
    ''' <returns>A Boolean Values Indicating Discount Status</returns>
    Private Function ISDiscountExist() As Boolean

        ' Picks the DAL query from the charge-to text: Invoice checks for an existing marketing
        ' discount, and Product checks for an existing product discount, both against the
        ' mobjModel that FillModel just built. For any other text no branch returns, so the
        ' function yields Boolean's default, False.
        Try
            '----- If the Discount isfor the entire Invoice ----
            If cboChargeTo.Text = EnumChargeToValue.Invoice.ToString Then
                Dim objPaymentModeDAL As New DAL.DiscountDAL
                If objPaymentModeDAL.ISMarketingDiscountExist(mobjModel) Then
                    Return True
                Else
                    Return False
                End If
            ElseIf cboChargeTo.Text = EnumChargeToValue.Product.ToString Then
                Dim objProductDiscDAL As New DAL.DiscountDAL
                If objProductDiscDAL.ISProductDiscountExist(mobjModel) Then
                    Return True
                Else
                    Return False
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds three parallel comma lists from the checked product rows (column 1): item IDs from
    ''' column 10, discounts from column 5 and discount types from column 6. Each list starts with
    ''' "0", so two checked rows with IDs 7 and 9 give "0,7,9".
    ''' </summary>
    Private Sub BuildListOfSelectedProductItemID()
        Dim dtItems As New DataTable
        Try
            Dim intTotalCount As Integer
            If optAllProducts.Checked = True Then Exit Sub
            dtItems = grdProducts.DataSource
            intTotalCount = dtItems.Rows.Count
            SelectedProductItemID = "0"
            ListOfSelectedProductDisc = "0"
            ListOfSelectedProductDiscType = "0"
            For intCount As Integer = 0 To intTotalCount - 1
                If CBool(dtItems.Rows(intCount).Item(1)) Then
                    SelectedProductItemID = SelectedProductItemID & "," & dtItems.Rows(intCount).Item(10).ToString
                    ListOfSelectedProductDisc = ListOfSelectedProductDisc & "," & dtItems.Rows(intCount).Item(5).ToString

                    ' A checked product whose type is blank or still shows the combo's placeholder
                    ' text reopens the product selector and aborts by throwing, which leaves the
                    ' lists partly built.
                    If dtItems.Rows(intCount).Item(6).ToString = String.Empty Or dtItems.Rows(intCount).Item(6).ToString = ModUtlVariables.gstrComboZeroIndexString Then

                        btnSelectedProducts_Click(Nothing, Nothing)

                        Throw New Exception("Discount Type is not selected for the selected product;selection missing in Product List/Grid")
                    End If
                    ' The type is read from the displayed grid row's cell 6. If it is not numeric,
                    ' the form-level discount type is used instead; if it is numeric, the table's
                    ' column 6 value is used.
                    If Not IsNumeric(grdProducts.GetRow(intCount).Cells(6).Value.ToString()) Then

                        ListOfSelectedProductDiscType = ListOfSelectedProductDiscType & "," & cboDiscountType.SelectedValue

                    Else
                        ListOfSelectedProductDiscType = ListOfSelectedProductDiscType & "," & dtItems.Rows(intCount).Item(6).ToString
                    End If
                End If
            Next intCount
        Catch ex As Exception
            Throw ex
        Finally
            ' Setting the local to Nothing only drops this method's reference; the grid keeps its
            ' data source.
            If Not dtItems Is Nothing Then
                dtItems = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the form to a blank Add state. The primary key and the clear-grid flag are reset,
    ''' text boxes are emptied, every option falls back to "All", both combos go to index 0, the day
    ''' list and shop grid are repopulated, and security is applied for Cancel before the mode is
    ''' set to Add.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            intPKID = Nothing
            blnClearGridPressed = False
            With Me
                .txtDiscName.Text = String.Empty
                .txtCode.Text = String.Empty
                .txtSortOrder.Text = 0
                .txtComments.Text = String.Empty
                .txtDiscName.Text = String.Empty
                .txtDiscPer.Text = String.Empty
                .txtMultiTask.Text = String.Empty
                ' The default period starts on the server's current date and ends six days later,
                ' so it covers seven calendar days counted inclusively.
                .dtpStartDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date
                .dtpEndDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date.AddDays(6)
                ' Set as values: Mono's DateTimePicker takes Text only in its custom format (hh:mm tt).
                .dtpStartTime.Value = CDate(DAL.CBOCollectionDAL.GetServerDateTime.Date & " " & "12:01 AM")

                ' The default time window spans almost the whole day, from 12:01 AM to 11:59 PM.
                .dtpEndTime.Value = CDate(DAL.CBOCollectionDAL.GetServerDateTime.Date & " " & "11:59 PM")

                .chkAllTimes.Checked = True
                .optAllDays.Checked = True
                .optAllProducts.Checked = True
                .optAllShops.Checked = True
                .ChkDiscCategory.Checked = False
                .optAllSale.Checked = True
                .cboDiscountType.SelectedIndex = 0
                .cboChargeTo.SelectedIndex = 0
                txtDiscName.Focus()
                PopulateDaysList()
                poulateShopGrid()
                ApplySecurity(EnumDataMode.Cancel, "")
                PvtMODE = EnumDataMode.Add

                grpProdCtrlContainer.Visible = False
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Returns True only when DiscountDAL.Add succeeds; in every other case the function result
    ''' stays at False. The model saved is the one FillModel built inside IsValidate.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

        Try

            If IsValidate(EnumDataMode.Add) Then

                Dim strBox As DialogResult = DialogResult.Yes

                ' Without the confirmation setting, the dialog result stays Yes and the save goes
                ' ahead without asking.
                If gblnShowSaveConfirmationMessages Then
                    strBox = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If

                If strBox = DialogResult.Yes Then
                    Application.DoEvents()

                    ShowProgressBar(GetMessageString("gMsgSavingRecInfo"), Me)
                    Application.DoEvents()

                    If New DAL.DiscountDAL().Add(mobjModel) Then
                        Save = True
                        Application.DoEvents()
                        blnIsControlReset = True
                        GetAllRecords()
                        Application.DoEvents()

                        ' The new record is located by matching its name against column 1, and the
                        ' first row with that name is selected.
                        Dim i As Int16

                        For i = 0 To grdAllRecords.RowCount - 1
                            If grdAllRecords.GetRow(i).Cells(1).Value = mobjModel.DiscountName Then
                                grdAllRecords.Row = i
                                Exit For
                            End If
                        Next

                        Application.DoEvents()
                        ' ReSetControls runs after the row search, because it clears the name
                        ' fields the search reads from the model's source controls.
                        ReSetControls()
                        blnIsControlReset = False
                        Application.DoEvents()
                    End If
                End If

            End If
            Application.DoEvents()
            EndProgressBar(Me)
        Catch ex As Exception

            ' Duplicate-name and duplicate-code errors are recognised by comparing their message
            ' text and are shown to the user, so Save returns False. Any other error is rethrown.
            ' The Finally block closes the progress bar on every path.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
            Else
                Throw ex
            End If
        Finally
            EndProgressBar(Me)
        End Try
    End Function


    ''' <summary>
    ''' Add disables the four record-navigation buttons and Edit enables them; any other mode, such
    ''' as None from SetNavigation, leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.Add Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Edit Then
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
    ''' Unlike Save, Update always asks for confirmation. On success it reloads the list, reselects
    ''' the edited row by ID and raises the selection-changed handler so the form shows that row.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            Cursor = Cursors.WaitCursor
            If IsValidate(EnumDataMode.Edit) Then
                Dim strBox As DialogResult = DialogResult.Yes
                strBox = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)

                If strBox = DialogResult.Yes Then
                    Application.DoEvents()
                    ShowProgressBar(GetMessageString("gMsgUpdatingRecInfo"), Me)
                    Application.DoEvents()

                    If New DAL.DiscountDAL().Update(mobjModel) Then
                        Update = True
                        Application.DoEvents()
                        ' This local hides the form's intPKID field inside this block, so the
                        ' field itself is not changed here.
                        Dim intPKID As Integer
                        intPKID = mobjModel.DiscountID
                        Application.DoEvents()
                        blnIsControlReset = True
                        GetAllRecords()
                        blnIsControlReset = False

                        ' The saved ID is written back to mobjModel after the reload, and the row
                        ' search below matches it against column 0.
                        mobjModel.DiscountID = intPKID
                        Application.DoEvents()

                        Dim i As Int16

                        For i = 0 To grdAllRecords.RowCount - 1
                            If grdAllRecords.GetRow(i).Cells(0).Value = mobjModel.DiscountID Then
                                grdAllRecords.Row = i
                                Exit For
                            End If
                        Next

                        Application.DoEvents()
                        ' The selection-changed handler is called directly, with no sender or
                        ' arguments, so the controls are reloaded from the newly selected row.
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        Application.DoEvents()
                        EndProgressBar(Me)
                        If gblnShowAfterUpdateMessages Then
                            ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                        End If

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
        Finally
            EndProgressBar(Me)
            Cursor = Cursors.Default

        End Try
    End Function
    ''' <summary>
    ''' When the record count exceeds EnumValue.First, navigation is enabled as in Edit mode and the
    ''' list grid is enabled. Otherwise None is passed, which leaves the buttons unchanged, and the
    ''' grid is disabled.
    ''' </summary>
    Private Sub SetNavigation()
        Try
            If grdAllRecords.RecordCount > EnumValue.First Then
                SetNavigationButtons(EnumDataMode.Edit)
                grdAllRecords.Enabled = True

            Else
                SetNavigationButtons(EnumDataMode.None)
                grdAllRecords.Enabled = False

            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try

            ' The stored "Version" configuration value is decrypted, converted to Double and
            ' compared with the Shop program version. In that version, users in a shop-type group
            ' are forced to all shops and cannot change the shop choice.
            If CDbl(Utility.Utility.DecryptWithALP(Utility.Utility.GetSystemConfigurationValue("Version"))) = EnumProgramVersion.Shop Then
                If gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Shop Then
                    optAllShops.Checked = True
                    grpShop.Enabled = False
                End If
            End If
            ' The product group and its selection control are given fixed sizes every time this
            ' runs.
            grpProducts.Width = 806
            grpProducts.Height = 501
            ctrlProductSelection.Width = 752
            ctrlProductSelection.Height = 312

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True as soon as any product row has column 1 checked. An empty table, or one with no
    ''' checked rows, gives False. It also resets intDiscountType to 0 as a side effect.
    ''' </summary>
    Private Function ISProductSelected() As Boolean

        Dim I As Integer
        Dim dtItems As New DataTable
        Dim intTotalCount As Integer
        Try
            dtItems = grdProducts.DataSource
            intTotalCount = dtItems.Rows.Count
            intDiscountType = 0
            For intCount As Integer = 0 To intTotalCount - 1
                If CBool(dtItems.Rows(intCount).Item(1)) Then

                    I = I + 1
                    Return True
                End If
            Next intCount
            If I > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If Not dtItems Is Nothing Then
                dtItems = Nothing
            End If
        End Try
    End Function

    Private Function ISShopSelected() As Boolean
        Dim dtItems As New DataTable
        Dim intTotalCount As Integer
        Dim intSelectedCount As Integer
        Try
            dtItems = grdShops.DataSource
            ' Pending check-box edits are committed first, so the loop reads the values the user
            ' last set.
            dtItems.AcceptChanges()
            intTotalCount = dtItems.Rows.Count
            intSelectedCount = 0
            For intCount As Integer = 0 To intTotalCount - 1

                ' Shops are marked as selected in column 0, whereas products use column 1; the
                ' function returns True at the first checked shop.
                If CBool(dtItems.Rows(intCount).Item(0)) Then

                    intSelectedCount = intSelectedCount + 1
                    Return True

                End If
            Next intCount

            If intSelectedCount > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If Not dtItems Is Nothing Then
                dtItems = Nothing
            End If
        End Try
    End Function


#End Region

End Class
