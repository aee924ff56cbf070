' Shows a Crystal report from a request that another screen leaves in the shared application
' hashtable. On Load, the handler takes the parameter table, the record selection text and the
' view options from that shared table, removes most of the keys it consumed, and passes the report
' path to funShowReport. funShowReport loads the .rpt file and points the main report and its
' subreports at the database named in the app settings. It then applies the parameter entries,
' except four reserved keys, as report parameters and hands the document to CR, printing it first
' when a print option is set. The two logon helpers at the end apply table logon for a report and
' its subreports and also rewrite each table's location to a given database.
Imports System.Drawing.Printing

Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions

Imports Microsoft.Win32.RegistryKey
Imports System.Configuration
Imports System.Data.SqlClient
Imports Utility
Imports DAL


Public Class ShopAuditingViewer

    Dim objArrlistParamter As ArrayList
    ''' <summary>
    ''' Holds the report request taken in Load: the keys ReportPath, ExportRights, PrintRights,
    ''' DataTable and ShowHeader, plus entries named after report parameters.
    ''' </summary>
    Dim objHashTableParamter As Hashtable

    ''' <summary>
    ''' Optional view settings (margins, print option); it stays Nothing when the caller stored
    ''' none, and funShowReport checks for that before reading it.
    ''' </summary>
    Dim objReportViewOption As Hashtable

    Dim intLoopIndex As Integer
    ''' <summary>
    ''' Record selection formula from the shared table; Load passes it on only when it is not
    ''' Nothing.
    ''' </summary>
    Dim strCriteriaList As String

    Public rsShopAndProducts As New DataTable
    Public rsStockIn_Production As New DataTable
    Public rsStockIn As New DataTable
    Public rsStockIn_StrReceived As New DataTable
    Public rsStockIn_SaleReturns As New DataTable
    Public rsStockIn_WastagePlus As New DataTable
    Public rsStockIn_AdjustmentPlus As New DataTable
    Public rsStockOut_StrDispatched As New DataTable
    Public rsStockOut_Sales As New DataTable
    Public rsStockOut_WastageMinus As New DataTable
    Public rsStockOut_AdjustmentMinus As New DataTable
    Public rsStockOut As New DataTable
    Public rsStockBal As New DataTable

    ''' <summary>
    ''' Loads the report named by rptPath, connects it to the database, applies parameters and
    ''' selection, and assigns it to CR. objHashTableParamter must already be set, which Load does
    ''' before calling here.
    ''' </summary>
    Private Sub funShowReport(ByRef rptPath As String, Optional ByVal strRecordSelection As String = "")

        Dim myReportDocument As New ReportDocument 'is used to manipulate the source and the appearance of a report
        Dim paramFields As ParameterFieldDefinitions
        Dim paramDiscreteValue As ParameterDiscreteValue
        Dim paramField As ParameterFieldDefinition 'To store particular name from paramFields
        Dim paramFieldsCurValues As ParameterValues 'To store Discrete or Range Values

        Dim strUserName, strPassword, strDatabaseName, strServerName, strrptPathKey, strReportPath, strLogReportPath As String
        strUserName = ConfigurationManager.AppSettings("StrUserName")
        strPassword = ConfigurationManager.AppSettings("StrPassword")
        strServerName = ConfigurationManager.AppSettings("StrDBServerName")
        strDatabaseName = ConfigurationManager.AppSettings("StrDBName")
        strrptPathKey = ConfigurationManager.AppSettings("ReportPath")

        ' Dynamic Username and Pass
        If strUserName.Contains("sa") = False Then
            strUserName = Utility.Utility.SymmetricEncryption.Decrypt(strUserName, "f")
        End If
        If strPassword.Contains("selrotor") = False Then
            strPassword = Utility.Utility.SymmetricEncryption.Decrypt(strPassword, "f")
        End If

        strReportPath = ModUtlVariables.gstrReportPath

        Dim myConnectionInfo As New ConnectionInfo 'is used to specify connection information
        Dim mySections As Sections
        Dim myReportObjects As ReportObjects
        Dim mySection As Section
        Dim myReportObject As ReportObject
        Dim mySubreportObject As SubreportObject
        Dim mySubrepDocument As New ReportDocument
        Dim i, j, k As Integer
        Dim myTables As Tables 'is a collection of Table objects
        Dim myTable As Table
        Dim myTableLogonInfo As TableLogOnInfo

        ' rptPath is appended to the global report folder with no separator added, so one of the
        ' two strings must supply the path separator.
        myReportDocument.Load(strReportPath + rptPath)
        ' Only the first data source connection is set here; the per-table logon below covers the
        ' remaining tables of the main report.
        myReportDocument.DataSourceConnections.Item(0).SetConnection(strServerName, strDatabaseName, False, strPassword)
        myReportDocument.DataSourceConnections.Item(0).SetLogon(strUserName, strPassword)

        With myConnectionInfo
            .UserID = strUserName
            .Password = strPassword
            .ServerName = strServerName
            .DatabaseName = strDatabaseName
        End With

        '-- Setting Logon to data(tables) in Main Report
        myTables = myReportDocument.Database.Tables

        ' Every table in the main report gets the same server, database and credentials from the
        ' app settings.
        For Each myTable In myTables
            myTableLogonInfo = myTable.LogOnInfo
            myTableLogonInfo.ConnectionInfo = myConnectionInfo
            myTable.ApplyLogOnInfo(myTableLogonInfo)
        Next
        ' Each key that is not one of the four reserved names must be a parameter defined in the
        ' main report, since it is looked up by name in ParameterFields. ShowHeader is not
        ' reserved, so it is also applied as a main-report parameter.
        For Each strParamName As String In objHashTableParamter.Keys
            If strParamName <> "ReportPath" And strParamName <> "ExportRights" And strParamName <> "PrintRights" And strParamName <> "DataTable" Then
                paramFieldsCurValues = New ParameterValues
                paramDiscreteValue = New ParameterDiscreteValue
                paramDiscreteValue.Value = objHashTableParamter.Item(strParamName)
                paramFields = myReportDocument.DataDefinition.ParameterFields
                paramField = paramFields(strParamName)
                paramFieldsCurValues.Add(paramDiscreteValue)

                ' apply parameters
                paramField.ApplyCurrentValues(paramFieldsCurValues)
            End If
        Next

        ' loop for subreports in report
        For i = 0 To myReportDocument.ReportDefinition.Sections.Count - 1
            ' Walks every object of every section; only subreport objects are opened, and their
            ' tables get logon info.
            For j = 0 To myReportDocument.ReportDefinition.Sections(i).ReportObjects.Count - 1
                With myReportDocument.ReportDefinition.Sections(i)
                    If .ReportObjects(j).Kind = CrystalDecisions.Shared.ReportObjectKind.SubreportObject Then
                        mySubreportObject = CType(.ReportObjects(j), SubreportObject)
                        ' open the subreport
                        mySubrepDocument = mySubreportObject.OpenSubreport(mySubreportObject.SubreportName)
                        ' Loop for objects in subreport 
                        For k = 0 To (mySubrepDocument.Database.Tables.Count - 1)
                            ' Subreport tables reuse the TableLogOnInfo left from the last
                            ' main-report table in the loop above, so that loop must run before
                            ' this one.
                            mySubrepDocument.Database.Tables(k).ApplyLogOnInfo(myTableLogonInfo)
                            mySubrepDocument.Database.Tables(k).ApplyLogOnInfo(myTableLogonInfo)

                        Next k

                    End If
                End With
            Next j

        Next i

        ' A selection formula that is empty or only spaces leaves the report's own formula in
        ' place.
        If Len(strRecordSelection.Trim) > 0 Then myReportDocument.RecordSelectionFormula = strRecordSelection


        If objReportViewOption IsNot Nothing Then
            If objReportViewOption.Item("Left Margin") IsNot Nothing Then
                ' The option value is scaled by 2.5 and by 567 before it is assigned, so a value
                ' of 2 gives 2 * 2.5 * 567 = 2835.
                CR.Left = objReportViewOption.Item("Left Margin") * 2.5 * 567
            End If
            If objReportViewOption.Item("Right Margin") IsNot Nothing Then
            End If
            If objReportViewOption.Item("Top Margin") IsNot Nothing Then
                CR.Top = objReportViewOption.Item("Top Margin") * 2.5 * 567
            End If
        End If

        ' Company Information in Report
        Dim RptHeader As String
        Dim RptAddress As String

        ' The header values go to parameters of the subreport ReportHeader.rpt, so this block
        ' needs that subreport in the loaded report. An empty Show_Report_Address setting becomes
        ' True.
        If Not objHashTableParamter.Item("ShowHeader") Is Nothing Then
            RptHeader = Utility.Utility.GetSystemConfigurationValue("Show_Report_Header")
            RptAddress = Utility.Utility.GetSystemConfigurationValue("Show_Report_Address")
            myReportDocument.SetParameterValue("ShowAddress", IIf(RptAddress = "", True, RptAddress), "ReportHeader.rpt")
            myReportDocument.SetParameterValue("strCompanyName", Utility.Utility.GetSystemConfigurationValue("Invoice_Company_Name"), "ReportHeader.rpt")
            myReportDocument.SetParameterValue("strCompanyAddress", Utility.Utility.GetSystemConfigurationValue("Company_Address"), "ReportHeader.rpt")
        End If

        ' With a print option, the report is assigned and printed at once; in every case CR ends
        ' up with the document as its source.
        If objReportViewOption IsNot Nothing Then
            If objReportViewOption.Item("Print Option") IsNot Nothing Then
                ' When the print option is present, the report is assigned and sent to the printer.
                CR.ReportSource = myReportDocument
                CR.PrintReport()
            Else
                CR.ReportSource = myReportDocument
            End If
        Else
            CR.ReportSource = myReportDocument
        End If


        ' A missing rights key gives Nothing from the Hashtable, which converts to False, so that
        ' button is hidden.
        CR.ShowExportButton = objHashTableParamter.Item("ExportRights")
        CR.ShowPrintButton = objHashTableParamter.Item("PrintRights")
    End Sub

    ''' <summary>
    ''' Runs once when the form loads; the request must already be in the shared table, because this
    ''' handler reads it and removes the consumed keys so that a later viewer does not pick them up.
    ''' </summary>
    Private Sub rptViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' A failure while setting the icon is swallowed so that the report still loads.
            SetZenbevelIcon(Me)
        Catch ex As Exception
        End Try

        strCriteriaList = Utility.Utility.gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.ReportViewCriteria)
        objHashTableParamter = Utility.Utility.gObjMyAppHashTable.Item(Utility.Utility.EnumHashTableKeyConstants.CrystalReportParam)
        ' The shop audit and product audit reports leave their request under their own keys.
        For Each enmKey As Utility.Utility.EnumHashTableKeyConstants In New Utility.Utility.EnumHashTableKeyConstants() {Utility.Utility.EnumHashTableKeyConstants.ReportTemplate_btnGenerateReport_Click, Utility.Utility.EnumHashTableKeyConstants.Report_Pramaters}
            ' The fallback keys are tried in order, and only while no parameter table has been
            ' found, so only the first key present is taken and removed; any later key stays in
            ' the shared table.
            If objHashTableParamter Is Nothing AndAlso Utility.Utility.gObjMyAppHashTable.ContainsKey(enmKey) Then objHashTableParamter = Utility.Utility.gObjMyAppHashTable.Item(enmKey) : Utility.Utility.gObjMyAppHashTable.Remove(enmKey)
        Next
        objReportViewOption = Utility.Utility.gObjMyAppHashTable.Item(Utility.Utility.EnumHashTableKeyConstants.ReportViewOption)
        Utility.Utility.gObjMyAppHashTable.Remove(Utility.Utility.EnumHashTableKeyConstants.CrystalReportParam)
        Utility.Utility.gObjMyAppHashTable.Remove(Utility.Utility.EnumHashTableKeyConstants.ReportViewOption)
        If strCriteriaList IsNot Nothing Then
            ' ReportPath is read from whichever parameter table was found; if none was found, this
            ' line fails because objHashTableParamter is Nothing.
            funShowReport(objHashTableParamter.Item("ReportPath"), strCriteriaList)
        Else
            funShowReport(objHashTableParamter.Item("ReportPath"))
        End If
    End Sub
    ''' <summary>
    ''' Builds a standalone ParameterFields collection holding the four company header values, read
    ''' from the system configuration on each call.
    ''' </summary>
    Function AddCompanyInfoParam() As ParameterFields

        Dim myParamDiscreteVal As ParameterDiscreteValue
        Dim myParamField As ParameterField
        Dim myParamFields As ParameterFields

        ' Company Information in Report
        Dim RptHeader As String
        Dim RptAddress As String

        RptHeader = Utility.Utility.GetSystemConfigurationValue("Show_Report_Header")
        RptAddress = Utility.Utility.GetSystemConfigurationValue("Show_Report_Address")

        myParamFields = New ParameterFields

        myParamField = New ParameterField
        myParamDiscreteVal = New ParameterDiscreteValue

        myParamField.ParameterFieldName = "ShowHeader"
        ' An empty Show_Report_Header setting becomes True; any other value is passed on as the
        ' stored string.
        myParamDiscreteVal.Value = IIf(RptHeader = "", True, RptHeader)
        myParamField.CurrentValues.Add(myParamDiscreteVal)
        myParamFields.Add(myParamField)

        myParamField = New ParameterField
        myParamDiscreteVal = New ParameterDiscreteValue
        myParamField.ParameterFieldName = "ShowAddress"
        myParamDiscreteVal.Value = IIf(RptAddress = "", True, RptAddress)
        myParamField.CurrentValues.Add(myParamDiscreteVal)
        myParamFields.Add(myParamField)

        myParamField = New ParameterField
        myParamDiscreteVal = New ParameterDiscreteValue
        myParamField.ParameterFieldName = "strCompanyName"
        myParamDiscreteVal.Value = Utility.Utility.GetSystemConfigurationValue("Invoice_Company_Name")
        myParamField.CurrentValues.Add(myParamDiscreteVal)
        myParamFields.Add(myParamField)

        myParamField = New ParameterField
        myParamDiscreteVal = New ParameterDiscreteValue
        myParamField.ParameterFieldName = "strCompanyAddress"
        myParamDiscreteVal.Value = Utility.Utility.GetSystemConfigurationValue("Company_Address")
        myParamField.CurrentValues.Add(myParamDiscreteVal)
        myParamFields.Add(myParamField)

        Return myParamFields
    End Function
    '' Set db connections.
    Private Sub SetDBLogonForSubreports(ByVal myConnectionInfo As ConnectionInfo, ByVal myReportDocument As ReportDocument, ByVal db As String)
        Dim mySections As Sections = myReportDocument.ReportDefinition.Sections
        ' Reassign connection for reports in the subreports.
        For Each mySection As Section In mySections
            Dim myReportObjects As ReportObjects = mySection.ReportObjects
            For Each myReportObject As ReportObject In myReportObjects
                If myReportObject.Kind = ReportObjectKind.SubreportObject Then
                    Dim mySubreportObject As SubreportObject = CType(myReportObject, SubreportObject)
                    Dim mySubreport As ReportDocument = mySubreportObject.OpenSubreport(mySubreportObject.SubreportName)
                    SetDBLogonForReport(myConnectionInfo, mySubreport, db)
                End If
            Next
        Next
    End Sub
    'This function set db connection for reports.
    Private Sub SetDBLogonForReport(ByVal myConnectionInfo As ConnectionInfo, ByVal myReportDocument As ReportDocument, ByVal db As String)
        ' Applies the connection to each table and then moves the table to the given database
        ' under the dbo schema.
        Dim myTables As Tables = myReportDocument.Database.Tables
        For Each myTable As Table In myTables
            Dim myTableLogonInfo As TableLogOnInfo = myTable.LogOnInfo
            myTableLogonInfo.ConnectionInfo = myConnectionInfo
            myTable.ApplyLogOnInfo(myTableLogonInfo)
            ' Only the text after the last dot is kept. For example, "Old.dbo.Stock" with db
            ' "Shop" becomes "Shop.dbo.Stock"; a name with no dot gives LastIndexOf -1, so the
            ' whole name is kept.
            myTable.Location = db & ".dbo." & myTable.Location.Substring(myTable.Location.LastIndexOf(".") + 1)
        Next
    End Sub
End Class
