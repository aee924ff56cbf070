' Saves the system configuration form. Update validates the input and asks the user to confirm.
' FillModelLocal then walks the selected tab's controls and turns each text box, check box, combo
' box, date picker and GL account control into a Model.SystemConfiguration row. All rows go into
' the shared objModelArray, which is attached to the last row built and handed to
' SystemConfigurationDAL.Update as one batch. FillModelLocal also sets BlnIntgValidation, which
' Update checks before saving, so FillModelLocal must run first.
Imports Model
Imports DAL
Imports Utility
Imports System.IO

Partial Public Class frmSystemConfiguration
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Windows Code"

    ''' <summary>
    ''' Returns nothing explicitly, so callers get False whether or not the save ran; the work is
    ''' done through side effects on the form, the database and the cached hashtables.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        ' Both are cleared so that rows from an earlier call cannot leak into this batch, since
        ' FillModelLocal only appends to objModelArray.
        mobjSysConfg = Nothing
        objModelArray.Clear()
        Try
            If IsValidate(Utility.Utility.EnumDataMode.Update, "") Then
                Dim objAnswer As DialogResult = DialogResult.Yes
                objAnswer = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1) ' Are you sure to update?
                If objAnswer = Windows.Forms.DialogResult.Yes Then

                    ' Only the currently selected tab is read, so settings on other tabs are not
                    ' part of this save.
                    Call FillModelLocal(TabSysConfig.SelectedTab)

                    ' BlnIntgValidation is False only when FillModelLocal saw GL integration being
                    ' unchecked and the DAL refused that change. The message adds the integration
                    ' date minus one day, then resets the flag and leaves before anything is
                    ' written.
                    If Not BlnIntgValidation Then
                        ShowInformationMessage(GetMessageString("gMsgIntegrationValidation") & New DAL.SystemConfigurationDAL().getIntegerationDate().AddDays(-1)) 'You can not integrate with GL.
                        BlnIntgValidation = True
                        Exit Function


                    End If

                    ' The DAL receives the last model object, whose SELECTEDRECORD_ARRAYLIST
                    ' carries every row collected from the tab.
                    If New DAL.SystemConfigurationDAL().Update(mobjSysConfg) Then
                        'Hashtable update start

                        AddSystemConfigurationListToHashTable()
                        'RM-7337 start

                        AddProductVariable1ListToHashTable()
                        ' The hashtable caches are rebuilt only after a successful update, so
                        ' lookups elsewhere see the new values without a restart.
                        AddProductVariable2ListToHashTable()
                        AddProductVariable3ListToHashTable()
                        AddProductVariable4ListToHashTable()
                        AddProductVariable5ListToHashTable()

                        'RM-7337 end

                        'add gllocation hashtable
                        AddGLLocationListToHashTable()

                        AddMushroomCommonListToHashTable()

                        'Hashtable update end
                        Call DisplayRecord()
                    End If

                    ' The signature upload runs after the settings update regardless of that
                    ' update's result, and only when the tab at index 5 is selected and a
                    ' signature path is shown.
                    If TabSysConfig.SelectedIndex = 5 Then
                        If txtCardSignature.Text <> "" Then

                            Dim filestr As Stream = New MemoryStream()


                            ' The file path comes from the signature dialog, not from the text
                            ' box; the text box only decides whether an upload happens.
                            Dim PathName As String = dlgSignature.FileName.ToString()
                            Dim FS As System.IO.FileStream = New System.IO.FileStream(PathName, FileMode.Open, FileAccess.Read)
                            'To get file size
                            Dim FI As System.IO.FileInfo = New System.IO.FileInfo(PathName)
                            Dim size As Int64 = FI.Length

                            ' Convert.ToInt32 throws an OverflowException for files larger than
                            ' Int32.MaxValue bytes, which the Catch below passes on to the caller.
                            Dim arrSize As Integer = Convert.ToInt32(size)
                            ' A VB array bound is the upper index, so a bound of arrSize - 1
                            ' holds arrSize bytes. A 2048-byte file gives 2048 elements, and
                            ' Read fills all of them.
                            Dim bytSignature(arrSize - 1) As Byte

                            FS.Read(bytSignature, 0, arrSize)

                            'Closing connections
                            FS.Close()

                            ' The image bytes are saved through their own DAL call, apart from the
                            ' configuration batch; a failure only shows a message box.
                            If Not New DAL.SystemConfigurationDAL().Save_Customer_Signature(bytSignature) Then
                                MsgBox("Cusotmer Signature not saved")
                            End If

                        End If
                    End If

                    ' Whether the after-update message appears depends only on the global flag.
                    If gblnShowAfterUpdateMessages = True Then
                        ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception is passed on to the caller rather than shown here.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Recursive: a control that has children is walked first, so nested panels and group boxes
    ''' contribute rows before the control itself. Every row is appended to objModelArray.
    ''' </summary>
    Private Sub FillModelLocal(ByVal obj As Control)
        ' chkAllowTrans is cleared before the controls are read, so if it is on the walked tab its
        ' row is stored as False.
        chkAllowTrans.Checked = False
        If mtxtCustAlterationSKU.Text = "" Then
            ' An empty SKU box resets the remembered ID, so the setting is saved as 0 rather than
            ' as a stale earlier selection.
            IntCustAlterationSKUID = 0

        End If
        If mtxtCustOrderSKU.Text = "" Then
            IntCustOrderSKUID = 0

        End If

        For Each ctl As Control In obj.Controls

            If ctl.HasChildren = True Then
                FillModelLocal(ctl)

            End If
            ' A fresh model object is made for every control, including ones of other types that
            ' add nothing, so each row in the list is a separate instance.
            mobjSysConfg = New Model.SystemConfiguration()
            If TypeOf ctl Is TextBox Then

                mobjSysConfg.Config_Name = CType(ctl.Tag, String)
                ' Each single quote is doubled, so O'Neil is stored as O''Neil.
                mobjSysConfg.Config_Value = Replace(ctl.Text, "'", "''")

                'Set saved_In value against cotrols.

                If ctl.Name = txtLeftMargin.Name Then
                    ' The location combines PT- with the first cell of the grid's current row; a
                    ' row whose first cell is 3 gives PT-3.
                    mobjSysConfg.Saved_In = "PT-" & grdAllRecords.GetRow().Cells(0).Value
                    mobjSysConfg.Config_Name = "Left_Margin"
                ElseIf ctl.Name = txtTopMargin.Name Then
                    mobjSysConfg.Saved_In = "PT-" & grdAllRecords.GetRow().Cells(0).Value
                    mobjSysConfg.Config_Name = "Top_Margin"
                ElseIf ctl.Name = txtMemberShipFee.Name Then
                    mobjSysConfg.Saved_In = "MC"
                    mobjSysConfg.Config_Name = "Membership_Fee"
                ElseIf ctl.Name = txtRenewalFee.Name Then
                    mobjSysConfg.Saved_In = "MC"
                    mobjSysConfg.Config_Name = "Renewal_Fee"
                ElseIf ctl.Name = mtxtCustOrderSKU.Name Then
                    mobjSysConfg.Config_Name = CType(ctl.Tag, String)
                    ' The stored value is the remembered SKU ID, not the masked text, so the text
                    ' box only displays the selection.
                    mobjSysConfg.Config_Value = IntCustOrderSKUID
                    If ctl.Name <> "" And ctl.Name <> txtCardSignature.Name Then
                        mobjSysConfg.Saved_In = "RC"
                    End If
                ElseIf ctl.Name = mtxtCustAlterationSKU.Name Then
                    mobjSysConfg.Config_Name = CType(ctl.Tag, String)
                    mobjSysConfg.Config_Value = IntCustAlterationSKUID
                    If ctl.Name <> "" And ctl.Name <> txtCardSignature.Name Then
                        mobjSysConfg.Saved_In = "RC"
                    End If

                ElseIf ctl.Name <> "" And ctl.Name <> txtCardSignature.Name Then
                    mobjSysConfg.Saved_In = "RC"
                End If

                ' The signature box and unnamed text boxes are left out of the batch; the
                ' signature is saved separately in Update.
                If ctl.Name <> "" And ctl.Name <> txtCardSignature.Name Then
                    objModelArray.Add(mobjSysConfg)
                End If


            ElseIf TypeOf ctl Is CheckBox Then
                Dim obj1 As CheckBox = CType(ctl, CheckBox)
                If obj1.Name = chkGLIntegration.Name Then  'RM-56127

                    ' Turning integration off is allowed only when the DAL check passes; otherwise
                    ' the flag stops Update before saving.
                    If chkGLIntegration.Checked = False AndAlso Not New DAL.SystemConfigurationDAL().ValidateIntegerationChange() Then
                        BlnIntgValidation = False
                    Else
                        BlnIntgValidation = True
                    End If

                    ' Encrypt integrated_with_gl value
                    Dim objEncryption As EncryptionClassLibrary.Encryption.Symmetric = New EncryptionClassLibrary.Encryption.Symmetric(EncryptionClassLibrary.Encryption.Symmetric.Provider.Rijndael, True)
                    Dim objInputData As EncryptionClassLibrary.Encryption.Data = New EncryptionClassLibrary.Encryption.Data("f")
                    Dim objEncryptedData As EncryptionClassLibrary.Encryption.Data
                    Dim strencrypt As String = ""
                    If chkGLIntegration.Checked = True Then
                        strencrypt = "1"
                    Else
                        strencrypt = "0"
                    End If


                    ' The checked state becomes 1 or 0, is encrypted with the fixed key data
                    ' above, and is stored as hex text rather than as plain True or False.
                    objEncryptedData = objEncryption.Encrypt(New EncryptionClassLibrary.Encryption.Data(strencrypt), objInputData)
                    Dim integrated_with_gl As String = objEncryptedData.Hex.ToString()

                    mobjSysConfg.Saved_In = "RC"
                    mobjSysConfg.Config_Name = "integrated_with_gl"
                    mobjSysConfg.Config_Value = integrated_with_gl
                    objModelArray.Add(mobjSysConfg)


                End If
                ' Every other check box stores its Checked state as text; chkSetActive instead
                ' stores the grid row's first cell under is_active with location PT.
                If obj1.Name <> chkGLIntegration.Name Then
                    mobjSysConfg.Config_Name = CType(obj1.Tag, String)
                    mobjSysConfg.Config_Value = CType(obj1.Checked, String)

                    If obj1.Name = chkSetActive.Name Then
                        mobjSysConfg.Saved_In = "PT"
                        mobjSysConfg.Config_Name = "is_active"
                        mobjSysConfg.Config_Value = grdAllRecords.GetRow.Cells.Item(0).Value
                    Else
                        mobjSysConfg.Saved_In = "RC"
                    End If

                    If obj1.Name <> "" Then
                        objModelArray.Add(mobjSysConfg)
                    End If
                End If
            ElseIf TypeOf ctl Is ComboBox Then
                Dim tctl As ComboBox = CType(ctl, ComboBox)
                mobjSysConfg.Config_Name = CType(tctl.Tag, String)
                ' IIf evaluates both branches. The value is SelectedValue when
                ' AccessibleDescription is empty, otherwise the displayed Text.
                mobjSysConfg.Config_Value = IIf(tctl.AccessibleDescription = "", tctl.SelectedValue, tctl.Text)
                mobjSysConfg.Saved_In = "RC"
                objModelArray.Add(mobjSysConfg)

            ElseIf TypeOf ctl Is DateTimePicker Then
                Dim tctl As DateTimePicker = CType(ctl, DateTimePicker)
                mobjSysConfg.Config_Name = CType(tctl.Tag, String)
                ' Dates are stored as text in dd/MMM/yyyy form, so readers must parse that
                ' pattern.
                mobjSysConfg.Config_Value = Format(tctl.Value, "dd/MMM/yyyy")

                If tctl.Name = dtpCardExpiry.Name Then ' Expiry in Membership Card Control
                    mobjSysConfg.Saved_In = "MC"
                    mobjSysConfg.Config_Name = "membership_card_expiry"
                Else

                    mobjSysConfg.Saved_In = "RC"
                End If
                If ctl.Name <> "" Then
                    objModelArray.Add(mobjSysConfg)
                End If
            ElseIf TypeOf ctl Is uiCtrlGLAccount Then

                'RM-1337 Start
                Dim glaccount As uiCtrlGLAccount
                glaccount = ctl
                ' A blank code or 0 means no account is chosen, and the setting is saved as an
                ' empty string instead of an account ID.
                If glaccount.txtACCode.Text <> "" And glaccount.txtACCode.Text <> "0" Then
                    mobjSysConfg.Config_Name = glaccount.Tag
                    mobjSysConfg.Config_Value = glaccount.GLAccountID
                    mobjSysConfg.Saved_In = "RC"
                    If glaccount.Name <> "" Then
                        objModelArray.Add(mobjSysConfg)
                    End If
                Else
                    mobjSysConfg.Config_Name = glaccount.Tag
                    mobjSysConfg.Config_Value = ""
                    mobjSysConfg.Saved_In = "RC"
                    If glaccount.Name <> "" Then
                        objModelArray.Add(mobjSysConfg)
                    End If
                End If

                'RM-1337 End

            End If
        Next
        ' objModelArray is the same list for every call, so attaching it here gives the final
        ' model object the whole batch, including rows from nested calls.
        mobjSysConfg.SELECTEDRECORD_ARRAYLIST = objModelArray
    End Sub



#End Region

End Class
