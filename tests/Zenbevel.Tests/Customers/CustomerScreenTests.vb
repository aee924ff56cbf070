Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Windows.Forms
Imports DAL
Imports Model

' The customer screens whose jobs run in the screen itself: a receipt taken in the customer receipt screen
' for a typed card number, the account closing screen's balance (carried balance + credit sales +
' payments - receipts), the messaging screen's recipients (the ticked rows only), the new
' customer dialog's areas (those of the chosen city), the customer ledger's opening balance (the
' closing balance plus the credit sales after it), the customer code box taking the customer
' its add button has just made, the customer type screen's loaded customers joining the type and
' the customer screen's Renew Card applying for a loaded customer's card from the day.
Public Class CustomerScreenTests

    <Fact>
    Public Sub ReceiptScreenTakesAReceiptForTheTypedCardNumber()
        CustomerData.LoadConfiguration()
        Dim intShopID As Integer = CustomerData.NewShop()
        Dim objCustomer As Customer = CustomerData.NewCustomer(intShopID, True, 1000)
        ' A typed short code is looked up in every shop (the last match is taken), so this
        ' customer's number is made one that no other shop's customer holds.
        Dim intNo As Integer = CInt(CustomerData.Scalar("UPDATE tblMemberInfo SET member_no = (SELECT MAX(member_no) + 1 FROM tblMemberInfo) WHERE member_id = " & objCustomer.MemberID & _
                                                  " SELECT member_no FROM tblMemberInfo WHERE member_id = " & objCustomer.MemberID))
        CustomerData.SignIn(intShopID)
        Using frm As New Zenbevel.frmCustomerReceipt
            frm.Show()
            Dim ctlCode As Zenbevel.uiCtrlCustomerCode = TestHelpers.Ctl(Of Zenbevel.uiCtrlCustomerCode)(frm, "txtCustomerCode")
            Dim txtCode As MaskedTextBox = TestHelpers.Ctl(Of MaskedTextBox)(ctlCode, "txtCustomerCode")
            txtCode.Text = intNo.ToString("000000") & "-01"
            ctlCode.txtCustomerCode_Validating(txtCode, New System.ComponentModel.CancelEventArgs)
            Assert.Equal(objCustomer.MemberID, ctlCode.CustomerID)
            Assert.Equal("1000", TestHelpers.Ctl(Of TextBox)(frm, "txtReceivable").Text)

            TestHelpers.Ctl(Of TextBox)(frm, "txtReceiptNo").Text = "R-100"
            TestHelpers.Ctl(Of TextBox)(frm, "txtAmount").Text = "250"
            Assert.True(frm.Save())
            Assert.Equal("750", TestHelpers.Ctl(Of TextBox)(frm, "txtReceivable").Text)
        End Using
        Assert.Equal(250D, CDec(CustomerData.Row("SELECT amount FROM tblMemberReceipts WHERE receipt_no = 'R-100' AND member_id = " & objCustomer.MemberID)(0)))
    End Sub

    <Fact>
    Public Sub AccountClosingScreenCarriesSalesAndPaymentsLessReceipts()
        CustomerData.LoadConfiguration()
        Dim intShopID As Integer = CustomerData.NewShop()
        Dim objCustomer As Customer = CustomerData.NewCustomer(intShopID, True, 1000)
        CustomerData.NewReceipt(objCustomer, 300)
        CustomerData.Scalar("INSERT INTO tblSales (shop_id, member_id, MemberShopid, sale_date, NT_amount, isCreditSale) VALUES (" & intShopID & ", " & objCustomer.MemberID & ", " & intShopID & ", GETDATE(), 400, 1) SELECT 1")
        CustomerData.SignIn(intShopID)
        Using frm As New Zenbevel.frmCustomerAccountClosing
            frm.Show()
            TestHelpers.Ctl(Of ComboBox)(frm, "cmbMember").SelectedValue = objCustomer.MemberID
            Assert.Equal("1100", TestHelpers.Ctl(Of TextBox)(frm, "txtClosingBalance").Text)
        End Using
    End Sub

    <Fact>
    Public Sub MessagesGoToTheTickedCustomersOnly()
        CustomerData.LoadConfiguration()
        Dim intShopID As Integer = CustomerData.NewShop()
        Dim objTicked As Customer = CustomerData.NewCustomer(intShopID, False)
        Dim objLeft As Customer = CustomerData.NewCustomer(intShopID, False)
        CustomerData.SignIn(intShopID)
        Using frm As New Zenbevel.frmCustomerMesseging
            frm.Show()
            Dim grd As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdHelp")
            Dim blnFound As Boolean = False
            For intRow As Integer = 0 To grd.RowCount - 1
                If CStr(grd.GetRow(intRow).Cells(Zenbevel.frmCustomerMesseging.EnumGridHelp.CustomerName).Value) = objTicked.MemberName Then
                    grd.GetRow(intRow).IsChecked = True
                    blnFound = True
                End If
            Next
            Assert.True(blnFound)
            frm.BuildMobile()
            Dim strMobiles As String = CStr(GetType(Zenbevel.frmCustomerMesseging).GetField("StrMobile", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm))
            Assert.Equal(objTicked.PhoneMobile & "; ", strMobiles)
        End Using
    End Sub

    <Fact>
    Public Sub NewCustomerDialogListsTheChosenCitysAreas()
        CustomerData.LoadConfiguration()
        Dim intShopID As Integer = CustomerData.NewShop()
        ' Listed first after the placeholder, so its place in the list is not its ID.
        Dim intCityID As Integer = CInt(CustomerData.Scalar("INSERT INTO tblDefCities (field_name, field_code, sort_order, comments, readonly) VALUES (@Name, 'T', -1, '', '') SELECT SCOPE_IDENTITY()", _
                                                            New SqlParameter("@Name", TestHelpers.Unique("0 City "))))
        Dim strArea As String = TestHelpers.Unique("Area ")
        CustomerData.Scalar("INSERT INTO tblDefCityAreas (field_name, city_id, field_code, sort_order, comments, readonly) VALUES (@Name, @City, 'T', 1, '', '') SELECT 1", _
                            New SqlParameter("@Name", strArea), New SqlParameter("@City", intCityID))
        CustomerData.SignIn(intShopID)
        Using frm As New Zenbevel.frmHelpAddNewCustomer
            frm.Show()
            TestHelpers.Ctl(Of ComboBox)(frm, "cboCity").SelectedValue = intCityID
            Dim cboArea As ComboBox = TestHelpers.Ctl(Of ComboBox)(frm, "cboArea")
            Assert.Contains(strArea, cboArea.Items.Cast(Of DataRowView)().Select(Function(r) CStr(r("Area Name"))))
        End Using
    End Sub

    <Fact>
    Public Sub LedgerOpeningAddsCreditSalesEqualToTheClosingBalance()
        CustomerData.LoadConfiguration()
        Dim intShopID As Integer = CustomerData.NewShop()
        Dim objCustomer As Customer = CustomerData.NewCustomer(intShopID, True, 1000)
        Dim intNo As Integer = CInt(CustomerData.Scalar("UPDATE tblMemberInfo SET member_no = (SELECT MAX(member_no) + 1 FROM tblMemberInfo) WHERE member_id = " & objCustomer.MemberID & _
                                                  " SELECT member_no FROM tblMemberInfo WHERE member_id = " & objCustomer.MemberID))
        ' A credit sale of the closing balance's amount after the closing and before the From date.
        CustomerData.Scalar("INSERT INTO tblSales (shop_id, member_id, MemberShopid, sale_date, NT_amount, isCreditSale) VALUES (" & intShopID & ", " & objCustomer.MemberID & ", " & intShopID & ", GETDATE(), 1000, 1) SELECT 1")
        CustomerData.SignIn(intShopID)
        Using frm As New Zenbevel.rptCustomerLedger
            frm.Show()
            Dim ctlCode As Zenbevel.uiCtrlCustomerCode = TestHelpers.Ctl(Of Zenbevel.uiCtrlCustomerCode)(frm, "UiCtrlCustomerCode")
            Dim txtCode As MaskedTextBox = TestHelpers.Ctl(Of MaskedTextBox)(ctlCode, "txtCustomerCode")
            txtCode.Text = intNo.ToString("000000") & "-01"
            ctlCode.txtCustomerCode_Validating(txtCode, New System.ComponentModel.CancelEventArgs)
            TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpToDate").Value = Date.Today.AddDays(1)
            TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpFromDate").Value = Date.Today.AddDays(1)
            TestHelpers.Ctl(Of Button)(frm, "btnGenerateReport").PerformClick()
            Dim dtRows As DataTable = CType(TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").DataSource, DataTable)
            Assert.Equal(2000D, CDec(dtRows.Rows(0)("Balance")))
        End Using
    End Sub

    ''' <summary>
    ''' The customer code box's add button (the sale screen's Add New Customer) takes the customer the
    ''' dialog has saved, whose customer number is 15 characters long (its type's percentage code, as
    ''' CustomerData makes it, has one digit).
    ''' </summary>
    <Fact>
    Public Sub CodeBoxTakesTheCustomerItsAddButtonMade()
        CustomerData.LoadConfiguration()
        Dim intShopID As Integer = CustomerData.NewShop()
        CustomerData.SignIn(intShopID)
        Dim objCustomer As Customer = Nothing
        Using frmHost As New Form
            Dim ctlCode As New Zenbevel.uiCtrlCustomerCode
            frmHost.Controls.Add(ctlCode)
            ctlCode.ShowAddCustomer = True
            frmHost.Show()
            ' The dialog is answered as a user saving a customer in it: the customer is saved and the
            ' dialog closed with its new ID.
            Dim tmrAnswer As New Timer With {.Interval = 200}
            AddHandler tmrAnswer.Tick, Sub()
                                           Dim frmAdd As Zenbevel.frmHelpAddNewCustomer = Application.OpenForms.OfType(Of Zenbevel.frmHelpAddNewCustomer)().FirstOrDefault()
                                           If frmAdd Is Nothing Then Exit Sub
                                           tmrAnswer.Stop()
                                           objCustomer = CustomerData.NewCustomer(intShopID, False)
                                           ' Its card serial (number and copy) is made the only one of its kind: the code box looks
                                           ' the serial up among every shop's customers and takes the last row read, which the
                                           ' database returns in no set order.
                                           CustomerData.Scalar("UPDATE tblMemberInfo SET member_no = " & (900000 + objCustomer.MemberID) & " WHERE member_id = " & objCustomer.MemberID & " SELECT 1")
                                           GetType(Zenbevel.frmHelpAddNewCustomer).GetField("_NewCustomerID", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(frmAdd, objCustomer.MemberID)
                                           frmAdd.Close()
                                       End Sub
            tmrAnswer.Start()
            GetType(Zenbevel.uiCtrlCustomerCode).GetMethod("btnAddCustomer_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctlCode, New Object() {Nothing, EventArgs.Empty})
            tmrAnswer.Dispose()
            Assert.Equal(objCustomer.MemberID, ctlCode.CustomerID)
            Assert.Equal(objCustomer.MemberName, ctlCode.CustomerName)
        End Using
    End Sub

    ''' <summary>
    ''' With the loyalty club on, the customers loaded into the customer type screen for a chosen type
    ''' (a sheet of seven columns, as the screen copies them: customer and shop first) join that type's
    ''' campaign when the type is updated.
    ''' </summary>
    <Fact>
    Public Sub CustomersLoadedForATypeJoinItWhenItIsUpdated()
        Dim intShopID As Integer = CustomerData.NewShop()
        CustomerData.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.SetActiveLanguage(Utility.Utility.EnumLanguagConstants.ENGL_US)
        CustomerData.SetSetting("MemberClubPointSystemAvailable", "True")
        Try
            Dim objFirst As Customer = CustomerData.NewCustomer(intShopID, False)
            Dim objSecond As Customer = CustomerData.NewCustomer(intShopID, False)
            Dim intTypeID As Integer = CustomerData.NewType(0)
            Using frm As New Zenbevel.frmCustomerType
                frm.Show()
                Dim grdTypes As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords")
                ' The list opens on its first row with the form emptied for a new type, so the type's
                ' row is chosen after another one.
                For intRow As Integer = 0 To grdTypes.RowCount - 1
                    If CInt(grdTypes.GetRow(intRow).Cells(0).Value) = intTypeID Then
                        grdTypes.Row = If(intRow = 0, 1, 0)
                        grdTypes.Row = intRow
                    End If
                Next
                Assert.Equal(CustomerData.Row("SELECT field_name FROM tblDefMemberTypes WHERE member_type_id = " & intTypeID)(0), TestHelpers.Ctl(Of TextBox)(frm, "txtName").Text)
                ' Each type's percentage code is its own (the customer data's types all have 1).
                TestHelpers.Ctl(Of TextBox)(frm, "txtPercentageCode").Text = TestHelpers.Unique("P")
                Dim dtSheet As New DataTable("LoadCustomers")
                For Each strColumn As String In {"Member ID", "Shop ID", "Name", "Start Date", "Expiry Date", "Mobile", "Email"}
                    dtSheet.Columns.Add(strColumn, If(strColumn.EndsWith("ID"), GetType(Double), If(strColumn.EndsWith("Date"), GetType(Date), GetType(String))))
                Next
                For Each objCustomer As Customer In {objFirst, objSecond}
                    dtSheet.Rows.Add(objCustomer.MemberID, intShopID, objCustomer.MemberName, Date.Today, Date.Today.AddYears(1), "03001234567", "")
                Next
                Dim grdLoad As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdLoadCustomers")
                grdLoad.DataSource = dtSheet
                grdLoad.RetrieveStructure()
                frm.Update("")
            End Using
            Dim dtMembers As DataTable = New DALReports().GetDataTable("SELECT member_id, shop_id FROM tblCampaignMembers WHERE member_type_id = " & intTypeID & " ORDER BY member_id")
            Assert.Equal(New Integer() {objFirst.MemberID, objSecond.MemberID}, dtMembers.Rows.Cast(Of DataRow)().Select(Function(dr) CInt(dr("member_id"))).ToArray())
            Assert.All(dtMembers.Rows.Cast(Of DataRow)(), Sub(dr) Assert.Equal(intShopID, CInt(dr("shop_id"))))
        Finally
            CustomerData.LoadConfiguration()
        End Try
    End Sub

    ''' <summary>
    ''' Renew Card ticked on a customer loaded into the customer screen applies for the card anew: the
    ''' start date becomes the server's date and the status Applied.
    ''' </summary>
    <Fact>
    Public Sub RenewCardTickedOnALoadedCustomerAppliesFromToday()
        CustomerData.LoadConfiguration()
        Dim intShopID As Integer = CustomerData.NewShop()
        Dim objCustomer As Customer = CustomerData.NewCustomer(intShopID, False)
        ' An active card started on a 25th, so its start date is told from the day's in any month.
        CustomerData.Scalar("UPDATE tblMemberInfo SET status = 'Active', start_date = '2024-01-25' WHERE member_id = " & objCustomer.MemberID & " SELECT 1")
        CustomerData.SignIn(intShopID)
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Zenbevel.ModUtlGlobalFunctions.SetActiveLanguage(Utility.Utility.EnumLanguagConstants.ENGL_US)
        Using frm As New Zenbevel.frmCustomerInfo
            frm.Show()
            frm.GetAllRecords(" where tblMemberInfo.member_id=" & objCustomer.MemberID)
            GetType(Zenbevel.frmCustomerInfo).GetMethod("grdAllRecords_DoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, New Object() {Nothing, EventArgs.Empty})
            Dim txtStatus As TextBox = TestHelpers.Ctl(Of TextBox)(frm, "txtStatus")
            Dim dtpStart As DateTimePicker = TestHelpers.Ctl(Of DateTimePicker)(frm, "dtpStartDate")
            Assert.Equal("Active", txtStatus.Text)
            Assert.Equal(New Date(2024, 1, 25), dtpStart.Value.Date)
            TestHelpers.Ctl(Of RadioButton)(frm, "optRenewCard").Checked = True
            Assert.Empty(MessageBoxes.Seen)
            Assert.Equal(CBOCollectionDAL.GetServerDateTime.Date, dtpStart.Value.Date)
            Assert.Equal("Applied", txtStatus.Text)
        End Using
    End Sub

End Class
