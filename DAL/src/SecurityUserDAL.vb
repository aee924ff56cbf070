Imports Model
Imports System.Data.SqlClient
Imports Utility
''' <summary>
''' Data access for user accounts in TblSecurityUser. Each method opens its own connection from
''' SQLHelper.CON_STR. Add, Update and ChangePassword put the data change, the SQL log entry and the
''' activity log entry in one transaction, so all three commit together or none do.
''' </summary>
Public Class SecurityUserDAL

    ''' <summary>
    ''' Succeeds only if no other row already uses this login ID. The row whose User_id equals
    ''' objUser.UserID is excluded, so Update passes when a user keeps their own login ID. The
    ''' method never returns False: a clash is reported by throwing an exception with the
    ''' gstrDuplicateUserID message, so callers rely on the exception, not the result.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objUser As SecurityUser) As Boolean
        Try

            ' Doubling quotes keeps a login ID such as O'Neil inside the literal as O''Neil. The N
            ' prefix makes it a Unicode literal, matching the NVarChar parameter Add and Update
            ' use for the same column.
            Dim strSQL As String = "SELECT      User_name  " & _
                                   "FROM         tblSecurityUser  " & _
                                   "WHERE user_log_id = N'" & objUser.LoginID.Replace("'", "''") & "' AND User_id <> '" & objUser.UserID & "'"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                ' Only row presence matters, so the reader is never advanced with Read.
                If dr.HasRows = True Then
                    Throw New Exception(gstrDuplicateUserID)
                Else
                    Return True
                End If
            End Using

        Catch sqlEx As SqlException
            Throw sqlEx
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Checks for a duplicate login ID, inserts the row with parameters, and stores the new
    ''' identity in objUser.UserID. It then writes a literal copy of the insert to the SQL log and
    ''' an activity log entry, all in one transaction, and returns True only after commit.
    ''' </summary>
    Public Function Add(ByVal objUser As SecurityUser) As Boolean

        Try
            ' The Boolean result is ignored. A duplicate login ID stops Add here through the
            ' thrown exception, before any connection or transaction is opened.
            Me.IsValidateForSave(objUser)
        Catch sqlEx As SqlException
            Throw sqlEx
        Catch ex As Exception
            Throw ex
        End Try
        
        Using Connection As New SqlConnection(SQLHelper.CON_STR)
            Connection.Open()
            ' The insert and both log writes share this transaction, so a failure in either log
            ' write also undoes the new user row.
            Dim tran As SqlTransaction = Connection.BeginTransaction
            Try
                ' The batch ends with SELECT SCOPE_IDENTITY(), which returns the identity made by
                ' this insert in this scope. That is why ExecuteScaler returns the new User_id and
                ' not a row count. The 18 columns match the 18 parameters in order.
                Dim sSQL As String = "INSERT INTO [TblSecurityUser] " & _
                                     "([GROUP_ID],[User_name],[user_log_id] " & _
                                     ",[User_log_Password] ,[USER_EMAIL] " & _
                                     " ,[USER_COMMENTS],[Shop_id],[end_date] " & _
                                     ",[isCostUser],[SystemLanguage],[IsRightToLeft],[IsWebUser], [ApplyAdjustment], [ApplyOpenAdjustment], [RestrictPOSCustomerEntry], [RestrictPOSProductEntry], [AllowPOSDiscountEditing], [AllowPOSPriceEditing])" & _
                                     " VALUES " & _
                                     "( @GroupID , @UserName,  @UserLogID , @UserLogPassword,  @UserEmail, " & _
                                     " @UserComments , @ShopID , @EndDate , @IsCostUser, @SystemLanguage, " & _
                                     "@IsRightToLeft, @IsWebUser, @ApplyAdjustment, @ApplyOpenAdjustment, @RestrictPOSCustomerEntry, @RestrictPOSProductEntry, @AllowPOSDiscountEditing, @AllowPOSPriceEditing) " & _
                                     " Select SCOPE_IDENTITY()"


                ' A VB array bound of 17 gives 18 slots, indices 0 to 17, one for each placeholder
                ' in the insert.
                Dim objPara(17) As SqlParameter
                objPara(0) = SQLHelper.CreateParameter("@GroupID", SqlDbType.BigInt, objUser.GroupInfo.GroupID)
                ' Trim is called on each text property, so a Nothing value throws here. The Catch
                ' below then rolls back before anything is written.
                objPara(1) = SQLHelper.CreateParameter("@UserName", SqlDbType.NVarChar, objUser.UserName.Trim)
                objPara(2) = SQLHelper.CreateParameter("@UserLogID", SqlDbType.NVarChar, objUser.LoginID.Trim)
                ' The password is stored encrypted with SymmetricEncryption and this same second
                ' argument. FindValidUser decrypts with it to check logins, so changing it in one
                ' place breaks the password check for every stored row.
                objPara(3) = SQLHelper.CreateParameter("@UserLogPassword", SqlDbType.NVarChar, Utility.SymmetricEncryption.Encrypt(objUser.LoginPassword.Trim(), "f"))
                objPara(4) = SQLHelper.CreateParameter("@UserEmail", SqlDbType.NVarChar, objUser.UserEmail.Trim)
                objPara(5) = SQLHelper.CreateParameter("@UserComments", SqlDbType.NVarChar, objUser.UserComments.Trim)
                objPara(6) = SQLHelper.CreateParameter("@ShopID", SqlDbType.BigInt, objUser.ShopInfo.ShopID)
                ' UserEndDate is nullable. FindValidUser accepts only rows whose end_date is NULL,
                ' so giving a user any end date stops that user from logging in.
                objPara(7) = SQLHelper.CreateParameter("@EndDate", SqlDbType.DateTime, objUser.UserEndDate)
                ' Convert.ToByte turns True into 1 and False into 0 for the bit columns. The same
                ' 0 or 1 values are later copied into the logged SQL text.
                objPara(8) = SQLHelper.CreateParameter("@IsCostUser", SqlDbType.Bit, Convert.ToByte(objUser.IsCostUser))
                objPara(9) = SQLHelper.CreateParameter("@SystemLanguage", SqlDbType.NVarChar, objUser.SystemLanguage)
                objPara(10) = SQLHelper.CreateParameter("@IsRightToLeft", SqlDbType.Bit, Convert.ToByte(objUser.IsRightToLeft))

                objPara(11) = SQLHelper.CreateParameter("@IsWebUser", SqlDbType.Bit, Convert.ToByte(objUser.IsWebUser))
                objPara(12) = SQLHelper.CreateParameter("@ApplyAdjustment", SqlDbType.Bit, Convert.ToByte(objUser.ApplyAdjustment))
                objPara(13) = SQLHelper.CreateParameter("@ApplyOpenAdjustment", SqlDbType.Bit, Convert.ToByte(objUser.ApplyOpenAdjustment))
                objPara(14) = SQLHelper.CreateParameter("@RestrictPOSCustomerEntry", SqlDbType.Bit, Convert.ToByte(objUser.RestrictPOSCustomerEntry))
                objPara(15) = SQLHelper.CreateParameter("@RestrictPOSProductEntry", SqlDbType.Bit, Convert.ToByte(objUser.RestrictPOSProductEntry))
                objPara(16) = SQLHelper.CreateParameter("@AllowPOSDiscountEditing", SqlDbType.Bit, Convert.ToByte(objUser.AllowPOSDiscountEditing))
                objPara(17) = SQLHelper.CreateParameter("@AllowPOSPriceEditing", SqlDbType.Bit, Convert.ToByte(objUser.AllowPOSPriceEditing))
                ' The identity comes back as a decimal and is narrowed to Int32. UserID is set
                ' before commit, so if a log write later fails and rolls back, the object still
                ' holds the id of a row that does not exist.
                objUser.UserID = Convert.ToInt32(SQLHelper.ExecuteScaler(tran, CommandType.Text, sSQL, objPara))

                ' This statement is only written to the log and is never run. Unlike the executed
                ' insert, it names user_id with the identity just received and inlines every value
                ' as a literal, reading most values back from objPara. Quotes are doubled. The
                ' password appears in its encrypted form, and the end date is written as
                ' yyyy-MM-dd without a time part, or as NULL when unset.
                sSQL = "INSERT INTO [TblSecurityUser] " & _
                       "(user_id, [GROUP_ID],[User_name],[user_log_id] " & _
                       ",[User_log_Password] ,[USER_EMAIL] " & _
                       " ,[USER_COMMENTS],[Shop_id],[end_date] " & _
                       ",[isCostUser],[SystemLanguage],[IsRightToLeft],[IsWebUser], [ApplyAdjustment], [ApplyOpenAdjustment], [RestrictPOSCustomerEntry], [RestrictPOSProductEntry], [AllowPOSDiscountEditing], [AllowPOSPriceEditing])" & _
                       " VALUES (" & objUser.UserID & " , " & objPara(0).Value & " ,N'" & objPara(1).Value.ToString.Replace("'", "''") & "'  ,N'" & objPara(2).Value.ToString.Replace("'", "''") & "'  ,N'" & objPara(3).Value.ToString.Replace("'", "''") & "' ,N'" & objPara(4).Value.ToString.Replace("'", "''") & "', " & _
                       "'" & objPara(5).Value.ToString.Replace("'", "''") & "'," & objPara(6).Value & "," & _
                       If(Not objUser.UserEndDate.HasValue, "NULL", String.Concat("'", objUser.UserEndDate.Value.ToString("yyyy-MM-dd"), "'")) & "," & objPara(8).Value & ",N'" & objPara(9).Value & "'," & objPara(10).Value & "  ," & objPara(11).Value & " ," & objPara(12).Value & "," & objPara(13).Value & " , " & objPara(14).Value & "," & objPara(15).Value & "," & objPara(16).Value & "," & objPara(17).Value & ") "
                objUser.ActivityLog.SQLType = "INSERT"
                objUser.ActivityLog.TableName = "TblSecurityUser"
                objUser.ActivityLog.SQL = sSQL
                ' BuildSQLLog receives the open transaction, so its write is part of this unit of
                ' work.
                UtilityDAL.BuildSQLLog(objUser.ActivityLog, tran)

                objUser.ActivityLog.FormAction = "Save"
                objUser.ActivityLog.RefType = "User ID"
                ' The activity entry is keyed by the new user id as text, for example "42" for
                ' identity 42.
                objUser.ActivityLog.LogRef = CStr(objUser.UserID)
                UtilityDAL.BuildActivityLog(objUser.ActivityLog, tran)
                ' Commit comes only after the insert and both log writes have succeeded.
                tran.Commit()
                Return True
            Catch sqlEx As SqlException
                ' Rolling back removes the user row and any log rows written so far, then passes
                ' the error on to the caller.
                tran.Rollback()
                Throw sqlEx
            Catch ex As Exception
                tran.Rollback()
                Throw ex
            Finally
                Connection.Close()
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Works like Add but overwrites every column of the row whose User_ID is objUser.UserID. The
    ''' duplicate check excludes that row.
    ''' </summary>
    Public Function Update(ByVal objUser As SecurityUser) As Boolean

        Try
            ' Only the exception matters here. The duplicate check throws before a connection is
            ' opened.
            Me.IsValidateForSave(objUser)
        Catch ex As Exception
            Throw ex
        End Try

        Using Connection As New SqlConnection(SQLHelper.CON_STR)
            Connection.Open()
            Dim tran As SqlTransaction = Connection.BeginTransaction
            Try
                ' All 18 data columns are overwritten, including the password. The caller must put
                ' the plain password in LoginPassword: whatever it holds is trimmed, encrypted and
                ' stored, and an empty value would replace the user's real password.
                Dim sSQL As String = "UPDATE [TblSecurityUser] SET  " & _
                                    "[GROUP_ID] = @GroupID , " & _
                                    "[User_name] = @UserName , " & _
                                    " [user_log_id] = @UserLogID , " & _
                                    "[User_log_Password] =  @UserLogPassword , " & _
                                    "[USER_EMAIL] = @UserEmail , " & _
                                    "[USER_COMMENTS] = @UserComments , " & _
                                    " [Shop_id] = @ShopID  , " & _
                                    "[end_date] =  @EndDate , " & _
                                    " [isCostUser] = @IsCostUser , " & _
                                    " [SystemLanguage] = @SystemLanguage , " & _
                                    " [IsRightToLeft] =  @IsRightToLeft ,  " & _
                                    " [IsWebUser] =  @IsWebUser,  " & _
                                    " [ApplyAdjustment] =  @ApplyAdjustment,  " & _
                                    " [ApplyOpenAdjustment] =  @ApplyOpenAdjustment,  " & _
                                    " [RestrictPOSCustomerEntry] =  @RestrictPOSCustomerEntry,  " & _
                                    " [RestrictPOSProductEntry] =  @RestrictPOSProductEntry,  " & _
                                    " [AllowPOSDiscountEditing] =  @AllowPOSDiscountEditing,  " & _
                                    " [AllowPOSPriceEditing] =  @AllowPOSPriceEditing  " & _
                                    "WHERE User_ID = @UserID "


                ' 19 slots, indices 0 to 18: the 18 column values plus @UserID.
                Dim objPara(18) As SqlParameter
                objPara(0) = SQLHelper.CreateParameter("@GroupID", SqlDbType.BigInt, objUser.GroupInfo.GroupID)
                objPara(1) = SQLHelper.CreateParameter("@UserName", SqlDbType.NVarChar, objUser.UserName.Trim)
                objPara(2) = SQLHelper.CreateParameter("@UserLogID", SqlDbType.NVarChar, objUser.LoginID.Trim)
                objPara(3) = SQLHelper.CreateParameter("@UserLogPassword", SqlDbType.NVarChar, Utility.SymmetricEncryption.Encrypt(objUser.LoginPassword.Trim(), "f"))
                objPara(4) = SQLHelper.CreateParameter("@UserEmail", SqlDbType.NVarChar, objUser.UserEmail.Trim)
                objPara(5) = SQLHelper.CreateParameter("@UserComments", SqlDbType.NVarChar, objUser.UserComments.Trim)
                objPara(6) = SQLHelper.CreateParameter("@ShopID", SqlDbType.BigInt, objUser.ShopInfo.ShopID)
                objPara(7) = SQLHelper.CreateParameter("@EndDate", SqlDbType.DateTime, objUser.UserEndDate)
                objPara(8) = SQLHelper.CreateParameter("@IsCostUser", SqlDbType.Bit, Convert.ToByte(objUser.IsCostUser))
                objPara(9) = SQLHelper.CreateParameter("@SystemLanguage", SqlDbType.NVarChar, objUser.SystemLanguage)
                objPara(10) = SQLHelper.CreateParameter("@IsRightToLeft", SqlDbType.Bit, Convert.ToByte(objUser.IsRightToLeft))
                ' @UserID sits at index 11, so every flag after IsRightToLeft is one index higher
                ' than in Add. The logged SQL below depends on these positions: reorder the array
                ' and the log text changes with it, even though SQL binds the parameters by name.
                objPara(11) = SQLHelper.CreateParameter("@UserID", SqlDbType.BigInt, objUser.UserID)
                objPara(12) = SQLHelper.CreateParameter("@IsWebUser", SqlDbType.Bit, Convert.ToByte(objUser.IsWebUser))
                objPara(13) = SQLHelper.CreateParameter("@ApplyAdjustment", SqlDbType.Bit, Convert.ToByte(objUser.ApplyAdjustment))
                objPara(14) = SQLHelper.CreateParameter("@ApplyOpenAdjustment", SqlDbType.Bit, Convert.ToByte(objUser.ApplyOpenAdjustment))
                objPara(15) = SQLHelper.CreateParameter("@RestrictPOSCustomerEntry", SqlDbType.Bit, Convert.ToByte(objUser.RestrictPOSCustomerEntry))
                objPara(16) = SQLHelper.CreateParameter("@RestrictPOSProductEntry", SqlDbType.Bit, Convert.ToByte(objUser.RestrictPOSProductEntry))
                objPara(17) = SQLHelper.CreateParameter("@AllowPOSDiscountEditing", SqlDbType.Bit, Convert.ToByte(objUser.AllowPOSDiscountEditing))
                objPara(18) = SQLHelper.CreateParameter("@AllowPOSPriceEditing", SqlDbType.Bit, Convert.ToByte(objUser.AllowPOSPriceEditing))
                ' The affected-row count is not checked. If no row has this UserID, nothing
                ' changes, yet the logs are still written and committed.
                SQLHelper.ExecuteNonQuery(tran, CommandType.Text, sSQL, objPara)

                ' A literal copy of the update for the log only. The bit flags appear quoted as
                ' '1' or '0'. The end date goes through CStr, so its text follows the current
                ' culture, not the fixed yyyy-MM-dd format that Add uses.
                sSQL = "UPDATE [TblSecurityUser] SET  " & _
                            "[GROUP_ID] = " & objPara(0).Value & "," & _
                            " [User_name] = N'" & objPara(1).Value.ToString.Replace("'", "''") & "' , " & _
                            " [user_log_id] = N'" & objPara(2).Value.ToString.Replace("'", "''") & "'," & _
                            " [User_log_Password] = N'" & objPara(3).Value.ToString.Replace("'", "''") & "'," & _
                            " [USER_EMAIL] = N'" & objPara(4).Value.ToString.Replace("'", "''") & "' ," & _
                            " [USER_COMMENTS] =N'" & objPara(5).Value.ToString.Replace("'", "''") & "', " & _
                            " [Shop_id] = " & objPara(6).Value & " ," & _
                            " [end_date] = " & If(Not objUser.UserEndDate.HasValue, "NULL", String.Concat("'", CStr(objUser.UserEndDate.Value), "'")) & " , " & _
                            " [isCostUser] = '" & objPara(8).Value & "' , " & _
                            " [SystemLanguage] =N'" & objPara(9).Value & "' , " & _
                            " [IsRightToLeft] =  '" & objPara(10).Value & "' ,  " & _
                            " [IsWebUser] =  '" & objPara(12).Value & "',  " & _
                            " [ApplyAdjustment] =  '" & objPara(13).Value & "' ,  " & _
                            " [ApplyOpenAdjustment] =  '" & objPara(14).Value & "',  " & _
                            " [RestrictPOSCustomerEntry] =  '" & objPara(15).Value & "' ,  " & _
                            " [RestrictPOSProductEntry] = '" & objPara(16).Value & "' ,  " & _
                            " [AllowPOSDiscountEditing] =  '" & objPara(17).Value & "'  ,  " & _
                            " [AllowPOSPriceEditing] =  '" & objPara(18).Value & "' " & _
                            " WHERE User_ID = " & objUser.UserID
                objUser.ActivityLog.SQLType = "UPDATE"
                objUser.ActivityLog.TableName = "TblSecurityUser"
                objUser.ActivityLog.SQL = sSQL
                UtilityDAL.BuildSQLLog(objUser.ActivityLog, tran)

                objUser.ActivityLog.FormAction = "Update"
                objUser.ActivityLog.RefType = "User ID"
                objUser.ActivityLog.LogRef = CStr(objUser.UserID)
                ' The activity entry records FormAction "Update" with the user id as the
                ' reference.
                UtilityDAL.BuildActivityLog(objUser.ActivityLog, tran)
                tran.Commit()
                Return True
            Catch sqlEx As SqlException
                tran.Rollback()
                Throw sqlEx
            Catch ex As Exception
                tran.Rollback()
                Throw ex
            Finally
                Connection.Close()
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Returns the users of one group, newest first by User_id, with display aliases as column
    ''' names. The stored password column comes back in encrypted form.
    ''' </summary>
    Public Function GetAll(ByVal GroupID As Integer) As DataTable

        Dim myDataAdapter As SqlDataAdapter
        Try
            Dim sSQL As String

            'This will get all the users in the database
            'Get data into dataset

            sSQL = "SELECT TblSecurityUser.User_id as [User ID],TblSecurityUser.GROUP_ID as [Group ID], TblSecurityUser.[User_name] as [User Name]," & _
                    "TblSecurityUser.[user_log_id] as [User Log ID], " & _
                    "TblSecurityUser.[User_log_Password] as [User Log Password], " & _
                    "TblSecurityUser.[USER_EMAIL] as [User Email] , " & _
                    "TblSecurityUser.[USER_COMMENTS] as [User Comments]," & _
                    "TblSecurityUser.[Shop_id] as [Shop ID], tblDefShops.shop_name as [Shop] , " & _
                    "TblSecurityUser.[end_date] as [End Date], " & _
                    "TblSecurityUser.[isCostUser] as [View Cost Price], " & _
                    "TblSecurityUser.[SystemLanguage] [System Language] , " & _
                    "TblSecurityUser.[IsRightToLeft] as [Is Right To Left] , " & _
                     " IsNULL(TblSecurityUser.[IsWebUser],0) as [Is Web User], " & _
                     " IsNULL(TblSecurityUser.[ApplyAdjustment],0) as [Apply Adjustment], " & _
                     " IsNULL(TblSecurityUser.[ApplyOpenAdjustment],0) as [Apply Open Adjustment],  " & _
                     " IsNULL(TblSecurityUser.[RestrictPOSCustomerEntry],0) as [Hide Stock In Help Window], " & _
                     " IsNULL(TblSecurityUser.[RestrictPOSProductEntry],0) as [Restrict POS Product Entry], " & _
                     " IsNULL(TblSecurityUser.[AllowPOSDiscountEditing],0) as [Allow POS Discount Editing], " & _
                     " IsNULL(TblSecurityUser.[AllowPOSPriceEditing],0) as [Allow POS Price Editing] " & _
                    " FROM TblSecurityUser LEFT OUTER JOIN tblDefShops " & _
                    "ON TblSecurityUser.Shop_id = tblDefShops.shop_id WHERE TblSecurityUser.GROUP_ID = " & GroupID & " " & _
                         "ORDER BY TblSecurityUser.User_id DESC "

            ' Given a closed connection, Fill opens it and closes it again itself.
            myDataAdapter = New SqlDataAdapter(sSQL, SQLHelper.CON_STR)
            Dim myDataTable As New DataTable("SecurityUsers")

            'Fill the DataTable with records from Table.
            myDataAdapter.Fill(myDataTable)
            Return myDataTable
        Catch sqlEx As SqlException
            Throw sqlEx
        Catch ex As Exception
            Throw ex
        Finally
            myDataAdapter = Nothing
        End Try
    End Function

    Public Function GetByID(ByVal intUserID As Integer) As SecurityUser

    End Function

    ''' <summary>
    ''' Logs a user in by login ID and password and builds the SecurityUser, including group, shop
    ''' and flags. It then binds the current computer by finding Environment.MachineName in
    ''' tblComputerList. It throws if the login ID is not found, if the password does not match, or
    ''' if the machine is not registered, even when the credentials are correct. On success it also
    ''' sets the shared Utility.gObjComputerID.
    ''' </summary>
    Public Function FindValidUser(ByVal strUserLoginID As String, ByVal strUserLoginPassword As String) As SecurityUser

        Try
            Dim sSQL As String
            Dim objUser As SecurityUser

            ' INNER JOIN to tblSecurityGroup means a user without a matching group is treated as
            ' not found. end_date IS NULL excludes every user with any end date, past or future.
            sSQL = " select a.group_name [Group Name], " & _
                       "a.group_type [Group Type], " & _
                       "b.user_id [User ID], " & _
                       "b.User_log_id [User Log ID], " & _
                       "b.User_log_password [User Log Password], " & _
                       "b.User_name [User Name], " & _
                       "b.shop_id [Shop ID], " & _
                       "tblDefShops.[shop_code], " & _
                       "tblDefShops.[shop_name], " & _
                       "b.isCostUser [Is Cost User], " & _
                       "b.USER_COMMENTS [User Comments], " & _
                       "b.USER_EMAIL [User Email], " & _
                       "b.End_date [End Date], " & _
                       "b.SystemLanguage [System Language], " & _
                       "b.IsRightToLeft [Is RightToLeft], " & _
                       "tblDefShops.ShopMembershipCode AS [Shop Membership Code], " & _
                       "tblDefShops.IsReplecatedShop [Is Replicated Shop], " & _
                       "a.IsSelectedShop [Is Selected Shop], " & _
                       "a.group_ID [Group ID], " & _
                       "b.ApplyAdjustment [Apply Adjustment], " & _
                       "b.ApplyOpenAdjustment [Apply Open Adjustment], " & _
                       "AllowPOSDiscountEditing [Allow POS Discount Editing], " & _
                       "AllowPOSPriceEditing [Allow POS Price Editing], " & _
                       "RestrictPOSCustomerEntry [Hide Stock In Help]," & _
                       "tblDefShops.address  " & _
                        " FROM tblSecurityGroup a INNER JOIN  " & _
                            " TblSecurityUser b ON a.GROUP_ID = b.GROUP_ID LEFT OUTER JOIN   " & _
                            " tblDefShops ON b.Shop_id = tblDefShops.shop_id  " & _
                            " where b.user_log_id = '" & strUserLoginID.Replace("'", "''") & "' and b.end_date IS NULL "

            Using datareaderUser As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sSQL, Nothing)
                If datareaderUser.HasRows = True Then
                    objUser = New SecurityUser

                    ' Only the first row is read. IsValidateForSave keeps login IDs unique for
                    ' rows saved through this class.
                    datareaderUser.Read()
                    'Validate password
                    If strUserLoginPassword <> Utility.SymmetricEncryption.Decrypt(datareaderUser("User log password"), "f") Then
                        Throw New Exception("Invalid Password.")
                    End If

                    objUser.UserID = datareaderUser("user id")
                    objUser.UserName = datareaderUser("User name")
                    objUser.LoginID = datareaderUser("User log id")
                    ' The object returned holds the decrypted password. Update and ChangePassword
                    ' re-encrypt whatever LoginPassword holds, so passing this object back keeps
                    ' the password as it was.
                    objUser.LoginPassword = Utility.SymmetricEncryption.Decrypt(datareaderUser("User log password"), "f")
                    objUser.UserEmail = datareaderUser("user email")
                    objUser.UserComments = datareaderUser("user Comments")
                    ' IIf evaluates both branches, but reading the column twice has no side
                    ' effects, so only the chosen value matters.
                    objUser.UserEndDate = IIf(IsDBNull(datareaderUser("end date")), Nothing, datareaderUser("end date"))
                    objUser.IsCostUser = IIf(IsDBNull(datareaderUser("is Cost User")), False, datareaderUser("is Cost User"))
                    objUser.ShopInfo.ShopID = IIf(IsDBNull(datareaderUser("shop id")), Nothing, datareaderUser("shop id"))
                    objUser.ShopInfo.ShopName = IIf(IsDBNull(datareaderUser("shop_name")), Nothing, datareaderUser("shop_name"))
                    objUser.ShopInfo.ShopCode = IIf(IsDBNull(datareaderUser("shop_code")), Nothing, datareaderUser("shop_code"))
                    objUser.ShopInfo.shopAddress = IIf(IsDBNull(datareaderUser("address")), Nothing, datareaderUser("address"))

                    ' Val parses the leading number of the text, so "3" becomes 3. A NULL reads as
                    ' empty text and becomes 0, which GetUserShops handles in its final Else
                    ' branch by listing all shops.
                    objUser.GroupInfo.GroupType = CInt(Val(datareaderUser("group type").ToString))
                    objUser.GroupInfo.GroupName = datareaderUser("group name")
                    objUser.GroupInfo.GroupID = datareaderUser("group ID")
                    objUser.SystemLanguage = datareaderUser("System Language").ToString
                    ' After ToString a NULL column is empty text, which the Trim test maps to
                    ' False. Otherwise the bit reads as "True" or "False", and that text is
                    ' converted back to Boolean on assignment.
                    objUser.IsRightToLeft = IIf((IsDBNull(datareaderUser("Is RightToLeft").ToString) Or datareaderUser("Is RightToLeft").ToString.Trim = ""), False, datareaderUser("Is RightToLeft").ToString)
                    objUser.ShopInfo.shopMembershipCode = IIf(IsDBNull(datareaderUser("Shop Membership Code")), "", datareaderUser("Shop Membership Code"))

                    ' A non-NULL value becomes a byte, and any nonzero value means True, so 1
                    ' gives True and 0 gives False.
                    If IIf(IsDBNull(datareaderUser("Is Replicated Shop")), False, True) Then
                        objUser.ShopInfo.IsReplicatedShop = Convert.ToByte(datareaderUser("Is Replicated Shop")) <> 0
                    Else
                        objUser.ShopInfo.IsReplicatedShop = False
                    End If

                    If IIf(IsDBNull(datareaderUser("Is Selected Shop")), False, True) Then
                        objUser.GroupInfo.IsSelectedShop = Convert.ToByte(datareaderUser("Is Selected Shop")) <> 0
                    Else
                        objUser.GroupInfo.IsSelectedShop = False
                    End If

                    ' The same empty-text-to-False pattern applies to each flag below. IsWebUser
                    ' and RestrictPOSProductEntry are not selected, so they keep the SecurityUser
                    ' defaults.
                    objUser.ApplyAdjustment = IIf((IsDBNull(datareaderUser("Apply Adjustment").ToString) Or datareaderUser("Apply Adjustment").ToString.Trim = ""), False, datareaderUser("Apply Adjustment").ToString)
                    objUser.ApplyOpenAdjustment = IIf((IsDBNull(datareaderUser("Apply Open Adjustment").ToString) Or datareaderUser("Apply Open Adjustment").ToString.Trim = ""), False, datareaderUser("Apply Open Adjustment").ToString)
                    objUser.AllowPOSDiscountEditing = IIf((IsDBNull(datareaderUser("Allow POS Discount Editing").ToString) Or datareaderUser("Allow POS Discount Editing").ToString.Trim = ""), False, datareaderUser("Allow POS Discount Editing").ToString)
                    objUser.AllowPOSPriceEditing = IIf((IsDBNull(datareaderUser("Allow POS Price Editing").ToString) Or datareaderUser("Allow POS Price Editing").ToString.Trim = ""), False, datareaderUser("Allow POS Price Editing").ToString)
                    objUser.RestrictPOSCustomerEntry = IIf((IsDBNull(datareaderUser("Hide Stock In Help").ToString) Or datareaderUser("Hide Stock In Help").ToString.Trim = ""), False, datareaderUser("Hide Stock In Help").ToString)

                    'Find POS Code of the computer
                    sSQL = "Select * from tblComputerList " & _
                            " where computer_name ='" & Environment.MachineName & "'"
                    ' Environment.MachineName is the name of the computer running this code. This
                    ' second reader is opened while the user reader is still open.
                    Using dtrTempPOS As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sSQL, Nothing)
                        If dtrTempPOS.HasRows = True Then
                            dtrTempPOS.Read()
                            objUser.POSCode = dtrTempPOS("pos_code").ToString
                            objUser.POSType = "" & dtrTempPOS("Computer_Type").ToString
                            ' Sets process-wide shared state that later code can read as the
                            ' current computer id.
                            Utility.gObjComputerID = CInt(dtrTempPOS("Computer_ID").ToString)

                        Else
                            ' The POS fields and the shared computer id are reset to empty and 0
                            ' before throwing, so nothing keeps a value from an earlier login.
                            objUser.POSCode = ""
                            objUser.POSType = ""
                            Utility.gObjComputerID = 0
                            Throw New Exception("Computer not found!")
                        End If
                    End Using
                Else
                    Throw New Exception("Login ID not found.")
                End If
                Return objUser
            End Using
        Catch sqlEx As SqlException
            Throw sqlEx
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Rights are granted to the user's group, not to the user. The joins produce one row per
    ''' control the group may use, with its form name and category. A user with no granted controls
    ''' gets an empty table. The table is named from the SecurityControlRights enum constant, which
    ''' callers can use as a key.
    ''' </summary>
    Public Function GetUserFormRights(ByVal intUserID As Integer) As DataTable
        Dim myDataAdapter As SqlDataAdapter
        Try
            Dim sSQL As String

            'This will get all the control right and its form associated to it in the database
            'Get data into dataset

            sSQL = "SELECT     tblSecurityForm.FORM_Name_New as [Form Name], tblSecurityFormControl.ControlCaption as [Control Caption], tblSecurityFormControl.ControlName as [Control Name] ,tblSecurityForm.Form_Category as  [Form Category] " & _
                    "FROM         tblSecurityGroup INNER JOIN " & _
             "TblSecurityUser ON tblSecurityGroup.GROUP_ID = TblSecurityUser.GROUP_ID INNER JOIN " & _
            "tblSecurityControlRight ON " & _
                          "tblSecurityGroup.GROUP_ID = tblSecurityControlRight.GroupID INNER JOIN " & _
                      "tblSecurityFormControl ON tblSecurityControlRight.ControlID = tblSecurityFormControl.ControlID INNER JOIN " & _
                       "tblSecurityForm ON tblSecurityFormControl.FormID = tblSecurityForm.FORM_ID  WHERE     (TblSecurityUser.User_id = " & intUserID & ")"


            myDataAdapter = New SqlDataAdapter(sSQL, SQLHelper.CON_STR)
            Dim myDataTable As New DataTable(Utility.EnumHashTableKeyConstants.SecurityControlRights.ToString)

            'Fill the DataTable with records from Table.
            myDataAdapter.Fill(myDataTable)
            Return myDataTable
        Catch sqlEx As SqlException
            Throw sqlEx
        Catch ex As Exception
            Throw ex
        Finally
            myDataAdapter = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Picks the shop list by GroupInfo.GroupType. Type 3 gets only the user's own shop; type 1
    ''' gets every shop that has a shop group; type 2 gets the shops linked to the user's group, or
    ''' all shops if none are linked; any other value, including 0, gets all shops that have a shop
    ''' group. The Shop column joins code and name, so code S01 with name Main shows as "[S01]
    ''' Main".
    ''' </summary>
    Public Function GetUserShops(ByVal objUser As SecurityUser) As DataTable
        Dim myDataAdapter As SqlDataAdapter
        Try
            Dim sSQL As String

            'Get data into dataset
            If objUser.GroupInfo.GroupType = 3 Then
                ' The INNER JOINs to tblDefShopGroups drop the user's shop if its shop group row
                ' is missing, and then the table comes back empty.
                sSQL = "SELECT  c.shop_code as [Shop Code] , c.shop_name  as [Shop Name] , " & _
                        "'['+ c.shop_code +']   '+ c.shop_name  as Shop , c.shop_id as [Shop ID]," & _
                        " b.User_id as  [User ID], tblDefShopGroups1.field_name as [Group Name] , " & _
                        "c.sort_order as [Sort Order], c.shop_code as [Shop Code], c.ownership as [Owner Ship]" & _
                         " FROM tblSecurityGroup a INNER JOIN" & _
                        " TblSecurityUser b ON a.GROUP_ID = b.GROUP_ID INNER JOIN" & _
                        " tblDefShops c ON b.Shop_id = c.shop_id INNER JOIN" & _
                        " tblDefShopGroups d ON c.shop_group_id = d.shop_group_id INNER JOIN" & _
                        " tblDefShopGroups tblDefShopGroups1 ON c.shop_group_id = tblDefShopGroups1.shop_group_id  " & _
                          " WHERE (b.User_id = '" & objUser.UserID & "')" & _
                          " order by  c.sort_order, c.shop_Name"
            ElseIf objUser.GroupInfo.GroupType = 1 Then
                ' The comma join with a WHERE clause works as an inner join, so shops without a
                ' matching shop group are left out.
                sSQL = "SELECT    a.shop_code as [Shop Code] , a.shop_name  as  [Shop Name], '['+ a.shop_code +']   '+ a.shop_name  as Shop  , a.shop_id as [Shop ID],  a.sort_order as [Sort Order] , a.shop_code as [Shop Code], a.ownership as [Owner Ship]" & _
                        " FROM  tblDefShops a , tblDefShopGroups b " & _
                        " WHERE a.shop_group_id = b.shop_group_id " & _
                        " Order by  a.sort_order, a.shop_Name"

            ElseIf objUser.GroupInfo.GroupType = 2 Then
                sSQL = "SELECT    tblDefShops.shop_code as [Shop Code] , tblDefShops.shop_name  as  [Shop Name], '['+ tblDefShops.shop_code +']   '+ tblDefShops.shop_name  as Shop  , tblDefShops.shop_id as [Shop ID],  tblDefShops.sort_order as [Sort Order] , tblDefShops.shop_code as [Shop Code], tblDefShops.ownership as [Owner Ship] " & _
                                    " FROM         tblDefShops  " & _
                                    "INNER JOIN                      tblDefShopGroups ON tblDefShops.shop_group_id = tblDefShopGroups.shop_group_id" & _
                                    " INNER JOIN                      tblSecurityGroupShops ON tblDefShops.shop_id = tblSecurityGroupShops.Shop_Id" & _
                                    " INNER JOIN                      tblSecurityGroup ON tblSecurityGroupShops.Group_Id = tblSecurityGroup.GROUP_ID" & _
                                    " WHERE     (tblSecurityGroup.GROUP_ID =" & _
                                     "                          (SELECT     TblSecurityUser.group_id " & _
                                      "                           From TblSecurityUser " & _
                                       "                          WHERE      User_id = '" & objUser.UserID & "'))" & _
                                        " ORDER BY tblDefShops.sort_order,  tblDefShops.shop_name"
                ' This reader only tests whether the group has any linked shops. When it does,
                ' sSQL is left as it is, and the same query runs a second time in the adapter
                ' below.
                Using datareaderUser As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sSQL, Nothing)
                    '' if there are no shops assigned to the user, show all shops
                    If datareaderUser.HasRows = False Then
                        ' Fallback for type 2 when no shops are linked to the group: the same
                        ' all-shops query as type 1.
                        sSQL = "SELECT    a.shop_code as [Shop Code] , a.shop_name  as  [Shop Name], '['+ a.shop_code +']   '+ a.shop_name  as Shop  , a.shop_id as [Shop ID],  a.sort_order as [Sort Order] , a.shop_code as [Shop Code], a.ownership as [Owner Ship]" & _
                        " FROM  tblDefShops a , tblDefShopGroups b " & _
                        " WHERE a.shop_group_id = b.shop_group_id " & _
                        " Order by  a.sort_order, a.shop_Name"

                    End If
                End Using
            Else
                sSQL = "SELECT    a.shop_code as [Shop Code] , a.shop_name  as  [Shop Name], '['+ a.shop_code +']   '+ a.shop_name  as Shop  , a.shop_id as [Shop ID],  a.sort_order as [Sort Order] , a.shop_code as [Shop Code], a.ownership as [Owner Ship]  " & _
                        "FROM tblDefShops a INNER JOIN tblDefShopGroups ON a.shop_group_id = tblDefShopGroups.shop_group_id " & _
                        "ORDER BY a.sort_order, a.Shop_Name"

            End If

            ' Shop Code appears twice in every select list. DataTable columns need unique names,
            ' so Fill names the second copy Shop Code1.
            myDataAdapter = New SqlDataAdapter(sSQL, SQLHelper.CON_STR)
            Dim myDataTable As New DataTable(Utility.EnumHashTableKeyConstants.SecurityUserShops.ToString)

            'Fill the DataTable with records from Table.
            myDataAdapter.Fill(myDataTable)
            Return myDataTable

        Catch sqlEx As SqlException
            Throw sqlEx
        Catch ex As Exception
            Throw ex
        Finally
            myDataAdapter = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Lists only users whose group type is 1 or 2, sorted by name, with the raw column names
    ''' User_name and User_id.
    ''' </summary>
    Public Function GetUserList() As DataTable

        Dim myDataAdapter As SqlDataAdapter
        Try
            Dim sSQL As String

            'This will get all the users in the database
            'Get data into dataset

            sSQL = "SELECT TblSecurityUser.User_name, TblSecurityUser.User_id " & _
                    "FROM tblSecurityGroup INNER JOIN  " & _
                        " TblSecurityUser ON tblSecurityGroup.GROUP_ID = TblSecurityUser.GROUP_ID " & _
                        " WHERE (tblSecurityGroup.GROUP_TYPE = 1 OR tblSecurityGroup.GROUP_TYPE = 2) " & _
                        " Order By TblSecurityUser.User_name "


            myDataAdapter = New SqlDataAdapter(sSQL, SQLHelper.CON_STR)
            Dim myDataTable As New DataTable()

            'Fill the DataTable with records from Table.
            myDataAdapter.Fill(myDataTable)
            Return myDataTable
        Catch sqlEx As SqlException
            Throw sqlEx
        Catch ex As Exception
            Throw ex
        Finally
            myDataAdapter = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Get all the staff list with its shopID
    ''' </summary>
    ''' <returns>Datatable</returns>
    Public Function GetUserListWithShopID() As DataTable
        ' Every user, with no filter and no ORDER BY, so the row order is whatever SQL Server
        ' returns.
        Dim myDataAdapter As SqlDataAdapter
        Try
            Dim sSQL As String

            'This will get all the users in the database
            'Get data into dataset

            sSQL = "SELECT TblSecurityUser.User_name, TblSecurityUser.User_id, TblSecurityUser.Shop_id " & _
                    "FROM TblSecurityUser"


            myDataAdapter = New SqlDataAdapter(sSQL, SQLHelper.CON_STR)
            Dim myDataTable As New DataTable()

            'Fill the DataTable with records from Table.
            myDataAdapter.Fill(myDataTable)
            Return myDataTable
        Catch sqlEx As SqlException
            Throw sqlEx
        Catch ex As Exception
            Throw ex
        Finally
            myDataAdapter = Nothing
        End Try
    End Function

#Region "change password"
    ''' <summary>
    ''' Re-encrypts LoginPassword and writes it to every row with this login ID, then logs the
    ''' statement and an activity entry in the same transaction. No duplicate check is run. The
    ''' connection is not wrapped in Using, so the Finally block is what closes it.
    ''' </summary>
    Public Function ChangePassword(ByVal objUser As SecurityUser) As Boolean

        Dim connection As New SqlConnection(SQLHelper.CON_STR)
        connection.Open()
        Dim transaction As SqlTransaction = connection.BeginTransaction
        Dim sSQL As String
        Try
            ' The encrypted text is built with the same key argument as Add, Update and
            ' FindValidUser, so the new password passes the login check. Quotes in the login ID
            ' are doubled before it goes into the literal.
            sSQL = "UPDATE tblSecurityUser SET user_log_password = N'" & Utility.SymmetricEncryption.Encrypt(objUser.LoginPassword.Trim(), "f") & "' WHERE user_log_id=N'" & Replace(objUser.LoginID, "'", "''") & "'"
            ' If no row has this login ID, nothing changes, but the logs are still written and the
            ' method returns True.
            SQLHelper.ExecuteNonQuery(transaction, CommandType.Text, sSQL, Nothing, 0)

            objUser.ActivityLog.SQLType = "UPDATE"
            objUser.ActivityLog.TableName = "TblSecurityUser"
            objUser.ActivityLog.SQL = sSQL
            UtilityDAL.BuildSQLLog(objUser.ActivityLog, transaction)

            objUser.ActivityLog.FormAction = "UPDATE"
            objUser.ActivityLog.RefType = "user_log_id"
            ' LogRef takes objUser.UserID, so the caller must set UserID as well as LoginID for
            ' the activity entry to point at the user.
            objUser.ActivityLog.LogRef = CStr(objUser.UserID)
            UtilityDAL.BuildActivityLog(objUser.ActivityLog, transaction)
            transaction.Commit()
            Return True
        Catch ex As Exception
            ' Any failure, in the update or in either log write, rolls back all three before the
            ' exception goes to the caller.
            transaction.Rollback()
            Throw ex
        Finally
            connection.Close()
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Reads one encrypted configuration value, decrypts it to a date, and returns that date plus
    ''' 28 days.
    ''' </summary>
    Public Function ExpiryDate() As Date
        Dim startDate As Date
        Try
            Dim ssql As String
            ssql = "SELECT config_value FROM tblRCMSConfiguration WHERE config_name='ZenbevelLED'"
            Using datareader As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, ssql, Nothing)
                If datareader.HasRows Then
                    ' If several rows match, each one overwrites startDate, so the last row read
                    ' wins.
                    While datareader.Read()
                        ' The decrypted text must parse as a date; otherwise Convert.ToDateTime
                        ' throws and control goes to the Catch.
                        startDate = Convert.ToDateTime(Utility.SymmetricEncryption.Decrypt(datareader(0).ToString, "f"))
                    End While
                Else
                    Throw New Exception("Key doesn't Exists")
                End If
            End Using
            ' Adds a fixed 28 days, so a stored value that decrypts to the first of a month gives
            ' the 29th of that month.
            Return startDate.AddDays(28)
        Catch ex As Exception
            ' Reached when the key row is missing, the value cannot be decrypted, or it does not
            ' parse as a date; startDate is then set to a fixed fallback date.
            startDate = Convert.ToDateTime("2000-01-01")
        End Try
    End Function

End Class
