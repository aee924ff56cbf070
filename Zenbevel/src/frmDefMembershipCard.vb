' Generates a batch of new membership card records for a chosen shop and saves them in one bulk
' call. Loading the form fills the shop and type combos and selects a shop. A shop change makes
' GetAllRecords read that shop's number range and next free number into the From and To boxes, and
' set the card-count limit. The generate button validates the inputs, and GenerateBulkInfo builds
' one grid row per card. Save then has FillModel turn those grid rows into Customer models for
' AddBulkCardInfo, and reloads the range. The grid's DataTable, its fixed column order, and the
' city, area and limit fields are the state shared between these steps.
Imports System.Drawing.Printing
Imports Utility
Imports Utility.DatabaseUtilities
Imports System.Math
Imports Model

Public Class frmDefMembershipCard
    Implements IGeneral
#Region "Constants"
    ''' <summary>
    ''' Customer models built by FillModel from the generated grid rows and handed to
    ''' AddBulkCardInfo by Save; the list is rebuilt from scratch on each save.
    ''' </summary>
    Dim mobjModelList As List(Of Model.Customer)
    ''' <summary>
    ''' Names of the controls this user may use on the form, from GetFormSecurityControls; a missing
    ''' name disables the matching button in ApplySecurity and GetAllRecords.
    ''' </summary>
    Dim mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Short-lived carrier for the shop ID passed to GetAllBulkInfo; it is set back to Nothing
    ''' after each range load and after each action-button click.
    ''' </summary>
    Dim mobjModel As Model.Customer
    Private intPKID As Integer
    ''' <summary>
    ''' City of the selected shop's range, read in GetAllRecords and copied into every generated row
    ''' and saved model; zero when the shop has no range row.
    ''' </summary>
    Private intCityId As Integer
    ''' <summary>
    ''' Area stamped on every card: 1 when the shop has range data, 0 otherwise.
    ''' </summary>
    Private intAreaId As Integer
    ''' <summary>
    ''' Lower bound for the card count accepted by txtMemershipCards_Validated.
    ''' </summary>
    Private intMinVal As Integer
    ''' <summary>
    ''' Upper bound for the card count: the width of the shop's remaining range as computed in
    ''' GetAllRecords, never below 1 once a shop has been loaded.
    ''' </summary>
    Private intMaxval As Integer = 0
    ''' <summary>
    ''' Status written to every customer created by Save.
    ''' </summary>
    Private CustomerStatus As String = "Applied"
    ''' <summary>
    ''' Shared cryptographic generator; SecureRnd draws its bytes from it for the security codes.
    ''' </summary>
    Private Shared ReadOnly mobjSecureRandom As System.Security.Cryptography.RandomNumberGenerator = System.Security.Cryptography.RandomNumberGenerator.Create()

#End Region

#Region "Grid Enum"
    ''' <summary>
    ''' Column positions of the grid. They must follow the order in which GenerateBulkInfo adds
    ''' columns to its DataTable, because ApplyGridSettings addresses columns by these values.
    ''' FillModel also reads the same positions by number: 1 code, 2 name, 5 security code, 6 start,
    ''' 7 end, 8 type ID.
    ''' </summary>
    Private Enum EnumGridMembershipCardsPrinting
        SrNo
        MembershipCode
        MembershipName
        City
        Area
        SecurityCode
        StartDate
        EndDate
        Type
        TypeName
    End Enum
#End Region

#Region "Functions "

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    ''' <summary>
    ''' Runs after GenerateBulkInfo rebinds the grid and calls RetrieveStructure, which recreates
    ''' the columns and so drops earlier settings. City, area, security code and type ID stay in the
    ''' row data for saving but are hidden from view; captions are applied last by the shared
    ''' caption routine.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.SrNo).FormatString = ""

            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.City).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.Area).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.SecurityCode).Visible = False
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.Type).Visible = False


            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.SrNo).Width = 60
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.MembershipCode).Width = 120
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.MembershipName).Width = 180
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.City).Width = 100
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.Area).Width = 120
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.SecurityCode).Width = 120
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.StartDate).Width = 120
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.EndDate).Width = 120
            grdAllRecords.RootTable.Columns(EnumGridMembershipCardsPrinting.TypeName).Width = 160

            ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Print, export, save and cancel follow the permission list. New, update and delete are
    ''' switched off regardless of the list, which leaves generate and save as the only way to add
    ''' records here.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            If mobjControlList.Item("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False
            If mobjControlList.Item("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList.Item("btnSave") Is Nothing Then btnSave.Enabled = False Else btnSave.Enabled = True
            If mobjControlList.Item("btnCancel") Is Nothing Then btnCancel.Enabled = False Else btnCancel.Enabled = True

            btnNew.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False

            SetNavigationButtons(0)


        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete


    End Function
    ''' <summary>
    ''' Both combos are bound to unfiltered views of tables cached in the global hash table.
    ''' ValueMember and DisplayMember are set before DataSource so the binding uses the named
    ''' columns.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim dvCustomerType As DataView
            Dim dvShop As DataView
            ' Filling Shop Combo
            dvShop = Utility.GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.ShopInfo_HasTable.ToString), "", "")
            cboShop.ValueMember = "Shop ID"
            cboShop.DisplayMember = "Shop Name"
            cboShop.DataSource = dvShop

            dvCustomerType = Utility.GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.CustomerType_HashTable.ToString), "", "")
            cboMembershipType.ValueMember = "Customer Type ID"
            cboMembershipType.DisplayMember = "Customer Type Name"
            cboMembershipType.DataSource = dvCustomerType

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Turns each generated grid row into a Customer for the bulk insert, reading row fields by
    ''' position, so the column order built in GenerateBulkInfo must not change. Fields the batch
    ''' screen has no input for are filled with fixed values.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            Dim objmodel As Model.Customer
            ' The list is replaced before the null check, so a grid with no data leaves Save with
            ' an empty list rather than the previous batch.
            mobjModelList = New List(Of Model.Customer)
            Dim objDt As New DataTable
            Dim objDr As DataRow
            objDt = grdAllRecords.DataSource
            If objDt Is Nothing Then
                Exit Sub
            End If
            If objDt.Rows.Count > 0 Then
                For Each objDr In objDt.Rows
                    objmodel = New Model.Customer
                    ' Shop is read from the combo at save time; changing the shop reloads and
                    ' clears the grid. The type is read from the generated row, so it matches the
                    ' type embedded in the code.
                    objmodel.Shop.ShopID = cboShop.SelectedValue.ToString
                    ' Example: a code of 000150-04-01 yields a member number of 000150, its first
                    ' six characters.
                    objmodel.MemberNo = Strings.Left(objDr(1), 6)
                    objmodel.MemberTypeID = objDr(8).ToString
                    objmodel.StartDate = objDr(6)
                    objmodel.ExpiryDate = objDr(7)
                    objmodel.MemberName = objDr(2)
                    objmodel.CityArea.CityID = intCityId
                    objmodel.CityArea.CityAreaID = intAreaId
                    objmodel.country = "Pakistan"
                    objmodel.MailingStatus = 1
                    objmodel.status = CustomerStatus
                    objmodel.GroupID = 1
                    objmodel.CardDuplicateNO = 1
                    ' EndDate gets the default Date value; the card's own end date is carried by
                    ' ExpiryDate above.
                    objmodel.EndDate = New Date
                    objmodel.MemberSecurityCode = objDr(5)
                    objmodel.ActivityLog.ShopID = -1
                    objmodel.ActivityLog.ScreenTitle = Me.Text
                    objmodel.ActivityLog.LogGroup = "Customer Club"
                    objmodel.ActivityLog.UserID = gObjUserInfo.UserID
                    mobjModelList.Add(objmodel)

                Next
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Reads the selected shop's membership range from the DAL and fills From, To, city, area and
    ''' the card-count limit. With no row for the shop, all of these are cleared and the limit drops
    ''' to 1. It runs on every shop change and after each successful save.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Dim objDS As DataTable
        Dim LastNo As Long
        Try
            mobjModel = New Model.Customer
            mobjModel.Shop.ShopID = cboShop.SelectedValue.ToString
            objDS = New DAL.CustomerDAL().GetAllBulkInfo(mobjModel)
            grdAllRecords.DataSource = Nothing
            If objDS.Rows.Count > 0 Then

                txtFrom.Text = objDS.Rows(0)("Membership From").ToString
                txtTo.Text = objDS.Rows(0)("Membership To").ToString
                LastNo = objDS.Rows(0)("Last Membership No").ToString
                intCityId = objDS.Rows(0)("City ID").ToString
                ' Last Membership No holds the shop's next free number (AddBulkCardInfo stores the
                ' last saved number + 1). When it is beyond the stored start, the range starts there.
                If CLng(txtFrom.Text) < LastNo Then
                    txtFrom.Text = LastNo
                End If
                ' Example: From 100, To 500 and a next free number of 150 first move From to 150,
                ' then give a limit of 500 - 150 = 350; a To of 150 or lower gives a limit of 1.
                intMaxval = IIf((Val(txtTo.Text) - Val(txtFrom.Text)) <= 0, 1, Val(txtTo.Text) - Val(txtFrom.Text))
                intAreaId = 1
                ' Default of one card per batch.
                txtMemershipCards.Text = 1
            Else
                txtFrom.Text = String.Empty
                txtTo.Text = String.Empty
                intCityId = 0
                intAreaId = 0
                intMaxval = 1
            End If

            ' Save is re-enabled from the permission list on every range load.
            If mobjControlList.Item("btnSave") Is Nothing Then btnSave.Enabled = False Else btnSave.Enabled = True

        Catch ex As Exception
            Throw ex
        Finally
            mobjModel = Nothing
        End Try
    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Dim blnIsValidate As Boolean = False

        Try


        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the inputs to a fresh state: first membership type, and today's server date as
    ''' start. The end date is the application-wide card expiry from the first ApplicationInfo row,
    ''' and the range, count and grid are emptied. Because it blanks the From and To boxes, Save
    ''' calls GetAllRecords after it to refill them.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try

            cboMembershipType.SelectedIndex = 0

            dtpStartDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date()
            Dim dv As DataView = Utility.GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.ApplicationInfo_HasTable.ToString), "", "")

            ' The stored expiry text is converted to a date on assignment.
            dtpEndDate.Value = dv.Table.Rows(0)("Member Ship Card Expiry").ToString
            txtFrom.Text = String.Empty
            txtTo.Text = String.Empty
            txtMemershipCards.Text = String.Empty
            grdAllRecords.DataSource = Nothing
            cboShop.Focus()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Refuses to save an empty grid, optionally asks for confirmation, then builds the models and
    ''' sends the whole batch in one AddBulkCardInfo call. Errors, including the empty-grid check,
    ''' are shown as messages rather than passed up. On success the form is reset and the shop's
    ''' range reloaded.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Dim blnIsSaved As Boolean
        Try
            Dim dgrResult As DialogResult = Windows.Forms.DialogResult.Yes

            If grdAllRecords.RecordCount < 1 Then
                Throw New Exception(GetMessageString("gMsgNoDataToSaveGenerateCards"))
            End If
            If gblnShowSaveConfirmationMessages Then
                dgrResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
            End If
            If dgrResult = Windows.Forms.DialogResult.Yes Then
                FillModel()

                If New DAL.CustomerDAL().AddBulkCardInfo(mobjModelList) Then
                    ' The count in the message comes from the card-count box, not from the grid
                    ' rows.
                    ShowInformationMessage(txtMemershipCards.Text & " " & GetMessageString("gstrMsgBulkMemberCardGenerated"))
                    ReSetControls()
                    GetAllRecords()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub
    ''' <summary>
    ''' Edit disables the four record navigation buttons and View enables them; any other mode
    ''' leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.Edit Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.View Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
    End Function
    ''' <summary>
    ''' More than one grid record puts navigation in View mode and enables the grid. Otherwise Save
    ''' mode is passed, which SetNavigationButtons leaves unchanged, and the grid is disabled.
    ''' </summary>
    Private Sub SetNavigation()
        Try
            If grdAllRecords.RecordCount > 1 Then
                SetNavigationButtons(EnumDataMode.View)
                grdAllRecords.Enabled = True
            Else
                SetNavigationButtons(EnumDataMode.Save)
                grdAllRecords.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Builds a DataTable with one row per requested card and binds it to the grid; nothing is
    ''' written to the database here. Numbers run upward from the From box, each formatted as a
    ''' six-digit number, a two-digit type ID and the fixed suffix -01, and each row gets a fresh
    ''' two-character security code. With an empty or zero count the loop does not run and the grid
    ''' is not rebound.
    ''' </summary>
    Private Sub GenerateBulkInfo()
        Try
            Dim objDT As DataTable
            Dim CardNo As Integer
            Dim MembershipNo As String = ""
            Dim dv As DataView
            Dim shpCode = ""
            ' The name prefix comes from the logged-in user's own shop, not from the shop chosen
            ' in the combo. The third column of that row is used, and the prefix stays empty when
            ' no row matches.
            dv = Utility.GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.ShopInfo_HasTable.ToString), "[Shop ID] = " & gObjUserInfo.ShopInfo.ShopID, "")
            If Not dv Is Nothing Then
                If dv.Count Then
                    shpCode = dv.Item(0)(2).ToString

                End If
            End If

            objDT = New DataTable
            objDT.Columns.Add(New System.Data.DataColumn("SrNo", GetType(System.Int32)))
            objDT.Columns.Add(New System.Data.DataColumn("MembershipCode", GetType(System.String)))
            objDT.Columns.Add(New System.Data.DataColumn("MembershipName", GetType(System.String)))
            objDT.Columns.Add(New System.Data.DataColumn("City", GetType(System.Int32)))
            objDT.Columns.Add(New System.Data.DataColumn("Area", GetType(System.Int32)))
            objDT.Columns.Add(New System.Data.DataColumn("SecurityCode", GetType(System.String)))
            objDT.Columns.Add(New System.Data.DataColumn("StartDate", GetType(System.DateTime)))
            objDT.Columns.Add(New System.Data.DataColumn("EndDate", GetType(System.DateTime)))
            objDT.Columns.Add(New System.Data.DataColumn("MembershipTypeID", GetType(System.Int32)))
            objDT.Columns.Add(New System.Data.DataColumn("MembershipType", GetType(System.String)))
            Dim Dr As DataRow
            ' Example: From 150 and a count of 3 run CardNo 0 to 2, giving numbers 150, 151 and
            ' 152.
            For CardNo = 0 To Val(txtMemershipCards.Text) - 1
                Dr = objDT.NewRow
                Dr("SrNo") = CardNo + 1
                ' The sum is stored as text, so PadLeft below only adds zeros and never shortens a
                ' number wider than six digits.
                MembershipNo = Val(txtFrom.Text) + CardNo


                ' Example: number 151 with type value 4 becomes 000151-04-01; FillModel later
                ' keeps only the first six characters as the member number.
                MembershipNo = MembershipNo.PadLeft(6, "0") & "-" & CStr(cboMembershipType.SelectedValue).PadLeft(2, "0") & "-01"

                Dr("MembershipCode") = MembershipNo
                ' The display name is the shop prefix joined directly to the full code.
                Dr("MembershipName") = shpCode & MembershipNo
                Dr("City") = intCityId
                Dr("Area") = intAreaId
                Dr("SecurityCode") = funNewMemberSecurityCode()
                Dr("StartDate") = dtpStartDate.Value
                Dr("EndDate") = dtpEndDate.Value
                Dr("MembershipTypeID") = cboMembershipType.SelectedValue.ToString
                Dr("MembershipType") = cboMembershipType.Text.ToString

                objDT.Rows.Add(Dr)
            Next
            If objDT.Rows.Count > 0 Then
                grdAllRecords.DataSource = objDT
                grdAllRecords.RetrieveStructure()

                ApplyGridSettings()
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns a uniform value in [0, 1) from the cryptographic generator. Four random bytes form a
    ''' UInt32, and shifting right by 8 keeps its top 24 bits (0 to 16777215). Dividing by 2^24
    ''' keeps the result below 1; bytes giving 0xFFFFFFFF yield 16777215 / 16777216, just under 1.
    ''' </summary>
    Private Shared Function SecureRnd() As Single
        Dim bytes(3) As Byte
        mobjSecureRandom.GetBytes(bytes)
        Return CSng((BitConverter.ToUInt32(bytes, 0) >> 8) / 16777216.0)
    End Function

    ''' <summary>
    ''' Builds a two-character code. For each character, one draw picks a digit or a letter with
    ''' equal chance and a second draw picks the character, so results look like 7K, A3, 55 or QZ.
    ''' </summary>
    Public Function funNewMemberSecurityCode() As String
        Dim random As Integer
        Dim numalphabet As String = ""
        Dim strTmp As [Object]
        Dim i As Integer
        For i = 1 To 2
            ' 2 * r lies in [0, 2), so adding 1 and truncating gives only 1 or 2; the Select Case
            ' compares it with the strings "1" and "2" by implicit conversion.
            random = Int((2 * SecureRnd()) + 1)
            Select Case random
                Case "1"
                    ' 10 * r truncates to 0 through 9, and adding 48 maps it to the characters 0
                    ' through 9.
                    strTmp = Chr(Int((10) * SecureRnd()) + 48)                  ' Numeric
                Case "2"
                    ' 26 * r truncates to 0 through 25, and adding 65 maps it to the uppercase
                    ' letters A through Z.
                    strTmp = Chr(Int((26) * SecureRnd()) + 65)                  ' Alphabet

            End Select
            numalphabet = numalphabet + strTmp

        Next
        Return numalphabet
    End Function

#End Region
    Private Sub frmEmployeeType_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub
    ''' <summary>
    ''' Order matters here. The permission list must exist before ApplySecurity and GetAllRecords
    ''' read it, and the combos must be bound before a shop index is set.
    ''' </summary>
    Private Sub frmCustomerReceipt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            mobjControlList = GetFormSecurityControls(Me.Name)
            FillCombos()
            cboShop.SelectedIndex = 0
            ApplySecurity(0)
            ReSetControls()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub frmCustomerReceipt_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            ' Removing before adding keeps exactly one subscription, even though Activated fires
            ' each time the form regains focus.
            RemoveHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
            AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all six action buttons and branches on the sender's name; mobjModel is
    ''' cleared afterwards whatever the outcome.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    btnSave.Click, btnNew.Click, btnUpdate.Click, _
    btnCancel.Click, btnExit.Click, btnDelete.Click

        Try
            Dim myButton As Button = CType(sender, Button)
            If myButton.Name = btnNew.Name Then
                ReSetControls()
            ElseIf myButton.Name = btnSave.Name Then
                Save()
            ElseIf myButton.Name = btnUpdate.Name Then

                Update()
            ElseIf myButton.Name = btnDelete.Name Then
                Delete()
            ElseIf myButton.Name = btnCancel.Name Then
                ' Cancel returns to the first shop before clearing the inputs.
                cboShop.SelectedIndex = 0
                ReSetControls()
            ElseIf myButton.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            mobjModel = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Moves the grid's current row: First and Last jump to the ends, and Previous stops at row 0.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Try
            Dim myButton As Button = CType(sender, Button)

            If myButton.Name = btnFirst.Name Then
                grdAllRecords.Row = 0
            ElseIf myButton.Name = btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If
            ElseIf myButton.Name = btnNext.Name Then
                If grdAllRecords.Row >= 0 Then
                    grdAllRecords.Row = grdAllRecords.Row + 1
                End If
            ElseIf myButton.Name = btnLast.Name Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub txtName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    ''' <summary>
    ''' Keyboard shortcuts mirror the action buttons: Ctrl+S save, U update, D delete, N new, E
    ''' cancel and X exit. Each acts only when the matching button is enabled, so the permission
    ''' rules set in ApplySecurity apply to keys too.
    ''' </summary>
    Private Sub frmCustomerReceipt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Comparison binds tighter than And, so each test reads as Control held and the key
            ' matching.
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    Save()
                End If

            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then
                    Update()
                End If
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then
                    Delete()
                End If
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then
                    ReSetControls()
                End If
            ElseIf e.Control And e.KeyCode = Keys.E Then
                If btnCancel.Enabled = True Then
                    cboShop.SelectedIndex = 0
                    ReSetControls()
                End If
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then Me.Close()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the card count within intMinVal to intMaxval. An empty box becomes 0, non-numeric text
    ''' shows an error and returns focus, and an out-of-range number is replaced by 1. Example: with
    ''' a limit of 350, entering 400 resets the box to 1.
    ''' </summary>
    Private Sub txtMemershipCards_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMemershipCards.Validated
        Try
            If txtMemershipCards.Text <> String.Empty Then
                If Not IsNumeric(txtMemershipCards.Text) Then
                    ModUtlGlobalFunctions.ShowErrorMessage(ModUtlGlobalFunctions.GetMessageString("gMsgNumericValueReq"))
                    txtMemershipCards.Focus()
                    Exit Sub
                ElseIf Val(txtMemershipCards.Text) < intMinVal Or Val(txtMemershipCards.Text) > intMaxval Then
                    txtMemershipCards.Text = 1
                End If
            Else
                txtMemershipCards.Text = 0
            End If
        Catch ex As Exception
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub cboShop_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboShop.SelectedIndexChanged
        Try
            GetAllRecords()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in order: a membership type beyond the first entry, a start date not after the
    ''' end date, then a shop beyond the first entry. The first failure focuses its control, and its
    ''' message is shown through the catch; only when all checks pass is the batch generated.
    ''' </summary>
    Private Sub btnGenerateMemberCards_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateMemberCards.Click
        Try
            If cboMembershipType.SelectedIndex < 1 Then
                cboMembershipType.Focus()
                Throw New Exception(GetMessageString("gMsgMemeberShipTypeValidation"))
            End If
            If dtpStartDate.Value > dtpEndDate.Value Then
                dtpEndDate.Focus()
                Throw New Exception(GetMessageString("gMsgStratEndDateValidation"))
            End If
            If cboShop.SelectedIndex > 0 Then
                GenerateBulkInfo()
            Else
                cboShop.Focus()
                Throw New Exception(GetMessageString("gMsgShopSelectionValidation"))
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Sub
End Class
