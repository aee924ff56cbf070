' A lookup dialog for picking a shop employee from the cached employee table. On load it sets the
' title from the cached caption table, binds a filtered copy of the employee table to the grid and
' applies the column settings. Typing in the code or name box re-filters the grid with a LIKE
' pattern, and the arrow keys move the grid's current row and copy its values into both boxes. The
' choice goes back through Me.Tag: the current grid row on Enter or double-click, Nothing on
' Escape. The caller reads Tag once the form has closed.
Imports Utility.Utility

Public Class frmEmployeeHelp
    ''' <summary>
    ''' Column indexes for the grid; each member's position is used as a column index, so the order
    ''' must match the grid's column layout.
    ''' </summary>
    Public Enum EnumGridHelp
        EmployeeID
        ShopID
        EmployeeCode
        EmployeeName
        EmployeeType
        Salary
        StartDdate
        EndDate
        IsSalePerson
        SortOrder
        IsReadOnly
    End Enum

    ''' <summary>
    ''' When greater than zero, limits every filter in this form to the given shop; zero or a
    ''' negative value shows all shops.
    ''' </summary>
    Private _FilterByShopID As Integer
    ''' <summary>
    ''' Has effect only together with a positive FilterByShopID, because the sales-person condition
    ''' is added inside the shop condition.
    ''' </summary>
    Private _ShowSalesPersonOnly As Boolean = False

    Public Property FilterByShopID() As Integer
        Get
            Return _FilterByShopID
        End Get
        Set(ByVal value As Integer)
            _FilterByShopID = value
        End Set
    End Property

    Public Property ShowSalesPersonOnly() As Boolean
        Get
            Return _ShowSalesPersonOnly
        End Get
        Set(ByVal value As Boolean)
            _ShowSalesPersonOnly = value
        End Set
    End Property

    ''' <summary>
    ''' Clears the format strings on the ID, code, type and salary columns, turns on the total row
    ''' and applies the captions. Load calls it after binding the data source, so the columns it
    ''' indexes are already in place.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "")
        Try
            grdHelp.AutomaticSort = False

            grdHelp.RootTable.Columns(EnumGridHelp.EmployeeID).FormatString = ""
            grdHelp.RootTable.Columns(EnumGridHelp.ShopID).FormatString = ""
            grdHelp.RootTable.Columns(EnumGridHelp.EmployeeCode).FormatString = ""
            grdHelp.RootTable.Columns(EnumGridHelp.EmployeeType).FormatString = ""
            grdHelp.RootTable.Columns(EnumGridHelp.Salary).FormatString = ""

            grdHelp.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
            Call ApplyGridCaptions(Me.Name, grdHelp.Name, grdHelp, "")

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub frmEmployeeHelp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmEmployeeHelp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SetZenbevelIcon(Me)

        Catch ex As Exception

        End Try
        Me.Text = ""

        ' Finds caption rows for form ID '9999' whose control name starts with this form's name,
        ' and reads the text from the column named by the current system language.
        Dim dv As DataView = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.FormControlCaption.ToString), DataTable), "[Form ID] in (  '9999' ) AND [Control Name] Like  'frmEmployeeHelp%'", "")


        If dv IsNot Nothing AndAlso dv.Count <> 0 Then
            Dim iRow As Integer
            For iRow = 0 To dv.Count - 1
                Dim objCtrl As Control
                Dim strCtrlNameSplit As String()
                For Each objCtrl In Me.Controls
                    ' The control name is split on dots, and a row sets the title when its second
                    ' part equals the form name, e.g. "frmEmployeeHelp.frmEmployeeHelp".
                    strCtrlNameSplit = dv.Item(iRow).Item(dv.Table.Columns("Control Name").ColumnName).Split(".")
                    If Me.Name = strCtrlNameSplit(1) Then
                        Me.Text = dv.Item(iRow).Item(dv.Table.Columns(gstrSystemLanguage).ColumnName)
                        Exit For
                    End If
                Next
            Next
        End If

        ' Turned off while the grid is emptied and rebound; ApplyGridSettings turns it back on
        ' after binding.
        grdHelp.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False

        txtEmployeeCode.Text = ""
        txtEmployeeName.Text = ""
        grdHelp.DataSource = Nothing
        grdHelp.Refresh()

        ' A copy is used so that deleting the first row does not change the shared cached table.
        Dim dt As DataTable = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.ShopEmployee.ToString), DataTable).Copy()
        ' Removes the first row when its name equals the combo placeholder text, then commits the
        ' delete so the view does not show it.
        If dt.Rows(0)("Shop Employee Name") = gstrComboZeroIndexString Then dt.Rows(0).Delete() : dt.AcceptChanges()
        ' With FilterByShopID = 3 and ShowSalesPersonOnly on, the filter is "[Shop ID] =3 AND [Is
        ' Sales Person]= '1'"; with FilterByShopID = 0 it is empty and every row is shown.
        Dim dvResult As DataView = GetFilterDataFromDataTable(dt, IIf(_FilterByShopID > 0, "[Shop ID] =" & _FilterByShopID & IIf(_ShowSalesPersonOnly, " AND [Is Sales Person]= '1'", ""), ""), "")
        grdHelp.DataSource = dvResult
        Me.ApplyGridSettings("")

        dt = Nothing

    End Sub

    Private Sub txtCustomerCode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmployeeCode.KeyDown
        ' With an empty grid every key is ignored here, including Escape and Enter.
        If grdHelp.RowCount < 1 Then Exit Sub

        If e.KeyCode = Windows.Forms.Keys.Escape Then
            Me.Tag = Nothing
            Me.Close()
            Exit Sub
        End If

        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' The caller reads the chosen grid row from Tag after the form closes.
            Me.Tag = grdHelp.GetRow()
            Me.Close()
            Exit Sub
        End If

        If e.KeyCode = Windows.Forms.Keys.Down Then
            ' Moves down only when not already on the last row; with 5 rows, row 4 stays at 4.
            If grdHelp.Row >= 0 And grdHelp.Row < grdHelp.RowCount - 1 Then grdHelp.Row = grdHelp.Row + 1
            ' Copies the current row's code and name into both boxes so they match the highlighted
            ' row.
            txtEmployeeCode.Text = IIf(IsDBNull(grdHelp.GetValue(EnumGridHelp.EmployeeCode).ToString) = True, "", grdHelp.GetValue(EnumGridHelp.EmployeeCode).ToString)
            txtEmployeeName.Text = IIf(IsDBNull(grdHelp.GetValue(EnumGridHelp.EmployeeName).ToString) = True, "", grdHelp.GetValue(EnumGridHelp.EmployeeName).ToString)
            Exit Sub
        End If

        If e.KeyCode = Windows.Forms.Keys.Up Then
            If grdHelp.Row > 0 Then grdHelp.Row = grdHelp.Row - 1
            txtEmployeeCode.Text = IIf(IsDBNull(grdHelp.GetValue(EnumGridHelp.EmployeeCode).ToString) = True, "", grdHelp.GetValue(EnumGridHelp.EmployeeCode).ToString)
            txtEmployeeName.Text = IIf(IsDBNull(grdHelp.GetValue(EnumGridHelp.EmployeeName).ToString) = True, "", grdHelp.GetValue(EnumGridHelp.EmployeeName).ToString)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Same key handling as the code box, for the name box.
    ''' </summary>
    Private Sub txtCustomerName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmployeeName.KeyDown
        If grdHelp.RowCount < 1 Then Exit Sub

        If e.KeyCode = Windows.Forms.Keys.Escape Then
            Me.Tag = Nothing
            Me.Close()
            Exit Sub
        End If

        If e.KeyCode = Windows.Forms.Keys.Enter Then
            Me.Tag = grdHelp.GetRow()
            Me.Close()
            Exit Sub
        End If

        If e.KeyCode = Windows.Forms.Keys.Down Then
            If grdHelp.Row >= 0 And grdHelp.Row < grdHelp.RowCount - 1 Then grdHelp.Row = grdHelp.Row + 1
            txtEmployeeCode.Text = IIf(IsDBNull(grdHelp.GetValue(EnumGridHelp.EmployeeCode).ToString) = True, "", grdHelp.GetValue(EnumGridHelp.EmployeeCode).ToString)
            txtEmployeeName.Text = IIf(IsDBNull(grdHelp.GetValue(EnumGridHelp.EmployeeName).ToString) = True, "", grdHelp.GetValue(EnumGridHelp.EmployeeName).ToString)
            Exit Sub
        End If

        If e.KeyCode = Windows.Forms.Keys.Up Then
            If grdHelp.Row > 0 Then grdHelp.Row = grdHelp.Row - 1
            txtEmployeeCode.Text = IIf(IsDBNull(grdHelp.GetValue(EnumGridHelp.EmployeeCode).ToString) = True, "", grdHelp.GetValue(EnumGridHelp.EmployeeCode).ToString)
            txtEmployeeName.Text = IIf(IsDBNull(grdHelp.GetValue(EnumGridHelp.EmployeeName).ToString) = True, "", grdHelp.GetValue(EnumGridHelp.EmployeeName).ToString)
            Exit Sub
        End If
    End Sub

    Private Sub grdHelp_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdHelp.DoubleClick
        Me.Tag = grdHelp.GetRow()
        Me.Close()
    End Sub

    ''' <summary>
    ''' KeyUp rather than KeyDown, so the grid's own handling of the key has already run before Tag
    ''' is set.
    ''' </summary>
    Private Sub grdHelp_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdHelp.KeyUp
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            Me.Tag = Nothing
            Me.Close()
            Exit Sub
        End If


        If e.KeyCode = Windows.Forms.Keys.Enter Then
            Me.Tag = grdHelp.GetRow()
            Me.Close()
            Exit Sub

        End If
    End Sub

    Private Sub txtAcCode_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmployeeCode.KeyUp
        Try
            ' Arrow keys are skipped because KeyDown has just filled the box from the grid;
            ' filtering on that text would rebind the grid and lose the current position.
            If e.KeyCode = Windows.Forms.Keys.Down Or e.KeyCode = Windows.Forms.Keys.Up Then Exit Sub

            Dim dvResult As DataView, strAccode As String
            ' Builds a LIKE pattern that keeps a leading "*" as a wildcard and escapes "*" and "%"
            ' after it with brackets. For example, "*ab" gives "%ab" and matches "%ab%", while
            ' "a*b" gives "a[*]b".
            If txtEmployeeCode.Text.Trim.Length > 1 Then
                If txtEmployeeCode.Text.Trim.Substring(0, 1) = "*" Then
                    strAccode = "%" & txtEmployeeCode.Text.Trim.Substring(1).Replace("*", "[*]")
                    ' Single quotes are doubled so the text cannot end the quoted literal in the
                    ' filter expression.
                    strAccode = ("%" & strAccode.ToString.Trim.Substring(1).Replace("%", "[%]")).ToString.Replace("'", "''")
                Else
                    strAccode = txtEmployeeCode.Text.Trim.Substring(0, 1) & txtEmployeeCode.Text.Trim.Substring(1).Replace("*", "[*]")
                    strAccode = (txtEmployeeCode.Text.Trim.Substring(0, 1) & strAccode.ToString.Trim.Substring(1).Replace("%", "[%]")).ToString.Replace("'", "''")
                End If
            Else
                ' A single character only has its quotes doubled, so typing just "*" or "%" works
                ' as a wildcard and matches every code.
                strAccode = txtEmployeeCode.Text.Trim.Replace("'", "''")
            End If
            ' Filters the shared cached table directly and excludes rows whose Shop Employee ID is
            ' 0. The shop and sales-person conditions are added in the same way as on load.
            dvResult = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.ShopEmployee.ToString), " ([Shop Employee ID] <> 0 AND [Shop Employee Code] like '" & strAccode & "%')" & IIf(_FilterByShopID > 0, " AND [Shop ID] =" & _FilterByShopID & IIf(_ShowSalesPersonOnly, " AND [Is Sales Person]= '1'", ""), ""), "")

            grdHelp.DataSource = dvResult
            dvResult = Nothing

        Catch ex As Exception
            ' Shows a bad filter pattern or a lookup error to the user instead of letting the key
            ' event fail.
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub txtAcName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmployeeName.KeyUp
        Try
            If e.KeyCode = Windows.Forms.Keys.Down Or e.KeyCode = Windows.Forms.Keys.Up Then Exit Sub

            ' Builds the name pattern with the same escaping rules as the code box, against [Shop
            ' Employee Name].
            Dim dvResult As DataView, strAccode As String
            If txtEmployeeName.Text.Trim.Length > 1 Then
                If txtEmployeeName.Text.Trim.Substring(0, 1) = "*" Then
                    strAccode = "%" & txtEmployeeName.Text.Trim.Substring(1).Replace("*", "[*]")
                    strAccode = ("%" & strAccode.ToString.Trim.Substring(1).Replace("%", "[%]")).ToString.Replace("'", "''")
                Else
                    strAccode = txtEmployeeName.Text.Trim.Substring(0, 1) & txtEmployeeName.Text.Trim.Substring(1).Replace("*", "[*]")
                    strAccode = (txtEmployeeName.Text.Trim.Substring(0, 1) & strAccode.ToString.Trim.Substring(1).Replace("%", "[%]")).ToString.Replace("'", "''")
                End If
            Else
                strAccode = txtEmployeeName.Text.Trim.Replace("'", "''")
            End If
            ' The same ID, shop and sales-person conditions as the code search are applied here.
            dvResult = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.ShopEmployee.ToString), "([Shop Employee ID] <> 0 AND [Shop Employee Name] like '" & strAccode & "%')" & IIf(_FilterByShopID > 0, " AND [Shop ID] =" & _FilterByShopID & IIf(_ShowSalesPersonOnly, " AND [Is Sales Person]= '1'", ""), ""), "")

            grdHelp.DataSource = dvResult
            dvResult = Nothing

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub grdHelp_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdHelp.SelectionChanged
        Try
            ' When the selection lands on the total row, MoveLast puts the current position on the
            ' last row. This keeps Enter and the arrow-key copy working with a data row.
            If grdHelp.RowCount > 0 AndAlso grdHelp.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                grdHelp.MoveLast()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
