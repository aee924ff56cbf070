' Posts a shop's closing sales, receipts, expenses and cost of goods into general-ledger vouchers,
' and checks the account mappings that posting needs. funGLShopClosingEntry sets ShopId, takes the
' posting window and voucher date from open-balance rows, loads account ids from shop
' configuration, then runs the voucher builders in a fixed order inside the caller's transaction.
' Each builder sets shared fields (Comments, strVType, master_dtlCode, dtlCode, dr_Amount,
' cr_Amount) and calls funSaveVoucherMaster, which stores the new voucher_id, before
' funSaveVoucherDetail writes lines against it. New ids collect in vid_List, which
' funDelGLShopClosing later reads back to delete the details, then the masters.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Utility
Imports Model

Public Class IntegrationDAL
    ''' <summary>
    ''' Held as Long but exposed through voucher_id as Integer; the setter widens and the getter
    ''' narrows with CInt.
    ''' </summary>
    Dim _voucher_id As Long

    ''' <summary>
    ''' Supplies the year and month of voucher codes and numbering, the voucher_date column, and the
    ''' date proSetGLVariables uses to pick the financial year. proSettingDates sets it to the
    ''' latest open-balance time.
    ''' </summary>
    Dim _VoucherDate As Date
    ''' <summary>
    ''' Written to due_date on insert and update; proSettingDates sets it equal to VoucherDate.
    ''' </summary>
    Dim _DueDate As Date

    ''' <summary>
    ''' Start and end of the BETWEEN window used by every closing query; BETWEEN includes both
    ''' bounds.
    ''' </summary>
    Dim _date1 As Date
    Dim _date2 As Date
    ''' <summary>
    ''' Comma-separated voucher ids: funSaveVoucherMaster appends ", id" after each insert,
    ''' funGLShopClosingEntry trims the first comma and saves the list, and funDelGLShopClosing
    ''' reloads it for the IN (...) deletes.
    ''' </summary>
    Dim _vid_List As String
    ''' <summary>
    ''' Narration bound as paid_to on the master and as comments on detail lines. Both save methods
    ''' append the GL shop code to it in place, so its value changes after the first save.
    ''' </summary>
    Dim _Comments As String

    ''' <summary>
    ''' Account id stored in the master's coa_detail_id, where 0 becomes NULL. Builders that do not
    ''' set it leave the value an earlier builder set.
    ''' </summary>
    Dim _master_dtlCode As Integer
    ''' <summary>
    ''' Picks the SQL branch in both save methods: "Save" inserts, "Update" updates; any other text
    ''' runs neither statement but still logs and returns True.
    ''' </summary>
    Dim _Mode As String
    Dim _strNull As String
    ''' <summary>
    ''' Debit and credit of the next detail line; builders set one and zero the other before each
    ''' funSaveVoucherDetail call.
    ''' </summary>
    Dim _drAmount, _crAmount As Double
    ''' <summary>
    ''' Account id of the next detail line, kept as text and concatenated unquoted into the detail
    ''' SQL, so it must hold a number.
    ''' </summary>
    Dim _dtlAcc As String

    ''' <summary>
    ''' GL location id; 0 means not loaded yet, which makes funSaveVoucherMaster call
    ''' proSetGLVariables. Once it is non-zero that call is skipped, so the financial year found on
    ''' the first save is reused for later vouchers on the same instance.
    ''' </summary>
    Dim _GL_LocID As Integer
    ''' <summary>
    ''' Location code text placed in the middle of each voucher code.
    ''' </summary>
    Dim _GL_LocCode As String
    ''' <summary>
    ''' Financial year id written with each voucher; set by proSetGLVariables or funSetGLFyear.
    ''' </summary>
    Dim _GL_FyearID As Integer
    ''' <summary>
    ''' Shop code used in the voucher code (first three characters), in the source and shop_code
    ''' columns, and appended to Comments.
    ''' </summary>
    Dim _GLShopCode As String
    ''' <summary>
    ''' Shop every query and configuration lookup filters on; it must be set before any builder or
    ''' lookup runs, or they work on shop 0.
    ''' </summary>
    Dim _ShopId As Integer

    ''' <summary>
    ''' Voucher type text such as CRV, CPV, JV or SV; funGetVoucherTypeID maps it to an id, and its
    ''' first two characters go into the voucher code.
    ''' </summary>
    Dim _strVType As String
    ''' <summary>
    ''' When True, funValidateGLFyear passes without looking up the year status.
    ''' </summary>
    Dim _FYearOpen As Boolean

    ' New GL Integration Variables
    Dim glCashInHand_Acc As Integer
    ''' <summary>
    ''' These four account ids are filled only in funGLShopClosingEntry, by CInt over shop
    ''' configuration values; the builders use them as detail accounts and as master_dtlCode.
    ''' </summary>
    Dim glSale_Acc As Integer
    Dim glCreditCard_Acc As Integer
    Dim glShopExpense_Acc As Integer

    Public Property dr_Amount() As Double
        Get
            Return (_drAmount)
        End Get
        Set(ByVal Value As Double)
            _drAmount = Value
        End Set
    End Property

    Public Property cr_Amount() As Double
        Get
            Return (_crAmount)
        End Get
        Set(ByVal Value As Double)
            _crAmount = Value
        End Set
    End Property
    Public Property dtlCode() As String
        Get
            Return (_dtlAcc)
        End Get
        Set(ByVal Value As String)
            _dtlAcc = Value
        End Set
    End Property

    Public Property Mode() As String
        Get
            Return (_Mode)
        End Get
        Set(ByVal Value As String)
            _Mode = Value
        End Set
    End Property

    Public Property master_dtlCode() As Integer
        Get
            Return (_master_dtlCode)
        End Get
        Set(ByVal Value As Integer)
            _master_dtlCode = Value
        End Set
    End Property

    Public Property Comments() As String
        Get
            Return (_Comments)
        End Get
        Set(ByVal Value As String)
            _Comments = Value
        End Set
    End Property
    Public Property VoucherDate() As Date
        Get
            Return (_VoucherDate)
        End Get
        Set(ByVal Value As Date)
            _VoucherDate = Value

        End Set
    End Property
    Public Property DueDate() As Date
        Get
            Return (_DueDate)
        End Get
        Set(ByVal Value As Date)
            _DueDate = Value
        End Set
    End Property


    Public Property strVType() As String
        Get
            Return (_strVType)
        End Get
        Set(ByVal Value As String)
            _strVType = Value
        End Set
    End Property

    ''' <summary>
    ''' Getter narrows the Long field with CInt; ids set by a save come from Convert.ToInt32, so
    ''' they already fit an Integer.
    ''' </summary>
    Public Property voucher_id() As Integer
        Get
            Return CInt(_voucher_id)
        End Get
        Set(ByVal Value As Integer)
            _voucher_id = Value
        End Set
    End Property

    Public Property date1() As Date
        Get
            Return (_date1)
        End Get
        Set(ByVal Value As Date)
            _date1 = Value
        End Set
    End Property

    Public Property date2() As Date
        Get
            Return (_date2)
        End Get
        Set(ByVal Value As Date)
            _date2 = Value
        End Set
    End Property

    Public Property vid_List() As String
        Get
            Return (_vid_List)
        End Get
        Set(ByVal Value As String)
            _vid_List = Value
        End Set
    End Property

    Public Property GL_LocID() As Integer
        Get
            Return (_GL_LocID)
        End Get
        Set(ByVal Value As Integer)
            _GL_LocID = Value
        End Set
    End Property

    Public Property GL_LocCode() As String
        Get
            Return (_GL_LocCode)
        End Get
        Set(ByVal Value As String)
            _GL_LocCode = Value
        End Set
    End Property

    Public Property GL_FyearID() As Integer
        Get
            Return (_GL_FyearID)
        End Get
        Set(ByVal Value As Integer)
            _GL_FyearID = Value
        End Set
    End Property

    Public Property GLShopCode() As String
        Get
            Return (_GLShopCode)
        End Get
        Set(ByVal Value As String)
            _GLShopCode = Value
        End Set
    End Property

    Public Property ShopId() As Integer
        Get
            Return (_ShopId)
        End Get
        Set(ByVal Value As Integer)
            _ShopId = Value
        End Set
    End Property

    Public Property FYearOpen() As Boolean
        Get
            Return (_FYearOpen)
        End Get
        Set(ByVal Value As Boolean)
            _FYearOpen = Value
        End Set
    End Property

    Public Sub ExceptionHandlerStub()
        Try

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Writes one voucher header under trans and, in Save mode, sets voucher_id to the new row's id
    ''' for the detail lines that follow. It resolves voucher type, location, year and shop code,
    ''' builds the voucher number and code, inserts or updates, then logs a literal-valued copy of
    ''' the statement. Errors show a message box and become False; nothing here rolls back trans.
    ''' </summary>
    Public Function funSaveVoucherMaster(ByVal trans As SqlTransaction) As Boolean
        Dim strNull As String = "NULL"
        Dim strSQL As String = ""
        Dim actLog As New ActivityLog
        Try
            ' Looked up before the Mode switch for both branches; a lookup error yields 0, which
            ' is then written as voucher_type_id.
            Dim v_type_id As Integer = funGetVoucherTypeID()
            ' Location and financial year load lazily on the first voucher; proSetGLVariables
            ' picks the year containing VoucherDate, so VoucherDate must be set before this first
            ' call.
            If GL_LocID = 0 Then
                If Not proSetGLVariables(trans) Then
                    Return False
                End If
            End If
            ' In VB a Nothing string compares equal to "", so both an unset and an empty shop code
            ' trigger the configuration lookup.
            If GLShopCode = "" Then
                GLShopCode = funGetShopConfigValue("gl_shop_code")
            End If
            ' The lookup can itself return Nothing or "", so the code is tested again before it
            ' goes into the voucher code.
            If GLShopCode Is Nothing OrElse GLShopCode = "" Then
                MsgBox("GL Shop Code is not defined", MsgBoxStyle.Critical)
                Return False
            End If
            ' proSetGLVariables does not itself reject a missing location row; GL_LocID then stays
            ' 0 and this test stops the save.
            If GL_LocID = 0 Then
                MsgBox("GL Company does't exist", MsgBoxStyle.Information)
                Return False
            End If
            Dim vNo As String
            ' Update reuses the number already stored for voucher_id at this location; Save
            ' computes the next free one. Both come back as six-digit zero-padded text.
            If Mode = "Update" Then
                'Once v_no sequence bug discovered then V no must remain same in all cases
                vNo = funGetVoucherNo(trans, voucher_id, GL_LocID)
            Else
                vNo = funGetVoucherNo(trans, v_type_id)
            End If
            ' Code is year-type-location-shop-month-number. For a March VoucherDate, strVType
            ' "CRV", GL_LocCode "L1", GLShopCode "ABCDE" and vNo "000012" it gives the four-digit
            ' year followed by -CR-L1-ABC-Mar-000012; Left keeps two type letters and three shop
            ' letters, and MMM follows the current culture's month abbreviations.
            Dim v_code As String = Format(VoucherDate, "yyyy") + "-" + Left(strVType, 2) + "-" + GL_LocCode + "-" + Left(GLShopCode, 3) + "-" + Format(VoucherDate, "MMM") + "-" + vNo

            ' Case-insensitive containment test keeps the shop code from being appended twice:
            ' "Cash Sale" with code ABC becomes "Cash Sale ,GL Shop Code:ABC", and a later pass
            ' finds ABC and leaves it alone.
            If InStr(Comments, GLShopCode, CompareMethod.Text) <= 0 Then
                Comments = Comments + " ,GL Shop Code:" & GLShopCode
            End If
            Select Case Mode
                Case "Save"
                    ' A master_dtlCode of 0 stores NULL in coa_detail_id. The voucher is inserted
                    ' with post = 1, and @shop_code fills both Source and shop_code. The trailing
                    ' Scope_Identity select returns the id of this insert in the same batch.
                    strSQL = "INSERT INTO tblGlVoucher (location_id, voucher_code, finiancial_year_id, voucher_type_id, voucher_month, voucher_no, " _
                                & " voucher_date, paid_to, coa_detail_id, cheque_no, cheque_date, due_date, post, other_voucher,Source, shop_id , shop_code) VALUES (" _
                                & GL_LocID & ", @voucher_code, " & GL_FyearID & ", " & v_type_id & ", '" & Format(VoucherDate, "MMM") _
                                & "', '" & vNo & "', " _
                                & " '" & Format(VoucherDate, "yyyy-MM-dd") & "', @paid_to, " & IIf(master_dtlCode = 0, strNull, master_dtlCode) & ", " & strNull & ", " & strNull & ", '" _
                                & IIf(IsDBNull(DueDate), Format(VoucherDate, "yyyy-MM-dd"), Format(DueDate, "yyyy-MM-dd")) & "', 1,0,@shop_code," & ShopId & ", @shop_code)" _
                                & " Select Scope_Identity()"

                    'Execute the insert command & get voucher id
                    Dim insCmd As New SqlCommand(strSQL, trans.Connection, trans)
                    proAddVoucherTextParameters(insCmd, v_code)
                    ' ExecuteScalar returns the value of the trailing Scope_Identity select; the
                    ' detail inserts read this voucher_id, so a master must be saved before any of
                    ' its lines.
                    voucher_id = Convert.ToInt32(insCmd.ExecuteScalar())
                    ' Builds the list with a leading separator: starting empty, ids 41 then 42
                    ' give ", 41, 42", which funGLShopClosingEntry trims later.
                    vid_List = vid_List & ", " & voucher_id

                    'Making this query just for log reading point of view
                    actLog.SQLType = "INSERT"
                    ' Puts voucher_id first so the logged text names the row created above.
                    strSQL = "INSERT INTO tblGlVoucher (voucher_id, location_id, voucher_code, finiancial_year_id, voucher_type_id, voucher_month, voucher_no, " _
                    & " voucher_date, paid_to, coa_detail_id, cheque_no, cheque_date, due_date, post, other_voucher,Source, shop_id , shop_code) VALUES (" _
                    & voucher_id & " ,  " & GL_LocID & ", '" & v_code & "', " & GL_FyearID & ", " & v_type_id & ", '" & Format(VoucherDate, "MMM") _
                    & "', '" & vNo & "', " _
                    & " '" & Format(VoucherDate, "yyyy-MM-dd") & "', '" & Comments & "', " & IIf(master_dtlCode = 0, strNull, master_dtlCode) & ", " & strNull & ", " & strNull & ", '" _
                    & IIf(IsDBNull(DueDate), Format(VoucherDate, "yyyy-MM-dd"), Format(DueDate, "yyyy-MM-dd")) & "', 1,0,'" & GLShopCode & "'," & ShopId & ", '" & GLShopCode & "')"

                ' Update first checks that the year already stored on voucher_id is not closed; a
                ' closed year stops the save before any SQL runs.
                Case "Update"

                    If Not funValidateGLFyear() Then
                        Return False
                    End If
                    ' updateMasterVoucherInfo only returns a literal copy of the update for the
                    ' log; the statement that runs is the parameterized one below.
                    strSQL = updateMasterVoucherInfo(v_code, v_type_id, vNo)
                    actLog.SQLType = "UPDATE"

                    ' Rewrites every header field of voucher_id from current state, including the
                    ' number fetched above, so the number stays fixed while the code can change
                    ' with date, type or shop.
                    Dim updCmd As New SqlCommand("Update tblGlVoucher set  " & _
                            " voucher_code = @voucher_code, " & _
                            " finiancial_year_id = " & GL_FyearID & ", " & _
                            " voucher_type_id = " & v_type_id & ", " & _
                            " voucher_month = '" & Format(VoucherDate, "MMM") & "', " & _
                            " voucher_no = '" & vNo & "', " & _
                            " voucher_date = '" & Format(VoucherDate, "yyyy-MM-dd") & "', " & _
                            " paid_to = @paid_to, " & _
                            " coa_detail_id = " & IIf(master_dtlCode = 0, "NULL", master_dtlCode) & ", " & _
                            " due_date = '" & Format(DueDate, "yyyy-MM-dd") & "' ," & _
                            " source = @shop_code, " & _
                            " shop_id = " & ShopId & ", " & _
                            " shop_code = @shop_code " & _
                            " where voucher_id = " & voucher_id & "", trans.Connection, trans)
                    proAddVoucherTextParameters(updCmd, v_code)
                    updCmd.ExecuteNonQuery()
            End Select
            ' Logging runs for both branches and also when Mode matched neither, in which case
            ' strSQL is empty.
            actLog.TableName = "tblGlVoucher"
            actLog.SQL = strSQL
            BuildSQLLog(actLog, trans)
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Binds the three text values shared by the master insert and update; If(x, "") sends an empty
    ''' string instead of Nothing, so each placeholder always has a value.
    ''' </summary>
    Private Sub proAddVoucherTextParameters(ByVal cmd As SqlCommand, ByVal v_code As String)
        cmd.Parameters.AddWithValue("@voucher_code", If(v_code, ""))
        cmd.Parameters.AddWithValue("@paid_to", If(Comments, ""))
        cmd.Parameters.AddWithValue("@shop_code", If(GLShopCode, ""))
    End Sub

    ''' <summary>
    ''' Tells whether VoucherDate lies in another month or year than the voucher_date stored for
    ''' voucher_id, reading outside any transaction. A stored March voucher moved to April of the
    ''' same year gives True; one moved within March gives False.
    ''' </summary>
    Public Function funGetDateDiff() As Boolean
        Try
            Dim strSQL As String = " SELECT     voucher_date " & _
                                   " FROM         tblGlVoucher " & _
                                   " WHERE     (voucher_id = " & voucher_id & ")"
            ' CDate fails on a DBNull scalar, and the catch returns False; a Date equal to
            ' Nothing, the default date, also returns False.
            Dim Vdate As Date = CDate(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL))
            If Vdate = Nothing Then
                Return False
            Else
                ' The condition reduces to "year differs or month differs"; months are compared as
                ' MMM text, which is distinct per month within one culture.
                If Format(VoucherDate, "yyyy") <> Format(Vdate, "yyyy") Or (Format(VoucherDate, "yyyy") = Format(Vdate, "yyyy") And Format(VoucherDate, "MMM") <> Format(Vdate, "MMM")) Then
                    Return True
                Else
                    Return (False)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Maps strVType to its id through a parameterized query; on error it shows a message and,
    ''' reaching the end without a Return, yields the Integer default 0.
    ''' </summary>
    Public Function funGetVoucherTypeID() As Integer
        Try
            Dim strSQL As String
            strSQL = "select voucher_type_id from tblGlDefVoucherType where voucher_type=@voucher_type "
            Return CInt(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, New SqlParameter() {New SqlParameter("@voucher_type", If(strVType, ""))}))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Function

    ''' <summary>
    ''' Next voucher number for VoucherDate's month within the current financial year, voucher type
    ''' and location. If the highest stored number is 41 the result is 42, padded to "000042". A
    ''' query error returns "", which leaves the voucher code ending in a dash.
    ''' </summary>
    Public Function funGetVoucherNo(ByVal trans As SqlTransaction, ByVal vTypeID As Integer) As String
        Try
            'Read the vouhcer NO
            Dim strSQL As String = "select isnull(max(voucher_no),0)+1 as voucher_no from tblGlvoucher" _
                            & " Where Month(voucher_date)=" & DateAndTime.Month(VoucherDate) & " and finiancial_year_id=" & GL_FyearID & " and voucher_type_id=" & vTypeID & " and location_id=" & GL_LocID & ""

            ' Runs on trans, so vouchers inserted earlier in the same closing run are counted and
            ' numbers keep rising within it.
            Dim vNo As String = CStr(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL))
            Return vNo.PadLeft(6, "0"c)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Writes one line of the voucher in voucher_id from dtlCode, dr_Amount, cr_Amount and
    ''' Comments. Save inserts a new row; Update sets the amounts and comments of every line in that
    ''' voucher posted to dtlCode, so all such lines receive the same values. It logs a literal copy
    ''' and returns False with a message on any error.
    ''' </summary>
    Public Function funSaveVoucherDetail(ByVal trans As SqlTransaction) As Boolean
        Dim strNull As String = "NULL"
        Dim strSQL As String = ""
        Dim actLog As New ActivityLog
        Try
            ' After funSaveVoucherMaster the shop code is normally already in Comments, so this
            ' adds it only when a builder changed Comments between the master and its lines.
            If InStr(Comments, GLShopCode, CompareMethod.Text) <= 0 Then
                Comments = Comments + " ,GL Shop Code:" & GLShopCode
            End If
            Select Case Mode
                Case "Save"
                    ' cost_center_id, sp_refrence and direction are always NULL; the trailing
                    ' Scope_Identity select returns the new detail id.
                    strSQL = "INSERT INTO tblGlVoucherDetail  (voucher_id, location_id, coa_detail_id, comments, debit_amount, credit_amount, cost_center_id, sp_refrence, direction, shop_id)    VALUES     (" & voucher_id & "," & GL_LocID & ", " & dtlCode _
                             & ",@comments," & dr_Amount & "," & cr_Amount & ", " & strNull & ", " & strNull & ", " & strNull & ", " & ShopId & ") Select Scope_Identity()"
                    actLog.SQLType = "INSERT"
                    Dim insCmd As New SqlCommand(strSQL, trans.Connection, trans)
                    insCmd.Parameters.AddWithValue("@comments", If(Comments, ""))
                    ' The detail id is used only to build the logged copy below.
                    Dim vdetail_id As Long = Convert.ToInt64(insCmd.ExecuteScalar())
                    strSQL = "INSERT INTO tblGlVoucherDetail  (voucher_detail_id , voucher_id, location_id, coa_detail_id, comments, debit_amount, credit_amount, cost_center_id, sp_refrence, direction, shop_id)    VALUES     (" & vdetail_id & " ,  " & voucher_id & "," & GL_LocID & ", " & dtlCode _
                           & ",'" & Comments & "'," & dr_Amount & "," & cr_Amount & ", " & strNull & ", " & strNull & ", " & strNull & ", " & ShopId & ")"
                Case "Update"
                    ' Literal version of the update, kept in strSQL for the log only.
                    strSQL = "Update tblGlVoucherDetail set " & _
                             "   debit_amount=" & dr_Amount & ",    credit_amount = " & cr_Amount & ",    comments='" & Comments & "'" & _
                             "    Where voucher_id = " & voucher_id & " And coa_detail_id = " & dtlCode & " "
                    ' Binds only comments; the amounts and the two key values are concatenated,
                    ' and rows are matched by voucher_id and account.
                    Dim updCmd As New SqlCommand("Update tblGlVoucherDetail set " & _
                             "   debit_amount=" & dr_Amount & ",    credit_amount = " & cr_Amount & ",    comments=@comments" & _
                             "    Where voucher_id = " & voucher_id & " And coa_detail_id = " & dtlCode & " ", trans.Connection, trans)
                    updCmd.Parameters.AddWithValue("@comments", If(Comments, ""))
                    updCmd.ExecuteNonQuery()
                    actLog.SQLType = "UPDATE"

            End Select
            actLog.TableName = "tblGlVoucherDetail"
            actLog.SQL = strSQL
            BuildSQLLog(actLog, trans)
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the supplier's GL account id under trans; a NULL column gives 0, and an error also
    ''' ends as 0, the Integer default.
    ''' </summary>
    Public Function funGetSupplierID(ByVal trans As SqlTransaction, ByVal supp_id As Integer) As Integer
        Try
            Dim strSQL As String

            strSQL = "select gl_acc_supplier from tblDefSuppliers where supplier_id=" & supp_id & ""
            Dim col As Object = SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL)
            ' IIf returns Object; the DBNull case becomes 0 and any other value is converted to
            ' the Integer return type.
            Return IIf(IsDBNull(col), 0, col)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Function

    ''' <summary>
    ''' Reads a shop configuration value by name for ShopId, outside any transaction; errors show a
    ''' message and return "".
    ''' </summary>
    Public Function funGetShopConfigValue(ByVal config_name As String) As String
        Try
            Dim strSQL As String
            strSQL = "select config_value from tblShopConfiguration where shop_id=" & ShopId & " and config_name=@config_name"
            Return CStr(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, New SqlParameter() {New SqlParameter("@config_name", If(config_name, ""))}))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same lookup for an explicit shop id, used by the validators that receive a shop rather than
    ''' reading ShopId.
    ''' </summary>
    Public Function funGetShopConfigValue(ByVal config_name As String, ByVal MShopID As Integer) As String
        Try
            Dim strSQL As String
            strSQL = "select config_value from tblShopConfiguration where shop_id=" & MShopID & " and config_name=@config_name"
            Return CStr(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, New SqlParameter() {New SqlParameter("@config_name", If(config_name, ""))}))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Deletes the detail lines of the vouchers in VID_List for this location and ShopId. It
    ''' reloads the GL location from system configuration, then requires funValidateGLFyear, which
    ''' looks at the year of the voucher in voucher_id rather than the listed ids. VID_List goes
    ''' straight into IN (...), so it must be comma-separated numbers.
    ''' </summary>
    Public Function funDelDetailEntry(ByVal trans As SqlTransaction, ByVal VID_List As String) As Boolean
        Try
            Dim strSQL As String
            ' Runs on its own connection, not trans; it sets GL_LocID and GL_LocCode, which
            ' funDelMasterEntry then reuses.
            strSQL = "select location_id, location_code from tblGlDefLocation where location_id=" & Utility.GetSystemConfigurationValue("gl_location_code") & ""
            Dim dt As New DataTable
            Dim da As New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Try
                da.Fill(dt)
                If dt.Rows.Count <> 0 Then
                    GL_LocCode = CStr(dt.Rows(0)("location_code"))
                    GL_LocID = CInt(dt.Rows(0)("location_id"))
                Else
                    ' No configured location: nothing is deleted and False is returned without a
                    ' message.
                    Return False
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
            ' With FYearOpen False the year check uses voucher_id, so that field must point at a
            ' voucher of the same year before deleting.
            If funValidateGLFyear() Then
                ' The location_id and shop_id filters limit the delete to this shop's vouchers at
                ' the current location even if the list holds other ids.
                strSQL = "Delete from TblGlVoucherDetail Where location_id=" & GL_LocID & " and shop_id=" & ShopId & "  and voucher_id in (" & VID_List & ")"
                SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)

                Dim actLog As New ActivityLog
                actLog.SQLType = "DELETE"
                actLog.TableName = "TblGlVoucherDetail"
                actLog.SQL = strSQL
                BuildSQLLog(actLog, trans)

                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Deletes the voucher headers in VID_List for GL_LocID and ShopId. It does not load the
    ''' location itself and relies on funDelDetailEntry having set GL_LocID; with GL_LocID still 0
    ''' the filter matches only location 0. Running after the detail delete removes lines before the
    ''' headers they reference.
    ''' </summary>
    Public Function funDelMasterEntry(ByVal trans As SqlTransaction, ByVal VID_List As String) As Boolean
        Try

            Dim strSQL As String
            strSQL = "Delete from TblGlVoucher Where location_id=" & GL_LocID & " and shop_id=" & ShopId & "  and voucher_id in (" & VID_List & ")"
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)


            Dim actLog As New ActivityLog
            actLog.SQLType = "DELETE"
            actLog.TableName = "TblGlVoucher"
            actLog.SQL = strSQL
            BuildSQLLog(actLog, trans)

            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True at once when FYearOpen is set; otherwise reads the status of the financial year
    ''' stored on voucher_id at GL_LocID. Only the exact text "Closed" blocks, with a message; any
    ''' other status passes, and a lookup error returns False.
    ''' </summary>
    Public Function funValidateGLFyear() As Boolean
        Try
            If FYearOpen = True Then
                Return True
            End If

            Dim strSQL As String = "select status from tblGlDefFinancialYearstatus" _
            & " where financial_year_id = (select finiancial_year_id from tblGlVoucher where voucher_id=" & voucher_id & ") and location_id=" & GL_LocID & ""
            ' Reads through the connection string, not a transaction, so it sees only committed
            ' voucher and status rows.
            Dim status As String = CStr(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL))
            If status = "Closed" Then
                MsgBox("This voucher belongs to a closed GL financial year", MsgBoxStyle.Critical)
                Return False
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Total sales tax on a batch for ShopId: Sale_Tax_Amount × purchase_qty over active products,
    ''' with NULLs as 0, so an empty batch gives 0 rather than NULL. Tax 1.5 on qty 10 plus 2 on qty
    ''' 4 gives 23. Errors show a message and return 0.0.
    ''' </summary>
    Public Function funGetSalesTax(ByVal trans As SqlTransaction, ByVal Batch_No As Double) As Double
        Try
            Dim strSQL As String

            strSQL = "SELECT     isNull(SUM(ISNULL(tblProductionInventory.Sale_Tax_Amount, 0) * ISNULL(tblProductionInventory.purchase_qty, 0)),0) AS SalesTax " _
                    & " FROM         tblDefProducts INNER JOIN  tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN " _
                    & " tblProductionInventory ON tblProductItem.Product_Item_ID = tblProductionInventory.Product_Item_ID " _
                    & " WHERE     (tblDefProducts.status = 1) AND (tblProductionInventory.shop_id = '" & ShopId & "') AND (tblProductionInventory.Batch_No = '" & Batch_No & "')"

            Return CDbl(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return 0.0
        End Try
    End Function

    ''' <summary>
    ''' Batch stock value for ShopId: (unit price − discount) × (transfer quantity − sampling −
    ''' scheme) over active products that have a line item. Price 100, discount 10, transfer 5,
    ''' sampling 1, scheme 0 gives 90 × 4 = 360. The outer SUM has no ISNULL, so an empty batch
    ''' yields NULL, CDbl fails and the catch returns 0.0 after a message.
    ''' </summary>
    Public Function funGetStockValue(ByVal trans As SqlTransaction, ByVal Batch_No As Double) As Double
        Try
            Dim strSQL As String
            strSQL = "SELECT     SUM((tblProductionInventory.Product_Unit_Price - ISNULL(tblProductionInventory.Product_Discount_amount, 0)) " _
                   & "    * (tblProductionInventory.transfer_quantity - ISNULL(tblProductionInventory.Product_Sampling, " _
                   & "    0) - ISNULL(tblProductionInventory.Product_scheme, 0))) AS StockValue   " _
                   & " FROM         tblDefProducts INNER JOIN    tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN    " _
                   & " tblProductionInventory ON tblProductItem.Product_Item_ID = tblProductionInventory.Product_Item_ID " _
                   & "    INNER JOIN tblDefLineItems on tblDefProducts.line_item_id= tblDefLineItems.line_item_id " _
                   & "   WHERE     (tblDefProducts.status = 1) AND (tblProductionInventory.shop_id = '" & ShopId & "') AND (tblProductionInventory.Batch_No = '" & Batch_No & "')"
            Return CDbl(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return 0.0
        End Try
    End Function

    ''' <summary>
    ''' Same stock-value formula as funGetStockValue, split into one row per line item with its GL
    ''' account in gl_acc_LineItem, read under trans. Returns Nothing after a message on error, so
    ''' the table must be checked before use.
    ''' </summary>
    Public Function funGetLineItemInfo(ByVal trans As SqlTransaction, ByVal Batch_No As Double) As DataTable
        Dim cmd As New SqlCommand
        Try
            Dim strSQL As String
            strSQL = "SELECT     SUM((tblProductionInventory.Product_Unit_Price - ISNULL(tblProductionInventory.Product_Discount_amount, 0)) " _
                   & "  * (tblProductionInventory.transfer_quantity - ISNULL(tblProductionInventory.Product_Sampling, " _
                   & "         0) - ISNULL(tblProductionInventory.Product_scheme, 0))) AS Amt, tblDefProducts.line_item_id, " _
                   & "   tblDefLineItems.gl_acc_LineItem  " _
                   & "   FROM      tblDefProducts INNER JOIN    " _
                   & "     tblProductItem ON tblDefProducts.product_id = tblProductItem.Product_ID INNER JOIN    " _
                   & "     tblProductionInventory ON tblProductItem.Product_Item_ID = tblProductionInventory.Product_Item_ID " _
                   & "   INNER JOIN tblDefLineItems on tblDefProducts.line_item_id= tblDefLineItems.line_item_id " _
                   & "   WHERE     (tblDefProducts.status = 1) AND (tblProductionInventory.shop_id = '" & ShopId & "') AND (tblProductionInventory.Batch_No = '" & Batch_No & "') " _
                   & "   GROUP BY tblDefProducts.line_item_id, tblDefLineItems.gl_acc_LineItem "

            cmd.CommandText = strSQL
            cmd.Connection = trans.Connection
            cmd.Transaction = trans
            Dim dt As New DataTable
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds the whole closing posting for shop_id inside trans and records which vouchers it
    ''' created. Each builder returns True when it has no rows, so only the kinds present in the
    ''' window produce vouchers. A False from any step stops the run and returns False with earlier
    ''' inserts still in trans; exceptions are rethrown to the caller rather than shown.
    ''' </summary>
    Public Function funGLShopClosingEntry(ByVal trans As SqlTransaction, ByVal shop_id As Integer) As Boolean
        Try
            ' ShopId has to be set first, because proSettingDates and funGetShopConfigValue filter
            ' on it.
            ShopId = shop_id
            ' Must come next: it sets date1, date2 and VoucherDate, which every query and the
            ' fiscal-year lookup depend on. It shows its own error and returns nothing, so if it
            ' fails the run goes on with whatever dates the instance already held.
            proSettingDates(trans)

            ' Forces inserts in both save methods. GL_LocID is not reset, so an instance reused
            ' for another closing keeps its earlier location and financial year.
            Mode = "Save"
            ' Loaded here, after ShopId is set, so funSaveVoucherMaster does not need its own
            ' lookup.
            GLShopCode = funGetShopConfigValue("gl_shop_code")
            ' Cleared so the saved list holds only this run's vouchers.
            vid_List = ""

            ' CInt throws on an empty or non-numeric value; that reaches the catch below and is
            ' rethrown to the caller.
            glCashInHand_Acc = CInt(funGetShopConfigValue("gl_acc_cash_in_hand"))
            glSale_Acc = CInt(funGetShopConfigValue("gl_acc_sale"))
            glCreditCard_Acc = CInt(funGetShopConfigValue("gl_acc_cr_card_rec"))
            glShopExpense_Acc = CInt(funGetShopConfigValue("gl_acc_expense"))

            ' The builders run in this order and share instance state: each sets Comments,
            ' strVType and the amounts before saving, and only some set master_dtlCode, so the
            ' others inherit the last value set.
            If Not funGLCashVoucher(trans) Then
                Return False
            End If
            If Not funGLCashCustVoucher(trans) Then
                Return False
            End If
            If Not funGLCreditCustVoucher(trans) Then
                Return False
            End If
            If Not funGLCreditCardVoucher(trans) Then
                Return False
            End If
            If Not funGLCreditCardCustVoucher(trans) Then
                Return False
            End If
            If Not funGLCOGSVoucher(trans) Then
                Return False
            End If
            If Not funGLShopExpenseVoucher(trans) Then
                Return False
            End If

            ' Customer receipt vouchers are posted only when the system setting is exactly "True".
            If Utility.GetSystemConfigurationValue("allowed_customer_receipt") = "True" Then
                If Not funGLCashReceiptVoucher(trans) Then
                    Return False
                End If

                If Not funGLCrCardRecVoucher(trans) Then
                    Return False
                End If

            End If

            ' Nothing was posted, so the open-balance row is left untouched.
            If vid_List = "" Then
                Return True
            End If
            ' Right drops only the first character: ", 41, 42" becomes " 41, 42", which still
            ' reads as an IN list.
            vid_List = Right(vid_List, Len(vid_List) - 1) 'remove first extra comma (,)
            ' Stores the list on the shop's newest open-balance row, the row funDelGLShopClosing
            ' reads back.
            Dim strSQL As String = "Update tblDefShopOpenBalance set voucher_list_new = '" & vid_List & "'" _
            & " where shop_open_balance_id = (select max(shop_open_balance_id ) from tblDefShopOpenBalance where shop_id = " & _ShopId & ")"
            If Not SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL) Then
                Return False
            End If
            Dim actLog As New ActivityLog
            actLog.SQLType = "UPDATE"
            actLog.TableName = "tblDefShopOpenBalance"
            actLog.SQL = strSQL
            BuildSQLLog(actLog, trans)
            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Checks the shop's configured GL accounts and throws an Exception whose message is a code:
    ''' "01" cash in hand, "02" sale, "04" expense, "05" COGS, and "06" stock value when line-item
    ''' posting is off. A value counts as missing when Nothing, blank after Trim, or "0". Returns
    ''' True when all pass.
    ''' </summary>
    Public Function ValidateGLAccounts(ByVal MShopId As Integer) As Boolean
        Dim GlCashInHandAcc As String
        Dim GlSaleAcc As String
        Dim GlCardRecvAcc As String
        Dim GlExpenseAcc As String
        Dim GlCogsAcc As String
        Dim lineitemwise As Boolean = False

        GlCashInHandAcc = String.Empty
        GlSaleAcc = String.Empty
        GlCardRecvAcc = String.Empty
        GlExpenseAcc = String.Empty
        Dim StockValAcc As String = String.Empty
        GlCogsAcc = String.Empty
        Try
            GlCashInHandAcc = funGetShopConfigValue("gl_acc_cash_in_hand", MShopId)
            GlSaleAcc = funGetShopConfigValue("gl_acc_sale", MShopId)
            GlCardRecvAcc = funGetShopConfigValue("gl_acc_cr_card_rec", MShopId)
            GlExpenseAcc = funGetShopConfigValue("gl_acc_expense", MShopId)
            GlCogsAcc = funGetShopConfigValue("gl_acc_COGS", MShopId)
            ' Checks run in code order, so only the first missing account is reported.
            If (Not GlCashInHandAcc Is Nothing) Then
                If (GlCashInHandAcc.ToString().Trim() = String.Empty Or
                    GlCashInHandAcc.ToString().Trim() = "0") Then
                    Throw New Exception("01")
                End If
            Else
                Throw New Exception("01")
            End If

            If (Not GlSaleAcc Is Nothing) Then
                If (GlSaleAcc.ToString().Trim() = String.Empty Or
                    GlSaleAcc.ToString().Trim() = "0") Then
                    Throw New Exception("02")
                End If
            Else
                Throw New Exception("02")
            End If


            If (Not GlExpenseAcc Is Nothing) Then
                If (GlExpenseAcc.ToString().Trim() = String.Empty Or
                    GlExpenseAcc.ToString().Trim() = "0") Then
                    Throw New Exception("04")
                End If
            Else
                Throw New Exception("04")
            End If

            If (Not GlCogsAcc Is Nothing) Then
                If (GlCogsAcc.ToString().Trim() = String.Empty Or
                    GlCogsAcc.ToString().Trim() = "0") Then
                    Throw New Exception("05")
                End If
            Else
                Throw New Exception("05")
            End If

            ' IIf gives 1 or 0, converted to Boolean; only the exact text "True" means line-item
            ' posting, and then no stock value account is needed because funGLCOGSVoucher credits
            ' each line item's own account.
            lineitemwise = IIf(GetSystemConfigurationValue("line_item_wise_integrated") = "True", 1, 0)
            If lineitemwise = False Then
                StockValAcc = GetSystemConfigurationValue("gl_acc_stock_value_account")
                If (Not StockValAcc Is Nothing) Then
                    If (StockValAcc.ToString().Trim() = String.Empty Or
                        StockValAcc.ToString().Trim() = "0") Then
                        Throw New Exception("06")
                    End If
                Else
                    Throw New Exception("06")
                End If
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Checks the accounts a supplier purchase posting needs and throws an Exception with a code
    ''' for the first one missing: "001" supplier, "002" sales tax payable, "003" loading, "004"
    ''' freight, "005" other expense, "006" stock value or "008" line items without accounts, and
    ''' "007" the shop's cash in hand. A value of "" or "0" counts as missing.
    ''' </summary>
    Public Function ValidateAccMapp_4Purchase(ByVal SupplierId As Integer, ByVal shopid As Integer, Optional ByVal Condition As String = "") As Boolean
        Dim SaltaxAcc As String = String.Empty
        Dim LdgExpAcc As String = String.Empty
        Dim FtExpAcc As String = String.Empty
        Dim OtExpAcc As String = String.Empty
        Dim StockValAcc As String = String.Empty
        Dim PYableAcc As String = String.Empty

        Try
            Dim SuppalAcc As String = getSuppGLCode(SupplierId)
            ' Each system value is read once for the DBNull test and again for the assignment; a
            ' DBNull leaves the String.Empty default, which later counts as missing.
            If Not IsDBNull(GetSystemConfigurationValue("gl_acc_sales_tax_payable")) Then SaltaxAcc = GetSystemConfigurationValue("gl_acc_sales_tax_payable")
            If Not IsDBNull(GetSystemConfigurationValue("gl_acc_loading_expense")) Then LdgExpAcc = GetSystemConfigurationValue("gl_acc_loading_expense")
            If Not IsDBNull(GetSystemConfigurationValue("gl_acc_freight_expense")) Then FtExpAcc = GetSystemConfigurationValue("gl_acc_freight_expense")
            If Not IsDBNull(GetSystemConfigurationValue("gl_acc_other_expense")) Then OtExpAcc = GetSystemConfigurationValue("gl_acc_other_expense")
            If Not IsDBNull(GetSystemConfigurationValue("gl_acc_stock_value_account")) Then StockValAcc = GetSystemConfigurationValue("gl_acc_stock_value_account")

            ' The shop's cash-in-hand account is taken as the payable account here; it is checked
            ' only when Condition is empty.
            PYableAcc = funGetShopConfigValue("gl_acc_cash_in_hand", shopid)

            If (Not SuppalAcc Is Nothing) Then
                If (SuppalAcc = String.Empty Or
                    SuppalAcc = "" Or
                    SuppalAcc = "0") Then
                    Throw New Exception("001")
                End If
            Else
                Throw New Exception("001")
            End If

            If (Not SaltaxAcc Is Nothing) Then
                If (SaltaxAcc = String.Empty Or
                    SaltaxAcc = "" Or
                    SaltaxAcc = "0") Then
                    Throw New Exception("002")
                End If
            Else
                Throw New Exception("002")
            End If

            If (Not LdgExpAcc Is Nothing) Then
                If (LdgExpAcc = String.Empty Or
                    LdgExpAcc = "" Or
                    LdgExpAcc = "0") Then
                    Throw New Exception("003")
                End If
            Else
                Throw New Exception("003")
            End If

            If (Not FtExpAcc Is Nothing) Then
                If (FtExpAcc = String.Empty Or
                    FtExpAcc = "" Or
                    FtExpAcc = "0") Then
                    Throw New Exception("004")
                End If
            Else
                Throw New Exception("004")
            End If

            If (Not OtExpAcc Is Nothing) Then
                If (OtExpAcc = "" Or
                    OtExpAcc = "0") Then
                    Throw New Exception("005")
                End If
            Else
                Throw New Exception("005")
            End If

            ' Only the exact text "False" selects the stock value check; any other value,
            ' including empty, takes the line-item branch, which throws "008" when any line item
            ' lacks a GL account.
            If GetSystemConfigurationValue("line_item_wise_integrated") = "False" Then
                If (Not StockValAcc Is Nothing) Then
                    If (StockValAcc = "" Or
                        StockValAcc = "0") Then
                        Throw New Exception("006")
                    End If
                Else
                    Throw New Exception("006")
                End If

            Else
                If funGetLineItemGL() > 0 Then
                    Throw New Exception("008")
                End If
            End If

            ' Any non-empty Condition skips the cash-in-hand check.
            If Condition = "" Then
                If (Not PYableAcc Is Nothing) Then
                    If (PYableAcc = "" Or
                        PYableAcc = "0") Then
                        Throw New Exception("007")
                    End If
                Else
                    Throw New Exception("007")
                End If
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Counts line items whose gl_acc_LineItem is NULL or empty text, over all line items
    ''' regardless of shop; a positive count makes ValidateAccMapp_4Purchase throw "008". Errors are
    ''' rethrown.
    ''' </summary>
    Public Function funGetLineItemGL() As Integer
        Try
            Dim Str As String
            Dim result As Integer
            Str = "Select Count(line_item_id) from tblDefLineItems where (gl_acc_LineItem IS NULL Or gl_acc_LineItem = '')"

            result = CInt(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, Str))

            Return result
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Posts the shop's expense transactions in the date1–date2 window as one cash payment voucher:
    ''' cash in hand credited, the shop expense account debited. ABS makes the total positive, so
    ''' the sides never swap.
    ''' </summary>
    Public Function funGLShopExpenseVoucher(ByVal trans As SqlTransaction) As Boolean
        Dim cmd As New SqlCommand
        Dim dt As New DataTable
        Dim tmpDetailAmt As Double = 0.0
        Dim tmpMasterAmt As Double = 0.0

        Try
            Dim strSQL As String

            ' The extra GROUP BY columns come from the single tblDefShops row of ShopId, so the
            ' result has at most one row.
            strSQL = "SELECT     tblDefShops.shop_id, ABS(SUM(tblAccountTransactions.amount)) AS amt " _
                    & "   FROM         tblAccountTransactions INNER JOIN " _
                    & "         tblDefAccountHeads ON tblAccountTransactions.account_id = tblDefAccountHeads.account_id INNER JOIN " _
                    & "         tblDefShops ON tblAccountTransactions.shop_id = tblDefShops.shop_id " _
                    & "   WHERE     (tblAccountTransactions.transaction_time BETWEEN '" & Format(date1, "yyyy-MM-dd hh:mm:ss tt") _
                    & "' AND '" & Format(date2, "yyyy-MM-dd hh:mm:ss tt") & "') AND " _
                    & "         (tblAccountTransactions.shop_id = " & ShopId & ") AND (tblDefAccountHeads.account_type = 'Expense') " _
                    & "   GROUP BY tblDefShops.shop_id, tblDefShops.gl_acc_cash_in_hand, tblDefShops.gl_acc_expense"


            cmd.CommandText = strSQL
            cmd.Connection = trans.Connection
            cmd.Transaction = trans

            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
            ' An empty result returns True before any header is written, so no voucher without
            ' lines is created.
            If dt.Rows.Count = 0 Then
                Return True
            End If

            ' master_dtlCode is set to cash in hand so the CPV header carries that account.
            Comments = "Shop Expenses"
            strVType = "CPV"
            master_dtlCode = glCashInHand_Acc
            If Not funSaveVoucherMaster(trans) Then
                Return False
            End If
            'Shop Cash In Hand - Cr
            dtlCode = CStr(glCashInHand_Acc)
            cr_Amount = CDbl(dt.Rows(0)("amt"))
            dr_Amount = 0.0
            tmpMasterAmt = cr_Amount
            If Not funSaveVoucherDetail(trans) Then
                Return False
            End If
            'Shop Expense - Dr
            dtlCode = CStr(glShopExpense_Acc)
            cr_Amount = 0.0
            dr_Amount = CDbl(dt.Rows(0)("amt"))
            tmpDetailAmt = dr_Amount

            ' Both sides come from the same row; the rounded comparison runs before the second
            ' line is written, and a mismatch throws into the catch, which returns False.
            If Math.Round(tmpDetailAmt, gintAmountRound) <> Math.Round(tmpMasterAmt, gintAmountRound) Then
                Throw New Exception("Critical failure, Voucher is unbalanced due to unspecified reason, Please try again")
            End If

            If Not funSaveVoucherDetail(trans) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Posts net cash takings of the window as one cash receipt voucher. The query sums Cash_amt of
    ''' non-credit sales whose member is absent (the left join leaves allow_credit NULL) or not
    ''' allowed credit, so credit members' cash is left to funGLCashCustVoucher. A positive total
    ''' credits sales and debits cash in hand.
    ''' </summary>
    Private Function funGLCashVoucher(ByVal trans As SqlTransaction) As Boolean
        Dim cmd As New SqlCommand
        Dim dt As New DataTable
        Dim tmpDetailAmt As Double = 0.0
        Dim tmpMasterAmt As Double = 0.0

        Try
            Dim strSQL As String

            strSQL = "SELECT     tblSales.shop_id, SUM(tblSales.Cash_amt) AS amt " & _
                     " FROM         tblSales INNER JOIN " & _
                     "       tblDefShops ON tblSales.shop_id = tblDefShops.shop_id LEFT OUTER JOIN " & _
                     "       tblMemberInfo ON tblSales.member_id = tblMemberInfo.member_id AND tblSales.memberShopID = tblMemberInfo.shop_id " & _
                     " WHERE     (tblMemberInfo.allow_credit IS NULL OR " & _
                     "       tblMemberInfo.allow_credit = 0) AND (tblSales.sale_date  BETWEEN '" & Format(date1, "yyyy-MM-dd hh:mm:ss tt") & "'" & _
                     " AND '" & Format(date2, "yyyy-MM-dd hh:mm:ss tt") & "') AND " & _
                     "       (tblSales.shop_id = " & ShopId & ") AND " & _
                     "       ((tblSales.isCreditSale IS NULL) OR " & _
                     "       (tblSales.isCreditSale = 0))" & _
                     " AND Cash_amt <> 0  " & _
                     " GROUP BY tblSales.shop_id, tblDefShops.gl_acc_sale, tblDefShops.gl_acc_cash_in_hand "
            cmd.CommandText = strSQL
            cmd.Connection = trans.Connection
            cmd.Transaction = trans

            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
            If dt.Rows.Count = 0 Then
                Return True
            End If

            'Sale
            Comments = "Cash Sale"
            strVType = "CRV"
            master_dtlCode = glCashInHand_Acc
            If Not funSaveVoucherMaster(trans) Then
                Return False
            End If

            ' The return branch keeps the sign: a net of -250 posts debit -250 to sales and,
            ' below, credit -250 to cash in hand. A net of exactly 0, possible when sales and
            ' returns cancel, also takes this branch and posts two zero lines.
            If dt.Rows(0)("amt") > 0 Then
                Comments = "Cash Sale"
                dtlCode = CStr(glSale_Acc)
                cr_Amount = CDbl(dt.Rows(0)("amt"))
                dr_Amount = 0.0
                tmpDetailAmt = cr_Amount
            Else
                Comments = "Cash Sale Return"
                dtlCode = CStr(glSale_Acc)
                dr_Amount = CDbl(dt.Rows(0)("amt"))
                cr_Amount = 0.0
                tmpMasterAmt = dr_Amount
            End If
            If Not funSaveVoucherDetail(trans) Then
                Return False
            End If

            'Shop Cash In Hand - Dr
            If dt.Rows(0)("amt") > 0 Then
                Comments = "Cash Sale"
                dtlCode = CStr(glCashInHand_Acc)
                cr_Amount = 0.0
                dr_Amount = CDbl(dt.Rows(0)("amt"))
                tmpMasterAmt = dr_Amount
            Else
                Comments = "Cash Sale Return"
                dtlCode = CStr(glCashInHand_Acc)
                dr_Amount = 0.0
                cr_Amount = CDbl(dt.Rows(0)("amt"))
                tmpDetailAmt = cr_Amount
            End If

            ' tmpMasterAmt and tmpDetailAmt receive the two sides in either branch, so the check
            ' compares the debit and credit just set.
            If Math.Round(tmpMasterAmt, gintAmountRound) <> Math.Round(tmpDetailAmt, gintAmountRound) Then
                Throw New Exception("Critical failure, Voucher is unbalanced due to unspecified reason, Please try again")
            End If

            If Not funSaveVoucherDetail(trans) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Posts cost of goods sold for the window as one journal voucher, costing each sale line at
    ''' qty × avg_Cost and grouping by line item. With line-item posting off, the total credits the
    ''' system stock value account and debits the shop's COGS account; with it on, each line item's
    ''' account is credited and COGS debited with the sum. master_dtlCode is not set here, so the
    ''' header keeps the last value set.
    ''' </summary>
    Private Function funGLCOGSVoucher(ByVal trans As SqlTransaction) As Boolean
        Dim cmd As New SqlCommand
        Dim dt As New DataTable
        Dim tmpDetailAmt As Double = 0.0
        Dim tmpMasterAmt As Double = 0.0
        Dim lineItemWise As Boolean
        Try
            Dim strSQL As String

            strSQL = "SELECT     tblSales.shop_id, tblDefLineItems.line_item_id, SUM(tblSalesLineItems.qty * tblSalesLineItems.avg_Cost) AS amt, " _
                     & "         tblDefLineItems.gl_acc_LineItem " _
                     & "   FROM         tblSales INNER JOIN " _
                     & "         tblDefShops ON tblSales.shop_id = tblDefShops.shop_id INNER JOIN " _
                     & "         tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id INNER JOIN " _
                     & "         tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN " _
                     & "         tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN " _
                     & "         tblDefLineItems ON tblDefProducts.line_item_id = tblDefLineItems.line_item_id " _
                     & "   WHERE     (tblSales.sale_date BETWEEN '" & Format(date1, "yyyy-MM-dd hh:mm:ss tt") _
                     & "' AND '" & Format(date2, "yyyy-MM-dd hh:mm:ss tt") & "') AND (tblSales.shop_id = " & ShopId & ") " _
                     & "   GROUP BY tblSales.shop_id, tblDefLineItems.gl_acc_LineItem, tblDefShops.gl_acc_COGS, tblDefLineItems.line_item_id"
            cmd.CommandText = strSQL
            cmd.Connection = trans.Connection
            cmd.Transaction = trans

            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
            If dt.Rows.Count = 0 Then
                Return True
            End If

            ' Val turns a missing or non-numeric setting into 0, which the StockAcc test rejects;
            ' CInt over the COGS setting throws instead, reaching the catch.
            Dim StockAcc As Integer = CInt(Val(GetSystemConfigurationValue("gl_acc_stock_value_account")))
            Dim COGSAcc As Integer = CInt(funGetShopConfigValue("gl_acc_COGS"))
            If COGSAcc <= 0 Then
                MsgBox("GL COGS Account is invalid", MsgBoxStyle.Information)
                Return False
            End If
            Comments = "COGS Expense"
            Dim dblTotCogsAmt As Double = 0.0
            Dim ii As Integer = 0

            ' lineItemWise is Boolean, so comparing it with 0 tests for False.
            lineItemWise = IIf(GetSystemConfigurationValue("line_item_wise_integrated") = "True", 1, 0)
            If lineItemWise = 0 Then 'when line_item_wise_integrated is disabled
                strVType = "JV"
                If Not funSaveVoucherMaster(trans) Then
                    Return False
                End If
                ' One row per line item; adding them gives the single COGS figure, e.g. rows of
                ' 300 and 200 make 500.
                While ii < dt.Rows.Count
                    dblTotCogsAmt += dt.Rows(ii)("amt")
                    ii += 1
                End While
                ' Checked only in this branch; the line-item branch never reads StockAcc.
                If StockAcc <= 0 Then
                    MsgBox("GL Stock Value Account is invalid", MsgBoxStyle.Information)
                    Return False
                End If

                ' A positive total credits stock and later debits COGS; a zero or negative total
                ' swaps the sides and keeps its sign.
                If dblTotCogsAmt > 0 Then
                    dtlCode = CStr(StockAcc)
                    cr_Amount = dblTotCogsAmt
                    dr_Amount = 0.0
                    tmpDetailAmt = cr_Amount
                Else
                    dtlCode = CStr(StockAcc)
                    dr_Amount = dblTotCogsAmt
                    cr_Amount = 0.0
                    tmpMasterAmt = dr_Amount
                End If

                If Not funSaveVoucherDetail(trans) Then
                    Return False
                End If

                If dblTotCogsAmt > 0 Then
                    dtlCode = CStr(COGSAcc)
                    cr_Amount = 0.0
                    dr_Amount = dblTotCogsAmt
                    tmpMasterAmt = dr_Amount
                Else
                    dtlCode = CStr(COGSAcc)
                    dr_Amount = 0.0
                    cr_Amount = dblTotCogsAmt
                    tmpDetailAmt = cr_Amount
                End If


                ' A mismatch here only shows a message box; the second line is still saved.
                If Math.Round(tmpMasterAmt, gintAmountRound) <> Math.Round(tmpDetailAmt, gintAmountRound) Then
                    MessageBox.Show("Critical failure,voucher is unbalanced due to unspecified reason,plz try again")
                End If
                If Not funSaveVoucherDetail(trans) Then
                    Return False
                End If

            Else 'when line_item_wise_integrated is enabled
                'Line Item Account - Cr
                strVType = "JV"
                If Not funSaveVoucherMaster(trans) Then
                    Return False
                End If
                ' Sums the same row amounts as the credits and becomes the single COGS debit.
                Dim tmpMasterAmt2 As Double = 0
                While ii < dt.Rows.Count
                    ' Only a NULL account is rejected; IIf maps any non-null value, even 0, to 1.
                    If IIf(IsDBNull(dt.Rows(ii)("gl_acc_LineItem")), 0, 1) <= 0 Then
                        MsgBox("GL Line Item Account is invalid", MsgBoxStyle.Information)
                        Return False
                    End If
                    dtlCode = CStr(dt.Rows(ii)("gl_acc_LineItem"))
                    cr_Amount = CDbl(dt.Rows(ii)("amt"))
                    dr_Amount = 0.0
                    ' With rows of 300 and 200 the two line-item accounts are credited 300 and
                    ' 200, and COGS is then debited 500.
                    tmpDetailAmt += cr_Amount

                    If Not funSaveVoucherDetail(trans) Then
                        Return False
                    End If
                    tmpMasterAmt2 += dt.Rows(ii)("amt")
                    ii += 1
                End While

                'COGS Account - Dr
                dtlCode = CStr(COGSAcc)
                cr_Amount = 0.0
                dr_Amount = tmpMasterAmt2
                tmpMasterAmt = dr_Amount

                If Math.Round(tmpMasterAmt, gintAmountRound) <> Math.Round(tmpDetailAmt, gintAmountRound) Then
                    MessageBox.Show("Critical failure,voucher is unbalanced due to unspecified reason,plz try again")
                End If
                If Not funSaveVoucherDetail(trans) Then
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Posts net card takings of non-credit sales by walk-in or non-credit members as one journal
    ''' voucher: card receivable debited and sales credited when positive, the reverse with the
    ''' signed amount otherwise. master_dtlCode is not set, so the header keeps the value an earlier
    ''' builder set.
    ''' </summary>
    Private Function funGLCreditCardVoucher(ByVal trans As SqlTransaction) As Boolean
        Dim cmd As New SqlCommand
        Dim dt As New DataTable
        Dim tmpDetailAmt As Double = 0.0
        Dim tmpMasterAmt As Double = 0.0

        Try
            Dim strSQL As String

            strSQL = "SELECT     tblSales.shop_id, SUM(tblSales.Card_amt) AS amt  " & _
                     "  FROM         tblSales INNER JOIN " & _
                     "         tblDefShops ON tblSales.shop_id = tblDefShops.shop_id LEFT OUTER JOIN " & _
                     "      tblMemberInfo ON tblSales.member_id = tblMemberInfo.member_id AND tblSales.memberShopID = tblMemberInfo.shop_id " & _
                     "  WHERE     (tblMemberInfo.allow_credit IS NULL OR " & _
                     "         tblMemberInfo.allow_credit = 0) AND ( tblSales.sale_date BETWEEN '" & Format(date1, "yyyy-MM-dd hh:mm:ss tt") & "' AND '" & Format(date2, "yyyy-MM-dd hh:mm:ss tt") & "') AND " & _
                     "         (tblSales.shop_id = " & ShopId & ") AND (tblSales.isCreditSale IS NULL OR " & _
                     "         tblSales.isCreditSale = 0) AND Card_amt <> 0   " & _
                     "  GROUP BY tblSales.shop_id, tblDefShops.gl_acc_sale, tblDefShops.gl_acc_cr_card_rec "
            cmd.CommandText = strSQL
            cmd.Connection = trans.Connection
            cmd.Transaction = trans

            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
            If dt.Rows.Count = 0 Then
                Return True
            End If

            strVType = "JV"

            Comments = " Credit Card Sale"
            If Not funSaveVoucherMaster(trans) Then
                Return False
            End If


            ' A positive net debits card receivable first; otherwise that account is credited with
            ' the signed amount.
            If dt.Rows(0)("amt") > 0 Then
                dtlCode = CStr(glCreditCard_Acc)
                cr_Amount = 0.0

                dr_Amount = CDbl(dt.Rows(0)("amt"))
                tmpDetailAmt = dr_Amount
            Else

                dtlCode = CStr(glCreditCard_Acc)
                dr_Amount = 0.0

                cr_Amount = CDbl(dt.Rows(0)("amt"))
                tmpMasterAmt = cr_Amount
            End If
            If Not funSaveVoucherDetail(trans) Then
                Return False
            End If

            If dt.Rows(0)("amt") > 0 Then
                dtlCode = CStr(glSale_Acc)
                cr_Amount = CDbl(dt.Rows(0)("amt"))
                dr_Amount = 0.0
                tmpMasterAmt = cr_Amount
            Else
                dtlCode = CStr(glSale_Acc)
                dr_Amount = CDbl(dt.Rows(0)("amt"))
                cr_Amount = 0.0
                tmpDetailAmt = dr_Amount
            End If

            ' Checked before the second line; a mismatch throws and the catch returns False.
            If Math.Round(tmpDetailAmt, gintAmountRound) <> Math.Round(tmpMasterAmt, gintAmountRound) Then
                Throw New Exception("Critical failure, Voucher is unbalanced due to unspecified reason, Please try again")
            End If
            If Not funSaveVoucherDetail(trans) Then
                Return False
            End If
            Return True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Posts cash paid on non-credit sales by members allowed credit, one row per member, as two
    ''' vouchers each: a journal voucher debiting the member and crediting sales, then a cash
    ''' receipt voucher debiting cash in hand and crediting the member. For a member with 400 the
    ''' member account nets to zero while cash and sales each move 400. All journal vouchers are
    ''' written before any receipt voucher.
    ''' </summary>
    Private Function funGLCashCustVoucher(ByVal trans As SqlTransaction) As Boolean
        Dim cmd As New SqlCommand
        Dim dt As New DataTable
        Dim tmpDetailAmt As Double = 0.0
        Dim tmpMasterAmt As Double = 0.0
        Dim ii As Integer
        Try
            Dim strSQL As String

            strSQL = "SELECT      dbo.tblSales.shop_id, dbo.tblMemberInfo.member_no, SUM(dbo.tblSales.Cash_amt)AS amt, dbo.tblMemberInfo.gl_acc_member " & _
                     "  FROM         tblSales INNER JOIN " & _
                     "         tblDefShops ON tblSales.shop_id = tblDefShops.shop_id LEFT OUTER JOIN " & _
                     "         tblMemberInfo ON tblSales.member_id = tblMemberInfo.member_id AND tblSales.memberShopID = tblMemberInfo.shop_id " & _
                     "  WHERE     (dbo.tblMemberInfo.allow_credit = 1) AND (dbo.tblSales.sale_date BETWEEN '" & Format(date1, "yyyy-MM-dd hh:mm:ss tt") & "' AND '" & Format(date2, "yyyy-MM-dd hh:mm:ss tt") & "') AND " & _
                     "         (dbo.tblSales.shop_id = " & ShopId & ") And ((dbo.tblSales.isCreditSale IS NULL OR " & _
                     "                         dbo.tblSales.isCreditSale = 0)  ) AND Cash_amt <> 0  " & _
                     "  GROUP BY dbo.tblSales.shop_id, dbo.tblMemberInfo.member_no, dbo.tblDefShops.gl_acc_sale, dbo.tblDefShops.gl_acc_cash_in_hand, " & _
                     "                         dbo.tblMemberInfo.gl_acc_member "
            cmd.CommandText = strSQL
            cmd.Connection = trans.Connection
            cmd.Transaction = trans

            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
            If dt.Rows.Count = 0 Then
                Return True
            End If

            Comments = "Cash Sale to Customer"

            ii = 0
            While ii < dt.Rows.Count
                ' Any member without an account stops the whole builder; the second pass relies on
                ' this check and has none of its own.
                If IIf(IsDBNull(dt.Rows(ii)("gl_acc_member")), 0, 1) <= 0 Then
                    MsgBox("GL Customer Account is invalid", MsgBoxStyle.Information)
                    Return False
                End If

                strVType = "JV"

                'Customer Ledger - Dr / Sale Account - Cr
                If Not funSaveVoucherMaster(trans) Then
                    Return False
                End If
                ' A positive amount debits the member; zero or negative amounts credit it with the
                ' signed value.
                If dt.Rows(ii)("amt") > 0 Then
                    dtlCode = CStr(dt.Rows(ii)("gl_acc_member"))
                    cr_Amount = 0.0
                    dr_Amount = CDbl(dt.Rows(ii)("amt"))
                    tmpDetailAmt = dr_Amount
                Else
                    dtlCode = CStr(dt.Rows(ii)("gl_acc_member"))
                    dr_Amount = 0.0
                    cr_Amount = CDbl(dt.Rows(ii)("amt"))
                    tmpMasterAmt = cr_Amount
                End If
                If Not funSaveVoucherDetail(trans) Then
                    Return False
                End If
                If dt.Rows(ii)("amt") > 0 Then
                    dtlCode = CStr(glSale_Acc)
                    cr_Amount = CDbl(dt.Rows(ii)("amt"))
                    dr_Amount = 0.0
                    tmpMasterAmt = cr_Amount
                Else
                    dtlCode = CStr(glSale_Acc)
                    dr_Amount = CDbl(dt.Rows(ii)("amt"))
                    cr_Amount = 0.0
                    tmpDetailAmt = dr_Amount
                End If
                If Math.Round(tmpDetailAmt, gintAmountRound) <> Math.Round(tmpMasterAmt, gintAmountRound) Then
                    Throw New Exception("Critical failure, Voucher is unbalanced due to unspecified reason, Please try again")
                End If
                If Not funSaveVoucherDetail(trans) Then
                    Return False
                End If

                ii += 1
            End While

            ' Second pass over the same members, run after every journal voucher of the first pass
            ' is written.
            ii = 0
            While ii < dt.Rows.Count
                ' Each receipt voucher sets master_dtlCode to cash in hand, which later builders
                ' inherit.
                strVType = "CRV"
                master_dtlCode = glCashInHand_Acc
                If Not funSaveVoucherMaster(trans) Then
                    Return False
                End If
                'Cash in Hand - Dr / Customer Ledger - Cr
                If dt.Rows(ii)("amt") > 0 Then
                    dtlCode = CStr(glCashInHand_Acc)
                    cr_Amount = 0.0
                    dr_Amount = CDbl(dt.Rows(ii)("amt"))
                    tmpDetailAmt = dr_Amount
                Else
                    dtlCode = CStr(glCashInHand_Acc)
                    dr_Amount = 0.0
                    cr_Amount = CDbl(dt.Rows(ii)("amt"))
                    tmpMasterAmt = cr_Amount
                End If
                If Not funSaveVoucherDetail(trans) Then
                    Return False
                End If
                If dt.Rows(ii)("amt") > 0 Then
                    dtlCode = CStr(dt.Rows(ii)("gl_acc_member"))
                    cr_Amount = CDbl(dt.Rows(ii)("amt"))
                    dr_Amount = 0.0
                    tmpMasterAmt = cr_Amount
                Else
                    dtlCode = CStr(dt.Rows(ii)("gl_acc_member"))
                    dr_Amount = CDbl(dt.Rows(ii)("amt"))
                    cr_Amount = 0.0
                    tmpDetailAmt = dr_Amount
                End If
                If Math.Round(tmpDetailAmt, gintAmountRound) <> Math.Round(tmpMasterAmt, gintAmountRound) Then
                    Throw New Exception("Critical failure, Voucher is unbalanced due to unspecified reason, Please try again")
                End If
                If Not funSaveVoucherDetail(trans) Then
                    Return False
                End If

                ii += 1
            End While

            Return True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Posts net cash receipts from members (payment_type_id 1) as one cash receipt voucher per
    ''' member. CustPayment rows count negative, so receipts of 500 and a CustPayment of 200 net to
    ''' 300, posted as member credited 300 and cash in hand debited 300; a non-positive net swaps
    ''' the sides with the signed amount.
    ''' </summary>
    Private Function funGLCashReceiptVoucher(ByVal trans As SqlTransaction) As Boolean
        Dim cmd As New SqlCommand
        Dim dt As New DataTable
        Dim tmpDetailAmt As Double = 0.0
        Dim tmpMasterAmt As Double = 0.0

        Try
            Dim strSQL As String

            ' tblMemberInfo is inner-joined, so receipts without a matching member row are left
            ' out.
            strSQL = "SELECT     tblDefShops.shop_id, tblMemberInfo.member_no, " & _
                        "              SUM(CASE WHEN tblMemberReceipts.transaction_type='CustPayment' THEN                        " & _
                        "                    -tblMemberReceipts.amount                    Else                        " & _
                        "                    tblMemberReceipts.Amount                    End)                        " & _
                        "                    AS amt, tblMemberInfo.gl_acc_member  " & _
                        "  FROM         tblMemberReceipts INNER JOIN " & _
                        "         tblDefShops ON tblMemberReceipts.shop_id = tblDefShops.shop_id INNER JOIN " & _
                        "         tblMemberInfo ON tblMemberReceipts.member_id = tblMemberInfo.member_id AND tblMemberReceipts.MemberShop_ID = tblMemberInfo.shop_id " & _
                        "  WHERE     (tblMemberReceipts.payment_type_id = 1) AND (tblDefShops.shop_id = " & ShopId & " ) AND (tblMemberReceipts.transaction_time BETWEEN '" & Format(date1, "yyyy-MM-dd hh:mm:ss tt") & "' AND " & _
                        "         '" & Format(date2, "yyyy-MM-dd hh:mm:ss tt") & "')  " & _
                        "  GROUP BY tblDefShops.shop_id, tblMemberInfo.member_no, tblMemberInfo.gl_acc_member, tblDefShops.gl_acc_cash_in_hand "

            cmd.CommandText = strSQL
            cmd.Connection = trans.Connection
            cmd.Transaction = trans

            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
            If dt.Rows.Count = 0 Then
                Return True
            End If

            Comments = "Net Cash Rec/Pay to Customer"
            Dim ii As Integer = 0
            While ii < dt.Rows.Count
                If IIf(IsDBNull(dt.Rows(ii)("gl_acc_member")), 0, 1) <= 0 Then
                    MsgBox("GL Customer Account is invalid", MsgBoxStyle.Information)
                    Return False
                End If
                strVType = "CRV"
                master_dtlCode = glCashInHand_Acc
                If Not funSaveVoucherMaster(trans) Then
                    Return False
                End If

                'Customer Ledger - Cr / Cash In Hand - Dr
                If dt.Rows(ii)("amt") > 0 Then
                    dtlCode = CStr(dt.Rows(ii)("gl_acc_member"))
                    cr_Amount = CDbl(dt.Rows(ii)("amt"))
                    dr_Amount = 0.0
                    tmpDetailAmt = cr_Amount
                Else
                    dtlCode = CStr(dt.Rows(ii)("gl_acc_member"))
                    dr_Amount = CDbl(dt.Rows(ii)("amt"))
                    cr_Amount = 0.0
                    tmpMasterAmt = dr_Amount
                End If

                If Not funSaveVoucherDetail(trans) Then
                    Return False
                End If

                If dt.Rows(ii)("amt") > 0 Then
                    dtlCode = CStr(glCashInHand_Acc)
                    cr_Amount = 0.0
                    dr_Amount = CDbl(dt.Rows(ii)("amt"))
                    tmpMasterAmt = dr_Amount
                Else
                    dtlCode = CStr(glCashInHand_Acc)
                    dr_Amount = 0.0
                    cr_Amount = CDbl(dt.Rows(ii)("amt"))
                    tmpDetailAmt = cr_Amount

                End If

                If Math.Round(tmpMasterAmt, gintAmountRound) <> Math.Round(tmpDetailAmt, gintAmountRound) Then
                    Throw New Exception("Critical failure, Voucher is unbalanced due to unspecified reason, Please try again")
                End If

                If Not funSaveVoucherDetail(trans) Then
                    Return False
                End If

                ii += 1
            End While

            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Nets card receipts from members (payment_type_id 2) per member into journal vouchers: member
    ''' credited and card receivable debited for a positive net, the reverse otherwise. A balance
    ''' mismatch only shows a message and the second line is still saved.
    ''' </summary>
    Private Function funGLCrCardRecVoucher(ByVal trans As SqlTransaction) As Boolean
        Dim cmd As New SqlCommand
        Dim dt As New DataTable
        Dim tmpDetailAmt As Double = 0.0
        Dim tmpMasterAmt As Double = 0.0

        Try
            Dim strSQL As String

            strSQL = "SELECT     tblDefShops.shop_id, tblMemberInfo.member_no, " & _
                        " SUM(CASE WHEN tblMemberReceipts.transaction_type='CustPayment' THEN  " & _
                        " -tblMemberReceipts.amount   Else   tblMemberReceipts.Amount  End " & _
                        " ) AS amt, tblMemberInfo.gl_acc_member  " & _
                        "  FROM         tblMemberReceipts INNER JOIN " & _
                        "         tblDefShops ON tblMemberReceipts.shop_id = tblDefShops.shop_id INNER JOIN " & _
                        "         tblMemberInfo ON tblMemberReceipts.member_id = tblMemberInfo.member_id AND tblMemberReceipts.MemberShop_ID = tblMemberInfo.shop_id " & _
                        "  WHERE     (tblMemberReceipts.payment_type_id = 2) AND (tblDefShops.shop_id = " & ShopId & ") AND (tblMemberReceipts.transaction_time BETWEEN '" & Format(date1, "yyyy-MM-dd hh:mm:ss tt") & "' AND " & _
                        "         '" & Format(date2, "yyyy-MM-dd hh:mm:ss tt") & "')  " & _
                        "  GROUP BY tblDefShops.shop_id, tblMemberInfo.member_no, tblMemberInfo.gl_acc_member, tblDefShops.gl_acc_cr_card_rec "
            cmd.CommandText = strSQL
            cmd.Connection = trans.Connection
            cmd.Transaction = trans

            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
            If dt.Rows.Count = 0 Then
                Return True
            End If

            Comments = "Cash Received from Customer by Credit Card"

            ' GL integration
            Dim ii As Integer = 0
            While ii < dt.Rows.Count
                If IIf(IsDBNull(dt.Rows(ii)("gl_acc_member")), 0, 1) <= 0 Then
                    MsgBox("GL Customer Account is invalid", MsgBoxStyle.Information)
                    Return False
                End If

                strVType = "JV"

                If Not funSaveVoucherMaster(trans) Then
                    Return False
                End If

                'Customer Ledger - Cr / Credit Card Acc - Dr
                If dt.Rows(ii)("amt") > 0 Then
                    dtlCode = CStr(dt.Rows(ii)("gl_acc_member"))
                    cr_Amount = CDbl(dt.Rows(ii)("amt"))
                    dr_Amount = 0.0
                    tmpDetailAmt = cr_Amount
                Else
                    dtlCode = CStr(dt.Rows(ii)("gl_acc_member"))
                    dr_Amount = CDbl(dt.Rows(ii)("amt"))
                    cr_Amount = 0.0
                    tmpMasterAmt = dr_Amount
                End If
                If Not funSaveVoucherDetail(trans) Then
                    Return False
                End If

                If dt.Rows(ii)("amt") > 0 Then
                    dtlCode = CStr(glCreditCard_Acc)
                    cr_Amount = 0.0
                    dr_Amount = CDbl(dt.Rows(ii)("amt"))
                    tmpMasterAmt = dr_Amount
                Else
                    dtlCode = CStr(glCreditCard_Acc)
                    dr_Amount = 0.0
                    cr_Amount = CDbl(dt.Rows(ii)("amt"))
                    tmpDetailAmt = cr_Amount
                End If

                If Math.Round(tmpMasterAmt, gintAmountRound) <> Math.Round(tmpDetailAmt, gintAmountRound) Then
                    MessageBox.Show("Critical failure,voucher is unbalanced due to unspecified reason,plz try again")
                End If
                If Not funSaveVoucherDetail(trans) Then
                    Return False
                End If
                ii += 1
            End While

            Return True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Card amounts on non-credit sales by members allowed credit, per member, posted as two
    ''' journal vouchers each: member debited and sales credited, then member credited and card
    ''' receivable debited. Math.Abs makes every amount positive and the sign only picks the sides,
    ''' so -150 posts 150 to the opposite sides.
    ''' </summary>
    Private Function funGLCreditCardCustVoucher(ByVal trans As SqlTransaction) As Boolean
        Dim cmd As New SqlCommand
        Dim dt As New DataTable
        Dim tmpDetailAmt As Double = 0.0
        Dim tmpMasterAmt As Double = 0.0
        Dim ii As Integer
        Try
            Dim strSQL As String

            strSQL = "SELECT      dbo.tblSales.shop_id, dbo.tblMemberInfo.member_no, SUM(dbo.tblSales.Card_amt)AS amt, dbo.tblMemberInfo.gl_acc_member  " & _
                     "  FROM         tblSales INNER JOIN " & _
                     "         tblDefShops ON tblSales.shop_id = tblDefShops.shop_id LEFT OUTER JOIN " & _
                     "         tblMemberInfo ON tblSales.member_id = tblMemberInfo.member_id AND tblSales.memberShopID = tblMemberInfo.shop_id " & _
                     "  WHERE     (dbo.tblMemberInfo.allow_credit = 1) AND (dbo.tblSales.sale_date BETWEEN '" & Format(date1, "yyyy-MM-dd hh:mm:ss tt") & "' AND '" & Format(date2, "yyyy-MM-dd hh:mm:ss tt") & "') AND " & _
                     "         (dbo.tblSales.shop_id = " & ShopId & ") And ((dbo.tblSales.isCreditSale IS NULL OR " & _
                     "                         dbo.tblSales.isCreditSale = 0)  )AND Card_amt <> 0   " & _
                     "  GROUP BY dbo.tblSales.shop_id, dbo.tblMemberInfo.member_no, dbo.tblDefShops.gl_acc_sale, dbo.tblDefShops.gl_acc_cr_card_rec, " & _
                     "                         dbo.tblMemberInfo.gl_acc_member "
            cmd.CommandText = strSQL
            cmd.Connection = trans.Connection
            cmd.Transaction = trans

            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
            If dt.Rows.Count = 0 Then
                Return True
            End If

            ' GL Integration - Finance
            Comments = "Credit Card Sale to Customer"
            ii = 0
            ' Customer Account >> Entry
            While ii < dt.Rows.Count
                If IIf(IsDBNull(dt.Rows(ii)("gl_acc_member")), 0, 1) <= 0 Then
                    MsgBox("GL Customer Account is invalid", MsgBoxStyle.Information)
                    Return False
                End If

                strVType = "JV"
                'Customer Ledger - Dr / Sale Account - Cr
                If Not funSaveVoucherMaster(trans) Then
                    Return False
                End If
                ' Math.Abs works on the late-bound cell value; the branch taken depends on the
                ' original sign.
                If dt.Rows(ii)("amt") > 0 Then
                    dtlCode = CStr(dt.Rows(ii)("gl_acc_member"))
                    cr_Amount = 0.0
                    dr_Amount = Math.Abs(dt.Rows(ii)("amt"))
                    tmpDetailAmt = dr_Amount
                Else
                    dtlCode = CStr(dt.Rows(ii)("gl_acc_member"))
                    dr_Amount = 0.0
                    cr_Amount = Math.Abs(dt.Rows(ii)("amt"))
                    tmpMasterAmt = cr_Amount
                End If
                If Not funSaveVoucherDetail(trans) Then
                    Return False
                End If

                If dt.Rows(ii)("amt") > 0 Then
                    dtlCode = CStr(glSale_Acc)
                    cr_Amount = Math.Abs(dt.Rows(ii)("amt"))
                    dr_Amount = 0.0
                    tmpMasterAmt = cr_Amount
                Else
                    dtlCode = CStr(glSale_Acc)
                    dr_Amount = Math.Abs(dt.Rows(ii)("amt"))
                    cr_Amount = 0.0
                    tmpDetailAmt = dr_Amount
                End If

                If Math.Round(tmpDetailAmt, gintAmountRound) <> Math.Round(tmpMasterAmt, gintAmountRound) Then
                    MessageBox.Show("Critical failure,voucher is unbalanced due to unspecified reason,plz try again")
                End If

                If Not funSaveVoucherDetail(trans) Then
                    Return False
                End If
                ii += 1
            End While

            ' The second pass has no balance check; both of its lines use the same absolute
            ' amount.
            ii = 0
            While ii < dt.Rows.Count

                ' Credit Card Account >> Entry
                strVType = "JV"
                If Not funSaveVoucherMaster(trans) Then
                    Return False
                End If

                'Customer Ledger - Cr / Credit Card Account - Dr
                If dt.Rows(ii)("amt") > 0 Then
                    dtlCode = CStr(dt.Rows(ii)("gl_acc_member"))
                    cr_Amount = Math.Abs(dt.Rows(ii)("amt"))
                    dr_Amount = 0.0
                Else
                    dtlCode = CStr(dt.Rows(ii)("gl_acc_member"))
                    dr_Amount = Math.Abs(dt.Rows(ii)("amt"))
                    cr_Amount = 0.0
                End If
                If Not funSaveVoucherDetail(trans) Then
                    Return False
                End If

                If dt.Rows(ii)("amt") > 0 Then
                    dtlCode = CStr(glCreditCard_Acc)
                    cr_Amount = 0.0
                    dr_Amount = Math.Abs(dt.Rows(ii)("amt"))
                Else
                    dtlCode = CStr(glCreditCard_Acc)
                    dr_Amount = 0.0
                    cr_Amount = Math.Abs(dt.Rows(ii)("amt"))
                End If
                If Not funSaveVoucherDetail(trans) Then
                    Return False
                End If

                ii += 1
            End While

            Return True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Posts credit sales by members allowed credit, one voucher per member. Per member, summed
    ''' over sale lines and rounded to whole units: qty × price − (discount × qty + member discount
    ''' × qty + market discount) + adjustment discount; qty 2, price 100, discount 5, member
    ''' discount 3, market 4, adjustment 1 gives 200 − 20 + 1 = 181. The member is debited and sales
    ''' credited with the absolute amount, swapping sides when it is not positive.
    ''' </summary>
    Private Function funGLCreditCustVoucher(ByVal trans As SqlTransaction) As Boolean
        Dim cmd As New SqlCommand
        Dim dt As New DataTable
        Dim tmpDetailAmt As Double = 0.0
        Dim tmpMasterAmt As Double = 0.0

        Try
            Dim strSQL As String

            strSQL = "SELECT     dbo.tblSales.shop_id, dbo.tblMemberInfo.member_no, Round(SUM(ISNULL(dbo.tblSalesLineItems.qty, 0) * ISNULL(dbo.tblSalesLineItems.Unit_price, 0)  " & _
                     "        - (ISNULL(dbo.tblSalesLineItems.product_discount_amount, 0) * ISNULL(dbo.tblSalesLineItems.qty, 0) " & _
                     "         + ISNULL(dbo.tblSalesLineItems.mem_discount_amount, 0) * ISNULL(dbo.tblSalesLineItems.qty, 0) " & _
                     "         + ISNULL(dbo.tblSalesLineItems.product_mkt_Discount, 0)) + ISNULL(dbo.tblSalesLineItems.product_adj_Discount, 0)) , 0)AS amt, " & _
                     "         dbo.tblMemberInfo.gl_acc_member  " & _
                     "  FROM         tblSales INNER JOIN " & _
                     "         tblDefShops ON tblSales.shop_id = tblDefShops.shop_id INNER JOIN " & _
                     "         tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id LEFT OUTER JOIN                          tblMemberInfo ON tblSales.member_id = tblMemberInfo.member_id AND tblSales.memberShopID = tblMemberInfo.shop_id " & _
                     "  WHERE     (dbo.tblMemberInfo.allow_credit = 1) AND (dbo.tblSales.sale_date BETWEEN '" & Format(date1, "yyyy-MM-dd hh:mm:ss tt") & "' AND '" & Format(date2, "yyyy-MM-dd hh:mm:ss tt") & "') AND " & _
                     "         (dbo.tblSales.shop_id = " & ShopId & ") AND (dbo.tblSales.isCreditSale = 1)    " & _
                     "  GROUP BY dbo.tblSales.shop_id, dbo.tblMemberInfo.member_no, dbo.tblDefShops.gl_acc_sale, dbo.tblMemberInfo.gl_acc_member"
            cmd.CommandText = strSQL
            cmd.Connection = trans.Connection
            cmd.Transaction = trans

            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
            If dt.Rows.Count = 0 Then
                Return True
            End If

            Comments = "Credit Sale to Customer"

            ' GL Integration - Finance
            Dim ii As Integer = 0
            While ii < dt.Rows.Count
                If IIf(IsDBNull(dt.Rows(ii)("gl_acc_member")), 0, 1) <= 0 Then
                    MsgBox("GL Customer Account is invalid", MsgBoxStyle.Information)
                    Return False
                End If

                ' Exactly "True" in allowed_customer_receipt gives JV; any other value gives SV.
                strVType = IIf(GetSystemConfigurationValue("allowed_customer_receipt") = "True", "JV", "SV")
                If Not funSaveVoucherMaster(trans) Then
                    Return False
                End If

                If dt.Rows(ii)("amt") > 0 Then
                    dtlCode = CStr(dt.Rows(ii)("gl_acc_member"))
                    cr_Amount = 0.0
                    dr_Amount = Math.Abs(dt.Rows(ii)("amt"))
                    tmpDetailAmt = dr_Amount
                Else
                    dtlCode = CStr(dt.Rows(ii)("gl_acc_member"))
                    dr_Amount = 0.0
                    cr_Amount = Math.Abs(dt.Rows(ii)("amt"))
                    tmpMasterAmt = cr_Amount
                End If

                If Not funSaveVoucherDetail(trans) Then
                    Return False
                End If

                If dt.Rows(ii)("amt") > 0 Then
                    dtlCode = CStr(glSale_Acc)
                    cr_Amount = Math.Abs(dt.Rows(ii)("amt"))
                    dr_Amount = 0.0
                    tmpMasterAmt = cr_Amount
                Else
                    dtlCode = CStr(glSale_Acc)
                    dr_Amount = Math.Abs(dt.Rows(ii)("amt"))
                    cr_Amount = 0.0
                    tmpDetailAmt = dr_Amount
                End If

                If Math.Round(tmpDetailAmt, gintAmountRound) <> Math.Round(tmpMasterAmt, gintAmountRound) Then
                    Throw New Exception("Critical failure, Voucher is unbalanced due to unspecified reason, Please try again")
                End If
                If Not funSaveVoucherDetail(trans) Then
                    Return False
                End If

                ii += 1
            End While
            Return True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the names of credit members who have credit sales from the latest open balance up to
    ''' TransDate and no GL account, as "[Name1,Name2]" followed by a line break; returns Nothing
    ''' when all are mapped. The window starts at the shop's most recent open-balance time,
    ''' unlike proSettingDates, which uses the second most recent. It falls back to
    ''' BUSINESS_START_DATE when no open balance exists.
    ''' </summary>
    Public Function funValidateCrCustomerMapping(ByVal TransDate As Date, ByVal shopid As Integer) As String
        Dim cmd As New SqlCommand
        Dim dt As New DataTable
        Dim ddt As New DataTable
        ' Local date1 hides the date1 field, so this check leaves the instance's posting window
        ' unchanged.
        Dim date1 As Date
        ' Opened on its own connection before the Try; the Finally closes it on both return and
        ' throw.
        Dim cn As New SqlConnection(SQLHelper.CON_STR)
        cn.Open()
        Try
            Dim strSQL As String
            strSQL = "select top 2 transaction_time from tblDefShopOpenBalance where shop_id = " & shopid & " order by transaction_time desc"
            cmd.CommandText = strSQL
            cmd.Connection = cn
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                ' Formatting to text and parsing back with CDate drops fractional seconds from the
                ' open-balance time.
                date1 = CDate(Format(dt.Rows(0)("transaction_time"), "yyyy-MM-dd hh:mm:ss tt"))
            Else
                'if shop 1st time open then set prvs date as bus start date
                date1 = CDate(Format(CDate(Utility.GetSystemConfigurationValue("BUSINESS_START_DATE")), "yyyy-MM-dd hh:mm:ss tt"))
            End If

            ' DISTINCT over shop, member number, name and account lists each unmapped member once,
            ' however many sales they have.
            strSQL = "SELECT distinct dbo.tblSales.shop_id, dbo.tblMemberInfo.member_no, dbo.tblMemberInfo.member_name, dbo.tblMemberInfo.gl_acc_member " & _
                        "FROM tblSales INNER JOIN tblDefShops ON  tblSales.shop_id = tblDefShops.shop_id INNER JOIN tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id LEFT OUTER JOIN " & _
                     "         tblMemberInfo ON tblSales.member_id = tblMemberInfo.member_id AND tblSales.memberShopID = tblMemberInfo.shop_id " & _
                     "  WHERE (dbo.tblMemberInfo.allow_credit = 1) AND (dbo.tblSales.sale_date  BETWEEN '" & Format(date1, "yyyy-MM-dd hh:mm:ss tt") & "' AND '" & Format(TransDate, "yyyy-MM-dd hh:mm:ss tt") & "') AND (dbo.tblSales.shop_id =  " & shopid & ") AND (dbo.tblSales.isCreditSale = 1)   " & _
                     "  and (gl_acc_member=0 OR gl_acc_member is null or gl_acc_member='') "

            cmd.CommandText = strSQL
            cmd.Connection = cn
            Dim da1 As New SqlDataAdapter(cmd)
            da1.Fill(ddt)
            Dim str As String = String.Empty
            ' Names are joined with commas and the last comma cut: members A and B give "[A,B]"
            ' followed by a line break.
            If ddt.Rows.Count > 0 Then
                str += "["
                Dim rs As Integer
                For rs = 0 To ddt.Rows.Count - 1
                    str = str & ddt.Rows(rs)("member_name")
                    str += ","
                Next
                If str.ToString.Length > 0 Then
                    str = Left(str, str.Length - 1)
                    str += "]" & vbCrLf
                    Return str
                End If
            End If
            Return Nothing
        Catch ex As Exception
            Throw ex
        Finally
            cn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Lists members whose cash receipts (payment_type_id 1), from the shop's latest open-balance
    ''' time or BUSINESS_START_DATE up to TransDate, lack a GL account, as "[Name1,Name2]" plus a
    ''' line break; returns Nothing when none are found. Unlike the sales checks it does not filter
    ''' on allow_credit.
    ''' </summary>
    Public Function funValidateCustRecMapping(ByVal TransDate As Date, ByVal shopid As Integer) As String
        Dim cmd As New SqlCommand
        Dim dt As New DataTable
        Dim ddt As New DataTable
        Dim date1 As Date
        Dim cn As New SqlConnection(SQLHelper.CON_STR)
        cn.Open()
        Try
            Dim strSQL As String
            strSQL = "select top 2 transaction_time from tblDefShopOpenBalance where shop_id = " & shopid & " order by transaction_time desc"
            cmd.CommandText = strSQL
            cmd.Connection = cn
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                date1 = CDate(Format(dt.Rows(0)("transaction_time"), "yyyy-MM-dd hh:mm:ss tt"))
            Else
                'if shop 1st time open then set prvs date as bus start date
                date1 = CDate(Format(CDate(Utility.GetSystemConfigurationValue("BUSINESS_START_DATE")), "yyyy-MM-dd hh:mm:ss tt"))
            End If

            ' Inner joins mean receipts without a member row are ignored.
            strSQL = "SELECT distinct tblDefShops.shop_id, tblMemberInfo.member_no,  tblMemberInfo.member_name as member_name, tblMemberInfo.gl_acc_member " &
                    " FROM  tblMemberReceipts INNER JOIN tblDefShops ON tblMemberReceipts.shop_id = tblDefShops.shop_id INNER JOIN tblMemberInfo ON tblMemberReceipts.member_id = tblMemberInfo.member_id AND tblMemberReceipts.MemberShop_ID = tblMemberInfo.shop_id " &
                    " WHERE (tblMemberReceipts.payment_type_id = 1) AND (tblDefShops.shop_id = " & shopid & " ) AND (tblMemberReceipts.transaction_time BETWEEN '" & Format(date1, "yyyy-MM-dd hh:mm:ss tt") & "' AND  '" & Format(TransDate, "yyyy-MM-dd hh:mm:ss tt") & "')  and (gl_acc_member=0 OR gl_acc_member is null or gl_acc_member='') "

            cmd.CommandText = strSQL
            cmd.Connection = cn
            Dim da1 As New SqlDataAdapter(cmd)
            da1.Fill(ddt)
            Dim str As String = String.Empty
            If ddt.Rows.Count > 0 Then
                str += "["
                Dim rs As Integer
                For rs = 0 To ddt.Rows.Count - 1
                    str = str & ddt.Rows(rs)("member_name")
                    str += ","
                Next
                If str.ToString.Length > 0 Then
                    str = Left(str, str.Length - 1)
                    str += "]" & vbCrLf
                    Return str
                End If
            End If
            Return Nothing

        Catch ex As Exception
            Throw ex
        Finally
            cn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Same pattern for members allowed credit who paid cash on non-credit sales from the latest
    ''' open-balance time to TransDate; returns the bracketed name list or Nothing.
    ''' </summary>
    Public Function funValidateCashCustomerMapping(ByVal TransDate As Date, ByVal shopid As Integer) As String
        Dim cmd As New SqlCommand
        Dim dt As New DataTable
        Dim ddt As New DataTable
        Dim date1 As Date
        Dim cn As New SqlConnection(SQLHelper.CON_STR)
        cn.Open()
        Try
            Dim strSQL As String
            strSQL = "select top 2 transaction_time from tblDefShopOpenBalance where shop_id = " & shopid & " order by transaction_time desc"
            cmd.CommandText = strSQL
            cmd.Connection = cn
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                date1 = CDate(Format(dt.Rows(0)("transaction_time"), "yyyy-MM-dd hh:mm:ss tt"))
            Else
                'if shop 1st time open then set prvs date as bus start date
                date1 = CDate(Format(CDate(Utility.GetSystemConfigurationValue("BUSINESS_START_DATE")), "yyyy-MM-dd hh:mm:ss tt"))
            End If

            ' Uses the member, credit-sale and Cash_amt filters of funGLCashCustVoucher, limited
            ' to members without an account.
            strSQL = "SELECT distinct dbo.tblSales.shop_id, dbo.tblMemberInfo.member_no,  dbo.tblMemberInfo.member_name, dbo.tblMemberInfo.gl_acc_member " & _
                        " FROM  tblSales INNER JOIN tblDefShops ON  tblSales.shop_id = tblDefShops.shop_id LEFT OUTER JOIN tblMemberInfo  ON tblSales.member_id = tblMemberInfo.member_id AND  tblSales.memberShopID = tblMemberInfo.shop_id" & _
                        " WHERE  (dbo.tblMemberInfo.gl_acc_member is null  OR dbo.tblMemberInfo.gl_acc_member=0 OR  dbo.tblMemberInfo.gl_acc_member='') and  (dbo.tblMemberInfo.allow_credit = 1) AND " & _
                        " (dbo.tblSales.sale_date BETWEEN '" & Format(date1, "yyyy-MM-dd hh:mm:ss tt") & "' AND '" & Format(TransDate, "yyyy-MM-dd hh:mm:ss tt") & "') AND " & _
                        " (dbo.tblSales.shop_id = " & shopid & ") And ((dbo.tblSales.isCreditSale IS NULL OR " & _
                        " dbo.tblSales.isCreditSale = 0)  ) AND Cash_amt <> 0"

            cmd.CommandText = strSQL
            cmd.Connection = cn
            Dim da1 As New SqlDataAdapter(cmd)
            da1.Fill(ddt)
            Dim str As String = String.Empty
            If ddt.Rows.Count > 0 Then
                str += "["
                Dim rs As Integer
                For rs = 0 To ddt.Rows.Count - 1
                    str = str & ddt.Rows(rs)("member_name")
                    str += ","
                Next
                If str.ToString.Length > 0 Then
                    str = Left(str, str.Length - 1)
                    str += "]" & vbCrLf
                    Return str
                End If
            End If
            Return Nothing
        Catch ex As Exception
            Throw ex
        Finally
            cn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Sets the posting window from the two latest open-balance times of ShopId: date2 is the
    ''' latest and date1 the one before. With a single row, date1 is a fixed early date, so every
    ''' earlier sale falls in the window. With no rows Rows(0) throws, a message is shown and the
    ''' dates keep their earlier values.
    ''' </summary>
    Private Sub proSettingDates(ByVal trans As SqlTransaction)

        ' To get the previous date
        Dim cmd As New SqlCommand
        Dim dt As New DataTable
        Try
            Dim strSQL As String
            ' Newest first, so row 0 is the latest open-balance time and row 1 the one before it.
            strSQL = "select top 2 transaction_time from tblDefShopOpenBalance where shop_id = " & ShopId & " order by transaction_time desc"
            cmd.CommandText = strSQL

            ' Runs on trans, so it sees open-balance rows written earlier in the same transaction.
            cmd.Connection = trans.Connection
            cmd.Transaction = trans

            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)

            date2 = CDate(Format(dt.Rows(0)("transaction_time"), "yyyy-MM-dd hh:mm:ss tt"))

            'If shop 1st time open then set prvs date as bus start date
            If (dt.Rows.Count > 1) Then
                date1 = CDate(Format(dt.Rows(1)("transaction_time"), "yyyy-MM-dd hh:mm:ss tt"))
            Else
                date1 = CDate("1901-01-01 23:59:59")
            End If

            VoucherDate = date2 'Set Voucher date, Due date same as open balance date
            DueDate = date2

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Undoes a closing posting: reads the voucher list saved on the shop's newest open-balance row
    ''' and deletes those vouchers' lines, then the vouchers. A NULL list reads as "0", giving IN
    ''' (0). It filters on the _ShopId field, so ShopId must be set first; either delete returning
    ''' False makes this return False.
    ''' </summary>
    Public Function funDelGLShopClosing(ByVal trans As SqlTransaction) As Boolean
        Try
            Dim strSQL As String = "SELECT isNull(voucher_list_new,0) as voucher_list_new from tblDefShopOpenBalance where shop_open_balance_id = (select max(shop_open_balance_id ) from tblDefShopOpenBalance  where Shop_ID = " & _ShopId & ")"
            vid_List = CStr(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL))

            ' Details go first: funDelDetailEntry also loads GL_LocID, which funDelMasterEntry
            ' uses in its filter.
            If Not funDelDetailEntry(trans, vid_List) Then
                Return False
            End If

            If Not funDelMasterEntry(trans, vid_List) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Collects return lines (qty below zero) on credit sales without a card by members allowed
    ''' credit, using the amount formula of funGLCreditCustVoucher, so amounts come out negative.
    ''' One voucher holds a credit per member and a single sales debit of their total: returns of
    ''' -120 and -80 credit -120 and -80 and debit sales -200.
    ''' </summary>
    Private Function funGLSaleReturnCreditVoucher(ByVal trans As SqlTransaction) As Boolean
        Dim cmd As New SqlCommand
        Dim dt As New DataTable

        Try
            Dim strSQL As String

            strSQL = "SELECT     dbo.tblSales.shop_id, dbo.tblMemberInfo.member_no, Round(SUM(ISNULL(dbo.tblSalesLineItems.qty, 0) * ISNULL(dbo.tblSalesLineItems.Unit_price, 0)  " & _
                     "        - (ISNULL(dbo.tblSalesLineItems.product_discount_amount, 0) * ISNULL(dbo.tblSalesLineItems.qty, 0) " & _
                     "         + ISNULL(dbo.tblSalesLineItems.mem_discount_amount, 0) * ISNULL(dbo.tblSalesLineItems.qty, 0) " & _
                     "         + ISNULL(dbo.tblSalesLineItems.product_mkt_Discount, 0)) + ISNULL(dbo.tblSalesLineItems.product_adj_Discount, 0)) , 0)AS amt, " & _
                     "         dbo.tblMemberInfo.gl_acc_member  " & _
                     "  FROM         tblSales INNER JOIN " & _
                     "         tblDefShops ON tblSales.shop_id = tblDefShops.shop_id INNER JOIN " & _
                     "         tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id LEFT OUTER JOIN               " & _
                            "         tblMemberInfo ON tblSales.memberShopID = tblMemberInfo.shop_id AND tblSales.member_id = tblMemberInfo.member_id " & _
                     "  WHERE     (dbo.tblMemberInfo.allow_credit = 1) AND (dbo.tblSales.sale_date BETWEEN '" & Format(date1, "yyyy-MM-dd hh:mm:ss tt") & "' AND '" & Format(date2, "yyyy-MM-dd hh:mm:ss tt") & "') AND " & _
                     "         (dbo.tblSales.shop_id = " & ShopId & ") AND (dbo.tblSales.isCreditSale = 1)   " & _
                     "  AND (tblSales.credit_card_id IS NULL OR tblSales.credit_card_id=0)   " & _
                     "  AND (tblSalesLineItems.qty < 0)   " & _
                     "  GROUP BY dbo.tblSales.shop_id, dbo.tblMemberInfo.member_no, dbo.tblDefShops.gl_acc_sale, dbo.tblMemberInfo.gl_acc_member "

            cmd.CommandText = strSQL
            cmd.Connection = trans.Connection
            cmd.Transaction = trans

            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
            If dt.Rows.Count = 0 Then
                Return True
            End If
            Comments = "Ledger, Sale Return"
            strVType = IIf(GetSystemConfigurationValue("allowed_customer_receipt") = "True", "JV", "SV")
            If Not funSaveVoucherMaster(trans) Then
                Return False
            End If

            Dim glamt As Double = 0.0

            Dim ii As Integer = 0
            While ii < dt.Rows.Count

                ' Only a NULL member account is rejected; IIf maps any other value to 1.
                If IIf(IsDBNull(dt.Rows(ii)("gl_acc_member")), 0, 1) <= 0 Then
                    MsgBox("GL Customer Account is invalid", MsgBoxStyle.Information)
                    Return False
                End If
                dtlCode = CStr(dt.Rows(ii)("gl_acc_member"))
                cr_Amount = CDbl(dt.Rows(ii)("amt"))
                dr_Amount = 0.0
                If Not funSaveVoucherDetail(trans) Then
                    Return False
                End If
                glamt += dt.Rows(ii)("amt")
                ii += 1
            End While

            dtlCode = CStr(glSale_Acc)
            cr_Amount = 0.0
            dr_Amount = glamt
            If Not funSaveVoucherDetail(trans) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Handles return lines on non-credit sales without a card by members allowed credit in two
    ''' vouchers. The journal voucher credits each member with its signed amount and debits sales
    ''' with the total; the cash payment voucher then credits cash in hand with the total and debits
    ''' each member the same amount, so each member's two lines cancel.
    ''' </summary>
    Private Function funGLSaleReturnCustVoucher(ByVal trans As SqlTransaction) As Boolean
        Dim cmd As New SqlCommand
        Dim dt As New DataTable

        Try
            Dim strSQL As String

            strSQL = "SELECT     dbo.tblSales.shop_id, dbo.tblMemberInfo.member_no, Round(SUM(ISNULL(dbo.tblSalesLineItems.qty, 0) * ISNULL(dbo.tblSalesLineItems.Unit_price, 0) " & _
                     "          - (ISNULL(dbo.tblSalesLineItems.product_discount_amount, 0) * ISNULL(dbo.tblSalesLineItems.qty, 0) " & _
                     "         + ISNULL(dbo.tblSalesLineItems.mem_discount_amount, 0) * ISNULL(dbo.tblSalesLineItems.qty, 0) " & _
                     "         + ISNULL(dbo.tblSalesLineItems.product_mkt_Discount, 0)) + ISNULL(dbo.tblSalesLineItems.product_adj_Discount, 0)) , 0)AS amt, " & _
                     "         dbo.tblMemberInfo.gl_acc_member  " & _
                     "  FROM         tblSales INNER JOIN " & _
                     "         tblDefShops ON tblSales.shop_id = tblDefShops.shop_id INNER JOIN " & _
                     "         tblSalesLineItems ON tblSales.sale_id = tblSalesLineItems.sale_id AND tblSales.shop_id = tblSalesLineItems.shop_id LEFT OUTER JOIN " & _
                     "         tblMemberInfo ON tblSales.memberShopID = tblMemberInfo.shop_id AND tblSales.member_id = tblMemberInfo.member_id " & _
                     "  WHERE     (dbo.tblMemberInfo.allow_credit = 1) AND (dbo.tblSales.sale_date BETWEEN '" & Format(date1, "yyyy-MM-dd hh:mm:ss tt") & "' AND '" & Format(date2, "yyyy-MM-dd hh:mm:ss tt") & "') AND " & _
                     "         (dbo.tblSales.shop_id = " & ShopId & ") AND (dbo.tblSales.isCreditSale IS NULL OR " & _
                     "         dbo.tblSales.isCreditSale = 0)   " & _
                     "  AND (tblSales.credit_card_id IS NULL OR tblSales.credit_card_id=0)   " & _
                     "  AND (tblSalesLineItems.qty < 0)   " & _
                     "  GROUP BY dbo.tblSales.shop_id, dbo.tblMemberInfo.member_no, dbo.tblDefShops.gl_acc_sale, dbo.tblDefShops.gl_acc_cash_in_hand, " & _
                     "         dbo.tblMemberInfo.gl_acc_member "
            cmd.CommandText = strSQL
            cmd.Connection = trans.Connection
            cmd.Transaction = trans

            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
            If dt.Rows.Count = 0 Then
                Return True
            End If

            Comments = "Sale Return from Customer"
            strVType = "JV"
            If Not funSaveVoucherMaster(trans) Then
                Return False
            End If

            Dim glamt As Double = 0.0

            Dim ii As Integer = 0
            While ii < dt.Rows.Count

                If dt.Rows(ii)("gl_acc_member") <= 0 Then
                    MsgBox("GL Customer Account is invalid", MsgBoxStyle.Information)
                    Return False
                End If
                dtlCode = CStr(dt.Rows(ii)("gl_acc_member"))
                cr_Amount = CDbl(dt.Rows(ii)("amt"))
                dr_Amount = 0.0
                If Not funSaveVoucherDetail(trans) Then
                    Return False
                End If
                glamt += dt.Rows(ii)("amt")
                ii += 1
            End While

            dtlCode = CStr(glSale_Acc)
            cr_Amount = 0.0
            dr_Amount = glamt
            If Not funSaveVoucherDetail(trans) Then
                Return False
            End If

            ' This voucher sets master_dtlCode to cash in hand, while the journal voucher above
            ' keeps whatever value it held before.
            strVType = "CPV"
            master_dtlCode = glCashInHand_Acc
            If Not funSaveVoucherMaster(trans) Then
                Return False
            End If

            dtlCode = CStr(glCashInHand_Acc)
            cr_Amount = glamt
            dr_Amount = 0.0
            If Not funSaveVoucherDetail(trans) Then
                Return False
            End If


            ' Second pass over the same rows debits each member with its signed amount.
            ii = 0
            While ii < dt.Rows.Count

                dtlCode = CStr(dt.Rows(ii)("gl_acc_member"))
                cr_Amount = 0.0
                dr_Amount = CDbl(dt.Rows(ii)("amt"))
                Comments = "Sale Return from Customer"
                If Not funSaveVoucherDetail(trans) Then
                    Return False
                End If

                ii += 1
            End While

            Return True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets GL_FyearID to an open financial year at GL_LocID whose start and end contain vdate,
    ''' comparing yyyyMMdd text, which sorts like the dates. Takes the first row returned; shows a
    ''' message and returns False when none is open or the lookup fails.
    ''' </summary>
    Public Function funSetGLFyear(ByVal vdate As Date) As Boolean
        Try
            Dim strSQL As String = "select tblGlDefFinancialYear.financial_year_id from tblGlDefFinancialYear " _
                & " INNER JOIN  tblGlDefFinancialYearStatus On tblGlDefFinancialYear.financial_year_id=tblGlDefFinancialYearStatus.financial_year_id " _
                & " where Convert(char(8),start_date, 112) <= '" & Format(vdate, "yyyyMMdd") & "'" _
                & " and Convert(char(8), end_date, 112) >='" & Format(vdate, "yyyyMMdd") & "' and tblGlDefFinancialYearStatus.location_id = " & GL_LocID & " and tblGlDefFinancialYearStatus.status = 'Open'"

            ' Using closes the reader whether a row is found or not.
            Using datareader As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
                If datareader.HasRows Then
                    datareader.Read()
                    GL_FyearID = CInt(datareader("financial_year_id"))
                    Return True
                End If
            End Using
            MsgBox("GL Financial Year either closed or doest not exist.", MsgBoxStyle.Critical)
            Return False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the GL location id and code from the gl_location_code system setting, then the open
    ''' financial year containing VoucherDate at that location. Both reads use the connection
    ''' string, not trans. A year id of 0 shows a message and returns False; a missing location row
    ''' leaves GL_LocID and GL_LocCode as they were.
    ''' </summary>
    Public Function proSetGLVariables(ByVal trans As SqlTransaction) As Boolean
        Try
            Dim strSQL As String
            ' The setting is pasted in as the location_id value, so it must be numeric.
            strSQL = "select location_id, location_code from tblGlDefLocation where location_id=" & GetSystemConfigurationValue("gl_location_code") & ""
            Dim dt As New DataTable
            Dim da As New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            da.Fill(dt)
            If dt.Rows.Count <> 0 Then
                GL_LocCode = CStr(dt.Rows(0)("location_code"))
                GL_LocID = CInt(dt.Rows(0)("location_id"))
            End If

            ' Dates are compared as yyyy-MM-dd text from style 120, which sorts in date order.
            strSQL = "SELECT     IsNull(dbo.tblGlDefFinancialYear.financial_year_id,0)  as financial_year_id FROM         dbo.tblGlDefFinancialYear INNER JOIN " _
                & " dbo.tblGlDefFinancialYearStatus ON dbo.tblGlDefFinancialYear.financial_year_id = dbo.tblGlDefFinancialYearStatus.financial_year_id " _
                & " WHERE     dbo.tblGlDefFinancialYearStatus.status = 'open' AND dbo.tblGlDefFinancialYearStatus.location_id = " & GL_LocID _
                & " AND   Left(CONVERT(VarChar, tblGlDefFinancialYear.start_date , 120), 10)<= '" & Format(VoucherDate, "yyyy-MM-dd") & "' " _
                & " AND Left(CONVERT(VarChar, tblGlDefFinancialYear.end_date , 120), 10) >= '" & Format(VoucherDate, "yyyy-MM-dd") & "'"

            ' GL_FyearID is assigned even when 0, replacing any earlier year.
            GL_FyearID = CInt(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL))
            If GL_FyearID = 0 Then
                MsgBox("GL Financial Year either closed or doest not exist.", MsgBoxStyle.Critical, "Integration Error")
                Return False
            End If

            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Stamps two voucher ids and the GL location on the newest invoice of ShopId (the highest
    ''' invoice_id), then logs the statement. It filters on the ShopId property, so that must match
    ''' the invoice's shop.
    ''' </summary>
    Public Function Update_SuppInv(ByVal voucher_id1 As Integer, ByVal voucher_id2 As Integer, ByVal shop_id As Integer, ByVal trans As SqlTransaction) As Boolean
        Try
            Dim strSQL As String
            strSQL = "Update tblSupplierInvoice Set voucher_id1=" & voucher_id1 & " , voucher_id2= " & voucher_id2 & ", location_id=" & GL_LocID _
                    & " where shop_id=" & ShopId & " and invoice_id = (select max(invoice_id) from tblSupplierInvoice where shop_id=" & ShopId & ")"
            SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL)

            Dim actLog As New ActivityLog
            actLog.SQLType = "UPDATE"
            actLog.TableName = "tblSupplierInvoice"
            actLog.SQL = strSQL
            BuildSQLLog(actLog, trans)

            Return (True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Stamps voucher_id and the GL location on the newest purchase return of ShopId (the highest
    ''' return_id), so it must run after that return and its voucher are saved.
    ''' </summary>
    Public Function Update_SuppPurRet(ByVal trans As SqlTransaction) As Boolean
        Try
            Dim strSQL As String
            strSQL = "Update TblSuppPurchaseReturn Set voucher_id=" & voucher_id & ", location_id=" & GL_LocID _
            & " where shop_id=" & ShopId & " and return_id = (select max(return_id) from TblSuppPurchaseReturn where shop_id=" & ShopId & ")"
            If Not SQLHelper.ExecuteNonQuery(trans, CommandType.Text, strSQL) Then
                Return False
            End If

            Dim actLog As New ActivityLog
            actLog.SQLType = "UPDATE"
            actLog.TableName = "TblSuppPurchaseReturn"
            actLog.SQL = strSQL
            BuildSQLLog(actLog, trans)

            Return (True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the supplier's GL account as text, with a NULL column as "0", which
    ''' ValidateAccMapp_4Purchase treats as missing. Errors are rethrown.
    ''' </summary>
    Public Function getSuppGLCode(ByVal Suppid As Integer) As String
        Try
            Dim strSQL As String = "select ISNull(gl_acc_supplier,0) from tblDefSuppliers where supplier_id=" & Suppid & ""
            Dim result As String = CStr(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL))
            Return result
        Catch ex As Exception
            Throw ex

        End Try

    End Function
    ''' <summary>
    ''' Builds, without running, the literal text of the master update for the activity log. Quotes
    ''' in text values are doubled, so a comment such as Shop's cash appears as 'Shop''s cash';
    ''' numbers and dates go in as formatted text.
    ''' </summary>
    Public Function updateMasterVoucherInfo(ByVal strVoucherCode As String, ByVal VoucherTypeId As Integer, ByVal VoucherNo As String) As String
        Dim strSQL As String = ""
        strSQL = "Update tblGlVoucher set  " & _
                " voucher_code = '" & Replace(strVoucherCode, "'", "''") & "', " & _
                " finiancial_year_id = " & GL_FyearID & ", " & _
                " voucher_type_id = " & VoucherTypeId & ", " & _
                " voucher_month = '" & Format(VoucherDate, "MMM") & "', " & _
                " voucher_no = '" & VoucherNo & "', " & _
                " voucher_date = '" & Format(VoucherDate, "yyyy-MM-dd") & "', " & _
                " paid_to = '" & Replace(Comments, "'", "''") & "', " & _
                " coa_detail_id = " & IIf(master_dtlCode = 0, "NULL", master_dtlCode) & ", " & _
                " due_date = '" & Format(DueDate, "yyyy-MM-dd") & "' ," & _
                " source = '" & Replace(GLShopCode, "'", "''") & "', " & _
                " shop_id = " & ShopId & ", " & _
                " shop_code = '" & Replace(GLShopCode, "'", "''") & "' " & _
                " where voucher_id = " & voucher_id & ""

        Return strSQL
    End Function

    ''' <summary>
    ''' Returns the number already stored on voucher vID at LocationID, padded to six digits: "42"
    ''' becomes "000042" and a six-digit value is unchanged. An error returns "" after a message.
    ''' </summary>
    Public Function funGetVoucherNo(ByVal trans As SqlTransaction, ByVal vID As Integer, ByVal LocationID As Integer) As String
        Try
            'Read the vouhcer NO
            Dim strSQL As String = " Select voucher_no From tblGlvoucher Where voucher_id = " & vID & " and location_id = " & LocationID & ""

            Dim vNo As String = CStr(SQLHelper.ExecuteScaler(trans, CommandType.Text, strSQL))
            Return vNo.PadLeft(6, "0"c)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return ""
        End Try
    End Function

End Class
