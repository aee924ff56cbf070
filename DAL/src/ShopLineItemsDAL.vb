Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports Model
Imports Utility
Public Class ShopLineItemsDAL
    ''' <summary>
    ''' Normalises a comma-separated ID list before it goes into an IN clause. Each piece is
    ''' trimmed, kept only if it parses as a Long under invariant culture, and rewritten in
    ''' canonical form. Unparseable pieces are dropped, so " 3, x,12,," yields "3,12". Nothing,
    ''' empty input, or input with no valid number yields "0", which keeps IN (0) syntactically
    ''' valid.
    ''' </summary>
    Private Shared Function ToIdList(ByVal strIDs As String) As String
        Dim lstIDs As New List(Of String)
        If Not IsNothing(strIDs) Then
            For Each strPart As String In strIDs.Split(","c)
                Dim lngID As Long
                If Long.TryParse(strPart.Trim, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, lngID) Then
                    lstIDs.Add(lngID.ToString(System.Globalization.CultureInfo.InvariantCulture))
                End If
            Next
        End If
        If lstIDs.Count = 0 Then Return "0"
        Return String.Join(",", lstIDs)
    End Function
    Public Function IsValidateForUpdate(ByVal objShopAccount As ShopAccounts) As Boolean
        Try
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Stores the shop's line-item list as its Shop_Line_Items configuration value. It updates the
    ''' existing row, or inserts one when none exists, and logs whichever statement ran in the same
    ''' transaction. The list is stored as given, with only quotes doubled; GetAll normalises it
    ''' when reading.
    ''' </summary>
    Public Function Update(ByVal lngShopID As Long, ByVal strLineItemIDs As String, Optional ByVal intUserID As Integer = 0) As Boolean
        Dim SqlConn As New SqlConnection(SqlHelper.CON_STR)
        Dim strSQL As String


        SqlConn.Open()
        Dim sqlTran As SqlTransaction
        sqlTran = SqlConn.BeginTransaction
        Try
            Dim intRowsAffected As Long
            intRowsAffected = 0
            strSQL = "Update tblShopConfiguration Set  Config_Value = '" & strLineItemIDs.Replace("'", "''") & _
                    "' where shop_ID ='" & lngShopID & "' AND  config_name ='Shop_Line_Items' "

            ' The branch below depends on this call filling intRowsAffected; zero means the shop
            ' had no Shop_Line_Items row yet.
            SqlHelper.ExecuteNonQuery(sqlTran, CommandType.Text, strSQL, Nothing, intRowsAffected)
            ' The ShopAccounts instance serves only to carry an ActivityLog for the logging calls.
            Dim objShopAccount As New ShopAccounts
            If intRowsAffected = 0 Then
                strSQL = "Insert into tblShopConfiguration (Config_No, shop_id, config_name, config_value) " & _
                    " VALUES ('1001'," & lngShopID & ",'Shop_Line_Items', '" & strLineItemIDs.Replace("'", "''") & "')"

                SqlHelper.ExecuteNonQuery(sqlTran, CommandType.Text, strSQL, Nothing, intRowsAffected)

                objShopAccount.ActivityLog.SQLType = "Save"
                objShopAccount.ActivityLog.TableName = "tblShopConfiguration"
                objShopAccount.ActivityLog.SQL = strSQL
                Call UtilityDAL.BuildSQLLog(objShopAccount.ActivityLog, sqlTran)
            Else
                objShopAccount.ActivityLog.SQLType = "Update"
                objShopAccount.ActivityLog.TableName = "tblShopConfiguration"
                objShopAccount.ActivityLog.SQL = strSQL
                Call UtilityDAL.BuildSQLLog(objShopAccount.ActivityLog, sqlTran)
            End If
            ' The activity entry is built the same way for both branches, with FormAction set to
            ' Update even when a row was inserted.
            objShopAccount.ActivityLog.ShopID = -1
            objShopAccount.ActivityLog.ScreenTitle = "Shop's Line Items"
            objShopAccount.ActivityLog.LogGroup = "Configuration"
            objShopAccount.ActivityLog.UserID = intUserID
            objShopAccount.ActivityLog.FormAction = "Update"
            objShopAccount.ActivityLog.LogRef = ""
            objShopAccount.ActivityLog.RefType = ""
            Call UtilityDAL.BuildActivityLog(objShopAccount.ActivityLog, sqlTran)
            objShopAccount = Nothing
            sqlTran.Commit()
            Return True
        Catch axp As SqlException
            sqlTran.Rollback()
            Throw axp
        Catch ex As Exception
            sqlTran.Rollback()
            Throw ex
        Finally
            SqlConn.Close()
        End Try

    End Function
    ''' <summary>
    ''' Lists every line item with a Select flag: 1 when its ID appears in the shop's
    ''' Shop_Line_Items value, 0 otherwise. The LEFT OUTER JOIN keeps unselected items, so with a
    ''' stored value of 3,12, items 3 and 12 get 1 and the rest get 0. A missing or unparseable
    ''' value becomes IN (0), which selects nothing unless a line item has ID 0.
    ''' </summary>
    Public Function GetAll(ByVal objShop As Shop) As DataTable
        Dim daShopLineItems As SqlDataAdapter
        Dim dtShopLineItems As DataTable
        Dim strSQL As String

        Try
            Dim strShopLineItems As String
            strShopLineItems = ShopDAL.GetShopConfigurationValue(objShop.ShopID, "Shop_Line_Items")
            ' Line Item ID is converted to varchar(20), so that column comes back as text rather
            ' than as a number.
            strSQL = "SELECT     Convert(varchar(20),vwAllLineItems.line_item_id) [Line Item ID], vwAllLineItems.product_code [Line Item Code], " & _
                                    "Convert ( bit, CASE WHEN vwSelectedLineItems.Line_Item_id IS NULL THEN 0 ELSE 1 END ) as [Select], vwAllLineItems.field_name  [Line Item Name] " & _
                     " FROM         (SELECT  line_item_id, product_code, field_name " & _
                                             "FROM   tblDefLineItems) AS vwAllLineItems LEFT OUTER JOIN " & _
                                                "                (SELECT  line_item_id, product_code, field_name " & _
                                            "FROM   tblDefLineItems AS tblDefLineItems_1    " & _
                     vbTab & vbTab & vbTab & "  WHERE  (line_item_id IN (" & ToIdList(strShopLineItems) & "))) AS vwSelectedLineItems  " & _
                     " ON  vwAllLineItems.line_item_id = vwSelectedLineItems.line_item_id "

            daShopLineItems = New SqlDataAdapter(strSQL, SqlHelper.CON_STR)
            ' Unlike the other loaders, this table name is a literal rather than an enum member's
            ' text.
            dtShopLineItems = New DataTable("GetShopLineItemsList")
            daShopLineItems.Fill(dtShopLineItems)
            Return dtShopLineItems

        Catch axp As SqlException
            Throw axp
        Catch ex As Exception
            Throw ex
        Finally
            daShopLineItems = Nothing
        End Try
    End Function

End Class
