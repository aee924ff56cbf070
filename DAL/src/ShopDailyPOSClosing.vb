Imports System.Data.SqlClient
Imports Model
Imports Utility.Utility.SymmetricEncryption

''' <summary>
''' Saves and reverses a shop's daily POS closing in SQL Server, and checks the ledger integration
''' around it. InsertData and DeleteData each open their own connection and transaction. InsertData
''' writes a report row and then a balance row that points back to it, logging after each write and
''' then posting the ledger entry. DeleteData reverses the ledger entry and then deletes both rows,
''' all in one transaction. The validation functions return early, with a pass, when the system-wide
''' "integrated_with_gl" setting does not decrypt to "1"; GetAll and CreateView run SQL text
''' supplied by the caller.
''' </summary>
Public Class ShopDailyPOSClosing

#Region "Insert  Item"
    ''' <summary>
    ''' Returns True once everything has committed. On any exception it rolls back and rethrows, and
    ''' the Finally block closes the connection on both paths.
    ''' </summary>
    Public Function InsertData(ByVal ObjModel As Model.ModelPOSClosing)
        '  insert data statement 
        Dim objcon As New SqlConnection(SQLHelper.CON_STR)
        objcon.Open()

        Dim SQL As String


        '--begin transaction 
        Dim myTx As SqlTransaction
        myTx = objcon.BeginTransaction
        Try

            ' The batch ends with SELECT SCOPE_IDENTITY(), so ExecuteScaler returns the new report
            ' row's identity. Dates are formatted with the invariant culture so the text does not
            ' depend on regional settings.
            SQL = " Insert Into tblShopDailyReport (Shop_ID, SDR_Date, Franchise_Msg,Franchise_Paid_To_HO, " & _
                     " Updated_On ,Transaction_Time ,shift_Name, Physical_Cash_5) VALUES (" & _
                     ObjModel.Shop.ShopID & ", '" & ObjModel.SDRDate.ToString("yyyy-MM-ddTHH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "', @Message,0" & _
                     ", '" & ObjModel.UpdatedOn.ToString("yyyy-MM-ddTHH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "','" & ObjModel.TransactionDate.ToString("yyyy-MM-ddTHH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "', @ShiftName," & _
                     ObjModel.PhysicalCash5 & ")" & _
                     "Select SCOPE_IDENTITY()"

            ' If(x, "") turns a Nothing message or shift name into an empty string, so each
            ' parameter carries a value.
            Dim arrReportParams() As SqlParameter = {New SqlParameter("@Message", If(ObjModel.Message, "")), _
                                                     New SqlParameter("@ShiftName", If(ObjModel.ShiftName, ""))}

            Dim iReturn As Integer = 0
            ' iReturn, the new SDR id, is reused as the log reference and as sdr_ref_id in the
            ' balance row. That link is what lets DeleteData remove both rows by one id.
            iReturn = SQLHelper.ExecuteScaler(myTx, CommandType.Text, SQL, arrReportParams)

            ' One ActivityLog object is reused for every log call, so fields set for an earlier
            ' call carry over into later ones unless they are reassigned.
            ObjModel.ActivityLog.SQLType = "INSERT"
            ObjModel.ActivityLog.TableName = "tblShopDailyReport"
            ObjModel.ActivityLog.SQL = SQL
            ObjModel.ActivityLog.ShopID = ObjModel.Shop.ShopID
            ObjModel.ActivityLog.UserID = ObjModel.ActivityLog.UserID
            UtilityDAL.BuildSQLLog(ObjModel.ActivityLog, myTx)

            ObjModel.ActivityLog.ShopID = ObjModel.Shop.ShopID
            ObjModel.ActivityLog.ScreenTitle = "Daily Cash Flow Closing"
            ObjModel.ActivityLog.FormAction = "INSERT"
            ObjModel.ActivityLog.UserID = ObjModel.ActivityLog.UserID
            ' The reference joins the report id and the shop id, so SDR id 57 in shop 3 gives
            ' "57,3".
            ObjModel.ActivityLog.LogRef = iReturn & "," & ObjModel.Shop.ShopID
            ObjModel.ActivityLog.RefType = "SRD ID, Shop ID"
            ObjModel.ActivityLog.LogGroup = "Shop Activities"
            UtilityDAL.BuildActivityLog(ObjModel.ActivityLog, myTx)


            ' Model fields map to columns as follows: PhysicalCash50 to
            ' Frenchise_Closing_PayableTo_HO, PhysicalCash10 to opening_balance, PhysicalCashOther
            ' to Physical_Cash, PhysicalCash100 to Cash_Submitted and PhysicalCash1000 to
            ' System_Cash. Keep that order when you change either list.
            SQL = " Insert into tblDefShopOpenBalance " & _
                    " (Dated," & _
                    " closing_balance," & _
                    " shop_id," & _
                    " cash_difference," & _
                    " Comments," & _
                    " Frenchise_Closing_PayableTo_HO, " & _
                    " transaction_time," & _
                    " sdr_ref_id," & _
                    " opening_balance," & _
                    " Physical_Cash," & _
                    " Cash_Submitted," & _
                    " System_Cash) " & _
                    " values ('" & ObjModel.SDRDate.ToString("yyyy-MM-ddTHH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "','" & ObjModel.ClosingBalance & _
                    "','" & ObjModel.Shop.ShopID & _
                    "','" & ObjModel.CashDifference & _
                    "', @Message," & ObjModel.PhysicalCash50 & _
                    ",'" & ObjModel.TransactionDate.ToString("yyyy-MM-ddTHH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "'," & iReturn & "," & ObjModel.PhysicalCash10 & "," & _
                    ObjModel.PhysicalCashOther & "," & _
                    ObjModel.PhysicalCash100 & "," & _
                    ObjModel.PhysicalCash1000 & ")" & _
                    " Select SCOPE_IDENTITY()"

            Dim arrBalanceParams() As SqlParameter = {New SqlParameter("@Message", If(ObjModel.Message, ""))}

            ' LogRef now becomes the balance row's identity, replacing the "id,shop" reference.
            ' ScreenTitle and the other activity fields keep their earlier values.
            ObjModel.ActivityLog.LogRef = SQLHelper.ExecuteScaler(myTx, CommandType.Text, SQL, arrBalanceParams)

            ObjModel.ActivityLog.SQLType = "INSERT"
            ObjModel.ActivityLog.TableName = "tblDefShopOpenBalance"
            ObjModel.ActivityLog.SQL = SQL
            ObjModel.ActivityLog.ShopID = ObjModel.Shop.ShopID
            ObjModel.ActivityLog.UserID = ObjModel.ActivityLog.UserID
            UtilityDAL.BuildSQLLog(ObjModel.ActivityLog, myTx)

            SQL = "SELECT config_value " & _
                    "FROM   tblShopConfiguration" & _
                    " WHERE  (config_name = 'isGLIntegratedForShop') AND (shop_id = " & ObjModel.Shop.ShopID & ")"
            Dim objDALreport As New DALReports
            ' ReturnDataRow is called without myTx. A missing configuration row skips the whole
            ' ledger block and goes straight to commit.
            Dim objShop As DataRow = objDALreport.ReturnDataRow(SQL, Nothing)
            If (objShop IsNot Nothing) Then
                ' A NULL or false flag jumps to the commit. Convert.ToBoolean throws on text other
                ' than a boolean form, and that exception rolls back both inserts.
                If IsDBNull(objShop.Item(0)) OrElse (Convert.ToBoolean(objShop.Item(0)) = False) Then
                    GoTo testing
                End If
                Dim objIntegrationDAL As New IntegrationDAL
                ' A ledger entry is posted only when both the shop flag and the system setting
                ' allow it. funGLShopClosingEntry receives myTx, so its writes commit or roll back
                ' together with the two inserts; a False result is turned into an exception to
                ' force the rollback.
                If Decrypt(Utility.Utility.GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                    If objIntegrationDAL.funGLShopClosingEntry(myTx, ObjModel.Shop.ShopID) = False Then
                        Throw New Exception("Transaction Failed")
                    End If
                End If
            End If
testing:
            ' This is reached both after the ledger step and through the skip jump, so every
            ' successful path commits here.
            myTx.Commit()

            Return True
        Catch ex As SqlException
            myTx.Rollback()
            Throw ex
        Catch ex As Exception
            myTx.Rollback()
            Throw ex

        Finally
            objcon.Close()
            myTx = Nothing
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Reports success without checking when the system is not integrated; otherwise it returns
    ''' whatever IntegrationDAL.ValidateGLAccounts decides for the shop.
    ''' </summary>
    Public Function ValidateGLAcc(ByVal MshopID As Integer) As Boolean
        Try
            Dim objIntegrationDAL As New IntegrationDAL
            If Decrypt(Utility.Utility.GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                Return objIntegrationDAL.ValidateGLAccounts(MshopID)
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Checks cash customer mapping first, then credit customer mapping, and returns the first
    ''' non-empty message. An empty result means both checks passed or integration is off. A Nothing
    ''' message is treated as empty so the length test cannot fail.
    ''' </summary>
    Public Function ValidateCustomerMapping(ByVal dtTransDate As Date, ByVal MshopID As Integer) As String
        Dim strMsg As String = ""

        Try
            Dim objIntegrationDAL As New IntegrationDAL
            If Decrypt(Utility.Utility.GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                strMsg = objIntegrationDAL.funValidateCashCustomerMapping(dtTransDate, MshopID)
                If strMsg Is Nothing Then strMsg = ""
                If strMsg.ToString.Length > 0 Then
                    Return strMsg
                End If
                strMsg = objIntegrationDAL.funValidateCrCustomerMapping(dtTransDate, MshopID)
                If strMsg Is Nothing Then strMsg = ""
                If strMsg.ToString.Length > 0 Then
                    Return strMsg
                End If
            End If
            Return strMsg
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as ValidateCustomerMapping, but with a single IntegrationDAL check; an empty
    ''' string means the check passed or the system is not integrated.
    ''' </summary>
    Public Function funValidateCustRecMapping(ByVal dtTransDate As Date, ByVal MshopID As Integer) As String
        Dim strMsg As String = ""

        Try
            Dim objIntegrationDAL As New IntegrationDAL
            If Decrypt(Utility.Utility.GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                strMsg = objIntegrationDAL.funValidateCustRecMapping(dtTransDate, MshopID)
                If strMsg Is Nothing Then strMsg = ""
                If strMsg.ToString.Length > 0 Then
                    Return strMsg
                End If
            End If
            Return strMsg
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when integrated and the shop's card amounts after the last closing sum to
    ''' a non-zero value; a negative total also counts. ISNULL turns "no matching sales" into 0,
    ''' which gives False.
    ''' </summary>
    Public Function funGetCreditCardSale(ByVal mShopID As Integer, ByVal mLastClosingDate As Date) As Boolean
        Try
            Dim mAmount As Double = 0
            Dim strSqlQuery As String
            If Decrypt(Utility.Utility.GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                ' The comparison is strictly greater than, so a sale stamped exactly at
                ' mLastClosingDate is not counted.
                strSqlQuery = "Select ISNULL(SUM(tblSales.Card_amt),0) from tblSales Where shop_id=" & mShopID & " And sale_date > @LastClosingDate"
                ' This overload takes a connection string and runs outside any transaction.
                mAmount = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSqlQuery, New SqlParameter() {New SqlParameter("@LastClosingDate", mLastClosingDate)})
                If mAmount <> 0 Then
                    Return True
                End If
            End If
            Return False
        Catch ex As Exception
            Throw ex

        End Try
    End Function

#Region "Delete  Item"
    ''' <summary>
    ''' Reverses InsertData inside one transaction: the ledger closing is removed first, then the
    ''' report row, then the balance rows. A failure at any step rolls back all of them.
    ''' </summary>
    Public Function DeleteData(ByVal ObjModel As Model.ModelPOSClosing)

        Dim objcon As New SqlConnection(SQLHelper.CON_STR)
        objcon.Open()

        Dim SQL As String
        '--begin transaction 
        Dim myTx As SqlTransaction
        myTx = objcon.BeginTransaction
        Try

            Dim objIntegrationDAL As New IntegrationDAL
            If Decrypt(Utility.Utility.GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                ' ShopId must be set on the instance before the call, because funDelGLShopClosing
                ' receives only the transaction.
                objIntegrationDAL.ShopId = ObjModel.Shop.ShopID
                If objIntegrationDAL.funDelGLShopClosing(myTx) = False Then
                    Throw New Exception("Transaction Failed")
                End If
            End If

            SQL = " Delete FROM tblShopDailyReport  WHERE SDR_ID = @SDRID  "

            Dim arrReportParams() As SqlParameter = {New SqlParameter("@SDRID", If(ObjModel.SDRID, ""))}
            SQLHelper.ExecuteScaler(myTx, CommandType.Text, SQL, arrReportParams)

            ObjModel.ActivityLog.SQLType = "DELETE"
            ObjModel.ActivityLog.TableName = "tblShopDailyReport"
            ObjModel.ActivityLog.SQL = SQL
            ObjModel.ActivityLog.ShopID = ObjModel.Shop.ShopID
            ObjModel.ActivityLog.UserID = ObjModel.ActivityLog.UserID
            UtilityDAL.BuildSQLLog(ObjModel.ActivityLog, myTx)

            ObjModel.ActivityLog.ScreenTitle = "Shop Daily Report"
            ObjModel.ActivityLog.FormAction = "Delete"
            ' Unlike the insert log, this reference holds only the SDR id.
            ObjModel.ActivityLog.LogRef = ObjModel.SDRID
            ObjModel.ActivityLog.RefType = "SRD ID"
            ObjModel.ActivityLog.LogGroup = "Shop Activities"
            UtilityDAL.BuildActivityLog(ObjModel.ActivityLog, myTx)


            ' Removes the balance rows whose sdr_ref_id InsertData set to the report identity.
            SQL = " DELETE FROM TblDefShopOpenBalance  WHERE sdr_ref_id = @SDRID  "
            Dim arrBalanceParams() As SqlParameter = {New SqlParameter("@SDRID", If(ObjModel.SDRID, ""))}
            SQLHelper.ExecuteScaler(myTx, CommandType.Text, SQL, arrBalanceParams)

            ObjModel.ActivityLog.SQLType = "DELETE"
            ObjModel.ActivityLog.TableName = "TblDefShopOpenBalance"
            ObjModel.ActivityLog.SQL = SQL
            ObjModel.ActivityLog.ShopID = ObjModel.Shop.ShopID
            ObjModel.ActivityLog.UserID = ObjModel.ActivityLog.UserID
            UtilityDAL.BuildSQLLog(ObjModel.ActivityLog, myTx)
            'to database 
            myTx.Commit()

            Return True
        Catch ex As SqlException
            myTx.Rollback()
            Throw ex
        Catch ex As Exception
            myTx.Rollback()
            Throw ex
        Finally
            objcon.Close()
            myTx = Nothing
        End Try

    End Function
#End Region

#Region "Select All"
    ''' <summary>
    ''' Runs whatever query the caller passes in. The adapter opens and closes its own connection,
    ''' and the table is always named after the TB_SALES_ORDER constant, whatever the query returns.
    ''' </summary>
    Public Function GetAll(ByVal strSQL As String) As DataTable

        Try
            Dim daDO As New SqlClient.SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dtDO As New DataTable(Utility.Utility.EnumHashTableKeyConstants.TB_SALES_ORDER.ToString)
            daDO.Fill(dtDO)
            Return dtDO
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Runs the drop statement and then the create statement in one transaction. Dropping first
    ''' lets the create reuse the view name. If the create fails, the rollback leaves the previous
    ''' view in place.
    ''' </summary>
    Public Sub CreateView(ByVal strCreateView As String, ByVal strDropView As String)
        Dim objConn As New SqlConnection(SQLHelper.CON_STR)
        objConn.Open()

        Dim objTrans As SqlTransaction
        objTrans = objConn.BeginTransaction

        Try
            SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strDropView, Nothing)

            SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strCreateView, Nothing)

            objTrans.Commit()
            ' Exit Sub still runs the Finally block, so the connection is closed here as well.
            Exit Sub

        Catch ex As SqlException
            objTrans.Rollback()
            Throw ex
        Catch ex As Exception
            objTrans.Rollback()
            Throw ex
        Finally
            objConn.Close()
        End Try

    End Sub


End Class
