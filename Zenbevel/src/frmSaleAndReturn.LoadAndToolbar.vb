' Runs the sale-and-return form's load, activation, toolbar and customer-selection handling. Load
' reads security controls and configuration, loads touch-screen groups and products, styles the
' touch, numeric and note buttons, and loads held invoices. It then simulates a New click so the
' screen starts reset, and sets blnIsFormLoaded last. Activation then uses configuration values to
' choose which input gets focus. One toolbar handler dispatches on the sender's Name, and Cancel
' and Exit-from-search loop back into it as New. Choosing a customer reprices grid rows and shows
' that customer's outstanding balance and credit limit.
Imports Utility.Utility

Partial Public Class frmSaleAndReturn
    Inherits System.Windows.Forms.Form
    Implements IGeneral
#Region "Class Level Variables"
#End Region

    ''' <summary>
    ''' FocusOnScreenLoad picks the first input to focus. Mode 0 tries salesperson, then member
    ''' customer, then quantity or product code. Mode 1 drops the salesperson step. Mode 2 uses only
    ''' the IsEnableQty choice. Any other value leaves focus where it is.
    ''' </summary>
    Private Sub frmSaleAndReturn_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Mono activates an MDI child when its window state is set, before Load has read the
            ' settings this reads; Load's own activation follows.
            If mobjConfigVariablesList Is Nothing Then Exit Sub
            ' This call runs before the search-tab exit, so it happens whichever tab is showing.
            SetShopComboOnMDI(True)
            If TabSaleAndReturn.SelectedTab.Name = Me.TabPgSearch.Name Then Exit Sub
            ' Val turns non-numeric setting text into 0, so such a value falls into this first
            ' branch.
            If Val(GetSystemConfigurationValue("FocusOnScreenLoad")) = 0 Then
                If GetSystemConfigurationValue("IsShowSalePerson") Then
                    ' Assigning ActiveControl to the inner text box places the caret inside the
                    ' user control's code field, not merely on the composite control.
                    Me.SelectNextControl(txtEmployeeCode, False, False, True, True)
                    txtEmployeeCode.Focus()
                    Me.ActiveControl = txtEmployeeCode.txtEmployeeCode
                ElseIf CBool(mobjConfigVariablesList("Member_Module")) Then
                    Me.SelectNextControl(txtCustomer, False, False, True, True)
                    txtCustomer.Focus()
                    Me.ActiveControl = txtCustomer.txtCustomerCode
                ElseIf GetSystemConfigurationValue("IsEnableQty") = 1 Then
                    ' With IsEnableQty 1 the whole quantity text is selected, so the first
                    ' keystroke replaces it rather than appending.
                    Me.SelectNextControl(txtProductQty, False, False, True, True)
                    Me.ActiveControl = txtProductQty
                    txtProductQty.Focus()
                    txtProductQty.SelectionStart = 0
                    txtProductQty.SelectionLength = txtProductQty.Text.Length
                ElseIf GetSystemConfigurationValue("IsEnableQty") = 2 Then
                    ' With IsEnableQty 2 the quantity box is bypassed, and the caret goes to the
                    ' start of the product code field.
                    Me.SelectNextControl(txtProductQty, True, False, True, True)
                    Me.ActiveControl = txtProductCode.txtProductCode
                    txtProductCode.Focus()
                    txtProductCode.txtProductCode.SelectionStart = 0
                End If
            ElseIf Val(GetSystemConfigurationValue("FocusOnScreenLoad")) = 1 Then
                ' Same cascade as mode 0 without the salesperson step.
                If CBool(mobjConfigVariablesList("Member_Module")) Then
                    Me.SelectNextControl(txtCustomer, False, False, True, True)
                    txtCustomer.Focus()
                    Me.ActiveControl = txtCustomer.txtCustomerCode
                ElseIf GetSystemConfigurationValue("IsEnableQty") = 1 Then
                    Me.SelectNextControl(txtProductQty, False, False, True, True)
                    Me.ActiveControl = txtProductQty
                    txtProductQty.Focus()
                    txtProductQty.SelectionStart = 0
                    txtProductQty.SelectionLength = txtProductQty.Text.Length
                ElseIf GetSystemConfigurationValue("IsEnableQty") = 2 Then
                    Me.SelectNextControl(txtProductQty, True, False, True, True)
                    Me.ActiveControl = txtProductCode.txtProductCode
                    txtProductCode.Focus()
                    txtProductCode.txtProductCode.SelectionStart = 0
                End If
            ElseIf Val(GetSystemConfigurationValue("FocusOnScreenLoad")) = 2 Then
                ' Mode 2 skips both salesperson and customer and goes straight to quantity or
                ' product code.
                If GetSystemConfigurationValue("IsEnableQty") = 1 Then
                    Me.SelectNextControl(txtProductQty, False, False, True, True)
                    Me.ActiveControl = txtProductQty
                    txtProductQty.Focus()
                    txtProductQty.SelectionStart = 0
                    txtProductQty.SelectionLength = txtProductQty.Text.Length
                ElseIf GetSystemConfigurationValue("IsEnableQty") = 2 Then
                    Me.SelectNextControl(txtProductQty, True, False, True, True)
                    Me.ActiveControl = txtProductCode.txtProductCode
                    txtProductCode.Focus()
                    txtProductCode.txtProductCode.SelectionStart = 0
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#Region "Form Events"
    Private Sub frmSaleAndReturn_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    Private Sub frmSaleAndReturn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Security controls are fetched first, before any configuration or combo setup runs.
            mobjControlList = GetFormSecurityControls(Me.Name)
            SetButtonImages()
            SetConfigurationBaseSetting()
            FillCombos("")

            Dim objTouch As New DAL.TouchScreenDAL

            dtTouchGroup = objTouch.GetTuchGroups()
            ' Group 0 is passed here, while dtTouchGroup holds the group list.
            dtTouchProducts = objTouch.GetDetailByGroups(0)


            Dim ctr As Integer
            With FlowLayoutPanel2
                ' Every button in this panel is reset to disabled, blank and orange before
                ' LoadGroups runs. It is widened to 124 only when TouchType is 10.
                For ctr = 0 To FlowLayoutPanel2.Controls.Count - 1
                    If TypeOf (FlowLayoutPanel2.Controls(ctr)) Is Button Then
                        If TouchType = 10 Then
                            .Controls(ctr).Width = 124
                        End If
                        .Controls(ctr).Enabled = False
                        .Controls(ctr).Text = String.Empty
                        .Controls(ctr).BackColor = Color.FromArgb(255, 153, 51)
                    End If
                Next
            End With

            Button38.Enabled = False
            Button27.Enabled = False

            Button1.BackColor = Color.FromArgb(95, 141, 211)
            Button12.BackColor = Color.FromArgb(95, 141, 211)
            Button38.BackColor = Color.FromArgb(95, 141, 211)
            Button27.BackColor = Color.FromArgb(95, 141, 211)
            Dim objStyle As Font

            ' The Name is changed at runtime, so any code matching this control by Name must use
            ' the lowercase value.
            txtCode.Name = "txtcode"
            LoadGroups(False)
            ' If LoadGroups left Button2 enabled, its group is opened as though the user had
            ' clicked it.
            If Button2.Enabled = True Then
                GroupButtons_Click(Button2, New EventArgs)
            End If

            With pnlNumericbtns

                For ctr = 0 To pnlNumericbtns.Controls.Count - 1
                    If TypeOf (pnlNumericbtns.Controls(ctr)) Is Button Then
                        ' Each numeric button keeps its own font family but becomes 20pt bold.
                        objStyle = New Font(.Controls(ctr).Font.FontFamily, 20, FontStyle.Bold)
                        .Controls(ctr).Font = objStyle
                    End If
                Next
            End With

            objStyle = New Font(txtNumValue.Font.FontFamily, 15, FontStyle.Bold)
            txtNumValue.Font = objStyle

            ' Only the family is taken from txtNumValue, so the 15pt size set just above does not
            ' carry over. Both buttons share this one Font object.
            objStyle = New Font(txtNumValue.Font.FontFamily, 8, FontStyle.Bold)
            btnClear.Font = objStyle
            btnEnter.Font = objStyle

            With pnlNotes

                For ctr = 0 To pnlNotes.Controls.Count - 1
                    If TypeOf (pnlNotes.Controls(ctr)) Is Button Then
                        objStyle = New Font(System.Drawing.FontFamily.GenericSerif, 13, FontStyle.Bold)
                        .Controls(ctr).Font = objStyle
                    End If
                Next
            End With

            ' Held invoices are loaded before the reset below.
            Call GetAllRecords("For Holding")
            ' Going through the New branch means the AutoHolding check runs at load too, though it
            ' only holds when the grid already has records.
            btnSave_Click(btnNew, Nothing)
            ' Membership security is on only when the setting equals "True"; any other value turns
            ' it off.
            If CBool(IIf(GetSystemConfigurationValue("IsMembershipSecurity") = "True", True, False)) = True Then
                txtCustomer.EnableSecurity = True
            Else
                txtCustomer.EnableSecurity = False
            End If
            ' Reached only if every step above succeeded. An exception skips this and leaves the
            ' flag unchanged.
            blnIsFormLoaded = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Toolbar Events"
    ''' <summary>
    ''' One handler serves seven buttons, chosen by the sender's Name. Cancel and Exit call it again
    ''' with btnNew to reuse the reset path.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnCancel.Click, btnDelete.Click, btnUpdate.Click, btnSave.Click, btnNew.Click, btnPrint.Click
        Dim objButton As System.Windows.Forms.Button
        Try

            objButton = CType(sender, System.Windows.Forms.Button)

            If objButton.Name = btnNew.Name Then
                ' The current invoice is auto-held only when AutoHolding is "True", btnUpdate is
                ' disabled and the grid has at least one record.
                If GetSystemConfigurationValue("AutoHolding") = "True" Then
                    If btnUpdate.Enabled = False Then
                        If grdSaleReturn.RecordCount > 0 Then
                            Call FillModel("")
                            Dim objDAL As New DAL.SaleAndReturnDAL
                            ' A zero mintPkHoldingId adds a new hold with a note appended to the
                            ' comments; for example, "Gift" becomes "Gift Invoice was
                            ' automatically held…". A nonzero id updates the existing hold and
                            ' leaves the comments unchanged.
                            If mintPkHoldingId = 0 Then
                                str = mobjModel.Comments
                                str = str & " Invoice was automatically held due to 'New' button pressed."
                                mobjModel.Comments = str
                                objDAL.AddToHold(mobjModel, Utility.Utility.EnumActions.Add)
                                Call GetAllRecords("For Holding")
                            Else
                                objDAL.AddToHold(mobjModel, Utility.Utility.EnumActions.Update)
                                Call GetAllRecords("For Holding")
                            End If
                        End If
                    End If
                End If
                ' Controls are reset before the user-based configuration is reapplied on top of
                ' them.
                Call ReSetControls("")
                SetUSerBaseConfiguration()
            ElseIf objButton.Name = btnSave.Name Then
                Call Save("")
            ElseIf objButton.Name = btnUpdate.Name Then
                Call Update("")
            ElseIf objButton.Name = btnDelete.Name Then
                Call Delete("")
            ElseIf objButton.Name = btnCancel.Name Then
                ' Cancel follows the New path exactly, including any auto-hold.
                btnSave_Click(btnNew, e)

            ElseIf objButton.Name = btnExit.Name Then
                ' On the sale tab Exit closes the form. On the search tab it swaps the search page
                ' out for the sale page and restores the links and the touch button. lnkLoader
                ' shows again only if its Tag reads "TRUE" in any case. On any other tab Exit does
                ' nothing.
                If TabSaleAndReturn.SelectedTab.Name = TabPgSaleAndReturn.Name Then
                    Me.Close()
                ElseIf TabSaleAndReturn.SelectedTab.Name = TabPgSearch.Name Then
                    TabSaleAndReturn.TabPages.Remove(TabPgSearch)
                    TabSaleAndReturn.TabPages.Add(TabPgSaleAndReturn)
                    TabSaleAndReturn.SelectTab(TabPgSaleAndReturn.Name)
                    lnkLoader.Visible = IIf(lnkLoader.Tag.ToString.ToUpper = "TRUE", True, False)
                    lnkSaveGridStructure.Visible = True
                    btnTouchScreen.Visible = True
                    btnSave_Click(btnNew, e)
                End If
            ElseIf objButton.Name = btnPrint.Name Then
                ' Printing needs at least one search row, or else an invoice number whose Val is
                ' positive. For example, "0" or non-numeric text exits here.
                If TabSaleAndReturn.SelectedTab.Name = TabPgSearch.Name Then
                    If GridEX1.RowCount <= 0 Then
                        Exit Sub
                    End If
                Else
                    If Val(txtPOSInvoiceNo.Text) <= 0 Then
                        Exit Sub
                    End If
                End If
                ' The wait cursor is restored by the Finally block, which also runs on the early
                ' Exit Sub paths.
                Me.Cursor = Cursors.WaitCursor
                If TabSaleAndReturn.SelectedTab.Name = TabPgSearch.Name Then
                    ' The invoice number comes from the first cell of the current search row.
                    PrintInvoice(GridEX1.GetRow.Cells(0).Value)
                Else
                    PrintInvoice(txtPOSInvoiceNo.Text)
                End If
            End If
            ' After Save, Update or Delete, code 2 is sent to the customer display by the OPOS or
            ' pole route. Display errors are swallowed so they raise no message.
            If objButton.Name = btnSave.Name Or objButton.Name = btnUpdate.Name Or objButton.Name = btnDelete.Name Then    'Save ,update or delete
                Try
                    'Customre Display
                    If GetSystemConfigurationValue("IsCustomerDisplay") = CStr(True) Then
                        If blnOPOSEnabledDisplay = True Then

                            OPOSDisplay(PoleCustomerDisplay, 2)
                        Else

                            PolDisplay(PoleCustomerDisplay, 2)
                        End If
                    End If
                Catch Ex1 As Exception
                End Try
            End If
        Catch Ex As Exception
            ShowErrorMessage(Ex.Message)
            Exit Sub
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Draws all of strInvoice in 8pt Lucida Console from the page origin. Because HasMorePages is
    ''' False, output is a single page, and text that does not fit is not continued on another.
    ''' </summary>
    Private Sub TextPrint(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs)

        Using objFamily As New FontFamily("Lucida Console"), objFont As New Font(objFamily, 8, FontStyle.Regular)
            e.Graphics.DrawString(strInvoice.ToString(), objFont, Brushes.Black, 0.0F, 0.0F)
        End Using
        e.HasMorePages = False

    End Sub

#End Region

#Region "Control Events"
    ''' <summary>
    ''' When RetailPriceMethodology is 3, each row is repriced from the customer type and the value
    ''' in cell 3. Cell 9 and the row totals change only when the looked-up price is above zero, so
    ''' a zero keeps the existing price. Afterwards the balance and credit limit are shown and
    ''' OnCustomerSelection runs.
    ''' </summary>
    Private Sub txtCustomer_GetCustomer(ByVal sender As Zenbevel.uiCtrlCustomerCode) Handles txtCustomer.GetCustomer
        Try
            Dim dblPrice As Double
            Dim intTouchProductID As Integer
            If grdSaleReturn.RowCount > 0 Then
                For Each objGridExRow As Janus.Windows.GridEX.GridEXRow In grdSaleReturn.GetRows

                    dblPrice = 0
                    intTouchProductID = objGridExRow.Cells(3).Value
                    ' The setting is read for every row. Any other methodology leaves dblPrice at
                    ' 0, so no row changes.
                    If GetSystemConfigurationValue("RetailPriceMethodology") = 3 Then
                        Dim dblPriceBasedOnTouchProductId As Double = DAL.CustomerDAL.GetCustomerTypeBasedSKUPrice(txtCustomer.CustomerTypeID, intTouchProductID)
                        dblPrice = dblPriceBasedOnTouchProductId
                    End If
                    If dblPrice > 0 Then
                        objGridExRow.BeginEdit()
                        objGridExRow.Cells(9).Value = dblPrice
                        objGridExRow.EndEdit()
                        UpdateItemCalculations(objGridExRow, 9, False)
                    End If
                Next
            End If
            Try
                ' Commas are stripped before CInt. With gintAmountRound 2 the pattern is
                ' "###,###,##0.00", so 1234.567 displays as "1,234.57".
                txtCurrentReceivale.Text = Format(Math.Round(Val(DAL.SaleAndReturnDAL.GetCustomerCurrentOutStanding(gObjUserInfo.ShopInfo.ShopID, CInt(txtCustomer.CustomerID.ToString.Replace(",", "")))), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                txtCreditLimit.Text = Format(Math.Round(Val(txtCustomer.CustomerCreditLimit.ToString.Replace(",", "")), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                ' Under membership security the code is cut to its first 13 characters; a
                ' 16-character code loses its last 3.
                If CBool(IIf(GetSystemConfigurationValue("IsMembershipSecurity") = "True", True, False)) = True Then
                    txtCustomer.txtCustomerCode.Text = Microsoft.VisualBasic.Left(txtCustomer.txtCustomerCode.Text, 13)
                    txtCustomer.Text = Microsoft.VisualBasic.Left(txtCustomer.txtCustomerCode.Text, 13)
                End If
            Catch ex As Exception
                ' This inner catch reports the error but still lets OnCustomerSelection run below.
                ShowErrorMessage(ex.Message)
            End Try
            Call OnCustomerSelection()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region


End Class 'frmSaleAndReturn
