' Implements the IGeneral members that configure, reset, secure and validate the non-payment till
' form. SetConfigurationBaseSetting reads system configuration values into mobjConfigVariablesList
' and form fields, then sets control visibility and any default sales person. ReSetControls
' returns the form to an empty new invoice and finishes by calling ApplySecurity in New mode,
' which calls SetNavigationButtons. ApplySecurity can turn any requested mode into ReadOnly by
' calling itself again, and it enables buttons by whether mobjControlList has an entry for them.
' IsValidate checks the grid and the sales person, then calls FillModel so mobjModel is filled
' before the DAL check chosen by Condition runs.
Imports ClsBL
Imports Utility
Imports System.IO
Imports SMSUtility
Imports SMSUtility.SMSUtility
Imports System.Data.Sql
Imports System.Data.SqlClient

Imports System.Configuration
Imports MessageBoxManager

Imports System.IO.Ports
Imports System.Drawing.Printing

Partial Public Class frmNonPaymentTill
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Setting Configuration Settings"

    ''' <summary>
    ''' The collection is rebuilt on every call because NameValueCollection.Add on an existing key
    ''' appends to it, which would give combined values such as "True,True" that CBool cannot
    ''' convert.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try

            If Not IsNothing(mobjConfigVariablesList) Then
                mobjConfigVariablesList = Nothing
            End If
            mobjConfigVariablesList = New System.Collections.Specialized.NameValueCollection()
            mobjConfigVariablesList.Add("IsEnableQty", Utility.GetSystemConfigurationValue("IsEnableQty"))
            ' The returned value is converted to Boolean implicitly, so DisplayUnitPort is added
            ' only when IsCustomerDisplay converts to True; otherwise that key is absent and Item
            ' returns Nothing for it.
            If Utility.GetSystemConfigurationValue("IsCustomerDisplay") Then
                mobjConfigVariablesList.Add("DisplayUnitPort", Utility.GetSystemConfigurationValue("DisplayUnitPort"))
            End If

            mobjConfigVariablesList.Add("IsShowPictureOnPOS", Utility.GetSystemConfigurationValue("IsShowPictureOnPOS"))
            ' CBool fails on text that is not a Boolean, such as an empty value, and the outer
            ' Catch passes that exception to the caller.
            chkShowPicture.Checked = CBool(mobjConfigVariablesList.Item("IsShowPictureOnPOS"))

            If gblnIsReplicatedShop = True Then
                mobjConfigVariablesList.Add("Show Sales Search Button for shops", Utility.GetSystemConfigurationValue("Show Sales Search Button for shops"))
                btnSearchInvoice.Visible = CBool(mobjConfigVariablesList.Get("Show Sales Search Button for shops"))

                mobjConfigVariablesList.Add("Invoice Navigation For Replecated Shop", Utility.GetSystemConfigurationValue("Invoice Navigation For Replecated Shop"))
                ' Appending "" turns a missing entry into an empty string, so Val gives 0; Val
                ' reads only leading digits, so "10 rows" gives 10.
                mViewableInvoiceCount = Val(mobjConfigVariablesList.Item("Invoice Navigation For Replecated Shop") & "")
            Else
                mobjConfigVariablesList.Add("Invoice Navigation On SalesAndReturns", Utility.GetSystemConfigurationValue("Invoice Navigation On SalesAndReturns"))
                mViewableInvoiceCount = Val(mobjConfigVariablesList.Item("Invoice Navigation On SalesAndReturns") & "")
            End If

            mobjConfigVariablesList.Add("EnablePrintInvoice", Utility.GetSystemConfigurationValue("EnablePrintInvoice"))
            ' A blank setting counts as False. Otherwise the stored text is converted, so "True"
            ' checks the box and "False" clears it.
            If CBool(IIf(mobjConfigVariablesList.Item("EnablePrintInvoice").Trim() = "", False, mobjConfigVariablesList.Item("EnablePrintInvoice"))) Then
                chkPrintInvoice.Checked = True
            Else
                chkPrintInvoice.Checked = False
            End If

            mobjConfigVariablesList.Add("NoofInvoiceCopies", Utility.GetSystemConfigurationValue("NoofInvoiceCopies"))

            ' A zero, empty or non-numeric setting falls back to two copies; for example "" gives
            ' 0 and shows "2", while "3" shows "3".
            If Val(mobjConfigVariablesList.Item("NoofInvoiceCopies") & "") = 0 Then
                txtNoofCopies.Text = "2"
            Else
                txtNoofCopies.Text = Val(mobjConfigVariablesList.Item("NoofInvoiceCopies") & "")
            End If

            mobjConfigVariablesList.Add("IsShowSalePerson", Utility.GetSystemConfigurationValue("IsShowSalePerson"))

            If CType(mobjConfigVariablesList.Item("IsShowSalePerson"), Boolean) Then
                grpSalePerson.Enabled = True
            Else
                grpSalePerson.Enabled = False
            End If

            mobjConfigVariablesList.Add("IsEnableSpecialDiscount", Utility.GetSystemConfigurationValue("IsEnableSpecialDiscount"))
            If CType(mobjConfigVariablesList.Item("IsEnableSpecialDiscount"), Boolean) Then
                chkCPDiscount.Enabled = True
            Else
                chkCPDiscount.Enabled = False
            End If

            ' Set Global Product Code Mask as per System Configuration.
            txtProductCode.txtProductCode.Mask = GetProductCodeMask(False)

            ' Sale Person Filter by Shop ID
            txtEmployeeCode.FilterByShopID = gObjUserInfo.ShopInfo.ShopID
            ' Sale Person Filter by Salesperson flag
            txtEmployeeCode.ShowSalesPersonOnly = True

            ' Any value other than the exact text "True" hides the cut piece discount check box,
            ' whatever IsEnableSpecialDiscount set for its Enabled state.
            chkCPDiscount.Visible = CBool(IIf(Utility.GetSystemConfigurationValue("ShowCutPieceDiscount") = "True", True, False))

            ' Set Net Total Font
            lblNetTotal.Font = New Font(lblNetTotal.Font.Name, 16, FontStyle.Bold)

            ' Any failure while loading the banner is swallowed so the remaining configuration
            ' still runs.
            Try
                Dim strBannerFileName As String = System.Windows.Forms.Application.StartupPath & "\Images\banner.jpg"

                If IO.File.Exists(strBannerFileName) Then
                    picTitle.SizeMode = PictureBoxSizeMode.StretchImage
                    picTitle.Load(strBannerFileName)
                    ' Once the banner image is loaded, picTitle_Paint no longer runs for this
                    ' picture box.
                    RemoveHandler picTitle.Paint, AddressOf picTitle_Paint
                End If
            Catch ex As Exception
            End Try


            ' Finding sales person belongs to current user
            Dim dtEmployee As New DataTable
            Dim dvEmployee As New DataView
            ' The employee table comes from the shared application hashtable. The filter keeps
            ' rows flagged as sales person whose [Read Only] column equals the trimmed current
            ' user ID.
            dtEmployee = CType(Utility.gObjMyAppHashTable(Utility.EnumHashTableKeyConstants.ShopEmployee.ToString), DataTable)
            dtEmployee = Utility.GetFilterDataFromDataTable(dtEmployee, "[is sales person]='1' and [Read Only]='" & Trim(gObjUserInfo.UserID) & "'", "").ToTable("Emp")

            ' Only the first matching employee is used. The Enter and GetEmployee handlers are
            ' called directly so the control loads as if the code had been typed. The field is
            ' then locked, and IsSalesPersonAttached stops ReSetControls from clearing it.
            If dtEmployee.Rows.Count > 0 Then
                txtEmployeeCode.txtEmployeeCode.Text = dtEmployee.Rows(0).Item("Shop Employee Code").ToString.Trim()
                txtEmployeeCode.EmployeeID = dtEmployee.Rows(0).Item("Shop Employee Id").ToString.Trim()
                txtEmployeeCode.EmployeeName = dtEmployee.Rows(0).Item("Shop Employee Name").ToString.Trim()
                txtEmployeeCode_Enter(txtEmployeeCode, Nothing)
                txtEmployeeCode_GetEmployee(txtEmployeeCode)

                IsSalesPersonAttached = True
                txtEmployeeCode.Enabled = False
            End If

            Try
                ' If the control list lookup throws, dvForDeleteButon keeps whatever value it had
                ' before.
                dvForDeleteButon = Utility.GetFilterDataFromDataTable(CType(Utility.gObjMyAppHashTable(Utility.EnumHashTableKeyConstants.ControlList.ToString), DataTable), "[Control Type] = 'DataDictionary' AND [Control Name] ='btnGridDelete'", "")
            Catch ex As Exception

            End Try
            ' Any value other than "TRUE", ignoring case, hides the three touch panels and shows
            ' PictureBox1; touch mode reverses all four.
            If Utility.GetSystemConfigurationValue("EnableTouchScreen").ToString.ToUpper <> "TRUE" Then
                FlowLayoutPanel1.Visible = False
                FlowLayoutPanel2.Visible = False
                FlowLayoutPanel4.Visible = False
                PictureBox1.Visible = True
            Else
                FlowLayoutPanel1.Visible = True
                FlowLayoutPanel2.Visible = True
                FlowLayoutPanel4.Visible = True
                PictureBox1.Visible = False
            End If

            lnkLoader.Visible = DAL.ShopDAL.IsWholeSalesAllowed(gObjUserInfo.ShopInfo.ShopID)
            ' The Tag keeps the visibility as the text "True" or "False".
            lnkLoader.Tag = lnkLoader.Visible.ToString


            DefaultSalesUnit = Utility.GetSystemConfigurationValue("DefultSaleUnit").ToString()

            DefaultSalesUnit = Utility.GetSystemConfigurationValue("DefultSaleUnit").ToString()
            ' These fields cache their own copies of the settings. ReSetControls reads IsEnableQty
            ' again and compares it with 1 and 2, so it does not use this Boolean.
            IsEnableQty = IIf(Utility.GetSystemConfigurationValue("IsEnableQty").ToString.ToUpper = "TRUE", True, False)
            IsCustomerDisplay = IIf(Utility.GetSystemConfigurationValue("IsCustomerDisplay").ToString.ToUpper = "TRUE", True, False)
            ' Val gives 0 when the setting is empty or not numeric; TouchType below behaves the
            ' same way.
            RetailPriceMethodology = Val(Utility.GetSystemConfigurationValue("RetailPriceMethodology").ToString())
            Distinct_items_in_Sales = IIf(Utility.GetSystemConfigurationValue("Distinct_items_in_Sales").ToString.ToUpper = "TRUE", True, False)
            TouchType = Val(Utility.GetSystemConfigurationValue("TouchScreenButton").ToString())
            ' An empty weight barcode pattern turns weight barcode scanning off. A non-empty
            ' pattern leaves the control's current setting as it is.
            If Utility.GetSystemConfigurationValue("weight_barcode_pattern").ToString.Length = 0 Then
                txtProductCode.AllowiWeightBarCodeScanning = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "Setting Navigation Buttons"

    ''' <summary>
    ''' Navigation is enabled only in Browse mode with at least one row in GridEX1. For example,
    ''' Browse with an empty grid, or any other mode, disables all four buttons. Condition is not
    ''' read.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.Browse And GridEX1.RowCount > 0 Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            Else
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "Reset Controls"

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try

            Me.TabSaleAndReturn.TabPages.Remove(TabPgSearch)
            ' Zero IDs mean that no saved or held invoice is loaded.
            mintPkId = 0
            mintPkHoldingId = 0
            mobjDTSaleItemsCopy = Nothing
            txtPOSInvoiceNo.Text = ""
            txtPOSInvoiceNo.Tag = 0
            ' The date comes from the server rather than the local clock. The time picker shows
            ' the same value and is locked.
            dtSaleDate.Value = DAL.CBOCollectionDAL.GetServerDateTime()
            dtSaleTime.Value = dtSaleDate.Value
            dtSaleTime.Enabled = False
            ' Stop clearing employee while other functions done
            If GetSystemConfigurationValue("IsClearSalesPerson") <> "False" AndAlso IsSalesPersonAttached = False Then
                txtEmployeeCode.EmployeeID = 0
                txtEmployeeCode.Text = ""
                txtEmployeeName.Text = ""
            End If

            ' The field allows six characters plus one for each quantity decimal place; for
            ' example, gintQtyRound = 2 gives a MaxLength of 8.
            txtProductQty.MaxLength = 6 + gintQtyRound

            txtProductCode.ScanningMode = uiCtrlProductCode.BarCodeStyles.StandardBarCode
            txtProductCode.Text = ""

            ' Set Global Product Code Mask as per System Configuration.
            txtProductCode.txtProductCode.Mask = GetProductCodeMask(False)

            ' The default quantity is 1 in the quantity format: gintQtyRound = 2 uses
            ' "###,###,##0.00" and shows "1.00", while 0 uses an empty format and shows "1".
            txtProductQty.Text = Format(Math.Round(1, gintQtyRound), IIf(gintQtyRound = 0, "", "###,###,##0." & New String("0", gintQtyRound)))

            Dim blnApplyMarkDv As Boolean = False
            DAL.NonPaymentTillDAL.GetMarketingDiscountValue(gObjUserInfo.ShopInfo.ShopID, Date.Now, 0, blnApplyMarkDv)

            GetSaleItems("")
            ' The net total resets to zero in the amount format; gintAmountRound = 2 shows "0.00".
            txtNetTotal.Text = Format(Math.Round(0, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            txtComments.Text = ""
            ' Timer1 runs only when a customer display is configured.
            If GetSystemConfigurationValue("IsCustomerDisplay") Then
                Timer1.Enabled = True
            Else
                Timer1.Enabled = False
            End If
            ' Focus goes to the sales person first when it is shown and gets cleared. Otherwise,
            ' an IsEnableQty of 1 focuses quantity and selects all its text so typing replaces it,
            ' and 2 focuses the product code. Any other value leaves focus where it is.
            If GetSystemConfigurationValue("IsShowSalePerson") And GetSystemConfigurationValue("IsClearSalesPerson") = "True" Then
                txtEmployeeCode.Focus()
            ElseIf Utility.GetSystemConfigurationValue("IsEnableQty") = 1 Then
                txtProductQty.Focus()
                txtProductQty.SelectionStart = 0
                txtProductQty.SelectionLength = txtProductQty.Text.Length
            ElseIf Utility.GetSystemConfigurationValue("IsEnableQty") = 2 Then
                txtProductCode.Focus()
                txtProductCode.txtProductCode.SelectionStart = 0
            End If

            btnReturn.BackColor = Color.LightBlue
            ' Return mode is switched off and its button shown in the normal colour.
            mblnIsReturnON = False
            chkCPDiscount.Checked = False
            ' The form is set to New mode, which ApplySecurity may still turn into ReadOnly.
            ApplySecurity(EnumDataMode.New)
            PictureBox1.Image = Nothing
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Sub

#End Region

#Region "Applying Security"

    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' The stored Version is decrypted here and compared with 1 through implicit
            ' conversion.
            Dim strVersion As String = SymmetricEncryption.Decrypt(Utility.GetSystemConfigurationValue("Version"), "f")
            ' Manager and Administrator groups get read-only access unless the version equals 1.
            ' Shop group 1 is always read-only, and a trial install becomes read-only once 50 or
            ' more records exist (49 still allows editing).
            If (gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Manager Or gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Administrator) And strVersion <> 1 Then

                If Mode <> EnumDataMode.ReadOnly Then
                    ' The method calls itself again with ReadOnly and exits. The Mode check in
                    ' each branch stops a second pass from recursing again.
                    ApplySecurity(EnumDataMode.ReadOnly)
                    Exit Sub
                End If
            ElseIf gObjUserInfo.ShopInfo.shopGroup.ShopGroupID = 1 Then
                If Mode <> EnumDataMode.ReadOnly Then
                    ApplySecurity(EnumDataMode.ReadOnly)
                    Exit Sub
                End If
            Else
                If Utility.IsTrialVersion Then
                    If DAL.NonPaymentTillDAL.GetAll(gObjUserInfo.ShopInfo.ShopID, gObjUserInfo.POSCode, 0).Rows.Count >= 50 Then
                        If Mode <> EnumDataMode.ReadOnly Then
                            ApplySecurity(EnumDataMode.ReadOnly)
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' Terminal POS types are always read-only, whatever the group or version checks
            ' decided.
            If (gObjUserInfo.POSType = "Terminal") AndAlso Mode <> EnumDataMode.ReadOnly Then
                ApplySecurity(EnumDataMode.ReadOnly)
                Exit Sub
            End If

            ' Modes are matched by comparing enum names as strings.
            If Mode.ToString = EnumDataMode.ReadOnly.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                btnLastInv.Enabled = False
                btnPrint.Enabled = True
                ' A missing entry for a control in mobjControlList disables that control in every
                ' branch below.
                If mobjControlList.Item("btnPrint") Is Nothing Then
                    btnPrint.Enabled = False
                End If
                ' Browse is passed instead of ReadOnly, so records can still be stepped through in
                ' read-only mode when the grid has rows.
                SetNavigationButtons(EnumDataMode.Browse)

            ElseIf Mode.ToString = EnumDataMode.New.ToString Then
                btnNew.Enabled = True
                If mobjControlList.Item("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                btnPrint.Enabled = False
                btnLastInv.Enabled = True
                ' In New mode SetNavigationButtons always disables navigation, because only Browse
                ' enables it.
                SetNavigationButtons(Mode)

            ElseIf Mode.ToString = EnumDataMode.Browse.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                If mobjControlList.Item("btnUpdate") Is Nothing Then
                    btnUpdate.Enabled = False
                Else
                    btnUpdate.Enabled = True
                End If
                If mobjControlList.Item("btnDelete") Is Nothing Then
                    btnDelete.Enabled = False
                Else
                    btnDelete.Enabled = True
                End If
                btnCancel.Enabled = False
                btnPrint.Enabled = True
                If mobjControlList.Item("btnPrint") Is Nothing Then
                    btnPrint.Enabled = False
                End If
                btnLastInv.Enabled = True
                SetNavigationButtons(Mode)

            ElseIf Mode.ToString = EnumDataMode.Deleted.ToString Then
                ' Deleted mode leaves Print and Last Invoice as they were, and navigation is
                ' disabled because Deleted is not Browse.
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
            End If

            ' These checks run after every branch, so Print, Search, Delete Loaded and the copies
            ' field follow mobjControlList in all modes, including ReadOnly.
            If mobjControlList.Item("btnPrint") Is Nothing Then
                btnPrint.Enabled = False
            End If

            If mobjControlList.Item("btnSearchInvoice") Is Nothing Then
                btnSearchInvoice.Enabled = False
            Else
                btnSearchInvoice.Enabled = True
            End If

            If mobjControlList.Item("btnDeleteLoaded") Is Nothing Then
                btnDeleteLoaded.Enabled = False
            Else
                btnDeleteLoaded.Enabled = True
            End If

            If mobjControlList.Item("txtNoofCopies") Is Nothing Then
                txtNoofCopies.Enabled = False
            Else
                txtNoofCopies.Enabled = True
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "Validation"

    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If Mode = EnumDataMode.New Or Mode = EnumDataMode.Browse Then
                ' New and Browse modes need at least one row in the sale grid before anything else
                ' is checked.
                If grdSaleReturn.RowCount <= 0 Then
                    ShowValidationMessage(GetMessageString("gMsgSelectOneItem"))
                    txtProductCode.Focus()
                    Return False
                End If

            End If

            ' The sales person is required only when SalesPersonRequire is exactly "True", and
            ' even then not for back-end delete validation or holding.
            If GetSystemConfigurationValue("SalesPersonRequire").ToString = "True" Then
                If Condition <> "BackEndDeleteValidation" Then
                    If Condition <> "For Holding" Then
                        If txtEmployeeCode.txtEmployeeCode.Text.Trim().Length <= 0 Then
                            ShowValidationMessage(GetMessageString("gMsgSTRSPersonRequire"))
                            txtEmployeeCode.Focus()
                            Return False
                        End If
                    End If
                End If
            End If

            ' FillModel builds mobjModel from the form. The item count and the DAL checks below
            ' read it, so it must run first.
            FillModel("")


            ' This second item check looks at the model, so it applies in every mode, not only New
            ' and Browse.
            If mobjModel.ListOfSaleItems.Count <= 0 Then
                ShowValidationMessage(GetMessageString("gMsgSelectOneItem"))
                txtProductCode.Focus()
                Return False
            End If

            ' Update and delete conditions return the DAL result. For any other condition
            ' IsValidateForSave runs, and the method returns True if it completes without an
            ' exception.
            If Condition = "BackEndUpdateValidation" Then
                Return (New DAL.NonPaymentTillDAL).IsValidateForUpdate(mobjModel)
            ElseIf Condition = "BackEndDeleteValidation" Then
                Return (New DAL.NonPaymentTillDAL).IsValidateForDelete(mobjModel)
            Else
                Call (New DAL.NonPaymentTillDAL).IsValidateForSave(mobjModel)
            End If

            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

End Class
