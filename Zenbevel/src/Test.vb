' When the form loads, each tbldefagegroups row gets a number in its comments column, worked out
' from the text in its field_name. The first pass handles names without an X. The second pass
' handles names with an X or "ml", where the text before and after a lowercase x gives two numbers
' that are multiplied. Each pass reads all rows, rewrites field_name in memory, then writes every
' row's comments under one transaction. If any step throws, that pass rolls back, and the
' connection is closed either way.
Imports System.Data.SqlClient
Imports DAL

Public Class Test
    Private Sub Test_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs before updateMlXAmp. A name that has no X but contains "ml" matches both passes, so
        ' the second pass writes its comments last.
        UpdateVialandAmp()
        updateMlXAmp()
    End Sub


    Private Sub UpdateVialandAmp()
        Dim con As New SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim tran As SqlTransaction = con.BeginTransaction
        Dim sql As String = ""
        Try
            Dim objReport As New DALReports
            Dim dtAge As DataTable = objReport.GetDataTable("Select age_group_id,field_name from tbldefagegroups")
            ' Only the view's rows are edited and written back. Edits through each DataRowView
            ' land in the underlying dtAge row.
            Dim objGroup As DataView = Utility.Utility.GetFilterDataFromDataTable(dtAge, " field_name not like '%X%' ", "")
            For Each obj As DataRowView In objGroup
                Dim str As String = obj(1).ToString
                ' The first test that matches wins. For example, "10 Vial" becomes "10 " and is
                ' trimmed to 10 when written. A name that matches no test is written back
                ' unchanged.
                If str.Contains("Vial") Then
                    obj(1) = Replace(str, "Vial", "")
                ElseIf str.Contains("Amp") Then
                    obj(1) = Replace(str, "Amp", "")
                ElseIf str.Contains("'s") Then
                    obj(1) = Replace(str, "'s", "")
                ElseIf str.Contains("inj") Then
                    obj(1) = Replace(str, "inj", "")
                ElseIf str.Contains("Pre filled Pen") Then
                    ' The label is removed. If nothing is left the count is 1, otherwise it is the
                    ' leftover number: "3 Pre filled Pen" gives 3. Leftover text that is not a
                    ' number makes Convert throw, which rolls back the pass.
                    obj(1) = Convert.ToInt32(IIf(Trim(Replace(str, "Pre filled Pen", "")) = "", 1, Trim(Replace(str, "Pre filled Pen", ""))))
                ElseIf str.Contains("gm") Or str.Contains("mg") Or str.Contains("Doses") Or str.Contains("oz") Or str.Contains("Liter") Then
                    ' This swaps the whole string for "1", so "100 gm" is written as 1.
                    obj(1) = str.Replace(str, "1")
                End If
            Next

            For Each obj As DataRowView In objGroup
                sql = "UPDATE tbldefagegroups SET  comments = @comments " & _
                      "Where age_group_id = @age_group_id "
                Dim params() As SqlParameter = {New SqlParameter("@comments", SqlDbType.NVarChar), New SqlParameter("@age_group_id", obj(0))}
                ' Trimming here removes the spaces left behind by the Replace calls above.
                params(0).Value = Trim(obj(1).ToString)
                Dim recordAffected As Integer = Convert.ToInt32(SQLHelper.ExecuteNonQuery(tran, CommandType.Text, sql, params, 0))
            Next
            tran.Commit()
        Catch ex1 As SqlException
            tran.Rollback()
            Throw ex1
        Catch ex As Exception
            tran.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try
    End Sub


    Private Sub updateMlXAmp()
        Dim con As New SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim tran As SqlTransaction = con.BeginTransaction
        Dim sql As String = ""
        Try
            Dim value As Integer
            Dim value2 As Integer
            Dim objReport As New DALReports
            Dim dtAge As DataTable = objReport.GetDataTable("Select age_group_id,field_name from tbldefagegroups where field_name like '%X%' or  field_name like '%ml%' ")
            For Each obj As DataRow In dtAge.Rows
                Dim str As String = obj(1).ToString
                value = 1
                value2 = 1
                ' Split with a string separator uses its first character and is case-sensitive.
                ' Only a lowercase x divides the name, so a name with just an uppercase X falls to
                ' the Else branch and becomes 1.
                Dim str1() As String = str.Split("x")
                If str1.Length > 1 Then
                    ' "Jar" is replaced with the digit 1. For example, "Jar x 30's" gives value 1
                    ' and value2 30, so comments is 30.
                    If str1(0).Contains("Jar") And str1(1).Contains("'s") Then
                        value = Convert.ToInt32(Trim(Replace(str1(0), "Jar", 1)))
                        value2 = Convert.ToInt32(Trim(Replace(str1(1), "'s", "")))
                    ElseIf str1(0).Contains("Jar") And str1(1).Contains("gm") Then
                        value = Convert.ToInt32(Trim(Replace(str1(0), "Jar", 1)))
                        value2 = Convert.ToInt32(Trim(str1(1).Replace(str1(1), "1")))
                    ElseIf str1(0).Contains("Jar") And str1(1).Contains("mg") Then
                        value = Convert.ToInt32(Trim(Replace(str1(0), "Jar", 1)))
                        value2 = Convert.ToInt32(Trim(str1(1).Replace(str1(1), "1")))
                    ElseIf str1(1).Contains("'s") Then
                        ' A plain count on the left times a count on the right: "10 x 10's" gives
                        ' 10 * 10 = 100.
                        value = Convert.ToInt32(Trim(str1(0)))
                        value2 = Convert.ToInt32(Trim(Replace(str1(1), "'s", "")))
                    ElseIf str1(0).Contains("ml") And Not str1(1).Contains("Vial") Then
                        ' A volume on the left counts as 1 and the Amp count is kept: "5ml x 10
                        ' Amp" gives 1 * 10 = 10.
                        value = Convert.ToInt32(Trim(str1(0).Replace(str1(0), 1)))
                        value2 = Convert.ToInt32(Trim(Replace(str1(1), "Amp", "")))
                    ElseIf str1(0).Contains("Amp") Then
                        value = Convert.ToInt32(Trim(Replace(str1(0), "Amp", "")))
                        value2 = Convert.ToInt32(Trim(str1(1).Replace(str1(1), 1)))
                    ElseIf str1(0).Contains("ml") Then
                        value = Convert.ToInt32(Trim(str1(0).Replace(str1(0), 1)))
                        value2 = Convert.ToInt32(Trim(Replace(str1(1), "Vial", "")))
                    ElseIf str1(0).Contains("Vial") Then
                        value = Convert.ToInt32(Trim(Replace(str1(0), "Vial", "")))
                        value2 = Convert.ToInt32(Trim(str1(1).Replace(str1(1), 1)))
                    ElseIf str1(0).Contains("Pre filled Pen") Then
                        value = Convert.ToInt32(IIf(Trim(Replace(str1(0), "Pre filled Pen", "")) = "", 1, Trim(Replace(str1(0), "Pre filled Pen", ""))))
                        value2 = Convert.ToInt32(Trim(str1(1).Replace(str1(1), 1)))
                    ElseIf str1(0).Contains("Cartridges") Then
                        value = Convert.ToInt32(IIf(Trim(Replace(str1(0), "Cartridges", "")) = "", 1, Trim(Replace(str1(0), "Cartridges", ""))))
                        value2 = Convert.ToInt32(Trim(str1(1).Replace(str1(1), 1)))
                    ElseIf str1(1).Contains("cm") Then
                        value = Convert.ToInt32(str1(0).Trim)
                        value2 = Convert.ToInt32(Trim(str1(1).Replace(str1(1), 1)))
                    ElseIf str1(1).Contains("gm") Then
                        value = Convert.ToInt32(str1(0).Trim)
                        value2 = Convert.ToInt32(Trim(str1(1).Replace(str1(1), 1)))
                    ElseIf str1(1).Contains("ml") Then
                        value = Convert.ToInt32(str1(0).Trim)
                        value2 = Convert.ToInt32(Trim(str1(1).Replace(str1(1), 1)))
                    End If
                    ' If no branch matched, both factors stay at their reset value of 1, so the
                    ' product is 1.
                    obj(1) = value * value2
                Else
                    ' A name with no lowercase x is stored as "1" outright.
                    obj(1) = Trim(str.Replace(str, 1))
                End If
            Next

            For Each obj As DataRow In dtAge.Rows
                sql = "UPDATE tbldefagegroups SET  comments = @comments " & _
                      "Where age_group_id = @age_group_id "
                Dim params() As SqlParameter = {New SqlParameter("@comments", SqlDbType.NVarChar), New SqlParameter("@age_group_id", obj(0))}
                params(0).Value = Trim(obj(1).ToString)
                Dim recordAffected As Integer = Convert.ToInt32(SQLHelper.ExecuteNonQuery(tran, CommandType.Text, sql, params, 0))
            Next
            ' The commit happens only after every row has been updated. One failed row leaves the
            ' table as it was before this pass.
            tran.Commit()
        Catch ex1 As SqlException
            tran.Rollback()
            Throw ex1
        Catch ex As Exception
            tran.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try
    End Sub

End Class
