' Shows a customer lookup dialog over the cached master customer table held in gObjMyAppHashTable.
' The caller sets FilterByShopID and ShowOnlyCreditCustomers before the form loads. Load then
' binds a filtered copy of the table to grdHelp, and ApplyGridSettings hides every column except
' customer number and name. Each key released in the code box or the name box rebuilds the grid's
' view with a LIKE prefix search that keeps the same shop and credit limits. Enter or a
' double-click puts the current GridEX row into Tag and closes the form, and Escape sets Tag to
' Nothing, so the caller reads Tag once the form has closed.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Data
Imports Utility
Public Class frmCustomerHelp

#Region "Declarations"

    Dim strTotalRecords As String = String.Empty
    ''' <summary>
    ''' The members serve as column indexes into grdHelp.RootTable and as GetValue keys, so their
    ''' order must match the column order of the customer table that RetrieveStructure copies; for
    ''' example, CustomerNo is 2 and CustomerName is 3.
    ''' </summary>
    Public Enum EnumGridHelp
        CustomerID
        ShopID
        CustomerNo
        CustomerName
        CustomerSecurityCode
        CustomerCreditLimit
        AllowCredit
        DiscountPercentage
        MobilePhone
        CustomerTypeID
        EndDate

    End Enum
#End Region
    ' $001
    ' Added new property to filter customers by shop ID
    Property FilterByShopID As Integer
        Get
            Return _FilterByShopID
        End Get
        Set(ByVal value As Integer)
            _FilterByShopID = value
        End Set
    End Property
    ''' <summary>
    ''' Zero, the default, means no shop limit, and any positive value adds a [Shop ID] condition;
    ''' Load reads it once and the key handlers read it on every keystroke, so it must be set before
    ''' the form is shown.
    ''' </summary>
    Private _FilterByShopID As Integer

    ' $002
    ' Added new property to filter customers by credit allow
    Property ShowOnlyCreditCustomers As Boolean
        Get
            Return _ShowOnlyCreditCustomers
        End Get
        Set(ByVal value As Boolean)
            _ShowOnlyCreditCustomers = value
        End Set
    End Property
    ''' <summary>
    ''' False by default; when True, each filter this form builds adds an [Allow Credit] condition.
    ''' </summary>
    Private _ShowOnlyCreditCustomers As Boolean

    ' $002 end
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "")
        ' Must run after RetrieveStructure has created the columns, because each setting looks a
        ' column up by its EnumGridHelp ordinal; any failure is rethrown to the caller.
        Try
            Me.grdHelp.AutomaticSort = False
            ' The hidden columns stay in each row, so the row handed back through Tag still
            ' carries ID, shop, credit and the other fields.
            Me.grdHelp.RootTable.Columns(EnumGridHelp.CustomerID).Visible = False
            Me.grdHelp.RootTable.Columns(EnumGridHelp.ShopID).Visible = False
            Me.grdHelp.RootTable.Columns(EnumGridHelp.CustomerSecurityCode).Visible = False
            Me.grdHelp.RootTable.Columns(EnumGridHelp.CustomerCreditLimit).Visible = False
            Me.grdHelp.RootTable.Columns(EnumGridHelp.AllowCredit).Visible = False
            Me.grdHelp.RootTable.Columns(EnumGridHelp.DiscountPercentage).Visible = False
            Me.grdHelp.RootTable.Columns(EnumGridHelp.MobilePhone).Visible = False
            Me.grdHelp.RootTable.Columns(EnumGridHelp.CustomerTypeID).Visible = False ' $001
            Me.grdHelp.RootTable.Columns(EnumGridHelp.EndDate).Visible = False

            Me.grdHelp.RootTable.Columns(EnumGridHelp.CustomerNo).Width = 125
            Me.grdHelp.RootTable.Columns(EnumGridHelp.CustomerName).Width = 230

            Me.grdHelp.RootTable.Columns(EnumGridHelp.CustomerID).FormatString = ""
            Me.grdHelp.RootTable.Columns(EnumGridHelp.ShopID).FormatString = ""
            Me.grdHelp.RootTable.Columns(EnumGridHelp.CustomerSecurityCode).FormatString = ""
            Me.grdHelp.RootTable.Columns(EnumGridHelp.CustomerCreditLimit).FormatString = ""
            Me.grdHelp.RootTable.Columns(EnumGridHelp.AllowCredit).FormatString = ""
            Me.grdHelp.RootTable.Columns(EnumGridHelp.DiscountPercentage).FormatString = ""
            Me.grdHelp.RootTable.Columns(EnumGridHelp.EndDate).FormatString = gstrDisplayDateFormat

            ' Load turns the total row off before binding and this turns it back on;
            ' grdHelp_SelectionChanged reacts when that row becomes current.
            Me.grdHelp.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
            ApplyGridCaptions(Me.Name, Me.grdHelp.Name, Me.grdHelp, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


#Region "Form Events"
    Private Sub frmCustomerHelp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Escape at form level closes without setting Tag, so Tag keeps whatever value it
            ' already held.
            If e.KeyCode = Keys.Escape Then Me.Close()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub frmCustomerHelp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Icon errors are swallowed so that the rest of Load still runs.
            SetZenbevelIcon(Me)
        Catch ex As Exception
        End Try
        Dim dtHelpTable As DataTable
        Dim dvHelpData As DataView

        ' Clearing DataSource and structure before binding lets RetrieveStructure build the
        ' columns from the new view.
        Me.grdHelp.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False

        Me.txtCurstomerCode.Text = ""
        Me.txtCustomerName.Text = ""
        Me.grdHelp.DataSource = Nothing
        Me.grdHelp.ClearStructure()
        Me.grdHelp.Refresh()
        ' Copy gives Load its own table to filter; the KeyUp handlers below filter the cached
        ' table itself.
        dtHelpTable = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.MasterCustomers.ToString()), DataTable).Copy

        '*** $002
        dvHelpData = GetFilterDataFromDataTable(dtHelpTable, IIf(_FilterByShopID > 0, "[Shop ID] =" & _FilterByShopID & IIf(_ShowOnlyCreditCustomers, " AND [Allow Credit]= 1", ""), IIf(_ShowOnlyCreditCustomers, " [Allow Credit]= True", "")), "")
        '*** $002
        Me.grdHelp.DataSource = dvHelpData
        ' The view bound above uses a filter such as "[Shop ID] =3 AND [Allow Credit]= 1" for shop
        ' 3 with credit only, " [Allow Credit]= True" for shop 0 with credit only, and an empty
        ' expression when neither is set.
        Me.grdHelp.RetrieveStructure()
        ' Must follow RetrieveStructure, because the settings index the columns it just created.
        ApplyGridSettings()

        dtHelpTable = Nothing

    End Sub
#End Region

#Region "Control Events"

    Private Sub txtCustomerCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCurstomerCode.KeyDown
        ' With no rows every key is ignored here, Escape and Enter included, so the form stays
        ' open and Tag is unchanged.
        If Me.grdHelp.RowCount < 1 Then Exit Sub
        If e.KeyCode = Keys.Escape Then
            Me.Tag = Nothing
            Me.Close()
        ElseIf e.KeyCode = Keys.Enter Then
            ' Tag receives the grid's current row, not the typed text.
            Me.Tag = Me.grdHelp.GetRow()
            Me.Close()
        ElseIf e.KeyCode = Keys.Down Then
            ' Down moves only while a later row exists; with 5 rows it goes from Row 3 to 4 but
            ' never past 4, and the current row's number and name are then copied into both boxes.
            If Me.grdHelp.Row >= 0 And Me.grdHelp.Row < Me.grdHelp.RowCount - 1 Then Me.grdHelp.Row = Me.grdHelp.Row + 1
            ' Setting the text here does not trigger a new search, because the KeyUp handlers exit
            ' on Up and Down.
            Me.txtCurstomerCode.Text = IIf(IsDBNull(Me.grdHelp.GetValue(EnumGridHelp.CustomerNo).ToString()), "", Me.grdHelp.GetValue(EnumGridHelp.CustomerNo).ToString())
            Me.txtCustomerName.Text = IIf(IsDBNull(Me.grdHelp.GetValue(EnumGridHelp.CustomerName).ToString()), "", Me.grdHelp.GetValue(EnumGridHelp.CustomerName).ToString())
        ElseIf e.KeyCode = Keys.Up Then
            ' Up stops at row 0.
            If Me.grdHelp.Row > 0 Then Me.grdHelp.Row = Me.grdHelp.Row - 1
            Me.txtCurstomerCode.Text = IIf(IsDBNull(Me.grdHelp.GetValue(EnumGridHelp.CustomerNo).ToString()), "", Me.grdHelp.GetValue(EnumGridHelp.CustomerNo).ToString())
            Me.txtCustomerName.Text = IIf(IsDBNull(Me.grdHelp.GetValue(EnumGridHelp.CustomerName).ToString()), "", Me.grdHelp.GetValue(EnumGridHelp.CustomerName).ToString())
        End If
    End Sub
    Private Sub txtCustomerName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCustomerName.KeyDown
        ' Same handling as the customer code box, so either box can drive the grid selection.
        If Me.grdHelp.RowCount < 1 Then Exit Sub
        If e.KeyCode = Keys.Escape Then
            Me.Tag = Nothing
            Me.Close()
        ElseIf e.KeyCode = Keys.Enter Then
            Me.Tag = Me.grdHelp.GetRow()
            Me.Close()
        ElseIf e.KeyCode = Keys.Down Then
            If Me.grdHelp.Row >= 0 And Me.grdHelp.Row < Me.grdHelp.RowCount - 1 Then Me.grdHelp.Row = Me.grdHelp.Row + 1
            Me.txtCurstomerCode.Text = IIf(IsDBNull(Me.grdHelp.GetValue(EnumGridHelp.CustomerNo).ToString()), "", Me.grdHelp.GetValue(EnumGridHelp.CustomerNo).ToString())
            Me.txtCustomerName.Text = IIf(IsDBNull(Me.grdHelp.GetValue(EnumGridHelp.CustomerName).ToString()), "", Me.grdHelp.GetValue(EnumGridHelp.CustomerName).ToString())

        ElseIf e.KeyCode = Keys.Up Then
            If Me.grdHelp.Row > 0 Then Me.grdHelp.Row = Me.grdHelp.Row - 1
            Me.txtCurstomerCode.Text = IIf(IsDBNull(Me.grdHelp.GetValue(EnumGridHelp.CustomerNo).ToString()), "", Me.grdHelp.GetValue(EnumGridHelp.CustomerNo).ToString())
            Me.txtCustomerName.Text = IIf(IsDBNull(Me.grdHelp.GetValue(EnumGridHelp.CustomerName).ToString()), "", Me.grdHelp.GetValue(EnumGridHelp.CustomerName).ToString())

        End If
    End Sub


    Private Sub grdHelp_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdHelp.DoubleClick

        ' Only Record rows go to Tag, so double-clicking the total row or any other non-record row
        ' leaves the form open.
        If Me.grdHelp.RecordCount = 0 Then Exit Sub
        If Me.grdHelp.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
            Me.Tag = Me.grdHelp.GetRow
            Me.Close()
        End If

    End Sub

    Private Sub grdHelp_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdHelp.KeyUp
        ' Unlike the text boxes, Enter here returns the current row without checking its type or
        ' the row count.
        If e.KeyCode = Keys.Escape Then
            Me.Tag = Nothing
            Me.Close()
        ElseIf e.KeyCode = Keys.Enter Then
            Me.Tag = Me.grdHelp.GetRow()
            Me.Close()
        End If
    End Sub

    Private Sub txtAcCode_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCurstomerCode.KeyUp
        Dim auStrSearchString As String
        Dim dvHelpData As DataView

        Try

            ' The arrow keys are handled in KeyDown, which sets this box's text itself; searching
            ' again on them would reset the grid under the selection.
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then Exit Sub
            ' Input of two or more characters is escaped in two steps: a leading * becomes % for a
            ' contains search, any later * is bracketed and ' is doubled, and then % in the rest
            ' is bracketed; any other first character is kept as typed, and a single character
            ' only has its quotes doubled.
            If txtCurstomerCode.Text.Trim.Length > 1 Then
                If Me.txtCurstomerCode.Text.Trim.Substring(0, 1) = "*" Then
                    ' For example, "*ab'c" becomes "%ab''c" in this step, stays "%ab''c" in the
                    ' next one, and gives the filter like '%ab''c%'.
                    auStrSearchString = ("%" & Me.txtCurstomerCode.Text.Trim.Substring(1).Replace("*", "[*]")).ToString.Replace("'", "''")
                    auStrSearchString = ("%" & auStrSearchString.ToString.Trim.Substring(1).Replace("%", "[%]")).ToString

                Else

                    ' For example, "AB*1" becomes "AB[*]1", giving the filter like 'AB[*]1%'.
                    auStrSearchString = (Me.txtCurstomerCode.Text.Trim.Substring(0, 1) & Me.txtCurstomerCode.Text.Trim.Substring(1).Replace("*", "[*]")).ToString.Replace("'", "''")
                    auStrSearchString = (Me.txtCurstomerCode.Text.Trim.Substring(0, 1) & auStrSearchString.ToString.Trim.Substring(1).Replace("%", "[%]")).ToString
                End If
            Else
                auStrSearchString = Me.txtCurstomerCode.Text.Trim.Replace("'", "''")

            End If

            'The affect of this change is that one does not have to give '%' after specifying few letters
            'of customer no. to search

            '$002 allow searching with filter shop id and credit allow

            'Bug #9332: Destination Invoice: Issue Code > Help Customer Help
            dvHelpData = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.MasterCustomers.ToString()), DataTable), "[Customer No] like '" & auStrSearchString & "%'" & IIf(_FilterByShopID > 0, " AND [Shop ID] =" & _FilterByShopID, "") & IIf(_ShowOnlyCreditCustomers, " AND [Allow Credit]= 1", ""), "")
            ' The filter appended a trailing %, so typed text matches as a prefix unless it began
            ' with *, and it repeats the shop and credit limits used by Load.
            Me.grdHelp.DataSource = dvHelpData
            dvHelpData = Nothing

        Catch ex As Exception
            ' Errors are shown in a message box and the form stays open.
            MsgBox(ex.Message)

        End Try

    End Sub

    Private Sub txtAcName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCustomerName.KeyUp
        Dim auStrSearchString As String
        Dim dvHelpData As DataView

        Try
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then Exit Sub
            ' Same escaping and filter as the code box, but applied to [Customer Name]; for
            ' example, "*smi" lists every name that contains smi.
            If txtCustomerName.Text.Trim.Length > 1 Then
                If Me.txtCustomerName.Text.Trim.Substring(0, 1) = "*" Then
                    auStrSearchString = ("%" & Me.txtCustomerName.Text.Trim.Substring(1).Replace("*", "[*]")).ToString.Replace("'", "''")
                    auStrSearchString = ("%" & auStrSearchString.ToString.Trim.Substring(1).Replace("%", "[%]")).ToString

                Else

                    auStrSearchString = (Me.txtCustomerName.Text.Trim.Substring(0, 1) & Me.txtCustomerName.Text.Trim.Substring(1).Replace("*", "[*]")).ToString.Replace("'", "''")
                    auStrSearchString = (Me.txtCustomerName.Text.Trim.Substring(0, 1) & auStrSearchString.ToString.Trim.Substring(1).Replace("%", "[%]")).ToString
                End If
            Else
                auStrSearchString = Me.txtCustomerName.Text.Trim.Replace("'", "''")
            End If

            'The affect of this change is that one does not have to give '%' after specifying few letters
            'of customer name to search

            '$002 allow searching with filter shop id and credit allow
            dvHelpData = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.MasterCustomers.ToString()), DataTable), "[Customer Name] like '" & auStrSearchString & "%'" & IIf(_FilterByShopID > 0, " AND [Shop ID] =" & _FilterByShopID, "") & IIf(_ShowOnlyCreditCustomers, " AND [Allow Credit]= 1", ""), "")

            Me.grdHelp.DataSource = dvHelpData
            dvHelpData = Nothing

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub

    Private Sub grdHelp_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdHelp.SelectionChanged

        Try
            ' When the total row becomes current, MoveLast is called to reposition the grid,
            ' because Enter in the grid and in the text boxes hands the current row to Tag without
            ' checking its type.
            If Me.grdHelp.RowCount > 0 Then
                If Me.grdHelp.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                    Me.grdHelp.MoveLast()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

#End Region

End Class
