''' <summary>
''' Description : This form holds all intelligence to interact with user.
''' </summary>
Public Class frmInventoryViewer
    Implements IGeneral


#Region "Page Setting Constants"
#End Region

    Private mobjControlList As System.Collections.Specialized.NameValueCollection

#Region "Settings"


#End Region

#Region "Form Events"

    ''' <summary>
    ''' Load runs its setup steps in a fixed order: the security lookup, then combos, then button
    ''' images, then ReSetControls. An exception in any step skips the steps after it and goes to
    ''' the Catch, so the form still opens but may be only partly set up.
    ''' </summary>
    Private Sub frmInventoryViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' The form's Name is passed as the argument, so renaming the form changes what is
            ' looked up. The returned collection is kept in mobjControlList for the life of the
            ' form.
            mobjControlList = GetFormSecurityControls(Me.Name)

            ' load all combos
            Me.FillCombos()

            ' set button images
            Me.SetButtonImages()

            ' ReSetControls runs last, after the combos are filled and the images are set.
            Me.ReSetControls()

        Catch ex As System.Exception
            ' Only the exception's Message reaches the user, and the error goes no further than
            ' this handler.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

    End Sub
    

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function


    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try

        Catch ex As Exception
            ' The error is rethrown to the caller, so when Load calls this method its own Catch
            ' shows the message and skips SetButtonImages and ReSetControls.
            Throw ex
        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
    End Function

#End Region

    Private Sub btnGenerateBarcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateBarcode.Click
       
    End Sub

End Class
