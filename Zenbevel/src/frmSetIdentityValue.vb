' Lets the user pick a database table and reset its identity counter to the highest value
' currently stored in that table's identity column. On load the form fills the table combo and
' then disables the record-editing and navigation buttons. The reseed click first validates the
' selection. It then finds the identity column through INFORMATION_SCHEMA, reads that column's
' maximum and issues DBCC CHECKIDENT with that value, after which the combo returns to its
' placeholder row. The IGeneral members this form does not need are left empty.
Imports DAL
Imports Utility
Imports System.Collections.Specialized
Public Class frmSetIdentityValue
    Implements IGeneral

    ''' <summary>
    ''' Filled at load with the security controls returned for this form's name.
    ''' </summary>
    Dim mobjControlList As NameValueCollection

#Region " Interface Methods "

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplyGridSettings

    End Sub

    ''' <summary>
    ''' Mode and Condition are ignored. The five record buttons are always disabled, and passing
    ''' VIEW also disables the four navigation buttons.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.VIEW)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillCombos
        Try
            Dim objValidationsDAL As New ValidationsDAL
            Dim drNew As DataRow
            Dim dt As DataTable
            Dim AcStringCustomSource As AutoCompleteStringCollection

            ' A placeholder row is inserted at index 0, so SelectedIndex 0 means that no table is
            ' chosen. IsValidate and ReSetControls both rely on this.
            dt = objValidationsDAL.GetDatabaseObjects("Tables")
            drNew = dt.NewRow
            drNew("name") = gstrComboZeroIndexString
            dt.Rows.InsertAt(drNew, 0)
            cboTables.DataSource = dt
            cboTables.DisplayMember = "name"
            cboTables.ValueMember = "name"

            AcStringCustomSource = New AutoCompleteStringCollection()

            ' Only real table names go into the autocomplete source, so typing can never complete
            ' to the placeholder text.
            For Each dr As DataRow In dt.Rows
                If dr("Name") <> gstrComboZeroIndexString Then
                    AcStringCustomSource.Add(dr("Name"))
                End If
            Next

            cboTables.AutoCompleteCustomSource = AcStringCustomSource


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Index 0 is the placeholder and -1 means nothing is selected. Both fail with a message and
    ''' put focus back on the combo.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = EnumDataMode.VIEW, Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.IsValidate
        Try
            If cboTables.SelectedIndex <= 0 Then
                ShowValidationMessage("Please select a Database Table")
                cboTables.Focus()
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ReSetControls
        Try
            ' Returns the combo to the placeholder row, so each reseed needs a fresh table
            ' selection.
            cboTables.SelectedIndex = 0
            cboTables.Focus()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements Utility.IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements Utility.IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' BLANK and VIEW both disable all four navigation buttons, and NEW enables them. Any other
    ''' mode leaves them unchanged.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.BLANK Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.NEW Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.VIEW Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Update

    End Function

#End Region

#Region " Form Events"

    Private Sub frmSetIdentityValue_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmSetIdentityValue_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+X closes the form only while Exit is enabled. The form receives the key because
            ' KeyPreview is set during Load.
            If e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Errors raised anywhere in loading are shown as a message instead of being rethrown, so the
    ''' form still opens even if the table list fails to load.
    ''' </summary>
    Private Sub frmSetIdentityValue_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.KeyPreview = True
            mobjControlList = GetFormSecurityControls(Me.Name)

            SetConfigurationBaseSetting()
            FillCombos()
            ApplySecurity(EnumDataMode.VIEW)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region "Button Events"

    ''' <summary>
    ''' Every record button and Exit share this handler and simply close the form. After
    ''' ApplySecurity runs, only Exit among them stays enabled.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnUpdate.Click, btnCancel.Click, btnNew.Click, btnDelete.Click, btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnSetIdentity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetIdentity.Click
        Try
            If IsValidate() = False Then Exit Sub

            Dim strColumnName As String
            Dim drIdentity As DataRow
            Dim drMaxIdentity As DataRow
            Dim strTableName As String = CStr(cboTables.SelectedValue)
            ' Closing brackets are doubled so that a table name with spaces or brackets stays a
            ' valid identifier. For example, a]b becomes [a]]b].
            Dim strQuotedTableName As String = "[" & Replace(strTableName, "]", "]]") & "]"

            ' The lookup matches on table name alone, with single quotes doubled for the string
            ' literal. The first field of the returned row is used as the identity column name.
            strColumnName = "SELECT ISC.COLUMN_NAME FROM INFORMATION_SCHEMA.COLUMNS AS ISC " & _
                         "JOIN INFORMATION_SCHEMA.TABLES AS IST ON IST.TABLE_NAME = ISC.TABLE_NAME " & _
                         "WHERE COLUMNPROPERTY(OBJECT_ID(ISC.TABLE_NAME),ISC.COLUMN_NAME,'IsIdentity') = 1 And ISC.TABLE_NAME='" & Replace(strTableName, "'", "''") & "'"

            drIdentity = (New DALReports).ReturnDataRow(strColumnName, Nothing)

            ' A Nothing row is taken to mean that the table has no identity column.
            If drIdentity IsNot Nothing Then
                ' ISNULL turns the MAX of an empty table into 0, so the reseed value becomes 0.
                ' The column name is bracket-quoted the same way as the table name.
                strColumnName = "Select ISNULL(Max([" & Replace(CStr(drIdentity(0)), "]", "]]") & "]),0) from " & strQuotedTableName
                drMaxIdentity = (New DALReports).ReturnDataRow(strColumnName, Nothing)

                If drMaxIdentity IsNot Nothing Then
                    ' The bracketed name now sits inside a string literal, so its single quotes
                    ' are doubled as well. A highest value of 57 reseeds the counter to 57, so the
                    ' next row gets 58.
                    strColumnName = "DBCC CheckIDENT ('" & Replace(strQuotedTableName, "'", "''") & "',Reseed," & drMaxIdentity(0) & ")"
                    ' Success is reported as soon as ExecuteQuery returns without raising an
                    ' exception.
                    Dim intResult As Integer = (New DALReports).ExecuteQuery(strColumnName, "", Nothing)
                    ShowInformationMessage("Identity column reseed completed successfully.")
                End If
            Else
                ShowInformationMessage("No Identity column is defined in selected table.")
            End If

            ' Runs after either message, so the combo returns to the placeholder whenever no
            ' exception occurred.
            ReSetControls(0)

        Catch ex As Exception
            ' An error from any of the three queries is shown here and skips the reset, so the
            ' chosen table stays selected.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

End Class
