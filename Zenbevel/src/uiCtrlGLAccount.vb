Imports System.Data.SqlClient
Imports Janus.Windows.GridEX
Imports Utility
Imports Utility.Utility

''' <summary>
''' Entry box for a general ledger account code. Validating looks the code up at the level set in
''' ShowAccountLevel (detail accounts, or third-level account heads), keeps the account's id in
''' GLAccountID and shows its title in AccountNameLabel. F1 or the button opens the account help.
''' </summary>
Public Class uiCtrlGLAccount

#Region "Declaration Area"
    Public Enum GLAccountLevels
        DetailLevel = 0
        ThirdLevel = 1
    End Enum
#End Region

#Region "Properties"
    Private _ShowAccountLevel As GLAccountLevels = GLAccountLevels.DetailLevel
    Public Property ShowAccountLevel() As GLAccountLevels
        Get
            Return _ShowAccountLevel
        End Get
        Set(ByVal Value As GLAccountLevels)
            _ShowAccountLevel = Value
        End Set
    End Property

    Private _GLAccountID As Integer = 0
    ''' <summary>
    ''' Id of the account found for the code (coa_detail_id, or main_sub_sub_id at the third
    ''' level); 0 when none.
    ''' </summary>
    Public Property GLAccountID() As Integer
        Get
            Return _GLAccountID
        End Get
        Set(ByVal Value As Integer)
            _GLAccountID = Value
        End Set
    End Property

    Private _AccountNameLabel As Label = Nothing
    ''' <summary>
    ''' The label beside the box that shows the account's title. Nothing shows it nowhere.
    ''' </summary>
    Public Property AccountNameLabel() As Label
        Get
            Return _AccountNameLabel
        End Get
        Set(ByVal Value As Label)
            _AccountNameLabel = Value
        End Set
    End Property

    Public Overrides Property Text() As String
        Get
            Return txtACCode.Text
        End Get
        Set(ByVal Value As String)
            txtACCode.Text = Value
        End Set
    End Property
#End Region

#Region "User Defined Function"
    Private Sub ShowAccountName(ByVal strName As String)
        If _AccountNameLabel IsNot Nothing Then
            _AccountNameLabel.Text = strName
        End If
    End Sub

    Private Sub ShowHelp()
        Dim frm As New frmAccountHelp
        frm.ShowInTaskbar = False
        ApplyStyleSheet(frm, frm.Name, "Form")
        frm.ShowDialog()
        ' The help returns the chosen row through Tag: cells 0, 2 and 3 hold the id, code and title.
        If frm.Tag IsNot Nothing Then
            Dim objRow As GridEXRow = CType(frm.Tag, GridEXRow)
            txtACCode.Text = objRow.Cells(2).Value.ToString()
            txtACName_Validating(txtACCode, New System.ComponentModel.CancelEventArgs)
        End If
        frm.Dispose()
        frm = Nothing
    End Sub
#End Region

#Region "Events"
    ''' <summary>
    ''' Looks the code up. Forms call it directly, with Nothing for both arguments, after they
    ''' load a code into the box. An empty box clears the account; an unknown code is reported and
    ''' clears it too.
    ''' </summary>
    Public Sub txtACName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtACCode.Validating
        Try
            Dim strCode As String = txtACCode.Text.Trim
            If strCode = "" Then
                _GLAccountID = 0
                ShowAccountName("")
                Exit Sub
            End If

            Dim dtAccount As New DataTable
            Dim strSQL As String
            If _ShowAccountLevel = GLAccountLevels.ThirdLevel Then
                strSQL = "SELECT main_sub_sub_id AS [ID], sub_sub_title AS [Title] FROM tblGlCOAMainSubSub WHERE sub_sub_code = @Code"
            Else
                strSQL = "SELECT coa_detail_id AS [ID], detail_title AS [Title] FROM tblGlCOAMainSubSubDetail WHERE detail_code = @Code"
            End If
            Using daAccount As New SqlDataAdapter(strSQL, DAL.SQLHelper.CON_STR)
                daAccount.SelectCommand.Parameters.AddWithValue("@Code", strCode)
                daAccount.Fill(dtAccount)
            End Using

            If dtAccount.Rows.Count = 0 Then
                _GLAccountID = 0
                ShowAccountName("")
                ShowErrorMessage("Invalid Account Code")
            Else
                _GLAccountID = CInt(dtAccount.Rows(0)("ID"))
                ShowAccountName(dtAccount.Rows(0)("Title").ToString())
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub txtACCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtACCode.KeyDown
        Try
            If e.KeyCode = Keys.F1 Then
                ShowHelp()
            End If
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
        txtACCode.Focus()
    End Sub

End Class
