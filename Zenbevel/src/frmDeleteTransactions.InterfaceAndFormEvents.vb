' Sets up and runs a form that picks a cutoff date and either all shops or chosen shops, and
' implements the IGeneral interface for it. On load, all shops are chosen, the shop combo is
' disabled, and the cutoff defaults to six months before the current date. ApplySecurity then
' disables the data-entry buttons and, through SetNavigationButtons with None, the four navigation
' buttons. Choosing specific shops enables the combo and fills it through FillShops. Each
' activation passes False to SetShopComboOnMDI.
Imports System.Data.SqlClient
Imports C1.Win.C1TrueDBGrid

Partial Public Class frmDeleteTransactions
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Interface Methods"
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            'Prepare Grid
            With grdAllRecords.RootTable
                ' The loop starts at index 1, so column 0 keeps its own format and alignment.
                ' Every other column has its format string cleared and its cell text and header
                ' aligned to the far (right) side.
                For intCounter As Integer = 1 To .Columns.Count - 1
                    .Columns(intCounter).FormatString = ""
                    .Columns(intCounter).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(intCounter).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                Next
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            ' None falls into the branch of SetNavigationButtons that disables First, Previous,
            ' Next and Last.
            SetNavigationButtons(Utility.Utility.EnumDataMode.None)
        Catch ex As Exception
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
            ' This parses as (Mode = BOF) = True, which is the same as Mode = BOF. BOF and None
            ' both disable all four buttons, EOF enables all four, and any other mode leaves them
            ' as they were.
            If Mode = Utility.Utility.EnumDataMode.BOF = True Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = Utility.Utility.EnumDataMode.EOF Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = Utility.Utility.EnumDataMode.None Then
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

#Region "Form Specific Methods"
    Private Sub frmDeleteTransactions_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Errors here go to ShowErrorMessage instead of propagating, so a failure does not
            ' interrupt activation.
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub frmDeleteTransactions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+X closes the form only while btnExit is enabled. And is the non-short-circuit
            ' operator, so both conditions are always evaluated.
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmDeleteTransactions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The local Today holds the current date with the time dropped, so the default cutoff
            ' is six months earlier at midnight.
            Dim Today As Date = Now.Date
            Me.optAllShops.Checked = True
            Me.optSelectedShops.Checked = False
            Me.cboShops.Enabled = False
            Me.dtpDeleteUpTo.Value = Today.AddMonths(-6)
            lblprgtext.Text = String.Empty
            lblShopRef.Visible = False
            btnShrink.Enabled = False
            ' ApplySecurity runs after the controls are initialised, leaving every data-entry and
            ' navigation button disabled when the form opens.
            ApplySecurity(Utility.Utility.EnumDataMode.None)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub optSelectedShops_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSelectedShops.CheckedChanged
        Try
            ' FillShops runs each time this option becomes checked, so switching back to selected
            ' shops refills the combo. Choosing all shops unchecks this option, which only
            ' disables the combo.
            If optSelectedShops.Checked Then
                cboShops.Enabled = True
                FillShops()
            Else
                cboShops.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region

End Class
