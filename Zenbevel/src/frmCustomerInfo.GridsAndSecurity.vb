' Sets up the customer form's record grid and decides which action buttons and contact details the
' user gets in each data mode. ApplyGridSettings hides, sizes and clears the format of
' grdAllRecords columns by position, then applies captions and reads a row-count entry from the
' shared data dictionary. ApplySecurity first sets buttons for the Find, New, Edit or Delete mode,
' then applies an override for Admin and PriceLevel groups, and last disables export and print
' where mobjControlList lacks those entries. EnableDisableDates ties the search date pickers to
' chkDates, and Delete raises a not-allowed message instead of deleting.
#Region "Imports directives"
Imports System.Data.SqlClient
Imports System.Object
Imports Model.ModRetailPOS
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo
Imports System.Net.Mail
Imports Zenbevel.ModSMSFunctions


Imports Janus.Windows.GridEX.EditControls

Imports Encryption
Imports Utility.Utility
Imports Utility.ModUtlCollectionSystemUtility
Imports Utility.ModUtlGlobalFunctions
Imports Utility.ModUtlVariables

Imports System.IO.Ports
Imports Utility.ModUtlEnterpriseConstants

Imports SMSUtility
Imports Zenbevel.ModSMSClasses

Imports Utility.ModUtlUtilityFunctions


#End Region

Partial Public Class frmCustomerInfo
    Inherits System.Windows.Forms.Form
    Implements IGeneral


#Region "Methods in Interface IGeneral"

    ''' <summary>
    ''' Has an empty body, so calling it through IGeneral changes nothing on the form.
    ''' </summary>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    ''' <details>
    '''     This procedure is used to Apply Settings to the Database
    ''' </details>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

        Try

            ' Every column below is addressed by position, so reordering the grid's bound columns
            ' changes which fields are hidden, sized or formatted.
            With grdAllRecords
                ' Turns on the grid's total row.
                .TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
                ' An empty FormatString makes these columns show their values with no format
                ' pattern applied.
                .RootTable.Columns(0).FormatString = ""
                .RootTable.Columns(6).FormatString = ""
                .RootTable.Columns(2).FormatString = ""
                .RootTable.Columns(7).FormatString = ""
                .RootTable.Columns(8).FormatString = ""
                .RootTable.Columns(9).FormatString = ""
                .RootTable.Columns(17).FormatString = ""
                .RootTable.Columns(18).FormatString = ""
                .RootTable.Columns(26).FormatString = ""
                .RootTable.Columns(18).FormatString = ""
                .RootTable.Columns(35).FormatString = ""
                .RootTable.Columns(36).FormatString = ""
                .RootTable.Columns(38).FormatString = ""
                .RootTable.Columns(39).FormatString = ""

                ' Only the columns set to False here are hidden; columns not named keep whatever
                ' visibility the grid already had.
                .RootTable.Columns(0).Visible = False
                .RootTable.Columns(6).Visible = False
                .RootTable.Columns(2).Visible = True
                .RootTable.Columns(2).TextAlignment = Janus.Windows.GridEX.TextAlignment.Center
                .RootTable.Columns(1).Visible = False
                .RootTable.Columns(7).Visible = False
                .RootTable.Columns(8).Visible = False
                .RootTable.Columns(9).Visible = False
                .RootTable.Columns(17).Visible = False
                .RootTable.Columns(18).Visible = False
                .RootTable.Columns(26).Visible = False
                .RootTable.Columns(18).Visible = False
                .RootTable.Columns(35).Visible = False
                .RootTable.Columns(36).Visible = False
                .RootTable.Columns(38).Visible = False
                .RootTable.Columns(39).Visible = False
                .RootTable.Columns(12).Visible = False
                .RootTable.Columns(14).Visible = False
                .RootTable.Columns(15).Visible = False
                .RootTable.Columns(15).Visible = False
                .RootTable.Columns(16).Visible = False
                .RootTable.Columns(19).Visible = False
                .RootTable.Columns(20).Visible = False
                .RootTable.Columns(24).Visible = False
                .RootTable.Columns(25).Visible = False
                .RootTable.Columns(27).Visible = False
                .RootTable.Columns(28).Visible = False
                .RootTable.Columns(29).Visible = False
                .RootTable.Columns(30).Visible = False
                .RootTable.Columns(31).Visible = False
                .RootTable.Columns(32).Visible = False
                .RootTable.Columns(34).Visible = False
                .RootTable.Columns(35).Visible = False
                .RootTable.Columns(38).Visible = False
                .RootTable.Columns(39).Visible = False
                .RootTable.Columns(33).Visible = False
                .RootTable.Columns(13).Visible = False

                ' These widths apply only to columns left visible, and column 5 is handled
                ' separately below.
                .RootTable.Columns(2).Width = 110
                .RootTable.Columns(3).Width = 70
                .RootTable.Columns(37).Width = 140
                .RootTable.Columns(4).Width = 200

                ' The comparison is an exact, case-sensitive string match, so a setting of "true"
                ' or "TRUE" goes to the Else branch and column 5 stays at width 180.
                If GetSystemConfigurationValue("IsEnableMemberInfoNew") = "True" Then
                    .RootTable.Columns(5).Visible = False
                Else
                    .RootTable.Columns(5).Width = 180
                End If

                .RootTable.Columns(10).Width = 110
                .RootTable.Columns(33).Width = 110
                .RootTable.Columns(21).Width = 80
                .RootTable.Columns(22).Width = 80
                .RootTable.Columns(23).Width = 80

                ''Grid contain data dictionary value control name and form name
                Dim mObjDatV As DataView = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.gHashDataDictionary.ToString()), "[Form Name] = '" & EnumProjectForms.frmCustomerInfo.ToString() & "' AND [Control Name] like 'grdAllRecords%'", "")


                ' Captions are looked up by form name and grid name.
                ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")


                ' Looks up the single dictionary row whose control type is DataDictionary and
                ' whose control name is GridRowCount.
                mObjDatV = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.gHashDataDictionary.ToString()), "[Control Type]= 'DataDictionary'  AND [Control Name] = 'GridRowCount'", "")

                Dim GridRowCount As String = String.Empty
                ' When the filter returns Nothing or no rows, GridRowCount stays an empty string.
                If Not mObjDatV Is Nothing AndAlso mObjDatV.Count <> 0 Then
                    ' Reads the first matching row in the column whose name is the current system
                    ' language held in gstrSystemLanguage.
                    GridRowCount = mObjDatV.Item(0).Item(mObjDatV.Table.Columns(gstrSystemLanguage).ColumnName())
                End If


            End With

        Catch ex As Exception
            ' Errors are not handled here but passed on to the caller.
            Throw ex
        End Try
    End Sub

    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' Modes are matched by their enum names, and only Find, New, Edit and Delete change
            ' buttons; any other mode skips to the override and export/print checks below.
            If Mode.ToString = EnumDataMode.Find.ToString Then

                Me.btnNew.Enabled = False
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False
                ' In Find mode the navigation buttons take the Edit-mode state, not a Find state.
                Me.SetNavigationButtons(EnumDataMode.Edit, "")
                Me.grdAllRecords.Enabled = True

                'For Group Type Price Level Contact Info or System Configuration.
                If gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Admin Or gObjUserInfo.GroupInfo.GroupType = EnumGroupType.PriceLevel Then
                    Me.grpCustomerContact.Visible = True
                ElseIf Convert.ToBoolean(IIf(GetSystemConfigurationValue("VisibleCustomerPersonalInfo").ToString() = "", False, GetSystemConfigurationValue("VisibleCustomerPersonalInfo").ToString()).ToString()) Then
                    Me.grpCustomerContact.Visible = True
                Else
                    Me.grpCustomerContact.Visible = False
                End If

            ElseIf Mode.ToString = EnumDataMode.New.ToString Then

                Me.btnNew.Enabled = False
                ' Save is enabled only when mobjControlList.Item("btnSave") yields an entry, so a
                ' missing entry keeps New mode from saving.
                If mobjControlList.Item("btnSave") Is Nothing Then
                    Me.btnSave.Enabled = False
                Else
                    Me.btnSave.Enabled = True
                End If

                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = True
                Me.SetNavigationButtons(Mode, "")

                'For Group Type Price Level Contact Info or System Configuration.
                If gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Admin Or gObjUserInfo.GroupInfo.GroupType = EnumGroupType.PriceLevel Then
                    Me.grpCustomerContact.Visible = True
                ElseIf Convert.ToBoolean(IIf(GetSystemConfigurationValue("VisibleCustomerPersonalInfo").ToString() = "", False, GetSystemConfigurationValue("VisibleCustomerPersonalInfo").ToString()).ToString()) Then
                    Me.grpCustomerContact.Visible = True
                Else
                    Me.grpCustomerContact.Visible = False
                End If

            ElseIf Mode.ToString = EnumDataMode.Edit.ToString Then

                Me.btnNew.Enabled = True
                Me.btnSave.Enabled = False
                ' Update follows the same rule: no btnUpdate entry in mobjControlList means no
                ' update in Edit mode.
                If mobjControlList.Item("btnUpdate") Is Nothing Then
                    Me.btnUpdate.Enabled = False
                Else
                    Me.btnUpdate.Enabled = True
                End If

                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False
                Me.SetNavigationButtons(Mode, "")
                Me.grdAllRecords.Enabled = True
                Me.grdAllRecords.Focus()

                'For Group Type Price Level Contact Info or System Configuration.
                If gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Admin Or gObjUserInfo.GroupInfo.GroupType = EnumGroupType.PriceLevel Then
                    Me.grpCustomerContact.Visible = True
                ElseIf Convert.ToBoolean(IIf(GetSystemConfigurationValue("VisibleCustomerPersonalInfo").ToString() = "", False, GetSystemConfigurationValue("VisibleCustomerPersonalInfo").ToString()).ToString()) Then
                    Me.grpCustomerContact.Visible = True
                Else
                    Me.grpCustomerContact.Visible = False
                End If

            ElseIf Mode.ToString = EnumDataMode.Delete.ToString Then

                ' Delete mode leaves only New and navigation usable; btnDelete is disabled in
                ' every branch of this method.
                Me.btnNew.Enabled = True
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False
                Me.SetNavigationButtons(Mode, "")
                Me.grdAllRecords.Enabled = True
                Me.grdAllRecords.Focus()

                'For Group Type Price Level Contact Info or System Configuration.
                If gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Admin Or gObjUserInfo.GroupInfo.GroupType = EnumGroupType.PriceLevel Then
                    Me.grpCustomerContact.Visible = True
                ElseIf Convert.ToBoolean(IIf(GetSystemConfigurationValue("VisibleCustomerPersonalInfo").ToString() = "", False, GetSystemConfigurationValue("VisibleCustomerPersonalInfo").ToString()).ToString()) Then
                    Me.grpCustomerContact.Visible = True
                Else
                    Me.grpCustomerContact.Visible = False
                End If

            End If
            'It is decided that pricelevelMode can update the Data of customer
            If mobjControlList.Item("btnUpdate") IsNot Nothing Then
                ' This check runs after the mode branches, so for Admin and PriceLevel users with
                ' a btnUpdate entry it overrides whatever the mode set.
                If gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Admin Or gObjUserInfo.GroupInfo.GroupType = EnumGroupType.PriceLevel Then

                    ' The Version setting is decrypted with key "f" and converted by CDbl, which
                    ' throws on non-numeric text; for any value other than 1, e.g. an Admin in
                    ' Edit mode with a decrypted value of 2, btnNew goes from enabled to disabled
                    ' while Update and all four navigation buttons are enabled.
                    If CDbl(SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")) <> 1 Then
                        Me.btnUpdate.Enabled = True
                        Me.btnNew.Enabled = False
                        Me.btnCancel.Enabled = False
                        Me.btnSave.Enabled = False
                        Me.btnDelete.Enabled = False
                        Me.btnNext.Enabled = True
                        Me.btnPrevious.Enabled = True
                        Me.btnFirst.Enabled = True
                        Me.btnLast.Enabled = True
                    End If

                End If
            End If


            ' Export and print are only ever disabled here, never re-enabled, so a button disabled
            ' by a missing entry stays disabled for later calls.
            If mobjControlList.Item("btnExport") Is Nothing Then
                Me.UiCtrlGridBar3.btnExport.Enabled = False
            End If

            If mobjControlList.Item("btnPrint") Is Nothing Then
                Me.UiCtrlGridBar3.btnPrint.Enabled = False
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "Enable or disabled Limit date controls"
    'Purpose: Enable or disabled Limit date controls.
    Private Sub EnableDisableDates()
        Try
            ' Both date pickers follow the checkbox together, so a date range is either fully
            ' editable or fully locked.
            If chkDates.Checked Then
                dtpSearchStartDate.Enabled = True
                dtpSearchEndDate.Enabled = True
            Else
                dtpSearchStartDate.Enabled = False
                dtpSearchEndDate.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#End Region

    Public Overloads Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

        Try
            ' The method throws every time with the gMsgDelNtAllowed message; the Catch shows a
            ' message only when that text equals the duplicate-name or duplicate-code message, and
            ' otherwise rethrows it, so callers receive the not-allowed exception and no Boolean
            ' result.
            Throw New Exception(GetMessageString("gMsgDelNtAllowed"))

        Catch ex As Exception
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
            Else
                Throw ex
            End If
        End Try

    End Function

End Class
