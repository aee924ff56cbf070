' Builds a credit-customer balance report for a single chosen shop. Loading the form reads the
' security controls, sets up the shop list and date pickers, and resets the dates. Clicking
' generate validates the input, then recreates tblCustomerReceiveable in CreateTable and fills it
' with one row per customer in ISDataInserted. It then stores the report parameters in the shared
' gObjMyAppHashTable and opens rptViewer. The steps must run in that order, because rows can only
' go into a table that exists and the parameters must be stored before the viewer is created.
' strShopIDs holds the chosen shop and is pasted into every query, and strQry is shared scratch
' text for each SQL statement.
Imports Utility.Utility
Imports Utility.ModUtlGlobalFunctions

Public Class rptMemberSaleandReceivable
    Implements IGeneral
    Implements IReportsInterface

    ''' <summary>
    ''' Filled on Load from GetFormSecurityControls for this form's name. FunAddReportPramaters only
    ''' checks whether the keys btnPrint and btnExport are present.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Overwritten before every statement in CreateTable and ISDataInserted, so nothing carries
    ''' over between calls.
    ''' </summary>
    Private strQry As String = String.Empty
    ''' <summary>
    ''' Set from the shop list's IDs when the selection changes and empty until then. It is
    ''' concatenated unquoted into the SQL as a numeric shop id, which works because Load limits the
    ''' list to a single selection.
    ''' </summary>
    Private strShopIDs As String = String.Empty
    ''' <summary>
    ''' Used for the strStartDate and strEndDate report parameters, which are sent as day/month/year
    ''' text.
    ''' </summary>
    Public Const pbDateFormat As String = "dd/MM/yyyy"
    ''' <summary>
    ''' This value and pbCustPayment are the transaction_type values that split tblMemberReceipts
    ''' rows into receipts and payments.
    ''' </summary>
    Public Const pbCustReceipt As String = "CustReceipt"
    Public Const pbCustPayment As String = "CustPayment"
    ''' <summary>
    ''' Number of decimal places used when rounding both balances before the zero test and the
    ''' insert.
    ''' </summary>
    Private pbAccountRoundLength As Integer = 2

#Region "IGeneral Interface"
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub

    ''' <summary>
    ''' The report never edits data, so every data-entry button is turned off and the navigation
    ''' buttons get the LOAD state. Mode and Condition are ignored.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.LOAD)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    ''' <summary>
    ''' Turns the shop list into a shop search helper with magnifier and reset-all buttons.
    ''' ConfigureControl is called after the properties are set.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.ShowResetAllButton = True
            lstShopInfo.ConfigureControl()
        Catch ex As Exception
            Throw ex

        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Requires at least one selected shop and a From date no later than the To date, and equal
    ''' dates pass. The first failing check focuses the offending control and returns False. Mode
    ''' and Condition are not used.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                lstShopInfo.ListItem.Focus()
                Return False
            End If
            If Me.dtpFromDate.Value > Me.dtpToDate.Value Then
                ShowErrorMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                Me.dtpFromDate.Focus()
                Return False
            Else
                Return True
            End If

        Catch ex As Exception

            Throw ex
        End Try
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            ' The From date is one month before the server date.
            Me.dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date.AddMonths(-1)
            ' The server date is fetched a second time for the To date, so both bounds follow the
            ' database clock rather than the client's.
            Me.dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date
            Me.dtpFromDate.Focus()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' EMPTY and LOAD turn off all four navigation buttons and NEW_Exp turns them on. Any other
    ''' mode leaves their state unchanged.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try

            If Mode = EnumDataMode.EMPTY Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.NEW_Exp Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.LOAD Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw (ex)
        End Try

    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function
#End Region

#Region "IReportsInterface Implementation"
    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria
    End Function

    ''' <summary>
    ''' Collects the report path, date range, company details, display flags and rights into one
    ''' Hashtable under the ReportCriteria key.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters

        Try
            Dim lObjParam As New Hashtable
            lObjParam.Add("ReportPath", "\Customer Reports\rptCustomerSalesReport.rpt")
            lObjParam.Add("strStartDate", Format(Me.dtpFromDate.Value, pbDateFormat))
            lObjParam.Add("strEndDate", Format(Me.dtpToDate.Value, pbDateFormat))
            lObjParam.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
            lObjParam.Add("StrCompanyAddress", GetSystemConfigurationValue("Company_Address"))
            ' Passes gintAmountRound through unchanged under this parameter name.
            lObjParam.Add("blnEnablePointInValue", gintAmountRound)
            ' Convert.ToBoolean on the configuration text throws FormatException unless the value
            ' reads as True or False. The rethrown error ends up in the generate handler's message
            ' box.
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Header").ToString()) Then
                lObjParam.Add("ShowHeader", True)
            Else
                lObjParam.Add("ShowHeader", False)
            End If
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Address").ToString()) Then
                lObjParam.Add("ShowAddress", True)
            Else
                lObjParam.Add("ShowAddress", False)
            End If
            ' The rights are passed as the strings "True" or "False", depending only on whether
            ' the security list contains the button's key.
            If mobjControlList("btnPrint") Is Nothing Then
                lObjParam.Add("PrintRights", "False")
            Else
                lObjParam.Add("PrintRights", "True")
            End If
            If mobjControlList("btnExport") Is Nothing Then
                lObjParam.Add("ExportRights", "False")
            Else
                lObjParam.Add("ExportRights", "True")
            End If

            ' Hashtable.Add throws ArgumentException when the ReportCriteria key is already
            ' present in the shared table.
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.ReportCriteria, lObjParam)

        Catch ex As Exception

            Throw ex
        End Try
    End Sub
#End Region

#Region "User Defined Methods"


    ''' <summary>
    ''' Queries sysobjects for a user table with this name. If none exists it creates one, otherwise
    ''' it drops and recreates it, so each run starts from an empty nine-column table.
    ''' </summary>
    Private Sub CreateTable()
        Try

            Dim dtTbl As DataTable
            Dim lObjDALReports As New DALReports
            strQry = "select * from dbo.sysobjects where id = object_id(N'[dbo].[tblCustomerReceiveable]') and OBJECTPROPERTY(id, N'IsUserTable') = 1 "
            dtTbl = lObjDALReports.GetDataTable(strQry)
            If dtTbl.Rows.Count() < 1 Then
                strQry = " CREATE TABLE [dbo].[tblCustomerReceiveable] ("
                strQry = strQry & "   [Insert_Type] [nvarchar] (50) NULL , "
                strQry = strQry & "   [Total_Sale] [Money] NULL , "
                strQry = strQry & "   [Total_Receipt] [money] NULL ,"
                strQry = strQry & "   [Total_Payment] [money] NULL ,"
                strQry = strQry & "   [Current_Balance] [money] NULL ,"
                strQry = strQry & "   [Customer_id] [Int] NULL , "
                strQry = strQry & "   [Date_Balance] [money] NULL ,"
                strQry = strQry & "   [Customer_Name] [nvarchar] (50) NULL ,"
                strQry = strQry & "   [shop_id] [int] NULL "
                strQry = strQry & " )  ON [PRIMARY]"
                lObjDALReports.ExecuteQuery(strQry)
            Else
                strQry = "drop TABLE [dbo].[tblCustomerReceiveable]"
                lObjDALReports.ExecuteQuery(strQry)

                strQry = " CREATE TABLE [dbo].[tblCustomerReceiveable] ("
                strQry = strQry & "   [Insert_Type] [nvarchar] (50) NULL , "
                strQry = strQry & "   [Total_Sale] [Money] NULL , "
                strQry = strQry & "   [Total_Receipt] [money] NULL ,"
                strQry = strQry & "   [Total_Payment] [money] NULL ,"
                strQry = strQry & "   [Current_Balance] [money] NULL ,"
                strQry = strQry & "   [Customer_id] [Int] NULL , "
                strQry = strQry & "   [Date_Balance] [money] NULL ,"
                strQry = strQry & "   [Customer_Name] [nvarchar] (50) NULL ,"
                strQry = strQry & "   [shop_id] [int] NULL "
                strQry = strQry & " )  ON [PRIMARY]"
                lObjDALReports.ExecuteQuery(strQry)

                strQry = " DELETE FROM tblCustomerReceiveable "
                lObjDALReports.ExecuteQuery(strQry)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Fills tblCustomerReceiveable with one row per credit customer of the selected shop whose
    ''' balances and sales are not all zero. Returns False only when the shop has no credit
    ''' customers.
    ''' </summary>
    Private Function ISDataInserted() As Boolean
        Dim dblOpeningBalance As Double = 0
        Dim lObjDALReports As New DALReports
        Dim lblnRecordFound As Boolean
        Dim lobjStartDatePrs As Date
        Dim lObjEndDateParam As Date
        Try
            ' Lists the members of the chosen shop that allow credit. Each one is processed in
            ' turn inside the While loop.
            strQry = "Select member_id,Member_name from tblmemberinfo where shop_id=" & strShopIDs & " and allow_credit=1"
            Using lSQLReader As SqlClient.SqlDataReader = DAL.SQLHelper.ExecuteReader(DAL.SQLHelper.CON_STR, CommandType.Text, strQry)
                With lSQLReader
                    If .HasRows Then
                        While .Read
                            ' Used only as the ISNULL fallback text for closing_date in the next
                            ' query. It is replaced straight after that query runs.
                            lobjStartDatePrs = CDate(Format(Me.dtpFromDate.Value, "yyyy-MMM-dd"))
                            strQry = "SELECT ISNull(closing_date,'" & lobjStartDatePrs & "') AS last_closing_date, IsNull(closing_balance, 0) as closing_balance, tblMemberInfo.member_name From tblMemberClosing INNER JOIN "
                            strQry = strQry & " tblMemberInfo ON tblMemberClosing.member_id = tblMemberInfo.member_id "
                            ' Picks this member's latest tblMemberClosing row in the shop whose
                            ' closing_date is before the To value. That value is formatted with a
                            ' 12-hour clock and AM/PM.
                            strQry = strQry & " WHERE ( member_closing_id = ( SELECT max(member_closing_id) AS last_closing_id From tblMemberClosing WHERE (member_id = '" & .Item("member_id") & "') and (shop_id = " & strShopIDs & ") and closing_date < '" & Format(Me.dtpToDate.Value, "yyyy-MM-dd hh:mm:ss tt") & "'))"
                            Using lReader As SqlClient.SqlDataReader = DAL.SQLHelper.ExecuteReader(DAL.SQLHelper.CON_STR, CommandType.Text, strQry)
                                If lReader.HasRows Then
                                    lReader.Read()
                                    ' A closing was found, so its date starts the activity window
                                    ' and its closing_balance becomes the opening balance.
                                    lobjStartDatePrs = CDate(lReader.Item("last_closing_date"))
                                    dblOpeningBalance = CDbl(lReader.Item("closing_balance"))
                                Else
                                    ' With no earlier closing, the window starts from the
                                    ' BUSINESS_START_DATE setting and the opening balance is zero.
                                    lobjStartDatePrs = CDate(GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59 PM")
                                    dblOpeningBalance = 0
                                End If
                            End Using
                            ' Moves the start to 00:00:01 on that day. The windows below use
                            ' AddDays(1), so activity counts from the day after the closing. For
                            ' example, a closing late on day D gives a lower bound of 00:00:01 on
                            ' day D+1.
                            lobjStartDatePrs = New Date(lobjStartDatePrs.Date.Year(), lobjStartDatePrs.Date.Month(), lobjStartDatePrs.Date.Day(), 0, 0, 1)
                            ' The server date is formatted as text and converted back to a Date,
                            ' giving midnight of the current server day. Queries extend it to
                            ' 23:59:59.
                            lObjEndDateParam = Format(DAL.CBOCollectionDAL.GetServerDateTime.Date, "yyyy-MM-dd")
                            ' First query. totalSales sums this member's credit sales between the
                            ' From and To pickers. total_receipts and total_payments sum receipts
                            ' and payments from the day after closing to the end of today.
                            ' NetSales sums all of the member's sales, with no credit filter, over
                            ' that same window. SUM without GROUP BY always returns one row.
                            strQry = " SELECT ISNULL(SUM(NT_amount),0) AS totalSales, "
                            strQry = strQry & " (SELECT ISNULL(SUM(amount),0) AS total_receipts "
                            strQry = strQry & " From tblMemberReceipts "
                            strQry = strQry & " WHERE (transaction_type = '" & pbCustReceipt & "') AND (member_id = " & .Item("member_id") & ")  and ( shop_id = " & strShopIDs & ") AND transaction_date BETWEEN '" & lobjStartDatePrs.AddDays(1).ToString("yyyy-MM-dd HH:mm:ss") & "' AND  '" & lObjEndDateParam.ToString("yyyy-MM-dd 23:59:59") & "') AS total_receipts, "
                            strQry = strQry & " (SELECT ISNULL(SUM(amount),0) AS total_payments "
                            strQry = strQry & " From tblMemberReceipts "
                            strQry = strQry & " WHERE (transaction_type = '" & pbCustPayment & "') AND (member_id = " & .Item("member_id") & ")  and ( shop_id = " & strShopIDs & ") AND transaction_date BETWEEN '" & lobjStartDatePrs.AddDays(1).ToString("yyyy-MM-dd HH:mm:ss") & "' AND  '" & lObjEndDateParam.ToString("yyyy-MM-dd 23:59:59") & "' ) AS total_payments, "
                            strQry = strQry & " (SELECT ISNULL(SUM(NT_amount), 0) FROM tblSales "
                            strQry = strQry & " WHERE tblSales.sale_date BETWEEN '" & lobjStartDatePrs.AddDays(1).ToString("yyyy-MM-dd HH:mm:ss") & "' AND '" & lObjEndDateParam.ToString("yyyy-MM-dd 23:59:59") & "' AND (member_id = '" & .Item("member_id") & "') and (MembershopId= " & strShopIDs & ")) As NetSales "
                            strQry = strQry & " From tblSales "
                            strQry = strQry & " WHERE tblSales.sale_date BETWEEN '" & Format(dtpFromDate.Value, "yyyy-MM-dd 00:00:01") & "' AND '" & Format(dtpToDate.Value, "yyyy-MM-dd 23:59:59") & "'"
                            strQry = strQry & " AND (member_id = '" & .Item("member_id") & "')  and (MembershopId= " & strShopIDs & ") AND (isCreditSale = 1)"
                            Using lSQLReader1 As SqlClient.SqlDataReader = DAL.SQLHelper.ExecuteReader(DAL.SQLHelper.CON_STR, CommandType.Text, strQry)
                                If lSQLReader1.HasRows Then
                                    lSQLReader1.Read()
                                    Dim dblNetSales As Double = CDbl(lSQLReader1.Item("totalSales"))
                                    Dim dblNetReceipt As Double = CDbl(lSQLReader1.Item("total_receipts"))
                                    Dim dblNetPayment As Double = CDbl(lSQLReader1.Item("total_payments"))
                                    Dim dblNetSalesReturn As Double = CDbl(lSQLReader1.Item("NetSales"))
                                    ' Second query. This is the same split, but the window runs
                                    ' from the day after closing to the end of the To date. The
                                    ' outer sum counts only credit sales with shop_id equal to the
                                    ' chosen shop.
                                    strQry = " SELECT ISNull ( SUM(NT_amount),0) AS totalSales, "
                                    strQry = strQry & " (SELECT ISNull(SUM(amount),0) AS total_receipts "
                                    strQry = strQry & " From tblMemberReceipts "
                                    strQry = strQry & " WHERE (transaction_type = '" & pbCustReceipt & "') AND (member_id = " & .Item("member_id") & ") and (shop_id = " & strShopIDs & ") AND (transaction_date BETWEEN '" & lobjStartDatePrs.AddDays(1).ToString("yyyy-MM-dd HH:mm:ss") & "' AND '" & Format(dtpToDate.Value, "yyyy-MM-dd") & " 23:59:59" & "')) AS total_receipts, "
                                    strQry = strQry & " (SELECT ISNULL(SUM(amount),0) AS total_payments "
                                    strQry = strQry & " From tblMemberReceipts "
                                    strQry = strQry & " WHERE (transaction_type = '" & pbCustPayment & "') AND (member_id = " & .Item("member_id") & ") and (shop_id = " & strShopIDs & ") AND (transaction_date BETWEEN '" & lobjStartDatePrs.AddDays(1).ToString("yyyy-MM-dd HH:mm:ss") & "' AND '" & Format(dtpToDate.Value, "yyyy-MM-dd") & " 23:59:59" & "')) AS total_payments "
                                    strQry = strQry & " From tblSales "
                                    strQry = strQry & " WHERE tblSales.sale_date BETWEEN '" & lobjStartDatePrs.AddDays(1).ToString("yyyy-MM-dd HH:mm:ss") & "' AND  '" & Format(dtpToDate.Value, "yyyy-MM-dd 23:59:59") & "' AND (member_id = '" & .Item("member_id") & "') and (shop_id = " & strShopIDs & ") AND (isCreditSale = 1) "
                                    Using lSQLReader2 As SqlClient.SqlDataReader = DAL.SQLHelper.ExecuteReader(DAL.SQLHelper.CON_STR, CommandType.Text, strQry)
                                        If lSQLReader2.HasRows Then
                                            lSQLReader2.Read()
                                            ' Names are kept as they stand. dblReceipt holds the
                                            ' credit-sales total, dblPayment holds the receipts
                                            ' and dblSales holds the payments, all up to the To
                                            ' date.
                                            Dim dblReceipt As Double = CDbl(lSQLReader2.Item("totalSales"))
                                            Dim dblPayment As Double = CDbl(lSQLReader2.Item("total_receipts"))
                                            Dim dblSales As Double = CDbl(lSQLReader2.Item("total_payments"))
                                            ' A row is written only when one of the figures
                                            ' written below (either rounded balance or the
                                            ' sales) is not zero.
                                            Dim dblCurrentBalance As Double = Math.Round(Val(dblOpeningBalance + dblNetSalesReturn + dblNetPayment - dblNetReceipt), pbAccountRoundLength)
                                            ' Date balance runs up to the To date: opening +
                                            ' credit sales + payments − receipts. For example, 100
                                            ' + 40 + 0 − 20 gives 120.
                                            Dim dblDateBalance As Double = Math.Round(Val(dblOpeningBalance + dblReceipt + dblSales - dblPayment), pbAccountRoundLength)
                                            If dblCurrentBalance <> 0 OrElse dblDateBalance <> 0 OrElse dblNetSales <> 0 Then
                                                strQry = "  INSERT INTO tblCustomerReceiveable "
                                                strQry = strQry & " (Insert_Type, Current_Balance, Date_Balance, total_sale,Customer_id,shop_id)"
                                                ' Invariant culture keeps a dot as the decimal
                                                ' separator in the SQL text under any locale.
                                                ' Customer_Name, Total_Receipt and Total_Payment are
                                                ' left NULL.
                                                strQry = strQry & " VALUES ('Customer'," & dblCurrentBalance.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & dblDateBalance.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & dblNetSales.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",'" & .Item("member_id") & "'," & strShopIDs & ")"
                                                lObjDALReports.ExecuteQuery(strQry)
                                            End If
                                        End If
                                    End Using
                                End If
                            End Using
                        End While
                        ' Set once the member loop ends, whether or not any row was inserted.
                        lblnRecordFound = True
                    End If
                End With
            End Using
        Catch ex As Exception
            Throw ex
        End Try
        Return lblnRecordFound
    End Function

#End Region

#Region "Form Events"
    ''' <summary>
    ''' Order matters. Validation stops early, the table is rebuilt before rows are inserted, and
    ''' the parameters are stored before the viewer is created. Any exception from these steps is
    ''' shown as a message.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            If IsValidate(EnumDataMode.LOAD) = False Then Exit Sub
            CreateTable()
            If Not ISDataInserted() Then
                ShowErrorMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
            Else
                FunAddReportPramaters()
                Dim lobjChildForm As New rptViewer
                lobjChildForm.Text = Me.Text
                lobjChildForm.Show()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Ctrl+N resets the dates only while btnNew is enabled, and ApplySecurity disables it on load.
    ''' Ctrl+X closes the form while btnExit is enabled.
    ''' </summary>
    Private Sub rptShopSalePosition_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled Then ReSetControls()
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The security controls are read first so that FunAddReportPramaters can later test for the
    ''' print and export keys. Single selection keeps strShopIDs to one id, which the equality
    ''' filters in the queries rely on.
    ''' </summary>
    Private Sub rptShopSalePosition_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            lstShopInfo.ListItem.SelectionMode = SelectionMode.One
            FillCombos()
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.LOAD)
            ReSetControls()
            UiCtrlReportTemplate1.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub rptShopSalePosition_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Every button wired here, including New, Save and Delete, only closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnSave.Click, btnUpdate.Click, btnExit.Click, btnDelete.Click, btnCancel.Click
        Me.Close()
    End Sub
    Private Sub lstShopInfo_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstShopInfo.SelectedIndexChaned
        Try
            ' Stores the list control's IDs for the selected shop. These are the text that
            ' ISDataInserted concatenates into its queries.
            strShopIDs = e.IDs()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region

    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            ' Choosing the first template sets both From and To to today's server date. Other
            ' templates leave the dates untouched.
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date
                dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
