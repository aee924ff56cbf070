' Displays today's invoices for the signed-in user's shop in a grid, with toolbar buttons and Ctrl
' shortcuts for new, save, update, delete, cancel, exit and row navigation. Load turns on key
' preview, fetches the form's security controls, loads the grid through GetAllRecords, then calls
' ReSetControls. Button clicks and key presses both route to the same IGeneral methods, and most
' of those methods have empty bodies here. The IGeneral methods rethrow their exceptions, so the
' event handlers are where errors reach the user as a message.
#Region "Imports"
Imports Utility
Imports Model
Imports DAL
#End Region
Public Class frmSalesStatus
    Implements IGeneral
#Region "Variable Declaration"
    ''' <summary>
    ''' Holds the result of GetFormSecurityControls for this form's name; it is filled once in Load.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Cleared in the Finally of every toolbar button click, including New, Cancel and Exit.
    ''' </summary>
    Private mobjModel As Model.City
    Private intPkId As Int32

    Private Enum EnumGridCity
        CityID = 0
        CityName = 1
        CityCode = 2
        CityPreference = 3
        SortOrder = 4
        Comments = 5
        ISReadOnly = 6
    End Enum
#End Region

#Region "Form Events"
#End Region
#Region "Form Control Event"
    Private Sub frmSalesStatus_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub
    ''' <summary>
    ''' The order matters: KeyPreview must be on before any keystroke arrives, and the grid is
    ''' filled before ReSetControls runs.
    ''' </summary>
    Private Sub frmSalesStatus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Lets the form's KeyDown see Ctrl shortcuts even while a child control has focus.
            Me.KeyPreview = True
            mobjControlList = GetFormSecurityControls(Me.Name)
            SetButtonImages()
            GetAllRecords()
            ReSetControls()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub frmSalesStatus_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The grid's SelectionChanged handler is attached here with AddHandler, not with a Handles
        ' clause, and this runs on every activation of the form.
        AddHandler Me.grdAllRecords.SelectionChanged, AddressOf Me.grdAllRecords_SelectionChanged
    End Sub
#End Region

#Region "Save Update Delete"
    ''' <summary>
    ''' A single handler serves six buttons and picks the action by comparing the sender's Name with
    ''' each button's Name.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnSave.Click, btnUpdate.Click, btnDelete.Click, btnExit.Click, btnCancel.Click
        Try
            Dim btn As System.Windows.Forms.Button
            btn = CType(sender, System.Windows.Forms.Button)
            If btn.Name = btnNew.Name Then
                ReSetControls()
            ElseIf btn.Name = btnSave.Name Then
                Save()
            ElseIf btn.Name = btnUpdate.Name Then
                Update()
            ElseIf btn.Name = btnDelete.Name Then
                Delete()
            ElseIf btn.Name = btnCancel.Name Then
                ' Cancel calls the selection handler directly with Nothing for both arguments, so
                ' that handler must not rely on sender or e.
                grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf btn.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            mobjModel = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Moves the grid's current row; for example, with 5 rows Last sets Row to 4, and Previous from
    ''' row 0 leaves the row unchanged.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click, btnPrevious.Click, btnFirst.Click, btnLast.Click
        Try
            Dim btn As Button
            btn = CType(sender, Button)
            If btn.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf btn.Name = btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            ElseIf btn.Name = btnNext.Name Then
                ' Next only advances when Row is zero or more.
                If grdAllRecords.Row >= 0 Then
                    grdAllRecords.Row = grdAllRecords.Row + 1
                End If
            ElseIf btn.Name = btnLast.Name Then
                grdAllRecords.Row = (grdAllRecords.RowCount - 1)
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Optional Methods"
#End Region

#Region "Grid Events"
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
#End Region

#Region "Form Control Key Down"
    ''' <summary>
    ''' Each shortcut runs only when its toolbar button is enabled, so keyboard and mouse follow the
    ''' same enablement rules.
    ''' </summary>
    Private Sub frmSalesStatus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Equals binds tighter than And, so this evaluates as e.Control And (e.KeyCode =
            ' Keys.S); Ctrl+S gives True And True.
            If (e.Control And e.KeyCode = Keys.S) Then
                If btnSave.Enabled = True Then
                    Save()
                End If
            ElseIf (e.Control And e.KeyCode = Keys.U) Then
                If btnUpdate.Enabled = True Then
                    Update()
                End If
            ElseIf (e.Control And e.KeyCode = Keys.D) Then
                If btnDelete.Enabled = True Then
                    Delete()
                End If
            ElseIf (e.Control And e.KeyCode = Keys.N) Then
                If btnNew.Enabled = True Then
                    ReSetControls()
                End If
            ElseIf (e.Control And e.KeyCode = Keys.E) Then
                If btnCancel.Enabled = True Then
                    grdAllRecords_SelectionChanged(Nothing, Nothing)
                End If
            ElseIf (e.Control And e.KeyCode = Keys.X) Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region
#Region "IGeneral Functions"
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
    End Sub
    ''' <summary>
    ''' The Condition argument is not used; the search always uses the current shop, today as both
    ''' the start and end date, and empty strings for the other filters.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            Dim dtData As DataTable
            dtData = SaleAndReturnDAL.SearchInvoices(gObjUserInfo.ShopInfo.ShopID, "", "", Date.Today, Date.Today, "")
            grdAllRecords.DataSource = dtData
            ' Runs after the new DataSource is set and before ApplyGridSettings, so the settings
            ' work on the structure just retrieved.
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub
    ''' <summary>
    ''' NavigateMode disables the four navigation buttons and FindMode enables them; any other mode
    ''' leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = EnumDataMode.NavigateMode Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = EnumDataMode.FindMode Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            End If
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' Always returns True, whatever Mode or Condition is passed.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            Return True
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' With an empty body, VB returns the default False; the callers on this form discard the
    ''' result.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
    End Function
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
    End Function
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function
#End Region

End Class
