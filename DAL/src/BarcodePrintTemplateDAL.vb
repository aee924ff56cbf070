Imports System.Data.SqlClient
Imports Model
Imports Utility

Public Class BarcodePrintTemplateDAL
    ''' <summary>
    ''' Saves the template, its detail rows and its product barcode entry in one transaction,
    ''' and logs each statement. It returns True on success; any failure rolls back and
    ''' rethrows, so it never returns False.
    ''' </summary>
    Public Function Add(ByVal objBPT As Model.BarcodePrintTemplate) As Boolean
        Dim objConnection As New SqlConnection(SQLHelper.CON_STR)

        objConnection.Open()
        ' All inserts and log writes share this transaction, so a failure at any step leaves
        ' no partial template.
        Dim objTrans As SqlTransaction = objConnection.BeginTransaction
        Try
            Dim strSQL As String
            Dim intID As Short
            strSQL = "INSERT INTO tblBarcodePrinterTemplate " & _
                    "(bpDesc,bpPrinter,bpPrinterPort,bpLabelWidth,bpLabelHeight,bpBarType,bpColumn,bpXDistance ,bpBarX,bpBarY,bpBarHeight,bpBarReadable,bpBarRotation,bpBarNarrow,bpBarWide,bpMaxLength) " & _
                    "Values (@TemplateName," & objBPT.BarcodePrinter & ",@PrinterPort," & _
                    objBPT.LabelWidth & "," & objBPT.LabelHeight & "," & objBPT.BarcodeType & "," & objBPT.LabelColumns & ",'" & objBPT.LabelXDistance & " ',"
            strSQL += objBPT.BarXPosition & "," & objBPT.BarYPosition & "," & objBPT.BarHeight & ",'" & objBPT.BarReadable & "'," & _
                    objBPT.BarRotation & " ,'" & objBPT.BarNarrow & "'," & objBPT.BarWide & " , " & objBPT.MaxLength & " ) Select Ident_Current('tblBarcodePrinterTemplate')"
            Dim objTemplateParams() As SqlParameter = {TextParameter("@TemplateName", objBPT.TemplateName), TextParameter("@PrinterPort", objBPT.PrinterPort)}
            ' The template ID must be set here, before the loop, because every detail row and
            ' the product barcode entry below reference it.
            objBPT.TemplateID = Convert.ToInt32(SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, objTemplateParams))
            objBPT.ActivityLog.SQLType = "INSERT"
            objBPT.ActivityLog.TableName = "tblBarcodePrinterTemplate"
            objBPT.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objBPT.ActivityLog, objTrans)


            ' An empty BarcodeDetails saves a template with no detail rows.
            For Each objDetail As BarcodePrintTemplateDetail In objBPT.BarcodeDetails
                strSQL = "INSERT INTO [tblBarcodePrinterTemplateDetail] " & _
                         "(bpID,bpLabelField,bpPrintOnLabel,bpXPosition,bpYPosition,bpFont,bpFontWidth,bpFontHeight,bpRotation,bpFieldWidth,bpFieldHeight,bpFieldLength,bpPrefix) " & _
                         " Values (" & objBPT.TemplateID & ", @LabelField, " & Convert.ToByte(objDetail.PrintOnLabel) & " , " & _
                         objDetail.X & " , " & objDetail.Y & " , @Font, " & objDetail.FontWidth & ", " & objDetail.FontHeight & " , " & _
                    objDetail.Rotation & "," & objDetail.FieldWidth & "," & objDetail.FieldHeight & "," & objDetail.FieldLength & ",@Prefix)"
                ' The font name is stored with one trailing space appended.
                Dim objDetailParams() As SqlParameter = {TextParameter("@LabelField", objDetail.LabelField), TextParameter("@Font", objDetail.Font & " "), TextParameter("@Prefix", objDetail.FieldPrefix)}

                SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strSQL, objDetailParams, 0)
                objBPT.ActivityLog.SQLType = "INSERT"
                objBPT.ActivityLog.TableName = "tblBarcodePrinterTemplateDetail"
                objBPT.ActivityLog.SQL = strSQL
                UtilityDAL.BuildSQLLog(objBPT.ActivityLog, objTrans)
            Next
            ' LogRef can only be set here, once TemplateID has been read back from the insert.
            objBPT.ActivityLog.FormAction = "Save"
            objBPT.ActivityLog.LogRef = objBPT.TemplateID
            objBPT.ActivityLog.RefType = "Template ID"
            UtilityDAL.BuildActivityLog(objBPT.ActivityLog, objTrans)

            ' rpt_file_name holds the template ID as text; Update and Deleted find this entry
            ' by that value.
            strSQL = "INSERT INTO tblTemplateProductBarcode (barcode_name,image_name,rpt_file_name,is_active,max_Product_Code,with_size_color) " & _
            "VALUES (@TemplateName,@ImageName,N'" & objBPT.TemplateID & "',0," & objBPT.MaxLength & ",1) Select Ident_Current('tblTemplateProductBarcode')"
            Dim objProductParams() As SqlParameter = {TextParameter("@TemplateName", objBPT.TemplateName), TextParameter("@ImageName", objBPT.ImageName)}

            ' An identity above 32767 makes Convert.ToInt16 throw, and the whole save is
            ' rolled back.
            intID = Convert.ToInt16(SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, objProductParams))
            ' This statement is only logged, never executed: it records the insert with the
            ' identity value read back above.
            strSQL = "INSERT INTO tblTemplateProductBarcode (template_product_barcode_id, barcode_name,image_name,rpt_file_name,is_active,max_Product_Code,with_size_color) " &
                "VALUES (" & intID & " ,  N'" & objBPT.TemplateName & "','" & objBPT.ImageName & "',N'" & objBPT.TemplateID & "',0," & objBPT.MaxLength & ",1)"
            objBPT.ActivityLog.SQLType = "INSERT"
            objBPT.ActivityLog.TableName = "tblTemplateProductBarcode"
            objBPT.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objBPT.ActivityLog, objTrans)
            ' Commit comes only after the product barcode entry and every log write have
            ' succeeded.
            objTrans.Commit()
            Return True
        Catch ex As SqlException
            objTrans.Rollback()
            Throw ex
        Catch ex As Exception
            objTrans.Rollback()
            Throw ex
        Finally
            objConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Updates the template and its existing detail rows, then creates or updates the linked
    ''' product barcode entry, all in one transaction. It returns True or throws.
    ''' </summary>
    Public Function Update(ByVal objBPT As Model.BarcodePrintTemplate) As Boolean
        Dim objConnection As New SqlConnection(SQLHelper.CON_STR)

        objConnection.Open()
        Dim strSQL As String
        Dim objTrans As SqlTransaction = objConnection.BeginTransaction
        Try

            strSQL = "UPDATE [tblBarcodePrinterTemplate] SET " & _
                    "[bpDesc] = @TemplateName ,[bpPrinter] = " & objBPT.BarcodePrinter & " ," & _
                    "[bpPrinterPort] = @PrinterPort ,[bpLabelWidth] = " & objBPT.LabelWidth & " ," & _
                    "[bpLabelHeight] = " & objBPT.LabelHeight & " ,[bpBarType] = " & objBPT.BarcodeType & " ,[bpColumn] = " & objBPT.LabelColumns & " ," & _
                    "[bpXDistance] = " & objBPT.LabelXDistance & " ,[bpBarX] = " & objBPT.BarXPosition & " ,[bpBarY] = " & objBPT.BarYPosition & " ," & _
                    "[bpBarHeight] = " & objBPT.BarHeight & " ,[bpBarReadable] = '" & objBPT.BarReadable & "' ,[bpBarRotation] = " & objBPT.BarRotation & " ," & _
                    "[bpBarNarrow] = " & objBPT.BarNarrow & " ,[bpBarWide] = " & objBPT.BarWide & " ,[bpMaxLength] = " & objBPT.MaxLength & " " & _
                    "WHERE bpID = " & objBPT.TemplateID

            Dim objTemplateParams() As SqlParameter = {TextParameter("@TemplateName", objBPT.TemplateName), TextParameter("@PrinterPort", objBPT.PrinterPort)}
            Convert.ToInt32(SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strSQL, objTemplateParams, 0))
            objBPT.ActivityLog.SQLType = "UPDATE"
            objBPT.ActivityLog.TableName = "tblBarcodePrinterTemplate"
            objBPT.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objBPT.ActivityLog, objTrans)

            ' Each detail is matched by its ID, and this loop inserts nothing, so a detail
            ' with no stored row changes no row.
            For Each objDetail As BarcodePrintTemplateDetail In objBPT.BarcodeDetails
                strSQL = "UPDATE [tblBarcodePrinterTemplateDetail] Set " & _
                         "[bpLabelField] = @LabelField ,[bpPrintOnLabel] = " & Convert.ToByte(objDetail.PrintOnLabel) & " ," & _
                         "[bpXPosition] = " & objDetail.X & " ,[bpYPosition] = " & objDetail.Y & " ,[bpFont] = @Font ," & _
                         "[bpFontWidth] = " & objDetail.FontWidth & " ,[bpFontHeight] = " & objDetail.FontHeight & " ,[bpRotation] = " & objDetail.Rotation & " ," & _
                         "[bpFieldWidth] = " & objDetail.FieldWidth & " ," & _
                          "[bpFieldHeight] = " & objDetail.FieldHeight & " ," & _
                          "[bpFieldLength] = " & objDetail.FieldLength & " ," & _
                         "[bpPrefix] = @Prefix " & _
                         "WHERE bpDetailID = " & objDetail.ID
                Dim objDetailParams() As SqlParameter = {TextParameter("@LabelField", objDetail.LabelField), TextParameter("@Font", objDetail.Font), TextParameter("@Prefix", objDetail.FieldPrefix)}
                SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strSQL, objDetailParams, 0)
            Next
            ' Only the last detail statement is logged, once after the loop; if BarcodeDetails
            ' is empty, strSQL still holds the template UPDATE.
            objBPT.ActivityLog.SQLType = "UPDATE"
            objBPT.ActivityLog.TableName = "tblBarcodePrinterTemplateDetail"
            objBPT.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objBPT.ActivityLog, objTrans)

            ' True means no product barcode row links to this template yet, so one is created
            ' here instead of updated.
            If CheckEntryInBarcodeTemplate(objBPT.TemplateID) Then
                ' Unlike Add, this insert does not set with_size_color.
                strSQL = "INSERT INTO tblTemplateProductBarcode (barcode_name,image_name,rpt_file_name,is_active, max_Product_Code) " & _
                "VALUES (@TemplateName,@ImageName,N'" & objBPT.TemplateID & "',0," & objBPT.MaxLength & ") Select Ident_Current('tblTemplateProductBarcode')"
                Dim objProductParams() As SqlParameter = {TextParameter("@TemplateName", objBPT.TemplateName), TextParameter("@ImageName", objBPT.ImageName)}

                Dim intID As Short = Convert.ToInt16(SQLHelper.ExecuteScaler(objTrans, CommandType.Text, strSQL, objProductParams))
                strSQL = "INSERT INTO tblTemplateProductBarcode (template_product_barcode_id , barcode_name,image_name,rpt_file_name,is_active, max_Product_Code) " & _
                    "VALUES (" & intID & " ,  N'" & objBPT.TemplateName & "','" & objBPT.ImageName & "',N'" & objBPT.TemplateID & "',0," & objBPT.MaxLength & ")"
                objBPT.ActivityLog.SQLType = "INSERT"
                objBPT.ActivityLog.TableName = "tblTemplateProductBarcode"
                objBPT.ActivityLog.SQL = strSQL
                UtilityDAL.BuildSQLLog(objBPT.ActivityLog, objTrans)
            Else
                ' The entry is found by the template ID stored in rpt_file_name.
                strSQL = "UPDATE tblTemplateProductBarcode Set Barcode_name=@TemplateName,image_name = @ImageName, max_Product_Code =  " & objBPT.MaxLength & " " & _
                "Where rpt_file_name=N'" & objBPT.TemplateID & "'"
                Dim objProductParams() As SqlParameter = {TextParameter("@TemplateName", objBPT.TemplateName), TextParameter("@ImageName", objBPT.ImageName)}
                SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strSQL, objProductParams, 0)
                objBPT.ActivityLog.SQLType = "UPDATE"
                objBPT.ActivityLog.TableName = "tblTemplateProductBarcode"
                objBPT.ActivityLog.SQL = strSQL
                UtilityDAL.BuildSQLLog(objBPT.ActivityLog, objTrans)
            End If
            objBPT.ActivityLog.FormAction = "Update"
            objBPT.ActivityLog.RefType = "Template ID"
            objBPT.ActivityLog.LogRef = objBPT.TemplateID
            UtilityDAL.BuildActivityLog(objBPT.ActivityLog, objTrans)
            objTrans.Commit()
            Return True

        Catch ex As SqlException
            objTrans.Rollback()
            Throw ex
        Catch ex As Exception
            objTrans.Rollback()
            Throw ex
        Finally
            objConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Deletes the template, its detail rows and its product barcode entry in one transaction.
    ''' It returns True or throws after rollback.
    ''' </summary>
    Public Function Deleted(ByVal objBPT As Model.BarcodePrintTemplate) As Boolean
        Dim objConnection As New SqlConnection(SQLHelper.CON_STR)
        objConnection.Open()
        Dim objTrans As SqlTransaction = objConnection.BeginTransaction
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM tblBarcodePrinterTemplate WHERE bpID=" & objBPT.TemplateID
            SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strSQL, Nothing, 0)
            objBPT.ActivityLog.SQLType = "DELETE"
            objBPT.ActivityLog.TableName = "tblBarcodePrinterTemplate"
            objBPT.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objBPT.ActivityLog, objTrans)
            strSQL = "DELETE FROM tblBarcodePrinterTemplateDetail WHERE bpID=" & objBPT.TemplateID
            SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strSQL, Nothing, 0)
            objBPT.ActivityLog.SQLType = "DELETE"
            objBPT.ActivityLog.TableName = "tblBarcodePrinterTemplateDetail"
            objBPT.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objBPT.ActivityLog, objTrans)

            objBPT.ActivityLog.FormAction = "Delete"
            objBPT.ActivityLog.RefType = "Template ID"
            objBPT.ActivityLog.LogRef = objBPT.TemplateID
            UtilityDAL.BuildActivityLog(objBPT.ActivityLog, objTrans)

            ' The product barcode entry is matched by the template ID text that Add stored in
            ' rpt_file_name.
            strSQL = "DELETE FROM tblTemplateProductBarcode Where rpt_file_name=N'" & objBPT.TemplateID & "'"
            SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strSQL, Nothing, 0)
            objBPT.ActivityLog.SQLType = "DELETE"
            objBPT.ActivityLog.TableName = "tblTemplateProductBarcode"
            objBPT.ActivityLog.SQL = strSQL
            UtilityDAL.BuildSQLLog(objBPT.ActivityLog, objTrans)


            objTrans.Commit()
            Return True
        Catch ex As SqlException
            objTrans.Rollback()
            Throw ex
        Catch ex As Exception
            objTrans.Rollback()
            Throw ex
        Finally
            objConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Lists all templates ordered by ID, with display column names and printer and barcode
    ''' type names.
    ''' </summary>
    Public Function GetAllRecord(Optional ByVal strCondition As String = "") As DataTable
        Dim objAdapter As SqlDataAdapter
        Try
            ' The CASE maps stored codes to display names, and a code outside the listed ones
            ' shows as NULL. Label Size joins width and height, e.g. 50 and 25 give "50 X 25".
            Dim strSQL As String = "SELECT bpID [Template ID],bpDesc [Template Name],Case bpPrinter when 0 then 'TCS Barcode Printer' when 1 then 'Zebera Barcode Printer (ZPL)' when 2 then 'Zebera Barcode Printer (EPL)' End [Printer],Case bpBarType when 0 then 'Code39' when 1 then 'Code128' when 2 then 'EAN13' when 3 then 'EAN8' End [Barcode Type],Convert(varchar(7),bpLabelWidth) + ' X ' + Convert(varchar(7),bpLabelHeight) [Label Size],bpColumn [Label Column], bpMaxLength as [Max Length] FROM tblBarcodePrinterTemplate order By bpID"
            objAdapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim objTable As New DataTable
            objAdapter.Fill(objTable)
            Return objTable
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            objAdapter = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the full template row, or Nothing when no template has this ID.
    ''' </summary>
    Public Function RetrieveRecord(ByVal TemplateID As Integer) As DataRow
        Dim objAdapter As SqlDataAdapter
        Try
            Dim strSQL As String = "SELECT * FROM tblBarcodePrinterTemplate Where bpID=" & TemplateID
            objAdapter = New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            Dim objTable As New DataTable
            objAdapter.Fill(objTable)
            If objTable.Rows.Count > 0 Then
                Return objTable.Rows(0)
            End If
            Return Nothing
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            objAdapter = Nothing
        End Try
    End Function

    ''' <summary>
    ''' It never returns False: a duplicate name throws, with a message fit for display.
    ''' </summary>
    Public Function IsValidateForSave(ByVal objBTP As Model.BarcodePrintTemplate) As Boolean
        Try
            If DuplicateTemplateName(objBTP.TemplateID, objBTP.TemplateName) = True Then
                Throw New Exception("Template Name already exist")
            Else
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True when another template already uses this name. A null name is compared as an empty
    ''' string.
    ''' </summary>
    Public Shared Function DuplicateTemplateName(ByVal TemplateID As Integer, ByVal TemplateName As String) As Boolean
        Dim objConnection As New SqlConnection(SQLHelper.CON_STR)
        objConnection.Open()
        Try
            Dim strSQL As String

            ' Leaving out the template's own ID lets an update keep its current name without
            ' counting as a duplicate.
            strSQL = "SELECT * FROM tblBarcodePrinterTemplate Where (bpID <>'" & TemplateID & "') And (bpDesc=@TemplateName)"
            Dim objParams() As SqlParameter = {New SqlParameter("@TemplateName", SqlDbType.NVarChar)}
            objParams(0).Value = If(TemplateName, "")
            ' The reader runs on its own connection, outside any save transaction.
            Using odrReader As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, objParams)
                If odrReader.HasRows Then
                    Return True
                End If
                Return False
            End Using
        Catch ex As Exception
            Throw ex
        Finally
            objConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Builds an NVarChar parameter so Unicode text is kept; a null value is sent as an empty
    ''' string.
    ''' </summary>
    Private Shared Function TextParameter(ByVal name As String, ByVal value As String) As SqlParameter
        Dim objParam As New SqlParameter(name, SqlDbType.NVarChar)
        objParam.Value = If(value, "")
        Return objParam
    End Function

    ''' <summary>
    ''' Checks whether a product barcode entry points at this template through rpt_file_name.
    ''' </summary>
    Private Function CheckEntryInBarcodeTemplate(ByVal TemplateID As Integer) As Boolean
        Dim objConnection As New SqlConnection(SQLHelper.CON_STR)
        objConnection.Open()
        Try
            Dim strSQL As String

            strSQL = "SELECT * FROM tblTemplateProductBarcode Where (rpt_file_name=N'" & TemplateID & "')"
            Using odrReader As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL, Nothing)
                If odrReader.HasRows Then
                    ' A found row gives False and a missing row gives True.
                    Return False
                End If
                Return True
            End Using
        Catch ex As Exception
            Throw ex
        Finally
            objConnection.Close()
        End Try
    End Function

End Class
