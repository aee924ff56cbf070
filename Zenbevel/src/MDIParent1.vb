#Region "Imports Statements"

Imports System.Configuration
Imports DAL
Imports Utility
Imports Utility.Utility

#End Region

''' <summary>
''' The main window. frmLogin builds it after a good login, calls SetMenusAsPerVersion, applies the
''' replication rules to its menus and shows it. Every screen opens inside it through ShowForm.
''' The menu has one top menu per screen group; each group's items are added at construction by
''' that group's part file (MDIParent1.Configuration.vb ... MDIParent1.Administration.vb), so this
''' frame names none of the group screens.
''' </summary>
Public Class MDIParent1

#Region "Declarations"

    ''' <summary>
    ''' True while FillShops binds ddlShop, so the selection made by the binding does not change the
    ''' user's shop.
    ''' </summary>
    Private mblnFillingShops As Boolean = False

    ''' <summary>
    ''' Buttons of the group's customised toolbar (tblCustomToolbar), added after tsSeparator2.
    ''' </summary>
    Private mobjCustomButtons As New List(Of ToolStripButton)

#End Region

#Region "Screen Group Hooks"

    ' Each hook is implemented in the part file of its screen group and adds that group's items to
    ' its top menu. A hook whose part file is not in the build is dropped by the compiler, and its
    ' empty top menu is hidden.

    ''' <summary>MDIParent1.Configuration.vb: mnuConfiguration and mnuSecurityToolStrip.</summary>
    Partial Private Sub AddMenuConfiguration()
    End Sub

    ''' <summary>MDIParent1.Products.vb: mnuInventoryMgmt (products, prices and discounts).</summary>
    Partial Private Sub AddMenuProducts()
    End Sub

    ''' <summary>MDIParent1.Purchasing.vb: mnuSupplier (purchasing and suppliers).</summary>
    Partial Private Sub AddMenuPurchasing()
    End Sub

    ''' <summary>MDIParent1.StockTransfers.vb: mnuStockTransfers (stock transfers, warehouse and orders).</summary>
    Partial Private Sub AddMenuStockTransfers()
    End Sub

    ''' <summary>MDIParent1.PointOfSale.vb: mnuPointOfSale.</summary>
    Partial Private Sub AddMenuPointOfSale()
    End Sub

    ''' <summary>MDIParent1.Customers.vb: mnuCustomers (customers and membership).</summary>
    Partial Private Sub AddMenuCustomers()
    End Sub

    ''' <summary>MDIParent1.StockAudit.vb: mnuStockAudit (stock audit and inventory).</summary>
    Partial Private Sub AddMenuStockAudit()
    End Sub

    ''' <summary>MDIParent1.ShopAccounts.vb: mnuAccounts (shop accounts and cash).</summary>
    Partial Private Sub AddMenuShopAccounts()
    End Sub

    ''' <summary>MDIParent1.Reports.vb: mnuReports (sales and stock reports).</summary>
    Partial Private Sub AddMenuReports()
    End Sub

    ''' <summary>MDIParent1.Administration.vb: mnuDatabase and its mnuReplication submenu.</summary>
    Partial Private Sub AddMenuAdministration()
    End Sub

    ''' <summary>MDIParent1.Configuration.vb: opens frmShopMessages for ShopMessagesToolStripMenuItem.</summary>
    Partial Private Sub OpenShopMessages()
    End Sub

    ''' <summary>MDIParent1.Welcome.vb: adds the welcome screen's item to mnuWindow.</summary>
    Partial Private Sub AddMenuWelcome()
    End Sub

    ''' <summary>MDIParent1.Welcome.vb: shows frmWelcome when the window opens.</summary>
    Partial Private Sub ShowWelcomeScreen()
    End Sub

#End Region

#Region "Constructor"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Only menu items are built here. No data is read, because other screens also create this
        ' form (My.Forms.MDIParent1.Name, frmLangScript reading the menu) without showing it.
        AddMenuConfiguration()
        AddMenuProducts()
        AddMenuPurchasing()
        AddMenuStockTransfers()
        AddMenuPointOfSale()
        AddMenuCustomers()
        AddMenuStockAudit()
        AddMenuShopAccounts()
        AddMenuReports()
        AddMenuAdministration()
        AddMenuWelcome()
        HideEmptyMenus()

    End Sub

#End Region

#Region "Menu Building"

    ''' <summary>
    ''' Adds an item that opens a screen as a child of this window. strFormName is the screen's
    ''' Name, the key of its rights (tblSecurityForm.Form_Name_New); the item carries it in Tag so
    ''' ApplyMenuRights can enable it. The screen is made only when the item is clicked.
    ''' </summary>
    Private Function AddFormMenuItem(ByVal objMenu As ToolStripMenuItem, ByVal strFormName As String, ByVal strText As String, ByVal objNewForm As Func(Of Form)) As ToolStripMenuItem
        Dim objItem As New ToolStripMenuItem(strText)
        objItem.Name = "mnu" & IIf(strFormName.StartsWith("frm"), strFormName.Substring(3), strFormName)
        objItem.Tag = strFormName
        AddHandler objItem.Click, Sub(sender As Object, e As EventArgs) OpenMenuForm(objNewForm)
        objMenu.DropDownItems.Add(objItem)
        Return objItem
    End Function

    Private Sub AddMenuSeparator(ByVal objMenu As ToolStripMenuItem)
        objMenu.DropDownItems.Add(New ToolStripSeparator)
    End Sub

    ''' <summary>
    ''' Makes the screen of a menu item and shows it. Errors from the screen's constructor are shown
    ''' as a message.
    ''' </summary>
    Private Sub OpenMenuForm(ByVal objNewForm As Func(Of Form))
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowForm(objNewForm(), False, False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Hides the replication submenu and the top menus whose group adds no items to this build.
    ''' </summary>
    Private Sub HideEmptyMenus()
        mnuReplication.Available = mnuReplication.DropDownItems.Count > 0
        For Each objTop As ToolStripItem In MenuStrip.Items
            Dim objMenu As ToolStripMenuItem = TryCast(objTop, ToolStripMenuItem)
            If objMenu Is Nothing OrElse objMenu Is mnuWindow Then Continue For
            Dim blnHasItems As Boolean = False
            For Each objChild As ToolStripItem In objMenu.DropDownItems
                If objChild.Available AndAlso Not TypeOf objChild Is ToolStripSeparator Then blnHasItems = True
            Next
            objMenu.Available = blnHasItems
        Next
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Opens a screen as a child of this window. If a screen of the same Name is already open it is
    ''' brought to the front and the copy passed in is dropped. blnShowModal shows the screen as a
    ''' dialog instead; blnMaximized opens the child maximized.
    ''' </summary>
    Public Sub ShowForm(ByVal objForm As Form, Optional ByVal blnShowModal As Boolean = False, Optional ByVal blnMaximized As Boolean = False)
        If objForm Is Nothing Then Exit Sub

        For Each objOpenForm As Form In Me.MdiChildren
            If objOpenForm.Name = objForm.Name Then
                If objOpenForm IsNot objForm Then objForm.Dispose()
                If objOpenForm.WindowState = FormWindowState.Minimized Then objOpenForm.WindowState = FormWindowState.Normal
                objOpenForm.Activate()
                objOpenForm.BringToFront()
                Exit Sub
            End If
        Next

        ApplyStyleSheet(objForm, objForm.Name, "Form")
        If blnShowModal Then
            objForm.StartPosition = FormStartPosition.CenterScreen
            objForm.ShowDialog(Me)
            Exit Sub
        End If

        objForm.MdiParent = Me
        If blnMaximized Then objForm.WindowState = FormWindowState.Maximized
        objForm.Show()
        objForm.BringToFront()
    End Sub

    ''' <summary>
    ''' Sets the menus for the licensed edition and the logged-in user. The personal edition (the
    ''' decrypted "Version" setting "1") has no replication. Each screen item is enabled only when
    ''' the user's group holds rights on that screen.
    ''' </summary>
    Public Sub SetMenusAsPerVersion()
        Try
            Dim strVersion As String = SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")
            mnuReplication.Enabled = (strVersion <> "1")
        Catch ex As Exception
            ' A "Version" setting that cannot be read counts as the personal edition.
            mnuReplication.Enabled = False
        End Try
        ApplyMenuRights()
        SetProductInformation()
    End Sub

    ''' <summary>
    ''' Shows the edition, user, shop, server and date in the status strip and the title. The
    ''' screens call it again after the screen lock, when another user may have logged in.
    ''' </summary>
    Public Sub SetProductInformation()
        Try
            Dim strEdition As String
            Try
                Select Case SymmetricEncryption.Decrypt(GetSystemConfigurationValue("Version"), "f")
                    Case "1" : strEdition = gStrMsgPersonalEdition
                    Case "2" : strEdition = gStrMsgProfessionalEdition
                    Case Else : strEdition = gStrMsgEnterPriseEdition
                End Select
            Catch ex As Exception
                strEdition = ""
            End Try
            lblProduct.Text = Trim(strEdition & " " & Application.ProductVersion) & IIf(IsTrialVersion, " (Trial)", "")

            lblServer.Text = "Server: " & ConfigurationManager.AppSettings("StrDBServerName") & " / " & ConfigurationManager.AppSettings("StrDBName")

            If gObjUserInfo Is Nothing Then Exit Sub
            lblUser.Text = "User: " & gObjUserInfo.UserName
            If gObjUserInfo.ShopInfo.ShopID = 0 Then
                lblShop.Text = "Shop:"
                Me.Text = "Zenbevel" & IIf(IsTrialVersion, " (Trial)", "")
            Else
                lblShop.Text = "Shop: [" & gObjUserInfo.ShopInfo.ShopCode & "] " & gObjUserInfo.ShopInfo.ShopName
                ' Built whole: under Mono, Text read back holds the maximized child's name too.
                Me.Text = "Zenbevel - " & gObjUserInfo.ShopInfo.ShopName & IIf(IsTrialVersion, " (Trial)", "")
            End If
            lblDate.Text = "Date: " & Format(CBOCollectionDAL.GetServerDateTime, "dd-MMM-yyyy")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shop messages screen. frmShowLoginMessages calls it when its text is double
    ''' clicked.
    ''' </summary>
    Public Sub ShopMessagesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShopMessagesToolStripMenuItem.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            OpenShopMessages()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Rights"

    ''' <summary>
    ''' Enables each screen item (an item whose Tag holds a screen name) by the user's rights, and
    ''' the customised toolbar buttons with the items they stand for. Top menus and submenus are
    ''' left as they are, since frmLogin sets some of them after SetMenusAsPerVersion.
    ''' </summary>
    Private Sub ApplyMenuRights()
        For Each objTop As ToolStripItem In MenuStrip.Items
            ApplyMenuRights(objTop)
        Next
        For Each objButton As ToolStripButton In mobjCustomButtons
            objButton.Enabled = IsMenuItemOpen(CType(objButton.Tag, ToolStripMenuItem))
        Next
    End Sub

    Private Sub ApplyMenuRights(ByVal objItem As ToolStripItem)
        Dim objMenu As ToolStripMenuItem = TryCast(objItem, ToolStripMenuItem)
        If objMenu Is Nothing Then Exit Sub
        If TypeOf objMenu.Tag Is String Then
            objMenu.Enabled = HasFormRight(CStr(objMenu.Tag))
        End If
        For Each objChild As ToolStripItem In objMenu.DropDownItems
            ApplyMenuRights(objChild)
        Next
    End Sub

    ''' <summary>
    ''' The rights check the screens make before opening another screen (frmDefProduct,
    ''' uiCtrlAddSupplier): CanUserViewThisForm with the screen's Name, here without its message.
    ''' </summary>
    Private Function HasFormRight(ByVal strFormName As String) As Boolean
        Try
            Return CanUserViewThisForm(strFormName, False)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True when the item and every menu above it are enabled and shown.
    ''' </summary>
    Private Function IsMenuItemOpen(ByVal objItem As ToolStripItem) As Boolean
        If objItem Is Nothing Then Return False
        Do While objItem IsNot Nothing
            If Not objItem.Enabled OrElse Not objItem.Available Then Return False
            objItem = objItem.OwnerItem
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Finds the menu item that opens the screen named strFormName.
    ''' </summary>
    Private Function FindFormMenuItem(ByVal objItems As ToolStripItemCollection, ByVal strFormName As String) As ToolStripMenuItem
        For Each objItem As ToolStripItem In objItems
            Dim objMenu As ToolStripMenuItem = TryCast(objItem, ToolStripMenuItem)
            If objMenu Is Nothing Then Continue For
            If TypeOf objMenu.Tag Is String AndAlso String.Equals(CStr(objMenu.Tag), strFormName, StringComparison.OrdinalIgnoreCase) Then Return objMenu
            Dim objFound As ToolStripMenuItem = FindFormMenuItem(objMenu.DropDownItems, strFormName)
            If objFound IsNot Nothing Then Return objFound
        Next
        Return Nothing
    End Function

#End Region

#Region "Shops"

    ''' <summary>
    ''' Fills ddlShop with the shops the user may work for (SecurityUserDAL.GetUserShops) and selects
    ''' the user's shop. Users of group types 1 and 2 choose among several shops; for others the
    ''' list stays hidden until a screen asks for a shop (gMsgNoShopSelected).
    ''' </summary>
    Private Sub FillShops()
        Try
            mblnFillingShops = True
            Dim dtShops As DataTable = New SecurityUserDAL().GetUserShops(gObjUserInfo)
            ddlShop.ComboBox.DisplayMember = "Shop"
            ddlShop.ComboBox.ValueMember = "Shop ID"
            ddlShop.ComboBox.DataSource = dtShops
            ddlShop.SelectedIndex = -1
            For intIndex As Integer = 0 To dtShops.Rows.Count - 1
                If CInt(dtShops.Rows(intIndex)("Shop ID")) = gObjUserInfo.ShopInfo.ShopID Then
                    ddlShop.SelectedIndex = intIndex
                    Exit For
                End If
            Next
            ddlShop.Visible = gObjUserInfo.GroupInfo.GroupType = 1 OrElse gObjUserInfo.GroupInfo.GroupType = 2 OrElse gObjUserInfo.ShopInfo.ShopID = 0
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            mblnFillingShops = False
        End Try
        lblShopCaption.Available = ddlShop.Available
    End Sub

    ''' <summary>
    ''' The chosen shop becomes the user's shop for every screen opened or saved afterwards.
    ''' </summary>
    Private Sub ddlShop_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlShop.SelectedIndexChanged
        Try
            If mblnFillingShops OrElse ddlShop.SelectedIndex < 0 Then Exit Sub
            Dim objRow As DataRowView = CType(ddlShop.SelectedItem, DataRowView)
            gObjUserInfo.ShopInfo.ShopID = CInt(objRow("Shop ID"))
            gObjUserInfo.ShopInfo.ShopName = objRow("Shop Name").ToString
            gObjUserInfo.ShopInfo.ShopCode = objRow("Shop Code").ToString
            SetProductInformation()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub ddlShop_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlShop.VisibleChanged
        lblShopCaption.Available = ddlShop.Available
    End Sub

#End Region

#Region "Customised Toolbar"

    ''' <summary>
    ''' Adds the buttons that Toolbar Customization saved for the user's group. A button opens the
    ''' screen of the menu item with the same screen name, and is enabled only while that item is.
    ''' </summary>
    Private Sub LoadCustomToolbar()
        Try
            For Each objButton As ToolStripButton In mobjCustomButtons
                tsMain.Items.Remove(objButton)
                objButton.Dispose()
            Next
            mobjCustomButtons.Clear()
            If gObjUserInfo Is Nothing Then Exit Sub

            Dim dtButtons As DataTable = New ToolBarCustomizationDAL().GetAllRecords(gObjUserInfo.GroupInfo.GroupID)
            For Each objRow As DataRow In dtButtons.Rows
                If IsDBNull(objRow("Status")) OrElse Not CBool(objRow("Status")) Then Continue For

                Dim objButton As New ToolStripButton(objRow("Caption").ToString)
                objButton.Name = "tsbCustom" & objRow("button_index").ToString
                objButton.ToolTipText = objRow("ToolTip").ToString
                objButton.Tag = FindFormMenuItem(MenuStrip.Items, objRow("Link_screen_name").ToString)
                If Not IsDBNull(objRow("Image")) Then
                    Try
                        objButton.Image = Image.FromStream(New IO.MemoryStream(CType(objRow("Image"), Byte())))
                        objButton.TextImageRelation = TextImageRelation.ImageAboveText
                    Catch ex As Exception
                    End Try
                End If
                objButton.Enabled = IsMenuItemOpen(CType(objButton.Tag, ToolStripMenuItem))
                AddHandler objButton.Click, AddressOf CustomButton_Click
                mobjCustomButtons.Add(objButton)
                tsMain.Items.Add(objButton)
            Next
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the customised toolbar, after Toolbar Customization has saved.
    ''' </summary>
    Private Sub RefreshCustomToolbar(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        LoadCustomToolbar()
    End Sub

    Private Sub CustomButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim objItem As ToolStripMenuItem = CType(CType(sender, ToolStripButton).Tag, ToolStripMenuItem)
        If IsMenuItemOpen(objItem) Then objItem.PerformClick()
    End Sub

#End Region

#Region "Screen Lock"

    ''' <summary>
    ''' Shows frmScreenLock until a user allowed for this session unlocks it, then applies that
    ''' user's rights. frmScreenLock shows itself from its constructor, and under Mono a form that
    ''' was shown before does not end ShowDialog when it closes itself; so the window waits for
    ''' the lock form to close with this window disabled instead.
    ''' </summary>
    Private Sub LockScreen()
        Try
            Dim frmLock As New frmScreenLock
            frmLock.ShowInTaskbar = False
            Me.Enabled = False
            frmLock.Show()
            frmLock.Activate()
            Do While Not frmLock.IsDisposed AndAlso frmLock.Visible
                Application.DoEvents()
                System.Threading.Thread.Sleep(20)
            Loop
            frmLock.Dispose()
            ApplyMenuRights()
            SetProductInformation()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            Me.Enabled = True
        End Try
    End Sub

    Private Sub mnuLockScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLockScreen.Click, tsbLockScreen.Click
        LockScreen()
    End Sub

#End Region

#Region "Login Messages"

    ''' <summary>
    ''' Shows the unread messages sent to the user's shop (to the head office when the user has no
    ''' shop). Double clicking them opens the shop messages screen.
    ''' </summary>
    Private Sub ShowLoginMessages()
        Try
            Dim strMessages As String = New DAL.ShopMessages().funCheckHOShopMessages(gObjUserInfo.ShopInfo.ShopID)
            If strMessages = "" Then Exit Sub
            Dim frmMessages As New frmShowLoginMessages
            frmMessages.txtMessages.Text = strMessages
            frmMessages.MdiParent = Me
            frmMessages.Show()
            frmMessages.BringToFront()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region "Form Events"

    Private Sub MDIParent1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Any failure to load the icon is ignored, so the window still opens.
            Me.Icon = Icon.FromHandle(CType(gobjMyImageListForOperationBar.Images.Item("Zenbevel2"), Drawing.Bitmap).GetHicon)
        Catch ex As Exception
        End Try
        Try
            ' The lists the configuration screens read from the program's hash table.
            AddConfigurationListsToHashTable()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
        FillShops()
        LoadCustomToolbar()
        SetProductInformation()
        ShowWelcomeScreen()
        ShowLoginMessages()
    End Sub

    ''' <summary>
    ''' The login form stays hidden behind this window, so closing it ends the application.
    ''' </summary>
    Private Sub MDIParent1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Application.Exit()
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub mnuCascade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCascade.Click
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub mnuTileHorizontal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTileHorizontal.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub mnuTileVertical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTileVertical.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub mnuArrangeIcons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArrangeIcons.Click
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Private Sub mnuCloseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCloseAll.Click
        For Each objChild As Form In Me.MdiChildren
            objChild.Close()
        Next
    End Sub

#End Region

End Class
