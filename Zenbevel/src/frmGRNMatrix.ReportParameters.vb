' Builds the parameter tables that this form's purchase and GRN barcode reports read, then
' registers them in the shared gObjMyAppHashTable under IN_REPORT (and IN_PRINTSETUP for
' barcodes). Each method starts from a fresh Hashtable with a report path, rounding settings and
' print/export rights. Rights are "True" only when the named button exists in mobjControlList.
' Hashtable.Add throws when a key is already present, so any earlier IN_REPORT or IN_PRINTSETUP
' entry must be removed before another call. Such an exception is caught and only its message is
' shown.
Imports Utility.Utility
Imports Model.ModelConstant
Imports Utility.Constant
Imports BLL
Imports System.Data.SqlClient
Imports Model.StaticUtilFunctions
Imports System.Data.OleDb

Partial Public Class frmGRNMatrix
    Inherits System.Windows.Forms.Form
    Implements IGeneral, IReportsInterface

#Region "GRN BarCode"

    ''' <summary>
    ''' Report settings go to lobjHashTable and page options to lobjTempHashTable, so each report
    ''' key lands in a different global entry.
    ''' </summary>
    Public Sub FunAddBarCodePramaters(ByVal isPrintPreview As Boolean, ByVal LeftMargin As Double, ByVal RightMargin As Double, ByVal TopMargin As Double, ByVal rptFileName As String)
        Try
            Dim lobjHashTable As Hashtable
            Dim lobjTempHashTable As Hashtable
            lobjHashTable = New Hashtable
            lobjTempHashTable = New Hashtable


            ' The path is relative and always under the Purchase folder, e.g. rptFileName "x.rpt"
            ' gives "\Purchase\x.rpt".
            lobjHashTable.Add("ReportPath", "\Purchase\" & rptFileName & "")
            If mobjControlList("btnPrint") Is Nothing Then
                lobjHashTable.Add("PrintRights", "False")
            Else
                lobjHashTable.Add("PrintRights", "True")
            End If
            If mobjControlList("btnExport") Is Nothing Then
                lobjHashTable.Add("ExportRights", "False")
            Else
                lobjHashTable.Add("ExportRights", "True")
            End If


            ' A preview adds no "Print Option" key at all, rather than a different value.
            If isPrintPreview = False Then
                lobjTempHashTable.Add("Print Option", "P")
            End If
            ' A checked chkSequance sorts by "Pk_id", otherwise by "prod_code".
            If chkSequance.Checked = True Then
                lobjTempHashTable.Add("Sort Option", "Pk_id")
            Else
                lobjTempHashTable.Add("Sort Option", "prod_code")
            End If
            lobjTempHashTable.Add("Left Margin", LeftMargin)
            lobjTempHashTable.Add("Right Margin", RightMargin)
            lobjTempHashTable.Add("Top Margin", TopMargin)
            ' This rounding value goes into the report table, not the print-setup table.
            lobjHashTable.Add("blnEnablePointInValue", Utility.Utility.gintAmountRound)


            ' If this Add succeeds and the next one throws, IN_REPORT stays registered without its
            ' IN_PRINTSETUP partner.
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.IN_REPORT, lobjHashTable)
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.IN_PRINTSETUP, lobjTempHashTable)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

#End Region

    Public Sub FunAddReportNewPramaters()
        Try
            Dim lobjHashTable As New Hashtable
            ' A missing POSCode is stored as "" so the table never holds Nothing for this key.
            lobjHashTable.Add("mPos_Code", IIf(gObjUserInfo.POSCode Is Nothing, "", gObjUserInfo.POSCode))
            lobjHashTable.Add("strAdjment", mobjModel.adjustment_amount)
            lobjHashTable.Add("strsaletax", mobjModel.sales_tax)
            lobjHashTable.Add("blnEnablePointInQty", Utility.Utility.gintQtyRound)
            lobjHashTable.Add("blnEnablePointInValue", Utility.Utility.gintAmountRound)
            lobjHashTable.Add("ReportPath", "\Purchase\crptPurchaseNew.rpt")
            lobjHashTable.Add("StrCompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
            lobjHashTable.Add("StrCompanyAddress", gObjUserInfo.ShopInfo.shopAddress)
            If mobjControlList("btnPrint") Is Nothing Then
                lobjHashTable.Add("PrintRights", "False")
            Else
                lobjHashTable.Add("PrintRights", "True")
            End If
            If mobjControlList("btnExport") Is Nothing Then
                lobjHashTable.Add("ExportRights", "False")
            Else
                lobjHashTable.Add("ExportRights", "True")
            End If
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.IN_REPORT, lobjHashTable)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Sub FunAddReportPramaters() Implements IReportsInterface.FunAddReportPramaters
        Try
            Dim lobjHashTable As New Hashtable
            ' The flag is 0 only when "product_code_only" reads "TRUE" in any letter case, e.g.
            ' "true" gives 0, and any other value gives 1.
            lobjHashTable.Add("@Flag", IIf(UCase(GetSystemConfigurationValue("product_code_only")) = "TRUE", 0, 1))
            ' Unlike FunAddReportNewPramaters, this table identifies the records by invoice_id and
            ' shop_id and does not carry adjustment or tax amounts.
            lobjHashTable.Add("@PoIds", mobjModel.invoice_id)
            lobjHashTable.Add("blnEnablePointInQty", Utility.Utility.gintQtyRound)
            lobjHashTable.Add("blnEnablePointInValue", Utility.Utility.gintAmountRound)
            lobjHashTable.Add("@ShopID", mobjModel.shop_id)
            lobjHashTable.Add("ReportPath", "\Purchase\crptPurchase.rpt")
            lobjHashTable.Add("pm_CompanyName", GetSystemConfigurationValue("Invoice_Company_Name"))
            lobjHashTable.Add("pm_CompanyAddress", gObjUserInfo.ShopInfo.shopAddress)
            If mobjControlList("btnPrint") Is Nothing Then
                lobjHashTable.Add("PrintRights", "False")
            Else
                lobjHashTable.Add("PrintRights", "True")
            End If
            If mobjControlList("btnExport") Is Nothing Then
                lobjHashTable.Add("ExportRights", "False")
            Else
                lobjHashTable.Add("ExportRights", "True")
            End If
            gObjMyAppHashTable.Add(EnumHashTableKeyConstants.IN_REPORT, lobjHashTable)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Public Function FunAddReportCriteria() As String Implements IReportsInterface.FunAddReportCriteria
    End Function

End Class
