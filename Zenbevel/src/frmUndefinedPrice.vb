' Shows a read-only grid of records returned by UndefinedPriceDAL and keeps every editing action
' disabled. On load, the form reads which controls the user may use, fills the grid and rebuilds
' its columns from the data. It then hides or shows columns according to a system setting and puts
' the buttons into summary-view state. The load order matters: the column list must exist before
' columns are hidden, and the security list must exist before ApplySecurity reads it. Any
' operation button closes the form.
Imports System.Windows.Forms
Imports System.Collections.Specialized
Imports DAL
Imports Utility.Utility
Public Class frmUndefinedPrice
    Implements Utility.Utility.IGeneral


#Region "Variable Declarations"

    ''' <summary>
    ''' Filled in Load by GetFormSecurityControls(Me.Name). A key that is absent means the matching
    ''' control is disabled. It stays Nothing until Load runs, so ApplySecurity cannot be called
    ''' before then.
    ''' </summary>
    Dim mobjControlList As NameValueCollection

#End Region

    ''' <summary>
    ''' The ordinals are used as column indexes into grdAllRecords.RootTable.Columns, so Size is
    ''' column 3 and Combination is column 4. They must follow the column order of the DataTable,
    ''' because RetrieveStructure builds the columns from it.
    ''' </summary>
    Public Enum EnumGridUndefinedPrice
        LineItem
        ProductName
        ProductNumber
        Size
        Combination
    End Enum

#Region "Interface Implementations"

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements Utility.Utility.IGeneral.ApplyGridSettings

    End Sub

    ''' <summary>
    ''' Mode is not read, so the buttons always end up in the same state: all five editing buttons
    ''' off, navigation off and the grid on. Errors go back to the caller; during Load, the caller
    ''' shows them as a message.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.Utility.IGeneral.ApplySecurity

        Try

            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False

            SetNavigationButtons(Utility.Utility.EnumDataMode.SummaryView)

            grdAllRecords.Enabled = True

            'Check for export button
            If mobjControlList.Item("btnExport") Is Nothing Then
                ' Export is switched off only when "btnExport" is missing from the security list.
                ' Nothing here switches it back on, so otherwise it keeps its current state.
                UiCtrlGridBar1.btnExport.Enabled = False
            End If

            'chk for print 
            If mobjControlList.Item("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.Utility.IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.Utility.IGeneral.FillCombos

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.Utility.IGeneral.FillModel

    End Sub

    ''' <summary>
    ''' RetrieveStructure rebuilds the grid columns from the new DataTable.
    ''' SetConfigurationBaseSetting depends on this, because it indexes those columns. Errors are
    ''' shown to the user rather than rethrown, so Load goes on to the next steps even if the data
    ''' fails to load.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.Utility.IGeneral.GetAllRecords
        Dim dtbAllRecords As New DataTable
        Try
            dtbAllRecords = New UndefinedPriceDAL().GetUndefinedPrice()
            grdAllRecords.DataSource = dtbAllRecords
            grdAllRecords.RetrieveStructure()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements Utility.Utility.IGeneral.IsValidate

    End Function

    ''' <summary>
    ''' In a right-to-left layout the navigation images are swapped in pairs. For example, btnFirst
    ''' shows the "Last" image and btnNext shows "Previous", so the arrows point the way the user
    ''' reads.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements Utility.Utility.IGeneral.ReSetControls
        Try
            If (gEnumIsRightToLeft = System.Windows.Forms.RightToLeft.No) Then

                btnFirst.ImageList = gobjMyImageListForOperationBar
                btnFirst.ImageKey = "First"

                btnNext.ImageList = gobjMyImageListForOperationBar
                btnNext.ImageKey = "Next"

                btnPrevious.ImageList = gobjMyImageListForOperationBar
                btnPrevious.ImageKey = "Previous"

                btnLast.ImageList = gobjMyImageListForOperationBar
                btnLast.ImageKey = "Last"

            Else

                btnFirst.ImageList = gobjMyImageListForOperationBar
                btnFirst.ImageKey = "Last"

                btnNext.ImageList = gobjMyImageListForOperationBar
                btnNext.ImageKey = "Previous"

                btnPrevious.ImageList = gobjMyImageListForOperationBar
                btnPrevious.ImageKey = "Next"

                btnLast.ImageList = gobjMyImageListForOperationBar
                btnLast.ImageKey = "First"

            End If

            btnNew.ImageList = gobjMyImageListForOperationBar
            btnNew.ImageKey = "New"

            btnSave.ImageList = gobjMyImageListForOperationBar
            btnSave.ImageKey = "Save"

            btnUpdate.ImageList = gobjMyImageListForOperationBar
            btnUpdate.ImageKey = "Update"

            btnCancel.ImageList = gobjMyImageListForOperationBar
            btnCancel.ImageKey = "Cancel"

            btnDelete.ImageList = gobjMyImageListForOperationBar
            btnDelete.ImageKey = "Delete"

            btnExit.ImageList = gobjMyImageListForOperationBar
            btnExit.ImageKey = "Exit"


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.Utility.IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements Utility.Utility.IGeneral.SetButtonImages

    End Sub

    ''' <summary>
    ''' The configuration value is converted to Boolean when it is assigned. If the conversion
    ''' fails, the error is caught and shown, and the columns keep their current visibility. When
    ''' the setting is true, the Size and Combination columns are hidden; when it is false, they are
    ''' shown.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements Utility.Utility.IGeneral.SetConfigurationBaseSetting
        Try
            Dim ProductCodeOnly As Boolean

            ProductCodeOnly = GetSystemConfigurationValue("product_code_only")
            If ProductCodeOnly Then
                grdAllRecords.RootTable.Columns(EnumGridUndefinedPrice.Size).Visible = False
                grdAllRecords.RootTable.Columns(EnumGridUndefinedPrice.Combination).Visible = False
            Else
                grdAllRecords.RootTable.Columns(EnumGridUndefinedPrice.Size).Visible = True
                grdAllRecords.RootTable.Columns(EnumGridUndefinedPrice.Combination).Visible = True
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Add and SummaryView both turn all four navigation buttons off, and Edit turns them on. Any
    ''' other mode leaves the buttons as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.Utility.IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.Add Then

                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            ElseIf Mode = EnumDataMode.Edit Then

                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True

            ElseIf Mode = EnumDataMode.SummaryView Then

                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.Utility.IGeneral.Update

    End Function

#End Region


    Private Sub frmUndefinedPrice_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' This runs each time the form becomes active, not only the first time.
            SetShopComboOnMDI(False) ''False passed so that no filter is applied on grid
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The form sees these keys before its child controls because Load sets KeyPreview. In each
    ''' test, "=" binds tighter than "And", so a Boolean And is done on the two results. Each
    ''' shortcut acts only when its button is enabled, so the state set by ApplySecurity also
    ''' governs the keyboard.
    ''' </summary>
    Private Sub frmUndefinedPrice_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled Then Save()
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled Then Update()
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled Then Delete()
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled Then ReSetControls()
            ElseIf e.Control And e.KeyCode = Keys.E Then
                ''for print
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then Me.Close()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub frmUndefinedPrice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The steps run in order: security list, then data and columns, then column
            ' visibility, then button state. Each step relies on the one before it.
            Me.KeyPreview = True
            mobjControlList = GetFormSecurityControls(Me.Name)
            GetAllRecords()
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.SummaryView)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all six operation buttons, so clicking any of them closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnCancel.Click, btnDelete.Click, btnUpdate.Click, btnSave.Click, btnNew.Click
        Me.Close()
    End Sub

End Class
