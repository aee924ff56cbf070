' Shows a popup of help text for a control on the system configuration form. The one method reads
' the control's Name and picks the matching Case. It builds that Case's text line by line in a
' StringBuilder and passes it to Help.ShowPopup, with a screen point taken from the same control.
' An input and its label usually share one Case, while check boxes are listed alone. A name that
' matches no Case shows nothing, and nothing is kept between calls, so calls can come in any
' order.
Partial Public Class frmSystemConfiguration
    Inherits System.Windows.Forms.Form

#Region "Help"

    ''' <summary>
    ''' Takes the control whose help is wanted and returns nothing; the only result is the popup on
    ''' screen. The key is the control's Name property, not the object itself. If a control is
    ''' renamed in the designer, it loses its help text until the Case string here is changed to the
    ''' same name.
    ''' </summary>
    Private Sub procShowHelp(ByVal Control As Control)
        ' Local reference to the parameter; every Case reads Name, Height and PointToScreen
        ' through it.
        Dim ctrl As Control
        ' A new builder is made on each call, so text from an earlier popup never carries into the
        ' next one. Each AppendLine ends its piece with Environment.NewLine, and those breaks are
        ' the line breaks the user sees in the popup.
        Dim strMessage As New System.Text.StringBuilder
        ' An exception anywhere below lands in the empty Catch, and the method returns with no
        ' popup and no sign to the caller. Examples are the NullReferenceException raised at
        ' ctrl.Name when Nothing is passed, or an error thrown by ShowPopup.
        Try
            ' Copies the reference only; ctrl and Control name the same object, so nothing about
            ' the control is changed or duplicated.
            ctrl = Control
            ' Select Case on a String compares under the file's Option Compare setting, which is
            ' Binary unless set otherwise. The Case strings must therefore match the designer
            ' names letter for letter, including case; for example, "ChkPrintProdCode" and
            ' "ChkInvoiceHeader" begin with a capital C while their neighbours do not. Only the
            ' first matching Case runs. A name found in no Case falls through End Select and shows
            ' nothing.
            Select Case ctrl.Name
                ' The text box and its label share one Case, so either one brings up the same
                ' text. The popup still appears under whichever of the two was passed, because the
                ' point comes from ctrl.
                Case "txtStaticIP", "lblStaticIP"
                    ' Trailing spaces on these fragments sit just before each line break, so they
                    ' do not show in the popup.
                    strMessage.AppendLine("On ‘Single Shop’, this Static IP is used for remote login, ")
                    strMessage.AppendLine("while in case of ‘Replicated Shops’, this Static IP is used ")
                    strMessage.AppendLine("for data transfer and synchronization.")
                    ' Help.ShowPopup expects a point in screen coordinates. Here, as in every Case,
                    ' the point is taken from ctrl.PointToScreen, just below the control's left
                    ' edge, so the popup follows the control wherever the form sits.
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    ' Exit Sub leaves right after the popup. VB Select Case never falls into the
                    ' next Case, so this only skips the empty tail after End Select and ends the
                    ' same way as reaching End Select.
                    Exit Sub
                ' A single AppendLine gives a one-line popup, still ending with the line break
                ' that AppendLine adds.
                Case "txtCurrency", "lblCurrencyCon"
                    strMessage.AppendLine("This field helps you to configure two types of price on Barcode.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The dropdown and lblWelCome are matched exactly as spelled, so this Case runs
                ' only for controls named exactly this way.
                Case "cmbWelcomeScreen", "lblWelCome"
                    strMessage.AppendLine("You can select any option from dropdown and whenever you login, ")
                    strMessage.AppendLine("system will automatically display you that page at the start.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The three fragments appear as three popup lines. The third begins with a space,
                ' so it shows indented by one character.
                Case "txtSaleMessage", "lblSaleMsg"
                    strMessage.AppendLine("User can enter any type of message here which user wants to display ")
                    strMessage.AppendLine("to the customer when sale is made. Format of message can be ")
                    strMessage.AppendLine(" 'Thank you for visiting us’ or ‘Your sale amount is #’.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' Help text only: the value typed into the paired text box is neither read nor
                ' checked here.
                Case "txtHONumber", "lblHONo"
                    strMessage.AppendLine("You can also send SMS copy to a person in management or in head office. ")
                    strMessage.AppendLine("For this, you can enter that person’s Cell No.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' Only the check box's own name is listed. Help comes up only when the box itself
                ' is passed in, never for a caption control placed beside it.
                Case "chkShowMsgOnUpdate"
                    strMessage.AppendLine("By checking this checkbox, system will show confirmation message after update.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The last fragment begins with a space, so the closing words appear indented on
                ' their own line.
                Case "chkSSL"
                    strMessage.AppendLine("This checkbox of SSL (Secure Socket Layer) is used to authenticate ")
                    strMessage.AppendLine("the security of your server. If the authentication of your server is secure,")
                    strMessage.AppendLine(" then you will check this checkbox.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The examples in brackets are carried in the text itself. The popup shows them
                ' exactly as typed, with no formatting added.
                Case "chkProductCodeOnly"
                    strMessage.AppendLine("User can see the Size and Color on ‘Product Definition’ page by un-checking this checkbox")
                    strMessage.AppendLine("(e.g. in case of Garments and Shoes Line Items). But if you are running such business where ")
                    strMessage.AppendLine("you don't need to see size and color (e.g. Grocery) then you will check this checkbox.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' A check box with three lines of text, so the popup opens three lines tall below
                ' the box.
                Case "chkVariableLength"
                    strMessage.AppendLine("If you want to change the attributes of these columns on ‘Product Definition’ page, you can ")
                    strMessage.AppendLine("write some other texts here according to your business requirements which will be displayed ")
                    strMessage.AppendLine("on ‘Product Definition’ page.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The text says an automatic GRN needs a supplier, which is why this dropdown
                ' exists. Help covers both the dropdown and its label.
                Case "cmbSupplier", "lblAssemblySupplier"
                    strMessage.AppendLine("When you create a new product by assembling different basic products then system creates an ")
                    strMessage.AppendLine("automatic GRN to manage the inventory of these products. To create an automatic GRN, system ")
                    strMessage.AppendLine("requires a supplier. You can select the assembly supplier from this dropdown.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' This Case and the next use the same wording apart from Order versus Alteration.
                ' Each is paired with its own label, so the two popups stay separate.
                Case "mtxtCustOrderSKU", "lblCustOrderSKU"
                    strMessage.AppendLine("You can set any product in this field and whenever you will make Customer Order on ")
                    strMessage.AppendLine("'Customer Order/Alteration’ page, system will automatically save the Sale/Return ")
                    strMessage.AppendLine("invoice of that Customer Order in the mentioned product. ")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                Case "mtxtCustAlterationSKU", "lblCustAlterationSKU"
                    strMessage.AppendLine("You can set any product in this field and whenever you will make Customer Alteration on ")
                    strMessage.AppendLine("'Customer Order/Alteration’ page, system will automatically save the Sale/Return invoice ")
                    strMessage.AppendLine("of that Customer Alteration in the mentioned product.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The text describes five fields separated by '|'. In the sample
                ' 17|1-7|9-12|14-17|1000 the first field is a total of 17. The next three are
                ' inclusive position ranges: product code 1-7 covers 7 characters, quantity 9-12
                ' covers 4, and price 14-17 covers 4, ending exactly at character 17. Positions 8
                ' and 13 are in no range. The last value, 1000, is named only as the weight
                ' divisor.
                Case "txtWghtBarcodePattern", "lblWghtBarcodePattern"
                    strMessage.AppendLine("Weighted barcode pattern help")
                    ' AppendLine with an empty string adds just a line break. That puts a blank
                    ' line between the title, the sample and the field notes.
                    strMessage.AppendLine("")
                    strMessage.AppendLine("e.g. 17|1-7|9-12|14-17|1000")
                    strMessage.AppendLine("")
                    strMessage.AppendLine("17 is total barcode length")
                    strMessage.AppendLine("1-7 is product code length")
                    strMessage.AppendLine("9-12 is quantity length")
                    strMessage.AppendLine("14-17 is price length")
                    strMessage.AppendLine("and the last one is weight divisor")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The numbered list tells the user what to type into the paired field. The codes
                ' are entered as a sequence, and their order sets the order of attributes. Code 12
                ' is described as a flag for cost visibility that takes no place in the order.
                Case "txtProductAttribute", "lblProductAttributeSelection"
                    strMessage.AppendLine("Product attribute selection as following")
                    strMessage.AppendLine("1 = Pack Units, Pack Qty, Pack Price (Conversion factor), 2 = Category, 3 = Sub Category,")
                    strMessage.AppendLine("6 = Product Variable 2, 7 = Cal Season, 8 = Product Variable 4, 9 = Product Variable 5, 10 =  Product Variable 3, ")
                    strMessage.AppendLine("11 = Supplier, 12 = Cost,")
                    strMessage.AppendLine("")
                    strMessage.AppendLine("Note: user can change the sequence of attributes. 12 no is just flag for cost price visiblity and not affective on sequence e.g. 4,1,5")

                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                Case "chkDispPrdName"
                    ' The doubled quotation marks are VB's escape for one literal quote, so the
                    ' popup shows Show Product Details between quotation marks.
                    strMessage.AppendLine("By checking this checkbox, system will check the ""Show Product Details"" in whole ")
                    strMessage.AppendLine("application and you can see the details of product.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' Decimal help is split across two dropdowns: this Case covers VAT, price and
                ' cost, and the next one covers quantity only.
                Case "ddlDecimalValue", "lblDecimalValue"
                    strMessage.AppendLine("You can see the decimal points in VAT, Price, and Cost up to the required limit by ")
                    strMessage.AppendLine("selecting any value from dropdown.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                Case "ddlDecimalQty", "lblDecimalQty"
                    strMessage.AppendLine("You can see the decimal points in Quantity up to the required limit by selecting ")
                    strMessage.AppendLine("any value from dropdown.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The worked figure in the text is 85 - 12 = 73. A price of 85 with VAT of 12
                ' means a net price of 73, and 85 is kept as the price including VAT.
                Case "chkEnablePriceVAT"
                    strMessage.AppendLine("By checking this checkbox, system will automatically add VAT (Value Added Tax) in Price. ")
                    strMessage.AppendLine("For example, if a product has price 85 and VAT is 12 then it means that actual price of the ")
                    strMessage.AppendLine("product is 85-12=73 but system has added VAT in Price and now the price of the product ")
                    strMessage.AppendLine("will be 85 including VAT.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The text links this setting to two places, the Product Definition page and the
                ' PO print. Only the help is shown here; neither screen is touched.
                Case "chkOtherCode"
                    strMessage.AppendLine("By checking this checkbox, you can also enter the code received from supplier along with ")
                    strMessage.AppendLine("your own product code on ‘Product Definition’ page. The purpose of ‘Vendor Code’ field is ")
                    strMessage.AppendLine("that this code will be displayed on ‘PO’ print and the supplier can easily recognize the ")
                    strMessage.AppendLine("product.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The dropdown and its label share this text about the default option on the STR
                ' processing page.
                Case "ddlSTRPrint", "lblSTRPrint"
                    strMessage.AppendLine("By selecting the required option from dropdown, system will display the required ")
                    strMessage.AppendLine("'Report Criteria’ option as selected by default whenever you open ‘Process STR’ page.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The text is cut into short fragments so the popup stays narrow. The empty
                ' AppendLine sets the edition note apart from the description.
                Case "chkBlockAdjustment"
                    strMessage.AppendLine("By checking this checkbox, ‘Receive Shop’ will receive ")
                    strMessage.AppendLine("same quantity of STR as it is dispatched from ‘Dispatch ")
                    strMessage.AppendLine("Shop’. By un-checking this checkbox, ‘Receive Shop’ can ")
                    strMessage.AppendLine("change the receive quantity at the time of receiving STR.")
                    strMessage.AppendLine("")
                    strMessage.AppendLine("Note: This configuration is applicable for Enterprise Version ")
                    strMessage.AppendLine("only.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The text describes both states of the box: unchecked allows dispatch one level
                ' deep, and checked allows unlimited levels.
                Case "chkAllowNewSTR"
                    strMessage.AppendLine("When STR is dispatched and receiving shop does not receive ")
                    strMessage.AppendLine("the STR or receives incomplete STR, then STR appears in ")
                    strMessage.AppendLine("'Adjustment’. By un-checking this checkbox, head office ")
                    strMessage.AppendLine("can dispatch STR to a shop up to one level only. By checking ")
                    strMessage.AppendLine("this checkbox, head office can dispatch STR up to unlimited levels.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' As in the STR Cases, the blank line sets off a note that limits who the setting
                ' applies to.
                Case "chkShowInvInPhysical"
                    strMessage.AppendLine("By checking this checkbox, system will display the 'System Quantity' ")
                    strMessage.AppendLine("on ‘Physical Audit’ page.")
                    strMessage.AppendLine("")
                    strMessage.AppendLine("Note: This configuration is applicable for shop users only")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The example implies COUNT is multiplied by QUANTITY on each row and the rows are
                ' added. That gives 2 × 1.5 = 3 and 3 × 3.25 = 9.75, so 3 + 9.75 = 12.75 is the
                ' dispatch total.
                Case "chkShowDispatch"
                    strMessage.AppendLine("By checking this checkbox, user can enter breakups of quantity of the loaded products ")
                    strMessage.AppendLine("and the sum of specified breakups will be treated as the total quantity to be dispatched. ")
                    strMessage.AppendLine("For example, there are two columns COUNT and QUANTITY and you enter 2 and 1.5 in the ")
                    strMessage.AppendLine("columns respectively, then you enter 3 and 3.25 in columns respectively then system will ")
                    strMessage.AppendLine("calculate the total dispatch quantity as 12.75 and enter in the dispatch grid against ")
                    strMessage.AppendLine("selected product in STR.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' This Case covers both dispatch and receipt of a built STR; the next Case covers
                ' dispatch alone. Both carry the same note line about non-replicated shops.
                Case "chkSTRAutoProcess"
                    strMessage.AppendLine("By checking this checkbox, a built STR will be automatically ")
                    strMessage.AppendLine("dispatched from a shop and received to a shop.")
                    strMessage.AppendLine("")
                    strMessage.AppendLine("Note: This option is only for 'Non-replicated shops'")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                Case "chkSTRAutoDispatch"
                    strMessage.AppendLine("By checking this checkbox, system will automatically dispatch a built STR from a shop.")
                    strMessage.AppendLine("")
                    strMessage.AppendLine("Note: This option is only for 'Non-replicated shops'")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub

                ' Dropdown and label pair for where the cursor starts in the product search
                ' window.
                Case "ddlProductHelp", "lblProductHelp"
                    strMessage.AppendLine("By selecting the required option from dropdown, cursor will automatically ")
                    strMessage.AppendLine("point in that field by default whenever user opens ‘Product Help Search ")
                    strMessage.AppendLine("Window’ in the whole application.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' From here on, most Cases use one long AppendLine per message instead of several
                ' short fragments. Any line layout beyond that single break is left to the popup
                ' window.
                Case "chkPrinterFriendly"
                    strMessage.AppendLine("By checking this checkbox, color of some columns of loaded products in the grid will not affect the print.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                Case "chkDuplicateEntry"
                    ' The text names three screens, STR, Physical Audit Session and GRN, that warn
                    ' when the same product is chosen again.
                    strMessage.AppendLine("By checking this checkbox, system will display a warning message on reselecting the already selected products on ‘STR’, ‘Physical Audit Session’ and ‘GRN’ screens.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' This Case and chkUniqueOtherCode have matching wording: one for Product Name,
                ' the other for Vendor Code on the same page.
                Case "chkUniqueProductName"
                    strMessage.AppendLine("By checking this checkbox, system will display an error message on entering the duplicate Product Name on ‘Product Definition’ page and will not allow you to save the record.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                Case "chkUniqueOtherCode"
                    strMessage.AppendLine("By checking this checkbox, system will display an error message on entering the duplicate Vendor Code on ‘Product Definition’ page and will not allow you to save the record.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The text warns that unchecking the box stops Attribute Grouping on sales reports
                ' from working, so the help states the cost of each choice.
                Case "chkByPassAttributeCollection"
                    strMessage.AppendLine("By checking this checkbox, system will collect the attributes at the time of login. But if you want to save time and uncheck it then ‘Attribute Grouping’ checkbox on Sales Reports will not work.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The two negative-stock Cases describe different strengths of control: this one
                ' only warns, while chkBlockNegInv refuses the sale.
                Case "chkNegativeInvMsg"
                    strMessage.AppendLine("By checking this checkbox, system will display a warning message on ‘Sales and Return’ page when loading a product whose stock is negative.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                Case "chkBlockNegInv"
                    strMessage.AppendLine("By checking this checkbox, system will not allow you to sale such product whose stock is negative.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The text describes a default state of a check box on the sales page, not a rule
                ' enforced at sale time.
                Case "chkPrdPicture"
                    strMessage.AppendLine("By checking this checkbox, system will display the ‘Show Picture’ checkbox checked by default whenever you open ‘Sales and Return’ page.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The three sales-person Cases, for enabling, clearing and requiring, are separate
                ' settings, each with its own popup.
                Case "chkEnableSalesPerson"
                    strMessage.AppendLine("By checking this checkbox, system will enable the ‘Sale Person’ field on ‘Sales and Return’ page.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                Case "chkClearSalesPerson"
                    strMessage.AppendLine("By checking this checkbox, system will clear Sales Person field every time after the saving the invoice and you can reselect another Sales Person’s name to sell some other products.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The refresh the text describes happens after the invoice is saved, on the
                ' product code help window.
                Case "chkEnableStockRefreshOnSales"
                    strMessage.AppendLine("By checking this checkbox, system will automatically refresh the stocks of all products on ‘Product Code Help Window’ after saving the invoice.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' Per its text, this setting warns when the price is below cost; it does not
                ' refuse the sale.
                Case "chkRestrictCostSales"
                    strMessage.AppendLine("By checking this checkbox, system will display a warning message to you whenever you try to sell a product having price less than the cost.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                Case "chkSalesPersonRequire"
                    strMessage.AppendLine("By checking this checkbox, system will not allow you to sell any product without entering Sales Person name on ‘Sales and Return’ page.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' Batch No. appears both here, for the sales grid, and in chkBatchExp, for the GRN
                ' screen, as separate settings.
                Case "chkEnableBatch"
                    strMessage.AppendLine("By checking this checkbox, system will enable ‘Batch No.’ column on loading a product in the grid on ‘Sales and Return’ page and you can enter Batch No. against a product.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' Dropdown and label pair. The text says the chosen field gets the cursor after
                ' each product is loaded on the sales page.
                Case "ddlEntrySeq", "lblEntrySeq"
                    strMessage.AppendLine("By selecting the required option from dropdown, cursor will always point in the selected field after loading a product in the grid on ‘Sales and Return’ page.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                Case "chkShowCutPieceDiscount"
                    strMessage.AppendLine("By checking this checkbox, system will always display ‘Cut-Piece Disc.’ checkbox on ‘Sales and Return’ page.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' Text box and label pair. The text describes the entered value as an upper bound
                ' on adjustments for a product.
                Case "txtAdjustmentLimit", "lblAdjustmentLimit"
                    strMessage.AppendLine("On ‘Sales and Return’ page, system will apply adjustment on a product up to selected limit and will not allow you to apply adjustment more than selected adjustment limit.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The text names Weighted as one scanning mode, which links this dropdown to the
                ' weighted barcode pattern help above.
                Case "ddlDefaultScanningMode", "lblDefaultScanningMode"
                    strMessage.AppendLine("By selecting the required field from dropdown, system will scan the product according to ")
                    strMessage.AppendLine("the selected scanning mode on ‘Sales and Return’ page. If you select ‘Weighted’ scanning ")
                    strMessage.AppendLine("mode, then system will change the color of ‘Product Code’ field into sky blue color on ")
                    strMessage.AppendLine("'Sales and Return’ page.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The text offers two discount modes, Percentage or Value, chosen from the paired
                ' dropdown.
                Case "ddlDiscountMode", "lblDiscountMode"
                    strMessage.AppendLine("By selecting the required option from dropdown, system will apply the selected mode of product discount (Percentage or Value) on ‘Sales and Return’ page.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The text describes merging: a repeat scan raises the quantity of the row already
                ' in the grid instead of adding a new row.
                Case "chkDistinctItemsInSales"
                    strMessage.AppendLine("By checking this checkbox, system will not load the same product twice in the grid but only it will increases its quantity on ‘Sales and Return’ page.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' This Case and chkNumericPad both cover touch-oriented input on the sales page,
                ' each as its own setting.
                Case "chkEnableTouchScreen"
                    strMessage.AppendLine("By checking this checkbox, system will show you ‘Touch Screen View’ by default whenever you open ‘Sales and Return’ page.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                Case "chkNumericPad"
                    strMessage.AppendLine("By checking this checkbox, system will open numeric pad on ‘Sales and Return’ page whenever you click in numeric field.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The text speaks of a dropdown, though the key is a check-box-style name paired
                ' with a label. The key is matched exactly as written, spelling included.
                Case "chkDefultSaleUnit", "lblDefaultSaleUnit"
                    strMessage.AppendLine("By selecting the required option from dropdown, system will show the selected field by default on loading a product in the grid on ‘Sales and Return’ page.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The name is matched exactly as written, including its spelling. The text ties
                ' the chosen line item to meter readings on a petroleum sales report.
                Case "dllPertroleumLineItems", "lblPetrolProdLineItem"
                    strMessage.AppendLine("By selecting the required option from dropdown, system will show meter reading of the products of selected line item on ‘C-80 Petroleum Products Sales’ report after sale is made.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' This Case and the next two cover GRN-screen settings: batch and expiry entry,
                ' the FOC column, and retail price editing.
                Case "chkBatchExp"
                    strMessage.AppendLine("By checking this checkbox, you can enter Product Batch No. and Expiry Date on ‘GRN’ screen.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                Case "chkFOCConfig"
                    strMessage.AppendLine("By checking this checkbox, system will show you ‘Show FOC Column’ on GRN screen.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                Case "chkRetailPrice"
                    strMessage.AppendLine("By checking this checkbox, you can change the Retail Price of the loaded product on ‘GRN’ screen.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The text describes both states: checked keeps a weighted average cost on GRN
                ' save, and unchecked leaves cost unchanged.
                Case "chkAllowUpdateAvgCost"
                    strMessage.AppendLine("When this check box is checked, system manages weighted average cost of products while saving GRN in the system. If this check box is un-checked then cost price of product is not changed automatically during receipt of goods (GRN).")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The text describes the unchecked state before the checked one, and ties the
                ' checked state to both cost visibility and the GRN Posting screen.
                Case "chkAllowGRNPosting"
                    strMessage.AppendLine("By un-checking this checkbox, system will show Cost/Rate to all users (Cost or Un-cost). By checking this checkbox, system will show Cost/Rate to Cost users only and also enable GRN Posting screen in Purchase menu.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' Per its text, the invoice number goes up by one on each print.
                Case "chkAssingInvNo"
                    strMessage.AppendLine("By checking this checkbox, system will print an automatic Invoice Number on print invoice. This invoice number will be incremented by one every time.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' Text box and label pair for the heading text printed on the invoice.
                Case "txtCaption", "lblInvoiceCaption"
                    strMessage.AppendLine("You can enter the any text here which you want to display on print invoice head.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The printing Cases that follow each control one element of the printed invoice:
                ' product code, product name, and company header.
                Case "ChkPrintProdCode"
                    strMessage.AppendLine("By checking this checkbox, system will also print the product code on print invoice.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                Case "chkPrintPrdName"
                    strMessage.AppendLine("By checking this checkbox, system will also print the product name on print invoice.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                Case "ChkInvoiceHeader"
                    strMessage.AppendLine("By checking this checkbox, system will also print the company name and address of the company on the print invoice.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The text names two screens, Sales and Return and Non-Payment Till, where the
                ' Print Invoice box starts checked.
                Case "chkPrintInv"
                    strMessage.AppendLine("By checking this checkbox, system will show you ‘Print Invoice’ checkbox checked by default whenever you open ‘Sales and Return’ and ‘Non-Payment Till’ screens.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' Per its text, preview comes before printing; it does not replace printing.
                Case "chkPrintPreview"
                    strMessage.AppendLine("By checking this checkbox, system will not directly print the sale invoice but it will show you the preview of that invoice first.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' The text's example: entering 2 prints two copies every time an invoice is
                ' printed.
                Case "txtNoOfInvoices", "lblNoOfInvoices"
                    strMessage.AppendLine("System will print the same number of invoice copies which you want to get the invoice copies. For example, if you enter 2, system will always print two invoice copies every time.")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
                    Exit Sub
                ' This is the last Case and has no Exit Sub. Control leaves End Select and reaches
                ' End Sub, the same outcome as the Exit Sub in every other Case.
                Case "chkShowInvoiceLogo"
                    strMessage.AppendLine("You can display company logo on ‘Reports/Sale Reports/Sales Invoice’ by ")
                    strMessage.AppendLine("placing company logo at the installation path of Zenbevel RMS.")
                    strMessage.AppendLine("")
                    strMessage.AppendLine("Note: Company logo should be placed with the name of ‘logo.jpg’ at ")
                    ' Backslashes in a VB string literal are plain characters, not escapes, so the
                    ' folder path shows exactly as written. The popup only names the file logo.jpg
                    ' and its folder; nothing here checks that the file exists.
                    strMessage.AppendLine("'Reports\Sales Reports\Sales Invoices' at the installtion path of Zenbevel RMS")
                    Help.ShowPopup(ctrl, strMessage.ToString, ctrl.PointToScreen(New System.Drawing.Point(0, ctrl.Height)))
            End Select
        Catch ex As Exception

        End Try
    End Sub
#End Region

End Class
