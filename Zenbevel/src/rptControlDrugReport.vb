' Produces a controlled-drug movement report for one product across a date range and the selected
' shops. On load the form sets both dates to the server's current date, disables every edit and
' navigation button, and selects the user's own shop. Picking a product through the help dialog
' fills the shared product fields. Generate Report then validates the inputs, and ShowResult
' rebuilds the tblRptControlDrugs work table from sales, sale returns, purchases and purchase
' returns. FunAddReportPramaters then stores the opening balance and labels in the global
' hashtable under key 67 before a report viewer is opened.
Imports System.Data.SqlClient
Imports DAL.SQLHelper
Imports System.Collections.Specialized
Imports Utility.Utility
Public Class rptControlDrugReport
    Implements IGeneral, IReportsInterface

    Private mobjControlList As NameValueCollection
    ''' <summary>
    ''' Shared, so the value picked through frmHelp outlives this form instance. It stays 0, and the
    ''' product strings stay empty, until something assigns them. product_item_id is what both
    ''' queries filter on, while product_code only fills txtProduct.
    ''' </summary>
    Public Shared product_item_id As Decimal = 0
    Public Shared product_code As String = ""
    Public Shared product_name As String = ""

    Sub ShowResult()
        Try
            Dim rptControlDrugForm As rptViewer

            Dim strSQL As String
            strSQL = ""
            ' One batch drops and recreates the work table, then appends four groups of rows
            ' tagged by the fifth column. Sales and sale returns come from tblsales line items
            ' split on is_return_item and summed per invoice, date and comment. Purchases and
            ' purchase returns come from tblProductionInventory batches with batch_type 'Purchase'
            ' or 'Return', summed per invoice or return number and date with an empty comment.
            ' Each group is limited by the product, date range and shop parameters below.
            strSQL = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[tblRptControlDrugs]') and OBJECTPROPERTY(id, N'IsTable') = 1)" _
                    & "begin drop table tblRptControlDrugs end create table tblRptControlDrugs (Date datetime null, [Invoice No] char(10) null, Qty decimal(10,0) null, Comments char(250) null, [Invoice Type] char(15) null) " _
                    & "delete from tblRptControlDrugs insert into tblRptControlDrugs select sale_date, invoice_no, sum(qty) Qty, adjustment_comments, 'Sale' from tblsales " _
                    & "inner Join tblsaleslineitems on tblsales.sale_id=tblsaleslineitems.sale_id and tblsales.shop_id=tblsaleslineitems.shop_id where is_return_item = 0 and product_item_id=@ProductItemID and sale_date between @FromDate and @ToDate and tblsales.shop_id=@ShopID group by invoice_no, sale_date, adjustment_comments " _
                    & "insert into tblRptControlDrugs select sale_date, invoice_no, sum(qty) Qty, adjustment_comments, 'Sale Return' from tblsales " _
                    & "inner Join tblsaleslineitems on tblsales.sale_id=tblsaleslineitems.sale_id and tblsales.shop_id=tblsaleslineitems.shop_id where is_return_item = 1 and product_item_id=@ProductItemID and sale_date between @FromDate and @ToDate and tblsales.shop_id=@ShopID group by invoice_no, sale_date, adjustment_comments " _
                    & "insert into tblRptControlDrugs select transaction_date, invoice_no, sum(purchase_qty) Qty, '' Comments, 'Purchase' from tblsupplierinvoice " _
                    & "inner join tblProductionInventory on tblsupplierinvoice.batch_no = tblproductioninventory.batch_no and tblsupplierinvoice.shop_id=tblproductioninventory.shop_id Where tblproductioninventory.batch_type= 'Purchase' " _
                    & "and product_item_id=@ProductItemID and transaction_date between @FromDate and @ToDate and tblproductioninventory.shop_id=@ShopID group by invoice_no,transaction_date " _
                    & "insert into tblRptControlDrugs select return_date, return_no, sum(transfer_quantity) Qty, '' comments, 'Purchase Return' from tblsupppurchasereturn " _
                    & "inner join tblProductionInventory on tblsupppurchasereturn.return_batchno=tblproductioninventory.batch_no and tblsupppurchasereturn.shop_id=tblproductioninventory.shop_id Where batch_type= 'Return' and product_item_id=@ProductItemID and return_date between @FromDate and @ToDate and tblproductioninventory.shop_id=@ShopID group by return_no,return_date "
            Dim sqlParams() As SqlParameter = { _
                New SqlParameter("@ProductItemID", product_item_id), _
                New SqlParameter("@FromDate", dtpFromDate.Value.Date), _
                New SqlParameter("@ToDate", dtpToDate.Value.Date.AddSeconds(86399)), _
                New SqlParameter("@ShopID", lstShopInfo.SelectedIDs)}
            ExecuteNonQuery(CON_STR, CommandType.Text, strSQL, sqlParams)

            ' Runs after the table is filled and before the viewer is created, so the parameter
            ' set under key 67 is already stored when rptViewer is constructed and shown.
            FunAddReportPramaters()

            rptControlDrugForm = New rptViewer
            rptControlDrugForm.Text = Label3.Text
            rptControlDrugForm.Show()
        Catch ex As Exception
            ' Any failure in building the table, reading the opening balance or opening the viewer
            ' ends here as a message. If it happens before the viewer is created, no report opens.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub rptControlDrugReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.mobjControlList = GetFormSecurityControls(Me.Name)
            ' Both pickers start on the server's current date rather than the local clock, so the
            ' default range is a single day.
            Me.dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date
            Me.dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime().Date

            Me.SetConfigurationBaseSetting()

            ' ApplySecurity ignores Mode, so every data button ends up disabled whatever mode is
            ' passed.
            Me.ApplySecurity(EnumDataMode.Disabled)
            Me.lstShopInfo.ConfigureControl()
            ' Preselects the logged-in user's shop. SelectedIDs from this list later feeds both
            ' the @ShopID parameter and the sp_stock call.
            Me.lstShopInfo.SelectItemsByIDs(CStr(gObjUserInfo.ShopInfo.ShopID))

            ApplyStyleSheet(Me, "rptControlDrugReport", "Form")
            Me.SetButtonImages()
            Me.dtpFromDate.Focus()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplyGridSettings

    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplySecurity
        Try
            Me.btnNew.Enabled = False
            Me.btnSave.Enabled = False
            Me.btnUpdate.Enabled = False
            Me.btnDelete.Enabled = False
            Me.btnCancel.Enabled = False
            Me.SetNavigationButtons(Utility.EnumDataMode.Disabled)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' With no body this returns False, as do IsValidate, Save and Update.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillCombos

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.IGeneral.GetAllRecords

    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.IsValidate

    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ReSetControls

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements Utility.IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements Utility.IGeneral.SetConfigurationBaseSetting

    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.SetNavigationButtons
        Try
            Me.btnFirst.Enabled = False
            Me.btnPrevious.Enabled = False
            Me.btnNext.Enabled = False
            Me.btnLast.Enabled = False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Update

    End Function

    Public Function FunAddReportCriteria() As String Implements Utility.IReportsInterface.FunAddReportCriteria

    End Function

    ''' <summary>
    ''' This takes the product's closingstock from sp_stock as at the end of the day before the From date for the selected shop
    ''' and passes it as OpeningBalance. If no row comes back, the value stays 0. A null
    ''' closingstock becomes an empty string, which CDbl rejects, so the error reaches ShowResult's
    ''' handler.
    ''' </summary>
    Public Sub FunAddReportPramaters() Implements Utility.IReportsInterface.FunAddReportPramaters
        Dim hshParameters As New Hashtable
        Dim dblOPB As Double = 0.0
        Dim strSql As String = ""
        Dim drRow As DataRow
        ' Asks for stock at one second before the From date, so a From date of the 10th gives the
        ' 9th at 23:59:59. The text is formatted with the invariant culture, so it does not depend
        ' on regional settings. The last argument is a filter text that restricts sp_stock to the
        ' product's current price row (end_date null) and this product_item_id.
        strSql = "exec sp_stock '" & dtpFromDate.Value.Date.AddSeconds(-1).ToString("yyyyMMdd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "', " & Me.lstShopInfo.SelectedIDs & ", 'tbldefproductprice.end_date is null and tblproductitem.product_item_id = " & product_item_id & "'"

        drRow = New DAL.DALReports().ReturnDataRow(strSql, Nothing)
        If Not drRow Is Nothing Then
            dblOPB = CDbl(drRow.Item("closingstock").ToString)
        End If

        hshParameters.Add("ReportPath", "\Movement Reports\rptControlDrug.rpt")
        hshParameters.Add("FromDate", dtpFromDate.Value.Date)
        ' FromDate and ToDate are passed as plain dates, while the SQL range in ShowResult ran to
        ' the end of the To day.
        hshParameters.Add("ToDate", dtpToDate.Value.Date)
        hshParameters.Add("ProductCode", product_code)
        hshParameters.Add("ProductName", product_name)
        hshParameters.Add("OpeningBalance", dblOPB)

        ' The old entry is removed first, so a repeated run replaces the previous parameter set
        ' instead of adding a second value under key 67.
        If gObjMyAppHashTable.ContainsKey(CType(67, EnumHashTableKeyConstants)) = True Then
            gObjMyAppHashTable.Remove(CType(67, EnumHashTableKeyConstants))
        End If

        gObjMyAppHashTable.Add(CType(67, EnumHashTableKeyConstants), hshParameters)
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnHelp_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' The dialog is modal, so product_code is read only after it closes. txtProduct shows
        ' whatever product_code holds at that point.
        frmHelp.ShowDialog()
        txtProduct.Text = product_code
    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ' Both values carry the date set at load or by the user. An inverted range stops here
            ' before any SQL runs.
            If dtpFromDate.Value > dtpToDate.Value Then
                ShowValidationMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFromDate.Focus()
                Exit Sub
            End If
            ' Only the text box is checked here. The queries themselves use the shared
            ' product_item_id, not this text.
            If txtProduct.Text = "" Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                dtpFromDate.Focus()
                Exit Sub
            End If
            ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub txtProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProduct.KeyDown
        ' F1 in the product box opens the same picker as the help button and copies the chosen
        ' code back the same way.
        If e.KeyCode = Keys.F1 Then
            frmHelp.ShowDialog()
            txtProduct.Text = product_code
        End If
    End Sub
End Class
