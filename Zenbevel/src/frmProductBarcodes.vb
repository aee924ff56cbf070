' Lets the user build a grid of product items with label quantities and then print barcode labels
' for them. Items reach the grid in four ways: cascading selection lists, a scanned or typed
' product code, a multi-criteria selection panel, or a product code box that only fills in the
' selection lists. A new item is added as a row with Qty 1, and an item already in the grid,
' matched by product item ID, has its Qty raised by one. The template chosen in ddlbarcodes
' decides which flags go to the data layer and whether output goes to a report viewer or to a
' barcode printing device. mobjControlList is loaded first at Load, and the security and
' print-rights logic reads it afterwards.
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.Windows.Forms
Imports Janus.Data
Imports Janus.Windows.GridEX
Imports Utility.Utility

Public Class frmProductBarcodes
    Implements IGeneral

#Region "Property Define"

    ''' <summary>
    ''' Security control list returned by GetFormSecurityControls for this form's name, assigned at
    ''' Load. A missing "btnPrint" or "btnExport" key disables that right both on the grid bar and
    ''' in the report parameters.
    ''' </summary>
    Private mobjControlList As NameValueCollection

    ''' <summary>
    ''' Column positions of every table bound to grdAllRecords. ApplyGridSettings, the quantity
    ''' increment and the discount toggle address columns by these numbers, so a table's column
    ''' order must match: Quantity = 5 is "Qty", Discount = 14 is "Discount", Previos_Price = 15 is
    ''' "PrePrice".
    ''' </summary>
    Enum EnumGridBarcodes
        ProductItemID = 0
        ProductCode = 1
        ProductName = 2
        Size = 3
        Colour = 4
        Quantity = 5
        Price = 6
        PNumber = 7
        ProdATBS1 = 8
        ProdATBS2 = 9
        ProdATBS3 = 10
        ProdATBS4 = 11
        ProdATBS5 = 12
        ProdATBS6 = 13
        Discount = 14
        Previos_Price = 15
    End Enum

#End Region

#Region "Application Low Level Functions"

    ''' <summary>
    ''' RetrieveStructure rebuilds the grid columns with default settings, so this must run after
    ''' every rebind. Only Qty is editable. Code, name, size and colour are read-only, and the ID,
    ''' price, number, ProdATBS, discount and previous price columns are hidden. The bound table
    ''' needs at least 16 columns, because positions 14 and 15 are addressed.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

        grdAllRecords.RootTable.Columns(EnumGridBarcodes.ProductItemID).FormatString = ""    'Product_Item_id
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.Quantity).FormatString = "###,###,##0"
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.Quantity).TotalFormatString = "###,###,##0"
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.ProductItemID).Visible = False
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.ProductCode).FormatString = ""  'product code
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.ProductCode).EditType = EditType.NoEdit
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.ProductName).FormatString = ""  'product name
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.ProductName).EditType = EditType.NoEdit
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.Size).FormatString = "" 'size
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.Size).EditType = EditType.NoEdit
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.Colour).FormatString = "" 'color
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.Colour).EditType = EditType.NoEdit
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.Quantity).EditType = EditType.TextBox
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.Quantity).TextAlignment = TextAlignment.Far  'qty
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.Price).FormatString = "" 'price
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.Price).Visible = False
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.PNumber).FormatString = "" 'p_number
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.PNumber).Visible = False
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.ProdATBS1).FormatString = ""
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.ProdATBS1).Visible = False
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.ProdATBS2).FormatString = ""
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.ProdATBS2).Visible = False
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.ProdATBS3).FormatString = ""
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.ProdATBS3).Visible = False
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.ProdATBS4).FormatString = ""
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.ProdATBS4).Visible = False
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.ProdATBS5).FormatString = ""
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.ProdATBS5).Visible = False
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.ProdATBS6).FormatString = ""
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.ProdATBS6).Visible = False
        ' The decimal places come from gintQtyRound. With 0 the format is "###,###,##0"; with 2 it
        ' is "###,###,##0.00", because New String builds gintQtyRound zeros after the point.
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.Discount).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & (New String("0"c, gintQtyRound))) 'discount
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.Discount).TextAlignment = TextAlignment.Far
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.Discount).Visible = False
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.Previos_Price).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & (New String("0"c, gintQtyRound))) 'Price
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.Previos_Price).TextAlignment = TextAlignment.Far
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.Previos_Price).Visible = False


        ' Captions are applied after formatting and before the product_code_only override below.
        ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

        ' In product-code-only mode, size and colour are always hidden. Otherwise they are shown
        ' here, and chkShowDetail_CheckedChanged may hide them again afterwards.
        If CBool(GetSystemConfigurationValue("product_code_only")) Then
            grdAllRecords.RootTable.Columns(EnumGridBarcodes.Size).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridBarcodes.Colour).Visible = False
        Else
            grdAllRecords.RootTable.Columns(EnumGridBarcodes.Size).Visible = True
            grdAllRecords.RootTable.Columns(EnumGridBarcodes.Colour).Visible = True
        End If

        ' This sum feeds the total row and also the check in btnGenerateBarcode_Click that refuses
        ' to print when the total quantity is zero.
        grdAllRecords.RootTable.Columns(EnumGridBarcodes.Quantity).AggregateFunction = AggregateFunction.Sum

    End Sub

    ''' <summary>
    ''' The form is view-only. Every record button is disabled and navigation is set as in View
    ''' whatever Mode is passed. Errors are rethrown to the caller, which is the Load handler, and
    ''' it shows the message.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try


            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.View)
            Me.grdAllRecords.Enabled = True


            ' NameValueCollection returns Nothing for a missing key, so a control name absent from
            ' the security list means the user lacks that right.
            If mobjControlList("btnExport") Is Nothing Then
                Me.UiCtrlGridBar1.btnExport.Enabled = False
            End If

            If mobjControlList("btnPrint") Is Nothing Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    ''' <summary>
    ''' Binds the line item list, the shop combo and the template combo. The line item and shop
    ''' tables are copies of the cached tables, so removing a row here does not change the shared
    ''' cache.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Dim vDtData As DataTable
        Dim vShop As New DataTable
        Try
            vDtData = DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants.hshLineItems.ToString), DataTable).Copy
            ' The copy's first row is left out of the line item list. If the cached table is empty
            ' this throws, and the Catch shows the message.
            vDtData.Rows.RemoveAt(0)
            Me.lstLineItems.ListItem.DisplayMember = "Line Item Name"
            Me.lstLineItems.ListItem.ValueMember = "Line Item ID"
            Me.lstLineItems.ListItem.DataSource = vDtData


            ' No shop row is removed. Callers treat shop index 0 (or -1) as "no shop" and pass 0
            ' to the data layer.
            vShop = DirectCast(gObjMyAppHashTable(EnumHashTableKeyConstants.hshShops.ToString), DataTable).Copy

            cboShops.DisplayMember = "Shop Name"
            cboShops.ValueMember = "Shop ID"
            cboShops.DataSource = vShop

            'Barcode List for combo Selection
            Dim dcardata1 As DataTable
            ' Templates are ordered by is_active descending, so active templates come first and
            ' the combo starts on one of them. The selected row, as a DataRowView, is what both
            ' generate handlers pass to ProductDAL.GetProductBarcode.
            Dim strSql1 As String = "SELECT barcode_name, image_name, rpt_file_name, with_size_color, is_active, no_of_rows, no_of_columns,left_margin, top_margin, max_product_code, default_left_margin, default_right_margin From tblTemplateProductBarcode order by  is_active desc"

            dcardata1 = New DAL.DALReports().GetDataTable(strSql1, Nothing, CommandType.Text)
            ddlbarcodes.DisplayMember = "barcode_name"
            ddlbarcodes.ValueMember = "barcode_name"
            ddlbarcodes.DataSource = dcardata1

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            vDtData = Nothing
            vShop = Nothing

        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub


    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    ''' <summary>
    ''' Sets the detail checkbox from "Product_Detail". Setting Checked can raise CheckedChanged,
    ''' but that handler exits while the grid is empty. Product-code-only mode hides the size and
    ''' combination selectors.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            chkShowDetail.Checked = CBool(GetSystemConfigurationValue("Product_Detail"))
            If CBool(GetSystemConfigurationValue("product_code_only")) Then
                grpBoxSizes.Visible = False
                lstSizes.Visible = False
                grpBoxCombinations.Visible = False
                lstCombinations.Visible = False
            Else
                grpBoxSizes.Visible = True
                lstSizes.Visible = True
                grpBoxCombinations.Visible = True
                lstCombinations.Visible = True
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only Edit enables the navigation buttons. New and View disable them, and any other mode
    ''' leaves them unchanged.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try

            If Mode = EnumDataMode.New Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.View Then

                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function
#End Region

#Region "Form Load/Key Down"

    Private Sub frmProductBarcodes_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' Closes the criteria panel without running a selection.
    ''' </summary>
    Private Sub btnProductCancel_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProductCancel.Click
        Try
            grpProdCtrlContainer.Visible = False
            ctrlProductSelection.Visible = False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' VB's "=" binds tighter than "And", so each test reads as e.Control And (e.KeyCode = key).
    ''' Each shortcut acts only if its button is enabled. Because ApplySecurity disables Save,
    ''' Update, Delete and New, only Ctrl+X (when btnExit is enabled) has an effect; Ctrl+E does
    ''' nothing.
    ''' </summary>
    Private Sub frmProductBarcodes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            If e.Control And e.KeyCode = Keys.S Then
                'Save

                If btnSave.Enabled = True Then
                    Call Save("")
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then
                'UPDATE

                If btnUpdate.Enabled = True Then
                    Call Update()
                End If

            ElseIf e.Control And e.KeyCode = Keys.D Then
                'DELETE record

                If btnDelete.Enabled = True Then
                    Call Delete()
                End If

            ElseIf e.Control And e.KeyCode = Keys.N Then
                'NEW

                If btnNew.Enabled = True Then
                    Call ReSetControls()
                End If

            ElseIf e.Control And e.KeyCode = Keys.E Then
                'EXPORT

            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then Me.Close()
            Else
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try


    End Sub


    ''' <summary>
    ''' The order matters. The security list must exist before ApplySecurity reads it, and combos
    ''' are filled before configuration settings are applied. The detail handler is called with an
    ''' empty grid, so it returns at once, and the criteria panel starts hidden.
    ''' </summary>
    Private Sub frmProductBarcodes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)

            Call FillCombos()
            Call SetConfigurationBaseSetting()
            Me.ctrlProductSelection.ConfigureControl()
            Me.UiCtrlProductCode2.txtProductCode.Mask = GetProductCodeMask(False)
            Call ApplySecurity(EnumDataMode.View)
            Me.UiCtrlProductCode1.txtProductCode.Mask = GetProductCodeMask(False)
            chkShowDetail_CheckedChanged(Me.chkShowDetail, Nothing)
            grpProdCtrlContainer.Visible = False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmProductBarcodes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub

    ''' <summary>
    ''' All record buttons, Exit and Cancel simply close the form. btnCancel also has
    ''' btnProductCancel_Click attached.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnUpdate.Click, btnDelete.Click, btnNew.Click, btnExit.Click, btnCancel.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Reloads the product and size lists for every selected line item (SelectedIDs is a string of
    ''' IDs). When the selection becomes empty, the previous product and size lists stay as they
    ''' were. The Finally block restores the cursor on both paths.
    ''' </summary>
    Private Sub lstLineItems_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstLineItems.SelectedIndexChaned
        Try
            If Me.lstLineItems.SelectedIDs.Length > 0 Then
                Dim dttProductCodeReturn As DataTable
                Dim dttSizeReturn As DataTable
                Dim objDAL As New DAL.ProductBarcodesDAL

                Me.Cursor = Cursors.WaitCursor

                dttProductCodeReturn = objDAL.GetProductsByLineItemIds(Me.lstLineItems.SelectedIDs)
                Me.lstProductCode.ListItem.DisplayMember = "Product_number"
                Me.lstProductCode.ListItem.ValueMember = "product_id"
                Me.lstProductCode.ListItem.DataSource = dttProductCodeReturn

                dttSizeReturn = objDAL.GetSizesByLineItemIds(Me.lstLineItems.SelectedIDs)
                Me.lstSizes.ListItem.DisplayMember = "Sizes"
                Me.lstSizes.ListItem.ValueMember = "size_id"
                Me.lstSizes.ListItem.DataSource = dttSizeReturn

                Me.Cursor = Cursors.Arrow
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            ShowErrorMessage(ex.Message)
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' Opens the attribute search for the first selected line item. On OK, it replaces the product
    ''' list with the query result.
    ''' </summary>
    Private Sub lstProductCode_Magnifire(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstProductCode.Magnifire
        Dim frmProductSearchHelp As frmAttributeSelectionHelp
        Dim dtTable As DataTable
        Try

            If Me.lstLineItems.ListItem.SelectedItems.Count <= 0 Then
                Return
            End If

            Me.Cursor = Cursors.WaitCursor
            frmProductSearchHelp = New frmAttributeSelectionHelp(CStr(lstLineItems.ListItem.SelectedValue))
            ApplyStyleSheet(frmProductSearchHelp, EnumProjectForms.frmSearchedProducts, "Form")
            Me.Cursor = Cursors.Arrow

            If frmProductSearchHelp.ShowDialog = DialogResult.OK Then

                ' The dialog's WhereClause is appended straight after the select list, so it must
                ' also carry the FROM part. Display text is "(" + number + ")   " + name; for
                ' example, number P1 and name Shirt give "(P1)   Shirt".
                Dim str As String = " SELECT DISTINCT '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name as [Product_number], tblDefProducts.product_id" & frmProductSearchHelp.WhereClause & " ORDER BY '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name"
                Dim objDALReports As New DALReports
                dtTable = objDALReports.GetDataTable(str)

                Me.lstProductCode.ListItem.DisplayMember = "Product_number"
                Me.lstProductCode.ListItem.ValueMember = "product_id"
                Me.lstProductCode.ListItem.DataSource = dtTable


            End If
            frmProductSearchHelp.Dispose()
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            ShowErrorMessage(ex.Message)
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when no product is selected. Otherwise it reloads combinations for all selected
    ''' product IDs.
    ''' </summary>
    Private Sub lstProductCode_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstProductCode.SelectedIndexChaned
        If Me.lstProductCode.ListItem.SelectedIndex = -1 Then Exit Sub
        Try
            Dim dttReturn As DataTable
            Dim objDAL As New DAL.ProductBarcodesDAL

            Me.Cursor = Cursors.WaitCursor
            dttReturn = objDAL.GetCombinationsByProductIds(Me.lstProductCode.SelectedIDs)
            Me.lstCombinations.ListItem.DisplayMember = "Comb"
            Me.lstCombinations.ListItem.ValueMember = "combinition_id"
            Me.lstCombinations.ListItem.DataSource = dttReturn

            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            ShowErrorMessage(ex.Message)
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' Fills the grid from the list selections. Line item, product and size are required and are
    ''' checked in that order; combinations may be empty.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            Dim dtbTable As DataTable
            Dim lstobjProductInfo As Model.ProductBarcode
            Dim objDal As DAL.ProductBarcodesDAL
            Dim barcodeConfiguration As Boolean
            Dim mboolKhadiBarcode As Boolean

            If Me.lstLineItems.SelectedIDs.Trim.Length <= 0 Then
                ShowValidationMessage(GetMessageString("gMsgLineItemValidation"))
                lstLineItems.Focus()
                Exit Sub
            ElseIf Me.lstProductCode.SelectedIDs.Trim.Length <= 0 Then
                ShowValidationMessage(GetMessageString("gMsgSelectPrdValidation"))
                lstProductCode.Focus()
                Exit Sub
            ElseIf Me.lstSizes.SelectedIDs.Trim.Length <= 0 Then
                ShowValidationMessage(GetMessageString("gMsgSizeReqValidation"))
                lstSizes.Focus()
                Exit Sub
            End If


            ' Replacing existing rows needs a confirmation, with No as the default button. An
            ' empty grid skips the question, because dgResult starts as Yes.
            Dim dgResult As DialogResult = DialogResult.Yes
            If Me.grdAllRecords.RecordCount > 0 Then
                dgResult = ShowConfirmationMessage("Are you sure to refill the grid", MessageBoxDefaultButton.Button2)
            End If

            If dgResult <> Windows.Forms.DialogResult.Yes Then
                Return
            End If

            dtbTable = New DataTable
            objDal = New DAL.ProductBarcodesDAL
            lstobjProductInfo = New Model.ProductBarcode
            barcodeConfiguration = False
            mboolKhadiBarcode = False

            lstobjProductInfo = (New DAL.ProductDAL).GetProductBarcode(CType(ddlbarcodes.SelectedItem, System.Data.DataRowView))

            ' The template's report file name picks the mode. "rptBarcodewithDiscount.rpt" sets
            ' barcodeConfiguration, "rptZebraLabel_Khadi.rpt" sets mboolKhadiBarcode, and any
            ' other name leaves both False.
            If lstobjProductInfo.RptFileName = "rptBarcodewithDiscount.rpt" Then
                barcodeConfiguration = True
            ElseIf lstobjProductInfo.RptFileName = "rptZebraLabel_Khadi.rpt" Then
                mboolKhadiBarcode = True
            Else : barcodeConfiguration = False
            End If

            Me.Cursor = Cursors.WaitCursor
            ' The shop value is passed only for index above 0; otherwise 0 is passed. IIf
            ' evaluates both branches, so SelectedValue is read even when it is not used.
            dtbTable = objDal.GenerateReport(Me.lstLineItems.SelectedIDs, Me.lstProductCode.SelectedIDs, Me.lstSizes.SelectedIDs, Me.lstCombinations.SelectedIDs, "", CType(IIf(Me.cboShops.SelectedIndex > 0, Me.cboShops.SelectedValue, 0), Integer), barcodeConfiguration, mboolKhadiBarcode)
            Me.grdAllRecords.DataSource = dtbTable
            ' The new table replaces the columns, so ApplyGridSettings must follow. Discount
            ' visibility is set after that call because ApplyGridSettings hides the column.
            Me.grdAllRecords.RetrieveStructure()

            Call ApplyGridSettings()

            If barcodeConfiguration Then
                grdAllRecords.RootTable.Columns(EnumGridBarcodes.Discount).Visible = True
            Else : grdAllRecords.RootTable.Columns(EnumGridBarcodes.Discount).Visible = False
            End If

            ' Reapplies the detail choice, since ApplyGridSettings reset the name, size and colour
            ' visibility.
            chkShowDetail_CheckedChanged(Me.chkShowDetail, Nothing)
            Me.Cursor = Cursors.Arrow

            If grdAllRecords.RecordCount = 0 Then
                ShowInformationMessage(GetMessageString("gMsgNoDataFoundForBarcode"))
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            ShowErrorMessage(ex.Message)
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub


    ''' <summary>
    ''' Prints labels for the grid rows. It needs at least one row and a nonzero Qty total: rows
    ''' with Qty 0, 0, 0 are refused, while 0, 2, 0 passes.
    ''' </summary>
    Private Sub btnGenerateBarcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateBarcode.Click
        Try
            If grdAllRecords.RecordCount = 0 Then
                ShowValidationMessage(GetMessageString("gMsgGenerateReportValidation"))
                Exit Sub
            ElseIf Me.grdAllRecords.GetTotal(Me.grdAllRecords.RootTable.Columns(EnumGridBarcodes.Quantity), AggregateFunction.Sum) = 0 Then
                ShowValidationMessage(GetMessageString("gMsgEnterQtyValidation"))
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            Dim lstobjProductInfo As New Model.ProductBarcode
            Dim dtbTable As New DataTable
            lstobjProductInfo = (New DAL.ProductDAL).GetProductBarcode(CType(ddlbarcodes.SelectedItem, System.Data.DataRowView))
            ' This is the grid's own bound table, not a copy, so quantities entered in the grid
            ' reach FillBarcodeData along with the template and both mode flags.
            dtbTable = DirectCast(grdAllRecords.DataSource, DataTable)
            'Check barcode type(quantity, price) then pass it in Fillbarcode data 
            Dim barcodeConfiguration As Boolean = False
            Dim mboolKhadiBarcode As Boolean = False
            If lstobjProductInfo.RptFileName = "rptBarcodewithDiscount.rpt" Then
                barcodeConfiguration = True

            ElseIf lstobjProductInfo.RptFileName = "rptZebraLabel_Khadi.rpt" Then
                mboolKhadiBarcode = True
            Else
                barcodeConfiguration = False
            End If
            Call DAL.ProductBarcodesDAL.FillBarcodeData(dtbTable, lstobjProductInfo, barcodeConfiguration, mboolKhadiBarcode)

            Dim report As rptViewer
            Dim dctReportParameters As New Hashtable
            Dim htbRptFormulas As New Hashtable
            ' A non-numeric report file name opens the report viewer. A numeric one is treated as
            ' a device template number: for example, "3" calls PrintBarcode(3).
            If IsNumeric(lstobjProductInfo.RptFileName) = False Then
                dctReportParameters.Add("ReportPath", "\Purchase\" + lstobjProductInfo.RptFileName)
                If mobjControlList("btnPrint") Is Nothing Then
                    dctReportParameters.Add("PrintRights", "False")
                Else
                    dctReportParameters.Add("PrintRights", "True")
                End If
                If mobjControlList("btnExport") Is Nothing Then
                    dctReportParameters.Add("ExportRights", "False")
                Else
                    dctReportParameters.Add("ExportRights", "True")
                End If

                ' Without preview, the "Print Option" formula is set to "P". With preview, the key
                ' is not added at all.
                If Me.chkBarcodePrintPreview.Checked = False Then
                    htbRptFormulas.Add("Print Option", "P")
                End If
                ' Left and top margins come from the template's own values, but the right margin
                ' comes from DefaultRightMargin.
                htbRptFormulas.Add("Left Margin", lstobjProductInfo.LeftMargin)
                htbRptFormulas.Add("Right Margin", lstobjProductInfo.DefaultRightMargin)
                htbRptFormulas.Add("Top Margin", lstobjProductInfo.TopMargin)

                ' The report parameters and formulas are handed over through the shared
                ' application hashtable under the report keys.
                gObjMyAppHashTable.Add(EnumHashTableKeyConstants.hshReportParam, dctReportParameters)
                gObjMyAppHashTable.Add(EnumHashTableKeyConstants.hshReportOptions, htbRptFormulas)

                ' Hashtable is a reference type, so this entry, added after the table was stored,
                ' is still visible through the stored reference.
                dctReportParameters.Add("blnEnablePointInValue", gintAmountRound)


                Me.Cursor = Cursors.Arrow
                report = New rptViewer
                report.Text = Me.Text
                report.Show()


            Else
                Dim objPrintingDevice As New BarcodePrinting()
                objPrintingDevice.PrintBarcode(CInt(lstobjProductInfo.RptFileName))
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            ShowErrorMessage(ex.Message)
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' Scanned or typed codes go through here. The matching product item is fetched; if the grid
    ''' already holds it, its Qty rises by one, otherwise a new row with Qty 1 is added. Scanning
    ''' the same code three times gives one row with Qty 3.
    ''' </summary>
    Private Sub UiCtrlProductCode1_GetProduct(ByVal sender As uiCtrlProductCode) Handles UiCtrlProductCode1.GetProduct
        Try
            Dim intQty As Integer = 1
            Dim dtbTable, dttReport As DataTable
            Dim drRow As DataRow
            Dim objDal As DAL.ProductBarcodesDAL
            dttReport = New DataTable
            objDal = New DAL.ProductBarcodesDAL
            Me.Cursor = Cursors.WaitCursor
            dttReport = objDal.GenerateReport(UiCtrlProductCode1.LineItemID.ToString, UiCtrlProductCode1.ProductID.ToString, UiCtrlProductCode1.SizeID.ToString, UiCtrlProductCode1.CombinitionID.ToString, "", CType(IIf(Me.cboShops.SelectedIndex > 0, Me.cboShops.SelectedValue, 0), Integer), False, False)


            If dttReport.Rows.Count = 0 Then
                ShowInformationMessage(GetMessageString("gMsgNoDataFoundForBarcode"))
                ' Exit Try jumps to Finally, so the cursor is still restored.
                Exit Try
            End If
            ' When the grid has never been bound, a 16-column table is built in EnumGridBarcodes
            ' order. Qty is typed Long so the grid's Sum aggregates it as a number.
            If Me.grdAllRecords.DataSource Is Nothing Then
                dtbTable = New DataTable
                dtbTable.Columns.Add(New DataColumn("Product_Item_ID"))
                dtbTable.Columns.Add(New DataColumn("Product Code"))
                dtbTable.Columns.Add(New DataColumn("Product Name"))
                dtbTable.Columns.Add(New DataColumn("Size"))
                dtbTable.Columns.Add(New DataColumn("Colour"))
                dtbTable.Columns.Add(New DataColumn("Qty", GetType(Long)))
                dtbTable.Columns.Add(New DataColumn("product_price"))
                dtbTable.Columns.Add(New DataColumn("Product_number"))
                dtbTable.Columns.Add(New DataColumn("Atbs1"))
                dtbTable.Columns.Add(New DataColumn("Atbs2"))
                dtbTable.Columns.Add(New DataColumn("Atbs3"))
                dtbTable.Columns.Add(New DataColumn("Atbs4"))
                dtbTable.Columns.Add(New DataColumn("Atbs5"))
                dtbTable.Columns.Add(New DataColumn("Atbs6"))
                dtbTable.Columns.Add(New DataColumn("Discount"))
                dtbTable.Columns.Add(New DataColumn("PrePrice"))

            Else
                dtbTable = CType(Me.grdAllRecords.DataSource, DataTable).Copy
            End If
            If grdAllRecords.RecordCount > 0 Then
                ' Column 0 of each grid row is compared with the fetched Product_Item_Id. The edit
                ' goes to the currently bound table, and Exit Sub discards the copy made above.
                For Each i As GridEXRow In grdAllRecords.GetRows
                    If i.Cells.Item(0).Value = dttReport.Rows.Item(0)("Product_Item_Id") Then
                        i.BeginEdit()
                        i.Cells.Item(EnumGridBarcodes.Quantity).Value = CInt(i.Cells.Item(EnumGridBarcodes.Quantity).Value) + 1
                        i.EndEdit()
                        Exit Sub
                    End If
                Next
            End If

            ' Columns are copied by position 0 to 15, except Qty, so GenerateReport must return
            ' its columns in the same order as this table.
            drRow = dtbTable.NewRow
            drRow(0) = dttReport.Rows.Item(0)(0)
            drRow(1) = dttReport.Rows.Item(0)(1)
            drRow(2) = dttReport.Rows.Item(0)(2)
            drRow(3) = dttReport.Rows.Item(0)(3)
            drRow(4) = dttReport.Rows.Item(0)(4)
            drRow(5) = intQty
            drRow(6) = dttReport.Rows.Item(0)(6)
            drRow(7) = dttReport.Rows.Item(0)(7)
            drRow(8) = dttReport.Rows.Item(0)(8)
            drRow(9) = dttReport.Rows.Item(0)(9)
            drRow(10) = dttReport.Rows.Item(0)(10)
            drRow(11) = dttReport.Rows.Item(0)(11)
            drRow(12) = dttReport.Rows.Item(0)(12)
            drRow(13) = dttReport.Rows.Item(0)(13)
            drRow(14) = dttReport.Rows.Item(0)(14)
            drRow(15) = dttReport.Rows.Item(0)(15)
            dtbTable.Rows.Add(drRow)
            ' Rows are accepted before rebinding. Replacing the data source needs
            ' RetrieveStructure and ApplyGridSettings again.
            dtbTable.AcceptChanges()
            Me.grdAllRecords.DataSource = dtbTable
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
            grdAllRecords.UpdateData()
            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            ShowErrorMessage(ex.Message)
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub


    ''' <summary>
    ''' Shows or hides the product name, and also size and colour unless product-code-only mode is
    ''' set. It exits while the grid is empty, because its columns may not exist yet. Grid rebuilds
    ''' call it directly to reapply the choice.
    ''' </summary>
    Private Sub chkShowDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowDetail.CheckedChanged
        Try
            If grdAllRecords.RecordCount = 0 Then Exit Sub

            grdAllRecords.RootTable.Columns(EnumGridBarcodes.ProductName).Visible = chkShowDetail.Checked
            If Not CBool(GetSystemConfigurationValue("product_code_only")) Then
                Me.grdAllRecords.RootTable.Columns(EnumGridBarcodes.Size).Visible = chkShowDetail.Checked
                Me.grdAllRecords.RootTable.Columns(EnumGridBarcodes.Colour).Visible = chkShowDetail.Checked
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub grdAllRecords_CellUpdated(ByVal sender As Object, ByVal e As ColumnActionEventArgs) Handles grdAllRecords.CellUpdated

        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A cell cleared to DBNull falls back to its value before the edit, so Qty cannot be left
    ''' blank: erasing 4 keeps 4.
    ''' </summary>
    Private Sub grdAllRecords_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles grdAllRecords.UpdatingCell
        Try
            If IsDBNull(e.Value) Then
                e.Value = e.InitialValue
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Index 0 clears sorting. "Size" sorts by the Size column and "Combinations" by the Colour
    ''' column; any other item clears the keys without adding one.
    ''' </summary>
    Private Sub cboSortOn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSortOn.SelectedIndexChanged
        Try
            If Me.cboSortOn.SelectedIndex > 0 Then
                Me.Cursor = Cursors.WaitCursor
                Me.grdAllRecords.RootTable.SortKeys.Clear()
                If Me.cboSortOn.SelectedItem = "Size" Then
                    Me.grdAllRecords.RootTable.SortKeys.Add(New GridEXSortKey(Me.grdAllRecords.RootTable.Columns(EnumGridBarcodes.Size)))
                ElseIf Me.cboSortOn.SelectedItem = "Combinations" Then
                    Me.grdAllRecords.RootTable.SortKeys.Add(New GridEXSortKey(Me.grdAllRecords.RootTable.Columns(EnumGridBarcodes.Colour)))
                End If
                Me.Cursor = Cursors.Arrow
            Else
                Me.grdAllRecords.RootTable.SortKeys.Clear()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            ShowErrorMessage(ex.Message)
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' Selects this product's line item, product, size and combination in the four lists. Each list
    ''' is cleared and switched to single selection while its value is set, then returned to
    ''' MultiSimple. Values are set in the same order as the cascade of the selection handlers.
    ''' </summary>
    Private Sub UiCtrlProductCode2_GetProduct(ByVal sender As uiCtrlProductCode) Handles UiCtrlProductCode2.GetProduct
        Try
            Me.Cursor = Cursors.WaitCursor

            Me.lstLineItems.DeSelect()
            Me.lstProductCode.DeSelect()
            Me.lstSizes.DeSelect()
            Me.lstCombinations.DeSelect()

            Me.lstLineItems.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One
            Me.lstProductCode.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One
            Me.lstSizes.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One
            Me.lstCombinations.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.One

            Me.lstLineItems.ListItem.SelectedValue = UiCtrlProductCode2.LineItemID
            Me.lstProductCode.ListItem.SelectedValue = Me.UiCtrlProductCode2.ProductID
            Me.lstSizes.ListItem.SelectedValue = Me.UiCtrlProductCode2.SizeID
            Me.lstCombinations.ListItem.SelectedValue = Me.UiCtrlProductCode2.CombinitionID


            Me.lstLineItems.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
            Me.lstProductCode.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
            Me.lstSizes.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
            Me.lstCombinations.ListItem.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple

            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' Opens the multi-criteria selection panel over the form.
    ''' </summary>
    Private Sub btnProductsQriteria_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProductsMultiProd.Click
        Try
            Me.grpProdCtrlContainer.Visible = True
            Me.ctrlProductSelection.Visible = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Hides the criteria panel when the form's Cancel is pressed.
    ''' </summary>
    Private Sub btnProductCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            grpProdCtrlContainer.Visible = False
            ctrlProductSelection.Visible = False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only while the panel is visible, and hides the panel first. If none of category, line
    ''' items, product group, var1 or var4 has a selection, it returns; Finally still ends the
    ''' progress bar.
    ''' </summary>
    Private Sub btnProductExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProductExecute.Click


        Try
            If grpProdCtrlContainer.Visible Then

                Me.grpProdCtrlContainer.Visible = False
                Me.ctrlProductSelection.Visible = False
                If (Me.ctrlProductSelection.lstCategory.SelectedItems.Trim = String.Empty Or Me.ctrlProductSelection.lstCategory.SelectedItems.Trim = "") _
                AndAlso (Me.ctrlProductSelection.lstLineItems.SelectedItems.Trim = String.Empty Or Me.ctrlProductSelection.lstLineItems.SelectedItems.Trim = "") _
                AndAlso (Me.ctrlProductSelection.lstProductGroup.SelectedItems.Trim = String.Empty Or Me.ctrlProductSelection.lstProductGroup.SelectedItems.Trim = "") _
                AndAlso (Me.ctrlProductSelection.lstProductVar1.SelectedItems.Trim = String.Empty Or Me.ctrlProductSelection.lstProductVar1.SelectedItems.Trim = "") _
                AndAlso (Me.ctrlProductSelection.lstProductVar4.SelectedItems.Trim = String.Empty Or Me.ctrlProductSelection.lstProductVar4.SelectedItems.Trim = "") Then
                    Return
                End If


                ShowProgressBar("Loading Selected Products,please wait", Me)
                Application.DoEvents()


                ' Appending runs only on a grid with rows, and the grid keeps rows afterwards. So
                ' the second check adds a fresh list only when the grid started empty.
                If Me.grdAllRecords.RecordCount > 0 Then
                    Call AppendMultipleProducts()

                End If

                If grdAllRecords.RecordCount = 0 Then
                    Call AddMultipleProducts()
                End If
                Application.DoEvents()

            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            EndProgressBar(Me)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as UiCtrlProductCode1_GetProduct, but a new table gets 14 columns and a Double
    ''' Qty. Qty is addressed by position 5, and errors are rethrown to the caller.
    ''' </summary>
    Private Sub AppendProductListToGrid()
        Try
            Dim drRow As DataRow
            Dim dtbTable, dttReport As DataTable
            Dim objDAL As DAL.ProductBarcodesDAL
            dttReport = New DataTable
            objDAL = New DAL.ProductBarcodesDAL
            Me.Cursor = Cursors.WaitCursor
            dttReport = objDAL.GenerateReport(UiCtrlProductCode1.LineItemID.ToString, UiCtrlProductCode1.ProductID.ToString, UiCtrlProductCode1.SizeID.ToString, UiCtrlProductCode1.CombinitionID.ToString, "", CType(IIf(Me.cboShops.SelectedIndex > 0, Me.cboShops.SelectedValue, 0), Integer), False, False)


            If dttReport.Rows.Count = 0 Then
                ShowInformationMessage(GetMessageString("gMsgNoDataFoundForBarcode"))
                Exit Sub
            End If

            If Me.grdAllRecords.DataSource Is Nothing Then
                dtbTable = New DataTable
                dtbTable.Columns.Add(New DataColumn("Product_Item_ID"))
                dtbTable.Columns.Add(New DataColumn("Product Code"))
                dtbTable.Columns.Add(New DataColumn("Product Name"))
                dtbTable.Columns.Add(New DataColumn("Size"))
                dtbTable.Columns.Add(New DataColumn("Colour"))
                dtbTable.Columns.Add(New DataColumn("Qty", GetType(Double)))
                dtbTable.Columns.Add(New DataColumn("product_price"))
                dtbTable.Columns.Add(New DataColumn("Product_number"))
                dtbTable.Columns.Add(New DataColumn("Atbs1"))
                dtbTable.Columns.Add(New DataColumn("Atbs2"))
                dtbTable.Columns.Add(New DataColumn("Atbs3"))
                dtbTable.Columns.Add(New DataColumn("Atbs4"))
                dtbTable.Columns.Add(New DataColumn("Atbs5"))
                dtbTable.Columns.Add(New DataColumn("Atbs6"))
            Else
                dtbTable = CType(Me.grdAllRecords.DataSource, DataTable).Copy
            End If
            If grdAllRecords.RecordCount > 0 Then
                For Each i As GridEXRow In grdAllRecords.GetRows
                    If i.Cells.Item(0).Value = dttReport.Rows.Item(0)("Product_Item_Id") Then
                        i.BeginEdit()
                        i.Cells.Item(5).Value = CInt(i.Cells.Item(5).Value) + 1
                        i.EndEdit()
                        Exit Sub
                    End If
                Next
            End If

            drRow = dtbTable.NewRow
            drRow(0) = dttReport.Rows.Item(0)(0)
            drRow(1) = dttReport.Rows.Item(0)(1)
            drRow(2) = dttReport.Rows.Item(0)(2)
            drRow(3) = dttReport.Rows.Item(0)(3)
            drRow(4) = dttReport.Rows.Item(0)(4)
            drRow(5) = 1
            drRow(6) = dttReport.Rows.Item(0)(6)
            drRow(7) = dttReport.Rows.Item(0)(7)
            drRow(8) = dttReport.Rows.Item(0)(8)
            drRow(9) = dttReport.Rows.Item(0)(9)
            drRow(10) = dttReport.Rows.Item(0)(10)
            drRow(11) = dttReport.Rows.Item(0)(11)
            drRow(12) = dttReport.Rows.Item(0)(12)
            drRow(13) = dttReport.Rows.Item(0)(13)
            dtbTable.Rows.Add(drRow)
            dtbTable.AcceptChanges()
            Me.grdAllRecords.DataSource = dtbTable
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
            grdAllRecords.UpdateData()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Merges the criteria results into the bound table in place. A result whose Product_Item_Id is
    ''' already present raises that row's Qty by one; otherwise a row with Qty 1 is added. Grid A(2)
    ''' with results A, B gives A(3) and B(1).
    ''' </summary>
    Private Sub AppendMultipleProducts()
        Dim dttCriteriaReturn As DataTable
        Dim drw As DataRow
        Dim strWhereClause As String = String.Empty
        Dim intRowCounter As Integer
        Dim dtbaddedProducts As DataTable
        Dim strSql As String
        Dim boolFound As Boolean = False
        Dim objdal As DAL.ProductBarcodesDAL

        Dim dtbaddedPrdctCount As DataRow
        Try
            ' The selection control's WhereString follows a " Where " prefix and goes to
            ' GetProductList together with the shop.
            strWhereClause = " Where " & Me.ctrlProductSelection.WhereString


            dtbaddedProducts = New DataTable
            dtbaddedProducts = CType(Me.grdAllRecords.DataSource, DataTable)
            dtbaddedProducts.AcceptChanges()

            objdal = New DAL.ProductBarcodesDAL

            dttCriteriaReturn = objdal.GetProductList(CType(IIf(Me.cboShops.SelectedIndex > 0, Me.cboShops.SelectedValue, 0), Integer), strWhereClause)


            For intRowCounter = 0 To dttCriteriaReturn.Rows.Count - 1
                If Me.grdAllRecords.RecordCount > 0 Then
                    boolFound = False

                    ' Rows added earlier in this loop are in the same table, so a duplicate within
                    ' one result set raises that new row's Qty instead of adding it twice.
                    For Each dtbaddedPrdctCount In dtbaddedProducts.Rows
                        If dtbaddedPrdctCount.Item(0).ToString() = dttCriteriaReturn.Rows(intRowCounter)("Product_Item_Id").ToString() Then
                            dtbaddedPrdctCount(5) = CInt(dtbaddedPrdctCount(5)) + 1
                            boolFound = True
                            Exit For
                        End If
                    Next

                End If

                If boolFound Then Continue For

                Application.DoEvents()

                drw = dtbaddedProducts.NewRow
                drw("Product_Item_ID") = dttCriteriaReturn.Rows(intRowCounter)("Product_Item_ID").ToString
                drw("Product Code") = dttCriteriaReturn.Rows(intRowCounter)("Product Code").ToString
                drw("Product Name") = dttCriteriaReturn.Rows(intRowCounter)("Product Name").ToString
                drw("Size") = dttCriteriaReturn.Rows(intRowCounter)("Size").ToString
                drw("Colour") = dttCriteriaReturn.Rows(intRowCounter)("Colour").ToString
                drw("Qty") = 1
                drw("product_price") = dttCriteriaReturn.Rows(intRowCounter)("product_price").ToString
                drw("Product_number") = dttCriteriaReturn.Rows(intRowCounter)("Product_number").ToString
                drw("Atbs1") = dttCriteriaReturn.Rows(intRowCounter)("Atbs1").ToString
                drw("Atbs2") = dttCriteriaReturn.Rows(intRowCounter)("Atbs2").ToString
                drw("Atbs3") = dttCriteriaReturn.Rows(intRowCounter)("Atbs3").ToString
                drw("Atbs4") = dttCriteriaReturn.Rows(intRowCounter)("Atbs4").ToString
                drw("Atbs5") = dttCriteriaReturn.Rows(intRowCounter)("Atbs5").ToString
                drw("Atbs6") = dttCriteriaReturn.Rows(intRowCounter)("Atbs6").ToString
                ' A blank discount or previous price is stored as 0.0; otherwise the text value is
                ' stored.
                drw("discount") = IIf(dttCriteriaReturn.Rows(intRowCounter)("discount").ToString = "", 0.0, dttCriteriaReturn.Rows(intRowCounter)("discount").ToString)
                drw("PrePrice") = IIf(dttCriteriaReturn.Rows(intRowCounter)("PrePrice").ToString = "", 0.0, dttCriteriaReturn.Rows(intRowCounter)("PrePrice").ToString)

                dtbaddedProducts.Rows.Add(drw)
            Next

            dtbaddedProducts.AcceptChanges()


            ' The same table stays bound with unchanged columns, so Refetch is used instead of
            ' RetrieveStructure. Grid settings are still reapplied.
            Me.grdAllRecords.DataSource = dtbaddedProducts
            Me.grdAllRecords.Refetch()
            Call ApplyGridSettings()


            Application.DoEvents()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only for an empty grid. Binds the data-layer result directly and sets position 5 to 1 in
    ''' every row, so that result's sixth column must be Qty.
    ''' </summary>
    Private Sub AddMultipleProducts()
        Dim dttCriteriaReturn As DataTable
        Dim strWhereClause As String = String.Empty
        Dim objdal As DAL.ProductBarcodesDAL

        objdal = New DAL.ProductBarcodesDAL
        Try

            If Me.grdAllRecords.RecordCount > 0 Then
                Exit Sub
            End If

            strWhereClause = " Where " & Me.ctrlProductSelection.WhereString
            dttCriteriaReturn = objdal.GetProductList(CType(IIf(Me.cboShops.SelectedIndex > 0, Me.cboShops.SelectedValue, 0), Integer), strWhereClause)


            If dttCriteriaReturn.Rows.Count > 0 Then
                Dim intCnt As Integer = 0
                For intCnt = 0 To dttCriteriaReturn.Rows.Count - 1
                    Application.DoEvents()

                    dttCriteriaReturn.Rows(intCnt).Item(5) = 1
                Next
            End If
            dttCriteriaReturn.AcceptChanges()

            Me.grdAllRecords.DataSource = dttCriteriaReturn
            ' A new table is bound, so the structure is rebuilt and the grid settings are
            ' reapplied.
            Me.grdAllRecords.RetrieveStructure()

            Application.DoEvents()


            Call ApplyGridSettings()
            Application.DoEvents()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the hold checkbox state to UiCtrlProductCode1.AllowHold.
    ''' </summary>
    Private Sub chkHold_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHold.CheckedChanged
        Try
            UiCtrlProductCode1.AllowHold = chkHold.Checked
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
