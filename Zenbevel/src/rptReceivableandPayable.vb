' Builds a receivables-versus-payables report for the shop picked in the combo. On load the form
' reads its security controls, fills the shop combo according to the user's group and disables the
' editing buttons. Clicking Generate first runs insertdata, which empties or creates the scratch
' table tbReceivableandPayable. insertdata then fills it with one Customer row per member
' (GetLastClosing) and one Vendor row per supplier (getVendorLastClosing), and sums each type into
' strReceivable and strPayable. FunAddReportPramaters reads those two fields into a parameter
' Hashtable stored under ReportCriteria before the viewer opens, so it has to run after insertdata
' or it reports the previous run's totals.
Imports System.Data.SqlClient
Imports DAL.SQLHelper
Imports Utility.Utility

Public Class rptReceivableandPayable
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface
    ''' <summary>
    ''' Filled in the Load handler from GetFormSecurityControls(Me.Name). FunAddReportPramaters only
    ''' checks whether the keys "btnPrint" and "btnExport" exist; the NameValueCollection indexer
    ''' returns Nothing for a missing key, which means the right is not granted.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection
    Private strQry As String = String.Empty
    Private strShopIDs As String = String.Empty
    ''' <summary>
    ''' Total of Show_Balance over the Customer rows, set by insertdata and read by
    ''' FunAddReportPramaters; it keeps its value between runs until insertdata overwrites it.
    ''' </summary>
    Private strReceivable As Double
    ''' <summary>
    ''' Total of Show_Balance over the Vendor rows, set and read the same way as strReceivable.
    ''' </summary>
    Private strPayable As Double

    ''' <summary>
    ''' Transaction-type text compared with transaction_type and payment_mode columns.
    ''' GetLastClosing puts pbCustReceipt and pbCustPayment into its SQL, while getVendorLastClosing
    ''' writes the same words as the remaining constants as literals.
    ''' </summary>
    Public Const pbCustReceipt As String = "CustReceipt"
    Public Const pbCustPayment As String = "CustPayment"
    Public Const pbReturn As String = "Return"
    Public Const pbReceipts As String = "Receipts"
    Public Const pbPurchase As String = "Purchase"
    Public Const pbCredit As String = "Credit"
    Public Const pbPayment As String = "Payment"

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub

    ''' <summary>
    ''' Ignores Mode and Condition: every editing button is disabled, and navigation is switched to
    ''' the NEW state, which disables all four navigation buttons. The Ctrl+N handler checks
    ''' btnNew.Enabled, which this sets to False.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.NEW, "")

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' A report form has nothing to delete; the empty Try returns False, the default for a Boolean
    ''' function.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Administrators and super administrators get every shop; managers get only their own shop.
    ''' For any other group no data source is bound, so the later SelectedIndex assignment on an
    ''' empty combo raises an exception, which the Catch shows through ShowErrorMessage.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            ''Fill Shop Combo
            Dim objDtTable As DataTable
            If gObjUserInfo.GroupInfo.GroupType = enmGroupType.Administrator Or gObjUserInfo.GroupInfo.GroupType = enmGroupType.SuperAdministrator Then
                ' Copy binds the combo to a separate table, so selecting or sorting in the combo
                ' leaves the cached shop list in the shared hash table untouched.
                objDtTable = CType(Utility.Utility.gObjMyAppHashTable(EnumHashTableKeyConstants.ShopList.ToString), DataTable).Copy()
                ddlShop.DisplayMember = "Shop"
                ddlShop.ValueMember = "Shop ID"
                ddlShop.DataSource = objDtTable
            ElseIf gObjUserInfo.GroupInfo.GroupType = enmGroupType.Manager Then
                objDtTable = CType(Utility.Utility.gObjMyAppHashTable(EnumHashTableKeyConstants.ShopList.ToString), DataTable).Copy()
                ' Builds a filter such as "[Shop ID] = 5" from the logged-in user's shop, so the
                ' view exposes at most that one shop.
                Dim objDtView As DataView = GetFilterDataFromDataTable(objDtTable, "[Shop ID] = " & gObjUserInfo.ShopInfo.ShopID, "")
                ddlShop.DisplayMember = "Shop"
                ddlShop.ValueMember = "Shop ID"
                ddlShop.DataSource = objDtView
            End If
            ' Only the decrypted text is compared. When it equals "1" and the combo holds exactly
            ' two items, the second item (index 1) is preselected; in every other case the first
            ' item is.
            Dim strType As String = CStr(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f"))
            If strType = "1" Then
                If ddlShop.Items.Count = 2 Then
                    ddlShop.SelectedIndex = 1
                Else
                    ddlShop.SelectedIndex = 0
                End If
            Else
                ddlShop.SelectedIndex = 0
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Nothing is validated; the empty Try returns False, the Boolean default.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Resetting a report form only puts focus back on the Generate button, because there are no
    ''' input fields to clear.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            btnGenerateReport.Focus()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' No data is saved from this form; returns False.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' INIT and NEW both disable First, Previous, Next and Last, and EDIT enables them; any other
    ''' mode, such as View, leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.INIT Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.EDIT Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.NEW Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' No data is updated from this form; returns False.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing, because the criteria for this report travel through the Hashtable built in
    ''' FunAddReportPramaters instead.
    ''' </summary>
    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function

    ''' <summary>
    ''' Collects the report file path, company details, the two totals, the net amount with its side
    ''' label, header and address switches, and print and export rights into one Hashtable for the
    ''' viewer.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Try
            Dim ObjHashT As New Hashtable
            ' Path is relative, starting with a backslash, so it is joined to a report folder
            ' elsewhere.
            ObjHashT.Add("ReportPath", "\Account Reports\rptreceivablepayable.rpt")

            ObjHashT.Add("CName", GetSystemConfigurationValue("Invoice_Company_Name"))
            ObjHashT.Add("Cadd", GetSystemConfigurationValue("Company_Address"))

            ' The same company name and address are added under a second pair of keys, so the
            ' report can read either naming.
            ObjHashT.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
            ObjHashT.Add("StrCompanyAddress", GetSystemConfigurationValue("Company_Address"))

            Dim strTotal As Double

            ' strTotal is set when either side is non-zero. If both are zero, the net passed
            ' to the report is 0.
            If strReceivable <> 0 Or strPayable <> 0 Then
                ' Example: receivable 5000 and payable 3000 give strTotal = 3000 - 5000 = -2000;
                ' strvalue becomes "Receivable" and the report gets 2000.
                strTotal = strPayable - strReceivable
            End If
            Dim strvalue As String
            ' A tie, including both totals at 0, is labelled "Payable".
            If strReceivable > strPayable Then
                strvalue = "Receivable"
            Else
                strvalue = "Payable"
            End If

            ObjHashT.Add("strReceivable", CDbl(strReceivable))
            ObjHashT.Add("strPayable", CDbl(strPayable))
            ObjHashT.Add("strvalue", strvalue)
            ' The sign is dropped because strvalue already says which side is larger.
            ObjHashT.Add("strTotal", Math.Abs(strTotal))
            ' Convert.ToBoolean accepts only "True" or "False" in any letter case; any other
            ' configured text raises a FormatException that reaches the Generate handler's error
            ' message.
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Header").ToString) Then
                ObjHashT.Add("ShowHeader", True)
            Else
                ObjHashT.Add("ShowHeader", False)
            End If
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Address").ToString) Then
                ObjHashT.Add("ShowAddress", True)
            Else
                ObjHashT.Add("ShowAddress", False)
            End If

            If mobjControlList("btnPrint") Is Nothing Then
                ObjHashT.Add("PrintRights", "False")
            Else
                ObjHashT.Add("PrintRights", "True")
            End If

            If mobjControlList("btnExport") Is Nothing Then
                ObjHashT.Add("ExportRights", "False")
            Else
                ObjHashT.Add("ExportRights", "True")
            End If

            ' Hashtable.Add raises ArgumentException if ReportCriteria is already present, so this
            ' relies on that key being absent each time a report is generated.
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.ReportCriteria, ObjHashT)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: the scratch table and totals must be rebuilt before the parameters are
    ''' read from strReceivable and strPayable, and both must finish before the viewer is shown.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            insertdata()
            FunAddReportPramaters()
            Dim objRptviwer As New rptViewer
            objRptviwer.Text = Me.Text
            objRptviwer.Show()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub rptShopSalePosition_InputLanguageChanging(ByVal sender As Object, ByVal e As System.Windows.Forms.InputLanguageChangingEventArgs) Handles Me.InputLanguageChanging
        ' Cancels every input-language switch while this form is active, so the keyboard layout
        ' stays fixed.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Rebuilds tbReceivableandPayable from scratch and then reads back the two totals into the
    ''' form fields.
    ''' </summary>
    Private Sub insertdata()
        Try
            Dim dt As DataTable
            Dim ObjDAl As New DALReports
            Dim strQry As String
            ' The sysobjects lookup returns one row only when a user table of that name exists in
            ' dbo.
            strQry = "select * from dbo.sysobjects where id = object_id(N'[dbo].[tbReceivableandPayable]') and OBJECTPROPERTY(id, N'IsUserTable') = 1 "
            dt = ObjDAl.GetDataTable(strQry)
            ' No row means the table is created; otherwise every existing row is deleted, so each
            ' run starts from an empty table.
            If dt.Rows.Count < 1 Then
                strQry = " CREATE TABLE [dbo].[tbReceivableandPayable] ("
                strQry = strQry & "   [Insert_Type] [nvarchar] (50) NULL , "
                strQry = strQry & "   [Total_Sale] [nvarchar] (50)  NULL , "
                strQry = strQry & "   [Total_Receipt] [money] NULL ,"
                strQry = strQry & "   [Total_Payment] [money] NULL ,"
                strQry = strQry & "   [Show_Balance] [money] NULL ,"
                strQry = strQry & "   [Show_id] [nvarchar] (50)  NULL , "
                strQry = strQry & "   [Show_Closing_bal] [money] NULL ,"
                strQry = strQry & "   [Show_Name] [nvarchar] (250)  NULL "
                strQry = strQry & " )  ON [PRIMARY]"
                ObjDAl.ExecuteQuery(strQry, "", Nothing)
            Else
                strQry = " DELETE FROM tbReceivableandPayable "
                ObjDAl.ExecuteQuery(strQry, "", Nothing)
            End If

            ' Customer rows are inserted before Vendor rows; the sums below only filter on
            ' Insert_Type, so this order does not change the results.
            GetLastClosing()
            getVendorLastClosing()
            ' SUM with ISNULL always returns exactly one row, 0 on an empty table, so the While
            ' loop runs once.
            strQry = "SELECT     ISNULL(SUM(Show_Balance),0) AS Receivable "
            strQry = strQry & "  From tbReceivableandPayable "
            strQry = strQry & "  WHERE     (Insert_Type = 'Customer')"
            Using dr As SqlDataReader = ExecuteReader(CON_STR, CommandType.Text, strQry, Nothing)
                If dr.HasRows Then
                    While dr.Read
                        ' Convert.ToInt64 rounds the money sum to a whole number before it lands
                        ' in the Double; 1234.50 becomes 1234 and 1235.50 becomes 1236, because
                        ' ties go to the even value.
                        strReceivable = Convert.ToInt64(dr.Item("Receivable"))
                    End While
                End If
            End Using

            strQry = "SELECT     ISNULL(SUM(Show_Balance),0) AS Payable "
            strQry = strQry & " From tbReceivableandPayable "
            strQry = strQry & " WHERE     (Insert_Type = 'Vendor')"
            Using dr As SqlDataReader = ExecuteReader(CON_STR, CommandType.Text, strQry, Nothing)
                If dr.HasRows Then
                    While dr.Read
                        strPayable = Convert.ToInt64(dr.Item("Payable"))
                    End While
                End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Writes one Customer row per member, holding the balance since that member's last closing in
    ''' the selected shop.
    ''' </summary>
    Private Sub GetLastClosing()
        Try
            Dim ObjDAl As New DALReports
            Dim strQry As String
            ' Returns each member's rows whose closing_date equals that member's latest
            ' closing_date in any shop. Two closings sharing the latest date return the member
            ' twice, and that member then gets two Customer rows.
            strQry = " SELECT     closing_date, closing_balance, member_id"
            strQry = strQry & " FROM         tblMemberClosing CL"
            strQry = strQry & " WHERE     (closing_date ="
            strQry = strQry & "    (SELECT     MAX(closing_date)"
            strQry = strQry & "    From tblmemberclosing"
            strQry = strQry & "    WHERE      CL.member_id = member_id))"
            strQry = strQry & " ORDER BY member_id"

            Using drr As SqlDataReader = ExecuteReader(CON_STR, CommandType.Text, strQry, Nothing)
                If drr.HasRows Then
                    Dim dtLastClosingDate As Date
                    Dim dblClosingBalance As Double
                    Dim dtCurrentDate As Date

                    While drr.Read
                        strQry = "SELECT  IsNull(closing_date,Getdate()) AS last_closing_date, ISNULL(closing_balance,0) as closing_balance, tblMemberInfo.member_name From tblMemberClosing INNER JOIN"
                        strQry = strQry & "     tblMemberInfo ON tblMemberClosing.member_id = tblMemberInfo.member_id  AND tblMemberInfo.shop_id = tblMemberClosing.shop_id "
                        ' Looks up the member's row with the highest member_closing_id in the
                        ' selected shop. If the member has no closing there, MAX gives NULL, no
                        ' row matches and the member is skipped.
                        strQry = strQry & " WHERE (member_closing_id = (SELECT MAX(member_closing_id) AS last_closing_id From tblMemberClosing WHERE  (shop_id = @shop_id) AND (member_id = @member_id)))"

                        ' A null SelectedValue is sent as DBNull; shop_id = NULL is never true, so
                        ' no rows come back.
                        Using dr As SqlDataReader = ExecuteReader(CON_STR, CommandType.Text, strQry, New SqlParameter() {New SqlParameter("@shop_id", If(ddlShop.SelectedValue, DBNull.Value)), New SqlParameter("@member_id", drr.Item("member_id"))})
                            If dr.HasRows Then
                                dr.Read()
                                dtLastClosingDate = CDate(dr("last_closing_date"))
                                dblClosingBalance = CDbl(dr("closing_balance"))
                                ' Formatting and parsing the server date back drops the time of
                                ' day, leaving the date at midnight.
                                dtCurrentDate = CDate(Format(DAL.CBOCollectionDAL.GetServerDateTime().Date, "dd/MMM/yyyy"))
                                strQry = " SELECT ISNull(SUM(NT_amount),0) AS totalSales, "
                                strQry = strQry & " Isnull((SELECT     SUM(amount) AS total_receipts "
                                strQry = strQry & " From  tblMemberReceipts "
                                ' The window runs from the day after the last closing to today,
                                ' with both ends included. Style 106 renders the date as day,
                                ' short month and year; after spaces become slashes, SQL Server
                                ' converts that text back to a date-only datetime for BETWEEN.
                                ' Example: a closing on day 10 counts transactions from day 11 on.
                                strQry = strQry & " WHERE (transaction_type = '" & pbCustReceipt & "') AND (member_id = @member_id) AND (shop_id = @shop_id)AND (Replace(convert(varchar,transaction_date,106),' ','/') BETWEEN CONVERT(DATETIME, '" & Format(dtLastClosingDate.AddDays(1), "dd/MMM/yyyy") & "', 108) AND  CONVERT(DATETIME, '" & Format(dtCurrentDate, "dd/MMM/yyyy") & "', 108))),0) AS total_receipts,"
                                strQry = strQry & " Isnull((SELECT     SUM(amount) AS total_payments "
                                strQry = strQry & " From tblMemberReceipts "
                                strQry = strQry & " WHERE  (transaction_type = '" & pbCustPayment & "') AND (member_id =  @member_id) AND (shop_id = @shop_id) AND  (Replace(convert(varchar,transaction_date,106),' ','/') BETWEEN CONVERT(DATETIME, '" & Format(dtLastClosingDate.AddDays(1), "dd/MMM/yyyy") & "', 108)  AND CONVERT(DATETIME, '" & Format(dtCurrentDate, "dd/MMM/yyyy") & "', 108))),0) AS total_payments"
                                strQry = strQry & " From tblSales "
                                ' Only credit sales of this member in the selected shop count
                                ' toward totalSales.
                                strQry = strQry & " WHERE     (Replace(CONVERT(varchar, tblSales.sale_date, 106),' ','/') BETWEEN CONVERT(DATETIME, '" & Format(dtLastClosingDate.AddDays(1), "dd/MMM/yyyy") & "', 108) AND  CONVERT(DATETIME, '" & Format(dtCurrentDate, "dd/MMM/yyyy") & "', 108)) AND (member_id = @member_id) AND (isCreditSale = 1) AND (shop_id = @shop_id)"

                                Using drgetValue As SqlDataReader = ExecuteReader(CON_STR, CommandType.Text, strQry, New SqlParameter() {New SqlParameter("@shop_id", If(ddlShop.SelectedValue, DBNull.Value)), New SqlParameter("@member_id", drr.Item("member_id"))})
                                    ' Every column is an aggregate wrapped in ISNULL, so one row
                                    ' with numeric values always comes back and the CDbl calls see
                                    ' no DBNull.
                                    If drgetValue.HasRows Then
                                        drgetValue.Read()
                                        Dim totalSales As Double = CDbl(drgetValue("totalSales"))
                                        Dim totalReceipts As Double = CDbl(drgetValue("total_receipts"))
                                        Dim totalPayments As Double = CDbl(drgetValue("total_payments"))

                                        strQry = "  INSERT INTO tbReceivableandPayable"
                                        strQry = strQry & "    (Insert_Type, Show_Balance, Show_Name)"
                                        ' Balance = closing + credit sales + payments - receipts,
                                        ' rounded to gintAmountRound places; closing 1000, sales
                                        ' 500, payments 200 and receipts 300 give 1400. Single
                                        ' quotes are removed from the member name, so A'B is
                                        ' stored as AB.
                                        strQry = strQry & "    VALUES     ('Customer'," & Math.Round(Val(dblClosingBalance + totalSales + totalPayments - totalReceipts), gintAmountRound) & ",'" & Replace(CStr(dr.Item("member_name")), "'", "") & "')"
                                        ObjDAl.ExecuteQuery(strQry, "", Nothing)
                                    End If
                                End Using
                            End If
                        End Using
                    End While
                End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Writes one Vendor row per supplier, holding the balance since that supplier's last closing;
    ''' unlike the customer side, no shop filter is applied.
    ''' </summary>
    Private Sub getVendorLastClosing()
        Try
            Dim ObjDAl As New DALReports
            Dim supplier_id As Integer
            Dim strQry As String
            ' Same latest-date pattern as the member query, joined to tblDefSuppliers to get
            ' field_name. Duplicate latest dates repeat a supplier in the same way.
            strQry = "     SELECT     CL.closing_date, CL.closing_balance, CL.supplier_id, tblDefSuppliers.field_name"
            strQry = strQry & " FROM         tblSupplierClosingBalance CL INNER JOIN"
            strQry = strQry & "                    tblDefSuppliers ON CL.supplier_id = tblDefSuppliers.supplier_id"
            strQry = strQry & " WHERE     (CL.closing_date ="
            strQry = strQry & "                         (SELECT     MAX(closing_date)"
            strQry = strQry & "                          From tblSupplierClosingBalance"
            strQry = strQry & "                          WHERE      CL.Supplier_id = Supplier_id))"
            strQry = strQry & " ORDER BY CL.supplier_id"

            Using drr As SqlDataReader = ExecuteReader(CON_STR, CommandType.Text, strQry, Nothing)
                If drr.HasRows Then
                    Dim LastClosingDate As Date
                    Dim closingBalance As Double
                    Dim CurrentDate As Date


                    While drr.Read
                        strQry = "SELECT  IsNull(closing_date,getdate()) as last_closing_date,ISNull(closing_balance,0) as closing_balance From tblSupplierClosingBalance"
                        ' The balance and date used come from the supplier's row with the highest
                        ' closing_id, which the outer query's latest closing_date does not
                        ' constrain.
                        strQry = strQry & " WHERE (closing_id = (SELECT     MAX(closing_id) AS last_closing_id From tblSupplierClosingBalance WHERE (supplier_id = @supplier_id)))"
                        supplier_id = drr.Item("Supplier_id")
                        Dim datetimecap As Date
                        Using dr As SqlDataReader = ExecuteReader(CON_STR, CommandType.Text, strQry, New SqlParameter() {New SqlParameter("@supplier_id", drr.Item("Supplier_id"))})
                            If dr.HasRows Then
                                dr.Read()
                                LastClosingDate = dr("last_closing_date")
                                closingBalance = dr("closing_balance")
                                datetimecap = DAL.CBOCollectionDAL.GetServerDateTime()
                                CurrentDate = datetimecap.Date
                                ' Moving one day forward makes the window start after the closing
                                ' day, so transactions on the closing day itself are left out.
                                LastClosingDate = LastClosingDate.AddDays(1)
                                ' payment_amount sums the outer Payment rows, with return_amount
                                ' and receipts_amount as ISNULL subqueries, so all three are never
                                ' NULL.
                                strQry = "SELECT Isnull(SUM(amount),0) AS payment_amount, ISNULL((SELECT SUM(amount) AS return_amount From tblSupplierAccounts"
                                strQry += " WHERE (supplier_id = '" & supplier_id & "') AND (transaction_type = 'Return') AND (REPLACE(CONVERT(VARCHAR(11),tranaction_date, 106),' ', '/')  between CONVERT(DATETIME, '" & Format(LastClosingDate, "dd/MMM/yyyy") & "', 108) and CONVERT(DATETIME, '" & Format(CurrentDate, "dd/MMM/yyyy") & "', 108))),0) AS return_amount,"
                                strQry += " ISNull((SELECT SUM(amount) AS return_amount From tblSupplierAccounts WHERE (supplier_id = '" & supplier_id & "') AND (transaction_type = 'Receipts') AND (REPLACE(CONVERT(VARCHAR(11),tranaction_date, 106),' ', '/')  between CONVERT(DATETIME, '" & Format(LastClosingDate, "dd/MMM/yyyy") & "', 102) and CONVERT(DATETIME, '" & Format(CurrentDate, "dd/MMM/yyyy") & "', 108))),0) AS receipts_amount,"
                                strQry += " (SELECT SUM(purchase_amount) AS purchase_amount"
                                strQry += " FROM  (SELECT isnull(SUM(tblSupplierAccounts.amount), 0) AS purchase_amount"
                                strQry += " FROM  tblSupplierAccounts INNER JOIN"
                                strQry += " tblSupplierInvoice ON tblSupplierAccounts.transaction_id = tblSupplierInvoice.invoice_id AND"
                                strQry += " tblSupplierAccounts.shop_id = tblSupplierInvoice.shop_id"
                                strQry += " WHERE (tblSupplierAccounts.transaction_type = 'Purchase') AND (tblSupplierInvoice.supplier_id = '" & supplier_id & "')  AND (payment_mode = 'Credit') AND"
                                strQry += " (REPLACE(CONVERT(VARCHAR(11),tblSupplierAccounts.tranaction_date, 106),' ', '/')  BETWEEN CONVERT(DATETIME, '" & Format(LastClosingDate, "dd/MMM/yyyy") & "', 108) AND CONVERT(DATETIME,'" & Format(CurrentDate, "dd/MMM/yyyy") & "', 108))"
                                strQry += " Union"
                                ' Credit invoice total with adjustment and percentage tax: invoice
                                ' 1000, adjustment 50 and tax 10 give 1050 + 105 = 1155.
                                strQry += " SELECT  SUM(invoice_amount+ isnull(adjustment_amount , 0) + (invoice_amount + isnull(adjustment_amount , 0)) * (IsNull(sales_tax,0) / 100))"
                                strQry += " From tblSupplierInvoice"
                                ' UNION removes identical rows, so when the account branch and the
                                ' invoice branch produce the same sum, it is counted once. The
                                ' first branch is wrapped in ISNULL, so purchase_amount is at
                                ' least 0.
                                strQry += " WHERE (supplier_id = '" & supplier_id & "') AND (REPLACE(CONVERT(VARCHAR(11),invoice_date, 106),' ', '/')  BETWEEN CONVERT(DATETIME, '" & Format(LastClosingDate, "dd/MMM/yyyy") & "', 108) AND CONVERT(DATETIME,'" & Format(CurrentDate, "dd/MMM/yyyy") & "', 108)) AND (payment_mode = 'Credit')) DERIVEDTBL) AS purchase_amount"
                                strQry += " From tblSupplierAccounts"
                                strQry += " WHERE (supplier_id = '" & supplier_id & "') AND (transaction_type = 'Payment') AND (REPLACE(CONVERT(VARCHAR(11),tranaction_date, 106),' ', '/') between CONVERT(DATETIME, '" & Format(LastClosingDate, "dd/MMM/yyyy") & "', 108) and CONVERT(DATETIME, '" & Format(CurrentDate, "dd/MMM/yyyy") & "', 108))"
                                Using drPurctotal As SqlDataReader = ExecuteReader(CON_STR, CommandType.Text, strQry, Nothing)
                                    If drPurctotal.HasRows Then
                                        drPurctotal.Read()
                                        ' The four columns are never NULL (see the ISNULL wrapping
                                        ' above), so the implicit conversions to Double do not
                                        ' meet DBNull.
                                        Dim purchase_amount As Double = drPurctotal("purchase_amount")
                                        Dim payment_amount As Double = drPurctotal("payment_amount")
                                        Dim ReturnAmount As Double = drPurctotal("return_amount")
                                        Dim receiptsAmount As Double = drPurctotal("receipts_amount")


                                        Dim strInsertQueryReceivable As String = ""
                                        strInsertQueryReceivable = "  INSERT INTO tbReceivableandPayable"
                                        strInsertQueryReceivable = strInsertQueryReceivable & " (Insert_Type, Show_Balance, Show_Name)"
                                        ' Arithmetic binds tighter than &, so the balance is
                                        ' worked out before it is joined into the SQL. It comes to
                                        ' purchase - payment + return - receipts + closing, with
                                        ' no rounding: 2000 - 500 + 100 - 50 + 300 = 1850. The
                                        ' name is read from the outer reader with quotes stripped.
                                        strInsertQueryReceivable = strInsertQueryReceivable & "  VALUES ('Vendor'," & Val(purchase_amount) - payment_amount - (-ReturnAmount) + (-receiptsAmount) + closingBalance & ",'" & Replace(CStr(drr.Item("field_name")), "'", "") & "')"
                                        ObjDAl.ExecuteQuery(strInsertQueryReceivable, "", Nothing)
                                    End If
                                End Using
                            End If
                        End Using

                    End While
                End If

            End Using
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Ctrl+N resets the form and Ctrl+X closes it, but only while the matching button is enabled.
    ''' </summary>
    Private Sub rptShopSalePosition_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control = True And e.KeyCode = Keys.N Then                     'Ctrl+N 
                If btnNew.Enabled = True Then
                    ReSetControls()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.X Then                 'Ctrl+X
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The security list must be loaded before any report is generated, because
    ''' FunAddReportPramaters reads it; the shop combo must be filled before insertdata reads its
    ''' SelectedValue.
    ''' </summary>
    Private Sub rptShopSalePosition_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            mobjControlList = GetFormSecurityControls(Me.Name)
            FillCombos()
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.NEW)
            ReSetControls()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub rptShopSalePosition_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    ''' <summary>
    ''' All six editing and exit buttons share this handler, and each one simply closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnNew.Click, btnUpdate.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Me.Close()
    End Sub

End Class
