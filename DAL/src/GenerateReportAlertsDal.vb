' Reads every alert definition from tblAlertsMaster and, for each alert that is daily, or weekly
' or monthly with today matching the configured weekday or day of month, runs every report
' template listed on it. For each template, GenerateReports reads the template row, picks a data
' source by its REPORT_REFERENCE text, logs an e-mail message through AddMessageLog and writes the
' report rows to a CSV named after the new message ID. getUsersList turns the alert's
' comma-separated user IDs into the recipient list for that message. The message row must be
' inserted before the CSV is written, because its identity supplies both the file name and the
' stored attachment path. After all alerts run, the server time is saved under
' Alert_Generated_Date.
Imports System.Data.SqlClient
Imports Model
Imports Model.DatabaseHelpers
Imports System.Text
Public Class GenerateReportAlertsDal
    ''' <summary>
    ''' Member names are compared as text with REPORT_REFERENCE in GenerateReports, so renaming a
    ''' member stops its report from matching.
    ''' </summary>
    Private Enum FormsEnum
        frmAtsInventorySnapshot
        rptDayWiseSaleReport
        frmRptGrnReport
        rptShopWiseSalesReport
        frmArticleMovementReportMultipleShop
    End Enum
    ''' <summary>
    ''' The member name is used as the prefix of message titles and bodies, e.g. "Weekly GRN
    ''' Report".
    ''' </summary>
    Public Enum EnumAlertsSequence
        Daily
        Weekly
        Monthly
    End Enum

    ''' <summary>
    ''' Drives Excel through late-bound COM: captions go in bold in row 1 and data from row 2, with
    ''' any column named rowguid skipped in both passes so headers and values stay aligned. Every
    ''' path returns Nothing, including the no-Excel path, which also shows a message box.
    ''' </summary>
    Private Function ExcelExport(ByVal MyDataTable As DataTable, ByVal FileName As String)

        Dim exApp As Object

        If MyDataTable Is Nothing Then Exit Function
        If MyDataTable.Columns.Count = 0 Then Exit Function

        exApp = CreateObject("Excel.Application")
        If exApp Is Nothing Then
            MsgBox("It appears that Excel is not installed on this " & _
                   "machine. This operation requires MS Excel to be " & _
                   "installed on this machine.", MsgBoxStyle.Critical)
            Return Nothing
        Else

            With exApp
                .Workbooks.Add
                .SheetsInNewWorkbook = 1
                .Worksheets(1).Select()

                Dim col As DataColumn
                Dim row As DataRow
                Dim r As Integer = 1
                Dim c As Integer

                ' Here r counts header columns; it is reset to 2 below and reused as the data row
                ' index.
                For Each col In MyDataTable.Columns
                    If col.ColumnName <> "rowguid" Then
                        .Cells(1, r).Value = col.Caption
                        .Cells(1, r).Font.bold = True
                        r += 1
                    End If
                Next

                r = 2

                For Each row In MyDataTable.Rows
                    c = 1
                    For Each col In MyDataTable.Columns
                        If col.ColumnName <> "rowguid" Then
                            .Cells(r, c).Value = row(col.ColumnName)
                            c += 1
                        End If
                    Next
                    r += 1
                Next
            End With

            If Not IsNothing(exApp) Then
                ' Any existing file is deleted first so the workbook is saved to FileName as a new
                ' file.
                If IO.File.Exists(FileName) Then
                    IO.File.Delete(FileName)
                End If
                exApp.Workbooks.Item(1).Close(True, FileName)
                exApp.Quit()
                ' Releasing the COM reference after Quit lets the Excel process exit.
                Runtime.InteropServices.Marshal.ReleaseComObject(exApp)
                exApp = Nothing
            End If

            Return exApp
        End If
    End Function

    ''' <summary>
    ''' Builds the whole file in memory and then writes it in one call. Fields are not quoted:
    ''' commas are stripped and each field is followed by ", ", so "Qty, net" becomes "Qty net, ".
    ''' Nothing is written for a null table, zero columns or an empty FileName, and a table with no
    ''' rows yields only the header line.
    ''' </summary>
    Private Sub CSVExport(ByVal MyDataTable As DataTable, ByVal FileName As String)
        Dim rsw As System.IO.StreamWriter = Nothing
        Try


            If MyDataTable Is Nothing Then Exit Sub
            If MyDataTable.Columns.Count = 0 Then Exit Sub

            If FileName.Length > 0 Then
                Dim csvBuilder As StringBuilder = New StringBuilder()
                Dim j As Integer
                Dim i As Integer
                Dim k As Integer
                Dim Info
                ' Both branches open the writer the same way, which creates the file or overwrites
                ' an existing one.
                If Not System.IO.File.Exists(FileName) Then
                    rsw = New System.IO.StreamWriter(FileName)
                Else
                    rsw = New System.IO.StreamWriter(FileName)
                End If
                With csvBuilder
                    Info = ""
                    For j = 0 To MyDataTable.Columns.Count - 1
                        Info = Info & Replace(MyDataTable.Columns(j).Caption, ",", "") & ", "
                    Next
                    .AppendLine(Info)
                    For k = 0 To MyDataTable.Rows.Count - 1
                        Info = ""
                        For i = 0 To MyDataTable.Columns.Count - 1
                            ' A DBNull cell becomes an empty field through ToString.
                            Info = Info & Replace(MyDataTable.Rows(k)(i).ToString(), ",", "") & ", "
                        Next
                        .AppendLine(Info)
                    Next
                End With
                rsw.Write(csvBuilder.ToString())
                rsw.AutoFlush = True
                rsw.Flush()
                csvBuilder = Nothing

            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' The writer is closed in Finally, so the file handle is released even when building
            ' or writing fails.
            If rsw IsNot Nothing Then
                rsw.Close()
                rsw.Dispose()
            End If

        End Try

    End Sub

    Public Sub GenerateInventorySnapshot(ByVal FileName As String)

    End Sub
    ''' <summary>
    ''' Flags are compared with the string "True", so they are matched on the text of the column
    ''' value. Any exception is rethrown; on success the fixed message is returned.
    ''' </summary>
    Public Function AutoGnerateAlerts(ByVal path As String) As String

        Try

            Dim DaAlerts As SqlDataAdapter
            Dim DtAlerts As DataTable
            Dim SysConfig As New SystemConfigurationDAL()
            Dim Strsql As String
            Strsql = "SELECT     * FROM         tblAlertsMaster "
            DaAlerts = New SqlDataAdapter(Strsql, SQLHelper.CON_STR)
            DtAlerts = New DataTable("AlertsTable")
            DaAlerts.Fill(DtAlerts)

            If DtAlerts.Rows.Count > 0 Then
                With DtAlerts
                    Dim i As Integer
                    Dim strtemp As String
                    Dim strtemparr As String()
                    Dim strtempval As String
                    For i = 0 To .Rows.Count - 1
                        If .Rows(i)("Daily").ToString() = "True" Then
                            strtemp = .Rows(i)("report_template_list").ToString()
                            If strtemp.Length > 0 Then
                                ' Val reads the leading number of each piece, so " 12" gives 12
                                ' and an empty piece after a trailing comma gives 0.
                                strtemparr = strtemp.Split(New Char() {","c})
                                For Each strtempval In strtemparr
                                    GenerateReports(Val(strtempval), .Rows(i)("user_list").ToString(), EnumAlertsSequence.Daily.ToString(), path)
                                Next
                            End If
                        End If
                        ' The day name, e.g. "Wednesday", must equal the AlertWeekDay setting. And
                        ' evaluates both sides, so the setting is read for every row even when the
                        ' weekly flag is off.
                        If .Rows(i)("Weekly").ToString() = "True" And [Enum].GetName(GetType(DayOfWeek), Today.DayOfWeek) = SysConfig.GetByKey("AlertWeekDay") Then
                            strtemp = .Rows(i)("report_template_list").ToString()
                            If strtemp.Length > 0 Then
                                strtemparr = strtemp.Split(New Char() {","c})
                                For Each strtempval In strtemparr
                                    GenerateReports(Val(strtempval), .Rows(i)("user_list").ToString(), EnumAlertsSequence.Weekly.ToString(), path)
                                Next
                            End If
                        End If
                        ' Today.Day has no leading zero, so on the 5th the text is "5" and an
                        ' AlertMonthDay value of "05" never matches.
                        If .Rows(i)("Monthly").ToString() = "True" And Today.Day.ToString() = SysConfig.GetByKey("AlertMonthDay").ToString() Then
                            strtemp = .Rows(i)("report_template_list").ToString()
                            If strtemp.Length > 0 Then
                                strtemparr = strtemp.Split(New Char() {","c})
                                For Each strtempval In strtemparr
                                    GenerateReports(Val(strtempval), .Rows(i)("user_list").ToString(), EnumAlertsSequence.Monthly.ToString(), path)
                                Next
                            End If
                        End If
                    Next
                End With
            End If
            ' Runs after the loop whether or not any alert fired, but is skipped if any report
            ' throws.
            SysConfig.UpdateRCMSKey("Alert_Generated_Date", Format(CBOCollectionDAL.GetServerDateTime(), "dd-MMM-yyy HH:mm:ss"))
            Return "Reports generated sucessfully"
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Ensures the output folder exists, then reads the template by ID; Rows(0) needs the template
    ''' to exist. A REPORT_REFERENCE that matches no member logs no message and writes no file.
    ''' </summary>
    Public Sub GenerateReports(ByVal TemplateId As Integer, ByVal userIds As String, ByVal Sequence As String, ByVal path As String)

        Try

            Dim spDAl As New DALReports()
            Dim ReportPath As String
            Dim ReportRefdt As DataTable = spDAl.GetDataTable("Select * From tblReportTemplateMain Where TEMPLATE_MAIN_ID = " & TemplateId, Nothing, CommandType.Text).Copy()
            If Not IO.Directory.Exists(path) Then
                IO.Directory.CreateDirectory(path)
            End If
            With ReportRefdt
                If .Rows(0)("REPORT_REFERENCE").ToString() = FormsEnum.frmAtsInventorySnapshot.ToString() Then
                    Dim AdalInvsnapshot As AtsInventorySnapshotDal = New AtsInventorySnapshotDal()
                    ' Recipients come from getUsersList and may be an empty string when no user
                    ' has a matching address; the message is logged regardless.
                    Dim msgid As Integer = AddMessageLog(getUsersList(userIds, "E-Mail"), Sequence & " Inventory Snapshot Report", Sequence & " Inventory Snapshot Report as on " & Date.Now, path, "E-Mail")
                    ' This file name must match the Attachment_Path that AddMessageLog stores for
                    ' the same message ID.
                    ReportPath = path & "\" & msgid & ".csv"
                    CSVExport(AdalInvsnapshot.GetRecords(Date.Now, 0, .Rows(0)("advance_query").ToString(), True, False), ReportPath)
                ElseIf .Rows(0)("REPORT_REFERENCE").ToString() = FormsEnum.rptDayWiseSaleReport.ToString() Then
                    Dim AdalInvsnapshot As ShopSalesReportDAL = New ShopSalesReportDAL()
                    Dim msgid As Integer = AddMessageLog(getUsersList(userIds, "E-Mail"), Sequence & " Day Wise Sales Report", Sequence & " Day Wise Sales Report as on " & Date.Now, path, "E-Mail")
                    ReportPath = path & "\" & msgid & ".csv"
                    CSVExport(AdalInvsnapshot.GetDayWiseShopSalesReportData(.Rows(0)("from_date").ToString(), .Rows(0)("to_date").ToString(), .Rows(0)("Shops").ToString(), .Rows(0)("advance_query").ToString()), ReportPath)
                ElseIf .Rows(0)("REPORT_REFERENCE").ToString() = FormsEnum.frmRptGrnReport.ToString() Then
                    Dim AdalInvsnapshot As RptGRNReportDal = New RptGRNReportDal()
                    Dim msgid As Integer = AddMessageLog(getUsersList(userIds, "E-Mail"), Sequence & " GRN Report", Sequence & " GRN Report as on " & Date.Now, path, "E-Mail")
                    ReportPath = path & "\" & msgid & ".csv"
                    ' The GRN query takes its dates from the template row, with vendor, line item
                    ' and product code filters left empty.
                    Dim rptGrn As Model.RptGrnReport = New Model.RptGrnReport()
                    rptGrn.ItemWise = 255
                    rptGrn.FromDate = .Rows(0)("from_date").ToString()
                    rptGrn.ToDate = .Rows(0)("to_date").ToString()
                    rptGrn.vendorIDs = ""
                    rptGrn.LineItemIDs = ""
                    rptGrn.ProductCode = ""
                    CSVExport(AdalInvsnapshot.GetRecords(rptGrn), ReportPath)
                ElseIf .Rows(0)("REPORT_REFERENCE").ToString() = FormsEnum.rptShopWiseSalesReport.ToString() Then
                    Dim AdalInvsnapshot As rptShopWiseSalesReportDal = New rptShopWiseSalesReportDal()
                    Dim msgid As Integer = AddMessageLog(getUsersList(userIds, "E-Mail"), Sequence & " Shop Wise Sales Report", Sequence & " Shop Wise Sales Report as on " & Date.Now, path, "E-Mail")
                    ReportPath = path & "\" & msgid & ".csv"
                    CSVExport(AdalInvsnapshot.GetRecords(.Rows(0)("from_date").ToString(), .Rows(0)("to_date").ToString(), .Rows(0)("Shops").ToString(), .Rows(0)("advance_query").ToString()), ReportPath)
                ElseIf .Rows(0)("REPORT_REFERENCE").ToString() = FormsEnum.frmArticleMovementReportMultipleShop.ToString() Then
                    Dim ArticleMovement As ArticleMovementSingleShopDAL = New ArticleMovementSingleShopDAL()
                    Dim msgid As Integer = AddMessageLog(getUsersList(userIds, "E-Mail"), Sequence & " Article Movement Report ", Sequence & " Article Movement Report as on " & Date.Now, path, "E-Mail")
                    ReportPath = path & "\" & msgid & ".csv"
                    ' Unlike the other branches, this data source gets the template ID rather than
                    ' dates and shops.
                    CSVExport(ArticleMovement.getRecords(.Rows(0)("TEMPLATE_MAIN_ID").ToString()), ReportPath)
                End If
            End With

        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Only pieces that parse as integers are kept and re-rendered from the parsed value, so the IN
    ''' list holds only digits and commas; "3, x,12" becomes "3,12". With no valid IDs it returns an
    ''' empty string without querying.
    ''' </summary>
    Public Function getUsersList(ByVal UserIds As String, ByVal TypeofList As String) As String

        Try

            Dim spDAl As New DALReports()
            Dim mydt As DataTable
            Dim UserEmailList As String = String.Empty
            Dim idList As New List(Of String)
            If Not String.IsNullOrEmpty(UserIds) Then
                For Each idPart As String In UserIds.Split(New Char() {","c})
                    Dim idValue As Integer
                    If Integer.TryParse(idPart.Trim(), idValue) Then
                        idList.Add(idValue.ToString())
                    End If
                Next
            End If
            If idList.Count = 0 Then
                Return UserEmailList
            End If
            mydt = spDAl.GetDataTable("select * from TblSecurityUser where user_id in (" & String.Join(",", idList) & ")", Nothing, CommandType.Text)
            For Each myr As DataRow In mydt.Rows
                If System.Text.RegularExpressions.Regex.IsMatch(myr("user_email").ToString(), "^([\w-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([\w-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$") Then
                    ' Each address gets a "; " suffix, so the list ends with a trailing separator.
                    UserEmailList = UserEmailList & myr("user_email").ToString() & "; "
                End If
            Next
            Return UserEmailList
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Takes two round trips: a parameterised insert returns the new ID through Scope_Identity,
    ''' then an update sets Attachment_Path to folder\ID.csv; with folder D:\Reports and ID 57 it
    ''' stores "D:\Reports\57.csv". Null text inputs are stored as empty strings.
    ''' </summary>
    Public Function AddMessageLog(ByVal MessageTo As String, ByVal MessageTitle As String, ByVal MessageBody As String, ByVal Attachment_Path As String, ByVal MessageType As String) As Integer

        Try

            Dim StrQuery As String
            StrQuery = "INSERT INTO tblAlertMessages " & _
                       " (Message_To, Message_Title, Message_Body, Message_Type) " & _
                       " VALUES(@MessageTo, @MessageTitle, @MessageBody " & _
                       " , @MessageType ) Select Scope_Identity()"
            Dim messageParams As SqlParameter() = New SqlParameter() { _
                New SqlParameter("@MessageTo", If(MessageTo, String.Empty)), _
                New SqlParameter("@MessageTitle", If(MessageTitle, String.Empty)), _
                New SqlParameter("@MessageBody", If(MessageBody, String.Empty)), _
                New SqlParameter("@MessageType", If(MessageType, String.Empty))}
            ' Scope_Identity returns a numeric value, which CInt converts to the message ID
            ' returned to the caller.
            Dim Msgid As Integer = CInt(SQLHelper.ExecuteScaler(SQLHelper.CON_STR, CommandType.Text, StrQuery, messageParams))
            ' Single quotes in the folder are doubled because the path is concatenated into a SQL
            ' string literal.
            StrQuery = "Update tblAlertMessages set Attachment_Path = '" & Replace(Attachment_Path, "'", "''") & "\" & Msgid & ".csv' where Message_Log_ID = " & Msgid
            Dim spDAl As New DALReports()
            spDAl.ExecuteQuery(StrQuery, "")
            Return Msgid
        Catch ex As Exception
            Throw ex
        End Try

    End Function

End Class
