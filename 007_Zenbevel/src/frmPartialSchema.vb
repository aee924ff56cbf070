Imports System.Security.Permissions
Imports Janus.Windows.GridEX
Imports Utility
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Public Class frmPartialSchema
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once before the form is first shown. Any failure here only shows its message, and the
    ''' form stays open.
    ''' </summary>
    Private Sub frmPartialSchema_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            lstShops.ConfigureControl()
            lstShops.Visible = True
            'GL option is only available when integrated with GL
            If Utility.Utility.SymmetricEncryption.Decrypt(Utility.Utility.GetSystemConfigurationValue("integrated_with_gl"), Utility.Utility.SymmetricEncryption.mconEncryptionKey) <> "1" Then
                ' Any value other than "1" turns the GL option off. Unchecking raises
                ' CheckedChanged only if the box was checked, and that handler then disables
                ' grpGL.
                chkGL.Checked = False
                chkGL.Enabled = False
            End If
        Catch ex As Exception
            ' If the lookup or the decryption throws, the GL lines above are skipped and chkGL
            ' keeps its designed state.
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#Region "Check Boxes With Group Boxes Should be enabled or disabled."
    ''' <summary>
    ''' One handler serves every option checkbox. It finds the sender by Name, so each checkbox
    ''' needs a unique Name and its own Case here to toggle its group. It runs only when Checked
    ''' changes, not at load.
    ''' </summary>
    Private Sub chkSales_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSales.CheckedChanged, chkPurchase.CheckedChanged, chkPurchaseReturn.CheckedChanged, chkPurchaseOrders.CheckedChanged, chkPhysicalAudit.CheckedChanged, chkCustomerOrder.CheckedChanged, chkCustomerClaims.CheckedChanged, chkStr.CheckedChanged, chkDiscount.CheckedChanged, chkShopClosing.CheckedChanged, chkSQLLog.CheckedChanged, chkGL.CheckedChanged, chkGLSQLLog.CheckedChanged, chkAccountingTransaction.CheckedChanged, chkAdvanceOrder.CheckedChanged, chkDispatchOrder.CheckedChanged, chkWarehouseTransfer.CheckedChanged, chkShopStockAudit.CheckedChanged
        Try
            Dim chk As CheckBox
            ' A sender that is not a CheckBox throws here, and the error is shown.
            chk = CType(sender, CheckBox)
            Select Case chk.Name
                Case chkSales.Name
                    grpSales.Enabled = chkSales.Checked
                Case chkPurchase.Name
                    grpPurchase.Enabled = chkPurchase.Checked
                Case chkPurchaseReturn.Name
                    grpPurchaseReturn.Enabled = chkPurchaseReturn.Checked
                Case chkPurchaseOrders.Name
                    grpPurchaseOrder.Enabled = chkPurchaseOrders.Checked
                Case chkPhysicalAudit.Name
                    grpAudit.Enabled = chkPhysicalAudit.Checked
                Case chkCustomerClaims.Name
                    grpCustomerClaims.Enabled = chkCustomerClaims.Checked
                Case chkCustomerOrder.Name
                    grpCustomerOrder.Enabled = chkCustomerOrder.Checked
                Case chkDiscount.Name
                    grpDiscount.Enabled = chkDiscount.Checked
                Case chkStr.Name
                    grpStr.Enabled = chkStr.Checked
                Case chkSQLLog.Name
                    grpSQLLog.Enabled = chkSQLLog.Checked
                Case chkShopClosing.Name
                    grpShopClosing.Enabled = chkShopClosing.Checked
                ' This also runs when Load unchecks chkGL.
                Case chkGL.Name
                    grpGL.Enabled = chkGL.Checked
                Case chkGLSQLLog.Name
                    dtpGLLogDateTo.Enabled = False
                    dtpGLLogFrom.Enabled = False
                Case chkAccountingTransaction.Name
                    grpAccountingTransaction.Enabled = chkAccountingTransaction.Checked
                Case chkAdvanceOrder.Name
                    grpAdvanceOrder.Enabled = chkAdvanceOrder.Checked
                Case chkDispatchOrder.Name
                    grpDispatchOrder.Enabled = chkDispatchOrder.Checked
                Case chkWarehouseTransfer.Name
                    grpWarehouseTransfer.Enabled = chkWarehouseTransfer.Checked
                Case chkShopStockAudit.Name
                    grpShopStockAudit.Enabled = chkShopStockAudit.Checked

            End Select

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
#End Region

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    Private Sub frmDefArea_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' The = operator binds tighter than And, so this reads as Control And (KeyCode = X).
            ' Ctrl+X closes the form just like the Exit button.
            If e.Control And e.KeyCode = Keys.X Then
                Me.Close()
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub txtBatchFrom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSQLLog.KeyPress
        Try
            ' Backspace is let through so digits can still be deleted. Every other character must
            ' match a single digit.
            If e.KeyChar <> ChrW(Keys.Back) Then
                'Match the Integer value
                If Regex.IsMatch(e.KeyChar, "^\d$") = False Then
                    ' The \d pattern also matches non-Latin decimal digits, so those are accepted.
                    ' Control characters, such as those from Ctrl+C or Ctrl+V, are rejected.
                    e.Handled = True
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
