' Defines column-index enumerations for the goods-received form's master and detail grids and
' handles a small retail-percentage panel. The percentage box accepts only digits, backspace and a
' single decimal point. Pressing Enter marks up the current detail row's gross rate by that
' percentage and writes the result into the retail price column. Escape hides the panel without
' changing the grid, and both keys clear the box.
Imports Utility.RptProductProductionRawMaterials
Imports System.Transactions
Imports Utility.Filters
Imports DAL.ModMain
Imports Utility.ModUtlGlobalFunctions
Imports Zenbevel.ZenbevelExceptions
Imports SMS
Imports Zenbevel.ModPayment

Partial Public Class frmGRN
    Inherits System.Windows.Forms.Form
    Implements IGeneral, Utility.IReportsInterface

#Region "Enumerations for the Grid of Master and Details"

    Private Enum EnumAllGrid
        invoice_id
        Invoice_No
        Invoice_Date
        Qty
        shop_id
        supplier_id
        Invoice_Amount
        payment_mode
        due_date
        bill_no
        bill_date
        batch_no
        adjustment_amount
        supp_account_id
        po_id
        sales_tax
        GRN_Comment
        PO
        transaction_type
        LoadingExp
        FreightExp
        OtherExp
        IsAssembly
        SupplierName
    End Enum

    ''' <summary>
    ''' Member order gives each detail column's zero-based position, so R_Price is 8 and GrossRate
    ''' is 11. Inserting or reordering members shifts the columns that GetValue and SetValue read
    ''' and write.
    ''' </summary>
    Private Enum EnumDtlGrid

        Transaction_Date
        Product_Item_ID
        product_id
        Product_Code
        Product_Name
        Size
        Combination
        Unit
        R_Price
        QtyPerUnit
        RP_Unit
        GrossRate
        DiscPercent
        Disc_Amt
        STPercent
        ST_Amt
        N_Rate
        Total_OtherExpance_PU
        Net_Cost_PU
        Order_Qty
        Received_Qty
        Bal_Qty
        Pack_Qty
        Total_Amount
        Sampling
        Scheme
        FOC
        Total_Qty
        Cost_Price
        Unit_Qty
        Product_Batch_No
        Expiry_Date
        Comments
        Delete
        FOC_Qty
        Product_Cost_Type
        Tax_At_Retail_Price
        Count
    End Enum


#End Region

    Private Sub txt_Percentage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Percentage.KeyPress
        Try
            ' Order matters here: every non-digit is rejected first, then backspace is re-allowed,
            ' and a dot is re-allowed only while the text has none.
            If Char.IsDigit(e.KeyChar) = False Then e.Handled = True
            If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Back) Then e.Handled = False
            If (e.KeyChar = ".") And (Me.txt_Percentage.Text.IndexOf(".") = -1) Then e.Handled = False
        Catch ex As Exception
        End Try
    End Sub
    Private Sub txt_Percentage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Percentage.KeyDown
        Dim tot_amt As Double
        Try
            If e.KeyCode = Keys.Enter Then
                ' An empty box leaves the panel open and the grid untouched. A lone "." fails
                ' conversion and is reported through the error message.
                If Me.txt_Percentage.Text <> "" Then
                    Me.Retailprice_Panel.Visible = False
                    ' With a gross rate of 200 and a percentage of 15, this gives 30, and the next
                    ' line makes it 230 for R_Price.
                    tot_amt = Convert.ToDouble(grdDtlRecords.GetValue(EnumDtlGrid.GrossRate).ToString) * Convert.ToDouble(Me.txt_Percentage.Text) / 100
                    tot_amt = Convert.ToDouble(grdDtlRecords.GetValue(EnumDtlGrid.GrossRate).ToString) + tot_amt
                    grdDtlRecords.SetValue(EnumDtlGrid.R_Price, tot_amt)
                    grdDtlRecords.Refresh()
                    CType(grdDtlRecords, Control).Update()
                    grdDtlRecords.UpdateData()
                    txt_Percentage.Text = ""
                End If
            ElseIf e.KeyCode = Keys.Escape Then
                Me.Retailprice_Panel.Visible = False
                txt_Percentage.Text = ""
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
