Imports System.Data.SqlClient
Imports Model
Imports Utility
Partial Public Class ProductDAL
    ''' <summary>
    ''' Saves a new product: its tblDefProducts row with the same columns Update writes (and its
    ''' number), then its SKUs and, as Update does, its re-order levels; all in one transaction with
    ''' the logs. ProductID takes the new row's ID.
    ''' </summary>
    Public Function Add(ByVal objProduct As Product) As Boolean
        ' The connection is opened before the Try, so the Finally only has to close it after a
        ' commit or a rollback.
        Dim conn As New SqlConnection(SQLHelper.CON_STR)
        conn.Open()
        ' One transaction covers the product row, the SKUs, the re-order levels and both logs, so
        ' they are saved together or not at all.
        Dim mySQLTrans As SqlTransaction = conn.BeginTransaction
        Try
            Dim strColumns As String = "Product_number, Product_code, line_item_id, item_name, sort_order, category_id, Gender, Average_cost, product_life_type, " & _
                "calendar_season_id, Technical_details, supplier_id, Basic_designed, Value_addition_by_ID, Product_group_id, Acquire_type, " & _
                "Manufacture_type, Purchase_type, Packaging_code_id, Age_groups_id, status, IsDefault, mem_discount_criteria, custom_discount, " & _
                "number_of_pieces, Creation_Date, Product_Thumbnail, Product_Pic, subcategory_id, Cost_Type, IsUserDefine, Other_Code, " & _
                "Pur_Con_Unit, Pur_Con_factor, Tax_At_Retail_Price, Sale_Tax, Barcode_Print, vat, vat_type"
            ' Unset reference IDs go through ZeroAsNull, the three flags become 1 or 0, and
            ' CreationDate loses its time part.
            Dim arrValues() As Object = { _
                objProduct.ProductNumber, objProduct.ProductCode, objProduct.LineItemID, objProduct.ItemName, objProduct.SortOrder, ZeroAsNull(objProduct.CategoryID), _
                objProduct.Gender, objProduct.AverageCost, objProduct.ProductLifeType, ZeroAsNull(objProduct.CalendarSeasonID), _
                objProduct.TechnicalDetails, ZeroAsNull(objProduct.SupplierID), objProduct.BasicDesigned, ZeroAsNull(objProduct.ValueAdditionByID), _
                ZeroAsNull(objProduct.ProductGroupID), ZeroAsNull(objProduct.AcquireType), ZeroAsNull(objProduct.ManufactureType), _
                objProduct.PurchaseType, ZeroAsNull(objProduct.PackagingCodeId), ZeroAsNull(objProduct.AgeGroupsID), objProduct.Status, _
                objProduct.IsDefault, objProduct.MemberDiscountCriteria, objProduct.CustomDiscount, objProduct.NumberOfPieces, _
                objProduct.CreationDate.Date, objProduct.ProductThumbnail, objProduct.ProductPic, ZeroAsNull(objProduct.SubCategoryID), _
                objProduct.CostType, IIf(objProduct.IsUserDefine, 1, 0), objProduct.OtherCode, objProduct.PurConUnit, objProduct.PurConFactor, _
                IIf(objProduct.TaxAtRetailPrice, 1, 0), objProduct.SaleTax, IIf(objProduct.BarcodePrint, 1, 0), objProduct.VAT, objProduct.VATType}
            Dim arrColumns() As String = strColumns.Split(","c)
            Dim objParams(arrColumns.Length - 1) As SqlParameter
            Dim strParamNames(arrColumns.Length - 1) As String
            Dim strLogValues(arrColumns.Length - 1) As String
            ' Parameters are named by position, for example Product_number becomes @p0 and
            ' vat_type becomes @p38.
            For i As Integer = 0 To arrColumns.Length - 1
                strParamNames(i) = "@p" & i
                ' If() turns a Nothing value, such as a zeroed reference, into DBNull.Value, so
                ' the column is written as NULL.
                objParams(i) = New SqlParameter(strParamNames(i), If(arrValues(i), DBNull.Value))
                ' The log text is built from the same value before the DBNull swap, so a zeroed
                ' reference is logged as NULL.
                strLogValues(i) = LogValue(arrValues(i))
            Next
            ' SCOPE_IDENTITY() in the same batch returns the identity made by this insert, which
            ' becomes the scalar result.
            Dim strSQL As String = "INSERT INTO tblDefProducts (" & strColumns & ") VALUES (" & String.Join(", ", strParamNames) & ") SELECT SCOPE_IDENTITY()"
            ' The new ID is set on objProduct before SaveSKUs, so the object passed to it already
            ' carries the ID.
            objProduct.ProductID = Convert.ToInt32(SQLHelper.ExecuteScaler(mySQLTrans, CommandType.Text, strSQL, objParams))

            SaveSKUs(mySQLTrans, objProduct, "Save")

            ' The check runs on the same transaction as the insert.
            Dim strAssortmentSQL As String = "SELECT isAssortmentEnabled FROM tblDefLineItems WHERE line_item_id = @LineItemID"
            Dim blnAssortmentEnabled As Boolean = SQLHelper.ExecuteScaler(mySQLTrans, CommandType.Text, strAssortmentSQL, _
                New SqlParameter() {SQLHelper.CreateParameter("@LineItemID", SqlDbType.Int, objProduct.LineItemID)})
            ' VB's And evaluates both sides, so the Version setting is read and decrypted even
            ' when assortment is enabled.
            If blnAssortmentEnabled = False And Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("Version"), "f") = "1" Then
                ModifyReOrderLevel(mySQLTrans, objProduct.ReOrderLevel, "Save")
            End If

            objProduct.ActivityLog.SQLType = "INSERT"
            objProduct.ActivityLog.TableName = "tblDefProducts"
            ' The logged statement is never executed. It adds the new product_id to the columns,
            ' for example "INSERT INTO tblDefProducts (product_id, Product_number, ...) VALUES
            ' (57, N'...', ...)".
            objProduct.ActivityLog.SQL = "INSERT INTO tblDefProducts (product_id, " & strColumns & ") VALUES (" & objProduct.ProductID & ", " & String.Join(", ", strLogValues) & ")"
            UtilityDAL.BuildSQLLog(objProduct.ActivityLog, mySQLTrans)
            ' These fields are set after the SQL log is built, so only the activity log records
            ' them.
            objProduct.ActivityLog.FormAction = "Save"
            objProduct.ActivityLog.LogRef = objProduct.ProductID
            objProduct.ActivityLog.RefType = "Product ID"
            UtilityDAL.BuildActivityLog(objProduct.ActivityLog, mySQLTrans)
            mySQLTrans.Commit()
            Return True
        Catch ex As Exception
            ' The rollback undoes every step, but objProduct.ProductID keeps the ID from the
            ' rolled-back insert.
            mySQLTrans.Rollback()
            Throw ex
        Finally
            conn.Close()
        End Try
    End Function

    ' An unset (0) reference is stored as NULL, as Update stores it.
    Private Shared Function ZeroAsNull(ByVal intValue As Integer) As Object
        ' Only 0 becomes NULL. A negative ID is kept as it is.
        If intValue = 0 Then Return Nothing
        Return intValue
    End Function

    ' A value as SQL text for the SQL log.
    Private Shared Function LogValue(ByVal objValue As Object) As String
        If objValue Is Nothing Then Return "NULL"
        ' Single quotes are doubled and the N prefix keeps Unicode text, so O'Neil becomes
        ' N'O''Neil'.
        If TypeOf objValue Is String Then Return "N'" & CStr(objValue).Replace("'", "''") & "'"
        If TypeOf objValue Is Date Then Return "'" & CDate(objValue).ToString("yyyy-MM-dd") & "'"
        ' The invariant culture writes decimals with a dot, such as 12.5, whatever the machine's
        ' culture.
        Return Convert.ToString(objValue, Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
