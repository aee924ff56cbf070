' Lets the user move selected products from one line item to another. On load the source combo is
' bound to a copy of the cached line-item table, with a placeholder row at index 0, and every
' record button except Exit is disabled. One shared SelectedIndexChanged handler reloads a product
' list for whichever combo changed; a source change also rebuilds the target combo without the
' source's name. Each product list can instead be filled from the attribute dialog opened by its
' Magnifire event. Switching validates the choices, asks for confirmation, calls
' ProductShiftingDAL.Update, and then cycles both combo selections so both lists reload from the
' database.
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Janus.Windows.GridEX
Public Class frmProductsShifting
    Implements IGeneral

    ''' <summary>
    ''' Filled once in Load from GetFormSecurityControls, keyed by this form's Name.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Shared by both Magnifire handlers and replaced with a new builder each time a dialog returns
    ''' OK, so it holds only the most recently built query text.
    ''' </summary>
    Private strQry As System.Text.StringBuilder
#Region "Interface Functions"
    ''' <summary>
    ''' Setting image to buttons
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub
    ''' <summary>
    ''' Applying the grid settings
    ''' </summary>
    ''' <param name="Condition"></param>
    ''' <remarks></remarks>

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Applying the security to the Form controls
    ''' </summary>
    ''' <param name="Mode"></param>
    ''' <param name="Condition"></param>
    ''' <remarks></remarks>

    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            'Apply Security
            If Mode.ToString = Utility.EnumDataMode.New.ToString Then
                btnNew.Enabled = False
                btnSave.Enabled = False
                btnUpdate.Enabled = False
                btnDelete.Enabled = False
                btnCancel.Enabled = False
                btnFirst.Enabled = False
                btnLast.Enabled = False
                btnNext.Enabled = False
                btnPrevious.Enabled = False
                SetNavigationButtons(Utility.EnumDataMode.ListView, "")
                grdAllRecords.Enabled = True
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Deleting One Record
    ''' </summary>
    ''' <param name="Condition"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function
    ''' <summary>
    ''' Filling all Combos on the Form
    ''' </summary>
    ''' <param name="Condition"></param>
    ''' <remarks></remarks>

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim dtTemp As New DataTable
            Dim drnewrow As DataRow

            ' Copy so the placeholder row added below does not change the cached table in
            ' gObjMyAppHashTable that other code reads.
            dtTemp = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.gEnumLineItems.ToString), DataTable).Copy()
            drnewrow = dtTemp.NewRow()
            ' The placeholder has ID 0 and a With Size color of 0, so it passes the filter below
            ' and stays at index 0. IsValidate treats index 0 as "nothing chosen".
            drnewrow("Line Item ID") = 0
            drnewrow("With Size color") = 0
            drnewrow("Line Item Name") = gstrComboZeroIndexString
            dtTemp.Rows.InsertAt(drnewrow, 0)
            ' Line items flagged With Size color = 1 never appear as a source.
            Dim dvRecords As DataView = GetFilterDataFromDataTable(dtTemp, "[With Size color]<>1", "")
            ddlSourceLineItem.DisplayMember = "Line Item Name"
            ddlSourceLineItem.ValueMember = "Line Item ID"
            ddlSourceLineItem.DataSource = dvRecords
            ' Selects the placeholder. When this changes the index,
            ' ddlSourceLineItem_SelectedIndexChanged runs and builds the target combo.
            ddlSourceLineItem.SelectedIndex = 0
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Filling the Model
    ''' </summary>
    ''' <param name="Condition"></param>
    ''' <remarks></remarks>

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub


    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Validating input
    ''' </summary>
    ''' <param name="Mode"></param>
    ''' <param name="Condition"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            ' Checks run in order, and only the first failure is reported: source placeholder,
            ' target placeholder, same source and target value, then no product selected in the
            ' source list. For example, source 3 and target 3 stops at gMsgSameLineItms.
            If ddlSourceLineItem.SelectedIndex = 0 Then
                ShowInformationMessage(GetMessageString("gMsgSourceLineItms"))
                Return False
            ElseIf ddlTargetLineItem.SelectedIndex = 0 Then
                ShowInformationMessage(GetMessageString("gMsgTargetLineItms"))
                Return False
            ElseIf ddlSourceLineItem.SelectedValue = ddlTargetLineItem.SelectedValue Then
                ShowInformationMessage(GetMessageString("gMsgSameLineItms"))
                Return False
            ElseIf lstProducts.SelectedIDs = "" Then
                ShowInformationMessage(GetMessageString("gmsgSelectForSwitch"))
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Clearing all the contols on  form
    ''' </summary>
    ''' <param name="Condition"></param>
    ''' <remarks></remarks>

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Saving a Record
    ''' </summary>
    ''' <param name="Condition"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try

        Catch ex As Exception
            ' A failure whose message equals the duplicate-name or duplicate-code text is shown to
            ' the user instead of rethrown. Any other exception goes to the caller.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
            Else
                Throw ex
            End If
        End Try
    End Function
    ''' <summary>
    ''' Getting settings for cofiguration based modules(e.g Qty Purchase Price, MRP,Sale Price, fields enable/disable)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        Try

        Catch ex As Exception
            Throw ex
        Finally

        End Try
    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try

        Catch ex As Exception
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
            ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                ShowErrorMessage(ex.Message)
            Else
                Throw ex
            End If
        End Try
    End Function

    ''' <summary>
    ''' Doubles every single quote so the text can sit inside a single-quoted SQL or DataView filter
    ''' literal. For example, Kid's Wear becomes Kid''s Wear. Start 1 and count -1 mean that all
    ''' occurrences are replaced. If Replace fails, the error is shown and the function returns
    ''' Nothing.
    ''' </summary>
    Private Function funFilterReserveText(ByVal Txt As String) As String
        Try
            funFilterReserveText = Replace(Txt, "'", "''", 1, -1, CompareMethod.Text)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    Private Sub frmProductsShifting_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            'Control+U Switch Products
            If e.Control And e.KeyCode = Keys.U Then
                btnSwitchProducts_Click(Nothing, Nothing)
            ElseIf e.Control And e.KeyCode = Keys.X Then
                ' Ctrl+X closes the form only while Exit is enabled, matching what a click on Exit
                ' allows.
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region
#Region "Form Events"
    Private Sub frmProductsShifting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Security controls are read first. ApplySecurity runs last, so button states are set
            ' after the combos are bound.
            mobjControlList = GetFormSecurityControls(Me.Name)
            SetButtonImages()
            FillCombos("")
            ApplySecurity(Utility.EnumDataMode.New, "")
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Save, New, Delete, Cancel, Exit and Update all close the form. After ApplySecurity, only
    ''' Exit is still enabled to raise this.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnNew.Click, btnDelete.Click, btnCancel.Click, btnExit.Click, btnUpdate.Click

        Me.Close()
    End Sub
    ''' <summary>
    ''' First, Previous, Next and Last are wired here with no action. ApplySecurity disables them on
    ''' load.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click

    End Sub

    ''' <summary>
    ''' Shared by both combos. The sender's Name picks which product list to reload. Only a source
    ''' change also rebuilds the target combo.
    ''' </summary>
    Private Sub ddlSourceLineItem_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlSourceLineItem.SelectedIndexChanged, ddlTargetLineItem.SelectedIndexChanged
        Try
            Dim dtProd As DataTable
            Dim strSQL As String
            Dim objSourceLineItemCombo As ComboBox = CType(sender, ComboBox)
            If objSourceLineItemCombo.Name = "ddlSourceLineItem" Then
                ' The placeholder at index 0 passes this check, so the query still runs with line
                ' item ID 0.
                If ddlSourceLineItem.SelectedIndex >= 0 Then

                    ' Lists active products (status=1) in the chosen line item. The inner join to
                    ' tblProductItem keeps only products that have item rows, and DISTINCT
                    ' collapses the several rows a product may have. The left join to combinations
                    ' filters nothing out. Each product is shown as "(number)   name" with
                    ' product_id as its value.
                    strSQL = " SELECT DISTINCT '(' + tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name AS Product_number, " & _
                        "tblDefProducts.product_id " & _
                        "FROM         tblDefProducts INNER JOIN " & _
                        " tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id " & _
                        "Inner JOIN tblProductItem ON tblDefProducts.Product_ID = tblProductItem.Product_ID " & _
                        "left outer join tblDefCombinitions on  tbldefCombinitions.combinition_id = tblProductItem.Combinition_ID " & _
                        "WHERE (tblDefProducts.status=1 and tblDefLineItems.line_item_id in (" & ddlSourceLineItem.SelectedValue & "))" & _
                        " ORDER BY Product_number"
                    Dim obj1 As New DAL.ShopSalesReportDAL
                    dtProd = obj1.GetRecords(strSQL)
                    ' The list is cleared before binding, so an empty or missing result leaves it
                    ' empty rather than showing the previous line item's products.
                    lstProducts.ListItem.DataSource = Nothing
                    If Not dtProd Is Nothing Then
                        If dtProd.Rows.Count > 0 Then
                            lstProducts.ListItem.DisplayMember = dtProd.Columns("Product_number").ColumnName
                            lstProducts.ListItem.ValueMember = dtProd.Columns("product_id").ColumnName
                            lstProducts.ListItem.DataSource = dtProd
                            ' Nothing is preselected, so the user must pick products before a
                            ' switch passes IsValidate.
                            lstProducts.ListItem.SelectedIndex = -1
                        End If
                    End If
                Else
                    lstProducts.ListItem.DataSource = Nothing
                End If
            ElseIf objSourceLineItemCombo.Name = "ddlTargetLineItem" Then
                Dim dtProd1 As DataTable
                Dim strSQL1 As String
                If ddlTargetLineItem.SelectedIndex >= 0 Then
                    ' Same query as the source branch, but for the target line item. It fills
                    ' lstTargetProduct so the user can see what the target already holds.
                    strSQL1 = " SELECT DISTINCT '(' + tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name AS Product_number, " & _
                        "tblDefProducts.product_id " & _
                        "FROM         tblDefProducts INNER JOIN " & _
                        " tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id " & _
                        "Inner JOIN tblProductItem ON tblDefProducts.Product_ID = tblProductItem.Product_ID " & _
                        "left outer join tblDefCombinitions on  tbldefCombinitions.combinition_id = tblProductItem.Combinition_ID " & _
                        "WHERE (tblDefProducts.status=1 and tblDefLineItems.line_item_id in (" & ddlTargetLineItem.SelectedValue & "))" & _
                        " ORDER BY Product_number"

                    Dim obj1 As New DAL.ShopSalesReportDAL
                    dtProd1 = obj1.GetRecords(strSQL1)
                    lstTargetProduct.ListItem.DataSource = Nothing
                    If Not dtProd1 Is Nothing Then
                        If dtProd1.Rows.Count > 0 Then
                            lstTargetProduct.ListItem.DisplayMember = dtProd1.Columns("Product_number").ColumnName
                            lstTargetProduct.ListItem.ValueMember = dtProd1.Columns("product_id").ColumnName
                            lstTargetProduct.ListItem.DataSource = dtProd1
                            lstTargetProduct.ListItem.SelectedIndex = -1
                        End If
                    End If
                Else
                    lstTargetProduct.ListItem.DataSource = Nothing
                End If
            End If
            ' The target combo is rebuilt from a fresh copy each time the source changes, so it
            ' never offers the current source. For example, a source of Shoes gives the filter
            ' "[With Size color]<>1 and [Line Item Name] <> 'Shoes'". Quotes in the name are
            ' doubled by funFilterReserveText.
            If objSourceLineItemCombo.Name = "ddlSourceLineItem" Then
                Dim dtTemp As New DataTable
                Dim drnewrow As DataRow

                dtTemp = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.gEnumLineItems.ToString), DataTable).Copy()
                drnewrow = dtTemp.NewRow()
                drnewrow("Line Item ID") = 0
                drnewrow("With Size color") = 0
                drnewrow("Line Item Name") = gstrComboZeroIndexString
                dtTemp.Rows.InsertAt(drnewrow, 0)
                ' While the source is on the placeholder, its text equals the placeholder's name,
                ' so the placeholder row is filtered out of the target list as well.
                Dim dvRecords As DataView = GetFilterDataFromDataTable(dtTemp, "[With Size color]<>1" & " and [Line Item Name] <> '" & funFilterReserveText(ddlSourceLineItem.Text) & "'", "")
                ddlTargetLineItem.DisplayMember = "Line Item Name"
                ddlTargetLineItem.ValueMember = "Line Item ID"
                ' Replacing the target's DataSource inside this handler can raise
                ' SelectedIndexChanged for ddlTargetLineItem. That re-enters this method through
                ' the target branch, which reloads lstTargetProduct.
                ddlTargetLineItem.DataSource = dvRecords
                ddlTargetLineItem.SelectedIndex = 0
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnSwitchProducts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSwitchProducts.Click
        Try
            If IsValidate(Utility.EnumDataMode.New, "") Then
                ' The prompt is built from two message parts around the combo texts, as "<part
                ' a>Shoes<part b>Bags ?".
                Dim strconfirmationmsg As String = GetMessageString("gstrMsgSureToSwitch_a") & ddlSourceLineItem.Text
                strconfirmationmsg = strconfirmationmsg & GetMessageString("gstrMsgSureToSwitch_b") & _
                                        ddlTargetLineItem.Text & " ?"
                ' Starts at No, so any answer other than Yes leaves the data unchanged.
                Dim result As DialogResult = Windows.Forms.DialogResult.No
                result = ShowConfirmationMessage(strconfirmationmsg, MessageBoxDefaultButton.Button1)
                If result = Windows.Forms.DialogResult.Yes Then
                    Dim strProductIDs As String = lstProducts.SelectedIDs

                    Dim objShiftProductDAL As New DAL.ProductShiftingDAL
                    ' Passes the SelectedIDs string unchanged, together with both line item IDs
                    ' converted to Integer. When Update returns False, nothing is reloaded and no
                    ' message is shown.
                    If objShiftProductDAL.Update(strProductIDs, CInt(ddlSourceLineItem.SelectedValue), CInt(ddlTargetLineItem.SelectedValue)) Then
                        ' The indices are saved before the reset. The target's saved index refers
                        ' to rows of the view filtered for this same source.
                        Dim ddlSourceLineItemSelectedIndex As Integer = ddlSourceLineItem.SelectedIndex
                        Dim ddlTargetLineItemSelectedIndex As Integer = ddlTargetLineItem.SelectedIndex

                        ' Setting both combos to 0 and then back forces SelectedIndexChanged to
                        ' run again, so both product lists reload and show the moved products.
                        ' Restoring the source first rebuilds the target combo with the same
                        ' exclusion as before, so the saved target index again points at the same
                        ' row.
                        ddlSourceLineItem.SelectedIndex = 0
                        ddlTargetLineItem.SelectedIndex = 0

                        ddlSourceLineItem.SelectedIndex = ddlSourceLineItemSelectedIndex
                        ddlTargetLineItem.SelectedIndex = ddlTargetLineItemSelectedIndex

                        ShowInformationMessage("Product(s) shifted successfully.")

                    End If
                End If
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub lstProducts_Magnifire(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstProducts.Magnifire

        Try
            ' Only a combo with no selection at all stops here. The placeholder at index 0 still
            ' opens the dialog.
            If ddlSourceLineItem.SelectedIndex < 0 Then
                Exit Sub
            End If
            ' The source line item value is passed only to the dialog. The WHERE clause built
            ' below comes solely from the dialog's choices.
            Dim objForm As New frmAttributeSelectionHelp(CStr(ddlSourceLineItem.SelectedValue))
            ApplyStyleSheet(objForm, 40, "Form")
            If objForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                strQry = New System.Text.StringBuilder()
                strQry.AppendLine("SELECT DISTINCT '(' + tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name AS Product_number, " & _
                            "tblDefProducts.product_id")
                strQry.AppendLine(" FROM tblDefProducts ")
                ' The price table is joined only when a price bound was entered, because the price
                ' conditions below refer to tblDefProductPrice.
                If Not (objForm.PriceFrom = String.Empty) Or Not (objForm.PriceTo = String.Empty) Then
                    strQry.AppendLine(" Inner join tblDefProductPrice on tbldefProducts.Product_ID = tbldefproductPrice.Product_ID")
                End If
                ' "1 = 1" lets every optional clause below start with AND, whichever ones are
                ' added.
                strQry.AppendLine("Where 1 = 1 ")
                If Not (objForm.CategoryIDs.Trim = String.Empty) Then
                    ' For each ID list, the text of the matching ...NotIn property is placed
                    ' between the column and the list, so it supplies the operator. For example,
                    ' if CategoryNotIn is "IN" and CategoryIDs is "4,7", the clause is "AND
                    ' tblDefProducts.category_ID IN  (4,7)".
                    strQry.AppendLine(" AND tblDefProducts.category_ID " & objForm.CategoryNotIn & "  (" & objForm.CategoryIDs.Trim & ")")
                End If
                If Not (objForm.SubCategoryIDs.Trim = String.Empty) Then
                    strQry.AppendLine(" AND  tblDefProducts.subcategory_id " & objForm.SubCategoryNotIn & "  (" & objForm.SubCategoryIDs.Trim & ")")
                End If
                If Not objForm.ProductVar4IDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Gender " & objForm.ProductVar4NotIn & " (" & objForm.ProductVar4IDs.Trim & ")")
                End If
                If Not objForm.ProductVar3IDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.product_life_type " & objForm.ProductVar3NotIn & " (" & objForm.ProductVar3IDs.Trim & ")")

                End If
                If Not objForm.ProductGroupIDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.product_group_id " & objForm.ProductGroupNotIn & " (" & objForm.ProductGroupIDs.Trim & ")")

                End If
                If Not objForm.ProductVar1IDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.age_groups_id " & objForm.ProductVar1NotIn & " (" & objForm.ProductVar1IDs.Trim & ")")

                End If
                If Not objForm.ProductVar5IDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Value_Addition_By_ID " & objForm.ProductVar5NotIn & " (" & objForm.ProductVar5IDs.Trim & ")")

                End If
                If Not objForm.ProductVar2IDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Packaging_code_id " & objForm.ProductVar2NotIn & " (" & objForm.ProductVar2IDs.Trim & ")")

                End If
                If Not objForm.CalSeasonIDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.calendar_season_id " & objForm.CalSeasonNotIn & " (" & objForm.CalSeasonIDs.Trim & ")")

                End If
                If Not objForm.SupplierIDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.supplier_id " & objForm.SupplierNotIn & " (" & objForm.SupplierIDs.Trim & ")")

                End If
                If Not objForm.DesignIDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Basic_designed  " & objForm.SelectedDesignNotIn & " (" & objForm.DesignIDs.Trim & ")")

                End If
                If Not objForm.AcquireTypeIDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.acquire_type " & objForm.AcquireTypeNotIn & " (" & objForm.AcquireTypeIDs.Trim & ")")

                End If
                If Not objForm.PurchaseTypeIDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Purchase_type " & objForm.PurchaseTypeNotIn & " (" & objForm.PurchaseTypeIDs.Trim & ")")

                End If
                If Not objForm.ManufacturerIDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Manufacture_type " & objForm.ManufacturerNotIn & " (" & objForm.ManufacturerIDs.Trim & ")")

                End If

                ' Date, piece-count and price values are quoted as literals after their quotes are
                ' doubled. ID lists above are inserted unquoted.
                If Not objForm.CreationDateFrom.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Creation_date >= ' " & funFilterReserveText(objForm.CreationDateFrom.Trim) & "'")
                End If
                If Not objForm.CreationDateTo.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Creation_date <= ' " & funFilterReserveText(objForm.CreationDateTo.Trim) & "'")
                End If

                If Not objForm.Pieces.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Number_of_Pieces =  '" & funFilterReserveText(objForm.Pieces.Trim) & "'")
                End If
                ' Set when either price bound is present, so the end_date condition is added once,
                ' not once per bound.
                Dim flgPrice As Integer = 0
                If Not objForm.PriceFrom.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProductPrice.product_price  >=  '" & funFilterReserveText(objForm.PriceFrom.Trim) & "'")
                    flgPrice = 1
                End If
                If Not objForm.PriceTo.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProductPrice.product_price  <=  '" & funFilterReserveText(objForm.PriceTo.Trim) & "'")
                    flgPrice = 1
                End If
                If flgPrice = 1 Then
                    ' Keeps only price rows with no end date, so each product is compared against
                    ' a single open price row.
                    strQry.AppendLine(" AND tblDefProductPrice.end_date Is Null")
                End If
                ' "Activated" keeps any nonzero status and "Deactivated" keeps status 0. Any other
                ' non-empty value adds no status condition.
                If Not objForm.ProductStatus.Trim = String.Empty Then
                    If objForm.ProductStatus = "Activated" Then
                        strQry.AppendLine(" AND tblDefProducts.status  <> 0 ")
                    ElseIf objForm.ProductStatus = "Deactivated" Then
                        strQry.AppendLine(" AND tblDefProducts.status  = 0 ")
                    End If
                End If

                Dim obj1 As New DAL.ShopSalesReportDAL
                Dim dtProd As DataTable = obj1.GetRecords(strQry.ToString())
                ' Binds the result the same way as the combo path: clear first, bind only when
                ' rows came back, and leave nothing selected.
                lstProducts.ListItem.DataSource = Nothing
                If Not dtProd Is Nothing Then
                    If dtProd.Rows.Count > 0 Then
                        lstProducts.ListItem.DisplayMember = dtProd.Columns("Product_number").ColumnName
                        lstProducts.ListItem.ValueMember = dtProd.Columns("product_id").ColumnName
                        lstProducts.ListItem.DataSource = dtProd
                        lstProducts.ListItem.SelectedIndex = -1
                    End If
                End If
            End If
            ' Reached whether the dialog returned OK or not, so the dialog is released on both
            ' paths.
            objForm.Dispose()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub lstTargetProduct_Magnifire(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTargetProduct.Magnifire
        Try
            ' Mirrors lstProducts_Magnifire for the target side. The only differences are that the
            ' dialog gets the target line item value and the result fills lstTargetProduct.
            If ddlTargetLineItem.SelectedIndex < 0 Then
                Exit Sub
            End If
            Dim objForm As New frmAttributeSelectionHelp(CStr(ddlTargetLineItem.SelectedValue))
            ApplyStyleSheet(objForm, 40, "Form")
            If objForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                strQry = New System.Text.StringBuilder()
                strQry.AppendLine("SELECT DISTINCT '(' + tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name AS Product_number, " & _
                            "tblDefProducts.product_id")
                strQry.AppendLine(" FROM tblDefProducts ")
                ' The price join follows the same rule as on the source side: it is added only
                ' when a price bound is given.
                If Not (objForm.PriceFrom = String.Empty) Or Not (objForm.PriceTo = String.Empty) Then
                    strQry.AppendLine(" Inner join tblDefProductPrice on tbldefProducts.Product_ID = tbldefproductPrice.Product_ID")
                End If
                strQry.AppendLine("Where 1 = 1 ")
                If Not (objForm.CategoryIDs.Trim = String.Empty) Then
                    strQry.AppendLine(" AND tblDefProducts.category_ID " & objForm.CategoryNotIn & "  (" & objForm.CategoryIDs.Trim & ")")
                End If
                If Not (objForm.SubCategoryIDs.Trim = String.Empty) Then
                    strQry.AppendLine(" AND  tblDefProducts.subcategory_id " & objForm.SubCategoryNotIn & "  (" & objForm.SubCategoryIDs.Trim & ")")
                End If
                If Not objForm.ProductVar4IDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Gender " & objForm.ProductVar4NotIn & " (" & objForm.ProductVar4IDs.Trim & ")")
                End If
                If Not objForm.ProductVar3IDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.product_life_type " & objForm.ProductVar3NotIn & " (" & objForm.ProductVar3IDs.Trim & ")")

                End If
                If Not objForm.ProductGroupIDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.product_group_id " & objForm.ProductGroupNotIn & " (" & objForm.ProductGroupIDs.Trim & ")")

                End If
                If Not objForm.ProductVar1IDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.age_groups_id " & objForm.ProductVar1NotIn & " (" & objForm.ProductVar1IDs.Trim & ")")

                End If
                If Not objForm.ProductVar5IDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Value_Addition_By_ID " & objForm.ProductVar5NotIn & " (" & objForm.ProductVar5IDs.Trim & ")")

                End If
                If Not objForm.ProductVar2IDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Packaging_code_id " & objForm.ProductVar2NotIn & " (" & objForm.ProductVar2IDs.Trim & ")")

                End If
                If Not objForm.CalSeasonIDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.calendar_season_id " & objForm.CalSeasonNotIn & " (" & objForm.CalSeasonIDs.Trim & ")")

                End If
                If Not objForm.SupplierIDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.supplier_id " & objForm.SupplierNotIn & " (" & objForm.SupplierIDs.Trim & ")")

                End If
                If Not objForm.DesignIDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Basic_designed  " & objForm.SelectedDesignNotIn & " (" & objForm.DesignIDs.Trim & ")")

                End If
                If Not objForm.AcquireTypeIDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.acquire_type " & objForm.AcquireTypeNotIn & " (" & objForm.AcquireTypeIDs.Trim & ")")

                End If
                If Not objForm.PurchaseTypeIDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Purchase_type " & objForm.PurchaseTypeNotIn & " (" & objForm.PurchaseTypeIDs.Trim & ")")

                End If
                If Not objForm.ManufacturerIDs.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Manufacture_type " & objForm.ManufacturerNotIn & " (" & objForm.ManufacturerIDs.Trim & ")")

                End If

                If Not objForm.CreationDateFrom.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Creation_date >= ' " & funFilterReserveText(objForm.CreationDateFrom.Trim) & "'")
                End If
                If Not objForm.CreationDateTo.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Creation_date <= ' " & funFilterReserveText(objForm.CreationDateTo.Trim) & "'")
                End If

                If Not objForm.Pieces.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProducts.Number_of_Pieces =  '" & funFilterReserveText(objForm.Pieces.Trim) & "'")
                End If
                Dim flgPrice As Integer = 0
                If Not objForm.PriceFrom.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProductPrice.product_price  >=  '" & funFilterReserveText(objForm.PriceFrom.Trim) & "'")
                    flgPrice = 1
                End If
                If Not objForm.PriceTo.Trim = String.Empty Then
                    strQry.AppendLine(" AND tblDefProductPrice.product_price  <=  '" & funFilterReserveText(objForm.PriceTo.Trim) & "'")
                    flgPrice = 1
                End If
                If flgPrice = 1 Then
                    strQry.AppendLine(" AND tblDefProductPrice.end_date Is Null")
                End If
                If Not objForm.ProductStatus.Trim = String.Empty Then
                    If objForm.ProductStatus = "Activated" Then
                        strQry.AppendLine(" AND tblDefProducts.status  <> 0 ")
                    ElseIf objForm.ProductStatus = "Deactivated" Then
                        strQry.AppendLine(" AND tblDefProducts.status  = 0 ")
                    End If
                End If
                ' The query is shared with the source version, so any change to the WHERE clause
                ' must be made in both handlers.
                Dim obj1 As New DAL.ShopSalesReportDAL
                Dim dtProd As DataTable = obj1.GetRecords(strQry.ToString())
                lstTargetProduct.ListItem.DataSource = Nothing
                If Not dtProd Is Nothing Then
                    If dtProd.Rows.Count > 0 Then
                        lstTargetProduct.ListItem.DisplayMember = dtProd.Columns("Product_number").ColumnName
                        lstTargetProduct.ListItem.ValueMember = dtProd.Columns("product_id").ColumnName
                        lstTargetProduct.ListItem.DataSource = dtProd
                        lstTargetProduct.ListItem.SelectedIndex = -1
                    End If
                End If
            End If
            objForm.Dispose()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub lstProducts_OnRefresh(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstProducts.OnRefresh
        Try
            ' Re-runs the shared handler with the source combo as sender. The handler branches
            ' only on the sender and never reads the IndexEventArgs. This reloads lstProducts and
            ' also rebuilds the target combo.
            Call ddlSourceLineItem_SelectedIndexChanged(ddlSourceLineItem, New IndexEventArgs(CStr(ddlSourceLineItem.SelectedValue)))
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub lstTargetProduct_OnRefresh(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTargetProduct.OnRefresh
        Try
            ' With the target combo as sender, the shared handler reloads only lstTargetProduct
            ' and leaves both combos unchanged.
            Call ddlSourceLineItem_SelectedIndexChanged(ddlTargetLineItem, New IndexEventArgs(CStr(ddlTargetLineItem.SelectedValue)))
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Marks the product whose ID the code control reports as selected in the source list, so it is
    ''' included in SelectedIDs at the next switch.
    ''' </summary>
    Private Sub UiCtrlProductCode1_GetProduct(ByVal sender As uiCtrlProductCode) Handles UiCtrlProductCode1.GetProduct
        ' Setting the list for manualy by product code.
        lstProducts.SelectItemsByIDs(UiCtrlProductCode1.ProductID.ToString())
    End Sub
End Class
