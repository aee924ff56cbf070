' Holds the shop definition form's index enums and its control event handlers. The enums give tab
' page numbers and grid column positions. The discount sharing handler compares e.Column.Index
' with them and reaches cells through them, so their order must match the grid layout. The
' handlers keep entry fields in range and keep each discount row's shop and head office shares
' summing to 100. When the history view changes they reload records through GetAllRecords and
' reapply ApplySecurity, and they write a shop's replication flag through ShopDAL before
' reloading.
Imports Utility.Utility

Partial Public Class frmDefShop
    Inherits System.Windows.Forms.Form

#Region " Constants & Variables "

    Private Enum EnumTabPages
        pgShop = 0
        pgShopEmployee = 1
        pgShopAccounts = 2
        pgShopSharing = 3
        pgShopCreditCards = 4
        pgShopLineItems = 5
        pgAllShops = 6
    End Enum

    ''' <summary>
    ''' Members count up from 0 in declared order, so ShopID is 0 and CustomerDisplay is 48;
    ''' inserting a member shifts every later value.
    ''' </summary>
    Private Enum EnumGridShop
        ShopID
        ShopName
        ShopCode
        ShopAddress
        ShopCity
        ShopPriority
        ShopGroup
        ShopType
        ShopOpeningDate
        ShopClosingDate
        ShopEmail
        ShopPhone1
        ShopPhone2
        SortOrder
        Comments
        IsReplecatedShop
        STN
        STNPrint
        NTN
        NTNPrint
        STRate
        STApplicable
        ITRate
        ShopMemebershipCode
        ShopOwnershipID
        ShopOwnership
        STRNewItem
        ImplementAudit
        EnableMemberSecurity
        AllowWholeSale
        AllowShopAutoClosing
        GLSales
        GLExpense
        GLPhyAuditExp
        GLCashInHand
        GLCOGS
        GLCrCardReceived
        GLShop
        Auto_Replication
        IsGLIntegrated
        ShopBasedVAT
        VATPercentage
        PriceIncludesVATSettings
        IsSubtractCustomerDiscountOn
        IsSubtractUnitDiscountOn
        IsSubtractMarketingDiscountOn
        IsSubjectAdjustmentDiscountOn
        IsDiscountFromTAGPriceOn
        CustomerDisplay
    End Enum
    Private Enum EnumGridShopEmployees
        ShopEmployeeID = 0
        ShopID = 1
        ShopEmployeeName = 2
        ShopEmployeeCode = 3
        ShopEmployeeType = 4
        ShopEmployeeSalary = 5
        ShopEmployeeStartDate = 6
        ShopEmployeeEndDate = 7
        ShopEmployeeIsSalePerson = 8
        SortOrder = 9
        ISReadOnly = 10

    End Enum
    Private Enum EnumGridShopAccounts
        ShopBABID = 0
        ShopID = 1
        AccountID = 2
        IsSelected = 3
        AcountName = 4
        Comments = 5
        IsReadOnly = 6
    End Enum
    Private Enum EnumGridShopCreditCards
        ShopCreditCardID = 0
        ShopID = 1
        CreditCardID = 2
        IsSelected = 3
        CreditCardName = 4
        Commission = 5
        Comments = 6
        IsReadOnly = 7
    End Enum

    ''' <summary>
    ''' grdFranchiseDiscounts_UpdatingCell uses these values both to recognise the edited column by
    ''' e.Column.Index and to reach sibling cells, so each value must equal that column's position
    ''' in the grid.
    ''' </summary>
    Private Enum EnumGridShopDiscountSharing
        DiscountSharingID = 0
        DiscountID = 1
        DiscountType = 2
        ShopShare = 3
        HOShare = 4
        Comments = 5
        StartDate = 6
        EndDate = 7
    End Enum
    Private Enum EnumGridShopLineItems
        LineItemID = 0
        LineItemCode = 1
        IsSelected = 2
        AcountName = 3

    End Enum
#End Region
#Region "GridEx Events"
    Private Sub grdFranchiseDiscounts_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles grdFranchiseDiscounts.UpdatingCell
        ' Only edits to the shop share column are checked; edits to other columns pass through
        ' unchanged.
        If e.Column.Index = EnumGridShopDiscountSharing.ShopShare Then
            ' Prefixing an empty string lets Val read a DBNull or Nothing value as 0 instead of
            ' failing. A value over 100 is rejected by restoring the cell's previous value.
            If Val("" & e.Value) > 100 Then
                e.Value = e.InitialValue
            ElseIf Val("" & e.Value) = 0 Then
                ' A zero share clears both shares to DBNull rather than storing 0 and 100.
                Me.grdFranchiseDiscounts.GetRow().Cells(EnumGridShopDiscountSharing.HOShare).Value = System.DBNull.Value
                e.Value = System.DBNull.Value
            Else
                ' Head office takes the remainder, so a shop share of 30 gives 70. A start date is
                ' stamped from the server clock only when none is set, so re-editing keeps the
                ' original date.
                Me.grdFranchiseDiscounts.GetRow().Cells(EnumGridShopDiscountSharing.HOShare).Value = 100 - Val("" & e.Value)
                If IsDBNull(Me.grdFranchiseDiscounts.GetRow().Cells(EnumGridShopDiscountSharing.StartDate).Value) Then
                    Me.grdFranchiseDiscounts.GetRow().Cells(EnumGridShopDiscountSharing.StartDate).Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
                End If
            End If
        End If
    End Sub

#End Region

    Private Sub chkShowHistory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowHistory.CheckedChanged
        ' With history shown the grid is always view-only. Otherwise EnumDataMode.Message.ToString
        ' passes the member name as the record filter, and only company-owned shops are held in
        ' view mode.
        If Me.chkShowHistory.Checked = True Then
            GetAllRecords("Show History")
            ApplySecurity(EnumDataMode.View, 3)

        Else
            GetAllRecords(EnumDataMode.Message.ToString)
            If Me.optCompanyOwned.Checked = True Then
                ApplySecurity(EnumDataMode.View, 3)
            Else
                ApplySecurity(EnumDataMode.Message, 3)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Bad input is replaced by 0.00 instead of setting e.Cancel, so focus always leaves the box;
    ''' for example 120 or abc both become 0.00, while 12.5 stays.
    ''' </summary>
    Private Sub txtSTPercentage_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSTPercentage.Validating
        Try
            If IsNumeric(txtSTPercentage.Text) = False Then
                txtSTPercentage.Text = "0.00"
            End If
            If (Val(txtSTPercentage.Text) < 0 Or Val(txtSTPercentage.Text) > 100) Then
                txtSTPercentage.Text = "0.00"
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as the sales tax box: anything non-numeric or outside 0 to 100 becomes 0.00.
    ''' </summary>
    Private Sub txtITPercentage_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtITPercentage.Validating
        Try
            If IsNumeric(txtITPercentage.Text) = False Then
                txtITPercentage.Text = "0.00"
            End If
            If (Val(txtITPercentage.Text) < 0 Or Val(txtITPercentage.Text) > 100) Then
                txtITPercentage.Text = "0.00"
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtShopMembershipCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtShopMembershipCode.KeyPress
        Try
            ' Codes 97 to 122 and 64 to 90 fall through, as do 47 to 58 and any code at or below
            ' 8, which includes backspace; every other key is replaced with Chr(0).
            If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Or Asc(e.KeyChar) >= 64 And Asc(e.KeyChar) <= 90 Then
            ElseIf Asc(e.KeyChar) >= 47 And Asc(e.KeyChar) <= 58 Or Asc(e.KeyChar) <= 8 Then
            Else
                e.KeyChar = Chr(0)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub btnMakeShopNRepl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMakeShopNRepl.Click
        Try
            Dim result As DialogResult = System.Windows.Forms.DialogResult.Yes
            ' The Yes default is overwritten by the dialog's answer; Button2 makes the second
            ' button the default choice.
            result = ShowConfirmationMessage(GetMessageString("gstrMsgReplicatedShopStatus"), MessageBoxDefaultButton.Button2)
            If result = System.Windows.Forms.DialogResult.Yes Then
                ' Overwrites the form's mobjShopModel with an object carrying only the shop ID and
                ' a false replication flag, which is all that Update_Relicated_Status receives.
                mobjShopModel = New Model.Shop
                mobjShopModel.ShopID = Me.mintPkShopId
                mobjShopModel.IsReplicatedShop = False
                Dim bln As Boolean = New DAL.ShopDAL().Update_Relicated_Status(mobjShopModel)
                ' Records are reloaded only when the update reports success.
                If bln Then
                    GetAllRecords("")
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkIntegratedWithGL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIntegratedWithGL.CheckedChanged
        ' The GL account group is shown exactly while GL integration is checked.
        If chkIntegratedWithGL.Checked = True Then
            Me.grpGLAccounts.Visible = True
        Else
            Me.grpGLAccounts.Visible = False
        End If
    End Sub

    Private Sub txtVATPercentage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtVATPercentage.KeyPress
        ' Any key whose single character IsNumeric rejects is swallowed, except backspace and the decimal point.
        If IsNumeric(e.KeyChar) = False AndAlso e.KeyChar <> ControlChars.Back AndAlso e.KeyChar <> "."c Then
            e.Handled = True
        End If
    End Sub

End Class
