' This form edits the automatic backup schedule: up to three daily backup times and a replication
' interval in minutes, each kept as a system configuration key. On load it fetches the security
' control list, applies button security, fills the controls from configuration and then applies
' the version restriction. Update validates, asks for confirmation, writes all four keys through
' the data access layer and reloads the configuration list. The buttons and the Ctrl shortcuts go
' through the same interface methods, and both New and Cancel reload the stored values, discarding
' any edits.
Imports Utility.Utility

Public Class frmAutoBackup
    Implements IGeneral

#Region "Variable Declaration"

    ''' <summary>
    ''' Holds the form's security controls, keyed by control name. Load fills it before the first
    ''' ApplySecurity call, because ApplySecurity indexes into it.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection
    Private intPkId As Integer
    Private EnableIndex As Boolean = True

#End Region

#Region "Interface Function"

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub


    ''' <summary>
    ''' Disables every edit button, then re-enables only Update and Cancel. The Mode argument is not
    ''' used: navigation is always set as Save, so all four navigation buttons end up disabled. New,
    ''' Save and Delete stay disabled, so their Ctrl shortcuts do nothing.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.Save)
            ' The NameValueCollection indexer returns Nothing for a missing key, so Update is
            ' enabled only when the security list names btnUpdate.
            If mobjControlList("btnUpdate") Is Nothing Then
                btnUpdate.Enabled = False
            Else
                btnUpdate.Enabled = True
            End If
            btnCancel.Enabled = True

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Overloads Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub
    ''' <summary>
    ''' Validation always succeeds, so Update goes straight to the user confirmation.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            ''return true if validation is successful
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Loads each stored backup time into its picker and the interval into the numeric box, then
    ''' reapplies security. An empty stored time unchecks the picker and leaves its value unchanged.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try

            'Set the controls 
            If Utility.Utility.GetSystemConfigurationValue("BackupTime1").ToString.Length > 0 Then
                ' The stored time text is appended to today's date, and the combined string is
                ' converted implicitly to a Date. For example, "10:30 PM" becomes today at 10:30
                ' PM and the picker is checked.
                dtpTime1.Value = Date.Now.Date & " " & Utility.Utility.GetSystemConfigurationValue("BackupTime1").ToString
                dtpTime1.Checked = True
            Else
                dtpTime1.Checked = False
            End If
            If Utility.Utility.GetSystemConfigurationValue("BackupTime2").ToString.Length > 0 Then
                dtpTime2.Value = Date.Now.Date & " " & Utility.Utility.GetSystemConfigurationValue("BackupTime2").ToString
                dtpTime2.Checked = True
            Else
                dtpTime2.Checked = False
            End If
            If Utility.Utility.GetSystemConfigurationValue("BackupTime3").ToString.Length > 0 Then
                dtpTime3.Value = Date.Now.Date & " " & Utility.Utility.GetSystemConfigurationValue("BackupTime3").ToString()
                dtpTime3.Checked = True
            Else
                dtpTime3.Checked = False
            End If
            ' Val reads the leading number from the text, so "15" gives 15 and empty or
            ' non-numeric text gives 0.
            txtMins.Value = Val(Utility.Utility.GetSystemConfigurationValue("ReplicationInterval").ToString)
            ApplySecurity(EnumDataMode.Bof)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub
    ''' <summary>
    ''' Decrypts the stored Version value. For Lite or Basic it locks the replication interval at 0,
    ''' which overrides the value that ReSetControls loaded.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try
            Dim strVersion As String
            strVersion = Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("Version"), "f")
            If strVersion = EnumVersions.Lite Or strVersion = EnumVersions.Basic Then
                txtMins.Enabled = False
                txtMins.Value = 0
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Bof and Save disable all four navigation buttons and EOF enables them. Any other mode leaves
    ''' them as they were.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.Bof Then
                ' Current record is the First Record
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.EOF Then
                'Current record is the Last Record
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.Save Then
                '' For New Record
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub
    ''' <summary>
    ''' The configuration keys are written only after the validation passes and the user answers
    ''' Yes. Otherwise nothing is stored.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try

            'Validate before updation
            If IsValidate(EnumDataMode.EOF, "") Then
                'Confirm from user
                Dim result As New DialogResult
                result = DialogResult.Yes
                result = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                'If user confirmed the actions
                If result = DialogResult.Yes Then
                    '' Put the object having values in to the database
                    Dim objDAL As New DAL.SystemConfigurationDAL
                    ' A checked picker is saved as its short time string, and an unchecked one as
                    ' an empty string. ReSetControls reads the empty string back as unchecked, so
                    ' enabled and disabled slots survive the round trip.
                    objDAL.UpdateRCMSKey("BackupTime1", IIf(dtpTime1.Checked = True, dtpTime1.Value.ToShortTimeString, ""))
                    objDAL.UpdateRCMSKey("BackupTime2", IIf(dtpTime2.Checked = True, dtpTime2.Value.ToShortTimeString, ""))
                    objDAL.UpdateRCMSKey("BackupTime3", IIf(dtpTime3.Checked = True, dtpTime3.Value.ToShortTimeString, ""))
                    ' Stores the numeric value shown, which is 0 when SetConfigurationBaseSetting
                    ' has locked the interval.
                    objDAL.UpdateRCMSKey("ReplicationInterval", txtMins.Value)
                    ' Called only after all four keys are written, so whatever it loads includes
                    ' the new values.
                    AddSystemConfigurationListToHashTable()
                    If gblnShowAfterUpdateMessages = True Then
                        ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                    End If

                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "Events Handled By This Form"

    Private Sub frmDefArea_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub frmDefArea_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize

    End Sub

    ''' <summary>
    ''' The order matters: the control list must exist before ApplySecurity runs. ReSetControls then
    ''' reapplies security as Bof. The version restriction runs last so that it overrides the
    ''' interval loaded from configuration. Errors are shown to the user instead of being rethrown.
    ''' </summary>
    Private Sub frmDefArea_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try
            'check for the security
            'Form Level Security
            mobjControlList = GetFormSecurityControls(Me.Name)
            ''Apply the security  for controls and save the reference in form level variable
            ApplySecurity(EnumDataMode.EOF)

            ReSetControls()
            SetConfigurationBaseSetting()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmDefArea_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each Ctrl shortcut mirrors a button and acts only while that button is enabled. The
            ' exception is Ctrl+E, which calls GetAllRecords without any check.
            If e.Control = True And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    Save()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then
                    Update()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then
                    Delete()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.N Then
                If btnNew.Enabled Then
                    ReSetControls()
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.E Then
                GetAllRecords()
            ElseIf e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A single handler serves all six buttons and picks the action by comparing the sender's name.
    ''' New and Cancel both reload the saved configuration.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNew.Click, btnUpdate.Click, btnSave.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Try
            Dim objButton As Button
            objButton = CType(sender, Button)
            If objButton.Name = btnNew.Name Then
                ReSetControls()
            ElseIf objButton.Name = btnSave.Name Then
                Save()
            ElseIf objButton.Name = btnUpdate.Name Then
                Update()
            ElseIf objButton.Name = btnDelete.Name Then
                Delete()
            ElseIf objButton.Name = btnCancel.Name Then
                ReSetControls()
            ElseIf objButton.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
        End Try
    End Sub
#End Region


End Class
