' Hooks the ColumnChanging event of two typed data tables, each handler matching the column being
' changed against one specific column by name.
Partial Class ZenbevelEVNELIADataSet
    Partial Public Class spSalesInvoiceNewDataTable

        Private Sub spSalesInvoiceNewDataTable_ColumnChanging(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) Handles Me.ColumnChanging
            ' This check runs before the new value is stored, and the branch leaves the proposed
            ' value as it is.
            If (e.Column.ColumnName = Me.pro_vatColumn.ColumnName) Then
            End If

        End Sub

    End Class

    Partial Public Class spBillInvoiceNewDataTable

        Private Sub spBillInvoiceNewDataTable_ColumnChanging(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) Handles Me.ColumnChanging
            ' The matching branch is empty, so sale_date edits keep their proposed value.
            If (e.Column.ColumnName = Me.sale_dateColumn.ColumnName) Then
            End If

        End Sub

    End Class

End Class
