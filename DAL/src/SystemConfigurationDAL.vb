' Reads and writes configuration data held in SQL Server: key/value settings in
' tblRCMSConfiguration, barcode template rows, shared membership values in tblMushroomCommon,
' chart-of-accounts codes and product codes. Read methods fill a DataTable through a
' SqlDataAdapter built on SQLHelper.CON_STR. They return either the table or the first row's
' value, with "" when nothing matches. Write methods open their own connection and transaction and
' run statements through SQLHelper.ExecuteNonQuery; they commit on success, and roll back and
' rethrow on an exception. ValidateGLLicense compares decrypted identifiers stored in
' tblGLConfiguration with the machine's current MAC addresses and motherboard ID. ChangeEncryption
' re-encrypts those stored identifiers once and records that with an IsEncryptionUpdated row.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient


Imports Utility.Utility
''' <summary>
''' Keeps no fields, so each method stands alone and opens whatever connection or adapter it needs.
''' </summary>
Public Class SystemConfigurationDAL

    ''' <summary>
    ''' strCondition is not used: every configuration row comes back ordered by config_no, with
    ''' columns renamed to the display headings Configuration No, Configuration Name and
    ''' Configuration Value.
    ''' </summary>
    Public Function GetAll(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try

            Dim str As String = ""

            str = "  SELECT     config_no AS [Configuration No], config_name AS [Configuration Name], config_value AS [Configuration Value] FROM         tblRCMSConfiguration ORDER BY [Configuration No]"

            ' The adapter is built from the connection string, so Fill opens and closes its own
            ' connection and no explicit connection handling is needed here.
            da = New SqlDataAdapter(str, SQLHelper.CON_STR)
            Dim dt As New DataTable(EnumHashTableKeyConstants.tblRCMSConfiguration.ToString)

            da.Fill(dt)
            Return dt

        Catch sqlexp As SqlClient.SqlException
            Throw sqlexp
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try

    End Function

    ''' <summary>
    ''' strCondition is not used. Sr No comes from ROW_NUMBER over template_product_barcode_id, so
    ''' ids 4, 7 and 9 get Sr No 1, 2 and 3, with no gaps. The returned table carries the same name
    ''' as the one from GetAll.
    ''' </summary>
    Public Function GetBarCode(Optional ByVal strCondition As String = "") As DataTable
        Dim da As SqlDataAdapter
        Try

            Dim str As String = ""


            str = "  SELECT template_product_barcode_id, ROW_NUMBER() OVER (ORDER BY template_product_barcode_id ASC) AS [Sr No], barcode_name [Barcode Name], image_name, rpt_file_name, with_size_color, is_active Active, left_margin [Left Margin], top_margin [Top Margin], max_Product_code as [Max Product Code]   FROM tblTemplateProductBarcode "

            da = New SqlDataAdapter(str, SQLHelper.CON_STR)
            Dim dt As New DataTable(EnumHashTableKeyConstants.tblRCMSConfiguration.ToString)

            da.Fill(dt)
            Return dt

        Catch sqlexp As SqlClient.SqlException
            Throw sqlexp
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Sets config_value on every row whose config_name matches. Null arguments become "" through
    ''' If(). It returns True once the statement commits, whether or not any row matched, because
    ''' intRes is never checked. The connection is opened before the Try, so a failure to open
    ''' propagates without a rollback.
    ''' </summary>
    Public Function UpdateRCMSKey(ByVal ConfigName As String, ByVal ConfigValue As String) As Boolean
        Dim con As SqlClient.SqlConnection = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim SQLTrans As SqlClient.SqlTransaction = con.BeginTransaction
        Try

            Dim str As String
            Dim intRes As Integer
            Dim Sqlparr() As SqlClient.SqlParameter

            str = "UPDATE tblRCMSConfiguration SET  config_value = @config_value  WHERE config_name = @config_name"
            Sqlparr = New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@config_value", If(ConfigValue, "")), New SqlClient.SqlParameter("@config_name", If(ConfigName, ""))}

            intRes = Convert.ToInt32(SQLHelper.ExecuteNonQuery(SQLTrans, CommandType.Text, str, Sqlparr, 0))

            SQLTrans.Commit()
            Return True
        Catch sqlexp As SqlClient.SqlException
            SQLTrans.Rollback()
            Throw sqlexp
        Catch ex As Exception
            SQLTrans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try

    End Function

    ''' <summary>
    ''' Walks SysConfig.SELECTEDRECORD_ARRAYLIST and issues one UPDATE per item inside one
    ''' transaction, so the whole batch commits or none of it does. Saved_In picks the target. "RC"
    ''' goes to tblRCMSConfiguration by config_name. A value starting with "PT" goes to the barcode
    ''' template whose id follows the prefix. "MC" goes to a tblMushroomCommon column chosen by
    ''' Config_Name.
    ''' </summary>
    Public Function Update(ByVal SysConfig As Model.SystemConfiguration) As Boolean
        Dim con As SqlClient.SqlConnection = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim SQLTrans As SqlClient.SqlTransaction = con.BeginTransaction
        Try

            Dim str As String
            Dim strbarcode As String
            Dim strConfigValue As String
            Dim strConfigName As String
            Dim strBarcodeID As String
            Dim Sqlparr() As SqlClient.SqlParameter
            Dim intRes As Integer
            ' These locals are declared outside the loop, so a value set for one item is still
            ' there for a later item whose branch does not assign it.
            Dim SysConfigN As Model.SystemConfiguration

            For Each SysConfigN In SysConfig.SELECTEDRECORD_ARRAYLIST
                If SysConfigN.Saved_In = "RC" Then

                    If SysConfigN.Config_Name = "" Then
                        str = ""

                    End If
                    str = "UPDATE tblRCMSConfiguration SET  config_value = @config_value  WHERE config_name = @config_name"
                    strConfigValue = SysConfigN.Config_Value
                    strConfigName = SysConfigN.Config_Name

                ElseIf Left(SysConfigN.Saved_In, 2) = "PT" Then
                    If SysConfigN.Config_Name = "Left_Margin" Then

                        ' Setting the left margin also marks this template active. The Top_Margin
                        ' branch leaves is_active untouched.
                        str = "update tblTemplateProductBarcode set is_active=1, Left_Margin=@config_value  WHERE (template_product_barcode_id = @barcode_id)"
                        strConfigValue = SysConfigN.Config_Value
                        ' Mid from position 4 to the end drops the two-letter prefix and one
                        ' separator character, so Saved_In "PT-12" yields barcode id "12".
                        strBarcodeID = Mid(SysConfigN.Saved_In, 4, Len(SysConfigN.Saved_In))
                    ElseIf SysConfigN.Config_Name = "Top_Margin" Then
                        str = "update tblTemplateProductBarcode set Top_Margin=@config_value  WHERE (template_product_barcode_id = @barcode_id)"
                        strConfigValue = SysConfigN.Config_Value
                        strBarcodeID = Mid(SysConfigN.Saved_In, 4, Len(SysConfigN.Saved_In))
                    End If
                    ' When an id follows the prefix, a second statement is prepared to deactivate
                    ' every other template. It runs after the margin update, so at most the chosen
                    ' template is left active.
                    If Mid(SysConfigN.Saved_In, 4, Len(SysConfigN.Saved_In)) <> "" Then
                        strbarcode = "update tblTemplateProductBarcode set is_active =0   WHERE (template_product_barcode_id <> @barcode_id)"

                    End If


                ElseIf SysConfigN.Saved_In = "MC" Then

                    ' These statements have no WHERE clause, so every row of tblMushroomCommon
                    ' receives the value.
                    If SysConfigN.Config_Name = "Membership_Fee" Then
                        str = "update tblMushroomCommon set membership_fee=@config_value"
                        strConfigValue = SysConfigN.Config_Value
                    ElseIf SysConfigN.Config_Name = "Renewal_Fee" Then
                        str = "update tblMushroomCommon set renewal_fee=@config_value"
                        strConfigValue = SysConfigN.Config_Value
                    ElseIf SysConfigN.Config_Name = "membership_card_expiry" Then
                        str = "update tblMushroomCommon set membership_card_expiry=@config_value"
                        strConfigValue = SysConfigN.Config_Value
                    End If


                End If
                ' All three parameters are supplied on every pass, even when the chosen statement
                ' uses only some of them. Missing values are sent as "".
                Sqlparr = New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@config_value", If(strConfigValue, "")), New SqlClient.SqlParameter("@config_name", If(strConfigName, "")), New SqlClient.SqlParameter("@barcode_id", If(strBarcodeID, ""))}
                intRes = Convert.ToInt32(SQLHelper.ExecuteNonQuery(SQLTrans, CommandType.Text, str, Sqlparr, 0))
                ' The deactivation statement for PT items runs on the same transaction, right
                ' after that item's margin update.
                If Left(SysConfigN.Saved_In, 2) = "PT" Then

                    If Mid(SysConfigN.Saved_In, 4, Len(SysConfigN.Saved_In)) <> "" Then
                        Sqlparr = New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@barcode_id", Mid(SysConfigN.Saved_In, 4, Len(SysConfigN.Saved_In)))}
                        intRes = Convert.ToInt32(SQLHelper.ExecuteNonQuery(SQLTrans, CommandType.Text, strbarcode, Sqlparr, 0))
                    End If

                End If

            Next

            ' Commit happens only after every item has run. An exception in any item rolls back
            ' all earlier updates in the batch.
            SQLTrans.Commit()
            Return True
        Catch sqlexp As SqlClient.SqlException
            SQLTrans.Rollback()
            Throw sqlexp
        Catch ex As Exception
            SQLTrans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try

    End Function

    ''' <summary>
    ''' Looks up detail_code for a coa_detail_id and returns the first row's value, or "" when no
    ''' row exists. The row indexer finds the column despite the different casing of "Detail_Code",
    ''' because DataTable column-name lookup falls back to a case-insensitive match.
    ''' </summary>
    Public Function getDetail_Code(ByVal strDetail_ID As String) As String

        Dim da As SqlDataAdapter
        Try


            Dim str As String
            str = "select detail_code from tblGlCOAMainSubSubDetail where coa_detail_id=@coa_detail_id"
            da = New SqlDataAdapter(str, SQLHelper.CON_STR)
            da.SelectCommand.Parameters.AddWithValue("@coa_detail_id", If(strDetail_ID, ""))
            Dim dt As New DataTable


            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                Return dt.Rows(0)("Detail_Code").ToString
            End If
            Return ""

        Catch sqlexp As SqlClient.SqlException
            Throw sqlexp
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Despite the parameter name, the value is matched against main_sub_sub_id of
    ''' tblGlCOAMainSubSub. It returns the first sub_sub_code found, or "".
    ''' </summary>
    Public Function getSubSub_Code(ByVal strDetail_ID As String) As String

        Dim da As SqlDataAdapter
        Try


            Dim str As String
            str = "select sub_sub_code from tblGlCOAMainSubSub where main_sub_sub_id=@main_sub_sub_id"
            da = New SqlDataAdapter(str, SQLHelper.CON_STR)
            da.SelectCommand.Parameters.AddWithValue("@main_sub_sub_id", If(strDetail_ID, ""))
            Dim dt As New DataTable


            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                Return dt.Rows(0)("sub_sub_code").ToString
            End If
            Return ""

        Catch sqlexp As SqlClient.SqlException
            Throw sqlexp
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Builds the code for one product item. SKUID is an Integer, so only a number is concatenated
    ''' into the SQL text. All joins are inner joins: an item missing its size, combination, line
    ''' item, product or price row returns no row, and the result is "".
    ''' </summary>
    Public Function getProduct_Code(ByVal SKUID As Integer) As String

        Dim da As SqlDataAdapter
        Try


            Dim str As String
            ' The product_code_only setting decides the format. Without it, product_code "P100",
            ' size field_code "M" and combination field_code "RED" give "P100-M-RED".
            If GetSystemConfigurationValue("product_code_only") Then
                str = "SELECT  tblDefProducts.product_code  as Product_Code   FROM   tblDefLineItems INNER JOIN   tblDefProducts ON tblDefLineItems.line_item_id = tblDefProducts.line_item_id INNER JOIN   tblProductItem AS tblProductItem_1 ON tblDefProducts.product_id = tblProductItem_1.Product_ID INNER JOIN   tblDefSizes ON tblProductItem_1.Size_ID = tblDefSizes.size_id INNER JOIN   tblDefCombinitions ON tblProductItem_1.Combinition_id = tblDefCombinitions.combinition_id INNER JOIN   tblDefProductPrice ON tblProductItem_1.Product_Item_ID = tblDefProductPrice.product_item_id  where tblProductItem_1.Product_Item_ID = " & SKUID & " "
            Else
                str = "SELECT  tblDefProducts.product_code +'-'+ tblDefSizes.field_code + '-' + tblDefCombinitions.field_code as Product_Code   FROM   tblDefLineItems INNER JOIN   tblDefProducts ON tblDefLineItems.line_item_id = tblDefProducts.line_item_id INNER JOIN   tblProductItem AS tblProductItem_1 ON tblDefProducts.product_id = tblProductItem_1.Product_ID INNER JOIN   tblDefSizes ON tblProductItem_1.Size_ID = tblDefSizes.size_id INNER JOIN   tblDefCombinitions ON tblProductItem_1.Combinition_id = tblDefCombinitions.combinition_id INNER JOIN   tblDefProductPrice ON tblProductItem_1.Product_Item_ID = tblDefProductPrice.product_item_id  where tblProductItem_1.Product_Item_ID = " & SKUID & " "
            End If


            da = New SqlDataAdapter(str, SQLHelper.CON_STR)
            Dim dt As New DataTable


            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                Return dt.Rows(0)("Product_Code").ToString
            End If
            Return ""

        Catch sqlexp As SqlClient.SqlException
            Throw sqlexp
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Stores the signature bytes in Membership_Signature as an Image parameter. The UPDATE has no
    ''' WHERE clause, so every row of tblMushroomCommon gets the same picture. It returns True after
    ''' commit.
    ''' </summary>
    Public Function Save_Customer_Signature(ByVal arrImage As Byte()) As Boolean

        Dim con As SqlClient.SqlConnection = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        con.Open()
        Dim SQLTrans As SqlClient.SqlTransaction = con.BeginTransaction
        Try
            Dim sqlcmd As SqlClient.SqlCommand
            Dim Sqlparr(0) As SqlClient.SqlParameter

            Dim str As String
            Dim intRes As Integer

            str = "Update tblMushroomCommon set Membership_Signature = (@Picture)"

            sqlcmd = New SqlClient.SqlCommand(str)

            Sqlparr(0) = SQLHelper.CreateParameter("@Picture", SqlDbType.Image, arrImage)

            intRes = Convert.ToInt32(SQLHelper.ExecuteNonQuery(SQLTrans, CommandType.Text, str, Sqlparr, 0))

            SQLTrans.Commit()
            Return True
        Catch sqlexp As SqlClient.SqlException
            SQLTrans.Rollback()
            Throw sqlexp
        Catch ex As Exception
            SQLTrans.Rollback()
            Throw ex
        Finally
            con.Close()
        End Try

    End Function


    ''' <summary>
    ''' strCondition is the config_name to look up. It returns the Configuration Value of the first
    ''' match, or "" when the key is absent, so a missing key and a stored empty value look the same
    ''' to callers.
    ''' </summary>
    Public Function GetByKey(Optional ByVal strCondition As String = "") As String
        Dim da As SqlDataAdapter
        Try

            Dim str As String = ""
            str = "  SELECT     config_no AS [Configuration No], config_name AS [Configuration Name], config_value AS [Configuration Value] FROM         tblRCMSConfiguration where config_name=@config_name ORDER BY [Configuration No]"

            da = New SqlDataAdapter(str, SQLHelper.CON_STR)
            da.SelectCommand.Parameters.AddWithValue("@config_name", If(strCondition, ""))
            Dim dt As New DataTable(EnumHashTableKeyConstants.tblRCMSConfiguration.ToString)

            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                Return dt.Rows(0)("Configuration Value").ToString
            End If
            Return ""

        Catch sqlexp As SqlClient.SqlException
            Throw sqlexp
        Catch ex As Exception
            Throw ex
        Finally
            da = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Reads up to four GL_ID rows and uses them by position. Row 0 is the stored MAC, row 1 the
    ''' main-server MAC, row 2 the motherboard ID and row 3 a second ID. With only one row, only the
    ''' MAC is used. With no rows it returns False. It then gathers the current values and returns
    ''' True when any non-empty stored value equals its current counterpart.
    ''' </summary>
    Public Function ValidateGLLicense(ByVal strServerName As String) As Boolean

        Dim Con As SqlClient.SqlConnection = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        Con.Open()
        Dim objRegisterProducDAL As RegisterProductDAL
        Dim sqlDAL As SqlClient.SqlDataAdapter
        ' Nothing is executed on this transaction; it is rolled back only on the exception path.
        Dim SQLTrans As SqlClient.SqlTransaction = Con.BeginTransaction
        Try

            Dim tblGLConfiguration As New DataTable
            objRegisterProducDAL = New RegisterProductDAL
            Dim strGLIDs As String = "SELECT config_name, config_value From tblGLConfiguration WHERE (config_name IN ('GL_ID', 'GL_ID1', 'GL_ID2','GL_ID3'))"
            sqlDAL = New SqlClient.SqlDataAdapter(strGLIDs, SQLHelper.CON_STR)
            ' The GL rows are read through a separate adapter on its own connection, not through
            ' Con or the transaction.
            sqlDAL.Fill(tblGLConfiguration)

            'for Centralized and Decentralized
            Dim strStoredMACAddress As String = "", strStoredMainServerMACAddress As String = "", strStoredMotherboardID As String = "", strSecondIGLID As String = ""
            If tblGLConfiguration.Rows.Count > 0 Then
                If tblGLConfiguration.Rows.Count = 1 Then
                    If Not tblGLConfiguration.Rows(0)("config_value").ToString = "" Then

                        strStoredMACAddress = (Utility.Utility.SymmetricEncryption.Decrypt(CType(tblGLConfiguration.Rows(0)("config_value"), String), "f"))
                    End If
                Else
                    If Not tblGLConfiguration.Rows(0)("config_value").ToString = "" Then

                        strStoredMACAddress = (Utility.Utility.SymmetricEncryption.Decrypt(CType(tblGLConfiguration.Rows(0)("config_value"), String), "f"))
                    End If
                    If Not tblGLConfiguration.Rows(1)("config_value").ToString = "" Then
                        strStoredMainServerMACAddress = (Utility.Utility.SymmetricEncryption.Decrypt(CType(tblGLConfiguration.Rows(1)("config_value"), String), "f"))
                    End If
                    If Not tblGLConfiguration.Rows(2)("config_value").ToString = "" Then
                        strStoredMotherboardID = (Utility.Utility.SymmetricEncryption.Decrypt(CType(tblGLConfiguration.Rows(2)("config_value"), String), "f"))
                    End If
                    If tblGLConfiguration.Rows.Count > 3 Then
                        If Not tblGLConfiguration.Rows(3) Is Nothing Then
                            ' The fourth value is kept as stored, without decryption. It is
                            ' compared later directly against the decrypted motherboard ID.
                            strSecondIGLID = CType(tblGLConfiguration.Rows(3)("config_value"), String)
                        End If
                    Else
                        strSecondIGLID = CType("", String)
                    End If
                End If

            Else
                Return False
            End If

            'For Decentralized
            Dim strCurrentMACAddress, strCurrentMainServerMACAddress, strCurrentMotherboardID, strMAC As String
            ' Trimming both sides keeps trailing spaces from storage or decryption from breaking
            ' the equality tests below.
            If strStoredMACAddress IsNot Nothing Then
                strStoredMACAddress = strStoredMACAddress.ToString.Trim
            End If
            If strStoredMainServerMACAddress IsNot Nothing Then
                strStoredMainServerMACAddress = strStoredMainServerMACAddress.ToString.Trim
            End If
            If strStoredMotherboardID IsNot Nothing Then
                strStoredMotherboardID = strStoredMotherboardID.ToString.Trim
            End If
            If strSecondIGLID IsNot Nothing Then
                strSecondIGLID = strSecondIGLID.ToString.Trim
            End If
            Dim arrMACAddress() As String = objRegisterProducDAL.GetMACAddress(strServerName)

            ' Only the first two addresses are used: index 0 is the current MAC and index 1 the
            ' main-server MAC. Colons become hyphens so "00:1A:2B" compares with a stored
            ' "00-1A-2B".
            For intCnt As Integer = 0 To arrMACAddress.Length - 1
                If intCnt > 1 Then
                    Exit For
                End If
                If intCnt = 0 Then
                    strCurrentMACAddress = Replace(arrMACAddress(intCnt), ":", "-")
                ElseIf intCnt = 1 Then
                    strCurrentMainServerMACAddress = Replace(arrMACAddress(intCnt), ":", "-")
                End If
            Next


            'For Centralized
            strCurrentMotherboardID = objRegisterProducDAL.GetMotherboardId
            ' When the first motherboard lookup comes back blank, the BIOS source is tried next.
            strCurrentMotherboardID = strCurrentMotherboardID.Trim()
            If strCurrentMotherboardID = "" Then
                strCurrentMotherboardID = objRegisterProducDAL.GetMotherboardIdFromBIOS()
            End If

            ' Trim of Nothing gives "" in Visual Basic, so an empty address array also triggers
            ' the remote lookup. That lookup resolves the server name through NameToAddress and
            ' fills strMAC with hyphen-separated octets.
            If Trim(strCurrentMACAddress) = "" Then
                objRegisterProducDAL.GetRemoteMACAddress(NameToAddress(strServerName), strMAC, "-")
                strCurrentMACAddress = strMAC
            End If
            'Trap Error
            If strCurrentMACAddress = "Error" And strCurrentMainServerMACAddress = "" And strCurrentMotherboardID = "" Then
                ' The check fails early only when the remote lookup reported "Error" and both
                ' other current values are empty. Otherwise the comparisons below decide.
                Return False
            End If

            ' Each IIf yields False when the stored side is empty, so blank stored values never
            ' match. Example: stored MAC "", stored motherboard "ABC" and current motherboard
            ' "ABC" pass through the third term alone.
            If IIf(strStoredMACAddress <> "", strCurrentMACAddress = strStoredMACAddress, False) Or
              IIf(strStoredMainServerMACAddress <> "", strCurrentMainServerMACAddress = strStoredMainServerMACAddress, False) Or
              IIf(strStoredMotherboardID <> "", strCurrentMotherboardID = strStoredMotherboardID, False) _
            Then
                Return True
            ElseIf IIf(strStoredMotherboardID <> "", (strSecondIGLID = strStoredMotherboardID), False) Then
                Return True
            End If

            Return False
        Catch ex As Exception

            SQLTrans.Rollback()
            Throw ex
        Finally
            sqlDAL = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Public entry to the host-to-address resolution. ValidateGLLicense uses it before a remote
    ''' MAC lookup.
    ''' </summary>
    Public Function NameToAddress(ByVal strName As String) As String
        Return NameToAddr(strName)
    End Function


    Private Function NameToAddr(ByVal strHost As String) As String

        ' Any runtime error jumps to the label at the end, so the function then returns Nothing
        ' instead of throwing.
        On Error GoTo NameToAddrError

        Dim lngIPHostEntry As Long

        Dim strFullIP As String

        lngIPHostEntry = RegisterProductDAL.getHostByName(strHost)

        ' A zero result from getHostByName means the host was not resolved. Exiting here returns
        ' Nothing.
        If lngIPHostEntry = 0 Then Exit Function

        strFullIP = Mid(strFullIP, 1, Len(strFullIP) - 1)

        Return strFullIP
NameToAddrError:

    End Function

    ''' <summary>
    ''' The check runs only when the decrypted integrated_with_gl value is "1"; any other value
    ''' returns True without a query.
    ''' </summary>
    Public Function ValidateIntegerationChange() As Boolean
        'this method is checking if all shops are intimated to be integerated with GL
        'before changing the value of integerated_with_gl in tblRCMSConfiguration
        Dim sqlDAL As SqlClient.SqlDataAdapter
        Try
            If Utility.Utility.SymmetricEncryption.Decrypt(GetSystemConfigurationValue("integrated_with_gl"), "f") = "1" Then
                Dim tblInteger As New DataTable(Utility.Utility.EnumHashTableKeyConstants.tblRCMSConfiguration.ToString)
                ' The subquery falls back to the current server time when integeration_date is
                ' null. With no integeration_date row at all, the comparison is never true, no
                ' rows come back, and the method returns True.
                Dim strQuery As String = "select * from tblDefShopOpenBalance " & _
                " where dated>=(Select top 1 isnull(config_value,getdate()) from  tblRCMSConfiguration where config_name='integeration_date')"

                sqlDAL = New SqlClient.SqlDataAdapter(strQuery, SQLHelper.CON_STR)
                sqlDAL.Fill(tblInteger)
                If tblInteger.Rows.Count > 0 Then
                    'FOUND SHOPS WHICH ARE NOT YET INTEGERATED
                    Return False
                Else
                    'ALL SHOPS ARE ARE INTIMATED TO BE INTEGERATED WITH GL
                    Return True
                End If
            Else
                Return True
            End If


        Catch sqlexp As SqlClient.SqlException
            Throw sqlexp
        Catch ex As Exception
            Throw ex
        Finally
            sqlDAL = Nothing
        End Try
    End Function

    ''' <summary>
    ''' A null config_value is replaced by the server's current time. The string is then converted
    ''' with CType using the current culture.
    ''' </summary>
    Public Function getIntegerationDate() As DateTime

        Dim da As SqlDataAdapter
        Try


            Dim str As String
            str = "select top 1 isnull(config_value,getdate()) as  config_value from tblRCMSConfiguration where config_name='integeration_date'"
            da = New SqlDataAdapter(str, SQLHelper.CON_STR)
            Dim dt As New DataTable


            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                ' When no integeration_date row exists, the function ends without a Return, so
                ' callers receive the default DateTime (DateTime.MinValue).
                Return CType(dt.Rows(0)("config_value").ToString, DateTime)
            End If


        Catch sqlexp As SqlClient.SqlException
            Throw sqlexp
        Finally
            da = Nothing
        End Try

    End Function

    ''' <summary>
    ''' One-time migration of the three GL IDs from DecryptWithALP to SymmetricEncryption. Progress
    ''' lines are appended to strMessageLog, which is the caller's view of the outcome. If the
    ''' IsEncryptionUpdated flag already reads "True", the log is cleared and the method exits at
    ''' once.
    ''' </summary>
    Public Function ChangeEncryption(ByRef strMessageLog As String) As Boolean

        Dim Con As SqlClient.SqlConnection = New SqlClient.SqlConnection(SQLHelper.CON_STR)
        Con.Open()
        Dim SQLTrans As SqlClient.SqlTransaction = Con.BeginTransaction
        Try

            Dim tblGLSetting As DataTable
            Dim strMainID, strCenShopID1, strCenShopID2, strQuery, strEncryptionFlag As String
            Dim intRes As Integer
            strQuery = "SELECT config_value FROM tblGlConfiguration WHERE config_name = 'IsEncryptionUpdated'"
            ' The flag is read on the same transaction that later inserts it.
            strEncryptionFlag = SQLHelper.ExecuteScaler(SQLTrans, System.Data.CommandType.Text, strQuery, Nothing)
            If strEncryptionFlag = "True" Then
                strMessageLog = ""
                Exit Function
            Else
                strMessageLog = strMessageLog + "Changing encryption for GL IDs ..." & vbNewLine
            End If

            'to get all GL IDs
            strQuery = "SELECT * From tblGlConfiguration WHERE (config_name IN ('GL_ID', 'GL_ID1', 'GL_ID2'))"
            tblGLSetting = New DataTable
            Dim ObjDALReports As New DALReports
            ' Rows are taken by position as GL_ID, GL_ID1 and GL_ID2, matching the UPDATE
            ' statements below. Fewer than three rows raise an index error, which takes the
            ' rollback path.
            tblGLSetting = ObjDALReports.GetDataTable(strQuery, SQLTrans, CommandType.Text)
            strMainID = Utility.Utility.DecryptWithALP(tblGLSetting.Rows(0)("config_value").ToString)
            strCenShopID1 = Utility.Utility.DecryptWithALP(tblGLSetting.Rows(1)("config_value").ToString)
            strCenShopID2 = Utility.Utility.DecryptWithALP(tblGLSetting.Rows(2)("config_value").ToString)


            'encrypt
            If strMainID <> "" Then
                ' An ID that decrypts to "" is skipped, and its stored value is left unchanged.
                strMainID = Utility.Utility.SymmetricEncryption.Encrypt(strMainID, "f")
                strQuery = "UPDATE tblGlConfiguration SET  config_value = @config_value WHERE config_name = 'GL_ID'"
                SQLHelper.ExecuteNonQuery(SQLTrans, CommandType.Text, strQuery, New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@config_value", strMainID)}, intRes)
                ' intRes is read after the call as the number of rows the UPDATE affected; zero is
                ' logged as "Configuration value not found".
                If intRes > 0 Then
                    strMessageLog = strMessageLog + "GL_ID updated successfully" + vbNewLine
                Else
                    strMessageLog = strMessageLog + "Configuration value not found" + vbNewLine
                End If
            End If

            If strCenShopID1 <> "" Then
                strCenShopID1 = Utility.Utility.SymmetricEncryption.Encrypt(strCenShopID1, "f")
                strQuery = "UPDATE tblGlConfiguration SET  config_value = @config_value WHERE config_name = 'GL_ID1'"
                SQLHelper.ExecuteNonQuery(SQLTrans, CommandType.Text, strQuery, New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@config_value", strCenShopID1)}, intRes)
                If intRes > 0 Then
                    strMessageLog = strMessageLog + "GL_ID1 updated successfully" + vbNewLine
                Else
                    strMessageLog = strMessageLog + "Configuration value not found" + vbNewLine
                End If
            End If

            If strCenShopID2 <> "" Then
                strCenShopID2 = Utility.Utility.SymmetricEncryption.Encrypt(strCenShopID2, "f")
                strQuery = "UPDATE tblGlConfiguration SET  config_value = @config_value WHERE config_name = 'GL_ID2'"
                SQLHelper.ExecuteNonQuery(SQLTrans, CommandType.Text, strQuery, New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@config_value", strCenShopID2)}, intRes)
                If intRes > 0 Then
                    strMessageLog = strMessageLog + "GL_ID2 updated successfully" + vbNewLine
                Else
                    strMessageLog = strMessageLog + "Configuration value not found" + vbNewLine
                End If
            End If

            strMessageLog = strMessageLog + "Password encrytpion changed successfully" & vbNewLine
            ' Inserting the flag row with config_no 24 is what makes a later call skip the
            ' migration. It commits together with the three updates, so a failed run leaves
            ' neither the new values nor the flag.
            strQuery = "INSERT INTO tblGlConfiguration (config_no, config_name, config_value) " & _
                  " VALUES (24,'IsEncryptionUpdated','True') "
            SQLHelper.ExecuteNonQuery(SQLTrans, CommandType.Text, strQuery, Nothing, intRes)
            SQLTrans.Commit()
        Catch ex As Exception
            ' On any failure every update in this run is undone, and "Conversion aborted." is
            ' appended before the exception is rethrown.
            SQLTrans.Rollback()
            strMessageLog = strMessageLog + "Conversion aborted."
            Throw ex
        End Try

    End Function

End Class
