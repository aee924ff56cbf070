' Saves, updates and deletes the sale held in mobjModel through the sale-and-return data layer,
' then drives the point-of-sale devices: a customer pole display (reached either over a serial
' port or through the myDisplay object) and a cash drawer. Save, Update and Delete each validate
' first. With an empty Condition they write the sale itself, and with "For Holding" they write to
' the held-sales list. On success they clear the line grid and reset the form. Only Save prints
' and opens the drawer, and it does so after the write succeeds, so a device failure leaves the
' stored sale in place.
Imports System.IO.Ports
Imports System.Xml.Xsl
Imports Microsoft.ReportingServices.RdlExpressions.ExpressionHostObjectModel
Imports System.Math
Imports Janus.Windows.GridEX
Imports Utility.AppUtility
Imports Utility.Configuration

Partial Public Class frmSaleAndReturn
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Dell USB POS Serial Port"
#End Region

    ''' <summary>
    ''' Returns True only when the data layer reports success. A Condition other than "" or "For
    ''' Holding" passes validation, does nothing and returns False. Validation receives "For
    ''' Holding" only for hold saves and an empty string otherwise.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Dim blnResult As Boolean = False
        Try
            If IsValidate(Utility.Utility.EnumDataMode.Add, CStr(IIf(Condition = "For Holding", "For Holding", ""))) Then
                If Condition = "" Then
                    Dim dlgResult As DialogResult = DialogResult.Yes
                    ' The prompt appears only when the configuration value reads "TRUE" in any
                    ' letter case; otherwise the save goes ahead as if Yes had been chosen.
                    If Utility.Utility.GetSystemConfigurationValue("ShowSaveConfirmMessage").ToString().ToUpper() = "TRUE" Then
                        dlgResult = ModUtlGlobalFunctions.ShowConfirmationMessage(ModUtlGlobalFunctions.GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                    End If
                    If dlgResult = DialogResult.Yes Then
                        Dim strMessage As String = ""
                        ' Add fills strMessage by reference. The message is shown whether the
                        ' write succeeded or failed, but only when it is not blank.
                        If New DAL.SaleAndReturnDAL().Add(mobjModel, Utility.Utility.EnumActions.Save, strMessage, "") Then
                            ' Set only after a successful write, so a failed save leaves the
                            ' stock-refresh flag as it was.
                            ModUtlVariables.RefreshStockOnF5 = True
                            ' Printing and the drawer have their own handler, so a printer or
                            ' drawer error is reported without skipping the grid clear and reset
                            ' below and without making Save return False.
                            Try
                                If chkPrintInvoice.Checked Then
                                    PrintInvoice(mobjModel.SaleID)
                                End If
                                ' If the configuration value cannot be converted by CBool, the
                                ' exception is caught by the inner handler and shown, and the save
                                ' still counts as done.
                                If CBool(Utility.Utility.GetSystemConfigurationValue("IsEnableCashDrawer")) Then
                                    OPOSOpenCashDrawer()
                                End If
                            Catch ex As Exception
                                ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
                            End Try
                            ' Setting mobjDTSales to Nothing and rebinding empties the line-item
                            ' grid for the next sale.
                            mobjDTSales = Nothing
                            GridEX1.DataSource = mobjDTSales
                            GridEX1.Refresh()
                            ' The held-sales list is reloaded after a normal save as well as after
                            ' a hold save.
                            GetAllRecords("For Holding")
                            If strMessage.Trim().Length > 0 Then
                                ModUtlGlobalFunctions.ShowInformationMessage(strMessage)
                            End If
                            ReSetControls("")
                            blnResult = True
                        Else
                            If strMessage.Trim().Length > 0 Then
                                ModUtlGlobalFunctions.ShowInformationMessage(strMessage)
                            End If
                        End If
                    End If
                ElseIf Condition = "For Holding" Then
                    Dim dlgResult As DialogResult = DialogResult.Yes
                    ' In hold mode no confirmation is asked; only the result of the hold write
                    ' decides the return value.
                    If dlgResult = DialogResult.Yes AndAlso New DAL.SaleAndReturnDAL().AddToHold(mobjModel, Utility.Utility.EnumActions.Save) Then
                        GetAllRecords("For Holding")
                        ReSetControls("")
                        blnResult = True
                    End If
                End If
            Else
                ' When validation fails, ApplySecurity is called in Add mode and Save returns
                ' False.
                ApplySecurity(Utility.Utility.EnumDataMode.Add, "")
            End If
        Catch ex As Exception
            ' A duplicate-name message is shown and swallowed, and False is returned. Any other
            ' exception is rethrown to the caller after focus returns to the product code box.
            If ex.Message = ModUtlGlobalFunctions.GetMessageString("gstrMsgDuplicateName") Then
                ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
                txtProductCode.Focus()
            Else
                txtProductCode.Focus()
                Throw ex
            End If
        End Try
        Return blnResult
    End Function

    ''' <summary>
    ''' Mirrors Save using EnumActions.Update, but validates with "BackEndUpdateValidation", never
    ''' asks for confirmation, never prints or opens the drawer, and in the empty-Condition path
    ''' does not reload the held list.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Dim blnResult As Boolean = False
        Try
            If IsValidate(Utility.Utility.EnumDataMode.Edit, "BackEndUpdateValidation") Then
                If Condition = "" Then
                    Dim dlgResult As DialogResult = DialogResult.Yes
                    If dlgResult = DialogResult.Yes Then
                        Dim strMessage As String = ""
                        If New DAL.SaleAndReturnDAL().Add(mobjModel, Utility.Utility.EnumActions.Update, strMessage, "") Then
                            ModUtlVariables.RefreshStockOnF5 = True
                            mobjDTSales = Nothing
                            GridEX1.DataSource = mobjDTSales
                            GridEX1.Refresh()
                            If strMessage.Trim().Length > 0 Then
                                ModUtlGlobalFunctions.ShowInformationMessage(strMessage)
                            End If
                            ReSetControls("")
                            blnResult = True
                        Else
                            If strMessage.Trim().Length > 0 Then
                                ModUtlGlobalFunctions.ShowInformationMessage(strMessage)
                            End If
                        End If
                    End If
                ElseIf Condition = "For Holding" Then
                    Dim dlgResult As DialogResult = DialogResult.Yes
                    If dlgResult = DialogResult.Yes AndAlso New DAL.SaleAndReturnDAL().AddToHold(mobjModel, Utility.Utility.EnumActions.Update) Then
                        GetAllRecords("For Holding")
                        ReSetControls("")
                        blnResult = True
                    End If
                End If
            Else
                ApplySecurity(Utility.Utility.EnumDataMode.Edit, "")
            End If
        Catch ex As Exception
            If ex.Message = ModUtlGlobalFunctions.GetMessageString("gstrMsgDuplicateName") Then
                ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
                txtProductCode.Focus()
            Else
                txtProductCode.Focus()
                Throw ex
            End If
        End Try
        Return blnResult
    End Function

    ''' <summary>
    ''' Mirrors Update using EnumActions.Delete, validating in Edit mode with
    ''' "BackEndDeleteValidation". The delete is sent through the same Add call, with the action
    ''' value telling the data layer what to do.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Dim blnResult As Boolean = False
        Try
            If IsValidate(Utility.Utility.EnumDataMode.Edit, "BackEndDeleteValidation") Then
                If Condition = "" Then
                    Dim dlgResult As DialogResult = DialogResult.Yes
                    ' Whether to confirm depends on the global flag rather than the configuration
                    ' value that Save reads. The prompt defaults to the second button instead of
                    ' the first.
                    If ModUtlVariables.gblnShowSaveConfirmationMessages Then
                        dlgResult = ModUtlGlobalFunctions.ShowConfirmationMessage(ModUtlGlobalFunctions.GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                    End If
                    If dlgResult = DialogResult.Yes Then
                        Dim strMessage As String = ""
                        If New DAL.SaleAndReturnDAL().Add(mobjModel, Utility.Utility.EnumActions.Delete, strMessage, "") Then
                            ModUtlVariables.RefreshStockOnF5 = True
                            mobjDTSales = Nothing
                            GridEX1.DataSource = mobjDTSales
                            GridEX1.Refresh()
                            If strMessage.Trim().Length > 0 Then
                                ModUtlGlobalFunctions.ShowInformationMessage(strMessage)
                            End If
                            ReSetControls("")
                            blnResult = True
                        Else
                            If strMessage.Trim().Length > 0 Then
                                ModUtlGlobalFunctions.ShowInformationMessage(strMessage)
                            End If
                        End If
                    End If
                ElseIf Condition = "For Holding" Then
                    Dim dlgResult As DialogResult = DialogResult.Yes
                    If dlgResult = DialogResult.Yes AndAlso New DAL.SaleAndReturnDAL().AddToHold(mobjModel, Utility.Utility.EnumActions.Delete) Then
                        GetAllRecords("For Holding")
                        ReSetControls("")
                        blnResult = True
                    End If
                End If
            Else
                ApplySecurity(Utility.Utility.EnumDataMode.Edit, "")
            End If
        Catch ex As Exception
            If ex.Message = ModUtlGlobalFunctions.GetMessageString("gstrMsgDuplicateName") Then
                ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
                txtProductCode.Focus()
            Else
                txtProductCode.Focus()
                Throw ex
            End If
        End Try
        Return blnResult
    End Function

    ''' <summary>
    ''' Opens SerialPort1 on every call and closes it in Finally, so the port is not held between
    ''' writes. A port named "COM0" makes the call return before anything is opened.
    ''' </summary>
    Public Sub PolDisplay(ByVal DisplayText As String, Optional ByVal lines As Integer = 1)
        Try
            If SerialPort1.PortName = "COM0" Then
                Exit Sub
            End If
            SerialPort1.Open()
            ' For two lines, the text is split at "~" and each part is right-aligned in 20
            ' characters. For example, "Total~12.50" becomes 15 spaces, "Total", 15 spaces,
            ' "12.50". PadLeft never truncates, so a part longer than 20 is sent whole. Text with
            ' no "~" raises an exception, and the handler shows its message in a box.
            If lines = 2 Then
                Dim strLines() As String = DisplayText.ToString().Split("~"c)
                SerialPort1.Write(strLines(0).ToString().PadLeft(20, CChar(Space(1))) & strLines(1).ToString().PadLeft(20, CChar(Space(1))))
            Else
                ' Single-line text is left-aligned and padded with spaces to 40 characters, the
                ' same total width the two-line form produces.
                SerialPort1.Write(DisplayText.ToString().PadRight(40, CChar(Space(1))))
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        Finally
            If SerialPort1.IsOpen Then
                SerialPort1.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same layout rules as PolDisplay but sends the text through myDisplay. Each write
    ''' is followed by a 50 ms pause, and any exception is ignored without a message.
    ''' </summary>
    Public Sub OPOSDisplay(ByVal strDisplayText As String, Optional ByVal lines As Integer = 1)
        Try
            If lines = 2 Then
                Dim strLines() As String = strDisplayText.ToString().Split("~"c)
                myDisplay.DisplayText(strLines(0).ToString().PadLeft(20, CChar(Space(1))) & strLines(1).ToString().PadLeft(20, CChar(Space(1))))
                System.Threading.Thread.Sleep(50)
            Else
                myDisplay.DisplayText(strDisplayText.ToString().PadRight(40, CChar(Space(1))))
                System.Threading.Thread.Sleep(50)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Uses the myDrawer object when blnOPOSEnabledCashDrawer is set; otherwise it writes a fixed
    ''' byte command to CashDrawerSerialPort. Exceptions from either path are ignored.
    ''' </summary>
    Public Sub OPOSOpenCashDrawer()
        Try
            If blnOPOSEnabledCashDrawer Then
                myDrawer.OpenDrawer()
            Else
                Dim bytOpenCommand() As Byte = {27, 112, 0, 25, 250}
                ' Unlike SerialPort1, this port is left open after the write, and it is opened
                ' only when it is not already open, because opening an open SerialPort throws.
                If Not CashDrawerSerialPort.IsOpen Then
                    CashDrawerSerialPort.Open()
                End If
                CashDrawerSerialPort.Write(bytOpenCommand, 0, bytOpenCommand.Length)
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
