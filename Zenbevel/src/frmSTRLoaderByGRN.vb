Imports System.Windows.Forms
''' <summary>
''' Picks a purchase GRN received at the source shop of frmMasterSTROneToOne and hands its SKUs back
''' through Tag as the STR working table of that screen: its columns in the order of its GridCols,
''' the GRN quantity as the destination shop's STR quantity, and the GRN's Batch No last.
''' </summary>
Public Class frmSTRLoaderByGRN

    ''' <summary>
    ''' The source shop for both GetGRNList and GetGRNItems. It stays 0 when the parameterless
    ''' constructor is used.
    ''' </summary>
    Private _ShopID As Integer = 0
    Private _ShopCode As String = ""

    ''' <summary>
    ''' These are the positions of the columns GetGRNList returns. ApplyGridSettings and btnOK_Click
    ''' read cells by these indexes, so the list's column order must match.
    ''' </summary>
    Public Enum EnumGridHelp
        BatchNo
        InvoiceNo
        GRNDate
        Supplier
        Quantity
    End Enum

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' intShopID: the source shop whose GRNs are listed. strShopCode: the destination shop's code,
    ''' which names its quantity columns.
    ''' </summary>
    Public Sub New(ByVal intShopID As Integer, ByVal strShopCode As String)
        ' Me.New runs InitializeComponent before the shop fields are set.
        Me.New()
        _ShopID = intShopID
        _ShopCode = strShopCode
    End Sub

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "")
        Try
            Me.grdHelp.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
            For Each objcol As Janus.Windows.GridEX.GridEXColumn In Me.grdHelp.RootTable.Columns
                ' All formats are cleared first, and then only the date column gets one.
                objcol.FormatString = String.Empty
            Next
            Me.grdHelp.RootTable.Columns(EnumGridHelp.GRNDate).FormatString = gstrDisplayDateFormat
            ' The total row turned on above shows this sum of the GRN quantities.
            Me.grdHelp.RootTable.Columns(EnumGridHelp.Quantity).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, Me.grdHelp.Name, Me.grdHelp, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub frmSTRLoaderByGRN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The default range runs from one month back up to today by the workstation clock. The
            ' search then runs at once, so the list is filled on open.
            Me.dtpStart.Value = Date.Today.AddMonths(-1)
            Me.dtpEnd.Value = Date.Today
            btnSearch_Click(Nothing, Nothing)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            ' The source is cleared and the structure dropped before rebinding, so
            ' RetrieveStructure builds columns from the new list. ApplyGridSettings comes after it
            ' because it addresses those columns.
            Me.grdHelp.DataSource = Nothing
            Me.grdHelp.ClearStructure()
            Me.grdHelp.DataSource = New DAL.STROneToOneDAL().GetGRNList(_ShopID, Me.dtpStart.Value, Me.dtpEnd.Value)
            Me.grdHelp.RetrieveStructure()
            ApplyGridSettings()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub grdHelp_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdHelp.DoubleClick
        btnOK_Click(sender, e)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' This rejects the case of no current row and also non-record rows such as the total
            ' row.
            If Me.grdHelp.GetRow Is Nothing OrElse Me.grdHelp.GetRow.RowType <> Janus.Windows.GridEX.RowType.Record Then
                ShowInformationMessage("Select a GRN to load.")
                Exit Sub
            End If
            ' Prefixing "" turns a null cell into an empty string before the lookup.
            Dim strBatchNo As String = "" & Me.grdHelp.GetRow.Cells(EnumGridHelp.BatchNo).Value
            Dim dtItems As DataTable = New DAL.STROneToOneDAL().GetGRNItems(_ShopID, strBatchNo)
            If dtItems.Rows.Count = 0 Then
                ShowInformationMessage("The GRN has no products to load.")
                Exit Sub
            End If
            ' Tag carries the table back to the caller alongside DialogResult OK. Cancel and the
            ' early exits leave Tag unassigned.
            Me.Tag = BuildSTRTable(dtItems, strBatchNo)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The GRN's SKUs as frmMasterSTROneToOne's working table. The source and destination balances
    ''' are filled by that screen.
    ''' </summary>
    Private Function BuildSTRTable(ByVal dtItems As DataTable, ByVal strBatchNo As String) As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("Sr No", GetType(Integer))
        dt.Columns.Add("Product_Pic", GetType(String))
        dt.Columns.Add("PrdCode", GetType(String))
        dt.Columns.Add("PrdName", GetType(String))
        dt.Columns.Add("PrdItemID", GetType(Integer))
        dt.Columns.Add("SizeCode", GetType(String))
        dt.Columns.Add("SizeName", GetType(String))
        dt.Columns.Add("SizeID", GetType(Integer))
        dt.Columns.Add("ColorID", GetType(Integer))
        dt.Columns.Add("ColorCode", GetType(String))
        dt.Columns.Add("ColorName", GetType(String))
        dt.Columns.Add("Source Qty", GetType(Double))
        dt.Columns.Add(_ShopCode, GetType(Double))
        dt.Columns.Add(_ShopCode & "-Prev Bal", GetType(Double))
        dt.Columns.Add("Total Order Qty", GetType(Double))
        dt.Columns.Add("Src.Bal Qty", GetType(Double))
        dt.Columns.Add("Batch No", GetType(String))

        For Each drItem As DataRow In dtItems.Rows
            Dim dr As DataRow = dt.NewRow
            ' Sr No counts from 1, because Rows.Count is 0 before the first Add.
            dr("Sr No") = dt.Rows.Count + 1
            dr("Product_Pic") = drItem("Product_Pic").ToString
            dr("PrdCode") = drItem("Product_number").ToString
            dr("PrdName") = drItem("Item_Name").ToString
            dr("PrdItemID") = drItem("Product_Item_ID")
            dr("SizeCode") = drItem("SizeCode").ToString
            dr("SizeName") = drItem("SizeName").ToString
            dr("SizeID") = drItem("Size_ID")
            dr("ColorID") = drItem("Combinition_ID")
            dr("ColorCode") = drItem("ColorCode").ToString
            dr("ColorName") = drItem("ColorName").ToString
            dr("Source Qty") = 0
            ' Val turns a null or non-numeric quantity into 0. A quantity of "12" becomes 12 here,
            ' and Total Order Qty below copies it, so it is also 12.
            dr(_ShopCode) = Val("" & drItem("Quantity"))
            dr(_ShopCode & "-Prev Bal") = 0
            dr("Total Order Qty") = dr(_ShopCode)
            dr("Src.Bal Qty") = 0
            dr("Batch No") = strBatchNo
            dt.Rows.Add(dr)
        Next
        Return dt
    End Function

End Class
