' Reads product assembly definitions, and saves a purchase return together with a supplier
' invoice. The two read methods build SQL that joins assembly rows through product items to
' products, sizes and combinations, and run it through DALReports.GetDataTable. The shape of the
' Code column depends on the product_code_only system setting. Add hands one transaction to
' PurchaseReturnDAL and GRNDAL, so both records are committed together or not at all.
Imports System.Data.SqlClient
Imports Utility.Utility

Public Class ProductAssemblyCreationDismantlingDAL

#Region "Get"
    Public Function GetAssemblyProducts() As DataTable
        Dim dt As DataTable
        Try
            Dim sSQL As String = String.Empty

            ' DISTINCT collapses an assembly that has several part rows into one entry. With
            ' product_code_only true, Code is the product number alone; otherwise it is number,
            ' size code and combination code joined by hyphens, e.g. P100-M-RED.
            sSQL = "SELECT   distinct  dbo.tblDefProductAssembly.Product_Item_ID_Assembly ProductItemID," & _
                    IIf(CBool(GetSystemConfigurationValue("product_code_only")), "  tblDefProducts.Product_number  AS Code ", " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS Code") & _
                    ", dbo.tblDefProducts.item_name AS [Name] " & _
                        " FROM         dbo.tblDefProductAssembly inner join" & _
                        " tblproductItem on tblproductItem.Product_Item_ID = tblDefProductAssembly.Product_Item_ID_Assembly  INNER JOIN " & _
                        " dbo.tblDefProducts ON tbldefproducts.product_id = tblproductItem.Product_ID inner join " & _
                        " tbldefsizes on tbldefsizes.size_id = tblproductItem.Size_ID inner join " & _
                        " tbldefCombinitions on tbldefcombinitions.combinition_id = tblproductItem.Combinition_id  "
            Dim objRep As New DALReports
            dt = objRep.GetDataTable(sSQL, Nothing, CommandType.Text)

            Return dt
        Catch exc As Exception
            Throw exc
        End Try
    End Function

    Public Function LoadAssembly(ByVal intProductItemID As Long) As DataTable
        Dim dt As DataTable
        Try
            Dim sSQL As String = String.Empty
            ' Returns the parts of the given assembly with their quantities; the id is
            ' concatenated into the WHERE clause as a number.
            sSQL = "SELECT     dbo.tblDefProductAssembly.Product_Item_ID_Part ProductItemID, NULL AS [SR No]," & _
                    IIf(CBool(GetSystemConfigurationValue("product_code_only")), "  tblDefProducts.Product_number  AS Code ", " tblDefProducts.Product_number + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code AS Code") & _
                    ", dbo.tblDefProducts.item_name AS [Name], " & _
                        " dbo.tblDefProductAssembly.Quantity Qty " & _
                        " FROM         dbo.tblDefProductAssembly inner join" & _
                        " tblproductItem on tblproductItem.Product_Item_ID = tblDefProductAssembly.Product_Item_ID_Part  INNER JOIN " & _
                 " dbo.tblDefProducts ON tbldefproducts.product_id = tblproductItem.Product_ID inner join " & _
                        " tbldefsizes on tbldefsizes.size_id = tblproductItem.Size_ID inner join " & _
                        " tbldefCombinitions on tbldefcombinitions.combinition_id = tblproductItem.Combinition_id  " & _
                        "     where(tblDefProductAssembly.Product_Item_ID_Assembly = " & intProductItemID & ")"
            Dim objRep As New DALReports
            dt = objRep.GetDataTable(sSQL, Nothing, CommandType.Text)
            If dt.Rows.Count > 0 Then
                For intCount As Integer = 0 To dt.Rows.Count - 1
                    ' Fills the NULL [SR No] column with 1..n in the order the rows came back; the
                    ' lookup by "Sr No" finds it because DataTable column names match without
                    ' regard to case.
                    dt.Rows(intCount)("Sr No") = intCount + 1
                Next
            End If
            Return dt
        Catch exc As Exception
            Throw exc
        End Try
    End Function

#End Region


    Public Function Add(ByVal objPR As Model.SuppPurchaseReturn, ByVal objGRN As Model.SupplierInvoice) As Boolean
        Dim sqlCon As New SqlConnection(SQLHelper.CON_STR)

        sqlCon.Open()
        Dim trans As SqlTransaction = sqlCon.BeginTransaction

        Try
            Dim objPRDAL As New PurchaseReturnDAL
            ' The purchase return is written first and then the GRN, both on trans, so an
            ' exception in either leaves neither saved.
            objPRDAL.Add(objPR, trans)
            Dim objGRNDAL As New GRNDAL
            objGRNDAL.Add(objGRN, trans)
            trans.Commit()
            Return True
        Catch sqlExcep As SqlException
            ' Connection becomes Nothing once the transaction has been committed or rolled back,
            ' so this check avoids calling Rollback on a finished transaction, which would throw.
            If trans.Connection IsNot Nothing Then
                trans.Rollback()
            End If
            Throw sqlExcep
        Catch exc As Exception
            If trans.Connection IsNot Nothing Then
                trans.Rollback()
            End If
            Throw exc
        Finally
            ' This close also runs after Return True and after a rethrow.
            sqlCon.Close()
        End Try
    End Function
End Class
