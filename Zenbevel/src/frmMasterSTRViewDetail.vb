' Shows one master STR record read-only: header fields, a product grid with per-shop order and
' balance columns, and a delivery grid. On Load, GetAllRecords fills the header controls, and
' MergeSTRProductAndShops pulls the product, shop and shop-quantity tables from the DAL. It widens
' the product table with three columns per shop plus two totals, fills them by a keyed lookup,
' binds it and calls ApplyGridSettings. FillGrid_DeliveryMedia then binds the second grid, and
' SetNavigationButtons disables the edit buttons. Every query keys on intMaster_STRID, so the
' two-argument constructor must set it before Load runs.
Imports System.Data.SqlClient
Imports Model
Imports DAL.DatabaseHelper
Imports Utility.Utility

Public Class frmMasterSTRViewDetail : Implements Utility.IGeneral

#Region "Variables"

    Dim dtShop As DataTable
    Dim dtProductHelp As New DataTable

    Dim objModel As STROneToOne
    ''' <summary>
    ''' Stores the Master_STR ID
    ''' </summary>
    ''' <remarks></remarks>
    Dim intMaster_STRID As Integer
    ''' <summary>
    ''' Stores the STR Mode selected by the user
    ''' </summary>
    ''' <remarks></remarks>
    Dim vSTRMode As String
#End Region

#Region "Enumers"
    ''' <summary>
    ''' if u add any columns on the grid please do changed 
    ''' the column seq here also 
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum GridCols
        ''' <summary>
        ''' The ordinal of each name is used as a column index into the grid built by
        ''' RetrieveStructure, so the order must match the columns returned by Get_STR_ProductInfo.
        ''' The enum has 11 names, so the per-shop column triples always start at index 11.
        ''' </summary>
        Sr_No
        STR_ProductDataID
        STR_MasterID
        Item_Name
        Product_Code
        Size_Code
        Size
        Comb_Code
        Combinition
        Source_Bal
        Prod_Item_ID
    End Enum
#End Region

#Region "Grid Settings"

    ''' <summary>
    ''' Expected column layout: 11 fixed product columns, then a triple per shop (shop ID, order qty
    ''' named by the shop, prev bal), then Total Order Qty and Src.Bal Qty last. It must run after
    ''' RetrieveStructure, since it indexes the columns that call creates.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplyGridSettings

        grdAllRecords.RootTable.Columns(GridCols.Sr_No).Caption = "Sr No"
        grdAllRecords.RootTable.Columns(GridCols.Item_Name).Caption = "Product Name"
        grdAllRecords.RootTable.Columns(GridCols.Product_Code).Caption = "Code"
        grdAllRecords.RootTable.Columns(GridCols.Comb_Code).Caption = "Combinition"
        grdAllRecords.RootTable.Columns(GridCols.Size_Code).Caption = "Size"
        ' In Many to One mode the single fixed balance column is labelled as the destination's
        ' balance rather than the source's.
        If vSTRMode = "Many to One" Then
            grdAllRecords.RootTable.Columns(GridCols.Source_Bal).Caption = "Dest Bal"
        Else
            grdAllRecords.RootTable.Columns(GridCols.Source_Bal).Caption = "Source Bal"
        End If

        grdAllRecords.RootTable.Columns(GridCols.Prod_Item_ID).Visible = False
        grdAllRecords.RootTable.Columns(GridCols.Size).Visible = False
        grdAllRecords.RootTable.Columns(GridCols.Combinition).Visible = False
        grdAllRecords.RootTable.Columns(GridCols.STR_MasterID).Visible = False
        grdAllRecords.RootTable.Columns(GridCols.STR_ProductDataID).Visible = False

        ' The decimal places follow gintQtyRound: 0 gives "###,###,##0", 2 gives "###,###,##0.00".
        ' Sum makes the grid total row show the column total in the same format.
        grdAllRecords.RootTable.Columns(GridCols.Source_Bal).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(GridCols.Source_Bal).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(GridCols.Source_Bal).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(GridCols.Source_Bal).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far


        'this code is for edit record from modes and prod and current balance also added here
        'now add the total column to grid
        grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 2).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
        ' Counting from the end, Count - 2 is Total Order Qty and Count - 1 is Src.Bal Qty, the
        ' two columns MergeSTRProductAndShops appends last, so both get the quantity format and a
        ' summed total.
        grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 2).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 2).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 2).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far

        grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
        grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
        grdAllRecords.RootTable.Columns(grdAllRecords.RootTable.Columns.Count - 1).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far

        ' Walks one shop triple per step. With two shops there are 11 + 6 + 2 = 19 columns, so the
        ' bound is 16 and intCols takes 11 and 14. The - 3 bound keeps the two trailing totals
        ' out, and with no shops (13 columns, bound 10) the loop never runs.
        For intCols As Integer = System.Enum.GetNames(GetType(GridCols)).Length To grdAllRecords.RootTable.Columns.Count - 3 Step 3
            ' intCols is the shop ID column, which is only a key and holds no values, so it is
            ' hidden.
            grdAllRecords.RootTable.Columns(intCols).Visible = False

            ' intCols + 2 is the previous balance column; every shop's copy gets the same caption,
            ' and the shop it belongs to is shown by the order column before it.
            grdAllRecords.RootTable.Columns(intCols + 2).Caption = "Prev Bal"
            grdAllRecords.RootTable.Columns(intCols + 2).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(intCols + 2).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(intCols + 2).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(intCols + 2).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far

            'next column show the order qty
            grdAllRecords.RootTable.Columns(intCols + 1).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(intCols + 1).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            grdAllRecords.RootTable.Columns(intCols + 1).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(intCols + 1).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far

        Next

        ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords)


    End Sub


#End Region

#Region "Data Access"

    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplySecurity

    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillCombos

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillModel

    End Sub

    ''' <summary>
    ''' Loads the header from the first returned row. With no row the header controls keep their
    ''' current values, and a null Include_Ordered_Qty leaves the check box unchanged.
    ''' </summary>
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.IGeneral.GetAllRecords
        Dim vMasterSTRView As New Model.MasterSTRView
        Dim vSTRMasterViewDAL As New DAL.STRMasterViewDAL
        Dim dtMasterSTRData As DataTable

        vMasterSTRView.Master_STRID = intMaster_STRID

        dtMasterSTRData = vSTRMasterViewDAL.Get_STR_MasterInfo(vMasterSTRView)

        If dtMasterSTRData.Rows.Count > 0 Then
            txtMasterSTRNo.Text = intMaster_STRID
            dtpSTR.Value = dtMasterSTRData.Rows(0)("str_date")
            txtMasterSTRRef.Text = dtMasterSTRData.Rows(0)("str_name")
            txtSourceShop.Text = dtMasterSTRData.Rows(0)("shop_name")
            If Not IsDBNull(dtMasterSTRData.Rows(0)("Include_Ordered_Qty")) Then
                chkIncludeSource.Checked = dtMasterSTRData.Rows(0)("Include_Ordered_Qty")
            End If
        End If
    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.IsValidate
        Return True
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ReSetControls

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Save

    End Function
    Public Sub SetButtonImages() Implements Utility.IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements Utility.IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Mode is ignored: all nine listed buttons are disabled. btnExit is not touched, so Exit and
    ''' Ctrl+X still close the form while the Enabled checks in the key and click paths block every
    ''' other action.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.SetNavigationButtons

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

    Public Overloads Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Update

    End Function


    Private Function GetStr_ProductInfo() As DataTable
        Dim vMasterSTRView As New Model.MasterSTRView
        Dim vSTRMasterViewDAL As New DAL.STRMasterViewDAL
        Dim dtProductInfo As DataTable


        ' The product rows come back with the fixed GridCols columns plus Product_item_id and
        ' source_product_balance, which MergeSTRProductAndShops reads by name.
        vMasterSTRView.Master_STRID = intMaster_STRID

        dtProductInfo = vSTRMasterViewDAL.Get_STR_ProductInfo(vMasterSTRView)

        Return dtProductInfo

    End Function


    ''' <summary>
    ''' Returns one row per shop, and each row later becomes a column triple in the product table.
    ''' </summary>
    Private Function GetStr_ShopInfo() As DataTable
        Dim vMasterSTRView As New Model.MasterSTRView
        Dim vSTRMasterViewDAL As New DAL.STRMasterViewDAL
        Dim dtProductInfo As DataTable

        'added a constraint on shop id col
        'only unique shop available in parent table.
        Dim PKSHOPID As UniqueConstraint
        vMasterSTRView.Master_STRID = intMaster_STRID
        dtProductInfo = vSTRMasterViewDAL.Get_STR_ShopInfo(vMasterSTRView)

        ' Makes Shop_ID the primary key; Constraints.Add throws if the DAL returns the same shop
        ' twice, so a shop can never get two column triples.
        PKSHOPID = New UniqueConstraint("ShopID", dtProductInfo.Columns("Shop_ID"), True)
        dtProductInfo.Constraints.Add(PKSHOPID)
        Return dtProductInfo

    End Function

    Private Function GetStr_ShopQty() As DataTable
        Dim vMasterSTRView As New Model.MasterSTRView
        Dim vSTRMasterViewDAL As New DAL.STRMasterViewDAL
        Dim dtProductInfo As DataTable

        vMasterSTRView.Master_STRID = intMaster_STRID

        dtProductInfo = vSTRMasterViewDAL.Get_STR_ShopQty(vMasterSTRView)

        Dim vColumns(1) As DataColumn
        vColumns(0) = dtProductInfo.Columns("Product_Item_ID")
        vColumns(1) = dtProductInfo.Columns("Shop_ID")
        ' The composite primary key (Product_Item_ID, Shop_ID) is what lets
        ' MergeSTRProductAndShops call Rows.Find with a two-value key; a duplicate pair makes
        ' Constraints.Add throw.
        dtProductInfo.Constraints.Add("PK", vColumns, True)
        Return dtProductInfo

    End Function

    ''' <summary>
    ''' Widens the product table into a product-by-shop matrix, fills order and previous balance per
    ''' cell, computes row totals, then binds the grid and applies its settings. It must run after
    ''' its three fetches, and the grid settings depend on the column order built here.
    ''' </summary>
    Private Function MergeSTRProductAndShops() As DataTable
        Dim dtProduct As DataTable = GetStr_ProductInfo()
        Dim dtShop As DataTable = GetStr_ShopInfo()
        Dim dtShopQty As DataTable = GetStr_ShopQty()
        Dim DcShopid, DcShopOrder, DcPrevBal, DcTotalOrdQty, DcSrcBalQty As DataColumn
        Dim DrProdQty As DataRow
        Dim dtMerge As DataTable
        'merge both tables product table wuth shop tables
        'add shop ids as new column and add the order qty
        'of the product from shopQty table

        For intRowCount = 0 To dtShop.Rows.Count - 1 'it contain shop info
            ' Each shop adds three columns in this order: an Int32 column named by the Shop_ID
            ' text, a Double order column named by the shop name, and a Double column named "<shop
            ' name>-Prev Bal". Two shops with the same name make Columns.Add throw.
            DcShopid = New DataColumn
            DcShopOrder = New DataColumn
            DcPrevBal = New DataColumn
            DcShopid.DataType = GetType(System.Int32)
            DcShopOrder.DataType = GetType(System.Double)
            DcPrevBal.DataType = GetType(System.Double)
            DcShopid.ColumnName = dtShop.Rows(intRowCount)("Shop_ID").ToString
            dtProduct.Columns.Add(DcShopid)
            DcShopOrder.ColumnName = dtShop.Rows(intRowCount)("Shop_name").ToString
            dtProduct.Columns.Add(DcShopOrder)
            DcPrevBal.ColumnName = dtShop.Rows(intRowCount)("Shop_Name").ToString & "-Prev Bal"
            dtProduct.Columns.Add(DcPrevBal)

        Next
        DcTotalOrdQty = New DataColumn
        DcSrcBalQty = New DataColumn
        DcTotalOrdQty.DataType = GetType(System.Double)
        DcSrcBalQty.DataType = GetType(System.Double)
        DcTotalOrdQty.ColumnName = "Total Order Qty"
        DcSrcBalQty.ColumnName = "Src.Bal Qty"

        ' The totals are added only if the product query did not already return columns of these
        ' names, so the table never gets duplicates.
        If dtProduct.Columns.Contains("Total Order Qty") = False Then
            dtProduct.Columns.Add(DcTotalOrdQty)
        End If
        If dtProduct.Columns.Contains("Src.Bal Qty") = False Then
            dtProduct.Columns.Add(DcSrcBalQty)
        End If

        Dim sumFields(1) As String
        For intRowCount = 0 To dtProduct.Rows.Count - 1
            Dim dblTotalOrderQtyOrd As Double = 0
            'also set the serial no of grid
            dtProduct.Rows(intRowCount)("Sr_No") = intRowCount + 1
            ' Starts at 12, the order column of the first triple, and steps 3. The shop ID is read
            ' back from the name of the column before it (intCols - 1), and prev bal sits at
            ' intCols + 1. With two shops intCols takes 12 and 15.
            For intCols As Integer = System.Enum.GetNames(GetType(GridCols)).Length + 1 To dtProduct.Columns.Count - 3 Step 3
                sumFields = New String(1) {}
                sumFields(0) = dtProduct.Rows(intRowCount)("Product_item_id")
                sumFields(1) = dtProduct.Columns(intCols - 1).ColumnName
                ' Looks up the shop quantity row by product item ID and shop ID, the composite key
                ' set in GetStr_ShopQty.
                DrProdQty = dtShopQty.Rows.Find(sumFields)
                ' When a product has no row for a shop, its order and prev bal cells stay empty
                ' and nothing is added to the row total.
                If Not DrProdQty Is Nothing Then
                    dtProduct.Rows(intRowCount)(intCols) = DrProdQty("Order_Quantity")
                    'new column prev bal take from shop balance
                    dtProduct.Rows(intRowCount)(intCols + 1) = DrProdQty("Shop_Balance")

                    dblTotalOrderQtyOrd = dblTotalOrderQtyOrd + (DrProdQty.Item("Order_Quantity"))
                End If
            Next
            dtProduct.Rows(intRowCount)("Total Order Qty") = dblTotalOrderQtyOrd
            'now add the src bal qty 
            dtProduct.Rows(intRowCount)("Src.Bal Qty") = dtProduct.Rows(intRowCount)("source_product_balance") - dblTotalOrderQtyOrd
        Next
        ' Binding and RetrieveStructure come before ApplyGridSettings because that method indexes
        ' the columns the grid generates from this table.
        grdAllRecords.DataSource = dtProduct
        grdAllRecords.RetrieveStructure()
        ApplyGridSettings()

        Return dtMerge

    End Function

    ''' <summary>
    ''' Binds the delivery media rows for the same master STR to the second grid, letting the grid
    ''' generate its own columns.
    ''' </summary>
    Private Function FillGrid_DeliveryMedia() As DataTable

        Dim vMasterSTRView As New Model.MasterSTRView
        Dim vSTRMasterViewDAL As New DAL.STRMasterViewDAL
        Dim dtDeliveryMedia As DataTable

        vMasterSTRView.Master_STRID = intMaster_STRID

        dtDeliveryMedia = vSTRMasterViewDAL.Get_DeliveryMedia(vMasterSTRView)
        grdDelivery.DataSource = dtDeliveryMedia
        grdDelivery.RetrieveStructure()
    End Function


#End Region

#Region "Form Events"

    Public Sub New()

        ' This design required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Constructor function 
    ''' </summary>
    ''' <param name="Master_STRID">Stores Current Master_STR ID</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Master_STRID As Integer, ByVal STRMode As String)
        ' Me.New() runs InitializeComponent first, then the ID and mode are stored for Load to
        ' use.
        Me.New()

        intMaster_STRID = Master_STRID
        vSTRMode = STRMode
    End Sub

    Private Sub frmMasterSTRViewDetail_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' In VB "=" binds tighter than And, so each test means Ctrl held and that key pressed.
            ' Each action fires only when its button is enabled, and Ctrl+E does nothing.
            If (e.Control And e.KeyCode = Windows.Forms.Keys.S) Then
                If btnSave.Enabled = True Then
                    Save()
                End If
            ElseIf (e.Control And e.KeyCode = Windows.Forms.Keys.U) Then
                If btnUpdate.Enabled = True Then
                    Update()
                End If
            ElseIf (e.Control And e.KeyCode = Windows.Forms.Keys.D) Then
                If btnDelete.Enabled = True Then
                    Delete()
                End If
            ElseIf (e.Control And e.KeyCode = Windows.Forms.Keys.N) Then
                If btnNew.Enabled = True Then
                    ReSetControls()
                End If
            ElseIf (e.Control And e.KeyCode = Keys.E) Then
            ElseIf (e.Control And e.KeyCode = Keys.X) Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmMasterSTRViewDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' KeyPreview lets the form's KeyDown see shortcuts before the focused child control does.
        Me.KeyPreview = True
        ' The order matters: the header first, then the product matrix with its grid settings,
        ' then delivery, and buttons last. None of these steps re-reads the mode after
        ' ApplyGridSettings has used it.
        GetAllRecords()
        MergeSTRProductAndShops()
        FillGrid_DeliveryMedia()
        SetNavigationButtons(Utility.Utility.EnumDataMode.View)
        ' Only the label changes in Many to One mode; the data queries are the same for both
        ' modes.
        If vSTRMode = "Many to One" Then
            lblShop.Text = "Destination Shop"
        End If
    End Sub

    ''' <summary>
    ''' Serves six buttons and dispatches on the sender's Name; Cancel does nothing. The Finally
    ''' block clears objModel after every click, whether or not an error was shown.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnUpdate.Click, btnNew.Click, btnDelete.Click, btnCancel.Click, btnExit.Click
        Try
            Dim btnSender As Button = CType(sender, System.Windows.Forms.Button)

            If btnSender.Name = btnNew.Name Then
                ReSetControls()
            ElseIf btnSender.Name = btnSave.Name Then
                Save()
            ElseIf btnSender.Name = btnUpdate.Name Then
                Update()
            ElseIf btnSender.Name = btnDelete.Name Then
                Delete()
            ElseIf btnSender.Name = btnCancel.Name Then

            ElseIf btnSender.Name = btnExit.Name Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            objModel = Nothing
        End Try
    End Sub

    Private Sub frmMasterSTRViewDetail_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAllRecords.SelectionChanged
        ' The RowCount guard avoids calling GetRow on an empty grid. The three text boxes are
        ' filled by GridCols index, so they depend on the enum order matching the grid.
        If grdAllRecords.RowCount > 0 Then
            txtCode.Text = grdAllRecords.GetRow.Cells(GridCols.Product_Code).Text
            txtComb.Text = grdAllRecords.GetRow.Cells(GridCols.Comb_Code).Text
            txtSize.Text = grdAllRecords.GetRow.Cells(GridCols.Size_Code).Text
        End If
    End Sub

#End Region

End Class
