' Supplies the data for searching a shop's physical inventory audits. FillSearchCriteria lists
' every audit of the shop with its id, date and status. DisplaySearch takes one audit's shop and
' check id and returns its item lines with quantities and values. Both fill a DataTable through a
' SqlDataAdapter built from the connection string, which opens and closes its own connection.
' DisplaySearch also reads the product_code_only setting, which changes only the product column.
Imports System.Data.SqlClient
Imports Utility.Utility
Public Class PhysicalAuditSearchDAL

#Region "Methods"
    ''' <summary>
    ''' Callers get either True or an exception: any row from the query throws the dependent-record
    ''' message naming tblProductionInventory, rather than returning False.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objProduct As Model.Product) As Boolean
        Try
            Dim strSQL As String = ""
            Using oReader As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If oReader.HasRows = True Then
                    Throw New Exception(gstrMsgDependentRecordExist & " (tblProductionInventory)")
                End If
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function Add(ByVal objPhysicalInventoryChecks As Model.PhysicalInventoryChecks) As Boolean
    End Function

    Public Function Update(ByVal objSize As Model.Size) As Boolean
    End Function

    Public Function Deleted(ByVal objPhysicalInventoryChecks As Model.PhysicalInventoryChecks) As Boolean

    End Function

    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Try
            Dim strSQL As String = ""
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Returns all audits of the shop, open and closed, in no set order; pcheck_id is the value
    ''' DisplaySearch expects in PCheckID.
    ''' </summary>
    Public Function FillSearchCriteria(ByVal intShopId As Integer) As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim dt As New DataTable
            Dim strSQL As String = "SELECT pcheck_id, check_date AS [Check Date], status AS Status " & _
                             " FROM tblPhysicalInventoryChecks  Where shop_id = " & intShopId

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            da.Fill(dt)
            Return dt

        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

    Public Function DisplaySearch(ByVal objPhy As Model.PhysicalInventoryChecks, ByVal strProductStatus As String) As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim dt As New DataTable
            Dim strSQL As String = "SELECT tblPhysicalInventoryChecks.check_date, "

            ' With product_code_only, Product is the bare product number and size and color follow
            ' as names. Otherwise it joins the product number with the size and color codes, so
            ' number P10, size code M and color code RD give P10-M-RD. Either branch ends with a
            ' comma for the columns that follow.
            If CBool(GetSystemConfigurationValue("product_code_only")) Then
                strSQL &= "tblDefProducts.Product_number AS Product, tblDefProducts.Item_Name AS [Product Name], tblDefSizes.field_name as Size, " & _
                        " tblDefCombinitions.field_name as Color, "
            Else
                strSQL &= "tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code " & _
                         "AS Product, " & _
                        " tblDefProducts.Item_Name AS [Product Name], tblDefSizes.field_name as Size,  tblDefCombinitions.field_name as Color,"

            End If

            ' Each value column multiplies a quantity by the stored price or cost, with a missing
            ' one counting as 0. Diff is physical minus system, the opposite sign of Difference in
            ' the reversal listing: system 10, physical 7 and price 5 give Diff -3 and DiffRVal
            ' -15. All joins are inner, so an item whose product, size or combination row is
            ' missing is left out.
            strSQL &= "  tblPhysicalInventoryItems.System_Quantity AS [System Qty], ISNULL(tblPhysicalInventoryItems.Product_price, 0)  " & _
                             "* tblPhysicalInventoryItems.System_Quantity AS SystemRval, ISNULL(tblPhysicalInventoryItems.cost_price, 0)  " & _
                            "* tblPhysicalInventoryItems.System_Quantity AS SystemCval, tblPhysicalInventoryItems.Physical_Quantity AS [Physical Qty], " & _
                            " ISNULL(tblPhysicalInventoryItems.Product_price, 0) " & _
                            "* tblPhysicalInventoryItems.Physical_Quantity AS PhysicalRVal, " & _
                            " ISNULL(tblPhysicalInventoryItems.cost_price, 0)" & _
                            " * tblPhysicalInventoryItems.Physical_Quantity AS PhysicalCVal, " & _
                            " tblPhysicalInventoryItems.Physical_Quantity - tblPhysicalInventoryItems.System_Quantity AS Diff," & _
                            " ISNULL(tblPhysicalInventoryItems.Product_price, 0)  " & _
                                    "* (tblPhysicalInventoryItems.Physical_Quantity - tblPhysicalInventoryItems.System_Quantity) AS DiffRVal, " & _
                            " ISNULL(tblPhysicalInventoryItems.cost_price, 0) * (tblPhysicalInventoryItems.Physical_Quantity " & _
                                    "- tblPhysicalInventoryItems.System_Quantity) " & _
                            " AS DiffCVal, tblPhysicalInventoryItems.charged_to AS 'Charge To', tblPhysicalInventoryItems.Comments, " & _
                            " tblPhysicalInventoryItems.Display_Item AS Display, " & _
                            "tblPhysicalInventoryChecks.Status FROM tblDefCombinitions INNER JOIN " & _
                            " tblProductItem INNER JOIN " & _
                            " tblDefSizes ON   " & _
                             " tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN  " & _
                             " tblDefProducts ON  " & _
                             " tblProductItem.Product_ID = tblDefProducts.product_id ON " & _
                             " tblDefCombinitions.combinition_id = tblProductItem.Combinition_ID INNER JOIN " & _
                             " tblPhysicalInventoryChecks INNER JOIN " & _
                             " tblPhysicalInventoryItems ON   " & _
                             "tblPhysicalInventoryChecks.pcheck_id = tblPhysicalInventoryItems.pcheck_id " & _
                              " AND  tblPhysicalInventoryChecks.shop_id = tblPhysicalInventoryItems.shop_id  " & _
                             "ON  tblProductItem.Product_Item_ID = tblPhysicalInventoryItems.Product_Item_ID " & _
                            " WHERE tblPhysicalInventoryChecks.shop_id = " & objPhy.ShopID & " AND   (tblPhysicalInventoryChecks.pcheck_id = " & objPhy.PCheckID & ") "

            ' Physical Audit Items keeps rows with Display_Item 1 and Other keeps rows with 0; any
            ' other text returns both.
            If strProductStatus = "Physical Audit Items" Then
                strSQL &= " AND tblPhysicalInventoryItems.Display_Item = 1 "
            ElseIf strProductStatus = "Other" Then
                strSQL &= " AND tblPhysicalInventoryItems.Display_Item = 0 "
            End If
            ' Sorts by each table's sort_order and then its code, so lines group by product, then
            ' size, then color.
            strSQL &= " ORDER BY tblDefProducts.sort_order, tblDefProducts.Product_number," & _
                  "  tblDefSizes.sort_order, tblDefSizes.field_code, tblDefCombinitions.sort_order, tblDefCombinitions.field_code"


            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            da.Fill(dt)
            Return dt

        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
#End Region
End Class
