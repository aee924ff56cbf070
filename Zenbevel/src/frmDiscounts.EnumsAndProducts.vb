' Names the grid and combo positions that the discount form reads by index, and handles the
' product and shop picking on that form. Products reach grdProducts in three ways: one typed code,
' a multi-criteria selection, or a text file of codes. Each way ends in the same routing. An empty
' grid is filled by GetProductList, which builds a new DataTable through DiscountDAL. A grid that
' already has rows goes to AppendProductListToGrid. Escape and the close buttons hide the
' selection panels, and the select-all check boxes set the check column of the product or shop
' table.
Imports System.Text
Imports DAL
Imports Model.DiscountTypes
Imports Janus.Windows.GridEX
Imports Model
Imports Utility.Utility

Partial Public Class frmDiscounts
    Inherits System.Windows.Forms.Form
    Implements IGeneral
    Private Enum EnumOptionSelected
        All = 0
        Selected = 1
    End Enum
    Private Enum EnumChargeToValue
        Invoice = 0
        Product = 1
    End Enum
    Private Enum EnumMultiTaskLabel
        Percentage = 0
        InvAmt = 1
        Value = 2
    End Enum
    Private Enum EnumMultiLableText
        Price = 0
        Percentage = 1
        Quantity = 2
        Unit = 3
        Discount = 4
    End Enum

    Private Enum EnumDiscountValue
        Flat_Price = 0
        Flat_Discount = 1
        Percentage = 2
        Qty_Disc_Percentage = 3
        Value_Discount = 4
        Unit_Discount = 5
        Qty_Disc_Value = 6
    End Enum

    ''' <summary>
    ''' Index of the first real entry in the lookup combos, after the zero-index placeholder.
    ''' </summary>
    Private Enum EnumValue
        First = 1
    End Enum

    ''' <summary>
    ''' The decrypted Version setting of the chain edition, whose shops have their own users.
    ''' </summary>
    Private Enum EnumProgramVersion
        Shop = 3
    End Enum

    ''' <summary>
    ''' The master grid's columns under the names the selection handler reads them by, at the
    ''' positions of EnumGridDiscountMaster (DiscountDAL.GetAll).
    ''' </summary>
    Private Enum DiscountEnum
        ''' <summary>
        ''' Each alias takes its value from EnumGridDiscountMaster, so renumbering that enum moves
        ''' these too; column 8 (DiscountText) has no alias here.
        ''' </summary>
        ID = EnumGridDiscountMaster.DiscountID
        Name = EnumGridDiscountMaster.DiscountName
        Code = EnumGridDiscountMaster.DiscountCode
        StartDate = EnumGridDiscountMaster.DiscountStartDate
        EndDate = EnumGridDiscountMaster.DiscountEndDate
        SortOrder = EnumGridDiscountMaster.SortOrder
        Comment = EnumGridDiscountMaster.Comments
        ActionType = EnumGridDiscountMaster.DiscountType
        ChargedTo = EnumGridDiscountMaster.ChargedTo
        DiscountPer = EnumGridDiscountMaster.Discount
        DiscCategory = EnumGridDiscountMaster.DiscountCategory
        AllProducts = EnumGridDiscountMaster.WhichProducts
        AllShops = EnumGridDiscountMaster.WhichShops
        Salelvl = EnumGridDiscountMaster.MktApplicableFor
        AllTimes = EnumGridDiscountMaster.IsAllTime
        StTime = EnumGridDiscountMaster.DiscountStartTime
        EndTime = EnumGridDiscountMaster.DiscountEndtime
        AllDays = EnumGridDiscountMaster.IsAllDays
        SelectedDays = EnumGridDiscountMaster.DaysofWeeks
        MultiTask = EnumGridDiscountMaster.DiscountDuration
    End Enum

    ''' <summary>
    ''' Zero-based column positions in the master grid; they must stay in the same order as the
    ''' columns of the bound data.
    ''' </summary>
    Private Enum EnumGridDiscountMaster
        DiscountID = 0
        DiscountName = 1
        DiscountCode = 2
        DiscountStartDate = 3
        DiscountEndDate = 4
        SortOrder = 5
        Comments = 6
        DiscountType = 7
        DiscountText = 8
        ChargedTo = 9
        Discount = 10
        DiscountCategory = 11
        WhichProducts = 12
        WhichShops = 13
        MktApplicableFor = 14
        IsAllTime = 15
        DiscountStartTime = 16
        DiscountEndtime = 17
        IsAllDays = 18
        DaysofWeeks = 19
        DiscountDuration = 20

    End Enum
    ''' <summary>
    ''' Column positions of the product table from DiscountDAL.GetProductList; GetProductList uses
    ''' ProductItemId (10) as a column index for its unique constraint, so this order must match the
    ''' returned columns.
    ''' </summary>
    Private Enum EnumGridProductList
        LineItem = 0
        Checked = 1
        ProductID = 2
        ProductNumber = 3
        ProductName = 4
        Discount = 5
        DiscountType = 6
        SelectProductItemID = 7
        size = 8
        Combination = 9
        ProductItemId = 10
        Action = 11
        DiscountProductID = 12
    End Enum

    ''' <summary>
    ''' Column 0 is the check column that ChkAllShops_CheckedChanged writes by index.
    ''' </summary>
    Private Enum EnumGridShopList
        checked = 0
        ShopId = 1
        ShopCode = 2
        ShopName = 3
    End Enum
    Private Enum EnumGridDaysList
        checked = 0
        ID = 1
        Days = 2
    End Enum
    ''' <summary>
    ''' Chooses where GetProductList takes its filter: the caller's clause for SINGLEPRODUCT, or
    ''' ctrlProductSelection.WhereString for MULTIPLEPRODUCT.
    ''' </summary>
    Private Enum EnumProductSearch
        SINGLEPRODUCT = 0
        MULTIPLEPRODUCT = 1
    End Enum

    Private Sub frmDiscounts_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            If e.KeyChar = Chr(Keys.Escape) Then
                ' Escape closes one layer per press: the product grid is tested before the
                ' container is hidden, so with both visible the first press hides only the
                ' container and the second press hides grpProducts.
                If grpProdCtrlContainer.Visible = False Then
                    If grpProducts.Visible = True Then
                        grpProducts.Visible = False
                    End If
                End If
                If grpProdCtrlContainer.Visible = True Then
                    grpProdCtrlContainer.Visible = False
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    'begin product add controls
#Region "Product Add Controls"

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Try
            ' Unbinding the grid brings its record count to zero, so the next add takes the
            ' GetProductList path instead of appending.
            blnClearGridPressed = True
            grdProducts.DataSource = Nothing
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a fresh product table only for an empty grid, pre-checks every row with the current
    ''' discount and type, and binds it.
    ''' </summary>
    Private Sub GetProductList(ByVal ProductSearch As EnumProductSearch, Optional ByVal WhereClause As String = "")
        Try
            ' A grid that already holds rows is left as it is; callers send those cases to
            ' AppendProductListToGrid instead.
            If grdProducts.RecordCount > 0 Then
                Exit Sub
            End If
            Dim strWhere As String = String.Empty
            If ProductSearch = EnumProductSearch.SINGLEPRODUCT Then
                strWhere = WhereClause
                ' The status filter is joined with AND, so the clause passed in must be a complete
                ' condition on its own.
                strWhere += " AND tblDefProducts.status = 1"
            ElseIf ProductSearch = EnumProductSearch.MULTIPLEPRODUCT Then
                strWhere = ctrlProductSelection.WhereString
                strWhere += " AND tblDefProducts.status = 1"
            End If
            ' The DAL receives the percentage rounded by CLng, while the rows below get the
            ' unrounded Val. For example, "12.7" is sent as 13 but shown as 12.7, and an
            ' unreadable entry gives 0.
            Dim dtProduct As DataTable = New DiscountDAL().GetProductList(intPKID, cboDiscountType.Text, CLng(Val(txtDiscPer.Text)), strWhere)

            '-------------------------------------------------------------------
            'TO make "Selme Column" of Grid check box to be selected by default
            Dim i As Int32 = 0
            If dtProduct.Rows.Count > 0 Then
                For i = 0 To dtProduct.Rows.Count - 1
                    dtProduct.Rows(i).Item("SelectMe") = True
                    dtProduct.Rows(i).Item("Discount") = Val(txtDiscPer.Text)
                    dtProduct.Rows(i).Item("Discount Type") = cboDiscountType.SelectedValue
                Next
            End If
            '-------------------------------------------------------------------
            If dtProduct.Rows.Count > 0 Then
                ' Makes ProductItemId (column 10) unique, so a later row with an item ID already
                ' in the table raises a ConstraintException. Adding the constraint also throws if
                ' the fetched rows already repeat an ID, and that error ends in the Catch.
                Dim uniq As New UniqueConstraint("ProditemID", dtProduct.Columns(EnumGridProductList.ProductItemId), True)

                'Add constraint to the table 
                dtProduct.Constraints.Add(uniq)
            End If
            Me.grdProducts.DataSource = dtProduct
            ' RetrieveStructure rebuilds the grid columns from the new table, so
            ' ApplyProductGridSettings must run after it or the settings would be replaced.
            Me.grdProducts.RetrieveStructure()
            Application.DoEvents()
            ApplyProductGridSettings()
            Application.DoEvents()
            Exit Sub
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnCloseProductList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        grpProducts.Visible = False
    End Sub

    Private Sub UiCtrlProductCode_GetProduct(ByVal sender As Global.Zenbevel.uiCtrlProductCode) Handles UiCtrlProductCode.GetProduct
        Try
            ' Closes any progress bar left open before showing a new one; the Finally closes this
            ' one on every exit path.
            EndProgressBar(Nothing)
            ShowProgressBar(GetMessageString("gMsgAddingProdInGrid"), Me)
            Application.DoEvents()

            ' Single quotes are doubled to keep the code inside the SQL literal, e.g. O'Neil
            ' becomes 'O''Neil'.
            Dim str As String = " tblDefProducts.Product_number ='" + Replace(UiCtrlProductCode.ProductCode, "'", "''") + "'"
            If grdProducts.RecordCount > 0 Then
                AppendProductListToGrid(EnumProductSearch.SINGLEPRODUCT, str)
            Else
                GetProductList(EnumProductSearch.SINGLEPRODUCT, str)
            End If
            Application.DoEvents()


            Application.DoEvents()
            Exit Sub
        Catch ex As Exception
            EndProgressBar(Nothing)
            ShowErrorMessage(ex.Message)
        Finally
            EndProgressBar(Nothing)
        End Try
    End Sub

    Private Sub btnProductCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProductCancel.Click
        Me.grpProdCtrlContainer.Visible = False
    End Sub

    Private Sub btnProductExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProductExecute.Click
        Try
            If Me.grpProdCtrlContainer.Visible Then
                Me.grpProdCtrlContainer.Visible = False
                ' When nothing is chosen in all five selection lists, the panel closes and no
                ' query is run.
                If (Me.ctrlProductSelection.lstCategory.SelectedItems.Trim() = String.Empty Or Me.ctrlProductSelection.lstCategory.SelectedItems.Trim() = "") AndAlso _
                    (Me.ctrlProductSelection.lstLineItems.SelectedItems.Trim() = String.Empty Or Me.ctrlProductSelection.lstLineItems.SelectedItems.Trim() = "") AndAlso _
                    (Me.ctrlProductSelection.lstProductGroup.SelectedItems.Trim() = String.Empty Or Me.ctrlProductSelection.lstProductGroup.SelectedItems.Trim() = "") AndAlso _
                    (Me.ctrlProductSelection.lstProductVar1.SelectedItems.Trim() = String.Empty Or Me.ctrlProductSelection.lstProductVar1.SelectedItems.Trim() = "") AndAlso _
                    (Me.ctrlProductSelection.lstProductVar4.SelectedItems.Trim() = String.Empty Or Me.ctrlProductSelection.lstProductVar4.SelectedItems.Trim() = "") Then
                    Exit Sub
                End If
                ShowProgressBar(GetMessageString("gMsgAddingSelectedProd"), Me)
                Application.DoEvents()
                If grdProducts.RecordCount > 0 Then
                    ' The second test reads RecordCount again after any append. A grid that held
                    ' rows is not reloaded, and an empty grid goes to GetProductList.
                    AppendProductListToGrid(EnumProductSearch.MULTIPLEPRODUCT, "")
                End If
                If grdProducts.RecordCount = 0 Then
                    GetProductList(EnumProductSearch.MULTIPLEPRODUCT, "")
                End If

                Application.DoEvents()
                Exit Sub
            Else
                ' Execute with the selection panel already hidden acts as a close for the product
                ' grid.
                If Me.grpProducts.Visible Then
                    Me.grpProducts.Visible = False
                End If
                Exit Sub
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' Runs on every exit, including the empty-selection exit where no bar was shown.
            EndProgressBar(Me)
        End Try
    End Sub
#End Region

    Private Sub grpProdCtrlContainer_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grpProdCtrlContainer.VisibleChanged
        Try
            ' Keeps the selection control and its two buttons shown exactly when their container
            ' is shown.
            If Me.grpProdCtrlContainer.Visible Then
                Me.ctrlProductSelection.Visible = True
                Me.btnProductExecute.Visible = True
                Me.btnProductCancel.Visible = True
            Else
                Me.ctrlProductSelection.Visible = False
                Me.btnProductExecute.Visible = False
                Me.btnProductCancel.Visible = False
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    Private Sub btnCloseGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseGrid.Click
        grpProducts.Visible = False
    End Sub


    Private Sub chkSelectAllProdinGrid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelectAllProdinGrid.CheckedChanged
        Try
            ' Works on the DataTable bound by GetProductList, and that table must have a SelectMe
            ' column; the New DataTable is replaced at once by the grid's source.
            If grdProducts.RowCount = 0 Then Exit Sub
            Dim dtTemp As New DataTable
            dtTemp = grdProducts.DataSource
            If chkSelectAllProdinGrid.Checked Then
                For Each row As DataRow In dtTemp.Rows()
                    row("SelectMe") = True

                Next
            Else
                For Each row As DataRow In dtTemp.Rows()
                    row("SelectMe") = False
                Next
            End If
            ' Refetch redraws the grid from the edited rows so the check boxes show the new state.
            grdProducts.Refetch()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads a text file with one product per line and takes the first comma-separated field as the
    ''' code. Each code found in the cached product list is pushed through the same handler a typed
    ''' code uses. Codes that are not found are written to Products_Not_Defined_Sales.txt beside the
    ''' executable.
    ''' </summary>
    Private Sub btnLoadProducts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadProducts.Click
        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim myTran As SqlClient.SqlTransaction = Nothing
        Try
            OpenFileDialog1.Filter = "Text files (*.txt)|*.txt|All files|*.*"
            If Not System.Windows.Forms.DialogResult.OK = OpenFileDialog1.ShowDialog() Then
                Exit Sub
            End If
            Conn = New SqlClient.SqlConnection(SQLHelper.CON_STR)
            Conn.Open()
            Dim str() As String
            Dim strProd(3) As String
            Dim i As Integer
            myTran = Conn.BeginTransaction
            ' Filtering works on a copy, so the cached product list in gObjMyAppHashTable is left
            ' unchanged.
            Dim dt As DataTable = gObjMyAppHashTable(EnumHashTableKeyConstants.ProductList.ToString).Copy
            str = System.IO.File.ReadAllLines(OpenFileDialog1.FileName)
            Application.DoEvents()
            ' The builder is reset to Nothing after each write, so each import that reports
            ' missing codes starts a new list.
            If strProdNotFound Is Nothing Then
                strProdNotFound = New StringBuilder
            End If
            For i = 0 To str.Length - 1
                Application.DoEvents()
                ' Only the first field is used: the line "A100,5" gives the code "A100", and a
                ' line with no comma gives the whole line.
                strProd = str(i).Split(","c)
                ' UiCtrlProductCode_GetProduct reads the code from this control, so the text must
                ' be set before the handler is called below.
                UiCtrlProductCode.txtProductCode.Text = strProd(0).ToString

                ' Blank lines and lines that start with a comma are skipped and are not reported.
                If strProd(0).Length > 0 Then

                    Dim dv As DataView = Utility.Utility.GetFilterDataFromDataTable(dt, "[Product Code] = '" & Replace(strProd(0).ToString, "'", "''") & "'  ", "")
                    If dv.Count > 0 Then
                        UiCtrlProductCode.Focus()
                        UiCtrlProductCode_GetProduct(UiCtrlProductCode)
                    Else
                        ' With the old-barcode setting on, a code that is missing as a product
                        ' code is also looked up as a customer SKU code; a match there only keeps
                        ' the code off the not-found list.
                        If Utility.Utility.GetSystemConfigurationValue("IsCutomerOldBarcodeEnabled") = "True" Then
                            dv = Utility.Utility.GetFilterDataFromDataTable(dt, "[Customer SKU code] = '" & Replace(strProd(0).ToString, "'", "''") & "'  ", "")
                            If dv.Count <= 0 Then
                                strProdNotFound.AppendLine(strProd(0).ToString)
                            End If
                        Else
                            strProdNotFound.AppendLine(strProd(0).ToString)
                        End If
                    End If
                End If
            Next
            If Not strProdNotFound.ToString = "" Then
                Dim writer As System.IO.StreamWriter
                ' Both branches open the file in overwrite mode, so each run replaces the previous
                ' list instead of adding to it. When every code is found, no file is written and
                ' any older list stays.
                If System.IO.File.Exists(Application.StartupPath + "\Products_Not_Defined_Sales.txt") = False Then
                    writer = New System.IO.StreamWriter(Application.StartupPath + "\Products_Not_Defined_Sales.txt")
                Else
                    writer = New System.IO.StreamWriter(Application.StartupPath + "\Products_Not_Defined_Sales.txt")
                    writer.Write("")
                End If
                writer.Write(strProdNotFound.ToString)
                writer.AutoFlush = True
                strProdNotFound = Nothing
                writer.Close()
            End If
            myTran.Commit()
            Conn.Close()
            UiCtrlProductCode.txtProductCode.Text = ""
        Catch ex As Exception
            ' Clears the code box on failure as well, so a partly read file does not leave its
            ' last code in the box.
            UiCtrlProductCode.txtProductCode.Text = ""
            ShowErrorMessage(ex.Message)
        Finally
            If Conn IsNot Nothing Then
                Conn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets column 0 of every shop row to the state of the check box; grdShops must be bound to a
    ''' DataTable.
    ''' </summary>
    Private Sub ChkAllShops_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAllShops.CheckedChanged
        Dim CheckStatus As Boolean

        If ChkAllShops.Checked Then
            CheckStatus = True
        Else
            CheckStatus = False
        End If

        Dim ShopsDt As New DataTable
        ShopsDt = grdShops.DataSource
        ' Commits any pending row edits before the check column is overwritten.
        ShopsDt.AcceptChanges()
        Dim LoopCnt As Integer = ShopsDt.Rows.Count
        For i As Integer = 0 To LoopCnt - 1
            ShopsDt.Rows(i)(0) = CheckStatus
        Next
    End Sub

End Class
