' Backs a till screen that records a sale without taking payment. FillModel copies the header
' controls and the sale items grid into a new SaleAndReturn in mobjModel, with customer, discount
' and payment fields zeroed. Save, Update and Delete validate the screen and pass that model to
' NonPaymentTillDAL.Add with a different EnumActions value, so FillModel must have run before they
' reach that call. ShowSalesMasterInfo puts a saved sale into the controls and sets mintPkId,
' which GetSaleItems reads to choose between an empty items table and one loaded from the
' database. GetNetTotalValue then writes the summed total into txtNetTotal, which FillModel later
' reads back as the gross and net totals.
Imports System.Data.SqlClient
Imports Utility.ModuleUtility
Imports Utility.Utility
Imports Utility.DatabaseHelper
Imports System.IO
Imports Model

Partial Public Class frmNonPaymentTill
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Variable Declarations and Enumerations"

    ''' <summary>
    ''' The columns of the sale items grid, in the order GetSaleItems builds them. The till has no
    ''' customer discount, so the customer-discounted total is the line total.
    ''' </summary>
    Private Enum EnumGridSaleItems
        SrNo = 0
        SaleLineItemID = 1
        DiscountID = 2
        ProductItemID = 3
        ProductCode = 4
        ProductName = 5
        BatchNo = 6
        ConUnit = 7
        ConversionFactor = 8
        UnitRate = 9
        VAT = 10
        Qty = 11
        UnitDiscount = 12
        TotalDiscount = 13
        Total = 14
        CustomerDiscountedTotal = 14
        ''' <summary>
        ''' These values must match the column order built in GetSaleItems, because FillModel reads
        ''' rows by position and GetNetTotalValue reads grid columns by these values.
        ''' </summary>
        DeleteButton = 15
        AvgCost = 16
        LineItem = 17
        CustDisc = 18
        ''' <summary>
        ''' This last column is a computed expression column, so it always reflects the current
        ''' Unit, Con_Factor, VAT and Qty of its row.
        ''' </summary>
        VatValue = 19
    End Enum

    ''' <summary>TouchScreenButton setting: 10 lays the touch buttons out wide, for a mobile unit.</summary>
    Private Enum TouchMode
        Unit_Sale_Mobile = 10
    End Enum

#End Region

#Region "General Functions"

    ''' <summary>
    ''' Builds a new mobjModel on every call, so nothing from an earlier model is carried over.
    ''' UpdateData runs first so that a cell still being edited is committed to the DataTable before
    ''' it is read.
    ''' </summary>
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel
        Try

            grdSaleReturn.UpdateData()

            'Filling Master class of Sales
            mobjModel = New SaleAndReturn

            With mobjModel

                Dim sDateTime As DateTime = DAL.CBOCollectionDAL.GetServerDateTime

                .SaleID = mintPkId
                .POSInvoiceNo = txtPOSInvoiceNo.Text
                .Shop.ShopID = gObjUserInfo.ShopInfo.ShopID
                ' Takes the date from the date picker and the time of day from the server clock.
                ' For example, a server time of 14:07:09 appends " 02:07:09 PM" to the picked
                ' date, and the combined text is then parsed back into a DateTime.
                .SaleDateTime = CType(dtSaleDate.Value.Date & " " & Format(sDateTime, "hh:mm:ss tt"), DateTime)
                .Customer.MemberID = 0
                .Customer.MemberName = ""
                ' The text box holds a formatted number such as "1,234.50", so the commas are
                ' removed before conversion. Gross and net get the same value because this till
                ' applies no discounts or VAT at the header level.
                .GrossTotal = CDbl(txtNetTotal.Text.Replace(",", ""))
                .CustomerDiscount = 0
                .MarketingDiscount = 0
                .AdjustmentAmount = 0
                .VATAmount = 0
                .CreditCard.CreditCardID = 0
                .NetTotal = CDbl(txtNetTotal.Text.Replace(",", ""))
                .UserInfo.UserID = gObjUserInfo.UserID
                .UserInfo.POSCode = gObjUserInfo.POSCode
                .HoldingSaleID = mintPkHoldingId
                .AllowCutPieceDiscount = chkCPDiscount.Checked
                .Employee.ShopEmployeeID = CType(txtEmployeeCode.EmployeeID, Integer)
                .TransactionType = EnumSaleTransactionType.Cash
                .CreditCardAmount = 0
                .BalanceAmount = 0
                .CashAmount = 0
                .Comments = txtComments.Text
                .ActivityLog.LogGroup = "Shop Activities"
                .ActivityLog.ScreenTitle = "Sales and Return"
                .ActivityLog.UserID = gObjUserInfo.UserID
                .ActivityLog.ShopID = gObjUserInfo.ShopInfo.ShopID
                .CustomerShopID = 0
                .NoOfCopies = Val(txtNoofCopies.Text.Trim)

                Dim objRow As DataRow
                Dim objSaleItem As SaleAndReturnItems
                Dim decUnitPrice As Double
                Dim decQty As Double
                Dim decAllowDiscount As Double

                Dim objSaleItems As DataTable = CType(grdSaleReturn.DataSource, DataTable)

                ' AcceptChanges removes rows that are marked as deleted from the Rows collection.
                ' Without it, reading a field of a deleted row in the loop below would throw.
                objSaleItems.AcceptChanges()

                For Each objRow In objSaleItems.Rows

                    ' A "Single" unit, or a row with no conversion factor, is sent as it stands.
                    ' Any other row is a pack and is converted to single units.
                    If (objRow(7).ToString() = "Single" Or Val(objRow(8)) = 0) Then
                        decUnitPrice = CDbl(objRow(9))
                        decQty = Math.Round(Val(objRow(11).ToString.Replace(",", "")), gintQtyRound)
                    Else
                        If Val(objRow(8)) <> 0 Then
                            ' For a pack, the rate is divided and the quantity multiplied by the
                            ' factor. For example, a pack of 12 at a rate of 60 with Qty 2 is sent
                            ' as 24 units at 5 each.
                            decUnitPrice = Math.Round(Val(CDbl(objRow(9).ToString.Replace(",", "")) / CDbl(objRow(8).ToString.Replace(",", ""))), gintAmountRound)
                        End If
                        If Val(objRow(8)) <> 0 Then
                            decQty = Math.Round(Val(CDbl(objRow(11).ToString.Replace(",", "")) * CDbl(objRow(8).ToString.Replace(",", ""))), gintQtyRound)
                        End If
                    End If

                    ' When prices already include VAT, the unit price is sent unchanged. Otherwise
                    ' the row's VAT column, rounded to gintAmountRound places, is added to it.
                    If CBool(GetSystemConfigurationValue("isEnablePriceIncludesVAT")) Then
                        decAllowDiscount = decUnitPrice
                    Else
                        decAllowDiscount = decUnitPrice + Math.Round(objRow(EnumGridSaleItems.VAT), gintAmountRound)
                    End If


                    ' Concatenating with "" turns a null Sale Line Item ID or Discount ID into an
                    ' empty string, and Val gives 0 for it, so new rows go out with ID 0.
                    objSaleItem = New SaleAndReturnItems(Val("" & objRow(1)), CInt(objRow(3)), decQty, decAllowDiscount, 0)
                    Dim decLineItem As Double = 0
                    With objSaleItem
                        decLineItem = 0
                        .ProductUnitDiscount = Math.Round(objRow(EnumGridSaleItems.UnitDiscount), gintAmountRound)
                        .VATValue = Math.Round(objRow(EnumGridSaleItems.VAT), gintAmountRound)
                        .ProductDiscountID = Val("" & objRow(2))
                        .ProductBatchNo = objRow(6).ToString()
                        .CustomerDiscountPerUnit = 0
                        .MarketingDiscountOnProduct = 0
                        .AdjustmentOnProduct = 0
                        If (objRow(7).ToString() = "Single" Or Val(objRow(8)) = 0) Then
                            .Con_Factor = 0
                        Else
                            .Con_Factor = CDbl(objRow(8).ToString())
                            ' A pack's unit discount is likewise spread over its units. For
                            ' example, a discount of 6 on a pack of 12 becomes 0.5 per unit.
                            .ProductUnitDiscount = Math.Round(Val(objRow(12) / objRow(8)), gintAmountRound)
                        End If
                    End With
                    ' Rows whose converted quantity is zero after rounding to gintQtyRound places
                    ' are left out of the sale.
                    If objSaleItem.Qty <> 0 Then
                        .ListOfSaleItems.Add(objSaleItem)

                    End If
                Next
            End With

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' This function will validate the data on the screen. It will also save 
    ''' the data in the database in either insert or update mode.
    ''' </summary>
    ''' <param name="Condition">Default blank value to be passed for successful execution</param>
    ''' <returns>Boolean value indicating the success/failure status of the transaction</returns>
    ''' <remarks>
    ''' This function calls the Fill Model function in order to fill the model from the 
    ''' screen data and then update/add the record of the calling class' model. Calls 
    ''' function from DB class sendings values of the calling class' model.
    ''' </remarks>
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        ' Validates in Add mode. Only an empty Condition goes on to save; any other Condition
        ' value ends without a Return, so the function returns False.
        Try
            If IsValidate(EnumDataMode.Add, "") = True Then

                If Condition = "" Then
                    Dim eResult As DialogResult = Windows.Forms.DialogResult.Yes
                    Dim EnablePrintPreviewInvoice As Boolean = False
                    ' The prompt appears only when the ShowSaveConfirmMessage setting reads TRUE
                    ' in any letter case. Otherwise eResult stays Yes and the save goes ahead
                    ' without asking.
                    If GetSystemConfigurationValue("ShowSaveConfirmMessage").ToString().ToUpper() = "TRUE" Then
                        eResult = ShowConfirmationMessage(GetMessageString("gstrMsgSave"), Windows.Forms.MessageBoxDefaultButton.Button1)
                    End If


                    If eResult = Windows.Forms.DialogResult.Yes Then

                        Dim strMessage As String = ""
                        ' The DAL receives mobjModel as FillModel last built it. strMessage is
                        ' filled by the DAL and shown whether the call succeeds or fails.
                        If New DAL.NonPaymentTillDAL().Add(mobjModel, EnumActions.Save, strMessage) = True Then

                            ' Printing has its own Try block, so a report error is shown but does
                            ' not undo or hide a save that has already succeeded. The method still
                            ' resets the screen and returns True.
                            Try
                                If chkPrintInvoice.Checked Then
                                    ' This setting is compared with "True" exactly, so a value in
                                    ' other letter case skips printing.
                                    If GetSystemConfigurationValue("EnableSQLServer2005Reporting") = "True" Then

                                        ' An empty or null preview setting counts as False. With
                                        ' preview off, Print is set so that the report prints
                                        ' directly instead of waiting in the viewer.
                                        If (IsDBNull(GetSystemConfigurationValue("EnablePrintPreviewInvoice")) Or GetSystemConfigurationValue("EnablePrintPreviewInvoice") = "") Then
                                            EnablePrintPreviewInvoice = False
                                        Else
                                            EnablePrintPreviewInvoice = CType(GetSystemConfigurationValue("EnablePrintPreviewInvoice"), Boolean)
                                        End If
                                        Dim rptObj As New ReportViewerFor2005
                                        rptObj.InvoiceId = mobjModel.SaleID
                                        rptObj.ShopId = gObjUserInfo.ShopInfo.ShopID
                                        rptObj.InvoiceType = "NPBill"
                                        rptObj.Copies = Val(txtNoofCopies.Text.ToString)

                                        If Not EnablePrintPreviewInvoice Then
                                            rptObj.Print = True
                                        End If

                                        rptObj.ShowDialog()
                                        rptObj.InvoiceType = ""
                                        rptObj.HideDetail = False
                                        rptObj.Dispose()
                                    End If
                                End If
                            Catch ex As Exception
                                ShowErrorMessage(ex.Message)
                            End Try

                            ' After a successful save, the list bound to GridEX1 is cleared, and
                            ' the held sales are reloaded with the "For Holding" condition before
                            ' the controls are reset.
                            mobjDTSales = Nothing
                            GridEX1.DataSource = mobjDTSales
                            GridEX1.Refresh()
                            GetAllRecords("For Holding")
                            If strMessage.Trim.Length > 0 Then
                                ShowInformationMessage(strMessage)

                            End If
                            ReSetControls("")
                            Return True
                        Else
                            If strMessage.Trim.Length > 0 Then
                                ShowInformationMessage(strMessage)
                            End If
                        End If
                    Else
                        ' When the user declines the save, Add-mode security is applied again so
                        ' the screen stays ready for input.
                        ApplySecurity(EnumDataMode.Add, "")
                    End If

                End If
            Else
                ApplySecurity(EnumDataMode.Add, "")
            End If

        Catch ex As Exception

            ' A duplicate-name error is only shown, so the function returns False. Any other
            ' exception is rethrown after focus returns to the product code box.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                txtProductCode.Focus()
            Else
                txtProductCode.Focus()
                Throw ex
            End If
        End Try

    End Function

    ''' <summary>
    ''' This function will validate the data on the screen. It will also save 
    ''' the data in the database in either insert or update mode.
    ''' </summary>
    ''' <param name="Condition">Default blank value to be passed for successful execution</param>
    ''' <returns>Boolean value indicating the success/failure status of the transaction</returns>
    ''' <remarks>
    ''' This function calls the Fill Model function in order to fill the model from the 
    ''' screen data and then update/add the record of the calling class' model. Calls 
    ''' function from DB class sendings values of the calling class' model.
    ''' </remarks>
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update
        Try

            ' Update validates in Browse mode with its own back-end condition. Unlike Save, its
            ' confirmation is governed by the global flag gblnShowSaveConfirmationMessages rather
            ' than a configuration key.
            If IsValidate(EnumDataMode.Browse, "BackEndUpdateValidation") = True Then

                If Condition = "" Then

                    Dim eResult As DialogResult = Windows.Forms.DialogResult.Yes

                    If gblnShowSaveConfirmationMessages Then
                        eResult = ShowConfirmationMessage(GetMessageString("gstrMsgUpdate"), Windows.Forms.MessageBoxDefaultButton.Button1)
                    End If

                    If eResult = Windows.Forms.DialogResult.Yes Then

                        Dim strMessage As String = ""


                        ' The same DAL Add method is used, and EnumActions.Update tells it to
                        ' change the stored sale. No invoice is printed and the held sales are not
                        ' reloaded here.
                        If New DAL.NonPaymentTillDAL().Add(mobjModel, EnumActions.Update, strMessage) = True Then

                            mobjDTSales = Nothing
                            GridEX1.DataSource = mobjDTSales
                            GridEX1.Refresh()
                            If strMessage.Trim.Length > 0 Then

                                ShowInformationMessage(strMessage)
                            End If
                            ReSetControls("")
                            Return True
                        Else
                            If strMessage.Trim.Length > 0 Then
                                ShowInformationMessage(strMessage)
                            End If

                        End If
                    Else
                        ' Declining, or failing validation, returns the screen to Browse-mode
                        ' security.
                        ApplySecurity(EnumDataMode.Browse, "")
                    End If
                End If

            Else
                ApplySecurity(EnumDataMode.Browse, "")
            End If

        Catch ex As Exception
            ' Error handling is the same as in Save: a duplicate-name message is shown and
            ' swallowed, and other exceptions are rethrown.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then
                ShowErrorMessage(ex.Message)
                txtProductCode.Focus()
            Else
                txtProductCode.Focus()
                Throw ex
            End If
        End Try
    End Function

    ''' <summary>
    ''' This function deletes the selected record from the database. 
    ''' </summary>
    ''' <param name="Condition">Default blank value to be passed for successful execution</param>
    ''' <returns>Boolean value indicating the success/failure status of the transaction</returns>
    ''' <remarks>
    ''' Populating the Message Box with the string containing messages from the Language file 
    ''' and accordingly deleting the corresponding record from the database.
    ''' </remarks>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete
        Try

            ' Delete validates in Browse mode with its own back-end condition.
            If Me.IsValidate(EnumDataMode.Browse, "BackEndDeleteValidation") = True Then

                If Condition = "" Then

                    Dim eResult As DialogResult = Windows.Forms.DialogResult.Yes

                    If gblnShowSaveConfirmationMessages Then
                        ' Passes Button2 as the default button, where Save and Update pass
                        ' Button1.
                        eResult = ShowConfirmationMessage(GetMessageString("gstrMsgDelete"), Windows.Forms.MessageBoxDefaultButton.Button2)
                    End If

                    If eResult = Windows.Forms.DialogResult.Yes Then

                        Dim strMessage As String = ""
                        ' The deletion also goes through NonPaymentTillDAL.Add, with
                        ' EnumActions.Delete.
                        If New DAL.NonPaymentTillDAL().Add(mobjModel, EnumActions.Delete, strMessage) = True Then

                            mobjDTSales = Nothing
                            GridEX1.DataSource = mobjDTSales
                            GridEX1.Refresh()
                            If strMessage.Trim.Length > 0 Then

                                ShowInformationMessage(strMessage)
                            End If
                            ReSetControls("")
                            Return True
                        Else
                            If strMessage.Trim.Length > 0 Then

                                ShowInformationMessage(strMessage)
                            End If
                        End If
                    Else

                        ApplySecurity(EnumDataMode.Browse, "")
                    End If
                End If
            Else
                ApplySecurity(EnumDataMode.Browse, "")
            End If

        Catch ex As Exception
            ' Handles exceptions the same way as Save and Update.
            If ex.Message = GetMessageString("gstrMsgDuplicateName") Then

                ShowErrorMessage(ex.Message)
                txtProductCode.Focus()
            Else
                txtProductCode.Focus()
                Throw ex
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sums the grid columns and writes the results into the grid's total row and into txtNetTotal.
    ''' The Double it returns is always 0, so callers use txtNetTotal instead of the return value.
    ''' </summary>
    Private Function GetNetTotalValue() As Double

        grdSaleReturn.UpdateData()
        Dim decNetTotal As Double = 0
        Dim decTotalAmount As Double = 0
        Dim decTotalQty As Double = 0

        decTotalAmount = 0


        If grdSaleReturn.RowCount > 0 Then
            decTotalQty = Math.Round(Val(grdSaleReturn.GetTotal(grdSaleReturn.RootTable.Columns(EnumGridSaleItems.Qty), Janus.Windows.GridEX.AggregateFunction.Sum)), gintQtyRound)
            decTotalAmount = Math.Round(Val(grdSaleReturn.GetTotal(grdSaleReturn.RootTable.Columns(EnumGridSaleItems.Total), Janus.Windows.GridEX.AggregateFunction.Sum)), gintAmountRound)
            ' CustomerDiscountedTotal and Total are the same column, 14, so decNetTotal always
            ' equals decTotalAmount.
            decNetTotal = Math.Round(Val(grdSaleReturn.GetTotal(grdSaleReturn.RootTable.Columns(EnumGridSaleItems.CustomerDiscountedTotal), Janus.Windows.GridEX.AggregateFunction.Sum)), gintAmountRound)
            ' The format keeps as many decimals as the rounding setting. For example, with
            ' gintQtyRound = 2 the pattern is "###,###,##0.00", and 1234.5 shows as "1,234.50".
            grdSaleReturn.GetTotalRow.Cells(EnumGridSaleItems.Qty).Text = Format(Math.Round(decTotalQty, gintQtyRound), IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintQtyRound)))
            grdSaleReturn.GetTotalRow.Cells(EnumGridSaleItems.Total).Text = Format(Math.Round(decTotalAmount, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
            grdSaleReturn.GetTotalRow.Cells(EnumGridSaleItems.CustomerDiscountedTotal).Text = Format(Math.Round(decNetTotal, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
        End If

        ' An empty grid skips the block above, so txtNetTotal shows zero in the same format, such
        ' as "0.00".
        txtNetTotal.Text = Format(Math.Round(decNetTotal, gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))

        Return Nothing

    End Function

    ''' <summary>
    ''' Does nothing when the row is Nothing. A non-empty Condition leaves the invoice number text
    ''' box unchanged but still loads every other field.
    ''' </summary>
    Private Sub ShowSalesMasterInfo(ByRef objSaleInfoRow As DataRow, Optional ByVal Condition As String = "")

        Try
            If IsNothing(objSaleInfoRow) = False Then
                If Condition = "" Then
                    txtPOSInvoiceNo.Text = objSaleInfoRow("Invoice #")
                End If
                ' mintPkId must be set before GetSaleItems is called, because that method uses it
                ' to decide whether to load items from the database.
                mintPkId = CInt(objSaleInfoRow("Invoice #"))
                ' The date picker gets only the date part, while the time picker gets the full
                ' sale date and time.
                dtSaleDate.Value = CDate(objSaleInfoRow("Sale Date")).Date
                dtSaleTime.Value = CDate(objSaleInfoRow("Sale Date"))
                txtEmployeeCode.Text = "" & objSaleInfoRow("Sale Person Code")
                txtEmployeeName.Text = "" & objSaleInfoRow("Sale Person Name")
                txtEmployeeCode.Text = "" & objSaleInfoRow("Sale Person Code")
                txtEmployeeName.Text = "" & objSaleInfoRow("Sale Person Name")
                txtEmployeeCode.EmployeeID = Val("" & objSaleInfoRow("Sale Person ID"))
                txtEmployeeCode.EmployeeName = "" & objSaleInfoRow("Sale Person Name")
                txtNetTotal.Text = Format(Math.Round(Val("" & objSaleInfoRow("Net Total")), gintAmountRound), IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0"c, gintAmountRound)))
                txtComments.Text = "" & objSaleInfoRow("Comments")
                ' An empty Invoice Type leaves the cut-piece discount box unchecked. Any other
                ' value is converted to Boolean when it is assigned.
                chkCPDiscount.Checked = IIf("" & objSaleInfoRow("Invoice Type").ToString() = "", False, objSaleInfoRow("Invoice Type"))

                GetSaleItems(Condition)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Clears the grid first and then rebinds it to mobjDTSaleItems, so the grid always shows that
    ''' table.
    ''' </summary>
    Private Sub GetSaleItems(Optional ByVal Condition As String = "")

        Try

            grdSaleReturn.DataSource = Nothing
            grdSaleReturn.RetrieveStructure()


            ' A mintPkId of 0 means a new sale, so an empty table is built with its columns in
            ' EnumGridSaleItems order. A negative mintPkId matches neither branch and leaves the
            ' grid unbound.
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
                mobjDTSaleItems.Columns.Add("Qty", Type.GetType("System.Double"), "")
                mobjDTSaleItems.Columns.Add("Unit Discount", Type.GetType("System.Double"), "")
                mobjDTSaleItems.Columns.Add("Discount", Type.GetType("System.Double"), "")
                mobjDTSaleItems.Columns.Add("Total", Type.GetType("System.Double"), "")
                mobjDTSaleItems.Columns.Add("Delete", Type.GetType("System.String"), "")
                mobjDTSaleItems.Columns.Add("AvgCost", GetType(Double), "")
                mobjDTSaleItems.Columns.Add("Line Item", GetType(Double), "")
                mobjDTSaleItems.Columns.Add("Customer Disc", GetType(Double), "")
                ' VatValue is VAT times Qty, and also times Con_Factor for a Pack with a positive
                ' factor. For example, VAT 0.5, Qty 2 and a Pack factor of 12 give 12.
                mobjDTSaleItems.Columns.Add("VatValue", GetType(Double), "iif([Unit] ='Pack',iif([Con_Factor] > 0 ,[VAT]*[QTY]*[Con_Factor],[VAT]*[QTY]),[VAT]*[QTY])")

                grdSaleReturn.DataSource = mobjDTSaleItems
                grdSaleReturn.RetrieveStructure()


            ElseIf mintPkId > 0 Then
                ' With an empty Condition, the items are fetched from the database and a copy is
                ' kept in mobjDTSaleItemsCopy. Any other Condition reuses the table already in
                ' mobjDTSaleItems.
                If Condition = "" Then
                    mobjDTSaleItems = DAL.NonPaymentTillDAL.GetSaleItems(gObjUserInfo.ShopInfo.ShopID, mintPkId)
                    mobjDTSaleItemsCopy = mobjDTSaleItems.Copy
                End If
                ' Adds the same computed VatValue column to the loaded table.
                mobjDTSaleItems.Columns.Add("VatValue", GetType(Double), "iif([Unit] ='Pack',iif([Con_Factor] > 0 ,[VAT]*[QTY]*[Con_Factor],[VAT]*[QTY]),[VAT]*[QTY])")
                grdSaleReturn.ClearStructure()

                grdSaleReturn.DataSource = mobjDTSaleItems

                grdSaleReturn.RetrieveStructure()
                ' Moves to the last row so the most recently added item is current.
                grdSaleReturn.MoveLast()


                ' The loader link is shown only when its Tag holds "TRUE" in any letter case.
                lnkLoader.Visible = IIf(lnkLoader.Tag.ToString.ToUpper = "TRUE", True, False)

                lnkSaveGridStructure.Visible = True
                btnTouchScreen.Visible = True
            End If


            ' Grid settings are applied before the totals are recalculated, so txtNetTotal matches
            ' the newly bound table.
            ApplyGridSettings("")
            GetNetTotalValue()

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#End Region

End Class
