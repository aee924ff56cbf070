' Lets the user pick cities, shop groups, shop types and ownerships, each optionally negated, plus
' a replicated-shop flag. It then builds a SQL query from those choices, shows the matching shops
' in a grid and binds them to a list control handed in by the calling form. On load, the four
' selection lists are filled from cached tables and from a lookup query. ShowResult turns the
' selections into a WHERE clause and adds a security-group restriction for normal users. It runs
' the query through DAL.DALReports and pushes the result to both the grid and the caller's list,
' so ShopList must be assigned before any result is generated.
Imports LSSelectionLibrary
Imports Utility

Public Class frmShopSelectionHelp

#Region "Variables"
    ''' <summary>
    ''' Holds the ownership lookup query during load, then the shop query in ShowResult;
    ''' ShowResult's Finally block empties it.
    ''' </summary>
    Dim sql As String
    ''' <summary>
    ''' These hold the text returned by each list's SelectedIDs, placed verbatim inside an IN (...)
    ''' list; empty means no filter on that attribute.
    ''' </summary>
    Dim SelectedCities As String
    Dim SelectedGroups As String
    Dim SelectedTypes As String
    Dim SelectedOwnerships As String
    ''' <summary>
    ''' Set once the execute button has run ShowResult; btnExit uses it to avoid generating the
    ''' result a second time.
    ''' </summary>
    Dim Execute As Boolean = False
    ''' <summary>
    ''' Caller's list control that receives the result; assigned through ShopList and dereferenced
    ''' in ShowResult without a Nothing check.
    ''' </summary>
    Dim _ShopList As uiListControl
#End Region

#Region "ControlEventHandlers"
    Private Sub frmShopSelectionHelp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Both helpers rethrow, so any failure while preparing the form surfaces here as a
            ' single message.
            FillAllListBoxesNCombos()
            SetButtonImages()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecute.Click
        Try
            ShowResult()
            ' ShowResult catches its own exceptions, so this flag is set after every click, even
            ' when the query failed.
            Execute = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Makes sure the caller's list is filled at least once when the user leaves without
        ' pressing execute.
        If Not Execute Then
            ShowResult()
        End If
    End Sub
#End Region

#Region "PopulatingFunctions"
    Private Sub FillAllListBoxesNCombos()
        Try
            Dim dtList As DataTable
            'Fill the city listbox
            lstCity.ListItem.DisplayMember = "City Name"
            lstCity.ListItem.ValueMember = "City ID"
            ' Binding a Copy means removing the first row below leaves the shared table in
            ' gObjMyAppHashTable unchanged for its other readers.
            dtList = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.allCitiesList.ToString()), DataTable).Copy
            dtList.Rows.RemoveAt(0) 'to remove the 'All' row
            lstCity.ListItem.DataSource = dtList
            ' Starting with nothing selected matters, because any selected item becomes an IN
            ' filter in ShowResult.
            lstCity.DeSelect()

            ' fill the shop group list
            lstGroup.ListItem.ValueMember = "Shop Group ID"
            lstGroup.ListItem.DisplayMember = "Group Name"
            dtList = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.allShopGroupsList.ToString()), DataTable).Copy

            lstGroup.ListItem.DataSource = dtList
            ' Here the row is removed after binding; the copy is still the bound source, so the
            ' removal shows in the list.
            dtList.Rows.RemoveAt(0) 'to remove the 'All' row
            'for some reason rows got selected instead listitems and removing [0] solved it
            lstGroup.DeSelect()

            ' fill the shop type list
            lstType.ListItem.ValueMember = "Shop Type ID"
            lstType.ListItem.DisplayMember = "Type Name"
            dtList = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.allShopTypesList.ToString()), DataTable).Copy
            lstType.ListItem.DataSource = dtList
            dtList.Rows.RemoveAt(0)
            lstType.DeSelect()


            'Fill Ownership
            sql = "select cboID,  " & gstrSystemLanguage & " as Name from cbotablecollection where CboTableName = 'cboShopOwnerShip'"

            lstOwnerShop.ListItem.DisplayMember = "Name"
            lstOwnerShop.ListItem.ValueMember = "cboID"

            lstOwnerShop.ListItem.DataSource = New DAL.DALReports().GetDataTable(sql)
            lstOwnerShop.DeSelect()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "ResultGenerationFunctions"
    Private Sub ShowResult()
        '*******************************************************
        'purpose: Generate the list of shops based on the given selection criteria
        'and pass it on to the shop list control of the calling form

        'parameters: none

        'returns: Nothing

        'Method: the selection criteria is built up from the selected cities, groups, types,
        'ownerships and the replicated shop option

        'It is then used as an sql criteria to fetch the shops, restricted to the shops of the
        'user's security group for normal users; the result is shown in the grid and
        'bound to the shop list control
        '*************************************************************************
        Dim strSQL As New System.Text.StringBuilder
        Dim strCriteria As New System.Text.StringBuilder
        Try
            Dim dt As DataTable
            ' Restored in the Finally block, so an error cannot leave the wait cursor showing.
            Cursor = Cursors.WaitCursor

            Dim clause As String
            Dim city_clause As String
            Dim group_clause As String

            ' Clearing everything first means selections from a previous run never carry into this
            ' query.
            SelectedCities = ""
            SelectedGroups = ""
            SelectedTypes = ""
            city_clause = ""
            group_clause = ""
            SelectedOwnerships = ""

            'get selection criteria for each parameter
            '-----------------------------------------
            If lstCity.ListItem.SelectedItems.Count > 0 Then
                SelectedCities = lstCity.SelectedIDs
            End If
            If lstGroup.ListItem.SelectedItems.Count > 0 Then
                SelectedGroups = lstGroup.SelectedIDs
            End If
            If lstType.ListItem.SelectedItems.Count > 0 Then
                SelectedTypes = lstType.SelectedIDs
            End If

            If lstOwnerShop.ListItem.SelectedItems.Count > 0 Then
                SelectedOwnerships = lstOwnerShop.SelectedIDs
            End If

            ' Each block below adds one condition and prefixes ' and ' only when strCriteria
            ' already holds text. For example, if SelectedIDs gives 1,2 for cities with Not ticked
            ' and 3 for types, the criteria become ' city_id  not in (1,2)' then ' and shop_type
            ' in (3)'.
            If SelectedCities <> "" Then

                If lstCity.uichkNot.Checked Then
                    clause = " not in "
                Else
                    clause = " in "
                End If

                strCriteria.AppendLine(" city_id " & clause & "(" & SelectedCities & ")")

            End If

            If SelectedGroups <> "" Then

                If lstGroup.uichkNot.Checked Then
                    clause = " not in "
                Else
                    clause = " in "
                End If

                If strCriteria.Length > 0 Then
                    ' Qualified with tbldefshops because tblDefShopGroups, joined in every query,
                    ' also has a shop_group_id column, which would otherwise be ambiguous.
                    strCriteria.AppendLine(" and tbldefshops.shop_group_id " & clause & "(" & SelectedGroups & ")")
                Else
                    strCriteria.AppendLine("tbldefshops.shop_group_id " & clause & "(" & SelectedGroups & ")")
                End If

            End If

            If SelectedTypes <> "" Then

                If lstType.uichkNot.Checked Then
                    clause = " not in "
                Else
                    clause = " in "
                End If

                If strCriteria.Length = 0 Then
                    strCriteria.AppendLine(" shop_type " & clause & "(" & SelectedTypes & ")")
                Else
                    strCriteria.AppendLine(" and shop_type " & clause & "(" & SelectedTypes & ")")
                End If

            End If

            If SelectedOwnerships <> "" Then

                If lstOwnerShop.uichkNot.Checked Then
                    clause = " not in "
                Else
                    clause = " in "
                End If

                If strCriteria.Length = 0 Then
                    strCriteria.AppendLine(" ownership " & clause & "(" & SelectedOwnerships & ")")
                Else
                    strCriteria.AppendLine(" and ownership " & clause & "(" & SelectedOwnerships & ")")
                End If

            End If


            ' Ticking the box adds isreplecatedshop=1; leaving it unticked adds no condition, so
            ' replicated and other shops both appear.
            If chkReplicatedShop.Checked = True Then
                If strCriteria.Length = 0 Then
                    strCriteria.AppendLine(" isreplecatedshop =1")
                Else
                    strCriteria.AppendLine(" and isreplecatedshop=1")
                End If

            End If


            'getting security groups
            'retrieving all shops if group is superuser group
            '---------------------------------------------------

            If gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Admin Then
                'Retrieving all shops
                strSQL.AppendLine("SELECT tblDefShops.shop_code as [Shop Code], tblDefShops.Shop_Name as [Shop Name] , '[' + tblDefShops.shop_code + '] ' + tblDefShops.Shop_Name AS Shop, tblDefShops.shop_id as [Shop ID], tblDefShops.ownership as [Owner Ship] FROM tblDefShops INNER JOIN tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id ")


            ElseIf gObjUserInfo.GroupInfo.GroupType = EnumGroupType.User Then

                'Retrieving those shops which are assigned to current group
                strSQL.AppendLine("       SELECT   tblDefShops.shop_code as [Shop Code], tblDefShops.Shop_Name as [Shop Name] ,  '[' + tblDefShops.shop_code + ']   ' + tblDefShops.shop_name AS Shop, tblDefShops.shop_id as [Shop ID], tblDefShops.ownership as [Owner Ship]")
                ' Normal users reach shops only through tblSecurityGroupShops and
                ' tblSecurityGroup, so shops not assigned to any security group never appear for
                ' them.
                strSQL.AppendLine(" FROM         tblDefShops INNER JOIN")
                strSQL.AppendLine("                      tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id INNER JOIN")
                strSQL.AppendLine("                      tblSecurityGroupShops ON tblDefShops.shop_id = tblSecurityGroupShops.Shop_Id INNER JOIN")
                strSQL.AppendLine("                      tblSecurityGroup ON tblSecurityGroupShops.Group_Id = tblSecurityGroup.GROUP_ID")

                ' The group condition is appended like the others, with ' And ' only when earlier
                ' criteria exist. A user with no selections therefore still gets a WHERE clause
                ' limiting rows to the group that TblSecurityUser lists for their user ID.
                If strCriteria.Length = 0 Then
                    strCriteria.AppendLine("   (tblSecurityGroup.GROUP_ID =")
                    strCriteria.AppendLine("                          (SELECT     TblSecurityUser.group_id")
                    strCriteria.AppendLine("                            From TblSecurityUser")
                    strCriteria.AppendLine("                            WHERE      User_id = '" & gObjUserInfo.UserID & "'))")
                Else
                    strCriteria.AppendLine(" And  (tblSecurityGroup.GROUP_ID =")
                    strCriteria.AppendLine("                          (SELECT     TblSecurityUser.group_id")
                    strCriteria.AppendLine("                            From TblSecurityUser")
                    strCriteria.AppendLine("                            WHERE      User_id = '" & gObjUserInfo.UserID & "'))")
                End If

            Else
                ' Any group type other than Admin or User gets the same unrestricted query as
                ' Admin.
                strSQL.AppendLine("SELECT tblDefShops.shop_code as [Shop Code], tblDefShops.Shop_Name as [Shop Name] , '[' + tblDefShops.shop_code + '] ' + tblDefShops.Shop_Name AS Shop, tblDefShops.shop_id as [Shop ID], tblDefShops.ownership as [Owner Ship] FROM tblDefShops INNER JOIN tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id ")

            End If


            ' WHERE is added only when strCriteria has text. Rows sort by sort_order, then by the
            ' same bracketed code-plus-name text shown in the Shop column.
            sql = strSQL.ToString & " " & IIf(strCriteria.Length > 0, "Where " & strCriteria.ToString, "") & " ORDER BY tblDefShops.sort_order, '[' + tblDefShops.shop_code + '] ' + tblDefShops.Shop_Name"
            Dim objDAL As DAL.DALReports = New DAL.DALReports

            'execute sql to populate table with the shops (based on selection criteria)
            dt = objDAL.GetDataTable(sql)
            grdResult.DataSource = dt

            ' RetrieveStructure rebuilds the grid columns from dt, so it must run before
            ' ApplyGridSettings, which addresses those columns by index.
            grdResult.RetrieveStructure()
            ApplyGridSettings()
            Cursor = Cursors.Default

            ' The old source is cleared first, so the new members are in place before the new
            ' table is bound.
            _ShopList.ListItem.DataSource = Nothing
            _ShopList.ListItem.DisplayMember = "Shop"
            _ShopList.ListItem.ValueMember = "Shop ID"
            ' When the caller set ShopOwnerID, only rows with that ownership are bound. The ID is
            ' inserted unquoted, so ShopOwnerID 2 gives the filter [Owner Ship] = 2 and is
            ' compared as a number.
            If _ShopList.ShopOwnerID <> String.Empty Then
                dt.TableName = "ABC"
                Dim fillView As DataView = dt.DefaultView
                fillView.RowFilter = "[Owner Ship] = " & _ShopList.ShopOwnerID

                _ShopList.ListItem.DataSource = fillView
            Else
                _ShopList.ListItem.DataSource = dt
            End If

            ' These are also cleared at the start of this method, so each run uses only the
            ' current selection.
            SelectedCities = ""
            SelectedGroups = ""
            SelectedTypes = ""
            SelectedOwnerships = ""

            ' Switches to the second tab, where the result grid is shown.
            TabControl1.SelectedIndex = 1
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Runs even after an error, so the cursor is always restored and sql no longer holds
            ' the last query.
            Cursor = Cursors.Default
            sql = String.Empty
            strCriteria = Nothing
            strSQL = Nothing
        End Try
    End Sub

#End Region

#Region "Helper Functions"

    Private Sub ApplyGridSettings()
        Try
            ' Indexes follow the SELECT column order: 0 Shop Code, 1 Shop Name, 2 Shop, 3 Shop ID,
            ' 4 Owner Ship. Reordering the SELECT would change which columns lose formatting or
            ' are hidden.
            grdResult.RootTable.Columns(3).FormatString = String.Empty
            grdResult.RootTable.Columns(4).Visible = False
            ApplyGridCaptions(Me.Name, grdResult.Name, grdResult, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub SetButtonImages()
        Try
            ' The execute button takes its image from the shared operation-bar image list, looked
            ' up by key.
            Me.btnExecute.ImageList = gobjMyImageListForOperationBar
            Me.btnExecute.ImageKey = "Eexecute"

        Catch ex As Exception
            Throw ex
        End Try

    End Sub


#End Region

    ''' <summary>
    ''' Write-only; the caller must set it before ShowResult runs. Otherwise the binding step fails
    ''' after the grid is filled, and only an error message is shown.
    ''' </summary>
    Public WriteOnly Property ShopList() As uiListControl
        Set(ByVal Value As uiListControl)
            _ShopList = Value
        End Set
    End Property


End Class
