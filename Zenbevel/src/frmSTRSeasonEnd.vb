' Collects a destination shop, a set of source shops, line items, product codes, sizes, color
' combinations and an inventory-keep level, then builds a per-product table of what each source
' shop can send to the destination. Load fills the lists according to the user's group. Picking
' line items reloads codes, sizes and combinations from the database, and picking a destination
' rebuilds the source list without it. The step button validates, queries the matching product
' items and adds quantity columns for each source shop. It then opens frmSTRBeforeGeneration
' inside the MDI parent with that table, the source-shop table and the destination shop, so
' Validate_SelectionCriteria must fill dtProductHelp before Merge_STRQty widens it.
Imports Utility.Utility
Public Class frmSTRSeasonEnd
    Implements IGeneral

    ''' <summary>
    ''' Copy of the cached shop table bound to the destination combo; it is replaced whenever the
    ''' destination drop-down closes or the Down key is released.
    ''' </summary>
    Private dtShop As DataTable
    ''' <summary>
    ''' Product result table: btnStep_Click assigns it from Validate_SelectionCriteria, Merge_STRQty
    ''' adds quantity columns to it, and it is then passed to frmSTRBeforeGeneration.
    ''' </summary>
    Private dtProductHelp As New DataTable
    ''' <summary>
    ''' Set only by FillModel, which btnStep_Click calls before the merge step.
    ''' </summary>
    Private objModel As Model.STROneToOne
    ''' <summary>
    ''' Selected source shops keyed by shop code, built inside Merge_STRQty and passed on to the
    ''' next form together with dtProductHelp.
    ''' </summary>
    Private dtSourceShop As DataTable
    ''' <summary>
    ''' Security control list for this form, loaded first in the Load handler.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub

    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    ''' <summary>
    ''' Binds the line-item list, the destination combo, the source-shop list and the keep-level
    ''' combo from tables cached in gObjMyAppHashTable. Each cached table is copied before it is
    ''' changed, so the shared cache keeps its placeholder row and original columns.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try

            Dim strSearchString As String = ""
            Dim dt As DataTable
            ' The copy lets an expression column be added and the placeholder row be removed
            ' without altering the cached table used elsewhere.
            dt = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.lstLineItems.ToString), DataTable).Copy()
            ' An expression column joins code and name; for example, code A12 and name Shirts give
            ' "(A12)   Shirts".
            dt.Columns.Add("Name", GetType(System.String), "'(' + [Product Code] + ')   ' + [Line Item Name]")


            ' Assumes the cached table has at least one row, because Rows(0) is read before
            ' anything else is checked.
            If dt.Rows(0).Item("Line Item Name") = gstrComboZeroIndexString Then dt.Rows.RemoveAt(0)
            Dim dView As DataView = dt.DefaultView
            dView.Sort = "[Sort Order], Name"

            lstLineItems.ListItem.DisplayMember = dt.Columns("Name").ColumnName
            lstLineItems.ListItem.ValueMember = dt.Columns("Line Item ID").ColumnName
            lstLineItems.ListItem.DataSource = dView
            ' If no line items remain once the placeholder is removed, the user is told and the
            ' form closes.
            If lstLineItems.ListItem.Items.Count > 0 Then
                lstLineItems.ListItem.SelectedIndex = 0
            Else
                MessageBox.Show(GetMessageString("gMsgNoLineItemDefined"))
                Me.Close()
            End If

            ' Administrator and OrcanationOwner users may pick any destination shop, while
            ' inventory officers get only their own shop. For any other group type neither the
            ' destination combo nor the source list is bound.
            If gObjUserInfo.GroupInfo.GroupType = EnumUserGroupBehavior.Administrator Or gObjUserInfo.GroupInfo.GroupType = EnumUserGroupBehavior.OrcanationOwner Then
                dtShop = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.lstFromShop.ToString), DataTable).Copy()
                ' The placeholder row is kept in the destination combo, which is why IsValidate
                ' rejects the placeholder row.
                cboDestinationShop.DataSource = dtShop
                cboDestinationShop.DisplayMember = "Shop"
                cboDestinationShop.ValueMember = "Shop ID"
                ' The data source is cleared first, so the display and value members are in place
                ' before the new table is bound.
                lstSourceShops.ListItem.DataSource = Nothing
                lstSourceShops.ListItem.DisplayMember = "Shop"
                lstSourceShops.ListItem.ValueMember = "Shop ID"

                ' A second copy without the placeholder row feeds the source list, while the
                ' destination combo keeps its own copy with the placeholder row still in it.
                dt = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.lstFromShop.ToString), DataTable).Copy()
                If dt.Rows(0).Item("Shop") = gstrComboZeroIndexString Then dt.Rows.RemoveAt(0)
                lstSourceShops.ListItem.DataSource = dt
                ' Starts with no source shop selected, so IsValidate makes the user pick at least
                ' one.
                lstSourceShops.ListItem.SelectedIndex = -1

            ElseIf gObjUserInfo.GroupInfo.GroupType = EnumUserGroupBehavior.OrganizationInventoryOfficer Then
                dtShop = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.lstFromShop.ToString), DataTable).Copy()
                ' Filters the destination to the row whose Shop ID matches the user's own shop.
                Dim dvShops As DataView = GetFilterDataFromDataTable(dtShop, "[Shop ID] = " & gObjUserInfo.ShopInfo.ShopID, "")
                cboDestinationShop.DataSource = dvShops
                cboDestinationShop.DisplayMember = "Shop"
                cboDestinationShop.ValueMember = "Shop ID"

                lstSourceShops.ListItem.DataSource = Nothing
                lstSourceShops.ListItem.DisplayMember = "Shop"
                lstSourceShops.ListItem.ValueMember = "Shop ID"

                dt = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.lstFromShop.ToString), DataTable).Copy()
                If dt.Rows(0).Item("Shop") = gstrComboZeroIndexString Then dt.Rows.RemoveAt(0)
                lstSourceShops.ListItem.DataSource = dt
                lstSourceShops.ListItem.SelectedIndex = -1
            End If

            ' The order of these items matters: Merge_STRQty reads index 1, 2 and 3 as the min,
            ' opt and max level columns, and index 0 deducts no keep level.
            cboSourceShopInvLevel.Items.Add("Send All")
            cboSourceShopInvLevel.Items.Add("Keep Min")
            cboSourceShopInvLevel.Items.Add("Keep Opt")
            cboSourceShopInvLevel.Items.Add("Keep Max")
            cboSourceShopInvLevel.SelectedIndex = 0

        Catch ex As Exception
            ' The exception is passed up to the Load handler's catch, which shows its message.
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds objModel from the destination combo's value and the product-code control's current
    ''' item.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        objModel = New Model.STROneToOne
        objModel.FromShopID = CType(cboDestinationShop.SelectedValue, Integer)
        objModel.Product_Item_ID = UiCtrlProductCode.ProductItemID
        objModel.Inc_SourceQty = False
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Checks the selections in a fixed order and stops at the first failure, showing its message
    ''' and focusing that control. Mode and Condition are not read.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

        If cboDestinationShop.SelectedIndex < 0 OrElse cboDestinationShop.GetItemText(cboDestinationShop.SelectedItem) = gstrComboZeroIndexString Then
            ShowErrorMessage(GetMessageString("gMsgDestShopValidation"))
            cboDestinationShop.Focus()
            Return False
        End If

        If lstSourceShops.ListItem.SelectedIndex = -1 Then
            ShowErrorMessage(GetMessageString("gMsgSourceShopValidation"))
            lstSourceShops.Focus()
            Return False
        End If

        If lstCodes.ListItem.SelectedIndex = -1 Then
            ShowErrorMessage(GetMessageString("gMsgProductCodeValidation"))
            lstCodes.Focus()
            Return False
        End If

        If lstSizes.ListItem.SelectedIndex = -1 Then
            ShowErrorMessage(GetMessageString("gMsgProductSizeValidation"))
            lstSizes.Focus()
            Return False
        End If

        ' A combination is required only when the code list's selected index is above 0. When
        ' index 0 is selected, an empty combination selection is accepted.
        If lstCodes.ListItem.SelectedIndex > 0 And lstCombinitions.ListItem.SelectedIndex = -1 Then
            ShowErrorMessage(GetMessageString("gMsgProductCombValidation"))
            lstCombinitions.Focus()
            Return False
        End If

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
    ''' Every record button is disabled whatever the mode, so the Ctrl shortcuts in KeyDown that
    ''' check Enabled never reach Save, Update, Delete or ReSetControls. Work is driven by the step
    ''' button alone.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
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

#Region "Handle size and color"
    ''' <summary>
    ''' When the configuration value product_code_only reads TRUE in any letter case, every size and
    ''' combination is selected and both lists are hidden. That lets validation pass and makes the
    ''' query cover all sizes and colors of the chosen codes.
    ''' </summary>
    Private Sub ShowHideSizeColor()
        If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
            lstSizes.SelectAll()
            lstCombinitions.SelectAll()
            lstSizes.Visible = False
            lstCombinitions.Visible = False
        Else
            lstSizes.Visible = True
            lstCombinitions.Visible = True
        End If
    End Sub
#End Region

#Region "Check Selection Criteria"
    ''' <summary>
    ''' Returns one row per active product item that matches the selected codes, sizes and
    ''' combinations and still has an open price row (end_date is null). The first column, Sr No, is
    ''' filled with a running number.
    ''' </summary>
    Private Function Validate_SelectionCriteria() As DataTable
        Dim dt As DataTable

#Region "Condition to handle color size and pic"
        ' The selected ID lists are spliced in as comma-separated values. With no combination
        ' selected, the condition becomes "And 1=1", so every color matches. The inner join on the
        ' price table drops items that have no price row. The query yields 11 columns (indexes 0
        ' to 10), and Merge_STRQty relies on that count.
        Dim strQuery As String = "SELECT '' as [Sr No], tblDefProducts.Product_Pic," & _
                " tblDefProducts.Product_number PrdCode, tblDefProducts.Item_Name as PrdName," & _
                " tblProductItem.Product_Item_ID as PrdItemID," & _
                " tblProductItem.Combinition_ID as ColorID, tblDefSizes.field_code AS SizeCode," & _
                " tblDefSizes.field_name AS SizeName, tblDefCombinitions.field_code AS ColorCode," & _
                " tblDefCombinitions.field_name AS ColorName, " & _
                " tblProductItem.Size_ID as SizeID" & _
                " FROM tblDefCombinitions INNER JOIN tblDefSizes INNER JOIN" & _
                " tblProductItem ON tblDefSizes.size_id = tblProductItem.Size_ID  " & _
                "ON tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID RIGHT OUTER" & _
                " JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id " & _
                "  INNER JOIN tblDefProductPrice ON " & _
                "       tblDefProductPrice.product_item_id = tblProductItem.product_item_id " & _
                " WHERE tblProductItem.Product_ID IN ( " & Me.lstCodes.SelectedIDs & " ) " & _
                " And (tblDefProducts.Status <> 0) And (tblDefProductPrice.end_date Is Null)" & _
                " AND tblProductItem.Size_ID IN (" & Me.lstSizes.SelectedIDs & ") " & _
                " " & IIf(Len(Me.lstCombinitions.SelectedIDs) > 0, " AND tblProductItem.Combinition_ID IN (" & Me.lstCombinitions.SelectedIDs & ")", " And 1=1") & "  " & _
                " ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number, tblDefCombinitions.sort_order, tblDefCombinitions.field_code, tblDefSizes.sort_order, tblDefSizes.field_name"

#End Region

        Dim objDalReports As New DALReports
        dt = objDalReports.GetDataTable(strQuery)

        ' Numbers rows from 1 in the Sr No column; for example, three rows get 1, 2 and 3.
        If dt.Rows.Count > 0 Then
            For col As Integer = 0 To dt.Rows.Count - 1
                dt.Rows(col).Item(0) = col + 1
            Next
        End If

        Return dt

    End Function

    ''' <summary>
    ''' Builds a table of the selected source shops with ShopCode as the primary key, so
    ''' Merge_STRQty can look a shop up by column caption. Two selected shops with the same code
    ''' would break the unique constraint when their rows are added.
    ''' </summary>
    Private Function CreateSourceShop() As DataTable
        Dim tempRow As DataRow
        Dim myDataTable As New DataTable
        If myDataTable.Columns.Count <= 0 Then
            Dim pkShopID As New DataColumn("ShopID", GetType(System.Int32))
            myDataTable.Columns.Add(pkShopID)
            Dim pkShopCode As New DataColumn("ShopCode", GetType(System.String))
            myDataTable.Columns.Add(pkShopCode)
            Dim pkShopName As New DataColumn("ShopName", GetType(System.String))
            myDataTable.Columns.Add(pkShopName)
        End If

        ' The third argument makes the constraint the primary key, which Rows.Find needs.
        Dim newConstraint As New UniqueConstraint("ShopCode", myDataTable.Columns("ShopCode"), True)
        myDataTable.Constraints.Add(newConstraint)

        'Add each selected source shop
        For Each aListItem As Object In lstSourceShops.ListItem.SelectedItems
            tempRow = myDataTable.NewRow
            With CType(aListItem, DataRowView)
                tempRow("ShopID") = .Item("Shop ID")
                tempRow("ShopName") = .Item("Shop")
                ' The shop code is taken from the first column of the cached shop table.
                tempRow("ShopCode") = .Item(0)
            End With
            myDataTable.Rows.Add(tempRow)

        Next
        Return myDataTable
    End Function

    ''' <summary>
    ''' Adds Source Qty, then a pair of columns for each source shop, then two total columns, and
    ''' fills the quantity columns row by row through STROneToOneDAL while a progress bar advances.
    ''' </summary>
    Private Function Merge_STRQty() As DataTable
        Dim dtColumn As New DataColumn
        dtColumn.DataType = System.Type.GetType("System.Double")

        Dim dtPrevBal As DataColumn
        Dim dtShopCode As DataColumn

        ' Added at index 11, right after the 11 query columns, which is why the shop loop below
        ' starts at 12.
        If dtProductHelp.Columns.Contains("Source Qty") = False Then
            dtColumn.ColumnName = "Source Qty"
            dtProductHelp.Columns.Add(dtColumn)
        End If

        'Then Add Shop Code in each row and prev and bal value
        dtSourceShop = CreateSourceShop()
        ' Each shop gets a quantity column named by its code and a "-Prev Bal" column next to it;
        ' for example, code S01 gives "S01" and "S01-Prev Bal". A column's caption defaults to its
        ' name, and the lookup below relies on that.
        For Cols As Integer = 0 To dtSourceShop.Rows.Count - 1
            Dim ShopID As New DataColumn
            ShopID.DataType = System.Type.GetType("System.Int32")

            dtShopCode = New DataColumn
            dtShopCode.DataType = System.Type.GetType("System.Double")

            dtPrevBal = New DataColumn
            dtPrevBal.DataType = System.Type.GetType("System.Double")

            If dtProductHelp.Columns.Contains(dtSourceShop.Rows(Cols).Item("ShopCode").ToString) = False Then
                dtShopCode.ColumnName = dtSourceShop.Rows(Cols).Item("ShopCode").ToString
                dtProductHelp.Columns.Add(dtShopCode)
            End If
            If dtProductHelp.Columns.Contains(dtSourceShop.Rows(Cols).Item("ShopCode").ToString & "-Prev Bal") = False Then
                dtPrevBal.ColumnName = dtSourceShop.Rows(Cols).Item("ShopCode").ToString & "-Prev Bal"
                dtProductHelp.Columns.Add(dtPrevBal)
            End If
        Next

        Dim TotQty As New DataColumn
        Dim TotalStock As New DataColumn

        TotQty.DataType = System.Type.GetType("System.Double")
        TotalStock.DataType = System.Type.GetType("System.Double")

        TotQty.ColumnName = "Total Order Qty"
        TotalStock.ColumnName = "Src.Bal Qty"

        'Total Order + Total Stock IN SR
        If dtProductHelp.Columns.Contains("Total Order Qty") = False Then
            dtProductHelp.Columns.Add(TotQty)
        End If
        If dtProductHelp.Columns.Contains("Src.Bal Qty") = False Then
            dtProductHelp.Columns.Add(TotalStock)
        End If

        'First Configure Progress Bar
        Application.DoEvents()
        Application.DoEvents()
        ' The progress bar's range is the row count, and it is advanced once per row. The DoEvents
        ' calls let the form repaint during the long loop.
        Dim frmProgress_Dyn As Utility.frmProgressBar_Dynamic = CType(ShowProgressBar_Dynamic(Me.Name, dtProductHelp.Rows.Count, "Moving to step 2"), Utility.frmProgressBar_Dynamic)
        Application.DoEvents()
        Application.DoEvents()
        'End Configure Progress Bar
        Dim DAL As New DAL.STROneToOneDAL
        For Row As Integer = 0 To dtProductHelp.Rows.Count - 1
            Application.DoEvents()
            frmProgress_Dyn.PB.Value = Row
            Application.DoEvents()

            Dim tempModel As New Model.STROneToOne
            ' Source Qty is the in-process quantity asked for with ToShopID set to the destination
            ' shop.
            tempModel.ToShopID = CInt(cboDestinationShop.SelectedValue)
            tempModel.Product_Item_ID = CInt(dtProductHelp.Rows(Row).Item("PrdItemID"))
            dtProductHelp.Rows(Row).Item("Source Qty") = DAL.GetShopProductQtyInProcess(tempModel)
            Dim SrcQty As Double = CDbl(dtProductHelp.Rows(Row).Item("Source Qty"))
            Dim Rslt As Double
            Dim minLevel As Double
            ' With two shops, the columns are 0 to 10 (query), 11 (Source Qty), 12 and 13 (shop
            ' 1), 14 and 15 (shop 2), 16 and 17 (totals). Count is 18, so col takes 12 and 14 and
            ' each step fills col and col + 1.
            For col As Integer = 12 To dtProductHelp.Columns.Count - 3 Step 2
                ' Finds the source shop by the column caption, which is its shop code, and skips
                ' columns that match no shop.
                Dim rowFilter As DataRow = dtSourceShop.Rows.Find(dtProductHelp.Columns(col).Caption)

                If Not rowFilter Is Nothing Then
                    Dim intShopID As Integer = CInt(rowFilter.Item("ShopID"))
                    ' The same model is reused with ToShopID now set to the source shop, so the
                    ' quantity calls below ask about that shop.
                    tempModel.ToShopID = intShopID

                    If Me.cboSourceShopInvLevel.SelectedIndex = 1 Then
                        tempModel.InvLevel_ColName = "min_level"
                    ElseIf Me.cboSourceShopInvLevel.SelectedIndex = 2 Then
                        tempModel.InvLevel_ColName = "opt_level"
                    ElseIf Me.cboSourceShopInvLevel.SelectedIndex = 3 Then
                        tempModel.InvLevel_ColName = "max_level"
                    End If

                    ' minLevel is set only when a keep level is chosen. With Send All it stays 0,
                    ' so the whole current stock counts as available.
                    If Me.cboSourceShopInvLevel.SelectedIndex > 0 Then
                        minLevel = DAL.GetShopInvLevelQty(tempModel)
                    End If

                    ' Current quantity for the source shop, with "D" passed as the second
                    ' argument.
                    Rslt = DAL.GetShopProductQtyCrnt(tempModel, "D")
                    ' Available quantity is current stock less the keep level. For example, stock
                    ' 10 with a keep level of 4 gives 6. Stock below the keep level is
                    ' written as 0.
                    If Rslt >= minLevel Then
                        dtProductHelp.Rows(Row).Item(col) = Rslt - minLevel
                    Else
                        Rslt = 0
                        dtProductHelp.Rows(Row).Item(col) = Rslt
                    End If

                    ' The Prev Bal column next to the shop's quantity column gets that shop's
                    ' in-process quantity.
                    dtProductHelp.Rows(Row).Item(col + 1) = DAL.GetShopProductQtyInProcess(tempModel)

                End If


            Next
        Next
        frmProgress_Dyn.Dispose()
        Return dtProductHelp

    End Function
#End Region

    ''' <summary>
    ''' Each time this form is activated, the MDI shop combo is hidden.
    ''' </summary>
    Private Sub frmSTRSeasonEnd_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Key codes are compared as numbers (83, 85, 68, 78, 69, 88), the Keys values of the letters
    ''' in the comments below. These shortcuts only arrive because Load sets KeyPreview.
    ''' </summary>
    Private Sub frmSTRSeasonEnd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = 83 Then
                'Ctrl + S
                If Me.btnSave.Enabled Then Save()
            ElseIf e.Control And e.KeyCode = 85 Then
                'Ctrl  + U
                If Me.btnUpdate.Enabled Then Update()
            ElseIf e.Control And e.KeyCode = 68 Then
                'Ctrl + D
                If Me.btnDelete.Enabled Then Delete()
            ElseIf e.Control And e.KeyCode = 78 Then
                'Ctrl + N
                If Me.btnNew.Enabled Then ReSetControls()
            ElseIf e.Control And e.KeyCode = 69 Then
                'Ctrl + E
            ElseIf e.Control And e.KeyCode = 88 Then
                'Ctrl  + X
                If Me.btnExit.Enabled Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: FillCombos binds the lists before ShowHideSizeColor selects all sizes and
    ''' combinations, and the button state is set before security is applied.
    ''' </summary>
    Private Sub frmSTRSeasonEnd_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try


            mobjControlList = GetFormSecurityControls(Me.Name)

            UiCtrlProductCode.EditMask = GetProductCodeMask(False)

            ' FillCombos may close the form when no line items exist, and any error it raises is
            ' shown by the catch below.
            FillCombos()

            ShowHideSizeColor()

            SetNavigationButtons(EnumDataMode.New)
            ApplySecurity(EnumDataMode.New)

            ' Routes key presses to the form before the focused control, which the KeyDown
            ' shortcuts depend on.
            Me.KeyPreview = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the code, size and combination lists for the selected line items. An empty selection
    ''' puts 0 in each IN list so the SQL stays well formed.
    ''' </summary>
    Private Sub lstLineItems_SelectedIndexChaned(ByVal sender As Object, ByVal e As IndexEventArgs) Handles lstLineItems.SelectedIndexChaned
        Try
            Dim dTable As DataTable

            Dim strSearchString As String = " SELECT DISTINCT '('+tblDefProducts.Product_number + ')   ' " & _
                                "+ tblDefProducts.item_name as [Product_number], tblDefProducts.product_id" & _
                                " FROM tblDefProducts INNER JOIN tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id" & _
                                "  WHERE (tblDefProducts.status <> 0 and tblDefLineItems.line_item_id in (" & IIf(Len(lstLineItems.SelectedIDs) > 0, lstLineItems.SelectedIDs, 0) & "))" & _
                     " ORDER BY '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name"
            Dim objDalReports As New DALReports
            dTable = objDalReports.GetDataTable(strSearchString)
            lstCodes.ListItem.DisplayMember = "Product_number"
            lstCodes.ListItem.ValueMember = "product_id"

            lstCodes.ListItem.DataSource = dTable


            ' Size text joins line-item code, size code and name; for example, TS, M and Medium
            ' give "(TS)   (M)   Medium".
            strSearchString = "SELECT     '(' + tblDefLineItems.product_code + ')   ' + '(' + tblDefSizes.field_code + ')   ' + tblDefSizes.field_name AS Sizes, tblDefSizes.size_id" & _
                            " FROM         tblDefSizes INNER JOIN                       tblDefLineItems ON tblDefSizes.line_item_id = tblDefLineItems.line_item_id WHERE     (tblDefLineItems.line_item_id IN (" & IIf(Len(lstLineItems.SelectedIDs) > 0, lstLineItems.SelectedIDs, 0) & ")) ORDER BY tblDefLineItems.sort_order, tblDefLineItems.field_name, tblDefSizes.sort_order, tblDefSizes.field_name"

            objDalReports = New DALReports
            dTable = objDalReports.GetDataTable(strSearchString)
            lstSizes.ListItem.DisplayMember = "Sizes"
            lstSizes.ListItem.ValueMember = "size_id"

            lstSizes.ListItem.DataSource = dTable

            strSearchString = " select '(' + tblDefLineItems.product_code + ')   ' + " & _
                           "'(' + tblDefCombinitions.field_code + ')   ' + tblDefCombinitions.field_name AS field_name," & _
                           " tblDefCombinitions.combinition_id FROM" & _
                           "         tblDefCombinitions INNER JOIN tblDefLineItems ON " & _
                           "tblDefCombinitions.line_item_id = tblDefLineItems.line_item_id" & _
                           " where (tblDefCombinitions.line_item_id in (" & IIf(Len(lstLineItems.SelectedIDs) > 0, lstLineItems.SelectedIDs, 0) & "))" & _
                           " ORDER BY tblDefLineItems.sort_order, tblDefCombinitions.sort_order, tblDefCombinitions.field_name"

            objDalReports = New DALReports
            dTable = objDalReports.GetDataTable(strSearchString)

            ' Cleared before the members are set so the new table binds with the right display and
            ' value columns.
            lstCombinitions.ListItem.DataSource = Nothing
            lstCombinitions.ListItem.DisplayMember = "field_name"
            lstCombinitions.ListItem.ValueMember = "combinition_id"
            lstCombinitions.ListItem.DataSource = dTable
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmSTRSeasonEnd_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

#Region "btnEvent"
    ''' <summary>
    ''' One handler serves six buttons and picks the action by comparing the sender's Name.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnDelete.Click, btnExit.Click, btnNew.Click, btnCancel.Click, btnUpdate.Click
        Dim btn As Button
        Try
            btn = CType(sender, Button)

            If btn.Name = Me.btnNew.Name Then
                ReSetControls()
            ElseIf btn.Name = Me.btnSave.Name Then
                Save()
            ElseIf btn.Name = Me.btnUpdate.Name Then
                Update()
            ElseIf btn.Name = Me.btnDelete.Name Then
                Delete()
            ElseIf btn.Name = Me.btnCancel.Name Then
                ReSetControls()
            ElseIf btn.Name = Me.btnExit.Name Then
                Me.Close()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds the source list from a fresh copy of the cached shops, leaving out the chosen
    ''' destination. The selection is reset, so earlier source choices are lost.
    ''' </summary>
    Private Sub cboDestinationShop_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDestinationShop.DropDownClosed
        dtShop = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.lstFromShop.ToString), DataTable).Copy()
        If dtShop.Rows(0).Item("Shop") = gstrComboZeroIndexString Then dtShop.Rows.RemoveAt(0)
        ' The destination's SelectedValue is placed directly into the NOT IN list.
        Dim dv1 As DataView = GetFilterDataFromDataTable(dtShop, "[Shop ID] not in (" & Me.cboDestinationShop.SelectedValue & ")", "")
        Me.lstSourceShops.ListItem.DataSource = dv1
        Me.lstSourceShops.ListItem.DisplayMember = "Shop"
        Me.lstSourceShops.ListItem.ValueMember = "Shop ID"
        lstSourceShops.ListItem.SelectedIndex = -1
    End Sub

#Region "Handle Code , Size and Color Help"

    ''' <summary>
    ''' Opens the attribute help dialog for the selected line items. On OK the code list is rebuilt
    ''' from the dialog's WhereClause, which follows the select list directly, so it must carry the
    ''' FROM part too. Nothing happens when no line item is selected.
    ''' </summary>
    Private Sub lstCodes_Magnifire(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCodes.Magnifire
        Try
            Dim dTable As DataTable

            If Me.lstLineItems.ListItem.SelectedItems.Count <= 0 Then Exit Sub

            Dim frm As New frmAttributeSelectionHelp(Me.lstLineItems.SelectedIDs)
            ApplyStyleSheet(frm, EnumStaticForms.HelpForm, "Form")
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim strSearchString As String = " SELECT DISTINCT '('+tblDefProducts.Product_number + ')   ' " & _
                                                "+ tblDefProducts.item_name as [Product_number], tblDefProducts.product_id " & _
                                                frm.WhereClause & _
                                                     " ORDER BY '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name"
                Dim objDalReports As New DALReports
                dTable = objDalReports.GetDataTable(strSearchString)
                lstCodes.ListItem.DisplayMember = "Product_number"
                lstCodes.ListItem.ValueMember = "product_id"

                lstCodes.ListItem.DataSource = dTable
            End If
            frm.Dispose()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same code query as the line-item handler, bringing back the full code list after a
    ''' help-dialog filter.
    ''' </summary>
    Private Sub lstCodes_OnRefresh(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCodes.OnRefresh
        Try
            Dim dTable As DataTable

            Dim strSearchString As String = " SELECT DISTINCT '('+tblDefProducts.Product_number + ')   ' " & _
                                "+ tblDefProducts.item_name as [Product_number], tblDefProducts.product_id" & _
                                " FROM tblDefProducts INNER JOIN tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id" & _
                                "  WHERE (tblDefProducts.status <> 0 and tblDefLineItems.line_item_id in (" & IIf(Len(Me.lstLineItems.SelectedIDs) > 0, Me.lstLineItems.SelectedIDs, 0) & "))" & _
                     " ORDER BY '('+tblDefProducts.Product_number + ')   ' + tblDefProducts.item_name"
            Dim objDalReports As New DALReports
            dTable = objDalReports.GetDataTable(strSearchString)

            lstCodes.ListItem.DisplayMember = "Product_number"
            lstCodes.ListItem.ValueMember = "product_id"
            lstCodes.ListItem.DataSource = dTable
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each list switches to single selection before SelectedValue is set, so the product's code,
    ''' size and combination replace the earlier selection instead of being added to it.
    ''' Multi-select is then restored.
    ''' </summary>
    Private Sub UiCtrlProductCode_GetProduct(ByVal sender As uiCtrlProductCode) Handles UiCtrlProductCode.GetProduct
        Try
            lstCodes.ListItem.SelectionMode = SelectionMode.One
            lstCodes.ListItem.SelectedValue = sender.ProductID
            lstCodes.ListItem.SelectionMode = SelectionMode.MultiExtended

            lstSizes.ListItem.SelectionMode = SelectionMode.One
            lstSizes.ListItem.SelectedValue = sender.SizeID
            lstSizes.ListItem.SelectionMode = SelectionMode.MultiExtended

            lstCombinitions.ListItem.SelectionMode = SelectionMode.One
            lstCombinitions.ListItem.SelectedValue = sender.CombinitionID
            lstCombinitions.ListItem.SelectionMode = SelectionMode.MultiExtended
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Step Button Click Peform Search and Go to Step2"
    ''' <summary>
    ''' Validates, queries the product items, adds the per-shop quantities and opens the next form
    ''' with the result. An empty query result stops here with a message, before any quantity work.
    ''' </summary>
    Private Sub btnStep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStep.Click
        If IsValidate() Then
            ' Repeats the select-all from ShowHideSizeColor, because choosing other line items
            ' reloads the size and combination lists.
            If Utility.GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
                lstSizes.SelectAll()
                lstCombinitions.SelectAll()
            End If
            dtProductHelp = Validate_SelectionCriteria()
            If dtProductHelp.Rows.Count <= 0 Then
                ShowErrorMessage(GetMessageString("gMsgSTRRecNotExisitValidation"))
                Exit Sub
            End If

            Dim DAL As New DAL.STROneToOneDAL

            FillModel()
            Dim dt As DataTable
            dt = Merge_STRQty()
            Dim shop As New Model.Shop()

            ' The destination's row must have a "Shop Code" column; the shop is passed to the next
            ' form in ManyToOne mode without source quantity.
            Dim row As DataRowView = CType(cboDestinationShop.SelectedItem, DataRowView)
            shop.ShopID = CInt(row("Shop ID").ToString())
            shop.ShopName = row("Shop").ToString()
            shop.ShopCode = row("Shop Code").ToString()
            shop.IncludeSourceQty = False
            shop.STRMode = "ManyToOne"

            Dim frmMDI1 As MDIParent1 = Nothing
            ' Finds the open MDI parent by name. If none is open, frmMDI1 stays Nothing.
            For Each frmOpen As Form In System.Windows.Forms.Application.OpenForms
                If frmOpen.Name = MDIParent1.Name Then
                    frmMDI1 = DirectCast(frmOpen, MDIParent1)
                End If
            Next

            ' If frmSTRBeforeGeneration is already open, it is brought forward and the table just
            ' built is not passed to it.
            For Each frmOpen As Form In System.Windows.Forms.Application.OpenForms
                If frmOpen.Name = frmSTRBeforeGeneration.Name Then
                    frmOpen.BringToFront()
                    Exit Sub
                End If
            Next

            Dim frm As New frmSTRBeforeGeneration(dtProductHelp, dtSourceShop, shop)
            ApplyStyleSheet(frm, "frmSTRBeforeGeneration", "Form")
            frm.ControlBox = True
            frm.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
            frm.MaximizeBox = True
            frm.WindowState = Windows.Forms.FormWindowState.Maximized
            frm.MdiParent = frmMDI1
            ' The Load handler is detached before Show so it does not run while the form opens.
            ' After DoEvents lets the form paint, the handler is reattached and called directly
            ' once.
            RemoveHandler frm.Load, AddressOf frm.frmSTRBeforeGeneration_Load
            frm.Show()
            Application.DoEvents()
            AddHandler frm.Load, AddressOf frm.frmSTRBeforeGeneration_Load
            frm.frmSTRBeforeGeneration_Load(Nothing, Nothing)

        End If
    End Sub
#End Region

    ''' <summary>
    ''' Releasing the Down key rebuilds the source list the same way as closing the drop-down, so a
    ''' keyboard change of destination also removes that shop from the sources.
    ''' </summary>
    Private Sub cboDestinationShop_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboDestinationShop.KeyUp
        If e.KeyCode = Keys.Down Then
            dtShop = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.lstFromShop.ToString), DataTable).Copy()
            If dtShop.Rows(0).Item("Shop") = gstrComboZeroIndexString Then dtShop.Rows.RemoveAt(0)
            Dim dv1 As DataView = GetFilterDataFromDataTable(dtShop, "[Shop ID] not in (" & Me.cboDestinationShop.SelectedValue & ")", "")
            Me.lstSourceShops.ListItem.DataSource = dv1
            Me.lstSourceShops.ListItem.DisplayMember = "Shop"
            Me.lstSourceShops.ListItem.ValueMember = "Shop ID"
            lstSourceShops.ListItem.SelectedIndex = -1
        End If
    End Sub
End Class
