' Handles the touch-screen and grid side of the non-payment till form. It edits sale lines by key
' and cell validation, prints an invoice through Crystal Reports on a background worker, deletes
' searched bills, and pages group and product buttons. Group buttons in FlowLayoutPanel1 are paged
' by LoadGroups through Button1 and Button12. Picking a group keeps its ID in FlowLayoutPanel1.Tag
' and fills FlowLayoutPanel2 with its products through LoadTouchItems or LoadTouchItems10, chosen
' by TouchType, paged by Button27 and Button38. Paging state lives only in those buttons' Tag
' values, so each page starts from the tags the previous page left.
Imports System.ComponentModel
Imports DAL
Imports Model
Imports Utility
Imports Utility.Utility
Imports System.IO
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports MessageBoxManager
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.ReportSource
Imports System.Configuration
Imports Janus.Windows.GridEX

Partial Public Class frmNonPaymentTill
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Declaration"

#End Region

    Private Sub grdSaleReturn_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdSaleReturn.KeyUp
        Try
            ' Enter hands input back to entry: the IsEnableQty setting picks the quantity box (1)
            ' or the product code box (2), and any other value leaves focus on the grid.
            If e.KeyCode = Keys.Enter Then
                If Utility.GetSystemConfigurationValue("IsEnableQty") = 1 Then

                    txtProductQty.Focus()
                    txtProductQty.SelectAll()
                ElseIf Utility.GetSystemConfigurationValue("IsEnableQty") = 2 Then

                    txtProductCode.Focus()
                    txtProductCode.txtProductCode.SelectAll()
                End If

            ElseIf e.KeyCode = Keys.F12 Then

                ' F12 on column 12 treats the typed figure as a percentage of column 9 and
                ' replaces it with the amount, e.g. column 9 = 200 and typed 5 gives 200 * 5 / 100
                ' = 10.
                If grdSaleReturn.Col = 12 Then

                    ' UpdateData commits the text still being edited, so Cells(12).Text holds the
                    ' typed percentage before it is converted.
                    grdSaleReturn.UpdateData()

                    Dim objRow As GridEXRow = grdSaleReturn.GetRow()
                    objRow.BeginEdit()

                    Dim objValue As Double = 0
                    objValue = Val(objRow.Cells(12).Text)

                    objRow.Cells(12).Value = objRow.Cells(9).Value * (objValue / 100)

                    objRow.EndEdit()
                    UpdateItemCalculations(grdSaleReturn.GetRow(), 12, False)

                End If
            ElseIf e.KeyCode = Keys.F11 Then
                ' Only real record rows are toggled; group or other row types have no pack data to
                ' work on.
                If grdSaleReturn.GetRow().RowType <> Janus.Windows.GridEX.RowType.Record Then
                    Exit Sub
                End If
                ' F11 toggles column 7 between Single and Pack and rescales column 9 by the pack
                ' size in column 8, e.g. pack of 12 at 5 becomes 60 as Pack and 60 becomes 5 back
                ' as Single. A zero pack size changes only the label, which also avoids dividing
                ' by zero.
                If grdSaleReturn.GetRow().Cells(7).Value.ToString() = "Single" Then
                    grdSaleReturn.GetRow().Cells(7).Value = "Pack"
                    If Val(grdSaleReturn.GetRow().Cells(8).Value()) <> 0 Then
                        grdSaleReturn.GetRow().Cells(9).Value = grdSaleReturn.GetRow().Cells(9).Value * grdSaleReturn.GetRow().Cells(8).Value

                    End If
                Else
                    grdSaleReturn.GetRow().Cells(7).Value = "Single"
                    If Val(grdSaleReturn.GetRow().Cells(8).Value()) <> 0 Then
                        grdSaleReturn.GetRow().Cells(9).Value = grdSaleReturn.GetRow().Cells(9).Value / grdSaleReturn.GetRow().Cells(8).Value

                    End If
                End If
                ' The new values are committed before UpdateItemCalculations reads the row.
                grdSaleReturn.UpdateData()
                UpdateItemCalculations(grdSaleReturn.GetRow(), grdSaleReturn.GetRow.RowIndex, False)
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the background worker. It resolves the invoice ID, lets proPrintInvoiceNew prepare
    ''' the print data, reads the report settings it needs from the shared hash table, then loads,
    ''' logs on, fills and prints the Crystal report.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Export and print rights follow whether the buttons are present in mobjControlList, not
        ' whether they are visible or enabled.
        Dim IsExport As Boolean = IIf(mobjControlList.Item("btnExport") Is Nothing, False, True)
        Dim IsPrint As Boolean = IIf(mobjControlList.Item("btnPrint") Is Nothing, False, True)
        Dim objSQMdlSaleAndReturn As New Model.SaleAndReturn
        objSQMdlSaleAndReturn.Shop.ShopID = gObjUserInfo.ShopInfo.ShopID
        ' With btnPrint disabled the invoice is the one held in mobjModel; otherwise it is the
        ' Invoice # of the row at mIntMoveOnRow in mobjDTSales.
        If btnPrint.Enabled = False Then
            objSQMdlSaleAndReturn.SaleID = mobjModel.SaleID
        Else
            Dim objrow As DataRow = Me.mobjDTSales.Rows(mIntMoveOnRow)
            objSQMdlSaleAndReturn.SaleID = objrow.Item("Invoice #")
        End If
        DAL.NonPaymentTillDAL.proPrintInvoiceNew(objSQMdlSaleAndReturn, IsPrint, IsExport, False)
        ' These three entries are read from gObjMyAppHashTable right after the DAL call. The
        ' PrintInvoice and PrintVariables entries are then removed so a later print cannot pick up
        ' this invoice's settings; CriteriaList stays in the table.
        strCriteriaList = gObjMyAppHashTable.Item(EnumHashTableKeyConstants.CriteriaList)
        objHashTableParamter = gObjMyAppHashTable.Item(EnumHashTableKeyConstants.PrintInvoice)
        objReportViewOption = gObjMyAppHashTable.Item(EnumHashTableKeyConstants.PrintVariables)
        'clearing of hash table
        gObjMyAppHashTable.Remove(EnumHashTableKeyConstants.PrintInvoice)
        gObjMyAppHashTable.Remove(EnumHashTableKeyConstants.PrintVariables)


        Dim objReportDocument As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim objTable As CrystalDecisions.CrystalReports.Engine.Table
        Dim objTableLogonInfo As CrystalDecisions.Shared.TableLogOnInfo
        Dim objTables As CrystalDecisions.CrystalReports.Engine.Tables
        Dim objConnection As CrystalDecisions.Shared.ConnectionInfo
        Dim StrDBServerName As String
        Dim StrDBName As String
        Dim StrKey As String
        Dim StrReportPath As String
        Dim StrUserName As String
        Dim StrPassword As String
        StrUserName = System.Configuration.ConfigurationManager.AppSettings("StrUserName")
        StrPassword = System.Configuration.ConfigurationManager.AppSettings("StrPassword")
        StrDBServerName = System.Configuration.ConfigurationManager.AppSettings("StrDBServerName")
        StrDBName = System.Configuration.ConfigurationManager.AppSettings("StrDBName")
        StrReportPath = System.Configuration.ConfigurationManager.AppSettings("ReportPath")
        If Not StrUserName.Contains("sa") Then StrUserName = SymmetricEncryption.Decrypt(StrUserName, "f")
        If Not StrPassword.Contains("selrotor") Then StrPassword = SymmetricEncryption.Decrypt(StrPassword, "f")


        'gstrReportPath will now be user network path as defined by System Optios
        StrReportPath = gstrReportPath


        objConnection = New CrystalDecisions.Shared.ConnectionInfo

        'Load Report
        objReportDocument.Load(StrReportPath & objHashTableParamter.Item("ReportPath"))

        objReportDocument.DataSourceConnections(0).SetConnection(StrDBServerName, StrDBName, False, StrPassword)
        objReportDocument.DataSourceConnections(0).SetLogon(StrUserName, StrPassword)
        ' A DataTable key only signals that gReportDataTable should feed the report; its own value
        ' is not used.
        If objHashTableParamter.Item("DataTable") IsNot Nothing Then
            objReportDocument.SetDataSource(gReportDataTable)
        End If


        With objConnection
            .UserID = StrUserName
            .Password = StrPassword
            .ServerName = StrDBServerName
            .DatabaseName = StrDBName
        End With

        Dim objDatabase As CrystalDecisions.CrystalReports.Engine.Database
        objDatabase = objReportDocument.Database
        objTables = objDatabase.Tables
        ' Every table in the report gets the same connection details, so all of them log on to the
        ' configured server and database.
        For Each objTable In objTables
            objTableLogonInfo = objTable.LogOnInfo
            objTableLogonInfo.ConnectionInfo = objConnection
            objTable.ApplyLogOnInfo(objTableLogonInfo)
        Next


        Dim objParameterFieldDefinitions As ParameterFieldDefinitions
        Dim objParameterFieldDefinition As ParameterFieldDefinition
        Dim objParameterValues As ParameterValues
        Dim objParameterDiscreteValue As ParameterDiscreteValue

        ' Every hash table key except the four control keys is applied as a report parameter of
        ' the same name, each with a single discrete value.
        For Each StrKey In objHashTableParamter.Keys

            Select Case StrKey
                Case "ReportPath", "ExportRights", "PrintRights", "DataTable"
                Case Else

                    objParameterValues = New ParameterValues
                    objParameterDiscreteValue = New ParameterDiscreteValue
                    objParameterDiscreteValue.Value = objHashTableParamter.Item(StrKey)

                    objParameterFieldDefinitions = objReportDocument.DataDefinition.ParameterFields
                    objParameterFieldDefinition = objParameterFieldDefinitions.Item(StrKey)

                    objParameterValues.Add(objParameterDiscreteValue)
                    objParameterFieldDefinition.ApplyCurrentValues(objParameterValues)

            End Select
        Next
        ' When a ShowHeader key is present, the header subreport gets its values from system
        ' configuration. ShowAddress defaults to True when that setting is empty.
        If Not objHashTableParamter.Item("ShowHeader") Is Nothing Then
            Dim ShowHeader As String = Utility.GetSystemConfigurationValue("Show_Report_Header")
            Dim ShowAddress As String = Utility.GetSystemConfigurationValue("Show_Report_Address")
            objReportDocument.SetParameterValue("ShowAddress", IIf(ShowAddress = "", True, ShowAddress), "ReportHeader.rpt")
            objReportDocument.SetParameterValue("strCompanyName", Utility.GetSystemConfigurationValue("Invoice_Company_Name"), "ReportHeader.rpt")
            objReportDocument.SetParameterValue("strCompanyAddress", Utility.GetSystemConfigurationValue("Company_Address"), "ReportHeader.rpt")
        End If
        ' Val of the concatenated text turns an empty copies box into 0 rather than failing. The
        ' last two arguments limit printing to page 1, and collation is off.
        objReportDocument.PrintToPrinter(Val("" & txtNoofCopies.Text), False, 1, 1)

        ' The report is closed and disposed so its file and connections are released after each
        ' print.
        objReportDocument.Close()
        objReportDocument.Dispose()
        objReportDocument = Nothing
    End Sub

    Private Sub btnKeysHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelpForKeys.Click
        Try
            ' The help form is shown modally and disposed as soon as it closes.
            Dim frmSaleAndReturnKeysHelp As New frmSaleAndReturnKeysHelp
            frmSaleAndReturnKeysHelp.ShowDialog()
            frmSaleAndReturnKeysHelp.Dispose()
            frmSaleAndReturnKeysHelp = Nothing
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    Private Sub UiCtrlScreenLock1_GetLogIn() Handles UiCtrlScreenLock1.GetLogIn
        Try
            ' Runs after the screen lock logs a user back in. If the MDI parent is not an
            ' MDIParent1, the cast fails and the error is shown.
            CType(MdiParent, MDIParent1).SetProductInformation()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub GridEX1_ColumnButtonClick(sender As Object, e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
        Try

            ' With an empty grid there is no current row to read an invoice number from.
            If GridEX1.RowCount <= 0 Then Exit Sub
            ' Only the button in column 29 deletes, and it deletes just the clicked row's invoice
            ' for the current shop.
            If e.Column.Index = 29 Then

                Dim objList As New List(Of Model.SaleAndReturn)
                Dim objSaleAndReturn As New Model.SaleAndReturn
                objSaleAndReturn.Shop.ShopID = gObjUserInfo.ShopInfo.ShopID

                objSaleAndReturn.SaleID = Val(GridEX1.GetRow.Cells("Invoice #").Value)
                objList.Add(objSaleAndReturn)
                DAL.NonPaymentTillDAL.DeleteSearched(objList, EnumActions.Delete)
                ' The list is searched again so the deleted bill disappears. The no-record message
                ' is suppressed during that search, since an empty result is expected once the
                ' last bill goes, and Finally restores the flag even when the delete fails.
                blnShowNoRecordFoundMsg = False
                GetAllRecords("Search")
                blnShowNoRecordFoundMsg = True

            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            blnShowNoRecordFoundMsg = True
        End Try
    End Sub


    Private Sub btnDeleteLoaded_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteLoaded.Click
        Try
            If GridEX1.RowCount = 0 Then Exit Sub
            Dim objRow As Janus.Windows.GridEX.GridEXRow
            Dim objList As List(Of Model.SaleAndReturn)
            Dim objSaleAndReturn As Model.SaleAndReturn


            ' The confirmation defaults to the second button, so pressing Enter does not delete.
            If ShowConfirmationMessage("Are you sure to delete all loaded bills?", MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                objList = New List(Of Model.SaleAndReturn)
                ' Every loaded row's invoice is collected into one list, so all of them go to
                ' DeleteSearched in a single call.
                For Each objRow In GridEX1.GetRows()
                    objSaleAndReturn = New Model.SaleAndReturn
                    objSaleAndReturn.Shop.ShopID = gObjUserInfo.ShopInfo.ShopID
                    objSaleAndReturn.SaleID = objRow.Cells("Invoice #").Value
                    objList.Add(objSaleAndReturn)

                Next
                DAL.NonPaymentTillDAL.DeleteSearched(objList, EnumActions.Delete)
                blnShowNoRecordFoundMsg = False
                GetAllRecords("Search")
                blnShowNoRecordFoundMsg = True
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            blnShowNoRecordFoundMsg = True
        End Try

    End Sub

    Private Sub grdSaleReturn_UpdatingCell(sender As Object, e As UpdatingCellEventArgs) Handles grdSaleReturn.UpdatingCell
        Try
            ' Column 11 holds quantity. A null, unparsable or zero value cancels the edit and
            ' restores the old value.
            If e.Column.Index = 11 Then
                Dim dblQTy As Double = 0
                Double.TryParse(IIf(IsDBNull(e.Value), 0, e.Value), dblQTy)
                If dblQTy = 0 Then
                    e.Cancel = True
                    e.Value = e.InitialValue
                    Exit Sub
                End If

                ' Only the change in quantity is checked against stock, e.g. going from 3 to 5
                ' asks checkStock for 2 more of the product in column 3. A refusal cancels and
                ' restores the old value.
                If checkStock(grdSaleReturn.GetRow.Cells(3).Value, IIf(IsDBNull(e.Value), 0.0, e.Value) - e.InitialValue) = False Then
                    e.Cancel = True
                    e.Value = e.InitialValue
                End If
            End If
            ' Clearing column 9 puts back its previous value, while clearing column 12 makes it 0.
            If e.Column.Index = 9 Then
                e.Value = IIf(IsDBNull(e.Value), e.InitialValue, e.Value)
            End If
            If e.Column.Index = 12 Then
                e.Value = IIf(IsDBNull(e.Value), 0, e.Value)
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#Region "Touch Bar Codes"
    ''' <summary>
    ''' Fills group slots 1 to 10 of FlowLayoutPanel1 from dtTouchGroup, a page at a time.
    ''' Button12.Tag holds how many groups lie up to the end of the shown page and Button1.Tag how
    ''' many are on it.
    ''' </summary>
    Public Sub LoadGroups(Optional OldPage As Boolean = False)

        Try
            Dim i As Integer = 0
            ' Slots 1 to 10 are blanked and reset to the normal colour; the other buttons in the
            ' panel are disabled. An empty group table then leaves every slot blank.
            For i = 0 To FlowLayoutPanel1.Controls.Count - 1
                If TypeOf FlowLayoutPanel1.Controls.Item(i) Is Button Then
                    If i > 0 AndAlso i < 11 Then
                        FlowLayoutPanel1.Controls.Item(i).Enabled = False
                        FlowLayoutPanel1.Controls.Item(i).Text = String.Empty
                        FlowLayoutPanel1.Controls.Item(i).BackColor = Color.FromArgb(95, 188, 211)
                    Else
                        FlowLayoutPanel1.Controls.Item(i).Enabled = False
                    End If
                End If
            Next

            If dtTouchGroup.Rows.Count <= 0 Then Exit Sub

            Dim LimitUp As Integer = 0
            Dim LimitDown As Integer = 0

            LimitUp = Val(Button12.Tag)
            LimitDown = Val(Button1.Tag)
            Button12.Enabled = True
            ' Going back subtracts this page's count plus a full page of 10. E.g. after a second
            ' page showing 4 groups (Button12.Tag 14, Button1.Tag 4), the start becomes 14 - 14 =
            ' 0.
            If OldPage Then
                LimitUp = Val(LimitUp) - Val(LimitDown + 10)
                If LimitUp <= 0 Then

                    Button1.Enabled = False
                Else

                    Button1.Enabled = True
                End If
                Button1.Tag = 0
            Else
                ' Going forward, a start of 10 or more means earlier groups exist, so Button1 is
                ' enabled.
                If LimitUp >= 10 Then

                    Button1.Enabled = True
                Else

                    Button1.Enabled = False
                End If
                Button1.Tag = 0
            End If

            For i = 0 To FlowLayoutPanel1.Controls.Count - 1
                If TypeOf FlowLayoutPanel1.Controls.Item(i) Is Button Then
                    If i > 0 AndAlso i < 11 Then
                        FlowLayoutPanel1.Controls.Item(i).Enabled = False
                        FlowLayoutPanel1.Controls.Item(i).Text = String.Empty
                        ' Slot i shows row i + LimitUp - 1, so a start of 0 fills rows 0 to 9 and
                        ' a start of 10 fills rows 10 to 19. Column 1 is the caption and column 0
                        ' the group ID kept in the tag.
                        If dtTouchGroup.Rows.Count > i + LimitUp - 1 Then
                            FlowLayoutPanel1.Controls.Item(i).Enabled = True
                            FlowLayoutPanel1.Controls.Item(i).Text = dtTouchGroup.Rows.Item(i + LimitUp - 1).Item(1).ToString
                            FlowLayoutPanel1.Controls.Item(i).Tag = dtTouchGroup.Rows.Item(i + LimitUp - 1).Item(0).ToString
                            Button12.Tag = i + LimitUp
                            Button1.Tag = Val(Button1.Tag) + 1
                            ' The group chosen earlier, kept in FlowLayoutPanel1.Tag, is
                            ' highlighted again when its page is shown.
                            If FlowLayoutPanel1.Controls.Item(i).Tag = FlowLayoutPanel1.Tag Then
                                FlowLayoutPanel1.Controls.Item(i).BackColor = Color.FromArgb(255, 153, 51)
                            End If
                        End If
                    End If
                End If
            Next

            ' Button12 is disabled once the last shown row is the last group.
            If dtTouchGroup.Rows.Count = Val(Button12.Tag) Then
                Button12.Enabled = False
            Else
                Button12.Enabled = True
            End If
        Catch ex As Exception
            ' Errors are passed up to the caller instead of being shown here.
            Throw ex
        End Try

    End Sub

    Private Sub TouchProductsButton_Click(sender As Object, e As EventArgs) Handles Button17.Click, Button18.Click, Button19.Click, Button20.Click, Button21.Click, Button22.Click, Button23.Click, Button24.Click, Button25.Click, Button26.Click, Button28.Click, Button29.Click, Button30.Click, Button31.Click, Button32.Click, Button33.Click, Button34.Click, Button35.Click, Button36.Click, Button37.Click
        Try
            Dim Btn As Button = CType(sender, Button)
            ' Only buttons that hold a product code act. The code is written into the product code
            ' box, and focus then goes back to the pressed button.
            If Btn.Tag.ToString.Length > 0 Then
                txtProductCode.Focus()
                txtProductCode.txtProductCode.Text = Btn.Tag.ToString
                Btn.Focus()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the next page of groups.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button12.Click
        LoadGroups()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        LoadGroups(True)
        ' Going back always leaves a later page, so Button12 is enabled again.
        Button12.Enabled = True

    End Sub

    Private Sub Button27_Click(sender As Object, e As EventArgs) Handles Button27.Click
        ' TouchType 10 uses the ten-button product layout; any other value fills the whole panel.
        ' Both pass group 0, so the products already loaded are paged rather than reloaded.
        If TouchType = 10 Then
            LoadTouchItems10(0, True)
        Else
            LoadTouchItems(0, True)
        End If
        Button38.Enabled = True
    End Sub

    Private Sub Button38_Click(sender As Object, e As EventArgs) Handles Button38.Click
        If TouchType = 10 Then
            LoadTouchItems10(0, False)
        Else
            LoadTouchItems(0, False)
        End If

    End Sub

    ''' <summary>
    ''' Loads the clicked group's products from its tag, starting at the first page.
    ''' </summary>
    Private Sub GroupButtons_Click(sender As Object, e As EventArgs) Handles Button2.Click, Button3.Click, Button4.Click, Button5.Click, Button6.Click, Button7.Click, Button8.Click, Button9.Click, Button10.Click, Button11.Click
        Dim Btn As Button
        Try
            Btn = CType(sender, Button)
            If TouchType = 10 Then
                LoadTouchItems10(Btn.Tag, False)
            Else
                LoadTouchItems(Btn.Tag)
            End If
            ' The chosen group is kept in FlowLayoutPanel1.Tag so LoadGroups can highlight it
            ' again after paging.
            FlowLayoutPanel1.Tag = Btn.Tag
            For i As Integer = 0 To FlowLayoutPanel1.Controls.Count - 1
                If TypeOf FlowLayoutPanel1.Controls.Item(i) Is Button Then
                    If i > 0 AndAlso i < 11 Then
                        FlowLayoutPanel1.Controls.Item(i).BackColor = Color.FromArgb(95, 188, 211)
                    End If
                End If
            Next

            Btn.BackColor = Color.FromArgb(255, 153, 51)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills every button in FlowLayoutPanel2 with the products of the loaded group. Button38.Tag
    ''' is left at the last shown row index and Button27.Tag at how many buttons were filled.
    ''' </summary>
    Public Sub LoadTouchItems(ByVal GroupId As Integer, Optional OldPage As Boolean = False)
        Try

            ' A group above 0 reloads the products of that group from dtTouchProducts, filtered by
            ' touch_group_id and ordered by Touch Product Order, and resets paging to the start.
            ' Group 0 pages the table already loaded.
            If GroupId > 0 Then
                Button38.Tag = 0
                Button38.Enabled = True
                dtTouchLoadedProducts = GetFilterDataFromDataTable(dtTouchProducts, "touch_group_id=" & GroupId, "Touch Product Order").ToTable("Prod")
            End If
            Dim i As Integer = 0

            ' With no products, every button is blanked and disabled and paging forward stops.
            If dtTouchLoadedProducts.Rows.Count <= 0 Then
                For i = 0 To FlowLayoutPanel2.Controls.Count - 1
                    If TypeOf FlowLayoutPanel2.Controls.Item(i) Is Button Then
                        FlowLayoutPanel2.Controls.Item(i).Enabled = False
                        FlowLayoutPanel2.Controls.Item(i).Text = String.Empty
                    End If
                Next
                Button38.Enabled = False
                Exit Sub
            End If

            Dim LimitUp As Integer = 0
            Dim LimitDown As Integer = 0

            LimitUp = Val(Button38.Tag)
            LimitDown = Val(Button27.Tag)

            ' Going back subtracts this page's count plus 18 from the stored position. Going
            ' forward enables Button27 only once the position is 19 or more.
            If OldPage Then
                LimitUp = Val(LimitUp) - Val(LimitDown + 18)
                If LimitUp <= 0 Then
                    Button27.Enabled = False
                End If
                Button27.Tag = 0
            Else
                If LimitUp >= 19 Then
                    Button27.Enabled = True
                Else
                    Button27.Enabled = False
                End If
                Button27.Tag = 0
            End If

            For i = 0 To FlowLayoutPanel2.Controls.Count - 1
                If TypeOf FlowLayoutPanel2.Controls.Item(i) Is Button Then
                    FlowLayoutPanel2.Controls.Item(i).Enabled = False
                    FlowLayoutPanel2.Controls.Item(i).Text = String.Empty
                    ' Button i shows row i + LimitUp: column 3 is the caption, and the tag gets
                    ' column 0 when column 6 reads False, otherwise column 1. A button past the
                    ' last row disables Button38.
                    If dtTouchLoadedProducts.Rows.Count > i + LimitUp Then
                        FlowLayoutPanel2.Controls.Item(i).Enabled = True
                        FlowLayoutPanel2.Controls.Item(i).Text = dtTouchLoadedProducts.Rows.Item(i + LimitUp).Item(3).ToString
                        If dtTouchLoadedProducts.Rows.Item(i + LimitUp).Item(6).ToString = "False" Then
                            FlowLayoutPanel2.Controls.Item(i).Tag = dtTouchLoadedProducts.Rows.Item(i + LimitUp).Item(0).ToString
                        Else
                            FlowLayoutPanel2.Controls.Item(i).Tag = dtTouchLoadedProducts.Rows.Item(i + LimitUp).Item(1).ToString
                        End If
                        Button38.Tag = i + LimitUp
                        Button27.Tag = Val(Button27.Tag) + 1
                    Else
                        Button38.Enabled = False
                    End If
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The item buttons of TouchScreenButton 10 are widened to 124 pixels, so only the first ten
    ''' fit the panel: this fills those ten a page, as LoadTouchItems fills the whole panel, and
    ''' leaves the buttons past them blank and disabled. Button38.Tag holds how many products have
    ''' been passed up to the end of this page and Button27.Tag how many are shown on it.
    ''' </summary>
    Public Sub LoadTouchItems10(ByVal GroupId As Integer, Optional OldPage As Boolean = False)
        ' Products per page, matching the widened buttons that fit the panel.
        Const intPageSize As Integer = 10
        Try
            ' A group above 0 reloads that group's products and starts from the first page; group
            ' 0 pages the products already loaded.
            If GroupId > 0 Then
                Button38.Tag = 0
                Button38.Enabled = True
                dtTouchLoadedProducts = GetFilterDataFromDataTable(dtTouchProducts, "touch_group_id=" & GroupId, "Touch Product Order").ToTable("Prod")
            End If
            Dim i As Integer = 0

            ' Every button is blanked first, so buttons past the page and past the data stay empty
            ' and disabled.
            For i = 0 To FlowLayoutPanel2.Controls.Count - 1
                If TypeOf FlowLayoutPanel2.Controls.Item(i) Is Button Then
                    FlowLayoutPanel2.Controls.Item(i).Enabled = False
                    FlowLayoutPanel2.Controls.Item(i).Text = String.Empty
                End If
            Next
            ' Nothing is loaded yet when paging is used before any group has been chosen.
            If dtTouchLoadedProducts Is Nothing OrElse dtTouchLoadedProducts.Rows.Count <= 0 Then
                Button38.Enabled = False
                Exit Sub
            End If

            Dim LimitUp As Integer = Val(Button38.Tag)
            Dim LimitDown As Integer = Val(Button27.Tag)
            ' Going back subtracts this page's count plus a full page, clamped at 0. E.g. with 25
            ' products on the last page (Button38.Tag 25, Button27.Tag 5) it gives 25 - 15 = 10,
            ' which shows rows 10 to 19 again.
            If OldPage Then
                LimitUp = LimitUp - (LimitDown + intPageSize)
                If LimitUp < 0 Then LimitUp = 0
            End If
            Button27.Enabled = LimitUp > 0
            Button27.Tag = 0

            Dim intShown As Integer = 0
            For i = 0 To FlowLayoutPanel2.Controls.Count - 1
                ' intShown counts buttons, not rows, so only the first ten buttons are ever used,
                ' even when the data ends before them.
                If TypeOf FlowLayoutPanel2.Controls.Item(i) Is Button AndAlso intShown < intPageSize Then
                    If dtTouchLoadedProducts.Rows.Count > intShown + LimitUp Then
                        With dtTouchLoadedProducts.Rows.Item(intShown + LimitUp)
                            FlowLayoutPanel2.Controls.Item(i).Enabled = True
                            FlowLayoutPanel2.Controls.Item(i).Text = .Item(3).ToString
                            ' Column 6 chooses the code kept in the tag, as in LoadTouchItems.
                            If .Item(6).ToString = "False" Then
                                FlowLayoutPanel2.Controls.Item(i).Tag = .Item(0).ToString
                            Else
                                FlowLayoutPanel2.Controls.Item(i).Tag = .Item(1).ToString
                            End If
                        End With
                        Button27.Tag = Val(Button27.Tag) + 1
                    End If
                    intShown += 1
                End If
            Next
            ' The new position is the page start plus the rows shown. E.g. 25 products page as 0
            ' to 9, 10 to 19, then 20 to 24, and Button38 turns off once the position reaches 25.
            Button38.Tag = LimitUp + Val(Button27.Tag)
            Button38.Enabled = dtTouchLoadedProducts.Rows.Count > Val(Button38.Tag)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region
End Class
