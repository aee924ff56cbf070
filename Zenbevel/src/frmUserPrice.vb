''' <summary>
''' Collects a sale price and an optional quantity typed as one "price+qty" entry, and keeps the
''' parsed values in fields that callers read through the read-only properties after the form
''' closes. Pressing Enter resets the fields, parses the text and closes the form. Pressing Escape
''' asks to close without parsing. The closing handler refuses any close while the box is blank, so
''' neither key dismisses an empty form.
''' </summary>
Public Class frmUserPrice
    Private _SalePrice As Double = 0
    Private _CostPrice As Double = 0
    Private _Qty As Double = 0
    Public ReadOnly Property SalePrice() As Double
        Get
            Return _SalePrice
        End Get
    End Property
    Public ReadOnly Property CostPrice() As Double
        Get
            Return _CostPrice
        End Get
    End Property
    Public ReadOnly Property Qty() As Double
        Get
            Return _Qty
        End Get
    End Property
    Private Sub frmUserPrice_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' A close is cancelled while the box holds only whitespace, so callers only get a
            ' closed form after something was typed.
            If txtPriceAndQty.Text.Trim = "" Then
                e.Cancel = True
                ShowErrorMessage(GetMessageString("gMsgEnterValidPrc"))
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
            txtPriceAndQty.Text = ""
        End Try
    End Sub

    Private Sub frmUserPrice_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Values are cleared on every Enter, so an entry rejected below leaves zeros or
                ' only the part parsed so far, never values from an earlier attempt.
                _SalePrice = 0
                _CostPrice = 0
                _Qty = 0
                If txtPriceAndQty.Text.Trim.Length > 0 Then
                    ' For example, "12.5+3" splits into "12.5" and "3", which gives SalePrice 12.5
                    ' and Qty 3, while "12.5" alone leaves Qty at 0.
                    Dim strArr() As String = txtPriceAndQty.Text.Trim.Split("+"c)
                    ' Split returns at least one element for non-empty text, so this branch runs
                    ' whenever the box is filled.
                    If UBound(strArr) >= 0 Then
                        If IsNumeric(strArr(0)) = False Then
                            ShowErrorMessage(GetMessageString("gMessagecheckvalidPrice"))
                            Return
                        End If
                        _SalePrice = CDbl(strArr(0))
                    End If
                    ' Only the first two parts are read, so "5+2+9" ignores the 9.
                    If UBound(strArr) >= 1 Then
                        If IsNumeric(strArr(1)) = False Then
                            ShowErrorMessage(GetMessageString("gMessagecheckvalidqty"))
                            Return
                        End If
                        _Qty = CDbl(strArr(1))
                    End If
                    Me.Close()
                End If
            ElseIf e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
            ' The entry is cleared after an error, so the user has to retype it.
            txtPriceAndQty.Text = ""
        End Try
    End Sub


    Private Sub frmUserPrice_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
    End Sub
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmUserPrice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Try
                ' A failure to set the icon is swallowed so that focus still moves to the entry
                ' box.
                SetZenbevelIcon(Me)
            Catch ex As Exception
            End Try
            txtPriceAndQty.Focus()
        Catch ex As Exception
        End Try
    End Sub
End Class
