' Handles the purchase order screen's reset, button enabling, validation, model building and
' saving. Save and Update both call IsValidate first. IsValidate runs the field checks and then
' FillModel, which rebuilds the shared mobjModel from the header controls and the detail grid rows
' through FillNewModel or FillUpdateModel. Only after that do Save and Update pass mobjModel to
' PurchaseOrderDAL, reload the list grid, select the saved order again and show its detail.
' intPkId, Mode/LastMode and mobjControlList are form-level state that these methods read and set.
#Region "Imports"
Imports System.Data
Imports System.Data.SqlClient
Imports System
Imports Utility.Utility
Imports DAL
Imports Model
Imports Janus.Windows.GridEX
Imports Utility.ModUtlGlobalFunctions
Imports Utility.ModUtlVariables
Imports System.Drawing
Imports System.Drawing.Image
#End Region

Partial Public Class frmPurchaseOrder
    Inherits System.Windows.Forms.Form

#Region "Functions/Methods"

#Region "Clear Screen Controls"

    ''' <summary>
    ''' Puts the form back into new-entry state: clears the header fields and product selector,
    ''' resets the dates to the server date, applies New_Mode button rules and reloads the detail
    ''' grid. The Condition argument is not read here, so Save's integer argument has no effect on
    ''' what is reset.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

        Try
            ' Mode is set first because ApplySecurity(Mode) further down uses it to decide which
            ' buttons to enable.
            Mode = EnumDataMode.New_Mode
            grdDtlRecords.DataSource = Nothing
            ' Clearing intPkId means FillUpdateModel would no longer point at the order that was
            ' shown before the reset.
            intPkId = 0
            txtRefNo.Text = String.Empty
            ' Index 0 is the empty choice; IsValidate rejects any SelectedIndex of 0 or less as
            ' "no supplier".
            cboSupplier.SelectedIndex = 0

            ' Both dates come from the server clock rather than the workstation clock, so a new
            ' order starts with issue date equal to delivery date, which passes the date check in
            ' IsValidate.
            dtpIssueDate.Value = CBOCollectionDAL.GetServerDateTime().Date
            dtpDeliveryDate.Value = CBOCollectionDAL.GetServerDateTime().Date
            txtAddress.Text = String.Empty

            uiCtrlProductCode.Text = String.Empty
            rdoMin.Checked = True
            chkPOStatus.Checked = False

            cboSupplier.Focus()
            txtPONo.Text = String.Empty
            '------------------ for specifing Product -----------------
            uiCtrlProductCode.ProductCode = String.Empty
            uiCtrlProductCode.Text = String.Empty
            uiCtrlProductCode.ProductID = 0
            uiCtrlProductCode.SizeID = 0
            uiCtrlProductCode.CombinitionID = 0
            uiCtrlProductCode.ProductItemID = 0
            uiCtrlProductCode.EditMask = GetProductCodeMask(False)

            gboxProduct.Enabled = True
            gboxLevel.Enabled = True
            ' The handler is detached before unchecking so the reset does not run
            ' chk_Munfacturer_CheckedChanged. It is attached again right after, so user clicks
            ' still trigger it.
            RemoveHandler chk_Munfacturer.CheckedChanged, AddressOf chk_Munfacturer_CheckedChanged
            chk_Munfacturer.Checked = False
            uiCtrlProductCode.Enabled = True
            AddHandler chk_Munfacturer.CheckedChanged, AddressOf chk_Munfacturer_CheckedChanged

            lblCode.Text = "0000000-000-000"
            UiCtrlGridBar1.txtGridTitle.Text = ""
            TabPurchaseOrder.TabIndex = 0
            cboSupplier.Focus()
            ApplySecurity(Mode)
            ' Runs after the detail DataSource has been cleared and the mode has been set, so the
            ' grid is rebuilt for a new order.
            GetDetailRecords()
            TabPurchaseOrder.SelectTab(0)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub
#End Region

#Region "Apply Security"
    ''' <summary>
    ''' Enables or disables toolbar, print and grid-bar buttons for the given mode. A button that
    ''' needs permission is turned on only when mobjControlList returns an entry for its name; when
    ''' the lookup returns Nothing, the button stays off.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

        Try
            ' LastMode keeps the mode most recently applied for other code on the form to read.
            LastMode = Mode
            ' Modes are compared by their enum names. A mode that matches none of the four
            ' branches changes only the grid-bar export and print buttons handled at the end.
            If Mode.ToString = EnumDataMode.View.ToString Then

                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                ' View mode uses the Edit navigation rules while leaving every data-changing
                ' button disabled.
                SetNavigationButtons(EnumDataMode.Edit)

                grdAllRecords.Enabled = True
                btn_LoadProducts.Enabled = False
            ElseIf Mode.ToString = EnumDataMode.New_Mode.ToString Then
                btnCriteriaLoader.Enabled = True
                btnNew.Enabled = False
                If mobjControlList("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If

                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = True
                btn_LoadProducts.Enabled = True

                '----- for Purchase Order Report
                If Utility.GetSystemConfigurationValue("BussinessType").ToUpper = "Pharmacy".ToUpper Then
                    btnPrintPO.Enabled = False
                    btnPrintPONew.Visible = False
                    rptPONew.Visible = False
                    chkProductPrice.Visible = False 'disable buttons that are not using
                    ChkProductPicture.Visible = False
                Else
                    btnPrintPO.Enabled = False
                    btnPrintPONew.Enabled = False
                    rptPONew.Enabled = False
                End If
                '--- enable and disable security on Grid Bar
                If mobjControlList("btnPrint") Is Nothing Then
                    UiCtrlGridBar1.btnPrint.Enabled = False
                    UiCtrlGridBar2.btnPrint.Enabled = False
                Else
                    UiCtrlGridBar1.btnPrint.Enabled = True
                    UiCtrlGridBar2.btnPrint.Enabled = True
                End If

                If mobjControlList("btnExport") Is Nothing Then
                    UiCtrlGridBar1.btnExport.Enabled = False
                    UiCtrlGridBar2.btnExport.Enabled = False
                Else
                    UiCtrlGridBar1.btnExport.Enabled = True
                    UiCtrlGridBar2.btnExport.Enabled = True
                End If
                '--------------------------
                SetNavigationButtons(Mode)
                ' The list grid is locked while a new order is being entered, so picking a row
                ' cannot replace the form contents.
                grdAllRecords.Enabled = False

            ElseIf Mode.ToString = EnumDataMode.Edit.ToString Then
                btnCriteriaLoader.Enabled = False
                btn_LoadProducts.Enabled = False
                btnNew.Enabled = True

                btnSave.Enabled = False
                '--------------btnUpdate
                If mobjControlList("btnUpdate") Is Nothing Then
                    btnUpdate.Enabled = False
                Else
                    btnUpdate.Enabled = True
                End If
                '--------------btnDelete
                If mobjControlList("btnDelete") Is Nothing Then
                    btnDelete.Enabled = False
                Else
                    btnDelete.Enabled = True
                End If
                btn_LoadProducts.Enabled = False
                btnCancel.Enabled = False

                '--------------btnPrint
                If mobjControlList("btnPrint") Is Nothing Then
                    UiCtrlGridBar1.btnPrint.Enabled = False
                    ' The business type decides between hiding and disabling, in the same way as
                    ' in New mode. Without the btnPrint entry, every PO print control stays
                    ' disabled.
                    If Utility.GetSystemConfigurationValue("BussinessType").ToUpper = "Pharmacy".ToUpper Then
                        btnPrintPO.Enabled = False
                        btnPrintPONew.Visible = False
                        rptPONew.Visible = False
                        chkProductPrice.Visible = False
                        ChkProductPicture.Visible = False
                    Else
                        btnPrintPO.Enabled = False
                        btnPrintPONew.Enabled = False
                        rptPONew.Enabled = False
                    End If
                Else
                    UiCtrlGridBar1.btnPrint.Enabled = True
                    ' With print permission, btnPrintPO is enabled for every business type, but
                    ' the alternate report controls appear only outside Pharmacy.
                    If Utility.GetSystemConfigurationValue("BussinessType").ToUpper = "Pharmacy".ToUpper Then
                        btnPrintPO.Enabled = True
                        btnPrintPONew.Visible = False
                        rptPONew.Visible = False
                        chkProductPrice.Visible = False
                        ChkProductPicture.Visible = False
                    Else
                        btnPrintPO.Enabled = True
                        btnPrintPONew.Enabled = True
                        rptPONew.Enabled = True
                    End If
                End If

                '-------------
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()
            ElseIf Mode.ToString = EnumDataMode.Delete.ToString Then
                btnNew.Enabled = True

                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False

                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True

                grdAllRecords.Focus()
            End If

            ' This final pass runs for every mode, so the permission lookups on grid bar 1
            ' override anything a branch above set. Grid bar 2 is handled only inside the New
            ' branch.
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If

        Catch ex As Exception

            ShowErrorMessage(ex.Message)
        End Try

    End Sub

#End Region

#Region "Is Validate"
    ''' <summary>
    ''' Returns True only when every check passes. It also rebuilds mobjModel through FillModel, so
    ''' callers must call it before handing mobjModel to the DAL. When the Condition is
    ''' "BackEndDeleteValidation", the field checks and the zero-price and zero-quantity prompts are
    ''' skipped, and the DAL delete check decides the result.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

        Try
            ' The field checks run for New mode, and for Edit mode only when no Condition is
            ' given.
            If Mode = EnumDataMode.New_Mode Or (Mode = EnumDataMode.Edit And Condition = "") Then

                If gObjUserInfo.ShopInfo.ShopID = 0 Then
                    ShowInformationMessage(GetMessageString("gMsgShopSelectionValidation"))
                    Return False
                End If

                If cboSupplier.SelectedIndex <= 0 Then
                    ShowInformationMessage(GetMessageString("gMsgSupplierValidation"))
                    cboSupplier.Focus()
                    Return False
                End If

                If grdDtlRecords.RecordCount = 0 Then
                    ShowInformationMessage(GetMessageString("gMsgOneRecordValidation"))
                    uiCtrlProductCode.Focus()
                    Return False
                End If

                ' VB's And binds tighter than Or, so this reads as (New and total of column 13 ≤
                ' 0) or (Edit and total of column 10 ≤ 0). Column 13 holds the new-order quantity
                ' and column 10 the edited quantity, matching the columns FillNewModel and
                ' FillUpdateModel read.
                If CInt(Val(grdDtlRecords.GetTotalRow().Cells.Item(13).Text)) <= 0 And Mode = EnumDataMode.New_Mode Or CInt(Val(grdDtlRecords.GetTotalRow().Cells.Item(10).Text)) <= 0 And Mode = EnumDataMode.Edit Then
                    ShowInformationMessage(GetMessageString("gMsgQtyZeroValidation"))
                    SendKeys.Send("{F9}")

                    Return False
                End If

                ' Column 11 of the selected list row holds the stored status text. An order
                ' already stored as "Close" cannot be saved again while the status box is checked.
                If Mode = EnumDataMode.Edit AndAlso grdAllRecords.GetValue(11).ToString() = "Close" AndAlso chkPOStatus.Checked Then
                    ShowInformationMessage(GetMessageString("gMsgCntUpdClosedPO"))
                    Return False
                End If

                ' The check compares calendar dates: equal dates pass, and only a delivery date
                ' before the issue date is rejected.
                If dtpIssueDate.Value.Date > dtpDeliveryDate.Value Then
                    ShowInformationMessage(GetMessageString("gMsgDeliveryDtMustGrtThenOrdDt"))
                    dtpDeliveryDate.Focus()
                    Return False
                End If


            End If

            ' The zero-price and zero-quantity prompts only warn; answering Yes lets validation
            ' continue.
            If Condition <> "BackEndDeleteValidation" Then
                If ZeroRate() Then
                    If ShowConfirmationMessage(GetMessageString("gMsgProductZeroPrice"), MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                        Return False
                    End If
                End If
            End If

            If Condition <> "BackEndDeleteValidation" Then
                If CheckZeroQty() Then
                    If ShowConfirmationMessage(GetMessageString("gMsgPOZeroQty"), MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                        Return False
                    End If
                End If
            End If

            ' Any mode other than New_Mode builds the update model, so delete validation (default
            ' Mode View) also fills mobjModel from the current intPkId and the detail grid.
            FillModel(Mode)

            If Condition = "BackEndDeleteValidation" Then

                ' A closed order is refused here, before the DAL delete check is reached.
                If grdAllRecords.GetValue(11) = "Close" Then
                    ShowInformationMessage(GetMessageString("gMsgCntDeletePO"))
                    Return False
                End If

                Try
                    Return (New PurchaseOrderDAL()).IsValidateForDelete(mobjModel)
                Catch ex As Exception
                    ' The exception message is used as a message key for GetMessageString, and
                    ' validation then returns False.
                    ShowInformationMessage(GetMessageString(ex.Message))
                    Return False
                End Try

            Else
                ' The DAL result is discarded, so IsValidateForSave stops the save only by
                ' throwing. That exception reaches the outer Catch, which shows the message and
                ' lets the function end with VB's default return value, False.
                Call New PurchaseOrderDAL().IsValidateForSave(mobjModel)
                Return True
            End If
        Catch ex As Exception

            ShowErrorMessage(ex.Message)
        End Try

    End Function
#End Region

#Region "Fill Model"

    ''' <summary>
    ''' Empty implementation for the interface; the work is done by the overload that takes a mode.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
    End Sub
    ''' <summary>
    ''' Sends New_Mode to FillNewModel and every other mode to FillUpdateModel. Errors thrown while
    ''' building are shown here and not passed on, so IsValidate still continues with whatever
    ''' mobjModel holds.
    ''' </summary>
    Public Sub FillModel(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "")

        Try

            If Mode = EnumDataMode.New_Mode Then
                FillNewModel()

            Else
                FillUpdateModel()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

#End Region

#Region "Fill Model For Update"
    ''' <summary>
    ''' Builds a new mobjModel for an existing order from intPkId, the header controls and each grid
    ''' row that has a non-zero edited quantity. Extra pricing fields are read only for lines that
    ''' have no detail id yet.
    ''' </summary>
    Public Sub FillUpdateModel()
        Dim i As Integer
        Dim mdtpDeliveryTime As DateTime
        Dim mDT As DataTable
        Try
            mobjModel = New PurchaseOrder

            mdtpDeliveryTime = CBOCollectionDAL.GetServerDateTime()

            With mobjModel
                .po_id = intPkId
                ' The existing PO number is taken from the text box; CInt throws when the box is
                ' empty or not numeric.
                .po_no = CInt(txtPONo.Text)
                ' Combines the chosen issue date with the server's current time of day, formatted
                ' as 12-hour time with AM/PM, into one string.
                .po_date = dtpIssueDate.Value.Date & " " & Format(mdtpDeliveryTime, "hh:mm:ss tt")
                .supplier_id = cboSupplier.SelectedValue
                ' A checked status box stores 2 and an unchecked box stores 1.
                .status = IIf(chkPOStatus.Checked = True, 2, 1)
                .po_type = EnumTransactionType.Purchase.ToString
                .Delivery_Date = dtpDeliveryDate.Value.Date

                .Destination_address = txtAddress.Text
                .comments = ""
                .po_ref_no = txtRefNo.Text
                'resolve issue when user change shop its not posting required data to shop account
                .shop_id = gObjUserInfo.ShopInfo.ShopID
                ' UserType is "Shop" for shop user groups and "HO" for any other group, and each
                ' detail line copies it.
                .UserType = IIf(gObjUserInfo.GroupInfo.GroupType = UserGroupType.Shop, "Shop", "HO")
                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                .ActivityLog.ScreenTitle = TabPgPurchaseOrder.Text 'ScreenTitle
                .ActivityLog.LogGroup = "Purchase" 'LogGroup
                .ActivityLog.UserID = gObjUserInfo.UserID

                For i = 0 To grdDtlRecords.RowCount - 1
                    ' Group and column header rows are skipped. Setting Row makes row i current,
                    ' because GetValue reads from the current row.
                    If grdDtlRecords.GetRow(i).RowType <> RowType.GroupHeader AndAlso grdDtlRecords.GetRow(i).RowType <> RowType.ColHeader Then
                        grdDtlRecords.Row = i
                        ' Lines whose column 10 quantity is 0 are left out of the update.
                        If Convert.ToInt32(grdDtlRecords.GetValue(10)) <> 0 Then

                            .PODetail = New PurchaseOrderDetail()
                            .PODetail.po_id = intPkId
                            .PODetail.UserType = .UserType
                            Try
                                ' Column 0 holds the saved detail id. A value that cannot be
                                ' converted becomes 0, which marks the line as not yet saved.
                                .PODetail.po_detail_id = Convert.ToDouble(grdDtlRecords.GetValue(0))
                            Catch ex As Exception
                                .PODetail.po_detail_id = 0
                            End Try
                            .PODetail.product_item_id = Convert.ToDouble(grdDtlRecords.GetValue(1).ToString)
                            .PODetail.po_qty = Convert.ToDouble(grdDtlRecords.GetValue(10))
                            .PODetail.Comments = grdDtlRecords.GetValue(15).ToString
                            .PODetail.Product_Unit_Price = Convert.ToDouble(grdDtlRecords.GetValue(9))
                            .PODetail.shop_id = gObjUserInfo.ShopInfo.ShopID
                            ' Only unsaved lines read unit, factor, rates, tax and supplier code
                            ' from the DataTable behind the grid. This relies on grid row i
                            ' matching DataTable row i, and AcceptChanges commits pending edits in
                            ' that table first.
                            If .PODetail.po_detail_id = 0 Then
                                mDT = grdDtlRecords.DataSource
                                mDT.AcceptChanges()
                                .PODetail.Purchase_Unit = mDT.Rows(i).Item("Product Unit")
                                'Take purchase factor for legancy records which was saved befour setting purchase factor
                                Try
                                    ' A missing or unconvertible purchase factor falls back to 1,
                                    ' so quantities are then taken as already being in base units.
                                    .PODetail.Purchase_factor = Convert.ToDouble(mDT.Rows(i).Item("Purchase Factor"))
                                Catch ex As Exception
                                    .PODetail.Purchase_factor = 1
                                End Try
                                .PODetail.Net_Unit_Rate = Convert.ToDouble(mDT.Rows(i).Item("ProductNRate"))
                                .PODetail.SaleTax = Convert.ToDouble(mDT.Rows(i).Item("Sales Tax"))
                                .PODetail.Product_Retail_Price = Convert.ToDouble(grdDtlRecords.GetValue("Product Price"))
                                .PODetail.Supplier_Article_code = mDT.Rows(i).Item("Supplier Code")
                            End If
                            ' PODetail is reused as a working object for each line, and every
                            ' filled line is added to the PurchaseOrderDetail collection.
                            .PurchaseOrderDetail.Add(.PODetail)
                        End If
                    End If

                Next
            End With
        Catch ex As Exception
            ' Passes the failure up to FillModel, which shows it to the user.
            Throw ex

        End Try


    End Sub
#End Region

#Region "Fill Model for New"
    ''' <summary>
    ''' Builds mobjModel for a new order: it asks the DAL for a PO number, reads the header controls
    ''' and adds a detail line for each grid row with a non-zero quantity in column 13.
    ''' </summary>
    Public Sub FillNewModel()
        Dim i As Integer
        Dim mdtpDeliveryTime As DateTime
        Try
            mobjModel = New PurchaseOrder
            mdtpDeliveryTime = CBOCollectionDAL.GetServerDateTime()

            With mobjModel
                .po_no = PurchaseOrderDAL.GetPONo(.UserType, gObjUserInfo.ShopInfo.ShopID)
                .po_date = dtpIssueDate.Value.Date & " " & Format(mdtpDeliveryTime, "hh:mm:ss tt")
                ' The radio buttons are tested in this order: Max, Min, Sale, None. If none of
                ' them is checked, the level is "Opt". Only new orders set po_inv_level.
                .po_inv_level = IIf(rdoMax.Checked, "Max", IIf(rdoMin.Checked, "Min", IIf(rdo_Sale.Checked, "Sale", IIf(rdo_None.Checked, "None", "Opt"))))
                .supplier_id = cboSupplier.SelectedValue
                .status = IIf(chkPOStatus.Checked = True, 2, 1)
                .po_type = EnumTransactionType.Purchase.ToString

                .Delivery_Date = dtpDeliveryDate.Value.Date
                .Destination_address = txtAddress.Text
                .po_ref_no = txtRefNo.Text
                .comments = ""

                'resolve issue when user change shop its not posting required data to shop account
                .shop_id = gObjUserInfo.ShopInfo.ShopID
                .UserType = IIf(gObjUserInfo.GroupInfo.GroupType = UserGroupType.Shop, "Shop", "HO")
                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                .ActivityLog.ScreenTitle = TabPgPurchaseOrder.Text 'ScreenTitle
                .ActivityLog.LogGroup = "Purchase" 'LogGroup
                .ActivityLog.UserID = gObjUserInfo.UserID

                For i = 0 To grdDtlRecords.RowCount - 1
                    If grdDtlRecords.GetRow(i).RowType <> RowType.GroupHeader AndAlso grdDtlRecords.GetRow(i).RowType <> RowType.ColHeader Then

                        grdDtlRecords.Row = i
                        ' The quantity is converted with Convert.ToInt32 before the zero test. A
                        ' numeric cell such as 0.4 rounds to 0, so that row is left out even
                        ' though it is not empty.
                        If Convert.ToInt32(grdDtlRecords.GetValue(13)) <> 0 Then
                            .PODetail = New PurchaseOrderDetail()
                            .PODetail.UserType = .UserType
                            ' In the new-order grid, column 0 holds the product item id; in the
                            ' edit grid the same column holds the detail id.
                            .PODetail.product_item_id = Convert.ToInt32(grdDtlRecords.GetValue(0).ToString)
                            .PODetail.po_qty = Convert.ToDouble(grdDtlRecords.GetValue(13))
                            .PODetail.Comments = grdDtlRecords.GetValue(15).ToString
                            .PODetail.Product_Unit_Price = Convert.ToDouble(grdDtlRecords.GetValue(5))
                            .PODetail.Purchase_Unit = grdDtlRecords.GetValue(8).ToString

                            'Take purchase factor for legancy records which was saved befour setting purchase factor
                            Try
                                ' Same fallback as in FillUpdateModel: a missing or invalid
                                ' purchase factor becomes 1.
                                .PODetail.Purchase_factor = Convert.ToDouble(grdDtlRecords.GetValue(16))
                            Catch ex As Exception
                                .PODetail.Purchase_factor = 1
                            End Try
                            .PODetail.Net_Unit_Rate = Convert.ToDouble(grdDtlRecords.GetValue(7))
                            .PODetail.SaleTax = Convert.ToDouble(grdDtlRecords.GetValue(6))
                            .PODetail.Product_Retail_Price = Convert.ToDouble(grdDtlRecords.GetValue(18))
                            .PODetail.Supplier_Article_code = grdDtlRecords.GetValue(17).ToString()
                            .PODetail.shop_id = gObjUserInfo.ShopInfo.ShopID
                            .PurchaseOrderDetail.Add(.PODetail)
                        End If
                    End If
                Next

            End With
        Catch ex As Exception
            Throw ex

        End Try
    End Sub
#End Region

#Region "Save"
    ''' <summary>
    ''' Validates in New mode, which also builds mobjModel, and asks for confirmation only when
    ''' gblnShowSaveConfirmationMessages is set; otherwise Result stays Yes. After a successful Add,
    ''' it reloads the list, selects the saved order and resets the form for the next entry.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

        Try
            If Not (IsValidate(EnumDataMode.New_Mode)) Then Exit Function
            Dim Result As DialogResult = Windows.Forms.DialogResult.Yes
            Dim i As Short

            If gblnShowSaveConfirmationMessages Then
                Result = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
            End If

            If Result = Windows.Forms.DialogResult.Yes Then

                If (New PurchaseOrderDAL()).Add(mobjModel) Then
                    GetAllRecords()
                    ' Finds the row whose cell 1 equals mobjModel.po_id and makes it current, so
                    ' ShowDetail displays the saved order.
                    For i = 0 To grdAllRecords.RowCount - 1
                        If grdAllRecords.GetRow(i).Cells(1).Value = mobjModel.po_id Then
                            grdAllRecords.Row = i
                            Exit For
                        End If
                    Next

                    chk_Munfacturer.Checked = False
                    ShowDetail()
                    ' The reset comes after ShowDetail, so the form ends up empty and in New mode.
                    ReSetControls(CInt(EnumDataMode.New_Mode))
                End If
            End If

        Catch ex As Exception
            ' Both branches show the message and move focus to the reference number; they differ
            ' only in the order of those two steps.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                txtRefNo.Focus()
            Else
                txtRefNo.Focus()
                ShowErrorMessage(ex.Message)
            End If


        End Try

    End Function
#End Region


#Region "Update"

    ''' <summary>
    ''' Saves changes to the selected order. Confirmation is always asked here, unlike Save. After a
    ''' successful DAL update, it reloads the list, selects the order again and shows its detail.
    ''' The after-update message appears only when gblnShowAfterUpdateMessages is set.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

        Try
            ' On tab 1, ShowDetail("ButtonClick") runs first so that the detail grid holds the
            ' selected order before IsValidate reads it.
            If (TabPurchaseOrder.SelectedIndex = 1) Then
                ShowDetail("ButtonClick")
            End If

            If Not (IsValidate(EnumDataMode.Edit)) Then Exit Function
            Dim Result As DialogResult = Windows.Forms.DialogResult.Yes
            Dim i As Short

            Result = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
            If Result = Windows.Forms.DialogResult.Yes Then
                If (New PurchaseOrderDAL()).Update(mobjModel) Then
                    GetAllRecords()
                    For i = 0 To grdAllRecords.RowCount - 1
                        If grdAllRecords.GetRow(i).Cells(1).Value = mobjModel.po_id Then
                            grdAllRecords.Row = i
                            Exit For
                        End If
                    Next
                    ' The manufacturer box is unchecked before ShowDetail, so its CheckedChanged
                    ' handler can react before the detail is shown again.
                    chk_Munfacturer.Checked = False
                    ShowDetail()
                    If gblnShowAfterUpdateMessages Then ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                End If
            End If

        Catch ex As Exception
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                txtRefNo.Focus()
            Else
                txtRefNo.Focus()
                ShowErrorMessage(ex.Message)
            End If

        End Try

    End Function
#End Region

#End Region

End Class
