' Reads and writes the client computer list in tblComputerList. Validation methods query for a
' duplicate name or POS code, the POS license limit, sales that depend on a POS code and a
' proposed license count, and they report failure by throwing. Add, Update and Deleted each run
' their statement and then write an SQL log and an activity log through BuildSQLLog and
' BuildActivityLog on one transaction, so the change and its logs commit or roll back together.
' None of the write methods runs the validation methods itself, so those checks apply only when a
' caller invokes them first. GetAll returns the whole list shaped for display.
Imports System.Data.SqlClient
Imports Utility.Utility
Imports Utility.CrossPlatformDateUtility
Imports Model


Public Class RegisterNewClientDAL

#Region "Validation"
    ''' <summary>
    ''' Returns True or throws and never returns False. A name is a duplicate only when another row
    ''' with a different computer_id has it, so an update that keeps its own name passes. The POS
    ''' code check runs only when strValidateFor is "Save", because Update never changes POS_Code.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objRegisterNewClient As RegisterNewClient, ByVal strValidateFor As String) As Boolean
        Try
            'Validate Name (it should be unique)
            Dim strSQL As String = "SELECT computer_name, POS_Code FROM tblComputerList  WHERE " & _
                                   " computer_name = '" & objRegisterNewClient.ComputerName.Replace("'", "''") & _
                                   "' AND computer_id <> " & objRegisterNewClient.ComputerID

            Using sdrObj As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                ' Any matching row counts as a duplicate, and its columns are never read.
                If sdrObj.HasRows Then
                    Throw New Exception(gstrMsgDuplicateName)
                End If

                'Validate Code (it should be unique)
                If strValidateFor = "Save" Then
                    strSQL = "SELECT computer_name, POS_Code FROM tblComputerList  WHERE " & _
                                           " POS_Code = '" & objRegisterNewClient.POSCode.Replace("'", "''") & _
                                           "' AND computer_id <> " & objRegisterNewClient.ComputerID

                    ' This reader is opened while the outer name reader is still open inside its
                    ' Using block.
                    Using sdrObjCode As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                        If sdrObjCode.HasRows Then
                            Throw New Exception(gstrMsgDuplicateCode)
                        End If
                    End Using
                End If
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' this function checks if user is allowed to add more POS clients as per purchased licenses
    ''' </summary>
    Public Function MoreLicensesAllowed(ByVal objRegisterNewClient As RegisterNewClient) As Boolean
        ' Counts only rows whose computer_type is 'POS' and allows the add only if one more row
        ' still fits the licensed number. With 3 POS rows and 3 licenses, 3 + 1 > 3 throws. With 4
        ' licenses it returns True. The method never returns False.
        Try
            Dim strSQL As String

            'get no of pos clients
            strSQL = "SELECT COUNT(computer_type) FROM tblComputerList  WHERE computer_type = 'POS'"

            ' The scalar COUNT is converted implicitly to Integer.
            Dim intNoOfPOSClients As Integer = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)

            'get no of POS Licenses
            Dim intNoOfPOSLicenses As Integer

            ' When no POS_License value is configured, one license is assumed, so only the first
            ' POS client can be added.
            Dim strPOSLicense As String = GetSystemConfigurationValue("POS_License")
            If strPOSLicense = "" Then
                intNoOfPOSLicenses = 1
            Else
                ' The decrypted text is converted implicitly to Integer, so a non-numeric result
                ' throws a conversion exception here.
                intNoOfPOSLicenses = SymmetricEncryption.Decrypt(GetSystemConfigurationValue("POS_License"), "<encryption-key>")
            End If

            'if number of POS Clients are less than no of POS licenses then only allow this operation else 
            'throws exception
            If intNoOfPOSClients + 1 > intNoOfPOSLicenses Then
                ' For example, 2 existing POS rows with 2 licenses gives 3 > 2 and lands here.
                Throw New Exception("License is required for definition of new POS")
            Else
                Return True
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Blocks deletion when any row in tblSales carries this client's POS code. The check matches
    ''' only by POS code, and Deleted does not call it.
    ''' </summary>
    Public Function IsValidForDelete(ByVal objRegisterNewClient As RegisterNewClient) As Boolean
        Try
            'FOR POS make sure that no records are available in dependent tables
            Dim intCount As Integer
            Dim strSQL As String

            strSQL = "SELECT COUNT(*) FROM tblSales WHERE POS_Code = '" & Replace(objRegisterNewClient.POSCode, "'", "''") & "'"
            intCount = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
            If intCount > 0 Then
                Throw New Exception(gstrMsgDependentRecordExist)
            Else
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' this function validates if entered no. of licenses to be updated are less than current 
    ''' in use number
    ''' </summary>
    Public Function ValidateNoOfLicenses(ByVal intNoOfPOSLicenses As Integer) As Boolean
        ' Unlike MoreLicensesAllowed, this counts every row in tblComputerList, whatever its
        ' computer_type. An equal count passes: with 5 rows, 5 licenses returns True and 4 returns
        ' False. It returns False rather than throwing.
        Try
            Dim intCount As Integer
            Dim strSQL As String

            strSQL = "SELECT COUNT(*) FROM tblComputerList"
            intCount = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
            If intCount > intNoOfPOSLicenses Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region


    Public Function Add(ByVal objRegisterNewClient As RegisterNewClient) As Boolean
        ' The connection is opened before the Try, so a failure to open propagates without any
        ' rollback or Finally close.
        Dim objSQLConnection As New SqlConnection(SQLHelper.CON_STR)
        objSQLConnection.Open()
        Dim objSQLTran As SqlTransaction = objSQLConnection.BeginTransaction
        Dim strSQL As String

        Try
            'Insert data into tblComputerList
            strSQL = "INSERT INTO tblComputerList(computer_name ,POS_code, ISHeadOfficeComputer, computer_Type, NP_Till)" & _
                     " VALUES( '" & Replace(objRegisterNewClient.ComputerName, "'", "''") & "', " & "'" & Replace(objRegisterNewClient.POSCode, "'", "''") & "', " & _
                     IIf(objRegisterNewClient.IsHeadOfficeComputer = True, 1, 0) & ", " & "'" & Replace(objRegisterNewClient.ComputerType, "'", "''") & "', " & _
                     IIf(objRegisterNewClient.IsNonPaymentTill = True, 1, 0) & ") SELECT IDENT_CURRENT('tblComputerList')"

            objRegisterNewClient.ComputerID = Convert.ToInt32(SQLHelper.ExecuteScaler(objSQLTran, CommandType.Text, strSQL, Nothing))


            'Save Activity and SQL log
            objRegisterNewClient.ActivityLog.SQLType = "INSERT"
            objRegisterNewClient.ActivityLog.TableName = "tblComputerList"
            ' The log records the exact SQL text that was executed, including the doubled quotes.
            objRegisterNewClient.ActivityLog.SQL = strSQL
            BuildSQLLog(objRegisterNewClient.ActivityLog, objSQLTran)

            'Save Activity Log
            objRegisterNewClient.ActivityLog.FormAction = "Save"
            ' Must follow the insert, because ComputerID holds the new identity only after the
            ' scalar call above.
            objRegisterNewClient.ActivityLog.LogRef = objRegisterNewClient.ComputerID
            objRegisterNewClient.ActivityLog.RefType = "Computer ID"
            BuildActivityLog(objRegisterNewClient.ActivityLog, objSQLTran)

            ' The commit comes only after both log writes, so a failure while logging also undoes
            ' the insert.
            objSQLTran.Commit()
            Return True
        Catch SqlEx As SqlException
            objSQLTran.Rollback()
            Throw SqlEx
        Catch ex As Exception
            objSQLTran.Rollback()
            Throw ex
        Finally
            ' Runs after both commit and rollback, so the connection is closed on every path once
            ' it has opened.
            objSQLConnection.Close()
        End Try
    End Function

    Public Function Update(ByVal objRegisterNewClient As RegisterNewClient) As Boolean
        Dim objSQLConnection As New SqlConnection(SQLHelper.CON_STR)
        objSQLConnection.Open()
        Dim objSQLTran As SqlTransaction = objSQLConnection.BeginTransaction
        Try
            Dim strSQL As String
            Dim iRowAffected As Integer

            'Update tblComputerList
            strSQL = "UPDATE tblComputerList SET " & _
                     " computer_name = '" & Replace(objRegisterNewClient.ComputerName, "'", "''") & "', " & _
                     " ISHeadOfficeComputer = " & IIf(objRegisterNewClient.IsHeadOfficeComputer = True, 1, 0) & ", " & _
                     " NP_Till = " & IIf(objRegisterNewClient.IsNonPaymentTill = True, 1, 0) & _
                     " WHERE computer_id = " & objRegisterNewClient.ComputerID

            ' The affected-row count is not inspected, so the logs are written and committed even
            ' when no row has this computer_id.
            iRowAffected = Convert.ToInt32(SQLHelper.ExecuteNonQuery(objSQLTran, CommandType.Text, strSQL, Nothing, 0))


            'Save Activity and SQL log
            objRegisterNewClient.ActivityLog.SQLType = "UPDATE"
            objRegisterNewClient.ActivityLog.TableName = "tblComputerList"
            objRegisterNewClient.ActivityLog.SQL = strSQL
            BuildSQLLog(objRegisterNewClient.ActivityLog, objSQLTran)

            'Save Activity Log
            objRegisterNewClient.ActivityLog.FormAction = "Update"
            objRegisterNewClient.ActivityLog.LogRef = objRegisterNewClient.ComputerID
            objRegisterNewClient.ActivityLog.RefType = "Computer ID"
            BuildActivityLog(objRegisterNewClient.ActivityLog, objSQLTran)

            objSQLTran.Commit()
            Return True
        Catch SqlEx As SqlException
            objSQLTran.Rollback()
            Throw SqlEx
        Catch ex As Exception
            objSQLTran.Rollback()
            Throw ex
        Finally
            objSQLConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Deletes by computer_id alone and then logs that id as LogRef, all on one transaction.
    ''' </summary>
    Public Function Deleted(ByVal objRegisterNewClient As RegisterNewClient) As Boolean
        Dim objSQLConnection As New SqlConnection(SQLHelper.CON_STR)
        objSQLConnection.Open()
        Dim objSQLTran As SqlTransaction = objSQLConnection.BeginTransaction
        Try
            Dim strSQL As String
            Dim iRowAffected As Integer

            'Delete from tblComputerList
            strSQL = "DELETE FROM tblComputerList  WHERE Computer_Id = " & objRegisterNewClient.ComputerID

            iRowAffected = Convert.ToInt32(SQLHelper.ExecuteNonQuery(objSQLTran, CommandType.Text, strSQL, Nothing, 0))

            'Save Activity and SQL log
            objRegisterNewClient.ActivityLog.SQLType = "DELETE"
            objRegisterNewClient.ActivityLog.TableName = "tblComputerList"
            objRegisterNewClient.ActivityLog.SQL = strSQL
            BuildSQLLog(objRegisterNewClient.ActivityLog, objSQLTran)

            'Save Activity Log
            objRegisterNewClient.ActivityLog.FormAction = "Delete"
            objRegisterNewClient.ActivityLog.LogRef = objRegisterNewClient.ComputerID
            objRegisterNewClient.ActivityLog.RefType = "Computer ID"
            BuildActivityLog(objRegisterNewClient.ActivityLog, objSQLTran)

            objSQLTran.Commit()
            Return True
        Catch SqlEx As SqlException
            objSQLTran.Rollback()
            Throw SqlEx
        Catch ex As Exception
            objSQLTran.Rollback()
            Throw ex
        Finally
            objSQLConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' The adapter opens and closes its own connection during Fill. CASE turns each bit flag into
    ''' 'Yes' when it is 1 and 'No' for any other value, including NULL. Column aliases with spaces
    ''' give display-ready headers.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String
            strSQL = "SELECT computer_id AS [Computer ID], computer_name AS [Computer Name], POS_code AS [POS Code], " & _
                            " CASE ISHeadOfficeComputer WHEN 1 THEN 'Yes' ELSE 'No' END AS [HO System], computer_Type AS [Computer Type], " & _
                            " CASE NP_Till WHEN 1 THEN 'Yes' ELSE 'No' END AS [Non-Payment Till] " & _
                            " FROM tblComputerList"

            da = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)

            Dim dtAll As New DataTable
            da.Fill(dtAll)
            GetAll = dtAll
        Catch SqlEx As SqlException
            Throw SqlEx
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

End Class
