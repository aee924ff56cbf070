''' <summary>
''' Asks for a percentage and turns it into a negative adjustment amount against dblNetGrossTotal, a
''' public field the form never sets itself. The form's key handling does the work: Enter checks the
''' user's adjustment rights, validates the percentage and stores the result in AdjustmentAmount,
''' while Escape closes with zero. The text box starts out holding the configured AdjustmentLimit.
''' </summary>
Public Class frmAdjustmentPercentage
    Public dblNetGrossTotal As Double = 0
    Private _AdjustmentAmount As Double
    Public ReadOnly Property AdjustmentAmount() As Double
        Get
            Return _AdjustmentAmount
        End Get
    End Property
    Private Sub frmAdjustmentPercentage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' This runs on every key, not only Enter. A numeric entry above 100 or below 0 is
            ' blanked, so a later Enter finds an empty box, Val gives 0 and the check below leaves
            ' the form open.
            If IsNumeric(txtPercentage.Text) = True Then
                If CDbl(txtPercentage.Text) > 100 Or CDbl(txtPercentage.Text) < 0 Then
                    txtPercentage.Text = ""

                End If
            End If


            If e.KeyCode = Keys.Enter Then


                ' Open-adjustment users skip the limit check, limited users are compared against
                ' AdjustmentLimit, and anyone else is refused and the form closes with a zero
                ' amount.
                If gObjUserInfo.ApplyOpenAdjustment Then
                ElseIf gObjUserInfo.ApplyAdjustment Then
                    ' Commas are stripped first because Val stops reading at the first comma it
                    ' meets.
                    If Val(txtPercentage.Text.Replace(",", "")) > Val(Utility.Utility.GetSystemConfigurationValue("AdjustmentLimit")) Then
                        ModUtlGlobalFunctions.ShowErrorMessage("Current user is allowed for limited adjustment.")
                        _AdjustmentAmount = 0
                        Me.Close()
                        Exit Sub
                    End If
                Else
                    ModUtlGlobalFunctions.ShowErrorMessage("Current user is not allowed for adjustment.")
                    _AdjustmentAmount = 0
                    Me.Close()
                    Exit Sub
                End If

                'Validations check in UI
                ' if Val any Negative value is entered in text values then it picks its absolute value
                'that's why this is Handled.
                If Val(txtPercentage.Text.Trim) <= 0 Then
                    ' Returns without closing, so the user can correct the entry.
                    Exit Sub
                End If

                Dim dblLimit As Double = Val(txtPercentage.Text.Trim)
                ' For example, a total of 500 with 10 entered gives 500 * 0.1 * -1 = -50, a
                ' deduction.
                _AdjustmentAmount = dblNetGrossTotal * (dblLimit / 100) * -1
                Me.Close()

                Exit Sub
            ElseIf e.KeyCode = Keys.Escape Then
                _AdjustmentAmount = 0
                Me.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmAdjustmentPercentage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frmAdjustmentPercentage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            Try
                SetZenbevelIcon(Me)

            Catch ex As Exception

            End Try
            'Default Values For Adjustments
            Me.txtPercentage.Text = Format((Math.Round(Val(Utility.Utility.GetSystemConfigurationValue("AdjustmentLimit")), 2)), "##0." & New String("0"c, 2))

            Me.txtPercentage.Focus()

        Catch ex As Exception
        End Try
    End Sub

End Class
