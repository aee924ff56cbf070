''' <summary>
''' Keeps the cut-piece discount table as one delimited string in the tblRCMSConfiguration row named
''' CutPiece_Discount, and exposes it as a DataTable. GetAll reads that value and splits it into
''' SrNo, StartRange, EndRange and Discount rows. Update takes an already formatted string and
''' inserts the row if none exists or updates it otherwise. It also writes an activity log and a SQL
''' log, and all of this runs in one transaction that is rolled back if any step throws.
''' </summary>
Public Class CutPieceDiscountDAL
    Public Function GetAll(Optional ByVal Condition As String = "") As DataTable
        Try
            Dim dtCutPieceDiscounts As New DataTable
            Dim SrNoCol As New DataColumn("SrNo", GetType(Integer))
            Dim StartRangeCol As New DataColumn("StartRange", GetType(Double))
            Dim EndRangeCol As New DataColumn("EndRange", GetType(Double))
            Dim DiscountCol As New DataColumn("Discount", GetType(Double))

            dtCutPieceDiscounts.Columns.Add(SrNoCol)
            dtCutPieceDiscounts.Columns.Add(StartRangeCol)
            dtCutPieceDiscounts.Columns.Add(EndRangeCol)
            dtCutPieceDiscounts.Columns.Add(DiscountCol)

            Dim strDiscountStructure As String = ""
            Dim StrConfigValue As String = "SELECT config_value FROM tblRCMSConfiguration " & _
                                            " WHERE config_name = 'CutPiece_Discount'"
            strDiscountStructure = CStr(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, StrConfigValue, Nothing))
            ' A missing or empty value compares equal to String.Empty in VB, so the method returns
            ' the table with its columns but no rows.
            If strDiscountStructure <> String.Empty Then
                ' Rows are split by '|' and fields by ','. For example, "1,0,5,10|2,5,10,15"
                ' yields two rows, the second with StartRange 5, EndRange 10 and Discount 15.
                Dim strStructureDivisions() As String = strDiscountStructure.Split("|"c)
                For DivisionCount As Integer = 0 To strStructureDivisions.Length - 1
                    ' Each division needs at least four fields. With fewer, the indexing below
                    ' throws and the exception is rethrown to the caller.
                    Dim strCutPieceDiscount() As String = strStructureDivisions(DivisionCount).Split(","c)
                    Dim dr As DataRow = dtCutPieceDiscounts.NewRow
                    ' An empty field becomes 0. Other text is converted to the column's Integer or
                    ' Double type when assigned, and text that cannot be converted throws.
                    dr("SrNo") = IIf(strCutPieceDiscount(0).ToString() = "", 0, strCutPieceDiscount(0).ToString())
                    dr("StartRange") = IIf(strCutPieceDiscount(1).ToString() = "", 0, strCutPieceDiscount(1).ToString())
                    dr("EndRange") = IIf(strCutPieceDiscount(2).ToString() = "", 0, strCutPieceDiscount(2).ToString())
                    dr("Discount") = IIf(strCutPieceDiscount(3).ToString() = "", 0, strCutPieceDiscount(3).ToString())
                    dtCutPieceDiscounts.Rows.Add(dr)
                Next
            End If

            Return dtCutPieceDiscounts
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function Update(ByVal strCutPieceDiscount As String, ByVal lngShopId As Long, ByVal lngUserId As Long) As Boolean
        Dim objConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        objConnection.Open()
        Dim objTransaction As SqlClient.SqlTransaction = objConnection.BeginTransaction
        Try
            Dim strCmd As String
            strCmd = "SELECT config_id FROM tblRCMSConfiguration " & _
                           " WHERE config_name = 'CutPiece_Discount'"
            Dim intValue As Integer = CInt(Val(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, strCmd, Nothing)))

            Dim intRcmsKeyNo As Integer = 133
            ' A result of 0 means no existing row was found, so the setting is created instead of
            ' updated.
            If intValue = 0 Then
                ' Single quotes are doubled so the value stays inside its SQL string literal.
                ' SCOPE_IDENTITY returns the new config_id.
                strCmd = "INSERT INTO tblRCMSConfiguration(config_no, config_name, config_value) VALUES(" & intRcmsKeyNo & ", 'CutPiece_Discount', '" & Replace(strCutPieceDiscount, "'", "''") & "')" & " Select SCOPE_IDENTITY()"

                Dim newId As Int16 = Convert.ToInt16(SQLHelper.ExecuteScaler(objTransaction, CommandType.Text, strCmd, Nothing))
                ' This statement is not executed. It only becomes the SQL text that BuildSQLLog
                ' records below, with the new id included.
                strCmd = "INSERT INTO tblRCMSConfiguration(config_id , config_no, config_name, config_value) VALUES(" & newId & " ,  " & intRcmsKeyNo & ", 'CutPiece_Discount', '" & Replace(strCutPieceDiscount, "'", "''") & "')"

                Dim objActivity As Model.ActivityLog = New Model.ActivityLog
                objActivity.FormAction = "Save"
                ' The insert path logs ShopID -1, while the update path logs the caller's shop id.
                objActivity.ShopID = -1
                objActivity.ScreenTitle = "CutPiece Discount"
                objActivity.LogGroup = "Configuration"
                objActivity.UserID = CInt(lngUserId)
                objActivity.LogRef = CStr(intRcmsKeyNo)
                objActivity.RefType = "RCMS Key"
                UtilityDAL.BuildActivityLog(objActivity, objTransaction)

                objActivity.SQL = strCmd
                objActivity.SQLType = "SAVE"
                objActivity.TableName = "tblRCMSConfiguration"
                UtilityDAL.BuildSQLLog(objActivity, objTransaction)
            Else
                strCmd = "UPDATE tblRCMSConfiguration SET " & _
                             " config_value = '" & Replace(strCutPieceDiscount, "'", "''") & "' " & _
                             "WHERE config_name = 'CutPiece_Discount'"
                ' The update matches on config_name, so every row with that name receives the new
                ' value.
                SQLHelper.ExecuteNonQuery(objTransaction, CommandType.Text, strCmd, Nothing, 0)

                Dim objActivity As Model.ActivityLog = New Model.ActivityLog
                objActivity.FormAction = "Update"
                objActivity.ShopID = CInt(lngShopId)
                objActivity.ScreenTitle = "CutPiece Discount"
                objActivity.LogGroup = "Configuration"
                objActivity.UserID = CInt(lngUserId)
                objActivity.LogRef = CStr(intRcmsKeyNo)
                objActivity.RefType = "RCMS Key"
                UtilityDAL.BuildActivityLog(objActivity, objTransaction)

                objActivity.SQL = strCmd
                objActivity.SQLType = "UPDATE"
                objActivity.TableName = "tblRCMSConfiguration"
                UtilityDAL.BuildSQLLog(objActivity, objTransaction)
            End If
            objTransaction.Commit()
            ' Set only after the commit. Failures roll back and rethrow, so False is never
            ' returned.
            Update = True
        Catch ex As Exception
            objTransaction.Rollback()
            Throw ex
        Finally
            objConnection.Close()
        End Try
    End Function
End Class
