Option Explicit On

Imports Model
Imports Utility.Utility

''' <summary>
''' Reads and writes customer claim requests (rows of tblExchangeRequests) and their items
''' (tblExchangeRequestItems) on SQL Server. The search methods build SELECT text from the filters
''' on a CustomerClaimsModel and fill a named DataTable through a SqlDataAdapter; shop filters are
''' bound as numbered parameters made by AddShopIDParameters. AddRcords creates a request with its
''' items, and each UpdateStatus_ method stamps one stage date on a single item. Every write runs in
''' its own transaction together with its SQL log and activity log rows. An item's stage is never
''' stored as such: the searches derive it from which stage dates are null.
''' </summary>
Public Class CustomerClaimsDAL
    ''' <summary>
    ''' Returns one row per claim request matching the model's filters. Each active filter appends
    ''' an ' AND ...' term to strWhereClause, which is placed after 'Where 1 = 1', so filters
    ''' combine freely and a model with no filter set returns every request that has items.
    ''' </summary>
    Public Function SearchRecords(ByVal ObjCustomerClaims As Model.CustomerClaimsModel) As DataTable
        Dim strErrorMessage As String = ""
        Dim Dr As SqlClient.SqlDataAdapter
        Try
            ' The adapter is created with empty command text so AddShopIDParameters can attach
            ' shop parameters to its SelectCommand while the WHERE text is still being built; the
            ' finished text is assigned only once the query is complete.
            Dr = New SqlClient.SqlDataAdapter("", SQLHelper.CON_STR)
            Dim strSQL, strWhereClause As String
            Dim SearchStr_2 As Array
            Dim i As Integer

            ' Only the From value decides whether the number range is used; To is inserted as it
            ' stands. Both bounds become quoted literals with single quotes doubled, so O'Neil is
            ' written as 'O''Neil'.
            If ObjCustomerClaims.CCFNoSearchFrom <> "" Then
                strWhereClause = " AND tblExchangeRequests.erf_no BETWEEN '" & Replace(ObjCustomerClaims.CCFNoSearchFrom, "'", "''") & "' AND '" & Replace(ObjCustomerClaims.CCFNoSearchTo, "'", "''") & "'"
            Else
                strWhereClause = ""
            End If

            ' Substring match: the '%' on both sides means a search for 12 finds member numbers
            ' such as 5120 or 1299.
            If ObjCustomerClaims.MemberSearch <> "" Then
                strWhereClause = strWhereClause & " AND tblMemberInfo.member_no like '%" & Replace(ObjCustomerClaims.MemberSearch, "'", "''") & "%'"
            End If

            ' Only a DateFlag of exactly 1 turns the date range on; both dates are written as
            ' yyyy-MM-dd and BETWEEN includes both ends.
            If ObjCustomerClaims.DateFlag = 1 Then
                strWhereClause = strWhereClause & " AND tblExchangeRequests.issue_date between '" & Format(ObjCustomerClaims.FromDateSearch, "yyyy-MM-dd") & "' and '" & Format(ObjCustomerClaims.ToDateSearch, "yyyy-MM-dd") & "'"
            End If

            ' ShopIDs is a comma-separated list; for '3,7' this term becomes tblDefShops.shop_id
            ' IN (@ShopID0, @ShopID1), with the values bound as parameters rather than written
            ' into the text.
            If ObjCustomerClaims.ShopIDs <> "" Then
                strWhereClause = strWhereClause & " AND (tblDefShops.shop_id IN (" & AddShopIDParameters(Dr.SelectCommand, ObjCustomerClaims.ShopIDs) & "))"
            End If

            ' Pending is read from the stage dates: a stage is pending when the previous stage's
            ' date is set and its own is still null. Because the query joins items, a request is
            ' returned when any one of its items matches. A CCFStatus other than Pending or
            ' Selected adds no stage filter.
            If ObjCustomerClaims.CCFStatus = "Pending" Then
                ' Users other than field auditors see the head-office stages: waiting to be
                ' received, decided, sent back to the shop, or verified after closing; field
                ' auditors see the shop-side stages in the branch below. The OR'd conditions form
                ' one parenthesised group so they act as a single AND term against the earlier
                ' filters.
                If ObjCustomerClaims.User.GroupInfo.GroupType <> UserGroupType.FieldAuditor Then
                    If Trim(strWhereClause) <> "" Then
                        strWhereClause = strWhereClause & " AND ( "
                    End If

                    strWhereClause = strWhereClause & " (tblExchangeRequestItems.disp_to_ho_date is not null and tblExchangeRequestItems.recv_at_ho_date is null) "

                    strWhereClause = strWhereClause & " OR (tblExchangeRequestItems.recv_at_ho_date is not null and tblExchangeRequestItems.decision_at_ho_date is null) "

                    strWhereClause = strWhereClause & " OR (tblExchangeRequestItems.decision_at_ho_date is not null and tblExchangeRequestItems.send_to_shop_date is null ) "

                    ' This last condition covers items closed at the shop but not yet verified;
                    ' its second ')' closes the group opened by ' AND ( '.
                    strWhereClause = strWhereClause & " OR (tblExchangeRequestItems.close_at_shop_date is not null and tblExchangeRequestItems.verify_at_ho_date is null  )) "
                Else
                    If Trim(strWhereClause) <> "" Then
                        strWhereClause = strWhereClause & " AND ( "
                    End If

                    ' Field-auditor pending items: not yet dispatched to head office, or sent back
                    ' by head office but not yet received at the shop.
                    strWhereClause = strWhereClause & " (tblExchangeRequestItems.disp_to_ho_date is null) "
                    strWhereClause = strWhereClause & " OR (tblExchangeRequestItems.send_to_shop_date is not null and tblExchangeRequestItems.recv_at_shop_from_ho_date is null  )) "
                End If
            End If
            ' Selected lets the caller choose stages by their display labels; Pending and Selected
            ' are alternative values of CCFStatus, so at most one of the two blocks runs.
            If ObjCustomerClaims.CCFStatus = "Selected" Then
                If ObjCustomerClaims.SelectedCCF <> "" Then
                    ' Split does not trim, so labels must be separated by bare commas: in 'Closed
                    ' CCF, Time Barred CCF' the second label starts with a space and matches no
                    ' stage.
                    SearchStr_2 = Split(ObjCustomerClaims.SelectedCCF, ",")
                    ' Remembers where the stage conditions begin so the opening ' AND (' can be
                    ' inserted there after the loop, once it is known that at least one label
                    ' matched.
                    Dim intStagesFrom As Integer = Len(strWhereClause)
                    ' Each recognised label appends its condition followed by ' OR '; unknown
                    ' labels add nothing. The conditions use the same null and non-null date tests
                    ' as the Pending filter, plus two end states: closed at the shop and time
                    ' barred.
                    For i = 0 To SearchStr_2.Length - 1
                        If SearchStr_2(i) = "To be dispatched at HO" Then
                            strWhereClause &= " (tblExchangeRequestItems.disp_to_ho_date is null) OR "
                        Else
                            If SearchStr_2(i) = "To be received at HO" Then
                                strWhereClause &= " (tblExchangeRequestItems.disp_to_ho_date is not null and tblExchangeRequestItems.recv_at_ho_date is null) OR "
                            Else
                                If SearchStr_2(i) = "To be decided at HO" Then
                                    strWhereClause &= " (tblExchangeRequestItems.recv_at_ho_date is not null and tblExchangeRequestItems.decision_at_ho_date is null) OR "
                                Else
                                    If SearchStr_2(i) = "To be sent back to Shop" Then
                                        strWhereClause &= " (tblExchangeRequestItems.decision_at_ho_date is not null and tblExchangeRequestItems.send_to_shop_date is null ) OR "
                                    Else
                                        If SearchStr_2(i) = "To be received back at Shop" Then
                                            strWhereClause &= " (tblExchangeRequestItems.send_to_shop_date is not null and tblExchangeRequestItems.recv_at_shop_from_ho_date is null  ) OR "
                                        Else
                                            If SearchStr_2(i) = "To be verified at HO" Then
                                                strWhereClause &= " (tblExchangeRequestItems.close_at_shop_date is not null and tblExchangeRequestItems.verify_at_ho_date is null  ) OR "
                                            Else
                                                If SearchStr_2(i) = "Closed CCF" Then
                                                    strWhereClause &= " (tblExchangeRequestItems.close_at_shop_date is not null ) OR "
                                                Else
                                                    If SearchStr_2(i) = "Time Barred CCF" Then
                                                        strWhereClause &= " (tblExchangeRequestItems.time_barred_date is not null ) OR "
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    Next

                    ' A trailing 'OR ' shows that the loop appended something; without it no label
                    ' matched and the clause is left as it was.
                    If strWhereClause <> "" Then
                        If Right(strWhereClause, 3) = "OR " Then
                            ' Cuts the final 'OR ', inserts ' AND (' at the remembered position
                            ' and closes the group. Example: with ' AND x' before the loop and
                            ' labels 'Closed CCF,Time Barred CCF', the result is ' AND x AND (
                            ' (close_at_shop_date is not null ) OR  (time_barred_date is not null
                            ' ) )'.
                            strWhereClause = Left(strWhereClause, Len(strWhereClause) - 3).Insert(intStagesFrom, " AND (") & ")"
                        End If
                    End If

                End If
            End If
            strSQL = " SELECT DISTINCT tblExchangeRequests.erf_id, tblExchangeRequests.member_id, '(' + tblDefShops.shop_code + ')  ' + tblDefShops.shop_name AS Shop_Name,  tblExchangeRequests.erf_no , CONVERT(VarChar(20), tblMemberInfo.member_no) + '-' + tblDefMemberTypes.percentage_code + '-' + CASE WHEN tblMemberInfo.card_duplicate_no < 10 THEN '0' + CONVERT(varchar(20), tblMemberInfo.card_duplicate_no) ELSE CONVERT(varchar(20), tblMemberInfo.card_duplicate_no) END AS MemberNo, tblMemberInfo.member_name,tblExchangeRequests.issue_date , tblExchangeRequests.Comments, tblDefShops.shop_id FROM tblExchangeRequests INNER JOIN tblDefShops ON tblExchangeRequests.shop_id = tblDefShops.shop_id INNER JOIN tblExchangeRequestItems ON tblExchangeRequests.erf_id = tblExchangeRequestItems.erf_id AND tblExchangeRequests.shop_id = tblExchangeRequestItems.Shop_ID AND tblDefShops.shop_id = tblExchangeRequestItems.Shop_ID LEFT OUTER JOIN tblDefMemberTypes INNER JOIN tblMemberInfo ON tblDefMemberTypes.member_type_id = tblMemberInfo.member_type_id ON  tblExchangeRequests.member_id = tblMemberInfo.member_id "
            ' DISTINCT is needed because the join to tblExchangeRequestItems yields one row per
            ' item while every selected column belongs to the request; it collapses these to one
            ' row per request. The member join is LEFT OUTER and matches on both shop and member,
            ' so a request without a matching member row still appears, with a null member_name.
            strSQL = " SELECT DISTINCT tblExchangeRequests.erf_id, tblExchangeRequests.member_id, '(' + tblDefShops.shop_code + ')  ' + tblDefShops.shop_name AS Shop_Name,  tblExchangeRequests.erf_no, tblMemberInfo.member_name, tblExchangeRequests.issue_date, tblExchangeRequests.Comments,  tblDefShops.shop_id FROM tblExchangeRequests INNER JOIN tblDefShops ON tblExchangeRequests.shop_id = tblDefShops.shop_id INNER JOIN  tblExchangeRequestItems ON tblExchangeRequests.erf_id = tblExchangeRequestItems.erf_id AND  tblExchangeRequests.shop_id = tblExchangeRequestItems.Shop_ID LEFT OUTER JOIN  tblMemberInfo ON tblExchangeRequests.shop_id = tblMemberInfo.shop_id AND tblExchangeRequests.member_id = tblMemberInfo.member_id "

            ' 'Where 1 = 1' is always true and lets each filter term start with ' AND ' whether or
            ' not another term precedes it.
            strSQL &= " Where 1 = 1 " & strWhereClause
            Dr.SelectCommand.CommandText = strSQL
            Dim MainTable As New DataTable("CustomerClaimsMain")
            ' Fill opens the adapter's connection, runs the query and closes the connection again,
            ' so none stays open after return.
            Dr.Fill(MainTable)

            Return MainTable
        Catch ex As Exception
            Throw ex
        Finally
            Dr = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Lists the items of one claim request: ERFID selects the request, ShopIDs restricts the shop,
    ''' and each row gives the product code and name with the customer's comment.
    ''' </summary>
    Public Function SearchRecordsDetail(ByVal ObjCustomerClaims As Model.CustomerClaimsModel) As DataTable

        Dim Dr As SqlClient.SqlDataAdapter
        Try
            Dim strSQL As String
            Dr = New SqlClient.SqlDataAdapter("", SQLHelper.CON_STR)

            ' The system setting product_code_only chooses the form of ProductCode: exactly 'TRUE'
            ' gives the bare product number, any other value gives number-size-combination. The
            ' two branches also put ProductCode and ProductName in opposite column order, which
            ' matters only to callers that read columns by position.
            If GetSystemConfigurationValue("product_code_only") = "TRUE" Then
                strSQL = " SELECT tblExchangeRequestItems.erf_item_id, tblExchangeRequestItems.product_item_id,  tblDefProducts.Product_number AS ProductCode, tblDefProducts.item_name AS ProductName, tblExchangeRequestItems.Customer_comm FROM tblExchangeRequestItems INNER JOIN tblExchangeRequests ON tblExchangeRequestItems.erf_id = tblExchangeRequests.erf_id AND tblExchangeRequestItems.Shop_ID = tblExchangeRequests.shop_id INNER JOIN tblProductItem ON tblExchangeRequestItems.product_item_id = tblProductItem.Product_Item_ID INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN tblDefProductCombinitions ON tblProductItem.Product_Combinition_ID = tblDefProductCombinitions.product_combinition_id AND tblDefProducts.product_id = tblDefProductCombinitions.product_id And tblDefProducts.product_id = tblDefProductCombinitions.product_id Where (tblExchangeRequestItems.erf_id = @ERFID) And (tblExchangeRequestItems.shop_id = " & AddShopIDParameters(Dr.SelectCommand, ObjCustomerClaims.ShopIDs) & ")  ORDER BY tblDefProducts.Product_number "
            Else
                ' Composite code example: product number A100, size code M and combination code 02
                ' give A100-M-02; rows are sorted by that same text.
                strSQL = " SELECT tblExchangeRequestItems.erf_item_id, tblExchangeRequestItems.product_item_id, tblDefProducts.item_name AS ProductName, tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS ProductCode,  tblExchangeRequestItems.Customer_comm FROM tblExchangeRequestItems INNER JOIN tblExchangeRequests ON tblExchangeRequestItems.erf_id = tblExchangeRequests.erf_id AND  tblExchangeRequestItems.Shop_ID = tblExchangeRequests.shop_id INNER JOIN tblProductItem ON tblExchangeRequestItems.product_item_id = tblProductItem.Product_Item_ID INNER JOIN  tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id  WHERE (tblExchangeRequestItems.erf_id = @ERFID) AND (tblExchangeRequestItems.Shop_ID IN (" & AddShopIDParameters(Dr.SelectCommand, ObjCustomerClaims.ShopIDs) & "))  ORDER BY tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code "
            End If
            Dr.SelectCommand.CommandText = strSQL
            ' @ERFID is added after the shop parameters; their names (@ShopID0, @ShopID1, ...)
            ' never collide with it, so both sets live on the same command. AddShopIDParameters
            ' runs here even for an empty ShopIDs, binding one empty-string parameter.
            Dr.SelectCommand.Parameters.AddWithValue("@ERFID", ObjCustomerClaims.ERFID)
            Dim MainTable As New DataTable("CustomerClaimsDetail")
            Dr.Fill(MainTable)

            Return MainTable
        Catch ex As Exception
            Throw ex
        Finally
            Dr = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the status details of one claim item: the member's address and phone, every stage
    ''' date and comment, and the price fields. The ERFID value is compared with erf_item_id here,
    ''' so callers pass an item id in it.
    ''' </summary>
    Public Function GetCustomerClaims(ByVal ObjCustomerClaims As Model.CustomerClaimsModel) As DataTable

        Dim Dr As SqlClient.SqlDataAdapter
        Try
            Dim strSQL As String
            ' Cities join members by INNER JOIN, and that pair is RIGHT OUTER joined to the
            ' request and its items, so an item still comes back when its member or the member's
            ' city is missing, with those columns null. Under SQL Server's default settings a null
            ' part also makes the whole '+' address null.
            strSQL = " SELECT tblExchangeRequestItems.erf_item_id, tblMemberInfo.house_address + ' ' + tblMemberInfo.block_address + ' ' + tblMemberInfo.street_address + ', ' + tblDefCities.field_name AS MemberAddress, tblMemberInfo.phone_Res AS MemberPhone, tblExchangeRequestItems.Pay_AT_shop_date, tblExchangeRequestItems.pay_at_shop_comm, tblExchangeRequestItems.disp_to_ho_date, tblExchangeRequestItems.recv_at_ho_date, tblExchangeRequestItems.decision_at_ho_date, tblExchangeRequestItems.ho_decision, tblExchangeRequestItems.decision_at_ho_comm, tblExchangeRequestItems.send_to_shop_date, tblExchangeRequestItems.recv_at_shop_from_ho_date, tblExchangeRequestItems.Close_at_shop_date, tblExchangeRequestItems.Close_at_shop_comm, tblExchangeRequestItems.time_barred_date, tblExchangeRequestItems.time_barred_comm, tblExchangeRequestItems.verify_at_ho_date, tblExchangeRequestItems.verify_at_ho_comm, Current_Price, Discount, Member_Percentage FROM tblDefCities INNER JOIN tblMemberInfo ON tblDefCities.city_id = tblMemberInfo.city_ID RIGHT   OUTER JOIN tblExchangeRequests INNER JOIN tblExchangeRequestItems ON tblExchangeRequests.erf_id = tblExchangeRequestItems.erf_id ON tblMemberInfo.member_id = tblExchangeRequests.member_id WHERE  (tblExchangeRequestItems.erf_item_id = @ERFID) And (tblExchangeRequestItems.Shop_ID = @ShopID) "
            Dr = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dr.SelectCommand.Parameters.AddWithValue("@ERFID", ObjCustomerClaims.ERFID)
            ' The whole ShopIDs string is bound to a single @ShopID compared with '=', so this
            ' query expects one shop id rather than a list.
            Dr.SelectCommand.Parameters.AddWithValue("@ShopID", ObjCustomerClaims.ShopIDs)
            Dim MainTable As New DataTable("CustomerClaimsStatus")
            Dr.Fill(MainTable)

            Return MainTable
        Catch ex As Exception
            Throw ex
        Finally
            Dr = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Creates one claim request and all its items in a single transaction: header insert with its
    ''' SQL and activity logs, then one insert and one SQL log per product. Returns True after the
    ''' commit.
    ''' </summary>
    Public Function AddRcords(ByVal objCustomerClaims As Model.CustomerClaimsModel) As Boolean
        Dim Con As SqlClient.SqlConnection
        Con = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        Con.Open()
        Dim Tran As SqlClient.SqlTransaction
        ' The transaction is begun before any statement so the header, the items and all log rows
        ' commit or roll back together.
        Tran = Con.BeginTransaction

        Try
            Dim strSQL As String
            ' ShopIDs must hold one integer for CInt to succeed. The trailing 'Select
            ' SCOPE_IDENTITY()' returns the identity generated by this insert in this scope, so
            ' inserts by triggers or other sessions do not change it. Sale_ID and the nine care
            ' columns are always stored as NULL.
            strSQL = " Insert into tblExchangeRequests (shop_id, member_id, Sale_ID, erf_no, issue_date, Comments, Machine, Hand, Dry_Clean, Bleached, Rubbed, Tumbler, Sun, Shade, Dryer) VALUES (" & CInt(objCustomerClaims.ShopIDs) & "," & objCustomerClaims.Member.MemberID & ", NULL, N'" & Replace(objCustomerClaims.ERFNO, "'", "''") & "','" & Format(objCustomerClaims.IssueDate, "yyyy-MM-dd") & "', N'" & Replace(objCustomerClaims.Comments, "'", "''") & "', NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL) Select SCOPE_IDENTITY() "
            Dim ERF_ID As Integer
            ' SCOPE_IDENTITY comes back as a decimal; CInt turns it into the new erf_id that every
            ' item row below uses as its request key.
            ERF_ID = CInt(SQLHelper.ExecuteScaler(Tran, CommandType.Text, strSQL, Nothing))

            ' ActivityLog is one shared object on the model: each log call reads whatever fields
            ' are set at that moment, and fields set here stay set for the later calls in this
            ' method.
            objCustomerClaims.ActivityLog.SQLType = "Save"
            objCustomerClaims.ActivityLog.TableName = "tblExchangeRequests"
            objCustomerClaims.ActivityLog.SQL = strSQL
            objCustomerClaims.ActivityLog.ShopID = CInt(objCustomerClaims.ShopIDs)
            objCustomerClaims.ActivityLog.UserID = objCustomerClaims.ActivityLog.UserID

            ' Passing Tran writes the log row inside the same transaction, so a later failure
            ' removes it along with the data.
            UtilityDAL.BuildSQLLog(objCustomerClaims.ActivityLog, Tran)
            objCustomerClaims.ActivityLog.ShopID = CInt(objCustomerClaims.ShopIDs)
            objCustomerClaims.ActivityLog.ScreenTitle = "Customer Claims"
            objCustomerClaims.ActivityLog.FormAction = "Save"
            objCustomerClaims.ActivityLog.UserID = objCustomerClaims.ActivityLog.UserID
            objCustomerClaims.ActivityLog.LogRef = ERF_ID
            objCustomerClaims.ActivityLog.RefType = "Erf Item Id"
            objCustomerClaims.ActivityLog.LogGroup = "Shop Activities"

            ' The activity log is written once per request, after the header insert and before any
            ' item; the loop below writes only SQL logs.
            UtilityDAL.BuildActivityLog(objCustomerClaims.ActivityLog, Tran)

            Dim objProduct As Product
            ' An empty ProductInfo is accepted and leaves a request with no items; SearchRecords
            ' joins items with INNER JOIN, so such a request does not appear in its results.
            For Each objProduct In objCustomerClaims.ProductInfo

                ' Each item stores the request id from the header insert, the product's ProductID
                ' as product_item_id, the comment and the shop id again. No stage date is set
                ' here; while they stay null the stage filters treat the item as not yet
                ' dispatched to head office.
                strSQL = "Insert Into tblExchangeRequestItems (erf_id, product_item_id, Customer_comm, Shop_ID) VALUES (" & ERF_ID & ", " & objProduct.ProductID & ", N'" & Replace(objProduct.Comments, "'", "''") & "', " & CInt(objCustomerClaims.ShopIDs) & ")"
                ' ExecuteScaler is also used for this plain insert; its return value is ignored.
                SQLHelper.ExecuteScaler(Tran, CommandType.Text, strSQL, Nothing)

                objCustomerClaims.ActivityLog.SQLType = "Save"
                objCustomerClaims.ActivityLog.TableName = "tblExchangeRequestItems"
                objCustomerClaims.ActivityLog.SQL = strSQL
                objCustomerClaims.ActivityLog.ShopID = CInt(objCustomerClaims.ShopIDs)
                objCustomerClaims.ActivityLog.UserID = objCustomerClaims.ActivityLog.UserID

                UtilityDAL.BuildSQLLog(objCustomerClaims.ActivityLog, Tran)
            Next


            ' Commit is reached only after every item insert and log write has succeeded.
            Tran.Commit()
            Return True
        Catch ex As SqlClient.SqlException
            ' Only a SqlException triggers the rollback; the Finally block closes the connection
            ' in every case.
            Tran.Rollback()
            Throw ex
        Finally
            Con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns a one-row table with column NewERF: the highest erf_id among the shop's requests
    ''' plus one, or 1 when the shop has none. Example: ids 5, 9 and 41 give 42. The value is
    ''' computed from erf_id, not from erf_no.
    ''' </summary>
    Public Function GetLatestERFNo(ByVal objCustomerClaims As Model.CustomerClaimsModel) As DataTable
        Dim Dr As SqlClient.SqlDataAdapter
        Try
            Dim strSQL As String
            ' The outer isnull covers a shop with no rows, where MAX returns NULL; the inner one
            ' counts a null erf_id as 0.
            strSQL = " SELECT isnull(max(convert(integer, isnull(erf_id,0))),0) + 1 AS NewERF From tblExchangeRequests WHERE (shop_id = @ShopID)"
            Dr = New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dr.SelectCommand.Parameters.AddWithValue("@ShopID", objCustomerClaims.ShopIDs)
            Dim MainTable As New DataTable("GetLatestERFNo")
            Dr.Fill(MainTable)

            Return MainTable
        Catch ex As Exception
            Throw ex
        Finally
            Dr = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Records payment at the shop for one item: sets Pay_AT_shop_date from ToDate, the comment,
    ''' and the price, discount and member percentage, then writes the SQL and activity logs, all in
    ''' one transaction.
    ''' </summary>
    Public Function UpdateStatus_Pay_At_Shop(ByVal objCustomerClaims As Model.CustomerClaimsModel) As Boolean
        Dim Con As SqlClient.SqlConnection
        Con = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        Con.Open()
        Dim Tran As SqlClient.SqlTransaction
        Tran = Con.BeginTransaction

        Try
            Dim strSQL As String
            ' The row is addressed by item id and shop id together. CurrentPrice, Discount and
            ' MemberPercentage are written unquoted, so each must render as a SQL number.
            strSQL = " Update tblExchangeRequestItems SET " & _
                     " Pay_AT_shop_date = '" & Format(objCustomerClaims.ToDate, "yyyy-MM-dd") & "'," & _
                     " pay_at_shop_comm = N'" & Replace(objCustomerClaims.Comments, "'", "''") & "', " & _
                     " Current_Price = " & objCustomerClaims.CurrentPrice & ", " & _
                     " Discount = " & objCustomerClaims.Discount & ", " & _
                     " Member_Percentage = " & objCustomerClaims.MemberPercentage & _
                     " WHERE erf_item_id = " & objCustomerClaims.Erf_Item_ID & " AND shop_id = " & CInt(objCustomerClaims.ShopIDs)
            ' A key that matches no row updates nothing; the method still logs, commits and
            ' returns True.
            SQLHelper.ExecuteScaler(Tran, CommandType.Text, strSQL, Nothing)

            ' The log fields are set afresh before each log call because ActivityLog is shared;
            ' every status method below repeats this pattern.
            objCustomerClaims.ActivityLog.SQLType = "UPDATE"
            objCustomerClaims.ActivityLog.TableName = "tblExchangeRequests"
            objCustomerClaims.ActivityLog.SQL = strSQL
            objCustomerClaims.ActivityLog.ShopID = CInt(objCustomerClaims.ShopIDs)
            objCustomerClaims.ActivityLog.UserID = objCustomerClaims.ActivityLog.UserID
            UtilityDAL.BuildSQLLog(objCustomerClaims.ActivityLog, Tran)

            objCustomerClaims.ActivityLog.ShopID = CInt(objCustomerClaims.ShopIDs)
            objCustomerClaims.ActivityLog.ScreenTitle = "Customer Claims"
            objCustomerClaims.ActivityLog.FormAction = "UPDATE"
            objCustomerClaims.ActivityLog.UserID = objCustomerClaims.ActivityLog.UserID
            ' LogRef holds both keys as text, matching RefType below: item 15 in shop 3 gives
            ' '15,3'.
            objCustomerClaims.ActivityLog.LogRef = objCustomerClaims.Erf_Item_ID & "," & objCustomerClaims.ShopIDs
            objCustomerClaims.ActivityLog.RefType = "Erf Item Id, Shop ID"
            objCustomerClaims.ActivityLog.LogGroup = "Shop Activities"

            UtilityDAL.BuildActivityLog(objCustomerClaims.ActivityLog, Tran)

            Tran.Commit()
            Return True
        Catch ex As SqlClient.SqlException
            Tran.Rollback()
            Throw ex
        Finally
            Con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Marks one item as dispatched to head office by setting disp_to_ho_date from ToDate and
    ''' storing the price fields again; in the search filters the item moves from 'To be dispatched
    ''' at HO' to 'To be received at HO'.
    ''' </summary>
    Public Function UpdateStatus_DispatchToHO(ByVal objCustomerClaims As Model.CustomerClaimsModel) As Boolean
        Dim Con As SqlClient.SqlConnection
        Con = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        Con.Open()
        Dim Tran As SqlClient.SqlTransaction
        Tran = Con.BeginTransaction

        Try
            Dim strSQL As String
            ' The UPDATE has no condition on earlier stage dates; calling the status methods in
            ' stage order is up to the callers.
            strSQL = " Update tblExchangeRequestItems SET " & _
                     " disp_to_ho_date  = '" & Format(objCustomerClaims.ToDate, "yyyy-MM-dd") & "'," & _
                     " Current_Price = " & objCustomerClaims.CurrentPrice & ", " & _
                     " Discount = " & objCustomerClaims.Discount & ", " & _
                     " Member_Percentage = " & objCustomerClaims.MemberPercentage & _
                     " WHERE erf_item_id = " & objCustomerClaims.Erf_Item_ID & " AND shop_id = " & CInt(objCustomerClaims.ShopIDs)
            SQLHelper.ExecuteScaler(Tran, CommandType.Text, strSQL, Nothing)

            objCustomerClaims.ActivityLog.SQLType = "UPDATE"
            objCustomerClaims.ActivityLog.TableName = "tblExchangeRequests"
            objCustomerClaims.ActivityLog.SQL = strSQL
            objCustomerClaims.ActivityLog.ShopID = CInt(objCustomerClaims.ShopIDs)
            objCustomerClaims.ActivityLog.UserID = objCustomerClaims.ActivityLog.UserID
            UtilityDAL.BuildSQLLog(objCustomerClaims.ActivityLog, Tran)

            objCustomerClaims.ActivityLog.ShopID = CInt(objCustomerClaims.ShopIDs)
            objCustomerClaims.ActivityLog.ScreenTitle = "Customer Claims"
            objCustomerClaims.ActivityLog.FormAction = "UPDATE"
            objCustomerClaims.ActivityLog.UserID = objCustomerClaims.ActivityLog.UserID
            objCustomerClaims.ActivityLog.LogRef = objCustomerClaims.Erf_Item_ID & "," & objCustomerClaims.ShopIDs
            objCustomerClaims.ActivityLog.RefType = "Erf Item Id, Shop ID"
            objCustomerClaims.ActivityLog.LogGroup = "Shop Activities"

            UtilityDAL.BuildActivityLog(objCustomerClaims.ActivityLog, Tran)

            Tran.Commit()
            Return True
        Catch ex As SqlClient.SqlException
            Tran.Rollback()
            Throw ex
        Finally
            Con.Close()
        End Try
    End Function
    ''' <summary>
    ''' Marks one item as received back at the shop from head office, which ends the 'To be received
    ''' back at Shop' stage; no comment or price is stored for this step.
    ''' </summary>
    Public Function UpdateStatus_ReceiveFromHO(ByVal objCustomerClaims As Model.CustomerClaimsModel) As Boolean
        Dim Con As SqlClient.SqlConnection
        Con = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        Con.Open()
        Dim Tran As SqlClient.SqlTransaction
        Tran = Con.BeginTransaction

        Try
            Dim strSQL As String
            strSQL = " Update tblExchangeRequestItems SET " & _
                     " recv_at_shop_from_ho_date  = '" & Format(objCustomerClaims.ToDate, "yyyy-MM-dd") & "' " & _
                     " WHERE erf_item_id = " & objCustomerClaims.Erf_Item_ID & " AND shop_id = " & CInt(objCustomerClaims.ShopIDs)
            SQLHelper.ExecuteScaler(Tran, CommandType.Text, strSQL, Nothing)

            objCustomerClaims.ActivityLog.SQLType = "UPDATE"
            objCustomerClaims.ActivityLog.TableName = "tblExchangeRequests"
            objCustomerClaims.ActivityLog.SQL = strSQL
            objCustomerClaims.ActivityLog.ShopID = CInt(objCustomerClaims.ShopIDs)
            objCustomerClaims.ActivityLog.UserID = objCustomerClaims.ActivityLog.UserID
            UtilityDAL.BuildSQLLog(objCustomerClaims.ActivityLog, Tran)

            objCustomerClaims.ActivityLog.ShopID = CInt(objCustomerClaims.ShopIDs)
            objCustomerClaims.ActivityLog.ScreenTitle = "Customer Claims"
            objCustomerClaims.ActivityLog.FormAction = "UPDATE"
            objCustomerClaims.ActivityLog.UserID = objCustomerClaims.ActivityLog.UserID
            objCustomerClaims.ActivityLog.LogRef = objCustomerClaims.Erf_Item_ID & "," & objCustomerClaims.ShopIDs
            objCustomerClaims.ActivityLog.RefType = "Erf Item Id, Shop ID"
            objCustomerClaims.ActivityLog.LogGroup = "Shop Activities"

            UtilityDAL.BuildActivityLog(objCustomerClaims.ActivityLog, Tran)

            Tran.Commit()
            Return True
        Catch ex As SqlClient.SqlException
            Tran.Rollback()
            Throw ex
        Finally
            Con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Closes one item at the shop: sets Close_at_shop_date and its comment and updates the member
    ''' percentage. Once the date is set the item counts as 'Closed CCF' and as 'To be verified at
    ''' HO' until verify_at_ho_date is set.
    ''' </summary>
    Public Function UpdateStatus_CloseERF(ByVal objCustomerClaims As Model.CustomerClaimsModel) As Boolean
        Dim Con As SqlClient.SqlConnection
        Con = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        Con.Open()
        Dim Tran As SqlClient.SqlTransaction
        Tran = Con.BeginTransaction

        Try
            Dim strSQL As String

            strSQL = " Update tblExchangeRequestItems SET " & _
                     " Close_at_shop_date = '" & Format(objCustomerClaims.ToDate, "yyyy-MM-dd") & "'," & _
                     " Close_at_shop_comm = N'" & Replace(objCustomerClaims.Comments, "'", "''") & "', " & _
                     " Member_Percentage = " & objCustomerClaims.MemberPercentage & _
                     " WHERE erf_item_id = " & objCustomerClaims.Erf_Item_ID & " AND shop_id = " & CInt(objCustomerClaims.ShopIDs)
            SQLHelper.ExecuteScaler(Tran, CommandType.Text, strSQL, Nothing)

            objCustomerClaims.ActivityLog.SQLType = "UPDATE"
            objCustomerClaims.ActivityLog.TableName = "tblExchangeRequests"
            objCustomerClaims.ActivityLog.SQL = strSQL
            objCustomerClaims.ActivityLog.ShopID = CInt(objCustomerClaims.ShopIDs)
            objCustomerClaims.ActivityLog.UserID = objCustomerClaims.ActivityLog.UserID
            UtilityDAL.BuildSQLLog(objCustomerClaims.ActivityLog, Tran)

            objCustomerClaims.ActivityLog.ShopID = CInt(objCustomerClaims.ShopIDs)
            objCustomerClaims.ActivityLog.ScreenTitle = "Customer Claims"
            objCustomerClaims.ActivityLog.FormAction = "UPDATE"
            objCustomerClaims.ActivityLog.UserID = objCustomerClaims.ActivityLog.UserID
            objCustomerClaims.ActivityLog.LogRef = objCustomerClaims.Erf_Item_ID & "," & objCustomerClaims.ShopIDs
            objCustomerClaims.ActivityLog.RefType = "Erf Item Id, Shop ID"
            objCustomerClaims.ActivityLog.LogGroup = "Shop Activities"
            UtilityDAL.BuildActivityLog(objCustomerClaims.ActivityLog, Tran)

            Tran.Commit()
            Return True
        Catch ex As SqlClient.SqlException
            Tran.Rollback()
            Throw ex
        Finally
            Con.Close()
        End Try
    End Function


    ''' <summary>
    ''' Marks one item as time barred with a date and a comment; only time_barred_date, which the
    ''' 'Time Barred CCF' filter tests, is set, and no other stage date is cleared.
    ''' </summary>
    Public Function UpdateStatus_TimeBarred(ByVal objCustomerClaims As Model.CustomerClaimsModel) As Boolean
        Dim Con As SqlClient.SqlConnection
        Con = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        Con.Open()
        Dim Tran As SqlClient.SqlTransaction
        Tran = Con.BeginTransaction

        Try
            Dim strSQL As String
            strSQL = " Update tblExchangeRequestItems SET " & _
                     " time_barred_date = '" & Format(objCustomerClaims.ToDate, "yyyy-MM-dd") & "'," & _
                     " time_barred_comm = N'" & Replace(objCustomerClaims.Comments, "'", "''") & "' " & _
                     " WHERE erf_item_id = " & objCustomerClaims.Erf_Item_ID & " AND shop_id = " & CInt(objCustomerClaims.ShopIDs)
            SQLHelper.ExecuteScaler(Tran, CommandType.Text, strSQL, Nothing)

            objCustomerClaims.ActivityLog.SQLType = "UPDATE"
            objCustomerClaims.ActivityLog.TableName = "tblExchangeRequests"
            objCustomerClaims.ActivityLog.SQL = strSQL
            objCustomerClaims.ActivityLog.ShopID = CInt(objCustomerClaims.ShopIDs)
            objCustomerClaims.ActivityLog.UserID = objCustomerClaims.ActivityLog.UserID
            UtilityDAL.BuildSQLLog(objCustomerClaims.ActivityLog, Tran)

            objCustomerClaims.ActivityLog.ShopID = CInt(objCustomerClaims.ShopIDs)
            objCustomerClaims.ActivityLog.ScreenTitle = "Customer Claims"
            objCustomerClaims.ActivityLog.FormAction = "UPDATE"
            objCustomerClaims.ActivityLog.UserID = objCustomerClaims.ActivityLog.UserID
            objCustomerClaims.ActivityLog.LogRef = objCustomerClaims.Erf_Item_ID & "," & objCustomerClaims.ShopIDs
            objCustomerClaims.ActivityLog.RefType = "Erf Item Id, Shop ID"
            objCustomerClaims.ActivityLog.LogGroup = "Shop Activities"
            UtilityDAL.BuildActivityLog(objCustomerClaims.ActivityLog, Tran)

            Tran.Commit()
            Return True
        Catch ex As SqlClient.SqlException
            Tran.Rollback()
            Throw ex
        Finally
            Con.Close()
        End Try
    End Function


    ''' <summary>
    ''' Records receipt at head office, moving the item from 'To be received at HO' to 'To be
    ''' decided at HO' in the filters.
    ''' </summary>
    Public Function UpdateStatus_ReceiveAtHO(ByVal objCustomerClaims As Model.CustomerClaimsModel) As Boolean
        Dim Con As SqlClient.SqlConnection
        Con = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        Con.Open()
        Dim Tran As SqlClient.SqlTransaction
        Tran = Con.BeginTransaction

        Try
            Dim strSQL As String
            strSQL = " Update tblExchangeRequestItems SET " & _
                     " recv_at_ho_date = '" & Format(objCustomerClaims.ToDate, "yyyy-MM-dd") & "'" & _
                     " WHERE erf_item_id = " & objCustomerClaims.Erf_Item_ID & " AND shop_id = " & CInt(objCustomerClaims.ShopIDs)
            SQLHelper.ExecuteScaler(Tran, CommandType.Text, strSQL, Nothing)

            objCustomerClaims.ActivityLog.SQLType = "UPDATE"
            objCustomerClaims.ActivityLog.TableName = "tblExchangeRequests"
            objCustomerClaims.ActivityLog.SQL = strSQL
            objCustomerClaims.ActivityLog.ShopID = CInt(objCustomerClaims.ShopIDs)
            objCustomerClaims.ActivityLog.UserID = objCustomerClaims.ActivityLog.UserID
            UtilityDAL.BuildSQLLog(objCustomerClaims.ActivityLog, Tran)

            objCustomerClaims.ActivityLog.ShopID = CInt(objCustomerClaims.ShopIDs)
            objCustomerClaims.ActivityLog.ScreenTitle = "Customer Claims"
            objCustomerClaims.ActivityLog.FormAction = "UPDATE"
            objCustomerClaims.ActivityLog.UserID = objCustomerClaims.ActivityLog.UserID
            objCustomerClaims.ActivityLog.LogRef = objCustomerClaims.Erf_Item_ID & "," & objCustomerClaims.ShopIDs
            objCustomerClaims.ActivityLog.RefType = "Erf Item Id, Shop ID"
            objCustomerClaims.ActivityLog.LogGroup = "Shop Activities"
            UtilityDAL.BuildActivityLog(objCustomerClaims.ActivityLog, Tran)

            Tran.Commit()
            Return True
        Catch ex As SqlClient.SqlException
            Tran.Rollback()
            Throw ex
        Finally
            Con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Stores head office's decision on one item: the decision date, its comment and ho_decision.
    ''' Setting the date moves the item to 'To be sent back to Shop'.
    ''' </summary>
    Public Function UpdateStatus_DecidedAtHO(ByVal objCustomerClaims As Model.CustomerClaimsModel) As Boolean
        Dim Con As SqlClient.SqlConnection
        Con = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        Con.Open()
        Dim Tran As SqlClient.SqlTransaction
        Tran = Con.BeginTransaction

        Try
            Dim strSQL As String
            ' HODecision is inserted without quotes, so it must render as a value SQL accepts
            ' unquoted, such as a number.
            strSQL = " Update tblExchangeRequestItems SET " & _
                     " decision_at_ho_date = '" & Format(objCustomerClaims.ToDate, "yyyy-MM-dd") & "'," & _
                     " decision_at_ho_comm = N'" & Replace(objCustomerClaims.Comments, "'", "''") & "', " & _
                     " ho_decision = " & objCustomerClaims.HODecision & _
                     " WHERE erf_item_id = " & objCustomerClaims.Erf_Item_ID & " AND shop_id = " & CInt(objCustomerClaims.ShopIDs)
            SQLHelper.ExecuteScaler(Tran, CommandType.Text, strSQL, Nothing)

            objCustomerClaims.ActivityLog.SQLType = "UPDATE"
            objCustomerClaims.ActivityLog.TableName = "tblExchangeRequests"
            objCustomerClaims.ActivityLog.SQL = strSQL
            objCustomerClaims.ActivityLog.ShopID = CInt(objCustomerClaims.ShopIDs)
            objCustomerClaims.ActivityLog.UserID = objCustomerClaims.ActivityLog.UserID
            UtilityDAL.BuildSQLLog(objCustomerClaims.ActivityLog, Tran)

            objCustomerClaims.ActivityLog.ShopID = CInt(objCustomerClaims.ShopIDs)
            objCustomerClaims.ActivityLog.ScreenTitle = "Customer Claims"
            objCustomerClaims.ActivityLog.FormAction = "UPDATE"
            objCustomerClaims.ActivityLog.UserID = objCustomerClaims.ActivityLog.UserID
            objCustomerClaims.ActivityLog.LogRef = objCustomerClaims.Erf_Item_ID & "," & objCustomerClaims.ShopIDs
            objCustomerClaims.ActivityLog.RefType = "Erf Item Id, Shop ID"
            objCustomerClaims.ActivityLog.LogGroup = "Shop Activities"
            UtilityDAL.BuildActivityLog(objCustomerClaims.ActivityLog, Tran)

            Tran.Commit()
            Return True
        Catch ex As SqlClient.SqlException
            Tran.Rollback()
            Throw ex
        Finally
            Con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Sets send_to_shop_date, after which the item waits in 'To be received back at Shop' until
    ''' UpdateStatus_ReceiveFromHO sets the next date.
    ''' </summary>
    Public Function UpdateStatus_SendToShop(ByVal objCustomerClaims As Model.CustomerClaimsModel) As Boolean
        Dim Con As SqlClient.SqlConnection
        Con = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        Con.Open()
        Dim Tran As SqlClient.SqlTransaction
        Tran = Con.BeginTransaction

        Try
            Dim strSQL As String
            strSQL = " Update tblExchangeRequestItems SET " & _
                     " send_to_shop_date = '" & Format(objCustomerClaims.ToDate, "yyyy-MM-dd") & "' " & _
                     " WHERE erf_item_id = " & objCustomerClaims.Erf_Item_ID & " AND shop_id = " & CInt(objCustomerClaims.ShopIDs)
            SQLHelper.ExecuteScaler(Tran, CommandType.Text, strSQL, Nothing)

            objCustomerClaims.ActivityLog.SQLType = "UPDATE"
            objCustomerClaims.ActivityLog.TableName = "tblExchangeRequests"
            objCustomerClaims.ActivityLog.SQL = strSQL
            objCustomerClaims.ActivityLog.ShopID = CInt(objCustomerClaims.ShopIDs)
            objCustomerClaims.ActivityLog.UserID = objCustomerClaims.ActivityLog.UserID
            UtilityDAL.BuildSQLLog(objCustomerClaims.ActivityLog, Tran)

            objCustomerClaims.ActivityLog.ShopID = CInt(objCustomerClaims.ShopIDs)
            objCustomerClaims.ActivityLog.ScreenTitle = "Customer Claims"
            objCustomerClaims.ActivityLog.FormAction = "UPDATE"
            objCustomerClaims.ActivityLog.UserID = objCustomerClaims.ActivityLog.UserID
            objCustomerClaims.ActivityLog.LogRef = objCustomerClaims.Erf_Item_ID & "," & objCustomerClaims.ShopIDs
            objCustomerClaims.ActivityLog.RefType = "Erf Item Id, Shop ID"
            objCustomerClaims.ActivityLog.LogGroup = "Shop Activities"
            UtilityDAL.BuildActivityLog(objCustomerClaims.ActivityLog, Tran)

            Tran.Commit()
            Return True
        Catch ex As SqlClient.SqlException
            Tran.Rollback()
            Throw ex
        Finally
            Con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Verification at head office: sets verify_at_ho_date and its comment, which ends the 'To be
    ''' verified at HO' stage of a closed item.
    ''' </summary>
    Public Function UpdateStatus_Verify(ByVal objCustomerClaims As Model.CustomerClaimsModel) As Boolean
        Dim Con As SqlClient.SqlConnection
        Con = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        Con.Open()
        Dim Tran As SqlClient.SqlTransaction
        Tran = Con.BeginTransaction

        Try
            Dim strSQL As String
            strSQL = " Update tblExchangeRequestItems SET " & _
                     " verify_at_ho_date = '" & Format(objCustomerClaims.ToDate, "yyyy-MM-dd") & "'," & _
                     " verify_at_ho_comm = N'" & Replace(objCustomerClaims.Comments, "'", "''") & "' " & _
                     " WHERE erf_item_id = " & objCustomerClaims.Erf_Item_ID & " AND shop_id = " & CInt(objCustomerClaims.ShopIDs)
            SQLHelper.ExecuteScaler(Tran, CommandType.Text, strSQL, Nothing)

            objCustomerClaims.ActivityLog.SQLType = "UPDATE"
            objCustomerClaims.ActivityLog.TableName = "tblExchangeRequests"
            objCustomerClaims.ActivityLog.SQL = strSQL
            objCustomerClaims.ActivityLog.ShopID = CInt(objCustomerClaims.ShopIDs)
            objCustomerClaims.ActivityLog.UserID = objCustomerClaims.ActivityLog.UserID
            UtilityDAL.BuildSQLLog(objCustomerClaims.ActivityLog, Tran)

            objCustomerClaims.ActivityLog.ShopID = CInt(objCustomerClaims.ShopIDs)
            objCustomerClaims.ActivityLog.ScreenTitle = "Customer Claims"
            objCustomerClaims.ActivityLog.FormAction = "UPDATE"
            objCustomerClaims.ActivityLog.UserID = objCustomerClaims.ActivityLog.UserID
            objCustomerClaims.ActivityLog.LogRef = objCustomerClaims.Erf_Item_ID & "," & objCustomerClaims.ShopIDs
            objCustomerClaims.ActivityLog.RefType = "Erf Item Id, Shop ID"
            objCustomerClaims.ActivityLog.LogGroup = "Shop Activities"
            UtilityDAL.BuildActivityLog(objCustomerClaims.ActivityLog, Tran)

            Tran.Commit()
            Return True
        Catch ex As SqlClient.SqlException
            Tran.Rollback()
            Throw ex
        Finally
            Con.Close()
        End Try
    End Function

    Private Shared Function AddShopIDParameters(ByVal Cmd As SqlClient.SqlCommand, ByVal ShopIDs As String) As String
        ' An empty input still splits into one element, the empty string, so at least one
        ' parameter is always created.
        Dim Ids() As String = Split(ShopIDs, ",")
        Dim Names(Ids.Length - 1) As String
        For i As Integer = 0 To Ids.Length - 1
            ' Names are numbered by position, so they are unique within one call; a second call on
            ' the same command would add @ShopID0 again, and each method here calls it once per
            ' command.
            Names(i) = "@ShopID" & i
            ' Each value is trimmed and bound as a string; SQL Server converts it when comparing
            ' with the numeric shop_id column.
            Cmd.Parameters.AddWithValue(Names(i), Trim(Ids(i)))
        Next
        Return String.Join(", ", Names)
    End Function


End Class
