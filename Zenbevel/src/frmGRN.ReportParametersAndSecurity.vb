' Builds the report parameters, grid layout, button security, delete action and combo data for the
' goods-received (GRN) form. Each report builder fills a Hashtable and stores it in the shared
' gObjMyAppHashTable. PrintRights and ExportRights come from whether mobjControlList holds
' btnPrint or btnExport, and the same lookups decide which buttons ApplySecurity enables. The
' rounding globals gintQtyRound and gintAmountRound drive both the report values and the grid
' number formats. FillCombos must bind cboSupplier before it calls FillPO, because the PO filter
' reads cboSupplier.SelectedValue.
Imports Microsoft.Reporting.WinForms
Imports DAL
Imports Utility
Imports System.IO
Imports Model
Partial Public Class frmGRN
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface

    ''' <summary>
    ''' Builds the parameters for barcode printing. The report path is taken from rptFileName under
    ''' the Purchase folder. Margins and sort order go into a second table, which is stored under
    ''' kPrintPageRange next to kReportFileName.
    ''' </summary>
    Sub FunAddBarCodePramaters(ByVal isPrintPreview As Boolean, ByVal LeftMargin As Double, ByVal RightMargin As Double, ByVal TopMargin As Double, ByVal rptFileName As String)
        Try
            Dim hstPrintPramaters As Hashtable
            Dim hstReportPramaters As Hashtable = New Hashtable
            hstPrintPramaters = New Hashtable
            ' A file name of "lbl.rpt" gives the path "\Purchase\lbl.rpt". The trailing empty
            ' string adds nothing.
            hstReportPramaters.Add("ReportPath", "\Purchase\" & rptFileName & "")
            ' A missing btnPrint entry in mobjControlList means the user has no print right, so
            ' the report is told "False". Both rights are passed as strings, not Booleans.
            If mobjControlList("btnPrint") Is Nothing Then
                hstReportPramaters.Add("PrintRights", "False")
            Else
                hstReportPramaters.Add("PrintRights", "True")
            End If
            If mobjControlList("btnExport") Is Nothing Then
                hstReportPramaters.Add("ExportRights", "False")
            Else
                hstReportPramaters.Add("ExportRights", "True")
            End If
            ' The "Print Option" key is added only when isPrintPreview is False, so in preview the
            ' key is absent, not empty.
            If isPrintPreview = False Then
                hstPrintPramaters.Add("Print Option", "P") 'Preview setting
            End If
            ' When chkSequance is ticked, rows sort by Pk_id (entry order); otherwise they sort by
            ' prod_code.
            If chkSequance.Checked = True Then
                hstPrintPramaters.Add("Sort Option", "Pk_id")
            Else
                hstPrintPramaters.Add("Sort Option", "prod_code") 'Sort Option
            End If
            hstPrintPramaters.Add("Left Margin", LeftMargin) 'LeftMargin
            hstPrintPramaters.Add("Right Margin", RightMargin) 'RightMargin
            hstPrintPramaters.Add("Top Margin", TopMargin) 'TopMargin
            ' Hashtable.Add raises an error if either key is already present, and the Catch shows
            ' it as a message. Both keys therefore have to be absent from gObjMyAppHashTable when
            ' this runs.
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.kReportFileName, hstReportPramaters)
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.kPrintPageRange, hstPrintPramaters)
            ' This is added after the table was stored. Because gObjMyAppHashTable holds a
            ' reference to the same Hashtable, readers of kReportFileName still see this key.
            hstReportPramaters.Add("blnEnablePointInValue", gintAmountRound)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the parameters for crptPurchaseNew.rpt from the loaded record's adjustment and sales
    ''' tax. It stores only kReportFileName and no page-range table.
    ''' </summary>
    Sub FunAddReportNewPramaters()
        Try
            Dim hstReportPramaters As New Hashtable
            ' IIf evaluates both branches, but only the chosen one is kept. A POSCode of Nothing
            ' becomes an empty string, so the report never receives Nothing here.
            hstReportPramaters.Add("mPos_Code", IIf(gObjUserInfo.POSCode Is Nothing = True, "", gObjUserInfo.POSCode))
            hstReportPramaters.Add("strAdjment", mobjModel.adjustment_amount)
            hstReportPramaters.Add("strsaletax", mobjModel.sales_tax)
            hstReportPramaters.Add("blnEnablePointInQty", gintQtyRound) 'we have to picks these values from DB or Adress file
            hstReportPramaters.Add("blnEnablePointInValue", gintAmountRound) 'we have to picks these values from DB or Adress file
            hstReportPramaters.Add("ReportPath", "\Purchase\crptPurchaseNew.rpt")
            ' The company name comes from system configuration, while the address comes from the
            ' logged-in user's shop. The two can therefore differ between shops that share one
            ' company name.
            hstReportPramaters.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
            hstReportPramaters.Add("StrCompanyAddress", gObjUserInfo.ShopInfo.shopAddress)

            If mobjControlList("btnPrint") Is Nothing Then
                hstReportPramaters.Add("PrintRights", "False")
            Else
                hstReportPramaters.Add("PrintRights", "True")
            End If
            If mobjControlList("btnExport") Is Nothing Then
                hstReportPramaters.Add("ExportRights", "False")
            Else
                hstReportPramaters.Add("ExportRights", "True")
            End If
            ' As with the other builders, this fails through the Catch if kReportFileName is
            ' already in gObjMyAppHashTable.
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.kReportFileName, hstReportPramaters)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the stored-procedure style parameters for crptPurchase.rpt. The "@" keys carry the
    ''' invoice id and shop id of the loaded record (mobjModel), so a record must be loaded first.
    ''' </summary>
    Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Try
            Dim hstReportPramaters As New Hashtable
            hstReportPramaters.Add("ReportPath", "\Purchase\crptPurchase.rpt")
            ' UCase makes the comparison case-insensitive, so "true" or "True" gives @Flag 0. Any
            ' other value, including an empty or missing setting, gives 1.
            hstReportPramaters.Add("@Flag", IIf(UCase(GetSystemConfigurationValue("product_code_only")) = "TRUE", 0, 1))
            ' The key is named for PO ids, but it receives the record's invoice_id.
            hstReportPramaters.Add("@PoIds", mobjModel.invoice_id)
            hstReportPramaters.Add("@ShopID", mobjModel.shop_id)
            hstReportPramaters.Add("blnEnablePointInQty", gintQtyRound) 'we have to picks these values from DB or Adress file
            hstReportPramaters.Add("blnEnablePointInValue", gintAmountRound) 'we have to picks these values from DB or Adress file
            hstReportPramaters.Add("pm_CompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
            hstReportPramaters.Add("pm_CompanyAddress", gObjUserInfo.ShopInfo.shopAddress)
            If mobjControlList("btnPrint") Is Nothing Then
                hstReportPramaters.Add("PrintRights", "False")
            Else
                hstReportPramaters.Add("PrintRights", "True")
            End If
            If mobjControlList("btnExport") Is Nothing Then
                hstReportPramaters.Add("ExportRights", "False")
            Else
                hstReportPramaters.Add("ExportRights", "True")
            End If
            ' Print and export rights are computed the same way as in the other builders, so a
            ' user without btnPrint rights gets a report whose print is off.
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.kReportFileName, hstReportPramaters)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same parameters as FunAddReportPramaters, but aimed at crptNewPurchase.rpt. A change to one
    ''' parameter list usually has to be mirrored in the other.
    ''' </summary>
    Sub FunAddNewReportParameters()
        Try
            Dim hstReportPramaters As New Hashtable
            ' Only the report path differs from FunAddReportPramaters; @Flag, the ids, the
            ' rounding values and the company values are built the same way.
            hstReportPramaters.Add("ReportPath", "\Purchase\crptNewPurchase.rpt")
            hstReportPramaters.Add("@Flag", IIf(UCase(GetSystemConfigurationValue("product_code_only")) = "TRUE", 0, 1))
            hstReportPramaters.Add("@PoIds", mobjModel.invoice_id)
            hstReportPramaters.Add("@ShopID", mobjModel.shop_id)
            hstReportPramaters.Add("blnEnablePointInQty", gintQtyRound) 'we have to picks these values from DB or Adress file
            hstReportPramaters.Add("blnEnablePointInValue", gintAmountRound) 'we have to picks these values from DB or Adress file
            hstReportPramaters.Add("pm_CompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
            hstReportPramaters.Add("pm_CompanyAddress", gObjUserInfo.ShopInfo.shopAddress)
            If mobjControlList("btnPrint") Is Nothing Then
                hstReportPramaters.Add("PrintRights", "False")
            Else
                hstReportPramaters.Add("PrintRights", "True")
            End If
            If mobjControlList("btnExport") Is Nothing Then
                hstReportPramaters.Add("ExportRights", "False")
            Else
                hstReportPramaters.Add("ExportRights", "True")
            End If
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.kReportFileName, hstReportPramaters)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The body is empty, so every call returns Nothing as the criteria string.
    ''' </summary>
    Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function

    ''' <summary>
    ''' Resets every column of grdAllRecords to hidden with no format, applies the stored captions,
    ''' then re-shows and formats chosen columns by fixed position. The grid needs at least 24
    ''' columns, or the index on column 23 fails into the Catch.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            Dim intCounter As Integer
            ' Clearing all columns first means a column left out of the list below stays hidden,
            ' whatever the data source adds.
            For intCounter = 0 To grdAllRecords.RootTable.Columns.Count - 1
                grdAllRecords.RootTable.Columns(intCounter).FormatString = ""
                grdAllRecords.RootTable.Columns(intCounter).Visible = False

            Next
            'GRID's COLUMN NAME "grdAllRecords" AND THE DT COLUMN NAME IS SAME IN THE DATA TABLE.
            Call ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords)


            ' Columns 8 and 10 show dates only, while column 2 also shows the time in 12-hour form
            ' with AM/PM.
            grdAllRecords.RootTable.Columns(10).FormatString = gstrDisplayDateFormat
            grdAllRecords.RootTable.Columns(8).FormatString = gstrDisplayDateFormat
            grdAllRecords.RootTable.Columns(2).FormatString = gstrDisplayDateFormat & " hh:mm:ss tt"

            grdAllRecords.RootTable.Columns(1).Visible = True
            grdAllRecords.RootTable.Columns(2).Visible = True
            grdAllRecords.RootTable.Columns(3).Visible = True
            grdAllRecords.RootTable.Columns(3).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            ' The number format follows the quantity rounding. With gintQtyRound = 2, the format
            ' is "###,###,##0.00" and 1234.5 shows as "1,234.50". With 0 it shows "1,235". The
            ' footer total uses the same format.
            grdAllRecords.RootTable.Columns(3).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(3).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(6).Visible = True
            grdAllRecords.RootTable.Columns(6).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            ' Column 6 is summed in the footer, and its decimals follow gintAmountRound in the
            ' same way that column 3 follows gintQtyRound.
            grdAllRecords.RootTable.Columns(6).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))
            grdAllRecords.RootTable.Columns(6).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound))

            grdAllRecords.RootTable.Columns(9).Visible = True
            grdAllRecords.RootTable.Columns(10).Visible = True
            grdAllRecords.RootTable.Columns(11).Visible = True
            grdAllRecords.RootTable.Columns(17).Visible = True

            Dim intCount As Integer
            ' Every column gets width 100, hidden ones included, so a width set earlier is
            ' overwritten.
            For intCount = 0 To grdAllRecords.RootTable.Columns.Count - 1
                grdAllRecords.RootTable.Columns(intCount).Width = 100
            Next intCount
            ' This caption is set after ApplyGridCaptions, so "Supplier Name" replaces whatever
            ' caption was stored for column 23.
            grdAllRecords.RootTable.Columns.Item(23).Visible = True
            grdAllRecords.RootTable.Columns.Item(23).Caption = "Supplier Name"
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Enables and disables the form's controls for the given data mode. Modes are compared by
    ''' their names. Save, update, delete and cancel also depend on mobjControlList rights and on
    ''' the shop and group check.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' The mode is recorded before any control changes, so LastMode is set even if a later
            ' step throws.
            LastMode = Mode
            'Security from group rights
            If Mode.ToString = EnumDataMode.NoMode.ToString Then
                ' No-mode disables all data buttons, but passes Edit to SetNavigationButtons so
                ' that browsing stays possible.
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                ' The grid stays enabled so that a record can be picked.
                SetNavigationButtons(EnumDataMode.Edit)
                grdAllRecords.Enabled = True
            ElseIf Mode.ToString = EnumDataMode.[New].ToString Then
                cboSupplier.Enabled = True
                UiCtrlAddSupplier1.Visible = True
                btnGenerateBarcode.Enabled = False
                btnNew.Enabled = False

                If mobjControlList("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                    btnUpdate.Enabled = False
                    btnDelete.Enabled = False
                Else
                    ' And and Or do not short-circuit in VB, so IsNonReplicatedShop and both group
                    ' checks always run. Shop users and invoice-authority users of a replicated
                    ' shop get a read-only form even when they hold save rights.
                    If IsNonReplicatedShop(gObjUserInfo.ShopInfo.ShopID) = False And (gObjUserInfo.GroupInfo.GroupType = GroupType.ShopUser Or gObjUserInfo.GroupInfo.GroupType = GroupType.HeadOfficeInvoiceAuthority) Then
                        btnSave.Enabled = False
                        btnUpdate.Enabled = False
                        btnDelete.Enabled = False
                        btnCancel.Enabled = False
                    Else
                        btnSave.Enabled = True
                        btnUpdate.Enabled = False
                        btnDelete.Enabled = False
                        btnCancel.Enabled = True
                    End If
                End If
                If mobjControlList("btnPrint") Is Nothing Then
                    UiCtrlGridBar1.btnPrint.Enabled = False
                    UiCtrlGridBar2.btnPrint.Enabled = False
                Else
                    UiCtrlGridBar1.btnPrint.Enabled = True
                    UiCtrlGridBar2.btnPrint.Enabled = True
                End If
                btnReportNew.Enabled = False
                btnReport.Enabled = False
                btnNewReport.Enabled = False

                ' Grid selection is locked while a new record is being entered, so the user cannot
                ' move to another record mid-entry.
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = False
            ElseIf Mode.ToString = EnumDataMode.Edit.ToString Then
                cboSupplier.Enabled = False
                UiCtrlAddSupplier1.Visible = False
                ' In the restricted case below, btnNew is not touched and keeps its previous
                ' state.
                If mobjControlList("btnUpdate") Is Nothing Then
                    btnUpdate.Enabled = False
                    btnSave.Enabled = False
                    btnNew.Enabled = True
                Else
                    If IsNonReplicatedShop(gObjUserInfo.ShopInfo.ShopID) = False And (gObjUserInfo.GroupInfo.GroupType = GroupType.ShopUser Or gObjUserInfo.GroupInfo.GroupType = GroupType.HeadOfficeInvoiceAuthority) Then
                        btnSave.Enabled = False
                        btnUpdate.Enabled = False
                        btnCancel.Enabled = False
                        btnDelete.Enabled = False
                    Else
                        btnNew.Enabled = True
                        btnSave.Enabled = False
                        btnUpdate.Enabled = True
                        btnCancel.Enabled = False
                    End If
                End If
                btnGenerateBarcode.Enabled = True
                If mobjControlList("btnDelete") Is Nothing Then
                    btnDelete.Enabled = False
                Else
                    If IsNonReplicatedShop(gObjUserInfo.ShopInfo.ShopID) = False And (gObjUserInfo.GroupInfo.GroupType = GroupType.ShopUser Or gObjUserInfo.GroupInfo.GroupType = GroupType.HeadOfficeInvoiceAuthority) Then
                        btnDelete.Enabled = False
                    Else
                        btnDelete.Enabled = True
                    End If
                End If
                ' Cancel is turned off here in every Edit case, overriding any setting made above.
                btnCancel.Enabled = False

                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True

                If mobjControlList("btnPrint") Is Nothing Then
                    btnReport.Enabled = False
                    btnReportNew.Enabled = False
                    btnNewReport.Enabled = False
                    UiCtrlGridBar2.btnPrint.Enabled = False
                    UiCtrlGridBar1.btnPrint.Enabled = False
                Else
                    btnReport.Enabled = True
                    btnReportNew.Enabled = True
                    btnNewReport.Enabled = True
                    UiCtrlGridBar2.btnPrint.Enabled = True
                    UiCtrlGridBar1.btnPrint.Enabled = True
                End If
                If mobjControlList("btnExport") Is Nothing Then
                    UiCtrlGridBar1.btnExport.Enabled = False
                    UiCtrlGridBar2.btnExport.Enabled = False

                Else
                    UiCtrlGridBar1.btnExport.Enabled = True
                    UiCtrlGridBar2.btnExport.Enabled = True
                End If
                grdAllRecords.Focus()
            ElseIf Mode.ToString = EnumDataMode.Delete.ToString Then
                btnNew.Enabled = True
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(Mode)
                grdAllRecords.Enabled = True
                grdAllRecords.Focus()
            End If
            ' After the mode branch, missing export or print rights disable these controls again
            ' in every mode, including Delete and NoMode, which do not set them themselves. Only
            ' the controls listed here are covered.
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                btnReport.Enabled = False
                btnReportNew.Enabled = False
                btnNewReport.Enabled = False
                UiCtrlGridBar2.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the loaded GRN after a posting check, validation and a user confirmation, then
    ''' refreshes the lists and keeps the detail grid near its old row. It returns True only when
    ''' the data layer reports that the delete succeeded; every other path returns the default
    ''' False.
    ''' </summary>
    Public Function [Delete](Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            ' The mode is switched to Edit before deleting, and validation below runs in Edit mode
            ' as well.
            Mode = EnumDataMode.Edit
            '*****Show Detail (Delete Mode)*****
            If Me.TabGRN.SelectedIndex = 1 Then
                ' On the second tab, the detail is reloaded first, so that mobjModel and
                ' txtBatchNo reflect the selected record.
                Me.ShowDetail("ButtonClick")
            End If

            ''*****Check if Posting exists can not delete GRN*****
            If GetSystemConfigurationValue("AllowGRNPosting") = "True" Then
                ' The setting must be exactly "True" here, unlike the case-insensitive check in
                ' the report builders. CInt throws on a non-numeric batch number, which lands in
                ' the Catch.
                If New GRNDAL().IsPosting_Exists(gObjUserInfo.ShopInfo.ShopID, CInt(Me.txtBatchNo.Text), False, Date.MinValue) = True Then
                    ShowErrorMessage("You can not delete GRN when Posting exists")
                    ' Leaving here returns False without asking the user.
                    Exit Function
                End If
            End If

            ' On failed validation nothing happens and False is returned; any message is left to
            ' IsValidate.
            If Not IsValidate(EnumDataMode.Edit, "BackEndDeleteValidation") Then
            Else
                Dim dr As DialogResult = Windows.Forms.DialogResult.Yes
                ' The default button is the second one, so pressing Enter does not confirm the
                ' delete.
                dr = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If (dr = Windows.Forms.DialogResult.Yes) Then
                    Dim objartist As New GRNDAL
                    If objartist.Deleted(mobjModel) Then
                        ' The row index is saved before the reload so the cursor can return near
                        ' the same place.
                        Dim i As Integer = Me.grdDtlRecords.Row
                        Me.GetAllRecords()
                        Me.ShowDetail()
                        ' The index is clamped to the new range. If row 5 was current and 5 rows
                        ' remain, it becomes 4. With no rows left, i becomes -1 and the row is not
                        ' set.
                        If i > grdDtlRecords.RowCount - 1 Then i = grdDtlRecords.RowCount - 1
                        If i >= 0 Then grdDtlRecords.Row = i
                        Return True
                    End If
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Binds the supplier filters, the PO list and the barcode template list. Each supplier combo
    ''' gets a placeholder row with ID 0 at the top, so the first item means no supplier chosen.
    ''' </summary>
    Sub FillCombos(Optional ByVal strCondition As String = "") Implements IGeneral.FillCombos
        Try
            'First Combo
            Dim dtAll As DataTable
            Dim drNewRow1 As DataRow
            Dim drNewRow As DataRow
            Dim dtAllArtists As DataTable
            ' A separate GetAll is fetched for each supplier combo, so the two combos bind to
            ' different tables and keep independent selections.
            dtAll = (New SupplierDAL).GetAll
            drNewRow1 = dtAll.NewRow
            drNewRow1("Supplier ID") = 0
            drNewRow1("Supplier Name") = gstrComboZeroIndexString
            ' Inserting at index 0 makes the placeholder the first item, so after binding
            ' SelectedValue is 0.
            dtAll.Rows.InsertAt(drNewRow1, 0)
            cboSupplier.DisplayMember = "Supplier Name"
            cboSupplier.ValueMember = "Supplier ID"
            cboSupplier.DataSource = dtAll


            ' SKIP THE 1ST RECORD CUZ ITS NEW AND CONTAIN 0 AS VALUE MEMBER
            Dim AutoCompleteListing As AutoCompleteStringCollection = New AutoCompleteStringCollection
            ' The placeholder is skipped so that autocomplete offers only real supplier names.
            For Each drAuthor As DataRow In dtAll.Rows
                If drAuthor("Supplier ID") <> 0 Then
                    AutoCompleteListing.Add(CStr(drAuthor("Supplier Name")))
                End If
            Next
            cboSupplier.AutoCompleteCustomSource = AutoCompleteListing

            ' This second table gets its own placeholder row, because the one above belongs to
            ' dtAll.
            dtAllArtists = (New SupplierDAL).GetAll
            drNewRow = dtAllArtists.NewRow
            drNewRow("Supplier ID") = 0
            drNewRow("Supplier Name") = gstrComboZeroIndexString
            dtAllArtists.Rows.InsertAt(drNewRow, 0)
            cboSupplierRecords.DisplayMember = "Supplier Name"
            cboSupplierRecords.ValueMember = "Supplier ID"
            cboSupplierRecords.DataSource = dtAllArtists

            FillPO()
            ' Active templates sort first, so the first bound item, which is selected by default,
            ' is an active template where one exists.
            Dim strQuery As String = "SELECT barcode_name, image_name, rpt_file_name, with_size_color, is_active, no_of_rows, no_of_columns,left_margin, top_margin, max_product_code, default_left_margin, default_right_margin From tblTemplateProductBarcode order by  is_active desc"
            Dim dtbarcodes As DataTable


            dtbarcodes = (New DAL.DALReports).GetDataTable(strQuery, Nothing, CommandType.Text)
            ddlbarcodes.DisplayMember = "barcode_name"
            ddlbarcodes.ValueMember = "barcode_name"
            ddlbarcodes.DataSource = dtbarcodes

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the purchase orders into the form-level dtPO and binds cboPO to a view filtered by
    ''' the selected supplier and the user's shop.
    ''' </summary>
    Private Sub FillPO()
        Try
            ' The field is cleared before the reload, so a failed GetPO leaves it as Nothing
            ' rather than holding old rows.
            dtPO = Nothing

            dtPO = (New GRNDAL).GetPO

            Dim dr As DataRow = dtPO.NewRow
            cboPO.DisplayMember = "po_no"
            cboPO.ValueMember = "po_id"

            dr("po_id") = 0
            dr("po_no") = gstrComboZeroIndexString
            dtPO.Rows.InsertAt(dr, 0)

            ' When called from FillCombos, the supplier is the placeholder, so for shop 3 the
            ' filter is " (supplier_id = 0 OR po_id=0) AND shop_id = 3". If SelectedValue were
            ' Nothing, the expression would be incomplete and the error would go to the Catch.
            Dim dvPO As DataView = GetFilterDataFromDataTable(dtPO, " (supplier_id = " & Me.cboSupplier.SelectedValue & " OR po_id=0) AND shop_id = " & gObjUserInfo.ShopInfo.ShopID & "")

            'Put check if Data Logeny than add UserType Column in cboPO combo
            Dim blnDataLogEntry As Boolean = False
            ' Convert.ToBoolean throws on text other than "True" or "False". The empty Catch then
            ' keeps the flag False, so a bad setting just hides the UserType column.
            Try
                blnDataLogEntry = Convert.ToBoolean(GetSystemConfigurationValue("DataLogEntery"))
            Catch ex As Exception
            End Try

            ' The UserType column is shown and bound only when data logging is on.
            If blnDataLogEntry = True Then
                cboPO.DropDownList.Columns("UserType").Visible = True
                cboPO.DropDownList.Columns("UserType").BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound
            End If
            ' The DataView is bound rather than dtPO itself, so the combo lists only the filtered
            ' rows.
            cboPO.DataSource = dvPO
            ApplyMultiComboCaptions(Me.Name, cboPO.Name, cboPO)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub



End Class
