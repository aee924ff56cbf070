' Reads lookup and configuration data from SQL Server and also writes new configuration entries.
' Most list methods build one SELECT against cboTableCollection, filtered by a fixed cboTableName
' literal. Each fills a DataTable named after an EnumHashTableKeyConstants member and returns it.
' A few list methods read their own tables, and the cut-piece discount method parses a delimited
' configuration string into rows. AddConfigurationValue runs its inserts and activity-log calls
' inside one transaction, and the two Validate methods count existing rows by name or code. The
' localized name column is picked at run time from Global.Utility.Utility.gstrInputLanguage, which
' must hold a column name of cboTableCollection because it is concatenated straight into the
' SELECT.
Imports Model
Imports System.Data.SqlClient
Imports Utility.Utility

''' <summary>
''' The class has no fields. The list methods are instance methods but use no instance state. The
''' server-time, add and validate methods are Shared, so callers can use them without creating an
''' object.
''' </summary>
Public Class CBOCollectionDAL

#Region "Get All Server DateTime"
    ''' <summary>
    ''' Asks the database server for its clock with GETDATE(), so the result is the server's time
    ''' rather than the calling machine's local time.
    ''' </summary>
    Public Shared Function GetServerDateTime() As Date
        Try
            Dim strSQL As String
            strSQL = "Select GetDate()"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)

                ' A SELECT of GETDATE() yields exactly one row, so the result of Read is not
                ' checked. The first column of that row is assigned to the function name, which
                ' makes it the return value.
                dr.Read()

                GetServerDateTime = dr.GetDateTime(0)

            End Using

        Catch ex As SqlClient.SqlException
            ' Both catches rethrow unchanged, so any connection or reader failure reaches the
            ' caller. The Using block still disposes the reader as the exception leaves it.
            Throw ex

        Catch ex As Exception
            Throw ex

        End Try
    End Function

#End Region

#Region "Get All Membership Groups"
    ''' <summary>
    ''' This is the pattern every cboTableCollection list below follows. One SELECT returns five
    ''' columns (ID, localized name, sort order, comments, read-only flag) for the rows whose
    ''' cboTableName matches a fixed literal. The name column is whichever column gstrInputLanguage
    ''' names, so changing that global changes the language of every list without touching the
    ''' queries.
    ''' </summary>
    Public Function GetMemberShipGroups(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            ' ORDER BY refers to the select aliases, which SQL Server allows. Rows with equal sort
            ' order fall back to name order: sort orders 1,1,2 with names B,A,C come back as
            ' (1,A), (1,B), (2,C). The cboTableName literal must match the stored value exactly as
            ' spelled here.
            strSQL = " SELECT     cboID AS [Member Ship Group ID], " & Global.Utility.Utility.gstrInputLanguage & "  AS [Member Ship Group Name], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only]  FROM         cboTableCollection  " & _
                    "where cboTableName = 'tblDefMamberShipGroups' ORDER BY [Sort Order] , [Member Ship Group Name]"

            ' The adapter is given the connection string itself, so Fill opens its own connection
            ' and closes it again when done.
            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            ' The TableName is set to the enum member's name, so the returned table carries the
            ' same string as its EnumHashTableKeyConstants key.
            Dim dtMemberShipGroups As New DataTable(EnumHashTableKeyConstants.MemberShipGroupsList.ToString)

            ' Fill builds the columns from the result schema and adds one row per match. No
            ' matches gives an empty table that still has its columns.
            da.Fill(dtMemberShipGroups)

            Return dtMemberShipGroups

        Catch ex As SqlClient.SqlException
            ' Errors are rethrown rather than handled, so a failed query reaches the caller and no
            ' partial table is returned.
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            ' This only clears the local reference. The table already returned does not depend on
            ' the adapter.
            da = Nothing

        End Try

    End Function

#End Region

#Region "Get All Designs"
    ''' <summary>
    ''' Same pattern as the membership-group list, restricted to the cboDesign rows, with the name
    ''' column aliased as Design Name.
    ''' </summary>
    Public Function GetDesigns(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = " SELECT cboID AS [Design ID], " & Global.Utility.Utility.gstrInputLanguage & "  AS [Design Name], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only]  FROM         cboTableCollection " & _
                    " where cboTableName = 'cboDesign' ORDER BY [Sort Order] , [Design Name]"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtDesigns As New DataTable(EnumHashTableKeyConstants.DesignList.ToString)

            da.Fill(dtDesigns)

            Return dtDesigns

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try

    End Function

#End Region

#Region "Get All Cost Types"
    ''' <summary>
    ''' Same pattern for the cboCostType rows. The table is named after the CostTypesList key.
    ''' </summary>
    Public Function GetCostTypes(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = " SELECT cboID AS [Cost Type ID], " & Global.Utility.Utility.gstrInputLanguage & "  AS [Cost Type Name], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only]  FROM         cboTableCollection " & _
                    " where cboTableName = 'cboCostType' ORDER BY [Sort Order] , [Cost Type Name]"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtCostTypes As New DataTable(EnumHashTableKeyConstants.CostTypesList.ToString)

            da.Fill(dtCostTypes)

            Return dtCostTypes

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try

    End Function

#End Region

#Region "Get All PO Status List"
    ''' <summary>
    ''' Same pattern for the cboPOStatus rows. Callers bind to the PO Status ID and PO Status Name
    ''' aliases.
    ''' </summary>
    Public Function GetPOStatusList(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = " SELECT cboID AS [PO Status ID], " & Global.Utility.Utility.gstrInputLanguage & "  AS [PO Status Name], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only]  FROM         cboTableCollection " & _
                    " where cboTableName = 'cboPOStatus' ORDER BY [Sort Order] , [PO Status Name]"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtPOStatus As New DataTable(EnumHashTableKeyConstants.POStatusList.ToString)

            da.Fill(dtPOStatus)

            Return dtPOStatus

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try

    End Function


#End Region

#Region "Get all Discount Type List"
    ''' <summary>
    ''' Returns the same rows and columns as AddDiscountTypeList, and both methods name their table
    ''' with the DiscountTypeList key.
    ''' </summary>
    Public Function GetDiscountTypeList(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = " SELECT cboID AS [Discount Type ID], " & Global.Utility.Utility.gstrInputLanguage & "  AS [Discount Type Name], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only]  FROM         cboTableCollection " & _
                    " where cboTableName = 'cboDiscountType' ORDER BY [Sort Order] , [Discount Type Name]"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtDiscType As New DataTable(EnumHashTableKeyConstants.DiscountTypeList.ToString)

            da.Fill(dtDiscType)

            Return dtDiscType

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try

    End Function


#End Region

#Region "Get all Discount Charge To List"
    ''' <summary>
    ''' Queries the same CboDiscountChargeTo rows and aliases as AddChargeToList. This method names
    ''' its table DiscountChargeTo, while that method uses AddChargeToList, so the two results carry
    ''' different table names.
    ''' </summary>
    Public Function GetDiscountChargeToList(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = " SELECT cboID AS [Charge To ID], " & Global.Utility.Utility.gstrInputLanguage & "  AS [Charge To Name], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only]  FROM         cboTableCollection " & _
                    " where cboTableName = 'CboDiscountChargeTo' ORDER BY [Sort Order] , [Charge To Name]"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtDiscType As New DataTable(EnumHashTableKeyConstants.DiscountChargeTo.ToString)

            da.Fill(dtDiscType)

            Return dtDiscType

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try

    End Function


#End Region

#Region "Get all Orders status List"

    ''' <summary>
    ''' Returns the CboOrderStatus rows under the AddOrderStatusList key name. The ID and name
    ''' aliases are Status ID and Status Name.
    ''' </summary>
    Public Function GetOrderStatus(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = " SELECT cboID AS [Status ID], " & Global.Utility.Utility.gstrInputLanguage & "  AS [Status Name], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only]  FROM         cboTableCollection " & _
                    " where cboTableName = 'CboOrderStatus' ORDER BY [Sort Order] ,[Status Name]"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtDiscType As New DataTable(EnumHashTableKeyConstants.AddOrderStatusList.ToString)

            da.Fill(dtDiscType)

            Return dtDiscType

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try


    End Function

#End Region

#Region "Get All Discount Sharing List"
    ''' <summary>
    ''' Same pattern for the cboDiscountSharing rows, named with the DiscountSharingList key.
    ''' </summary>
    Public Function GetDiscountSharingList(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = " SELECT cboID AS [Discount Sharing ID], " & Global.Utility.Utility.gstrInputLanguage & "  AS [Discount Sharing Name], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only]  FROM         cboTableCollection " & _
                    " where cboTableName = 'cboDiscountSharing' ORDER BY [Sort Order] , [Discount Sharing Name]"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtDiscShareList As New DataTable(EnumHashTableKeyConstants.DiscountSharingList.ToString)

            da.Fill(dtDiscShareList)

            Return dtDiscShareList

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try

    End Function

#End Region

#Region "Get All Security Group Type List"
    ''' <summary>
    ''' The ID alias here contains two spaces between Security and Group. Code that reads this
    ''' column by name must use that exact text, while the name column alias has a single space.
    ''' </summary>
    Public Function GetSecurityGroupTypeList(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = " SELECT cboID AS [Security  Group Type ID], " & Global.Utility.Utility.gstrInputLanguage & "  AS [Security Group Type Name], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only]  FROM         cboTableCollection " & _
                    " where cboTableName = 'cboSecurityGoupType' ORDER BY [Sort Order] , [Security Group Type Name]"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtSecurityGroupTypeList As New DataTable(EnumHashTableKeyConstants.SecurityGroupTypeList.ToString)

            da.Fill(dtSecurityGroupTypeList)

            Return dtSecurityGroupTypeList

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try
    End Function
#End Region

#Region "Gender  List"
    ''' <summary>
    ''' The name column is aliased Gender Title rather than a Name alias, so callers must read the
    ''' alias specific to this list.
    ''' </summary>
    Public Function GetGenderList(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = " SELECT cboID AS [Gender ID], " & Global.Utility.Utility.gstrInputLanguage & "  AS [Gender Title], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only]  FROM         cboTableCollection " & _
                    " where cboTableName = 'cboGender' ORDER BY [Sort Order] , [Gender Title]"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtGenderList As New DataTable(EnumHashTableKeyConstants.GenderList.ToString)

            da.Fill(dtGenderList)

            Return dtGenderList

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try

    End Function

#End Region

#Region "Computer  List"
    ''' <summary>
    ''' Reads tblComputerList directly rather than cboTableCollection, so its columns follow that
    ''' table instead of the five-column lookup layout.
    ''' </summary>
    Public Function GetComputerList(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            ' The CASE turns an NP_Till value of 1 into Yes and every other value, including NULL,
            ' into No, so the column arrives as text rather than a number. Rows are sorted by
            ' computer name.
            Dim strSQL As String = " SELECT [computer_name] as [Computer Name] " & _
                                    ",[POS_code] as [POS Code]" & _
                                    ",[ISHeadOfficeComputer] as [Is Head Office Computer] " & _
                                    ",[computer_Type] as [Computer Type], " & _
                                    " CASE NP_Till WHEN 1 THEN 'Yes' ELSE 'No' END AS [Non-Payment Till] " & _
                                    " FROM tblComputerList ORDER BY [Computer Name]"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtComputerList As New DataTable(EnumHashTableKeyConstants.ComputerList.ToString)

            da.Fill(dtComputerList)

            Return dtComputerList

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try
    End Function
#End Region

#Region "Gett Str Print Options List"
    ''' <summary>
    ''' Same pattern for the cboStrPrintOption rows, with ID and title aliases prefixed Str Print
    ''' Option.
    ''' </summary>
    Public Function GetStrPrintOptionsList(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = " SELECT cboID AS [Str Print Option ID], " & Global.Utility.Utility.gstrInputLanguage & "  AS [Str Print Option Title], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only]  FROM         cboTableCollection " & _
                    " where cboTableName = 'cboStrPrintOption' ORDER BY [Sort Order] , [Str Print Option Title]"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtStrPrintOptionsList As New DataTable(EnumHashTableKeyConstants.StrPrintOptionsList.ToString)

            da.Fill(dtStrPrintOptionsList)

            Return dtStrPrintOptionsList

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try
    End Function
#End Region

#Region "Get Product Help Screen List"
    ''' <summary>
    ''' Same pattern for the cboProductHelp rows, named with the ProductHelpScreenList key.
    ''' </summary>
    Public Function GetProductHelpScreenList(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = " SELECT cboID AS [Product Help Screen ID], " & Global.Utility.Utility.gstrInputLanguage & "  AS [Product Help Screen Title], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only]  FROM         cboTableCollection " & _
                    " where cboTableName = 'cboProductHelp' ORDER BY [Sort Order] , [Product Help Screen Title]"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtProductHelpScreenList As New DataTable(EnumHashTableKeyConstants.ProductHelpScreenList.ToString)

            da.Fill(dtProductHelpScreenList)

            Return dtProductHelpScreenList

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try
    End Function
#End Region

#Region "Get Entry Sequence List"
    ''' <summary>
    ''' Same pattern for the cboEntrySequence rows, named with the EntrySequenceList key.
    ''' </summary>
    Public Function GetEntrySequenceList(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = " SELECT cboID AS [Entry Sequence ID], " & Global.Utility.Utility.gstrInputLanguage & "  AS [Entry Sequence Title], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only]  FROM         cboTableCollection " & _
                    " where cboTableName = 'cboEntrySequence' ORDER BY [Sort Order] , [Entry Sequence Title]"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtEntrySequenceList As New DataTable(EnumHashTableKeyConstants.EntrySequenceList.ToString)

            da.Fill(dtEntrySequenceList)

            Return dtEntrySequenceList

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try
    End Function
#End Region

#Region "Get Shop Account Type List"
    ''' <summary>
    ''' Same pattern for the cboShopAccountType rows, named with the ShopAccountTypeList key.
    ''' </summary>
    Public Function GetShopAccountTypeList(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = " SELECT cboID AS [Shop Account Type ID], " & Global.Utility.Utility.gstrInputLanguage & "  AS [Shop Account Type Title], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only]  FROM         cboTableCollection " & _
                    " where cboTableName = 'cboShopAccountType' ORDER BY [Sort Order] , [Shop Account Type Title]"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtShopAccountTypeList As New DataTable(EnumHashTableKeyConstants.ShopAccountTypeList.ToString)

            da.Fill(dtShopAccountTypeList)

            Return dtShopAccountTypeList

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try
    End Function
#End Region

#Region "Get Product Code Data Type List"
    ''' <summary>
    ''' Same pattern for the cboProductCodeDataType rows. The table is named with the
    ''' ProductCodeDataTypeList key, which GetRetailPriceMethodologyList also uses.
    ''' </summary>
    Public Function GetProductCodeDataTypeList(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = " SELECT cboID AS [Product Code Data Type ID], " & Global.Utility.Utility.gstrInputLanguage & "  AS [Product Code Data Type Title], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only]  FROM         cboTableCollection " & _
                    " where cboTableName = 'cboProductCodeDataType' ORDER BY [Sort Order] , [Product Code Data Type Title]"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtProductCodeDataTypeList As New DataTable(EnumHashTableKeyConstants.ProductCodeDataTypeList.ToString)

            da.Fill(dtProductCodeDataTypeList)

            Return dtProductCodeDataTypeList

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try
    End Function
#End Region

#Region "Get Mushroom Common List"
    Public Function GetMushroomCommonList(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            ' Reads every row of tblMushroomCommon with readable aliases. LM and TM keep their own
            ' names. Sorting by ID descending puts the highest ID first.
            Dim strSQL As String = " SELECT [mushroom_common_id] [Mushroom Common ID]" & _
                ",[expiry_service] [Expiry Service], " & _
                                    "[membership_fee] [MemberShip Fee]," & _
                                    "[renewal_fee] [Renewal Fee]," & _
                                    "[membership_card_expiry]  [Member Ship Card Expiry] ," & _
                                    "[psr_expiry] [PSR Expiry]," & _
                                    "[shop_priority_date] [Shop Priority Date],[shop_priority_validity] [Shop Priority Validity], " & _
                                    "[membership_duration] [Member Ship Duration],[Membership_Signature] [Member Ship Signature], " & _
                                    "LM ,TM ,[label_type] [Label Type]," & _
                                    "[production_product_detail] [Production Product Detail], " & _
                                    "[STR_product_name_report] [STR Product Name Report],[replication_status] [Replication Status] " & _
                                    " FROM tblMushroomCommon" & _
                                    " ORDER BY [Mushroom Common ID] DESC"
            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtMushroomCommonList As New DataTable(EnumHashTableKeyConstants.MushroomCommonlist.ToString)

            da.Fill(dtMushroomCommonList)

            Return dtMushroomCommonList

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try


    End Function
#End Region


#Region "Get GL Location List"
    Public Function GetGLLocationList(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            ' Returns only the location ID and code. The rows are ordered by sort_order, a column
            ' that does not appear in the result.
            strSQL = " SELECT [location_id] [Location ID] ,[location_code] [Location Code] FROM [tblGlDefLocation] Order By [sort_order]"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtGLLocationList As New DataTable(EnumHashTableKeyConstants.GLLocationsList.ToString)

            da.Fill(dtGLLocationList)

            Return dtGLLocationList

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try
    End Function


#End Region

#Region "Get Payment Types"
    ''' <summary>
    ''' Takes no condition argument. It returns the tblPaymentType rows with the same aliases that
    ''' GetSupplierPaymentTypeList uses.
    ''' </summary>
    Public Function GetPaymentTypeList() As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = " SELECT     cboID AS [Payment Type ID], " & Global.Utility.Utility.gstrInputLanguage & "  AS [Payment Type Name], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only]  FROM         cboTableCollection " & _
                    " where cboTableName = 'tblPaymentType' ORDER BY [Sort Order] , [Payment Type Name]"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtPaymentTypeList As New DataTable(EnumHashTableKeyConstants.PaymentTypeList.ToString)

            da.Fill(dtPaymentTypeList)

            Return dtPaymentTypeList

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try
    End Function
#End Region

#Region "Get AddChargeToList"
    Public Function AddChargeToList() As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            ' Same query and aliases as GetDiscountChargeToList. Only the table name differs: here
            ' it is the AddChargeToList key.
            strSQL = " SELECT     cboID AS [Charge To ID], " & Global.Utility.Utility.gstrInputLanguage & "  AS [Charge To Name], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only]  FROM         cboTableCollection " & _
                    " where cboTableName = 'CboDiscountChargeTo' ORDER BY [Sort Order] , [Charge To Name]"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtChargeToList As New DataTable(EnumHashTableKeyConstants.AddChargeToList.ToString)

            da.Fill(dtChargeToList)

            Return dtChargeToList

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try
    End Function

#End Region

#Region "Get AddDiscountTypeList"
    Public Function AddDiscountTypeList() As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            ' Same query as GetDiscountTypeList, and it is named with the same DiscountTypeList
            ' key.
            strSQL = "SELECT     cboID AS [Discount Type ID], " & Global.Utility.Utility.gstrInputLanguage & "  AS [Discount Type Name], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only]  FROM         cboTableCollection " & _
                    " where cboTableName = 'cboDiscountType' ORDER BY [Sort Order] , [Discount Type Name]"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtAddDiscountTypeList As New DataTable(EnumHashTableKeyConstants.DiscountTypeList.ToString)

            da.Fill(dtAddDiscountTypeList)

            Return dtAddDiscountTypeList

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try
    End Function
#End Region

#Region "add GetProductPriceActions"
    Public Function GetProductPriceActions() As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            ' Same pattern for the CboProdPriceActions rows, with Action ID and Action Name
            ' aliases and the ProdPriceActionList key.
            strSQL = "SELECT     cboID AS [Action ID], " & Global.Utility.Utility.gstrInputLanguage & "  AS [Action Name], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only]  FROM         cboTableCollection " & _
                    " where cboTableName = 'CboProdPriceActions' ORDER BY [Sort Order] , [Action Name]"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtProductPriceActions As New DataTable(EnumHashTableKeyConstants.ProdPriceActionList.ToString)

            da.Fill(dtProductPriceActions)

            Return dtProductPriceActions

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try
    End Function
#End Region


    ''' <summary>
    ''' Uses the same aliases as GetPaymentTypeList but selects the tblSuppPaymentType rows, so one
    ''' piece of binding code can read either result. The table is named with the
    ''' SupplierPaymentType key.
    ''' </summary>
    Public Function GetSupplierPaymentTypeList() As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = " SELECT     cboID AS [Payment Type ID], " & Global.Utility.Utility.gstrInputLanguage & "  AS [Payment Type Name], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only]  FROM         cboTableCollection " & _
                    " where cboTableName = 'tblSuppPaymentType' ORDER BY [Sort Order] , [Payment Type Name]"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtPaymentTypeList As New DataTable(EnumHashTableKeyConstants.SupplierPaymentType.ToString)

            da.Fill(dtPaymentTypeList)

            Return dtPaymentTypeList

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try
    End Function


#Region "Add blank Collection record in the collection table"
    ''' <summary>
    ''' Inserts one new entry into the named table and passes the matching INSERT text to
    ''' UtilityDAL.BuildSQLLog, all on one transaction, so the data rows and log calls commit or
    ''' roll back together. Returns True after commit. Any exception inside the Try rolls back and
    ''' yields False instead of propagating. Opening the connection and beginning the transaction
    ''' happen before the Try, so a failure there throws to the caller.
    ''' </summary>
    Public Shared Function AddConfigurationValue(ByVal strTableName As String, ByVal strFieldCode As String, ByVal strFieldName As String, ByVal intLineItemID As Integer) As Boolean
        Dim con As New SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim transAC As SqlTransaction = con.BeginTransaction
        ' One ActivityLog object is reused for every log call. Each use overwrites SQLType,
        ' TableName and SQL before BuildSQLLog runs.
        Dim objActivitylog As New Model.ActivityLog()
        Dim strQuery As String = ""
        ' Maps the table name to its key column, which is used only when building the logged
        ' INSERT in the general branch. A table not listed leaves strQuery as the empty string.
        If strTableName = "tbldeftemplate" Then
            strQuery = "template_id"
        ElseIf strTableName = "tblDefCalendarSeasons" Then
            strQuery = "calendar_season_id"
        ElseIf strTableName = "cboProductGender" Then
            strQuery = "Product_Gender_ID"
        ElseIf strTableName = "tblDefProductValueadditionby" Then
            strQuery = "Value_Addition_By_ID"
        ElseIf strTableName = "cboProductLifeType" Then
            strQuery = "Product_Life_Type_ID"
        ElseIf strTableName = "tblDefCategory" Then
            strQuery = "category_id"
        ElseIf strTableName = "tbldefDefects" Then
            strQuery = "defect_id"
        ElseIf strTableName = "tbldefProductGroups" Then
            strQuery = "product_group_id"
        ElseIf strTableName = "tbldefAgeGroups" Then
            strQuery = "age_group_id"
        ElseIf strTableName = "tblDefPackagingCodes" Then
            strQuery = "packaging_code_id"
        ElseIf strTableName = "tbldefSizes" Then
            strQuery = "size_id"
        ElseIf strTableName = "tblDefCombinitions" Then
            strQuery = "combinition_id"
        End If
        Try


            Dim strSQL As String
            ' Field name and code are passed as parameters to the executed inserts. The table name
            ' and the numeric line item ID are concatenated into the statement text.
            Dim arrParams As SqlParameter() = {New SqlParameter("@field_name", strFieldName), New SqlParameter("@field_code", strFieldCode)}
            'this function serves the purpose when collection has no line item (outletTypes,CurrencyTypePollet etc)
            If intLineItemID = 0 Then
                ' For line items, the code is written into both field_code and product_code and
                ' IsAssortmentEnabled is set to 0. This matches ValidateConfigurationCodeValue
                ' checking line items on Product_code.
                If strTableName = "tblDefLineItems" Then
                    strSQL = "INSERT INTO " & strTableName & "(" & "field_name, field_code,product_code,IsAssortmentEnabled)  VALUES(@field_name,@field_code,@field_code,0) Select SCOPE_IDENTITY()"
                Else
                    ' Appending SELECT SCOPE_IDENTITY() to the same batch returns the identity
                    ' generated by this insert in this scope, not one produced by a trigger or
                    ' another session.
                    strSQL = "INSERT INTO " & strTableName & "(" & "field_name, field_code)  VALUES(@field_name, @field_code)  select SCOPE_IDENTITY()"
                End If
            Else 'work out only  in case of collection where Record go line wise (like sizes, combinations, etc)
                ' intLineItemID is an Integer, so concatenation puts a plain number into the
                ' statement. For example, 12 gives VALUES(12, @field_name, @field_code).
                strSQL = "INSERT INTO " & strTableName & "(" & "line_item_id, field_name, field_code)  VALUES(" & intLineItemID & ", @field_name, @field_code) select SCOPE_IDENTITY()"
            End If



            ' Line items need more work. Besides their own row, each new line gets a default size
            ' and a default combination, all inside the same transaction.
            If strTableName = "tblDefLineItems" Then

                ' ExecuteScaler returns the SCOPE_IDENTITY value, which Convert.ToInt32 turns into
                ' the new line ID. That ID becomes line_item_id on the default size and
                ' combination rows.
                Dim intLineId As Integer = Convert.ToInt32(SQLHelper.ExecuteScaler(transAC, CommandType.Text, strSQL, arrParams))

                ' This string is not executed here. It is passed to BuildSQLLog as the logged form
                ' of the insert, with the new key written explicitly and single quotes doubled, so
                ' Men's becomes 'Men''s' inside the literal.
                strSQL = "INSERT INTO " & strTableName & "(" & "line_item_id,field_name, field_code,product_code,IsAssortmentEnabled)  VALUES(" & intLineId & ",'" & strFieldName.Replace("'", "''") & "','" & strFieldCode.Replace("'", "''") & "','" & strFieldCode.Replace("'", "''") & "',0)"

                objActivitylog.SQLType = "INSERT"
                objActivitylog.TableName = strTableName
                objActivitylog.SQL = strSQL
                ' transAC is handed to the log call. If that call throws, the catch rolls back the
                ' line insert as well.
                UtilityDAL.BuildSQLLog(objActivitylog, transAC)

                'default Size Entry
                strSQL = "Insert Into tblDefSizes (line_item_id,field_name,field_code,sort_order,comments,readonly)VALUES(" & intLineId & ",'Default','999','999','','READONLY') Select SCOPE_IDENTITY()"
                ' Inserts the default size with fixed literal values for the new line. Its
                ' identity is converted to Int16, so a key beyond that type's range fails here
                ' just as in the general branch.
                Dim SizeId As Int16 = Convert.ToInt16(SQLHelper.ExecuteScaler(transAC, CommandType.Text, strSQL))
                ' Logged form of the default size insert. It carries the identity just returned as
                ' size_id and the new line ID as line_item_id.
                strSQL = "Insert Into tblDefSizes (size_id,line_item_id,field_name,field_code,sort_order,comments,readonly)VALUES(" & SizeId & "," & intLineId & ",'Default','999','999','','READONLY')"

                objActivitylog.SQLType = "INSERT"
                objActivitylog.TableName = "tblDefSizes"
                objActivitylog.SQL = strSQL
                UtilityDAL.BuildSQLLog(objActivitylog, transAC)
                'default Combination Entry
                strSQL = "INSERT INTO tblDefCombinitions(line_item_id, field_name, field_code, sort_order, comments, readonly)VALUES(" & intLineId & ", 'Default', '999', '999', '', 'READONLY') select SCOPE_IDENTITY()"
                ' Inserts the default combination for the new line with the same fixed values as
                ' the size row, and reads back its identity as Int16.
                Dim DefaultComb As Int16 = Convert.ToInt16(SQLHelper.ExecuteScaler(transAC, CommandType.Text, strSQL))
                ' Logged form of the default combination insert. It writes the returned identity
                ' into combinition_id.
                strSQL = "INSERT INTO tblDefCombinitions(combinition_id,line_item_id, field_name, field_code, sort_order, comments, readonly)VALUES(" & DefaultComb & "," & intLineId & ", 'Default', '999', '999', '', 'READONLY') "

                objActivitylog.SQLType = "INSERT"
                objActivitylog.TableName = "tblDefCombinitions"
                objActivitylog.SQL = strSQL
                UtilityDAL.BuildSQLLog(objActivitylog, transAC)

            Else
                ' Runs the insert together with the identity select and keeps the returned
                ' key. Convert.ToInt16 throws for keys above 32767; the catch below then rolls
                ' back and the method returns False.
                Dim intId As Int16 = Convert.ToInt16(SQLHelper.ExecuteScaler(transAC, CommandType.Text, strSQL, arrParams))
                ' Rebuilds the insert for the log, putting the returned key into the column chosen
                ' by the table mapping above. When a line item ID was given, that ID is written
                ' into line_item_id as well.
                If intLineItemID = 0 Then
                    strSQL = "INSERT INTO " & strTableName & "(" & strQuery & ",field_name, field_code)  VALUES(" & intId & ",'" & strFieldName.Replace("'", "''") & "', '" & strFieldCode.Replace("'", "''") & "')  "
                Else
                    strSQL = "INSERT INTO " & strTableName & "(" & strQuery & ",line_item_id, field_name, field_code)  VALUES(" & intId & "," & intLineItemID & ", '" & strFieldName.Replace("'", "''") & "', '" & strFieldCode.Replace("'", "''") & "') "

                End If


                objActivitylog.SQLType = "INSERT"
                objActivitylog.TableName = strTableName
                objActivitylog.SQL = strSQL
                UtilityDAL.BuildSQLLog(objActivitylog, transAC)

            End If
            ' Commit happens only after every insert and log call has succeeded. Assigning the
            ' function name then makes True the return value.
            transAC.Commit()
            AddConfigurationValue = True

        Catch ex As Exception
            ' Any failure after the transaction began, including a conversion or logging error,
            ' undoes every insert made so far, and the caller sees only False.
            transAC.Rollback()
            Return False
        Finally
            ' Runs on both the success and the failure path, so the connection is closed whether
            ' the method returns True or False.
            transAC.Dispose()
            con.Close()
        End Try

    End Function
#End Region

#Region "validate name for uniqueness"
    Public Shared Function ValidateConfigurationNameValue(ByVal strTableName As String, ByVal strFieldName As String, ByVal intLineItemId As Integer) As Boolean
        Dim da As SqlDataAdapter
        Try
            Dim dtCollection As New DataTable
            Dim strsql As String
            ' The name goes in as a parameter. The table name is concatenated, so it must be an
            ' existing table with a field_name column, and also a line_item_id column when a line
            ' ID is passed.
            strsql = "SELECT COUNT(*) FROM " & strTableName & " WHERE field_name = @field_name"
            If intLineItemId <> 0 Then strsql &= " AND line_item_id = " & intLineItemId

            da = New SqlDataAdapter(strsql, SQLHelper.CON_STR)
            da.SelectCommand.Parameters.AddWithValue("@field_name", strFieldName)
            da.Fill(dtCollection)

            ' COUNT(*) always returns exactly one row, so Rows(0) exists even when nothing
            ' matches. Any count above zero means the name is taken.
            If dtCollection.Rows(0).Item(0) = 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
#End Region

#Region "validate code for uniqueness"
    ''' <summary>
    ''' Same uniqueness check for codes, with the same line scoping. Line items are checked on
    ''' Product_code, the column AddConfigurationValue also fills with the code, while every other
    ''' table is checked on field_code.
    ''' </summary>
    Public Shared Function ValidateConfigurationCodeValue(ByVal strTableName As String, ByVal strFieldCode As String, ByVal intLineItemId As Integer) As Boolean
        Dim da As SqlDataAdapter
        Try
            Dim dtAgeGroup As New DataTable
            Dim strsql As String
            If strTableName = "tblDefLineItems" Then
                strsql = "SELECT COUNT(*) FROM " & strTableName & " WHERE Product_code = @field_code"
            Else
                strsql = "SELECT COUNT(*) FROM " & strTableName & " WHERE field_code = @field_code"
            End If
            If intLineItemId <> 0 Then strsql &= " AND line_item_id = " & intLineItemId

            da = New SqlDataAdapter(strsql, SQLHelper.CON_STR)
            da.SelectCommand.Parameters.AddWithValue("@field_code", strFieldCode)
            da.Fill(dtAgeGroup)

            ' One counted row is always returned. True means no existing row has this code within
            ' the chosen scope.
            If dtAgeGroup.Rows(0).Item(0) = 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Builds a four-column table from one configuration string rather than from table rows. The
    ''' CutPiece_Discount value is split on the pipe into entries, and each entry on commas into
    ''' serial number, from quantity, to quantity and percentage. For example, 1,0,10,5|2,10,20,7.5
    ''' yields the rows (1, 0, 10, 5) and (2, 10, 20, 7.5).
    ''' </summary>
    Public Function GetCutPieceDiscount(Optional ByVal strCondition As String = "") As DataTable
        Dim dr As SqlDataReader
        Try
            Dim strSQL As String
            strSQL = " select config_value from tblRCMSConfiguration  where config_Name = 'CutPiece_Discount'"
            dr = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
            ' The table name is a fixed string rather than an enum key. The columns are typed, so
            ' the strings assigned below are converted to Int32 or Double when stored.
            Dim dtCutPieceDiscount As New DataTable("dtCustPieceDiscounts")
            Dim dc As New DataColumn("Sr#", Type.GetType("System.Int32"))
            dtCutPieceDiscount.Columns.Add(dc)
            dc = New DataColumn("FromQty", Type.GetType("System.Double"))
            dtCutPieceDiscount.Columns.Add(dc)
            dc = New DataColumn("ToQty", Type.GetType("System.Double"))
            dtCutPieceDiscount.Columns.Add(dc)
            dc = New DataColumn("DistPercentage", Type.GetType("System.Double"))
            dtCutPieceDiscount.Columns.Add(dc)
            ' When no setting row exists or its value is empty, the result is the table with its
            ' four columns and no rows.
            If Not IsNothing(dr) Then
                If dr.HasRows Then
                    ' Only the first matching configuration row is read.
                    dr.Read()
                    If dr("config_value").ToString <> "" Then
                        Dim arr As String() = dr("config_value").ToString.Split("|")
                        Dim arr1 As String()
                        For i As Integer = 0 To arr.Length - 1
                            ' Each entry must have at least four comma-separated parts. Fewer
                            ' parts make the arr1 indexing throw, and that exception is rethrown.
                            ' An empty entry, such as one after a trailing pipe, has only one
                            ' part.
                            arr1 = arr(i).Split(",")
                            Dim dr2 As DataRow = dtCutPieceDiscount.NewRow
                            ' Empty parts become 0, and non-empty text is converted by the typed
                            ' column, so a non-numeric part throws. The key SR# finds the Sr#
                            ' column because DataRow column lookup falls back to a
                            ' case-insensitive match.
                            dr2("SR#") = IIf(arr1(0).ToString = "", 0, arr1(0).ToString)
                            dr2("FromQty") = IIf(arr1(1).ToString = "", 0, arr1(1).ToString)
                            dr2("ToQty") = IIf(arr1(2).ToString = "", 0, arr1(2).ToString)
                            dr2("DistPercentage") = IIf(arr1(3).ToString = "", 0, arr1(3).ToString)
                            dtCutPieceDiscount.Rows.Add(dr2)
                        Next
                    End If
                End If
            End If
            Return dtCutPieceDiscount
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Closes the reader after success or failure alike, including when parsing the string
            ' threw.
            If Not IsNothing(dr) Then dr.Close()
        End Try
    End Function
    ''' <summary>
    ''' Same pattern for the cboRetailPriceMethodology rows. The table is named with the
    ''' ProductCodeDataTypeList key, the same name that GetProductCodeDataTypeList gives its table.
    ''' </summary>
    Public Function GetRetailPriceMethodologyList(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = " SELECT cboID AS [Retail Price Methodology ID], " & Global.Utility.Utility.gstrInputLanguage & "  AS [Retail Price Methodology Title], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only]  FROM         cboTableCollection " & _
                    " where cboTableName = 'cboRetailPriceMethodology' ORDER BY [Sort Order] , [Retail Price Methodology Title]"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtProductCodeDataTypeList As New DataTable(EnumHashTableKeyConstants.ProductCodeDataTypeList.ToString)

            da.Fill(dtProductCodeDataTypeList)

            Return dtProductCodeDataTypeList

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try
    End Function
    ''' <summary>
    ''' Same pattern for the rows whose cboTableName is Defualt_Scanning_Mode as spelled, with
    ''' Scanning Mode ID and Name aliases and the ScanningMode key.
    ''' </summary>
    Public Function GetScanningModes(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = " SELECT     cboID AS [Scanning Mode ID], " & Global.Utility.Utility.gstrInputLanguage & "  AS [Scanning Mode Name], sortorder AS [Sort Order], comments AS Comments, readonly AS [Read Only]  FROM         cboTableCollection " & _
                    " where cboTableName = 'Defualt_Scanning_Mode' ORDER BY [Sort Order] , [Scanning Mode Name]"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtScanningModes As New DataTable(EnumHashTableKeyConstants.ScanningMode.ToString)

            da.Fill(dtScanningModes)

            Return dtScanningModes

        Catch ex As SqlClient.SqlException
            Throw ex

        Catch ex As Exception
            Throw ex

        Finally
            da = Nothing

        End Try
    End Function

End Class
