' Handles two grid events for this form. When the products grid loads its total row, that row's
' first cell gets a localized row-count caption. A column button on the new-entry grid deletes the
' clicked row from mobjDTProducts and rebinds that grid. Two private enums name column positions.
Imports C1.Win.C1TrueDBGrid
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Security.AccessControl
Imports System.EventArgs
Imports Microsoft.PointOfService
Imports Microsoft.ReportingServices
Imports Janus.Windows.GridEX
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports Microsoft.Reporting.WinForms
Imports Utility.Utility

Partial Public Class frmCustomerClaims
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region " Declaration "
#End Region

    ''' <summary>
    ''' Members take implicit values from 0, so ERF_ID is 0 and Comments is 8.
    ''' </summary>
    Private Enum EnumGridMain
        ERF_ID
        Member_ID
        Shop_ID
        Shop_Name
        CCF_NO
        Member_Code
        Member_Name
        CCF_Issue_Date
        Comments
    End Enum

    ''' <summary>
    ''' Product_Code is 0, Comments is 2 and ERF_ITEM_ID is 4.
    ''' </summary>
    Private Enum EnumProductCols
        Product_Code
        Product_Name
        Comments
        Product_ID
        ERF_ITEM_ID
    End Enum

    Private Sub Ui_grdErfProducts_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles Ui_grdErfProducts.LoadingRow
        Try
            ' Only the total row is rewritten; data rows load unchanged.
            If e.Row.RowType = RowType.TotalRow Then
                Dim dvData As DataView = GetFilterDataFromDataTable(gObjMyAppHashTable(EnumHashTableKeyConstants.MainLanguage.ToString()), "[Control Type]= 'DataDictionary'  AND " & _
                        "[Control Name] = 'GridRowCount'", "")
                Dim sQuery As String = String.Empty
                ' With no matching dictionary entry the caption stays empty, so the cell reads "
                ' (12) " for twelve rows.
                If dvData IsNot Nothing AndAlso Not dvData.Count = 0 Then
                    sQuery = dvData.Item(0)(dvData.Table.Columns(gstrSystemLanguage).ColumnName)
                End If
                ' Counts over the first root column, so five products with caption "Rows" show
                ' "Rows (5) ".
                e.Row.Cells(0).Text = sQuery & " (" & Ui_grdErfProducts.GetTotal(Ui_grdErfProducts.RootTable.Columns(0), AggregateFunction.Count) & ") "
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub Ui_grdNewERF_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles Ui_grdNewERF.ColumnButtonClick
        Ui_grdNewERF.AllowDelete = InheritableBoolean.True
        ' The grid's current row position is used directly as the row index into mobjDTProducts;
        ' Delete marks an existing row as deleted rather than removing it.
        mobjDTProducts.Rows(Ui_grdNewERF.Row).Delete()
        ' Rebinding and refetching make the grid redraw from the table after the deletion.
        Ui_grdNewERF.DataSource = mobjDTProducts
        Ui_grdNewERF.Refetch()
    End Sub

End Class
