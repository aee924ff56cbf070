' Shows a pick list for one of ten product lookup kinds, taken from cached tables in
' gObjMyAppHashTable, lets the user narrow it by typing a name prefix, and hands the chosen grid
' row back through the form's Tag. The caller sets ProdCombo, plus FilterByID or CategoryID where
' that kind needs them, before the form loads. Load copies the cached table, drops its placeholder
' first row, binds a filtered view and calls ApplyGridSettings to hide the ID and detail columns
' and widen the name column. Each key release in txtTitle rebinds the grid to a prefix filter, Up
' and Down move the grid row, and Enter, double-click or Escape close the form.
Imports Utility.Utility
''' <summary>
''' Callers read the result from Tag after the form closes: it holds the current GridEX row after
''' Enter or a double-click on a record row, and Nothing after Escape is handled by the text box or
''' the grid.
''' </summary>
Public Class frmProductCombosHelp
    Inherits System.Windows.Forms.Form
#Region "Member Variables"
    Dim strTotalRecords As String = String.Empty
#End Region

#Region "Properties"
    Private _ProdCombo As Integer
    ''' <summary>
    ''' Lookup kind code, read by Load, ApplyGridSettings and both text box key handlers. Its values
    ''' 0 to 9 line up with the implicit values of EnumProdCombos, for example 1 is SubCategory and
    ''' 8 is ProductVariable3. Any other value matches no branch, so no view is bound and no columns
    ''' are changed.
    ''' </summary>
    Public Property ProdCombo() As Integer
        Get
            Return _ProdCombo
        End Get
        Set(ByVal Value As Integer)
            _ProdCombo = Value
        End Set
    End Property

    Private _FilterByID As Integer

    ''' <summary>
    ''' Line item ID appended to the filter for kinds 0, 2, 3 and 4 only; the other kinds ignore it.
    ''' It must be set before Load runs.
    ''' </summary>
    Public Property FilterByID() As Integer
        Get
            Return _FilterByID
        End Get
        Set(ByVal Value As Integer)
            _FilterByID = Value
        End Set
    End Property

    Private _CategoryID As Integer

    ''' <summary>
    ''' Parent category used only by kind 1 (sub categories), both at load time and in the
    ''' typed-prefix filter.
    ''' </summary>
    Public Property CategoryID() As Integer
        Get
            Return _CategoryID
        End Get
        Set(ByVal Value As Integer)
            _CategoryID = Value
        End Set
    End Property
#End Region

#Region "Enumerations"
    ''' <summary>
    ''' Grid column positions for each lookup kind. ApplyGridSettings uses bare indexes that match
    ''' these orders, for example CategoryName at 2 is the column widened for kind 0.
    ''' </summary>
    Private Enum EnumGridHelp_ForCategory
        CategoryID '= 0
        LineItemID '= 1
        CategoryName '= 2
        CategoryCode '= 3
        SortOrder
        Comments
        Read_Only
    End Enum
    Private Enum EnumGridHelp_ForSubCategory
        SubCategoryID '= 0
        CategoryID '= 1
        SubCategoryName
        SubCategoryCode
        SortOrder
        Comments
        Read_Only
    End Enum
    Private Enum EnumGridHelp_ForProdVariable1
        ProductVariable1ID '= 0
        LineItemID '= 1
        Name
        Code
        SortOrder
        Comments
        Read_Only
    End Enum
    Private Enum EnumGridHelp_ForProdVariable2
        ProductVariable2ID '= 0
        LineItemID '= 1
        Name
        Code
        SortOrder
        Comments
        Read_Only
    End Enum
    ''' <summary>
    ''' Shared column order for kinds 6, 7 and 8: ID at 0 and Name at 1, which is why those kinds
    ''' widen column 1 and read their name from index 1.
    ''' </summary>
    Private Enum EnumGridHelp_ForProdVariable3_4_5
        ProductVariable3ID '= 0
        Name
        Code
        SortOrder
        Comments
        Read_Only
    End Enum
    Private Enum EnumGridHelp_ForGroup
        ProductGroupID '= 0
        LineItemID '= 1
        ProductGroupName
        ProductGroupCode
        SortOrder
        Comments
        Read_Only
    End Enum
    Private Enum EnumGridHelp_ForCalSeason
        CalendarSeasonID '= 0
        CalendarSeasonName
        CalendarSeasonCode
        StartSeason
        EndSeason
        SortOrder
        Comments
        Read_Only
    End Enum

    ''' <summary>
    ''' In this order index 16 is SupplierGLAccountCode, the one column ApplyGridSettings hides only
    ''' under a configuration condition.
    ''' </summary>
    Private Enum EnumGridHelp_ForSupplier
        SupplierID
        SupplierName
        SupplierCode
        Phone1
        Phone2
        Mobile
        EMail
        Fax
        Address
        Read_Only
        SortOrder
        Comments
        ContactPerson
        SupplierNTN
        SupplierGLAccountID
        SupplierCity
        SupplierGLAccountCode

    End Enum

    ''' <summary>
    ''' Implicit values run from 0 (Category) to 9 (Suppliers), with ProductVariable4,
    ''' ProductVariable5 and ProductVariable3 at 6, 7 and 8, matching the numeric codes tested
    ''' throughout the form.
    ''' </summary>
    Private Enum EnumProdCombos
        Category
        SubCategory
        ProductGroup
        ProductVariable1
        ProductVariable2
        CalSeason
        ProductVariable4
        ProductVariable5
        ProductVariable3
        Suppliers
    End Enum

#End Region

#Region "Apply Grid Settings"
    ''' <summary>
    ''' Must run after grdHelp.RetrieveStructure, because Load clears the grid structure first and
    ''' Columns(n) only exists once it is rebuilt from the bound view. Each branch hides columns by
    ''' position and widens the name column to 400. Exceptions are rethrown to the caller.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "")
        Try
            ' Rows keep the order of the bound view instead of being re-sorted when a header is
            ' clicked.
            grdHelp.AutomaticSort = False
            ' Kinds 0 to 4 put the name at index 2 behind the ID and line item or category
            ' columns, so 0, 1 and 3 to 6 are hidden.
            If _ProdCombo = 0 Then
                grdHelp.RootTable.Columns(0).FormatString = ""
                grdHelp.RootTable.Columns(0).Visible = False
                grdHelp.RootTable.Columns(1).Visible = False
                grdHelp.RootTable.Columns(6).Visible = False
                grdHelp.RootTable.Columns(4).Visible = False
                grdHelp.RootTable.Columns(5).Visible = False
                grdHelp.RootTable.Columns(3).Visible = False
                grdHelp.RootTable.Columns(2).Width = 400
            ElseIf _ProdCombo = 1 Then
                grdHelp.RootTable.Columns(1).FormatString = ""
                grdHelp.RootTable.Columns(0).FormatString = ""
                grdHelp.RootTable.Columns(0).Visible = False
                grdHelp.RootTable.Columns(1).Visible = False
                grdHelp.RootTable.Columns(5).Visible = False
                grdHelp.RootTable.Columns(6).Visible = False
                grdHelp.RootTable.Columns(4).Visible = False
                grdHelp.RootTable.Columns(3).Visible = False
                grdHelp.RootTable.Columns(2).Width = 400
            ElseIf _ProdCombo = 2 Then
                grdHelp.RootTable.Columns(0).FormatString = ""
                grdHelp.RootTable.Columns(1).Visible = False
                grdHelp.RootTable.Columns(3).Visible = False
                grdHelp.RootTable.Columns(5).Visible = False
                grdHelp.RootTable.Columns(6).Visible = False
                grdHelp.RootTable.Columns(4).Visible = False
                grdHelp.RootTable.Columns(0).Visible = False
                grdHelp.RootTable.Columns(2).Width = 400
            ElseIf _ProdCombo = 5 Then
                grdHelp.RootTable.Columns(0).FormatString = ""
                grdHelp.RootTable.Columns(0).Visible = False
                grdHelp.RootTable.Columns(2).Visible = False
                grdHelp.RootTable.Columns(3).Visible = False
                grdHelp.RootTable.Columns(4).Visible = False
                grdHelp.RootTable.Columns(5).Visible = False
                grdHelp.RootTable.Columns(6).Visible = False
                grdHelp.RootTable.Columns(7).Visible = False
                grdHelp.RootTable.Columns(1).Width = 400

            ElseIf _ProdCombo = 3 Then
                grdHelp.RootTable.Columns(0).FormatString = ""
                grdHelp.RootTable.Columns(0).Visible = False
                grdHelp.RootTable.Columns(1).Visible = False
                grdHelp.RootTable.Columns(3).Visible = False
                grdHelp.RootTable.Columns(4).Visible = False
                grdHelp.RootTable.Columns(5).Visible = False
                grdHelp.RootTable.Columns(6).Visible = False
                grdHelp.RootTable.Columns(2).Width = 400
            ElseIf _ProdCombo = 4 Then
                grdHelp.RootTable.Columns(0).FormatString = ""
                grdHelp.RootTable.Columns(0).Visible = False
                grdHelp.RootTable.Columns(1).Visible = False
                grdHelp.RootTable.Columns(3).Visible = False
                grdHelp.RootTable.Columns(4).Visible = False
                grdHelp.RootTable.Columns(5).Visible = False
                grdHelp.RootTable.Columns(6).Visible = False
                grdHelp.RootTable.Columns(2).Width = 400
            ElseIf _ProdCombo = 8 Or _ProdCombo = 6 Or _ProdCombo = 7 Then
                grdHelp.RootTable.Columns(0).FormatString = ""
                grdHelp.RootTable.Columns(0).Visible = False
                grdHelp.RootTable.Columns(2).Visible = False
                grdHelp.RootTable.Columns(4).Visible = False
                grdHelp.RootTable.Columns(5).Visible = False
                grdHelp.RootTable.Columns(3).Visible = False
                grdHelp.RootTable.Columns(1).Width = 400
            ElseIf _ProdCombo = 9 Then
                grdHelp.RootTable.Columns(0).FormatString = ""
                grdHelp.RootTable.Columns(0).Visible = False
                grdHelp.RootTable.Columns(2).Visible = False
                grdHelp.RootTable.Columns(3).Visible = False
                grdHelp.RootTable.Columns(4).Visible = False
                grdHelp.RootTable.Columns(5).Visible = False
                grdHelp.RootTable.Columns(6).Visible = False
                grdHelp.RootTable.Columns(7).Visible = False
                grdHelp.RootTable.Columns(8).Visible = False
                grdHelp.RootTable.Columns(9).Visible = False
                grdHelp.RootTable.Columns(10).Visible = False
                grdHelp.RootTable.Columns(11).Visible = False
                grdHelp.RootTable.Columns(12).Visible = False
                grdHelp.RootTable.Columns(13).Visible = False
                grdHelp.RootTable.Columns(14).Visible = False
                grdHelp.RootTable.Columns(15).Visible = False
                ' The GL account code column is hidden only when the decrypted integrated_with_gl
                ' setting equals "1"; for any other value it stays visible next to the name.
                If SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                    grdHelp.RootTable.Columns(16).Visible = False
                End If
                grdHelp.RootTable.Columns(1).Width = 400
            End If
            ' Load switched the total row off before rebinding, so it is switched back on only
            ' after the layout is applied.
            grdHelp.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Form Events"

    ''' <summary>
    ''' Escape closes the form without touching Tag, so Tag keeps whatever value it held before.
    ''' </summary>
    Private Sub frmProductCombosHelp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmProductCombosHelp_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
    End Sub

    ''' <summary>
    ''' Reads ProdCombo, FilterByID and CategoryID, so the caller must set them before showing the
    ''' form.
    ''' </summary>
    Private Sub frmProductCombosHelp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' A failure to set the icon is swallowed so the list still loads.
            SetZenbevelIcon(Me)
        Catch ex As Exception

        End Try
        Dim objMyDV As DataView
        Dim objMyDT As DataTable
        ' The grid is emptied and its structure cleared so that columns from an earlier binding
        ' are not reused when the new view is bound.
        grdHelp.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
        txtTitle.Text = ""
        grdHelp.DataSource = Nothing
        grdHelp.ClearStructure()
        grdHelp.Refresh()
        If _ProdCombo = 0 Then
            ' Copy keeps the shared cached table intact when the placeholder row is removed below.
            ' An empty cached table would throw on Rows(0), and nothing in this method catches it.
            objMyDT = CType(gObjMyAppHashTable.Item(Utility.Utility.EnumHashTableKeyConstants.Category_HashTable.ToString), DataTable).Copy
            ' Row 0 is dropped only when its name equals the combo placeholder text; otherwise
            ' every row is kept.
            If objMyDT.Rows(0).Item("Category Name") = gstrComboZeroIndexString Then
                objMyDT.Rows.RemoveAt(0)
            End If
            ' With FilterByID = 3 the filter becomes "[Category ID] <> 0 and [Line Item ID] = 3",
            ' so only that line item's categories show.
            objMyDV = GetFilterDataFromDataTable(objMyDT, "[Category ID] <> 0 and [Line Item ID] = " & _FilterByID, "")
        ElseIf _ProdCombo = 5 Then
            objMyDT = CType(gObjMyAppHashTable.Item(Utility.Utility.EnumHashTableKeyConstants.CalenderSeason_HashTable.ToString), DataTable).Copy
            If objMyDT.Rows(0).Item("Calendar Season Name") = gstrComboZeroIndexString Then
                objMyDT.Rows.RemoveAt(0)
            End If
            ' Seasons get no filter text, so every row left after the placeholder check is shown.
            objMyDV = GetFilterDataFromDataTable(objMyDT, "", "")
        ElseIf _ProdCombo = 2 Then
            objMyDT = CType(gObjMyAppHashTable.Item(Utility.Utility.EnumHashTableKeyConstants.ProductGroup_HashTable.ToString), DataTable).Copy
            If objMyDT.Rows(0).Item("Product Group Name") = gstrComboZeroIndexString Then
                objMyDT.Rows.RemoveAt(0)
            End If
            objMyDV = GetFilterDataFromDataTable(objMyDT, "[Product Group ID] <> 0  AND [Line Item ID] = " & _FilterByID, "")
        ElseIf _ProdCombo = 3 Then
            objMyDT = CType(gObjMyAppHashTable.Item(Utility.Utility.EnumHashTableKeyConstants.ProductVariable1_HashTable.ToString), DataTable).Copy
            ' The column header comes from configuration: the configured label for "Age Group"
            ' followed by " Name". The same pattern is used for kinds 4, 6, 7 and 8.
            If objMyDT.Rows(0).Item(Utility.Utility.GetSystemConfigurationValue("Age Group") & " Name") = gstrComboZeroIndexString Then
                objMyDT.Rows.RemoveAt(0)
            End If
            objMyDV = GetFilterDataFromDataTable(objMyDT, "[ProductVariable1 ID] <> 0  and [Line Item ID] = " & _FilterByID, "")
        ElseIf _ProdCombo = 4 Then
            objMyDT = CType(gObjMyAppHashTable.Item(Utility.Utility.EnumHashTableKeyConstants.ProductVariable2_HashTable.ToString), DataTable).Copy
            If objMyDT.Rows(0).Item(Utility.Utility.GetSystemConfigurationValue("Packaging Type") & " Name") = gstrComboZeroIndexString Then
                objMyDT.Rows.RemoveAt(0)
            End If
            objMyDV = GetFilterDataFromDataTable(objMyDT, "[ProductVariable2 ID] <> 0 and [Line Item ID] = " & _FilterByID, "")
        ElseIf _ProdCombo = 8 Then
            objMyDT = CType(gObjMyAppHashTable.Item(Utility.Utility.EnumHashTableKeyConstants.ProductVariable3_HashTable.ToString), DataTable).Copy
            If objMyDT.Rows(0).Item(Utility.Utility.GetSystemConfigurationValue("Life Type") & " Name") = gstrComboZeroIndexString Then
                objMyDT.Rows.RemoveAt(0)
            End If
            ' Kinds 8, 6 and 7 are not tied to a line item, so no filter is applied.
            objMyDV = GetFilterDataFromDataTable(objMyDT, "", "")
        ElseIf _ProdCombo = 6 Then
            objMyDT = CType(gObjMyAppHashTable.Item(Utility.Utility.EnumHashTableKeyConstants.ProductVariable4_HashTable.ToString), DataTable).Copy
            If objMyDT.Rows(0).Item(Utility.Utility.GetSystemConfigurationValue("Product Gender") & " Name") = gstrComboZeroIndexString Then
                objMyDT.Rows.RemoveAt(0)
            End If
            objMyDV = GetFilterDataFromDataTable(objMyDT, "", "")
        ElseIf _ProdCombo = 7 Then
            objMyDT = CType(gObjMyAppHashTable.Item(Utility.Utility.EnumHashTableKeyConstants.ProductVariable5_HashTable.ToString), DataTable).Copy
            If objMyDT.Rows(0).Item(Utility.Utility.GetSystemConfigurationValue("Value Addition") & " Name") = gstrComboZeroIndexString Then
                objMyDT.Rows.RemoveAt(0)
            End If
            objMyDV = GetFilterDataFromDataTable(objMyDT, "", "")
        ElseIf _ProdCombo = 1 Then
            objMyDT = CType(gObjMyAppHashTable.Item(Utility.Utility.EnumHashTableKeyConstants.SubCategory_HashTable.ToString), DataTable).Copy
            If objMyDT.Rows(0).Item("SubCategory Name") = gstrComboZeroIndexString Then
                objMyDT.Rows.RemoveAt(0)
            End If
            ' With CategoryID = 7 the filter is "[Category ID] = 7 and [SubCategory ID] <>  0",
            ' listing only that category's sub categories.
            objMyDV = GetFilterDataFromDataTable(objMyDT, "[Category ID] = " & _CategoryID & " and [SubCategory ID] <>  0", "")
        ElseIf _ProdCombo = 9 Then
            ' Supplier rows are read from the table stored under the CostCenter key and are
            ' checked against a "Supplier Name" column.
            objMyDT = CType(gObjMyAppHashTable.Item(Utility.Utility.EnumHashTableKeyConstants.CostCenter_HashTable.ToString), DataTable).Copy
            If objMyDT.Rows(0).Item("Supplier Name") = gstrComboZeroIndexString Then
                objMyDT.Rows.RemoveAt(0)
            End If
            objMyDV = GetFilterDataFromDataTable(objMyDT, "", "")
        End If
        ' The order matters: bind, then RetrieveStructure builds the columns, then
        ' ApplyGridSettings hides them by index.
        grdHelp.DataSource = objMyDV
        grdHelp.RetrieveStructure()
        ApplyGridSettings()
        objMyDT = Nothing
    End Sub

    ''' <summary>
    ''' With no rows every key here is ignored. Escape still closes through the form's
    ''' KeyDown.
    ''' </summary>
    Private Sub txtTitle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTitle.KeyDown
        ' With no rows, Enter and Escape here do nothing, so Tag is not set by this handler.
        If Me.grdHelp.RowCount < 1 Then Exit Sub
        If e.KeyCode = Keys.Escape Then
            Me.Tag = Nothing
            Me.Close()
            Exit Sub
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter returns the grid's current row even though the focus is in the text box.
            Me.Tag = grdHelp.GetRow
            Me.Close()
            Exit Sub
        ElseIf e.KeyCode = Keys.Down Then
            ' The row moves only while it is not yet the last one; with RowCount 5 and Row 4 it
            ' stays at 4.
            If grdHelp.Row >= 0 And grdHelp.Row < grdHelp.RowCount - 1 Then
                grdHelp.Row = grdHelp.Row + 1
            End If
            ' The name index depends on the kind: 2 for kinds 0 to 4 and 1 for kinds 5 to 9, the
            ' same column ApplyGridSettings widens. Copying it into the box lets the user see the
            ' highlighted choice.
            If _ProdCombo = 0 Then
                txtTitle.Text = IIf(IsDBNull(grdHelp.GetValue(2).ToString), "", grdHelp.GetValue(2).ToString)
                Exit Sub
            ElseIf _ProdCombo = 5 Then
                txtTitle.Text = IIf(IsDBNull(grdHelp.GetValue(1).ToString), "", grdHelp.GetValue(1).ToString)
                Exit Sub
            ElseIf _ProdCombo = 2 Then
                txtTitle.Text = IIf(IsDBNull(grdHelp.GetValue(2).ToString), "", grdHelp.GetValue(2).ToString)
                Exit Sub
            ElseIf _ProdCombo = 3 Then
                txtTitle.Text = IIf(IsDBNull(grdHelp.GetValue(2).ToString), "", grdHelp.GetValue(2).ToString)
                Exit Sub
            ElseIf _ProdCombo = 4 Then
                txtTitle.Text = IIf(IsDBNull(grdHelp.GetValue(2).ToString), "", grdHelp.GetValue(2).ToString)
                Exit Sub
            ElseIf _ProdCombo = 8 Then
                txtTitle.Text = IIf(IsDBNull(grdHelp.GetValue(1).ToString), "", grdHelp.GetValue(1).ToString)
                Exit Sub
            ElseIf _ProdCombo = 6 Then
                txtTitle.Text = IIf(IsDBNull(grdHelp.GetValue(1).ToString), "", grdHelp.GetValue(1).ToString)
                Exit Sub
            ElseIf _ProdCombo = 7 Then
                txtTitle.Text = IIf(IsDBNull(grdHelp.GetValue(1).ToString), "", grdHelp.GetValue(1).ToString)
            ElseIf _ProdCombo = 1 Then
                txtTitle.Text = IIf(IsDBNull(grdHelp.GetValue(2).ToString), "", grdHelp.GetValue(2).ToString)
                Exit Sub
            ElseIf _ProdCombo = 9 Then
                txtTitle.Text = IIf(IsDBNull(grdHelp.GetValue(1).ToString), "", grdHelp.GetValue(1).ToString)
                Exit Sub
            End If
        ElseIf e.KeyCode = Keys.Up Then
            ' The row moves up only above the first row, so Row 0 stays at 0.
            If grdHelp.Row > 0 Then
                grdHelp.Row = grdHelp.Row - 1
            End If
            If _ProdCombo = 0 Then
                txtTitle.Text = IIf(IsDBNull(grdHelp.GetValue(2).ToString), "", grdHelp.GetValue(2).ToString)
                Exit Sub
            ElseIf _ProdCombo = 5 Then
                txtTitle.Text = IIf(IsDBNull(grdHelp.GetValue(1).ToString), "", grdHelp.GetValue(1).ToString)
                Exit Sub
            ElseIf _ProdCombo = 2 Then
                txtTitle.Text = IIf(IsDBNull(grdHelp.GetValue(2).ToString), "", grdHelp.GetValue(2).ToString)
                Exit Sub
            ElseIf _ProdCombo = 3 Then
                txtTitle.Text = IIf(IsDBNull(grdHelp.GetValue(2).ToString), "", grdHelp.GetValue(2).ToString)
                Exit Sub
            ElseIf _ProdCombo = 4 Then
                txtTitle.Text = IIf(IsDBNull(grdHelp.GetValue(2).ToString), "", grdHelp.GetValue(2).ToString)
                Exit Sub
            ElseIf _ProdCombo = 8 Then
                txtTitle.Text = IIf(IsDBNull(grdHelp.GetValue(1).ToString), "", grdHelp.GetValue(1).ToString)
                Exit Sub
            ElseIf _ProdCombo = 6 Then
                txtTitle.Text = IIf(IsDBNull(grdHelp.GetValue(1).ToString), "", grdHelp.GetValue(1).ToString)
                Exit Sub
            ElseIf _ProdCombo = 7 Then
                txtTitle.Text = IIf(IsDBNull(grdHelp.GetValue(1).ToString), "", grdHelp.GetValue(1).ToString)
            ElseIf _ProdCombo = 1 Then
                txtTitle.Text = IIf(IsDBNull(grdHelp.GetValue(2).ToString), "", grdHelp.GetValue(2).ToString)
                Exit Sub
            ElseIf _ProdCombo = 9 Then
                txtTitle.Text = IIf(IsDBNull(grdHelp.GetValue(1).ToString), "", grdHelp.GetValue(1).ToString)
                Exit Sub
            End If
        End If
    End Sub

    Private Sub grdHelp_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdHelp.DoubleClick
        If grdHelp.RecordCount = 0 Then Exit Sub
        If grdHelp.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
            Me.Tag = grdHelp.GetRow
            Me.Close()
            Exit Sub
        End If

    End Sub

    Private Sub grdHelp_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdHelp.KeyUp
        If e.KeyCode = Keys.Escape Then
            Me.Tag = Nothing
            Me.Close()
            Exit Sub
        ElseIf e.KeyCode = Keys.Enter Then
            Me.Tag = grdHelp.GetRow
            Me.Close()
            Exit Sub
        End If
    End Sub



    ''' <summary>
    ''' Refilters the list on every key release in the text box, except the arrow keys handled in
    ''' txtTitle_KeyDown.
    ''' </summary>
    Private Sub txtAcName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTitle.KeyUp
        Try
            Dim objMyDV As DataView
            ' Up and Down are skipped so that the name KeyDown copied into the box does not narrow
            ' the list to that single row.
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then
                Exit Sub
            End If
            Dim strTempString As String
            ' The first character is kept as typed, so a leading % or * still acts as a wildcard.
            ' In the rest, % is bracketed and quotes are doubled: "%ab%c" becomes "%ab[%]c" and
            ' "O'Neil" becomes "O''Neil". A single character only has its quotes doubled.
            If txtTitle.Text.Trim.Length > 1 Then
                strTempString = (txtTitle.Text.Trim.Substring(0, 1) & txtTitle.Text.Trim.Substring(1).Replace("%", "[%]")).ToString.Replace("'", "''")
            Else
                strTempString = txtTitle.Text.Trim.Replace("'", "''")
            End If
            ' Any * is bracketed to match literally, so "a*b" becomes "a[*]b" before the trailing
            ' % wildcard is added.
            strTempString = strTempString.Replace("*", "[*]")
            ' Unlike Load, the shared cached table is filtered directly, not a copy. Every branch
            ' leaves out the placeholder row with an ID <> 0 term instead of removing it. Kinds 0,
            ' 2, 3 and 4 also keep the FilterByID restriction, and kind 1 keeps CategoryID.
            If _ProdCombo = 0 Then
                objMyDV = GetFilterDataFromDataTable(CType(gObjMyAppHashTable.Item(Utility.Utility.EnumHashTableKeyConstants.Category_HashTable.ToString), DataTable), "([Category ID] <> 0 and [Line Item ID] = " & _FilterByID & " ) And [Category Name] like '" & strTempString & "%'", "")
            ElseIf _ProdCombo = 5 Then
                objMyDV = GetFilterDataFromDataTable(CType(gObjMyAppHashTable.Item(Utility.Utility.EnumHashTableKeyConstants.CalenderSeason_HashTable.ToString), DataTable), "[Calendar Season ID]<>0 and [Calendar Season Name] like '" & strTempString & "%'", "")
            ElseIf _ProdCombo = 2 Then
                objMyDV = GetFilterDataFromDataTable(CType(gObjMyAppHashTable.Item(Utility.Utility.EnumHashTableKeyConstants.ProductGroup_HashTable.ToString), DataTable), "[Product Group ID] <> 0 AND  [Line Item ID] = " & _FilterByID & " AND [Product Group Name] like '" & strTempString & "%'", "")
            ElseIf _ProdCombo = 3 Then
                objMyDV = GetFilterDataFromDataTable(CType(gObjMyAppHashTable.Item(Utility.Utility.EnumHashTableKeyConstants.ProductVariable1_HashTable.ToString), DataTable), "[" & Utility.Utility.GetSystemConfigurationValue("Age Group") & " Name] like '" & strTempString & "%' AND [ProductVariable1 ID] <> 0  and [Line Item ID] = " & _FilterByID, "")
            ElseIf _ProdCombo = 4 Then
                objMyDV = GetFilterDataFromDataTable(CType(gObjMyAppHashTable.Item(Utility.Utility.EnumHashTableKeyConstants.ProductVariable2_HashTable.ToString), DataTable), "[" & Utility.Utility.GetSystemConfigurationValue("Packaging Type") & " Name] like '" & strTempString & "%' and [ProductVariable2 ID] <> 0 and [Line Item ID] = " & _FilterByID, "")
            ElseIf _ProdCombo = 8 Then
                objMyDV = GetFilterDataFromDataTable(CType(gObjMyAppHashTable.Item(Utility.Utility.EnumHashTableKeyConstants.ProductVariable3_HashTable.ToString), DataTable), "[" & Utility.Utility.GetSystemConfigurationValue("Life Type") & " Name] like '" & strTempString & "%' And [ProductVariable3 ID]<>0", "")
            ElseIf _ProdCombo = 6 Then
                objMyDV = GetFilterDataFromDataTable(CType(gObjMyAppHashTable.Item(Utility.Utility.EnumHashTableKeyConstants.ProductVariable4_HashTable.ToString), DataTable), "[" & Utility.Utility.GetSystemConfigurationValue("Product Gender") & " Name] like '" & strTempString & "%' And [ProductVariable4 ID]<>0", "")
            ElseIf _ProdCombo = 7 Then
                objMyDV = GetFilterDataFromDataTable(CType(gObjMyAppHashTable.Item(Utility.Utility.EnumHashTableKeyConstants.ProductVariable5_HashTable.ToString), DataTable), "[" & Utility.Utility.GetSystemConfigurationValue("Value Addition") & " Name] like '" & strTempString & "%' and [ProductVariable5 ID]<>0", "")
            ElseIf _ProdCombo = 1 Then
                objMyDV = GetFilterDataFromDataTable(CType(gObjMyAppHashTable.Item(Utility.Utility.EnumHashTableKeyConstants.SubCategory_HashTable.ToString), DataTable), "[SubCategory Name] like '" & strTempString & "%' and [Category ID] = " & _CategoryID & " and [SubCategory ID] <>  0", "")
            ElseIf _ProdCombo = 9 Then
                objMyDV = GetFilterDataFromDataTable(CType(gObjMyAppHashTable.Item(Utility.Utility.EnumHashTableKeyConstants.CostCenter_HashTable.ToString), DataTable), "[Supplier Name] like '" & strTempString & "%' and [Supplier ID] <>  0", "")
            End If
            ' Only the data source is replaced; RetrieveStructure and ApplyGridSettings are not
            ' called again here.
            grdHelp.DataSource = objMyDV
            objMyDV = Nothing
        Catch ex As Exception
            ' Errors are shown to the user instead of being rethrown, so a filter that cannot be
            ' evaluated leaves the previous list in place.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the selection off the grid's new-record row by moving to the last row whenever that
    ''' row becomes current and the grid has rows.
    ''' </summary>
    Private Sub grdHelp_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdHelp.SelectionChanged
        Try
            If grdHelp.GetRow.RowType = Janus.Windows.GridEX.RowType.NewRecord Then
                If grdHelp.RowCount > 0 Then
                    If grdHelp.GetRow.RowType = Janus.Windows.GridEX.RowType.NewRecord Then
                        grdHelp.MoveLast()
                    End If
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' InitializeComponent creates grdHelp and txtTitle, which every handler above uses.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

End Class
