' Renumbers product codes in tblDefProducts, either one code or a range of codes.
' IsValidateForSave checks that the source codes exist and that no target code is already in use,
' and throws an exception with a message when a check fails. Update does not repeat those checks.
' It rewrites product_number and Product_code row by row inside one transaction, and logs each
' statement through UtilityDAL on the same transaction, so all renames and their logs commit
' together or roll back together. NewParam and Quote turn Nothing into an empty string before a
' value reaches SQL.
Imports System.Data.SqlClient
Imports Model
Imports Utility
Public Class ChangePorductNoDal

    Public Function IsValidateForSave(ByVal objChangeProductNo As Model.ChangeProductNo) As Boolean

        Try
            Dim StartStr As String = objChangeProductNo.OldProductIdFrom
            Dim LoopCounter As Integer = 0
            ' Any ChangeType other than exactly "Single" goes to the range branch.
            If objChangeProductNo.ChangeType = "Single" Then
                Dim Sql = "select product_number from tblDefProducts WHERE (Product_number = @OldFrom) order by product_number asc"
                Using SDR As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, Sql, New SqlParameter() {NewParam("@OldFrom", objChangeProductNo.OldProductIdFrom)})
                    If SDR.HasRows = False Then
                        Throw New Exception("Source code does not exist")
                    End If
                End Using
                ' The new code must be unused, so any existing row with that number rejects the
                ' change.
                Sql = "select item_name from tblDefProducts WHERE (Product_number = @NewFrom)"
                Using SDR As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, Sql, New SqlParameter() {NewParam("@NewFrom", objChangeProductNo.NewProductIdFrom)})
                    If SDR.HasRows = True Then
                        Throw New Exception(Utility.Utility.gstrMsgDuplicateCode)
                    End If
                End Using
                Return True
            Else
                Dim Sql As String
                Sql = "select product_number from tblDefProducts WHERE (Product_number BETWEEN @OldFrom AND @OldTo) order by product_number asc"
                Using SDR As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, Sql, New SqlParameter() {NewParam("@OldFrom", objChangeProductNo.OldProductIdFrom), NewParam("@OldTo", objChangeProductNo.OldProductIdTo)})
                    If SDR.HasRows = False Then
                        Throw New Exception("Source Range does not exist")
                    End If
                    Dim objSystemConfigurationDAL As New SystemConfigurationDAL
                    ' The gap-free check runs only when the configured product_code_datatype is
                    ' not 1. Otherwise one existing row anywhere in the range is enough.
                    If CType(objSystemConfigurationDAL.GetByKey("product_code_datatype").ToString, Double) <> 1 Then
                        While SDR.Read
                            ' Rows arrive in ascending order and are compared with the expected
                            ' code, left-padded with zeros to CodeLength. The first missing number
                            ' throws.
                            If Not (SDR(0) = StartStr.PadLeft(objChangeProductNo.CodeLength, "0")) Then
                                Throw New Exception("Some codes do not exist in given range")
                            End If
                            ' With late binding, String + 1 adds numerically, so "0005" becomes
                            ' "6". It is padded back to "0006" at the next comparison.
                            StartStr = StartStr + 1
                            LoopCounter += 1
                        End While
                        ' For 0005 to 0007 there are three matched rows, so LoopCounter - 1 = 2
                        ' equals 7 - 5. A row count different from the span throws.
                        If (LoopCounter - 1) <> (Val(objChangeProductNo.OldProductIdTo) - Val(objChangeProductNo.OldProductIdFrom)) Then
                            Throw New Exception("Some codes do not exist in given range")
                        End If
                    End If
                End Using
                ' Any existing code inside the target range rejects the whole range change.
                Sql = "select item_name from tblDefProducts WHERE (Product_number BETWEEN @NewFrom AND @NewTo)"
                Using SDR As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, Sql, New SqlParameter() {NewParam("@NewFrom", objChangeProductNo.NewProductIdFrom), NewParam("@NewTo", objChangeProductNo.NewProductIdTo)})

                    If SDR.HasRows = True Then
                        Throw New Exception(Utility.Utility.gstrMsgDuplicateCode)
                    End If
                End Using
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function IsValidateForDelete(ByVal objChangeProductNo As Model.ChangeProductNo) As Boolean
    End Function
    Public Function Add(ByVal objChangeProductNo As Model.ChangeProductNo) As Boolean
    End Function
    Public Function Update(ByVal objChangeProductNo As Model.ChangeProductNo) As Boolean
        ' The connection is opened here and closed in Finally whatever the outcome. The
        ' transaction is committed or rolled back before that.
        Dim objCon As New SqlConnection(SQLHelper.CON_STR)
        objCon.Open()
        Dim objTran As SqlTransaction = objCon.BeginTransaction
        Try

            If objChangeProductNo.ChangeType = "Single" Then
                Dim Sql As String = "Update tblDefProducts set  product_Number='" & Quote(objChangeProductNo.NewProductIdFrom) & "' , Product_code='" & Quote(objChangeProductNo.NewProductIdFrom) & "' where product_number='" & Quote(objChangeProductNo.OldProductIdFrom) & "'"

                SQLHelper.ExecuteNonQuery(objTran, CommandType.Text, Sql, Nothing, 0)
                objChangeProductNo.ActivityLog.SQLType = "UPDATE"
                objChangeProductNo.ActivityLog.TableName = "TblDefProducts"
                objChangeProductNo.ActivityLog.SQL = Sql
                ' The SQL log is written before FormAction, RefType and LogRef are set. Both log
                ' calls read the same ActivityLog object, which is overwritten for every row.
                UtilityDAL.BuildSQLLog(objChangeProductNo.ActivityLog, objTran)
                objChangeProductNo.ActivityLog.FormAction = "Update"
                objChangeProductNo.ActivityLog.RefType = "Product No"
                objChangeProductNo.ActivityLog.LogRef = objChangeProductNo.OldProductIdFrom
                UtilityDAL.BuildActivityLog(objChangeProductNo.ActivityLog, objTran)
            Else
                Dim StartStr, EndStr As String
                StartStr = objChangeProductNo.OldProductIdFrom
                EndStr = objChangeProductNo.NewProductIdFrom
                ' The target range is never bounded by NewProductIdTo. Its length follows the old
                ' range, for example old 0005 to 0007 with new 0100 gives 0005→0100, 0006→0101,
                ' 0007→0102.
                While Val(StartStr) <= Val(objChangeProductNo.OldProductIdTo)
                    Dim Sql As String = "Update tblDefProducts set  product_Number='" & Quote(EndStr.PadLeft(objChangeProductNo.CodeLength, "0")) & "' , Product_code='" & Quote(EndStr.PadLeft(objChangeProductNo.CodeLength, "0")) & "' where product_number='" & Quote(StartStr.PadLeft(objChangeProductNo.CodeLength, "0")) & "'"
                    SQLHelper.ExecuteNonQuery(objTran, CommandType.Text, Sql, Nothing, 0)
                    objChangeProductNo.ActivityLog.SQLType = "UPDATE"
                    objChangeProductNo.ActivityLog.TableName = "TblDefProducts"
                    objChangeProductNo.ActivityLog.SQL = Sql
                    UtilityDAL.BuildSQLLog(objChangeProductNo.ActivityLog, objTran)
                    objChangeProductNo.ActivityLog.FormAction = "Update"
                    objChangeProductNo.ActivityLog.RefType = "Product No"
                    ' The log reference is the old padded code, not the new one.
                    objChangeProductNo.ActivityLog.LogRef = StartStr.PadLeft(objChangeProductNo.CodeLength, "0")
                    UtilityDAL.BuildActivityLog(objChangeProductNo.ActivityLog, objTran)
                    StartStr = StartStr + 1
                    EndStr = EndStr + 1
                End While
            End If
            ' The commit comes only after every row and log entry has succeeded. Any exception
            ' before it rolls back all of them.
            objTran.Commit()
            Return True
        Catch ex As SqlException
            objTran.Rollback()
            Throw ex
        Catch ex As Exception
            objTran.Rollback()
            Throw ex
        Finally
            objCon.Close()
        End Try
    End Function
    Public Function Deleted(ByVal objChangeProductNo As Model.ChangeProductNo) As Boolean
    End Function
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable


    End Function

    Private Shared Function NewParam(ByVal Name As String, ByVal Value As String) As SqlParameter
        ' A Nothing value becomes an empty-string parameter, so the query compares with '' and not
        ' NULL.
        Return New SqlParameter(Name, If(Value, String.Empty))
    End Function

    Private Shared Function Quote(ByVal Value As String) As String
        ' Single quotes are doubled so the value stays inside the quoted literal. Nothing becomes
        ' ''.
        Return If(Value, String.Empty).Replace("'", "''")
    End Function
End Class
