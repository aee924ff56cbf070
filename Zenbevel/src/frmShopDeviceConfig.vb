' Windows Forms screen that configures a POS till's scanner, pole display and cash drawer, each
' either on a serial COM port or as an OPOS device named in free text. Load fills the port lists
' from the machine's serial ports and the till list from RegisterNewClientDAL. Selecting a till
' runs GetAllRecords, which reads the saved device rows from ShopDeviceConfigDAL and restores the
' checkboxes and fields. Two shared CheckedChanged handlers keep controls enabled and visible to
' match the enable and OPOS checkboxes, and code that sets those checkboxes also calls the
' handlers directly. On Update, IsValidate checks the enabled devices and calls FillModel, which
' packs the choices into one PortInfo string on mobjModel; ShopDeviceConfigDAL.Update then saves
' it and the form reloads.
Imports System.Windows.Forms
Imports Utility.Utility
Imports DAL
Imports Model
Imports System.IO.Ports

Public Class frmShopDeviceConfig
    Implements IGeneral

    ''' <summary>
    ''' Names of the security controls granted for this form, loaded in Load from
    ''' GetFormSecurityControls. ApplySecurity enables btnUpdate only when a "btnUpdate" key is
    ''' present, so Load must fill this before ApplySecurity runs.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Rebuilt from scratch by FillModel on each successful IsValidate and then passed to
    ''' ShopDeviceConfigDAL.Update, so between those calls it holds the last validated screen state.
    ''' </summary>
    Private mobjModel As RegisterNewClient

#Region "Methods"
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        ' Do not Implement
    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' Only Edit mode is acted on, and any other Mode changes nothing. In Edit mode New,
            ' Save, Delete and Cancel are disabled, leaving Update as the only save path, and even
            ' that only if the user's security list names it. Modes are compared by their names.
            If Mode.ToString = EnumDataMode.Edit.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False

                If mobjControlList("btnUpdate") Is Nothing Then
                    btnUpdate.Enabled = False
                Else
                    btnUpdate.Enabled = True
                End If

                ' Navigation buttons end up disabled whatever mode is passed, since
                ' SetNavigationButtons ignores its Mode.
                SetNavigationButtons(EnumDataMode.Browse)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim PortNames() As String = SerialPort.GetPortNames
            Dim dtb As New DataTable
            ' The id column holds the port name itself, so SelectedValue gives the port string
            ' that FillModel writes into PortInfo.
            dtb.Columns.Add(New DataColumn("id"))
            dtb.Columns.Add(New DataColumn("PortName"))
            Dim dr As DataRow
            ' Placeholder row at index 0 with id 0. IsValidate treats SelectedIndex 0 as no port
            ' chosen, and the reset code selects index 0 to clear a device. With ports COM1 and
            ' COM3 present, the list becomes placeholder, COM1, COM3.
            dr = dtb.NewRow
            dr("id") = 0
            dr("PortName") = gstrComboZeroIndexString
            dtb.Rows.Add(dr)
            For i As Integer = 0 To PortNames.Length - 1
                dr = dtb.NewRow
                dr("id") = PortNames(i)
                dr("PortName") = PortNames(i)
                dtb.Rows.Add(dr)
            Next

            cboScannerPorts.DisplayMember = "PortName"
            cboScannerPorts.ValueMember = "id"
            cboScannerPorts.DataSource = dtb
            cboScannerPorts.SelectedIndex = 0

            cboPoleDisplayPorts.DisplayMember = "PortName"
            cboPoleDisplayPorts.ValueMember = "id"
            ' Each combo gets its own copy, because combos bound to the same DataTable share one
            ' binding position, so picking a port for one device would move the others.
            cboPoleDisplayPorts.DataSource = dtb.Copy
            cboPoleDisplayPorts.SelectedIndex = 0

            ' cboParity's items are not bound here; index 0 is its default entry.
            cboParity.SelectedIndex = 0

            cboCashDrawerPorts.DisplayMember = "PortName"
            cboCashDrawerPorts.ValueMember = "id"
            cboCashDrawerPorts.DataSource = dtb.Copy
            cboCashDrawerPorts.SelectedIndex = 0

            Dim dtbTemp As New DataTable

            dtbTemp = New DAL.RegisterNewClientDAL().GetAll("")
            ' The computed column shows a POS Code "P01" with Computer Name "TILL-A" as
            ' "P01-TILL-A", while the value stays Computer ID, which FillModel converts with CInt.
            dtbTemp.Columns.Add("PName", GetType(System.String), "[POS Code]+'-'+[Computer Name]")

            cboPOS.DisplayMember = "PName"
            cboPOS.ValueMember = "Computer ID"
            cboPOS.DataSource = dtbTemp
            ' Selects the till whose POS Code matches the logged-in user's, taking the first
            ' column of the first matching row as the value. Binding and this selection raise
            ' SelectedIndexChanged, whose handler runs GetAllRecords for the chosen till.
            cboPOS.SelectedValue = GetFilterDataFromDataTable(dtbTemp, "[Pos Code]='" & gObjUserInfo.POSCode & "'", "")(0).Row(0)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            ' Builds PortInfo as three comma-separated slots in fixed order: scanner, display,
            ' drawer. A disabled device leaves its slot empty but its comma stays, so positions
            ' never shift. Each slot is Type-Value/Flag, where Value is the OPOS device name or
            ' the selected port and Flag is Y or N. Within each branch the IIf always yields that
            ' branch's own letter.
            mobjModel = New RegisterNewClient

            Dim dataStr As String = ""
            If chkEnableScannerCOMPort.Checked Then
                If chkScannerOPOSSupported.Checked Then
                    dataStr &= "Scanner-" & txtScannerName.Text & "/" & IIf(chkScannerOPOSSupported.Checked, "Y", "N")
                Else
                    dataStr &= "Scanner-" & cboScannerPorts.SelectedValue & "/" & IIf(chkScannerOPOSSupported.Checked, "Y", "N")
                End If
            End If
            dataStr &= ","

            If chkEnablePoleDisplay.Checked Then
                If chkDisplayOPOSSupported.Checked Then
                    dataStr &= "Display-" & txtDisplayDeviceName.Text & "/" & IIf(chkDisplayOPOSSupported.Checked, "Y", "N")
                Else
                    ' Only a port-based display adds a third part, the parity text. Example:
                    ' scanner on COM3, display on COM4 with parity None, drawer disabled gives
                    ' "Scanner-COM3/N,Display-COM4/N/None,".
                    dataStr &= "Display-" & cboPoleDisplayPorts.SelectedValue & "/" & IIf(chkDisplayOPOSSupported.Checked, "Y", "N") & "/" & cboParity.Text
                End If
            End If
            dataStr &= ","

            If chkEnableCashDrawer.Checked Then
                If chkDrawerOPOSSupported.Checked Then
                    dataStr &= "Drawer-" & txtDrawerName.Text & "/" & IIf(chkDrawerOPOSSupported.Checked, "Y", "N")
                Else
                    dataStr &= "Drawer-" & cboCashDrawerPorts.SelectedValue & "/" & IIf(chkDrawerOPOSSupported.Checked, "Y", "N")
                End If
            End If

            With mobjModel
                ' Computer ID comes from the selected till, but POSCode comes from the logged-in
                ' user, not from the selected row.
                .ComputerID = CInt(cboPOS.SelectedValue)
                .POSCode = gObjUserInfo.POSCode
                .PortInfo = dataStr
            End With
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try

            Dim dtbData As New DataTable
            ' Clears port selections and names before loading, so a device with no saved row does
            ' not keep values from the previously selected till.
            cboScannerPorts.SelectedIndex = 0
            txtScannerName.Text = ""
            cboPoleDisplayPorts.SelectedIndex = 0
            txtDisplayDeviceName.Text = ""
            cboCashDrawerPorts.SelectedIndex = 0
            txtDrawerName.Text = ""
            ' Device rows are fetched by the selected till's POS Code, read from its bound
            ' DataRowView.
            dtbData = New ShopDeviceConfigDAL().GetDeviceInfo(CType(cboPOS.SelectedItem, DataRowView)("POS Code").ToString)
            ' All three devices start disabled; only saved rows for this till enable them.
            ReSetControls()

            ' Each row's DeviceType picks the device, and IsOPOSEnabled decides whether PortNo
            ' goes into the name text box or becomes the selected port. Handlers are called
            ' directly because setting Checked raises CheckedChanged only when the value actually
            ' changes, and the controls' visibility must follow in either case.
            If dtbData.Rows.Count > 0 Then
                For Each drw As DataRow In dtbData.Rows
                    If drw("DeviceType") = "Scanner" Then
                        chkEnableScannerCOMPort.Checked = True
                        chkEnableScannerCOMPort_CheckedChanged(chkEnableScannerCOMPort, Nothing)
                        ' The OPOS flag is set before the name or port so the right input control
                        ' is filled. The shared OPOS handler called afterward picks its branch by
                        ' the sender's name.
                        chkScannerOPOSSupported.Checked = CBool(drw("IsOPOSEnabled"))
                        If CBool(drw("IsOPOSEnabled")) Then
                            txtScannerName.Text = CStr(drw("PortNo"))
                        Else
                            cboScannerPorts.SelectedValue = drw("PortNo")
                        End If
                        chkDisplayOPOSSupported_CheckedChanged(chkScannerOPOSSupported, Nothing)
                    End If
                    If drw("DeviceType") = "Drawer" Then
                        chkEnableCashDrawer.Checked = True
                        chkEnableScannerCOMPort_CheckedChanged(chkEnableCashDrawer, Nothing)
                        chkDrawerOPOSSupported.Checked = CBool(drw("IsOPOSEnabled"))
                        If CBool(drw("IsOPOSEnabled")) Then
                            txtDrawerName.Text = CStr(drw("PortNo"))
                        Else
                            cboCashDrawerPorts.SelectedValue = drw("PortNo")
                        End If
                        chkDisplayOPOSSupported_CheckedChanged(chkDrawerOPOSSupported, Nothing)
                    End If
                    If drw("DeviceType") = "Display" Then
                        chkEnablePoleDisplay.Checked = True
                        chkEnableScannerCOMPort_CheckedChanged(chkEnablePoleDisplay, Nothing)
                        chkDisplayOPOSSupported.Checked = CBool(drw("IsOPOSEnabled"))
                        If CBool(drw("IsOPOSEnabled")) Then
                            txtDisplayDeviceName.Text = CStr(drw("PortNo"))
                            ' An OPOS display has no parity, so parity goes back to its first
                            ' item. A port-based row with an empty Parity falls back to "None".
                            cboParity.SelectedIndex = 0
                        Else
                            cboPoleDisplayPorts.SelectedValue = drw("PortNo")
                            If drw("Parity").ToString.Length > 0 Then
                                cboParity.Text = drw("Parity").ToString
                            Else
                                cboParity.Text = "None"
                            End If
                        End If
                        chkDisplayOPOSSupported_CheckedChanged(chkDisplayOPOSSupported, Nothing)
                    End If
                Next
            Else
                ReSetControls()
            End If

            ' Re-runs the enable handler for all three devices so enabled and visible states match
            ' the final checkbox values, whether or not any row was found.
            chkEnableScannerCOMPort_CheckedChanged(chkEnableScannerCOMPort, Nothing)
            chkEnableScannerCOMPort_CheckedChanged(chkEnableCashDrawer, Nothing)
            chkEnableScannerCOMPort_CheckedChanged(chkEnablePoleDisplay, Nothing)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try

            ' Devices are checked in the order scanner, drawer, display. The first failure shows
            ' its message, focuses the offending control and returns False. An OPOS device needs a
            ' non-blank name, and a port device needs a selection past the placeholder at index 0.
            If chkEnableScannerCOMPort.Checked Then
                If chkScannerOPOSSupported.Checked Then
                    If txtScannerName.Text.Trim = "" Then
                        ShowValidationMessage(GetMessageString("gMsgSelectPrinterNameValidation"))
                        txtScannerName.Focus()
                        Return False
                    End If
                Else
                    If cboScannerPorts.SelectedIndex <= 0 Then
                        ShowValidationMessage(GetMessageString("gstrMsgScannerPortValidation"))
                        cboScannerPorts.Focus()
                        Return False
                    End If
                End If

            End If

            If chkEnableCashDrawer.Checked Then
                If chkDrawerOPOSSupported.Checked Then
                    If txtDrawerName.Text.Trim = "" Then
                        ShowValidationMessage("Please enter drawer name")
                        txtDrawerName.Focus()
                        Return False
                    End If
                Else
                    If cboCashDrawerPorts.SelectedIndex <= 0 Then
                        ShowValidationMessage(GetMessageString("gstrMsgDrawerPortValidation"))
                        cboCashDrawerPorts.Focus()
                        Return False
                    End If
                End If

            End If

            If chkEnablePoleDisplay.Checked Then
                If chkDisplayOPOSSupported.Checked Then
                    If txtDisplayDeviceName.Text.Trim = "" Then
                        ShowValidationMessage("Please enter display device name")
                        txtDisplayDeviceName.Focus()
                        Return False
                    End If
                Else
                    If cboPoleDisplayPorts.SelectedIndex <= 0 Then
                        ShowValidationMessage(GetMessageString("gstrMsgDisplayPortValidation"))
                        cboPoleDisplayPorts.Focus()
                        Return False
                    End If
                End If

            End If

            ' The model is filled only after every check passes, so Update saves exactly what was
            ' validated.
            Call FillModel()
            Return True
        Catch ex As Exception
        End Try
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            ' Each device is unchecked and its handler called directly, even if the checkbox was
            ' already unchecked. This also clears its port and OPOS flag and restores the port
            ' combo view.
            chkEnableScannerCOMPort.Checked = False
            chkEnableScannerCOMPort_CheckedChanged(chkEnableScannerCOMPort, Nothing)

            chkEnablePoleDisplay.Checked = False
            chkEnableScannerCOMPort_CheckedChanged(chkEnablePoleDisplay, Nothing)

            chkEnableCashDrawer.Checked = False
            chkEnableScannerCOMPort_CheckedChanged(chkEnableCashDrawer, Nothing)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        'Do Not Implement
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        'Do Not Implement
    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            ' All four navigation buttons are disabled for every Mode.
            btnFirst.Enabled = False
            btnPrevious.Enabled = False
            btnNext.Enabled = False
            btnLast.Enabled = False

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            ' IsValidate both checks the input and fills mobjModel, so the DAL call below depends
            ' on it returning True. After a confirmed, successful save, the screen is reloaded
            ' from the database.
            If IsValidate(EnumDataMode.Edit) Then
                Dim mobjDialogResult As New DialogResult
                mobjDialogResult = DialogResult.Yes
                mobjDialogResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                If mobjDialogResult = Windows.Forms.DialogResult.Yes Then
                    If New ShopDeviceConfigDAL().Update(mobjModel) Then
                        GetAllRecords()
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

    Private Sub frmShopDeviceConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The security list is loaded first because ApplySecurity reads it, and FillCombos
            ' must fill cboPOS before any till can be selected.
            mobjControlList = GetFormSecurityControls(Me.Name)
            SetButtonImages()
            FillCombos()
            ' Only an item of the list is selected (a value that is not one leaves the selection as it is).
            If cboPOS.Items.Contains(gObjUserInfo.POSCode) Then cboPOS.SelectedItem = gObjUserInfo.POSCode
            ApplySecurity(EnumDataMode.Edit)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves six buttons and dispatches on the clicked button's Name.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnDelete.Click, btnCancel.Click, btnExit.Click, btnNew.Click, btnUpdate.Click
        Try
            Dim mobjButton As Button = DirectCast(sender, Button)
            If mobjButton.Name = btnNew.Name Then
                ReSetControls()
            ElseIf mobjButton.Name = btnSave.Name Then
                Save()
            ElseIf mobjButton.Name = btnUpdate.Name Then
                Update()
            ElseIf mobjButton.Name = btnDelete.Name Then
                Delete()
            ElseIf mobjButton.Name = btnCancel.Name Then

            ElseIf mobjButton.Name = btnExit.Name Then
                Me.Close()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Shared by the three enable checkboxes, and also called directly with a checkbox as sender.
    ''' The branch is chosen by the sender's Name, so e is never used.
    ''' </summary>
    Private Sub chkEnableScannerCOMPort_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableScannerCOMPort.CheckedChanged, chkEnablePoleDisplay.CheckedChanged, chkEnableCashDrawer.CheckedChanged
        Try
            Dim chk As CheckBox = DirectCast(sender, CheckBox)
            If chk.Name = "chkEnableScannerCOMPort" Then
                cboScannerPorts.Enabled = chk.Checked
                chkScannerOPOSSupported.Enabled = chk.Checked
                If Not chk.Checked Then
                    cboScannerPorts.SelectedIndex = 0
                    chkScannerOPOSSupported.Checked = False
                    chkDisplayOPOSSupported_CheckedChanged(chkScannerOPOSSupported, Nothing)
                End If

            ElseIf chk.Name = "chkEnablePoleDisplay" Then
                ' Parity is shown only for an enabled display that is not OPOS; the OPOS check
                ' right after hides it again.
                cboPoleDisplayPorts.Enabled = chk.Checked
                chkDisplayOPOSSupported.Enabled = chk.Checked
                cboParity.Visible = chk.Checked
                lblParity.Visible = chk.Checked
                If chkDisplayOPOSSupported.Checked Then
                    cboParity.SelectedIndex = 0
                    cboParity.Visible = False
                    lblParity.Visible = False
                End If
                ' Disabling a device resets its port to the placeholder and clears its OPOS flag.
                ' The OPOS handler is then called directly so the port combo, not the name box, is
                ' shown again.
                If Not chk.Checked Then
                    cboParity.SelectedIndex = 0
                    cboPoleDisplayPorts.SelectedIndex = 0
                    chkDisplayOPOSSupported.Checked = False
                    chkDisplayOPOSSupported_CheckedChanged(chkDisplayOPOSSupported, Nothing)
                End If
            ElseIf chk.Name = "chkEnableCashDrawer" Then
                cboCashDrawerPorts.Enabled = chk.Checked
                chkDrawerOPOSSupported.Enabled = chk.Checked
                If Not chk.Checked Then
                    cboCashDrawerPorts.SelectedIndex = 0
                    chkDrawerOPOSSupported.Checked = False
                    chkDisplayOPOSSupported_CheckedChanged(chkDrawerOPOSSupported, Nothing)
                End If
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every till selection, including those made by binding in FillCombos, reloads that till's
    ''' saved devices.
    ''' </summary>
    Private Sub cboPOS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPOS.SelectedIndexChanged
        Try
            GetAllRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the three OPOS checkboxes. Each branch swaps between the port combo and the
    ''' device-name text box, changing z-order along with visibility so the shown control is on top.
    ''' </summary>
    Private Sub chkDisplayOPOSSupported_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDisplayOPOSSupported.CheckedChanged, chkScannerOPOSSupported.CheckedChanged, chkDrawerOPOSSupported.CheckedChanged
        Try
            Dim chkbox As CheckBox = DirectCast(sender, CheckBox)
            Select Case chkbox.Name
                Case "chkScannerOPOSSupported"
                    If chkbox.Checked Then
                        cboScannerPorts.Visible = False
                        cboScannerPorts.SendToBack()
                        txtScannerName.Visible = True
                        txtScannerName.BringToFront()
                    Else
                        cboScannerPorts.Visible = True
                        cboScannerPorts.BringToFront()
                        txtScannerName.Visible = False
                        txtScannerName.SendToBack()
                    End If
                Case "chkDisplayOPOSSupported"
                    If chkbox.Checked Then
                        cboPoleDisplayPorts.Visible = False
                        cboPoleDisplayPorts.SendToBack()
                        txtDisplayDeviceName.Visible = True
                        txtDisplayDeviceName.BringToFront()
                        cboParity.Visible = False
                        cboParity.SendToBack()
                        lblParity.Visible = False
                    Else
                        cboPoleDisplayPorts.Visible = True
                        cboPoleDisplayPorts.BringToFront()
                        txtDisplayDeviceName.Visible = False
                        txtDisplayDeviceName.SendToBack()
                        ' Parity returns only when the pole display is also enabled, so unchecking
                        ' OPOS on a disabled display keeps it hidden.
                        If chkEnablePoleDisplay.Checked Then
                            cboParity.Visible = True
                            lblParity.Visible = True
                        End If
                    End If
                Case "chkDrawerOPOSSupported"
                    If chkbox.Checked Then
                        cboCashDrawerPorts.Visible = False
                        cboCashDrawerPorts.SendToBack()
                        txtDrawerName.Visible = True
                        txtDrawerName.BringToFront()
                    Else
                        cboCashDrawerPorts.Visible = True
                        cboCashDrawerPorts.BringToFront()
                        txtDrawerName.Visible = False
                        txtDrawerName.SendToBack()
                    End If
            End Select

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
