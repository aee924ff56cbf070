Imports System.Data.SqlClient
Imports Model
Imports Utility.Utility
Imports DAL.UtilityDAL

''' <summary>
''' Reads and writes member rows in tblMemberInfo, plus the related renewal, opening-balance,
''' account-transaction and GL account tables, by concatenating SQL text and running it through
''' SQLHelper. Add, AddBulkCardInfo, Update, Update_CustomerCardPrint and Update_MailingStatus each
''' open their own connection and begin one transaction. They hand that transaction to their writes
''' and to BuildSQLLog/BuildActivityLog, then commit, or roll back and rethrow on an exception.
''' Configuration steers the paths: MemberClubPointSystemAvailable picks the column set, the
''' DatalogEntery field picks identity versus GetMaxID keys, and the Version, integrated_with_gl and
''' IsAutoCreateCusSuppinGL values gate GL account work. Read methods open their own reader or
''' adapter on CON_STR.
''' </summary>
Public Class CustomerDAL
    Dim DatalogEntery As Boolean = False
    Public Sub New()
        ' Any exception raised while reading or converting the "DataLogEntery" setting is
        ' swallowed, so a missing or non-boolean value leaves DatalogEntery at False.
        Try
            DatalogEntery = Convert.ToBoolean(GetSystemConfigurationValue("DataLogEntery"))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Convert.ToString turns Nothing into an empty string, and doubling each single quote lets the
    ''' text sit inside a '...' literal that the caller writes around it: it's becomes it''s.
    ''' Callers add the quotes themselves, and an N prefix where the column holds Unicode text.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Checks that the member number is not already used in the same shop. It never returns False:
    ''' a match raises an exception whose message names the code, and otherwise it returns True, so
    ''' callers must treat an exception as "not valid".
    ''' </summary>
    Public Function IsValidateForSave(ByVal ObjCustomer As Customer) As Boolean
        Try
            Dim strSQL As String
            ' ShopID goes in as a bare number while MemberNo is quoted and escaped, so the
            ' comparison against member_no is done on the text form of the number.
            strSQL = "select member_no from  tblMemberInfo where shop_id = " & ObjCustomer.Shop.ShopID & " And member_no ='" & SqlText(ObjCustomer.MemberNo) & "'"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows Then
                    Throw New Exception("Customer Code [ " & ObjCustomer.MemberNo & " ]  Already Exist at Selected Shop")
                End If
            End Using

            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Reports whether any row in tblDefShopEmployees still uses the given employee_type_id. A
    ''' match raises gstrMsgDependentRecordExist with the table name appended; no match returns
    ''' True.
    ''' </summary>
    Public Function IsValidateForDelete(ByVal objEmployeeType As EmployeeType) As Boolean
        Try
            Dim strSQL As String = "SELECT     *   FROM      tblDefShopEmployees  WHERE employee_type_id = '" & objEmployeeType.EmployeeTypeID & "'"

            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows Then
                    Throw New Exception(gstrMsgDependentRecordExist & " (tblDefShopEmployees)")
                End If
            End Using

            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Inserts a new member and all of its side records in one transaction. In order, it inserts
    ''' the member row and captures MemberID, optionally writes a card renewal row, bumps the shop's
    ''' last_membership_no, optionally writes the opening balance, posts the membership fee,
    ''' optionally creates and maps the GL account, and then writes the activity log. MemberID, set
    ''' from the first insert, is what every later step keys on.
    ''' </summary>
    Public Function Add(ByVal objCustomer As Customer) As Boolean
        Dim Conn As New SqlConnection(SQLHelper.CON_STR)
        Conn.Open()
        ' Conn.Open runs before the Try, so a failed open propagates with nothing to roll back.
        ' From here on, any exception undoes every insert and every log row written through trans.
        Dim trans As SqlTransaction = Conn.BeginTransaction

        Try
            Dim bolStatus As Boolean = False
            Dim strDimension As String = ""
            Dim strSQL As String

            Dim intDefaultAccount As Integer
            Dim intAccountRecordId As Integer
            Dim logDate As Date
            ' Only a value equal to "True" turns on the club-point column set; "False", any other
            ' text, an empty string or Nothing all leave bolStatus False. The same test is
            ' repeated in GetAll and Update.
            If GetSystemConfigurationValue("MemberClubPointSystemAvailable") IsNot Nothing AndAlso GetSystemConfigurationValue("MemberClubPointSystemAvailable") <> "" Then
                If GetSystemConfigurationValue("MemberClubPointSystemAvailable") = "True" Then
                    bolStatus = True
                ElseIf GetSystemConfigurationValue("MemberClubPointSystemAvailable") = "False" Then
                    bolStatus = False
                End If
            Else
                bolStatus = False
            End If
            If bolStatus Then

                ' Numeric fields such as MemberNo, MemberRefNo, FeeExemption, MemberTypeID,
                ' GroupID, CardDuplicateNO, CreditLimit and GlAccNumber are concatenated without
                ' quotes, so they must render as plain numbers. A CityAreaID or CityID of 0 or
                ' less becomes NULL. A DOB, anniversary or end date equal to #12:00:00 AM#, which
                ' is the default Date value, becomes NULL. AllowCredit maps to 0/1, and the
                ' trailing SELECT SCOPE_IDENTITY() returns the new member_id in the same batch.
                strSQL = "insert into tblMemberInfo(shop_id, member_no, member_ref_no, fee_exemption, " & _
                         " member_type_id, start_date, expiry_date, member_name, member_occupation, spouse_name, spouse_occupation, " & _
                         " house_address, block_address, street_address, City_Area_ID, City_ID, country, email, phone_Res, phone_Off, " & _
                         "  phone_Mobile, status, mailing_status, group_id, card_duplicate_no, comments, member_dob, member_anni, nic_no, gender, end_date,Member_Security_Code,allow_credit,credit_limit,gl_acc_member,cust_Address,family_code,alternate_card_no) " & _
                         " values(" & objCustomer.Shop.ShopID & "," & objCustomer.MemberNo & "," & objCustomer.MemberRefNo & "," & objCustomer.FeeExemption & "," & objCustomer.MemberTypeID & ",'" & Format(objCustomer.StartDate, "yyyy-MM-dd hh:mm:ss tt") & "','" & Format(objCustomer.ExpiryDate, "yyyy-MM-dd hh:mm:ss tt") & "',N'" & SqlText(objCustomer.MemberName) & "',N'" & SqlText(objCustomer.MemberOccupation) & "',N'" & SqlText(objCustomer.SpouseName) & "',N'" & SqlText(objCustomer.SpouseOccupation) & "','',N'" & SqlText(objCustomer.BlockAddress) & "',''," & IIf(objCustomer.CityArea.CityAreaID <= 0, "NULL", objCustomer.CityArea.CityAreaID) & ", " & IIf(objCustomer.CityArea.CityID <= 0, "NULL", objCustomer.CityArea.CityID) & ",N'" & SqlText(objCustomer.country) & "', '" & SqlText(objCustomer.Email) & "', '" & SqlText(objCustomer.PhoneRes) & "','" & SqlText(objCustomer.PhoneOff) & "','" & SqlText(objCustomer.PhoneMobile) & "','" & SqlText(objCustomer.status) & "','" & objCustomer.MailingStatus & "', " & objCustomer.GroupID & ", " & objCustomer.CardDuplicateNO & ",N'" & SqlText(objCustomer.Comments) & "'," & IIf(objCustomer.MemberDOB = #12:00:00 AM#, "NULL", "'" & Format(objCustomer.MemberDOB, "yyyy-MM-dd hh:mm:ss tt") & "'") & "," & IIf(objCustomer.MemberAnni = #12:00:00 AM#, "Null", "'" & Format(objCustomer.MemberAnni, "yyyy-MM-dd hh:mm:ss tt") & "'") & ",'" & SqlText(objCustomer.NICNo) & "','" & SqlText(objCustomer.Gender) & "'," & IIf(objCustomer.EndDate = #12:00:00 AM#, "Null", "'" & Format(objCustomer.EndDate, "yyyy-MM-dd hh:mm:ss tt") & "'") & ",'" & SqlText(objCustomer.MemberSecurityCode) & "'," & IIf(objCustomer.AllowCredit = False, 0, 1) & "," & objCustomer.CreditLimit & "," & objCustomer.GlAccNumber & ",N'" & SqlText(objCustomer.CustAddress) & "', '" & SqlText(objCustomer.FamilyCode) & "', '" & SqlText(objCustomer.AlternateCardNo) & "') " & _
                             "  SELECT SCOPE_IDENTITY() "

                ' The identity of the row just inserted becomes MemberID. The renewal row, the
                ' closing row, the fee posting, MapCustomer and the activity log reference all
                ' depend on this value.
                objCustomer.MemberID = SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing)

                ' This statement is only built, not sent to the server. It repeats the insert with
                ' member_id named explicitly, and it stays in strSQL for BuildSQLLog below when no
                ' renewal insert replaces it.
                strSQL = "insert into tblMemberInfo(member_id,shop_id, member_no, member_ref_no, fee_exemption, " & _
                         " member_type_id, start_date, expiry_date, member_name, member_occupation, spouse_name, spouse_occupation, " & _
                         " house_address, block_address, street_address, City_Area_ID, City_ID, country, email, phone_Res, phone_Off, " & _
                         "  phone_Mobile, status, mailing_status, group_id, card_duplicate_no, comments, member_dob, member_anni, nic_no, gender, end_date,Member_Security_Code,allow_credit,credit_limit,gl_acc_member,cust_Address,family_code,alternate_card_no) " & _
                         " values(" & objCustomer.MemberID & "," & objCustomer.Shop.ShopID & "," & objCustomer.MemberNo & "," & objCustomer.MemberRefNo & "," & objCustomer.FeeExemption & "," & objCustomer.MemberTypeID & ",'" & Format(objCustomer.StartDate, "yyyy-MM-dd hh:mm:ss tt") & "','" & Format(objCustomer.ExpiryDate, "yyyy-MM-dd hh:mm:ss tt") & "',N'" & SqlText(objCustomer.MemberName) & "',N'" & SqlText(objCustomer.MemberOccupation) & "',N'" & SqlText(objCustomer.SpouseName) & "',N'" & SqlText(objCustomer.SpouseOccupation) & "','',N'" & SqlText(objCustomer.BlockAddress) & "',''," & IIf(objCustomer.CityArea.CityAreaID <= 0, "NULL", objCustomer.CityArea.CityAreaID) & ", " & IIf(objCustomer.CityArea.CityID <= 0, "NULL", objCustomer.CityArea.CityID) & ",N'" & SqlText(objCustomer.country) & "', '" & SqlText(objCustomer.Email) & "', '" & SqlText(objCustomer.PhoneRes) & "','" & SqlText(objCustomer.PhoneOff) & "','" & SqlText(objCustomer.PhoneMobile) & "','" & SqlText(objCustomer.status) & "','" & objCustomer.MailingStatus & "', " & objCustomer.GroupID & ", " & objCustomer.CardDuplicateNO & ",N'" & SqlText(objCustomer.Comments) & "'," & IIf(objCustomer.MemberDOB = #12:00:00 AM#, "NULL", "'" & Format(objCustomer.MemberDOB, "yyyy-MM-dd hh:mm:ss tt") & "'") & "," & IIf(objCustomer.MemberAnni = #12:00:00 AM#, "Null", "'" & Format(objCustomer.MemberAnni, "yyyy-MM-dd hh:mm:ss tt") & "'") & ",'" & SqlText(objCustomer.NICNo) & "','" & SqlText(objCustomer.Gender) & "'," & IIf(objCustomer.EndDate = #12:00:00 AM#, "Null", "'" & Format(objCustomer.EndDate, "yyyy-MM-dd hh:mm:ss tt") & "'") & ",'" & SqlText(objCustomer.MemberSecurityCode) & "'," & IIf(objCustomer.AllowCredit = False, 0, 1) & "," & objCustomer.CreditLimit & "," & objCustomer.GlAccNumber & ",N'" & SqlText(objCustomer.CustAddress) & "', " & objCustomer.FamilyCode & ", " & objCustomer.AlternateCardNo & ") "

                ' For a renewal, CardRenewReason is stored as Prev_card_status_id and PrevCard_id
                ' is NULL. Renewal_Date is the current local time in invariant yyyy-MM-ddTHH:mm:ss
                ' form when RenewDate is unset; otherwise RenewDate is formatted dd-MMM-yyyy hh:m
                ' tt and passed through convert(datetime, ..., 108). Creation and modification
                ' dates are both set to now.
                If objCustomer.ReNewCard Then
                    strSQL = "INSERT INTO tblDefMemberCardRenewal (Customer_id,shop_id,Prev_card_status_id,PrevCard_id,Renewal_Date,Remarks,Creation_date,Modification_date)" & _
                             "VALUES (" & objCustomer.MemberID & "," & objCustomer.Shop.ShopID & "," & objCustomer.CardRenewReason & ", Null, " & IIf(objCustomer.RenewDate = #12:00:00 AM#, "'" & Date.Now.ToString("yyyy-MM-dd\THH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "'", " convert(datetime,'" & Format(objCustomer.RenewDate, "dd-MMM-yyyy hh:m tt") & "',108)  ") & ",'" & SqlText(objCustomer.RenewRemarks) & "', '" & Date.Now.ToString("yyyy-MM-dd\THH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "',' " & Date.Now.ToString("yyyy-MM-dd\THH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "' )"
                    SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing)
                End If
            Else
                ' Same insert without the club-point columns family_code and alternate_card_no.
                ' All other value rules (NULL for unset dates and non-positive city ids, 0/1 for
                ' AllowCredit, SCOPE_IDENTITY read-back) are identical.
                strSQL = "insert into tblMemberInfo(shop_id, member_no, member_ref_no, fee_exemption, " & _
                         " member_type_id, start_date, expiry_date, member_name, member_occupation, spouse_name, spouse_occupation, " & _
                         " house_address, block_address, street_address, City_Area_ID, City_ID, country, email, phone_Res, phone_Off, " & _
                         "  phone_Mobile, status, mailing_status, group_id, card_duplicate_no, comments, member_dob, member_anni, nic_no, gender, end_date,Member_Security_Code,allow_credit,credit_limit,gl_acc_member,cust_Address) " & _
                         " values(" & objCustomer.Shop.ShopID & "," & objCustomer.MemberNo & "," & objCustomer.MemberRefNo & "," & objCustomer.FeeExemption & "," & objCustomer.MemberTypeID & ",'" & Format(objCustomer.StartDate, "yyyy-MM-dd hh:mm:ss tt") & "','" & Format(objCustomer.ExpiryDate, "yyyy-MM-dd hh:mm:ss tt") & "',N'" & SqlText(objCustomer.MemberName) & "',N'" & SqlText(objCustomer.MemberOccupation) & "',N'" & SqlText(objCustomer.SpouseName) & "',N'" & SqlText(objCustomer.SpouseOccupation) & "','',N'" & SqlText(objCustomer.BlockAddress) & "',''," & IIf(objCustomer.CityArea.CityAreaID <= 0, "NULL", objCustomer.CityArea.CityAreaID) & ", " & IIf(objCustomer.CityArea.CityID <= 0, "NULL", objCustomer.CityArea.CityID) & ",N'" & SqlText(objCustomer.country) & "', '" & SqlText(objCustomer.Email) & "', '" & SqlText(objCustomer.PhoneRes) & "','" & SqlText(objCustomer.PhoneOff) & "','" & SqlText(objCustomer.PhoneMobile) & "','" & SqlText(objCustomer.status) & "','" & objCustomer.MailingStatus & "', " & objCustomer.GroupID & ", " & objCustomer.CardDuplicateNO & ",N'" & SqlText(objCustomer.Comments) & "'," & IIf(objCustomer.MemberDOB = #12:00:00 AM#, "NULL", "'" & Format(objCustomer.MemberDOB, "yyyy-MM-dd hh:mm:ss tt") & "'") & "," & IIf(objCustomer.MemberAnni = #12:00:00 AM#, "Null", "'" & Format(objCustomer.MemberAnni, "yyyy-MM-dd hh:mm:ss tt") & "'") & ",'" & SqlText(objCustomer.NICNo) & "','" & SqlText(objCustomer.Gender) & "'," & IIf(objCustomer.EndDate = #12:00:00 AM#, "Null", "'" & Format(objCustomer.EndDate, "yyyy-MM-dd hh:mm:ss tt") & "'") & ",'" & SqlText(objCustomer.MemberSecurityCode) & "'," & IIf(objCustomer.AllowCredit = False, 0, 1) & "," & objCustomer.CreditLimit & "," & objCustomer.GlAccNumber & ",N'" & SqlText(objCustomer.CustAddress) & "') " &
                              "  SELECT SCOPE_IDENTITY() "

                objCustomer.MemberID = SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing)

                strSQL = "insert into tblMemberInfo(member_id,shop_id, member_no, member_ref_no, fee_exemption, " & _
                         " member_type_id, start_date, expiry_date, member_name, member_occupation, spouse_name, spouse_occupation, " & _
                         " house_address, block_address, street_address, City_Area_ID, City_ID, country, email, phone_Res, phone_Off, " & _
                         "  phone_Mobile, status, mailing_status, group_id, card_duplicate_no, comments, member_dob, member_anni, nic_no, gender, end_date,Member_Security_Code,allow_credit,credit_limit,gl_acc_member,cust_Address) " & _
                         " values(" & objCustomer.MemberID & "," & objCustomer.Shop.ShopID & "," & objCustomer.MemberNo & "," & objCustomer.MemberRefNo & "," & objCustomer.FeeExemption & "," & objCustomer.MemberTypeID & ",'" & Format(objCustomer.StartDate, "yyyy-MM-dd hh:mm:ss tt") & "','" & Format(objCustomer.ExpiryDate, "yyyy-MM-dd hh:mm:ss tt") & "',N'" & SqlText(objCustomer.MemberName) & "',N'" & SqlText(objCustomer.MemberOccupation) & "',N'" & SqlText(objCustomer.SpouseName) & "',N'" & SqlText(objCustomer.SpouseOccupation) & "','',N'" & SqlText(objCustomer.BlockAddress) & "',''," & IIf(objCustomer.CityArea.CityAreaID <= 0, "NULL", objCustomer.CityArea.CityAreaID) & ", " & IIf(objCustomer.CityArea.CityID <= 0, "NULL", objCustomer.CityArea.CityID) & ",N'" & SqlText(objCustomer.country) & "', '" & SqlText(objCustomer.Email) & "', '" & SqlText(objCustomer.PhoneRes) & "','" & SqlText(objCustomer.PhoneOff) & "','" & SqlText(objCustomer.PhoneMobile) & "','" & SqlText(objCustomer.status) & "','" & objCustomer.MailingStatus & "', " & objCustomer.GroupID & ", " & objCustomer.CardDuplicateNO & ",N'" & SqlText(objCustomer.Comments) & "'," & IIf(objCustomer.MemberDOB = #12:00:00 AM#, "NULL", "'" & Format(objCustomer.MemberDOB, "yyyy-MM-dd hh:mm:ss tt") & "'") & "," & IIf(objCustomer.MemberAnni = #12:00:00 AM#, "Null", "'" & Format(objCustomer.MemberAnni, "yyyy-MM-dd hh:mm:ss tt") & "'") & ",'" & SqlText(objCustomer.NICNo) & "','" & SqlText(objCustomer.Gender) & "'," & IIf(objCustomer.EndDate = #12:00:00 AM#, "Null", "'" & Format(objCustomer.EndDate, "yyyy-MM-dd hh:mm:ss tt") & "'") & ",'" & SqlText(objCustomer.MemberSecurityCode) & "'," & IIf(objCustomer.AllowCredit = False, 0, 1) & "," & objCustomer.CreditLimit & "," & objCustomer.GlAccNumber & ",N'" & SqlText(objCustomer.CustAddress) & "') "

            End If

            ' The ActivityLog object on the Customer is reused for every log call, so each step
            ' overwrites SQLType, TableName and SQL before calling BuildSQLLog. Passing trans
            ' makes each log row commit or roll back together with the data.
            objCustomer.ActivityLog.SQLType = "INSERT"
            objCustomer.ActivityLog.TableName = "tblMemberInfo"
            objCustomer.ActivityLog.SQL = strSQL
            BuildSQLLog(objCustomer.ActivityLog, trans)

            ' The counter is bumped relatively, so it rises by exactly one per Add regardless of
            ' the MemberNo used; for example, 41 becomes 42. AddBulkCardInfo instead sets it to an
            ' absolute value.
            strSQL = "update  tbldefshops  set last_membership_no =last_membership_no + 1  where shop_id = " & objCustomer.Shop.ShopID
            SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing)

            objCustomer.ActivityLog.SQLType = "Update"
            objCustomer.ActivityLog.TableName = "tbldefshops"
            objCustomer.ActivityLog.SQL = strSQL
            BuildSQLLog(objCustomer.ActivityLog, trans)

            ' OpeningDate supplies both closing_date and transcation_time of the opening-balance
            ' row.
            logDate = objCustomer.OpeningDate

            ' Only credit-enabled members get an opening row in tblMemberClosing.
            ' GetOpeningBalance and GetOpeningDate later read the row with the smallest
            ' member_closing_id for the member and shop.
            If objCustomer.AllowCredit Then
                If DatalogEntery = False Then
                    strSQL = "insert into tblMemberClosing (member_id, shop_id , closing_date, closing_balance,transcation_time) " & _
                             "values (" & objCustomer.MemberID & "," & objCustomer.Shop.ShopID & ",'" & Format(logDate, "yyyy-MM-dd hh:mm:ss tt") & "'," & objCustomer.OpeningBalance & ", '" & Format(logDate, "yyyy-MM-dd hh:mm:ss tt") & "') Select SCOPE_IDENTITY()"
                    intAccountRecordId = SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing)
                Else
                    Dim rep As New DALReports
                    ' The value GetMaxID returns inside this transaction is written as
                    ' member_closing_id, because with DatalogEntery set the key is supplied rather
                    ' than generated.
                    Dim RecId As Integer = rep.GetMaxID("tblMemberClosing", "member_closing_id", objCustomer.Shop.ShopID, trans)
                    strSQL = "insert into tblMemberClosing (member_closing_id,member_id, shop_id , closing_date, closing_balance,transcation_time) values (" & RecId & "," & objCustomer.MemberID & "," & objCustomer.Shop.ShopID & ",'" & Format(logDate, "yyyy-MM-dd hh:mm:ss tt") & "'," & objCustomer.OpeningBalance & ", '" & Format(logDate, "yyyy-MM-dd hh:mm:ss tt") & "')"
                    SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)
                End If

                objCustomer.ActivityLog.SQLType = "insert"
                objCustomer.ActivityLog.TableName = "tblMemberClosing"
                objCustomer.ActivityLog.SQL = strSQL
                BuildSQLLog(objCustomer.ActivityLog, trans)
            End If
            ' Posts the membership fee to tblaccounttransactions and raises the shop's accumulated
            ' balance. Its Boolean result is not checked; an exception thrown inside it reaches
            ' the catches below and rolls back the whole member.
            Dim Result As Boolean = funcSaveMemberAccountInfo(objCustomer, trans)
            ' AndAlso means integrated_with_gl is only decrypted when the decrypted Version equals
            ' 1. Both must hold, and IsAutoCreateCusSuppinGL must convert to True, before a GL
            ' account is created.
            If Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("Version"), "f") = 1 AndAlso CType(Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("integrated_with_gl"), "f"), Boolean) Then
                If System.Convert.ToBoolean(GetSystemConfigurationValue("IsAutoCreateCusSuppinGL")) Then
                    ' SaveCustomerInGL stores the new GL detail id in GlAccNumber, and MapCustomer
                    ' then writes that number into the member row inserted above. MapCustomer has
                    ' to come second because it reads the GlAccNumber that SaveCustomerInGL sets.
                    Dim res As Boolean = SaveCustomerInGL(objCustomer, trans)
                    Dim res1 As Boolean = MapCustomer(objCustomer, trans)
                End If

            End If
            ' One activity entry per save, keyed on the new MemberID and written last, so it
            ' exists only if every earlier step succeeded.
            objCustomer.ActivityLog.FormAction = "Save"
            objCustomer.ActivityLog.LogRef = objCustomer.MemberID
            objCustomer.ActivityLog.RefType = "Customer ID"
            BuildActivityLog(objCustomer.ActivityLog, trans)
            trans.Commit()
            Return True
        Catch ex As SqlException

            ' Both handlers undo everything done through trans before rethrowing. Finally then
            ' closes the connection on both the commit and rollback paths.
            trans.Rollback()
            Throw ex
        Catch ex As Exception

            trans.Rollback()
            Throw ex
        Finally
            Conn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Inserts a batch of members, each already carrying its MemberNo, with a reduced column set in
    ''' one transaction. Start and expiry dates are formatted dd/MMM/yyyy. CityAreaID and CityID are
    ''' written as given, with no NULL mapping, and an EndDate equal to DateTime.MinValue becomes
    ''' Null. After all inserts, each shop's last_membership_no is set from the members' numbers,
    ''' and a single activity entry records the range of new ids.
    ''' </summary>
    Public Function AddBulkCardInfo(ByVal objCustomer As List(Of Customer)) As Boolean
        Dim Conn As New SqlConnection(SQLHelper.CON_STR)
        Conn.Open()
        Dim MemberId As Integer
        Dim objLogData As Customer
        Dim inserted As Integer
        Dim trans As SqlTransaction = Conn.BeginTransaction

        Try

            Dim strSQL As String
            Dim AccountRecordIds As String = String.Empty
            Dim intAccountRecordId As Integer
            Dim objdataCust As Customer


            For Each objdataCust In objCustomer
                ' DatalogEntery picks how member_id is obtained: generated and read back with
                ' @@Identity, or taken from GetMaxID and written explicitly.
                If DatalogEntery = False Then

                    ' MailingStatus, GroupID and CardDuplicateNO are concatenated as bare numbers.
                    ' member_name has no N prefix, unlike in Add, and a set EndDate goes in using
                    ' the default Date-to-string conversion.
                    strSQL = "insert into tblMemberInfo(shop_id, member_no,member_type_id, start_date, expiry_date, member_name, City_Area_ID, City_ID, country,status, mailing_status, group_id, card_duplicate_no, end_date,Member_Security_Code) " & _
                           " values(" & objdataCust.Shop.ShopID & "," & objdataCust.MemberNo & "," & objdataCust.MemberTypeID & ",'" & Format(objdataCust.StartDate, "dd/MMM/yyyy") & "','" & Format(objdataCust.ExpiryDate, "dd/MMM/yyyy") & "','" & SqlText(objdataCust.MemberName) & "'," & "" & objdataCust.CityArea.CityAreaID & "," & objdataCust.CityArea.CityID & ",'" & SqlText(objdataCust.country) & "','" & SqlText(objdataCust.status) & "'," & objdataCust.MailingStatus & "," & objdataCust.GroupID & "," & " " & objdataCust.CardDuplicateNO & "," & IIf(objdataCust.EndDate = System.DateTime.MinValue, "Null", "'" & objdataCust.EndDate & "'") & ", '" & SqlText(objdataCust.MemberSecurityCode) & "')"
                    strSQL = strSQL & "  Select @@Identity"
                    intAccountRecordId = Convert.ToInt32(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing))
                Else
                    Dim rep As New DALReports
                    intAccountRecordId = rep.GetMaxID("tblMemberInfo", "member_id", objdataCust.Shop.ShopID, trans)
                    strSQL = "insert into tblMemberInfo(member_id,shop_id, member_no,member_type_id, start_date, expiry_date, member_name, City_Area_ID, City_ID, country,status, mailing_status, group_id, card_duplicate_no, end_date,Member_Security_Code) " & _
                           " values(" & intAccountRecordId & "," & objdataCust.Shop.ShopID & "," & objdataCust.MemberNo & "," & objdataCust.MemberTypeID & ",'" & Format(objdataCust.StartDate, "dd/MMM/yyyy") & "','" & Format(objdataCust.ExpiryDate, "dd/MMM/yyyy") & "','" & SqlText(objdataCust.MemberName) & "'," & "" & objdataCust.CityArea.CityAreaID & "," & objdataCust.CityArea.CityID & ",'" & SqlText(objdataCust.country) & "','" & SqlText(objdataCust.status) & "'," & objdataCust.MailingStatus & "," & objdataCust.GroupID & "," & " " & objdataCust.CardDuplicateNO & "," & IIf(objdataCust.EndDate = System.DateTime.MinValue, "Null", "'" & objdataCust.EndDate & "'") & ", '" & SqlText(objdataCust.MemberSecurityCode) & "')"
                    SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL, Nothing, 0)
                End If
                objdataCust.ActivityLog.SQLType = "INSERT"
                objdataCust.ActivityLog.TableName = "tblMemberInfo"
                objdataCust.ActivityLog.SQL = strSQL
                BuildSQLLog(objdataCust.ActivityLog, trans)
                ' Builds a list such as "101,102,103," and the trailing comma is removed right
                ' after the loop.
                AccountRecordIds += intAccountRecordId.ToString + ","
            Next

            If AccountRecordIds.Length > 0 Then
                AccountRecordIds = AccountRecordIds.Remove(AccountRecordIds.Length - 1, 1)
            End If

            Try
                ' Turns "101,102,103" into "101 to 103" by taking the text before the first comma
                ' and after the last. For a single id or an empty list, InStr returns 0, Mid gets
                ' a negative length and raises, and the catch leaves the string unchanged.
                AccountRecordIds = Mid(AccountRecordIds, 1, InStr(AccountRecordIds, ",") - 1) & " to " & Mid(AccountRecordIds, InStrRev(AccountRecordIds, ",") + 1, AccountRecordIds.Length)
            Catch ex As Exception

            End Try

            ' Ensures only one activity entry is written per batch, taken from the first
            ' customer's ActivityLog and carrying the whole id range.
            Dim counter As Integer = 0

            For Each objLogData In objCustomer
                ' Sets the counter to that member's number plus one, not to a relative increment.
                ' For members 50, 51 and 52 of one shop it is set to 51, 52 and then 53, so the
                ' final value comes from the last item of each shop in list order.
                strSQL = "update  tbldefshops  set last_membership_no =" & objLogData.MemberNo + 1 & " where shop_id = " & objLogData.Shop.ShopID

                SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL, Nothing)

                objLogData.ActivityLog.SQLType = "Update"
                objLogData.ActivityLog.TableName = "tbldefshops"
                objLogData.ActivityLog.SQL = strSQL
                BuildSQLLog(objLogData.ActivityLog, trans)

                counter = counter + 1
                If counter = 1 Then
                    objLogData.ActivityLog.FormAction = "Save"
                    objLogData.ActivityLog.LogRef = AccountRecordIds
                    objLogData.ActivityLog.RefType = "Customer IDs"
                    BuildActivityLog(objLogData.ActivityLog, trans)
                End If

            Next

            trans.Commit()
            Return True
        Catch ex As SqlException

            trans.Rollback()
            Throw ex
        Catch ex As Exception

            trans.Rollback()
            Throw ex
        Finally
            Conn.Close()
        End Try

    End Function


    ''' <summary>
    ''' Copies the fee settings from tblMushroomCommon onto the Customer. With several rows, the
    ''' last one read wins; with none, EndDate becomes now, MmebershipFee 0, and RenewFee is left as
    ''' it was. A NULL in any read column makes the Convert call raise. The method always returns
    ''' True.
    ''' </summary>
    Public Function GetMemberFeeInfo(ByVal ObjCustomer As Customer) As Boolean
        Try
            Dim sql As String
            sql = "SELECT membership_card_expiry, membership_fee, renewal_fee FROM tblMushroomCommon"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sql, Nothing)
                If dr.HasRows Then
                    While dr.Read()
                        ObjCustomer.EndDate = Convert.ToDateTime(dr.Item("membership_card_expiry"))
                        ObjCustomer.RenewFee = Convert.ToDouble(dr.Item("renewal_fee"))
                        ObjCustomer.MmebershipFee = Convert.ToDouble(dr.Item("membership_fee"))
                    End While
                Else
                    ObjCustomer.EndDate = Date.Now
                    ObjCustomer.MmebershipFee = 0
                End If
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as GetMemberFeeInfo, but it leaves EndDate alone and only sets the two fee
    ''' values, with MmebershipFee 0 when the table is empty.
    ''' </summary>
    Public Function GetMemberFeeInfoForCustHelp(ByVal ObjCustomer As Customer) As Boolean
        Try
            Dim sql As String
            sql = "SELECT membership_card_expiry, membership_fee, renewal_fee FROM tblMushroomCommon"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sql, Nothing)
                If dr.HasRows Then
                    While dr.Read()
                        ObjCustomer.RenewFee = Convert.ToDouble(dr.Item("renewal_fee"))
                        ObjCustomer.MmebershipFee = Convert.ToDouble(dr.Item("membership_fee"))
                    End While
                Else
                    ObjCustomer.MmebershipFee = 0
                End If
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Looks up the referring member by member_no alone, across all shops. No match returns False
    ''' with the Customer untouched. If the number exists in several shops, the name and phone come
    ''' from the last row read.
    ''' </summary>
    Public Function GetReferencesInfo(ByVal ObjCustomer As Customer) As Boolean
        Try
            Dim sql As String
            sql = "SELECT member_no, member_name, phone_Res  From tblMemberInfo  Where (member_no ='" & SqlText(ObjCustomer.MemberRefNo) & "')"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sql, Nothing)
                If dr.HasRows Then
                    While dr.Read()
                        ObjCustomer.CustomerRefName = Convert.ToString(dr.Item("member_name"))
                        ObjCustomer.RefPhoneRes = Convert.ToString(dr.Item("phone_Res"))
                    End While
                Else
                    Return False
                End If
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns members as a DataTable named from EnumHashTableKeyConstants.Customer. WhereClause,
    ''' and SubClause in the club-point branch, are appended verbatim after the joins, so callers
    ''' must supply their own leading space and WHERE or AND keywords. The non-club-point branch
    ''' ignores SubClause and omits the Family Code and Alternate Card No columns.
    ''' </summary>
    Public Function GetAll(Optional ByVal WhereClause As String = "", Optional ByVal SubClause As String = "") As DataTable
        Dim ad As SqlDataAdapter

        Try
            Dim bolStatus As Boolean = False
            If GetSystemConfigurationValue("MemberClubPointSystemAvailable") IsNot Nothing AndAlso GetSystemConfigurationValue("MemberClubPointSystemAvailable") <> "" Then
                If GetSystemConfigurationValue("MemberClubPointSystemAvailable") = "True" Then
                    bolStatus = True
                ElseIf GetSystemConfigurationValue("MemberClubPointSystemAvailable") = "False" Then
                    bolStatus = False
                End If
            Else
                bolStatus = False
            End If
            Dim strSQL As String
            If bolStatus Then
                ' Customer No is built from the three-digit shop code, the six-digit member
                ' number, the percentage code and the two-digit card duplicate number. Shop code
                ' '7', member 42, code 10 and duplicate 1 give 007-000042-10-01. RIGHT keeps only
                ' the last digits, so longer values are cut from the left.
                strSQL = "select tblMemberInfo.member_id [Member Id],RIGHT('000' + tblDefShops.ShopMembershipCode ,3) + '-' + RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) + '-' + CONVERT(varchar(2), tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2) AS [Customer No], tblMemberInfo.member_no [Member No], tblDefShops.ShopMembershipCode as [Shop Code],tblMemberInfo.member_name [Member Name],tblMemberInfo.spouse_name [Spouse Name],tblMemberInfo.shop_id [Shop Id]," & _
              "tblMemberInfo.member_ref_no [Member Ref No],tblMemberInfo.fee_exemption [Fee Exemption], tblMemberInfo.member_type_id [Member Type Id],tblMemberInfo.start_date [Start date],tblMemberInfo.expiry_date [Expiry Date]," & _
                      "tblMemberInfo.member_occupation [Member Occupation],tblMemberInfo.spouse_occupation [Spouse Occupation], " & _
                      " tblMemberInfo.house_address [House Address],tblMemberInfo.block_address [Block Address],tblMemberInfo.street_address [Street Address],tblMemberInfo.city_ID [City Id],tblMemberInfo.City_Area_ID [City Area Id]," & _
              "tblMemberInfo.country,email [Country Email], tblMemberInfo.phone_Res [Phone Res],tblMemberInfo.phone_Off [Phone Off], tblMemberInfo.phone_Mobile [Phone Mobile],tblMemberInfo.status [Status],tblMemberInfo.mailing_status [Mailing Status]," & _
              "tblMemberInfo.group_id [Group Id],tblMemberInfo.card_duplicate_no [Card Duplicate No],tblMemberInfo.comments [Comments], tblMemberInfo.member_dob [Member Dob],tblMemberInfo.member_anni [Member Anni]," & _
              "tblMemberInfo.nic_no [NIC No],tblMemberInfo.gender [Gender],tblMemberInfo.end_date [End Date],tblMemberInfo.Member_Security_Code [Member Security Code],tblMemberInfo.credit_limit [Credit Limit],tblMemberInfo.allow_credit [Allow Credit]," & _
              "tblMemberInfo.cust_Address [Cust Address], tblMemberInfo.member_redemption_shop_id [Member Redemption Sop ID],tblMemberInfo.gl_acc_member [GL Account No],tblMemberInfo.family_code [Family Code],tblMemberInfo.alternate_card_no [Alternate Card No] from tblMemberInfo INNER JOIN tblDefShops ON tblMemberInfo.shop_id = tblDefShops.shop_id " & _
                        " INNER JOIN tblDefMemberTypes ON tblMemberInfo.member_type_id = tblDefMemberTypes.member_type_id "

                ' SubClause is placed before WhereClause, so a join or extra condition passed in
                ' SubClause must fit between the INNER JOINs and the WHERE text.
                strSQL = strSQL & SubClause
                strSQL = strSQL & WhereClause
                ad = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Else
                ' Same select list as the club-point branch up to GL Account No, with Family Code
                ' and Alternate Card No left out.
                strSQL = "select tblMemberInfo.member_id [Member Id],RIGHT('000' + tblDefShops.ShopMembershipCode ,3) + '-' + RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) + '-' + CONVERT(varchar(2), tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2) AS [Customer No], tblMemberInfo.member_no [Member No], tblDefShops.ShopMembershipCode as [Shop Code],tblMemberInfo.member_name [Member Name],tblMemberInfo.spouse_name [Spouse Name],tblMemberInfo.shop_id [Shop Id]," & _
              "tblMemberInfo.member_ref_no [Member Ref No],tblMemberInfo.fee_exemption [Fee Exemption], tblMemberInfo.member_type_id [Member Type Id],tblMemberInfo.start_date [Start date],tblMemberInfo.expiry_date [Expiry Date]," & _
                       "tblMemberInfo.member_occupation [Member Occupation],tblMemberInfo.spouse_occupation [Spouse Occupation], " & _
                       " tblMemberInfo.house_address [House Address],tblMemberInfo.block_address [Block Address],tblMemberInfo.street_address [Street Address],tblMemberInfo.city_ID [City Id],tblMemberInfo.City_Area_ID [City Area Id]," & _
              "tblMemberInfo.country,email [Country Email], tblMemberInfo.phone_Res [Phone Res],tblMemberInfo.phone_Off [Phone Off], tblMemberInfo.phone_Mobile [Phone Mobile],tblMemberInfo.status [Status],tblMemberInfo.mailing_status [Mailing Status]," & _
              "tblMemberInfo.group_id [Group Id],tblMemberInfo.card_duplicate_no [Card Duplicate No],tblMemberInfo.comments [Comments], tblMemberInfo.member_dob [Member Dob],tblMemberInfo.member_anni [Member Anni]," & _
              "tblMemberInfo.nic_no [NIC No],tblMemberInfo.gender [Gender],tblMemberInfo.end_date [End Date],tblMemberInfo.Member_Security_Code [Member Security Code],tblMemberInfo.credit_limit [Credit Limit],tblMemberInfo.allow_credit [Allow Credit]," & _
              "tblMemberInfo.cust_Address [Cust Address], tblMemberInfo.member_redemption_shop_id [Member Redemption Sop ID],tblMemberInfo.gl_acc_member [GL Account No] from tblMemberInfo INNER JOIN tblDefShops ON tblMemberInfo.shop_id = tblDefShops.shop_id " & _
                        " INNER JOIN tblDefMemberTypes ON tblMemberInfo.member_type_id = tblDefMemberTypes.member_type_id"

                strSQL = strSQL & WhereClause
                ad = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            End If

            Dim dt As New DataTable(EnumHashTableKeyConstants.Customer.ToString())
            ad.Fill(dt)
            Return dt
        Catch sqlex As SqlException

            Throw sqlex
        Catch ex As Exception

            Throw ex
        Finally
            ad = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Finds a member whose zero-padded "member-duplicate" pair equals CustomerCode; for example,
    ''' "000042-01" matches member_no 42 with card_duplicate_no 1 in any shop. With
    ''' IsMembershipSecurity equal to "True", it returns shop-member-duplicate with the security
    ''' code appended directly, such as 007-000042-01X9. Otherwise it returns the form with the
    ''' percentage code, 007-000042-10-01. Several matches return the last row; none returns "".
    ''' </summary>
    Public Function GetPrevCustomerCode(ByVal CustomerCode As String) As String
        Try
            Dim Str As String

            Dim strSQL As String
            If IIf(GetSystemConfigurationValue("IsMembershipSecurity") = "True", True, False) = True Then
                strSQL = " SELECT RIGHT('000' + tbldefshops.ShopMembershipCode, 3) + '-' + " & _
           "  RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) + '-' + " & _
           "  RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2) + " & _
           " Isnull(tblMemberInfo.Member_Security_Code,'') AS [Customer No] " & _
               " FROM  tblMemberInfo INNER JOIN  tblDefShops ON tblMemberInfo.shop_id = tblDefShops.shop_id  " & _
               " INNER JOIN  tblDefMemberTypes ON tblMemberInfo.member_type_id = tblDefMemberTypes.member_type_id  " & _
               "Where RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) + '-' + " & _
           "  RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2) = @CustomerCode"

            Else
                strSQL = "SELECT RIGHT('000' + tblDefShops.ShopMembershipCode, 3) + '-' + RIGHT('000000' + CONVERT(varchar(6),  " & _
                       " tblMemberInfo.member_no), 6) + '-' + CONVERT(varchar(2), tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2),  " & _
                       " tblMemberInfo.card_duplicate_no), 2) AS [Customer No] FROM  tblMemberInfo INNER JOIN  tblDefShops ON tblMemberInfo.shop_id = tblDefShops.shop_id" & _
                       " INNER JOIN  tblDefMemberTypes ON tblMemberInfo.member_type_id = tblDefMemberTypes.member_type_id " & _
                       " Where RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) + '-' +  RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2)= @CustomerCode"
            End If
            Dim prmCustomerCode As New SqlParameter("@CustomerCode", SqlDbType.NVarChar)
            ' Nothing becomes an empty string. Every composite compared against it contains a
            ' hyphen, so no row can match, and the method returns "".
            prmCustomerCode.Value = If(CustomerCode, "")
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, New SqlParameter() {prmCustomerCode})
                If dr.HasRows Then
                    While dr.Read()
                        Str = dr("Customer No").ToString()
                    End While
                Else
                    Str = ""
                End If
            End Using
            Return Str
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Lists members with their phones, area, city and address for blocking mail. The Block column
    ''' is true where mailing_status is 0, matching Update_MailingStatus, which writes 0 for a True
    ''' flag.
    ''' </summary>
    Public Function GetAllFor_MemberAddressBlock(ByVal objModal As Customer) As DataTable
        Dim ad As SqlDataAdapter
        Dim clause As String = ""
        Try
            Dim strSQL As String = "SELECT tblMemberInfo.member_id [Member Id],tblMemberInfo.shop_id [shop Id],CASE WHEN  mailing_status = 0 THEN convert(bit,1) ELSE convert(bit,0) END [Block],tblMemberInfo.member_no [Member No],tblMemberInfo.member_name [Member Name]," &
                                    " tblMemberInfo.spouse_name [Spouse Name],  tblMemberInfo.phone_Res [Phone Residance], tblMemberInfo.phone_Off [Phone Office],  " & _
                                    " tblMemberInfo.phone_Mobile [Phone Mobile], tblDefCityAreas.field_name AS  [Area], tblDefCities.field_name AS [City],tblMemberInfo.Cust_address [Address] " & _
                                    "FROM tblMemberInfo  LEFT OUTER JOIN tblDefCities ON tblMemberInfo.city_ID = tblDefCities.city_id LEFT OUTER JOIN  tblDefCityAreas  ON tblMemberInfo.City_Area_ID = tblDefCityAreas.City_Area_ID"


            ' SingleSearch always filters by shop. It adds member_id only when MemberID is
            ' non-zero, and mailing_status only when MailingStatus is 0 or more, so a negative
            ' MailingStatus leaves mail status unfiltered.
            If objModal.SingleSearch = True Then
                clause = " WHERE tblmemberinfo.shop_id= " & objModal.Shop.ShopID & ""
                If objModal.MemberID <> 0 Then
                    clause = clause + " and tblmemberinfo.member_id = " & objModal.MemberID & ""
                End If
                If objModal.MailingStatus >= 0 Then
                    clause = clause + " and mailing_status =" & objModal.MailingStatus & ""
                End If
            ElseIf objModal.SingleSearch = False Then

                ' Each non-empty search field replaces clause instead of adding to it, so only the
                ' last non-empty one counts, in this order of precedence: PhoneRes, then PhoneOff,
                ' then CustAddress, then MemberName. ExactValue picks equality or a contains LIKE.
                ' With every field empty, no WHERE is added and all members are returned.
                If objModal.MemberName.Length > 0 AndAlso objModal.ExactValue = True Then
                    clause = " where tblMemberInfo.member_name= @MemberName"
                ElseIf objModal.MemberName.Length > 0 AndAlso objModal.ExactValue = False Then
                    clause = " where tblMemberInfo.member_name  like  N'%' + @MemberName + N'%'"
                End If

                If objModal.CustAddress.Length > 0 AndAlso objModal.ExactValue = True Then
                    clause = " where tblMemberInfo.Cust_address= @CustAddress"
                ElseIf objModal.CustAddress.Length > 0 AndAlso objModal.ExactValue = False Then
                    clause = " where tblMemberInfo.Cust_address like  N'%' + @CustAddress + N'%'"
                End If

                If objModal.PhoneOff.Length > 0 AndAlso objModal.ExactValue = True Then
                    clause = " where tblMemberInfo.phone_Off = @PhoneOff"
                ElseIf objModal.PhoneOff.Length > 0 AndAlso objModal.ExactValue = False Then
                    clause = " where tblMemberInfo.phone_Off  like  '%' + @PhoneOff + '%'"
                End If

                If objModal.PhoneRes.Length > 0 AndAlso objModal.ExactValue = True Then
                    clause = " where tblMemberInfo.phone_Res= @PhoneRes"
                ElseIf objModal.PhoneRes.Length > 0 AndAlso objModal.ExactValue = False Then
                    clause = " where tblMemberInfo.phone_Res like  '%' + @PhoneRes + '%'"
                End If
            End If

            strSQL = strSQL & clause

            ad = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            ' All four parameters are always added, with Nothing turned into an empty string. The
            ' query only uses the ones named in clause.
            ad.SelectCommand.Parameters.AddWithValue("@MemberName", If(objModal.MemberName, ""))
            ad.SelectCommand.Parameters.AddWithValue("@CustAddress", If(objModal.CustAddress, ""))
            ad.SelectCommand.Parameters.AddWithValue("@PhoneOff", If(objModal.PhoneOff, ""))
            ad.SelectCommand.Parameters.AddWithValue("@PhoneRes", If(objModal.PhoneRes, ""))
            Dim ds As New DataTable(EnumHashTableKeyConstants.Customer.ToString())
            ad.Fill(ds)
            Return ds
        Catch sqlex As SqlException
            Throw sqlex
        Catch ex As Exception
            Throw ex
        Finally
            ad = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds the card-printing list (DataTable "CustomerCardsPrinting") with a Print Card column
    ''' that starts false. Status shows 'Expired' for any row that has an end_date, and the member's
    ''' own status otherwise.
    ''' </summary>
    Public Function GetAll(ByVal ObjCustomer As Customer) As DataTable
        Dim ad As SqlDataAdapter
        '   strActiveStatus contains "Active". This should be changed carefully.
        Dim strActiveStatus As String = "Active"
        Dim clause As String = ""
        Try
            Dim strSQL As String
            ' Customer No here has no hyphen before the duplicate number, giving 007-000042-1001.
            ' Member No String pads member_no to six digits through the CASE on its length, giving
            ' 000042-10-01, and is also used in the ORDER BY. A member_no longer than six digits
            ' is left unpadded.
            strSQL = "SELECT tblMemberInfo.member_id as [Member Id]," & _
                     "RIGHT('000' + tblDefShops.ShopMembershipCode ,3) + '-' +" & _
                     "RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6)  + '-' + CONVERT(varchar(2), tblDefMemberTypes.percentage_code) + " & _
                     " CASE WHEN tblMemberInfo.card_duplicate_no < 10 THEN '0' +" & _
                     "  CONVERT(varchar(20),tblMemberInfo.card_duplicate_no) " & _
                     "ELSE" & _
                     "  CONVERT(varchar(20), tblMemberInfo.card_duplicate_no)" & _
                     " END AS [Customer No] ,  tblMemberInfo.member_name [Member Name]," & _
                     " tblDefShops.shop_name [Shop Name]," & _
                     " CASE" & _
                     " WHEN len(tblMemberInfo.member_no) = 1" & _
                     " THEN '00000' + CONVERT(varchar(20), tblMemberInfo.member_no)" & _
                     " WHEN len(tblMemberInfo.member_no) = 2" & _
                     " THEN '0000' + CONVERT(varchar(20), tblMemberInfo.member_no)" & _
                     " WHEN len(tblMemberInfo.member_no) = 3" & _
                     " THEN '000' + CONVERT(varchar(20), tblMemberInfo.member_no)" & _
                     " WHEN len(tblMemberInfo.member_no) = 4 " & _
                     " THEN '00' +CONVERT(varchar(20), tblMemberInfo.member_no)" & _
                     " WHEN len(tblMemberInfo.member_no) = 5" & _
                     " THEN '0' + CONVERT(varchar(20),tblMemberInfo.member_no)" & _
                     " ELSE CONVERT(varchar(20), tblMemberInfo.member_no)" & _
                     " END + '-' + tblDefMemberTypes.percentage_code + '-' + " & _
                     " CASE WHEN tblMemberInfo.card_duplicate_no < 10" & _
                     " THEN '0' + CONVERT(varchar(20), tblMemberInfo.card_duplicate_no)" & _
                     " ELSE CONVERT(varchar(20), tblMemberInfo.card_duplicate_no)" & _
                     " END AS [Member No String],tblMemberInfo.start_date [Start Date]," & _
                     " tblMemberInfo.expiry_date as [Expiry Date], tblDefMembershipGroups.field_name [Field Name],CASE When (tblMemberInfo.end_date is NULL) THEN  tblMemberInfo.status  ELSE 'Expired'  END AS Status,convert(bit,0) AS [Print Card], tblDefShops.shop_id [shop id]" & _
                      " FROM tblMemberInfo INNER JOIN tblDefShops ON" & _
                      " tblMemberInfo.shop_id = tblDefShops.shop_id INNER JOIN" & _
                      " tblDefMembershipGroups ON tblMemberInfo.group_id =" & _
                      " tblDefMembershipGroups.group_id INNER JOIN tblDefMemberTypes ON tblMemberInfo.member_type_id = tblDefMemberTypes.member_type_id"

            ' A MemberNo of 0 means no member filter. Otherwise, the filter uses Shop.ShopID and
            ' MemberID, not MemberNo itself.
            If ObjCustomer.MemberNo = 0 Then
                clause = ""
            Else
                clause = " WHERE tblmemberinfo.shop_id= " & ObjCustomer.Shop.ShopID & " and tblmemberinfo.member_id = " & ObjCustomer.MemberID & ""
            End If

            ' OnlyApplied only adds filters when MemberNo is 0, so clause is still empty at this
            ' point and the first WHERE form is taken. With ShowExpired also set, the result is
            ' "WHERE status <> 'Active' OR end_date Is not null", so expired members are included
            ' whatever their status.
            If ObjCustomer.OnlyApplied Then

                If ObjCustomer.MemberNo = 0 Then
                    If clause.ToString = String.Empty Then
                        clause = " WHERE   tblMemberInfo.status <>'" & strActiveStatus & "'"

                    Else
                        clause = clause + "  and tblMemberInfo.status <>'" & strActiveStatus & "'"
                    End If
                    If ObjCustomer.ShowExpired Then
                        If clause.ToString = String.Empty Then
                            clause = " Where tblMemberInfo.end_date Is  not null"
                        Else
                            clause = clause + " OR tblMemberInfo.end_date Is not null"
                        End If
                    End If
                End If
            End If
            ' Without ShowExpired, members with an end_date are always excluded. For example,
            ' OnlyApplied with ShowExpired False gives "WHERE status <> 'Active' and end_date Is
            ' null".
            If Not ObjCustomer.ShowExpired Then
                If clause.ToString = String.Empty Then
                    clause = " Where tblMemberInfo.end_date Is  null"
                Else
                    clause = clause + " and tblMemberInfo.end_date Is null"
                End If
            End If

            strSQL = strSQL + clause
            strSQL = strSQL + " ORDER BY tblDefShops.Sort_Order, shop_name, [Member No String]"


            ad = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable("CustomerCardsPrinting")
            ad.Fill(dt)
            Return dt
        Catch sqlex As SqlException

            Throw sqlex
        Catch ex As Exception

            Throw ex
        Finally
            ad = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns one row with the shop's membership range, last issued number and city, with NULL
    ''' numbers read as 0. A shop id with no row gives an empty table.
    ''' </summary>
    Public Function GetAllBulkInfo(ByVal ObjCustomer As Customer) As DataTable
        Dim ad As SqlDataAdapter
        Dim blnMemberClubPointSystemAvailable As Boolean
        Dim clause As String = ""
        Try
            Dim strSQL As String
            strSQL = "SELECT ISNULL(tblDefShops.membership_from,0) as [Membership From], ISNULL(tblDefShops.membership_to,0) as [Membership To], isnull(last_membership_no,0) as [Last Membership No],tblDefShops.city_id as [City ID]" & _
                     " FROM  tblDefShops " & _
                     " Where tblDefShops.shop_id = " & ObjCustomer.Shop.ShopID & ""


            ad = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable("MembershipBulkInfo")
            ad.Fill(dt)
            Return dt
        Catch sqlex As SqlException

            Throw sqlex
        Catch ex As Exception

            Throw ex
        Finally
            ad = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Rewrites a member row matched on shop_id, member_no and member_id together; no match updates
    ''' nothing and raises nothing. In both branches, a renewal also updates the renewal row. A
    ''' CardFeeLevel of "Shop" re-dates the latest membership-fee transaction, and the GL gate
    ''' renames the GL account. Only the Else branch writes the BuildActivityLog entry.
    ''' </summary>
    Public Function Update(ByVal objCustomer As Customer) As Boolean
        Dim myCon As New SqlConnection(SQLHelper.CON_STR)
        myCon.Open()

        Dim strSQL As String
        Dim Trans As SqlTransaction = myCon.BeginTransaction
        Try
            Dim bolStatus As Boolean = False
            If GetSystemConfigurationValue("MemberClubPointSystemAvailable") IsNot Nothing AndAlso GetSystemConfigurationValue("MemberClubPointSystemAvailable") <> "" Then
                If GetSystemConfigurationValue("MemberClubPointSystemAvailable") = "True" Then
                    bolStatus = True
                ElseIf GetSystemConfigurationValue("MemberClubPointSystemAvailable") = "False" Then
                    bolStatus = False
                End If
            Else
                bolStatus = False
            End If
            If bolStatus Then

                ' Dates are formatted dd/MMM/yyyy hh:mm:ss tt, so the month abbreviation comes
                ' from the current culture. end_date uses the default Date-to-string conversion,
                ' and #12:00:00 AM# (the default Date) becomes NULL. This branch also writes
                ' family_code and alternate_card_no.
                strSQL = "Update  tblMemberInfo set  fee_exemption  = " & objCustomer.FeeExemption & "," & _
                         " member_type_id = '" & objCustomer.MemberTypeID & "'," & _
                         " start_date  = '" & Format(objCustomer.StartDate, "dd/MMM/yyyy hh:mm:ss tt") & "'," & _
                         " expiry_date  = '" & Format(objCustomer.ExpiryDate, "dd/MMM/yyyy hh:mm:ss tt") & "'," & _
                         " member_name  = N'" & SqlText(objCustomer.MemberName) & "' ," & _
                         " group_id  = '" & objCustomer.GroupID & "' ," & _
                         " member_dob = " & IIf(objCustomer.MemberDOB = #12:00:00 AM#, "NULL", "'" & Format(objCustomer.MemberDOB, "dd/MMM/yyyy hh:mm:ss tt") & "'") & "," & _
                         " member_anni = " & IIf(objCustomer.MemberAnni = #12:00:00 AM#, "NULL", "'" & Format(objCustomer.MemberAnni, "dd/MMM/yyyy hh:mm:ss tt") & "'") & ", " & _
                         " status='" & SqlText(objCustomer.status) & "' ," & _
                         " gender = '" & SqlText(objCustomer.Gender) & "'" & _
                         " , spouse_name  = N'" & SqlText(objCustomer.SpouseName) & "',block_address= N'" & SqlText(objCustomer.BlockAddress) & "',gl_acc_member = " & objCustomer.GlAccNumber & "" & _
                         ", member_ref_no='" & SqlText(objCustomer.MemberRefNo) & "' ," & _
                         " Member_occupation = N'" & SqlText(objCustomer.MemberOccupation) & "'," & _
                         " spouse_occupation = N'" & SqlText(objCustomer.SpouseOccupation) & "'," & _
                         "  City_Area_ID = " & IIf(objCustomer.CityArea.CityAreaID <= 0, "NULL", objCustomer.CityArea.CityAreaID) & " ,City_ID=" & IIf(objCustomer.CityArea.CityID <= 0, "NULL", objCustomer.CityArea.CityID) & ", " & _
                         " country= N'" & SqlText(objCustomer.country) & "'," & _
                         " email='" & SqlText(objCustomer.Email) & "', " & _
                         " phone_Res='" & SqlText(objCustomer.PhoneRes) & "'," & _
                         " phone_Off='" & SqlText(objCustomer.PhoneOff) & "' ,phone_Mobile='" & SqlText(objCustomer.PhoneMobile) & "', " & _
                         " mailing_status='" & objCustomer.MailingStatus & "'," & _
                         " nic_no = '" & SqlText(objCustomer.NICNo) & "'," & _
                         " end_date=" & IIf(objCustomer.EndDate = #12:00:00 AM#, "NULL", "'" & objCustomer.EndDate & "'") & ",cust_Address= N'" & SqlText(objCustomer.CustAddress) & "',Member_Security_Code='" & SqlText(objCustomer.MemberSecurityCode) & "',family_code = '" & SqlText(objCustomer.FamilyCode) & "',alternate_card_no = '" & SqlText(objCustomer.AlternateCardNo) & "'"
                ' DuplicateCard stores the caller's CardDuplicateNO. ReNewCard stores
                ' Convert.ToInt32(True), which is 1, restarting the duplicate count.
                If objCustomer.DuplicateCard Then
                    strSQL = strSQL & " , card_duplicate_no = '" & objCustomer.CardDuplicateNO & "'"
                End If
                If objCustomer.ReNewCard Then
                    strSQL = strSQL & " , card_duplicate_no = '" & Convert.ToInt32(objCustomer.ReNewCard) & "'"
                End If
                strSQL = strSQL & " ,allow_credit = " & IIf(objCustomer.AllowCredit, 1, 0) & _
                         ", credit_limit = " & objCustomer.CreditLimit & "," & _
                         " Comments ='" & SqlText(objCustomer.Comments) & "' "


                ' All three keys must match, so changing MemberNo on the Customer before calling
                ' Update makes the statement miss the row.
                strSQL = strSQL & " WHERE shop_id = " & _
                                objCustomer.Shop.ShopID & " and  member_no  = '" & _
                                objCustomer.MemberNo & "' AND member_id" & " = " & objCustomer.MemberID

                SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL, Nothing)


                ' The renewal row for this member and shop is overwritten. Renewal_Date is now
                ' when RenewDate is unset and the formatted RenewDate otherwise. Creation_date and
                ' Modification_date are both reset to now.
                If objCustomer.ReNewCard Then
                    '' Update renewal Table
                    strSQL = "UPDATE tblDefMemberCardRenewal SET member_id = " & objCustomer.MemberID & ", " & _
                             "shop_id = " & objCustomer.Shop.ShopID & "," & _
                             "Prev_card_status_id = " & objCustomer.CardRenewReason & "," & _
                             "PrevCard_id = Null ," & _
                             "Renewal_Date = " & IIf(objCustomer.RenewDate = #12:00:00 AM#, "'" & Date.Now.ToString("yyyy-MM-dd\THH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "'", "'" & Format(objCustomer.RenewDate, "dd/MMM/yyyy hh:mm:ss tt") & "'") & ", " & _
                              " Remarks = '" & SqlText(objCustomer.RenewRemarks) & "'," & _
                             "Creation_date = '" & Date.Now.ToString("yyyy-MM-dd\THH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "'," & _
                             "Modification_date = '" & Date.Now.ToString("yyyy-MM-dd\THH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "'"


                    strSQL = strSQL & " WHERE shop_id = " & _
                             objCustomer.Shop.ShopID & " AND member_id = " & objCustomer.MemberID

                    SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL, Nothing)
                End If

                objCustomer.ActivityLog.SQLType = "UPDATE"
                objCustomer.ActivityLog.TableName = "tblMemberInfo"
                objCustomer.ActivityLog.SQL = strSQL
                BuildSQLLog(objCustomer.ActivityLog, Trans)

                ' When card fees are kept per shop, a renewal first posts a new fee through
                ' funcSaveMemberAccountInfo. Then the highest account_record_id in the shop whose
                ' comments contain 'Membership fee' is found. funcSaveMemberAccountInfo writes
                ' that phrase at the start of its comments, and that record's transaction_Date is
                ' set to the member's StartDate.
                If GetSystemConfigurationValue(HashtableConfigurationFieldsInt(EnumSystemConfigurationFieldsInt.CardFeeLevel)) = "Shop" Then
                    Dim AccRecId As Integer?
                    If objCustomer.ReNewCard Then
                        Dim Result As Boolean = funcSaveMemberAccountInfo(objCustomer, Trans)
                    End If
                    strSQL = "select max(account_record_id) as max_record from tblaccounttransactions where shop_id=" & objCustomer.Shop.ShopID & " and comments like '%Membership fee%'"

                    Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                        If dr.HasRows Then
                            While dr.Read()
                                AccRecId = Convert.ToSingle(dr.Item("max_record"))
                            End While
                        End If
                    End Using
                    If AccRecId IsNot Nothing Then

                        ' StartDate is written using the default Date-to-string conversion, not
                        ' the explicit formats used elsewhere in this method.
                        strSQL = "update tblaccounttransactions set transaction_Date='" & objCustomer.StartDate & "' where shop_id=" & objCustomer.Shop.ShopID & " and account_record_id=" & AccRecId & ""
                        SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL, Nothing)
                        objCustomer.ActivityLog.SQLType = "UPDATE"
                        objCustomer.ActivityLog.TableName = "tblaccounttransactions"
                        objCustomer.ActivityLog.SQL = strSQL
                        BuildSQLLog(objCustomer.ActivityLog, Trans)
                    End If
                End If

                ' Same GL gate as Add, but only renames the existing GL detail account. It never
                ' creates one, so GlAccNumber must already point at it.
                If SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("Version"), "f") = 1 Then
                    If CType(Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("integrated_with_gl"), "f"), Boolean) Then
                        If System.Convert.ToBoolean(GetSystemConfigurationValue("IsAutoCreateCusSuppinGL")) Then
                            Dim res As Boolean = UpdateCustomerInGL(objCustomer, Trans)
                        End If

                    End If
                End If
            Else
                ' Same update as the club-point branch, without family_code and alternate_card_no.
                ' Here ReNewCard writes card_duplicate_no unquoted.
                strSQL = "Update  tblMemberInfo set  fee_exemption  = " & objCustomer.FeeExemption & "," & _
                         " member_type_id = '" & objCustomer.MemberTypeID & "'," & _
                         " start_date  = '" & Format(objCustomer.StartDate, "dd/MMM/yyyy hh:mm:ss tt") & "'," & _
                         " expiry_date  = '" & Format(objCustomer.ExpiryDate, "dd/MMM/yyyy hh:mm:ss tt") & "'," & _
                         " member_name  = N'" & SqlText(objCustomer.MemberName) & "' ," & _
                         " group_id  = '" & objCustomer.GroupID & "' ," & _
                         " member_dob = " & IIf(objCustomer.MemberDOB = #12:00:00 AM#, "NULL", "'" & Format(objCustomer.MemberDOB, "dd/MMM/yyyy hh:mm:ss tt") & "'") & "," & _
                         " member_anni = " & IIf(objCustomer.MemberAnni = #12:00:00 AM#, "NULL", "'" & Format(objCustomer.MemberAnni, "dd/MMM/yyyy hh:mm:ss tt") & "'") & ", " & _
                         " status='" & SqlText(objCustomer.status) & "' ," & _
                         " gender = '" & SqlText(objCustomer.Gender) & "'" & _
                         " , spouse_name  = N'" & SqlText(objCustomer.SpouseName) & "',block_address= N'" & SqlText(objCustomer.BlockAddress) & "',gl_acc_member = " & objCustomer.GlAccNumber & "" & _
                         ", member_ref_no='" & SqlText(objCustomer.MemberRefNo) & "' ," & _
                         " Member_occupation = N'" & SqlText(objCustomer.MemberOccupation) & "'," & _
                         " spouse_occupation = N'" & SqlText(objCustomer.SpouseOccupation) & "'," & _
                         "  City_Area_ID = " & IIf(objCustomer.CityArea.CityAreaID <= 0, "NULL", objCustomer.CityArea.CityAreaID) & " ,City_ID=" & IIf(objCustomer.CityArea.CityID <= 0, "NULL", objCustomer.CityArea.CityID) & ", " & _
                         " country= N'" & SqlText(objCustomer.country) & "'," & _
                         " email='" & SqlText(objCustomer.Email) & "', " & _
                         " phone_Res='" & SqlText(objCustomer.PhoneRes) & "'," & _
                         " phone_Off='" & SqlText(objCustomer.PhoneOff) & "' ,phone_Mobile='" & SqlText(objCustomer.PhoneMobile) & "', " & _
                         " mailing_status='" & objCustomer.MailingStatus & "'," & _
                         " nic_no = '" & SqlText(objCustomer.NICNo) & "'," & _
                         " end_date=" & IIf(objCustomer.EndDate = #12:00:00 AM#, "NULL", "'" & objCustomer.EndDate & "'") & ",cust_Address= N'" & SqlText(objCustomer.CustAddress) & "',Member_Security_Code='" & SqlText(objCustomer.MemberSecurityCode) & "'"
                If objCustomer.DuplicateCard Then
                    strSQL = strSQL & " , card_duplicate_no = '" & objCustomer.CardDuplicateNO & "'"
                End If
                If objCustomer.ReNewCard Then
                    strSQL = strSQL & " , card_duplicate_no = " & Convert.ToInt32(objCustomer.ReNewCard) & ""
                End If
                strSQL = strSQL & " ,allow_credit = " & IIf(objCustomer.AllowCredit, 1, 0) & _
                             ", credit_limit = " & objCustomer.CreditLimit & "," & _
                             " Comments ='" & SqlText(objCustomer.Comments) & "' "


                strSQL = strSQL & " WHERE shop_id = " & _
                                objCustomer.Shop.ShopID & " and  member_no  = '" & _
                                objCustomer.MemberNo & "' AND member_id" & " = " & objCustomer.MemberID

                SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL, Nothing)

                objCustomer.ActivityLog.SQLType = "UPDATE"
                objCustomer.ActivityLog.TableName = "tblMemberInfo"
                objCustomer.ActivityLog.SQL = strSQL
                BuildSQLLog(objCustomer.ActivityLog, Trans)

                If GetSystemConfigurationValue(HashtableConfigurationFieldsInt(EnumSystemConfigurationFieldsInt.CardFeeLevel)) = "Shop" Then
                    Dim AccRecId As Integer?
                    If objCustomer.ReNewCard Then
                        Dim Result As Boolean = funcSaveMemberAccountInfo(objCustomer, Trans)
                    End If
                    strSQL = "select max(account_record_id) as max_record from tblaccounttransactions where shop_id=" & objCustomer.Shop.ShopID & " and comments like '%Membership fee%'"

                    Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                        If dr.HasRows Then
                            While dr.Read()
                                AccRecId = Convert.ToSingle(dr.Item("max_record"))
                            End While
                        End If
                    End Using
                    If AccRecId IsNot Nothing Then

                        strSQL = "update tblaccounttransactions set transaction_Date='" & objCustomer.StartDate & "' where shop_id=" & objCustomer.Shop.ShopID & " and account_record_id=" & AccRecId & ""
                        SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL, Nothing)
                        objCustomer.ActivityLog.SQLType = "UPDATE"
                        objCustomer.ActivityLog.TableName = "tblaccounttransactions"
                        objCustomer.ActivityLog.SQL = strSQL
                        BuildSQLLog(objCustomer.ActivityLog, Trans)
                    End If
                End If

                If SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("Version"), "f") = 1 Then
                    If CType(Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("integrated_with_gl"), "f"), Boolean) Then
                        If System.Convert.ToBoolean(GetSystemConfigurationValue("IsAutoCreateCusSuppinGL")) Then
                            Dim res As Boolean = UpdateCustomerInGL(objCustomer, Trans)
                        End If
                    End If
                End If
                ' Written only in this branch, keyed on MemberID, just before the commit.
                objCustomer.ActivityLog.FormAction = "UPDATE"
                objCustomer.ActivityLog.LogRef = objCustomer.MemberID
                objCustomer.ActivityLog.RefType = "Customer ID"
                BuildActivityLog(objCustomer.ActivityLog, Trans)
            End If
            Trans.Commit()
            Return True
        Catch sqlex As SqlException

            Trans.Rollback()
            Throw sqlex
        Catch ex As Exception

            Trans.Rollback()
            Throw ex
        Finally
            myCon.Close()
        End Try
    End Function

    ''' <summary>
    ''' Each ArrayList entry is "memberId&amp;shopId", and every listed member is set to status
    ''' 'Active'. Each update gets a SQL log row, followed by one activity entry for the batch.
    ''' </summary>
    Public Function Update_CustomerCardPrint(ByVal Objcustomer As Customer, ByVal arrlst As ArrayList) As Boolean
        Dim count As Integer
        Dim arr As String()
        Dim myCon As New SqlConnection(SQLHelper.CON_STR)
        myCon.Open()

        Dim strSQL As String
        Dim Trans As SqlTransaction = myCon.BeginTransaction
        Dim ids As String = ""
        Dim id As String = 0
        Dim shop As String
        Try

            For count = 0 To arrlst.Count - 1
                ' "15&3" gives member 15 in shop 3. An entry without "&" makes arr(1) raise, which
                ' rolls back every update made so far.
                arr = Split(arrlst(count), "&")
                id = arr(0)
                shop = arr(1)
                ids = "update tblmemberinfo set status = 'Active' where member_Id=" & id & " and Shop_Id=" & shop

                SQLHelper.ExecuteScaler(Trans, CommandType.Text, ids, Nothing)

                Objcustomer.ActivityLog.SQLType = "UPDATE"
                Objcustomer.ActivityLog.TableName = "tblmemberinfo"
                Objcustomer.ActivityLog.SQL = ids
                BuildSQLLog(Objcustomer.ActivityLog, Trans)
            Next
            Objcustomer.ActivityLog.FormAction = "UPDATE"
            ' LogRef holds only the last id processed. For an empty list it is "0", the initial
            ' value of id, and the activity entry is still written and committed.
            Objcustomer.ActivityLog.LogRef = id
            Objcustomer.ActivityLog.RefType = "Customer ID"
            BuildActivityLog(Objcustomer.ActivityLog, Trans)

            Trans.Commit()
            Return True
        Catch ex As Exception

            Trans.Rollback()
            Throw ex
        Finally
            myCon.Close()
        End Try
    End Function

    ''' <summary>
    ''' Each ArrayList entry is "memberId&amp;shopId&amp;flag". The flag text, such as True or
    ''' False, converts to Boolean and is stored inverted. Every update is logged, and one activity
    ''' entry carries the last member id, which is Nothing for an empty list.
    ''' </summary>
    Public Function Update_MailingStatus(ByVal arrlst As ArrayList, ByVal mobjModal As Model.Customer) As Boolean
        Dim count As Integer
        Dim arr As String()
        Dim Customer_id As String
        Dim Shop_id As String
        Dim status As Boolean
        Dim myCon As New SqlConnection(SQLHelper.CON_STR)
        myCon.Open()
        Dim objModal As Customer
        Dim strSQL As String
        Dim Trans As SqlTransaction = myCon.BeginTransaction
        Dim id As String = ""
        Try

            For count = 0 To arrlst.Count - 1
                arr = Split(arrlst(count), "&")
                Customer_id = arr(0)
                Shop_id = arr(1)
                ' A third part that does not convert to Boolean, or is missing, raises and rolls
                ' back the whole batch.
                status = arr(2)

                ' A True flag writes mailing_status 0 and False writes 1. For example, "12&3&True"
                ' sets member 12 of shop 3 to 0: GetAllFor_MemberAddressBlock then shows it as
                ' Block, and GetLetterPrintingdata, which selects only Mailing_Status = 1, leaves
                ' it out.
                strSQL = "update tblmemberinfo set mailing_status = " & IIf(status, 0, 1) & "   where member_Id=" & Customer_id & " and Shop_Id=" & Shop_id
                SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL, Nothing)

                mobjModal.ActivityLog.SQLType = "UPDATE"
                mobjModal.ActivityLog.TableName = "tblmemberinfo"
                mobjModal.ActivityLog.SQL = strSQL
                BuildSQLLog(mobjModal.ActivityLog, Trans)
            Next
            mobjModal.ActivityLog.FormAction = "UPDATE"
            mobjModal.ActivityLog.LogRef = Customer_id
            mobjModal.ActivityLog.RefType = "Customer ID"
            BuildActivityLog(mobjModal.ActivityLog, Trans)

            Trans.Commit()
            Return True
        Catch ex As Exception

            Trans.Rollback()
            Throw ex
        Finally
            objModal = Nothing
            myCon.Close()
        End Try
    End Function

    Public Function Deleted(ByVal ObjCustomer As Customer) As Boolean
        Dim myCon As New SqlConnection(SQLHelper.CON_STR)
        myCon.Open()
        Dim Trans As SqlTransaction = myCon.BeginTransaction
        Try

        Catch sqlex As SqlException
            Trans.Rollback()
            Throw sqlex
        Catch ex As Exception
            Trans.Rollback()
            Throw ex
        Finally
            myCon.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns every member, ordered by name, with the dash-separated Customer No
    ''' (shop-member-percentage code-duplicate), the security code, credit settings, the member
    ''' type's discount percentage, mobile phone, type id and End Date. strCondition does not take
    ''' part in the query.
    ''' </summary>
    Public Function GetCustomerHelpList(Optional ByVal strCondition As String = "") As DataTable
        Dim ad As SqlDataAdapter
        Try
            Dim strSQL = "SELECT     tblMemberInfo.member_id AS [Customer ID], " & _
                               " tblMemberInfo.shop_id AS [Shop ID],RIGHT('000' + tblDefShops.ShopMembershipCode ,3) + '-' + RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) +" & _
                               " '-' + CONVERT(varchar(2), tblDefMemberTypes.percentage_code) + '-' + " & _
                               " RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2) AS [Customer No]," & _
                               " tblMemberInfo.member_name AS [Customer Name], tblMemberInfo.Member_Security_Code AS [Customer Security Code], credit_limit as [Credit Limit], " & _
                               "allow_credit as [Allow Credit], " & _
                               " tblDefMemberTypes.discount_percentage as [Discount Percentage], tblMemberInfo.phone_Mobile [Phone Mobile], " & _
                               "tblDefMemberTypes.member_type_id as [Customer Type ID], End_Date as [End Date] " & _
                               " FROM         tblMemberInfo INNER JOIN tblDefShops ON tblMemberInfo.shop_id = tblDefShops.shop_id INNER" & _
                               " JOIN tblDefMemberTypes ON tblMemberInfo.member_type_id = tblDefMemberTypes.member_type_id ORDER BY [Customer Name]"

            ad = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable(EnumHashTableKeyConstants.Customer.ToString())
            ad.Fill(dt)
            Return dt
        Catch sqlex As SqlException
            Throw sqlex
        Catch ex As Exception
            Throw ex
        Finally
            ad = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same columns as GetCustomerHelpList, but Customer No is shop-member-duplicate with the
    ''' security code appended and no percentage code. Under SQL Server's default
    ''' CONCAT_NULL_YIELDS_NULL setting, a NULL security code makes Customer No NULL.
    ''' </summary>
    Public Function GetCustomerHelpListForH02(Optional ByVal strCondition As String = "") As DataTable
        Dim ad As SqlDataAdapter
        Try
            Dim strSQL = "SELECT     tblMemberInfo.member_id AS [Customer ID], " & _
                       "tblMemberInfo.shop_id AS [Shop ID],RIGHT('000' + tblDefShops.ShopMembershipCode ,3) + '-' + RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) +" & _
                       " '-' + RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2) + " & _
                       " tblMemberInfo.Member_Security_Code  AS [Customer No]," & _
                       " tblMemberInfo.member_name AS [Customer Name], tblMemberInfo.Member_Security_Code AS [Customer Security Code], credit_limit as [Credit Limit], " & _
                       "allow_credit as [Allow Credit], " & _
                       " tblDefMemberTypes.discount_percentage as [Discount Percentage], tblMemberInfo.phone_Mobile [Phone Mobile], " & _
                       "tblDefMemberTypes.member_type_id as [Customer Type ID], End_Date as [End Date] " & _
                       " FROM         tblMemberInfo INNER JOIN tblDefShops ON tblMemberInfo.shop_id = tblDefShops.shop_id INNER" & _
                       " JOIN tblDefMemberTypes ON tblMemberInfo.member_type_id = tblDefMemberTypes.member_type_id ORDER BY [Customer Name]"

            ad = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable(EnumHashTableKeyConstants.MemberInfoHelpForH02.ToString())
            ad.Fill(dt)
            Return dt
        Catch sqlex As SqlException
            Throw sqlex
        Catch ex As Exception
            Throw ex
        Finally
            ad = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Produces the same columns and Customer No format as GetCustomerHelpListForH02; only the
    ''' DataTable name differs.
    ''' </summary>
    Public Function GetCustomerHelpListWithSecurityCode(Optional ByVal strCondition As String = "") As DataTable
        Dim ad As SqlDataAdapter
        Try
            Dim strSQL = " SELECT     tblMemberInfo.member_id AS [Customer ID] " & _
        " , tblMemberInfo.shop_id AS [Shop ID],  " & _
        " RIGHT('000' + tblDefShops.ShopMembershipCode, 3) + '-' +  " & _
        " RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) + '-'  " & _
        " + RIGHT('0' + CONVERT(varchar(2), tblMemberInfo.card_duplicate_no), 2) +  " & _
        " tblMemberInfo.Member_Security_Code  AS [Customer No]," & _
        " tblMemberInfo.member_name AS [Customer Name],  " & _
        " tblMemberInfo.Member_Security_Code AS [Customer Security Code], tblMemberInfo.credit_limit AS [Credit Limit],  " & _
        " tblMemberInfo.allow_credit AS [Allow Credit], tblDefMemberTypes.discount_percentage AS [Discount Percentage],  " & _
        " tblMemberInfo.phone_Mobile AS [Phone Mobile], tblDefMemberTypes.member_type_id AS [Customer Type ID],  " & _
        " tblMemberInfo.end_date AS [End Date] " & _
                "FROM   tblMemberInfo INNER JOIN " & _
        " tblDefShops ON tblMemberInfo.shop_id = tblDefShops.shop_id INNER JOIN " & _
        " tblDefMemberTypes ON tblMemberInfo.member_type_id = tblDefMemberTypes.member_type_id " & _
        " ORDER BY [Customer Name]"

            ad = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable(EnumHashTableKeyConstants.MemberInfoHelpWithSecurityCode.ToString())
            ad.Fill(dt)
            Return dt
        Catch sqlex As SqlException
            Throw sqlex
        Catch ex As Exception
            Throw ex
        Finally
            ad = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Next member number for a shop: the highest member_no plus one. ISNULL makes an empty shop
    ''' yield 0 + 1 = 1. It runs outside any transaction, and IsValidateForSave is what rejects a
    ''' number that is already taken.
    ''' </summary>
    Public Function GetNextNo(ByVal ShopId As Integer) As Integer
        Try
            Dim Id As Integer
            Dim Sql As String
            Sql = "Select ISNULL(max(member_no),0) as MaxNo from  tblMemberInfo  where shop_id  = " & ShopId
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, Sql, Nothing)

                If dr.HasRows Then
                    While dr.Read()

                        Id = Convert.ToInt32(dr.Item("MaxNo"))
                        Id = Id + 1
                    End While
                Else

                    Id = 1
                End If

            End Using

            Return Id
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the stored card_duplicate_no for the exact shop, number and id. A NULL value or a
    ''' missing row both give 1.
    ''' </summary>
    Public Function GetDuplicateNo(ByVal ShopId As Integer, ByVal MemberNo As Integer, ByVal MemberId As Integer) As Integer
        Dim CardDuplicateNo As Integer = 1
        Dim Sql As String
        Try
            Sql = "Select ISNULL(card_duplicate_no,1) as CardDuplicateNo from  tblMemberInfo  where shop_id  = " & ShopId & " and member_no=" & MemberNo & "  AND member_id" & " = " & MemberId
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, Sql, Nothing)

                If dr.HasRows Then
                    While dr.Read()

                        CardDuplicateNo = Convert.ToInt32(dr.Item("CardDuplicateNo"))
                    End While
                Else
                    CardDuplicateNo = 1
                End If
            End Using

            Return CardDuplicateNo

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Finds the chart-of-accounts detail id whose detail_code equals the integer written as text.
    ''' A missing row or a NULL id gives 0, and with several matches the last one read wins.
    ''' </summary>
    Public Function GetCOAID(ByVal DetailId As Integer) As Integer
        Dim AccountId As Integer = 1
        Try
            Dim Sql As String
            Sql = "select ISNULL(coa_detail_id,0)  as COAID from tblGlCOAMainSubSubDetail  where detail_code='" & DetailId & "'"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, Sql, Nothing)

                If dr.HasRows Then
                    While dr.Read()

                        AccountId = Convert.ToInt32(dr.Item("COAID"))
                    End While
                Else
                    AccountId = 0
                End If
            End Using
            Return AccountId
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the member type flagged default_type = 1, or 0 if none is flagged. With several
    ''' flagged types, the last row read wins.
    ''' </summary>
    Public Function GetDefaultTypeID() As Integer
        Dim MemTypeId As Integer = 0
        Try
            Dim strSQL As String
            strSQL = "SELECT field_name, member_type_id From tblDefMemberTypes WHERE (default_type = 1)"
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)

                If dr.HasRows Then
                    While dr.Read()

                        MemTypeId = Convert.ToInt32(dr.Item("member_type_id"))
                    End While
                Else
                    MemTypeId = 0
                End If

            End Using
            Return MemTypeId
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Make a new row in Account Transaction
    ''' </summary>
    ''' <param name="ObjCustomer"></param>
    ''' <param name="Trans"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function funcSaveMemberAccountInfo(ByRef ObjCustomer As Customer, ByVal Trans As SqlTransaction) As Boolean
        ' Posts the membership payment for ObjCustomer inside the caller's transaction. It chooses
        ' the cash or credit-card account head by PaymentMode, works out the card commission as an
        ' amount, inserts one tblaccounttransactions row for TotalPayable, and adds TotalPayable
        ' to the shop's tblAccountShopBAB balance for that head. The head and commission lookups
        ' use separate readers on CON_STR.
        Try
            Dim strSQL, ShiftType As String
            Dim TransactionNo As Integer = 2
            Dim TransferFee, CreditAccountID, MemberAccountID, CommissionPercentage As Integer
            Dim strComment, strCreditComment As String
            Dim LoggedDate As Date
            Dim AccountRecordId As Long
            Dim AccRecId As Long
            Dim sql As String
            ShiftType = GetSystemConfigurationValue("Shift_Type")
            sql = "Select Getdate()"

            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sql, Nothing)

                While dr.Read()

                    LoggedDate = Convert.ToDateTime(dr.Item(0))

                End While

                ' A Shift_Type other than "Time" pins the server date to 11:59 pm of the same day.
                ' "Time" keeps the full server time.
                If ShiftType = "Time" Then
                    LoggedDate = Format(LoggedDate, "")
                Else
                    LoggedDate = Format(LoggedDate, "yyyy-MM-dd") & " 11:59:00 pm"
                End If
            End Using

            'Getting Account Heading
            If ObjCustomer.PaymentMode = 1 Then
                ' PaymentMode 1 uses the 'Membership Cash' head with no credit comment and a zero
                ' commission. Any other value takes the credit-card path.
                strSQL = "SELECT account_id  FROM tblDefAccountHeads  WHERE (field_name = 'Membership Cash')"
                strComment = "Membership fee Cash Payment by Customer (Customer No:" & ObjCustomer.MemberNo & ")"
                strCreditComment = ""
            Else
                strComment = "Membership fee Credit Card Payment by Customer (Customer No:" & ObjCustomer.MemberNo & ")"
                strCreditComment = "Credit Membership"

                'Get commission %age
                Dim strCommSQL As String = "SELECT credit_card_commission  FROM tblDefShopCreditCards  WHERE (shop_id = " & ObjCustomer.Shop.ShopID & ") AND (credit_card_id = " & ObjCustomer.CreditCardID & ")"
                ' Reads the shop's commission percentage for the chosen card, or 0 if the card is
                ' not set up for the shop. Convert.ToInt32 rounds a fractional percentage to the
                ' nearest whole number, halves to even, so 2.5 becomes 2.
                Using CommisionReader As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strCommSQL, Nothing)
                    If CommisionReader.HasRows Then
                        While CommisionReader.Read()
                            CommissionPercentage = Convert.ToInt32(CommisionReader.Item("credit_card_commission"))
                        End While
                    Else
                        CommissionPercentage = 0
                    End If
                End Using

                ' Converts the percentage into an amount of TotalPayable; 3% of 1500 gives 45.
                ' CInt rounds halves to even, so 10% of 25, which is 2.5, gives 2.
                CommissionPercentage = CInt(CommissionPercentage / 100 * ObjCustomer.TotalPayable)

                strSQL = "SELECT account_id  FROM tblDefAccountHeads  WHERE (field_name = 'Credit Card')"

            End If

            ' A missing head row raises "Membership account not defined", which rolls back the
            ' caller's whole transaction.
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)

                If dr.HasRows Then
                    While dr.Read()

                        MemberAccountID = Convert.ToInt32(dr.Item("account_id"))
                    End While
                Else
                    Throw New Exception("Membership account not defined. Account transaction could not be handled")
                End If
            End Using

            ' A head row whose account_id is 0 shows a message box and skips both postings. The
            ' method returns without raising, so the caller still commits without a fee record.
            If MemberAccountID = 0 Then
                MsgBox("membership account not defined. Account transaction could not be handled.", MsgBoxStyle.Critical)
            Else

                If DatalogEntery = False Then
                    ' transaction_Date and transaction_time both come from StartDate, not the
                    ' server time read above. The comment text starts with "Membership fee", which
                    ' Update relies on to find the latest fee record.
                    strSQL = "insert into tblaccounttransactions (shop_id,account_id,transaction_Date,amount, comments,credit_for,cc_commission,transaction_time,pos_code) " & _
                    " values(" & ObjCustomer.Shop.ShopID & "," & MemberAccountID & ",'" & Format(ObjCustomer.StartDate, "yyyy-MM-dd hh:mm:ss tt") & "'," & IIf(IsDBNull(ObjCustomer.TotalPayable), 0, ObjCustomer.TotalPayable) & ",'" & SqlText(strComment) & "','" & SqlText(strCreditComment) & "'," & CommissionPercentage & ",'" & Format(ObjCustomer.StartDate, "yyyy-MM-dd hh:mm:ss tt") & "' , '" & SqlText(ObjCustomer.PosCode) & "')" & _
                 " Select SCOPE_IDENTITY()"

                    AccountRecordId = Convert.ToInt64(SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL, Nothing))
                Else
                    Dim rep As New DALReports
                    Dim RecId As Long = rep.GetMaxID("tblaccounttransactions", "account_record_id", ObjCustomer.Shop.ShopID, Trans)
                    strSQL = "insert into tblaccounttransactions (account_record_id , shop_id,account_id,transaction_Date,amount, comments,credit_for,cc_commission,transaction_time,pos_code) " & _
                    " values(" & RecId & "," & ObjCustomer.Shop.ShopID & "," & MemberAccountID & ",'" & Format(ObjCustomer.StartDate, "yyyy-MM-dd hh:mm:ss tt") & "'," & IIf(IsDBNull(ObjCustomer.TotalPayable), 0, ObjCustomer.TotalPayable) & ",'" & SqlText(strComment) & "','" & SqlText(strCreditComment) & "'," & CommissionPercentage & ",'" & Format(ObjCustomer.StartDate, "yyyy-MM-dd hh:mm:ss tt") & "' , '" & SqlText(ObjCustomer.PosCode) & "')"

                    SQLHelper.ExecuteNonQuery(Trans, CommandType.Text, strSQL, Nothing, 0)
                End If
                ObjCustomer.ActivityLog.SQLType = "Insert"
                ObjCustomer.ActivityLog.TableName = "tblaccounttransactions"
                ObjCustomer.ActivityLog.SQL = strSQL
                BuildSQLLog(ObjCustomer.ActivityLog, Trans)
                ' Increments the running balance of this shop's account head by the same amount.
                ' If no tblAccountShopBAB row exists for the shop and head, nothing is updated and
                ' no error is raised.
                strSQL = "update tblAccountShopBAB set Accumulative_balance = Accumulative_balance+" & IIf(IsDBNull(ObjCustomer.TotalPayable), 0, ObjCustomer.TotalPayable) & " where shop_id = " & ObjCustomer.Shop.ShopID & " and account_id = " & MemberAccountID
                SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL, Nothing)
                ObjCustomer.ActivityLog.SQLType = "Update"
                ObjCustomer.ActivityLog.TableName = "tblAccountShopBAB"
                ObjCustomer.ActivityLog.SQL = strSQL
                BuildSQLLog(ObjCustomer.ActivityLog, Trans)
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ' This function will get all those records which will be used for Membership Letter Printing

    Public Function GetLetterPrintingdata(ByVal strListOfSelectedCities As String, ByVal strListOfSelectedAreas As String, ByVal strListOfSelectedShops As String, ByVal IsTerminated As Boolean, ByVal IsExpired As Boolean, Optional ByVal IsActive As Boolean = False) As DataTable
        ' Selects members for letter printing, always limited to Mailing_Status = 1 and ordered by
        ' member_no. Each list argument is a comma-separated id string placed inside IN (...):
        ' "3,7" adds "AND tblDefCities.City_ID IN (3,7)". An empty string or "0" adds no filter.
        ' Because the filters test the LEFT-joined tables, a city or area filter drops members
        ' with no matching city or area.
        Dim ad As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = "SELECT 0 AS Selected, tblMemberInfo.Member_id as [Member ID] , " & _
                     "tblMemberInfo.member_no, RIGHT('000' + tblDefShops.ShopMembershipCode ,3) + '-' + RIGHT('000000' + CONVERT(varchar(6), tblMemberInfo.member_no), 6) + '-' +" & _
                     " CONVERT(varchar(2), tblDefMemberTypes.percentage_code) + '-' + RIGHT('0' + CONVERT(varchar(2), " & _
                     "tblMemberInfo.card_duplicate_no), 2) AS [Member No] , tblMemberInfo.member_name as [Member Name], tblMemberInfo.Cust_address as [Customer Address], tblDefCityAreas.field_name AS [City Area], tblDefCities.field_name AS City" & _
                     " FROM tblMemberInfo LEFT OUTER JOIN tblDefShops ON" & _
                     " tblMemberInfo.shop_id = tblDefShops.shop_id LEFT OUTER JOIN tblDefMemberTypes ON " & _
                     " tblMemberInfo.member_type_id = tblDefMemberTypes.member_type_id LEFT OUTER JOIN tblDefMembershipGroups" & _
                     " ON tblMemberInfo.group_id = tblDefMembershipGroups.group_id LEFT OUTER JOIN tblDefCities ON tblMemberInfo.city_ID = tblDefCities.city_id LEFT OUTER JOIN tblDefCityAreas ON tblMemberInfo.City_Area_ID = tblDefCityAreas.City_Area_ID WHERE Mailing_Status = 1" & _
                     IIf(strListOfSelectedCities = "" Or strListOfSelectedCities = "0", "", " AND tblDefCities.City_ID IN (" & strListOfSelectedCities & ")") & _
                     IIf(strListOfSelectedAreas = "" Or strListOfSelectedAreas = "0", "", " AND tblDefCityAreas.City_Area_ID IN (" & strListOfSelectedAreas & ")") & _
                     IIf(strListOfSelectedShops = "" Or strListOfSelectedShops = "0", "", " AND tblDefShops.Shop_ID IN (" & strListOfSelectedShops & ")")

            ' The status filters exclude each other in this order: terminated (has an end_date),
            ' then expired (expiry before now), then active (expiry after now and no end_date). If
            ' none is set, all statuses are returned.
            If IsTerminated Then
                strSQL = strSQL & " AND (NOT (tblMemberInfo.end_date IS NULL))"
            ElseIf IsExpired Then
                strSQL = strSQL & " AND (tblMemberInfo.expiry_date < GETDATE())"
            ElseIf IsActive Then
                strSQL = strSQL & " AND ( tblMemberInfo.expiry_date > GETDATE() AND tblMemberInfo.end_date IS NULL  ) "
            End If

            strSQL = strSQL & " ORDER BY tblMemberInfo.member_no"

            ad = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim dt As New DataTable(EnumHashTableKeyConstants.Customer.ToString())
            ad.Fill(dt)
            Return dt
        Catch sqlex As SqlException
            Throw sqlex
        Catch ex As Exception
            Throw ex
        Finally
            ad = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns the Price for the given type id and item, matched against customer_id and Item_id.
    ''' Only the first row read is used, and 0.0 is returned when there is no price row.
    ''' </summary>
    Public Shared Function GetCustomerTypeBasedSKUPrice(ByVal CustomerTypeID As Int64, ByVal SKUID As Int64) As Double
        Try
            Dim strSQL As String
            strSQL = "SELECT     Price  FROM         tblDefProductPriceCustomerBased " & _
                    "  where customer_id = " & CustomerTypeID & " and Item_id =  " & SKUID & "  "
            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If dr.HasRows Then
                    dr.Read()
                    Return dr.Item("price")
                Else

                    Return 0.0
                End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Reads the member's earliest closing row in the shop, the one with the smallest
    ''' member_closing_id, which is the opening row written by Add. If there is none, the subquery
    ''' yields NULL, the outer query finds no row, and 0 is returned.
    ''' </summary>
    Public Shared Function GetOpeningBalance(ByVal CustomerId As Integer, ByVal ShopId As Integer) As Double
        Try
            Dim balance As Double
            Dim sql As String

            sql = "Select Closing_balance from tblMemberClosing where member_Closing_id=(Select Min(Member_Closing_id) from tblMemberClosing  where member_id = '" & CustomerId & "' and shop_id='" & ShopId & "')"

            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sql, Nothing)
                If dr.HasRows Then
                    While dr.Read()
                        ' Convert.ToInt32 drops the fraction with rounding to even, so 1250.5
                        ' becomes 1250 and 1251.5 becomes 1252 before being widened back to
                        ' Double.
                        balance = Convert.ToInt32(dr.Item("Closing_balance"))
                    End While
                Else
                    balance = 0
                End If
            End Using
            Return balance
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the closing date of the same earliest row that GetOpeningBalance reads. Without one,
    ''' it returns the day before the date from CBOCollectionDAL.GetServerDateTime, at midnight.
    ''' </summary>
    Public Shared Function GetOpeningDate(ByVal CustomerId As Integer, ByVal ShopId As Integer) As Date
        Try
            Dim OpeningDate As Date
            Dim sql As String
            sql = "Select Closing_Date from tblMemberClosing where member_Closing_id=(Select Min(Member_Closing_id) from tblMemberClosing  where member_id = '" & CustomerId & "' and shop_id='" & ShopId & "')"

            Using dr As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, sql, Nothing)
                If dr.HasRows Then
                    While dr.Read()
                        OpeningDate = Convert.ToDateTime(dr.Item("Closing_Date"))
                    End While
                Else
                    OpeningDate = CBOCollectionDAL.GetServerDateTime.Date.AddDays(-1)
                End If
            End Using
            Return OpeningDate
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Creates a GL detail account under the head id taken from CustomerSubSubAccHead. The code is
    ''' the head's sub_sub_code, a hyphen and the next five-digit number; for example, "1201" and
    ''' "00008" give "1201-00008". The member name becomes the title, and the new identity is stored
    ''' in GlAccNumber for MapCustomer. An empty sub_sub_code yields a code such as "-00001".
    ''' </summary>
    Private Function SaveCustomerInGL(ByRef ObjCustomer As Customer, ByVal Trans As SqlTransaction) As Boolean
        Dim strSQL As String = ""
        Dim AccountCode As String = ""
        Dim MainSubSubId As Integer
        Dim DTdates As New DataTable
        Dim dv As New DataView
        Dim strMainSubSubCode As String = String.Empty
        Try
            AccountCode = GetNewAccountCode(GetSystemConfigurationValue("CustomerSubSubAccHead"))
            strMainSubSubCode = GetMainSubSubCode(GetSystemConfigurationValue("CustomerSubSubAccHead"))
            AccountCode = strMainSubSubCode + "-" + AccountCode
            MainSubSubId = GetSystemConfigurationValue("CustomerSubSubAccHead")
            strSQL = " Insert into tblGlCOAMainSubSubDetail (main_sub_sub_id, detail_code, detail_title,end_date) Values(" & MainSubSubId & ", '" & SqlText(AccountCode) & "','" & SqlText(ObjCustomer.MemberName) & "',NULL)" & _
                          "  Select SCOPE_IDENTITY()"
            ObjCustomer.GlAccNumber = Convert.ToInt32(SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL, Nothing))
            ObjCustomer.ActivityLog.SQLType = "INSERT"
            ObjCustomer.ActivityLog.TableName = "tblGlCOAMainSubSubDetail"
            ObjCustomer.ActivityLog.SQL = strSQL
            BuildSQLLog(ObjCustomer.ActivityLog, Trans)
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Takes the highest detail_code under the head, compared as text, reads its last five
    ''' characters as a number, and adds one. For example, "1201-00007" gives 7 + 1, padded to
    ''' "00008". No rows or an empty code give "00001". Val stops at the first non-digit, and
    ''' PadLeft never shortens, so 99999 + 1 becomes "100000".
    ''' </summary>
    Public Function GetNewAccountCode(ByVal MainSubSubId As Integer) As String
        Dim ad As SqlDataAdapter
        Try
            Dim dtAccountSubSub As DataTable
            Dim strSQL As String = ""

            strSQL = ""

            strSQL = " SELECT MAX(detail_code) AS NewCode FROM tblGlCOAMainSubSubDetail GROUP BY main_sub_sub_id HAVING (main_sub_sub_id = " & MainSubSubId & " ) "
            ad = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            dtAccountSubSub = New DataTable("AccountSubSubData")
            ad.Fill(dtAccountSubSub)

            If Not dtAccountSubSub.Rows.Count = 0 Then
                If Not dtAccountSubSub.Rows(0).Item("NewCode").ToString = "" Then
                    Return (Val(Right(dtAccountSubSub.Rows(0).Item("NewCode").ToString, 5)) + 1).ToString.PadLeft(5, "0")
                Else
                    Return Val("1").ToString.PadLeft(5, "0")
                End If
            Else
                Return Val("1").ToString.PadLeft(5, "0")
            End If

        Catch sqlex As SqlException

            Throw sqlex
        Catch ex As Exception

            Throw ex
        Finally
            ad = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the head's sub_sub_code, or "" when the head is missing or its code is empty.
    ''' </summary>
    Public Function GetMainSubSubCode(ByVal GLSubSubId As Integer) As String
        Dim ad As SqlDataAdapter
        Try
            Dim dtAccountSubSub As DataTable
            Dim strSQL As String = ""

            strSQL = " Select sub_sub_code from tblGlCOAMainSubSub where main_sub_sub_id=" & GLSubSubId & " "
            ad = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            dtAccountSubSub = New DataTable("AccountSubSubData")
            ad.Fill(dtAccountSubSub)

            If Not dtAccountSubSub.Rows.Count = 0 Then
                If Not dtAccountSubSub.Rows(0).Item("sub_sub_code").ToString = "" Then
                    Return dtAccountSubSub.Rows(0).Item("sub_sub_code").ToString
                Else
                    Return ""
                End If
            Else
                Return ""
            End If

        Catch ex As Exception

            Throw ex
        Finally
            ad = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Writes the GL account number set by SaveCustomerInGL into the member row, matched on shop,
    ''' member_no and member_id. No SQL log entry is made for this update.
    ''' </summary>
    Private Function MapCustomer(ByRef ObjCustomer As Customer, ByVal Trans As SqlTransaction) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "Update  tblMemberInfo set gl_acc_member = " & ObjCustomer.GlAccNumber

            strSQL = strSQL & " WHERE shop_id = " & _
                            ObjCustomer.Shop.ShopID & " and  member_no  = '" & _
                            ObjCustomer.MemberNo & "' AND member_id" & " = " & ObjCustomer.MemberID

            SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL, Nothing)
            Return True
        Catch ex As Exception

            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' Sets the GL detail account's title to the member's current name, for the row whose
    ''' coa_detail_id equals GlAccNumber. If no row has that id, nothing changes.
    ''' </summary>
    Private Function UpdateCustomerInGL(ByRef ObjCustomer As Customer, ByVal Trans As SqlTransaction) As Boolean

        Dim strSQL As String = ""
        Dim AccountCode As String = ""
        Dim DTdates As New DataTable
        Dim dv As New DataView
        Try

            strSQL = "Update tblGlCOAMainSubSubDetail Set detail_title ='" & SqlText(ObjCustomer.MemberName) & "' where coa_detail_id = " & ObjCustomer.GlAccNumber
            SQLHelper.ExecuteScaler(Trans, CommandType.Text, strSQL, Nothing)
            ObjCustomer.ActivityLog.SQLType = "Update"
            ObjCustomer.ActivityLog.TableName = "tblGlCOAMainSubSubDetail"
            ObjCustomer.ActivityLog.SQL = strSQL
            BuildSQLLog(ObjCustomer.ActivityLog, Trans)
            Return True
        Catch ex As Exception

            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Runs the stored procedure spMembershipMailingLabel with the flag and two id lists as
    ''' NVarChar(1000) parameters and a 500-second timeout, and returns its first result set as
    ''' "GetRecords". The adapter opens and closes the unopened connection itself during Fill.
    ''' </summary>
    Public Function GetMememberMailinglbl(ByVal Flag As Integer, ByVal CityIds As String, ByVal shopIds As String) As DataTable
        Dim ad As SqlDataAdapter
        Try
            Dim strSQL As New Text.StringBuilder

            Dim myCon As New SqlClient.SqlConnection(SQLHelper.CON_STR)
            Dim MyCmd As New SqlClient.SqlCommand()
            MyCmd.CommandType = CommandType.StoredProcedure
            MyCmd.CommandText = "spMembershipMailingLabel"
            MyCmd.Connection = myCon
            MyCmd.CommandTimeout = 500

            MyCmd.Parameters.Add("@Flag", SqlDbType.Int)
            MyCmd.Parameters.Add("@CityIds", SqlDbType.NVarChar, 1000)
            MyCmd.Parameters.Add("@ShopIds", SqlDbType.NVarChar, 1000)

            MyCmd.Parameters.Item("@Flag").Value = Flag
            MyCmd.Parameters.Item("@CityIds").Value = CityIds
            MyCmd.Parameters.Item("@ShopIds").Value = shopIds

            ad = New SqlDataAdapter(MyCmd)
            Dim dt As New DataTable("GetRecords")
            ad.Fill(dt)
            MyCmd.Dispose()
            MyCmd = Nothing
            Return dt

        Catch sqlex As SqlException
            Throw sqlex
        Catch ex As Exception
            Throw ex
        Finally
            ad = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same next-number rule as GetNextNo (highest member_no in the shop plus one, or 1 for an
    ''' empty shop). The query runs through DALReports.ReturnDataRow with the caller's transaction
    ''' instead of a separate reader, and column 0 of the returned row is read, so 120 gives 121.
    ''' </summary>
    Public Function GetNextNoForCustomerLoader(ByVal ShopId As Integer, ByVal Trans As SqlTransaction) As Integer
        Dim Id As Integer
        Try

            Dim Sql As String
            Dim MyDataRow As DataRow
            Sql = "Select ISNULL(max(member_no),0) as MaxNo from  tblMemberInfo  where shop_id  = " & ShopId
            Dim rep As New DALReports()
            MyDataRow = rep.ReturnDataRow(Sql, Trans)

            Id = Convert.ToInt32(MyDataRow.Item(0))
            Id = Id + 1


            Return Id
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
