Imports Utility.Utility

''' <summary>
''' Item pick list of the controlled drug report (F1 or the help button in its product box). It
''' lists the items with their retail price, filtered as the user types in the search box by product
''' code or name. Choosing an item (OK, double click or Enter) keeps its Product Item ID, code and
''' name in rptControlDrugReport's shared fields, which the report reads.
''' </summary>
Public Class frmHelp

    Private dvItems As DataView

    Private Sub frmHelp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Icon = System.Drawing.Icon.FromHandle(CType(gobjMyImageListForOperationBar.Images("Zenbevel2"), System.Drawing.Bitmap).GetHicon)
        Catch ex As Exception
        End Try
        Try
            Dim dtItems As DataTable = New DAL.ProductDAL().GetProductHelpList(EnumProductHelpFor.ProductsDropDownWithRetailPrice, CBOCollectionDAL.GetServerDateTime().Date, gObjUserInfo.ShopInfo.ShopID, CStr(CInt(gObjUserInfo.GroupInfo.GroupType)))
            dvItems = New DataView(dtItems)
            grdItems.DataSource = dvItems
            For Each col As DataGridViewColumn In grdItems.Columns
                col.Visible = (col.Name = "Product Code" Or col.Name = "Product Name" Or col.Name = "Size" Or col.Name = "Combinition" Or col.Name = "Price")
            Next
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        If dvItems Is Nothing Then Exit Sub
        Dim strText As String = txtSearch.Text.Trim.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("*", "[*]")
        dvItems.RowFilter = IIf(strText = "", "", "[Product Code] LIKE '%" & strText & "%' OR [Product Name] LIKE '%" & strText & "%'")
    End Sub

    Private Sub ChooseItem()
        If grdItems.CurrentRow Is Nothing Then Exit Sub
        Dim drv As DataRowView = CType(grdItems.CurrentRow.DataBoundItem, DataRowView)
        rptControlDrugReport.product_item_id = CDec(drv("Product Item ID"))
        rptControlDrugReport.product_code = drv("Product Code").ToString()
        rptControlDrugReport.product_name = drv("Product Name").ToString()
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ChooseItem()
    End Sub

    Private Sub grdItems_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdItems.CellDoubleClick
        If e.RowIndex >= 0 Then ChooseItem()
    End Sub

    Private Sub grdItems_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles grdItems.KeyDown, txtSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            ChooseItem()
        ElseIf e.KeyCode = Keys.Down AndAlso sender Is txtSearch Then
            grdItems.Focus()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
