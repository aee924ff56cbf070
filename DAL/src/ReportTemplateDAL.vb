' Persists report templates in SQL Server. A main row in tblReportTemplateMain holds the report
' reference, name, title, default flag, date range and filter lists. tblReportTemplateDetail holds
' one key/value row for each entry in the model's HashTable. IsValidateForSave checks that a name
' is unique within a report reference on its own connection, outside the write transactions. Add,
' Update and Delete each open their own connection and transaction, roll back and rethrow on any
' exception, and close the connection in Finally. Every query is built as text, with single quotes
' doubled so that values stay inside their T-SQL string literals.
Imports System.Data.SqlClient
Imports Model

Public Class ReportTemplateDAL

    ''' <summary>
    ''' Function to Validate a Template name for Saving / Updating
    ''' </summary>
    ''' <param name="TemplateID">Template ID for which to Validate</param>
    ''' <returns>Returns True, or throws when the name already exists</returns>
    Public Function IsValidateForSave(ByVal TemplateID As Integer, ByVal ReportReference As String, ByVal TemplateName As String, ByVal ForSave As Boolean) As Boolean

        Try
            Dim StrQuery As String
            ' Counts the templates that share both the report reference and the name, so a name
            ' such as Men's Wear is compared with its quote doubled.
            StrQuery = "SELECT     COUNT(*) AS TotalCount FROM         tblReportTemplateMain WHERE     (REPORT_REFERENCE = '" & Replace(ReportReference, "'", "''") & "') AND (TEMPLATE_NAME = '" & Replace(TemplateName, "'", "''") & "')"
            ' When ForSave is False, meaning an update, the template's own row is excluded.
            ' Keeping an unchanged name is then no conflict: updating template 7 named Weekly
            ' skips row 7, the count becomes 0 and True is returned.
            If ForSave = False Then
                StrQuery = StrQuery & " and TEMPLATE_MAIN_ID not in (" & CStr(TemplateID) & ")"
            End If

            ' A positive count throws instead of returning False, so the function either returns
            ' True or raises.
            If SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, StrQuery, Nothing) > 0 Then
                Throw New Exception("Template name already exist, Please enter a different template name ...")
            End If

            Return True

        Catch ex As Exception
            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' Function to Get Template By ID
    ''' </summary>
    ''' <param name="TemplateID">Template ID Which to Get</param>
    ''' <returns>Returns a DataTable</returns>
    Public Function GetTemplateByID(ByVal TemplateID As Integer) As DataTable
        Try
            Dim StrQuery As String = String.Empty

            ' Reads only the date range, title and default columns of one template; its detail
            ' key/value rows are not fetched here.
            StrQuery = "Select DATE_TYPE_RANGE_FLAG_FROM, RELATIVE_DAYS_FROM, FROM_DATE, " _
              & "DATE_TYPE_RANGE_FLAG_TO, RELATIVE_DAYS_TO, TO_DATE, REPORT_TITLE_NAME,default_flag From tblReportTemplateMain Where TEMPLATE_MAIN_ID = " & TemplateID

            Dim objDalReports As New DALReports

            Return objDalReports.GetDataTable(StrQuery, Nothing, CommandType.Text)

        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex

        End Try
    End Function

    Public Function Add(ByVal objModel As Model.ReportTemplate) As Boolean
        ' The connection and transaction are local to this call, so the default reset, the main
        ' insert and the detail inserts commit or roll back together.
        Dim Cn As New SqlConnection(SQLHelper.CON_STR)
        Cn.Open()
        Dim Tn As SqlTransaction = Cn.BeginTransaction

        Try
            Dim StrQuery As String = String.Empty
            ' Saving a new default first clears DEFAULT_FLAG on every template of the same report
            ' reference. The inserted row is then the one flagged 1 for that reference.
            If objModel.DefaultFlag = 1 Then
                StrQuery = "Update tblReportTemplateMain set DEFAULT_FLAG = 0  where REPORT_REFERENCE = '" & Replace(objModel.ReportReference, "'", "''") & "'"
                SQLHelper.ExecuteNonQuery(Tn, CommandType.Text, StrQuery, Nothing, 0)
            End If

            ' DateTime.MinValue marks a missing date. It equals the default DateTime that Nothing
            ' converts to, so the later FromDate <> Nothing test writes Null for it.
            Dim FromDate As DateTime = DateTime.MinValue
            Dim ToDate As DateTime = DateTime.MinValue

            If Not objModel.FromDate Is Nothing Then
                FromDate = objModel.FromDate
            End If

            If Not objModel.ToDate Is Nothing Then
                ToDate = objModel.ToDate
            End If

            ' Select SCOPE_IDENTITY() returns the new TEMPLATE_MAIN_ID in the same batch, and the
            ' detail rows below are keyed on it.
            StrQuery = "Insert Into tblReportTemplateMain (REPORT_REFERENCE, TEMPLATE_NAME, REPORT_TITLE_NAME, DEFAULT_FLAG, DATE_TYPE_RANGE_FLAG_FROM, FROM_DATE, TO_DATE, RELATIVE_DAYS_FROM, BASIC_ADVANCE_QUERY_TYPE_FLAG, ADVANCE_QUERY, ADVANCE_COMMENTS, " _
             & "LINE_ITEM, CATEGORY, GROUPS, SHOPS, SALESPERSON, PRODUCT_BASE_ATTRIBUTE_1, PRODUCT_BASE_ATTRIBUTE_2, DATE_TYPE_RANGE_FLAG_TO, RELATIVE_DAYS_TO, From_Product_code, To_Product_Code) " _
             & "Values ('" & Replace(objModel.ReportReference, "'", "''") & "', N'" & Replace(objModel.TemplateName, "'", "''") & "', N'" & objModel.ReportTitle.Replace("'", "''") & "'," & objModel.DefaultFlag & "," & objModel.DateTypeRangeFlagFrom & "," _
             & IIf(FromDate <> Nothing, " '" & FromDate.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "' ", "Null") & "," _
             & IIf(ToDate <> Nothing, " '" & ToDate.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "' ", "Null") & "," _
             & objModel.RelativeDaysFrom & "," _
             & objModel.BasicAdvanceQueryTypeFlag & ",N'" _
             & Replace(objModel.AdvanceQuery, "'", "''") & "',N'" & Replace(objModel.AdvanceComments, "'", "''") & "','" & Replace(objModel.LineItemIDs, "'", "''") & "','" _
             & Replace(objModel.CategoryIDs, "'", "''") & "','" & Replace(objModel.GroupIDs, "'", "''") & "','" & Replace(objModel.ShopIDs, "'", "''") & "','" & Replace(objModel.SalePersonIDs, "'", "''") & "','" _
             & Replace(objModel.ProductBaseAttribute1, "'", "''") & "','" & Replace(objModel.ProductBaseAttribute2, "'", "''") & "'," & objModel.DateTypeRangeFlagTo _
             & "," & objModel.RelativeDaysTo & ", N'" & Replace(objModel.FromProductCode, "'", "''") & "',N'" & Replace(objModel.ToProductCode, "'", "''") & "') Select SCOPE_IDENTITY()"


            ' The new ID is stored back in the model so the detail inserts below, and the caller,
            ' can use it.
            objModel.TemplateID = Convert.ToInt32(SQLHelper.ExecuteScaler(Tn, CommandType.Text, StrQuery, Nothing))

            Dim strKey As String = String.Empty

            ' Each HashTable entry becomes one detail row keyed on the new ID; an empty HashTable
            ' inserts none.
            For Each strKey In objModel.HashTable.Keys
                StrQuery = "Insert Into tblReportTemplateDetail (TEMPLATE_MAIN_ID, KEY_NAME, KEY_VALUES) Values (" & objModel.TemplateID & ",N'" & Replace(strKey, "'", "''") & "',N'" & Replace(objModel.HashTable(strKey), "'", "''") & "')"
                SQLHelper.ExecuteNonQuery(Tn, CommandType.Text, StrQuery, Nothing, 0)
            Next

            Tn.Commit()
            Return True

        Catch ex As SqlException
            ' Rolling back also undoes the default reset, so a failed insert leaves the previous
            ' default template flagged.
            Tn.Rollback()
            Throw ex

        Catch ex As Exception
            Tn.Rollback()
            Throw ex

        Finally
            ' Runs after either a commit or a rollback, so the connection is released on both
            ' paths.
            Cn.Close()
        End Try

    End Function

    Public Function Update(ByVal objModel As Model.ReportTemplate) As Boolean
        Dim Cn As New SqlConnection(SQLHelper.CON_STR)
        Cn.Open()
        Dim Tn As SqlTransaction = Cn.BeginTransaction

        Try
            Dim StrQuery As String = String.Empty
            ' Works as in Add. This also clears the flag on the row being updated, and the UPDATE
            ' below sets it again from DefaultFlag.
            If objModel.DefaultFlag = 1 Then
                StrQuery = "Update tblReportTemplateMain set DEFAULT_FLAG = 0 where REPORT_REFERENCE = '" & Replace(objModel.ReportReference, "'", "''") & "'"
                SQLHelper.ExecuteNonQuery(Tn, CommandType.Text, StrQuery, Nothing, 0)
            End If

            Dim FromDate As DateTime = DateTime.MinValue
            Dim ToDate As DateTime = DateTime.MinValue

            If Not objModel.FromDate Is Nothing Then
                FromDate = objModel.FromDate
            End If

            If Not objModel.ToDate Is Nothing Then
                ToDate = objModel.ToDate
            End If

            With objModel
                ' Name, title, advanced query and comments are trimmed before saving; the ID lists
                ' and product codes are not. Calling Trim on a Nothing value throws, which lands
                ' in the Catch and rolls back the default reset.
                StrQuery = "Update tblReportTemplateMain  " _
               & "Set    REPORT_REFERENCE = '" & Replace(.ReportReference, "'", "''") & "'" _
               & " , TEMPLATE_NAME = N'" & .TemplateName.Trim.Replace("'", "''") & "'" _
               & " , REPORT_TITLE_NAME = N'" & .ReportTitle.Trim.Replace("'", "''") & "'" _
               & " , DEFAULT_FLAG = " & .DefaultFlag _
               & " , DATE_TYPE_RANGE_FLAG_FROM = " & .DateTypeRangeFlagFrom _
               & " , BASIC_ADVANCE_QUERY_TYPE_FLAG = " & .BasicAdvanceQueryTypeFlag _
               & " , ADVANCE_QUERY = N'" & .AdvanceQuery.Trim.Replace("'", "''") & "'" _
               & " , ADVANCE_COMMENTS = N'" & .AdvanceComments.Trim.Replace("'", "''") & "'" _
               & " , LINE_ITEM = '" & Replace(.LineItemIDs, "'", "''") & "'" _
               & " , CATEGORY = '" & Replace(.CategoryIDs, "'", "''") & "'" _
               & " , GROUPS = '" & Replace(.GroupIDs, "'", "''") & "'" _
               & " , SHOPS = '" & Replace(.ShopIDs, "'", "''") & "'" _
               & " , SALESPERSON = '" & Replace(.SalePersonIDs, "'", "''") & "'" _
               & " , PRODUCT_BASE_ATTRIBUTE_1 = '" & Replace(.ProductBaseAttribute1, "'", "''") & "'" _
               & " , PRODUCT_BASE_ATTRIBUTE_2 =   '" & Replace(.ProductBaseAttribute2, "'", "''") & "'" _
               & " , RELATIVE_DAYS_FROM = " & .RelativeDaysFrom _
               & " , FROM_DATE = " & IIf(FromDate <> Nothing, " '" & FromDate.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "' ", "Null") _
               & " , TO_DATE = " & IIf(ToDate <> Nothing, " '" & ToDate.ToString("dd/MMM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "' ", "Null") _
               & " , DATE_TYPE_RANGE_FLAG_TO = " & .DateTypeRangeFlagTo _
               & " , RELATIVE_DAYS_TO = " & .RelativeDaysTo _
               & " , From_Product_code = N'" & Replace(.FromProductCode, "'", "''") & "'" _
               & " , To_Product_Code  = N'" & Replace(.ToProductCode, "'", "''") & "'" _
               & " Where TEMPLATE_MAIN_ID = " & objModel.TemplateID

            End With

            ' The scalar result is discarded; the UPDATE only needs to run on the transaction.
            SQLHelper.ExecuteScaler(Tn, CommandType.Text, StrQuery, Nothing)

            ' Detail rows are replaced wholesale. All rows of the template are deleted and the
            ' current HashTable is reinserted, so keys removed from the model disappear from the
            ' table.
            StrQuery = "Delete From tblReportTemplateDetail Where TEMPLATE_MAIN_ID = " & objModel.TemplateID

            SQLHelper.ExecuteNonQuery(Tn, CommandType.Text, StrQuery, Nothing, 0)

            Dim strKey As String = String.Empty

            For Each strKey In objModel.HashTable.Keys
                StrQuery = "Insert Into tblReportTemplateDetail (TEMPLATE_MAIN_ID, KEY_NAME, KEY_VALUES) Values (" & objModel.TemplateID & ",N'" & Replace(strKey, "'", "''") & "',N'" & Replace(objModel.HashTable(strKey), "'", "''") & "')"
                SQLHelper.ExecuteNonQuery(Tn, CommandType.Text, StrQuery, Nothing, 0)
            Next

            Tn.Commit()
            Return True

        Catch ex As SqlException
            Tn.Rollback()
            Throw ex

        Catch ex As Exception
            Tn.Rollback()
            Throw ex

        Finally
            Cn.Close()
        End Try

    End Function

    Public Function Delete(ByVal objModel As Model.ReportTemplate) As Boolean
        Dim Cn As New SqlConnection(SQLHelper.CON_STR)
        Cn.Open()
        Dim Tn As SqlTransaction = Cn.BeginTransaction
        Try
            Dim StrQuery As String = String.Empty

            ' Removes the main row by ID in its own transaction; the True result does not reflect
            ' how many rows were removed.
            StrQuery = "Delete from tblReportTemplateMain where TEMPLATE_MAIN_ID = " & objModel.TemplateID

            SQLHelper.ExecuteNonQuery(Tn, CommandType.Text, StrQuery, Nothing, 0)

            Tn.Commit()
            Return True

        Catch ex As SqlException
            Tn.Rollback()
            Throw ex

        Catch ex As Exception
            Tn.Rollback()
            Throw ex

        Finally
            Cn.Close()
        End Try

    End Function

End Class
