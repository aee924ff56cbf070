' Rebuilds the STR staging tables and purges closed STR transfers, physical audit records and shop
' wastage up to the cutoff date picked in dtpDeleteUpTo. DeleteSTRShopWise drops and recreates
' three tblStrMaster* tables with their keys, defaults, indexes and foreign keys. It then deletes
' the STR tables from the deepest child up to tblStrs. DeletePhysicalAudit and
' DeletePhysicalAuditShopWise find the latest audit on or before the cutoff for one shop and
' delete its items, audit checks and wastage rows. funValidatePhysicalAudit checks that each shop
' has a closed audit by the cutoff, and either blocks the run with a report file or records the
' shops to skip in form fields. Every method builds its SQL from the same cutoff formatted with
' DATE_FORMAT, and calls Application.DoEvents between steps so the progress label can repaint
' while the work runs on the UI thread.
#Region "Imports Directives"
Imports System.Data.SqlClient
Imports DAL
#End Region

Partial Public Class frmDeleteTransactions
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Set String Scripts Shopwise"
    ''' <summary>
    ''' ShopId 0 means no shop filter on the tblStrs family of deletes, while the tblStrMaster
    ''' delete at the end ignores the shop in every case. Each statement goes through its own
    ''' ExecuteQuery call, so steps that ran before an exception are not undone here. The Catch
    ''' shows the message and returns False, and True is returned only when every statement ran.
    ''' </summary>
    Private Function DeleteSTRShopWise(ByVal ShopId As Integer) As Boolean
        Dim intShopId As Integer
        Dim strSQL As String = String.Empty
        Dim objDal As New DALReports


        Dim produ_count As String
        produ_count = "0"


        Try
            intShopId = ShopId

            ' The label text only shows on screen if pending paint messages are pumped, because
            ' this method blocks the UI thread.
            Application.DoEvents()
            lblprgtext.Text = "Drop Table STR Master Shop Data"
            ' This drop has no existence guard, unlike the later drop of tblStrMasterProductData,
            ' so it relies on tblStrMasterShopData being present.
            strSQL = "Drop table tblStrMasterShopData"
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            Application.DoEvents()

            lblprgtext.Text = "Creating Table STR Master Shop Data "
            ' The IDENTITY (1, 1) column makes str_shopdata_id restart at 1 in the new table.
            ' rowguid is NOT NULL and has no default until the statement at 52 adds newid().
            strSQL = "CREATE TABLE [dbo].[tblStrMasterShopData] (  " & _
                    "[str_shopdata_id] [numeric](10, 0) IDENTITY (1, 1) NOT NULL ,  " & _
                    "[str_master_id] [numeric](10, 0) NULL ,  " & _
                    "[shop_id] [numeric](10, 0) NULL ,  " & _
                    "[delivery_media] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,  " & _
                    "[comments] [varchar] (250) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,  " & _
                    "[rowguid]  uniqueidentifier ROWGUIDCOL  NOT NULL  " & _
                    ") ON [PRIMARY]"
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            Application.DoEvents()

            ' WITH NOCHECK skips validating existing rows, and the table was just created empty.
            strSQL = "ALTER TABLE [dbo].[tblStrMasterShopData] WITH NOCHECK ADD  " & _
                    "CONSTRAINT [PK_tblStrMasterShopData] PRIMARY KEY  CLUSTERED   ( " & _
                    " [str_shopdata_id] " & _
                    " )  ON [PRIMARY]"
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            Application.DoEvents()
            ' One batch adds the newid() default, so inserts may omit rowguid. The same batch adds
            ' lookup indexes on str_master_id and shop_id and a unique index on rowguid.
            strSQL = "ALTER TABLE [dbo].[tblStrMasterShopData] ADD  " & _
                    "CONSTRAINT [DF__tblStrMas__rowgu__13D9EBC0] DEFAULT (newid()) FOR [rowguid] " & _
                    "CREATE  INDEX [str_master_id] ON [dbo].[tblStrMasterShopData]([str_master_id]) ON [PRIMARY] " & _
                    "CREATE  INDEX [shop_id] ON [dbo].[tblStrMasterShopData]([shop_id]) ON [PRIMARY] " & _
                    "CREATE  UNIQUE  INDEX [index_702625546] ON [dbo].[tblStrMasterShopData]([rowguid]) ON [PRIMARY]"
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            Application.DoEvents()
            ' Both referenced tables, tblDefShops and tblStrMaster, must already exist, or this
            ' ALTER fails and the method returns False.
            strSQL = " ALTER TABLE [dbo].[tblStrMasterShopData] ADD  " & _
                    "CONSTRAINT [FK_tblStrMasterShopData_tblDefShops] FOREIGN KEY " & _
                    " ( " & _
                    " [shop_id] " & _
                    " ) REFERENCES [dbo].[tblDefShops] ( " & _
                    " [shop_id] " & _
                    " ),  " & _
                    "CONSTRAINT [FK_tblStrMasterShopData_tblStrMaster] FOREIGN KEY " & _
                    " ( " & _
                    "[str_master_id] " & _
                    " ) REFERENCES [dbo].[tblStrMaster] ( " & _
                    " [str_master_id] " & _
                    " )"
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            Application.DoEvents()


            Application.DoEvents()
            lblprgtext.Text = "Drop Table STR Master Product Shop Data"
            ' The product-shop table is dropped before tblStrMasterProductData because it holds a
            ' foreign key into that table.
            strSQL = "Drop table tblStrMasterProductShopData"
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            Application.DoEvents()
            lblprgtext.Text = "Creating Table STR Master Shop Data"
            strSQL = "CREATE TABLE [dbo].[tblStrMasterProductShopData] ( " & _
                    " [str_productshop_id] [numeric](10, 0) IDENTITY (1, 1) NOT NULL , " & _
                    " [str_productdata_id] [numeric](10, 0) NULL , " & _
                    " [shop_id] [numeric](10, 0) NULL , " & _
                    " [shop_balance] [numeric](10, 0) NULL , " & _
                    " [order_quantity] [numeric](10, 0) NULL , " & _
                    "[rowguid]  uniqueidentifier ROWGUIDCOL  NOT NULL  " & _
                    ") ON [PRIMARY]"
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            Application.DoEvents()
            strSQL = "ALTER TABLE [dbo].[tblStrMasterProductShopData] ADD  " & _
                    "CONSTRAINT [DF__tblStrMas__rowgu__289FFE7C] DEFAULT (newid()) FOR [rowguid]  " & _
                    "CREATE  INDEX [prod_data_id] ON [dbo].[tblStrMasterProductShopData]([str_productdata_id]) ON [PRIMARY]  " & _
                    "CREATE  INDEX [shop_id] ON [dbo].[tblStrMasterProductShopData]([shop_id]) ON [PRIMARY]  " & _
                    "CREATE  UNIQUE  INDEX [index_670625432] ON [dbo].[tblStrMasterProductShopData]([rowguid]) ON [PRIMARY] "
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            Application.DoEvents()
            ' This adds the foreign key to the old tblStrMasterProductData, and it is removed
            ' again at 120 so that table can be dropped. It is re-created at 174 against the new
            ' table. SQL Server refuses to drop a table that a foreign key still references, so
            ' this order matters.
            strSQL = "ALTER TABLE [dbo].[tblStrMasterProductShopData] ADD   " & _
                    "CONSTRAINT [FK_tblStrMasterProductShopData_tblDefShops] FOREIGN KEY " & _
                    " ( " & _
                    "               [shop_id] " & _
                    " ) REFERENCES [dbo].[tblDefShops] ( " & _
                    " [shop_id] " & _
                    " ),  " & _
                    "CONSTRAINT [FK_tblStrMasterProductShopData_tblStrMasterProductData] FOREIGN KEY " & _
                    " ( " & _
                    " [str_productdata_id]" & _
                    " ) REFERENCES [dbo].[tblStrMasterProductData] ( " & _
                    " [str_productdata_id]" & _
                    " )"
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            Application.DoEvents()
            ' The sysobjects lookup makes the constraint drop a no-op when the key does not exist.
            strSQL = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[FK_tblStrMasterProductShopData_tblStrMasterProductData]') and OBJECTPROPERTY(id, N'IsForeignKey') = 1)  ALTER TABLE [dbo].[tblStrMasterProductShopData] DROP CONSTRAINT FK_tblStrMasterProductShopData_tblStrMasterProductData"
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            Application.DoEvents()
            ' The IsUserTable guard lets this drop run cleanly when tblStrMasterProductData is
            ' missing. The label update comes between building the guard and appending the DROP,
            ' and it does not affect the SQL.
            strSQL = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[tblStrMasterProductData]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) "
            lblprgtext.Text = "Drop Table STR Master Product Data"
            strSQL = strSQL & " Drop table tblStrMasterProductData"
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            lblprgtext.Text = "Creating Table STR Master Product Data"
            ' Like the other staging tables, it is recreated empty with its identity restarting at
            ' 1.
            strSQL = "CREATE TABLE [dbo].[tblStrMasterProductData] (  " & _
                    "[str_productdata_id] [numeric](10, 0) IDENTITY (1, 1) NOT NULL ,  " & _
                    "[str_master_id] [numeric](10, 0) NULL ,  " & _
                    "[source_product_balance] [numeric](10, 0) NULL ,  " & _
                    "[Product_Item_ID] [numeric](10, 0) NULL ,  " & _
                    "[rowguid]  uniqueidentifier ROWGUIDCOL  NOT NULL  " & _
                    ") ON [PRIMARY]"
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            Application.DoEvents()

            strSQL = "ALTER TABLE [dbo].[tblStrMasterProductData] WITH NOCHECK ADD  " & _
                    "CONSTRAINT [PK_tblStrMasterProductData] PRIMARY KEY  CLUSTERED  " & _
                    "( " & _
                    " [str_productdata_id] " & _
                    " )  ON [PRIMARY]"
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            Application.DoEvents()
            strSQL = "ALTER TABLE [dbo].[tblStrMasterProductData] ADD  " & _
                    "CONSTRAINT [DF__tblStrMas__rowgu__7AD933CC] DEFAULT (newid()) FOR [rowguid]  " & _
                    "CREATE  INDEX [str_master_id] ON [dbo].[tblStrMasterProductData]([str_master_id]) ON [PRIMARY]  " & _
                    "CREATE  INDEX [prod_id] ON [dbo].[tblStrMasterProductData]([Product_Item_ID]) ON [PRIMARY]  " & _
                    "CREATE  UNIQUE  INDEX [index_1306956228] ON [dbo].[tblStrMasterProductData]([rowguid]) ON [PRIMARY]"
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            Application.DoEvents()
            ' The vbTab pieces only pad the SQL text. The statement links Product_Item_ID to
            ' tblProductItem and str_master_id to tblStrMaster.
            strSQL = "ALTER TABLE [dbo].[tblStrMasterProductData] " & _
                    " ADD CONSTRAINT [FK_tblStrMasterProductData_tblProductItem] FOREIGN KEY " & _
                    vbTab & "( " & _
                    vbTab & "[Product_Item_ID] " & _
                    vbTab & ") REFERENCES [dbo].[tblProductItem] ( " & _
                    vbTab & vbTab & "[Product_Item_ID]    " & _
                    "), " & _
                    vbTab & "CONSTRAINT [FK_tblStrMasterProductData_tblStrMaster] FOREIGN KEY " & _
                    vbTab & "( " & _
                    vbTab & "[str_master_id]     " & _
                    ") REFERENCES [dbo].[tblStrMaster] ( " & _
                    "    [str_master_id]     " & _
                    ") "
            objDal.ExecuteQuery(strSQL, "")
            ' This restores the link from tblStrMasterProductShopData to the new
            ' tblStrMasterProductData, closing the drop-and-recreate cycle begun at 104.
            strSQL = "ALTER TABLE [dbo].[tblStrMasterProductShopData] ADD  " & _
                    "CONSTRAINT [FK_tblStrMasterProductShopData_tblStrMasterProductData] FOREIGN KEY " & _
                    " ( [str_productdata_id] ) REFERENCES [dbo].[tblStrMasterProductData] ( [str_productdata_id] )"
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            Application.DoEvents()

            lblprgtext.Text = "Deleting Data from STR Adjustment"
            ' Three nested levels: adjustments whose item belongs to an STR that is closed and
            ' received on or before the cutoff. The string opens four parentheses that stay open,
            ' and the "))))" at 190 closes them. Example: for shop 5 the inner filter gains AND
            ' ((dispatch_shop_id = 5) OR (receive_shop_id = 5)).
            strSQL = "DELETE FROM tblStrItemAdjustment WHERE (str_item_id IN (SELECT DISTINCT str_item_id FROM tblStrItems"
            strSQL = strSQL & " WHERE (str_id IN (SELECT DISTINCT str_id FROM tblStrs"
            strSQL = strSQL & " WHERE (receive_date<= '" & Format(dtpDeleteUpTo.Value, DATE_FORMAT) & "') AND (str_status = 'Close')"

            ' A shop matches as either sender or receiver, so a transfer between two shops is
            ' purged when either shop is chosen.
            If intShopId <> 0 Then
                strSQL = strSQL & " AND ((dispatch_shop_id = " & intShopId & ") OR (receive_shop_id = " & intShopId & "))"

            End If
            strSQL = strSQL & " ))))"
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            Application.DoEvents()

            'delete from str item
            lblprgtext.Text = "Deleting Data from STR Items"
            ' Child rows go before tblStrs because these IN subqueries read tblStrs. Deleting
            ' tblStrs first would leave nothing for them to match, and the items, chain rows and
            ' adjustments would remain.
            strSQL = "DELETE FROM tblStrItems WHERE (str_id IN (SELECT DISTINCT str_id FROM tblStrs"
            strSQL = strSQL & " WHERE (receive_date<= '" & _
                        Format(dtpDeleteUpTo.Value, DATE_FORMAT) & "') AND (str_status = 'Close')"

            If intShopId <> 0 Then
                strSQL = strSQL & " AND ((dispatch_shop_id = " & _
                            intShopId & ") OR " & _
                            "(receive_shop_id = " & intShopId & "))"
            End If
            ' Two closing parentheses here match the two opened by "(str_id IN (SELECT" above.
            strSQL = strSQL & " ))"
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            Application.DoEvents()

            'delete from str chain
            lblprgtext.Text = "Deleting Data from STR Chain"
            strSQL = "DELETE FROM tblStrChain WHERE (str_id IN (SELECT DISTINCT str_id FROM tblStrs"
            strSQL = strSQL & " WHERE (receive_date<= '" & _
                            Format(dtpDeleteUpTo.Value, DATE_FORMAT) & "') AND (str_status = 'Close')"
            If intShopId <> 0 Then
                strSQL = strSQL & " AND ((dispatch_shop_id = " & _
                           intShopId & ") OR " & _
                           "(receive_shop_id = " & intShopId & "))"
            End If
            strSQL = strSQL & " ))"
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            Application.DoEvents()

            'delete from str master 
            lblprgtext.Text = "Deleting Data from STR"
            ' The parent rows go last, with the same date, status and shop filter as the child
            ' deletes, so the child rows removed above belong to exactly these STRs.
            strSQL = "DELETE From tblStrs WHERE (receive_date<= '" & _
                        Format(dtpDeleteUpTo.Value, DATE_FORMAT) & "') AND (str_status = 'Close')"
            If intShopId <> 0 Then
                strSQL = strSQL & " AND ((dispatch_shop_id = " & _
                           intShopId & ") OR " & _
                           "(receive_shop_id = " & intShopId & "))"
            End If
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            Application.DoEvents()

            'Delete From STR MASTER
            lblprgtext.Text = "Deleting from STR MASTER"
            ' Only str_date is tested here, so a shop-wise run still clears tblStrMaster for every
            ' shop up to the cutoff. The two staging tables that reference tblStrMaster were
            ' recreated empty above.
            strSQL = "DELETE From tblStrMaster WHERE str_date<='" & Format(dtpDeleteUpTo.Value, DATE_FORMAT) & "'"


            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            Application.DoEvents()
            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
            Return False
        Finally
        End Try

    End Function
#End Region
#Region " Delete Physical Audit "
    ''' <summary>
    ''' The shop comes from cboShops only while that combo is enabled, and is 0 otherwise. Every
    ''' query here filters on shop_id = intShopId, so 0 matches only rows stored with shop_id 0.
    ''' </summary>
    Private Function DeletePhysicalAudit() As Boolean
        Dim drReader As SqlDataReader
        Dim intShopId As Integer
        Dim lngAuditDetailId, lngAuditMasterId As Long
        Dim objDal As New DALReports
        Dim strSQL As String
        Try
            If cboShops.Enabled Then
                intShopId = cboShops.SelectedValue
            Else
                intShopId = 0

            End If

            Application.DoEvents()
            'Find The Latest PhysicalAudit ID
            strSQL = "Select isnull(Max(PCheck_Id),0) as [PhyAud ID] FROM tblPhysicalInventoryChecks  " & _
                    " WHERE (check_date <= '" & Format(dtpDeleteUpTo.Value, DATE_FORMAT) & "')" & _
                    " AND (shop_id =" & intShopId & ")"
            ' The ISNULL(MAX) query returns exactly one row, giving 0 when the shop has no audit
            ' on or before the cutoff. The loop therefore leaves lngAuditMasterId as that single
            ' value.
            drReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
            If drReader.HasRows Then
                While drReader.Read
                    lngAuditMasterId = drReader.Item("PhyAud ID")
                    Application.DoEvents()


                End While
            End If
            ' The first reader is closed before drReader is reused. The second reader is closed
            ' only in the Finally block.
            drReader.Close()

            'Find The Latest Physical Audit Details Id
            strSQL = "Select ISNULL(max(pcheck_items_id),0) as [PAudDtl ID] from tblPhysicalInventoryItems where Shop_id=" & _
                    intShopId & " and Pcheck_id=" & lngAuditMasterId & ""
            ' The detail id is the highest item id within the latest audit found above. With no
            ' audit, the master id is 0, so this usually yields 0 as well.
            drReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
            If drReader.HasRows Then
                While drReader.Read
                    lngAuditDetailId = drReader.Item("PAudDtl ID")
                    Application.DoEvents()
                End While
            End If
            Application.DoEvents()

            'Delete Physical Audit Audit Deatil 

            strSQL = "Delete from tblPhysicalInventoryItems   where  pcheck_items_id <= " & lngAuditDetailId & " And Shop_id = " & intShopId & ""
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            'Delete Physical Audit Master

            strSQL = "Delete FROM tblPhysicalInventoryChecks " & _
                    " WHERE (check_date <= '" & Format(dtpDeleteUpTo.Value, DATE_FORMAT) & "')" & _
                    " AND (shop_id = " & intShopId & ")"
            ' Audit headers are deleted by date after their items, using the same cutoff that
            ' picked the latest audit.
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            'Delete From Shop Wasted Items

            strSQL = "DELETE FROM tblShopWastageDetails" & _
                   " WHERE (Dated <= '" & Format(dtpDeleteUpTo.Value, DATE_FORMAT) & "')" & _
                   " AND (shop_id = " & intShopId & ")"
            ' Wastage uses its own Dated column and is not tied to any audit id.
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()


            Application.DoEvents()

            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
            Return False
        Finally
            ' drReader stays Nothing if the failure happened before the first ExecuteReader, so
            ' the guard prevents a second exception inside Finally.
            If drReader IsNot Nothing Then drReader.Close()
        End Try
    End Function
#End Region
#Region "Shopwise Delete Physical Audit"
    ''' <summary>
    ''' Same steps as DeletePhysicalAudit, except that the shop id is passed in instead of read from
    ''' cboShops. A caller can therefore run it once per shop id. Passing 0 limits every statement
    ''' to rows whose shop_id is 0.
    ''' </summary>
    Private Function DeletePhysicalAuditShopWise(ByVal ShopID As Integer) As Boolean
        Dim drReader As SqlDataReader
        Dim intShopId As Integer
        Dim lngAuditDetailId, lngAuditMasterId As Long
        Dim objDal As New DALReports
        Dim strSQL As String
        Try
            intShopId = ShopID

            Application.DoEvents()
            'Find The Latest PhysicalAudit ID
            strSQL = "Select isnull(Max(PCheck_Id),0) as [PhyAud ID] FROM tblPhysicalInventoryChecks  " & _
                    " WHERE (check_date <= '" & Format(dtpDeleteUpTo.Value, DATE_FORMAT) & "')" & _
                    " AND (shop_id =" & intShopId & ")"
            drReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
            If drReader.HasRows Then
                While drReader.Read
                    ' The MAX query yields one row, so this keeps the latest audit id on or before
                    ' the cutoff, or 0 when there is none.
                    lngAuditMasterId = drReader.Item("PhyAud ID")
                    Application.DoEvents()
                End While
            End If
            drReader.Close()

            'Find The Latest Physical Audit Details Id
            strSQL = "Select ISNULL(max(pcheck_items_id),0) as [PAudDtl ID] from tblPhysicalInventoryItems where Shop_id=" & _
                    intShopId & " and Pcheck_id=" & lngAuditMasterId & ""
            drReader = SQLHelper.ExecuteReader(SQLHelper.CON_STR, CommandType.Text, strSQL)
            If drReader.HasRows Then
                While drReader.Read
                    lngAuditDetailId = drReader.Item("PAudDtl ID")
                    Application.DoEvents()
                End While
            End If
            Application.DoEvents()

            'Delete Physical Audit Audit Deatil 

            strSQL = "Delete from tblPhysicalInventoryItems   where  pcheck_items_id <= " & lngAuditDetailId & " And Shop_id = " & intShopId & ""
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            Application.DoEvents()
            'Delete Physical Audit Master
            Application.DoEvents()
            strSQL = "Delete FROM tblPhysicalInventoryChecks " & _
                    " WHERE (check_date <= '" & Format(dtpDeleteUpTo.Value, DATE_FORMAT) & "')" & _
                    " AND (shop_id = " & intShopId & ")"
            objDal.ExecuteQuery(strSQL, "")
            Application.DoEvents()
            'Delete From Shop Wasted Items

            strSQL = "DELETE FROM tblShopWastageDetails" & _
                   " WHERE (Dated <= '" & Format(dtpDeleteUpTo.Value, DATE_FORMAT) & "')" & _
                   " AND (shop_id = " & intShopId & ")"
            objDal.ExecuteQuery(strSQL, "")

            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
            Return False
        Finally
            If drReader IsNot Nothing Then drReader.Close()
        End Try
    End Function
#End Region
#Region "Validate Physical Audits"
    ''' <summary>
    ''' Returns True when every shop in scope has at least one closed audit dated on or before the
    ''' cutoff. The two branches differ in how they report missing audits. With optSelectedShops
    ''' checked, it shows a message, writes AuditMissing.txt and returns False. Otherwise it stores
    ''' the missing shops in the form fields strSkipedShops and strSkippedShopsIDs and returns
    ''' False. Exceptions are rethrown to the caller instead of being shown.
    ''' </summary>
    Private Function funValidatePhysicalAudit() As Boolean
        Dim blnCheck As Boolean = False
        Dim dtShops As DataTable
        Dim intShopId As Integer
        Dim strSQL As String
        Dim strShops As String = String.Empty
        ' This local shares its name with the form field, which is why the second branch writes
        ' the field through Me.
        Dim strSkippedShopsIDs As String = String.Empty


        Try
            If optSelectedShops.Checked = True Then
                If cboShops.Enabled Then
                    intShopId = cboShops.SelectedValue
                Else
                    intShopId = 0
                End If
                ' With no shop chosen, every row of tblDefShops is checked, in sort_order and then
                ' shop_name order.
                strSQL = "SELECT shop_id [Shop ID], shop_name [Shop Name] From tblDefShops"
                If intShopId <> 0 Then
                    strSQL = strSQL & " WHERE shop_id = " & intShopId
                End If
                strSQL = strSQL & " ORDER BY sort_order, shop_name"
                Dim objDAL As New DALReports
                dtShops = objDAL.GetDataTable(strSQL)
                For Each drShops As DataRow In dtShops.Rows

                    ' Only audits with status 'Close' count. An audit dated on or before the
                    ' cutoff that is still open leaves the shop flagged as missing.
                    strSQL = "SELECT pcheck_id  From tblPhysicalInventoryChecks " & _
                        "WHERE shop_id = " & drShops("Shop ID") & " AND check_date <= '" & _
                         Format(dtpDeleteUpTo.Value, DATE_FORMAT) & "' AND status = 'Close'"
                    Dim objnDAL As New DALReports
                    Dim dtPc As DataTable = objnDAL.GetDataTable(strSQL)
                    If dtPc.Rows.Count = 0 Then
                        blnCheck = True
                        ' The header banner is written only once, when the first shop without an
                        ' audit is found. Each later shop adds just its bracketed name.
                        If strShops = String.Empty Then
                            strShops = "**********************************************************" & vbCrLf
                            strShops = strShops & "File Generated by LS Utilities on " & Now() & " that contains shop(s) having no physical audit before given till date." & vbCrLf
                            strShops = strShops & "**********************************************************" & vbCrLf
                            strShops = strShops & "[" & drShops("Shop Name") & "]" & vbCrLf
                        Else

                            strShops = strShops & "[" & drShops("Shop Name") & "]" & vbCrLf
                        End If
                        strSkippedShopsIDs = strSkippedShopsIDs & drShops("Shop ID") & ","
                    End If
                Next

                ' The footer is appended even when no shop is missing, but the text is used only
                ' when blnCheck is set.
                strShops = strShops & "**********************************************************" & vbCrLf
                strShops = strShops & "Please Implement Physical Audit of above mentioned Shops before " & Me.dtpDeleteUpTo.Value.Date & vbCrLf
                strShops = strShops & "**********************************************************"
                ' Any single missing shop makes the whole check fail in this branch.
                If blnCheck = True Then
                    MessageBox.Show("Shop(s) Physical Audit is not found after till date. Please implement at least one physical audit.", _
                                             "No Physical Audit exist", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    funWriteToFile(strShops, "AuditMissing.txt", True)
                    Return False
                End If
                Return True
            Else

                ' The field is cleared first so a list from an earlier run cannot survive into a
                ' run where every shop passes.
                Me.strSkippedShopsIDs = String.Empty

                If cboShops.Enabled Then
                    intShopId = cboShops.SelectedValue
                Else
                    intShopId = 0
                End If
                strSQL = "SELECT shop_id [Shop ID], shop_name [Shop Name] From tblDefShops"
                If intShopId <> 0 Then
                    strSQL = strSQL & " WHERE shop_id = " & intShopId
                End If
                strSQL = strSQL & " ORDER BY sort_order, shop_name"
                Dim objnDAL As New DALReports
                dtShops = objnDAL.GetDataTable(strSQL)
                For Each drShops As DataRow In dtShops.Rows

                    strSQL = "SELECT pcheck_id  From tblPhysicalInventoryChecks " & _
                        "WHERE shop_id = " & drShops("Shop ID") & " AND check_date <= '" & _
                         Format(dtpDeleteUpTo.Value, DATE_FORMAT) & "' AND status = 'Close'"
                    Dim objSDAL As New DALReports
                    Dim dtPc As DataTable = objSDAL.GetDataTable(strSQL)
                    If dtPc.Rows.Count = 0 Then
                        blnCheck = True
                        If strShops = String.Empty Then
                            strShops = "**********************************************************" & vbCrLf
                            ' Header text for the skip report kept in strSkipedShops. Unlike the
                            ' first branch, it is not written to a file here.
                            strShops = strShops & "Following shops doesn't contains physical audit before given till date and so theire relevant data can't be deleted" & vbCrLf
                            strShops = strShops & "**********************************************************" & vbCrLf
                            strShops = strShops & "[" & drShops("Shop Name") & "]" & vbCrLf
                        Else

                            strShops = strShops & "[" & drShops("Shop Name") & "]" & vbCrLf
                        End If
                        strSkippedShopsIDs = strSkippedShopsIDs & drShops("Shop ID") & ","
                    End If
                Next
                If blnCheck = True Then
                    Me.strSkipedShops = strShops
                    ' The trailing comma is trimmed, so "3,7," becomes "3,7". The Length - 1
                    ' cannot go negative, because blnCheck is set only after at least one "id,"
                    ' was appended.
                    Me.strSkippedShopsIDs = Strings.Left(strSkippedShopsIDs, strSkippedShopsIDs.Length - 1)
                    Return False
                End If
                Return True
            End If
        Catch ex As Exception
            ' Errors are not shown here, so the caller must handle the exception.
            Throw ex
        Finally
            ' dtShops is cleared on every exit path, including after a rethrow.
            dtShops = Nothing
        End Try

    End Function
#End Region

End Class
