''' <summary>
''' A dialog that collects a name and a code for one new entry in the configuration table named by
''' TableName, checks them and adds them through DAL.CBOCollectionDAL. The caller must set
''' FormTitle, TableName and LineItemID before the form loads, because Load reads them. TableName
''' decides which definition form's security list can disable Save. FormTitle decides the code's
''' maximum length, which keys it accepts, whether it is zero-padded and whether it is filled from
''' the name. After a successful add the form closes with DialogResult OK, so the caller can tell a
''' saved entry from a cancel.
''' </summary>
Public Class frmAddConfigValue
    Implements IGeneral

#Region "Implements IGeneral"
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        ' The checks run in a fixed order: empty name, empty code, duplicate name, duplicate code.
        ' The first one that fails shows its message, moves focus to the field at fault and
        ' returns False, so only one message is shown at a time. Whitespace-only input counts as
        ' empty.
        If txtName.Text.Trim = "" Then
            ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gstrMsgNameRequired"))
            txtName.Focus()
            Return False
        End If

        If txtCode.Text.Trim = "" Then
            ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gstrMsgCodeRequired"))
            txtCode.Focus()
            Return False
        End If

        'do not allow to add same name
        If DAL.CBOCollectionDAL.ValidateConfigurationNameValue(Me.TableName, Me.txtName.Text, Me.LineItemID) = False Then
            ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gstrMsgDuplicateName"))
            txtName.Focus()
            Return False
        End If

        'do not allow to add same code
        If DAL.CBOCollectionDAL.ValidateConfigurationCodeValue(Me.TableName, Me.txtCode.Text, Me.LineItemID) = False Then
            ModUtlGlobalFunctions.ShowValidationMessage(ModUtlGlobalFunctions.GetMessageString("gstrMsgDuplicateCode"))
            txtCode.Focus()
            Return False
        End If
        Return True
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        ' Clears both boxes before the form closes after a successful add.
        txtName.Text = ""
        txtCode.Text = ""
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            ' When validation fails nothing more happens here, because IsValidate has already
            ' shown the message and set the focus.
            If Me.IsValidate(Utility.Utility.EnumDataMode.[New], "") = False Then
            Else
                ' Starts as Yes, so when confirmation messages are turned off globally the add
                ' goes ahead without asking.
                Dim nDialogResult As DialogResult = Windows.Forms.DialogResult.Yes
                If gblnShowSaveConfirmationMessages Then
                    nDialogResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                ' AndAlso means the add is attempted only after a Yes. The form closes only when
                ' the data layer reports success, so a False result leaves the dialog open with
                ' its input in place.
                If nDialogResult = Windows.Forms.DialogResult.Yes AndAlso DAL.CBOCollectionDAL.AddConfigurationValue(Me.TableName, Me.txtCode.Text, Me.txtName.Text, Me.LineItemID) Then
                    ReSetControls()
                    'set result 
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ' Duplicate errors raised by the data layer are recognised by matching their message
            ' text against the same localized strings IsValidate uses. They are shown and the
            ' matching field gets focus, and any other exception goes back to the caller.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                MessageBox.Show(ex.Message)
                txtName.Focus()
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                MessageBox.Show(ex.Message)
                txtCode.Focus()
            Else
                txtName.Focus()
                Throw ex

            End If
        End Try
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

#Region "Form Variables"

    Private _FormTitle As String

#End Region


#Region "Form Level Events"

    Private Sub frmAddConfigValue_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The icon comes from a shared image list. Any failure here is ignored, so the form
            ' still opens with its default icon.
            Me.Icon = System.Drawing.Icon.FromHandle(CType(gobjMyImageListForOperationBar.Images("Zenbevel2"), System.Drawing.Bitmap).GetHicon)
        Catch ex As Exception

        End Try
        ' Each known table maps to the definition form that owns it, and Save is disabled when
        ' that form's security list has no "btnSave" entry. A table not listed here, or no
        ' TableName at all, leaves Save enabled.
        Dim nonButtoneDisplayCol As System.Collections.Specialized.NameValueCollection
        If TableName = "tblDefLineItems" Then
            nonButtoneDisplayCol = ModUtlGlobalFunctions.GetFormSecurityControls(frmDefLineItem.Name)
            If nonButtoneDisplayCol.Item("btnSave") Is Nothing Then
                btnSave.Enabled = False
            End If
        ElseIf TableName = "tblDefTemplate" Then
            nonButtoneDisplayCol = ModUtlGlobalFunctions.GetFormSecurityControls(frmDefTemplate.Name)
            If nonButtoneDisplayCol.Item("btnSave") Is Nothing Then
                btnSave.Enabled = False
            End If
        ElseIf TableName = "tblDefCalendarSeasons" Then
            nonButtoneDisplayCol = ModUtlGlobalFunctions.GetFormSecurityControls(frmDefCalendarSeason.Name)
            If nonButtoneDisplayCol.Item("btnSave") Is Nothing Then
                btnSave.Enabled = False
            End If
        ElseIf TableName = "cboProductGender" Then
            nonButtoneDisplayCol = ModUtlGlobalFunctions.GetFormSecurityControls(frmDefProductVariable4.Name)
            If nonButtoneDisplayCol.Item("btnSave") Is Nothing Then
                btnSave.Enabled = False
            End If
        ElseIf TableName = "tblDefProductValueAdditionBy" Then
            nonButtoneDisplayCol = ModUtlGlobalFunctions.GetFormSecurityControls(frmDefProductVariable5.Name)
            If nonButtoneDisplayCol.Item("btnSave") Is Nothing Then
                btnSave.Enabled = False
            End If
        ElseIf TableName = "cboProductLifeType" Then
            nonButtoneDisplayCol = ModUtlGlobalFunctions.GetFormSecurityControls(frmDefProdcutVariable3.Name)
            If nonButtoneDisplayCol.Item("btnSave") Is Nothing Then
                btnSave.Enabled = False
            End If
        ElseIf TableName = "tblDefCategory" Then
            nonButtoneDisplayCol = ModUtlGlobalFunctions.GetFormSecurityControls(frmDefCategory.Name)
            If nonButtoneDisplayCol.Item("btnSave") Is Nothing Then
                btnSave.Enabled = False
            End If
        ElseIf TableName = "tblDefDefects" Then
            nonButtoneDisplayCol = ModUtlGlobalFunctions.GetFormSecurityControls(frmDefSubCategory.Name)
            If nonButtoneDisplayCol.Item("btnSave") Is Nothing Then
                btnSave.Enabled = False
            End If
        ElseIf TableName = "tblDefProductGroups" Then
            nonButtoneDisplayCol = ModUtlGlobalFunctions.GetFormSecurityControls(frmDefProductGroups.Name)
            If nonButtoneDisplayCol.Item("btnSave") Is Nothing Then
                btnSave.Enabled = False
            End If
        ElseIf TableName = "tblDefAgeGroups" Then
            nonButtoneDisplayCol = ModUtlGlobalFunctions.GetFormSecurityControls(frmProductVariable1.Name)
            If nonButtoneDisplayCol.Item("btnSave") Is Nothing Then
                btnSave.Enabled = False
            End If
        ElseIf TableName = "tblDefPackagingCodes" Then
            nonButtoneDisplayCol = ModUtlGlobalFunctions.GetFormSecurityControls(frmDefProductVariable2.Name)
            If nonButtoneDisplayCol.Item("btnSave") Is Nothing Then
                btnSave.Enabled = False
            End If
        ElseIf TableName = "tblDefSizes" Then
            nonButtoneDisplayCol = ModUtlGlobalFunctions.GetFormSecurityControls(frmDefSizes.Name)
            If nonButtoneDisplayCol.Item("btnSave") Is Nothing Then
                btnSave.Enabled = False
            End If
        ElseIf TableName = "tblDefCombinitions" Then
            nonButtoneDisplayCol = ModUtlGlobalFunctions.GetFormSecurityControls(frmDefCombinitions.Name)
            If nonButtoneDisplayCol.Item("btnSave") Is Nothing Then
                btnSave.Enabled = False
            End If
        End If
        ' Code length depends on the title: 3 for sizes and combinations, 2 for line items, 4 for
        ' product templates, and the TextBox default for any other title. Only sizes and
        ' combinations get the zero-padding handler.
        If FormTitle = "Add Size" Or FormTitle = "Add Combination" Then
            txtCode.MaxLength = 3
            AddHandler txtCode.Validating, AddressOf txtCode_Validating
        ElseIf FormTitle = "Add Line Item" Then
            txtCode.MaxLength = 2
        ElseIf FormTitle = "Add Product Template" Then
            txtCode.MaxLength = 4
        End If
    End Sub

#End Region

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' The button is the only path into Save shown here, so disabling it in Load blocks saving
        ' from this form.
        Me.Save("")
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub txtCode_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If FormTitle = "Add Line Item" Then
            Exit Sub
        End If
        ' Left-pads the code with zeros to three characters. For example, "7" becomes "007" and
        ' "12" becomes "012", and a three-character code gets no zeros.
        txtCode.Text = (New String("0"c, 3 - txtCode.Text.Trim.Length) & txtCode.Text)
    End Sub

    Private Sub txtCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCode.KeyPress
        If _FormTitle = "Add Size" Or _FormTitle = "Add Combination" Then
            ' Sizes and combinations accept only letters, digits and control keys such as
            ' Backspace. Other titles also accept a space. Setting Handled drops the key before it
            ' reaches the box.
            If Char.IsLetterOrDigit(e.KeyChar) = False And Char.IsControl(e.KeyChar) = False Then
                e.Handled = True
            End If
        Else
            If Char.IsLetterOrDigit(e.KeyChar) = False And Char.IsControl(e.KeyChar) = False And e.KeyChar <> " "c Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtName.Validating
        If _FormTitle = "Add Line Item" Then
            ' For line items the code is the first two characters of the name in upper case. For
            ' example, "shirts" gives "SH" and "a" gives "A". This runs each time focus leaves the
            ' name box, so it overwrites a code typed earlier.
            txtCode.Text = Mid(txtName.Text, 1, 2).ToUpper
        ElseIf _FormTitle <> "Add Size" And _FormTitle <> "Add Combination" Then
            ' For titles other than line items, sizes and combinations, the code becomes a copy of
            ' the name. Sizes and combinations keep a code typed on its own.
            txtCode.Text = txtName.Text
        End If
    End Sub

#Region "Constructor"

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

#Region "Form Properties"

    ''' <summary>
    ''' Compared against fixed strings such as "Add Size" in Load, KeyPress and Validating. A title
    ''' outside those strings gets only the default behaviour.
    ''' </summary>
    Public Property FormTitle() As String
        Get
            Return _FormTitle
        End Get
        Set(ByVal value As String)
            _FormTitle = value
        End Set
    End Property

    Private _TableName As String
    ''' <summary>
    ''' Chooses the security source in Load and is the table that every DAL call validates against
    ''' and adds to.
    ''' </summary>
    Public Property TableName() As String
        Get
            Return _TableName
        End Get
        Set(ByVal value As String)
            _TableName = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to 0 when the caller does not set it, and is passed unchanged to each of the three
    ''' DAL calls.
    ''' </summary>
    Private _LineItemID As Integer = 0
    Public Property LineItemID() As Integer
        Get
            Return _LineItemID
        End Get
        Set(ByVal value As Integer)
            _LineItemID = value
        End Set
    End Property

#End Region
End Class
