Imports Utility.Utility
Imports Model
Imports DAL
Public Class frmShopSalesTaxReport
    Implements IGeneral

#Region "Global Variables of class"
    ''' <summary>
    ''' Filled in Load from GetFormSecurityControls. ApplySecurity treats a missing key as no right
    ''' to that button, so this must be loaded before ApplySecurity runs.
    ''' </summary>
    Private mobjControlList As Collections.Specialized.NameValueCollection 'To store the security of controls
    Private strQry As String = String.Empty
    Private strShopIDs As String = String.Empty
#End Region

#Region "Grid Display Enumeration"
    ''' <summary>
    ''' Enum positions are used as grid column indexes, so this order has to match the column order
    ''' of the bound table. TotalAmount (position 15) is the column added after the DAL call, and
    ''' positions 13 and 14 (TotalValue, SalesTax) feed its expression.
    ''' </summary>
    Public Enum EnumGridShopSalesTax
        Shop
        SaleDate
        Invoice
        SaleQty
        SaleValue
        ReturnQty
        ReturnValue
        Discount
        MemberDiscount
        MktDiscount
        AdjDiscount
        NetDiscount
        TotalQty
        TotalValue
        SalesTax
        TotalAmount
    End Enum
#End Region

#Region "Enum for Tab pages"
    ''' <summary>
    ''' Values double as tab indexes; Result (1) is selected once a report has rows.
    ''' </summary>
    Enum EnumTabPages
        Criteria
        Result
    End Enum
#End Region

#Region "Functions"

    ''' <summary>
    ''' Runs after RetrieveStructure has rebuilt the columns from the new table, since it addresses
    ''' columns by enum position. Quantity columns take gintQtyRound decimals and money columns take
    ''' gintAmountRound. For example, gintAmountRound = 2 gives ###,###,##0.00, and 0 gives
    ''' ###,###,##0 with no decimal point. Errors are shown here rather than thrown.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings
        Try
            '---- Set Grid Formatting ----
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.SaleQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.SaleQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.SaleValue).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.SaleValue).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.ReturnQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.ReturnQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.ReturnValue).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.ReturnValue).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.Discount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.Discount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.MemberDiscount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.MemberDiscount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.MktDiscount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.MktDiscount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.AdjDiscount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.AdjDiscount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.NetDiscount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.NetDiscount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))

            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.TotalQty).FormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.TotalQty).TotalFormatString = IIf(gintQtyRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintQtyRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.TotalValue).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.TotalValue).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.SalesTax).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.SalesTax).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.TotalAmount).FormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.TotalAmount).TotalFormatString = IIf(gintAmountRound = 0, "###,###,##0", "###,###,##0." & New String("0", gintAmountRound))
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.TotalAmount).TextAlignment = Janus.Windows.GridEX.TextAlignment.Far

            ' The invoice column is hidden in day-wise mode and shown otherwise, read from the
            ' option button at formatting time.
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.Invoice).FormatString = ""
            If optDateWise.Checked = True Then
                Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.Invoice).Visible = False
            Else
                Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.Invoice).Visible = True
            End If
            ' Captions are applied after visibility is set. The date format and Sum aggregates
            ' follow, and those sums fill the grid totals that the TotalFormatString values above
            ' format.
            Call ApplyGridCaptions(Me.Name, "grdAllRecords", Me.grdAllRecords, "")
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.SaleDate).FormatString = gstrDisplayDateFormat
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.SaleQty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.SaleValue).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.ReturnQty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.ReturnValue).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.Discount).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.MemberDiscount).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.MktDiscount).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.AdjDiscount).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.NetDiscount).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.TotalQty).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.TotalValue).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.SalesTax).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum
            Me.grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.TotalAmount).AggregateFunction = Janus.Windows.GridEX.AggregateFunction.Sum

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Switches off every record-editing button and the record navigation buttons, leaving the grid
    ''' usable. Export and print stay enabled only when the security list holds an entry for them.
    ''' Errors are rethrown to the caller; in Load that caller shows them.
    ''' </summary>
    Public Sub ApplySecurity(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity
        Try
            btnNew.Enabled = False
            btnSave.Enabled = False
            btnUpdate.Enabled = False
            btnDelete.Enabled = False
            btnCancel.Enabled = False
            SetNavigationButtons(EnumDataMode.[New])
            Me.grdAllRecords.Enabled = True
            If mobjControlList("btnExport") Is Nothing Then
                UiCtrlGridBar1.btnExport.Enabled = False
            End If
            If mobjControlList("btnPrint") Is Nothing Then
                UiCtrlGridBar1.btnPrint.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Empty IGeneral member; as a Function with no assignment it returns False.
    ''' </summary>
    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function
    ''' <summary>
    ''' Only the shop list is configured here; Load configures the product selector just before
    ''' calling this.
    ''' </summary>
    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos
        Try
            Me.lstShopInfo.ConfigureControl()

        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel


    End Sub
    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub
    Public Function IsValidate(Optional ByVal Mode As EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

    End Function
    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub
    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save

    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting


    End Sub
    ''' <summary>
    ''' ActiveTextChanges and New disable the four navigation buttons, and TextChanges enables them.
    ''' Any other mode leaves them as they are.
    ''' </summary>
    Public Sub SetNavigationButtons(ByVal Mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try

            If Mode = EnumDataMode.ActiveTextChanges Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            ElseIf Mode = EnumDataMode.TextChanges Then
                Me.btnFirst.Enabled = True
                Me.btnPrevious.Enabled = True
                Me.btnNext.Enabled = True
                Me.btnLast.Enabled = True
            ElseIf Mode = EnumDataMode.[New] Then
                Me.btnFirst.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnLast.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function
#End Region

#Region "Events of the Form"
    ''' <summary>
    ''' Ctrl+X closes the form, but only while Exit is enabled, so the shortcut follows the same
    ''' state as the button.
    ''' </summary>
    Private Sub frmShopSalesTaxReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.X Then
                If Me.btnExit.Enabled = True Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Order matters here. The security list must exist before ApplySecurity, and FillCombos must
    ''' configure the shop list before its SelectionMode is set to allow picking several shops.
    ''' </summary>
    Private Sub frmShopSalesTaxReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            mobjControlList = GetFormSecurityControls(Me.Name) 'Find Security rights of the buttons and groups
            Me.ctrlProductSelection.ConfigureControl()
            Me.FillCombos()
            ' The From date is the server time one month back with its time part kept. The report
            ' query formats only yyyy-MM-dd, so that time has no effect on filtering.
            Me.dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.AddMonths(-1)
            Me.dtpToDate.Value = CBOCollectionDAL.GetServerDateTime().Date
            Me.SetConfigurationBaseSetting()
            Me.ApplySecurity(EnumDataMode.[New])
            Me.lstShopInfo.ListItem.SelectionMode = SelectionMode.MultiExtended
            Me.UiCtrlReportTemplate1.ConfigureControl()

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    Private Sub frmShopSalesTaxReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub
    ''' <summary>
    ''' Handles Exit and all five record buttons alike: each one simply closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnExit.Click, btnUpdate.Click, btnNew.Click, btnDelete.Click, btnCancel.Click
        Me.Close()
    End Sub
    Private Sub btnGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReport.Click
        Try
            ' Both pickers need at least one selection. These checks return before the progress
            ' bar appears, so no EndProgressBar is needed on these paths.
            If ctrlProductSelection.lstLineItems.SelectedIDs.Length = 0 Then
                ShowValidationMessage(GetMessageString("gMsgLineItemValidation"))
                ctrlProductSelection.lstLineItems.Focus()
                Exit Sub
            End If
            If lstShopInfo.SelectedIDs.Length = 0 Then
                ShowValidationMessage(GetMessageString("gMsgShopSelectionValidation"))
                lstShopInfo.Focus()
                Exit Sub
            End If
            ShowProgressBar("", Me)
            System.Windows.Forms.Application.DoEvents()
            Application.DoEvents()
            ' The product selector's WHERE text is the starting filter. It may be empty, which is
            ' why each later clause checks for an empty string before prefixing And.
            Dim strQuery As String = ctrlProductSelection.WhereString
            Dim strReportType As String
            Dim tbl As DataTable

            ' Drops the end_date Is Null condition from the selector's filter. String.Replace
            ' matches case and spacing exactly, so any other wording of that condition stays in.
            strQuery = strQuery.Replace("AND tblDefProductPrice.end_date Is Null", "")

            ' Invoice bounds are quoted literals with single quotes doubled, so an entry like A'1
            ' becomes 'A''1'. From alone gives sale_id >= From, To alone gives sale_id <= To, and
            ' both give an inclusive range. When both boxes are blank, sale_id is not filtered.
            If Trim(Me.txtInvoiceFrom.Text) <> "" And Trim(Me.txtInvoiceTo.Text) = "" Then
                If strQuery = "" Then
                    strQuery = "tblsales.sale_id >='" & Trim(Me.txtInvoiceFrom.Text).Replace("'", "''") & "'"
                Else
                    strQuery = strQuery & " And tblsales.sale_id >='" & Trim(Me.txtInvoiceFrom.Text).Replace("'", "''") & "'"
                End If
                Application.DoEvents()
            ElseIf Trim(Me.txtInvoiceFrom.Text) = "" And Trim(Me.txtInvoiceTo.Text) <> "" Then
                If strQuery = "" Then
                    strQuery = "tblsales.sale_id <='" & Trim(Me.txtInvoiceTo.Text).Replace("'", "''") & "'"
                Else
                    strQuery = strQuery & " And tblsales.sale_id <='" & Trim(Me.txtInvoiceTo.Text).Replace("'", "''") & "'"
                End If
                Application.DoEvents()
            ElseIf Trim(Me.txtInvoiceFrom.Text) <> "" And Trim(Me.txtInvoiceTo.Text) <> "" Then
                If strQuery = "" Then
                    strQuery = "tblsales.sale_id >='" & Trim(Me.txtInvoiceFrom.Text).Replace("'", "''") & "'"
                Else
                    strQuery = strQuery & " And tblsales.sale_id >='" & Trim(Me.txtInvoiceFrom.Text).Replace("'", "''") & "'"
                End If
                If strQuery = "" Then
                    strQuery = "tblsales.sale_id <='" & Trim(Me.txtInvoiceTo.Text).Replace("'", "''") & "'"
                Else
                    strQuery = strQuery & " And tblsales.sale_id <='" & Trim(Me.txtInvoiceTo.Text).Replace("'", "''") & "'"
                End If
            End If
            Application.DoEvents()
            ' The date range is always added and is inclusive at both ends. Cutting sale_date to
            ' left(...,11) and converting back to datetime drops the time of day, so a sale late
            ' on the To day still meets the <= test against the yyyy-MM-dd string.
            If strQuery = "" Then
                strQuery = " convert(datetime, convert(varchar, left(tblSales.sale_date ,11),102),102)<= '" & Me.dtpToDate.Value.ToString("yyyy-MM-dd") & "' And convert(datetime, convert(varchar, left(tblSales.sale_date ,11),102),102) >= '" & Me.dtpFromDate.Value.ToString("yyyy-MM-dd") & "'" & vbNewLine
            Else
                strQuery = strQuery & vbNewLine & " And  convert(datetime, convert(varchar, left(tblSales.sale_date ,11),102),102) <= '" & Me.dtpToDate.Value.ToString("yyyy-MM-dd") & "' And  convert(datetime, convert(varchar, left(tblSales.sale_date ,11),102),102) >= '" & Me.dtpFromDate.Value.ToString("yyyy-MM-dd") & "'" & vbNewLine
            End If
            ' Appended with a leading AND, which is valid because the date clause above guarantees
            ' strQuery is non-empty. SelectedIDs goes into the IN list as it is.
            strQuery = strQuery & " AND tblDefShops.shop_id in( " & Me.lstShopInfo.SelectedIDs & ")"

            ' If neither option is checked, strReportType stays Nothing when it is passed to the
            ' DAL.
            If optDateWise.Checked = True Then
                strReportType = "Day-wise"
            ElseIf optInvoiceWise.Checked = True Then
                strReportType = "Invoice-wise"
            End If

            tbl = New DataTable
            System.Windows.Forms.Application.DoEvents()
            Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
            Application.DoEvents()
            tbl = New DAL.ShopSalesTaxReportDAL().DisplayReport(strQuery, strReportType)
            ' Adds a computed column summing columns 13 and 14 (TotalValue and SalesTax by enum
            ' order), with IsNull turning a missing value into 0. For example, 1000 and null give
            ' 1000. Because it is added last, it lands at the TotalAmount position.
            tbl.Columns.Add("Total Amount", GetType(Double), "isnull([" & tbl.Columns(13).ColumnName & "],0) + isnull([" & tbl.Columns(14).ColumnName & "],0)")
            System.Windows.Forms.Application.DoEvents()
            Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
            Application.DoEvents()
            ' Bound before the empty check, so an empty result still replaces whatever the grid
            ' showed before.
            grdAllRecords.DataSource = tbl
            If tbl.Rows.Count = 0 Then
                ShowInformationMessage(GetMessageString("gMsgRecordNoFoundValidatin"))
                EndProgressBar(Me)
                Exit Sub
            End If
            ' RetrieveStructure rebuilds the columns from the table, which drops earlier column
            ' settings. ApplyGridSettings and the checkbox calls below apply formatting and
            ' visibility again.
            grdAllRecords.RetrieveStructure()
            System.Windows.Forms.Application.DoEvents()
            Application.DoEvents()
            ApplyGridSettings()
            System.Windows.Forms.Application.DoEvents()
            Application.DoEvents()
            ' The grid title shows the two dates joined by a dash, in the current culture's date
            ' form.
            Me.UiCtrlGridBar1.txtGridTitle.Text = Me.dtpFromDate.Value.Date & " - " & Me.dtpToDate.Value.Date
            ' Calls the shared handler once per discount checkbox, passing each one as sender.
            ' This makes the rebuilt columns take their visibility from the current checkbox
            ' states.
            Me.chkMktDiscount_CheckedChanged(Me.chkMktDiscount, New System.EventArgs())
            Me.chkMktDiscount_CheckedChanged(Me.chkAdjDiscount, New System.EventArgs())
            Me.chkMktDiscount_CheckedChanged(Me.chkDiscount, New System.EventArgs())
            Me.chkMktDiscount_CheckedChanged(Me.chkCustomerDiscount, New System.EventArgs())
            Me.TabShopSalesTaxReport.SelectedIndex = EnumTabPages.Result
            EndProgressBar(Me)
        Catch ex As Exception
            ' Ends the progress bar on the error path too, as the empty-result and success paths
            ' do.
            EndProgressBar(Me)
            ShowErrorMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Picks the column by the sender's Name; a sender matching none of the four names changes
    ''' nothing. The customer box drives MemberDiscount. NetDiscount has no checkbox and keeps its
    ''' visibility.
    ''' </summary>
    Private Sub chkMktDiscount_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMktDiscount.CheckedChanged, chkDiscount.CheckedChanged, chkCustomerDiscount.CheckedChanged, chkAdjDiscount.CheckedChanged
        Try
            Dim CheckBox As System.Windows.Forms.CheckBox = sender

            If CheckBox.Name = "chkMktDiscount" Then
                grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.MktDiscount).Visible = CheckBox.Checked
            ElseIf CheckBox.Name = "chkAdjDiscount" Then
                grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.AdjDiscount).Visible = CheckBox.Checked
            ElseIf CheckBox.Name = "chkDiscount" Then
                grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.Discount).Visible = CheckBox.Checked
            ElseIf CheckBox.Name = "chkCustomerDiscount" Then
                grdAllRecords.RootTable.Columns(EnumGridShopSalesTax.MemberDiscount).Visible = CheckBox.Checked
            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Template index 0 restores the same defaults Load sets; any other index reads each control's
    ''' saved value from tbl.
    ''' </summary>
    Private Sub UiCtrlReportTemplate1_SelectIndexChange(ByVal tbl As System.Data.DataTable) Handles UiCtrlReportTemplate1.SelectIndexChange
        Try
            If UiCtrlReportTemplate1.cmbTemplate.SelectedIndex = 0 Then

                Me.txtInvoiceFrom.Text = String.Empty
                Me.txtInvoiceTo.Text = String.Empty
                Me.chkAdjDiscount.Checked = False
                Me.chkCustomerDiscount.Checked = False
                Me.chkDiscount.Checked = False
                Me.chkMktDiscount.Checked = False
                Me.optDateWise.Checked = True
                Me.optInvoiceWise.Checked = False
                Me.dtpFromDate.Value = CBOCollectionDAL.GetServerDateTime.AddMonths(-1)
                Me.dtpToDate.Value = CBOCollectionDAL.GetServerDateTime().Date

            Else

                ' Rows.Find looks up by the table's primary key using the control's Name, so tbl
                ' needs a primary key and one row per control. A missing row returns Nothing, and
                ' the resulting exception is shown by the Catch. Dates are not read from the
                ' template and keep their current values.
                Me.txtInvoiceFrom.Text = tbl.Rows.Find(Me.txtInvoiceFrom.Name)("Key_Values")
                Me.txtInvoiceTo.Text = tbl.Rows.Find(Me.txtInvoiceTo.Name)("Key_Values")
                Me.optDateWise.Checked = CBool(tbl.Rows.Find(Me.optDateWise.Name)("Key_Values"))
                Me.optInvoiceWise.Checked = CBool(tbl.Rows.Find(Me.optInvoiceWise.Name)("Key_Values"))
                ' Setting Checked raises CheckedChanged when the value changes, so the matching
                ' discount column is shown or hidden at once.
                Me.chkAdjDiscount.Checked = CBool(tbl.Rows.Find(Me.chkAdjDiscount.Name)("Key_Values"))
                Me.chkCustomerDiscount.Checked = CBool(tbl.Rows.Find(Me.chkCustomerDiscount.Name)("Key_Values"))
                Me.chkDiscount.Checked = CBool(tbl.Rows.Find(Me.chkDiscount.Name)("Key_Values"))
                Me.chkMktDiscount.Checked = CBool(tbl.Rows.Find(Me.chkMktDiscount.Name)("Key_Values"))

            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

#End Region

End Class
