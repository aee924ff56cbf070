' Serves as the welcome screen of an MDI application: a background picture with clickable panels
' laid over it, where each panel opens another screen inside the MDI parent. On load, a client
' picture is shown if its file exists under the startup folder. The background is then read from
' disk, whatever happened to the client picture. Clicks go through one handler that picks the
' target screen by the panel's Name and wraps the open in a progress bar. Hover and leave handlers
' switch the form's cursor between hand and arrow, and a resize handler keeps the form maximized
' while it is the active child.
Imports System.ComponentModel
Imports System.IO
Imports Utility


''' <summary>
''' Implements IGeneral, but every member of that interface in the region below has an empty body,
''' so a caller working through the interface gets no effect from this screen.
''' </summary>
Public Class frmWelcome
    Implements IGeneral


#Region "Not Applicable"
    ''' <summary>
    ''' Each Sub in this region does nothing and ignores its Condition and Mode arguments; they
    ''' exist only so the class satisfies IGeneral.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplyGridSettings
    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.ApplySecurity
    End Sub

    ''' <summary>
    ''' Delete, IsValidate, Save and Update have empty bodies, so each returns False, the Boolean
    ''' default, without touching any data.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Delete
    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillCombos
    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements Utility.IGeneral.FillModel
    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements Utility.IGeneral.GetAllRecords
    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.Utility.EnumDataMode = Utility.Utility.EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.IsValidate
    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements Utility.IGeneral.ReSetControls
    End Sub

    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Save
    End Function

    Public Sub SetButtonImages() Implements Utility.IGeneral.SetButtonImages
    End Sub

    Public Sub SetConfigurationBaseSetting() Implements Utility.IGeneral.SetConfigurationBaseSetting
    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As Utility.Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements Utility.IGeneral.SetNavigationButtons
    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements Utility.IGeneral.Update
    End Function

#End Region

    ''' <summary>
    ''' Clears any background the designer assigned. The picture is read from Images\welcome.png in
    ''' the Load handler instead, so the form has no background until Load runs.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.BackgroundImage = Nothing
    End Sub


#Region "FORM EVENTS"
    ''' <summary>
    ''' Both pictures come from folders beside the executable (Application.StartupPath), not from
    ''' embedded resources, so replacing those files changes the screen without a rebuild.
    ''' </summary>
    Private Sub frmWelcome_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' A missing client picture is a normal case: the picture box is hidden instead of
            ' being left empty. Image.FromFile keeps the file open for as long as the image lives,
            ' so the file stays locked while this form shows it.
            If IO.File.Exists(Application.StartupPath + "\Images\ClientImage\ClientImage.jpg") Then
                ' Show comes after the load, so a file that exists but cannot be read as an image
                ' throws before Show, and the Catch reports it.
                pbClientImage.Image = Image.FromFile(IO.Path.Combine(Application.StartupPath, "Images", "ClientImage", "ClientImage.jpg"))
                pbClientImage.Show()
            Else
                pbClientImage.Hide()
            End If
        Catch ex As Exception
            ' A bad client picture only produces a message; Load goes on, and the Finally still
            ' sets the background.
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        Finally
            ' Runs whether the client picture loaded, was missing or failed. Because it sits in
            ' Finally rather than in the Try, an exception here, such as a missing welcome.png, is
            ' not caught by this handler's Catch and leaves the Load handler.
            Me.BackgroundImage = Image.FromFile(IO.Path.Combine(Application.StartupPath, "Images", "welcome.png"))
        End Try

    End Sub

    ''' <summary>
    ''' A resize while this is the active screen forces the form back to maximized. The click panels
    ''' have Anchor None and the background picture is centred, so the panels only line up with the
    ''' picture at the size they were placed for. Once the form is maximized, setting the same state
    ''' again changes nothing, so this does not loop.
    ''' </summary>
    Private Sub frmWelcome_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Under Mono a screen opened over this one restores it; maximizing it then would make it the
        ' active screen again, validating the new screen's focused box (Windows does neither).
        If Me.MdiParent Is Nothing OrElse Me.MdiParent.ActiveMdiChild Is Nothing OrElse Me.MdiParent.ActiveMdiChild Is Me Then Me.WindowState = FormWindowState.Maximized
    End Sub
    ''' <summary>
    ''' pnlClose has its own click handler and is not in pnl_Click's Handles list, so closing never
    ''' shows the progress bar.
    ''' </summary>
    Private Sub pnlClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlClose.Click
        ' Closes only this welcome screen; the MDI parent and its other children stay open.
        Me.Close()
    End Sub
    ''' <summary>
    ''' One handler serves every menu panel: the panel comes from sender, and its Name picks the
    ''' screen to open. Adding a panel needs both an entry in this Handles list and a matching Case
    ''' below. A listed panel with no Case just shows and ends the progress bar and opens nothing.
    ''' </summary>
    Private Sub pnl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlDefProduct.Click, _
                                                                                        pnlDefAcctHeads.Click, _
                                                                                        pnlAcctTransactions.Click, _
                                                                                        pnlA06ShopExpRpt.Click, _
                                                                                        pnlProductBarcodes.Click, _
                                                                                        pnlPO.Click, _
                                                                                        pnlGRN.Click, _
                                                                                        pnlC11ShopSalesRpt.Click, _
                                                                                        pnlC31DayWiseSalesRpt.Click, _
                                                                                        pnlC22SalesStockRpt.Click, _
                                                                                        pnlD07ShopInvRpt.Click, _
                                                                                        pnlD26InvSnapshotRpt.Click, _
                                                                                        pnlB11BinCardRpt.Click, _
                                                                                        pnlE06DayWiseMovRpt.Click, _
                                                                                        pnlIncomeStmtRpt.Click, _
                                                                                        pnlF02GRNInvoiceWise.Click, _
                                                                                        pnlF04GRNDateWise.Click, _
                                                                                        pnlSalesNReturn.Click, _
                                                                                        pnlDefSupplier.Click, _
                                                                                        pnlSupplierPayments.Click, _
                                                                                        pnlReorderLevel.Click, _
                                                                                        pnlStockAudit.Click, _
                                                                                        pnlA04AccountLedger.Click, _
                                                                                        pnlCreateCustomer.Click, _
                                                                                        pnlCustomerOpeningBal.Click, _
                                                                                        pnlCustomerReceipt.Click, _
                                                                                        pnlA03CustomerLedger.Click, _
                                                                                        pnlPOSClosing.Click, _
                                                                                        pnlShopClosing.Click, _
                                                                                        pnlE17ArticleMovRpt.Click, _
                                                                                        pnlSupplierOpeningBal.Click
        Dim pnl As Panel
        Dim parentForm As MDIParent1
        Try
            ' If anything other than a Panel is ever wired to this handler, CType raises
            ' InvalidCastException, which the Catch shows as a message.
            pnl = CType(sender, Panel)
            ' The welcome screen must be an MDI child of MDIParent1. With no parent, parentForm is
            ' Nothing, and the first ShowForm call raises NullReferenceException, which the Catch
            ' reports.
            parentForm = CType(Me.MdiParent, MDIParent1)
            ' Started before the Select so it covers the time ShowForm takes to build and show the
            ' chosen screen. EndProgressBar in the Finally closes it after a normal exit, an Exit
            ' Try or an exception.
            ShowProgressBar("Loading...", Me)
            ' Matches on the control's Name string, so renaming a panel also needs its Case
            ' literal renamed, or a click on that panel opens nothing.
            Select Case pnl.Name
                Case "pnlDefProduct"
                    ' Exit Try jumps straight to the Finally. Select Case already runs only one
                    ' Case, so the jump only skips to the end of the Try.
                    parentForm.ShowForm(frmDefProduct, False, False) : Exit Try
                Case "pnlProductBarcodes"
                    parentForm.ShowForm(frmProductBarcodes, False, False) : Exit Try
                Case "pnlReorderLevel"
                    parentForm.ShowForm(frmProductInventoryLevelAndBlock, False, False) : Exit Try
                Case "pnlStockAudit"
                    parentForm.ShowForm(frmPhysicalAudit, False, False) : Exit Try
                Case "pnlSalesNReturn"
                    parentForm.ShowForm(frmSaleAndReturn, False, False) : Exit Try
                Case "pnlCreateCustomer"
                    parentForm.ShowForm(frmCustomerInfo, False, False) : Exit Try
                Case "pnlCustomerOpeningBal"
                    parentForm.ShowForm(frmCustomerAccountClosing, False, False) : Exit Try
                Case "pnlCustomerReceipt"
                    parentForm.ShowForm(frmCustomerReceipt, False, False) : Exit Try
                Case "pnlA03CustomerLedger"
                    parentForm.ShowForm(rptCustomerLedger, False, False) : Exit Try
                Case "pnlDefAcctHeads"
                    parentForm.ShowForm(frmDefAccountHeads, False, False) : Exit Try
                Case "pnlAcctTransactions"
                    parentForm.ShowForm(frmShopAccountingTransaction, False, False) : Exit Try
                Case "pnlA06ShopExpRpt"
                    parentForm.ShowForm(frmShopExpenseReport, False, False) : Exit Try
                Case "pnlPOSClosing"
                    parentForm.ShowForm(frmPOSCashFlow, False, False) : Exit Try
                Case "pnlShopClosing"
                    parentForm.ShowForm(frmShopDailyPOSClosing, False, False) : Exit Try
                Case "pnlDefSupplier"
                    parentForm.ShowForm(frmDefSupplier, False, False) : Exit Try
                Case "pnlSupplierOpeningBal"
                    parentForm.ShowForm(frmSuppAccountClosing, False, False) : Exit Try
                Case "pnlSupplierPayments"
                    parentForm.ShowForm(frmSupplierPayments, False, False) : Exit Try
                Case "pnlA04AccountLedger"
                    parentForm.ShowForm(rptSupplierLedger, False, False) : Exit Try


                ' The purchase-order screen depends on the product_code_only system setting: the
                ' value "True" opens frmPurchaseOrder, and "False" or any other value opens
                ' frmPOMatrix. The setting is fetched on each click of this panel.
                Case "pnlPO"
                    ' multiple orders in a sheet like german shop
                    If Utility.Utility.GetSystemConfigurationValue("product_code_only") = "True" Then
                        parentForm.ShowForm(frmPurchaseOrder, False, False)
                    Else
                        parentForm.ShowForm(frmPOMatrix, False, False)
                    End If
                    ' Placed after End If so both branches leave for the Finally the same way.
                    Exit Try

                ' Follows the same setting and rule as pnlPO: "True" opens frmGRN, and any other
                ' value opens frmGRNMatrix.
                Case "pnlGRN"
                    ' multiple orders in a sheet like german shop
                    If Utility.Utility.GetSystemConfigurationValue("product_code_only") = "True" Then
                        parentForm.ShowForm(frmGRN, False, False)
                    Else
                        parentForm.ShowForm(frmGRNMatrix, False, False)
                    End If
                    Exit Try

                Case "pnlC11ShopSalesRpt"
                    parentForm.ShowForm(rptShopSalesReport, False, False) : Exit Try
                Case "pnlC31DayWiseSalesRpt"
                    parentForm.ShowForm(rptDayWiseSaleReport, False, False) : Exit Try
                Case "pnlC22SalesStockRpt"
                    parentForm.ShowForm(rptSalesAndStock, False, False) : Exit Try
                Case "pnlD07ShopInvRpt"
                    parentForm.ShowForm(frmAtsShopInventory, False, False) : Exit Try
                Case "pnlD26InvSnapshotRpt"
                    parentForm.ShowForm(frmAtsInventorySnapshot, False, False) : Exit Try
                Case "pnlB11BinCardRpt"
                    parentForm.ShowForm(frmGrdRptBinCard, False, False) : Exit Try
                Case "pnlE06DayWiseMovRpt"
                    parentForm.ShowForm(rptShopDayWiseMovement, False, False) : Exit Try
                Case "pnlE17ArticleMovRpt"
                    parentForm.ShowForm(frmArticleMovementReportMultipleShop, False, False) : Exit Try
                Case "pnlIncomeStmtRpt"
                    parentForm.ShowForm(rptShopIncomeStatement, False, False) : Exit Try
                Case "pnlF02GRNInvoiceWise"
                    parentForm.ShowForm(rptPurchaseAndReturn, False, False) : Exit Try
                Case "pnlF04GRNDateWise"
                    parentForm.ShowForm(frmRptGrnDateWiseReport, False, False) : Exit Try


            End Select
        Catch ex As Exception
            ' A failure from the cast, the configuration read or opening a screen is shown as a
            ' message instead of ending the click, and the welcome screen stays open and usable.
            ModUtlGlobalFunctions.ShowErrorMessage(ex.Message)
        Finally
            ' Runs after Exit Try and after errors alike, so the progress bar started before the
            ' Select does not stay open.
            EndProgressBar(Me)
        End Try
    End Sub

    ''' <summary>
    ''' MouseHover fires only after the pointer rests on a panel for a moment, so the hand cursor
    ''' appears after a short pause rather than on entry. The cursor is set on the whole form, not
    ''' on the panel, which is why the leave handler has to reset it.
    ''' </summary>
    Private Sub pnl_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlDefProduct.MouseHover, _
                                                                                            pnlClose.MouseHover, _
                                                                                            pnlDefAcctHeads.MouseHover, _
                                                                                            pnlAcctTransactions.MouseHover, _
                                                                                            pnlA06ShopExpRpt.MouseHover, _
                                                                                            pnlProductBarcodes.MouseHover, _
                                                                                            pnlPO.MouseHover, _
                                                                                            pnlGRN.MouseHover, _
                                                                                            pnlC11ShopSalesRpt.MouseHover, _
                                                                                            pnlC31DayWiseSalesRpt.MouseHover, _
                                                                                            pnlC22SalesStockRpt.MouseHover, _
                                                                                            pnlD07ShopInvRpt.MouseHover, _
                                                                                            pnlD26InvSnapshotRpt.MouseHover, _
                                                                                            pnlB11BinCardRpt.MouseHover, _
                                                                                            pnlE06DayWiseMovRpt.MouseHover, _
                                                                                            pnlIncomeStmtRpt.MouseHover, _
                                                                                            pnlF02GRNInvoiceWise.MouseHover, _
                                                                                            pnlF04GRNDateWise.MouseHover, _
                                                                                            pnlSalesNReturn.MouseHover, _
                                                                                            pnlDefSupplier.MouseHover, _
                                                                                            pnlSupplierPayments.MouseHover, _
                                                                                            pnlReorderLevel.MouseHover, _
                                                                                            pnlStockAudit.MouseHover, _
                                                                                            pnlA04AccountLedger.MouseHover, _
                                                                                            pnlCreateCustomer.MouseHover, _
                                                                                            pnlCustomerOpeningBal.MouseHover, _
                                                                                            pnlCustomerReceipt.MouseHover, _
                                                                                            pnlA03CustomerLedger.MouseHover, _
                                                                                            pnlPOSClosing.MouseHover, _
                                                                                            pnlShopClosing.MouseHover, _
                                                                                            pnlE17ArticleMovRpt.MouseHover, _
                                                                                            pnlSupplierOpeningBal.MouseHover

        Me.Cursor = Cursors.Hand

    End Sub

    ''' <summary>
    ''' Despite its name, this handler serves every panel, pnlClose included, and undoes the
    ''' form-wide hand cursor set on hover. A panel added to the hover list but not to this one
    ''' would leave the hand cursor over the whole form after the pointer moves off it.
    ''' </summary>
    Private Sub pnlClose_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlProductBarcodes.MouseLeave, _
                                                                                                 pnlClose.MouseLeave, _
                                                                                                 pnlReorderLevel.MouseLeave, _
                                                                                                 pnlStockAudit.MouseLeave, _
                                                                                                 pnlA04AccountLedger.MouseLeave, _
                                                                                                 pnlCreateCustomer.MouseLeave, _
                                                                                                 pnlCustomerOpeningBal.MouseLeave, _
                                                                                                 pnlCustomerReceipt.MouseLeave, _
                                                                                                 pnlA03CustomerLedger.MouseLeave, _
                                                                                                 pnlDefProduct.MouseLeave, _
                                                                                                 pnlDefAcctHeads.MouseLeave, _
                                                                                                 pnlAcctTransactions.MouseLeave, _
                                                                                                 pnlPOSClosing.MouseLeave, _
                                                                                                 pnlShopClosing.MouseLeave, _
                                                                                                 pnlDefSupplier.MouseLeave, _
                                                                                                 pnlSupplierPayments.MouseLeave, _
                                                                                                 pnlA06ShopExpRpt.MouseLeave, _
                                                                                                 pnlPO.MouseLeave, _
                                                                                                 pnlGRN.MouseLeave, _
                                                                                                 pnlC11ShopSalesRpt.MouseLeave, _
                                                                                                 pnlD26InvSnapshotRpt.MouseLeave, _
                                                                                                 pnlB11BinCardRpt.MouseLeave, _
                                                                                                 pnlIncomeStmtRpt.MouseLeave, _
                                                                                                 pnlC31DayWiseSalesRpt.MouseLeave, _
                                                                                                 pnlC22SalesStockRpt.MouseLeave, _
                                                                                                 pnlD07ShopInvRpt.MouseLeave, _
                                                                                                 pnlF02GRNInvoiceWise.MouseLeave, _
                                                                                                 pnlF04GRNDateWise.MouseLeave, _
                                                                                                 pnlSalesNReturn.MouseLeave, _
                                                                                                 pnlE06DayWiseMovRpt.MouseLeave, _
                                                                                                 pnlE17ArticleMovRpt.MouseLeave, _
                                                                                                 pnlSupplierOpeningBal.MouseLeave


        ' Sets Arrow outright instead of restoring a saved cursor, so any other cursor the form
        ' had before the hover is not brought back.
        Me.Cursor = Cursors.Arrow

    End Sub

#End Region


End Class
