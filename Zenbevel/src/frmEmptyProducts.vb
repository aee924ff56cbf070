' Lists the product definitions in tblDefproducts whose product_id never appears in
' tblproductitem, and lets the user delete checked ones. Loading the form fills the grid through
' LoadProducts. The delete button removes every checked row inside one transaction, then calls
' LoadProducts again so the grid shows what remains.
Imports System.Data.SqlClient

Public Class frmEmptyProducts
    Dim con_str As String = System.Configuration.ConfigurationManager.ConnectionStrings("CON_STR").ConnectionString

    Private Sub frmProducts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' An icon failure is swallowed so that it cannot stop the product list from loading.
            SetZenbevelIcon(Me)
        Catch ex As Exception

        End Try

        Call LoadProducts()
    End Sub

    Public Sub LoadProducts()
        Try
            Dim adp As SqlDataAdapter = New SqlDataAdapter
            Dim dt As DataTable = New DataTable
            Dim sqlstr As String = String.Empty

            sqlstr = "select * from tblDefproducts where product_id not in(select product_id from tblproductitem)"

            ' Fill opens and closes the connection itself, so no explicit open is needed here.
            adp = New SqlDataAdapter(sqlstr, con_str)
            dt.Clear()
            adp.Fill(dt)

            GridEX1.DataSource = dt

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Guards against an empty selection before the confirmation prompt is shown.
        If GridEX1.GetCheckedRows.Length <= 0 Then
            MsgBox("No record selected", MsgBoxStyle.Information)
            Exit Sub
        End If

        If MsgBox("Are you sure you want to delete ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) <> vbYes Then
            Exit Sub
        End If

        Dim cmd As SqlCommand = New SqlCommand
        Dim con As SqlConnection = New SqlConnection(con_str)
        Dim transact As SqlTransaction = Nothing
        Dim row As Janus.Windows.GridEX.GridEXRow
        Try
            cmd.CommandType = CommandType.Text
            cmd.Connection = con
            If con.State <> ConnectionState.Open Then con.Open()
            transact = con.BeginTransaction

            cmd.Transaction = transact
            For Each row In GridEX1.GetRows
                If row.IsChecked = True Then
                    cmd.CommandText = "delete from tblDefproducts where product_id = @product_id"
                    ' The parameters are cleared on each pass so that every delete binds only the
                    ' current row's id.
                    cmd.Parameters.Clear()
                    ' Cells(1) is read as product_id, so the grid's second column must hold that
                    ' value.
                    cmd.Parameters.AddWithValue("@product_id", row.Cells(1).Value)
                    cmd.ExecuteNonQuery()
                End If
            Next
            ' The commit is reached only after every checked row has been deleted, so one failing
            ' delete undoes them all.
            transact.Commit()
            Call LoadProducts()

        Catch ex As Exception
            If transact IsNot Nothing Then transact.Rollback()
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Disposing the connection here closes it on both the success path and the failure
            ' path.
            con.Dispose()
        End Try
    End Sub
End Class
