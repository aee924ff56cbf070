' Shows a read-only meter reading report for one shop, giving a figure for each product item in
' the configured petroleum line item as of the chosen end date. On load the form reads its
' security list, limits the shop list to one selection, hides and fills the line item dropdown and
' applies security. The Generate button, or the To date losing focus, calls GetAllRecords. It
' takes the latest closed physical check on or before that date as the baseline and adds the
' quantity counted at that check to the sales made since. The result is bound to the grid, and
' ApplyGridSettings then formats the columns by their position.
#Region "Imports..."

Imports DAL
Imports Utility
Imports System.Windows.Forms
Imports System.Data

#End Region

#Region "Form Code..."
Public Class frmMeterReport
    Implements IGeneral
    Implements IReportsInterface

#Region "EnumGridDetail..."

    ''' <summary>
    ''' The values 0 to 4 match the column order of the report query (ROWID, ProductItemID,
    ''' ProductName, Product_Code, MeterReading). ApplyGridSettings indexes grid columns by these
    ''' values, so reordering either the enum or the SELECT list moves captions and formats onto the
    ''' wrong columns.
    ''' </summary>
    Private Enum EnumGridDetail

        RowID
        ProductItemID
        ProductName
        ProductCode
        MeterReading

    End Enum

#End Region

#Region "Variables..."

    ' A Name Value Collection that holds the list of Controls with their 
    ' Security Access Level 
    Private mobjControlList As Specialized.NameValueCollection

#End Region

#Region "Functions..."

#Region "ApplyGridSettings()"

    ''' <summary>
    ''' Runs after each RetrieveStructure, because that call rebuilds the columns from the new table
    ''' and drops earlier formatting. Any exception, such as a missing column index, is shown as a
    ''' message instead of being raised.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            grdAllRecords.RootTable.Columns(EnumGridDetail.RowID).Caption = "Sr. #"
            grdAllRecords.RootTable.Columns(EnumGridDetail.ProductItemID).Caption = "Product Item ID"
            grdAllRecords.RootTable.Columns(EnumGridDetail.ProductName).Caption = "Product Name"
            grdAllRecords.RootTable.Columns(EnumGridDetail.ProductCode).Caption = "Product Code"
            grdAllRecords.RootTable.Columns(EnumGridDetail.MeterReading).Caption = "Meter Reading"


            grdAllRecords.RootTable.Columns(EnumGridDetail.RowID).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridDetail.ProductItemID).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridDetail.ProductName).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridDetail.ProductCode).FormatString = ""
            ' For example, a reading of 1234.5 displays as 1,234.500. The grid total uses the same
            ' pattern.
            grdAllRecords.RootTable.Columns(EnumGridDetail.MeterReading).FormatString = "###,###,##0.000"
            grdAllRecords.RootTable.Columns(EnumGridDetail.MeterReading).TotalFormatString = "###,###,##0.000"
            ' Sums MeterReading across all product rows to give the grid total. The other columns
            ' have no aggregate.
            grdAllRecords.RootTable.Columns(EnumGridDetail.MeterReading).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum


            grdAllRecords.RootTable.Columns(EnumGridDetail.ProductItemID).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridDetail.ProductCode).Visible = False


            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

            ''Define your own font
            Dim txtfont As New Drawing.Font(grdAllRecords.Font.FontFamily, 19, grdAllRecords.Font.Style)
            grdAllRecords.Font = txtfont '' Assign New Font To Grid Font
            ' Every column first gets red 18-pixel regular text. The MeterReading column is then
            ' switched to green 30-pixel underlined text, so the override has to come after the
            ' default inside the loop.
            For i As Integer = 0 To Me.grdAllRecords.RootTable.Columns.Count - 1
                Me.grdAllRecords.RootTable.Columns(i).CellStyle.ForeColor = Color.Red
                Me.grdAllRecords.RootTable.Columns(i).CellStyle.Font = New Drawing.Font(Me.Font.FontFamily, 18, FontStyle.Regular, GraphicsUnit.Pixel)
                If i = EnumGridDetail.MeterReading Then
                    Me.grdAllRecords.RootTable.Columns(i).CellStyle.ForeColor = Color.Green
                    Me.grdAllRecords.RootTable.Columns(i).CellStyle.Font = New Drawing.Font(Me.Font.FontFamily, 30, FontStyle.Underline, GraphicsUnit.Pixel)
                End If
            Next
            ' The date picker font is set here, so it only changes once a report has been
            ' generated.
            Dim txtfont2 As New Drawing.Font(Me.Font.FontFamily, 18, grdAllRecords.Font.Style)
            dtpToDate.Font = txtfont2


            grdAllRecords.RootTable.Columns(EnumGridDetail.ProductName).Width = 425
            grdAllRecords.RootTable.Columns(EnumGridDetail.MeterReading).Width = 265

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

#End Region

#Region "ApplySecurity()"

    ''' <summary>
    ''' Mode and Condition are not read. The editing and navigation buttons are always disabled
    ''' because the form only displays data.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        'Apply Security.......
        btnNew.Enabled = False
        btnSave.Enabled = False
        btnUpdate.Enabled = False
        btnDelete.Enabled = False
        btnCancel.Enabled = False
        btnFirst.Enabled = False
        btnLast.Enabled = False
        btnNext.Enabled = False
        btnPrevious.Enabled = False

        ' NameValueCollection.Item returns Nothing for a missing key, so Export and Print stay
        ' enabled only when their names appear in the form's security list. This depends on
        ' mobjControlList being filled in Load first.
        If mobjControlList.Item("btnExport") Is Nothing Then
            UiCtrlGridBar1.btnExport.Enabled = False
        End If

        If mobjControlList.Item("btnPrint") Is Nothing Then
            UiCtrlGridBar1.btnPrint.Enabled = False
        End If

    End Sub

#End Region

#Region "Delete()"

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

#End Region

#Region "FillCombos()"

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

        lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
        lstShopInfo.ShowMagnifierButton = True
        lstShopInfo.ShowResetAllButton = True

        ' Called after the help type and button flags are set so that the control is configured
        ' with them.
        lstShopInfo.ConfigureControl()

        Call proEnableShops(lstShopInfo)

        ''    ddlLineItem
        Dim objDalUserDefinedReports As DALReports = New DALReports()
        Dim dtb As System.Data.DataTable
        Dim strSQL As Object = "Select field_name, line_item_id From tblDefLineItems "


        dtb = objDalUserDefinedReports.GetDataTable(CStr(strSQL))

        ' The display and value members are set before DataSource so the binding uses them when
        ' the table is attached. GetAllRecords later sets and reads SelectedValue, which needs
        ' this binding to already exist.
        ddlLineItem.DisplayMember = "field_name"
        ddlLineItem.ValueMember = "line_item_id"
        ddlLineItem.DataSource = dtb
        ddlLineItem.Refresh()

    End Sub

#End Region

#Region "FillModel()"

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

#End Region

#Region "GetAllRecords()"

    ''' <summary>
    ''' Returns without changing the grid when no shop is selected. It also leaves the grid as it is
    ''' when PetroleumProductLineItem is 0 or not numeric.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

        Dim StartingDate As DateTime
        Dim objDataTable As Object
        Dim strFromdateSQL As Object
        ' With no shop selected the "shop_id =" comparisons below would be invalid SQL.
        If Me.lstShopInfo.SelectedIDs = "" Then Exit Sub

        ' MAX(check_date) over closed checks for the shop, up to 23:59:59 of the To date, gives
        ' the baseline. SelectedIDs is placed directly after "shop_id =", so it must hold a single
        ' ID, which the single-selection mode set in Load provides.
        strFromdateSQL = "(SELECT MAX(check_date) AS Expr1 FROM tblPhysicalInventoryChecks WHERE (check_date <= '" & Format(dtpToDate.Value, "yyyy-MM-dd 23:59:59") & "') AND (shop_id = " & Me.lstShopInfo.SelectedIDs & ") AND (status = 'Close'))"

        Dim objFrom As Object
        Dim objDALList As New DAL.DALReports()

        objFrom = objDALList.ReturnDataRow(CStr(strFromdateSQL), Nothing)
        ' MAX returns NULL when no closed check exists, so the baseline falls back to
        ' BUSINESS_START_DATE at 11:59 PM.
        If IsDBNull(objFrom(0)) Then
            StartingDate = CDate(GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59 PM")
        Else
            StartingDate = CDate(objFrom(0))
        End If

        If Val(GetSystemConfigurationValue("PetroleumProductLineItem")) <> 0 Then
            ' The line item comes from configuration, not from the user. The hidden dropdown only
            ' carries the value into the query.
            ddlLineItem.SelectedValue = CInt(Val(GetSystemConfigurationValue("PetroleumProductLineItem")))

            Dim strPrimarySql As String
            ' MeterReading is the sales quantity dated strictly after the baseline through the end
            ' of the To date, plus the physical quantity recorded at the check whose check_date
            ' equals the baseline. Both are left joined and wrapped in IsNull, so every product
            ' item in the line appears, with 0 when it has no data. For example, a count of 1000
            ' followed by sales of 250 and 300.5 gives 1,550.500. The baseline is written with
            ' milliseconds in invariant format so the equality test on check_date matches the
            ' stored value.
            strPrimarySql = " SELECT Row_number() OVER (ORDER BY tblProductItem.Product_Item_ID ASC) AS ROWID, tblProductItem.Product_Item_ID as ProductItemID, tblDefProducts.item_name as ProductName,	tblDefProducts.Product_Code, " & _
                         " IsNull(Sales.Quantity,0) + IsNull(PhyscialAudit.Quantity,0) AS MeterReading " & _
                         " FROM tblDefProducts INNER JOIN tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN" & _
                         " tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID  Left Outer Join ( SELECT tblProductItem.Product_Item_ID, SUM(tblSalesLineItems.qty) AS Quantity FROM" & _
                         " tblDefProducts INNER JOIN  tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN " & _
                         " tblSalesLineItems INNER JOIN tblSales ON tblSalesLineItems.sale_id = tblSales.sale_id AND tblSalesLineItems.shop_id = tblSales.shop_id ON tblProductItem.Product_Item_ID = tblSalesLineItems.Product_Item_ID " & _
                         " WHERE (tblDefLineItems.line_item_id = " & Me.ddlLineItem.SelectedValue & _
                         ") AND (tblSales.sale_date > '" & StartingDate.ToString("yyyy-MM-dd HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture) & "') " & _
                         " AND (tblSales.sale_date <= '" & Format(dtpToDate.Value, "yyyy-MM-dd 23:59:59") & "') AND (tblSales.shop_id = " & Me.lstShopInfo.SelectedIDs & _
                         ") AND (tblDefLineItems.line_item_id = " & Me.ddlLineItem.SelectedValue & ") " & _
                         " GROUP BY tblProductItem.Product_Item_ID ) Sales On tblProductItem.Product_Item_ID = Sales.Product_Item_ID " & _
                         " Left Outer Join ( SELECT tblProductItem.Product_Item_ID, tblPhysicalInventoryItems.Physical_Quantity AS Quantity " & _
                         " FROM tblPhysicalInventoryChecks INNER JOIN tblPhysicalInventoryItems ON tblPhysicalInventoryChecks.pcheck_id = tblPhysicalInventoryItems.pcheck_id AND " & _
                         " tblPhysicalInventoryChecks.shop_id = tblPhysicalInventoryItems.shop_id INNER JOIN tblProductItem ON tblPhysicalInventoryItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id " & _
                         " WHERE (tblPhysicalInventoryChecks.check_date = '" & StartingDate.ToString("yyyy-MM-dd HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture) & "') AND (tblPhysicalInventoryItems.shop_id = " & Me.lstShopInfo.SelectedIDs & ") " & _
                         " AND (tblDefProducts.line_item_id = " & Me.ddlLineItem.SelectedValue & ") " & _
                         " ) PhyscialAudit On tblProductItem.Product_Item_ID = PhyscialAudit.Product_Item_ID WHERE (tblDefProducts.line_item_id = " & Me.ddlLineItem.SelectedValue & ")"

            Dim objODALSDSource As New DAL.DALReports()
            objDataTable = objODALSDSource.GetDataTable(strPrimarySql)
            grdAllRecords.DataSource = objDataTable
            ' Columns are rebuilt from the new table, which is why ApplyGridSettings must run
            ' after it.
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()

        End If

    End Sub

#End Region

#Region "IsFormValid()"

    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

    End Function

#End Region

#Region "ReSetControls()"

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

#End Region

#Region "Save()"

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

#End Region

#Region "SetButtonImages()"

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

#End Region

#Region "SetConfigurationBaseSetting()"

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

#End Region

#Region "SetNavigationButtons()"

    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons

    End Sub

#End Region

#Region "Update()"

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

#End Region

#Region "IReportsInterface Members"

#Region "FunAddReportCriteria()"

    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function

#End Region

#Region "FunAddReportPramaters()"

    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters

    End Sub

#End Region

#End Region

#End Region

#Region "Page Events..."

    ''' <summary>
    ''' The order matters: the security list must be loaded before ApplySecurity reads it, and the
    ''' dropdown must be bound by FillCombos before any report is generated.
    ''' </summary>
    Private Sub frmMeterReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Set the Help Security Control List
        mobjControlList = GetFormSecurityControls(Me.Name)

        ' A single selection keeps SelectedIDs to one ID, which the "shop_id =" comparisons in
        ' GetAllRecords require.
        lstShopInfo.ListItem.SelectionMode = SelectionMode.One

        ddlLineItem.Visible = False
        ' Fill the Various DropDown Combo Boxes
        FillCombos()
        ApplySecurity(EnumDataMode.New)
    End Sub

#End Region

#Region "btnGenerateReport_Click()"

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        GetAllRecords()

    End Sub


#End Region

#Region "btnExit_Click()"

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()

    End Sub

#End Region


    Private Sub dtpFromDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        GetAllRecords()

    End Sub
    ''' <summary>
    ''' Leaving the To date regenerates the report. It returns at once when no shop is selected.
    ''' </summary>
    Private Sub dtpToDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpToDate.LostFocus
        GetAllRecords()

    End Sub

    Private Sub dtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpToDate.ValueChanged

    End Sub
End Class
#End Region
