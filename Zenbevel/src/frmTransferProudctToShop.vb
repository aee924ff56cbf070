' Lets the user pick product criteria and a single shop, list the matching product items in a
' grid, and save them as a transfer to that shop. The Generate Report button validates the
' criteria and calls procShowResult, which builds a SQL query from the product selection control
' and binds the result to grdAllRecords. Save runs IsValidate in save mode; that checks the grid
' against the database and then calls FillModel, which fills mobjModel from the grid's DataTable.
' Save then passes mobjModel to the DAL. mobjControlList, loaded on form load, decides whether
' Save, Export and Print are enabled.
Imports Utility.Utility
Imports DAL

Public Class frmTransferProudctToShop

    Implements IGeneral

    ''' <summary>
    ''' Holds the names of controls this user may use on this form, loaded in the Load handler; a
    ''' missing key means the button stays disabled.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Filled by FillModel, which IsValidate calls at the end of a successful save validation, and
    ''' then consumed by Save.
    ''' </summary>
    Private mobjModel As Model.TransferProductToShop
    Dim blnDataLoaded As Boolean = False
    ''' <summary>
    ''' Runs the ad hoc query built in procShowResult.
    ''' </summary>
    Dim objReportDal As New DALReports

    ''' <summary>
    ''' Members follow the order of the query's columns, 0 to 4.
    ''' </summary>
    Private Enum EnumGridProduct
        ProductCode = 0
        ProductName
        ProductSize
        PdoudctColor
        ProductItemID
    End Enum

#Region "Interface Implementation"

    ''' <summary>
    ''' Captions are set by column index, so they depend on the column order of the SELECT in
    ''' procShowResult; column 4 is the hidden ProductID that FillModel reads.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

        Try

            With Me.grdAllRecords.RootTable
                .Columns(0).Caption = "Product Code"
                .Columns(1).Caption = "Product Name"
                .Columns(2).Caption = "Size"
                .Columns(3).Caption = "Color"
                .Columns(4).Caption = "ProductID"
                .Columns(4).Visible = False
                .Columns(4).ColumnType = Janus.Windows.GridEX.ColumnType.Text
                Me.UiCtrlGridBar1.txtGridTitle.Text = "Transfer Product To Shop"
            End With

            ' When the Product_code_only setting is TRUE, the Size and Color columns (2 and 3) are
            ' hidden; otherwise they are shown again, since the grid may be reused between
            ' searches.
            If GetSystemConfigurationValue("Product_code_only").ToUpper = "TRUE" Then
                grdAllRecords.RootTable.Columns(2).Visible = False
                grdAllRecords.RootTable.Columns(3).Visible = False
            Else
                grdAllRecords.RootTable.Columns(2).Visible = True
                grdAllRecords.RootTable.Columns(3).Visible = True
            End If

            ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Mode New disables every action button, while Save enables only Save, and only if btnSave is
    ''' in the control list; other modes change nothing here except Export and Print.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

        Try
            'Allow user to perform action according to controllist in IO file
            'e.g if save is not given in controllist The disable save button

            If Mode.ToString = EnumDataMode.New.ToString Then

                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(EnumDataMode.New) 'use in setsecurity dont remove
                grdAllRecords.Enabled = True

            ElseIf Mode.ToString = EnumDataMode.Save.ToString Then

                btnNew.Enabled = False
                If mobjControlList("btnSave") Is Nothing Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If

                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                SetNavigationButtons(EnumDataMode.New)
                grdAllRecords.Enabled = True

            End If
            ' These two checks apply in every mode: Export and Print are only ever disabled here,
            ' never enabled.
            If mobjControlList("btnExport") Is Nothing Then UiCtrlGridBar1.btnExport.Enabled = False
            If mobjControlList("btnPrint") Is Nothing Then UiCtrlGridBar1.btnPrint.Enabled = False


        Catch ex As Exception
            Throw ex

        End Try

    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try

            ' The shop list is set to use the shop search help and is configured before
            ' proEnableShops limits it by the user's shop access.
            Me.lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            Me.lstShopInfo.ShowMagnifierButton = True
            Me.lstShopInfo.ShowResetAllButton = True
            Me.lstShopInfo.ConfigureControl()

            proEnableShops(lstShopInfo) 'user for shop access permission

        Catch ex As Exception
            Throw ex

        End Try
    End Sub

    ''' <summary>
    ''' Reads the DataTable bound in procShowResult, not the visible grid rows, and turns each row's
    ''' ProductID text back into an integer item ID. Errors are shown here and not passed up.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Dim dt As DataTable
        Dim dblCount As Double
        Dim objProductItem As Model.ProductItem
        Dim ProductItems As New List(Of Model.ProductItem)

        dt = New DataTable
        Try

            mobjModel = New Model.TransferProductToShop
            With mobjModel
                ' CInt on SelectedIDs relies on the shop list allowing only one selection, which
                ' the Load handler sets.
                .ShopID = CInt(lstShopInfo.SelectedIDs)
                .ActivityLog.ShopID = CInt(lstShopInfo.SelectedIDs)
                .ActivityLog.ScreenTitle = Me.Text
                .ActivityLog.LogGroup = "Utilities"
                .ActivityLog.UserID = gObjUserInfo.UserID


                dt = grdAllRecords.DataSource
                For dblCount = 0 To dt.Rows.Count - 1
                    objProductItem = New Model.ProductItem
                    With objProductItem
                        .ProductItemID = Convert.ToInt32(dt.Rows(CInt(dblCount))("ProductID"))
                        ProductItems.Add(objProductItem)
                    End With
                Next

                .ProductItems = ProductItems
            End With

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Update mode is used by Generate Report and only checks that product criteria and a shop are
    ''' chosen. Every other mode, including the default View, also needs grid rows and ends by
    ''' calling FillModel.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Dim objDAL As New TransferProductToShopDAL
        Try
            If Mode = EnumDataMode.Update Then
                If ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                    ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                    ctrlProductSelection.lstLineItems.ListItem.Focus()
                    Return False
                End If
                If lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                    ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                    lstShopInfo.ListItem.Focus()
                    Return False
                End If
            Else
                If ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                    ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                    ctrlProductSelection.lstLineItems.ListItem.Focus()
                    Return False
                End If
                If lstShopInfo.ListItem.SelectedItems.Count = 0 Then
                    ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                    lstShopInfo.ListItem.Focus()
                    Return False
                End If
                If grdAllRecords.RecordCount = 0 Then
                    ShowValidationMessage(GetMessageString("gMsgOneRecordValidation"))
                    Return False
                End If
                ' If the DAL's count for this shop and criteria equals the grid's row count, the
                ' save is refused as having nothing new. For example, 10 rows with 10 counted is
                ' rejected, but 10 rows with 7 counted goes on.
                If Condition = "BackEndValidation" Then
                    If grdAllRecords.RecordCount = objDAL.IsValidateForInsert(CInt(lstShopInfo.SelectedIDs), ctrlProductSelection.WhereString) Then
                        ShowValidationMessage("Thers is no new proudct(s) to insert against selected shop")
                        Return False
                    End If
                End If

                FillModel()
            End If
            Return True

        Catch ex As Exception
            Throw ex

        End Try
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        grdAllRecords.DataSource = Nothing
        TabTransferProductToShop.SelectTab(TabPgSelection)
    End Sub

    ''' <summary>
    ''' Validation in save mode both checks the data and builds mobjModel, so the DAL Add call below
    ''' always receives a model built from the current grid.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Dim objDAL As New TransferProductToShopDAL
        Dim dblResult As Double
        Dim Ans As DialogResult
        Try

            If IsValidate(EnumDataMode.Save, "BackEndValidation") = False Then
                Return False
            End If

            ' Ans starts as Yes so that when confirmation messages are turned off the save goes
            ' ahead without asking.
            Ans = DialogResult.Yes
            If gblnShowSaveConfirmationMessages Then
                Ans = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
            End If

            If Ans = Windows.Forms.DialogResult.Yes Then

                dblResult = objDAL.Add(mobjModel)
                ' Add returns a record count; a count above zero is reported with its number, and
                ' the form is reset whether or not any records were added.
                If dblResult > 0 Then
                    ShowInformationMessage(GetMessageString("gMsgRecordSaveConfirm") & ". No of record count " & dblResult)
                End If

                ReSetControls()

            End If

        Catch ex As Exception
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
            Else
                ShowErrorMessage(ex.Message)
            End If
            Return False
        End Try
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages


    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Save and New modes both disable all four navigation buttons, Unchanged enables them, and any
    ''' other mode leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons

        Try

            If Mode = EnumDataMode.Save Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            ElseIf Mode = EnumDataMode.Unchanged Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True

            ElseIf Mode = EnumDataMode.New Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            End If

        Catch ex As Exception
            Throw ex

        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

#End Region

    Private Sub frmTransferProudctToShop_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Runs each time the form becomes active, not only when it first opens.
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmTransferProudctToShop_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' These shortcuts respond only when the matching button is enabled, so they keep the
            ' same security and tab rules as the buttons themselves.
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            ElseIf e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    Me.Save()
                End If
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmTransferProudctToShop_Load(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                                Handles Me.Load

        Try
            ' KeyPreview lets the form's KeyDown handler see Ctrl+X and Ctrl+S even while a child
            ' control has focus.
            Me.KeyPreview = True

            ' The control list must be loaded before ApplySecurity and the tab handler read it.
            mobjControlList = GetFormSecurityControls(Me.Name)
            Me.ctrlProductSelection.ConfigureControl()

            Me.FillCombos()
            Me.SetConfigurationBaseSetting()
            Me.ApplySecurity(EnumDataMode.Save)

            proEnableShops(lstShopInfo)  'proceedure used for shop access permission
            ' These settings run after FillCombos, so ShowMagnifierButton ends False even though
            ' FillCombos set it True before ConfigureControl. Single selection keeps SelectedIDs
            ' to one shop ID.
            With Me.lstShopInfo
                .ShowSelectall = False
                .ShowResetAllButton = True
                .ShowMagnifierButton = False
                .ShowInverse = False
                .ShowAddNewButton = False
                .ListItem.SelectionMode = SelectionMode.One
            End With
            ' Save stays disabled while the criteria tab is showing, even if ApplySecurity just
            ' enabled it.
            If Me.TabTransferProductToShop.SelectedTab.Text = "Criteria" Then
                Me.btnSave.Enabled = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub BtnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGenerateReport.Click
        Try

            ' Update mode here only checks that criteria and a shop are chosen; it does not need
            ' grid rows, which this call is about to load.
            If IsValidate(EnumDataMode.Update) = False Then
                Exit Sub
            End If

            procShowResult()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Save()
    End Sub

    Private Sub procShowResult()

        Try

            Dim dt As DataTable
            Dim strQuery As New System.Text.StringBuilder

            blnDataLoaded = False
            ShowProgressBar("", Me)
            Application.DoEvents()

            ' Column order and aliases matter: ApplyGridSettings captions columns by position, and
            ' FillModel reads ProductID by name. ProductID is cast to varchar and converted back
            ' to an integer in FillModel.
            strQuery.AppendLine(" SELECT tblDefProducts.Product_number AS ProductCode,  tblDefProducts.item_name AS productname, tblDefSizes.field_name AS ProductSize, tblDefCombinitions.field_name AS Colour, ")
            strQuery.AppendLine(" Cast(tblProductItem.Product_Item_ID As varchar) As ProductID FROM tblDefProducts INNER JOIN ")
            strQuery.AppendLine("tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id INNER JOIN tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id ")
            strQuery.AppendLine("INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_ID = tblDefCombinitions.combinition_id ")
            ' Because this is an inner join on the price table, only items with a price row are
            ' listed, and an item with several price rows appears once per row.
            strQuery.AppendLine("INNER JOIN dbo.tblDefProductPrice ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefProductPrice.product_item_id ")
            ' WhereString is appended directly after WHERE, so it must be a complete, non-empty
            ' SQL condition.
            strQuery.AppendLine("Where " & ctrlProductSelection.WhereString)

            Application.DoEvents()
            dt = objReportDal.GetDataTable(strQuery.ToString())

            ' Clearing the data source before rebinding, then calling RetrieveStructure, rebuilds
            ' the grid's columns from the new table before ApplyGridSettings addresses them by
            ' index.
            Me.grdAllRecords.DataSource = Nothing
            Application.DoEvents()

            Application.DoEvents()
            Me.grdAllRecords.DataSource = dt
            Me.grdAllRecords.RetrieveStructure()

            ' Only a non-empty result switches to the result tab and applies grid settings; an
            ' empty result leaves the user on the criteria tab with a no-records message.
            If grdAllRecords.RecordCount > 0 Then

                blnDataLoaded = True
                TabTransferProductToShop.SelectTab(TabPgResult)
                Me.Cursor = Cursors.Default

                Application.DoEvents()
                Application.DoEvents()

                ApplyGridSettings()
                EndProgressBar(Me)

            Else

                EndProgressBar(Me)
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                Me.Cursor = Cursors.Default

            End If
        Catch ex As Exception
            ' The progress bar is closed before rethrowing so that it does not stay open when the
            ' query fails.
            EndProgressBar(Me)
            Throw ex

        End Try

    End Sub

    Private Sub TabTransferProductToShop_Selected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabTransferProductToShop.Selected
        ' Switching to the first tab always disables Save; on the second tab, Save follows the
        ' control list, the same rule ApplySecurity uses in Save mode.
        If e.TabPageIndex = 0 Then
            btnSave.Enabled = False
        ElseIf e.TabPageIndex = 1 Then
            If mobjControlList("btnSave") Is Nothing Then
                btnSave.Enabled = False
            Else
                btnSave.Enabled = True
            End If
        End If
    End Sub

End Class
