' Builds a plain-text sales invoice, 40 columns wide, for one sale in one shop. GetOposInvoice
' runs a stored procedure and reads header, payment and footer fields from the first returned row
' only. It prints every returned row as an item line and adds up the totals in the same loop,
' collecting the text in one StringBuilder. Any failure in GetOposInvoice gives an empty string
' instead of an exception. The private helper reads a sale's date with a text query, and its
' errors reach the caller.
Imports Model
Imports Utility
Imports System.Text
Imports System.Data.SqlClient

Partial Public Class SaleAndReturnDAL


    ''' <summary>
    ''' Gets Invoices in Oposition to Print in Common Invoice.
    ''' </summary>
    ''' <param name="intShopId">Shop Id</param>
    ''' <param name="intSaleIdForInvoiceNo">Sale Id</param>
    ''' <returns>Invoice text ready to print</returns>
    Public Function GetOposInvoice(ByVal intShopId As Integer, ByVal intSaleIdForInvoiceNo As Integer) As String
        Try

            ' The connection is never opened here; SqlDataAdapter.Fill opens a closed connection
            ' itself and closes it again when it finishes.
            Dim connOposInvoice As New SqlConnection(SQLHelper.CON_STR)
            Dim cmdOposInvoice As New SqlCommand

            cmdOposInvoice.CommandType = CommandType.StoredProcedure
            cmdOposInvoice.CommandText = "spSalesInvoiceNew"
            cmdOposInvoice.Connection = connOposInvoice

            'Increases the command timeout for huge data number of records
            cmdOposInvoice.CommandTimeout = 2000

            ' Both IDs are passed as text in NVarChar parameters, so the single integers are
            ' converted with ToString below.
            cmdOposInvoice.Parameters.Add("@Flag", SqlDbType.Int)
            cmdOposInvoice.Parameters.Add("@SalesIds", SqlDbType.NVarChar, 1000)
            cmdOposInvoice.Parameters.Add("@ShopIds", SqlDbType.NVarChar, 1000)

            cmdOposInvoice.Parameters("@Flag").Value = 1
            cmdOposInvoice.Parameters("@SalesIds").Value = intSaleIdForInvoiceNo.ToString()
            cmdOposInvoice.Parameters("@ShopIds").Value = intShopId.ToString()

            Dim daRegInvoice As New SqlDataAdapter(cmdOposInvoice)
            Dim dtRegInvoice As New DataTable("GetRecords")
            daRegInvoice.Fill(dtRegInvoice)
            cmdOposInvoice.Dispose()
            cmdOposInvoice = Nothing

            Dim strBuild As New StringBuilder
            Dim tempString As String = String.Empty

            With dtRegInvoice

                ' An empty result gives the same empty string as a failure, so callers cannot tell
                ' the two cases apart.
                If .Rows.Count <= 0 Then
                    Return String.Empty
                End If

                'Insert the Invoice Caption on top!
                tempString = .Rows(0)("Invoice_Caption").ToString
                ' Math.Round on a Double rounds halves to even: a 31-character caption gives 4.5
                ' and 4 spaces, a 29-character one gives 5.5 and 6. Text of 40 or more
                ' characters gets no leading spaces.
                tempString = Space(Math.Max(0, Math.Round((40 - tempString.Length) / 2, 0))) + tempString.ToString
                strBuild.AppendLine(tempString)

                'Insert the Invoice Company Name!
                tempString = .Rows(0)("Invoice_Company_Name").ToString.Trim
                ' Only the company name is trimmed, so spaces around the caption or address count
                ' toward their centring.
                tempString = Space(Math.Max(0, Math.Round((40 - tempString.Length) / 2, 0))) + tempString.ToString
                strBuild.AppendLine(tempString)

                'Insert the Supplier Address to the invoice!
                tempString = .Rows(0)("Address").ToString
                tempString = Space(Math.Max(0, Math.Round((40 - tempString.Length) / 2, 0))) + tempString.ToString
                strBuild.AppendLine(tempString)

                strBuild.AppendLine(String.Empty)

                'Insert the POS code and the mode of payment!
                tempString = "Pos: " + .Rows(0)("pos_code").ToString
                ' PadLeft right-aligns the MOP text so the line ends at column 40: "Pos: 12" is 7
                ' characters, so the MOP part is padded to 33. If the left part passes 40
                ' characters, the width goes negative and PadLeft throws, and the Catch returns an
                ' empty invoice.
                tempString += ("MOP : " + .Rows(0)("MOP").ToString).PadLeft(40 - tempString.Length, Space(1))
                strBuild.AppendLine(tempString)

                'Insert the Invoice Number!
                tempString = "Invoice No: " + .Rows(0)("sale_id").ToString
                strBuild.AppendLine(tempString)

                'Insert the Date!
                tempString = "Date: " + .Rows(0)("sale_date").ToString
                strBuild.AppendLine(tempString)

                'Insert the Customer Information
                tempString = "Customer Name: " + .Rows(0)("cust_name").ToString
                strBuild.AppendLine(tempString)

                'First Line
                tempString = String.Empty.PadLeft(40, "-")
                strBuild.AppendLine(tempString)

                tempString = "Sr. Products"
                ' "Sr. Products" is 12 characters, so "Amount" is padded to 28 and ends at column
                ' 40, above the item amounts.
                tempString += "Amount".PadLeft((40 - tempString.Length), Space(1))
                strBuild.AppendLine(tempString)

                tempString = String.Empty.PadLeft(40, "-")
                strBuild.AppendLine(tempString)

                ' Gross, product discount and VAT are summed over all rows. Customer discount,
                ' adjustment and market discount are overwritten on each row, so the last row's
                ' value is used.
                Dim dblGrossAmout As Double = 0
                Dim dblDiscount As Double = 0
                Dim dblCustomerDiscount As Double = 0
                Dim dblAdjustmentAmt As Double = 0
                Dim dblMarketDiscount As Double = 0
                Dim dblVat As Double = 0
                Dim intSrNo As Integer = 1
                For Each DRow As DataRow In .Rows

                    ' The serial number is padded to 4 characters plus a space, so item names
                    ' start at column 6. The text is cut to 30 characters, which leaves at least
                    ' 10 columns for the amount.
                    tempString = intSrNo.ToString.PadRight(4, Space(1)) + " " + DRow("item_name").ToString
                    If tempString.Length > 30 Then
                        tempString = tempString.ToString.Substring(0, 30)
                    End If

                    'Gross Amount Calculations!
                    dblGrossAmout += DRow("qty") * DRow("unit_price")

                    'Discount
                    dblDiscount += DRow("product_discount_amount")

                    'Customer Discount!
                    dblCustomerDiscount = DRow("mem_discount_amount")

                    'Adjustment Amount
                    dblAdjustmentAmt = DRow("adjustment_amount")

                    'Market discount amount
                    dblMarketDiscount = DRow("mark_discount")

                    'Vat amount
                    dblVat += DRow("pro_vat") * DRow("qty")

                    'Line amount!
                    tempString += Val(DRow("qty") * DRow("unit_price")).ToString.PadLeft(40 - tempString.Length, Space(1))
                    ' The line amount, qty times unit_price, was right-aligned so it ends at
                    ' column 40. The late-bound arithmetic on the row values throws on DBNull or
                    ' non-numeric data, and the Catch then returns an empty string.
                    strBuild.AppendLine(tempString)

                    ' The "@ price X qty" detail line is only printed when more than one unit was
                    ' sold.
                    If Val(DRow("qty")) > 1 Then
                        strBuild.AppendLine("      @ " + DRow("unit_price").ToString + " X " + DRow("qty").ToString)
                    End If

                    intSrNo += 1

                Next

                tempString = String.Empty.PadLeft(40, "-")
                strBuild.AppendLine(tempString)

                ' Gross Total is shown only when some discount, adjustment or VAT is non-zero.
                ' When they are all zero, Net Total already equals gross, so it would repeat the
                ' same number.
                If dblDiscount + dblCustomerDiscount + dblAdjustmentAmt + dblMarketDiscount + dblVat <> 0 Then

                    tempString = Space(15) + "Gross Total:"
                    tempString += dblGrossAmout.ToString.PadLeft((40 - tempString.Length), Space(1))
                    strBuild.AppendLine(tempString)

                    tempString = String.Empty.PadLeft(40, "-")
                    strBuild.AppendLine(tempString)

                End If

                If dblDiscount <> 0 Then
                    tempString = Space(15) + "Discount:"
                    tempString += dblDiscount.ToString.PadLeft((40 - tempString.Length), Space(1))
                    strBuild.AppendLine(tempString)
                End If

                If dblCustomerDiscount <> 0 Then
                    tempString = Space(15) + "Customer Disc:"
                    tempString += dblCustomerDiscount.ToString.PadLeft((40 - tempString.Length), Space(1))
                    strBuild.AppendLine(tempString)
                End If

                If dblAdjustmentAmt <> 0 Then
                    tempString = Space(15) + "Adjustment:"
                    tempString += dblAdjustmentAmt.ToString.PadLeft((40 - tempString.Length), Space(1))
                    strBuild.AppendLine(tempString)
                End If

                If dblMarketDiscount <> 0 Then
                    tempString = Space(15) + "Marketing Disc:"
                    tempString += dblMarketDiscount.ToString.PadLeft((40 - tempString.Length), Space(1))
                    strBuild.AppendLine(tempString)
                End If


                ' VAT is printed when non-zero, but it is not part of the Net Total below.
                If dblVat <> 0 Then
                    tempString = Space(15) + "VAT:"
                    tempString += dblVat.ToString.PadLeft((40 - tempString.Length), Space(1))
                    strBuild.AppendLine(tempString)
                End If

                tempString = Space(15) + "Net Total:"
                ' Net = gross - product discount + adjustment - market discount - customer
                ' discount. For example, 100 - 5 + 2 - 3 - 4 = 90; VAT is left out.
                tempString += (dblGrossAmout - dblDiscount + dblAdjustmentAmt - dblMarketDiscount - dblCustomerDiscount).ToString.PadLeft((40 - tempString.Length), Space(1))
                strBuild.AppendLine(tempString)

                tempString = Space(15) + "Cash:"
                ' Cash and Balance are printed as stored in the first row, not computed from the
                ' totals above.
                tempString += .Rows(0)("cust_cash").ToString.PadLeft((40 - tempString.Length), Space(1))
                strBuild.AppendLine(tempString)

                tempString = Space(15) + "Balance:"
                tempString += .Rows(0)("cust_bal").ToString.PadLeft((40 - tempString.Length), Space(1))
                strBuild.AppendLine(tempString)

                'Closing Line
                tempString = String.Empty.PadLeft(40, "-")
                strBuild.AppendLine(tempString)

                strBuild.AppendLine("Sales Person: " + .Rows(0)("saleperson").ToString)

                strBuild.AppendLine(.Rows(0)("footer_1").ToString)
                strBuild.AppendLine(.Rows(0)("footer_2").ToString)

                ' intSrNo is reused here as a plain counter, adding six empty lines after the
                ' footers.
                For intSrNo = 0 To 5
                    strBuild.AppendLine("")
                Next

            End With

            Return strBuild.ToString

        Catch ex As Exception
            ' Any exception, whether from the database, a missing column or a padding width,
            ' yields an empty string.
            Return String.Empty
        End Try

    End Function

#Region "Newly Added Functions"
    Private Function GetSaleInvoiceDateTime(ByVal objSR As SaleAndReturn) As Date
        Try
            ' Reads one sale's date. The sale and shop IDs are concatenated straight into the SQL
            ' text, and the single scalar the query returns is handed back as a Date.
            Dim strQuery As String = "Select tblSales.Sale_date AS [Sale Date]  " & _
            "FROM tblSales  " & _
            "WHERE tblSales.Sale_id = " & objSR.SaleID & " " & _
            "AND tblSales.shop_id = " & objSR.Shop.ShopID

            Return SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strQuery, Nothing)
        Catch ex As Exception
            ' Errors are rethrown, so this helper fails loudly, unlike GetOposInvoice, which
            ' swallows them.
            Throw ex
        End Try
    End Function

#End Region

End Class
