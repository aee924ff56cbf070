' Compares a fixed set of expected database objects and configuration entries against what the
' connected database reports, and can insert the configuration keys and security forms that are
' missing. The expected side is read from text and XML files in the ZenbevelObjects folder under
' the application's startup path. The database side is read through ValidationsDAL. On load the
' form fills both sets of lists, then the two comparison buttons fill the missing lists from them.
' The insert buttons look each missing entry up again in the XML files, hand the full record to
' ValidationsDAL, and then disable themselves, which in turn blocks a later data validation run.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports System.Collections.Specialized
Imports ReportProcessing
Imports Utility
Public Class frmValidations
    Implements IGeneral

#Region "Constructor"
    ''' <summary>
    ''' Holds what GetFormSecurityControls returns for this form's name; it is filled once, during
    ''' Load.
    ''' </summary>
    Private mobjControlList As NameValueCollection
#End Region

#Region "Other Form Methods"

    Private Sub frmValidations_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The expected lists are filled from the files before the database lists are bound,
            ' and both must be filled before any comparison button can report anything useful.
            GetDefaultObjects()
            ' The lookup uses the form's Name property, so renaming the form changes which
            ' security entries are fetched.
            mobjControlList = GetFormSecurityControls(Me.Name)
            GetAllRecords()
            ' View mode disables the record editing buttons and, through SetNavigationButtons, all
            ' four navigation buttons, so the form stays read-only.
            ApplySecurity(Utility.Utility.EnumDataMode.View)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Zenbevel Validation Utility", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all six toolbar buttons; whichever of them is clicked, the form closes.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click, btnNew.Click, btnCancel.Click, btnDelete.Click, btnExit.Click, btnUpdate.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' retrieves default objects from the reference files.
    ''' </summary>
    ''' <remarks></remarks>
    Sub GetDefaultObjects()
        ' Any exception, such as a missing file or a key element without one of the expected
        ' attributes, skips every step after the failing one. For example, a bad RCMSKeys.xml
        ' leaves the forms list empty.
        Try

            Dim ltblRCMSKeys As DataTable

            Dim lxmlNodes As XmlNodeList, lxmlDocument As XmlDocument
            Dim lxmlElement As XmlNode

            Dim lstrAllTables(), lstrAllViews(), lstrAllFunctions(), lstrAllSPs() As String
            Dim lindex, lindex1, lindex2, lindex3 As Integer

            'read all objects in Zenbevel and store in listboxes
            lstrAllTables = System.IO.File.ReadAllLines(Application.StartupPath & "\ZenbevelObjects\tables.txt")
            For lindex = 0 To lstrAllTables.Length - 1
                lstAllTables.Items.Add(lstrAllTables(lindex))
            Next
            ' The count labels show the number of items actually added, which equals the number of
            ' lines in the file.
            lblAllTablesCount.Text = "Total: " & lstAllTables.Items.Count

            lstrAllViews = System.IO.File.ReadAllLines(Application.StartupPath & "\ZenbevelObjects\views.txt")
            For lindex1 = 0 To lstrAllViews.Length - 1
                lstAllViews.Items.Add(lstrAllViews(lindex1))
            Next
            lblAllViewsCount.Text = "Total: " & lstAllViews.Items.Count

            lstrAllSPs = System.IO.File.ReadAllLines(Application.StartupPath & "\ZenbevelObjects\procedures.txt")
            For lindex2 = 0 To lstrAllSPs.Length - 1
                lstAllSPs.Items.Add(lstrAllSPs(lindex2))
            Next
            lblAllSPsCount.Text = "Total: " & lstAllSPs.Items.Count

            lstrAllFunctions = System.IO.File.ReadAllLines(Application.StartupPath & "\ZenbevelObjects\functions.txt")
            For lindex3 = 0 To lstrAllFunctions.Length - 1
                lstAllFunctions.Items.Add(lstrAllFunctions(lindex3))
            Next
            lblAllFunctionsCount.Text = "Total: " & lstAllFunctions.Items.Count

            'Get RCMSKeysObjects from the xml file and store in datatable
            ltblRCMSKeys = New DataTable("RCMSKeys")
            ltblRCMSKeys.Columns.Add(New DataColumn("no"))
            ltblRCMSKeys.Columns.Add(New DataColumn("name"))
            ltblRCMSKeys.Columns.Add(New DataColumn("value"))

            lxmlDocument = New XmlDocument
            ' With no resolver, the document does not fetch external DTDs or entities while
            ' loading.
            lxmlDocument.XmlResolver = Nothing
            lxmlDocument.Load(Application.StartupPath & "\ZenbevelObjects\RCMSKeys.xml")
            ' Each key element must carry no, name and value attributes; if one is absent,
            ' Attributes returns Nothing and reading .Value throws.
            lxmlNodes = lxmlDocument.SelectNodes("/RCMSKeys/keys/key")
            For Each lxmlElement In lxmlNodes
                Dim drRow As DataRow = ltblRCMSKeys.NewRow
                drRow("no") = lxmlElement.Attributes("no").Value
                ' The display text combines the number and the name, e.g. no="12" and
                ' name="Timeout" give "[12] Timeout". btnValidateData_Click compares this exact
                ' text against the database list.
                drRow("name") = "[" & lxmlElement.Attributes("no").Value & "] " & lxmlElement.Attributes("name").Value
                drRow("value") = lxmlElement.Attributes("value").Value
                ltblRCMSKeys.Rows.Add(drRow)
            Next
            lstRCMSConfigAllValues.DisplayMember = "name"
            lstRCMSConfigAllValues.ValueMember = "no"
            ' DisplayMember and ValueMember are set before DataSource so that the binding shows
            ' the name column and returns the no column as SelectedValue.
            lstRCMSConfigAllValues.DataSource = ltblRCMSKeys
            lblRCMSConfigAllValuesCount.Text = "Total: " & lstRCMSConfigAllValues.Items.Count

            'Get FormNames Objects from the xml file and store in datatable
            Dim ltblFormNames As DataTable, ldrRow1 As DataRow
            ltblFormNames = New DataTable
            ltblFormNames.Columns.Add(New DataColumn("formName"))
            ltblFormNames.Columns.Add(New DataColumn("formCaption"))
            ltblFormNames.Columns.Add(New DataColumn("formCategory"))
            ltblFormNames.Columns.Add(New DataColumn("IsInUse"))
            ltblFormNames.Columns.Add(New DataColumn("SortOrder"))
            ltblFormNames.Columns.Add(New DataColumn("formNameNew"))

            lxmlDocument = New XmlDocument
            lxmlDocument.XmlResolver = Nothing
            lxmlDocument.Load(Application.StartupPath & "\ZenbevelObjects\SecurityForms.xml")
            ' Every form element must have all six attributes read below, or the loop throws and
            ' the form list stays unbound.
            lxmlNodes = lxmlDocument.SelectNodes("/SecurityForms/forms/form")
            For Each lxmlElement In lxmlNodes
                ldrRow1 = ltblFormNames.NewRow()
                ldrRow1("formName") = lxmlElement.Attributes("formName").Value
                ldrRow1("formCaption") = lxmlElement.Attributes("formCaption").Value
                ldrRow1("formCategory") = lxmlElement.Attributes("formCategory").Value
                ldrRow1("IsInUse") = lxmlElement.Attributes("IsInUse").Value
                ldrRow1("SortOrder") = lxmlElement.Attributes("SortOrder").Value
                ldrRow1("formNameNew") = lxmlElement.Attributes("formNameNew").Value
                ltblFormNames.Rows.Add(ldrRow1)
            Next
            ' The form name is both the shown text and the value, so SelectedValue later yields
            ' the name that is used as the XPath key.
            lstAllFormNames.DisplayMember = "formName"
            lstAllFormNames.ValueMember = "formName"
            lstAllFormNames.DataSource = ltblFormNames
            lblAllFormsCount.Text = "Total: " & lstAllFormNames.Items.Count

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Zenbevel Validation Utility", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnGetData_Click(sender As Object, e As EventArgs) Handles btnGetData.Click
    End Sub

    Private Sub btnConnect_Click(sender As Object, e As EventArgs)
        Try


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Zenbevel Validation Utility", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Database Validation Tab's Control Events"
    ''' <summary>
    ''' compares objects from zenbevel database and the object from the instance and displays the missing objects.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnFindMissingObjects_Click(sender As Object, e As EventArgs) Handles btnFindMissingObjects.Click
        Try

            ' Four separate counters are used, one for each object kind; each loop starts from
            ' zero.
            Dim lindex, lindex1, lindex2, lindex3 As Integer
            ' The missing lists are cleared first, so repeated clicks replace the previous results
            ' instead of appending to them.
            lstMissingTables.Items.Clear()
            lstMissingViews.Items.Clear()
            lstMissingSPs.Items.Clear()
            lstMissingFunctions.Items.Clear()


            'compare zenbevel objects against objects in db and store the missing objects in listbox
            ShowProgressBar("Comparing tables...", Nothing)
            ' DoEvents lets the progress display paint before the loop blocks the UI thread.
            Application.DoEvents()
            For lindex = 0 To lstAllTables.Items.Count() - 1
                ' Moving the selection shows the user which entry is being compared; the
                ' comparison itself reads the item directly by index.
                lstAllTables.SelectedIndex = lindex
                ' FindStringExact ignores case and returns a negative index when no item matches.
                ' For example, "Orders" is treated as present if the database list shows "ORDERS".
                If lstDBTables.FindStringExact(lstAllTables.Items.Item(lindex).ToString) < 0 Then
                    lstMissingTables.Items.Add(lstAllTables.Items.Item(lindex).ToString)
                End If
            Next
            lblMissingTablesCount.Text = "Total: " & lstMissingTables.Items.Count
            ' Each comparison opens and closes its own progress display, so four appear in
            ' sequence.
            EndProgressBar(Nothing)

            ShowProgressBar("Comparing views...", Nothing)
            Application.DoEvents()
            For lindex1 = 0 To lstAllViews.Items.Count() - 1
                lstAllViews.SelectedIndex = lindex1
                If lstDBViews.FindStringExact(lstAllViews.Items.Item(lindex1).ToString) < 0 Then
                    lstMissingViews.Items.Add(lstAllViews.Items.Item(lindex1).ToString)
                End If
            Next
            lblMissingViewsCount.Text = "Total: " & lstMissingViews.Items.Count
            EndProgressBar(Nothing)

            ShowProgressBar("Comparing stored procedures...", Nothing)
            Application.DoEvents()
            For lindex2 = 0 To lstAllSPs.Items.Count() - 1
                lstAllSPs.SelectedIndex = lindex2
                If lstDBSPs.FindStringExact(lstAllSPs.Items.Item(lindex2).ToString) < 0 Then
                    lstMissingSPs.Items.Add(lstAllSPs.Items.Item(lindex2).ToString)
                End If
            Next
            lblMissingSPsCount.Text = "Total: " & lstMissingSPs.Items.Count
            EndProgressBar(Nothing)

            ShowProgressBar("Comparing functions...", Nothing)
            Application.DoEvents()
            For lindex3 = 0 To lstAllFunctions.Items.Count() - 1
                lstAllFunctions.SelectedIndex = lindex3
                If lstDBFunctions.FindStringExact(lstAllFunctions.Items.Item(lindex3).ToString) < 0 Then
                    lstMissingFunctions.Items.Add(lstAllFunctions.Items.Item(lindex3).ToString)
                End If
            Next
            lblMissingFunctionsCount.Text = "Total: " & lstMissingFunctions.Items.Count
            EndProgressBar(Nothing)

            ' This status text is set only when all four comparisons finish; an exception skips it
            ' and shows a message box instead.
            ToolStripStatusLabel1.Text = "Comparison completed successfully"

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Zenbevel Validation Utility", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
   
#Region "Data Validation Tab's Control Events"
    ''' <summary>
    ''' checks missing data objects and display in listboxes
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnValidateData_Click(sender As Object, e As EventArgs) Handles btnValidateData.Click
        Try
            'check if missing data objects already inserted
            If btnInsertMissingRCMSKeys.Enabled = False And btnInsertMissingTableNames.Enabled = False Then
                ShowInformationMessage("Missing elements are already inserted successfully")
                Return
            End If


            'find out missing configurations and display in datasources
            Dim ltblMissingConfig As DataTable, lindex As Integer, lrowMissingConfig As DataRow

            'get missing rcms keys
            ltblMissingConfig = New DataTable
            ltblMissingConfig.Columns.Add(New DataColumn("config_no"))
            ltblMissingConfig.Columns.Add(New DataColumn("config_name"))
            ShowProgressBar("Comparing RCMS Keys...", Nothing)
            Application.DoEvents()
            For lindex = 0 To lstRCMSConfigAllValues.Items.Count() - 1
                ' Selecting the row is required here, because the comparison and the row values
                ' are read from the list's Text and SelectedValue, which follow the selection.
                lstRCMSConfigAllValues.SelectedIndex = lindex
                ' A key counts as present only if the database list has an item whose shown
                ' "Config" text equals the "[no] name" text exactly, ignoring case.
                If lstRCMSConfigDBValues.FindStringExact(lstRCMSConfigAllValues.Text) < 0 Then
                    lrowMissingConfig = ltblMissingConfig.NewRow
                    ' SelectedValue is the key's no attribute. btnInsertMissingRCMSKeys_Click
                    ' later uses it to find the full key in RCMSKeys.xml.
                    lrowMissingConfig("config_no") = lstRCMSConfigAllValues.SelectedValue
                    lrowMissingConfig("config_name") = lstRCMSConfigAllValues.Text
                    ltblMissingConfig.Rows.Add(lrowMissingConfig)
                End If
            Next
            lstRCMSConfigMissingValues.DisplayMember = "config_name"
            lstRCMSConfigMissingValues.ValueMember = "config_no"
            ' Binding a freshly built table replaces any earlier result in the list. An empty
            ' table leaves the list empty with a count of zero.
            lstRCMSConfigMissingValues.DataSource = ltblMissingConfig
            lblRCMSConfigMissingValuesCount.Text = "Total: " & lstRCMSConfigMissingValues.Items.Count

            'get Missing Form Names
            Dim ltblMissingFormNames As DataTable, lrowMissingFormNames As DataRow
            ltblMissingFormNames = New DataTable
            ltblMissingFormNames.Columns.Add(New DataColumn("form_name"))
            ' The key comparison's progress display is closed before the form comparison opens its
            ' own.
            EndProgressBar(Nothing)
            ShowProgressBar("Comparing forms...", Nothing)
            Application.DoEvents()
            For lindex = 0 To lstAllFormNames.Items.Count() - 1
                lstAllFormNames.SelectedIndex = lindex
                ' The form name from SecurityForms.xml must match an item shown from the
                ' database's form_Name column, ignoring case.
                If lstDBFormNames.FindStringExact(lstAllFormNames.Text) < 0 Then
                    lrowMissingFormNames = ltblMissingFormNames.NewRow
                    lrowMissingFormNames("form_name") = lstAllFormNames.Text
                    ltblMissingFormNames.Rows.Add(lrowMissingFormNames)
                End If
            Next
            lstMissingFormNames.DisplayMember = "form_name"
            lstMissingFormNames.ValueMember = "form_name"
            lstMissingFormNames.DataSource = ltblMissingFormNames
            lblMissingFormsCount.Text = "Total: " & lstMissingFormNames.Items.Count
            EndProgressBar(Nothing)
            ToolStripStatusLabel1.Text = "Comparison completed successfully"

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Zenbevel Validation Utility", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on success as well, after the in-line close, so a failure partway through never
            ' leaves a progress display open.
            EndProgressBar(Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' inserts missing rcms keys and disables the related objects in UI
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnInsertMissingRCMSKeys_Click(sender As Object, e As EventArgs) Handles btnInsertMissingRCMSKeys.Click
        ' Declared outside the Try so the Catch block can see how far the loop got.
        Dim lindex As Integer
        Try
            Dim lxmlDocument As XmlDocument, lstrInserted As String()
            Dim lxmlElement As XmlNode, lobjValidationsDAL As DAL.ValidationsDAL

            lxmlDocument = New XmlDocument
            lxmlDocument.XmlResolver = Nothing
            lxmlDocument.Load(Application.StartupPath & "\ZenbevelObjects\RCMSKeys.xml")
            ' Sized to the number of missing keys, which is zero or more.
            ReDim lstrInserted(lstRCMSConfigMissingValues.Items.Count - 1)

            lobjValidationsDAL = New DAL.ValidationsDAL
            'get rcms key mising value for selected missing configurations
            ShowProgressBar("Inserting Missing RCMS Keys...", Nothing)
            ' Walks the missing list, which can be empty, in which case nothing is inserted but
            ' the success message still shows.
            For lindex = 0 To lstRCMSConfigMissingValues.Items.Count - 1
                ' SelectedValue follows the selection, so each row must be selected before its
                ' number is read.
                lstRCMSConfigMissingValues.SelectedIndex = lindex
                ' The key is found again by its no attribute, so the inserted name and value come
                ' from the file, not from the list's display text.
                lxmlElement = lxmlDocument.SelectSingleNode("//RCMSKeys/keys/key[@no='" & lstRCMSConfigMissingValues.SelectedValue & "']")
                ' A number with no matching key in the file is skipped silently.
                If Not lxmlElement Is Nothing Then
                    'insert rcms key with the missing configuration number
                    lobjValidationsDAL.InsertRCMSKeys(lxmlElement.Attributes("no").Value, lxmlElement.Attributes("name").Value, lxmlElement.Attributes("value").Value)
                End If
            Next

            ' The success message, the disabled list and the disabled button are reached only
            ' after every row has been processed.
            ShowInformationMessage(GetMessageString("gstrMsgMissingRCMSKeySuccess"))
            lstRCMSConfigMissingValues.Enabled = False
            ' Unbinding empties the list. The disabled button is one of the two flags
            ' btnValidateData_Click checks.
            lstRCMSConfigMissingValues.DataSource = Nothing
            btnInsertMissingRCMSKeys.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Zenbevel Validation Utility", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Keys handled before the failure leave the list, so a retry inserts only the rest.
            For lindex = lindex - 1 To 0 Step -1
                ' Rows are removed from the highest index down so the lower indices stay valid. A
                ' failure at row 3 removes rows 2, 1 and 0 and leaves the failing row first. A
                ' failure before the loop leaves the index at zero, so nothing is removed.
                CType(lstRCMSConfigMissingValues.DataSource, DataTable).Rows.RemoveAt(lindex)
            Next
        Finally
            EndProgressBar(Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' inserts missing form names and disables the related objects in UI
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnInsertMissingTableNames_Click(sender As Object, e As EventArgs) Handles btnInsertMissingTableNames.Click
        ' Declared outside the Try so the Catch block can trim the rows that were already
        ' inserted.
        Dim lIndex As Integer
        Try
            Dim lxmlFormsDocument As XmlDocument, lxmlFormDetailsDocument As XmlDocument
            Dim lxmlElement As XmlNode, lobjValidationsDAL As DAL.ValidationsDAL
            Dim lxmlControlNodes As XmlNodeList

            lxmlFormsDocument = New XmlDocument
            lxmlFormsDocument.XmlResolver = Nothing
            lxmlFormsDocument.Load(Application.StartupPath & "\ZenbevelObjects\SecurityForms.xml")
            lobjValidationsDAL = New DAL.ValidationsDAL
            lxmlFormDetailsDocument = New XmlDocument
            lxmlFormDetailsDocument.XmlResolver = Nothing
            ' The control details live in a separate file, which is loaded once and searched for
            ' each missing form.
            lxmlFormDetailsDocument.Load(Application.StartupPath & "\ZenbevelObjects\SecurityFormControls.xml")
            'insert each missing form with its controls
            For lIndex = 0 To lstMissingFormNames.Items.Count - 1
                ' Selecting the row makes SelectedValue return this form's name.
                lstMissingFormNames.SelectedIndex = lIndex

                ' The form is found by its formName attribute. A name absent from
                ' SecurityForms.xml is skipped without error.
                lxmlElement = lxmlFormsDocument.SelectSingleNode("//SecurityForms/forms/form[@formName='" & lstMissingFormNames.SelectedValue & "']")
                If Not lxmlElement Is Nothing Then
                    ' Controls are matched on the FormName attribute, with a capital F, and passed
                    ' as a node list, which may be empty, together with the form's six attributes
                    ' in a single insert call.
                    lxmlControlNodes = lxmlFormDetailsDocument.SelectNodes("//formControls/Controls/formControl[@FormName='" & lstMissingFormNames.SelectedValue & "']")
                    lobjValidationsDAL.InsertSecurityForms(lxmlElement.Attributes("formName").Value, lxmlElement.Attributes("formCaption").Value, lxmlElement.Attributes("formCategory").Value, lxmlElement.Attributes("IsInUse").Value, lxmlElement.Attributes("SortOrder").Value, lxmlElement.Attributes("formNameNew").Value, lxmlControlNodes)
                End If
            Next

            ShowInformationMessage(GetMessageString("gstrMsgMissingFormsSuccess"))
            lstMissingFormNames.Enabled = False
            lstMissingFormNames.DataSource = Nothing
            ' Disabling this button, together with the RCMS keys button, is what makes
            ' btnValidateData_Click stop early.
            btnInsertMissingTableNames.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Zenbevel Validation Utility", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Forms handled before the failure leave the list, so a retry inserts only the rest.
            For lIndex = lIndex - 1 To 0 Step -1
                ' Rows are removed from the failing index minus one down to zero, so rows already
                ' inserted leave the list and the failing form becomes the first row.
                CType(lstMissingFormNames.DataSource, DataTable).Rows.RemoveAt(lIndex)
            Next
        Finally
            EndProgressBar(Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Arranges the buttons in validations form according to the tab selection
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tabMain_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles tabMain.Selecting
        Try
            ' The tab index is compared with EnumTabPages, whose values 0 and 1 follow the order
            ' of the tab pages.
            If e.TabPageIndex = EnumTabPages.DatabaseValidation Then
                ' The object comparison button is shown only on the database validation tab.
                btnFindMissingObjects.Visible = True
            ElseIf e.TabPageIndex = EnumTabPages.DataValidation Then
                btnFindMissingObjects.Visible = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Values start at 0 and must stay in the same order as the tab pages of tabMain.
    ''' </summary>
    Enum EnumTabPages
        DatabaseValidation
        DataValidation
    End Enum

#Region "Interface Implementations"

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' Whatever mode is passed, all five editing buttons end up disabled; the form only
            ' reads and inserts through its own buttons.
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            ' View mode is always passed here, regardless of the Mode argument, so the navigation
            ' buttons are disabled too.
            SetNavigationButtons(Utility.Utility.EnumDataMode.View)
        Catch ex As Exception
            ' The exception goes back to the caller; during Load, the Load handler's message box
            ' reports it.
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            Dim lobjValidationsDAL As New DAL.ValidationsDAL
            Dim ltblAllDDBTables As DataTable, ltblAllDBViews As DataTable, ltblAllDDBSPs As DataTable
            Dim ltblAllDDBFunctions As DataTable, ltblAllDBRCMSKeys As DataTable, ltblAllDDBFormNames As DataTable
            ' Each call passes an object kind name, and each returned table must have a "name"
            ' column to display and match against.
            ltblAllDDBTables = lobjValidationsDAL.GetDatabaseObjects("Tables")
            lstDBTables.DataSource = ltblAllDDBTables
            lstDBTables.DisplayMember = "name"
            lstDBTables.ValueMember = "name"
            ' The count is read after binding, so it reflects the rows in the returned table.
            lblDBTablesCount.Text = "Total: " & lstDBTables.Items.Count

            ltblAllDBViews = lobjValidationsDAL.GetDatabaseObjects("Views")
            lstDBViews.DataSource = ltblAllDBViews
            lstDBViews.DisplayMember = "name"
            lstDBViews.ValueMember = "name"
            lblDBViewsCount.Text = "Total: " & lstDBViews.Items.Count

            ltblAllDDBSPs = lobjValidationsDAL.GetDatabaseObjects("Stored Procdures")
            lstDBSPs.DataSource = ltblAllDDBSPs
            lstDBSPs.DisplayMember = "name"
            lstDBSPs.ValueMember = "name"
            lblDBSPsCount.Text = "Total: " & lstDBSPs.Items.Count

            ltblAllDDBFunctions = lobjValidationsDAL.GetDatabaseObjects("Functions")
            lstDBFunctions.DataSource = ltblAllDDBFunctions
            lstDBFunctions.DisplayMember = "name"
            lstDBFunctions.ValueMember = "name"
            lblDBFunctionsCount.Text = "Total: " & lstDBFunctions.Items.Count

            ' The RCMS key table must have a "Config" column whose text follows the "[no] name"
            ' format, because the comparison matches against that shown text.
            ltblAllDBRCMSKeys = CType(lobjValidationsDAL.GetRCMSKeysFromDB(), DataTable)
            lstRCMSConfigDBValues.DataSource = ltblAllDBRCMSKeys
            lstRCMSConfigDBValues.DisplayMember = "Config"
            lstRCMSConfigDBValues.ValueMember = "config_no"
            lblRCMSConfigDBValuesCount.Text = "Total: " & lstRCMSConfigDBValues.Items.Count

            ' The form table must have a "form_Name" column; its text is what the form comparison
            ' searches.
            ltblAllDDBFormNames = CType(lobjValidationsDAL.GetFormNamesFromDB(), DataTable)
            lstDBFormNames.DataSource = ltblAllDDBFormNames
            lstDBFormNames.DisplayMember = "form_Name"
            lstDBFormNames.ValueMember = "form_Name"
            lblDBFormsCount.Text = "Total: " & lstDBFormNames.Items.Count

        Catch ex As Exception
            ' A failure here is reported but not rethrown, so Load still applies security; the
            ' lists bound before the failure stay filled and the rest stay empty.
            MessageBox.Show(ex.Message, "Zenbevel Validation Utility", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            ' Empty and View disable all four navigation buttons, Updated enables them, and any
            ' other mode leaves them as they are.
            If Mode = Utility.Utility.EnumDataMode.Empty Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = Utility.Utility.EnumDataMode.Updated Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = Utility.Utility.EnumDataMode.View Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If

        Catch ex As Exception
            ' The exception goes back to the caller unchanged; ApplySecurity passes it on in turn.
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

#End Region

End Class
