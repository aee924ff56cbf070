''' <summary>
''' Produces a POS cash difference report for the selected shops and date range. Load fills the shop
''' list, loads the form's security controls, disables editing and defaults the dates. The generate
''' button calls ShowResult, which validates the input, runs a SQL query and binds the resulting
''' DataTable to the grid. ShowResult then calls ApplyGridSettings, which formats the amount columns
''' and groups the rows by shop and then by POS. The two checkboxes collapse or expand those group
''' levels, so they depend on the group order that ApplyGridSettings sets.
''' </summary>
Public Class frmRptPOSCashDifference : Implements IGeneral

#Region " Enums "

    ''' <summary>
    ''' Names of the security controls granted to this form, loaded in Load before ApplySecurity
    ''' reads it; a key missing here disables the matching grid bar button.
    ''' </summary>
    Private mobjControlList As Specialized.NameValueCollection

#End Region

    Private strQry As System.Text.StringBuilder

    ''' <summary>
    ''' The ordinals index grid columns by position, so they must follow the SELECT column order in
    ''' ShowResult: Shop=0, POS=1, Dated=2, then the four amount columns 3 to 6. The checkbox
    ''' handlers also compare group columns against indexes 0 and 1.
    ''' </summary>
    Private Enum EnumGrid

        Shop
        POS
        POSDateTime
        System_Cash
        Physical_Cash
        Cash_Difference
        Submitted_Cash

    End Enum

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
    End Sub

    ''' <summary>
    ''' Exceptions go back to the caller; Load catches them and shows the message.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            lstShops.ConfigureControl()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try

            ' Captions are applied first, so only formats, totals and grouping are set below.
            Call ModUtlGlobalFunctions.ApplyGridCaptions(Me.Name, "grdAllRecords", grdAllRecords, "")

            grdAllRecords.RootTable.Columns(EnumGrid.POSDateTime).FormatString = "dd/MMM/yyyy hh:mm:ss tt"
            grdAllRecords.RootTable.Columns(EnumGrid.Physical_Cash).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGrid.Cash_Difference).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGrid.Submitted_Cash).FormatString = ""
            grdAllRecords.RootTable.Columns(EnumGrid.System_Cash).FormatString = ""

            ' Example: with gintAmountRound = 2 the pattern is "###,###,##0.00", so 1234.5 shows
            ' as 1,234.50. With 0, no decimal part is shown.
            grdAllRecords.RootTable.Columns(EnumGrid.System_Cash).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.Physical_Cash).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.Cash_Difference).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.gintAmountRound))
            grdAllRecords.RootTable.Columns(EnumGrid.Submitted_Cash).FormatString = IIf(Utility.gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, Utility.gintAmountRound))

            ' Only Cash Difference and Cash Submitted get a Sum aggregate; System Cash and
            ' Physical Cash are not totalled.
            grdAllRecords.RootTable.Columns(EnumGrid.Cash_Difference).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            grdAllRecords.RootTable.Columns(EnumGrid.Submitted_Cash).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

            '--- group 
            Dim grp As New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(EnumGrid.Shop))
            ' With an empty prefix, the group header shows just the value. Shop is added first, so
            ' it becomes Groups(0), and POS below becomes Groups(1); the checkbox handlers rely on
            ' those positions.
            grp.GroupPrefix = String.Empty
            grdAllRecords.RootTable.Groups.Add(grp)
            ' The column is hidden because its value already appears in the group header.
            grdAllRecords.RootTable.Columns(EnumGrid.Shop).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True

            Dim grp1 As New Janus.Windows.GridEX.GridEXGroup(grdAllRecords.RootTable.Columns(EnumGrid.POS))
            grp1.GroupPrefix = String.Empty
            grdAllRecords.RootTable.Groups.Add(grp1)
            grdAllRecords.RootTable.Columns(EnumGrid.POS).HideWhenGrouped = Janus.Windows.GridEX.InheritableBoolean.True

        Catch ex As Exception
            ' Errors are shown here instead of rethrown, so a settings failure does not abort
            ' ShowResult after the data is bound.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    ''' <summary>
    ''' Empty and NewWithPrevious both disable all four buttons, and Retrieve enables them; any
    ''' other mode leaves them unchanged.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            If mode = Utility.EnumDataMode.Empty Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            ElseIf mode = Utility.EnumDataMode.Retrieve Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf mode = Utility.EnumDataMode.NewWithPrevious Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    ''' <summary>
    ''' Every editing button is disabled whatever Mode is passed, and navigation is turned off, so
    ''' the form only shows the report. It needs mobjControlList to be loaded first.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False

            SetNavigationButtons(Utility.EnumDataMode.NewWithPrevious)
            grdAllRecords.Enabled = True

            ' A null lookup means the form's security list does not grant that control.
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If

            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Needs at least one selected shop, and From must be strictly earlier than To. Focus moves to
    ''' the control that fails.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        Try

            If lstShops.SelectedIDs = String.Empty Then
                ShowValidationMessage(GetMessageString("gstrValueRequired"))
                lstShops.ListItem.Focus()
                Return False
            End If

            ' The comparison includes the time part, so equal values fail even though the query
            ' below compares only dates.
            If dtpFrom.Value >= dtpTo.Value Then
                ShowErrorMessage(GetMessageString("gMsgFrmDtMustLesThnToDt"))
                dtpFrom.Focus()
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    ''' <summary>
    ''' This procedure Get the result according to users 
    ''' asked criteria.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowResult()
        Try
            Dim strQry As System.Text.StringBuilder
            Dim dtTemp As DataTable

            strQry = New System.Text.StringBuilder

            ' The early exit still runs the Finally block, which resets the cursor.
            If Not IsValidate() Then Exit Sub

            Call ShowProgressBar("", Me)
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            Application.DoEvents()
            ' The SELECT column order must match EnumGrid, because the grid settings address
            ' columns by ordinal.
            strQry.AppendLine(" SELECT     TOP (100) PERCENT dbo.tblDefShops.shop_code + '-' + dbo.tblDefShops.shop_name AS Shop, dbo.tblPosOpeningBalance.Pos_name [POS],  ")
            strQry.AppendLine(" dbo.tblPosOpeningBalance.Dated, dbo.tblPosOpeningBalance.System_cash [System Cash], dbo.tblPosOpeningBalance.Physical_Cash [Physical Cash], ")
            strQry.AppendLine(" dbo.tblPosOpeningBalance.Cash_Difference [Cash Difference], dbo.tblPosCashFlowReport.Submitted_Cash [Cash Submitted] ")
            ' A cash flow row pairs with an opening balance row by SDR_ID = Pos_Ref_no and by
            ' matching shop and POS name. Rows without a partner in both tables, or without a shop
            ' definition, are left out.
            strQry.AppendLine(" FROM         dbo.tblPosCashFlowReport INNER JOIN dbo.tblPosOpeningBalance ON dbo.tblPosCashFlowReport.SDR_ID = dbo.tblPosOpeningBalance.Pos_Ref_no AND ")
            strQry.AppendLine(" dbo.tblPosCashFlowReport.Shop_ID = dbo.tblPosOpeningBalance.shop_id AND dbo.tblPosCashFlowReport.POS_name = dbo.tblPosOpeningBalance.Pos_name INNER JOIN ")
            strQry.AppendLine(" dbo.tblDefShops ON dbo.tblPosCashFlowReport.Shop_ID = dbo.tblDefShops.shop_id ")
            strQry.AppendLine(" WHERE  ")
            ' The leading 11 characters of Dated are converted to datetime and compared against
            ' date-only bounds formatted as yyyy/MM/dd with style 102. This drops dtpTo's time
            ' part, and because BETWEEN is inclusive, both the From day and the To day are
            ' covered.
            strQry.AppendLine(" CONVERT(datetime, LEFT(dbo.tblPosOpeningBalance.Dated, 11)) between CONVERT(DATETIME, '" & dtpFrom.Value.ToString("yyyy/MM/dd") & "', 102) AND CONVERT(DATETIME, '" & dtpTo.Value.ToString("yyyy/MM/dd") & "', 102)  ")

            ' IsValidate has already rejected an empty selection, so this filter is always added
            ' here. The selected IDs are inserted directly as the IN list.
            If lstShops.SelectedIDs <> String.Empty Then
                strQry.AppendLine(" AND (dbo.tblPosOpeningBalance.shop_id IN (" & lstShops.SelectedIDs & ")) ")
            End If

            strQry.AppendLine(" ORDER BY dbo.tblDefShops.shop_code, Shop, dbo.tblPosOpeningBalance.Dated")


            Application.DoEvents()
            Application.DoEvents()

            ' The grid is unbound before the new table is bound below.
            dtTemp = New DAL.ShopSalesReportDAL().GetRecords(strQry.ToString)
            grdAllRecords.DataSource = Nothing

            Application.DoEvents()
            Application.DoEvents()

            ' Both branches bind the table and rebuild the columns, so an empty result still shows
            ' the grid's column headers; only the else branch adds the no-record message.
            If dtTemp.Rows.Count > 0 Then
                grdAllRecords.DataSource = dtTemp
                grdAllRecords.RetrieveStructure()
            Else
                grdAllRecords.DataSource = dtTemp
                grdAllRecords.RetrieveStructure()
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
            End If

            Application.DoEvents()
            ' This runs after RetrieveStructure because the columns it formats and groups exist
            ' only once the structure is built.
            Call ApplyGridSettings()

            UiCtrlGridBar1.txtGridTitle.Text = "POS Cash Difference Report Dated (" & dtpFrom.Value.ToString("dd/MMM/yyyy") & " to " & dtpTo.Value.ToString("dd/MMM/yyyy") & " )"

            Call ModUtlGlobalFunctions.EndProgressBar(Me)

        Catch ex As Exception
            ' The progress bar is closed on failure too, and the exception goes up to
            ' btnGenerateReport_Click, which shows it.
            Call ModUtlGlobalFunctions.EndProgressBar(Me)
            Throw ex
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub frmShopSalesReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.KeyPreview = True
            ' The security list must be in place before ApplySecurity runs below.
            mobjControlList = ModUtlGlobalFunctions.GetFormSecurityControls(Me.Name)

            FillCombos()
            SetConfigurationBaseSetting()
            ApplySecurity(Utility.EnumDataMode.NewWithPrevious)
            ' From is set to midnight one month before the server date, and To to the current
            ' server date and time, so the defaults pass the From < To check.
            dtpFrom.Value = DAL.CBOCollectionDAL.GetServerDateTime.Date.AddMonths(-1)
            dtpTo.Value = DAL.CBOCollectionDAL.GetServerDateTime
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopSalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            SetShopComboOnMDI(False)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every one of these buttons just closes the form; ApplySecurity keeps all of them except Exit
    ''' disabled.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnNew.Click, btnExit.Click, btnDelete.Click, btnCancel.Click, btnUpdate.Click
        Me.Close()
    End Sub

    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
    End Sub

    Private Sub frmDefCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' KeyPreview, set in Load, lets the form see Ctrl+X before the focused control does.
            ' The form closes only while Exit is enabled.
            If e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmShopSalesReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            Call ShowResult()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub chkHidePOSSummary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHidePOSSummary.CheckedChanged
        'hide pos summary

        If grdAllRecords.RecordCount > 0 Then

            ' Level 0 is collapsed or expanded only when it is grouped on column index 0, which is
            ' Shop per EnumGrid.
            If grdAllRecords.RootTable.Groups.Count > 0 AndAlso grdAllRecords.RootTable.Groups(0).Column.Index = 0 Then
                'this is mean grouped column in grop position 0 is Shop
                If chkHidePOSSummary.Checked = True Then
                    grdAllRecords.RootTable.Groups(0).Collapse()
                Else
                    grdAllRecords.RootTable.Groups(0).Expand()
                End If
            End If
        End If
    End Sub

    Private Sub chkHidePOSDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHidePOSDetail.CheckedChanged

        'hide pos detail
        If grdAllRecords.RecordCount > 0 Then
            ' Level 1 is changed only when it is grouped on column index 1, which is POS.
            If grdAllRecords.RootTable.Groups.Count > 1 AndAlso grdAllRecords.RootTable.Groups(1).Column.Index = 1 Then

                If chkHidePOSDetail.Checked Then
                    'this is mean grouped column in grop position 1 is POS
                    grdAllRecords.RootTable.Groups(1).Collapse()
                Else
                    ' Unchecking the summary box fires its handler, which expands the shop groups
                    ' so the expanded POS rows can be seen.
                    chkHidePOSSummary.Checked = False
                    grdAllRecords.RootTable.Groups(1).Expand()
                End If
            End If
        End If

    End Sub
End Class
