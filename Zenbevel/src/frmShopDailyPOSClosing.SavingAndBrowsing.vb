' Records a shop's daily closing and lets the user browse earlier closings on one form. FillCombos
' loads the shop list according to the user's group. Choosing a shop runs ShowResult, which loads
' that shop's closings in the From/To range into the grid; fillObjects then copies the current
' grid row into the text boxes by column position. Saving first runs IsValidate in New mode, then
' asks for confirmation, then calls Save, which builds mobjModel, checks the shop's GL account
' mappings when integration is on, and inserts the record. The shop list's SelectedIDs value is
' put straight into every query, so a shop must be selected before any of them runs.
Imports Utility
Imports DAL
Imports Utility.Utility
Imports Janus.Windows.GridEX

Partial Public Class frmShopDailyPOSClosing
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Implements IReportsInterface


#Region "Method(s)"

    ''' <summary>
    ''' Admin and group-admin users get every cached shop, and shop users get only their own. Errors
    ''' are passed to the caller.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Dim strSQL As String = ""
        Dim dtTab As DataTable

        Try
            If gObjUserInfo.GroupInfo.GroupType = UserGroupType.Admin Or gObjUserInfo.GroupInfo.GroupType = UserGroupType.GrpAdmin Then

                Me.UilstShop.ListItem.DataSource = Nothing
                Me.UilstShop.ListItem.DisplayMember = "Shop"
                Me.UilstShop.ListItem.ValueMember = "Shop ID"


                ' Copy gives a private table, so the RemoveAt below changes only this list and not
                ' the cached table in gObjMyAppHashTable.
                dtTab = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.Shop.ToString), DataTable).Copy
                ' The first row is dropped only when it holds the combo placeholder text. Rows(0)
                ' needs at least one row, or it throws.
                If dtTab.Rows(0).Item("Shop") = GetMessageString("gstrComboZeroIndexString") Then dtTab.Rows.RemoveAt(0)
                Me.UilstShop.ListItem.DataSource = dtTab

            ElseIf gObjUserInfo.GroupInfo.GroupType = UserGroupType.Shop Then
                Me.UilstShop.ListItem.DataSource = Nothing
                Me.UilstShop.ListItem.DisplayMember = "Shop"
                Me.UilstShop.ListItem.ValueMember = "Shop ID"
                dtTab = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.Shop.ToString), DataTable).Copy
                ' The filter keeps the user's own shop, and ToTable turns the view into a table.
                ' If nothing matches, the placeholder check below has no Rows(0) to read.
                Dim dvView As DataView = GetFilterDataFromDataTable(dtTab, "[Shop ID] = " & gObjUserInfo.ShopInfo.ShopID, "")
                dtTab = dvView.ToTable()
                If dtTab.Rows(0).Item("Shop") = GetMessageString("gstrComboZeroIndexString") Then dtTab.Rows.RemoveAt(0)
                Me.UilstShop.ListItem.DataSource = dtTab
            End If
        Catch ex As Exception
            Throw ex
        Finally
            strSQL = Nothing
            dtTab = Nothing
        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub
   
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
    End Sub

    ''' <summary>
    ''' Only New mode is checked. Any other mode returns True straight away. The checks run in order
    ''' and stop at the first failure, which shows its message and, for the first three, moves focus
    ''' to the control involved.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Dim bln As Boolean = True

        If IsDate(Me.dtSDRDate.Value.Date) = False And Mode = EnumDataMode.[New] Then
            ShowValidationMessage(GetMessageString("gMsgSDRDateValidation"))
            Me.dtSDRDate.Focus()
            bln = False
        ElseIf Me.UilstShop.SelectedIDs = "" And Mode = EnumDataMode.[New] Then
            ShowValidationMessage(GetMessageString("gMsgNoShopSelected"))
            Me.UilstShop.Focus()
            bln = False
        ElseIf funIsAlreadyExists() = True And Mode = EnumDataMode.[New] Then
            ShowValidationMessage(GetMessageString("gMsgSDRExisitsValidatin"))
            Me.dtSDRDate.Focus()
            bln = False

        ElseIf Mode = EnumDataMode.[New] Then
            Dim dtTable As DataTable
            Dim dtLastClosing As Date
            ' The last closing time is the lower bound of the activity window. The chosen closing
            ' date and time is the upper bound.
            dtLastClosing = GetLastClosing(Me.UilstShop.SelectedIDs, "")
            ' One row per POS name, summing physical cash and cash difference over the POS
            ' opening-balance rows after the last closing and up to the closing date. Both bounds
            ' use a 12-hour clock with AM/PM.
            Dim strsql As String = " SELECT '' As BeginingDateTime, MAX(Dated) AS LastShopClosing, Pos_name POSName, SUM(PHYSICAL_CASH) AS PhysicalCash, SUM(Cash_Difference) AS CashDifference FROM tblPosOpeningBalance " & _
                                   " WHERE (Dated > '" & dtLastClosing.ToString("yyyy-MM-dd hh:mm:ss tt") & "' AND DATED <='" & dtSDRDate.Value.ToString("yyyy-MM-dd hh:mm:ss tt") & "') " & _
                                   " AND SHOP_Id = " & UilstShop.SelectedIDs & " GROUP BY Pos_name "
            Dim objRptDAl As New DALReports
            dtTable = objRptDAl.GetDataTable(strsql)

            ' No rows means no POS activity in that window, so the shop cannot be closed. An empty
            ' result is the only failure this step can report.
            If dtTable.Rows.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgShopnotClose"))
                bln = False
            End If
        End If
        Return bln

    End Function

    ''' <summary>
    ''' From is set seven days before the server time, and To and the closing date are set to the
    ''' server time. If the server reads a given afternoon, From becomes the same time one week
    ''' earlier.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Me.dtFromDate.Value = DateAdd(DateInterval.Day, -7, CBOCollectionDAL.GetServerDateTime())
        Me.dtToDate.Value = CBOCollectionDAL.GetServerDateTime()
        Me.dtSDRDate.Value = CBOCollectionDAL.GetServerDateTime()
        Me.txtMessage.Text = ""
        Me.txtSystemCash.Text = ""
        Me.txtCash.Text = ""
        Me.txtCashDifference.Text = ""
        ' Calls the closing date's Validated handler directly, so whatever it works out from that
        ' date is refreshed for the new value.
        dtSDRDate_Validated(dtSDRDate, New EventArgs)
    End Sub

    ''' <summary>
    ''' A new model is built from the form each time. When the shop has GL integration on, the
    ''' account and customer mappings are checked first. Each failed check leaves the Try through
    ''' Exit Try, so InsertData is skipped while Finally still runs.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

        Dim objShopDailyPOSClosing As New DAL.ShopDailyPOSClosing

        Try

            mobjModel = New Model.ModelPOSClosing

            ' SelectedIDs is used as a single shop ID here and in the queries below.
            mobjModel.Shop.ShopID = UilstShop.SelectedIDs
            mobjModel.SDRDate = dtSDRDate.Value
            mobjModel.Message = Me.txtMessage.Text.Trim()
            mobjModel.UpdatedOn = Me.dtSDRDate.Value
            mobjModel.TransactionDate = Me.dtSDRDate.Value
            ' The next shift number for the shop, from GetShiftCode.
            mobjModel.ShiftName = GetShiftCode()
            ' These property names do not describe their values. The slots carry opening balance,
            ' physical cash, cash submitted, closing balance, system cash, credit card closing and
            ' franchise closing, in that order.
            mobjModel.PhysicalCash10 = txtOpeningBalance.Text '@POB_Login
            mobjModel.PhysicalCashOther = txtPhysicalCash.Text ' @Physical_cash
            mobjModel.PhysicalCash100 = Me.txtCashSubmitted.Text '@cash_Submitted
            mobjModel.ClosingBalance = Me.txtClosing.Text '@closing_balance
            mobjModel.PhysicalCash1000 = txtSystemCash.Text
            mobjModel.CashDifference = txtCashDifference.Text
            mobjModel.PhysicalCash5 = dblCurrentCreditCardClosing
            mobjModel.PhysicalCash50 = GetFranchiseClosing(dtSDRDate.Value, UilstShop.SelectedIDs)

            mobjModel.ActivityLog.LogGroup = "Shop Activities"
            mobjModel.ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
            mobjModel.ActivityLog.UserID = gObjUserInfo.UserID
            mobjModel.ActivityLog.ScreenTitle = Me.Text
            Dim objDalReport As DALReports
            Dim drSettings As DataRow
            ' Reads this shop's isGLIntegratedForShop setting. With no row or a null value, none
            ' of the mapping checks run and the insert goes ahead.
            Dim dstrSQl As String = "SELECT config_value FROM tblShopConfiguration WHERE  (config_name = 'isGLIntegratedForShop') AND (shop_id = " & UilstShop.SelectedIDs & ")"
            objDalReport = New DALReports
            drSettings = objDalReport.ReturnDataRow(dstrSQl, Nothing)

            If Not drSettings Is Nothing Then
                If IsDBNull(drSettings(0)) = False AndAlso Convert.ToBoolean(drSettings(0)) = True Then 'Integration is On Now Check ,Do All The Account Mapped Properly or not
                    ' If ValidateGLAcc returns False, the Else branch exits without inserting, and
                    ' this method shows no message of its own.
                    If objShopDailyPOSClosing.ValidateGLAcc(UilstShop.SelectedIDs) Then
                        'Checking General Ledger Account is mapped for this Shop 
                        'Checking Unmapped Customer For Shop
                        Dim strUnmapped As String = objShopDailyPOSClosing.ValidateCustomerMapping(dtSDRDate.Value, UilstShop.SelectedIDs)
                        ' A non-empty result lists the unmapped customers. It is shown between two
                        ' fixed message texts, and the save stops.
                        If strUnmapped.ToString().Length > 0 Then
                            strUnmapped = GetMessageString("gstrMsgUnMapppedCust1") & vbNewLine & strUnmapped & GetMessageString("gstrMsgUnMapppedCust2")
                            ShowValidationMessage(strUnmapped)
                            Exit Try
                        End If
                        'Checking Unmapped Customer Receipt  For Shop
                        strUnmapped = objShopDailyPOSClosing.funValidateCustRecMapping(dtSDRDate.Value, UilstShop.SelectedIDs)
                        If strUnmapped.ToString().Length > 0 Then
                            strUnmapped = GetMessageString("gstrMsgUnMapppedCust1") & vbNewLine & strUnmapped & GetMessageString("gstrMsgUnMapppedCust2")
                            ShowValidationMessage(strUnmapped)
                            Exit Try
                        End If

                        ' The credit card receivable account is required only when credit card
                        ' sales are reported since the last closing.
                        If objShopDailyPOSClosing.funGetCreditCardSale(UilstShop.SelectedIDs, GetLastClosing(Me.UilstShop.SelectedIDs, "")) = True Then
                            Dim objIntegrationDal As New DAL.IntegrationDAL
                            Dim strCRCard As String = String.Empty
                            strCRCard = objIntegrationDal.funGetShopConfigValue("gl_acc_cr_card_rec", UilstShop.SelectedIDs)
                            ' "0" is treated as not set, the same as blank or Nothing. All three
                            ' show the same message and stop the save.
                            If strCRCard = "0" Then strCRCard = ""
                            If Not strCRCard Is Nothing Then
                                If strCRCard.ToString().Trim() = String.Empty Then
                                    ShowValidationMessage(GetMessageString("gstrMsgCreditCardAccReq"))
                                    Exit Try
                                End If
                            Else
                                ShowValidationMessage(GetMessageString("gstrMsgCreditCardAccReq"))
                                Exit Try
                            End If
                        End If
                    Else
                        Exit Try
                    End If
                End If
            End If

            ' Runs only if every enabled check passed, or if integration is off.
            objShopDailyPOSClosing.InsertData(mobjModel)

        Catch ex As Exception
            ' A failed insert reports an unmapped account through the exception message codes
            ' "01", "02", "04", "05" and "06". Any other message, including "03", is shown as a
            ' general error.
            If ex.Message = "01" Then
                ShowValidationMessage(GetMessageString("gstrMsgCashInHandUnMappped"))
            ElseIf ex.Message = "02" Then
                ShowValidationMessage(GetMessageString("gstrMsgSaleAccUnMappped"))
            ElseIf ex.Message = "04" Then
                ShowValidationMessage(GetMessageString("gstrMsgShopExpAccUnMapped"))
            ElseIf ex.Message = "05" Then
                ShowValidationMessage(GetMessageString("gstrMsgCostofGoodsSoldAccUnMapped"))
            ElseIf ex.Message = "06" Then
                ShowValidationMessage(GetMessageString("gstrMsgStockValAccUnMapped"))
            Else
                ShowErrorMessage(ex.Message)
            End If
        Finally
            objShopDailyPOSClosing = Nothing
        End Try

    End Function

   


    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' The four navigation buttons are enabled only in Browse mode. New and Save disable them, and
    ''' any other mode leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try

            If Mode = EnumDataMode.[New] Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            ElseIf Mode = EnumDataMode.Browse Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.Save Then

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

    End Function
    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function

    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters

    End Sub

    ''' <summary>
    ''' The outer Try has an empty Catch, so nothing raised outside the inner block reaches the
    ''' caller.
    ''' </summary>
    Private Sub ShowResult()
        Try
            Dim DtblShowResult As DataTable
            Dim SQLSTRING As String = ""
            Dim DALReportsobj As New DALReports

            Try
                SQLSTRING = " SELECT tblShopDailyReport.SDR_ID, tblShopDailyReport.Shop_ID, tblShopDailyReport.shift_name, tblDefShops.shop_code, tblShopDailyReport.SDR_Date, " _
                          & " tblShopDailyReport.Franchise_Msg, tblShopDailyReport.Updated_On as Transaction_Time, tblDefShopOpenBalance.cash_difference, tblDefShopOpenBalance.closing_balance, isnull(tblDefShopOpenBalance.opening_balance,0) " _
                          & " FROM tblShopDailyReport INNER JOIN tblDefShopOpenBalance ON tblShopDailyReport.Shop_ID = tblDefShopOpenBalance.shop_id AND " _
                          & " tblShopDailyReport.SDR_ID = tblDefShopOpenBalance.sdr_ref_id INNER JOIN tblDefShops ON tblShopDailyReport.Shop_ID = tblDefShops.shop_id " _
                          & " WHERE (tblShopDailyReport.Shop_ID = " & UilstShop.SelectedIDs & ") AND convert(datetime, convert(varchar,left(tblShopDailyReport.SDR_Date,11),102),102) BETWEEN '" & Format(dtFromDate.Value, "yyyy-MM-dd") & "' AND '" & Format(dtToDate.Value, "yyyy-MM-dd") & "'"
                ' This query replaces the one just above. It joins each daily report to its
                ' opening-balance row by shop and report ID, filters by shop, and compares only
                ' the date part of SDR_Date with the From/To dates, both ends included. Newest
                ' comes first. fillObjects reads these columns by position: 4 SDR_Date, 5
                ' Franchise_Msg, 7 opening_balance, 8 Physical_Cash, 9 Cash_Submitted, 10
                ' closing_balance, 11 System_Cash, 12 cash_difference. Reordering them changes
                ' what each box shows.
                SQLSTRING = " SELECT  tblShopDailyReport.SDR_ID, tblShopDailyReport.Shop_ID, tblShopDailyReport.shift_name, " & _
                    " tblDefShops.shop_code, tblShopDailyReport.SDR_Date, " & _
                    " tblShopDailyReport.Franchise_Msg, tblShopDailyReport.Updated_On as Transaction_Time, tblDefShopOpenBalance.opening_balance, " & _
                    " tblDefShopOpenBalance.Physical_Cash, tblDefShopOpenBalance.Cash_Submitted, tblDefShopOpenBalance.closing_balance, " & _
                    " tblDefShopOpenBalance.System_Cash, tblDefShopOpenBalance.cash_difference " & _
                    " FROM tblShopDailyReport INNER JOIN " & _
                    " tblDefShopOpenBalance ON tblShopDailyReport.Shop_ID = tblDefShopOpenBalance.shop_id AND " & _
                    " tblShopDailyReport.SDR_ID = tblDefShopOpenBalance.sdr_ref_id INNER JOIN " & _
                    " tblDefShops ON tblShopDailyReport.Shop_ID = tblDefShops.shop_id " & _
                    " WHERE (tblShopDailyReport.Shop_ID = " & UilstShop.SelectedIDs & ") AND convert(datetime, convert(varchar,left(tblShopDailyReport.SDR_Date,11),102),102) BETWEEN '" & Format(dtFromDate.Value, "yyyy-MM-dd") & "' AND '" & Format(dtToDate.Value, "yyyy-MM-dd") & "' Order by tblShopDailyReport.SDR_ID desc"

                DtblShowResult = DALReportsobj.GetDataTable(SQLSTRING)
                Me.grdAllRecords.DataSource = DtblShowResult
                ' Rebuilds the grid columns from the new table before the grid settings are
                ' applied.
                grdAllRecords.RetrieveStructure()

                ApplyGridSettings("")
            Catch ex As Exception
                ' On failure the grid is emptied, so fillObjects finds no rows.
                Me.grdAllRecords.DataSource = Nothing
                ShowErrorMessage(ex.Message)
            Finally
                DtblShowResult = Nothing
                SQLSTRING = Nothing
                DALReportsobj = Nothing
            End Try

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Control Event(s)"
    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Me.ReSetControls()

    End Sub

    ''' <summary>
    ''' Returns to Edit security, then reloads the grid and fields for the current shop by calling
    ''' the list's change handler with no arguments. Delete is disabled when nothing is listed.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.ApplySecurity(EnumDataMode.Edit, "")
        UilstShop_SelectedIndexChaned(Nothing, Nothing)
        If Me.grdAllRecords.RowCount <= 0 Then
            Me.btnDelete.Enabled = False
        End If
    End Sub

    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAllRecords.SelectionChanged
        If Me.grdAllRecords.RowCount > 0 Then
            ' Fields are filled only when the current row index is between 0 and RowCount - 1.
            If (Me.grdAllRecords.Row >= 0) AndAlso (Me.grdAllRecords.Row <= Val(Me.grdAllRecords.RowCount - 1)) Then
                fillObjects()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the boxes, then copies the current grid row into them. Amounts are formatted with
    ''' gintAmountRound decimals: with 2 the pattern is "0.00", so 1234.5 shows as "1234.50".
    ''' </summary>
    Public Sub fillObjects()

        txtMessage.Text = ""
        txtSystemCash.Text = ""
        txtCash.Text = ""
        txtCashDifference.Text = ""

        ' An empty grid resets the controls only while New is disabled. With New enabled, the
        ' RowCount check below fails and the boxes stay empty.
        If Me.grdAllRecords.RecordCount = 0 And Not Me.btnNew.Enabled = True Then
            ReSetControls()
            Exit Sub
        End If
        If Me.grdAllRecords.RowCount > 0 Then

            Me.dtSDRDate.Value = Me.grdAllRecords.GetRow.Cells(4).Value()


            Me.txtMessage.Text = Me.grdAllRecords.GetRow.Cells(5).Text


            Me.txtOpeningBalance.Text = ""
            Me.txtPhysicalCash.Text = ""
            Me.txtCashSubmitted.Text = ""
            Me.txtClosing.Text = ""
            Me.txtCashDifference.Text = ""
            Me.txtCash.Text = ""
            Me.txtSystemCash.Text = ""

            If IsDBNull(Me.grdAllRecords.GetRow.Cells(7).Value()) = False Then
                txtOpeningBalance.Text = Format(Me.grdAllRecords.GetRow.Cells(7).Value(), IIf(Utility.Utility.gintAmountRound = 0, "0", "0." & New String("0", Utility.Utility.gintAmountRound)))
            End If

            If IsDBNull(Me.grdAllRecords.GetRow.Cells(8).Value()) = False Then
                txtPhysicalCash.Text = Format(Me.grdAllRecords.GetRow.Cells(8).Value(), IIf(Utility.Utility.gintAmountRound = 0, "0", "0." & New String("0", Utility.Utility.gintAmountRound)))
            End If

            If IsDBNull(Me.grdAllRecords.GetRow.Cells(9).Value()) = False Then
                Me.txtCashSubmitted.Text = Format(Me.grdAllRecords.GetRow.Cells(9).Value(), IIf(Utility.Utility.gintAmountRound = 0, "0", "0." & New String("0", Utility.Utility.gintAmountRound)))
            End If

            If IsDBNull(Me.grdAllRecords.GetRow.Cells(10).Value()) = False Then
                Me.txtClosing.Text = Format(Me.grdAllRecords.GetRow.Cells(10).Value(), IIf(Utility.Utility.gintAmountRound = 0, "0", "0." & New String("0", Utility.Utility.gintAmountRound)))
            End If

            If IsDBNull(Me.grdAllRecords.GetRow.Cells(12).Value()) = False Then
                Me.txtCashDifference.Text = Format(Me.grdAllRecords.GetRow.Cells(12).Value(), IIf(Utility.Utility.gintAmountRound = 0, "0", "0." & New String("0", Utility.Utility.gintAmountRound)))
            End If

            ' txtCash shows the same Physical_Cash column as txtPhysicalCash.
            If IsDBNull(Me.grdAllRecords.GetRow.Cells(8).Value()) = False Then
                Me.txtCash.Text = Format(Me.grdAllRecords.GetRow.Cells(8).Value(), IIf(Utility.Utility.gintAmountRound = 0, "0", "0." & New String("0", Utility.Utility.gintAmountRound)))
            End If

            If IsDBNull(Me.grdAllRecords.GetRow.Cells(11).Value()) = False Then
                Me.txtSystemCash.Text = Format(Me.grdAllRecords.GetRow.Cells(11).Value(), IIf(Utility.Utility.gintAmountRound = 0, "0", "0." & New String("0", Utility.Utility.gintAmountRound)))
            End If
            Me.ApplySecurity(EnumDataMode.Edit, "")
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all four navigation buttons and tells them apart by Name. Moving Row
    ''' changes the current record, and nothing happens when the grid is empty.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click

        Try
            Dim btn As Button = CType(sender, Button)
            If Me.grdAllRecords.RowCount <= 0 Then Exit Sub
            If btn.Name = Me.btnFirst.Name Then
                Me.grdAllRecords.Row = 0
                Exit Sub
            ElseIf btn.Name = Me.btnPrevious.Name Then
                If Me.grdAllRecords.Row > 0 Then
                    Me.grdAllRecords.Row = Me.grdAllRecords.Row - 1
                    Exit Sub
                End If
            ElseIf btn.Name = Me.btnNext.Name Then
                ' Row + 1 stays within the last index. With 5 rows, Next moves from row 3 to 4,
                ' and at row 4 it does nothing.
                If (Me.grdAllRecords.Row >= 0) AndAlso (Me.grdAllRecords.Row <= Val(Me.grdAllRecords.RowCount - 2)) Then
                    Me.grdAllRecords.Row = Me.grdAllRecords.Row + 1
                    Exit Sub
                End If
            ElseIf btn.Name = Me.btnLast.Name Then
                Me.grdAllRecords.Row = Me.grdAllRecords.RowCount - 1
                Exit Sub
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' When the user's group ID is not Admin and New is disabled, the change is ignored. Otherwise
    ''' the grid is reloaded and the current row shown.
    ''' </summary>
    Private Sub UilstShop_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles UilstShop.SelectedIndexChaned
        If gObjUserInfo.GroupInfo.GroupID <> UserGroupType.Admin Then
            If btnNew.Enabled = False Then
                Exit Sub
            End If
        End If
        ShowResult()
        Me.fillObjects()
    End Sub

    ''' <summary>
    ''' Save and Delete share this handler. After a confirmed save, the date range is reset to the
    ''' last seven days, the grid refreshed and the controls reset, whether or not Save reached the
    ''' insert.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click, btnSave.Click
        Dim btn As Button = CType(sender, Button)
        If btn.Name = btnSave.Name Then
            If Me.IsValidate(EnumDataMode.[New]) Then
                If MessageBox.Show(GetMessageString("gMsgSaveAssurance"), "Saving ...", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    Me.Save()
                    Me.dtFromDate.Value = DateAdd(DateInterval.Day, -7, CBOCollectionDAL.GetServerDateTime())
                    Me.dtToDate.Value = CBOCollectionDAL.GetServerDateTime()
                    Me.dtSDRDate.Value = CBOCollectionDAL.GetServerDateTime()
                    ShowResult()
                    Me.ApplySecurity(EnumDataMode.Edit, "")
                    Me.ReSetControls()
                End If
            End If
        ElseIf btn.Name = Me.btnDelete.Name Then
            ' Browse mode passes IsValidate without any checks, so Delete runs once the user
            ' confirms.
            If Me.IsValidate(EnumDataMode.Browse) Then
                If MessageBox.Show(GetMessageString("gMsgDeleteConfirm_PrdForm"), "Deleting record ...", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    Me.Delete("")

                    ShowResult()

                    ' After deleting, a valid current row is shown if there is one. Otherwise the
                    ' controls are reset.
                    If Me.grdAllRecords.RowCount > 0 AndAlso (Me.grdAllRecords.Row >= 0) AndAlso (Me.grdAllRecords.Row <= Val(Me.grdAllRecords.RowCount - 1)) Then
                        Me.fillObjects()
                        Exit Sub
                    End If
                    ReSetControls()

                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' The next shift code is the highest shift number plus one, padded to five digits. A highest
    ''' of 41 gives "00042"; a null or zero result gives "00001". If the query fails, the exception
    ''' is passed on to the caller.
    ''' </summary>
    Public Function GetShiftCode() As String
        Dim strSql As String = ""
        Dim objDal As New DALReports
        Try

            strSql = " SELECT MAX (shift_name) + 1  FROM tblShopDailyReport " _
                   & " WHERE  (Shop_id = '" & UilstShop.SelectedIDs & "') "
            Dim row As DataRow = objDal.ReturnDataRow(strSql, Nothing)
            If IsDBNull(row(0)) Then
                Return Format(1, "00000")
            Else
                If row(0) = 0 Then
                    Return Format(1, "00000")
                Else
                    Return Format(row(0), "00000")
                End If
            End If
        Catch ex As Exception
            Throw
        Finally
            strSql = Nothing
            objDal = Nothing
        End Try
    End Function

    ''' <summary>
    ''' True when the selected shop has any closing with SDR_Date at or after the chosen date and
    ''' time. That date and time is formatted on a 12-hour clock with AM/PM.
    ''' </summary>
    Private Function funIsAlreadyExists() As Boolean

        Dim objDALReports As DALReports
        Dim strSql As String
        Dim dtAccount As DataTable

        strSql = " SELECT Shop_ID, SDR_Date FROM tblShopDailyReport " _
            & " WHERE  (Shop_ID = " & UilstShop.SelectedIDs & ") AND (SDR_Date >= '" & Format(dtSDRDate.Value, "yyyy-MM-dd hh:mm:ss tt") & "')"
        objDALReports = New DALReports()

        dtAccount = objDALReports.GetDataTable(strSql)

        If dtAccount.Rows.Count > 0 Then
            Return (True)
        Else
            Return (False)
        End If

    End Function

    Private Sub frmShopDailyPOSClosing_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

#End Region

End Class
