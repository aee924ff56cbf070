' Counts one shop's sale line items that fall on or before the delete-up-to date chosen on the
' form. Three queries are chained: the last sale ID on or before that date, that sale's highest
' line item ID, then a count of the shop's line items up to that ID.
Imports System.Data.SqlClient
Imports DAL
Imports Utility
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports Model
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Partial Public Class frmDeleteTransactions
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    ''' <summary>
    ''' Any exception is passed on to the caller, so a zero count means no items.
    ''' </summary>
    Private Function GetSaleShopWise(ByVal ShopID As Int32) As Double
        Dim dr As SqlDataReader
        Dim shopSale As Double
        Dim shopNo As Integer
        Dim saleDtlID As Long
        Dim saleID As Long
        Dim str As String
        Dim dalReports As New DALReports
        Try
            shopNo = ShopID
            Application.DoEvents()
            ' Highest sale ID dated on or before the cutoff; ISNULL turns an empty result into 0.
            str = "Select ISNULL(Max(sale_id),0) As [Sale ID] from tblSales where  sale_date<= '" & Format(dtpDeleteUpTo.Value, DATE_FORMAT) & "'"
            str = str & " AND dbo.tblSales.shop_id = " & shopNo
            dr = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, str, Nothing)
            If dr.HasRows Then
                While dr.Read
                    saleID = dr("Sale ID")
                    Application.DoEvents()
                End While
            End If
            dr.Close()
            ' Highest line item of that sale, e.g. sale 57 whose items end at ID 310.
            str = "Select ISNULL(Max(sale_line_item_id),0) as [Sale Dtl ID] from tblSalesLineItems  where sale_id=" & saleID & ""
            str = str & " AND shop_id = " & shopNo
            dr = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, str, Nothing)
            If dr.HasRows Then
                While dr.Read
                    saleDtlID = dr("Sale Dtl ID")
                    Application.DoEvents()
                End While
            End If
            dr.Close()
            ' Counts every item of the shop with ID up to that bound, so with 310 it also counts
            ' items from earlier sales.
            str = "SELECT ISNULL(COUNT(sale_line_item_id),0) from tblSalesLineItems where sale_line_item_id <= " & saleDtlID & ""
            str = str & " AND shop_id = " & shopNo
            shopSale = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, str, Nothing)
            Return shopSale
        Catch ex As Exception
            ' A bare Throw rethrows while keeping the original stack trace.
            Throw
        End Try
    End Function

End Class
