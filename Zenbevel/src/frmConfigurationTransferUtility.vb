''' <summary>
''' Overwrites a fixed set of configuration, product, member and security tables in the database
''' named by DAL.SQLHelper.CON_STR with the same tables from another SQL Server database picked on
''' the form. Load fills the server list and restores the last pick from the ShopServerInfo setting.
''' It also keeps the login from CON_STR in two fields that the database list and the connection
''' test reuse, so Load must run before either. Transfer may register a linked server, drops
''' foreign-key and default constraints, then truncates and refills each table in one transaction
''' committed after the last copy, and finally saves the pick back to ShopServerInfo.
''' </summary>
Public Class frmConfigurationTransferUtility

    ''' <summary>
    ''' Login name taken from CON_STR in Load. cmbServer_SelectedIndexChanged and btnTest_Click send
    ''' it to whichever server is picked, so that server needs the same SQL login. It is empty until
    ''' Load has run.
    ''' </summary>
    Private strUsername As String
    ''' <summary>
    ''' Password paired with strUsername, read from the same connection string in Load and sent to
    ''' the chosen server when listing its databases or testing a connection.
    ''' </summary>
    Private strPassword As String

    ''' <summary>
    ''' Runs the whole copy on the UI thread. The direction is fixed: the database in CON_STR is the
    ''' target and the two combos name the source. Every statement that changes the target goes
    ''' through objTrans, so an exception anywhere before the commit lands in the outer Catch and
    ''' undoes all truncates, inserts and constraint drops together. Only the linked-server
    ''' registration runs outside that transaction.
    ''' </summary>
    Private Sub btnTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransfer.Click
        ' Connection to the target database. Its Database and DataSource values decide whether a
        ' linked server is needed and where to return after the existence check switches to
        ' master.
        Dim objConnection As New SqlClient.SqlConnection(DAL.SQLHelper.CON_STR)
        ' Read before Open, so this is the catalog named in CON_STR. The connection is switched
        ' back to it after the linked-server lookup has moved it to master.
        Dim oldDBName As String = objConnection.Database
        objConnection.Open()
        Dim objPb As Utility.frmProgressBar_Dynamic
        ' The transaction starts before the input checks, so every early Exit Sub below also
        ' passes through Finally, which closes the connection and, when it exists, the progress
        ' form.
        Dim objTrans As SqlClient.SqlTransaction = objConnection.BeginTransaction
        Try
            ' Whitespace-only text counts as empty, and it is the trimmed text that the SQL below
            ' uses for the server and database names.
            If cmbServer.Text.Trim = String.Empty Then
                ShowValidationMessage("Please enter server name")
                cmbServer.Focus()
                Exit Sub

            End If
            If cmbDataBases.Text.Trim = String.Empty Then
                ShowValidationMessage("Please enter database name")
                cmbDataBases.Focus()
                Exit Sub

            End If
            ' Any answer but Yes ends the method with nothing changed. The progress form has not
            ' been created at this point, so objPb is still Nothing when Finally runs.
            If ShowConfirmationMessage("Do you want to import configuration data from selected database?", MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
                Exit Sub
            Else
                objPb = CType(Utility.Utility.ShowProgressBar_Dynamic(Me.Name, 2, "Creating link server"), Utility.frmProgressBar_Dynamic)
                ' The bar advances 49 times: once after the linked-server step, once after the
                ' constraint loop and once before each copy after the first. That fits under 51
                ' from any starting value up to 2. ProgressBar throws when Value goes past
                ' Maximum, so adding a copy step means raising this number too.
                objPb.PB.Maximum = 51
                objPb.lblStatus.Text = "Creating link server"
                ' DoEvents lets the progress form repaint and handle input between the long
                ' blocking database calls, because none of this work runs off the UI thread.
                Application.DoEvents()


                Dim strLinkSerCom As String = String.Empty
                Dim strDatabaseName As String = String.Empty
                ' Case-insensitive match against the server part of CON_STR. With CON_STR on
                ' "HOST\INST", a combo showing "host\inst" counts as the same server and the
                ' copies use three-part names. Any other text, even another name for the same
                ' machine, goes through a linked server.
                If cmbServer.Text.Trim.ToUpper <> objConnection.DataSource.ToUpper Then
                    ' The linked server is named after the full server text, which @datasrc below
                    ' also gets. For example, "HOST\INST" registers a linked server "HOST\INST"
                    ' that points to HOST\INST. Only a row with srvproduct ''
                    ' counts as existing, matching how it is added below. Single quotes are
                    ' doubled for the T-SQL literal.
                    strLinkSerCom = "use master; SELECT * FROM sysservers where srvname='" & cmbServer.Text.Trim.Replace("'", "''") & "' AND srvproduct=''"
                    ' The lookup runs on the transaction's connection. A Nothing row is read as no
                    ' matching linked server, so a later transfer from the same server skips the
                    ' add.
                    Dim dr As DataRow = (New DAL.DALReports).ReturnDataRow(strLinkSerCom, objTrans)
                    If dr Is Nothing Then
                        strLinkSerCom = "EXEC sp_addlinkedserver @server=N'" & cmbServer.Text.Trim.Replace("'", "''") & "',@srvproduct=N'',@provider=N'SQLNCLI',@datasrc=N'" & cmbServer.Text.Trim.Replace("'", "''") & "';"
                        ' Executes on a separate connection built from CON_STR rather than through
                        ' objTrans. The linked server it registers therefore stays in place
                        ' whether or not the copy later commits or rolls back.
                        DAL.SQLHelper.ExecuteNonQuery(DAL.SQLHelper.CON_STR, CommandType.Text, strLinkSerCom)
                    End If
                    ' Builds the four-part prefix for tables on the linked server, with closing
                    ' brackets doubled so the names stay bracket-quoted. Server "HOST\INST" and
                    ' database "Store" give "[HOST\INST].[Store]", and the copies then read from
                    ' "[HOST\INST].[Store].dbo.tblX".
                    strDatabaseName = "[" & cmbServer.Text.Trim.Replace("]", "]]") & "].[" & cmbDataBases.Text.Trim.Replace("]", "]]") & "]"
                    ' The "use master" in the existence check left the transaction's connection in
                    ' master. Switching back makes the unqualified names in the constraint query
                    ' and in every truncate and insert below refer to the target database. Without
                    ' this step they would be resolved in master.
                    objTrans.Connection.ChangeDatabase(oldDBName)

                Else
                    ' On the same server, a bracketed database name alone forms the prefix for
                    ' three-part names. "Store" becomes "[Store]" and the copies read
                    ' "[Store].dbo.tblDefShops", while "a]b" becomes "[a]]b]" so the bracket stays
                    ' part of the name.
                    strDatabaseName = "[" & cmbDataBases.Text.Trim.Replace("]", "]]") & "]"
                End If

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                ' Status labels name the step about to run, not the one just finished, so the text
                ' on screen when an error appears points at the failing step.
                objPb.lblStatus.Text = "Removing Constraints"

                ' Lists every foreign-key ('F') and default ('D') constraint in the target
                ' database, together with a ready-made ALTER TABLE ... DROP CONSTRAINT statement
                ' in the constraints column. Foreign keys have to go because TRUNCATE TABLE is
                ' refused on a table that a foreign key references. Rows are ordered by table
                ' name, so the drops run table by table.
                Dim strSelect As String = " SELECT OBJECT_NAME(OBJECT_ID) AS NameofConstraint, " & _
                                          " SCHEMA_NAME(schema_id) AS SchemaName, " & _
                                          " OBJECT_NAME(parent_object_id) AS TableName, " & _
                                          " type_desc AS ConstraintType," & _
                                          " type, " & _
                                          " 'Alter table ' + OBJECT_NAME(parent_object_id) + ' DRop Constraint ' + OBJECT_NAME(OBJECT_ID) as constraints " & _
                                          " FROM sys.objects " & _
                                          " WHERE type in ('F','D') " & _
                                          " order by tablename "
                ' Holds the drop statements that failed, joined with " , ", for one report after
                ' the loop. It stays empty when every drop succeeds or when the query returns no
                ' rows.
                Dim strConstraints As String = String.Empty
                Dim dtConstraints As DataTable = (New DAL.DALReports).GetDataTable(strSelect, objTrans, CommandType.Text)
                ' Each drop runs in its own Try so one failure stops neither the other drops nor
                ' the transfer. If the drops for FK1 on A and DF2 on B both fail, strConstraints
                ' ends as "Alter table A DRop Constraint FK1 , Alter table B DRop Constraint DF2".
                For Each dr1 As DataRow In dtConstraints.Rows
                    Try
                        ' Runs inside objTrans, so a successful drop is undone along with
                        ' everything else if the outer Catch rolls back.
                        DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, CStr(dr1("constraints")))

                    Catch ex As Exception
                        ' The first failure starts the list with no separator in front; each later
                        ' one is appended after " , ".
                        If strConstraints.Length = 0 Then
                            strConstraints = dr1("constraints")
                        Else
                            strConstraints &= " , " & dr1("constraints")
                        End If
                    End Try
                Next

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefDiscountShops"
                ' This is only a report and the transfer continues after the message. If a table
                ' is still referenced by a foreign key, its TRUNCATE fails further on, which ends
                ' in the outer Catch and a rollback of the whole run.
                If strConstraints.Length > 0 Then
                    ShowErrorMessage("Remove these constraints manually " & strConstraints)
                End If

                ' Every copy below follows this pattern. TRUNCATE empties the target and resets
                ' its identity seed, and IDENTITY_INSERT ON lets the key column receive the source
                ' values, so ids stored in other copied tables still match. INSERT ... SELECT then
                ' pulls the rows through the source prefix. SQL Server requires a column list
                ' while IDENTITY_INSERT is ON, and only one table per session may have it ON. Each
                ' step therefore turns it OFF before the next step turns it on for another table.
                Dim strInsert As String = " truncate table tblDefDiscountShops ; set identity_insert tblDefDiscountShops on " & _
                            " insert into tblDefDiscountShops  " & _
                            " (discount_shop_id,  discount_id, shop_id) " & _
                            " select discount_shop_id,discount_id,shop_id " & _
                            " from " & strDatabaseName & ".dbo.tblDefDiscountShops set identity_insert tblDefDiscountShops off "
                ' The whole batch is sent in one call inside the transaction. An exception from
                ' this call skips every later step and reaches the outer Catch and its rollback.
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "cboProductAcquireType"

                ' INSERT ... SELECT maps columns by position, not by name. The insert list and the
                ' select list must therefore name the same columns in the same order;
                ' Product_Acquire_Type_ID comes first in both so source keys land in the key
                ' column.
                strInsert = "truncate table cboProductAcquireType; set identity_insert cboProductAcquireType on; " & _
                            "insert into cboProductAcquireType " & _
                            " (Product_Acquire_Type_ID,field_name,field_code,sort_order,comments, " & _
                            " readonly)  " & _
                            " select Product_Acquire_Type_ID,field_name,field_code,sort_order,comments, " & _
                            " readonly " & _
                            " from " & strDatabaseName & ".dbo.cboProductAcquireType; set identity_insert cboProductAcquireType off"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "cboProductGender"
                ' After an insert with IDENTITY_INSERT ON, SQL Server raises the table's current
                ' identity value to the largest value inserted. If the source holds ids 1 to 12
                ' here and the increment is 1, the next row added normally in the target gets 13.
                strInsert = " truncate table cboProductGender;  " & _
                            " set identity_insert cboProductGender on;  " & _
                            " insert into cboProductGender  " & _
                            " (Product_Gender_ID, field_name,  field_code,  " & _
                            " sort_order,  comments,  readonly)  " & _
                            " select Product_Gender_ID, " & _
                            " field_name,  field_code,  sort_order, " & _
                            " comments,  readonly " & _
                            " from  " & strDatabaseName & ".dbo.cboProductGender ; set identity_insert cboProductGender off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "cboProductLifeType"
                ' If the insert in this batch fails, IDENTITY_INSERT may stay ON for this table on
                ' the connection. The exception already ends the sequence, so no later batch tries
                ' to switch it on for another table in the same run.
                strInsert = " truncate table cboProductLifeType; set identity_insert cboProductLifeType on; " & _
                            " insert into cboProductLifeType  " & _
                            " (Product_Life_Type_ID, " & _
                            " field_name,  field_code,  sort_order,  comments, " & _
                            " readonly)   " & _
                            " select Product_Life_Type_ID, " & _
                            " field_name,  field_code,  sort_order,  comments, " & _
                            " readonly " & _
                            " from  " & _
                            strDatabaseName & ".dbo.cboProductLifeType ;  set identity_insert cboProductLifeType off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefTemplate"
                ' This table has no comments or readonly column; each list follows its own table's
                ' schema. A column named here that is missing from either the source or the target
                ' table makes the whole batch fail and the transfer roll back.
                strInsert = " truncate table tblDefTemplate; set identity_insert tblDefTemplate on; " & _
                            "insert into tblDefTemplate  " & _
                            " (template_id, field_name, " & _
                            " field_code,  " & _
                            " sort_order, " & _
                            " line_item_id)  " & _
                            " select template_id,  " & _
                            " field_name,  field_code, " & _
                            " sort_order,  " & _
                            " line_item_id " & _
                            " from  " & strDatabaseName & ".dbo.tblDefTemplate ; " & _
                            " set identity_insert tblDefTemplate off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)


                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefProductPriceShopBased"

                ' This batch has no semicolon before SET IDENTITY_INSERT OFF. T-SQL does not need
                ' one between these statements, so the batch still runs as separate statements.
                strInsert = " truncate table tblDefProductPriceShopBased; set identity_insert tblDefProductPriceShopBased on; " & _
                            "insert into tblDefProductPriceShopBased " & _
                            " (Shop_product_price_id,Shop_id," & _
                            " Item_id,Price,Last_updated) " & _
                            " select Shop_product_price_id,Shop_id," & _
                            " Item_id,Price,Last_updated " & _
                            " from " & strDatabaseName & ".dbo.tblDefProductPriceShopBased " & _
                            " set identity_insert tblDefProductPriceShopBased off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)


                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefProductPriceCustomerBased"

                ' Rows are replaced, not merged: any customer price that exists only in the target
                ' is removed by the TRUNCATE and is not restored when the transaction commits.
                strInsert = " truncate table tblDefProductPriceCustomerBased; set identity_insert tblDefProductPriceCustomerBased on; " & _
                            "insert into tblDefProductPriceCustomerBased  " & _
                            " (customer_product_price_id, " & _
                            " customer_id, " & _
                            " shop_id, " & _
                            " Item_id, " & _
                            " Price, " & _
                            " Last_updated) " & _
                            "  " & _
                            " select customer_product_price_id, " & _
                            " customer_id,shop_id, " & _
                            " Item_id, " & _
                            " Price, " & _
                            " Last_updated " & _
                            " from  " & _
                            strDatabaseName & ".dbo.tblDefProductPriceCustomerBased ; " & _
                            " set identity_insert tblDefProductPriceCustomerBased off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)


                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefProductAssembly"

                strInsert = " truncate table tblDefProductAssembly; set identity_insert tblDefProductAssembly on; " & _
                            "insert into tblDefProductAssembly  " & _
                            " (Product_Assembly_ID,  " & _
                            " Product_Item_ID_Assembly,  " & _
                            " Product_Item_ID_Part,  " & _
                            " Quantity,  " & _
                            " Start_Date)  " & _
                            " select Product_Assembly_ID,  " & _
                            " Product_Item_ID_Assembly, " & _
                            " Product_Item_ID_Part, " & _
                            " Quantity, " & _
                            " Start_Date " & _
                            " from  " & _
                            strDatabaseName & ".dbo.tblDefProductAssembly ;  set identity_insert tblDefProductAssembly off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "cboBudgetPeriod"

                ' This table's flag column is read_only, while most lookup tables here use
                ' readonly. Each statement has to spell the columns exactly as the source and
                ' target schemas do.
                strInsert = " truncate table cboBudgetPeriod; set identity_insert cboBudgetPeriod on; " & _
                            "insert into cboBudgetPeriod  " & _
                            " (budget_period_id,  field_name,  field_code,  " & _
                            "sort_order,  comments,  read_only)  " & _
                            " select budget_period_id,  field_name,  field_code,  " & _
                            " sort_order,  comments,  read_only" & _
                            " from  " & _
                            strDatabaseName & ".dbo.cboBudgetPeriod ;  " & _
                            " set identity_insert cboBudgetPeriod off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblRCMSConfiguration"

                ' The system settings table is overwritten like every other table. After the
                ' commit, the target holds exactly the source's config_no, config_name and
                ' config_value rows.
                strInsert = " truncate table tblRCMSConfiguration; set identity_insert tblRCMSConfiguration on; " & _
                            "insert into tblRCMSConfiguration  " & _
                            " (config_id, " & _
                            " config_no, " & _
                            " config_name, " & _
                            " config_value) " & _
                            "  " & _
                            " select config_id, " & _
                            " config_no, " & _
                            " config_name, " & _
                            " config_value " & _
                            " from  " & strDatabaseName & ".dbo.tblRCMSConfiguration ; " & _
                            " set identity_insert tblRCMSConfiguration off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefAgeGroups"

                ' The key goes first in the insert list and first in the select list, matching the
                ' positional pairing that INSERT ... SELECT uses, so age_group_id values keep
                ' their source numbers.
                strInsert = " truncate table tblDefAgeGroups; set identity_insert tblDefAgeGroups on; " & _
                            "insert into tblDefAgeGroups  " & _
                            " (age_group_id, " & _
                            " line_item_id, " & _
                            " field_name, " & _
                            " field_code, " & _
                            " sort_order, " & _
                            " comments, " & _
                            " readonly)  " & _
                            " select age_group_id,  " & _
                            " line_item_id, " & _
                            " field_name, " & _
                            " field_code, " & _
                            " sort_order, " & _
                            " comments, " & _
                            " readonly " & _
                            " from  " & strDatabaseName & ".dbo.tblDefAgeGroups ; " & _
                            " set identity_insert tblDefAgeGroups off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)


                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefCalendarSeasons"

                strInsert = " truncate table tblDefCalendarSeasons; set identity_insert tblDefCalendarSeasons on; " & _
                            "insert into tblDefCalendarSeasons  " & _
                            " (calendar_season_id,field_name,field_code,start_season,end_season,sort_order, " & _
                            " comments,readonly) " & _
                            " select calendar_season_id,field_name,field_code,start_season,end_season,sort_order, " & _
                            " comments,readonly " & _
                            " from  " & strDatabaseName & ".dbo.tblDefCalendarSeasons ; " & _
                            " set identity_insert tblDefCalendarSeasons off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefCategory"
                strInsert = " truncate table tblDefCategory; set identity_insert tblDefCategory on; " & _
                            "insert into tblDefCategory  " & _
                            " (category_id, " & _
                            " line_item_id, " & _
                            " field_name, " & _
                            " field_code, " & _
                            " sort_order, " & _
                            " comments, " & _
                            " readonly)  " & _
                            " select category_id,  " & _
                            " line_item_id, " & _
                            " field_name, " & _
                            " field_code, " & _
                            " sort_order, " & _
                            " comments, readonly " & _
                            " from  " & _
                            strDatabaseName & ".dbo.tblDefCategory ;  " & _
                            " set identity_insert tblDefCategory off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefCities"

                strInsert = " truncate table tblDefCities; set identity_insert tblDefCities on; " & _
                           "insert into tblDefCities  " & _
                           " (city_id, " & _
                           " field_name, " & _
                           " field_code, " & _
                           " city_preference, " & _
                           " sort_order, " & _
                           " comments, " & _
                           " readonly)  " & _
                           " select city_id, " & _
                           " field_name,field_code, " & _
                           " city_preference, " & _
                           " sort_order, " & _
                           " comments, " & _
                           " readonly " & _
                           " from  " & strDatabaseName & ".dbo.tblDefCities ;  " & _
                           " set identity_insert tblDefCities off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefCityAreas"
                strInsert = " truncate table tblDefCityAreas; set identity_insert tblDefCityAreas on; " & _
                            "insert into tblDefCityAreas  " & _
                            " (city_area_id, " & _
                            " city_id, " & _
                            " field_name, " & _
                            " field_code, " & _
                            " sort_order, " & _
                            " comments, " & _
                            " readonly)  " & _
                            " select city_area_id,   " & _
                            " city_id, " & _
                            " field_name, " & _
                            " field_code, " & _
                            " sort_order, " & _
                            " comments, " & _
                            " readonly " & _
                            " from  " & _
                            strDatabaseName & ".dbo.tblDefCityAreas ;  " & _
                            " set identity_insert tblDefCityAreas off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefCombinitions"

                strInsert = " truncate table tblDefCombinitions; set identity_insert tblDefCombinitions on; " & _
                            " insert into tblDefCombinitions  " & _
                            " (combinition_id, " & _
                            " line_item_id, " & _
                            " field_name, " & _
                            " field_code, " & _
                            " sort_order, " & _
                            " comments, " & _
                            " readonly)  " & _
                            " select combinition_id, " & _
                            " line_item_id, field_name, " & _
                            " field_code, " & _
                            " sort_order, " & _
                            " comments, " & _
                            " readonly " & _
                            " from  " & strDatabaseName & ".dbo.tblDefCombinitions ;  " & _
                            " set identity_insert tblDefCombinitions off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefCreditCards"

                strInsert = " truncate table tblDefCreditCards; set identity_insert tblDefCreditCards on; " & _
                            "insert into tblDefCreditCards  " & _
                            " (credit_card_id, " & _
                            " field_name, " & _
                            " field_code, " & _
                            " sort_order, " & _
                            " comments, " & _
                            " readonly)  " & _
                            " select credit_card_id, " & _
                            " field_name, " & _
                            " field_code, " & _
                            " sort_order, " & _
                            " comments, " & _
                            " readonly " & _
                            " from  " & strDatabaseName & ".dbo.tblDefCreditCards ;  " & _
                            " set identity_insert tblDefCreditCards off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefDefects"

                strInsert = " truncate table tblDefDefects; set identity_insert tblDefDefects on; " & _
                            "insert into tblDefDefects  " & _
                            " (defect_id, " & _
                            " line_item_id, " & _
                            " field_name, field_code, " & _
                            " sort_order, " & _
                            " comments, " & _
                            " readonly)  " & _
                            " select defect_id, " & _
                            " line_item_id, " & _
                            " field_name,field_code, " & _
                            " sort_order, " & _
                            " comments, " & _
                            " readonly " & _
                            " from  " & strDatabaseName & ".dbo.tblDefDefects ; " & _
                            " set identity_insert tblDefDefects off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefEmployeeType"

                ' If the source table is empty, the target ends up empty as well, because the
                ' TRUNCATE has already run and the insert adds no rows.
                strInsert = " truncate table tblDefEmployeeType; set identity_insert tblDefEmployeeType on; " & _
                            "insert into tblDefEmployeeType  " & _
                            " (employee_type_id, " & _
                            " field_name, " & _
                            " field_code, " & _
                            " sort_order, " & _
                            " comments, " & _
                            " readonly)  " & _
                            " select employee_type_id, " & _
                            " field_name, " & _
                            " field_code, " & _
                            " sort_order, " & _
                            " comments, " & _
                            " readonly " & _
                            " from  " & strDatabaseName & ".dbo.tblDefEmployeeType ; " & _
                            " set identity_insert tblDefEmployeeType off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefLineItems"
                ' The product_code column and the GL and assortment columns exist only in this
                ' table's list. Any target column left out of a list gets no copied value: with
                ' its default dropped above it becomes NULL, or the insert fails if the column
                ' does not allow NULL.
                strInsert = " truncate table tblDefLineItems; set identity_insert tblDefLineItems on; " & _
                            "insert into tblDefLineItems  " & _
                            " (line_item_id, field_name, field_code, product_code, sort_order, comments, readonly, gl_acc_LineItem,  IsAssortmentEnabled) " & _
                            " select line_item_id, field_name,field_code, product_code, sort_order, comments, readonly, gl_acc_LineItem,  IsAssortmentEnabled " & _
                            " from  " & strDatabaseName & ".dbo.tblDefLineItems ; " & _
                            " set identity_insert tblDefLineItems off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefLocations"

                strInsert = " truncate table tblDefLocations; set identity_insert tblDefLocations on; " & _
                            "insert into tblDefLocations  " & _
                            " (location_id, parent_location_id, shop_id, field_name,field_code, sort_order,  comments) " & _
                            " select location_id, parent_location_id, shop_id, field_name,field_code, sort_order, comments " & _
                            " from  " & strDatabaseName & ".dbo.tblDefLocations ; set identity_insert tblDefLocations off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefMemberTypes"

                strInsert = " truncate table tblDefMemberTypes; set identity_insert tblDefMemberTypes on; " & _
                            "insert into tblDefMemberTypes  " & _
                            " (member_type_id, " & _
                            " field_name, " & _
                            " field_code, " & _
                            " discount_percentage, " & _
                            " percentage_code, " & _
                            " comments, " & _
                            " readonly, " & _
                            " sort_order, " & _
                            " default_type, " & _
                            " EarningPointsPercentage)  " & _
                            " select member_type_id, " & _
                            " field_name, " & _
                            " field_code, " & _
                            " discount_percentage, " & _
                            " percentage_code, " & _
                            " comments, " & _
                            " readonly, " & _
                            " sort_order, " & _
                            " default_type," & _
                            " EarningPointsPercentage" & _
                            " from  " & strDatabaseName & ".dbo.tblDefMemberTypes ; " & _
                            " set identity_insert tblDefMemberTypes off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefPackagingCodes"

                strInsert = " truncate table tblDefPackagingCodes; set identity_insert tblDefPackagingCodes on; " & _
                            "insert into tblDefPackagingCodes " & _
                            " (packaging_code_id, " & _
                            " line_item_id, " & _
                            " field_name, " & _
                            " field_code, " & _
                            " sort_order, " & _
                            " comments, " & _
                            " readonly)  " & _
                            " select packaging_code_id, " & _
                            " line_item_id, " & _
                            " field_name, " & _
                            " field_code," & _
                            " sort_order," & _
                            " comments," & _
                            " readonly" & _
                            " from  " & strDatabaseName & ".dbo.tblDefPackagingCodes ; " & _
                            " set identity_insert tblDefPackagingCodes off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefProductGroups"
                strInsert = " truncate table tblDefProductGroups; set identity_insert tblDefProductGroups on; " & _
                            "insert into tblDefProductGroups " & _
                            " (product_group_id, " & _
                            " line_item_id, " & _
                            " field_name, " & _
                            " field_code, sort_order, comments, readonly) " & _
                            " select product_group_id, " & _
                            " line_item_id, " & _
                            " field_name,field_code, sort_order, comments, readonly" & _
                            " from  " & strDatabaseName & ".dbo.tblDefProductGroups ; " & _
                            " set identity_insert tblDefProductGroups off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefProductValueAdditionBy"

                strInsert = " truncate table tblDefProductValueAdditionBy; set identity_insert tblDefProductValueAdditionBy on; " & _
                            "insert into tblDefProductValueAdditionBy " & _
                            " (Value_Addition_By_ID, " & _
                            " Field_Name, field_code, " & _
                            " sort_order, comments, readonly)  " & _
                            " select Value_Addition_By_ID,  " & _
                            " Field_Name,field_code, sort_order, comments, readonly " & _
                            " from  " & strDatabaseName & ".dbo.tblDefProductValueAdditionBy ; set identity_insert tblDefProductValueAdditionBy off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefSeasons"

                strInsert = " truncate table tblDefSeasons; set identity_insert tblDefSeasons on; " & _
                            "insert into tblDefSeasons " & _
                            " (season_id, " & _
                            " top_season, " & _
                            " field_name, " & _
                            " field_code, " & _
                            " sort_order, " & _
                            " comments, " & _
                            " readonly)  " & _
                            " select season_id, " & _
                            " top_season, " & _
                            " field_name,field_code, " & _
                            " sort_order, comments, readonly" & _
                            " from  " & strDatabaseName & ".dbo.tblDefSeasons ; " & _
                            " set identity_insert tblDefSeasons off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefShopCreditCards"

                strInsert = " truncate table tblDefShopCreditCards; set identity_insert tblDefShopCreditCards on; " & _
                            "insert into tblDefShopCreditCards " & _
                            " (shop_credit_card_id, " & _
                            " shop_id, " & _
                            " credit_card_id, " & _
                            " credit_card_commission, " & _
                            " comments, " & _
                            " sort_order, " & _
                            " readonly)  " & _
                            " select shop_credit_card_id," & _
                            " shop_id, " & _
                            " credit_card_id, " & _
                            " credit_card_commission, " & _
                            " comments, " & _
                            " sort_order, " & _
                            " readonly" & _
                            " from  " & _
                            strDatabaseName & ".dbo.tblDefShopCreditCards ; " & _
                            " set identity_insert tblDefShopCreditCards off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefShopEmployees"

                strInsert = " truncate table tblDefShopEmployees; set identity_insert tblDefShopEmployees on; " & _
                            "insert into tblDefShopEmployees " & _
                            " (shop_employee_id, " & _
                            " shop_id, " & _
                            " field_name," & _
                            " field_Code,  " & _
                            " employee_type_id," & _
                            " salary," & _
                            " start_date, " & _
                            " end_date," & _
                            " sort_order," & _
                            " readonly," & _
                            " IsSalesperson) " & _
                            " select shop_employee_id, " & _
                            " shop_id," & _
                            " field_name,field_Code, " & _
                            " employee_type_id,salary,start_date, " & _
                            " end_date,sort_order,readonly," & _
                            " IsSalesperson" & _
                            " from  " & _
                            strDatabaseName & ".dbo.tblDefShopEmployees ; " & _
                            " set identity_insert tblDefShopEmployees off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefShopGroups"

                strInsert = " truncate table tblDefShopGroups; set identity_insert tblDefShopGroups on; " & _
                            "insert into tblDefShopGroups " & _
                            " (shop_group_id, " & _
                            " field_name, field_code, " & _
                            " sort_order, " & _
                            " comments, " & _
                            " readonly)  " & _
                            " select shop_group_id, " & _
                            " field_name,field_code, " & _
                            " sort_order, " & _
                            " comments, " & _
                            " readonly" & _
                            " from  " & _
                            strDatabaseName & ".dbo.tblDefShopGroups ; " & _
                            " set identity_insert tblDefShopGroups off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefShops"

                ' The insert and select lists each name the same 44 columns in the same order. A
                ' shop column missing from both lists is left NULL in the target if its default
                ' constraint was dropped above, or makes the insert fail if it does not allow
                ' NULL.
                strInsert = " truncate table tblDefShops; set identity_insert tblDefShops on; " & _
                            "insert into tblDefShops " & _
                            " (shop_id, " & _
                            " shop_name, " & _
                            " shop_code, " & _
                            " shop_priority, " & _
                            " ownership, " & _
                            " shop_group_id, " & _
                            " shop_type, " & _
                            " opening_date, " & _
                            " closing_date, " & _
                            " city_id, " & _
                            " membership_from, " & _
                            " membership_to, " & _
                            " sort_order, " & _
                            " shop_email, " & _
                            " address,  " & _
                            " phone1,  " & _
                            " phone2," & _
                            " comments," & _
                            " last_membership_no, " & _
                            " member_fee_exemption, " & _
                            " fee_exempt_sdate, " & _
                            " fee_exempt_edate, " & _
                            " last_Invoice,  " & _
                            " STN_no,  " & _
                            " NTN_no, " & _
                            " Print_STN, " & _
                            " print_NTN, " & _
                            " STPercentage, " & _
                            " STApplicable, " & _
                            " IsReplecatedShop, " & _
                            " new_item_in_str_dispatch, " & _
                            "physical_audit_implement, " & _
                            " isWholeSales," & _
                            " IsMembershipSecurity," & _
                            " isInvoiceHolding," & _
                            "  ITPercentage,  " & _
                            " ShopMembershipCode, " & _
                            " gl_acc_sale, " & _
                            " gl_acc_expense,  " & _
                            " gl_acc_phy_audit_expense," & _
                            " gl_acc_cash_in_hand,  " & _
                            " gl_acc_COGS, " & _
                            " gl_acc_cr_card_rec, " & _
                             " gl_shop_code) " & _
                            " select shop_id,  " & _
                            " shop_name, " & _
                            " shop_code, " & _
                            "  shop_priority, " & _
                            " ownership, " & _
                            " shop_group_id, " & _
                            " shop_type," & _
                            " opening_date," & _
                            " closing_date, " & _
                            " city_id, " & _
                            " membership_from, " & _
                            " membership_to,  " & _
                            " sort_order, " & _
                            " shop_email, " & _
                            " address, " & _
                            " phone1, " & _
                            " phone2, " & _
                            " comments, " & _
                            " last_membership_no, " & _
                            " member_fee_exemption, " & _
                            " fee_exempt_sdate, " & _
                            " fee_exempt_edate, " & _
                            " last_Invoice,  " & _
                            " STN_no,  " & _
                            " NTN_no,  " & _
                            " Print_STN,  " & _
                            " print_NTN, " & _
                            " STPercentage, " & _
                            " STApplicable, " & _
                            " IsReplecatedShop,  " & _
                            " new_item_in_str_dispatch, " & _
                            " physical_audit_implement, " & _
                            " isWholeSales, " & _
                            " IsMembershipSecurity, " & _
                            " isInvoiceHolding, " & _
                            " ITPercentage, " & _
                            " ShopMembershipCode, " & _
                            " gl_acc_sale, " & _
                            " gl_acc_expense,  " & _
                            " gl_acc_phy_audit_expense,  " & _
                            " gl_acc_cash_in_hand,  " & _
                            " gl_acc_COGS, " & _
                            " gl_acc_cr_card_rec, " & _
                            " gl_shop_code" & _
                            " from  " & _
                            strDatabaseName & ".dbo.tblDefShops ;  " & _
                            " set identity_insert tblDefShops off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefShopSeasons"

                strInsert = " truncate table tblDefShopSeasons; set identity_insert tblDefShopSeasons on; " & _
                            "insert into tblDefShopSeasons " & _
                            " (shop_season_id,  " & _
                            " season_id,  " & _
                            " shop_id,  " & _
                            " sort_order,  " & _
                            " readonly,  " & _
                            " comments, " & _
                            " start_date_day, " & _
                            " start_date_month, " & _
                            " end_date_day,  " & _
                            " end_date_month)  " & _
                            " select shop_season_id, " & _
                            " season_id, " & _
                            " shop_id," & _
                            " sort_order, " & _
                            " readonly," & _
                            " comments, " & _
                            " start_date_day, " & _
                            " start_date_month, " & _
                            " end_date_day," & _
                            " end_date_month " & _
                            " from  " & strDatabaseName & ".dbo.tblDefShopSeasons ; " & _
                            " set identity_insert tblDefShopSeasons off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblMemberInfo"

                ' Member rows are replaced in full, including credit_limit and allow_credit.
                ' Members that exist only in the target database are gone after the commit.
                strInsert = " truncate table tblMemberInfo; set identity_insert tblMemberInfo on; " & _
                            "insert into tblMemberInfo " & _
                            " (member_id," & _
                            "shop_id,  " & _
                            "member_no," & _
                            "member_ref_no,  " & _
                            "fee_exemption, " & _
                            " member_type_id,start_date, " & _
                            "expiry_date, " & _
                            "member_name, " & _
                            "member_occupation, " & _
                            " spouse_name, " & _
                            "spouse_occupation, " & _
                            "house_address,  " & _
                            "block_address,  " & _
                            "street_address, " & _
                            "city_ID, " & _
                            "City_Area_ID, country,  " & _
                            "email,phone_Res,  " & _
                            "phone_Off,  " & _
                            "phone_Mobile, " & _
                            "status," & _
                            "mailing_status," & _
                            "group_id, " & _
                            "card_duplicate_no, " & _
                            "comments, " & _
                            "member_dob,  " & _
                            "member_anni, " & _
                            "nic_no, " & _
                            "gender, " & _
                            "end_date, " & _
                            "Member_Security_Code," & _
                            "credit_limit," & _
                            "allow_credit," & _
                            "Cust_Address," & _
                            "member_redemption_shop_id, " & _
                            "gl_acc_member)" & _
                            " select member_id, " & _
                            "shop_id, " & _
                            "member_no, " & _
                            "member_ref_no, " & _
                            "fee_exemption, " & _
                            "member_type_id, " & _
                            "start_date, " & _
                            "expiry_date, " & _
                            "member_name, " & _
                            "member_occupation, " & _
                            "spouse_name, " & _
                            "spouse_occupation, " & _
                            "house_address, " & _
                            "block_address, " & _
                            "street_address, " & _
                            "city_ID, " & _
                            "City_Area_ID, " & _
                            "country, " & _
                            "email, " & _
                            "phone_Res, " & _
                            "phone_Off, " & _
                            "phone_Mobile, " & _
                            "status, " & _
                            "mailing_status, " & _
                            "group_id, " & _
                            "card_duplicate_no, " & _
                            "comments, " & _
                            "member_dob, " & _
                            "member_anni, " & _
                            "nic_no," & _
                            "gender, " & _
                            "end_date," & _
                            "Member_Security_Code," & _
                            "credit_limit," & _
                            "allow_credit, " & _
                            "Cust_Address, " & _
                            "member_redemption_shop_id, gl_acc_member" & _
                            " from  " & strDatabaseName & ".dbo.tblMemberInfo ;  " & _
                            " set identity_insert tblMemberInfo off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)


                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblPaymentType"

                ' SET IDENTITY_INSERT ON fails on a table that has no identity column, so every
                ' table listed in this method must have one in the target, even a two-column table
                ' like this.
                strInsert = " truncate table tblPaymentType; set identity_insert tblPaymentType on; " & _
                            "insert into tblPaymentType " & _
                            " (payment_type_id, payment_type)" & _
                            " select payment_type_id, payment_type" & _
                            " from  " & strDatabaseName & ".dbo.tblPaymentType ; " & _
                            " set identity_insert tblPaymentType off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblSecurityGroupShops"

                strInsert = " truncate table tblSecurityGroupShops; set identity_insert tblSecurityGroupShops on; " & _
                            "insert into tblSecurityGroupShops " & _
                            " (Region_Group_Id, " & _
                            " Group_Id, " & _
                            " Shop_Id)" & _
                            " select Region_Group_Id, " & _
                            " Group_Id," & _
                            " Shop_Id " & _
                            " from  " & strDatabaseName & ".dbo.tblSecurityGroupShops ; " & _
                            " set identity_insert tblSecurityGroupShops off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblSecurityForm"

                ' Form, control, group, user and right tables are refilled one after another in
                ' this same transaction, so after the commit the security tables all hold the
                ' source's rows with their source ids.
                strInsert = " truncate table tblSecurityForm; set identity_insert tblSecurityForm on; " & _
                            "insert into tblSecurityForm (FORM_ID,FORM_NAME,FORM_LABEL,FORM_CATEGORY,IsInUse,SortOrder," & _
                            " Form_Name_New,EmailAlertsON)" & _
                            " select FORM_ID,FORM_NAME,FORM_LABEL,FORM_CATEGORY,IsInUse,SortOrder," & _
                            " Form_Name_New, EmailAlertsON " & _
                            " from  " & strDatabaseName & ".dbo.tblSecurityForm ; " & _
                            " set identity_insert tblSecurityForm off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblSecurityFormControl"

                strInsert = " truncate table tblSecurityFormControl; set identity_insert tblSecurityFormControl on; " & _
                            "insert into tblSecurityFormControl (ControlID,FormID,ControlCaption,ControlName) " & _
                            " select ControlID,FormID,ControlCaption,ControlName " & _
                            " from  " & strDatabaseName & ".dbo.tblSecurityFormControl ; " & _
                            " set identity_insert tblSecurityFormControl off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblSecurityGroup"

                strInsert = " truncate table tblSecurityGroup; set identity_insert tblSecurityGroup on; " & _
                            "insert into tblSecurityGroup (GROUP_ID,SHOP_ID,GROUP_NAME,GROUP_TYPE,GROUP_COMMENTS,IsSelectedShop) " & _
                            " select GROUP_ID,SHOP_ID,GROUP_NAME,GROUP_TYPE,GROUP_COMMENTS,IsSelectedShop " & _
                            " from  " & strDatabaseName & ".dbo.tblSecurityGroup ; " & _
                            " set identity_insert tblSecurityGroup off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "TblSecurityUser"

                ' User rows, including User_log_Password exactly as stored, become those of the
                ' source database. Any user that exists only in the target is removed.
                strInsert = " truncate table TblSecurityUser; set identity_insert TblSecurityUser on; " & _
                            "insert into TblSecurityUser " & _
                            " (User_id," & _
                            "GROUP_ID," & _
                            "User_name, " & _
                            "user_log_id," & _
                            " User_log_Password," & _
                            "USER_EMAIL," & _
                            "USER_COMMENTS," & _
                            "Shop_id," & _
                            "end_date," & _
                            "isCostUser," & _
                            "SystemLanguage," & _
                            "IsRightToLeft," & _
                            "IsWebUser," & _
                            "ApplyAdjustment," & _
                            "ApplyOpenAdjustment," & _
                            "AllowPOSDiscountEditing," & _
                            "AllowPOSPriceEditing," & _
                            "RestrictPOSCustomerEntry," & _
                            "RestrictPOSProductEntry) " & _
                            " select User_id," & _
                            "GROUP_ID," & _
                            "User_name, " & _
                            "user_log_id, " & _
                            "User_log_Password," & _
                            "USER_EMAIL," & _
                            "USER_COMMENTS," & _
                            "Shop_id," & _
                            "end_date,isCostUser," & _
                            "SystemLanguage," & _
                            "IsRightToLeft," & _
                            "IsWebUser," & _
                            "ApplyAdjustment," & _
                            "ApplyOpenAdjustment," & _
                            "AllowPOSDiscountEditing," & _
                            "AllowPOSPriceEditing," & _
                            "RestrictPOSCustomerEntry," & _
                            "RestrictPOSProductEntry" & _
                            " from  " & strDatabaseName & ".dbo.TblSecurityUser ; " & _
                            " set identity_insert TblSecurityUser off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblSecurityControlRight"

                strInsert = " truncate table tblSecurityControlRight; set identity_insert tblSecurityControlRight on; " & _
                            "insert into tblSecurityControlRight " & _
                            " (RightsID,GroupID,ControlID) " & _
                            " select RightsID,GroupID,ControlID " & _
                            " from  " & strDatabaseName & ".dbo.tblSecurityControlRight ; " & _
                            " set identity_insert tblSecurityControlRight off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblShopConfiguration"

                strInsert = " truncate table tblShopConfiguration; set identity_insert tblShopConfiguration on; " & _
                            "insert into tblShopConfiguration " & _
                            " (config_id,config_no,shop_id,config_name,config_value) " & _
                            " select config_id,config_no,shop_id,config_name,config_value " & _
                            " from  " & strDatabaseName & ".dbo.tblShopConfiguration ; " & _
                            " set identity_insert tblShopConfiguration off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblShopConfiguration"

                strInsert = " truncate table tblShopConfiguration; set identity_insert tblShopConfiguration on; " & _
                            "insert into tblShopConfiguration " & _
                            " (config_id,config_no,shop_id,config_name,config_value) " & _
                            " select config_id,config_no,shop_id,config_name,config_value " & _
                            " from  " & strDatabaseName & ".dbo.tblShopConfiguration ; " & _
                            " set identity_insert tblShopConfiguration off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefProducts"

                ' Both lists hold the same 40 columns in the same order, including
                ' Product_Thumbnail and Product_Pic. When a linked server is used, that picture
                ' data is also pulled across it.
                strInsert = " truncate table tblDefProducts; set identity_insert tblDefProducts on; " & _
                            "insert into tblDefProducts " & _
                            " (product_id,line_item_id,item_name,sort_order,category_id,Gender, " & _
                            " Average_cost,product_life_type,Product_code,Product_number,calendar_season_id, " & _
                            " Technical_details,supplier_id,Basic_designed,Value_addition_by_ID,Product_group_id, " & _
                            " Acquire_type,Manufacture_type,Purchase_type,Packaging_code_id,Age_groups_id, " & _
                            " status,IsDefault,mem_discount_criteria,custom_discount,number_of_pieces, " & _
                            "Creation_Date,Product_Thumbnail,Product_Pic,subcategory_id,Cost_Type,IsUserDefine, " & _
                            " Other_Code,Pur_Con_Unit,Pur_Con_factor,Tax_At_Retail_Price,Sale_Tax,Barcode_Print, vat,vat_type) " & _
                            " select product_id,line_item_id,item_name,sort_order,category_id,Gender, " & _
                            "  Average_cost,product_life_type,Product_code,Product_number,calendar_season_id, " & _
                            "  Technical_details,supplier_id,Basic_designed,Value_addition_by_ID,Product_group_id, " & _
                            "  Acquire_type,Manufacture_type,Purchase_type,Packaging_code_id,Age_groups_id, " & _
                            "  status,IsDefault,mem_discount_criteria,custom_discount,number_of_pieces, " & _
                            " Creation_Date,Product_Thumbnail,Product_Pic,subcategory_id,Cost_Type,IsUserDefine, " & _
                            "Other_Code,Pur_Con_Unit,Pur_Con_factor,Tax_At_Retail_Price,Sale_Tax, " & _
                            "Barcode_Print,  vat, vat_type" & _
                            " from  " & strDatabaseName & ".dbo.tblDefProducts ; " & _
                            " set identity_insert tblDefProducts off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblProductItem"

                strInsert = " truncate table tblProductItem; set identity_insert tblProductItem on; " & _
                            "insert into tblProductItem " & _
                            " (Product_Item_ID,Product_ID,Size_ID,Product_Combinition_ID,Avg_Cost_Price, " & _
                            " CustomerSKUCode,Combinition_id) " & _
                            " select Product_Item_ID,Product_ID,Size_ID,Product_Combinition_ID,Avg_Cost_Price, " & _
                            " CustomerSKUCode, Combinition_id " & _
                            " from  " & strDatabaseName & ".dbo.tblProductItem ; " & _
                            " set identity_insert tblProductItem off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefProductPrice"

                strInsert = " truncate table tblDefProductPrice; set identity_insert tblDefProductPrice on; " & _
                            "insert into tblDefProductPrice " & _
                            " (product_price_id,product_price,start_date,end_date,readonly,product_item_id) " & _
                            " select product_price_id,product_price,start_date,end_date,readonly,product_item_id " & _
                            " from  " & strDatabaseName & ".dbo.tblDefProductPrice ; " & _
                            " set identity_insert tblDefProductPrice off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefDiscounts"

                ' Discounts are refilled here, while tblDefDiscountShops and
                ' tblDefDiscountProducts are filled in their own steps. Each table is copied in
                ' its own batch, so each one reads the source at a different moment within the
                ' run.
                strInsert = " truncate table tblDefDiscounts; set identity_insert tblDefDiscounts on; " & _
                            "insert into tblDefDiscounts " & _
                            " (discount_id,discount_name,discount_code," & _
                            "discount_duration,discount_start_date," & _
                            " discount_end_date,sort_order,discount,discount_type,charged_to,which_products, " & _
                            " comments,discount_category,which_shops,readonly,mkt_applicable_for,discount_start_time, " & _
                            " discount_end_time,Is_All_Time,Is_All_Days,Days_of_Weeks) " & _
                            " select discount_id,discount_name,discount_code,discount_duration,discount_start_date, " & _
                            " discount_end_date,sort_order,discount,discount_type,charged_to,which_products, " & _
                            " comments,discount_category,which_shops,readonly,mkt_applicable_for,discount_start_time, " & _
                            " discount_end_time, Is_All_Time, Is_All_Days, Days_of_Weeks" & _
                            " from  " & strDatabaseName & ".dbo.tblDefDiscounts ; " & _
                            " set identity_insert tblDefDiscounts off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefDiscountProducts"

                strInsert = " truncate table tblDefDiscountProducts; set identity_insert tblDefDiscountProducts on; " & _
                            "insert into tblDefDiscountProducts " & _
                            " (discount_product_id,discount_id,discount,discount_type,Product_Item_ID)" & _
                            " select discount_product_id,discount_id,discount,discount_type,Product_Item_ID " & _
                            " from  " & strDatabaseName & ".dbo.tblDefDiscountProducts ; " & _
                            " set identity_insert tblDefDiscountProducts off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tblDefsizes"
                strInsert = " truncate table tblDefsizes; set identity_insert tblDefsizes on; " & _
                            "insert into tblDefsizes " & _
                            " (size_id,line_item_id,field_name,field_code," & _
                            "sort_order,comments,readonly) " & _
                            " select size_id,line_item_id,field_name,field_code, " & _
                            "sort_order,comments,readonly " & _
                            " from  " & strDatabaseName & ".dbo.tblDefsizes ; " & _
                            "  set identity_insert tblDefsizes off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                Application.DoEvents()
                objPb.PB.Value += 1
                Application.DoEvents()
                objPb.lblStatus.Text = "tbldefCombinitions"

                strInsert = " truncate table tbldefCombinitions; set identity_insert tbldefCombinitions on; " & _
                            "insert into tbldefCombinitions  " & _
                             " (combinition_id,line_item_id,field_name,field_code,sort_order,comments,readonly) " & _
                            " select combinition_id,line_item_id,field_name,field_code,sort_order,comments,readonly " & _
                            " from  " & strDatabaseName & ".dbo.tbldefCombinitions ;   " & _
                            " set identity_insert tbldefCombinitions off;"
                DAL.SQLHelper.ExecuteNonQuery(objTrans, CommandType.Text, strInsert)

                ' Makes every drop, truncate and insert above permanent at once. Nothing before
                ' this point has changed the target outside the transaction.
                objTrans.Commit()

                'change server and database name in the app config
                Try

                    ' Runs only after the commit and inside its own Try with an empty Catch. A
                    ' failure writing the config file therefore leaves the committed copy in place
                    ' and never reaches the outer Catch, where Rollback on a finished transaction
                    ' would raise another error. OpenExeConfiguration with None opens the
                    ' executable's own .config file.
                    Dim Configuration As System.Configuration.Configuration = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.None)
                    'make connection string setting
                    Configuration.AppSettings.Settings.Remove("ShopServerInfo")
                    ' Stored as "server,database" from the untrimmed combo text. Load splits it on
                    ' the comma and uses it only when exactly two parts come back:
                    ' "HOST\INST,Store" restores both combos, while a database name containing a
                    ' comma gives three parts and is ignored.
                    Configuration.AppSettings.Settings.Add("ShopServerInfo", cmbServer.Text & "," & cmbDataBases.Text)
                    Configuration.Save(System.Configuration.ConfigurationSaveMode.Full)

                    ' RefreshSection drops the cached appSettings section, so later AppSettings
                    ' reads in this run, such as the next Load of this form, see the new value.
                    System.Configuration.ConfigurationManager.RefreshSection("appSettings")
                Catch ex As Exception

                End Try
            End If

            ' Reached only on the confirmed path after the commit, because declining the
            ' confirmation exits earlier.
            ShowInformationMessage("Configuration has been tranfered successfully")

        Catch ex As Exception
            ' Shows the error text and undoes everything done through objTrans, including the
            ' constraint drops. A linked server added in this run stays registered, because it was
            ' created outside the transaction.
            ShowErrorMessage(ex.Message)
            objTrans.Rollback()
        Finally
            ' Finally also runs on every Exit Sub above. objPb is set only once the user confirms,
            ' which is why it is checked for Nothing before Close.
            objConnection.Close()
            If objPb IsNot Nothing Then objPb.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form by filling cmbServer, capturing the login from CON_STR and restoring the
    ''' last transfer's server and database. An error not handled by the inner Try blocks is shown
    ''' as a message and leaves the form partly filled.
    ''' </summary>
    Private Sub frmConfigurationTransferUtility_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' get the list of servers available
            Dim instance As System.Data.Sql.SqlDataSourceEnumerator = System.Data.Sql.SqlDataSourceEnumerator.Instance()
            ' GetDataSources asks the network for SQL Server instances and returns ServerName,
            ' InstanceName, IsClustered and Version. Instances that do not answer are missing, and
            ' the combo still accepts a typed name. The call blocks the form while it waits.
            ' Mono does not implement it: the list then holds the configured server (CON_STR's).
            Dim table As System.Data.DataTable
            Try
                table = instance.GetDataSources()
            Catch ex As NotImplementedException
                ' Builds the two columns that the computed Servers column below reads, with one
                ' row for the server in CON_STR and an empty instance, so the combo offers at
                ' least that server.
                table = New DataTable
                table.Columns.Add("ServerName")
                table.Columns.Add("InstanceName")
                ' SqlConnectionStringBuilder parses CON_STR and returns its Data Source value, for
                ' example "HOST\INST". The computed column shows it unchanged because the instance
                ' part is ''.
                table.Rows.Add(New SqlClient.SqlConnectionStringBuilder(DAL.SQLHelper.CON_STR).DataSource, "")
            End Try

            ' add table column for servers
            table.Columns.Add("Servers", GetType(String), _
                "iif( isnull(InstanceName, '') = ''  , ServerName , ServerName + '\' + InstanceName)")

            ' Both members use the computed Servers column. ServerName "HOST" with InstanceName
            ' "INST" shows "HOST\INST", while a NULL or empty InstanceName shows just "HOST", the
            ' text that the transfer compares against CON_STR and uses as the linked server name.
            cmbServer.DisplayMember = "Servers"
            cmbServer.ValueMember = "Servers"
            'get username and pasword
            Dim smb As System.Data.SqlClient.SqlConnectionStringBuilder
            ' The credentials are read before the DataSource below is set. Binding a non-empty
            ' table selects its first server and raises cmbServer_SelectedIndexChanged, which
            ' connects with strUsername and strPassword.
            smb = New SqlClient.SqlConnectionStringBuilder(DAL.SQLHelper.CON_STR)
            strUsername = smb.UserID
            strPassword = smb.Password
            cmbServer.DataSource = table
            Try
                ' AppSettings returns Nothing for a missing key, so on a first run Split throws
                ' and the empty Catch keeps the bound defaults.
                Dim strServer() As String = System.Configuration.ConfigurationManager.AppSettings("ShopServerInfo").Split(",")
                ' The value needs exactly one comma. "HOST,Store" fills both combos, while "HOST"
                ' alone, or a value with two commas, is skipped.
                If strServer.Length = 2 Then
                    cmbServer.Text = strServer(0)
                    cmbDataBases.Text = strServer(1)
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs whenever the server selection changes, including when Load binds the server list. On
    ''' success the database combo is rebound to the server's list, shown and keyed by its name
    ''' column; otherwise the previous list stays and a validation message appears.
    ''' </summary>
    Private Sub cmbServer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbServer.SelectedIndexChanged
        Try
            Dim objDBManager As New DAL.DBBackupDAL
            ' Connects with the login kept from CON_STR. Any result other than True leads to the
            ' server-not-found message.
            If objDBManager.ConnectToServer(cmbServer.Text, strUsername, strPassword) = True Then
                Dim dt As New DataTable
                cmbDataBases.DisplayMember = "name"
                cmbDataBases.ValueMember = "name"
                dt = objDBManager.GetDBList()
                cmbDataBases.DataSource = dt
            Else
                ShowValidationMessage(GetMessageString("gMsgServerNotFoundValidation"))
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmDefArea_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' VB evaluates = before And, so the test is e.Control And (e.KeyCode = Keys.X), a
            ' Boolean And of two flags. Ctrl+X closes the form only while btnExit is enabled.
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks whether the typed server and database accept the login kept from CON_STR. The builder
    ''' stores each typed text as a single value in the connection string. Any exception from Open,
    ''' whether an unknown server, a bad database name or a refused login, gives the same failure
    ''' message with no details.
    ''' </summary>
    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        Try
            Dim smb As New System.Data.SqlClient.SqlConnectionStringBuilder
            smb.DataSource = cmbServer.Text.Trim
            smb.InitialCatalog = cmbDataBases.Text.Trim
            smb.UserID = strUsername
            smb.Password = strPassword
            Dim objConnection As New SqlClient.SqlConnection(smb.ToString)

            objConnection.Open()
            ShowInformationMessage("Test connection succeeded.")
            objConnection.Close()

        Catch ex As Exception
            ShowInformationMessage("Test connection failed.")
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            ' The Try reports, as a message, any exception raised while the form closes.
            Me.Close()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
