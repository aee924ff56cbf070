''' <summary>
''' A read-only window that lists STRs from a table the caller hands over through STRsCollection,
''' showing four columns: STR number, dispatch status, receive status and STR status. The table has
''' to be set before the form loads, because the Load handler binds the grid to whatever the field
''' holds at that moment. Loading sets the button images and then calls GetAllRecords, which binds
''' the table, rebuilds the grid columns and captions them through ApplyGridSettings. Only after
''' that does Load attach the selection handler, which keeps the totals row from being selected.
''' Ctrl+S, U, D, N and E are caught and do nothing, while Ctrl+X closes the window just as the Exit
''' button does.
''' </summary>
Public Class frmPendingSTRs
    Implements IGeneral
    ''' <summary>
    ''' The member order follows the column positions 0 to 3 that ApplyGridSettings captions.
    ''' </summary>
    Enum EnumGridPendingSTRs
        STRNo
        DispatchStatus
        ReceiveStatus
        STRStatus
    End Enum

    ''' <summary>
    ''' Holds the caller's table exactly as passed in; GetAllRecords binds it to the grid when the
    ''' form loads.
    ''' </summary>
    Private mdtblSTRsCollection As DataTable


    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try


            With grdAllRecords.RootTable
                ' Clears the format on the first column so the STR number shows as its raw value.
                .Columns(0).FormatString = ""
                ' These fixed indices assume the bound table has at least four columns in this
                ' order; with fewer, the exception is caught below and its message is shown.
                .Columns(0).Caption = "STR No."
                .Columns(1).Caption = "Dispatch Status"
                .Columns(2).Caption = "Receive Status"
                .Columns(3).Caption = "STR Status"
            End With
            ' Runs after the fixed captions have been set, and is given the form and grid names so
            ' the grid can be looked up.
            ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords, "")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            grdAllRecords.DataSource = mdtblSTRsCollection
            ' Rebuilds the columns from the newly bound table, so column positions follow the
            ' DataTable's column order. This has to come before ApplyGridSettings indexes them.
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save


    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        Try


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons

    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function
    Private Sub frmPendingSTRs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Save, update, delete, new and edit shortcuts are consumed without any action, since
            ' the window only displays data.
            If e.Control And e.KeyCode = Keys.S Then
                Exit Sub
            End If
            If e.Control And e.KeyCode = Keys.U Then
                Exit Sub
            End If
            If e.Control And e.KeyCode = Keys.D Then
                Exit Sub
            End If
            If e.Control And e.KeyCode = Keys.N Then
                Exit Sub
            End If
            If e.Control And e.KeyCode = Keys.E Then
                Exit Sub
            End If
            ' Ctrl+X respects the Exit button's enabled state, so the shortcut cannot close the
            ' form when the button could not.
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
                Exit Sub
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmPendingSTRs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            SetButtonImages()
            GetAllRecords()
            ' Attached after binding, so any selection changes caused by loading the grid do not
            ' run the handler.
            AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub grdAllRecords_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If grdAllRecords.RowCount > 0 Then
                ' If selection lands on the totals row, it moves up one row. For example, with
                ' data rows 0 to 4 and the total at row 5, the selection moves to row 4.
                If grdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Set this before the form is shown; changes made after Load are not rebound.
    ''' </summary>
    Public Property STRsCollection() As DataTable
        Get
            Return mdtblSTRsCollection
        End Get
        Set(ByVal Value As DataTable)
            mdtblSTRsCollection = Value
        End Set
    End Property
End Class
