' Checks whether a sale or return may be saved, updated or deleted, creates new invoice numbers,
' and works out item prices and discounts. The three IsValidateFor methods follow the same
' pattern. They first ask CommonDAL whether the shop, POS and date allow a transaction. Then, for
' cash sales whose customer belongs to the selling shop, they reject any date on or before the
' customer's last closing from CustomerReceiptDAL. GetSKURate, GetSKUDiscountValue and
' GetMarketingDiscountValue read prices and active discount definitions from the database, and the
' two Calculate helpers turn a stored discount type and figure into an amount. GetSKUID and the
' cut-piece discount read cached tables held in Utility.gObjMyAppHashTable instead of querying the
' database.
Imports Model
Imports System.Data.SqlClient

Partial Public Class SaleAndReturnDAL

    ''' <summary>
    ''' Either returns True or throws; it never returns False, so callers must treat an exception as
    ''' the rejection. A new sale is checked against the SaleDateTime already on the object.
    ''' </summary>
    Function IsValidateForSave(ByVal ObjSaleAndReturn As SaleAndReturn) As Boolean
        Try
            Dim objDAL As New CommonDAL
            ' The return value is not read here, so any refusal from this check can only reach the
            ' caller as an exception.
            objDAL.checkTransactionAllowedOrNot(ObjSaleAndReturn.Shop.ShopID, ObjSaleAndReturn.UserInfo.POSCode, ObjSaleAndReturn.SaleDateTime)
            objDAL = Nothing
            If ObjSaleAndReturn.TransactionType = Utility.Utility.EnumSaleTransactionType.Cash Then

                ' The closing check runs only for cash sales where the customer's shop is the
                ' selling shop; every other sale passes after the allowance check.
                If ObjSaleAndReturn.CustomerShopID = ObjSaleAndReturn.Shop.ShopID Then
                    ' Only the date part is compared. If the last closing is on the 31st, a sale
                    ' at 15:00 on the 31st is rejected and a sale on the 1st of the next month
                    ' passes.
                    If ObjSaleAndReturn.SaleDateTime.Date <= (New CustomerReceiptDAL).GetLastClosing(ObjSaleAndReturn.Customer.MemberID, ObjSaleAndReturn.CustomerShopID) Then
                        Throw New Exception("Transaction Failed! Cusomer closing exists after the transaction date.")
                    End If
                End If
            End If
            Return True
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' An edit is checked twice: once at the invoice's stored date and once at the edited date. A
    ''' change must therefore be allowed at both the original posting date and the new one.
    ''' </summary>
    Function IsValidateForUpdate(ByVal ObjSaleAndReturn As SaleAndReturn) As Boolean
        Try
            Dim objDAL As New CommonDAL
            ' Keeps the caller's edited date so it can be put back after the stored date is
            ' borrowed for the first check.
            Dim _tmpSaleTime As DateTime = ObjSaleAndReturn.SaleDateTime
            If ObjSaleAndReturn.SaleID > 0 Then
                ' Replaces the date with the one GetSaleInvoiceDateTime returns for this SaleID,
                ' so the allowance check covers the existing invoice's date.
                ObjSaleAndReturn.SaleDateTime = GetSaleInvoiceDateTime(ObjSaleAndReturn)
                Try
                    objDAL.checkTransactionAllowedOrNot(ObjSaleAndReturn.Shop.ShopID, ObjSaleAndReturn.UserInfo.POSCode, ObjSaleAndReturn.SaleDateTime)
                Finally
                    ' Runs even when the check throws, so a failed validation still leaves the
                    ' caller's object holding its edited date.
                    ObjSaleAndReturn.SaleDateTime = _tmpSaleTime
                End Try
            End If
            ObjSaleAndReturn.SaleDateTime = _tmpSaleTime
            ' Second allowance check, this time on the date the user is changing the sale to.
            objDAL.checkTransactionAllowedOrNot(ObjSaleAndReturn.Shop.ShopID, ObjSaleAndReturn.UserInfo.POSCode, ObjSaleAndReturn.SaleDateTime)
            objDAL = Nothing
            If ObjSaleAndReturn.TransactionType = Utility.Utility.EnumSaleTransactionType.Cash Then

                If ObjSaleAndReturn.CustomerShopID = ObjSaleAndReturn.Shop.ShopID Then
                    ' The customer-closing rule is applied only to the edited date, not to the
                    ' stored one.
                    If ObjSaleAndReturn.SaleDateTime.Date <= (New CustomerReceiptDAL).GetLastClosing(ObjSaleAndReturn.Customer.MemberID, ObjSaleAndReturn.CustomerShopID) Then
                        Throw New Exception("Transaction Failed! Cusomer closing exists after the transaction date.")
                    End If
                End If
            End If
            ObjSaleAndReturn.SaleDateTime = _tmpSaleTime
            Return True
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' When SaleID is 0 or less, nothing is checked and the method returns True.
    ''' </summary>
    Function IsValidateForDelete(ByVal ObjSaleAndReturn As SaleAndReturn) As Boolean
        Try
            If ObjSaleAndReturn.SaleID > 0 Then
                ' Unlike the update check, the stored invoice date is not restored, so after this
                ' call the caller's object holds the date read from the database.
                ObjSaleAndReturn.SaleDateTime = GetSaleInvoiceDateTime(ObjSaleAndReturn)
                Dim objDAL As New CommonDAL
                objDAL.checkTransactionAllowedOrNot(ObjSaleAndReturn.Shop.ShopID, ObjSaleAndReturn.UserInfo.POSCode, ObjSaleAndReturn.SaleDateTime)
                objDAL = Nothing
                If ObjSaleAndReturn.TransactionType = Utility.Utility.EnumSaleTransactionType.Cash Then

                    If ObjSaleAndReturn.CustomerShopID = ObjSaleAndReturn.Shop.ShopID Then
                        If ObjSaleAndReturn.SaleDateTime.Date <= (New CustomerReceiptDAL).GetLastClosing(ObjSaleAndReturn.Customer.MemberID, ObjSaleAndReturn.CustomerShopID) Then
                            Throw New Exception("Transaction Failed! Cusomer closing exists after the transaction date.")
                        End If
                    End If
                End If
            End If
            Return True
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Builds the next invoice number for a shop inside the caller's transaction. sale_id is
    ''' treated as a 9-digit zero-padded number whose first two digits are the invoice year code,
    ''' and the method returns the highest matching number plus one.
    ''' </summary>
    Private Function GetNewSaleID(ByVal intShopID As Integer, ByRef trans As SqlTransaction) As Long
        Try
            Dim drSaleID As DataRow
            Dim strSQL As String = ""
            Dim iSaleID As Long
            strSQL = ""
            ' An empty configured year code falls back to "00".
            Dim strFinYear As String = "" + Utility.Utility.GetSystemConfigurationValue("InvoiceYearCode").ToString()
            If strFinYear = "" Then
                strFinYear = "00"
            End If
            ' For example, with year code "07" and a highest existing sale_id of 70000123 (padded
            ' "070000123"), the query returns 70000124. With no rows for that code, it returns
            ' "07" + "0000001", which Val reads as 70000001.
            strSQL = "Select ISNULL(max(convert(numeric,left('000000000',9-len(sale_id)) + convert(varchar(9),sale_id))) + 1, '" + strFinYear.Replace("'", "''") + "' + '0000001') as NewSaleID from tblSales " & _
                     "   WHERE Shop_id = " & intShopID & " AND left(left('000000000',9-len(sale_id)) + convert(varchar(9),sale_id),2) = '" & strFinYear.Replace("'", "''") & "' "
            Dim objDAL As DALReports = New DALReports
            ' The query runs through the caller's SqlTransaction, so rows already written in that
            ' transaction are counted.
            drSaleID = objDAL.ReturnDataRow(strSQL, trans)
            If Not IsNothing(drSaleID) Then
                ' Val reads the leading number of the text, so a result it cannot parse becomes 0
                ' and is rejected below.
                iSaleID = Val(drSaleID("NewSaleID").ToString().Trim())
                If iSaleID = 0 Then
                    Throw New Exception("New Invoice No. can not be zero.")
                End If
                Return iSaleID
            End If
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the member's credit_limit widened to Long, or -1 when no tblMemberInfo row exists
    ''' for that member_id.
    ''' </summary>
    Private Function GetCustomerCreditLimit(ByVal pvCustomerID As Integer) As Long
        Try
            Dim intCreditLimit As Integer
            Dim strSQL As String = "SELECT credit_limit From tblMemberInfo " & _
                                   "Where (member_id = " & pvCustomerID & ")"
            Dim dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
            Using (dr)
                If (dr.Read()) Then
                    ' A NULL credit_limit makes Convert.ToInt32 throw, because it cannot convert
                    ' DBNull.
                    intCreditLimit = Convert.ToInt32(dr(0))
                    Return intCreditLimit
                End If
                Return -1
            End Using
        Catch ex As System.Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Finds the line item ID in the cached product table stored under the ProductID key by
    ''' matching the product code exactly. Returns 0 when no row matches, and uses the first row if
    ''' several do.
    ''' </summary>
    Private Function GetSKUID(ByVal strProductCompleteCode As String) As Integer
        Try
            Dim SKUID As Integer = 0
            ' Single quotes are doubled so a code containing an apostrophe does not break the
            ' DataView filter expression.
            Dim drSKUInfo As DataView = Utility.Utility.GetFilterDataFromDataTable(CType(Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.ProductID.ToString()), DataTable), "[Product Code]='" & Replace(strProductCompleteCode, "'", "''") & "'", "")
            If drSKUInfo.Count > 0 Then
                SKUID = CInt(drSKUInfo.Item(0).Item("Line Item ID"))
            End If
            Return SKUID
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' A _ShopId of 0 (the default) reads the general price history; any other value reads the
    ''' shop-based price table. Returns 0 when no price row is found.
    ''' </summary>
    Public Shared Function GetSKURate(ByVal _ProductItemID As Integer, ByVal _SaleDateTime As DateTime, Optional ByVal _ShopId As Double = 0) As Double
        Try
            Dim _dblProductPrice As Double = 0
            Dim strSQL As String
            If _ShopId = 0 Then
                ' If some price row for the item started on or before the sale date, the row with
                ' the highest product_price_id among them is used; otherwise the highest id with
                ' no end_date is used. For example, id 10 starting in January and id 12 starting
                ' in March give id 10 for a February sale. The choice is by id, not by latest
                ' start date.
                strSQL = "select top(1) * from tblDefProductPrice " & _
                                 " where product_price_id= " & _
                                 " case when (select isnull(max(product_price_id),0) from tblDefProductPrice where Convert(datetime,convert(varchar, start_date,107), 107) <= Convert(datetime,'" & Format(_SaleDateTime, "dd-MMM-yyyy") & "',107) and  product_item_id=" & _ProductItemID & ")=0 " & _
                                 " then   (select max(product_price_id) from tblDefProductPrice where end_date is null and product_item_id=" & _ProductItemID & ") " & _
                                 " Else  (select max(product_price_id) from tblDefProductPrice where Convert(datetime,convert(varchar, start_date,107), 107) <= Convert(datetime,'" & Format(_SaleDateTime, "dd-MMM-yyyy") & "',107) and  product_item_id=" & _ProductItemID & ") " & _
                                 " end " & _
                                 " order by product_price_id desc "
            Else
                ' The shop-based lookup has no date filter, and TOP(1) has no ORDER BY, so the row
                ' chosen is not fixed when a shop has several prices for the item. The price is
                ' aliased to product_price so both branches are read by the same code below.
                strSQL = "select top(1)  Price AS Product_price from tblDefProductPriceShopBased " & _
                         " where item_id=" & _ProductItemID & " and shop_id=" & _ShopId

            End If
            Dim dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
            Using dr
                If (dr.HasRows = True) Then
                    ' Each row read overwrites the price, so the last row returned is the one
                    ' kept.
                    Do While dr.Read()
                        _dblProductPrice = dr("product_price")
                    Loop
                End If
            End Using
            Return _dblProductPrice
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Returns the discount amount for one item and sets _DiscountID to the discount applied. With
    ''' _ApplyCutPieceDiscount, the cached quantity bands are used instead of the database.
    ''' Otherwise the first charged_to '1' discount that matches both its product scope and its shop
    ''' scope is used.
    ''' </summary>
    Public Shared Function GetSKUDiscountValue(ByVal _shopID As Integer, ByVal _ProductItemID As Integer, ByVal _SaleDateTime As DateTime, _
                                                ByVal _dblItemPrice As Double, ByVal _dblQty As Double, ByRef _DiscountID As Integer, Optional ByVal _ApplyCutPieceDiscount As Boolean = False) As Double
        Try
            Dim _dblDiscountValue As Double
            Dim tmpCutPieceDiscsount As Double
            If _ApplyCutPieceDiscount = True Then
                ' Works on a copy of the cached band table. The first band whose FromQty..ToQty
                ' range includes the quantity (both ends inclusive) sets the result. For example,
                ' quantity 2.5 in a 2–3 band at 10% on price 400 gives 40.
                Dim tblCutPieceDiscount As DataTable = CType(Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.CutPieceDistAmt.ToString), DataTable).Copy
                Dim i32Index As Integer
                For i32Index = 0 To tblCutPieceDiscount.Rows.Count - 1
                    If _dblQty >= tblCutPieceDiscount.Rows(i32Index)("FromQty") And _dblQty <= tblCutPieceDiscount.Rows(i32Index)("ToQty") Then
                        tmpCutPieceDiscsount = _dblItemPrice * (tblCutPieceDiscount.Rows(i32Index)("DistPercentage") / 100)
                        tblCutPieceDiscount = Nothing
                        Return tmpCutPieceDiscsount
                    End If
                Next
                ' No matching band gives 0, and _DiscountID is left as the caller passed it.
                Return CType(0, Double)
            End If

            ' Selects discounts whose date range covers the sale date, whose start and end times
            ' span the sale time, and whose Days_of_Weeks text contains the weekday name. The
            ' times are compared as hh:mm:ss text (style 108); for example, 3:05 PM is formatted
            ' "03:5 PM" and then converted to "15:05:00".
            Dim strSQL As String = "SELECT discount_id, discount_name, charged_to [Charged To], discount_type, discount, which_products [Which Products],which_shops,discount_duration " & _
                                     " FROM tblDefDiscounts" & _
                                     " WHERE  (convert(datetime,'" & Format(_SaleDateTime, "dd-MMM-yyyy") & "',107)  " & _
                                                " BETWEEN Convert(datetime,discount_start_date,107) AND  Convert(datetime,discount_end_date,107))  " & _
                                               "    and ( Convert(varchar,Convert(datetime,'" & Format(_SaleDateTime, "hh:m tt") & "'),108) " & _
                                                        " BETWEEN CONVERT(varchar, discount_start_time, 108) AND CONVERT(varchar, discount_end_time, 108)) " & _
                                                " and Days_of_Weeks Like '%" & Format(_SaleDateTime, "dddd") & "%' " & _
                                                    " And charged_to = '1' "


            Dim _flgDiscountFound As Boolean = False
            Dim _ShopIdCheck As Boolean = False
            Dim dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
            Using dr
                If (dr.HasRows = True) Then
                    Do While dr.Read()
                        ' Each row can overwrite _DiscountID and the value. The loop stops at the
                        ' start of the next row once the product flag and the shop flag are both
                        ' set, so later rows cannot replace an accepted discount.
                        If (_flgDiscountFound And _ShopIdCheck) Then
                            Exit Do
                        End If
                        If (dr("Charged To").ToString = "1") Then
                            ' A discount for all products applies straight from the header row's
                            ' type, figure and duration.
                            If (dr("Which Products") = "All") Then
                                _DiscountID = dr("discount_id")
                                _dblDiscountValue = CalculateDiscountValue(dr("discount_type"), dr("discount"), _dblItemPrice, _dblQty, Val(dr("discount_duration") & ""))
                                _flgDiscountFound = True
                            ElseIf (dr("which Products").ToString = "Selected") Then
                                ' For selected products, the item must appear in
                                ' tblDefDiscountProducts. That row's type and figure replace the
                                ' header's, while discount_duration still comes from the header
                                ' row.
                                strSQL = "SELECT b.product_item_id, b.discount_type, b.discount " & _
                                         " FROM tblDefDiscounts a, tblDefDiscountProducts b " & _
                                         " WHERE (convert(datetime,'" & Format(_SaleDateTime, "dd-MMM-yyyy") & "',107)   " & _
                                                " BETWEEN  convert(datetime, a.discount_start_date, 107) AND  convert(datetime, a.discount_end_date,107))  " & _
                                                " and (b.discount_id = " & dr("discount_id") & ")" & _
                                                " and b.product_item_id ='" & _ProductItemID & "'" & _
                                                " and a.discount_id = b.discount_id "

                                Dim drProduct As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                                Using drProduct
                                    If (drProduct.HasRows) Then
                                        drProduct.Read()
                                        _DiscountID = dr("discount_id")
                                        If (drProduct("discount_type").ToString <> "1") Then
                                            _dblDiscountValue = CalculateDiscountValue(drProduct("discount_type"), drProduct("discount"), _dblItemPrice, _dblQty, Val(dr("discount_duration") & ""))
                                        Else
                                            ' Same result that CalculateDiscountValue gives for
                                            ' type 1: item price minus the figure.
                                            _dblDiscountValue = _dblItemPrice - drProduct("discount")
                                        End If
                                        _flgDiscountFound = True
                                    Else
                                        ' The item is not in the list, so any value set by an
                                        ' earlier row is cleared.
                                        _DiscountID = 0
                                        _dblDiscountValue = 0
                                        _flgDiscountFound = False
                                    End If
                                End Using
                            End If
                        End If
                        ' The shop scope is checked for every row, whatever the product check
                        ' found. A discount limited to selected shops that does not list this shop
                        ' clears the values. Any other which_shops value counts as a shop match.
                        If (dr("which_shops") = "Selected") Then
                            strSQL = "SELECT a.discount_type, a.discount " & _
                                " FROM tblDefDiscounts a, tblDefDiscountShops  b" & _
                                " WHERE  convert(datetime,'" & Format(_SaleDateTime, "dd-MMM-yyyy") & "',107)  " & _
                                " BETWEEN CONVERT(datetime, a.discount_start_date, 107) AND CONVERT(datetime, a.discount_end_date, 107) " & _
                                " and (b.discount_id = " & dr("discount_id") & ")" & _
                                "AND shop_id = '" & _shopID & "'" & _
                                "AND a.discount_id = b.discount_id"

                            Dim drShop As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                            Using drShop
                                If (drShop.HasRows = False) Then
                                    _DiscountID = 0
                                    _dblDiscountValue = 0
                                    _ShopIdCheck = False
                                    Continue Do
                                Else
                                    _ShopIdCheck = True
                                    Continue Do
                                End If
                            End Using
                        Else
                            _ShopIdCheck = True
                        End If
                    Loop
                End If
                ' With no matching rows, this returns 0, the default of the Double.
                Return _dblDiscountValue
            End Using
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Looks at only the first active charged_to '2' discount and applies it to the whole gross
    ''' sale. isApplicableOnAllSales is set only when mkt_applicable_for is "Selected" or "All";
    ''' otherwise it keeps the caller's value.
    ''' </summary>
    Public Shared Function GetMarketingDiscountValue(ByVal _shopID As Integer, ByVal _SaleDateTime As DateTime, _
                                                 ByVal _dblGrossSale As Double, Optional ByRef isApplicableOnAllSales As Boolean = False) As Double
        Dim dr As SqlDataReader
        Try
            Dim _dblMKTDiscountValue As Double = 0
            Dim _dblDiscoutnFigure As Double
            Dim _DiscountID As Double
            Dim _dblDiscountValue As Double = 0
            Dim _DiscountType As Integer = 0

            Dim strSQL As String = "SELECT discount_id, discount_name, charged_to [Charged To], discount_type, discount, which_products [Which Products],which_shops,discount_duration, mkt_applicable_for " & _
                                 " FROM tblDefDiscounts" & _
                                 " WHERE  (convert(datetime,'" & Format(_SaleDateTime, "dd-MMM-yyyy") & "',107)  " & _
                                            " BETWEEN Convert(datetime,discount_start_date,107) AND  Convert(datetime,discount_end_date,107))  " & _
                                           "    and ( Convert(varchar,Convert(datetime,'" & Format(_SaleDateTime, "hh:m tt") & "'),108) " & _
                                                    " BETWEEN CONVERT(varchar, discount_start_time, 108) AND CONVERT(varchar, discount_end_time, 108)) " & _
                                            " and Days_of_Weeks Like '%" & Format(_SaleDateTime, "dddd") & "%'  " & _
                                                "  And charged_to ='2'"

            ' This reader is closed in the Finally block rather than by a Using block, so it is
            ' closed on every exit, including the returns inside Try.
            dr = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
            If (dr.HasRows = True) Then
                dr.Read()
                If (dr("charged to").ToString = "2") Then
                    If (dr.HasRows = True) Then
                        _DiscountID = dr("discount_id")
                        _dblDiscoutnFigure = dr("discount")
                        _DiscountType = dr("discount_type")
                        ' The amount is worked out before the shop check; the shop check can then
                        ' replace it with 0.
                        _dblMKTDiscountValue = CalculateMarketingDiscountValue(_DiscountType, _dblDiscoutnFigure, _dblGrossSale, Val("" & dr("discount_duration")))

                        If (dr("which_shops") = "Selected") Then
                            strSQL = "SELECT a.discount_type, a.discount" & _
                                " FROM tblDefDiscounts a, tblDefDiscountShops  b" & _
                                " WHERE  convert(datetime,'" & Format(_SaleDateTime, "dd-MMM-yyyy") & "',107)  " & _
                                " BETWEEN CONVERT(datetime, a.discount_start_date, 107) AND CONVERT(datetime, a.discount_end_date, 107) " & _
                                " AND (b.discount_id = " & dr("discount_id") & ")" & _
                                " AND shop_id = '" & _shopID & "'" & _
                                " AND a.discount_id = b.discount_id"
                            Dim drShop As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                            Using drShop
                                ' The shop is not listed for this discount, so 0 is returned
                                ' before isApplicableOnAllSales is touched.
                                If (drShop.HasRows = False) Then
                                    _DiscountID = 0
                                    _dblMKTDiscountValue = 0
                                    _dblDiscountValue = 0
                                    Return _dblDiscountValue
                                End If
                            End Using
                        End If
                        If dr("mkt_applicable_for") = "Selected" Then
                            isApplicableOnAllSales = False
                        ElseIf dr("mkt_applicable_for") = "All" Then
                            isApplicableOnAllSales = True
                        End If
                        ' When no discount row is found, the Try block ends without a Return, and
                        ' VB returns 0, the default for Double.
                        Return _dblMKTDiscountValue
                    Else
                        _DiscountID = 0
                        _dblMKTDiscountValue = 0
                        _dblDiscountValue = 0
                        Return _dblDiscountValue
                    End If
                End If
            End If
        Catch ex As System.Exception
            Throw ex
        Finally
            If (dr IsNot Nothing AndAlso dr.IsClosed = False) Then
                dr.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Type 1 gives gross minus figure, type 2 gives the figure itself, and type 3 gives a
    ''' percentage of the gross. Type 5 gives a percentage only when the gross exceeds DiscountUnit;
    ''' for example, figure 10 and unit 1000 give 120 on a gross of 1200 and 0 on a gross of 900.
    ''' Any other type gives 0.
    ''' </summary>
    Private Shared Function CalculateMarketingDiscountValue(ByVal DiscountType As String, ByVal DiscountFigure As Double, ByVal GrossSale As Double, ByVal DiscountUnit As Long) As Double
        Dim _dblMarketingDiscountValue As Double = 0
        ' DiscountType is a String compared with an Integer, so VB converts it to a number;
        ' non-numeric text would throw.
        If (DiscountType = 1) Then  'Fixed Amount
            _dblMarketingDiscountValue = GrossSale - DiscountFigure
        ElseIf (DiscountType = 2) Then  'Price Smashed
            _dblMarketingDiscountValue = DiscountFigure
        ElseIf (DiscountType = 3) Then  'Percentage
            _dblMarketingDiscountValue = GrossSale * (DiscountFigure / 100)
        ElseIf (DiscountType = 5 AndAlso GrossSale > DiscountUnit) Then  'Percentage on Fixed Price
            _dblMarketingDiscountValue = GrossSale * (DiscountFigure / 100)
        End If
        Return _dblMarketingDiscountValue
    End Function
    ''' <summary>
    ''' Returns 0 for types that are not listed and for conditions that are not met, because the
    ''' Double starts at its default of 0.
    ''' </summary>
    Private Shared Function CalculateDiscountValue(ByVal DiscountType As String, ByVal DiscountFigure As Double, ByVal ProductPrice As Double, ByVal Qty As Double, ByVal DiscountUnit As Double) As Double
        Dim _dblDiscounValue As Double
        If (DiscountType = 1) Then  'Fixed Amount
            _dblDiscounValue = ProductPrice - DiscountFigure
        ElseIf (DiscountType = 2) Then  'Price Smashed
            _dblDiscounValue = DiscountFigure
        ElseIf (DiscountType = 3) Then  'Percentage
            _dblDiscounValue = ProductPrice * (DiscountFigure / 100)
        ElseIf (DiscountType = 4) Then  'Multi-Quantity
            ' Multi-quantity: the percentage comes from DiscountUnit and the threshold from
            ' DiscountFigure. For example, threshold 3, unit 15 and price 200 give 30 once the
            ' quantity is 3 or more.
            If Qty >= DiscountFigure Then
                _dblDiscounValue = ProductPrice * (DiscountUnit / 100)
            End If
        ElseIf (DiscountType = 5) Then  'Percentage on Fixed Price
            If (ProductPrice > DiscountUnit) Then
                _dblDiscounValue = ProductPrice * (DiscountFigure / 100)
            End If
        ElseIf (DiscountType = 6) Then  'every nth product free
            ' The free units' value is spread over all units and rounded to a whole number with
            ' Math.Round's round-half-to-even rule. For example, every 3rd item free (figure 2),
            ' quantity 6 and price 90 give Int(6/3)=2 free units, and 90*2/6 = 30 per unit.
            If (Int(Qty / DiscountFigure + 1) > 0) Then
                _dblDiscounValue = Math.Round((ProductPrice * Int(Qty / (DiscountFigure + 1))) / Qty)
            Else
                _dblDiscounValue = 0
            End If
        ElseIf (DiscountType = 7) Then  'buy a quantity and get free
            ' Once the quantity reaches DiscountFigure, the stored DiscountUnit is returned as the
            ' amount without any calculation.
            If Qty >= DiscountFigure Then
                _dblDiscounValue = DiscountUnit
            End If
        End If
        Return _dblDiscounValue
    End Function
End Class
