' Records a cashier's count of notes by face value for one shop and date, checks it before saving
' or deleting, and saves it, sometimes together with a shop closing. The denomination boxes feed
' the line amounts and the total in txtPhysicalCash. IsValidate compares that total with the
' submitted cash. Save then inserts a ModelDailyCashFlow and reads the shop's isShopAutoClosing
' setting. When that setting is "True", Save also inserts a ModelPOSClosing built from the form
' totals, the last opening balance, getCreditCardCurrentClosing and the franchise closing.
' ShowResult fills grdAllRecords, and the Delete checks read that grid's cells by position.
Partial Public Class frmPOSCashFlow
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface
#Region " Variables "

#End Region
#Region " Functions "

#Region " General Functions "

    ''' <summary>
    ''' Runs one If/ElseIf chain, so only the first failing rule shows its message and moves focus.
    ''' It returns True when no rule fails. The first three rules apply only in New mode. The cash
    ''' comparison applies in every mode. The Delete checks run only when everything before them has
    ''' passed.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Dim Result As Boolean = True

        If IsDate(dtSDRDate.Value.Date) = False And Mode = Utility.EnumDataMode.New Then
            ShowValidationMessage(GetMessageString("gMsgSDRDateValidation"))
            dtSDRDate.Focus()
            Result = False
        ElseIf UilstShop.SelectedIDs = "" And Mode = Utility.EnumDataMode.New Then
            ShowValidationMessage(GetMessageString("gMsgNoShopSelected"))
            UilstShop.Focus()
            Result = False
        ElseIf funIsAlreadyExists() = True And Mode = Utility.EnumDataMode.New Then
            ShowValidationMessage(GetMessageString("gMsgSDRExisitsValidatin"))
            dtSDRDate.Focus()
            Result = False
        ElseIf Val(txtPhysicalCash.Text) < Val(txtCashSubmitted.Text) Then
            ShowValidationMessage(GetMessageString("gMsgPhysicalCash"))
            txtCashSubmitted.SelectAll()
            txtCashSubmitted.Focus()
            Result = False
        ElseIf Mode = Utility.EnumDataMode.Delete Then
            ' In ShowResult's column order, cell 16 is POS_name. Users may delete only rows
            ' entered under their own POS code.
            If grdAllRecords.GetRow.Cells(16).Text.ToString <> gObjUserInfo.POSCode Then
                ShowValidationMessage(GetMessageString("gMsgCantDeleteOtherPOS"))
                Result = False
            ElseIf CDate(grdAllRecords.GetRow.Cells(4).Value) <= GetShopLastClosing(CType(UilstShop.SelectedIDs, Integer)) Then
                ShowValidationMessage(GetMessageString("gMsgUpDelNotAllowed"))
                Result = False
            Else
                Dim objDAL As DAL.POSCashFlowManagementDAL
                objDAL = New DAL.POSCashFlowManagementDAL
                ' Only the latest entry of this POS can be deleted. A row dated before the POS's
                ' maximum date is refused.
                If CDate(grdAllRecords.GetRow.Cells(4).Value) < CDate(objDAL.funGetMaxPOSDate(CType(UilstShop.SelectedIDs, Integer), gObjUserInfo.POSCode, Nothing)) Then
                    ShowValidationMessage(GetMessageString("gMsgShiftCantDelete"))
                    Result = False
                ElseIf grdAllRecords.GetRow.Cells(16).Text.ToString <> gObjUserInfo.POSCode Then
                    ShowValidationMessage(GetMessageString("gMsgCantDeleteOtherPOS"))
                    Result = False

                End If
            End If
        End If
        Return Result
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    ''' <summary>
    ''' Builds a fresh model from the form and inserts it. It then inserts an automatic closing if
    ''' the shop is set up for one. Any exception goes back to the caller.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

        Try
            ' The field is replaced on every call, so it holds only the entry being saved.
            mobjModel = New Model.ModelDailyCashFlow


            mobjModel.Shop.ShopID = UilstShop.SelectedIDs
            mobjModel.PosMsg = txtMessage.Text
            ' These properties hold the number of notes of each face value, not money amounts.
            ' Blank boxes become 0.
            mobjModel.PhysicalCash5000 = Val(txtPhysicalCash5000.Text.Trim)
            mobjModel.PhysicalCash1000 = Val(txtPhysicalCash1000.Text.Trim)
            mobjModel.PhysicalCash500 = Val(txtPhysicalCash500.Text.Trim)
            mobjModel.PhysicalCash100 = Val(txtPhysicalCash100.Text.Trim)
            mobjModel.PhysicalCash50 = Val(txtPhysicalCash50.Text.Trim)
            mobjModel.PhysicalCash10 = Val(txtPhysicalCash10.Text.Trim)
            mobjModel.PhysicalCash20 = Val(txtPhysicalCash20.Text.Trim)

            mobjModel.PhysicalCashOther = Val(txtPhysicalCashOthher.Text.Trim)
            ' The update time, transaction time and SDR date all take the picker value, time of
            ' day included.
            mobjModel.UpdatedOn = dtSDRDate.Value
            mobjModel.TransactionDate = dtSDRDate.Value
            mobjModel.SDRDate = dtSDRDate.Value
            ' Joins the next SDR ID with the POS code. A previous maximum of 11 gives "00012_"
            ' followed by the POS code.
            mobjModel.ShiftName = Me.funGetPOSCode & "_" & gObjUserInfo.POSCode
            mobjModel.POSCode = gObjUserInfo.POSCode
            mobjModel.SumbittedCash = Val(txtCashSubmitted.Text)

            mobjModel.ActivityLog.UserID = gObjUserInfo.UserID
            mobjModel.UserName = gObjUserInfo.UserName

            ' This runs before InsertData, just like the ShiftName line, so both calls read the
            ' same MAX and SDRID matches the prefix of ShiftName.
            mobjModel.SDRID = Me.funGetPOSCode

            ' Same sum as CalculateTotals: count times face value, plus the "other" amount as
            ' entered. For example, 2×5000 + 3×100 + 150 gives 10450.
            mobjModel.PhysicalCashTotal = Val(txtPhysicalCash5000.Text.Trim) * 5000 + Val(txtPhysicalCash1000.Text.Trim) * 1000 + Val(txtPhysicalCash500.Text.Trim) * 500 + Val(txtPhysicalCash100.Text.Trim) * 100 + Val(txtPhysicalCash20.Text.Trim) * 20 + Val(txtPhysicalCash50.Text.Trim) * 50 + Val(txtPhysicalCash10.Text.Trim) * 10 + Val(txtPhysicalCashOthher.Text.Trim)


            Dim objectDAL As New DAL.POSCashFlowManagementDAL
            objectDAL.InsertData(mobjModel)


            ' Looks up the auto-closing setting for the selected shop. A missing row, a null value
            ' or any text other than "True" skips the closing, and Save ends after the cash-flow
            ' insert.
            Dim strSql As String = "SELECT config_value FROM tblShopConfiguration WHERE  (config_name = 'isShopAutoClosing') AND (shop_id = " & UilstShop.SelectedIDs & ")"

            Dim dalReports As New DALReports
            Dim drReturn As DataRow

            drReturn = dalReports.ReturnDataRow(strSql, Nothing)

            If Not drReturn Is Nothing Then
                If Not IsDBNull(drReturn(0)) Then
                    If drReturn(0) = "True" Then

                        Dim ShopDailyPOSClosing As DAL.ShopDailyPOSClosing = New DAL.ShopDailyPOSClosing

                        Try

                            ' In this closing model several PhysicalCash properties carry totals
                            ' rather than note counts. PhysicalCash10 holds the opening balance,
                            ' PhysicalCashOther the physical cash, PhysicalCash100 the submitted
                            ' cash, PhysicalCash1000 the system cash, PhysicalCash5 the
                            ' credit-card closing and PhysicalCash50 the franchise closing.
                            Dim objModelShopDailyPOSClosing As New Model.ModelPOSClosing()
                            objModelShopDailyPOSClosing.Shop.ShopID = UilstShop.SelectedIDs
                            objModelShopDailyPOSClosing.SDRDate = dtSDRDate.Value
                            objModelShopDailyPOSClosing.Message = txtMessage.Text.Trim
                            objModelShopDailyPOSClosing.UpdatedOn = Me.dtSDRDate.Value
                            objModelShopDailyPOSClosing.TransactionDate = Me.dtSDRDate.Value
                            objModelShopDailyPOSClosing.ShiftName = GetShiftCode()
                            objModelShopDailyPOSClosing.ActivityLog.UserID = gObjUserInfo.UserID

                            Dim dsOpeningBalance As DataRow

                            Dim objDalreports As DALReports = New DALReports()

                            ' Takes the Closing_Balance whose Dated equals the calendar date of
                            ' the last closing before the SDR date, as given by funGetLastClosing.
                            ' The time part is dropped by the "yyyy-MM-dd" format.
                            strSql = " Select Closing_Balance From tblDefShopOpenBalance Where Dated = '" + objectDAL.funGetLastClosing(UilstShop.SelectedIDs, gObjUserInfo.POSCode.ToString, Nothing, Format(dtSDRDate.Value, "yyyy-MM-dd hh:mm:ss tt")).ToString("yyyy-MM-dd") + "'"
                            dsOpeningBalance = objDalreports.ReturnDataRow(strSql, Nothing)

                            ' If no opening-balance row or a null value is found, the opening
                            ' balance is stored as zero.
                            If Not dsOpeningBalance Is Nothing Then

                                If IsDBNull(dsOpeningBalance("Closing_Balance")) Then
                                    objModelShopDailyPOSClosing.PhysicalCash10 = "0"
                                Else
                                    objModelShopDailyPOSClosing.PhysicalCash10 = dsOpeningBalance("Closing_Balance")
                                End If

                            Else
                                objModelShopDailyPOSClosing.PhysicalCash10 = "0"

                            End If


                            objModelShopDailyPOSClosing.PhysicalCashOther = Val(txtPhysicalCash.Text)
                            objModelShopDailyPOSClosing.PhysicalCash100 = Val(txtCashSubmitted.Text)

                            objModelShopDailyPOSClosing.ClosingBalance = Val(txtClosingBalance.Text)
                            objModelShopDailyPOSClosing.PhysicalCash1000 = Val(txtSystemCash.Text)
                            objModelShopDailyPOSClosing.CashDifference = Val(txtCashDifference.Text)

                            objModelShopDailyPOSClosing.PhysicalCash5 = getCreditCardCurrentClosing()
                            objModelShopDailyPOSClosing.PhysicalCash50 = New frmShopDailyPOSClosing().GetFranchiseClosing(dtSDRDate.Value, UilstShop.SelectedIDs)

                            ' This second insert runs after the cash-flow InsertData has already
                            ' returned. An exception here therefore leaves Save after the first
                            ' insert has completed.
                            ShopDailyPOSClosing.InsertData(objModelShopDailyPOSClosing)

                        Catch ex As Exception
                            Throw ex
                        Finally
                            objectDAL = Nothing
                        End Try
                    End If
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Works out the shop's credit-card balance as opening + card sales − cleared cheques +
    ''' membership fees − commission. For example, 1000 + 500 − 200 + 50 − 30 gives 1320.
    ''' </summary>
    Public Function getCreditCardCurrentClosing() As Double

        Dim strSql As String

        Dim dblCreditCardSales As Double
        Dim dblCreditCardOpeningBalance As Double
        Dim dblCreditCardChequeRecived As Double
        Dim dblCreditCardClosingBalance As Double
        Dim dblSaleMembershipFee As Double
        Dim dblCommission As Double
        Dim dblChequeRecievedAlreadyCleared As Double

        dblCreditCardClosingBalance = 0
        dblCreditCardOpeningBalance = 0
        dblSaleMembershipFee = 0
        dblCommission = 0
        dblChequeRecievedAlreadyCleared = 0

        Dim PoscounterCount As Integer

        Dim objDALReports As New DALReports


        ' The opening balance is Physical_Cash_5 from the daily report row whose SDR_Date equals
        ' the last closing timestamp, written with a 12-hour clock and AM/PM. If no row or a null
        ' value is found, it is 0.
        strSql = " Select Physical_Cash_5 From tblShopDailyReport Where SDR_Date = '" & New frmShopDailyPOSClosing().GetLastClosing(UilstShop.SelectedIDs, "").ToString("yyyy-MM-dd hh:mm:ss tt") & "' AND Shop_ID = " & UilstShop.SelectedIDs


        Dim drReturn As DataRow
        drReturn = objDALReports.ReturnDataRow(strSql, Nothing)

        If Not drReturn Is Nothing Then

            If IsDBNull(drReturn("Physical_Cash_5")) Then
                dblCreditCardOpeningBalance = "0"
            Else
                dblCreditCardOpeningBalance = drReturn("Physical_Cash_5")
            End If
        Else
            dblCreditCardOpeningBalance = 0

        End If

        Dim dtCurrentClosingingDateFista As DateTime
        Dim dtLastClosingDateFirst As DateTime
        dtLastClosingDateFirst = New frmShopDailyPOSClosing().GetLastClosing(UilstShop.SelectedIDs, CStr(dtSDRDate.Value))
        dtCurrentClosingingDateFista = dtSDRDate.Value
        ' For each POS name, picks its latest opening-balance row (highest id) dated after the
        ' last closing and up to the chosen SDR date. BeginingDateTime is an empty placeholder
        ' column that the loop fills in.
        strSql = " Select '' As BeginingDateTime, Dated AS LastShopClosing, Pos_name POSName, PHYSICAL_CASH AS PhysicalCash" & _
                 "  From tblPosOpeningBalance" & _
                 " Where Pos_open_balance_id In (SELECT Max(Pos_open_balance_id)" & _
                 " FROM tblPosOpeningBalance " & _
                 " WHERE (Dated > '" + dtLastClosingDateFirst.ToString("yyyy-MM-dd hh:mm:ss tt") + "' AND Dated <= '" + dtCurrentClosingingDateFista.ToString("yyyy-MM-dd hh:mm:ss tt") + "')" & _
                 "  AND SHOP_Id = " & UilstShop.SelectedIDs & " GROUP BY Pos_name )"

        objDALReports = New DALReports
        Dim dtPosOpeningBalance As DataTable

        dtPosOpeningBalance = objDALReports.GetDataTable(strSql)

        dblCreditCardSales = 0
        dblSaleMembershipFee = 0
        dblCommission = 0
        dblChequeRecievedAlreadyCleared = 0

        dblCreditCardClosingBalance = 0


        ' With no matching rows the loop does nothing, and the result is just the opening balance.
        For PoscounterCount = 0 To dtPosOpeningBalance.Rows.Count - 1

            ' Gives every POS the same start, the last shop closing. Its LastShopClosing column,
            ' its own latest entry date, is the end of the range.
            dtPosOpeningBalance.Rows(PoscounterCount)("BeginingDateTime") = dtLastClosingDateFirst

            ' Card sales and membership fees are added up for each POS over that POS's own range.
            dblCreditCardSales = dblCreditCardSales + New frmShopDailyPOSClosing().gettingCreditCardSales(dtPosOpeningBalance.Rows(PoscounterCount)("POSName"), UilstShop.SelectedIDs, dtPosOpeningBalance.Rows(PoscounterCount)("LastShopClosing"), dtPosOpeningBalance.Rows(PoscounterCount)("BeginingDateTime"))


            dblSaleMembershipFee = dblSaleMembershipFee + New frmShopDailyPOSClosing().getMemberShipFeeOnCreditCard(dtPosOpeningBalance.Rows(PoscounterCount)("POSName"), UilstShop.SelectedIDs, dtPosOpeningBalance.Rows(PoscounterCount)("LastShopClosing"), dtPosOpeningBalance.Rows(PoscounterCount)("BeginingDateTime"))


            ' A new form instance is made for each POS. Its public dblGlobal fields are reset,
            ' then gettingOpeningCreditCardBalances fills them, and commission and cleared cheques
            ' are read back from those fields. This call is passed the SDR date rather than the
            ' row's own date.
            Dim objshopdaillycheck As New frmShopDailyPOSClosing

            objshopdaillycheck.dblGlobal_POSCreditCardCommission = 0
            objshopdaillycheck.dblGlobal_POSCreditCardOpeningBalance = 0
            objshopdaillycheck.dblGlobal_POSCurrentCreditCardBalance = 0
            objshopdaillycheck.dblGlobal_POSChequeRecivedDeposited = 0

            objshopdaillycheck.gettingOpeningCreditCardBalances(dtPosOpeningBalance.Rows(PoscounterCount)("POSName"), UilstShop.SelectedIDs, dtCurrentClosingingDateFista, dtPosOpeningBalance.Rows(PoscounterCount)("BeginingDateTime"))


            dblCommission = dblCommission + objshopdaillycheck.dblGlobal_POSCreditCardCommission

            dblChequeRecievedAlreadyCleared = dblChequeRecievedAlreadyCleared + objshopdaillycheck.dblGlobal_POSChequeRecivedDeposited

        Next

        ' Cleared cheques and commission are subtracted, and sales and fees are added. See the
        ' worked example at the top of this function.
        dblCreditCardClosingBalance = dblCreditCardOpeningBalance + dblCreditCardSales - dblChequeRecievedAlreadyCleared + dblSaleMembershipFee - dblCommission

        Return dblCreditCardClosingBalance

    End Function
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' New and Edit turn record navigation off, and Delete turns it on. Any other mode, such as
    ''' View, leaves the buttons as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons

        Try
            If Mode = Utility.EnumDataMode.New Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            ElseIf Mode = Utility.EnumDataMode.Delete Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = Utility.EnumDataMode.Edit Then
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

#End Region

#Region " Other Functions "
    ''' <summary>
    ''' Fills the grid with cash-flow entries joined to their opening-balance rows. The join uses
    ''' SDR_ID = Pos_Ref_no, the same shop and the same POS name, so an entry without a matching
    ''' opening-balance row is not listed.
    ''' </summary>
    Private Sub ShowResult()
        Try
            Dim strSortCol As String
            Dim dt As DataTable
            strSortCol = ""

            ' The column order matters: IsValidate reads cells 4 and 16 by position. Shop IDs sit
            ' inside IN, so a comma-separated list would also be accepted.
            strSortCol = " SELECT tblPosCashFlowReport.SDR_ID, '' as iprint, tblPosCashFlowReport.Shop_ID, tblDefShops.shop_code, tblPosCashFlowReport.SDR_Date, tblPosCashFlowReport.Physical_Cash_5000, tblPosCashFlowReport.Physical_Cash_1000, tblPosCashFlowReport.Physical_Cash_500, tblPosCashFlowReport.Physical_Cash_100, tblPosCashFlowReport.Physical_Cash_50,tblPosCashFlowReport.Physical_Cash_20, tblPosCashFlowReport.Physical_Cash_10, tblPosCashFlowReport.Physical_Cash_Other, tblPosCashFlowReport.Pos_Msg, tblPosCashFlowReport.SDR_Date As Transaction_Time, shift_Name,tblPosCashFlowReport.POS_name,Submitted_Cash, tblPosOpeningBalance.System_cash,   tblPosOpeningBalance.Physical_Cash, tblPosOpeningBalance.Cash_Difference, tblPosOpeningBalance.closing_balance  FROM tblDefShops INNER JOIN tblPosCashFlowReport ON tblDefShops.shop_id = tblPosCashFlowReport.Shop_ID  INNER JOIN tblPosOpeningBalance ON tblPosCashFlowReport.SDR_ID = tblPosOpeningBalance.Pos_Ref_no AND  tblPosCashFlowReport.Shop_ID = tblPosOpeningBalance.shop_id And tblPosCashFlowReport.POS_name =tblPosOpeningBalance.Pos_name  WHERE tblPosCashFlowReport.Shop_ID IN (" & UilstShop.SelectedIDs & ")"
            If chkALL.Checked = False Then
                ' Style 111 gives yyyy/mm/dd, matching the Format strings, so BETWEEN compares
                ' calendar dates with both ends included and ignores time of day.
                strSortCol = strSortCol & " AND Convert(varchar, tblPosCashFlowReport.SDR_Date,111) BETWEEN '" & _
                Format(dtFromDate.Value, "yyyy/MM/dd") & "' AND '" & Format(dtToDate.Value, "yyyy/MM/dd") & "'"
            End If

            ' Newest SDR_ID comes first, so the most recent entries head the grid.
            strSortCol = strSortCol & " ORDER BY tblPosCashFlowReport.SDR_ID desc,  tblPosCashFlowReport.POS_name, tblPosCashFlowReport.SDR_Date ,tblDefShops.sort_order, tblDefShops.shop_code DESC "

            ' The grid is cleared first. When the query returns no rows it stays empty, because
            ' the data source is set only when rows exist.
            grdAllRecords.DataSource = Nothing

            Dim objDALReport As New DALReports
            dt = objDALReport.GetDataTable(strSortCol)

            If dt.Rows.Count > 0 Then
                grdAllRecords.DataSource = dt
                grdAllRecords.RetrieveStructure()
                ApplyGridSettings("")
            End If
        Catch ex As Exception
            ' Errors are shown to the user instead of thrown, so form load goes on even if the
            ' list cannot be filled.
            ShowErrorMessage(ex.Message)


            Exit Sub
        End Try

    End Sub
#End Region

#End Region

    Private Sub UilstShop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UilstShop.Click
    End Sub

    Private Sub dtToDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtToDate.ValueChanged
    End Sub

    ''' <summary>
    ''' Any row for the same shop and this POS dated on or after the picked date counts. So a date
    ''' earlier than an existing entry is refused as well, not only an exact duplicate.
    ''' </summary>
    Private Function funIsAlreadyExists() As Boolean
        Dim strsql As String
        Dim dt As DataTable

        strsql = " SELECT Shop_ID, SDR_Date FROM tblPosCashFlowReport " & _
                 " WHERE  (Shop_ID = " & UilstShop.SelectedIDs & ") AND (SDR_Date >= '" & Format(dtSDRDate.Value, "yyyy-MM-dd hh:mm:ss tt") & "')" & _
                 " AND POS_name = '" & gObjUserInfo.POSCode & "'"


        Dim objDALReports As New DALReports
        dt = objDALReports.GetDataTable(strsql)
        If dt.Rows.Count > 0 Then
            funIsAlreadyExists = True
        Else
            funIsAlreadyExists = False
        End If

    End Function
    ''' <summary>
    ''' Returns the next SDR_ID for this shop and POS as MAX + 1. With no rows, MAX is NULL, so the
    ''' result is "1" with no padding. Otherwise it is padded to five digits, so a maximum of 41
    ''' gives "00042".
    ''' </summary>
    Public Function funGetPOSCode() As String

        Dim strSql As String

        strSql = _
        " SELECT MAX (SDR_ID) + 1  FROM tblPosCashFlowReport" & _
        " WHERE  (Shop_id = '" & UilstShop.SelectedIDs & "') AND (Pos_Name = '" & gObjUserInfo.POSCode & "') "

        Dim objDAlReports As DALReports = New DALReports()

        Dim dr As System.Data.DataRow = objDAlReports.ReturnDataRow(strSql, Nothing)

        If IsDBNull(dr(0)) Then
            Return 1
        ElseIf dr(0) = 0 Then
            Return 1
        Else
            Return (Format(dr(0), "00000"))
        End If


    End Function

    ''' <summary>
    ''' One handler serves every denomination box and the submitted-cash box, passing each keystroke
    ''' to NumericInput.
    ''' </summary>
    Private Sub txtPhysicalCash10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCashSubmitted.KeyPress, txtPhysicalCash5000.KeyPress, txtPhysicalCash1000.KeyPress, txtPhysicalCash500.KeyPress, txtPhysicalCashOthher.KeyPress, txtPhysicalCash50.KeyPress, txtPhysicalCash10.KeyPress, txtPhysicalCash100.KeyPress, txtPhysicalCash20.KeyPress
        Dim txt As TextBox = CType(sender, TextBox)
        NumericInput(e, txt, True)
    End Sub

    ''' <summary>
    ''' Leaving any denomination box refreshes every line amount and then the total. Leaving the
    ''' submitted-cash box does not. For example, 3 in the 500 box shows 1500, while the "other" box
    ''' is copied as entered.
    ''' </summary>
    Private Sub txtPhysicalCash5000_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPhysicalCash5000.LostFocus, txtPhysicalCash1000.LostFocus, txtPhysicalCash500.LostFocus, txtPhysicalCashOthher.LostFocus, txtPhysicalCash50.LostFocus, txtPhysicalCash10.LostFocus, txtPhysicalCash100.LostFocus, txtPhysicalCash20.LostFocus
        txtPhysicalCash5000Amount.Text = Val(txtPhysicalCash5000.Text) * 5000
        txtPhysicalCash1000Amount.Text = Val(txtPhysicalCash1000.Text) * 1000

        txtPhysicalCash500Amount.Text = Val(txtPhysicalCash500.Text) * 500
        txtPhysicalCash100Amount.Text = Val(txtPhysicalCash100.Text) * 100
        txtPhysicalCash50Amount.Text = Val(txtPhysicalCash50.Text) * 50
        txtPhysicalCash10Amount.Text = Val(txtPhysicalCash10.Text) * 10
        txtPhysicalAmmount20.Text = Val(txtPhysicalCash20.Text) * 20
        txtPhysicalCashOtherAmount.Text = Val(txtPhysicalCashOthher.Text)

        CalculateTotals()

    End Sub
    ''' <summary>
    ''' In this file the total is recalculated only from the LostFocus handler. IsValidate compares
    ''' this total with submitted cash, and the auto-closing model stores it as PhysicalCashOther.
    ''' </summary>
    Public Sub CalculateTotals()
        txtPhysicalCash.Text = Val(txtPhysicalCash5000.Text.Trim) * 5000 + Val(txtPhysicalCash1000.Text.Trim) * 1000 + Val(txtPhysicalCash500.Text.Trim) * 500 + Val(txtPhysicalCash100.Text.Trim) * 100 + Val(txtPhysicalCash50.Text.Trim) * 50 + Val(txtPhysicalCash20.Text.Trim) * 20 + Val(txtPhysicalCash10.Text.Trim) * 10 + Val(txtPhysicalCashOthher.Text.Trim)
    End Sub
    ''' <summary>
    ''' Keyboard shortcuts for the form. Ctrl+S and Ctrl+D both go through btnSave_Click, differ
    ''' only in the sender passed, and fire only while their button is enabled.
    ''' </summary>
    Private Sub frmPOSCashFlow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ''Ctrl+N
            If e.Control AndAlso e.KeyCode = Keys.N Then
                btnNew_Click(Nothing, Nothing)

            ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
                If btnSave.Enabled Then
                    ''Ctrl+S
                    btnSave_Click(btnSave, Nothing)
                End If
            ElseIf e.Control AndAlso e.KeyCode = Keys.D Then
                If btnDelete.Enabled Then
                    ''Ctrl+D
                    btnSave_Click(btnDelete, Nothing)
                End If
            ElseIf e.Control AndAlso e.KeyCode = Keys.X Then
                If btnExit.Enabled Then
                    'Ctrl+X
                    ''Closing Form
                    Me.Close()
                End If
            ElseIf e.Control AndAlso e.KeyCode = Keys.P Then
                'Ctrl+P
                FillModel("")
                ' Ctrl+P fills the model and report parameters first, then opens the report viewer
                ' under this form's title.
                FunAddReportPramaters()
                Dim objfrmRptViewer As New rptViewer
                objfrmRptViewer.Text = Me.Text
                objfrmRptViewer.Show()

            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#Region "General Methods and Functions"


    ''' <summary>
    ''' blnLoad stays True while combos, dates, shop selection and the grid are set up. It is
    ''' cleared before security, clearing and the system-cash display run.
    ''' </summary>
    Private Sub frmDailyCashFlow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            blnLoad = True
            mobjControlList = GetFormSecurityControls(Me.Name)
            FillCombos("")
            ' Dates come from the server clock rather than the local one. The list starts seven
            ' days before server time and ends at server time.
            dtFromDate.Value = DateAdd(DateInterval.Day, -7, DAL.CBOCollectionDAL.GetServerDateTime)
            dtToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime
            dtSDRDate.Value = DAL.CBOCollectionDAL.GetServerDateTime
            btnUpdate.Enabled = False
            ' With single selection SelectedIDs holds one ID. IsValidate's Integer conversion and
            ' Save's "shop_id = " queries depend on that.
            UilstShop.ListItem.SelectionMode = SelectionMode.One
            UilstShop.ListItem.SelectedIndex = 0
            ShowResult()
            oldDateValue = dtSDRDate.Value
            blnLoad = False
            ApplySecurity(Utility.EnumDataMode.New, "")
            ClearObjects()
            ' Captured again because ClearObjects runs after the first capture and may change the
            ' picker.
            oldDateValue = dtSDRDate.Value
            chkSystemCash.Checked = False
            ShowSystemCalculation()
            ' Loads the current grid row into the entry fields only when the grid has a valid
            ' current row.
            If Me.grdAllRecords.Row >= 0 AndAlso Me.grdAllRecords.Row <= Val(grdAllRecords.RowCount - 1) Then fillObjects()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


#End Region

End Class
