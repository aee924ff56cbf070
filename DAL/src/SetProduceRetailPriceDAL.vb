Imports Model
Imports System.Data.SqlClient
Imports Utility.Utility

Public Class SetProduceRetailPriceDAL

    Public Function IsValidateForSave(ByVal objArea As Area) As Boolean

    End Function

    Public Function IsValidateForDelete(ByVal objArea As Area) As Boolean

    End Function

    ''' <summary>
    ''' Joins the item IDs into an IN list seeded with "0" so the list is never empty; for items 5
    ''' and 7 it becomes "0,5,7". It returns True or throws, and never returns False.
    ''' </summary>
    Public Function IsValidNewPrice(ByVal objProductPrice As ProductPrice) As Boolean
        Try
            Dim iCnt As Integer
            Dim strSQL As String
            Dim strProdItemId As String = "0"
            For Each objitem As ProductItem In objProductPrice.ProductItems
                strProdItemId = strProdItemId & "," & objitem.ProductItemID
            Next
            ' For "Save", any existing price row for these items that starts on or after the new
            ' start date is a conflict. For "Update", only rows that already have an end date
            ' count. Any other Action leaves iCnt at 0 and passes.
            If objProductPrice.Action = "Save" Then
                strSQL = "SELECT COUNT(*) FROM tblDefProductPrice  WHERE product_item_id IN ( " & strProdItemId & ") AND Convert(datetime,'" & Format(objProductPrice.StartDate, "dd-MMM-yyyy") & "',108)  <= start_date  "
                iCnt = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL)
            ElseIf objProductPrice.Action = "Update" Then
                strSQL = "SELECT COUNT(*) FROM tblDefProductPrice  WHERE product_item_id IN ( " & strProdItemId & ") AND Convert(datetime,'" & Format(objProductPrice.StartDate, "dd-MMM-yyyy") & "',108)  <= start_date   AND END_DATE IS Not NULL"
                iCnt = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL)
            End If

            If iCnt > 0 Then
                ' The caller gets this message as the exception text. It is not a False return.
                Throw New Exception("Start date of new price should be greater than Start Date of old price")
            Else
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Writes every price change and its log rows in one transaction, so a failure on any item
    ''' rolls back all earlier items in the list.
    ''' </summary>
    Public Function Add(ByVal objPrice As List(Of SetProductRetailPrice)) As Boolean
        Dim con As New SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim trans As SqlTransaction = con.BeginTransaction
        Try
            Dim strSQL As String = String.Empty
            For Each objProPrice As SetProductRetailPrice In objPrice

                ' Items with a zero price are skipped entirely. No row is closed and none is
                ' inserted.
                If objProPrice.Price <> 0 Then
                    ' Closes the row named by PriceID by ending it the day before the new start. A
                    ' start of 10-Mar-2020 gives an End_Date of 09-Mar-2020, so the old and new
                    ' periods do not overlap.
                    strSQL = "Update tblDefProductPrice set End_Date = Convert(datetime,'" & Format(objProPrice.StartDate.AddDays(-1), "dd-MMM-yyyy") & "',108) where product_price_Id = " & objProPrice.PriceID
                    SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)
                    objProPrice.ActivityLog.SQLType = "UPDATE"
                    objProPrice.ActivityLog.TableName = "tblDefProductPrice"
                    objProPrice.ActivityLog.SQL = strSQL
                    BuildSQLLog(objProPrice.ActivityLog, trans)

                    ' SCOPE_IDENTITY returns the identity generated by this insert in this scope,
                    ' which becomes the new row's product_price_id.
                    strSQL = "Insert Into tblDefProductPrice(Product_Price , start_date , product_item_id) values(" & objProPrice.Price & " , Convert(datetime,'" & Format(objProPrice.StartDate, "dd-MMM-yyyy") & "',108), " & objProPrice.ProductItemID & ") select SCOPE_IDENTITY()"
                    Dim ID As Int64 = Convert.ToInt64(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL))
                    ' This statement is not executed. It only becomes the logged SQL, so the log
                    ' records the new row together with its generated ID.
                    strSQL = "Insert Into tblDefProductPrice(Product_Price_ID , Product_Price , start_date , product_item_id) values(" & ID & ",  " & objProPrice.Price & " , Convert(datetime,'" & Format(objProPrice.StartDate, "dd-MMM-yyyy") & "',108), " & objProPrice.ProductItemID & ")"
                    objProPrice.ActivityLog.SQLType = "INSERT"
                    objProPrice.ActivityLog.TableName = "tblDefProductPrice"
                    objProPrice.ActivityLog.SQL = strSQL
                    BuildSQLLog(objProPrice.ActivityLog, trans)
                End If

            Next

            ' The summary log is attached to the first item only. An empty list makes objPrice(0)
            ' throw, which is caught and rolls back.
            objPrice(0).ActivityLog.FormAction = "Save"
            objPrice(0).ActivityLog.LogRef = objPrice(0).ProductItemID
            objPrice(0).ActivityLog.RefType = "Product Item ID"
            BuildActivityLog(objPrice(0).ActivityLog, trans)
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
    ''' Uses the same single-transaction pattern as Add, but revises prices in place instead of
    ''' inserting new rows.
    ''' </summary>
    Public Function Update(ByVal objPrice As List(Of SetProductRetailPrice)) As Boolean
        Dim con As New SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim trans As SqlTransaction = con.BeginTransaction
        Try
            Dim strSQL As String = String.Empty
            For Each objProPrice As SetProductRetailPrice In objPrice

                If objProPrice.Price <> 0 Then

                    ' Picks the newest row for the item that already has an end date and moves
                    ' that end date to the day before the new start. Open rows are not touched by
                    ' this statement.
                    strSQL = "UPDATE tblDefProductPrice SET " & _
                    " end_date = CONVERT(DATETIME, '" & Format(objProPrice.StartDate.AddDays(-1), "dd-MMM-yyyy") & "', 108) WHERE product_price_id = " & _
                    "(SELECT MAX(product_price_id) FROM tblDefProductPrice " & _
                    " WHERE product_item_id = " & objProPrice.ProductItemID & " AND end_date IS NOT NULL) "

                    Dim Condition As Integer = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)
                    objProPrice.ActivityLog.SQLType = "UPDATE"
                    objProPrice.ActivityLog.TableName = "TblDefProductPrice"
                    objProPrice.ActivityLog.SQL = strSQL
                    BuildSQLLog(objProPrice.ActivityLog, trans)

                    ' Overwrites the price on the row given by PriceID, but only while that row is
                    ' still open (end_date IS NULL). If PriceID points to a closed row, no row
                    ' changes.
                    strSQL = "UPDATE tblDefProductPrice SET " & _
                    " product_price  = '" & objProPrice.Price & "' WHERE product_price_id = " & _
                    "" & objProPrice.PriceID & " AND end_date IS NULL"

                    Dim Condition2 As Integer = SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)
                    objProPrice.ActivityLog.SQLType = "UPDATE"
                    objProPrice.ActivityLog.TableName = "TblDefProductPrice"
                    objProPrice.ActivityLog.SQL = strSQL
                    BuildSQLLog(objProPrice.ActivityLog, trans)

                End If

            Next
            objPrice(0).ActivityLog.FormAction = "Update"
            objPrice(0).ActivityLog.LogRef = objPrice(0).ProductItemID
            objPrice(0).ActivityLog.RefType = "Product Item ID"
            BuildActivityLog(objPrice(0).ActivityLog, trans)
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

End Class
