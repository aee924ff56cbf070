' Collects the products and quantities to move from a source shop to a destination shop into one
' shared table, dtProductHelp, that the grid shows. Rows come in three ways: scanning codes
' through uiCtrlProductCode (GetProductHelp), reading a "code,qty" text file
' (GetProduct_ForLoader), or taking a table from the frmSTRLoaderByGRN dialog
' (GetProduct_ForGRNLoader). Each way asks STROneToOneDAL for the source and in-process quantities
' and stores the difference in "Src.Bal Qty". The quantity column is named after the destination
' shop's first field, so every change of shop, line item or the include-source-qty box calls
' ClearGrid. btnStep_Click validates and hands the table, a one-row destination table and a source
' Shop model to frmSTRBeforeGeneration.
Imports Utility.Utility

Public Class frmMasterSTROneToOne
    Implements IGeneral

    ''' <summary>
    ''' Copy of the cached shop table; it is replaced whenever the source shop changes so the
    ''' destination list can be filtered without touching the cached table.
    ''' </summary>
    Dim dtShop As DataTable
    ''' <summary>
    ''' The working list bound to the grid. ClearGrid sets it to Nothing, and the next add rebuilds
    ''' its columns with a primary key on PrdItemID so Rows.Find can locate an existing product.
    ''' </summary>
    Dim dtProductHelp As New DataTable
    ''' <summary>
    ''' Rebuilt by FillModel or by the loader methods before each DAL call, so it only holds the
    ''' product being processed at that moment.
    ''' </summary>
    Dim objModel As Model.STROneToOne
    Dim mobjControlList As Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Collects product codes from the file loader that matched nothing. It is set to Nothing after
    ''' the report is written and recreated on the next load, so reports do not pile up across
    ''' loads.
    ''' </summary>
    Dim strProdNotFound As New System.Text.StringBuilder
    ''' <summary>
    ''' Taken from the first row of a GRN loader result and passed on as Comments in btnStep_Click.
    ''' ClearGrid does not reset it, so it keeps its value until another GRN load that carries a
    ''' "Batch No" column.
    ''' </summary>
    Dim varBatchNo As String = ""

#Region "IGeneral Functions..."
    ''' <summary>
    ''' Runs only when the grid has rows. Column positions come from GridCols, so the table must
    ''' keep the column order built in GetProductHelp: index 12 is the destination-shop quantity
    ''' column and 13 is its "-Prev Bal" column.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Dim intIndexer As Integer
        If grdAllRecords.RecordCount > 0 Then
            grdAllRecords.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
            grdAllRecords.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True

            For intIndexer = 0 To grdAllRecords.RootTable.Columns.Count - 1
                ' Only the destination quantity stays editable; every other column, including the
                ' totals, is read-only.
                If intIndexer <> GridCols.ShopCodeQty Then
                    grdAllRecords.RootTable.Columns(intIndexer).EditType = Janus.Windows.GridEX.EditType.NoEdit
                End If
            Next

            grdAllRecords.RootTable.Columns(GridCols.SR_No).Visible = False
            grdAllRecords.RootTable.Columns(GridCols.Product_Pic).Visible = False
            grdAllRecords.RootTable.Columns(GridCols.PrdCode).Caption = "Product Code"
            grdAllRecords.RootTable.Columns(GridCols.PrdName).Caption = "Product Name"
            grdAllRecords.RootTable.Columns(GridCols.SourceQty).Caption = "Src. Qty"
            grdAllRecords.RootTable.Columns(GridCols.ShopCodeQty).Caption = "STR Qty"
            grdAllRecords.RootTable.Columns(GridCols.ShopCodePrevBal).Caption = "Dest. Qty"
            grdAllRecords.RootTable.Columns(GridCols.SizeName).Caption = "Size"
            grdAllRecords.RootTable.Columns(GridCols.ColorName).Caption = "Color"

            ' These helper columns are hidden by their fixed names, not by position, because their
            ' names do not depend on the shop.
            grdAllRecords.RootTable.Columns.Item("PrdItemID").Visible = False
            grdAllRecords.RootTable.Columns.Item("ColorID").Visible = False
            grdAllRecords.RootTable.Columns.Item("ColorCode").Visible = False
            grdAllRecords.RootTable.Columns.Item("SizeID").Visible = False
            grdAllRecords.RootTable.Columns.Item("SizeCode").Visible = False
            grdAllRecords.RootTable.Columns.Item("Total Order Qty").Visible = False
            grdAllRecords.RootTable.Columns.Item("Src.Bal Qty").Visible = False

            grdAllRecords.RootTable.Columns(GridCols.ShopCodeQty).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            grdAllRecords.RootTable.Columns(GridCols.ShopCodeQty).CellStyle.BackColor = gobjRequiredFieldtBKColor
            grdAllRecords.RootTable.Columns(GridCols.SourceQty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(GridCols.ShopCodeQty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(GridCols.ShopCodePrevBal).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

            ' With gintQtyRound = 2 the format is "###,###,##0.00"; with 0 it is empty, which
            ' leaves the grid's default formatting in place.
            grdAllRecords.RootTable.Columns(GridCols.ShopCodeQty).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New [String]("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(GridCols.ShopCodeQty).TotalFormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New [String]("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(GridCols.ShopCodeQty).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far

            grdAllRecords.RootTable.Columns(GridCols.SourceQty).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New [String]("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(GridCols.SourceQty).TotalFormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New [String]("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(GridCols.SourceQty).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far

            grdAllRecords.RootTable.Columns(GridCols.ShopCodePrevBal).FormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New [String]("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(GridCols.ShopCodePrevBal).TotalFormatString = IIf(gintQtyRound = 0, "", "###,###,##0." & New [String]("0"c, gintQtyRound))
            grdAllRecords.RootTable.Columns(GridCols.ShopCodePrevBal).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
            ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")
            ' The setting is compared without regard to case. When it is on, the size and colour
            ' columns are hidden because products are then told apart by code alone.
            If GetSystemConfigurationValue("product_code_only").ToUpper = "TRUE" Then
                grdAllRecords.RootTable.Columns(GridCols.SizeName).Visible = False
                grdAllRecords.RootTable.Columns(GridCols.ColorName).Visible = False
            End If
        End If
    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try

            ' The lists are bound to tables cached in gObjMyAppHashTable, so loading the form runs
            ' no queries.
            cboLineItem.DataSource = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.LineItemTable_HashTable.ToString), DataTable)
            cboLineItem.DisplayMember = "Line Item Name"
            cboLineItem.ValueMember = "Line Item ID"

            cboIssuedBy.DataSource = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.usertable_HashTable.ToString), DataTable)
            cboIssuedBy.DisplayMember = "User_name"
            cboIssuedBy.ValueMember = "User_ID"
            ' Defaults the issuer to the logged-in user when the user list is not empty.
            If cboIssuedBy.Items.Count > 0 Then
                cboIssuedBy.SelectedValue = gObjUserInfo.UserID
            End If

            ' Administrators and managers can choose any shop. The destination list is bound to
            ' its own copy so it keeps a binding position separate from the source list.
            If gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Administrator Or gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Manager Then
                dtShop = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.ShopNameTable_HashTable.ToString), DataTable).Copy
                cboFromShop.DataSource = dtShop
                cboFromShop.DisplayMember = "Shop"
                cboFromShop.ValueMember = "Shop ID"
                cboToShop.DataSource = dtShop.Copy
                cboToShop.DisplayMember = "Shop"
                cboToShop.ValueMember = "Shop ID"
            ElseIf gObjUserInfo.GroupInfo.GroupType = EnumGroupType.Shop Then
                dtShop = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.ShopNameTable_HashTable.ToString), DataTable).Copy
                Dim dv As DataView = GetFilterDataFromDataTable(dtShop, "[Shop ID] = " & gObjUserInfo.ShopInfo.ShopID, "")
                cboFromShop.DataSource = dv
                cboFromShop.DisplayMember = "Shop"
                cboFromShop.ValueMember = "Shop ID"

                cboToShop.DataSource = dv
                cboToShop.DisplayMember = "Shop"
                cboToShop.ValueMember = "Shop ID"
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Copies the chosen shops, the current product and the include-source flag into a new model.
    ''' Product_Item_IDs joins the first column of each row; for example, rows with 1, 2 and 3 there
    ''' give ",1,2,3", and Mid from position 2 turns that into "1,2,3".
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        objModel = New Model.STROneToOne
        objModel.FromShopID = cboFromShop.SelectedValue
        objModel.ToShopID = cboToShop.SelectedValue
        objModel.Product_Item_ID = uiCtrlProductCode.ProductItemID
        objModel.Inc_SourceQty = chkIncludeSourceQty.Checked
        Dim PrdItemIDs As String
        ' Commits pending grid edits, which drops rows the user deleted; reading values from a row
        ' still marked Deleted would throw.
        dtProductHelp.AcceptChanges()
        For c As Integer = 0 To dtProductHelp.Rows.Count - 1
            PrdItemIDs = PrdItemIDs & "," & dtProductHelp.Rows(c)(0).ToString
        Next
        objModel.Product_Item_IDs = Mid(PrdItemIDs, 2, Len(PrdItemIDs))
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords
    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

        ' An index of 0 fails the check just as -1 does, so the first entry of either list is
        ' never accepted as a shop.
        If cboFromShop.SelectedIndex <= 0 Then
            ShowInformationMessage(GetMessageString("gMsgSourceShopValidation"))
            cboFromShop.Focus()
            Return False
        End If
        If cboToShop.SelectedIndex <= 0 Then
            ShowInformationMessage(GetMessageString("gMsgDestShopValidation"))
            cboToShop.Focus()
            Return False
        End If
        ' At least one product row must be in the grid before the next step can open.
        If grdAllRecords.RowCount <= 0 Then
            ShowInformationMessage(GetMessageString("gMsgNoProductSelected"))
            uiCtrlProductCode.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Resets only the entry controls and leaves the grid alone; the New and Cancel buttons call
    ''' ClearGrid right after it.
    ''' </summary>
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls
        txtProductQty.Text = ""
        txtProductQty.Enabled = False
        txtProductQty.Enabled = False
        chkEnablePrdQty.Checked = False
        chkHoldPrd.Checked = False
        chkIncludeSourceQty.Checked = False

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        'Save used for opening New form & Pass Information to New Form
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub

    ''' <summary>
    ''' Every navigation and data button is turned off, so the Ctrl+S, Ctrl+U and Ctrl+D shortcuts
    ''' in the KeyDown handler do nothing on this form.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        btnFirst.Enabled = False
        btnPrevious.Enabled = False
        btnNext.Enabled = False
        btnLast.Enabled = False
        btnSave.Enabled = False
        btnDelete.Enabled = False
        btnUpdate.Enabled = False

    End Sub

    Public Overloads Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

    ''' <summary>
    ''' Adds the product now in uiCtrlProductCode to dtProductHelp, or raises its quantity if it is
    ''' already there, and then rebinds the grid. The caller ignores the return value and works
    ''' through the shared table and the grid.
    ''' </summary>
    Private Function GetProductHelp() As DataTable
        Dim objDAL As New DAL.STROneToOneDAL
        Dim dr As DataRow
        If dtProductHelp Is Nothing Then
            dtProductHelp = New DataTable()
        End If
        Dim dvShopCode As DataRowView
        ' The destination row's first field is used as the column name for the transfer quantity.
        ' The table's columns therefore depend on which destination was chosen when they were
        ' built.
        dvShopCode = cboToShop.SelectedItem

        ' The columns are built only once per table. After ClearGrid the table is recreated, and
        ' the current destination's code names the quantity column.
        If dtProductHelp.Columns.Count <= 0 Then
            Dim prdITMid As DataColumn
            Dim Srno As New DataColumn
            Dim ProductName As DataColumn
            Dim ProductCode As DataColumn
            Dim ColorID As DataColumn
            Dim ColorCode As DataColumn
            Dim ColorName As DataColumn
            Dim SizeCode As DataColumn
            Dim SizeName As DataColumn
            Dim SizeID As DataColumn
            Dim ShopQtyColumn As DataColumn
            Dim PreBalQty As DataColumn
            Dim SourceQtyColumn As DataColumn
            Dim Product_Pic As New DataColumn
            Srno.DataType = System.Type.GetType("System.Int32")
            If dtProductHelp.Columns.Contains("Sr No") = False Then
                Srno.ColumnName = "Sr No"
                dtProductHelp.Columns.Add(Srno)
            End If

            Product_Pic.DataType = System.Type.GetType("System.String")
            If dtProductHelp.Columns.Contains("Product_Pic") = False Then
                Product_Pic.ColumnName = "Product_Pic"
                dtProductHelp.Columns.Add(Product_Pic)
            End If
            ProductCode = New DataColumn("PrdCode", GetType(System.String))
            dtProductHelp.Columns.Add(ProductCode)
            ProductName = New DataColumn("PrdName", GetType(System.String))
            dtProductHelp.Columns.Add(ProductName)
            prdITMid = New DataColumn("PrdItemID", GetType(System.Int32))
            dtProductHelp.Columns.Add(prdITMid)

            SizeCode = New DataColumn("SizeCode", GetType(System.String))
            dtProductHelp.Columns.Add(SizeCode)
            SizeName = New DataColumn("SizeName", GetType(System.String))
            dtProductHelp.Columns.Add(SizeName)
            SizeID = New DataColumn("SizeID", GetType(System.Int32))
            dtProductHelp.Columns.Add(SizeID)

            ColorID = New DataColumn("ColorID", GetType(System.Int32))
            dtProductHelp.Columns.Add(ColorID)
            ColorCode = New DataColumn("ColorCode", GetType(System.String))
            dtProductHelp.Columns.Add(ColorCode)
            ColorName = New DataColumn("ColorName", GetType(System.String))
            dtProductHelp.Columns.Add(ColorName)

            SourceQtyColumn = New DataColumn("Source Qty", GetType(System.Double))
            dtProductHelp.Columns.Add(SourceQtyColumn)
            ShopQtyColumn = New DataColumn(dvShopCode(0).ToString, GetType(System.Double))
            dtProductHelp.Columns.Add(ShopQtyColumn)
            PreBalQty = New DataColumn(dvShopCode(0).ToString & "-Prev Bal", GetType(System.Double))
            dtProductHelp.Columns.Add(PreBalQty)

            Dim ClmnTotalOrderQty As New DataColumn
            Dim ClmnSrcBalQty As New DataColumn

            ClmnTotalOrderQty.DataType = System.Type.GetType("System.Double")
            ClmnSrcBalQty.DataType = System.Type.GetType("System.Double")

            ClmnTotalOrderQty.ColumnName = "Total Order Qty"
            ClmnSrcBalQty.ColumnName = "Src.Bal Qty"

            If dtProductHelp.Columns.Contains("Total Order Qty") = False Then
                dtProductHelp.Columns.Add(ClmnTotalOrderQty)
            End If

            If dtProductHelp.Columns.Contains("Src.Bal Qty") = False Then
                dtProductHelp.Columns.Add(ClmnSrcBalQty)
            End If

            ' Marking PrdItemID as the primary key lets Rows.Find below locate an existing row and
            ' rejects a second row for the same item.
            Dim unique2 As New UniqueConstraint("PrdItemID", dtProductHelp.Columns("PrdItemID"), True)
            dtProductHelp.Constraints.Add(unique2)
        End If

        Dim dr1 As DataRow = dtProductHelp.Rows.Find(Me.uiCtrlProductCode.ProductItemID)
        Dim icnt As Integer = dtProductHelp.Rows.Count
        Dim shopQty As Double
        Dim SourceQty As Double

        ' FillModel must run before the DAL calls because they read the product item ID and the
        ' shops from objModel.
        FillModel()
        ' The checkbox decides what counts as the source quantity: the ordered quantity when it is
        ' checked, otherwise the shop's current stock.
        If chkIncludeSourceQty.Checked = True Then
            SourceQty = objDAL.SingleShopOrderedQty(objModel)
        Else
            SourceQty = objDAL.GetShopProductQtyCrnt(objModel, "")
        End If

        shopQty = objDAL.GetShopProductQtyInProcess(objModel)

        SourceQty = Math.Round(SourceQty, gintQtyRound)
        shopQty = Math.Round(shopQty, gintQtyRound)

        If Not dr1 Is Nothing Then
            ' A repeated scan adds the typed quantity, or 1 when the box is blank. For example,
            ' with 3 already in the row, a typed 2 and a source quantity of 10, the row becomes 5
            ' and the source balance becomes 10 − 5 = 5.
            dr1(dvShopCode(0).ToString) = dr1(dvShopCode(0).ToString) + Val(IIf(txtProductQty.Text = "", 1, txtProductQty.Text))
            ' The source and in-process figures are refreshed from the DAL on each scan, not only
            ' when the row is first created.
            dr1("Source Qty") = SourceQty
            dr1(dvShopCode(0).ToString & "-Prev Bal") = shopQty
            dr1("Total Order Qty") = dr1(dvShopCode(0).ToString)
            dr1("Src.Bal Qty") = SourceQty - dr1(dvShopCode(0).ToString)
        Else
            dr = dtProductHelp.NewRow
            ' The serial number is the row count plus one, but the new row is inserted at the top.
            ' The third product scanned gets Sr No 3 and shows first.
            dr("Sr No") = Val(dtProductHelp.Rows.Count & "") + 1
            dr("Product_Pic") = ""
            dr("PrdName") = uiCtrlProductCode.ProductName
            dr("PrdItemID") = uiCtrlProductCode.ProductItemID
            dr("PrdCode") = uiCtrlProductCode.ProductCode
            dr("ColorID") = uiCtrlProductCode.CombinitionID
            dr("ColorCode") = uiCtrlProductCode.CombinitionCode
            dr("ColorName") = uiCtrlProductCode.CombinitionName
            dr("SizeCode") = uiCtrlProductCode.SizeCode
            dr("SizeName") = uiCtrlProductCode.SizeName
            dr("SizeID") = uiCtrlProductCode.SizeID
            dr("Source Qty") = SourceQty
            dr(dvShopCode(0).ToString) = Val(IIf(txtProductQty.Text = "", 1, txtProductQty.Text))
            dr(dvShopCode(0).ToString & "-Prev Bal") = shopQty
            dr("Total Order Qty") = dr(dvShopCode(0).ToString)
            dr("Src.Bal Qty") = SourceQty - dr(dvShopCode(0).ToString)
            dtProductHelp.Rows.InsertAt(dr, 0)
        End If
        ' Clearing the data source first forces the grid to take the new binding.
        ' RetrieveStructure regenerates the columns, which then need ApplyGridSettings again.
        grdAllRecords.DataSource = Nothing
        grdAllRecords.DataSource = dtProductHelp
        grdAllRecords.RetrieveStructure()

        ApplyGridSettings()

    End Function

    ''' <summary>
    ''' Builds a single-row table with the destination shop's ID, name and code for
    ''' frmSTRBeforeGeneration.
    ''' </summary>
    Private Function CreateDestinationShop() As DataTable

        Dim dt As New DataTable
        If dt.Columns.Count <= 0 Then
            Dim ShopID As New DataColumn("ShopID", GetType(System.Int32))
            dt.Columns.Add(ShopID)
            Dim ShopCode As New DataColumn("ShopCode", GetType(System.String))
            dt.Columns.Add(ShopCode)
            Dim ShopName As New DataColumn("ShopName", GetType(System.String))
            dt.Columns.Add(ShopName)
        End If
        Dim unique2 As New UniqueConstraint("ShopCode", dt.Columns("ShopCode"), True)

        dt.Constraints.Add(unique2)

        Dim dr As DataRow = dt.NewRow()
        dr("ShopID") = cboToShop.SelectedValue
        dr("ShopName") = cboToShop.SelectedItem.ToString()

        Dim dvShopCode As DataRowView
        dvShopCode = cboToShop.SelectedItem
        ' Uses the same first field of the destination row that names the quantity column in
        ' dtProductHelp.
        dr("ShopCode") = dvShopCode(0)

        dt.Rows.Add(dr)
        Return dt

    End Function

    ''' <summary>
    ''' Adds one matched file line to dtProductHelp. It takes the first row of objDV and the
    ''' quantity read from the file. Unlike GetProductHelp, it fills objModel directly, does not
    ''' round the DAL figures, appends rows at the bottom and does not rebind the grid;
    ''' btnLoadFromFile_Click rebinds once after the whole file is read.
    ''' </summary>
    Private Function GetProduct_ForLoader(ByVal objDV As DataView, ByVal Qty As Double) As DataTable
        Dim objDAL As New DAL.STROneToOneDAL
        Dim dr As DataRow
        If dtProductHelp Is Nothing Then
            dtProductHelp = New DataTable()
        End If
        Dim dvShopCode As DataRowView
        dvShopCode = cboToShop.SelectedItem

        If dtProductHelp.Columns.Count <= 0 Then
            Dim prdITMid As DataColumn
            Dim Srno As New DataColumn
            Dim ProductName As DataColumn
            Dim ProductCode As DataColumn
            Dim ColorID As DataColumn
            Dim ColorCode As DataColumn
            Dim ColorName As DataColumn
            Dim SizeCode As DataColumn
            Dim SizeName As DataColumn
            Dim SizeID As DataColumn
            Dim ShopQtyColumn As DataColumn
            Dim PreBalQty As DataColumn
            Dim SourceQtyColumn As DataColumn
            Dim Product_Pic As New DataColumn
            Srno.DataType = System.Type.GetType("System.Int32")
            If dtProductHelp.Columns.Contains("Sr No") = False Then
                Srno.ColumnName = "Sr No"
                dtProductHelp.Columns.Add(Srno)
            End If

            Product_Pic.DataType = System.Type.GetType("System.String")
            If dtProductHelp.Columns.Contains("Product_Pic") = False Then
                Product_Pic.ColumnName = "Product_Pic"
                dtProductHelp.Columns.Add(Product_Pic)
            End If
            ProductCode = New DataColumn("PrdCode", GetType(System.String))
            dtProductHelp.Columns.Add(ProductCode)
            ProductName = New DataColumn("PrdName", GetType(System.String))
            dtProductHelp.Columns.Add(ProductName)
            prdITMid = New DataColumn("PrdItemID", GetType(System.Int32))
            dtProductHelp.Columns.Add(prdITMid)

            SizeCode = New DataColumn("SizeCode", GetType(System.String))
            dtProductHelp.Columns.Add(SizeCode)
            SizeName = New DataColumn("SizeName", GetType(System.String))
            dtProductHelp.Columns.Add(SizeName)
            SizeID = New DataColumn("SizeID", GetType(System.Int32))
            dtProductHelp.Columns.Add(SizeID)

            ColorID = New DataColumn("ColorID", GetType(System.Int32))
            dtProductHelp.Columns.Add(ColorID)
            ColorCode = New DataColumn("ColorCode", GetType(System.String))
            dtProductHelp.Columns.Add(ColorCode)
            ColorName = New DataColumn("ColorName", GetType(System.String))
            dtProductHelp.Columns.Add(ColorName)

            SourceQtyColumn = New DataColumn("Source Qty", GetType(System.Double))
            dtProductHelp.Columns.Add(SourceQtyColumn)
            ShopQtyColumn = New DataColumn(dvShopCode(0).ToString, GetType(System.Double))
            dtProductHelp.Columns.Add(ShopQtyColumn)
            PreBalQty = New DataColumn(dvShopCode(0).ToString & "-Prev Bal", GetType(System.Double))
            dtProductHelp.Columns.Add(PreBalQty)

            Dim ClmnTotalOrderQty As New DataColumn
            Dim ClmnSrcBalQty As New DataColumn

            ClmnTotalOrderQty.DataType = System.Type.GetType("System.Double")
            ClmnSrcBalQty.DataType = System.Type.GetType("System.Double")

            ClmnTotalOrderQty.ColumnName = "Total Order Qty"
            ClmnSrcBalQty.ColumnName = "Src.Bal Qty"

            If dtProductHelp.Columns.Contains("Total Order Qty") = False Then
                dtProductHelp.Columns.Add(ClmnTotalOrderQty)
            End If

            If dtProductHelp.Columns.Contains("Src.Bal Qty") = False Then
                dtProductHelp.Columns.Add(ClmnSrcBalQty)
            End If

            Dim unique2 As New UniqueConstraint("PrdItemID", dtProductHelp.Columns("PrdItemID"), True)
            dtProductHelp.Constraints.Add(unique2)
        End If

        ' A code that appears on several lines adds up onto one row. For example, lines "A,2" and
        ' "A,3" leave a quantity of 5 for A.
        Dim dr1 As DataRow = dtProductHelp.Rows.Find(objDV(0)("Product Item ID").ToString)
        Dim icnt As Integer = dtProductHelp.Rows.Count
        Dim shopQty As Double
        Dim SourceQty As Double
        objModel = New Model.STROneToOne
        objModel.FromShopID = cboFromShop.SelectedValue
        objModel.ToShopID = cboToShop.SelectedValue
        objModel.Product_Item_ID = objDV(0)("Product Item ID")

        ' Chooses between ordered quantity and current stock in the same way as GetProductHelp.
        If chkIncludeSourceQty.Checked = True Then
            SourceQty = objDAL.SingleShopOrderedQty(objModel)
        Else
            SourceQty = objDAL.GetShopProductQtyCrnt(objModel, "")
        End If

        shopQty = objDAL.GetShopProductQtyInProcess(objModel)
        If Not dr1 Is Nothing Then
            ' Adds the file quantity to the row's existing quantity and recomputes the source
            ' balance from the fresh source figure.
            dr1(dvShopCode(0).ToString) = dr1(dvShopCode(0).ToString) + Qty
            dr1("Source Qty") = SourceQty
            dr1(dvShopCode(0).ToString & "-Prev Bal") = shopQty
            dr1("Total Order Qty") = dr1(dvShopCode(0).ToString)
            dr1("Src.Bal Qty") = SourceQty - dr1(dvShopCode(0).ToString)
        Else
            dr = dtProductHelp.NewRow
            dr("Sr No") = Val(dtProductHelp.Rows.Count & "") + 1
            dr("Product_Pic") = ""
            dr("PrdName") = objDV(0)("Product Name").ToString
            dr("PrdItemID") = objDV(0)("Product Item ID")
            dr("PrdCode") = objDV(0)("Product Code").ToString
            dr("ColorID") = objDV(0)("Combinition ID")
            dr("ColorCode") = objDV(0)("Combinition").ToString
            dr("ColorName") = objDV(0)("Combinition Name").ToString
            dr("SizeCode") = objDV(0)("Size").ToString
            dr("SizeName") = objDV(0)("Size Name").ToString
            dr("SizeID") = objDV(0)("Size ID")
            dr("Source Qty") = SourceQty
            dr(dvShopCode(0).ToString) = Qty
            dr(dvShopCode(0).ToString & "-Prev Bal") = shopQty
            dr("Total Order Qty") = dr(dvShopCode(0).ToString)
            dr("Src.Bal Qty") = SourceQty - dr(dvShopCode(0).ToString)

            dtProductHelp.Rows.Add(dr)
        End If

    End Function

    ''' <summary>
    ''' Only drops the reference to the table. Any form that already received the table keeps it,
    ''' and the next add rebuilds the columns for the destination chosen at that time.
    ''' </summary>
    Private Sub ClearGrid()

        dtProductHelp = Nothing
        grdAllRecords.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Takes the table returned by the GRN dialog, which must already have the dtProductHelp column
    ''' order: it reads and writes by name and by position (13 and GridCols.ShopCodeQty). It fills
    ''' in the source, in-process and balance figures for each row and then makes that table the
    ''' working list.
    ''' </summary>
    Private Function GetProduct_ForGRNLoader(ByVal objDT As DataTable) As DataTable

        Dim objDAL As New DAL.STROneToOneDAL
        Dim shopQty As Double
        Dim SourceQty As Double
        For i As Integer = 0 To objDT.Rows.Count - 1
            ' Renumbers the serial column from 1 to match the row order.
            objDT.Rows(i)("sr No") = i + 1
            objModel = New Model.STROneToOne
            objModel.FromShopID = cboFromShop.SelectedValue
            objModel.ToShopID = cboToShop.SelectedValue
            objModel.Product_Item_ID = objDT.Rows(i)("PrdItemID")

            If chkIncludeSourceQty.Checked = True Then
                SourceQty = objDAL.SingleShopOrderedQty(objModel)
            Else
                SourceQty = objDAL.GetShopProductQtyCrnt(objModel, "")
            End If

            shopQty = objDAL.GetShopProductQtyInProcess(objModel)
            objDT.Rows(i)("Source Qty") = SourceQty
            ' Position 13 is GridCols.ShopCodePrevBal, the destination's "-Prev Bal" column, whose
            ' name depends on the shop.
            objDT.Rows(i).Item(13) = shopQty
            ' Val turns the quantity text into a number, with 0 for text that is not numeric. A
            ' quantity of 4 and a source quantity of 10 give a balance of 6.
            objDT.Rows(i)("Src.Bal Qty") = SourceQty - Val(objDT.Rows(i).Item(GridCols.ShopCodeQty).ToString)
        Next
        ' The caller runs ClearGrid first, so this creates an empty table with no columns. That
        ' empty table is what is returned when the dialog produced no rows.
        If dtProductHelp Is Nothing Then
            dtProductHelp = New DataTable()
        End If
        ' The returned table is adopted only when it has rows. The primary key is added so later
        ' scans can find and raise rows in it.
        If objDT.Rows.Count <> 0 Then
            dtProductHelp = objDT
            Dim unique2 As New UniqueConstraint("PrdItemID", dtProductHelp.Columns("PrdItemID"), True)
            dtProductHelp.Constraints.Add(unique2)

        End If
        Return dtProductHelp
    End Function

#End Region

    ''' <summary>
    ''' Column positions in dtProductHelp. The order must match the order in which GetProductHelp
    ''' and GetProduct_ForLoader add columns, and the GRN loader table must follow it too.
    ''' </summary>
    Enum GridCols
        SR_No
        Product_Pic
        PrdCode
        PrdName
        PrdItemID
        SizeCode
        SizeName
        SizeID
        ColorID
        ColorCode
        ColorName
        SourceQty
        ShopCodeQty
        ShopCodePrevBal
        TotalOrderQty
        SrcBalQty
    End Enum

    ''' <summary>
    ''' Runs on each activation; any error is shown to the user instead of being raised.
    ''' </summary>
    Private Sub frmMasterSTROneToOne_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Load sets KeyPreview, so the form sees these keys before the focused control. Each shortcut
    ''' checks its button's Enabled state, and Ctrl+E has no action.
    ''' </summary>
    Private Sub frmMasterSTROneToOne_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then Save()
            ElseIf e.Control And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then Update()
            ElseIf e.Control And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then Delete()
            ElseIf e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then ReSetControls()
            ElseIf e.Control And e.KeyCode = Keys.E Then

            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then Me.Close()
            ElseIf e.KeyCode = Keys.F9 Then
                ' F9 moves the cursor to the editable quantity column, but only when the grid has
                ' rows.
                If grdAllRecords.RowCount > 0 Then
                    grdAllRecords.Focus()
                    grdAllRecords.Col = GridCols.ShopCodeQty
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The combos are filled before ClearGrid. Binding them raises SelectedIndexChanged, which
    ''' would also clear the grid.
    ''' </summary>
    Private Sub frmMasterSTROneToOne_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            Me.uiCtrlProductCode.txtProductCode.Mask = GetProductCodeMask(False)
            FillCombos()
            ClearGrid()
            SetNavigationButtons(EnumDataMode.New)
            txtProductQty.Enabled = chkEnablePrdQty.Checked
            ApplySecurity(EnumDataMode.New)
            cboFromShop.Focus()
            Me.KeyPreview = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the destination list without the chosen source shop, and rebinding the list clears
    ''' the grid through its SelectedIndexChanged handler. If the old destination equals the new
    ''' source, the second entry is chosen when the list has more than one, because index 0 fails
    ''' validation; otherwise the old destination is kept.
    ''' </summary>
    Private Sub cboFromShop_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFromShop.DropDownClosed
        Dim Fromid As Integer = cboFromShop.SelectedValue
        Dim ToId As Integer = cboToShop.SelectedValue
        dtShop = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.ShopNameTable_HashTable.ToString), DataTable).Copy
        ' The filter is built as text; a source ID of 5 gives "[Shop ID] not in (5)".
        Dim dv As DataView = GetFilterDataFromDataTable(dtShop, "[Shop ID] not in (" & cboFromShop.SelectedValue & ")", "")
        cboToShop.DataSource = dv
        cboToShop.DisplayMember = "Shop"
        cboToShop.ValueMember = "Shop ID"
        If Fromid = ToId And cboToShop.Items.Count > 1 Then
            cboToShop.SelectedIndex = 1
        Else
            cboToShop.SelectedValue = ToId
        End If
    End Sub

    ''' <summary>
    ''' One handler serves six buttons and dispatches on the clicked button's name. New and Cancel
    ''' do the same reset.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnNew.Click, btnDelete.Click, btnExit.Click, btnCancel.Click, btnUpdate.Click
        Try

            Dim btn As Button = CType(sender, Button)
            If btn.Name = btnNew.Name Then
                ReSetControls()
                ClearGrid()
            ElseIf btn.Name = btnSave.Name Then
                Me.Save()
            ElseIf btn.Name = btnUpdate.Name Then
                Me.Update()
            ElseIf btn.Name = btnDelete.Name Then
                Me.Delete()
            ElseIf btn.Name = btnCancel.Name Then
                ReSetControls()
                ClearGrid()
            ElseIf btn.Name = btnExit.Name Then
                Me.Close()
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Typing a quantity is possible only while this box is checked; otherwise each scan adds 1.
    ''' </summary>
    Private Sub chkEnablePrdQty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnablePrdQty.CheckedChanged
        txtProductQty.Enabled = chkEnablePrdQty.Checked
        If (chkEnablePrdQty.Checked) Then
            txtProductQty.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Raised by the product control when a product is picked. Both shops must be chosen first,
    ''' because the quantity column name and the DAL figures depend on them.
    ''' </summary>
    Private Sub uiCtrlProductCode_GetProduct(ByVal sender As uiCtrlProductCode) Handles uiCtrlProductCode.GetProduct
        If cboFromShop.SelectedIndex <= 0 Then
            ShowInformationMessage(GetMessageString("gMsgSourceShopValidation"))
            cboFromShop.Focus()
            Exit Sub
        End If
        If cboToShop.SelectedIndex <= 0 Then
            ShowInformationMessage(GetMessageString("gMsgDestShopValidation"))
            cboToShop.Focus()
            Exit Sub
        End If


        GetProductHelp()
        ' After each scan the quantity goes back to 1, so the next scan adds 1 unless the user
        ' types another value.
        txtProductQty.Text = 1

        ' With typed quantities on, focus moves to the quantity box. Pressing Enter there sends
        ' focus back to the product control for the next scan.
        If chkEnablePrdQty.Checked = True Then
            Me.uiCtrlProductCode.Text = Me.uiCtrlProductCode.txtProductCode.Text
            txtProductQty.Focus()
            txtProductQty.Text = 1
        End If
    End Sub

    ''' <summary>
    ''' Opens the next step with the collected rows and then clears this form for a new list.
    ''' </summary>
    Private Sub btnStep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStep.Click
        If IsValidate() Then
            Dim objDAL As New DAL.STROneToOneDAL
            Dim dvSourceShop As DataRowView
            FillModel()
            ' This local hides the dtShop field and holds only the destination row.
            Dim dtShop As DataTable = CreateDestinationShop()
            Dim objSourceShop As New Model.Shop
            dvSourceShop = cboFromShop.SelectedItem
            objSourceShop.ShopID = dvSourceShop("Shop ID").ToString
            objSourceShop.ShopName = dvSourceShop("Shop").ToString
            objSourceShop.ShopCode = dvSourceShop("Shop Code").ToString
            ' The flag is passed as the text "True" or "False", not as a Boolean.
            objSourceShop.IncludeSourceQty = IIf(chkIncludeSourceQty.Checked = True, "True", "False")
            objSourceShop.STRMode = "OneToOne"
            objSourceShop.Comments = varBatchNo


            Dim varfrmMDIParent1 As MDIParent1
            ' Finds the MDI parent by name so the new form opens inside it.
            For Each frmObj As Form In Application.OpenForms
                If frmObj.Name = MDIParent1.Name Then
                    varfrmMDIParent1 = frmObj
                End If
            Next

            ' If the next-step form is already open, it is brought forward and this form keeps its
            ' list unchanged.
            For Each Frm As Form In Application.OpenForms
                If Frm.Name = frmSTRBeforeGeneration.Name Then
                    Frm.BringToFront()
                    Exit Sub
                End If
            Next
            ' The form receives the dtProductHelp table itself. ClearGrid afterwards only drops
            ' this form's reference, so the new form keeps the rows.
            Dim frm1 As New frmSTRBeforeGeneration(dtProductHelp, dtShop, objSourceShop)
            ApplyStyleSheet(frm1, "frmSTRBeforeGeneration", "Form")
            frm1.ControlBox = True
            frm1.FormBorderStyle = FormBorderStyle.Sizable
            frm1.MaximizeBox = True
            frm1.WindowState = Windows.Forms.FormWindowState.Maximized
            frm1.MdiParent = varfrmMDIParent1
            frm1.Show()
            ReSetControls()
            ClearGrid()
        End If
    End Sub

    ''' <summary>
    ''' A different line item makes the collected rows invalid, so they are discarded.
    ''' </summary>
    Private Sub cboLineItem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLineItem.SelectedIndexChanged
        ClearGrid()
    End Sub

    Private Sub cboFromShop_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboFromShop.KeyDown

    End Sub

    ''' <summary>
    ''' The same destination-list rebuild as DropDownClosed, for keyboard navigation with the Down
    ''' arrow. Here the second entry is chosen without checking the list's size.
    ''' </summary>
    Private Sub cboFromShop_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboFromShop.KeyUp
        If e.KeyCode = System.Windows.Forms.Keys.Down Then
            Dim Fromid As Integer = cboFromShop.SelectedValue
            Dim ToId As Integer = cboToShop.SelectedValue
            dtShop = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.ShopNameTable_HashTable.ToString), DataTable).Copy
            Dim dv As DataView = GetFilterDataFromDataTable(dtShop, "[Shop ID] not in (" & cboFromShop.SelectedValue & ")", "")
            cboToShop.DataSource = dv
            cboToShop.DisplayMember = "Shop"
            cboToShop.ValueMember = "Shop ID"
            If Fromid = ToId Then
                cboToShop.SelectedIndex = 1
            Else
                cboToShop.SelectedValue = ToId
            End If
        End If
    End Sub
    ''' <summary>
    ''' A source change changes the source figures, so the rows are discarded.
    ''' </summary>
    Private Sub cboFromShop_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFromShop.SelectedIndexChanged
        ClearGrid()
    End Sub

    ''' <summary>
    ''' A destination change changes the quantity column's name, so the table must be rebuilt from
    ''' scratch.
    ''' </summary>
    Private Sub cboToShop_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboToShop.SelectedIndexChanged
        ClearGrid()
    End Sub

    ''' <summary>
    ''' The checkbox switches between ordered quantity and current stock, so the stored source
    ''' figures would no longer match.
    ''' </summary>
    Private Sub chkIncludeSourceQty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIncludeSourceQty.CheckedChanged
        ClearGrid()
    End Sub

    Private Sub frmMasterSTROneToOne_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    ''' <summary>
    ''' Passes the hold setting through to the product control.
    ''' </summary>
    Private Sub chkHoldPrd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHoldPrd.CheckedChanged
        Me.uiCtrlProductCode.AllowHold = chkHoldPrd.Checked
    End Sub

    Private Sub txtProductQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProductQty.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.uiCtrlProductCode.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Replaces the list with the lines of a text file. Each non-blank line must read "code,qty",
    ''' and the code is matched against the cached product help table. Unmatched codes are written
    ''' to STRReadMe.txt in the application folder, and the grid is rebound once at the end.
    ''' </summary>
    Private Sub btnLoadFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadFromFile.Click
        ' Clears the grid first, so a file load replaces the current list instead of adding to it.
        ClearGrid()
        If cboFromShop.SelectedIndex <= 0 Then
            ShowInformationMessage(GetMessageString("gMsgSourceShopValidation"))
            Exit Sub
        End If
        If cboToShop.SelectedIndex <= 0 Then
            ShowInformationMessage(GetMessageString("gMsgDestShopValidation"))
            Exit Sub
        End If

        dlgSTRFile.Filter = "Text (*.txt)|*.txt"
        dlgSTRFile.FilterIndex = 0
        If dlgSTRFile.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        Dim strFilepath As String = dlgSTRFile.FileName
        Dim fileWriter As IO.StreamWriter
        Dim fileReader As IO.StreamReader
        Dim inCrnt As Integer
        Dim strArr As String() = Nothing
        Dim strarr1() As String = Nothing

        inCrnt = 0

        If strProdNotFound Is Nothing Then
            strProdNotFound = New System.Text.StringBuilder
        End If

        If strFilepath <> "" Then
            fileReader = IO.File.OpenText(strFilepath)

            Dim dr1srch As DataView

            Dim dtSTRLoader As DataTable
            dtSTRLoader = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.productSTRHelpTable_HashTable.ToString), DataTable).Copy

            ShowProgressBar("Loading STR Data", Me)

            Try
                While fileReader.Peek <> -1
                    Dim line As String
                    line = fileReader.ReadLine().Trim
                    If Len(line.ToString) > 0 Then

                        strArr = line.Split(","c)
                        For inCrnt = 0 To strArr.Length - 1
                            ' Only lines with exactly two fields are processed. Any other line is
                            ' reported once, through the inCrnt = 0 branch, even though the loop
                            ' visits every field.
                            If UBound(strArr, 1) = 1 Then
                                If inCrnt = 0 Then
                                    ' Lines with zero or negative quantity are skipped without a
                                    ' report, as are lines whose quantity is not numeric.
                                    If IsNumeric(strArr(1)) AndAlso CDbl(strArr(1)) > 0 Then
                                        ' Single quotes are doubled for the filter literal; for
                                        ' example, O'NEIL becomes 'O''NEIL'.
                                        dr1srch = GetFilterDataFromDataTable(dtSTRLoader, "[Product code] = '" & Replace(strArr(0).ToString, "'", "''") & "'  ", "")
                                        If dr1srch.Count > 0 Then
                                            GetProduct_ForLoader(dr1srch, CDbl(strArr(1)))
                                        Else
                                            ' The customer SKU fallback runs only when this
                                            ' setting is exactly "True"; the check is
                                            ' case-sensitive, unlike product_code_only.
                                            If GetSystemConfigurationValue("IsCutomerOldBarcodeEnabled") = "True" Then
                                                dr1srch = GetFilterDataFromDataTable(dtSTRLoader, "[Customer SKU code] = '" & Replace(strArr(0).ToString, "'", "''") & "'  ", "")
                                                If dr1srch.Count > 0 Then
                                                    GetProduct_ForLoader(dr1srch, CDbl(strArr(1)))
                                                Else
                                                    strProdNotFound.AppendLine(strArr(0).ToString)
                                                End If
                                            Else
                                                strProdNotFound.AppendLine(strArr(0).ToString)
                                            End If
                                        End If
                                    End If
                                End If
                            ElseIf inCrnt = 0 Then
                                strProdNotFound.AppendLine(strArr(0).ToString)
                            End If
                        Next
                    End If
                End While
            Finally
                ' The progress bar is closed and the file released even if a line throws.
                EndProgressBar(Me)
                fileReader.Close()
            End Try
            If strProdNotFound.ToString <> "" Then
                ' Both branches open the writer in overwrite mode, so the report always replaces
                ' the previous report's contents.
                If Not System.IO.File.Exists(Application.StartupPath & "\STRReadMe.txt") Then
                    fileWriter = New IO.StreamWriter(Application.StartupPath & "\STRReadMe.txt")
                Else
                    fileWriter = New IO.StreamWriter(Application.StartupPath & "\STRReadMe.txt")
                    fileWriter.Write("")
                End If
                fileWriter.Write(strProdNotFound.ToString)
                fileWriter.AutoFlush = True
                strProdNotFound = Nothing
                fileWriter.Close()
                ShowInformationMessage(GetMessageString("gMsgProductNotFoundSTR"))
            End If
            ' The grid is rebound once, after all lines are added, because GetProduct_ForLoader
            ' does not rebind it.
            grdAllRecords.DataSource = Nothing
            grdAllRecords.DataSource = dtProductHelp
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
        End If

    End Sub


    ''' <summary>
    ''' Text that is not numeric is wiped; for example, "1a" becomes "". A blank box then counts as
    ''' 1 in GetProductHelp.
    ''' </summary>
    Private Sub txtProductQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProductQty.TextChanged
        If Not IsNumeric(txtProductQty.Text.Trim) Then
            txtProductQty.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Edits to the quantity column that give zero, a negative number or text that is not a number
    ''' are changed to 1 before the cell is passed on. For example, "-3" becomes 1.
    ''' </summary>
    Private Sub grdAllRecords_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles grdAllRecords.UpdatingCell
        If e.Column.Index = GridCols.ShopCodeQty Then
            If Val(e.Value.ToString) <= 0 Then
                e.Value = 1
            End If
            Input_ForGridCell(e, True, 5)
        End If
    End Sub

    Private Sub cboFromShop_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFromShop.Validated

    End Sub

    ''' <summary>
    ''' Opens the GRN loader as a modal dialog for the chosen source shop and the destination's
    ''' "Shop Code", and loads the table it returns.
    ''' </summary>
    Private Sub btnGRNLoader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGRNLoader.Click
        ClearGrid()
        If cboFromShop.SelectedIndex <= 0 Then
            ShowInformationMessage(GetMessageString("gMsgSourceShopValidation"))
            Exit Sub
        End If
        If cboToShop.SelectedIndex <= 0 Then
            ShowInformationMessage(GetMessageString("gMsgDestShopValidation"))
            Exit Sub
        End If

        Dim varfrmMDIParent1 As MDIParent1
        For Each frmObj As Form In Application.OpenForms
            If frmObj.Name = MDIParent1.Name Then
                varfrmMDIParent1 = frmObj
            End If
        Next

        For Each Frm As Form In Application.OpenForms
            If Frm.Name = frmSTRLoaderByGRN.Name Then
                Frm.BringToFront()
                Exit Sub
            End If
        Next
        Dim dvShopCode As DataRowView
        dvShopCode = cboToShop.SelectedItem
        Dim frnGRNLoader As New frmSTRLoaderByGRN(cboFromShop.SelectedValue, dvShopCode("Shop Code").ToString)
        ApplyStyleSheet(frnGRNLoader, "frmSTRLoaderByGRN", "Form")
        Dim dtGRNLoader As New DataTable
        ' The dialog passes its result back through Tag, and only when it closes with OK.
        ' Otherwise the empty table created above is kept.
        If frnGRNLoader.ShowDialog = Windows.Forms.DialogResult.OK Then
            dtGRNLoader = frnGRNLoader.Tag
        End If
        frnGRNLoader.Dispose()
        ' The batch number is read from the first row and stored for btnStep_Click. The column is
        ' then removed so the table's layout matches GridCols.
        If dtGRNLoader.Columns.Contains("Batch No") Then
            varBatchNo = dtGRNLoader.Rows(0)("Batch No")
            dtGRNLoader.Columns.Remove("Batch No")
        End If
        ' The loader table is Nothing only if the dialog returned OK with an empty Tag. A cancel
        ' leaves an empty table, which binds an empty grid.
        If Not dtGRNLoader Is Nothing Then
            Dim dtGRN As DataTable = GetProduct_ForGRNLoader(dtGRNLoader)
            grdAllRecords.DataSource = dtGRN
            grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
        Else
            grdAllRecords.DataSource = Nothing
        End If
    End Sub
End Class
