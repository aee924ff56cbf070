' A report form that lets the user choose whether net inventory worth is valued at average cost or
' at current retail price, then opens a report viewer. On load it reads the form's security
' control list, resets the valuation choice according to the user's cost access, locks the editing
' buttons and configures the template control. Clicking generate builds a parameter hashtable from
' the choice, the rounding setting, the header configuration and the print and export rights, and
' stores it in the application-wide table before a new viewer is shown. Picking a saved template
' restores the two option buttons from a table keyed by control name.
Imports Utility.Utility
Imports DAL.DBDALGlobalFunctions
Imports Model.Model

Public Class rptNetInventoryWorth
    Implements IGeneral
    Implements IReportsInterface
#Region "Declarations"
    ''' <summary>
    ''' Filled at load from GetFormSecurityControls. A missing key reads as Nothing from a
    ''' NameValueCollection, which FunAddReportPramaters turns into a denied print or export right.
    ''' It must therefore be set before the report is generated.
    ''' </summary>
    Private mobjControlList As System.Collections.Specialized.NameValueCollection 'Used for control Secuirites 

    Private strQry As String = String.Empty 'Used To Store Query from QueryBulider form 
    Private strShopIDs As String = String.Empty 'Used To Store Shop Ids   
#End Region

#Region "General Functions"

#Region "Blank "

    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplyGridSettings

    End Sub

#End Region


#Region "ApplySecurity"
    ''' <summary>
    ''' Mode and Condition are ignored. Record editing has no meaning for this report, so every edit
    ''' button is disabled on each call, and the navigation buttons are put in their New state,
    ''' which is also disabled.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplySecurity
        Try

            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.New)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Blank"
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Delete

    End Function
#End Region

#Region "Blank"
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillCombos
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Blank"
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillModel

    End Sub
#End Region

#Region "Blank"

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.IGeneral.GetAllRecords
    End Sub
#End Region

#Region "Is Validate"
    ''' <summary>
    ''' The option buttons always leave a valid choice, so there is nothing to check and the report
    ''' is never blocked here.
    ''' </summary>
    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.IsValidate
        Try

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "Reset Controls"
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ReSetControls
        Try

            ' Users without cost access never see the choice, so their report runs on current
            ' retail price with @flag 0.
            If Not gObjUserInfo.IsCostUser Then 'cost can view
                grpCriteria.Visible = False
                optCurrentRetailPrice.Checked = True
                btnGenerateReport.Focus()
            Else
                ' Cost users see both options, with average cost preselected, which later sends
                ' @flag 1.
                grpCriteria.Visible = True
                optAvgCost.Checked = True
                optAvgCost.Focus()
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Blank"
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Save

    End Function
#End Region

#Region "Blank"
    Public Sub SetButtonImages() Implements Utility.IGeneral.SetButtonImages

    End Sub
#End Region

#Region "Blank"
    Public Sub SetConfigurationBaseSetting() Implements Utility.IGeneral.SetConfigurationBaseSetting


    End Sub
#End Region

#Region "Set Naviagtion Buttons"
    ''' <summary>
    ''' Found enables all four navigation buttons, while Norecords and New disable them. Any other
    ''' mode leaves the buttons as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.SetNavigationButtons
        Try

            If Mode = EnumDataMode.Norecords Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False

            ElseIf Mode = EnumDataMode.Found Then
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.New Then
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Blank"
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Update

    End Function
#End Region

#End Region

#Region "Reports Functions"
    Public Function FunAddReportCriteria() As String Implements Utility.IReportsInterface.FunAddReportCriteria

    End Function
#End Region

#Region "Reports"
    ''' <summary>
    ''' Runs on every generate click and builds a fresh hashtable, so the parameters always reflect
    ''' the option selected at that moment.
    ''' </summary>
    Sub FunAddReportPramaters() Implements Utility.IReportsInterface.FunAddReportPramaters
        Try
            Dim HshParameters As New Hashtable
            Dim strAccountType$ = String.Empty
            ' mFilterName carries the trimmed caption of the selected option for display. If
            ' neither option is checked, it stays empty.
            If optAvgCost.Checked Then
                strAccountType$ = optAvgCost.Text.Trim
            ElseIf optCurrentRetailPrice.Checked Then
                strAccountType$ = optCurrentRetailPrice.Text.Trim
            End If

            ' Average cost gives 1. Anything else gives 0, including when neither option is
            ' checked. IIf returns the value boxed as Object.
            HshParameters.Add("@flag", IIf(optAvgCost.Checked = True, 1, 0))
            HshParameters.Add("mFilterName", strAccountType)
            HshParameters.Add("blnEnablePointInValue", gintAmountRound)
            HshParameters.Add("ReportPath", "\Account Reports\rptBusinessWorth.rpt")
            ' Adding Parameters to Show Header with Logo
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Header").ToString) Then
                HshParameters.Add("ShowHeader", True)
            Else
                HshParameters.Add("ShowHeader", False)
            End If

            ' Adding Parameters to Show Report Button Print and Export Rights
            If mobjControlList("btnPrint") Is Nothing Then
                HshParameters.Add("PrintRights", "False")
            Else
                HshParameters.Add("PrintRights", "True")
            End If
            If mobjControlList("btnExport") Is Nothing Then
                HshParameters.Add("ExportRights", "False")
            Else
                HshParameters.Add("ExportRights", "True")
            End If
            ' The parameters go into the shared application table under this key. The generate
            ' handler calls this method before it creates the viewer.
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.CustomerWiseSalesBasic, HshParameters)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Button Generate Report Click"
    ''' <summary>
    ''' Parameters are added first, so a failure such as a bad header setting shows an error and no
    ''' viewer opens.
    ''' </summary>
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try

            FunAddReportPramaters()

            Dim FrmReportViewer As New rptViewer
            ' The viewer takes this form's caption as its title.
            FrmReportViewer.Text = MyBase.Text
            Call FrmReportViewer.Show()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Form Key_Down Events"
    Private Sub rptShopSalePosition_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' The comparison binds tighter than And, so this reads as Control held and key N.
            ' After ApplySecurity disables btnNew at load, this shortcut does nothing unless
            ' something enables the button again.
            If e.Control And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then ReSetControls()
            ElseIf e.Control And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Form Load Events"
    ''' <summary>
    ''' Steps run in order: the security list is read, the option choice is reset for the user's
    ''' cost access, the buttons are locked, and then the template control is set up.
    ''' </summary>
    Private Sub rptShopSalePosition_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name)
            'permission checked 
            SetConfigurationBaseSetting() 'Shows the Configuration Base Settings
            ReSetControls() 'Used To reset the form to new state
            ApplySecurity(EnumDataMode.New) 'Used To Set the Security Alert
            UiCtrlReportTemplate1.ConfigureControl()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

#Region "Form Resize Event"
    Private Sub rptShopSalePosition_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    End Sub
#End Region

#Region "Exit Button"

    ''' <summary>
    ''' Every record button routed here, including Save and Delete, simply closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnDelete.Click, btnCancel.Click, btnUpdate.Click, btnNew.Click, btnExit.Click
        Me.Close()
        Exit Sub
    End Sub
#End Region

    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            ' Index 0 is treated as no saved template, so the average cost default is restored.
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then
                optAvgCost.Checked = True
                optCurrentRetailPrice.Checked = False
            Else
                ' Rows.Find looks up the row whose key equals the control name, and Key_Values is
                ' converted implicitly to Boolean. If no row matches, Find returns Nothing and the
                ' indexer throws. The error is shown and the options stay unchanged.
                optAvgCost.Checked = tbl.Rows.Find(optAvgCost.Name)("Key_Values")
                optCurrentRetailPrice.Checked = tbl.Rows.Find(optCurrentRetailPrice.Name)("Key_Values")
            End If
            ' Users without cost access stay on current retail price whatever the template holds.
            If Not gObjUserInfo.IsCostUser Then optCurrentRetailPrice.Checked = True
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
