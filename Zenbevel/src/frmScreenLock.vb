Imports Model
Imports DAL
Imports Utility.Enumerations
Imports Utility.Utility

''' <summary>
''' Lock screen shown over a dimmed full-screen layer. It refuses to close until LoginUser accepts a
''' user.
''' </summary>
Public Class frmScreenLock
    ''' <summary>
    ''' This stays True until a successful unlock. While it is True, FormClosing cancels every
    ''' close.
    ''' </summary>
    Dim IsManualClose As Boolean = True 'FLAG INDICATING WHETHER THE FOR CLOSE OR NOT
    Private frmLayer As Form 'initialise a form for background opacity
    Private mobjControlList As System.Collections.Specialized.NameValueCollection

    ''' <summary>
    ''' This is the function to Login/Unlock
    ''' </summary>
    ''' <remarks></remarks>
    Private Function LoginUser() As Boolean
        Dim ObjSecurityUserDAL As SecurityUserDAL
        Try
            ObjSecurityUserDAL = New SecurityUserDAL()
            Dim LoginID As String = txtLoginID.Text
            Dim LoginPassword As String = txtLoginPassword.Text
            Dim User As SecurityUser
            User = ObjSecurityUserDAL.FindValidUser(LoginID, LoginPassword)

            ' These are captured before gObjUserInfo is replaced, so the locked session's shop
            ' carries over to the unlocking user, who keeps their own group type.
            Dim actShopID As Integer = gObjUserInfo.ShopInfo.ShopID
            Dim actShopName As String = gObjUserInfo.ShopInfo.ShopName
            Dim actShopCode As String = gObjUserInfo.ShopInfo.ShopCode
            Dim intGroupType As String = User.GroupInfo.GroupType

            Dim strVersion As String = SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")
            ' When the decrypted "Version" setting is "1", any user returned by FindValidUser
            ' unlocks, with no group or shop check.
            If strVersion = "1" Then

                gObjUserInfo = User
                gObjUserInfo.ShopInfo.ShopID = actShopID
                gObjUserInfo.ShopInfo.ShopName = actShopName
                gObjUserInfo.ShopInfo.ShopCode = actShopCode
                gObjUserInfo.GroupInfo.GroupType = intGroupType
                Return True

            End If

            ' Group types 1 and 2 can unlock each other's sessions regardless of shop.
            If (gObjUserInfo.GroupInfo.GroupType = 1 Or gObjUserInfo.GroupInfo.GroupType = 2) AndAlso (User.GroupInfo.GroupType = 1 Or User.GroupInfo.GroupType = 2) Then
                gObjUserInfo = User
                gObjUserInfo.ShopInfo.ShopID = actShopID
                gObjUserInfo.ShopInfo.ShopName = actShopName
                gObjUserInfo.ShopInfo.ShopCode = actShopCode
                gObjUserInfo.GroupInfo.GroupType = intGroupType
                Return True

            ElseIf User.ShopInfo.ShopID = gObjUserInfo.ShopInfo.ShopID And User.GroupInfo.GroupType = gObjUserInfo.GroupInfo.GroupType Then
                ' Any other user must match both the shop and the group type of the locked
                ' session.
                gObjUserInfo = User
                gObjUserInfo.ShopInfo.ShopID = actShopID
                gObjUserInfo.ShopInfo.ShopName = actShopName
                gObjUserInfo.ShopInfo.ShopCode = actShopCode
                gObjUserInfo.GroupInfo.GroupType = intGroupType
                Return True
            Else
                ' btnLogin_Click shows this as an error. The lock stays because IsManualClose is
                ' still True.
                Throw New Exception("Application Can't be Unlocked because the User belongs to a different Group/Shop.")
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ObjSecurityUserDAL = Nothing
        End Try
    End Function

    ''' <summary>
    ''' This function is exclusively to validate user if the application needs to get unlocked
    ''' </summary>
    ''' <remarks>This Function will work if username and password is correct and User belongs to the respective Group and Shop.</remarks>
    Private Function ValidateUser() As Boolean
        Dim ObjSecurityUserDAL As SecurityUserDAL
        Try
            ObjSecurityUserDAL = New SecurityUserDAL()
            Dim strVersion As String = SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")
            If strVersion = "1" Then
                Return True
            End If
            Dim LoginID As String = txtLoginID.Text
            Dim LoginPassword As String = txtLoginPassword.Text
            Dim User As SecurityUser
            User = ObjSecurityUserDAL.FindValidUser(LoginID, LoginPassword)

            Dim actShopID As Integer = gObjUserInfo.ShopInfo.ShopID
            Dim actShopName As String = gObjUserInfo.ShopInfo.ShopName
            Dim actShopCode As String = gObjUserInfo.ShopInfo.ShopCode


            'Case when the user is Administrator
            Dim GroupID As Integer = If(User.GroupInfo.GroupID = gObjUserInfo.GroupInfo.GroupID AndAlso User.ShopInfo.ShopID = gObjUserInfo.ShopInfo.ShopID, 1, 0)

            'Case when the user is Audit or Support
            Dim GroupType As Integer = If(User.GroupInfo.GroupID = gObjUserInfo.GroupInfo.GroupID AndAlso User.GroupInfo.GroupType = gObjUserInfo.GroupInfo.GroupType, 1, 0)

            If (GroupID Or GroupType) Then
                gObjUserInfo = User
                gObjUserInfo.ShopInfo.ShopID = actShopID
                gObjUserInfo.ShopInfo.ShopName = actShopName
                gObjUserInfo.ShopInfo.ShopCode = actShopCode
                Return True
            Else
                Throw New Exception("Application Can't be Unlocked because the User belongs to a different Group/Shop.")
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ObjSecurityUserDAL = Nothing
        End Try
    End Function
    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click
        Try
            Dim ctrl As System.Windows.Forms.Label
            ctrl = sender

            ' Enter in KeyDown passes btnLogin as sender, so it takes this same path.
            If ctrl.Name = btnLogin.Name Then
                If LoginUser() Then

                    AddUserFormListToHashTable()
                    ' This is cleared before Close so FormClosing lets the form and its layer
                    ' close.
                    IsManualClose = False
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                Else
                    IsManualClose = True
                End If
            End If

        Catch ex As Exception
            ' The exception text decides which box gets focus. Other errors leave focus where it
            ' was.
            If ex.Message = GetMessageString("gMsgLoginInvalid") Then
                txtLoginID.Focus()
            ElseIf ex.Message = GetMessageString("gMsgInvalidPassword") Then
                txtLoginPassword.Focus()
            End If
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub frmScreenLock_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'DO NOT CLOSE IF AN INVALID USER IS ENTERED
        If IsManualClose = True Then
            e.Cancel = True
        Else
            ' The layer is closed only here, so the dimming lasts exactly as long as the lock
            ' screen.
            frmLayer.Close() ' close the background form before closing lock screen
            frmLayer = Nothing
        End If
    End Sub
    Sub New()
        MyBase.New()

        ' The layer is shown before this form exists, so the screen is already dimmed when the
        ' lock form appears.
        frmLayer = New Form()
        frmLayer.Opacity = 0.7 ' opacity of form, 1 is max
        frmLayer.ShowInTaskbar = False ' or your form will be on their list
        frmLayer.BackColor = Color.Black ' just to make it black
        frmLayer.FormBorderStyle = Windows.Forms.FormBorderStyle.None ' try to make it appear without... yeah, sorry, borders
        frmLayer.WindowState = FormWindowState.Maximized ' well... to be sure it takes whole form.
        frmLayer.MinimumSize = frmLayer.MaximumSize ' well... to be sure that it takes the whole screen (and we don't see it the way we don't want to) ;)
        frmLayer.Show() ' we display it

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.BackColor = Color.LightBlue
        ' Matching BackColor to TransparencyKey makes the form's own background see-through,
        ' leaving only Panel1 visible over the layer.
        Me.TransparencyKey = Color.LightBlue
        Panel1.BackColor = Color.Transparent
        Me.Visible = True

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub frmScreenLock_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Prefills the locked user's login ID so only the password has to be retyped. Errors
            ' are swallowed so the form still opens.
            txtLoginID.Text = gObjUserInfo.LoginID
            txtLoginPassword.Text = ""
        Catch ex As Exception
        End Try
    End Sub
    Private Sub frmScreenLock_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Try
            ' This re-applies a transparency key on every paint so the form background stays
            ' see-through.
            Me.BackColor = Color.Black
            Me.TransparencyKey = Color.Black
            Panel1.BackColor = Color.Transparent
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmScreenLock_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' KeyPreview routes Enter from either text box here, so Enter acts like clicking
                ' the unlock image.
                btnLogin_Click(btnLogin, New EventArgs())
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
