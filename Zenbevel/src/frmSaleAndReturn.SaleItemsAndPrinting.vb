' Builds and binds the sale-line grid table with computed VAT and customer-discount expression
' columns, and reacts to customer selection by setting the credit/cash options and the credit
' figures. It also checks manual adjustments against a configured limit, sends an invoice to the
' printer or report viewer path chosen by configuration, releases customer-display hardware when
' the form is disposed, and maps keyboard shortcuts onto the form's buttons and dialogs.
' mobjDTSaleItems, mintPkId and mintPkHoldingId are shared form state: GetSaleItems replaces the
' bound table and then must run ApplyGridSettings and GetNetTotalValue so that the grid and the
' totals follow the new rows.
#Region "Imports"
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Collections
Imports Utility.Utility
Imports Utility.ModuleFunctions
Imports Utility.ModuleObjects
Imports DAL.SaleAndReturnDAL
Imports Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Object
Imports System.Drawing
Imports Microsoft.PointOfService
Imports System.Data.Common
Imports Janus.Windows.GridEX
#End Region

Partial Public Class frmSaleAndReturn
    Inherits System.Windows.Forms.Form
    Implements IGeneral


#Region " Windows Code "
#End Region

#Region " Windows Form Designer generated code "

#End Region

#Region "Data Members"

#End Region

#Region "Events Handler"

    ' Include Price / Adjustment Discount
    Private Sub GetSaleItems(Optional ByVal Condition As String = "")
        ' The VAT formula is built as a DataColumn expression string before any table exists.
        ' strUDiscount collects the discount columns that the VAT-inclusion flags select: unit,
        ' customer and marketing discounts are subtracted, and the adjustment value is added.
        Try
            Dim vatValueCalc As String = String.Empty
            Dim vatColAs As String = String.Empty
            Dim TotalColA As String = String.Empty
            Dim TotalColB As String = String.Empty
            Dim vatValueCalcCol As String = String.Empty
            Dim strUDiscount As String = String.Empty

            ' For VAT-inclusive prices with DiscountFromTagPrice, VAT is rescaled by the
            ' VAT-to-rate share of the discounted price. Example with only the unit-discount flag:
            ' Rate 110, VAT 10, Unit Discount 11 gives TotalColA 110-11 = 99 and TotalColB
            ' ((10/110)*100)/100*99 = 9. Without DiscountFromTagPrice, VAT is removed from Rate
            ' first and VatRatio is applied: Rate 115, Vat 15, VatRatio 15 gives (15/100)*100 =
            ' 15.
            If PriceIncludeVat Then
                vatColAs = "[VAT]"
                vatValueCalcCol = "[Vat]"

                If VatIncludingUnitDiscount Then
                    strUDiscount = " - [Unit Discount]"
                End If

                If VatIncludingCustomerDiscount Then
                    strUDiscount += " - [Customer Disc]"
                End If

                If VatIncludingAdjustmentDiscount Then
                    strUDiscount += " + [AdjValue]"
                End If

                If VatIncludingMarketingDiscount Then
                    strUDiscount += " - [MarketDiscValue]"
                End If

                If DiscountFromTagPrice Then
                    TotalColA = "[Rate]" & strUDiscount
                    TotalColB = "((([VAT]/[Rate]) * 100)/100)*( " & TotalColA & " )"
                Else
                    TotalColA = "[Rate]-[Vat]" & strUDiscount
                    TotalColB = "(([VatRatio])/100)*( " & TotalColA & " )"
                End If

                ' The Rate=0 test comes first because TotalColB divides by [Rate]. Lines with a
                ' positive Sale Line Item ID keep their stored VAT. Only VatType 'Percentage' is
                ' recalculated, and any other type uses the Vat column unchanged.
                vatValueCalc = "iif([Rate]=0,0,iif([Sale Line Item ID]>0," & vatColAs & ",iif([VatType]='Percentage'," & TotalColB & "," & vatValueCalcCol & ")))"
            Else
                vatColAs = "[VAT]"
                vatValueCalcCol = "[Vat]"
                If VatIncludingUnitDiscount Then
                    strUDiscount = " - [Unit Discount]"
                End If

                If VatIncludingCustomerDiscount Then
                    strUDiscount += " - [Customer Disc]"
                End If

                If VatIncludingAdjustmentDiscount Then
                    strUDiscount += " + [AdjValue]"
                End If

                If VatIncludingMarketingDiscount Then
                    strUDiscount += " - [MarketDiscValue]"
                End If

                TotalColA = "[Rate]" & strUDiscount
                TotalColB = "(([VatRatio])/100)*( " & TotalColA & " )"

                ' For exclusive prices the formula never divides by Rate, so it has no zero-rate
                ' guard. Example with the unit-discount flag: Rate 100, Unit Discount 10, VatRatio
                ' 15 gives (15/100)*(100-10) = 13.5.
                vatValueCalc = "iif([Sale Line Item ID]>0," & vatColAs & ",iif([VatType]='Percentage'," & TotalColB & "," & vatValueCalcCol & "))"
            End If

            ' The grid is unbound from the old table before a different table is built or loaded,
            ' so it never shows a half-built schema.
            grdSaleReturn.DataSource = Nothing
            grdSaleReturn.RetrieveStructure()

            ' A zero key means a new sale, so the schema is built here with no rows. In this
            ' column order, position 13 is Qty.
            If mintPkId = 0 Then
                mobjDTSaleItems = Nothing
                mobjDTSaleItems = New DataTable
                mobjDTSaleItems.Columns.Add("Sr#", Type.GetType("System.Double"), "")
                mobjDTSaleItems.Columns.Add("Sale Line Item ID", Type.GetType("System.Double"), "")
                mobjDTSaleItems.Columns.Add("Discount ID", Type.GetType("System.Double"), "")
                mobjDTSaleItems.Columns.Add("Product Item ID", Type.GetType("System.Double"), "")
                mobjDTSaleItems.Columns.Add("Product Code", Type.GetType("System.String"), "")
                mobjDTSaleItems.Columns.Add("Product Name", Type.GetType("System.String"), "")
                mobjDTSaleItems.Columns.Add("Batch No", Type.GetType("System.String"), "")
                mobjDTSaleItems.Columns.Add("Unit", Type.GetType("System.String"), "")
                mobjDTSaleItems.Columns.Add("Con_Factor", Type.GetType("System.Double"), "")
                mobjDTSaleItems.Columns.Add("Rate", Type.GetType("System.Double"), "")
                mobjDTSaleItems.Columns.Add("VAT", Type.GetType("System.Double"), "")
                mobjDTSaleItems.Columns.Add("VatType", Type.GetType("System.String"), "")
                mobjDTSaleItems.Columns.Add("VatRatio", Type.GetType("System.Double"), "")
                mobjDTSaleItems.Columns.Add("Qty", Type.GetType("System.Double"), "")
                mobjDTSaleItems.Columns.Add("Unit Discount", Type.GetType("System.Double"), "")
                mobjDTSaleItems.Columns.Add("Discount", Type.GetType("System.Double"), "")
                mobjDTSaleItems.Columns.Add("Total", Type.GetType("System.Double"), "")
                mobjDTSaleItems.Columns.Add("Delete", Type.GetType("System.String"), "")
                mobjDTSaleItems.Columns.Add("AvgCost", GetType(Double), "")
                mobjDTSaleItems.Columns.Add("Line Item", GetType(Double), "")
                mobjDTSaleItems.Columns.Add("Customer Disc", GetType(Double), "")
                mobjDTSaleItems.Columns.Add("AdjValue", GetType(Double), "")
                mobjDTSaleItems.Columns.Add("MarketDiscValue", GetType(Double), "")
                ' Expression columns must be added after every column they name, because
                ' DataColumnCollection.Add rejects an expression that refers to a missing column.
                mobjDTSaleItems.Columns.Add("VatRate", GetType(Double), vatValueCalc)
                mobjDTSaleItems.Columns.Add("VatValue", GetType(Double))
                ' Customer discount is per unit and is scaled by quantity. For Pack units with a
                ' positive Con_Factor it is also scaled by pack size. Example: Customer Disc 2,
                ' Qty 3, Con_Factor 12 gives 72 for a Pack, and 6 for any other unit.
                mobjDTSaleItems.Columns.Add("Cust Disc Value", GetType(Double), "iif([Unit] ='Pack',iif([Con_Factor] > 0 ,[Customer Disc]*[QTY]*[Con_Factor],[Customer Disc]*[QTY]),[Customer Disc]*[QTY])")
                mobjDTSaleItems.Columns.Add("Total_WO_Vat", GetType(Double), "")
                grdSaleReturn.DataSource = mobjDTSaleItems
                grdSaleReturn.RetrieveStructure()
            ElseIf mintPkId > 0 Then
                If Condition = "" Then
                    mobjDTSaleItems = DAL.SaleAndReturnDAL.GetSaleItems(gObjUserInfo.ShopInfo.ShopID, mintPkId, PriceIncludeVat, False)
                    mobjDTSaleItemsCopy = mobjDTSaleItems.Copy
                ElseIf Condition = "For Holding" Then
                    mintPkId = 0
                    mobjDTSaleItems = DAL.SaleAndReturnDAL.GetSaleHoldingItems(gObjUserInfo.ShopInfo.ShopID, mintPkHoldingId, PriceIncludeVat)
                End If
                ' The loaded tables must not already contain these column names, since Add throws
                ' on a duplicate name. They receive the same computed columns as a new sale, so
                ' both paths expose one schema.
                mobjDTSaleItems.Columns.Add("AdjValue", GetType(Double), "")
                mobjDTSaleItems.Columns.Add("MarketDiscValue", GetType(Double), "")
                mobjDTSaleItems.Columns.Add("VatRate", GetType(Double), vatValueCalc)
                mobjDTSaleItems.Columns.Add("VatValue", GetType(Double))
                mobjDTSaleItems.Columns.Add("Cust Disc Value", GetType(Double), "iif([Unit] ='Pack',iif([Con_Factor] > 0 ,[Customer Disc]*[QTY]*[Con_Factor],[Customer Disc]*[QTY]),[Customer Disc]*[QTY])")
                mobjDTSaleItems.Columns.Add("Total_WO_Vat", GetType(Double), "")
                grdSaleReturn.ClearStructure()
                grdSaleReturn.DataSource = mobjDTSaleItems
                grdSaleReturn.RetrieveStructure()
                grdSaleReturn.MoveLast()
                ' The loader link is shown only when its Tag text is "true" in any letter case.
                lnkLoader.Visible = IIf(lnkLoader.Tag.ToString.ToUpper = "TRUE", True, False)
                lnkSaveGridStructure.Visible = True
                btnTouchScreen.Visible = True
            End If
            ' Grid settings are applied after binding and totals are recomputed from the new
            ' table, so both must follow the table swap.
            ApplyGridSettings()
            GetNetTotalValue()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Opens the customer-display serial port only when it is closed, so repeated calls do nothing.
    ''' The port name is "COM" plus the configured number, for example 3 becomes "COM3". On failure
    ''' a half-opened port is closed before the exception is rethrown.
    ''' </summary>
    Private Sub proConnectDisplay()
        Try
            If Not mscCustomerDisplay.IsOpen Then
                mscCustomerDisplay.PortName = "COM" & mobjConfigVariablesList.Get("DisplayUnitPort").ToString()
                mscCustomerDisplay.Open()
            End If
        Catch ex As Exception
            If mscCustomerDisplay.IsOpen Then
                mscCustomerDisplay.Close()
            End If
            Throw ex
        End Try
    End Sub

    Public Sub proPrintInvoiceSpreadSheet()

    End Sub
    ''' <summary>
    ''' CallOnCustomerSelection is a re-entry guard. It is cleared on entry, so nested calls return
    ''' at once, and the Finally block sets it back even after an error.
    ''' </summary>
    Private Sub OnCustomerSelection()
        Try
            If CallOnCustomerSelection = False Then Return
            CallOnCustomerSelection = False
            If txtCustomer.CustomerID > 0 Then
                txtCustomerName.ReadOnly = True
                txtCustomerName.Text = txtCustomer.CustomerName
                ' Credit is enabled only for credit customers of the current shop. It is
                ' preselected only when the POS invoice number is not positive. Amounts are
                ' rounded to gintAmountRound places and formatted with that many decimals, for
                ' example 2 places turns 1234.5 into "1,234.50".
                If txtCustomer.isCreditAllow Then
                    If txtCustomer.SelectedCustomerShopID = gObjUserInfo.ShopInfo.ShopID Then
                        optCredit.Enabled = True
                        If Not Val(txtPOSInvoiceNo.Text) > 0 Then optCredit.Checked = True
                        txtCreditLimit.Text = Format(Math.Round(Val(txtCustomer.CustomerCreditLimit.ToString().Replace(",", "")), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                        ' Commas are removed from the customer ID before CInt, and the outstanding
                        ' balance for the current shop is read from the data layer.
                        txtCurrentReceivale.Text = Format(Math.Round(Val(DAL.SaleAndReturnDAL.GetCustomerCurrentOutStanding(gObjUserInfo.ShopInfo.ShopID, CInt(txtCustomer.CustomerID.ToString().Replace(",", "")))), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                    Else
                        optCredit.Enabled = False
                        optCash.Checked = True
                        txtCreditLimit.Text = Format(Math.Round(Val(txtCustomer.CustomerCreditLimit.ToString().Replace(",", "")), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                        txtCurrentReceivale.Text = Format(Math.Round(Val(DAL.SaleAndReturnDAL.GetCustomerCurrentOutStanding(gObjUserInfo.ShopInfo.ShopID, CInt(txtCustomer.CustomerID.ToString().Replace(",", "")))), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                    End If
                Else
                    ' Customers without credit get zero limit, zero receivable and zero discount.
                    ' Cash is forced only when credit had been checked.
                    txtCreditLimit.Text = 0
                    txtCurrentReceivale.Text = 0
                    txtCustomerDiscount.Text = Format(Math.Round(CDec(0), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                    optCredit.Enabled = False
                    If optCredit.Checked Then
                        optCash.Checked = True
                    End If
                End If
            Else
                ' With no customer selected, the name box stays editable for free text.
                txtCustomerName.ReadOnly = False
            End If
            ' Totals are recomputed in every branch because the customer fields feed the net
            ' total.
            GetNetTotalValue()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            CallOnCustomerSelection = True
        End Try
    End Sub
    ''' <summary>
    ''' The allowed adjustment is AdjustmentLimit percent of the net gross total, negated and
    ''' rounded to 2 places. It is compared by absolute value, so the sign entered does not matter.
    ''' Example: gross 5,000 with limit 10 allows 500, so an adjustment of -600 is rejected and
    ''' reset to zero. Users with ApplyOpenAdjustment, and users with neither flag, always pass. An
    ''' empty setting gives Val 0, so any nonzero adjustment fails for limited users.
    ''' </summary>
    Private Function isValidAdjustment() As Boolean
        Try
            'Check Limited Adjustment here
            Dim allowLimitOfAjustment As Double = Val(GetSystemConfigurationValue("AdjustmentLimit"))
            Dim valueOfAllowAjustmentDiscount As Double
            valueOfAllowAjustmentDiscount = Math.Round((Val(txtNetGrossTotal.Text.Replace(",", "")) * (allowLimitOfAjustment / 100)) * -1, 2)
            If gObjUserInfo.ApplyOpenAdjustment = True Then
            Else
                If gObjUserInfo.ApplyAdjustment Then
                    If Math.Abs(Val(txtAdjustment.Text.Replace(",", ""))) > Math.Abs(valueOfAllowAjustmentDiscount) Then
                        ShowErrorMessage("Current user is allowed for limited adjustment.")
                        txtAdjustment.Text = Format(Math.Round(CDec(0), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound)))
                        Return False
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Invoices go down one of three routes. An OPOS printer or the small text invoice uses plain
    ''' text from the data layer. SQL Server 2005 reporting shows the SS Invoice viewer or the 2005
    ''' report. Any other case uses the older invoice report or a background print.
    ''' </summary>
    Private Sub PrintInvoice(ByVal SalesId As Integer)
        Try
            If blnOPOSEnabledOposPrinter Or InvoiceName = "Small (3 Inch) text invoice" Then

                'Printing Invoice on small Printer 
                'Get Invoice
                Try
                    Dim strPrice As String = String.Empty
                    Dim objSaleAndReturn As New DAL.SaleAndReturnDAL
                    strInvoice = objSaleAndReturn.GetOposInvoice(gObjUserInfo.ShopInfo.ShopID, SalesId)
                    If blnOPOSEnabledOposPrinter Then
                        ' The OPOS receipt station prints the whole invoice text and then cuts the
                        ' paper. Otherwise the text goes through PrintTextControl, which uses the
                        ' configured printer only when its name is non-empty.
                        OposPrinter.PrintNormal(PrinterStation.Receipt, strPrice.ToString() & strInvoice)
                        OposPrinter.CutPaper(100)
                    Else
                        If Not InvoicePrinter.ToString = String.Empty Then
                            PrintTextControl.PrinterSettings.PrinterName = InvoicePrinter
                        End If
                        AddHandler PrintTextControl.PrintPage, AddressOf TextPrint
                        PrintTextControl.Print()
                    End If
                    ' strInvoice is cleared after printing so the next invoice starts empty.
                    strInvoice = String.Empty
                    Cursor = Cursors.Default
                Catch ex As Exception
                    ' Print errors are reported here and end the method without reaching the outer
                    ' handler.
                    ShowErrorMessage("An error occured while printing" & vbLf & ex.Message)
                    Exit Sub
                End Try
            Else
                ' The invoice type comes from the first page-settings row for this machine name.
                ' It stays empty when the machine has no row.
                Dim itemInvoiceType As String
                Dim objInvoiceSetup As DAL.InvoicePageSettingsDal
                Dim dt As DataTable
                itemInvoiceType = ""
                objInvoiceSetup = New DAL.InvoicePageSettingsDal
                dt = objInvoiceSetup.GetAll(System.Environment.MachineName.ToString).Copy
                If dt.Rows.Count > 0 Then
                    itemInvoiceType = dt.Rows(0).Item("InvoiceType").ToString
                End If

                If GetSystemConfigurationValue("EnableSQLServer2005Reporting") = "True" Then
                    ' An empty or DBNull preview setting counts as False.
                    Dim EnablePrintPreviewInvoice As Boolean = IIf(IsDBNull(GetSystemConfigurationValue("EnablePrintPreviewInvoice")) Or GetSystemConfigurationValue("EnablePrintPreviewInvoice") = "", 0, GetSystemConfigurationValue("EnablePrintPreviewInvoice"))
                    If itemInvoiceType = "SS Invoice" Then
                        Dim objSSInv As New DAL.SaleAndReturnDAL
                        ' The print and export options depend on whether the control list has
                        ' entries for btnPrint and btnExport.
                        objSSInv.GenerateSSInvoice(gObjUserInfo.ShopInfo.ShopID, SalesId, IIf(mobjControlList("btnPrint") Is Nothing, False, True), IIf(mobjControlList("btnExport") Is Nothing, False, True))
                        Dim ObjrptViewer As New rptViewer
                        ObjrptViewer.Text = Me.Text
                        Call ObjrptViewer.Show()
                        Exit Sub
                    Else

                        If itemInvoiceType <> "SS Invoice" Then
                            If EnablePrintPreviewInvoice = False Then
                                ' Without a preview, the sale id is stored in PrintSaleId and the
                                ' work handler is called directly on the calling thread.
                                PrintSaleId = SalesId
                                BW_Crpt2005_DoWork(Me, Nothing)
                            Else
                                Dim obj As New ReportViewerFor2005
                                obj.InvoiceId = SalesId
                                obj.ShopId = gObjUserInfo.ShopInfo.ShopID
                                obj.HideDetail = False
                                ' A summary invoice hides the detail lines. ShowDialog blocks
                                ' until the viewer closes, and the viewer is then reset and
                                ' disposed.
                                If chkSummaryInvoice.Checked = True Then
                                    obj.HideDetail = True
                                End If
                                obj.ShowDialog()
                                obj.InvoiceType = ""
                                obj.HideDetail = False
                                obj.Dispose()
                            End If
                            Exit Sub
                        End If
                    End If
                Else
                    ' The older reporting path uses the same empty-as-False test for the preview
                    ' setting.
                    If IIf(IsDBNull(GetSystemConfigurationValue("EnablePrintPreviewInvoice")) Or GetSystemConfigurationValue("EnablePrintPreviewInvoice") = "", 0, GetSystemConfigurationValue("EnablePrintPreviewInvoice")) Then
                        Dim EnableExportToExcel As Boolean = IIf(mobjControlList("btnExport") Is Nothing, False, True)
                        Dim blnPrintInvoice As Boolean = IIf(mobjControlList("btnPrint") Is Nothing, False, True)
                        Dim objSale As New Model.SaleAndReturn
                        objSale.Shop.ShopID = gObjUserInfo.ShopInfo.ShopID
                        objSale.SaleID = SalesId
                        Try
                            ' If reading the copies field throws, one copy is printed.
                            objSale.NoOfCopies = Val(txtNoofCopies.Text)
                        Catch ex As Exception
                            objSale.NoOfCopies = 1
                        End Try
                        DAL.SaleAndReturnDAL.proPrintInvoiceNew(objSale, blnPrintInvoice, EnableExportToExcel, False)
                        Dim rptViewer As New rptViewer
                        rptViewer.Text = Me.Text
                        rptViewer.Show()

                    Else
                        ' Background printing starts only when the control list has a btnPrint
                        ' entry. A worker that is already busy throws, and the outer handler
                        ' reports that.
                        Dim blnPrintInvoice As Boolean = IIf(mobjControlList("btnPrint") Is Nothing, False, True)
                        If blnPrintInvoice = True Then
                            BackgroundWorker1.RunWorkerAsync()
                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
            ex = Nothing
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Device cleanup runs only when IsCustomerDisplay equals "True". For OPOS, the display is sent
    ''' its closed message and disabled, then the display, drawer and printer are each released and
    ''' closed. Exceptions are swallowed so disposal always completes.
    ''' </summary>
    Private Sub frmSaleAndReturn_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            If Utility.Utility.GetSystemConfigurationValue("IsCustomerDisplay") = True.ToString Then
                If blnOPOSEnabledDisplay Then
                    OPOSDisplay(PoleCustomerDisplay, customerDisplayEvents.CustomerDisplayClosed)
                    If myDisplay.DeviceEnabled Then
                        myDisplay.DeviceEnabled = False
                    End If
                    myDisplay.Release()
                    myDisplay.Close()
                    myDrawer.Release()
                    myDrawer.Close()
                    OposPrinter.Release()
                    OposPrinter.Close()
                Else
                    PolDisplay(PoleCustomerDisplay, customerDisplayEvents.CustomerDisplayClosed)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "frmSaleAndReturn_KeyDown"

    ''' <summary>
    ''' Each shortcut acts only when its button is enabled. Save, update and delete disable their
    ''' button during the call, so a held key cannot start the action again.
    ''' </summary>
    Private Sub frmSaleAndReturn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.Control = True And e.KeyCode = Keys.S Then
                If btnSave.Enabled = True Then
                    btnSave.Enabled = False
                    Save("")
                    btnSave.Enabled = True
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.U Then
                If btnUpdate.Enabled = True Then
                    btnUpdate.Enabled = False
                    Update("")
                    btnUpdate.Enabled = True
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.D Then
                If btnDelete.Enabled = True Then
                    btnDelete.Enabled = False
                    Delete("")
                    btnDelete.Enabled = True
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.N Then
                If btnNew.Enabled = True Then
                    ' With AutoHolding, a sale that has rows while Update is disabled is filled
                    ' into the model and held. A new hold gets an explanatory note added to its
                    ' comments, and an existing hold id is updated. The holding list is reloaded
                    ' and the controls are reset whether or not AutoHolding is on.
                    If GetSystemConfigurationValue("AutoHolding") = "True" Then
                        If btnUpdate.Enabled = False Then
                            If grdSaleReturn.RecordCount > 0 Then
                                FillModel("")
                                Dim objSaleandReturn As New DAL.SaleAndReturnDAL
                                If mintPkHoldingId = 0 Then
                                    str = mobjModel.Comments
                                    str &= " Invoice was automatically held due to 'New' button pressed."
                                    mobjModel.Comments = str
                                    objSaleandReturn.AddToHold(mobjModel, EnumActions.Add)

                                Else
                                    objSaleandReturn.AddToHold(mobjModel, EnumActions.Update)
                                End If

                            End If
                        End If
                    End If
                    GetAllRecords("For Holding")
                    ReSetControls("")
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.E Then
                If btnCancel.Enabled = True Then
                    ' Ctrl+E and Ctrl+X go through btnSave_Click with btnNew or btnExit as the
                    ' sender.
                    btnSave_Click(btnNew, e)
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.X Then
                If btnExit.Enabled = True Then
                    Dim myarge As New System.EventArgs
                    btnSave_Click(btnExit, myarge)
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.L Then
                If btnLastInv.Enabled = True Then
                    Dim myarge As New System.EventArgs
                    btnLastInv_Click(btnLastInv, myarge)
                End If

            ElseIf e.KeyCode = Keys.F9 Then
                ' F9 moves to grid column 13 on the last row.
                grdSaleReturn.Focus()
                grdSaleReturn.Col = 13
                grdSaleReturn.MoveLast()
            ElseIf e.KeyCode = Keys.F1 Then
                txtProductCode.Focus()
                txtProductCode.txtProductCode.SelectAll()
            ElseIf e.KeyCode = Keys.F3 Then
                ' The scan dialog reopens until it sets _KeepHold to False. Each non-empty bill
                ' reference triggers a search for that bill.
                frmScaneBill = New frmCtrlScaneNonPaymentBill
                frmScaneBill._KeepHold = True
                Do
                    frmScaneBill.ShowDialog(Me)
                    If frmScaneBill._BillRefID <> "" Then
                        GetAllRecords("SearchForNonPaymentTillBill")
                    End If
                Loop While frmScaneBill._KeepHold = True

                frmScaneBill = Nothing
            ElseIf e.Control = True And e.KeyCode = Keys.H Then
                If grdSaleReturn.RecordCount > 0 Then
                    ' Ctrl+H reuses the row double-click handler with no event arguments, but only
                    ' when the grid has rows.
                    grdDtlRecords_RowDoubleClick(grdSaleReturn, Nothing)
                End If
            ElseIf pnlNumPad.Visible = True Then
                ' Escape closes the number pad and the notes panel only when the number pad is
                ' visible and no earlier shortcut matched.
                If e.KeyCode = Keys.Escape Then
                    pnlNumPad.Visible = False
                    pnlNotes.Visible = False
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

#End Region
End Class
