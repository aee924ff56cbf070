Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Utility
Imports Utility.Utility

''' <summary>
''' The report window most report jobs open. The job leaves its report request in the shared
''' application hashtable before it shows the window: a Hashtable holding "ReportPath" (the report
''' file under gstrReportPath), the values of the report's parameters, "PrintRights" and
''' "ExportRights", and "DataTable" when the rows come in gReportDataTable. A second Hashtable may
''' carry the view options ("Print Option", "Left Margin", "Right Margin", "Top Margin"), and a
''' ReportViewCriteria entry the record selection and a ReportParameterFields Hashtable further
''' parameter values. The window takes these entries out of the
''' table when it loads, so the next job can add its own under the same keys.
''' </summary>
Public Class rptViewer

    ''' <summary>
    ''' Keys of the request that steer loading and rights. Every other key is a report parameter.
    ''' </summary>
    Private Shared ReadOnly mstrControlKeys() As String = {"ReportPath", "ExportRights", "PrintRights", "DataTable"}
    Private Shared ReadOnly mstrViewOptionKeys() As String = {"Print Option", "Left Margin", "Right Margin", "Top Margin", "Sort Option"}

    Private mobjHashTableParamter As Hashtable
    Private mobjReportViewOption As Hashtable
    Private mobjParameterFields As Hashtable
    Private mstrCriteriaList As String
    Private mobjReportDocument As ReportDocument

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' A viewer for a request already taken out of the application hashtable (used when one job
    ''' left more than one request).
    ''' </summary>
    Private Sub New(ByVal objHashTableParamter As Hashtable, ByVal objReportViewOption As Hashtable, ByVal strCriteriaList As String)
        Me.New()
        mobjHashTableParamter = objHashTableParamter
        mobjReportViewOption = objReportViewOption
        mstrCriteriaList = strCriteriaList
    End Sub

    Private Sub rptViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' If the icon cannot be built, the form still opens with the default one.
            Me.Icon = System.Drawing.Icon.FromHandle(CType(gobjMyImageListForOperationBar.Images("Zenbevel2"), Bitmap).GetHicon)
        Catch ex As Exception
        End Try

        Try
            If mobjHashTableParamter Is Nothing Then
                Dim lstRequests As List(Of Hashtable) = TakeReportRequests()
                If lstRequests.Count = 0 Then Exit Sub
                mobjHashTableParamter = lstRequests(0)
                ' Any further request left in the table opens in a viewer of its own.
                For intIndex As Integer = 1 To lstRequests.Count - 1
                    Dim objViewer As New rptViewer(lstRequests(intIndex), mobjReportViewOption, mstrCriteriaList)
                    objViewer.Text = Me.Text
                    objViewer.Show()
                Next
            End If
            funShowReport()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Takes every report request (a Hashtable with a ReportPath key), the view options and the
    ''' selection criteria out of the application hashtable.
    ''' </summary>
    Private Function TakeReportRequests() As List(Of Hashtable)
        Dim lstRequests As New List(Of Hashtable)
        Dim lstKeys As New List(Of Object)
        Dim objOptionKey As Object = Nothing
        Dim objCriteriaKey As Object = Nothing
        Dim objFieldsKey As Object = Nothing

        For Each objEntry As DictionaryEntry In gObjMyAppHashTable
            If TypeOf objEntry.Value Is Hashtable AndAlso objEntry.Key.ToString() = EnumHashTableKeyConstants.ReportParameterFields.ToString() Then
                mobjParameterFields = CType(objEntry.Value, Hashtable)
                objFieldsKey = objEntry.Key
            ElseIf TypeOf objEntry.Value Is Hashtable AndAlso Not objEntry.Value Is gObjMyAppHashTable Then
                Dim hshEntry As Hashtable = CType(objEntry.Value, Hashtable)
                If hshEntry.ContainsKey("ReportPath") Then
                    lstRequests.Add(hshEntry)
                    lstKeys.Add(objEntry.Key)
                Else
                    For Each strKey As String In mstrViewOptionKeys
                        If hshEntry.ContainsKey(strKey) Then
                            mobjReportViewOption = hshEntry
                            objOptionKey = objEntry.Key
                            Exit For
                        End If
                    Next
                End If
            ElseIf TypeOf objEntry.Value Is String AndAlso objEntry.Key.ToString() = EnumHashTableKeyConstants.ReportViewCriteria.ToString() Then
                mstrCriteriaList = CStr(objEntry.Value)
                objCriteriaKey = objEntry.Key
            End If
        Next

        ' Options, criteria and parameter fields belong to a request; without one they stay for
        ' whoever left them.
        If lstRequests.Count > 0 Then
            If objOptionKey IsNot Nothing Then lstKeys.Add(objOptionKey)
            If objFieldsKey IsNot Nothing Then lstKeys.Add(objFieldsKey)
            If objCriteriaKey IsNot Nothing Then lstKeys.Add(objCriteriaKey)
            For Each objKey As Object In lstKeys
                gObjMyAppHashTable.Remove(objKey)
            Next
        Else
            mobjReportViewOption = Nothing
            mobjParameterFields = Nothing
            mstrCriteriaList = Nothing
        End If
        Return lstRequests
    End Function

    ''' <summary>
    ''' Loads the report file, logs it and its subreports on to the program's database, hands it
    ''' its rows and parameter values, and then prints it (when a print option is given) or shows
    ''' it with the print and export buttons the user's rights allow.
    ''' </summary>
    Private Sub funShowReport()
        Dim objConnection As New SqlConnectionStringBuilder(DAL.SQLHelper.CON_STR)
        Dim myConnectionInfo As New ConnectionInfo
        With myConnectionInfo
            .ServerName = objConnection.DataSource
            .DatabaseName = objConnection.InitialCatalog
            .UserID = objConnection.UserID
            .Password = objConnection.Password
            .IntegratedSecurity = objConnection.IntegratedSecurity
        End With

        mobjReportDocument = New ReportDocument
        ' The report path is joined to the file name as it stands, so ReportPath starts with "\".
        mobjReportDocument.Load(gstrReportPath & CStr(mobjHashTableParamter.Item("ReportPath")))
        mobjReportDocument.SetDatabaseLogon(myConnectionInfo.UserID, myConnectionInfo.Password, myConnectionInfo.ServerName, myConnectionInfo.DatabaseName)
        SetDBLogonForReport(myConnectionInfo, mobjReportDocument)

        ' The rows come with the request itself, or in gReportDataTable when only the key is set.
        If mobjHashTableParamter.ContainsKey("DataTable") Then
            If TypeOf mobjHashTableParamter.Item("DataTable") Is DataTable Then
                mobjReportDocument.SetDataSource(CType(mobjHashTableParamter.Item("DataTable"), DataTable))
            ElseIf gReportDataTable IsNot Nothing Then
                mobjReportDocument.SetDataSource(gReportDataTable)
            End If
        End If

        For Each objKey As Object In mobjHashTableParamter.Keys
            Dim strParamName As String = objKey.ToString()
            If Array.IndexOf(mstrControlKeys, strParamName) < 0 Then
                mobjReportDocument.SetParameterValue(strParamName, mobjHashTableParamter.Item(objKey))
            End If
        Next

        If mobjParameterFields IsNot Nothing Then
            For Each objKey As Object In mobjParameterFields.Keys
                mobjReportDocument.SetParameterValue(objKey.ToString(), mobjParameterFields.Item(objKey))
            Next
        End If

        ' Company information for the report header subreport. An empty address setting shows the
        ' address.
        If mobjHashTableParamter.ContainsKey("ShowHeader") Then
            Dim strRptAddress As String = GetSystemConfigurationValue("Show_Report_Address")
            mobjReportDocument.SetParameterValue("ShowAddress", IIf(strRptAddress = "", True, strRptAddress), "ReportHeader.rpt")
            mobjReportDocument.SetParameterValue("strCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"), "ReportHeader.rpt")
            mobjReportDocument.SetParameterValue("strCompanyAddress", GetSystemConfigurationValue("Company_Address"), "ReportHeader.rpt")
        End If

        If mstrCriteriaList IsNot Nothing AndAlso mstrCriteriaList.Trim.Length > 0 Then
            mobjReportDocument.RecordSelectionFormula = mstrCriteriaList
        End If

        Dim objPrintOption As Object = Nothing
        If mobjReportViewOption IsNot Nothing Then
            ' Margins are given in inches and set in twips, as the page margins take them.
            Dim intLeft As Integer = CInt(Val("" & mobjReportViewOption.Item("Left Margin")) * 2.5 * 567)
            Dim intRight As Integer = CInt(Val("" & mobjReportViewOption.Item("Right Margin")) * 2.5 * 567)
            Dim intTop As Integer = CInt(Val("" & mobjReportViewOption.Item("Top Margin")) * 2.5 * 567)
            mobjReportDocument.PrintOptions.ApplyPageMargins(New PageMargins(intLeft, intTop, intRight, 0))
            objPrintOption = mobjReportViewOption.Item("Print Option")
        End If

        ' A missing rights key hides the button.
        CR.ShowPrintButton = CBool(IIf(mobjHashTableParamter.Item("PrintRights") Is Nothing, False, mobjHashTableParamter.Item("PrintRights")))
        CR.ShowExportButton = CBool(IIf(mobjHashTableParamter.Item("ExportRights") Is Nothing, False, mobjHashTableParamter.Item("ExportRights")))

        If objPrintOption IsNot Nothing Then
            ' A numeric print option is the number of copies; any other value prints one.
            Dim intCopies As Integer = 1
            If IsNumeric(objPrintOption) Then intCopies = CInt(objPrintOption)
            mobjReportDocument.PrintToPrinter(intCopies, False, 0, 0)
            ' Printed straight away, so the window has nothing to show.
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        Else
            CR.ReportSource = mobjReportDocument
        End If
    End Sub

    ''' <summary>
    ''' Points every table of the report, and of each subreport, at the given database.
    ''' </summary>
    Private Sub SetDBLogonForReport(ByVal myConnectionInfo As ConnectionInfo, ByVal myReportDocument As ReportDocument)
        For Each myTable As Table In myReportDocument.Database.Tables
            Dim myTableLogonInfo As TableLogOnInfo = myTable.LogOnInfo
            myTableLogonInfo.ConnectionInfo = myConnectionInfo
            myTable.ApplyLogOnInfo(myTableLogonInfo)
        Next
        If myReportDocument.IsSubreport Then Exit Sub
        For Each mySection As Section In myReportDocument.ReportDefinition.Sections
            For Each myReportObject As ReportObject In mySection.ReportObjects
                If myReportObject.Kind = ReportObjectKind.SubreportObject Then
                    Dim mySubreportObject As SubreportObject = CType(myReportObject, SubreportObject)
                    SetDBLogonForReport(myConnectionInfo, mySubreportObject.OpenSubreport(mySubreportObject.SubreportName))
                End If
            Next
        Next
    End Sub

    Private Sub rptViewer_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If mobjReportDocument IsNot Nothing Then
                mobjReportDocument.Close()
                mobjReportDocument.Dispose()
                mobjReportDocument = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
