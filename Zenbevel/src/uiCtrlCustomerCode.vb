' A user control for entering or looking up a customer code, which then exposes the matched
' customer's details as properties. A code reaches it in one of two ways. Typed text is normalised
' and matched in the Validating handler against customer tables cached in gObjMyAppHashTable.
' Alternatively, a row is picked in the frmCustomerHelp dialog, opened by F1 or the help button.
' Both paths fill the same fields (ID, name, credit limit, shop, credit flag, discount, type,
' end-date flag) and raise GetCustomer so the host form can read them. The add-customer button
' opens a creation form, reloads the cached lists and feeds the new customer's card serial back
' through Validating.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Janus.Windows.GridEX
Imports Utility
Imports DAL
Public Class uiCtrlCustomerCode

#Region "Declaration Area"
    Dim strMemberCode, strMemberSecurityCode, txtMemberSecurityCode, strMemberShipCardCode As String
    Dim intKeyCounter As Integer = 0
    ''' <summary>
    ''' Selects the input mask that SetCustomerMask applies: "###-######-##" for NewCards and
    ''' "######-##" for OldCards.
    ''' </summary>
    Public Enum CardsFromat
        NewCards = 0
        OldCards = 1
    End Enum
    Private _ScanningMode As CardsFromat = CardsFromat.OldCards
    Private _HelpKeyPressed As Boolean = False
    Private _EnableSecurity As Boolean = False
#End Region

#Region "Properties"
    ''' <summary>
    ''' The setter only resets the text box colour and stores the value; the mask itself is set by
    ''' SetCustomerMask, not here.
    ''' </summary>
    Public Property ScanningMode() As CardsFromat
        Get
            Return _ScanningMode
        End Get
        Set(ByVal Value As CardsFromat)
            If Value = CardsFromat.OldCards Then
                txtCustomerCode.BackColor = Color.White
            ElseIf Value = CardsFromat.NewCards Then
                txtCustomerCode.BackColor = Color.White
                Try
                Catch ex As Exception
                End Try

            End If
            _ScanningMode = Value
        End Set
    End Property
    Public Property HelpKeyPressed() As Boolean
        Get
            Return _HelpKeyPressed
        End Get
        Set(ByVal value As Boolean)
            _HelpKeyPressed = value
        End Set
    End Property
    ''' <summary>
    ''' When True, F1 in the text box is swallowed and the help dialog does not open (see
    ''' txtCustomerCode_KeyDown).
    ''' </summary>
    Public Property EnableSecurity() As Boolean
        Get
            Return _EnableSecurity
        End Get
        Set(ByVal Value As Boolean)
            _EnableSecurity = Value
        End Set
    End Property
    ''' <summary>
    ''' Raised for Enter pressed in the text box, and again after a help pick, with the text box as
    ''' sender.
    ''' </summary>
    Public Event KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    Dim _text As String = String.Empty
    ''' <summary>
    ''' Keeps its own copy of the last resolved code, separate from txtCustomerCode.Text. Validating
    ''' compares the two to skip a repeat lookup. Setting it writes both, so assigning "" also
    ''' empties the box.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal Value As String)
            _text = Value
            txtCustomerCode.Text = Value
        End Set
    End Property
    Dim _Tag As String
    ''' <summary>
    ''' A string Tag that is mirrored onto the text box's Tag.
    ''' </summary>
    Public Overloads Property Tag() As String
        Get
            Return _Tag
        End Get
        Set(ByVal Value As String)
            _Tag = Value
            txtCustomerCode.Tag = Value
        End Set
    End Property
    Dim _CustomerID As Integer
    Public Property CustomerID() As Integer
        Get
            Return _CustomerID
        End Get
        Set(ByVal Value As Integer)
            _CustomerID = Value
        End Set
    End Property

    Dim _CustomerName As String
    Public Property CustomerName() As String
        Get
            Return _CustomerName
        End Get
        Set(ByVal Value As String)
            _CustomerName = Value
        End Set
    End Property

    Dim _CustomerCreditLimit As Long
    Public Property CustomerCreditLimit() As Long
        Get
            Return _CustomerCreditLimit
        End Get
        Set(ByVal Value As Long)
            _CustomerCreditLimit = Value
        End Set
    End Property

    Dim _ShowOnlyCreditCustomers As Boolean
    Public Property ShowOnlyCreditCustomers() As Boolean
        Get
            Return _ShowOnlyCreditCustomers
        End Get
        Set(ByVal Value As Boolean)
            _ShowOnlyCreditCustomers = Value
        End Set
    End Property

    Dim _DiscountPercentage As Double
    Public Property DiscountPercentage() As Double
        Get
            Return _DiscountPercentage
        End Get
        Set(ByVal Value As Double)
            _DiscountPercentage = Value
        End Set
    End Property

    Dim _MobilePhone As String
    Public Property MobilePhone() As String
        Get
            Return _MobilePhone
        End Get
        Set(ByVal Value As String)
            _MobilePhone = Value
        End Set
    End Property

    Dim _IsShopUser As Boolean = False
    Public Property IsShopUser() As Boolean
        Get
            Return _IsShopUser
        End Get
        Set(ByVal Value As Boolean)
            _IsShopUser = Value
            ' The add button first follows the flag. It is then forced on when the decrypted
            ' "Version" configuration value equals "1". Any failure reading or decrypting that
            ' value is ignored and leaves the flag-based state.
            btnAddCustomer.Enabled = Value

            Try
                Dim strVersion As String = Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("Version"), Utility.Utility.SymmetricEncryption.mconEncryptionKey)
                If strVersion = "1" Then
                    btnAddCustomer.Enabled = True
                End If
            Catch ex As Exception

            End Try

        End Set
    End Property

    Dim _CustomerTypeID As Integer
    Public Property CustomerTypeID() As Integer
        Get
            Return _CustomerTypeID
        End Get
        Set(ByVal Value As Integer)
            _CustomerTypeID = Value
        End Set
    End Property

    Dim _isCreditAllow As Boolean
    Public Property isCreditAllow() As Boolean
        Get
            Return _isCreditAllow
        End Get
        Set(ByVal Value As Boolean)
            _isCreditAllow = Value
        End Set
    End Property

    Dim _HaveEndDate As Boolean
    Public Property HaveEndDate() As Boolean
        Get
            Return _HaveEndDate
        End Get
        Set(ByVal Value As Boolean)
            _HaveEndDate = Value
        End Set
    End Property
    Dim _FilterByShopID As Integer
    Public Property FilterByShopID() As Integer
        Get
            Return _FilterByShopID
        End Get
        Set(ByVal Value As Integer)
            _FilterByShopID = Value
        End Set
    End Property


    Dim _SelectedCustomerShopID As Integer
    Public Property SelectedCustomerShopID() As Integer
        Get
            Return _SelectedCustomerShopID
        End Get
        Set(ByVal Value As Integer)
            _SelectedCustomerShopID = Value
        End Set
    End Property

    Dim _ShowAddCustomer As Boolean = False
    Public Property ShowAddCustomer() As Boolean
        Get
            Return _ShowAddCustomer
        End Get
        Set(ByVal Value As Boolean)
            ' The add and help buttons are shown alternately, never both.
            _ShowAddCustomer = Value
            btnAddCustomer.Visible = Value
            btnHelp.Visible = Not Value

        End Set
    End Property
#End Region

#Region "User Defined Function"

    ''' <summary>
    ''' Opens the help dialog filtered by shop and credit setting. The dialog hands back the chosen
    ''' GridEXRow in its Tag, or Nothing when no row is chosen. Cells are read by position: 0 ID, 1
    ''' shop, 2 customer no, 3 name, 5 credit limit, 6 credit flag, 7 discount, 9 type, 10 end date.
    ''' These are the positions Validating reads from its DataView. MobilePhone is not set on this
    ''' path.
    ''' </summary>
    Private Sub ShowHelp()
        Dim objfrmCustomerHelp As frmCustomerHelp
        Dim strWhereTounch As String
        Try
            ' Show Customer help
            objfrmCustomerHelp = New frmCustomerHelp
            strWhereTounch = ""

            ApplyStyleSheet(objfrmCustomerHelp, objfrmCustomerHelp.Name, "Form")
            objfrmCustomerHelp.FilterByShopID = _FilterByShopID
            objfrmCustomerHelp.ShowOnlyCreditCustomers = _ShowOnlyCreditCustomers
            objfrmCustomerHelp.ShowDialog()
            If Not objfrmCustomerHelp.Tag Is Nothing Then
                '' retrieve the CustomerID
                Text = IIf(IsDBNull(DirectCast(objfrmCustomerHelp.Tag, Janus.Windows.GridEX.GridEXRow).Cells(2).Value), "", DirectCast(objfrmCustomerHelp.Tag, Janus.Windows.GridEX.GridEXRow).Cells(2).Value)
                CustomerID = DirectCast(objfrmCustomerHelp.Tag, Janus.Windows.GridEX.GridEXRow).Cells(0).Value
                CustomerName = DirectCast(objfrmCustomerHelp.Tag, Janus.Windows.GridEX.GridEXRow).Cells(3).Value
                ' Val reads the leading number of the text, so "250" gives 250 and an empty cell
                ' gives 0.
                CustomerCreditLimit = Val("" & DirectCast(objfrmCustomerHelp.Tag, Janus.Windows.GridEX.GridEXRow).Cells(5).Value.ToString)
                SelectedCustomerShopID = DirectCast(objfrmCustomerHelp.Tag, Janus.Windows.GridEX.GridEXRow).Cells(1).Value
                ' An empty cell gives False; any other text is converted implicitly to Boolean, so
                ' "True" gives True.
                isCreditAllow = IIf(DirectCast(objfrmCustomerHelp.Tag, Janus.Windows.GridEX.GridEXRow).Cells(6).Value.ToString = "", False, DirectCast(objfrmCustomerHelp.Tag, Janus.Windows.GridEX.GridEXRow).Cells(6).Value.ToString)

                DiscountPercentage = Val("" & DirectCast(objfrmCustomerHelp.Tag, Janus.Windows.GridEX.GridEXRow).Cells(7).Value.ToString)
                CustomerTypeID = Val("" & DirectCast(objfrmCustomerHelp.Tag, Janus.Windows.GridEX.GridEXRow).Cells(9).Value.ToString)
                ' Any non-null value in cell 10 counts as an end date.
                HaveEndDate = IIf(IsDBNull(DirectCast(objfrmCustomerHelp.Tag, Janus.Windows.GridEX.GridEXRow).Cells(10).Value), False, True)
                ' A terminated member is rejected. The box is cleared and Validating is re-run on
                ' it, so the fields are resolved from the empty box instead of the picked row. An
                ' empty box never shows the invalid-code message. The early return skips both
                ' GetCustomer and the synthetic Enter below.
                If HaveEndDate = True Then
                    ShowInformationMessage("Member is terminated!")
                    txtCustomerCode.Clear()
                    txtCustomerCode_Validating(txtCustomerCode, New System.ComponentModel.CancelEventArgs)
                    Return
                End If
                ' when ever a customer item has slect we have to call the event handler so that we can easily asssign/reflect its information to the controls
                RaiseEvent GetCustomer(Me)
                ' A synthetic Enter KeyDown lets the host handle a pick the same way as a typed
                ' code confirmed with Enter.
                Dim ex As New KeyEventArgs(Keys.Enter)
                RaiseEvent KeyDown(txtCustomerCode, ex)
            End If


        Catch ex As Exception
            Throw ex
        Finally
            ' The dialog is disposed whether the pick succeeded, was empty or threw.
            If objfrmCustomerHelp IsNot Nothing Then objfrmCustomerHelp.Dispose()
        End Try
    End Sub
#End Region

#Region "Events"
    Public Delegate Sub Customer(ByVal sender As uiCtrlCustomerCode)
    ''' <summary>
    ''' Raised after every Validating pass, found or not, and after a successful help pick. Handlers
    ''' read the control's properties for the result.
    ''' </summary>
    Public Event GetCustomer As Customer
    ''' <summary>
    ''' Handles key presses on both the text box and the control itself. F1 opens help unless
    ''' EnableSecurity is set, Enter is forwarded through the public KeyDown event, and other keys
    ''' are ignored.
    ''' </summary>
    Private Sub txtCustomerCode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCustomerCode.KeyDown, MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            If Me.EnableSecurity Then
                e.Handled = True
                txtCustomerCode.Focus()
                Return
            Else
                ShowHelp()
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            RaiseEvent KeyDown(sender, e)
        End If
    End Sub
    Private Sub txtCustomerCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCustomerCode.KeyPress
        Try
     
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub txtCustomerCode_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomerCode.Resize
        ' Keeps the control exactly as tall as its text box.
        Me.Height = txtCustomerCode.Size.Height
    End Sub
    ''' <summary>
    ''' Public so that ShowHelp and btnAddCustomer_Click can call it directly to force a lookup. It
    ''' never sets e.Cancel, so focus always moves on.
    ''' </summary>
    Public Sub txtCustomerCode_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCustomerCode.Validating
        Dim strCardSerial As String = ""
        Dim blnFound As Boolean = False
        ' No lookup or event occurs when the box still shows the last resolved code. For example,
        ' Text "123456-78" with the box holding " 123456-78 " exits here.
        If Text.Trim.Length > 0 And Text.Trim = txtCustomerCode.Text.Trim Then Exit Sub


        Dim dtCustomer As New DataTable
        Dim dvData As New DataView

        dtCustomer = gObjMyAppHashTable.Item(EnumHashTableKeyConstants.CustomerTable.ToString())

        ' Normalises scanned input. With IsMembershipSecurity "True", an 11-character code keeps
        ' its first 9 characters. Otherwise "12345678" (8 characters) becomes "123456-78", and an
        ' 11-character code keeps its first 9.
        If (IIf(GetSystemConfigurationValue("IsMembershipSecurity") = "True", True, False) = True) And Len(txtCustomerCode.Text.Trim) = 11 Then
            txtCustomerCode.Text = Microsoft.VisualBasic.Left(txtCustomerCode.Text, 9)
        ElseIf (IIf(GetSystemConfigurationValue("IsMembershipSecurity") = "True", True, False) = False) Then
            If Len(txtCustomerCode.Text.Trim) = 8 Then
                strCardSerial = Microsoft.VisualBasic.Left(txtCustomerCode.Text, 6)
                strCardSerial = strCardSerial & "-" & Microsoft.VisualBasic.Right(txtCustomerCode.Text, 2)
                txtCustomerCode.Text = strCardSerial
            ElseIf Len(txtCustomerCode.Text.Trim) = 11 Then
                txtCustomerCode.Text = Microsoft.VisualBasic.Left(txtCustomerCode.Text, 9)
            End If
        End If

        ' With security on, a 12-character code with 5 characters after its first dash is cut to
        ' 9: "123456-78901" becomes "123456-78".
        If (IIf(GetSystemConfigurationValue("IsMembershipSecurity") = "True", True, False) = True) And Len(txtCustomerCode.Text.Trim) = 12 And Len(Microsoft.VisualBasic.Right(txtCustomerCode.Text.Trim().Replace("'", "''").ToString(), Len(txtCustomerCode.Text.Trim().Replace("'", "''").ToString()) - InStr(txtCustomerCode.Text.Trim().Replace("'", "''").ToString(), "-"))) = 5 Then
            txtCustomerCode.Text = Microsoft.VisualBasic.Left(txtCustomerCode.Text, 9)
        End If


        Dim CustomerCode As String = String.Empty
        ' Single quotes are doubled so the code can sit inside the quoted filter literal below.
        CustomerCode = txtCustomerCode.Text.Trim().Replace("'", "''").ToString()
        ' Codes of up to 12 characters are passed through CustomerDAL.GetPrevCustomerCode, and its
        ' result becomes the lookup key. Longer codes are used as typed.
        If Len(txtCustomerCode.Text.Trim().Replace("'", "''").ToString()) <= 12 Then
            Dim objDAL As New DAL.CustomerDAL
            CustomerCode = objDAL.GetPrevCustomerCode(txtCustomerCode.Text.Trim().Replace("'", "''").ToString())
        End If
        ' With security on, the lookup uses CustomerTable_Senatary; otherwise it uses
        ' CustomerTablebyShopID. The filter matches the exact customer number, adds the shop when
        ' FilterByShopID > 0, and adds a credit-only test when requested. For example, "123456-78"
        ' with shop 3 and credit-only gives "[Customer No] = '123456-78' AND [Shop ID] =3 AND
        ' [Allow Credit] = True ".
        If (IIf(GetSystemConfigurationValue("IsMembershipSecurity") = "True", True, False) = True) Then
            dvData = GetFilterDataFromDataTable(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.CustomerTable_Senatary.ToString), "[Customer No] = '" & CustomerCode & "'" & IIf(_FilterByShopID > 0, " AND [Shop ID] =" & _FilterByShopID & "", "") & IIf(_ShowOnlyCreditCustomers, " AND [Allow Credit] = True ", ""), "")
        Else
            dvData = GetFilterDataFromDataTable(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.CustomerTablebyShopID.ToString), "[Customer No] = '" & CustomerCode & "'" & IIf(_FilterByShopID > 0, " AND [Shop ID] =" & _FilterByShopID & "", "") & IIf(_ShowOnlyCreditCustomers, " AND [Allow Credit] = True ", ""), "")
        End If


        ' On no match, the message appears only when the box holds something other than a lone
        ' "-". Every field is reset, and setting Text to "" also empties the box.
        If (dvData.Count <= 0) Then
            If Me.txtCustomerCode.Text.Length > 0 AndAlso txtCustomerCode.Text.ToString.Trim <> "-" Then
                MsgBox("Invalid Customer Code")
            End If
            CustomerID = 0
            Text = ""
            CustomerName = ""
            CustomerCreditLimit = 0
            SelectedCustomerShopID = 0
            isCreditAllow = False
            DiscountPercentage = 0
            _MobilePhone = String.Empty
            CustomerTypeID = 0
            HaveEndDate = False
        Else
            ' Only the first matching row is used. Columns are read by the same positions as
            ' ShowHelp, except the phone, which is read by name.
            blnFound = True
            ' The full customer number, as a pick in the help dialog sets it.
            Text = dvData(0)(2).ToString
            CustomerID = dvData(0)(0).ToString
            CustomerName = dvData(0)(3).ToString
            CustomerCreditLimit = Val(dvData(0)(5).ToString)
            SelectedCustomerShopID = dvData(0)(1).ToString
            ' A null credit flag gives False; otherwise its text, such as "True", is converted
            ' with CType.
            If Not IsDBNull(dvData(0)(6)) Then
                isCreditAllow = CType(dvData(0)(6).ToString, Boolean)
            Else
                isCreditAllow = False
            End If
            DiscountPercentage = Val(dvData(0)(7).ToString)
            _MobilePhone = dvData(0)("Phone Mobile").ToString

            CustomerTypeID = Val(dvData(0)(9).ToString)
            ' Unlike ShowHelp, a member with an end date is still accepted here; only the
            ' HaveEndDate flag records it.
            HaveEndDate = IIf(IsDBNull(dvData(0)(10)), False, True)
        End If
        ' when ever a customer item has slect we have to call the event handler so that we can easily asssign/reflect its information to the controls
        RaiseEvent GetCustomer(Me)
    End Sub
#End Region
    ''' <summary>
    ''' Routes through the KeyDown handler with a synthetic F1, so the EnableSecurity check applies
    ''' to the button as well.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click

        Try
            Dim obj As New KeyEventArgs(Keys.F1)
            Me.txtCustomerCode_KeyDown(Keys.F1, obj)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Hides the base Focus and moves focus straight to the text box.
    ''' </summary>
    Public Sub [Focus]()
        txtCustomerCode.Focus()
    End Sub

    ''' <summary>
    ''' Opens the member creation form, then reloads the cached customer lists. It then looks up the
    ''' new customer by NewCustomerID in the current user's shop and resolves its card serial
    ''' through Validating.
    ''' </summary>
    Private Sub btnAddCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCustomer.Click
        Try
            'Shows member creation form
            Dim frmMemberCreation As New frmHelpAddNewCustomer
            frmMemberCreation.ShowInTaskbar = False
            ApplyStyleSheet(frmMemberCreation, frmMemberCreation.Name, "Form")
            frmMemberCreation.ShowDialog()
            Try

                ShowProgressBar("Refreshing Customer's collection", Me)
                ' Lets the progress bar paint before the reload blocks the UI thread.
                Application.DoEvents()
                AddCustomerListToHashTable()
                ' The security setting picks which second list to reload, matching the table
                ' Validating will read.
                If (IIf(GetSystemConfigurationValue("IsMembershipSecurity") = "True", True, False) = True) Then
                    AddCustomerListWithSecurityCodeToHashTable()
                Else
                    AddCustomerListToHashTableForH02()
                End If
            Catch ex As Exception
                ShowErrorMessage(ex.Message)
            Finally
                EndProgressBar(Nothing)
            End Try
            Dim strCardSerial As String
            Dim dvCustomer As DataView = GetFilterDataFromDataTable(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.CustomerTable.ToString), "[shop id] = " & gObjUserInfo.ShopInfo.ShopID & " AND [Customer ID] = " & frmMemberCreation.NewCustomerID, "")
            ' Disposed only after NewCustomerID has been read into the filter above.
            frmMemberCreation.Dispose()
            ' When no row matches, the box and fields stay as they were.
            If Not IsNothing(dvCustomer) AndAlso dvCustomer.Count > 0 Then
                ' A 16-character Customer No is reduced to characters 5–10, a dash, then
                ' characters 15–16. That gives the 9-character "######-##" shape, which Validating
                ' below resolves. A shorter one (a one-digit percentage code) gives the same shape
                ' from characters 5–10 and its last two characters.
                If Len(dvCustomer(0)("Customer No").ToString) = 16 Then
                    strCardSerial = Mid(dvCustomer(0)("Customer No").ToString, 5, 6)
                    strCardSerial = strCardSerial & "-" & Mid(dvCustomer(0)("Customer No").ToString.Trim, 15, 2)
                    txtCustomerCode.Text = strCardSerial
                Else
                    strCardSerial = Mid(dvCustomer(0)("Customer No").ToString, 5, 6) & "-" & Microsoft.VisualBasic.Right(dvCustomer(0)("Customer No").ToString.Trim, 2)
                End If
                txtCustomerCode.Text = strCardSerial
                ' Validating is called directly so the new serial is resolved and GetCustomer
                ' raised at once. If Text already equals the serial, Validating returns without a
                ' lookup.
                Dim objCancelEventArgs As New CancelEventArgs(False)
                txtCustomerCode_Validating(txtCustomerCode, objCancelEventArgs)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' Applies the mask matching the current ScanningMode to the text box.
    ''' </summary>
    Private Function SetCustomerMask() As String
        If Me.ScanningMode = CardsFromat.NewCards Then

            Me.txtCustomerCode.Mask = "###-######-##"
        ElseIf Me.ScanningMode = CardsFromat.OldCards Then

            Me.txtCustomerCode.Mask = "######-##"
        End If

    End Function
End Class
