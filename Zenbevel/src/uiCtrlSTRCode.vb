Imports Janus.Windows.GridEX
Imports Utility
Imports Utility.Utility

''' <summary>
''' Entry box for the number of a stock transfer (STR) received by ShopID. A new number, typed or
''' picked in the STR help (F1 or the button), goes into STRNo and raises GetSTR, whose handler
''' loads the transfer's products.
''' </summary>
Public Class uiCtrlSTRCode

#Region "Properties"
    Dim _STRNo As String = String.Empty
    Public Property STRNo() As String
        Get
            Return _STRNo
        End Get
        Set(ByVal Value As String)
            _STRNo = Value
        End Set
    End Property

    Dim _ShopID As Integer
    ''' <summary>
    ''' The receiving shop whose transfers the help lists.
    ''' </summary>
    Public Property ShopID() As Integer
        Get
            Return _ShopID
        End Get
        Set(ByVal Value As Integer)
            _ShopID = Value
        End Set
    End Property

    Public Overrides Property Text() As String
        Get
            Return txtSTRCode.Text
        End Get
        Set(ByVal Value As String)
            txtSTRCode.Text = Value
        End Set
    End Property
#End Region

#Region "User Defined Function"
    Private Sub ShowHelp()
        Dim objfrmSTRHelp As New frmSTRHelp
        ApplyStyleSheet(objfrmSTRHelp, objfrmSTRHelp.Name, "Form")
        objfrmSTRHelp.ShopID = _ShopID
        objfrmSTRHelp.ShowDialog()
        ' Tag is Nothing when the help closes without a pick, and then nothing changes.
        If objfrmSTRHelp.Tag IsNot Nothing Then
            txtSTRCode.Text = "" & DirectCast(objfrmSTRHelp.Tag, GridEXRow).Cells(frmSTRHelp.EnumGridHelp.STRNo).Value
            SetSTR()
        End If
        objfrmSTRHelp.Dispose()
    End Sub

    ''' <summary>
    ''' Takes the number in the box when it differs from the one already taken, so each transfer
    ''' is loaded once.
    ''' </summary>
    Private Sub SetSTR()
        Dim strNo As String = txtSTRCode.Text.Trim
        If strNo = _STRNo Then Exit Sub
        _STRNo = strNo
        RaiseEvent GetSTR(Me)
    End Sub
#End Region

#Region "Events"
    Public Delegate Sub STR(ByVal sender As uiCtrlSTRCode)
    Public Event GetSTR As STR

    Private Sub txtSTRCode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSTRCode.KeyDown
        Try
            If e.KeyCode = Keys.F1 Then
                ShowHelp()
            ElseIf e.KeyCode = Keys.Enter Then
                SetSTR()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub txtSTRCode_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSTRCode.Validating
        Try
            SetSTR()
        Catch ex As Exception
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

    Public Shadows Sub Focus()
        txtSTRCode.Focus()
    End Sub

End Class
