' Shows the products proposed for an STR from one source shop to a set of destination shops, lets
' the user enter per-shop order quantities and a delivery media per destination, and hands the
' result to the data layer to generate the STR. The constructor stores the caller's product and
' shop tables. Load derives the editable product table, binds it, and has ApplyGridSettings lay
' out the columns and attach computed total and balance expressions. FillStrShopGird then fills
' the delivery grid. Generate runs IsValidate, then FillModel, then the data layer's Add. A
' "ManyToOne" STRMode adds instead of subtracts in the balance, renames columns and forces the
' stock check off; a separate button writes the form's control captions out as an SQL insert
' script.
Imports Janus.Windows.GridEX
Imports Model
Imports DAL
Imports Utility
Imports System.IO

Public Class frmSTRBeforeGeneration

    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Variable Declaration"

    ''' <summary>
    ''' Product rows from the caller; used only as input to SetZeroToBlockProduct during Load.
    ''' </summary>
    Private dtPrd As DataTable
    ''' <summary>
    ''' Destination shops. grdAllRecords_UpdatingCell looks rows up with Rows.Find by column
    ''' caption, so its primary key must match the captions of the shop quantity columns.
    ''' </summary>
    Private dtDestShop As DataTable
    ''' <summary>
    ''' Source shop id; in ManyToOne mode it is also the shop checked for blocked products.
    ''' </summary>
    Private ShopID As Integer
    Private Shop As String
    Private strIncludeSrcQty As String
    Private mobjModel As Model.strBeforeGeneration
    ''' <summary>
    ''' Only the value "ManyToOne" is tested anywhere; any other value gets the default one-to-many
    ''' behaviour.
    ''' </summary>
    Private STRMode As String
    ''' <summary>
    ''' Bound to grdDelivery, so media picked in that grid land in this table, which FillModel sends
    ''' as Delivery_Media.
    ''' </summary>
    Private dtMedia As DataTable
    ''' <summary>
    ''' Data source of grdAllRecords; it carries the Total Order Qty and Src.Bal Qty expressions,
    ''' and it loses the rows removed by Delete Empty Rows.
    ''' </summary>
    Private dtPrd_ForSave As DataTable
    Private dtLangScript As DataTable
    ''' <summary>
    ''' Taken from the source shop's Comments and saved as the model's RefNo.
    ''' </summary>
    Private varBatchNo As String

    ''' <summary>
    ''' Names of controls the current user may use on this form; ApplySecurity checks it for
    ''' "chkIgnore".
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection

#End Region

#Region "New Instance"
    Public Sub New()
        MyBase.New()
        InitializeComponent()

    End Sub
    Public Sub New(ByVal dtProduct As DataTable, ByVal dtShop As DataTable, ByVal SourceShop As Model.Shop)

        ' Me.New() must come first because InitializeComponent creates txtSourceShop before its
        ' Text is assigned below.
        Me.New()
        dtPrd = dtProduct
        dtDestShop = dtShop
        ShopID = SourceShop.ShopID
        txtSourceShop.Text = SourceShop.ShopName
        strIncludeSrcQty = SourceShop.IncludeSourceQty
        STRMode = SourceShop.STRMode
        varBatchNo = SourceShop.Comments

    End Sub
#End Region


#Region "All Methods You Need"
    ''' <summary>
    ''' One handler serves six toolbar buttons; only Exit does anything (it closes the form), and
    ''' every other button returns at once.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click, _
        btnExit.Click, btnSave.Click, btnNew.Click, btnDelete.Click, btnCancel.Click

        Try

            Dim ctrl As Button = CType(sender, Button)
            If ctrl.Name = btnNew.Name Then
                Exit Sub
            ElseIf ctrl.Name = btnSave.Name Then
                Exit Sub
            ElseIf ctrl.Name = btnUpdate.Name Then
                Exit Sub
            ElseIf ctrl.Name = btnDelete.Name Then
                Exit Sub
            ElseIf ctrl.Name = btnCancel.Name Then
                Exit Sub
            ElseIf ctrl.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' KeyPreview, set in Load, lets the form see keys before the focused control does. Each Ctrl
    ''' shortcut runs its action only when the matching button is enabled, and SetNavigationButtons
    ''' disables Save, Update, Delete and New at load.
    ''' </summary>
    Private Sub frmSTRBeforeGeneration_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    Me.Save()
                End If
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then
                    Me.Update()
                End If
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then
                    Me.Delete()
                End If
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then
                    Me.ReSetControls()
                End If
            ElseIf e.Control And e.KeyCode = Keys.E Then
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub frmSTRBeforeGeneration_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            Me.KeyPreview = True
            Dim strBeforeGen As New DAL.strBeforeGeneration()
            ' Loads the permission list before ApplySecurity reads it at the end of Load.
            mobjControlList = GetFormSecurityControls(Me.Name) 'SaveApplySecurity
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()

            ' The data layer builds the editable table from the product and destination shop
            ' tables. This result, not dtPrd, is what the grid edits and what gets saved.
            dtPrd_ForSave = strBeforeGen.SetZeroToBlockProduct(dtPrd, dtDestShop)

            grdAllRecords.DataSource = dtPrd_ForSave

            Me.SetNavigationButtons(Utility.Utility.EnumDataMode.Assign)
            ' Builds the RootTable columns from the bound table. ApplyGridSettings and
            ' FillStrShopGird address those columns by position and key, so this must run before
            ' them.
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
            FillStrShopGird()
            ' In ManyToOne the ignore box is checked and locked, so IsValidate and the cell-update
            ' check skip the source-stock limits.
            If STRMode = "ManyToOne" Then
                chkIgnore.Checked = True
                chkIgnore.Enabled = False
                lblPayment.Text = "Destination Shop"
            End If

            ' Runs last and sets chkIgnore.Enabled from the permission list, which replaces the
            ' Enabled value set just above.
            Me.ApplySecurity(Utility.Utility.EnumDataMode.[New])
        Catch ex As Exception
        Finally
            EndProgressBar(Me)
        End Try

    End Sub

    ''' <summary>
    ''' Assumes a fixed column layout. Columns 0–11 hold product data, columns from 12 come in pairs
    ''' per destination (even index is the editable order qty, odd index is a read-only qty), and
    ''' the last two are Total Order Qty and Src.Bal Qty. With 18 columns the pairs are (12,13) and
    ''' (14,15), and 16 and 17 are the totals.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

        Dim dt As DataTable
        Dim strExpression As String
        grdAllRecords.AllowEdit = InheritableBoolean.True

        For i As Integer = 0 To 11
            grdAllRecords.RootTable.Columns(i).EditType = EditType.NoEdit                        'for hiding grid first columns
            grdAllRecords.RootTable.Columns(i).Selectable = False
        Next

        ' Odd columns from 13 up to Count-3 are made read-only; with 18 columns that is 13 and 15.
        For i As Integer = 13 To grdAllRecords.RootTable.Columns.Count - 3 Step 2                      'for disabling export qty
            grdAllRecords.RootTable.Columns(i).EditType = EditType.NoEdit
        Next

        grdAllRecords.RootTable.Columns("Total Order Qty").EditType = EditType.NoEdit
        grdAllRecords.RootTable.Columns("Src.Bal Qty").EditType = EditType.NoEdit
        grdAllRecords.RootTable.Columns("Total Order Qty").Selectable = False
        grdAllRecords.RootTable.Columns("Src.Bal Qty").Selectable = False
        grdAllRecords.RootTable.Columns("PrdItemID").Visible = False
        grdAllRecords.RootTable.Columns("Product_Pic").Visible = False
        grdAllRecords.RootTable.Columns("ColorID").Visible = False
        grdAllRecords.RootTable.Columns("ColorCode").Visible = False
        grdAllRecords.RootTable.Columns("SizeID").Visible = False
        grdAllRecords.RootTable.Columns("SizeCode").Visible = False
        grdAllRecords.RootTable.Columns("SizeName").Caption = "Size"
        grdAllRecords.RootTable.Columns("ColorName").Caption = "Combination"
        grdAllRecords.RootTable.Columns("PrdCode").Caption = "Code"
        grdAllRecords.RootTable.Columns("PrdName").Caption = "Product Name"

        ' The setting is compared in upper case, so "true" or "True" also hide the combination and
        ' size columns and their text boxes.
        If Utility.Utility.GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
            grdAllRecords.RootTable.Columns("ColorName").Visible = False
            grdAllRecords.RootTable.Columns("SizeName").Visible = False
            Me.lblSize.Visible = False
            Me.lblComb.Visible = False
            Me.txtSize.Visible = False
            Me.txtComb.Visible = False
        End If

        grdAllRecords.ShowErrors = False

        ' From column 11 on, every column is summed in the total row and right-aligned.
        For i As Integer = 11 To grdAllRecords.RootTable.Columns.Count - 1
            grdAllRecords.RootTable.Columns(i).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(i).TextAlignment = TextAlignment.Far
            ' gintQtyRound sets the number of decimals. For example, 2 gives "###,###,##0.00" and
            ' 0 gives whole numbers only.
            grdAllRecords.RootTable.Columns(i).FormatString = IIf(Utility.Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.Utility.gintQtyRound))
            grdAllRecords.RootTable.Columns(i).TotalFormatString = IIf(Utility.Utility.gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.Utility.gintQtyRound))
        Next

        ' The extra i = i + 1 inside the loop makes each pass handle one pair: the even column
        ' gets the required-field colour, and the odd column goes gray and unselectable.
        For i As Integer = 12 To grdAllRecords.RootTable.Columns.Count - 3
            grdAllRecords.RootTable.Columns(i).CellStyle.BackColor = gobjRequiredFieldtBKColor
            i = i + 1
            grdAllRecords.RootTable.Columns(i).CellStyle.BackColor = Color.LightGray
            grdAllRecords.RootTable.Columns(i).Selectable = False
        Next

        grdAllRecords.RootTable.Columns("Total Order Qty").CellStyle.BackColor = Color.DarkGray
        grdAllRecords.RootTable.Columns("Src.Bal Qty").CellStyle.BackColor = Color.DarkGray

        ApplyGridCaptions(Me.Name, "grdDelivery", Me.grdDelivery, "")
        ApplyGridCaptions(Me.Name, "grdAllRecords", Me.grdAllRecords, "")

        ' These renames follow the ApplyGridCaptions calls, so in ManyToOne they are the last
        ' captions set here.
        If STRMode = "ManyToOne" Then
            grdAllRecords.RootTable.Columns("Source Qty").Caption = "Destination Qty"
            grdAllRecords.RootTable.Columns("Src.Bal Qty").Caption = "Dest Bal Qty"
        End If

        strExpression = String.Empty

        ' Builds the sum over the even order columns. With 18 columns the result is
        ' "isnull([key12] , 0) + isnull([key14] , 0)", so a blank cell counts as 0.
        For i As Integer = 12 To grdAllRecords.RootTable.Columns.Count - 3 Step 2
            If strExpression.Length = 0 Then
                strExpression = "isnull([" & grdAllRecords.RootTable.Columns(i).Key & "] , 0)"
            Else
                strExpression = strExpression + " + isnull([" & grdAllRecords.RootTable.Columns(i).Key & "] , 0)"
            End If
        Next

        dt = grdAllRecords.DataSource
        ' A DataColumn expression makes the table recompute the total whenever an order cell
        ' changes; the grid itself does no arithmetic.
        dt.Columns("Total Order Qty").Expression = strExpression
        If STRMode = "ManyToOne" Then
            ' Example with Source Qty 10 and orders of 3 and 4 (total 7): the balance is 17 here
            ' and 3 in the default branch below.
            dt.Columns("Src.Bal Qty").Expression = "[Total Order Qty] + isnull([Source Qty],0) "
        Else
            dt.Columns("Src.Bal Qty").Expression = " isnull([Source Qty],0) - [Total Order Qty] "
        End If

        ' Refetch makes the grid pick up the new expression values.
        grdAllRecords.Refetch()

    End Sub

    ''' <summary>
    ''' Mode and Condition are ignored; only chkIgnore is governed, and it is enabled only when its
    ''' name appears in the permission list.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        '''''''''''''''''''''This Function is Used For Security Check''''''''''''''''''''
        If mobjControlList.Item("chkIgnore") Is Nothing Then
            Me.chkIgnore.Enabled = False
        Else
            Me.chkIgnore.Enabled = True
        End If
        '''''''''''''''''''''''''''''''''''''''Over'''''''''''''''''''''''''''''''''''''''
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos


    End Sub

    ''' <summary>
    ''' Creates a new model on each call from the form's current state. The DataTables are reference
    ''' types, so the model carries the same tables the grids edited.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

        mobjModel = New Model.strBeforeGeneration
        mobjModel.Inc_SourceQty = strIncludeSrcQty
        ' Single quotes are doubled, so "A'1" is stored as "A''1".
        mobjModel.STR_RefNo = txtMasterSTRRef.Text.Trim.Replace("'", "''")
        mobjModel.STRDate = dtpSTR.Value.Date
        mobjModel.STR_Products = dtPrd_ForSave
        mobjModel.Destination_Shop = dtDestShop
        mobjModel.Delivery_Media = dtMedia
        mobjModel.Source_ShopID = ShopID
        mobjModel.STR_Mode = STRMode
        mobjModel.RefNo = varBatchNo

        'Activity Log
        mobjModel.ActivityLog.ShopID = -1
        mobjModel.ActivityLog.ScreenTitle = "STR Generation"
        mobjModel.ActivityLog.LogGroup = "Inventory Mgmt -> Build STR"
        mobjModel.ActivityLog.UserID = gObjUserInfo.UserID

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' The checks run in order, and the first failure shows its message and returns False. An empty
    ''' product grid fails at once.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

        If grdAllRecords.RowCount <= 0 Then
            ShowErrorMessage(GetMessageString("gMsgSaveDetailValidation"))
            Return False
        End If

        ' The stock check applies only when the ignore box is unchecked. Source -2 with total 3
        ' gives the negative-source message. Source 5 with total 8 gives balance -3 and the
        ' negative-inventory message. Source -2 with total 0 passes.
        If chkIgnore.Checked = False Then
            For Each row As Janus.Windows.GridEX.GridEXRow In grdAllRecords.GetRows()
                If Val(row.Cells("Src.Bal Qty").Text & "") < 0 Then

                    If Val(row.Cells("Source Qty").Text & "") < 0 And Val(row.Cells("Total Order Qty").Text & "") > 0 Then
                        ShowInformationMessage(GetMessageString("gMsgNegativeSourceShopValidation"))
                        Return False
                    ElseIf Val(row.Cells("Source Qty").Text & "") >= 0 And _
                        Val(row.Cells("Src.Bal Qty").Text & "") < 0 Then
                        ShowInformationMessage(GetMessageString("gMsgSTRCntGenerateNegInv"))
                        Return False
                    End If

                End If
            Next
        End If

        ' Every destination row needs a media id above 0; a row with no selection reads as Val("")
        ' = 0 and fails.
        For Each row As Janus.Windows.GridEX.GridEXRow In grdDelivery.GetRows()
            If Val(row.Cells("Media").Value & "") <= 0 Then
                ShowInformationMessage(GetMessageString("gMsgSTRGenerateFailedDelivMedia"))
                Return False
            End If
        Next

        Return True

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
    ''' Mode is ignored; all navigation and record buttons are disabled, so the form acts only
    ''' through Generate, Delete Empty Rows and Exit.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons

        btnFirst.Enabled = False
        btnPrevious.Enabled = False
        btnNext.Enabled = False
        btnLast.Enabled = False

        btnSave.Enabled = False
        btnDelete.Enabled = False
        btnUpdate.Enabled = False
        btnNew.Enabled = False
        btnCancel.Enabled = False

    End Sub

    Public Overloads Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

    Private Sub FillStrShopGird()
        Dim strBeforeGen As New DAL.strBeforeGeneration()
        Me.grdDelivery.AllowEdit = InheritableBoolean.True
        ' Column indexes 0 and 2 are configured before DataSource is set, so grdDelivery must
        ' already have those columns from the designer.
        Me.grdDelivery.RootTable.Columns(2).EditType = EditType.DropDownList
        Me.grdDelivery.RootTable.Columns(2).HasValueList = True
        Dim value As DataTable = New DAL.strBeforeGeneration().FillSTRDeliveryMedia
        ' The dropdown stores MediaID and shows Media, so the cell value is the id that IsValidate
        ' requires to be above 0.
        Me.grdDelivery.RootTable.Columns(2).ValueList.PopulateValueList(value.DefaultView, "MediaID", "Media")
        Me.grdDelivery.RootTable.Columns(0).EditType = EditType.NoEdit
        dtMedia = strBeforeGen.FillSTRShopGrid(dtDestShop, "")
        Me.grdDelivery.DataSource = dtMedia
        Me.grdDelivery.RootTable.Columns("Media").Width = 200
    End Sub

    ''' <summary>
    ''' Copies the current row's code, combination, size and name into the detail fields, or clears
    ''' them when the grid is empty.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAllRecords.SelectionChanged

        If grdAllRecords.RowCount > 0 Then

            txtCode.Text = grdAllRecords.GetRow.Cells("PrdCode").Text
            txtComb.Text = grdAllRecords.GetRow.Cells("ColorName").Text
            txtSize.Text = grdAllRecords.GetRow.Cells("SizeName").Text
            lblItemName.Text = grdAllRecords.GetRow.Cells("PrdName").Text

        Else
            txtCode.Text = ""
            txtComb.Text = ""
            txtSize.Text = ""
            lblItemName.Text = ""
        End If

    End Sub

    Private Sub grdAllRecords_UpdatingCell(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles grdAllRecords.UpdatingCell

        'Check for numeric value
        Try
            ' A value that Double.Parse rejects is replaced by the cell's initial value, and the
            ' update is cancelled.
            Double.Parse(e.Value)
        Catch ex As Exception
            e.Value = e.InitialValue
            e.Cancel = True
        End Try

        Dim drCollShops As DataRow
        Dim nShopId As Integer
        ' Columns whose caption is not a key of dtDestShop give Nothing and skip the block and
        ' stock checks below.
        drCollShops = dtDestShop.Rows.Find(e.Column.Caption)
        ' Writes the new value into the current row first, so the summation below includes it.
        grdAllRecords.GetRow.Cells(e.Column.Index).Value = e.Value
        Dim dblAddData As Double
        Dim objSTR As DAL.strBeforeGeneration

        objSTR = New DAL.strBeforeGeneration

        If Not drCollShops Is Nothing Then
            ' ManyToOne checks blocking against the source shop; otherwise it uses the destination
            ' id in column 0 of the found shop row.
            If STRMode = "ManyToOne" Then
                nShopId = ShopID
            Else
                nShopId = drCollShops(0)
            End If

            If objSTR.IsBlockedProduct(nShopId, CLng(Val(grdAllRecords.GetRow.Cells("PrdItemID").Value))) = True Then
                MsgBox("This product is blocked for selected shop.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Block Product")
                e.Value = 0
                Exit Sub
            End If

            ' Adds up the even order columns 12, 14, … of the current row, reading each cell's
            ' Text through Val.
            For i As Integer = 12 To grdAllRecords.RootTable.Columns.Count - 3 Step 2
                dblAddData = dblAddData + Val(grdAllRecords.GetRow.Cells(i).Text)
                Input_ForGridCell(e, True, 5)
            Next


            If chkIgnore.Checked = False Then
                ' Example: Source Qty 10 and another shop at 6. Entering 5 gives 11, which is more
                ' than 10, so the entry is reset to 0.
                If dblAddData > 0 And dblAddData > Val(grdAllRecords.GetRow.Cells("Source Qty").Value.ToString()) Then
                    MsgBox("Required quantity not available. ", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Database result.")
                    e.Value = 0
                    dblAddData = 0
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Picking a media above 0 in column 2 copies it to every destination row, so one choice sets
    ''' them all. A null or zero pick changes nothing.
    ''' </summary>
    Private Sub grdDelivery_UpdatingCell(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles grdDelivery.UpdatingCell

        Dim row As GridEXRow
        Dim ColumnIndex As Integer = e.Column.Index

        Select Case ColumnIndex

            Case 2
                For Each row In grdDelivery.GetRows
                    row.BeginEdit()
                    If Not IsDBNull(e.Value) Then
                        If e.Value > 0 Then
                            row.Cells(e.Column.Index).Value = e.Value
                        End If
                    End If
                    row.EndEdit()
                Next
        End Select
    End Sub

    Private Sub btnDeleteEmpRows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteEmpRows.Click
        Dim rowIndex As Integer
        Dim Result As DialogResult = DialogResult.Yes
        Result = ShowConfirmationMessage(GetMessageString("gMsgAssuranceDeleteEmptyRows"), MessageBoxDefaultButton.Button1)
        If Result = Windows.Forms.DialogResult.Yes Then           ' Try To Save Record(s)

            grdAllRecords.AllowDelete = InheritableBoolean.True

            ' Rows are walked from last to first so each delete does not shift rows that have not
            ' been visited yet. The bound check guards against RowCount shrinking during the walk.
            For rowIndex = grdAllRecords.RowCount - 1 To 0 Step -1
                If rowIndex <= grdAllRecords.RowCount - 1 Then
                    ' Rows whose total is 0 or blank (Val gives 0) are removed.
                    If Val(grdAllRecords.GetRow(rowIndex).Cells("Total Order Qty").Text & "") = 0 Then
                        grdAllRecords.Row = rowIndex
                        grdAllRecords.Delete()
                    End If
                End If
            Next

            grdAllRecords.AllowDelete = InheritableBoolean.False

            ' AcceptChanges removes the rows marked Deleted from dtPrd_ForSave, so they are not
            ' sent when the STR is generated.
            dtPrd_ForSave.AcceptChanges()

        End If
    End Sub

    Private Sub btnUpdateInv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateInv.Click

    End Sub

    Private Sub btnGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerate.Click

        Try

            If IsValidate() Then
                FillModel()

                Dim Result As DialogResult = DialogResult.Yes
                ' Result starts as Yes, so when the global confirmation flag is off the STR is
                ' generated without asking.
                If gblnShowSaveConfirmationMessages = True Then
                    Result = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                End If
                If Result = Windows.Forms.DialogResult.Yes Then
                    ' Add returns a Boolean. On True the form closes; on False it stays open with
                    ' the failure message.
                    If New DAL.strBeforeGeneration().Add(mobjModel) Then
                        ShowInformationMessage("Your STR has been generated successfully")
                        Me.Close()
                    Else
                        ShowErrorMessage(GetMessageString("gMsgSTRCannotGenerated"))
                    End If
                End If

            End If

        Catch ex As Exception
            ' Any exception from validation, model filling or Add is shown as a validation
            ' message, and the form stays open.
            ShowValidationMessage(ex.Message.ToString)
        End Try

    End Sub

    Private Sub frmSTRBeforeGeneration_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Public Enum GrdMasterSTR
        Product_Item_ID
    End Enum

    ''' <summary>
    ''' Create_Language_Script makes Write_TextFile append SQL to strLangSQL, which must hold a
    ''' StringBuilder for the CType below. The text goes to a .txt file named after the form in the
    ''' startup folder, and then strLangSQL and dtLangScript are set to Nothing.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim dtScript As DataTable = Create_Language_Script(Me, Me.Name)
        Dim strwriter As New StreamWriter(Application.StartupPath & "\" & Me.Name & ".txt")
        strwriter.Write(CType(strLangSQL, System.Text.StringBuilder).ToString())
        strwriter.AutoFlush = True
        strwriter.Close()
        strLangSQL = Nothing
        ExcelExport(dtScript)
        dtLangScript = Nothing
    End Sub
    ''' <summary>
    ''' Walks the control tree recursively and skips uiCtrlGridBar controls together with their
    ''' children. For tab pages, list headings and titled group boxes it writes their text, then
    ''' recurses into any control with children. Each control, container or not, then gets one line
    ''' by its leaf type.
    ''' </summary>
    Private Function Create_Language_Script(ByVal objCtrl As Control, ByVal frmName As String) As DataTable
        Dim FormName As String = frmName
        For Each ctrl As Control In objCtrl.Controls
            If (Not TypeOf ctrl Is uiCtrlGridBar) Then
                If TypeOf ctrl Is Form Then
                    FormName = ctrl.Name
                    Write_TextFile(FormName, "Form", ctrl.Name, ctrl.Text)
                End If
                If ctrl.HasChildren Then
                    If TypeOf ctrl Is TabControl Then
                        Dim objTabPage As TabControl = CType(ctrl, TabControl)
                        For Each objSubTabPage As TabPage In objTabPage.TabPages
                            Dim TabPgName As String = objSubTabPage.Name
                            Write_TextFile(FormName, "Tab", objTabPage.Name & "." & TabPgName, objSubTabPage.Text)
                        Next
                    ElseIf TypeOf ctrl Is uiListControl Then
                        Dim objListControl As uiListControl = CType(ctrl, uiListControl)
                        Write_TextFile(FormName, "utlList", objListControl.Name & ".lblHeading", objListControl.lblHeading.Text)
                    ElseIf (TypeOf ctrl Is GroupBox) Then
                        If ctrl.Text <> "" Then
                            Write_TextFile(FormName, "GroupBox", ctrl.Name, ctrl.Text)
                        End If
                    End If
                    dtLangScript = Create_Language_Script(ctrl, frmName)
                End If
                If TypeOf ctrl Is Label Then
                    Dim objlbl As Label = CType(ctrl, Label)
                    Write_TextFile(FormName, "Label", ctrl.Name, ctrl.Text)
                ElseIf TypeOf ctrl Is GridEX Then
                    Dim objGrd As GridEX = CType(ctrl, GridEX)
                    For j As Integer = 0 To objGrd.RootTable.Columns.Count - 1
                        If objGrd.RootTable.Columns(j).Visible = True Then
                            Write_TextFile(FormName, "Grid", objGrd.Name & "." & objGrd.RootTable.Columns(j).Key, objGrd.RootTable.Columns(j).Caption)
                        End If
                    Next
                ElseIf (TypeOf ctrl Is Button) Then
                    Dim objBtn As Button = CType(ctrl, Button)
                    ' A button with blank text uses its name from the fourth character on, so
                    ' "btnSave" becomes "Save".
                    Write_TextFile(FormName, "CommandButtonToolTip", objBtn.Name, IIf(objBtn.Text.Trim = "", Mid(objBtn.Name, 4, Len(objBtn.Name)), objBtn.Text))
                ElseIf TypeOf ctrl Is CheckBox Then
                    Dim objCheck As CheckBox = CType(ctrl, CheckBox)
                    Write_TextFile(FormName, "CheckBox", objCheck.Name, objCheck.Text)
                ElseIf TypeOf ctrl Is RadioButton Then
                    Dim objRadio As RadioButton = CType(ctrl, RadioButton)
                    Write_TextFile(FormName, "RadioButton", objRadio.Name, objRadio.Text)
                End If
            End If
        Next
        Return dtLangScript
    End Function
    ''' <summary>
    ''' Creates the table on first use and adds the six columns only while it has none. Each call
    ''' appends one row, leaving Urdu_PK and Arabic_UAE null.
    ''' </summary>
    Private Function Create_Language_Datatable(ByVal FormID As Integer, ByVal ControlType As String, ByVal ControlName As String, ByVal Eng_US As String) As DataTable
        If dtLangScript Is Nothing Then
            dtLangScript = New DataTable
        End If

        If dtLangScript.Columns.Count <= 0 Then
            Dim FormIDCol As New DataColumn
            FormIDCol.DataType = GetType(System.Int32)
            If dtLangScript.Columns.Contains("FormID") = False Then
                FormIDCol.ColumnName = "FormID"
                dtLangScript.Columns.Add(FormIDCol)
            End If

            Dim ControlTypeCol As New DataColumn
            ControlTypeCol.DataType = GetType(System.String)
            If dtLangScript.Columns.Contains("ControlType") = False Then
                ControlTypeCol.ColumnName = "ControlType"
                dtLangScript.Columns.Add(ControlTypeCol)
            End If

            Dim ControlNameCol As New DataColumn
            ControlNameCol.DataType = GetType(System.String)
            If dtLangScript.Columns.Contains("ControlName") = False Then
                ControlNameCol.ColumnName = "ControlName"
                dtLangScript.Columns.Add(ControlNameCol)
            End If

            Dim Eng_USCol As New DataColumn
            Eng_USCol.DataType = GetType(System.String)
            If dtLangScript.Columns.Contains("Eng_US") = False Then
                Eng_USCol.ColumnName = "Eng_US"
                dtLangScript.Columns.Add(Eng_USCol)
            End If

            Dim Urdu_PKCol As New DataColumn
            Urdu_PKCol.DataType = GetType(System.String)
            If dtLangScript.Columns.Contains("Urdu_PK") = False Then
                Urdu_PKCol.ColumnName = "Urdu_PK"
                dtLangScript.Columns.Add(Urdu_PKCol)
            End If

            Dim Arabic_UAECol As New DataColumn
            Arabic_UAECol.DataType = GetType(System.String)
            If dtLangScript.Columns.Contains("Arabic_UAE") = False Then
                Arabic_UAECol.ColumnName = "Arabic_UAE"
                dtLangScript.Columns.Add(Arabic_UAECol)
            End If
        End If

        Dim dr As DataRow
        dr = dtLangScript.NewRow
        With dr
            .Item("FormID") = FormID
            .Item("ControlType") = ControlType
            .Item("ControlName") = ControlName
            .Item("Eng_US") = Eng_US
        End With
        dtLangScript.Rows.Add(dr)
        Return dtLangScript
    End Function
    Private Sub ExcelExport(ByVal dt As DataTable)
    End Sub
    ''' <summary>
    ''' Single quotes in each value are doubled so they are valid inside SQL string literals.
    ''' ControlName is compared with "Menu" before it is escaped.
    ''' </summary>
    Private Sub Write_TextFile(ByVal FormName As String, ByVal ControlType As String, ByVal ControlName As String, ByVal ControlValue As String)
        Dim FrmID As String
        FormName = Replace(FormName, "'", "''")
        ControlType = Replace(ControlType, "'", "''")
        ControlValue = Replace(ControlValue, "'", "''")
        If ControlName = "Menu" Then
            FrmID = "9999"
        Else
            ' The form id is written as a call to dbo.GetFormID, which SQL Server evaluates when
            ' the script runs; "Menu" controls get the literal 9999 instead.
            FrmID = "dbo.GetFormID('" & FormName & "')"
        End If
        ControlName = Replace(ControlName, "'", "''")
        ' The IF NOT EXISTS guard makes a rerun of the script skip controls already inserted.
        ' Urdu_PK and Arabic_UAE are inserted as empty strings.
        strLangSQL.AppendLine("If not Exists(SELECT * FROM tblLanguageBasedControls WHERE FormID = dbo.GetFormID('" & FormName & "') AND ControlType='" & ControlType & "' and ControlName='" & ControlName & "' ) " & vbCrLf & _
                      "  Begin " & vbCrLf & _
                      "  INSERT INTO [dbo].[tblLanguageBasedControls] ([FormID],[ControlType],[ControlName],[ENGL_US],[Urdu_PK],[Arabic_UAE]) " & vbCrLf & _
                      "  VALUES (" & FrmID & ",'" & ControlType & "','" & ControlName & "','" & ControlValue & "','', '')" & vbCrLf & _
                      "  End ")

        strLangSQL.AppendLine(vbCrLf)
    End Sub

#End Region

End Class
