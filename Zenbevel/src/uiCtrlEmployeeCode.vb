Imports System.ComponentModel
Imports Janus.Windows.GridEX
Imports Utility
Imports Utility.Utility

''' <summary>
''' Entry box for a shop employee (sales person) code. Validating looks the code up in the cached
''' shop employee list, optionally limited to one shop and to sales persons, fills EmployeeID,
''' EmployeeName and SelectedCustomerShopID and raises GetEmployee. F1 or the button opens the
''' employee help.
''' </summary>
Public Class uiCtrlEmployeeCode

#Region "Properties"
    ''' <summary>
    ''' Hides UserControl.KeyDown: raised for every key pressed in the code box, with the box
    ''' itself as sender.
    ''' </summary>
    Public Shadows Event KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    Public Overrides Property Text() As String
        Get
            Return txtEmployeeCode.Text
        End Get
        Set(ByVal Value As String)
            txtEmployeeCode.Text = Value
        End Set
    End Property

    Dim _EmployeeID As Long
    Public Property EmployeeID() As Long
        Get
            Return _EmployeeID
        End Get
        Set(ByVal Value As Long)
            _EmployeeID = Value
        End Set
    End Property

    Dim _EmployeeName As String
    Public Property EmployeeName() As String
        Get
            Return _EmployeeName
        End Get
        Set(ByVal Value As String)
            _EmployeeName = Value
        End Set
    End Property

    Dim _FilterByShopID As Long
    ''' <summary>
    ''' 0 or less searches every shop.
    ''' </summary>
    Public Property FilterByShopID() As Long
        Get
            Return _FilterByShopID
        End Get
        Set(ByVal Value As Long)
            _FilterByShopID = Value
        End Set
    End Property

    Dim _ShowSalesPersonOnly As Boolean = False
    ''' <summary>
    ''' Limits the search to sales persons; applies only together with a shop filter, as in the
    ''' employee help.
    ''' </summary>
    Public Property ShowSalesPersonOnly() As Boolean
        Get
            Return _ShowSalesPersonOnly
        End Get
        Set(ByVal Value As Boolean)
            _ShowSalesPersonOnly = Value
        End Set
    End Property

    Dim _SelectedCustomerShopID As Long
    ''' <summary>
    ''' Shop of the employee found.
    ''' </summary>
    Public Property SelectedCustomerShopID() As Long
        Get
            Return _SelectedCustomerShopID
        End Get
        Set(ByVal Value As Long)
            _SelectedCustomerShopID = Value
        End Set
    End Property
#End Region

#Region "User Defined Function"
    Private Sub ShowHelp()
        Dim objfrmEmployeeHelp As New frmEmployeeHelp
        ApplyStyleSheet(objfrmEmployeeHelp, objfrmEmployeeHelp.Name, "Form")
        objfrmEmployeeHelp.FilterByShopID = CInt(_FilterByShopID)
        objfrmEmployeeHelp.ShowSalesPersonOnly = _ShowSalesPersonOnly
        objfrmEmployeeHelp.ShowDialog()
        ' Tag is Nothing when the help closes without a pick, and then nothing changes.
        If objfrmEmployeeHelp.Tag IsNot Nothing Then
            Dim objRow As GridEXRow = DirectCast(objfrmEmployeeHelp.Tag, GridEXRow)
            txtEmployeeCode.Text = IIf(IsDBNull(objRow.Cells(frmEmployeeHelp.EnumGridHelp.EmployeeCode).Value), "", objRow.Cells(frmEmployeeHelp.EnumGridHelp.EmployeeCode).Value).ToString()
            EmployeeID = Val("" & objRow.Cells(frmEmployeeHelp.EnumGridHelp.EmployeeID).Value)
            EmployeeName = "" & objRow.Cells(frmEmployeeHelp.EnumGridHelp.EmployeeName).Value
            SelectedCustomerShopID = Val("" & objRow.Cells(frmEmployeeHelp.EnumGridHelp.ShopID).Value)
            RaiseEvent GetEmployee(Me)
            ' A pick acts like Enter typed in the box.
            RaiseEvent KeyDown(txtEmployeeCode, New KeyEventArgs(Keys.Enter))
        End If
        objfrmEmployeeHelp.Dispose()
    End Sub
#End Region

#Region "Events"
    Public Delegate Sub Employee(ByVal sender As uiCtrlEmployeeCode)
    Public Event GetEmployee As Employee

    Private Sub txtEmployeeCode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmployeeCode.KeyDown
        Try
            If e.KeyCode = Keys.F1 Then
                ShowHelp()
            Else
                RaiseEvent KeyDown(sender, e)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Looks the typed code up. An unknown code is reported and clears the employee; GetEmployee
    ''' is raised either way, so listeners must handle EmployeeID = 0.
    ''' </summary>
    Public Sub txtEmployeeCode_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtEmployeeCode.Validating
        Try
            Dim strCode As String = txtEmployeeCode.Text.Trim
            Dim dvData As DataView = Nothing
            If strCode <> "" Then
                Dim strFilter As String = "[Shop Employee ID] <> 0 AND [Shop Employee Code] = '" & strCode.Replace("'", "''") & "'"
                If _FilterByShopID > 0 Then
                    strFilter &= " AND [Shop ID] = " & _FilterByShopID & IIf(_ShowSalesPersonOnly, " AND [Is Sales Person] = '1'", "")
                End If
                dvData = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.ShopEmployee.ToString), strFilter, "")
            End If

            If dvData Is Nothing OrElse dvData.Count = 0 Then
                If strCode <> "" Then
                    ShowErrorMessage("Invalid Employee Code")
                End If
                EmployeeID = 0
                EmployeeName = ""
                SelectedCustomerShopID = 0
            Else
                EmployeeID = Val("" & dvData(0)("Shop Employee ID"))
                EmployeeName = "" & dvData(0)("Shop Employee Name")
                SelectedCustomerShopID = Val("" & dvData(0)("Shop ID"))
            End If
            RaiseEvent GetEmployee(Me)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            ShowHelp()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

    Public Shadows Sub Focus()
        txtEmployeeCode.Focus()
    End Sub

End Class
