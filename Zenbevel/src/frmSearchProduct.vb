' Connects to a database server and looks up how much of one product each shop holds, showing the
' rows in grdAllRecords. Load fills the server name from the PublisherName configuration row,
' reads the user's permitted controls and starts in View mode with searching disabled. Connect
' builds mobjModel from the credentials in the configuration file plus the server name box, and
' asks SearchProductDAL to connect. On success it enables Search and starts an elapsed-time clock.
' Search passes the chosen product's ID with that same mobjModel to the DAL and binds the returned
' table to the grid.
Option Explicit On
Imports Utility.Utility
''' <summary>
''' Of the IGeneral members, only ApplyGridSettings, ApplySecurity, FillModel and
''' SetNavigationButtons have bodies. The Boolean ones (Save, Update, Delete, IsValidate) return
''' False, and the other Subs do nothing.
''' </summary>
Public Class frmSearchProduct
    Implements IGeneral

#Region "Frind Declaration"

    ''' <summary>
    ''' Names of the controls this user may use, from GetFormSecurityControls; ApplySecurity treats
    ''' a missing key as not allowed. It is read on every ApplySecurity call, including View mode,
    ''' so Load must fill it first.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection
    ''' <summary>
    ''' Connection settings shared between Connect and Search. It is Nothing when FillModel fails,
    ''' and btnSave_Click's Finally also clears it.
    ''' </summary>
    Private mobjModel As Model.SearchProduct
    Private intPkId As Integer
    ''' <summary>
    ''' Set only when a connection succeeds; each timer tick measures from it.
    ''' </summary>
    Private startTime As System.DateTime
    Private stopWatch As Stopwatch

#End Region

#Region "Public Enum"

    ''' <summary>
    ''' Column positions in grdAllRecords after RetrieveStructure. ApplyGridSettings reaches
    ''' Quantity as index 6, the seventh column, so this order must match the columns of the search
    ''' result.
    ''' </summary>
    Public Enum EnumGridSearchProducts
        ShopName = 0
        Phone1 = 1
        ProductCode = 2
        ProductName = 3
        Size = 4
        Colour = 5
        Quantity = 6
    End Enum

#End Region

#Region "Public Methods"

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            ' An empty FormatString leaves quantities in the grid's default formatting.
            grdAllRecords.RootTable.Columns(EnumGridSearchProducts.Quantity).FormatString = ""

            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' Modes are compared by their names. Delete is handled like Edit except that Update,
            ' Delete and Cancel are all off.
            If Mode.ToString = EnumDataMode.View.ToString Then
                Me.btnNew.Enabled = False
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False

                SetNavigationButtons(EnumDataMode.View)
                Me.grdAllRecords.Enabled = True

            ElseIf Mode.ToString = EnumDataMode.Add.ToString Then
                Me.btnNew.Enabled = False
                ' Add mode would allow Save, but it stays disabled unless the user's control list
                ' contains "btnSave"; for example, a list without it leaves Save off.
                If mobjControlList.Item("btnSave") Is Nothing Then
                    Me.btnSave.Enabled = False
                Else
                    Me.btnSave.Enabled = True
                End If
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = True

                SetNavigationButtons(Mode)
                Me.grdAllRecords.Enabled = False

            ElseIf Mode.ToString = EnumDataMode.Edit.ToString Then
                Me.btnNew.Enabled = True
                Me.btnSave.Enabled = False
                If mobjControlList.Item("btnUpdate") Is Nothing Then
                    Me.btnUpdate.Enabled = False
                Else
                    Me.btnUpdate.Enabled = True
                End If
                If mobjControlList.Item("btnDelete") Is Nothing Then
                    Me.btnDelete.Enabled = False
                Else
                    Me.btnDelete.Enabled = True
                End If
                Me.btnCancel.Enabled = False

                SetNavigationButtons(Mode)
                Me.grdAllRecords.Enabled = True

            ElseIf Mode.ToString = EnumDataMode.Delete.ToString Then
                Me.btnNew.Enabled = True
                Me.btnSave.Enabled = False
                Me.btnUpdate.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnCancel.Enabled = False

                SetNavigationButtons(Mode)
                Me.grdAllRecords.Enabled = True
            End If

            ' These two lines only turn Export and Print off; no mode here turns them back on.
            If mobjControlList.Item("btnExport") Is Nothing Then Me.UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList.Item("btnPrint") Is Nothing Then Me.UiCtrlGridBar1.btnPrint.Enabled = False
        Catch ex As Exception
            ' Rethrown to the caller. From Load, that means the Load catch shows the message.
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    ''' <summary>
    ''' Leaves mobjModel either fully filled or Nothing. btnConnect_Click relies on the Nothing case
    ''' to stop before calling the DAL.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try
            ' AppSettings returns Nothing for a missing key, and ToString on it throws. The catch
            ' below reports it and clears mobjModel.
            Dim StrUsername As String = System.Configuration.ConfigurationSettings.AppSettings("StrUserName").ToString
            Dim StrPassword As String = System.Configuration.ConfigurationSettings.AppSettings("StrPassword").ToString
            Dim StrDatabaseName As String = System.Configuration.ConfigurationSettings.AppSettings("StrDBName").ToString
            ' A user name containing "sa" is used as stored; any other value is treated as
            ' ciphertext and decrypted.
            If Not StrUsername.Contains("sa") Then
                StrUsername = SymmetricEncryption.Decrypt(StrUsername, "f")
            End If

            ' The password follows the same pattern: a value containing the placeholder text is
            ' used as stored, and anything else is decrypted with the same key argument as the
            ' user name.
            If Not StrPassword.Contains("<default-db-password>") Then
                StrPassword = SymmetricEncryption.Decrypt(StrPassword, "f")
            End If

            mobjModel = New Model.SearchProduct
            With mobjModel
                ' Taken from the text box, so an edit to the server name takes effect on the next
                ' Connect.
                .ServerName = txtServerName.Text
                .DBName = StrDatabaseName
                .UserName = StrUsername
                .Password = StrPassword
            End With
        Catch ex As Exception
            mobjModel = Nothing
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Delete mode matches no branch here, so the four navigation buttons keep whatever state they
    ''' had.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.Add Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Edit Then
                Me.btnFirst.Enabled = True
                Me.btnPrevious.Enabled = True
                Me.btnNext.Enabled = True
                Me.btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.View Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

#End Region

    Private Sub frmSearchProduct_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' Load sets KeyPreview, so these Ctrl shortcuts reach the form whichever control has focus.
    ''' Each shortcut runs only while its button is enabled, so it follows the same security state
    ''' as the buttons.
    ''' </summary>
    Private Sub frmSearchProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.Control = True And e.KeyCode = Keys.S Then
                If Me.btnSave.Enabled Then Save()
            ElseIf e.Control = True And e.KeyCode = Keys.U Then
                If Me.btnUpdate.Enabled Then Update()
            ElseIf e.Control = True And e.KeyCode = Keys.D Then
                If Me.btnDelete.Enabled Then Delete()
            ElseIf e.Control = True And e.KeyCode = Keys.N Then
                If Me.btnNew.Enabled Then ReSetControls()
            ElseIf e.Control = True And e.KeyCode = Keys.E Then
                ' Ctrl+E acts as Cancel by rerunning the grid selection handler, which ignores its
                ' arguments.
                If Me.btnCancel.Enabled Then grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf e.Control = True And e.KeyCode = Keys.X Then
                If Me.btnExit.Enabled Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmSearchProduct_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.KeyPreview = True
            mobjControlList = GetFormSecurityControls(Me.Name)

            ' If there is no PublisherName row, Rows(0) throws. The catch then skips the rest of
            ' Load, including ApplySecurity, and the buttons keep their designer state.
            Dim DV As DataView = GetFilterDataFromDataTable(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.PublisherInfo.ToString), "[Configuration Name] = 'PublisherName'", String.Empty)
            txtServerName.Text = CType(DV.ToTable.Rows(0).Item("Configuration Value"), String)

            FillCombos()
            ' The clock stays stopped until a connection succeeds.
            timInterval.Stop()
            ' In GraphicsUnit.Document one unit is 1/300 inch, so 48.5 units is about 0.16 inch,
            ' roughly 11.6 points.
            Me.lblConnStatus.Font = New Font(FontFamily.GenericSansSerif, 48.5, FontStyle.Bold, GraphicsUnit.Document)
            Me.txtTimer.Font = New Font(FontFamily.GenericSansSerif, 48.5, FontStyle.Bold, GraphicsUnit.Document)
            Me.btnSearchNow.Enabled = False
            ApplySecurity(EnumDataMode.View)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmSearchProduct_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub

    ''' <summary>
    ''' One handler serves six buttons and dispatches on the sender's Name. The Finally clears
    ''' mobjModel after any of them, whichever branch ran.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnSave.Click, _
        btnUpdate.Click, _
        btnNew.Click, _
        btnExit.Click, _
        btnDelete.Click, _
        btnCancel.Click

        Try
            Dim objButton As Button = CType(sender, Button)
            If objButton.Name = Me.btnNew.Name Then
                ReSetControls()
            ElseIf objButton.Name = Me.btnSave.Name Then
                Save()
            ElseIf objButton.Name = Me.btnUpdate.Name Then
                Update()
            ElseIf objButton.Name = Me.btnDelete.Name Then
                Delete()
            ElseIf objButton.Name = Me.btnCancel.Name Then
                grdAllRecords_SelectionChanged(Nothing, Nothing)
            ElseIf objButton.Name = Me.btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            mobjModel = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Any exception from moving the grid row is swallowed without a message.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnFirst.Click, _
        btnPrevious.Click, _
        btnNext.Click, _
        btnLast.Click
        Try
            Dim objButton As Button = CType(sender, Button)
            If objButton.Name = btnFirst.Name Then
                ' On an empty grid, Last sets Row to RowCount - 1 = -1; with 5 rows it sets Row to
                ' 4.
                grdAllRecords.Row = 0

            ElseIf objButton.Name = btnPrevious.Name Then
                If grdAllRecords.Row > 0 Then
                    grdAllRecords.Row = grdAllRecords.Row - 1
                End If

            ElseIf objButton.Name = btnNext.Name Then
                ' Next moves only when a row is current; Row -1 means none is.
                If grdAllRecords.Row >= 0 Then
                    grdAllRecords.Row = grdAllRecords.Row + 1
                End If

            ElseIf objButton.Name = btnLast.Name Then
                grdAllRecords.Row = grdAllRecords.RowCount - 1

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' An empty grid triggers ReSetControls. If the totals row becomes current, selection moves
    ''' back to the row above it.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAllRecords.SelectionChanged
        Try
            If grdAllRecords.RowCount = 0 Then
                ReSetControls()
            ElseIf grdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                grdAllRecords.Row = grdAllRecords.Row - 1
                Exit Sub
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        Try
            ' The button caption holds the connection state. Changing the "Connect" or
            ' "Disconnect" text elsewhere would stop this toggle from matching either branch.
            If btnConnect.Text = "Connect" Then
                FillModel()
                If mobjModel Is Nothing Then Exit Sub
                ' If the DAL returns False, nothing on the form changes and the status stays "Not
                ' Connected".
                Dim BooRes As Boolean = New DAL.SearchProductDAL().ConnectToServer(mobjModel)
                If BooRes = True Then
                    btnConnect.Text = "Disconnect"
                    lblConnStatus.Text = "Connected"
                    lblConnStatus.ForeColor = Color.Green
                    txtTimer.ForeColor = Color.Green
                    startTime = System.DateTime.Now
                    timInterval.Start()
                    btnSearchNow.Enabled = True
                End If
            ElseIf btnConnect.Text = "Disconnect" Then
                ' Disconnect changes only form state: the caption, the colours, the clock and the
                ' Search button. mobjModel is left as it was.
                btnConnect.Text = "Connect"
                lblConnStatus.Text = "Not Connected"
                lblConnStatus.ForeColor = Color.Red
                txtTimer.ForeColor = Color.Red
                timInterval.Stop()
                btnSearchNow.Enabled = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnSearchNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchNow.Click
        Try
            ' EndProgressBar in the Finally closes the progress display even when the query
            ' throws.
            ShowProgressBar("Searching ...", Nothing)
            Dim DT As New DataTable
            ' The empty table created above is replaced by the DAL's result. The query uses the
            ' product ID chosen in the product code control and the model from the last Connect.
            DT = New DAL.SearchProductDAL().GetProductDetails(Me.UiCtrlProductCode1.ProductItemID, Me.mobjModel)
            grdAllRecords.DataSource = DT
            ' RetrieveStructure rebuilds the columns from the new table, so ApplyGridSettings must
            ' run after it to find columns by EnumGridSearchProducts index.
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            EndProgressBar(Nothing)
        End Try
    End Sub

    Private Sub timInterval_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timInterval.Tick
        Try
            Dim myTime As DateTime = System.DateTime.Now
            Dim MyTimeSpan As TimeSpan
            MyTimeSpan = myTime.Subtract(startTime)
            ' The parts are unpadded and days are dropped. For example, 1 h 2 min 5 s 30 ms shows
            ' as "1:2:5:30", and 25 hours shows as 1 in the hours slot.
            txtTimer.Text = CStr(MyTimeSpan.Hours) + ":" + CStr(MyTimeSpan.Minutes) + ":" + CStr(MyTimeSpan.Seconds) + ":" + CStr(MyTimeSpan.Milliseconds)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub UiCtrlProductCode1_GetProduct(ByVal sender As Zenbevel.uiCtrlProductCode) Handles UiCtrlProductCode1.GetProduct
        Try
            ' When the control raises GetProduct, its ProductCode value is copied into its own
            ' text box.
            UiCtrlProductCode1.txtProductCode.Text = UiCtrlProductCode1.ProductCode
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    '
    ' Returns the number of milliseconds elapsed since the
    ' system was started. This value excludes the time the
    ' system was halted, either from standby or hibernation.
    '
    Public Declare Function GetTickCount Lib "kernel32" () As Long
End Class
