Imports System.Data.SqlClient
Imports Utility.Utility
Imports Utility
Imports Model
Imports DAL.SQLHelper

''' <summary>
''' Reads and writes the invoice printer and page settings kept per computer in tblComputerList.
''' </summary>
Public Class InvoicePageSettingsDal

    ''' <summary>
    ''' Has no body, so it returns False, the Boolean default; the same holds for
    ''' IsValidateForDelete and Add.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objArea As Model.Area) As Boolean
    End Function

    Public Function IsValidateForDelete(ByVal objArea As Model.Area) As Boolean
    End Function

    Public Function Add(ByVal objPrice As List(Of Model.SetProductRetailPrice)) As Boolean

    End Function

    ''' <summary>
    ''' Runs caller-built SQL text as-is inside one transaction and returns True on commit. Any
    ''' failure rolls back and rethrows, and the affected-row count is not used.
    ''' </summary>
    Public Function Save(ByVal strSql As String) As Boolean
        Dim sqlConnection1 As New SqlConnection(CON_STR)
        sqlConnection1.Open()
        Dim sqltrans As SqlTransaction = sqlConnection1.BeginTransaction
        Try

            Dim NoOfRowsEffected As Integer = ExecuteNonQuery(sqltrans, CommandType.Text, strSql)
            sqltrans.Commit()
            Return True
        Catch ex As SqlException
            sqltrans.Rollback()
            Throw ex
        Catch ex As Exception
            sqltrans.Rollback()
            Throw ex
        Finally
            sqlConnection1.Close()
        End Try
    End Function

    ''' <summary>
    ''' Only computers with an InvoiceType are returned. A computer name, with its quotes doubled,
    ''' selects that computer's rows. An empty name instead returns every other computer, leaving
    ''' out the machine this code runs on. A Nothing argument throws at ToString.
    ''' </summary>
    Public Overloads Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try
            Dim strSQL As String = " SELECT     computer_id, computer_name, POS_code, ISHeadOfficeComputer, computer_Type, InvoicePrinterName, InvoiceType, " & _
                                  "TopMargin, BottomMargin,  LeftMargin, RightMargin, InvoiceHeight, InvoiceWidth  " & _
                                  "FROM         tblComputerList where InvoiceType is not null "
            If strCondition.ToString.Length > 0 Then
                strSQL = strSQL & " and computer_name='" & strCondition.Replace("'", "''") & "'"
            Else
                strSQL = strSQL & " and computer_name!='" & System.Environment.MachineName & "'"
            End If
            da = New SqlDataAdapter(strSQL, CON_STR)
            Dim dt As New DataTable(EnumHashTableKeyConstants.GatePassType.ToString)
            da.Fill(dt)
            Return dt
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try
    End Function

End Class
