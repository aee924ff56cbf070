' Sets up the shared IGeneral behaviour of the system configuration form: grid layout, the option
' lists behind its many dropdowns, input checks before saving, and button states. FillCombos loads
' each dropdown from one of three sources: a copy of a cached DataTable in
' Utility.Utility.gObjMyAppHashTable, a small table built in code, or a query through the DAL
' classes. IsValidate runs its checks in a fixed order and stops at the first failure, showing a
' message and focusing the control at fault. ReSetControls disables every navigation and edit
' button except btnUpdate, which it enables only when mobjControlList holds an entry for it.
#Region "Namespaces"
Imports Janus.Windows.GridEX
Imports Model.Configuration.CompanySetting
Imports DAL
Imports System.Data.SqlClient
Imports System.Resources
Imports System.Drawing.Printing
Imports SMSUtility
Imports Janus.Windows.Common
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Net.Mime.MediaTypeNames
Imports System.Windows.Forms

#End Region

Partial Public Class frmSystemConfiguration
    Inherits System.Windows.Forms.Form
    Implements IGeneral


#Region "Private Methods"

    ''' <summary>
    ''' Works by fixed column positions in grdAllRecords, so the bound data must keep its column
    ''' order. Columns 0, 3, 4 and 5 are hidden, columns 7 to 9 are right-aligned, and column 9's
    ''' empty FormatString shows its values without a format pattern.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        grdAllRecords.RootTable.Columns(0).Visible = False
        grdAllRecords.RootTable.Columns(3).Visible = False
        grdAllRecords.RootTable.Columns(4).Visible = False
        grdAllRecords.RootTable.Columns(5).Visible = False
        grdAllRecords.RootTable.Columns(9).FormatString = ""
        grdAllRecords.RootTable.Columns(9).TextAlignment = TextAlignment.Far
        grdAllRecords.RootTable.Columns(8).TextAlignment = TextAlignment.Far
        grdAllRecords.RootTable.Columns(7).TextAlignment = TextAlignment.Far
        grdAllRecords.RootTable.Columns(2).Width = 200

        ' Captions are looked up by form name and grid name, and come after the layout changes
        ' above; the totals row is then turned off.
        ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
        grdAllRecords.TotalRow = InheritableBoolean.False

    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    ''' <summary>
    ''' Binds every option dropdown on the form. DisplayMember and ValueMember are set before
    ''' DataSource in each block, so the control binds to the named columns as soon as the source is
    ''' assigned.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

        ' Copy keeps the cached table in the hash table untouched when its first row is removed
        ' here. The Count check avoids an exception when the cached table is empty.
        Dim dtHelpScreen As DataTable = CType(Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.HashTableStrPrintOptions.ToString), DataTable).Copy
        If dtHelpScreen.Rows.Count > 0 Then
            dtHelpScreen.Rows.RemoveAt(0)
        End If
        ddlSTRPrint.DisplayMember = "Str Print Option Title"
        ddlSTRPrint.ValueMember = "Str Print Option ID"
        ddlSTRPrint.DataSource = dtHelpScreen


        ' dtHelpScreen is reused, but each assignment is a fresh copy, so the table already bound
        ' to the previous dropdown stays with it.
        dtHelpScreen = CType(Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.HashTableProductHelpScreenValues.ToString), DataTable).Copy
        If dtHelpScreen.Rows.Count > 0 Then
            dtHelpScreen.Rows.RemoveAt(0)
        End If
        ddlProductHelp.DisplayMember = "Product Help Screen Title"
        ddlProductHelp.ValueMember = "Product Help Screen ID"
        ddlProductHelp.DataSource = dtHelpScreen


        dtHelpScreen = CType(Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.HashTableEntrySequence.ToString), DataTable).Copy
        If dtHelpScreen.Rows.Count > 0 Then
            dtHelpScreen.Rows.RemoveAt(0)
        End If
        ddlEntrySeq.DisplayMember = "Entry Sequence Title"
        ddlEntrySeq.ValueMember = "Entry Sequence ID"
        ddlEntrySeq.DataSource = dtHelpScreen

        dtHelpScreen = CType(Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.HashTableShopAccountTypeValues.ToString), DataTable).Copy
        If dtHelpScreen.Rows.Count > 0 Then
            dtHelpScreen.Rows.RemoveAt(0)
        End If
        ddlAccountType.DisplayMember = "Shop Account Type Title"
        ddlAccountType.ValueMember = "Shop Account Type ID"
        ddlAccountType.DataSource = dtHelpScreen

        dtHelpScreen = CType(Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.HashTableProductCodedataTypeValues.ToString), DataTable).Copy
        If dtHelpScreen.Rows.Count > 0 Then
            dtHelpScreen.Rows.RemoveAt(0)
        End If
        ddlProductCodeDataType.DisplayMember = "Product Code Data Type Title"
        ddlProductCodeDataType.ValueMember = "Product Code Data Type ID"
        ddlProductCodeDataType.DataSource = dtHelpScreen

        dtHelpScreen = CType(Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.HashTableRetailPriceMethodologyID.ToString), DataTable).Copy
        If dtHelpScreen.Rows.Count > 0 Then
            dtHelpScreen.Rows.RemoveAt(0)
        End If
        cmbRetailPriceMethodology.DisplayMember = "Retail Price Methodology Title"
        cmbRetailPriceMethodology.ValueMember = "Retail Price Methodology ID"
        cmbRetailPriceMethodology.DataSource = dtHelpScreen

        ' Both DataColumns are created without names, so ADO.NET names them Column1 and Column2.
        ' That is why the members below are read back from Columns.Item rather than written as
        ' literals.
        Dim dtNumbers As New DataTable
        Dim dcolNum As DataColumn
        Dim dcolStr As DataColumn
        Dim drowNumb As DataRow

        dcolNum = New DataColumn()
        dcolStr = New DataColumn()

        dtNumbers.Columns.Add(dcolNum)
        dtNumbers.Columns.Add(dcolStr)

        Dim iCtr As Integer
        ' Value and display are the same number, 0 to 4, so the selected value is the count shown.
        For iCtr = 0 To 4
            drowNumb = dtNumbers.NewRow()
            drowNumb(dtNumbers.Columns(0).ColumnName) = iCtr
            drowNumb(dtNumbers.Columns(1).ColumnName) = iCtr
            dtNumbers.Rows.Add(drowNumb)
        Next

        ddlDecimalQty.Items.Clear()
        ddlDecimalQty.DisplayMember = dtNumbers.Columns.Item(1).ColumnName.ToString
        ddlDecimalQty.ValueMember = dtNumbers.Columns.Item(0).ColumnName.ToString
        ddlDecimalQty.DataSource = dtNumbers

        Dim dtNumbersforSale As New DataTable
        Dim dcolNumforSale As DataColumn
        Dim dcolStrforSale As DataColumn
        Dim drowNumbforSale As DataRow

        dcolNumforSale = New DataColumn()
        dcolStrforSale = New DataColumn()

        dtNumbersforSale.Columns.Add(dcolNumforSale)
        dtNumbersforSale.Columns.Add(dcolStrforSale)
        ' The stored value is the row index: 0 is None, 1 is Single, 2 is Pack.
        For iSaleCtr As Integer = 0 To 2
            drowNumbforSale = dtNumbersforSale.NewRow()
            drowNumbforSale(dtNumbersforSale.Columns(0).ColumnName) = iSaleCtr
            If (iSaleCtr = 0) Then
                drowNumbforSale(dtNumbersforSale.Columns(1).ColumnName) = "None"
            ElseIf (iSaleCtr = 1) Then
                drowNumbforSale(dtNumbersforSale.Columns(1).ColumnName) = "Single"
            Else
                drowNumbforSale(dtNumbersforSale.Columns(1).ColumnName) = "Pack"
            End If
            dtNumbersforSale.Rows.Add(drowNumbforSale)
        Next

        chkDefultSaleUnit.Items.Clear()
        chkDefultSaleUnit.DisplayMember = dtNumbersforSale.Columns.Item(1).ColumnName.ToString
        chkDefultSaleUnit.ValueMember = dtNumbersforSale.Columns.Item(0).ColumnName.ToString
        chkDefultSaleUnit.DataSource = dtNumbersforSale


        Dim dtNumbersDefualtFoucs As New DataTable
        Dim dcolNumforDefualtFoucs As DataColumn
        Dim dcolStrforDefualtFoucs As DataColumn
        Dim drowNumbforDefualtFoucs As DataRow

        dcolNumforDefualtFoucs = New DataColumn()
        dcolStrforDefualtFoucs = New DataColumn()

        dtNumbersDefualtFoucs.Columns.Add(dcolNumforDefualtFoucs)
        dtNumbersDefualtFoucs.Columns.Add(dcolStrforDefualtFoucs)
        ' Same index scheme: 0 is Sales Person, 1 is Customer, 2 is Qty and Product Code.
        For iFocusCtr As Integer = 0 To 2
            drowNumbforDefualtFoucs = dtNumbersDefualtFoucs.NewRow()
            drowNumbforDefualtFoucs(dtNumbersDefualtFoucs.Columns(0).ColumnName) = iFocusCtr
            If (iFocusCtr = 0) Then
                drowNumbforDefualtFoucs(dtNumbersDefualtFoucs.Columns(1).ColumnName) = "Sales Person"
            ElseIf (iFocusCtr = 1) Then
                drowNumbforDefualtFoucs(dtNumbersDefualtFoucs.Columns(1).ColumnName) = "Customer"
            Else
                drowNumbforDefualtFoucs(dtNumbersDefualtFoucs.Columns(1).ColumnName) = "Qty and Product Code"
            End If
            dtNumbersDefualtFoucs.Rows.Add(drowNumbforDefualtFoucs)
        Next

        chkDefualtFocus.Items.Clear()
        chkDefualtFocus.DisplayMember = dtNumbersDefualtFoucs.Columns.Item(1).ColumnName.ToString
        chkDefualtFocus.ValueMember = dtNumbersDefualtFoucs.Columns.Item(0).ColumnName.ToString
        chkDefualtFocus.DataSource = dtNumbersDefualtFoucs

        Dim dtDiscountMode As New DataTable
        Dim dcolMode As DataColumn
        Dim dcolSign As DataColumn
        Dim drowMode As DataRow

        dcolMode = New DataColumn()
        dcolSign = New DataColumn()

        dtDiscountMode.Columns.Add(dcolMode)
        dtDiscountMode.Columns.Add(dcolSign)

        ' IIf gives "Value" for 0 and "Percent" for 1, so the stored discount mode is 0 or 1.
        For iModeCtr As Integer = 0 To 1
            drowMode = dtDiscountMode.NewRow()
            drowMode(dtDiscountMode.Columns(0).ColumnName) = iModeCtr
            drowMode(dtDiscountMode.Columns(1).ColumnName) = IIf(iModeCtr = 0, "Value", "Percent")
            dtDiscountMode.Rows.Add(drowMode)
        Next

        ' This is a separate table from dtNumbers even though it holds the same 0 to 4 rows. Two
        ' controls bound to one DataTable on a form share a binding position, so choosing in one
        ' dropdown would move the other.
        Dim dtNumberValue As New DataTable
        Dim dcolNum2 As DataColumn
        Dim dcolStr2 As DataColumn
        Dim drowNumb2 As DataRow

        dcolNum2 = New DataColumn()
        dcolStr2 = New DataColumn()

        dtNumberValue.Columns.Add(dcolNum2)
        dtNumberValue.Columns.Add(dcolStr2)

        For iValueCtr As Integer = 0 To 4
            drowNumb2 = dtNumberValue.NewRow()
            drowNumb2(dtNumberValue.Columns(0).ColumnName) = iValueCtr
            drowNumb2(dtNumberValue.Columns(1).ColumnName) = iValueCtr
            dtNumberValue.Rows.Add(drowNumb2)
        Next

        ddlDecimalValue.Items.Clear()
        ddlDecimalValue.DisplayMember = dtNumberValue.Columns.Item(1).ColumnName.ToString
        ddlDecimalValue.ValueMember = dtNumberValue.Columns.Item(0).ColumnName.ToString
        ddlDecimalValue.DataSource = dtNumberValue

        ddlDiscountMode.Items.Clear()
        ddlDiscountMode.DisplayMember = dtDiscountMode.Columns.Item(1).ColumnName.ToString
        ddlDiscountMode.ValueMember = dtDiscountMode.Columns.Item(0).ColumnName.ToString
        ddlDiscountMode.DataSource = dtDiscountMode

        Dim dtNumbers1 As New DataTable
        Dim dcolNum1 As DataColumn
        Dim dcolStr1 As DataColumn
        Dim drowNumb1 As DataRow

        dcolNum1 = New DataColumn()
        dcolStr1 = New DataColumn()

        dtNumbers1.Columns.Add(dcolNum1)
        dtNumbers1.Columns.Add(dcolStr1)

        ' iCtr is reused and offset by one, so the rows hold 1 to 6. For example, iCtr 0 gives 1
        ' and iCtr 5 gives 6; there is no zero entry.
        For iCtr = 0 To 5
            drowNumb1 = dtNumbers1.NewRow()
            drowNumb1(dtNumbers1.Columns(0).ColumnName) = iCtr + 1
            drowNumb1(dtNumbers1.Columns(1).ColumnName) = iCtr + 1
            dtNumbers1.Rows.Add(drowNumb1)
        Next

        ' The copy gives ddlCashDrawerPort its own binding position, apart from
        ' ddlCusotmerDisplay, for the same reason as dtNumberValue above.
        Dim dtNumbers2 As DataTable
        dtNumbers2 = dtNumbers1.Copy()

        ddlCusotmerDisplay.Items.Clear()
        ddlCusotmerDisplay.DisplayMember = dtNumbers1.Columns.Item(1).ColumnName.ToString
        ddlCusotmerDisplay.ValueMember = dtNumbers1.Columns.Item(0).ColumnName.ToString
        ddlCusotmerDisplay.DataSource = dtNumbers1

        ddlCashDrawerPort.Items.Clear()
        ddlCashDrawerPort.DisplayMember = dtNumbers2.Columns.Item(1).ColumnName.ToString
        ddlCashDrawerPort.ValueMember = dtNumbers2.Columns.Item(0).ColumnName.ToString
        ddlCashDrawerPort.DataSource = dtNumbers2

        ' Only the local reference is cleared; ddlCusotmerDisplay still holds the table through
        ' its DataSource.
        dtNumbers1 = Nothing
        ' Any exception from the block below is thrown again to the caller, so a failed lookup or
        ' query stops the whole fill.
        Try


            Dim dtNumbers4 As DataTable
            Dim dcolNum3 As DataColumn
            Dim dcolStr3 As DataColumn

            dcolNum3 = New DataColumn()
            dcolStr3 = New DataColumn()

            dtNumbers4 = New DataTable

            dtNumbers4.Columns.Add(dcolNum3)
            dtNumbers4.Columns.Add(dcolStr3)

            ' Rows hold 1 to 20, because iCtr runs 0 to 19 and one is added.
            For iCtr = 0 To 19
                drowNumb1 = dtNumbers4.NewRow()
                drowNumb1(dtNumbers4.Columns(0).ColumnName) = iCtr + 1
                drowNumb1(dtNumbers4.Columns(1).ColumnName) = iCtr + 1
                dtNumbers4.Rows.Add(drowNumb1)
            Next

            ddlMobileSMS.Items.Clear()
            ddlMobileSMS.DisplayMember = dtNumbers4.Columns.Item(1).ColumnName.ToString
            ddlMobileSMS.ValueMember = dtNumbers4.Columns.Item(0).ColumnName.ToString
            ddlMobileSMS.DataSource = dtNumbers4


            ' Each supplier dropdown gets its own copy of the cached supplier table. Unlike the
            ' cached tables above, no first row is removed here.
            cmbSupplier.DisplayMember = "Supplier Name"
            cmbSupplier.ValueMember = "Supplier ID"
            cmbSupplier.DataSource = CType(Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.HashTableSupplierValues.ToString), DataTable).Copy

            cmbOpeningSupplier.DisplayMember = "Supplier Name"
            cmbOpeningSupplier.ValueMember = "Supplier ID"
            cmbOpeningSupplier.DataSource = CType(Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.HashTableSupplierValues.ToString), DataTable).Copy

            ' Date display

            Dim dtdatedis As New DataTable
            ' Value and display are the same column, so the selected value is the format string
            ' itself. Setting SelectedIndex to 0 starts on "MMM/dd/yyyy".
            dtdatedis.Columns.Add("DateFormat", GetType(String))

            Dim mdrwdate As DataRow

            mdrwdate = dtdatedis.NewRow()
            mdrwdate(0) = "MMM/dd/yyyy"
            Dim mdrwdate1 As DataRow
            mdrwdate1 = dtdatedis.NewRow()
            mdrwdate1(0) = "MM/dd/yyyy"
            Dim mdrwdate2 As DataRow
            mdrwdate2 = dtdatedis.NewRow()
            mdrwdate2(0) = "dd/MM/yyyy"
            Dim mdrwdate3 As DataRow
            mdrwdate3 = dtdatedis.NewRow()
            mdrwdate3(0) = "dd/MMM/yyyy"

            dtdatedis.Rows.Add(mdrwdate)
            dtdatedis.Rows.Add(mdrwdate1)
            dtdatedis.Rows.Add(mdrwdate2)
            dtdatedis.Rows.Add(mdrwdate3)

            cmbDateDisplay.DisplayMember = "DateFormat"
            cmbDateDisplay.ValueMember = "DateFormat"
            cmbDateDisplay.DataSource = dtdatedis
            cmbDateDisplay.SelectedIndex = 0

            ' Both language dropdowns list the names of the EnumLanguagConstants members as plain
            ' strings, so a selection is a name rather than a number.
            cmbDefaultLanguage.DataSource = [Enum].GetNames(GetType(Utility.Utility.EnumLanguagConstants))
            cmbInputLanguage.DataSource = [Enum].GetNames(GetType(Utility.Utility.EnumLanguagConstants))

            ' Same copy-and-drop-first-row pattern as the cached tables at the start of the
            ' method.
            dtHelpScreen = CType(Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.HashTableValuesForScanningMode.ToString), DataTable).Copy
            If dtHelpScreen.Rows.Count > 0 Then
                dtHelpScreen.Rows.RemoveAt(0)
            End If
            ddlDefaultScanningMode.DisplayMember = "Scanning Mode Name"
            ddlDefaultScanningMode.ValueMember = "Scanning Mode ID"
            ddlDefaultScanningMode.DataSource = dtHelpScreen
            Dim objReports As New DALReports
            Dim dtPertroleumItems As DataTable
            ' Line items are read straight from tblDefLineItems on each fill, bound as returned,
            ' and given no placeholder row.
            Dim obj As Object = "Select field_name, line_item_id From tblDefLineItems "
            dtPertroleumItems = objReports.GetDataTable(CStr(obj))

            dllPertroleumLineItems.DisplayMember = "field_name"
            dllPertroleumLineItems.ValueMember = "line_item_id"
            dllPertroleumLineItems.DataSource = dtPertroleumItems
            dllPertroleumLineItems.Refresh()


            ' Fill combo box with the welcome screen options.

            Dim DTWelcomScreen As DataTable = New DataTable


            ' A single column serves as both value and display, so the chosen option is stored as
            ' its text. SelectedIndex 0 starts on "None".
            DTWelcomScreen.Columns.Add("WelcomScreen", GetType(String))

            Dim drnewrowsHavingDuplicateRecord1 As DataRow
            drnewrowsHavingDuplicateRecord1 = DTWelcomScreen.NewRow()
            drnewrowsHavingDuplicateRecord1(0) = "None"
            Dim drnewrowsHavingDuplicateRecord2 As DataRow
            drnewrowsHavingDuplicateRecord2 = DTWelcomScreen.NewRow()
            drnewrowsHavingDuplicateRecord2(0) = "Welcome Screen"
            Dim drnewrowsHavingDuplicateRecord3 As DataRow
            drnewrowsHavingDuplicateRecord3 = DTWelcomScreen.NewRow()
            drnewrowsHavingDuplicateRecord3(0) = "Sales And Return"
            DTWelcomScreen.Rows.Add(drnewrowsHavingDuplicateRecord1)
            DTWelcomScreen.Rows.Add(drnewrowsHavingDuplicateRecord2)
            DTWelcomScreen.Rows.Add(drnewrowsHavingDuplicateRecord3)

            cmbWelcomeScreen.DisplayMember = "WelcomScreen"
            cmbWelcomeScreen.ValueMember = "WelcomScreen"
            cmbWelcomeScreen.DataSource = DTWelcomScreen
            cmbWelcomeScreen.SelectedIndex = 0

            Dim dtLineItems As DataTable
            ' A row with ID 0 and gstrComboZeroIndexString is inserted at position 0, so the first
            ' entry stands for no line item. It is added to the returned table before binding, so
            ' it only affects this dropdown.
            dtLineItems = New DAL.LineItemDAL().GetAll("", 0, "1")
            Dim drAllLineItem As DataRow


            drAllLineItem = dtLineItems.NewRow
            drAllLineItem("Line Item ID") = 0
            drAllLineItem("Line Item Name") = gstrComboZeroIndexString
            dtLineItems.Rows.InsertAt(drAllLineItem, 0)


            ddlOrderLineItem.DisplayMember = "Line Item Name"
            ddlOrderLineItem.ValueMember = "Line Item ID"
            ddlOrderLineItem.DataSource = dtLineItems

        Catch exp As Exception
            Throw exp
        End Try

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Returns False at the first failed check after showing a message and focusing the control.
    ''' Returns True when all checks pass. Mode and Condition are not read.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

        Try

            'For the scenario where the company needs to be integrated with other software
            'If GL integration is enabled then company needs to select from the list of companies
            If chkGLIntegration.Checked = True Then
                ' The company check runs only when GL integration is both checked and enabled and
                ' ddlCompany is enabled. SelectedIndex below 1 counts index 0 as well as -1 as no
                ' choice.
                If chkGLIntegration.Enabled = True Then
                    If ddlCompany.Enabled = True Then
                        If ddlCompany.SelectedIndex < 1 Then
                            ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgSelectCompany"))
                            ddlCompany.Focus()
                            Return False
                        End If
                    End If
                End If
            End If
            ' The logical shop name is required only when the company tab is the one showing and
            ' warehouse use is checked.
            If TabSysConfig.SelectedTab.Name = TabPgCompany.Name Then
                If chkEnableWarehouse.Checked = True Then
                    If txtLogicalShopName.Text = String.Empty Then
                        ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgEnterLogicalShop"))
                        txtLogicalShopName.Focus()
                        Return False
                    End If
                End If
            End If
            ' A non-blank pattern is checked only while the product tab is selected. It must split
            ' into exactly five parts on "|" (four pipes) and contain at least one "-". For
            ' example, "1|2|3|4" gives four parts and is rejected.
            If txtWghtBarcodePattern.Text.Trim <> String.Empty Then
                If Me.TabSysConfig.SelectedTab Is TabPgProduct Then
                    If (txtWghtBarcodePattern.Text.Trim.Split("|"c).Length <> 5) Or (txtWghtBarcodePattern.Text.Trim.Split("-"c).Length < 2) Then
                        ModUtlGlobalFunctions.ShowInformationMessage("Please enter accurate value in weighted barcode pattern")
                        Me.TabSysConfig.SelectedTab = Me.TabPgProduct
                        txtWghtBarcodePattern.Focus()
                        ' Selecting the whole text lets the user retype the pattern at once.
                        txtWghtBarcodePattern.SelectAll()
                        Return False
                    End If
                End If
            End If


        Catch exp As Exception
            Throw exp
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Puts the form in a state where only updating can be done: first/next/previous/last, save,
    ''' delete and new are all disabled.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        btnFirst.Enabled = False
        btnNext.Enabled = False
        btnPrevious.Enabled = False
        btnLast.Enabled = False
        btnSave.Enabled = False
        btnDelete.Enabled = False
        btnNew.Enabled = False
        ' btnUpdate depends only on whether mobjControlList returns an entry for "btnUpdate"; when
        ' no entry is found, the button stays disabled.
        If mobjControlList("btnUpdate") Is Nothing = True Then
            btnUpdate.Enabled = False
        Else
            btnUpdate.Enabled = True
        End If

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons


    End Sub

#End Region

End Class
