' Opens the add-supplier dialog modally after a view-rights check, and on OK reloads the shared
' supplier list in the global hash table. It then rebinds the optional combo to a copy of that
' list and raises SupplierAdded.
Imports C1.Win.C1TrueDBGrid
Imports System.Data.SqlClient
Imports Utility.Utility

Public Class uiCtrlAddSupplier

    ''' <summary>
    ''' When left Nothing, the list is still reloaded, but nothing is rebound and no event is
    ''' raised.
    ''' </summary>
    Property SupplierCombo() As ComboBox

    Public Event SupplierAdded As EventHandler

    Public Sub btnAddSupplier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSupplier.Click
        Try
            Using objAddSupplier As New frmAddSupplier
                objAddSupplier.StartPosition = FormStartPosition.CenterScreen
                'view rights validation

                Dim printFlag As Boolean = True
                ' Rights are checked against frmDefSupplier's name; on refusal, Using disposes the
                ' dialog unshown.
                If (CanUserViewThisForm(frmDefSupplier.Name, printFlag) = False) Then
                    ShowValidationMessage(gstrMsgRightToViewOption)
                    Exit Sub
                End If

                ApplyStyleSheet(objAddSupplier, objAddSupplier.Name, "Form")
                If objAddSupplier.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    'reload the hash-table with the new Supplier Information
                    AddSupplierListToHashTable()
                    If Not SupplierCombo Is Nothing Then
                        ' Copying gives the combo its own table instead of the cached one.
                        Dim valueTable As DataTable = CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.SupplierList.ToString), DataTable).Copy()

                        SupplierCombo.DisplayMember = "Supplier Name"
                        SupplierCombo.ValueMember = "Supplier ID"

                        SupplierCombo.DataSource = valueTable

                        ' An empty list leaves nothing selected.
                        If SupplierCombo.Items.Count > 0 Then
                            SupplierCombo.SelectedIndex = 0
                        End If

                        RaiseEvent SupplierAdded(sender, e)
                    End If

                End If
            End Using
        Catch ex As Exception
            ' Errors are shown to the user, not rethrown.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Class
