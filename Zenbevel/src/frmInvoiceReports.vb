' Builds two sales reports from a date range plus optional shop and customer filters: an invoice
' detail and a delivery challan. On load the form reads its security controls, sets up the shop
' list, defaults the range to the last month of server time, and disables the data-entry and
' navigation buttons. Each generate button validates the range, then calls a parameter method that
' assembles a SELECT, turns it into a database view through ShopDailyPOSClosing.CreateView, and
' stores report settings in a Hashtable under the ReportParam key of gObjMyAppHashTable. A new
' rptViewer titled with this form's caption is then shown.
Imports DAL
Imports Utility.Utility

Public Class frmInvoiceReports
    Implements IGeneral, IReportsInterface
    ''' <summary>
    ''' Control names returned by the security lookup for this form. Load fills it, and both
    ''' parameter methods read it, so it must be loaded before either one runs.
    ''' </summary>
    Dim mobjControlList As System.Collections.Specialized.NameValueCollection
    Dim strQry As String = String.Empty
#Region "Functions.."
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
    End Sub

    ''' <summary>
    ''' Mode and Condition are ignored. This always disables the five record buttons and, through
    ''' SetNavigationButtons, the four navigation buttons, because this form creates, saves and
    ''' browses nothing.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            Call SetNavigationButtons(EnumDataMode.Find)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        ' The shop list opens the shop search help and shows magnifier and reset-all buttons.
        ' These properties are set before ConfigureControl is called, and proEnableShops runs last
        ' on the configured list.
        lstShopInfo.WhichHelp = uiListControl.enumWhichHelpForm._ShopSearchHelp
        lstShopInfo.ShowMagnifierButton = True
        lstShopInfo.ShowResetAllButton = True
        lstShopInfo.ConfigureControl()
        proEnableShops(lstShopInfo)
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate
        ' Only the date parts are compared. A From value later in the day than a To value on the
        ' same date still passes. Returning False stops both generate handlers before any view is
        ' created.
        If dtpFromDate.Value.Date > dtpToDate.Value.Date Then
            MsgBox("Form date must be less than To date")
            dtpFromDate.Focus()
            Return False
        End If
        Return True
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        btnFirst.Enabled = False
        btnLast.Enabled = False
        btnPrevious.Enabled = False
        btnNext.Enabled = False
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

#End Region

    Private Sub frmInvoiceReports_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' This runs first because FunAddReportPramaters and FunAddReportPramaters2 both
            ' dereference mobjControlList.
            mobjControlList = GetFormSecurityControls(Me.Name)

            FillCombos()
            ' The defaults come from the server clock, not the local PC. From keeps the server
            ' time of day, but the SQL filter compares formatted dates, so that time has no
            ' effect.
            dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.AddMonths(-1)
            dtpToDate.Value = CBOCollectionDAL.GetServerDateTime.Date
            Call ApplySecurity(EnumDataMode.Find)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub


#Region "Reports Parameters.."

    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Try
            Dim obj As ShopDailyPOSClosing
            Dim ht As Hashtable
            Dim strViewCreateQ As String
            Dim strViewDropQ As String
            Dim strQry As Object
            ' Line items are joined to their product and, through LEFT JOINs, to the member and
            ' value-addition-by rows, so sales with no member or no value-addition type are kept.
            ' "Where 1 = 1" lets each later filter be appended as " AND ...".
            strQry = " SELECT tblDefProducts.item_name, tblSalesLineItems.qty, tblSalesLineItems.Unit_price, tblSales.sale_id, tblSales.sale_date, " _
                                & "tblSales.shop_id,  tblDefProductValueAdditionBy.Field_Name, tblMemberInfo.member_name, tblSales.member_id, tblSales.adjustment_comments " _
                           & " FROM	tblSales AS tblSales INNER JOIN  " _
                                    & "tblSalesLineItems AS tblSalesLineItems ON tblSales.shop_id = tblSalesLineItems.shop_id AND  " _
                                    & "tblSales.sale_id = tblSalesLineItems.sale_id LEFT OUTER JOIN  " _
                                    & "tblMemberInfo AS tblMemberInfo ON  tblSales.shop_id = tblMemberInfo.shop_id AND " _
                                    & "tblSales.member_id = tblMemberInfo.member_id AND  " _
                                    & "tblSales.shop_id = tblMemberInfo.shop_id INNER JOIN  " _
                                    & "tblProductItem AS tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN  " _
                                    & "tblDefProducts AS tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id " _
                                    & "LEFT OUTER JOIN  " _
                                    & "tblDefProductValueAdditionBy AS tblDefProductValueAdditionBy ON  " _
                                    & "tblDefProducts.Value_addition_by_ID = tblDefProductValueAdditionBy.Value_Addition_By_ID " _
                           & "Where 1 = 1 "
            ' Style 111 renders sale_date as yyyy/mm/dd text, and both pickers are formatted the
            ' same way, so the BETWEEN is an inclusive whole-day string comparison. A sale late on
            ' the To day matches because its text equals the To string exactly.
            strQry = strQry & " AND Convert(varchar, tblSales.sale_date, 111) Between '" & Format(dtpFromDate.Value, "yyyy/MM/dd") & "' AND  '" & Format(dtpToDate.Value, "yyyy/MM/dd") & "'"
            ht = New Hashtable()
            ht.Add("ReportPath", "\Sales Reports\rptInvoiceDetail.rpt")

            ' SelectedValue is placed inside IN (...), so it must be a comma-separated list of
            ' numeric shop ids. With no selection (index -1), sales from all shops are included.
            If lstShopInfo.ListItem.SelectedIndex >= 0 Then
                strQry = strQry & " AND tblSales.shop_id In (" & lstShopInfo.ListItem.SelectedValue & ")"
            End If
            ' A CustomerID of 0 means no customer was chosen, so no member filter is added.
            If txtCustomerCode.CustomerID <> 0 Then
                strQry = strQry & " AND tblSales.member_id In (" & txtCustomerCode.CustomerID & ")"
            End If

            obj = New ShopDailyPOSClosing
            ' The filtered query becomes the body of vewInvoiceDetails. CreateView receives both
            ' the create and the drop statement.
            strViewCreateQ = "Create VIEW vewInvoiceDetails AS  " & strQry
            strViewDropQ = " Drop VIEW vewInvoiceDetails "
            obj.CreateView(strViewCreateQ, strViewDropQ)


            ht.Add("footer", GetSystemConfigurationValue("Invoice_Footer_2"))
            ht.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
            ht.Add("StrCompanyAddress", GetSystemConfigurationValue("Company_Address"))
            ' Convert.ToBoolean on a string accepts only "True" or "False", case-insensitively.
            ' Any other configuration text raises FormatException, which the Catch rethrows to the
            ' click handler's error message.
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Header").ToString) = True Then
                ht.Add("ShowHeader", True)
            Else
                ht.Add("ShowHeader", False)
            End If

            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Address").ToString) = True Then
                ht.Add("ShowAddress", True)
            Else
                ht.Add("ShowAddress", False)
            End If

            ' A button missing from the security list means the user lacks that right. These flags
            ' are stored as the strings "True"/"False", unlike the Boolean ShowHeader and
            ' ShowAddress values.
            If mobjControlList.Item("btnPrint") Is Nothing Then
                ht.Add("PrintRights", "False")
            Else
                ht.Add("PrintRights", "True")
            End If
            If mobjControlList.Item("btnExport") Is Nothing Then
                ht.Add("ExportRights", "False")
            Else
                ht.Add("ExportRights", "True")
            End If

            ' The click handler creates and shows rptViewer only after this returns, so the
            ' settings are in place first.
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.ReportParam, ht)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same flow as FunAddReportPramaters, with these differences: it omits Unit_price,
    ''' joins tblMemberInfo on member and shop once, writes view vewDeliveryChallan and points at
    ''' rptChallanDelievery.rpt. It is not an IReportsInterface member, and in this form only
    ''' btnGenerateChallan_Click calls it.
    ''' </summary>
    Public Sub FunAddReportPramaters2()
        Dim obj As ShopDailyPOSClosing
        Dim ht As Hashtable
        Dim strViewCreateQ As String
        Dim strViewDropQ As String
        Dim strQry As String
        Try
            strQry = " SELECT tblDefProducts.item_name, tblSalesLineItems.qty, tblSales.sale_id, tblSales.sale_date, " _
                         & "tblSales.shop_id, tblDefProductValueAdditionBy.Field_Name,  tblMemberInfo.member_name, tblSales.member_id, tblSales.adjustment_comments " _
                   & "FROM tblSales AS tblSales INNER JOIN  " _
                                            & "tblSalesLineItems AS tblSalesLineItems ON tblSales.shop_id = tblSalesLineItems.shop_id AND  " _
                                            & "tblSales.sale_id = tblSalesLineItems.sale_id INNER JOIN  " _
                                            & "tblProductItem AS tblProductItem ON tblSalesLineItems.Product_Item_ID = tblProductItem.Product_Item_ID INNER JOIN  " _
                                            & "tblDefProducts AS tblDefProducts ON tblProductItem.Product_ID = tblDefProducts.product_id LEFT OUTER JOIN  " _
                                            & "tblMemberInfo AS tblMemberInfo ON tblSales.member_id = tblMemberInfo.member_id AND " _
                                            & "tblSales.shop_id = tblMemberInfo.shop_id LEFT OUTER JOIN  " _
                                            & "tblDefProductValueAdditionBy AS tblDefProductValueAdditionBy ON tblDefProducts.Value_addition_by_ID = tblDefProductValueAdditionBy.Value_Addition_By_ID " _
                        & " WHERE 1 = 1 "
            ' The same inclusive yyyy/mm/dd string comparison as in the invoice query applies
            ' here.
            strQry = strQry & " AND Convert(varchar, tblSales.sale_date, 111) Between '" & Format(dtpFromDate.Value, "yyyy/MM/dd") & "' AND  '" & Format(dtpToDate.Value, "yyyy/MM/dd") & "'"
            ht = New Hashtable()
            ht.Add("ReportPath", "\Sales Reports\rptChallanDelievery.rpt")

            ' The shop and customer filters follow the same rules as in the invoice query, and are
            ' appended before the view text is built so the view includes them.
            If lstShopInfo.ListItem.SelectedIndex >= 0 Then
                strQry = strQry & " AND tblSales.shop_id In (" & lstShopInfo.ListItem.SelectedValue & ")"
            End If
            If txtCustomerCode.CustomerID <> 0 Then
                strQry = strQry & " AND tblSales.member_id In (" & txtCustomerCode.CustomerID & ")"
            End If

            obj = New ShopDailyPOSClosing
            ' This view is separate from vewInvoiceDetails, so generating one report leaves the
            ' other report's view definition untouched.
            strViewCreateQ = "Create VIEW vewDeliveryChallan AS  " & strQry
            strViewDropQ = " Drop VIEW vewDeliveryChallan "
            obj.CreateView(strViewCreateQ, strViewDropQ)


            ' The footer, company name and address read the same configuration keys as the invoice
            ' report, so both reports share one header and footer setup.
            ht.Add("footer", GetSystemConfigurationValue("Invoice_Footer_2"))
            ht.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
            ht.Add("StrCompanyAddress", GetSystemConfigurationValue("Company_Address"))
            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Header").ToString) = True Then
                ht.Add("ShowHeader", True)
            Else
                ht.Add("ShowHeader", False)
            End If

            If Convert.ToBoolean(GetSystemConfigurationValue("Show_Report_Address").ToString) = True Then
                ht.Add("ShowAddress", True)
            Else
                ht.Add("ShowAddress", False)
            End If

            If mobjControlList.Item("btnPrint") Is Nothing Then
                ht.Add("PrintRights", "False")
            Else
                ht.Add("PrintRights", "True")
            End If
            If mobjControlList.Item("btnExport") Is Nothing Then
                ht.Add("ExportRights", "False")
            Else
                ht.Add("ExportRights", "True")
            End If

            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.ReportParam, ht)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The body is empty, so this returns Nothing and adds no criteria.
    ''' </summary>
    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria

    End Function

#End Region

    Private Sub btnGenerateInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateInvoice.Click
        Try

            ' Validation comes first, so an invalid range never reaches CreateView or the shared
            ' hashtable.
            If Me.IsValidate() = False Then
                Exit Sub
            End If

            ' If building parameters or creating the view fails, the error is shown as a message
            ' and no viewer opens.
            Me.FunAddReportPramaters()
            Dim rptViewer As New rptViewer
            rptViewer.Text = Me.Text
            rptViewer.Show()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnGenerateChallan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateChallan.Click
        Try

            If Me.IsValidate() = False Then
                Exit Sub
            End If

            ' The challan uses the same sequence as the invoice button: validate, build the view
            ' and settings, then open the viewer.
            Me.FunAddReportPramaters2()
            Dim rptViewer As New rptViewer
            rptViewer.Text = Me.Text
            rptViewer.Show()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Only this form closes; any rptViewer already shown stays open, since each viewer was
        ' opened modelessly with Show.
        Me.Close()
    End Sub
End Class
