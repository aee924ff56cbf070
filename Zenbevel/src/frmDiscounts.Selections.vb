' Handles the discount form's record editing. Choosing a row in grdAllRecords copies that discount
' into the edit controls, then rebuilds the days, shops and products grids from it, in that order.
' Reading back goes the other way: the checked rows of the days and shops grids are turned into
' comma lists, with column 0 of each grid's bound DataTable as the check flag. The methods share
' intPKID, mobjModel, blnIsControlReset and PvtMODE. The days grid must list Monday to Sunday in
' row order, because both directions map a row index to a day name.
Imports Utility
Imports DAL
Imports Janus.Windows.GridEX
Partial Public Class frmDiscounts
    Inherits System.Windows.Forms.Form
    Implements IGeneral

#Region "Functions to 'SET' the SELECTIONS of ST SHOP."

    ''' <summary>
    ''' Returns True at the first row whose column 0 converts to True, and False when no row does,
    ''' including an empty table. A DBNull in column 0 makes CBool throw, and the exception is
    ''' rethrown to the caller.
    ''' </summary>
    Private Function ISDaySelected() As Boolean
        Dim intCurrentRowCount, intCurrentCounter, intCounter As Integer
        Dim DTtblAllDays As DataTable

        Try
            DTtblAllDays = New DataTable
            DTtblAllDays = grdDaysSelection.DataSource
            intCurrentCounter = DTtblAllDays.Rows.Count

            For intCounter = 0 To intCurrentCounter - 1
                If CBool(DTtblAllDays.Rows(intCounter).Item(0)) = True Then
                    'We are not looking for counting how many days are selected
                    'Just need to find out whether even a single day is selected or not.
                    'If a single day is selected then return true else false
                    intCurrentRowCount = intCurrentRowCount + 1
                    Return True
                End If
            Next intCounter

            If intCurrentRowCount > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        Finally
            DTtblAllDays = Nothing
        End Try
    End Function

#End Region

#Region "Functions will be rewrite as per Shop() structure ."

    ''' <summary>
    ''' Builds SelectedShopsID from the checked rows of grdShops, taking column 1 as the shop ID and
    ''' keeping table row order; checked shops 4 and 9 give "0,4,9". When optAllShops is checked it
    ''' returns at once, so SelectedShopsID keeps whatever value it already had.
    ''' </summary>
    Private Sub BuildListOfSelectedShopID()
        Dim intCurrentCounter, intCounter As Integer
        Dim DTtblAllShops As DataTable

        Try
            If optAllShops.Checked = True Then
                Exit Sub
            End If
            DTtblAllShops = New DataTable

            DTtblAllShops = grdShops.DataSource
            DTtblAllShops.AcceptChanges()
            'Some Selection of ShopID is taking place with this line if the grid is not shown in the form.
            intCurrentCounter = DTtblAllShops.Rows.Count
            SelectedShopsID = "0" ' Initializing "0" deliberately. When no shop is selected then "0" is passed on, which in turn fetches nothing.
            For intCounter = 0 To intCurrentCounter - 1
                If CBool(DTtblAllShops.Rows(intCounter).Item(0)) = True Then
                    SelectedShopsID = SelectedShopsID & "," & DTtblAllShops.Rows(intCounter).Item(1) 'List of Selected ShopIDs for Discount
                End If
            Next intCounter
        Catch ex As Exception
            Throw ex
        Finally
            DTtblAllShops = Nothing
        End Try
    End Sub

#End Region

#Region "Function For Days Selection in the STShop()"

    ''' <summary>
    ''' Turns checked rows into a comma list of English day names with no spaces, for example rows
    ''' 0, 2 and 6 checked give "Monday,Wednesday,Sunday"; no checked rows give "". The table is
    ''' expected to hold at most seven rows, since a checked eighth row would index past ArrDayList.
    ''' </summary>
    Private Function GetListOfSelectedDays() As String
        Dim ArrDayList(6) As String
        Dim DTtblAllDays As DataTable
        Dim strSelectedDays As String = ""
        Dim intCounter, intCurrentCounter As Int32
        ' The list starts at Monday while the DayOfWeek enum starts at Sunday = 0, so the row
        ' position, not the enum value, decides which day a row means; ToString yields the member
        ' name, such as "Monday".
        ArrDayList(0) = DayOfWeek.Monday.ToString
        ArrDayList(1) = DayOfWeek.Tuesday.ToString
        ArrDayList(2) = DayOfWeek.Wednesday.ToString
        ArrDayList(3) = DayOfWeek.Thursday.ToString
        ArrDayList(4) = DayOfWeek.Friday.ToString
        ArrDayList(5) = DayOfWeek.Saturday.ToString
        ArrDayList(6) = DayOfWeek.Sunday.ToString
        Try
            DTtblAllDays = New DataTable
            DTtblAllDays = grdDaysSelection.DataSource
            DTtblAllDays.AcceptChanges()
            intCurrentCounter = DTtblAllDays.Rows.Count
            For intCounter = 0 To intCurrentCounter - 1
                If CBool(DTtblAllDays.Rows(intCounter).Item(0)) = True Then
                    ' The first checked day starts the string and each later one is prefixed with
                    ' a comma, so the result never has a leading comma.
                    If (strSelectedDays.ToString.Trim.Length = 0) Then
                        strSelectedDays = ArrDayList(intCounter).Trim
                    Else
                        strSelectedDays += "," + ArrDayList(intCounter).Trim
                    End If
                End If
            Next intCounter
            Return strSelectedDays
        Catch ex As Exception
            Throw ex
        Finally
            DTtblAllDays = Nothing
        End Try
    End Function
#End Region

#Region "Reporting Functions"

    Private Sub PrintReport()
        Try
            MessageBox.Show("Currently Print functionality is missing...due to incompletion of Application structure", "Pausing Functionality", MessageBoxButtons.OK)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub


    ''' <summary>
    ''' Replaces every underscore with a space (start 1, count -1 means all), so "Unit_Discount"
    ''' becomes "Unit Discount". On an exception it shows the message and returns Nothing instead of
    ''' rethrowing.
    ''' </summary>
    Private Function funFilterReserveText(ByVal Txt As String) As String
        Try
            Return Replace(Txt, "_", " ", 1, -1, CompareMethod.Text)

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
            Return Nothing
        End Try
    End Function

#End Region

#Region "Shop Grid Population as per the Option Value."

    ''' <summary>
    ''' Rebinds grdShops to a fresh shop list. ApplyShopGridSettings has to follow
    ''' RetrieveStructure, because RetrieveStructure rebuilds the grid's columns from the new source
    ''' and would drop earlier layout.
    ''' </summary>
    Private Sub poulateShopGrid()
        Dim DTtblShop As DataTable
        Try

            DTtblShop = (New DiscountDAL).GetShopList
            grdShops.DataSource = DTtblShop
            grdShops.RetrieveStructure()
            ApplyShopGridSettings()
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' ParamarrDays has the same form that GetListOfSelectedDays produces. With "All", every row is
    ''' checked, btnSelectedDays is disabled and optAllDays is set. With "Selected", a row is
    ''' checked only if its Monday-first day name is in the list, so "Monday,Friday" checks rows 0
    ''' and 4. Any other option string leaves the checks as they were.
    ''' </summary>
    Private Sub REPoulateDaysGrid(ByVal ParamSelectedOption As String, ByVal ParamarrDays As String)
        Dim ArrDayList(6) As String
        Dim arrstrSeparatedDays() As String
        Dim DTGtblAllDay As DataTable
        Dim intCurrentCounter As Int32
        Dim objArrayList As ArrayList
        Dim dr As DataRow

        Try
            ArrDayList(0) = DayOfWeek.Monday.ToString
            ArrDayList(1) = DayOfWeek.Tuesday.ToString
            ArrDayList(2) = DayOfWeek.Wednesday.ToString
            ArrDayList(3) = DayOfWeek.Thursday.ToString
            ArrDayList(4) = DayOfWeek.Friday.ToString
            ArrDayList(5) = DayOfWeek.Saturday.ToString
            ArrDayList(6) = DayOfWeek.Sunday.ToString
            arrstrSeparatedDays = Split(ParamarrDays, ",")
            objArrayList = New ArrayList
            For intCurrentCounter = 0 To arrstrSeparatedDays.Length - 1
                objArrayList.Add(arrstrSeparatedDays(intCurrentCounter))
            Next intCurrentCounter
            DTGtblAllDay = CType(grdDaysSelection.DataSource, DataTable)
            ' AcceptChanges before and after the edits leaves every row Unchanged, so the
            ' programmatic re-check does not linger as pending edits.
            DTGtblAllDay.AcceptChanges()
            intCurrentCounter = 0

            If ParamSelectedOption = EnumOptionSelected.All.ToString Then
                For Each dr In DTGtblAllDay.Rows()
                    dr.Item(0) = True
                Next
                btnSelectedDays.Enabled = False
                optAllDays.Checked = True

            ElseIf ParamSelectedOption = EnumOptionSelected.Selected.ToString Then

                ' intCurrentCounter, reset to 0 above, is reused as the row index into ArrDayList.
                ' Matching uses ArrayList.Contains, which is exact and case-sensitive, so "
                ' Friday" with a leading space would not match.
                For Each dr In DTGtblAllDay.Rows()
                    If objArrayList.Contains(ArrDayList(intCurrentCounter)) = True Then
                        dr.Item(0) = True
                    Else
                        dr.Item(0) = False
                    End If
                    intCurrentCounter += 1
                Next
                btnSelectedDays.Enabled = True
                optSelectedDays.Checked = True
            End If
            DTGtblAllDay.AcceptChanges()
            grdDaysSelection.DataSource = DTGtblAllDay
            grdDaysSelection.RetrieveStructure()
            ApplyDaysGridSettings()
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the full shop list each time, so no previous checks carry over. For "Selected", it
    ''' fetches the stored shop IDs of discount intPKID and sets "Checked" on each shop whose "Shop
    ''' Id" text is among them. For "All", the fresh list is bound as returned and only the option
    ''' and button state change.
    ''' </summary>
    Private Sub REPoulateShopGrid(ByVal ParamSelectedOption As String)

        Dim DTtblAllShops As DataTable
        Dim intCurrentCounter As Int32
        Dim objectArray As ArrayList
        Dim DTtblSelectedShops As DataTable

        Try
            '1) Get the Selected Discount shops records.
            '   - Take a ArrayList from the column'Shop ID'
            '2) Get all the shop records in a datatable.
            '   - Change the rows & column 'Checked' as True/False appropriately if ArrayList Contains the ShopID
            '3) Populate the Grid

            'SHOP SELECTION

            mobjModel = New Model.Discount
            ' mobjModel is recreated here because btnSave_Click sets it to Nothing after every
            ' click.
            With mobjModel
                .DiscountID = intPKID
            End With

            DTtblAllShops = (New DiscountDAL).GetShopList

            If ParamSelectedOption = EnumOptionSelected.All.ToString Then
                optAllShops.Checked = True
                btnSelectedShops.Enabled = False

            ElseIf ParamSelectedOption = EnumOptionSelected.Selected.ToString Then

                DTtblSelectedShops = (New DiscountDAL).GetSelectedShopList(mobjModel)
                objectArray = New ArrayList
                For intCurrentCounter = 0 To DTtblSelectedShops.Rows.Count - 1 ' Need to check whether SHOP is selected or not
                    ' Column 0 of the selected-shop result is taken as the shop ID. Both sides are
                    ' compared as strings, so 7 and "7" match.
                    objectArray.Add(DTtblSelectedShops.Rows(intCurrentCounter)(0).ToString())
                Next
                For intCurrentCounter = 0 To DTtblAllShops.Rows.Count - 1
                    If objectArray.Contains(DTtblAllShops.Rows(intCurrentCounter)("Shop Id").ToString) = True Then
                        DTtblAllShops.Rows(intCurrentCounter)("Checked") = True
                    Else
                        DTtblAllShops.Rows(intCurrentCounter)("Checked") = False
                    End If
                Next
                optSelectedShops.Checked = True
                btnSelectedShops.Enabled = True
            End If
            grdShops.DataSource = DTtblAllShops
            grdShops.RetrieveStructure()
            ApplyShopGridSettings()
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the product rows stored for intPKID. The option only sets the radio buttons;
    ''' btnSelectedProducts is disabled for "All" and left unchanged for "Selected". The same model
    ''' setup as in REPoulateShopGrid is repeated here.
    ''' </summary>
    Private Sub REPoulateProductGrid(ByVal ParamSelectedOption As String)
        Dim dtDiscProd As DataTable
        Dim je As UniqueConstraint
        Try
            '1) Get the Selected Discount Product records.
            '   - Take a ArrayList from the column'ProductID'
            '2) Get all the Product records in a datatable.
            '   - Change the rows & column 'Checked' as True/False appropriately if ArrayList Contains the ProductID
            '3) Populate the Grid
            'PRODUCT SELECTION
            mobjModel = New Model.Discount
            With mobjModel
                .DiscountID = intPKID
            End With

            ' The grid is unbound before loading, so the RecordCount test below looks at an empty
            ' grid rather than the previous discount's rows.
            grdProducts.DataSource = Nothing

            dtDiscProd = (New DiscountDAL).GetEnteredProductList(intPKID, "---Select---", 0, "")

            If ParamSelectedOption = EnumOptionSelected.All.ToString Then

                optAllProducts.Checked = True
                btnSelectedProducts.Enabled = False
            ElseIf ParamSelectedOption = EnumOptionSelected.Selected.ToString Then

                optSelectedProducts.Checked = True
            End If
            If grdProducts.RecordCount() < 1 Then

                ' Column 10 is made unique and the primary key, which AppendProductListToGrid
                ' needs for Rows.Find. Adding the constraint throws if that column already holds
                ' duplicate values.
                je = New UniqueConstraint("ProditemID", dtDiscProd.Columns(10), True)
                dtDiscProd.Constraints.Add(je)
                grdProducts.DataSource = dtDiscProd

                grdProducts.RetrieveStructure()
                ApplyProductGridSettings()
            End If
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the combo's discount type into column 6 of every product row, but only for an unsaved
    ''' discount (intPKID &lt; 1) in selected-products mode. It returns at once while
    ''' blnIsControlReset is set by grdAllRecords_SelectionChanged. The early exits sit inside Try,
    ''' so EndProgressBar in Finally still runs for them.
    ''' </summary>
    Private Sub SetDiscounTypeINProductGrid()
        Dim dtDiscprod As DataTable
        Dim intcount As Integer
        Try
            If blnIsControlReset = True Then
                Exit Sub
            End If
            If optAllProducts.Checked = True Then
                Exit Sub
            End If
            ShowProgressBar(GetMessageString("gMsgUpdatingDiscType"), Me)
            If intPKID < 1 Then
                If Me.grdProducts.RecordCount > 0 Then
                    ' DoEvents keeps the form painting and the progress bar moving while the rows
                    ' are rewritten.
                    Application.DoEvents()
                    dtDiscprod = CType(grdProducts.DataSource(), DataTable)
                    For intcount = 0 To dtDiscprod.Rows.Count - 1
                        Application.DoEvents()
                        dtDiscprod.Rows(intcount)(6) = Me.cboDiscountType.SelectedValue
                    Next
                    ' Refetch makes the grid re-read the edited DataTable so the new type values
                    ' show.
                    grdProducts.Refetch()
                    Application.DoEvents()
                End If

            End If
        Catch ex As Exception
            Throw (ex)
        Finally
            EndProgressBar(Me)

        End Try
    End Sub

    ''' <summary>
    ''' Builds a WHERE clause from the caller's text (single product) or from ctrlProductSelection
    ''' (multiple products), adding an active-status filter in both cases. It then appends only
    ''' products whose "Product Item Id" is not already a key in the grid's table; if the grid holds
    ''' items 12 and 15 and the query returns 12, 15 and 20, only 20 is added. Errors are shown to
    ''' the user here, not rethrown.
    ''' </summary>
    Private Sub AppendProductListToGrid(ByVal ProductSearch As EnumProductSearch, Optional ByVal WhereClause As String = "")
        Dim strActionType As String
        Dim intProdPrice As Long
        Dim intCounter As Int32
        Dim dtrSource As DataRow
        Dim dtAppendProducts As DataTable
        Dim dtTarget As DataTable
        Dim strWher As String = String.Empty
        Dim mstrWhereString As String
        Try

            If ProductSearch = EnumProductSearch.SINGLEPRODUCT Then
                mstrWhereString = " Where " + WhereClause
                mstrWhereString = mstrWhereString + " AND tblDefProducts.status = 1"
            ElseIf ProductSearch = EnumProductSearch.MULTIPLEPRODUCT Then
                mstrWhereString = " Where " + ctrlProductSelection.WhereString
                mstrWhereString = mstrWhereString + " AND tblDefProducts.status = 1"
            End If

            strActionType = CType(cboDiscountType.SelectedValue, String)
            ' Val reads the leading number in the text, and storing it in a Long rounds it, so
            ' "7.6" sends 8 to the data layer while each new row's "Discount" keeps 7.6.
            intProdPrice = Val(txtDiscPer.Text)
            dtTarget = New DataTable
            dtTarget = CType(grdProducts.DataSource, DataTable)
            dtAppendProducts = (New DiscountDAL).GetProductListToAppend(intPKID, strActionType, intProdPrice, mstrWhereString)

            For intCounter = 0 To dtAppendProducts.Rows.Count - 1
                ' Rows.Find depends on the primary key set in REPoulateProductGrid, so the product
                ' grid must have been populated that way before anything is appended.
                dtrSource = dtTarget.Rows.Find(dtAppendProducts.Rows(intCounter)("Product Item Id").ToString())
                If dtrSource Is Nothing Then
                    dtrSource = dtTarget.NewRow
                    dtrSource("Line Item") = dtAppendProducts.Rows(intCounter)("Line Item").ToString()
                    dtrSource("SelectMe") = True
                    dtrSource("Product ID") = dtAppendProducts.Rows(intCounter)("Product ID").ToString()
                    dtrSource("Product Number") = dtAppendProducts.Rows(intCounter)("Product Number").ToString()
                    dtrSource("Product Name") = dtAppendProducts.Rows(intCounter)("Product Name").ToString()
                    dtrSource("Discount") = Val(txtDiscPer.Text)
                    dtrSource("Discount Type") = cboDiscountType.SelectedValue
                    ' Blank or DBNull IDs become 0; DBNull also gives an empty ToString, so the
                    ' length test alone already covers it. IIf evaluates every argument, whichever
                    ' branch is chosen.
                    dtrSource("Select Product ItemID") = IIf((dtAppendProducts.Rows(intCounter)("Select Product ItemID").ToString.Length = 0 Or IsDBNull(dtAppendProducts.Rows(intCounter)("Select Product ItemID"))), 0, dtAppendProducts.Rows(intCounter)("Select Product ItemID").ToString())
                    dtrSource("size") = dtAppendProducts.Rows(intCounter)("size").ToString()
                    dtrSource("Combination") = dtAppendProducts.Rows(intCounter)("Combination").ToString()
                    dtrSource("Product Item Id") = dtAppendProducts.Rows(intCounter)("Product Item Id").ToString()
                    dtrSource("Action") = dtAppendProducts.Rows(intCounter)("Action").ToString()
                    dtrSource("Discount Product ID") = IIf((dtAppendProducts.Rows(intCounter)("Discount Product ID").ToString.Length = 0 Or IsDBNull(dtAppendProducts.Rows(intCounter)("Discount Product ID"))), 0, dtAppendProducts.Rows(intCounter)("Discount Product ID").ToString())

                    dtTarget.Rows.Add(dtrSource)
                End If
            Next
            ' Refetch shows the added rows, and the grid settings are then re-applied to the
            ' refreshed layout.
            grdProducts.Refetch()
            ApplyProductGridSettings()
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)

        End Try

    End Sub

#End Region

    Private Sub frmEmployeeType_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    ''' <summary>
    ''' Fills combos, loads the records and resets controls while PvtMODE is NEW, then switches to
    ''' EDIT. The SelectionChanged handler is attached only after that, since the method has no
    ''' Handles clause, so selection changes during the initial load do not run the record loader.
    ''' </summary>
    Private Sub frmDiscount_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Visible = True
            Application.DoEvents()
            ' DiscRound sets the decimals used by Math.Round when a record is shown, so 12.3456
            ' appears as 12.35.
            DiscRound = 2
            mobjControlList = GetFormSecurityControls(Me.Name)
            ctrlProductSelection.ConfigureControl()
            UiCtrlProductCode.txtProductCode.Mask = ModUtlGlobalFunctions.GetProductCodeMask(False)
            PvtMODE = EnumDataMode.NEW

            FillCombos("")

            GetAllRecords("")

            ReSetControls("")

            PvtMODE = EnumDataMode.EDIT

            AddHandler grdAllRecords.SelectionChanged, AddressOf grdAllRecords_SelectionChanged

            UiCtrlGridBarProduct.txtGridTitle.Visible = False
            UiCtrlGridBarProduct.btnExport.Visible = True
            UiCtrlGridBarProduct.btnPrint.Visible = False
            UiCtrlGridBarProduct.txtGridTitle.Visible = False
            grpProdCtrlContainer.Visible = False
            ChkDiscCategory.Visible = False 'To hide product category
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub frmDiscount_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' One handler serves six buttons and dispatches on the sender's Name. Cancel briefly sets EDIT
    ''' and reruns the selection handler to reload the current row, then leaves PvtMODE as NEW.
    ''' Finally clears mobjModel after every click.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click, btnCancel.Click, btnDelete.Click, btnUpdate.Click, btnSave.Click, btnNew.Click
        Dim objButton As Button
        Try
            objButton = CType(sender, Button)
            Select Case objButton.Name
                Case btnNew.Name
                    PvtMODE = EnumDataMode.NEW
                    ReSetControls("")
                Case btnSave.Name
                    Save("")
                Case btnUpdate.Name
                    Update("")
                Case btnDelete.Name
                    Delete("")
                Case btnCancel.Name
                    PvtMODE = EnumDataMode.EDIT
                    grdAllRecords_SelectionChanged(Nothing, Nothing)
                    PvtMODE = EnumDataMode.NEW
                Case btnExit.Name
                    Me.Close()
            End Select

        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            mobjModel = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Navigation only moves grdAllRecords.Row, leaving the record loading to the SelectionChanged
    ''' handler attached in Load.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click
        Dim ObjButton As Button
        Try
            ObjButton = CType(sender, Button)
            Select Case ObjButton.Name
                Case btnFirst.Name
                    grdAllRecords.Row = 0
                Case btnPrevious.Name
                    If grdAllRecords.Row > 0 Then grdAllRecords.Row = grdAllRecords.Row - 1
                Case btnNext.Name
                    If grdAllRecords.Row >= 0 Then grdAllRecords.Row = grdAllRecords.Row + 1
                Case btnLast.Name
                    grdAllRecords.Row = grdAllRecords.RowCount - 1
            End Select
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the current row's fields into the edit controls, then repopulates the days, shops and
    ''' products grids in that order. An empty grid resets the controls instead. On a group footer
    ''' row it steps back one row and exits, leaving the load to the next selection change.
    ''' </summary>
    Private Sub grdAllRecords_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            blnClearGridPressed = False
            Me.Cursor = Cursors.WaitCursor
            If grdAllRecords.RecordCount = 0 Then
                ReSetControls("")
                Exit Sub
            End If
            If grdAllRecords.GetRow.RowType = RowType.GroupFooter Then
                grdAllRecords.Row = grdAllRecords.Row - 1
                Exit Sub
            End If
            Application.DoEvents()
            intPKID = grdAllRecords.GetValue(DiscountEnum.ID).ToString
            txtDiscName.Text = (grdAllRecords.GetValue(DiscountEnum.Name)).ToString
            txtCode.Text = (grdAllRecords.GetValue(DiscountEnum.Code)).ToString
            ' Set as values: Mono's DateTimePicker takes Text only in its custom format (hh:mm tt).
            dtpStartTime.Value = CDate(grdAllRecords.GetValue(DiscountEnum.StTime))
            dtpEndTime.Value = CDate(grdAllRecords.GetValue(DiscountEnum.EndTime))
            txtSortOrder.Text = (grdAllRecords.GetValue(DiscountEnum.SortOrder)).ToString
            txtComments.Text = (grdAllRecords.GetValue(DiscountEnum.Comment)).ToString

            ' blnIsControlReset is True only around this combo assignment, so
            ' SetDiscounTypeINProductGrid does nothing while the stored type is being shown.
            blnIsControlReset = True
            cboDiscountType.SelectedValue = IIf(IsDBNull((grdAllRecords.GetValue(DiscountEnum.ActionType)).ToString), gstrComboZeroIndexString, CInt((grdAllRecords.GetValue(DiscountEnum.ActionType)).ToString))
            blnIsControlReset = False
            ' A ChargedTo text of exactly "Product" selects value 1; any other text selects 2.
            cboChargeTo.SelectedValue = IIf(IsDBNull((grdAllRecords.GetValue(DiscountEnum.ChargedTo)).ToString), gstrComboZeroIndexString, IIf((grdAllRecords.GetValue(DiscountEnum.ChargedTo)).ToString = "Product", 1, 2))
            System.Windows.Forms.Application.DoEvents()
            If cboDiscountType.Text = Replace(EnumDiscountValue.Qty_Disc_Percentage.ToString, "_", " ") Or cboDiscountType.Text = Replace(EnumDiscountValue.Unit_Discount.ToString, "_", " ") Then
                txtDiscPer.Text = Math.Round(CDbl((grdAllRecords.GetValue(DiscountEnum.DiscountPer)).ToString), DiscRound)
            Else
                txtDiscPer.Text = Math.Round(CDbl((grdAllRecords.GetValue(DiscountEnum.DiscountPer)).ToString), DiscRound)
            End If

            ' A DBNull MultiTask is shown as 0; other values are rounded to DiscRound decimals.
            txtMultiTask.Text = Math.Round(CDbl(IIf(IsDBNull(grdAllRecords.GetValue(DiscountEnum.MultiTask)), 0, (grdAllRecords.GetValue(DiscountEnum.MultiTask)).ToString)), DiscRound)
            System.Windows.Forms.Application.DoEvents()
            ' A missing start or end date falls back to the server's current date, with the time
            ' part dropped.
            If IsDBNull((grdAllRecords.GetValue(DiscountEnum.StartDate))) Then
                dtpStartDate.Value = Convert.ToDateTime(CBOCollectionDAL.GetServerDateTime.Date)
            Else
                dtpStartDate.Value = Convert.ToDateTime((grdAllRecords.GetValue(DiscountEnum.StartDate)).ToString)
            End If
            If IsDBNull((grdAllRecords.GetValue(DiscountEnum.EndDate))) Then
                dtpEndDate.Value = Convert.ToDateTime(CBOCollectionDAL.GetServerDateTime.Date)
            Else
                dtpEndDate.Value = Convert.ToDateTime((grdAllRecords.GetValue(DiscountEnum.EndDate)).ToString)
            End If

            ChkDiscCategory.Checked = IIf(CBool((grdAllRecords.GetValue(DiscountEnum.DiscCategory)).ToString.ToUpper) = "TRUE", True, False)
            chkAllTimes.Checked = IIf((grdAllRecords.GetValue(DiscountEnum.AllTimes)).ToString.ToUpper = "TRUE", True, False)
            ' Salelvl "ALL", in any letter case, selects optAllSale; any other value selects
            ' optSelectedSale.
            If (grdAllRecords.GetValue(DiscountEnum.Salelvl)).ToString.ToUpper = "ALL" Then
                optAllSale.Checked = True
            Else
                optSelectedSale.Checked = True
            End If
            System.Windows.Forms.Application.DoEvents()
            ' AllDays is compared with "TRUE", while AllShops and AllProducts below are compared
            ' with "ALL".
            If (grdAllRecords.GetValue(DiscountEnum.AllDays)).ToString.ToUpper = "TRUE" Then
                REPoulateDaysGrid(EnumOptionSelected.All.ToString, (grdAllRecords.GetValue(DiscountEnum.SelectedDays)).ToString())
            Else
                REPoulateDaysGrid(EnumOptionSelected.Selected.ToString, (grdAllRecords.GetValue(DiscountEnum.SelectedDays)).ToString())
            End If
            System.Windows.Forms.Application.DoEvents()

            If (grdAllRecords.GetValue(DiscountEnum.AllShops)).ToString.ToUpper = "ALL" Then
                REPoulateShopGrid(EnumOptionSelected.All.ToString())
            Else
                REPoulateShopGrid(EnumOptionSelected.Selected.ToString())
            End If
            System.Windows.Forms.Application.DoEvents()

            If (grdAllRecords.GetValue(DiscountEnum.AllProducts)).ToString.ToUpper = "ALL" Then
                REPoulateProductGrid(EnumOptionSelected.All.ToString())
            Else
                REPoulateProductGrid(EnumOptionSelected.Selected.ToString())
            End If
            ApplySecurity(EnumDataMode.EDIT, "")
            System.Windows.Forms.Application.DoEvents()
            grpProdCtrlContainer.Visible = False
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        Finally
            ' EndProgressBar is skipped only if an exception left blnIsControlReset True between
            ' its set and its reset above.
            If blnIsControlReset = False Then
                EndProgressBar(Me)
            End If
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
