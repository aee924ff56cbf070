''' <summary>
''' Displays product details for a code entered in an embedded product-code control, in large type
''' for a kiosk screen. On load, it sets the icon and fetches the form's security control list. It
''' then restyles the form's direct controls and those one level inside group boxes, and finally
''' applies configuration-driven layout. The title is set in the Finally block, so it appears even
''' if loading fails. A GetProduct event from the code control fills the four display boxes, and
''' each timer tick blanks them again.
''' </summary>
Public Class frmKIOSK
    Implements Utility.IGeneral
    ''' <summary>
    ''' Filled once on load by GetFormSecurityControls, keyed by this form's Name.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection

#Region "Implementing Functions"

    ''' <summary>
    ''' Every IGeneral member in this region has an empty body, so Delete, IsValidate, Save and
    ''' Update return the Boolean default of False to any caller.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplyGridSettings

    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplySecurity

    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillCombos

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.IGeneral.GetAllRecords

    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.IsValidate

    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ReSetControls

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements Utility.IGeneral.SetButtonImages


    End Sub


    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.SetNavigationButtons

    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Update

    End Function

#End Region

    Private Sub frmKIOSK_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The inner Try swallows an icon failure, so styling and layout still run.
            Try
                SetZenbevelIcon(Me)

            Catch ex As Exception

            End Try

            mobjControlList = GetFormSecurityControls(Me.Name)

            With Me
                .BackColor = Color.Gainsboro
                ' Only the form's direct children and the controls directly inside a GroupBox are
                ' restyled; anything nested deeper keeps its designer settings.
                For Each TopContainer As Control In .Controls
                    If TypeOf TopContainer Is GroupBox Then

                        TopContainer.Font = New Font(FontFamily.GenericSansSerif, 12, FontStyle.Bold)
                        TopContainer.BackColor = Color.Gainsboro
                        For Each MiddleContainer As Control In TopContainer.Controls
                            ' Inside group boxes, text boxes become 16pt bold blue and labels 16pt
                            ' bold; other control types are left as designed.
                            If TypeOf MiddleContainer Is TextBox Then
                                Dim oTextBox As TextBox = MiddleContainer
                                oTextBox.BorderStyle = BorderStyle.FixedSingle
                                oTextBox.Font = New Font(FontFamily.GenericSansSerif, 16, FontStyle.Bold)
                                oTextBox.ForeColor = Color.Blue
                                oTextBox.BackColor = Color.Gainsboro
                            ElseIf TypeOf MiddleContainer Is Label Then

                                MiddleContainer.Font = New Font(FontFamily.GenericSansSerif, 16, FontStyle.Bold)

                            End If
                        Next
                    ElseIf TypeOf TopContainer Is Label Then

                        TopContainer.Font = New Font(FontFamily.GenericSansSerif, 16, FontStyle.Bold)

                    ElseIf TypeOf TopContainer Is TextBox Then
                        Dim oTextBox As TextBox = TopContainer
                        oTextBox.BorderStyle = BorderStyle.FixedSingle
                        ' The price box is picked out by its name for 26pt green, so renaming it
                        ' in the designer drops that emphasis.
                        If oTextBox.Name = "txtPrice" Then
                            oTextBox.Font = New Font(FontFamily.GenericSansSerif, 26, FontStyle.Bold)
                            oTextBox.ForeColor = Color.Green
                        Else
                            oTextBox.Font = New Font(FontFamily.GenericSansSerif, 16, FontStyle.Bold)
                            oTextBox.ForeColor = Color.FromArgb(80, 80, 80)
                        End If
                        oTextBox.BackColor = Color.Gainsboro
                    End If
                Next
            End With

            ' This call is the last step of the Try, so an exception earlier in loading skips it
            ' and the size and combination rows keep their designer visibility.
            SetConfigurationBaseSetting()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Runs whether loading succeeded or not, appending " KIOSK" to the configured company
            ' name.
            lblTitle.Text = Utility.Utility.GetSystemConfigurationValue("Invoice_Company_Name") & " KIOSK"
            lblTitle.Font = New Font(FontFamily.GenericSansSerif, 18, FontStyle.Regular)

        End Try

    End Sub
    Public Sub SetConfigurationBaseSetting() Implements Utility.IGeneral.SetConfigurationBaseSetting
        Try
            ' The configuration value is used directly as the condition, so it must convert to
            ' Boolean; if it cannot, the Catch reports the error and visibility is left as it was.
            If Utility.Utility.GetSystemConfigurationValue("product_code_only") Then
                lblSize.Visible() = False
                txtSize.Visible() = False
                lblCombination.Visible() = False
                txtCombination.Visible() = False
                ' The price row takes the top positions of the hidden size row, and Exit Sub skips
                ' the block that shows the rows again.
                lblPrice.Top = lblSize.Top
                txtPrice.Top = txtSize.Top
                Exit Sub
            End If
            lblSize.Visible() = True
            txtSize.Visible() = True
            lblCombination.Visible() = True
            txtCombination.Visible() = True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by the product-code control; copies its name, size, combination and price into the
    ''' display boxes, with Price converted implicitly to text.
    ''' </summary>
    Private Sub UiCtrlProductCode1_GetProduct(ByVal sender As uiCtrlProductCode) Handles UiCtrlProductCode1.GetProduct
        Try
            txtProductName.Text = UiCtrlProductCode1.ProductName()
            txtSize.Text = UiCtrlProductCode1.SizeName
            txtCombination.Text = UiCtrlProductCode1.CombinitionName
            txtPrice.Text = UiCtrlProductCode1.Price

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each tick blanks the entered code and all four display boxes, whether or not a product is
    ''' currently shown; this class never starts or stops the timer.
    ''' </summary>
    Private Sub tmrClear_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrClear.Tick
        Try
            UiCtrlProductCode1.Text = ""
            txtProductName.Text = ""
            txtSize.Text = ""
            txtCombination.Text = ""
            txtPrice.Text = ""
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
