' Code-behind for the alteration/order form: it lays out the detail item grid, sets the button
' states for each data mode, and fills the combo boxes and the record list. It also validates
' input, builds the CustomerAlteration model and deletes records. IsValidate is the gate for
' saving and deleting: it runs the date and required-field checks and the shop/POS transaction
' check, then calls FillModel, so mobjModel always matches the form before any DAL call. Delete
' relies on that, then releases linked sales through MarkSale before asking CustomerAlterationDAL
' to delete. After a delete it reloads the grid through GetAllRecords.
Imports DAL
Imports Janus.Windows.GridEX
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports Utility
Imports Utility.Utility


Partial Public Class frmAlteration
    Inherits System.Windows.Forms.Form
    Implements IGeneral


#Region "All Over Grid Setting And Validation and deatil grid Fuction"

    ''' <summary>
    ''' Sets up grdDetailEntry by fixed column index, so the detail table's column order must not
    ''' change: 4 item name, 5 quantity, 6 unit price, 12 and 15 read-only amounts, 16 a button
    ''' column, and the key and helper columns hidden.
    ''' </summary>
    Public Sub ApplyDetailGridSettings(Optional ByVal Condition As String = "")
        Try
            ' Clears the format strings first so the rounding-based formats below are always
            ' applied from a blank state.
            grdDetailEntry.RootTable.Columns(5).FormatString = ""
            grdDetailEntry.RootTable.Columns(6).FormatString = ""
            grdDetailEntry.RootTable.Columns(12).FormatString = ""

            ' Amount formats follow gintAmountRound: 0 gives "###,###,##0", and 2 gives
            ' "###,###,##0." plus "00", so 1234.5 shows as 1,234.50.
            grdDetailEntry.RootTable.Columns(15).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdDetailEntry.RootTable.Columns(6).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            ' Quantity cells get no format when gintQtyRound is 0, yet the quantity total below
            ' still uses "###,###,##0".
            grdDetailEntry.RootTable.Columns(5).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0"c, gintQtyRound))
            grdDetailEntry.RootTable.Columns(12).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdDetailEntry.RootTable.Columns(0).Visible = False
            grdDetailEntry.RootTable.Columns(10).Visible = False
            grdDetailEntry.RootTable.Columns(8).Visible = False
            grdDetailEntry.RootTable.Columns(7).Visible = False
            grdDetailEntry.RootTable.Columns(11).Visible = False
            grdDetailEntry.RootTable.Columns(9).Visible = False
            grdDetailEntry.RootTable.Columns(1).Visible = False
            grdDetailEntry.RootTable.Columns(3).Visible = False
            grdDetailEntry.RootTable.Columns(2).Visible = False
            grdDetailEntry.RootTable.Columns(13).Visible = False
            grdDetailEntry.RootTable.Columns(14).Visible = False

            grdDetailEntry.RootTable.Columns(4).Width = 180
            grdDetailEntry.RootTable.Columns(5).Width = 65
            grdDetailEntry.RootTable.Columns(6).Width = 65
            grdDetailEntry.RootTable.Columns(12).Width = 70
            grdDetailEntry.RootTable.Columns(16).Width = 70

            ' The button column stays selectable so its cell button can be clicked even though the
            ' column holds no typed value.
            grdDetailEntry.RootTable.Columns(16).Selectable = True
            grdDetailEntry.RootTable.Columns(16).ButtonStyle = 5
            grdDetailEntry.RootTable.Columns(12).EditType = EditType.NoEdit

            Dim objDvFormLanguage As DataView = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.DLLFORMLANGUAGE.ToString()), _
                                                                            "[Form Name] = '" & EnumProjectForms.ORDERALTERATION.ToString & "' AND [Control Name] like 'grdDetailEntry%'", "")
            grdDetailEntry.RootTable.Columns(12).EditType = EditType.NoEdit

            grdDetailEntry.RootTable.Columns(15).EditType = EditType.NoEdit
            ' Item name, quantity and price are marked with the shared required-field colour,
            ' matching what the save logic reads from each row.
            grdDetailEntry.RootTable.Columns(4).CellStyle.BackColor = gobjRequiredFieldtBKColor
            grdDetailEntry.RootTable.Columns(5).CellStyle.BackColor = gobjRequiredFieldtBKColor
            grdDetailEntry.RootTable.Columns(6).CellStyle.BackColor = gobjRequiredFieldtBKColor
            objDvFormLanguage = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.DLLFORMLANGUAGE.ToString()), _
                                                            "[Control Type]= 'DataDictionary'  AND [Control Name] = 'GridRowCount'", "")
            Dim StrRowCount As String = String.Empty
            ' Takes the text for the current language from the first matching row, reading the
            ' column named by gstrSystemLanguage; with no match it stays empty.
            If objDvFormLanguage IsNot Nothing Then
                If objDvFormLanguage.Count <> 0 Then
                    StrRowCount = objDvFormLanguage(0)(objDvFormLanguage.Table.Columns(gstrSystemLanguage).ColumnName)
                End If
            End If

            grdDetailEntry.RootTable.Columns(5).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdDetailEntry.RootTable.Columns(6).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdDetailEntry.RootTable.Columns(12).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdDetailEntry.RootTable.Columns(15).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))

            ' Quantity and the three amount columns are summed in the grid's total row, using the
            ' TotalFormatString values set above.
            grdDetailEntry.RootTable.Columns(5).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdDetailEntry.RootTable.Columns(6).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdDetailEntry.RootTable.Columns(12).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdDetailEntry.RootTable.Columns(15).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            ' Captions are applied last so the stored grid captions replace the default column
            ' headers.
            ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, grdDetailEntry.Name, grdDetailEntry, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "Button Events 'New,Save,Delete,Update and Cancell'"

    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplySecurity
        ' Purpose           : This sub is used for setting the Button state and data control state
        '                     on the basis of current data mode
        Try
            ' Modes are compared by enum name. New_Rec disables every button but gives the
            ' navigation buttons their Update layout.
            If Mode.ToString() = EnumDataMode.New_Rec.ToString() Then 'No Record 
                btnNew.Enabled = False : btnSave.Enabled = False : btnUpdate.Enabled = False : btnDelete.Enabled = False : btnCancel.Enabled = False : SetNavigationButtons(EnumDataMode.Update, "")
                grdAllRecords.Enabled = True
            ElseIf Mode.ToString() = EnumDataMode.Save.ToString() Then 'Any One Mode Save/Update/Cancel for currently selected record

                btnNew.Enabled = False
                ' A button is enabled only when its key appears in mobjControlList, so a user
                ' without that right keeps it disabled in every mode.
                If mobjControlList("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If
                btnUpdate.Enabled = False : btnDelete.Enabled = False : btnCancel.Enabled = True : SetNavigationButtons(Mode, "")
                ' The record list is locked while a record is being entered, so selecting another
                ' row cannot overwrite the form mid-edit.
                grdAllRecords.Enabled = False
            ElseIf Mode.ToString() = EnumDataMode.Update.ToString() Then
                btnNew.Enabled = True : btnSave.Enabled = False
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
                btnCancel.Enabled = False : SetNavigationButtons(Mode, "")
                ' Update and Delete modes return focus to the record list so the user can move
                ' straight to another record.
                grdAllRecords.Enabled = True : grdAllRecords.Focus()

            ElseIf Mode.ToString() = EnumDataMode.Delete.ToString() Then
                btnNew.Enabled = True : btnSave.Enabled = False : btnUpdate.Enabled = False
                If mobjControlList("btnDelete") Is Nothing Then
                    btnDelete.Enabled = False
                Else
                    btnDelete.Enabled = True
                End If
                btnCancel.Enabled = False : SetNavigationButtons(Mode, "")
                grdAllRecords.Enabled = True : grdAllRecords.Focus()
            End If
            ' For collection and stock manager groups, all five buttons are disabled whenever the
            ' decrypted "Version" setting is not 1. This overrides whatever the mode set above.
            If (gObjUserInfo.GroupInfo.GroupType) = EnumUserGroupTypes.CollectionManager Or gObjUserInfo.GroupInfo.GroupType = EnumUserGroupTypes.StockManager Then
                If SymmetricEncryption.Decrypt(Utility.GetSystemConfigurationValue("Version"), "f") <> 1 Then
                    btnNew.Enabled = False
                    btnSave.Enabled = False
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                    btnCancel.Enabled = False
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Delete
        ' Purpose     : This function is used for Deleting record 
        Try
            ' New_Rec skips the field checks, and "BackEndDeleteValidation" runs the
            ' transaction-allowed check and rebuilds mobjModel from the form.
            If IsValidate(Utility.Utility.EnumDataMode.New_Rec, "BackEndDeleteValidation") = True Then

                Dim intResult As DialogResult = DialogResult.Yes
                ' Button2 is the default, so pressing Enter on the prompt does not confirm the
                ' delete.
                intResult = ModUtlGlobalFunctions.ShowConfirmationMessage(ModUtlGlobalFunctions.GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)

                If (intResult = DialogResult.Yes) Then
                    Dim intCount As Integer

                    ' Linked sales are released only when both SKU settings exist and neither is
                    ' "0"; otherwise the record is deleted without touching sales.
                    If (GetSystemConfigurationValue("Customer_Alteration_SKUID") Is Nothing _
                        Or GetSystemConfigurationValue("Customer_Alteration_SKUID") = "0" _
                        Or GetSystemConfigurationValue("Customer_Order_SKUID") Is Nothing _
                        Or GetSystemConfigurationValue("Customer_Order_SKUID") = "0") Then
                    Else
                        If GetSystemConfigurationValue("Customer_Alteration_SKUID") <> "" Then
                            ' The order branch reads the order SKU setting and the alteration
                            ' branch reads the alteration SKU setting, but both release every sale
                            ' listed in strSaleID.
                            If optNewOrder.Checked = True Then
                                Dim CustOrderSKUID As Integer
                                CustOrderSKUID = GetSystemConfigurationValue("Customer_Order_SKUID")
                                If IsDBNull(CustOrderSKUID) = False Then
                                    If Not CustOrderSKUID = 0 Then

                                        ' strSaleID holds comma-separated sale IDs. For example,
                                        ' "12,15" calls MarkSale twice, with intSaleID set to 12
                                        ' and then 15.
                                        Dim arrSaleID() As String = Split(strSaleID, ",")
                                        For intCount = 0 To arrSaleID.Length - 1
                                            ' An empty strSaleID splits into one empty element, so
                                            ' the loop exits without calling MarkSale.
                                            If arrSaleID(0).Length = 0 Then
                                                Exit For
                                            End If
                                            intSaleID = arrSaleID(intCount)
                                            MarkSale(mobjModel, Utility.Utility.EnumActions.Delete)
                                        Next
                                    End If
                                End If
                            Else
                                Dim CustAlterSKUID As Integer
                                CustAlterSKUID = GetSystemConfigurationValue("Customer_Alteration_SKUID")
                                If IsDBNull(CustAlterSKUID) = False And Not CustAlterSKUID = 0 Then
                                    Dim arrSaleID() As String = Split(strSaleID, ",")
                                    For intCount = 0 To arrSaleID.Length - 1
                                        If arrSaleID(0).Length = 0 Then
                                            Exit For
                                        End If
                                        intSaleID = arrSaleID(intCount)
                                        MarkSale(mobjModel, Utility.Utility.EnumActions.Delete)
                                    Next
                                End If
                            End If
                        End If
                    End If

                    ' Sales are released before the alteration itself is deleted; if that delete
                    ' fails, the sale changes above are already done.
                    If New CustomerAlterationDAL().Delete(mobjModel) = True Then
                        ' Keeps the current list position so the cursor stays near the deleted row
                        ' after the reload.
                        Dim intPosition As Integer = grdAllRecords.Row
                        GetAllRecords(StrGeneralCond)
                        ' The selection handler is called directly so the form fields show
                        ' whichever row is now current.
                        grdAllRecords_SelectionChanged(Nothing, Nothing)
                        ' Clamps to the new last row. Deleting row 4 of 5 leaves 4 rows, so the
                        ' position becomes 3; an empty list gives -1 and the row is left unset.
                        If intPosition > (grdAllRecords.RowCount - 1) Then
                            intPosition = (grdAllRecords.RowCount - 1)
                        End If
                        If intPosition >= 0 Then
                            grdAllRecords.Row = intPosition
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' Duplicate name and duplicate code errors are shown to the user; every other
            ' exception goes up to the caller.
            If ex.Message = ModUtlGlobalFunctions.GetMessageString("gstrMsgDuplicateName") Then
                ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)

            ElseIf ex.Message = ModUtlGlobalFunctions.GetMessageString("gstrMsgDuplicateCode") Then
                ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
            Else
                Throw ex
            End If
        End Try
    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillCombos
        ' Purpose     : This sub is used to fill the Comboboxes
        Try
            ' Each combo is filled from its own call on the credit card table, because controls
            ' bound to one data source object share its current position and would change
            ' selection together.
            Dim objdvCreditCard As DataView
            objdvCreditCard = Utility.GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.CREDITCARDCLEANHASHTABLE.ToString()), "", "")
            ' DisplayMember and ValueMember are set before DataSource, so the combo binds once
            ' with the right columns.
            cboCreditCard.DisplayMember = "Credit Card Name"
            cboCreditCard.ValueMember = "Credit Card ID"
            cboCreditCard.DataSource = objdvCreditCard

            Dim objdvCreditCardForClosing As DataView
            objdvCreditCardForClosing = Utility.GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.CREDITCARDCLEANHASHTABLE.ToString()), "", "")
            ddlClosingPayMode.DisplayMember = "Credit Card Name"
            ddlClosingPayMode.ValueMember = "Credit Card ID"
            ddlClosingPayMode.DataSource = objdvCreditCardForClosing

            Dim objdvStatus As DataView
            ' The search status list comes from a separate cached table of alteration statuses.
            objdvStatus = Utility.GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.STATUSFORALTERATIONHASHTABLE.ToString()), "", "")
            ddlSearchStatus.ValueMember = "Status ID"
            ddlSearchStatus.DisplayMember = "Status Name"
            ddlSearchStatus.DataSource = objdvStatus
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Builds mobjModel, header and detail lines, from the current form contents; Delete, Save and
    ''' Update use this model.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillModel
        ' Purpose     : This sub is used for filling  Model  for saving updating and deleting records 
        Dim objfrmActivityLogg As New MDIParent1
        Try
            Dim intStatus As Integer
            If optCash.Checked = True Then
                intStatus = -1
            ElseIf optCreditCard.Checked = True Then
                intStatus = 0
            End If

            ' Totals are recalculated first so txtTotal is current when TotalAmount is read below.
            GetTotal()
            Dim strName As String = ConcatString()
            Dim dtDetailedRecords As DataTable
            ' A new model replaces the previous one, so no values from an earlier call carry over.
            mobjModel = New Model.CustomerAlteration
            mobjModel.OrderAltrationID = intPKID
            mobjModel.ShopID = gObjUserInfo.ShopInfo.ShopID
            mobjModel.RefNo = txtRefNo.Text
            mobjModel.CustomerName = funFilterReserveText(strName)
            mobjModel.CustomerAddress = funFilterReserveText(txtAddress.Text)
            mobjModel.CustomerContactNo = funFilterReserveText(txtPhone.Text)
            mobjModel.RefNo = txtRefNo.Text
            mobjModel.Comments = funFilterReserveText(txtDescription.Text)
            ' Each stored date is the picker's calendar date joined with the server's current time
            ' of day. It is formatted "dd/MMM/yyyy hh:mm:ss tt", so an order date picked in the
            ' morning still gets the server's clock time.
            Dim dtmServerDateTime As Date = CBOCollectionDAL.GetServerDateTime()
            mobjModel.OrderDate = Format(CDate(dtpOrderDate.Value.Date & " " & Format(dtmServerDateTime, "hh:mm:ss tt")), "dd/MMM/yyyy hh:mm:ss tt")
            ' DBDateForUpdate is set only for an existing record, using its stored transaction
            ' date with the current server time.
            If intPKID <> 0 Then
                mobjModel.DBDateForUpdate = Format(CDate(DBTransDate.Date & " " & Format(dtmServerDateTime, "hh:mm:ss tt")), "dd/MMM/yyyy hh:mm:ss tt")
            End If
            mobjModel.DeliveryDate = Format(CDate(dtpDeliveryDate.Value.Date & " " & Format(dtmServerDateTime, "hh:mm:ss tt")), "dd/MMM/yyyy hh:mm:ss tt")
            ' An unchecked try date is stored as the picker's MinDate, not left empty.
            mobjModel.TryDate = IIf(dtpTryDate.Checked = False, CDate(dtpTryDate.MinDate), Format(CDate(dtpTryDate.Value.Date & " " & Format(dtmServerDateTime, "hh:mm:ss tt")), "dd/MMM/yyyy hh:mm:ss tt"))

            mobjModel.TotalAmount = IIf(txtTotal.Text = String.Empty, 0, Convert.ToDouble(txtTotal.Text))
            If txtAdvance.Text = String.Empty Then
                mobjModel.AdvanceReceived = CDbl(0)
            Else
                mobjModel.AdvanceReceived = Convert.ToDouble(txtAdvance.Text)
            End If
            mobjModel.RefType = IIf(optAlteration.Checked = True, "Alteration", "Order")
            mobjModel.Status = StrStatus
            mobjModel.EmployeeID = gObjUserInfo.UserID
            ' Any choice other than Cash is recorded as "Credit Card", together with whatever card
            ' the combo has selected.
            mobjModel.PaymentModeforAdvance = IIf(optCash.Checked = True, "Cash", "Credit Card")
            mobjModel.CreditCardIDForAdvance = cboCreditCard.SelectedValue
            ' All four head-office and shop transfer dates are stamped with the server time, each
            ' from its own server call.
            mobjModel.DispToHoDate = CBOCollectionDAL.GetServerDateTime()
            mobjModel.RecvAtHoDate = CBOCollectionDAL.GetServerDateTime()
            mobjModel.SendToShopDate = CBOCollectionDAL.GetServerDateTime()
            mobjModel.RecvAtShopFromHoDate = CBOCollectionDAL.GetServerDateTime()
            ' Detail rows removed from the grid reach the DAL through this ID list, not through
            ' the row loop below.
            mobjModel.ListOfDeletedIDs = ListOfDeletedIDs

            mobjModel.POSCode = gObjUserInfo.POSCode
            mobjModel.BlnUpdatingBalance = False
            ' For group type 2 or stock managers the activity log shop is -1; everyone else is
            ' logged against their own shop.
            If gObjUserInfo.GroupInfo.GroupType = 2 Or (gObjUserInfo.GroupInfo.GroupType) = EnumUserGroupTypes.StockManager Then
                mobjModel.ActivityLog.ShopID = -1
            Else
                mobjModel.ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
            End If
            mobjModel.ActivityLog.ScreenTitle = Me.Text
            mobjModel.ActivityLog.LogGroup = "Shop Activities"
            mobjModel.ActivityLog.UserID = gObjUserInfo.UserID
            dtDetailedRecords = grdDetailEntry.DataSource
            Dim objCustomerAlterationDtl As Model.CustomerAlterationDtlItems
            Dim drNew As DataRow
            ' AcceptChanges commits pending grid edits and drops rows marked deleted, so the loop
            ' only sees live rows and never reads a deleted row's values.
            dtDetailedRecords.AcceptChanges()
            For Each drNew In dtDetailedRecords.Rows
                objCustomerAlterationDtl = New Model.CustomerAlterationDtlItems()
                objCustomerAlterationDtl.ShopID = gObjUserInfo.ShopInfo.ShopID
                ' Column 1 is the detail key: empty means a new line and becomes 0, otherwise Val
                ' parses it.
                objCustomerAlterationDtl.OrderAltrationDtlID = IIf(drNew.Item(1).ToString() = String.Empty, 0, Val(drNew.Item(1).ToString()))
                objCustomerAlterationDtl.ItemName = funFilterReserveText(drNew.Item(4).ToString())
                objCustomerAlterationDtl.Qty = drNew.Item(5).ToString()
                objCustomerAlterationDtl.UnitPrice = drNew.Item(6).ToString()
                ' A null garment value also prints as an empty string, so a missing or blank
                ' column 13 is stored as 0.
                If drNew.Item(13).ToString() = "" Or IsDBNull(drNew.Item(13)) Then
                    objCustomerAlterationDtl.Garment = 0
                Else
                    objCustomerAlterationDtl.Garment = drNew.Item(13).ToString()
                End If


                mobjModel.ListofAlterations.Add(objCustomerAlterationDtl)

            Next


        Catch ex As Exception
            Throw ex

        Finally
            objfrmActivityLogg.Dispose()
            objfrmActivityLogg = Nothing
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.IGeneral.GetAllRecords
        ' Purpose     : This function trys to fill the datatable 
        Dim dtAllRecords As DataTable
        Try

            ' RetrieveStructure rebuilds the grid columns from the new table, so ApplyGridSettings
            ' must run after it or its layout would be thrown away.
            dtAllRecords = New CustomerAlterationDAL().GetAll(Condition)
            grdAllRecords.DataSource = dtAllRecords
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings("")

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns False at the first failed check, after focusing the control and showing its message.
    ''' It returns True once the checks pass and mobjModel has been rebuilt; errors from the
    ''' transaction check propagate to the caller.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.IsValidate
        Dim objDAL As New CommonDAL
        Dim dtmServerDateTime As Date
        Try
            IsValidate = False
            dtmServerDateTime = DAL.CBOCollectionDAL.GetServerDateTime()

            ' The date checked for transaction permission is the stored transaction date for an
            ' existing record. For a new record it is the order date with the server's time of
            ' day.
            If intPKID <> 0 Then
                dtmServerDateTime = Format(CDate(DBTransDate), "dd/MMM/yyyy hh:mm:ss tt")
            Else
                dtmServerDateTime = Format(CDate(dtpOrderDate.Value.Date & " " & Format(dtmServerDateTime, "hh:mm:ss tt")), "dd/MMM/yyyy hh:mm:ss tt")
            End If


            ' Field checks run only for Save and Update; Delete and View skip straight to the
            ' transaction check and FillModel.
            If Mode = EnumDataMode.Save Or Mode = EnumDataMode.Update Then
                If dtpTryDate.Checked = True Then
                    If Not IsDate(dtpTryDate.Value) Then
                        dtpTryDate.Focus()
                        ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gstrValueRequired"))
                        Return False
                    End If
                End If

                If Not IsDate(dtpDeliveryDate.Value) Then
                    dtpDeliveryDate.Focus()
                    ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gstrValueRequired"))
                    Return False
                End If

                ' Delivery may fall on the order date but not before it; only the date parts are
                ' compared.
                If dtpDeliveryDate.Value.Date < dtpOrderDate.Value.Date Then
                    dtpDeliveryDate.Focus()
                    ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgDeliveryDtCntLesThnOrdDt"))
                    Return False
                End If

                ' A checked try date must lie between the order date and the delivery date, both
                ' inclusive.
                If (dtpTryDate.Checked = True AndAlso IsDate(dtpTryDate.Value)) And (dtpTryDate.Value.Date > dtpDeliveryDate.Value.Date Or dtpTryDate.Value.Date < dtpOrderDate.Value.Date) Then
                    dtpTryDate.Focus()
                    ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgTryDateValidation"))
                    Return False
                End If

                If txtCustomer.Text = String.Empty Then
                    txtCustomer.Focus()
                    ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gstrMsgNameRequired"))
                    Return False
                End If

                If txtPhone.Text = String.Empty Then
                    txtPhone.Focus()
                    ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgPhoneRequired"))
                    Return False
                End If

                ' Index 0 of the card list counts as no card, but only for a new order paid by
                ' credit card.
                If optNewOrder.Checked = True AndAlso optCreditCard.Checked = True AndAlso cboCreditCard.SelectedIndex = 0 Then
                    cboCreditCard.Focus()
                    ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgMustSelectCC"))
                    Return False

                End If
                ' At least one detail line is required; the grid cursor moves to the new-row
                ' position so the user can start typing one.
                If grdDetailEntry.RecordCount < 1 Then
                    ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgAlterationDetailValidation"))
                    grdDetailEntry.Col = 0
                    grdDetailEntry.Row = -1
                    Return False
                End If

            End If
            If Mode = EnumDataMode.Save Or Mode = EnumDataMode.Update Then
                ' The transaction check is called for its effect only; its return value is never
                ' read here.
                objDAL.checkTransactionAllowedOrNot(gObjUserInfo.ShopInfo.ShopID, gObjUserInfo.POSCode, dtmServerDateTime)
            End If
            If Condition = "BackEndDeleteValidation" Then
                objDAL.checkTransactionAllowedOrNot(gObjUserInfo.ShopInfo.ShopID, gObjUserInfo.POSCode, dtmServerDateTime)
            End If
            ' FillModel runs in every mode, View included, so a successful validation always
            ' leaves mobjModel matching the form.
            FillModel("")
            ' For "Update" the check is repeated with the order date joined to the current server
            ' time, not the stored transaction date used above.
            If Condition = "Update" Then
                dtmServerDateTime = DAL.CBOCollectionDAL.GetServerDateTime()
                dtmServerDateTime = Format(CDate(dtpOrderDate.Value.Date & " " & Format(dtmServerDateTime, "hh:mm:ss tt")), "dd/MMM/yyyy hh:mm:ss tt")
                objDAL.checkTransactionAllowedOrNot(gObjUserInfo.ShopInfo.ShopID, gObjUserInfo.POSCode, dtmServerDateTime)
            End If

            ' The delete path builds the model a second time right before returning, so Delete
            ' works with a freshly built model.
            If Condition = "BackEndDeleteValidation" Then FillModel("")
            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region

End Class
