' Builds a sales trend report from the user's product, shop, category, product group and
' sale/return choices, for up to three recent years. The generate handler turns those choices into
' one condition string. It passes that string, with the checked year labels, to the data layer,
' then binds the returned table to a grid with twelve summed month columns. Load must run first:
' it fills the security list that ApplySecurity and the print handler read, and it fixes the year
' labels. The print handler hands the grid's table to the data layer and stores report settings in
' the shared application hashtable before it opens the viewer.
Imports Utility
Imports Utility.Utility
Imports Janus
Imports Janus.Windows.GridEX

Imports DAL
Public Class frmAtsSalesTrendAnalysis
    Implements IGeneral

#Region " constant "
    ''' <summary>
    ''' Filled at load from GetFormSecurityControls for this form's name. A missing key, such as
    ''' "btnExport" or "btnPrint", is treated as no right, both in ApplySecurity and when the print
    ''' flags for the graphical report are set.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection
    Private strQry As String = String.Empty
    Private strShopIDs As String = String.Empty

    ''' <summary>
    ''' The values 0 and 1 are used directly as tab indexes. The generate handler assigns Result to
    ''' SelectedIndex, so this order must match the tab order.
    ''' </summary>
    Public Enum EnumTabPages
        Criteria
        Result
    End Enum

    ''' <summary>
    ''' Year has ordinal 0 and January to December have ordinals 1 to 12, the same positions that
    ''' ApplyGridSettings formats as month columns.
    ''' </summary>
    Public Enum EnumGridSalesTrendAnalysis
        Year
        January
        February
        March
        April
        May
        June
        July
        August
        September
        October
        November
        December
    End Enum
#End Region

#Region " Custom Function"
    ''' <summary>
    ''' Must run after RetrieveStructure, because that call rebuilds the columns and drops earlier
    ''' settings. Column 0 is left as is and columns 1 to 12 are treated as months, so the bound
    ''' table needs at least 13 columns.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try

            With grdAllRecords.RootTable
                Dim i As Integer
                For i = 1 To 12
                    .Columns(i).TextAlignment = TextAlignment.Far
                    .Columns(i).HeaderAlignment = TextAlignment.Far
                    ' With gintQtyRound = 2 the format is "###,###,##0.00", so 1234.5 shows as
                    ' 1,234.50; with 0 the value is shown as a whole number. The total uses the
                    ' same format so totals match the cells.
                    .Columns(i).FormatString = CType(IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound)), String)
                    .Columns(i).TotalFormatString = CType(IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound)), String)
                    ' Sums each month column over all the year rows.
                    .Columns(i).AggregateFunction = AggregateFunction.Sum
                Next
            End With

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' The form only reports, so all data-entry buttons are disabled whatever Mode is passed, and
    ''' navigation is set to browse.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False

            SetNavigationButtons(EnumDataMode.Browese)

            grdAllRecords.Enabled = True

            ' Export and print stay enabled only when their keys appear in the security list.
            If mobjControlList.Item("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If

            If mobjControlList.Item("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

        Try
            ' The help type and button options are set before ConfigureControl so that the call
            ' sees them.
            lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
            lstShopInfo.ShowMagnifierButton = True
            lstShopInfo.ShowResetAllButton = True
            lstShopInfo.ConfigureControl()
        Catch ex As Exception
            Throw ex
        End Try

    End Sub


    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub


    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub


    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

    End Function


    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub


    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function


    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        ' Uses the shared operation-bar image list, with the image stored under the key "Print".
        btnPrintGraphicalReport.ImageList = gobjMyImageListForOperationBar
        btnPrintGraphicalReport.ImageKey = "Print"
    End Sub


    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
    End Sub


    ''' <summary>
    ''' New and Browese disable all four navigation buttons and Edit enables them. Any other mode
    ''' leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If Mode = EnumDataMode.[New] Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.Edit Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.Browese Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function
#End Region

#Region " Methods "
    Private Sub frmAtsSalesTrendAnalysis_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub frmAtsSalesTrendAnalysis_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+X closes the form, but only while the Exit button is enabled. Errors are shown
            ' rather than thrown, because this is an event handler.
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    Private Sub frmAtsSalesTrendAnalysis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Must come first, since ApplySecurity below reads mobjControlList.
            mobjControlList = GetFormSecurityControls(Me.Name)

            ctrlProductSelection.ConfigureControl()
            SetButtonImages()
            FillCombos()
            SetConfigurationBaseSetting()
            ApplySecurity(EnumDataMode.Browese)
            ' Each call reads the server date, so if the server year is Y the boxes read Y, Y-1
            ' and Y-2. These labels are later sent to the data layer as the year values.
            chkYear1.Text = CType(Year(DAL.CBOCollectionDAL.GetServerDateTime()), String)
            chkYear2.Text = CType(Year(DAL.CBOCollectionDAL.GetServerDateTime()) - 1, String)
            chkYear3.Text = CType(Year(DAL.CBOCollectionDAL.GetServerDateTime()) - 2, String)

            ' The template control gets the form, the shop list and the product selector before
            ' ConfigureControl, so it can save and restore their state.
            UiCtrlReportTemplate1.Form = Me
            UiCtrlReportTemplate1.ShopList = lstShopInfo
            UiCtrlReportTemplate1.Control = ctrlProductSelection
            UiCtrlReportTemplate1.ConfigureControl()
            btnPrintGraphicalReport.Enabled = False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    Private Sub frmAtsSalesTrendAnalysis_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        'Restrict user to resize the form 
        Me.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' One handler covers six buttons, and each of them simply closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, _
            btnExit.Click, btnNew.Click, btnUpdate.Click, btnCancel.Click, btnDelete.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Joins each non-empty selection as a clause, adding " AND " only when strCondition already
    ''' has text. For example, line items "3,5" and shop "2" give " tblDefLineItems.line_item_id IN
    ''' (3,5) AND tblsales.shop_id IN (2)". The selected IDs are inserted as they are, so they must
    ''' be comma-separated lists.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ' The repeated DoEvents calls let the progress bar repaint while the handler runs on
            ' the UI thread.
            ShowProgressBar("", Me)
            Application.DoEvents()

            Dim objAtsDt As New DataTable
            Dim strCondition As String = ""
            Dim objDal As AtsSalesTrendAnalysisDAL

            Application.DoEvents()

            If ctrlProductSelection.lstLineItems.SelectedIDs.Trim.Length > 0 Then
                strCondition = " tblDefLineItems.line_item_id IN (" & ctrlProductSelection.lstLineItems.SelectedIDs & ")"
            End If

            If lstShopInfo.SelectedIDs.Trim.Length > 0 Then
                If strCondition.Trim.Length > 0 Then
                    Application.DoEvents()
                    strCondition += " AND tblsales.shop_id IN (" & lstShopInfo.SelectedIDs & ")"
                Else
                    Application.DoEvents()
                    strCondition += " tblsales.shop_id IN (" & lstShopInfo.SelectedIDs & ")"
                End If
            End If

            If ctrlProductSelection.CategoryIDs.Trim.Length > 0 Then
                If strCondition.Trim.Length > 0 Then
                    Application.DoEvents()
                    strCondition += " AND tblDefProducts.category_ID IN (" & ctrlProductSelection.CategoryIDs & ")"
                Else
                    Application.DoEvents()
                    strCondition += " tblDefProducts.category_ID IN (" & ctrlProductSelection.CategoryIDs & ")"
                End If
            End If

            If ctrlProductSelection.ProductGroupIDs.Trim.Length > 0 Then
                If strCondition.Trim.Length > 0 Then
                    Application.DoEvents()
                    strCondition += " AND tblDefProducts.product_group_id IN (" & ctrlProductSelection.ProductGroupIDs & ")"
                Else
                    Application.DoEvents()
                    strCondition += " tblDefProducts.product_group_id IN (" & ctrlProductSelection.ProductGroupIDs & ")"
                End If
            End If

            ' Sales Only keeps line items with qty >= 0 and Returns Only keeps qty <= 0, so a
            ' zero-quantity line passes either filter. Sales & Return adds no quantity clause.
            If optSalesOnly.Checked Then
                If strCondition.Trim.Length > 0 Then
                    Application.DoEvents()
                    strCondition += " AND tblSalesLineItems.qty >= 0"
                Else
                    Application.DoEvents()
                    strCondition += " tblSalesLineItems.qty >= 0"
                End If
            ElseIf optReturnsOnly.Checked Then
                If strCondition.Trim.Length > 0 Then
                    Application.DoEvents()
                    strCondition += " AND tblSalesLineItems.qty <= 0"
                Else
                    Application.DoEvents()
                    strCondition += " tblSalesLineItems.qty <= 0"
                End If
            End If
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()

            objDal = New AtsSalesTrendAnalysisDAL

            ' A checked year passes its label text and an unchecked year passes an empty string,
            ' so the data layer receives three positional year arguments every time.
            objAtsDt = objDal.GenerateReport(strCondition, CType(IIf( _
                        chkYear1.Checked = True, chkYear1.Text, ""), String), CType(IIf(chkYear2.Checked = True, chkYear2.Text, ""), String), _
                        CType(IIf(chkYear3.Checked = True, chkYear3.Text, ""), String))
            Application.DoEvents()
            Application.DoEvents()
            grdAllRecords.DataSource = objAtsDt
            ' Rebuilds the grid columns from the new table, which is why ApplyGridSettings is
            ' called right after it.
            grdAllRecords.RetrieveStructure()

            ApplyGridSettings()

            ' Each checked year is followed by a space. With the first and third years checked the
            ' title ends "( Y Y-2 )".
            Me.UiCtrlGridBar1.txtGridTitle.Text = "Sales Trend Analysis Report For Selected Products ( " _
                                            & CType(IIf(chkYear1.Checked = True, chkYear1.Text & " ", ""), String) _
                                            & CType(IIf(chkYear2.Checked = True, chkYear2.Text & " ", ""), String) _
                                            & CType(IIf(chkYear3.Checked = True, chkYear3.Text & " ", ""), String) & ")"

            ' Switches to the results tab only after the grid and title are filled.
            TabSalesTrendAnalysis.SelectedIndex = EnumTabPages.Result
            EndProgressBar(Me)
        Catch ex As Exception
            ' The progress bar is closed on failure as well, so it is not left on screen.
            EndProgressBar(Me)
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnPrintGraphicalReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintGraphicalReport.Click
        ' An empty grid stops here with a validation message, before any report data is built.
        If grdAllRecords.RecordCount = 0 Then
            ShowValidationMessage(GetMessageString("gMsgSaveDetailValidation"))
            Exit Sub
        End If

        Dim dtGrid As New DataTable

        dtGrid = CType(grdAllRecords.DataSource, DataTable)

        ' The grid's bound table, the one set in the generate handler, is passed to the data layer
        ' before the viewer opens.
        DAL.AtsSalesTrendAnalysisDAL.GenerateGraphicalReport(dtGrid)

        Dim rHash As New Hashtable

        Dim pHash As New Hashtable
        rHash.Add("ReportPath", "\Sales Reports\rptSalesTrendAnalysis.rpt")

        If mobjControlList.Item("btnPrint") Is Nothing Then
            rHash.Add("PrintRights", "False")
        Else
            rHash.Add("PrintRights", "True")
        End If

        If mobjControlList.Item("btnExport") Is Nothing Then
            rHash.Add("ExportRights", "False")
        Else
            rHash.Add("ExportRights", "True")
        End If

        ' A blank configuration value defaults to True; otherwise the stored value is passed on as
        ' it is. The same rule applies to ShowAddress.
        rHash.Add("ShowHeader", IIf(GetSystemConfigurationValue("Show_Report_Header") = "", True, GetSystemConfigurationValue("Show_Report_Header")))
        rHash.Add("ShowAddress", IIf(GetSystemConfigurationValue("Show_Report_Address") = "", True, GetSystemConfigurationValue("Show_Report_Address")))
        rHash.Add("strCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
        rHash.Add("strCompanyAddress", GetSystemConfigurationValue("Company_Address"))

        ' Hashtable.Add throws if a key already exists, so these two keys must not still be in the
        ' shared table when this runs. The empty pHash is stored as the parameter set.
        gObjMyAppHashTable.Add(EnumHashTableKeyConstants.ReportContents, rHash)
        gObjMyAppHashTable.Add(EnumHashTableKeyConstants.ReportParameterFields, pHash)
        Dim objFrmViewer As New rptViewer
        objFrmViewer.Text = Me.Text
        objFrmViewer.Show()
    End Sub

#End Region

    ''' <summary>
    ''' Template index 0 restores the defaults: all three years checked and Returns Only selected.
    ''' Any other template finds rows by each control's name through Rows.Find, so tbl needs a
    ''' primary key on that name. A missing row returns Nothing, the indexer then throws, and the
    ''' catch shows the message.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                chkYear1.Checked = True
                chkYear2.Checked = True
                chkYear3.Checked = True
                optReturnsOnly.Checked = True
                optSalesOnly.Checked = False
                optSalesAndReturn.Checked = False


            Else
                chkYear1.Checked = CType(tbl.Rows.Find(chkYear1.Name)("Key_Values"), Boolean)
                chkYear2.Checked = CType(tbl.Rows.Find(chkYear2.Name)("Key_Values"), Boolean)
                chkYear3.Checked = CType(tbl.Rows.Find(chkYear3.Name)("Key_Values"), Boolean)
                optReturnsOnly.Checked = CType(tbl.Rows.Find(optReturnsOnly.Name)("Key_Values"), Boolean)
                optSalesOnly.Checked = CType(tbl.Rows.Find(optSalesOnly.Name)("Key_Values"), Boolean)
                optSalesAndReturn.Checked = CType(tbl.Rows.Find(optSalesAndReturn.Name)("Key_Values"), Boolean)

            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try
    End Sub

End Class
