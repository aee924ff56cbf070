' The form queries membership card records, lists members who have enough points for a higher card
' type, and changes the card type of the members the user checks. Each query button builds a SQL
' WHERE fragment from the combo boxes or date pickers and passes it to CardStatusAndActionDAL,
' which fills the single grid. Column layout is then applied by position, using one of two enums
' depending on which query produced the data. Combos are bound at load and then set to value 0,
' which means "nothing chosen". The process button reads the grid's table back, so it needs the
' upgrade query's boolean column at position 6.
Imports DAL
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports Model
Imports Utility.Utility
Imports Utility.clsDataGridViewCommon
Imports Utility.Enumerations

Public Class frmCardStatusReprotAndAction
    Implements IGeneral
#Region "Variable"
    ''' <summary>
    ''' Set once at load from GetFormSecurityControls, using this form's name.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    Private mobjModel As MembershipPolicyModel
    ''' <summary>
    ''' Set to 0 by ReSetControls and to the current grid row's first column by Update.
    ''' </summary>
    Private intPkId As Integer
#End Region

    ''' <summary>
    ''' Values are column positions, ShopAddress = 0 through CustomerAddress = 4. ApplyGridSettings
    ''' indexes columns by them, so their order must match the column order of the GetAll result.
    ''' </summary>
    Private Enum EnumGridCardStatus
        ShopAddress
        CustomerNo
        CustomerExpiryDate
        CustomerFamilyCode
        CustomerAddress
    End Enum

    ''' <summary>
    ''' Column positions for the GetAllRecordUpdate result. chkBox = 6 is the same position that
    ''' btnProcess_Click and cboSelectAll_CheckedChanged use as the literal 6, so renumbering here
    ''' without changing those breaks the selection and the upgrade.
    ''' </summary>
    Private Enum EnumGridCardUpgarde
        memberID
        memberTypeID
        memberNO
        expiryDate
        memberAddress
        netPoints
        chkBox
    End Enum

    Private Sub UiCtrlGridBar1_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

#Region "Interface Implementation"

    ''' <summary>
    ''' Columns are reached by index, so this must run after RetrieveStructure has rebuilt them from
    ''' the current table. If the table has fewer than five columns, an index throws, the error is
    ''' shown, and only the columns already set keep their layout.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            grdAllRecords.RootTable.Columns(EnumGridCardStatus.ShopAddress).Width = 100
            grdAllRecords.RootTable.Columns(EnumGridCardStatus.ShopAddress).Caption = "Shop Address"
            grdAllRecords.RootTable.Columns(EnumGridCardStatus.ShopAddress).EditType = Janus.Windows.GridEX.EditType.NoEdit

            grdAllRecords.RootTable.Columns(EnumGridCardStatus.CustomerNo).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridCardStatus.CustomerNo).Width = 100
            grdAllRecords.RootTable.Columns(EnumGridCardStatus.CustomerNo).Caption = "Customer NO"
            grdAllRecords.RootTable.Columns(EnumGridCardStatus.CustomerNo).EditType = Janus.Windows.GridEX.EditType.NoEdit

            grdAllRecords.RootTable.Columns(EnumGridCardStatus.CustomerExpiryDate).Width = 100
            grdAllRecords.RootTable.Columns(EnumGridCardStatus.CustomerExpiryDate).Caption = "Expiry Date"
            grdAllRecords.RootTable.Columns(EnumGridCardStatus.CustomerExpiryDate).EditType = Janus.Windows.GridEX.EditType.NoEdit

            grdAllRecords.RootTable.Columns(EnumGridCardStatus.CustomerFamilyCode).Width = 100
            grdAllRecords.RootTable.Columns(EnumGridCardStatus.CustomerFamilyCode).Caption = "Family Code"
            grdAllRecords.RootTable.Columns(EnumGridCardStatus.CustomerFamilyCode).EditType = Janus.Windows.GridEX.EditType.NoEdit

            grdAllRecords.RootTable.Columns(EnumGridCardStatus.CustomerAddress).Width = 100
            grdAllRecords.RootTable.Columns(EnumGridCardStatus.CustomerAddress).Caption = "Customer Address"
            grdAllRecords.RootTable.Columns(EnumGridCardStatus.CustomerAddress).EditType = Janus.Windows.GridEX.EditType.NoEdit

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

    End Sub
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function
    ''' <summary>
    ''' Each combo is bound with ValueMember and DisplayMember set before DataSource, so the first
    ''' selected value is already read from the right column.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim dvCardType As DataView
            Dim dvCardType1 As DataView
            Dim dtShopname As DataTable
            Dim dt As DataTable
            Dim dr As DataRow
            Dim dview As DataView

            ' Each of the three membership type combos gets its own view of the cached table.
            ' Bound to one shared view, they would share one currency position, and choosing in
            ' one combo would move the others.
            dvCardType = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.MembershipType.ToString), DataTable), "", "")
            cboCardGroup.ValueMember = "Customer Type ID"
            cboCardGroup.DisplayMember = "Customer Type Name"
            cboCardGroup.DataSource = dvCardType

            dvCardType1 = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.MembershipType.ToString), DataTable), "", "")
            cboReadyToUpgrad.ValueMember = "Customer Type ID"
            cboReadyToUpgrad.DisplayMember = "Customer Type Name"
            cboReadyToUpgrad.DataSource = dvCardType1

            ' Copy gives the shop combo its own table, so binding does not touch the cached one.
            dtShopname = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.eShops.ToString), DataTable).Copy()
            cmbShop.DisplayMember = "Shop"
            cmbShop.ValueMember = "Shop ID"
            cmbShop.DataSource = dtShopname

            ' A row with ID 0 is inserted at index 0 so that ReSetControls can select it and show
            ' gstrComboZeroIndexString. No row is inserted for the other combos here, so setting
            ' them to 0 only finds an item if their source tables already hold an ID 0.
            dt = New CardStatusAndActionDAL().FillcOmbo
            dr = dt.NewRow
            dr("ID") = 0
            dr("Description") = gstrComboZeroIndexString
            dt.Rows.InsertAt(dr, 0)

            cbocards.DisplayMember = "Description"
            cbocards.ValueMember = "ID"
            cbocards.DataSource = dt

            dview = GetFilterDataFromDataTable(CType(gObjMyAppHashTable(EnumHashTableKeyConstants.MembershipType.ToString), DataTable), "", "")
            cboUpgradeall.ValueMember = "Customer Type ID"
            cboUpgradeall.DisplayMember = "Customer Type Name"
            cboUpgradeall.DataSource = dview

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub
    ''' <summary>
    ''' Condition must be a whole clause including the leading " where ". The grid structure is
    ''' rebuilt from the new table before the column settings run.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try
            Dim dtAllRecords As DataTable
            dtAllRecords = New CardStatusAndActionDAL().GetAll(Condition)
            grdAllRecords.DataSource = dtAllRecords
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Fails only when the card group, ready-to-upgrade and shop combos are all 0. Mode and
    ''' Condition are not read. Because And is used, all three values are evaluated. On an exception
    ''' the message is shown and the function returns its default, False.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If (cboCardGroup.SelectedValue = 0 And cboReadyToUpgrad.SelectedValue = 0 And cmbShop.SelectedValue = 0) Then
                ShowInformationMessage("Select any critaria for Selection")
                Return False
            End If

            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Clears only the key and the combo and check box selections; the date pickers and the grid
    ''' keep their contents.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try
            intPkId = 0
            cmbShop.SelectedValue = 0
            cboCardGroup.SelectedValue = 0
            cboReadyToUpgrad.SelectedValue = 0
            cbocards.SelectedValue = 0
            cboUpgradeall.SelectedValue = 0
            cboSelectAll.Checked = False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages


    End Sub
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons

    End Sub
    ''' <summary>
    ''' Reads column 0 of the current grid row into intPkId. A conversion error is swallowed. No
    ''' result is assigned, so the function returns False.
    ''' </summary>
    Public Overloads Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            intPkId = IIf(IsDBNull(grdAllRecords.GetValue(0).ToString), 0, Convert.ToInt32(grdAllRecords.GetValue(0).ToString))
        Catch ex As Exception
        End Try
    End Function


#End Region

    ''' <summary>
    ''' Each Ctrl shortcut acts only when its matching button is enabled. Load disables Save,
    ''' Update, New and Delete, so those shortcuts do nothing unless another part of the program
    ''' enables the buttons.
    ''' </summary>
    Private Sub frmCardStatusReprotAndAction_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then                        'key for save
                If btnSave.Enabled Then
                    Save()
                    Exit Sub
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then                    'key for update
                If btnUpdate.Enabled Then
                    Update()
                    Exit Sub
                End If
            ElseIf e.Control And e.KeyCode = Keys.D Then                    'key for delete
                If btnDelete.Enabled Then
                    Delete()
                    Exit Sub
                End If
            ElseIf e.Control And e.KeyCode = Keys.N Then                    'key for new
                If btnNew.Enabled Then
                    ReSetControls()
                    Exit Sub
                End If

            ElseIf e.Control And e.KeyCode = Keys.E Then                    'key for end

            ElseIf e.Control And e.KeyCode = Keys.X Then                    'key for exit
                If btnExit.Enabled Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' FillCombos must come before ReSetControls, because setting SelectedValue needs a bound data
    ''' source.
    ''' </summary>
    Private Sub frmCardStatusReprotAndAction_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)

            FillCombos()
            ReSetControls()
            btnCancel.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnFirst.Enabled = False
            btnLast.Enabled = False
            btnNext.Enabled = False
            btnPrevious.Enabled = False
            btnNew.Enabled = False
            btnDelete.Enabled = False

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The criteria are used in priority order, not combined: card group first, then
    ''' ready-to-upgrade type, then dates with shop. For example, with card group 2 and shop 5 both
    ''' chosen, only the member_type_id = '2' filter is applied and the shop is ignored.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            If IsValidate() Then
                Dim strresult As String
                If cboCardGroup.SelectedValue > 0 Then

                    ' strresult is empty at this point, so the first branch runs. Card group 3
                    ' gives " where tblMemberInfo.member_type_id ='3'".
                    strresult = ""
                    If Trim(strresult) = "" Then
                        strresult &= "tblMemberInfo.member_type_id ='" & cboCardGroup.SelectedValue & "'"
                    ElseIf Trim(strresult) <> "" Then
                        strresult &= "AND tblMemberInfo.member_type_id ='" & cboCardGroup.SelectedValue & "'"
                    End If
                    If strresult.Trim.Length > 0 Then
                        strresult = " where " & strresult
                    End If


                    ' GetRecords loads the grid the same way GetAllRecords does, including the
                    ' card status column layout.
                    GetRecords(strresult)

                    If grdAllRecords.RowCount = 0 Then
                        ShowInformationMessage("Record does not exist")
                    End If
                ElseIf cboReadyToUpgrad.SelectedValue > 0 Then
                    ' The member type filter and the points condition go to the data layer as
                    ' separate arguments. For type 4, where is "WHERE
                    ' dbo.tblMemberInfo.member_type_id='4'" and the condition compares t.NetPoints
                    ' with Switch_after_points of type 4 in tblDefGroupPolicy. The t alias must
                    ' exist in the query built by GetAllRecordUpdate.
                    Dim where As Object = ""
                    where = "WHERE dbo.tblMemberInfo.member_type_id='" & cboReadyToUpgrad.SelectedValue & "'"
                    strresult = ("t.NetPoints>= (select Switch_after_points from tblDefGroupPolicy where member_type_id='" & cboReadyToUpgrad.SelectedValue & "')")
                    If strresult.Trim.Length > 0 Then
                        strresult = " where " & strresult
                    End If

                    GetRecordsUpdateTo(strresult, where)
                    ' Must follow GetRecordsUpdateTo, which applies no layout of its own. This
                    ' call turns position 6 into the check box column used for selection.
                    GridSettings()
                    If grdAllRecords.RowCount = 0 Then
                        ShowInformationMessage("Record does not exist")
                    End If
                Else

                    ' Reached when both type combos are 0 and a shop is chosen. strresult has not
                    ' been assigned yet; Trim returns an empty string for Nothing, so the first
                    ' condition gets no AND. Shop 7 ends with "AND tblMemberInfo.shop_id ='7'".
                    If Trim(strresult) = "" Then
                        ' The picker shows day-first, but the query text is year-first with no
                        ' time part. Start date must be on or after the from date, expiry date on
                        ' or before the to date, and the shop must match.
                        strresult &= "tblMemberInfo.start_date >='" & dtpFrom.Value.ToString("yyyy/MM/dd") & "'"

                    ElseIf Trim(strresult) <> "" Then
                        strresult &= "AND tblMemberInfo.start_date >='" & dtpFrom.Value.ToString("yyyy/MM/dd") & "'"
                    End If


                    If Trim(strresult) = "" Then

                        strresult &= "tblMemberInfo.expiry_date <='" & dtpTO.Value.ToString("yyyy/MM/dd") & "'"
                    ElseIf Trim(strresult) <> "" Then
                        strresult &= "AND tblMemberInfo.expiry_date <='" & dtpTO.Value.ToString("yyyy/MM/dd") & "'"
                    End If
                    If Trim(strresult) = "" Then
                        strresult &= "tblMemberInfo.shop_id ='" & cmbShop.SelectedValue & "'"

                    ElseIf Trim(strresult) <> "" Then
                        strresult &= "AND tblMemberInfo.shop_id ='" & cmbShop.SelectedValue & "'"
                    End If
                    If strresult.Trim.Length > 0 Then
                        strresult = " where " & strresult
                    End If

                    GetAllRecords(strresult)
                    ApplyGridSettings()
                    If grdAllRecords.RowCount = 0 Then
                        ShowInformationMessage("Record does not exist")
                    End If

                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Runs without IsValidate, so the combos play no part. Both bounds are inclusive dates with no
    ''' time part. A from date later than the to date gives no rows and the "Record does not exist"
    ''' message.
    ''' </summary>
    Private Sub btnNeartoExpire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeartoExpire.Click
        Try
            Dim strresult As String

            strresult = ""
            If Trim(strresult) = "" Then
                ' Near-to-expire matches cards whose expiry date falls between the two dates.
                strresult &= "tblMemberInfo.expiry_date >='" & dtpNfrom.Value.ToString("yyyy/MM/dd") & "'"

            ElseIf Trim(strresult) <> "" Then
                strresult &= "AND tblMemberInfo.expiry_date >='" & dtpNfrom.Value.ToString("yyyy/MM/dd") & "'"
            End If


            If Trim(strresult) = "" Then

                strresult &= "tblMemberInfo.expiry_date <='" & dtpNTo.Value.ToString("yyyy/MM/dd") & "'"
            ElseIf Trim(strresult) <> "" Then
                strresult &= "AND tblMemberInfo.expiry_date <='" & dtpNTo.Value.ToString("yyyy/MM/dd") & "'"
            End If

            If strresult.Trim.Length > 0 Then
                strresult = " where " & strresult
            End If


            GetAllRecords(strresult)
            If grdAllRecords.RowCount = 0 Then
                ShowInformationMessage("Record does not exist")
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Layout for the upgrade result. The member ID column is hidden but stays in the data table,
    ''' where btnProcess_Click reads it as the update key. Editing is enabled for the whole grid,
    ''' and every visible column except the check box is then set to NoEdit, so only the Upgrade
    ''' column can be toggled.
    ''' </summary>
    Public Sub GridSettings(Optional ByVal Condition As String = "")
        Try
            grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
            ''ID
            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.memberID).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.memberID).Width = 100
            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.memberID).Visible = False

            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.memberTypeID).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.memberTypeID).Width = 100
            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.memberTypeID).Caption = "Member Type ID"

            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.memberTypeID).EditType = Janus.Windows.GridEX.EditType.NoEdit

            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.memberNO).Width = 100
            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.memberNO).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.memberNO).Caption = "Customer No"
            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.memberNO).EditType = Janus.Windows.GridEX.EditType.NoEdit

            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.expiryDate).Width = 100
            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.expiryDate).Caption = "Expiry Date"
            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.expiryDate).EditType = Janus.Windows.GridEX.EditType.NoEdit

            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.memberAddress).Width = 100
            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.memberAddress).Caption = "Customer Address"
            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.memberAddress).EditType = Janus.Windows.GridEX.EditType.NoEdit

            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.netPoints).Width = 100
            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.netPoints).Caption = "Net Points"
            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.netPoints).EditType = Janus.Windows.GridEX.EditType.NoEdit
            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.netPoints).FormatString = ""

            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.chkBox).ColumnType = Janus.Windows.GridEX.ColumnType.CheckBox
            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.chkBox).Width = 100
            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.chkBox).Caption = "Upgrade"
            grdAllRecords.RootTable.Columns(EnumGridCardUpgarde.chkBox).Visible = True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same steps as GetAllRecords: fetch with the given clause, rebuild the structure, apply the
    ''' card status layout.
    ''' </summary>
    Public Sub GetRecords(Optional ByVal Condition As String = "")
        Try
            Dim dtAllRecords As DataTable
            dtAllRecords = New CardStatusAndActionDAL().GetAll(Condition)
            grdAllRecords.DataSource = dtAllRecords
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Condition and where are passed separately to GetAllRecordUpdate. No column layout is applied
    ''' here, so callers must call GridSettings afterwards.
    ''' </summary>
    Public Sub GetRecordsUpdateTo(Optional ByVal Condition As String = "", Optional ByVal where As String = "")
        Try
            Dim dtAllRecords As DataTable
            dtAllRecords = New CardStatusAndActionDAL().GetAllRecordUpdate(Condition, where)
            grdAllRecords.DataSource = dtAllRecords
            grdAllRecords.RetrieveStructure()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sets every checked row in the grid's table to the card type chosen in cboUpgradeall. Each
    ''' update is a separate statement, so rows already updated stay changed if a later row fails.
    ''' </summary>
    Private Sub btnProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcess.Click
        Try

            Dim objdalreport As New DAL.DALReports
            Dim dtab As DataTable
            ' With no records the update block is skipped, but EndProgressBar and the success
            ' message still run.
            If grdAllRecords.RecordCount > 0 Then
                Dim strSql As String
                Dim memberTypeID As Integer
                Dim memberID As Integer
                Dim memberNO As Integer

                memberTypeID = Me.cboUpgradeall.SelectedValue
                ' A target type of 0 is the combo's "nothing chosen" value. The handler leaves
                ' here before the progress bar is shown.
                If memberTypeID = 0 Then
                    ShowInformationMessage("Select card type to upgrade")
                    Exit Sub
                End If
                dtab = New DataTable
                ' The grid's bound table is used directly, so any check box edits in the grid are
                ' read from it. AcceptChanges marks every row Unchanged before the loop.
                dtab = CType(Me.grdAllRecords.DataSource, DataTable)
                dtab.AcceptChanges()
                Dim i As Integer
                i = 0
                ' The progress bar is ended both after the loop and in the Catch block, so it
                ' closes on failure as well.
                ShowProgressBar("updating selected records", Me)
                For Each dr As DataRow In dtab.Rows
                    If Not dtab Is Nothing Then
                        ' i rises once per pass, so it always equals the index of the current row.
                        ' A DBNull in column 6 cannot be converted to Boolean; it throws, and the
                        ' Catch shows the message. Member 120 with target type 5 gives "UPDATE
                        ' tblMemberInfo SET member_type_id='5' WHERE member_id='120'".
                        If dtab.Rows(i)(6) Then
                            memberID = dtab.Rows(i)(0).ToString
                            memberNO = dtab.Rows(i)(1).ToString

                            strSql = "UPDATE tblMemberInfo SET member_type_id='" & memberTypeID & "' WHERE member_id='" & memberID & "'"
                            objdalreport.ExecuteQuery(strSql, "", Nothing)
                        End If
                    Else
                        Exit Sub
                    End If
                    i = i + 1
                Next
            End If
            EndProgressBar(Me)
            ShowInformationMessage("Record is updated successfully")
            ' The updates go only to the database, and the data table is not changed. The Member
            ' Type ID column therefore shows the old values until a query runs again.
            grdAllRecords.Refresh()
        Catch ex As Exception
            EndProgressBar(Me)
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets cell 6 of every grid row, wrapped in BeginEdit/EndEdit so the value is committed to the
    ''' bound row where btnProcess_Click reads it. With the card status layout the grid has only
    ''' five columns, so Cells(6) throws and the message box shows the error.
    ''' </summary>
    Private Sub cboSelectAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSelectAll.CheckedChanged
        Try
            If cboSelectAll.Checked Then
                For Each g As Janus.Windows.GridEX.GridEXRow In Me.grdAllRecords.GetRows
                    g.BeginEdit()
                    g.Cells(6).Value = True
                    g.EndEdit()
                Next
            Else
                For Each g As Janus.Windows.GridEX.GridEXRow In Me.grdAllRecords.GetRows
                    g.BeginEdit()
                    g.Cells(6).Value = False
                    g.EndEdit()
                Next
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

    End Sub

    ''' <summary>
    ''' Exceptions from closing are ignored, so the button shows nothing when Close fails.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub


    Private Sub cboCardGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCardGroup.SelectedIndexChanged

    End Sub

    Private Sub cboReadyToUpgrad_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboReadyToUpgrad.SelectedIndexChanged

    End Sub

    Private Sub cmbShop_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbShop.SelectedIndexChanged

    End Sub
End Class
