' Edits one computer's invoice print settings: the chosen printer, the invoice type, the page
' height and width, and four margins. The settings are loaded from and saved to tblComputerList
' through InvoicePageSettingsDal, keyed by computer name. Load gets the security list, fills the
' combos with defaults, then overwrites them with the stored row. Changing the invoice type resets
' size and margins through ResetDefaults unless EnableIndex is False. Save writes to the local
' machine's row only, then reloads it. A separate button copies an invoice report template over
' rptSaleInvoice.rdlc after keeping a backup.
Imports DAL.clsDalSecurity
Imports System.Data.SqlClient
Imports Model
Imports DAL
Imports Utility.Utility
Imports LsCommandpanel
Imports System.Drawing.Printing

Public Class frmIvoicePageSettings
    Implements IGeneral
    ''' <summary>
    ''' Names of controls this form may use, from GetFormSecurityControls. ApplySecurity enables
    ''' Save only when a "btnSave" key is present, so this must be set before ApplySecurity runs.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection
    Private mobjModel As Area
    Private intPkId As Integer

    ''' <summary>
    ''' While False, cmbInvoice_SelectedIndexChanged exits at once, so a change of invoice type does
    ''' not reset sizes and margins. Save clears it only while its confirmation message is open.
    ''' </summary>
    Private EnableIndex As Boolean = True

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub
    ''' <summary>
    ''' Mode is not read. Every edit button is turned off and the navigation buttons go through
    ''' View, which disables all four. Then Save follows the security list and Cancel is always
    ''' enabled.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False

            SetNavigationButtons(EnumDataMode.View)

            If mobjControlList.Item("btnSave") Is Nothing Then
                btnSave.Enabled = False
            Else
                btnSave.Enabled = True
            End If
            btnCancel.Enabled = True

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Has no body, so it returns False. Ctrl+D and btnDelete still call it.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function
    ''' <summary>
    ''' Uses each installed printer's name as an item, then selects the default printer from a new
    ''' PrinterSettings. Setting SelectedIndex to 2 raises cmbInvoice_SelectedIndexChanged, which
    ''' gives 6 x 4 with 0.2 margins.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim ComputerListDal As New DAL.InvoicePageSettingsDal

            Dim P As Integer = 0

            For P = 0 To Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
                cmbPrinter.Items.Add(Drawing.Printing.PrinterSettings.InstalledPrinters(P).ToString)
            Next P

            Dim objPrinter As Object
            objPrinter = New PrinterSettings
            cmbPrinter.SelectedItem = objPrinter.PrinterName

            cmbInvoice.SelectedIndex = 2

            Dim tblListOfComputers As DataTable = ComputerListDal.GetAll("").Copy
            If tblListOfComputers.Rows.Count > 0 Then
                ' DisplayMember and ValueMember are set before DataSource, so the list binds to
                ' column 1 for display and column 0 for value.
                cmbComputers.DisplayMember = tblListOfComputers.Columns(1).ColumnName
                ' Checks the local machine's stored printer. The result of the message is not
                ' used, so loading continues either way.
                If PrinterInstalled("") = False Then
                    ShowConfirmationMessage(GetMessageString("gMsgPrinterInstall"), MessageBoxDefaultButton.Button1)
                End If

                cmbComputers.ValueMember = tblListOfComputers.Columns(0).ColumnName
                cmbComputers.DataSource = tblListOfComputers
            Else
                ' With no computer rows, the link that shows the computer picker is hidden.
                LinkLabel1.Visible = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' A non-empty Condition replaces the machine name passed to GetAll. Only row 0's
    ''' InvoicePrinterName is compared, against every installed printer name, and n becomes 1 on any
    ''' exact match. For example, a stored name found at index 3 of three or more printers gives
    ''' True. With no rows, nothing is returned, so the result is False.
    ''' </summary>
    Public Function PrinterInstalled(Optional ByVal Condition As String = "") As Boolean
        Dim objDal As New DAL.InvoicePageSettingsDal
        Dim dblListOfComputersL As DataTable = objDal.GetAll(IIf(Condition.ToString = "", Environment.MachineName.ToString, Condition.ToString)).Copy

        If dblListOfComputersL.Rows.Count > 0 Then
            Dim n As Integer = 0
            Dim im As Integer = 0
            For im = 0 To Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
                If dblListOfComputersL.Rows(0)("InvoicePrinterName") = Drawing.Printing.PrinterSettings.InstalledPrinters(im).ToString Then n = 1

            Next im
            If n = 0 Then
                Return False
            Else

                Return True
            End If
        End If
    End Function
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' An empty Condition loads the local machine's settings. cmbComputers_SelectedIndexChanged
    ''' passes another computer's name instead.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            Dim objDal As New DAL.InvoicePageSettingsDal
            Dim dt As DataTable

            dt = objDal.GetAll(IIf(Condition.ToString = "", Environment.MachineName.ToString, Condition.ToString)).Copy
            If dt.Rows.Count > 0 Then
                Me.cmbPrinter.Text = dt.Rows(0)("InvoicePrinterName")
                ' Setting the invoice type first can fire ResetDefaults("Invoice"). The lines that
                ' follow then overwrite its default size and margins with the stored ones.
                Me.cmbInvoice.Text = dt.Rows(0)("InvoiceType")
                Me.txtHeight.Value = dt.Rows(0)("InvoiceHeight")
                Me.txtWidth.Value = dt.Rows(0)("InvoiceWidth")
                Me.txtTop.Value = dt.Rows(0)("TopMargin")
                Me.txtBottom.Value = dt.Rows(0)("BottomMargin")
                Me.txtRight.Value = dt.Rows(0)("RightMargin")
                Me.txtLeft.Value = dt.Rows(0)("LeftMargin")

            Else
                ' With no stored row, the form falls back to the ReSetControls defaults.
                ReSetControls()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Has an empty Try, so it always returns False.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try

            ' Only a call with an empty Condition picks the default printer and invoice index 1.
            ' Any other Condition keeps the current type and recomputes its size.
            If Condition = "" Then
                Dim objPrinter As Object
                objPrinter = New PrinterSettings
                cmbPrinter.SelectedItem = objPrinter.PrinterName
                ' This assignment can fire cmbInvoice_SelectedIndexChanged, which sets 0.2
                ' margins. The 0.1 margins set below then win because they come later.
                cmbInvoice.SelectedIndex = 1
            End If

            ' Index 0 or 2 gives 6 x 4, 1 gives 5 x 3, and 3 gives 11 x 8.5. Any other index
            ' leaves height and width unchanged.
            If cmbInvoice.SelectedIndex = 0 Then

                txtHeight.Value = 6
                txtWidth.Value = 4
            ElseIf cmbInvoice.SelectedIndex = 1 Then

                txtHeight.Value = 5
                txtWidth.Value = 3
            ElseIf cmbInvoice.SelectedIndex = 2 Then

                txtHeight.Value = 6
                txtWidth.Value = 4
            ElseIf cmbInvoice.SelectedIndex = 3 Then

                txtHeight.Value = 11
                txtWidth.Value = 8.5D

            End If

            txtTop.Value = 0.1D
            txtBottom.Value = 0.1D
            txtRight.Value = 0.1D
            txtLeft.Value = 0.1D

            txtTop.Update()
            txtBottom.Update()
            txtRight.Update()
            txtLeft.Update()

            ' ApplySecurity ignores the mode, so this only re-applies the security list.
            ApplySecurity(EnumDataMode.Disable)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

        Try
            ' Defaults to Yes, so when confirmations are off the save runs without asking.
            Dim msgresult As DialogResult = System.Windows.Forms.DialogResult.Yes
            If gblnShowSaveConfirmationMessages Then
                EnableIndex = False
                msgresult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                EnableIndex = True
            End If

            If msgresult = System.Windows.Forms.DialogResult.Yes Then
                Dim ComputerListDal As New DAL.InvoicePageSettingsDal
                Dim Query As String = String.Empty
                ' Text values are put in quotes with single quotes doubled. Numbers use the
                ' invariant culture, so 0.1 is written as 0.1 and not 0,1 under a comma-decimal
                ' locale. The WHERE clause always uses this machine's name, even when cmbComputers
                ' has loaded another computer's row.
                Query = "UPDATE    tblComputerList  " _
                      & "SET              InvoicePrinterName ='" & cmbPrinter.Text.ToString.Replace("'", "''") _
                      & "', InvoiceType ='" & cmbInvoice.Text.ToString.Replace("'", "''") _
                      & "', TopMargin =" & txtTop.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) _
                      & ", BottomMargin =" & txtBottom.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) _
                      & ", LeftMargin =" & txtLeft.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) _
                      & ", RightMargin =" & txtRight.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) _
                      & ", InvoiceHeight =" & txtHeight.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) _
                      & ", InvoiceWidth =" & txtWidth.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) _
                      & "  WHERE     (computer_name = '" & Environment.MachineName.Replace("'", "''") & "') "


                ' On success the stored row is reloaded and SQLReportUtils.SetInvoiceVariables is
                ' called. A declined confirmation or a failed Save makes the function return its
                ' default, False.
                If ComputerListDal.Save(Query) Then
                    GetAllRecords()
                    Dim Rp As New SQLReportUtils
                    Rp.SetInvoiceVariables()
                    Return True


                End If

            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Save enables the four navigation buttons, while Disable and View disable them. Any other
    ''' mode leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.Disable Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Save Then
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
    ''' <summary>
    ''' Has an empty Try, so it returns False. Ctrl+U and btnUpdate call it.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Private Sub frmDefArea_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

    End Sub
    Private Sub frmDefArea_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub
    ''' <summary>
    ''' Order matters. The security list must exist before ApplySecurity, and FillCombos must add
    ''' printer items and defaults before GetAllRecords overwrites them with stored values. Errors
    ''' here are shown as a message instead of being rethrown.
    ''' </summary>
    Private Sub frmDefArea_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            ApplySecurity(EnumDataMode.Save)
            FillCombos()
            Me.TabPgPrintSetup.Text = Me.TabPgPrintSetup.Text & " " & Environment.MachineName.ToString()
            GetAllRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub frmDefArea_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Any Ctrl key combination first moves focus to txtTop, before the shortcut below is
            ' checked.
            If e.Control = True Then
                txtTop.Focus()
            End If
            ' Shortcuts run only when the matching button is enabled. Ctrl+E reloads the stored
            ' settings with no such check.
            If e.Control = True And e.KeyCode = Keys.S Then
                If btnSave.Enabled Then
                    Me.Save()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled Then
                    Me.Update()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.D Then
                If btnDelete.Enabled Then
                    Me.Delete()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.N Then
                If btnNew.Enabled Then
                    Me.ReSetControls()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.E Then
                Me.GetAllRecords()
            ElseIf e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' One handler serves six buttons and chooses the action by comparing the sender's Name. Cancel
    ''' reloads the stored row instead of clearing the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnUpdate.Click, btnNew.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Try

            Dim b As Button
            b = CType(sender, Button)

            If b.Name = btnNew.Name Then
                Me.ReSetControls()
            ElseIf b.Name = btnSave.Name Then
                Me.Save()
            ElseIf b.Name = btnUpdate.Name Then
                Me.Update()
            ElseIf b.Name = btnDelete.Name Then
                Me.Delete()
            ElseIf b.Name = btnCancel.Name Then
                GetAllRecords()
            ElseIf b.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            mobjModel = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Both links toggle the computer picker and LinkLabel3 together, so the two are always shown
    ''' or hidden as a pair.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked, LinkLabel3.LinkClicked
        If cmbComputers.Visible Then
            cmbComputers.Visible = False
            LinkLabel3.Visible = False
        Else
            cmbComputers.Visible = True
            LinkLabel3.Visible = True
        End If
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ResetDefaults()
    End Sub

    ''' <summary>
    ''' "All", the default, also resets the printer and selects invoice index 2. "Invoice", from the
    ''' type combo, keeps both and only recomputes the size for the current index, using the same
    ''' table as ReSetControls. Margins here are 0.2, not 0.1. Errors go to MsgBox instead of being
    ''' rethrown.
    ''' </summary>
    Public Sub ResetDefaults(Optional ByVal Condition As String = "All")
        Try
            If Condition = "All" Then
                Dim objPrinter As Object
                objPrinter = New PrinterSettings
                cmbPrinter.SelectedItem = objPrinter.PrinterName
                cmbInvoice.SelectedIndex = 2
            End If

            If cmbInvoice.SelectedIndex = 0 Then

                txtHeight.Value = 6
                txtWidth.Value = 4
            ElseIf cmbInvoice.SelectedIndex = 1 Then

                txtHeight.Value = 5
                txtWidth.Value = 3
            ElseIf cmbInvoice.SelectedIndex = 2 Then

                txtHeight.Value = 6
                txtWidth.Value = 4
            ElseIf cmbInvoice.SelectedIndex = 3 Then

                txtHeight.Value = 11
                txtWidth.Value = 8.5D

            End If

            txtTop.Value = 0.2D
            txtBottom.Value = 0.2D
            txtRight.Value = 0.2D
            txtLeft.Value = 0.2D
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmbInvoice_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbInvoice.SelectedIndexChanged
        Try
            If Not EnableIndex Then Exit Sub
            ResetDefaults("Invoice")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmbComputers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbComputers.SelectedIndexChanged
        ' A change while the picker is hidden, such as the first data binding in FillCombos, does
        ' not reload any settings.
        If cmbComputers.Visible = False Then Exit Sub
        Try
            ' The selected computer's displayed text is passed as the Condition, in place of the
            ' local machine name.
            GetAllRecords(Me.cmbComputers.Text)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnMovetoCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMovetoCustom.Click
        Dim intAns As DialogResult = DialogResult.Yes
        ' Button2 is the default, so pressing Enter does not confirm by accident.
        intAns = ShowConfirmationMessage(GetMessageString("gMsgMoveInvoicetoCustome"), MessageBoxDefaultButton.Button2)
        If intAns <> DialogResult.Yes Then Exit Sub

        ' Nothing happens unless the current report file exists. The copy to
        ' rptSaleInvoice_Temp.rdlc overwrites any earlier backup.
        If System.IO.File.Exists(Application.StartupPath & "\Reports\Sales Reports\rptSaleInvoice.rdlc") Then
            System.IO.File.Copy(Application.StartupPath & "\Reports\Sales Reports\rptSaleInvoice.rdlc", Application.StartupPath & "\Reports\Sales Reports\rptSaleInvoice_Temp.rdlc", True)
            Dim stOfficalInvoice As String = ""
            ' Each of six InvoiceName values maps to a template under Sales Invoices. Any other
            ' value leaves the string empty.
            If InvoiceName = "Small (3 Inch)" Then
                stOfficalInvoice = "Sales Invoices\rptInvoice3Inch.rdlc"
            ElseIf InvoiceName = "Small (3 Inch) with Price and Qty" Then
                stOfficalInvoice = "Sales Invoices\rptInvoice3InchWithPriceQty.rdlc"
            ElseIf InvoiceName = "Standard (5 Inch)" Then
                stOfficalInvoice = "Sales Invoices\rptInvoice5Inch.rdlc"
            ElseIf InvoiceName = "Standard (5 Inch) with Product Discount" Then
                stOfficalInvoice = "Sales Invoices\rptInvoice5InchWithDisc.rdlc"
            ElseIf InvoiceName = "Full page (A4)" Then
                stOfficalInvoice = "Sales Invoices\rptInvoiceA4.rdlc"
            ElseIf InvoiceName = "Full page (A4) with Product Discount" Then
                stOfficalInvoice = "Sales Invoices\rptInvoiceA4WithDisc.rdlc"
            End If

            If stOfficalInvoice <> "" Then

                ' The chosen template overwrites rptSaleInvoice.rdlc, and the previous file
                ' survives only as the _Temp backup.
                System.IO.File.Copy(Application.StartupPath & "\Reports\Sales Reports\" & stOfficalInvoice & "", Application.StartupPath & "\Reports\Sales Reports\rptSaleInvoice.rdlc", True)

            Else
                ' The backup has already been made at this point, but the current report file is
                ' left as it was.
                ShowValidationMessage(GetMessageString("gMessageReportSelection"))
            End If
        End If
    End Sub
End Class
