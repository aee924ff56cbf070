' Runs a Windows Forms screen for maintaining customer types: it lists existing types in
' grdAllRecords, loads the selected row into the edit controls, and sends a filled
' Model.CustomerType to CustomerTypeDAL for add, update and delete. Form load reads two
' configuration switches, "Multiple_Customer_Disc" and "MemberClubPointSystemAvailable", which
' decide whether per-line-item discounts and the loyalty-club customer list are shown. With
' multiple discounts on, the discount grid is encoded into the comments field as "id,discount|"
' pairs and decoded again on selection. Each action validates, fills the model, confirms with the
' user, calls the DAL, reloads the grid, reselects a row and reapplies button security.
Option Explicit On

Imports System.Data
Imports DAL
Imports Model
Imports Utility
Imports Microsoft.Jet.OLEDB

Public Class frmCustomerType
    Implements IGeneral

    ''' <summary>
    ''' Controls the current user is permitted to use, keyed by control name; ApplySecurity enables
    ''' Save, Update, Delete, Export and Print only when the name is present, so it must be loaded
    ''' before the first ApplySecurity call.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    Private mobjModel As Model.CustomerType
    ''' <summary>
    ''' Id of the record being edited; 0 marks a new, unsaved record and is set back to 0 by
    ''' ReSetControls.
    ''' </summary>
    Private intPkId As Int32
    ''' <summary>
    ''' Holds the encoded line-item discount string built by GetData, which FillModel stores as the
    ''' comments value when multiple discounts are enabled.
    ''' </summary>
    Dim ds As String

    ''' <summary>
    ''' Customer table passed to the DAL with Add and Update; it comes either straight from
    ''' grdLoadCustomers or from AppenedInGrid's de-duplicated copy.
    ''' </summary>
    Public dt As DataTable
    Public dtappend As DataTable
    ''' <summary>
    ''' True only when the "MemberClubPointSystemAvailable" setting is exactly "True"; it gates the
    ''' active flag, the category combo and the imported customer list.
    ''' </summary>
    Dim blnLoyalityClubON As Boolean = False

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    ''' <summary>
    ''' Binds cmbType to a two-row in-memory table: Id 1 "General" and Id 2 "Campaign". The Id
    ''' column is Int64 so that the Convert.ToInt64 value set from the grid in the selection handler
    ''' matches a ValueMember entry.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim dtContych As DataTable
            Dim drContych As DataRow
            Dim CidCol, CnameCol As DataColumn

            'Populate Combo indicating customer is assigned any campaign or not
            dtContych = New DataTable
            CidCol = New DataColumn("Id")
            CidCol.DataType = Type.GetType("System.Int64")
            CnameCol = New DataColumn("Name")
            CnameCol.DataType = Type.GetType("System.String")
            dtContych.Columns.Add(CidCol)
            dtContych.Columns.Add(CnameCol)
            drContych = dtContych.NewRow()
            drContych("Id") = 1
            drContych("Name") = "General"
            dtContych.Rows.Add(drContych)
            drContych = dtContych.NewRow()
            drContych("Id") = 2
            drContych("Name") = "Campaign"
            dtContych.Rows.Add(drContych)
            ' Marks both rows unchanged so the table is a plain lookup with no pending edits.
            dtContych.AcceptChanges()
            cmbType.DisplayMember = "Name"
            cmbType.ValueMember = "Id"
            cmbType.DataSource = dtContych

        Catch ex As Exception
            MessageBox.Show("Error while populating drop down:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Condition "" reloads the customer type list; "grdDiscount" rebuilds the discount grid with
    ''' every line item at zero discount, or hides that grid when multiple discounts are off. Other
    ''' values only refresh the customer type hash table.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Dim objDAL As DAL.CustomerTypeDAL
        Dim dtResults As DataTable
        Dim ds As DataTable
        Dim objLineItemDAL As LineItemDAL
        Try
            ' Each load has its own Try so a failure is shown to the user without stopping the
            ' hash table refresh below.
            If Condition = "" Then

                Try
                    objDAL = New DAL.CustomerTypeDAL
                    dtResults = objDAL.GetAll("")

                    Me.grdAllRecords.DataSource = dtResults
                    Me.grdAllRecords.RetrieveStructure()
                    ApplyGridSettings("grdAllRecords")
                Catch ex As Exception
                    ShowErrorMessage(ex.Message)
                End Try

            End If
            If Condition = "grdDiscount" Then
                ' The setting is compared as the exact string "True"; any other value, including
                ' "true", hides the discount grid.
                If Utility.GetSystemConfigurationValue("Multiple_Customer_Disc") = "True" Then
                    grdDiscount.Location = New Point(125, 97)

                    Try

                        objLineItemDAL = New LineItemDAL
                        ' The literal 0.00 versus 0 decides whether the Discount % column comes
                        ' back as a decimal or an integer, which is what lets the grid accept
                        ' fractional discounts.
                        If CBool(GetSystemConfigurationValue("isEnableDecimalPoint")) = True Then
                            ds = New DAL.DALReports().GetDataTable("Select line_item_id,field_name As [Line Item Name],0.00 as [Discount %] from dbo.tblDefLineItems", Nothing, CommandType.Text)
                        Else
                            ds = New DAL.DALReports().GetDataTable("Select line_item_id,field_name As [Line Item Name],0 as [Discount %] from dbo.tblDefLineItems", Nothing, CommandType.Text)
                        End If

                        ' Every call replaces the grid's rows with zero discounts, so any values
                        ' loaded for a record must be applied after this call, as the selection
                        ' handler does.
                        grdDiscount.DataSource = ds
                        grdDiscount.RetrieveStructure()
                        ApplyGridSettings("grdDiscount")
                    Catch ex As Exception
                        ShowErrorMessage(ex.Message)
                    End Try
                Else
                    grdDiscount.Visible = False
                End If

            End If
            ' Runs after every condition, including the discount grid reload, so the shared
            ' customer type list is refreshed each time the method is called.
            AddCustomerTypeListToHashTable()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Column positions in grdAllRecords as returned by CustomerTypeDAL.GetAll; the grid code
    ''' indexes columns by these numbers, so the order must match the query's column order.
    ''' </summary>
    Private Enum EnumGridCustomerType
        CustomerTypeID = 0
        CustomerTypeName
        CustomerTypeCode
        DiscountPercentage
        PercentageCode
        Comments
        ISReadOnly
        SortOrder
        DefaultValue
        Points
        IsActive
        TypeCategoryID
    End Enum

    ''' <summary>
    ''' Column positions of the discount grid, matching the line_item_id, Line Item Name and
    ''' Discount % select list in GetAllRecords.
    ''' </summary>
    Private Enum EnumGridDiscount
        LineItemId = 0
        LineitemName
        Discount
    End Enum
    ''' <summary>
    ''' Column positions of the imported spreadsheet; the first two are hidden after loading.
    ''' </summary>
    Private Enum EnumGridLoadCustomers
        MemberNo = 0
        ShopCode
        MemberName
        StartDate
        ExpireDate
    End Enum

    ''' <summary>
    ''' Condition "grdAllRecords" sizes and hides main grid columns; "grdDiscount" formats the
    ''' discount grid and hides the single discount and comments columns it replaces; any other
    ''' condition, including "grdAllRecords", makes those two columns visible again.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Dim dvResults As DataView
        Try
            If Condition = "grdAllRecords" Then
                With grdAllRecords.RootTable.Columns(EnumGridCustomerType.CustomerTypeID)
                    .FormatString = ""
                    .Visible = False
                End With

                ' The read-only marker is used only by the selection handler to pick a security
                ' mode, so it is hidden from the user.
                grdAllRecords.RootTable.Columns(EnumGridCustomerType.ISReadOnly).Visible = False


                grdAllRecords.RootTable.Columns(EnumGridCustomerType.CustomerTypeName).Width = 175
                grdAllRecords.RootTable.Columns(EnumGridCustomerType.CustomerTypeCode).Width = 125
                grdAllRecords.RootTable.Columns(EnumGridCustomerType.PercentageCode).Width = 60
                grdAllRecords.RootTable.Columns(EnumGridCustomerType.SortOrder).Width = 60
                grdAllRecords.RootTable.Columns(EnumGridCustomerType.SortOrder).FormatString = ""

                grdAllRecords.RootTable.Columns(EnumGridCustomerType.DefaultValue).Width = 50

                grdAllRecords.RootTable.Columns(EnumGridCustomerType.Points).Width = 100
                grdAllRecords.RootTable.Columns(EnumGridCustomerType.Points).FormatString = ""
                ' The active flag and category columns are sized only when the loyalty club is on.
                If blnLoyalityClubON = True Then
                    grdAllRecords.RootTable.Columns(EnumGridCustomerType.IsActive).Width = 100
                    grdAllRecords.RootTable.Columns(EnumGridCustomerType.TypeCategoryID).Width = 100
                End If

            End If
            If Condition = "grdDiscount" Then
                With grdDiscount.RootTable.Columns(EnumGridDiscount.LineItemId)
                    .FormatString = ""
                    .Visible = False
                End With
                ' With per-line-item discounts the comments column holds the encoded
                ' "id,discount|" string and the single discount is unused, so both are hidden in
                ' the main grid.
                grdAllRecords.RootTable.Columns(EnumGridCustomerType.Comments).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridCustomerType.DiscountPercentage).Visible = False
                grdDiscount.RootTable.Columns(EnumGridDiscount.LineitemName).Width = 175
                grdDiscount.RootTable.Columns(EnumGridDiscount.LineitemName).Selectable = False
                grdDiscount.RootTable.Columns(EnumGridDiscount.Discount).Width = 80
                ' With decimals on, the format string is produced by formatting the current
                ' Discount value to gintAmountRound places; in both branches input is limited to
                ' four characters, so for example "12.5" fits but "12.50" does not.
                If CBool(GetSystemConfigurationValue("isEnableDecimalPoint")) = True Then
                    grdDiscount.RootTable.Columns(EnumGridDiscount.Discount).FormatString = Format(Math.Round(Val(grdDiscount.GetValue(EnumGridDiscount.Discount).ToString), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))

                    grdDiscount.RootTable.Columns(EnumGridDiscount.Discount).MaxLength = 4
                Else
                    grdDiscount.RootTable.Columns(EnumGridDiscount.Discount).FormatString = ""
                    grdDiscount.RootTable.Columns(EnumGridDiscount.Discount).MaxLength = 4
                End If

            Else
                grdAllRecords.RootTable.Columns(EnumGridCustomerType.Comments).Visible = True
                grdAllRecords.RootTable.Columns(EnumGridCustomerType.DiscountPercentage).Visible = True
                grdAllRecords.RootTable.Columns(EnumGridCustomerType.DiscountPercentage).Width = 60
                grdAllRecords.RootTable.Columns(EnumGridCustomerType.DiscountPercentage).FormatString = ""
            End If

            dvResults = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.ControlLanguageText.ToString), DataTable), "[Form Name] = '" & EnumProjectForms.frmMember.ToString & "' AND [Control Name] like 'grdAllRecords%'", "")

            ' Captions are applied after the column settings so they cover the final set of
            ' visible columns.
            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
            grdAllRecords.TotalRowFormatStyle.BackColor = gobjRequiredFieldtBKColor
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' New mode disables all four navigation buttons so the user cannot move away from an unsaved
    ''' record; edit mode enables them. Other modes leave them unchanged.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            Select Case mode
                Case EnumDataMode.IsNew
                    Me.btnFirst.Enabled = False
                    Me.btnPrevious.Enabled = False
                    Me.btnNext.Enabled = False
                    Me.btnLast.Enabled = False

                Case EnumDataMode.IsEdit
                    Me.btnFirst.Enabled = True
                    Me.btnPrevious.Enabled = True
                    Me.btnNext.Enabled = True
                    Me.btnLast.Enabled = True

            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Puts the form into new-record mode: clears the inputs, sets intPkId to 0, reloads the
    ''' discount grid with zeros when multiple discounts are on, clears the imported customer list
    ''' when the loyalty club is on, and applies IsNew security.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            intPkId = 0
            txtName.Text = String.Empty
            txtCode.Text = String.Empty

            ' Sort order defaults to 0 rather than empty so validation and the model get a number.
            txtSortOrder.Text = 0
            txtComments.Text = String.Empty
            txtDiscountPercentage.Text = String.Empty
            txtPercentageCode.Text = String.Empty
            txtPoints.Text = String.Empty
            chkDefault.Checked = False
            grdDiscount.Refresh()
            Me.ActiveControl = Me.txtName
            If Utility.GetSystemConfigurationValue("Multiple_Customer_Disc") = "True" Then
                GetAllRecords("grdDiscount")
            End If
            If blnLoyalityClubON = True Then
                grdLoadCustomers.DataSource = Nothing
            End If
            ' Applied last so the button states reflect the cleared form, with the list grid
            ' disabled until save or cancel.
            ApplySecurity(EnumDataMode.IsNew, "")

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Modes are compared by their names. IsView enables only navigation; IsNew allows Save (if
    ''' permitted) and Cancel; IsEdit allows New plus Update and Delete (if permitted); Delete, used
    ''' for read-only rows, leaves only New.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            If Mode.ToString = EnumDataMode.IsView.ToString Then
                Me.btnNew.Enabled = False
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False
                SetNavigationButtons(EnumDataMode.IsEdit, "")
                grdAllRecords.Enabled = True

            ElseIf Mode.ToString = EnumDataMode.IsNew.ToString Then
                Me.btnNew.Enabled = False

                ' A missing entry in mobjControlList means the user lacks the right, so the button
                ' stays disabled even in new mode.
                If Me.mobjControlList("btnSave") Is Nothing Then
                    Me.btnSave.Enabled = False
                Else
                    Me.btnSave.Enabled = True
                End If

                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = True

                SetNavigationButtons(Mode, "")
                grdAllRecords.Enabled = False

            ElseIf Mode.ToString = EnumDataMode.IsEdit.ToString Then
                Me.btnNew.Enabled = True
                Me.btnSave.Enabled = False

                If Me.mobjControlList("btnUpdate") Is Nothing Then
                    Me.btnUpdate.Enabled = False
                Else
                    Me.btnUpdate.Enabled = True
                End If

                If Me.mobjControlList("btnDelete") Is Nothing Then
                    Me.btnDelete.Enabled = False
                Else
                    Me.btnDelete.Enabled = True
                End If

                Me.btnCancel.Enabled = False

                SetNavigationButtons(Mode, "")

                grdAllRecords.Enabled = True
                ' Focus moves to the grid so keyboard navigation works after selecting a record.
                grdAllRecords.Focus()

            ElseIf Mode.ToString = EnumDataMode.Delete.ToString Then
                Me.btnNew.Enabled = True
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False
                SetNavigationButtons(Mode, "")

                grdAllRecords.Enabled = True
                grdAllRecords.Focus()

            End If

            ' Export and print on the grid bar are only ever disabled here, never re-enabled, so a
            ' missing right holds for the form's lifetime.
            If Me.mobjControlList("btnExport") Is Nothing Then
                Me.UiCtrlGridBar2.btnExport.Enabled = False
            End If
            If Me.mobjControlList("btnPrint") Is Nothing Then
                Me.UiCtrlGridBar2.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Checks the edit fields for new and edit modes, builds the model with FillModel, then defers
    ''' to the DAL. With "BackEndDeleteValidation" it returns the DAL's delete check; otherwise it
    ''' returns True after the save checks, so DAL problems surface as exceptions that Save and
    ''' Update match by message.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            ' Runs in every mode, so a blank sort order becomes "0" even before a delete.
            If txtSortOrder.Text.Trim = String.Empty Then
                txtSortOrder.Text = 0
            End If

            If (Mode = EnumDataMode.IsNew Or Mode = EnumDataMode.IsEdit) Then


                If txtName.Text.Trim = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgNameRequired"))
                    txtName.Focus()
                    Return False
                End If


                If txtCode.Text.Trim = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgCodeRequired"))
                    txtCode.Focus()
                    Return False
                End If

                ' Percentage code is mandatory too and reuses the code-required message.
                If txtPercentageCode.Text.Trim = String.Empty Then
                    ShowValidationMessage(GetMessageString("gstrMsgCodeRequired"))
                    txtPercentageCode.Focus()
                    Return False
                End If


                If txtSortOrder.Text.Trim <> String.Empty Then
                    If Not IsNumeric(txtSortOrder.Text.Trim) Then
                        ShowValidationMessage(GetMessageString("gstrMsgWrongInput"))
                        txtSortOrder.Focus()
                        Return False
                    End If
                End If


                If txtDiscountPercentage.Text.Trim <> String.Empty Then
                    ' Val never throws on bad text (for example "abc" gives 0), so both sides of
                    ' the non-short-circuit Or can be evaluated; a value such as "-5" fails
                    ' because CInt(Val) is below 0.
                    If Not IsNumeric(txtDiscountPercentage.Text.Trim) Or CInt(Val(txtDiscountPercentage.Text.Trim)) < 0 Then
                        ShowValidationMessage(GetMessageString("gstrMsgWrongInput"))
                        txtDiscountPercentage.Focus()
                        Return False
                    End If
                End If

                If txtPoints.Text.Trim <> String.Empty Then
                    If Not IsNumeric(txtPoints.Text.Trim) Then
                        ShowValidationMessage(GetMessageString("gstrMsgWrongInput"))
                        txtPoints.Focus()
                        Return False
                    End If
                End If

                'gMessageFiledLength
                If Utility.GetSystemConfigurationValue("Multiple_Customer_Disc") = "True" Then
                    ' The encoded discount string is stored in the comments field, so it is capped
                    ' at 250 characters; each discounted line item adds its id, a comma, the
                    ' discount and a "|".
                    ds = GetData().ToString()
                    If ds.Length > 250 Then
                        ShowValidationMessage(GetMessageString("gMessageFiledLength"))
                        Return False
                    End If
                End If
            End If

            ' The model is built only after the field checks pass, so the DAL calls below always
            ' see trimmed, checked values.
            FillModel("")

            If Condition = "BackEndDeleteValidation" Then
                Return New DAL.CustomerTypeDAL().IsValidateForDelete(mobjModel)
            Else
                ' The return value is not used; this branch returns True unless the call throws.
                Call New DAL.CustomerTypeDAL().IsValidateForSave(mobjModel)
                ' When this type is marked as the default, the update check is also run, so
                ' conflicts with an existing default are reported as exceptions.
                If chkDefault.Checked = True Then
                    Call New DAL.CustomerTypeDAL().IsValidateForUpdate(mobjModel)
                End If
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Builds mobjModel from the edit controls; empty numeric fields become 0. With multiple
    ''' discounts on, comments holds the GetData string instead of the comments text box.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            If Utility.GetSystemConfigurationValue("Multiple_Customer_Disc") = "True" Then
                ' Reading the discount grid commits its pending edits before they are encoded.
                ds = GetData().ToString()
            End If
            mobjModel = New Model.CustomerType
            With mobjModel
                .customer_type_id = intPkId
                .customer_type_name = txtName.Text.Trim
                .customer_type_code = txtCode.Text.Trim
                ' IIf evaluates both branches; the trimmed text is converted to the model's field
                ' type on assignment, which validation has already checked is numeric.
                .discount_percentage = IIf((txtDiscountPercentage.Text.Trim = ""), 0, txtDiscountPercentage.Text.Trim)
                .percentage_code = txtPercentageCode.Text.Trim
                If Utility.GetSystemConfigurationValue("Multiple_Customer_Disc") = "True" Then
                    .comments = ds
                Else
                    .comments = txtComments.Text.Trim
                End If

                .sort_order = IIf((txtSortOrder.Text.Trim = ""), 0, txtSortOrder.Text.Trim)
                ' The check box is stored as 1 or 0.
                .default_type = IIf(chkDefault.Checked = True, 1, 0)
                'Points
                .EarningPointsPercentage = IIf((txtPoints.Text.Trim = ""), 0, txtPoints.Text.Trim)

                ' Active flag and category are set only when the loyalty club is on; otherwise the
                ' model keeps its defaults.
                If blnLoyalityClubON = True Then
                    .IsActive = IIf((chkActive.Checked), 1, 0)
                    .TypeCategoryID = cmbType.SelectedValue

                End If
                ' Activity log entries for this screen are recorded under shop -1 with the tab's
                ' caption as the screen title and the current user's id.
                .ActivityLog.ShopID = -1
                .ActivityLog.ScreenTitle = TabPgCustomerType.Text
                .ActivityLog.LogGroup = "Definition"
                .ActivityLog.UserID = gObjUserInfo.UserID

            End With

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Validates in new mode, optionally confirms, and calls CustomerTypeDAL.Add with the model and
    ''' the imported customer table; on success it reloads, selects the saved row, loads it, then
    ''' resets the form for the next entry.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Dim objDALCust As DAL.CustomerTypeDAL
        Try
            If IsValidate(EnumDataMode.IsNew, "") Then
                Dim dr As DialogResult = Windows.Forms.DialogResult.Yes
                If blnLoyalityClubON = True Then
                    ' The imported customer list, if any, travels with the new type; when the
                    ' loyalty club is off dt keeps whatever value it already held.
                    dt = grdLoadCustomers.DataSource
                End If
                ' Confirmation is asked only when the global setting is on; otherwise dr stays Yes
                ' and the save proceeds.
                If gblnShowSaveConfirmationMessages Then
                    dr = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                If dr = Windows.Forms.DialogResult.Yes Then
                    objDALCust = New DAL.CustomerTypeDAL
                    If objDALCust.Add(mobjModel, dt) Then
                        GetAllRecords("")
                        ' Searches the reloaded grid for the row whose id equals the model's
                        ' customer_type_id and selects it before loading it into the controls.
                        For K As Integer = 0 To Me.grdAllRecords.RowCount - 1
                            If Me.grdAllRecords.GetRow(K).Cells(EnumGridCustomerType.CustomerTypeID).Value = mobjModel.customer_type_id Then
                                grdAllRecords.Row = K
                                Exit For
                            End If
                        Next
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        ' Resetting after loading leaves the form ready for another new record.
                        ReSetControls("")
                    End If
                End If
            End If
        Catch ex As Exception
            ' Known DAL messages are shown and focus moves to the field they concern, such as the
            ' name for a duplicate name or the default check box for a default-type conflict.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                txtName.Focus()
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
                txtCode.Focus()

            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateValue") Then
                ShowErrorMessage(ex.Message)
                txtPercentageCode.Focus()

            ElseIf ex.Message = GetMessageString("gstrMsgDefaultType") Then
                ShowErrorMessage(ex.Message)
                chkDefault.Focus()
            ElseIf ex.Message = ex.Message Then
                ShowErrorMessage(ex.Message)
                If ex.Message = "Code Already Exists" Then
                    txtCode.Focus()
                ElseIf ex.Message = "Value Already Exists" Then
                    txtPercentageCode.Focus()
                Else
                    txtName.Focus()

                End If
            Else
                Throw ex
            End If
        End Try
    End Function


    ''' <summary>
    ''' Same flow as Save, but validates in edit mode, always asks for confirmation, keeps the form
    ''' on the updated record and shows an optional after-update message.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Dim objDALCust As DAL.CustomerTypeDAL
        Try
            If IsValidate(EnumDataMode.IsEdit, "") Then
                Dim dr As DialogResult = Windows.Forms.DialogResult.Yes

                If blnLoyalityClubON = True Then
                    ' An empty customer grid is passed through as it is; otherwise the grid's
                    ' table is de-duplicated by its first column into dt before the update.
                    If grdLoadCustomers.RowCount = 0 Then
                        dt = grdLoadCustomers.DataSource
                    Else
                        dtappend = grdLoadCustomers.DataSource
                        AppenedInGrid(dtappend)
                    End If


                End If
                dr = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                If dr = Windows.Forms.DialogResult.Yes Then
                    objDALCust = New DAL.CustomerTypeDAL
                    ' The model's id comes from intPkId, which the selection handler set from the
                    ' grid row being edited.
                    If objDALCust.Update(mobjModel, dt) Then
                        GetAllRecords("")
                        For K As Integer = 0 To Me.grdAllRecords.RowCount - 1
                            If Me.grdAllRecords.GetRow(K).Cells(EnumGridCustomerType.CustomerTypeID).Value = mobjModel.customer_type_id Then
                                grdAllRecords.Row = K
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
            ' Duplicate and default-type messages are handled as in Save, focusing the relevant
            ' field.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                txtName.Focus()
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
                txtCode.Focus()

            ElseIf ex.Message = GetMessageString("gstrMsgDefaultType") Then
                ShowErrorMessage(ex.Message)
                chkDefault.Focus()
            ElseIf ex.Message = ex.Message Then
                ShowErrorMessage(ex.Message)
                If ex.Message = "Code Already Exists" Then
                    txtCode.Focus()
                ElseIf ex.Message = "Value Already Exists" Then
                    txtPercentageCode.Focus()
                Else
                    txtName.Focus()

                End If
            Else
                Throw ex
            End If
        End Try
    End Function

    ''' <summary>
    ''' Validation runs in edit mode with "BackEndDeleteValidation", so the field checks apply and
    ''' the DAL decides whether the type can be deleted. The confirmation defaults to No.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Dim objDAL As DAL.CustomerTypeDAL
        Try
            If IsValidate(EnumDataMode.IsEdit, "BackEndDeleteValidation") Then
                Dim dr As DialogResult = Windows.Forms.DialogResult.Yes
                dr = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If dr = Windows.Forms.DialogResult.Yes Then
                    objDAL = New DAL.CustomerTypeDAL
                    If objDAL.Deleted(mobjModel) Then
                        ' The row position is remembered so the selection lands near the deleted
                        ' row after the reload.
                        Dim position As Integer = grdAllRecords.Row
                        ' The selection handler is detached during the reloads so the refresh does
                        ' not load and secure intermediate rows; it is reattached before the
                        ' explicit call below.
                        RemoveHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
                        GetAllRecords("")
                        GetAllRecords("grdDiscount")
                        AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged

                        ' Clamps to the new last row; for example deleting row 4 of five rows
                        ' leaves four rows, so position 4 becomes 3. An empty grid gives -1, which
                        ' skips the row assignment.
                        If (position > grdAllRecords.RowCount - 1) Then
                            position = grdAllRecords.RowCount - 1
                        End If
                        If position >= 0 Then
                            grdAllRecords.Row = position
                        End If
                        ' Loads the now-selected row, or resets the form when no rows remain.
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

#Region "Form Event"


    Private Sub frmCustomerType_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' Keyboard shortcuts mirror the buttons and only act when the matching button is enabled, so
    ''' ApplySecurity also governs them: Ctrl+S save, Ctrl+U update, Ctrl+D delete, Ctrl+N new,
    ''' Ctrl+E cancel, Ctrl+X exit.
    ''' </summary>
    Private Sub frmCustomerType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control = True And e.KeyCode = Keys.S Then
                If Me.btnSave.Enabled = True Then
                    Save("")
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.U Then
                If Me.btnUpdate.Enabled = True Then
                    Update("")

                End If
            ElseIf e.Control = True And e.KeyCode = Keys.D Then
                If Me.btnDelete.Enabled = True Then
                    Delete("")
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.N Then
                If Me.btnNew.Enabled = True Then
                    ReSetControls("")
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.E Then
                If Me.btnCancel.Enabled = True Then
                    ' Cancel discards edits by reloading the current grid row into the controls.
                    grdAllRecords_SelectionChanged(Nothing, Nothing)
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.X Then
                If Me.btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmCustomerType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave

    End Sub

    ''' <summary>
    ''' Sets up the form in a fixed order: read the loyalty switch, load security rights, bind the
    ''' combo, load the list, adapt the discount controls, then reset to new-record mode.
    ''' </summary>
    Private Sub frmCustomerType_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Missing or empty settings and any value other than "True" leave the loyalty club
            ' off.
            If Utility.GetSystemConfigurationValue("MemberClubPointSystemAvailable") IsNot Nothing AndAlso Utility.GetSystemConfigurationValue("MemberClubPointSystemAvailable") <> "" Then
                If Utility.GetSystemConfigurationValue("MemberClubPointSystemAvailable") = "True" Then
                    blnLoyalityClubON = True
                ElseIf Utility.GetSystemConfigurationValue("MemberClubPointSystemAvailable") = "False" Then
                    blnLoyalityClubON = False
                End If
            Else
                blnLoyalityClubON = False
            End If

            ' Must precede ReSetControls, whose ApplySecurity call looks up button rights in this
            ' list.
            mobjControlList = GetFormSecurityControls(Me.Name)

            ' The combo is bound before its SelectedIndex is set further down, which needs the two
            ' rows to exist.
            FillCombos("")
            GetAllRecords("")

            ' Multiple discounts replace the single discount box and the comments box with the
            ' line-item grid, and the comments label is relabelled to head that grid.
            If Utility.GetSystemConfigurationValue("Multiple_Customer_Disc") = "True" Then
                lblDiscountPercentage.Visible = False
                txtDiscountPercentage.Visible = False
                txtComments.Visible = False
                lblComments.Text = "Give Discount "
                GetAllRecords("grdDiscount")
            Else
                grdDiscount.Visible = False
            End If
            If blnLoyalityClubON = True Then
                GroupBox3.Visible = True
                cmbType.Enabled = True

                cmbType.SelectedIndex = 0
                chkActive.Visible = True
            Else
                GroupBox3.Visible = False
                cmbType.Enabled = False

                cmbType.SelectedIndex = 0
                chkActive.Visible = False
            End If

            ' The form opens on a blank new record, not on the first grid row.
            ReSetControls("")


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmCustomerType_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub
#End Region

#Region "Grid Event"
    ''' <summary>
    ''' Copies the current grid row into the edit controls and intPkId, decodes the discount string
    ''' into the discount grid when enabled, and applies edit or delete-only security depending on
    ''' the row's read-only marker. An empty grid resets the form instead.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAllRecords.SelectionChanged
        Try
            If grdAllRecords.RowCount = 0 Then
                ReSetControls("")
                Exit Sub
            End If
            ' Landing on the filter row moves the selection up one row; the resulting selection
            ' change loads that row.
            If grdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.FilterRow Then
                grdAllRecords.Row = grdAllRecords.Row - 1
                Exit Sub
            End If

            intPkId = IIf(IsDBNull(Me.grdAllRecords.GetValue(EnumGridCustomerType.CustomerTypeID).ToString), 0, Convert.ToInt32(Me.grdAllRecords.GetValue(EnumGridCustomerType.CustomerTypeID).ToString))
            txtName.Text = IIf(IsDBNull(Me.grdAllRecords.GetValue(EnumGridCustomerType.CustomerTypeName).ToString), " ", Me.grdAllRecords.GetValue(EnumGridCustomerType.CustomerTypeName).ToString)
            txtCode.Text = IIf(IsDBNull(Me.grdAllRecords.GetValue(EnumGridCustomerType.CustomerTypeCode).ToString), " ", Me.grdAllRecords.GetValue(EnumGridCustomerType.CustomerTypeCode).ToString)
            txtDiscountPercentage.Text = IIf(IsDBNull(Me.grdAllRecords.GetValue(EnumGridCustomerType.DiscountPercentage).ToString), " ", Me.grdAllRecords.GetValue(EnumGridCustomerType.DiscountPercentage).ToString)
            txtPercentageCode.Text = IIf(IsDBNull(Me.grdAllRecords.GetValue(EnumGridCustomerType.PercentageCode).ToString), " ", Me.grdAllRecords.GetValue(EnumGridCustomerType.PercentageCode).ToString)
            ' An empty sort order cell becomes 0; otherwise the cell must convert to Int32.
            txtSortOrder.Text = If(Me.grdAllRecords.GetValue(EnumGridCustomerType.SortOrder).ToString = "", 0, Convert.ToInt32(Me.grdAllRecords.GetValue(EnumGridCustomerType.SortOrder).ToString))


            If Utility.GetSystemConfigurationValue("Multiple_Customer_Disc") = "True" Then
                ' The discount grid is first reset to all zeros so line items missing from the
                ' stored string show 0.
                GetAllRecords("grdDiscount")

                If Me.grdAllRecords.GetValue(EnumGridCustomerType.Comments).ToString <> "" Then
                    Dim str As String = Me.grdAllRecords.GetValue(EnumGridCustomerType.Comments).ToString
                    ' Decodes "id,discount|" pairs; the trailing "|" leaves an empty last element,
                    ' so the loop stops at Length-2. For example "3,5|9,2.5|" splits into "3,5",
                    ' "9,2.5" and "", and line items 3 and 9 receive 5 and 2.5.
                    Dim res As String() = str.Split(New Char() {"|"c})
                    Dim str1 As String
                    Dim itm As String()
                    Dim i As Integer
                    For i = 0 To res.Length - 2
                        str1 = res(i)
                        itm = str1.Split(New Char() {","c})
                        For Each plancolRows As Janus.Windows.GridEX.GridEXRow In Me.grdDiscount.GetRows()
                            ' Matches on the line item id text; ids in the string with no matching
                            ' row are ignored.
                            If (plancolRows.Cells(EnumGridDiscount.LineItemId).Text = itm(0)) Then
                                plancolRows.BeginEdit()
                                If CBool(GetSystemConfigurationValue("isEnableDecimalPoint")) = True Then
                                    plancolRows.Cells(EnumGridDiscount.Discount).Value = itm(1)
                                Else
                                    ' With decimals off the stored value is rounded, so "2.5"
                                    ' shows as 2 because Math.Round rounds halves to the even
                                    ' number.
                                    plancolRows.Cells(EnumGridDiscount.Discount).Value = Math.Round(Val(itm(1)))
                                End If
                                plancolRows.EndEdit()
                            End If
                        Next
                    Next
                Else
                    GetAllRecords("grdDiscount")
                End If

            Else
                txtComments.Text = IIf(IsDBNull(Me.grdAllRecords.GetValue(EnumGridCustomerType.Comments).ToString), " ", Me.grdAllRecords.GetValue(EnumGridCustomerType.Comments).ToString)
            End If
            txtPoints.Text = IIf(IsDBNull(Me.grdAllRecords.GetValue(EnumGridCustomerType.Points).ToString), " ", Me.grdAllRecords.GetValue(EnumGridCustomerType.Points).ToString)
            ' The cell text is converted to Boolean when assigned to Checked.
            chkDefault.Checked = IIf(IsDBNull(Me.grdAllRecords.GetValue(EnumGridCustomerType.DefaultValue).ToString), " ", Me.grdAllRecords.GetValue(EnumGridCustomerType.DefaultValue).ToString)
            If blnLoyalityClubON = True Then
                ' An empty active cell is treated as unchecked rather than converted.
                chkActive.Checked = Me.grdAllRecords.GetValue(EnumGridCustomerType.IsActive).ToString <> "" AndAlso CBool(Me.grdAllRecords.GetValue(EnumGridCustomerType.IsActive).ToString)
                If Me.grdAllRecords.GetValue(EnumGridCustomerType.TypeCategoryID).ToString <> "" Then
                    ' Int64 matches the combo's Id column type so the lookup finds the entry.
                    cmbType.SelectedValue = Convert.ToInt64(Me.grdAllRecords.GetValue(EnumGridCustomerType.TypeCategoryID).ToString)
                End If
            End If

            ' Rows marked "READONLY" in any letter case get delete-mode security, which leaves
            ' only New enabled so the row cannot be changed or removed.
            If IIf(UCase("" & Me.grdAllRecords.GetValue(EnumGridCustomerType.ISReadOnly).ToString) = "READONLY", True, False) = True Then
                ApplySecurity(EnumDataMode.Delete, "")
            Else
                ApplySecurity(EnumDataMode.IsEdit, "")
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "controls Event"

    ''' <summary>
    ''' Single handler for the action buttons, dispatched by button name.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnNew.Click, btnExit.Click, btnLoadCustomers.Click
        Try
            Dim btn As Button = CType(sender, Button)
            If btn.Name = btnNew.Name Then
                ReSetControls("")

            ElseIf btn.Name = btnSave.Name Then
                Save("")

            ElseIf btn.Name = btnUpdate.Name Then
                Update("")

            ElseIf btn.Name = btnDelete.Name Then
                Delete("")

            ElseIf btn.Name = btnCancel.Name Then
                grdAllRecords_SelectionChanged(Nothing, Nothing)

            ElseIf btn.Name = btnExit.Name Then
                Me.Close()
            ElseIf btn.Name = btnLoadCustomers.Name Then
                ' The filter limits the dialog to .xls workbooks, matching the Jet "Excel 8.0"
                ' provider used by ReadExcelFile.
                Me.OpenFileDialog1.FileName = ""
                Me.OpenFileDialog1.Filter = "Excel Files|*.xls"
                If Me.OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ReadExcelFile()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' The model is dropped after every button action so each save, update or delete builds
            ' a new one through FillModel.
            mobjModel = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Moves the grid selection; the grid's SelectionChanged event then loads the row. Previous
    ''' stops at row 0. Any error raised while setting the row is discarded.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Try
            Dim btn As Button = CType(sender, Button)
            If btn.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf btn.Name = btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If

            ElseIf btn.Name = btnNext.Name Then
                If grdAllRecords.Row >= 0 Then
                    grdAllRecords.Row = grdAllRecords.Row + 1
                End If
            ElseIf btn.Name = btnLast.Name Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Loads the first sheet of the workbook picked in OpenFileDialog1 into grdLoadCustomers,
    ''' replacing its contents. A read failure shows an invalid-format message and clears the grid;
    ''' the cursor and connection are restored in the Finally block.
    ''' </summary>
    Public Sub ReadExcelFile()
        Dim cn As OleDbConnection
        Try

            Dim dataAdapter As OleDbDataAdapter
            Dim dtSchema As DataTable
            Dim style As Long
            Dim oldStyle As Long
            Dim ConnectStr As String
            Dim fileName As String
            Dim strsheetName As String
            ConnectStr = String.Empty
            fileName = String.Empty
            style = 0
            Try
                oldStyle = 0
                Me.Cursor = Cursors.WaitCursor

                fileName = OpenFileDialog1.FileName
                ' The name is cut at its first dot only to reject an empty or "*" name; the full
                ' path is restored before connecting.
                If InStr(1, fileName, ".", CompareMethod.Text) Then
                    fileName = Mid(fileName, 1, InStr(1, fileName, ".", CompareMethod.Text) - 1)
                End If
                If Trim(fileName) = "" Or Trim(fileName) = "*" Then
                    Exit Sub
                End If
                fileName = OpenFileDialog1.FileName
                ' HDR=Yes takes the first sheet row as column names and IMEX=1 reads mixed-type
                ' columns as text.
                ConnectStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & fileName & ";Extended Properties=""Excel 8.0;HDR=Yes;IMEX=1;"""

                cn = New OleDbConnection(ConnectStr)
                cn.Open()
                ' Restricting the schema query to "TABLE" lists the workbook's sheets; only the
                ' first one returned is read.
                dtSchema = cn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})

                strsheetName = dtSchema.Rows(0)("TABLE_NAME").ToString
                ' DISTINCT drops rows that are identical in every column.
                dataAdapter = New OleDbDataAdapter("SELECT DISTINCT *  FROM [" & strsheetName & "]", cn)
                Dim ds As DataTable
                ds = New DataTable("LoadCustomers")
                dataAdapter.Fill(ds)
                Me.grdLoadCustomers.DataSource = ds
                Me.grdLoadCustomers.RetrieveStructure()
                ' Member number and shop code are loaded but hidden; they stay in the table passed
                ' to the DAL.
                grdLoadCustomers.RootTable.Columns(EnumGridLoadCustomers.MemberNo).Visible = False
                grdLoadCustomers.RootTable.Columns(EnumGridLoadCustomers.ShopCode).Visible = False

            Catch ex As Exception
                ShowErrorMessage(GetMessageString("gMsgInvalidSourceFileFormat"))
                Call btnClearGrid_Click(Nothing, Nothing)
            End Try
        Finally
            Me.Cursor = Cursors.Default
            If cn IsNot Nothing Then
                cn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Encodes the discount grid as "id,discount|" for each line item with a non-zero discount;
    ''' zero and null discounts are skipped. For example rows (3, 5), (7, 0) and (9, 2.5) with
    ''' decimals on give "3,5|9,2.5|".
    ''' </summary>
    Private Function GetData() As String
        Dim lineitem As DataTable = grdDiscount.DataSource
        ' Commits pending grid edits so the loop reads the values the user typed.
        lineitem.AcceptChanges()

        Dim discountText As String = String.Empty
        For Each row As DataRow In lineitem.Rows
            ' The discount value is treated as a Boolean, so any non-zero amount counts as true.
            If IIf(IsDBNull(row("Discount %")), 0, row("Discount %")) Then
                discountText = discountText & row("line_item_id")
                If CBool(GetSystemConfigurationValue("isEnableDecimalPoint")) = True Then
                    discountText = discountText & "," & row("Discount %")
                Else
                    ' With decimals off values are rounded, half to even, so 2.5 is written as 2.
                    discountText = discountText & "," & Math.Round(Val(row("Discount %")))
                End If

                discountText += "|"
            End If
        Next
        Return discountText
    End Function

    ''' <summary>
    ''' Has no body in its Try block and returns Nothing; btnClearGrid_Click does the actual
    ''' clearing.
    ''' </summary>
    Private Function ClearLoadCustomerGrid() As String

        'ClearLoadCustomerGrid
        Try

        Catch ex As Exception
            MessageBox.Show("")
        End Try
    End Function

    ''' <summary>
    ''' Also called after a failed import to empty the customer grid.
    ''' </summary>
    Private Sub btnClearGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearGrid.Click
        Try
            grdLoadCustomers.DataSource() = Nothing
        Catch ex As Exception
            MessageBox.Show("Error While Clearing Load Customer Grid:" & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Builds dt as a copy of myData keyed on its first column, adding each row only the first time
    ''' its key appears, so duplicate member numbers are dropped. Rows need at least seven columns,
    ''' and every value is copied as text.
    ''' </summary>
    Private Sub AppenedInGrid(Optional ByVal myData As DataTable = Nothing)
        Dim GridData As DataTable = grdLoadCustomers.DataSource
        Dim newrow As DataRow
        Me.dt = myData.Clone
        ' The primary key on the first column is what lets Rows.Find detect repeats.
        Me.dt.PrimaryKey = New DataColumn() {Me.dt.Columns(0)}
        For i As Integer = 0 To myData.Rows.Count - 1
            newrow = Me.dt.Rows.Find(myData.Rows(i).Item(0).ToString)
            If newrow Is Nothing Then
                newrow = Me.dt.NewRow
                newrow.Item(0) = myData.Rows(i).Item(0).ToString
                newrow.Item(1) = myData.Rows(i).Item(1).ToString
                newrow.Item(2) = myData.Rows(i).Item(2).ToString
                newrow.Item(3) = myData.Rows(i).Item(3).ToString
                newrow.Item(4) = myData.Rows(i).Item(4).ToString

                newrow.Item(5) = myData.Rows(i).Item(5).ToString
                newrow.Item(6) = myData.Rows(i).Item(6).ToString
                Me.dt.Rows.Add(newrow)
            End If
        Next
        ' Refetch reloads the grid's bound data and DoEvents lets the screen repaint before
        ' returning.
        Me.grdLoadCustomers.Refetch()
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Handles a key press on the load button: reads the first sheet of the file already chosen in
    ''' OpenFileDialog1 and builds dt from it through AppenedInGrid, keeping the first row for each
    ''' first-column value, without rebinding grdLoadCustomers.
    ''' </summary>
    Private Sub btnLoadCustomers_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btnLoadCustomers.KeyPress
        Dim cn As OleDbConnection
        Try

            Dim dataAdapter As OleDbDataAdapter
            Dim dtSchema As DataTable
            Dim style As Long
            Dim oldStyle As Long
            Dim ConnectStr As String
            Dim fileName As String
            Dim strsheetName As String
            ConnectStr = String.Empty
            fileName = String.Empty
            style = 0
            Try
                oldStyle = 0
                Me.Cursor = Cursors.WaitCursor

                fileName = OpenFileDialog1.FileName
                ' As in ReadExcelFile, the truncated name is checked only for empty or "*", then
                ' the full path is used.
                If InStr(1, fileName, ".", CompareMethod.Text) Then
                    fileName = Mid(fileName, 1, InStr(1, fileName, ".", CompareMethod.Text) - 1)
                End If
                If Trim(fileName) = "" Or Trim(fileName) = "*" Then
                    Exit Sub
                End If
                fileName = OpenFileDialog1.FileName
                ConnectStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & fileName & ";Extended Properties=""Excel 8.0;HDR=Yes;IMEX=1;"""

                cn = New OleDbConnection(ConnectStr)
                cn.Open()
                dtSchema = cn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})

                strsheetName = dtSchema.Rows(0)("TABLE_NAME").ToString
                dataAdapter = New OleDbDataAdapter("SELECT DISTINCT *  FROM [" & strsheetName & "]", cn)
                Dim ds As DataTable
                ds = New DataTable("LoadCustomers")
                dataAdapter.Fill(ds)
                ' AppenedInGrid sets dt from this table, so the rows it keeps are the ones the
                ' next Save or Update sends to the DAL.
                AppenedInGrid(ds)

            Catch ex As Exception
                ' A failure here shows the invalid-format message but, unlike ReadExcelFile,
                ' leaves the grid as it was.
                ShowErrorMessage(GetMessageString("gMsgInvalidSourceFileFormat"))
            End Try
        Finally
            Me.Cursor = Cursors.Default
            If cn IsNot Nothing Then
                cn.Close()
            End If
        End Try
    End Sub
End Class
