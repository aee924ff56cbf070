' Runs the processing tab of the customer claims form. Nine workflow buttons share one click
' handler. It copies the form's inputs into a new CustomerClaimsModel, passes that model to the
' matching CustomerClaimsDAL status update, and then calls ProcessTabPage. ProcessTabPage loads
' the claim for the selected rows in Ui_grdERF and Ui_grdErfProducts. It works out the current
' stage from which stage dates are set, and enables only the buttons and inputs allowed for that
' stage and the user's group type. Both methods read the selected grid rows and replace the shared
' mobjModel field, so a row must be selected in each grid before either runs.
Imports Model
Imports DAL
Imports Utility.Utility

Partial Public Class frmCustomerClaims
    Inherits System.Windows.Forms.Form
    Implements IGeneral


    ''' <summary>
    ''' Handles all nine status buttons. Fields common to every action are filled first, and then
    ''' the clicked button picks which DAL update receives the model.
    ''' </summary>
    Private Sub Ui_cmdPayAtShop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ui_cmdPayAtShop.Click, Ui_cmdDispatchToHO.Click, Ui_cmdReceiveFromHO.Click, Ui_cmdCloseERF.Click, Ui_cmdTimeBarred.Click, _
        Ui_cmdReceiveAtHO.Click, Ui_cmdDecidedAtHO.Click, Ui_cmdSendToShop.Click, Ui_cmdVerify.Click
        ' A new model is built on every click, so nothing loaded by ProcessTabPage (such as ERFID)
        ' is carried over; only the values set in this block reach the DAL.
        mobjModel = New CustomerClaimsModel
        With mobjModel

            .Comments = Ui_txtComments.Text
            .ToDate = Ui_txtDate.Value
            ' An empty box is sent as 0. Otherwise the text itself is assigned and converted to
            ' the property's type, so these three boxes must hold numbers or be left blank.
            .CurrentPrice = IIf(Ui_txtCurrentPrice.Text = "", 0, Ui_txtCurrentPrice.Text)
            .Discount = IIf(Ui_txtDiscount.Text = "", 0, Ui_txtDiscount.Text)
            .MemberPercentage = IIf(Ui_txtMemberPercent.Text = "", 0, Ui_txtMemberPercent.Text)

            .ActivityLog.UserID = gObjUserInfo.UserID
            ' HO decision codes are 1 for alter, 2 for pay back and 3 for rejected. If none of
            ' these options is checked, HODecision keeps the model's default. ProcessTabPage also
            ' reads a code of 0 back into Ui_optAcceptedByShop, but this handler never sends 0.
            If Ui_optAcceptedByHOAlter.Checked = True Then
                .HODecision = 1
            ElseIf Ui_optAcceptedByHOPayBack.Checked = True Then
                .HODecision = 2
            ElseIf Ui_optRejectedByHO.Checked = True Then
                .HODecision = 3
            End If

            ' Group type 3 users always act for their own shop. Every other group takes the shop
            ' from column 2 of the selected ERF row.
            If gObjUserInfo.GroupInfo.GroupType = 3 Then
                mobjModel.ShopIDs = gObjUserInfo.ShopInfo.ShopID
            Else
                mobjModel.ShopIDs = Ui_grdERF.GetRow().Cells(2).Text
            End If
            ' Column 4 of the selected product row is the same cell that ProcessTabPage loads as
            ' ERFID, so the update targets the item currently on screen.
            .Erf_Item_ID = Ui_grdErfProducts.GetRow().Cells(4).Value
        End With

        Dim Result As Integer
        ' Buttons are told apart by Name, so each handled button needs a distinct name. Every
        ' control in the Handles list is expected to be a Button.
        If DirectCast(sender, Button).Name = Ui_cmdPayAtShop.Name Then
            Result = New CustomerClaimsDAL().UpdateStatus_Pay_At_Shop(mobjModel)
        ElseIf DirectCast(sender, Button).Name = Ui_cmdDispatchToHO.Name Then
            Result = New CustomerClaimsDAL().UpdateStatus_DispatchToHO(mobjModel)
        ElseIf DirectCast(sender, Button).Name = Ui_cmdReceiveFromHO.Name Then
            Result = New CustomerClaimsDAL().UpdateStatus_ReceiveFromHO(mobjModel)
        ElseIf DirectCast(sender, Button).Name = Ui_cmdCloseERF.Name Then
            Result = New CustomerClaimsDAL().UpdateStatus_CloseERF(mobjModel)
        ElseIf DirectCast(sender, Button).Name = Ui_cmdTimeBarred.Name Then
            Result = New CustomerClaimsDAL().UpdateStatus_TimeBarred(mobjModel)
        ElseIf DirectCast(sender, Button).Name = Ui_cmdReceiveAtHO.Name Then
            Result = New CustomerClaimsDAL().UpdateStatus_ReceiveAtHO(mobjModel)
        ElseIf DirectCast(sender, Button).Name = Ui_cmdDecidedAtHO.Name Then
            Result = New CustomerClaimsDAL().UpdateStatus_DecidedAtHO(mobjModel)
        ElseIf DirectCast(sender, Button).Name = Ui_cmdSendToShop.Name Then
            Result = New CustomerClaimsDAL().UpdateStatus_SendToShop(mobjModel)
        ElseIf DirectCast(sender, Button).Name = Ui_cmdVerify.Name Then
            Result = New CustomerClaimsDAL().UpdateStatus_Verify(mobjModel)
        End If
        ' Reloading after the update moves the status label and the enabled buttons on to the new
        ' stage. It also resets the date to server time and clears the comments.
        ProcessTabPage()
    End Sub

    Private Sub frmCustomerClaims_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    ''' <summary>
    ''' Cancels tab changes the user may not make yet. Only group type 3 may open the new-claim tab.
    ''' The results tab needs rows in Ui_grdERF. The processing tab needs a selected product,
    ''' because ProcessTabPage reads the selected grid rows.
    ''' </summary>
    Private Sub TabCustomerClaims_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabCustomerClaims.Selecting
        If gObjUserInfo.GroupInfo.GroupType <> 3 Then
            If e.TabPage.Name = TabPageNewCustomerClaims.Name Then
                e.Cancel = True
            End If
        End If

        If e.TabPage.Name = TabSearchResults.Name Then
            If Ui_grdERF.RowCount <= 0 Then
                e.Cancel = True
            End If
        End If
        If e.TabPage.Name = TabCCFProcessing.Name Then
            If Ui_grdErfProducts.SelectedItems.Count <= 0 Then
                e.Cancel = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Choosing pending claims disables the list of specific claims.
    ''' </summary>
    Private Sub Ui_optPendingCCF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ui_optPendingCCF.CheckedChanged
        If Ui_optPendingCCF.Checked = True Then
            Ui_lstSelectedCCF.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Choosing selected claims enables the list and resets it to its first entry each time.
    ''' </summary>
    Private Sub Ui_optSelectedCCF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ui_optSelectedCCF.CheckedChanged
        If Ui_optSelectedCCF.Checked = True Then
            Ui_lstSelectedCCF.Enabled = True
            Ui_lstSelectedCCF.ListItem.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Searching all dates disables both date boxes. Clearing the box enables them again.
    ''' </summary>
    Private Sub Ui_chkAllSearch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ui_chkAllSearch.CheckedChanged
        If Ui_chkAllSearch.Checked = True Then
            Ui_txtFromDateSearch.Enabled = False
            Ui_txtToDateSearch.Enabled = False
        Else
            Ui_txtToDateSearch.Enabled = True
            Ui_txtFromDateSearch.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' When only the From ERF number is filled, it is copied into To, so leaving the field searches
    ''' a single number.
    ''' </summary>
    Private Sub Ui_txtERFNoSarchFrom_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ui_txtERFNoSarchFrom.LostFocus
        If Ui_txtERFNoSarchFrom.Text <> "" And Ui_txtERFNoSearchTo.Text.Trim = "" Then
            Ui_txtERFNoSearchTo.Text = Ui_txtERFNoSarchFrom.Text
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the From handler, applied when focus leaves the To box.
    ''' </summary>
    Private Sub Ui_txtERFNoSearchTo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ui_txtERFNoSearchTo.LostFocus
        If Ui_txtERFNoSearchTo.Text.Trim = "" And Ui_txtERFNoSarchFrom.Text.Trim <> "" Then
            Ui_txtERFNoSearchTo.Text = Ui_txtERFNoSarchFrom.Text
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the processing tab for the selected ERF item. It shows prices, works out the stage
    ''' and the allowed actions, and fills the history fields. Call it only while both grids have a
    ''' selected row.
    ''' </summary>
    Public Sub ProcessTabPage()

        ' Everything starts disabled and unchecked. The stage branch below then enables only what
        ' that stage and group allow, so state left over from the previous item cannot leak
        ' through.
        Ui_cmdPayAtShop.Enabled = False
        Ui_cmdDispatchToHO.Enabled = False
        Ui_cmdReceiveFromHO.Enabled = False
        Ui_cmdCloseERF.Enabled = False
        Ui_cmdTimeBarred.Enabled = False
        Ui_cmdReceiveAtHO.Enabled = False
        Ui_cmdDecidedAtHO.Enabled = False
        Ui_cmdSendToShop.Enabled = False
        Ui_cmdVerify.Enabled = False
        Ui_optAcceptedByShop.Enabled = False
        Ui_optAcceptedByShop.Checked = False
        Ui_optAcceptedByHOAlter.Enabled = False
        Ui_optAcceptedByHOAlter.Checked = False
        Ui_optAcceptedByHOPayBack.Enabled = False
        Ui_optAcceptedByHOPayBack.Checked = False
        Ui_optRejectedByHO.Enabled = False
        Ui_optRejectedByHO.Checked = False
        ' The model here carries only the two lookup keys: ERFID from product column 4 and the
        ' shop from ERF column 2.
        mobjModel = New CustomerClaimsModel
        With mobjModel
            .ERFID = Ui_grdErfProducts.GetRow().Cells(4).Text
            .ShopIDs = Ui_grdERF.GetRow().Cells(2).Text
        End With
        Dim Dt As DataTable
        ' Every later read uses Rows(0), so this lookup must return at least one row for the
        ' selected item.
        Dt = New CustomerClaimsDAL().GetCustomerClaims(mobjModel)
        With Dt
            ' With no saved price, the pricing is worked out live. The cost price comes from the
            ' cached product item table, the member percentage from the cached customer table, and
            ' the discount from SaleAndReturnDAL.
            If IsDBNull(.Rows(0).Item("Current_Price")) Then
                Dim DV As DataView
                Dim Result As Integer
                DV = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.CBOProductItem.ToString), "[Product Item ID] ='" & Ui_grdErfProducts.GetRow().Cells(3).Text & "'", "")
                Ui_txtCurrentPrice.Text = DV(0).Item("Cost Price").ToString
                ' A customer ID cell of 0 skips the customer lookup and uses a member percentage
                ' of 0.
                If Ui_grdERF.GetRow().Cells(1).Text <> 0 Then
                    DV = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.CBOCustomer.ToString), "[Customer ID] ='" & Ui_grdERF.GetRow().Cells(1).Text & "'", "")
                    Ui_txtMemberPercent.Text = DV(0).Item("Discount Percentage").ToString
                Else
                    Ui_txtMemberPercent.Text = 0
                End If
                ' The SKU discount is computed from the shop (ERF column 2), the product item
                ' (product column 3), the ERF issue date (column 7) and the current price just
                ' filled in.
                Ui_txtDiscount.Text = SaleAndReturnDAL.GetSKUDiscountValue(Ui_grdERF.GetRow().Cells(2).Text, Ui_grdErfProducts.GetRow().Cells(3).Text, Ui_grdERF.GetRow().Cells(7).Text, Val(Ui_txtCurrentPrice.Text), 1, Result, False)
                ' The member percentage applies to the price after the SKU discount. For example,
                ' a price of 1000 with a discount of 100 at 10% gives 900 × 10 / 100 = 90, so the
                ' net price is 810. Assigning to an Integer rounds halves to even: 905 × 10 / 100
                ' = 90.5 becomes 90.
                Dim CustomerDiscount As Integer = (Val(Ui_txtCurrentPrice.Text) - Val(Ui_txtDiscount.Text)) * Val(Ui_txtMemberPercent.Text) / 100
                Ui_txtNetPrice.Text = Val(Ui_txtCurrentPrice.Text) - Val(Ui_txtDiscount.Text) - CustomerDiscount
            Else
                ' Saved values are shown as stored, and the net price is worked out with the same
                ' formula as the live branch.
                Ui_txtCurrentPrice.Text = .Rows(0).Item("Current_Price").ToString
                Ui_txtDiscount.Text = .Rows(0).Item("Discount").ToString
                Ui_txtMemberPercent.Text = .Rows(0).Item("Member_Percentage").ToString
                Dim CustomerDiscount As Integer = (Val(Ui_txtCurrentPrice.Text) - Val(Ui_txtDiscount.Text)) * Val(Ui_txtMemberPercent.Text) / 100
                Ui_txtNetPrice.Text = Val(Ui_txtCurrentPrice.Text) - Val(Ui_txtDiscount.Text) - CustomerDiscount
            End If
            ' ho_decision is compared as text against "0" to "3". A null leaves all four options
            ' unchecked, since they were cleared above.
            If Not IsDBNull(.Rows(0).Item("ho_decision")) Then
                If .Rows(0).Item("ho_decision") = "0" Then
                    Ui_optAcceptedByShop.Checked = True
                ElseIf .Rows(0).Item("ho_decision") = "1" Then
                    Ui_optAcceptedByHOAlter.Checked = True
                ElseIf .Rows(0).Item("ho_decision") = "2" Then
                    Ui_optAcceptedByHOPayBack.Checked = True
                ElseIf .Rows(0).Item("ho_decision") = "3" Then
                    Ui_optRejectedByHO.Checked = True
                End If
            End If

            ' Stages are tested from latest to earliest, so the furthest stage reached decides the
            ' status. The order is verified, then closed or time barred, then back at shop, then
            ' sent to shop, then decided, then at HO, then paid at shop, then dispatched. If no
            ' stage date is set, the item has just been received.
            If IsDate(.Rows(0).Item("verify_at_ho_date")) Then
                Ui_lblStatus.Text = "Verified"

            ElseIf IsDate(.Rows(0).Item("Close_at_shop_date")) Or IsDate(.Rows(0).Item("time_barred_date")) Then
                If IsDate(.Rows(0).Item("Close_at_shop_date")) Then
                    Ui_lblStatus.Text = "Closed: To be Verify"
                ElseIf IsDate(.Rows(0).Item("time_barred_date")) Then
                    Ui_lblStatus.Text = "Time Barred: To be Verify"
                End If
                ' Only group types 1 and 2 may verify a closed or time-barred item.
                If gObjUserInfo.GroupInfo.GroupType = 1 Or gObjUserInfo.GroupInfo.GroupType = 2 Then
                    Ui_cmdVerify.Enabled = True
                    Ui_txtComments.Enabled = True
                    Ui_txtComments.BackColor = Color.White
                End If


            ElseIf IsDate(.Rows(0).Item("recv_at_shop_from_ho_date")) Then
                Ui_lblStatus.Text = "Waiting for customer"
                If gObjUserInfo.GroupInfo.GroupType = 3 Then
                    Ui_cmdCloseERF.Enabled = True
                    Ui_cmdTimeBarred.Enabled = True
                    ' Only a pay-back decision lets the member percentage and net price be edited
                    ' at closing. Every other outcome forces both to 0 and makes them read-only.
                    If Ui_optAcceptedByHOPayBack.Checked = True Then
                        Ui_txtMemberPercent.ReadOnly = False
                        Ui_txtMemberPercent.BackColor = Color.White
                        Ui_txtNetPrice.ReadOnly = False
                        Ui_txtNetPrice.BackColor = Color.White
                    Else
                        Ui_txtMemberPercent.Text = 0
                        Ui_txtNetPrice.Text = 0
                        Ui_txtMemberPercent.ReadOnly = True
                        Ui_txtMemberPercent.BackColor = Color.Cyan
                        Ui_txtNetPrice.ReadOnly = True
                        Ui_txtNetPrice.BackColor = Color.Cyan
                    End If
                    Ui_txtComments.Enabled = True
                    Ui_txtComments.BackColor = Color.White
                End If


            ElseIf IsDate(.Rows(0).Item("send_to_shop_date")) Then
                ' Group type 3 confirms receipt of the item sent back from HO and picks the date
                ' for it.
                Ui_lblStatus.Text = "Comming from HO"
                If gObjUserInfo.GroupInfo.GroupType = 3 Then
                    Ui_cmdReceiveFromHO.Enabled = True
                    Ui_txtDate.Enabled = True
                    Ui_txtDate.BackColor = Color.White
                End If

            ElseIf IsDate(.Rows(0).Item("decision_at_ho_date")) Then
                Ui_lblStatus.Text = "Decided at HO"
                ' Group types 1 and 2 send the decided item back to the shop.
                If gObjUserInfo.GroupInfo.GroupType = 2 Or gObjUserInfo.GroupInfo.GroupType = 1 Then
                    Ui_cmdSendToShop.Enabled = True
                    Ui_txtDate.Enabled = True
                    Ui_txtDate.BackColor = Color.White
                End If

            ElseIf IsDate(.Rows(0).Item("recv_at_ho_date")) Then
                Ui_lblStatus.Text = "Under HO consideration"
                ' While the item is at HO, groups 1 and 2 may record a decision. Only the three HO
                ' options are offered, not shop acceptance.
                If gObjUserInfo.GroupInfo.GroupType = 1 Or gObjUserInfo.GroupInfo.GroupType = 2 Then
                    Ui_cmdDecidedAtHO.Enabled = True
                    Ui_optAcceptedByShop.Enabled = False
                    Ui_optAcceptedByHOAlter.Enabled = True
                    Ui_optAcceptedByHOPayBack.Enabled = True
                    Ui_optRejectedByHO.Enabled = True
                    Ui_txtDate.Enabled = True
                    Ui_txtDate.BackColor = Color.White
                    Ui_txtComments.Enabled = True
                    Ui_txtComments.BackColor = Color.White
                End If


            ElseIf IsDate(.Rows(0).Item("Pay_AT_shop_date")) Then
                Ui_lblStatus.Text = "Paid at Shop"
                ' A claim paid at the shop goes straight to verification by groups 1 and 2,
                ' without any HO stages.
                If gObjUserInfo.GroupInfo.GroupType = 1 Or gObjUserInfo.GroupInfo.GroupType = 2 Then
                    Ui_cmdVerify.Enabled = True
                    Ui_txtDate.Enabled = True
                    Ui_txtDate.BackColor = Color.White
                    Ui_txtComments.Enabled = True
                    Ui_txtComments.BackColor = Color.White
                End If


            ElseIf IsDate(.Rows(0).Item("disp_to_ho_date")) Then
                Ui_lblStatus.Text = "Going to HO"
                ' Groups 1 and 2 confirm that a dispatched item has arrived at HO.
                If gObjUserInfo.GroupInfo.GroupType = 1 Or gObjUserInfo.GroupInfo.GroupType = 2 Then
                    Ui_cmdReceiveAtHO.Enabled = True
                    Ui_txtDate.Enabled = True
                    Ui_txtDate.BackColor = Color.White
                End If
            Else
                Ui_lblStatus.Text = "Received from Customer"
                ' At the first stage, group type 3 either pays at the shop or dispatches to HO.
                ' Only shop acceptance is offered, and the prices stay editable.
                If gObjUserInfo.GroupInfo.GroupType = 3 Then
                    Ui_cmdPayAtShop.Enabled = True
                    Ui_cmdDispatchToHO.Enabled = True
                    Ui_optAcceptedByShop.Enabled = True
                    Ui_optAcceptedByHOAlter.Enabled = False
                    Ui_optAcceptedByHOPayBack.Enabled = False
                    Ui_optRejectedByHO.Enabled = False
                    Ui_txtMemberPercent.ReadOnly = False
                    Ui_txtMemberPercent.BackColor = Color.White
                    Ui_txtNetPrice.ReadOnly = False
                    Ui_txtNetPrice.BackColor = Color.White
                    Ui_txtComments.Enabled = True
                    Ui_txtComments.BackColor = Color.White
                End If
            End If


            ' The header fields come from the grids. Product columns 0 to 2 hold the code, name
            ' and customer comment. ERF columns 4 to 8 hold the number, member code, member name,
            ' issue date and shop comment.
            Ui_txtProductCode.Text = Ui_grdErfProducts.GetRow().Cells(0).Text
            Ui_txtProductName.Text = Ui_grdErfProducts.GetRow().Cells(1).Text
            Ui_txtCustomerComm.Text = Ui_grdErfProducts.GetRow().Cells(2).Text
            Ui_txtShopComm.Text = Ui_grdERF.GetRow().Cells(8).Text

            Ui_lblErfNo.Text = Ui_grdERF.GetRow().Cells(4).Text
            Ui_lblIssueDate.Text = Ui_grdERF.GetRow().Cells(7).Text

            Ui_lblMemberCode.Text = Ui_grdERF.GetRow().Cells(5).Text
            Ui_lblMemberName.Text = Ui_grdERF.GetRow().Cells(6).Text
            ' Null database values show as empty text. Dates are shown in short date form.
            If IsDBNull(.Rows(0).Item("MemberAddress")) Then
                Ui_lblMemberAddress.Text = ""
            Else
                Ui_lblMemberAddress.Text = .Rows(0).Item("MemberAddress").ToString
            End If
            If IsDBNull(.Rows(0).Item("MemberPhone")) Then
                Ui_lblMemberPhone.Text = ""
            Else
                Ui_lblMemberPhone.Text = .Rows(0).Item("MemberPhone").ToString
            End If
            If IsDBNull(.Rows(0).Item("recv_at_ho_date")) Then
                Ui_txtHoReceiveDate.Text = ""
            Else
                Ui_txtHoReceiveDate.Text = FormatDateTime(.Rows(0).Item("recv_at_ho_date"), DateFormat.ShortDate)
            End If
            If IsDBNull(.Rows(0).Item("decision_at_ho_date")) Then
                Ui_txtHoDecisionDate.Text = ""
            Else
                Ui_txtHoDecisionDate.Text = FormatDateTime(.Rows(0).Item("decision_at_ho_date"), DateFormat.ShortDate)
            End If
            If IsDBNull(.Rows(0).Item("decision_at_ho_date")) Then
                Ui_txtHoDecisionDate.Text = ""
            Else
                Ui_txtHoDecisionDate.Text = FormatDateTime(.Rows(0).Item("decision_at_ho_date"), DateFormat.ShortDate)
            End If
            If IsDBNull(.Rows(0).Item("decision_at_ho_comm")) Then
                Ui_txtHoDecisionComm.Text = ""
            Else
                Ui_txtHoDecisionComm.Text = .Rows(0).Item("decision_at_ho_comm").ToString
            End If
            If IsDBNull(.Rows(0).Item("send_to_shop_date")) Then
                Ui_txtHoSendBkToShopDate.Text = ""
            Else
                Ui_txtHoSendBkToShopDate.Text = FormatDateTime(.Rows(0).Item("send_to_shop_date"), DateFormat.ShortDate)
            End If
            If IsDBNull(.Rows(0).Item("verify_at_ho_date")) Then
                Ui_txtHoVerifyDate.Text = ""
            Else
                Ui_txtHoVerifyDate.Text = FormatDateTime(.Rows(0).Item("verify_at_ho_date"), DateFormat.ShortDate)
            End If
            If IsDBNull(.Rows(0).Item("verify_at_ho_comm")) Then
                Ui_txtHoVerifyComm.Text = ""
            Else
                Ui_txtHoVerifyComm.Text = .Rows(0).Item("verify_at_ho_comm").ToString
            End If
            If IsDBNull(.Rows(0).Item("Pay_AT_shop_date")) Then
                Ui_txtPayAtShopDate.Text = ""
            Else
                Ui_txtPayAtShopDate.Text = FormatDateTime(.Rows(0).Item("Pay_AT_shop_date"), DateFormat.ShortDate)
            End If
            If IsDBNull(.Rows(0).Item("pay_at_shop_comm")) Then
                Ui_txtPayAtShopComm.Text = ""
            Else
                Ui_txtPayAtShopComm.Text = .Rows(0).Item("pay_at_shop_comm").ToString
            End If
            If IsDBNull(.Rows(0).Item("disp_to_ho_date")) Then
                Ui_txtDispatchToHoDate.Text = ""
            Else
                Ui_txtDispatchToHoDate.Text = FormatDateTime(.Rows(0).Item("disp_to_ho_date"), DateFormat.ShortDate)
            End If
            If IsDBNull(.Rows(0).Item("recv_at_shop_from_ho_date")) Then
                Ui_txtReceiveFromHoDate.Text = ""
            Else
                Ui_txtReceiveFromHoDate.Text = FormatDateTime(.Rows(0).Item("recv_at_shop_from_ho_date"), DateFormat.ShortDate)
            End If
            If IsDBNull(.Rows(0).Item("Close_at_shop_date")) Then
                Ui_txtCloseErfDate.Text = ""
            Else
                Ui_txtCloseErfDate.Text = FormatDateTime(.Rows(0).Item("Close_at_shop_date"), DateFormat.ShortDate)
            End If
            If IsDBNull(.Rows(0).Item("Close_at_shop_comm")) Then
                Ui_txtCloseErfComm.Text = ""
            Else
                Ui_txtCloseErfComm.Text = .Rows(0).Item("Close_at_shop_comm").ToString
            End If
            If IsDBNull(.Rows(0).Item("time_barred_date")) Then
                Ui_txtTimeBarredDate.Text = ""
            Else
                Ui_txtTimeBarredDate.Text = FormatDateTime(.Rows(0).Item("time_barred_date"), DateFormat.ShortDate)
            End If
            If IsDBNull(.Rows(0).Item("time_barred_comm")) Then
                Ui_txtTimeBarredComm.Text = ""
            Else
                Ui_txtTimeBarredComm.Text = .Rows(0).Item("time_barred_comm").ToString
            End If
            ' Runs after the stage branch and the decision mapping. A paid-at-shop date always
            ' forces shop acceptance to be checked and locks all four options. Otherwise, if the
            ' decide button was enabled, the three HO options are enabled again.
            If IsDate(.Rows(0).Item("Pay_AT_shop_date")) Then
                Ui_optAcceptedByShop.Checked = True
                Ui_optAcceptedByShop.Enabled = False
                Ui_optAcceptedByHOAlter.Enabled = False
                Ui_optAcceptedByHOPayBack.Enabled = False
                Ui_optRejectedByHO.Enabled = False
            ElseIf Ui_cmdDecidedAtHO.Enabled = True Then
                Ui_optAcceptedByShop.Enabled = False
                Ui_optAcceptedByHOAlter.Enabled = True
                Ui_optAcceptedByHOPayBack.Enabled = True
                Ui_optRejectedByHO.Enabled = True
            End If

        End With
        ' Resets the action date to the server clock and clears the comment, so each action starts
        ' from fresh input.
        Ui_txtDate.Value = CBOCollectionDAL.GetServerDateTime
        Ui_txtComments.Text = ""
    End Sub


    ''' <summary>
    ''' Closes the form.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
End Class
