' Builds a screen where users choose which controls on other forms are hidden, listing each form's
' customizable controls in a grid grouped by form caption. On load the form reads its own security
' control list, sets button states from it, and then loads the records. GetAllRecords queries the
' customization rows, with captions translated into the system language and some product captions
' swapped for configuration values, binds them to the grid, and lays the grid out through
' ApplyGridSettings. Save writes back only the rows whose Hidden value changed, in one
' transaction, and then reloads the grid.
Imports DAL
Imports DAL.SQLHelper
Imports Utility.Utility
Imports System.Data.SqlClient
Imports Utility.Methods
Public Class frmCustomizeformControls
    Implements IGeneral
    ''' <summary>
    ''' Security control names for this form, filled on load. ApplySecurity treats a missing key as
    ''' no permission, because the NameValueCollection indexer returns Nothing for a missing key.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Positions of the grid columns. They must stay in the same order as the SELECT in
    ''' GetAllRecords, since columns and DataRow fields are read by ordinal: ID is FORM_ID, FormName
    ''' is Form_Name_New, FormCaption is Form, ControlCaption is Control and Hiden is Hidden.
    ''' </summary>
    Private Enum EnumGrid
        ID
        FormName
        FormCaption
        ControlName
        ControlCaption
        Hiden
    End Enum
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements Utility.Utility.IGeneral.ApplyGridSettings
        Try
            ' Hides the ID, form name and control name columns, so the user sees the form caption,
            ' control caption and Hidden columns.
            Me.grdAllRecords.RootTable.Columns(EnumGrid.FormName).Visible = False
            Me.grdAllRecords.RootTable.Columns(EnumGrid.ControlName).Visible = False
            Me.grdAllRecords.RootTable.Columns(EnumGrid.ID).Visible = False

            'Group the controls by form:
            Dim ColGroup As New Janus.Windows.GridEX.GridEXGroup(Me.grdAllRecords.RootTable.Columns(EnumGrid.FormCaption))
            ' An empty prefix makes each group header show only the form caption, without the
            ' column name before it.
            ColGroup.GroupPrefix = String.Empty

            Me.grdAllRecords.RootTable.Groups.Clear()
            Me.grdAllRecords.RootTable.Groups.Add(ColGroup)
            Me.grdAllRecords.GroupByBoxVisible = False
            Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
            Me.grdAllRecords.HideColumnsWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.False
            ' Each form group starts collapsed, so a user opens one form at a time.
            ColGroup.Collapse()

            Me.grdAllRecords.GroupIndent = 50
            Me.grdAllRecords.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
            Me.grdAllRecords.EmptyRows = False
            Me.grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
            ' With editing allowed on the grid but these columns set to NoEdit, Hidden is the only
            ' visible column the user can change, so Save only has Hidden edits to write.
            Me.grdAllRecords.RootTable.Columns(EnumGrid.FormCaption).EditType = Janus.Windows.GridEX.EditType.NoEdit
            Me.grdAllRecords.RootTable.Columns(EnumGrid.ControlName).EditType = Janus.Windows.GridEX.EditType.NoEdit

            Me.grdAllRecords.RootTable.Columns(EnumGrid.ControlCaption).EditType = Janus.Windows.GridEX.EditType.NoEdit
            Me.grdAllRecords.RootTable.Columns(EnumGrid.ControlName).EditType = Janus.Windows.GridEX.EditType.NoEdit

            ' Selects the first row, but only when rows exist. On an empty result the row index is
            ' left alone.
            If Me.grdAllRecords.RowCount > 0 Then Me.grdAllRecords.Row = 0

            ' Applies the stored captions for this form and grid after the layout is done, so the
            ' captions are not lost when the grid structure is rebuilt.
            ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, Me.grdAllRecords.Name, Me.grdAllRecords, "")

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' provide the user rights on the button on form by disableing the save,new,update,print buuton and grdsetting view 
    ''' </summary>
    ''' <param name="Mode"></param>
    ''' <param name="Condition"></param>
    ''' <remarks></remarks>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.Utility.IGeneral.ApplySecurity
        Try
            'If user having write permssion on the object then
            If Me.mobjControlList("btnSave") Is Nothing And gObjUserInfo.GroupInfo.GroupType <> EnumGroupType.VendorUser Then
                Me.btnSave.Enabled = False
            Else : Me.btnSave.Enabled = True
            End If
            ' New, Update and Delete stay off because rows are only edited in the grid, and
            ' navigation is set for Show mode, which disables all four navigation buttons.
            Me.btnNew.Enabled = False
            Me.btnUpdate.Enabled = False
            Me.btnDelete.Enabled = False
            SetNavigationButtons(EnumDataMode.Show)

            ' Export and Print on the grid bar are only switched off here. When the permission
            ' exists, they keep whatever state they already have.
            If Me.mobjControlList("btnExport") Is Nothing Then
                Me.UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If Me.mobjControlList("btnPrint") Is Nothing Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.Utility.IGeneral.FillCombos

    End Sub
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.Utility.IGeneral.FillModel

    End Sub
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.Utility.IGeneral.GetAllRecords
        Try
            Dim strSQL As String
            ' The language column name is built from gstrSystemLanguage. The left outer join
            ' together with isnull falls back to ControlCaption when a control has no row in
            ' tblLanguageBasedControls. Rows are sorted by SortOrder, then by caption.
            strSQL = "SELECT     tblSecurityForm.FORM_ID," _
            & " tblSecurityForm.Form_Name_New," _
            & " tblSecurityForm.FORM_LABEL as Form," _
            & " tblDefScreenCustomization.ControlName, " _
            & " isnull(tblLanguageBasedControls." + Utility.gstrSystemLanguage + "  , ControlCaption) AS Control," _
            & " tblDefScreenCustomization.Hidden" _
            & " FROM         tblSecurityForm INNER JOIN " _
            & " tblDefScreenCustomization ON tblSecurityForm.FORM_ID = tblDefScreenCustomization.FormID" _
            & " left outer JOIN " _
            & " tblLanguageBasedControls ON tblDefScreenCustomization.FormID = tblLanguageBasedControls.FormID AND  " _
            & " tblDefScreenCustomization.ControlName = tblLanguageBasedControls.ControlName " _
            & " Order by tblDefScreenCustomization.SortOrder , ControlCaption"

            Dim objDAlReports As New DAL.DALReports
            ' The query runs as plain text with no parameters.
            Dim objDT As DataTable = objDAlReports.GetDataTable(strSQL, Nothing, CommandType.Text)
            ' Picks the five product-variable labels on frmdefProduct, whose captions are set per
            ' installation and not by translation.
            Dim drArray() As DataRow = objDT.Select("form_name_new = 'frmdefProduct' and ControlName in ('lblProductVariable1', 'lblProductVariable2', 'lblProductVariable3', 'lblProductVariable4', 'lblProductVariable5')")
            Dim drSelected As DataRow
            If Not drArray Is Nothing AndAlso drArray.Length > 0 Then
                ' Each of the five labels is overwritten with its configuration value, for example
                ' lblProductVariable2 takes the "Packaging Type" setting. Any other row keeps its
                ' queried caption.
                For Each drSelected In drArray
                    If drSelected(EnumGrid.ControlName) = "lblProductVariable1" Then
                        drSelected(EnumGrid.ControlCaption) = Utility.GetSystemConfigurationValue("Age Group")
                    ElseIf drSelected(EnumGrid.ControlName) = "lblProductVariable2" Then
                        drSelected(EnumGrid.ControlCaption) = Utility.GetSystemConfigurationValue("Packaging Type")
                    ElseIf drSelected(EnumGrid.ControlName) = "lblProductVariable3" Then
                        drSelected(EnumGrid.ControlCaption) = Utility.GetSystemConfigurationValue("Life Type")
                    ElseIf drSelected(EnumGrid.ControlName) = "lblProductVariable4" Then
                        drSelected(EnumGrid.ControlCaption) = Utility.GetSystemConfigurationValue("Product Gender")
                    ElseIf drSelected(EnumGrid.ControlName) = "lblProductVariable5" Then
                        drSelected(EnumGrid.ControlCaption) = Utility.GetSystemConfigurationValue("Value Addition")
                    End If
                Next
            End If
            ' The DataTable becomes the data source, and Save later reads its changes back through
            ' this same reference. Rebinding replaces any unsaved edits.
            Me.grdAllRecords.DataSource = objDT

            ' Columns are rebuilt from the table, so ApplyGridSettings must run afterwards to hide
            ' columns and group the rows again.
            Me.grdAllRecords.RetrieveStructure()
            Me.ApplyGridSettings()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements Utility.Utility.IGeneral.IsValidate
        Try
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements Utility.Utility.IGeneral.ReSetControls

    End Sub
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.Utility.IGeneral.Save
        Try
            Dim dtChanged As DataTable
            ' Only rows in the Modified state are sent. If nothing changed, GetChanges returns
            ' Nothing and the method exits before opening a connection.
            dtChanged = CType(Me.grdAllRecords.DataSource, DataTable).GetChanges(DataRowState.Modified)
            If dtChanged Is Nothing Then Exit Function
            Dim cnnConnecion As New SqlConnection(SQLHelper.CON_STR)
            cnnConnecion.Open()
            Dim trnTran As SqlTransaction
            Dim objfrmProgressbar As Utility.frmProgressBar_Dynamic = Nothing

            Try
                ' All updates share one transaction, so either every changed Hidden flag is stored
                ' or none is.
                trnTran = cnnConnecion.BeginTransaction()
                If Me.IsValidate(EnumDataMode.[New]) Then
                    Dim MsgRslt As New MsgBoxResult
                    MsgRslt = MsgBoxResult.Yes
                    ' The confirmation prompt appears only when the global setting asks for it.
                    ' Otherwise the answer defaults to Yes.
                    If gblnShowSaveConfirmationMessages Then
                        MsgRslt = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                    End If
                    If MsgRslt = MsgBoxResult.Yes Then
                        Application.DoEvents()
                        Application.DoEvents()

                        ' The progress bar maximum is the count of changed rows, and the loop adds
                        ' one per row, so it fills exactly once.
                        objfrmProgressbar = ShowProgressBar_Dynamic("frmCustomizaFormControls", dtChanged.Rows.Count, "Inserting Values in Screen Customization")
                        objfrmProgressbar.Show()

                        Dim strSql As String
                        strSql = "update tblDefScreenCustomization set Hidden = @Hidden " _
                               & " where FormID = @FormID and ControlName = @ControlName"
                        ' Three parameters are created once and reused for every row, with only
                        ' their values changing on each pass.
                        Dim sqlParam(2) As SqlParameter
                        sqlParam(0) = SQLHelper.CreateParameter("@Hidden", SqlDbType.BigInt, Nothing)
                        sqlParam(1) = SQLHelper.CreateParameter("@FormID", SqlDbType.BigInt, Nothing)
                        sqlParam(2) = SQLHelper.CreateParameter("@ControlName", SqlDbType.NVarChar, Nothing)

                        Dim dr As DataRow
                        For Each dr In dtChanged.Rows
                            Application.DoEvents()
                            Application.DoEvents()
                            objfrmProgressbar.PB.Value += 1
                            ' Values come from the changed row by ordinal: Hidden, the form ID and
                            ' the control name. Together, form ID and control name pick the row to
                            ' update.
                            sqlParam(0).Value = dr(EnumGrid.Hiden)
                            sqlParam(1).Value = dr(EnumGrid.ID)
                            sqlParam(2).Value = dr(EnumGrid.ControlName)

                            SQLHelper.ExecuteNonQuery(trnTran, CommandType.Text, strSql, sqlParam, 0)
                        Next
                        ' Commit happens only after every row has updated without error.
                        trnTran.Commit()
                        Application.DoEvents()
                        Application.DoEvents()

                        ' Reloading rebinds a fresh table, which clears the Modified state, so
                        ' saving again right away sends nothing.
                        Me.GetAllRecords()
                        Me.ApplyGridSettings()
                    End If
                End If
            Catch ex As Exception
                ' Any failure while updating undoes the whole transaction and shows the message
                ' instead of throwing it.
                trnTran.Rollback()
                ShowErrorMessage(ex.Message)
            Finally
                ' The progress bar and the connection are released whether the save succeeded,
                ' failed, or was declined at the prompt.
                If Not objfrmProgressbar Is Nothing Then objfrmProgressbar.Dispose()
                cnnConnecion.Close()
            End Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Function
    Public Sub SetButtonImages() Implements Utility.Utility.IGeneral.SetButtonImages

    End Sub
    Public Sub SetConfigurationBaseSetting() Implements Utility.Utility.IGeneral.SetConfigurationBaseSetting

    End Sub
    ''' <summary>
    ''' New and Show disable the four navigation buttons, and Edit enables them. Any other mode
    ''' leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.Utility.IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.[New] Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Edit Then
                Me.btnFirst.Enabled = True
                Me.btnPrevious.Enabled = True
                Me.btnNext.Enabled = True
                Me.btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.Show Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.Utility.IGeneral.Delete

    End Function
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.Utility.IGeneral.Update

    End Function
    ''' <summary>
    ''' Cancel action: reloads from the database, which discards unsaved grid edits, and lays the
    ''' grid out again.
    ''' </summary>
    Private Sub RestGrid()
        Try
            Me.GetAllRecords()
            Me.ApplyGridSettings()
            Me.ReSetControls()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each time the form becomes active, it passes False to SetShopComboOnMDI.
    ''' </summary>
    Private Sub frmDefArea_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ModUtlGlobalFunctions.SetShopComboOnMDI(False)
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub frmGroupRights_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Must run before ApplySecurity, which reads this list to decide which buttons to
            ' enable.
            Me.mobjControlList = GetFormSecurityControls(Me.Name)
            Me.ApplySecurity(EnumDataMode.[New])
            Me.GetAllRecords()
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub frmDefArea_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Shortcuts act only when the matching button is enabled, so they follow the same
            ' permissions as the buttons.
            If e.Control And e.KeyCode = Keys.S Then 'Ctrl+S
                If Me.btnSave.Enabled Then
                    Me.Save()
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then    'Ctrl+U
            ElseIf e.Control And e.KeyCode = Keys.D Then    'Ctrl+D
            ElseIf e.Control And e.KeyCode = Keys.N Then    'Ctrl+N
            ElseIf e.Control And e.KeyCode = Keys.E Then    'Ctrl+E
                If Me.btnCancel.Enabled Then
                    Me.RestGrid()
                End If
            ElseIf e.Control And e.KeyCode = Keys.X Then    'Ctrl+X
                If Me.btnExit.Enabled Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' One handler serves six buttons. It compares the sender's name, and only Save, Cancel and
    ''' Exit lead to an action.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnCancel.Click, btnExit.Click, btnDelete.Click, btnNew.Click, btnUpdate.Click
        '*****This Button Click Event handled Here to Reduce Code*****
        Try
            Dim btnTemp As Button = CType(sender, Button)
            If btnTemp.Name = Me.btnSave.Name Then
                Me.Save()
            ElseIf btnTemp.Name = Me.btnCancel.Name Then
                Me.RestGrid()
            ElseIf btnTemp.Name = Me.btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
