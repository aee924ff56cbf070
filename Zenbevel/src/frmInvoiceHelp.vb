' Shows a supplier's purchase invoices in a Janus GridEX grid as a pick list and returns the
' chosen row through the form's Tag. The caller sets FilterBySupplierID, and optionally
' LastClosingDate, before the form loads. The load handler builds and runs the query, binds the
' result, and then calls ApplyGridSettings to hide ID columns and add amount totals. Toggling the
' after-closing check box reruns the load handler to rebuild the grid. Double-clicking a row
' stores it and closes the form, and Escape closes the form without storing anything.
Option Explicit On

Imports System.Data.SqlClient
Imports Janus.Data
Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports Utility.Utility
Imports System.DBNull

Public Class frmInvoiceHelp

#Region "Enums"

    ''' <summary>
    ''' Members follow the column order of the load query's select list, so each value indexes a
    ''' grid column by position. If the query columns are reordered without reordering these, the
    ''' wrong columns get hidden or formatted.
    ''' </summary>
    Public Enum EnumGridHelp
        InvoiceID
        InvoiceNo
        InvoiceAmount
        InvoiceDate
        ShopID
        AjustmentAmount
    End Enum

#End Region

#Region "Variable declaration"
    Private _FilterByShopID As Integer = 0
    Private _FilterBySupplierID As Integer = 0
    ''' <summary>
    ''' Date.MinValue is the value when this was never set, and it makes the load handler skip the
    ''' date filter even if the check box is checked.
    ''' </summary>
    Private _LastClosingDate As Date
#End Region

#Region "Form Properties"

    Public Property FilterByShopID() As Integer
        Get
            Return _FilterByShopID
        End Get
        Set(ByVal value As Integer)
            _FilterByShopID = value
        End Set
    End Property

    Public Property FilterBySupplierID() As Integer
        Get
            Return _FilterBySupplierID
        End Get
        Set(ByVal value As Integer)
            _FilterBySupplierID = value
        End Set
    End Property

    Public Property LastClosingDate() As Date
        Get
            Return _LastClosingDate
        End Get
        Set(ByVal value As Date)
            _LastClosingDate = value
        End Set
    End Property

#End Region

#Region "Function & Procedures"

    ''' <summary>
    ''' Must run after RetrieveStructure, because it indexes columns that exist only once the grid
    ''' is bound. The Condition argument is not read.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "")
        Try

            grdHelp.AutomaticSort = False
            grdHelp.RootTable.Columns(EnumGridHelp.InvoiceID).Visible = False
            grdHelp.RootTable.Columns(EnumGridHelp.ShopID).Visible = False

            Dim objCol As GridEXColumn
            For Each objCol In grdHelp.RootTable.Columns
                ' Every format is cleared first, so only the two amount columns end up formatted
                ' by the lines below.
                objCol.FormatString = String.Empty
            Next

            grdHelp.TotalRow = InheritableBoolean.True
            For intCnt As Integer = 0 To grdHelp.RootTable.Columns.Count - 1
                If grdHelp.RootTable.Columns(intCnt).Visible Then
                    grdHelp.RootTable.Columns(intCnt).AutoSize()
                End If
            Next

            grdHelp.RootTable.Columns(EnumGridHelp.AjustmentAmount).AggregateFunction = AggregateFunction.Sum
            ' With gintAmountRound = 2 the pattern is "###,###,##0.00", so 1234.5 shows as
            ' 1,234.50. With 0 it shows whole numbers only. The total row uses the same pattern.
            grdHelp.RootTable.Columns(EnumGridHelp.AjustmentAmount).FormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            grdHelp.RootTable.Columns(EnumGridHelp.AjustmentAmount).TotalFormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))

            grdHelp.RootTable.Columns(EnumGridHelp.InvoiceAmount).AggregateFunction = AggregateFunction.Sum
            grdHelp.RootTable.Columns(EnumGridHelp.InvoiceAmount).FormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
            grdHelp.RootTable.Columns(EnumGridHelp.InvoiceAmount).TotalFormatString = CStr(IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))

            ApplyGridCaptions(Me.Name, grdHelp.Name, grdHelp, "")

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

    Private Sub frmCustomerHelp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Me.KeyPreview = True
            SetZenbevelIcon(Me)
        Catch ex As Exception

        End Try
        ' The total row is switched off and the structure is cleared before rebinding, so columns
        ' and totals from an earlier load don't linger when the check box reruns this handler.
        grdHelp.TotalRow = InheritableBoolean.False
        Dim strSQL As String
        Dim dt As DataTable

        grdHelp.DataSource = Nothing
        grdHelp.ClearStructure()
        grdHelp.Refresh()

        ' The supplier ID is compared as a quoted string. Rows are limited to those whose payment
        ' mode equals the name of the Purchase transaction type.
        strSQL = "select invoice_id as [Invoice ID], invoice_no as [Invoice No], " & _
                "invoice_amount as [Invoice Amount],invoice_date as [Invoice Date], " & _
                "shop_id as [Shop ID],adjustment_amount as [Adjustment Amount] " & _
                "from tblSupplierInvoice where supplier_id = '" & FilterBySupplierID & "' and " & _
                "payment_mode = '" & Utility.Utility.EnumSaleTransactionType.Purchase.ToString & "'"

        If chkAfterClosing.Checked AndAlso LastClosingDate <> Date.MinValue Then
            ' The date is written with the invariant culture as yyyy.MM.dd HH:mm:ss, the layout
            ' that CONVERT style 102 reads. Only invoices strictly after the closing date are
            ' kept.
            strSQL += " AND (invoice_date > CONVERT(DATETIME, '" & LastClosingDate.ToString("yyyy.MM.dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "', 102))"
        End If

        Dim objReport As New DALReports
        dt = objReport.GetDataTable(strSQL)

        grdHelp.DataSource = dt
        grdHelp.RetrieveStructure()

        ApplyGridSettings("")

        dt = Nothing
    End Sub

    ''' <summary>
    ''' Description:function used to double-click the grid
    ''' </summary>
    Private Sub grdHelp_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdHelp.DoubleClick
        ' Tag holds the grid row for the caller to read after the form closes. It stays unset if
        ' the form is closed any other way.
        Me.Tag = grdHelp.GetRow
        Me.Close()
    End Sub

    Private Sub grdHelp_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            Me.Tag = grdHelp.GetRow
            Me.Close()
        End If
    End Sub


    Private Sub chkAfterClosing_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAfterClosing.CheckedChanged
        ' Reruns the full load so the query is rebuilt with or without the closing-date condition.
        frmCustomerHelp_Load(sender, e)
    End Sub

    Private Sub frmInvoiceHelp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' This works even while the grid has focus, because the load handler sets KeyPreview.
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub grdHelp_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdHelp.SelectionChanged
        Try
            ' When the summed total row becomes current, MoveLast moves the position away from it,
            ' so a total can't be picked as an invoice.
            If grdHelp.GetRow IsNot Nothing AndAlso grdHelp.GetRow.RowType = RowType.TotalRow Then
                If grdHelp.RowCount > 0 Then
                    If grdHelp.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                        grdHelp.MoveLast()
                    End If
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
