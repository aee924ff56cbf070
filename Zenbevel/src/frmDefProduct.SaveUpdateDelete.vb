' Runs the product form's Save, Update and Delete commands, choosing the action from
' TabProduct.SelectedIndex. Most branches follow the same order: IsValidate with a data mode and a
' check key, an optional Yes/No confirmation, a DAL call, then a reload and reselection of the
' affected grid. The methods share form state that must be set before they are called: objProduct,
' objProductPrice, objProductAssembly, mobjModel, strImageFileName, CheckDelePic and mPKId.
' Helpers also reset the size and combination grids, recount their ticked rows and load the
' barcode label template.
Imports System.Collections.Generic
Imports System.Data.SqlClient

Partial Public Class frmDefProduct
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Declarations"

#End Region

#Region "IGeneral"

    ''' <summary>
    ''' Tab 0 saves the product, tab 1 saves a price, tab 3 saves the assembly and tab 4 passes
    ''' mobjModel to GRNDAL.Add. Any other tab index does nothing. No branch assigns the function's
    ''' result, so callers get the default False.
    ''' </summary>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Try
            ' Each tab has its own Try. Tab 0 sends errors other than duplicates to the outer
            ' Catch, which rethrows them. The other tabs show the message and return normally.
            If TabProduct.SelectedIndex = 0 Then
                Try
                    If Me.IsValidate(EnumDataMode.Undefined, "") = True Then
                        Dim MsgResult As New System.Windows.Forms.DialogResult
                        MsgResult = DialogResult.Yes
                        ' When confirmations are switched off, MsgResult keeps the Yes set just
                        ' above, so the save goes ahead without asking.
                        If (gblnShowSaveConfirmationMessages) Then
                            MsgResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                        End If
                        If MsgResult = DialogResult.Yes Then
                            Me.Cursor = Cursors.WaitCursor
                            ' Files, caches and the grid are touched only after the database
                            ' insert returns True. A False result shows no message and changes
                            ' nothing on screen.
                            If (New DAL.ProductDAL).Add(objProduct) = True Then
                                ' The folder has to exist before CreateThumbnail writes into it.
                                ' CreateDirectory also creates any missing parent folders.
                                If (Not System.IO.Directory.Exists(Application.StartupPath & "\Images\Products")) Then
                                    System.IO.Directory.CreateDirectory(Application.StartupPath & "\Images\Products")
                                End If
                                ' A blank strImageFileName means no picture was chosen, so no
                                ' image file is written.
                                If (strImageFileName.Trim.Length > 0) Then
                                    ' The stored image is named after the product code plus the
                                    ' source file's extension, e.g. code A100 and C:\pics\shoe.png
                                    ' become Images\Products\A100.png; the path is joined with the
                                    ' system's separator, as GDI+ under Mono maps no backslashes.
                                    Dim NewImageFileName As String = UiCtrlProductCode1.txtProductCode.Text & System.IO.Path.GetExtension(strImageFileName)
                                    ' The first argument, 300, is passed as is. The output path is
                                    ' built from the product code typed on the form, so the code
                                    ' must be filled in by this point.
                                    CreateThumbnail(300, strImageFileName, IO.Path.Combine(Application.StartupPath, "Images", "Products", NewImageFileName))
                                End If
                                ' The value must equal the exact string "True". Any other value,
                                ' including "true" or an empty value, leaves the product and SKU
                                ' lookup lists as they were until the next refresh.
                                If Utility.GetSystemConfigurationValue("Refresh Product Collection") = "True" Then
                                    ModUtlGlobalFunctions.AddProductListToHashTable()
                                    ModUtlGlobalFunctions.AddSKUListToHashTable()
                                End If
                                ' The grid is reloaded before the search below, so the new
                                ' product's row is there to be found.
                                GetAllRecords("")
                                ApplyGridSettings("AllProducts")
                                Dim intCount As Integer
                                ' Column 0 of each row is compared with objProduct.ProductID. If
                                ' no row matches, the grid keeps whatever row it had after the
                                ' reload.
                                For intCount = 0 To GrdAllRecords.RowCount - 1
                                    If GrdAllRecords.GetRow(intCount).Cells(0).Value = objProduct.ProductID Then
                                        GrdAllRecords.Row = intCount
                                        Exit For
                                    End If
                                Next
                                ' The selection handler is called directly with Nothing arguments,
                                ' so the detail controls show the row chosen by the loop.
                                GrdAllRecords_SelectionChanged(Nothing, Nothing)
                                ShowInformationMessage(GetMessageString("gMsgRecordSaveConfirm"))
                            End If
                            Me.Cursor = Cursors.Arrow
                        End If
                    End If
                Catch ex As Exception
                    ' Duplicate errors are recognised only by comparing the exception text with
                    ' the localised message strings. Each one moves the focus to the field at
                    ' fault, either the name or the product code. Any other error is rethrown.
                    If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                        ShowErrorMessage(ex.Message)
                        txtName.Focus()
                    ElseIf ex.Message = GetMessageString("gstrMsgDuplicateCode") Then
                        ShowErrorMessage(ex.Message)
                        UiCtrlProductCode1.Focus()
                    Else
                        Throw ex
                    End If
                Finally
                    ' Finally restores the arrow cursor even when an exception leaves the Try.
                    ' This covers the rethrown case, which skips the reset above.
                    Me.Cursor = Cursors.Arrow
                End Try
            ElseIf TabProduct.SelectedIndex = 1 Then
                Try
                    ' Price saves use the "BackEndSavePriceValidation" check key, while product
                    ' saves pass an empty key.
                    If Me.IsValidate(EnumDataMode.Undefined, "BackEndSavePriceValidation") = True Then
                        Dim MsgResult As New System.Windows.Forms.DialogResult
                        MsgResult = DialogResult.Yes
                        If (gblnShowSaveConfirmationMessages) Then
                            MsgResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                        End If
                        If MsgResult = DialogResult.Yes Then
                            Me.Cursor = Cursors.WaitCursor
                            ' ModifyPrice serves Save, Update and Delete. The Action string set on
                            ' objProductPrice tells it which one to perform ("Save", "Update" or
                            ' "Delete").
                            Me.objProductPrice.Action = "Save"
                            If (New DAL.ProductDAL).ModifyPrice(Me.objProductPrice) = True Then
                                GetAllRecords("ProductPrice")
                                ApplyGridSettings("ProductPrice")
                                ' After a price is added, the grid is reloaded and the entry
                                ' controls are reset rather than selecting the new row.
                                ReSetControls("")
                                ShowInformationMessage(GetMessageString("gMsgRecordSaveConfirm"))
                            End If
                            Me.Cursor = Cursors.Arrow
                        End If
                    End If
                Catch ex As Exception
                    ShowErrorMessage(ex.Message)
                Finally
                    Me.Cursor = Cursors.Arrow
                End Try
            ElseIf TabProduct.SelectedIndex = 3 Then
                Try
                    If Me.IsValidate(EnumDataMode.Undefined, "") = True Then
                        Dim MsgResult As New System.Windows.Forms.DialogResult
                        MsgResult = DialogResult.Yes
                        If (gblnShowSaveConfirmationMessages) Then
                            MsgResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                        End If
                        If MsgResult = DialogResult.Yes Then
                            ' SaveAssembly receives objProductAssembly as already built. The grid
                            ' is then rebuilt from the database for the product in
                            ' txtAssemblyProduct, so it shows the stored result, not the edited
                            ' rows.
                            If (New DAL.ProductDAL).SaveAssembly(objProductAssembly) = True Then
                                Dim mDtAssembly As DataTable
                                Dim mobjProductdal As New DAL.ProductDAL
                                mDtAssembly = mobjProductdal.GetAssembly(txtAssemblyProduct.ProductItemID)
                                If mDtAssembly.Rows.Count > 0 Then
                                    ' The Delete column's text comes from the data dictionary
                                    ' entry for btnGridDelete, in the column named by
                                    ' gstrSystemLanguage. objFilterData(0) needs at least one
                                    ' matching entry. With none, the indexer throws and the Catch
                                    ' below shows the error.
                                    Dim objFilterData As DataView = Utility.GetFilterDataFromDataTable(Utility.gObjMyAppHashTable.Item(EnumHashTableKeyConstants.DataDictionary.ToString), "[Control Type] = 'DataDictionary' AND [Control Name] ='btnGridDelete'", "")
                                    For Each DataRow As DataRow In mDtAssembly.Rows
                                        ' The price query keeps only rows whose end_date is null,
                                        ' meaning the open-ended current price. The cost comes
                                        ' from Avg_Cost_Price on the product item. Each component
                                        ' row costs two queries.
                                        Dim dtRowPrice As DataRow = New DAL.DALReports().ReturnDataRow("select product_price from tblDefProductPrice where end_date is Null and product_item_id = " & CLng(DataRow("ProductItemID")) & " ", Nothing)
                                        Dim dtRowCost As DataRow = New DAL.DALReports().ReturnDataRow("select Avg_Cost_Price from tblproductitem where  product_item_id = " & CLng(DataRow("ProductItemID")) & " ", Nothing)
                                        ' A missing price or cost row leaves those columns as
                                        ' GetAssembly returned them. When a row is found, the net
                                        ' amount is Qty times the unit figure, for example Qty 3
                                        ' at 12.50 gives 37.50.
                                        If Not dtRowPrice Is Nothing Then
                                            DataRow("Retail Price") = dtRowPrice(0)
                                            DataRow("Net Retail Amount") = DataRow("Qty") * (dtRowPrice(0))
                                        End If
                                        If Not dtRowCost Is Nothing Then
                                            DataRow("Cost Price") = dtRowCost(0)
                                            DataRow("Net Cost Amount") = DataRow("Qty") * (dtRowCost(0))
                                        End If
                                        DataRow("Delete") = objFilterData(0)(gstrSystemLanguage).ToString
                                    Next
                                    Me.grdAssembly.DataSource = mDtAssembly
                                    Me.grdAssembly.RetrieveStructure()
                                    ApplyGridSettings("Assembly")
                                    ApplySecurity(EnumDataMode.Edit, "")
                                    ' AcceptChanges marks the filled-in prices and captions as
                                    ' Unchanged, so they do not count as pending edits of the
                                    ' bound table.
                                    mDtAssembly.AcceptChanges()
                                Else
                                    ' An empty assembly sets the security state to Undefined
                                    ' instead of Edit.
                                    ApplySecurity(EnumDataMode.Undefined, "")
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ShowErrorMessage(ex.Message)
                End Try
            ElseIf TabProduct.SelectedIndex = 4 Then
                Try
                    If Me.IsValidate(EnumDataMode.Undefined, "") = True Then
                        Dim MsgResult As New System.Windows.Forms.DialogResult
                        MsgResult = DialogResult.Yes
                        If (gblnShowSaveConfirmationMessages) Then
                            MsgResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), MessageBoxDefaultButton.Button1)
                        End If
                        If MsgResult = DialogResult.Yes Then
                            ' Unlike the other tabs, the tab-4 save does not change the cursor or
                            ' reload any grid. It only reports success.
                            If (New DAL.GRNDAL).Add(mobjModel) = True Then
                                ShowInformationMessage(GetMessageString("gMsgRecordSaveConfirm"))
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ShowErrorMessage(ex.Message)
                End Try
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Update mirrors Save for tabs 0, 1 and 3 but validates in Edit mode and confirms with the
    ''' update message. Tab 4 has no update path, and every branch here shows errors instead of
    ''' rethrowing them.
    ''' </summary>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try
            If TabProduct.SelectedIndex = 0 Then
                Try
                    If Me.IsValidate(EnumDataMode.Edit, "") = True Then
                        Dim MsgResult As New System.Windows.Forms.DialogResult
                        MsgResult = DialogResult.Yes
                        If (gblnShowSaveConfirmationMessages) Then
                            MsgResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                        End If
                        If MsgResult = DialogResult.Yes Then
                            Me.Cursor = Cursors.WaitCursor

                            If (Not System.IO.Directory.Exists(Application.StartupPath & "\Images\Products")) Then
                                System.IO.Directory.CreateDirectory(Application.StartupPath & "\Images\Products")
                            End If
                            Dim strOldPicPath As String = ""
                            ' When CheckDelePic is set, column 49 of the current product row is
                            ' treated as the stored image file name. If it is non-empty, its path
                            ' is kept for deletion and the image data on objProduct is cleared, so
                            ' the update removes the picture from the record.
                            If CheckDelePic = True AndAlso GrdAllRecords.GetValue(49) IsNot Nothing Then
                                If GrdAllRecords.GetValue(49).ToString.Trim.Length > 0 Then
                                    strOldPicPath = Convert.ToString(Application.StartupPath & "\Images\Products\") & GrdAllRecords.GetValue(49).ToString
                                    pbProductImage.ImageLocation = Application.StartupPath & "\Images\noImageAvailable.jpg"
                                    objProduct.ProductThumbnail = Nothing
                                    objProduct.ProductPic = Nothing
                                Else
                                    pbProductImage.ImageLocation = Application.StartupPath & "\Images\noImageAvailable.jpg"
                                    strImageFileName = ""
                                End If
                            End If

                            If (New DAL.ProductDAL).Update(objProduct) = True Then
                                ' The old file is deleted only after the database update succeeds,
                                ' so a failed update leaves the previous picture on disk.
                                If strOldPicPath.Length > 0 Then System.IO.File.Delete(strOldPicPath)
                                If strImageFileName.Length > 0 Then
                                    ' A chosen file without an extension is ignored, since the
                                    ' stored name would be just the product code.
                                    If System.IO.Path.GetExtension(strImageFileName) <> "" Then
                                        Dim NewImageFileName As String = UiCtrlProductCode1.txtProductCode.Text & System.IO.Path.GetExtension(strImageFileName)
                                        ' The thumbnail is skipped when the chosen path string is
                                        ' the same as the target path built here. For example, an
                                        ' unchanged picture that already points at
                                        ' Images\Products\A100.jpg is not copied onto itself.
                                        If strImageFileName <> Application.StartupPath & "\images\Products\" & NewImageFileName Then
                                            CreateThumbnail(300, strImageFileName, IO.Path.Combine(Application.StartupPath, "Images", "Products", NewImageFileName))
                                        End If
                                    End If
                                    ' The chosen file name is cleared after the update, so a later
                                    ' update does not write the thumbnail again unless a new
                                    ' picture is picked.
                                    strImageFileName = ""
                                End If

                                If Utility.GetSystemConfigurationValue("Refresh Product Collection") = "True" Then
                                    ModUtlGlobalFunctions.AddProductListToHashTable()
                                    ModUtlGlobalFunctions.AddSKUListToHashTable()
                                End If
                                ' The selection is restored by row position after the reload, not
                                ' by ProductID. If the reload changes the row order, a different
                                ' product may become current.
                                Dim intCount As Integer = Me.GrdAllRecords.Row
                                GetAllRecords("")

                                ApplySecurity(EnumDataMode.Edit, 0)
                                Me.GrdAllRecords.Row = intCount
                                GrdAllRecords_SelectionChanged(Nothing, Nothing)
                                ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                            End If
                            Me.Cursor = Cursors.Arrow
                        End If
                    End If
                Catch ex As Exception
                    ShowErrorMessage(ex.Message)
                Finally
                    Me.Cursor = Cursors.Arrow
                End Try
            ElseIf TabProduct.SelectedIndex = 1 Then
                Try
                    If Me.IsValidate(EnumDataMode.Edit, "BackEndSavePriceValidation") = True Then
                        Dim MsgResult As New System.Windows.Forms.DialogResult
                        MsgResult = DialogResult.Yes
                        If (gblnShowSaveConfirmationMessages) Then
                            MsgResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                        End If
                        If MsgResult = DialogResult.Yes Then
                            Me.Cursor = Cursors.WaitCursor
                            ' The price is then reselected by ProductPriceID. If no row matches,
                            ' the grid keeps whatever row it had after the reload.
                            Me.objProductPrice.Action = "Update"
                            If (New DAL.ProductDAL).ModifyPrice(Me.objProductPrice) = True Then
                                GetAllRecords("ProductPrice")
                                ApplySecurity(EnumDataMode.Edit, 1)

                                'Select the current object from the grid
                                Dim intCount As Short
                                For intCount = 0 To grdProductPrice.RowCount - 1
                                    If grdProductPrice.GetRow(intCount).Cells(0).Value = Me.objProductPrice.ProductPriceID Then
                                        Me.grdProductPrice.Row = intCount
                                        Exit For
                                    End If
                                Next
                                grdProductPrice_SelectionChanged(Nothing, Nothing)
                                ShowInformationMessage(GetMessageString("gstrMsgAfterUpdate"))
                            End If
                            Me.Cursor = Cursors.Arrow
                        End If
                    End If
                Catch ex As Exception
                    ShowErrorMessage(ex.Message)
                Finally
                    Me.Cursor = Cursors.Arrow
                End Try
            ElseIf TabProduct.SelectedIndex = 3 Then
                Try
                    If Me.IsValidate(EnumDataMode.Edit, "") = True Then
                        Dim MsgResult As New System.Windows.Forms.DialogResult
                        MsgResult = DialogResult.Yes
                        If (gblnShowSaveConfirmationMessages) Then
                            MsgResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), MessageBoxDefaultButton.Button1)
                        End If
                        If MsgResult = DialogResult.Yes Then
                            If (New DAL.ProductDAL).SaveAssembly(objProductAssembly) = True Then
                                Dim mDtAssembly As DataTable
                                Dim mobjProductdal As New DAL.ProductDAL
                                mDtAssembly = mobjProductdal.GetAssembly(txtAssemblyProduct.ProductItemID)
                                If mDtAssembly.Rows.Count > 0 Then
                                    Dim objFilterData As DataView = Utility.GetFilterDataFromDataTable(Utility.gObjMyAppHashTable.Item(EnumHashTableKeyConstants.DataDictionary.ToString), "[Control Type] = 'DataDictionary' AND [Control Name] ='btnGridDelete'", "")
                                    For Each DataRow As DataRow In mDtAssembly.Rows
                                        Dim dtRowPrice As DataRow = New DAL.DALReports().ReturnDataRow("select product_price from tblDefProductPrice where end_date is Null and product_item_id = " & CLng(DataRow("ProductItemID")) & " ", Nothing)
                                        Dim dtRowCost As DataRow = New DAL.DALReports().ReturnDataRow("select Avg_Cost_Price from tblproductitem where  product_item_id = " & CLng(DataRow("ProductItemID")) & " ", Nothing)
                                        If Not dtRowPrice Is Nothing Then
                                            DataRow("Retail Price") = dtRowPrice(0)
                                            DataRow("Net Retail Amount") = DataRow("Qty") * (dtRowPrice(0))
                                        End If
                                        If Not dtRowCost Is Nothing Then
                                            DataRow("Cost Price") = dtRowCost(0)
                                            DataRow("Net Cost Amount") = DataRow("Qty") * (dtRowCost(0))
                                        End If
                                        DataRow("Delete") = objFilterData(0)(gstrSystemLanguage).ToString
                                    Next
                                    Me.grdAssembly.DataSource = mDtAssembly
                                    Me.grdAssembly.RetrieveStructure()
                                    ApplyGridSettings("Assembly")
                                    ApplySecurity(EnumDataMode.Edit, "")
                                    mDtAssembly.AcceptChanges()
                                    ' The tab-3 update also clears dtAssembly and refreshes the
                                    ' product detail view by calling
                                    ' GrdAllRecords_SelectionChanged with real sender and event
                                    ' arguments. The tab-3 save does neither.
                                    dtAssembly = Nothing
                                    Me.GrdAllRecords_SelectionChanged(Me.GrdAllRecords, New System.EventArgs)
                                Else
                                    ApplySecurity(EnumDataMode.Undefined, "")
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ShowErrorMessage(ex.Message)
                End Try
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Every Delete branch asks for confirmation, whatever gblnShowSaveConfirmationMessages says,
    ''' and the dialog's default button is the second one, so a stray Enter press does not delete.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try
            ' Tab 5 deletes the product exactly as tab 0 does. Or evaluates both comparisons,
            ' which is harmless here.
            If TabProduct.SelectedIndex = 0 Or _
            TabProduct.SelectedIndex = 5 Then
                Try
                    If Me.IsValidate(EnumDataMode.Delete, "BackEndDeleteValidation") = True Then
                        Dim MsgResult As New System.Windows.Forms.DialogResult
                        MsgResult = DialogResult.Yes
                        MsgResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)

                        If MsgResult = DialogResult.Yes Then
                            If (New DAL.ProductDAL).Deleted(objProduct) = True Then

                                Dim currentCount As Integer = Me.GrdAllRecords.Row

                                ' After a delete, the product and SKU lookup lists are always
                                ' rebuilt, with no check of the "Refresh Product Collection"
                                ' setting that Save and Update use.
                                ModUtlGlobalFunctions.AddProductListToHashTable()
                                ModUtlGlobalFunctions.AddSKUListToHashTable()
                                ' The handler is detached before the reload and the New-button
                                ' call, so neither raises it. It is then invoked once, directly.
                                RemoveHandler GrdAllRecords.SelectionChanged, AddressOf GrdAllRecords_SelectionChanged
                                GetAllRecords("")
                                ApplyGridSettings("AllProducts")
                                btnSave_Click(btnNew, Nothing)

                                GrdAllRecords_SelectionChanged(Nothing, Nothing)
                                ShowInformationMessage(GetMessageString("gMsgRecordDelete"))
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ShowErrorMessage(ex.Message)
                End Try

            ElseIf TabProduct.SelectedIndex = 1 Then
                ' The price delete has no inner Try, so its errors reach the outer Catch and are
                ' rethrown to the caller.
                If Me.IsValidate(EnumDataMode.Delete, "BackEndDeletePriceValidation") = True Then
                    Dim MsgResult As New System.Windows.Forms.DialogResult
                    MsgResult = DialogResult.Yes
                    MsgResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)

                    If MsgResult = DialogResult.Yes Then
                        objProductPrice.Action = "Delete"
                        If (New DAL.ProductDAL).ModifyPrice(Me.objProductPrice) = True Then
                            Dim currentCount As Integer = Me.grdProductPrice.Row
                            GetAllRecords("ProductPrice")
                            ApplyGridSettings("ProductPrice")
                            grdProductPrice_SelectionChanged(Nothing, Nothing)
                            ' The old row position is clamped to the shrunken grid. Deleting row 4
                            ' of 5 leaves 4 rows, so row 3 is selected. When no rows remain, the
                            ' limit is -1 and no row is set.
                            If currentCount > Me.grdProductPrice.RowCount - 1 Then currentCount = Me.grdProductPrice.RowCount - 1
                            If currentCount >= 0 Then Me.grdProductPrice.Row = currentCount
                            ShowInformationMessage(GetMessageString("gMsgRecordDelete"))
                        End If
                    End If
                End If
            ElseIf TabProduct.SelectedIndex = 3 Then
                Dim objDAL As New DAL.ProductDAL
                ' If CanChangeProductType returns False for mPKId, the whole assembly delete is
                ' refused before any confirmation is shown.
                If objDAL.CanChangeProductType(mPKId) = False Then
                    ShowValidationMessage(GetMessageString("gMsgPrdTypeValidation"))
                    Delete = False
                    Exit Function
                End If
                Dim MsgResult As New System.Windows.Forms.DialogResult
                MsgResult = DialogResult.Yes
                MsgResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), MessageBoxDefaultButton.Button2)
                If MsgResult = DialogResult.Yes Then
                    ' Only ProductIDAssembly is set on the new ProductAssembly, so DeleteAssembly
                    ' is keyed on the product, not on a single component row.
                    Dim objAssembly As New Model.ProductAssembly
                    objAssembly.ProductIDAssembly = mPKId
                    If (New DAL.ProductDAL).DeleteAssembly(objAssembly) = True Then
                        ReSetControls("")
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub FillGrids()
        Try

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region

#Region "Function"
    ''' <summary>
    ''' Counts the rows whose first cell is checked and shows "[checked/total]" in the matching
    ''' label, e.g. 3 of 10 sizes gives "[3/10]". An unknown grid name changes nothing, and the
    ''' count starts from zero on every call.
    ''' </summary>
    ''' <summary>
    ''' Gives a new product the line item's size and colour lists unticked, in their sort order,
    ''' and drops the removals listed for the product shown before.
    ''' </summary>
    Private Sub ClearGrids()
        ' The lists of pending size and combination removals are emptied, so no ids from the
        ' previous product carry over.
        strDeleteSizeIds = ""
        strDeleteCombinationIds = ""
        Me.FillCombos("Size")
        Me.FillCombos("Combination")
        ' UpdateTotals must run after FillCombos so the labels count the rows just loaded. It
        ' matches on the grid's Name, which must equal one of its Case strings.
        Me.UpdateTotals(grdSizes.Name)
        Me.UpdateTotals(grdCombinations.Name)
    End Sub

    ''' <summary>
    ''' Loads the active barcode label template (tblTemplateProductBarcode) into objProductBarcode
    ''' for the labels tab: its row count bounds the label range and its picture is shown. With no
    ''' active template the tab keeps blank settings.
    ''' </summary>
    Private Sub SetBarcodeSettings()
        Try
            ' objProductBarcode is replaced before the labels are set. Any failure here, including
            ' one after some labels were already written, leaves a new blank ProductBarcode.
            objProductBarcode = New DAL.ProductDAL().GetProductBarcode()
            lblTotalRows.Text = "Total Rows: " & objProductBarcode.NoOfRows
            ' The label range runs from 1 to the template's row count. A 10-row template shows
            ' "Total Rows: 10" and the range 1 to 10.
            txtRowFrom.Text = 1
            txtRowTo.Text = objProductBarcode.NoOfRows
            ' The preview is set only when the template's image exists under the Images folder.
            ' Otherwise the picture box keeps whatever it showed before.
            If IO.File.Exists(Application.StartupPath & "\Images\" & objProductBarcode.ImageName) Then
                pbBarcodeImage.ImageLocation = Application.StartupPath & "\Images\" & objProductBarcode.ImageName
            End If
        Catch ex As Exception
            objProductBarcode = New Model.ProductBarcode
        End Try
    End Sub

    Public Sub UpdateTotals(ByVal strGridName As String)
        Try
            Dim intCount As Integer
            ' intCtr is declared inside the method, so every call counts from zero.
            Dim intCtr As Integer = 0
            Select Case strGridName
                Case "grdSizes"
                    For intCount = 0 To grdSizes.RecordCount - 1
                        If grdSizes.GetRow(intCount).Cells(0).Value = True Then
                            intCtr = intCtr + 1
                        End If
                    Next
                    ' The denominator is the grid's RecordCount, so an empty grid shows "[0/0]".
                    Me.lblSizesCount.Text = "[" + CStr(intCtr) + "/" + CStr(grdSizes.RecordCount) + "]"
                Case "grdCombinations"
                    For intCount = 0 To grdCombinations.RecordCount - 1
                        ' A row counts only when its column-0 value compares equal to True.
                        ' Unticked or empty cells add nothing.
                        If grdCombinations.GetRow(intCount).Cells(0).Value = True Then
                            intCtr = intCtr + 1
                        End If
                    Next
                    Me.lblCombinationsCount.Text = "[" + CStr(intCtr) + "/" + CStr(grdCombinations.RecordCount) + "]"

                Case "grdProductSizes"
                    For intCount = 0 To grdProductSizes.RecordCount - 1
                        If grdProductSizes.GetRow(intCount).Cells(0).Value = True Then
                            intCtr = intCtr + 1
                        End If
                    Next
                    Me.lblProductSizesCount.Text = "[" + CStr(intCtr) + "/" + CStr(grdProductSizes.RecordCount) + "]"
                Case "grdProductCombinations"
                    For intCount = 0 To grdProductCombinations.RecordCount - 1
                        If grdProductCombinations.GetRow(intCount).Cells(0).Value = True Then
                            intCtr = intCtr + 1
                        End If
                    Next
                    Me.lblProductCombinationsCount.Text = "[" + CStr(intCtr) + "/" + CStr(grdProductCombinations.RecordCount) + "]"

            End Select
        Catch ex As Exception
            ' Errors are rethrown to the caller, for example ClearGrids, rather than shown here.
            Throw ex
        End Try
    End Sub

#End Region

#Region " Form Events "

    Private Sub frmDefProduct_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub
    Private Sub frmDefProduct_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

#End Region

End Class
