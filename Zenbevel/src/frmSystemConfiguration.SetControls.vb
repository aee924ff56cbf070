' Enables or disables the form's GL-related controls to match the GL integration check box, with
' proSetControls applying every one of these states.
Partial Public Class frmSystemConfiguration
    Inherits System.Windows.Forms.Form

#Region "Set controls"

    'Description:   This function changes the controls depending upon the GL integration setting
    'Parameters:    NA
    'Return Value:  NA
    Private Sub proSetControls()
        Try


            ' The groups, tax and expense boxes and the two check boxes all follow the GL
            ' integration check box directly, so unchecking it disables them.
            Me.grpTaxes.Enabled = Me.chkGLIntegration.Checked
            Me.grpLineItem.Enabled = Me.chkGLIntegration.Checked
            Me.grpExpense.Enabled = Me.chkGLIntegration.Checked


            Me.txtFreightExp.Enabled = Me.chkGLIntegration.Checked
            Me.txtITaxCustomer.Enabled = Me.chkGLIntegration.Checked
            Me.txtITaxVendor.Enabled = Me.chkGLIntegration.Checked
            Me.txtLoadingExp.Enabled = Me.chkGLIntegration.Checked
            Me.txtOtherExp.Enabled = Me.chkGLIntegration.Checked
            Me.txtSTaxCustomer.Enabled = Me.chkGLIntegration.Checked
            Me.txtSTaxVendor.Enabled = Me.chkGLIntegration.Checked


            Me.chkLineItemWise.Enabled = Me.chkGLIntegration.Checked
            Me.chkCustomerReceipt.Enabled = Me.chkGLIntegration.Checked

            ' The stock value account box is only ever turned off here; checking GL integration
            ' leaves its state unchanged.
            If Me.chkGLIntegration.Checked = False Then
                Me.txtStockValueAcc.Enabled = False
            End If

            ' The date and company fields stay editable only while integration is unchecked and
            ' its check box is enabled; when that check box is disabled and unchecked, neither
            ' branch runs and they keep their current state.
            If Me.chkGLIntegration.Enabled = True AndAlso Me.chkGLIntegration.Checked = False Then
                Me.dtpGLIntegration.Enabled = True
                Me.ddlCompany.Enabled = True
            ElseIf Me.chkGLIntegration.Checked = True Then
                Me.dtpGLIntegration.Enabled = False
                Me.ddlCompany.Enabled = False
            End If


        Catch ex As Exception
        End Try

    End Sub

#End Region

End Class
