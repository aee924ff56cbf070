Imports Model
Imports Utility
Imports System.Data.SqlClient
''' <summary>
''' Data access for shops: validation queries run before a save or a delete, the add, update and
''' delete of a shop row together with its account and configuration child rows, and read queries
''' over shops and their per-shop settings. Every statement is built as SQL text. String values pass
''' through Replace, which doubles each single quote, before they are placed inside quotes.
''' </summary>
Public Class ShopDAL
    'Call this class for all CRUD Operation and Validation
#Region "Validation"
    ''' <summary>
    ''' Runs three lookups against tblDefShops: one for the same name, one for the same code and one
    ''' for the same membership code. Each lookup excludes the row whose shop_id equals
    ''' objShop.ShopID, so a shop being saved again does not match itself. The first lookup that
    ''' finds a row throws with a message from the global message variables. True is returned only
    ''' when none of the three finds a row, so a caller learns of a duplicate only through the
    ''' exception, never through a False result.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objShop As Shop) As Boolean
        Dim strSQL As String
        Try
            ''Checking Duplication of Name
            strSQL = "SELECT      shop_name [Shop Name], shop_code [Shop Code], ShopMembershipCode [Shop Membership Code] FROM         tblDefShops  WHERE shop_name = N'" & objShop.ShopName.Replace("'", "''") & "' AND shop_id <> '" & objShop.ShopID & "'"
            ' Only HasRows is consulted, so the selected columns are never read. The Using block
            ' closes the reader before the next query opens another.
            Using drTemp As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If drTemp.HasRows Then
                    Throw New Exception(gstrMsgDuplicateName)
                End If
            End Using

            ''Checking Duplication of Code
            strSQL = "SELECT     shop_name [Shop Name], shop_code [Shop Code], ShopMembershipCode [Shop Membership Code] FROM         tblDefShops  WHERE shop_code = N'" & objShop.ShopCode.Replace("'", "''") & "'  AND shop_id <> '" & objShop.ShopID & "'"
            Using drTemp As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If drTemp.HasRows Then
                    Throw New Exception(gstrMsgDuplicateCode)
                End If
            End Using

            'Duplicate Membership Code
            strSQL = "SELECT     shop_name [Shop Name], shop_code [Shop Code], ShopMembershipCode [Shop Membership Code] FROM         tblDefShops  WHERE ShopMembershipCode = '" & objShop.shopMembershipCode.Replace("'", "''") & "'  AND shop_id <> '" & objShop.ShopID & "'"
            Using drTemp As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If drTemp.HasRows Then
                    Throw New Exception(gstrMsgDuplicateCode)
                End If
            End Using

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Refuses deletion while any of six tables still holds the shop's id: tblDefShopEmployees,
    ''' tblDefShopCommissionSharing, tblDefShopCreditCards, tblShopProductInventory,
    ''' tblAccountTransactions and tblDefProductInvLevelNBlock. Checking stops at the first table
    ''' with a matching row and throws the dependent-record message; True means none matched.
    ''' tblShopConfiguration and tblAccountShopBAB are not checked, because Deleted removes those
    ''' rows itself. Deleted runs no dependency check of its own.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objShop As Shop) As Boolean
        Dim strSQL As String
        Try
            strSQL = "SELECT     shop_id   FROM         tblDefShopEmployees  WHERE shop_id = '" & objShop.ShopID & "'"
            ' Each check opens its own reader through the connection string, outside the
            ' transaction that Deleted later uses.
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist)
                End If
            End Using

            strSQL = "SELECT     shop_id   FROM         tblDefShopCommissionSharing  WHERE shop_id = '" & objShop.ShopID & "'"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist)
                End If
            End Using

            strSQL = "SELECT     shop_id   FROM         tblDefShopCreditCards  WHERE shop_id = '" & objShop.ShopID & "'"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist)
                End If
            End Using

            strSQL = "SELECT     shop_id   FROM         tblShopProductInventory  WHERE shop_id = '" & objShop.ShopID & "'"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist)
                End If
            End Using

            strSQL = "SELECT     shop_id   FROM         tblAccountTransactions  WHERE shop_id = '" & objShop.ShopID & "'"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist)
                End If
            End Using

            strSQL = "SELECT     shop_id   FROM         tblDefProductInvLevelNBlock  WHERE shop_id = '" & objShop.ShopID & "'"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist)
                End If
            End Using

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region


#Region "Save,Update,Delete"

    ''' <summary>
    ''' Gives a new shop one zero-budget row in tblAccountShopBAB for each account scheme whose name
    ''' is in the fixed list below. It runs on the caller's transaction, so a failure later in Add
    ''' rolls these rows back together with the shop. Each insert is logged through
    ''' UtilityDAL.BuildSQLLog on the same transaction.
    ''' </summary>
    Private Sub CreateShopAccounts(ByVal Trans As SqlTransaction, ByVal objShop As Shop)
        Try
            Dim strSQLExpense As String
            Dim intAccountShopBABid As Integer
            Dim objActivityLog As ActivityLog

            Dim dtAccounts As DataView
            ' The schemes are read from the in-memory table stored in gObjMyAppHashTable under the
            ' AccountSchemes key, not queried from the database. A scheme whose name is not among
            ' these thirteen gets no row. A name that appears on several scheme rows gets one row
            ' per scheme.
            dtAccounts = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.AccountSchemes.ToString), "[Account Name] IN ('Bank Cheque','Customer','Customer Order','Cash Sales','Credit Card','Membership Cash', 'Head Office', 'Bank Account', 'Customer Claims', 'Other', 'Vendor Purchase', 'Vendor Consignment', 'Misc Income')", "")

            For Each drvMenuItems As DataRowView In dtAccounts
                ''Insert Expense
                strSQLExpense = "insert into tblAccountShopBAB( shop_id, Account_id, budget) values (" & objShop.ShopID & "," & drvMenuItems("Account ID") & ",0) Select SCOPE_IDENTITY()"
                intAccountShopBABid = Convert.ToInt32(SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQLExpense, Nothing))
                ' This second statement is not executed. It restates the insert with the generated
                ' account_shop_BAB_id included and is used only as the SQL text of the log entry,
                ' so the log records the row together with its key.
                strSQLExpense = "insert into tblAccountShopBAB( account_shop_BAB_id,shop_id, Account_id, budget) values (" & intAccountShopBABid & "," & objShop.ShopID & "," & drvMenuItems("Account ID") & ",0)"

                ' A new ActivityLog is created for every account row, so no field carries over
                ' from the previous row's entry.
                objActivityLog = New ActivityLog
                objActivityLog.SQLType = "Insert"
                objActivityLog.TableName = "tblAccountShopBAB"
                objActivityLog.SQL = strSQLExpense
                UtilityDAL.BuildSQLLog(objActivityLog, Trans)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Writes the shop's configuration items inside the caller's transaction. Names that already
    ''' have a row for this shop are updated; all others are inserted with the next config_no.
    ''' Existing names are read first, then each item in objShop.ShopConfigurationItems is compared
    ''' with them. Every statement executed is logged through BuildSQLLog using the single
    ''' objActivityLog, whose fields are overwritten before each call. Add calls this after the shop
    ''' row exists, and Update calls it after the shop row is changed.
    ''' </summary>
    Private Sub AddToShopConfiguration(ByVal trans As SqlTransaction, ByVal objShop As Shop)
        Dim da As SqlDataAdapter
        Try
            Dim objActivityLog As New ActivityLog
            Dim strSQL As String
            Dim dt As DataTable
            Dim dr As DataRow
            Dim bolIsUpdated As Boolean
            Dim intConfigID As Integer
            Dim intConfigNo As Integer
            ' Only configuration names in this IN list are fetched, so only those can take the
            ' update path below. An item with any other name is treated as new.
            strSQL = "  SELECT  Config_Name as [Configuration Name] " + _
            "  FROM    tblShopConfiguration  " + _
            " WHERE  SHOP_ID = '" & objShop.ShopID & "' " + _
            "and   config_name IN ( 'new_item_in_str_dispatch','physical_audit_implement', 'IsMembershipSecurity','isWholeSales', 'isShopAutoClosing',   'gl_acc_sale','gl_acc_expense','gl_acc_phy_audit_expense','gl_acc_cash_in_hand','gl_acc_COGS','gl_acc_cr_card_rec','gl_shop_code' , 'Shop_Auto_Replication', 'isGLIntegratedForShop','isShopBasedVAT','VATPercentage','PriceIncludesVAT','IsSubtractCustomerDiscount','IsSubtractUnitDiscount','IsSubtractMarketingDiscount','IsSubtractAdjustmentDiscount','IsDiscountTAGPrice','Customer_Display_Message') "
            ' This adapter opens its own connection from the connection string instead of using
            ' trans, so it reads the rows outside the transaction.
            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            dt = New DataTable(EnumHashTableKeyConstants.DataTableName.ToString)
            da.Fill(dt)


            bolIsUpdated = False
            For Each objShopConfigurationObject As ShopConfiguration In objShop.ShopConfigurationItems

                ' The flag is reset for each item, so an update of one item does not suppress the
                ' insert of the next.
                bolIsUpdated = False
                For Each dr In dt.Rows
                    ' Names are compared after Trim and ToUpper, so an item named ' ISWHOLESALES'
                    ' matches a stored 'isWholeSales'.
                    If objShopConfigurationObject.ShopConfigurationName.ToString.Trim.ToUpper = dr("Configuration Name").ToString.Trim.ToUpper Then
                        strSQL = "UPDATE  tblShopConfiguration set " & _
                        "  config_value = '" & Replace(objShopConfigurationObject.ShopConfigurationValue, "'", "''") & "' " & _
                        " WHERE shop_id='" & objShop.ShopID & "' and config_name='" & objShopConfigurationObject.ShopConfigurationName & "'"
                        intConfigID = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing))

                        objActivityLog.SQLType = "Update"
                        objActivityLog.TableName = "tblShopConfiguration"
                        objActivityLog.SQL = strSQL
                        UtilityDAL.BuildSQLLog(objActivityLog, trans)


                        ' Exit For stops at the first matching stored row. bolIsUpdated then tells
                        ' the code after the inner loop to skip the insert.
                        bolIsUpdated = True
                        Exit For
                    End If
                Next
                If bolIsUpdated = False Then
                    ' A number is fetched on the transaction before every insert, so it counts
                    ' rows inserted earlier in this loop. For a shop with no configuration yet,
                    ' three new items get config_no 1, 2 and 3.
                    intConfigNo = funGetNewConfigNo(trans, objShop)
                    strSQL = "INSERT INTO tblShopConfiguration (config_no, shop_id, config_name, config_value) values (" & intConfigNo & "," & _
                   objShop.ShopID & ",'" & objShopConfigurationObject.ShopConfigurationName & "','" & Replace(objShopConfigurationObject.ShopConfigurationValue, "'", "''") & "') Select SCOPE_IDENTITY()"

                    ' This follows the same pattern as CreateShopAccounts. The insert returns
                    ' SCOPE_IDENTITY as the new Config_id. The next statement, which includes that
                    ' id, is built only to be logged and is not executed.
                    intConfigID = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing))

                    strSQL = "INSERT INTO tblShopConfiguration (Config_id,config_no, shop_id, config_name, config_value) values (" & intConfigID & "," & intConfigNo & "," & _
                       objShop.ShopID & ",'" & objShopConfigurationObject.ShopConfigurationName & "','" & Replace(objShopConfigurationObject.ShopConfigurationValue, "'", "''") & "')"

                    objActivityLog.SQLType = "INSERT"
                    objActivityLog.TableName = "tblShopConfiguration"
                    objActivityLog.SQL = strSQL
                    UtilityDAL.BuildSQLLog(objActivityLog, trans)


                End If
            Next
        Catch SqlEx As SqlException
            Throw SqlEx
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Returns one more than the highest config_no stored for the shop, or 1 when the shop has
    ''' none, because IsNULL turns the empty MAX into 0. With stored numbers 1, 2 and 5 it returns
    ''' 6. It runs on trans, so rows inserted earlier in the same transaction are counted. The
    ''' scalar is converted to Integer on return.
    ''' </summary>
    Private Function funGetNewConfigNo(ByVal trans As SqlTransaction, ByVal objShop As Shop) As Integer
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = "select IsNULL(max(config_no),0)+ 1 [New Configuration No] from tblShopConfiguration  where shop_id ='" & objShop.ShopID & "'"
            Return SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing)
        Catch SqlEx As SqlException
            Throw SqlEx
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Adds a shop and its dependent rows as one transaction: the tblDefShops insert, the account
    ''' rows from CreateShopAccounts, the configuration rows from AddToShopConfiguration, and
    ''' finally the form-level activity log. Any exception rolls everything back and is rethrown.
    ''' The connection is closed in Finally on both paths. Duplicate checks are not part of this
    ''' method; IsValidateForSave is a separate call.
    ''' </summary>
    Public Function Add(objShop As Shop) As Boolean
        Dim con As New SqlConnection(SQLHelper.CON_STR)
        Dim strSQL As String
        Dim intShopID As Integer
        con.Open()
        Dim trans As SqlTransaction = con.BeginTransaction()
        Try
            ' A shopClosingDate equal to Nothing, the default Date, is written as SQL NULL; any
            ' other date is written as 'yyyy-MM-dd'. Booleans become 1 or 0, IsReplecatedShop
            ' always starts at 0, and the membership code is trimmed before quoting. Name, code,
            ' address and comments use the N'...' Unicode prefix.
            strSQL = "insert into TblDefShops " & _
                "(shop_name, city_id, shop_group_id, shop_priority, shop_type, opening_Date, " & _
                "closing_Date, shop_email,phone1, phone2,sort_order, " & _
                "shop_code, address, comments, ownership, STN_no, NTN_no, Print_STN, " & _
                "print_NTN, STPercentage, ITPercentage, STApplicable, IsReplecatedShop, ShopMembershipCode) " & _
                " values(N'" & Replace(objShop.ShopName, "'", "''") & "'," & _
                        objShop.City.CityID & "," & _
                        objShop.shopGroup.ShopGroupID & ",'" & _
                        objShop.shopPriority.ShopPriorityID & "','" & _
                        objShop.shopType.ShopTypeID & "','" & _
                        Format(objShop.shopOpeningDate, "yyyy-MM-dd") & "'," & IIf(objShop.shopClosingDate = Nothing, "NULL", "'" & Format(objShop.shopClosingDate, "yyyy-MM-dd") & "'") & ",'" & _
                        Replace(objShop.shopEmail, "'", "''") & "','" & _
                        Replace(objShop.shopPhone1, "'", "''") & "','" & Replace(objShop.shopPhone2, "'", "''") & "'," & _
                        objShop.SortOrder & ",N'" & Replace(objShop.ShopCode, "'", "''") & "',N'" & _
                        Replace(objShop.shopAddress, "'", "''") & "',N'" & Replace(objShop.Comments, "'", "''") & "','" & _
                        Replace(objShop.shopOwnerShip, "'", "''") & "','" & Replace(objShop.shopSTNNo, "'", "''") & "','" & _
                        Replace(objShop.shopNTNNo, "'", "''") & "'," & IIf(objShop.PrintSTNNo = True, 1, 0) & "," & IIf(objShop.PrintNTNNo = True, 1, 0) & "," & objShop.STPercentage & "," & objShop.IncomeTaxPercentage & " ," & IIf(objShop.IsSTApplicable = True, 1, 0) & ", 0, '" & objShop.shopMembershipCode.Trim().Replace("'", "''") & "')" & _
                        " Select SCOPE_IDENTITY()"
            ' SCOPE_IDENTITY from the same batch gives the new shop_id.
            intShopID = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing))

            ' ShopID must be set before the two helpers below, since both build their statements
            ' from objShop.ShopID. If a later step fails, the transaction rolls back but objShop
            ' keeps this id.
            objShop.ShopID = intShopID

            CreateShopAccounts(trans, objShop)

            'Insert Activity Log for Child Class.
            AddToShopConfiguration(trans, objShop)



            objShop.ActivityLog.FormAction = "Save"
            objShop.ActivityLog.LogRef = objShop.ShopID
            objShop.ActivityLog.RefType = "Shop ID"
            ' The activity log is written on the same transaction object, before Commit. LogRef
            ' ties the entry to the new shop id.
            UtilityDAL.BuildActivityLog(objShop.ActivityLog, trans)
            trans.Commit()
            Return True
        Catch SqlEx As SqlException
            trans.Rollback()
            Throw SqlEx
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Updates the shop row, then inserts or updates its configuration, then writes a SQL log of
    ''' the UPDATE followed by a form-level activity log. All of this runs in one transaction that
    ''' is rolled back and rethrown on any exception. Account rows are not touched; only Add creates
    ''' them. The replicated flag itself is not changed here but by Update_Relicated_Status.
    ''' </summary>
    Public Function Update(objShop As Shop) As Boolean
        Dim con As New SqlConnection(SQLHelper.CON_STR)
        Dim strSQL As String
        Dim intShopID As Integer
        con.Open()
        Dim trans As SqlTransaction = con.BeginTransaction()
        Try
            ' When IsReplicatedShop is True, the shop_name and shop_Code assignments are left out
            ' of the SET list, so a replicated shop keeps its stored name and code. When it is
            ' False, the statement begins "shop_name = N'...', shop_group_id = ...". A closing
            ' date equal to Nothing again becomes NULL.
            strSQL = "UPDATE tbldefshops set " & _
            " " & IIf(objShop.IsReplicatedShop = False, " shop_name = N'" & Replace(objShop.ShopName, "'", "''") & "',", "") & " shop_group_id = " & objShop.shopGroup.ShopGroupID & ", city_id = " & objShop.City.CityID & ", shop_priority = '" & objShop.shopPriority.ShopPriorityID & "', shop_type = '" & objShop.shopType.ShopTypeID & "', opening_date = '" & Format(objShop.shopOpeningDate, "yyyy-MM-dd") & "', closing_Date = " & IIf(objShop.shopClosingDate = Nothing, "NULL", "'" & Format(objShop.shopClosingDate, "yyyy-MM-dd") & "'") & ", shop_email = '" & Replace(objShop.shopEmail, "'", "''") & "', phone1 = '" & Replace(objShop.shopPhone1, "'", "''") & "', phone2= '" & Replace(objShop.shopPhone2, "'", "''") & "', sort_order = '" & objShop.SortOrder & "', ShopMembershipCode = '" & objShop.shopMembershipCode.Trim().Replace("'", "''") & "', " & IIf(objShop.IsReplicatedShop = False, " shop_Code = N'" & Replace(objShop.ShopCode, "'", "''") & "',", "") & " address = N'" & Replace(objShop.shopAddress, "'", "''") & "', comments = N'" & Replace(objShop.Comments, "'", "''") & "', ownership = '" & Replace(objShop.shopOwnerShip, "'", "''") & "', STN_no = '" & Replace(objShop.shopSTNNo, "'", "''") & "', NTN_no = '" & Replace(objShop.shopNTNNo, "'", "''") & "', print_STN = '" & IIf(objShop.PrintSTNNo = True, 1, 0) & "', print_NTN = '" & IIf(objShop.PrintNTNNo = True, 1, 0) & "', STPercentage = '" & objShop.STPercentage & "', ITPercentage = '" & objShop.IncomeTaxPercentage & "', STApplicable = " & IIf(objShop.IsSTApplicable = True, 1, 0) & " where shop_id = " & objShop.ShopID
            intShopID = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing))

            'Update/Insert in shop Configuration
            AddToShopConfiguration(trans, objShop)

            'Insert Activity Log for Child Class.
            objShop.ActivityLog.SQLType = "UPDATE"
            objShop.ActivityLog.TableName = "TblDefShops"
            objShop.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objShop.ActivityLog, trans)

            'Insert Activity Log for Parent Class.
            objShop.ActivityLog.FormAction = "Update"
            objShop.ActivityLog.LogRef = objShop.ShopID
            objShop.ActivityLog.RefType = "Shop ID"
            UtilityDAL.BuildActivityLog(objShop.ActivityLog, trans)


            trans.Commit()
            Return True
        Catch SqlEx As SqlException
            trans.Rollback()
            Throw SqlEx
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try

    End Function

    ''' <summary>
    ''' Deletes the shop's configuration rows, its account rows and then the shop row itself. Each
    ''' statement is logged, then the form action, all in one transaction. Child rows go before the
    ''' parent row, the reverse of the order in which Add creates them. The other dependent tables
    ''' are not checked here; IsValidateForDelete checks them and is not called by this method. Any
    ''' exception rolls back all three deletes and is rethrown.
    ''' </summary>
    Public Function Deleted(objShop As Shop) As Boolean
        Dim con As New SqlConnection(SQLHelper.CON_STR) 'Connection Object Creation

        con.Open()
        'Transaction Creation.
        Dim strSQL As String
        Dim trans As SqlTransaction = con.BeginTransaction()

        Try
            'Delete Records From Child .

            'Delete Shop Configuration Info
            strSQL = "DELETE FROM tblShopConfiguration  WHERE Shop_id = " & objShop.ShopID
            ' Row counts are not checked, so a shop id that matches no rows still commits and
            ' returns True.
            Dim intAffectedRows As Integer = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

            ''Insert Activity Log for Child Class
            objShop.ActivityLog.SQLType = "DELETE"
            objShop.ActivityLog.TableName = "tblShopConfiguration"
            objShop.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objShop.ActivityLog, trans)

            ''Delete Shop Account Info
            strSQL = "DELETE FROM tblAccountShopBAB  WHERE shop_id = '" & objShop.ShopID & "'"
            intAffectedRows = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)
            ''Insert Activity Log for Child Class
            objShop.ActivityLog.SQLType = "DELETE"
            objShop.ActivityLog.TableName = "tblAccountShopBAB"
            objShop.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objShop.ActivityLog, trans)


            'Delete records from Parent table.
            strSQL = "DELETE FROM TblDefShops  WHERE Shop_id = " & objShop.ShopID
            intAffectedRows = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)

            'Insert Activity Log for Child Class
            objShop.ActivityLog.SQLType = "DELETE"
            objShop.ActivityLog.TableName = "TblDefShops"
            objShop.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objShop.ActivityLog, trans)

            objShop.ActivityLog.FormAction = "Delete"
            objShop.ActivityLog.LogRef = objShop.ShopID
            objShop.ActivityLog.RefType = "Shop ID"
            UtilityDAL.BuildActivityLog(objShop.ActivityLog, trans)
            trans.Commit()
            Return True

        Catch sqlEx As SqlException
            trans.Rollback()
            Throw sqlEx
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try
    End Function

#End Region


    ''' <summary>
    ''' Returns one row per shop, ordered by sort order and then name. Each row holds the shop's
    ''' definition columns, its city, group and ownership lookups, and a set of configuration values
    ''' flattened into columns under their bracketed aliases.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            ' Each configuration column is a correlated subquery on tblShopConfiguration for this
            ' shop and one config name, and a missing row yields '' instead of NULL. Each subquery
            ' must return at most one row per shop and name; otherwise SQL Server raises an error
            ' and the whole query fails. The ownership text comes from whichever
            ' cboTableCollection column gstrSystemLanguage names, so the display language is
            ' chosen at run time.
            strSQL = "SELECT tblDefShops.shop_id [shop ID], tblDefShops.shop_name [Shop Name], " & _
            "tblDefShops.shop_code [Shop Code], " & _
                "tblDefShops.address [Address], " & _
                "tblDefCities.field_name [City], " & _
                "tblDefShops.shop_priority [Priority], [Group], " & _
                "tblDefShops.shop_type [Type], " & _
                "tblDefShops.opening_date[Opening date], " & _
                "tblDefShops.closing_date [Closing Date], " & _
                "tblDefShops.shop_email [Email], " & _
                "tblDefShops.phone1 [Phone 1], " & _
                "tblDefShops.phone2 [Phone 2], " & _
                "tblDefShops.sort_order [Sort Order], " & _
                "tblDefShops.comments [Comments], IsReplecatedShop, " & _
                "tblDefShops.STN_no [STN No], " & _
                "tblDefShops.Print_STN [Print STN], " & _
                "tblDefShops.NTN_no [NTN No], " & _
                "tblDefShops.print_NTN [Print NTN], " & _
                "tblDefShops.STPercentage [ST %], tblDefShops.STApplicable [Apply ST], tblDefShops.ITPercentage [Income Tax %], " & _
                "ShopMembershipCode [Shop Membership Code], " & _
                "cboTableCollection.cboID as [Ownership ID], " & _
                "cboTableCollection." & gstrSystemLanguage & " [Ownership],  " & _
                " CASE WHEN (SELECT Config_Value as [STR New Item] FROM tblShopConfiguration WHERE Config_Name ='new_item_in_str_dispatch' and tblDefShops.Shop_ID = Shop_ID) IS NULL THEN '' ELSE (SELECT Config_Value as [STR New Item] FROM tblShopConfiguration WHERE Config_Name ='new_item_in_str_dispatch' and tblDefShops.Shop_ID = Shop_ID) END [STR New Item], " & _
                "CASE WHEN (SELECT Config_Value as [Implement Audit] FROM tblShopConfiguration WHERE Config_Name ='physical_audit_implement' and tblDefShops.Shop_ID = Shop_ID) IS NULL THEN '' ELSE (SELECT Config_Value as [Implement Audit] FROM tblShopConfiguration WHERE Config_Name ='physical_audit_implement' and tblDefShops.Shop_ID = Shop_ID)END [Implement Audit], " & _
                "CASE WHEN (SELECT Config_Value as [Enable Member Security] FROM tblShopConfiguration WHERE Config_Name ='IsMembershipSecurity' and tblDefShops.Shop_ID = Shop_ID) IS NULL THEN '' ELSE (SELECT Config_Value as [Enable Member Security] FROM tblShopConfiguration WHERE Config_Name ='IsMembershipSecurity' and tblDefShops.Shop_ID = Shop_ID)END [Enable Member Security], " & _
                "CASE WHEN (SELECT Config_Value as [Allow whole Sale] FROM tblShopConfiguration WHERE Config_Name ='IsWholeSales' and tblDefShops.Shop_ID = Shop_ID) IS NULL THEN '' ELSE (SELECT Config_Value as [Allow whole Sale] FROM tblShopConfiguration WHERE Config_Name ='IsWholeSales' and tblDefShops.Shop_ID = Shop_ID)END [Allow whole Sale], " & _
                "CASE WHEN (SELECT Config_Value as [Allow Shop Auto Closing] FROM tblShopConfiguration WHERE Config_Name ='isShopAutoClosing' and tblDefShops.Shop_ID = Shop_ID) IS NULL THEN '' ELSE (SELECT Config_Value as [Allow Shop Auto Closing] FROM tblShopConfiguration WHERE Config_Name ='isShopAutoClosing' and tblDefShops.Shop_ID = Shop_ID) END [Allow Shop Auto Closing] "

            ' For the GL account settings, a missing value or a value equal to 0 gives ''. Any
            ' other value is passed to dbo.GetGLAccountName, so the column shows that function's
            ' result as varchar rather than the stored value. gl_shop_code and
            ' Shop_Auto_Replication are shown as stored, with '' standing for both a missing and
            ' an empty value.
            strSQL = strSQL + " ,CASE  when (SELECT Config_Value as [GL Sales Ac] FROM tblShopConfiguration WHERE Config_Name ='gl_acc_sale' and tblDefShops.Shop_ID = Shop_ID)  is null or   (SELECT Config_Value as [GL Sales Ac] FROM tblShopConfiguration WHERE Config_Name ='gl_acc_sale' and tblDefShops.Shop_ID = Shop_ID) = 0  THEN '' ELSE (SELECT  convert(varchar, dbo.GetGLAccountName (Config_Value)) as [GL Sales Ac] FROM tblShopConfiguration WHERE Config_Name ='gl_acc_sale' and tblDefShops.Shop_ID = Shop_ID)END [GL Sales Ac],  " & _
                "CASE  when (SELECT Config_Value as [GL Expense Ac] FROM tblShopConfiguration WHERE Config_Name ='gl_acc_expense' and tblDefShops.Shop_ID = Shop_ID)  is null or   (SELECT Config_Value as [GL Expense Ac] FROM tblShopConfiguration WHERE Config_Name ='gl_acc_expense' and tblDefShops.Shop_ID = Shop_ID) = 0  THEN '' ELSE (SELECT  convert(varchar, dbo.GetGLAccountName (Config_Value)) as [GL Expense Ac] FROM tblShopConfiguration WHERE Config_Name ='gl_acc_expense' and tblDefShops.Shop_ID = Shop_ID)END [GL Expense Ac],  " & _
                "CASE  when (SELECT Config_Value as [GL Phy.Audit Ac] FROM tblShopConfiguration WHERE Config_Name ='gl_acc_phy_audit_expense' and tblDefShops.Shop_ID = Shop_ID)  is null or   (SELECT Config_Value as [GL Phy.Audit Ac] FROM tblShopConfiguration WHERE Config_Name ='gl_acc_phy_audit_expense' and tblDefShops.Shop_ID = Shop_ID) = 0  THEN '' ELSE (SELECT  convert(varchar, dbo.GetGLAccountName (Config_Value)) as [GL Phy.Audit Ac] FROM tblShopConfiguration WHERE Config_Name ='gl_acc_phy_audit_expense' and tblDefShops.Shop_ID = Shop_ID)END [GL Phy.Audit Ac],  " & _
                "CASE  when (SELECT Config_Value as [GL Cash in Hand Ac] FROM tblShopConfiguration WHERE Config_Name ='gl_acc_cash_in_hand' and tblDefShops.Shop_ID = Shop_ID)  is null or   (SELECT Config_Value as [GL Cash in Hand Ac] FROM tblShopConfiguration WHERE Config_Name ='gl_acc_cash_in_hand' and tblDefShops.Shop_ID = Shop_ID) = 0  THEN '' ELSE (SELECT  convert(varchar, dbo.GetGLAccountName (Config_Value)) as [GL Cash in Hand Ac] FROM tblShopConfiguration WHERE Config_Name ='gl_acc_cash_in_hand' and tblDefShops.Shop_ID = Shop_ID)END [GL Cash in Hand Ac],  " & _
                "CASE  when (SELECT Config_Value as [GL COGS Ac] FROM tblShopConfiguration WHERE Config_Name ='gl_acc_COGS' and tblDefShops.Shop_ID = Shop_ID)  is null or   (SELECT Config_Value as [GL COGS Ac] FROM tblShopConfiguration WHERE Config_Name ='gl_acc_COGS' and tblDefShops.Shop_ID = Shop_ID) = 0  THEN '' ELSE (SELECT  convert(varchar, dbo.GetGLAccountName (Config_Value)) as [GL COGS Ac] FROM tblShopConfiguration WHERE Config_Name ='gl_acc_COGS' and tblDefShops.Shop_ID = Shop_ID)END [GL COGS Ac],  " & _
                "CASE  when (SELECT Config_Value as [GL Cr.Card Ac] FROM tblShopConfiguration WHERE Config_Name ='gl_acc_cr_card_rec' and tblDefShops.Shop_ID = Shop_ID)  is null or   (SELECT Config_Value as [GL Cr.Card Ac] FROM tblShopConfiguration WHERE Config_Name ='gl_acc_cr_card_rec' and tblDefShops.Shop_ID = Shop_ID) = 0  THEN '' ELSE (SELECT  convert(varchar, dbo.GetGLAccountName (Config_Value)) as [GL Cr.Card Ac] FROM tblShopConfiguration WHERE Config_Name ='gl_acc_cr_card_rec' and tblDefShops.Shop_ID = Shop_ID)END [GL Cr.Card Ac],  " & _
                "CASE  when (SELECT Config_Value as [GL Shop Ac] FROM tblShopConfiguration WHERE Config_Name ='gl_shop_code' and tblDefShops.Shop_ID = Shop_ID)  is null or   (SELECT Config_Value as [GL Shop Ac] FROM tblShopConfiguration WHERE Config_Name ='gl_shop_code' and tblDefShops.Shop_ID = Shop_ID) = ''  THEN '' ELSE (SELECT  (Config_Value) as [GL Shop Ac] FROM tblShopConfiguration WHERE Config_Name ='gl_shop_code' and tblDefShops.Shop_ID = Shop_ID)END [GL Shop Ac],  " & _
                "CASE  when (SELECT Config_Value as [Auto Replication] FROM tblShopConfiguration WHERE Config_Name ='Shop_Auto_Replication' and tblDefShops.Shop_ID = Shop_ID)  is null or   (SELECT Config_Value as [Auto Replication] FROM tblShopConfiguration WHERE Config_Name ='Shop_Auto_Replication' and tblDefShops.Shop_ID = Shop_ID) = ''  THEN '' ELSE (SELECT  (Config_Value) as [Auto Replication] FROM tblShopConfiguration WHERE Config_Name ='Shop_Auto_Replication' and tblDefShops.Shop_ID = Shop_ID)END [Auto Replication] "

            ' These settings use the plain IS NULL form, so a stored empty string is returned as
            ' it is.
            strSQL = strSQL + ", CASE WHEN (SELECT Config_Value as [Integrated GL] FROM tblShopConfiguration WHERE Config_Name ='isGLIntegratedForShop' and tblDefShops.Shop_ID = Shop_ID) IS NULL THEN '' ELSE (SELECT Config_Value as [Integrated GL] FROM tblShopConfiguration WHERE Config_Name ='isGLIntegratedForShop' and tblDefShops.Shop_ID = Shop_ID) END [Integrated GL] "
            strSQL = strSQL + ", CASE WHEN (SELECT Config_Value as [ShopBasedVAT] FROM tblShopConfiguration WHERE Config_Name ='isShopBasedVAT' and tblDefShops.Shop_ID = Shop_ID) IS NULL THEN '' ELSE (SELECT Config_Value as [ShopBasedVAT] FROM tblShopConfiguration WHERE Config_Name ='isShopBasedVAT' and tblDefShops.Shop_ID = Shop_ID) END [ShopBasedVAT] "
            strSQL = strSQL + ", CASE WHEN (SELECT Config_Value as [VATPercentage] FROM tblShopConfiguration WHERE Config_Name ='VATPercentage' and tblDefShops.Shop_ID = Shop_ID) IS NULL THEN '' ELSE (SELECT Config_Value as [VATPercentage] FROM tblShopConfiguration WHERE Config_Name ='VATPercentage' and tblDefShops.Shop_ID = Shop_ID) END [VATPercentage] "
            strSQL = strSQL + ", CASE WHEN (SELECT Config_Value as [PriceIncludesVATSettings] FROM tblShopConfiguration WHERE Config_Name ='PriceIncludesVAT' and tblDefShops.Shop_ID = Shop_ID) IS NULL THEN '' ELSE (SELECT Config_Value as [PriceIncludesVATSettings] FROM tblShopConfiguration WHERE Config_Name ='PriceIncludesVAT' and tblDefShops.Shop_ID = Shop_ID) END [PriceIncludesVATSettings] "

            strSQL = strSQL + ", CASE WHEN (SELECT Config_Value as [IsSubtractCustomerDiscountOn] FROM tblShopConfiguration WHERE Config_Name ='IsSubtractCustomerDiscount' and tblDefShops.Shop_ID = Shop_ID) IS NULL THEN '' ELSE (SELECT Config_Value as [IsSubtractCustomerDiscountOn] FROM tblShopConfiguration WHERE Config_Name ='IsSubtractCustomerDiscount' and tblDefShops.Shop_ID = Shop_ID) END [IsSubtractCustomerDiscountOn] "
            strSQL = strSQL + ", CASE WHEN (SELECT Config_Value as [IsSubtractUnitDiscountOn] FROM tblShopConfiguration WHERE Config_Name ='IsSubtractUnitDiscount' and tblDefShops.Shop_ID = Shop_ID) IS NULL THEN '' ELSE (SELECT Config_Value as [IsSubtractUnitDiscountOn] FROM tblShopConfiguration WHERE Config_Name ='IsSubtractUnitDiscount' and tblDefShops.Shop_ID = Shop_ID) END [IsSubtractUnitDiscountOn] "
            strSQL = strSQL + ", CASE WHEN (SELECT Config_Value as [IsSubtractMarketingDiscountOn] FROM tblShopConfiguration WHERE Config_Name ='IsSubtractMarketingDiscount' and tblDefShops.Shop_ID = Shop_ID) IS NULL THEN '' ELSE (SELECT Config_Value as [IsSubtractMarketingDiscountOn] FROM tblShopConfiguration WHERE Config_Name ='IsSubtractMarketingDiscount' and tblDefShops.Shop_ID = Shop_ID) END [IsSubtractMarketingDiscountOn] "
            ' The alias here is IsSubjectAdjustmentDiscountOn, and code reading this table must
            ' use that exact spelling.
            strSQL = strSQL + ", CASE WHEN (SELECT Config_Value as [IsSubjectAdjustmentDiscountOn] FROM tblShopConfiguration WHERE Config_Name ='IsSubtractAdjustmentDiscount' and tblDefShops.Shop_ID = Shop_ID) IS NULL THEN '' ELSE (SELECT Config_Value as [IsSubjectAdjustmentDiscountOn] FROM tblShopConfiguration WHERE Config_Name ='IsSubtractAdjustmentDiscount' and tblDefShops.Shop_ID = Shop_ID) END [IsSubjectAdjustmentDiscountOn] "
            strSQL = strSQL + ", CASE WHEN (SELECT Config_Value as [IsDiscountFromTAGPriceOn] FROM tblShopConfiguration WHERE Config_Name ='IsDiscountTAGPrice' and tblDefShops.Shop_ID = Shop_ID) IS NULL THEN '' ELSE (SELECT Config_Value as [IsDiscountFromTAGPriceOn] FROM tblShopConfiguration WHERE Config_Name ='IsDiscountTAGPrice' and tblDefShops.Shop_ID = Shop_ID) END [IsDiscountFromTAGPriceOn] "

            ' Customer_Display_Message follows the gl_shop_code form: NULL or empty becomes '',
            ' otherwise the stored text is returned.
            strSQL = strSQL + ", CASE  when (SELECT Config_Value as [Customer Display] FROM tblShopConfiguration WHERE Config_Name ='Customer_Display_Message' and tblDefShops.Shop_ID = Shop_ID)  is null or   (SELECT Config_Value as [Customer Display] FROM tblShopConfiguration WHERE Config_Name ='Customer_Display_Message' and tblDefShops.Shop_ID = Shop_ID) = ''  THEN '' ELSE (SELECT  (Config_Value) as [Customer Display] FROM tblShopConfiguration WHERE Config_Name ='Customer_Display_Message' and tblDefShops.Shop_ID = Shop_ID)END [Customer Display] "

            ' The RIGHT OUTER JOIN keeps every shop even when its city_id has no city row; in that
            ' case [City] is NULL. The two LEFT joins likewise keep shops without a matching group
            ' or ownership entry. The ownership join filters on cboTableName inside the ON clause,
            ' so a row from another lookup group with the same cboID is not joined.
            strSQL = strSQL + " FROM         tblDefCities RIGHT OUTER JOIN " & _
                "tblDefShops  ON tblDefCities.city_id = tblDefShops.city_id " & _
                "LEFT OUTER JOIN (SELECT  CboID, " & gstrSystemLanguage & " as [Group] " & _
                "  FROM  cboTableCollection  WHERE CboTableName = 'tblDefShopGroup') AS tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.cboID  " & _
                "LEFT OUTER JOIN cboTableCollection ON cboTableCollection.cboID = tblDefShops.Ownership " & _
                " AND cboTableCollection.cboTableName ='cboShopOwnerShip' " & _
                " ORDER BY [Sort Order],[Shop Name] "
            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable(EnumHashTableKeyConstants.DataTableName.ToString)
            da.Fill(dt)
            Return dt
        Catch SqlEx As SqlException
            Throw SqlEx
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns CboId and the ENGL_US text for the entries of three lookup groups in
    ''' cboTableCollection. It always uses that column, regardless of gstrSystemLanguage. Rows from
    ''' the three groups come back in one table with no column showing which group each row belongs
    ''' to.
    ''' </summary>
    Public Function GetCboCollectionValues() As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = "Select CboId,ENGL_US from cboTableCollection where cbotablename in ('Cbosystemconfigsetting','CbopriceincludeVat','CbopriceexcludeVat')"
            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable(EnumHashTableKeyConstants.DataTableName.ToString)
            da.Fill(dt)
            Return dt
        Catch SqlEx As SqlException
            Throw SqlEx
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the lowest shop_id among shops whose shop_group_id is 1. MIN always yields exactly
    ''' one row, so Rows(0) exists. When no shop is in group 1, the value is DBNull, ToString gives
    ''' an empty string and Val turns that into 0, so 0 means no shop was found.
    ''' </summary>
    Public Function GetFirstWareHouseShopID(ByVal UserType As Integer) As Integer
        Try
            Dim strSQL As String = String.Empty

            strSQL = "SELECT     MIN(tblDefShops.shop_id) AS ShopID" & _
                     " FROM         tblDefShops  WHERE(tblDefShops.shop_group_id = 1)"

            Dim objDAL As New DALReports
            Return Val(objDAL.GetDataTable(strSQL, Nothing, CommandType.Text).Rows(0)(0).ToString)
        Catch SqlEx As SqlException
            Throw SqlEx
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Reads this shop's isWholeSales setting and returns False when no row exists; only the first
    ''' row is read. The stored text is converted to Boolean on assignment. "True" or "False" in any
    ''' case converts, and so does numeric text, with "1" giving True and "0" giving False. Any
    ''' other text, including an empty or NULL value, throws InvalidCastException, which is
    ''' rethrown.
    ''' </summary>
    Public Shared Function IsWholeSalesAllowed(ByVal intShopID As Integer) As Boolean
        Try
            Dim strSQL As String
            strSQL = " select Config_value from dbo.tblShopConfiguration  where" & _
                     "  tblShopConfiguration.config_name = 'isWholeSales' " & _
            " and shop_id = " & intShopID & ""

            Dim bolStatus As Boolean = False
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows Then
                    dr.Read()
                    bolStatus = dr(0).ToString
                End If
            End Using
            Return bolStatus
        Catch SqlEx As SqlException
            Throw SqlEx
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Sets only the IsReplecatedShop column of one shop and writes a form-level activity log, in
    ''' its own transaction that is rolled back and rethrown on failure. Unlike Update, this method
    ''' writes no SQL log entry.
    ''' </summary>
    Public Function Update_Relicated_Status(ByVal objShop As Shop) As Boolean
        Dim con As New SqlConnection(SQLHelper.CON_STR)
        Dim strSQL As String
        Dim intShopID As Integer
        con.Open()
        Dim trans As SqlTransaction = con.BeginTransaction()
        Try
            ' objShop.IsReplicatedShop is concatenated inside quotes as the text True or False, so
            ' the database must convert that text to the column's type.
            strSQL = "UPDATE tbldefshops set IsReplecatedShop =  '" & objShop.IsReplicatedShop & "' " & _
            " where shop_id = " & objShop.ShopID
            intShopID = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing))

            objShop.ActivityLog.FormAction = "Update"
            objShop.ActivityLog.LogRef = objShop.ShopID
            objShop.ActivityLog.RefType = "Shop ID"
            UtilityDAL.BuildActivityLog(objShop.ActivityLog, trans)
            trans.Commit()
            Return True
        Catch SqlEx As SqlException
            trans.Rollback()
            Throw SqlEx
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try

    End Function
    Public Shared Function GetShopConfigurationValue(ByVal shopID As Long, ByVal Key As String) As String
        Try
            Dim strSQL As String = " SELECT     config_value AS LineItemID FROM tblShopConfiguration     WHERE      (shop_id = " & shopID & ") AND (config_name = @Key)"
            Dim dr As String = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, New SqlParameter() {New SqlParameter("@Key", If(Key, String.Empty))})
            If IsNothing(dr) = True Then
                Return Nothing
            End If
            Return dr
        Catch ex As Exception
            Throw ex
        End Try

    End Function
End Class
