' Lists products from vw_tmpDuplicates and lets the user either delete duplicates that no
' transaction table uses or merge used duplicates onto one item id. LoadDuplicateProducts fills
' GridEX1 from one of three queries, chosen by the radio buttons. It runs again after each delete
' or merge so the grid shows the new state. Which buttons are enabled depends on mobjControlList,
' the form's security list, so Form1_Load must fill that list before the first load. The loaded
' flag keeps radio events from querying before then. Deletes and merges open their own connection
' and run their SQL inside a transaction, taking the item id from cell 1 and the name from cell 2
' of each grid row.
#Region "Namespaces"
Imports System.Data.SqlClient
Imports System.Configuration
Imports System.Collections.Specialized
Imports Janus.Windows.GridEX
#End Region

Public Class frmDuplicateProducts

#Region "Variable Declarations"
    ''' <summary>
    ''' Read once when the form is created; every query and command on this form opens a new
    ''' connection from this string.
    ''' </summary>
    Dim con_str As String = ConfigurationManager.ConnectionStrings("CON_STR").ConnectionString
    Dim DelRight As Boolean = False
    Dim MergeRight As Boolean = False
    Dim EmptyProductRight As Boolean = False
    ''' <summary>
    ''' Stays False until Form1_Load has filled mobjControlList, so radio CheckedChanged events
    ''' raised during setup do not run LoadDuplicateProducts against a list that is still Nothing.
    ''' </summary>
    Dim loaded As Boolean = False
    ''' <summary>
    ''' Control names returned by GetFormSecurityControls for this form. A name counts as granted
    ''' when its key is present: the NameValueCollection indexer returns Nothing for a missing key.
    ''' </summary>
    Private mobjControlList As NameValueCollection
#End Region
    ''' <summary>
    ''' Ctrl+X closes the form, but only while btnExit is enabled, so the shortcut follows the same
    ''' rule as the button.
    ''' </summary>
    Private Sub frmDuplicateProducts_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If (e.Control And e.KeyCode = Keys.X) Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The order matters here: the security list must be loaded and loaded set to True before
    ''' LoadDuplicateProducts reads mobjControlList.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ResetControls()
            mobjControlList = GetFormSecurityControls(Me.Name)
            loaded = True
            LoadduplicateProducts()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#Region "User Defined Functions"
    ''' <summary>
    ''' Disables the record-navigation and editing buttons, which this form never uses.
    ''' </summary>
    Sub ResetControls()
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            btnFirst.Enabled = False
            btnPrevious.Enabled = False
            btnNext.Enabled = False
            btnLast.Enabled = False
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid for the selected view and sets the Delete, Merge and Empty Products
    ''' buttons from the security list. Delete and Merge start disabled, and only the view that uses
    ''' them turns them back on.
    ''' </summary>
    Sub LoadDuplicateProducts()
        Try
            Cursor = Cursors.WaitCursor
            btnDelete1.Enabled = False
            If (mobjControlList("btnEmptyProducts") Is Nothing) Then
                btnEmptyProducts.Enabled = False
            Else
                btnEmptyProducts.Enabled = True
            End If
            btnMerge.Enabled = False


            Dim da As New SqlDataAdapter
            Dim dt As New DataTable
            Dim str As String = String.Empty


            ' The unreferenced view keeps only duplicate ids that appear in none of the seven
            ' listed tables. Such rows can be removed without leaving orphaned references in those
            ' tables.
            If RadioButton2.Checked Then
                str = "select * from vw_tmpDuplicates where product_item_id not in ( select distinct(product_item_id) from tblproductioninventory where product_item_id in (select distinct(product_item_id) from vw_tmpDuplicates)" & _
                " union select distinct(product_item_id) from tblsaleslineitems where product_item_id in (select distinct(product_item_id) from vw_tmpDuplicates)" & _
                            " union select distinct(product_item_id) from tblstritems where product_item_id in (select distinct(product_item_id) from vw_tmpDuplicates)" & _
                            " union select distinct(product_item_id) from tblphysicalinventoryitems where product_item_id in (select distinct(product_item_id) from vw_tmpDuplicates) " & _
                            "union select distinct(product_item_id) from tblShopWastage where product_item_id in (select distinct(product_item_id) from vw_tmpDuplicates)" & _
                            " union select distinct(product_item_id) from tblShopWastageDetails where product_item_id in (select distinct(product_item_id) from vw_tmpDuplicates)" & _
                            " union select distinct(product_item_id) from tblshopproductinventory where product_item_id in (select distinct(product_item_id) from vw_tmpDuplicates))" & _
                            " "
                ' The Merge column is hidden because merging does not apply to items that nothing
                ' references.
                GridEX1.RootTable.Columns.Item("Merge").Visible = False
                da = New SqlDataAdapter(str, con_str)
                ' CommandTimeout is in seconds, so a slow view query may run for up to 6000
                ' seconds before it fails.
                da.SelectCommand.CommandTimeout = 6000

                dt.Clear()
                da.Fill(dt)
                GridEX1.DataSource = dt
                ' Delete becomes available only in this view, and only when btnDelete is in the
                ' security list.
                If Not mobjControlList("btnDelete") Is Nothing Then
                    btnDelete1.Enabled = True
                End If
            ElseIf RadioButton3.Checked Then
                ' This is the inverse of the query above: duplicates referenced by at least one of
                ' the seven tables. It adds a constant 'Merge' text column for the grid's Merge
                ' column.
                str = "select *, 'Merge' as merge from vw_tmpDuplicates where product_item_id in ( select distinct(product_item_id) from tblproductioninventory where product_item_id in (select distinct(product_item_id) from vw_tmpDuplicates)" & _
                " union select distinct(product_item_id) from tblsaleslineitems where product_item_id in (select distinct(product_item_id) from vw_tmpDuplicates)" & _
                            " union select distinct(product_item_id) from tblstritems where product_item_id in (select distinct(product_item_id) from vw_tmpDuplicates)" & _
                            " union select distinct(product_item_id) from tblphysicalinventoryitems where product_item_id in (select distinct(product_item_id) from vw_tmpDuplicates) " & _
                            "union select distinct(product_item_id) from tblshopproductinventory where product_item_id in (select distinct(product_item_id) from vw_tmpDuplicates)" & _
                            " union select distinct(product_item_id) from tblshopWastage where product_item_id in (select distinct(product_item_id) from vw_tmpDuplicates)" & _
                            " union select distinct(product_item_id) from tblshopWastageDetails where product_item_id in (select distinct(product_item_id) from vw_tmpDuplicates))" & _
                            " "
                da = New SqlDataAdapter(str, con_str)
                da.SelectCommand.CommandTimeout = 6000

                dt.Clear()
                da.Fill(dt)
                GridEX1.DataSource = dt
                ' The Merge column is shown only when merging is allowed, so without the right the
                ' column stays as the previous view left it.
                If Not mobjControlList("btnMerge") Is Nothing Then
                    btnMerge.Enabled = True
                    GridEX1.RootTable.Columns.Item("Merge").Visible = True
                End If
            Else

                ' The default view shows every duplicate, with neither Delete nor Merge enabled.
                str = "select * from vw_tmpDuplicates"
                GridEX1.RootTable.Columns.Item("Merge").Visible = False
                da = New SqlDataAdapter(str, con_str)
                da.SelectCommand.CommandTimeout = 6000

                dt.Clear()
                da.Fill(dt)
                GridEX1.DataSource = dt


            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Control Events"

    ''' <summary>
    ''' One handler serves all three radio buttons. A switch raises CheckedChanged on both the
    ''' button losing the check and the button gaining it, so only the newly checked one reloads.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged
        If loaded = False Then Exit Sub
        Dim RB As RadioButton = DirectCast(sender, RadioButton)
        If RB.Checked = True Then
            LoadDuplicateProducts()
        End If
    End Sub
    ''' <summary>
    ''' Deletes every checked duplicate from tblproductitem and three side tables. Each row is
    ''' committed separately, so rows deleted before a failure stay deleted and only the failing row
    ''' is rolled back.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete1.Click
        If GridEX1.GetCheckedRows.Length <= 0 Then
            MsgBox("No selected record found", MsgBoxStyle.Information)
            Exit Sub
        End If

        If MsgBox("Are you sure you want to delete ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        Dim com As New SqlCommand
        Dim con As New SqlConnection(con_str)
        Dim tran As SqlTransaction = Nothing

        Try
            com.CommandType = CommandType.Text
            com.Connection = con
            If con.State <> ConnectionState.Open Then con.Open()


            Dim str As String = String.Empty
            ' Iterates all grid rows and acts on the checked ones. A new transaction is begun and
            ' committed for each checked row.
            For Each r As GridEXRow In GridEX1.GetRows
                If r.IsChecked Then
                    tran = con.BeginTransaction
                    com.Transaction = tran

                    com.Parameters.Clear()
                    ' Cell 1 holds the product item id that all four deletes filter on.
                    com.Parameters.AddWithValue("@product_item_id", r.Cells(1).Value)

                    ' The side tables are cleared before tblproductitem, so any constraint tying
                    ' them to the item row cannot block the final delete.
                    com.CommandText = "delete from tblConflictPrevention where product_item_id = @product_item_id"
                    com.ExecuteNonQuery()

                    com.CommandText = "delete from tblDefProductPrice where product_item_id = @product_item_id"
                    com.ExecuteNonQuery()

                    com.CommandText = "delete from tblDefProductInvLevelNBlock where product_item_id = @product_item_id"
                    com.ExecuteNonQuery()

                    com.CommandText = "delete from tblproductitem where product_item_id = @product_item_id"
                    com.ExecuteNonQuery()

                    tran.Commit()
                End If

            Next
        Catch ex As Exception
            ' tran is the transaction of the row being processed. Earlier rows were already
            ' committed.
            If tran IsNot Nothing Then tran.Rollback()
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            ' The grid is reloaded whether or not the delete failed, so it reflects what actually
            ' reached the database.
            con.Dispose()
            LoadduplicateProducts()
        End Try
    End Sub
    ''' <summary>
    ''' Merges every record row that has the current row's name but a different id onto the current
    ''' row's id. It uses the same table sequence as btnMerge, inside one transaction.
    ''' </summary>
    Private Sub GridEX1_LinkClicked(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        If GridEX1.RowCount <= 0 Then
            MsgBox("No record found", MsgBoxStyle.Information)
            Exit Sub
        End If

        If MsgBox("Are you sure you want to merge?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        Dim com As New SqlCommand
        Dim con As New SqlConnection(con_str)
        Dim tran As SqlTransaction = Nothing
        Try
            com.CommandType = CommandType.Text
            com.Connection = con
            If con.State <> ConnectionState.Open Then con.Open()
            tran = con.BeginTransaction
            com.Transaction = tran

            ' The current grid row is the merge target. Its name in cell 2 selects which other
            ' rows are folded into it.
            Dim mitem_name As String = GridEX1.GetRow.Cells(2).Value
            Dim mitem_id As Integer = GridEX1.GetRow.Cells(1).Value

            For Each r As GridEXRow In GridEX1.GetRows
                If r.RowType = RowType.Record Then
                    ' Not binds tighter than And here, so the test reads: the id differs and the
                    ' name matches. The target row itself is skipped.
                    If Not r.Cells(1).Value = mitem_id And r.Cells(2).Value = mitem_name Then
                        com.Parameters.Clear()
                        com.Parameters.AddWithValue("@new_item_id", mitem_id)
                        com.Parameters.AddWithValue("@old_item_id", r.Cells(1).Value)
                        com.CommandText = "update tblproductioninventory set product_item_id=@new_item_id where product_item_id=@old_item_id"
                        com.ExecuteNonQuery()
                        com.CommandText = "update tblsaleslineitems set product_item_id=@new_item_id where product_item_id=@old_item_id"
                        com.ExecuteNonQuery()
                        com.CommandText = "update tblstritems set product_item_id=@new_item_id where product_item_id=@old_item_id"
                        com.ExecuteNonQuery()
                        com.CommandText = "update tblphysicalinventoryitems set product_item_id=@new_item_id where product_item_id=@old_item_id"
                        com.ExecuteNonQuery()
                        com.CommandText = "update tblShopWastage set product_item_id=@new_item_id where product_item_id=@old_item_id"
                        com.ExecuteNonQuery()
                        com.CommandText = "update tblShopWastageDetails set product_item_id=@new_item_id where product_item_id=@old_item_id"
                        com.ExecuteNonQuery()
                        ' Shop inventory rows of the old id are deleted rather than repointed.
                        ' After this step the old id is absent from all seven tables, so it moves
                        ' to the unreferenced view, where it can be deleted.
                        com.CommandText = "delete from tblshopproductinventory  where product_item_id=@old_item_id"
                        com.ExecuteNonQuery()
                    End If
                End If
            Next
            ' All repointing is committed together. A failure in any row rolls back the whole
            ' merge.
            tran.Commit()
            LoadduplicateProducts()

        Catch ex As Exception
            If tran IsNot Nothing Then tran.Rollback()
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Shows frmEmptyProducts modally after applying the form style sheet. The button is enabled
    ''' only when btnEmptyProducts is in the security list.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmptyProducts.Click
        ApplyStyleSheet(frmEmptyProducts, frmEmptyProducts.ToString, "Form")
        frmEmptyProducts.ShowDialog()
    End Sub

    ''' <summary>
    ''' Merges checked rows in groups by name. The first checked row of each name becomes the
    ''' target, and the other checked rows with that name are repointed to its id, all in one
    ''' transaction.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMerge.Click
        If GridEX1.GetCheckedRows.Length <= 0 Then
            MsgBox("No selected record found", MsgBoxStyle.Information)
            Exit Sub
        End If

        If MsgBox("Are you sure you want to merge?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        Dim com As New SqlCommand
        Dim con As New SqlConnection(con_str)
        Dim tran As SqlTransaction = Nothing
        Try
            com.CommandType = CommandType.Text
            com.Connection = con
            If con.State <> ConnectionState.Open Then con.Open()
            tran = con.BeginTransaction
            com.Transaction = tran

            Dim mitem_name As String = Nothing
            ' This initial value is replaced on the first pass, because mitem_name starts as
            ' Nothing.
            Dim mitem_id As Integer = GridEX1.GetRow.Cells(1).Value

            For Each r As GridEXRow In GridEX1.GetCheckedRows
                ' A new group starts whenever the name changes from the previous checked row. This
                ' assumes checked rows with equal names are next to each other. Example: rows
                ' (10,Bread),(12,Bread),(15,Milk),(17,Milk) merge 12 into 10 and 17 into 15.
                If mitem_name Is Nothing OrElse Not mitem_name = r.Cells(2).Value Then
                    mitem_name = r.Cells(2).Value
                    mitem_id = r.Cells(1).Value
                    ' The inner scan covers every checked row, so group members are found wherever
                    ' they sit in the checked list.
                    For Each rw As GridEXRow In GridEX1.GetCheckedRows
                        If Not rw.Cells(1).Value = mitem_id And rw.Cells(2).Value = mitem_name Then
                            com.Parameters.Clear()
                            com.Parameters.AddWithValue("@new_item_id", mitem_id)
                            com.Parameters.AddWithValue("@old_item_id", rw.Cells(1).Value)
                            com.CommandText = "update tblproductioninventory set product_item_id=@new_item_id where product_item_id=@old_item_id"
                            com.ExecuteNonQuery()
                            com.CommandText = "update tblsaleslineitems set product_item_id=@new_item_id where product_item_id=@old_item_id"
                            com.ExecuteNonQuery()
                            com.CommandText = "update tblstritems set product_item_id=@new_item_id where product_item_id=@old_item_id"
                            com.ExecuteNonQuery()
                            com.CommandText = "update tblphysicalinventoryitems set product_item_id=@new_item_id where product_item_id=@old_item_id"
                            com.ExecuteNonQuery()
                            com.CommandText = "update tblShopWastage set product_item_id=@new_item_id where product_item_id=@old_item_id"
                            com.ExecuteNonQuery()
                            com.CommandText = "update tblShopWastageDetails set product_item_id=@new_item_id where product_item_id=@old_item_id"
                            com.ExecuteNonQuery()
                            com.CommandText = "delete from tblshopproductinventory  where product_item_id=@old_item_id"
                            com.ExecuteNonQuery()

                        End If
                    Next
                End If
            Next
            ' The grid is reloaded only after a successful commit. Merged-away ids then leave the
            ' referenced view.
            tran.Commit()
            LoadduplicateProducts()

        Catch ex As Exception
            If tran IsNot Nothing Then tran.Rollback()
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            con.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Closing goes through the form's normal Close path. Any exception it raises is caught and
    ''' ignored.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub


#End Region


End Class
