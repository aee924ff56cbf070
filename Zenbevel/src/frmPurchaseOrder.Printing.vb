' Fills the temporary report tables for printing the purchase order selected in grdAllRecords.
' proPOPrint first clears tblTempPOPic and, when the picture option is checked, refills it with
' one row per product of that order, adding thumbnail bytes when the image file exists. It then
' loads the supplier's details and the order's distinct sizes into up to 15 named slots. Next it
' walks the detail rows bound to grdDtlRecords, grouping consecutive rows by design prefix and
' article, and writes one tblTempPO row per group with a quantity per size slot and a group total.
' Every temp row carries the current user's POS code, and each run first deletes that code's
' earlier rows; funSqlParam builds the named parameters for the inserts.
Option Explicit On
Imports System
Imports System.IO
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports DAL
Imports Utility.Utility
Imports Utility.ModUtlGlobalDeclaration
Imports Utility.ModUtlMessages
Imports Utility.ModUtlGlobalFunctions

Partial Public Class frmPurchaseOrder
    Inherits System.Windows.Forms.Form

    '***********************************************************************************************************************************
    ' Name           : proPOPrint
    ' Arguements     : None
    ' Returns        : None
    ' Purpose        : Print Purchase Order
    ' Access/Scope   : Local to frmPurchaseOrder
    ' Type           : Sub
    '***********************************************************************************************************************************
    Private Sub proPOPrint()
        Dim ImagePath As String
        Dim sCheck As Boolean
        Dim dblTotalAmount As Double
        Dim strDesign As String
        Dim strArticle As String
        Dim NoOfSizes As Integer
        Dim dblFPPrice As Double
        Dim strQry As String
        ' The size arrays have 16 elements (0 to 15), but only indexes 0 to 14 are filled, bound
        ' and written, matching the 15 S1..S15 column pairs of tblTempPO.
        Dim dblAmount(15) As Double
        Dim intCount As Integer
        Dim strSZ As String
        Dim dblBPPrice As Double
        Dim dr As SqlDataReader
        Dim iNoOfSizes As Integer
        Dim dtSZNames As DataTable
        Dim strSizes(15) As String
        Dim ObjDALReports As New DALReports
        Dim stSupplierAddress As String, stField_Code As String
        Dim stSupplierNTN As String
        Dim stSupplierName As String, strMobile As String
        Dim stContactPerson As String
        Dim sProductPOSCode As String
        Dim iDesignCount As Integer
        Try
            ' Every temp row written below is tagged with this POS code, and the DELETE statements
            ' filter on it, so only rows tagged with the current user's code are replaced.
            sProductPOSCode = gObjUserInfo.POSCode

            strQry = "DELETE FROM tblTempPOPic Where pos_Code = @POSCode"
            Dim picDeleteParams(0) As SqlParameter
            picDeleteParams(0) = New SqlParameter("@POSCode", SqlDbType.NVarChar)
            ' If(x, "") turns a Nothing POS code into an empty string, so the parameter never
            ' carries Nothing.
            picDeleteParams(0).Value = If(sProductPOSCode, "")
            ObjDALReports.ExecuteQuery(strQry, "", picDeleteParams)

            ' Counts the distinct product codes in the selected order; the count is bound as
            ' @DesignCount on every tblTempPO row.
            strQry = "Select count(*) as Design From (SELECT DISTINCT  tblDefProducts.product_Code as Design" & _
                    " FROM tblProductItem INNER JOIN" & _
                   " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN" & _
                  " tblPurchaseOrderDetail ON tblProductItem.Product_Item_ID = tblPurchaseOrderDetail.product_item_id"

            ' The order id from column 1 of grdAllRecords is inlined through Val, so it is always
            ' numeric text; a non-numeric cell becomes 0.
            strQry = strQry & " Where (tblPurchaseOrderDetail.po_id = " & Val(grdAllRecords.GetValue(1).ToString()) & ")) as DT"

            ' The count query yields a single row; if it yielded none, iDesignCount would stay 0.
            Using iDR As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strQry, Nothing)
                If iDR.HasRows Then
                    Do While iDR.Read()
                        iDesignCount = Convert.ToInt32(iDR.Item("Design"))
                    Loop
                End If
            End Using
            ' Picture rows are written only when the picture option is checked; otherwise
            ' tblTempPOPic stays empty for this POS code after the delete above.
            If ChkProductPicture.Checked = True Then
                ' Checks for a trailing backslash so the Images\products\ folder is joined to the
                ' startup path without a doubled separator.
                If Strings.Right(Application.StartupPath, 1) = "\" Then
                    ImagePath = Application.StartupPath & "Images\products\"
                Else
                    ImagePath = Application.StartupPath & "\Images\products\"
                End If
                ' The server prefixes each thumbnail name with the folder passed as @ImagePath, so
                ' Pic comes back as a full file path; a NULL thumbnail name gives a NULL Pic.
                strQry = "SELECT DISTINCT  tblDefProducts.Product_number,  @ImagePath + tblDefProducts.Product_Thumbnail as Pic"

                strQry = strQry & " FROM tblProductItem INNER JOIN" & _
                  " tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN" & _
               " tblPurchaseOrderDetail ON tblProductItem.Product_Item_ID = tblPurchaseOrderDetail.product_item_id"

                strQry = strQry & " Where (tblPurchaseOrderDetail.po_id = " & Val(grdAllRecords.GetValue(1).ToString()) & ")"
                Dim imageParams(0) As SqlParameter
                imageParams(0) = New SqlParameter("@ImagePath", SqlDbType.NVarChar)
                imageParams(0).Value = ImagePath
                Using dr1 As SqlDataReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strQry, imageParams)

                    ' The in-memory table holds one row per product: the loaded Image, or DBNull
                    ' when no file was loaded, plus the product number.
                    Dim dt As New DataTable
                    Dim dcImage As DataColumn = New DataColumn("Pic", GetType(Image))
                    Dim dcProduct As DataColumn = New DataColumn("Product")
                    dt.Columns.Add(dcImage)
                    dt.Columns.Add(dcProduct)

                    If dr1.HasRows Then
                        Do While dr1.Read()
                            Dim row As DataRow
                            row = dt.NewRow()

                            ' IIf evaluates both branches, and a NULL path is replaced by 0 before
                            ' File.Exists; rows whose path is NULL or names no existing file keep
                            ' Pic as DBNull.
                            If File.Exists(IIf(IsDBNull(dr1.Item("Pic")) = True, 0, dr1.Item("Pic"))) Then
                                row("Pic") = Image.FromFile(dr1.Item("Pic").ToString())
                            End If
                            row("Product") = dr1.Item("Product_number")

                            dt.Rows.Add(row)
                        Loop
                    End If

                    ' Each product gets one tblTempPOPic row: rows with an image include the
                    ' picture bytes from BMPToBytes, and the rest insert only the product code and
                    ' POS code, so every product has a row.
                    For Each dRow As DataRow In dt.Rows
                        If Not (IsDBNull(dRow("Pic"))) Then
                            Dim params(2) As SqlParameter
                            params(0) = New SqlParameter("@Code", SqlDbType.Text)
                            params(1) = New SqlParameter("@Pic", SqlDbType.Image)
                            params(2) = New SqlParameter("@POSCode", SqlDbType.Text)
                            params(0).Value = dRow("Product")
                            params(1).Value = BMPToBytes(dRow("Pic"))
                            params(2).Value = sProductPOSCode
                            strQry = "INSERT INTO tblTempPOPic (Product_Code,Product_Pic,Pos_Code) VALUES(@Code,@Pic,@POSCode)"
                            ObjDALReports.ExecuteQuery(strQry, "", params)
                        Else
                            Dim params(1) As SqlParameter
                            params(0) = New SqlParameter("@Code", SqlDbType.Text)
                            params(1) = New SqlParameter("@POSCode", SqlDbType.Text)
                            params(0).Value = dRow("Product")
                            params(1).Value = sProductPOSCode
                            strQry = "INSERT INTO tblTempPOPic (Product_Code,Pos_Code) VALUES(@Code,@POSCode)"
                            ObjDALReports.ExecuteQuery(strQry, "", params)
                        End If
                    Next
                End Using
            End If

            ' The supplier id comes from column 5 of grdAllRecords. If several rows come back, the
            ' last one's values win; if none do, the strings stay Nothing and are bound as empty
            ' strings below.
            strQry = "SELECT     field_name, field_code, phone1, mobile, address, Contact_Person, Supplier_NTN "
            strQry = strQry & " FROM         tblDefSuppliers WHERE     (supplier_id = @SupplierID)"
            Dim supplierParams(0) As SqlParameter
            supplierParams(0) = New SqlParameter("@SupplierID", SqlDbType.NVarChar)
            supplierParams(0).Value = grdAllRecords.GetValue(5).ToString()
            dr = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strQry, supplierParams)
            Try
                If dr.HasRows Then
                    Do While dr.Read()
                        stField_Code = dr.Item("field_code").ToString()
                        stSupplierName = dr.Item("field_name").ToString()
                        ' strMobile takes phone1, not the mobile column, and is bound as @Mobile
                        ' into Contact_No.
                        strMobile = dr.Item("phone1").ToString()
                        stSupplierAddress = dr.Item("address").ToString()
                        stContactPerson = dr.Item("Contact_Person").ToString()
                        stSupplierNTN = dr.Item("Supplier_NTN").ToString()
                    Loop
                End If
            Finally
                ' The reader is disposed in Finally, so it is closed even when a field read
                ' throws.
                If Not dr Is Nothing Then
                    CType(dr, IDisposable).Dispose()
                End If
            End Try

            ' Unused slots keep the literal text Null and a zero quantity, and these values are
            ' still written to the size name and quantity columns.
            For intCount = 0 To 14
                strSizes(intCount) = "Null"
                dblAmount(intCount) = 0
            Next
            ' The distinct size names of the order, sorted by size code, decide which slot each
            ' size fills: the first sorted size goes to S1, the second to S2, and so on.
            strQry = "SELECT DISTINCT tblDefSizes.field_Name, tblDefSizes.field_code FROM          tblPurchaseOrderDetail INNER JOIN " _
                   & " tblProductItem ON tblPurchaseOrderDetail.product_item_id = tblProductItem.Product_Item_ID INNER JOIN" _
                   & "  tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id  WHERE     (tblPurchaseOrderDetail.po_id = " & Val(grdAllRecords.GetValue(1).ToString()) & " )  ORDER BY tblDefSizes.field_Code"

            dtSZNames = ObjDALReports.GetDataTable(strQry.ToString)
            If dtSZNames.Rows.Count <> 0 Then
                ' More than 12 sizes aborts the print with a message before tblTempPO is cleared,
                ' even though 15 slots exist; tblTempPOPic has already been rewritten at this
                ' point.
                If dtSZNames.Rows.Count > 12 Then
                    ShowErrorMessage(GetMessageString("gMsgInvalidSizesCntShdBeLess"))
                    Exit Sub
                Else
                    For intCount = 0 To dtSZNames.Rows.Count - 1
                        strSizes(intCount) = dtSZNames.Rows(intCount)(0).ToString
                    Next
                End If
            End If
            ' Clears this POS code's earlier tblTempPO rows; the inserts below add one row per
            ' design/article group.
            strQry = "DELETE FROM tblTempPO Where Pos_Code = @POSCode"
            Dim poDeleteParams(0) As SqlParameter
            poDeleteParams(0) = New SqlParameter("@POSCode", SqlDbType.NVarChar)
            poDeleteParams(0).Value = If(sProductPOSCode, "")
            ObjDALReports.ExecuteQuery(strQry, "", poDeleteParams)
            ' iNoOfSizes carries the show-price flag, 1 when chkProductPrice is checked and 0
            ' otherwise, and is bound as @IsShowPrice.
            If chkProductPrice.Checked Then
                iNoOfSizes = 1
            Else
                iNoOfSizes = 0
            End If
            dblTotalAmount = 0
            sCheck = False

            Dim strDateFormat As String = "yyyy/MM/dd"

            Dim strSupID As String = ""
            Dim objTempDataRow As DataRow
            ' Detail columns are read by position; by their use here, 2 is the product code, 4 the
            ' size, 5 the article, 7 the supplier article, 8 and 9 the prices, 10 the quantity and
            ' 11 the supplier id.
            Dim objDatatable As DataTable = grdDtlRecords.DataSource

            ' AcceptChanges commits pending edits on the grid's table and drops rows marked
            ' Deleted, so the loop and the IndexOf - 1 lookups see only live rows.
            objDatatable.AcceptChanges()

            Dim iCounter As Integer = 0
            For Each objTempDataRow In objDatatable.Rows

                Dim foundRow As DataView
                ' Looks up the supplier code for column 11 in the cached suppliers table; only
                ' strSupID is set from the result.
                foundRow = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.SuppliersKey.ToString()), "[Supplier ID] = " & objTempDataRow(11), "")

                If (Not foundRow Is Nothing) AndAlso foundRow.Count <> 0 Then
                    strSupID = foundRow(0).Item("Supplier Code").ToString()
                End If

                ' The first row seeds the current group; NoOfSizes receives product_code_length
                ' and serves as the prefix length of column 2 that identifies a design.
                If iCounter = 0 Then
                    NoOfSizes = Val(GetSystemConfigurationValue("product_code_length").ToString())
                    strDesign = Strings.Left((objTempDataRow(2).ToString()), NoOfSizes)
                    strArticle = objTempDataRow(5).ToString()
                End If
                iCounter = iCounter + 1

                sCheck = False
                ' A row continues the current group while its code prefix and article match, so
                ' grouping depends on adjacency. For example, with length 6, codes 100200A,
                ' 100200B and 100300A form two groups, and a later 100200C would start a third.
                If Strings.Left((objTempDataRow(2).ToString()), NoOfSizes) = strDesign And objTempDataRow(5).ToString() = strArticle Then
                    strDesign = Strings.Left((objTempDataRow(2).ToString()), NoOfSizes)
                    strArticle = objTempDataRow(5).ToString()
                    dblFPPrice = CDbl(objTempDataRow(9).ToString())
                    dblBPPrice = IIf(Val(objTempDataRow(8).ToString()) = 0, 0, objTempDataRow(8).ToString())
                    ' The row's quantity goes into the slot whose size name matches column 4. It
                    ' is assigned rather than added, while QtyTotal adds every row; for example,
                    ' sizes S, M and L with rows M=5 and L=3 give slots 0, 5, 3 and a total of 8.
                    ' A size with no slot counts only toward the total.
                    For intCount = 0 To 14
                        strSZ = objTempDataRow(4).ToString()
                        If Trim(strSizes(intCount)) = strSZ Then
                            dblAmount(intCount) = objTempDataRow(10).ToString()
                            Exit For
                        End If
                    Next
                    dblTotalAmount = dblTotalAmount + Val(objTempDataRow(10).ToString())
                Else

                    ' A prefix or article change closes the previous group; its values are read
                    ' from the row just before this one, which is the last row of that group.
                    strDesign = Strings.Left((objDatatable.Rows(objDatatable.Rows.IndexOf(objTempDataRow) - 1).Item(2)).ToString(), NoOfSizes)
                    strArticle = objDatatable.Rows(objDatatable.Rows.IndexOf(objTempDataRow) - 1).Item(5).ToString()

                    strQry = "INSERT INTO tblTempPO"
                    strQry = strQry & " (Po_Number, PO_date, Delivery_date, Destination_address,Supplier_Code, Supplier_Name, Supplier_NTN, Contact_Person, Supplier_address,Contact_No, Design, Article_Code,"
                    strQry = strQry & " Color_Name, Article_FP, Article_BP, s1_Name, S1, S2_Name, S2, S3_Name, S3, S4_Name, S4, S5_Name, S5, S6_Name, S6, S7_Name, S7, S8_Name,"
                    strQry = strQry & " S8, S9_Name, S9, S10_Name, S10, S11_Name, S11, S12_Name, S12, S13_Name, S13, S14_Name, S14, S15_Name ,S15 , QtyTotal, Payment_Terms,Supplier_Article,Product_Retail_Price,IsShowPrice,po_ref_no,pos_Code)"
                    ' Values bind by position, so @DesignCount fills Design, @Design fills
                    ' Article_Code, @Article fills Color_Name and the two prices fill Article_FP
                    ' and Article_BP; Payment_Terms receives an empty string.
                    strQry = strQry & " VALUES     (@PONo, @PODate, @DeliveryDate, @Address, @FieldCode, @SupplierName, @SupplierNTN, @ContactPerson, @SupplierAddress, @Mobile, @DesignCount,"
                    strQry = strQry & " @Design, @Article, @FPPrice, @BPPrice"
                    ' Appends 15 name/quantity parameter pairs, @S1_Name and @S1 through @S15_Name
                    ' and @S15, matching the S1..S15 column pairs.
                    For intCount = 0 To 14
                        strQry = strQry & ", @S" & (intCount + 1) & "_Name, @S" & (intCount + 1)
                    Next
                    strQry = strQry & ", @QtyTotal, '', @SupplierArticle, @RetailPrice, @IsShowPrice, @RefNo, @POSCode )"

                    Dim insertParams As New List(Of SqlParameter)
                    insertParams.Add(funSqlParam("@PONo", SqlDbType.NVarChar, txtPONo.Text))
                    ' Both dates are sent as yyyy-MM-dd text.
                    insertParams.Add(funSqlParam("@PODate", SqlDbType.NVarChar, dtpIssueDate.Value.ToString("yyyy-MM-dd")))
                    insertParams.Add(funSqlParam("@DeliveryDate", SqlDbType.NVarChar, dtpDeliveryDate.Value.ToString("yyyy-MM-dd")))
                    insertParams.Add(funSqlParam("@Address", SqlDbType.NVarChar, If(txtAddress.Text, "")))
                    insertParams.Add(funSqlParam("@FieldCode", SqlDbType.NVarChar, If(stField_Code, "")))
                    insertParams.Add(funSqlParam("@SupplierName", SqlDbType.NVarChar, If(stSupplierName, "")))
                    insertParams.Add(funSqlParam("@ContactPerson", SqlDbType.NVarChar, If(stContactPerson, "")))
                    insertParams.Add(funSqlParam("@SupplierNTN", SqlDbType.NVarChar, If(stSupplierNTN, "")))
                    insertParams.Add(funSqlParam("@SupplierAddress", SqlDbType.NVarChar, If(stSupplierAddress, "")))
                    insertParams.Add(funSqlParam("@Mobile", SqlDbType.NVarChar, If(strMobile, "")))
                    insertParams.Add(funSqlParam("@DesignCount", SqlDbType.Int, iDesignCount))
                    insertParams.Add(funSqlParam("@Design", SqlDbType.NVarChar, If(strDesign, "")))
                    insertParams.Add(funSqlParam("@Article", SqlDbType.NVarChar, If(strArticle, "")))
                    insertParams.Add(funSqlParam("@FPPrice", SqlDbType.Float, dblFPPrice))
                    insertParams.Add(funSqlParam("@BPPrice", SqlDbType.Float, dblBPPrice))
                    For intCount = 0 To 14
                        insertParams.Add(funSqlParam("@S" & (intCount + 1) & "_Name", SqlDbType.NVarChar, If(strSizes(intCount), "")))
                        insertParams.Add(funSqlParam("@S" & (intCount + 1), SqlDbType.Float, dblAmount(intCount)))
                    Next
                    insertParams.Add(funSqlParam("@QtyTotal", SqlDbType.Float, dblTotalAmount))
                    ' Supplier article and retail price come from the previous row, the last of
                    ' the closing group; RetailPrice uses the same column 8 as the BP price, and
                    ' Val turns non-numeric text into 0.
                    insertParams.Add(funSqlParam("@SupplierArticle", SqlDbType.NVarChar, objDatatable.Rows(objDatatable.Rows.IndexOf(objTempDataRow) - 1).Item(7).ToString()))
                    insertParams.Add(funSqlParam("@RetailPrice", SqlDbType.Float, Val(objDatatable.Rows(objDatatable.Rows.IndexOf(objTempDataRow) - 1).Item(8).ToString())))
                    insertParams.Add(funSqlParam("@IsShowPrice", SqlDbType.Int, iNoOfSizes))
                    insertParams.Add(funSqlParam("@RefNo", SqlDbType.NVarChar, If(txtRefNo.Text, "")))
                    insertParams.Add(funSqlParam("@POSCode", SqlDbType.NVarChar, If(sProductPOSCode, "")))
                    ObjDALReports.ExecuteQuery(strQry, "", insertParams.ToArray())

                    ' Starts the new group from the current row: all slots are zeroed, this row's
                    ' quantity is placed in its slot, and the total restarts at this row's
                    ' quantity.
                    strDesign = Strings.Left((objTempDataRow(2).ToString()), NoOfSizes)
                    strArticle = objTempDataRow(5).ToString()
                    dblFPPrice = objTempDataRow(9).ToString()
                    dblBPPrice = IIf(Val(objTempDataRow(8).ToString()) = 0, 0, objTempDataRow(8).ToString())
                    dblTotalAmount = 0

                    For intCount = 0 To 14
                        dblAmount(intCount) = 0
                    Next
                    For intCount = 0 To 14
                        strSZ = objTempDataRow(4).ToString()
                        If Trim(strSizes(intCount)) = strSZ Then
                            dblAmount(intCount) = objTempDataRow(10).ToString()
                            Exit For
                        End If
                    Next
                    dblTotalAmount = dblTotalAmount + Val(objTempDataRow(10).ToString())
                End If
            Next
            ' sCheck is never set to True, so this final insert always runs and writes the group
            ' still open after the loop, taking supplier article and retail price from the last
            ' detail row. It needs at least one detail row; otherwise Rows.Count - 1 is out of
            ' range and the Catch reports the error.
            If sCheck = False Then

                strQry = "INSERT INTO tblTempPO"
                strQry = strQry & " (Po_Number, PO_date, Delivery_date, Destination_address,Supplier_Code, Supplier_Name, Supplier_NTN, Contact_Person, Supplier_address,Contact_No, Design, Article_Code,"
                strQry = strQry & " Color_Name, Article_FP, Article_BP, s1_Name, S1, S2_Name, S2, S3_Name, S3, S4_Name, S4, S5_Name, S5, S6_Name, S6, S7_Name, S7, S8_Name,"
                strQry = strQry & " S8, S9_Name, S9, S10_Name, S10, S11_Name, S11, S12_Name, S12, S13_Name, S13, S14_Name, S14, S15_Name ,S15 , QtyTotal, Payment_Terms,Supplier_Article,Product_Retail_Price,IsShowPrice,po_ref_no,pos_Code)"
                strQry = strQry & " VALUES     (@PONo, @PODate, @DeliveryDate, @Address, @FieldCode, @SupplierName, @SupplierNTN, @ContactPerson, @SupplierAddress, @Mobile, @DesignCount,"
                strQry = strQry & " @Design, @Article, @FPPrice, @BPPrice"
                For intCount = 0 To 14
                    strQry = strQry & ", @S" & (intCount + 1) & "_Name, @S" & (intCount + 1)
                Next
                strQry = strQry & ", @QtyTotal, '', @SupplierArticle, @RetailPrice, @IsShowPrice, @RefNo, @POSCode )"

                Dim insertParams As New List(Of SqlParameter)
                insertParams.Add(funSqlParam("@PONo", SqlDbType.NVarChar, txtPONo.Text))
                insertParams.Add(funSqlParam("@PODate", SqlDbType.NVarChar, dtpIssueDate.Value.ToString("yyyy-MM-dd")))
                insertParams.Add(funSqlParam("@DeliveryDate", SqlDbType.NVarChar, dtpDeliveryDate.Value.ToString("yyyy-MM-dd")))
                insertParams.Add(funSqlParam("@Address", SqlDbType.NVarChar, If(txtAddress.Text, "")))
                insertParams.Add(funSqlParam("@FieldCode", SqlDbType.NVarChar, If(stField_Code, "")))
                insertParams.Add(funSqlParam("@SupplierName", SqlDbType.NVarChar, If(stSupplierName, "")))
                insertParams.Add(funSqlParam("@ContactPerson", SqlDbType.NVarChar, If(stContactPerson, "")))
                insertParams.Add(funSqlParam("@SupplierNTN", SqlDbType.NVarChar, If(stSupplierNTN, "")))
                insertParams.Add(funSqlParam("@SupplierAddress", SqlDbType.NVarChar, If(stSupplierAddress, "")))
                insertParams.Add(funSqlParam("@Mobile", SqlDbType.NVarChar, If(strMobile, "")))
                insertParams.Add(funSqlParam("@DesignCount", SqlDbType.Int, iDesignCount))
                insertParams.Add(funSqlParam("@Design", SqlDbType.NVarChar, If(strDesign, "")))
                insertParams.Add(funSqlParam("@Article", SqlDbType.NVarChar, If(strArticle, "")))
                insertParams.Add(funSqlParam("@FPPrice", SqlDbType.Float, dblFPPrice))
                insertParams.Add(funSqlParam("@BPPrice", SqlDbType.Float, dblBPPrice))
                For intCount = 0 To 14
                    insertParams.Add(funSqlParam("@S" & (intCount + 1) & "_Name", SqlDbType.NVarChar, If(strSizes(intCount), "")))
                    insertParams.Add(funSqlParam("@S" & (intCount + 1), SqlDbType.Float, dblAmount(intCount)))
                Next
                insertParams.Add(funSqlParam("@QtyTotal", SqlDbType.Float, dblTotalAmount))
                insertParams.Add(funSqlParam("@SupplierArticle", SqlDbType.NVarChar, objDatatable.Rows(objDatatable.Rows.Count - 1).Item(7).ToString()))
                insertParams.Add(funSqlParam("@RetailPrice", SqlDbType.Float, Val(objDatatable.Rows(objDatatable.Rows.Count - 1).Item(8).ToString())))
                insertParams.Add(funSqlParam("@IsShowPrice", SqlDbType.Int, iNoOfSizes))
                insertParams.Add(funSqlParam("@RefNo", SqlDbType.NVarChar, If(txtRefNo.Text, "")))
                insertParams.Add(funSqlParam("@POSCode", SqlDbType.NVarChar, If(sProductPOSCode, "")))
                ObjDALReports.ExecuteQuery(strQry, "", insertParams.ToArray())

            End If
        Catch ex As Exception
            ' Any database or conversion failure is shown as a message and the method returns;
            ' rows already inserted stay in the temp tables.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a parameter of the given name and SQL type and assigns the value as passed, so each
    ''' insert parameter is built in a single call.
    ''' </summary>
    Private Shared Function funSqlParam(ByVal name As String, ByVal type As SqlDbType, ByVal value As Object) As SqlParameter
        Dim param As New SqlParameter(name, type)
        param.Value = value
        Return param
    End Function

End Class
