Imports System.Data.SqlClient
Imports Janus.Windows.GridEX
Imports Utility
Imports Utility.Utility

''' <summary>
''' Entry box for a supplier's purchase invoice number. Validating looks the number up among the
''' purchase invoices of FilterBySupplierID (and of FilterByShopID when set), fills InvoiceID,
''' InvoiceCode, InvoiceAmount and AdjustmentAmount and raises GetInvoice. F1 or the button opens
''' the invoice help.
''' </summary>
Public Class uiCtrlInvoiceCode

#Region "Properties"
    Public Overrides Property Text() As String
        Get
            Return txtInvoiceCode.Text
        End Get
        Set(ByVal Value As String)
            txtInvoiceCode.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Stays 0 while no invoice is set; Validating skips its lookup only when this is above 0.
    ''' </summary>
    Dim _InvoiceID As Integer
    Public Property InvoiceID() As Integer
        Get
            Return _InvoiceID
        End Get
        Set(ByVal Value As Integer)
            _InvoiceID = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts empty and, through SetInvoice, always matches the box text, so Validating can compare
    ''' the trimmed box text with it to tell that the box still shows the invoice found.
    ''' </summary>
    Dim _InvoiceCode As String = String.Empty
    Public Property InvoiceCode() As String
        Get
            Return _InvoiceCode
        End Get
        Set(ByVal Value As String)
            _InvoiceCode = Value
        End Set
    End Property

    Dim _InvoiceAmount As Double
    Public Property InvoiceAmount() As Double
        Get
            Return _InvoiceAmount
        End Get
        Set(ByVal Value As Double)
            _InvoiceAmount = Value
        End Set
    End Property

    Dim _AdjustmentAmount As Double
    Public Property AdjustmentAmount() As Double
        Get
            Return _AdjustmentAmount
        End Get
        Set(ByVal Value As Double)
            _AdjustmentAmount = Value
        End Set
    End Property

    Dim _FilterByShopID As Integer
    ''' <summary>
    ''' 0 or less searches every shop.
    ''' </summary>
    Public Property FilterByShopID() As Integer
        Get
            Return _FilterByShopID
        End Get
        Set(ByVal Value As Integer)
            _FilterByShopID = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the shop filter, this is always part of the lookup query, so it must be set before
    ''' the box is validated.
    ''' </summary>
    Dim _FilterBySupplierID As Integer
    Public Property FilterBySupplierID() As Integer
        Get
            Return _FilterBySupplierID
        End Get
        Set(ByVal Value As Integer)
            _FilterBySupplierID = Value
        End Set
    End Property

    Dim _LastClosingDate As Date
    ''' <summary>
    ''' The supplier's last account closing; handed to the invoice help for its after-closing
    ''' filter.
    ''' </summary>
    Public Property LastClosingDate() As Date
        Get
            Return _LastClosingDate
        End Get
        Set(ByVal Value As Date)
            _LastClosingDate = Value
        End Set
    End Property
#End Region

#Region "User Defined Function"
    ''' <summary>
    ''' Passes the three filters to the help. After a pick, it fills the invoice through SetInvoice
    ''' and then raises GetInvoice.
    ''' </summary>
    Private Sub ShowHelp()
        Dim objfrmInvoiceHelp As New frmInvoiceHelp
        ApplyStyleSheet(objfrmInvoiceHelp, objfrmInvoiceHelp.Name, "Form")
        objfrmInvoiceHelp.FilterByShopID = _FilterByShopID
        objfrmInvoiceHelp.FilterBySupplierID = _FilterBySupplierID
        objfrmInvoiceHelp.LastClosingDate = _LastClosingDate
        objfrmInvoiceHelp.ShowDialog()
        ' Tag is Nothing when the help closes without a pick, and then nothing changes.
        If objfrmInvoiceHelp.Tag IsNot Nothing Then
            Dim objRow As GridEXRow = DirectCast(objfrmInvoiceHelp.Tag, GridEXRow)
            ' "" & Value turns a DBNull cell into "", which Val reads as 0; a cell holding
            ' "1250.50" gives 1250.5.
            SetInvoice(Val("" & objRow.Cells(frmInvoiceHelp.EnumGridHelp.InvoiceID).Value), _
                       "" & objRow.Cells(frmInvoiceHelp.EnumGridHelp.InvoiceNo).Value, _
                       Val("" & objRow.Cells(frmInvoiceHelp.EnumGridHelp.InvoiceAmount).Value), _
                       Val("" & objRow.Cells(frmInvoiceHelp.EnumGridHelp.AjustmentAmount).Value))
            RaiseEvent GetInvoice(Me)
        End If
        objfrmInvoiceHelp.Dispose()
    End Sub

    ''' <summary>
    ''' Sets all four values and the box text together. Because the box then matches InvoiceCode,
    ''' leaving the box unchanged later (for example "INV-7" with InvoiceID 42) exits Validating
    ''' early without a second query.
    ''' </summary>
    Private Sub SetInvoice(ByVal intInvoiceID As Integer, ByVal strInvoiceCode As String, ByVal dblInvoiceAmount As Double, ByVal dblAdjustmentAmount As Double)
        InvoiceID = intInvoiceID
        InvoiceCode = strInvoiceCode
        InvoiceAmount = dblInvoiceAmount
        AdjustmentAmount = dblAdjustmentAmount
        txtInvoiceCode.Text = strInvoiceCode
    End Sub
#End Region

#Region "Events"
    Public Delegate Sub Invoice(ByVal sender As uiCtrlInvoiceCode)
    Public Event GetInvoice As Invoice

    ''' <summary>
    ''' Only F1 is handled here; other keys go on to the text box as usual.
    ''' </summary>
    Private Sub txtInvoiceCode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInvoiceCode.KeyDown
        Try
            If e.KeyCode = Keys.F1 Then
                ShowHelp()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Looks the typed number up among the supplier's purchase invoices. An unknown number is
    ''' reported and clears the invoice; GetInvoice is raised either way.
    ''' </summary>
    Public Sub txtInvoiceCode_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtInvoiceCode.Validating
        Try
            ' Trimming lets "  INV-7 " match the invoice_no "INV-7" and the stored InvoiceCode.
            Dim strCode As String = txtInvoiceCode.Text.Trim
            ' Leaving the box without changing the invoice already found looks nothing up.
            If strCode <> "" AndAlso strCode = _InvoiceCode AndAlso _InvoiceID > 0 Then Exit Sub

            Dim dtInvoice As New DataTable
            ' An empty box runs no query, so dtInvoice stays empty and the invoice is cleared
            ' without a message.
            If strCode <> "" Then
                Dim strSQL As String = "SELECT invoice_id, invoice_no, invoice_amount, adjustment_amount FROM tblSupplierInvoice " & _
                                       "WHERE invoice_no = @InvoiceNo AND supplier_id = @SupplierID AND payment_mode = @PaymentMode"
                If _FilterByShopID > 0 Then strSQL &= " AND shop_id = @ShopID"
                Using daInvoice As New SqlDataAdapter(strSQL, DAL.SQLHelper.CON_STR)
                    daInvoice.SelectCommand.Parameters.AddWithValue("@InvoiceNo", strCode)
                    daInvoice.SelectCommand.Parameters.AddWithValue("@SupplierID", _FilterBySupplierID)
                    ' Only rows whose payment_mode equals the name of the Purchase member are
                    ' matched.
                    daInvoice.SelectCommand.Parameters.AddWithValue("@PaymentMode", Utility.Utility.EnumSaleTransactionType.Purchase.ToString)
                    ' @ShopID is added every time; the query refers to it only when the shop
                    ' clause above was appended.
                    daInvoice.SelectCommand.Parameters.AddWithValue("@ShopID", _FilterByShopID)
                    daInvoice.Fill(dtInvoice)
                End Using
            End If

            ' Only the first row is read when several rows match.
            If dtInvoice.Rows.Count = 0 Then
                If strCode <> "" Then
                    ShowErrorMessage("Invalid Invoice No")
                End If
                ' This clears the box text too, so after the message the unknown number no longer
                ' shows.
                SetInvoice(0, "", 0, 0)
            Else
                With dtInvoice.Rows(0)
                    ' Amounts go through Val, so a NULL amount becomes 0. invoice_id is converted
                    ' with CInt.
                    SetInvoice(CInt(.Item("invoice_id")), .Item("invoice_no").ToString(), Val("" & .Item("invoice_amount")), Val("" & .Item("adjustment_amount")))
                End With
            End If
            ' Raised after a clear as well, so listeners see InvoiceID = 0. The early exit above
            ' returns before this and raises nothing.
            RaiseEvent GetInvoice(Me)
        Catch ex As Exception
            ' On a failed query, the message is shown, the previous invoice values stay, and
            ' GetInvoice is not raised.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            ShowHelp()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Focus goes to the inner box, so leaving it later raises its Validating and runs the lookup.
    ''' </summary>
    Public Shadows Sub Focus()
        txtInvoiceCode.Focus()
    End Sub

End Class
