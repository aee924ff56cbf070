Imports System.Data.SqlClient
Imports System.Collections.Generic
Public Class TouchScreenDAL

    ''' <summary>
    ''' Checks a touch group before it is saved. The name must not be used by another group, and the
    ''' order value must not be used by another group. Returns True only when both checks pass.
    ''' Otherwise it throws, and the exception message is meant for the caller to show.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objTouchScreen As Model.TouchScreen) As Boolean
        Try
            Dim strSql As String
            ' Excluding the group's own Touch_Group_ID lets an update keep its current name
            ' without matching itself. Doubling quotes turns a name like Kid's Menu into Kid''s
            ' Menu inside the literal, and the N prefix sends it as Unicode.
            strSql = "SELECT      Touch_Group_Order, Touch_Group_Name " & _
                        "FROM         tblDefTouchGroups  " & _
                        "WHERE Touch_Group_Name = N'" & objTouchScreen.TouchGroupName.Replace("'", "''") & "' " & _
                        "AND Touch_Group_ID <> '" & objTouchScreen.TouchGroupID & "'"

            Using dr_Name As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql)
                ' The order check runs only when the name check found no rows, so a duplicate name
                ' is reported before a duplicate order.
                If dr_Name.HasRows = False Then
                    strSql = "SELECT     Touch_Group_Order, Touch_Group_Name " & _
                        "FROM         tblDefTouchGroups  " & _
                        "WHERE Touch_Group_Order = " & objTouchScreen.TouchGroup_Orders & _
                        "  AND Touch_Group_ID <> " & objTouchScreen.TouchGroupID & ""

                    ' Example: saving group 7 with order 3 while group 2 already has order 3
                    ' returns a row and throws. Group 7's own row is excluded, so keeping order 3
                    ' on group 7 passes.
                    Using dr_Code As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql)
                        If dr_Code.HasRows = True Then
                            Throw New Exception("Group order already exists")
                        End If
                    End Using
                Else
                    ' This is reached only when a different group already carries this name.
                    If dr_Name.HasRows = True Then
                        Throw New Exception(Utility.gstrMsgDuplicateName)
                    End If
                End If
            End Using
            ' This is reached only when neither query returned any rows.
            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Refuses to delete a group that still has product links in tblDefTouchGroupProduct. The table
    ''' name is appended to the message so the user sees which dependency blocked the delete.
    ''' Returns True when no link exists.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objTouchScreen As Model.TouchScreen) As Boolean
        Try

            Dim strSql As String
            strSql = "SELECT     " & _
                        "*   " & _
                        "FROM         tblDefTouchGroupProduct  " & _
                        "WHERE Touch_Group_ID = '" & objTouchScreen.TouchGroupID & "'"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSql)
                If dr.HasRows = True Then
                    Throw New Exception(Utility.gstrMsgDependentRecordExist & " (tblDefTouchGroupProduct)")
                End If
            End Using


            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Inserts a new group, writes the generated ID back onto the passed object, and records SQL
    ''' and activity logs. All of this runs in one transaction, so a failing log write also undoes
    ''' the insert.
    ''' </summary>
    Public Function Add(ByVal objTouchScreen As Model.TouchScreen) As Boolean

        Dim con As New SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim trans As SqlTransaction = con.BeginTransaction
        Try
            Dim strSql As String
            ' The trailing SELECT SCOPE_IDENTITY() runs in the same batch and returns the identity
            ' created by this insert. The name is trimmed before it is stored.
            strSql = "INSERT INTO tblDefTouchGroups ( Touch_Group_Name, Touch_Group_Order) " & _
                     " VALUES (N'" & objTouchScreen.TouchGroupName.Trim.Replace("'", "''") & "', '" & objTouchScreen.TouchGroup_Orders & "')  Select SCOPE_IDENTITY()"


            ' SCOPE_IDENTITY returns a decimal, so it is converted to Integer before it becomes
            ' TouchGroupID.
            objTouchScreen.TouchGroupID = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSql))
            'Build Log for SQLs
            objTouchScreen.ActivityLog.SQLType = "INSERT"
            objTouchScreen.ActivityLog.TableName = "tblDefTouchGroups"
            objTouchScreen.ActivityLog.SQL = strSql
            ' The log row is written on the same transaction, so it commits or rolls back together
            ' with the insert.
            DAL.UtilityDAL.BuildSQLLog(objTouchScreen.ActivityLog, trans)

            ' These fields are set on the same ActivityLog object after the SQL log is built.
            ' LogRef must come after the ID assignment above, or it would carry the old ID.
            objTouchScreen.ActivityLog.FormAction = "Save"
            objTouchScreen.ActivityLog.LogRef = objTouchScreen.TouchGroupID
            objTouchScreen.ActivityLog.RefType = "Touch_Group_ID"
            DAL.UtilityDAL.BuildActivityLog(objTouchScreen.ActivityLog, trans)


            'Commit the changes
            trans.Commit()
            Return True
        Catch ex As SqlException
            ' Either catch rolls back before rethrowing. The Finally block closes the connection
            ' on every path, including after a commit.
            trans.Rollback()
            Throw ex
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try

    End Function
    ''' <summary>
    ''' Inserts one product link per list item, all in one transaction, so if any insert fails none
    ''' of them are kept. No SQL or activity log is written here. An empty list commits nothing and
    ''' returns True.
    ''' </summary>
    Public Function Add1(ByVal objTouchScreens As List(Of Model.TouchScreen)) As Boolean
        Dim con As New SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim trans As SqlTransaction = con.BeginTransaction
        Try
            Dim strSql As String

            For Each objTouchScreen As Model.TouchScreen In objTouchScreens
                ' Each item supplies its own Touch_Group_ID, so one call can link products to
                ' several groups. Only the product name is quote-escaped and trimmed.
                strSql = "INSERT INTO tblDefTouchGroupProduct ( Touch_Group_ID, TouchProduct_Name, Touch_Product_order, TouchProduct_Item_ID) " & _
                         " VALUES ('" & objTouchScreen.Touch_Group_ID & "',N'" & objTouchScreen.TouchProduct_Name.Trim.Replace("'", "''") & "', '" & objTouchScreen.Touch_Product_order & "','" & objTouchScreen.TouchProduct_Item_ID & "') "
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql)

            Next

            'Commit the changes
            trans.Commit()
            Return True
        Catch ex As SqlException
            trans.Rollback()
            Throw ex
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try

    End Function

    ''' <summary>
    ''' Overwrites the name and order of the group with this TouchGroupID, then logs inside the same
    ''' transaction. Duplicate names and orders are caught only by IsValidateForSave, not here.
    ''' </summary>
    Public Function Update(ByVal objTouchScreen As Model.TouchScreen) As Boolean
        Dim con As New SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim trans As SqlTransaction = con.BeginTransaction
        Try
            Dim strSql As String
            strSql = "UPDATE tblDefTouchGroups" & _
                    " SET" & _
                      "  Touch_Group_Name = N'" & objTouchScreen.TouchGroupName.Trim.Replace("'", "''") & "'," & _
                      "  Touch_Group_Order = '" & objTouchScreen.TouchGroup_Orders & "'" & _
                      " WHERE [Touch_Group_ID] = " & objTouchScreen.TouchGroupID & ""


            ' If no row has this ID, nothing changes, yet the method still writes its logs and
            ' returns True.
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql)


            'Build Log for SQLs
            objTouchScreen.ActivityLog.SQLType = "UPDATE"
            objTouchScreen.ActivityLog.TableName = "tblDefTouchGroups"
            objTouchScreen.ActivityLog.SQL = strSql
            DAL.UtilityDAL.BuildSQLLog(objTouchScreen.ActivityLog, trans)

            objTouchScreen.ActivityLog.FormAction = "Update"
            objTouchScreen.ActivityLog.LogRef = objTouchScreen.TouchGroupID
            objTouchScreen.ActivityLog.RefType = "Touch_Group_ID"
            DAL.UtilityDAL.BuildActivityLog(objTouchScreen.ActivityLog, trans)


            'Commit the changes
            trans.Commit()
            Return True
        Catch ex As SqlException
            trans.Rollback()
            Throw ex
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Removes only the tblDefTouchGroups row and logs the delete in the same transaction. Linked
    ''' rows in tblDefTouchGroupProduct are not touched. IsValidateForDelete refuses a delete while
    ''' such links exist, and DeleteProducts removes them.
    ''' </summary>
    Public Function Deleted(ByVal objTouchScreen As Model.TouchScreen) As Boolean
        Dim con As New SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim trans As SqlTransaction = con.BeginTransaction
        Try
            Dim strSql As String
            strSql = "DELETE FROM tblDefTouchGroups " & _
                     " WHERE Touch_Group_ID = " & objTouchScreen.TouchGroupID

            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSql)

            'Build Log for SQLs
            objTouchScreen.ActivityLog.SQLType = "DELETE"
            objTouchScreen.ActivityLog.TableName = "tblDefTouchGroups"
            objTouchScreen.ActivityLog.SQL = strSql
            DAL.UtilityDAL.BuildSQLLog(objTouchScreen.ActivityLog, trans)

            objTouchScreen.ActivityLog.FormAction = "Delete"
            objTouchScreen.ActivityLog.LogRef = objTouchScreen.TouchGroupID
            objTouchScreen.ActivityLog.RefType = "Touch_Group_ID"
            DAL.UtilityDAL.BuildActivityLog(objTouchScreen.ActivityLog, trans)

            'Commit the changes
            trans.Commit()
            Return True
        Catch ex As SqlException
            trans.Rollback()
            Throw ex
        Catch ex As Exception
            trans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns every group sorted by name, with spaced column headers meant for display in a grid.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = "SELECT     Touch_group_Id As [Touch Group ID],Touch_Group_Name As [Touch Group Name], Touch_Group_Order As [Touch Group Order] FROM         tblDefTouchGroups  ORDER BY Touch_Group_Name "

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable(Utility.EnumHashTableKeyConstants.tblDefSizes.ToString)
            da.Fill(dt)
            GetAll = dt
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Returns unsorted ID and name pairs that keep their raw column names, unlike GetAll.
    ''' </summary>
    Public Function GetTuchGroups() As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = "SELECT Touch_Group_ID, Touch_Group_Name FROM tblDefTouchGroups"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable
            da.Fill(dt)
            GetTuchGroups = dt
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Returns a table for one product code, with an empty Touch Product Name and an empty Touch
    ''' Product Order for the caller to fill in. The code is passed as a parameter, and a Nothing
    ''' code is sent as an empty string.
    ''' </summary>
    Public Function GetDetail(ByVal Product_Code As String) As DataTable
        Dim Dtcheckin As New DataTable
        Dim Dtcheckin1 As New DataTable
        Dim Dtcheckin2 As New DataTable
        Try
            Dim selectSQL As String
            selectSQL = "SELECT  Product_code as [Product Code],item_name As [Product Name], '' as [Touch Product Name], '' as [Touch Product Order] FROM tblDefProducts Where Product_code = @ProductCode"
            Dim da As New SqlDataAdapter(selectSQL, SQLHelper.CON_STR)
            da.SelectCommand.Parameters.AddWithValue("@ProductCode", If(Product_Code, ""))
            da.Fill(Dtcheckin2)
            Return Dtcheckin2
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Joins product items to their product, size, combination, line item and group link. Because
    ''' every join is INNER, an item missing any of these rows is left out. The full code joins the
    ''' three codes with hyphens, so product P100, size M and combination RED give P100-M-RED.
    ''' </summary>
    Public Function GetDetailByGroups(Optional ByVal GroupId As Integer = 0) As DataTable
        Dim Dtcheckin As New DataTable
        Dim Dtcheckin1 As New DataTable
        Dim Dtcheckin2 As New DataTable
        Try
            Dim selectSQL As String
            selectSQL = "SELECT     tblDefProducts.Product_code AS [Product Code], " & _
                              " tblDefProducts.Product_code + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS [Product Code Full], " & _
                        " tblDefProducts.item_name AS [Product Name], tblDefTouchGroupProduct.TouchProduct_Name AS [Touch Product Name], " & _
                        " tblDefTouchGroupProduct.Touch_Product_order AS [Touch Product Order], tblDefTouchGroupProduct.touch_group_id, " & _
                        "tblDefLineItems.IsAssortmentEnabled" & _
                        " FROM         tblProductItem INNER JOIN " & _
                        "tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " & _
                         "tblDefTouchGroupProduct ON tblProductItem.Product_Item_ID = tblDefTouchGroupProduct.TouchProduct_Item_ID INNER JOIN " & _
                        "tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id INNER JOIN " & _
                        "tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id " & _
                        " INNER JOIN tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id"


            ' With the default GroupId of 0 no filter is added, so links for every group are
            ' returned.
            If GroupId <> 0 Then
                selectSQL = selectSQL + " Where tblDefTouchGroupProduct.touch_group_id= " & GroupId
            End If
            Dim da As New SqlDataAdapter(selectSQL, SQLHelper.CON_STR)
            da.Fill(Dtcheckin2)
            Return Dtcheckin2
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Lists the products linked to one group. It adds a constant column named Delete that holds
    ''' the text Delete on every row. There is no special case for 0 here, so every call filters on
    ''' the given ID.
    ''' </summary>
    Public Function GetAllTuochProducts(ByVal GroupId As Integer)

        Dim Dtcheckin2 As New DataTable
        Dim selectSQL As String
        selectSQL = "SELECT     dbo.tblDefTouchGroupProduct.TouchProduct_Item_ID AS [Product ItemId], dbo.tblDefProducts.Product_code AS [Product code], " + _
                " dbo.tblDefProducts.item_name AS [Product Name], dbo.tblDefTouchGroupProduct.TouchProduct_Name AS [Touch Product Name], " + _
                "        dbo.tblDefTouchGroupProduct.Touch_Product_order AS [Touch Product order], 'Delete' as [Delete] " + _
                 " FROM         dbo.tblProductItem INNER JOIN" + _
                      "        dbo.tblDefProducts ON dbo.tblProductItem.Product_ID = dbo.tblDefProducts.product_id INNER JOIN" + _
                     "        dbo.tblDefTouchGroupProduct ON dbo.tblProductItem.Product_Item_ID = dbo.tblDefTouchGroupProduct.TouchProduct_Item_ID " + _
                " WHERE     (dbo.tblDefTouchGroupProduct.Touch_Group_ID = " & GroupId & ")"


        Dim da As New SqlDataAdapter(selectSQL, SQLHelper.CON_STR)
        da.Fill(Dtcheckin2)
        Return Dtcheckin2
    End Function
    ''' <summary>
    ''' Removes every product link of the group on its own connection, outside any transaction. The
    ''' delete is therefore final as soon as it runs, and a later failure elsewhere does not undo
    ''' it.
    ''' </summary>
    Public Function DeleteProducts(ByVal GroupId As Integer)
        Dim Dtcheckin As New DataTable
        Dim cmdDelete As SqlCommand
        cmdDelete = New SqlCommand
        cmdDelete.CommandText = "Delete from tblDefTouchGroupProduct Where Touch_Group_ID='" & GroupId & "'"

        cmdDelete.CommandType = CommandType.Text
        cmdDelete.Connection = New SqlConnection(SQLHelper.CON_STR)
        cmdDelete.Connection.Open()
        ' The Finally block closes the connection even when the delete throws.
        Try
            cmdDelete.ExecuteNonQuery()
        Finally
            cmdDelete.Connection.Close()
        End Try
    End Function
End Class
