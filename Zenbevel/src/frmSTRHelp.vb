' Provides a lookup form that lists STR records received by one shop within a date range and hands
' the chosen row back. btnSearch builds the query from ShopID and the two date pickers, loads the
' result into the Janus grid and then calls ApplyGridSettings. Double-clicking a row, or pressing
' Enter in the grid, stores that row in Tag and closes the form.
Imports System.Windows.Forms
Public Class frmSTRHelp

    Private _ShopID As Integer = 0

    ''' <summary>
    ''' Write-only. Its value goes as-is into the query's IN list, and it stays 0 if never set.
    ''' </summary>
    Public WriteOnly Property ShopID() As Integer
        Set(ByVal value As Integer)
            _ShopID = value
        End Set
    End Property
    Public Enum EnumGridHelp
        STRNo
        ReceiveDate
        Status
    End Enum

    ' Probably can make more dynamic way of applying contraints
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "")
        Try
            ' Turns back on the total row that btnSearch switches off. Automatic sorting is
            ' disabled so the grid keeps the query's descending STR number order.
            Me.grdHelp.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
            Me.grdHelp.AutomaticSort = False
            For Each objcol As Janus.Windows.GridEX.GridEXColumn In Me.grdHelp.RootTable.Columns
                objcol.FormatString = String.Empty
            Next
            ' Captions are looked up by form name and grid name.
            ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, Me.grdHelp.Name, Me.grdHelp, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub frmCustomerHelp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SetZenbevelIcon(Me)

        Catch ex As Exception

        End Try

    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub grdHelp_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdHelp.DoubleClick
        ' Tag carries the current row out of the form and still holds it after Close.
        Me.Tag = Me.grdHelp.GetRow
        Me.Close()
    End Sub

    Private Sub grdHelp_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdHelp.KeyUp
        If e.KeyCode = Keys.Enter Then
            Me.Tag = Me.grdHelp.GetRow
            Me.Close()
        End If
    End Sub


    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        Try
            ' The old data and column layout are dropped so that RetrieveStructure can rebuild the
            ' columns for the new result.
            Me.grdHelp.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
            Me.grdHelp.DataSource = Nothing
            Me.grdHelp.ClearStructure()
            Me.grdHelp.Refresh()

            ' Dates are sent as invariant yyyyMMdd strings. The end bound is the day after dtpEnd
            ' and is exclusive, so records received at any time on the end date are included; an
            ' end of the 3rd gives receive_date < the 4th.
            Dim CustomerSearchString As String = "SELECT     str_number as [STR No], receive_date as [Receive Date], str_status as [STR Status] " & _
                                              "From tblStrs " & _
                                              "Where (tblStrs.receive_shop_id in (" & _ShopID & "  )) AND  (tblStrs.receive_date >= '" & Me.dtpStart.Value.Date.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "' AND tblStrs.receive_date < '" & Me.dtpEnd.Value.Date.AddDays(1).ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "' ) " & _
                                              "  ORDER BY str_number DESC"
            Dim objDal As New DAL.DALReports
            Dim objDatatable As DataTable = objDal.GetDataTable(CustomerSearchString)

            Me.grdHelp.DataSource = objDatatable
            Me.grdHelp.RetrieveStructure()

            ApplyGridSettings()

            objDatatable = Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
