' Loads the purchase order selected in the master grid into the form's edit controls, fetches its
' detail lines into the detail grid and picks a security mode from where the order was made.
' FunAddReportPramaters builds a parameter Hashtable for one of three report layouts and stores it
' in the application-wide hashtable. Both read the current row of grdAllRecords, and both take the
' order id from column 1, so that row must be selected before either is called.
Imports Utility
Imports Utility.Utility
Imports System.Data.SqlClient

Partial Public Class frmPurchaseOrder
    Inherits System.Windows.Forms.Form

#Region "Member variables"
    'Stores list of controls and their tags

#End Region

    Private Sub ShowDetail(Optional ByVal Condition As String = "")
        Try
            ' With no rows, the controls are reset and nothing else is loaded.
            If Me.grdAllRecords.RowCount = 0 Then
                ReSetControls("")
                Exit Sub
            End If
            Me.Mode = EnumDataMode.UpdateDataMode
            ' The mode is already switched to update before this check, but on the second tab the
            ' record is loaded only when the caller passes "ButtonClick".
            If Me.TabPurchaseOrder.SelectedIndex = 1 And Condition <> "ButtonClick" Then Exit Sub
            ' A total row holds no order, so the selection moves back one row and this call loads
            ' nothing.
            If Me.grdAllRecords.GetRow.RowType = Janus.Windows.GridEX.RowType.TotalRow Then
                Me.grdAllRecords.Row = Me.grdAllRecords.Row - 1
                Exit Sub
            End If
            ' Header columns map as follows: 1 is the key, 2 the issue date, 3 the PO number, 4
            ' the reference, 6 the supplier, 7 the delivery date and 12 the address.
            Me.intPkId = IIf(IsDBNull(Me.grdAllRecords.GetValue(1).ToString), 0, Convert.ToInt32(Me.grdAllRecords.GetValue(1).ToString))
            Me.txtRefNo.Text = IIf(IsDBNull(Me.grdAllRecords.GetValue(4).ToString), " ", Me.grdAllRecords.GetValue(4).ToString)
            Me.cboSupplier.Text = IIf(IsDBNull(Me.grdAllRecords.GetValue(6).ToString), " ", Me.grdAllRecords.GetValue(6).ToString)
            Me.dtpIssueDate.Value = IIf(IsDBNull(Me.grdAllRecords.GetValue(2).ToString), " ", Me.grdAllRecords.GetValue(2))
            Me.dtpDeliveryDate.Value = IIf(IsDBNull(Me.grdAllRecords.GetValue(7).ToString), " ", Me.grdAllRecords.GetValue(7))
            Me.txtAddress.Text = IIf(IsDBNull(Me.grdAllRecords.GetValue(12).ToString), " ", Me.grdAllRecords.GetValue(12).ToString)

            ' Column 10 holds the stock level code "Max", "Min", "Opt" or "Sale"; any other value,
            ' including empty, selects None.
            If Me.grdAllRecords.GetValue(10).ToString = "Max" Then
                Me.rdoMax.Checked = True
            ElseIf Me.grdAllRecords.GetValue(10).ToString = "Min" Then
                Me.rdoMin.Checked = True
            ElseIf Me.grdAllRecords.GetValue(10).ToString = "Opt" Then
                Me.rdoOptimal.Checked = True
            ElseIf Me.grdAllRecords.GetValue(10).ToString = "Sale" Then
                ' The handler is detached so that showing a stored Sale order does not run
                ' rdo_Sale_CheckedChanged, then it is reattached.
                RemoveHandler rdo_Sale.CheckedChanged, AddressOf rdo_Sale_CheckedChanged
                Me.rdo_Sale.Checked = True
                AddHandler rdo_Sale.CheckedChanged, AddressOf rdo_Sale_CheckedChanged
            Else
                Me.rdo_None.Checked = True
            End If
            ' Only the exact text "Open" leaves the status box unchecked; any other value checks
            ' it.
            Me.chkPOStatus.Checked = IIf(Me.grdAllRecords.GetValue(11).ToString = "Open", False, True)
            Me.txtPONo.Text = IIf(IsDBNull(Me.grdAllRecords.GetValue(3).ToString), " ", Me.grdAllRecords.GetValue(3).ToString)

            uiCtrlProductCode.ProductCode = String.Empty
            uiCtrlProductCode.Text = String.Empty

            Dim dt As DataTable
            ' The manufacturer box sets the second argument, and the third is True whenever the
            ' user belongs to a shop (a nonzero ShopID).
            If chk_Munfacturer.Checked = True Then
                dt = New DAL.PurchaseOrderDAL().RetrieveRecord(Me.intPkId, True, (gObjUserInfo.ShopInfo.ShopID <> 0), 0)
            Else
                dt = New DAL.PurchaseOrderDAL().RetrieveRecord(Me.intPkId, False, (gObjUserInfo.ShopInfo.ShopID <> 0), 0)
            End If

            Me.grdDtlRecords.DataSource = dt
            'this statement is used only for rebind the column of the grid
            Me.grdDtlRecords.RetrieveStructure()
            ApplyDetailGridSettings("")
            ' The level options stay locked while a loaded record is shown.
            Me.gboxLevel.Enabled = False

            ' Column 14 holds the order's origin. An order from the other side blocks editing; for
            ' example, an HO user viewing a "Shop" order gets NavigationDisable. A blank origin
            ' still allows Edit.
            If Me.grdDtlRecords.RecordCount > 0 Then
                Dim Type As String
                Type = IIf(gObjUserInfo.GroupInfo.GroupType = UserGroupType.Shop, "Shop", "HO")
                If (Type.ToUpper = grdAllRecords.GetRow.Cells(14).Value.ToString.ToUpper) = False AndAlso grdAllRecords.GetRow.Cells(14).Value.ToString <> String.Empty Then
                    Call ApplySecurity(EnumDataMode.NavigationDisable, "")
                Else
                    Call ApplySecurity(EnumDataMode.Edit, "")
                End If
            End If


            ' Both Sale branches build the same title, for example PURCHASE ORDER FOR " X " ON
            ' 05-03-2024. Without Sale the title is cleared.
            If UiCtrlGridBar1.txtGridTitle.Text = "" And rdo_Sale.Checked Then
                UiCtrlGridBar1.txtGridTitle.Text = "PURCHASE ORDER FOR "" " & cboSupplier.Text & " "" ON " & Me.dtpIssueDate.Value.ToString("dd-MM-yyyy") & " "
            ElseIf UiCtrlGridBar1.txtGridTitle.Text <> "" And rdo_Sale.Checked Then
                UiCtrlGridBar1.txtGridTitle.Text = "PURCHASE ORDER FOR "" " & cboSupplier.Text & " "" ON " & Me.dtpIssueDate.Value.ToString("dd-MM-yyyy") & " "
            Else
                UiCtrlGridBar1.txtGridTitle.Text = ""
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Report 0, 1 or 2 picks the layout and its parameters. Any other value adds only the rights
    ''' flags, and intFlag is used only by report 0.
    ''' </summary>
    Public Sub FunAddReportPramaters(ByVal intFlag As Int32, ByVal Report As Int32)
        Dim objPurchaseOrderDetail As New Hashtable

        Try
            If Report = 0 Then
                ' The ToUpper on both sides makes the business type comparison ignore case.
                If GetSystemConfigurationValue("BussinessType").ToUpper = "Pharmacy".ToUpper Then
                    objPurchaseOrderDetail.Add("ReportPath", "\Purchase\RptPOManufacturer.rpt")
                Else
                    objPurchaseOrderDetail.Add("ReportPath", "\Purchase\crptPurchaseOrder.rpt")
                End If
                objPurchaseOrderDetail.Add("@Flag", intFlag)
                objPurchaseOrderDetail.Add("@PoIds", Me.grdAllRecords.GetValue(1).ToString)
                objPurchaseOrderDetail.Add("blnEnablePointInQty", gintQtyRound)
                objPurchaseOrderDetail.Add("ShopAddress", gObjUserInfo.ShopInfo.shopAddress)
            ElseIf Report = 1 Then
                objPurchaseOrderDetail.Add("ReportPath", "\Purchase\crptPurchaseOrderNew.rpt")
                objPurchaseOrderDetail.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
                objPurchaseOrderDetail.Add("StrCompanyAddress", gObjUserInfo.ShopInfo.shopAddress)
                objPurchaseOrderDetail.Add("pos_Code", gObjUserInfo.POSCode)

                objPurchaseOrderDetail.Add("mPos_Code", gObjUserInfo.POSCode)
                If ChkProductPicture.Checked = True Then
                    objPurchaseOrderDetail.Add("IsEnablePics", True)
                Else
                    objPurchaseOrderDetail.Add("IsEnablePics", False)
                End If

                objPurchaseOrderDetail.Add("blnEnablePointInQty", gintQtyRound)
            ElseIf Report = 2 Then
                objPurchaseOrderDetail.Add("ReportPath", "\Purchase\rptPOReport.rpt")
                objPurchaseOrderDetail.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
                objPurchaseOrderDetail.Add("StrCompanyAddress", gObjUserInfo.ShopInfo.shopAddress)
                ' Val turns a non-numeric id into 0 instead of throwing.
                objPurchaseOrderDetail.Add("POID", Val(Me.grdAllRecords.GetValue(1).ToString))
            End If

            ' Print and export rights are passed as the strings "True" or "False", based only on
            ' whether the button exists in mobjControlList.
            If Me.mobjControlList("btnPrint") Is Nothing Then
                objPurchaseOrderDetail.Add("PrintRights", "False")
            Else
                objPurchaseOrderDetail.Add("PrintRights", "True")
            End If

            If Me.mobjControlList("btnExport") Is Nothing Then
                objPurchaseOrderDetail.Add("ExportRights", "False")
            Else
                objPurchaseOrderDetail.Add("ExportRights", "True")
            End If

            ' Hashtable.Add throws if this key is already present, so a second call works only if
            ' the entry was removed in between. Otherwise the catch shows the error.
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.PurchaseOrderReportKey, objPurchaseOrderDetail)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
End Class
