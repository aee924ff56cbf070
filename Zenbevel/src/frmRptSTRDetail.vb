''' <summary>
''' Builds a filtered report of STR records and their item lines and shows it in a Janus GridEX
''' grid, either as an STR-wise master/detail layout or as a flat item-wise layout. On load the form
''' reads its security control list, sets up the product and shop selectors, fills the status combo
''' through procFillStatus and sets both date pickers to the server's current day. The Generate
''' button runs procShowResult, which validates the filters through IsValidate, builds the SQL text,
''' runs it through DALReports and binds the result. ApplyGridSettings and
''' chkProductDetail_CheckedChanged then format and hide grid columns purely by position, so they
''' depend on the column order of the queries, which the three Enum types mirror. The global
''' gstrSelectedAttribute is shared state: procShowResult sets or clears it and merges those
''' attribute columns into the item data, and ApplyGridSettings groups the grid by the same names.
''' </summary>
Public Class frmRptSTRDetail
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Implements IGeneral"

#Region "Constants"
#End Region

#Region "Procedures"
    ''' <summary>
    ''' Fills ddlSTRStatusFilter with the statuses whose Group_Type matches the user's group, plus a
    ''' leading placeholder row. procShowResult treats index 0 (the placeholder) as "any status" and
    ''' any other index as an exact match on the shown text, so the placeholder must stay at
    ''' position 0. Exceptions are rethrown to the caller; in this form that is the Load handler,
    ''' which shows them as a message.
    ''' </summary>
    Private Sub procFillStatus()
        Try
            Dim mdtblStatus As DataTable
            Dim mstrCondition As String
            Dim objSTRProcessDAL As New DAL.STRProcessDAL()

            ' Group types 1 and 2 get only the statuses with Group_Type 'Admin', and every other
            ' group type gets all statuses except those. The condition string carries its own
            ' WHERE and ORDER BY, so the list comes back sorted by sort_order and then by
            ' field_name.
            If gObjUserInfo.GroupInfo.GroupType = 2 Or gObjUserInfo.GroupInfo.GroupType = 1 Then
                mstrCondition = " WHERE Group_Type = 'Admin' ORDER BY sort_order, field_name "
                mdtblStatus = objSTRProcessDAL.GetStatusList(mstrCondition)
            Else
                mstrCondition = " WHERE Group_Type <> 'Admin' ORDER BY sort_order, field_name "
                mdtblStatus = objSTRProcessDAL.GetStatusList(mstrCondition)
            End If

            Dim dr As DataRow
            ' The placeholder is built from the returned table's own schema, with id 0 and
            ' gstrComboZeroIndexString as its text. It is inserted at position 0 so it sits above
            ' the sorted statuses.
            dr = mdtblStatus.NewRow()
            dr("STRStatus_id") = 0
            dr("field_name") = gstrComboZeroIndexString
            mdtblStatus.Rows.InsertAt(dr, 0)

            ' ValueMember and DisplayMember are set before DataSource so the combo binds to the
            ' right columns as soon as the data arrives.
            ddlSTRStatusFilter.ValueMember = "STRStatus_id"
            ddlSTRStatusFilter.DisplayMember = "field_name"
            ddlSTRStatusFilter.DataSource = mdtblStatus
            ' Selects the first real status by default instead of the placeholder. If the query
            ' returns no rows, the table holds only the placeholder, index 1 is out of range, and
            ' the resulting exception passes up through the Catch.
            ddlSTRStatusFilter.SelectedIndex = 1

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Runs the report: validates, optionally asks for product attributes, builds and runs one or
    ''' two SQL queries from the filter controls, binds the result to grdAllRecords and formats it.
    ''' Every query applies the same filters: status, the product selection's WhereString, an
    ''' optional range on issue, dispatch or receive date, the selected dispatch and receive shops,
    ''' and an optional master STR number range. Errors end the progress bar and are rethrown to
    ''' btnGenerateReport_Click. The Finally block restores the cursor and ends the progress bar on
    ''' every path, including the early exit after failed validation.
    ''' </summary>
    Private Sub procShowResult()

        Try
            Dim mobjStringBuilder As New System.Text.StringBuilder
            Dim DtSet As System.Data.DataSet
            Dim dtblResult As DataTable
            Dim dtblPItemWise As DataTable
            Dim dtblPresentation As DataTable

            ' IsValidate must run before any SQL is built. Besides checking the filters, it copies
            ' the From master STR number into an empty To box, and the range clause below reads
            ' that box. If IsValidate itself throws, it shows the error and returns False, so the
            ' report also stops here.
            If IsValidate() = False Then Exit Sub
            Me.Cursor = Cursors.WaitCursor

            ' When product grouping is requested, the modal attribute dialog runs first.
            ' Afterwards gstrSelectedAttribute decides both the attribute merge below and the
            ' grouping in ApplyGridSettings. Clearing it in the other branch stops a selection
            ' from an earlier run from being reused.
            If chkProductGroup.Checked Then
                Dim objAttributeSelection As New frmAttributeSelection
                objAttributeSelection.ShowInTaskbar = False
                ApplyStyleSheet(objAttributeSelection, Me.Name, "Form")
                objAttributeSelection.ShowDialog()
                objAttributeSelection.Dispose()
            Else
                gstrSelectedAttribute = ""
            End If

            ' The UI thread stays busy while the queries are built and run, so DoEvents lets the
            ' form repaint around the progress bar. The later DoEvents calls serve the same
            ' purpose.
            Application.DoEvents()
            ShowProgressBar("", Me)
            Application.DoEvents()

            Application.DoEvents()
            ' STR-wise mode builds a master query with one row per STR and a detail query with one
            ' row per item line, then links the two in a DataSet. Otherwise a single flat
            ' item-level query is shown.
            If optSTRWise.Checked = True Then
                ' STR wise

                mobjStringBuilder.AppendLine("SELECT DISTINCT tblSTRs.str_master_id [Master STR #],tblSTRs.str_id [STR ID],tblSTRs.str_number [STR #],tblSTRs.str_status [STR Status],tblSTRs.issue_date [Issue Date],tblSecurityUser.User_name [Issue By],")

                ' The master column list follows the order of EnumGridSTR, from Master STR # at 0
                ' to Dispatch Media at 18. ApplyGridSettings hides STR ID at position 1 by index,
                ' so these columns must not be reordered.
                mobjStringBuilder.AppendLine("tblSTRs.str_mode [STR Mode],tblSTRs.Ref_No [Ref #],tblDefShops.shop_name [Dispatch Shop],tblSTRs.dispatch_date [Dispatch Date],tblSTRs.dispatch_status [Dispatch Status],")
                mobjStringBuilder.AppendLine("DispatchUser.User_name [Dispatch By],ReceiveShop.shop_name [Receive Shop],tblSTRs.receive_date [Receive Date],tblSTRs.receive_status [Receive Status],ReceiveUser.User_name [Received By],")
                ' The Delivery Media column is whatever SQL expression gstrInputLanguage holds at
                ' run time, aliased as [Delivery Media].
                mobjStringBuilder.AppendLine(gstrInputLanguage & " [Delivery Media] ,tblSTRs.comments [Comments],tblSTRs.Dispatch_Delivery_Media [Dispatch Media]")
                Application.DoEvents()
                ' tblDefShops is joined twice, once for the dispatch shop and once under the alias
                ' ReceiveShop, and tblSecurityUser is joined three times, for the issue, dispatch
                ' and receive users. The item and product tables are inner-joined too, so each STR
                ' yields one row per item line. SELECT DISTINCT collapses those identical
                ' STR-level rows back to one row per STR, and an STR with no item lines is not
                ' returned.
                mobjStringBuilder.AppendLine("FROM tblSTRs INNER JOIN tblDefShops ON tblSTRs.dispatch_shop_id = tblDefShops.shop_id INNER JOIN tblDefShops AS ReceiveShop ON tblSTRs.receive_shop_id = ReceiveShop.shop_id ")
                mobjStringBuilder.AppendLine("LEFT OUTER JOIN tblSecurityUser AS ReceiveUser ON tblSTRs.receive_user_id = ReceiveUser.User_id LEFT OUTER JOIN TblSecurityUser AS DispatchUser ON tblSTRs.dispatch_user_id = DispatchUser.User_id LEFT OUTER JOIN ")
                mobjStringBuilder.AppendLine("tblSecurityUser ON tblSTRs.issue_user_id = TblSecurityUser.User_id LEFT OUTER JOIN cboTableCollection ON tblSTRs.delivery_media = dbo.cboTableCollection.CboID ")
                mobjStringBuilder.AppendLine("INNER JOIN tblSTRItems ON tblSTRItems.str_id = tblSTRs.str_id INNER JOIN tblProductItem ON tblSTRItems.Product_Item_ID = tblProductItem.Product_Item_ID ")
                mobjStringBuilder.AppendLine("INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id ")

                Application.DoEvents()
                ' The WHERE clause tests cboTableCollection.cboTableName, so STRs without a
                ' matching cboDeliveryMedia entry have NULL there and drop out, even though the
                ' join itself is a LEFT OUTER JOIN. For the placeholder at index 0 the status part
                ' is str_status <> ''. For any other index it is an exact match on the combo text
                ' with each single quote doubled, so a text containing it's is written as 'it''s'.
                mobjStringBuilder.AppendLine("WHERE (cboTableCollection.cboTableName = N'cboDeliveryMedia') And (" & IIf(ddlSTRStatusFilter.SelectedIndex = 0, " tblStrs.str_status <> '' ", " tblStrs.str_status='" & ddlSTRStatusFilter.Text.Replace("'", "''") & "'") & ")")

                ' WhereString is appended after a literal "And", so it must be a bare condition
                ' without its own leading AND.
                mobjStringBuilder.AppendLine("And " & ctrlProductSelection.WhereString)
                ' The product selection's condition may contain a price end_date test, but
                ' tblDefProductPrice is not joined in this query, so that exact text is removed.
                ' StringBuilder.Replace is case-sensitive and scans the whole text built so far,
                ' so only this exact spelling and casing is stripped.
                mobjStringBuilder.Replace("AND tblDefProductPrice.end_date Is Null", " ")
                Application.DoEvents()
                ' With chkAllDate unchecked, the date range applies to exactly one of receive,
                ' dispatch or issue date, chosen by the option buttons. If none of the three is
                ' checked, no date clause is added. Both ends use the yyyy-MM-dd form of the
                ' picker dates, and BETWEEN includes both ends.
                If chkAllDate.Checked = False Then
                    If optReceive.Checked = True Then
                        mobjStringBuilder.AppendLine(" And tblSTRs.receive_date Between '" & dtpFromDate.Value.ToString("yyyy-MM-dd") & "' And '" & dtpToDate.Value.ToString("yyyy-MM-dd") & "'")
                    ElseIf optDispatch.Checked = True Then
                        mobjStringBuilder.AppendLine(" And tblSTRs.dispatch_date Between '" & dtpFromDate.Value.ToString("yyyy-MM-dd") & "' And '" & dtpToDate.Value.ToString("yyyy-MM-dd") & "'")
                    ElseIf optIssue.Checked = True Then
                        mobjStringBuilder.AppendLine(" And tblSTRs.issue_date Between '" & dtpFromDate.Value.ToString("yyyy-MM-dd") & "' And '" & dtpToDate.Value.ToString("yyyy-MM-dd") & "'")
                    End If
                End If
                Application.DoEvents()
                ' SelectedIDs is placed directly inside IN (...). IsValidate has already refused
                ' an empty selection on both lists. Load sets the dispatch list to single
                ' selection, while the receive list may contribute several shops.
                mobjStringBuilder.AppendLine(" And tblSTRs.dispatch_shop_id IN (" & lstDispatchShopInfo.SelectedIDs & ")")
                mobjStringBuilder.AppendLine(" And tblSTRs.receive_shop_id IN (" & lstReceiveShopInfo.SelectedIDs & ")")
                Application.DoEvents()
                ' The master STR range compares quoted text literals. IsValidate guarantees at
                ' least one box is filled and copies From into an empty To. If only To was filled,
                ' From stays empty and the clause reads BETWEEN '' AND the To value.
                If chkAllSTR.Checked = False Then
                    mobjStringBuilder.AppendLine(" And tblSTRs.str_master_id Between '" & txtMasterSTRFrom.Text.Trim.Replace("'", "''") & "' And '" & txtMasterSTRTo.Text.Trim.Replace("'", "''") & "'")
                End If
                ' Master rows are ordered by master STR number. The detail and item-wise queries
                ' add no ORDER BY, so their rows come in whatever order the server returns.
                mobjStringBuilder.AppendLine(" order By tblSTRs.str_master_id")

                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Application.DoEvents()
                Dim objdalReport As New DALReports()


                ' GetDataTable runs the finished text and returns the master rows, which become
                ' the parent table of the DataSet built below.
                dtblResult = objdalReport.GetDataTable(mobjStringBuilder.ToString)

                ' The grid is unbound before the detail query runs, so it stops showing the
                ' previous result while the new DataSet is assembled.
                grdAllRecords.DataSource = Nothing
                Application.DoEvents()
                Application.DoEvents()
                'STR Detail
                mobjStringBuilder = New System.Text.StringBuilder

                ' Once Product Item ID is removed below, the detail column list follows
                ' EnumGridItems, from Product No at 0 to STRD ID at 16. ApplyGridSettings
                ' addresses the child table by these positions.
                mobjStringBuilder.AppendLine("SELECT tblDefProducts.Product_number [Product No],tblProductItem.Product_Item_ID [Product Item ID],")
                ' The config value is compared case-insensitively here. For any casing of "false",
                ' the product code is built from the product code, size code and combination code
                ' joined by hyphens, so codes A1, M and RD give A1-M-RD. Any other value repeats
                ' the product number. ApplyGridSettings and chkProductDetail_CheckedChanged
                ' compare the same value case-sensitively against "False".
                If GetSystemConfigurationValue("product_code_only").ToUpper = "FALSE" Then
                    mobjStringBuilder.AppendLine("tblDefProducts.Product_code + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code [Product Code],")
                Else
                    mobjStringBuilder.AppendLine(" tblDefProducts.Product_number [Product Code],")
                End If

                mobjStringBuilder.AppendLine("tblDefProducts.item_name [Product Name],tblDefCombinitions.field_name Color,tblDefSizes.field_name Size,")
                mobjStringBuilder.AppendLine("tblSTRItems.cost_price [Cost Price],tblSTRItems.product_price [Retail Price],tblSTRItems.str_quantity [STR Qty],")
                ' Cost and value columns are computed per line from the stored prices. A dispatch
                ' quantity of 3 at a cost price of 250 and a retail price of 400 gives Dispatch
                ' Cost 750 and Dispatch Value 1200. The receive columns use receive_quantity the
                ' same way.
                mobjStringBuilder.AppendLine("tblSTRItems.dispatch_quantity [Dispatch Qty],tblSTRItems.dispatch_quantity*tblSTRItems.cost_price [Dispatch Cost],")
                mobjStringBuilder.AppendLine("tblSTRItems.dispatch_quantity*tblSTRItems.product_price [Dispatch Value],tblSTRItems.receive_quantity [Receive Qty],")
                mobjStringBuilder.AppendLine("tblSTRItems.receive_quantity*tblSTRItems.cost_price [Receive Cost],tblSTRItems.receive_quantity*tblSTRItems.product_price [Receive Value],")
                mobjStringBuilder.AppendLine("tblSTRItems.Net_Dispatch_qty [Net Dispatch],tblSTRItems.carton_no [Carton No] ,tblSTRs.str_id [STRD ID]")

                Application.DoEvents()

                ' The nested join first groups tblProductItem with its product, combination and
                ' size. The final ON clause then ties that group to tblSTRItems by
                ' Product_Item_ID. All joins are inner, so an item whose product item lacks a
                ' product, combination or size row is left out.
                mobjStringBuilder.AppendLine("FROM tblSTRItems INNER JOIN tblProductItem INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN ")
                mobjStringBuilder.AppendLine("tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id ON ")
                mobjStringBuilder.AppendLine("tblSTRItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN tblSTRs ON tblSTRItems.str_id = tblSTRs.str_id")

                ' The detail filters repeat the master's status, product, date, shop and range
                ' conditions so the item lines cover the same STRs. They do not include the
                ' delivery media condition.
                mobjStringBuilder.AppendLine("WHERE (" & IIf(ddlSTRStatusFilter.SelectedIndex = 0, " tblStrs.str_status <> '' ", " tblStrs.str_status='" & ddlSTRStatusFilter.Text.Replace("'", "''") & "'") & ") ")

                mobjStringBuilder.AppendLine("And " & ctrlProductSelection.WhereString)
                ' The same price-condition text is stripped here because tblDefProductPrice is not
                ' joined in the detail query either.
                mobjStringBuilder.Replace("AND tblDefProductPrice.end_date Is Null", " ")
                Application.DoEvents()
                If chkAllDate.Checked = False Then
                    If optReceive.Checked = True Then
                        mobjStringBuilder.AppendLine(" And tblSTRs.receive_date Between '" & dtpFromDate.Value.ToString("yyyy-MM-dd") & "' And '" & dtpToDate.Value.ToString("yyyy-MM-dd") & "'")
                    ElseIf optDispatch.Checked = True Then
                        mobjStringBuilder.AppendLine(" And tblSTRs.dispatch_date Between '" & dtpFromDate.Value.ToString("yyyy-MM-dd") & "' And '" & dtpToDate.Value.ToString("yyyy-MM-dd") & "'")
                    ElseIf optIssue.Checked = True Then
                        mobjStringBuilder.AppendLine(" And tblSTRs.issue_date Between '" & dtpFromDate.Value.ToString("yyyy-MM-dd") & "' And '" & dtpToDate.Value.ToString("yyyy-MM-dd") & "'")
                    End If
                End If
                Application.DoEvents()
                mobjStringBuilder.AppendLine(" And tblSTRs.dispatch_shop_id IN (" & lstDispatchShopInfo.SelectedIDs & ")")
                mobjStringBuilder.AppendLine(" And tblSTRs.receive_shop_id IN (" & lstReceiveShopInfo.SelectedIDs & ")")
                Application.DoEvents()

                If chkAllSTR.Checked = False Then
                    mobjStringBuilder.AppendLine(" And tblSTRs.str_master_id Between '" & txtMasterSTRFrom.Text.Trim.Replace("'", "''") & "' And '" & txtMasterSTRTo.Text.Trim.Replace("'", "''") & "'")
                End If

                Dim objdalReport1 As New DALReports()
                ' The detail rows come back with their Product Item ID column still present, which
                ' the attribute merge below needs.
                dtblPItemWise = objdalReport1.GetDataTable(mobjStringBuilder.ToString)
                Application.DoEvents()

                ' MergeProductAttribute is keyed on the Product Item ID column, so that column
                ' must still exist when it runs. The column is removed afterwards in both branches
                ' so the remaining columns line up with EnumGridItems.
                If Len(gstrSelectedAttribute) > 0 Then
                    dtblPItemWise = MergeProductAttribute(dtblPItemWise, "Product Item ID", gstrSelectedAttribute)
                    dtblPItemWise.Columns.Remove("Product Item ID")
                Else
                    dtblPItemWise.Columns.Remove("Product Item ID")
                End If

                Dim pCol As System.Data.DataColumn
                Dim cCol As System.Data.DataColumn

                ' The DataSet holds the master table, named "STR", and the detail table, named
                ' "STR Detail". A relation links STR ID to STRD ID, both taken from
                ' tblSTRs.str_id. The relation is created with constraints off, so a detail row
                ' whose STR is missing from the master table is kept instead of raising a
                ' constraint error; it simply has no parent row to appear under.
                DtSet = New DataSet("STRDetailDataSet")
                DtSet.Tables.Add(dtblResult)
                dtblResult.TableName = "STR"
                DtSet.Tables.Add(dtblPItemWise)
                dtblPItemWise.TableName = "STR Detail"
                pCol = dtblResult.Columns("STR ID")
                cCol = dtblPItemWise.Columns("STRD ID")
                Application.DoEvents()
                DtSet.Relations.Add("STR Detail", pCol, cCol, False)

                ' Setting DataMember to the first table makes STR the root table and the related
                ' detail table its first child, which ApplyGridSettings reaches as ChildTables(0).
                ' RetrieveStructure rebuilds the columns from the new data so the positional
                ' formatting that follows matches it.
                grdAllRecords.DataSource = DtSet
                grdAllRecords.DataMember = DtSet.Tables(0).TableName
                Application.DoEvents()
                grdAllRecords.RetrieveStructure(True)

                ' Formatting and the switch to the result tab happen only when master rows exist.
                ' With zero rows the not-found message is shown, and the empty grid stays on the
                ' current tab.
                If Not dtblResult Is Nothing Then
                    If dtblResult.Rows.Count > 0 Then
                        TabSTRDetail.SelectTab(TabPgResult)
                        Application.DoEvents()
                        Application.DoEvents()
                        Application.DoEvents()
                        ApplyGridSettings()
                        Application.DoEvents()

                        If chkAllDate.Checked = False Then
                            ' When a date range was applied, the title shows the picker dates in
                            ' dd/MMM/yyyy form. When chkAllDate is checked, it shows a plain
                            ' title.
                            UiCtrlGridBar.txtGridTitle.Text = String.Format("STR Detail Report Dated ( {0} To {1} )", dtpFromDate.Value.ToString("dd/MMM/yyyy"), dtpToDate.Value.ToString("dd/MMM/yyyy"))
                        Else
                            UiCtrlGridBar.txtGridTitle.Text = "STR Detail Report"
                        End If

                    Else
                        ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    End If
                    Exit Sub
                End If
            Else
                ' Item-wise mode produces one flat row per item line, with STR # added in front.
                ' Once Product_Item_ID is removed, the columns follow EnumGridItemWise, from STR #
                ' at 0 to STRD ID at 17.
                mobjStringBuilder = New System.Text.StringBuilder

                ' Product_Item_ID has no alias here, so the merge and removal below use the name
                ' Product_Item_ID rather than the "Product Item ID" alias of the detail query.
                mobjStringBuilder.AppendLine("SELECT tblStrs.str_Number [STR #],  tblDefProducts.Product_number [Product No],tblProductItem.Product_Item_ID ,")
                If GetSystemConfigurationValue("product_code_only").ToUpper = "FALSE" Then
                    mobjStringBuilder.AppendLine("tblDefProducts.Product_code + '-' + tblDefSizes.field_code + '-' + tblDefCombinitions.field_code [Product Code],")
                Else
                    mobjStringBuilder.AppendLine(" tblDefProducts.Product_number [Product Code],")
                End If
                mobjStringBuilder.AppendLine("tblDefProducts.item_name [Product Name],tblDefCombinitions.field_name Color,tblDefSizes.field_name Size,")
                mobjStringBuilder.AppendLine("tblSTRItems.cost_price [Cost Price],tblSTRItems.product_price [Retail Price],tblSTRItems.str_quantity [STR Qty],")
                mobjStringBuilder.AppendLine("tblSTRItems.dispatch_quantity [Dispatch Qty],tblSTRItems.dispatch_quantity*tblSTRItems.cost_price [Dispatch Cost],")
                mobjStringBuilder.AppendLine("tblSTRItems.dispatch_quantity*tblSTRItems.product_price [Dispatch Value],tblSTRItems.receive_quantity [Receive Qty],")
                mobjStringBuilder.AppendLine("tblSTRItems.receive_quantity*tblSTRItems.cost_price [Receive Cost],tblSTRItems.receive_quantity*tblSTRItems.product_price [Receive Value],")
                ' carton_no also has no alias in this query, so the flat table's column keeps the
                ' name carton_no; its position, 16, is what ApplyGridSettings relies on.
                mobjStringBuilder.AppendLine("tblSTRItems.Net_Dispatch_qty [Net Dispatch],tblSTRItems.carton_no,tblSTRs.str_id [STRD ID]")

                Application.DoEvents()

                mobjStringBuilder.AppendLine("FROM tblSTRItems INNER JOIN tblProductItem INNER JOIN tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id INNER JOIN ")
                mobjStringBuilder.AppendLine("tblDefCombinitions ON tblProductItem.Combinition_id = tblDefCombinitions.combinition_id INNER JOIN tblDefSizes ON tblProductItem.Size_ID = tblDefSizes.size_id ON ")
                mobjStringBuilder.AppendLine("tblSTRItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN tblSTRs ON tblSTRItems.str_id = tblSTRs.str_id")

                mobjStringBuilder.AppendLine("WHERE (" & IIf(ddlSTRStatusFilter.SelectedIndex = 0, " tblStrs.str_status <> '' ", " tblStrs.str_status='" & ddlSTRStatusFilter.Text.Replace("'", "''") & "'") & ") ")

                mobjStringBuilder.AppendLine("And " & ctrlProductSelection.WhereString)
                mobjStringBuilder.Replace("AND tblDefProductPrice.end_date Is Null", " ")
                Application.DoEvents()
                If chkAllDate.Checked = False Then
                    If optReceive.Checked = True Then
                        mobjStringBuilder.AppendLine(" And tblSTRs.receive_date Between '" & dtpFromDate.Value.ToString("yyyy-MM-dd") & "' And '" & dtpToDate.Value.ToString("yyyy-MM-dd") & "'")
                    ElseIf optDispatch.Checked = True Then
                        mobjStringBuilder.AppendLine(" And tblSTRs.dispatch_date Between '" & dtpFromDate.Value.ToString("yyyy-MM-dd") & "' And '" & dtpToDate.Value.ToString("yyyy-MM-dd") & "'")
                    ElseIf optIssue.Checked = True Then
                        mobjStringBuilder.AppendLine(" And tblSTRs.issue_date Between '" & dtpFromDate.Value.ToString("yyyy-MM-dd") & "' And '" & dtpToDate.Value.ToString("yyyy-MM-dd") & "'")
                    End If
                End If
                Application.DoEvents()
                mobjStringBuilder.AppendLine(" And tblSTRs.dispatch_shop_id IN (" & lstDispatchShopInfo.SelectedIDs & ")")
                mobjStringBuilder.AppendLine(" And tblSTRs.receive_shop_id IN (" & lstReceiveShopInfo.SelectedIDs & ")")
                Application.DoEvents()
                If chkAllSTR.Checked = False Then
                    mobjStringBuilder.AppendLine(" And tblSTRs.str_master_id Between '" & txtMasterSTRFrom.Text.Trim.Replace("'", "''") & "' And '" & txtMasterSTRTo.Text.Trim.Replace("'", "''") & "'")
                End If
                Dim objdalReports2 As New DALReports()
                ' The same filters as in the STR-wise queries apply. As in the detail query, there
                ' is no delivery media condition and no ORDER BY.
                dtblPresentation = objdalReports2.GetDataTable(mobjStringBuilder.ToString)
                Application.DoEvents()
                If Len(gstrSelectedAttribute) > 0 Then
                    ' The attribute merge needs Product_Item_ID as its key, so the column is
                    ' dropped only afterwards. This keeps the positions ApplyGridSettings expects
                    ' for the flat layout.
                    dtblPresentation = MergeProductAttribute(dtblPresentation, "Product_Item_ID", gstrSelectedAttribute)
                    dtblPresentation.Columns.Remove("Product_Item_ID")
                Else
                    dtblPresentation.Columns.Remove("Product_Item_ID")
                End If
                ' Unbinding first detaches any DataSet left from an earlier STR-wise run before
                ' the flat table is bound. RetrieveStructure then rebuilds the columns for the new
                ' data.
                grdAllRecords.DataSource = Nothing
                grdAllRecords.DataSource = dtblPresentation
                Application.DoEvents()
                grdAllRecords.RetrieveStructure(True)


                If Not dtblPresentation Is Nothing Then
                    If dtblPresentation.Rows.Count > 0 Then
                        TabSTRDetail.SelectTab(TabPgResult)
                        Application.DoEvents()
                        Application.DoEvents()
                        Application.DoEvents()
                        ApplyGridSettings()
                        Application.DoEvents()

                        If chkAllDate.Checked = False Then
                            UiCtrlGridBar.txtGridTitle.Text = String.Format("STR Detail Report Dated ( {0} To {1} )", dtpFromDate.Value.ToString("dd/MMM/yyyy"), dtpToDate.Value.ToString("dd/MMM/yyyy"))
                        Else
                            UiCtrlGridBar.txtGridTitle.Text = "STR Detail Report"
                        End If

                    Else
                        ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                    End If
                End If
            End If

        Catch ex As Exception
            ' The progress bar is ended before rethrowing so it does not stay up while the caller
            ' shows the error message. The Finally block then ends it a second time.
            EndProgressBar(Me)
            Throw ex
        Finally
            Me.Cursor = Cursors.Default

            EndProgressBar(Me)
        End Try
    End Sub


    Private Sub UiCtrlReportTemplate_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate.SelectIndexChange

    End Sub


#End Region


    ''' <summary>
    ''' Lists the master grid columns in query order, so each member's value is its column position:
    ''' MasterID is 0, STRID is 1 and DispatchMedia is 18.
    ''' </summary>
    Public Enum EnumGridSTR
        MasterID
        STRID
        STRNo
        STRStatus
        IssueDate
        IssueBy
        STRMode
        RefNO
        DispatchShop
        DispatchDate
        DispatchStatus
        DispatchBy
        ReceiveShop
        ReceiveDate
        ReceiveStatus
        ReceiveBy
        DeliveryMedia
        Comments
        DispatchMedia
    End Enum

    ''' <summary>
    ''' Lists the STR-wise detail columns in query order after Product Item ID is removed: ProductNo
    ''' is 0, Cost is 5 and STRID is 16. These match the child-table indexes used in
    ''' ApplyGridSettings.
    ''' </summary>
    Public Enum EnumGridItems
        ProductNo
        ProductCode
        ProductName
        Color
        Size
        Cost
        Retail
        STRQty
        DQty
        DCost
        DValue
        RQty
        RCost
        RValue
        NetDispatch
        Carton
        STRID

    End Enum

    ''' <summary>
    ''' Lists the item-wise flat columns in query order after Product_Item_ID is removed: STRNo is
    ''' 0, ProductNo is 1, Cost is 6 and STRID is 17. These match the root-table indexes used in
    ''' ApplyGridSettings.
    ''' </summary>
    Public Enum EnumGridItemWise
        STRNo
        ProductNo
        ProductCode
        ProductName
        Color
        Size
        Cost
        Retail
        STRQty
        DQty
        DCost
        DValue
        RQty
        RCost
        RValue
        NetDispatch
        Carton
        STRID
    End Enum

    ''' <summary>
    ''' Holds the form's security controls. Load fills it through GetFormSecurityControls before
    ''' ApplySecurity runs, and ApplySecurity only checks whether the keys btnExport and btnPrint
    ''' are present.
    ''' </summary>
    Dim mobjControlList As Collections.Specialized.NameValueCollection


    ''' <summary>
    ''' Formats grdAllRecords after a report is bound, choosing the layout by optItemWise: either
    ''' the flat root table, or the STR-wise root plus its first child table. Columns are addressed
    ''' by position, so the indexes must follow the query column order given by the Enum types.
    ''' Amount columns use gintAmountRound decimals and quantity columns use gintQtyRound. Cost
    ''' columns show only for optCost or optBothRC, and retail columns only for optRetail or
    ''' optBothRC. Errors are shown as a message instead of being rethrown.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try

            ' Item-wise positions follow EnumGridItemWise. 6 and 7 are cost and retail price, 8
            ' and 9 are STR and dispatch quantity, 10 and 11 are dispatch cost and value, 12 is
            ' receive quantity, 13 and 14 are receive cost and value, and 15 to 17 are hidden.
            If optItemWise.Checked = True Then
                With grdAllRecords.RootTable
                    grdAllRecords.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
                    grdAllRecords.FilterRowInfoText = "Search here...."
                    .Columns(0).FormatString = ""
                    .Columns(0).TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
                    .Columns(0).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Near
                    .Columns(1).FormatString = ""
                    ' With gintAmountRound at 2 the format is "###,###,##0.00", so 1234.5 shows as
                    ' 1,234.50. At 0 the format is "###,###,##0", with no decimal part.
                    .Columns(6).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    .Columns(6).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(6).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    If optCost.Checked Or optBothRC.Checked Then
                        .Columns(6).Visible = True
                    Else
                        .Columns(6).Visible = False
                    End If
                    .Columns(7).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    .Columns(7).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(7).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far

                    If optRetail.Checked Or optBothRC.Checked Then
                        .Columns(7).Visible = True
                    Else
                        .Columns(7).Visible = False
                    End If
                    .Columns(8).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    .Columns(8).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    .Columns(8).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(8).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(9).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    .Columns(9).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    .Columns(9).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(9).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(10).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    .Columns(10).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    .Columns(10).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(10).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far


                    If optCost.Checked Or optBothRC.Checked Then
                        .Columns(10).Visible = True
                    Else
                        .Columns(10).Visible = False
                    End If
                    .Columns(11).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    .Columns(11).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    .Columns(11).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(11).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far

                    If optRetail.Checked Or optBothRC.Checked Then
                        .Columns(11).Visible = True
                    Else
                        .Columns(11).Visible = False
                    End If
                    .Columns(12).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    .Columns(12).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    .Columns(12).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(12).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(13).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    .Columns(13).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    .Columns(13).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(13).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    If optCost.Checked Or optBothRC.Checked Then
                        .Columns(13).Visible = True
                    Else
                        .Columns(13).Visible = False
                    End If
                    .Columns(14).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    .Columns(14).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    .Columns(14).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(14).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    If optRetail.Checked Or optBothRC.Checked Then
                        .Columns(14).Visible = True
                    Else
                        .Columns(14).Visible = False
                    End If
                    .Columns(15).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    .Columns(15).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    .Columns(15).Visible = False
                    .Columns(17).FormatString = ""
                    .Columns(17).Visible = False
                    .Columns(16).Visible = False
                    ' Sum totals go only on the quantity, cost and value columns 8 to 14, so the
                    ' unit price columns 6 and 7 get no total. The total formats are set again
                    ' here with the same rounding as above.
                    .Columns(8).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    .Columns(9).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    .Columns(10).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    .Columns(11).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    .Columns(12).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    .Columns(13).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    .Columns(14).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    .Columns(8).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    .Columns(9).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    .Columns(10).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    .Columns(11).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    .Columns(12).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    .Columns(13).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    .Columns(14).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

                    ' Product name at 3 follows chkProductDetail. Color and size at 4 and 5 follow
                    ' it only when product_code_only is exactly "False"; otherwise they stay
                    ' hidden whatever the check box says.
                    .Columns(3).Visible = chkProductDetail.Checked

                    If GetSystemConfigurationValue("product_code_only") = "False" Then
                        .Columns(5).Visible = chkProductDetail.Checked
                        .Columns(4).Visible = chkProductDetail.Checked
                    Else
                        .Columns(5).Visible = False
                        .Columns(4).Visible = False
                    End If


                End With

                ' Grouping Display
                If Len(gstrSelectedAttribute) > 0 Then
                    Dim CG As Janus.Windows.GridEX.GridEXGroup
                    ' Existing groups are cleared first so each run starts from an empty grouping.
                    ' gstrSelectedAttribute is split on commas and each piece is looked up as a
                    ' grid column name, so a selection A,B groups by A and then by B within it.
                    grdAllRecords.RootTable.Groups.Clear()
                    Dim arrAttri() As String = gstrSelectedAttribute.Split(",")
                    Dim iAttrbuteList As Integer
                    For iAttrbuteList = 0 To arrAttri.Length - 1
                        CG = New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(arrAttri(iAttrbuteList).ToString))
                        ' An empty GroupPrefix leaves only the value in each group header.
                        ' HideWhenGrouped removes the grouped column from the rows, since its
                        ' value already appears in the header.
                        CG.GroupPrefix = String.Empty
                        grdAllRecords.RootTable.Groups.Add(CG)
                        grdAllRecords.RootTable.Columns(arrAttri(iAttrbuteList).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.[True]
                    Next iAttrbuteList
                Else
                    grdAllRecords.RootTable.Groups.Clear()
                End If
                ' Captions are applied after all other formatting, for the whole grid.
                ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords)

            Else

                ' STR Wise 
                With grdAllRecords.RootTable
                    ' In the STR-wise layout only the first three root columns are adjusted:
                    ' Master STR #, STR ID and STR #. STR ID at position 1 is hidden because it
                    ' serves only as the relation key.
                    .Columns(0).FormatString = ""
                    .Columns(0).TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
                    .Columns(0).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Near
                    .Columns(1).FormatString = ""
                    .Columns(1).TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
                    .Columns(1).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Near
                    .Columns(1).Visible = False
                    .Columns(2).FormatString = ""
                    .Columns(2).TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
                    .Columns(2).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Near
                End With

                ' Child positions follow EnumGridItems. Product number at 0 and STRD ID at 16 are
                ' hidden, 5 and 6 are cost and retail price, 7 to 13 carry quantities, costs and
                ' values, and net dispatch at 14 is hidden. Each index is one lower than in the
                ' item-wise layout because the child table has no STR # column.
                With grdAllRecords.RootTable.ChildTables(0)
                    .Columns(0).FormatString = ""
                    .Columns(0).Visible = False
                    .Columns(16).Visible = False
                    .Columns(5).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    .Columns(5).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(5).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    If optCost.Checked Or optBothRC.Checked Then
                        .Columns(5).Visible = True
                    Else
                        .Columns(5).Visible = False
                    End If
                    .Columns(6).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    .Columns(6).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(6).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far

                    If optRetail.Checked Or optBothRC.Checked Then
                        .Columns(6).Visible = True
                    Else
                        .Columns(6).Visible = False
                    End If
                    .Columns(7).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    .Columns(7).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    .Columns(7).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(7).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(8).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    .Columns(8).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    .Columns(8).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(8).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(9).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    .Columns(9).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    .Columns(9).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(9).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far


                    If optCost.Checked Or optBothRC.Checked Then
                        .Columns(9).Visible = True
                    Else
                        .Columns(9).Visible = False
                    End If
                    .Columns(10).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    .Columns(10).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    .Columns(10).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(10).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far

                    If optRetail.Checked Or optBothRC.Checked Then
                        .Columns(10).Visible = True
                    Else
                        .Columns(10).Visible = False
                    End If
                    .Columns(11).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    .Columns(11).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    .Columns(11).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(11).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(12).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    .Columns(12).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    .Columns(12).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(12).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    If optCost.Checked Or optBothRC.Checked Then
                        .Columns(12).Visible = True
                    Else
                        .Columns(12).Visible = False
                    End If
                    .Columns(13).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    .Columns(13).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
                    .Columns(13).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    .Columns(13).HeaderAlignment = Janus.Windows.GridEX.TextAlignment.Far
                    If optRetail.Checked Or optBothRC.Checked Then
                        .Columns(13).Visible = True
                    Else
                        .Columns(13).Visible = False
                    End If
                    .Columns(14).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    .Columns(14).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
                    .Columns(14).Visible = False
                    ' As in the item-wise layout, sums cover the quantity, cost and value columns,
                    ' here 7 to 13, and the price columns get no total.
                    .Columns(7).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    .Columns(8).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    .Columns(9).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    .Columns(10).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    .Columns(11).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    .Columns(12).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    .Columns(13).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
                    ' Same visibility rule as in the item-wise layout, shifted down by one:
                    ' product name at 2, color and size at 3 and 4.
                    .Columns(2).Visible = chkProductDetail.Checked
                    If GetSystemConfigurationValue("product_code_only") = "False" Then
                        .Columns(4).Visible = chkProductDetail.Checked
                        .Columns(3).Visible = chkProductDetail.Checked
                    Else
                        .Columns(4).Visible = False
                        .Columns(3).Visible = False
                    End If
                End With



                ' Grouping here goes onto the child table, so item lines are grouped by attribute
                ' within each STR while the master rows stay ungrouped.
                If Len(gstrSelectedAttribute) > 0 Then
                    Dim CG As Janus.Windows.GridEX.GridEXGroup
                    grdAllRecords.RootTable.Groups.Clear()
                    Dim arrAttri() As String = gstrSelectedAttribute.Split(",")
                    Dim iAttrbuteList As Integer
                    For iAttrbuteList = 0 To arrAttri.Length - 1
                        CG = New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.ChildTables(0).Columns(arrAttri(iAttrbuteList).ToString))
                        CG.GroupPrefix = String.Empty
                        grdAllRecords.RootTable.ChildTables(0).Groups.Add(CG)
                        grdAllRecords.RootTable.ChildTables(0).Columns(arrAttri(iAttrbuteList).ToString).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.[True]
                    Next iAttrbuteList
                Else
                    grdAllRecords.RootTable.ChildTables(0).Groups.Clear()
                End If
                ApplyGridCaptions(Me.Name, grdAllRecords.Name, grdAllRecords)

            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the form into report-only mode: the record editing buttons, CSV export and navigation
    ''' buttons are turned off, and the grid stays enabled. Export and print are disabled only when
    ''' mobjControlList lacks their key; a present key leaves the button as it was. Mode and
    ''' Condition are not read. mobjControlList must already be loaded, which Load does first.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            UiCtrlGridBar.btnCSV.Enabled = False

            SetNavigationButtons(EnumDataMode.BLANK)

            grdAllRecords.Enabled = True

            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar.btnExport.Enabled = False
            End If

            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar.btnPrint.Enabled = False
            End If
        Catch ex As System.Exception
            Throw ex
        End Try

    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    ''' <summary>
    ''' Checks the filters in a fixed order: product lines, dispatch shop, receive shop, date range,
    ''' then master STR range. The first failure shows a message, moves focus to the offending
    ''' control and returns False. Besides validating, it writes to txtMasterSTRTo, so it must run
    ''' before procShowResult reads that box. If an exception occurs, it is shown and the function
    ''' falls through to return the Boolean default, False.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try
            If ctrlProductSelection.lstLineItems.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))

                ctrlProductSelection.lstLineItems.Focus()
                ' Focus goes to the container first and then to its inner list, so the list itself
                ' ends up with keyboard focus.
                ctrlProductSelection.lstLineItems.ListItem.Focus()

                ' Selecting the first item directs the user to the list. It also leaves that item
                ' selected, so pressing Generate again passes this check.
                If ctrlProductSelection.lstLineItems.ListItem.Items.Count > 0 Then
                    ctrlProductSelection.lstLineItems.ListItem.SelectedIndex = 0
                End If
                Return False
            End If

            If lstDispatchShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))

                lstDispatchShopInfo.ListItem.Focus()

                If lstDispatchShopInfo.ListItem.Items.Count > 0 Then
                    lstDispatchShopInfo.ListItem.SelectedIndex = 0
                End If

                Return False
            End If

            If lstReceiveShopInfo.ListItem.SelectedItems.Count = 0 Then
                ShowValidationMessage(GetMessageString("gMsgValueRequired"))

                lstReceiveShopInfo.ListItem.Focus()

                If lstReceiveShopInfo.ListItem.Items.Count > 0 Then
                    lstReceiveShopInfo.ListItem.SelectedIndex = 0
                End If

                Return False
            End If

            If chkAllDate.Checked = False Then
                ' Only the date parts are compared, so the time of day on the pickers never causes
                ' a rejection, and equal dates pass.
                If dtpFromDate.Value.Date > dtpToDate.Value.Date Then
                    ShowValidationMessage(GetMessageString("gMsgToDateLessEqlFromDate"))
                    dtpFromDate.Focus()
                    Return False
                End If
            End If

            If chkAllSTR.Checked = False Then
                ' The range is rejected only when both boxes are empty; one filled box is enough.
                If txtMasterSTRFrom.Text = String.Empty And txtMasterSTRTo.Text = String.Empty Then
                    ShowValidationMessage(GetMessageString("gMsgValueRequired"))
                    txtMasterSTRFrom.Focus()
                    Return False
                End If
                If txtMasterSTRFrom.Text <> String.Empty Then
                    ' Val turns empty text into 0, and this check runs before To is filled in, so
                    ' an empty To is skipped here and filled in below.
                    If txtMasterSTRTo.Text <> String.Empty AndAlso Val(txtMasterSTRTo.Text) < Val(txtMasterSTRFrom.Text) Then
                        ' With From 120 and To 95, Val gives 95 < 120 and the range is rejected;
                        ' equal numbers pass.
                        ShowValidationMessage(GetMessageString("gMsgSTRFromNoMustBeGrtThnToNo"))
                        txtMasterSTRFrom.Focus()
                        Return False
                    End If
                End If

                If txtMasterSTRFrom.Text <> String.Empty Then
                    ' A single number in From becomes a one-number range, so From 120 with an
                    ' empty To queries 120 to 120.
                    If txtMasterSTRTo.Text = String.Empty Then
                        txtMasterSTRTo.Text = txtMasterSTRFrom.Text
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Enables the four navigation buttons only in NEW mode and disables them in BLANK and Update
    ''' mode; any other mode leaves them unchanged. This form calls it only with BLANK, from
    ''' ApplySecurity.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.BLANK Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.NEW Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.Update Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

#End Region

    Private Sub chkAllDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllDate.CheckedChanged
        ' With chkAllDate checked, the pickers are disabled and procShowResult adds no date
        ' clause.
        dtpFromDate.Enabled = Not chkAllDate.Checked
        dtpToDate.Enabled = Not chkAllDate.Checked
    End Sub

    Private Sub chkAllSTR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllSTR.CheckedChanged
        txtMasterSTRFrom.Enabled = Not chkAllSTR.Checked
        txtMasterSTRTo.Enabled = Not chkAllSTR.Checked
        ' Both range boxes are emptied on every toggle, in either direction, so an old range never
        ' reappears when the range is turned back on.
        txtMasterSTRFrom.Text = String.Empty
        txtMasterSTRTo.Text = String.Empty
    End Sub

    ''' <summary>
    ''' Toggles the product detail columns on the grid already bound, without rerunning the report.
    ''' It uses the same positions and product_code_only rule as ApplyGridSettings, so the two must
    ''' be changed together. Exceptions are shown as a message.
    ''' </summary>
    Private Sub chkProductDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProductDetail.CheckedChanged
        Try
            If optItemWise.Checked = True Then
                grdAllRecords.RootTable.Columns(3).Visible = chkProductDetail.Checked
                If GetSystemConfigurationValue("product_code_only") = "False" Then
                    grdAllRecords.RootTable.Columns(5).Visible = chkProductDetail.Checked
                    grdAllRecords.RootTable.Columns(4).Visible = chkProductDetail.Checked
                Else
                    grdAllRecords.RootTable.Columns(5).Visible = False
                    grdAllRecords.RootTable.Columns(4).Visible = False
                End If
            Else
                grdAllRecords.RootTable.ChildTables(0).Columns(2).Visible = chkProductDetail.Checked
                If GetSystemConfigurationValue("product_code_only") = "False" Then
                    grdAllRecords.RootTable.ChildTables(0).Columns(4).Visible = chkProductDetail.Checked
                    grdAllRecords.RootTable.ChildTables(0).Columns(3).Visible = chkProductDetail.Checked
                Else
                    grdAllRecords.RootTable.ChildTables(0).Columns(4).Visible = False
                    grdAllRecords.RootTable.ChildTables(0).Columns(3).Visible = False
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmRptSTRDetail_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Runs on every activation of the form, not only the first.
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    Private Sub frmRptSTRDetail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+X closes the form only while btnExit is enabled, matching what the Exit button
            ' allows.
            If e.Control = True AndAlso e.KeyCode = Keys.X AndAlso btnExit.Enabled = True Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmRptSTRDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The security list is read first because ApplySecurity, called near the end of Load,
            ' looks up keys in it.
            mobjControlList = GetFormSecurityControls(Me.Name)

            ctrlProductSelection.ConfigureControl()

            With lstDispatchShopInfo
                .ConfigureControl()
                ' The dispatch shop list is limited to one selection. The receive shop list keeps
                ' its configured selection mode and offers select-all and inverse.
                .ListItem.SelectionMode = SelectionMode.One
                .ShowInverse = False
                .ShowSelectall = False
                .ShowAddNewButton = False
                .ShowResetAllButton = True
            End With

            With lstReceiveShopInfo
                .ConfigureControl()
                .ShowSelectall = True
                .ShowResetAllButton = True
                .ShowInverse = True
                .ShowAddNewButton = False
            End With

            ' The status combo is filled before the date pickers are set. If procFillStatus
            ' throws, the rest of Load is skipped and the error is shown as a message.
            procFillStatus()

            ' Both pickers start at the server's current date with no time part, so the default
            ' range is that single day.
            dtpFromDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date
            dtpToDate.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date


            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.BLANK)

            ' The report template control receives the form before ConfigureControl runs.
            UiCtrlReportTemplate.Form = Me
            UiCtrlReportTemplate.ConfigureControl()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub txtMasterSTRFrom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMasterSTRFrom.KeyPress, txtMasterSTRTo.KeyPress
        ' Shared by both range boxes. It lets through only backspace (character code 8) and
        ' keystrokes that IsNumeric accepts as a single character, such as digits. Any other key
        ' is marked handled and never reaches the text box.
        If Not (IsNumeric(e.KeyChar) Or Asc(e.KeyChar) = 8) Then
            e.Handled = True
        End If
    End Sub


    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ' procShowResult rethrows its errors, and this handler turns them into a message so a
            ' click never ends in an unhandled exception.
            procShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


End Class
