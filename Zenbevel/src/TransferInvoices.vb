' Copies selected sales invoices from a source SQL Server database into a different destination
' database and records each copy in tblSalesTransferHistory. The user picks the source connection
' (ConSrc) and the destination (Con) through the test and "use local" buttons, then searches.
' GetAllRecords runs a filtered query on the source and binds the result to the grid. The transfer
' loop walks the checked rows and stores each row's sale id and payment type in the shared Id and
' TransType fields. Save then calls FillModel, which reads those fields, and hands the model to
' the DAL with the destination string; ApplySecurity and IsValidate decide which buttons are
' enabled and block copying a database onto itself.
Imports System.Data.SqlClient

Public Class TransferInvoices
    Implements IGeneral
#Region " Fields "

    ''' <summary>
    ''' Rebuilt by FillModel for every transferred row and consumed right after by Save, so it only
    ''' ever holds the current invoice.
    ''' </summary>
    Private mobjModel As Model.SaleAndReturn
    ''' <summary>
    ''' Sale id of the grid row being transferred; set in btnTransfer_Click before Save and read by
    ''' FillModel's queries and the history insert.
    ''' </summary>
    Private Id As Integer = 0
    ''' <summary>
    ''' Payment-type text of the current row; FillModel maps it to a transaction type, and any text
    ''' other than the three known labels becomes CashAndCC.
    ''' </summary>
    Private TransType As String = String.Empty

    ''' <summary>
    ''' Names of the controls the user's security allows; ApplySecurity enables a button only when
    ''' its name has an entry here.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Destination connection string, built from the destination text boxes in btnTest_Click or set
    ''' to the application's own string in btnUseLocal_Click.
    ''' </summary>
    Dim Con As String = String.Empty
    ''' <summary>
    ''' Source connection string, set by btnTestSrc_Click or btnUseLocalSrc_Click; GetDataTable and
    ''' the history insert both use it.
    ''' </summary>
    Dim ConSrc As String = String.Empty
#End Region

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        GetAllRecords()
    End Sub

    Private Sub TransferInvoices_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The security list must be loaded before ApplySecurity runs, because ApplySecurity
            ' indexes into it.
            Me.mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name.ToString)
            Me.FillCombos()
            Me.ApplySecurity(Utility.Utility.EnumDataMode.Update)
            ' ApplySecurity may enable Transfer on permissions alone, so it is disabled again
            ' until a destination has been chosen.
            Me.btnTransfer.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        ' The string is built before validation because IsValidate's same-database check parses
        ' Con and compares it with ConSrc.
        Con = "Data Source=" + Me.txtServerName.Text.ToString() + ";Initial Catalog=" + Me.txtDbName.Text.ToString() + ";User ID=" + Me.txtUser.Text.ToString() + ";Password=" + Me.txtPassword.Text.ToString() + ""
        If Not Me.IsValidate() Then Exit Sub
        Dim cn As New SqlConnection(Con)
        Try
            cn.Open()
            If cn.State = ConnectionState.Open Then
                MsgBox("Test connection succeeded")
                cn.Close()
            End If
            ' On a successful connection, Transfer is re-enabled according to permissions; the
            ' Catch leaves it disabled.
            Me.ApplySecurity(Utility.Utility.EnumDataMode.Update)
        Catch ex As Exception
            MsgBox("An error has occured while connecting database, please check your connection information." & vbLf + vbLf + ex.Message, MsgBoxStyle.Critical)
            Me.btnTransfer.Enabled = False
        End Try
    End Sub

    Private Sub btnTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransfer.Click
        ' When Con equals the application's own connection string, a local destination was chosen,
        ' so "DestLocal" skips the destination text-box checks; the same-database check still
        ' runs.
        If Not Me.IsValidate(Utility.Utility.EnumDataMode.[New], If(Con = DAL.SQLHelper.CON_STR.ToString(), "DestLocal", "")) Then Exit Sub
        If grdEmail.GetCheckedRows().Length > 0 Then
            ' Buttons stay disabled during the loop so that DoEvents cannot start a second
            ' transfer, a search or a close while rows are being processed.
            btnTransfer.Enabled = False
            btnSearch.Enabled = False
            btnExit.Enabled = False
            Me.grdEmail.RootTable.Columns("Transfer Status").Visible = True
            ' One progress step per checked row.
            ProgressBar1.Maximum = grdEmail.GetCheckedRows.Length
            grpProgressBar.BringToFront()
            grpProgressBar.Visible = True
            ' These connections are never opened; they only parse server and database names for
            ' the history record.
            Dim ConSource As New SqlConnection(ConSrc)
            Dim ConDest As New SqlConnection(Con)
            For Each rw As Janus.Windows.GridEX.GridEXRow In grdEmail.GetCheckedRows()
                ' Cell 0 is read as the sale id, and Val yields 0 for text that is not numeric;
                ' the text of the cell at index 4 is what FillModel matches against the payment
                ' labels.
                Id = Val(rw.Cells(0).Text.ToString())
                TransType = rw.Cells(4).Text.ToString()
                rw.BeginEdit()
                Try
                    ' Save either returns True or throws. An exception skips the history insert,
                    ' and the Catch puts its message in the status cell, so one failed row does
                    ' not stop the rest.
                    If Save() Then
                        rw.Cells("Transfer Status").Value = "Transfered successfully"
                    End If

                    Dim sqlHistory As String = String.Empty
                    ' The history row goes into the source database through ConSrc. Names are
                    ' uppercased with quotes doubled, so server db1 with database shop is stored
                    ' as DB1-SHOP. GetAllRecords hides sale ids found here unless chkTransfered is
                    ' checked.
                    sqlHistory = " insert into tblSalesTransferHistory " & _
                                 "(transferDate,ShopId,SalesId,SourceDB, DestinationDB) " & _
                        "values('" & _
                                Now.ToString("yyyy-MM-dd\THH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "'," & gObjUserInfo.ShopInfo.ShopID & " ," & _
                                 Id & " , " & _
                        "'" & ConSource.DataSource.ToString().ToUpper.Replace("'", "''") + "-" + ConSource.Database.ToString().ToUpper.Replace("'", "''") + "', " & _
                        "'" & ConDest.DataSource.ToString().ToUpper.Replace("'", "''") + "-" + ConDest.Database.ToString().ToUpper.Replace("'", "''") + "') "
                    Dim objSaleAndReturnDAL As New DAL.SaleAndReturnDAL
                    objSaleAndReturnDAL.AddTransferHistory(sqlHistory, ConSrc)

                Catch ex As Exception
                    rw.Cells("Transfer Status").Value = ex.Message
                End Try

                ' EndEdit and UpdateData commit the status text into the grid, and MoveTo keeps
                ' the processed row in view.
                rw.EndEdit()
                Me.grdEmail.UpdateData()
                Me.grdEmail.MoveTo(rw.Position)
                ' The guard keeps Value from going past Maximum, which the progress bar does not
                ' accept.
                If ProgressBar1.Maximum > ProgressBar1.Value Then
                    Me.ProgressBar1.Value = ProgressBar1.Value + 1
                End If
                ' Lets the grid and progress bar repaint while the loop runs on the UI thread.
                Application.DoEvents()
            Next
            grpProgressBar.Visible = False
            grpProgressBar.SendToBack()
            Me.ProgressBar1.Value = 0
        Else
            MsgBox("Please select records", MsgBoxStyle.Critical)
        End If
        ' Runs whether or not rows were checked, so the buttons return to their permission-based
        ' state.
        Me.ApplySecurity(Utility.Utility.EnumDataMode.Update)
        btnExit.Enabled = True
    End Sub

#Region "Gird settings"

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub

    ''' <summary>
    ''' Both buttons start disabled and are enabled only when the user's permission list has an
    ''' entry for them. Condition "Src" leaves Transfer disabled, because after a source test no
    ''' destination has been chosen yet.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            Me.btnSearch.Enabled = False
            Me.btnTransfer.Enabled = False
            If Me.mobjControlList("btnSearch") Is Nothing Then
                Me.btnSearch.Enabled = False
            Else
                Me.btnSearch.Enabled = True
            End If
            If Condition <> "Src" Then
                If Me.mobjControlList("btnTransfer") Is Nothing Then
                    Me.btnTransfer.Enabled = False
                Else
                    Me.btnTransfer.Enabled = True
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub

    ''' <summary>
    ''' Lists the distinct POS codes and inserts a "&lt; All Pos &gt;" row at index 0, which
    ''' GetAllRecords treats as no filter. This read goes through DALReports rather than ConSrc.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Dim dtSales As New DataTable
        Dim drSales As DataRow
        Dim dalReports As New DAL.DALReports
        dtSales = dalReports.GetDataTable("select distinct pos_code from tblsales", Nothing, CommandType.Text)
        drSales = dtSales.NewRow()

        drSales(0) = "< All Pos >"
        dtSales.Rows.InsertAt(drSales, 0)

        Me.ComboBox1.DataSource = dtSales
        Me.ComboBox1.DisplayMember = dtSales.Columns(0).ColumnName.ToString()
    End Sub


#End Region
    ''' <summary>
    ''' Runs the text query against ConSrc. SqlDataAdapter.Fill opens the closed connection itself
    ''' and closes it again, so the Finally block normally finds it closed.
    ''' </summary>
    Public Function GetDataTable(ByVal strSql As String, Optional ByVal ConStr As SqlClient.SqlConnection = Nothing) As DataTable

        Dim cmd As New SqlClient.SqlCommand(strSql)
        cmd.CommandType = CommandType.Text

        Dim cn As New SqlClient.SqlConnection(ConSrc)
        Dim sqlAdapter As SqlClient.SqlDataAdapter
        Try
            ' CommandTimeout is in seconds, so 9000 allows 2.5 hours.
            cmd.CommandTimeout = 9000
            cmd.Connection = cn
            sqlAdapter = New SqlClient.SqlDataAdapter
            sqlAdapter.SelectCommand = cmd
            Dim dt As New DataTable
            sqlAdapter.Fill(dt)
            Return dt

        Catch sqlEx As System.Data.SqlClient.SqlException
            Throw sqlEx
        Catch ex As Exception
            Throw ex
        Finally
            sqlAdapter = Nothing

            If cn.State = ConnectionState.Open Then
                cn.Close()
                cn.Dispose()
            End If
        End Try

    End Function
    ''' <summary>
    ''' The inner query labels each sale's payment type (MOP). isMixSale 'True' takes precedence
    ''' over a credit card id above 0, which takes precedence over isCreditSale; for example, a sale
    ''' with credit_card_id 3 and isCreditSale 1 becomes 'Credit Card'. The MOP alias is usable only
    ''' in the outer query, so the payment filters go there. Each "1=1" lets every filter be
    ''' appended as " and ...".
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Dim dtAll As New DataTable
        Dim str As String = String.Empty

        str = "select * from " & _
                 "(" & _
                 "select *, (CASE When tblSales.isMixSale = 'True' then 'Cash and CC' WHEN isnull(tblSales.credit_card_id, 0) > 0 THEN 'Credit Card' when isnull(tblsales.isCreditSale,0) > 0 then 'Credit Sales' else 'Cash Sales'  END) AS MOP, '' as [Transfer Status] from tblSales where 1=1 "

        ' Unless chkTransfered is checked, sales already logged in the transfer history are
        ' excluded.
        If Me.chkTransfered.Checked = False Then
            str += " and sale_id not in (select salesid from tblSalesTransferHistory) "
        End If

        ' Both bounds are inclusive: from 00:00:00 on the start day through 23:59:59 on the end
        ' day. Each applies only when its picker's checkbox is ticked.
        If Me.DateTimePicker1.Checked = True Then
            str += " and sale_date >= '" & Me.DateTimePicker1.Value.Date & " 00:00:00'"
        End If

        If Me.DateTimePicker2.Checked = True Then
            str += " and sale_date <= '" & Me.DateTimePicker2.Value.Date & " 23:59:59'"
        End If
        ' Val turns the box text into a number, and non-numeric text becomes 0; the value is
        ' quoted and compared to sale_id.
        If Me.TextBox1.Text.Length > 0 Then
            str += " and sale_id >= '" & Val(Me.TextBox1.Text) & "'"
        End If
        If Me.TextBox2.Text.Length > 0 Then
            str += " and sale_id <= '" & Val(Me.TextBox2.Text) & "'"
        End If
        ' Index 0 is the inserted "< All Pos >" row, so only a real POS code adds a filter; its
        ' quotes are doubled.
        If Me.ComboBox1.SelectedIndex > 0 Then
            str += " and pos_code = '" & Me.ComboBox1.Text.ToString.Replace("'", "''") & "'"
        End If
        str += ") Sales where 1=1 "
        ' Each unchecked payment-type box removes that MOP label from the results.
        If Me.chkMix.Checked = False Then
            str += " and not MOP='Cash and CC' "
        End If
        If Me.chkCredit.Checked = False Then
            str += " and not MOP='Credit Sales' "
        End If
        If Me.chkCC.Checked = False Then
            str += " and not MOP='Credit Card' "
        End If
        If Me.chkCash.Checked = False Then
            str += " and not MOP='Cash Sales' "
        End If
        ' Sorts by the first column returned, which is the first column of tblSales.
        str += " order by 1 "

        dtAll = GetDataTable(str)

        Me.grdEmail.DataSource = dtAll
        ' The status column stays hidden until a transfer starts showing it.
        Me.grdEmail.RootTable.Columns("Transfer Status").Visible = False
    End Sub

    ''' <summary>
    ''' Loads the tblSales row for Id and copies its values into a new model. Rows(0) throws if the
    ''' sale is missing; Save passes that exception on, and the transfer loop writes it into the
    ''' status cell. SaleID, POSInvoiceNo, HoldingSaleID and NoOfCopies are set to 0 or empty rather
    ''' than copied from the row.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

        Try
            Dim dtSalesItem As New DataTable
            Dim dtSalesLineitems As DataTable
            Dim drSalesItem As DataRow
            Dim SalesLineItem As Model.SaleAndReturnItems
            Dim dalReports As New DAL.DALReports

            dtSalesItem = dalReports.GetDataTable("select * from tblSales where sale_id=" & Id, Nothing, CommandType.Text)

            Me.mobjModel = New Model.SaleAndReturn
            With Me.mobjModel
                Dim ProDiscAmtPerUnit As Double
                .SaleID = 0
                .POSInvoiceNo = String.Empty
                .Shop.ShopID = Val(dtSalesItem.Rows(0).Item("shop_id").ToString)
                .SaleDateTime = CDate(dtSalesItem.Rows(0).Item("sale_date").ToString())
                .Customer.MemberID = Val(dtSalesItem.Rows(0).Item("member_id").ToString())
                .Customer.MemberName = dtSalesItem.Rows(0).Item("Cust_name").ToString()
                .GrossTotal = Val(dtSalesItem.Rows(0).Item("Gt_Amount").ToString())
                .MarketingDiscount = Val(dtSalesItem.Rows(0).Item("Mark_Discount").ToString())
                .AdjustmentAmount = Val(dtSalesItem.Rows(0).Item("Adjustment_Amount").ToString())
                .VATAmount = Val(dtSalesItem.Rows(0).Item("Vat").ToString())
                .CreditCard.CreditCardID = Val(dtSalesItem.Rows(0).Item("credit_card_id").ToString())
                .NetTotal = Val(dtSalesItem.Rows(0).Item("nt_amount").ToString())
                .UserInfo.UserID = Val(dtSalesItem.Rows(0).Item("user_id").ToString())
                .UserInfo.POSCode = dtSalesItem.Rows(0).Item("pos_code").ToString()
                .HoldingSaleID = 0
                .Employee.ShopEmployeeID = Val(dtSalesItem.Rows(0).Item("employee_id").ToString())
                ' Maps the grid's MOP label back to the enum; any other text, including 'Cash and
                ' CC', becomes CashAndCC.
                If TransType = "Cash Sales" Then
                    .TransactionType = Utility.Utility.EnumSaleTransactionType.Cash
                ElseIf TransType = "Credit Card" Then
                    .TransactionType = Utility.Utility.EnumSaleTransactionType.CreditCard
                ElseIf TransType = "Credit Sales" Then
                    .TransactionType = Utility.Utility.EnumSaleTransactionType.Credit
                Else
                    .TransactionType = Utility.Utility.EnumSaleTransactionType.CashAndCC
                End If
                .BalanceAmount = Val(dtSalesItem.Rows(0).Item("cust_bal").ToString())
                .CreditCardAmount = Val(dtSalesItem.Rows(0).Item("card_amt").ToString())
                .CashAmount = Val(dtSalesItem.Rows(0).Item("cust_cash").ToString())
                .Comments = dtSalesItem.Rows(0).Item("adjustment_comments").ToString()
                .ActivityLog.LogGroup = "Shop Activities"
                .ActivityLog.ScreenTitle = "Sales and Return"
                .ActivityLog.UserID = Val(dtSalesItem.Rows(0).Item("user_id").ToString())
                .ActivityLog.ShopID = Val(dtSalesItem.Rows(0).Item("shop_id").ToString())
                .CustomerShopID = Val(dtSalesItem.Rows(0).Item("membershopid").ToString())
                .NoOfCopies = 0

                ' Line items are filtered by both sale_id and the sale's shop_id.
                dtSalesLineitems = dalReports.GetDataTable("select * from tblSalesLineItems where sale_id=" & Id & " and shop_id=" & .ActivityLog.ShopID, Nothing, CommandType.Text)

                For Each drSalesItem In dtSalesLineitems.Rows()
                    ' The constructor receives 0, the product item id, quantity, unit price and
                    ' tagged price in that order; Val makes any missing or non-numeric value 0.
                    SalesLineItem = New Model.SaleAndReturnItems(0, CInt(Val(drSalesItem.Item("product_item_id").ToString)), Val(drSalesItem.Item("Qty").ToString), Val(drSalesItem.Item("Unit_Price").ToString), Val(drSalesItem.Item("Taged_Price").ToString()))

                    ProDiscAmtPerUnit = 0
                    With SalesLineItem
                        ProDiscAmtPerUnit = 0
                        .ProductUnitDiscount = Val(drSalesItem.Item("product_discount_amount").ToString())
                        .VATValue = Val(drSalesItem.Item("pro_vat").ToString())
                        .AvgCost = Val(drSalesItem.Item("avg_cost").ToString())
                        .ProductDiscountID = Val(drSalesItem.Item("discount_id").ToString())
                        .CustomerDiscountPerUnit = Val(drSalesItem.Item("mem_discount_amount").ToString())
                        .MarketingDiscountOnProduct = Val(drSalesItem.Item("product_mkt_discount").ToString())
                        .AdjustmentOnProduct = Val(drSalesItem.Item("product_adj_discount").ToString())
                        .ProductBatchNo = drSalesItem.Item("product_batch_no").ToString()
                        .Con_Factor = Val(drSalesItem.Item("pro_weight").ToString())
                    End With
                    ' Lines with zero quantity are not added to the model.
                    If SalesLineItem.Qty <> 0 Then
                        .ListOfSaleItems.Add(SalesLineItem)
                    End If
                Next
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Builds the model from the source sale through FillModel, then passes it to the DAL's Add as
    ''' a new action with the destination string Con. The result is True on success; any failure is
    ''' thrown to the transfer loop.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            Dim Key As String = ""
            Me.FillModel()
            Dim objSalAndRet As New DAL.SaleAndReturnDAL
            objSalAndRet.Add(Me.mobjModel, Utility.Utility.EnumActions.NewAction, Key, Me.Con)

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function
    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Sets the source to the application's own database. Using a local destination as well is then
    ''' blocked by disabling btnUseLocal, since IsValidate would reject it anyway.
    ''' </summary>
    Private Sub btnUseLocalSrc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUseLocalSrc.Click
        Me.ConSrc = DAL.SQLHelper.CON_STR.ToString()
        grpSourceDB.Visible = False
        GroupBox5.Enabled = True
        btnUseLocal.Enabled = False
    End Sub

    Private Sub btnTestSrc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestSrc.Click
        ' Unlike the destination test, the fields are validated before the string is built; "Src"
        ' also skips the same-database check.
        If Not Me.IsValidate(Utility.Utility.EnumDataMode.[New], "Src") Then Exit Sub
        ConSrc = "Data Source=" + Me.txtServerNameSrc.Text.ToString() + ";Initial Catalog=" + Me.txtDBNameSrc.Text.ToString() + ";User ID=" + Me.txtUserSrc.Text.ToString() + ";Password=" + Me.txtPasswordSrc.Text.ToString() + ""
        Dim cn As New SqlConnection(ConSrc)
        Try
            cn.Open()
            If cn.State = ConnectionState.Open Then
                MsgBox("Test connection succeeded")
                cn.Close()
            End If
            Me.ApplySecurity(Utility.Utility.EnumDataMode.Update, "Src")
            grpSourceDB.Visible = False
            GroupBox5.Enabled = True
            ' With a remote source, the local database may be used as the destination, so
            ' btnUseLocal is enabled.
            btnUseLocal.Enabled = True
        Catch ex As Exception
            MsgBox("An error has occured while connecting database, please check your connection information." & vbLf + vbLf + ex.Message, MsgBoxStyle.Critical)
            Me.btnTransfer.Enabled = False
        End Try
    End Sub

    Private Sub btnUseLocal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUseLocal.Click
        ' Con is set first so that IsValidate can compare it with ConSrc; "DestLocal" limits
        ' validation to that comparison.
        Con = DAL.SQLHelper.CON_STR.ToString()
        If Not Me.IsValidate(Utility.Utility.EnumDataMode.[New], "DestLocal") Then Exit Sub
        Me.ApplySecurity(Utility.Utility.EnumDataMode.Update)
    End Sub

    ''' <summary>
    ''' Reopens source selection and clears the grid, so rows found under the previous source cannot
    ''' be transferred against a new one.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        GroupBox5.Enabled = False
        grpSourceDB.Visible = True
        btnTransfer.Enabled = False
        btnUseLocal.Enabled = False
        Me.txtServerNameSrc.Focus()
        grdEmail.DataSource = Nothing
    End Sub

    #Region "Validations"

    ''' <summary>
    ''' With "Src", only the source boxes are checked and the method returns True early. Otherwise
    ''' the destination boxes are checked unless the condition is "DestLocal", and the method then
    ''' compares source and destination.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        If Condition = "Src" Then
            If Me.txtServerNameSrc.Text.Trim.Length <= 0 Then
                ShowValidationMessage("Please enter server name.")
                Me.txtServerNameSrc.Focus()
                Return False
            End If
            If Me.txtUserSrc.Text.Trim.Length <= 0 Then
                ShowValidationMessage("Please enter user name.")
                Me.txtUserSrc.Focus()
                Return False
            End If
            If Me.txtPasswordSrc.Text.Trim.Length <= 0 Then
                ShowValidationMessage("Please enter password.")
                Me.txtPasswordSrc.Focus()
                Return False
            End If
            If Me.txtDBNameSrc.Text.Trim.Length <= 0 Then
                ShowValidationMessage("Please enter database name.")
                Me.txtDBNameSrc.Focus()
                Return False
            End If
            Return True
        Else
            If Condition <> "DestLocal" Then
                If Me.txtServerName.Text.Trim.Length <= 0 Then
                    ShowValidationMessage("Please enter server name.")
                    Me.txtServerName.Focus()
                    Return False
                End If
                If Me.txtUser.Text.Trim.Length <= 0 Then
                    ShowValidationMessage("Please enter user name.")
                    Me.txtUser.Focus()
                    Return False
                End If
                If Me.txtPassword.Text.Trim.Length <= 0 Then
                    ShowValidationMessage("Please enter password.")
                    Me.txtPassword.Focus()
                    Return False
                End If
                If Me.txtDbName.Text.Trim.Length <= 0 Then
                    ShowValidationMessage("Please enter database name.")
                    Me.txtDbName.Focus()
                    Return False
                End If
            End If
        End If

        ' Server and database names are compared without regard to case. Source SRV/Shop against
        ' destination srv/SHOP is rejected, while the same server with a different database
        ' passes.
        Dim ConSource As New SqlConnection(ConSrc)
        Dim ConDest As New SqlConnection(Con)
        If ConSource.DataSource.ToString().ToUpper = ConDest.DataSource.ToString().ToUpper Then
            If ConSource.Database.ToString().ToUpper = ConDest.Database.ToString().ToUpper Then
                ShowErrorMessage("Please select different database, you can't transfer invoices to same database.")
                Me.txtDbName.Focus()
                Return False
            End If
        End If
        Return True

    End Function

#End Region


    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

 
End Class
