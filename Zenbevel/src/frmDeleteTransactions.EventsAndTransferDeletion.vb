' Handles the buttons of a form that purges old data: it empties the log tables, validates a
' cut-off date and shop choice, fetches transactions for preview, runs deletion for all shops or
' one shop, shrinks the database files and shows elapsed-time timers. The delete button only
' becomes enabled after a Get click passes validation and finishes without an exception, and
' changing the shop disables it again until Get runs. The form-level skipped and handled shop
' strings are cleared before and after each Get or Delete run, so each run starts with empty
' lists. DeleteSTR rebuilds the STR master side tables empty and then deletes closed transfers
' child-first, filtered by the cut-off date and, optionally, the shop.
Option Compare Text

Imports System.Data.SqlClient
Imports DAL
Imports Microsoft.VisualBasic.Interaction

Partial Public Class frmDeleteTransactions
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region " Constants Declaration "
	''' <summary>
	''' The date is written as yyyyMMdd, which SQL Server reads the same under any language or
	''' date order setting, so day and month cannot be swapped when SQL Server reads the literal.
	''' </summary>
	Private Const DATE_FORMAT As String = "yyyyMMdd"
#End Region

#Region " Variables Declaration "
#End Region

#Region " Controls Declaration "
#End Region

#Region " Form and Control Event "

	''' <summary>
	''' After confirmation, empties tblSQLLog, tblActivityLog and tblShopWastageDetails by dropping
	''' and recreating each table with its keys, defaults and indexes, instead of deleting rows,
	''' which also restarts each identity column at 1. Each statement runs through its own
	''' ExecuteQuery call, so a failure partway leaves the earlier tables already rebuilt and the
	''' later ones untouched; the Catch only reports the message.
	''' </summary>
	Private Sub btnDeleteSQLLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteSQLLog.Click
		Dim objDAL As New DAL.DALReports
		Dim strsql As String
		Try
			If MessageBox.Show("Are you sure you want to delete the SQL/Activity Log?", "Delete SQL Log", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
				' The button is disabled first because DoEvents below processes queued messages,
				' and a second click could otherwise start the same drop-and-create sequence
				' again.
				btnDeleteSQLLog.Enabled = False
				ShowProgressBar("Deleting SQL Log,please wait.....", Nothing)
				' All work runs on the UI thread, so DoEvents between the long queries lets the
				' progress bar and label repaint.
				System.Windows.Forms.Application.DoEvents()
				lblprgtext.Text = "Deleting SQL Log Data"
				' The drop has to run before the CREATE below, because the create fails while a
				' table of that name still exists.
				strsql = "Drop table tblSQLLog"
				objDAL.ExecuteQuery(strsql, "", Nothing)
				System.Windows.Forms.Application.DoEvents()

				' The recreated columns match what funSQLLogEntry inserts: time_stamp,
				' sql_statement, table_name, sql_type, shop_id and user_id, with pk_id filled by
				' the identity.
				strsql = "CREATE TABLE [dbo].[tblSQLLog] ( "
				strsql = strsql + " [pk_id] [numeric](10, 0) IDENTITY (1, 1) NOT NULL , "
				strsql = strsql + "	[time_stamp] [datetime] NULL , "
				strsql = strsql + " [sql_type] [varchar] (10) COLLATE SQL_Latin1_General_CP1_CI_AS NULL , "
				strsql = strsql + " [table_name] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL , "
				strsql = strsql + " [sql_statement] [varchar] (6000) COLLATE SQL_Latin1_General_CP1_CI_AS NULL , "
				strsql = strsql + " [shop_id] [numeric](10, 0) NULL ,"
				strsql = strsql + " [user_id] [numeric](10, 0) NULL "
				strsql = strsql + " ) ON [PRIMARY] "
				System.Windows.Forms.Application.DoEvents()
				objDAL.ExecuteQuery(strsql, "", Nothing)
				System.Windows.Forms.Application.DoEvents()

				' The primary key is added as a separate statement after the create; WITH NOCHECK
				' skips validating existing rows, and the table is empty at this point anyway.
				strsql = " ALTER TABLE [dbo].[tblSQLLog] WITH NOCHECK ADD " _
					   & " CONSTRAINT [PK_tblSQLLog] PRIMARY KEY  CLUSTERED " _
					   & "	( " _
					   & " [pk_id] " _
					   & "	)  ON [PRIMARY] "
				System.Windows.Forms.Application.DoEvents()

				objDAL.ExecuteQuery(strsql, "", Nothing)
				System.Windows.Forms.Application.DoEvents()

				System.Windows.Forms.Application.DoEvents()
				lblprgtext.Text = "Deleting Activity Log Data"
				System.Windows.Forms.Application.DoEvents()
				strsql = "Drop table tblActivityLog"
				objDAL.ExecuteQuery(strsql, "", Nothing)


				System.Windows.Forms.Application.DoEvents()
				strsql = "CREATE TABLE [dbo].[tblActivityLog] ( "
				' log_id alone is not the key; the primary key added below is the pair (log_id,
				' shop_id).
				strsql = strsql & " [log_id] [numeric](10, 0) IDENTITY (1, 1) NOT NULL ,"
				strsql = strsql & " [shop_id] [numeric](10, 0) NOT NULL ,"
				strsql = strsql & " [form_caption] [varchar] (80) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
				strsql = strsql & " [form_action] [varchar] (80) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
				strsql = strsql & " [user_id] [numeric](10, 0) NULL ,"
				strsql = strsql & " [action_date] [smalldatetime] NULL ,"
				strsql = strsql & " [log_ref] [varchar] (80) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
				strsql = strsql & " [ref_type] [varchar] (80) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
				strsql = strsql & " [log_group] [varchar] (80) COLLATE SQL_Latin1_General_CP1_CI_AS NULL ,"
				' rowguid is NOT NULL but has no default in the CREATE, so the default of newid()
				' added in the next batch is what lets inserts omit this column.
				strsql = strsql & " [rowguid]  uniqueidentifier ROWGUIDCOL  NOT NULL "
				strsql = strsql & " ) ON [PRIMARY] "
				objDAL.ExecuteQuery(strsql, "", Nothing)


				System.Windows.Forms.Application.DoEvents()
				strsql = "ALTER TABLE [dbo].[tblActivityLog] WITH NOCHECK ADD "
				strsql = strsql & " CONSTRAINT [PK_tblActivityLog] PRIMARY KEY  CLUSTERED "
				strsql = strsql & " ("
				strsql = strsql & " 	[log_id],"
				strsql = strsql & " 	[shop_id] "
				strsql = strsql & " )  ON [PRIMARY] "
				objDAL.ExecuteQuery(strsql, "", Nothing)


				System.Windows.Forms.Application.DoEvents()
				strsql = "ALTER TABLE [dbo].[tblActivityLog] ADD "
				strsql = strsql & " CONSTRAINT [DF__tblActivi__rowgu__369C13AA] DEFAULT (newid()) FOR [rowguid] "
				' The ALTER TABLE and the CREATE INDEX are sent as one batch separated only by
				' spaces, and SQL Server runs them in order, so the unique index on rowguid is
				' built after the default exists.
				strsql = strsql & " CREATE  UNIQUE  INDEX [index_117575457] ON [dbo].[tblActivityLog]([rowguid]) ON [PRIMARY] "
				objDAL.ExecuteQuery(strsql, "", Nothing)


				System.Windows.Forms.Application.DoEvents()
				lblprgtext.Text = "Deleting Wastage Detail"
				System.Windows.Forms.Application.DoEvents()
				strsql = "Drop table tblShopWastageDetails"
				objDAL.ExecuteQuery(strsql, "", Nothing)


				System.Windows.Forms.Application.DoEvents()
				strsql = "CREATE TABLE [dbo].[tblShopWastageDetails] ( "
				' As with the activity log, the key is composite: (Wastage_Detail_ID, Shop_ID).
				strsql = strsql & " [Wastage_Detail_ID] [numeric](10, 0) IDENTITY (1, 1) NOT NULL , "
				strsql = strsql & " [Shop_ID] [numeric](10, 0) NOT NULL , "
				strsql = strsql & " [wastage_id] [numeric](10, 0) NOT NULL , "
				strsql = strsql & " [Product_Item_ID] [numeric](10, 0) NOT NULL , "
				strsql = strsql & " [Dated] [datetime] NULL , "
				strsql = strsql & " [Qty] [numeric](12, 2) NULL , "
				strsql = strsql & " [Comments] [varchar] (100) COLLATE SQL_Latin1_General_CP1_CI_AS NULL , "
				strsql = strsql & " [rowguid]  uniqueidentifier ROWGUIDCOL  NOT NULL "
				strsql = strsql & " ) ON [PRIMARY]"
				objDAL.ExecuteQuery(strsql, "", Nothing)


				System.Windows.Forms.Application.DoEvents()
				strsql = "ALTER TABLE [dbo].[tblShopWastageDetails] WITH NOCHECK ADD "
				strsql = strsql & " CONSTRAINT [PK_tblShopWastageDetails] PRIMARY KEY  CLUSTERED  "
				strsql = strsql & " (  "
				strsql = strsql & " [Wastage_Detail_ID], "
				strsql = strsql & " [Shop_ID] "
				strsql = strsql & " )  ON [PRIMARY] "
				strsql = strsql & " "
				objDAL.ExecuteQuery(strsql, "", Nothing)

				System.Windows.Forms.Application.DoEvents()
				strsql = "ALTER TABLE [dbo].[tblShopWastageDetails] ADD "
				strsql = strsql & " CONSTRAINT [DF__tblShopWa__rowgu__26EFBBC6] DEFAULT (newid()) FOR [rowguid] "
				' Three plain indexes on wastage_id, Shop_ID and Product_Item_ID and a unique
				' index on rowguid are created in one batch together with the newid() default.
				strsql = strsql & " CREATE  INDEX [wastage_id] ON [dbo].[tblShopWastageDetails]([wastage_id]) ON [PRIMARY] "
				strsql = strsql & " CREATE  INDEX [shop_id] ON [dbo].[tblShopWastageDetails]([Shop_ID]) ON [PRIMARY] "
				strsql = strsql & " CREATE  INDEX [prod_id] ON [dbo].[tblShopWastageDetails]([Product_Item_ID]) ON [PRIMARY] "
				strsql = strsql & " CREATE  UNIQUE  INDEX [index_1019150676] ON [dbo].[tblShopWastageDetails]([rowguid]) ON [PRIMARY]"
				objDAL.ExecuteQuery(strsql, "", Nothing)


				System.Windows.Forms.Application.DoEvents()
				lblprgtext.Text = "Log Files Deleted Successfully"
				' Reached only when every statement above ran without raising an exception.
				MessageBox.Show("Log Files Deleted Successfully", "Log Deleted", MessageBoxButtons.OK, MessageBoxIcon.Information)
			End If
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		Finally
			' The Finally runs whether the user answered No, every step succeeded or one failed,
			' so the button and label are restored in each case.
			EndProgressBar(Nothing)
			btnDeleteSQLLog.Enabled = True
			lblprgtext.Text = String.Empty
		End Try

	End Sub

	''' <summary>
	''' Clears the shop strings, validates, asks for an irreversible-deletion confirmation that
	''' names the cut-off date, then disables itself and picks DeletionShopWise for All Shops or
	''' DeleteSingleShopData for one shop. The Finally re-enables only the Get button, so Delete
	''' stays disabled until a new Get run enables it.
	''' </summary>
	Private Sub btnDeleteTransactions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteTransactions.Click
        Try
            strSkipedShops = String.Empty
            strHandledShops = String.Empty
            If ISValidate() Then
				' dtpDeleteUpTo.Value is concatenated here for display only, so it appears in the
				' current culture's default date and time text, not in DATE_FORMAT.
				If MessageBox.Show("Deletion of data is irreversible step, It is Highly Recomanded that you should take the backup before deletion. " & _
				 "Are you sure you want to delete data till '" & dtpDeleteUpTo.Value & "' date?", "Data Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                    btnDeleteTransactions.Enabled = False
                    If optAllShops.Checked Then
                        DeletionShopWise()
                    Else
                        DeleteSingleShopData()
                    End If


                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' The skipped and handled shop strings, including the skipped IDs, are cleared so a
            ' later Get or Delete run does not inherit shops from this one.
            BtnGetTransaction.Enabled = True
            lblprgtext.Text = String.Empty
            strSkipedShops = String.Empty
            strHandledShops = String.Empty
            strSkippedShopsIDs = String.Empty
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Validates, then passes "All Shops" or "Selected Shop" to GetShopWiseTransaction. The delete
    ''' button is enabled only when that call returns normally; if it throws, the Catch skips the
    ''' enabling line and Delete stays as it was.
    ''' </summary>
    Private Sub BtnGetTransaction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGetTransaction.Click
        Try
            strSkipedShops = String.Empty
            strHandledShops = String.Empty
            If ISValidate() Then
                BtnGetTransaction.Enabled = False

                If optAllShops.Checked Then
                    GetShopWiseTransaction("All Shops")
                Else
                    GetShopWiseTransaction("Selected Shop")
                End If
                btnDeleteTransactions.Enabled = True
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            BtnGetTransaction.Enabled = True
            lblprgtext.Text = String.Empty
            strSkipedShops = String.Empty
            strHandledShops = String.Empty
            strSkippedShopsIDs = String.Empty
        End Try
    End Sub

	''' <summary>
	''' Runs without a confirmation prompt. The first batch discards the inactive part of the
	''' transaction log and then shrinks the data file with TRUNCATEONLY, which releases free space
	''' at the end of the file without moving pages. The second statement shrinks the log file with
	''' a target size of 0 MB.
	''' </summary>
	Private Sub btnShrink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShrink.Click
		Dim objDAL As New DAL.DALReports
		Dim strsql As String
		Try

			' The progress bar is ended in the Finally block.
			ShowProgressBar("Shrinking Data (X.MDF) file,please wait.....", Nothing)
			System.Windows.Forms.Application.DoEvents()
			lblprgtext.Text = "Shrinking Data file"

			' BACKUP LOG and DBCC SHRINKFILE are sent in one batch, so the log is truncated before
			' the data file shrink runs.
			strsql = " BACKUP LOG mushroom WITH TRUNCATE_ONLY " _
				  & " DBCC SHRINKFILE ('MushroomSource_Data','TruncateOnly')"

			objDAL.ExecuteQuery(strsql, "", Nothing)

			System.Windows.Forms.Application.DoEvents()
			System.Windows.Forms.Application.DoEvents()

			lblprgtext.Text = "Shrinking Log file"
			strsql = "DBCC SHRINKFILE (MushroomSource_log, 0,NOTRUNCATE)"
			objDAL.ExecuteQuery(strsql, "", Nothing)
			System.Windows.Forms.Application.DoEvents()
			lblprgtext.Text = "Files Shrinking completed"

			MessageBox.Show("Files Shrinked Successfully", "Shrinking completed", MessageBoxButtons.OK, MessageBoxIcon.Information)
		Catch ex As Exception
			ShowErrorMessage(ex.Message)
		Finally
			' The progress bar is closed even when a shrink step throws, because this is in the
			' Finally.
			EndProgressBar(Nothing)
			btnDeleteSQLLog.Enabled = True
			lblprgtext.Text = String.Empty
		End Try

	End Sub

	''' <summary>
	''' A new shop choice makes any earlier Get result stale, so Delete is disabled and Get is
	''' re-enabled until the transactions are fetched again for the new shop.
	''' </summary>
	Private Sub cboShops_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboShops.SelectedIndexChanged
		btnDeleteTransactions.Enabled = False
		BtnGetTransaction.Enabled = True

	End Sub

    ''' <summary>
    ''' Switching back to non-replicated only re-enables the All Shops option; it leaves the current
    ''' shop choice as it is.
    ''' </summary>
    Private Sub OptNonReplicated_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptNonReplicated.CheckedChanged
        If OptNonReplicated.Checked Then
            optAllShops.Enabled = True
        End If
    End Sub

	''' <summary>
	''' Replicated mode allows only single-shop work: it forces Selected Shop and disables All
	''' Shops, so the all-shops branch in the Get and Delete handlers cannot be chosen.
	''' </summary>
	Private Sub OptReplicated_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptReplicated.CheckedChanged
		If OptReplicated.Checked Then
			optSelectedShops.Checked = True
			optAllShops.Enabled = False
		End If
	End Sub

	''' <summary>
	''' Shows the time elapsed since ShopStartTime as hours:minutes:seconds without zero padding, so
	''' 1 h 5 min 7 s shows as "1:5:7". span.Hours drops whole days, so 25 hours shows as 1. Any
	''' exception in a tick is ignored, so a failure does not raise an error message every second.
	''' </summary>
	Private Sub ShopTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShopTimer.Tick
		Dim CurTime As DateTime
		Dim span As TimeSpan

		Try
			CurTime = DateTime.Now
			span = CurTime.Subtract(ShopStartTime)
			lblShopTime.Text = span.Hours.ToString & ":" & span.Minutes.ToString & ":" & span.Seconds.ToString
		Catch ex As Exception

		End Try
	End Sub

    ''' <summary>
    ''' Same display as ShopTimer, but measured from StartTime rather than ShopStartTime.
    ''' </summary>
    Private Sub TransTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransTimer.Tick
        Dim CurTime As DateTime
        Dim span As TimeSpan

        Try
            CurTime = DateTime.Now
            span = CurTime.Subtract(StartTime)
            lblTransTime.Text = span.Hours.ToString & ":" & span.Minutes.ToString & ":" & span.Seconds.ToString
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Marking every key press as handled stops typing in the box, while code can still set its
    ''' Text.
    ''' </summary>
    Private Sub txtInform_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInform.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' In order to make log for all sql statements
    ''' </summary>
    ''' <param name="argStrSql">SQL statement to be executed.</param>
    ''' <param name="argtableName">Name of the table effected by SQL statement.</param>
    ''' <param name="argSQlType">Type of SQL statement, it decides that in what format data to be stored. Possible values could be Insert, Update, Delete etc</param>
    ''' <param name="argShopid">Id os shop to which current data belong.</param>
    ''' <param name="argUserid">User id of the user, who is doing this query</param>
    ''' <remarks>
    ''' Statement should be formated in a form to be inserted in a table like tblSQllog. Values of each column
    ''' should be separated by comma and character values should be enclosed in quotes.
    ''' <example>1,'General query','sales, due_date=GetDate()'</example>
    ''' </remarks>
    Public Sub funSQLLogEntry(ByVal argStrSql As String, ByVal argtableName As String, ByVal argSQlType As String, ByVal argShopid As Single, ByVal argUserid As Long)

        ' Builds a single INSERT into tblSQLLog with literal values. Each text argument has its
        ' single quotes doubled, so O'Neil is written as 'O''Neil' inside the literal. time_stamp
        ' comes from the server's getDate(), not the client clock. A shop id of 0 is written as -1
        ' and any other value as passed; for example, shop 0 and user 7 end the values list as
        ' ",-1,7)". Any failure is rethrown to the caller.
        Dim S As String
        Dim objDAL As New DAL.DALReports
        Try
            S = "insert into tblSQLlog(time_stamp, SQL_Statement,Table_Name,sql_type,Shop_id,User_id) " & _
				" values (getDate(),'" & Replace(argStrSql, "'", "''") & "','" & Replace(argtableName, "'", "''") & "','" & _
				  Replace(argSQlType, "'", "''") & "'," & IIf(IsDBNull(argShopid) Or argShopid = 0, -1, argShopid) & "," & argUserid & ")"
            objDAL.ExecuteQuery(S, "", Nothing)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#End Region

#Region " Procedures/Functions "
	''' <summary>
	''' Checks run in order and stop at the first failure. A shop is required while the combo is
	''' enabled, and index 0 counts as no shop chosen. A date after today throws, so the caller's
	''' Catch shows the message. funValidateOpenSTRs must then pass.
	''' </summary>
	Private Function ISValidate() As Boolean
		Try
            If cboShops.Enabled Then
                If cboShops.SelectedIndex = 0 Then
					MessageBox.Show("Please select a shop", "No Shop Selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            End If

            ' Only the date parts are compared, so today's date with any time of day is accepted.
            If dtpDeleteUpTo.Value.Date > Now.Date Then
                dtpDeleteUpTo.Focus()
                Throw New Exception("To Date can not be greater than current Date")
            ElseIf Not funValidateOpenSTRs() Then
                Return False
            ElseIf optSelectedShops.Checked Then
                ' For a single shop, a failed physical audit check blocks the run. In the Else
                ' branch for all shops, funValidatePhysicalAudit is still called, but its result
                ' is ignored and cannot return False from here.
                If Not funValidatePhysicalAudit() Then
                    Return False
                End If
            Else
                funValidatePhysicalAudit()
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

	''' <summary>
	''' Rebuilds the STR master side tables empty, then deletes closed transfers received up to the
	''' chosen date. Any exception is shown to the user and returned as False. Statements that
	''' already ran before the failure are not undone here.
	''' </summary>
	Private Function DeleteSTR() As Boolean

		' ShopId stays 0 when the shop combo is disabled, and 0 means no shop filter is added to
		' the transfer deletes below.
		Dim ShopId As Integer
		Dim objDAL As New DAL.DALReports
		Dim str As String = String.Empty
		Dim strStatus As String = "0"

		Try
			If cboShops.Enabled Then
				ShopId = cboShops.SelectedValue
			Else
				ShopId = 0
			End If

			System.Windows.Forms.Application.DoEvents()

			lblprgtext.Text = "Drop Table STR Master Shop Data"
			' The two STR shop-data tables are dropped and recreated empty, so all their rows go
			' for every shop, whatever ShopId and the cut-off date are.
			str = "Drop table tblStrMasterShopData"
			objDAL.ExecuteQuery(str, "", Nothing)
			System.Windows.Forms.Application.DoEvents()

			System.Windows.Forms.Application.DoEvents()

			lblprgtext.Text = "Creating Table STR Master Shop Data "
			str = "CREATE TABLE [dbo].[tblStrMasterShopData] ( "
			str = str & " [str_shopdata_id] [numeric](10, 0) IDENTITY (1, 1) NOT NULL , "
			str = str & " [str_master_id] [numeric](10, 0) NULL , "
			str = str & " [shop_id] [numeric](10, 0) NULL , "
			str = str & " [delivery_media] [varchar] (50) COLLATE SQL_Latin1_General_CP1_CI_AS NULL , "
			str = str & " [comments] [varchar] (250) COLLATE SQL_Latin1_General_CP1_CI_AS NULL , "
			str = str & " [rowguid]  uniqueidentifier ROWGUIDCOL  NOT NULL "
			str = str & " ) ON [PRIMARY]"
			objDAL.ExecuteQuery(str, "", Nothing)

			System.Windows.Forms.Application.DoEvents()

			System.Windows.Forms.Application.DoEvents()
			str = "ALTER TABLE [dbo].[tblStrMasterShopData] WITH NOCHECK ADD "
			str = str & " CONSTRAINT [PK_tblStrMasterShopData] PRIMARY KEY  CLUSTERED  "
			str = str & " (  [str_shopdata_id]  )  ON [PRIMARY]"
			objDAL.ExecuteQuery(str, "", Nothing)

			System.Windows.Forms.Application.DoEvents()

			System.Windows.Forms.Application.DoEvents()
			str = "ALTER TABLE [dbo].[tblStrMasterShopData] ADD "
			str = str & " CONSTRAINT [DF__tblStrMas__rowgu__13D9EBC0] DEFAULT (newid()) FOR [rowguid] "
			str = str & "CREATE  INDEX [str_master_id] ON [dbo].[tblStrMasterShopData]([str_master_id]) ON [PRIMARY] "
			str = str & "CREATE  INDEX [shop_id] ON [dbo].[tblStrMasterShopData]([shop_id]) ON [PRIMARY] "
			str = str & "CREATE  UNIQUE  INDEX [index_702625546] ON [dbo].[tblStrMasterShopData]([rowguid]) ON [PRIMARY]"
			objDAL.ExecuteQuery(str, "", Nothing)

			System.Windows.Forms.Application.DoEvents()

			System.Windows.Forms.Application.DoEvents()

			' The recreated table gets its foreign keys back: shop_id to tblDefShops and
			' str_master_id to tblStrMaster.
			str = " ALTER TABLE [dbo].[tblStrMasterShopData] ADD " _
			 & " CONSTRAINT [FK_tblStrMasterShopData_tblDefShops] FOREIGN KEY " _
			 & " ( " _
			 & " [shop_id] " _
			 & " ) REFERENCES [dbo].[tblDefShops] ( " _
			 & " [shop_id] " _
			 & " ), " _
			 & " CONSTRAINT [FK_tblStrMasterShopData_tblStrMaster] FOREIGN KEY " _
			 & " (" _
			 & " [str_master_id] " _
			 & " ) REFERENCES [dbo].[tblStrMaster] ( " _
			 & " [str_master_id] " _
			 & " )"
			objDAL.ExecuteQuery(str, "", Nothing)

			System.Windows.Forms.Application.DoEvents()

			System.Windows.Forms.Application.DoEvents()

			System.Windows.Forms.Application.DoEvents()


			lblprgtext.Text = "Drop Table STR Master Product Shop Data"

			' tblStrMasterProductShopData is rebuilt before tblStrMasterProductData because it
			' holds a foreign key into that table.
			str = "Drop table tblStrMasterProductShopData"
			objDAL.ExecuteQuery(str, "", Nothing)

			System.Windows.Forms.Application.DoEvents()

			System.Windows.Forms.Application.DoEvents()

			lblprgtext.Text = "Creating Table STR Master Shop Data"
			str = "CREATE TABLE [dbo].[tblStrMasterProductShopData] ( "
			str = str & " [str_productshop_id] [numeric](10, 0) IDENTITY (1, 1) NOT NULL , "
			str = str & " [str_productdata_id] [numeric](10, 0) NULL , "
			str = str & " [shop_id] [numeric](10, 0) NULL , "
			str = str & " [shop_balance] [numeric](10, 0) NULL , "
			str = str & " [order_quantity] [numeric](10, 0) NULL ,"
			str = str & " [rowguid]  uniqueidentifier ROWGUIDCOL  NOT NULL "
			str = str & " ) ON [PRIMARY]"
			objDAL.ExecuteQuery(str, "", Nothing)

			System.Windows.Forms.Application.DoEvents()

			System.Windows.Forms.Application.DoEvents()

			str = "ALTER TABLE [dbo].[tblStrMasterProductShopData] ADD "
			str = str & " CONSTRAINT [DF__tblStrMas__rowgu__289FFE7C] DEFAULT (newid()) FOR [rowguid] "
			str = str & " CREATE  INDEX [prod_data_id] ON [dbo].[tblStrMasterProductShopData]([str_productdata_id]) ON [PRIMARY] "
			str = str & " CREATE  INDEX [shop_id] ON [dbo].[tblStrMasterProductShopData]([shop_id]) ON [PRIMARY] "
			str = str & " CREATE  UNIQUE  INDEX [index_670625432] ON [dbo].[tblStrMasterProductShopData]([rowguid]) ON [PRIMARY] "
			objDAL.ExecuteQuery(str, "", Nothing)

			System.Windows.Forms.Application.DoEvents()

			System.Windows.Forms.Application.DoEvents()

			str = "ALTER TABLE [dbo].[tblStrMasterProductShopData] ADD  "
			str = str & " CONSTRAINT [FK_tblStrMasterProductShopData_tblDefShops] FOREIGN KEY "
			str = str & " ( "
			str = str & "               [shop_id] "
			str = str & " ) REFERENCES [dbo].[tblDefShops] ( "
			str = str & " [shop_id] "
			str = str & " ), "
			str = str & " CONSTRAINT [FK_tblStrMasterProductShopData_tblStrMasterProductData] FOREIGN KEY "
			str = str & " ( "
			str = str & " [str_productdata_id] "
			str = str & ") REFERENCES [dbo].[tblStrMasterProductData] ( "
			str = str & " [str_productdata_id] "
			str = str & ")"
			objDAL.ExecuteQuery(str, "", Nothing)

			System.Windows.Forms.Application.DoEvents()

			System.Windows.Forms.Application.DoEvents()

			' The foreign key just added is dropped again because tblStrMasterProductData cannot
			' be dropped while another table references it. It is restored after the parent is
			' recreated.
			str = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[FK_tblStrMasterProductShopData_tblStrMasterProductData]') and OBJECTPROPERTY(id, N'IsForeignKey') = 1) " _
			& " ALTER TABLE [dbo].[tblStrMasterProductShopData] DROP CONSTRAINT FK_tblStrMasterProductShopData_tblStrMasterProductData"
			objDAL.ExecuteQuery(str, "", Nothing)

			System.Windows.Forms.Application.DoEvents()

			System.Windows.Forms.Application.DoEvents()

			' The existence test makes this drop run only when tblStrMasterProductData exists as a
			' user table.
			str = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[tblStrMasterProductData]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) "
			lblprgtext.Text = "Drop Table STR Master Product Data"
			str = str & " Drop table tblStrMasterProductData"

			objDAL.ExecuteQuery(str, "", Nothing)

			System.Windows.Forms.Application.DoEvents()

			System.Windows.Forms.Application.DoEvents()

			System.Windows.Forms.Application.DoEvents()

			System.Windows.Forms.Application.DoEvents()
			lblprgtext.Text = "Creating Table STR Master Product Data"

			' tblStrMasterProductData is recreated empty, and its identity restarts at 1.
			str = "CREATE TABLE [dbo].[tblStrMasterProductData] ( "
			str = str & " [str_productdata_id] [numeric](10, 0) IDENTITY (1, 1) NOT NULL , "
			str = str & " [str_master_id] [numeric](10, 0) NULL , "
			str = str & " [source_product_balance] [numeric](10, 0) NULL , "
			str = str & " [Product_Item_ID] [numeric](10, 0) NULL , "
			str = str & " [rowguid]  uniqueidentifier ROWGUIDCOL  NOT NULL "
			str = str & " ) ON [PRIMARY]"
			objDAL.ExecuteQuery(str, "", Nothing)

			System.Windows.Forms.Application.DoEvents()

			System.Windows.Forms.Application.DoEvents()
			str = "ALTER TABLE [dbo].[tblStrMasterProductData] WITH NOCHECK ADD " _
					& " CONSTRAINT [PK_tblStrMasterProductData] PRIMARY KEY  CLUSTERED " _
					& " (  [str_productdata_id] " _
					& " )  ON [PRIMARY]"

			objDAL.ExecuteQuery(str, "", Nothing)

			System.Windows.Forms.Application.DoEvents()

			System.Windows.Forms.Application.DoEvents()

			str = "ALTER TABLE [dbo].[tblStrMasterProductData] ADD " _
			 & " CONSTRAINT [DF__tblStrMas__rowgu__7AD933CC] DEFAULT (newid()) FOR [rowguid] " _
			 & " CREATE  INDEX [str_master_id] ON [dbo].[tblStrMasterProductData]([str_master_id]) ON [PRIMARY] " _
			 & " CREATE  INDEX [prod_id] ON [dbo].[tblStrMasterProductData]([Product_Item_ID]) ON [PRIMARY] " _
			 & " CREATE  UNIQUE  INDEX [index_1306956228] ON [dbo].[tblStrMasterProductData]([rowguid]) ON [PRIMARY]"
			objDAL.ExecuteQuery(str, "", Nothing)

			System.Windows.Forms.Application.DoEvents()

			System.Windows.Forms.Application.DoEvents()

			' The recreated table references tblProductItem through Product_Item_ID and
			' tblStrMaster through str_master_id.
			str = "ALTER TABLE [dbo].[tblStrMasterProductData]  " _
				 & "ADD CONSTRAINT [FK_tblStrMasterProductData_tblProductItem] FOREIGN KEY " _
				 & "	( " _
				 & "	[Product_Item_ID] " _
				 & "	) REFERENCES [dbo].[tblProductItem] ( " _
				 & "		[Product_Item_ID]  " _
				 & "  ), " _
				 & "	CONSTRAINT [FK_tblStrMasterProductData_tblStrMaster] FOREIGN KEY " _
				 & "	( " _
				 & "	[str_master_id]  " _
				 & "   ) REFERENCES [dbo].[tblStrMaster] ( " _
				 & "    [str_master_id]  " _
				 & "   ) "

			objDAL.ExecuteQuery(str, "", Nothing)

			' Restores the foreign key dropped before the parent table was rebuilt, so the two
			' product tables are linked again.
			str = "ALTER TABLE [dbo].[tblStrMasterProductShopData] ADD " _
				 & " CONSTRAINT [FK_tblStrMasterProductShopData_tblStrMasterProductData] FOREIGN KEY " _
				 & " ( [str_productdata_id] ) REFERENCES [dbo].[tblStrMasterProductData] ( [str_productdata_id] )"
			objDAL.ExecuteQuery(str, "", Nothing)

			System.Windows.Forms.Application.DoEvents()

			System.Windows.Forms.Application.DoEvents()

			lblprgtext.Text = "Deleting Data from STR Adjustment"

			' Transfer rows are deleted child-first: adjustments, items, chain, the transfers
			' themselves, then the master. Adjustments are matched through the str_item_id values
			' of items that belong to closed transfers received up to the cut-off date.
			str = "DELETE FROM tblStrItemAdjustment " _
				   & "WHERE (str_item_id IN " _
				   & "(SELECT DISTINCT str_item_id " _
				   & "FROM tblStrItems"
			str &= " WHERE (str_id IN" _
			 & " (SELECT DISTINCT str_id" _
			 & " FROM tblStrs"
			' The date literal is the chosen day at midnight, so if receive_date carries a time of
			' day, a transfer received later on that same day is greater than the literal and is
			' kept.
			str = str & " WHERE (receive_date<= '" & Format(dtpDeleteUpTo.Value, DATE_FORMAT) & "') AND (str_status = 'Close')"

			If ShopId <> 0 Then
				' A shop matches a transfer when it is either the dispatching or the receiving
				' shop.
				str &= " AND ((dispatch_shop_id = " & ShopId & ") OR (receive_shop_id = " & ShopId & "))"
			End If

			' Closes the four parentheses opened above: the outer WHERE, the IN over tblStrItems,
			' the inner WHERE and the IN over tblStrs.
			str &= " ))))"

			objDAL.ExecuteQuery(str, "", Nothing)

			System.Windows.Forms.Application.DoEvents()

			System.Windows.Forms.Application.DoEvents()

			lblprgtext.Text = "Deleting Data from STR Items"

			str = "DELETE FROM tblStrItems" _
			 & " WHERE (str_id IN" _
			 & " (SELECT DISTINCT str_id" _
			 & " FROM tblStrs"
			str = str & " WHERE (receive_date<= '" & Format(dtpDeleteUpTo.Value, DATE_FORMAT) & "') AND (str_status = 'Close')"
			If ShopId <> 0 Then
				str &= " AND ((dispatch_shop_id = " & ShopId & ") OR (receive_shop_id = " & ShopId & "))"
			End If

			' Closes the WHERE and the IN subquery opened above.
			str &= " ))"


			objDAL.ExecuteQuery(str, "", Nothing)

			System.Windows.Forms.Application.DoEvents()

			System.Windows.Forms.Application.DoEvents()

			lblprgtext.Text = "Deleting Data from STR Chain"

			str = "DELETE FROM tblStrChain" _
			 & " WHERE (str_id IN" _
			 & " (SELECT DISTINCT str_id" _
			 & " FROM tblStrs"
			str = str & " WHERE (receive_date<= '" & Format(dtpDeleteUpTo.Value, DATE_FORMAT) & "') AND (str_status = 'Close')"

			If ShopId <> 0 Then
				str &= " AND ((dispatch_shop_id = " & ShopId & ") OR (receive_shop_id = " & ShopId & "))"
			End If

			str &= " ))"

			objDAL.ExecuteQuery(str, "", Nothing)

			System.Windows.Forms.Application.DoEvents()

			System.Windows.Forms.Application.DoEvents()

			lblprgtext.Text = "Deleting Data from STR"

			' tblStrs is deleted after its child tables because each earlier delete selects its
			' str_id values from tblStrs with this same filter; deleting these rows first would
			' leave those subqueries empty and the child rows in place.
			str = "DELETE From tblStrs WHERE (receive_date<= '" & Format(dtpDeleteUpTo.Value, DATE_FORMAT) & "') AND (str_status = 'Close')"

			If ShopId <> 0 Then
				str &= " AND ((dispatch_shop_id = " & ShopId & ") OR (receive_shop_id = " & ShopId & "))"
			End If

			objDAL.ExecuteQuery(str, "", Nothing)

			System.Windows.Forms.Application.DoEvents()

			System.Windows.Forms.Application.DoEvents()

			lblprgtext.Text = "Deleting from STR MASTER"

			' The master delete uses only str_date, with no status or shop condition, so it
			' applies to all shops even when a single shop is chosen.
			str = "DELETE From tblStrMaster" _
			& " WHERE str_date<='" & Format(dtpDeleteUpTo.Value, DATE_FORMAT) & "'"


			objDAL.ExecuteQuery(str, "", Nothing)

			System.Windows.Forms.Application.DoEvents()

			System.Windows.Forms.Application.DoEvents()

			Return True
		Catch ex As Exception
			' Errors are shown here and returned as False, so the caller sees a result instead of
			' an exception.
			ShowErrorMessage(ex.Message)
			Return False
		Finally

		End Try

	End Function


#End Region

End Class
