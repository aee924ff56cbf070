Imports Microsoft.Jet.OLEDB

''' <summary>
''' Loads customers from an Excel sheet into grdAllRecords, checks them with IsValidate and writes
''' each row into the member tables inside one SQL transaction. Many IGeneral members are left empty
''' because the form only loads and saves.
''' </summary>
Public Class frmCustomerLoader
    Implements IGeneral
    'Implements interface for Security checks
    Private Enum EnumGrid
        ''' <summary>
        ''' Each value is a zero-based column position in the loaded grid, so EnumGrid.Email (11)
        ''' reads the 12th column. The order matches the btnHelp popup, and the 13 members match the
        ''' column count that IsValidate requires.
        ''' </summary>
        Customer_Name
        Customer_Type
        Gender
        Credit_Limit
        Opening_Balance
        Expiry_Date
        City
        Area
        Phone_Residence
        Phone_Office
        Cell_Phone
        Email
        Occupation
    End Enum
    ''' <summary>
    ''' Holds the security entries for this form, filled in frmCustomerLoader_Load. ApplySecurity
    ''' looks up the keys "Save", "Export" and "Print"; a key that is present enables its buttons
    ''' and a missing key disables them.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection
    ''' <summary>
    ''' One model instance is reused for every row in Save, so each field is overwritten row by row.
    ''' Fields that Save never sets, such as HouseAddress, keep whatever value the model already has
    ''' and go into every insert.
    ''' </summary>
    Dim mobjModel As New Model.Customer
    ''' <summary>
    ''' Empty, although proReadExcelFile calls it after binding the grid.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub

    ''' <summary>
    ''' Mode and Condition are not read. Button states come only from mobjControlList and the user's
    ''' group, so mobjControlList must be filled before this runs.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            ' The save and load buttons are changed only when the decrypted configuration value
            ' differs from 1. Otherwise this block is skipped and both buttons keep their designer
            ' state.
            If Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("Version"), "f") <> 1 Then
                ' In this branch, the super and administrator groups get both buttons disabled.
                ' Other groups get them only when the "Save" key is present.
                If gObjUserInfo.GroupInfo.GroupType = EnumGroupType.SuperGroup Or gObjUserInfo.GroupInfo.GroupType = EnumGroupType.administrators Then
                    Me.btnSaveCustomers.Enabled = False
                    Me.btnLoadFile.Enabled = False
                Else
                    If IsNothing(mobjControlList("Save")) Then
                        Me.btnSaveCustomers.Enabled = False
                        Me.btnLoadFile.Enabled = False
                    Else
                        Me.btnSaveCustomers.Enabled = True
                        Me.btnLoadFile.Enabled = True
                    End If
                End If
            End If

            ' The one "Export" key controls both the Excel export and the CSV buttons of the grid
            ' bar.
            If IsNothing(mobjControlList("Export")) Then
                Me.UiCtrlGridBar1.btnExport.Enabled = False
                Me.UiCtrlGridBar1.btnCSV.Enabled = False
            Else
                Me.UiCtrlGridBar1.btnExport.Enabled = True
                Me.UiCtrlGridBar1.btnCSV.Enabled = True
            End If

            If IsNothing(mobjControlList("Print")) Then
                Me.UiCtrlGridBar1.btnPrint.Enabled = False
            Else
                Me.UiCtrlGridBar1.btnPrint.Enabled = True
            End If
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Empty body, so the function returns the Boolean default, False.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Gatekeeper for Save. It returns False after showing a message on the first failed check, and
    ''' True when every checked row passes. The Mode and Condition arguments do not change which
    ''' checks run.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Dim ObjProgressBar As ToolStripProgressBar = CType(Me.MdiParent, MDIParent1).mdiProgressBar
        Try

            ' A ShopID of 0 means no shop is selected for the user. Every saved member takes this
            ' shop, so nothing is checked further.
            If gObjUserInfo.ShopInfo.ShopID = 0 Then
                ShowInformationMessage(GetMessageString("gMsgShopSelectionValidation"))
                Return False
            End If

            ' The sheet must have exactly 13 columns, one per EnumGrid value. Otherwise the
            ' positional cell reads in Save would land on the wrong fields.
            If Me.grdAllRecords.RootTable.Columns.Count <> 13 Then
                ShowInformationMessage("Excel file is not in desired format")
                Return False
            End If
            If Me.grdAllRecords.RootTable Is Nothing Then
                ShowInformationMessage(GetMessageString("gMsgLoadExcelFile"))
                Exit Function
            End If
            Dim intRowsCount As Integer
            ' The row range runs from 1 to RecordCount - 2. For example, with RecordCount 5 only
            ' rows 1, 2 and 3 are checked here.
            For intRowsCount = 1 To Me.grdAllRecords.RecordCount - 2
                ' A blank name stops validation of the whole file, not just that row.
                If Me.grdAllRecords.GetRow(intRowsCount).Cells(CInt(EnumGrid.Customer_Name)).Value = "" Then
                    ShowValidationMessage(GetMessageString("gstrMsgNameRequired"))
                    Return False

                End If
                'Check special character
                If funIsSpecialcharacter(Trim(Me.grdAllRecords.GetRow(intRowsCount).Cells(CInt(EnumGrid.Gender)).Text.Trim)) = True Then
                    ' The Gender cell text is the value passed to funIsSpecialcharacter. The first
                    ' offending value is shown inside brackets in the message.
                    ShowValidationMessage(GetMessageString("gMsgSpChrFound") & "[  " & Me.grdAllRecords.GetRow(intRowsCount).Cells(CInt(EnumGrid.Gender)).Text.Trim & " ]")
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            Throw (ex)
        End Try

    End Function
    
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    ''' <summary>
    ''' Opens its own connection and transaction before validating. Every lookup and insert for
    ''' every row goes through SqlTrans, and the transaction is committed only after the last row. A
    ''' missing name, an over-long name or any exception rolls back all rows of the batch. When
    ''' IsValidate fails, the function returns False without committing.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Dim ObjProgressBar As Utility.frmProgressBar_Dynamic = Nothing
        Dim SqlTrans As SqlClient.SqlTransaction
        Dim sqlCon As New SqlClient.SqlConnection(DAL.SQLHelper.CON_STR)
        sqlCon.Open()
        SqlTrans = sqlCon.BeginTransaction
        Try
            If IsValidate(Utility.Utility.EnumDataMode.Save) = True Then
                Application.DoEvents()
                Application.DoEvents()
                ' The progress bar maximum is the grid RowCount, and the bar advances by one for
                ' each row processed.
                ObjProgressBar = CType(Utility.Utility.ShowProgressBar_Dynamic(Me.Name, Me.grdAllRecords.RowCount, "Save Customers"), Utility.frmProgressBar_Dynamic)
                ' Rows 0 to RowCount - 2 are saved. For example, RowCount 4 saves rows 0, 1 and 2.
                For intCount As Integer = 0 To Me.grdAllRecords.RowCount - 2
                    ObjProgressBar.PB.Value += 1
                    Application.DoEvents()
                    With mobjModel
                        Dim sqlstr As String
                        ' The next member number is the table maximum plus one, read inside the
                        ' transaction. Rows already inserted in this batch are therefore counted:
                        ' with a maximum of 120, the first row gets 121 and the next row gets 122.
                        ' An empty table gives 1.
                        sqlstr = "SELECT ISNULL(MAX(member_no),0) from tblMemberInfo"
                        Dim NextSerial As Integer = CType(DAL.SQLHelper.ExecuteScaler(SqlTrans, CommandType.Text, sqlstr, Nothing), Integer)
                        .MemberNo = NextSerial + 1
                        sqlstr = Nothing

                        Dim strName As String
                        strName = Convert.ToString(Me.grdAllRecords.GetRow(intCount).Cells(EnumGrid.Customer_Name).Value)
                        'Save Customer's Name
                        If strName = "" Then
                            ' The reported row number is one-based, so grid row 0 is reported as
                            ' row 1.
                            ShowInformationMessage("Customer name missing at row  " & intCount + 1)
                            SqlTrans.Rollback()
                            Return False
                        End If
                        ' Names longer than 249 characters are rejected. A name of exactly 249
                        ' characters is accepted.
                        If strName.Length > 249 Then
                            ShowErrorMessage("Customer Name at row " & intCount + 1 & " exceeds the text limit")
                            SqlTrans.Rollback()
                            Return False
                        End If
                        ' Apostrophes are doubled here because the name is later placed directly
                        ' inside a quoted SQL literal.
                        .MemberName = strName.Replace("'", "''")
                        .status = "Applied"

                        'Customer Type
                        Dim strCustomerType As String
                        strCustomerType = Convert.ToString(Me.grdAllRecords.GetRow(intCount).Cells(EnumGrid.Customer_Type).Value)
                        ' A blank customer type falls back to a type named 'Ordinary', which is
                        ' created on first use.
                        If strCustomerType = "" Then
                            sqlstr = Nothing
                            sqlstr = "Select [Member_type_id] From [tblDefMemberTypes] Where field_name Like 'Ordinary'"
                            Dim ObjDataRow As DataRow = ReturnDataRow(sqlstr, SqlTrans)
                            If ObjDataRow Is Nothing Then
                                sqlstr = Nothing
                                ' Searches for an unused percentage_code starting at 10 and
                                ' counting up. If 10 and 11 exist, the new type gets 12. The
                                ' counter stops the search after about a hundred probes.
                                Dim i As Integer = 0
                                Dim intPercentageCode As Integer = 10
                                i = 0
                                Do While True
                                    sqlstr = "Select * from tblDefMemberTypes where percentage_code = '" & intPercentageCode & "'"
                                    Dim objDRow As DataRow
                                    objDRow = ReturnDataRow(sqlstr, SqlTrans)
                                    If objDRow Is Nothing Then
                                        Exit Do
                                    End If
                                    intPercentageCode += 1
                                    i += 1
                                    If i > 100 Then
                                        Exit Do
                                    End If
                                Loop
                                sqlstr = "Insert Into tblDefMemberTypes ([Field_Name],[field_code],[discount_percentage],[Percentage_code],[readonly],[Sort_order],[default_type], [EarningPointsPercentage])"
                                sqlstr += " Values  ('Ordinary','Ordenary', 0, '" & intPercentageCode & "','False', Null, 1, Null) select SCOPE_IDENTITY()"
                                ' The insert ends with SCOPE_IDENTITY(), so the scalar result is
                                ' the identity of the new type row.
                                .MemberTypeID = CType(DAL.SQLHelper.ExecuteScaler(SqlTrans, CommandType.Text, sqlstr, Nothing), Integer)
                            Else
                                .MemberTypeID = Convert.ToInt32(ObjDataRow(0))
                            End If
                        Else
                            ' An existing type whose name matches the cell is reused. Otherwise a
                            ' new type named after the cell text is created.
                            sqlstr = "Select [Member_type_id] From [tblDefMemberTypes] Where field_name Like '" & funFilterReserveText(strCustomerType) & "'"
                            Dim ObjDataRow As DataRow = ReturnDataRow(sqlstr, SqlTrans)
                            If ObjDataRow Is Nothing Then
                                'SAVE
                                'OBTAIN NEXT PERCENTAGE CODE
                                Dim strPercentageCode As String = Microsoft.VisualBasic.Left(strCustomerType, 2)
                                strPercentageCode = 10
                                Dim i As Integer = 10
                                i = 0
                                Do While True
                                    sqlstr = "Select * from tblDefMemberTypes where percentage_code = '" & strPercentageCode & "'"
                                    Dim objDRow As DataRow
                                    objDRow = ReturnDataRow(sqlstr, SqlTrans)
                                    If objDRow Is Nothing Then
                                        Exit Do
                                    End If
                                    ' The code is kept as a String. VB converts it to a number for
                                    ' the addition and back to text, so "10" becomes "11".
                                    strPercentageCode += 1
                                    i += 1
                                    If i > 100 Then
                                        Exit Do
                                    End If
                                Loop

                                sqlstr = "Insert Into tblDefMemberTypes ([Field_Name],[field_code],[discount_percentage],[Percentage_code],[readonly],[Sort_order],[default_type], [EarningPointsPercentage])"
                                ' Unlike the 'Ordinary' insert, the percentage code is written
                                ' unquoted, and the type name is used for both field_name and
                                ' field_code.
                                sqlstr += " Values  ('" & funFilterReserveText(strCustomerType) & "','" & funFilterReserveText(strCustomerType) & "' , 0," & strPercentageCode & ",'False', Null, 1, Null) select SCOPE_IDENTITY()"
                                .MemberTypeID = CType(DAL.SQLHelper.ExecuteScaler(SqlTrans, CommandType.Text, sqlstr, Nothing), Integer)
                            Else
                                .MemberTypeID = Convert.ToInt32(ObjDataRow(0))
                            End If
                        End If

                        'Select GroupID
                        sqlstr = "Select cboID from cboTableCollection Where CboTableName Like 'tblDefMamberShipGroups' And Engl_US Like 'General Public'"
                        .GroupID = CType(DAL.SQLHelper.ExecuteScaler(SqlTrans, CommandType.Text, sqlstr, Nothing), Integer)
                        ' Only the exact texts "Male" and "Female" are recognised. Any other
                        ' value, including blank or lowercase "female", is stored as Male.
                        If Convert.ToString(Me.grdAllRecords.GetRow(intCount).Cells(EnumGrid.Gender).Value) = "Male" Then
                            .Gender = "Male"
                        ElseIf Convert.ToString(Me.grdAllRecords.GetRow(intCount).Cells(EnumGrid.Gender).Value) = "Female" Then
                            .Gender = "Female"
                        Else
                            .Gender = "Male"
                        End If
                        'Save Credit Limit
                        Dim strCreditLimit As String
                        strCreditLimit = Nothing
                        strCreditLimit = Convert.ToString((Me.grdAllRecords.GetRow(intCount).Cells(EnumGrid.Credit_Limit).Value))
                        ' A numeric credit limit turns credit on. CInt rounds, so "2500.75"
                        ' becomes 2501. Blank or non-numeric text gives no credit and a limit of
                        ' 0.
                        If IsNumeric(strCreditLimit) = True Then
                            .AllowCredit = True
                            .CreditLimit = CInt(strCreditLimit)
                        Else
                            .AllowCredit = False
                            .CreditLimit = 0
                        End If

                        'Save Opening Balance
                        Dim strOpeningBalance As String
                        strOpeningBalance = Nothing
                        strOpeningBalance = Convert.ToString(Me.grdAllRecords.GetRow(intCount).Cells(EnumGrid.Opening_Balance).Value)
                        ' A non-numeric or blank balance becomes 0, which later skips the opening
                        ' balance insert.
                        If IsNumeric(strOpeningBalance) = True Then
                            .OpeningBalance = CDbl(strOpeningBalance)
                        Else
                            .OpeningBalance = 0
                        End If

                        'Save Expiry Date
                        If IsDate(Me.grdAllRecords.GetRow(intCount).Cells(EnumGrid.Expiry_Date).Value) = True Then
                            ' Formatting to text and converting back leaves only the date part. A
                            ' missing or invalid date becomes today's date.
                            .ExpiryDate = CDate(Format(Me.grdAllRecords.GetRow(intCount).Cells(EnumGrid.Expiry_Date).Value, "yyyy/MMM/dd"))
                        Else
                            .ExpiryDate = System.DateTime.Now
                            .ExpiryDate = CDate(Format(.ExpiryDate, "yyyy/MMM/dd"))
                        End If
                        'Save City
                        Dim strCity As String
                        strCity = Nothing
                        strCity = Convert.ToString(Me.grdAllRecords.GetRow(intCount).Cells(EnumGrid.City).Value)
                        sqlstr = Nothing
                        ' A blank city stores CityID 0. A named city is looked up by name and
                        ' inserted when absent, so new city names in the sheet grow tblDefCities.
                        If strCity = "" Then
                            .CityArea.CityID = 0
                        Else
                            sqlstr = "Select City_id from tblDefCities Where Field_name Like'" & funFilterReserveText(strCity) & "'"
                            Dim ObjDataRow As DataRow = ReturnDataRow(sqlstr, SqlTrans)
                            If ObjDataRow Is Nothing Then
                                sqlstr = "Insert Into tblDefCities (field_name, field_code,City_Preference, sort_order, comments, [readonly]) "
                                sqlstr += "Values ('" & funFilterReserveText(strCity) & "',Null,NULL,0,Null,NULL) select SCOPE_IDENTITY()"
                                .CityArea.CityID = CType(DAL.SQLHelper.ExecuteScaler(SqlTrans, CommandType.Text, sqlstr, Nothing), Integer)
                            Else
                                .CityArea.CityID = Convert.ToInt32(ObjDataRow(0))
                            End If
                        End If
                        'Save Area
                        Dim strCityArea As String
                        strCity = Nothing
                        sqlstr = Nothing
                        strCityArea = Convert.ToString(Me.grdAllRecords.GetRow(intCount).Cells(EnumGrid.Area).Value)
                        ' Areas are matched by name alone (Top 1), whatever city they belong to. A
                        ' new area is linked to this row's CityID, which is 0 when the city cell
                        ' was blank.
                        If strCityArea = "" Then
                            .CityArea.CityAreaID = 0
                        Else
                            sqlstr = "Select Top 1 City_area_id from tblDefCityAreas Where Field_name Like '" & funFilterReserveText(strCityArea) & "'"
                            Dim ObjDataRow As DataRow = ReturnDataRow(sqlstr, SqlTrans)
                            If ObjDataRow Is Nothing Then
                                sqlstr = "Insert Into tblDefCityAreas (City_id, field_name, field_code, sort_order, comments, [readonly])"
                                sqlstr += "Values (" & .CityArea.CityID & ",'" & funFilterReserveText(strCityArea) & "', Null,0 ,Null,Null) select SCOPE_IDENTITY()"
                                .CityArea.CityAreaID = CType(DAL.SQLHelper.ExecuteScaler(SqlTrans, CommandType.Text, sqlstr, Nothing), Integer)
                            Else

                                .CityArea.CityAreaID = Convert.ToInt32(ObjDataRow(0))
                            End If
                        End If
                        'Save Phone Residence
                        Dim strPhoneRes As String
                        strPhoneRes = Nothing
                        strPhoneRes = Convert.ToString(Me.grdAllRecords.GetRow(intCount).Cells(EnumGrid.Phone_Residence).Value)
                        ' Phone texts have apostrophes doubled for the insert, and blank cells
                        ' become empty strings.
                        If strPhoneRes = "" Then
                            .PhoneRes = String.Empty
                        Else
                            .PhoneRes = funFilterReserveText(strPhoneRes)
                        End If

                        'Save Phone Office
                        Dim strPhoneOff As String
                        strPhoneOff = Nothing
                        strPhoneOff = Convert.ToString(Me.grdAllRecords.GetRow(intCount).Cells(EnumGrid.Phone_Office).Value)
                        If strPhoneOff = "" Then
                            .PhoneOff = String.Empty
                        Else
                            .PhoneOff = funFilterReserveText(strPhoneOff)
                        End If

                        'Save Cell Phone
                        Dim strPhoneMobile As String
                        strPhoneMobile = Nothing
                        strPhoneMobile = Convert.ToString(Me.grdAllRecords.GetRow(intCount).Cells(EnumGrid.Cell_Phone).Value)
                        If strPhoneMobile = "" Then
                            .PhoneMobile = String.Empty
                        Else
                            .PhoneMobile = funFilterReserveText(strPhoneMobile)
                        End If

                        'Email
                        .Email = Convert.ToString(Me.grdAllRecords.GetRow(intCount).Cells(EnumGrid.Email).Value)
                        ' A blank email or occupation is set to Nothing. Because the insert builds
                        ' text by concatenation, these still end up as empty quoted strings, not
                        ' SQL NULL.
                        If .Email = "" Then .Email = Nothing

                        'Occupation
                        .MemberOccupation = Convert.ToString(Me.grdAllRecords.GetRow(intCount).Cells(EnumGrid.Occupation).Value)
                        If .MemberOccupation = "" Then .MemberOccupation = Nothing

                        ' Fee exemption and reference number are fixed at 0 in the model, but the
                        ' insert below writes NULL for both columns.
                        .FeeExemption = 0
                        .MemberRefNo = 0
                        ' Every member is saved under the logged-in user's shop, which IsValidate
                        ' has checked is nonzero.
                        .Shop.ShopID = gObjUserInfo.ShopInfo.ShopID
                        'Saving Member Info data
                        sqlstr = "INSERT INTO tblMemberInfo (Shop_id, member_no, member_ref_no, fee_exemption, member_type_id, [start_date], [expiry_date], member_name, member_occupation, Spouse_name, Spouse_Occupation, house_address, block_address, Street_address, City_id, City_Area_id, Country, email, Phone_Res,Phone_Off, Phone_mobile, [status], mailing_status, group_id, card_duplicate_no, Comments, Member_dob, Member_anni, nic_no, gender, End_date, Member_security_Code, Credit_limit, Allow_Credit, Cust_Address, Member_redemption_shop_id, gl_acc_Member)"
                        ' Values go in as literal text. The expiry date is in dd-MMM-yyyy form,
                        ' and the credit limit and AllowCredit are quoted, so AllowCredit is sent
                        ' as 'True' or 'False'. The name and phone numbers are already escaped.
                        sqlstr = sqlstr & " Values (" & mobjModel.Shop.ShopID & "," & mobjModel.MemberNo & ", Null , Null, " & mobjModel.MemberTypeID & ",NULL,'" & Format(mobjModel.ExpiryDate, "dd-MMM-yyyy") & "' , '" & mobjModel.MemberName & "','" & funFilterReserveText(mobjModel.MemberOccupation) & "', Null, Null ,'" & mobjModel.HouseAddress & "', NULL, Null," & mobjModel.CityArea.CityID & ", " & mobjModel.CityArea.CityAreaID & ", 'Pakistan' , '" & funFilterReserveText(mobjModel.Email) & "', '" & mobjModel.PhoneRes & "', '" & mobjModel.PhoneOff & "','" & mobjModel.PhoneMobile & "', '" & mobjModel.status & "',1," & mobjModel.GroupID & ",1 ,Null,Null,Null,Null, '" & mobjModel.Gender & "',Null,Null,'" & mobjModel.CreditLimit & "','" & mobjModel.AllowCredit & "', Null,Null,Null) Select SCOPE_IDENTITY()"
                        ' SCOPE_IDENTITY() returns the new member's id, which the opening balance
                        ' row needs.
                        .MemberID = CType(DAL.SQLHelper.ExecuteScaler(SqlTrans, CommandType.Text, sqlstr, Nothing), Integer)

                        'Save Customer's Opening Balance
                        If .OpeningBalance <> 0 Then
                            Dim CurrentTransactionTime As Date
                            CurrentTransactionTime = DAL.CBOCollectionDAL.GetServerDateTime()
                            sqlstr = "INSERT INTO tblMemberClosing (member_id,shop_id,closing_date,closing_balance,comments,transcation_time) Values (" & .MemberID & "," & .Shop.ShopID & ",'" & Format(Now.Date, "yyyy-MM-dd") & "'," & Val(.OpeningBalance) & ",N'','" & Format(CurrentTransactionTime, "hh:mm:ss tt") & "')"
                            DAL.SQLHelper.ExecuteScaler(SqlTrans, CommandType.Text, sqlstr, Nothing)
                        End If
                        sqlstr = Nothing
                    End With
                Next
                ' Commit happens once, after every row succeeded, so the batch is saved completely
                ' or not at all.
                SqlTrans.Commit()
                ObjProgressBar.Close()
                Return True
            End If
        Catch ex As Exception
            ' Any failure during the loop, including a database error, undoes every row of this
            ' batch before the exception is passed to the caller.
            ObjProgressBar.Close()
            SqlTrans.Rollback()
            Throw (ex)
        End Try
    End Function
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons

    End Sub

    ''' <summary>
    ''' Empty body, so the function returns False.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function
#Region " ProReadExcelFile "
    ''' <summary>
    ''' Opens the chosen file through the Jet OLE DB provider as an Excel 8.0 workbook. It reads its
    ''' first table into a DataTable and binds that to the grid, and the grid rebuilds its columns
    ''' from the sheet. Any failure shows one generic invalid-format message.
    ''' </summary>
    Public Sub proReadExcelFile()
        Dim cn As OleDbConnection
        Try
            Dim strCnStr As String = String.Empty
            Dim strFilePath As String = String.Empty
            Dim lngValue As Long = 0
            lngValue = 0
            Me.Cursor = Cursors.WaitCursor
            strFilePath = OpenFileDialog1.FileName
            ' The extension is cut off only to test for an empty or "*" name. For example,
            ' "C:\data\cust.xls" becomes "C:\data\cust". The full name is restored before
            ' connecting.
            If InStr(1, strFilePath, ".", 1) <> 0 Then
                strFilePath = Mid(strFilePath, 1, InStr(1, strFilePath, ".", 1) - 1)
            End If
            If Trim(strFilePath) = "" Or Trim(strFilePath) = "*" Then
                Exit Sub
            End If
            strFilePath = OpenFileDialog1.FileName
            ' HDR=Yes uses the sheet's first row as column names, so that row is not imported as a
            ' customer. IMEX=1 reads mixed-type columns as text.
            strCnStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFilePath & ";Extended Properties=" & Chr(34) & "Excel 8.0;HDR=Yes;IMEX=1;" & Chr(34)
            cn = New OleDbConnection(strCnStr)
            cn.Open()
            Dim scheme As DataTable = cn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
            Dim tablename As String
            ' Only the first table listed by the schema query is imported. A workbook with no
            ' tables fails here and reaches the generic message.
            tablename = scheme.Rows(0)("TABLE_NAME").ToString
            ' DISTINCT drops rows that are identical in every column, so exact duplicates in the
            ' sheet are loaded once.
            Dim da As New OleDbDataAdapter("SELECT DISTINCT *" & _
                 "  FROM [" & tablename & "]", cn)
            Dim ds As New DataTable("Customer")
            da.Fill(ds)
            Me.grdAllRecords.DataSource = ds
            Me.grdAllRecords.RetrieveStructure()
            ApplyGridSettings()
        Catch ex As Exception
            ShowErrorMessage(GetMessageString("gMsgInvalidSourceFileFormat"))
        Finally
            Me.Cursor = Cursors.Default
            ' cn is tested first because an early exception or exit can leave it unassigned.
            If Not cn Is Nothing Then cn.Close()
        End Try
    End Sub
#End Region

#Region " funIsSpecialcharacter "
    ''' <summary>
    ''' Scans the text one character at a time and returns True at the first character found in the
    ''' listed punctuation sets. If none is found it falls through and returns the Boolean default,
    ''' False, as it does for an empty string. For example, "M-F" gives True at "-", while "O'Neil"
    ''' gives False because the apostrophe is not listed.
    ''' </summary>
    Public Function funIsSpecialcharacter(ByVal strProduct As String) As Boolean
        Try
            Dim i As Integer
            Dim strValue As String
            For i = 1 To Len(strProduct)
                strValue = Mid(strProduct, i, 1)
                If strValue = "!" Or strValue = "@" Or strValue = "#" Or strValue = "$" Or strValue = "+" Or strValue = "-" Or strValue = "%" Or strValue = "^" Or strValue = "&" Or strValue = "*" Or strValue = "(" Then
                    Return True
                ElseIf strValue = ":" Or strValue = ";" Or strValue = "<" Or strValue = "," Or strValue = ">" Or strValue = "?" Or strValue = "/" Or strValue = "`" Then
                    Return True
                ElseIf strValue = "{" Or strValue = "}" Or strValue = ")" Or strValue = "_" Or strValue = "." Or strValue = "=" Or strValue = "|" Or strValue = "[" Or strValue = "~" Or strValue = "]" Then
                    Return True
                End If
            Next i
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
#End Region

#Region "Read Model"
    ''' <summary>
    ''' Runs a query on the connection of the given transaction and sets that transaction on the
    ''' command, so reads see rows inserted earlier in the same Save. It returns the first row,
    ''' ignores any further rows, and returns Nothing when there are none.
    ''' </summary>
    Public Function ReturnDataRow(ByVal strSql As String, Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As DataRow

        Dim sqlCmd As SqlClient.SqlCommand
        Dim sqlDa As New SqlClient.SqlDataAdapter
        Dim sqlCon As SqlClient.SqlConnection
        Dim ds As New DataSet

        ' The connection comes from trans, so a transaction must be passed even though the
        ' parameter is optional.
        sqlCon = trans.Connection

        sqlCmd = New SqlClient.SqlCommand(strSql)
        Try


            sqlCmd.Connection = sqlCon
            sqlCmd.CommandType = CommandType.Text
            sqlCmd.CommandText = strSql
            sqlCmd.Transaction = trans
            sqlDa.SelectCommand = sqlCmd
            sqlDa.Fill(ds)

            If ds.Tables(0).Rows.Count > 0 Then

                Return ds.Tables(0).Rows(0)

            Else

                Return Nothing

            End If

        Catch SQLEx As SqlClient.SqlException

            Throw (SQLEx)

        Catch Ex As Exception

            Throw (Ex)

        End Try

    End Function
#End Region
    ''' <summary>
    ''' Doubles every apostrophe so text can sit inside a single-quoted SQL literal, for example
    ''' "D'Souza" becomes "D''Souza".
    ''' </summary>
    Private Function funFilterReserveText(ByVal Txt As String) As String
        Return Replace(Txt, "'", "''", , , CompareMethod.Text)
    End Function
    ''' <summary>
    ''' The sheet is read only when the user confirms the file dialog; cancelling leaves the current
    ''' grid untouched.
    ''' </summary>
    Private Sub btnLoadFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadFile.Click
        Try
            If OpenFileDialog1.ShowDialog = DialogResult.OK Then
                proReadExcelFile()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the column order that EnumGrid expects, numbered from 1, so position n in the popup is
    ''' enum value n - 1.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Dim strPopupText As New System.Text.StringBuilder()
        strPopupText.AppendLine("Columns sequence for Customer loader file")
        strPopupText.AppendLine("")
        strPopupText.AppendLine("1. Customer Name    2. Customer Type    3. Gender ")
        strPopupText.AppendLine("4. Credit Limit     5. Opening Balance  6. Expiry Date")
        strPopupText.AppendLine("7. City             8. Area             9. Phone Residence")
        strPopupText.AppendLine("10.Phone Office     11.Cell Phone       12.Email ")
        strPopupText.AppendLine("13.Occupation ")
        Help.ShowPopup(Me.btnHelp, strPopupText.ToString(), btnHelp.PointToScreen(New System.Drawing.Point(0, btnHelp.Height)))
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A grid with one row or fewer is treated as not loaded. The confirmation prompt appears only
    ''' when the global setting asks for it; otherwise Yes is assumed.
    ''' </summary>
    Private Sub btnSaveCustomers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveCustomers.Click
        Try
            If Me.grdAllRecords.RowCount <= 1 Then
                ShowInformationMessage("Load a valid excel file first")
                Exit Sub
            End If
            Dim objrslt As DialogResult = DialogResult.Yes
            If gblnShowSaveConfirmationMessages = True Then
                objrslt = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
            End If
            If objrslt = DialogResult.Yes Then
                If Save() Then
                    ShowInformationMessage(GetMessageString("gMsgCustomerLoaderSaveInfo"))
                    ' After a successful save the grid is unbound, so another save needs a new
                    ' file load.
                    Me.grdAllRecords.DataSource = Nothing

                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The security controls must be loaded before ApplySecurity runs, because it reads keys from
    ''' mobjControlList.
    ''' </summary>
    Private Sub frmCustomerLoader_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            ApplySecurity(Utility.Utility.EnumDataMode.Save)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Unbinding the grid sets RowCount back to zero, so the save button reports that no file is
    ''' loaded until another sheet is read.
    ''' </summary>
    Private Sub btnClearGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearGrid.Click
        Try
            Me.grdAllRecords.DataSource = Nothing
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
