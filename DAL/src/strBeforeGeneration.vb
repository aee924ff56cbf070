Imports Model
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Utility
Imports Utility.Utility

''' <summary>
''' Data access for the STR generation screen. It builds the product-by-shop grid and the shop and
''' media lists, and saves a master STR with its product and shop data. It then creates one STR per
''' shop column, all in one transaction. Product status updates and a few lookups sit here as well.
''' </summary>
Public Class strBeforeGeneration
  Private blnChargeWastage As Boolean
  Dim blnAllowSaving As Boolean

  ''' <summary>
  ''' Opens its own connection and transaction and passes the same transaction to every insert,
  ''' every log call and GenerateSTRs. The work commits only when GenerateSTRs returns True. A False
  ''' result rolls back and returns False, and any exception rolls back and is rethrown. The
  ''' connection is closed in Finally on every path.
  ''' </summary>
  Public Function Add(ByVal objSTRGen As Model.strBeforeGeneration) As Boolean

    ' Starts as Nothing so the Catch blocks can tell whether the progress form was ever created
    ' before disposing it.
    Dim pb As frmProgressBar_Dynamic = Nothing
    Dim cn As New SqlConnection(SQLHelper.CON_STR)
    cn.Open()
    Dim tran As SqlTransaction
    tran = cn.BeginTransaction

    Try

      Dim intStr_master_id As Integer
      Dim strSQL As String
      Dim dblspValue As Double
      Dim intShopCount As Integer
      Dim intFixedCount As Integer
      Dim dblPrevValue As Double
      Dim dr As DataRow
      Dim i As Integer
      Dim j As Integer
      Dim shopCodes As String
      ' Builds the shop list attached to every SQL log entry: the source shop first, then each
      ' destination ShopID. For example, source 3 with destinations 5 and 7 gives "3,5,7".
      shopCodes = objSTRGen.Source_ShopID

      For Each dr In objSTRGen.Destination_Shop.Rows
        shopCodes = shopCodes & "," & dr("ShopID").ToString()
      Next

      ' transfer_mode is 0 for OneToMany and OneToOne and 1 for any other mode, such as ManyToOne.
      ' Include_Ordered_Qty is 1 when Inc_SourceQty is set. Single quotes in the reference are
      ' doubled, and the trailing Select Scope_Identity() makes the scalar call return the new
      ' master key.
      strSQL = "insert into tblSTRMaster(str_name,src_dest_shop_id,str_date,transfer_mode, Include_Ordered_Qty) values  ('" _
       + Replace(objSTRGen.STR_RefNo, "'", "''") & "'," & CStr(objSTRGen.Source_ShopID) & ",'" & Format(objSTRGen.STRDate, "yyyy-MM-dd") & "'," &
       IIf(objSTRGen.STR_Mode = "OneToMany" Or objSTRGen.STR_Mode = "OneToOne", "0", "1") & " " & _
       ", " & IIf(objSTRGen.Inc_SourceQty, 1, 0) & " ) Select Scope_Identity()"

      intStr_master_id = Convert.ToInt32(SQLHelper.ExecuteScaler(tran, CommandType.Text, strSQL, Nothing))


      ' This statement is never executed; it is only built for the SQL log. It repeats the insert
      ' with the generated str_master_id written out, so the logged text names the exact row
      ' created above.
      strSQL = "insert into tblSTRMaster(str_master_id,str_name,src_dest_shop_id,str_date,transfer_mode, Include_Ordered_Qty) values  (" & CStr(intStr_master_id) & ",'" _
                                     & Replace(objSTRGen.STR_RefNo, "'", "''") & "'," & CStr(objSTRGen.Source_ShopID) & ",'" & Format(objSTRGen.STRDate, "yyyy-MM-dd") & "'," &
       IIf(objSTRGen.STR_Mode = "OneToMany" Or objSTRGen.STR_Mode = "OneToOne", "0", "1") & " " & _
       ", " & IIf(objSTRGen.Inc_SourceQty, 1, 0) & " )"

      objSTRGen.ActivityLog.SQLType = "INSERT"
      objSTRGen.ActivityLog.TableName = "tblSTRMaster"
      objSTRGen.ActivityLog.SQL = strSQL
      objSTRGen.ActivityLog.ShopIDList = shopCodes


      ' The SQL log entry is written before FormAction, LogRef and RefType are set, so only the
      ' activity log entry carries the master id as its reference.
      UtilityDAL.BuildSQLLog(objSTRGen.ActivityLog, tran)
      objSTRGen.ActivityLog.FormAction = "Save"
      objSTRGen.ActivityLog.LogRef = intStr_master_id
      objSTRGen.ActivityLog.RefType = "Master STR ID"
      UtilityDAL.BuildActivityLog(objSTRGen.ActivityLog, tran)


      ' The progress bar maximum is the product row count, and the loop below advances it once per
      ' product row.
      pb = ShowProgressBar_Dynamic("frmSTRBeforeGeneration", objSTRGen.STR_Products.Rows.Count, "Generating STR")
      ' DoEvents calls throughout keep the form repainting while the long insert loop runs on the
      ' UI thread.
      Application.DoEvents()

      Application.DoEvents()

      For i = 0 To objSTRGen.STR_Products.Rows.Count - 1

        Application.DoEvents()
        Application.DoEvents()
        pb.PB.Value = pb.PB.Value + 1
        If objSTRGen.STR_Mode = "ManyToOne" Then
          If i > objSTRGen.Destination_Shop.Rows.Count - 1 Then
            j = 0
          Else
            j = i
          End If
          ' A DBNull Source Qty is stored as 0 in source_product_balance.
          dblspValue = IIf(IsDBNull(objSTRGen.STR_Products.Rows(i)("Source Qty")), 0, objSTRGen.STR_Products.Rows(i)("Source Qty"))
        Else
          dblspValue = IIf(IsDBNull(objSTRGen.STR_Products.Rows(i)("Source Qty")), 0, objSTRGen.STR_Products.Rows(i)("Source Qty"))
        End If

        strSQL = "insert into tblstrMasterProductData (str_master_id,product_Item_id, source_product_balance)  values ( " & CStr(intStr_master_id) & "," & objSTRGen.STR_Products.Rows(i)("PrdItemID") & "," & dblspValue & ") "

        ' The scalar result of this insert is kept in intFixedCount and becomes the first value of
        ' the logged statement below.
        intFixedCount = Convert.ToInt32(SQLHelper.ExecuteScaler(tran, CommandType.Text, strSQL, Nothing))
        strSQL = "insert into tblstrMasterProductData (str_master_id,product_Item_id, source_product_balance)  values (" & CStr(intFixedCount) & ", " & CStr(intStr_master_id) & "," & objSTRGen.STR_Products.Rows(i)("PrdItemID") & "," & dblspValue & ")"
        objSTRGen.ActivityLog.SQLType = "INSERT"
        objSTRGen.ActivityLog.TableName = "tblstrMasterProductData"
        objSTRGen.ActivityLog.SQL = strSQL
        objSTRGen.ActivityLog.ShopIDList = shopCodes

        UtilityDAL.BuildSQLLog(objSTRGen.ActivityLog, tran)
        ' The grid layout from FillSTRGenerationGrid puts, after Source Qty, one pair of columns
        ' per shop: quantity, then "-Prev Bal". The last two columns are Total Order Qty and
        ' Src.Bal Qty.
        intShopCount = objSTRGen.STR_Products.Columns.IndexOf("Source Qty") + 1
        ' Step 2 visits only the quantity column of each pair. Example: with Source Qty at index
        ' 10 and two shops in 11–14 (17 columns), j runs 11 then 13.
        For j = intShopCount To objSTRGen.STR_Products.Columns.Count - 3 Step 2
          Application.DoEvents()
          Application.DoEvents()


          ' Rows.Find looks up the shop by the column caption (the shop code), so Destination_Shop
          ' needs a primary key on that code. Field 0 of the found row is the shop id.
          dr = objSTRGen.Destination_Shop.Rows.Find(objSTRGen.STR_Products.Columns(j).Caption)
          If objSTRGen.STR_Mode = "ManyToOne" Then
            intShopCount = Val(dr(0))
            dblPrevValue = Val(objSTRGen.STR_Products.Rows(i)("Source Qty") & "")
          Else
            intShopCount = Val(dr(0))
            dblPrevValue = Val(objSTRGen.STR_Products.Rows(i)("Source Qty") & "")
          End If

          ' shop_balance comes from the "-Prev Bal" column at j + 1 and order_quantity from the
          ' quantity column at j. DBNull in either is written as 0.
          strSQL = "insert into tblStrMasterProductShopData(shop_id,shop_balance,order_quantity) values  (" & CStr(intShopCount) & "," & (IIf(IsDBNull(objSTRGen.STR_Products.Rows(i)(j + 1)), 0, objSTRGen.STR_Products.Rows(i)(j + 1))) & ", " & " " & _
                   IIf(IsDBNull(objSTRGen.STR_Products.Rows(i)(j)), 0, objSTRGen.STR_Products.Rows(i)(j)) & ") "

          SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL, Nothing, 0)

          objSTRGen.ActivityLog.SQLType = "INSERT"
          objSTRGen.ActivityLog.TableName = "tblStrMasterProductShopData"
          objSTRGen.ActivityLog.SQL = strSQL
          objSTRGen.ActivityLog.ShopIDList = shopCodes

          UtilityDAL.BuildSQLLog(objSTRGen.ActivityLog, tran)

          Application.DoEvents()
          Application.DoEvents()
        Next
        Application.DoEvents()
        Application.DoEvents()
      Next

      i = 0
      For i = 0 To objSTRGen.Delivery_Media.Rows.Count - 1
        Application.DoEvents()
        Application.DoEvents()
        ' Writes one tblstrMasterShopData row per Delivery_Media row. Quotes in Media are doubled,
        ' while quotes in Comments are removed, the same treatment GenerateSTRs gives these
        ' values.
        strSQL = "insert into tblstrMasterShopData(str_master_id,shop_id,delivery_media,comments) values  (" & CStr(intStr_master_id) & "," & objSTRGen.Delivery_Media.Rows(i)("Shop_ID") & ",'" & Replace(objSTRGen.Delivery_Media.Rows(i)("Media") & "", "'", "''") & "', " & " '" & Replace(objSTRGen.Delivery_Media.Rows(i)("Comments"), "'", "") & "') "

        SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSQL, Nothing, 0)

        objSTRGen.ActivityLog.SQLType = "INSERT"
        objSTRGen.ActivityLog.TableName = "tblstrMasterShopData"
        objSTRGen.ActivityLog.SQL = strSQL
        objSTRGen.ActivityLog.ShopIDList = shopCodes

        UtilityDAL.BuildSQLLog(objSTRGen.ActivityLog, tran)

        Application.DoEvents()
        Application.DoEvents()
      Next

      ' The progress form is closed before GenerateSTRs runs, because that step shows no progress
      ' of its own.
      pb.Dispose()


      ' Runs inside the same transaction, so a throw or False from here undoes the master, product
      ' and shop rows written above.
      Dim blnGenerated As Boolean = GenerateSTRs(objSTRGen.Source_ShopID, intStr_master_id, tran, objSTRGen)

      If blnGenerated = False Then

        tran.Rollback()
        Return False

      Else

        tran.Commit()
        Return True

      End If
    Catch ex As SqlException
      If pb IsNot Nothing Then pb.Dispose()
      tran.Rollback()
      Throw ex
    Catch ex As Exception
      If pb IsNot Nothing Then pb.Dispose()
      tran.Rollback()
      Throw ex
    Finally
      cn.Close()

    End Try


  End Function

  ''' <summary>
  ''' For each shop quantity column in STR_Products whose total is not zero, inserts one tblstrs row
  ''' and one tblstritems row per product with a positive quantity. It can then auto-dispatch or
  ''' auto-receive that STR. Within the code shown, False comes only from ProcessSTR, which returns
  ''' True or throws, so failures surface as exceptions that reach Add's rollback.
  ''' </summary>
  Public Function GenerateSTRs(ByVal SourcShopId As Integer, ByVal MasterSTRID As Integer, ByVal trans As SqlTransaction, ByVal objSTRGen As Model.strBeforeGeneration) As Boolean
    Try
      Dim dblMasterFixedNo As Double
      Dim sourceQuantity As Int32
      dblMasterFixedNo = MasterSTRID

      Dim Comments, RefNo As String, DestinationShop, SourceShop As Integer, Media As String, MSTRSerailNoFixed As Double

      Dim i As Integer

      Dim strSql As String
      Dim dblcostproduct, dbldefaultproduct As Double

      Dim intFixedID As Integer
      Dim dr1, dr2 As DataRow
      Dim drITA() As DataRow

      Dim k As Integer

      Dim blnSTR_Auto_Process As Boolean
      Dim j1 As Integer


      'taking loop for each shopcolumn


      For i = objSTRGen.STR_Products.Columns.IndexOf("Source Qty") + 1 To objSTRGen.STR_Products.Columns.Count - 3 Step 2
        ' Compute returns DBNull when the column has no non-null values. CInt rounds the sum, so
        ' quantities 2, 3 and an empty cell give 5.
        If IsDBNull(objSTRGen.STR_Products.Compute("SUM( [" & objSTRGen.STR_Products.Columns(i).ToString & "]) ", "")) Then
          sourceQuantity = 0
        Else
          sourceQuantity = CInt(objSTRGen.STR_Products.Compute("SUM( [" & objSTRGen.STR_Products.Columns(i).ToString & "]) ", ""))
        End If

        ' Only a column summing to exactly zero is skipped, so no STR is created for a shop with
        ' nothing ordered.
        If sourceQuantity <> 0 Then


          'takingquery to generate refrence no
          strSql = "select max(str_number) from tblstrs"
          ' The maximum str_number is read inside the open transaction for each shop, so the STRs
          ' generated in one run get consecutive numbers. For example, a maximum of 120 gives 121,
          ' then 122 for the next shop.
          Dim objRep As New DALReports
          dr2 = objRep.ReturnDataRow(strSql, trans)
          MSTRSerailNoFixed = Val(dr2(0).ToString)
          'take destination id from the column of datagrid

          dr1 = objSTRGen.Destination_Shop.Rows.Find(objSTRGen.STR_Products.Columns(i).Caption)

          'find media and comments
          drITA = objSTRGen.Delivery_Media.Select("Shop_ID=" & dr1(0))

          'assign media, comments and refno to variables to simplify query
          Media = Replace(drITA(0)("Media"), "'", "''")
          ' Comments have their quotes stripped, and the reference comes from RefNo, not the
          ' STR_RefNo used for the master row.
          Comments = Replace(drITA(0)("Comments"), "'", "")
          RefNo = Replace(objSTRGen.RefNo, "'", "''")

          'assign destination and source id
          If objSTRGen.STR_Mode = "ManyToOne" Then
            ' DestinationShop is written to dispatch_shop_id and SourceShop to receive_shop_id. In
            ' ManyToOne the column's shop therefore dispatches to the selected shop. In the other
            ' modes the selected shop dispatches to each column's shop.
            DestinationShop = Val(dr1(0))
            SourceShop = SourcShopId
          Else
            DestinationShop = SourcShopId
            SourceShop = Val(dr1(0))
          End If

          If objSTRGen.STR_Mode = "OneToMany" Or objSTRGen.STR_Mode = "OneToOne" Or objSTRGen.STR_Mode = "ManyToOne" Then
            ' A new STR starts with status Open, mode Wait, and both dispatch and receive statuses
            ' Awaited. It is linked back to the master through str_master_id.
            strSql = "insert into tblstrs(str_number,str_status,issue_user_id,issue_date,str_mode,dispatch_shop_id,dispatch_status,receive_shop_id,receive_status,delivery_media,comments,Ref_No,str_master_id) values (" & (MSTRSerailNoFixed + 1) & ",'Open'," & objSTRGen.ActivityLog.UserID & ",'" & Format(objSTRGen.STRDate, "yyyy-MM-dd") & "','Wait'," & CStr(DestinationShop) & ",'Awaited'," & SourceShop & ",'Awaited',  '" & Media & "','" & Comments & "','" & RefNo & "'," & dblMasterFixedNo & ") Select Scope_Identity()"

          End If
          intFixedID = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSql, Nothing))


          ' Logged copy of the insert with the new str_id written out; it is not executed.
          strSql = "insert into tblstrs(str_id,str_number,str_status,issue_user_id,issue_date,str_mode,dispatch_shop_id,dispatch_status,receive_shop_id,receive_status,delivery_media,comments,Ref_No,str_master_id) values (" & CStr(intFixedID) & "," & (MSTRSerailNoFixed + 1) & ",'Open'," & objSTRGen.ActivityLog.UserID() & ",'" & Format(objSTRGen.STRDate, "yyyy-MM-dd") & "','Wait'," & CStr(DestinationShop) & ",'Awaited'," & SourceShop & ",'Awaited',  '" & Media & "','" & Comments & "','" & RefNo & "'," & dblMasterFixedNo & ")"


          objSTRGen.ActivityLog.SQLType = "INSERT"
          objSTRGen.ActivityLog.TableName = "tblstrs"
          objSTRGen.ActivityLog.SQL = strSql

          UtilityDAL.BuildSQLLog(objSTRGen.ActivityLog, trans)

          For k = 0 To objSTRGen.STR_Products.Rows.Count - 1

            If Val(objSTRGen.STR_Products.Rows(k)(i) & "") > 0 Then

              ' The first price query accepts only a price row whose start–end range contains the
              ' STR date. The query in the Else branch also accepts open-ended price rows with a
              ' NULL end_date.
              strSql = "SELECT Prod_Item.Avg_Cost_Price, Prod_Price.product_price, Prod_Item.Product_Item_ID, Prod_Price.end_date  " & _
                      "FROM  dbo.tblProductItem Prod_Item INNER JOIN dbo.tblDefProductPrice Prod_Price ON Prod_Item.Product_Item_ID = Prod_Price.product_item_id  " & _
                      "Where (Prod_Item.product_item_id = " & objSTRGen.STR_Products.Rows(k)("PrdItemID") & ") and ( '" & Format(objSTRGen.STRDate, "dd-MMM-yy") & "' BETWEEN Prod_Price.Start_date And Prod_Price.end_date) "
              Dim objRep1 As New DALReports
              dr2 = objRep1.ReturnDataRow(strSql, trans)

              If Not dr2 Is Nothing Then

                ' A NULL column becomes an empty string through ToString, which maps it to 0. When
                ' neither query finds a row, both prices keep their values from the previous
                ' product, or 0 before any price is found.
                dbldefaultproduct = IIf(IsDBNull(dr2("Product_Price").ToString()) Or (dr2("Product_Price").ToString()) = "", 0, dr2("Product_Price").ToString())
                dblcostproduct = IIf(IsDBNull(dr2("Avg_Cost_Price").ToString()) Or (dr2("Avg_Cost_Price").ToString()) = "", 0, dr2("Avg_Cost_Price").ToString())

              Else
                strSql = "SELECT Prod_Item.Avg_Cost_Price, Prod_Price.product_price, Prod_Item.Product_Item_ID, Prod_Price.end_date  " & _
                                       "FROM  dbo.tblProductItem Prod_Item INNER JOIN dbo.tblDefProductPrice Prod_Price ON Prod_Item.Product_Item_ID = Prod_Price.product_item_id  " & _
                                       "Where (Prod_Item.product_item_id = " & objSTRGen.STR_Products.Rows(k)("PrdItemID") & ") and ( '" & Format(objSTRGen.STRDate, "dd-MMM-yy") & "' BETWEEN Prod_Price.Start_date And Prod_Price.end_date or Prod_Price.end_date is null) "
                Dim objRep2 As New DALReports
                dr2 = objRep2.ReturnDataRow(strSql, trans)
                If Not dr2 Is Nothing Then
                  dbldefaultproduct = IIf(IsDBNull(dr2("Product_Price").ToString()) Or (dr2("Product_Price").ToString()) = "", 0, dr2("Product_Price").ToString())
                  dblcostproduct = IIf(IsDBNull(dr2("Avg_Cost_Price").ToString()) Or (dr2("Avg_Cost_Price").ToString()) = "", 0, dr2("Avg_Cost_Price").ToString())

                End If
              End If
              ' A missing or non-Boolean DataLogEntery setting is treated as False.
              Dim DataLogEntry As Boolean = False
              Try
                DataLogEntry = Convert.ToBoolean(GetSystemConfigurationValue("DataLogEntery"))
              Catch ex As Exception
                DataLogEntry = False
              End Try

              If DataLogEntry = False Then
                ' Without data logging, str_item_id is left to the database.
                strSql = "insert into tblstritems(str_id,product_Item_id,str_quantity, Dispatch_Shop_ID , Receive_Shop_ID, product_price, cost_price  ) VALUES (" & CStr(intFixedID) & ", " & objSTRGen.STR_Products.Rows(k)("PrdItemID") & ", " & objSTRGen.STR_Products.Rows(k)(i) & " , " & CStr(DestinationShop) & " , " & CStr(SourceShop) & ", " & CStr(dbldefaultproduct) & ", " & CStr(dblcostproduct) & "  " & ") "
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql, Nothing, 0)
              Else
                ' With data logging on, str_item_id is the grid row position plus one. The third
                ' product row gets 3 even when earlier rows were skipped for zero quantity.
                strSql = "insert into tblstritems(str_item_id,str_id,product_Item_id,str_quantity, Dispatch_Shop_ID , Receive_Shop_ID, product_price, cost_price  ) VALUES (" & CStr(k + 1) & "," & CStr(intFixedID) & ", " & objSTRGen.STR_Products.Rows(k)("PrdItemID") & ", " & objSTRGen.STR_Products.Rows(k)(i) & " , " & CStr(DestinationShop) & " , " & CStr(SourceShop) & ", " & CStr(dbldefaultproduct) & ", " & CStr(dblcostproduct) & "  " & ") "
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql, Nothing, 0)
              End If

              objSTRGen.ActivityLog.SQLType = "INSERT"
              objSTRGen.ActivityLog.TableName = "tblstritems"
              objSTRGen.ActivityLog.SQL = strSql

              UtilityDAL.BuildSQLLog(objSTRGen.ActivityLog, trans)

            End If
          Next

          blnSTR_Auto_Process = True
          ' When STR_Auto_Process is true and both shops are non-replicated, the STR is dispatched
          ' (0) and then received (1). A non-Boolean value makes CBool throw. STR_Auto_Dispatch is
          ' checked only when auto-process is off, and it must equal "True" exactly.
          If Utility.Utility.GetSystemConfigurationValue("STR_Auto_Process") <> "" AndAlso CBool(Utility.Utility.GetSystemConfigurationValue("STR_Auto_Process")) Then

            If IsNonReplicatedShop(CInt(dr1(0))) AndAlso IsNonReplicatedShop(SourcShopId) Then

              For j1 = 0 To 1

                ' The column's shop id is passed as the shop for both the dispatch and receive
                ' calls.
                If Not ProcessSTR(intFixedID, trans, objSTRGen.ActivityLog.UserID, j1, dr1(0), objSTRGen.STRDate) Then
                  Return False
                End If

              Next
            End If
          Else
            If GetSystemConfigurationValue("STR_Auto_Dispatch") = "True" Then
              If IsNonReplicatedShop(SourcShopId) Then
                For j1 = 0 To 0
                  If Not ProcessSTR(intFixedID, trans, objSTRGen.ActivityLog.UserID, j1, dr1(0), objSTRGen.STRDate) Then
                    Return False
                  End If

                Next
              End If
            End If
          End If
        End If
      Next

      Return True

    Catch ex As Exception
      Throw ex

    End Try

  End Function


  ''' <summary>
  ''' Despite the parameter name, MasterSTRID is matched against tblStrs.Str_ID, so the call
  ''' receives one STR's id. Loads that STR's items joined to their master and maps each to a
  ''' Model.STRProcess. Hands the list to STRProcessDAL.DispatchUpdate under the caller's
  ''' transaction.
  ''' </summary>
  Private Function ProcessSTR(ByVal MasterSTRID As Integer, ByVal trans As SqlTransaction, ByVal LoggedUserID As Integer, ByVal CallFor As Integer, ByVal intShopID As Integer, ByVal dtIssueDate As DateTime) As Boolean
    Try

      Dim lSQL As String
      Dim lStrProcessDAL As STRProcessDAL

      Dim lDataTable As DataTable

      Dim lPhysicsleshopStock As List(Of Model.STRProcess)

      Dim i As Integer

      Dim strProcessType As String
      Dim objSTRProcess As Model.STRProcess

      ' dispatch_quantity and receive_quantity both read str_quantity, and both dates read
      ' issue_date, so the STR is processed for exactly the issued amounts on the issue date.
      lSQL = "SELECT     dbo.tblStrs.str_id AS [STR ID], dbo.tblStrs.str_master_id AS [Master STR ID], dbo.tblStrs.str_number AS [STR Number], " & _
       " dbo.tblStrs.issue_date AS [Dispatch Date], dbo.tblStrs.issue_date AS [receive date], dbo.tblStrs.delivery_media AS [Delivery Media], " & _
       " dbo.tblStrs.Ref_No AS [Ref No], dbo.tblStrItems.Product_Item_ID, dbo.tblStrItems.Dispatch_Shop_ID, dbo.tblStrItems.Receive_Shop_ID, " & _
       " dbo.tblStrItems.str_quantity dispatch_quantity, dbo.tblStrItems.str_quantity receive_quantity, dbo.tblStrMaster.str_master_id  , dbo.tblStrItems.str_item_id" & _
       " FROM  dbo.tblStrs INNER JOIN  dbo.tblStrItems ON dbo.tblStrs.str_id = dbo.tblStrItems.str_id INNER JOIN " & _
       " dbo.tblStrMaster ON dbo.tblStrs.str_master_id = dbo.tblStrMaster.str_master_id " & _
       " Where tblStrs.Str_ID = " & MasterSTRID

      Dim objRep As New DALReports

      lDataTable = objRep.GetDataTable(lSQL, trans, CommandType.Text)

      lStrProcessDAL = New STRProcessDAL()

      lPhysicsleshopStock = New List(Of Model.STRProcess)

      For i = 0 To lDataTable.Rows.Count - 1

        objSTRProcess = New Model.STRProcess()

        With objSTRProcess
          .ProductItemId = lDataTable.Rows(i)("Product_Item_ID").ToString()

          ' STRID is filled with the item id (str_item_id), not the STR id.
          .STRID = lDataTable.Rows(i)("str_item_id").ToString()

          .CartoonNumber = ""

          ' An empty value (from a NULL) yields 0; otherwise the text is converted to Double.
          If lDataTable.Rows(i)("Dispatch_Quantity").ToString() = "" Or IsDBNull(lDataTable.Rows(i)("Dispatch_Quantity").ToString()) Then
            .DispatchQty = 0
          Else
            .DispatchQty = CDbl(lDataTable.Rows(i)("Dispatch_Quantity").ToString())
          End If


          .DispatchShopId = lDataTable.Rows(i)("Dispatch_Shop_ID").ToString()

          If lDataTable.Rows(i)("Receive_Quantity").ToString() = "" Or IsDBNull(lDataTable.Rows(i)("Receive_Quantity").ToString()) Then
            .ReceiveQty = 0
          Else
            .ReceiveQty = CDbl(lDataTable.Rows(i)("Receive_Quantity").ToString())
          End If

          .ReceiveShopId = lDataTable.Rows(i)("Receive_Shop_ID").ToString()

          ' Only the first list entry carries the header fields: user, id, dates, statuses,
          ' delivery mode and reference.
          If i = 0 Then

            .CurrentUserID = LoggedUserID
            .StrMasterID = MasterSTRID

            .DispatchedDate = CDate(lDataTable.Rows(i)("Dispatch Date").ToString())

            .DispatchStatus = "Dispatched"
            .DeliveryMode = lDataTable.Rows(i)("Delivery Media").ToString()

            .RefNumber = lDataTable.Rows(i)("Ref No").ToString()
            .ReceiveDate = CDate(lDataTable.Rows(i)("Receive Date").ToString())

            .ReceiptStatus = "Received"

          End If
        End With

        lPhysicsleshopStock.Add(objSTRProcess)

      Next

      ' CallFor 0 means Dispatch; any other value means Receive.
      If CallFor = 0 Then
        strProcessType = "Dispatch"
      Else
        strProcessType = "Receive"
      End If

      lStrProcessDAL.DispatchUpdate(lPhysicsleshopStock, strProcessType, intShopID, dtIssueDate, Nothing, trans)

      Return True

    Catch ex As Exception
      Throw ex

    End Try

  End Function

  ''' <summary>
  ''' Sets one status on every product id in the comma-separated ProductList, in one transaction.
  ''' Empty entries are skipped, so "4,9," updates 4 and 9. A non-numeric entry makes CLng throw,
  ''' which rolls back all updates. Each update gets an SQL log entry, and one activity log entry is
  ''' written after the loop.
  ''' </summary>
  Public Function Update(ByVal objSetProductStatus As SetProductStatus) As Boolean
    Dim cn As New SqlConnection(SQLHelper.CON_STR)
    cn.Open()
    Dim tran As SqlTransaction
    tran = cn.BeginTransaction
    Try
      Dim strSql As String
      For Each x As String In objSetProductStatus.ProductList.Split(",")
        If x <> "" Then
          strSql = "update tblDefProducts set status= " & CStr(objSetProductStatus.Status) & " where product_id = " & CLng(x)

          SQLHelper.ExecuteNonQuery(tran, CommandType.Text, strSql, Nothing, 0)

          objSetProductStatus.ActivityLog.SQLType = "UPDATE"
          objSetProductStatus.ActivityLog.TableName = "TblDefProducts"
          objSetProductStatus.ActivityLog.SQL = strSql

          UtilityDAL.BuildSQLLog(objSetProductStatus.ActivityLog, tran)

        End If
      Next
      objSetProductStatus.ActivityLog.FormAction = "Update"

      UtilityDAL.BuildActivityLog(objSetProductStatus.ActivityLog, tran)

      tran.Commit()
      Return True

    Catch Sqlex As SqlException
      tran.Rollback()
      Throw Sqlex
    Catch ex As Exception
      tran.Rollback()
      Throw ex
    Finally
      cn.Close()
    End Try
  End Function
  Public Function Deleted(ByVal objChangeProductNo As Model.ChangeProductNo) As Boolean

  End Function
  ''' <summary>
  ''' strCondition is appended verbatim after the join, so it must be a complete clause such as a
  ''' WHERE. Status '0' shows as In-Active and any other value, including NULL, as Active. [Sr No]
  ''' is blank and [Active DeActive] is a false bit column.
  ''' </summary>
  Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
    Dim da As SqlDataAdapter
    Try
      Dim dt As DataTable
      Dim strSQL As String = " SELECT tblDefProducts.product_id as [Product Id], '' as [Sr No], tblDefProducts.Product_number as [Product Code], tblDefProducts.item_name as [Product Name], " & _
                " CASE tblDefProducts.status WHEN '0' THEN 'In-Active' ELSE 'Active' END as [Status], convert (bit, 0) as [Active DeActive] " & _
                "  FROM tblDefLineItems INNER JOIN tblDefProducts ON tblDefLineItems.line_item_id = tblDefProducts.line_item_id " & strCondition

      da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
      dt = New DataTable(EnumHashTableKeyConstants.tblDefProducts.ToString)

      da.Fill(dt)
      Return dt

    Catch sqlex As SqlException

      Throw sqlex

    Catch ex As Exception
      Throw ex
    Finally
      da = Nothing
    End Try

  End Function

  ''' <summary>
  ''' Builds the generation grid from a clone of dtPrd's columns, which has no rows. It adds Source
  ''' Qty if missing, then a quantity and a "-Prev Bal" column per shop, then Total Order Qty and
  ''' Src.Bal Qty. Add and GenerateSTRs rely on this layout.
  ''' </summary>
  Public Function FillSTRGenerationGrid(ByVal dtPrd As DataTable, ByVal dtShop As DataTable, ByVal intSourceShopID As Integer, Optional ByVal IncludeSourceQty As String = "") As DataTable
    Try
      Dim dcQuantity As DataColumn
      Dim dcShopSrNo As DataColumn
      Dim dcShopBalance As DataColumn
      Dim dtSrc_Qty As DataColumn
      Dim dtTotOrdQty As DataColumn
      Dim dtSrcBalQty As DataColumn
      Dim drPrd As DataRow
      Dim dt As DataTable
      Dim i As Integer
      Dim dblTotalQty As Double
      Dim dblSrcBalQty As Double
      Dim j As Integer
      Dim dblSrc_Qty As Double
      Dim dblspValue As Double
      Dim objSTROneToOneDAL As STROneToOneDAL
      Dim objstrOneToOne As STROneToOne


      dt = New DataTable
      dt = dtPrd.Clone


      dtSrc_Qty = New DataColumn
      dtSrc_Qty.DataType = GetType(System.Double)
      If dt.Columns.Contains("Source Qty") = False Then
        dtSrc_Qty.ColumnName = "Source Qty"
        dt.Columns.Add(dtSrc_Qty)

      End If
      For i = 0 To dtShop.Rows.Count - 1
        dcShopSrNo = New DataColumn
        dcShopSrNo.DataType = GetType(System.Int32)
        dcQuantity = New DataColumn
        dcQuantity.DataType = GetType(System.Double)
        dcShopBalance = New DataColumn
        dcShopBalance.DataType = GetType(System.Double)
        If dt.Columns.Contains(dtShop.Rows(i).Item("ShopCode").ToString) = False Then
          dcQuantity.ColumnName = dtShop.Rows(i).Item("ShopCode").ToString
          dt.Columns.Add(dcQuantity)
        End If

        If dt.Columns.Contains(dtShop.Rows(i).Item("ShopCode").ToString & "-Prev Bal") = False Then
          dcShopBalance.ColumnName = dtShop.Rows(i).Item("ShopCode").ToString & "-Prev Bal"
          dt.Columns.Add(dcShopBalance)
        End If
      Next

      dtTotOrdQty = New DataColumn
      dtSrcBalQty = New DataColumn
      dtTotOrdQty.DataType = GetType(System.Double)
      dtSrcBalQty.DataType = GetType(System.Double)
      dtTotOrdQty.ColumnName = "Total Order Qty"
      dtSrcBalQty.ColumnName = "Src.Bal Qty"
      If dt.Columns.Contains("Total Order Qty") = False Then
        dt.Columns.Add(dtTotOrdQty)
      End If
      If dt.Columns.Contains("Src.Bal Qty") = False Then

        dt.Columns.Add(dtSrcBalQty)
      End If
      objSTROneToOneDAL = New STROneToOneDAL
      For i = 0 To dtPrd.Rows.Count - 1
        dblTotalQty = 0
        dblSrcBalQty = 0
        For j = 0 To dtShop.Rows.Count - 1
          dblspValue = 0
          dblSrc_Qty = 0


          objstrOneToOne = New STROneToOne
          objstrOneToOne.FromShopID = intSourceShopID
          objstrOneToOne.Product_Item_ID = CInt(dtPrd.Rows(i).Item("PrdItemID").ToString)
          ' The row is created only on the first shop pass, so at least one shop row is needed for
          ' a product row to exist.
          If j = 0 Then drPrd = dt.NewRow
          drPrd("Sr No") = dtPrd.Rows(i).Item("Sr No")
          drPrd("PrdItemID") = dtPrd.Rows(i).Item("PrdItemID")
          drPrd("PrdCode") = dtPrd.Rows(i).Item("PrdCode")
          drPrd("PrdName") = dtPrd.Rows(i).Item("PrdName")

          drPrd("ColorID") = dtPrd.Rows(i).Item("ColorID")
          drPrd("ColorCode") = dtPrd.Rows(i).Item("ColorCode")
          drPrd("ColorName") = dtPrd.Rows(i).Item("ColorName")

          drPrd("SizeID") = dtPrd.Rows(i).Item("SizeID")
          drPrd("SizeCode") = dtPrd.Rows(i).Item("SizeCode")
          drPrd("SizeName") = dtPrd.Rows(i).Item("SizeName")

          ' "True" takes the source's ordered quantity, any other non-empty value takes its
          ' current stock, and an empty value leaves 0.
          If Len(IncludeSourceQty) > 0 Then
            If IncludeSourceQty = "True" Then
              dblspValue = objSTROneToOneDAL.SingleShopOrderedQty(objstrOneToOne)
            Else
              dblspValue = objSTROneToOneDAL.GetShopProductQtyCrnt(objstrOneToOne, "")
            End If

          End If

          drPrd("Source Qty") = dblspValue

          ' Every shop column receives the product's StrQty. Example: StrQty 4, three shops and
          ' Source Qty 20 give a Total Order Qty of 12 and a Src.Bal Qty of 8.
          drPrd.Item(dtShop.Rows(j)("ShopCode")) = dtPrd.Rows(i).Item("StrQty")
          dblTotalQty = dblTotalQty + CDbl(dtPrd.Rows(i).Item("StrQty"))
          dblSrcBalQty = dblspValue - dblTotalQty
        Next
        dt.Rows.Add(drPrd)

        ' Indexing by i works because rows are added to the fresh table in the same order as
        ' dtPrd.
        dt.Rows(i).Item("Total Order Qty") = dblTotalQty
        dt.Rows(i).Item("Src.Bal Qty") = dblSrcBalQty
      Next

      dt = SetZeroToBlockProduct(dt, dtShop)

      Return dt
    Catch sqlex As SqlException
      Throw sqlex
    Catch ex As Exception
      Throw ex
    Finally

    End Try
  End Function

  ''' <summary>
  ''' Returns the destination shops with media and comments columns. With a priority template, only
  ''' shops in that template are returned, ordered by their template priority; otherwise they are
  ''' ordered by sort_order. The template name is passed as a parameter.
  ''' </summary>
  Public Function FillSTRShopGrid(ByVal DestShop As DataTable, Optional ByVal strPriority As String = "") As DataTable
    Dim dt As DataTable = New DataTable()
    Dim i As Integer = 0

    Dim SQL As String

    Dim ShopSQLCodes As String

    For i = 0 To DestShop.Rows.Count - 1
      ShopSQLCodes = ShopSQLCodes & "," & DestShop.Rows(i).Item("ShopID")
    Next
    ' Removes the leading comma. For example, shop rows 5 and 7 give ",5,7", which becomes "5,7".
    ' The IN list therefore needs at least one row.
    ShopSQLCodes = Mid(ShopSQLCodes, 2, Len(ShopSQLCodes))

    If strPriority <> "" Then
      SQL = "SELECT tblDefShops.shop_id, tblDefShops.shop_name, '...' AS Expr1, '' AS Expr2 " & _
             "FROM  tblDefShops INNER JOIN tblDefShopPriorityTemplate ON tblDefShops.shop_id = tblDefShopPriorityTemplate.shop_id"

      SQL = SQL & " WHERE (tblDefShops.shop_id IN (" & ShopSQLCodes & ")) AND (tblDefShopPriorityTemplate.template_name = @TemplateName)"

      SQL = SQL & " ORDER BY tblDefShopPriorityTemplate.shop_priority, tblDefShops.shop_name"
    Else
      SQL = "SELECT shop_id, shop_name, 6 as Media, '' as Comments " & _
               " FROM tblDefShops " & _
               " WHERE (shop_id IN (" & ShopSQLCodes & ")) ORDER BY sort_order, shop_name"
    End If

    Dim da As New SqlDataAdapter(SQL, SQLHelper.CON_STR)
    If strPriority <> "" Then
      da.SelectCommand.Parameters.AddWithValue("@TemplateName", strPriority)
    End If
    da.Fill(dt)
    Return dt

  End Function

  Public Function FillSTRDeliveryMedia() As DataTable
    Dim dt As DataTable = New DataTable()
    ' The display column is named by gstrInputLanguage, which is inserted into the SQL as a column
    ' name.
    Dim strSQL As String = " SELECT cboID AS [MediaID], " & gstrInputLanguage & "  AS [Media] " & _
              " FROM         cboTableCollection  where cboTableName = 'cboDeliveryMedia' ORDER BY [Media]"

    Dim da As New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
    da.Fill(dt)
    Return dt
  End Function

  ''' <summary>
  ''' Returns True when at least one block row exists for the shop and product pair. Each call runs
  ''' its own query outside any transaction.
  ''' </summary>
  Public Function IsBlockedProduct(ByVal ShopID As Integer, ByVal ProductItemID As Long) As Boolean
    Dim da As SqlDataAdapter
    Dim blnIsBlockedProduct As Boolean = False
    Dim dt As New DataTable
    Dim strSQL As String = "Select Shop_ID from tblProductsBlocked WHERE Shop_ID = " & ShopID & " AND Product_Item_ID = " & ProductItemID
    da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
    da.Fill(dt)
    If dt.Rows.Count > 0 Then
      Return True
    Else
      Return False
    End If
  End Function

  ''' <summary>
  ''' For each product and shop column whose shop has the product blocked, it removes that shop's
  ''' quantity from Total Order Qty, recomputes Src.Bal Qty and zeroes the cell. Example: Source 20,
  ''' Total 12 and a blocked cell of 4 give Total 8, Src.Bal 12 and a cell of 0.
  ''' </summary>
  Public Function SetZeroToBlockProduct(ByVal dtPrd As DataTable, ByVal dtShop As DataTable) As DataTable
    Dim pb As frmProgressBar_Dynamic = ShowProgressBar_Dynamic("frmSTRBeforeGeneration", dtPrd.Rows.Count, "Filling Product Grid")
    For i As Integer = 0 To dtPrd.Rows.Count - 1
      Application.DoEvents()
      Application.DoEvents()
      pb.PB.Value = pb.PB.Value + 1
      Dim drDestShop As DataRow
      ' The fixed start index 12 matches the grid only when Source Qty sits at index 11. Columns
      ' whose caption is not a shop key in dtShop are skipped.
      For j As Integer = 12 To dtPrd.Columns.Count - 3 Step 2
        drDestShop = dtShop.Rows.Find(dtPrd.Columns(j).Caption)
        If drDestShop IsNot Nothing Then
          If IsBlockedProduct(Val(drDestShop(0)), Val(dtPrd.Rows(i)("PrdItemID"))) = True Then
            dtPrd.Rows(i)("Total Order Qty") = Val(dtPrd.Rows(i)("Total Order Qty") & "") - Val(dtPrd.Rows(i)(j) & "")
            dtPrd.Rows(i)("Src.Bal Qty") = Val(dtPrd.Rows(i)("Source Qty") & "") - Val(dtPrd.Rows(i)("Total Order Qty") & "")
            dtPrd.Rows(i)(j) = 0
          End If
        End If
      Next
    Next
    pb.Dispose()
    Application.DoEvents()
    Application.DoEvents()
    Return dtPrd
  End Function

  ''' <summary>
  ''' Returns the wastage_id of the 'PhyInv Wastage' row, or 0 when none exists. If several rows
  ''' match, the last one read wins.
  ''' </summary>
  Public Function proPhysicalInvWastageID() As Integer
    Dim strSQL As String
    Dim intWastageID As Integer
    Try
      intWastageID = 0
      strSQL = "select wastage_id from tblDefWastages where field_name ='PhyInv Wastage'"
      Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
        If dr.HasRows Then
          While dr.Read()

            intWastageID = CInt(dr("wastage_id"))

          End While
        End If
      End Using
      Return intWastageID

    Catch ex As Exception
      Throw ex
    End Try
  End Function

End Class
