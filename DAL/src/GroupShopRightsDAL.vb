' Data access for which shops a security group may use. Update rewrites a group's shop list in one
' transaction: it deletes the group's rows, inserts one row per shop, then stores the group's
' IsSelectedShop flag. Each step is logged through UtilityDAL inside the same transaction, so the
' data and its logs commit or roll back together. GetAll lists every shop and marks the ones
' assigned to a given group.
Imports Model
Imports System.Data
Imports System.Data.SqlClient
Public Class GroupShopRightsDAL
    Public Function Update(ByVal objGroupShopRight As SecurityGroupShopRight) As Boolean
        Try
            ' Bad input returns False without opening a connection.
            If objGroupShopRight Is Nothing Then Return False
            If objGroupShopRight.Shops Is Nothing Then Return False
            Dim objConnection As New SqlConnection(SQLHelper.CON_STR)
            objConnection.Open()
            Dim objTrans As SqlTransaction
            objTrans = objConnection.BeginTransaction
            Try
                Dim strInsertSQL As String = "Insert Into tblSecurityGroupShops ( Group_ID , Shop_ID)  Values(@GroupID , @ShopID)"
                Dim strDeleteSQL As String = "Delete From tblSecurityGroupShops  Where Group_ID = @GroupID"
                ' One parameter array serves both the delete and the inserts. The delete only
                ' reads @GroupID, so @ShopID can stay empty until the loop sets it.
                Dim aryParam(1) As SqlParameter

                aryParam(0) = SQLHelper.CreateParameter("@GroupID", SqlDbType.BigInt, objGroupShopRight.GroupInfo.GroupID)
                aryParam(1) = SQLHelper.CreateParameter("@ShopID", SqlDbType.BigInt, Nothing)

                SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strDeleteSQL, aryParam, 0)
                ' The group's ActivityLog object is reused for the UPDATE log later, so each block
                ' must set its fields just before its BuildSQLLog call.
                objGroupShopRight.ActivityLog.SQLType = "DELETE"
                objGroupShopRight.ActivityLog.TableName = "tblSecurityGroupShops"
                objGroupShopRight.ActivityLog.SQL = strDeleteSQL
                UtilityDAL.BuildSQLLog(objGroupShopRight.ActivityLog, objTrans)

                ' An empty Shops collection leaves the group with no shop rows. A failed insert
                ' here undoes the earlier delete through the rollback.
                For Each objShop As Shop In objGroupShopRight.Shops
                    ' The same parameter object is reused, and only its value changes for each
                    ' shop.
                    aryParam(1).Value = objShop.ShopID
                    SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsertSQL, aryParam, 0)
                    objShop.ActivityLog.SQLType = "INSERT"
                    objShop.ActivityLog.TableName = "tblSecurityGroupShops"
                    objShop.ActivityLog.SQL = strInsertSQL
                    UtilityDAL.BuildSQLLog(objShop.ActivityLog, objTrans)
                Next

                Dim strUpdate As String = " Update tblSecurityGroup set IsSelectedShop = @IsSelectedShop Where Group_ID = @GroupID"
                Dim aryUpdateParam(1) As SqlParameter
                ' The flag is converted to a byte to fit the TinyInt column.
                aryUpdateParam(0) = SQLHelper.CreateParameter("@IsSelectedShop", SqlDbType.TinyInt, Convert.ToByte(objGroupShopRight.GroupInfo.IsSelectedShop))
                aryUpdateParam(1) = SQLHelper.CreateParameter("@GroupID", SqlDbType.BigInt, objGroupShopRight.GroupInfo.GroupID)
                SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strUpdate, aryUpdateParam, 0)
                objGroupShopRight.ActivityLog.SQLType = "UPDATE"
                objGroupShopRight.ActivityLog.TableName = "tblSecurityGroup"
                objGroupShopRight.ActivityLog.SQL = strUpdate
                UtilityDAL.BuildSQLLog(objGroupShopRight.ActivityLog, objTrans)

                objGroupShopRight.ActivityLog.FormAction = "Update"
                objGroupShopRight.ActivityLog.LogRef = objGroupShopRight.GroupInfo.GroupID
                objGroupShopRight.ActivityLog.RefType = "Group ID"
                UtilityDAL.BuildActivityLog(objGroupShopRight.ActivityLog, objTrans)

                ' Commit happens only after every statement and log succeeds. Any exception rolls
                ' the whole set back and is rethrown to the caller.
                objTrans.Commit()
                Return True
            Catch ex As SqlException
                objTrans.Rollback()
                Throw ex
            Catch ex As Exception
                objTrans.Rollback()
                Throw ex
            Finally
                objConnection.Close()
            End Try
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function GetAll(ByVal GroupID As Integer) As DataTable
        Dim objDA As SqlDataAdapter
        Try
            Dim strSql As String = "SELECT     tblDefShops.shop_id AS [Shop ID], tblDefShops.shop_name AS Shop, tblSecurityGroupShops.Group_Id  as [Group ID] FROM         tblDefShops "
            ' The group filter sits inside the joined subquery rather than in a WHERE clause, so
            ' shops outside the group are kept. For example, with shops A and B and group 5
            ' holding only B, the result is A with a null Group ID and B with 5.
            strSql &= "left outer join ( select * from tblSecurityGroupShops  where Group_Id = @GroupID)as tblSecurityGroupShops ON tblSecurityGroupShops.Shop_Id = tblDefShops.shop_id "
            strSql &= "ORDER BY [Shop]  "
            ' Fill opens and closes the adapter's own connection.
            objDA = New SqlDataAdapter(strSql, SQLHelper.CON_STR)
            objDA.SelectCommand.Parameters.Add("@GroupID", SqlDbType.Int).Value = GroupID
            Dim dt As New DataTable("GroupShopRights")
            objDA.Fill(dt)
            Return dt
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            objDA = Nothing
        End Try
    End Function
End Class
