#Region "Imports Statements"

Imports System.Configuration
Imports DAL
Imports Utility
Imports Utility.Utility

#End Region

''' <summary>
''' Licence registration dialog. frmLogin shows it once, modally, when
''' RegisterProductDAL.ValidateZenbevelLicense fails; it has already set IsTrialVersion. It shows
''' the edition and the server and hardware details a licence is bound to, and Register runs the
''' licence check again. Nothing is written: closing the dialog lets the program go on as the
''' trial.
''' </summary>
Public Class frmRegisterProduct

#Region "Declarations"

    ''' <summary>
    ''' The database server named in the settings, the name frmLogin validates the licence for.
    ''' </summary>
    Private mstrServerName As String

#End Region

#Region "Form Events"

    Private Sub frmRegisterProduct_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Any failure to load the icon is ignored, so the form still opens.
            Me.Icon = System.Drawing.Icon.FromHandle(CType(Image.FromFile(IO.Path.Combine(Application.StartupPath, "Images", "Zenbevel2.ico")), Bitmap).GetHicon)
        Catch ex As Exception
        End Try

        mstrServerName = ConfigurationManager.AppSettings("StrDBServerName")
        txtServerName.Text = mstrServerName
        txtComputerName.Text = Environment.MachineName
        txtVersion.Text = My.Application.Info.Version.ToString(4)

        ' Each detail is read on its own, so one that cannot be read leaves only its box empty.
        Try
            Select Case SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")
                Case "1" : txtEdition.Text = gStrMsgPersonalEdition
                Case "2" : txtEdition.Text = gStrMsgProfessionalEdition
                Case Else : txtEdition.Text = gStrMsgEnterPriseEdition
            End Select
        Catch ex As Exception
            txtEdition.Text = ""
        End Try

        Dim objRegisterProductDAL As New RegisterProductDAL
        Try
            Dim arrMACAddress() As String = objRegisterProductDAL.GetMACAddress(mstrServerName)
            If arrMACAddress IsNot Nothing Then txtMACAddress.Text = String.Join(", ", arrMACAddress)
        Catch ex As Exception
            txtMACAddress.Text = ""
        End Try
        Try
            txtMotherboardID.Text = objRegisterProductDAL.GetMotherboardId.Trim
        Catch ex As Exception
            txtMotherboardID.Text = ""
        End Try

        txtLicenseKey.Text = ""
        Me.ActiveControl = txtLicenseKey
    End Sub

    ''' <summary>
    ''' The key must be licence information as the program stores it, encrypted with the same
    ''' SymmetricEncryption; text that does not decrypt is refused with that check's message. The
    ''' licence itself is then validated by RegisterProductDAL.ValidateZenbevelLicense. While it
    ''' fails the program stays a trial and the dialog stays open.
    ''' </summary>
    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        Try
            If txtLicenseKey.Text.Trim = "" Then
                ShowValidationMessage("Please enter the licence key.")
                txtLicenseKey.Focus()
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor
            SymmetricEncryption.Decrypt(txtLicenseKey.Text.Trim, "f")

            If (New RegisterProductDAL).ValidateZenbevelLicense(mstrServerName) Then
                IsTrialVersion = False
                Me.Cursor = Cursors.Default
                ShowInformationMessage("Zenbevel is registered for this computer.")
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                IsTrialVersion = True
                Me.Cursor = Cursors.Default
                ShowErrorMessage("The licence is not valid for this computer. Zenbevel runs as a trial version.")
                txtLicenseKey.Focus()
                txtLicenseKey.SelectAll()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ShowErrorMessage(ex.Message)
            txtLicenseKey.Focus()
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Closes the dialog; frmLogin goes on with the trial.
    ''' </summary>
    Private Sub btnTrial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTrial.Click
        Me.Close()
    End Sub

#End Region

End Class
