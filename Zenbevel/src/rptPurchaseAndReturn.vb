Imports System.Data.SqlClient
Imports Utility.Utility

''' <summary>
''' F-02 GRN Invoice Wise purchase and return report (opened from the welcome screen and the
''' purchasing menu): each goods receipt note of the user's shop between two dates, optionally of
''' one supplier, with its purchase amount, the amount returned against it and the net amount. The
''' rows go to the shared report viewer with the report file Purchase\rptPurchaseInvoice.rpt.
''' </summary>
Public Class rptPurchaseAndReturn
    Implements IGeneral, IReportsInterface

    ''' <summary>
    ''' Filled on Load from the security settings looked up by this form's name.
    ''' FunAddReportPramaters gives print or export rights only when this list has an entry named
    ''' "btnPrint" or "btnExport".
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Set by GetAllRecords and handed to rptViewer under the "DataTable" key. The click handler
    ''' also reads its row count to decide whether to open the viewer at all.
    ''' </summary>
    Private mdtReport As DataTable

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
    End Sub

    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function

    ''' <summary>
    ''' The supplier list, with the placeholder entry at index 0 meaning all suppliers.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        ' A row with Supplier ID 0 goes in at index 0. GetAllRecords reads an @supplier_id of 0 as
        ' all suppliers, and FunAddReportCriteria names a supplier only when the index is above 0.
        ' ReSetControls selects index 0, so the report starts on all suppliers.
        Dim dtSuppliers As DataTable = (New DAL.SupplierDAL).GetAll("")
        Dim drAll As DataRow = dtSuppliers.NewRow
        drAll("Supplier ID") = 0
        drAll("Supplier Name") = gstrComboZeroIndexString
        dtSuppliers.Rows.InsertAt(drAll, 0)
        cboSupplier.DisplayMember = "Supplier Name"
        cboSupplier.ValueMember = "Supplier ID"
        cboSupplier.DataSource = dtSuppliers
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
    End Sub

    ''' <summary>
    ''' Reads the notes of the chosen range and their returns into mdtReport.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        ' Purchase Amount is the invoice amount plus the adjustment, with nulls counted as 0.
        ' Return Amount adds the absolute values of every return-type supplier account entry tied
        ' to a return of the note. The LEFT JOIN keeps notes that have no return, and their return
        ' is 0. For example, an invoice of 1000 with an adjustment of -50 and return entries of
        ' -200 and -100 gives 950, 300 and a net of 650. Invoices numbered 'ClosingInv' are left
        ' out.
        Dim strSQL As String = "SELECT tblSupplierInvoice.invoice_no AS [Invoice No], tblSupplierInvoice.invoice_date AS [Invoice Date], tblSupplierInvoice.batch_no AS [Batch No], " & _
            "tblDefSuppliers.field_name AS [Supplier], tblSupplierInvoice.payment_mode AS [Payment Mode], " & _
            "ISNULL(tblSupplierInvoice.invoice_amount, 0) + ISNULL(tblSupplierInvoice.adjustment_amount, 0) AS [Purchase Amount], " & _
            "ISNULL(Returns.ReturnAmount, 0) AS [Return Amount], " & _
            "ISNULL(tblSupplierInvoice.invoice_amount, 0) + ISNULL(tblSupplierInvoice.adjustment_amount, 0) - ISNULL(Returns.ReturnAmount, 0) AS [Net Amount] " & _
            "FROM tblSupplierInvoice INNER JOIN tblDefSuppliers ON tblSupplierInvoice.supplier_id = tblDefSuppliers.supplier_id " & _
            "LEFT OUTER JOIN (SELECT tblSuppPurchaseReturn.invoice_id, SUM(ABS(tblSupplierAccounts.amount)) AS ReturnAmount " & _
            "FROM tblSuppPurchaseReturn INNER JOIN tblSupplierAccounts ON tblSuppPurchaseReturn.return_id = tblSupplierAccounts.transaction_id " & _
            "AND tblSuppPurchaseReturn.shop_id = tblSupplierAccounts.shop_id AND tblSupplierAccounts.transaction_type = @return_type " & _
            "GROUP BY tblSuppPurchaseReturn.invoice_id) Returns ON Returns.invoice_id = tblSupplierInvoice.invoice_id " & _
            "WHERE tblSupplierInvoice.shop_id = @shop_id AND tblSupplierInvoice.invoice_no <> 'ClosingInv' " & _
            "AND tblSupplierInvoice.invoice_date >= @from_date AND tblSupplierInvoice.invoice_date < @to_date " & _
            "AND (@supplier_id = 0 OR tblSupplierInvoice.supplier_id = @supplier_id) " & _
            "ORDER BY tblSupplierInvoice.invoice_date, tblSupplierInvoice.invoice_no"
        Using objAdapter As New SqlDataAdapter(strSQL, DAL.SQLHelper.CON_STR)
            With objAdapter.SelectCommand.Parameters
                ' Only notes of the logged-in user's shop are read.
                .Add(DAL.SQLHelper.CreateParameter("@shop_id", SqlDbType.Int, gObjUserInfo.ShopInfo.ShopID))
                .Add(DAL.SQLHelper.CreateParameter("@from_date", SqlDbType.DateTime, dtpFromDate.Value.Date))
                ' The end date is midnight after the To date, and the query tests it with <, so
                ' the whole last day counts. A range of the 1st to the 3rd reads from the 1st at
                ' 00:00 up to, but not including, the 4th at 00:00, so a note at 18:30 on the 3rd
                ' is included.
                .Add(DAL.SQLHelper.CreateParameter("@to_date", SqlDbType.DateTime, dtpToDate.Value.Date.AddDays(1)))
                ' Before the list is bound, SelectedValue can be Nothing. Prefixing "" turns it
                ' into text, and Val of an empty string gives 0, which means all suppliers.
                .Add(DAL.SQLHelper.CreateParameter("@supplier_id", SqlDbType.Int, CInt(Val("" & cboSupplier.SelectedValue))))
                ' The enum member's name, as text, is what the subquery compares transaction_type
                ' with.
                .Add(DAL.SQLHelper.CreateParameter("@return_type", SqlDbType.NVarChar, EnumTransactionType.Return.ToString()))
            End With
            ' Each run makes a new table, so a viewer already open keeps the rows it was given.
            mdtReport = New DataTable("PurchaseAndReturn")
            objAdapter.Fill(mdtReport)
        End Using
    End Sub

    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        ' Only the dates are compared, so times on the pickers never fail this check.
        If dtpFromDate.Value.Date > dtpToDate.Value.Date Then
            ShowValidationMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
            dtpFromDate.Focus()
            Return False
        End If
        Return True
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        ' The default range uses the server's date, not the local clock. It covers the last 15
        ' days: a server date of the 20th gives a From date of the 5th.
        dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
        dtpFromDate.Value = dtpToDate.Value.AddDays(-15)
        ' Once FillCombos has run, the placeholder row makes the count at least one. The check
        ' stops an unfilled list from throwing when index 0 is set.
        If cboSupplier.Items.Count > 0 Then cboSupplier.SelectedIndex = 0
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
    End Function

    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria
        ' The supplier is appended only for a real supplier, for example "From 01/03 To 03/03,
        ' Supplier X". The To date is shown as picked, not as the next day that the query uses.
        Return "From " & dtpFromDate.Value.ToString(gstrDisplayDateFormat) & " To " & dtpToDate.Value.ToString(gstrDisplayDateFormat) & _
               IIf(cboSupplier.SelectedIndex > 0, ", Supplier " & cboSupplier.Text, "")
    End Function

    ''' <summary>
    ''' rptViewer treats ReportPath, DataTable, PrintRights and ExportRights as control keys and
    ''' passes every other key to the report as a parameter of that name. Hashtable.Add throws if a
    ''' request is still stored under PrintParameters, and the click handler's Catch then shows the
    ''' error.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Dim objHashTable As New Hashtable
        objHashTable.Add("ReportPath", "\Purchase\rptPurchaseInvoice.rpt")
        objHashTable.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
        objHashTable.Add("StrCompanyAddress", gObjUserInfo.ShopInfo.shopAddress)
        objHashTable.Add("StrCriteria", FunAddReportCriteria())
        objHashTable.Add("blnEnablePointInValue", gintAmountRound)
        objHashTable.Add("DataTable", mdtReport)
        ' The rights are passed as the strings "True" or "False", which the viewer turns back into
        ' Booleans with CBool.
        objHashTable.Add("PrintRights", IIf(mobjControlList("btnPrint") Is Nothing, "False", "True"))
        objHashTable.Add("ExportRights", IIf(mobjControlList("btnExport") Is Nothing, "False", "True"))
        gObjMyAppHashTable.Add(EnumHashTableKeyConstants.PrintParameters, objHashTable)
    End Sub

    Private Sub rptPurchaseAndReturn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The security list is read first, and the combos are filled before ReSetControls,
            ' because ReSetControls selects index 0 of the filled list.
            mobjControlList = GetFormSecurityControls(Me.Name)
            FillCombos()
            ReSetControls()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub rptPurchaseAndReturn_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(True)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ' The steps run in order: validate, query, and stop on an empty result so no viewer
            ' opens. The request is stored just before the viewer is shown, because the viewer
            ' takes it out of the application hashtable when it loads.
            If IsValidate() = False Then Exit Sub
            GetAllRecords()
            If mdtReport.Rows.Count = 0 Then
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Exit Sub
            End If
            FunAddReportPramaters()
            Dim objViewer As New rptViewer
            ' The viewer's caption is copied from this form's title.
            objViewer.Text = Me.Text
            objViewer.Show()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

End Class
