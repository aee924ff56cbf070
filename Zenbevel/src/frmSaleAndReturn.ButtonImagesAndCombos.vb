' Sets the print button's image and binds the credit card drop-down to a view of the cached credit
' card table, showing any failure as an error message.
Imports Utility
Imports Model
Imports DataAccess
Imports Microsoft.PointOfService
Imports System.Math
Imports Janus.Windows.GridEX


Partial Public Class frmSaleAndReturn
    Inherits System.Windows.Forms.Form
    Implements IGeneral

    Private WithEvents myExplorer As PosExplorer

#Region "Generic Functions"
    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages
        Me.btnPrint.ImageList = gobjMyBigImageListForOperationBar
        Me.btnPrint.ImageKey = "Print"
    End Sub
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Dim dv As DataView
            ' CType throws if the cached entry is not a DataTable, and the catch below reports
            ' that.
            dv = GetFilterDataFromDataTable(CType(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.AllCreditCard.ToString), DataTable), "", "")
            Me.ddlCreditCard.DisplayMember = "Credit Card Name"
            Me.ddlCreditCard.ValueMember = "Credit Card ID"
            ' Display and value members are set before DataSource, so binding uses those columns
            ' from the start.
            Me.ddlCreditCard.DataSource = dv
            dv = Nothing
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

End Class
