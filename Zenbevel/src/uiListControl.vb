#Region "Imports Statements"
Imports System.Text
Imports Utility
Imports Utility.Utility
#End Region

''' <summary>
''' The selection list the screens use for their criteria (shops, line items, sizes, cities ...):
''' a heading, a multi-select list (ListItem, which the screens bind and read directly), an
''' optional "Not" check box (uichkNot) that the screens read as an exclusion, and buttons to
''' select all, invert the selection, search (magnifier) and reload (reset all).
''' SelectedIDs and SelectedItems give the selection as comma separated values and texts.
''' A shop list (WhichHelp = _ShopSearchHelp) fills itself with the user's shops in
''' ConfigureControl, and its magnifier opens the shop filter frmShopSelectionHelp; a product list
''' raises Magnifire and OnRefresh for its screen to fill.
''' </summary>
Public Class uiListControl

#Region "Declarations"

    ''' <summary>What the magnifier searches: products (the screen's own search) or shops.</summary>
    Public Enum enumWhichHelpForm
        _ProductSearchHelp = 0
        _ShopSearchHelp = 1
    End Enum

    Private menmWhichHelp As enumWhichHelpForm = enumWhichHelpForm._ProductSearchHelp
    Private mblnShowNoCheck As Boolean = False
    Private mblnShowSelectAll As Boolean = True
    Private mblnShowInverse As Boolean = True
    Private mblnShowMagnifier As Boolean = False
    Private mblnShowResetAll As Boolean = False
    Private mblnShowAddNew As Boolean = False
    Private mblnDisableWhenChecked As Boolean = False
    Private menmAddWhichConfiguration As EnumProjectForms
    Private mstrShopOwnerID As String = Nothing

    ''' <summary>The handler of SelectedIndexChaned, as the screens add it by AddHandler.</summary>
    Public Delegate Sub SelectionChange(ByVal sender As Object, ByVal e As IndexEventArgs)

    ''' <summary>Raised when the selection changes, with SelectedIDs.</summary>
    Public Event SelectedIndexChaned As SelectionChange

    ''' <summary>Raised by the magnifier of a product list; the screen shows its own search.</summary>
    Public Event Magnifire(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>Raised by the reset all button; the screen reloads the list.</summary>
    Public Event OnRefresh(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#Region "Properties"

    Public Property WhichHelp() As enumWhichHelpForm
        Get
            Return menmWhichHelp
        End Get
        Set(ByVal value As enumWhichHelpForm)
            menmWhichHelp = value
        End Set
    End Property

    ''' <summary>The text above the list.</summary>
    Public Property HeadingText() As String
        Get
            Return lblHeading.Text
        End Get
        Set(ByVal value As String)
            lblHeading.Text = value
        End Set
    End Property

    ''' <summary>The Name of the heading label, under which the language texts find it.</summary>
    Public Property HeadingLabelName() As String
        Get
            Return lblHeading.Name
        End Get
        Set(ByVal value As String)
            lblHeading.Name = value
        End Set
    End Property

    ''' <summary>Shows the "Not" check box (uichkNot).</summary>
    Public Property ShowNoCheck() As Boolean
        Get
            Return mblnShowNoCheck
        End Get
        Set(ByVal value As Boolean)
            mblnShowNoCheck = value
            ApplyButtons()
        End Set
    End Property

    Public Property ShowSelectall() As Boolean
        Get
            Return mblnShowSelectAll
        End Get
        Set(ByVal value As Boolean)
            mblnShowSelectAll = value
            ApplyButtons()
        End Set
    End Property

    Public Property ShowInverse() As Boolean
        Get
            Return mblnShowInverse
        End Get
        Set(ByVal value As Boolean)
            mblnShowInverse = value
            ApplyButtons()
        End Set
    End Property

    Public Property ShowMagnifierButton() As Boolean
        Get
            Return mblnShowMagnifier
        End Get
        Set(ByVal value As Boolean)
            mblnShowMagnifier = value
            ApplyButtons()
        End Set
    End Property

    Public Property ShowResetAllButton() As Boolean
        Get
            Return mblnShowResetAll
        End Get
        Set(ByVal value As Boolean)
            mblnShowResetAll = value
            ApplyButtons()
        End Set
    End Property

    ''' <summary>
    ''' The designers keep this False and set AddWhichConfiguration with it; the list has no add
    ''' button of its own.
    ''' </summary>
    Public Property ShowAddNewButton() As Boolean
        Get
            Return mblnShowAddNew
        End Get
        Set(ByVal value As Boolean)
            mblnShowAddNew = value
        End Set
    End Property

    Public Property AddWhichConfiguration() As EnumProjectForms
        Get
            Return menmAddWhichConfiguration
        End Get
        Set(ByVal value As EnumProjectForms)
            menmAddWhichConfiguration = value
        End Set
    End Property

    ''' <summary>When True, ticking uichkNot disables the list (the criterion is left out).</summary>
    Public Property disableWhenChecked() As Boolean
        Get
            Return mblnDisableWhenChecked
        End Get
        Set(ByVal value As Boolean)
            mblnDisableWhenChecked = value
            ApplyNotCheck()
        End Set
    End Property

    ''' <summary>
    ''' A shop list shows only the shops of this ownership ([Owner Ship]); Nothing or empty shows
    ''' all.
    ''' </summary>
    Public Property ShopOwnerID() As String
        Get
            If mstrShopOwnerID Is Nothing Then Return String.Empty
            Return mstrShopOwnerID
        End Get
        Set(ByVal value As String)
            mstrShopOwnerID = value
        End Set
    End Property

    ''' <summary>The values (ValueMember) of the selected items, comma separated.</summary>
    Public ReadOnly Property SelectedIDs() As String
        Get
            Dim sbIDs As New StringBuilder
            For Each objItem As Object In ListItem.SelectedItems
                If sbIDs.Length > 0 Then sbIDs.Append(",")
                sbIDs.Append(ItemValue(objItem))
            Next
            Return sbIDs.ToString
        End Get
    End Property

    ''' <summary>
    ''' The texts of the selected items, comma separated with no space (the claims search splits
    ''' them on ",").
    ''' </summary>
    Public ReadOnly Property SelectedItems() As String
        Get
            Dim sbItems As New StringBuilder
            For Each objItem As Object In ListItem.SelectedItems
                If sbItems.Length > 0 Then sbItems.Append(",")
                sbItems.Append(ListItem.GetItemText(objItem))
            Next
            Return sbItems.ToString
        End Get
    End Property

    Public Property SelectedValue() As Object
        Get
            Return ListItem.SelectedValue
        End Get
        Set(ByVal value As Object)
            ListItem.SelectedValue = value
        End Set
    End Property

    Public Property ValueMember() As String
        Get
            Return ListItem.ValueMember
        End Get
        Set(ByVal value As String)
            ListItem.ValueMember = value
        End Set
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Applies the button settings. A shop list with no data yet is filled with the shops the user
    ''' may work for.
    ''' </summary>
    Public Sub ConfigureControl()
        Try
            ApplyButtons()
            If menmWhichHelp = enumWhichHelpForm._ShopSearchHelp AndAlso ListItem.DataSource Is Nothing Then
                FillShops()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub SelectAll()
        ListItem.BeginUpdate()
        For intIndex As Integer = 0 To ListItem.Items.Count - 1
            ListItem.SetSelected(intIndex, True)
        Next
        ListItem.EndUpdate()
    End Sub

    Public Sub DeSelect()
        ListItem.ClearSelected()
    End Sub

    ''' <summary>Selects exactly the items whose values are in the comma separated strIDs.</summary>
    Public Sub SelectItemsByIDs(ByVal strIDs As String)
        ListItem.ClearSelected()
        If strIDs Is Nothing OrElse strIDs.Trim = "" Then Exit Sub
        Dim lstIDs As New List(Of String)
        For Each strID As String In strIDs.Split(","c)
            lstIDs.Add(strID.Trim)
        Next
        For intIndex As Integer = 0 To ListItem.Items.Count - 1
            If lstIDs.Contains(ItemValue(ListItem.Items(intIndex))) Then
                If ListItem.SelectionMode = SelectionMode.One Then
                    ListItem.SelectedIndex = intIndex
                    Exit For
                End If
                ListItem.SetSelected(intIndex, True)
            End If
        Next
    End Sub

#End Region

#Region "Helpers"

    Private Function ItemValue(ByVal objItem As Object) As String
        If ListItem.ValueMember = "" Then Return ListItem.GetItemText(objItem)
        Dim objRow As DataRowView = TryCast(objItem, DataRowView)
        If objRow IsNot Nothing Then Return objRow(ListItem.ValueMember).ToString
        Dim objProperty As System.ComponentModel.PropertyDescriptor = System.ComponentModel.TypeDescriptor.GetProperties(objItem).Find(ListItem.ValueMember, True)
        If objProperty Is Nothing Then Return ListItem.GetItemText(objItem)
        Return Convert.ToString(objProperty.GetValue(objItem))
    End Function

    Private Sub ApplyButtons()
        uichkNot.Visible = mblnShowNoCheck
        btnSelectAll.Visible = mblnShowSelectAll
        btnInverse.Visible = mblnShowInverse
        btnMagnifier.Visible = mblnShowMagnifier
        btnResetAll.Visible = mblnShowResetAll
        pnlButtons.Visible = mblnShowSelectAll OrElse mblnShowInverse OrElse mblnShowMagnifier OrElse mblnShowResetAll
    End Sub

    Private Sub ApplyNotCheck()
        ListItem.Enabled = Not (mblnDisableWhenChecked AndAlso uichkNot.Checked)
    End Sub

    ''' <summary>The user's shops, of ShopOwnerID's ownership when it is set.</summary>
    Private Sub FillShops()
        Dim dtShops As DataTable = New DAL.SecurityUserDAL().GetUserShops(gObjUserInfo)
        ListItem.DataSource = Nothing
        ListItem.DisplayMember = "Shop"
        ListItem.ValueMember = "Shop ID"
        If ShopOwnerID <> String.Empty Then
            Dim dvShops As DataView = dtShops.DefaultView
            dvShops.RowFilter = "[Owner Ship] = " & ShopOwnerID
            ListItem.DataSource = dvShops
        Else
            ListItem.DataSource = dtShops
        End If
        ListItem.ClearSelected()
    End Sub

#End Region

#Region "Control Events"

    Private Sub ListItem_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListItem.SelectedIndexChanged
        RaiseEvent SelectedIndexChaned(Me, New IndexEventArgs(SelectedIDs))
    End Sub

    Private Sub uichkNot_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uichkNot.CheckedChanged
        ApplyNotCheck()
    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            SelectAll()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnInverse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInverse.Click
        Try
            ListItem.BeginUpdate()
            For intIndex As Integer = 0 To ListItem.Items.Count - 1
                ListItem.SetSelected(intIndex, Not ListItem.GetSelected(intIndex))
            Next
            ListItem.EndUpdate()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnMagnifier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMagnifier.Click
        Try
            If menmWhichHelp = enumWhichHelpForm._ShopSearchHelp Then
                Dim frmHelp As New frmShopSelectionHelp
                frmHelp.ShopList = Me
                frmHelp.StartPosition = FormStartPosition.CenterScreen
                frmHelp.ShowDialog()
                frmHelp.Dispose()
            Else
                RaiseEvent Magnifire(Me, New System.EventArgs)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnResetAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetAll.Click
        Try
            If menmWhichHelp = enumWhichHelpForm._ShopSearchHelp Then FillShops()
            RaiseEvent OnRefresh(Me, New System.EventArgs)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

End Class
