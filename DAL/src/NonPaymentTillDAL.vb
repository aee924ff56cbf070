' Runs the data-side checks and lookups for sales at a non-payment till. Three validators decide
' whether a sale may be saved, edited or deleted, and they signal refusal only by throwing.
' Helpers build new sale numbers inside a caller's SqlTransaction and price discounts from
' date-bound rules and cached tables held in gObjMyAppHashTable. Other helpers read cost price, a
' credit limit, the last shop closing date and a customer's running outstanding from the database.
' Several save-side members return fixed values without touching the data.
Imports Utility.Utility
Imports System.Data.SqlClient
Imports System.Data
Imports Microsoft.sqlserver.management.smo
Imports SMSUtility.SMSUtility

Partial Public Class NonPaymentTillDAL

    ''' <summary>
    ''' Returns True or throws; no path returns False, so a caller learns of a refusal only from the
    ''' exception.
    ''' </summary>
    Public Function IsValidateForSave(ByVal ObjSaleAndReturn As Model.SaleAndReturn) As Boolean
        Try
            Dim ObjCMNDAL As New CommonDAL
            ' CommonDAL decides whether this shop and POS code may post on the sale date, and any
            ' exception it raises passes straight out through the Catch.
            ObjCMNDAL.checkTransactionAllowedOrNot(ObjSaleAndReturn.Shop.ShopID, ObjSaleAndReturn.UserInfo.POSCode, ObjSaleAndReturn.SaleDateTime)
            ObjCMNDAL = Nothing

            ' The customer-closing rule applies only to receipt-with-invoice sales whose customer
            ' belongs to the selling shop; a customer from another shop skips the check.
            If ObjSaleAndReturn.TransactionType = EnumSaleTransactionType.ReceiptWithInvoice Then
                If ObjSaleAndReturn.CustomerShopID = ObjSaleAndReturn.Shop.ShopID Then
                    Dim ObjCR As New CustomerReceiptDAL
                    ' The comparison is inclusive, so a sale dated on the closing day itself is
                    ' refused. With a last closing on the 10th, a sale on the 10th fails and a
                    ' sale on the 11th passes.
                    If ObjSaleAndReturn.SaleDateTime.Date <= ObjCR.GetLastClosing(ObjSaleAndReturn.Customer.MemberID, ObjSaleAndReturn.CustomerShopID) Then
                        Throw New Exception("Transaction Failed! Cusomer closing exists after the transaction date.")
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' An edit must pass the posting check twice: once for the date already stored on the invoice
    ''' and once for the new date the caller supplied. SaleDateTime is swapped for the stored date
    ''' only while the first check runs.
    ''' </summary>
    Public Function IsValidateForUpdate(ByVal ObjSaleAndReturn As Model.SaleAndReturn) As Boolean
        Try
            Dim ObjCMNDAL As New CommonDAL
            ' Keeps the caller's edited date so it can be put back after the stored invoice date
            ' has borrowed the SaleDateTime property.
            Dim saveDate As Date = ObjSaleAndReturn.SaleDateTime

            'Get sale object for the edit sale
            If ObjSaleAndReturn.SaleID > 0 Then
                'Code for Sale Master
                ObjSaleAndReturn.SaleDateTime = GetSaleInvoiceDateTime(ObjSaleAndReturn)

                ' The Finally puts the edited date back even when the check throws, so the
                ' caller's object never leaves with the stored date in it.
                Try
                    ObjCMNDAL.checkTransactionAllowedOrNot(ObjSaleAndReturn.Shop.ShopID, ObjSaleAndReturn.UserInfo.POSCode, ObjSaleAndReturn.SaleDateTime)
                Finally
                    ObjSaleAndReturn.SaleDateTime = saveDate
                End Try
            End If
            'Check validations for the current date
            ObjSaleAndReturn.SaleDateTime = saveDate
            ' The second check uses the new date, because the edited sale will be posted on that
            ' date.
            ObjCMNDAL.checkTransactionAllowedOrNot(ObjSaleAndReturn.Shop.ShopID, ObjSaleAndReturn.UserInfo.POSCode, ObjSaleAndReturn.SaleDateTime)
            ObjCMNDAL = Nothing

            ' The closing rule here runs against the new date. The stored invoice date was already
            ' put back above.
            If ObjSaleAndReturn.TransactionType = EnumSaleTransactionType.ReceiptWithInvoice Then
                If ObjSaleAndReturn.CustomerShopID = ObjSaleAndReturn.Shop.ShopID Then
                    Dim ObjCR As New CustomerReceiptDAL
                    If ObjSaleAndReturn.SaleDateTime.Date <= ObjCR.GetLastClosing(ObjSaleAndReturn.Customer.MemberID, ObjSaleAndReturn.CustomerShopID) Then
                        Throw New Exception("Transaction Failed! Cusomer closing exists after the transaction date.")
                    End If
                End If
            End If

            ' SaleDateTime already equals saveDate at this point; this assignment keeps the
            ' caller's value on the success path as well.
            ObjSaleAndReturn.SaleDateTime = saveDate

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Checks run only for an existing sale (SaleID above 0). A new sale returns True at once.
    ''' Unlike the update check, this leaves SaleDateTime set to the stored invoice date when it
    ''' returns.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal ObjSaleAndReturn As Model.SaleAndReturn) As Boolean
        Try
            If ObjSaleAndReturn.SaleID > 0 Then
                'Code for Sale Master
                ObjSaleAndReturn.SaleDateTime = GetSaleInvoiceDateTime(ObjSaleAndReturn)

                Dim ObjCMNDAL As New CommonDAL
                ' The posting check uses the invoice's original date, because deleting reverses a
                ' posting made on that date.
                ObjCMNDAL.checkTransactionAllowedOrNot(ObjSaleAndReturn.Shop.ShopID, ObjSaleAndReturn.UserInfo.POSCode, ObjSaleAndReturn.SaleDateTime)
                ObjCMNDAL = Nothing

                If ObjSaleAndReturn.TransactionType = EnumSaleTransactionType.ReceiptWithInvoice Then
                    If ObjSaleAndReturn.CustomerShopID = ObjSaleAndReturn.Shop.ShopID Then
                        Dim ObjCR As New CustomerReceiptDAL
                        If ObjSaleAndReturn.SaleDateTime.Date <= ObjCR.GetLastClosing(ObjSaleAndReturn.Customer.MemberID, ObjSaleAndReturn.CustomerShopID) Then
                            Throw New Exception("Transaction Failed! Cusomer closing exists after the transaction date.")
                        End If
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Sale numbers are a two-character year code followed by a seven-digit counter, counted per
    ''' shop. The call runs inside the caller's transaction, so the read shares its locks and
    ''' visibility with the insert that follows.
    ''' </summary>
    Private Function GetNewSaleID(ByVal intShopID As Integer, ByRef trans As SqlTransaction) As Long
        Try
            Dim strSQLString As String = ""
            Dim strInvoiceYearCode As String = ""
            Dim dr As DataRow

            ' The year code comes from system configuration; an empty value falls back to "00".
            strInvoiceYearCode = "" & Utility.Utility.GetSystemConfigurationValue("InvoiceYearCode").ToString()
            If strInvoiceYearCode = "" Then strInvoiceYearCode = "00"

            ' Each sale_id is left-padded to nine digits so that its first two characters can be
            ' compared with the year code. The highest match plus one becomes the new number. With
            ' no match, ISNULL yields the year code followed by '0000001'. For year code "05" and
            ' a top ID of 50000123, the result is 50000124. With no rows, the result is 50000001,
            ' or 1 when the code is "00".
            strSQLString = "Select ISNULL(max(convert(numeric,left('000000000',9-len(sale_id)) + convert(varchar(9),sale_id))) + 1, '" & strInvoiceYearCode & "' + '0000001') as NewSaleID from tblSalesNPTill " & _
                            "   WHERE Shop_id = " & intShopID & " AND left(left('000000000',9-len(sale_id)) + convert(varchar(9),sale_id),2) = '" & strInvoiceYearCode & "' "

            With New DALReports

                dr = .ReturnDataRow(strSQLString, trans)

                ' When no row comes back, control reaches End Function without a Return, so the
                ' caller receives the Long default of 0.
                If Not IsNothing(dr) Then
                    ' Val reads the numeric text. A zero result is rejected so that an invoice is
                    ' never numbered 0.
                    Dim lSaleID As Long = Val(dr("NewSaleID").ToString.Trim)

                    If lSaleID = 0 Then Throw New Exception("New Invoice No. can not be zero.")

                    Return lSaleID
                End If
            End With


        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Returns -1 when the member has no row, which keeps an unknown member apart from a member
    ''' whose limit is 0.
    ''' </summary>
    Private Function GetCustomerCreditLimit(ByVal pvCustomerID As Integer) As Long
        Try
            Dim strSQL As String
            Dim intCreditLimit As Integer

            strSQL = "SELECT credit_limit From tblMemberInfo Where (member_id = " & pvCustomerID & ")"

            Dim dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, CType(Nothing, SqlParameter()))
            Using dr
                If dr.HasRows Then
                    dr.Read()
                    ' Convert.ToInt32 throws on a NULL credit_limit; the bare Throw below rethrows
                    ' it with its stack trace kept.
                    intCreditLimit = Convert.ToInt32(dr(0))
                    Return intCreditLimit
                End If

                Return -1
            End Using

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Finds the line item ID for a full product code in the SKU detail table cached in
    ''' gObjMyAppHashTable, without a database query. Returns 0 when no row matches; when several
    ''' match, the first row of the filtered view wins.
    ''' </summary>
    Private Function GetSKUID(ByVal strProductCompleteCode As String) As Integer

        Try
            Dim intSKUDetailID As Integer = 0

            Dim objFilteredDV As DataView
            objFilteredDV = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.SKUDetailTable.ToString), "[Product Code]='" & strProductCompleteCode & "'", "")

            If objFilteredDV.Count > 0 Then
                intSKUDetailID = objFilteredDV(0)("Line Item ID")
            End If

            Return intSKUDetailID
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Works in one of two modes. Cut-piece mode prices the discount from a quantity band in a
    ''' cached table. Otherwise it walks the discount rules active at the sale's date, time and
    ''' weekday. _DiscountID is passed ByRef and reports which rule applied, and it is reset to 0
    ''' where a product or shop lookup fails.
    ''' </summary>
    Public Shared Function GetSKUDiscountValue(ByVal _shopID As Integer, ByVal _ProductItemID As Integer, ByVal _SaleDateTime As Date, ByVal _dblItemPrice As Double, ByVal _dblQty As Double, ByRef _DiscountID As Integer, Optional ByVal _ApplyCutPieceDiscount As Boolean = False) As Double
        Try
            Dim strSQL As String
            Dim dblDiscountValue As Double

            'Check discount products
            Dim daDiscount As SqlClient.SqlDataReader
            Dim bolDiscountFilterCriteriaSatisfied, bolDiscountFilterCriteriaShopSatisfied As Boolean
            Dim dtCutPieceDiscount As DataTable
            Dim iCutPieceIndex As Integer

            If _ApplyCutPieceDiscount Then
                ' Works on a copy of the cached band table, so the shared DataTable is only read
                ' here.
                dtCutPieceDiscount = CType(gObjMyAppHashTable(EnumHashTableKeyConstants.CutPieceDiscount.ToString), DataTable).Copy
                For iCutPieceIndex = 0 To dtCutPieceDiscount.Rows.Count - 1
                    ' Bands include both ends. For a price of 200, a quantity of 3 and a 1–5 band
                    ' at 10%, the discount is 20. When no band matches, the loop ends, the
                    ' function returns 0 and _DiscountID keeps its incoming value.
                    If _dblQty >= dtCutPieceDiscount.Rows(iCutPieceIndex)("FromQty") And _dblQty <= dtCutPieceDiscount.Rows(iCutPieceIndex)("ToQty") Then
                        dblDiscountValue = _dblItemPrice * (dtCutPieceDiscount.Rows(iCutPieceIndex)("DistPercentage") / 100)
                        dtCutPieceDiscount = Nothing
                        Return dblDiscountValue
                    End If
                Next
            Else
                Const strSelectFld As String = "discount_id, discount_name, charged_to [Charged To], discount_type, discount, which_products [Which Products],which_shops,discount_duration"
                ' The rule must cover the sale date, the sale time of day and the weekday name,
                ' and it must be charged_to '1'. The date and time pass to SQL as formatted text.
                strSQL = "SELECT " & strSelectFld & _
                                        "  FROM tblDefDiscounts " & _
                                        "WHERE  " & _
                                        "(convert(datetime,'" & Format(_SaleDateTime, "dd-MMM-yyyy") & "',107) " & _
                                        "  BETWEEN Convert(datetime,discount_start_date,107) " & _
                                        "AND  Convert(datetime,discount_end_date,107)) " & _
                                        "     and ( Convert(varchar,Convert(datetime,'" & Format(_SaleDateTime, "hh:m tt") & "'),108) " & _
                                        " BETWEEN CONVERT(varchar, discount_start_time, 108) " & _
                                        "AND CONVERT(varchar, discount_end_time, 108)) " & _
                                        " and Days_of_Weeks Like '%" & Format(_SaleDateTime, "dddd") & "%'" & _
                                        "  And charged_to = '1' "
                ' The two flags stop the scan once one rule has matched both the product and the
                ' shop; they are tested at the top of each later row.
                bolDiscountFilterCriteriaSatisfied = False
                bolDiscountFilterCriteriaShopSatisfied = False
                daDiscount = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, CType(Nothing, SqlParameter()))
                Using daDiscount
                    If daDiscount.HasRows Then
                        While daDiscount.Read
                            If bolDiscountFilterCriteriaSatisfied And bolDiscountFilterCriteriaShopSatisfied Then Exit While
                            If daDiscount("Charged To").ToString = "1" Then
                                ' An "All" rule prices the discount directly, passing
                                ' discount_duration through as the DiscountUnit argument of
                                ' CalculateDiscountValue.
                                If daDiscount("Which Products") = "All" Then
                                    _DiscountID = daDiscount("discount_id")
                                    dblDiscountValue = CalculateDiscountValue(daDiscount("discount_type"), daDiscount("discount"), _dblItemPrice, _dblQty, Val(daDiscount("discount_duration") & ""))
                                    bolDiscountFilterCriteriaSatisfied = True
                                ElseIf daDiscount("which Products").ToString = "Selected" Then
                                    ' A "Selected" rule applies only when this product item is
                                    ' listed under the rule in tblDefDiscountProducts and the sale
                                    ' date falls inside the rule's range; the per-product type and
                                    ' figure replace the rule's own.
                                    strSQL = "SELECT b.product_item_id, b.discount_type, b.discount " & _
                                    " FROM tblDefDiscounts a, tblDefDiscountProducts b " & _
                                    " WHERE (convert(datetime,'" & Format(_SaleDateTime, "dd-MMM-yyyy") & "',107) " & _
                                    "   BETWEEN  convert(datetime, a.discount_start_date, 107)" & _
                                    " AND  convert(datetime, a.discount_end_date,107))  " & _
                                    " and (b.discount_id = " & daDiscount("discount_id") & ")" & _
                                    " and b.product_item_id ='" & _ProductItemID & "'" & _
                                    " and a.discount_id = b.discount_id "
                                    Using daDs As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, CType(Nothing, SqlParameter()))
                                        If daDs.HasRows Then
                                            daDs.Read()

                                            _DiscountID = daDiscount("discount_id")

                                            ' Product type "1" becomes the product price minus the
                                            ' listed figure. Other types go through
                                            ' CalculateDiscountValue with the rule's
                                            ' discount_duration as the unit.
                                            If daDs("discount_type").ToString <> "1" Then
                                                dblDiscountValue = CalculateDiscountValue(daDs("discount_type"), daDs("discount"), _dblItemPrice, _dblQty, Val(daDiscount("discount_duration") & ""))
                                            Else 'For "Specific Value"
                                                dblDiscountValue = _dblItemPrice - daDs("discount")
                                            End If

                                            bolDiscountFilterCriteriaSatisfied = True
                                        Else
                                            ' An unlisted product clears both the discount and its
                                            ' ID, so this rule contributes nothing.
                                            _DiscountID = 0
                                            dblDiscountValue = 0
                                            bolDiscountFilterCriteriaSatisfied = False
                                        End If
                                    End Using

                                End If
                            End If
                            ' A rule limited to selected shops applies only when
                            ' tblDefDiscountShops lists this shop. A miss clears any discount just
                            ' priced from the same row.
                            If daDiscount("which_shops") = "Selected" Then
                                strSQL = "SELECT a.discount_type, a.discount " & _
                                        " FROM tblDefDiscounts a, tblDefDiscountShops  b" & _
                                        " WHERE  convert(datetime,'" & Format(_SaleDateTime, "dd-MMM-yyyy") & "',107)   " & _
                                        "BETWEEN CONVERT(datetime, a.discount_start_date, 107)" & _
                                        " AND CONVERT(datetime, a.discount_end_date, 107) " & _
                                        " and (b.discount_id = " & daDiscount("discount_id") & ")" & _
                                        "AND shop_id = '" & _shopID & "'" & _
                                        "AND a.discount_id = b.discount_id"
                                Using daDs As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, CType(Nothing, SqlParameter()))
                                    If daDs.HasRows Then
                                        bolDiscountFilterCriteriaShopSatisfied = True
                                    Else
                                        _DiscountID = 0
                                        dblDiscountValue = 0
                                        bolDiscountFilterCriteriaShopSatisfied = False
                                    End If
                                End Using

                                ' Moves to the next rule at once; the Exit While test at the top
                                ' of the loop then decides whether this row has already satisfied
                                ' both flags.
                                Continue While
                            Else
                                bolDiscountFilterCriteriaShopSatisfied = True
                            End If
                        End While
                    End If
                    ' With no active rules, or when no rule satisfies both checks, this returns
                    ' whatever the last row left behind: 0 after a failed lookup.
                    Return dblDiscountValue
                End Using
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Function GetMarketingDiscountValue(ByVal _shopID As Integer, ByVal _SaleDateTime As Date, _
                                                     ByVal _dblGrossSale As Double, _
                                                     Optional ByRef isApplicableOnAllSales As Boolean = False) As Double
        Try
            Return 0

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#Region " Calculate Discount Value "
    ''' <summary>
    ''' Calculate marketing discount value 
    ''' </summary>
    ''' <param name="DiscountType">Discount type.</param>
    ''' <param name="DiscountFigure">Discount figure.</param>
    ''' <param name="GrossSale">Gross sale value.</param>
    Private Shared Function CalculateMarketingDiscountValue( _
          ByVal DiscountType As String, _
          ByVal DiscountFigure As Double, _
          ByVal GrossSale As Double, ByVal DiscountUnit As Long) As Double


        Try
            Return 0

        Catch ex As Exception
            Throw ex
        End Try

    End Function


    Private Shared Function CalculateDiscountValue( _
            ByVal DiscountType As String, _
            ByVal DiscountFigure As Double, _
            ByVal ProductPrice As Double, ByVal Qty As Double, ByVal DiscountUnit As Double) As Double

        ' DiscountType arrives as text and is compared numerically. Type 1 returns price minus
        ' figure, type 2 the figure itself, and type 3 a percentage of price, so 500 at 10 gives
        ' 50.
        If DiscountType = 1 Then
            Return (ProductPrice - DiscountFigure)
        ElseIf DiscountType = 2 Then
            Return DiscountFigure
        ElseIf DiscountType = 3 Then
            Return (ProductPrice * (DiscountFigure / 100))
        ElseIf DiscountType = 4 Then
            ' Type 4 gives DiscountUnit percent of the price only once the quantity reaches the
            ' figure. Type 5 gives the figure as a percent only when the price is above
            ' DiscountUnit.
            If Qty >= DiscountFigure Then
                Return (ProductPrice * (DiscountUnit / 100))
            End If
        ElseIf DiscountType = 5 Then
            If ProductPrice > DiscountUnit Then
                Return (ProductPrice * (DiscountFigure / 100))
            End If
        ElseIf DiscountType = 6 Then
            ' Spreads the price of Int(Qty / (DiscountFigure + 1)) units over the whole quantity.
            ' With price 100, quantity 7 and figure 2, that is Int(7/3) = 2 units, 200/7 ≈ 28.57,
            ' rounded to 29.
            If Int((Qty / DiscountFigure) + 1) > 0 Then
                Return Math.Round((ProductPrice * Int(Qty / (DiscountFigure + 1))) / Qty)
            Else
                Return 0
            End If
        ElseIf DiscountType = 7 Then
            ' Type 7 gives the fixed DiscountUnit amount once the quantity reaches the figure. An
            ' unmet threshold or an unknown type ends without a Return and yields 0.
            If Qty >= DiscountFigure Then
                Return DiscountUnit
            End If
        End If
    End Function

#End Region

#Region " HELPER FUNCTIONS "

    ''' <summary>
    ''' Works out an item's cost from its product settings. The cost figure comes from the product's
    ''' Average_cost when the product is user-defined, or from the item's Avg_Cost_Price when it is
    ''' not. Any non-empty strCostPrice overrides it, but only for user-defined products.
    ''' </summary>
    Private Shared Function GetProductCostPrice(ByVal intProductItemID As String, ByVal dblProductPrice As Double, ByVal strCostPrice As String) As Double
        Try
            Dim bIsUserDefine As Boolean
            Dim dAverageCost As Double
            Dim strCostType As String

            Dim strSQL As String = " SELECT     tblDefProducts.Average_cost, tblDefProducts.Cost_type , tblDefProducts.IsUserDefine ,tblProductItem.Avg_Cost_Price" & _
                                   " FROM         tblProductItem INNER JOIN    tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id"
            strSQL += " Where (tblProductItem.product_item_id = @ProductItemID)"

            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, New SqlParameter() {New SqlParameter("@ProductItemID", intProductItemID)})
                If dr.HasRows Then
                    dr.Read()
                    ' A NULL Cost_type or the value "1" means Fixed; any other value means
                    ' Percentage.
                    strCostType = IIf(IsDBNull(dr("Cost_type")), "Fixed", IIf(dr("Cost_type").ToString() = "1", "Fixed", "Percentage"))
                    bIsUserDefine = IIf(IsDBNull(dr("IsUserDefine")), 0, dr("IsUserDefine"))

                    If bIsUserDefine Then
                        dAverageCost = IIf(IsDBNull(dr("Average_cost")), 0, dr("Average_cost"))
                    Else
                        dAverageCost = IIf(IsDBNull(dr("Avg_Cost_Price")), 0, dr("Avg_Cost_Price"))
                    End If
                Else
                    ' A missing item yields a cost of 0 whatever the other arguments say.
                    dAverageCost = 0
                    strCostType = "Fixed"
                    bIsUserDefine = False
                End If
            End Using

            If bIsUserDefine = True Then
                If strCostType <> "Fixed" Then
                    If strCostPrice <> "" Then
                        Return CDbl(strCostPrice)
                    Else
                        ' For a percentage product the figure is a margin taken off the selling
                        ' price. A price of 500 with a figure of 20 gives 500 − 100 = 400, rounded
                        ' to gintAmountRound places.
                        Return Math.Round(dblProductPrice - Val(dblProductPrice * (dAverageCost / 100)), gintAmountRound)
                    End If
                Else
                    'return average cost
                    If strCostPrice <> "" Then
                        Return CDbl(strCostPrice)
                    Else
                        Return dAverageCost
                    End If
                End If
            Else
                Return dAverageCost
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Save"

    Private Function SaleEffectUponInventory(ByRef trans As SqlTransaction _
                                             , ByVal objSaleAndReturn As Model.SaleAndReturn _
                                             , ByVal MyAction As EnumActions _
                                             , ByRef strMsgIfPhyAuditExists As String) As Boolean
        Return True
    End Function

    Private Shared Function SalesValidations(ByRef trans As SqlTransaction, ByRef objSaleAndReturn As Model.SaleAndReturn, ByVal Invoice_Existing_date As Date) As String

        Dim Message As String = "New Opperation"
        Return Message

    End Function

    Private Function DeleteTransaction(ByVal trans As SqlTransaction, ByVal AcRecordID As Long, ByVal ShopID As Single, Optional ByVal Transaction_date As Date = Nothing) As Boolean

        Dim blnResult As Boolean = True

        Return blnResult

    End Function

    Private Function GetAccountID(ByVal Ac_Name As Object) As Long
        Dim Ac_ID As Long = 0

        Return Ac_ID

    End Function

    Public Function SaveSnRAcEffect(ByRef Trans As SqlTransaction _
                            , ByVal objSaleAndReturn As Model.SaleAndReturn _
                            , Optional ByVal MyAction As EnumActions = EnumActions.Save) As Object

        Return True

    End Function

    ''' <summary>
    ''' Given SourceDate, returns the newest opening-balance time strictly before it. Without it,
    ''' returns the newest time that has a closing balance. The omitted Optional default is
    ''' Date.MinValue, which selects the second branch.
    ''' </summary>
    Public Function funGetLastClosingDate(ByVal ShopID As Integer, Optional ByVal SourceDate As Date = Nothing) As Date

        Dim strSelectSQL As String
        Dim drGetClosingBal As SqlDataReader
        If SourceDate <> Date.MinValue Then
            strSelectSQL = "select transaction_time as closing_date from tblDefShopOpenBalance  where transaction_time <'" & SourceDate & "'" & _
                            "  AND shop_id ='" & ShopID & "' Order by transaction_time desc"
        Else
            strSelectSQL = " select max(transaction_time) as Closing_Date from tblDefShopOpenBalance  where shop_id = '" & ShopID & "' and  closing_balance is not null " & _
                             " GROUP BY shop_id"
        End If
        ' The first query names its column closing_date; reading it as "Closing_Date" still works
        ' because the reader falls back to a case-insensitive name match.
        drGetClosingBal = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSelectSQL, CType(Nothing, SqlParameter()))
        Using drGetClosingBal
            If drGetClosingBal.HasRows Then
                drGetClosingBal.Read()
                ' A NULL result or an empty table falls back to the configured business start date
                ' at 11:59 PM, so the whole start day counts as closed.
                Return CDate(IIf(IsDBNull(drGetClosingBal("Closing_Date")), CDate(GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59 PM"), drGetClosingBal("Closing_Date")))
            Else
                Return CDate(GetSystemConfigurationValue("BUSINESS_START_DATE") & " 11:59 PM")
            End If
        End Using

    End Function

    ''' <summary>
    ''' The balance is the newest closing balance for this member at this shop, carried forward to
    ''' today by CalculateOutstanding using sale-type entries. The result is returned as a Long.
    ''' </summary>
    Public Shared Function GetCustomerCurrentOutStanding(ByVal ShopId As Int32, ByVal CustomerID As Integer) As Long
        Try

            Dim dr As SqlDataReader
            Dim strSelectSQL As String
            Dim dtClosingDate As Date
            Dim dblClosingBal As Long


            ' The member's newest closing at this shop. With none, the sum restarts at
            ' BUSINESS_START_DATE from a balance of 0.
            strSelectSQL = "SELECT member_id, closing_date, closing_balance  From tblMemberClosing " & _
                              " WHERE (member_id = " & CustomerID & ") AND Shop_id =" & ShopId & " AND closing_date =(SELECT MAX(closing_date) " & _
                             "FROM tblMemberClosing WHERE (member_id = " & CustomerID & ") AND Shop_id =" & ShopId & ")"


            dr = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSelectSQL, CType(Nothing, SqlParameter()))
            Using dr
            If dr.HasRows Then
                dr.Read()
                dtClosingDate = CDate(dr("closing_date"))
                ' The closing date is the starting point for the carry-forward, so only entries
                ' after the last closing are added to its balance.
                dblClosingBal = CalculateOutstanding(CustomerID, dtClosingDate, Now.Date, dr("closing_balance"), EnumTransactionType.Sale.ToString, ShopId)
            Else
                dtClosingDate = GetSystemConfigurationValue("BUSINESS_START_DATE")
                dblClosingBal = CalculateOutstanding(CustomerID, dtClosingDate, Now.Date, 0, EnumTransactionType.Sale.ToString, ShopId)
            End If
            End Using
            Return dblClosingBal
        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region

End Class
