' Connects a report form to saved report templates. The caller sets Form, plus any date pickers,
' list controls and the criteria control the form has, then calls ConfigureControl, which fills
' cmbTemplate from tblReportTemplateMain. Picking a template clears the linked selections and then
' loads the saved main row into those controls. It then raises SelectIndexChange with the
' template's detail rows, so the host form can restore its own controls. The manage button does
' the reverse: it copies the current dates, names and control values into this object and opens
' frmReportTemplate, which reads them through the public properties.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports DAL
Imports Model

Public Class uiCtrlReportTemplate

    ''' <summary>
    ''' Raised first thing on a manage-button click, before any state is captured, so a subscriber
    ''' can still change control values that will be saved.
    ''' </summary>
    Public Event TemplateClick As EventHandler

    ''' <summary>
    ''' Carries the detail rows of the picked template, keyed by Key_Name, or Nothing when the
    ''' placeholder entry is picked so subscribers can reset their own controls.
    ''' </summary>
    Public Event SelectIndexChange(ByVal tbl As DataTable)

    Public Property SalePersonList() As uiListControl
        Get
            Return _SalePersonList
        End Get
        Set(ByVal value As uiListControl)
            _SalePersonList = value
        End Set
    End Property
    Public Property EndDateTimePicker() As DateTimePicker
        Get
            Return _EndDateTimePicker
        End Get
        Set(ByVal value As DateTimePicker)
            _EndDateTimePicker = value
        End Set
    End Property
    Public Property StartDateTimePicker() As DateTimePicker
        Get
            Return _StartDateTimePicker
        End Get
        Set(ByVal value As DateTimePicker)
            _StartDateTimePicker = value
        End Set
    End Property
    ''' <summary>
    ''' Optional shop list; when Nothing, shops are neither reset nor loaded from a template.
    ''' </summary>
    Private _ShopList As uiListControl = Nothing
    Public Property ShopList() As uiListControl
        Get
            Return _ShopList
        End Get
        Set(ByVal value As uiListControl)
            _ShopList = value
        End Set
    End Property
    ''' <summary>
    ''' Optional criteria control whose line-item, category, group and attribute lists, product-code
    ''' boxes and basic/advance tabs are driven from the template row.
    ''' </summary>
    Private _Control As uiCtrlReportCriteria
    Public Property Control() As uiCtrlReportCriteria
        Get
            Return _Control
        End Get
        Set(ByVal value As uiCtrlReportCriteria)
            _Control = value
        End Set
    End Property
    ''' <summary>
    ''' Host form: its Name is the REPORT_REFERENCE filter for the combo, and its control tree is
    ''' what ManageTemplate walks.
    ''' </summary>
    Private _Form As Form
    Public Property Form() As Form
        Get
            Return _Form
        End Get
        Set(ByVal value As Form)
            _Form = value
        End Set
    End Property
    ''' <summary>
    ''' Comma-separated ID strings like this one are filled from the template row in LoadTemplate
    ''' and passed to SelectItemsByIDs on the matching list.
    ''' </summary>
    Private _SalePersonIDs As String = String.Empty
    Public Property SalePersonIDs() As String
        Get
            Return _SalePersonIDs
        End Get
        Set(ByVal value As String)
            _SalePersonIDs = value
        End Set
    End Property
    Private _TemplateName As String = String.Empty
    Public Property TemplateName() As String
        Get
            Return _TemplateName
        End Get
        Set(ByVal value As String)
            _TemplateName = value
        End Set
    End Property
    ''' <summary>
    ''' Control name to value map, rebuilt on each manage-button click by ManageTemplate and read by
    ''' the template dialog.
    ''' </summary>
    Private _HashTable As Hashtable = Nothing
    Public Property HashTable() As Hashtable
        Get
            Return _HashTable
        End Get
        Set(ByVal value As Hashtable)
            _HashTable = value
        End Set
    End Property
    Private _ReportHeader As String = String.Empty
    Public Property ReportHeader() As String
        Get
            Return _ReportHeader
        End Get
        Set(ByVal value As String)
            _ReportHeader = value
        End Set
    End Property
    Private _ProductBaseAttribute2 As String = String.Empty
    Public Property ProductBaseAttribute2() As String
        Get
            Return _ProductBaseAttribute2
        End Get
        Set(ByVal value As String)
            _ProductBaseAttribute2 = value
        End Set
    End Property
    Private _ProductBaseAttribute1 As String = String.Empty
    Public Property ProductBaseAttribute1() As String
        Get
            Return _ProductBaseAttribute1
        End Get
        Set(ByVal value As String)
            _ProductBaseAttribute1 = value
        End Set
    End Property
    Private _ShopIDs As String = String.Empty
    Public Property ShopIDs() As String
        Get
            Return _ShopIDs
        End Get
        Set(ByVal value As String)
            _ShopIDs = value
        End Set
    End Property
    Private _GroupIDs As String = String.Empty
    Public Property GroupIDs() As String
        Get
            Return _GroupIDs
        End Get
        Set(ByVal value As String)
            _GroupIDs = value
        End Set
    End Property
    Private _CategoryIDs As String = String.Empty
    Public Property CategoryIDs() As String
        Get
            Return _CategoryIDs
        End Get
        Set(ByVal value As String)
            _CategoryIDs = value
        End Set
    End Property
    Private _LineItemIDs As String = String.Empty
    Public Property LineItemIDs() As String
        Get
            Return _LineItemIDs
        End Get
        Set(ByVal value As String)
            _LineItemIDs = value
        End Set
    End Property
    Private _AdvanceComments As String = String.Empty
    Public Property AdvanceComments() As String
        Get
            Return _AdvanceComments
        End Get
        Set(ByVal value As String)
            _AdvanceComments = value
        End Set
    End Property
    Private _AdvanceQuery As String = String.Empty
    Public Property AdvanceQuery() As String
        Get
            Return _AdvanceQuery

        End Get
        Set(ByVal value As String)
            _AdvanceQuery = value
        End Set
    End Property
    Private _IsBasicReport As Boolean = False
    Public Property IsBasicReport() As Boolean
        Get
            Return _IsBasicReport

        End Get
        Set(ByVal value As Boolean)
            _IsBasicReport = value
        End Set
    End Property
    Private _ReportReference As String = String.Empty
    Public Property ReportReference() As String
        Get
            Return _ReportReference
        End Get
        Set(ByVal value As String)
            _ReportReference = value
        End Set
    End Property
    ''' <summary>
    ''' Set from cmbTemplate.SelectedValue when the dialog opens, so it is 0 while the placeholder
    ''' entry is selected.
    ''' </summary>
    Private _TempateID As Integer = 0
    Public Property TemplateID() As Integer
        Get
            Return _TempateID
        End Get
        Set(ByVal value As Integer)
            _TempateID = value

        End Set
    End Property
    ''' <summary>
    ''' Nullable so a form without an end picker leaves it unset; it is only assigned when the
    ''' matching picker exists.
    ''' </summary>
    Private _ToDate As Nullable(Of Date)
    Public Property ToDate() As Nullable(Of Date)
        Get
            Return _ToDate
        End Get
        Set(ByVal value As Nullable(Of Date))
            _ToDate = value
        End Set
    End Property
    Private _FromDate As Nullable(Of Date)
    Public Property FromDate() As Nullable(Of Date)
        Get
            Return _FromDate
        End Get
        Set(ByVal value As Nullable(Of Date))
            _FromDate = value
        End Set
    End Property
    ''' <summary>
    ''' Backing fields for the picker and sales-person properties declared above; each use checks
    ''' for Nothing, so a form may supply any subset.
    ''' </summary>
    Private _StartDateTimePicker As DateTimePicker = Nothing
    Private _EndDateTimePicker As DateTimePicker = Nothing
    Private _SalePersonList As uiListControl = Nothing


    ''' <summary>
    ''' Lists the templates saved for FormName, with a placeholder row at index 0 whose value is 0;
    ''' index 0 is treated everywhere as no template. Setting DataSource and SelectedValue can raise
    ''' SelectedIndexChanged, so a default template is applied to the controls as soon as the combo
    ''' loads.
    ''' </summary>
    Private Sub loadTemplateCombo(ByVal FormName As System.Windows.Forms.Form)
        Try
            Dim flagIsDefault As Integer = 0
            Dim strsql As String = "SELECT TEMPLATE_NAME, TEMPLATE_MAIN_ID, DEFAULT_FLAG From tblReportTemplateMain WHERE (REPORT_REFERENCE = '" & FormName.Name.Replace("'", "''") & "') "
            Dim DALReports As New DALReports
            Dim dtbl As DataTable = DALReports.GetDataTable(strsql)
            ' The placeholder is set by position: column 0 is TEMPLATE_NAME and column 1 is
            ' TEMPLATE_MAIN_ID, in the order of the SELECT list.
            Dim newRow As DataRow = dtbl.NewRow()
            newRow(0) = gstrComboZeroIndexString
            newRow(1) = 0
            dtbl.Rows.InsertAt(newRow, 0)
            cmbTemplate.DisplayMember = "TEMPLATE_NAME"
            cmbTemplate.ValueMember = "TEMPLATE_MAIN_ID"
            cmbTemplate.DataSource = dtbl
            Dim row As DataRow
            ' The placeholder row's DEFAULT_FLAG is DBNull, so its string form is empty and it
            ' never matches. If several rows are flagged, the last one in table order ends up
            ' selected.
            For Each row In dtbl.Rows
                If row("DEFAULT_FLAG").ToString() = "True" Then
                    cmbTemplate.SelectedValue = row("TEMPLATE_MAIN_ID")
                    flagIsDefault = 1
                End If
            Next
            ' When no template is marked default, the combo falls back to the placeholder.
            If flagIsDefault = 0 Then
                cmbTemplate.SelectedIndex = 0
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Snapshots everything the template dialog needs into this object's fields, shows the dialog
    ''' modally, and reloads the combo only when it returns OK.
    ''' </summary>
    Private Sub btnManageTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnManageTemplate.Click
        Try
            RaiseEvent TemplateClick(sender, e)
            Dim frm As frmReportTemplate
            ' With the placeholder selected this yields 0, which the dialog receives through
            ' TemplateID.
            Me._TempateID = CType(cmbTemplate.SelectedValue, Integer)
            Me._ReportReference = Me._Form.Name
            Me._TemplateName = cmbTemplate.Text
            If Me._StartDateTimePicker IsNot Nothing Then
                Me._FromDate = Me._StartDateTimePicker.Value
            End If
            If Me._EndDateTimePicker IsNot Nothing Then
                Me._ToDate = Me._EndDateTimePicker.Value
            End If
            ' A fresh table each time keeps values from an earlier click from reaching the dialog,
            ' because ManageTemplate never overwrites an existing key.
            Me._HashTable = New Hashtable
            ManageTemplate(Me._Form)

            frm = New frmReportTemplate()
            frm.Control = Me
            frm.ShowInTaskbar = False
            ApplyStyleSheet(frm, frm.Name, "Form")
            ' The result is read before Dispose; after an OK the combo is rebuilt, so saved or
            ' deleted templates and the default choice show up.
            Dim dlgResult As DialogResult = frm.ShowDialog()
            frm.Dispose()
            If dlgResult = DialogResult.OK Then
                loadTemplateCombo(Me._Form)

            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clears every linked selection first, so a template that stores empty ID lists does not leave
    ''' an earlier template's choices in place, and then either loads the picked template or resets
    ''' to defaults.
    ''' </summary>
    Private Sub cmbTemplate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTemplate.SelectedIndexChanged
        Try
            If Me._Control IsNot Nothing Then
                Me._Control.lstLineItems.DeSelect()
                Me._Control.lstCategory.DeSelect()
                Me._Control.lstProductGroup.DeSelect()
                Me._Control.lstProductVar1.DeSelect()
                Me._Control.lstProductVar4.DeSelect()
            End If

            If Me._ShopList IsNot Nothing Then
                ' The shop list is reset to its first item only when the decrypted "Version"
                ' configuration value is not 1, or when the user's shop is replicated. Otherwise
                ' the current shop selection is kept.
                If Not CDbl(Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("Version"), "f")) = 1 Or _
                    gObjUserInfo.ShopInfo.IsReplicatedShop Then
                    Me.ShopList.DeSelect()
                    If Me.ShopList.ListItem.Items.Count > 0 Then
                        Me.ShopList.ListItem.SelectedIndex = 0
                    End If
                End If

            End If


            If Me._SalePersonList IsNot Nothing Then
                Me._SalePersonList.DeSelect()
            End If

            If Me.cmbTemplate.SelectedIndex <> 0 Then
                LoadTemplate()
            Else
                If Me._Control IsNot Nothing Then
                    Me._Control.lstLineItems.ListItem.SelectedIndex = 0
                    Me._Control.tbProductAttributes.SelectedTab = Me._Control.TabPgBasic
                End If
                RaiseEvent SelectIndexChange(Nothing)
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the selected template's main row and pushes its values into whichever controls are
    ''' present. It needs the selected TEMPLATE_MAIN_ID to still exist, because it reads Rows(0)
    ''' without a count check; an error here reaches the selection handler's message box.
    ''' </summary>
    Private Sub LoadTemplate()
        Try
            If Me.cmbTemplate.SelectedIndex = 0 Then
                Exit Sub
            End If
            Dim strSql As String = String.Empty
            strSql = "Select * From tblReportTemplateMain Where TEMPLATE_MAIN_ID = " & CInt(Me.cmbTemplate.SelectedValue)
            Dim DALReports As New DALReports
            Dim tbl As DataTable = DALReports.GetDataTable(strSql)
            ' A relative range takes the server date at midnight plus RELATIVE_DAYS_FROM. For
            ' example, with a server date of the 10th and -7, the picker shows the 3rd. A fixed
            ' range uses FROM_DATE, and a null FROM_DATE leaves the picker as it was.
            If Me._StartDateTimePicker IsNot Nothing Then
                If tbl.Rows(0)("DATE_TYPE_RANGE_FLAG_FROM") = True Then
                    Me._StartDateTimePicker.Value = CBOCollectionDAL.GetServerDateTime.Date.AddDays(CDbl(tbl.Rows(0)("RELATIVE_DAYS_FROM")))
                Else
                    If Not IsDBNull(tbl.Rows(0)("FROM_DATE")) Then
                        Me._StartDateTimePicker.Value = CType(tbl.Rows(0)("FROM_DATE"), Date)
                    End If

                End If
            End If
            ' Same rule for the end date, using the _TO columns; a relative value of 0 gives
            ' today's server date.
            If Me._EndDateTimePicker IsNot Nothing Then
                If tbl.Rows(0)("DATE_TYPE_RANGE_FLAG_TO") = True Then
                    Me._EndDateTimePicker.Value = CBOCollectionDAL.GetServerDateTime.Date.AddDays(CDbl(tbl.Rows(0)("RELATIVE_DAYS_TO")))
                Else
                    If Not IsDBNull(tbl.Rows(0)("TO_DATE")) Then
                        Me._EndDateTimePicker.Value = CType(tbl.Rows(0)("TO_DATE"), Date)
                    End If

                End If
            End If
            If Me._ShopList IsNot Nothing Then
                ' SHOPS is cast straight to String, so a DBNull in this column raises an error
                ' instead of selecting nothing.
                Me._ShopIDs = CType(tbl.Rows(0)("SHOPS"), String)
                Me._ShopList.SelectItemsByIDs(Me._ShopIDs)
            End If
            If Me._SalePersonList IsNot Nothing Then
                Me._SalePersonIDs = CType(tbl.Rows(0)("SALESPERSON"), String)
                Me._SalePersonList.SelectItemsByIDs(Me._SalePersonIDs)
            End If


            If Me._Control IsNot Nothing Then
                Me._LineItemIDs = CType(tbl.Rows(0)("LINE_ITEM"), String)
                Me._Control.lstLineItems.SelectItemsByIDs(Me._LineItemIDs)
                Me._Control.txtProductFrom.txtProductCode.Text = tbl.Rows(0)("From_Product_Code").ToString()
                Me._Control.txtProductTo.txtProductCode.Text = tbl.Rows(0)("To_Product_Code").ToString()
                ' An advance template restores only the comments and the where string. Category,
                ' group, attribute and report-title values are read only in the basic branch, so
                ' they keep the values from earlier loads.
                If tbl.Rows(0)("BASIC_ADVANCE_QUERY_TYPE_FLAG") = True Then
                    Me._Control.tbProductAttributes.SelectedTab = Me._Control.TabPgAdvance
                    Me._Control.txtComments.Text = CType(tbl.Rows(0)("ADVANCE_COMMENTS"), String)
                    Me._Control.WhereString = CType(tbl.Rows(0)("ADVANCE_QUERY"), String)
                Else
                    Me._CategoryIDs = CType(tbl.Rows(0)("CATEGORY"), String)
                    Me._GroupIDs = CType(tbl.Rows(0)("GROUPS"), String)
                    ' PRODUCT_BASE_ATTRIBUTE_1 is applied to lstProductVar4 and
                    ' PRODUCT_BASE_ATTRIBUTE_2 to lstProductVar1 below; the saving side has to use
                    ' the same pairing.
                    Me._ProductBaseAttribute1 = CType(tbl.Rows(0)("PRODUCT_BASE_ATTRIBUTE_1"), String)
                    Me._ProductBaseAttribute2 = CType(tbl.Rows(0)("PRODUCT_BASE_ATTRIBUTE_2"), String)
                    Me._ReportHeader = CType(tbl.Rows(0)("REPORT_TITLE_NAME"), String)
                    Me._Control.lstCategory.SelectItemsByIDs(Me._CategoryIDs)
                    Me._Control.lstProductGroup.SelectItemsByIDs(Me._GroupIDs)
                    Me._Control.lstProductVar4.SelectItemsByIDs(Me._ProductBaseAttribute1)
                    Me._Control.lstProductVar1.SelectItemsByIDs(Me._ProductBaseAttribute2)
                    Me._Control.tbProductAttributes.SelectedTab = Me._Control.TabPgBasic
                End If
            End If
            ' Detail rows are loaded last, so subscribers to SelectIndexChange see the main-row
            ' controls already filled.
            LoadTemplateDetail(Me._Form)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the name/value detail rows of the selected template and hands them to the host form
    ''' through SelectIndexChange; the FormName argument is not read.
    ''' </summary>
    Private Sub LoadTemplateDetail(ByVal FormName As System.Windows.Forms.Form)
        Try
            If Me.cmbTemplate.SelectedIndex = 0 Then
                Exit Sub
            End If
            Dim strsql As String = String.Empty
            strsql = "Select * From tblReportTemplateDetail Where TEMPLATE_MAIN_ID = " & CInt(Me.cmbTemplate.SelectedValue)
            Dim DALReports As New DALReports
            Dim tbl As DataTable = DALReports.GetDataTable(strsql)
            If tbl.Rows.Count >= 0 Then
                ' Marking Key_Name as primary key lets subscribers look rows up with
                ' Rows.Find(keyName). Adding the constraint fails if the table already holds a
                ' repeated Key_Name, and that error propagates.
                Dim uq As New UniqueConstraint("abc", tbl.Columns("Key_Name"), True)
                tbl.Constraints.Add(uq)
            End If
            RaiseEvent SelectIndexChange(tbl)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' Entry point for the host form; Form must be set first, because the template query filters on
    ''' Form.Name.
    ''' </summary>
    Public Function ConfigureControl() As Object
        Try
            loadTemplateCombo(Me._Form)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    ''' <summary>
    ''' Walks the control tree below FormName depth-first and stores one value per control name in
    ''' _HashTable. Children are visited before the control's own value is stored, and the first
    ''' control stored under a name wins. The criteria, template and grid-bar controls are skipped
    ''' together with their children, since their state travels through this object's own
    ''' properties.
    ''' </summary>
    Private Sub ManageTemplate(ByVal FormName As Control)
        Try

            For Each ctl As Control In FormName.Controls()
                If Not TypeOf ctl Is uiCtrlReportCriteria AndAlso Not TypeOf ctl Is uiCtrlReportTemplate _
                AndAlso Not TypeOf ctl Is uiCtrlGridBar Then
                    If ctl.HasChildren Then
                        ManageTemplate(ctl)
                    End If
                    If TypeOf ctl Is RadioButton Then
                        Dim RB As RadioButton = CType(ctl, RadioButton)
                        If Not Me._HashTable.Contains(RB.Name) Then
                            Me._HashTable.Add(RB.Name, RB.Checked)
                        End If
                    End If
                    If TypeOf ctl Is CheckBox Then
                        Dim Chk As CheckBox = CType(ctl, CheckBox)
                        If Not Me._HashTable.ContainsKey(Chk.Name) Then
                            Me._HashTable.Add(Chk.Name, Chk.Checked)
                        End If
                    End If

                    If TypeOf ctl Is ComboBox Then
                        Dim cmb As ComboBox = CType(ctl, ComboBox)
                        If Not Me._HashTable.Contains(cmb.Name) Then
                            ' IIf evaluates both branches, so SelectedValue is read even for
                            ' text-mode combos. The Text is stored only when AccessibleDescription
                            ' is "Text"; otherwise the SelectedValue is stored, which may be
                            ' Nothing if nothing is selected.
                            Me._HashTable.Add(ctl.Name, IIf(cmb.AccessibleDescription = "Text", cmb.Text, cmb.SelectedValue))
                        End If
                    End If

                    ' Text values are trimmed before they are stored, so "  AB " is saved as "AB".
                    If TypeOf ctl Is TextBox Or TypeOf ctl Is MaskedTextBox Then
                        If Not Me._HashTable.Contains(ctl.Name) Then
                            Me._HashTable.Add(ctl.Name, ctl.Text.Trim())
                        End If
                    End If
                    If TypeOf ctl Is uiListControl Then
                        Dim lst As uiListControl = CType(ctl, uiListControl)
                        If Not Me._HashTable.Contains(lst.Name) Then
                            ' Stores the list control's SelectedIDs, the same kind of ID string
                            ' that SelectItemsByIDs takes when a template is loaded.
                            Me._HashTable.Add(ctl.Name, lst.SelectedIDs)
                        End If
                    End If
                    ' Custom code controls store only the code text from their inner box, not any
                    ' looked-up description.
                    If TypeOf ctl Is uiCtrlProductCode Then
                        Dim txtProductCode As uiCtrlProductCode = CType(ctl, uiCtrlProductCode)
                        If Not Me._HashTable.ContainsKey(txtProductCode.Name) Then
                            Me._HashTable.Add(ctl.Name, txtProductCode.ProductCode)
                        End If
                    End If

                    If TypeOf ctl Is uiCtrlCustomerCode Then
                        Dim txt As uiCtrlCustomerCode = CType(ctl, uiCtrlCustomerCode)

                        If Not Me._HashTable.ContainsKey(txt.Name) Then
                            Me._HashTable.Add(ctl.Name, txt.txtCustomerCode.Text)
                        End If
                    End If
                    If TypeOf ctl Is uiCtrlInvoiceCode Then
                        Dim txt As uiCtrlInvoiceCode = CType(ctl, uiCtrlInvoiceCode)

                        If Not Me._HashTable.ContainsKey(txt.Name) Then
                            Me._HashTable.Add(ctl.Name, txt.txtInvoiceCode.Text)
                        End If
                    End If
                    If TypeOf ctl Is uiCtrlEmployeeCode Then

                        Dim txtUICtrlEmployeeCode As uiCtrlEmployeeCode = CType(ctl, uiCtrlEmployeeCode)

                        If Not Me._HashTable.ContainsKey(txtUICtrlEmployeeCode.Name) Then
                            Me._HashTable.Add(ctl.Name, txtUICtrlEmployeeCode.txtEmployeeCode.Text)
                        End If
                    End If
                    If TypeOf ctl Is uiCtrlGLAccount Then

                        Dim txtGLAccount As uiCtrlGLAccount = CType(ctl, uiCtrlGLAccount)

                        If Not Me._HashTable.ContainsKey(txtGLAccount.Name) Then
                            Me._HashTable.Add(ctl.Name, txtGLAccount.txtACCode.Text)
                        End If
                    End If
                    ' The picker's full Value is stored, including the time part.
                    If TypeOf ctl Is DateTimePicker Then
                        Dim Dtp As DateTimePicker = CType(ctl, DateTimePicker)
                        If Not Me._HashTable.Contains(Dtp.Name) Then
                            Me._HashTable.Add(Dtp.Name, Dtp.Value)
                        End If
                    End If
                    ' Plain ListBoxes store a comma-joined ID string built by GetSelectedIDs.
                    If TypeOf ctl Is ListBox Then
                        Dim lst As ListBox = CType(ctl, ListBox)
                        If Not Me._HashTable.Contains(lst.Name) Then
                            Me._HashTable.Add(lst.Name, GetSelectedIDs(lst))
                        End If
                    End If

                End If
            Next
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' Joins the selected items' IDs with commas and no spaces. For bound rows the ValueMember
    ''' column is used, and string items are used as they are; any other item type is skipped. For
    ''' example, selected rows with IDs 3 and 7 give "3,7", and no selection gives an empty string.
    ''' </summary>
    Private Function GetSelectedIDs(ByVal lst As ListBox) As String
        Try
            Dim strIDs As String = String.Empty
            For Each selectedItem As Object In lst.SelectedItems
                If TypeOf selectedItem Is DataRowView Then
                    Dim drwView As DataRowView = CType(selectedItem, DataRowView)
                    ' Needs ValueMember to name a column of the bound table; otherwise the column
                    ' lookup fails and the error is rethrown.
                    strIDs = strIDs & IIf(strIDs.Length > 0, ",", "") & drwView.Row.Item(drwView.Row.Table.Columns(lst.ValueMember).ColumnName)
                ElseIf TypeOf selectedItem Is String Then
                    Dim str As String = CType(selectedItem, String)
                    strIDs = strIDs & IIf(strIDs.Length > 0, ",", "") & str
                End If

            Next
            Return strIDs
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Inverse of GetSelectedIDs for plain ListBoxes: assigns each comma-separated code to
    ''' SelectedValue in turn, so "4,9" assigns "4" and then "9". Matching needs ValueMember to be
    ''' set on the list.
    ''' </summary>
    Public Sub FillListBoxItemsByIDs(ByVal IDs As String, ByVal lst As ListBox)
        Try
            ' An empty string selects nothing; a Nothing value fails on Length and is rethrown to
            ' the caller.
            If IDs.Length = 0 Then Return
            Dim Code As String
            For Each Code In IDs.Split(","c)
                lst.SelectedValue = Code
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
