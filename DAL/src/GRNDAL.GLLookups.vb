' Looks up line-item data in tblDefLineItems within the caller's transaction, and checks that two
' GL vouchers fall in a financial year that is not closed for the configured GL location. Each
' function catches its own exceptions and shows the message box instead of throwing, so callers
' get the default return value. ValidateFYear resolves the location first, then checks each
' voucher in turn, and on success sets FYearOpen on a new IntegrationDAL stored in objIntegration.
Imports Model
Imports System.Data.SqlClient
Imports Utility
Partial Public Class GRNDAL
    Public Function LItemMapping(ByVal trans As SqlTransaction, ByVal LItem As Integer) As Integer
        Try
            Dim sSQL As String = "select gl_acc_LineItem from tblDefLineItems where Line_Item_id=" & LItem & ""
            Dim obj As Object = SQLHelper.ExecuteScaler(trans, CommandType.Text, sSQL, Nothing)
            ' A DBNull account maps to 0. After an exception, the function also returns the
            ' Integer default of 0.
            LItemMapping = IIf(IsDBNull(obj), 0, obj)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Function
    Public Function GetLItemName(ByVal trans As SqlTransaction, ByVal LItem As Integer) As String
        Try
            Dim sSQL As String = "select field_name from tblDefLineItems where Line_Item_id=" & LItem & ""
            Dim obj As String = SQLHelper.ExecuteScaler(trans, CommandType.Text, sSQL, Nothing)
            ' After an exception, the message is shown and the function returns Nothing.
            GetLItemName = obj
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Function
    Public Function ValidateFYear(ByVal trans As SqlTransaction, ByVal VoucherId1 As String, ByVal VoucherId2 As String) As Boolean
        Try
            Dim l_id As String
            Dim sSQL As String = "select location_id, location_code from tblGlDefLocation where location_id=@LocationId"
            Dim dt_l As New DataTable
            Dim da_c As New SqlDataAdapter(sSQL, SQLHelper.CON_STR)
            ' The configured gl_location_code value is matched against location_id, not
            ' location_code.
            da_c.SelectCommand.Parameters.AddWithValue("@LocationId", Utility.Utility.GetSystemConfigurationValue("gl_location_code"))
            da_c.Fill(dt_l)
            ' When no location row matches, l_id stays Nothing and is still passed as @LocationId
            ' below.
            If dt_l.Rows.Count <> 0 Then
                l_id = dt_l.Rows(0)("location_id")
            End If
            sSQL = "select status from tblGlDefFinancialYearstatus where financial_year_id = (select finiancial_year_id from tblGlVoucher where voucher_id=@VoucherId) and location_id=@LocationId"
            Dim obj As String = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, sSQL, New SqlParameter() {New SqlParameter("@VoucherId", VoucherId1), New SqlParameter("@LocationId", l_id)})
            ' Only the exact text Closed blocks the voucher; any other status value lets it pass.
            If obj = "Closed" Then
                MsgBox("This voucher belongs to a closed GL financial year", MsgBoxStyle.Critical)
                Return False
            Else
                ValidateFYear = True
            End If
            ' This repeats the check for the second voucher, which runs only when the first was
            ' not closed.
            sSQL = "select status from tblGlDefFinancialYearstatus where financial_year_id = (select finiancial_year_id from tblGlVoucher where voucher_id=@VoucherId) and location_id=@LocationId"
            obj = SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, sSQL, New SqlParameter() {New SqlParameter("@VoucherId", VoucherId2), New SqlParameter("@LocationId", l_id)})
            If obj = "Closed" Then
                MsgBox("This voucher belongs to a closed GL financial year", MsgBoxStyle.Critical)
                Return False
            Else
                ValidateFYear = True
            End If
            objIntegration = New IntegrationDAL

            ' Both checks have passed by this point, so the condition always holds and FYearOpen
            ' is set on the new object.
            If ValidateFYear = True Then
                objIntegration.FYearOpen = True
            End If
            Return True

        Catch ex As Exception
            ' Any failure, including a failed query, shows the message and reports False.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
End Class
