''' <summary>
''' Prompts for a numeric bill reference and hands it back through _BillRefID, together with a
''' _KeepHold flag that the caller can read after the form closes. Enter with numeric text stores
''' the reference and closes, and Escape clears it and closes. Any close that did not come from a
''' valid Enter clears _KeepHold in FormClosing. Load resets both properties and the Enter flag.
''' </summary>
Public Class frmCtrlScaneNonPaymentBill
    Private KeepHold As Boolean = True
    Private BillRefID As String

    Public Property _KeepHold() As Boolean
        Get
            Return KeepHold
        End Get
        Set(ByVal value As Boolean)
            KeepHold = value
        End Set
    End Property

    Public Property _BillRefID() As String
        Get
            Return BillRefID
        End Get
        Set(ByVal value As String)
            BillRefID = value
        End Set
    End Property

    Private Sub txtBillRefNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBillRefNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Non-numeric text is wiped and the form stays open, so the user can retype the
            ' reference.
            If IsNumeric(txtBillRefNo.Text) = False Then
                MsgBox("Enter Number Only", MsgBoxStyle.OkOnly)
                txtBillRefNo.Text = ""
            Else
                _BillRefID = txtBillRefNo.Text
                ' This must be set before Me.Close(), because FormClosing runs during Close and
                ' would otherwise clear _KeepHold.
                blnEnterKeyPressed = True
                Me.Close()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            _BillRefID = ""
            _KeepHold = False
            Me.Close()
        End If
    End Sub

    Private Sub txtBillRefNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBillRefNo.TextChanged

    End Sub
    Dim blnEnterKeyPressed As Boolean = False

    Private Sub frmCtrlScaneNonPaymentBill_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If blnEnterKeyPressed = False Then
            _KeepHold = False
        End If
    End Sub

    Private Sub frmCtrlScaneNonPaymentBill_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            SetZenbevelIcon(Me)
        Catch ex As Exception

        End Try
        ' This resets per load so a reused instance starts with no reference, no Enter state and
        ' the default hold state.
        blnEnterKeyPressed = False
        _KeepHold = True
        txtBillRefNo.Text = ""
        _BillRefID = ""
    End Sub
End Class
